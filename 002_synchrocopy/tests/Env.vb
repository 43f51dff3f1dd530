Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Setup shared by the tests: the settings folder under XDG_CONFIG_HOME, the output folder as the
''' current folder, a shown frmMain and its private routines reached by reflection.
''' </summary>
Friend Module Env

    Public ReadOnly OutDir As String = Path.GetDirectoryName(GetType(Env).Assembly.Location)
    Public ReadOnly Root As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
    Public ReadOnly Settings As String = Path.Combine(Root, "Synchrocopy")
    Private n As Integer

    ''' <summary>A settings folder with the default option files and temp\, as after a first start.</summary>
    Public Sub Reset(Optional ByVal withSettings As Boolean = True)
        Environment.CurrentDirectory = OutDir
        DropListeners()
        If Directory.Exists(Settings) Then Directory.Delete(Settings, True)
        If withSettings Then
            Directory.CreateDirectory(Path.Combine(Settings, "temp"))
            For Each f As String In {"synchrocopy_ini.xml", "location.xml", "ext.xml"}
                File.Copy(Path.Combine(OutDir, f), Path.Combine(Settings, f))
            Next
        End If
        ERM.sLang = "EN"
        ERM.sResource = "frmMain"
        ERM.sResource_Error = "error"
        updStatus("EN")
    End Sub

    ''' <summary>Runs what should open no dialog; one that opens is closed and fails the test.</summary>
    Public Sub Quiet(ByVal action As Action)
        Assert.Empty(Answer(action))
    End Sub

    Public Function NewMain() As frmMain
        Dim f As New frmMain
        Quiet(Sub() f.Show())
        Application.DoEvents()
        Return f
    End Function

    Public Sub Quit(ByVal f As frmMain)
        If f Is Nothing Then Return
        Answer(Sub()
                   f.Close()
                   If Not f.IsDisposed Then f.Dispose()
               End Sub)
        DropListeners()
    End Sub

    ''' <summary>CTrace adds a listener per session and removes it only when it is disposed.</summary>
    Public Sub DropListeners()
        For Each l As TraceListener In Trace.Listeners.OfType(Of TextWriterTraceListener).ToArray()
            Trace.Listeners.Remove(l)
            l.Close()
        Next
    End Sub

    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType.GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function

    Public Function Worker() As BackgroundWorker
        Return New BackgroundWorker With {.WorkerReportsProgress = True, .WorkerSupportsCancellation = True}
    End Function

    ''' <summary>A new folder under the temporary XDG_CONFIG_HOME.</summary>
    Public Function NewDir() As String
        n += 1
        Return Directory.CreateDirectory(Path.Combine(Root, "w" & n)).FullName
    End Function

    Public Sub MakeFile(ByVal dir As String, ByVal name As String, ByVal text As String, ByVal time As Date)
        Dim p As String = Path.Combine(dir, name)
        Directory.CreateDirectory(Path.GetDirectoryName(p))
        File.WriteAllText(p, text)
        File.SetLastWriteTime(p, time)
    End Sub

    ''' <summary>What Button_Sync_Click does after the licence check, then the worker's routine.</summary>
    Public Function RefreshList(ByVal f As frmMain, ByVal src As String, ByVal tgt As String) As String
        f.cbo_from.Text = src & "\"
        f.cbo_to.Text = tgt & "\"
        sWildcard = "*." & f.strExt
        sFrom = f.cbo_from.Text
        sTo = f.cbo_to.Text
        Dim result As String = Nothing
        Quiet(Sub() result = CStr(CallPrivate(f, "Refresh_List", Worker(), New DoWorkEventArgs(Nothing))))
        Return result
    End Function

    ''' <summary>filename_org (with "/") to status, from SyncWrk.xml.</summary>
    Public Function Statuses() As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        Dim x As New Xml.XmlDocument
        x.Load(Path.Combine(Settings, "temp", "SyncWrk.xml"))
        For Each e As Xml.XmlElement In x.SelectNodes("//sync_file")
            d(e.GetAttribute("filename_org").Replace("\", "/")) = e.GetAttribute("status")
        Next
        Return d
    End Function

    Public Function Ini(ByVal description As String) As String
        Dim x As New Xml.XmlDocument
        x.Load(Path.Combine(Settings, "synchrocopy_ini.xml"))
        Return x.SelectSingleNode("//sync_ini[description='" & description & "']/value").InnerText
    End Function

    Public Sub SetIni(ByVal description As String, ByVal value As String)
        Dim p As String = Path.Combine(Settings, "synchrocopy_ini.xml")
        Dim x As New Xml.XmlDocument
        x.Load(p)
        x.SelectSingleNode("//sync_ini[description='" & description & "']/value").InnerText = value
        x.Save(p)
    End Sub

    ''' <summary>A text of a resource set, read without ERM.</summary>
    Public Function Res(ByVal setName As String, ByVal lang As String, ByVal key As String) As String
        Return New Resources.ResourceManager("synchrocopy." & setName & "_" & lang, GetType(frmMain).Assembly).GetString(key)
    End Function

End Module
