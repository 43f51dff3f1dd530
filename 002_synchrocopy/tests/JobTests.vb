Imports System.ComponentModel
Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' One test for each job of the program that can run on this machine, through a shown frmMain, its
''' menus and its own routines.
''' </summary>
Public Class JobTests

    ''' <summary>
    ''' Same fixed time as in the grid tests; only the one-hour shifts below make one copy newer.
    ''' </summary>
    Private Shared ReadOnly T As New Date(2024, 1, 10, 12, 0, 0)

    ''' <summary>
    ''' Sorting by key makes the text independent of the order in SyncWrk.xml or in the grid. For
    ''' example, b=x and a=y give "a=y b=x".
    ''' </summary>
    Private Shared Function Rows(ByVal d As Dictionary(Of String, String)) As String
        Return String.Join(" ", d.OrderBy(Function(p) p.Key).Select(Function(p) p.Key & "=" & p.Value))
    End Function

    Private Shared Function SyncWrk() As String
        Return Path.Combine(Settings, "temp", "SyncWrk.xml")
    End Function

    <Fact>
    Public Sub FirstStart_RestoresDefaultOptionFilesAndShowsEula()
        ' With no settings folder at all, the first Show opens the restore-options message, then
        ' the EULA, both answered OK. It recreates the option files, temp\ and log\.
        Reset(withSettings:=False)
        Dim f As New frmMain
        Dim texts As List(Of String) = Answer(Sub() f.Show(), DialogResult.OK, DialogResult.OK)
        Try
            Assert.Equal(2, texts.Count)
            ' StartsWith, since only the start of the message is fixed by the restore texts.
            Assert.StartsWith(Res("frmMain", "EN", "sRestoreOptions") & "|" & Res("frmMain", "EN", "sRestoreOptionsMsg"), texts(0))
            Assert.Equal(Res("frmAbout", "EN", "frmEULA"), texts(1))
            ' ext.xml and location.xml come back as exact copies of the defaults beside the tests;
            ' the ini file is checked only for its language.
            For Each name As String In {"ext.xml", "location.xml"}
                Assert.Equal(File.ReadAllText(Path.Combine(OutDir, name)), File.ReadAllText(Path.Combine(Settings, name)))
            Next
            Assert.Equal("EN", Ini("Lang"))
            Assert.True(Directory.Exists(Path.Combine(Settings, "temp")))
            Assert.True(Directory.Exists(Path.Combine(Settings, "log")))
            Quit(f)

            File.Delete(Path.Combine(Settings, "location.xml"))                ' a lost folder list: told, then empty combos
            f = New frmMain
            ' Built as frmHistory builds its message: the 030 text, a line break, then the
            ' exception type, under the 002 title.
            Dim lost As String = Res("error", "EN", "002") & "|" & Res("error", "EN", "030") & vbCrLf & GetType(FileNotFoundException).ToString
            texts = Answer(Sub() f.Show(), DialogResult.OK)
            Assert.Equal({lost}, texts)
            ' The form still comes up despite the error, with an empty from combo.
            Assert.True(f.Visible)
            Assert.Equal(0, f.cbo_from.Items.Count)
            ' frmHistory reads location.xml again on Load, so the same message comes first and the
            ' history window second, which is closed with Cancel.
            texts = Answer(Sub() f.mnuRecentFolders.PerformClick(), DialogResult.OK, DialogResult.Cancel)
            Assert.Equal({lost, Res("frmHistory", "EN", "frmHistory")}, texts)
        Finally
            Quit(f)
        End Try
    End Sub

    <Fact>
    Public Sub RefreshList_WritesStatusesToSyncWrkAndFillsTheGrid()
        Reset()
        Dim f As frmMain = NewMain()
        Try
            Dim src As String = NewDir(), tgt As String = NewDir()
            ' One file per case: new.txt and sub/deep.txt only in the source, same.txt identical
            ' on both sides, newer.txt and older.txt an hour apart in each direction, gone.txt
            ' only in the target.
            MakeFile(src, "new.txt", "n", T)
            MakeFile(src, "sub/deep.txt", "d", T)
            MakeFile(src, "same.txt", "s", T) : MakeFile(tgt, "same.txt", "s", T)
            MakeFile(src, "newer.txt", "v2", T) : MakeFile(tgt, "newer.txt", "v1", T.AddHours(-1))
            MakeFile(src, "older.txt", "o1", T.AddHours(-1)) : MakeFile(tgt, "older.txt", "o2", T)
            MakeFile(tgt, "gone.txt", "g", T)
            f.bln_New = True : f.bln_NewCopy = True : f.bln_Upd = True : f.bln_Delete = True : f.bln_Subfolder = True
            f.s_cbo_second = "2"

            ' An empty return text means the refresh ran through without cancel or error.
            Assert.Equal("", RefreshList(f, src, tgt))
            ' same.txt gets no row. older.txt, newer in the target, is "Target modified". gone.txt
            ' is listed for deletion because bln_Delete is on.
            Dim expected As String = "gone.txt=Delete new.txt=New => newer.txt=Updated => older.txt=Target modified sub/deep.txt=New =>"
            Assert.Equal(expected, Rows(Statuses()))

            Quiet(Sub()
                      f.Populate_List()
                      CallPrivate(f, "ShowNumber")
                  End Sub)
            Dim cm As CurrencyManager = CType(f.BindingContext(f.DataGrid1.DataSource, f.DataGrid1.DataMember), CurrencyManager)
            Dim grid As New Dictionary(Of String, String)
            For i As Integer = 0 To cm.Count - 1
                ' Grid column 0 is the relative name with "\" and column 5 is the status; "\"
                ' becomes "/" to match the keys of Statuses.
                grid(CStr(f.DataGrid1(i, 0)).Replace("\", "/")) = CStr(f.DataGrid1(i, 5))
            Next
            Assert.Equal(expected, Rows(grid))
            Assert.True(f.DataGrid1.Visible)
            ' Worked count: new.txt, sub/deep.txt and newer.txt make 3 to copy, and gone.txt makes
            ' 1 to delete; older.txt counts in neither.
            Assert.StartsWith("3 " & Res("frmMain", "EN", "sFilestoCopy") & "  |  1 " & Res("frmMain", "EN", "sFilestoDelete"), f.resultLabel.Text)

            Answer(Sub() f.mnuExt.PerformClick(), DialogResult.Cancel)       ' the Extensions dialog keeps the list
            Quiet(Sub() CallPrivate(f, "ShowNumber"))
            Assert.StartsWith("3 " & Res("frmMain", "EN", "sFilestoCopy"), f.resultLabel.Text)
        Finally
            Quit(f)
        End Try
    End Sub

    <Fact>
    Public Sub CopySync_CopiesDeletesAndMakesSubfolders()
        Reset()
        Dim f As frmMain = NewMain()
        Try
            Dim src As String = NewDir(), tgt As String = NewDir()
            MakeFile(src, "new.txt", "n", T)
            MakeFile(src, "sub/deep.txt", "d", T)
            MakeFile(src, "newer.txt", "v2", T) : MakeFile(tgt, "newer.txt", "v1", T.AddHours(-1))
            MakeFile(tgt, "gone.txt", "g", T)
            f.bln_New = True : f.bln_NewCopy = True : f.bln_Upd = True : f.bln_Delete = True : f.bln_Subfolder = True
            ' A refresh first produces the statuses Copy_Routine acts on. bln_Overwrite lets
            ' newer.txt replace its older copy, and with bln_del_to_bin off, gone.txt must be
            ' absent from the target afterwards.
            f.bln_Overwrite = True : f.bln_del_to_bin = False : f.s_cbo_second = "2"
            RefreshList(f, src, tgt)

            Dim result As String = Nothing
            ' Copy_Routine runs on a fresh worker, and each status in SyncWrk.xml changes to
            ' "Copied!" or "Deleted!".
            Quiet(Sub() result = CStr(CallPrivate(f, "Copy_Routine", Worker(), New DoWorkEventArgs(Nothing))))

            Assert.Equal("n", File.ReadAllText(Path.Combine(tgt, "new.txt")))
            Assert.Equal("d", File.ReadAllText(Path.Combine(tgt, "sub", "deep.txt")))
            Assert.Equal("v2", File.ReadAllText(Path.Combine(tgt, "newer.txt")))
            Assert.False(File.Exists(Path.Combine(tgt, "gone.txt")))
            Assert.Equal("gone.txt=Deleted! new.txt=Copied! newer.txt=Copied! sub/deep.txt=Copied!", Rows(Statuses()))
            ' The result text reports the deletion first, then the copies: here 1 deleted and 3
            ' copied, each count followed by the target folder with its backslash.
            Assert.StartsWith("1 " & Res("frmMain", "EN", "sFilesDeletedFrom") & " " & tgt & "\", result)
            Assert.Contains("3 " & Res("error", "EN", "039") & " " & tgt & "\", result)
        Finally
            Quit(f)
        End Try
    End Sub

    <Theory>
    <InlineData("FR", "Effac")>
    <InlineData("ES", "Borra")>
    Public Sub LanguageMenu_TranslatesCaptionsAndStatuses(ByVal lang As String, ByVal deletePrefix As String)
        Reset()
        Dim f As frmMain = NewMain()
        Try
            Dim item As ToolStripMenuItem = If(lang = "FR", f.mnuFR, f.mnuES)
            ' Picking a language item checks it, unchecks English, and retranslates the captions,
            ' the status texts and the Lang entry of the ini file.
            item.PerformClick()

            Assert.True(item.Checked)
            Assert.False(f.mnuEN.Checked)
            Dim captions As New Dictionary(Of String, String) From {
                {"mnuFile", f.mnuFile.Text}, {"MenuItem_Exit", f.mnuQuit.Text}, {"Button_Copy", f.Button_Copy.Text},
                {"Button_Sync", f.Button_Refresh.Text}, {"mnuOptions", f.mnuOptions.Text}, {"sDelete", f.DeleteToolStripMenuItem.Text}}
            For Each c As KeyValuePair(Of String, String) In captions
                Assert.Equal(Res("frmMain", lang, c.Key), c.Value)
                ' mnuOptions is left out of the inequality check, as its caption may read the same
                ' as in English.
                If c.Key <> "mnuOptions" Then Assert.NotEqual(Res("frmMain", "EN", c.Key), c.Value)
            Next
            Dim rules As New Xml.XmlDocument
            ' rules_fr.xml or rules_es.xml beside the tests maps each status id to its label, and
            ' strArrayStatus must hold exactly those labels at those indexes.
            rules.Load(Path.Combine(OutDir, "rules_" & lang.ToLower & ".xml"))
            For Each r As Xml.XmlNode In rules.SelectNodes("//sync_rules")
                Assert.Equal(r("label").InnerText, strArrayStatus(CInt(r("id").InnerText)))
            Next
            Assert.NotEqual("New =>", strArrayStatus(0))
            ' Status 7 is the delete status: its text is the language's sDelete caption and begins
            ' with the prefix given by the test data.
            Assert.StartsWith(deletePrefix, strArrayStatus(7))
            Assert.Equal(Res("frmMain", lang, "sDelete"), strArrayStatus(7))
            ' Statuses 0, 3 and 4 keep the arrow in every language.
            For Each i As Integer In {0, 3, 4}
                Assert.EndsWith("=>", strArrayStatus(i))
            Next
            Assert.Equal(lang, Ini("Lang"))
        Finally
            Quit(f)
        End Try
    End Sub

    <Fact>
    Public Sub IniFile_IsReadAtStartAndWrittenBack()
        Reset()
        ' Values set before the form starts show what the start reads. Removing the bln_Hidden
        ' entry shows that a missing entry is written back as "0" before any save.
        SetIni("Precision", "7") : SetIni("bln_Delete", "1") : SetIni("Lang", "ES") : SetIni("Extension", "txt")
        SetIni("NumericUpDownHH", "2") : SetIni("cbo_plus", "-")
        Dim p As String = Path.Combine(Settings, "synchrocopy_ini.xml")
        Dim x As New Xml.XmlDocument
        x.Load(p)
        Dim hidden As Xml.XmlNode = x.SelectSingleNode("//sync_ini[description='bln_Hidden']")
        hidden.ParentNode.RemoveChild(hidden)
        x.Save(p)

        Dim f As frmMain = NewMain()
        Try
            Assert.Equal("7", f.s_cbo_second)
            Assert.True(f.bln_Delete)
            Assert.Equal("ES", ERM.sLang)
            Assert.True(f.mnuES.Checked)
            Assert.Equal("txt", f.strExt)
            Assert.Equal(2, f.i_NumericUpDownHH)
            ' Worked example: cbo_plus "-" and 2 hours give "- 02h 00m", with the minutes staying
            ' 00.
            Assert.Equal("- 02h 00m", f.lblDeltaText.Text)
            Assert.Equal("0", Ini("bln_Hidden"))

            f.bln_Overwrite = False : f.s_cbo_second = "5" : f.bln_Hidden = True
            ' UpdateIniFile writes the form's fields back, flags as "1" or "0". The Lang read at
            ' start stays "ES".
            f.UpdateIniFile()
            Assert.Equal("0", Ini("bln_Overwrite"))
            Assert.Equal("5", Ini("Precision"))
            Assert.Equal("1", Ini("bln_Hidden"))
            Assert.Equal("ES", Ini("Lang"))
        Finally
            Quit(f)
        End Try
    End Sub

    <Fact>
    Public Sub OptionsMenu_SavesRestoresAndRestoresDefaults()
        Reset()
        Dim f As frmMain = NewMain()
        Try
            f.s_cbo_second = "4" : f.i_NumericUpDownHH = 1 : f.UpdateIniFile()
            ' Save Options copies the three option files into backup\ and confirms with one
            ' message.
            Dim saved As List(Of String) = Answer(Sub() f.mnuSaveOptions.PerformClick(), DialogResult.OK)
            Assert.Equal(1, saved.Count)
            Assert.Contains(Res("frmMain", "EN", "sSaveOptionsMsg"), saved(0))
            For Each name As String In {"synchrocopy_ini.xml", "location.xml", "ext.xml"}
                Assert.True(File.Exists(Path.Combine(Settings, "backup", name)), name)
            Next

            f.s_cbo_second = "9" : f.UpdateIniFile()
            ' Restore asks first (Yes), then confirms (OK). The form and the ini file return to
            ' the saved precision 4 and the one-hour delta.
            Dim restored As List(Of String) = Answer(Sub() f.mnurestoreOptions.PerformClick(), DialogResult.Yes, DialogResult.OK)
            Assert.Equal(2, restored.Count)
            Assert.Equal("4", f.s_cbo_second)
            Assert.Equal("4", Ini("Precision"))
            Assert.Equal({"+ 01h 00m", "4 sec"}, {f.lblDeltaText.Text, f.lblToleranceText.Text})

            ' Restore Default also asks and confirms. The defaults are precision 2 and no hour
            ' shift, shown as " 00h 00m" with an empty sign.
            Dim defaults As List(Of String) = Answer(Sub() f.mnuRestoreDefault.PerformClick(), DialogResult.Yes, DialogResult.OK)
            Assert.Equal(2, defaults.Count)
            Assert.Equal("2", f.s_cbo_second)
            Assert.Equal("2", Ini("Precision"))
            Assert.Equal({" 00h 00m", "2 sec"}, {f.lblDeltaText.Text, f.lblToleranceText.Text})
        Finally
            Quit(f)
        End Try
    End Sub

    <Fact>
    Public Sub ExtensionsDialog_WritesExtXmlAndRefillsTheCombo()
        Reset()
        Dim f As frmMain = NewMain()
        Try
            Dim texts As List(Of String) = Answer(
                Sub() f.mnuExt.PerformClick(),
                New Action(Of Form)(
                    Sub(d)
                        ' The dialog's grid is bound to a DataView, so the new row goes into its
                        ' table as a user's entry would.
                        Dim table As DataTable = CType(CType(d, frmExt).DataGrid1.DataSource, DataView).Table
                        table.Rows.Add("pdf", "PDF documents")
                        ' Closing with a changed table asks the 014 question, which the next step
                        ' answers Yes. Only then are ext.xml written and cboExt refilled.
                        CType(d.Controls.Find("btnClose", True)(0), Button).PerformClick()
                    End Sub),
                DialogResult.Yes)

            Assert.Equal(2, texts.Count)
            Assert.EndsWith("|" & Res("error", "EN", "014"), texts(1))
            Dim ext As New Xml.XmlDocument
            ext.Load(Path.Combine(Settings, "ext.xml"))
            Assert.NotNull(ext.SelectSingleNode("//extension[Ext='pdf' and Description='PDF documents']"))
            Assert.Contains("pdf", f.cboExt.Items.Cast(Of Object).Select(Function(i) f.cboExt.GetItemText(i)))
        Finally
            Quit(f)
        End Try
    End Sub

    <Fact>
    Public Sub AdvancedDialog_WritesOptionsBackToTheFormAndIni()
        Reset()
        Dim f As frmMain = NewMain()
        Try
            Assert.False(f.bln_Delete)
            ' frmDisplay is driven as a user would: two checkboxes, the precision text and the
            ' hours, then Close, whose question is answered Yes.
            Answer(Sub() f.mnuAdvanced.PerformClick(),
                   New Action(Of Form)(
                       Sub(d)
                           Dim o As frmDisplay = CType(d, frmDisplay)
                           o.chkDeleted.Checked = True
                           o.chkTemp.Checked = True
                           o.cbo_second.Text = "5"
                           o.NumericUpDownHH.Value = 1
                           CType(d.Controls.Find("btnClose", True)(0), Button).PerformClick()
                       End Sub),
                   DialogResult.Yes)

            Assert.True(f.bln_Delete)
            Assert.True(f.bln_Temp)
            Assert.Equal("5", f.s_cbo_second)
            Assert.Equal(1, f.i_NumericUpDownHH)
            Assert.Equal("+ 01h 00m", f.lblDeltaText.Text)
            Assert.Equal("1", Ini("bln_Delete"))
            Assert.Equal("1", Ini("Synchro"))
            Assert.Equal("5", Ini("Precision"))
            Assert.Equal("1", Ini("NumericUpDownHH"))
        Finally
            Quit(f)
        End Try
    End Sub

    <Fact>
    Public Sub Registration_WrongCodeAndRefreshAreRefused()
        Reset()
        Dim f As frmMain = NewMain()
        Try
            ' Five fields joined by line feeds between runs of dashes, in the order name, e-mail,
            ' date, days limit, key. The key does not match H, so SetReg refuses it with 011.
            Dim code As String = "-------" & String.Join(vbLf, "Jane Doe", "jane@example.org", "2024-01-01", "0", "123456") & "--------"
            Dim texts As List(Of String) = Answer(
                Sub() f.mnuRegister.PerformClick(),
                New Action(Of Form)(
                    Sub(d)
                        ' Button1 shows the EULA, recorded second after the register window
                        ' itself; the step then goes on in the register window.
                        CType(d.Controls.Find("Button1", True)(0), Button).PerformClick()   ' the EULA, then back
                        d.Controls.Find("txtReg", True)(0).Text = "short"
                        CType(d.Controls.Find("btn_Register", True)(0), Button).PerformClick()
                        d.Controls.Find("txtReg", True)(0).Text = code
                        CType(d.Controls.Find("btn_Register", True)(0), Button).PerformClick()
                        d.Close()
                    End Sub),
                DialogResult.OK, DialogResult.OK, DialogResult.OK)
            ' Four windows: the register dialog, the EULA, error 010 for the short text, and error
            ' 011 with %1 replaced by the pasted name.
            Assert.Equal(4, texts.Count)
            Assert.Equal(Res("frmAbout", "EN", "frmEULA"), texts(1))
            Assert.Equal(Res("error_reg", "EN", "002") & "|" & Res("error_reg", "EN", "010"), texts(2))
            Assert.Equal(Res("error_reg", "EN", "002") & "|" & Res("error_reg", "EN", "011").Replace("%1", "Jane Doe"), texts(3))
            Assert.Equal("Please register!", Register.s_registered)
            ' SetReg returns at the key check before any SetStringRegistryValue, so no
            ' registration key was created.
            Assert.Null(Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Dorvizo\synchrocopy\user"))

            Dim src As String = NewDir(), tgt As String = NewDir()
            MakeFile(src, "a.txt", "a", T)
            f.cbo_from.Text = src & "\"
            f.cbo_to.Text = tgt & "\"
            Dim location As String = File.ReadAllText(Path.Combine(Settings, "location.xml"))
            ' Still unregistered, Refresh opens one error 001 message and does nothing more: no
            ' SyncWrk.xml is written and location.xml is unchanged.
            texts = Answer(Sub() f.Button_Refresh.PerformClick(), DialogResult.OK)
            Assert.Equal({Res("error", "EN", "002") & "|" & Res("error", "EN", "001")}, texts)
            Assert.False(File.Exists(SyncWrk()))
            Assert.Equal(location, File.ReadAllText(Path.Combine(Settings, "location.xml")))
        Finally
            Quit(f)
        End Try
    End Sub

    <Fact>
    Public Sub AboutBox_ShowsVersionAndRegistrationThenTheEula()
        Reset()
        Dim f As frmMain = NewMain()
        Try
            Dim version As String = "", reg As String = ""
            ' The step reads the About box labels and closes it; the EULA opens next and is
            ' answered OK.
            Dim texts As List(Of String) = Answer(
                Sub() f.mnuAbout.PerformClick(),
                New Action(Of Form)(
                    Sub(d)
                        version = CType(d, frmAbout).lblVersion.Text
                        reg = CType(d, frmAbout).lblReg.Text
                        d.Close()
                    End Sub),
                DialogResult.OK)

            Assert.Equal({Res("frmAbout", "EN", "frmAbout"), Res("frmAbout", "EN", "frmEULA")}, texts)
            ' lblVersion is the lbl005 caption, a space, then the full four-part assembly version.
            Assert.Equal(Res("frmAbout", "EN", "lbl005") & " " & GetType(frmMain).Assembly.GetName.Version.ToString, version)
            ' With nothing stored, CheckReg leaves s_registered at "Please register!", and the
            ' label starts with it.
            Assert.StartsWith("Please register!", reg)
        Finally
            Quit(f)
        End Try
    End Sub

    <Fact>
    Public Sub RecentFolders_ChosenPairFillsBothCombos()
        Reset()
        Dim a As String = NewDir() & "\", b As String = NewDir() & "\", c As String = NewDir() & "\", d As String = NewDir() & "\"
        ' Two pairs written straight into location.xml: X = 1 for a to b, and X = 2 for c to d.
        ' frmHistory sorts by X, so list row 0 is the a/b pair.
        File.WriteAllText(Path.Combine(Settings, "location.xml"),
            "<NewDataSet><location><X>1</X><source>" & a & "</source><target>" & b & "</target></location>" &
            "<location><X>2</X><source>" & c & "</source><target>" & d & "</target></location></NewDataSet>")
        Dim f As frmMain = NewMain()
        Try
            ' The row picked is the one the from combo does not show yet, so the change is
            ' visible. If the combo shows a, row 1 (c to d) is chosen.
            Dim pick As Integer = If(f.cbo_from.Text = a, 1, 0)
            Dim chosen As String() = {If(pick = 0, a, c), If(pick = 0, b, d)}
            Dim texts As List(Of String) = Answer(
                Sub() f.mnuRecentFolders.PerformClick(),
                New Action(Of Form)(
                    Sub(h)
                        Dim lv As ListView = CType(h, frmHistory).lvHistory
                        Assert.Equal(2, lv.Items.Count)
                        lv.Items(pick).Selected = True
                        CType(h, frmHistory).btnOK.PerformClick()
                    End Sub))

            Assert.Equal({Res("frmHistory", "EN", "frmHistory")}, texts)
            Assert.Equal(chosen(0), f.cbo_from.Text)
            Assert.Equal(chosen(1), f.cbo_to.Text)
        Finally
            Quit(f)
        End Try
    End Sub

    <Fact>
    Public Sub Helpdesk_ShowsWhatThisSessionWroteToTheDayLog()
        Reset()
        Dim f As frmMain = NewMain()
        Try
            Dim marker As String = "marker " & Guid.NewGuid.ToString
            ' WriteLineTime puts the text after the ";" of the time column, so the help desk text
            ' must contain ";" followed by the marker.
            f.myTraceb.WriteLineTime(marker)
            Dim log As String = ""
            Dim texts As List(Of String) = Answer(
                Sub() f.mnuHelpdesk.PerformClick(),
                New Action(Of Form)(
                    Sub(d)
                        log = CType(d, frmHelpdesk).txtLog.Text
                        d.Close()
                    End Sub))

            Assert.Equal({Res("frmHelpdesk", "EN", "frmHelpdesk")}, texts)
            Assert.Contains(";Session started", log)
            Assert.Contains(";" & marker, log)
        Finally
            Quit(f)
        End Try
    End Sub

    ''' <summary>
    ''' NoInlining keeps this frame in the stack trace, so its name shows whether a trace was
    ''' written.
    ''' </summary>
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Private Shared Sub ThrowQuiet()
        Throw New InvalidOperationException("quiet failure")
    End Sub

    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Private Shared Sub ThrowLoud()
        Throw New ArgumentException("loud failure")
    End Sub

    <Fact>
    Public Sub TraceLog_WritesTheDayCsvWithStackTracesOnlyInDebug()
        Reset()
        ' A CTrace of its own, not the form's, so that Dispose can close the day log before it is
        ' read.
        Dim tr As New CTrace
        Try
            tr.Init("EN")
            Try
                ThrowQuiet()
            Catch ex As Exception
                ' False writes the error type and message without the stack trace; True adds the
                ' trace. Hence ThrowLoud appears in the log and ThrowQuiet does not.
                tr.WriteException(ex, False)
            End Try
            Try
                ThrowLoud()
            Catch ex As Exception
                tr.WriteException(ex, True)
            End Try
            ' Dispose writes the "Session stopped" line and releases the file.
            tr.Dispose()

            ' The day log is "sc_" plus the date as yyyyMMdd, with a .csv extension, in log\ under
            ' the settings folder.
            Dim file As String = Path.Combine(Settings, "log", "sc_" & Now.ToString("yyyyMMdd") & ".csv")
            Dim text As String
            ' Opened for writing with no sharing: Dispose has closed the log.
            Using r As New StreamReader(New FileStream(file, FileMode.Open, FileAccess.ReadWrite, FileShare.None))
                text = r.ReadToEnd()
            End Using
            Assert.Contains(";Session started", text)
            Assert.Contains(";Error:System.InvalidOperationException", text)
            Assert.Contains(";Exception:quiet failure", text)
            Assert.Contains(";Error:System.ArgumentException", text)
            Assert.Contains(";Exception:loud failure", text)
            Assert.Contains("ThrowLoud", text)
            ' Every frame line of the stack trace stays in the second CSV column.
            Assert.Matches("(?m)^;\s*at synchrocopy\.Tests\.JobTests\.TraceLog_", text)
            Assert.DoesNotContain("ThrowQuiet", text)
            Assert.Contains(";Session stopped", text)
        Finally
            ' Drops the listener CTrace added, even when an assertion failed.
            DropListeners()
        End Try
    End Sub

    <Theory>
    <InlineData("1", False)>
    <InlineData("0", True)>
    Public Sub Exit_EmptiesTheTempFolderWhenSynchroIsOn(ByVal synchro As String, ByVal kept As Boolean)
        ' Synchro "1" empties temp\ at exit, while "0" keeps its files.
        Reset()
        SetIni("Synchro", synchro)
        Dim f As frmMain = NewMain()
        ' Written after the start, so only the exit can remove it.
        MakeFile(Path.Combine(Settings, "temp"), "SyncWrk.xml", "<sync_schema />", T)
        Quit(f)
        Assert.Equal(kept, File.Exists(SyncWrk()))
    End Sub

End Class
