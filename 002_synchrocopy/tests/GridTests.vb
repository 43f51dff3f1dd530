Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The jobs around the folder pair and the result grid: choosing folders, aborting, changing a
''' row's status and the grid's context menu.
''' </summary>
Public Class GridTests

    ''' <summary>
    ''' One fixed time for every file made here, so that only the explicit one-hour shifts decide
    ''' which copy of a file is newer.
    ''' </summary>
    Private Shared ReadOnly T As New Date(2024, 1, 10, 12, 0, 0)

    ''' <summary>A refreshed and shown list: new.txt "New =&gt;", newer.txt "Updated =&gt;".</summary>
    Private Shared Function ListedMain(ByRef src As String, ByRef tgt As String) As frmMain
        ' The form starts from the default settings. RefreshList then writes SyncWrk.xml, and
        ' Populate_List fills the grid from it, so the grid holds exactly the two source rows.
        Reset()
        Dim f As frmMain = NewMain()
        src = NewDir() : tgt = NewDir()
        MakeFile(src, "new.txt", "n", T)
        MakeFile(src, "newer.txt", "v2", T) : MakeFile(tgt, "newer.txt", "v1", T.AddHours(-1))
        ' With bln_Delete off, no target-only row can appear. s_cbo_second is the tolerance in
        ' seconds, as the "4 sec" label elsewhere shows, so the hour between the two newer.txt
        ' copies lies far outside it.
        f.bln_New = True : f.bln_NewCopy = True : f.bln_Upd = True : f.bln_Delete = False : f.s_cbo_second = "2"
        RefreshList(f, src, tgt)
        Quiet(Sub() f.Populate_List())
        Return f
    End Function

    ''' <summary>
    ''' The DataGrid gives no row count of its own, so the count comes from the CurrencyManager of
    ''' its source. Column 0 holds the relative file name, and -1 means no such row, as after a
    ''' delete.
    ''' </summary>
    Private Shared Function RowOf(ByVal f As frmMain, ByVal name As String) As Integer
        Dim cm As CurrencyManager = CType(f.BindingContext(f.DataGrid1.DataSource, f.DataGrid1.DataMember), CurrencyManager)
        For i As Integer = 0 To cm.Count - 1
            If CStr(f.DataGrid1(i, 0)) = name Then Return i
        Next
        Return -1
    End Function

    ''' <summary>What a user does in the status cell: the cell goes into edit, the list drops down, an entry is picked.</summary>
    Private Shared Sub Pick(ByVal f As frmMain, ByVal row As Integer, ByVal index As Integer)
        ' Column 5 is the status column, drawn with the combo style whose private members are
        ' reached below.
        Dim col As DataGridColumnStyle = f.DataGrid1.TableStyles(0).GridColumnStyles(5)
        Dim cm As CurrencyManager = CType(f.BindingContext(f.DataGrid1.DataSource, f.DataGrid1.DataMember), CurrencyManager)
        ' Edit is found by its full six-parameter signature. The call passes the row's cell
        ' bounds, not read-only, no replacement text and a visible cell, as the grid does when the
        ' user clicks into the cell.
        Dim edit As MethodInfo = GetType(DataGridComboBoxColumnStyle).GetMethod("Edit", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing,
            {GetType(CurrencyManager), GetType(Integer), GetType(Drawing.Rectangle), GetType(Boolean), GetType(String), GetType(Boolean)}, Nothing)
        edit.Invoke(col, New Object() {cm, row, f.DataGrid1.GetCellBounds(row, 5), False, Nothing, True})
        ' The combo shown in the cell is private to the style, so it is read from its field after
        ' Edit has placed it.
        Dim combo As ComboBox = CType(GetType(DataGridComboBoxColumnStyle).GetField("_Combo", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(col), ComboBox)
        ' Dropping the list first follows the user's order of steps, so the index given counts
        ' entries as the dropped-down list holds them.
        CallPrivate(combo, "OnDropDown", EventArgs.Empty)
        combo.SelectedIndex = index
        ' Setting SelectedIndex from code does not raise SelectionChangeCommitted, so the commit
        ' the style acts on is raised by hand.
        CallPrivate(combo, "OnSelectionChangeCommitted", EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub Folders_TypedPathsGetABackslashAndSwapExchangesThem()
        ' Validated appends the trailing backslash a typed path lacks. Swap then exchanges the two
        ' texts, and the from combo's list ends with two entries.
        Reset()
        Dim f As frmMain = NewMain()
        Try
            Dim src As String = NewDir(), tgt As String = NewDir()
            f.cbo_from.Text = src
            CallPrivate(f, "cbo_from_Validated", f.cbo_from, EventArgs.Empty)
            f.cbo_to.Text = tgt
            CallPrivate(f, "cbo_to_Validated", f.cbo_to, EventArgs.Empty)
            Assert.Equal(src & "\", f.cbo_from.Text)
            Assert.Equal(tgt & "\", f.cbo_to.Text)

            f.btn_swap.PerformClick()
            Assert.Equal(tgt & "\", f.cbo_from.Text)
            Assert.Equal(src & "\", f.cbo_to.Text)
            Assert.Equal(2, f.cbo_from.Items.Count)
        Finally
            Quit(f)
        End Try
    End Sub

    <Fact>
    Public Sub Abort_CancelsTheWorkerAndKeepsTheGridUnbound()
        Reset()
        Dim f As frmMain = NewMain()
        Try
            Dim src As String = NewDir(), tgt As String = NewDir()
            MakeFile(src, "a.txt", "a", T)
            f.bln_New = True : f.s_cbo_second = "2"
            RefreshList(f, src, tgt)

            ' Abort opens one message, error 001 under the error 002 title. The recorded text is
            ' the title, "|", then the message.
            Dim texts As List(Of String) = Answer(Sub() CallPrivate(f, "Button_Abort_Click", f.Button_Abort, EventArgs.Empty), DialogResult.OK)
            Assert.Equal({Res("error", "EN", "002") & "|" & Res("error", "EN", "001")}, texts)
            ' Refresh_List runs on the form's own BackgroundWorker1, the one Abort acted on,
            ' rather than a fresh Worker(). It answers with the cancel text and sets e.Cancel.
            Dim e As New DoWorkEventArgs(Nothing)
            Assert.Equal("Canceled 01!", CStr(CallPrivate(f, "Refresh_List", f.BackgroundWorker1, e)))
            Assert.True(e.Cancel)
            ' After the cancelled run, Populate_List binds nothing, so the grid keeps no data
            ' source.
            Quiet(Sub() f.Populate_List())
            Assert.Null(f.DataGrid1.DataSource)
        Finally
            Quit(f)
        End Try
    End Sub

    <Fact>
    Public Sub GridStatus_APickFromTheListFollowsCheckTransition()
        Dim src As String = Nothing, tgt As String = Nothing
        Dim f As frmMain = ListedMain(src, tgt)
        Try
            ' Rows are looked up by name rather than by an assumed order.
            Dim rowNew As Integer = RowOf(f, "new.txt"), rowNewer As Integer = RowOf(f, "newer.txt")
            ' Entry 4 on the source-only row is accepted without a message, and the cell reads
            ' "Overwrite =>".
            Quiet(Sub() Pick(f, rowNew, 4))
            Assert.Equal("Overwrite =>", CStr(f.DataGrid1(rowNew, 5)))

            ' Entry 0 on the updated row is refused with one message naming the authorised
            ' statuses, answered OK. The cell keeps "Updated =>".
            Dim texts As List(Of String) = Answer(Sub() Pick(f, rowNewer, 0), DialogResult.OK)
            Assert.Single(texts)
            Assert.Contains("Authorised Status =>", texts(0))
            Assert.Equal("Updated =>", CStr(f.DataGrid1(rowNewer, 5)))

            ' The row height asked of the column: an empty cell is one line, a line break adds one.
            Dim col As DataGridColumnStyle = f.DataGrid1.TableStyles(0).GridColumnStyles(5)
            ' GetPreferredHeight is protected on the column style, so reflection calls it with a
            ' Graphics made from the grid.
            Dim height As MethodInfo = GetType(DataGridComboBoxColumnStyle).GetMethod("GetPreferredHeight", BindingFlags.NonPublic Or BindingFlags.Instance)
            Using g As Drawing.Graphics = f.DataGrid1.CreateGraphics()
                Dim one As Integer = CInt(height.Invoke(col, {g, ""}))
                Assert.True(one > 0)
                Assert.True(CInt(height.Invoke(col, {g, "a" & vbCrLf & "b"})) > one)
            End Using
        Finally
            Quit(f)
        End Try
    End Sub

    <Fact>
    Public Sub GridMenu_DeletesRowsComparesAndOpensTheExplorerOnTheRow()
        Dim src As String = Nothing, tgt As String = Nothing
        Dim f As frmMain = ListedMain(src, tgt)
        Try
            ' Compare on the newer.txt row, whose two copies hold "v2" and "v1", gives one message
            ' with the sFileDiffer text.
            f.DataGrid1.Select(RowOf(f, "newer.txt"))
            Dim texts As List(Of String) = Answer(Sub() f.CompareFilesToolStripMenuItem.PerformClick(), DialogResult.OK)
            Assert.Equal({Res("error", "EN", "002") & "|" & Res("error", "EN", "sFileDiffer")}, texts)

            Dim explorer As String = Nothing
            ' Copy/Move opens a dialog whose txtFileName holds the row's target path; the step
            ' reads it and then closes that dialog.
            texts = Answer(Sub() f.CopyMoveToolStripMenuItem.PerformClick(),
                New Action(Of Form)(
                    Sub(d)
                        explorer = d.Controls.Find("txtFileName", True)(0).Text
                        d.Close()
                    End Sub))
            Assert.Single(texts)
            ' Both sides have "/" turned into "\" and leading backslashes trimmed, so a rooted
            ' path matches however its separators are written.
            Assert.Equal(Path.Combine(tgt, "newer.txt").Replace("/", "\").TrimStart("\"c), explorer.TrimStart("\"c))

            Dim row As Integer = RowOf(f, "new.txt")
            ' The earlier Select still marks newer.txt, so it is cleared first and Delete acts on
            ' the new.txt row alone.
            f.DataGrid1.UnSelect(RowOf(f, "newer.txt"))
            f.DataGrid1.Select(row)
            Quiet(Sub() f.DeleteToolStripMenuItem.PerformClick())
            Assert.Equal(-1, RowOf(f, "new.txt"))
            ' The deleted row is gone from SyncWrk.xml as well, leaving only newer.txt.
            Assert.Equal({"newer.txt"}, Statuses().Keys.ToArray())
        Finally
            Quit(f)
        End Try
    End Sub

End Class
