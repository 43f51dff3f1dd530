Imports System.IO
Imports System.Windows.Forms
Imports System.Text

Module bas_public

    Enum e_Thread
        e_list
        e_copy
    End Enum

    ' STATUS DEFINITIONS -1/-1/----
    Public strArrayStatus() As String = {"New =>", "Target modified", "Content !", _
                                         "Updated =>", "Overwrite =>", "Do not copy!", _
                                         "[New]", "Delete", "Do not delete!", "Check Content!"}
    ''' <summary>
    ''' Each value is the index of its label in strArrayStatus. Example: e_undef is 0, "New =&gt;",
    ''' and e_length_KO is 9, "Check Content!". Both lists must keep the same order and count.
    ''' </summary>
    Enum e_compar
        e_undef
        e_lower
        e_equal
        e_greater
        e_overwrite
        e_donotcopy
        e_new_donotcopy
        e_delete_target
        e_do_not_delete_target
        e_length_KO
    End Enum

    Public sWildcard As String
    Public intPrecision As Long
    Public sFrom As String
    Public sTo As String
    Public blnGetFileTo As Boolean = False

    ''' <summary>
    ''' Index 0 labels a copy and 1 a deletion. updResult replaces them by index.
    ''' </summary>
    Public strArrayResult() As String = {"Copied =>", "Deleted !"}


    ' Path of the user settings
    Private sPathUserSetting As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Synchrocopy\"

    ' Delta Time Between filetime
    Public sDeltaTime As String = String.Empty
    ''' <summary>
    ''' Added to the difference in seconds in GetFileTo, so its unit is seconds.
    ''' </summary>
    Public iDeltaTime As Int32 = 0
    Public sSecond As String

    ''' <summary>
    ''' Shared by the source pass (Sync.xml) and the delete list (delete.xml). Only one of them is
    ''' open at a time.
    ''' </summary>
    Private objxmlTW As System.Xml.XmlTextWriter
    ''' <summary>
    ''' Node id counter. GetFileTo increments it too, and the byte comparison loops also use it as
    ''' their index.
    ''' </summary>
    Private intCpt As Long
    Private oDoc As Xml.XmlDocument
    Private strXpath As String
    Private objXList As Xml.XmlNodeList
    Private objNewNode As Xml.XmlNodeList
    ''' <summary>
    ''' Files seen in the current pass.
    ''' </summary>
    Private intCptFiles As Long

    Public Sub updStatus(ByVal sLang As String)
        Dim myDataSet As New Data.DataSet
        ' Relative path, so the rules file is read from the current directory.
        myDataSet.ReadXml("rules_" & sLang.ToLower & ".xml")   ' use the xml file updtaed
        Dim myDataTable As Data.DataTable = myDataSet.Tables("sync_rules")

        For Each myDataRow As Data.DataRow In myDataTable.Rows
            ' Column 0 is the index into strArrayStatus and column 2 the label. An index outside 0
            ' to 9 throws. The XPath in CheckTarGetDir matches on label text, so calling this
            ' between the source and target passes breaks that match.
            synchrocopy.bas_public.strArrayStatus(CInt(myDataRow.Item(0))) = CStr(myDataRow.Item(2))
        Next
    End Sub

    ''' <summary>
    ''' Put in the array of Result string
    ''' </summary>
    ''' <param name="intI">identifiant of the string</param>
    ''' <param name="sTmp">string result</param>
    Public Sub updResult(ByVal intI As Integer, ByVal sTmp As String)
        ' intI must be 0 or 1.
        strArrayResult(intI) = sTmp
    End Sub

