Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.DirectoryServices
Imports System.Drawing
Imports System.IO
Imports System.Net.NetworkCredential
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports System.Timers
Imports System.Windows.Forms
Imports System.Xml
Imports System.Xml.XPath

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public Sub UpdateRichTextBox()
        ' MUST USE RICHTEXTBOX.RTF PROPERTY IN ORDER TO EXTRACT ALL FORMATTING FROM RICHTEXTBOX CONTROL
        ' ---------------------------------------------------------------------------------------------
        Dim TempStartPoint As Int32

        ' Copying through the Rtf property keeps fonts and colours; copying Text would drop them.
        rtbMessageSummary.Clear()
        rtbMessageSummary.Rtf = rtbAlert.Rtf

        If ChkAdvFrom.Checked = True Then
            ' Add the footcarridge, From and Time/Date lines to the RichTextBox, use the RTF property in order to keep all formatting.
            ' ------------------------------------------------------------------------------------------------------------------------
            TempStartPoint = Len(rtbMessageSummary.Text)
            ' Each insert goes at the current end of the text, so the length must be re-read after
            ' every insert; the blocks are appended in the order footer, footer, From.
            rtbMessageSummary.SelectionStart = TempStartPoint
            rtbMessageSummary.SelectedRtf = rtbFootCarridge.Rtf
            TempStartPoint = Len(rtbMessageSummary.Text)
            rtbMessageSummary.SelectionStart = TempStartPoint
            rtbMessageSummary.SelectedRtf = rtbFootCarridge.Rtf
            TempStartPoint = Len(rtbMessageSummary.Text)
            rtbMessageSummary.SelectionStart = TempStartPoint
            rtbMessageSummary.SelectedRtf = rtbFrom.Rtf
        End If

        rtbMessageSummary.Refresh()

        ' Update the Message Title which is displayed on the main Summary Groupbox
        ' ------------------------------------------------------------------------
        GroupBoxSendMessage.Text = "Message Title:   " & Me.txtAdvTitle.Text

    End Sub


    Public Sub UpdateDisplayStyles()
        ' Update the Style options (custom, full screen, middle screen)  and Style Appearance (Caution, Warning, General or Urgent)
        ' these are updated on the Send tab options summary textbox as chosen by the user via the combo-boxes on the Add/Edit an Alert tab
        ' Also update the system checkboxes for if the alert is set to Appear on Top, with Sound or to Override an Override command.
        ' It also updates if the alert is set to auto-close and the auto-close time period in hours and minutes.
        ' --------------------------------------------------------------------------------------------------------
        Dim sStylesAdvanced As String = ""
        Dim sTempTime As String

        txtSendOptions.Text = ""

        ' Balloon summaries list only style, urgency, delivery and login options; appearance,
        ' sound, on-top, every-login and auto-close apply only to the other styles.
        If cmbBoxAdvStyle.Text = "Balloon" Then
            ' BALLOON MESSAGE SUMMARY
            ' -----------------------
            sStylesAdvanced = "Style: " & cmbBoxAdvStyle.Text & vbCrLf

            If ChkAdvOverride.Checked = True Then
                sStylesAdvanced = sStylesAdvanced & "Appear As Urgent Message: YES" & vbCrLf
            Else
                sStylesAdvanced = sStylesAdvanced & "Appear As Urgent Message: NO" & vbCrLf
            End If

            sStylesAdvanced = sStylesAdvanced & "Delivered via: " & My.Settings.MessageDelivery.ToString & vbCrLf

            If chkadvShowAtLogin.Checked = True Then
                sStylesAdvanced = sStylesAdvanced & "Display Message On Login: YES" & vbCrLf
                sStylesAdvanced = sStylesAdvanced & "Message Expires: " & DateTimePicker1.Value.ToString & vbCrLf
                If chkadvCurrentLoginTargets.Checked = True Then
                    sStylesAdvanced = sStylesAdvanced & "Displayed to Current Logged On Targets: YES" & vbCrLf
                Else
                    sStylesAdvanced = sStylesAdvanced & "Displayed to Current Logged On Targets: NO" & vbCrLf
                End If
            Else
                sStylesAdvanced = sStylesAdvanced & "Display Message On Login: NO" & vbCrLf
            End If
        Else
            ' STANDARD MESSAGE SUMMARY
            ' ------------------------
            sStylesAdvanced = "Style: " & cmbBoxAdvStyle.Text & vbCrLf
            sStylesAdvanced = sStylesAdvanced & "Appearance: " & cmbBoxAdvAppearance.Text & vbCrLf

            If ChkAdvSound.Checked = True Then
                sStylesAdvanced = sStylesAdvanced & "Play Sound on Displaying Message: YES" & vbCrLf
            Else
                sStylesAdvanced = sStylesAdvanced & "Play Sound on Displaying Message: NO" & vbCrLf
            End If

            If ChkAdvOnTop.Checked = True Then
                sStylesAdvanced = sStylesAdvanced & "Appear Over Other Programs: YES" & vbCrLf
            Else
                sStylesAdvanced = sStylesAdvanced & "Appear Over Other Programs: NO" & vbCrLf
            End If

            If ChkAdvOverride.Checked = True Then
                sStylesAdvanced = sStylesAdvanced & "Appear As Urgent Message: YES" & vbCrLf
            Else
                sStylesAdvanced = sStylesAdvanced & "Appear As Urgent Message: NO" & vbCrLf
            End If

            sStylesAdvanced = sStylesAdvanced & "Delivered via: " & My.Settings.MessageDelivery.ToString & vbCrLf


            If chkadvShowAtLogin.Checked = True Then
                sStylesAdvanced = sStylesAdvanced & "Display Message On Login: YES" & vbCrLf
                sStylesAdvanced = sStylesAdvanced & "Message Expires: " & DateTimePicker1.Value.ToString & vbCrLf
                If chkadvCurrentLoginTargets.Checked = True Then
                    sStylesAdvanced = sStylesAdvanced & "Displayed to Current Logged On Targets: YES" & vbCrLf
                Else
                    sStylesAdvanced = sStylesAdvanced & "Displayed to Current Logged On Targets: NO" & vbCrLf
                End If
                If chkadvDisplayEveryLogin.Checked = True Then
                    sStylesAdvanced = sStylesAdvanced & "Displayed at Every Login: YES" & vbCrLf
                Else
                    sStylesAdvanced = sStylesAdvanced & "Displayed at Every Login: NO" & vbCrLf
                End If
            Else
                sStylesAdvanced = sStylesAdvanced & "Display Message On Login: NO" & vbCrLf
            End If

            If ChkAdvAutoClose.Checked = True Then
                ' Recombine hours and minutes fields to display as HH:MM
                ' ------------------------------------------------------
                sTempTime = ""
                ' Example: 1 hour and 30 minutes gives "After 1 hours 30 minutes"; 0 hours and 45
                ' minutes gives "After 45 minutes". With both at zero the line ends at "After ".
                If nUDAdvHours.Value > 0 Then
                    sTempTime = sTempTime & nUDAdvHours.Value.ToString & " hours "
                End If
                If nUDAdvMinutes.Value > 0 Then
                    sTempTime = sTempTime & nUDAdvMinutes.Value.ToString & " minutes"
                End If
                sStylesAdvanced = sStylesAdvanced & "Auto Close Message: After " & sTempTime
            Else
                ' This last line has no trailing vbCrLf.
                sStylesAdvanced = sStylesAdvanced & "Auto Close Message: NO (User Must Close Message)"
            End If
        End If

        txtSendOptions.Text = sStylesAdvanced

    End Sub

    Public Sub UpdateMiniMonitor(ByVal TheRectangle As Rectangle, ByVal picMiniWindow As PictureBox)
        Dim g As Graphics

        ' Resize original Rectangle points to Mini Rectangle points by dividing some numbers:
        ' picMiniWindow is 133 x 107
        ' picboxAdvDisplay is 465 x 300
        ' ---------------------------------------------------------------------------------
        Const REAL_SCREEN_X_DENOMINATOR As Double = 3.5
        Const REAL_SCREEN_Y_DENOMINATOR As Double = 2.79
        Dim iShapeSmallX As Integer
        Dim iShapeSmallY As Integer

        ' Scales from picboxAdvDisplay size to 133 x 107 in two stages, e.g. X = 350 gives 350 /
        ' 3.5 = 100, then 100 * 1.33 = 133; Y = 279 gives 279 / 2.79 = 100, then 100 * 1.07 = 107.
        ' CInt rounds halves to even.
        iShapeSmallX = CInt(TheRectangle.X / REAL_SCREEN_X_DENOMINATOR)
        iShapeSmallY = CInt(TheRectangle.Y / REAL_SCREEN_Y_DENOMINATOR)
        Dim iShapeSmall2X As Integer
        Dim iShapeSmall2Y As Integer
        iShapeSmall2X = CInt((TheRectangle.X + TheRectangle.Width) / REAL_SCREEN_X_DENOMINATOR)
        iShapeSmall2Y = CInt((TheRectangle.Y + TheRectangle.Height) / REAL_SCREEN_Y_DENOMINATOR)

        Dim pBottomRight As Point
        Dim pTopLeft As Point

        ' Scale mini Rectangle when displaying smaller rectangle in mini-monitor
        ' ----------------------------------------------------------------------
        Dim decMiniScreenXFactor As Decimal = 1.33D
        Dim decMiniScreenYFactor As Decimal = 1.07D

        ' Set new rectangle values in original point style format
        '--------------------------------------------------------
        pTopLeft.X = Convert.ToInt32(iShapeSmallX * decMiniScreenXFactor)
        pTopLeft.Y = Convert.ToInt32(iShapeSmallY * decMiniScreenYFactor)
        pBottomRight.X = Convert.ToInt32(iShapeSmall2X * decMiniScreenXFactor)
        pBottomRight.Y = Convert.ToInt32(iShapeSmall2Y * decMiniScreenYFactor)

        ' Update globally available shape information
        '----------------------------------------------------------
        gshapeMiniRectangle = GetRectangle(pTopLeft, pBottomRight, 0)

        picMiniWindow.Invalidate(gshapeMiniRectangle)
        picMiniWindow.Refresh()
        ' Drawing made through CreateGraphics is not kept; pbDisplaySummary_Paint redraws
        ' gshapeMiniRectangle so the shape survives later repaints.
        g = picMiniWindow.CreateGraphics
        g.FillRectangle(Brushes.WhiteSmoke, gshapeMiniRectangle)
        g.DrawRectangle(Pens.DarkGray, gshapeMiniRectangle)
        g.Dispose()
        picMiniWindow.Refresh()

    End Sub

    Private Sub pbDisplaySummary_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbDisplaySummary.Paint

        ' Repaints the stored mini rectangle on every Paint; gshapeMiniRectangle must be set by
        ' UpdateMiniMonitor before it means anything.
        e.Graphics.FillRectangle(Brushes.WhiteSmoke, gshapeMiniRectangle)
        e.Graphics.DrawRectangle(Pens.DarkGray, gshapeMiniRectangle)

    End Sub

    Public Sub UpdateSummaryTargets()

        'Add the Target listing to the listview used for the alert summary
        '-------------------------------------------------------------------------------
        ' Reset/Clear the Target listing in the listview used for the alert summary
        '-------------------------------------------------------------------------------
        Me.ListViewSendTargets.Items.Clear()

        Dim lvTargets(Me.lstViewTargets.Items.Count - 1) As ListViewItem
        Dim i As Integer
        For i = 0 To Me.lstViewTargets.Items.Count - 1
            ' A ListViewItem can belong to only one ListView, so each item is cloned before being
            ' added to the summary list. An empty target list gives a zero-length array and
            ' AddRange adds nothing.
            lvTargets(i) = CType(Me.lstViewTargets.Items(i).Clone, ListViewItem)

        Next i
        ' Add all targets to the listview object from the clones created from the target listing in the first tab (Specify Targets tab)
        Me.ListViewSendTargets.Items.AddRange(lvTargets)

    End Sub

    Public Sub CommandLineProcessing()
        Dim ListOfArgs() As String = Environment.GetCommandLineArgs
        Dim NumberOfArgs As Integer = ListOfArgs.Length

        If NumberOfArgs > 1 Then
            ' The first argument is the program path, so the file is the second; a path that does
            ' not exist is ignored without a message.
            If File.Exists(ListOfArgs(1)) Then
                Try
                    '      Processing a single file with or without arguments
                    '      --------------------------------------------------
                    Call LoadMessageFile(ListOfArgs(1))
                    If NumberOfArgs > 2 Then
                        ' The upper-casing makes "/send" and "/Send" match as well.
                        If ListOfArgs(2).ToUpper = "/SEND" Then
                            gbAutoSendMessage = True
                        End If
                    End If
                Catch ex As Exception
                    LogError(ex, "CommandLineProcessing", 101284, "An error occured while processing the command line parameters.", False)
                End Try
            End If
        End If

    End Sub

    Public Sub LoadMessageFile(ByVal sFile As String)
        Dim strSplitFile() As String
        Dim sAlertFromDetail As String
        Dim sAlertTitleDetail As String

        Try
            Me.Cursor = Cursors.WaitCursor
            ' The 3 passed here matches the three increments below; adding or removing a step
            ' means changing both.
            ResetProgressBar(3)
            lblBottomStatus.Text = "Loading Message File: " & sFile
            Me.Refresh()
            ' LOAD AN ALT MESSAGE FILE BY MANUALLY STEPPING THROUGH EACH ELEMENT OF THE .ALT FILE STRUCTURE AND MANUALLY CREATING AND INSERTING THE 
            ' NEW XMLDOCUMENT DETAILS
            '----------------------------------------------------------------------------------------------------------------------------------
            Dim alertXMLdocument As New XmlDocument
            ' With no resolver, Load does not fetch external DTDs or entities named in the file.
            alertXMLdocument.XmlResolver = Nothing

            Dim alertExpireDateTimeString As String
            Dim alertExpireDateTime As DateTime
            Dim alertExpireDateAndTimeValue As Long

            ' Load the Message File into the memory variable alertXMLdocument
            ' ----------------------------------------------------------------
            alertXMLdocument.Load(sFile)

            ' Extract the Rich Text Alert message allowing for RTF formatting into the Alert Message 
            ' RichTextBox via the RTF property of the RichTextBox
            '-------------------------------------------------------------------------------------
            rtbAlert.Rtf = ((alertXMLdocument.SelectSingleNode("EvraFenAlert/messageRTF/text()").Value))
            ToolStripProgressBar.Value += 1

            ' Extract the Alert Style from the loaded Message File
            '-----------------------------------------------------------------------------------------------------------------
            cmbBoxAdvStyle.Text = alertXMLdocument.SelectSingleNode("EvraFenAlert/options/Style/text()").Value.ToString
            ' Extract the Alert Appearance style / Custom Message Style (Caution, Warning, General or Urgent)
            '-----------------------------------------------------------------------------------------------------------------
            cmbBoxAdvAppearance.Text = alertXMLdocument.SelectSingleNode("EvraFenAlert/options/Appearance/text()").Value.ToString
            ' Extract the Alert Message Title from the loaded Message File and store the information for use in the Title textbox
            '-----------------------------------------------------------------------------------------------------------------------
            sAlertTitleDetail = (alertXMLdocument.SelectSingleNode("EvraFenAlert/options/Title/text()").Value)
            ' Check for empty value passed IE null value from XML file and store the information for use in the Title textbox
            '-----------------------------------------------------------------------------------------------------------------------
            If sAlertTitleDetail = "!empty!" Then
                ' "!empty!" is the marker WriteMessageFile stores for an empty title, so a title
                ' typed literally as "!empty!" loads back as empty.
                txtAdvTitle.Text = ""
            Else
                txtAdvTitle.Text = sAlertTitleDetail
            End If
            ' The stored text is "True" or "False", as written by WriteString(Boolean), and is
            ' converted implicitly; any other text throws and ends the load in the outer Catch.
            ChkAdvFrom.Checked = (alertXMLdocument.SelectSingleNode("EvraFenAlert/options/FromCheck/text()").Value)
            ' Extract the Alert Message From detail from the loaded Message File and store the information for use in the From textbox
            '-----------------------------------------------------------------------------------------------------------------------
            sAlertFromDetail = (alertXMLdocument.SelectSingleNode("EvraFenAlert/options/FromText/text()").Value)
            ' Check for empty value passed IE null value from XML file and store the information for use in the From textbox
            '-----------------------------------------------------------------------------------------------------------------------
            If sAlertFromDetail = "!empty!" Then
                txtAdvFrom.Text = ""
            Else
                txtAdvFrom.Text = sAlertFromDetail
            End If
            ChkAdvSound.Checked = (alertXMLdocument.SelectSingleNode("EvraFenAlert/options/SoundCheck/text()").Value)
            ChkAdvOnTop.Checked = (alertXMLdocument.SelectSingleNode("EvraFenAlert/options/OnTopCheck/text()").Value)
            ChkAdvOverride.Checked = (alertXMLdocument.SelectSingleNode("EvraFenAlert/options/OverrideCheck/text()").Value)
            ' Other Display options 
            '----------------------
            Try
                chkadvShowAtLogin.Checked = (alertXMLdocument.SelectSingleNode("EvraFenAlert/options/DisplayAtLogin/text()").Value)
            Catch ex As Exception
                GeneralError("An error occured while looking for DisplayAtLogin value - Maybe this *.ALT file was generated with an older version of EvraFen before v1.6.1.0", "Try re-creating the Message File from scratch, the default value for Display At Login will be used this time..")
            End Try
            Try
                ' Get the Experation Date / Time and convert / populate the DateTime control
                ' value
                '-----------------------------------------------------------------------
                alertExpireDateTimeString = (alertXMLdocument.SelectSingleNode("EvraFenAlert/options/ExpireDate/text()").Value)
                ' The value is the Int64 written by DateTime.ToBinary, so FromBinary restores the
                ' same instant and Kind. A date outside the picker's MinDate/MaxDate throws and
                ' falls into this Catch.
                alertExpireDateAndTimeValue = Convert.ToInt64(alertExpireDateTimeString)
                alertExpireDateTime = DateTime.FromBinary(alertExpireDateAndTimeValue)
                DateTimePicker1.Value = alertExpireDateTime
            Catch ex As Exception
                GeneralError("An error occured while looking for the Message Expire Date/Time value - Maybe this *.ALT file was generated with an older version of EvraFen before v1.6.2.0", "Try re-creating the Message File from scratch, the default value for Message Expire Date/Time will be used this time..")
            End Try
            Try
                chkadvCurrentLoginTargets.Checked = (alertXMLdocument.SelectSingleNode("EvraFenAlert/options/DisplayForLoggedOnUsers/text()").Value)
            Catch ex As Exception
                GeneralError("An error occured while looking for the Display For Logged On Users value - Maybe this *.ALT file was generated with an older version of EvraFen before v1.6.2.0", "Try re-creating the Message File from scratch, the default value for Display For Logged On Users will be used this time..")
            End Try
            ChkAdvAutoClose.Checked = (alertXMLdocument.SelectSingleNode("EvraFenAlert/options/AutoCloseCheck/text()").Value)
            nUDAdvHours.Text = (alertXMLdocument.SelectSingleNode("EvraFenAlert/options/CloseHours/text()").Value)
            nUDAdvMinutes.Text = (alertXMLdocument.SelectSingleNode("EvraFenAlert/options/CloseMinutes/text()").Value)
            ' Change the message delivery mode to the message file stored value
            '-------------------------------------------------------------------
            Try
                ' Loading a file overwrites the user's delivery mode setting with the file's
                ' value, not just the form state.
                My.Settings.MessageDelivery = (alertXMLdocument.SelectSingleNode("EvraFenAlert/options/MessageDeliveryMode/text()").Value)
                ChangeMessageDeliveryMode(My.Settings.MessageDelivery.ToUpper)
            Catch ex As Exception
                GeneralError("An error occured while looking for MessageDeliveryMode value - Maybe this *.ALT file was generated with an older version of EvraFen before v1.6.0.0", "Try re-creating the Message File from scratch, the default value for Message Delivery Mode will be used this time..")
            End Try
            ' Window size 
            '------------
            gshapeRectangle.X = (alertXMLdocument.SelectSingleNode("EvraFenAlert/options/WindowSize/Xpos/text()").Value)
            gshapeRectangle.Y = (alertXMLdocument.SelectSingleNode("EvraFenAlert/options/WindowSize/Ypos/text()").Value)
            gshapeRectangle.Height = (alertXMLdocument.SelectSingleNode("EvraFenAlert/options/WindowSize/Height/text()").Value)
            gshapeRectangle.Width = (alertXMLdocument.SelectSingleNode("EvraFenAlert/options/WindowSize/Width/text()").Value)
            ' Check to see if this is custom message style and save the dimensions to the system settings
            '-------------------------------------------------------------------------------------------------
            If Me.cmbBoxAdvStyle.Text = "Custom" Then
                ' Loading a Custom message also replaces the saved custom rectangle setting with
                ' the file's dimensions.
                My.Settings.AdvCustomRectangle = gshapeRectangle
            End If
            ToolStripProgressBar.Value += 1

            lstViewTargets.Items.Clear()
            ListViewSendTargets.Items.Clear()
            ' Add the Target listing to the listview used for the Target Screen
            '-------------------------------------------------------------------------------
            Dim selnode As XmlNode
            Dim selelement As XmlElement
            Dim TempResult As Integer

            lstViewTargets.BeginUpdate()
            ' "//Target" matches Target elements at any depth, not only under TargetList.
            For Each selnode In alertXMLdocument.SelectNodes("//Target")
                selelement = CType(selnode, XmlElement)
                ' Add each row and subitems into the first tab's Target listing (Specify Targets tab)
                '--------------------------------------------------------------------------------
                ' Add in Types (each type of Target) Organizational Unit -> Site -> Group -> Domain -> 
                ' User -> Computer as defined below; the Type is the SubItem Text(1)
                '------------------------------------------------------------------------------------------------ 
                Select Case selelement.GetElementsByTagName("Type")(0).InnerText
                    Case "Organizational Unit" ' image = 3
                        TempResult = Me.lstViewTargets.Items.Add((selelement.GetElementsByTagName("Name")(0).InnerText), 3).Index
                        Me.lstViewTargets.Items(TempResult).SubItems.Add((selelement.GetElementsByTagName("Type")(0).InnerText)) ' OU
                        Me.lstViewTargets.Items(TempResult).SubItems.Add((selelement.GetElementsByTagName("Domain")(0).InnerText)) ' Container Domain
                        Me.lstViewTargets.Items(TempResult).SubItems.Add((selelement.GetElementsByTagName("Detail")(0).InnerText)) ' Details
                    Case "Site" ' image = 1
                        TempResult = Me.lstViewTargets.Items.Add((selelement.GetElementsByTagName("Name")(0).InnerText), 1).Index
                        Me.lstViewTargets.Items(TempResult).SubItems.Add((selelement.GetElementsByTagName("Type")(0).InnerText)) ' Site
                        Me.lstViewTargets.Items(TempResult).SubItems.Add((selelement.GetElementsByTagName("Domain")(0).InnerText)) ' Site Domain
                        Me.lstViewTargets.Items(TempResult).SubItems.Add((selelement.GetElementsByTagName("Detail")(0).InnerText)) ' Details

                    Case "Group" ' image = 0
                        TempResult = Me.lstViewTargets.Items.Add((selelement.GetElementsByTagName("Name")(0).InnerText), 0).Index
                        Me.lstViewTargets.Items(TempResult).SubItems.Add((selelement.GetElementsByTagName("Type")(0).InnerText)) ' Group
                        Me.lstViewTargets.Items(TempResult).SubItems.Add((selelement.GetElementsByTagName("Domain")(0).InnerText)) ' Group Domain
                        Me.lstViewTargets.Items(TempResult).SubItems.Add((selelement.GetElementsByTagName("Detail")(0).InnerText)) ' Details
                    Case "Domain" ' image = 2
                        TempResult = Me.lstViewTargets.Items.Add((selelement.GetElementsByTagName("Name")(0).InnerText), 2).Index
                        Me.lstViewTargets.Items(TempResult).SubItems.Add((selelement.GetElementsByTagName("Type")(0).InnerText)) ' Domain
                        Me.lstViewTargets.Items(TempResult).SubItems.Add((selelement.GetElementsByTagName("Domain")(0).InnerText)) ' Domain of Domain
                        Me.lstViewTargets.Items(TempResult).SubItems.Add((selelement.GetElementsByTagName("Detail")(0).InnerText)) ' Details
                    Case "User" ' image =5
                        TempResult = Me.lstViewTargets.Items.Add((selelement.GetElementsByTagName("Name")(0).InnerText), 5).Index
                        Me.lstViewTargets.Items(TempResult).SubItems.Add((selelement.GetElementsByTagName("Type")(0).InnerText)) ' User 
                        Me.lstViewTargets.Items(TempResult).SubItems.Add((selelement.GetElementsByTagName("Domain")(0).InnerText)) ' User Domain
                        Me.lstViewTargets.Items(TempResult).SubItems.Add((selelement.GetElementsByTagName("Detail")(0).InnerText)) ' Details
                    Case "Computer" ' image = 4
                        TempResult = Me.lstViewTargets.Items.Add((selelement.GetElementsByTagName("Name")(0).InnerText), 4).Index
                        Me.lstViewTargets.Items(TempResult).SubItems.Add((selelement.GetElementsByTagName("Type")(0).InnerText)) ' Computer 
                        Me.lstViewTargets.Items(TempResult).SubItems.Add((selelement.GetElementsByTagName("Domain")(0).InnerText)) ' Computer Domain
                        Me.lstViewTargets.Items(TempResult).SubItems.Add((selelement.GetElementsByTagName("Detail")(0).InnerText)) ' Details
                End Select
                ' Subitem colours are ignored unless UseItemStyleForSubItems is False; subitems 1
                ' to 3 exist because every case above adds all three.
                Me.lstViewTargets.Items(TempResult).UseItemStyleForSubItems = False
                Me.lstViewTargets.Items(TempResult).SubItems(1).ForeColor = Color.Green
                Me.lstViewTargets.Items(TempResult).SubItems(2).ForeColor = Color.Gray
                Me.lstViewTargets.Items(TempResult).SubItems(3).ForeColor = Color.Gray
            Next
            lstViewTargets.EndUpdate()
            ToolStripProgressBar.Value += 1

            picboxAdvDisplay.Invalidate(gshapeRectangle)
            picboxAdvDisplay.Refresh()
            ' Redraw Rectangle to the screen from the file values
            '----------------------------------------------------
            DrawRectangleWindow(gshapeRectangle)
            picboxAdvDisplay.Refresh()

            ' Update the Summary screen so as to reflect all the message configuration settings.
            '-------------------------------------------------------------------------------
            UpdateSummaryScreen()

            Me.Cursor = Cursors.Default
            ToolStripProgressBar.Value = 0
            lblBottomStatus.Text = "Ready"

            gsCurrentFilePath = sFile
            ' The file name is the text after the last folder separator; a path with none gives the
            ' whole path.
            strSplitFile = Split(sFile, Path.DirectorySeparatorChar)
            gsCurrentFileName = strSplitFile(strSplitFile.GetUpperBound(0)).ToString
            Text = "EvraFen - " & gsCurrentFileName
            ' This flag and the window title must be reset after every control above has been
            ' filled, because those assignments raise TextChanged, which marks the document
            ' changed and appends "*" to the title.
            gbHasDocumentChanged = False

        Catch ex As Exception
            lstViewTargets.EndUpdate()
            LogError(ex, "LoadMessageFile", 101293, "An error occured loading the Message Log File.", False)
        End Try


    End Sub

    Public Sub DoYouWishToSave()
        ' Did the user change the document and wish to save it?
        ' -----------------------------------------------------
        Dim ms As MsgBoxResult

        If gbHasDocumentChanged Then
            ' MessageBox.Show returns a DialogResult; its Yes value equals MsgBoxResult.Yes, so
            ' the cast comparison holds. Answering No leaves the document unsaved and still marked
            ' as changed.
            ms = CType(MessageBox.Show("Changes exist which have not been saved.  Do you want to Save the changes?", "EvraFen - Save Changes", MessageBoxButtons.YesNo, MessageBoxIcon.Question), MsgBoxResult)
            If ms = MsgBoxResult.Yes Then
                Call SaveMessageFile()
            End If
        End If

    End Sub

    Public Sub SaveMessageFile()
        Dim sfileDialog As SaveFileDialog

        ' A file name of "~Untitled~" is taken to mean the document has no saved path yet.
        If gsCurrentFileName = "~Untitled~" Then
            'File has not been previously saved, show the Save File Dialog Box so the user can choose where to save the file as usual
            sfileDialog = New SaveFileDialog

            With sfileDialog
                .CheckPathExists = True
                .OverwritePrompt = True
                .Filter = "Message Files (*.alt)|*.alt"
                .DefaultExt = ".alt"
                .Title = "Save New Message File"
                ' Cancelling the dialog writes nothing and leaves the changed flag set.
                If .ShowDialog() = DialogResult.OK Then
                    ' Save the new message file
                    Call WriteMessageFile(.FileName.ToString)
                End If
            End With
            sfileDialog = Nothing
        Else
            'File has been previously saved (unless moved since or running on a network folder with no write permissions) and is not named Untitled ~
            ' Save it again
            Call WriteMessageFile(gsCurrentFilePath)
        End If
    End Sub

    ''' <summary>
    ''' Always asks for a path, even when the document already has one; on success the new path
    ''' becomes the current file.
    ''' </summary>
    Public Sub SaveAsMessageFile()
        Dim sfileDialog As SaveFileDialog

        ' Force the Save File Dialog Box so the user can choose where to save the file although the file has been previously saved
        sfileDialog = New SaveFileDialog

        With sfileDialog
            .CheckPathExists = True
            .OverwritePrompt = True
            .Filter = "Message Files (*.alt)|*.alt"
            .DefaultExt = ".alt"
            .Title = "Save As Message File"
            If .ShowDialog() = DialogResult.OK Then
                ' Save the new message file
                Call WriteMessageFile(.FileName.ToString)
            End If
        End With
        sfileDialog = Nothing

    End Sub

    Public Sub WriteMessageFile(ByVal sFileFullPath As String)
        Dim strSplitFile() As String

        Me.Cursor = Cursors.WaitCursor
        ResetProgressBar(3)
        lblBottomStatus.Text = "Saving Message File: " & sFileFullPath
        Me.Refresh()

        ' Settup XML File to be able to  audit details of each message file written
        '-------------------------------------------------------------------------
        Dim XmlW As XmlTextWriter = New XmlTextWriter(sFileFullPath, Nothing)
        XmlW.WriteStartDocument() ' Beginning of the Doc

        'Select node EvraFenAlert to write it to the file 
        '---------------------------------------------------
        XmlW.WriteStartElement("EvraFenAlert")
        'Write out the RTF Elements first:
        XmlW.WriteStartElement("messageRTF")
        ' The RTF is stored as escaped element text; LoadMessageFile reads it back from
        ' messageRTF/text().
        XmlW.WriteString(rtbAlert.Rtf)
        XmlW.WriteEndElement()
        Dim i As Integer

        ToolStripProgressBar.Value += 1

        XmlW.WriteStartElement("options")
        XmlW.WriteStartElement("Style")
        XmlW.WriteString(cmbBoxAdvStyle.Text)
        XmlW.WriteEndElement()
        XmlW.WriteStartElement("Appearance")
        XmlW.WriteString(cmbBoxAdvAppearance.Text)
        XmlW.WriteEndElement()
        XmlW.WriteStartElement("Title")
        ' An empty title is stored as the "!empty!" marker, which LoadMessageFile turns back into
        ' "".
        If txtAdvTitle.Text = "" Then
            XmlW.WriteString("!empty!")
        Else
            XmlW.WriteString(txtAdvTitle.Text)
        End If
        XmlW.WriteEndElement()
        XmlW.WriteStartElement("FromCheck")
        ' The Boolean is written as "True" or "False", the form LoadMessageFile converts back.
        XmlW.WriteString(ChkAdvFrom.Checked)
        XmlW.WriteEndElement()
        XmlW.WriteStartElement("FromText")
        If txtAdvFrom.Text = "" Then
            XmlW.WriteString("!empty!")
        Else
            XmlW.WriteString(txtAdvFrom.Text)
        End If
        XmlW.WriteEndElement()
        XmlW.WriteStartElement("SoundCheck")
        XmlW.WriteString(ChkAdvSound.Checked)
        XmlW.WriteEndElement()
        XmlW.WriteStartElement("OnTopCheck")
        XmlW.WriteString(ChkAdvOnTop.Checked)
        XmlW.WriteEndElement()
        XmlW.WriteStartElement("OverrideCheck")
        XmlW.WriteString(ChkAdvOverride.Checked)
        XmlW.WriteEndElement()
        XmlW.WriteStartElement("DisplayAtLogin")
        XmlW.WriteString(chkadvShowAtLogin.Checked)
        XmlW.WriteEndElement()
        XmlW.WriteStartElement("ExpireDate")
        ' Stores DateTime.ToBinary as a decimal Int64 string so the load side can restore the
        ' exact value with FromBinary.
        XmlW.WriteString(DateTimePicker1.Value.ToBinary)
        XmlW.WriteEndElement()
        XmlW.WriteStartElement("DisplayForLoggedOnUsers")
        XmlW.WriteString(chkadvCurrentLoginTargets.Checked)
        XmlW.WriteEndElement()
        XmlW.WriteStartElement("AutoCloseCheck")
        XmlW.WriteString(ChkAdvAutoClose.Checked)
        XmlW.WriteEndElement()
        XmlW.WriteStartElement("CloseHours")
        ' The up-down Text is stored rather than Value; LoadMessageFile writes it back through
        ' Text.
        XmlW.WriteString(nUDAdvHours.Text)
        XmlW.WriteEndElement()
        XmlW.WriteStartElement("CloseMinutes")
        XmlW.WriteString(nUDAdvMinutes.Text)
        XmlW.WriteEndElement()
        XmlW.WriteStartElement("MessageDeliveryMode")
        XmlW.WriteString(My.Settings.MessageDelivery.ToString)
        XmlW.WriteEndElement()

        ' Window size . Custom Window Size
        '-----------------------------------
        XmlW.WriteStartElement("WindowSize")
        XmlW.WriteStartElement("Xpos")
        XmlW.WriteString(gshapeRectangle.X.ToString)
        XmlW.WriteEndElement()
        XmlW.WriteStartElement("Ypos")
        XmlW.WriteString(gshapeRectangle.Y.ToString)
        XmlW.WriteEndElement()
        XmlW.WriteStartElement("Width")
        XmlW.WriteString(gshapeRectangle.Width.ToString)
        XmlW.WriteEndElement()
        XmlW.WriteStartElement("Height")
        XmlW.WriteString(gshapeRectangle.Height.ToString)
        XmlW.WriteEndElement()
        XmlW.WriteEndElement()

        ' Closes options; TargetList is written as a sibling under EvraFenAlert.
        XmlW.WriteEndElement()
        ToolStripProgressBar.Value += 1

        ' ---------------------------------------------------------------
        ' Save Detailed list of targets to the message file
        ' ---------------------------------------------------------------
        XmlW.WriteStartElement("TargetList")
        XmlW.WriteStartElement("Method")
        XmlW.WriteString("Active Directory")
        XmlW.WriteEndElement()
        ' Every item must have subitems 1 to 3, or SubItems(n) throws part-way through writing.
        For i = 0 To lstViewTargets.Items.Count - 1
            XmlW.WriteStartElement("Target")
            XmlW.WriteStartElement("Name")
            XmlW.WriteString(lstViewTargets.Items(i).SubItems(0).Text)
            XmlW.WriteEndElement()
            XmlW.WriteStartElement("Type")
            XmlW.WriteString(lstViewTargets.Items(i).SubItems(1).Text)
            XmlW.WriteEndElement()
            XmlW.WriteStartElement("Domain")
            XmlW.WriteString(lstViewTargets.Items(i).SubItems(2).Text)
            XmlW.WriteEndElement()
            XmlW.WriteStartElement("Detail")
            XmlW.WriteString(lstViewTargets.Items(i).SubItems(3).Text)
            XmlW.WriteEndElement()
            XmlW.WriteEndElement()
        Next i
        XmlW.WriteEndElement()
        ToolStripProgressBar.Value += 1

        XmlW.WriteEndDocument()
        XmlW.Close()

        gsCurrentFilePath = sFileFullPath
        strSplitFile = Split(sFileFullPath, Path.DirectorySeparatorChar)
        gsCurrentFileName = strSplitFile(strSplitFile.GetUpperBound(0)).ToString
        Me.Text = "EvraFen - " & gsCurrentFileName
        ToolStripProgressBar.Value = 0
        lblBottomStatus.Text = "Ready"
        Me.Cursor = Cursors.Default
        ' Cleared only after the whole file has been written, so an exception part-way through
        ' leaves the document still marked as changed.
        gbHasDocumentChanged = False

    End Sub

    Public Sub AlertDocumentChanged()

        ' Show unsaved data alert in Application Main Title
        '--------------------------------------------------
        gbHasDocumentChanged = True
        ' The length guard keeps Substring from running on an empty or one-character title.
        ' Example: "EvraFen - a.alt" becomes "EvraFen - a.alt*", and later calls leave it
        ' unchanged.
        If Len(Me.Text) > 1 Then
            If Me.Text.Substring(Len(Me.Text) - 1, 1) <> "*" Then
                Me.Text = Me.Text & "*"
            End If
        End If


    End Sub

    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        Dim sfileDialog As System.Windows.Forms.OpenFileDialog

        sfileDialog = New System.Windows.Forms.OpenFileDialog

        With sfileDialog
            .Filter = "Message Files (*.alt)|*.alt"
            .DefaultExt = ".alt"
            .Title = "Open Message File"
            If .ShowDialog() = DialogResult.OK Then
                Call LoadMessageFile(.FileName.ToString)
            End If
        End With
        sfileDialog = Nothing

    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        Call SaveMessageFile()
    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        Call SaveAsMessageFile()
    End Sub

    Private Sub rtbAlert_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtbAlert.TextChanged
        ' Also fires when LoadMessageFile sets rtbAlert.Rtf; the load clears the flag and title
        ' marker again at its end.
        AlertDocumentChanged()
        ' The character count runs only for the Balloon style.
        If cmbBoxAdvStyle.Text = "Balloon" Then
            Call CountBalloonCharacters()
        End If
    End Sub
End Class
