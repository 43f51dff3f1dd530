''' <summary>
''' Editing control for DataGridComboBoxColumnStyle. It remembers the selection from when the list
''' was opened, so the column can check the change.
''' </summary>
Public Class DataGridComboBox
    Inherits System.Windows.Forms.ComboBox
#Region " Attributes "
    Public isInEditOrNavigateMode As Boolean = True
    Private _old_index As Integer

    '*******************************************************
    '*procedure DataGridComboBox_SelectedIndexChanged
    '*In some case DataGridComboBox_SelectedIndexChanged
    '*seems to be call two times
    '*for the first one the SelectedIndex is the old
    '*one (when you change the ComboBoxColumn in the DataGrid
    '*and the next is the real new one
    '*the flag permit to eliminate the first false aproch
    '*Respectively the flag is set to true in the DropDown event
    '*and to false when the edit is committed
    '*******************************************************
    ''*The flag variable
    Private _b_test As Boolean = False
    Private _s_error_tr As String
#End Region

#Region " Accessors "
    Public Property old_index() As Integer
        Get
            Return _old_index
        End Get
        Set(ByVal Value As Integer)
            _old_index = Value
        End Set

    End Property
    Public Property b_test() As Boolean
        Get
            Return _b_test
        End Get
        Set(ByVal Value As Boolean)
            _b_test = Value
        End Set

    End Property
#End Region

#Region " Methods "
    Private Sub DataGridComboBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
    End Sub
    Private Sub DataGridComboBox_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DropDown
        ' Keep the index from before the user picks, so Commit can compare it with the new
        ' SelectedIndex and put it back if the change is refused.
        _old_index = Me.SelectedIndex
        ' Commit skips the status check and writes nothing while this flag is False.
        _b_test = True
    End Sub
    Private Sub DataGridComboBox_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseClick
    End Sub
    Private Sub DataGridComboBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
    End Sub
    Private Sub DataGridComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SelectedIndexChanged
    End Sub
    Private Sub DataGridComboBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Validating
    End Sub
#End Region
End Class
