Imports System.Reflection
Imports EvraFen

''' <summary>
''' The Message Logs panel and Resend and Recall, each test on logs of its own in a log folder
''' of its own, written by the program's own WritePKGFile as a send's completion writes them.
''' </summary>
Public Class LogTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test, so these initialisers give each test its own log
    ''' folder and take fresh old values for Dispose to put back.
    ''' </summary>
    Private ReadOnly mMain As frmMain = Program.Main
    ''' <summary>
    ''' The path ends in "/" because log paths are built by concatenation, as mFolder &amp; id &amp;
    ''' ".xml".
    ''' </summary>
    Private ReadOnly mFolder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "evrafen-logs-" & Guid.NewGuid().ToString("N"))).FullName & "/"
    Private ReadOnly mOldFolder As String = mMain.gsMessageLogFilePath
    Private ReadOnly mOldDelivery As String = Settings.MessageDelivery
    Private ReadOnly mOldFrom As Boolean = Program.UI(Function() mMain.ChkAdvFrom.Checked)
    Private ReadOnly mOldTitle As String = Program.UI(Function() mMain.txtAdvTitle.Text)
    Private ReadOnly mOldCaption As String = Program.UI(Function() mMain.Text)
    Private ReadOnly mOldChanged As Boolean = mMain.gbHasDocumentChanged

    Private Shared ReadOnly Property Settings() As Global.EvraFen.My.MySettings
        Get
            Return Global.EvraFen.My.MySettings.Default
        End Get
    End Property

    ''' <summary>
    ''' Sets the delivery mode, style and appearance that logs record, and makes WS002 and WS004 the
    ''' targets listed by every log written here.
    ''' </summary>
    Public Sub New()
        Program.UI(Sub()
                       mMain.gsMessageLogFilePath = mFolder
                       Settings.MessageDelivery = "Multicast"
                       mMain.cmbBoxAdvStyle.Text = "Centre Screen"
                       mMain.cmbBoxAdvAppearance.Text = "Instant"
                       mMain.lstViewTargets.Items.Clear()
                       mMain.PopulateTargetList("WS002", "Computer", "example.local", "Computer Account", mMain.lstViewTargets, False)
                       mMain.PopulateTargetList("WS004", "Computer", "example.local", "Computer Account", mMain.lstViewTargets, False)
                   End Sub)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Program.CallMain("butCreateMessage_Click", mMain, EventArgs.Empty)
        Program.UI(Sub()
                       mMain.gsMessageLogFilePath = mOldFolder
                       ' The page size is set to 20, not restored from a saved value, which undoes
                       ' the size of 2 the paging test sets.
                       mMain.giLogShowSize = 20
                       mMain.ChkAdvFrom.Checked = mOldFrom
                       Settings.MessageDelivery = mOldDelivery
                       ' The form's mode is set after the setting, in upper case, as the tests
                       ' call it elsewhere.
                       mMain.ChangeMessageDeliveryMode(mOldDelivery.ToUpper)
                       mMain.txtAdvTitle.Text = mOldTitle
                       mMain.Text = mOldCaption
                       mMain.gbHasDocumentChanged = mOldChanged
                   End Sub)
    End Sub

    ''' <summary>Writes a log the way a send's completion does, dated minutesAgo; returns its ID.</summary>
    Private Function WriteLog(ByVal title As String, ByVal mode As String, Optional ByVal minutesAgo As Integer = 0, Optional ByVal pipes() As SendingPipe = Nothing) As String
        Dim id As String = Program.UI(Function()
                                          mMain.txtAdvTitle.Text = title
                                          mMain.rtbMessageSummary.Text = "Text of " & title
                                          Settings.MessageDelivery = mode
                                          mMain.gsDistGuid = Guid.NewGuid().ToString()
                                          mMain.WritePKGFile(True, pipes)
                                          Settings.MessageDelivery = "Multicast"
                                          Return mMain.gsDistGuid
                                      End Function)
        ' Both file times are moved back so logs sort by the age the test picks; a log written
        ' with 5 sorts before one written with 0.
        File.SetCreationTime(mFolder & id & ".xml", Now.AddMinutes(-minutesAgo))
        File.SetLastWriteTime(mFolder & id & ".xml", Now.AddMinutes(-minutesAgo))
        Return id
    End Function

    ''' <summary>A unicast pipe's result: passed when errorText is empty.</summary>
    Private Shared Function Pipe(ByVal target As String, ByVal errorText As String) As SendingPipe
        ' ReceivedMessage is True exactly when errorText is empty, and the text becomes the pipe's
        ' error.
        Dim p As New SendingPipe(target, 0, Nothing, "")
        p.ReceivedMessage = (errorText = "")
        p.sError = errorText
        Return p
    End Function

    ''' <summary>Clicks Message Logs on the toolbar, then double-clicks the row with this title.</summary>
    Private Sub DisplayLog(ByVal title As String)
        ' Opens Message Logs anew, selects the row with this title and double-clicks it. Single
        ' throws if that title is missing or repeated.
        Program.CallMain("butLogs_Click", mMain, EventArgs.Empty)
        Program.UI(Sub() mMain.lstViewLogs.Items.Cast(Of ListViewItem)().Single(Function(i) i.SubItems(1).Text = title).Selected = True)
        Program.CallMain("lstViewLogs_DoubleClick", mMain, EventArgs.Empty)
    End Sub

    Private Function Column(ByVal list As ListView, ByVal index As Integer) As String()
        Return Program.UI(Function() list.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(index).Text).ToArray())
    End Function

    Private Shared Function Sending() As Boolean
        Return Application.OpenForms.OfType(Of frmSend)().Any(Function(f) f.Visible)
    End Function

    ''' <summary>
    ''' Answers Mono's SaveFileDialog (a modal CommonDialog+DialogForm) as a user does: types the file name
    ''' and clicks Save, after this timer tick, so that the question Save asks can be answered too.
    ''' </summary>
    Private Shared Sub SaveAs(ByVal f As Form, ByVal fileName As String)
        ' The dialog comes from the form's owner field, and its private fields are found by their
        ' exact names.
        Const flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim dialog As Object = f.GetType().GetField("owner", flags).GetValue(f)
        CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dialog), ComboBox).Text = fileName
        Dim save As Button = CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(dialog), Button)
        ' BeginInvoke queues the Save click, so SaveAs returns first and the next queued answer
        ' meets Save's overwrite question.
        f.BeginInvoke(New MethodInvoker(AddressOf save.PerformClick))
    End Sub

    <Fact>
    Public Sub MessageLogsListsTheLogsAndDisplaysTheChosenOne()
        WriteLog("Older", "Multicast", 5)
        Dim id As String = WriteLog("Fire drill", "Multicast")
        DisplayLog("Fire drill")
        ' Logs are listed oldest first.
        Assert.Equal({"Older", "Fire drill"}, Column(mMain.lstViewLogs, 1))
        Program.UI(Sub()
                       ' There are two spaces before "of".
                       Assert.Equal("Displaying (1-2)  of 2 logs", mMain.lblLogsNumber.Text)
                       Assert.Equal(id, mMain.lblLogLoaded.Text)
                       Assert.Equal("Text of Fire drill", mMain.rtbLogs.Text.Trim())
                       Assert.Contains("Style: Centre Screen" & vbCrLf & "Appearance: Instant", mMain.txtLogOptions.Text)
                       Assert.Contains("Delivered via: Multicast", mMain.txtLogOptions.Text)
                       Assert.True(mMain.picBoxLogSummary.Visible AndAlso mMain.gshapeMiniRectangle.Width > 0)
                       ' A multicast log holds no per-target results.
                       Assert.Contains("This Log contains no information for Distribution Status.", mMain.lblDistNodesInfo.Text)
                       Assert.True(mMain.butLogResend.Enabled AndAlso mMain.butLogRecall.Enabled)
                   End Sub)
        Assert.Equal({"WS002", "WS004"}, Column(mMain.lstViewLogNodes, 0))
        ' Display shows the logged message in the preview window.
        Program.CallMain("butLogDisplay_Click", mMain, EventArgs.Empty)
        Program.UI(Sub()
                       Dim preview As frmPreview = Application.OpenForms.OfType(Of frmPreview)().Single(Function(f) f.Visible)
                       Assert.Equal("Text of Fire drill", preview.rtbMessage.Text.Trim())
                       preview.Close()
                   End Sub)
    End Sub

    <Fact>
    Public Sub LogsAreSortedByDateAndPagedByLogShowSize()
        ' Logs are written out of order, with Log n dated 10 - n minutes ago, so Log 1 is the
        ' oldest and Log 5 the newest.
        For Each n As Integer In {3, 1, 5, 2, 4}
            WriteLog("Log " & n, "Multicast", 10 - n)
        Next
        mMain.giLogShowSize = 2
        Program.CallMain("butLogs_Click", mMain, EventArgs.Empty)
        ' Each row gives the handler to click (none for the first page), the range shown, both
        ' titles and the enabled buttons. The first page is the newest two. Back from 4-5 gives
        ' 2-3, then 1-2 rather than 0-1; Fwd stops at 4-5.
        For Each page As String() In {({"", "4-5", "Log 4", "Log 5", "back"}),
                                      ({"butLogsBack_Click", "2-3", "Log 2", "Log 3", "back fwd"}),
                                      ({"butLogsBack_Click", "1-2", "Log 1", "Log 2", "fwd"}),
                                      ({"butLogsFwd_Click", "3-4", "Log 3", "Log 4", "back fwd"}),
                                      ({"butLogsFwd_Click", "4-5", "Log 4", "Log 5", "back"})}
            If page(0) <> "" Then Program.CallMain(page(0), mMain, EventArgs.Empty)
            Assert.Equal("Displaying (" & page(1) & ")  of 5 logs", Program.UI(Function() mMain.lblLogsNumber.Text))
            Assert.Equal({page(2), page(3)}, Column(mMain.lstViewLogs, 1))
            ' Turns the two Enabled flags into "back", "fwd", "back fwd" or "".
            Assert.Equal(page(4), Program.UI(Function() Trim(If(mMain.butLogsBack.Enabled, "back", "") & If(mMain.butLogsFwd.Enabled, " fwd", ""))))
        Next
    End Sub

    <Fact>
    Public Sub ALogWithoutTheNewerFieldsStillLoads()
        Dim id As String = Guid.NewGuid().ToString()
        ' An older log layout: it has no delivery mode, no login display field and no distribution
        ' data.
        File.WriteAllText(mFolder & id & ".xml", "<?xml version=""1.0""?><AlertPackage><MessageHeader><ID>" & id & "</ID><SyntaxVersion>1.0.0.0</SyntaxVersion>" &
                          "<Date>1/2/2008</Date><Time>9:30 AM</Time><SendingUser>John Smith</SendingUser><SendingComputer>WS001</SendingComputer></MessageHeader>" &
                          "<messageRTF>{\rtf1 Old message\par}</messageRTF><Options><Style>Centre Screen</Style><Appearance>Instant</Appearance><Title>Old log</Title>" &
                          "<SoundCheck>False</SoundCheck><OnTopCheck>False</OnTopCheck><OverrideCheck>False</OverrideCheck><AutoCloseCheck>True</AutoCloseCheck>" &
                          "<CloseHours>1</CloseHours><CloseMinutes>30</CloseMinutes><WindowSize><Xpos>115</Xpos><Ypos>95</Ypos><Width>120</Width><Height>90</Height></WindowSize>" &
                          "</Options><TargetList><Target><Name>WS002</Name><Type>Computer</Type><Domain>example.local</Domain><Detail>Computer Account</Detail></Target></TargetList></AlertPackage>")
        DisplayLog("Old log")
        ' The date column joins Date and Time with a space.
        Assert.Equal({"1/2/2008 9:30 AM"}, Column(mMain.lstViewLogs, 0))
        Assert.Equal({"WS002"}, Column(mMain.lstViewLogNodes, 0))
        Program.UI(Sub()
                       Assert.Equal(id, mMain.lblLogLoaded.Text)
                       ' Missing fields read as Unicast delivery and NO for login display;
                       ' CloseHours 1 and CloseMinutes 30 give the auto-close text.
                       Assert.Contains("Delivered via: Unicast" & vbCrLf & "Display Message On Login: NO" & vbCrLf & "Auto Close Message: After 1 hours 30 minutes", mMain.txtLogOptions.Text)
                       Assert.Contains("This Log contains no information for Distribution Status.", mMain.lblDistNodesInfo.Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub DistributionDataIsReadBackIntoRowsWithPassedAndFailedCounts()
        ' One passed and one failed result, so each count below is 1.
        WriteLog("Unicast drill", "Unicast", 0, {Pipe("WS002", ""), Pipe("WS004", "Connection refused, retry later")})
        DisplayLog("Unicast drill")
        Assert.Equal({"WS002", "WS004"}, Column(mMain.lstViewDistDetail, 0))
        Assert.Equal({"Passed", "Failed"}, Column(mMain.lstViewDistDetail, 1))
        Program.UI(Sub()
                       Assert.Equal("Passed: 1", mMain.ToolStripLabelPassed.Text)
                       Assert.Equal("Failed: 1", mMain.ToolStripLabelFailed.Text)
                       Assert.True(mMain.ToolStripButtonExportCSV.Enabled)
                       ' The third tab is chosen and the failed row is selected before the
                       ' double-click reads the selection.
                       mMain.TabLogs.SelectedIndex = 2
                       mMain.lstViewDistDetail.Items(1).Selected = True
                   End Sub)
        ' Double-clicking a row shows it.
        Program.Answer(DialogResult.OK)
        Program.CallMain("lstViewDistDetail_DoubleClick", mMain, EventArgs.Empty)
        ' The message gives name, result, a blank line, then the pipe's error as the detail.
        Assert.Contains("Name: WS004" & vbCrLf & "Result: Failed" & vbCrLf & vbCrLf & "Detail:" & vbCrLf & "Connection refused, retry later", Program.Messages.Last())
    End Sub

    <Fact>
    Public Sub ExportCsvReplacesAnOldFileAndDropsCommasFromTheDetail()
        WriteLog("Unicast drill", "Unicast", 0, {Pipe("WS002", ""), Pipe("WS004", "Connection refused, retry later")})
        DisplayLog("Unicast drill")
        Dim csv As String = mFolder & "detail.csv"
        ' A file already exists here, so the save must replace it; the check shows its old line is
        ' gone.
        File.WriteAllText(csv, "old,line" & vbCrLf)
        ' The first queued answer fills in the save dialog.
        Program.Answer(Sub(f) SaveAs(f, csv))
        Program.Answer(DialogResult.OK)     ' the dialog's question: replace the file that exists?
        Program.Answer(DialogResult.OK)     ' "CSV File Successfully Created"
        Program.CallMain("ToolStripButtonExportCSV_Click", mMain, EventArgs.Empty)
        ' The comma is removed from the error so every line keeps three fields; a passed row gets
        ' a fixed success text.
        Assert.Equal({"WS002,Passed,Message Sent Successfully.  The ACE Client on that computer will now check the message for target match processing and display the message if a target match is found.",
                      "WS004,Failed,Connection refused retry later"}, File.ReadAllLines(csv))
        Assert.Contains("CSV File Successfully Created", Program.Messages.Last())
    End Sub

    <Fact>
    Public Sub ResendSendsTheLoggedMessageAgainAsANewDistribution()
        Dim oldId As String = WriteLog("Resend drill", "Multicast", 1)
        DisplayLog("Resend drill")
        ' Title, targets, From tick and delivery are all changed, so the checks show which of them
        ' Resend takes back from the log.
        Program.UI(Sub()
                       mMain.txtAdvTitle.Text = "Something else"
                       mMain.lstViewTargets.Items.Clear()
                       mMain.ChkAdvFrom.Checked = True
                       Settings.MessageDelivery = "Unicast"
                       mMain.ChangeMessageDeliveryMode("UNICAST")
                   End Sub)
        Program.Answer(DialogResult.Yes)
        Program.CallMain("butLogResend_Click", mMain, EventArgs.Empty)
        Dim newId As String = mMain.gsDistGuid
        Assert.NotEqual(oldId, newId)
        ' Waits until no send window shows, a log exists under the new ID, and ws003 has received
        ' the multicast with the new ID and title and an MD5 OK.
        Assert.True(Program.WaitFor(Function() Not Sending() AndAlso File.Exists(mFolder & newId & ".xml") AndAlso Program.Received("ws003").Contains("multicast " & newId & " Resend drill 1 MD5 OK")))
        ' Targets, title and Multicast delivery come from the log, while the From tick keeps the
        ' value set before Resend.
        Assert.Equal({"WS002", "WS004"}, Column(mMain.lstViewTargets, 0))
        Program.UI(Sub()
                       Assert.Equal("Resend drill", mMain.txtAdvTitle.Text)
                       Assert.Equal("Multicast", Settings.MessageDelivery)
                       Assert.True(mMain.ChkAdvFrom.Checked)
                   End Sub)
    End Sub

    <Fact>
    Public Sub RecallCarriesTheOldGuidAndWritesNoLog()
        Dim oldId As String = WriteLog("Recall drill", "Multicast")
        DisplayLog("Recall drill")
        Program.Answer(DialogResult.Yes)
        Dim recallLabel As Boolean = Program.UI(Function()
                                                    ' Invoked by reflection within one Program.UI call,
                                                    ' so the frmSend that Recall opens can be checked
                                                    ' for its recall label in that same call.
                                                    GetType(frmMain).GetMethod("butLogRecall_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(mMain, {mMain, EventArgs.Empty})
                                                    Return Application.OpenForms.OfType(Of frmSend)().Single().lblRecall.Visible
                                                End Function)
        Dim newId As String = mMain.gsDistGuid
        Assert.True(Program.WaitFor(Function() Not Sending() AndAlso Program.Received("ws002").Contains("multicast " & newId & " Recall drill 1 MD5 OK")))
        Assert.True(recallLabel)
        ' The package ws002 received names the old log's ID as the recalled message.
        Assert.Contains("<MessageIsRecalled>" & oldId & "</MessageIsRecalled>", File.ReadAllText(Path.Combine(Environment.GetEnvironmentVariable("EVRAFEN_RUN_DIR"), "ws002", "multicast", newId & ".xml")))
        ' Only the old log remains: a recall writes no log of its own.
        Assert.Equal({mFolder & oldId & ".xml"}, Directory.GetFiles(mFolder))
        ' The recall flag is cleared once the recall is done.
        Assert.False(mMain.gbRecallMsg)
    End Sub

    <Theory>
    <InlineData("butLogResend_Click", "EvraFen - Resend Message")>
    <InlineData("butLogRecall_Click", "EvraFen - Re-Call Message")>
    Public Sub AnsweringNoChangesNothing(ByVal button As String, ByVal caption As String)
        ' A Unicast log, so a Resend that went ahead would move delivery away from the
        ' constructor's Multicast.
        WriteLog("Not again", "Unicast")
        DisplayLog("Not again")
        Program.UI(Sub() mMain.txtAdvTitle.Text = "Unchanged")
        Program.Answer(DialogResult.No)
        Program.CallMain(button, mMain, EventArgs.Empty)
        ' The last message is the confirmation question, which begins with the button's caption.
        Assert.StartsWith(caption, Program.Messages.Last())
        Program.UI(Sub()
                       Assert.Equal("Unchanged", mMain.txtAdvTitle.Text)
                       Assert.Equal("Multicast", Settings.MessageDelivery)
                       Assert.False(mMain.gbRecallMsg)
                       Assert.False(Sending())
                   End Sub)
        ' The folder still holds only the log written above, since nothing was sent.
        Assert.Single(Directory.GetFiles(mFolder))
    End Sub
End Class
