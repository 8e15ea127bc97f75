Imports System.Net.Sockets
Imports System.IO
Imports System.Text
Imports System.ComponentModel
Imports System.Drawing
Imports System.DirectoryServices
Imports Microsoft.Win32
Imports System.Xml
Imports System.Management
Imports System.Security.Cryptography

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Global Variables"

#End Region

    ''' <summary>
    ''' Builds one page of message logs from the XML files in the log folder. Files are ordered
    ''' oldest first by creation time, and a window of at most giLogShowSize files is picked using
    ''' the "min:max" range in gsLogDisplaying. The method also sets the paging buttons, the range
    ''' label and the progress bar. It returns Nothing when logging is not file based, the folder
    ''' holds no XML files, the folder is inaccessible, or any error occurs.
    ''' </summary>
    Private Function LoadMessageLogs() As MessageLog()
        Try
            'Declarations
            Dim ArrayOfMessageLogs() As MessageLog
            Dim xmlDoc As xml.XmlDocument
            Dim ThisDir As System.IO.DirectoryInfo
            Dim Files As System.IO.FileInfo()
            Dim sParts() As String
            Dim iMaxNumber As Integer
            Dim iMinNumber As Integer
            Dim i As Integer
            Dim fileDates() As DateTime

            Dim dateCounter As Integer
            Dim fileCounter As Integer
            Dim counter As Integer
            Dim sID As String
            Dim sSyntax As String
            Dim sTime As String
            Dim sDate As String
            Dim sSendingComputer As String
            Dim sRTFargs As String
            Dim sStyleargs As String
            Dim sAppearanceArgs As String
            Dim sTitleArgs As String
            Dim bMsgSoundCheck As Boolean
            Dim bMsgTopOfScreen As Boolean
            Dim bMsgOverride As Boolean
            Dim bMsgLoginDisplay As Boolean
            Dim dMsgExpireDate As DateTime
            Dim bMsgDisplayForLoggedOnUsers As Boolean
            Dim bDisplayAtEveryLogon As Boolean
            Dim sMsgDeliveryMode As String
            Dim sSendingUser As String
            Dim bMsgAutoClose As Boolean
            Dim iCloseHrs As Integer
            Dim iCloseMinutes As Integer
            Dim rectLogWindowSize As Rectangle
            Dim AlertTargets() As TargetNode

            ' Only file-based logs are loaded here; any other MessageLogType skips everything and
            ' the function returns Nothing.
            If My.Settings.MessageLogType = "File" Then
                If IsFolderAccessible(gsMessageLogFilePath) = True Then
                    ThisDir = New System.IO.DirectoryInfo(gsMessageLogFilePath)
                    Files = ThisDir.GetFiles("*.xml")
                    ' With no files, GetUpperBound(0) is -1, so this makes an empty array; the
                    ' Length check below then skips loading.
                    ReDim fileDates(Files.GetUpperBound(0))
                    If Files.Length > 0 Then

                        For dateCounter = 0 To Files.GetUpperBound(0)
                            ' Sort by creation date.
                            fileDates(dateCounter) = Files(dateCounter).CreationTime
                        Next dateCounter
                        ' Array.Sort with a keys array reorders Files together with fileDates, so
                        ' index 0 becomes the oldest log and the last index the newest.
                        Array.Sort(fileDates, Files)

                        i = 0
                        iMaxNumber = 0
                        ' NEWEST shows the last giLogShowSize files. For example, with 25 files
                        ' and a page size of 10, this gives min 15 and max 25. With fewer files
                        ' than the page size, min is clamped to 0.
                        If gsLogDisplaying = "NEWEST" Then
                            iMaxNumber = Files.Length
                            iMinNumber = iMaxNumber - giLogShowSize
                            If iMinNumber < 0 Then iMinNumber = 0
                        End If
                        ' Any other value is taken as a stored "min:max" pair from an earlier
                        ' page. Max is capped at the current file count, and min is pulled down so
                        ' the window is never wider than one page.
                        If gsLogDisplaying IsNot "NEWEST" Then
                            sParts = Split(gsLogDisplaying, ":")
                            iMinNumber = sParts(0)
                            iMaxNumber = sParts(1)
                            If iMaxNumber > Files.Length Then iMaxNumber = Files.Length
                            If iMinNumber > iMaxNumber - giLogShowSize Then iMinNumber = iMaxNumber - giLogShowSize
                        End If
                        ' Forward paging is possible only while the window ends before the newest
                        ' file; backward paging only while it starts after the oldest.
                        If iMaxNumber = Files.Length Then
                            butLogsFwd.Enabled = False
                        Else
                            butLogsFwd.Enabled = True
                        End If
                        If iMinNumber = 0 Then
                            butLogsBack.Enabled = False
                        Else
                            butLogsBack.Enabled = True
                        End If

                        ' The window is saved back so the paging buttons can shift it. The label
                        ' shows it one-based, so 15:25 of 25 reads "Displaying (16-25) of 25
                        ' logs".
                        gsLogDisplaying = iMinNumber.ToString & ":" & iMaxNumber.ToString
                        lblLogsNumber.Text = "Displaying (" & (iMinNumber + 1).ToString & "-" & iMaxNumber.ToString & ")  of " & Files.Length.ToString & " logs"

                        ' Sets the result to the smaller of the file count and the page size. The
                        ' slots are then filled in order through i, one per file inside the
                        ' window.
                        Dim arraysize As Integer = 0
                        If Files.Length < giLogShowSize Then
                            arraysize = Files.Length - 1
                        Else
                            arraysize = giLogShowSize - 1
                        End If
                        ReDim ArrayOfMessageLogs(arraysize)

                        i = 0
                        ' The progress bar gets one step per file in the folder, not per file
                        ' loaded, to match the increment at the bottom of the loop.
                        ResetProgressBar(Files.GetUpperBound(0) + 1)
                        lblBottomStatus.Text = "Loading Message Logs"
                        Me.Refresh()
                        For fileCounter = 0 To Files.GetUpperBound(0)
                            ' Only files whose sorted index lies in [min, max) are parsed; the
                            ' rest only advance the progress bar.
                            If fileCounter >= iMinNumber And fileCounter < iMaxNumber Then
                                xmlDoc = New XmlDocument
                                ' Clearing the resolver stops the document from fetching external
                                ' DTDs or entities while it loads.
                                xmlDoc.XmlResolver = Nothing
                                xmlDoc.Load(Files(fileCounter).FullName.ToString)
                                ' These header and option nodes are required. If one is missing,
                                ' SelectSingleNode returns Nothing, and the resulting exception
                                ' abandons the whole load and logs it.
                                sID = xmlDoc.SelectSingleNode("AlertPackage/MessageHeader/ID/text()").Value.ToString
                                sSyntax = xmlDoc.SelectSingleNode("AlertPackage/MessageHeader/SyntaxVersion/text()").Value.ToString
                                sDate = xmlDoc.SelectSingleNode("AlertPackage/MessageHeader/Date/text()").Value.ToString
                                sTime = xmlDoc.SelectSingleNode("AlertPackage/MessageHeader/Time/text()").Value.ToString
                                sSendingComputer = xmlDoc.SelectSingleNode("AlertPackage/MessageHeader/SendingComputer/text()").Value.ToString
                                sSendingUser = xmlDoc.SelectSingleNode("AlertPackage/MessageHeader/SendingUser/text()").Value.ToString

                                sRTFargs = xmlDoc.SelectSingleNode("AlertPackage/messageRTF/text()").Value.ToString
                                sStyleargs = xmlDoc.SelectSingleNode("AlertPackage/Options/Style/text()").Value.ToString
                                sAppearanceArgs = xmlDoc.SelectSingleNode("AlertPackage/Options/Appearance/text()").Value.ToString
                                sTitleArgs = xmlDoc.SelectSingleNode("AlertPackage/Options/Title/text()").Value.ToString
                                ' Flag and number nodes hold text such as "True" or "12", which
                                ' Visual Basic converts implicitly to Boolean or Integer on
                                ' assignment.
                                bMsgSoundCheck = xmlDoc.SelectSingleNode("AlertPackage/Options/SoundCheck/text()").Value
                                bMsgTopOfScreen = xmlDoc.SelectSingleNode("AlertPackage/Options/OnTopCheck/text()").Value
                                bMsgOverride = xmlDoc.SelectSingleNode("AlertPackage/Options/OverrideCheck/text()").Value
                                ' Defaults for fields that older log files may lack; they stay in
                                ' effect when the optional nodes below are absent.
                                bMsgLoginDisplay = False
                                sMsgDeliveryMode = "Unicast"
                                ' If DisplayAtLogin is found but MessageDeliveryMode is not, the
                                ' login flag keeps its read value and the mode stays "Unicast".
                                Try
                                    bMsgLoginDisplay = xmlDoc.SelectSingleNode("AlertPackage/Options/DisplayAtLogin/text()").Value
                                    sMsgDeliveryMode = xmlDoc.SelectSingleNode("AlertPackage/Options/MessageDeliveryMode/text()").Value.ToString
                                Catch ex As Exception
                                End Try

                                ' Without a readable ExpireDate, the log is treated as expiring at
                                ' load time.
                                dMsgExpireDate = Now

                                bMsgDisplayForLoggedOnUsers = False
                                Try
                                    Dim sExpireDate As String = xmlDoc.SelectSingleNode("AlertPackage/Options/ExpireDate/text()").Value.ToString
                                    ' ExpireDate is stored as the Int64 form produced by
                                    ' DateTime.ToBinary, so FromBinary restores it, including its
                                    ' DateTimeKind. DisplayForLoggedOnUsers is read only when this
                                    ' conversion succeeds.
                                    Dim lDate As Long = Convert.ToInt64(sExpireDate)
                                    dMsgExpireDate = DateTime.FromBinary(lDate)

                                    bMsgDisplayForLoggedOnUsers = xmlDoc.SelectSingleNode("AlertPackage/Options/DisplayForLoggedOnUsers/text()").Value
                                Catch ex As Exception
                                End Try

                                ' This option sits in its own Try, so its absence does not reset
                                ' any value read above.
                                bDisplayAtEveryLogon = False
                                Try
                                    bDisplayAtEveryLogon = xmlDoc.SelectSingleNode("AlertPackage/Options/DisplayAtEveryLoginUntilExpire/text()").Value
                                Catch ex As Exception
                                End Try

                                bMsgAutoClose = xmlDoc.SelectSingleNode("AlertPackage/Options/AutoCloseCheck/text()").Value
                                iCloseHrs = xmlDoc.SelectSingleNode("AlertPackage/Options/CloseHours/text()").Value
                                iCloseMinutes = xmlDoc.SelectSingleNode("AlertPackage/Options/CloseMinutes/text()").Value
                                ' The saved window position and size are read into a Rectangle
                                ' that is reused for each file; every field is overwritten each
                                ' time.
                                rectLogWindowSize.X = xmlDoc.SelectSingleNode("AlertPackage/Options/WindowSize/Xpos/text()").Value
                                rectLogWindowSize.Y = xmlDoc.SelectSingleNode("AlertPackage/Options/WindowSize/Ypos/text()").Value
                                rectLogWindowSize.Width = xmlDoc.SelectSingleNode("AlertPackage/Options/WindowSize/Width/text()").Value
                                rectLogWindowSize.Height = xmlDoc.SelectSingleNode("AlertPackage/Options/WindowSize/Height/text()").Value

                                Dim oNodeTracker As System.Xml.XmlNode
                                counter = 0
                                ' The first pass only counts the Target elements anywhere in the
                                ' document, so the array can be sized exactly. With no targets,
                                ' ReDim to -1 gives an empty array.
                                For Each oNodeTracker In xmlDoc.SelectNodes("//Target")
                                    counter = counter + 1
                                Next

                                ReDim AlertTargets(counter - 1)
                                Dim xmlTargetElement As XmlElement
                                Dim xmlTarget As System.Xml.XmlNode
                                counter = 0
                                ' Each Target must contain Name, Type, Domain and Detail children.
                                ' A missing one fails on Item(0) and aborts the load.
                                For Each xmlTarget In xmlDoc.SelectNodes("//Target")
                                    xmlTargetElement = DirectCast(xmlTarget, XmlElement)
                                    AlertTargets(counter) = New TargetNode(xmlTargetElement.GetElementsByTagName("Name"). _
                                    Item(0).InnerText.ToString, xmlTargetElement.GetElementsByTagName("Type"). _
                                    Item(0).InnerText.ToString, _
                                    xmlTargetElement.GetElementsByTagName("Domain"). _
                                    Item(0).InnerText.ToString, xmlTargetElement.GetElementsByTagName("Detail"). _
                                    Item(0).InnerText.ToString)
                                    counter = counter + 1
                                Next

                                ' Distribution detail is parsed from the same document by
                                ' LoadDistributionDetail.
                                Dim arrayDistributionNodes() As DistNode
                                arrayDistributionNodes = LoadDistributionDetail(xmlDoc)

                                ' i counts only the files loaded, so the logs fill the array from
                                ' slot 0 in oldest-to-newest order within the window.
                                ArrayOfMessageLogs(i) = New MessageLog(sID, sSyntax, sDate, sTime, sRTFargs, sStyleargs, sAppearanceArgs, sTitleArgs, bMsgSoundCheck, bMsgTopOfScreen, bMsgOverride, bMsgLoginDisplay, dMsgExpireDate, bMsgDisplayForLoggedOnUsers, bDisplayAtEveryLogon, sMsgDeliveryMode, bMsgAutoClose, iCloseHrs, iCloseMinutes, rectLogWindowSize, AlertTargets, arrayDistributionNodes, sSendingComputer, sSendingUser)
                                i = i + 1

                                xmlDoc = Nothing
                            End If
                            ' This advances for every file, in or out of the window, so the bar
                            ' finishes at the count given to ResetProgressBar.
                            ToolStripProgressBar.Value = ToolStripProgressBar.Value + 1
                        Next fileCounter
                        ThisDir = Nothing
                        Files = Nothing
                        Return ArrayOfMessageLogs
                    End If
                Else
                    ' An inaccessible folder is reported to the user rather than logged, and no
                    ' logs are returned.
                    GeneralError("The Message Log Folder is either not accessible or the user does not have permission to view the folder.  No Message Logs will be loaded." & vbCrLf & vbCrLf & gsMessageLogFilePath, "Please make sure the above folder exists and you have permissions to access the folder (Read).")
                End If
            End If
        Catch ex As Exception
            ' Any exception, including a malformed or incomplete log file, ends the whole load
            ' here, and the function returns Nothing.
            LogError(ex, "LoadMessageLogs", 101267, "An error occured while loading the Message Logs.", False)
        End Try
    End Function

    ''' <summary>
    ''' Copies the current settings and globals into frmOptions, then sets the registration and
    ''' client-license display according to gbIsRegistered, giDaysLeft, giACEclientsRegistered and
    ''' gEntLicense.
    ''' </summary>
    Private Sub UpdateOptionsScreen()
        frmOptions.txtGenDomain.Text = gsCurrentDomain.ToString
        frmOptions.ChkGenDebugFile.Checked = My.Settings.DebugFile
        frmOptions.ChkGenErrorReporting.Checked = My.Settings.ErrorReporting
        frmOptions.chkUnicastPing.Checked = My.Settings.UnicastPingEnable
        frmOptions.txtIPAddress.Text = My.Settings.MulticastIPAddress.ToString
        frmOptions.txtUDPport.Text = My.Settings.MulticastUDPDestinationPort.ToString
        frmOptions.cmbBoxDelivery.Text = My.Settings.MessageDelivery.ToString
        frmOptions.txtUnicastPipes.Text = My.Settings.MaxUnicastPipes.ToString
        frmOptions.txtUnicastPort.Text = My.Settings.UnicastTCPPort.ToString
        frmOptions.txtPredefinedGroupPath.Text = gsPredefinedGroupFilePath.ToString
        frmOptions.txtMessageLogPath.Text = gsMessageLogFilePath.ToString
        frmOptions.chkMessageLogs.Checked = My.Settings.UseMessageLogs
        frmOptions.txtTermixID.Text = gsTermixID.ToString
        ' The logo starts hidden so it appears only in the enterprise-license branch below.
        frmOptions.picboxOptLogo.Visible = False
        If gbIsRegistered = False Then
            ' Colours by days left: 5 or fewer (negative values included) is red, 6 to 15 is
            ' orange, 16 or more is green.
            Select Case giDaysLeft
                Case Is <= 5
                    frmOptions.lblRegStatus.ForeColor = Color.Red
                Case Is <= 15
                    frmOptions.lblRegStatus.ForeColor = Color.Orange
                Case Is >= 16
                    frmOptions.lblRegStatus.ForeColor = Color.Green
            End Select
            frmOptions.lblRegStatus.Text = "Unregistered - " & giDaysLeft.ToString & " Day Demo Remaining"
            frmOptions.lnkPurchase.Visible = True
            frmOptions.butActivate.Visible = True
            frmOptions.picBoxEvraFenLicense.Image = My.Resources.Resources.delete
            frmOptions.butRegisterClients.Enabled = False
            frmOptions.lblACEClientsRegistered.Text = "Unlimited in Demo Version"
            frmOptions.lblACEClientsRegistered.ForeColor = Color.Green
            frmOptions.picBoxACEClientLicense.Image = My.Resources.Resources.check
        Else
            frmOptions.lblRegStatus.Text = "Registered"
            frmOptions.lblRegStatus.ForeColor = Color.Green
            frmOptions.lnkPurchase.Visible = False
            frmOptions.butActivate.Visible = False
            frmOptions.picBoxEvraFenLicense.Image = My.Resources.Resources.check
            frmOptions.butRegisterClients.Enabled = True
            ' A registered install with no client packs shows a zero count in red.
            If giACEclientsRegistered = 0 Then
                frmOptions.picBoxACEClientLicense.Image = My.Resources.Resources.delete
                frmOptions.lblACEClientsRegistered.ForeColor = Color.Red
                frmOptions.lblACEClientsRegistered.Text = "0   (ACE Client License Packs must be Purchased)"
            Else
                frmOptions.picBoxACEClientLicense.Image = My.Resources.Resources.check
                frmOptions.lblACEClientsRegistered.ForeColor = Color.Green
                frmOptions.lblACEClientsRegistered.Text = giACEclientsRegistered.ToString
            End If
            ' An enterprise license overrides the registered labels set above, hides the
            ' client-registration controls and shows the licensed company logo.
            If gEntLicense.IsLicensed = True Then
                frmOptions.lblRegStatus.Text = "Registered - Enterprise License"
                frmOptions.lblACEClientsRegistered.Text = "Unlimited - Enterprise License"
                frmOptions.lnkFurtherInfo.Visible = False

                frmOptions.butRegisterClients.Visible = False
                frmOptions.lnkClients.Visible = False

                ' place logo on form
                frmOptions.picboxOptLogo.Image = gEntLicense.CompanyLogoImage
                frmOptions.picboxOptLogo.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Create Termix ID for This License
    ''' </summary>
    ''' <returns>TermixID</returns>
    ''' <remarks>Uses Computer Name and Hard Drive Serial to create TermixID</remarks>
    Private Function CreateTermixID() As String
        ' Sixteen slots hold one numeric string per character taken from the disk serial and the
        ' computer name. Slots 0-8 and 9-11 are used when the ID is assembled.
        Dim arrchar(15) As String
        Dim counter As Integer
        counter = 0
        Try
            Dim sFinal As String
            Dim sHoldTermix As String

            Dim sComputerName As String
            sComputerName = My.Computer.Name.ToLower.ToString

            Dim sHDserial As String = ""
            Dim moDisk As ManagementObject
            Dim SearcherObj As ManagementObjectSearcher
            Dim Squery As SelectQuery
            Squery = New SelectQuery("Win32_LogicalDisk")
            SearcherObj = New ManagementObjectSearcher(Squery)
            ' Takes the first logical disk reporting a VolumeSerialNumber. A dash is inserted
            ' after the fourth character, so an eight-character serial becomes nine characters in
            ' slots 0-8.
            For Each moDisk In SearcherObj.Get()
                If Not moDisk.Item("VolumeSerialNumber") Is Nothing Then
                    sHDserial = moDisk.Item("VolumeSerialNumber").ToString
                    sHDserial = sHDserial.Insert(4, "-").ToString
                    Exit For
                End If
            Next

            Dim chr As Char
            Dim currentchar As Object
            Dim numchar As Object
            ' Each serial character becomes (code - 39) * 3. For example, "1" (code 49) becomes
            ' 30, and the dash (code 45) becomes 18.
            For Each chr In sHDserial
                currentchar = Asc(chr)
                numchar = ((currentchar - 40) + 1) * 3 'Ascii subtract 39
                arrchar(counter) = numchar.ToString
                counter = counter + 1
            Next

            ' The last three characters of the lower-cased computer name are kept as plain
            ' character codes in slots 9-11. A name shorter than three characters makes Substring
            ' throw and the error path run.
            For Each chr In sComputerName.Substring(sComputerName.Length - 3, 3)
                currentchar = Asc(chr)
                arrchar(counter) = currentchar.ToString
                counter = counter + 1
            Next

            ' The serial values are joined in reverse slot order, then the codes of the last and
            ' third-from-last name characters follow, each after a dash. Decodec rebuilds this
            ' same shape from an activation code.
            sHoldTermix = arrchar(8) & arrchar(7) & arrchar(6) & arrchar(5) & arrchar(4) & arrchar(3) & arrchar(2) & arrchar(1) & arrchar(0) & "-" & arrchar(11) & "-" & arrchar(9)

            sFinal = sHoldTermix.ToString
            Return sFinal.ToString
        Catch ex As Exception
            ' Setting this flag stops WriteDateRegistry from writing trial dates after a failure
            ' here.
            gbDidRegistrationError = True
            LogError(ex, "CreateTermixID", 101277, "An error occured while Creating the TermixID", False)
        End Try
        ' Reached only after an exception; the literal string is returned in place of an ID.
        Return "Error Not Generated!"
    End Function

    ''' <summary>
    ''' Checks if an activation key is present.
    ''' </summary>
    ''' <returns> if yes returns the key, else returns null</returns>
    ''' <remarks> called on startup </remarks>
    Private Function IsActivationCodeAvailable() As String
        ' Looks for license.key in the Licenses folder under the startup path and returns the text
        ' of its LicenseKey root element. It returns Nothing when the file is absent, or when it
        ' cannot be read or parsed.
        Try
            If File.Exists(Application.StartupPath & "\Licenses\license.key") Then
                Dim sActivation As String
                Dim xmlDoc As xml.XmlDocument
                xmlDoc = New XmlDocument
                xmlDoc.XmlResolver = Nothing
                xmlDoc.Load(Application.StartupPath & "\Licenses\license.key")
                sActivation = xmlDoc.SelectSingleNode("LicenseKey/text()").Value
                Return sActivation.ToString
            End If
        Catch ex As Exception
            LogError(ex, "IsActivationCodeAvailable", 101270, "An error occured while processing the Activation Code", False)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Takes a Valid Activation Code and De-Codec's it.
    ''' </summary>
    ''' <param name="sActivationCode">This Activation Code.</param>
    ''' <returns>true if this code is valid</returns>
    ''' <remarks>This is used by ACE_message to identify valid codes that 'unlock' ACE_messages</remarks>
    Public Function Decodec(ByVal sActivationCode As String) As Boolean
        ' Splits the code on dashes. Parts 1-3 and 5-12 are used, and parts 0 and 4 are ignored,
        ' so a code with fewer than 13 parts throws and ends in False.
        Try
            Dim sParts(15) As String
            Dim sFinal(15) As String
            Dim sPartsAll(15) As String
            Dim counter As Integer
            counter = 0

            Dim iHoldIt As Integer
            Dim iHoldit2 As Integer
            Dim counter2 As Integer
            Dim iHoldit3 As Integer
            Dim iHolditHold As Integer
            Dim sHoldit As String

            sParts = Split(sActivationCode, "-")
            sFinal(0) = sParts(1)
            sFinal(1) = sParts(2)
            sFinal(2) = sParts(3)
            sFinal(3) = sParts(5)
            sFinal(4) = sParts(6)
            sFinal(5) = sParts(7)
            sFinal(6) = sParts(8)
            sFinal(7) = sParts(9)
            sFinal(8) = sParts(10)
            sFinal(9) = sParts(11)
            sFinal(10) = sParts(12)

            ' The first nine used parts are mapped with ((x + 32) / 6) + 6. The division yields a
            ' Double that is rounded when stored as Integer, so a part of 100 becomes 22 + 6 = 28.
            While counter <> 9
                iHoldIt = Int(sFinal(counter))
                iHoldit2 = ((iHoldIt + 32) / 6) + 6
                sPartsAll(counter) = iHoldit2.ToString
                counter = counter + 1
            End While

            ' The last two used parts are mapped with (x - 6) / 3, so a part of 339 becomes 111.
            counter = 0
            counter2 = 9
            While counter <> 2
                iHolditHold = Int(sFinal(counter2))
                iHoldit3 = ((iHolditHold - 6) / 3)
                sPartsAll(counter2) = iHoldit3.ToString
                counter2 = counter2 + 1
                counter = counter + 1
            End While

            ' Assembles the values in the same order CreateTermixID uses and accepts the code only
            ' if the result equals gsTermixID exactly.
            sHoldit = sPartsAll(8) & sPartsAll(7) & sPartsAll(6) & sPartsAll(5) & sPartsAll(4) & sPartsAll(3) & sPartsAll(2) & sPartsAll(1) & sPartsAll(0) & "-" & sPartsAll(9) & "-" & sPartsAll(10)

            If sHoldit.ToString = gsTermixID.ToString Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception

        End Try
        Return False
    End Function

    ''' <summary>
    ''' Fills the options form first so it opens with current values, then opens it on its fifth
    ''' tab.
    ''' </summary>
    Private Sub butTrafficLight_Click(sender As System.Object, e As System.EventArgs) Handles butTrafficLight.Click
        UpdateOptionsScreen()
        frmOptions.tabOptions.SelectedTab = frmOptions.tabOptions.TabPages.Item(4)
        frmOptions.Show()
    End Sub

    ''' <summary>
    ''' Writes RegistryDate to Registry for Demo
    ''' </summary>
    ''' <param name="sOption">FRD/LRD for First/Last Run Date</param>
    ''' <param name="theDate">The Date to Save</param>
    ''' <remarks>Called after registration period is over, or can occur when running a trial.</remarks>
    Private Sub WriteDateRegistry(ByVal sOption As String, ByVal theDate As DateTime)
        ' FRD maps to value name opt1 and LRD to opt2; any other option leaves the name empty.
        Dim rKey As String = ""
        Select Case sOption.ToString
            Case "FRD"
                rKey = "opt1"
            Case "LRD"
                rKey = "opt2"
        End Select
        ' Once any registration step has failed, no trial date is written.
        If gbDidRegistrationError = True Then
            Exit Sub
        End If

        Try
            Dim keyCurrentUser As RegistryKey
            Dim OptionsKey As Microsoft.Win32.RegistryKey

            keyCurrentUser = Registry.CurrentUser
            ' The key is opened for writing but not created. If it does not exist, OpenSubKey
            ' returns Nothing and the exception path sets the error flag; LoadDateRegistry creates
            ' the key, so it needs to run first.
            OptionsKey = keyCurrentUser.OpenSubKey("Software\Talnono Design Studios\ClientOptions", True)

            Dim Stm As New MemoryStream()
            Dim Ser As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            ' The DateTime is stored as BinaryFormatter output in a binary registry value, which
            ' LoadDateRegistry deserializes.
            Ser.Serialize(Stm, theDate)
            OptionsKey.SetValue(rKey.ToString, Stm.ToArray, RegistryValueKind.Binary)
            Stm.Close()

        Catch ex As Exception
            gbDidRegistrationError = True
            LogError(ex, "WriteDateRegistry", 101276, "An error occured while Writing the Date to the Registry", False)
        End Try
    End Sub

    ''' <summary>
    ''' Loads Date stored from Registry.
    ''' </summary>
    ''' <param name="sOption">FRD/LRD for First/Last Run Date</param>
    ''' <returns>the Date</returns>
    ''' <remarks>Called after registration period is over, or can occur when running a trial.</remarks>
    Private Function LoadDateRegistry(ByVal sOption As String) As DateTime
        ' Uses the same FRD/LRD to opt1/opt2 mapping as WriteDateRegistry, so both methods address
        ' the same value.
        Dim rKey As String = ""
        Select Case sOption.ToString
            Case "FRD"
                rKey = "opt1"
            Case "LRD"
                rKey = "opt2"
        End Select

        Try
            ' Creating (or opening) the key up front means a first run finds an empty key instead
            ' of failing, and WriteDateRegistry can later open it.
            My.Computer.Registry.CurrentUser.CreateSubKey("Software\Talnono Design Studios\ClientOptions")

            Dim theDateBytes() As Byte
            theDateBytes = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Talnono Design Studios\ClientOptions\", rKey.ToString, Nothing)
            ' A missing value returns DateTime.MinValue, which callers can take as "no date stored
            ' yet".
            If Not theDateBytes Is Nothing Then
                Dim Stm As MemoryStream
                Dim Ser As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                Dim theDate As DateTime
                Stm = New MemoryStream(theDateBytes)
                Ser = New Runtime.Serialization.Formatters.Binary.BinaryFormatter
                ' The binder limits deserialization to DateTime, so stored bytes describing any
                ' other type throw and fall into the error path.
                Ser.Binder = New DateOnlyBinder
                theDate = CType(Ser.Deserialize(Stm), DateTime)
                Stm.Close()

                Return theDate
            End If
            Return DateTime.MinValue
        Catch ex As Exception
            ' A read failure also marks a registration error, which blocks later date writes, and
            ' returns MinValue.
            gbDidRegistrationError = True
            LogError(ex, "LoadDateRegistry", 101275, "An error occured while Loading the Date from the Registry", False)
            Return DateTime.MinValue
        End Try
    End Function

    ''' <summary>
    ''' Allows only a DateTime to be read back from the Registry.
    ''' </summary>
    Private NotInheritable Class DateOnlyBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        ''' <summary>
        ''' Resolves only the DateTime type name. Every other type named in the stream raises a
        ''' SerializationException, which stops Deserialize.
        ''' </summary>
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            If typeName = GetType(DateTime).FullName Then
                Return GetType(DateTime)
            End If
            Throw New System.Runtime.Serialization.SerializationException("Unexpected type in stored date: " & typeName)
        End Function
    End Class

    ''' <summary>
    ''' Calculates number of days since Demo Started
    ''' </summary>
    ''' <param name="dFirstRunDate">Day the Demo Started</param>
    ''' <param name="dCurrentRunDate">Todays Date</param>
    ''' <returns>Days Remaining, or -1 if the Day the Demo Started lies after Todays Date</returns>
    Private Function GetDaysRemaining(ByVal dFirstRunDate As DateTime, ByVal dCurrentRunDate As DateTime) As Integer
        ' Counts down a 30-day trial. The same date gives 30, ten days after the first run gives
        ' 20, and beyond 30 days the result goes negative.
        Dim lReturn As Integer = 0
        Dim iTotalDaysUp As Integer = 0
        Try
            ' Compare includes the time of day. A later time on the same day falls in the "< 0"
            ' case, where DateDiff gives 0 whole days and the result is still 30.
            Select Case Date.Compare(dFirstRunDate, dCurrentRunDate)
                Case Is < 0
                    iTotalDaysUp = DateDiff(DateInterval.Day, dFirstRunDate, dCurrentRunDate)
                    lReturn = 30 - iTotalDaysUp
                Case 0
                    lReturn = 30
                ' A first-run date after the current date is reported as -1.
                Case Is > 0
                    lReturn = -1
            End Select
            Return lReturn
        Catch ex As Exception
            gbDidRegistrationError = True
            LogError(ex, "GetDaysRemaining", 101274, "An error occured while processing Day Difference", False)
        End Try
        ' Reached only after an exception, so a failure reports zero days left.
        Return 0
    End Function

#Region "Components"
#End Region

End Class
