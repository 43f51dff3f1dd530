Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The rules the jobs rest on: status choice, file filters, status moves in the grid, the string,
''' path and date helpers, the status and text lookups, and the overwrite refusal of the copy.
''' </summary>
Public Class RuleTests

    Private Shared ReadOnly T As New Date(2024, 1, 10, 12, 0, 0)

    ''' <param name="dt">Source time minus target time, in seconds.</param>
    ''' <param name="expected">The status in SyncWrk.xml, or "" when the file is left out.</param>
    <Theory>
    <InlineData("abc", "abc", 3, 5, 0, False, "")>
    <InlineData("abc", "abc", 3, 2, 0, False, "Updated =>")>
    <InlineData("abc", "abc", -3, 2, 0, False, "Target modified")>
    <InlineData("abc", "abc", 3600, 2, -3600, False, "")>
    <InlineData("abc", "abcd", 0, 2, 0, False, "Check Content!")>
    <InlineData("abc", "abd", 0, 2, 0, False, "")>
    <InlineData("abc", "abd", 0, 2, 0, True, "Content !")>
    <InlineData("abc", "abc", 0, 2, 0, True, "")>
    Public Sub CheckTarGetDir_ChoosesTheStatus(ByVal srcText As String, ByVal tgtText As String, ByVal dt As Integer,
                                               ByVal precision As Integer, ByVal delta As Integer,
                                               ByVal identical As Boolean, ByVal expected As String)
        ' The file's source time is T plus dt and its target time is T. With dt 3, a precision of
        ' 5 leaves the file out and a precision of 2 marks it "Updated =>". With dt -3 it is
        ' "Target modified". With dt 3600 and iDeltaTime -3600, the hour is offset and the file is
        ' left out.
        Reset()
        Dim src As String = NewDir(), tgt As String = NewDir()
        MakeFile(src, "f.txt", srcText, T.AddSeconds(dt))
        MakeFile(tgt, "f.txt", tgtText, T)
        ' iDeltaTime is a shared field, so it is set only for this case and restored in Finally;
        ' otherwise later tests would see a shifted time.
        iDeltaTime = delta
        Try
            Dim w As BackgroundWorker = Worker(), e As New DoWorkEventArgs(Nothing), tr As New CTrace
            Quiet(Sub()
                      ' The list is always loaded from the source before CheckTarGetDir runs on
                      ' the same worker, args and trace.
                      Assert.True(LoadDirToXML(src & "\", False, 0, "*.txt", w, e, tr, False))
                      Assert.True(CheckTarGetDir(True, True, False, identical, src & "\", tgt & "\", False, False, False, precision, "*.txt", w, e, tr, False, 0))
                  End Sub)
            Dim st As Dictionary(Of String, String) = Statuses()
            ' A file with no entry counts as "". With identical False, contents "abc" and "abcd"
            ' differ in length and give "Check Content!", but "abc" and "abd" are left out. With
            ' identical True, "abd" gives "Content !" and equal content is left out.
            Assert.Equal(expected, If(st.ContainsKey("f.txt"), st("f.txt"), ""))
        Finally
            iDeltaTime = 0
        End Try
    End Sub

    <Fact>
    Public Sub CheckTarGetDir_SkipsAFileInUseAndMatchesTheRest()
        Reset()
        Dim src As String = NewDir(), tgt As String = NewDir()
        For Each name As String In {"a.txt", "b.txt", "c.txt"}
            MakeFile(src, name, name, T)
            MakeFile(tgt, name, name, T)
        Next
        Dim w As BackgroundWorker = Worker(), e As New DoWorkEventArgs(Nothing), tr As New CTrace
        Dim inUse As String = Path.GetFileName(Directory.GetFiles(tgt)(0))   ' the first the scan meets
        ' The stream holds the first file open while the check runs. The other two files match in
        ' name, content and time, so the assertion expects only the held file to get a status.
        Using New FileStream(Path.Combine(tgt, inUse), FileMode.Open, FileAccess.Read, FileShare.Read)
            Quiet(Sub()
                      LoadDirToXML(src & "\", False, 0, "*.txt", w, e, tr, False)
                      CheckTarGetDir(True, True, False, True, src & "\", tgt & "\", False, False, False, 2, "*.txt", w, e, tr, False, 0)
                  End Sub)
        End Using
        Assert.Equal({inUse}, Statuses().Keys.ToArray())
    End Sub

    ''' <summary>
    ''' With attribute 0 or 4, ".h.txt" is not listed; with 2 it is. "*.*" lists both extensions,
    ''' and "*.zip" matches nothing.
    ''' </summary>
    <Theory>
    <InlineData(0, "*.txt", "a.txt")>
    <InlineData(2, "*.txt", ".h.txt a.txt")>
    <InlineData(4, "*.txt", "a.txt")>
    <InlineData(0, "*.*", "a.txt b.doc")>
    <InlineData(0, "*.zip", "")>
    Public Sub LoadDirToXML_FiltersHiddenSystemAndWildcard(ByVal attr As Short, ByVal wildcard As String, ByVal expected As String)
        Reset()
        Dim src As String = NewDir()
        MakeFile(src, "a.txt", "a", T)
        MakeFile(src, "b.doc", "b", T)
        MakeFile(src, ".h.txt", "h", T)
        Dim found As Boolean
        Quiet(Sub() found = LoadDirToXML(src & "\", False, attr, wildcard, Worker(), New DoWorkEventArgs(Nothing), New CTrace, False))
        ' The return value is True exactly when at least one file was listed in Sync.xml.
        Assert.Equal(expected <> "", found)
        Dim x As New Xml.XmlDocument
        x.Load(Path.Combine(Settings, "temp", "Sync.xml"))
        ' The names are sorted ordinally, so the order of the directory scan does not affect the
        ' comparison.
        Dim names As IEnumerable(Of String) = x.SelectNodes("//sync_file").Cast(Of Xml.XmlElement).Select(Function(n) n.GetAttribute("filename_org")).OrderBy(Function(s) s, StringComparer.Ordinal)
        Assert.Equal(expected, String.Join(" ", names))
    End Sub

    ''' <param name="named">Indexes of strArrayStatus that a refusal must name.</param>
    <Theory>
    <InlineData(0, 4, True, "")>
    <InlineData(0, 3, False, "4 5")>
    <InlineData(1, 4, True, "")>
    <InlineData(2, 5, True, "")>
    <InlineData(3, 7, False, "4 5")>
    <InlineData(4, 5, True, "")>
    <InlineData(4, 0, False, "5")>
    <InlineData(5, 4, True, "")>
    <InlineData(5, 0, False, "4")>
    <InlineData(6, 0, True, "")>
    <InlineData(6, 3, False, "0 4 5")>
    <InlineData(7, 8, True, "")>
    <InlineData(7, 0, False, "8")>
    <InlineData(8, 7, True, "")>
    <InlineData(9, 4, True, "")>
    <InlineData(9, 0, False, "4 5")>
    <InlineData(2, 2, True, "")>
    <InlineData(10, 4, False, "")>
    Public Sub CheckTransition_AllowsOnlyTheListedMoves(ByVal iFrom As Integer, ByVal iTo As Integer, ByVal allowed As Boolean, ByVal named As String)
        Reset()
        Dim table As New DataTable
        table.Columns.Add("Description")
        Dim style As New DataGridComboBoxColumnStyle(table, "Description", "Description")
        ' The third element receives the refusal text, because Invoke writes ByRef parameters back
        ' into the argument array.
        Dim args() As Object = {iFrom, iTo, ""}
        ' CheckTransition is a non-public instance method, so it is reached through reflection on
        ' a style built over a one-column table.
        Dim ok As Object = GetType(DataGridComboBoxColumnStyle).GetMethod("CheckTransition", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(style, args)
        Assert.Equal(allowed, CBool(ok))
        ' Every refused move must come with a message. For a move from 0 to 3, that message must
        ' name statuses 4 and 5. The move from 10 to 4 is refused with no status required in the
        ' text.
        If Not allowed Then Assert.NotEqual("", CStr(args(2)))
        For Each i As String In named.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            Assert.Contains(strArrayStatus(CInt(i)), CStr(args(2)))
        Next
    End Sub

    <Theory>
    <InlineData(",", "a,b", "a|b")>
    <InlineData(",", "a,,b", "a||b")>
    <InlineData(",", "a,", "a|")>
    <InlineData(",", ",b", "|b")>
    <InlineData("--", "x--y--z", "x|y|z")>
    <InlineData(",", "abc", "abc")>
    <InlineData(",", "", "(nothing)")>
    Public Sub SplitString_CutsAtEachDelimiterKeepingEmptyParts(ByVal delim As String, ByVal entry As String, ByVal expected As String)
        ' Empty parts are kept: "a,,b" gives three parts and "a," gives a trailing empty one. An
        ' empty entry gives Nothing rather than an empty array.
        Dim parts() As String = SplitString(delim, entry)
        Assert.Equal(expected, If(parts Is Nothing, "(nothing)", String.Join("|", parts)))
    End Sub

    <Theory>
    <InlineData("Dir1\Dir2\mydir", "mydir")>
    <InlineData("Dir1\Dir2\", "Dir2")>
    <InlineData("file.txt", "file.txt")>
    Public Sub ExtractDir_GivesTheLastPart(ByVal p As String, ByVal expected As String)
        ' A trailing backslash is ignored, so "Dir1\Dir2\" gives "Dir2"; a name with no backslash
        ' comes back whole.
        Assert.Equal(expected, ExtractDir(p))
    End Sub

    <Theory>
    <InlineData("2010-03-29T08:06:00.0000000+02:00", "2010-03-29 10:06:00")>
    <InlineData("2010-03-29T08:06:00.0000000-01:30", "2010-03-29 06:36:00")>
    <InlineData("2010-03-29T08:06:45.0000000+00:00", "2010-03-29 08:06:45")>
    Public Sub Decode_Date_ReadsTheFieldsAndAppliesTheOffset(ByVal text As String, ByVal expected As String)
        ' The offset is added to the written time: 08:06 with +02:00 gives 10:06, and with -01:30
        ' it gives 06:36.
        Assert.Equal(expected, Decode_Date(text).ToString("yyyy-MM-dd HH:mm:ss"))
    End Sub

    <Fact>
    Public Sub DateDiff_H_GivesRoundedHoursFromFirstToSecond()
        ' The sign follows the argument order, and minutes are rounded to the nearest hour: 89
        ' minutes give 1 and 91 give 2.
        Assert.Equal(2, DateDiff_H(T, T.AddHours(2)))
        Assert.Equal(-2, DateDiff_H(T.AddHours(2), T))
        Assert.Equal(1, DateDiff_H(T, T.AddMinutes(89)))
        Assert.Equal(2, DateDiff_H(T, T.AddMinutes(91)))
        Assert.Equal(0, DateDiff_H(T, T))
    End Sub

    <Fact>
    Public Sub UpdStatus_PutsEachLabelAtItsIdFromTheRulesFileOfTheLanguage()
        Reset()
        Dim dir As String = NewDir()
        ' Rows are written with ids 9 down to 0, so a matching result shows each label is placed
        ' by its id, not by its position in the file.
        Dim rows As String = String.Concat(Enumerable.Range(0, 10).Reverse().Select(Function(i) "<sync_rules><id>" & i & "</id><show>1</show><label>L" & i & "</label></sync_rules>"))
        File.WriteAllText(Path.Combine(dir, "rules_zz.xml"), "<NewDataSet>" & rows & "</NewDataSet>")
        ' The file is named with the lower-case language code in the current directory, which is
        ' where updStatus("ZZ") is expected to find it.
        Environment.CurrentDirectory = dir
        Try
            updStatus("ZZ")
            Assert.Equal(Enumerable.Range(0, 10).Select(Function(i) "L" & i), strArrayStatus)
        Finally
            ' Reset runs again because updStatus has replaced the labels in strArrayStatus.
            Reset()
        End Try
    End Sub

    <Fact>
    Public Sub ERM_GivesUndefForAMissingKey()
        Reset()
        ' With French selected, a key found in neither table gives "undef" from both lookups,
        ' while known keys give the French resource text.
        ERM.sLang = "FR"
        Try
            Assert.Equal("undef", ERM.getString("NoSuchKey"))
            Assert.Equal("undef", ERM.getErrorString("NoSuchKey"))
            Assert.Equal(Res("frmMain", "FR", "Button_Copy"), ERM.getString("Button_Copy"))
            Assert.Equal(Res("error", "FR", "036"), ERM.getErrorString("036"))
        Finally
            ' The language is a shared field and is set back to English for later tests.
            ERM.sLang = "EN"
        End Try
    End Sub

    <Fact>
    Public Sub CopyRoutine_WithOverwriteOff_CountsNewFilesAndLeavesARefusedTarget()
        Reset()
        Dim f As frmMain = NewMain()
        Try
            Dim src As String = NewDir(), tgt As String = NewDir()
            MakeFile(src, "g.txt", "g", T)
            ' With overwrite off, new files are copied but replacing an existing target must be
            ' confirmed.
            f.bln_New = True : f.bln_NewCopy = True
            f.bln_Upd = True : f.bln_Delete = False : f.bln_Overwrite = False : f.s_cbo_second = "2"
            RefreshList(f, src, tgt)
            Dim result As String = Nothing
            Quiet(Sub() result = CStr(CallPrivate(f, "Copy_Routine", Worker(), New DoWorkEventArgs(Nothing))))
            Assert.Equal("g", File.ReadAllText(Path.Combine(tgt, "g.txt")))
            ' The summary counts the one new file copied, followed by message 039 and the target
            ' folder.
            Assert.Contains("1 " & Res("error", "EN", "039") & " " & tgt & "\", result)

            MakeFile(src, "f.txt", "new", T)
            ' The target is an hour older than the source, so the refresh marks the file "Updated
            ' =>".
            MakeFile(tgt, "f.txt", "old", T.AddHours(-1))
            RefreshList(f, src, tgt)
            Assert.Equal("Updated =>", Statuses()("f.txt"))

            ' The one prompt the copy raises is answered No, and its text is collected.
            Dim texts As List(Of String) = Answer(Sub() CallPrivate(f, "Copy_Routine", Worker(), New DoWorkEventArgs(Nothing)), DialogResult.No)

            ' The prompt joins message 002 with message 036 and the target path, asking whether to
            ' overwrite.
            Assert.Equal({Res("error", "EN", "002") & "|" & Res("error", "EN", "036") & " " & tgt & "\f.txt ?"}, texts)
            ' After No, the target keeps its old content and the file keeps its status.
            Assert.Equal("old", File.ReadAllText(Path.Combine(tgt, "f.txt")))
            Assert.Equal("Updated =>", Statuses()("f.txt"))
        Finally
            ' The form is closed in Finally so that a failed assertion does not leave it open.
            Quit(f)
        End Try
    End Sub

End Class
