Imports System.Net.Sockets
Imports System.Threading
Imports System.Net

Imports System.IO
Imports System.Xml


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Send"

    Private Sub butSendSEND_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSendSEND.Click

        'Close the the preview if it is open
        If frmPreview.Visible Then
            frmPreview.Close()
        End If

        'Make sure there is at least one target in the listview
        If Me.ListViewSendTargets.Items.Count = 0 Then
            GeneralError("No targets are selected to receive the message", "Select some targets from the ""Select Target(s)"" area")
            Exit Sub
        ElseIf gbIsRegistered = True And giACEclientsRegistered = 0 Then
            ' A registered copy with zero client licenses loaded refuses to send at all.
            GeneralError("No ACE Client License Packs are Loaded (Receiving Licenses).  You must purchase the correct amount of ACE Client License Packs to cover your ACE Client installations.  Without an ACE Client License your receiving computer will not display the message.", "See the ACE Client Licensing information under the Options screen.")
            Exit Sub
        End If

        'Ask the user if they are sure that they want to send the message
        Dim msg As MsgBoxResult

        'If this is an Auto message via the console
        If gbAutoSendMessage = False Then
            'Verify that the message is not over the limmit for balloon popups
            If Me.cmbBoxAdvStyle.Text = "Balloon" Then
                If giBalloonCharsUsed > giBalloonCharsMax Then
                    GeneralError("You are sending a Balloon Popup message, they are limited to " & giBalloonCharsMax.ToString & " characters.  You are currently using " & giBalloonCharsUsed.ToString, "You will need to shorten your message in order to send it as a balloon popup.  Do not forget that the 'From' section also counts to the character limit under 'Advanced'.")
                    Exit Sub
                End If
            End If

            If chkadvShowAtLogin.Checked = True Then
                ' This is only a warning; the send still goes ahead with the expired date.
                If DateTimePicker1.Value < Now Then
                    GeneralError("The Display At Login Expire Date for this Message has already Expired!  Users Logging On will Not see this Message." & vbNewLine & vbNewLine & "Message Expires:     " & DateTimePicker1.Value.ToString & vbNewLine & "Current Date/Time: " & Now.ToString, "Change the Message Expire Date in the Advanced area to be in the future compared to the Current Date/Time.  It is Advised you Cancel this Message and Change the Expire Date/Time.")
                End If
            End If

            ' DialogResult.Yes and MsgBoxResult.Yes share the same underlying value, so the cast
            ' compares correctly.
            msg = CType(MessageBox.Show("Are you sure you want to Send this Message?", _
                                         "EvraFen - Send Message", MessageBoxButtons.YesNo, _
                                         MessageBoxIcon.Question), MsgBoxResult)
        Else
            ' An auto-send from the console skips the confirmation as well as the balloon length
            ' and expiry checks.
            msg = MsgBoxResult.Yes
        End If

        If msg = MsgBoxResult.Yes Then
            'Open SendBox Form
            frmSend.ProgressBarSend.Value = 0
            frmSend.lblRecall.Visible = False

            frmSend.Show()

            ' A new GUID is made for every send. It becomes the package ID, the ID in each
            ' multicast segment and the log file name, so it must be set before WritePKGFile runs.
            gsDistGuid = Guid.NewGuid.ToString 'Global

            ' Package.xml must be complete before either worker starts, because both read it to
            ' hash and split or stream it.
            Call WritePKGFile(False, Nothing)

            If My.Settings.MessageDelivery = "Multicast" Then
                'Spawn the WorkerBackgroundThread to start the Multicast Send process
                BackgroundWorkerSendMulticast.RunWorkerAsync()
            End If

            If My.Settings.MessageDelivery = "Unicast" Then

                'Clear the Unicast Target List
                If gArrUnicastTargetList IsNot Nothing Then
                    gArrUnicastTargetList.Clear()
                End If

                'Load the list of Computer Accounts, this builds the list 
                'of targets that need to be contacted via TCP to deliver the message
                gArrUnicastTargetList = GetListOfUnicastTargets()

                'If the Target List is Null (there was an error) then reset and error out...
                If gArrUnicastTargetList IsNot Nothing Then
                    'Make sure that the Targets listed contained at least one Computer Account
                    'otherwise this message will be pointless.
                    If gArrUnicastTargetList.Count = 0 Then
                        GeneralError("The Targets listed did not contain any Computer Accounts.  Sending a Message in Unicast Messaging Mode will only target Computer Accounts in the targets listed.", _
                                     "Make sure that the Targets listed contain Computer Accounts.  For example, if you are sending a message to a Domain Group, please make sure this group contains some Computer Accounts.  User Accounts can only be targeted using the Multicast Messaging Mode, see the Network Area in the Options screen for more information.")

                        frmSend.Close()
                        Exit Sub
                    Else
                        'Spawn the worker thread to start the UNICAST sends
                        BackgroundWorkerSendUnicast.RunWorkerAsync()
                    End If
                Else
                    frmSend.Close()
                    Exit Sub
                End If
            End If

        End If



    End Sub
