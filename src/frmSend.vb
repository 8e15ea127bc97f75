''' <summary>
''' Cancel button requests cancellation of the main form's multicast or unicast send worker, picked
''' by the MessageDelivery setting.
''' </summary>
Public Class frmSend

    Private Sub butCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butCancel.Click
        If My.Settings.MessageDelivery = "Multicast" Then
            frmMain.BackgroundWorkerSendMulticast.CancelAsync()
        Else
            frmMain.BackgroundWorkerSendUnicast.CancelAsync()
        End If
    End Sub

End Class
