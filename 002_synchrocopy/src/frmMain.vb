''' <summary>
''' Compares a source folder with a target folder on a background worker, lists the differences in
''' DataGrid1, and on a second worker run deletes and copies the listed files. myOP is set by
''' Button_Sync_Click or Button_Copy_Click before RunWorkerAsync; it picks Refresh_List or
''' Copy_Routine in DoWork and steers ProgressChanged and RunWorkerCompleted. The file list passes
''' between runs through temp\SyncWrk.xml in the user's ApplicationData folder: Populate_List loads
''' it into dsSync after each run, and Button_Copy_Click writes dsSync back before copying. Options
''' go through ReadIniFile and UpdateIniFile to synchrocopy_ini.xml, and folder pairs are kept in
''' location.xml.
''' </summary>
Public Class frmMain

#Region "Variable & property"
    ''' <summary>
    ''' Reset to zero in Button_Copy_Click just before each copy run starts.
    ''' </summary>
    Dim highestPercentageReached As Integer = 0
    ''' <summary>
    ''' Set True by RunWorkerCompleted after a copy run and False at the start of either run. While
    ''' it is True, DataGrid1_CurrentCellChanged skips ShowNumber, so the copy summary left in
    ''' resultLabel is not replaced by pending counts.
    ''' </summary>
    Private bln_copy_completed As Boolean = False
    ''' <summary>
    ''' Backing field of bln_cancel. Button_Abort_Click sets it, and each run and DoWork clear it.
    ''' Populate_List checks it at several points and returns early, leaving the grid hidden.
    ''' </summary>
    Private _bln_cancel As Boolean = False
    ''' <summary>
    ''' Separate from bln_cancel. Form1_Load holds it True only while Init_Combos rebinds the folder
    ''' combos, so cbo_from_Validated and cbo_to_Validated do nothing during that rebinding.
    ''' </summary>
    Dim blnCancel As Boolean = False
    ''' <summary>
    ''' True during the delete phase of Copy_Routine and False during the copy phase.
    ''' ProgressChanged reads it on the UI thread to label the running count as deleted or copied.
    ''' </summary>
    Dim blnDel As Boolean = False

    Public Enum e_Thread
        e_list
        e_copy
    End Enum

    ''' <summary>
    ''' Written on the UI thread before RunWorkerAsync and read on the worker thread by DoWork. It
    ''' must therefore be set before the worker starts and left alone until RunWorkerCompleted has
    ''' run.
    ''' </summary>
    Private myOP As e_Type
    Public Enum e_Type
        e_sync
        e_copy
    End Enum

    Private Call_CopyLayout As MethodInvoker = New MethodInvoker(AddressOf Copy_Layout)
    Public myTraceb As New CTrace
    Private _bln_debug As Boolean = False
    ''' <summary>
    ''' Shared loop index. Copy_Routine advances it on the worker thread, and ProgressChanged
    ''' displays its value on the UI thread as the number of files handled. DeleteRef and
    ''' frmMain_Disposed reuse it as an ordinary counter.
    ''' </summary>
    Dim intI As Integer

    Private StrSQL As String

    ''' <summary>
    ''' Set in Form1_Load to ApplicationData\Synchrocopy\ with a trailing backslash, so file names
    ''' are appended directly. location.xsd and the rules_xx.xml files are instead opened by
    ''' relative name from the working directory.
    ''' </summary>
    Private sPathUserSetting As String
    ''' <summary>
    ''' Holds the sync_file table only after Populate_List or Copy_Routine has loaded SyncWrk.xml.
    ''' ShowNumber and Button_Copy_Click need the sync_file contents.
    ''' </summary>
    Private dsSync As DataSet     'resultat ajusté
    Private dsCombo As DataSet
    ''' <summary>
    ''' Shared view reused by ShowNumber, Copy_Routine and DeleteRef. Each of them sets Sort and
    ''' RowFilter before reading it, because the previous user may have left any filter in place.
    ''' </summary>
    Private SortedView As DataView

    Private GridTableStyle As DataGridTableStyle

#Region "property"
    Private _bln_del_to_bin As Boolean = False
    Private _bln_Upd As Boolean
    Private _bln_UpdContent As Boolean
    Private _bln_New As Boolean
    Private _bln_NewCopy As Boolean
    Private _bln_IdenticalContent As Boolean
    Private _bln_Delete As Boolean
    Private _bln_Subfolder As Boolean
    Private _bln_System As Boolean
    Private _bln_Hidden As Boolean
    Private _bln_Temp As Boolean
    Private _bln_Overwrite As Boolean
    Private _strFolder As String
    Private _strExt As String

    ''' <summary>
    ''' Builds the offset and tolerance labels from the current properties and does not read the
    ''' form's input controls. The restore-options handlers call it after ReadIniFile so the labels
    ''' follow the reloaded values.
    ''' </summary>
    Public Sub WriteDelta()
        Dim sTmp As String = String.Empty
        ' The sum is used as a Boolean here, so any non-zero total, even a negative one, prepends
        ' the sign text. The red highlight below needs a total above zero. Example: 1 h and 30 min
        ' with sign '-' gives '-', the two FormatHour results with 'h' and 'm', and a red
        ' background. 0 h and 0 min gives no sign and a transparent background.
        If i_NumericUpDownHH + i_NumericUpDownMM Then
            sTmp = s_cbo_plus
        End If
        lblDeltaText.Text = sTmp & " " & FormatHour(i_NumericUpDownHH) & "h " & FormatHour(i_NumericUpDownMM) & "m"
        lblToleranceText.Text = s_cbo_second & " sec"
        If i_NumericUpDownHH + i_NumericUpDownMM > 0 Then
            lblDeltaText.BackColor = Color.Red
        Else
            lblDeltaText.BackColor = Color.Transparent
        End If
    End Sub

    Public Property bln_debug() As Boolean
        Get
            Return _bln_debug
        End Get
        Set(ByVal Value As Boolean)
            _bln_debug = Value
        End Set
    End Property

    Public Property bln_cancel() As Boolean
        Get
            Return _bln_cancel
        End Get
        Set(ByVal Value As Boolean)
            _bln_cancel = Value
        End Set
    End Property

    Public Property bln_del_to_bin() As Boolean
        Get
            Return _bln_del_to_bin
        End Get
        Set(ByVal Value As Boolean)
            _bln_del_to_bin = Value
        End Set
    End Property

    Private _i_NumericUpDownHH As Integer
    ''' <summary>
    ''' Hours part of the clock offset, stored under the ini key 'NumericUpDownHH'. Refresh_List
    ''' uses its absolute value and takes the direction from s_cbo_plus alone.
    ''' </summary>
    Public Property i_NumericUpDownHH() As Integer
        Get
            Return _i_NumericUpDownHH
        End Get
        Set(ByVal Value As Integer)
            _i_NumericUpDownHH = Value
        End Set
    End Property

    Private _i_NumericUpDownMM As Integer
    Public Property i_NumericUpDownMM() As Integer
        Get
            Return _i_NumericUpDownMM
        End Get
        Set(ByVal Value As Integer)
            _i_NumericUpDownMM = Value
        End Set
    End Property

    Private _s_cbo_second As String
    ''' <summary>
    ''' Tolerance in seconds, kept as text under the ini key 'Precision'. Refresh_List converts it
    ''' to Long when calling CheckTarGetDir, so it has to hold a whole number.
    ''' </summary>
    Public Property s_cbo_second() As String
        Get
            Return _s_cbo_second
        End Get
        Set(ByVal Value As String)
            _s_cbo_second = Value
        End Set
    End Property


    Private _s_cbo_plus As String
    ''' <summary>
    ''' Direction of the offset. Only the exact text '-' makes Refresh_List negate iDeltaTime and
    ''' write a '-' sign; any other value counts as plus.
    ''' </summary>
    Public Property s_cbo_plus() As String
        Get
            Return _s_cbo_plus
        End Get
        Set(ByVal Value As String)
            _s_cbo_plus = Value
        End Set
    End Property


    ''' <summary>
    ''' Stored under the ini key 'Synchro'. When True, frmMain_Disposed empties the temp folder on
    ''' close, and that folder holds SyncWrk.xml.
    ''' </summary>
    Public Property bln_Temp() As Boolean
        Get
            Return _bln_Temp
        End Get
        Set(ByVal Value As Boolean)
            _bln_Temp = Value
        End Set
    End Property

    Public Property bln_Overwrite() As Boolean
        Get
            Return _bln_Overwrite
        End Get
        Set(ByVal Value As Boolean)
            _bln_Overwrite = Value
        End Set
    End Property

    Public Property bln_System() As Boolean
        Get
            Return _bln_System
        End Get
        Set(ByVal Value As Boolean)
            _bln_System = Value
        End Set
    End Property

    Public Property bln_Hidden() As Boolean
        Get
            Return _bln_Hidden
        End Get
        Set(ByVal Value As Boolean)
            _bln_Hidden = Value
        End Set
    End Property

    Public Property bln_Upd() As Boolean
        Get
            Return _bln_Upd
        End Get
        Set(ByVal Value As Boolean)
            _bln_Upd = Value
        End Set
    End Property


    Public Property bln_UpdContent() As Boolean
        Get
            Return _bln_UpdContent
        End Get
        Set(ByVal Value As Boolean)
            _bln_UpdContent = Value
        End Set
    End Property

    Public Property bln_New() As Boolean
        Get
            Return _bln_New
        End Get
        Set(ByVal Value As Boolean)
            _bln_New = Value
        End Set
    End Property


    Public Property bln_NewCopy() As Boolean
        Get
            Return _bln_NewCopy
        End Get
        Set(ByVal Value As Boolean)
            _bln_NewCopy = Value
        End Set
    End Property

    Public Property bln_IdenticalContent() As Boolean
        Get
            Return _bln_IdenticalContent
        End Get
        Set(ByVal Value As Boolean)
            _bln_IdenticalContent = Value
        End Set
    End Property

    Public Property bln_Delete() As Boolean
        Get
            Return _bln_Delete
        End Get
        Set(ByVal Value As Boolean)
            _bln_Delete = Value
        End Set
    End Property

    Public Property bln_Subfolder() As Boolean
        Get
            Return _bln_Subfolder
        End Get
        Set(ByVal Value As Boolean)
            _bln_Subfolder = Value
        End Set
    End Property

    Public Property strFolder() As String
        Get
            Return _strFolder
        End Get
        Set(ByVal Value As String)
            _strFolder = Value
        End Set
    End Property


    Public Property strExt() As String
        Get
            Return _strExt
        End Get
        Set(ByVal Value As String)
            _strExt = Value
        End Set
    End Property

    ''' <summary>
    ''' Has no field on this form and reads and writes Register.b_local directly. This lets the
    ''' restore-options handlers save it before RestoreOptions or RestoreDefaultOptions and put it
    ''' back afterwards.
    ''' </summary>
    Public Property b_Local() As Boolean
        Get
            Return Register.b_local
        End Get
        Set(ByVal Value As Boolean)
            Register.b_local = Value
        End Set
    End Property

#End Region

#End Region

#Region "Misc"

    ''' <summary>
    ''' Counts pending work in the sync_file table of dsSync. Rows whose status ends with '=&gt;'
    ''' are copies, and rows whose status equals the localized sDelete text exactly are deletions.
    ''' It then builds text such as '3 files to copy | 2 files to delete | filter *.txt'. The label
    ''' is cleared first, so any failure, including dsSync still being Nothing, leaves it empty.
    ''' </summary>
    Private Sub ShowNumber()
        Try
            resultLabel.Text = ""
            SortedView = dsSync.Tables("sync_file").DefaultView
            SortedView.Sort = ""
            ' In a LIKE filter '*' only matches as a prefix wildcard here, so this keeps statuses
            ' ending in '=>'. Copy_Routine trims finished copies from '! =>' to '!', so copied
            ' rows drop out of this count.
            SortedView.RowFilter = "status like '*=>'"
            SortedView.AllowEdit = True
            If SortedView.Count > 0 Then
                resultLabel.Text = SortedView.Count.ToString & " " & getString("sFilestoCopy")
            End If
            SortedView.Sort = ""
            ' This pattern has no wildcard, so it is an exact match on the whole localized sDelete
            ' text. Statuses rewritten after deletion no longer match, unless the result text
            ' equals sDelete.
            SortedView.RowFilter = "status like '" & getString("sDelete") & "'"
            If SortedView.Count > 0 Then
                If resultLabel.Text.Length > 0 Then
                    resultLabel.Text &= "  |  "
                End If
                resultLabel.Text &= SortedView.Count.ToString & " " & getString("sFilestoDelete")
            End If
            If resultLabel.Text.Length > 0 Then
                resultLabel.Text &= "  |  "
            End If
            resultLabel.Text &= getString("sFilter") & " *." & strExt
        Catch

        End Try
    End Sub 'ShowNumber

    ''' <summary>
    ''' Returns Register.CheckReg's answer; when that is False it first shows the message for
    ''' Register.s_Error. Callers switch sResource_Error to 'error_reg' around the call so that
    ''' getErrorString runs with that setting. Any exception yields False.
    ''' </summary>
    Private Function CheckReg() As Boolean
        Dim Boo_result As Boolean = False
        'Si on veut contrôler l'enregistrement du programmeà chaque ouverture du main
        '             We want to check the registration of the program at each opening of the main:
        'Necessaire si on utilise la fonction DaysLeft
        '              necessary if you use function DaysLeft
        Try
            If Register.CheckReg = False Then
                MsgBox(getErrorString(Register.s_Error), MsgBoxStyle.Exclamation, getErrorString("002"))
            Else
                Boo_result = True
            End If
        Catch ex As Exception

        End Try
        Return Boo_result
    End Function

