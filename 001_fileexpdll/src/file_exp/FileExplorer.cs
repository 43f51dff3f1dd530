/*
 * Fills a WinForms TreeView as a lazy file browser. CreateTree adds a desktop root and one node
 * per drive, each with an empty placeholder child. EnumerateDirectory is later called on a node to
 * swap that placeholder for the node's subfolders, each with its own placeholder, followed by its
 * files. The hidden and system flags are static and shared by every instance, and
 * EnumerateDirectory uses them to filter entries; OpenForm passes the language to the dialog.
 */
using System;
using System.CodeDom;
using Microsoft.VisualBasic.CompilerServices;
using System.Windows.Forms;
using System.Resources;
using System.IO;

namespace file_exp
{
    public class FileExplorer
    {
		private static string _sLang       = "EN";
        private static bool   _bSystem     = false;
        private static bool   _bHidden     = false;
        /// <summary>
        /// The backing field is static while sDesktop is an instance property, so setting it
        /// through any instance changes the desktop label for all of them.
        /// </summary>
        private static string _sDesktop    = "Desktop*";
		private static string _sFilenameS;
		private static string _sFilenameT;

        /// <summary>
		/// Open form.
        /// </summary>
        public static bool OpenForm(bool bSExpand, bool bTExpand, bool bMsg)
        {
			// ShowDialog blocks until the dialog closes; the form is then disposed and true is
			// returned regardless of outcome.
			frmFile_exp f = new frmFile_exp();
			f.sLang   = sLang;
			f.bSExpand = bSExpand;
			f.bTExpand = bTExpand;
			f.bMsg    = bMsg;
			f.ShowDialog();
			f.Dispose();
			return true;
		}

        public string sDesktop
        {
            get { return _sDesktop; }
            set { _sDesktop = value; }
        }
		
		public static string sLang
		{
			get{ return _sLang; }
			set{ _sLang = value; }
		}
		
		public static string sFilenameS
		{
			get{ return _sFilenameS; }
			set{ _sFilenameS = value; }
		}

		public static string sFilenameT
		{
			get{ return _sFilenameT; }
			set{ _sFilenameT = value; }
		}

        public static bool bHidden
	    {
            get { return _bHidden; }
            set { _bHidden = value; }
        }

        public static bool bSystem
	    {
            get { return _bSystem; }
            set { _bSystem = value; }
        }

        /// <summary>
        /// Create directry tree only Drives.
		/// return false if Drive can't find.
        /// </summary>
        public bool CreateTree(TreeView treeView)
        {
			bool bResult = false;
			try
			{
				TreeNode desktopNode = new TreeNode();
				desktopNode.Text = sDesktop;
				desktopNode.Tag = "Desktop";
				// The empty child makes the node show an expand marker; EnumerateDirectory later
				// removes Nodes[0] on the assumption that it is this placeholder.
				desktopNode.Nodes.Add("");
				treeView.Nodes.Add( desktopNode);
				
				foreach( System.IO.DriveInfo di in System.IO.DriveInfo.GetDrives()){
					TreeNode driveNode = new TreeNode();
					// CD drives get image 1 and fixed drives image 0; other drive types keep the
					// default index, and files use image 2.
					if( di.DriveType == System.IO.DriveType.CDRom) {
						driveNode.ImageIndex         = 1;
						driveNode.SelectedImageIndex = 1;
					}else if( di.DriveType == System.IO.DriveType.Fixed) {
						driveNode.ImageIndex         = 0;
						driveNode.SelectedImageIndex = 0;
					}
					driveNode.Text = di.Name.Replace('/', '\\'); //"C:\", and "\" for the root "/"
					driveNode.Nodes.Add("");  //Dummy
					treeView.Nodes.Add( driveNode);
					// True once any drive is added; an exception returns false, but any nodes
					// already added stay in the tree.
					bResult = true;
				}
			}
			catch(Exception ex1){ bResult = false; }
			
			return bResult;
        }


        /// <summary>
        /// Further expand the current directory node
        /// </summary>
        public TreeNode EnumerateDirectory(TreeNode parentNode)
        {
            try
            {
				//DesktopDirectryは色々有って面倒臭い +_+
				//DesktopDirectry -> Desktop\Mein Dokumente
				//                -> Desktop\Arbeistplatz
				//                -> ....
				char[] del = {'\\'};
				// For example, a FullPath of "Desktop*\Docs\A" splits into
				// {"Desktop*","Docs","A"}, which yields the desktop folder path followed by
				// "\Docs\A\".
				String[] s = parentNode.FullPath.Split(del);
				String   d = "";
				DirectoryInfo currentDir;
				
				// Only the desktop root carries this tag, so it is read from the node's root. The loop
				// below skips s[0] because that segment is the desktop's display text, not a folder name.
				TreeNode rootNode = parentNode;
				while(rootNode.Parent != null) rootNode = rootNode.Parent;
				if(rootNode.Tag + "" == "Desktop") {
					d = Microsoft.VisualBasic.FileIO.SpecialDirectories.Desktop + "\\";
					for(int i=1; i<s.Length; i++) {
						d = d + s[i] + "\\";
					}
					currentDir = new DirectoryInfo( d);
				} else {
					// TrimEnd plus one backslash keeps a drive root such as "C:\" unchanged and
					// gives other paths exactly one trailing separator.
					currentDir = new DirectoryInfo( parentNode.FullPath.TrimEnd('\\') + "\\");
				}

                // Call this only once per node, while the placeholder is still its first child.
                parentNode.Nodes[0].Remove(); // Pull off place holder node

                // Enumerate directories
				foreach (DirectoryInfo dirInfo in currentDir.GetDirectories()) {
					FileAttributes attrib = dirInfo.Attributes;
					// The system and hidden checks are independent, so an entry that is both is
					// shown only when both flags are set.
					if( !_bSystem && (attrib & FileAttributes.System) == FileAttributes.System) continue;
					if( !_bHidden && (attrib & FileAttributes.Hidden) == FileAttributes.Hidden) continue;
					
					TreeNode dirNode = new TreeNode();
					dirNode.Text = dirInfo.Name;
					dirNode.Nodes.Add(""); // Place holder node
					parentNode.Nodes.Add(dirNode);
				}

                // Enumarate files in directory
				foreach (FileInfo fileInfo in currentDir.GetFiles()) {
					FileAttributes attrib = fileInfo.Attributes;
					if( !_bSystem && (attrib & FileAttributes.System) == FileAttributes.System) continue;
					if( !_bHidden && (attrib & FileAttributes.Hidden) == FileAttributes.Hidden) continue;
					
					TreeNode fileNode = new TreeNode();
					fileNode.Text        = fileInfo.Name;
					fileNode.ImageIndex  = 2;
					fileNode.SelectedImageIndex = 2;
					parentNode.Nodes.Add(fileNode);
				}
			}
			catch (Exception ex1){}

            return parentNode;
        }
    }
}
