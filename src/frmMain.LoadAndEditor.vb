Imports System.Windows

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'This code persists the Form Location of the normal window state when the Form is closed

        My.Settings.FormLocation = If(Me.WindowState = FormWindowState.Normal, Me.Location, Me.RestoreBounds.Location)
    End Sub

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        WriteToDebugLog("*********** EvraFen Loading: v" & My.Application.Info.Version.ToString)
        ' Size is bound to the setting and saved as it changes, while Location is only written
        ' back in FormClosing.
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Size", My.Settings, "FormSize", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Location = My.Settings.FormLocation

        'First detect if the license is expired...
        If gEntLicense.IsExpired = True Then
            ' The expired licence only produces a warning; loading continues.
            GeneralError("Your EvraFen Enterprise License has expired.  You will no longer be able to utilise Enterprise License features.", "You will need to Purchase a permanent Enterprise License from Sample Vendor Ltd.  Please email support@vendor.example for further advice.")
            WriteToDebugLog("Enterprise License Expired: " & gEntLicense.ExpireDateTime.ToShortDateString)
        End If

        DoRegistrationChecks() 'Need to check if the App has been registered or not
        SetPredefinedGroupPath()
        SetMessageLogFilePath()

        'Check to see if a command line exists...
        Const SEND_FLAG As String = "/SEND"
        ' Element 0 is the program path. The file is expected in element 1 and the optional /SEND
        ' flag in element 2. The flag only counts when the file exists, and it matches in any
        ' case.
        Dim sArgs() As String = Environment.GetCommandLineArgs()
        If sArgs.Length > 1 Then
            'First check that this is an existing file...
            If IO.File.Exists(sArgs(1)) Then
                'This is a file object therefore we can use this file...
                'Check if a 3rd field exists containing the /SEND tag to force a SEND operation from the Command Line...
                If sArgs.Length > 2 Then
                    If sArgs(2).ToUpper = SEND_FLAG Then
                        gbAutoSendMessage = True
                    End If
                End If
            End If
        End If

        Me.Text = "EvraFen - Untitled"
        gsCurrentFileName = "~Untitled~"
        gbHasDocumentChanged = False
        ' Resets the editor to a blank message before the targeting controls are set up.
        butCreateMessage_Click(Me, e)
        gsTargetMode = "GROUPS"
        adTab.Visible = True
        adTab.Dock = System.Windows.Forms.DockStyle.Fill
        lstViewGroups.Visible = False
        lstViewGroups.Dock = System.Windows.Forms.DockStyle.Fill

        SwitchTargetingMode()

        GetComputerDomain()
        gbIsADavailable = IsActiveDirectoryAvailable()
        WriteToDebugLog("gbIsADavailable=" & gbIsADavailable.ToString)
        If gbIsADavailable = False Then
            WriteToDebugLog("Active Directory is Not Available, inform the user")
            'We need to display a warning that Active Directory Tree cannot be accessed. Do you want to continue?
            If gbAutoSendMessage = False Then
                Select Case MessageBox.Show("EvraFen was not able to access Active Directory information.  Most of the live targeting features of EvraFen will be unavailable without Active Directory.  Do you wish to continue?", "EvraFen - Information", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                    Case DialogResult.Yes
                    Case Else
                        ' Exit only asks the message loop to end, so the rest of Load is skipped here.
                        Application.Exit()
                        Exit Sub
                End Select
            End If
        End If
        gpenDashed.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid

        'make sure we persist on start-up the shape if Custom Style shape was set in the Advanced tab...
        If cmbBoxAdvStyle.Text = "Custom" Then
            ' A Custom style restores and redraws the saved rectangle; other styles keep whatever
            ' shape is already set.
            gshapeRectangle = My.Settings.AdvCustomRectangle
            DrawRectangleWindow(gshapeRectangle)
        End If

        'Workaround to resize correctly the first time the form is loaded...
        alertTab.SelectedTab = alertAdvancedTab
        ' Showing the Advanced tab once and refreshing forces its layout. Selecting the Message
        ' tab again leaves the editor in front.
        Me.Refresh()
        alertTab.SelectedTab = alertMessageTab

        'CHECK IF CURRENT USER HAS SUFFICIENT SECURITY PRIVILEGES...

        RunADSecurityChecks()

        'CHECK THE SETTING for THE DEFAULT MESSAGE DELIVERY OPERATING MODE and SET IT ALL UP ON THE FORM...
        ChangeMessageDeliveryMode(My.Settings.MessageDelivery.ToUpper)

        ' BuildDisplayLogonSummary runs in both branches. Only the enabled state of the login
        ' controls depends on the checkbox.
        If chkadvShowAtLogin.Checked = True Then
            'Enable Show At Login dates
            BuildDisplayLogonSummary()
            DateTimePicker1.Enabled = True
            lblAdvExpiresDate.Enabled = True
            chkadvCurrentLoginTargets.Enabled = True
            chkadvDisplayEveryLogin.Enabled = True
        Else
            'Disable SHOW AT LOGIN
            BuildDisplayLogonSummary()
            DateTimePicker1.Enabled = False
            lblAdvExpiresDate.Enabled = False
            chkadvCurrentLoginTargets.Enabled = False
            chkadvDisplayEveryLogin.Enabled = False
        End If

        'reset the default DateTimePicker1 to the current date/time like @login...

        DateTimePicker1.Value = Date.Now
        ' The final value is midnight at the start of tomorrow. For example, starting at any time
        ' on the 5th gives the 6th at 00:00.
        DateTimePicker1.Value = Date.Today.AddDays(1)
        'Now determine if there are command line options...
        CommandLineProcessing()

        ' Sending happens last, after the settings, delivery mode and command-line options have
        ' been applied.
        If gbAutoSendMessage = True Then
            butSendSEND_Click(Me, e)
        End If
    End Sub

    Private Sub ToggleStyle(ByVal style As FontStyle)

        ' Get start position and length of selection
        Dim nStart As Integer = rtbAlert.SelectionStart
        ' The length counts the characters to visit; an empty selection skips the loop.
        Dim nLength As Integer = rtbAlert.SelectionLength
        Try
            ' Toggle specified font style for each char in selection
            Dim i As Integer = 0
            ' Each character is restyled on its own because SelectionFont is Nothing when the
            ' selection mixes fonts. Xor flips the bit per character, so a half-bold selection
            ' stays mixed with the bold and plain parts swapped.
            Do Until i = nLength
                ' A one-character selection is set first; setting SelectionStart afterwards keeps
                ' that length.
                rtbAlert.SelectionLength = 1
                rtbAlert.SelectionStart = nStart + i
                rtbAlert.SelectionFont = New Font(rtbAlert.SelectionFont, _
                rtbAlert.SelectionFont.Style Xor style)
                i += 1
            Loop

            ' Restore start position and length of selection
            rtbAlert.SelectionStart = nStart
            ' Restores the user's original selection so the toggle does not visibly move it.
            rtbAlert.SelectionLength = nLength
        Catch ex As Exception

        End Try
    End Sub

    Private Sub butBold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBold.Click
        ToggleStyle(FontStyle.Bold)
    End Sub

    Private Sub butItalic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butItalic.Click
        ToggleStyle(FontStyle.Italic)
    End Sub

    Private Sub butUnderline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butUnderline.Click
        ToggleStyle(FontStyle.Underline)
    End Sub

    Private Sub butFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butFont.Click
        FontDialog.ShowApply = True
        If (FontDialog.ShowDialog() = Windows.Forms.DialogResult.OK) Then rtbAlert.SelectionFont = FontDialog.Font
    End Sub

    Private Sub butColour_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butColour.Click
        With ColorDialog
            .AllowFullOpen = True
            .AnyColor = True
            .SolidColorOnly = False
        End With
        ' The dialog starts from the control's default text colour, not the colour of the current
        ' selection.
        ColorDialog.Color = rtbAlert.ForeColor
        If (ColorDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            rtbAlert.SelectionColor = ColorDialog.Color
            ' The button face acts as a swatch. SelectionChanged resets it to the colour at the
            ' caret.
            butColour.BackColor = ColorDialog.Color
        End If
    End Sub

    Private Sub rtbAlert_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtbAlert.SelectionChanged
        ' Make sure buttons reflect current font style
        ' SelectionFont is Nothing for a mixed-font selection, so reading Style throws and the
        ' remaining buttons keep their previous state.
        Try
            butColour.BackColor = rtbAlert.SelectionColor
            ' Set state of character attributes buttons
            If rtbAlert.SelectionFont.Bold Then
                butBold.Checked = True
            Else
                butBold.Checked = False
            End If
            If rtbAlert.SelectionFont.Italic Then
                butItalic.Checked = True
            Else
                butItalic.Checked = False
            End If
            If rtbAlert.SelectionFont.Underline Then
                butUnderline.Checked = True
            Else
                butUnderline.Checked = False
            End If

            'Make sure the bullets button reflects the current state
            If rtbAlert.SelectionBullet = True Then
                butBullets.Checked = True
            Else
                butBullets.Checked = False
            End If

            ' Set state of alignment buttons
            If rtbAlert.SelectionAlignment = HorizontalAlignment.Left Then
                butLeft.Checked = True
                butCentre.Checked = False
                butRight.Checked = False
            End If
            If rtbAlert.SelectionAlignment = HorizontalAlignment.Right Then
                butLeft.Checked = False
                butCentre.Checked = False
                butRight.Checked = True
            End If
            If rtbAlert.SelectionAlignment = HorizontalAlignment.Center Then
                butLeft.Checked = False
                butCentre.Checked = True
                butRight.Checked = False
            End If
        Catch
        End Try

    End Sub
    Private Sub butLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butLeft.Click
        rtbAlert.SelectionAlignment = HorizontalAlignment.Left
        butCentre.Checked = False
        butRight.Checked = False
    End Sub

    Private Sub butCentre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCentre.Click
        rtbAlert.SelectionAlignment = HorizontalAlignment.Center
        butLeft.Checked = False
        butRight.Checked = False
    End Sub

    Private Sub butRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butRight.Click
        rtbAlert.SelectionAlignment = HorizontalAlignment.Right
        butCentre.Checked = False
        butLeft.Checked = False
    End Sub

    Private Sub butBullets_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBullets.Click
        If butBullets.Checked Then
            ' BulletIndent is in pixels and is set again each time bullets are turned on.
            rtbAlert.BulletIndent = 10
            rtbAlert.SelectionBullet = True
        Else
            rtbAlert.SelectionBullet = False
        End If

    End Sub

    Private Sub UndoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UndoToolStripMenuItem.Click
        rtbAlert.Undo()
    End Sub

    Private Sub RedoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedoToolStripMenuItem.Click
        rtbAlert.Redo()
    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        rtbAlert.Paste()

    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        rtbAlert.Copy()

    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click
        rtbAlert.Cut()
    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click
        rtbAlert.SelectAll()
    End Sub

    Private Sub InsertPictureToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertPictureToolStripMenuItem.Click
        ' Both insert-picture menu items share the toolbar button's dialog and paste logic.
        butImage_Click(Me, e)
    End Sub

    ''' <summary>
    ''' These second menu items delegate to the first set so each command's behaviour lives in one
    ''' handler.
    ''' </summary>
    Private Sub CutToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem1.Click
        CutToolStripMenuItem_Click(Me, e)
    End Sub

    Private Sub CopyToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem1.Click
        CopyToolStripMenuItem_Click(Me, e)
    End Sub

    Private Sub PasteToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem1.Click
        PasteToolStripMenuItem_Click(Me, e)
    End Sub

    Private Sub butImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butImage.Click
        With OpenFileDialog

            .Title = "EvraFen - Insert Image File"
            .DefaultExt = "*.jpg"
            .Filter = "JPEG Files|*.jpg|GIF Files|*.gif|Bitmap Files|*.bmp"
            .FilterIndex = 1
            ' Clearing the name lets an empty FileName after the dialog mean it was cancelled.
            .FileName = ""

            .ShowDialog()

            'Exit here if no file selected (probably cancelled dialog)
            If OpenFileDialog.FileName = "" Then Exit Sub

            Dim sFileName As String = OpenFileDialog.FileName

            Dim itmImage As Image

            Try

                itmImage = Image.FromFile(sFileName)
                ' The picture is inserted through the clipboard, so anything the user had copied
                ' is replaced.
                Clipboard.SetDataObject(itmImage)

                'Check if the Paste Command is available in the RichTextBox using the image data object in the clipboard (use a generic BitMap format)

                Dim itmFormat As DataFormats.Format = DataFormats.GetFormat(DataFormats.Bitmap)

                ' If the box cannot paste a bitmap, nothing is inserted and no message is shown.
                If rtbAlert.CanPaste(itmFormat) Then
                    'Yes Fine so do a paste operation here
                    rtbAlert.Paste(itmFormat)
                End If


            Catch ex As Exception

                ' Reached when the file cannot be loaded as an image or the clipboard call fails.
                MessageBox.Show("Unable to insert image format selected.  Please make sure the image format is valid and try again.", "EvraFen - Paste Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub


            End Try

        End With
    End Sub

    Private Sub InsertPictureToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertPictureToolStripMenuItem1.Click
        butImage_Click(Me, e)
    End Sub

End Class
