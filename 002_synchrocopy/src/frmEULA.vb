''' <summary>
''' Loads the form's localized texts from the ERM resource section "frmAbout": the window title, the
''' licence text, the heading label and the agreement checkbox caption, which reuses the lbl_Agree
''' key.
''' </summary>
Public Class frmEULA

    Private Sub frmEULA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ERM.sResource = "frmAbout"
        ERM.sResource_Error = "error"

        ' Titre de la forme
        Me.Text = ERM.getString("frmEULA")

        'traduction du texte
        Me.txt_EULA.Text = ERM.getString("txt_EULA")

        Me.lbl_Title.Text = ERM.getString("lbl_Title")
        Me.chk_Agree.Text = ERM.getString("lbl_Agree")


    End Sub
End Class
