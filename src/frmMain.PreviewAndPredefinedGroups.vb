Option Explicit On
Imports System
Imports System.ComponentModel.Design
Imports System.Reflection.Assembly
Imports System.Resources
Imports System.IO
Imports Microsoft.VisualBasic
Imports System.Net.Sockets
Imports System.Drawing.Design
Imports Microsoft.Win32
Imports System.DirectoryServices
Imports System.Xml
Imports System.ComponentModel

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'This global string is used to describe the current target mode
    'Valid Options are
    '           Active Directory - AD
    '           Predefined Groups - GROUPS
    '           Manually Input - MANUAL

    'The rectangle which is used throughout the application for display purposes on the screen.
    'When the form is re-sized using the arrows of the rectangle as placeholders, the display
    'dimensions are held within this rectangle which are seen on the Options Screen

    'As EvraFen will now contain a message log system, when a loaded message is saved with a different name,
    'this filename will be used to ensure the log system is working correctly
    'When a new message is created by the user, this string will be set to ~Untitled~ unless it is then saved,
    'so that when a user attempts to send the message untitled, the application can be forced into prompting
    'the user to name the message before sending

    'This boolean value stores whether any values in the textboxes on screen or the rich text box
    'within which the message is being written to is changed when a message is open or when a new 
    'one is created.  If such a change is found, then this boolean is set to true.  It will only
    'be set to false when a submission, new, open, close has been performed.

    Private Sub butSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSchedule.Click
        MessageBox.Show("Sorry, this feature is not yet ready for release.", "EvraFen - Limitation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

#Region "Predefined Groups"

    Private Sub butGroupsManage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butGroupsManage.Click
        alertPanel.Visible = False
        MessageLogPanel.Visible = False
        PredefinedGroupsPanel.Dock = DockStyle.Fill
        PredefinedGroupsPanel.Visible = True
        DisplayPredefinedGroups(Me.PreDefLstViewGroups)
    End Sub

    Private Sub PreviewMessage(ByVal myLog As MessageLog)
        ' Every preview gets a fresh GUID, so previewing the same message twice gives two
        ' different ids.
        gsDistGuid = System.Guid.NewGuid.ToString()
        gMessageSettings.id = gsDistGuid.ToString

        'Disable the Task Tray Alert (used when Balloon is not the selected style) unless it has been selcted.
        NotifyIcon.Visible = False

        If myLog Is Nothing Then
            gMessageSettings.SyntaxVersion = gsMessageSyntax.ToString
            gMessageSettings.sDate = Now.ToShortDateString
            gMessageSettings.sTime = Now.ToShortTimeString

            'Populate the Summary Text Box ready for sending
            UpdateRichTextBox()

            gMessageSettings.RTF = rtbMessageSummary.Rtf

            gMessageSettings.Style = cmbBoxAdvStyle.Text.ToString
            'For some reason, styling in RTF in Balloon tooltips shows vertical bars at the start and end of the
            'message text.  To eliminate this, is RTF is simply required text.
            If gMessageSettings.Style = "Balloon" Then gMessageSettings.RTF = rtbMessageSummary.Text.ToString
            gMessageSettings.Appearance = cmbBoxAdvAppearance.Text.ToString
            gMessageSettings.Title = txtAdvTitle.Text.ToString
            gMessageSettings.SoundCheck = ChkAdvSound.Checked
            gMessageSettings.OnTopCheck = Me.ChkAdvOnTop.Checked
            gMessageSettings.Override = Me.ChkAdvOverride.Checked
            ' The same -13 and -15 offsets are applied in the log branch, so a message previewed
            ' from the form and later from its log lands in the same place.
            gMessageSettings.WindowRect.X = (gshapeRectangle.X - 13).ToString
            gMessageSettings.WindowRect.Y = (gshapeRectangle.Y - 15).ToString
            gMessageSettings.WindowRect.Width = gshapeRectangle.Width.ToString
            gMessageSettings.WindowRect.Height = gshapeRectangle.Height.ToString
        Else
            gMessageSettings.SyntaxVersion = myLog.SyntaxVer.ToString
            gMessageSettings.sDate = myLog.DateSent.ToString
            gMessageSettings.sTime = myLog.TimeSent.ToString
            gMessageSettings.RTF = myLog.MessageRTF.ToString
            gMessageSettings.Style = myLog.Style.ToString
            'For some reason, styling in RTF in Balloon tooltips shows vertical bars at the start and end of the
            'message text.  To eliminate this, is RTF is simply required text.
            If gMessageSettings.Style = "Balloon" Then gMessageSettings.RTF = rtbLogs.Text.ToString
            gMessageSettings.Appearance = myLog.Appearance.ToString
            gMessageSettings.Title = myLog.Title.ToString
            gMessageSettings.SoundCheck = myLog.SoundCheck
            gMessageSettings.OnTopCheck = myLog.OnTopCheck
            gMessageSettings.Override = myLog.OverrideCheck
            gMessageSettings.WindowRect.X = myLog.WindowView.X - 13
            gMessageSettings.WindowRect.Y = myLog.WindowView.Y - 15
            gMessageSettings.WindowRect.Width = myLog.WindowView.Width
            gMessageSettings.WindowRect.Height = myLog.WindowView.Height
        End If

        ' This runs after both branches, so a Minimised message always uses this fixed rectangle,
        ' whatever was stored in the form or the log.
        If gMessageSettings.Style = "Minimised" Then
            gMessageSettings.WindowRect.X = 102
            gMessageSettings.WindowRect.Y = 80
            gMessageSettings.WindowRect.Width = 120
            gMessageSettings.WindowRect.Height = 90
        End If

        Dim decPopupHeight As Decimal 'The height of the Popup Message 
        Dim decPopupWidth As Decimal 'The width of the Popup Message 
        Dim decPopupXStart As Decimal 'The end X cord of the Popup Message
        Dim decPopupYStart As Decimal 'The End Y cord of the Popup Message
        Dim decPixelsForWidthPercent As Decimal 'Amount of pixels equal to 1% of width
        Dim decPixelsForHeightPercent As Decimal 'Amount of pixels equal to 1% of height

        Dim ptEndLoc As Drawing.Point
        If gMessageSettings.Style = "Balloon" Then
            frmPreview.Hide()
            NotifyIcon.Visible = True
            NotifyIcon.BalloonTipIcon = ToolTipIcon.Info
            NotifyIcon.BalloonTipTitle = gMessageSettings.Title.ToString & " - Sent " & gMessageSettings.sDate & " " & gMessageSettings.sTime
            NotifyIcon.BalloonTipText = gMessageSettings.RTF.ToString
            ' The timeout is given in milliseconds, here 30 seconds.
            NotifyIcon.ShowBalloonTip(30000)
        Else
            frmPreview.rtbMessage.Rtf = gMessageSettings.RTF

            'Set percentage value for popup window
            decPopupXStart = (gMessageSettings.WindowRect.X) / (3.25)
            decPopupYStart = (gMessageSettings.WindowRect.Y) / (2.52)
            decPopupWidth = (gMessageSettings.WindowRect.Width) / (3.25)
            decPopupHeight = (gMessageSettings.WindowRect.Height) / (2.52)

            'Calculate Pixel relevancy for Screen Resolution
            decPixelsForWidthPercent = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width / 100
            decPixelsForHeightPercent = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height / 100

            'Calculate where the end of the PopupWindow will be
            ptEndLoc = New Drawing.Point(decPixelsForWidthPercent * decPopupXStart, decPixelsForHeightPercent * decPopupYStart)
            gptFormEndPosition = ptEndLoc

            'Calculate the Width and Height of the Popup independently of screen Resolution
            frmPreview.Width = decPopupWidth * decPixelsForWidthPercent
            frmPreview.Height = decPopupHeight * decPixelsForHeightPercent

            ' This must run after gptFormEndPosition and the preview's Width and Height are set,
            ' because the slide cases read all three. It also sets gptFormStartPosition, which the
            ' non-Instant branch below uses.
            Call CalculateStartPoint(gMessageSettings.Appearance)

            'Set the title of the frmPreview
            frmPreview.Text = gMessageSettings.Title.ToString()
            frmPreview.AllowTransparency = True
            ' Every appearance starts at opacity 0. Only the Instant case below raises it to 1;
            ' all others are shown transparent with MoveTimer enabled.
            frmPreview.Opacity = 0

            'Enter the message information into the Sent text in view
            frmPreview.lblSent.Text = "Sent: " & gMessageSettings.sTime & " " & gMessageSettings.sDate

            'Play Sound effect if required
            If gMessageSettings.SoundCheck = True Then
                My.Computer.Audio.Play(My.Resources.notify, AudioPlayMode.Background)
            End If

            'Dock the window in the correct positions
            Select Case gMessageSettings.Style
                ' Only the exact style "Minimised" minimises the preview; every other style,
                ' including unknown ones, opens it in the normal state.
                Case "Minimised"
                    frmPreview.WindowState = FormWindowState.Minimized
                Case Else
                    frmPreview.WindowState = FormWindowState.Normal
            End Select

            Select Case gMessageSettings.Appearance
                Case "Instant"
                    frmPreview.Opacity = 1
                    frmPreview.Show()
                    frmPreview.Location = gptFormEndPosition
                Case Else
                    frmPreview.Show()
                    ' Location is set after Show, so the form is placed at the off-screen or start
                    ' point once it exists.
                    frmPreview.Location = gptFormStartPosition
                    frmPreview.MoveTimer.Enabled = True
            End Select

            If gMessageSettings.OnTopCheck = True Then
                frmPreview.TopMost = True
            Else
                frmPreview.TopMost = False
            End If

        End If

    End Sub

    Private Sub CalculateStartPoint(ByVal sAppearance As String)
        'Function will calculate where the Window will start from and determine a set pixKEY of
        'movement x pixels every y milliseconds.  This should hopefully provide a comfortable
        'animation to the popup window.

        'The Start Point added 1%, which allows the start of the popup window to be set further back
        'outside the screen area.  This will be the start point of the frmPreview Window when the message
        'starts to popup onto the screen.  This will be adjusted depending on the direction the popup
        'will be going.

        Dim ptStart As New Drawing.Point
        Dim decPercentage As Decimal

        Dim iMovesRequired As Integer

        Dim iTotalMovementHeight As Integer
        Dim iTotalMovementWidth As Integer

        Select Case sAppearance
            Case "Slide from Left"
                'Start value
                ptStart.X = -frmPreview.Width
                ptStart.Y = gptFormEndPosition.Y

                'start values populated
                gptFormStartPosition = ptStart

                'Calculate Moments required
                iTotalMovementWidth = (gptFormEndPosition.X - gptFormStartPosition.X)
                'Movements is the total number of moves to fill the X movement with the resolution of pixelMovedEvery
                'For every
                iMovesRequired = (iTotalMovementWidth / giPopUpSpeed)
                'This value named decPercentage collects the amount of movements 3 / totalMovements
                decPercentage = 100 / iMovesRequired

                'Store a value in percentages that determines the amount of percentage per move
                gdecTransPercentagePerMove = decPercentage * 0.01
            Case "Slide from Right"
                'Start value
                ptStart.X = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
                ptStart.Y = gptFormEndPosition.Y

                'Calculate the Total movement required as the default total to train the
                'popup to move to gPointEndLocation
                'XFinal value    =  X value of 1280 - or so <==== untill XValue of 100 - or so
                'start values populated
                gptFormStartPosition = ptStart

                'Calculate Moments required to reach target
                iTotalMovementWidth = (gptFormStartPosition.X - gptFormEndPosition.X)
                iMovesRequired = (iTotalMovementWidth / giPopUpSpeed)
                decPercentage = 100 / iMovesRequired

                'This will be the default resolution inbetween image movements
                gdecTransPercentagePerMove = decPercentage * 0.01
            Case "Slide from Top"
                'Start value
                ptStart.X = gptFormEndPosition.X
                ptStart.Y = -frmPreview.Height

                'start values populated
                gptFormStartPosition = ptStart

                'Calculate Movements required
                iTotalMovementHeight = (gptFormEndPosition.Y - gptFormStartPosition.Y)
                'Movements is the total number of moves to fill the X movement with the resolution of pixelMovedEvery
                'For every
                iMovesRequired = (iTotalMovementHeight / giPopUpSpeed)
                'This value named decPercentage collects the amount of movements 3 / totalMovements
                decPercentage = 100 / iMovesRequired

                'Store a value in percentages that determines the amount of percentage per move
                gdecTransPercentagePerMove = decPercentage * 0.01
            Case "Slide from Bottom"
                'Start value
                ptStart.X = gptFormEndPosition.X
                ' This starts a full preview height below the bottom edge, not just off-screen.
                ' The travel below therefore includes that extra height, and the move count grows
                ' with it.
                ptStart.Y = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height + frmPreview.Height

                'start values populated
                gptFormStartPosition = ptStart

                'Calculate Moments required to reach target
                iTotalMovementHeight = (gptFormStartPosition.Y - gptFormEndPosition.Y)
                'Movements is the total number of moves to fill the X movement with the resolution of pixelMovedEvery
                'For every
                iMovesRequired = (iTotalMovementHeight / giPopUpSpeed)
                'This value named decPercentage collects the amount of movements 3 / totalMovements
                decPercentage = 100 / iMovesRequired

                'Store a value in percentages that determines the amount of percentage per move
                gdecTransPercentagePerMove = decPercentage * 0.01
            Case "Instant"
                ' Instant leaves gdecTransPercentagePerMove as the previous preview set it. Any
                ' appearance not listed here leaves both the start point and the step from the
                ' previous call.
                gptFormStartPosition = gptFormEndPosition
            Case "Fade In"
                gptFormStartPosition = gptFormEndPosition
                '1% movement allows the percentages to move frmPreview.<Location>
                'nice and smoothly.  Not sure how well it works on the X or y and
                'Width or Height.  May be too smooth to notice.
                gdecTransPercentagePerMove = 0.01
        End Select
    End Sub


    Private Sub butPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPreview.Click
        Call PreviewMessage(Nothing)
    End Sub

    Private Sub butSendPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSendPreview.Click
        Call PreviewMessage(Nothing)
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub butOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOptions.Click
        UpdateOptionsScreen()
        frmOptions.Show()
    End Sub

    Private Sub NewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click
        ' The save prompt comes before the confirmation, so answering No below still leaves any
        ' save already made. The document is cleared only on Yes.
        Call DoYouWishToSave()

        Dim message As MsgBoxResult = MessageBox.Show("Are you sure you want to Create a new Message?", "EvraFen - New Message", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If (message = MsgBoxResult.Yes) Then
            rtbAlert.Clear()
            Me.lstViewTargets.Items.Clear()
            Me.Text = "EvraFen - Untitled"
            ' "~Untitled~" marks a message that has never been saved, so a later send can force
            ' the user to name it.
            gsCurrentFileName = "~Untitled~"
            gbHasDocumentChanged = False
        End If
    End Sub

    Private Sub butCreateMessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCreateMessage.Click
        PredefinedGroupsPanel.Visible = False
        MessageLogPanel.Visible = False
        alertPanel.Dock = DockStyle.Fill
        alertPanel.Visible = True
    End Sub

    Private Sub butPredefADD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPredefADD.Click
        Call PreDefSaveEmptyGroup()
        Call ResetPreDefGroupScreen()
    End Sub

    Private Sub butPredefDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPredefDelete.Click
        If PreDefLstViewGroups.SelectedItems.Count <> 0 Then
            For Each lvItem As ListViewItem In PreDefLstViewGroups.SelectedItems
                ' Subitem 2 holds the group GUID and subitem 0 its name. Each selected group gets
                ' its own confirmation.
                PreDefDeleteGroup(lvItem.SubItems(2).Text.ToString, lvItem.SubItems(0).Text.ToString)
            Next
        End If
    End Sub

    Private Sub butPreDefEDIT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPreDefEDIT.Click
        PreDefLoadGroupForTargetEdit(lblPredefGuid.Text.ToString)
    End Sub

    Private Sub lnklblPreDefChangeDetails_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnklblPreDefChangeDetails.LinkClicked
        PreDefEditDetails(lblPredefGuid.Text.ToString)
    End Sub

    Private Sub PreDefLstViewGroups_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PreDefLstViewGroups.MouseDown
        'Select the Item, under the right hand mouse at the time of context menu
        Dim lvItem As ListViewItem = PreDefLstViewGroups.GetItemAt(e.X, e.Y)

        ' A right-click on empty space can still create a group but cannot edit or delete one,
        ' because there is no item to act on.
        If lvItem Is Nothing Then
            PreDefConCreate.Enabled = True
            PreDefConEditDetails.Enabled = False
            PreDefConEditNodes.Enabled = False
            PreDefConDelete.Enabled = False
            Me.butPredefDelete.Enabled = False
            PreDefConName.Visible = False
            PreDefConName.Text = ""
        Else
            PreDefConCreate.Enabled = True
            PreDefConEditDetails.Enabled = True
            PreDefConEditNodes.Enabled = True
            PreDefConDelete.Enabled = True
            Me.butPredefDelete.Enabled = True
            PreDefConName.Visible = True
            PreDefConName.Text = "View " & lvItem.SubItems(0).Text.ToString
        End If
    End Sub

    Private Sub PreDefLstViewGroups_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PreDefLstViewGroups.DoubleClick
        If PreDefLstViewGroups.SelectedItems.Count <> 0 Then
            PreDefLstViewNodes.Items.Clear()
            ' The node list is cleared only once, before the loop. With several groups selected,
            ' their targets accumulate and the labels show the last group.
            For Each lstViewItem As ListViewItem In PreDefLstViewGroups.SelectedItems
                Dim predef As PredefinedGroup = LoadPredefinedGroup(lstViewItem.SubItems(2).Text.ToString)
                If Not predef Is Nothing Then
                    lblPreDefName.Text = predef.Name.ToString
                    lblPreDefDesc.Text = predef.Description.ToString
                    lblPredefGuid.Text = predef.GUID.ToString
                    lnklblPreDefChangeDetails.Visible = True
                    Me.butPreDefEDIT.Enabled = True

                    For Each node As TargetNode In predef.Nodes
                        Call PopulateTargetList(node.Name.ToString, node.Type.ToString, node.Domain.ToString, node.Detail.ToString, PreDefLstViewNodes, False)
                    Next
                    PreDefLstViewNodes.Refresh()
                End If
            Next
        End If
    End Sub

    Private Sub PreDefSaveEmptyGroup()
        frmAddGroup.Text = "Create Predefined Group"
        ' Nothing is created unless both a name and a description are given. Cancelling the dialog
        ' skips both checks and shows no error.
        If frmAddGroup.ShowDialog() = DialogResult.OK Then
            If frmAddGroup.txtGroupName.Text.ToString <> "" Then
                If frmAddGroup.txtDescription.Text.ToString <> "" Then
                    CreatePredefinedGroup(frmAddGroup.txtGroupName.Text.ToString, frmAddGroup.txtDescription.Text.ToString, Me.PreDefLstViewNodes, True)
                Else
                    Call GeneralError("No Description was provided.  The Predefined Group will not be created.", "A Group must contain a description, please enter a description for this group on the next occasion.")
                End If
            Else
                Call GeneralError("No Group Name was provided.  The Predefined Group will not be created.", "A Name must be supplied when creating a Predefined Group, please enter a name for this group on the next occasion.")
            End If
        End If
    End Sub

    Private Sub PreDefDeleteGroup(ByVal sGUID As String, ByVal sGroupName As String)
        Try
            ' When GroupDataType is anything other than "File", the delete does nothing and shows
            ' no message.
            If My.Settings.GroupDataType = "File" Then
                Dim message As MsgBoxResult = MessageBox.Show("Are you sure you wish to delete the Predefined Group " & sGroupName.ToString & "?", "EvraFen - Delete Group Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If (message = MsgBoxResult.Yes) Then
                    ' The path is the folder plus GUID plus ".xml", so gsPredefinedGroupFilePath
                    ' must end with a path separator. File.Delete does not throw when the file is
                    ' already gone.
                    File.Delete(gsPredefinedGroupFilePath.ToString & sGUID.ToString & ".xml")
                    Call ResetPreDefGroupScreen()
                End If
            End If
        Catch ex As Exception
            Call LogError(ex, "PreDefDeleteGroup", 101262, "An error occured while deleting the Predefined Group" & vbCrLf & vbCrLf & gsPredefinedGroupFilePath.ToString & sGUID.ToString & ".xml", False)
        End Try
    End Sub

    Private Sub PreDefEditDetails(ByVal sGUID As String)
        Dim predef As PredefinedGroup = LoadPredefinedGroup(sGUID.ToString)
        If Not predef Is Nothing Then
            frmAddGroup.txtGroupName.Text = predef.Name.ToString
            frmAddGroup.txtDescription.Text = predef.Description.ToString
            frmAddGroup.Text = "Edit Predefined Group"
            If frmAddGroup.ShowDialog() = DialogResult.OK Then
                If frmAddGroup.txtGroupName.Text.ToString <> "" Then
                    If frmAddGroup.txtDescription.Text.ToString <> "" Then

                        ' The loaded group is changed only after both fields pass the checks, and
                        ' it is written only through SaveChanges. A false result leaves the screen
                        ' as it was.
                        predef.Name = frmAddGroup.txtGroupName.Text.ToString
                        predef.Description = frmAddGroup.txtDescription.Text.ToString

                        If predef.SaveChanges() = True Then
                            MsgBox("The Predefined Group " & predef.Name.ToString & " was updated successfully", MsgBoxStyle.Information, "EvraFen - Information")
                            Call ResetPreDefGroupScreen()
                        End If
                    Else
                        Call GeneralError("No Description was provided.  The Predefined Group Details will not be changed.", "A Group must contain a description, please enter a description for this group on the next occasion.")
                    End If
                Else
                    Call GeneralError("No Group Name was provided.  The Predefined Group Details will not be changed.", "A Name must be supplied when editing a Predefined Group, please enter a name for this group on the next occasion.")
                End If
            End If
        End If
    End Sub

    Private Sub ResetPreDefGroupScreen()
        lblPreDefName.Text = ""
        lblPreDefDesc.Text = "Double Click a Group on the left to View Details..."
        PreDefLstViewNodes.Items.Clear()
        PreDefLstViewNodes.Refresh()
        butPreDefEDIT.Enabled = False
        butPredefDelete.Enabled = False
        butPredefADD.Enabled = True

        lnklblPreDefChangeDetails.Visible = False
        butPreDefEDIT.Enabled = False

        ' The group list is re-read from the folder, so a create, edit or delete shows up without
        ' restarting.
        DisplayPredefinedGroups(PreDefLstViewGroups)
    End Sub

    Private Function LoadPredefinedGroup(ByVal theGuid As String) As PredefinedGroup
        Try
            If My.Settings.GroupDataType = "File" Then
                Dim sFilePath As String = ""

                If IsFolderAccessible(gsPredefinedGroupFilePath) = True Then

                    Dim dir As New DirectoryInfo(gsPredefinedGroupFilePath)
                    Dim fil As FileInfo() = dir.GetFiles("*.xml")
                    Dim f As Integer
                    f = 0

                    Select Case fil.Length
                        Case Is = 0
                            GeneralError("No Predefined Groups exist at the below location." & vbCrLf & vbCrLf & gsPredefinedGroupFilePath, "You can create Predefined Groups by using the button at the top of EvraFen.  Or you can use the 'Save As' button when selecting targets.")
                        Case Is > 0
                            For f = 0 To fil.GetUpperBound(0)
                                If IsGroupFileValid(fil(f).FullName.ToString) = True Then
                                    ' A group is found only when the file name equals the GUID
                                    ' plus ".xml" and the file passes IsGroupFileValid. Files
                                    ' whose name differs from their GUID are never matched.
                                    If fil(f).Name.ToString = theGuid.ToString & ".xml" Then
                                        sFilePath = fil(f).FullName.ToString
                                        Exit For
                                    End If
                                End If
                            Next
                    End Select
                    If IsGroupFileValid(sFilePath.ToString) = True Then
                        Dim xmlDoc As XmlDocument
                        xmlDoc = New XmlDocument
                        ' With no resolver, the load does not fetch external DTDs or entities that
                        ' a group file refers to.
                        xmlDoc.XmlResolver = Nothing
                        xmlDoc.Load(sFilePath.ToString)

                        Dim sGroupName As String
                        Dim sGroupDescription As String
                        Dim sGUID As String

                        ' If Name or Description is empty, there is no text node, so .Value
                        ' throws. The Catch then logs error 101264 and the function returns
                        ' Nothing.
                        sGroupName = xmlDoc.SelectSingleNode("PredefinedGroup/Name/text()").Value.ToString
                        sGroupDescription = xmlDoc.SelectSingleNode("PredefinedGroup/Description/text()").Value.ToString
                        sGUID = theGuid.ToString

                        Dim xmlNode As XmlNode
                        Dim iNodeCount As Integer
                        iNodeCount = 0

                        ' The first pass only counts, so the array below can be sized exactly.
                        ' "//Target" matches Target elements at any depth in the file.
                        For Each xmlNode In xmlDoc.SelectNodes("//Target")
                            iNodeCount = iNodeCount + 1
                        Next

                        ' With no Target elements this is nodes(-1), an empty array, so a group
                        ' with no targets still loads.
                        Dim nodes(iNodeCount - 1) As TargetNode

                        iNodeCount = 0
                        For Each xmlNode In xmlDoc.SelectNodes("//Target")
                            Dim xmlEl As XmlElement = CType(xmlNode, XmlElement)
                            ' Each Target must have Name, Type, Domain and Detail children. If one
                            ' is missing, the (0) lookup yields Nothing, InnerText throws, and the
                            ' whole group fails to load.
                            nodes(iNodeCount) = New TargetNode(xmlEl.GetElementsByTagName("Name")(0).InnerText.ToString, xmlEl.GetElementsByTagName("Type")(0).InnerText.ToString, xmlEl.GetElementsByTagName("Domain")(0).InnerText.ToString, xmlEl.GetElementsByTagName("Detail")(0).InnerText.ToString)
                            iNodeCount = iNodeCount + 1
                        Next

                        'Release the dirInfo object
                        dir = Nothing
                        'Release the FileInfo object
                        fil = Nothing
                        'Release the XML object
                        xmlDoc = Nothing

                        ' The GUID comes from the requested name, not from the file contents. The
                        ' path is rebuilt the same way PreDefDeleteGroup builds it.
                        Dim predef As New PredefinedGroup(sGroupName, sGroupDescription, sGUID, nodes, gsPredefinedGroupFilePath & sGUID.ToString & ".xml")
                        Return predef
                    End If
                Else
                    GeneralError("The Group Folder is either not accessible or the user does not have permission to view the folder.  No Predefined Groups will be loaded." & vbCrLf & vbCrLf & gsPredefinedGroupFilePath, "Please make sure the above folder exists and you have permissions to access the folder (Read).")
                End If
            End If
        Catch ex As Exception
            Call LogError(ex, "LoadPredefinedGroup", 101264, "An error occured while loading the Predefined Group.", False)
        End Try

        ' Every failure path ends here: wrong data type setting, folder not accessible, no
        ' matching file, or an exception. Callers must check for Nothing.
        Return Nothing
    End Function

    Private Sub PreDefLoadGroupForTargetEdit(ByVal sGUID As String)
        PredefinedGroupsPanel.Visible = False
        alertPanel.Visible = True

        Me.lstViewGroups.Visible = False
        gsTargetMode = "GROUPS"
        alertTab.SelectedTab = alertTargetTab
        ' SwitchTargetingMode toggles, so setting gsTargetMode to "GROUPS" just before the call
        ' always lands in Active Directory mode, with adTab shown and the group list hidden.
        ' Setting "AD" here would open the group list instead.
        Call SwitchTargetingMode()

        Dim predef As PredefinedGroup = LoadPredefinedGroup(sGUID.ToString)
        If Not predef Is Nothing Then
            GroupBox1.Text = "Selected Targets:     " & predef.Name.ToString
            ' The GUID kept here identifies which group file the Save button writes back to.
            ' PreDefResetSaveMode clears it.
            lblGroupOpenGuid.Text = predef.GUID.ToString
            lstViewTargets.Items.Clear()
            butSaveTarget.Enabled = True
            lblTargetTitle.Text = "Predefined Group Editing Mode"
            lblTargetInfo.Text = "You have just loaded your group to Edit the targets listed. You can Add/Remove targets as normal. When you have finished, select the Save button to save the group.  Or select Save As... to choose a new group for the targets."
            For Each node As TargetNode In predef.Nodes
                Call PopulateTargetList(node.Name.ToString, node.Type.ToString, node.Domain.ToString, node.Detail.ToString, lstViewTargets, False)
            Next
            lstViewTargets.Refresh()
            ' The LemonChiffon background marks group-editing mode. PreDefResetSaveMode sets it
            ' back to white.
            lstViewTargets.BackColor = Color.LemonChiffon
        End If
    End Sub

    Private Sub PreDefResetSaveMode()
        lstViewTargets.BackColor = Color.White
        butSaveTarget.Enabled = False
        GroupBox1.Text = "Selected Targets"
        lblGroupOpenGuid.Text = ""
        gsTargetMode = "GROUPS"
        ' The same toggle rule applies: "GROUPS" first means the call always returns the target
        ' tab to Active Directory mode, whatever mode was active before.
        Call SwitchTargetingMode()
        Call ResetPreDefGroupScreen()
    End Sub

    Private Sub PreDefLstViewNodes_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PreDefLstViewNodes.MouseDown
        'Select the Item, under the right hand mouse at the time of context menu
        Dim lvItem As ListViewItem = PreDefLstViewNodes.GetItemAt(e.X, e.Y)

        If lvItem Is Nothing Then
            PreDefConDetailsMenuItemEditTargets.Enabled = False
        Else
            PreDefConDetailsMenuItemEditTargets.Enabled = True
        End If
    End Sub

#End Region

    Private Sub SwitchTargetingMode()
        ' Any value other than "AD", including "MANUAL" or an unset string, switches to Active
        ' Directory. The link text always names the mode the next click will open.
        If gsTargetMode = "AD" Then
            adTab.Visible = False
            lstViewGroups.Visible = True
            lblTargetTitle.Text = "Predefined Groups"
            lblTargetInfo.Text = "A predefined group allows you to save a selection of frequently used targets into a group.  You can then select the group for targeting instead of selecting the same individual targets."
            lnkSwitchMode.Text = "Switch to Active Directory"

            DisplayPredefinedGroups(lstViewGroups)
            gsTargetMode = "GROUPS"
        Else
            adTab.Visible = True
            lstViewGroups.Visible = False
            lblTargetTitle.Text = "Selecting Targets"
            lblTargetInfo.Text = "EvraFen allows you to target various areas of Active Directory or Manually Input your targets.  Please select an area below to find out more information."
            lnkSwitchMode.Text = "Switch to Predefined Groups"
            gsTargetMode = "AD"
        End If
    End Sub

    Private Sub lnkSwitchMode_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSwitchMode.LinkClicked
        Call SwitchTargetingMode()
    End Sub
End Class