#Region "platform glabal routine"

    ''' <summary>
    ''' Save the options files
    ''' Create backup folder
    ''' </summary>
    Public Sub SaveOptions()
        Dim intI As Integer
        Dim strXml As String
        Dim sDirUserSetting As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Synchrocopy\"
        Dim di As New System.IO.DirectoryInfo(sDirUserSetting)
        If Not (di.Exists) Then
            di.Create()
        End If
        ' check exist dir
        di = New System.IO.DirectoryInfo(sDirUserSetting)
        ' list files of the current folder
        Dim fiArr As System.IO.FileInfo()
        Try
            fiArr = di.GetFiles("*.xml")
        Catch
        End Try

        ' create backup folder
        di = New System.IO.DirectoryInfo(sDirUserSetting)
        ' list xml files of the current folder
        fiArr = di.GetFiles("*.xml")
        Try
            Dim diBackup As New System.IO.DirectoryInfo(sDirUserSetting & "backup")
            If Not (diBackup.Exists) Then
                diBackup.Create()
            End If
            For intI = 0 To fiArr.Length - 1
                strXml = fiArr(intI).Name
                ' copy all files to backup folder
                Select Case strXml
                    ' Only these three option files are backed up. Other xml files in the folder
                    ' are ignored.
                    Case "synchrocopy_ini.xml", "location.xml", "ext.xml"  ' only this types of files
                        ' Overwrites any earlier backup of the same name.
                        fiArr(intI).CopyTo(sDirUserSetting & "\backup\" & fiArr(intI).Name, True)
                    Case Else
                        ' nothing
                End Select
            Next
            MsgBox(ERM.getString("sSaveOptionsMsg") & " " & sDirUserSetting & "\backup\", MsgBoxStyle.Information, ERM.getString("sSaveOptions"))
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.GetType.ToString, MsgBoxStyle.Exclamation, ERM.getErrorString("002"))
        End Try
    End Sub

    Public Function FormatHour(ByVal iH As Int32) As String
        ' Pads only values below 10. Example: 7 gives "07" and 12 gives "12".
        If iH < 10 Then
            FormatHour = "0" & iH.ToString()
        Else
            FormatHour = iH.ToString()
        End If
    End Function

    Public Function H(ByVal sA As String, ByVal sB As String) As String
        Dim i, v, a As Integer
        Dim C, t As Decimal
        t = 0
        Dim tt(6) As Integer
        Dim s As String
        ' An empty sB returns an empty string, so a is at least 1 below and the Mod cannot divide
        ' by zero.
        If sB = "" Then
            H = ""
            Exit Function
        End If
        s = sB & sA
        a = s.Length
        ' The six offsets are derived from character codes of s itself, so the result depends on
        ' every character and on their order.
        tt(0) = Asc(s.Substring(0, 1))
        For i = 1 To 6
            v = tt(i - 1) Mod a
            tt(i) = Asc(s.Substring(v, 1))
        Next
        ' Each position adds its index times six character codes. Decimal holds these sums without
        ' floating-point loss.
        For i = 1 To a
            C = i
            For v = 1 To 6
                Dim index As Integer = (i + tt(v)) Mod a
                Dim x As Integer = Asc(s.Substring(index, 1))
                C = C * x
            Next
            t += C
        Next
        H = t.ToString()
    End Function

    ''' <summary>
    ''' Restore default options
    ''' Get the default options in the compiled folder
    ''' </summary>
    Public Sub RestoreDefaultOptions()
        Dim intJ As Integer
        Dim intI As Integer
        Dim sPath As String

        sPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Synchrocopy\"

        Dim dip As New System.IO.DirectoryInfo(sPath)
        ' check exist dir
        If Not (dip.Exists) Then   ' dir exists 
            ' A new settings folder is left empty and nothing is restored into it on this call.
            dip.Create()  ' create the directory
            Exit Sub
        End If
        ' list files of the current folder
        Dim fiArr As System.IO.FileInfo()
        ' The defaults are taken from the executable's folder.
        Dim di As New System.IO.DirectoryInfo(synchrocopy.App_Path)
        Try
            fiArr = di.GetFiles("*.xml")
        Catch
        End Try

        intJ = fiArr.Length
        If intJ = 0 Then
            Exit Sub
        End If
        ' check exist file
        Try
            For intI = 0 To fiArr.Length - 1
                Select Case fiArr(intI).Name
                    ' Overwrites the user's current option files.
                    Case "synchrocopy_ini.xml", "location.xml", "ext.xml"
                        fiArr(intI).CopyTo(sPath & fiArr(intI).Name, True)
                    Case Else
                        ' nothing
                End Select
            Next
            MsgBox(ERM.getString("sRestoreOptionsMsg") & " " & di.FullName, MsgBoxStyle.Information, ERM.getString("sRestoreOptions"))
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.GetType.ToString, MsgBoxStyle.Exclamation, ERM.getErrorString("002"))
        End Try
    End Sub

    ''' <summary>
    ''' Restore the options files
    ''' Take into account the backup folder
    ''' </summary>
    Public Sub RestoreOptions()
        Dim intJ As Integer
        Dim intI As Integer
        Dim sPath As String

        sPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Synchrocopy\"
        ' check exist dir
        Dim di As New System.IO.DirectoryInfo(sPath & "backup")
        ' With no backup folder there is nothing to restore and no message is shown.
        If Not (di.Exists) Then   ' dir exists 
            Exit Sub
        End If
        ' list files of the current folder
        Dim fiArr As System.IO.FileInfo()
        Try
            fiArr = di.GetFiles("*.xml")
        Catch
        End Try

        intJ = fiArr.Length
        If intJ = 0 Then
            Exit Sub
        End If
        ' check exist file
        Try
            For intI = 0 To fiArr.Length - 1
                Select Case fiArr(intI).Name
                    ' Backup copies overwrite the current option files.
                    Case "synchrocopy_ini.xml", "location.xml", "ext.xml"
                        fiArr(intI).CopyTo(sPath & fiArr(intI).Name, True)
                    Case Else
                        ' nothing
                End Select
            Next
            MsgBox(ERM.getString("sRestoreOptionsMsg") & " " & sPath & "\backup\", MsgBoxStyle.Information, ERM.getString("sRestoreOptions"))
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.GetType.ToString, MsgBoxStyle.Exclamation, ERM.getErrorString("002"))
        End Try
    End Sub

    ''' <summary>
    ''' Split string
    ''' </summary>
    ''' <param name="sdelim">limitator</param>
    ''' <param name="sEntry">string</param>
    ''' <returns>string array</returns>
    Public Function SplitString(ByVal sdelim As String, ByVal sEntry As String) As String()
        Dim sarrRet() As String
        Dim bytDelimOffset As Byte
        Dim intEndSub, intStartSub As Integer
        Dim arrRet As System.Collections.ArrayList

        ' Empty input returns Nothing, not an empty array.
        If sEntry.Length = 0 Then
            Exit Function
        End If
        arrRet = New System.Collections.ArrayList
        bytDelimOffset = sdelim.Length
        ' -1 means no delimiter found yet. Examples with ",": "a,b" gives {"a","b"}, "a,,b" gives
        ' {"a","","b"}, "a," gives {"a",""} and ",b" gives {"","b"}.
        intStartSub = -1
        Do

            ' test for case of entry ending with delim string, ie. sub1,sub2,
            ' adds an empty string to end of array as final item
            If intStartSub + bytDelimOffset = sEntry.Length Then
                arrRet.Add(String.Empty)
                Exit Do
            End If
            ' get end of substr
            intEndSub = sEntry.IndexOf(sdelim, intStartSub + 1)
            ' test for last substring
            If intEndSub < 0 Then
                arrRet.Add(sEntry.Substring(intStartSub + bytDelimOffset))
                Exit Do
            End If
            ' test for first substring
            If intStartSub < 0 And intEndSub >= 0 Then
                arrRet.Add(sEntry.Substring(0, intEndSub))
                ' test for adjacent delims ie. ,sub2
            Else
                If intEndSub - intStartSub - bytDelimOffset = 0 Then
                    arrRet.Add(String.Empty)
                Else
                    ' add substring to arraylist
                    arrRet.Add(sEntry.Substring(intStartSub + bytDelimOffset, intEndSub - intStartSub - bytDelimOffset))
                End If
            End If
            ' reset loop variables
            intStartSub = intEndSub
        Loop
        ' copy array
        sarrRet = arrRet.ToArray(GetType(System.String))

        Return sarrRet

    End Function

    ''' <summary>
    ''' get a,path for the platform
    ''' </summary>
    ''' <returns>the path to applicatinos datas</returns>
    Public Function App_Path() As String
        Dim strNormalPath As String = System.IO.Path.GetFullPath(System.Reflection.Assembly.GetExecutingAssembly().Location)
        Dim index As Integer = strNormalPath.LastIndexOf(System.IO.Path.DirectorySeparatorChar)
        ' Keeps the trailing separator, so file names can be appended directly.
        strNormalPath = strNormalPath.Substring(0, index + 1)
        Return strNormalPath
    End Function

    ''' <summary>
    ''' test if the folder exists
    ''' </summary>
    ''' <param name="strBase">Fullpath to the folder</param>
    ''' <returns>return if exists or not</returns>
    Function CheckFolderExists(ByVal strBase As String) As Boolean
        ' An empty string gives False without touching the file system.
        Dim result As Boolean = False
        ' first check the base exists
        If strBase.Length <> 0 Then
            Dim di As New System.IO.DirectoryInfo(strBase)
            If di.Exists Then
                result = True
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' test if the file exists
    ''' </summary>
    ''' <param name="strBase">Fullpath to the folder</param>
    ''' <returns>return if exists or not</returns>
    Function CheckFileExists(ByVal strBase As String) As Boolean
        ' An empty string gives False without touching the file system.
        Dim result As Boolean = False
        ' first check the base exists
        If strBase.Length <> 0 Then
            Dim fi As New System.IO.FileInfo(strBase)
            If fi.Exists Then
                result = True
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' check path
    ''' </summary>
    ''' <param name="strBase">fullpath base</param>
    ''' <param name="strPath">tail of the file</param>
    Public Sub CheckFolder(ByVal strBase As String, ByVal strPath As String)
        Dim di As System.IO.DirectoryInfo
        Dim fi As FileInfo
        ' first check the base exists
        Dim strFile As String = Replace(strBase & strPath, "/", "\")
        ' Nothing to do when the file is already there.
        fi = New FileInfo(strFile)
        If fi.Exists Then
            Exit Sub
        End If
        ' Only the folder part is built; the file itself is never created.
        Dim pos As Int16 = strFile.LastIndexOf("\"c)
        strBase = strFile.Substring(0, pos)
        di = New System.IO.DirectoryInfo(strBase)
        If Not (di.Exists) Then   ' dir exists
            ' root|base|path
            ' List of the folders
            Dim arrPath() As String = strBase.Split("\".ToCharArray)
            ' Index 0 is the drive, so creation starts at index 1. Example: "C:\Data\a\b" creates
            ' C:\Data\, then C:\Data\a\, then C:\Data\a\b\ as needed.
            di = New System.IO.DirectoryInfo(arrPath(0) & "\")
            ' No more subfolder
            If arrPath.Length = 1 Then
                ' A bare root has no folder to create.
                Exit Sub
            End If
            Try
                Dim idx3 As Int16 = 1
                While idx3 <= arrPath.Length - 1
                    Dim idx As Int16
                    Dim strNewDir As String = String.Empty
                    For idx = 0 To idx3
                        strNewDir &= arrPath(idx) & "\"
                    Next
                    di = New System.IO.DirectoryInfo(strNewDir)
                    If Not (di.Exists) Then   ' dir not exists
                        di.Create()
                    End If
                    idx3 += 1
                End While
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' extracts path and return last part of it
    ''' ex: Dir1\Dir2\mydir ==> return mydir
    ''' </summary>
    ''' <param name="strPath">input path</param>
    ''' <returns>return last part of the path or filename</returns>
    Public Function ExtractDir(ByVal strPath As String) As String
        Dim intI As Int16
        ' With no backslash, -1 + 1 gives the whole string.
        intI = strPath.LastIndexOf("\")
        ' A trailing backslash is dropped first, so "Dir1\Dir2\" returns "Dir2".
        If intI = strPath.Length - 1 Then
            strPath = strPath.Remove(intI, 1)
            intI = strPath.LastIndexOf("\")
        End If
        ExtractDir = strPath.Substring(intI + 1)
    End Function

    ''' <summary>
    ''' Fill in the XML file  with datas from Source folder
    ''' Must view the information in the xml files
    ''' </summary>
    ''' <param name="strSourceDir">Source Folder</param>
    ''' <param name="blnSubdir">Include subfolders in the parsing</param>
    ''' <param name="attrTemplate">Attributes file filters</param>
    ''' <param name="sWildcard">files filters</param>
    ''' <param name="worker">Backgroundworker object</param>
    ''' <param name="e">doworkeventargs object</param>
    ''' <param name="myTrace">Debug Trace Object</param>
    ''' <param name="b_debug">debugging</param>
    ''' <returns>True if files exists</returns>
    Public Function LoadDirToXML(ByVal strSourceDir As String, ByVal blnSubdir As Boolean, ByVal attrTemplate As Int16, ByVal sWildcard As String, ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs, ByVal myTrace As CTrace, ByVal b_debug As Boolean) As Boolean
        Try
            ' Writes under the settings folder's temp subfolder. That folder must already exist;
            ' the writer does not create it.
            objxmlTW = New System.Xml.XmlTextWriter(sPathUserSetting & "temp\Sync.xml", System.Text.Encoding.UTF8)
            objxmlTW.Formatting = System.Xml.Formatting.Indented
            objxmlTW.Indentation = 4
            objxmlTW.WriteStartDocument()
            objxmlTW.WriteProcessingInstruction("xml-stylesheet", "type=" & Chr(34) & "text/xsl" & Chr(34) & " href=" & Chr(34) & "synchro.xsl" & Chr(34))
            objxmlTW.WriteStartElement("sync_schema")
            intCpt = 0
            intCptFiles = 0
            If b_debug Then
                myTrace.WriteLineTime("<Parse the Source Folder>")
            End If
            ' If GetFileFrom stops early on cancel, the closing calls below still produce a
            ' well-formed partial list.
            GetFileFrom(strSourceDir, strSourceDir, blnSubdir, attrTemplate, sWildcard, worker, e, myTrace, b_debug)

            ' ecriture du fichier xml
            objxmlTW.WriteFullEndElement()
            objxmlTW.WriteEndDocument()
            objxmlTW.Flush()
            objxmlTW.Close()
        Catch ex As System.Threading.ThreadAbortException
            ' called when thread1 is abort: normal stop
            LoadDirToXML = False
            ' The runtime raises ThreadAbortException again when this block ends. Close here
            ' releases Sync.xml.
            objxmlTW.Close()
            Exit Function
        Catch ex As Exception
            myTrace.WriteException(ex, b_debug)
            MsgBox(ex.Message & vbCrLf & ex.Source, MsgBoxStyle.Critical, "LoadDirToXML")
            LoadDirToXML = False
            Exit Function
        End Try
        If b_debug Then
            myTrace.WriteLineTime("</Parse the Source Folder>")
        End If

        ' True only when at least one file matched the wildcard.
        If intCptFiles > 0 Then
            LoadDirToXML = True
        Else
            LoadDirToXML = False
        End If
    End Function

    ''' <summary>
    ''' Get files and build the XML Files
    ''' </summary>
    ''' <param name="strDirname">current DIRNAME for recursion</param>
    ''' <param name="strSourceDir">main source Dirname</param>
    ''' <param name="blnSubdir">flag for subdir</param>
    ''' <param name="attrTemplate">filter for files</param>
    ''' <param name="worker">backgroundworker object</param>
    ''' <param name="e">doworkeventargs object</param>
    ''' <param name="myTrace">debug trace object</param>
    ''' <param name="b_debug">debugging</param>
    Public Sub GetFileFrom(ByVal strDirname As String, ByVal strSourceDir As String, ByVal blnSubdir As Boolean, ByVal attrTemplate As Int16, ByVal sWildcard As String, ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs, ByVal myTrace As CTrace, ByVal b_debug As Boolean)
        Dim lngDate As Long
        Dim dtmModif As DateTime
        Dim strModif As String
        Dim strPeriod As String
        Dim intH As Integer
        Dim attributes As Integer
        Dim strFilename As String = ""

        Dim boolResult As Boolean


        If worker.CancellationPending Then
            e.Cancel = True
            e.Result = "canceled"
            If b_debug Then
                myTrace.WriteLine(";canceled in GetFileFrom DIR: " & strDirname)
            End If
            Exit Sub
        End If
        Try
            ' get files for the current folder

            Dim di As New System.IO.DirectoryInfo(strDirname)

            ' Subfolders are written before the files of the current folder, so the deepest
            ' entries come first. An unreadable subfolder is skipped without a message.
            If blnSubdir Then
                ' Recursive Dirs
                ' Include subfolders or not
                Dim diArr As System.IO.DirectoryInfo()
                Try
                    diArr = di.GetDirectories("*.*")
                    Dim dri As System.IO.DirectoryInfo
                    For Each dri In diArr
                        GetFileFrom(dri.FullName, strSourceDir, True, attrTemplate, sWildcard, worker, e, myTrace, b_debug)
                    Next
                Catch
                    ' forget subfolders
                End Try
            End If

            ' list the Files
            Dim fi As System.IO.FileInfo
            For Each fi In di.GetFiles(sWildcard)
                ' Counted before the hidden/system filter, so files skipped below still make
                ' LoadDirToXML return True.
                intCptFiles += 1

                If worker.CancellationPending Then
                    e.Cancel = True
                    e.Result = "canceled"
                    If b_debug Then
                        myTrace.WriteLine(";canceled in GetFileFrom FILE: " & fi.FullName)
                    End If
                    Exit Sub
                End If
                ' Negative for the source pass, while GetFileTo reports the positive count for the
                ' target pass.
                worker.ReportProgress(-intCptFiles)

                ' get filemaybe also show hidden files
                attributes = CInt(fi.Attributes)
                boolResult = True
                ' hidden option : no hidden files
                If (attrTemplate And FileAttribute.Hidden) <> FileAttribute.Hidden Then
                    If (attributes And FileAttribute.Hidden) = FileAttribute.Hidden Then
                        boolResult = False
                    End If
                End If
                ' system option : none system files
                If (attrTemplate And FileAttribute.System) <> FileAttribute.System Then
                    If (attributes And FileAttribute.System) = FileAttribute.System Then
                        boolResult = False
                    End If
                End If
                If boolResult Then

                    Dim strSize As String = fi.Length.ToString()
                    dtmModif = fi.LastWriteTime
                    lngDate = dtmModif.Ticks
                    strModif = dtmModif.ToString
                    intH = DateDiff_H(fi.LastWriteTimeUtc, dtmModif)
                    ' "+" is added only for positive hours. Negatives carry their own "-" and zero
                    ' shows "0".
                    strPeriod = IIf(intH > 0, "+", "") & intH.ToString

                    objxmlTW.WriteStartElement("sync_file")
                    ' strArrayStatus(0), the e_undef label, marks "not yet found in the target".
                    objxmlTW.WriteAttributeString("status", strArrayStatus(0))
                    intCpt += 1
                    objxmlTW.WriteAttributeString("id", intCpt.ToString)

                    strFilename = fi.FullName
                    ' Relative to the source root. Example: root "C:\Src\" and "C:\Src\a\b.txt"
                    ' give "a\b.txt". It is joined to either root again when opening files.
                    strFilename = strFilename.Substring(strSourceDir.Length)
                    objxmlTW.WriteAttributeString("filename", Replace(strFilename.ToLower, "'", sQuote))
                    objxmlTW.WriteAttributeString("filename_org", strFilename)
                    objxmlTW.WriteElementString("from_size", strSize)
                    objxmlTW.WriteElementString("to_size", "")
                    objxmlTW.WriteElementString("from_date", lngDate)
                    objxmlTW.WriteElementString("from_date_s", strModif & "  UTC" & strPeriod)
                    objxmlTW.WriteElementString("from_utc_s", strPeriod)
                    objxmlTW.WriteElementString("delta_i", iDeltaTime)
                    objxmlTW.WriteElementString("delta_s", sDeltaTime)
                    objxmlTW.WriteElementString("to_date", "")
                    objxmlTW.WriteElementString("to_date_s", "")

                    objxmlTW.WriteFullEndElement()

                End If

            Next

        Catch ex As Threading.ThreadAbortException
            ' normal stop
        Catch ex As IO.IOException
            myTrace.WriteException(ex, b_debug)
            myTrace.WriteLine(";strDirname : " & strDirname)
            myTrace.WriteLine(";strFilename: " & strFilename)
            MsgBox(ex.Message & vbCrLf & ex.Source & ex.GetType.ToString, MsgBoxStyle.Critical, "GetFileFrom")

        Catch ex As UnauthorizedAccessException
            myTrace.WriteException(ex, b_debug)

            Exit Sub
        Catch ex As Exception
            myTrace.WriteException(ex, b_debug)
            MsgBox(ex.Message & vbCrLf & ex.Source & ex.GetType.ToString, MsgBoxStyle.Critical, "GetFileFrom")
            Exit Sub
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Methods to find files in the target folder
    ''' depending of some options:
    ''' New files to add in the Copy Dir List
    ''' New files To delete in the Copy Dir List
    '''
    ''' return result as an Array
    ''' </summary>
    ''' <param name="blnNew">New files must be added</param>
    ''' <param name="blnDelete">Missing files on the source side must be also deleted</param>
    ''' <param name="strSourceDir">Source Dir</param>
    ''' <param name="strTargetDir">Target Dir</param>
    ''' <param name="blnSubdir">Include Subdir</param>
    ''' <param name="sWildcard">File filters</param>
    ''' <param name="worker">backgroundworker object</param>
    ''' <param name="e">doworkeventargs object</param>
    ''' <param name="myTrace">debug trace object</param>
    ''' <param name="b_debug">debugging</param>
    ''' <returns></returns>
    Public Function CheckTarGetDir(ByVal blnNew As Boolean, ByVal blnUpd As Boolean, _
                                   ByVal p_bln_UpdContent As Boolean, ByVal p_bln_IdenticalContent As Boolean, _
                                   ByVal strSourceDir As String, _
                                   ByVal strTargetDir As String, _
                                   ByVal blnDelete As Boolean, _
                                   ByVal blnSubdir As Boolean, _
                                   ByVal blnUpdates As Boolean, _
                                   ByVal lngPrecision As Long, _
                                   ByVal sWildCard As String, _
                                   ByVal worker As System.ComponentModel.BackgroundWorker, _
                                   ByVal e As System.ComponentModel.DoWorkEventArgs, _
                                   ByVal myTrace As CTrace, _
                                   ByVal b_debug As Boolean, _
                                   ByVal attrTemplate As Int16) As Boolean
        Dim nod As Xml.XmlNodeList
        Dim myNS As Xml.XmlNamespaceManager
        Dim strDate As String
        Dim dtmCurrentDate As DateTime


        ' Exit Function before any assignment returns False, the Boolean default.
        If worker.CancellationPending Then
            e.Cancel = True
            e.Result = "canceled"
            If b_debug Then
                myTrace.WriteLine(";canceled in CheckTarGetDir 001 :" & strSourceDir & " <-> " & strTargetDir)
            End If
            Exit Function
        End If
        Try
            ' Load Sync file with all source information
            Dim strXmlFileName As String = sPathUserSetting & "temp\Sync.xml"
            oDoc = New Xml.XmlDocument()
            oDoc.Load(strXmlFileName)

            myNS = New Xml.XmlNamespaceManager(oDoc.NameTable)
            'Declare the version of the namespace to be used.
            myNS.AddNamespace("bk", "http://www.sync.example/sync_Schema.xsd")

            ' what is the status 
            intCptFiles = 0

            ' delete file management
            If blnDelete Then
                objxmlTW = New System.Xml.XmlTextWriter(sPathUserSetting & "temp\delete.xml", System.Text.Encoding.UTF8)
                objxmlTW.Formatting = System.Xml.Formatting.Indented
                objxmlTW.Indentation = 4
                ' No XML declaration is written, so the root element is the only top-level node.
                ' The For Each As XmlElement below relies on that.
                objxmlTW.WriteStartElement("sync_schema")
            End If

            ' Only the first, top-level GetFileTo call sees True and writes the opening trace
            ' line. Recursive calls see False.
            blnGetFileTo = True
            GetFileTo(blnNew, blnUpd, p_bln_UpdContent, p_bln_IdenticalContent, strTargetDir, strSourceDir, strTargetDir, blnDelete, blnSubdir, blnUpdates, lngPrecision, sWildCard, worker, e, myTrace, b_debug, attrTemplate)

            If blnDelete Then
                objxmlTW.WriteFullEndElement()
                objxmlTW.Close()
            End If

            ' get the unknow file list for the New status in order to change values
            ' Set the XPath expression to match only XmlElement
            ' nodes that have an  element
            strXpath = "//sync_file[@status='" & strArrayStatus(e_compar.e_undef) & "']"
            ' get the Nodes
            objXList = oDoc.SelectNodes(strXpath)

            ' list of Nodes that must be deleted for new files
            ' message to the status line for tracking purposes
            If objXList.Count > 0 Then
                Dim lngi As Long
                Dim nodAtts As Xml.XmlAttributeCollection
                For lngi = 0 To objXList.Count - 1
                    If worker.CancellationPending Then
                        e.Cancel = True
                        e.Result = "canceled"
                        Exit Function
                    End If
                    ' Without the "new" option, source-only files are taken out of the list
                    ' entirely.
                    If Not blnNew Then
                        ' ' delete the unknow file only when you're not searching for new files
                        objXList.Item(lngi).ParentNode.RemoveChild(objXList.Item(lngi))

                    Else
                        ' status attribute
                        nodAtts = objXList(lngi).Attributes
                        If blnUpdates Then
                            nodAtts.Item(0).InnerXml = strArrayStatus(e_compar.e_new_donotcopy)
                        Else
                            nodAtts.Item(0).InnerXml = strArrayStatus(e_compar.e_undef)
                        End If
                        ' date
                        nod = objXList(lngi).SelectNodes("from_date")
                        If nod.Count > 0 Then
                            strDate = nod(0).InnerXml
                            ' from_date still holds the ticks written by GetFileFrom. Ticks
                            ' without kind bits read back as an unspecified-kind date, which is
                            ' stored as display text.
                            dtmCurrentDate = Date.FromBinary((strDate))
                            nod(0).InnerXml = dtmCurrentDate.ToString
                        End If

                    End If
                Next lngi
            End If

        Catch ex As Exception
            myTrace.WriteException(ex, b_debug)
            MsgBox(ex.Message & vbCrLf & ex.Source, MsgBoxStyle.Critical, "Check Target Dir")
            CheckTarGetDir = False
            Exit Function
        End Try
        ' oDoc carries the removals and statuses made in memory. Sync.xml is left unchanged and
        ' the result goes to SyncWrk.xml.
        oDoc.Save(sPathUserSetting & "temp\SyncWrk.xml")
        ' Concat both Documents
        If blnDelete Then
            ' save in current document all existing files

            oDoc = New Xml.XmlDocument()
            oDoc.Load(sPathUserSetting & "temp\SyncWrk.xml")
            ' load with delete files only
            Dim oDoc2 As New Xml.XmlDocument()
            oDoc2.Load(sPathUserSetting & "temp\delete.xml")
            Dim delXML As Xml.XmlElement
            Dim nodNew As Xml.XmlNode
            ' Enumerating the document yields its root sync_schema. An empty root means no delete
            ' entries. Otherwise the whole root, children included, is appended under the working
            ' root.
            For Each delXML In oDoc2
                If delXML.InnerXml = "" Then
                    Continue For
                End If
                nodNew = oDoc.ImportNode(delXML, True)
                oDoc.DocumentElement.AppendChild(nodNew)
            Next
            oDoc.Save(sPathUserSetting & "temp\SyncWrk.xml")

        End If
        Return True

    End Function

    ''' <summary>
    ''' Read file by Byte
    ''' </summary>
    ''' <param name="myStream">file stream to read</param>
    ''' <param name="bData">array of bytesd</param>
    ''' <remarks>http://msdn.microsoft.com/en-us/library/db9bc4d3.aspx
    ''' </remarks>
    Public Sub ReadFileByByte(ByRef myStream As FileStream, ByRef bData() As Byte)
        Dim strFileName As String
        Dim lngLen As Long
        Dim intI As Integer

        ' Test the stream to determine if reading is supported.
        If Not (myStream.CanRead) Then
            ' Read is not supported. Reopen the file as Read-only.
            strFileName = myStream.Name
            myStream.Close()
            ' ByRef, so the caller's variable now refers to the reopened read-only stream.
            myStream = New FileStream(strFileName, FileMode.Open, FileAccess.Read)
        End If
        intI = 0
        lngLen = myStream.Length
        ' An empty file gives an empty array and the loop does not run. The whole file is held in
        ' memory.
        ReDim bData(lngLen - 1)
        For intI = 0 To myStream.Length - 1
            bData(intI) = CByte(myStream.ReadByte())
        Next
    End Sub

    ''' <summary>
    ''' Get file and Fill the XML file with datas from TARGET folder
    ''' Useful if we want to delete some files and show them in the XML file
    ''' </summary>
    ''' <param name="blnNew">Construct the New collection</param>
    ''' <param name="blnUpd">Construct the Update collection</param>
    ''' <param name="p_bln_UpdContent">UPDATE Only if content is different</param>
    ''' <param name="p_bln_IdenticalContent">Check for Identical content in the same file size</param>
    ''' <param name="strDirname">current dir</param>
    ''' <param name="strSourceDir">Fullpath for the Source folder</param>
    ''' <param name="strTargetDir">Fullpath for the Destinatuion Folder</param>
    ''' <param name="blnDelete">Delete Mode</param>
    ''' <param name="blnSubdir">SubFolders</param>
    ''' <param name="blnUpdates">Updates Mode</param>
    ''' <param name="lngPrecision">Time precision</param>
    ''' <param name="sWildcard"></param>
    ''' <param name="worker">Backgroudindworker object</param>
    ''' <param name="e">do workeventarg object</param>
    ''' <param name="myTrace">debug trace object</param>
    ''' <param name="b_debug">Debug mode</param>
    ''' <param name="attrTemplate">file filters</param>
    Public Sub GetFileTo(ByVal blnNew As Boolean, _
                        ByVal blnUpd As Boolean, _
                        ByVal p_bln_UpdContent As Boolean, _
                        ByVal p_bln_IdenticalContent As Boolean, _
                        ByVal strDirname As String, _
                        ByVal strSourceDir As String, _
                        ByVal strTargetDir As String, _
                        ByVal blnDelete As Boolean, _
                        ByVal blnSubdir As Boolean, _
                        ByVal blnUpdates As Boolean, _
                        ByVal lngPrecision As Long, _
                        ByVal sWildcard As String, _
                        ByVal worker As System.ComponentModel.BackgroundWorker, _
                        ByVal e As System.ComponentModel.DoWorkEventArgs, _
                        ByVal myTrace As CTrace, _
                        ByVal b_debug As Boolean, _
                        ByVal attrTemplate As Int16)
        Dim bFoundFile = False
        Dim bData() As Byte    ' new file to copy
        Dim bData2() As Byte   ' old file
        Dim lngDate As Long
        Dim strlength As String
        Dim strModif As String
        Dim strPeriod As String
        Dim intH As Integer
        Dim attributes As Integer
        Dim strFilename As String = ""
        Dim boolResult As Boolean

        ' test DIR
        If blnGetFileTo Then
            blnGetFileTo = False
            If b_debug Then
                ' Debug Trace
                myTrace.WriteLineTime("<Parse the Target Folder>")

            End If
        End If
        Try

            ' get files for the current folder

            Dim di As New System.IO.DirectoryInfo(strDirname)
            ' Read subfolders for the current folder onyl if option is set
            If blnSubdir Then
                Dim diArr As System.IO.DirectoryInfo()
                diArr = di.GetDirectories("*.*")
                Dim dri As System.IO.DirectoryInfo
                For Each dri In diArr

                    If worker.CancellationPending Then
                        e.Cancel = True
                        e.Result = "canceled"
                        If b_debug Then
                            myTrace.WriteLine(";Aborted in GetFileTo DIR: " & dri.FullName)
                        End If
                        Exit Sub
                    End If
                    GetFileTo(blnNew, blnUpd, p_bln_UpdContent, p_bln_IdenticalContent, dri.FullName, strSourceDir, strTargetDir, blnDelete, blnSubdir, blnUpdates, lngPrecision, sWildcard, worker, e, myTrace, b_debug, attrTemplate)
                Next
            End If
            ' list the files
            Dim fi As System.IO.FileInfo
            For Each fi In di.GetFiles(sWildcard)
                intCptFiles += 1

                If worker.CancellationPending Then
                    e.Cancel = True
                    e.Result = "canceled"
                    If b_debug Then
                        myTrace.WriteLine(";Aborted in GetFileTo FILE:" & fi.FullName)
                    End If

                    Exit Sub
                End If
                worker.ReportProgress(intCptFiles)

                Dim dtmNow As DateTime
                Dim nod As Xml.XmlNodeList
                dtmNow = fi.LastWriteTime
                lngDate = dtmNow.Ticks
                strModif = fi.LastWriteTime.ToString
                strlength = fi.Length.ToString()
                intCpt += 1
                Dim strFilenameLC As String
                strFilename = fi.FullName
                strFilename = strFilename.Substring(strTargetDir.Length)

                ' Lookups must build the same key that GetFileFrom stored: lower case with
                ' apostrophes replaced by sQuote. This makes matching ignore case and keeps the
                ' single-quoted XPath literal unbroken.
                strFilenameLC = Replace(strFilename, "'", sQuote)
                ' must filter also some attributes files

                ' get filemaybe also show hidden files
                attributes = CInt(fi.Attributes)

                boolResult = True
                ' hidden option : no hidden files
                If (attrTemplate And FileAttribute.Hidden) <> FileAttribute.Hidden Then
                    If (attributes And FileAttribute.Hidden) = FileAttribute.Hidden Then
                        boolResult = False
                    End If
                End If
                ' system option : none system files
                If (attrTemplate And FileAttribute.System) <> FileAttribute.System Then
                    If (attributes And FileAttribute.System) = FileAttribute.System Then
                        boolResult = False
                    End If
                End If
                If boolResult Then
                    Try
                        bFoundFile = True
                        ' See if we can find this file in the Actual XML to copy 
                        ' Set the XPath expression to match only XmlElement
                        ' nodes that have an  element
                        strXpath = "//sync_file[@filename='" & strFilenameLC.ToLower & "']"

                        ' get the Nodes who maybe have to be deleted in the ACTUAL XML
                        objXList = oDoc.SelectNodes(strXpath)
                        ' if a node is found it means a copy can be done if needed
                        If objXList.Count > 0 Then
                            Dim nodW As Xml.XmlNodeList
                            nodW = objXList(0).SelectNodes("from_date")
                            Dim nodZ As Xml.XmlNodeList
                            nodZ = objXList(0).SelectNodes("from_size")
                            Dim nodY As Xml.XmlNodeList
                            nodY = objXList(0).SelectNodes("from_date_s")
                            Dim sFromDate As Long
                            Dim sLength As String
                            Dim strFromDate As String
                            If nodW.Count > 0 Then
                                sFromDate = CLng(nodW(0).InnerXml)
                                sLength = nodZ(0).InnerXml
                                strFromDate = nodY(0).InnerXml
                                ' for the NEW = vbundefined(or [new]) test
                                ' test if difference is > or < than source date
                                Dim strStatus As e_compar = e_compar.e_undef  ' NEW case non existing
                                If strStatus = e_compar.e_undef Then
                                    ' No status applied
                                    Dim dbl As Long = CLng((sFromDate - lngDate) / TimeSpan.TicksPerSecond + iDeltaTime)
                                    If Math.Abs(dbl) <= lngPrecision Then
                                        ' Time is in the precision borders (lngPrecision is in Seconds)
                                        ' to check strlength (size of file)
                                        ' if not the same then check content
                                        If strlength <> sLength Then
                                            strStatus = e_compar.e_length_KO  ' default content KO
                                        Else
                                            ' else time and length is the same >> no procedure at all
                                            strStatus = e_compar.e_equal
                                            ' test real content
                                            If p_bln_IdenticalContent Then
                                                ' content can be updated even if same lenght and same datetime
                                                Dim sniffer1 As System.IO.FileStream
                                                Dim sniffer2 As System.IO.FileStream
                                                ' Both files are opened with FileShare.None. If
                                                ' either is in use, the IOException catch below skips
                                                ' this file and the scan goes on.
                                                sniffer1 = CreateOpenFileRead(strSourceDir & strFilename.ToLower)
                                                Try
                                                    sniffer2 = CreateOpenFileRead(strTargetDir & strFilename.ToLower)
                                                    ReadFileByByte(sniffer1, bData)
                                                Finally
                                                    sniffer1.Close()
                                                End Try
                                                ReadFileByByte(sniffer2, bData2)
                                                sniffer2.Close()

                                                ' The sizes were compared as equal just before, so
                                                ' both arrays hold sLength bytes.
                                                For intCpt = 0 To sLength - 1
                                                    If bData(intCpt) <> bData2(intCpt) Then
                                                        bFoundFile = False
                                                        Exit For
                                                    End If
                                                Next
                                                ' a less files than expected : update it
                                                ' to overwrite
                                                If bFoundFile = False Then
                                                    GoTo here
                                                End If
                                                ' Same time, size and bytes: nothing to copy, so the
                                                ' node leaves the list.
                                                objXList.Item(0).ParentNode.RemoveChild(objXList.Item(0))

                                            Else
                                                ' Not to test diff content : remove the object from list
                                                objXList.Item(0).ParentNode.RemoveChild(objXList.Item(0))
                                            End If
                                            Continue For
                                        End If  ' length KO
                                    End If
