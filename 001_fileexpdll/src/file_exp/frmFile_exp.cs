/*
 * Two-pane file browser: a left tree (S) and a right tree (T) are both built by one FileExplorer
 * and filled lazily as nodes expand. File nodes, marked by image index 2, can be dragged from
 * either tree and dropped on the right tree to be copied or moved. Both trees also offer delete to
 * the recycle bin, rename, open and new folder. curNodeS and curNodeT hold each tree's current
 * node; mouse-down, selection, search, refresh, drop and folder creation update them, and the
 * context menus and keys act on them. sLang, bSExpand, bTExpand and bMsg must be set before Load,
 * which picks the language, translates captions, builds both trees and selects
 * FileExplorer.sFilenameS and sFilenameT.
 */
namespace file_exp {
    using Microsoft.VisualBasic.Devices;
    using Microsoft.VisualBasic.FileIO;
    using System;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Drawing;
    using System.IO;
    using System.Resources;
    using System.Reflection;
    using System.Windows.Forms;

    /// <summary>
    /// Throughout the form, a node whose image index is 2 is treated as a file and any other node
    /// as a folder; the node's FullPath doubles as its disk path.
    /// </summary>
    internal sealed class frmFile_exp : System.Windows.Forms.Form {

        /// <summary>
        /// Shared by both trees: it builds them in Form1_Load and on refresh, and fills a node's
        /// children on first expand.
        /// </summary>
        private FileExplorer fe = new FileExplorer();
        private System.Windows.Forms.TreeView trwFileExplorerS;
        private System.Windows.Forms.ImageList imageList1;
        private System.Windows.Forms.TreeView trwFileExplorerT;
        private Button btnRefreshS;
        private ContextMenuStrip contextMenuStripTVS;
        private ToolStripMenuItem deleteToolStripMenuItemS;
        private ToolStripMenuItem renameToolStripMenuItemS;
        private ContextMenuStrip contextMenuStripTVT;
        private ToolStripMenuItem deleteToolStripMenuItemT;
        private ToolStripMenuItem renameToolStripTMenuItem;
        private System.Windows.Forms.ListView file_listViewT;
        private ColumnHeader columnHeader5;
        private ColumnHeader columnHeader6;
        private ColumnHeader columnHeader7;
        private ColumnHeader columnHeader8;
        private System.Windows.Forms.ListView file_listViewS;
        private ColumnHeader columnHeader1;
        private ColumnHeader columnHeader2;
        private ColumnHeader columnHeader3;
        private ColumnHeader columnHeader4;
        private Label lbl_arrow;
        private ToolStripMenuItem windowsExplorerSToolStripMenuItem;
        private RadioButton radioButtonC;
        private RadioButton radioButtonM;
        private CheckBox chkOverwrite;
        private MenuStrip menuStrip1;
        private ToolStripMenuItem helpToolStripMenuItem;
        private ToolStripMenuItem aboutBasicFileExplorerToolStripMenuItem;
        private Button btnRefreshT;
        private ToolStripMenuItem windowsExplorerTToolStripMenuItem;
        private ToolStripMenuItem newFolderSToolStripMenuItem;
        private ToolStripMenuItem newFolderTToolStripMenuItem;
        /// <summary>
        /// Each label edit sets this false and only a successful rename sets it back. While it is
        /// false, the next drop on the right tree does nothing except reset it to true.
        /// </summary>
        private bool blnRenameSuccess = true;
        private TextBox txtFileName;
        private CheckBox chkConfirmDelete;
        private System.ComponentModel.IContainer components = null;
        /// <summary>
        /// Current node of the left tree; mouse-down over empty space sets it to null, which
        /// disables the context menu and makes Delete do nothing.
        /// </summary>
        private TreeNode curNodeS;
        private TreeNode curNodeT;
        /// <summary>
        /// Stays null until SetResource runs in Form1_Load, so GetResource must not be called
        /// before that.
        /// </summary>
        private ResourceManager rmFileExp = null;
        /// <summary>
        /// bTExpand, bSExpand and bMsg are read only in Form1_Load, where they are passed to
        /// SearchFile for the start paths.
        /// </summary>
        public bool bTExpand;
        public bool bSExpand;
        public bool bMsg;

        /// <summary>
        /// Language code read by SetResource; "EN" unless a caller sets sLang before the form
        /// loads.
        /// </summary>
        private string _sLang = "EN";