#End Region

#Region "Refresh list"
    Private Sub Button_Sync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Refresh.Click
        If Register.s_registered = "Please register!" Then
            MsgBox(getErrorString("001"), MsgBoxStyle.Information, getErrorString("002"))
            Return
        End If
        bln_copy_completed = False
        sResource_Error = "error_reg"
        'Si on veut contrôler l'enregistrement du programmeà chaque ouverture du main
        '               Check registration status of program at each opening of the main
        'Necessaire si on utilise la fonction DaysLeft
        '               necessary if you use function DaysLeft
        If CheckReg() = False Then
            Return
        End If
        sResource_Error = "error"
        'Make sure program is registred in order to allow limited use
        If Register.s_registered = "Please register!" Then
            MsgBox(getErrorString("001"), MsgBoxStyle.Information, getErrorString("002"))
            Return
        End If
        bln_cancel = False
        ' The grid is unbound before the worker runs, because Populate_List rebuilds dsSync and
        ' the grid binding from the new SyncWrk.xml only after the run completes.
        DataGrid1.DataSource = Nothing
        If CheckFolderExists(cbo_from.Text) = False Then
            MsgBox(Replace(getErrorString("028"), "%1", cbo_from.Text) & vbCrLf & _
                   getErrorString("052"), MsgBoxStyle.Information, getErrorString("002"))
            Return
        End If
        If CheckFolderExists(cbo_to.Text) = False Then
            MsgBox(Replace(getErrorString("028"), "%1", cbo_to.Text) & vbCrLf & _
                   getErrorString("053"), MsgBoxStyle.Information, getErrorString("002"))
            Return
        End If

        ' The current options are written to synchrocopy_ini.xml before the option check below, so
        ' they are saved even when the refresh is refused.
        UpdateIniFile()
        ' At least one of new, updated or delete must be on; otherwise CheckTarGetDir would have
        ' nothing to list.
        If bln_New = False And bln_Upd = False And bln_Delete = False Then
            MsgBox(getErrorString("sNoOption"), MsgBoxStyle.Information, getErrorString("002"))
            Return
        End If
        ' sWildcard, sFrom and sTo are shared fields that the worker thread reads. They are
        ' captured here on the UI thread, and Copy_Routine reuses the same sFrom and sTo later, so
        ' a copy acts on the folders of the last refresh even if the combos changed since.
        sWildcard = "*." & strExt
        sFrom = cbo_from.Text
        sTo = cbo_to.Text
        myOP = e_Type.e_sync
        Button_Copy.Text = IIf(bln_Delete = False, getString("s_Copy"), getString("s_Sync"))
        Dim Dset As New DataSet()
        ' With the schema loaded and EnforceConstraints on, a row that breaks a schema constraint
        ' makes EndLoadData throw ConstraintException. That handler reloads the saved file and
        ' drops the new row.
        Dset.ReadXmlSchema("location.xsd")

        Dset.EnforceConstraints = True

        'Fill data from previously saved XML file
        Dim tbl As DataTable, i As Integer, rw As DataRow
        Dset.ReadXml(sPathUserSetting & "location.xml")
        tbl = Dset.Tables("location")
        Dim view As DataView = tbl.DefaultView
        view.Sort = "X"

        ' The new row is (X = 0, source, target). X is the order column that the view sorts on,
        ' and 0 sorts before every renumbered pair until the loop below numbers them again.
        Dim vals(2) As Object
        vals(0) = 0
        vals(1) = cbo_from.Text
        vals(2) = cbo_to.Text

        tbl.BeginLoadData()
        rw = tbl.LoadDataRow(vals, True)
        Try
            tbl.EndLoadData()
            tbl.AcceptChanges()
            Dset.WriteXml(sPathUserSetting & "location.xml")
        Catch ex As ConstraintException
            Dset.Clear()
            Dset.ReadXml(sPathUserSetting & "location.xml")
            tbl = Dset.Tables("location")
            view = tbl.DefaultView
        Catch ex As Exception
            MsgBox(getErrorString("029") & "(1)" & vbCrLf & ex.GetType.ToString, MsgBoxStyle.Exclamation, getErrorString("002"))
            Exit Sub
        End Try

        ' The first loop gives the current pair X = 0 so it sorts first. The second walks
        ' backwards assigning Count down to 1, so each row keeps its place in the live sorted
        ' view. Example: X values 0, 1, 2 become 1, 2, 3, with the current pair at 1.
        If view.Count > 0 Then
            For i = 0 To view.Count - 1
                If view(i).Row(1) = cbo_from.Text And view(i).Row(2) = cbo_to.Text Then
                    view(i).Row(0) = 0
                End If
            Next
            For i = view.Count - 1 To 0 Step -1
                view(i).Row(0) = i + 1
            Next
        End If
        Try
            tbl.AcceptChanges()
            Dset.WriteXml(sPathUserSetting & "location.xml")
        Catch ex As ConstraintException
            MsgBox(getErrorString("030") & vbCrLf & ex.GetType.ToString, MsgBoxStyle.Exclamation, getErrorString("002"))
        Catch ex As Exception
            MsgBox(getErrorString("029") & vbCrLf & ex.GetType.ToString, MsgBoxStyle.Exclamation, getErrorString("002"))
        End Try

        ' These controls stay disabled until RunWorkerCompleted re-enables them. The IsBusy test
        ' keeps RunWorkerAsync from throwing while an earlier run is still active.
        Button_Refresh.Enabled = False
        Button_Copy.Enabled = False
        ProgressBar1.Visible = False
        Button_Abort.Enabled = True
        resultLabel.Text = String.Empty
        If BackgroundWorker1.IsBusy = False Then
            BackgroundWorker1.RunWorkerAsync()
        End If

    End Sub

    ''' <summary>
    ''' Runs on the worker thread. It turns the offset into the shared sDeltaTime text and
    ''' iDeltaTime seconds, validates both folders, then calls LoadDirToXML on the source and
    ''' CheckTarGetDir against the target. Each failure sets e.Cancel and returns the localized
    ''' '003' text. Returning with an empty string and no cancel means success.
    ''' </summary>
    Private Function Refresh_List(ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs) As String
        Dim sResult As String = ""
        If worker.CancellationPending Then
            e.Cancel = True
            sResult = "Canceled 01!"
        Else
            ' Hours and minutes are padded to two digits. Example: HH = 2, MM = 30 with sign '-'
            ' give '02' and '30', so sDeltaTime = '-02:30' and iDeltaTime = -(2*3600 + 30*60) =
            ' -9000. A zero total gives '00:00' and 0 whatever the sign.
            Dim sDeltaHH As String = Math.Abs(i_NumericUpDownHH)
            Dim sDeltaMM As String = Math.Abs(i_NumericUpDownMM)

            If i_NumericUpDownHH = 0 Then
                sDeltaHH = "00"
            ElseIf sDeltaHH.Length = 1 Then
                sDeltaHH = "0" + sDeltaHH
            End If
            If i_NumericUpDownMM = 0 Then
                sDeltaMM = "00"
            ElseIf sDeltaMM.Length = 1 Then
                sDeltaMM = "0" + sDeltaMM
            End If

            If i_NumericUpDownHH + i_NumericUpDownMM = 0 Then
                sDeltaTime = "00:00"
                iDeltaTime = 0
            Else
                sDeltaTime = IIf(s_cbo_plus = "-", "-", "+") & _
                             sDeltaHH & ":" & sDeltaMM
                iDeltaTime = i_NumericUpDownHH * 3600 + i_NumericUpDownMM * 60
                If s_cbo_plus = "-" Then iDeltaTime = -iDeltaTime
            End If

            Try

                If sFrom.Length = 0 Then
                    MsgBox(getErrorString("031"), MsgBoxStyle.Information, getErrorString("002"))
                    sResult = getErrorString("003")
                    e.Cancel = True
                    Return sResult
                End If
                Dim oDir As New System.IO.DirectoryInfo(sFrom)
                ' A path shorter than three characters is refused even if it exists; three
                ' characters is the length of a drive root such as 'C:\'.
                If sFrom.Length < 3 Or oDir.Exists() = False Then
                    MsgBox(Replace(getErrorString("032"), "%1", sFrom), MsgBoxStyle.Information, getErrorString("002"))
                    e.Cancel = True
                    sResult = getErrorString("003")
                    Return sResult
                End If

                If sTo.Length = 0 Then
                    MsgBox(getErrorString("033"), MsgBoxStyle.Information, getErrorString("002"))
                    e.Cancel = True
                    sResult = getErrorString("003")
                    Return sResult
                End If

                oDir = New System.IO.DirectoryInfo(sTo)
                If sTo.Length < 3 Or oDir.Exists() = False Then
                    MsgBox(Replace(getErrorString("034"), "%1", sTo), MsgBoxStyle.Information, getErrorString("002"))
                    e.Cancel = True
                    sResult = getErrorString("003")
                    Return sResult
                End If

                ' The comparison ignores case, so the same folder typed with different capitals is
                ' still refused as both source and target.
                If UCase(sFrom) = UCase(sTo) Then
                    MsgBox(getErrorString("035"), MsgBoxStyle.Information, getErrorString("002"))
                    sResult = getErrorString("003")
                    e.Cancel = True
                    Return sResult
                End If

                ' The attribute flags have separate bits (System 4, Hidden 2), so adding them
                ' equals OR-ing them. With both options set, iAttr is 6. LoadDirToXML and
                ' CheckTarGetDir both receive the same mask.
                Dim iAttr As Short = 0
                If bln_System Then
                    iAttr += System.IO.FileAttributes.System
                End If
                If bln_Hidden Then
                    iAttr += System.IO.FileAttributes.Hidden
                End If

                If LoadDirToXML(sFrom, bln_Subfolder, iAttr, sWildcard, worker, e, myTraceb, bln_debug) = False Then
                    MsgBox(getErrorString("051"), MsgBoxStyle.Information, getErrorString("002"))
                    sResult = getErrorString("003")
                    e.Cancel = True
                    Return sResult
                End If
                ' The tolerance text is converted to Long with CType. A non-numeric value throws
                ' and lands in the generic handler below, which shows a message, sets e.Cancel and
                ' returns an empty result. bln_NewCopy is passed negated.
                If CheckTarGetDir(bln_New, bln_Upd, bln_UpdContent, bln_IdenticalContent, sFrom, sTo, bln_Delete, bln_Subfolder, bln_NewCopy = False, CType(s_cbo_second, Long), sWildcard, worker, e, myTraceb, bln_debug, iAttr) = False Then
                    sResult = getErrorString("003")
                    e.Cancel = True
                    Return sResult
                End If
            Catch ex As System.Threading.ThreadAbortException
                sResult = getErrorString("003")
            Catch ex As Exception
                MsgBox(ex.Message & ControlChars.NewLine & ex.Source, MsgBoxStyle.Critical, "Refresh_List0")
                e.Cancel = True
            End Try
        End If
        Return sResult
    End Function

