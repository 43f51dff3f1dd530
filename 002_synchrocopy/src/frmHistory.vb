''' <summary>
''' Lists the source and target folder pairs saved in location.xml, most recent first (X = 1 is the
''' pair of the last refresh). The chosen pair goes into the owner frmMain's combos.
''' </summary>
Public Class frmHistory

    Private sPathUserSetting As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Synchrocopy\"

    Private Sub frmHistory_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ERM.sResource = "frmHistory"
        ERM.sResource_Error = "error"
        Me.Text = ERM.getString("frmHistory")
        colSource.Text = ERM.getString("sSource")
        colTarget.Text = ERM.getString("sTarget")
        btnOK.Text = ERM.getString("btnOK")
        btnClose.Text = ERM.getString("btnClose")

        ' The schema types X as a number, so the view sorts 1, 2, ... 10 in that order.
        Dim dsLocation As New DataSet()
        dsLocation.ReadXmlSchema("location.xsd")
        Try
            dsLocation.ReadXml(sPathUserSetting & "location.xml")
        Catch ex As Exception
            ' A missing or unreadable file is told as at the start, and the list stays empty.
            MsgBox(ERM.getErrorString("030") & vbCrLf & ex.GetType.ToString, MsgBoxStyle.Exclamation, ERM.getErrorString("002"))
        End Try
        Dim view As DataView = dsLocation.Tables("location").DefaultView
        view.Sort = "X"
        For Each drv As DataRowView In view
            lvHistory.Items.Add(New ListViewItem(New String() {CStr(drv.Row(1)), CStr(drv.Row(2))}))
        Next
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click, lvHistory.DoubleClick
        If lvHistory.SelectedItems.Count = 0 Then Return
        Dim frmOwner As frmMain = CType(Owner, frmMain)
        frmOwner.combo_update(frmMain.e_FromTo.e_from, lvHistory.SelectedItems(0).SubItems(0).Text)
        frmOwner.combo_update(frmMain.e_FromTo.e_to, lvHistory.SelectedItems(0).SubItems(1).Text)
        Me.Close()
    End Sub

End Class