#End Region

#Region "Send - Build Target List"
    'This function is setup to recuse into Computer Sub-Groups.  For example if a Organizational Unit has 
    'a sub-OU in it then it will recurse into that to find the Computer Objects within.  
    '*** NOTE ***
    'If a site is the Target for the message, then it will only have the Computer Accounts within 
    'that Primary Org. Unit get a message.
    Private Function GetListOfUnicastTargets() As ArrayList
        Try
            Dim arrUnicastTargetList As New ArrayList

            For Each itm As ListViewItem In ListViewSendTargets.Items
                Select Case itm.SubItems(1).Text
                    Case "Computer"
                        If arrUnicastTargetList.Contains(itm.Text.ToUpper) = False Then
                            arrUnicastTargetList.Add(itm.Text.ToUpper)
                        End If
                    Case "Group"
                        Dim groupMembers As New ActiveDirectory.ObjectQuery(itm.SubItems(3).Text.ToString, "computer")
                        For Each Computer As String In groupMembers.arrListResults
                            ' Names from directory queries are upper-cased before the duplicate
                            ' check, so the same computer reached through two groups is added
                            ' once.
                            If arrUnicastTargetList.Contains(Computer.ToUpper) = False Then
                                arrUnicastTargetList.Add(Computer.ToUpper)
                            End If
                        Next
                    Case "Domain"
                        ' Domain entries query with scope "ALL" on SubItems(2), while container
                        ' entries use "ONELEVEL" on the text after the prefix.
                        Dim members As New ActiveDirectory.OrganizationalUnitQuery(itm.SubItems(2).Text.ToString, "Computer", "ALL")
                        For Each Computer As String In members.arrListResults
                            If arrUnicastTargetList.Contains(Computer.ToUpper) = False Then
                                arrUnicastTargetList.Add(Computer.ToUpper)
                            End If
                        Next
                    Case "Organizational Unit"
                        ' Only organizational unit entries whose detail starts with "Computers: "
                        ' (11 characters) are expanded. Any other entry adds nothing. A detail
                        ' shorter than 11 characters makes Substring throw, and the Catch then
                        ' returns Nothing.
                        If itm.SubItems(3).Text.Substring(0, 11) = "Computers: " Then 'Displaying A Container
                            Dim domainOU As String = itm.SubItems(3).Text.Substring(11, itm.SubItems(3).Text.Length - 11)
                            Dim members As New ActiveDirectory.OrganizationalUnitQuery(domainOU.ToString, "Computer", "ONELEVEL")
                            For Each Computer As String In members.arrListResults
                                If arrUnicastTargetList.Contains(Computer.ToUpper) = False Then
                                    arrUnicastTargetList.Add(Computer.ToUpper)
                                End If
                            Next
                        End If
                End Select
            Next

            Return arrUnicastTargetList

        Catch ex As Exception
            ' On any failure the error is logged and Nothing is returned, not a partial list.
            LogError(ex, "GetListOfUnicastTargets", 101292, "An error occured building the Unicast Target List", False)
        End Try
        Return Nothing
    End Function

#End Region


#Region "Send - BackGroundWorker Send Processes"

