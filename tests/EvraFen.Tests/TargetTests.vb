Imports System.Drawing
Imports System.Xml
Imports EvraFen

''' <summary>Shared by DirectoryTests and TargetTests: the target tab, its rows, and a group folder of a test's own.</summary>
Friend Module Targets
    ''' <summary>
    ''' Every helper below reaches the form through this property, so all tests share one running
    ''' frmMain and whatever state the last test left on it. ShowTargetTab is what puts that state
    ''' back to a known start.
    ''' </summary>
    Public ReadOnly Property Main As frmMain
        Get
            Return Program.Main
        End Get
    End Property

    ''' <summary>The program's own settings (My.Settings of EvraFen).</summary>
    Public ReadOnly Property Settings As Global.EvraFen.My.MySettings
        Get
            ' Default is the shared settings instance, so a delivery mode set here stays for later
            ' tests until it is set again. The Unicast test sets it back in its Finally block.
            Return Global.EvraFen.My.MySettings.Default
        End Get
    End Property

    ''' <summary>The rows of a list as "Name|Type|Domain|Detail" (every column, joined by "|").</summary>
    Public Function Rows(ByVal lv As ListView) As String()
        ' Each row becomes its subitem texts joined by '|', so the item text (subitem 0) comes
        ' first. For example, a computer row gives "WS002|Computer|example.local|Computer
        ' Account", which is the same form the constants and GroupFolder.Write use.
        Return Program.UI(Function() lv.Items.Cast(Of ListViewItem).Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))).ToArray())
    End Function

    ''' <summary>The main form on its target tab (and the directory tab given) in Active Directory mode, the target list empty, delivery as given.</summary>
    Public Sub ShowTargetTab(Optional ByVal delivery As String = "Multicast", Optional ByVal tab As TabPage = Nothing)
        ' The delivery mode is changed only when it differs, and the form is handed the upper-case
        ' name, so "Unicast" reaches ChangeMessageDeliveryMode as "UNICAST". The panels are then
        ' set so that the alert panel shows its target tab.
        Program.UI(Sub()
                       If Settings.MessageDelivery <> delivery Then
                           Settings.MessageDelivery = delivery
                           Main.ChangeMessageDeliveryMode(delivery.ToUpper)
                       End If
                       Main.PredefinedGroupsPanel.Visible = False
                       Main.MessageLogPanel.Visible = False
                       Main.alertPanel.Visible = True
                       Main.alertTab.SelectedTab = Main.alertTargetTab
                       Main.gsTargetMode = "GROUPS"
                       If tab IsNot Nothing Then Main.adTab.SelectedTab = tab
                   End Sub)
        ' gsTargetMode is forced to GROUPS before the switch, which leaves the form in the Active
        ' Directory view the summary names. J13 relies on this, since its first link click shows
        ' the groups list.
        Program.CallMain("SwitchTargetingMode")
        ' The list is cleared after the switch, so rows left by an earlier test never count in the
        ' next one.
        Program.UI(Sub() Main.lstViewTargets.Items.Clear())
    End Sub

    ''' <summary>Adds a target the way every add button does.</summary>
    Public Sub AddTarget(ByVal sName As String, ByVal sType As String, ByVal sDomain As String, ByVal sDetail As String)
        ' The final True is the value every add button passes. In the duplicate test, a second add
        ' with True raises the warning, while the same call with False adds nothing and says
        ' nothing.
        Program.CallMain("PopulateTargetList", sName, sType, sDomain, sDetail, Main.lstViewTargets, True)
    End Sub

    ''' <summary>The texts of the message boxes answered since a count taken before.</summary>
    Public Function Said(ByVal before As Integer) As String
        ' Messages only grows as dialogs are answered, so skipping the count taken before an
        ' action leaves just that action's texts. They are joined with line feeds so that
        ' Assert.Contains can search them all at once.
        Return String.Join(vbLf, Program.Messages.Skip(before))
    End Function

    ''' <summary>Answers the next frmAddGroup/frmAddSite/frmAddUserComputer dialog with OK after filling it.</summary>
    Public Sub AnswerForm(Of T As Form)(ByVal fill As Action(Of T))
        ' The answering timer forgets a closed dialog only on a tick of its own; these dialogs are shown
        ' again and again (one instance each), so it is given the time for one before the next showing.
        Threading.Thread.Sleep(300)
        ' The queued answer casts the dialog to T, lets the test fill it, then sets DialogResult
        ' to OK, which closes a modally shown form. If a dialog of another type comes first, the
        ' DirectCast fails.
        Program.Answer(Sub(f)
                           fill(DirectCast(f, T))
                           f.DialogResult = DialogResult.OK
                       End Sub)
    End Sub

    ''' <summary>A group folder of the test's own, set on the running frmMain until disposed.</summary>
    Public Class GroupFolder
        Implements IDisposable
        ''' <summary>
        ''' A new GUID in the folder name gives each instance a folder of its own, so group files
        ''' from other tests never load. The folder is created during field initialization, before
        ''' the constructor runs.
        ''' </summary>
        Public ReadOnly Dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "evrafen-groups-" & Guid.NewGuid().ToString("N"))).FullName
        ''' <summary>
        ''' Field initializers run before the constructor body, so this captures the path in use
        ''' before New overwrites it, and Dispose can restore it.
        ''' </summary>
        Private ReadOnly mOld As String = Main.gsPredefinedGroupFilePath

        Public Sub New()
            ' The program's folder setting always ends in a backslash (SetPredefinedGroupPath).
            Main.gsPredefinedGroupFilePath = Dir & "\"
        End Sub

        ''' <summary>
        ''' Only *.xml files are listed, so these are the files the tests count, including the
        ''' hand-written broken ones.
        ''' </summary>
        Public ReadOnly Property Files As String()
            Get
                Return Directory.GetFiles(Dir, "*.xml")
            End Get
        End Property

        ''' <summary>A group file written by hand in the layout CreatePredefinedGroup writes; targets "Name|Type|Domain|Detail".</summary>
        Public Function Write(ByVal sName As String, ByVal sDesc As String, ParamArray targets() As String) As String
            ' The GUID is both the file name (plus ".xml") and the return value.
            ' LoadPredefinedGroup is later called with exactly this value in the invalid-files
            ' test.
            Dim guid As String = System.Guid.NewGuid().ToString()
            Using w As XmlWriter = XmlWriter.Create(Path.Combine(Dir, guid & ".xml"))
                w.WriteStartElement("PredefinedGroup")
                w.WriteElementString("Name", sName)
                w.WriteElementString("Description", sDesc)
                w.WriteStartElement("Nodes")
                For Each t As String In targets
                    ' Each target string needs at least four '|'-separated parts, since p(3) is
                    ' read; any fifth or later part is ignored.
                    Dim p() As String = t.Split("|"c)
                    w.WriteStartElement("Target")
                    w.WriteElementString("Name", p(0))
                    w.WriteElementString("Type", p(1))
                    w.WriteElementString("Domain", p(2))
                    w.WriteElementString("Detail", p(3))
                    w.WriteEndElement()
                Next
                ' The first call closes Nodes and the second closes PredefinedGroup. A call with
                ' no targets still writes an empty Nodes element, and the loader accepts such a
                ' group.
                w.WriteEndElement()
                w.WriteEndElement()
            End Using
            Return guid
        End Function

        ''' <summary>The one group file's name, description and targets ("Name|Type|Domain|Detail").</summary>
        Public Function Read() As String()
            Dim x As New XmlDocument()
            ' Single throws unless the folder holds exactly one xml file, so every call to Read
            ' also proves that a save wrote one file and not several.
            x.Load(Files.Single())
            ' Name and Description come first, then each Target as the inner texts of its children
            ' in document order. Those texts match the Name|Type|Domain|Detail form only while the
            ' file keeps that child order.
            Return {x.SelectSingleNode("PredefinedGroup/Name").InnerText, x.SelectSingleNode("PredefinedGroup/Description").InnerText}.Concat(
                x.SelectNodes("//Target").Cast(Of XmlNode).Select(Function(t) String.Join("|", t.ChildNodes.Cast(Of XmlNode).Select(Function(c) c.InnerText)))).ToArray()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            ' The old path is restored before the folder is removed; the recursive delete also
            ' takes every file the test wrote.
            Main.gsPredefinedGroupFilePath = mOld
            Directory.Delete(Dir, True)
        End Sub
    End Class