        /// <summary>
        /// Disposes the designer container, which owns the context menus and the image list.
        /// </summary>
        protected override void Dispose(bool disposing) {
            if (disposing && (components != null)) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the controls and wires their events; both trees share one BeforeExpand handler.
        /// Every caption ending in "*" is overwritten with a translated string in Form1_Load.
        /// </summary>
        private void InitializeComponent() {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmFile_exp));
            this.trwFileExplorerS = new System.Windows.Forms.TreeView();
            this.contextMenuStripTVS = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.deleteToolStripMenuItemS = new System.Windows.Forms.ToolStripMenuItem();
            this.renameToolStripMenuItemS = new System.Windows.Forms.ToolStripMenuItem();
            this.windowsExplorerSToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.newFolderSToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.imageList1 = new System.Windows.Forms.ImageList(this.components);
            this.trwFileExplorerT = new System.Windows.Forms.TreeView();
            this.contextMenuStripTVT = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.deleteToolStripMenuItemT = new System.Windows.Forms.ToolStripMenuItem();
            this.renameToolStripTMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.windowsExplorerTToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.newFolderTToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.btnRefreshS = new System.Windows.Forms.Button();
            this.file_listViewT = new System.Windows.Forms.ListView();
            this.columnHeader5 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader6 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader7 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader8 = new System.Windows.Forms.ColumnHeader();
            this.file_listViewS = new System.Windows.Forms.ListView();
            this.columnHeader1 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader2 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader3 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader4 = new System.Windows.Forms.ColumnHeader();
            this.lbl_arrow = new System.Windows.Forms.Label();
            this.radioButtonC = new System.Windows.Forms.RadioButton();
            this.radioButtonM = new System.Windows.Forms.RadioButton();
            this.chkOverwrite = new System.Windows.Forms.CheckBox();
            this.menuStrip1 = new System.Windows.Forms.MenuStrip();
            this.helpToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.aboutBasicFileExplorerToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.btnRefreshT = new System.Windows.Forms.Button();
            this.txtFileName = new System.Windows.Forms.TextBox();
            this.chkConfirmDelete = new System.Windows.Forms.CheckBox();
            this.contextMenuStripTVS.SuspendLayout();
            this.contextMenuStripTVT.SuspendLayout();
            this.menuStrip1.SuspendLayout();
            this.SuspendLayout();
            // 
            // trwFileExplorerS
            // 
            this.trwFileExplorerS.AllowDrop = true;
            this.trwFileExplorerS.ContextMenuStrip = this.contextMenuStripTVS;
            this.trwFileExplorerS.ImageIndex = 0;
            this.trwFileExplorerS.ImageList = this.imageList1;
            this.trwFileExplorerS.Location = new System.Drawing.Point(25, 71);
            this.trwFileExplorerS.Name = "trwFileExplorerS";
            this.trwFileExplorerS.SelectedImageIndex = 0;
            this.trwFileExplorerS.Size = new System.Drawing.Size(338, 347);
            this.trwFileExplorerS.TabIndex = 0;
            this.trwFileExplorerS.AfterLabelEdit += new System.Windows.Forms.NodeLabelEditEventHandler(this.trwFileExplorerS_AfterLabelEdit);
            this.trwFileExplorerS.BeforeExpand += new System.Windows.Forms.TreeViewCancelEventHandler(this.trwFileExplorer_BeforeExpand);
            this.trwFileExplorerS.DoubleClick += new System.EventHandler(this.trwFileExplorerS_DoubleClick);
            this.trwFileExplorerS.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.trwFileExplorerS_AfterSelect);
            this.trwFileExplorerS.MouseDown += new System.Windows.Forms.MouseEventHandler(this.trwFileExplorerS_MouseDown);
            this.trwFileExplorerS.KeyDown += new System.Windows.Forms.KeyEventHandler(this.trwFileExplorerS_KeyDown);
            this.trwFileExplorerS.ItemDrag += new System.Windows.Forms.ItemDragEventHandler(this.trwFileExplorerS_ItemDrag);
            // 
            // contextMenuStripTVS
            // 
            this.contextMenuStripTVS.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.deleteToolStripMenuItemS,
            this.renameToolStripMenuItemS,
            this.windowsExplorerSToolStripMenuItem,
            this.newFolderSToolStripMenuItem});
            this.contextMenuStripTVS.Name = "contextMenuStripTVS";
            this.contextMenuStripTVS.Size = new System.Drawing.Size(175, 92);
            this.contextMenuStripTVS.Opening += new System.ComponentModel.CancelEventHandler(this.contextMenuStripTVS_Opening);
            // 
            // deleteToolStripMenuItemS
            // 
            this.deleteToolStripMenuItemS.Name = "deleteToolStripMenuItemS";
            this.deleteToolStripMenuItemS.Size = new System.Drawing.Size(174, 22);
            this.deleteToolStripMenuItemS.Text = "Delete (DEL Key)*";
            this.deleteToolStripMenuItemS.Click += new System.EventHandler(this.deleteToolStripMenuItemS_Click);
            // 
            // renameToolStripMenuItemS
            // 
            this.renameToolStripMenuItemS.Name = "renameToolStripMenuItemS";
            this.renameToolStripMenuItemS.Size = new System.Drawing.Size(174, 22);
            this.renameToolStripMenuItemS.Text = "Rename (F2 Key)*";
            this.renameToolStripMenuItemS.Click += new System.EventHandler(this.renameToolStripMenuItemS_Click);
            // 
            // windowsExplorerSToolStripMenuItem
            // 
            this.windowsExplorerSToolStripMenuItem.Name = "windowsExplorerSToolStripMenuItem";
            this.windowsExplorerSToolStripMenuItem.Size = new System.Drawing.Size(174, 22);
            this.windowsExplorerSToolStripMenuItem.Text = "Open (dbl Click)*";
            this.windowsExplorerSToolStripMenuItem.Click += new System.EventHandler(this.windowsExplorerSToolStripMenuItem_Click);
            // 
            // newFolderSToolStripMenuItem
            // 
            this.newFolderSToolStripMenuItem.Name = "newFolderSToolStripMenuItem";
            this.newFolderSToolStripMenuItem.Size = new System.Drawing.Size(174, 22);
            this.newFolderSToolStripMenuItem.Text = "New folder*";
            this.newFolderSToolStripMenuItem.Click += new System.EventHandler(this.newFolderSToolStripMenuItem_Click);
            // 
            // imageList1
            // 
            this.imageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList1.ImageStream")));
            this.imageList1.TransparentColor = System.Drawing.Color.Transparent;
            this.imageList1.Images.SetKeyName(0, "FOLDER.ICO");
            this.imageList1.Images.SetKeyName(1, "DVDFolderXP.ico");
            this.imageList1.Images.SetKeyName(2, "DOCL.ICO");
            this.imageList1.Images.SetKeyName(3, "images.png");
            this.imageList1.Images.SetKeyName(4, "refresh.png");
            // 
            // trwFileExplorerT
            // 
            this.trwFileExplorerT.AllowDrop = true;
            this.trwFileExplorerT.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.trwFileExplorerT.ContextMenuStrip = this.contextMenuStripTVT;
            this.trwFileExplorerT.ImageIndex = 0;
            this.trwFileExplorerT.ImageList = this.imageList1;
            this.trwFileExplorerT.Location = new System.Drawing.Point(404, 71);
            this.trwFileExplorerT.Name = "trwFileExplorerT";
            this.trwFileExplorerT.SelectedImageIndex = 0;
            this.trwFileExplorerT.Size = new System.Drawing.Size(338, 347);
            this.trwFileExplorerT.TabIndex = 2;
            this.trwFileExplorerT.AfterLabelEdit += new System.Windows.Forms.NodeLabelEditEventHandler(this.trwFileExplorerT_AfterLabelEdit);
            this.trwFileExplorerT.BeforeExpand += new System.Windows.Forms.TreeViewCancelEventHandler(this.trwFileExplorer_BeforeExpand);
            this.trwFileExplorerT.DoubleClick += new System.EventHandler(this.trwFileExplorerT_DoubleClick);
            this.trwFileExplorerT.DragDrop += new System.Windows.Forms.DragEventHandler(this.trwFileExplorerT_DragDrop);
            this.trwFileExplorerT.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.trwFileExplorerT_AfterSelect);
            this.trwFileExplorerT.MouseDown += new System.Windows.Forms.MouseEventHandler(this.trwFileExplorerT_MouseDown);
            this.trwFileExplorerT.DragEnter += new System.Windows.Forms.DragEventHandler(this.trwFileExplorerT_DragEnter);
            this.trwFileExplorerT.KeyDown += new System.Windows.Forms.KeyEventHandler(this.trwFileExplorerT_KeyDown);
            this.trwFileExplorerT.ItemDrag += new System.Windows.Forms.ItemDragEventHandler(this.trwFileExplorerT_ItemDrag);
            // 
            // contextMenuStripTVT
            // 
            this.contextMenuStripTVT.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.deleteToolStripMenuItemT,
            this.renameToolStripTMenuItem,
            this.windowsExplorerTToolStripMenuItem,
            this.newFolderTToolStripMenuItem});
            this.contextMenuStripTVT.Name = "contextMenuStripTVS";
            this.contextMenuStripTVT.Size = new System.Drawing.Size(175, 92);
            this.contextMenuStripTVT.Opening += new System.ComponentModel.CancelEventHandler(this.contextMenuStripTVT_Opening);
            // 
            // deleteToolStripMenuItemT
            // 
            this.deleteToolStripMenuItemT.Name = "deleteToolStripMenuItemT";
            this.deleteToolStripMenuItemT.Size = new System.Drawing.Size(174, 22);
            this.deleteToolStripMenuItemT.Text = "Delete (DEL key)*";
            this.deleteToolStripMenuItemT.Click += new System.EventHandler(this.deleteToolStripMenuItemT_Click);
            // 
            // renameToolStripTMenuItem
            // 
            this.renameToolStripTMenuItem.Name = "renameToolStripTMenuItem";
            this.renameToolStripTMenuItem.Size = new System.Drawing.Size(174, 22);
            this.renameToolStripTMenuItem.Text = "Rename (F2 Key)*";
            this.renameToolStripTMenuItem.Click += new System.EventHandler(this.renameToolStripTMenuItem_Click);
            // 
            // windowsExplorerTToolStripMenuItem
            // 
            this.windowsExplorerTToolStripMenuItem.Name = "windowsExplorerTToolStripMenuItem";
            this.windowsExplorerTToolStripMenuItem.Size = new System.Drawing.Size(174, 22);
            this.windowsExplorerTToolStripMenuItem.Text = "Open (dbl Click)*";
            this.windowsExplorerTToolStripMenuItem.Click += new System.EventHandler(this.windowsExplorerTToolStripMenuItem_Click_1);
            // 
            // newFolderTToolStripMenuItem
            // 
            this.newFolderTToolStripMenuItem.Name = "newFolderTToolStripMenuItem";
            this.newFolderTToolStripMenuItem.Size = new System.Drawing.Size(174, 22);
            this.newFolderTToolStripMenuItem.Text = "New Folder*";
            this.newFolderTToolStripMenuItem.Click += new System.EventHandler(this.newFolderTToolStripMenuItem_Click);
            // 
            // btnRefreshS
            // 
            this.btnRefreshS.Image = global::file_exp_dll.Properties.Resources.refresh;
            this.btnRefreshS.Location = new System.Drawing.Point(25, 36);
            this.btnRefreshS.Name = "btnRefreshS";
            this.btnRefreshS.Size = new System.Drawing.Size(49, 26);
            this.btnRefreshS.TabIndex = 4;
            this.btnRefreshS.UseVisualStyleBackColor = true;
            this.btnRefreshS.Click += new System.EventHandler(this.btnRefreshS_Click);
            // 
            // file_listViewT
            // 
            this.file_listViewT.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.file_listViewT.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.columnHeader5,
            this.columnHeader6,
            this.columnHeader7,
            this.columnHeader8});
            this.file_listViewT.Location = new System.Drawing.Point(404, 443);
            this.file_listViewT.Name = "file_listViewT";
            this.file_listViewT.Scrollable = false;
            this.file_listViewT.Size = new System.Drawing.Size(338, 49);
            this.file_listViewT.TabIndex = 8;
            this.file_listViewT.UseCompatibleStateImageBehavior = false;
            this.file_listViewT.View = System.Windows.Forms.View.Details;
            // 
            // columnHeader5
            // 
            this.columnHeader5.Text = "Name";
            this.columnHeader5.Width = 140;
            // 
            // columnHeader6
            // 
            this.columnHeader6.Text = "Size";
            this.columnHeader6.Width = 70;
            // 
            // columnHeader7
            // 
            this.columnHeader7.Text = "Date";
            this.columnHeader7.Width = 80;
            // 
            // columnHeader8
            // 
            this.columnHeader8.Text = "Attrib";
            this.columnHeader8.Width = 50;
            // 
            // file_listViewS
            // 
            this.file_listViewS.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.file_listViewS.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.columnHeader1,
            this.columnHeader2,
            this.columnHeader3,
            this.columnHeader4});
            this.file_listViewS.Location = new System.Drawing.Point(25, 443);
            this.file_listViewS.Name = "file_listViewS";
            this.file_listViewS.Scrollable = false;
            this.file_listViewS.Size = new System.Drawing.Size(338, 49);
            this.file_listViewS.TabIndex = 7;
            this.file_listViewS.UseCompatibleStateImageBehavior = false;
            this.file_listViewS.View = System.Windows.Forms.View.Details;
            // 
            // columnHeader1
            // 
            this.columnHeader1.Text = "Name";
            this.columnHeader1.Width = 140;
            // 
            // columnHeader2
            // 
            this.columnHeader2.Text = "Size";
            this.columnHeader2.Width = 70;
            // 
            // columnHeader3
            // 
            this.columnHeader3.Text = "Date";
            this.columnHeader3.Width = 80;
            // 
            // columnHeader4
            // 
            this.columnHeader4.Text = "Attrib";
            this.columnHeader4.Width = 50;
            // 
            // lbl_arrow
            // 
            this.lbl_arrow.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.lbl_arrow.AutoSize = true;
            this.lbl_arrow.Image = ((System.Drawing.Image)(resources.GetObject("lbl_arrow.Image")));
            this.lbl_arrow.Location = new System.Drawing.Point(367, 254);
            this.lbl_arrow.Name = "lbl_arrow";
            this.lbl_arrow.Size = new System.Drawing.Size(28, 13);
            this.lbl_arrow.TabIndex = 9;
            this.lbl_arrow.Text = "       ";
            // 
            // radioButtonC
            // 
            this.radioButtonC.AutoSize = true;
            this.radioButtonC.Location = new System.Drawing.Point(86, 41);
            this.radioButtonC.Name = "radioButtonC";
            this.radioButtonC.Size = new System.Drawing.Size(53, 17);
            this.radioButtonC.TabIndex = 10;
            this.radioButtonC.Text = "Copy*";
            this.radioButtonC.UseVisualStyleBackColor = true;
            // 
            // radioButtonM
            // 
            this.radioButtonM.AutoSize = true;
            this.radioButtonM.Checked = true;
            this.radioButtonM.Location = new System.Drawing.Point(148, 41);
            this.radioButtonM.Name = "radioButtonM";
            this.radioButtonM.Size = new System.Drawing.Size(56, 17);
            this.radioButtonM.TabIndex = 11;
            this.radioButtonM.TabStop = true;
            this.radioButtonM.Text = "Move*";
            this.radioButtonM.UseVisualStyleBackColor = true;
            // 
            // chkOverwrite
            // 
            this.chkOverwrite.AutoSize = true;
            this.chkOverwrite.Checked = true;
            this.chkOverwrite.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkOverwrite.Location = new System.Drawing.Point(210, 41);
            this.chkOverwrite.Name = "chkOverwrite";
            this.chkOverwrite.Size = new System.Drawing.Size(100, 17);
            this.chkOverwrite.TabIndex = 12;
            this.chkOverwrite.Text = "Auto Overwrite*";
            this.chkOverwrite.UseVisualStyleBackColor = true;
            // 
            // menuStrip1
            // 
            this.menuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.helpToolStripMenuItem});
            this.menuStrip1.Location = new System.Drawing.Point(0, 0);
            this.menuStrip1.Name = "menuStrip1";
            this.menuStrip1.Size = new System.Drawing.Size(767, 24);
            this.menuStrip1.TabIndex = 13;
            this.menuStrip1.Text = "menuStrip1";
            this.menuStrip1.Visible = false;
            // 
            // helpToolStripMenuItem
            // 
            this.helpToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.aboutBasicFileExplorerToolStripMenuItem});
            this.helpToolStripMenuItem.Name = "helpToolStripMenuItem";
            this.helpToolStripMenuItem.Size = new System.Drawing.Size(40, 20);
            this.helpToolStripMenuItem.Text = "Help";
            // 
            // aboutBasicFileExplorerToolStripMenuItem
            // 
            this.aboutBasicFileExplorerToolStripMenuItem.Name = "aboutBasicFileExplorerToolStripMenuItem";
            this.aboutBasicFileExplorerToolStripMenuItem.Size = new System.Drawing.Size(203, 22);
            this.aboutBasicFileExplorerToolStripMenuItem.Text = "About Basic File Explorer";
            // 
            // btnRefreshT
            // 
            this.btnRefreshT.Image = global::file_exp_dll.Properties.Resources.refresh;
            this.btnRefreshT.Location = new System.Drawing.Point(404, 36);
            this.btnRefreshT.Name = "btnRefreshT";
            this.btnRefreshT.Size = new System.Drawing.Size(49, 26);
            this.btnRefreshT.TabIndex = 14;
            this.btnRefreshT.UseVisualStyleBackColor = true;
            this.btnRefreshT.Click += new System.EventHandler(this.btnRefreshT_Click);
            // 
            // txtFileName
            // 
            this.txtFileName.Location = new System.Drawing.Point(25, 10);
            this.txtFileName.Name = "txtFileName";
            this.txtFileName.ReadOnly = true;
            this.txtFileName.Size = new System.Drawing.Size(717, 20);
            this.txtFileName.TabIndex = 15;
            // 
            // chkConfirmDelete
            // 
            this.chkConfirmDelete.AutoSize = true;
            this.chkConfirmDelete.Checked = true;
            this.chkConfirmDelete.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkConfirmDelete.Location = new System.Drawing.Point(490, 41);
            this.chkConfirmDelete.Name = "chkConfirmDelete";
            this.chkConfirmDelete.Size = new System.Drawing.Size(99, 17);
            this.chkConfirmDelete.TabIndex = 16;
            this.chkConfirmDelete.Text = "Confirm Delete*";
            this.chkConfirmDelete.UseVisualStyleBackColor = true;
            this.chkConfirmDelete.Visible = false;
            // 
            // frmFile_exp
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(767, 504);
            this.Controls.Add(this.chkConfirmDelete);
            this.Controls.Add(this.btnRefreshT);
            this.Controls.Add(this.chkOverwrite);
            this.Controls.Add(this.txtFileName);
            this.Controls.Add(this.radioButtonM);
            this.Controls.Add(this.radioButtonC);
            this.Controls.Add(this.lbl_arrow);
            this.Controls.Add(this.menuStrip1);
            this.Controls.Add(this.file_listViewT);
            this.Controls.Add(this.file_listViewS);
            this.Controls.Add(this.trwFileExplorerT);
            this.Controls.Add(this.trwFileExplorerS);
            this.Controls.Add(this.btnRefreshS);
            this.MainMenuStrip = this.menuStrip1;
            this.MinimumSize = new System.Drawing.Size(775, 538);
            this.Name = "frmFile_exp";
            this.Text = "Basic File Explorer*";
            this.Load += new System.EventHandler(this.Form1_Load);
            this.Resize += new System.EventHandler(this.frmFile_exp_Resize);
            this.contextMenuStripTVS.ResumeLayout(false);
            this.contextMenuStripTVT.ResumeLayout(false);
            this.menuStrip1.ResumeLayout(false);
            this.menuStrip1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        /// <summary>
        /// The form is inert until Load fires; all tree building and translation happen in
        /// Form1_Load.
        /// </summary>
        public frmFile_exp() {
            //
            // Required for Windows Form Designer support
            //
            InitializeComponent();
        }

        /// <summary>
        /// SetResource reads this only during Form1_Load, so a change after the form has loaded
        /// leaves the captions as they are.
        /// </summary>
        public string sLang {
            get {
                return _sLang;
            }

            set {
                _sLang = value;
            }
        }

        /// <summary>
        /// Looks a key up in the current language table; for example an absent key, which gives
        /// null, comes back as "Undef".
        /// </summary>
        private string GetResource(string strString) {

            string sres = rmFileExp.GetString(strString);

            // Appending "" turns a null result into "", so null and empty both become "Undef".
            if ((sres + "") == "") sres = "Undef";

            return sres;
        }

         /// <summary>
         /// The match is exact and case-sensitive: "FR" picks French, while "fr" or any unknown
         /// code falls to the English table in the default branch.
         /// </summary>
         private void SetResource () {

            switch (sLang) {
                case "FR":
                    rmFileExp = new ResourceManager(@"file_exp_dll.trans_FR", Assembly.GetAssembly(typeof(frmFile_exp)));
                    break;
                case "ES":
                    rmFileExp = new ResourceManager(@"file_exp_dll.trans_ES", Assembly.GetAssembly(typeof(frmFile_exp)));
                    break;
                case "EN":
                    rmFileExp = new ResourceManager(@"file_exp_dll.trans_EN", Assembly.GetAssembly(typeof(frmFile_exp)));
                    break;
                default :
                    rmFileExp = new ResourceManager(@"file_exp_dll.trans_EN", Assembly.GetAssembly(typeof(frmFile_exp)));
                     break ;
            }
        }

        /// <summary>
        /// Returns false for an empty path. If the path makes FileInfo throw, for example because
        /// it holds bad characters, the error is shown in a box and false is returned.
        /// </summary>
        private bool FileExists(string strDirPath) {
            if (strDirPath == string.Empty) return false;
            try {
                FileInfo DI = new FileInfo(strDirPath);
                return DI.Exists;
            } catch (Exception ex) {

                MessageBox.Show(ex.Message + " " + GetResource("swFile") + " " + strDirPath + " " + GetResource("sNotExist"),
                 "FileExists" , MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return false;
            }
        }

        /// <summary>
        /// Same contract as FileExists, for folders. The new-folder handlers rely on it returning
        /// false, not throwing, so their name loop always ends.
        /// </summary>
        private bool FolderExists(string strDirPath) {
            if (strDirPath == string.Empty) return false;
            try {
                DirectoryInfo DI = new DirectoryInfo(strDirPath);
                return DI.Exists;
            } catch (Exception ex) {

                MessageBox.Show(ex.Message + " " + GetResource("swFolder") + " " + strDirPath + " " + GetResource("sNotExist"),
                 "FolderExists", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return false;
            }
        }

        /// <summary>
        /// Replaces the list's contents with a single row: name, size in bytes with group
        /// separators, last write time and attribute letters. For example 1234567 bytes shows as
        /// "1,234,567" under an English culture.
        /// </summary>
        public void ShowFile(string strFile, System.Windows.Forms.ListView myListView) {
            myListView.Items.Clear();

            FileInfo fi = new FileInfo(strFile);

            System.Windows.Forms.ListViewItem myListViewItems = new ListViewItem(fi.Name);

            try {

                // Reading Length throws when the file is gone; the error box is shown and the list
                // is left empty, because the row is added only at the end.
                myListViewItems.SubItems.Add(fi.Length.ToString("N0"));
                myListViewItems.SubItems.Add(fi.LastWriteTime.ToString());

            } catch (Exception ex) {
                MessageBox.Show(ex.GetType() + "\r\n" + ex.Message);
                return;
            }

            // Letters are appended in a fixed order, so a hidden, read-only archive file shows
            // "AHR".
            string strAttrib = "";
            if ((fi.Attributes & FileAttributes.Archive) != 0) strAttrib += "A";
            if ((fi.Attributes & FileAttributes.Hidden) != 0) strAttrib += "H";
            if ((fi.Attributes & FileAttributes.ReadOnly) != 0) strAttrib += "R";
            if ((fi.Attributes & FileAttributes.System) != 0) strAttrib += "S";
            myListViewItems.SubItems.Add(strAttrib);

            myListView.Items.Add(myListViewItems);
        }

        /// <summary>
        /// Walks the tree one path segment at a time, case-insensitively, from the first root node
        /// down. For example "c:\temp\a.txt" splits into "c:", "temp", "a.txt". A trailing
        /// backslash on a node label is dropped before the match, so a drive label "C:\" matches
        /// the segment "c:". A "/" counts as "\", so "/tmp/a.txt" starts with an empty segment,
        /// which the root label "\" matches.
        /// </summary>
        public void SearchFile(string sFilename, TreeView myTreeview, bool bExpand, bool bMsg) {

            // i and TN live outside the loop; tnSel carries the deepest matched node from one
            // segment to the next.
            int i = 0;
            TreeNode TN = null;
            // Appending "" turns a null file name into "", so the split below still has one
            // element.
            sFilename += "";
            // Slashes become backslashes and doubled backslashes are folded to one so that
            // FullPath built with a separator of "\" still matches.
            string sFile = sFilename.ToLower().Replace('/', '\\').Replace(@"\\", @"\");
            string sTreenode = string.Empty;   
               

                string[] sArray = sFile.Split('\\');
                // The walk assumes the tree has at least one root node; segment 0 is matched
                // against that root and its siblings.
                TreeNode tnSel = myTreeview.Nodes[0];
               
                for (i = 0; i < sArray.Length; i++) {

                    if (i > 0) {
                        // A leaf has no FirstNode: the rest of the path cannot match, and the
                        // FullPath check below reports it as not found.
                        TN = tnSel.FirstNode;
                    } else

                             TN = tnSel;
                    if (TN == null) break;
                  
                   // Scans TN and its following siblings for the current segment. Expand on a
                   // match fires BeforeExpand, which loads the children the next segment is looked
                   // up in. An unmatched segment leaves tnSel where it was, and the final FullPath
                   // test decides.
                   while (true) {
                        sTreenode = TN.Text.ToLower();
                        if (sTreenode.EndsWith(@"\")) sTreenode = sTreenode.Substring(0, sTreenode.Length - 1);
                        if (sTreenode == sArray[i]) {
                            tnSel = TN;
                            tnSel.Expand();
                            break;
                        }
                        TN = TN.NextNode ;
                        if (TN == null) {
                            break;
                        }
                    }
                }

                // FullPath joins labels with "\", so a drive label "C:\" and child "temp" give
                // "C:\\temp"; folding the doubled backslash yields "c:\temp", which equals the
                // lowered input.
                if (tnSel.FullPath.ToLower().Replace(@"\\", @"\") == sFile) {

                    // With bExpand false, the found node's parent is selected and collapsed
                    // instead. If the found node is a root, its parent is null, and so is the
                    // selection and the stored current node.
                    if (!bExpand) {
                        tnSel = tnSel.Parent;
                        if (tnSel != null) tnSel.Collapse();
                    }     
                    myTreeview.SelectedNode = tnSel;
                    if (myTreeview == trwFileExplorerS) curNodeS = tnSel;
                    if (myTreeview == trwFileExplorerT) curNodeT = tnSel;
                } else {
                    // A failed search keeps the previous current node selected; Form1_Load sets
                    // that to the first root before searching.
                    if (bMsg) MessageBox.Show ("'" + sFilename + "' " + GetResource("sNotFound")) ;
                    if (myTreeview == trwFileExplorerS) myTreeview.SelectedNode = curNodeS;
                    if (myTreeview == trwFileExplorerT) myTreeview.SelectedNode = curNodeT;
                }
                myTreeview.Focus();
        }

        /// <summary>
        /// Children are loaded on demand: a first child with empty text is the placeholder left by
        /// FileExplorer, and enumeration happens only while it is there. Later expansions skip the
        /// disk.
        /// </summary>
        private void trwFileExplorer_BeforeExpand(object sender, System.Windows.Forms.TreeViewCancelEventArgs e) {

            if (e.Node.Nodes[0].Text == "") // that means node bot expanded
            {
                // EnumerateDirectory fills e.Node's children.
                fe.EnumerateDirectory(e.Node);
            }
        }
       
        /// <summary>
        /// Order matters. SetResource must come before the first GetResource, and fe.sDesktop is
        /// assigned before either tree is built. Each tree's current node is set to its first root
        /// before SearchFile, so a failed search falls back to the root.
        /// </summary>
        private void Form1_Load(object sender, System.EventArgs e) {

          
            // Lays controls out for the starting form size; the Resize event repeats this on every
            // later size change.
            Resize_routine();
            SetResource();
            this.Text = GetResource("sFileExp");
            chkOverwrite.Text = GetResource("sAutoOverwrite");
            radioButtonC.Text = GetResource("swCopy");
            radioButtonM.Text = GetResource("swMove");
            chkConfirmDelete.Text = GetResource("sConfirmDelete");
            deleteToolStripMenuItemS.Text = GetResource("sDelete");
            deleteToolStripMenuItemT.Text = GetResource("sDelete");
            renameToolStripMenuItemS.Text = GetResource("sRename");
            renameToolStripTMenuItem.Text = GetResource("sRename");
            newFolderSToolStripMenuItem.Text = GetResource("sNewFolder");
            newFolderTToolStripMenuItem.Text = GetResource("sNewFolder");
            windowsExplorerSToolStripMenuItem.Text = GetResource("sOpen");
            windowsExplorerTToolStripMenuItem.Text = GetResource("sOpen");
            file_listViewS.Columns[0].Text = GetResource("sName");
            file_listViewS.Columns[1].Text = GetResource("sSize");
            file_listViewS.Columns[2].Text = GetResource("sDate");
            file_listViewS.Columns[3].Text = GetResource("sAttrib");
            file_listViewT.Columns[0].Text = GetResource("sName");
            file_listViewT.Columns[1].Text = GetResource("sSize");
            file_listViewT.Columns[2].Text = GetResource("sDate");
            file_listViewT.Columns[3].Text = GetResource("sAttrib");
            // Assigned before CreateTree runs for either tree.
            fe.sDesktop = GetResource("sDeskTop");

            fe.CreateTree(trwFileExplorerS);
            fe.CreateTree(trwFileExplorerT);

            TreeNode TN = trwFileExplorerS.Nodes[0];
            trwFileExplorerS.SelectedNode = TN;
            curNodeS = TN;

            TreeNode TN1 = trwFileExplorerT.Nodes[0];
            trwFileExplorerT.SelectedNode = TN1;
            curNodeT = TN1;

            // Each tree is searched on its own and may end on different nodes; with bMsg true, a
            // missing path shows a not-found box.
            SearchFile(FileExplorer.sFilenameS, trwFileExplorerS, bSExpand, bMsg);
            SearchFile(FileExplorer.sFilenameT, trwFileExplorerT, bTExpand, bMsg);


            // Delays are in milliseconds: a tip appears after one second and stays five seconds.
            ToolTip tp = new ToolTip();
            tp.AutoPopDelay = 5000;
            tp.InitialDelay = 1000;
            tp.ReshowDelay = 500;
            tp.ShowAlways = true;
            tp.SetToolTip(this.lbl_arrow, GetResource("sDragDrop"));
            tp.SetToolTip(this.radioButtonC, GetResource("sCopyLtoR"));
            tp.SetToolTip(this.radioButtonM, GetResource("sMoveLtoR"));
            tp.SetToolTip(this.btnRefreshS, GetResource("swRefresh"));
            tp.SetToolTip(this.btnRefreshT, GetResource("swRefresh"));
        }

        /// <summary>
        /// Only file nodes start a drag, and the payload is the TreeNode itself; folders cannot be
        /// dragged. The effect is always Move; copy or move is decided later by the radio buttons.
        /// </summary>
        private void trwFileExplorerS_ItemDrag(object sender, System.Windows.Forms.ItemDragEventArgs e) {
            TreeNode TN = (TreeNode)e.Item;
            if (TN.SelectedImageIndex == 2) {
                this.DoDragDrop(e.Item, System.Windows.Forms.DragDropEffects.Move);
            }
        }

        /// <summary>
        /// Accepts every drag; DragDrop ignores anything that is not a TreeNode.
        /// </summary>
        private void trwFileExplorerT_DragEnter(object sender, System.Windows.Forms.DragEventArgs e) {
            e.Effect = System.Windows.Forms.DragDropEffects.Move;
        }
        
      
        /// <summary>
        /// Drop handler for the right tree. It resolves the target folder and asks for
        /// confirmation. It copies the file, adds or reuses a node for it, and for a move deletes
        /// the source to the recycle bin. It then selects the copy. An IOException whose target
        /// file exists leads to an offer to overwrite.
        /// </summary>
        private void trwFileExplorerT_DragDrop(object sender, System.Windows.Forms.DragEventArgs e) {

            if (!blnRenameSuccess) {
                blnRenameSuccess = true;
            } else {
                // Only TreeNode payloads are handled, which means drags started by one of these
                // trees.
                if (e.Data.GetDataPresent("System.Windows.Forms.TreeNode", false)) {

                    TreeNode TN;
                    // The drop point comes in screen coordinates and must be turned into client
                    // coordinates before hit-testing.
                    Point pt = ((TreeView)sender).PointToClient(new Point(e.X, e.Y));
                    TreeNode Selected = ((TreeView)sender).GetNodeAt(pt);

                    TN = (System.Windows.Forms.TreeNode)e.Data.GetData("System.Windows.Forms.TreeNode");

                    // A drop onto empty space below the last node has no target folder.
                    if (Selected == null) return;

                    if (Selected.SelectedImageIndex == 2) Selected = Selected.Parent; // copy to parent

                    string NewFile = string.Empty;
                    // The prompt's "Copy "/"Move " and " to " words are not translated.
                    string sCM = radioButtonC.Checked ? "Copy " : "Move ";
                    if (MessageBox.Show(sCM + TN.FullPath + " to " + Selected.FullPath + " ?",
                        GetResource("swWarning"), MessageBoxButtons.YesNo) != DialogResult.Yes) return;

                    // Dropping a file on the folder it is already in is refused: "C:\a\x.txt"
                    // dropped on "C:\a" builds the same path.
                    if (TN.FullPath == Selected.FullPath + "\\" + TN.Text) {
                        MessageBox.Show(GetResource("sCopyItself"));
                        return;
                    }
                    try {
                        FileInfo fi = new FileInfo(TN.FullPath);
                        if (!fi.Exists) {
                            MessageBox.Show("File " + fi.FullName + " not found!");
                            return;
                        }

                        NewFile = Selected.FullPath + "\\" + TN.Text;
                        Cursor.Current = Cursors.WaitCursor;

                        // With overwrite unchecked and the target present, CopyTo throws
                        // IOException; the handler below then offers to overwrite.
                        fi.CopyTo(NewFile, chkOverwrite.Checked);

                        bool bfound = false;

                        // A node with the same label already under the target is reused instead of
                        // adding a second one, and it becomes the right tree's current node.
                        foreach (TreeNode TN1 in Selected.Nodes) {
                            if (TN1.Text == TN.Text) {
                                bfound = true;
                                curNodeT = TN1;
                                break;
                            }
                        }

                        if (!bfound) {
                            // A clone of the dragged node is added, so the source node stays in
                            // its own tree until a move removes it.
                            Selected.Nodes.Add((TreeNode)TN.Clone());
                            Selected.Expand();
                            foreach (TreeNode TN1 in Selected.Nodes) {
                                if (TN1.Text == TN.Text) {
                                    curNodeT = TN1;
                                    break;
                                }
                            }
                        }

                        // The source is deleted only after the copy has succeeded; its node is
                        // removed along with it.
                        if (radioButtonM.Checked) {
                            FileSystem.DeleteFile(fi.FullName, UIOption.OnlyErrorDialogs, RecycleOption.SendToRecycleBin);
                            TN.Remove(); // move, delete old file & node
                        }
                        trwFileExplorerT.SelectedNode = curNodeT;
                        trwFileExplorerT.Focus();
                        Cursor.Current = Cursors.Default;
                    }

                    catch (System.IO.IOException ex) {
                        Cursor.Current = Cursors.Default;
                        if (FileExists(NewFile)) // means file exists, error will go away when overwriting 
                        {
                            // On "Yes" the copy is retried with overwrite forced. It adds no node,
                            // only selects an existing one with the same label. A move in this
                            // path deletes the source with FileInfo.Delete, not through the
                            // recycle bin.
                            if (MessageBox.Show(ex.Message + "\r\n" + GetResource("sWantOverwrite"),
                                GetResource("swWarning"), MessageBoxButtons.YesNo) == DialogResult.Yes) {

                                try {
                                    FileInfo fi = new FileInfo(TN.FullPath);

                                    Cursor.Current = Cursors.WaitCursor;

                                    fi.CopyTo(NewFile, true);

                                    foreach (TreeNode TN1 in Selected.Nodes) {
                                        if (TN1.Text == TN.Text) {
                                            curNodeT = TN1;
                                            break;
                                        }
                                    }

                                    trwFileExplorerT.SelectedNode = curNodeT;
                                    trwFileExplorerT.Focus();

                                    if (radioButtonM.Checked) {
                                        fi.Delete(); // delete  original event if file exists
                                        TN.Remove();
                                    }
                                    Cursor.Current = Cursors.Default;

                                } catch (Exception dd) {
                                    Cursor.Current = Cursors.Default;
                                    MessageBox.Show(dd.GetType() + "\r\n" + dd.Message);
                                    return;
                                }
                            }
                        } else {
                            // An IOException with no existing target, such as a missing folder or
                            // a locked file, is just reported.
                            Cursor.Current = Cursors.Default;
                            MessageBox.Show(ex.GetType() + "\r\n" + ex.Message);
                            return;
                        }
                    } catch (Exception ex) {
                        // Any other failure, such as a denied access, is reported and nothing
                        // further is changed.
                        Cursor.Current = Cursors.Default;
                        MessageBox.Show(ex.GetType() + "\r\n" + ex.Message);
                        return;
                    }
                    Cursor.Current = Cursors.Default;
                }
            }
        }

       /// <summary>
       /// Files in the right tree can be dragged too; a drop within the right tree goes through the
       /// same DragDrop path as a drop from the left.
       /// </summary>
       private void trwFileExplorerT_ItemDrag(object sender, System.Windows.Forms.ItemDragEventArgs e) {
            TreeNode TN = (TreeNode)e.Item;
            if (TN.SelectedImageIndex == 2) this.DoDragDrop(e.Item, System.Windows.Forms.DragDropEffects.Move);
        }
       
        /// <summary>
        /// Keeps the left tree's current node in step with keyboard selection and mirrors its path
        /// in the shared text box. The details list shows a row only for file nodes.
        /// </summary>
        private void trwFileExplorerS_AfterSelect(object sender, System.Windows.Forms.TreeViewEventArgs e) {
            curNodeS = e.Node;
            txtFileName.Text = e.Node.FullPath;
            if (e.Node.ImageIndex == 2) ShowFile(e.Node.FullPath, file_listViewS);
            else file_listViewS.Items.Clear();
        }
        private void copyToolStripMenuItem_Click(object sender, System.EventArgs e) {

            MessageBox.Show("OK " + curNodeS.Text);
        }
        /// <summary>
        /// Recomputes item states each time the menu opens. Delete is re-enabled first, so a
        /// disabled state never carries over from an earlier opening.
        /// </summary>
        private void contextMenuStripTVS_Opening(object sender, System.ComponentModel.CancelEventArgs e) {
            // The desktop node is marked by its Tag; its whole context menu is disabled, as it is
            // after a right-click on empty space, which leaves no current node.
            if (curNodeS == null || curNodeS.Tag + "" == "Desktop") {
                contextMenuStripTVS.Enabled = false;
               
            } else {
                contextMenuStripTVS.Enabled = true;
                deleteToolStripMenuItemS.Enabled = true;
                // Files are always deletable; the branch is left empty on purpose.
                if (curNodeS.SelectedImageIndex == 2) {// file
                } else {
                    // directory
                    if (curNodeS.GetNodeCount(true) > 0) deleteToolStripMenuItemS.Enabled = false;
                }
                if (curNodeS.Parent == null) {
                    // this is root item
                    renameToolStripMenuItemS.Enabled = false;
                } else {
                    renameToolStripMenuItemS.Enabled = true;
                }
            }
        }

        /// <summary>
        /// Mirror of the left tree's AfterSelect, writing to the same shared path box.
        /// </summary>
        private void trwFileExplorerT_AfterSelect(object sender, System.Windows.Forms.TreeViewEventArgs e) {
            txtFileName.Text = e.Node.FullPath;
            curNodeT = e.Node;
        
            if (e.Node.ImageIndex == 2) {
                ShowFile(e.Node.FullPath, file_listViewT);
            } else {
                file_listViewT.Items.Clear();
            }
        }

        /// <summary>
        /// Same rules as the left tree's menu, applied to curNodeT.
        /// </summary>
        private void contextMenuStripTVT_Opening(object sender, System.ComponentModel.CancelEventArgs e) {
            if (curNodeT == null || curNodeT.Tag + "" == "Desktop") {
                contextMenuStripTVT.Enabled = false;

            } else {
                contextMenuStripTVT.Enabled = true;
                deleteToolStripMenuItemT.Enabled = true;
                if (curNodeT.SelectedImageIndex == 2) {// file
                } else {
                    // directory
                    if (curNodeT.GetNodeCount(true) > 0) deleteToolStripMenuItemT.Enabled = false;
                }
                if (curNodeT.Parent == null) {
                    // this is root item
                    renameToolStripTMenuItem.Enabled = false;
                } else {
                    renameToolStripTMenuItem.Enabled = true;
                }
            }
        }

        /// <summary>
        /// The menu is disabled when curNodeT is null, so the node here is always set.
        /// </summary>
        private void deleteToolStripMenuItemT_Click(object sender, System.EventArgs e) {
           if (curNodeT.SelectedImageIndex == 2) deleteFile(curNodeT);
            else deleteFolder(curNodeT);
        }

        /// <summary>
        /// Checks the file exists and asks for confirmation. The file goes to the recycle bin, and
        /// the node is removed only after the delete returns. Any exception is shown and the node
        /// is kept.
        /// </summary>
        private void deleteFile(TreeNode curNode){

            try {
                FileInfo fi = new FileInfo(curNode.FullPath);
                if (!fi.Exists) {
                    MessageBox.Show("File " + fi.FullName + " " + GetResource("sNotFound"));
                    return;
                }

                if ((MessageBox.Show(GetResource("sConfirmDelete") + "\r\n" + curNode.FullPath, GetResource("sDeleted"),
                          MessageBoxButtons.YesNo) != DialogResult.Yes)) return;

                Cursor.Current = Cursors.WaitCursor;
                FileSystem.DeleteFile(fi.FullName, UIOption.OnlyErrorDialogs, RecycleOption.SendToRecycleBin);
                Cursor.Current = Cursors.Default;
                curNode.Remove();
            } catch (Exception ex) {
                MessageBox.Show(ex.GetType() + "\r\n" + ex.Message);
            }
        }
        /// <summary>
        /// DeleteDirectory removes the folder with all its contents. The menu and the Delete key
        /// only reach it for nodes that have no child nodes in the tree.
        /// </summary>
        private void deleteFolder(TreeNode curNode) {
          
            try {
                DirectoryInfo fi = new DirectoryInfo(curNode.FullPath);
                if (!fi.Exists) {
                    MessageBox.Show("File " + fi.FullName + " " + GetResource("sNotFound"));
                    return;
                }

                if ((MessageBox.Show(GetResource("sConfirmDelete") + "\r\n" + curNode.FullPath, GetResource("sDeleted"),
                          MessageBoxButtons.YesNo) != DialogResult.Yes)) return;

                Computer computer = new Computer();
                Cursor.Current = Cursors.WaitCursor;
                computer.FileSystem.DeleteDirectory(fi.FullName, UIOption.OnlyErrorDialogs, RecycleOption.SendToRecycleBin);
                Cursor.Current = Cursors.Default;
                curNode.Remove();
            } catch (Exception ex) {
                MessageBox.Show(ex.GetType() + "\r\n" + ex.Message);
            }
        }

        /// <summary>
        /// Same dispatch as the right tree: file nodes to deleteFile, anything else to
        /// deleteFolder.
        /// </summary>
        private void deleteToolStripMenuItemS_Click(object sender, System.EventArgs e) {
            if (curNodeS.SelectedImageIndex == 2) deleteFile(curNodeS); 
            else deleteFolder(curNodeS);
        }

        /// <summary>
        /// Hands the node's path to Process.Start for files and folders alike; errors are shown in
        /// a box titled with the form caption.
        /// </summary>
        private void windowsExplorerSToolStripMenuItem_Click(object sender, System.EventArgs e) {

            if (curNodeS.FullPath.Length > 0) {
                try {
                    Process.Start(curNodeS.FullPath);
                } catch (Exception ex) {
                    MessageBox.Show(ex.Message, this.Text, MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
        }

        /// <summary>
        /// Turns LabelEdit on only for this edit; trwFileExplorerS_AfterLabelEdit turns it off
        /// again, so labels cannot be edited by clicking.
        /// </summary>
        private void renameToolStripMenuItemS_Click(object sender, System.EventArgs e) {

            if (curNodeS != null && curNodeS.Parent != null) {
                this.trwFileExplorerS.SelectedNode = curNodeS;
                this.trwFileExplorerS.LabelEdit = true;
                if (!curNodeS.IsEditing) {
                    curNodeS.BeginEdit();
                }
            } else {
                MessageBox.Show("No tree node selected or selected node is a root node.\nEditing of root nodes is not allowed.", "Invalid selection");
            }
        }

        /// <summary>
        /// Right-tree counterpart of the left tree's Open item, reached through
        /// windowsExplorerTToolStripMenuItem_Click_1.
        /// </summary>
        private void windowsExplorerTToolStripMenuItem_Click(object sender, System.EventArgs e) {
            if (curNodeT.FullPath.Length > 0) {
                try {
                    Process.Start(curNodeT.FullPath);
                } catch (Exception ex) {
                    MessageBox.Show(ex.Message, this.Text, MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
        }
        
        /// <summary>
        /// Double-click opens only file nodes; for folders this handler does nothing.
        /// </summary>
        private void trwFileExplorerS_DoubleClick(object sender, System.EventArgs e) {
            if (curNodeS != null && curNodeS.SelectedImageIndex == 2) {
                if (curNodeS.FullPath.Length > 0) {
                    try {
                        Process.Start(curNodeS.FullPath);
                    } catch (Exception ex) {
                        MessageBox.Show(ex.Message, this.Text, MessageBoxButtons.OK, MessageBoxIcon.Error);
                    }
                }
            }
        }

        private void trwFileExplorerT_DoubleClick(object sender, System.EventArgs e) {
            if (curNodeT != null && curNodeT.SelectedImageIndex == 2) {
                if (curNodeT.FullPath.Length > 0) {
                    try {
                        Process.Start(curNodeT.FullPath);
                    } catch (Exception ex) {
                        MessageBox.Show(ex.Message, this.Text, MessageBoxButtons.OK, MessageBoxIcon.Error);
                    }
                }
            }
        }
        /// <summary>
        /// Shared by the F2 key handlers and the right tree's Rename item. A root node is refused
        /// with a message.
        /// </summary>
        private void RenameNode(TreeNode CurNode, TreeView myTreeView) {

            if (CurNode != null && CurNode.Parent != null) {
                    myTreeView.SelectedNode = CurNode;
                    myTreeView.LabelEdit = true;
                    if (!CurNode.IsEditing) {
                        CurNode.BeginEdit();
                    }
                } else {
                    MessageBox.Show("No tree node selected or selected node is a root node.\nEditing of root nodes is not allowed.", "Invalid selection");
                }
        }
        private void renameToolStripTMenuItem_Click(object sender, System.EventArgs e) {
            RenameNode(curNodeT, trwFileExplorerT);
        }

        /// <summary>
        /// Applies a rename to disk. e.Label is null when the edit is cancelled, and then nothing
        /// changes. On success the file or folder is renamed in place: editing "C:\a\old.txt" to
        /// "new.txt" moves it to "C:\a\new.txt". On failure the label is reverted, the reason is
        /// shown and blnRenameSuccess stays false.
        /// </summary>
        private void trwFileExplorerT_AfterLabelEdit(object sender, NodeLabelEditEventArgs e) {

            if (e.Label == null) return;

            this.blnRenameSuccess = false;
            string ex = "";
            if (e.Label.Length > 0) {
                // A name holding any of these characters is rejected before the disk is touched.
                int i = e.Label.IndexOfAny(new char[] { '\\', '/', ':', '?', '>', '<', '|' });
                if (i != -1) {
                    ex = GetResource("sBadchar") + " \\ / : ? > < | ";
                } else {
                    try {
                        // Directory.Move renames a file or a folder node alike.
                        FileInfo fi = new FileInfo(curNodeT.FullPath);
                        Directory.Move(fi.FullName, fi.DirectoryName + @"\" + e.Label);
                        e.Node.EndEdit(false);
                        this.blnRenameSuccess = true;
                        // The details list and the path box switch to the new name.
                        if (e.Node.ImageIndex == 2) ShowFile(fi.DirectoryName + @"\" + e.Label, file_listViewT);
                        txtFileName.Text = fi.DirectoryName + @"\" + e.Label;

                    } catch (Exception ex1) {
                        ex = ex1.GetType() + "\n" + ex1.Message;
                    }
                }
            } else
                ex = @"The label cannot be blank";
            // Cancelling the edit keeps the old label, so the tree stays in step with the disk.
            if (!this.blnRenameSuccess) {
                e.CancelEdit = true;
                MessageBox.Show(ex, "Node Label Edit");
                e.Node.EndEdit(true);
            }
            // Editing is switched off again, so the next edit must come from F2 or the menu.
            trwFileExplorerT.LabelEdit = false;
        }

        /// <summary>
        /// Delete removes a file node, or a folder node with no child nodes; on a folder with
        /// children it does nothing. F2 starts a rename. Other keys are ignored.
        /// </summary>
        private void trwFileExplorerT_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e) {
            if (e.KeyCode == Keys.Delete && curNodeT == null) return;
            if (e.KeyCode == Keys.Delete && curNodeT.SelectedImageIndex == 2) {
                deleteFile(curNodeT);
            } else
                if (e.KeyCode == Keys.Delete && curNodeT.GetNodeCount(true) == 0 && curNodeT.SelectedImageIndex != 2) {
                    deleteFolder(curNodeT); // delete all child

                } else if (e.KeyCode == Keys.F2) RenameNode(curNodeT, trwFileExplorerT);
        }

        private void trwFileExplorerS_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e) {
            if (e.KeyCode == Keys.Delete && curNodeS == null) return;
            if (e.KeyCode == Keys.Delete && curNodeS.SelectedImageIndex == 2) {
                deleteFile(curNodeS);
            } else
                if (e.KeyCode == Keys.Delete && curNodeS.GetNodeCount(true) == 0 && curNodeS.SelectedImageIndex != 2) {
                    deleteFolder(curNodeS); // delete all child
                } else if (e.KeyCode == Keys.F2) RenameNode(curNodeS, trwFileExplorerS);
        }

        /// <summary>
        /// Sets the current node to the one under the pointer, or null over empty space; the
        /// context menu reads it when it opens.
        /// </summary>
        private void trwFileExplorerT_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e) {
            curNodeT = trwFileExplorerT.GetNodeAt(e.X, e.Y);
        }
        private void trwFileExplorerS_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e) {
            curNodeS = trwFileExplorerS.GetNodeAt(e.X, e.Y);
        }

        /// <summary>
        /// Same rename logic as the right tree, against curNodeS and the left details list.
        /// </summary>
        private void trwFileExplorerS_AfterLabelEdit(object sender, NodeLabelEditEventArgs e) {

            if (e.Label == null) return;

            this.blnRenameSuccess = false;
            string ex = "";
            if (e.Label.Length > 0) {
                int i = e.Label.IndexOfAny(new char[] { '\\', '/', ':', '?', '>', '<', '|' });
                if (i != -1) {
                    ex = GetResource("sBadchar") + " \\ / : ? > < | " ;
                } else {
                    try {
                        FileInfo fi = new FileInfo(curNodeS.FullPath);
                        Directory.Move(fi.FullName, fi.DirectoryName + @"\" + e.Label);
                        e.Node.EndEdit(false);
                        this.blnRenameSuccess = true;
                        if (e.Node.ImageIndex == 2) ShowFile(fi.DirectoryName + @"\" + e.Label, file_listViewS);
                        txtFileName.Text = fi.DirectoryName + @"\" + e.Label;

                    } catch (Exception ex1) {
                        ex = ex1.GetType() + "\n" + ex1.Message;
                    }
                }
            } else
                ex = @"The file/folder name cannot be blank";
            if (!this.blnRenameSuccess) {
                e.CancelEdit = true;
                MessageBox.Show(ex, "Node Label Edit");
                e.Node.EndEdit(true);
            }
            trwFileExplorerS.LabelEdit = false;
        }



        /// <summary>
        /// Rebuilds the left tree from scratch, so all expansion and selection are lost and the
        /// current node resets to the first root.
        /// </summary>
        private void btnRefreshS_Click(object sender, System.EventArgs e) {

            trwFileExplorerS.Nodes.Clear();
            fe.CreateTree(trwFileExplorerS);
            TreeNode TN = trwFileExplorerS.Nodes[0];
            trwFileExplorerS.SelectedNode = TN;
            curNodeS = TN;
        }

        /// <summary>
        /// Right-tree counterpart: rebuilds trwFileExplorerT and resets curNodeT to its first root.
        /// </summary>
        private void btnRefreshT_Click(object sender, System.EventArgs e) {
            trwFileExplorerT.Nodes.Clear();
            fe.CreateTree(trwFileExplorerT);
            TreeNode TN = trwFileExplorerT.Nodes[0];
            trwFileExplorerT.SelectedNode = TN;
            curNodeT = TN;
        }


        /// <summary>
        /// Splits the form into two equal columns. At the minimum size of 775 by 538 each tree is
        /// 775/2-50 = 337 wide and 538-180 = 358 tall, and the right column starts at 387+18 = 405.
        /// </summary>
        private void Resize_routine() {

            txtFileName.Width = this.Width - 60;

            lbl_arrow.Top = this.Height / 2 - 20;
            lbl_arrow.Left = this.Width / 2 - 15;

            trwFileExplorerT.Height = this.Height - 180;
            trwFileExplorerS.Height = this.Height - 180;
            trwFileExplorerT.Width = this.Width / 2 - 50;
            trwFileExplorerS.Width = this.Width / 2 - 50;
          
            trwFileExplorerT.Left = this.Width / 2 + 18;
            btnRefreshT.Left = this.Width / 2 + 18;


            file_listViewT.Left = this.Width / 2 + 18;

            file_listViewT.Width = this.Width / 2 - 50;
            file_listViewS.Width = this.Width / 2 - 50;

            // Only the Name column follows the list's width; the other three keep 70, 80 and 50. A
            // 337-wide list gives 140+337-338 = 139.
            file_listViewS.Columns[0].Width = 140 + file_listViewS.Width - 338 ;
            file_listViewT.Columns[0].Width = 140 + file_listViewT.Width - 338;

        }

        private void frmFile_exp_Resize(object sender, System.EventArgs e) {
           Resize_routine();
         }

        /// <summary>
        /// The right tree's Open item is wired to this handler, which forwards to the shared one.
        /// </summary>
        private void windowsExplorerTToolStripMenuItem_Click_1(object sender, EventArgs e) {
            windowsExplorerTToolStripMenuItem_Click(sender, e);
        }

        /// <summary>
        /// A file node is swapped for its parent folder first, which also changes curNodeS. Names
        /// are tried in turn, with base name N from the resources: N, then N1, N2 and so on, until
        /// one is free. The folder is created on disk, then added as a node under the current node
        /// and selected.
        /// </summary>
        private void newFolderSToolStripMenuItem_Click(object sender, EventArgs e) {

            if (curNodeS.SelectedImageIndex == 2) curNodeS = curNodeS.Parent; // create new folder on a folder
           
            string str = curNodeS.FullPath;

            string Folder = GetResource("sNewFolder");
            int i = 1;
            // FolderExists returns false rather than throwing on a bad path, so this loop always
            // ends.
            while (FolderExists(str + @"\" + Folder)) {
                Folder = GetResource("sNewFolder") + i.ToString();
                i++;
            }

            DirectoryInfo dir=  new DirectoryInfo(str);
          try {
                dir.CreateSubdirectory(Folder);
                // The new node has no placeholder child, so it shows no expand sign until the tree
                // is refreshed.
                TreeNode TN = new TreeNode(Folder);
                TN.SelectedImageIndex = 0;
                curNodeS.Nodes.Add(TN);
                curNodeS = TN;
                trwFileExplorerS.SelectedNode = curNodeS;
            } catch (Exception dd) {
                MessageBox.Show(dd.Message, this.Text, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Right-tree counterpart of the left tree's New folder: same naming loop, node added under
        /// curNodeT.
        /// </summary>
        private void newFolderTToolStripMenuItem_Click(object sender, EventArgs e) {

            if (curNodeT.SelectedImageIndex == 2) curNodeT = curNodeT.Parent; // create new folder on a folder
            string str = curNodeT.FullPath;

            string Folder = GetResource("sNewFolder");
            int i = 1;
            while (FolderExists(str + @"\" + Folder)) {
                Folder = GetResource("sNewFolder") + i.ToString();
                i++;
            }

            DirectoryInfo dir = new DirectoryInfo(str);
            try {
                dir.CreateSubdirectory(Folder);
                TreeNode TN = new TreeNode(Folder);
                TN.SelectedImageIndex = 0;
                curNodeT.Nodes.Add(TN);
                curNodeT = TN;
                trwFileExplorerT.SelectedNode = curNodeT;
            } catch (Exception dd) {
                MessageBox.Show(dd.Message, this.Text, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }
    }
}
