' Manages the target list and the advanced alert editing tab of frmMain. Directory selections
' reach PopulateTargetList, which rejects duplicates through CheckExistingTargets and then appends
' a four-column row: name, type, domain, detail. Each type is tied to an icon index from 0 to 5,
' and the remove context menu uses the same index to pick its image. The preview window's geometry
' lives in shared fields (gshapeRectangle and the gRect body, title and close fields) that the
' style combo, the drag handlers and the Paint handler all read and write, and the Custom position
' persists in My.Settings. Almost every edit ends with AlertDocumentChanged, and errors go through
' LogError to a message box and the debug log.
Imports Microsoft.Win32
Imports System.IO
Imports System.Threading
Imports System.Math
Imports System.Management
Imports System.EventArgs
Imports System.Net.Sockets
Imports System.Security.AccessControl
Imports System.DirectoryServices
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    Private Sub butADindividualAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butADindividualAdd.Click

        'Adds individuals to the targetlist

        Dim lstViewItem As ListViewItem

        If lstViewADindividual.SelectedItems.Count = 0 Then

        Else
            ' The image index tells the two kinds of row apart: 4 is a computer and 5 is a user,
            ' the same indexes PopulateTargetList assigns. Rows with any other icon are skipped.
            ' Passing True for bWarn makes each duplicate raise its own information box.
            For Each lstViewItem In lstViewADindividual.SelectedItems

                Dim nodeImageString As String
                nodeImageString = lstViewItem.ImageIndex.ToString

                If nodeImageString = "4" Then
                    ' A computer gets the fixed detail "Computer Account", while a user takes its
                    ' detail from column 3. This matters because the detail is part of the
                    ' duplicate check.
                    PopulateTargetList(lstViewItem.Text, "Computer", lstViewItem.SubItems(2).Text.ToString, "Computer Account", lstViewTargets, True)
                ElseIf nodeImageString = "5" Then
                    PopulateTargetList(lstViewItem.Text, "User", lstViewItem.SubItems(2).Text.ToString, lstViewItem.SubItems(3).Text.ToString, lstViewTargets, True)

                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Forwards the context menu command to the add handler of whichever directory tab is showing,
    ''' so the menu and the buttons share one code path. The branch is chosen by the tab caption, so
    ''' these strings must match the tab text exactly. A caption with no matching branch does
    ''' nothing.
    ''' </summary>
    Private Sub AddADContextMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddADContextMenu.Click


        Dim strTabName As String

        strTabName = adTab.SelectedTab.Text.ToString


        If strTabName = "Groups" Then

            butADGroupAdd_Click(Me, e)

        ElseIf strTabName = "Sites" Then

            butSiteAdd_Click(Me, e)

        ElseIf strTabName = "Domains" Then

            butDomainAdd_Click(Me, e)

        ElseIf strTabName = "Computer/User" Then

            butADindividualAdd_Click(Me, e)

        ElseIf strTabName = "Citrix/Terminal Servers" Then

        End If

    End Sub

    ''' <summary>
    ''' Removes one row and marks the alert document as changed. butRemove_Click calls it once per
    ''' selected row.
    ''' </summary>
    Public Function RemoveFromTargetList(ByVal lstViewItem As ListViewItem, ByVal lstViewTarget As ListView) As Boolean

        'Removes selected items from a target listview

        lstViewTarget.Items.Remove(lstViewItem)

        AlertDocumentChanged()

    End Function

    ''' <summary>
    ''' Adds a target row only when CheckExistingTargets finds no row with the same name, type,
    ''' domain and detail. Each case passes the icon index for its type: Group 0, Site 1, Domain 2,
    ''' Organizational Unit 3, Computer 4, User 5. lstViewTargets_MouseDown relies on those same
    ''' indexes. Any exception is logged under number 101247 as a UI-thread call, so the cursor and
    ''' status bar are reset afterwards.
    ''' </summary>
    Public Function PopulateTargetList(ByVal sName As String, ByVal sType As String, ByVal sDomain As String, ByVal sDetail As String, ByVal lstViewTarget As ListView, ByVal bWarn As Boolean) As Boolean
        'Moves targets to the targetlist
        Dim i As Integer
        Try
            ' A duplicate is rejected here before anything is added, so AlertDocumentChanged fires
            ' only when a row is really appended.
            If CheckExistingTargets(sName, sType, sDetail, sDomain, lstViewTarget, bWarn) = False Then 'Check if listitem exists

                Select Case sType
                    Case "Group"

                        ' Items.Add returns the new item, and its Index is kept so the type,
                        ' domain and detail subitems can be attached as columns 1 to 3.
                        i = lstViewTarget.Items.Add(sName.ToString, 0).Index
                        lstViewTarget.Items.Item(i).SubItems.Add(sType)
                        lstViewTarget.Items.Item(i).SubItems.Add(sDomain)
                        lstViewTarget.Items.Item(i).SubItems.Add(sDetail)

                    Case "Site"

                        i = lstViewTarget.Items.Add(sName.ToString, 1).Index
                        lstViewTarget.Items.Item(i).SubItems.Add(sType)
                        lstViewTarget.Items.Item(i).SubItems.Add(sDomain)
                        lstViewTarget.Items.Item(i).SubItems.Add(sDetail)

                    Case "Domain"

                        i = lstViewTarget.Items.Add(sName.ToString, 2).Index
                        lstViewTarget.Items.Item(i).SubItems.Add(sType)
                        lstViewTarget.Items.Item(i).SubItems.Add(sDomain)
                        lstViewTarget.Items.Item(i).SubItems.Add(sDetail)

                    Case "Organizational Unit"

                        i = lstViewTarget.Items.Add(sName.ToString, 3).Index
                        lstViewTarget.Items.Item(i).SubItems.Add(sType)
                        lstViewTarget.Items.Item(i).SubItems.Add(sDomain)
                        lstViewTarget.Items.Item(i).SubItems.Add(sDetail)

                    Case "Computer"

                        i = lstViewTarget.Items.Add(sName.ToString, 4).Index
                        lstViewTarget.Items.Item(i).SubItems.Add(sType)
                        lstViewTarget.Items.Item(i).SubItems.Add(sDomain)
                        lstViewTarget.Items.Item(i).SubItems.Add(sDetail)

                    Case "User"

                        i = lstViewTarget.Items.Add(sName.ToString, 5).Index
                        lstViewTarget.Items.Item(i).SubItems.Add(sType)
                        lstViewTarget.Items.Item(i).SubItems.Add(sDomain)
                        lstViewTarget.Items.Item(i).SubItems.Add(sDetail)
                End Select

                ' Subitem colours only take effect once UseItemStyleForSubItems is False. After
                ' that, the type column shows green and the domain and detail columns show grey.
                lstViewTarget.Items.Item(i).UseItemStyleForSubItems = False
                lstViewTarget.Items.Item(i).SubItems(1).ForeColor = Color.Green
                lstViewTarget.Items.Item(i).SubItems(2).ForeColor = Color.Gray
                lstViewTarget.Items.Item(i).SubItems(3).ForeColor = Color.Gray

                AlertDocumentChanged()

            End If

        Catch ex As Exception

            LogError(ex, "PopulateTargetList", 101247, "An error occured adding a " & sType & " to the target list.", False)

        End Try

    End Function

    ''' <summary>
    ''' Removes every selected row in lstViewTargets. When nothing is selected, nothing happens. The
    ''' context menu's remove command reuses this handler.
    ''' </summary>
    Private Sub butRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butRemove.Click

        'Removes selected items from the targetlist

        Dim lstViewItem As ListViewItem
        Dim lstViewTarget As ListView

        lstViewTarget = lstViewTargets

        If lstViewTarget.SelectedItems.Count = 0 Then


        Else
            For Each lstViewItem In lstViewTarget.SelectedItems
                RemoveFromTargetList(lstViewItem, lstViewTarget)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Prepares the remove menu item before the context menu opens. The item under the pointer is
    ''' found by a hit test. A click on empty space hides the command. A click on a row sets the
    ''' command's caption and icon from that row's type column.
    ''' </summary>
    Private Sub lstViewTargets_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstViewTargets.MouseDown

        'Displays the context menu to remove an item from the target list.

        Dim selectedItem As ListViewItem = lstViewTargets.GetItemAt(e.X, e.Y)

        If selectedItem Is Nothing Then
            RemoveADContextMenu.Visible = False
            Exit Sub
        End If

        Dim strImageType As String = selectedItem.SubItems(1).Text.ToString

        ' The type text picks the same image index that PopulateTargetList gave the row, so the
        ' menu icon matches the row icon. A type outside the six known values leaves the caption
        ' and icon as they were from the previous click.
        If strImageType = "Group" Then

            RemoveADContextMenu.Text = "Remove Group """ & selectedItem.SubItems(0).Text & """ from Selected Targets"
            RemoveADContextMenu.Image = ImageList.Images(0)

        ElseIf strImageType = "Site" Then

            RemoveADContextMenu.Text = "Remove Site """ & selectedItem.SubItems(0).Text & """ from Selected Targets"
            RemoveADContextMenu.Image = ImageList.Images(1)

        ElseIf strImageType = "Domain" Then

            RemoveADContextMenu.Text = "Remove Domain """ & selectedItem.SubItems(0).Text & """ from Selected Targets"
            RemoveADContextMenu.Image = ImageList.Images(2)

        ElseIf strImageType = "Organizational Unit" Then

            RemoveADContextMenu.Text = "Remove OU """ & selectedItem.SubItems(0).Text & """ from Selected Targets"
            RemoveADContextMenu.Image = ImageList.Images(3)

        ElseIf strImageType = "Computer" Then

            RemoveADContextMenu.Text = "Remove Computer """ & selectedItem.SubItems(0).Text & """ from Selected Targets"
            RemoveADContextMenu.Image = ImageList.Images(4)

        ElseIf strImageType = "User" Then

            RemoveADContextMenu.Text = "Remove User """ & selectedItem.SubItems(0).Text & """ from Selected Targets"
            RemoveADContextMenu.Image = ImageList.Images(5)

        End If


        RemoveADContextMenu.Visible = True

        Exit Sub


    End Sub

    ''' <summary>
    ''' Removes the whole current selection through butRemove_Click, not only the row that was
    ''' hit-tested.
    ''' </summary>
    Private Sub RemoveADContextMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveADContextMenu.Click

        butRemove_Click(Me, e)

    End Sub

    ''' <summary>
    ''' Returns True when a row matches all four fields. Name and type are compared without regard
    ''' to case, but domain and detail must match exactly. For example, "PC01"/"Computer" matches an
    ''' existing "pc01"/"computer" row only if the domain text is identical in case as well. An
    ''' empty list returns False at once. On a match with bWarn set, an information box is shown
    ''' before returning.
    ''' </summary>
    Public Function CheckExistingTargets(ByVal sName As String, ByVal sType As String, ByVal sDetail As String, ByVal sDomain As String, ByVal lstViewMain As ListView, ByVal bWarn As Boolean) As Boolean

        'Checks if a target already exists on the targetlist

        Dim lstViewTarget As ListView
        Dim lstItem As ListViewItem

        lstViewTarget = lstViewMain

        If lstViewTarget.Items.Count = 0 Then

            Return False

        Else

            For Each lstItem In lstViewTarget.Items

                ' The nested checks stop at the first row that matches all four fields, so the
                ' warning appears at most once per call.
                If sName.ToLower = lstItem.Text.ToLower AndAlso sType.ToLower = lstItem.SubItems.Item(1).Text.ToLower Then
                    If lstItem.SubItems.Item(2).Text = sDomain Then
                        If lstItem.SubItems.Item(3).Text = sDetail Then
                            If bWarn = True Then
                                GeneralError("This " & sType.ToString & " (" & sName.ToString & " " & sDetail & ") already exists in the Selected Targets List.", "No action is required as this " & sType.ToString & " is already listed to receive the message.")
                            End If

                            Return True

                        End If
                    End If
                End If

            Next


            Return False

        End If

    End Function

    ''' <summary>
    ''' Shows an information box made of the problem text and a suggested remedy. It then puts the
    ''' cursor, progress bar and status label back to idle, so a caller that abandons an operation
    ''' leaves the form ready.
    ''' </summary>
    Public Sub GeneralError(ByVal sError As String, ByVal sAdvice As String)
        MessageBox.Show(sError & vbNewLine & vbLf & vbLf & "Possible Solution:" & vbNewLine & sAdvice, "EvraFen - Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Me.Cursor = Cursors.Default
        ToolStripProgressBar.Value = 0
        lblBottomStatus.Text = "Ready"

    End Sub

    ''' <summary>
    ''' Reports an exception in one of two ways, depending on the ErrorReporting setting. When
    ''' reporting is on, a Yes/No box defaults to No; answering Yes opens a web page whose query
    ''' carries only the error number and the application version. When reporting is off, a plain OK
    ''' box suggests turning reporting on. Both paths write the full detail to the debug log.
    ''' bCrossThreadCall must be True when the caller is not on the UI thread, because the reset at
    ''' the end touches controls, and WinForms only allows that from the thread that created them.
    ''' </summary>
    Public Sub LogError(ByVal errMessage As Exception, ByVal sRoutine As String, ByVal iErrNumber As Integer, ByVal sTextDescription As String, ByVal bCrossThreadCall As Boolean)
        Dim Result As MsgBoxResult
        Dim sError As String

        If My.Settings.ErrorReporting = True Then
            Result = MessageBox.Show(sTextDescription & vbNewLine & _
                        vbLf & "Talnono Design Studios would like to be notified about this error." & _
                        vbNewLine & vbLf & "Details are:" & vbNewLine & "Error Number: " & iErrNumber.ToString & _
                        vbNewLine & "Message: " & errMessage.Message.ToString & vbNewLine & "Routine: " & sRoutine.ToString & vbNewLine & vbNewLine & "Please click Yes below to inform us about this error, " & _
                        "the only information collected is the Error number as specified above and the EvraFen Version number.  This is so we can monitor re-occuring faults and provide a better service.  " & _
                        "If you do not wish to inform us then please select No.", "EvraFen - Error", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button2, _
                        MessageBoxOptions.DefaultDesktopOnly, False)

            If Result = MsgBoxResult.Yes Then
                OpenWebAddress("http://webform.talnono.example/errReport.aspx?errorcode=" & iErrNumber.ToString & "&ver=" & My.Application.Info.Version.ToString)
            End If
        Else
            MessageBox.Show(sTextDescription & vbNewLine & vbNewLine & "Message: " & errMessage.Message.ToString & vbNewLine & "If you would like more Information/Help on this error please enable """ & "Error Reporting to Talnono Design Studios" & """ in General Options.", "EvraFen - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If

        ' The log entry holds more than the dialogs show: the description, the exception's full
        ' ToString and its stack trace, framed by separator lines.
        sError = "ERROR ENCOUNTERED: " & errMessage.Message.ToString & " (Detail Below)" & vbNewLine & _
                    "------------------------------------------------" & vbNewLine & _
                    "Routine: " & sRoutine.ToString & vbNewLine & _
                    "Error Number: " & iErrNumber.ToString & vbNewLine & _
                    "Text Desc: " & sTextDescription.ToString & vbNewLine & vbNewLine & _
                    errMessage.ToString & vbNewLine & _
                    "ErrorStack: " & errMessage.StackTrace.ToString & vbNewLine & vbNewLine & _
                    "------------------------------------------------" & vbNewLine

        WriteToDebugLog(sError.ToString)

        ' Only a UI-thread caller gets the cursor, progress bar and status label reset. A
        ' cross-thread caller leaves them untouched.
        If bCrossThreadCall = False Then

            Me.Cursor = Cursors.Default
            ToolStripProgressBar.Value = 0
            lblBottomStatus.Text = "Ready"

        Else

        End If

    End Sub

    ''' <summary>
    ''' Empties the bar and then sets its range to iMax steps, so the next run starts from zero.
    ''' </summary>
    Public Sub ResetProgressBar(ByVal iMax As Integer)

        ToolStripProgressBar.Value = 0
        ToolStripProgressBar.Maximum = iMax
    End Sub

    ''' <summary>
    ''' Updates the heading and help text for the chosen directory tab according to the
    ''' MessageDelivery setting. For Groups, Sites and Domains, it also moves focus to that tab's
    ''' search button. Unicast texts explain that users cannot be targeted, and the Computer/User
    ''' title gains an asterisk. A setting other than "Multicast" or "Unicast" leaves the labels
    ''' unchanged.
    ''' </summary>
    Private Sub adTab_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles adTab.MouseClick

        'MULTICAST
        If My.Settings.MessageDelivery = "Multicast" Then

            Select Case adTab.SelectedTab.Text.ToString
                Case "Groups"
                    lblTargetTitle.Text = "Groups"
                    lblTargetInfo.Text = "When you send a message to a Group the members of that Group will receive the message, this includes Users or Computers listed in the Group."
                    butADUserSearch.Focus()
                Case "Sites"
                    lblTargetTitle.Text = "Active Directory - Sites"
                    lblTargetInfo.Text = "Any Computer which is a member of the Site which is sent the message will receive it, regardless of logged on user."
                    butSiteSearch.Focus()
                Case "Domains"
                    lblTargetTitle.Text = "Domains"
                    lblTargetInfo.Text = "Any Computer which is a member of the Domain which is sent the message will receive it, regardless of logged on user."
                    butDomainSearch.Focus()
                Case "Organizational Units"
                    lblTargetTitle.Text = "Organizational Units"
                    lblTargetInfo.Text = "Any Computers or Users selected in an Organizational Unit will receive the message.  You can also select individual Users or Computers within OU's to receive messages."
                Case "Computer/User"
                    lblTargetTitle.Text = "Computer/User"
                    lblTargetInfo.Text = "Select single Computers or Users from Active Directory (or manual input) to receive the message."
            End Select

        End If

        'UNICAST
        If My.Settings.MessageDelivery = "Unicast" Then

            Select Case adTab.SelectedTab.Text.ToString
                Case "Groups"
                    lblTargetTitle.Text = "Groups"
                    lblTargetInfo.Text = "When you send a message to a Group, the Computers of that Group will receive the message.  Users can only be targeted when the Message Delivery Mode is changed in Options."
                    butADUserSearch.Focus()
                Case "Sites"
                    lblTargetTitle.Text = "Active Directory - Sites"
                    lblTargetInfo.Text = "Any Computer which is a member of the Site which is sent the message will receive it, regardless of logged on user."
                    butSiteSearch.Focus()
                Case "Domains"
                    lblTargetTitle.Text = "Domains"
                    lblTargetInfo.Text = "Any Computer which is a member of the Domain which is sent the message will receive it, regardless of logged on user."
                    butDomainSearch.Focus()
                Case "Organizational Units"
                    lblTargetTitle.Text = "Organizational Units"
                    lblTargetInfo.Text = "Any Computers selected in an Organizational Unit will receive the message.  Users can only be targeted when the Message Delivery Mode is changed in Options."
                Case "Computer/User"
                    lblTargetTitle.Text = "Computer/User*"
                    lblTargetInfo.Text = "Select single Computers from Active Directory (or manual input) to receive the message.  Users can only be targeted when the Message Delivery Mode is changed in Options."
            End Select

        End If

    End Sub

    ''' <summary>
    ''' On the "3. Send" tab, this resets the predefined-save button state first and then rebuilds
    ''' the summary, so the summary reflects the latest edits.
    ''' </summary>
    Private Sub alertTab_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles alertTab.MouseDown

        If alertTab.SelectedTab.Text.ToString = "3. Send" Then

            PreDefResetSaveMode()  'Reset label/button if it was changed for a save/new selection
            UpdateSummaryScreen()

        End If

    End Sub

#Region "Alert Edit Logic"

    ''' <summary>
    ''' When the sender line is enabled, the rtbFrom preview shows "From:  " followed by the name;
    ''' when it is disabled, the preview is cleared. In Balloon style the characters are recounted,
    ''' because the sender line uses up part of the balloon's allowance.
    ''' </summary>
    Private Sub ChkAdvFrom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkAdvFrom.CheckedChanged
        If Me.ChkAdvFrom.Checked = True Then
            Me.txtAdvFrom.Enabled = True
            Me.rtbFrom.Text = "From:  " & Me.txtAdvFrom.Text
        Else
            Me.txtAdvFrom.Enabled = False
            Me.rtbFrom.Text = ""
        End If

        If cmbBoxAdvStyle.Text = "Balloon" Then CountBalloonCharacters()

        AlertDocumentChanged()

    End Sub

    ''' <summary>
    ''' The hours and minutes controls are enabled only while auto-close is checked. A hint label
    ''' takes their place when it is not.
    ''' </summary>
    Private Sub ChkAdvAutoClose_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkAdvAutoClose.CheckedChanged

        If Me.ChkAdvAutoClose.Checked = True Then
            Me.lblAdvHours.Enabled = True
            Me.nUDAdvHours.Enabled = True
            Me.lblAdvMinutes.Enabled = True
            Me.nUDAdvMinutes.Enabled = True
            Me.lblAdvAutoClose.Visible = False

        Else
            Me.lblAdvHours.Enabled = False
            Me.nUDAdvHours.Enabled = False
            Me.lblAdvMinutes.Enabled = False
            Me.nUDAdvMinutes.Enabled = False
            Me.lblAdvAutoClose.Visible = True
        End If

        AlertDocumentChanged()

    End Sub

    ''' <summary>
    ''' The expiry date and the two login options are enabled only while display at login is
    ''' checked. The summary sentence is then rebuilt from the new state.
    ''' </summary>
    Private Sub chkadvShowAtLogin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkadvShowAtLogin.CheckedChanged

        If Me.chkadvShowAtLogin.Checked = True Then
            Me.DateTimePicker1.Enabled = True
            Me.lblAdvExpiresDate.Enabled = True
            Me.chkadvCurrentLoginTargets.Enabled = True
            Me.chkadvDisplayEveryLogin.Enabled = True

        Else
            Me.DateTimePicker1.Enabled = False
            Me.lblAdvExpiresDate.Enabled = False
            Me.chkadvCurrentLoginTargets.Enabled = False
            Me.chkadvDisplayEveryLogin.Enabled = False
        End If

        BuildDisplayLogonSummary()
        AlertDocumentChanged()

    End Sub

    ''' <summary>
    ''' Builds the login summary sentence from two choices. The first says whether currently
    ''' logged-on targets are also included. The second says whether the message shows at every
    ''' login or only once. For example, with both boxes checked, the text ends with "until the
    ''' Expire Date/Time below. It will be Displayed at Every Login." When login display is off, a
    ''' single fixed sentence is used and the expiry date controls are disabled.
    ''' </summary>
    Private Sub BuildDisplayLogonSummary()

        If Me.chkadvShowAtLogin.Checked = True Then
            If Me.chkadvCurrentLoginTargets.Checked = True Then
                Me.lblAdvDisplayLogin.Text = "The Message will be Displayed for any Target(s) who Login.  It will also be Displayed for any Target(s) who are Currently Logged On, until the Expire Date/Time below."
            Else
                Me.lblAdvDisplayLogin.Text = "The Message will be Displayed for any Target(s) who Login.  The Message will not be Displayed after the Expire Date/Time below."
            End If

            If Me.chkadvDisplayEveryLogin.Checked = True Then
                Me.lblAdvDisplayLogin.Text = Me.lblAdvDisplayLogin.Text & " It will be Displayed at Every Login."
            Else
                Me.lblAdvDisplayLogin.Text = Me.lblAdvDisplayLogin.Text & " It will be Displayed Once."
            End If

            Me.DateTimePicker1.Enabled = True
            Me.lblAdvExpiresDate.Enabled = True

        Else
            Me.lblAdvDisplayLogin.Text = "The Message will only be Displayed for Target(s) who are currently Logged On. Target(s) who are Logged Off will not Display this Message."
            Me.DateTimePicker1.Enabled = False
            Me.lblAdvExpiresDate.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Builds a rectangle from any two opposite corners by sorting the X and Y values. A zero-size
    ''' side is widened to 1 pixel. The result is then grown on every side by iInflate. For example,
    ''' (235,185) and (115,95) give left 115, top 95, width 120 and height 90. Two points with equal
    ''' X of 50 give a width of 1.
    ''' </summary>
    Private Function GetRectangle(ByVal Point1 As Point, ByVal Point2 As Point, Optional ByVal iInflate As Integer = 0) As Rectangle
        Dim x1, x2, y1, y2 As Integer
        If Point1.X < Point2.X Then
            x1 = Point1.X
            x2 = Point2.X
        Else
            x1 = Point2.X
            x2 = Point1.X
        End If
        If Point1.Y < Point2.Y Then
            y1 = Point1.Y
            y2 = Point2.Y
        Else
            y1 = Point2.Y
            y2 = Point1.Y
        End If
        If x1 = x2 Then x2 += 1
        If y1 = y2 Then y2 += 1
        Dim Rect As Rectangle = Rectangle.FromLTRB(x1, y1, x2, y2)
        Rect.Inflate(iInflate, iInflate)
        Return Rect
    End Function

    ''' <summary>
    ''' Redraws the preview window from the shared gRect fields whenever the picture box repaints.
    ''' This lets Refresh wipe a drag outline while the window itself stays in place.
    ''' </summary>
    Private Sub picboxAdvDisplay_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picboxAdvDisplay.Paint

        e.Graphics.FillRectangle(Brushes.WhiteSmoke, gRectBody)
        e.Graphics.DrawRectangle(Pens.DarkGray, gRectBody)
        e.Graphics.FillRectangle(Brushes.Blue, gRectTitle)
        e.Graphics.DrawRectangle(Pens.DarkGray, gRectTitle)
        e.Graphics.FillRectangle(Brushes.Red, gRectClose)
        e.Graphics.DrawRectangle(Pens.DarkRed, gRectClose)

    End Sub

    ''' <summary>
    ''' The test uses strict inequalities, so the rectangle's edges count as outside. For a
    ''' rectangle with X 10 and width 20, an X of 10 or 30 returns False, while 11 through 29 return
    ''' True.
    ''' </summary>
    Public Function HoverOverRectangle(ByVal X As Integer, ByVal Y As Integer, ByVal Rect As Rectangle) As Boolean
        Dim Result As Boolean = False
        If (X > Rect.X) AndAlso (X < (Rect.X + Rect.Width)) AndAlso (Y > Rect.Y) AndAlso (Y < (Rect.Y + Rect.Height)) Then Result = True
        Return Result
    End Function

    ''' <summary>
    ''' used for the rectangle preview creation
    ''' </summary>
    Public Sub DrawRectangleWindow(ByVal rect As Rectangle)
        ' Derives the title bar and close box from the body. The title bar is the top 10 pixels
        ' across the full width. The close box is 5 by 5, set 8 pixels in from the right edge and
        ' 3 pixels down. For a body at (115,95) with width 120, the close box sits at (227,98).
        ' These fields must be set here, because the Paint handler and the drag grab test both
        ' read them.
        gRectBody = rect
        gRectTitle = rect
        gRectTitle.Height = 10
        gRectClose = rect
        gRectClose.Height = 5
        gRectClose.Width = 5
        gRectClose.X = rect.X + rect.Width - 8
        gRectClose.Y = rect.Y + 3
        ' This drawing appears at once without waiting for a paint message. The Graphics object is
        ' disposed straight away because it is created for this one draw.
        Dim Thegra As Graphics = picboxAdvDisplay.CreateGraphics()
        Thegra.FillRectangle(Brushes.WhiteSmoke, gRectBody)
        Thegra.DrawRectangle(Pens.DarkGray, gRectBody)
        Thegra.FillRectangle(Brushes.Blue, gRectTitle)
        Thegra.DrawRectangle(Pens.DarkGray, gRectTitle)
        Thegra.FillRectangle(Brushes.Red, gRectClose)
        Thegra.DrawRectangle(Pens.DarkRed, gRectClose)
        Thegra.Dispose()
    End Sub

    ''' <summary>
    ''' A drag can start only in Custom style, and only when the press lands inside the title bar.
    ''' The press point is kept as the origin for measuring offsets.
    ''' </summary>
    Private Sub picboxAdvDisplay_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picboxAdvDisplay.MouseDown
        ' The Custom window is taken by its title bar.
        If cmbBoxAdvStyle.Text = "Custom" AndAlso HoverOverRectangle(e.X, e.Y, gRectTitle) Then
            gbMouseDown = True
            gptMouseDown = e.Location
        End If
    End Sub

    ''' <summary>
    ''' Each move refreshes the picture box to erase the last outline, then draws a dashed outline
    ''' at gshapeRectangle shifted by the pointer's distance from the press point. For example, with
    ''' the window at X 115 and the mouse moved from 120 to 150, the outline is drawn at X 145. The
    ''' window itself only moves on release.
    ''' </summary>
    Private Sub picboxAdvDisplay_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picboxAdvDisplay.MouseMove
        If gbMouseDown = True Then
            ' An outline follows the mouse; the window stays until it is dropped.
            gbIsDragging = True
            gptMouseNow = e.Location
            picboxAdvDisplay.Refresh()
            Dim Thegra As Graphics = picboxAdvDisplay.CreateGraphics()
            Thegra.DrawRectangle(gpenDashed, gshapeRectangle.X + gptMouseNow.X - gptMouseDown.X, gshapeRectangle.Y + gptMouseNow.Y - gptMouseDown.Y, gshapeRectangle.Width, gshapeRectangle.Height)
            Thegra.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Only a press that was followed by a move counts as a drag. A plain click just clears both
    ''' flags.
    ''' </summary>
    Private Sub picboxAdvDisplay_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picboxAdvDisplay.MouseUp
        If gbIsDragging = True Then
            ' The window moves by the mouse offset and becomes the saved Custom rectangle.
            gptMouseUp = e.Location
            ' The offset is taken from the press point, not from the last move. This makes the
            ' final position match the last outline drawn.
            iXoff = gptMouseUp.X - gptMouseDown.X
            iYoff = gptMouseUp.Y - gptMouseDown.Y
            gshapeRectangle.Offset(iXoff, iYoff)
            ' Storing the moved rectangle in AdvCustomRectangle is what the Custom case of the
            ' style combo reads back later.
            My.Settings.AdvCustomRectangle = gshapeRectangle
            DrawRectangleWindow(gshapeRectangle)
            picboxAdvDisplay.Refresh()
            AlertDocumentChanged()
        End If
        gbMouseDown = False
        gbIsDragging = False
    End Sub

    ''' <summary>
    ''' Sets gshapeRectangle to a fixed preview position for the chosen style, or to the saved
    ''' Custom rectangle, and switches balloon mode on or off. For example, Centre Screen gives a
    ''' rectangle from (115,95) with width 120 and height 90. Balloon does not touch
    ''' gshapeRectangle, so it keeps the previous style's value.
    ''' </summary>
    Private Sub cmbBoxAdvStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBoxAdvStyle.SelectedIndexChanged
        Dim pointTopLeft As Point
        Dim pointBottomRight As Point
        Dim iSelection As Integer = 0

        Select Case cmbBoxAdvStyle.Text
            Case "Centre Screen"
                pointTopLeft.X = 115
                pointTopLeft.Y = 95
                pointBottomRight.X = 235
                pointBottomRight.Y = 185
                gshapeRectangle = GetRectangle(pointTopLeft, pointBottomRight, 0)
                SetBalloonMode(False)

            Case "Fullscreen"
                pointTopLeft.X = 13
                pointTopLeft.Y = 15
                pointBottomRight.X = 338
                pointBottomRight.Y = 266
                gshapeRectangle = GetRectangle(pointTopLeft, pointBottomRight, 0)
                SetBalloonMode(False)

            Case "Banner"
                pointTopLeft.X = 13
                pointTopLeft.Y = 210
                pointBottomRight.X = 338
                pointBottomRight.Y = 249
                gshapeRectangle = GetRectangle(pointTopLeft, pointBottomRight, 0)
                SetBalloonMode(False)

            Case "Minimised"
                pointTopLeft.X = 80
                pointTopLeft.Y = 254
                pointBottomRight.X = 130
                pointBottomRight.Y = 259
                gshapeRectangle = GetRectangle(pointTopLeft, pointBottomRight, 0)
                SetBalloonMode(False)

            Case "Custom"
                pointTopLeft.X = My.Settings.AdvCustomRectangle.X
                pointTopLeft.Y = My.Settings.AdvCustomRectangle.Y
                ' The saved value stores width and height, so they are added back to the corner to
                ' form the second point. GetRectangle then returns the same rectangle, except that
                ' a zero size is widened to 1.
                pointBottomRight.X = My.Settings.AdvCustomRectangle.Width + pointTopLeft.X
                pointBottomRight.Y = My.Settings.AdvCustomRectangle.Height + pointTopLeft.Y
                gshapeRectangle = GetRectangle(pointTopLeft, pointBottomRight, 0)
                SetBalloonMode(False)

            Case "Balloon"
                SetBalloonMode(True)
        End Select


        ' The order matters here. The first refresh wipes the old window. DrawRectangleWindow then
        ' updates the shared title and close fields and draws the new window. The last refresh
        ' repaints from those updated fields through the Paint handler.
        picboxAdvDisplay.Invalidate(gshapeRectangle)
        picboxAdvDisplay.Refresh()
        DrawRectangleWindow(gshapeRectangle)
        picboxAdvDisplay.Refresh()
        AlertDocumentChanged()

    End Sub

    ''' <summary>
    ''' Switches both preview boxes and both summary pictures between balloon and window style. It
    ''' also turns off the options a balloon does not use. Leaving balloon mode re-enables the hours
    ''' and minutes controls only if auto-close is checked, which matches what
    ''' ChkAdvAutoClose_CheckedChanged would set. It also lifts the text length cap that
    ''' CountBalloonCharacters imposed and resets the status label.
    ''' </summary>
    Private Sub SetBalloonMode(ByVal bMode As Boolean)
        If bMode = True Then
            picboxAdvDisplay.Visible = False
            picboxAdvDisplayBalloon.Visible = True
            pbDisplaySummary.Visible = False
            pbDisplaySummaryBalloon.Visible = True
            ChkAdvOnTop.Enabled = False
            ChkAdvAutoClose.Enabled = False
            ChkAdvSound.Enabled = False
            lblAdvHours.Enabled = False
            lblAdvMinutes.Enabled = False
            nUDAdvHours.Enabled = False
            nUDAdvMinutes.Enabled = False
            lblAdvAppearance.Enabled = False
            cmbBoxAdvAppearance.Enabled = False
            CountBalloonCharacters()
        Else
            picboxAdvDisplay.Visible = True
            picboxAdvDisplayBalloon.Visible = False
            pbDisplaySummary.Visible = True
            pbDisplaySummaryBalloon.Visible = False
            ChkAdvOnTop.Enabled = True
            ChkAdvAutoClose.Enabled = True
            ChkAdvSound.Enabled = True
            lblAdvHours.Enabled = ChkAdvAutoClose.Checked
            lblAdvMinutes.Enabled = ChkAdvAutoClose.Checked
            nUDAdvHours.Enabled = ChkAdvAutoClose.Checked
            nUDAdvMinutes.Enabled = ChkAdvAutoClose.Checked
            lblAdvAppearance.Enabled = True
            cmbBoxAdvAppearance.Enabled = True
            rtbAlert.MaxLength = Integer.MaxValue
            lblBottomStatus.Text = "Ready"
            lblBottomStatus.ForeColor = Color.Black
        End If

    End Sub

    ''' <summary>
    ''' Counts the characters the balloon will hold and caps further typing to match. The sender
    ''' name costs its length plus 2. For example, with a limit of 200, a 150-character message and
    ''' a 10-character sender, the count is 162 and the alert box's MaxLength becomes 188. The
    ''' status text turns red once the count exceeds the limit.
    ''' </summary>
    Private Sub CountBalloonCharacters()

        giBalloonCharsUsed = rtbAlert.Text.Length

        If ChkAdvFrom.Checked = True Then
            giBalloonCharsUsed = giBalloonCharsUsed + (txtAdvFrom.Text.Length + 2)
            rtbAlert.MaxLength = giBalloonCharsMax - (txtAdvFrom.Text.Length + 2)
        Else
            rtbAlert.MaxLength = giBalloonCharsMax
        End If

        If giBalloonCharsUsed > giBalloonCharsMax Then
            lblBottomStatus.ForeColor = Color.Red
        Else
            lblBottomStatus.ForeColor = Color.Black
        End If

        lblBottomStatus.Text = "Balloon Popup Mode ON - Characters Used/Available [" & giBalloonCharsUsed.ToString & "/" & giBalloonCharsMax.ToString & "]"

    End Sub

    ''' <summary>
    ''' The literal "DEFAULT" is replaced with the current user's full name. Assigning the text
    ''' raises this handler again, and that second pass updates the preview with the real name.
    ''' </summary>
    Private Sub txtAdvFrom_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAdvFrom.TextChanged

        If Me.txtAdvFrom.Text = "DEFAULT" Then
            Me.txtAdvFrom.Text = gsCurrentUserFullName.ToString
        End If

        Me.rtbFrom.Text = "From:  " & Me.txtAdvFrom.Text


        If cmbBoxAdvStyle.Text = "Balloon" Then CountBalloonCharacters()

        AlertDocumentChanged()

    End Sub

    Private Sub txtAdvTitle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAdvTitle.TextChanged
        AlertDocumentChanged()
    End Sub

    Private Sub ChkAdvSound_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkAdvSound.CheckedChanged
        AlertDocumentChanged()
    End Sub

    Private Sub ChkAdvOnTop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkAdvOnTop.CheckedChanged
        AlertDocumentChanged()
    End Sub

    Private Sub nUDAdvDays_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AlertDocumentChanged()
    End Sub

    Private Sub nUDAdvHours_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nUDAdvHours.ValueChanged
        AlertDocumentChanged()
    End Sub

    Private Sub nUDAdvMinutes_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nUDAdvMinutes.ValueChanged
        AlertDocumentChanged()
    End Sub

    Private Sub cmbBoxAdvAppearance_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBoxAdvAppearance.SelectedIndexChanged
        AlertDocumentChanged()
    End Sub

#End Region

    ''' <summary>
    ''' Refreshes each part of the send summary: the alert text, the display styles, the mini
    ''' monitor drawn from gshapeRectangle onto pbDisplaySummary, and the target list.
    ''' </summary>
    Public Sub UpdateSummaryScreen()
        UpdateRichTextBox()
        UpdateDisplayStyles()
        UpdateMiniMonitor(gshapeRectangle, pbDisplaySummary)
        UpdateSummaryTargets()

    End Sub

End Class