#Region "Send - Multicast"
    'This subroutine fires as a background thread which Multicasts the Message over the designated IP/Port
    'It breaks down the message into sections to allow the Maximum Transmission Unit (MTU) to be met.
    Private Sub BackgroundWorkerSend_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorkerSendMulticast.DoWork

        Try
            ' The hash is taken from the Package.xml written by the click handler before this
            ' worker was started. Rewriting that file during a send would make segments and hash
            ' disagree.
            Dim MD5hash As String = MD5CalcFile(Application.UserAppDataPath & "\Package.xml")

            'Close the Multicast Group, then re-open it again.  This clears the IGMP Cache on the switches and forces a Group rebuild.
            If gUdpClient IsNot Nothing Then
                gUdpClient.Close() 'Close the Multicast Group
            End If


            ' Closing the old client first also frees giUDPSourcePort, which this new client binds
            ' to.
            gUdpClient = New UdpClient(giUDPSourcePort) 'Open the Multicast Group

            'Join the Mulicast Group with the UDP Client
            gUdpClient.JoinMulticastGroup(gMulticastGroupAddress, giMulticastTTL)

            'Create the remote multicast endpoint
            gGroupEP = New IPEndPoint(gMulticastGroupAddress, giUDPDestPort)


            'Create a package of messages
            Dim pkgs() As Multicast.MessagePackage = GetDistributionPackages(gsDistGuid, 10240, MD5hash)

            ' Multicast packages are cut at 10240 bytes each, and each one goes out as a single
            ' UDP datagram of its XML text.
            Dim currentSegmentNumber As Integer = 1
            Dim iProgressPercent As Integer = 0
            Dim iBytesSent As Integer

            'Send all of the packages over UDP
            For Each pkg As Multicast.MessagePackage In pkgs

                ' Progress is the segment being sent over the total, as a percentage. For example,
                ' segment 2 of 3 gives 66.67, which CInt turns into 67. The clamp keeps the value
                ' at or below 100.
                iProgressPercent = CInt((currentSegmentNumber / pkgs(0).NumberOfSegments) * 100)
                If iProgressPercent > 100 Then
                    iProgressPercent = 100
                End If

                'Update the progress bar on the frmSend
                BackgroundWorkerSendMulticast.ReportProgress(iProgressPercent)

                Dim sendbuf() As Byte = encoding.GetBytes(pkg.GetXml())

                iBytesSent = gUdpClient.Send(sendbuf, sendbuf.Length, gGroupEP) 'Send message segment

                ' A negative byte count is turned into an exception so the Catch below logs it and
                ' cancels the worker.
                If iBytesSent < 0 Then Throw New Exception("sendBytes was < 0")

                ' Cancellation is only checked after a datagram has gone out, so a cancel takes
                ' effect between segments and the one being sent is never cut short.
                If BackgroundWorkerSendMulticast.CancellationPending = True Then
                    e.Cancel = True
                    Exit Sub
                Else
                    currentSegmentNumber += 1
                End If

                'Sleep the thread briefly to avoid Broadcast Storms on the network.
                Thread.Sleep(30)
            Next

        Catch ex As Exception
            LogError(ex, "DoWork - BackGroundWorkerSend", 101258, "An error occured while Sending the Message", True)
            e.Cancel = True
            Exit Sub
        End Try
    End Sub
#End Region

