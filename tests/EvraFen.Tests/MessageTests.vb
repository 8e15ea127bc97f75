Imports System.Drawing
Imports System.Reflection

''' <summary>Opening from the command line, the editor, the Advanced tab and the Custom window, message files, preview.</summary>
Public Class MessageTests
    Implements IDisposable

    ''' <summary>Each test leaves an untitled, unchanged, empty message, as the program starts.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Program.UI(Sub()
                       Main.rtbAlert.Clear()
                       Main.Text = "EvraFen - Untitled"
                       Main.gsCurrentFileName = "~Untitled~"
                       Main.gbHasDocumentChanged = False
                   End Sub)
    End Sub

    Private Shared ReadOnly Property Main() As EvraFen.frmMain
        Get
            Return Program.Main
        End Get
    End Property

    ''' <summary>Chooses a style the way the combo box does (from another one first, so the change is seen).</summary>
    Private Shared Sub SetStyle(ByVal style As String)
        Program.UI(Sub()
                       Main.cmbBoxAdvStyle.Text = If(style = "Fullscreen", "Banner", "Fullscreen")
                       Main.cmbBoxAdvStyle.Text = style
                   End Sub)
    End Sub

    Private Shared ReadOnly Property Settings() As Global.EvraFen.My.MySettings
        Get
            Return Global.EvraFen.My.MySettings.Default
        End Get
    End Property

    Private Shared Function Mouse(ByVal x As Integer, ByVal y As Integer) As MouseEventArgs
        Return New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)
    End Function

    Private Shared Function NewFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "evrafen-msg-" & Guid.NewGuid().ToString("N"))).FullName
    End Function

    ''' <summary>The open preview window (the program's default instance).</summary>
    Private Shared Function Preview() As EvraFen.frmPreview
        Return Application.OpenForms.OfType(Of EvraFen.frmPreview)().Single()
    End Function

    Private Shared Sub ClosePreviews()
        Program.UI(Sub()
                       For Each f As EvraFen.frmPreview In Application.OpenForms.OfType(Of EvraFen.frmPreview)().ToArray()
                           f.Close()
                       Next
                   End Sub)
    End Sub

    ' ---- Editor ----

    ''' <summary>"Hello world", with "world" made bold by the B button.</summary>
    Private Shared Sub BoldWorld()
        Program.UI(Sub()
                       Main.rtbAlert.Clear()
                       Main.rtbAlert.Text = "Hello world"
                       Main.rtbAlert.Select(6, 5)
                   End Sub)
        Program.CallMain("butBold_Click", Nothing, EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub BoldButtonMakesTheSelectionBoldAndTheToolbarFollowsIt()
        BoldWorld()
        Program.CallMain("butCentre_Click", Nothing, EventArgs.Empty)
        Program.UI(Sub()
                       Main.rtbAlert.Select(0, 1)
                       Assert.False(Main.rtbAlert.SelectionFont.Bold)
                       Assert.False(Main.butBold.Checked)
                       Main.rtbAlert.Select(7, 1)
                       Assert.True(Main.rtbAlert.SelectionFont.Bold)
                       Assert.True(Main.butBold.Checked)
                       Assert.Equal(HorizontalAlignment.Center, Main.rtbAlert.SelectionAlignment)
                       Assert.True(Main.butCentre.Checked)
                   End Sub)
    End Sub

    <Fact>
    Public Sub BoldTogglesEachCharacterOfAMixedSelection()
        Program.UI(Sub()
                       Main.rtbAlert.Clear()
                       Main.rtbAlert.Text = "abcd"
                       Main.rtbAlert.Select(0, 1)
                   End Sub)
        Program.CallMain("butBold_Click", Nothing, EventArgs.Empty)
        Program.UI(Sub() Main.rtbAlert.Select(0, 2))
        Program.CallMain("butBold_Click", Nothing, EventArgs.Empty)
        Program.UI(Sub()
                       Main.rtbAlert.Select(0, 1)
                       Assert.False(Main.rtbAlert.SelectionFont.Bold)
                       Main.rtbAlert.Select(1, 1)
                       Assert.True(Main.rtbAlert.SelectionFont.Bold)
                   End Sub)
    End Sub

    <Fact>
    Public Sub ReturnAfterBoldTextAtTheEndKeepsTheToolbarFollowingTheCaret()
        BoldWorld()
        Program.UI(Sub()
                       ' The keys End and Return, as the text box gets them.
                       Dim wndProc As MethodInfo = GetType(RichTextBox).GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic)
                       wndProc.Invoke(Main.rtbAlert, New Object() {Message.Create(Main.rtbAlert.Handle, &H100, New IntPtr(Keys.End), IntPtr.Zero)})
                       wndProc.Invoke(Main.rtbAlert, New Object() {Message.Create(Main.rtbAlert.Handle, &H102, New IntPtr(13), IntPtr.Zero)})
                       Assert.Equal("Hello world" & vbLf, Main.rtbAlert.Text)
                       Main.rtbAlert.Select(0, 1)
                       Assert.False(Main.butBold.Checked)
                       Main.rtbAlert.Select(7, 1)
                       Assert.True(Main.butBold.Checked)
                   End Sub)
    End Sub

    <Fact>
    Public Sub InsertingAFileThatIsNoPictureSaysSo()
        Dim bad As String = Path.Combine(NewFolder(), "bad.jpg")
        File.WriteAllText(bad, "not a picture")
        Program.Answer(Sub(f)
                           Main.OpenFileDialog.FileName = bad
                           f.DialogResult = DialogResult.OK
                       End Sub)
        Program.Answer(DialogResult.OK)
        Program.CallMain("butImage_Click", Nothing, EventArgs.Empty)
        Assert.Contains("Unable to insert image format selected.", Program.Messages.Last())
    End Sub

    ' ---- Advanced tab ----

    <Fact>
    Public Sub TheCustomWindowIsDraggedByItsTitleBarAndDrawnThereWhenChosenAgain()
        Dim saved As Rectangle = Settings.AdvCustomRectangle
        Try
            Settings.AdvCustomRectangle = New Rectangle(100, 80, 150, 100)
            SetStyle("Custom")
            Program.UI(Sub() Main.Text = "EvraFen - Untitled")
            Program.CallMain("picboxAdvDisplay_MouseDown", Nothing, Mouse(150, 85))
            Program.CallMain("picboxAdvDisplay_MouseMove", Nothing, Mouse(200, 150))
            Program.CallMain("picboxAdvDisplay_MouseMove", Nothing, Mouse(250, 185))
            Program.CallMain("picboxAdvDisplay_MouseUp", Nothing, Mouse(250, 185))
            Dim moved As New Rectangle(200, 180, 150, 100)
            Assert.Equal(moved, Program.UI(Function() Main.gshapeRectangle))
            Assert.Equal(moved, Settings.AdvCustomRectangle)
            Assert.Equal("EvraFen - Untitled*", Program.UI(Function() Main.Text))
            SetStyle("Centre Screen")
            SetStyle("Custom")
            Assert.Equal(moved, Program.UI(Function() Main.gRectBody))
        Finally
            Settings.AdvCustomRectangle = saved
        End Try
    End Sub

    <Theory>
    <InlineData("Custom", 200, 120, False)>
    <InlineData("Custom", 100, 85, False)>
    <InlineData("Centre Screen", 150, 100, False)>
    <InlineData("Custom", 150, 85, True)>
    Public Sub OnlyTheCustomWindowsTitleBarStartsADrag(ByVal style As String, ByVal x As Integer, ByVal y As Integer, ByVal moves As Boolean)
        Dim saved As Rectangle = Settings.AdvCustomRectangle
        Try
            Settings.AdvCustomRectangle = New Rectangle(100, 80, 150, 100)
            SetStyle(style)
            Dim before As Rectangle = Program.UI(Function() Main.gshapeRectangle)
            Program.CallMain("picboxAdvDisplay_MouseDown", Nothing, Mouse(x, y))
            Program.CallMain("picboxAdvDisplay_MouseMove", Nothing, Mouse(x + 30, y + 40))
            Program.CallMain("picboxAdvDisplay_MouseUp", Nothing, Mouse(x + 30, y + 40))
            Dim after As Rectangle = Program.UI(Function() Main.gshapeRectangle)
            Assert.Equal(If(moves, New Rectangle(before.X + 30, before.Y + 40, before.Width, before.Height), before), after)
        Finally
            Settings.AdvCustomRectangle = saved
        End Try
    End Sub

    <Theory>
    <InlineData(235, 185, 115, 95, 0, 115, 95, 120, 90)>
    <InlineData(115, 95, 235, 185, 0, 115, 95, 120, 90)>
    <InlineData(50, 60, 50, 60, 0, 50, 60, 1, 1)>
    <InlineData(115, 95, 235, 185, 2, 113, 93, 124, 94)>
    Public Sub GetRectangleSortsTheCornersWidensEmptySidesAndInflates(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal inflate As Integer, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
        Assert.Equal(New Rectangle(x, y, w, h), Program.CallMain("GetRectangle", New Point(x1, y1), New Point(x2, y2), inflate))
    End Sub

    <Theory>
    <InlineData("Centre Screen", 115, 95, 120, 90)>
    <InlineData("Fullscreen", 13, 15, 325, 251)>
    <InlineData("Banner", 13, 210, 325, 39)>
    <InlineData("Minimised", 80, 254, 50, 5)>
    Public Sub EachStyleDrawsItsWindow(ByVal style As String, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
        SetStyle(style)
        Assert.Equal(New Rectangle(x, y, w, h), Program.UI(Function() Main.gRectBody))
        Assert.Equal(New Rectangle(x, y, w, 10), Program.UI(Function() Main.gRectTitle))
    End Sub

    <Fact>
    Public Sub BalloonKeepsThePreviousRectangleAndShowsTheBalloonPreview()
        SetStyle("Banner")
        Program.UI(Sub()
                       Main.alertTab.SelectedTab = Main.alertAdvancedTab
                       Main.cmbBoxAdvStyle.Text = "Balloon"
                   End Sub)
        Assert.Equal(New Rectangle(13, 210, 325, 39), Program.UI(Function() Main.gshapeRectangle))
        Assert.True(Program.UI(Function() Main.picboxAdvDisplayBalloon.Visible AndAlso Not Main.picboxAdvDisplay.Visible))
        SetStyle("Centre Screen")
        Program.UI(Sub() Main.alertTab.SelectedTab = Main.alertMessageTab)
    End Sub

    <Theory>
    <InlineData(10, False, "[10/255]", 255, False)>
    <InlineData(10, True, "[22/255]", 243, False)>
    <InlineData(250, True, "[262/255]", 243, True)>
    Public Sub TheBalloonCountsTheMessageAndFromAndTurnsRedPastTheLimit(ByVal length As Integer, ByVal from As Boolean, ByVal count As String, ByVal maxLength As Integer, ByVal red As Boolean)
        SetStyle("Centre Screen")
        Program.UI(Sub()
                       Main.rtbAlert.Text = New String("x"c, length)
                       Main.txtAdvFrom.Text = "John Smith"
                       Main.ChkAdvFrom.Checked = from
                   End Sub)
        SetStyle("Balloon")
        Try
            Assert.Equal("Balloon Popup Mode ON - Characters Used/Available " & count, Program.UI(Function() Main.lblBottomStatus.Text))
            Assert.Equal(maxLength, Program.UI(Function() Main.rtbAlert.MaxLength))
            Assert.Equal(If(red, Color.Red, Color.Black), Program.UI(Function() Main.lblBottomStatus.ForeColor))
        Finally
            SetStyle("Centre Screen")
            Program.UI(Sub() Main.ChkAdvFrom.Checked = False)
        End Try
    End Sub

    <Fact>
    Public Sub FromDefaultBecomesTheUsersFullName()
        Program.UI(Sub()
                       Main.ChkAdvFrom.Checked = True
                       Main.txtAdvFrom.Text = "DEFAULT"
                   End Sub)
        Assert.Equal("John Smith", Program.UI(Function() Main.txtAdvFrom.Text))
        Assert.Equal("From:  John Smith", Program.UI(Function() Main.rtbFrom.Text))
        Program.UI(Sub() Main.ChkAdvFrom.Checked = False)
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub LeavingBalloonEnablesTheAutoCloseTimeOnlyWhenAutoCloseIsTicked(ByVal autoClose As Boolean)
        SetStyle("Centre Screen")
        Program.UI(Sub() Main.ChkAdvAutoClose.Checked = autoClose)
        SetStyle("Balloon")
        SetStyle("Centre Screen")
        Assert.Equal(autoClose, Program.UI(Function() Main.nUDAdvHours.Enabled AndAlso Main.nUDAdvMinutes.Enabled))
        Assert.Equal(autoClose, Program.UI(Function() Main.lblAdvHours.Enabled))
        Program.UI(Sub() Main.ChkAdvAutoClose.Checked = False)
    End Sub

    ' ---- Message files ----

    <Fact>
    Public Sub ASavedMessageOpensBackAfterNew()
        Dim saved As Rectangle = Settings.AdvCustomRectangle
        Dim file As String = Path.Combine(NewFolder(), "outage.alt")
        Try
            Settings.AdvCustomRectangle = New Rectangle(60, 70, 150, 100)
            SetStyle("Custom")
            Program.UI(Sub()
                           Main.rtbAlert.Text = "Mail is down"
                           Main.cmbBoxAdvAppearance.Text = "Slide from Top"
                           Main.txtAdvTitle.Text = "Outage"
                           Main.ChkAdvSound.Checked = True
                           Main.lstViewTargets.Items.Clear()
                           Main.PopulateTargetList("WS002", "Computer", "example.local", "Computer Account", Main.lstViewTargets, False)
                           Main.PopulateTargetList("Staff", "Group", "example.local", "CN=Staff,DC=example,DC=local", Main.lstViewTargets, False)
                       End Sub)
            Program.CallMain("WriteMessageFile", file)
            Assert.Equal("EvraFen - outage.alt", Program.UI(Function() Main.Text))

            Settings.AdvCustomRectangle = New Rectangle(100, 80, 150, 100)
            SetStyle("Centre Screen")
            Program.UI(Sub() Main.ChkAdvSound.Checked = False)
            Program.Answer(DialogResult.No)
            Program.Answer(DialogResult.Yes)
            Program.CallMain("NewToolStripMenuItem_Click", Nothing, EventArgs.Empty)
            Assert.Contains("Changes exist which have not been saved.", Program.Messages(Program.Messages.Count - 2))
            Assert.Equal("", Program.UI(Function() Main.rtbAlert.Text))
            Assert.Equal(0, Program.UI(Function() Main.lstViewTargets.Items.Count))
            Assert.Equal("EvraFen - Untitled", Program.UI(Function() Main.Text))

            Program.CallMain("LoadMessageFile", file)
            Program.UI(Sub()
                           Assert.Equal("Mail is down", Main.rtbAlert.Text.TrimEnd())
                           Assert.Equal("Custom", Main.cmbBoxAdvStyle.Text)
                           Assert.Equal("Slide from Top", Main.cmbBoxAdvAppearance.Text)
                           Assert.Equal("Outage", Main.txtAdvTitle.Text)
                           Assert.True(Main.ChkAdvSound.Checked)
                           Assert.Equal(New Rectangle(60, 70, 150, 100), Main.gshapeRectangle)
                           Assert.Equal(New String() {"WS002|Computer|example.local|Computer Account", "Staff|Group|example.local|CN=Staff,DC=example,DC=local"},
                                        Main.lstViewTargets.Items.Cast(Of ListViewItem)().Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))).ToArray())
                           Assert.Equal(New Integer() {4, 0}, Main.lstViewTargets.Items.Cast(Of ListViewItem)().Select(Function(i) i.ImageIndex).ToArray())
                           Assert.Equal("EvraFen - outage.alt", Main.Text)
                           Assert.False(Main.gbHasDocumentChanged)
                       End Sub)
            Assert.Equal(New Rectangle(60, 70, 150, 100), Settings.AdvCustomRectangle)
        Finally
            Settings.AdvCustomRectangle = saved
            SetStyle("Centre Screen")
            Program.UI(Sub()
                           Main.ChkAdvSound.Checked = False
                           Main.lstViewTargets.Items.Clear()
                       End Sub)
        End Try
    End Sub

    ''' <summary>A message file that fails part way through opening leaves Save writing to the message that was open.</summary>
    <Fact>
    Public Sub SaveAfterAFileFailedToOpenWritesTheOpenMessage()
        Dim folder As String = NewFolder()
        Dim good As String = Path.Combine(folder, "good.alt")
        Dim broken As String = Path.Combine(folder, "broken.alt")
        Program.UI(Sub() Main.rtbAlert.Text = "First")
        Program.CallMain("WriteMessageFile", good)
        ' Without its AutoCloseCheck the second file stops loading after its message text was read.
        IO.File.WriteAllText(broken, System.Text.RegularExpressions.Regex.Replace(IO.File.ReadAllText(good).Replace("First", "Second"), "<AutoCloseCheck>[^<]*</AutoCloseCheck>", ""))
        Dim brokenText As String = IO.File.ReadAllText(broken)
        Program.Answer(DialogResult.No)
        Program.CallMain("LoadMessageFile", broken)
        Assert.Equal("EvraFen - good.alt", Program.UI(Function() Main.Text.TrimEnd("*"c).TrimEnd()))
        Program.CallMain("SaveMessageFile")
        Assert.Equal(brokenText, IO.File.ReadAllText(broken))
        Assert.Contains("Second", IO.File.ReadAllText(good))
    End Sub

    <Fact>
    Public Sub EmptyTitleAndFromAreKeptAsMarkersAndTheExpiryDateExactly()
        Dim file As String = Path.Combine(NewFolder(), "markers.alt")
        Dim expires As New DateTime(2027, 3, 4, 5, 6, 7, DateTimeKind.Local)
        SetStyle("Centre Screen")
        Program.UI(Sub()
                       Main.txtAdvTitle.Text = ""
                       Main.txtAdvFrom.Text = ""
                       Main.DateTimePicker1.Value = expires
                   End Sub)
        Program.CallMain("WriteMessageFile", file)
        Dim xml As String = IO.File.ReadAllText(file)
        Assert.Contains("<Title>!empty!</Title>", xml)
        Assert.Contains("<FromText>!empty!</FromText>", xml)
        Assert.Contains("<ExpireDate>" & expires.ToBinary().ToString() & "</ExpireDate>", xml)
        Program.UI(Sub()
                       Main.txtAdvTitle.Text = "other"
                       Main.txtAdvFrom.Text = "other"
                       Main.DateTimePicker1.Value = Date.Today
                   End Sub)
        Program.CallMain("LoadMessageFile", file)
        Assert.Equal("", Program.UI(Function() Main.txtAdvTitle.Text))
        Assert.Equal("", Program.UI(Function() Main.txtAdvFrom.Text))
        Assert.Equal(expires, Program.UI(Function() Main.DateTimePicker1.Value))
    End Sub

    ' ---- Open from the command line ----

    <Fact>
    Public Sub TheMessageFileNamedOnTheCommandLineIsOpened()
        ' The running program's command line is the test runner's; its first argument names the
        ' file, so a message file of that name is put where the program looks for it.
        Dim name As String = Path.GetFileName(Environment.GetCommandLineArgs()(1))
        Dim folder As String = NewFolder()
        Program.UI(Sub() Main.rtbAlert.Text = "Opened from the command line")
        Program.CallMain("WriteMessageFile", Path.Combine(folder, name))
        Program.UI(Sub()
                       Main.rtbAlert.Text = ""
                       Main.Text = "EvraFen - Untitled"
                   End Sub)
        Dim cwd As String = Environment.CurrentDirectory
        Try
            Environment.CurrentDirectory = folder
            Program.CallMain("CommandLineProcessing")
        Finally
            Environment.CurrentDirectory = cwd
        End Try
        Assert.Equal("Opened from the command line", Program.UI(Function() Main.rtbAlert.Text.TrimEnd()))
        Assert.Equal("EvraFen - " & name, Program.UI(Function() Main.Text))
        Assert.False(Main.gbAutoSendMessage)
    End Sub

    ' ---- Preview ----

    <Fact>
    Public Sub PreviewOpensAtTheStylesPlaceWithSound()
        ClosePreviews()
        SetStyle("Centre Screen")
        Program.UI(Sub()
                       Main.rtbAlert.Text = "Preview me"
                       Main.txtAdvTitle.Text = "Preview title"
                       Main.cmbBoxAdvAppearance.Text = "Instant"
                       Main.ChkAdvSound.Checked = True
                       Main.ChkAdvOnTop.Checked = True
                   End Sub)
        Try
            Program.CallMain("butPreview_Click", Nothing, EventArgs.Empty)
            Program.UI(Sub()
                           Dim p As EvraFen.frmPreview = Preview()
                           Dim screen As Rectangle = System.Windows.Forms.Screen.PrimaryScreen.Bounds
                           Assert.True(p.Visible)
                           Assert.Equal(New Point(CInt(screen.Width / 100 * (102 / 3.25)), CInt(screen.Height / 100 * (80 / 2.52))), Main.gptFormEndPosition)
                           Assert.Equal(Main.gptFormEndPosition, p.Location)
                           Assert.Equal("Preview title", p.Text)
                           Assert.Contains("Preview me", p.rtbMessage.Text)
                           Assert.True(p.TopMost)
                           p.butClose.PerformClick()
                       End Sub)
            Assert.Empty(Program.UI(Function() Application.OpenForms.OfType(Of EvraFen.frmPreview)().ToArray()))
        Finally
            Program.UI(Sub()
                           Main.ChkAdvSound.Checked = False
                           Main.ChkAdvOnTop.Checked = False
                       End Sub)
        End Try
    End Sub

    <Theory>
    <InlineData("Slide from Left")>
    <InlineData("Slide from Right")>
    <InlineData("Slide from Top")>
    <InlineData("Slide from Bottom")>
    <InlineData("Fade In")>
    Public Sub EachAppearanceStartsOffItsSideAndEndsAtTheStylesPlace(ByVal appearance As String)
        SetStyle("Centre Screen")
        Program.UI(Sub() Main.cmbBoxAdvAppearance.Text = appearance)
        Dim p As EvraFen.frmPreview = Nothing
        Dim start As Point = Program.UI(Function()
                                            Main.GetType().GetMethod("butPreview_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Main, New Object() {Nothing, EventArgs.Empty})
                                            p = Preview()
                                            Return p.Location
                                        End Function)
        Dim size As Size = Program.UI(Function() p.Size)
        Dim screen As Rectangle = System.Windows.Forms.Screen.PrimaryScreen.Bounds
        Dim [end] As Point = Main.gptFormEndPosition
        Dim expected As Point = [end]
        Select Case appearance
            Case "Slide from Left" : expected = New Point(-size.Width, [end].Y)
            Case "Slide from Right" : expected = New Point(screen.Width, [end].Y)
            Case "Slide from Top" : expected = New Point([end].X, -size.Height)
            Case "Slide from Bottom" : expected = New Point([end].X, screen.Height + size.Height)
        End Select
        Assert.Equal(expected, start)
        Assert.True(Program.WaitFor(Function() Not p.MoveTimer.Enabled, 20))
        Assert.Equal([end], Program.UI(Function() p.Location))
        Assert.Equal(1.0, Program.UI(Function() p.Opacity))
        ClosePreviews()
        Program.UI(Sub() Main.cmbBoxAdvAppearance.Text = "Instant")
    End Sub

    <Fact>
    Public Sub BalloonPreviewShowsTheTrayBalloonInstead()
        ClosePreviews()
        SetStyle("Balloon")
        Try
            Program.UI(Sub()
                           Main.rtbAlert.Text = "Balloon text"
                           Main.txtAdvTitle.Text = "Notice"
                       End Sub)
            Program.CallMain("butPreview_Click", Nothing, EventArgs.Empty)
            Program.UI(Sub()
                           Assert.True(Main.NotifyIcon.Visible)
                           Assert.Equal("Balloon text", Main.NotifyIcon.BalloonTipText.TrimEnd())
                           Assert.StartsWith("Notice - Sent ", Main.NotifyIcon.BalloonTipTitle)
                           Assert.Empty(Application.OpenForms.OfType(Of EvraFen.frmPreview)().Where(Function(f) f.Visible))
                           Main.NotifyIcon.Visible = False
                       End Sub)
        Finally
            SetStyle("Centre Screen")
        End Try
    End Sub

    <Theory>
    <InlineData("www.example.com/info", "http://www.example.com/info")>
    <InlineData("https://intranet.example.local/a b", "https://intranet.example.local/a%20b")>
    <InlineData("file:///etc/passwd", Nothing)>
    Public Sub ALinkInThePreviewOpensOnlyWebAddressesInTheBrowser(ByVal link As String, ByVal opened As String)
        Dim log As String = Path.Combine(NewFolder(), "browser.log")
        Environment.SetEnvironmentVariable("EVRAFEN_BROWSER_LOG", log)
        Program.UI(Sub()
                       Using p As New EvraFen.frmPreview()
                           p.GetType().GetMethod("rtbMessage_LinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(p, New Object() {Nothing, New LinkClickedEventArgs(link)})
                           If opened IsNot Nothing Then p.piExplore.WaitForExit()
                       End Using
                   End Sub)
        If opened Is Nothing Then
            Assert.False(File.Exists(log))
        Else
            Assert.Equal(opened, File.ReadAllText(log).Trim())
        End If
    End Sub
End Class
