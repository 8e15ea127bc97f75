''' <summary>
''' Registration window offering a purchase link or activation-code entry for the ID it shows. A
''' code accepted by frmMain.Decodec is saved to license.key under the startup path, and the main
''' form is unlocked. Failed codes are counted on frmMain, and the third failure ends the
''' application. Closing the window while unregistered with zero days left also exits.
''' </summary>
Public Class frmRegisterSEND


    ''' <summary>
    ''' Both key handlers mark every keystroke as handled, so the ID can be selected but not changed
    ''' by typing.
    ''' </summary>
    Private Sub txtTermixID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTermixID.KeyDown

        e.Handled = True

    End Sub

    Private Sub txtTermixID_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTermixID.KeyPress

        e.Handled = True

    End Sub

    Private Sub frmRegisterSEND_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        'The User Exited the Register Window... no cookie!

        'If its a demo fresh from the webpage and they HAVE NO ACCESS TO THEIR ACCOUNT... exit!
        If frmMain.giDaysLeft = 0 And frmMain.gbIsRegistered = False Then
            ' This runs both when the user closes the window and on Me.Close after a successful
            ' activation, which survives only because gbIsRegistered is set first.
            Application.Exit()
        End If

    End Sub

    Private Sub butBuyCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBuyCode.Click
        'Go to the Purchase Site

        Me.TopMost = False
        ' TopMost is dropped first so the purchase page is not hidden behind this window.
        frmMain.OpenWebAddress(frmMain.gsPurchaseURL.ToString())

    End Sub

    Private Sub butEnterCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butEnterCode.Click
        'Popup a TextBox and see if they entered in the correct activation code for this Termix ID

        Dim sReturnCode As String
        Dim trLicense As Xml.XmlTextWriter

        Try

            Me.TopMost = False
            frmActivateCode.lblInformation.Text = "Please Enter your Activation Code:"

            If frmActivateCode.ShowDialog = Windows.Forms.DialogResult.OK Then

                sReturnCode = frmActivateCode.txtActivationCode.Text.ToString
                ' Only a code accepted here is written to disk; a cancelled dialog neither writes
                ' nor counts an attempt.
                If frmMain.Decodec(sReturnCode) Then
                    'Write the License File...
                    trLicense = New Xml.XmlTextWriter(Application.StartupPath & "\Licenses\license.key", Nothing)
                    ' Writes an XML document whose single LicenseKey element holds the code; if
                    ' the Licenses folder is absent, the exception is logged below.
                    trLicense.WriteStartDocument()
                    trLicense.WriteStartElement("LicenseKey")
                    trLicense.WriteString(sReturnCode.ToString)
                    trLicense.WriteEndElement()
                    trLicense.WriteEndDocument()
                    trLicense.Close()

                    ' Must come before Me.Close, because the FormClosed handler exits when days
                    ' left are zero and gbIsRegistered is still False.
                    frmMain.gbIsRegistered = True
                    frmMain.Enabled = True
                    frmMain.ShowInTaskbar = True
                    frmMain.Opacity = 1
                    frmMain.butTrafficLight.Visible = False
                    frmOptions.Close()
                    Me.Close()
                    frmMain.Focus()
                    MessageBox.Show("The Activation Code Entered is Valid.  The limits of the Demo Version have been removed." & vbCrLf & vbCrLf & "Thank you for purchasing EvraFen!", "EvraFen - Activation Successful", MessageBoxButtons.OK, MessageBoxIcon.Information)


                Else

                    ' The counter lives on frmMain, so attempts add up across reopenings of this
                    ' window; the check below exits on exactly the third.
                    frmMain.giActivationAttempts += 1

                    MessageBox.Show("The Activation Code Entered is Not Valid.  Try to enter the code again, please note down the code carefully from the Activation Website." & vbCrLf & vbCrLf & "You have used " & frmMain.giActivationAttempts.ToString & " of 3 attempts for Activation.", "EvraFen - Activation Failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    If frmMain.giActivationAttempts = 3 Then

                        MessageBox.Show("You have used all of your Activation Code attempts, EvraFen will now exit.", "EvraFen - Activation Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Application.Exit()

                    End If

                End If

            End If

        Catch eX As Exception
            ' Catches failures from the dialog and from the file write alike, though the message
            ' names only the write.
            frmMain.LogError(eX, "frmRegisterSEND_butEnterCode_Click", 101278, "An error occured while writing the License File", False)
        End Try

    End Sub

End Class