#End Region

#Region "Form"

    ''' <summary>
    ''' Applies the current sLang to every caption through getString. It also sets the two localized
    ''' result statuses through updResult: the copy text ends in '! =&gt;', the suffix that
    ''' Copy_Routine's EndRoutine trims to '!'. A language outside EN, FR and ES leaves the previous
    ''' result texts unchanged.
    ''' </summary>
    Private Sub Translate()
        Button_Source.Text = getString("Button_Source")
        Button_Target.Text = getString("Button_Target")
        Button_Copy.Text = getString("Button_Copy")
        Button_Abort.Text = getString("Button_Abort")
        lblTolerance.Text = getString("lblPrecision")
        lblExtension.Text = getString("lblExtension")
        lblDelta.Text = getString("lblDelta")

        mnuFile.Text = getString("mnuFile")
        mnuQuit.Text = getString("MenuItem_Exit")
        mnuRecentFolders.Text = getString("MenuItem_History")
        mnuHelpdesk.Text = getString("mnuMaintenance")
        mnuOptions.Text = getString("mnuOptions")
        Me.Text = getString("frmMain")
        mnuAbout.Text = getString("MenuItem_About")
        mnuEN.Text = getString("mnuEN")
        mnuContent.Text = getString("mnuHelp")
        mnuES.Text = getString("mnuES")
        mnuFR.Text = getString("mnuFR")
        mnuMainHelp.Text = getString("MenuItemHelp")
        mnuExt.Text = getString("mnuExt")
        mnuLang.Text = getString("mnuLang")
        mnuAdvanced.Text = getString("mnuAdvanced")
        mnuSaveOptions.Text = getString("sSaveOptions")
        mnurestoreOptions.Text = getString("sRestoreOptions")
        mnuRestoreDefault.Text = getString("sRestoreOptionsDefault")
        mnuMainHelp.Text = getString("MenuItemHelp")
        mnuRegister.Text = getString("mnuRegister")
        Button_Refresh.Text = getString("Button_Sync")

        DeleteToolStripMenuItem.Text = getString("sDelete")
        OpenFileOrgToolStripMenuItem.Text = getString("OpenFileOrgToolStripMenuItem")
        GotoFolderOrgToolStripMenuItem.Text = getString("GotoFolderOrgToolStripMenuItem")
        GoToFolderDestToolStripMenuItem.Text = getString("GoToFolderDestToolStripMenuItem")
        OpenFileDestToolStripMenuItem.Text = getString("OpenFileDestToolStripMenuItem")
        CompareFilesToolStripMenuItem.Text = getString("CompareFilesToolStripMenuItem")
        CopyMoveToolStripMenuItem.Text = getString("CopyMoveToolStripMenuItem")

        Select Case sLang
            Case "EN"
                updResult(0, "Copied! =>")
                updResult(1, "Deleted!")
            Case "FR"
                updResult(0, "Copié! =>")
                updResult(1, "Effacé!")
            Case "ES"
                updResult(0, "Copiado! =>")
                updResult(1, "Borrado!")
        End Select
        myTraceb.Init_lang(sLang)

        updStatus(sLang)
    End Sub
#Region "Form_Load"
    ''' <summary>
    ''' The order of steps matters. The user folder and default files are created first,
    ''' UpdateIniFileVersion adds missing entries before ReadIniFile loads them, and Translate,
    ''' WriteDelta and Init_Combos then build the interface from the loaded values.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim b_Dir_Exist As Boolean

#Region "Init global"
        sResource = "frmMain"
        sResource_Error = "error"
        ' This is only a fallback; ReadIniFile below replaces sLang with the saved 'Lang' value.
        If IsNothing(sLang) Then sLang = "EN"
        sPathUserSetting = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Synchrocopy\"

#End Region

#Region "Init EULA"
        Dim objInfo As AssemblyInfo

        ' A missing settings folder marks a first run. The folder is created,
        ' RestoreDefaultOptions runs and the EULA dialog is shown. sResource and sResource_Error
        ' are set again afterwards so later lookups use this form's names.
        Dim directory As New System.IO.DirectoryInfo(sPathUserSetting)
        If directory.Exists = False Then
            directory.Create()
            RestoreDefaultOptions()
            Dim f As New frmEULA
            f.ShowDialog()
            sResource = "frmMain"
            sResource_Error = "error"
        End If
        UpdateIniFileVersion()
        ReadIniFile()
        ' Builds the help file path from the language code, for example App_Path() followed by
        ' 'synchro_EN.chm'. The language menu handlers rebuild it the same way.
        HelpProvider1.HelpNamespace = App_Path() & "synchro_" & sLang & ".chm"

        myTraceb.b_test_log_file()
        myTraceb.Init(sLang)

#End Region

#Region "Init Directory & source"
        ' The temp folder holds SyncWrk.xml and must exist before the first refresh. The log
        ' folder is created beside it.
        directory = New System.IO.DirectoryInfo(sPathUserSetting & "temp")

        If directory.Exists = False Then
            directory.Create()
        End If
        directory = New System.IO.DirectoryInfo(sPathUserSetting & "log")
        If directory.Exists = False Then
            directory.Create()
        End If

        ' Get the assembly information
        objInfo = New Synchrocopy.AssemblyInfo

        Dim sAppli As String = DateTime.Today.ToString.Substring(0, 10)
        Dim _ConstId As String = "ZERFRSDFGRH"
        Dim Str1 As String = H(_ConstId, sAppli)
        Dim Str2 As String = Register.Hacker(_ConstId)
        If Str1 = Str2 Then
            Register.b_dummy = True
        End If
        Register.b_debug = False

        Register.sAppli = "Synchrocopy"
        ' Keeps the first three characters of the assembly version string.
        Register.s_CurrentVersion = objInfo.Version.Substring(0, 3)
#End Region

#Region "Init Language"
        Translate()
#End Region

#Region "Init precision"
        WriteDelta()
#End Region

#Region "Init Reg"

        sResource_Error = "error_reg"
        b_Dir_Exist = CheckReg()
        sResource_Error = "error"
#End Region

#Region "Init combos"
        ' blnCancel is raised so that rebinding cbo_from and cbo_to does not run their Validated
        ' handlers. The Copy button caption and ini file are then brought in line with the loaded
        ' options.
        blnCancel = True
        Init_Combos()
        blnCancel = False
        Button_Copy.Text = IIf(bln_Delete = False, getString("s_Copy"), getString("s_Sync"))
        UpdateIniFile()