End Module

''' <summary>The target list, targeting by Predefined Group, and the Predefined Groups panel.</summary>
Public Class TargetTests
    ''' <summary>
    ''' These are row strings in the form Rows returns, used both as expected rows and as targets
    ''' given to GroupFolder.Write.
    ''' </summary>
    Private Const WS002 As String = "WS002|Computer|example.local|Computer Account"
    Private Const SITE As String = "Branch-Site|Site|N/A|127.0.20.0/24"

    <Fact>
    Public Sub J12_RemoveByButtonAndMenuAndSaveAsAGroup()
        ShowTargetTab()
        Using g As New GroupFolder()
            AddTarget("WS002", "Computer", "example.local", "Computer Account")
            AddTarget("Branch-Site", "Site", "N/A", "127.0.20.0/24")
            AddTarget("WS003", "Computer", "example.local", "Computer Account")
            ' Row 0 is WS002, the first one added, so removing it leaves Branch-Site and WS003 in
            ' their original order.
            Program.UI(Sub() Main.lstViewTargets.Items(0).Selected = True)
            Program.CallMain("butRemove_Click", Nothing, EventArgs.Empty)
            Assert.Equal({SITE, "WS003|Computer|example.local|Computer Account"}, Rows(Main.lstViewTargets))

            ' The context menu names the row under the mouse; a right click selects it.
            Dim p As Point = Program.UI(Function() Main.lstViewTargets.Items(0).Bounds.Location)
            ' The point sits 2 pixels inside the top-left corner of row 0, which is now
            ' Branch-Site. The menu text is therefore built from that row's type and name.
            Program.CallMain("lstViewTargets_MouseDown", Main.lstViewTargets, New MouseEventArgs(MouseButtons.Right, 1, p.X + 2, p.Y + 2, 0))
            Assert.Equal("Remove Site ""Branch-Site"" from Selected Targets", Program.UI(Function() Main.RemoveADContextMenu.Text))
            ' The click handler runs with row 0 selected, which leaves WS003 as the only row.
            Program.UI(Sub() Main.lstViewTargets.Items(0).Selected = True)
            Program.CallMain("RemoveADContextMenu_Click", Nothing, EventArgs.Empty)
            Assert.Equal({"WS003|Computer|example.local|Computer Account"}, Rows(Main.lstViewTargets))

            ' The frmAddGroup answer supplies the name and description. The extra OK queued next
            ' is for a further dialog during the save.
            AnswerForm(Of frmAddGroup)(Sub(f)
                                           f.txtGroupName.Text = "Sales PCs"
                                           f.txtDescription.Text = "Computers of Sales"
                                       End Sub)
            Program.Answer(DialogResult.OK)
            Program.CallMain("butADSaveAs_Click", Nothing, EventArgs.Empty)
            ' Read checks that exactly one file was written and that it holds the name, the
            ' description and the single remaining row.
            Assert.Equal({"Sales PCs", "Computers of Sales", "WS003|Computer|example.local|Computer Account"}, g.Read())
        End Using
    End Sub

    <Fact>
    Public Sub AddingATargetTwiceWarnsOnceAndKeepsOneRow()
        ShowTargetTab()
        ' The count is taken before any add, so only this test's messages are examined.
        Dim before As Integer = Program.Messages.Count
        AddTarget("WS002", "Computer", "example.local", "Computer Account")
        ' This OK is queued for the duplicate warning the next add raises.
        Program.Answer(DialogResult.OK)
        ' Lower-case "ws002" is still refused as a duplicate of WS002, so names are matched
        ' without regard to case.
        AddTarget("ws002", "Computer", "example.local", "Computer Account")
        ' The same target again with False adds no row, and Assert.Single shows it raises no
        ' second message.
        Program.CallMain("PopulateTargetList", "WS002", "Computer", "example.local", "Computer Account", Main.lstViewTargets, False)
        Assert.Equal({WS002}, Rows(Main.lstViewTargets))
        Assert.Single(Program.Messages.Skip(before))
        Assert.Contains("already exists in the Selected Targets List", Said(before))
    End Sub

    ''' <summary>
    ''' In the first case no target is added and no frmAddGroup answer is queued, only the OK for
    ''' the refusal message. The other two cases submit the form with an empty name or an empty
    ''' description.
    ''' </summary>
    <Theory>
    <InlineData(False, "Sales PCs", "Computers of Sales", "No Targets exist in the Selected Targets area")>
    <InlineData(True, "", "Computers of Sales", "No Group Name was provided")>
    <InlineData(True, "Sales PCs", "", "No Description was provided")>
    Public Sub SaveAsRefusesAnEmptyListNameOrDescription(ByVal withTargets As Boolean, ByVal sName As String, ByVal sDesc As String, ByVal message As String)
        ShowTargetTab()
        Using g As New GroupFolder()
            If withTargets Then
                AddTarget("WS002", "Computer", "example.local", "Computer Account")
                AnswerForm(Of frmAddGroup)(Sub(f)
                                               f.txtGroupName.Text = sName
                                               f.txtDescription.Text = sDesc
                                           End Sub)
            End If
            Dim before As Integer = Program.Messages.Count
            Program.Answer(DialogResult.OK)
            Program.CallMain("butADSaveAs_Click", Nothing, EventArgs.Empty)
            Assert.Contains(message, Said(before))
            ' Every refusal must leave the folder with no group file.
            Assert.Empty(g.Files)
        End Using
    End Sub

    <Fact>
    Public Sub J13_TickingAGroupAddsItsTargetsAndUntickingRemovesThem()
        ShowTargetTab()
        Using g As New GroupFolder()
            ' The group file exists before the switch, so it is there when the groups list is
            ' filled.
            g.Write("Sales", "Sales targets", WS002, SITE)
            Program.CallMain("lnkSwitchMode_LinkClicked", Nothing, Nothing)
            Assert.True(Program.UI(Function() Main.lstViewGroups.Visible AndAlso Not Main.adTab.Visible AndAlso Main.lstViewGroups.CheckBoxes))
            Assert.Equal("Switch to Active Directory", Program.UI(Function() Main.lnkSwitchMode.Text))
            Assert.Equal("Sales", Program.UI(Function() Main.lstViewGroups.Items.Cast(Of ListViewItem).Single().Text))

            ' Only Checked is set and no handler is called directly, so the list's own check event
            ' adds the group's targets, in the order they were written.
            Program.UI(Sub() Main.lstViewGroups.Items(0).Checked = True)
            Assert.Equal({WS002, SITE}, Rows(Main.lstViewTargets))
            ' Unchecking removes exactly the rows the group added, which here leaves the list
            ' empty.
            Program.UI(Sub() Main.lstViewGroups.Items(0).Checked = False)
            Assert.Empty(Rows(Main.lstViewTargets))

            ' The second click goes back to the Active Directory view, so the link text flips back
            ' as well.
            Program.CallMain("lnkSwitchMode_LinkClicked", Nothing, Nothing)
            Assert.True(Program.UI(Function() Main.adTab.Visible AndAlso Not Main.lstViewGroups.Visible))
            Assert.Equal("Switch to Predefined Groups", Program.UI(Function() Main.lnkSwitchMode.Text))
        End Using
    End Sub

    <Fact>
    Public Sub UnickingAGroupRemovesOnlyItsOwnRows()
        ShowTargetTab()
        Using g As New GroupFolder()
            g.Write("Sales", "Sales targets", WS002, SITE)
            g.Write("Other", "Another group", "WS003|Computer|example.local|Computer Account")
            Program.CallMain("lnkSwitchMode_LinkClicked", Nothing, Nothing)
            ' Both groups are ticked, then WS004 is added by hand, so it belongs to neither group.
            Program.UI(Sub() Main.lstViewGroups.Items.Cast(Of ListViewItem).ToList().ForEach(Sub(i) i.Checked = True))
            AddTarget("WS004", "Computer", "example.local", "Computer Account")
            ' Unticking Sales must take WS002 and Branch-Site only, leaving Other's WS003 and the
            ' hand-added WS004. The rows are sorted because their order after removal is not what
            ' is tested.
            Program.UI(Sub() Main.lstViewGroups.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "Sales").Checked = False)
            Assert.Equal({"WS003|Computer|example.local|Computer Account", "WS004|Computer|example.local|Computer Account"}, Rows(Main.lstViewTargets).OrderBy(Function(r) r))
        End Using
    End Sub

    <Fact>
    Public Sub UnicastRefusesSiteUserAndUsersOuTargetsOfAGroup()
        ' Unicast holds only for this test; the Finally block calls ShowTargetTab with its
        ' default, Multicast, so the shared setting is back for later tests.
        ShowTargetTab("Unicast")
        Try
            Using g As New GroupFolder()
                ' Six targets of mixed kinds. The two Sales OUs differ only in their "(1
                ' Users)"/"(1 Computers)" names and their "Users:"/"Computers:" details.
                g.Write("Mixed", "All kinds", SITE, "Bob Brown|User|example.local|bbrown",
                        "Sales (1 Users)|Organizational Unit|example.local|Users: OU=Sales,DC=example,DC=local",
                        "Sales (1 Computers)|Organizational Unit|example.local|Computers: OU=Sales,DC=example,DC=local",
                        "IT|Organizational Unit|example.local|IT", WS002)
                Program.CallMain("lnkSwitchMode_LinkClicked", Nothing, Nothing)
                Dim before As Integer = Program.Messages.Count
                ' One OK is queued for each of the three refused targets.
                For i As Integer = 1 To 3
                    Program.Answer(DialogResult.OK)
                Next
                Program.UI(Sub() Main.lstViewGroups.Items(0).Checked = True)
                ' The site, the user and the Users OU are dropped; the Computers OU, the plain OU
                ' "IT" and the computer stay, in file order.
                Assert.Equal({"Sales (1 Computers)|Organizational Unit|example.local|Computers: OU=Sales,DC=example,DC=local",
                              "IT|Organizational Unit|example.local|IT", WS002}, Rows(Main.lstViewTargets))
                Dim told As String() = Program.Messages.Skip(before).ToArray()
                Assert.Equal(3, told.Length)
                ' The refusals are told in the order the targets appear in the file.
                Assert.Contains("'Site - Branch-Site' is not allowed under the current Message Delivery Mode (Unicast)", told(0))
                Assert.Contains("'User - Bob Brown' is not allowed", told(1))
                Assert.Contains("'User Organizational Unit - Sales (1 Users)' is not allowed", told(2))
            End Using
        Finally
            ShowTargetTab()
        End Try
    End Sub

    <Fact>
    Public Sub InvalidGroupFilesAreSkippedAndAGroupWithNoTargetsLoads()
        Using g As New GroupFolder()
            ' Truncated XML, an empty Name and a missing Description each keep a file from
            ' loading. The group written with no targets still loads.
            File.WriteAllText(Path.Combine(g.Dir, "broken.xml"), "<PredefinedGroup><Name>Broken")
            File.WriteAllText(Path.Combine(g.Dir, "noname.xml"), "<PredefinedGroup><Name/><Description>x</Description><Nodes/></PredefinedGroup>")
            File.WriteAllText(Path.Combine(g.Dir, "nodesc.xml"), "<PredefinedGroup><Name>x</Name><Nodes/></PredefinedGroup>")
            Dim guid As String = g.Write("Empty", "No targets yet")
            ' Single proves that of the four files only the valid group was returned.
            Dim groups As PredefinedGroup() = DirectCast(Program.CallMain("LoadPredefinedGroups"), PredefinedGroup())
            Assert.Equal("Empty", groups.Single().Name)
            Assert.Empty(groups.Single().Nodes)
            ' LoadPredefinedGroup takes the GUID that Write returned, without ".xml", and gives
            ' back the same description with no nodes.
            Dim one As PredefinedGroup = DirectCast(Program.CallMain("LoadPredefinedGroup", guid), PredefinedGroup)
            Assert.Equal("No targets yet", one.Description)
            Assert.Empty(one.Nodes)
        End Using
    End Sub

    <Fact>
    Public Sub J14_PanelListsViewsCreatesEditsAndDeletesGroups()
        ShowTargetTab()
        Using g As New GroupFolder()
            Program.CallMain("butGroupsManage_Click", Nothing, EventArgs.Empty)
            AnswerForm(Of frmAddGroup)(Sub(f)
                                           f.txtGroupName.Text = "Helpdesk"
                                           f.txtDescription.Text = "Helpdesk PCs"
                                       End Sub)
            Program.Answer(DialogResult.OK)
            Program.CallMain("butPredefADD_Click", Nothing, EventArgs.Empty)
            ' The third column of the panel row is the new file's name without ".xml", which ties
            ' the row to its file.
            Assert.Equal({"Helpdesk|Helpdesk PCs|" & Path.GetFileNameWithoutExtension(g.Files.Single())}, Rows(Main.PreDefLstViewGroups))

            ' View (double-click), then Change Details.
            Program.UI(Sub() Main.PreDefLstViewGroups.Items(0).Selected = True)
            ' Double-clicking the selected row shows its name and description; a group just
            ' created has no nodes.
            Program.CallMain("PreDefLstViewGroups_DoubleClick", Nothing, EventArgs.Empty)
            Assert.Equal({"Helpdesk", "Helpdesk PCs"}, Program.UI(Function() {Main.lblPreDefName.Text, Main.lblPreDefDesc.Text}))
            Assert.Empty(Rows(Main.PreDefLstViewNodes))
            ' Only the name is filled in, and the description the dialog already holds is kept, as
            ' the final Read shows.
            AnswerForm(Of frmAddGroup)(Sub(f) f.txtGroupName.Text = "Helpdesk Team")
            Program.Answer(DialogResult.OK)
            Program.CallMain("lnklblPreDefChangeDetails_LinkClicked", Nothing, Nothing)
            Assert.Equal("Helpdesk Team", Program.UI(Function() Main.PreDefLstViewGroups.Items(0).Text))

            ' Edit Targets: the group in the target list in editing mode; Save writes it back.
            Program.UI(Sub() Main.PreDefLstViewGroups.Items(0).Selected = True)
            Program.CallMain("PreDefLstViewGroups_DoubleClick", Nothing, EventArgs.Empty)
            ' While targets are being edited, the target list is LemonChiffon and Save is enabled.
            ' After Save, the list is White again and the button is disabled.
            Program.CallMain("butPreDefEDIT_Click", Nothing, EventArgs.Empty)
            Assert.Equal(Color.LemonChiffon, Program.UI(Function() Main.lstViewTargets.BackColor))
            Assert.True(Program.UI(Function() Main.butSaveTarget.Enabled))
            AddTarget("WS002", "Computer", "example.local", "Computer Account")
            ' This OK is queued for a dialog the save shows.
            Program.Answer(DialogResult.OK)
            Program.CallMain("butSaveTarget_Click", Nothing, EventArgs.Empty)
            Assert.Equal(Color.White, Program.UI(Function() Main.lstViewTargets.BackColor))
            Assert.False(Program.UI(Function() Main.butSaveTarget.Enabled))
            ' The file keeps the new name and the old description, with WS002 as its only target.
            Assert.Equal({"Helpdesk Team", "Helpdesk PCs", WS002}, g.Read())

            ' Delete from the context menu (named after the row under the mouse): asked, then the file goes.
            Program.CallMain("butGroupsManage_Click", Nothing, EventArgs.Empty)
            Dim p As Point = Program.UI(Function() Main.PreDefLstViewGroups.Items(0).Bounds.Location)
            ' A right click on the row names the context menu's View item after that group.
            Program.CallMain("PreDefLstViewGroups_MouseDown", Main.PreDefLstViewGroups, New MouseEventArgs(MouseButtons.Right, 1, p.X + 2, p.Y + 2, 0))
            Assert.Equal("View Helpdesk Team", Program.UI(Function() Main.PreDefConName.Text))
            Program.UI(Sub() Main.PreDefLstViewGroups.Items(0).Selected = True)
            Dim before As Integer = Program.Messages.Count
            ' Yes answers the delete confirmation. After that, both the file and its row must be
            ' gone.
            Program.Answer(DialogResult.Yes)
            Program.CallMain("PreDefConDelete_Click", Nothing, EventArgs.Empty)
            Assert.Contains("Are you sure you wish to delete the Predefined Group Helpdesk Team?", Said(before))
            Assert.Empty(g.Files)
            Assert.Empty(Rows(Main.PreDefLstViewGroups))
        End Using
    End Sub
End Class
