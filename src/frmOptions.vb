Imports System.IO
Public Class frmOptions

    ''' <summary>
    ''' Copies every control on the form into My.Settings and into frmMain's matching globals, so OK
    ''' and Apply both change the running session as well as the stored settings. It then has
    ''' frmMain refresh its display styles.
    ''' </summary>
    Private Sub SetOptions()
        ' Application Options for User
        My.Settings.CurrentDomain = txtGenDomain.Text.ToString
        frmMain.gsCurrentDomain = txtGenDomain.Text.ToString

        ' Troubleshooting Debug and Error Reporting
        My.Settings.DebugFile = ChkGenDebugFile.Checked
        My.Settings.ErrorReporting = ChkGenErrorReporting.Checked

        'Message Delivery Mode - Multicast / Unicast
        If chkUnicastPing.Checked = True Then
            My.Settings.UnicastPingEnable = True
        Else
            My.Settings.UnicastPingEnable = False
        End If

        ' The saved mode is compared with the combo text as plain strings. Only an actual change
        ' resets the target lists and calls ChangeMessageDeliveryMode, which gets the upper-cased
        ' mode name such as "UNICAST".
        If My.Settings.MessageDelivery.ToString = cmbBoxDelivery.Text.ToString Then
            ' No transition between Multicast/ Unicast so Do nothing
        Else
            ' Changes are being made so clear any targets
            If frmMain.lstViewTargets.Items.Count > 0 Then
                ' The warning and the clearing happen only when lstViewTargets has items. If it is
                ' empty, the other three lists are left as they are, even if they have entries.
                frmMain.GeneralError("Changing the Message Delivery Mode will clear out your current target list.", "No action is required on your part.")
                frmMain.lstViewTargets.Items.Clear()
                frmMain.lstViewADindividual.Items.Clear()
                frmMain.lstViewADUser.Items.Clear()
                frmMain.ListViewSendTargets.Items.Clear()
            End If
            My.Settings.MessageDelivery = cmbBoxDelivery.Text.ToString
            frmMain.ChangeMessageDeliveryMode(My.Settings.MessageDelivery.ToUpper)
        End If

        ' Set the Predefined Group Files path
        If txtPredefinedGroupPath.Text.EndsWith("\") Then
            ' It does all is good
        Else
            ' Need to put on the final Slash
            txtPredefinedGroupPath.Text = txtPredefinedGroupPath.Text & "\"
        End If
        ' Check again to see if the directory Exists
        If Not Directory.Exists(txtPredefinedGroupPath.Text.ToString) Then
            ' doesn't exist so need to create it
            Directory.CreateDirectory(txtPredefinedGroupPath.Text.ToString)
        End If
        ' The path is saved only after it has gained its trailing backslash and the directory
        ' exists. This means frmMain can append file names straight onto
        ' gsPredefinedGroupFilePath.
        My.Settings.GroupFilePath = txtPredefinedGroupPath.Text.ToString
        frmMain.gsPredefinedGroupFilePath = txtPredefinedGroupPath.Text.ToString

        ' Set the Message Log path
        If txtMessageLogPath.Text.EndsWith("\") Then
            ' It does all is good
        Else
            ' Need to put on the final Slash
            txtMessageLogPath.Text = txtMessageLogPath.Text & "\"
        End If
        ' Check again to see if the directory Exists
        If Not Directory.Exists(txtMessageLogPath.Text.ToString) Then
            ' doesn't exist so need to create it
            Directory.CreateDirectory(txtMessageLogPath.Text.ToString)
        End If

        ' The message log path goes through the same steps as the group path. For example,
        ' "D:\Logs" is saved as "D:\Logs\" after the folder is created.
        My.Settings.MessageLogPath = txtMessageLogPath.Text.ToString
        frmMain.gsMessageLogFilePath = txtMessageLogPath.Text.ToString

        ' Logs View
        My.Settings.UseMessageLogs = chkMessageLogs.Checked
        ' This runs last so that the display refresh sees the UseMessageLogs value saved just
        ' above.
        frmMain.UpdateDisplayStyles()

    End Sub

    ''' <summary>
    ''' SetOptions runs before Close, so the settings are applied even though the form is then
    ''' dismissed.
    ''' </summary>
    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        SetOptions()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Changes already made with Apply or the Browse buttons are not undone here.
    ''' </summary>
    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        Me.Close()
    End Sub

    Private Sub butApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butApply.Click
        SetOptions()
    End Sub

    ''' <summary>
    ''' A chosen folder takes effect straight away in frmMain and My.Settings, without waiting for
    ''' OK or Apply. No directory check is needed because the dialog returns an existing folder.
    ''' </summary>
    Private Sub butBrowsePredefinedPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBrowsePredefinedPath.Click
        Dim frmFolderBrowse As New FolderBrowserDialog
        Dim result As DialogResult
        Dim sResult As String

        result = frmFolderBrowse.ShowDialog()
        If result = Windows.Forms.DialogResult.OK Then
            sResult = frmFolderBrowse.SelectedPath
            ' A drive root such as "C:\" already ends in a backslash. Any other folder gets one
            ' added, so this path matches what SetOptions stores.
            If sResult.Substring(sResult.Length - 1, 1) = "\" Then
                ' Fine everything is ok
            Else
                sResult = sResult & "\"
            End If

            frmMain.gsPredefinedGroupFilePath = sResult.ToString
            My.Settings.GroupFilePath = sResult.ToString
            txtPredefinedGroupPath.Text = sResult.ToString
        End If

    End Sub

    ''' <summary>
    ''' This does the same as the group path browser, but for the message log folder.
    ''' </summary>
    Private Sub butBrowseMessageLogPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBrowseMessageLogPath.Click
        Dim frmFolderBrowse As New FolderBrowserDialog
        Dim result As DialogResult
        Dim sResult As String

        result = frmFolderBrowse.ShowDialog()
        If result = Windows.Forms.DialogResult.OK Then
            sResult = frmFolderBrowse.SelectedPath
            If sResult.Substring(sResult.Length - 1, 1) = "\" Then
                ' Fine everything is ok
            Else
                sResult = sResult & "\"
            End If
            frmMain.gsMessageLogFilePath = sResult.ToString
            My.Settings.MessageLogPath = sResult.ToString
            txtMessageLogPath.Text = sResult.ToString
        End If
    End Sub

    Private Sub lnkPurchase_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkPurchase.LinkClicked
        frmMain.OpenWebAddress(frmMain.gsPurchaseURL.ToString)
    End Sub
    Private Sub lnkClients_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkClients.LinkClicked
        frmMain.OpenWebAddress(frmMain.gsPurchaseURL.ToString)
    End Sub

    Private Sub lnkFurtherInfo_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkFurtherInfo.LinkClicked
        frmMain.OpenWebAddress(frmMain.gsLicenseURL.ToString)
    End Sub

    ''' <summary>
    ''' Together with the KeyPress handler, marking every key as handled keeps the user from typing
    ''' into the ID box.
    ''' </summary>
    Private Sub txtTermixID_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTermixID.KeyDown
        e.Handled = True
    End Sub

    Private Sub txtTermixID_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTermixID.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' The registration form is filled from frmMain's ID and remaining days, then shown modelessly,
    ''' so this form stays usable.
    ''' </summary>
    Private Sub butActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butActivate.Click
        ' Activate User License
        frmRegisterSEND.txtTermixID.Text = frmMain.gsTermixID.ToString
        frmRegisterSEND.lblGenInfo.Text = "You currently have " & frmMain.giDaysLeft & " days remaining to try EvraFen.  You will need to Buy an Activation Code after that date." & vbCrLf & vbCrLf & "For more information see:  http://www.talnono.com"
        frmRegisterSEND.Show()
        frmRegisterSEND.Focus()
    End Sub

    ''' <summary>
    ''' If either field is left blank after OK, the dialog closes with no message. The key is
    ''' upper-cased before it is checked and stored, but the reference number is kept as typed.
    ''' </summary>
    Private Sub butRegisterClients_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butRegisterClients.Click
        ' Show Activation form for Clients
        If frmRegisterCLIENTS.ShowDialog = Windows.Forms.DialogResult.OK Then
            If Not frmRegisterCLIENTS.txtRefNumber.Text = "" Then
                If Not frmRegisterCLIENTS.txtLicenseKey.Text = "" Then
                    Dim sKey As String
                    Dim sRef As String
                    sKey = frmRegisterCLIENTS.txtLicenseKey.Text.ToUpper.ToString
                    sRef = frmRegisterCLIENTS.txtRefNumber.Text.ToString

                    ' A pack is written only if it passes validation and is not already listed.
                    ' WriteXMLACEClient then reloads the licence data before the success message
                    ' reads GetACEClientKeyQuantity and the registered total.
                    If IsClientKeyValid(sRef.ToString, sKey.ToString) Then
                        If Not DoesPackExist(sKey.ToString, sRef.ToString) Then
                            WriteXMLACEClient(sKey.ToString, sRef.ToString)
                            MessageBox.Show("The ACE Client License Pack with the details shown below has been registered." & vbCrLf & vbCrLf & "ACE Client License Key: " & sKey.ToString & vbCrLf & "Reference Number: " & sRef.ToString & vbCrLf & vbCrLf & "This has added " & GetACEClientKeyQuantity(sKey.ToString).ToString & " licenses.  Your Total ACE Clients Registered is now " & frmMain.giACEclientsRegistered.ToString, "ACE Client Licenses - Activation Successful", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        Else
                            frmMain.GeneralError("This ACE Client License Pack is already registered on this computer.", "If you require additional ACE Client Licenses please follow the Purchasing link.")
                        End If
                    Else
                        frmMain.GeneralError("The ACE Client License Pack did not Register Successfully", "Please try to enter your ACE Client License Pack details carefully as they appear on the Activation website.  If problems continue then please contact Talnono Design Studios")
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Walks frmMain.gsClientPacks, where each entry is "key:reference", stopping at the first
    ''' Nothing entry. In VB an empty string also equals Nothing, so a blank entry ends the walk
    ''' too. Both key and reference are compared case-insensitively.
    ''' </summary>
    Private Function DoesPackExist(ByVal skey As String, ByVal sref As String) As Boolean
        Dim I As Integer
        Dim info As String
        Dim result() As String

        Try
            I = 0
            info = frmMain.gsClientPacks(I)
            Do While Not info = Nothing
                ' An entry without a colon leaves result with one element, so result(1) throws and
                ' control goes to the Catch.
                result = Split(frmMain.gsClientPacks(I), ":")
                If skey.ToLower.ToString = result(0).ToLower.ToString And sref.ToLower.ToString = result(1).ToLower.ToString Then
                    Return True
                End If
                I = I + 1
                info = frmMain.gsClientPacks(I)
            Loop
            Return False
        Catch ex As Exception
            frmMain.LogError(ex, "DoesPackExist", 101283, "An error occured while checking duplicate ACE Client License Pack " & skey.ToString & " Reference " & sref.ToString, False)
            ' On any exception the function reports the pack as already present, so the caller
            ' shows the duplicate message and writes nothing.
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the whole ClientsPacks.key file under the Licenses folder next to the executable.
    ''' It writes every pack currently in gsClientPacks, then appends the new one, so each save
    ''' rewrites the full list rather than adding to the file.
    ''' </summary>
    Private Sub WriteXMLACEClient(ByVal sKey As String, ByVal sRef As String)
        Dim I As Integer
        Dim info As String
        Dim result() As String
        Dim objWriter As System.Xml.XmlTextWriter
        Try
            ' Writes ACE Client Licenses to XML File used in the licensing system

            I = 0
            ' With Nothing as the encoding, XmlTextWriter writes UTF-8 and replaces any existing
            ' file.
            objWriter = New System.Xml.XmlTextWriter(Application.StartupPath & "\Licenses\ClientsPacks.key", Nothing)

            objWriter.WriteStartDocument()

            objWriter.WriteStartElement("ACEClientPacks")
            info = frmMain.gsClientPacks(I)
            Do While Not info = Nothing
                ' Each stored "key:reference" entry becomes one Pack element with LicenseKey and
                ' ReferenceNumber children, in the same order as in the array.
                result = Split(frmMain.gsClientPacks(I), ":")

                objWriter.WriteStartElement("Pack")
                objWriter.WriteStartElement("LicenseKey")
                objWriter.WriteString(result(0).ToString)
                objWriter.WriteEndElement()
                objWriter.WriteStartElement("ReferenceNumber")
                objWriter.WriteString(result(1).ToString)
                objWriter.WriteEndElement()

                objWriter.WriteEndElement()
                I = I + 1
                info = frmMain.gsClientPacks(I)
            Loop

            'Write Current Client Key
            objWriter.WriteStartElement("Pack")
            objWriter.WriteStartElement("LicenseKey")
            objWriter.WriteString(sKey.ToString)
            objWriter.WriteEndElement()
            objWriter.WriteStartElement("ReferenceNumber")
            objWriter.WriteString(sRef.ToString)
            objWriter.WriteEndElement()

            ' This closes the new Pack. The next WriteEndElement closes the ACEClientPacks root.
            objWriter.WriteEndElement()

            objWriter.WriteEndElement()

            objWriter.WriteEndDocument()
            objWriter.Close()

            'Load the latest version of the license file
            frmMain.LoadACEClientLicenses()

        Catch ex As Exception
            ' If writing fails, control jumps here, so LoadACEClientLicenses is skipped and the
            ' in-memory pack list is not reloaded.
            frmMain.LogError(ex, "WriteXMLACEClient", 101282, "An error occured while writing the ACE Client License File", False)
        End Try

    End Sub

    ''' <summary>
    ''' First requires GetACEClientKeyQuantity to give a positive count. It then checks four single
    ''' characters of the key against the third-from-last and last characters of the reference, all
    ''' four through Decode_ReferenceNumber. If the quantity is zero or less, the If is skipped and
    ''' the function returns its default value, False.
    ''' </summary>
    Public Function IsClientKeyValid(ByVal sRefNumber As String, ByVal sKey As String) As Boolean
        ' Returns True if Key being passed is Valid

        Dim iQuant As Integer
        ' These character substrings are put into Integer variables by implicit conversion. A
        ' non-digit throws, and the Catch turns that into False.
        Dim iRefLastNum As Integer
        Dim iRefNum As Integer
        Dim iFirstKeyNum As Integer
        Dim iSecKeyNum As Integer
        Dim iThirdKeyNum As Integer
        Dim iFourthKeyNum As Integer

        Try
            ' Get the Quantity of Clients being registered
            iQuant = GetACEClientKeyQuantity(sKey)

            If iQuant > 0 Then
                ' Valid Quantity found to continue with processing
                ' Get last Digit of the Reference Number
                iRefLastNum = sRefNumber.Substring(sRefNumber.Length - 1, 1).ToString
                ' Get 3rd to last digit of the Reference Number
                iRefNum = sRefNumber.Substring(sRefNumber.Length - 3, 1).ToString

                ' Get Key numbers to compare
                iFirstKeyNum = sKey.Substring(0, 1)
                ' Substring is zero-based, so the four key characters compared are the 1st, 3rd,
                ' 8th and 10th. A key shorter than ten characters, or a reference shorter than
                ' three, throws and is rejected through the Catch.
                iSecKeyNum = sKey.Substring(2, 1)
                iThirdKeyNum = sKey.Substring(7, 1)
                iFourthKeyNum = sKey.Substring(9, 1)

                ' Now Decode Reference to see if valid refrence number
                If Decode_ReferenceNumber(iFirstKeyNum, iRefNum) Then
                    If Decode_ReferenceNumber(iSecKeyNum, iRefLastNum) Then
                        If Decode_ReferenceNumber(iThirdKeyNum, iRefNum) Then
                            If Decode_ReferenceNumber(iFourthKeyNum, iRefLastNum) Then
                                Return True
                            Else
                                Return False
                            End If
                        Else
                            Return False
                        End If
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            End If

        Catch ex As Exception
            frmMain.LogError(ex, "IsClientKeyValid", 101281, "An error occured while processing the key: " & sKey.ToString & " with Reference: " & sRefNumber.ToString, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Passes when the two digits are equal, or when iClientNumber is one above iRef. The case iRef
    ''' 9 with iClientNumber 0 is also accepted, which carries that one-above rule past 9. For
    ''' example, (5,5), (6,5) and (0,9) pass, while (4,5) fails.
    ''' </summary>
    Private Function Decode_ReferenceNumber(ByVal iClientNumber As Integer, ByVal iRef As Integer) As Boolean
        ' Returns True if Client Number and Refernce number correlate
        If iRef = 9 AndAlso iClientNumber = 0 Then
            Return True
        End If
        If iClientNumber = iRef Or iClientNumber - 1 = iRef Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Mid is one-based, so the key's 2nd, 5th, 6th and 9th characters give the thousands,
    ''' hundreds, tens and ones places. A value of -1 marks a place as unused, and the number is
    ''' built by joining the digit strings in the order ones, tens, hundreds, thousands, which VB
    ''' then converts to the Integer result.
    ''' </summary>
    Public Function GetACEClientKeyQuantity(ByVal sKey As String) As Integer
        ' Returns the quantity of Clients that the key is licensing

        Try

            Dim iThousands As Integer
            Dim iHundreds As Integer
            Dim iTens As Integer
            Dim iOnes As Integer

            iThousands = ConvertNum(Mid(sKey, 2, 1))
            iHundreds = ConvertNum(Mid(sKey, 5, 1))
            iTens = ConvertNum(Mid(sKey, 6, 1))
            iOnes = ConvertNum(Mid(sKey, 9, 1))

            If iThousands = -1 Then
                If iHundreds = -1 Then
                    If iTens = -1 Then
                        ' If only the ones place is in use, its value is returned directly.
                        Return iOnes
                    Else
                        ' For example, if the ones place gives 2 and the tens gives 1, with the
                        ' other two places -1, the string is "21" and the result is 21.
                        Return (iOnes.ToString & iTens.ToString)
                    End If
                Else
                    Return (iOnes.ToString & iTens.ToString & iHundreds.ToString)
                End If
            Else
                Return (iOnes.ToString & iTens.ToString & iHundreds.ToString & iThousands.ToString)
            End If
        Catch ex As Exception
            frmMain.LogError(ex, "GetACEClientKeyQuantity", 101280, "An error occured while processing the key: " & sKey.ToString, False)
            ' A zero quantity makes IsClientKeyValid reject the key.
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Maps one key letter to a digit, or to -1 for an unused place. A character matched by no Case
    ''' reaches End Function and returns the Integer default, 0.
    ''' </summary>
    Private Function ConvertNum(ByVal sChar As Char) As Integer
        Select Case sChar
            Case Is = "B" : Return 0
            Case Is = "C" : Return 1
            Case Is = "D" : Return 0
            Case Is = "E" : Return 1
            Case Is = "F" : Return 2
            Case Is = "G" : Return 3
            Case Is = "H" : Return 2
            Case Is = "I" : Return 3
            Case Is = "J" : Return 4
            Case Is = "K" : Return 5
            Case Is = "L" : Return 4
            Case Is = "M" : Return 5
            Case Is = "N" : Return 6
            Case Is = "P" : Return 6
            Case Is = "Q" : Return 7
            Case Is = "R" : Return 8
            Case Is = "S" : Return 9
            Case Is = "T" : Return 8
            Case Is = "U" : Return 9
            Case Is = "X" : Return -1
            Case Is = "Y" : Return 7
            Case Is = "V", Is = "W" : Return 0
        End Select
    End Function

    Private Sub lnkOptionsMDM_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkOptionsMDM.LinkClicked
        'Provides a link to an explanation of the Message Delivery Modes
        frmMain.OpenWebAddress(frmMain.gsMessageDeliveryModeExplained.ToString)
    End Sub

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Only the exact texts "Multicast" and "Unicast" change the ping controls. Any other text
    ''' leaves them enabled or disabled as they were.
    ''' </summary>
    Private Sub cmbBoxDelivery_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBoxDelivery.SelectedIndexChanged
        ' If Multicast selected disable Unicast Ping Options
        If cmbBoxDelivery.Text.ToString = "Multicast" Then
            chkUnicastPing.Enabled = False
            lblUNicastPing.Enabled = False
        End If
        ' If Unicast selected enable Unicast Ping Options
        If cmbBoxDelivery.Text.ToString = "Unicast" Then
            chkUnicastPing.Enabled = True
            lblUNicastPing.Enabled = True
        End If
    End Sub
End Class
