' Stand-in for the kernel32 wrapper of namespace syncFichier, which is a Windows DLL that cannot be
' had on this machine. It holds only the member CTrace calls: CTrace never opens a handle, so there
' is nothing to close and the call reports success.
Namespace Global.syncFichier

    Public Class Win32API

        Public Shared Function CloseHandle(ByVal hObject As Integer) As Boolean
            Return True
        End Function

    End Class
End Namespace
