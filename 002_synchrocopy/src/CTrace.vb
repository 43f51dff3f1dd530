' Writes a dated session log through System.Diagnostics.Trace into a daily CSV file under the
' user's application data folder. Init must run first: it picks the language strings, adds a named
' text listener for the day's file and writes the session-start line. The Write and WriteLine
' methods then send text through Trace to every attached listener. Dispose writes the session-end
' line and then closes and removes the listener Init added, found by the name held in Fichier.
Imports syncFichier
Imports System.IO
Imports System.Runtime.InteropServices

Public Class CTrace : Implements IDisposable

    Private _oTraceSwitch As System.Diagnostics.TraceSwitch

    Public Fichier As String = "FichierTrace"

    Private handle As IntPtr
    Private Components As System.ComponentModel.Component
    Private disposed As Boolean = False
    Private sPathUserSetting As String = _
            Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & _
            "\Synchrocopy\"

    Private sStart As String
    Private sEnd As String

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) below.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ' Déclaration Protected Overridable de Dispose(ByVal disposing As Boolean).
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Vérifie si cet objet a déjà été supprimé.
        If Not Me.disposed Then
            ' Si vous avez du code propre à l'utilisateur pour la suppression, procédez comme suit :
            System.Diagnostics.Trace.WriteLine(String.Concat(New String() {Now.ToShortDateString, " ", Now.ToLongTimeString, ";", sEnd}))
            ' The session-end line has already been written above, while the listener is still
            ' attached, so it reaches the log file before the listener is closed below.
            Win32API.CloseHandle(Me.handle.ToInt32())
            handle = IntPtr.Zero
            ' Closing the listener that Init added flushes it and frees the file; it then leaves
            ' Trace.Listeners.
            Dim oListener As System.Diagnostics.TraceListener = Trace.Listeners(Fichier)
            If oListener IsNot Nothing Then
                oListener.Close()
                Trace.Listeners.Remove(oListener)
            End If
        Else
            ' A second Dispose does nothing.
            Exit Sub
        End If
        ' The flag is set only after the first full cleanup, so a later call takes the early exit
        ' above and the end line is not written twice.
        Me.disposed = True
    End Sub

    ' Cette méthode illustre l'implémentation d'une méthode public standard au sein 
    Public Sub DoSomething()
        If disposed Then
            ' Quitque si la classe CTracez a déjà été supprimée.
            Throw (New System.ObjectDisposedException("CTrace"))
        End If
    End Sub


    Public Sub New()

    End Sub

    Public Sub Init_lang(ByVal sLang As String)
        ' An unknown code leaves sStart and sEnd as Nothing; String.Concat treats Nothing as
        ' empty, so the start and end lines then end with a bare ";".
        Select Case sLang
            Case "EN"
                sStart = "Session started"
                sEnd = "Session stopped"

            Case "FR"
                sStart = "Session démarrée"
                sEnd = "Session arrêtée"

            Case "ES"
                sStart = "Sesión arrancada"
                sEnd = "Sesión detenida"
        End Select
    End Sub

    Public Sub Init(ByVal sLang As String)
        ' The path is computed before Fichier is changed, and it does not depend on Fichier.
        Dim Fichier_trace As String = s_log_file("csv")
        Init_lang(sLang)

        ' The listener and switch take this new name, and Dispose looks the listener up by it, so
        ' Fichier must not change between Init and Dispose.
        Fichier = Fichier & "csv"

        Dim oTraceListenerTextfile As New System.Diagnostics.TextWriterTraceListener(Fichier_trace, Fichier)
        Trace.Listeners.Add(oTraceListenerTextfile)

        _oTraceSwitch = New System.Diagnostics.TraceSwitch(Fichier, Fichier)

        System.Diagnostics.Trace.WriteLine(String.Concat(New String() {Now.ToShortDateString, " ", Now.ToLongTimeString, ";", sStart}))
    End Sub

    Public Function b_test_log_file() As Boolean
        Dim Fichier_trace As String = s_log_file("csv")


        Try
            Dim oFile As New FileInfo(Fichier_trace)
            ' OpenWrite creates the file if it is missing and does not truncate it; the stream is
            ' released at once, since only the ability to open it for writing is being tested.
            Dim oStream As FileStream = oFile.OpenWrite
            oStream.Dispose()
            Return True
        Catch ex As IO.IOException
            ' IO errors show only their message; other errors also show the exception type. Both
            ' paths fall through to return False.
            MessageBox.Show(ex.Message, ERM.getErrorString("002"), _
                                MessageBoxButtons.OK)
        Catch ex As Exception
            MessageBox.Show(ex.GetType.FullName & vbCrLf & ex.Message, ERM.getErrorString("002"), _
                                        MessageBoxButtons.OK)
        Finally

        End Try
        Return False

    End Function


    Public Function s_log_file(ByVal s_ext As String) As String

        ' Creates the log folder on first use, so callers can open the returned path directly.
        Dim oDir As New DirectoryInfo(sPathUserSetting & "log")
        If oDir.Exists = False Then
            oDir.Create()
        End If

        Dim sFic As String = "sc"

        ' Builds sc_ plus four-digit year, two-digit month and two-digit day, so all sessions on
        ' one day share a file; Right keeps the last two characters, so month 3 gives "03" and
        ' month 11 gives "11".
        sFic = oDir.FullName & "\" & sFic & "_" & CStr(Now.Year) & Right("0" & CStr(Now.Month), 2) & _
        Right("0" & CStr(Now.Day), 2) & "." & s_ext
        Return sFic

    End Function


    Public Sub WriteTime()
        Trace.WriteLine(System.DateTime.Now.ToShortDateString & " " & System.DateTime.Now.ToLongTimeString & ";Date")
    End Sub

    Public Sub WriteLineTime(ByVal sMessage As String)
        System.Diagnostics.Trace.WriteLine(String.Concat(New String() {Now.ToShortDateString, " ", Now.ToLongTimeString, ";", sMessage}))
    End Sub


    Public Sub WriteLine(ByVal sMessage As String)
        System.Diagnostics.Trace.WriteLine(Trim(sMessage))
    End Sub

    Public Sub WriteLine(ByVal sMessage As String, ByVal sComment As String)
        ' Trace.WriteLine with two arguments writes the trimmed comment as a category prefix
        ' before the message; the message itself is not trimmed here.
        System.Diagnostics.Trace.WriteLine(sMessage, Trim(sComment))
    End Sub

    Public Sub Write(ByVal sMessage As String)
        System.Diagnostics.Trace.Write(Trim(sMessage))
    End Sub

    Public Sub Write(ByVal sMessage As String, ByVal sComment As String)
        System.Diagnostics.Trace.Write(sMessage, Trim(sComment))
    End Sub

    Public Sub WriteException(ByVal ex As Exception, ByVal bln_debug As Boolean)
        ' Lines use the same "date time;text" layout as the session lines, and the following lines
        ' start with ";" to keep the same column layout.
        System.Diagnostics.Trace.WriteLine(String.Concat(New String() {Now.ToShortDateString, " ", Now.ToLongTimeString, ";Error:", ex.GetType.ToString}))
        System.Diagnostics.Trace.WriteLine(";" & "Exception:" & ex.Message)
        If bln_debug Then
            ' Each line feed in the stack trace gets a ";" after it, so every frame line also
            ' starts with ";".
            System.Diagnostics.Trace.WriteLine(";" & Replace(ex.StackTrace, vbLf, vbLf & ";"))
        End If

    End Sub

End Class
