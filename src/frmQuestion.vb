''' <summary>
''' A Yes/No dialog whose buttons set DialogResult before closing, so the caller reads the answer
''' from ShowDialog.
''' </summary>
Public Class frmQuestion

  Private Sub butYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butYes.Click
    DialogResult = DialogResult.Yes
    Me.Close()
  End Sub

  Private Sub butNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butNo.Click
    DialogResult = DialogResult.No
    Me.Close()
  End Sub

  Private Sub chkWarnInFuture_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWarnInFuture.CheckedChanged
    ' The setting is written on every toggle, not only when Yes or No is pressed.
    My.Settings.UnicastPingWarning = chkWarnInFuture.Checked
  End Sub
End Class