#Region "Send - Unicast"
    'This sets up the PIPES that will be used to send the message to clients
    Private Function SetupUnicastPipes(ByVal iTotalNumberRequired As Integer, ByVal mStream As MemoryStream, ByVal sMD5 As String) As SendingPipe()
        WriteToDebugLog("Creating Unicast Pipes: " & iTotalNumberRequired.ToString)
        ' One pipe is made per target. Pipes are only ever marked unavailable in this sub, so a
        ' free pipe always exists for each target in turn.
        Dim arrPipes(iTotalNumberRequired - 1) As SendingPipe
        giUnicastPipeCtr = 0

        'Load the Array with ALL of the pipes
        WriteToDebugLog("Filling Pipes with 'empty'")
        For x As Integer = 0 To iTotalNumberRequired - 1
            ' Every pipe starts with the placeholder target "empty" and shares the same stream and
            ' hash.
            arrPipes(x) = New SendingPipe("empty", x, mStream, sMD5)
        Next

        Return arrPipes
    End Function


    Private Function LoadFileToMemoryStream(ByVal sFilePath As String) As MemoryStream
        Dim r As FileStream = New FileStream(sFilePath, FileMode.Open, FileAccess.Read)
        ' The capacity and read length come from the file length through CInt, so the file must be
        ' smaller than 2 GB.
        Dim msStream As MemoryStream = New MemoryStream(CInt(r.Length))
        Dim fileReader As BinaryReader = New BinaryReader(r)
        Dim bytes() As Byte = fileReader.ReadBytes(CInt(r.Length))
        msStream.Write(bytes, 0, CInt(r.Length))
        r.Close()

        Return msStream

    End Function


    'This thread spawns individual threads to UNICAST send the Message to each computer
    Private Sub BackgroundWorkerSendUnicast_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorkerSendUnicast.DoWork
        Try
            WriteToDebugLog("Beginning DoWork")
            gTimeUnicastStart = Now()
            Dim iProgressNumber As Integer

            Dim newThread As System.Threading.Thread
            Dim bAllDone As Boolean

            'Create a memory stream of the package
            WriteToDebugLog("Calculate MD5 Hash and Memory Stream")
            Dim MD5hash As String = MD5CalcFile(Application.UserAppDataPath & "\Package.xml")
            Dim mStream As MemoryStream = LoadFileToMemoryStream(Application.UserAppDataPath & "\Package.xml")

            'Create the pipes
            WriteToDebugLog("Start sendPipes")
            Dim sendPipes() As SendingPipe = SetupUnicastPipes(gArrUnicastTargetList.Count, mStream, MD5hash)
            WriteToDebugLog("Finished sendPipes")

            WriteToDebugLog("UnicastPingEnable = " + My.Settings.UnicastPingEnable.ToString + " : " + "Timeout=" + My.Settings.UnicastPingTimeoutMilliseconds.ToString + "ms")
            Dim iDoneCtr As Integer = 1
            Dim iProgressCtr As Integer = 0

            'Loop thru the target list sending the message to each of them
            For Each oTarget As String In gArrUnicastTargetList

                WriteToDebugLog("***")
                WriteToDebugLog("Processing Target: " & oTarget.ToString)

                'Wait until a pipe is available
                While giUnicastPipeCtr >= giMaxPipesAllowed
                    If BackgroundWorkerSendUnicast.CancellationPending = True Then
                        WriteToDebugLog("Cancelled by User Click")
                        e.Cancel = True
                        Exit Sub
                    End If
                    WriteToDebugLog("Waiting for Spare Thread... In-Use [" + giUnicastPipeCtr.ToString + "]")
                    Thread.Sleep(1000)
                    ' The count is reset and then recounted below, so it always reflects the flags
                    ' as they are now.
                    giUnicastPipeCtr = 0
                    'Check that there is an available pipe and sent it to the target
                    For Each pipeX As SendingPipe In sendPipes
                        If pipeX.UsingAThread = True Then
                            giUnicastPipeCtr = giUnicastPipeCtr + 1
                        End If
                    Next
                End While

                'Once the while loop above is finished a pipe MUST be free so loop thru all of the
                'pipes find one that is free and attach a thread to run the message send.
                For Each pipe As SendingPipe In sendPipes
                    ' The first pipe still marked available is taken, and the loop exits after
                    ' attaching one thread.
                    If pipe.IsAvailable = True Then
                        WriteToDebugLog("Processing: " + oTarget.ToString + " PIPE[" + pipe.PipeNumber.ToString + "] Threads In Use: " + giUnicastPipeCtr.ToString + " Threads Available: " + (giMaxPipesAllowed - giUnicastPipeCtr).ToString)

                        'Update the properties to be sent to the thread
                        pipe.Target = oTarget.ToString
                        pipe.TCPPort = My.Settings.UnicastTCPPort
                        pipe.IsAvailable = False
                        pipe.UsingAThread = True
                        ' The slot is counted at once, so the next target sees it as taken before
                        ' the thread has started.
                        giUnicastPipeCtr = giUnicastPipeCtr + 1
                        ' The result starts as not received; the log reports "Failed" unless the
                        ' pipe sets this to True.
                        pipe.ReceivedMessage = False

                        ' Each target gets its own Thread, which is not joined. Completion is
                        ' detected only by polling IsCompleted.
                        newThread = New Thread(AddressOf pipe.SendDistribution)
                        newThread.Start() 'Send the thread on its way
                        WriteToDebugLog("SendDistribution() Started for: " + pipe.Target.ToString + " port " + pipe.iPort.ToString + " on Pipe " + pipe.PipeNumber.ToString)
                        Exit For
                    End If
                Next
                WriteToDebugLog("Threads Free [" + (giMaxPipesAllowed - giUnicastPipeCtr).ToString + "]")
                iProgressCtr = 0
                'Check the progress
                For Each x As SendingPipe In sendPipes
                    If x.IsCompleted = True Then
                        iProgressCtr = iProgressCtr + 1
                    End If
                Next
                ' Progress is completed pipes over all targets, as a percentage. For example, 3 of
                ' 8 gives 37.5, which CInt rounds to 38. The clamp keeps the value at or below
                ' 100.
                iProgressNumber = CInt(If(((iProgressCtr / gArrUnicastTargetList.Count) * 100) > 100, 100, ((iProgressCtr / gArrUnicastTargetList.Count) * 100)))

                'Update the progress bar on the frmSend
                BackgroundWorkerSendUnicast.ReportProgress(iProgressNumber)

            Next


            'Wait until all of the thraeds are completed
            WriteToDebugLog("Pipe Processing Finished, awaiting Comms to finish.")
            Dim iProgress As Integer
            bAllDone = False
            ' Every two seconds the pipes are polled until all of them report IsCompleted. This
            ' loop has no timeout and does not check for cancellation.
            While bAllDone = False
                WriteToDebugLog("Waiting for all Pipes to Complete Communications...")
                Thread.Sleep(2000)
                bAllDone = True
                iProgress = 0
                For Each pipe As SendingPipe In sendPipes
                    If pipe.IsCompleted = True Then
                        iProgress = iProgress + 1
                    Else
                        bAllDone = False
                        WriteToDebugLog("bAllDone = False : pipe.IsCompleted = " + pipe.IsCompleted.ToString + " : pipe.PipeNumber = " + pipe.PipeNumber.ToString)
                    End If
                Next
                iProgressNumber = CInt(If(((iProgress / gArrUnicastTargetList.Count) * 100) > 100, 100, ((iProgress / gArrUnicastTargetList.Count) * 100)))

                'Update the progress bar on the frmSend
                BackgroundWorkerSendUnicast.ReportProgress(iProgressNumber)

            End While
            WriteToDebugLog("All Nodes Completed, Message Distribution Completed")

            ' The pipes are handed to the completion handler, since they hold the per-target
            ' results that the log writes out.
            e.Result = sendPipes

        Catch ex As Exception
            LogError(ex, "DoWork - BackGroundWorkerSendUnicast", 101291, "An error occured while Sending the Message", True)
            e.Cancel = True
            Exit Sub
        End Try
    End Sub
