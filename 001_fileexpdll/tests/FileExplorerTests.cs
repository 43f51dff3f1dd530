/*
 * Runs the file explorer form end to end on a fresh temporary folder that holds a left and a right
 * subfolder. Each test sets the static FileExplorer fields and then calls Explore. Explore opens
 * the form through OpenForm and uses two UI timers: one runs the test body once the form is
 * visible, and the other answers message boxes from a queue. Private event handlers are reached by
 * reflection. The tests then check the files on disk and the tree nodes. Parallel runs are
 * disabled because the tests share static fields such as sLang, the file names and bHidden.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using file_exp;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

public class FileExplorerTests : IDisposable
{
    /// <summary>
    /// xUnit builds a new instance for every test, so each test gets its own folder under the temp
    /// path, and Dispose removes it.
    /// </summary>
    readonly string dir = Path.Combine(Path.GetTempPath(), "fe_" + Guid.NewGuid().ToString("N"));
    /// <summary>
    /// The tests compare the count of these captions, or their exact list, to prove which prompts
    /// appeared.
    /// </summary>
    readonly List<string> shown = new List<string>();   // captions of the message boxes answered

    /// <summary>
    /// Seeds left/a.txt with "new" and right/b.txt with "b", which the copy and move checks later
    /// compare against. The language is reset to EN because one test changes it.
    /// </summary>
    public FileExplorerTests()
    {
        Directory.CreateDirectory(Path.Combine(dir, "left"));
        Directory.CreateDirectory(Path.Combine(dir, "right"));
        File.WriteAllText(P("left/a.txt"), "new");
        File.WriteAllText(P("right/b.txt"), "b");
        FileExplorer.sLang = "EN";
    }

    public void Dispose() { Directory.Delete(dir, true); }

    string P(string name) { return Path.Combine(dir, name); }

    // Opens the explorer as a caller does, runs body once the form shows, then closes it.
    // Message boxes met meanwhile are answered in turn from answers (No when none is left).
    void Explore(Action<Form> body, params DialogResult[] answers)
    {
        FileExplorer.sFilenameS = P("left/a.txt");
        FileExplorer.sFilenameT = dir + "/right\\b.txt";   // mixed separators, as the program builds them
        // Answers are taken in the order the boxes appear, so each test lists them in the order
        // its actions prompt.
        var queue = new Queue<DialogResult>(answers);
        Exception failure = null;
        // Two timers: a timer does not tick again while its own Tick handler runs.
        var answer = new Timer { Interval = 100 };
        answer.Tick += (s, e) => {
            // The snapshot from ToArray is needed because setting DialogResult closes a modal box
            // and changes OpenForms during the loop.
            foreach (Form f in Application.OpenForms.Cast<Form>().Where(f => f.Visible && f.GetType().Name.Contains("MessageBox")).ToArray()) {
                shown.Add(f.Text);
                f.DialogResult = queue.Count > 0 ? queue.Dequeue() : DialogResult.No;
            }
        };
        var run = new Timer { Interval = 100 };
        run.Tick += (s, e) => {
            // Polls until a visible explorer form exists, since OpenForm blocks and the body can
            // only run from inside its message loop.
            Form f = Application.OpenForms.OfType<frmFile_exp>().FirstOrDefault(x => x.Visible);
            if (f == null) return;
            // Stopping first makes the body run once, even if it takes longer than the interval.
            run.Stop();
            // An exception thrown inside a timer handler would surface in the message loop, so it
            // is kept here and rethrown after the form closes.
            try { body(f); } catch (Exception ex) { failure = ex; }
            // Explore relies on OpenForm returning once this Close happens.
            f.Close();
        };
        answer.Start();
        run.Start();
        FileExplorer.OpenForm(true, true, false);
        answer.Dispose();
        run.Dispose();
        // A new exception is thrown with the original kept as the inner exception, so the test
        // fails with the body's message.
        if (failure != null) throw new Exception(failure.Message, failure);
    }

    /// <summary>
    /// Searches all nested controls by name. Indexing [0] throws if no control matches.
    /// </summary>
    static T Get<T>(Form f, string name) where T : Control { return (T)f.Controls.Find(name, true)[0]; }

    static void Call(Form f, string handler, params object[] args)
    {
        // Reaches a private instance handler by name. A misspelled name makes GetMethod return
        // null, and Invoke then throws.
        typeof(frmFile_exp).GetMethod(handler, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(f, args);
    }

    /// <summary>
    /// Looks only at direct children and returns null when no child has that text, which the tests
    /// use to assert that a node is gone.
    /// </summary>
    static TreeNode Child(TreeNode parent, string text) { return parent.Nodes.Cast<TreeNode>().FirstOrDefault(n => n.Text == text); }

    /// <summary>
    /// Collects, recursively, every caption a user can see: control text, context menu items and
    /// list view column headers.
    /// </summary>
    static IEnumerable<string> Texts(Control c)
    {
        yield return c.Text;
        if (c.ContextMenuStrip != null) foreach (ToolStripItem i in c.ContextMenuStrip.Items) yield return i.Text;
        if (c is ListView) foreach (ColumnHeader h in ((ListView)c).Columns) yield return h.Text;
        foreach (Control k in c.Controls) foreach (string t in Texts(k)) yield return t;
    }

    [Fact]
    public void OpenForm_SelectsBothFiles_InEachLanguage()
    {
        // Each pair is a language code and the caption the copy radio button must carry in that
        // language.
        foreach (string[] lang in new[] { new[] { "EN", "Copy" }, new[] { "FR", "Copier" }, new[] { "ES", "Copiar" } }) {
            FileExplorer.sLang = lang[0];
            Explore(f => {
                Assert.Equal(P("left/a.txt"), new FileInfo(Get<TreeView>(f, "trwFileExplorerS").SelectedNode.FullPath).FullName);
                Assert.Equal(P("right/b.txt"), new FileInfo(Get<TreeView>(f, "trwFileExplorerT").SelectedNode.FullPath).FullName);
                Assert.Equal(lang[1], Get<RadioButton>(f, "radioButtonC").Text);
                // No visible caption may contain "Undef".
                Assert.DoesNotContain("Undef", Texts(f));
            });
        }
        Directory.CreateDirectory(P("left/empty"));
        Explore(f => {                                                     // paths that stop at a leaf keep the selection
            TreeView left = Get<TreeView>(f, "trwFileExplorerS");
            TreeNode a = left.SelectedNode;
            // The first path runs through a file and the second ends in an empty folder. The
            // search stops at a leaf both times, and the selection must not move.
            foreach (string missing in new[] { P("left/a.txt/x"), P("left/empty/none.txt") }) {
                ((frmFile_exp)f).SearchFile(missing, left, true, false);
                Assert.Same(a, left.SelectedNode);
            }
        });
    }

    [Fact]
    public void Browse_FiltersHiddenFiles_ShowsDetails_Refreshes()
    {
        Directory.CreateDirectory(P("left/.hid"));
        File.WriteAllText(P("left/.h.txt"), "h");
        foreach (bool hidden in new[] { false, true }) {
            FileExplorer.bHidden = hidden;
            TreeNode node = new TreeView().Nodes.Add(P("left"));
            // The empty child matches an unexpanded folder node, which EnumerateDirectory is given
            // here.
            node.Nodes.Add("");
            new FileExplorer().EnumerateDirectory(node);
            // The ordinal sort puts dot names before letters. With hidden files shown the result
            // is ".h.txt .hid a.txt"; with them hidden it is only "a.txt".
            Assert.Equal(hidden ? ".h.txt .hid a.txt" : "a.txt", string.Join(" ", node.Nodes.Cast<TreeNode>().Select(n => n.Text).OrderBy(t => t, StringComparer.Ordinal)));
            // Image index 2 marks a file node. The drop test below fakes a file with
            // SelectedImageIndex 2.
            Assert.Equal(2, Child(node, "a.txt").ImageIndex);
        }
        FileExplorer.bHidden = false;

        // XDG_DESKTOP_DIR is pointed at a temp folder so that the first root built by CreateTree
        // lists desk/sub/d.txt. The old value is restored in finally.
        string desktop = Environment.GetEnvironmentVariable("XDG_DESKTOP_DIR");
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", P("desk"));
        try {
            File.WriteAllText(Directory.CreateDirectory(P("desk/sub")).FullName + "/d.txt", "d");
            TreeView tree = new TreeView();
            FileExplorer fe = new FileExplorer();
            fe.CreateTree(tree);
            TreeNode sub = Child(fe.EnumerateDirectory(tree.Nodes[0]), "sub");
            Assert.Equal("d.txt", fe.EnumerateDirectory(sub).Nodes.Cast<TreeNode>().Single().Text);
        } finally {
            Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", desktop);
        }

        Explore(f => {
            ListViewItem row = Get<ListView>(f, "file_listViewS").Items[0];
            FileInfo fi = new FileInfo(P("left/a.txt"));
            // The first three columns must be the name, the size with group separators (N0) and
            // the last write time.
            Assert.Equal(new[] { "a.txt", fi.Length.ToString("N0"), fi.LastWriteTime.ToString() },
                         row.SubItems.Cast<ListViewItem.ListViewSubItem>().Take(3).Select(i => i.Text));
            TreeView tree = Get<TreeView>(f, "trwFileExplorerS");
            Get<Button>(f, "btnRefreshS").PerformClick();
            // Refresh selects the node tagged "Desktop". The second root keeps only its
            // placeholder child.
            Assert.Equal("Desktop", tree.SelectedNode.Tag);
            Assert.Equal(1, tree.Nodes[1].Nodes.Count);   // folders collapsed to their placeholder again
        });
    }

    [Fact]
    public void DropLeftToRight_CopiesAndMoves()
    {
        File.WriteAllText(P("left/c.txt"), "c");
        File.WriteAllText(P("right/a.txt"), "old");
        Explore(f => {
            TreeView left = Get<TreeView>(f, "trwFileExplorerS"), right = Get<TreeView>(f, "trwFileExplorerT");
            // dest is the folder holding b.txt, the right folder, so every drop lands there.
            TreeNode a = left.SelectedNode, dest = right.SelectedNode.Parent;
            Action<TreeNode> drop = n => {
                // DragEventArgs carries screen coordinates, so a point 2 pixels inside dest's
                // bounds is converted from client space.
                var pt = right.PointToScreen(new System.Drawing.Point(dest.Bounds.X + 2, dest.Bounds.Y + 2));
                Call(f, "trwFileExplorerT_DragDrop", right, new DragEventArgs(new DataObject(n), 0, pt.X, pt.Y, DragDropEffects.Move, DragDropEffects.Move));
            };

            Get<RadioButton>(f, "radioButtonC").Checked = true;          // copy, auto overwrite
            drop(a);
            Assert.Equal("new", File.ReadAllText(P("right/a.txt")));
            Assert.True(File.Exists(P("left/a.txt")));

            Get<RadioButton>(f, "radioButtonM").Checked = true;          // move to a new name
            drop(Child(a.Parent, "c.txt"));
            Assert.True(File.Exists(P("right/c.txt")));
            Assert.False(File.Exists(P("left/c.txt")));

            File.WriteAllText(P("right/a.txt"), "old");                   // move, overwrite prompt
            Get<CheckBox>(f, "chkOverwrite").Checked = false;
            drop(a);
            Assert.Equal("new", File.ReadAllText(P("right/a.txt")));
            Assert.False(File.Exists(P("left/a.txt")));
            // A moved node is removed from the left tree, so its TreeView becomes null.
            Assert.Null(a.TreeView);
        }, DialogResult.Yes, DialogResult.Yes, DialogResult.Yes, DialogResult.Yes);
        // The four Yes answers are all used up: the three drops raise four message boxes in total.
        Assert.Equal(4, shown.Count);
    }

    [Fact]
    public void EmptySpace_ClickThenMenuDeleteOrDrop_DoesNothing()
    {
        Explore(f => {
            foreach (string side in new[] { "S", "T" }) {
                TreeView tree = Get<TreeView>(f, "trwFileExplorer" + side);
                tree.CollapseAll();
                // After CollapseAll, a point just above the bottom edge holds no node, as the next
                // assert confirms.
                var blank = new System.Drawing.Point(tree.ClientSize.Width / 2, tree.ClientSize.Height - 4);
                Assert.Null(tree.GetNodeAt(blank));
                // A right click on blank space must leave the context menu disabled.
                Call(f, "trwFileExplorer" + side + "_MouseDown", tree, new MouseEventArgs(MouseButtons.Right, 1, blank.X, blank.Y, 0));
                tree.ContextMenuStrip.Show(tree, blank);
                Assert.False(tree.ContextMenuStrip.Enabled);
                tree.ContextMenuStrip.Close();
                // Delete, double-click and, on the right side, a drop of a fake file node must all
                // do nothing here.
                Call(f, "trwFileExplorer" + side + "_KeyDown", tree, new KeyEventArgs(Keys.Delete));
                Call(f, "trwFileExplorer" + side + "_DoubleClick", tree, EventArgs.Empty);
                if (side == "T") {
                    var pt = tree.PointToScreen(blank);
                    TreeNode a = new TreeNode("a.txt") { SelectedImageIndex = 2 };
                    Call(f, "trwFileExplorerT_DragDrop", tree, new DragEventArgs(new DataObject(a), 0, pt.X, pt.Y, DragDropEffects.Move, DragDropEffects.Move));
                }
            }
        });
        // No prompt appeared and both seed files survive.
        Assert.Empty(shown);
        Assert.True(File.Exists(P("left/a.txt")) && File.Exists(P("right/b.txt")));
    }

    [Fact]
    public void Delete_FileAfterConfirmation_AndEmptyFolder()
    {
        Directory.CreateDirectory(P("left/empty"));
        Explore(f => {
            TreeView tree = Get<TreeView>(f, "trwFileExplorerS");
            TreeNode a = tree.SelectedNode, folder = a.Parent;
            // Item 0 of the context menu is Delete. Its first prompt is answered No, so a.txt must
            // still exist.
            ToolStripItem delete = tree.ContextMenuStrip.Items[0];
            delete.PerformClick();                                        // answered No
            Assert.True(File.Exists(P("left/a.txt")));
            delete.PerformClick();
            Assert.False(File.Exists(P("left/a.txt")));
            Assert.Null(Child(folder, "a.txt"));
            // The third answer, Yes, confirms deleting the empty folder.
            tree.SelectedNode = Child(folder, "empty");
            delete.PerformClick();
            Assert.False(Directory.Exists(P("left/empty")));
        }, DialogResult.No, DialogResult.Yes, DialogResult.Yes);
    }

    [Fact]
    public void Rename_FilesAndFoldersInBothPanes_RefusesBadCharactersAndBlank()
    {
        Directory.CreateDirectory(P("left/sub"));
        Directory.CreateDirectory(P("right/sub"));
        Explore(f => {
            TreeView left = Get<TreeView>(f, "trwFileExplorerS"), right = Get<TreeView>(f, "trwFileExplorerT");
            TreeNode a = left.SelectedNode, leftSub = Child(a.Parent, "sub"), rightSub = Child(right.SelectedNode.Parent, "sub");
            Action<TreeView, TreeNode, string> rename = (tree, node, label) => {   // menu Rename, type, Enter
                tree.SelectedNode = node;
                // Item 1 starts label editing. The edit box appears as a TextBox inside the tree,
                // and EndEdit(false) commits the typed text.
                tree.ContextMenuStrip.Items[1].PerformClick();
                tree.Controls.OfType<TextBox>().First().Text = label;
                node.EndEdit(false);
            };
            // A colon, a pipe and a blank name are each refused. The node text and the file stay
            // unchanged.
            foreach (string bad in new[] { "x:y.txt", "x|y.txt", "" }) {
                rename(left, a, bad);
                Assert.Equal("a.txt", a.Text);
                Assert.True(File.Exists(P("left/a.txt")));
            }
            rename(left, a, "d.txt");
            Assert.Equal("d.txt", a.Text);
            Assert.True(File.Exists(P("left/d.txt")));
            rename(left, leftSub, "sub2");
            rename(right, rightSub, "sub3");
            Assert.Equal(new[] { "sub2", "sub3" }, new[] { leftSub.Text, rightSub.Text });
            Assert.True(Directory.Exists(P("left/sub2")) && Directory.Exists(P("right/sub3")));
        });
        // Exactly three "Node Label Edit" boxes appear, one per refused name, and the valid
        // renames of files and folders in both panes prompt nothing.
        Assert.Equal(new[] { "Node Label Edit", "Node Label Edit", "Node Label Edit" }, shown);
    }

    [Fact]
    public void NewFolder_IsNumberedInTheFilesFolder()
    {
        Explore(f => {
            TreeView tree = Get<TreeView>(f, "trwFileExplorerS");
            TreeNode a = tree.SelectedNode;
            for (int i = 0; i < 2; i++) {
                tree.SelectedNode = a;
                // Item 3 creates a folder beside the selected file. The second one gets the suffix
                // 1, and the new folder becomes selected.
                tree.ContextMenuStrip.Items[3].PerformClick();
            }
            Assert.True(Directory.Exists(P("left/New folder")));
            Assert.True(Directory.Exists(P("left/New folder1")));
            Assert.Equal("New folder1", tree.SelectedNode.Text);
        });
    }
}
