' Lets the operator browse past message logs, view a stored message, and resend or recall it. Each
' log is an XML package named by its ID. LoadMessageLog parses one package into a MessageLog, and
' LoadDistributionDetail adds its per-computer distribution results. butLogResend_Click copies a
' loaded log back into the compose controls and target list, writes a new package and starts the
' background worker for the log's delivery mode. Recall runs the same path with gbRecallMsg set,
' which changes the prompt, records the recalled message's ID and shows the recall label on the
' send form.
Imports System
Imports System.ComponentModel
Imports Microsoft.Win32
Imports System.Security.Permissions
Imports System.IO
Imports System.Xml
Imports System.Threading
Imports System.Management
Imports System.Collections
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.DirectoryServices
Imports System.DirectoryServices.ActiveDirectory

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Message Log Button Actions"

    ''' <summary>
    ''' Replays a stored log through the normal send path, so every compose setting is restored from
    ''' the log rather than from whatever is on screen. The log is chosen by the ID text held in
    ''' lblLogLoaded.
    ''' </summary>
    Private Sub butLogResend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butLogResend.Click

        Dim result As MsgBoxResult
        Dim myLog As MessageLog
        Dim tempNode As TargetNode
        Dim newItemIndex As Integer

        ' gbRecallMsg is set by butLogRecall_Click before it calls this handler, so the same flag
        ' picks the prompt, whether the recall ID is recorded, and whether frmSend shows its
        ' recall label.
        If gbRecallMsg = True Then
            result = MessageBox.Show("If you Re-call this Message then it will no longer be Displayed to Users, or be available in their History.  Are you sure you want to Re-call this Message?", "EvraFen - Re-Call Message", MessageBoxButtons.YesNo)
        Else
            result = MessageBox.Show("Are you sure you want to Resend the Message?", "EvraFen - Resend Message", MessageBoxButtons.YesNo)
        End If

        If result = MsgBoxResult.Yes Then

            ' When ChkAdvFrom is ticked it is cleared and gbResendMessage is raised instead, so
            ' the resend does not carry that option from the compose screen.
            If ChkAdvFrom.Checked = True Then
                ChkAdvFrom.Checked = False
                gbResendMessage = True
            End If

            myLog = LoadMessageLog(lblLogLoaded.Text.ToString)

            ' LoadMessageLog returns Nothing when the file is missing, unreadable or malformed, or
            ' when the log type is not "File"; in that case nothing is sent, and gbRecallMsg is
            ' left as it was.
            If Not myLog Is Nothing Then

                rtbAlert.Rtf = myLog.MessageRTF
                cmbBoxAdvStyle.Text = myLog.Style
                cmbBoxAdvAppearance.Text = myLog.Appearance
                txtAdvTitle.Text = myLog.Title
                ChkAdvSound.Checked = myLog.SoundCheck
                ChkAdvOnTop.Checked = myLog.OnTopCheck
                ChkAdvOverride.Checked = myLog.OverrideCheck
                chkadvShowAtLogin.Checked = myLog.DisplayAtLogin
                DateTimePicker1.Value = myLog.ExpireDateTime
                chkadvCurrentLoginTargets.Checked = myLog.DisplayForCurrentUsers
                chkadvDisplayEveryLogin.Checked = myLog.DisplayAtEveryLogin
                If gbRecallMsg = True Then
                    ' Only a recall records the old message ID in gsRecallMsgGUID; a plain resend
                    ' leaves that global untouched.
                    gsRecallMsgGUID = myLog.ID.ToString
                End If
                ChkAdvAutoClose.Checked = myLog.AutoCloseCheck
                ' CloseHours and CloseMinutes are integers assigned to Text, relying on Visual
                ' Basic's implicit conversion to a string.
                nUDAdvHours.Text = myLog.CloseHours
                nUDAdvMinutes.Text = myLog.CloseMinutes
                gshapeRectangle.X = myLog.WindowView.X
                gshapeRectangle.Y = myLog.WindowView.Y
                gshapeRectangle.Height = myLog.WindowView.Height
                gshapeRectangle.Width = myLog.WindowView.Width
                ' With the "Custom" style, the stored window rectangle is also saved as the custom
                ' rectangle setting, so later custom-style drawing uses the logged size.
                If cmbBoxAdvStyle.Text = "Custom" Then My.Settings.AdvCustomRectangle = gshapeRectangle

                lstViewTargets.Items.Clear()
                ListViewSendTargets.Items.Clear()
                ' The delivery mode stored in the log replaces the user's current setting, so a
                ' resend always goes out the way the original did.
                My.Settings.MessageDelivery = myLog.MessageDeliveryMode
                ChangeMessageDeliveryMode(My.Settings.MessageDelivery.ToUpper)

                'Re-create Targets List for Resending...
                lstViewTargets.BeginUpdate()
                ' Each stored target is rebuilt as a row of name, type, domain and detail, with an
                ' image index chosen by type: Group 0, Site 1, Domain 2, Organizational Unit 3,
                ' Computer 4, User 5. A node whose type matches none of these strings is dropped
                ' from the resend.
                For Each tempNode In myLog.Nodes

                    Select Case tempNode.Type

                        Case "Organizational Unit"
                            newItemIndex = lstViewTargets.Items.Add(tempNode.Name.ToString, 3).Index
                            lstViewTargets.Items.Item(newItemIndex).SubItems.Add(tempNode.Type.ToString)
                            lstViewTargets.Items.Item(newItemIndex).SubItems.Add(tempNode.Domain.ToString)
                            lstViewTargets.Items.Item(newItemIndex).SubItems.Add(tempNode.Detail.ToString)

                        Case "Site"
                            newItemIndex = lstViewTargets.Items.Add(tempNode.Name.ToString, 1).Index
                            lstViewTargets.Items.Item(newItemIndex).SubItems.Add(tempNode.Type.ToString)
                            lstViewTargets.Items.Item(newItemIndex).SubItems.Add(tempNode.Domain.ToString)
                            lstViewTargets.Items.Item(newItemIndex).SubItems.Add(tempNode.Detail.ToString)

                        Case "Group"
                            newItemIndex = lstViewTargets.Items.Add(tempNode.Name.ToString, 0).Index
                            lstViewTargets.Items.Item(newItemIndex).SubItems.Add(tempNode.Type.ToString)
                            lstViewTargets.Items.Item(newItemIndex).SubItems.Add(tempNode.Domain.ToString)
                            lstViewTargets.Items.Item(newItemIndex).SubItems.Add(tempNode.Detail.ToString)

                        Case "Domain"
                            newItemIndex = lstViewTargets.Items.Add(tempNode.Name.ToString, 2).Index
                            lstViewTargets.Items.Item(newItemIndex).SubItems.Add(tempNode.Type.ToString)
                            lstViewTargets.Items.Item(newItemIndex).SubItems.Add(tempNode.Domain.ToString)
                            lstViewTargets.Items.Item(newItemIndex).SubItems.Add(tempNode.Detail.ToString)

                        Case "User"
                            newItemIndex = lstViewTargets.Items.Add(tempNode.Name.ToString, 5).Index
                            lstViewTargets.Items.Item(newItemIndex).SubItems.Add(tempNode.Type.ToString)
                            lstViewTargets.Items.Item(newItemIndex).SubItems.Add(tempNode.Domain.ToString)
                            lstViewTargets.Items.Item(newItemIndex).SubItems.Add(tempNode.Detail.ToString)

                        Case "Computer"
                            newItemIndex = lstViewTargets.Items.Add(tempNode.Name.ToString, 4).Index
                            lstViewTargets.Items.Item(newItemIndex).SubItems.Add(tempNode.Type.ToString)
                            lstViewTargets.Items.Item(newItemIndex).SubItems.Add(tempNode.Domain.ToString)
                            lstViewTargets.Items.Item(newItemIndex).SubItems.Add(tempNode.Detail.ToString)

                    End Select

                Next

                ' The preview is invalidated and refreshed before the custom rectangle is drawn
                ' and refreshed again, so the restored window size replaces the old drawing on the
                ' preview box.
                lstViewTargets.EndUpdate()
                ' Force Redraw of Mini Picture Box with custom Rect size
                picboxAdvDisplay.Invalidate(gshapeRectangle)
                picboxAdvDisplay.Refresh()
                Call DrawRectangleWindow(gshapeRectangle)
                picboxAdvDisplay.Refresh()

                Call UpdateSummaryScreen()

                ' The send form's progress bar is reset before the form is shown, so a new send
                ' does not start from the last send's value.
                My.Forms.frmSend.ProgressBarSend.Value = 0
                If gbRecallMsg = True Then
                    My.Forms.frmSend.lblRecall.Visible = True
                Else
                    My.Forms.frmSend.lblRecall.Visible = False
                End If
                My.Forms.frmSend.Show()
                ' Each resend or recall gets a fresh distribution GUID, so it is written and
                ' tracked as a new package, not as the original one.
                gsDistGuid = System.Guid.NewGuid.ToString
                Call WritePKGFile(False, Nothing)

                ' The mode strings are compared exactly, so only "Multicast" or "Unicast" starts a
                ' worker. Unicast first rebuilds gArrUnicastTargetList from the restored targets,
                ' clearing any earlier list first.
                If My.Settings.MessageDelivery = "Multicast" Then Me.BackgroundWorkerSendMulticast.RunWorkerAsync()
                If My.Settings.MessageDelivery = "Unicast" Then
                    'Build Array List of all Unicast Computers.
                    If Not gArrUnicastTargetList Is Nothing Then gArrUnicastTargetList.Clear()
                    gArrUnicastTargetList = GetListOfUnicastTargets()
                    Me.BackgroundWorkerSendUnicast.RunWorkerAsync()
                End If

            End If

        Else
            'NO
            gbRecallMsg = False

        End If

    End Sub

    ''' <summary>
    ''' Raises the recall flag, then reuses the resend handler, which restores the same settings and
    ''' targets but sends them as a recall.
    ''' </summary>
    Private Sub butLogRecall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butLogRecall.Click
        gbRecallMsg = True
        Call butLogResend_Click(Me, e)
    End Sub

    ''' <summary>
    ''' Switches the main area to the log panel. The list is cleared through LogResetView before it
    ''' is filled again, so rows from an earlier visit are not kept.
    ''' </summary>
    Private Sub butLogs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butLogs.Click
        Me.lblLogsNumber.Text = "Displaying (0 - 0) of 0 logs"
        alertPanel.Visible = False
        PredefinedGroupsPanel.Visible = False
        MessageLogPanel.Dock = DockStyle.Fill
        MessageLogPanel.Visible = True
        ' gsLogDisplaying is set to "NEWEST" before loading, so each opening of the log panel
        ' begins from the newest logs.
        gsLogDisplaying = "NEWEST"      'start off with Newest Logs
        Call LogResetView()
        Call DisplayMessageLogs(Me.lstViewLogs)
    End Sub

#End Region

#Region "Messag Logs Form KeyPress handlers to killl Keys"

    ''' <summary>
    ''' The key handlers on the log text and the options box mark every key event as handled, so
    ''' typed input is discarded and the logged message and its option summary stay as loaded.
    ''' </summary>
    Private Sub rtbLogs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rtbLogs.KeyDown
        e.Handled = True
    End Sub

    Private Sub rtbLogs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rtbLogs.KeyPress
        e.Handled = True
    End Sub

    Private Sub txtLogOptions_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLogOptions.KeyDown
        e.Handled = True
    End Sub

    Private Sub txtLogOptions_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLogOptions.KeyPress
        e.Handled = True
    End Sub

#End Region

    ''' <summary>
    ''' The mini monitor is filled and outlined at gshapeMiniRectangle only while rtbLogs is
    ''' enabled; when it is disabled, the box is left blank.
    ''' </summary>
    Private Sub picBoxLogSummary_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picBoxLogSummary.Paint
        ' Only draw the Monitor Mini screen when the control is enabled...
        If rtbLogs.Enabled = True Then
            e.Graphics.FillRectangle(System.Drawing.Brushes.WhiteSmoke, gshapeMiniRectangle)
            e.Graphics.DrawRectangle(System.Drawing.Pens.DarkGray, gshapeMiniRectangle)
        End If
    End Sub

#Region "Past Message Logs - Routines"

    ''' <summary>
    ''' Adds one log row to the given list view: date and time with image index 7, then title, "user
    ''' / computer", and ID as sub-items.
    ''' </summary>
    Private Sub AddLogToListView(ByVal TheListView As ListView, _
                                 ByVal sDateTime As String, _
                                 ByVal sTitle As String, _
                                 ByVal sID As String, _
                                 ByVal sComputer As String, _
                                 ByVal sUsername As String)

        ' ListView ( 0 ) Date/Time
        '          ( 1 ) Title
        '          ( 2 ) From - Username/Computer
        '          ( 3 ) ID

        Dim myIndex As Integer

        myIndex = TheListView.Items.Add(sDateTime.ToString, 7).Index
        ' Turning off UseItemStyleForSubItems is what lets the gray ForeColor on the title and
        ' sender columns take effect; otherwise the sub-items would take the item's style.
        TheListView.Items.Item(myIndex).UseItemStyleForSubItems = False
        TheListView.Items.Item(myIndex).SubItems.Add(sTitle.ToString)
        TheListView.Items.Item(myIndex).SubItems.Add(sUsername.ToString & " / " & sComputer.ToString)
        TheListView.Items.Item(myIndex).SubItems.Add(sID.ToString)

        TheListView.Items.Item(myIndex).SubItems(1).ForeColor = System.Drawing.Color.Gray
        TheListView.Items.Item(myIndex).SubItems(2).ForeColor = System.Drawing.Color.Gray

    End Sub

    ''' <summary>
    ''' Fills the list view with every log returned by LoadMessageLogs, showing a wait cursor while
    ''' loading. When nothing comes back, the list stays empty and the status bar is still reset to
    ''' "Ready".
    ''' </summary>
    Private Sub DisplayMessageLogs(ByVal TheListView As ListView)
        Dim MsgLog As MessageLog
        Dim MsgLogs() As MessageLog

        TheListView.Items.Clear()        'Reset List View

        Me.Cursor = Cursors.WaitCursor

        MsgLogs = LoadMessageLogs()

        If Not MsgLogs Is Nothing Then
            For Each MsgLog In MsgLogs
                ' Date and time are joined with a single space into the first column, e.g.
                ' DateSent "01/02/2020" and TimeSent "10:15" show as "01/02/2020 10:15".
                Call AddLogToListView(TheListView, _
                                       MsgLog.DateSent & " " & MsgLog.TimeSent, _
                                       MsgLog.Title.ToString, _
                                       MsgLog.ID.ToString, _
                                       MsgLog.SendingComputer.ToString, _
                                       MsgLog.SendingUser.ToString)

            Next
            TheListView.Refresh()
        End If

        Me.ToolStripProgressBar.Value = 0
        Me.lblBottomStatus.Text = "Ready"

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Builds a read-only text summary of a log's options, one "Label: value" line each.
    ''' </summary>
    Private Sub DisplayLogOptions(ByVal myLog As MessageLog)
        Dim sOptions As String
        Dim sTime As String

        sOptions = ""

        txtLogOptions.Text = ""

        sOptions = "Style: " & myLog.Style.ToString & vbCrLf
        sOptions = sOptions & "Appearance: " & myLog.Appearance.ToString & vbCrLf

        If myLog.SoundCheck = True Then sOptions = sOptions & "Play Sound on Displaying Message: YES" & vbCrLf Else sOptions = sOptions & "Play Sound on Displaying Message: NO" & vbCrLf
        If myLog.OnTopCheck = True Then sOptions = sOptions & "Appear Over Other Programs: YES" & vbCrLf Else sOptions = sOptions & "Appear Over Other Programs: NO" & vbCrLf
        If myLog.OverrideCheck = True Then sOptions = sOptions & "Appear As Urgent Message: YES" & vbCrLf Else sOptions = sOptions & "Appear As Urgent Message: NO" & vbCrLf

        sOptions = sOptions & "Delivered via: " & myLog.MessageDeliveryMode.ToString & vbCrLf

        ' The expiry date, current-targets and every-login lines appear only when the message was
        ' set to show at login; otherwise a single "NO" line stands for that whole group.
        If myLog.DisplayAtLogin = True Then
            sOptions = sOptions & "Display Message On Login: YES" & vbCrLf
            sOptions = sOptions & "Message Expires: " & myLog.ExpireDateTime.ToString & vbCrLf

            If myLog.DisplayForCurrentUsers = True Then sOptions = sOptions & "Displayed to Current Logged On Targets: YES" & vbCrLf Else sOptions = sOptions & "Displayed to Current Logged On Targets: NO" & vbCrLf
            If myLog.DisplayAtEveryLogin = True Then sOptions = sOptions & "Displayed at Every Login: YES" & vbCrLf Else sOptions = sOptions & "Displayed at Every Login: NO" & vbCrLf

        Else
            sOptions = sOptions & "Display Message On Login: NO" & vbCrLf
        End If
        ' The delay is built from the parts that are above zero. CloseHours 1 and CloseMinutes 30
        ' give "After 1 hours 30 minutes", and CloseMinutes 45 alone gives "After 45 minutes".
        ' With both parts zero, the line ends at "After ".
        If myLog.AutoCloseCheck = True Then
            sTime = ""
            If myLog.CloseHours > 0 Then sTime = sTime & myLog.CloseHours.ToString & " hours "
            If myLog.CloseMinutes > 0 Then sTime = sTime & myLog.CloseMinutes.ToString & " minutes"
            sOptions = sOptions & "Auto Close Message: After " & sTime
        Else
            sOptions = sOptions & "Auto Close Message: NO (User Must Close Message)"
        End If
        ' The auto-close line has no trailing line break, so the break is added here, in front of
        ' the sender line.
        sOptions = sOptions & vbCrLf & "Sending User / Computer: " & myLog.SendingUser & " / " & myLog.SendingComputer
        txtLogOptions.Text = sOptions
    End Sub

    ''' <summary>
    ''' Returns the log panel to its empty state before a fresh listing. The details tab is hidden,
    ''' text and target lists are cleared, and the display, resend, recall, schedule and paging
    ''' buttons are disabled.
    ''' </summary>
    Private Sub LogResetView()
        lstViewLogs.Items.Clear()
        lblLogsInfo.Visible = True
        TabLogs.Visible = False
        txtLogOptions.Text = ""
        rtbLogs.Rtf = ""
        lstViewLogNodes.Items.Clear()
        butLogDisplay.Enabled = False
        butLogResend.Enabled = False
        butLogRecall.Enabled = False
        butLogSchedule.Enabled = False
        butLogsBack.Enabled = False
        butLogsFwd.Enabled = False
        Call UpdateMiniMonitor(Nothing, Me.picBoxLogSummary)
    End Sub

    ''' <summary>
    ''' Finds the log file named "&lt;guid&gt;.xml" in the log folder and parses it into a
    ''' MessageLog. Any exception is logged and the function returns Nothing; it also returns
    ''' Nothing when the log type is not "File" or the folder check fails.
    ''' </summary>
    Private Function LoadMessageLog(ByVal theGuid As String) As MessageLog
        Dim ViewPos As Rectangle
        Dim tmpLogFile As String
        Dim tmpFilesInfo() As FileInfo
        Dim tmpDirInfo As DirectoryInfo
        Dim nodes() As TargetNode
        Dim newLog As MessageLog
        Dim numOfNodes As Integer
        Dim hours As Integer
        Dim minutes As Integer
        Dim sendOnTop As Boolean
        Dim soundOnDisplay As Boolean
        Dim onOverride As Boolean
        Dim displayAtLogin As Boolean
        Dim displayAtEveryLogin As Boolean
        Dim expireDateTime As Date
        Dim expireDateLong As Long
        Dim displayForLoggedOnUsers As Boolean
        Dim autoCloseMessage As Boolean
        Dim xmlDoc As XmlDocument
        Dim sTitle As String
        Dim sMessageRTF As String
        Dim sStyle As String
        Dim sAppearance As String
        Dim sID As String
        Dim sDate As String
        Dim sTime As String
        Dim sSendingComputer As String
        Dim sSendingUser As String
        Dim sMessageDeliveryMode As String
        Dim sSyntaxVersion As String
        Dim sExpireDateLong As String
        Dim arrDistNode() As DistNode


        Try

            ' Load File LOG

            If My.Settings.MessageLogType = "File" Then

                tmpLogFile = ""

                ' When IsFolderAccessible fails, the user is shown a general error and the
                ' function falls through to return Nothing.
                If IsFolderAccessible(gsMessageLogFilePath) = True Then
                    tmpDirInfo = New DirectoryInfo(gsMessageLogFilePath)
                    tmpFilesInfo = tmpDirInfo.GetFiles("*.xml")

                    ' loop through each file finding match
                    If tmpFilesInfo.Length() > 0 Then
                        ' The file list is scanned for an exact name match. If none matches,
                        ' tmpLogFile stays empty and the Load call below throws, which the outer
                        ' Catch logs before the function returns Nothing.
                        For z As Integer = 0 To tmpFilesInfo.GetUpperBound(0)
                            If tmpFilesInfo(z).Name.ToString = theGuid.ToString & ".xml" Then
                                tmpLogFile = tmpFilesInfo(z).FullName.ToString
                                Exit For
                            End If
                        Next
                    End If

                    xmlDoc = New System.Xml.XmlDocument
                    ' Clearing XmlResolver stops the document from fetching external resources,
                    ' such as DTDs or entities, named inside the log file.
                    xmlDoc.XmlResolver = Nothing
                    xmlDoc.Load(tmpLogFile.ToString)

                    ' For the header, message and core option fields, SelectSingleNode returns
                    ' Nothing when an element is missing, and reading Value then throws. Any
                    ' missing required field therefore fails the whole load through the outer
                    ' Catch.
                    sID = xmlDoc.SelectSingleNode("AlertPackage/MessageHeader/ID/text()").Value.ToString                                            'ID              - REQUIRED
                    sSyntaxVersion = xmlDoc.SelectSingleNode("AlertPackage/MessageHeader/SyntaxVersion/text()").Value.ToString                      'Syntax Version  - REQUIRED
                    sDate = xmlDoc.SelectSingleNode("AlertPackage/MessageHeader/Date/text()").Value.ToString                                        'Date            - REQUIRED
                    sTime = xmlDoc.SelectSingleNode("AlertPackage/MessageHeader/Time/text()").Value.ToString                                        'Time            - REQUIRED
                    sSendingComputer = xmlDoc.SelectSingleNode("AlertPackage/MessageHeader/SendingComputer/text()").Value.ToString                  'Sending Computer - REQUIRED
                    sSendingUser = xmlDoc.SelectSingleNode("AlertPackage/MessageHeader/SendingUser/text()").Value.ToString                          'Sending User    - REQUIRED

                    sMessageRTF = xmlDoc.SelectSingleNode("AlertPackage/messageRTF/text()").Value.ToString                                          'MESSAGE SECTION

                    sStyle = xmlDoc.SelectSingleNode("AlertPackage/Options/Style/text()").Value.ToString                                            'OPTIONS       
                    sAppearance = xmlDoc.SelectSingleNode("AlertPackage/Options/Appearance/text()").Value.ToString                                  '           Appearance  - REQUIRED
                    sTitle = xmlDoc.SelectSingleNode("AlertPackage/Options/Title/text()").Value.ToString                                            '           Custom Title
                    ' The Boolean and Integer option fields are read as node text and converted
                    ' implicitly by Visual Basic, so text that does not parse as the target type
                    ' throws and fails the whole load.
                    soundOnDisplay = xmlDoc.SelectSingleNode("AlertPackage/Options/SoundCheck/text()").Value
                    sendOnTop = xmlDoc.SelectSingleNode("AlertPackage/Options/OnTopCheck/text()").Value
                    onOverride = xmlDoc.SelectSingleNode("AlertPackage/Options/OverrideCheck/text()").Value

                    ' These defaults are set before the lenient block below, so older logs without
                    ' the fields load as not shown at login and delivered by "Unicast".
                    displayAtLogin = False
                    sMessageDeliveryMode = "Unicast"

                    ' Both reads share one Try. If DisplayAtLogin is missing, the read of
                    ' MessageDeliveryMode is skipped, so a log that does store a mode but lacks
                    ' DisplayAtLogin still loads as "Unicast".
                    Try
                        displayAtLogin = xmlDoc.SelectSingleNode("AlertPackage/Options/DisplayAtLogin/text()").Value
                        sMessageDeliveryMode = xmlDoc.SelectSingleNode("AlertPackage/Options/MessageDeliveryMode/text()").Value.ToString
                    Catch ex As Exception
                    End Try

                    ' Without a stored expiry the expiry defaults to the moment of loading.
                    ' Because the expiry is read first in the block below, a missing or
                    ' non-numeric ExpireDate also skips DisplayForLoggedOnUsers, leaving it False.
                    expireDateTime = Now

                    displayForLoggedOnUsers = False

                    Try
                        sExpireDateLong = xmlDoc.SelectSingleNode("AlertPackage/Options/ExpireDate/text()").Value.ToString
                        expireDateLong = Convert.ToInt64(sExpireDateLong)
                        ' ExpireDate is stored as the 64-bit value produced by DateTime.ToBinary,
                        ' so FromBinary turns it back into the original date and time, including
                        ' its Kind.
                        expireDateTime = DateTime.FromBinary(expireDateLong)
                        displayForLoggedOnUsers = xmlDoc.SelectSingleNode("AlertPackage/Options/DisplayForLoggedOnUsers/text()").Value
                    Catch ex As Exception
                    End Try

                    displayAtEveryLogin = False

                    Try
                        displayAtEveryLogin = xmlDoc.SelectSingleNode("AlertPackage/Options/DisplayAtEveryLoginUntilExpire/text()").Value
                    Catch ex As Exception
                    End Try

                    autoCloseMessage = xmlDoc.SelectSingleNode("AlertPackage/Options/AutoCloseCheck/text()").Value
                    hours = xmlDoc.SelectSingleNode("AlertPackage/Options/CloseHours/text()").Value
                    minutes = xmlDoc.SelectSingleNode("AlertPackage/Options/CloseMinutes/text()").Value

                    ' The stored position and size become a Rectangle, which a resend copies into
                    ' gshapeRectangle and draws on the preview.
                    ViewPos.X = xmlDoc.SelectSingleNode("AlertPackage/Options/WindowSize/Xpos/text()").Value                                        'WINDOW SIZE
                    ViewPos.Y = xmlDoc.SelectSingleNode("AlertPackage/Options/WindowSize/Ypos/text()").Value
                    ViewPos.Width = xmlDoc.SelectSingleNode("AlertPackage/Options/WindowSize/Width/text()").Value
                    ViewPos.Height = xmlDoc.SelectSingleNode("AlertPackage/Options/WindowSize/Height/text()").Value

                    ' Load Target Nodes Array for our return object...

                    numOfNodes = 0
                    ' Targets are counted first so the array can be sized exactly. ReDim to
                    ' numOfNodes - 1 gives an empty array when there are no targets, e.g. 0
                    ' targets gives nodes(-1), which has no elements.
                    For Each node As XmlNode In xmlDoc.SelectNodes("//Target")
                        numOfNodes = numOfNodes + 1
                    Next

                    ReDim nodes(numOfNodes - 1)

                    numOfNodes = 0

                    For Each node As XmlNode In xmlDoc.SelectNodes("//Target")

                        Dim xNode As XmlElement = CType(node, XmlElement)

                        ' Each Target must contain Name, Type, Domain and Detail child elements;
                        ' if any is absent, Item(0) is Nothing, reading InnerText throws, and the
                        ' whole load fails.
                        nodes(numOfNodes) = New TargetNode(xNode.GetElementsByTagName("Name").Item(0).InnerText.ToString, _
                                                           xNode.GetElementsByTagName("Type").Item(0).InnerText.ToString, _
                                                           xNode.GetElementsByTagName("Domain").Item(0).InnerText.ToString, _
                                                           xNode.GetElementsByTagName("Detail").Item(0).InnerText.ToString)
                        numOfNodes = numOfNodes + 1
                    Next

                    ' Get Distribute Node Detail...

                    arrDistNode = LoadDistributionDetail(xmlDoc)

                    ' Create Class object for further processing...

                    newLog = New MessageLog(sID, _
                                                sSyntaxVersion, _
                                                sDate, _
                                                sTime, _
                                                sMessageRTF, _
                                                sStyle, _
                                                sAppearance, _
                                                sTitle, _
                                                soundOnDisplay, _
                                                sendOnTop, _
                                                onOverride, _
                                                displayAtLogin, _
                                                expireDateTime, _
                                                displayForLoggedOnUsers, _
                                                displayAtEveryLogin, _
                                                sMessageDeliveryMode, _
                                                autoCloseMessage, _
                                                hours, _
                                                minutes, _
                                                ViewPos, _
                                                nodes, _
                                                arrDistNode, _
                                                sSendingComputer, _
                                                sSendingUser)

                    ' The ID, date, time, sender and the other fields are handed to the MessageLog
                    ' constructor in the order it expects, and the parsed document is released
                    ' before the new object is returned.
                    xmlDoc = Nothing
                    Return newLog

                Else
                    ' NO ACCESS to folder...
                    Call GeneralError("The Message Log Folder is either not accessible or the user does not have permission to view the folder.  No Message Logs will be loaded." & vbCrLf & vbCrLf & gsMessageLogFilePath, _
                                       "Please make sure the above folder exists and you have permissions to access the folder (Read).")
                End If

            End If

        Catch ex As Exception
            ' A failure is logged with this method's name and a fixed code, and the final argument
            ' is passed as False; the function then returns Nothing.
            Call LogError(ex, "LoadMessageLog", 101268, "An error occured while loading the Message Log.", False)
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Reads every DistNode element into an array of DistNode, each holding its Name, Result and
    ''' Detail text. Elements are counted first so the array is sized exactly, and an empty array
    ''' comes back when there are none.
    ''' </summary>
    Private Function LoadDistributionDetail(ByVal XMLFile As XmlDocument) As DistNode()

        Dim numOfDistNodes As Integer
        Dim tempDN() As DistNode
        Dim failedResult(1) As DistNode

        ' Load Distribution Node

        Try

            numOfDistNodes = 0

            For Each node As XmlNode In XMLFile.SelectNodes("//DistNode")
                numOfDistNodes = numOfDistNodes + 1
            Next

            ReDim tempDN(numOfDistNodes - 1)

            numOfDistNodes = 0

            For Each node As XmlNode In XMLFile.SelectNodes("//DistNode")

                Dim xNode As XmlElement = CType(node, XmlElement)

                ' A DistNode lacking a Name, Result or Detail child makes Item(0) Nothing and
                ' throws, which sends the whole load to the failure result instead of skipping
                ' that single node.
                tempDN(numOfDistNodes) = New DistNode(xNode.GetElementsByTagName("Name").Item(0).InnerText.ToString, _
                                                      xNode.GetElementsByTagName("Result").Item(0).InnerText.ToString, _
                                                      xNode.GetElementsByTagName("Detail").Item(0).InnerText.ToString)

                numOfDistNodes = numOfDistNodes + 1

            Next
            Return tempDN

        Catch e As Exception
            ' The failure result is a two-element array (failedResult(1) declares indices 0 and 1) holding
            ' Nothing, not an empty array, so callers must check entries for Nothing. Setting
            ' failedResult(0) after the assignment still shows in the result because the array is shared by
            ' reference.
            LoadDistributionDetail = failedResult
            failedResult(0) = Nothing
            Exit Function

        End Try

    End Function

#End Region

End Class