#End Region

#Region "Send Background Worker - Progres / Completed"
    'This subroutine is responsible for updating the UI on the send box with the send progress
    Private Sub BackgroundWorkerSend_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorkerSendMulticast.ProgressChanged
        ' ProgressChanged runs on the UI thread, so the form's progress bar can be set directly
        ' here. Both workers clamp their values to 100 before reporting.
        frmSend.ProgressBarSend.Value = e.ProgressPercentage
    End Sub

    'This is the part of the worker thread that completes when the Background Thread has completed
    Private Sub BackgroundWorkerSend_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorkerSendMulticast.RunWorkerCompleted
        ' This handler is wired only to the multicast worker. A worker that failed or was
        ' cancelled may have no client, or one that is closed or never joined; closing it leaves
        ' the group as well.
        If gUdpClient IsNot Nothing Then
            If Not e.Cancelled Then gUdpClient.DropMulticastGroup(gMulticastGroupAddress)
            gUdpClient.Close() 'Close the Multicast Group
        End If

        'Write the Package File to the Message Logs folder and Recall folder
        If My.Settings.UseMessageLogs = True Then
            If gbRecallMsg = False Then
                ' Only non-recall messages get a log copy. No pipes are passed, so the log has no
                ' DistributionData section.
                Call WritePKGFile(True, Nothing)
            End If
        End If

        If gbResendMessage = True Then
            ChkAdvFrom.Checked = True 'Check the From box again
            gbResendMessage = False   'One time only, reset back to False
        End If

        'Close the Send Dialog
        frmSend.Close()
        ' The recall state is cleared after the send so the next package is not written with
        ' MessageIsRecalled.
        gbRecallMsg = False
        gsRecallMsgGUID = ""

        'If this message is auto-send via command line console then close the program
        If gbAutoSendMessage = True Then
            ' In console auto-send mode the program exits once the multicast send has finished.
            Application.Exit()
        End If
    End Sub


#End Region

#End Region

