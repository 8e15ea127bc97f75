Imports System.ComponentModel
Imports System.Reflection
Imports System.Xml

''' <summary>The Send tab, Multicast and Unicast sends to the ACE Client stand-ins
''' of WS002 and WS003 (WS004 and SRV01 have none), and the command-line /SEND.</summary>
Public Class SendTests
    Implements IDisposable

    Private Const SalesTeam As String = "CN=Sales Team,OU=Sales,DC=example,DC=local"
    ''' <summary>
    ''' xUnit builds a new instance for each test, so these initialisers run per test. Program.Main
    ''' starts the application only on first use, so every test shares the same running frmMain.
    ''' </summary>
    Private ReadOnly m As EvraFen.frmMain = Program.Main
    ''' <summary>
    ''' The caption is read on the UI thread before the test changes it, so Dispose can put it back.
    ''' </summary>
    Private ReadOnly mTitle As String = Program.UI(Function() m.Text)

    ''' <summary>
    ''' Runs after each test. The tests share one frmMain and one settings object, so every field a
    ''' test may change is reset here before the next test runs.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Program.UI(Sub()
                       EvraFen.My.MySettings.Default.MessageDelivery = "Multicast"
                       ' Undoes the single-pipe limit that
                       ' UnicastWithFewerPipesThanComputersStillSendsToEach sets.
                       m.giMaxPipesAllowed = EvraFen.My.MySettings.Default.MaxUnicastPipes
                       m.chkadvShowAtLogin.Checked = False
                       m.cmbBoxAdvStyle.Text = "Centre Screen"
                       m.rtbAlert.Text = ""
                       m.lstViewTargets.Items.Clear()
                       ' The list is copied with ToArray first, because Close removes forms from
                       ' Application.OpenForms while the loop would still be walking it.
                       For Each f As EvraFen.frmDistSummary In Application.OpenForms.OfType(Of EvraFen.frmDistSummary)().ToArray()
                           f.Close()
                       Next
                       m.Text = mTitle
                   End Sub)
    End Sub

    ''' <summary>A message titled title, by the delivery mode, to targets {name, type, detail}, with the Send tab clicked.</summary>
    Private Sub Prepare(ByVal title As String, ByVal mode As String, ByVal body As String, ParamArray targets()() As String)
        ' All control changes happen in one call on the UI thread, because frmMain's controls are
        ' owned by that thread.
        Program.UI(Sub()
                       EvraFen.My.MySettings.Default.MessageDelivery = mode
                       m.cmbBoxAdvStyle.Text = "Centre Screen"
                       ' When body is Nothing, a default body is built from the title, e.g. "Body
                       ' of Port taken". An empty string is kept as it is.
                       m.rtbAlert.Text = If(body, "Body of " & title)
                       m.txtAdvTitle.Text = title
                       m.lstViewTargets.Items.Clear()
                       For Each t As String() In targets
                           ' Each target is {name, type, detail}. The domain is always
                           ' "example.local", and the last argument, False, is passed unchanged.
                           m.PopulateTargetList(t(0), t(1), "example.local", t(2), m.lstViewTargets, False)
                       Next
                       ' Setting SelectedTab does not raise the mouse handler. The click is
                       ' therefore simulated next, as a left click at 0,0, which fills the Send
                       ' tab's summary fields.
                       m.alertTab.SelectedTab = m.alertSendTab
                   End Sub)
        Program.CallMain("alertTab_MouseDown", m.alertTab, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
    End Sub

    ''' <summary>Clicks Send Message and answers Yes to its question, then the dialogs after it as given.</summary>
    Private Sub Send(ParamArray laterAnswers() As DialogResult)
        ' Answers are used in queue order, one for each modal dialog that opens. They must be
        ' queued before the click, because CallMain blocks until the handler returns, and the
        ' timer answers the dialogs while it waits.
        Program.Answer(DialogResult.Yes)
        For Each answer As DialogResult In laterAnswers
            Program.Answer(answer)
        Next
        ' This returns once the click handler ends, but the background send may still be running.
        ' That is why callers wait with SendEnded.
        Program.CallMain("butSendSEND_Click", m, EventArgs.Empty)
    End Sub

    Private Function SendEnded() As Boolean
        ' A send counts as over only when both workers are idle and no frmSend is visible. WaitFor
        ' polls every 200 ms and returns False after 60 s.
        Return Program.WaitFor(Function() Not m.BackgroundWorkerSendMulticast.IsBusy AndAlso Not m.BackgroundWorkerSendUnicast.IsBusy AndAlso
                                   Not Application.OpenForms.OfType(Of EvraFen.frmSend)().Any(Function(f) f.Visible))
    End Function

    ''' <summary>The receiver's received.log line holding text (a GUID or a title), once it is there.</summary>
    Private Shared Function Received(ByVal ws As String, ByVal text As String, Optional ByVal seconds As Integer = 20) As String
        ' Returns Nothing if no matching line appears before the timeout. Tests pass a 3-second
        ' timeout and assert Nothing to show that a message did not arrive.
        Dim line As String = Nothing
        Dim until As Date = Now.AddSeconds(seconds)
        Do
            ' The whole log is reread on each pass and split on line feeds, and the first line
            ' containing the text is taken. A GUID or a unique title keeps older lines from
            ' matching.
            line = Program.Received(ws).Split(CChar(vbLf)).FirstOrDefault(Function(l) l.Contains(text))
            If line IsNot Nothing OrElse Now > until Then Return line
            Threading.Thread.Sleep(200)
        Loop
    End Function

    ''' <summary>
    ''' The result of WaitFor is ignored here. If no summary form ever appears, First throws inside
    ''' the UI call.
    ''' </summary>
    Private Function Summary() As String()
        Program.WaitFor(Function() Application.OpenForms.OfType(Of EvraFen.frmDistSummary)().Any(Function(f) f.Visible))
        Return Program.UI(Function()
                              Dim f As EvraFen.frmDistSummary = Application.OpenForms.OfType(Of EvraFen.frmDistSummary)().First()
                              ' Builds the passed and failed labels, then one entry per row: the
                              ' name plus the status text up to its first period. For example,
                              ' "Connection refused" with anything after a period dropped becomes
                              ' "WS004 Connection refused".
                              Return {f.lblPassed.Text, f.lblFailed.Text}.Concat(f.lstViewDistSummary.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text & " " & i.SubItems(1).Text.Split("."c)(0))).ToArray()
                          End Function)
    End Function

    <Fact>
    Public Sub SendTabShowsMessageFromOptionsMonitorAndTargets()
        ' From is turned on before Prepare so the summary built by the tab click includes it. It
        ' is turned off again before the asserts, because Dispose does not reset ChkAdvFrom.
        Program.UI(Sub()
                       m.ChkAdvFrom.Checked = True
                       m.txtAdvFrom.Text = "IT Department"
                   End Sub)
        ' A single computer target with a body that is given.
        Prepare("Summary", "Multicast", "Server maintenance tonight.", {"WS002", "Computer", "Computer Account"})
        Dim shown As String() = Program.UI(Function() New String() {m.GroupBoxSendMessage.Text, m.rtbMessageSummary.Text, m.txtSendOptions.Text,
                                                                    String.Join(",", m.ListViewSendTargets.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text & "/" & i.SubItems(1).Text)),
                                                                    m.gshapeMiniRectangle.IsEmpty.ToString})
        Program.UI(Sub() m.ChkAdvFrom.Checked = False)
        Assert.Equal("Message Title:   Summary", shown(0))
        Assert.StartsWith("Server maintenance tonight.", shown(1))
        Assert.EndsWith("From:  IT Department", shown(1).TrimEnd())
        Assert.Contains("Style: Centre Screen" & vbCrLf, shown(2))
        Assert.Contains("Delivered via: Multicast" & vbCrLf, shown(2))
        Assert.Equal("WS002/Computer", shown(3))
        Assert.Equal("False", shown(4))
    End Sub

    <Fact>
    Public Sub MulticastSendReachesBothReceiversWithMatchingMD5AndIsLogged()
        Prepare("Multicast send", "Multicast", Nothing, {"Sales Team", "Group", SalesTeam})
        Send()
        Assert.True(SendEnded())
        ' gsDistGuid is set by the send and names both the received.log line and the XML log file.
        Dim guid As String = m.gsDistGuid
        Assert.Equal("multicast " & guid & " Multicast send 1 MD5 OK", Received("ws002", guid))
        Assert.Equal("multicast " & guid & " Multicast send 1 MD5 OK", Received("ws003", guid))
        ' The log path is built by direct concatenation, so gsMessageLogFilePath must already end
        ' in a separator.
        Assert.True(File.Exists(m.gsMessageLogFilePath & guid & ".xml"))
    End Sub

    <Fact>
    Public Sub MulticastCancelStopsBetweenSegments()
        ' 800 numbered lines make the package bigger than three 10240-byte segments, which the
        ' assert on Package.xml checks. That leaves segments still to go when Cancel is pressed.
        Prepare("Cancelled send", "Multicast", String.Join(vbLf, Enumerable.Range(1, 800).Select(Function(i) i & ". Server maintenance tonight at 22:00.")), {"Sales Team", "Group", SalesTeam})
        Program.Answer(DialogResult.Yes)
        Program.UI(Sub()
                       ' The click handler is invoked directly inside a single UI call rather than
                       ' through CallMain. This lets Cancel be pressed on the open frmSend in the
                       ' same call, before the UI thread handles anything else.
                       GetType(EvraFen.frmMain).GetMethod("butSendSEND_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(m, {m, EventArgs.Empty})
                       Application.OpenForms.OfType(Of EvraFen.frmSend)().First().butCancel.PerformClick()
                   End Sub)
        Assert.True(SendEnded())
        Assert.True(New FileInfo(Path.Combine(Application.UserAppDataPath, "Package.xml")).Length > 3 * 10240)
        ' A short wait is used because the test expects no line at all.
        Assert.Null(Received("ws002", m.gsDistGuid, 3))
    End Sub

    ''' <summary>A multicast send whose source port is taken is told as an error, and the send ends as a cancelled one does.</summary>
    <Fact>
    Public Sub MulticastSendWithItsSourcePortTakenIsToldAndEnds()
        Prepare("Port taken", "Multicast", Nothing, {"Sales Team", "Group", SalesTeam})
        Dim before As Integer = Program.Messages.Count
        ' Binding the source port exclusively first makes the sender's own bind fail. The No
        ' answer is queued for the dialog that follows the confirmation.
        Using taken As New Net.Sockets.UdpClient() With {.ExclusiveAddressUse = True}
            ' giUDPSourcePort is read off the UI thread and used as it stands.
            taken.Client.Bind(New Net.IPEndPoint(Net.IPAddress.Any, m.giUDPSourcePort))
            Send(DialogResult.No)
            Assert.True(SendEnded())
        End Using
        Assert.Contains("An error occured while Sending the Message", Said(before))
        ' Exactly two dialogs are expected: the Yes confirmation and the error.
        Assert.Equal(before + 2, Program.Messages.Count)
        Assert.Null(Received("ws002", m.gsDistGuid, 3))
    End Sub

    <Fact>
    Public Sub UnicastSendDeliversToEachComputerAndSummarisesPassedAndFailed()
        Prepare("Unicast send", "Unicast", Nothing, {"Sales Team", "Group", SalesTeam}, {"WS004", "Computer", "Computer Account"})
        Send()
        Assert.Equal({"Passed: 2", "Failed: 1", "WS002 Message Sent Successfully", "WS003 Message Sent Successfully", "WS004 Connection refused"}, Summary())
        Dim guid As String = m.gsDistGuid
        Assert.Equal("127.0.10.2 " & guid & " Unicast send 1 MD5 OK", Received("ws002", guid))
        Assert.Equal("127.0.10.3 " & guid & " Unicast send 1 MD5 OK", Received("ws003", guid))
        Dim log As New XmlDocument()
        log.Load(m.gsMessageLogFilePath & guid & ".xml")
        ' The XML log holds one DistNode per computer, with Name and Result children, in send
        ' order.
        Assert.Equal({"WS002 Passed", "WS003 Passed", "WS004 Failed"}, log.SelectNodes("/AlertPackage/DistributionData/DistNode").Cast(Of XmlElement)().Select(Function(n) n("Name").InnerText & " " & n("Result").InnerText))
    End Sub

    <Theory>
    <InlineData("Multicast", "multicast")>
    <InlineData("Unicast", "127.0.10.2")>
    Public Sub CommandLineSendSendsTheFileAndExitsWhileAMissingFileIsIgnored(ByVal mode As String, ByVal where As String)
        ' A new title per run lets Received find this run's line, since received.log keeps lines
        ' from earlier runs and theory rows.
        Dim title As String = "Command line " & Guid.NewGuid().ToString("N")
        Dim dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "evrafen-command-line-" & Guid.NewGuid().ToString("N"))).FullName
        Prepare(title, mode, Nothing, {"Sales Team", "Group", SalesTeam})
        ' Saves the message prepared above as the file that the separate process is told to send.
        Program.UI(Sub() m.WriteMessageFile(Path.Combine(dir, "message.alt")))
        Dim sent As Process = StartEvraFen(dir, "message.alt /SEND")
        ' Both streams are read asynchronously straight away, so a full output pipe cannot stall
        ' the child before it exits.
        Dim output As Threading.Tasks.Task(Of String)() = {sent.StandardOutput.ReadToEndAsync(), sent.StandardError.ReadToEndAsync()}
        ' A second process is given a file that does not exist. It is expected to keep running
        ' rather than exit, which is checked after the first process ends.
        Dim missing As Process = StartEvraFen(dir, "missing.alt /SEND")
        Try
            Assert.True(sent.WaitForExit(150000), "EvraFen /SEND did not exit")
            Assert.Equal(0, sent.ExitCode)
            Assert.DoesNotContain("Exception", output(0).Result & output(1).Result)
            Assert.StartsWith(where & " ", Received("ws002", title))
            Assert.EndsWith(" " & title & " 1 MD5 OK", Received("ws002", title))
            Assert.EndsWith(" " & title & " 1 MD5 OK", Received("ws003", title))
            Assert.False(missing.HasExited, "EvraFen with a missing file ended")
        Finally
            ' Kills any process still running, so no copy outlives the test even when an assert
            ' fails.
            If Not missing.HasExited Then missing.Kill()
            If Not sent.HasExited Then sent.Kill()
        End Try
    End Sub

    ''' <summary>Starts EvraFen.exe as a separate program in dir, on a new machine (a HOME of its own).</summary>
    Private Shared Function StartEvraFen(ByVal dir As String, ByVal args As String) As Process
        ' The assembly is run under mono. Its path is quoted so spaces survive, and the arguments
        ' are appended after it.
        Dim info As New ProcessStartInfo("mono", """" & GetType(EvraFen.frmMain).Assembly.Location & """ " & args)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        info.RedirectStandardError = True
        info.WorkingDirectory = dir
        ' Each process gets a fresh HOME folder, so it starts without any settings or application
        ' data from earlier runs.
        info.EnvironmentVariables("HOME") = Directory.CreateDirectory(Path.Combine(dir, "home-" & Guid.NewGuid().ToString("N"))).FullName
        Return Process.Start(info)
    End Function

    <Theory>
    <InlineData(100, 1)>
    <InlineData(10239, 2)>
    <InlineData(10240, 2)>
    <InlineData(10241, 2)>
    <InlineData(20480, 3)>
    <InlineData(25000, 3)>
    Public Sub PackageIsCutInto10240ByteSegmentsThatJoinBackWithItsMD5(ByVal size As Integer, ByVal count As Integer)
        ' Seeding Random with the size makes each row's bytes the same on every run.
        Dim bytes(size - 1) As Byte
        Call New Random(size).NextBytes(bytes)
        File.WriteAllBytes(Application.UserAppDataPath & "\Package.xml", bytes)
        Dim md5 As String = m.MD5CalcFile(Application.UserAppDataPath & "\Package.xml")
        ' Segments are cut from Package.xml in the user application data folder, which the line
        ' above has just rewritten.
        Dim pkgs As EvraFen.Multicast.MessagePackage() = m.GetDistributionPackages("guid-1", 10240, md5)
        Assert.Equal(count, pkgs.Length)
        ' Joining the segment buffers in order must give back the exact file bytes.
        Assert.Equal(bytes, pkgs.SelectMany(Function(p) p.SegmentBuffer).ToArray())
        For i As Integer = 0 To pkgs.Length - 1
            Dim xml As New XmlDocument()
            xml.LoadXml(pkgs(i).GetXml())
            Dim data As XmlElement = xml.DocumentElement("Data")
            ' Every segment carries the same GUID and whole-file MD5, a 1-based SegmentNumber, and
            ' the total count as LastSegmentNumber.
            Assert.Equal({"guid-1", md5, CStr(i + 1), CStr(count)}, {xml.DocumentElement.GetAttribute("GUID"), xml.DocumentElement.GetAttribute("MD5"), data.GetAttribute("SegmentNumber"), data.GetAttribute("LastSegmentNumber")})
            ' Each segment's expected size is min(10240, size − 10240·i), floored at 0. So 10241
            ' gives 10240 then 1, and 20480 gives 10240, 10240, then 0.
            Assert.Equal(Math.Max(0, Math.Min(10240, size - 10240 * i)), CInt(data.GetAttribute("Size")))
            ' The Data element's text is the segment encoded in Base64.
            Assert.Equal(pkgs(i).SegmentBuffer, Convert.FromBase64String(data.InnerText))
            ' One UDP datagram holds it.
            Assert.True(m.encoding.GetBytes(pkgs(i).GetXml()).Length <= 65507)
        Next
    End Sub

    <Theory>
    <InlineData("", "d41d8cd98f00b204e9800998ecf8427e")>
    <InlineData("abc", "900150983cd24fb0d6963f7d28e17f72")>
    Public Sub MD5IsLowerCaseHexOfTheFile(ByVal text As String, ByVal md5 As String)
        ' GetTempFileName creates an empty file. WriteAllText then writes the text as UTF-8
        ' without a byte order mark, so the row "abc" hashes exactly three bytes.
        Dim f As String = Path.GetTempFileName()
        File.WriteAllText(f, text)
        ' The expected digests are 32 lower-case hex characters.
        Assert.Equal(md5, m.MD5CalcFile(f))
    End Sub

    <Fact>
    Public Sub UnicastListHoldsEachComputerOnceFromComputersGroupsOUsAndDomains()
        ' Targets of every type. The lower-case "ws002" and the group's member are expected to
        ' appear only once.
        Prepare("Unicast list", "Unicast", Nothing, {"ws002", "Computer", "Computer Account"}, {"Sales Team", "Group", SalesTeam},
                {"IT (2 Computers)", "Organizational Unit", "Computers: OU=IT,DC=example,DC=local"},
                {"Sales (1 Users)", "Organizational Unit", "Users: OU=Sales,DC=example,DC=local"},
                {"Alice Jones", "User", "CN=Alice Jones,OU=Sales,DC=example,DC=local"}, {"EXAMPLE", "Domain", ""})
        Dim list As ArrayList = DirectCast(Program.CallMain("GetListOfUnicastTargets"), ArrayList)
        ' The list is sorted before comparing, because only its contents are checked, not the
        ' order.
        Assert.Equal({"SRV01", "WS001", "WS002", "WS003", "WS004"}, list.Cast(Of String)().OrderBy(Function(s) s))
    End Sub

    <Fact>
    Public Sub UnicastWithFewerPipesThanComputersStillSendsToEach()
        ' With one pipe, the three computers must be handled one after another. Dispose restores
        ' the limit afterwards.
        Program.UI(Sub() m.giMaxPipesAllowed = 1)
        Prepare("One pipe", "Unicast", Nothing, {"WS002", "Computer", "Computer Account"}, {"WS004", "Computer", "Computer Account"}, {"WS003", "Computer", "Computer Account"})
        Send()
        ' Summary rows keep the order in which the targets were listed.
        Assert.Equal({"Passed: 2", "Failed: 1", "WS002 Message Sent Successfully", "WS004 Connection refused", "WS003 Message Sent Successfully"}, Summary())
        Assert.NotNull(Received("ws003", m.gsDistGuid))
    End Sub

    <Theory>
    <InlineData("none", "No targets are selected to receive the message")>
    <InlineData("balloon", "limited to 255 characters.  You are currently using 300")>
    <InlineData("users", "The Targets listed did not contain any Computer Accounts")>
    Public Sub SendIsRefused(ByVal kind As String, ByVal message As String)
        ' "none" has no targets. "balloon" has a 300-character body in Balloon style. "users" uses
        ' unicast with only a user target, and its extra Yes answers a question asked before the
        ' refusal.
        Select Case kind
            Case "none" : Prepare("Refused", "Multicast", Nothing)
            Case "balloon"
                Prepare("Refused", "Multicast", New String("x"c, 300), {"WS002", "Computer", "Computer Account"})
                Program.UI(Sub()
                               m.ChkAdvFrom.Checked = False
                               m.cmbBoxAdvStyle.Text = "Balloon"
                           End Sub)
            Case "users"
                Prepare("Refused", "Unicast", Nothing, {"Alice Jones", "User", "CN=Alice Jones,OU=Sales,DC=example,DC=local"})
                Program.Answer(DialogResult.Yes)
        End Select
        Dim before As Integer = Program.Messages.Count
        ' OK closes the refusal message box.
        Program.Answer(DialogResult.OK)
        Program.CallMain("butSendSEND_Click", m, EventArgs.Empty)
        Assert.Contains(message, Program.Messages.Last())
        ' The "users" case shows two dialogs; the others show one.
        Assert.Equal(If(kind = "users", 2, 1), Program.Messages.Count - before)
        Assert.True(SendEnded())
    End Sub

    <Fact>
    Public Sub ExpiredShowAtLoginDateOnlyWarns()
        Prepare("Expired", "Multicast", Nothing, {"Sales Team", "Group", SalesTeam})
        Program.UI(Sub()
                       m.chkadvShowAtLogin.Checked = True
                       ' Yesterday's date makes the show-at-login expiry a date in the past.
                       m.DateTimePicker1.Value = Now.AddDays(-1)
                   End Sub)
        ' Queued before Send's Yes, so the expiry warning gets OK and the confirmation after it
        ' gets Yes.
        Program.Answer(DialogResult.OK)
        Send()
        Assert.Contains("has already Expired", Program.Messages(Program.Messages.Count - 2))
        Assert.Contains("Are you sure you want to Send this Message?", Program.Messages.Last())
        Assert.True(SendEnded())
        ' The send still goes through after the warning.
        Assert.EndsWith(" Expired 1 MD5 OK", Received("ws002", m.gsDistGuid))
    End Sub

    <Fact>
    Public Sub SlowUnicastSendAsksToTurnOnPing()
        Dim settings As EvraFen.My.MySettings = EvraFen.My.MySettings.Default
        Dim question As String = Nothing
        Program.UI(Sub()
                       ' Ping is off and its warning is off. A start time two minutes ago,
                       ' together with a pipe that reports delivery, leads the completion handler
                       ' to ask about turning ping on.
                       settings.UnicastPingEnable = False
                       settings.UnicastPingWarning = False
                       settings.MessageDelivery = "Unicast"
                       m.gsDistGuid = Guid.NewGuid().ToString()
                       m.gTimeUnicastStart = Now.AddMinutes(-2)
                   End Sub)
        Dim pipe As New EvraFen.SendingPipe("WS002", 0, New MemoryStream(), "")
        pipe.ReceivedMessage = True
        Program.Answer(Sub(f)
                           question = DirectCast(f, EvraFen.frmQuestion).lblQuestion.Text
                           f.DialogResult = DialogResult.Yes
                       End Sub)
        ' The completion handler is called directly, with the pipe array as the worker's result,
        ' so no real send runs.
        Program.CallMain("BackgroundWorkerSendUnicast_RunWorkerCompleted", m.BackgroundWorkerSendUnicast, New RunWorkerCompletedEventArgs(New EvraFen.SendingPipe() {pipe}, Nothing, False))
        Dim enabled As Boolean = Program.UI(Function() settings.UnicastPingEnable)
        ' UnicastPingEnable is read and then reset before the asserts, because Dispose does not
        ' restore it.
        Program.UI(Sub() settings.UnicastPingEnable = False)
        Assert.StartsWith("The Message Distribution has taken a long time to complete.", question)
        Assert.True(enabled)
    End Sub
End Class
