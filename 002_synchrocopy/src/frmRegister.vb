' A form that localizes itself through ERM, then takes a pasted registration code, trims and
' splits it, and passes it to the Register module. The hive choice shown in the radio buttons
' follows Register.b_local. The outcome of Register.SetReg decides which localized message is
' shown.
Imports System.Text

Public Class frmRegister

    Private Sub frmRegister_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        HelpProvider1.HelpNamespace = App_Path() & "synchro_" & ERM.sLang & ".chm"
        ' The ERM resource names are shared, so they must be set before any getString call on this
        ' form.
        ERM.sResource = "frmRegister"
        ERM.sResource_Error = "error_Reg"
        Me.Text = ERM.getString("frmRegister")

        btn_Register.Text = ERM.getString("btn_Register")
        lbl_register.Text = ERM.getString("lbl_register")

        lbl_registerTo.Text = ERM.getString("lbl_registerTo")
        radioButtonAll.Text = ERM.getString("radioButtonAll")
        radioButtonAll.Checked = Not Register.b_local
        radioButtonCurrent.Text = ERM.getString("radioButtonCurrent")
        radioButtonCurrent.Checked = Register.b_local
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btn_Register_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Register.Click
        Dim sReg As String
        Dim s As New StringBuilder
        ' Line endings are first reduced to LF and then all widened to CRLF, so "A\r\nB\nC"
        ' becomes "A\r\nB\r\nC", whichever endings the pasted text used.
        s.Append(Replace(Replace(txtReg.Text, vbCrLf, vbLf), vbLf, vbCrLf))
        ' The code must be longer than the 7 leading and 8 trailing characters removed below; for
        ' example, 16 characters leave 1.
        If s.Length <= 15 Then
            MessageBox.Show(ERM.getErrorString("010"), ERM.getErrorString("002"))
            Exit Sub
        End If

        s = s.Remove(0, 7)
        s = s.Remove(s.Length - 8, 8)

        sReg = s.ToString
        ' After trimming, exactly five CRLF-separated parts must remain, or the code is rejected.
        Dim ReportInfo() As String = SplitString(Chr(13) & Chr(10), sReg)
        If ReportInfo.Length <> 5 Then
            MessageBox.Show("Invalid Code", ERM.getErrorString("002"))
            Exit Sub
        End If
        Register.ArrayReg = ReportInfo
        If Register.SetReg Then
            MessageBox.Show(ERM.getErrorString("004"), ERM.getErrorString("002"))
        Else
            Dim message As String = ERM.getErrorString(Register.s_Error)
            ' The error text may contain a "%1" placeholder, which is filled with the detail
            ' Register provides.
            message = message.Replace("%1", Register.s_param)
            MessageBox.Show(message, ERM.getErrorString("002"))
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim oEULA As New frmEULA
        oEULA.ShowDialog()
        ' After the dialog closes, the shared resource names are set back to this form's tables so
        ' later lookups here read the right text.
        ERM.sResource = "frmRegister"
        ERM.sResource_Error = "error_Reg"
    End Sub


End Class
