''' <summary>
''' When the form loads with nothing selected in cmbType, the first entry is selected.
''' </summary>
Public Class frmAddUserComputer

    Private Sub frmAddUserComputer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If cmbType.SelectedIndex < 0 Then cmbType.SelectedIndex = 0
    End Sub
End Class