#Region "Send - Functions"

    'This subroutine is dedicated to helping developers when seeking to serialize the object
    Public Function DisplayDistributionFileDebug() As String
        Return System.IO.File.ReadAllText(Application.UserAppDataPath & "\Package.xml")
    End Function


    'This splits the package file into message segments ready to be sent

    Public Function GetDistributionPackages(ByVal guid As String, ByVal segmentSize As Integer, ByVal sMD5hash As String) As Multicast.MessagePackage()
        '4. Open Package XML (locked)
        Dim fs As New FileStream(Application.UserAppDataPath & "\Package.xml", FileMode.Open)

        'Setup message segments
        Dim numberOfSegments As Integer = CInt(fs.Length / segmentSize)
        ' The segment count is the rounded quotient plus one, because CInt rounds to the nearest
        ' whole number rather than up. For example, 25000 bytes / 10240 = 2.44, which rounds to 2,
        ' plus 1 gives 3 segments of 10240, 10240 and 4520 bytes. If the count exceeds what the
        ' bytes fill, each extra segment gets a zero-length buffer.
        numberOfSegments += 1

        Dim sComputerName As String = UCase(System.Net.Dns.GetHostName())

        'create and add segments to array
        Dim packages(numberOfSegments - 1) As Multicast.MessagePackage

        Dim bytesPositionPointer As Integer = 0
        Dim bytesToAdvance As Integer
        Dim bytesBuf() As Byte
        Dim bytesread As Integer
        For i As Integer = 0 To numberOfSegments - 1
            ' The remaining bytes are capped at segmentSize, so every segment is full except the
            ' last, which takes whatever is left.
            bytesToAdvance = CInt(fs.Length) - bytesPositionPointer

            'Set the segment size
            If bytesToAdvance > segmentSize Then
                bytesToAdvance = segmentSize
            End If
            'Prep the Byte buffer array
            ReDim bytesBuf(bytesToAdvance - 1)
            bytesread = fs.Read(bytesBuf, 0, bytesToAdvance)
            ' Segment numbers are 1-based, and every segment carries the total count, the GUID,
            ' the file MD5 and this host's upper-cased name. That lets the segments be put back
            ' together in any order and the result checked against the hash.
            packages(i) = New Multicast.MessagePackage(guid, i + 1, numberOfSegments, bytesBuf, sMD5hash, sComputerName)
            bytesPositionPointer += bytesToAdvance
        Next


        fs.Close()
        Return packages


    End Function

    'When recreating a package out of message segments, order is unimportant 
    'due to the segments having ordering/numbering

    'This function takes a file path variable and returns an MD5 Hash String
    Public Function MD5CalcFile(ByVal strPath As String) As String
        ' Returns the file's MD5 as lower-case hex, in the same form that is sent with each
        ' package.
        Dim md5Obj As New System.Security.Cryptography.MD5CryptoServiceProvider()
        Dim bytesToHash() As Byte

        Dim inStream As Stream = New FileStream(strPath, FileMode.Open, FileAccess.Read)
        bytesToHash = md5Obj.ComputeHash(inStream)


        inStream.Close()
        inStream = Nothing
        md5Obj = Nothing
        Return ByteArrayToString(bytesToHash)
    End Function

    Private Function ByteArrayToStringObjectGUID(ByVal bArray() As Byte) As String
        ' BitConverter writes upper-case pairs joined by dashes, for example "0A-1B".
        Return BitConverter.ToString(bArray)
    End Function

    'Original function (used for the MD5 Hash compare)
    Private Function ByteArrayToString(ByVal arrInput() As Byte) As String
        Dim sBuilder As New System.Text.StringBuilder(arrInput.Length)
        Dim j As Integer = arrInput.Length - 1
        For i As Integer = 0 To j
            sBuilder.Append(arrInput(i).ToString("X2"))
        Next
        ' Each byte becomes two hex digits, lower-cased at the end. For example, 0xAB gives "ab",
        ' and a 16-byte MD5 gives 32 characters.
        Return sBuilder.ToString.ToLower
    End Function


    Public Sub WritePKGFile(ByVal bIsLog As Boolean, ByVal pipes() As SendingPipe)
        '0. Create some variables we will need (maybe more to follow)
        Dim sPath As String = ""
        ' The log copy is named after the distribution GUID. The working copy is always
        ' Package.xml, and each send overwrites it.
        If bIsLog = True Then
            Directory.CreateDirectory(gsMessageLogFilePath)
            sPath = gsMessageLogFilePath & gsDistGuid.ToString & ".xml"
        Else
            sPath = Application.UserAppDataPath & "\Package.xml"
        End If

        '1. Open a new XMLTextWrite
        Dim oXmlTextWrite As New XmlTextWriter(sPath.ToString, Nothing)
        ' The writer was created with no encoding, so the file is written as UTF-8 and the XML
        ' declaration omits the encoding attribute.
        oXmlTextWrite.WriteStartDocument() 'Start the XML File Creation (Writing)

        '2. Start the XML Setup / Write and Populate Message Header
        oXmlTextWrite.WriteStartElement("AlertPackage") 'Start the Main Document

        oXmlTextWrite.WriteStartElement("MessageHeader")

        oXmlTextWrite.WriteStartElement("ID")
        oXmlTextWrite.WriteString(gsDistGuid.ToString)
        oXmlTextWrite.WriteEndElement()

        oXmlTextWrite.WriteStartElement("SyntaxVersion")
        oXmlTextWrite.WriteString(gsMessageSyntax.ToString)
        oXmlTextWrite.WriteEndElement()

        oXmlTextWrite.WriteStartElement("Date")
        ' Date and time are written in the short formats of the current culture, so their text
        ' depends on the sending machine's locale.
        oXmlTextWrite.WriteString(Now.ToShortDateString)
        oXmlTextWrite.WriteEndElement()

        oXmlTextWrite.WriteStartElement("Time")
        oXmlTextWrite.WriteString(Now.ToShortTimeString)
        oXmlTextWrite.WriteEndElement()

        'Put Sending User's Full name (if available), if not available then put alternative user name first
        If gsCurrentUserFullName = "" Then
            oXmlTextWrite.WriteStartElement("SendingUser")
            oXmlTextWrite.WriteString(My.User.Name.ToString)
            oXmlTextWrite.WriteEndElement()
        Else
            oXmlTextWrite.WriteStartElement("SendingUser")
            oXmlTextWrite.WriteString(gsCurrentUserFullName.ToString)
            oXmlTextWrite.WriteEndElement()
        End If

        oXmlTextWrite.WriteStartElement("SendingUserObjectGUID")
        oXmlTextWrite.WriteString(gsUserObjectGUID.ToString)
        oXmlTextWrite.WriteEndElement()

        oXmlTextWrite.WriteStartElement("SendingComputer")
        oXmlTextWrite.WriteString(My.Computer.Name.ToString)
        oXmlTextWrite.WriteEndElement()

        oXmlTextWrite.WriteStartElement("SendingComputerObjectGUID")
        oXmlTextWrite.WriteString(gsComputerObjectGUID.ToString)
        oXmlTextWrite.WriteEndElement()

        oXmlTextWrite.WriteStartElement("IsRegistered")
        oXmlTextWrite.WriteString(gbIsRegistered.ToString)
        oXmlTextWrite.WriteEndElement()

        oXmlTextWrite.WriteEndElement()

        '3. Get Message in RTF format

        oXmlTextWrite.WriteStartElement("messageRTF") 'Start the messageRTF section
        oXmlTextWrite.WriteString(rtbMessageSummary.Rtf)
        oXmlTextWrite.WriteEndElement()

        '4. Compile Options and produce them in XML format
        oXmlTextWrite.WriteStartElement("Options")

        oXmlTextWrite.WriteStartElement("Style")
        oXmlTextWrite.WriteString(cmbBoxAdvStyle.Text)
        oXmlTextWrite.WriteEndElement()

        oXmlTextWrite.WriteStartElement("Appearance")
        oXmlTextWrite.WriteString(cmbBoxAdvAppearance.Text)
        oXmlTextWrite.WriteEndElement()

        oXmlTextWrite.WriteStartElement("Title")
        If txtAdvTitle.Text = "" Then
            ' A blank title is written as the marker "!empty!" rather than as an empty element.
            oXmlTextWrite.WriteString("!empty!")
        Else
            oXmlTextWrite.WriteString(txtAdvTitle.Text)
        End If
        oXmlTextWrite.WriteEndElement()


        oXmlTextWrite.WriteStartElement("SoundCheck")
        ' The Boolean is converted implicitly to "True" or "False" when passed as a string.
        oXmlTextWrite.WriteString(ChkAdvSound.Checked)
        oXmlTextWrite.WriteEndElement()

        oXmlTextWrite.WriteStartElement("OnTopCheck")
        oXmlTextWrite.WriteString(ChkAdvOnTop.Checked)
        oXmlTextWrite.WriteEndElement()

        oXmlTextWrite.WriteStartElement("OverrideCheck")
        oXmlTextWrite.WriteString(ChkAdvOverride.Checked)
        oXmlTextWrite.WriteEndElement()

        'Write out all show at logon information
        If chkadvShowAtLogin.Checked = True Then
            oXmlTextWrite.WriteStartElement("DisplayAtLogin")
            oXmlTextWrite.WriteString(chkadvShowAtLogin.Checked)
            oXmlTextWrite.WriteEndElement()

            oXmlTextWrite.WriteStartElement("ExpireDate")
            ' The expire date is written as DateTime.ToBinary's Long, which keeps the DateTime
            ' Kind; a reader needs DateTime.FromBinary to get it back.
            oXmlTextWrite.WriteString(DateTimePicker1.Value.ToBinary)
            oXmlTextWrite.WriteEndElement()

            oXmlTextWrite.WriteStartElement("DisplayForLoggedOnUsers")
            oXmlTextWrite.WriteString(chkadvCurrentLoginTargets.Checked)
            oXmlTextWrite.WriteEndElement()

            oXmlTextWrite.WriteStartElement("DisplayAtEveryLoginUntilExpire")
            oXmlTextWrite.WriteString(chkadvDisplayEveryLogin.Checked)
            oXmlTextWrite.WriteEndElement()

        End If

        ' Both branches write the same four elements, so the package shape never changes. When the
        ' message is not shown at login, the two display flags are forced to "False".
        If chkadvShowAtLogin.Checked = False Then
            oXmlTextWrite.WriteStartElement("DisplayAtLogin")
            oXmlTextWrite.WriteString(chkadvShowAtLogin.Checked)
            oXmlTextWrite.WriteEndElement()

            oXmlTextWrite.WriteStartElement("ExpireDate")
            oXmlTextWrite.WriteString(DateTimePicker1.Value.ToBinary)
            oXmlTextWrite.WriteEndElement()

            oXmlTextWrite.WriteStartElement("DisplayForLoggedOnUsers")
            oXmlTextWrite.WriteString("False")
            oXmlTextWrite.WriteEndElement()

            oXmlTextWrite.WriteStartElement("DisplayAtEveryLoginUntilExpire")
            oXmlTextWrite.WriteString("False")
            oXmlTextWrite.WriteEndElement()

        End If

        If gbRecallMsg = True Then
            oXmlTextWrite.WriteStartElement("MessageIsRecalled")
            oXmlTextWrite.WriteString(gsRecallMsgGUID.ToString)
            oXmlTextWrite.WriteEndElement()
        End If


        oXmlTextWrite.WriteStartElement("AutoCloseCheck")
        oXmlTextWrite.WriteString(ChkAdvAutoClose.Checked)
        oXmlTextWrite.WriteEndElement()

        oXmlTextWrite.WriteStartElement("CloseHours")
        oXmlTextWrite.WriteString(nUDAdvHours.Text)
        oXmlTextWrite.WriteEndElement()

        oXmlTextWrite.WriteStartElement("CloseMinutes")
        oXmlTextWrite.WriteString(nUDAdvMinutes.Text)
        oXmlTextWrite.WriteEndElement()

        'Update delivery mode
        oXmlTextWrite.WriteStartElement("MessageDeliveryMode")
        oXmlTextWrite.WriteString(My.Settings.MessageDelivery.ToString)
        oXmlTextWrite.WriteEndElement()

        'Update message Xpos/Ypos/Width/Heigth info
        oXmlTextWrite.WriteStartElement("WindowSize")
        If bIsLog = True Then
            oXmlTextWrite.WriteStartElement("Xpos")
            oXmlTextWrite.WriteString(gshapeRectangle.X.ToString)
            oXmlTextWrite.WriteEndElement()
            oXmlTextWrite.WriteStartElement("Ypos")
            oXmlTextWrite.WriteString(gshapeRectangle.Y.ToString)
            oXmlTextWrite.WriteEndElement()
            oXmlTextWrite.WriteStartElement("Width")
            oXmlTextWrite.WriteString(gshapeRectangle.Width.ToString)
            oXmlTextWrite.WriteEndElement()
            oXmlTextWrite.WriteStartElement("Height")
            oXmlTextWrite.WriteString(gshapeRectangle.Height.ToString)
            oXmlTextWrite.WriteEndElement()
        Else
            oXmlTextWrite.WriteStartElement("Xpos")
            ' The sent package shifts the window by -13 on X and -15 on Y, while the log keeps the
            ' raw rectangle. For example, X = 100 is sent as 87.
            oXmlTextWrite.WriteString((gshapeRectangle.X - 13).ToString)
            oXmlTextWrite.WriteEndElement()
            oXmlTextWrite.WriteStartElement("Ypos")
            oXmlTextWrite.WriteString((gshapeRectangle.Y - 15).ToString)
            oXmlTextWrite.WriteEndElement()
            oXmlTextWrite.WriteStartElement("Width")
            oXmlTextWrite.WriteString(gshapeRectangle.Width.ToString)
            oXmlTextWrite.WriteEndElement()
            oXmlTextWrite.WriteStartElement("Height")
            oXmlTextWrite.WriteString(gshapeRectangle.Height.ToString)
            oXmlTextWrite.WriteEndElement()

        End If

        oXmlTextWrite.WriteEndElement()

        oXmlTextWrite.WriteEndElement()

        '5. Compile the listview selection targets into XML as well (Add in a "DistributionData" section)
        oXmlTextWrite.WriteStartElement("TargetList")

        ' The target list written here comes from lstViewTargets, while the unicast recipients
        ' were built from ListViewSendTargets.
        For i As Integer = 0 To lstViewTargets.Items.Count - 1
            oXmlTextWrite.WriteStartElement("Target")
            oXmlTextWrite.WriteStartElement("Name")
            oXmlTextWrite.WriteString(lstViewTargets.Items(i).SubItems(0).Text)
            oXmlTextWrite.WriteEndElement()
            oXmlTextWrite.WriteStartElement("Type")
            oXmlTextWrite.WriteString(lstViewTargets.Items(i).SubItems(1).Text)
            oXmlTextWrite.WriteEndElement()
            oXmlTextWrite.WriteStartElement("Domain")
            oXmlTextWrite.WriteString(lstViewTargets.Items(i).SubItems(2).Text)
            oXmlTextWrite.WriteEndElement()
            oXmlTextWrite.WriteStartElement("Detail")
            oXmlTextWrite.WriteString(lstViewTargets.Items(i).SubItems(3).Text)
            oXmlTextWrite.WriteEndElement()
            oXmlTextWrite.WriteEndElement()

        Next

        oXmlTextWrite.WriteEndElement()

        'Dive into writing the send results here
        If bIsLog = True And My.Settings.MessageDelivery.ToString = "Unicast" And pipes IsNot Nothing Then
            ' Per-target results are written only for a log copy of a unicast send that has pipes
            ' supplied.
            oXmlTextWrite.WriteStartElement("DistributionData")
            For Each pipe As SendingPipe In pipes
                oXmlTextWrite.WriteStartElement("DistNode")
                oXmlTextWrite.WriteStartElement("Name")
                oXmlTextWrite.WriteString(pipe.sTarget.ToString)
                oXmlTextWrite.WriteEndElement()
                Dim sResult As String = ""
                ' ReceivedMessage was set False when the pipe was dispatched, so the result stays
                ' "Failed" unless the pipe reports delivery.
                If pipe.ReceivedMessage = True Then
                    sResult = "Passed"
                Else
                    sResult = "Failed"
                End If
                oXmlTextWrite.WriteStartElement("Result")
                oXmlTextWrite.WriteString(sResult.ToString)
                oXmlTextWrite.WriteEndElement()
                Dim sDetail As String = ""
                If sResult = "Passed" Then
                    sDetail = "Message Sent Successfully.  The ACE Client on that computer will now check the message for target match processing, and display the message if a target match is found."
                Else
                    sDetail = pipe.sError.ToString
                End If
                oXmlTextWrite.WriteStartElement("Detail")
                oXmlTextWrite.WriteString(sDetail.ToString)
                oXmlTextWrite.WriteEndElement()
                oXmlTextWrite.WriteEndElement()

            Next
            oXmlTextWrite.WriteEndElement()
        End If

        ' WriteEndDocument closes any elements still open before the writer is closed.
        oXmlTextWrite.WriteEndDocument()


        oXmlTextWrite.Close() 'End the XML writing
    End Sub


#End Region

End Class
