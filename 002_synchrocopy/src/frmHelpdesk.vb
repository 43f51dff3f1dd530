''' <summary>
''' Shows the day's trace log read-only, so the user can copy it for support.
''' </summary>
Public Class frmHelpdesk

    Private Sub frmHelpdesk_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ERM.sResource = "frmHelpdesk"
        ERM.sResource_Error = "error"
        Me.Text = ERM.getString("frmHelpdesk")
        lblLog.Text = ERM.getString("lblLog")
        btnClose.Text = ERM.getString("btnClose")

        ' CTrace keeps the log open for writing, so it is flushed first and read sharing it.
        Trace.Flush()
        Dim sLogFile As String = CType(Owner, frmMain).myTraceb.s_log_file("csv")
        Using reader As New System.IO.StreamReader(New System.IO.FileStream(sLogFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite))
            txtLog.Text = reader.ReadToEnd()
        End Using
    End Sub

End Class