' Reached when the sizes differ, when the time is outside the precision, or by GoTo when the bytes
' differ.
here:
                                    ' file is in the precision borders
                                    ' test if the file is greater
                                    If dbl > lngPrecision Then
                                        ' greater
                                        strStatus = e_compar.e_greater
                                        ' Positive dbl beyond the precision means the source is
                                        ' newer. When updates are off, the node is dropped from
                                        ' the copy list.
                                        If blnUpd Then
                                            ' update
                                            ' new file must be updated
                                            ' to update the file 
                                            ' if option is set and if content is different
                                            If p_bln_UpdContent Then
                                                If strlength = sLength Then

                                                    bFoundFile = True
                                                    ' content can be updated even if same lenght and same datetime
                                                    Dim sniffer1 As System.IO.FileStream
                                                    Dim sniffer2 As System.IO.FileStream
                                                    sniffer1 = CreateOpenFileRead(strSourceDir & strFilename.ToLower)
                                                    Try
                                                        sniffer2 = CreateOpenFileRead(strTargetDir & strFilename.ToLower)
                                                        ReadFileByByte(sniffer1, bData)
                                                    Finally
                                                        sniffer1.Close()
                                                    End Try
                                                    ReadFileByByte(sniffer2, bData2)
                                                    sniffer2.Close()

                                                    For intCpt = 0 To sLength - 1
                                                        If bData(intCpt) <> bData2(intCpt) Then
                                                            bFoundFile = False
                                                            Exit For
                                                        End If
                                                    Next
                                                    ' same files : remove it or not
                                                    If bFoundFile Then
                                                        objXList.Item(0).ParentNode.RemoveChild(objXList.Item(0))
                                                        Continue For
                                                    End If
                                                End If

                                            End If
                                        Else
                                            objXList.Item(0).ParentNode.RemoveChild(objXList.Item(0))
                                        End If
                                    End If

                                    ' test if the file is lower
                                    If dbl < -lngPrecision Then
                                        ' Negative dbl beyond the precision means the target is
                                        ' newer. The "Target modified" status is kept only when
                                        ' updates are on.
                                        strStatus = e_compar.e_lower
                                        If blnUpd = False Then
                                            objXList.Item(0).ParentNode.RemoveChild(objXList.Item(0))
                                            Continue For
                                        End If
                                    End If

                                End If
                                ' write Info Status Attribute
                                Dim strNodeList As Xml.XmlAttributeCollection
                                strNodeList = objXList(0).Attributes
                                ' Item(0) is the status attribute only because GetFileFrom writes
                                ' status before id and the filenames. Changing that write order
                                ' changes which attribute gets overwritten here.
                                strNodeList.Item(0).InnerXml = strArrayStatus(strStatus)
                                ' write information for the status
                                nod = objXList(0).SelectNodes("to_date")
                                ' to_date, to_date_s and to_size exist as empty elements written
                                ' by GetFileFrom, so nod(0) is present.
                                nod(0).InnerXml = lngDate.ToString
                                ' write informations for to_date_s
                                intH = DateDiff_H(fi.LastWriteTimeUtc, dtmNow)
                                strPeriod = IIf(intH > 0, "+", "") & intH.ToString
                                nod = objXList(0).SelectNodes("to_date_s")
                                nod(0).InnerXml = strModif & "  UTC" & strPeriod
                                ' write information for the from_date
                                nod = objXList(0).SelectNodes("from_date")
                                nod(0).InnerXml = sFromDate.ToString
                                ' write information for the from_date_s
                                nod = objXList(0).SelectNodes("from_date_s")
                                ' write information for the to_size
                                nod = objXList(0).SelectNodes("to_size")
                                nod(0).InnerXml = strlength

                            End If
                            ' A matched file exists on both sides, so the delete handling below is
                            ' only for target files with no source entry.
                            Continue For
                        End If

                        ' Target file with no source entry. It goes to delete.xml with id 0 and no
                        ' from_ values.
                        If blnDelete Then
                            ' not found and to be deleted in the target folder
                            ' get information for the to_date_s
                            intH = DateDiff_H(fi.LastWriteTimeUtc, dtmNow)
                            strPeriod = IIf(intH > 0, "+", "") & intH.ToString

                            objxmlTW.WriteStartElement("sync_file")
                            objxmlTW.WriteAttributeString("status", strArrayStatus(e_compar.e_delete_target))
                            objxmlTW.WriteAttributeString("id", "0")

                            objxmlTW.WriteAttributeString("filename", Replace(strFilename.ToLower, "'", sQuote))
                            objxmlTW.WriteAttributeString("filename_org", strFilename)
                            objxmlTW.WriteElementString("to_size", strlength)
                            objxmlTW.WriteElementString("from_size", "")
                            objxmlTW.WriteElementString("from_dir", "")
                            objxmlTW.WriteElementString("to_dir", strTargetDir)
                            objxmlTW.WriteElementString("to_date", lngDate)

                            objxmlTW.WriteElementString("to_date_s", strModif & "  UTC" & strPeriod)

                            objxmlTW.WriteElementString("from_date", "")
                            objxmlTW.WriteElementString("from_date_s", "")
                            objxmlTW.WriteFullEndElement()

                        End If
                    Catch ex As Threading.ThreadAbortException
                        ' normal stop
                        If b_debug Then
                            myTrace.WriteLine(";Aborted in GetFileTo 002")
                        End If
                        Exit Sub
                    Catch ex As IO.IOException
                        myTrace.WriteException(ex, b_debug)
                        Continue For
                    Catch ex As UnauthorizedAccessException
                        myTrace.WriteException(ex, b_debug)

                    Catch ex As Exception
                        myTrace.WriteException(ex, b_debug)
                        MsgBox(ex.Message & vbCrLf & strFilename & ex.GetType.ToString, MsgBoxStyle.Critical, "GetFileTo")
                        Exit Sub
                    End Try

                End If

            Next

        Catch ex As Threading.ThreadAbortException
            ' normal stop
        Catch ex As IO.IOException
            myTrace.WriteException(ex, b_debug)
            Exit Sub
        Catch ex As UnauthorizedAccessException
            myTrace.WriteException(ex, b_debug)
            Exit Sub
        Catch ex As Exception
            myTrace.WriteException(ex, b_debug)
            MsgBox(ex.Message & vbCrLf & ex.Source & ex.GetType.ToString, MsgBoxStyle.Critical, "GetFileTo")
            Exit Sub
        Finally
        End Try

    End Sub


    ''' <summary>
    ''' Create an Opening stream for reading
    ''' </summary>
    ''' <param name="logFileName">filename</param>
    ''' <returns>Stream object</returns>
    Public Function CreateOpenFileRead(ByVal logFileName As String) As System.IO.FileStream
        ' http://msdn.microsoft.com/en-us/library/8bh11f1k.aspx
        Dim fstr As New System.IO.FileStream(logFileName, FileMode.Open, FileAccess.Read, FileShare.None)
        Return fstr
    End Function

    ''' <summary>
    ''' Retourne la difference entre 2 dates, en secondes
    ''' </summary>
    ''' <param name="dateBefore">First date to compare</param>
    ''' <param name="dateAfter">Second date to compare</param>
    ''' <returns>Difference in secondes</returns>
    Public Function myDateDiff(ByVal dateBefore As Date, ByVal dateAfter As Date) As Double
        ' Example: 25,000,000 ticks apart gives 2.5. A negative result means dateAfter is earlier.
        myDateDiff = CDbl(dateAfter.Ticks - dateBefore.Ticks) / TimeSpan.TicksPerSecond
    End Function

    ''' <summary>
    ''' return a date from ticks
    ''' </summary>
    ''' <param name="lTick">tick to convert</param>
    ''' <returns>Datetime object</returns>
    Public Function DateFromTick(ByVal lTick As Long) As Date
        ' For a plain ticks value this gives the same instant with unspecified kind.
        DateFromTick = Date.FromBinary(lTick)
    End Function

    ''' <summary>
    ''' retourne la difference entre 2 dates
    ''' en heure
    ''' </summary>
    ''' <param name="dateBefore">first date to compare</param>
    ''' <param name="dateAfter">second date to compare</param>
    ''' <returns>difference in hours</returns>
    Public Function DateDiff_H(ByVal dateBefore As Date, ByVal dateAfter As Date) As Int32
        Dim jj As Long
        ' Local time minus UTC, in whole hours. Example: LastWriteTime 10:00 with UTC 08:00 gives
        ' +2. Partial hours are rounded.
        jj = CLng((dateAfter.Ticks - dateBefore.Ticks) / TimeSpan.TicksPerSecond)
        ' heure
        jj = CLng(jj / 3600)
        DateDiff_H = CInt(jj)
    End Function

    ''' <summary>
    ''' Convert a tring into date format
    ''' In order to find a correct Query for  a XML
    ''' </summary>
    ''' <param name="strDate">date as a string</param>
    ''' <returns>Datetime object</returns>
    Function Decode_Date(ByVal strDate As String) As Date
        Dim strAnnee As Int32
        Dim strDAY As Int32
        Dim strMonth As Int32
        Dim strHeure As Int32
        Dim strGMTh As Int32
        Dim strGMTmm As Int32
        Dim strMinutes As Int32
        Dim strSecondes As Int32
        ' Fixed positions for "yyyy-MM-ddTHH:mm:ss.fffffff+HH:mm". The sign sits at 27 only with
        ' exactly seven fraction digits.
        strAnnee = Int32.Parse(strDate.Substring(0, 4))
        strMonth = Int32.Parse(strDate.Substring(5, 2))
        strDAY = Int32.Parse(strDate.Substring(8, 2))

        strHeure = Int32.Parse(strDate.Substring(11, 2))
        strMinutes = Int32.Parse(strDate.Substring(14, 2))
        strSecondes = Int32.Parse(strDate.Substring(17, 2))
        Dim strSigne As Char
        strSigne = strDate.Substring(27, 1)
        strGMTh = Int32.Parse(strDate.Substring(28, 2))
        strGMTmm = Int32.Parse(strDate.Substring(31, 2))
        ' 2010-03-29T08:06:00.0000000+02:00
        Decode_Date = DateSerial(strAnnee, strMonth, strDAY)
        Decode_Date = Decode_Date.AddHours(strHeure)
        Decode_Date = Decode_Date.AddMinutes(strMinutes)
        Decode_Date = Decode_Date.AddSeconds(strSecondes)
        ' The offset is added for "+" and subtracted for "-". Example: +02:00 adds two hours. A
        ' zero offset, or a sign that is neither, leaves the time as read.
        If strGMTh + strGMTmm > 0 Then
            Select Case strSigne
                Case "-"c
                    Decode_Date = Decode_Date.AddHours(-strGMTh)
                    Decode_Date = Decode_Date.AddMinutes(-strGMTmm)
                Case "+"c
                    Decode_Date = Decode_Date.AddHours(strGMTh)
                    Decode_Date = Decode_Date.AddMinutes(strGMTmm)
                Case Else
                    MsgBox("Erreur, signe incorrect : " & strSigne & " dans " & strDate, MsgBoxStyle.Critical, "Decode_Date")
            End Select
        End If

        Return Decode_Date
    End Function

    ''' <summary>
    ''' Replaces apostrophes in the stored filename attribute. It is lower case, so lower-cased
    ''' lookups still match it.
    ''' </summary>
    Public sQuote As String = "#quot#"

#End Region

End Module