#End Region

    End Sub

    ''' <summary>
    ''' Fills the two folder combos from location.xml and the extension combo from ext.xml, then
    ''' rereads the ini file. It is also called after the extension dialog closes, so that the list
    ''' picks up edits.
    ''' </summary>
    Private Sub Init_Combos()
        ' Its own DataSet: the field dsSync keeps the listed files for ShowNumber and Copy.
        Dim dsSync As New DataSet()

        dsSync.ReadXmlSchema("location.xsd")

        dsSync.EnforceConstraints = True
        'Fill data from previously saved XML file
        Dim tbl As DataTable, view As DataView
        Try
            dsSync.ReadXml(sPathUserSetting & "location.xml")
            tbl = dsSync.Tables("location")
            view = tbl.DefaultView
            ' Rows are read in descending X order. Only a value that differs from the previous
            ' row's value is added, so a folder is skipped only when it repeats in consecutive
            ' rows. Example: (3, A, B), (2, A, C), (1, D, B) give sources A, D and targets B, C,
            ' B.
            view.Sort = "X DESC"
            view.AllowEdit = False
            view.AllowNew = False
        Catch ex As ConstraintException
            MsgBox(getErrorString("029") & getErrorString("030") & vbCrLf & ex.GetType.ToString, MsgBoxStyle.Exclamation, getErrorString("002"))
        Catch ex As Exception
            MsgBox(getErrorString("030") & vbCrLf & ex.GetType.ToString, MsgBoxStyle.Exclamation, getErrorString("002"))
        End Try
        ' A missing or unreadable file leaves the empty table of location.xsd.
        If view Is Nothing Then view = dsSync.Tables("location").DefaultView

        Dim hs1 As ArrayList = New ArrayList
        Dim hs2 As ArrayList = New ArrayList
        Dim htFROM As Hashtable = New Hashtable
        Dim htTO As Hashtable = New Hashtable
        ' The placeholder differs from any real folder path, so the first row is always added.
        ' These locals hide the shared sFrom and sTo fields.
        Dim sFrom As String = "###$$$"
        Dim sTo As String = "###$$$"
        If view.Count > 0 Then
            Dim i As Integer
            For i = 0 To view.Count - 1
                If sFrom <> view(i).Row(1) Then
                    sFrom = view(i).Row(1)
                    htFROM.Add(i, sFrom)
                End If
                If sTo <> view(i).Row(2) Then
                    sTo = view(i).Row(2)
                    htTO.Add(i, sTo)
                End If
            Next i
            ' The combos are bound to ArrayLists of DictionaryEntry, keyed by view position, with
            ' the path shown as the value. combo_update later casts each combo item back to
            ' DictionaryEntry, so both places must keep using this item type.
            hs1.AddRange(htFROM)
            Me.cbo_from.DataSource = hs1
            Me.cbo_from.ValueMember = "Key"
            Me.cbo_from.DisplayMember = "Value"

            hs2.AddRange(htTO)
            Me.cbo_to.DataSource = hs2
            Me.cbo_to.ValueMember = "Key"
            Me.cbo_to.DisplayMember = "Value"
        End If


        Dim DsetCombo As New DataSet()
        DsetCombo.ReadXml(sPathUserSetting & "ext.xml")
        dsSync.EnforceConstraints = True

        'fill combo extension
        Dim tblExt As DataTable, viewExt As DataView
        tblExt = DsetCombo.Tables("extension")
        viewExt = tblExt.DefaultView
        viewExt.Sort = "Ext"
        ' A ComboBox refuses Items.Clear while a DataSource is set, so the binding is removed
        ' first and then replaced by the sorted extension view.
        cboExt.DataSource = Nothing
        cboExt.Items.Clear()
        cboExt.DataSource = viewExt
        cboExt.DisplayMember = "Ext"

        ' Rebinding cboExt can change its text. ReadIniFile runs afterwards to put the saved
        ' 'Extension' back into cboExt.Text and strExt.
        ReadIniFile()
    End Sub

#End Region

#End Region

#Region "Copy/delete"
    ''' <summary>
    ''' Runs on the worker thread in two phases over SyncWrk.xml. The first phase handles rows whose
    ''' status starts with the localized delete word and removes those files from the target. The
    ''' second handles rows ending in '=&gt;' and copies them from source to target. Every step is
    ''' logged through myTraceb. The updated statuses are written back to the file so Populate_List
    ''' can show them.
    ''' </summary>
    Private Function Copy_Routine(ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs) As String
        myTraceb.WriteLine(";;" & DateTime.Now.ToShortDateString & " " & DateTime.Now.ToLongTimeString & ";" & getString("sLogTitle"))
        Dim sResult As String = ""
        If worker.CancellationPending Then
            e.Cancel = True
            sResult = "Canceled 01!"
            GoTo EndRoutine
        End If
        Dim sTrace As String
        Dim iResult As Integer = 0
        Dim iIncrement As Integer = 0
        dsSync = New DataSet()
        dsSync.ReadXml(sPathUserSetting & "temp\SyncWrk.xml")

        Dim i As Integer
        ' Kept as a local so that answers to the overwrite prompt affect only this run.
        ' bln_Overwrite, and the ini value saved from it, stay unchanged.
        Dim blnOverwrite As Boolean = bln_Overwrite
        Dim blnCopy As Boolean
        Dim j As Integer = 0
        Dim f As System.IO.FileInfo

        blnDel = True

        worker.ReportProgress(0)
        Try

            SortedView = dsSync.Tables("sync_file").DefaultView
            SortedView.Sort = ""
            ' The prefix has to match the delete status text written into SyncWrk.xml for the
            ' current language. Changing the language between refresh and copy would make this
            ' filter miss those rows.
            Select Case sLang
                Case "EN"
                    SortedView.RowFilter = "status like 'Delete*'"
                Case "FR"
                    SortedView.RowFilter = "status like 'Effac*'"
                Case "ES"
                    SortedView.RowFilter = "status like 'Borra*'"
            End Select
            SortedView.AllowEdit = True
        Catch ex As Exception
            MsgBox(ex.Message & ControlChars.NewLine & ex.GetType.ToString, MsgBoxStyle.Information, getErrorString("002"))
            myTraceb.WriteException(ex, bln_debug)
            e.Cancel = True
            sResult = "Canceled 03!"
            GoTo EndRoutine
        End Try
        Dim sOperation As String
        Dim sFilename As String
        Dim iPercent As Integer
        If SortedView.Count = 0 Then
            sResult = sResult & getErrorString("042")
        Else

            For intI = 0 To SortedView.Count - 1
                If worker.CancellationPending Then
                    e.Cancel = True
                    sResult = String.Empty
                    GoTo EndRoutine
                End If

                sOperation = SortedView(intI).Item("status")
                sFilename = SortedView(intI).Item("filename_org")

                sTrace = ";;;" & sFilename & " ;" & sOperation & ";" & getString("sDelete")

                Try
                    ' filename_org holds a path relative to the chosen folders. sTo ends with a
                    ' backslash, so plain concatenation gives the full target path.
                    f = New System.IO.FileInfo(sTo & sFilename)
                    myTraceb.Write(sTrace)
                    ' The file is removed only when bln_Delete is set. The count and the status
                    ' change below run either way.
                    If bln_Delete = True Then
                        If bln_del_to_bin = True Then
                            ' OnlyErrorDialogs lets Windows show its own dialog if a deletion
                            ' fails. bln_del_to_bin selects the recycle bin instead of permanent
                            ' deletion.
                            FileIO.FileSystem.DeleteFile(f.FullName, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                        Else
                            FileIO.FileSystem.DeleteFile(f.FullName, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently)
                        End If
                        myTraceb.WriteLine(";" & "OK")
                    End If
                    iResult = iResult + 1
                    ' The delete-result status still starts with the same prefix as the filter, so
                    ' the row stays in the live view and the index keeps pointing at the next row.
                    SortedView(intI).Item("status") = strArrayResult(1)
                Catch ex As NullReferenceException
                    myTraceb.WriteLine(";" & getString("sFailure"))
                    myTraceb.WriteException(ex, bln_debug)
                    MsgBox(ex.Message & ControlChars.NewLine & ex.GetType.ToString, MsgBoxStyle.OkOnly, Nothing)
                    e.Cancel = True
                    sResult = String.Empty
                Catch ex As System.IO.FileNotFoundException
                    myTraceb.WriteLine(";" & getString("sFailure"))
                    myTraceb.WriteException(ex, bln_debug)
                Catch ex As Exception
                    myTraceb.WriteLine(";" & getString("sFailure"))
                    myTraceb.WriteException(ex, bln_debug)
                    MsgBox(ex.Message & ControlChars.NewLine & ex.GetType.ToString, MsgBoxStyle.OkOnly, Nothing)
                Finally

                End Try
                ' Progress is a whole percentage of rows done and is reported only when it rises.
                ' Example with 3 rows: 1/3 gives 33, 2/3 gives 67, 3/3 gives 100; with 500 rows,
                ' several in a row share one value and produce a single report.
                iPercent = CType(CSng(intI + 1) / SortedView.Count * 100, Integer)
                If iPercent > j Then
                    j = iPercent
                    worker.ReportProgress(iPercent)
                End If
            Next

            If bln_Delete = True Then
                sResult = iResult.ToString & " " & getString("sFilesDeletedFrom") & " " & sTo
            End If
        End If


        ' Switching blnDel, zeroing the counters and reporting 0 restarts the bar and the label
        ' for the copy phase.
        blnDel = False
        intI = 0
        j = 0

        worker.ReportProgress(0)

        SortedView.RowFilter = "status like 'abcd'"
        Try
            SortedView = dsSync.Tables("sync_file").DefaultView
            SortedView.Sort = ""
            SortedView.RowFilter = "status like '*=>'"
            SortedView.AllowEdit = True

        Catch ex As Exception
            MsgBox(ex.Message & ControlChars.NewLine & ex.GetType.ToString, MsgBoxStyle.Information, getErrorString("002"))
            e.Cancel = True
            sResult = "Canceled 02!"
            GoTo EndRoutine
        End Try


        ' With nothing to copy, the delete summary, if any, is kept and followed by the 'nothing
        ' to copy' text and the filter.
        If SortedView.Count = 0 Then
            If sResult.Length > 0 Then sResult = sResult & "  |  "
            sResult = sResult & getErrorString("sNothingTocopy") & "  |  " & getString("sFilter") & " *." & strExt
        Else
            For intI = 0 To SortedView.Count - 1
                blnCopy = False
                If worker.CancellationPending Then
                    e.Cancel = True
                    sResult = String.Empty
                    GoTo EndRoutine
                End If

                sOperation = SortedView(intI).Item("status")
                sFilename = SortedView(intI).Item("filename_org")

                sTrace = ";" & sFilename & ";" & sFilename & ";" & sOperation

                Try
                    ' CopyTo throws DirectoryNotFoundException, an IOException, when the target's
                    ' folder is absent. CheckFolder runs first with the target folder and the
                    ' relative name.
                    CheckFolder(sTo, sFilename)
                    f = New System.IO.FileInfo(sFrom & sFilename)
                    myTraceb.Write(";" & sTrace & ";" & getString("Button_Copy"))

                    ' The two branches differ only in the overwrite flag. Without it, an existing
                    ' target file makes CopyTo throw IOException, which leads to the prompt below.
                    If blnOverwrite = True Then
                        f.CopyTo(sTo & sFilename, True)
                        blnCopy = True
                        iIncrement = iIncrement + 1
                    Else
                        f.CopyTo(sTo & sFilename, False)
                        blnCopy = True
                        iIncrement = iIncrement + 1
                    End If
                    myTraceb.WriteLine(";" & "OK")
                    ' The loop walks the live filtered view by position, so this status must keep
                    ' matching '*=>'. If it stopped matching, later rows would shift down and be
                    ' skipped. EndRoutine trims the suffix once the loop is over.
                    SortedView(intI).Item("status") = strArrayResult(0)

                Catch ex As System.IO.FileNotFoundException
                    myTraceb.WriteLine(";" & getString("sFailure"))
                    myTraceb.WriteException(ex, bln_debug)
                Catch ex As NullReferenceException
                    myTraceb.WriteLine(";" & getString("sFailure"))
                    myTraceb.WriteException(ex, bln_debug)
                    MsgBox(ex.Message & ControlChars.NewLine & ex.GetType.ToString, MsgBoxStyle.OkOnly, Nothing)
                    e.Cancel = True
                    sResult = String.Empty
                    GoTo EndRoutine
                Catch ex As IO.IOException
                    myTraceb.WriteLine(";" & getString("sFailure"))
                    myTraceb.WriteException(ex, bln_debug)
                    If blnOverwrite = False Then
                        If i >= 0 Then
                            If MsgBox(getErrorString("036") & " " & sTo & sFilename & " ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, getErrorString("002")) = MsgBoxResult.Yes Then
                                blnOverwrite = True
                            Else
                                blnOverwrite = False
                            End If
                        End If
                        If blnOverwrite = True Then
                            Try
                                myTraceb.WriteLine(";;;" & sFilename & ";copy")
                                f.CopyTo(sTo & sFilename, True)
                                blnCopy = True
                                myTraceb.Write(";OK-overwritten")
                                SortedView(intI).Item("status") = strArrayResult(0)
                                iIncrement = iIncrement + 1
                            Catch ex1 As Exception
                                myTraceb.WriteException(ex1, bln_debug)
                                MsgBox(ex1.Message & ControlChars.NewLine & ex1.GetType.ToString, MsgBoxStyle.OkOnly, Nothing)
                            End Try

                        End If
                        If i >= 0 Then
                            If intI >= 0 And intI < SortedView.Count - 1 Then
                                ' MsgBoxStyle values are OR-ed: AbortRetryIgnore is 2 and
                                ' YesNoCancel is 3, so 2 Or 3 = 3 and the box shows Yes, No and
                                ' Cancel. That is why only those three results are handled.
                                Select Case MsgBox(getString("sSameAnswer") _
                                   , MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNoCancel, getErrorString("002"))
                                    Case MsgBoxResult.Yes
                                        i = -1
                                    Case MsgBoxResult.No
                                        i = 1
                                        blnOverwrite = bln_Overwrite
                                    Case MsgBoxResult.Cancel
                                        i = 0
                                        e.Cancel = True
                                        sResult = "Canceled 02!"
                                        GoTo EndRoutine
                                End Select
                            End If
                        End If
                    Else
                        MsgBox(ex.Message & ControlChars.NewLine & ex.GetType.ToString, MsgBoxStyle.OkOnly, Nothing)
                        sResult = String.Empty
                        GoTo EndRoutine
                    End If
                Catch ex As Exception
                    myTraceb.WriteLine(";" & getString("sFailure"))
                    myTraceb.WriteException(ex, bln_debug)
                Finally
                End Try
                ' Only successful copies move the bar. Skipped or failed rows are counted in the
                ' next successful copy's percentage.
                If blnCopy Then
                    iPercent = CType(CSng(intI + 1) / SortedView.Count * 100, Integer)
                    If iPercent > j Then
                        j = iPercent
                        worker.ReportProgress(iPercent)
                    End If
                End If
            Next

            If sResult.Length > 0 Then sResult = sResult & "  |  "
            sResult = sResult & iIncrement.ToString & " " & getErrorString("039") & " " & sTo & "  |  " & getString("sFilter") & " *." & strExt
        End If

' Reached on normal exit and on every cancel. Each Replace turns 'Copied! =>' into 'Copied!',
' which removes the row from the '*! =>' view, so index 0 is always the next row to change. The
' While loop ends only because every rewritten status leaves the filter.
EndRoutine:
        SortedView.RowFilter = "status like '*! =>'"
        SortedView.AllowEdit = True
        While SortedView.Count > 0
            SortedView(0).Item("status") = Replace(SortedView(0).Item("status"), "! =>", "!")
        End While

        ' Accepting and writing the table lets Populate_List show the final statuses. If the write
        ' fails, the old SyncWrk.xml stays in place and the failure is only logged.
        Try
            dsSync.Tables("sync_file").AcceptChanges()
            dsSync.WriteXml(sPathUserSetting & "temp\SyncWrk.xml")
        Catch ex As Exception
            myTraceb.WriteLine(";;" & getString("sNothingProcessed") & " " & getString("sFilter") & " *." & strExt & ";copy")
        End Try
        myTraceb.WriteLine(";;" & DateTime.Now.ToShortDateString & " " & DateTime.Now.ToLongTimeString & ";" & getString("sProcEnd"))
        Return sResult
    End Function

    ''' <summary>
    ''' Puts the cursor back, recaptures both folder paths into the shared sFrom and sTo, and hides
    ''' the grid and Copy button.
    ''' </summary>
    Private Sub Copy_Layout()
        Me.Cursor = Cursors.Default

        sFrom = cbo_from.Text
        sTo = cbo_to.Text
        DataGrid1.Hide()
        Button_Copy.Visible = False
    End Sub

    ''' <summary>
    ''' Starts the copy run over the list from the last refresh, using the sFrom and sTo captured by
    ''' that refresh. The progress bar is shown only for this kind of run.
    ''' </summary>
    Private Sub Button_Copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Copy.Click
        bln_copy_completed = False
        If Register.s_registered = "Please register!" Then
            MsgBox(getErrorString("001"), MsgBoxStyle.Information, getErrorString("002"))
            Return
        End If
        sResource_Error = "error_reg"
        'Si on veut contrôler l'enregistrement du programmeà chaque ouverture du main
        '               Check registration status of program at each opening of the main
        'Necessaire si on utilise la fonction DaysLeft
        '               necessary if you use function DaysLeft
        If CheckReg() = False Then
            Return
        End If
        sResource_Error = "error"
        'Make sure program is registred in order to allow limited use
        If Register.s_registered = "Please register!" Then
            MsgBox(getErrorString("001"), MsgBoxStyle.Information, getErrorString("002"))
            Return
        End If
        bln_cancel = False
        Button_Refresh.Enabled = False
        Button_Copy.Enabled = False
        Button_Abort.Enabled = True
        ProgressBar1.Visible = True
        myOP = e_Type.e_copy

        ' Copy_Routine reads SyncWrk.xml, not dsSync. Status changes made in the grid, and the
        ' apostrophes Populate_List restored in file names, reach the copy only through this
        ' write.
        dsSync.Tables("sync_file").AcceptChanges()
        dsSync.WriteXml(sPathUserSetting & "temp\SyncWrk.xml")
        ' The worker filters and edits these rows, so the grid stays hidden until Populate_List
        ' shows it again.
        DataGrid1.Hide()

        resultLabel.Text = String.Empty
        highestPercentageReached = 0
        BackgroundWorker1.RunWorkerAsync()
    End Sub
#End Region

#Region "ini"
    ''' <summary>
    ''' Adds a 'bln_Hidden' entry (code 21, value 0) to a settings file that lacks one.
    ''' UpdateIniFile only updates entries already present, so without this the Hidden option could
    ''' never be saved. It returns when exactly one entry is found.
    ''' </summary>
    Public Sub UpdateIniFileVersion()
        Dim XMLDoc As New Xml.XmlDocument
        XMLDoc.Load(sPathUserSetting & "synchrocopy_ini.xml")

        Dim newElemType As Xml.XmlElement = XMLDoc.CreateElement("sync_ini")
        Dim newElemType2 As Xml.XmlNode
        Dim newElemType21 As Xml.XmlNodeList

        Dim s_requete As String = "//sync_ini[description='" & "bln_Hidden" & "']"

        newElemType21 = XMLDoc.SelectNodes(s_requete)
        If newElemType21.Count = 1 Then Return

        newElemType.InnerXml = "<code>21</code><description>bln_Hidden</description><value>0</value>"
        newElemType2 = XMLDoc.ImportNode(newElemType, True)
        XMLDoc.DocumentElement.AppendChild(newElemType2)

        Dim XMLSW As New System.IO.StringWriter
        Dim XMLTW As New Xml.XmlTextWriter(XMLSW)
        XMLTW.Formatting = Xml.Formatting.Indented
        XMLDoc.WriteTo(XMLTW)
        XMLTW.Flush()

        Dim vsFile As String = sPathUserSetting & "synchrocopy_ini.xml"
        XMLDoc.Save(vsFile)
    End Sub

    ''' <summary>
    ''' Maps each sync_ini row to a property by its description. Flags are stored as 1 or 0, and any
    ''' value other than 1 reads as False. Descriptions not listed are ignored. Text values such as
    ''' NumericUpDownHH are converted implicitly, so non-numeric text throws.
    ''' </summary>
    Public Sub ReadIniFile()
        Dim tbl As DataTable, i As Integer
        Dim dsIni As DataSet
        Dim rws As DataRowCollection

        Dim sCode As String

        dsIni = New DataSet()
        dsIni.ReadXml(sPathUserSetting & "synchrocopy_ini.xml")
        tbl = dsIni.Tables("sync_ini")
        rws = tbl.Rows
        For i = 0 To rws.Count - 1
            sCode = rws(i).Item("description")
            Select Case sCode
                Case "cbo_plus"
                    s_cbo_plus = rws(i).Item("value")
                Case "NumericUpDownMM"
                    i_NumericUpDownMM = rws(i).Item("value")
                Case "NumericUpDownHH"
                    i_NumericUpDownHH = rws(i).Item("value")
                Case "bln_Overwrite"
                    bln_Overwrite = IIf(rws(i).Item("value") = 1, True, False)
                Case "Synchro"
                    bln_Temp = IIf(rws(i).Item("value") = 1, True, False)
                Case "bln_Upd"
                    bln_Upd = IIf(rws(i).Item("value") = 1, True, False)
                Case "bln_UpdContent"
                    bln_UpdContent = IIf(rws(i).Item("value") = 1, True, False)
                Case "bln_New"
                    bln_New = IIf(rws(i).Item("value") = 1, True, False)

                Case "bln_NewCopy"
                    bln_NewCopy = IIf(rws(i).Item("value") = 1, True, False)

                Case "bln_Delete"
                    bln_Delete = IIf(rws(i).Item("value") = 1, True, False)

                Case "bln_del_to_bin"
                    bln_del_to_bin = IIf(rws(i).Item("value") = 1, True, False)

                Case "bln_System"
                    bln_System = IIf(rws(i).Item("value") = 1, True, False)
                Case "bln_Hidden"
                    bln_Hidden = IIf(rws(i).Item("value") = 1, True, False)

                Case "bln_Subfolder"
                    bln_Subfolder = IIf(rws(i).Item("value") = 1, True, False)
                Case "Precision"
                    s_cbo_second = rws(i).Item("value")

                Case "Extension"
                    ' The extension is applied to the combo and to strExt together, because
                    ' ShowNumber, Copy_Routine and Button_Sync_Click read strExt rather than the
                    ' combo.
                    cboExt.Text = rws(i).Item("value")
                    strExt = cboExt.Text
                Case "Local"
                    b_Local = IIf(rws(i).Item("value") = 1, True, False)
                Case "Lang"
                    ' The language menu checks are updated here but no captions change. Form1_Load
                    ' calls Translate after ReadIniFile. An unknown code falls back to 'EN'.
                    sLang = rws(i).Item("value")
                    Select Case sLang
                        Case "EN"
                            mnuEN.Checked = True
                            If mnuEN.Checked Then
                                mnuFR.Checked = False
                                mnuES.Checked = False
                            End If
                        Case "FR"
                            mnuFR.Checked = True
                            If mnuFR.Checked Then
                                mnuEN.Checked = False
                                mnuES.Checked = False
                            End If
                        Case "ES"
                            mnuES.Checked = True
                            If mnuES.Checked Then
                                mnuFR.Checked = False
                                mnuEN.Checked = False
                            End If
                        Case Else
                            sLang = "EN"
                            mnuEN.Checked = True
                            If mnuEN.Checked Then
                                mnuFR.Checked = False
                                mnuES.Checked = False
                            End If
                    End Select
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Writes each property into the matching existing row and rewrites synchrocopy_ini.xml. A
    ''' setting with no row in the file is not saved. Many UI events call it, so the file always
    ''' reflects the current choices.
    ''' </summary>
    Public Sub UpdateIniFile()
        Dim tbl As DataTable, i As Integer
        Dim dsIni As DataSet
        Dim rws As DataRowCollection

        Dim sCode As String

        dsIni = New DataSet()
        dsIni.ReadXml(sPathUserSetting & "synchrocopy_ini.xml")
        tbl = dsIni.Tables("sync_ini")
        rws = tbl.Rows
        For i = 0 To rws.Count - 1
            sCode = rws(i).Item("description")
            Select Case sCode
                Case "cbo_plus"
                    rws(i).Item("value") = s_cbo_plus
                Case "NumericUpDownMM"
                    rws(i).Item("value") = i_NumericUpDownMM
                Case "NumericUpDownHH"
                    rws(i).Item("value") = i_NumericUpDownHH
                Case "bln_Overwrite"
                    rws(i).Item("value") = IIf(bln_Overwrite = True, 1, 0)
                Case "Synchro"
                    rws(i).Item("value") = IIf(bln_Temp = True, 1, 0)
                Case "bln_Upd"
                    rws(i).Item("value") = IIf(bln_Upd = True, 1, 0)
                Case "bln_UpdContent"
                    rws(i).Item("value") = IIf(bln_UpdContent = True, 1, 0)
                Case "bln_New"
                    rws(i).Item("value") = IIf(bln_New = True, 1, 0)

                Case "bln_NewCopy"
                    rws(i).Item("value") = IIf(bln_NewCopy = True, 1, 0)

                Case "bln_Delete"
                    rws(i).Item("value") = IIf(bln_Delete = True, 1, 0)

                Case "bln_del_to_bin"
                    rws(i).Item("value") = IIf(bln_del_to_bin = True, 1, 0)

                Case "bln_System"
                    rws(i).Item("value") = IIf(bln_System = True, 1, 0)
                Case "bln_Hidden"
                    rws(i).Item("value") = IIf(bln_Hidden = True, 1, 0)

                Case "bln_Subfolder"
                    rws(i).Item("value") = IIf(bln_Subfolder = True, 1, 0)

                Case "Precision"
                    rws(i).Item("value") = s_cbo_second
                Case "Extension"
                    ' The extension is saved from the combo's text, so text typed into cboExt is
                    ' saved before cboExt_Validated updates strExt.
                    rws(i).Item("value") = cboExt.Text
                Case "Local"
                    rws(i).Item("value") = IIf(b_Local = True, 1, 0)
                Case "Lang"
                    rws(i).Item("value") = IIf(sLang = "", "EN", sLang)
            End Select
        Next
        tbl.AcceptChanges()
        dsIni.WriteXml(sPathUserSetting & "synchrocopy_ini.xml")
    End Sub
#End Region

#Region "Populate"
#Region "Rules table"
    ''' <summary>
    ''' Builds the table behind the status combo column. 'id' is an auto-increment primary key and
    ''' 'Description' defaults to an empty string. Populate_List fills it from the rules file.
    ''' </summary>
    Private Function MakeRulesTable() As DataTable
        ' Create the "names" DataTable. 
        Dim dtNames As New DataTable("Names")

        Dim xClmn As DataColumn
        Dim xClmn2 As DataColumn

        'Column - ID 
        xClmn = New DataColumn
        xClmn.DataType = System.Type.GetType("System.Int32")
        xClmn.ColumnName = "id"
        xClmn.AutoIncrement = True
        dtNames.Columns.Add(xClmn)

        'Column - Name 
        xClmn2 = New DataColumn
        xClmn2.DataType = System.Type.GetType("System.String")
        xClmn2.ColumnName = "Description"
        xClmn2.DefaultValue = ""
        dtNames.Columns.Add(xClmn2)

        'Make the ID column the primary key column.
        Dim PrimaryKeyColumns(0) As DataColumn
        PrimaryKeyColumns(0) = xClmn
        dtNames.PrimaryKey = PrimaryKeyColumns
        Return dtNames
    End Function
#End Region

    ''' <summary>
    ''' Runs on the UI thread after each worker run and after DeleteRef. It reloads SyncWrk.xml into
    ''' a new dsSync, builds the rule list and a six-column table style, and binds DataGrid1. Every
    ''' early return leaves the grid and Copy button hidden, and a Return inside SyncLock still
    ''' releases the lock.
    ''' </summary>
    Public Sub Populate_List()
        If bln_cancel = True Then Return
        Dim CurrencyMgr As CurrencyManager
        Dim i As Integer
        Dim dvDs As DataView
        Dim dtSync As DataTable, dtCombo As DataTable, dvCombo As DataView, drX As DataRowView, dtrX As DataRow
        SyncLock DataGrid1
            DataGrid1.Hide()
            Button_Copy.Visible = False
            dsSync = New DataSet()
            If bln_cancel = True Then Return
            dsSync.ReadXml(sPathUserSetting & "temp\SyncWrk.xml")
            If bln_cancel = True Then Return
            ' ReadXml of a file with no rows can leave the DataSet without tables; that case falls
            ' through to the empty-list message below.
            If dsSync.Tables.Count > 0 Then
                dtSync = dsSync.Tables("sync_file")
                If IsNothing(dtSync) Then Return
                dvDs = dtSync.DefaultView
                dvDs.Sort = ""
                dvDs.AllowEdit = True
                For i = 0 To dvDs.Count - 1
                    If bln_cancel = True Then Return
                    ' The sQuote placeholder becomes an apostrophe again in dsSync. The edited
                    ' names reach the file when Button_Copy_Click writes it.
                    dvDs.Item(i).Row("filename_org") = Replace(dvDs.Item(i).Row("filename_org"), sQuote, "'")
                Next
            End If


            'fill combo rules
            dsCombo = New DataSet()
            ' The rules file is opened by relative name, for example rules_fr.xml when sLang is
            ' 'FR', so it is looked up in the working directory.
            dsCombo.ReadXml("rules_" & sLang.ToLower & ".xml")
            dtCombo = dsCombo.Tables("sync_rules")
            ''Create a DataView using the DataTable
            dvCombo = dtCombo.DefaultView
            'The rule #0 exists but we want to filter it out
            'Unwanted rules are those containing 0 in the Col(1)
            'Create MyRules DataTable
            Dim dtMyRules As DataTable = New DataTable
            dtMyRules = MakeRulesTable()
            'dvCombo contains combo values
            For Each drX In dvCombo
                ' Rules whose second column is '0' are left out of the combo. For the kept rules,
                ' the first column becomes 'id' and the third becomes 'Description', which is the
                ' text shown and stored in the Status cell.
                Dim sX As String = drX(1)
                If sX = "0" Then
                    'Do nothing
                Else
                    dtrX = dtMyRules.NewRow()
                    dtrX(0) = drX(0)
                    dtrX(1) = drX(2)
                    dtMyRules.Rows.Add(dtrX)
                End If
            Next drX


            'Create DataGridTableStyle 
            GridTableStyle = New DataGridTableStyle

            Me.DataGrid1.ReadOnly = True

            'Determine width of the cells given the current size to update
            Dim myGraphics As Graphics = Graphics.FromHwnd(Me.Handle)
            Dim sTarget As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
            Dim sizF As SizeF = myGraphics.MeasureString(sTarget, Me.Font)
            myGraphics.Dispose()
            Dim sizeFont As Integer = CType(sizF.Width / sTarget.Length, Integer)
            With GridTableStyle.GridColumnStyles

                Dim m_myDataSet As DataSet

                ' An empty list gives message 044 when deletion is on and 045 otherwise. Both end
                ' with the current filter.
                If dsSync.Tables.GetEnumerator.MoveNext() = False Then
                    If bln_Delete = True Then
                        MsgBox(getErrorString("044") & vbCrLf & getString("sFilter") & " *." & strExt, MsgBoxStyle.Information, getErrorString("002"))
                    Else
                        MsgBox(getErrorString("045") & getString("sFilter") & " *." & strExt, MsgBoxStyle.Information, getErrorString("002"))

                    End If
                    Return
                End If
                m_myDataSet = dsSync

                'Bind GridTableStyle To the right dataTable Name
                CurrencyMgr = CType(Me.BindingContext(m_myDataSet.Tables("sync_file")), CurrencyManager)

                'Bind Data grid to created GridTableStyle
                With GridTableStyle
                    'Assigns a table name to the GridTableStyle.
                    .MappingName = "sync_file"
                End With
                'Add Column From DataSet To DataGrid Control
                .Add(New DataGridTextBoxColumn(CurrencyMgr.GetItemProperties.Item("FileName_org")))

                'Bind Data in the DataGrid.
                With .Item(0)
                    .MappingName = "FileName_org"
                    .HeaderText = getErrorString("046")
                    .Alignment = HorizontalAlignment.Left
                    .Width = CType(sizeFont * 41.5, Integer)
                    .NullText = String.Empty
                    .ReadOnly = True
                End With

                ' The column is created from the 'from_date' descriptor, but its MappingName
                ' points it at 'from_date_s', the column that is displayed. The target date column
                ' does the same with 'to_date_s'.
                .Add(New DataGridTextBoxColumn(CurrencyMgr.GetItemProperties.Item("from_date")))

                'Bind Data in the DataGrid.
                With .Item(1)
                    .MappingName = "from_date_s"
                    .HeaderText = getErrorString("047")
                    .Alignment = HorizontalAlignment.Left
                    .Width = CType(sizeFont * 14, Integer)
                    .NullText = String.Empty
                    .ReadOnly = True
                End With
                ''----------------------------------
                .Add(New DataGridTextBoxColumn(CurrencyMgr.GetItemProperties.Item("from_size")))

                'Bind Data in the DataGrid.
                With .Item(2)
                    .MappingName = "from_size"
                    .HeaderText = getErrorString("048")
                    .Alignment = HorizontalAlignment.Left
                    .Width = CType(sizeFont * 8.3, Integer)
                    .NullText = String.Empty
                    .ReadOnly = True
                End With

                .Add(New DataGridTextBoxColumn(CurrencyMgr.GetItemProperties.Item("to_date")))

                'Bind Data in the DataGrid.
                With .Item(3)
                    .MappingName = "to_date_s"
                    .HeaderText = getErrorString("049")
                    .Alignment = HorizontalAlignment.Left
                    .Width = CType(sizeFont * 14, Integer)
                    .NullText = String.Empty
                    .ReadOnly = True
                End With
                ''---------------------------------
                .Add(New DataGridTextBoxColumn(CurrencyMgr.GetItemProperties.Item("to_size")))

                'Bind Data in the DataGrid.
                With .Item(4)
                    .MappingName = "to_size"
                    .HeaderText = getErrorString("050")
                    .Alignment = HorizontalAlignment.Left
                    .Width = CType(sizeFont * 8.3, Integer)
                    .NullText = String.Empty
                    .ReadOnly = True
                End With
                ' Bind Data to DataGrid
                .Add(New DataGridComboBoxColumnStyle(dtMyRules, "DESCRIPTION", "DESCRIPTION"))

                ''----------------------------------
                'Bind Data in the DataGrid.
                With .Item(5)
                    .MappingName = "Status"
                    .HeaderText = getErrorString("sStatus")
                    .Alignment = HorizontalAlignment.Left
                    .Width = CType(sizeFont * 14, Integer)
                    .NullText = String.Empty
                End With
            End With

            If bln_cancel = True Then Return
            'bind DataGrid control and Fill it with Data
            With Me.DataGrid1
                .CaptionText = String.Empty
                .DataSource = dsSync
                .DataMember = "sync_file"
                ' Clearing the styles first means only the new style is registered for 'sync_file'
                ' when it is added.
                .TableStyles.Clear()
                .TableStyles.Add(GridTableStyle)
                .Show()
            End With
            Button_Copy.Visible = True
            bln_cancel = False
        End SyncLock

    End Sub

#End Region

#Region "CtrlFromTo"
    ''' <summary>
    ''' Adds a trailing backslash so that the folder can be concatenated directly with relative
    ''' names, as Copy_Routine does. The entry is then moved into the history list. Nothing happens
    ''' during Init_Combos or when the text is empty.
    ''' </summary>
    Private Sub cbo_from_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_from.Validated
        If blnCancel = True Then Exit Sub
        Dim sTmp As String = CType(sender, ComboBox).Text
        If sTmp.Length = 0 Then Exit Sub
        If Not sTmp.EndsWith("\") Then
            sTmp = sTmp & "\"
            CType(sender, ComboBox).Text = sTmp
        End If
        combo_update(e_FromTo.e_from, cbo_from.Text)
    End Sub

#Region "Select/Update combos"
    ''' <summary>
    ''' One handler serves both browse buttons, told apart by control name. The dialog starts at the
    ''' current folder, or at My Documents when the combo is empty. The dialog's result is not
    ''' checked, so Cancel returns the starting folder, which is then put into the list again.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Source.Click, Button_Target.Click
        Dim btnSender As Button = CType(sender, Button)
        Dim My_Comp As New Microsoft.VisualBasic.Devices.Computer
        Select Case btnSender.Name
            Case "Button_Source"
                If cbo_from.Text = String.Empty Then
                    strFolder = My_Comp.FileSystem.SpecialDirectories.MyDocuments
                Else
                    strFolder = cbo_from.Text
                End If
            Case "Button_Target"
                If cbo_to.Text = String.Empty Then
                    strFolder = My_Comp.FileSystem.SpecialDirectories.MyDocuments
                Else
                    strFolder = cbo_to.Text
                End If
        End Select
        FolderBrowserDialog1.SelectedPath = strFolder
        FolderBrowserDialog1.ShowDialog(Me)
        strFolder = FolderBrowserDialog1.SelectedPath
        If Not strFolder.EndsWith("\") Then
            strFolder = strFolder & "\"
        End If
        Select Case btnSender.Name
            Case "Button_Source"
                combo_update(e_FromTo.e_from, strFolder)
            Case "Button_Target"
                combo_update(e_FromTo.e_to, strFolder)
        End Select
    End Sub
#End Region

#End Region

#Region "Menus"
#Region "Menu help"
#Region "Menu help Content"

#Region "About me"
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub MenuItem_Exit_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Process.Start opens the path with its associated program, so a folder path opens a folder
    ''' window. VB treats Nothing and an empty string as equal in this comparison, so an empty link
    ''' also takes the else branch.
    ''' </summary>
    Private Sub GoToLink(ByVal sLink As String)
        '--------------------------------------------
        If Nothing <> sLink Then
            Try
                System.Diagnostics.Process.Start(sLink)
            Catch exp As System.Exception
                System.Windows.Forms.MessageBox.Show(exp.Message & ControlChars.NewLine & sLink, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            End Try
        Else
            System.Windows.Forms.MessageBox.Show(getString("sLink") & " " & sLink)
        End If
    End Sub

#End Region

#Region "Closing"
    ''' <summary>
    ''' The trace is disposed first. When bln_Temp is set, every file in the temp folder is deleted,
    ''' including SyncWrk.xml. The loop sits inside one Try, so the first file that cannot be
    ''' deleted ends the cleanup silently.
    ''' </summary>
    Private Sub frmMain_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        Dim fiArr As System.IO.FileInfo()
        myTraceb.Dispose()
        'clear temp log
        Dim dirTmp As New System.IO.DirectoryInfo(sPathUserSetting & "temp")
        If dirTmp.Exists = True And bln_Temp Then
            Try
                fiArr = dirTmp.GetFiles("*.*")
                For intI = 0 To fiArr.Length - 1
                    fiArr(intI).Delete()
                Next
            Catch ex As Exception

            End Try
        End If


    End Sub

#End Region

#Region "Others"
#Region "Datagrid"
    ''' <summary>
    ''' Counts are refreshed whenever the current cell moves, since a status edit in the grid can
    ''' change what is pending. After a copy run this is skipped so the copy summary stays visible.
    ''' </summary>
    Private Sub DataGrid1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid1.CurrentCellChanged
        If bln_copy_completed Then Exit Sub
        ShowNumber()
    End Sub

    Private Sub DataGrid1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGrid1.KeyUp
    End Sub
#End Region

#Region "Extension & second"
    Private Sub ComboBox_second_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        UpdateIniFile()
    End Sub

    ''' <summary>
    ''' strExt changes at once, but sWildcard is rebuilt only in Button_Sync_Click, so a new
    ''' extension takes effect at the next refresh.
    ''' </summary>
    Private Sub cboExt_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboExt.Validated
        strExt = cboExt.Text
        UpdateIniFile()
    End Sub
#End Region

    ''' <summary>
    ''' The target text is saved before the first combo_update rebinds cbo_to, then the old source
    ''' becomes the target and the old target becomes the source.
    ''' </summary>
    Private Sub btn_swap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_swap.Click
        Dim sTmp As String

        sTmp = cbo_to.Text

        combo_update(e_FromTo.e_to, cbo_from.Text)
        combo_update(e_FromTo.e_from, sTmp)
    End Sub

#Region "Menus: History"

    ''' <summary>
    ''' Restoring sResource and sResource_Error after the modal dialog keeps later getString and
    ''' getErrorString calls on this form's resource names. The other dialog handlers below do the
    ''' same.
    ''' </summary>
    Private Sub MenuItem_History_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim f As New frmHistory
        f.ShowDialog(Me)
        f.Dispose()
        sResource = "frmMain"
        sResource_Error = "error"
    End Sub

#End Region
    Public Enum e_FromTo
        e_from
        e_to
    End Enum

#Region "ComboBox_from"
    Private Sub cbo_from_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_from.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Same steps as cbo_from_Validated, applied to the target folder.
    ''' </summary>
    Private Sub cbo_to_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_to.Validated
        If blnCancel = True Then Exit Sub
        Dim sTmp As String = CType(sender, ComboBox).Text
        If sTmp.Length = 0 Then Exit Sub
        If Not sTmp.EndsWith("\") Then
            sTmp = sTmp & "\"
            CType(sender, ComboBox).Text = sTmp
        End If
        combo_update(e_FromTo.e_to, cbo_to.Text)
    End Sub

    ''' <summary>
    ''' Rebuilds the chosen combo's list. Every existing DictionaryEntry whose value differs from
    ''' sText is copied with consecutive keys, then sText is added with the highest key, so it
    ''' appears once. Example: A, B, C with sText B give keys 0:A, 1:C, 2:B. The items must be
    ''' DictionaryEntry, as Init_Combos and this method bind them.
    ''' </summary>
    Sub combo_update(ByRef FromTo As e_FromTo, ByVal sText As String)
        Dim hs1 As ArrayList = New ArrayList
        Dim Combo2 As ComboBox
        Dim ht As Hashtable = New Hashtable
        If FromTo = e_FromTo.e_from Then Combo2 = cbo_from
        If FromTo = e_FromTo.e_to Then Combo2 = cbo_to
        Dim dicEntry As DictionaryEntry

        Dim ic As ComboBox.ObjectCollection = Combo2.Items
        Dim ie As IEnumerator = ic.GetEnumerator
        Dim i As Integer = 0
        ie.Reset()
        While ie.MoveNext
            dicEntry = ie.Current
            If sText <> dicEntry.Value Then
                ht.Add(i, dicEntry.Value)
                i = i + 1
            End If
        End While
        ht.Add(i, sText)
        hs1.AddRange(ht)
        Combo2.DataSource = hs1
        Combo2.ValueMember = "Key"
        Combo2.DisplayMember = "Value"

    End Sub

#End Region

#End Region

#End Region

#End Region

#End Region

#Region "Background Worker"
    ''' <summary>
    ''' Runs on a thread-pool thread and puts the chosen routine's result string in e.Result. When a
    ''' routine sets e.Cancel, that result cannot be read in RunWorkerCompleted.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        bln_cancel = False
        Dim worker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
        If myOP = e_Type.e_copy Then
            e.Result = Copy_Routine(worker, e)
        End If
        If myOP = e_Type.e_sync Then
            e.Result = Refresh_List(worker, e)
        End If
    End Sub

    ''' <summary>
    ''' In copy mode the label shows intI, the worker's current loop index at the moment this
    ''' handler runs, and the bar shows the percentage. In sync mode the value is a file count: a
    ''' negative value counts files parsed in the source, so -120 shows '120' with the 'from' text,
    ''' and a positive value counts target files.
    ''' </summary>
    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        If myOP = e_Type.e_copy Then
            If blnDel Then
                resultLabel.Text = intI & " " & getString("sFilesDeleted")
            Else
                resultLabel.Text = intI & " " & getString("sFilesCopied")

            End If
            ProgressBar1.Value = e.ProgressPercentage
        End If
        If myOP = e_Type.e_sync Then
            If e.ProgressPercentage < 0 Then
                resultLabel.Text = (-e.ProgressPercentage) & " " & getString("sfFilesParsedFrom")
            Else
                resultLabel.Text = e.ProgressPercentage.ToString & " " & getString("sfFilesParsedTo")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Three outcomes are handled. An exception shows its message. On a cancel, reading e.Result
    ''' throws, so the catch falls back to the plain cancel text. On success the result is shown,
    ''' Populate_List reloads the list, and only a refresh also runs ShowNumber, so a copy summary
    ''' is not overwritten.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        If (e.Error IsNot Nothing) Then
            MessageBox.Show(e.Error.Message)
        ElseIf e.Cancelled Then
            Try
                resultLabel.Text = getErrorString("026") & IIf(e.Result & "" = "", "0", e.Result) & " " & getErrorString("027")
            Catch ex As Exception
                resultLabel.Text = getErrorString("026")
            End Try
        Else
            resultLabel.Text = e.Result
            Populate_List()
            If myOP = e_Type.e_sync Then ShowNumber()
        End If
        ' After a copy the Copy button stays disabled until the next refresh produces a new list.
        ' After a refresh it is enabled.
        If myOP = e_Type.e_copy Then
            bln_copy_completed = True
            Button_Copy.Enabled = False
        End If
        If myOP = e_Type.e_sync Then
            bln_copy_completed = False
            Button_Copy.Enabled = True
        End If
        Button_Refresh.Enabled = True
        Button_Abort.Enabled = False
        ProgressBar1.Value = 0
        ProgressBar1.Visible = False
        Me.Cursor = Cursors.Default
        myTraceb.WriteLineTime(resultLabel.Text)
    End Sub

    ''' <summary>
    ''' CancelAsync only raises CancellationPending, which the routines test between files, so the
    ''' current file finishes first. bln_cancel also stops a Populate_List in progress. The wait
    ''' cursor is cleared in RunWorkerCompleted.
    ''' </summary>
    Private Sub Button_Abort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Abort.Click
        If Register.s_registered = "Please register!" Then
            MsgBox(getErrorString("001"), MsgBoxStyle.Information, getErrorString("002"))
        End If
        Me.Cursor = Cursors.WaitCursor
        BackgroundWorker1.CancelAsync()
        bln_cancel = True
        Button_Abort.Enabled = False
    End Sub
#End Region

#Region "Menu"
#Region "Language"

    ''' <summary>
    ''' The clicked item is forced to checked and the other two are cleared. The captions are
    ''' retranslated, the language is saved to the ini file, and the help file switches to the
    ''' matching .chm. The FR and ES handlers below repeat this with their own codes.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub mnuEN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEN.Click
        If Not mnuEN.Checked Then
            mnuEN.Checked = True
        End If
        If mnuEN.Checked Then
            mnuFR.Checked = False
            mnuES.Checked = False
            sLang = "EN"
            Translate()
            UpdateIniFile()
            HelpProvider1.HelpNamespace = App_Path() & "synchro_" & sLang & ".chm"
        End If
    End Sub

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub mnuFR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFR.Click
        If Not mnuFR.Checked Then
            mnuFR.Checked = True
        End If
        If mnuFR.Checked Then
            mnuEN.Checked = False
            mnuES.Checked = False
            sLang = "FR"
            Translate()
            UpdateIniFile()
            HelpProvider1.HelpNamespace = App_Path() & "synchro_" & sLang & ".chm"
        End If
    End Sub

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub mnuES_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuES.Click
        If Not mnuES.Checked Then
            mnuES.Checked = True
        End If
        If mnuES.Checked Then
            mnuFR.Checked = False
            mnuEN.Checked = False
            sLang = "ES"
            Translate()
            UpdateIniFile()
            HelpProvider1.HelpNamespace = App_Path() & "synchro_" & sLang & ".chm"
        End If
    End Sub

#End Region

#Region "Menu Help"
#Region "Menu Help: register"
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub mnuRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRegister.Click
        ' The ini file is rewritten after registration, because the dialog can change state held
        ' outside this form, such as the b_Local value read through Register.
        My.Forms.frmRegister.ShowDialog()
        UpdateIniFile()
        sResource = "frmMain"
        sResource_Error = "Error"
    End Sub

#End Region

#Region "Menu Help: content"
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    Private Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuContent.Click
        ' F1 is sent to the focused grid so that HelpProvider1 opens the help file set for the
        ' current language.
        DataGrid1.Focus()
        SendKeys.Send("{F1}")
    End Sub

#End Region

#End Region

#Region "Menu Help: Options"
#Region "Menu Help:extension"

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub mnuExt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExt.Click
        ' Init_Combos runs after the extension dialog closes, reloading ext.xml into cboExt and
        ' rereading the ini file.
        My.Forms.frmExt.ShowDialog()
        sResource = "frmMain"
        sResource_Error = "Error"
        Init_Combos()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub mnuDisplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAdvanced.Click
        Dim f As New frmDisplay
        f.ShowDialog(Me)
        f.Dispose()
        sResource = "frmMain"
        sResource_Error = "Error"
        UpdateIniFile()
    End Sub
#End Region

#Region "Menu Help:restore"


    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub mnuRestoreOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnurestoreOptions.Click
        ' b_Local is saved before the restore and written back afterwards, so restoring a backup
        ' never changes the local setting. WriteDelta then refreshes the offset labels from the
        ' reloaded values.
        If MsgBox(getString("sAreYouSureRestoreBackup"), MsgBoxStyle.YesNo, "Avertissement") = MsgBoxResult.Yes Then
            Dim local_Save As Boolean = b_Local
            RestoreOptions()
            ReadIniFile()
            WriteDelta()
            b_Local = local_Save
            UpdateIniFile()
        End If
    End Sub

    Private Sub mnuSaveOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveOptions.Click
        SaveOptions()
    End Sub

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub mnuRestoreDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRestoreDefault.Click
        If MsgBox(getString("sAreYouSureRestoreDefault"), MsgBoxStyle.YesNo, "Avertissement") = MsgBoxResult.Yes Then
            Dim local_Save As Boolean = b_Local
            RestoreDefaultOptions()
            ReadIniFile()
            WriteDelta()
            b_Local = local_Save
            UpdateIniFile()
        End If
    End Sub

#End Region

#End Region

#End Region

#Region "Datagrid maintenance"
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub mnuMaintenance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpdesk.Click
        Dim f As New frmHelpdesk
        f.ShowDialog(Me)
        f.Dispose()
        sResource = "frmMain"
        sResource_Error = "error"
    End Sub

#Region "delete"
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        DeleteRef()
    End Sub

    ''' <summary>
    ''' Removes the selected rows from the list only; no files are touched. Selected names are
    ''' collected by reading rows until indexing past the last row throws, which ends the loop.
    ''' Matching rows are then deleted from a fresh copy of SyncWrk.xml, the file is saved, and the
    ''' grid is rebuilt.
    ''' </summary>
    Private Sub DeleteRef()
        Dim i As Integer = 0
        Dim ds As DataSet
        Dim sTmp As String
        Dim al As New ArrayList

        resultLabel.Text = ""
        Try
            With DataGrid1
                Do While True
                    sTmp = .Item(i, 0).ToString
                    If .IsSelected(i) Then
                        al.Add(sTmp)
                    End If
                    i = i + 1
                Loop
            End With
        Catch e As Exception
        End Try

        ds = New DataSet()
        ds.ReadXml(sPathUserSetting & "temp\SyncWrk.xml")
        SortedView = ds.Tables("sync_file").DefaultView
        SortedView.Sort = ""
        SortedView.AllowEdit = True
        If SortedView.Count = 0 Then
            Exit Sub
        End If
        ' Walking backwards means deleting a row does not shift the rows still to be visited.
        For intI = SortedView.Count - 1 To 0 Step -1
            Dim sTmp2 As String
            sTmp2 = SortedView(intI)("filename_org")
            For Each s As String In al
                If s = sTmp2 Then
                    SortedView(intI).Delete()
                    Exit For
                End If
            Next
        Next
        Try
            ds.Tables("sync_file").AcceptChanges()
            ds.WriteXml(sPathUserSetting & "temp\SyncWrk.xml")
        Catch ex As Exception
            myTraceb.WriteLine(";;" & "Datagrid delete error;copy")
        End Try

        Populate_List()
        ShowNumber()

    End Sub
    Private Sub DataGrid1_PreviewKeyDown(ByVal sender As Object, _
                    ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) _
                Handles DataGrid1.PreviewKeyDown

        ' The Delete key removes the selected rows from the list, the same as the context-menu
        ' item.
        If e.KeyValue = Keys.Delete Then
            DeleteRef()

        End If

    End Sub

#End Region
#End Region

#Region "Menu Quit"
    Private Sub mnuQuitS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQuit.Click
        Me.Close()
    End Sub
#End Region

#Region "History"

    Private Sub mnuRecentFoldersS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRecentFolders.Click
        Dim f As New frmHistory
        f.ShowDialog(Me)
        f.Dispose()
        sResource = "frmMain"
        sResource_Error = "error"
    End Sub

#End Region

#Region "Menu About"
    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim f As New frmAbout
        f.ShowDialog(Me)
        f.Dispose()
        sResource = "frmMain"
        sResource_Error = "error"
    End Sub
#End Region

#Region "Datagrid Context Menu"
#Region "Displayed File(Left)"
    ''' <summary>
    ''' Uses the same row scan as DeleteRef and needs exactly one selected row. An empty source date
    ''' in column 1 means the file is absent from the source, so a message fills %1 with the name
    ''' and %2 with the folder. sPath is the text in front of the part returned by ExtractDir.
    ''' </summary>
    Private Sub OpenFileOrgToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenFileOrgToolStripMenuItem.Click
        Dim sTmp As String = String.Empty
        Dim i As Integer = 0
        Dim sPath As String = String.Empty
        Dim sFilename As String = String.Empty
        Dim sRel As String = String.Empty
        Dim sDateOrg As String
        Dim sDateDest As String
        Dim als As New ArrayList
        Dim sError As String = getErrorString("sFileNotFound")
        Try
            With DataGrid1
                Do While True
                    sTmp = .Item(i, 0).ToString
                    If .IsSelected(i) Then
                        als.Add(sTmp)
                        sDateOrg = .Item(i, 1).ToString
                        sDateDest = .Item(i, 3).ToString
                    End If
                    i = i + 1
                Loop
            End With
        Catch ex As Exception
        End Try
        If als.Count <> 1 Then MsgBox(getString("sSelectRow"), MsgBoxStyle.Information) : Return
        For Each sRel In als
            sTmp = cbo_from.Text & sRel
            sFilename = ExtractDir(sTmp)
            sPath = sTmp.Substring(0, sTmp.Length - sFilename.Length)
            If sDateOrg.Length = 0 Then
                Dim strmsg As String = Replace(sError, "%1", sFilename)
                strmsg = Replace(strmsg, "%2", sPath)
                MsgBox(strmsg, MsgBoxStyle.Information)
            Else
                GoToLink(sPath & sFilename)
            End If
        Next


    End Sub

    ''' <summary>
    ''' Opens the target folder of the selected row. An empty target date in column 3 means the file
    ''' is absent from the target, and a message is shown instead.
    ''' </summary>
    Private Sub GoToFolderDestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GoToFolderDestToolStripMenuItem.Click
        Dim sTmp As String = String.Empty
        Dim i As Integer = 0
        Dim sPath As String = String.Empty
        Dim sDateOrg As String
        Dim sDateDest As String
        Dim sRel As String = String.Empty
        Dim sFilename As String = String.Empty
        Dim als As New ArrayList
        Try
            With DataGrid1
                Do While True
                    sTmp = .Item(i, 0).ToString
                    If .IsSelected(i) Then
                        als.Add(sTmp)
                        sDateOrg = .Item(i, 1).ToString
                        sDateDest = .Item(i, 3).ToString
                    End If
                    i = i + 1
                Loop
            End With
        Catch ex As Exception
        End Try
        If als.Count <> 1 Then MsgBox(getString("sSelectRow"), MsgBoxStyle.Information) : Return
        For Each sRel In als
            sTmp = cbo_to.Text & sRel
            sFilename = ExtractDir(sTmp)
            sPath = sTmp.Substring(0, sTmp.Length - sFilename.Length)
            If sDateDest.Length = 0 Then MsgBox("Folder does not exist") Else GoToLink(sPath)
        Next
    End Sub
#End Region

#Region "Displayed File(Right)"
    ''' <summary>
    ''' Opens the selected row's file in the target folder. An empty target date in column 3
    ''' produces the not-found message with %1 and %2 filled.
    ''' </summary>
    Private Sub OpenFileDestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenFileDestToolStripMenuItem.Click
        Dim sTmp As String = String.Empty
        Dim i As Integer = 0
        Dim sPath As String = String.Empty
        Dim sFilename As String = String.Empty

        Dim sDateDest As String = String.Empty
        Dim als As New ArrayList
        Dim sError As String = getErrorString("sFileNotFound")
        Try
            With DataGrid1
                Do While True
                    sTmp = .Item(i, 0).ToString
                    If .IsSelected(i) Then
                        als.Add(sTmp)
                        sDateDest = .Item(i, 3).ToString
                    End If
                    i = i + 1
                Loop
            End With
        Catch ex As Exception
        End Try
        If als.Count <> 1 Then MsgBox(getString("sSelectRow"), MsgBoxStyle.Information) : Return
        For Each sRel As String In als
            sTmp = cbo_to.Text & sRel

            sFilename = ExtractDir(sTmp)
            sPath = sTmp.Substring(0, sTmp.Length - sFilename.Length)
            If sDateDest.Length = 0 Then
                Dim strmsg As String = Replace(sError, "%1", sFilename)
                strmsg = Replace(strmsg, "%2", sPath)
                MsgBox(strmsg, MsgBoxStyle.Information)
            Else
                GoToLink(sPath & sFilename)
            End If
        Next
    End Sub
#End Region

#Region "Compare"
    ''' <summary>
    ''' Needs one selected row with both dates present. It reads both files completely into byte
    ''' arrays, reports a length mismatch at once, and otherwise compares byte by byte until the
    ''' first difference. Memory use grows with file size, since both files are held in full.
    ''' </summary>
    Private Sub CompareFilesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompareFilesToolStripMenuItem.Click
        Dim sTmp As String = String.Empty
        Dim i As Integer = 0
        Dim sDateOrg As String
        Dim sDateDest As String
        Dim als As New ArrayList
        Try
            With DataGrid1
                Do While True
                    sTmp = .Item(i, 0).ToString
                    If .IsSelected(i) Then
                        als.Add(sTmp)
                        sDateOrg = .Item(i, 1).ToString
                        sDateDest = .Item(i, 3).ToString
                    End If
                    i = i + 1
                Loop
            End With
        Catch ex As Exception
        End Try
        If als.Count <> 1 Then MsgBox(getString("sSelectRow"), MsgBoxStyle.Information) : Return
        If sDateOrg.Length = 0 Or sDateDest.Length = 0 Then Return
        Dim sRel As String = String.Empty
        Dim sFrom As String
        Dim sTo As String

        For Each sRel In als
            ' These locals hide the shared sFrom and sTo. The single selected relative name is
            ' appended to each combo's folder.
            sFrom = cbo_from.Text & sRel
            sTo = cbo_to.Text & sRel
        Next
        'make sure file exists in both source and destination
        If CheckFileExists(sFrom) = False Then
            MsgBox(Replace(getErrorString("020"), "%1", sFrom), MsgBoxStyle.Information)
            Return
        End If
        If CheckFileExists(sTo) = False Then
            MsgBox(Replace(getErrorString("020"), "%1", sTo), MsgBoxStyle.Information)
            Return
        End If

        'compare file
        Dim bEqual As Boolean = True
        Dim BA, BB As Byte()

        Dim fs As System.IO.FileStream
        fs = CreateOpenFileRead(sFrom)
        ReadFileByByte(fs, BA)
        fs.Close()
        fs = CreateOpenFileRead(sTo)
        ReadFileByByte(fs, BB)
        fs.Close()

        If BA.Length = BB.Length Then
            Dim i2 As Int64 = 0
            For i2 = 0 To BA.Length - 1
                If BA(i2) <> BB(i2) Then
                    bEqual = False
                    Exit For
                End If
            Next
        Else
            bEqual = False
            MsgBox(getErrorString("sFileNotEqual"), MsgBoxStyle.Exclamation, getErrorString("002"))
            Return
        End If
        If bEqual Then
            MsgBox(getErrorString("sFileEqual"), MsgBoxStyle.Exclamation, getErrorString("002"))
        Else
            MsgBox(getErrorString("sFileDiffer"), MsgBoxStyle.Exclamation, getErrorString("002"))
        End If
    End Sub
#End Region

#Region "Go to Folder"
    ''' <summary>
    ''' Opens the source folder of the selected row. An empty source date in column 1 shows a
    ''' message instead.
    ''' </summary>
    Private Sub GotoFolderOrgToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GotoFolderOrgToolStripMenuItem.Click
        Dim sTmp As String = String.Empty
        Dim i As Integer = 0
        Dim sPath As String = String.Empty
        Dim sDateOrg As String = String.Empty
        Dim sDateDest As String = String.Empty
        Dim sFilename As String = String.Empty
        Dim als As New ArrayList
        Try
            With DataGrid1
                Do While True
                    sTmp = .Item(i, 0).ToString
                    If .IsSelected(i) Then
                        als.Add(sTmp)
                        sDateOrg = .Item(i, 1).ToString
                        sDateDest = .Item(i, 3).ToString
                    End If
                    i = i + 1
                Loop
            End With
        Catch ex As Exception
        End Try
        If als.Count <> 1 Then MsgBox(getString("sSelectRow"), MsgBoxStyle.Information) : Return
        For Each sRel As String In als
            sTmp = cbo_from.Text & sRel
            sFilename = ExtractDir(sTmp)
            sPath = sTmp.Substring(0, sTmp.Length - sFilename.Length)
            If sDateOrg.Length = 0 Then MsgBox("Folder does not exist") Else GoToLink(sPath)
        Next
    End Sub
#End Region

    Private Sub resultLabel_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles resultLabel.TextChanged

    End Sub
#End Region

    ''' <summary>
    ''' Opens file_exp.FileExplorer for the selected row with its source and target paths. A side
    ''' without a date is passed as an empty string. The target path replaces the source folder
    ''' prefix with the target folder. Example: 'C:\A\' and 'sub\x.txt' with target 'D:\B\' give
    ''' 'C:\A\sub\x.txt' and 'D:\B\sub\x.txt'.
    ''' </summary>
    Private Sub CopyMoveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyMoveToolStripMenuItem.Click

        Dim sTmp As String = String.Empty
        Dim i As Integer = 0
        Dim sPath As String = String.Empty
        Dim sFilename As String = String.Empty
        Dim sDateOrg As String = String.Empty
        Dim sDateDest As String = String.Empty
        Dim als As New ArrayList
        Try
            With DataGrid1
                Do While True
                    sTmp = .Item(i, 0).ToString
                    If .IsSelected(i) Then
                        als.Add(sTmp)
                        sDateOrg = .Item(i, 1).ToString
                        sDateDest = .Item(i, 3).ToString
                    End If
                    i = i + 1
                Loop
            End With
        Catch ex As Exception
        End Try
        If als.Count <> 1 Then MsgBox(getString("sSelectRow"), MsgBoxStyle.Information) : Return
        For Each sTmp In als
            sTmp = cbo_from.Text & sTmp
            sFilename = ExtractDir(sTmp)
            sPath = sTmp.Substring(0, sTmp.Length - sFilename.Length)

            If sDateOrg.Length > 0 Then file_exp.FileExplorer.sFilenameS = sPath & sFilename Else file_exp.FileExplorer.sFilenameS = ""
            If sDateDest.Length > 0 Then file_exp.FileExplorer.sFilenameT = cbo_to.Text & sTmp.Substring(cbo_from.Text.Length) Else file_exp.FileExplorer.sFilenameT = ""
            file_exp.FileExplorer.bHidden = bln_Hidden
            file_exp.FileExplorer.bSystem = bln_System
            file_exp.FileExplorer.sLang = sLang

            file_exp.FileExplorer.OpenForm(True, True, False)

        Next


    End Sub
End Class
