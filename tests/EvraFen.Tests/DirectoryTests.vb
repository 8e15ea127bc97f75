Imports System.Diagnostics
Imports System.Drawing
Imports System.Text.RegularExpressions
Imports EvraFen

''' <summary>Targets read from the directory (the slapd stand-in's example.local), and the directory security check.</summary>
Public Class DirectoryTests

    ''' <summary>
    ''' Returns every item's text sorted, so checks do not depend on the order the directory sends
    ''' entries in. For "Sales Team" and "Sales Managers" it gives {"Sales Managers", "Sales Team"},
    ''' and an empty list gives an empty array.
    ''' </summary>
    Private Shared Function Names(ByVal lv As ListView) As String()
        Return Program.UI(Function() lv.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(t) t).ToArray())
    End Function

    ''' <summary>
    ''' Every item is set to selected exactly when its text is one of texts, so any earlier
    ''' selection is cleared, and with no texts nothing stays selected. ToList comes first because
    ''' ForEach is a List method.
    ''' </summary>
    Private Shared Sub Selects(ByVal lv As ListView, ParamArray texts() As String)
        Program.UI(Sub() lv.Items.Cast(Of ListViewItem).ToList().ForEach(Sub(i) i.Selected = texts.Contains(i.Text)))
    End Sub

    ''' <summary>Members listed by Show Members for the group (persons first, then computers), the window closed after.</summary>
    Private Shared Function ShowMembers(ByVal group As String) As String()
        ' Only this group is left selected before the click, so Show Members acts on it alone.
        Selects(Main.lstViewADUser, group)
        Program.CallMain("butADGroupShowMembers_Click", Nothing, EventArgs.Empty)
        ' Reads the members from the frmShowMembers window the click opened. An empty array means
        ' no window opened, as happens for an empty group, which shows a message instead.
        ' SingleOrDefault throws if two such windows are open, so each call closes its own.
        Return Program.UI(Function()
                              Dim f As frmShowMembers = Application.OpenForms.OfType(Of frmShowMembers).SingleOrDefault()
                              If f Is Nothing Then Return New String() {}
                              ' Rows in the list's first group get "person:" and all other rows
                              ' get "computer:". The rows keep the window's order, so expected
                              ' arrays list persons first.
                              Dim members As String() = f.lstViewMembers.Items.Cast(Of ListViewItem).Select(Function(i) If(i.Group Is f.lstViewMembers.Groups(0), "person:", "computer:") & i.Text).ToArray()
                              ' The window is closed before returning so the next ShowMembers
                              ' finds no leftover window.
                              f.Close()
                              Return members
                          End Function)
    End Function

    <Fact>
    Public Sub J7_GroupsFindAddShowMembersAndContextMenu()
        ShowTargetTab(tab:=Main.adGroupsTab)
        Program.UI(Sub() Main.txtADUserSearch.Text = "Sales")
        ' The search matches part of the name, so "Sales" finds both groups that start with it.
        Program.CallMain("butADUserSearch_Click", Nothing, EventArgs.Empty)
        Assert.Equal({"Sales Managers", "Sales Team"}, Names(Main.lstViewADUser))

        ' The item's top-left corner is read on the UI side. The right-click lands two pixels
        ' inside it, so the MouseDown handler's hit test finds "Sales Team" and not an edge.
        Dim p As Point = Program.UI(Function() Main.lstViewADUser.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "Sales Team").Bounds.Location)
        Program.CallMain("lstViewADUser_MouseDown", Main.lstViewADUser, New MouseEventArgs(MouseButtons.Right, 1, p.X + 2, p.Y + 2, 0))
        ' The context menu names the group under the pointer.
        Assert.Equal("Add Group ""Sales Team"" to Selected Targets", Program.UI(Function() Main.AddADContextMenu.Text))
        Assert.True(Program.UI(Function() Main.butADGroupShowMembers.Enabled))

        Assert.Equal({"person:Alice Jones", "computer:WS002", "computer:WS003"}, ShowMembers("Sales Team"))
        ' Only "Sales Team" is selected, so Add makes one target. Its columns, joined by "|", are
        ' name, type, domain and the group's distinguished name.
        Program.CallMain("butADGroupAdd_Click", Nothing, EventArgs.Empty)
        Assert.Equal({"Sales Team|Group|example.local|CN=Sales Team,OU=Sales,DC=example,DC=local"}, Rows(Main.lstViewTargets))
    End Sub

    <Theory>
    <InlineData(DialogResult.Yes, 7)>
    <InlineData(DialogResult.No, 0)>
    Public Sub FindingAllGroupsAsksFirst(ByVal answer As DialogResult, ByVal count As Integer)
        ' An empty search box means every group, and the click asks first. Answering Yes lists all
        ' seven groups; answering No leaves the list empty.
        ShowTargetTab(tab:=Main.adGroupsTab)
        Program.UI(Sub() Main.txtADUserSearch.Text = "")
        ' The count is taken before the click so that Said(before) covers only what this click
        ' said.
        Dim before As Integer = Program.Messages.Count
        ' The reply is set before the click because the question is asked while the click handler
        ' runs.
        Program.Answer(answer)
        Program.CallMain("butADUserSearch_Click", Nothing, EventArgs.Empty)
        Assert.Contains("You have chosen to show all Groups from Active Directory", Said(before))
        Assert.Equal(count, Names(Main.lstViewADUser).Length)
    End Sub

    <Fact>
    Public Sub AGroupSearchWithNoMatchIsTold()
        ' A name matching nothing leaves the list empty, and the message names the domain and the
        ' search text.
        ShowTargetTab(tab:=Main.adGroupsTab)
        Program.UI(Sub() Main.txtADUserSearch.Text = "Nomatch")
        Dim before As Integer = Program.Messages.Count
        Program.Answer(DialogResult.OK)
        Program.CallMain("butADUserSearch_Click", Nothing, EventArgs.Empty)
        Assert.Contains("No Groups from example.local were located with the Search ""Nomatch""", Said(before))
        Assert.Empty(Names(Main.lstViewADUser))
    End Sub

    ''' <summary>A group of the primary group ID lists its accounts; an empty group is told instead of shown.</summary>
    <Theory>
    <InlineData("Domain Computers", "computer:SRV01,computer:WS001,computer:WS002,computer:WS003,computer:WS004")>
    <InlineData("Empty Group", "")>
    Public Sub ShowMembersOfPrimaryAndEmptyGroups(ByVal group As String, ByVal members As String)
        ShowTargetTab(tab:=Main.adGroupsTab)
        Program.UI(Sub() Main.txtADUserSearch.Text = group)
        Program.CallMain("butADUserSearch_Click", Nothing, EventArgs.Empty)
        Dim before As Integer = Program.Messages.Count
        ' Only the empty group shows a message box, so an OK reply is queued only in that case.
        If members = "" Then Program.Answer(DialogResult.OK)
        Assert.Equal(members, String.Join(",", ShowMembers(group)))
        ' The "no members" message is expected exactly when no members are; "Domain Computers"
        ' lists five computers and shows no message.
        Assert.Equal(members = "", Said(before).Contains("No Computers or Users could be located in the Group"))
    End Sub

    ''' <summary>
    ''' Each special character becomes a backslash and two hex digits: "*" gives \2a, "(" \28, ")"
    ''' \29, "\" \5c, NUL \00. Other characters stay as they are. The "\(" case shows that
    ''' backslashes added by the escaping are not escaped again.
    ''' </summary>
    <Theory>
    <InlineData("Sales", "Sales")>
    <InlineData("a*b", "a\2ab")>
    <InlineData("(x)", "\28x\29")>
    <InlineData("\(", "\5c\28")>
    <InlineData("a" & ChrW(0), "a\00")>
    Public Sub LdapFilterValuesAreEscaped(ByVal value As String, ByVal escaped As String)
        ' CallMain given only a value invokes the named method with that one argument and returns
        ' its result as an Object.
        Assert.Equal(escaped, CStr(Program.CallMain("EscapeLdapFilterValue", value)))
    End Sub

    <Fact>
    Public Sub J8_SitesFindSubnetsAddAndManualSite()
        ShowTargetTab(tab:=Main.adSitesTab)
        Program.UI(Sub() Main.txtSiteSearch.Text = "")
        Program.Answer(DialogResult.Yes)
        Program.CallMain("butSiteSearch_Click", Nothing, EventArgs.Empty)
        ' Rows are sorted before comparing. A site's subnets are joined by ", ", and a site with
        ' no subnets shows "No Subnets in Site" with an empty description.
        Assert.Equal({"Branch-Site|Branch office|127.0.20.0/24", "Default-First-Site-Name|Head office|127.0.11.0/24, 127.0.10.0/24", "Empty-Site||No Subnets in Site"}, Rows(Main.lstViewSite).OrderBy(Function(r) r))
        ' The site with no subnets is drawn in grey.
        Assert.Equal(Color.Gray, Program.UI(Function() Main.lstViewSite.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "Empty-Site").ForeColor))

        ' One site with subnets and one without are added together, so one click covers both
        ' cases.
        Selects(Main.lstViewSite, "Empty-Site", "Branch-Site")
        Dim before As Integer = Program.Messages.Count
        Program.Answer(DialogResult.OK)
        Program.CallMain("butSiteAdd_Click", Nothing, EventArgs.Empty)
        ' The empty site is refused with a message naming it, while the other site is still added
        ' as a Site row with "N/A" as its domain.
        Assert.Contains("The site ""Empty-Site"" does not contain Subnets", Said(before))
        Assert.Equal({"Branch-Site|Site|N/A|127.0.20.0/24"}, Rows(Main.lstViewTargets))

        ' The fill-in for the Add Site window is set up before the click that opens it. The typed
        ' site is added after the existing rows.
        AnswerForm(Of frmAddSite)(Sub(f)
                                      f.txtName.Text = "Remote-Site"
                                      f.txtSubnets.Text = "10.9.0.0/24"
                                  End Sub)
        Program.CallMain("butSiteManual_Click", Nothing, EventArgs.Empty)
        Assert.Equal("Remote-Site|Site|N/A|10.9.0.0/24", Rows(Main.lstViewTargets).Last())
    End Sub

    <Theory>
    <InlineData("", "10.9.0.0/24", "No site name was entered")>
    <InlineData("Remote-Site", "", "No subnet(s) were entered")>
    Public Sub AManualSiteNeedsANameAndSubnets(ByVal sName As String, ByVal subnets As String, ByVal message As String)
        ' Each case leaves one field empty; the click must say which one and add no target.
        ShowTargetTab(tab:=Main.adSitesTab)
        AnswerForm(Of frmAddSite)(Sub(f)
                                      f.txtName.Text = sName
                                      f.txtSubnets.Text = subnets
                                  End Sub)
        Dim before As Integer = Program.Messages.Count
        Program.Answer(DialogResult.OK)
        Program.CallMain("butSiteManual_Click", Nothing, EventArgs.Empty)
        Assert.Contains(message, Said(before))
        Assert.Empty(Rows(Main.lstViewTargets))
    End Sub

    <Fact>
    Public Sub J9_DomainsFindAndAdd()
        ShowTargetTab(tab:=Main.adDomainTab)
        Program.UI(Sub() Main.txtDomainSearch.Text = "")
        ' An empty search lists every domain; here there is one, with its short name and then its
        ' DNS name.
        Program.CallMain("butDomainSearch_Click", Nothing, EventArgs.Empty)
        Assert.Equal({"EXAMPLE|example.local"}, Rows(Main.lstViewDomain))
        Selects(Main.lstViewDomain, "EXAMPLE")
        Program.CallMain("butDomainAdd_Click", Nothing, EventArgs.Empty)
        ' A domain target has "Domain" as its type, the DNS name as its domain and an empty
        ' detail.
        Assert.Equal({"EXAMPLE|Domain|example.local|"}, Rows(Main.lstViewTargets))
    End Sub

    <Fact>
    Public Sub J10_OrganizationalUnitsRefreshExpandTickAndAdd()
        ShowTargetTab(tab:=Main.adOUsTab)
        ' Refresh rebuilds the tree. Each node's key is its distinguished name, which Nodes.Find
        ' matches at every level when its second argument is True.
        Program.CallMain("butOUrefresh_Click", Nothing, EventArgs.Empty)
        Dim sales As TreeNode = Program.UI(Function() Main.TreeViewOUs.Nodes.Find("OU=Sales,DC=example,DC=local", True).Single())
        Assert.Equal({"example.local|Computers,IT,Sales,Users"}, Program.UI(Function() Main.TreeViewOUs.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text & "|" & String.Join(",", n.Nodes.Cast(Of TreeNode).Select(Function(c) c.Text))).ToArray()))
        ' Under an OU, the accounts placed directly in it are grouped into "Users (n)" and
        ' "Computers (n)" nodes beside its child OUs.
        Assert.Equal({"Computers (1)", "East", "Users (1)"}, Program.UI(Function() sales.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray()))

        Dim users As TreeNode = Program.UI(Function() sales.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "Users (1)"))
        ' Expanding the Users node is what fills it. Each user node's Tag is "USER:", then the
        ' name and logon name, separated by colons.
        Program.UI(Sub() users.Expand())
        Assert.Equal({"Alice Jones|USER:Alice Jones:ajones"}, Program.UI(Function() users.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text & "|" & CStr(n.Tag)).ToArray()))

        ' Ticking an OU counts its own accounts and those of the OUs below it. Sales and East each
        ' hold one user and one computer, giving 2 and 2.
        Program.UI(Sub() sales.Checked = True)
        Assert.Equal({"2 - Users", "2 - Computers"}, Program.UI(Function() {Main.lblADOUSelectedUsers.Text, Main.lblADOUSelectedPCs.Text}))
        ' Add makes one target per ticked OU and per account kind, so two OUs give four rows. Each
        ' detail is the kind followed by the OU's distinguished name.
        Program.CallMain("butOUsAdd_Click", Nothing, EventArgs.Empty)
        Assert.Equal({"East (1 Computers)|Organizational Unit|example.local|Computers: OU=East,OU=Sales,DC=example,DC=local",
                      "East (1 Users)|Organizational Unit|example.local|Users: OU=East,OU=Sales,DC=example,DC=local",
                      "Sales (1 Computers)|Organizational Unit|example.local|Computers: OU=Sales,DC=example,DC=local",
                      "Sales (1 Users)|Organizational Unit|example.local|Users: OU=Sales,DC=example,DC=local"}, Rows(Main.lstViewTargets).OrderBy(Function(r) r))
    End Sub

    ''' <summary>Ancestors are made on the way down whatever order the DNs come in, once each; an escaped comma stays in its name.</summary>
    <Fact>
    Public Sub TheOuTreeIsBuiltFromDistinguishedNames()
        Program.UI(Sub()
                       ' The tree is reduced to a root keyed by the domain's distinguished name,
                       ' with image 0, so each DN below is built onto an empty tree.
                       Main.TreeViewOUs.Nodes.Clear()
                       Main.TreeViewOUs.Nodes.Add("DC=example,DC=local", "example.local", 0)
                   End Sub)
        ' The deepest DN comes first, so Sales and East must be made on the way down, and the
        ' later "OU=Sales" must reuse that node rather than add a second one. The escaped comma
        ' stays inside one component, and CN=Users is a container.
        For Each dn As String In {"OU=Deep,OU=East,OU=Sales,DC=example,DC=local", "OU=Sales,DC=example,DC=local", "OU=Smith\, J,OU=IT,DC=example,DC=local", "CN=Users,DC=example,DC=local"}
            Program.CallMain("ChopUpOrganizationalUnits", dn)
        Next
        Dim tree As String = Program.UI(Function() Describe(Main.TreeViewOUs.Nodes(0)))
        Assert.Equal("example.local[IT[Smith\, J],Sales[East[Deep]],Users]", tree)
        ' A CN container gets image index 2, not the OU image.
        Assert.Equal(2, Program.UI(Function() Main.TreeViewOUs.Nodes.Find("CN=Users,DC=example,DC=local", True).Single().ImageIndex))
        ' Exactly one node has the escaped-comma DN as its key, so the comma did not split it into
        ' two levels.
        Assert.Single(Program.UI(Function() Main.TreeViewOUs.Nodes.Find("OU=Smith\, J,OU=IT,DC=example,DC=local", True)))
    End Sub

    ''' <summary>
    ''' Writes a node's text and, if it has children, their descriptions sorted and comma-joined in
    ''' brackets, at any depth. A leaf is its text alone, so Sales over East over Deep gives
    ''' "Sales[East[Deep]]".
    ''' </summary>
    Private Shared Function Describe(ByVal n As TreeNode) As String
        Return n.Text & If(n.Nodes.Count = 0, "", "[" & String.Join(",", n.Nodes.Cast(Of TreeNode).Select(Function(c) Describe(c)).OrderBy(Function(t) t)) & "]")
    End Function

    <Fact>
    Public Sub J11_ComputersAndUsersFindAddAndManualAdd()
        ShowTargetTab(tab:=Main.adCompUserTab)
        Program.UI(Sub()
                       ' The combo's text chooses what is searched: computers by name here, then
                       ' users by logon name.
                       Main.cmbADindSearch.Text = "Computers"
                       Main.txtADindNameSearch.Text = "WS"
                   End Sub)
        Program.CallMain("butADindSearch_Click", Nothing, EventArgs.Empty)
        ' "WS" matches the four workstations but not SRV01.
        Assert.Equal({"WS001", "WS002", "WS003", "WS004"}, Names(Main.lstViewADindividual))
        Selects(Main.lstViewADindividual, "WS003")
        Program.CallMain("butADindividualAdd_Click", Nothing, EventArgs.Empty)

        Program.UI(Sub()
                       Main.cmbADindSearch.Text = "Users (Search via Username)"
                       Main.txtADindNameSearch.Text = "bro"
                   End Sub)
        Program.CallMain("butADindSearch_Click", Nothing, EventArgs.Empty)
        ' The user search matched part of the logon name ("bro" in bbrown). Its row holds name,
        ' description, domain and logon name.
        Assert.Equal({"Bob Brown|Sales manager, East|example.local|bbrown"}, Rows(Main.lstViewADindividual))
        Selects(Main.lstViewADindividual, "Bob Brown")
        Program.CallMain("butADindividualAdd_Click", Nothing, EventArgs.Empty)

        AnswerForm(Of frmAddUserComputer)(Sub(f)
                                              ' The name is typed in lower case; the target row
                                              ' shows WS009 upper-cased, with the same "Computer
                                              ' Account" detail a searched computer gets.
                                              f.cmbType.Text = "Computer"
                                              f.txtName.Text = "ws009"
                                          End Sub)
        Program.CallMain("butADindividualManual_Click", Nothing, EventArgs.Empty)
        ' Targets keep the order they were added in, which is why this check is not sorted.
        Assert.Equal({"WS003|Computer|example.local|Computer Account", "Bob Brown|User|example.local|bbrown", "WS009|Computer|example.local|Computer Account"}, Rows(Main.lstViewTargets))
    End Sub

    ''' <summary>
    ''' A group or user that fails while its row is made (here one lacking an attribute the row reads, as an
    ''' attribute the logon may not read is left out) is not listed, and the rows after it keep their own columns.
    ''' </summary>
    <Fact>
    Public Sub AnEntryThatFailsLeavesTheRowsAfterItWhole()
        ' Each entry holds objectClass, category, name and an optional extra attribute line. The
        ' bad group lacks distinguishedName and the first clerk lacks sAMAccountName, which their
        ' rows read.
        Dim entries() As String = {"group|Group|Audit Bad|", "group|Group|Audit Good|distinguishedName: CN=Audit Good,OU=IT,DC=example,DC=local", "user|Person|Audit Clerk A|", "user|Person|Audit Clerk B|sAMAccountName: aclerkb"}
        ' Builds one LDIF add record per entry, with the extra attribute line only when given.
        ' Each record ends in a newline, and the joining newline leaves the blank line LDIF needs
        ' between records.
        LdapChanges(String.Join(vbLf, entries.Select(Function(e) e.Split("|"c)).Select(Function(e) "dn: CN=" & e(2) & ",OU=IT,DC=example,DC=local" & vbLf & "changetype: add" & vbLf &
            "objectClass: " & e(0) & vbLf & "objectClass: adObject" & vbLf & "cn: " & e(2) & vbLf & "name: " & e(2) & vbLf & "objectCategoryName: " & e(1) & vbLf & "description: Audit" & vbLf & If(e(3) = "", "", e(3) & vbLf))))
        ' The deletes run in Finally so these entries cannot stay behind and change what other
        ' tests' searches find.
        Try
            ShowTargetTab(tab:=Main.adGroupsTab)
            Program.UI(Sub() Main.txtADUserSearch.Text = "Audit")
            Program.CallMain("butADUserSearch_Click", Nothing, EventArgs.Empty)
            ' The server gives the distinguishedName it was sent in its own case.
            Assert.Equal("Audit Good|Audit|example.local|CN=Audit Good,OU=IT,DC=example,DC=local", Rows(Main.lstViewADUser).Single(), ignoreCase:=True)

            ShowTargetTab(tab:=Main.adCompUserTab)
            Program.UI(Sub()
                           Main.cmbADindSearch.Text = "Users (Search via Name)"
                           Main.txtADindNameSearch.Text = "Audit"
                       End Sub)
            Program.CallMain("butADindSearch_Click", Nothing, EventArgs.Empty)
            ' Both clerks match by name, but only the one with a logon name gets a row, and that
            ' logon name stays in the fourth column.
            Assert.Equal({"Audit Clerk B|Audit|example.local|aclerkb"}, Rows(Main.lstViewADindividual))
        Finally
            LdapChanges(String.Join(vbLf, entries.Select(Function(e) "dn: CN=" & e.Split("|"c)(2) & ",OU=IT,DC=example,DC=local" & vbLf & "changetype: delete" & vbLf)))
        End Try
    End Sub

    <Theory>
    <InlineData("Computer", "", "", "No Computer Name was entered")>
    <InlineData("User", "", "dgrey", "No Name was entered for the User")>
    <InlineData("User", "Dan Grey", "", "No UserName was entered for this user")>
    Public Sub AManualTargetNeedsItsNames(ByVal sType As String, ByVal sName As String, ByVal username As String, ByVal message As String)
        ' Each case leaves out one name the manual window requires for its type; the click must
        ' say which and add nothing.
        ShowTargetTab(tab:=Main.adCompUserTab)
        AnswerForm(Of frmAddUserComputer)(Sub(f)
                                              f.cmbType.Text = sType
                                              f.txtName.Text = sName
                                              f.txtUsername.Text = username
                                          End Sub)
        Dim before As Integer = Program.Messages.Count
        Program.Answer(DialogResult.OK)
        Program.CallMain("butADindividualManual_Click", Nothing, EventArgs.Empty)
        Assert.Contains(message, Said(before))
        Assert.Empty(Rows(Main.lstViewTargets))
    End Sub

    <Fact>
    Public Sub J24_AdSecurityLetsAMemberRun()
        ' The setting is on only for this test and is turned off in Finally whatever the checks
        ' find.
        Program.UI(Sub() Settings("ADsecurity") = True)
        Try
            Dim before As Integer = Program.Messages.Count
            ' Here the logon user and computer are members, so the check says nothing, keeps the
            ' main window shown, and both GUID fields end up holding something other than "EMPTY".
            Program.CallMain("RunADSecurityChecks")
            Assert.Equal("", Said(before))
            Assert.True(Program.UI(Function() Main.Visible))
            Assert.NotEqual("EMPTY", Main.gsUserObjectGUID)
            Assert.NotEqual("EMPTY", Main.gsComputerObjectGUID)
        Finally
            Program.UI(Sub() Settings("ADsecurity") = False)
        End Try
    End Sub

    ''' <summary>
    ''' With the logon user and computer taken out of "EvraFen Authorised", a separate EvraFen (ADsecurity True in its
    ''' config; Mono's trace of the membership check and the message) tells the user and exits once the message is closed.
    ''' </summary>
    <Fact>
    Public Sub AdSecurityTellsANonMemberAndExits()
        ' A separate copy of the program goes into a fresh folder, so its config can change
        ' without touching the running program.
        Dim dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "evrafen-nonmember-" & Guid.NewGuid().ToString("N"))).FullName
        ' Copies every file beside the program except the test and xunit files.
        For Each f As String In Directory.GetFiles(Path.GetDirectoryName(GetType(frmMain).Assembly.Location)).Where(Function(x) Not Path.GetFileName(x).StartsWith("EvraFen.Tests") AndAlso Not Path.GetFileName(x).StartsWith("xunit"))
            File.Copy(f, Path.Combine(dir, Path.GetFileName(f)))
        Next
        Dim config As String = Path.Combine(dir, "EvraFen.exe.config")
        ' Only the ADsecurity value changes: $1 keeps everything from the name attribute through
        ' the value tag, and the False after it is replaced. If nothing matches, the file is
        ' written back unchanged.
        File.WriteAllText(config, Regex.Replace(File.ReadAllText(config), "(name=""ADsecurity""[^>]*>\s*<value>)False", "$1True"))
        ' The group's members are replaced with one account that is neither the logon user nor its
        ' computer, so the copy's membership check fails.
        Ldap("replace: member", "member: CN=Carol White,OU=IT,DC=example,DC=local")
        Dim p As Process = Nothing
        Try
            ' Mono's --trace prints entry into and return from the two named methods, with
            ' arguments, on standard output. That output is redirected for checking after exit.
            Dim psi As New ProcessStartInfo("mono", "--trace=M:EvraFen.frmMain:IsUserComputerInGroup,M:EvraFen.frmMain:GeneralError EvraFen.exe") With {.WorkingDirectory = dir, .UseShellExecute = False, .RedirectStandardOutput = True}
            psi.EnvironmentVariables("HOME") = dir
            p = Process.Start(psi)
            ' Output is read in the background from the start, so the child cannot block on a full
            ' pipe while the loop waits.
            Dim trace As Threading.Tasks.Task(Of String) = p.StandardOutput.ReadToEndAsync()
            ' The message box of GeneralError: its OK clicked, as a user would.
            Dim box As String = ""
            ' Polls every half second, for up to 90 seconds, for a visible window titled exactly
            ' "EvraFen - Information", and stops early if the process has exited.
            Dim until As Date = Now.AddSeconds(90)
            Do While box = "" AndAlso Now < until AndAlso Not p.HasExited
                Threading.Thread.Sleep(500)
                box = Run("xdotool", "search --onlyvisible --name ""^EvraFen - Information$""", "").Trim()
            Loop
            Assert.NotEqual("", box)
            ' Several visible windows may be titled "OK"; the last id in the newline-separated
            ' list is used.
            Dim ok As String = Run("xdotool", "search --onlyvisible --name ""^OK$""", "").Trim().Split(CChar(vbLf)).Last()
            Run("xdotool", "mousemove --window " & ok & " 10 10 click 1", "")
            Assert.True(p.WaitForExit(60000))
            ' The trace records the membership check returning 0, and the GeneralError call
            ' carrying the authorisation message as an argument.
            Assert.Contains("IsUserComputerInGroup (string)result=0", trace.Result)
            Assert.Contains("GeneralError (string,string)(this:", trace.Result)
            Assert.Contains("Active Directory Authorisation is required for EvraFen to run", trace.Result)
        Finally
            ' Kills the copy if it still runs, restores the group's two original members, and
            ' deletes the folder, whatever the outcome.
            If p IsNot Nothing AndAlso Not p.HasExited Then p.Kill()
            Ldap("replace: member", "member: CN=John Smith,CN=Users,DC=example,DC=local", "member: CN=WS001,CN=Computers,DC=example,DC=local")
            Directory.Delete(dir, True)
        End Try
    End Sub

    ''' <summary>Changes the group "EvraFen Authorised" on the stand-in's server as its administrator.</summary>
    Private Shared Sub Ldap(ParamArray lines() As String)
        ' Wraps the lines in one modify record for the group's DN. "replace: member" followed by
        ' member lines sets the attribute to just those values.
        LdapChanges("dn: CN=EvraFen Authorised,CN=Users,DC=example,DC=local" & vbLf & "changetype: modify" & vbLf & String.Join(vbLf, lines) & vbLf)
    End Sub

    ''' <summary>Applies LDIF change records on the stand-in's server as its administrator.</summary>
    Private Shared Sub LdapChanges(ByVal ldif As String)
        Run("ldapmodify", "-x -H ldap://127.0.0.1:389 -D CN=admin,DC=example,DC=local -w secret", ldif)
    End Sub

    Private Shared Function Run(ByVal exe As String, ByVal args As String, ByVal input As String) As String
        Dim psi As New ProcessStartInfo(exe, args) With {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(psi)
            ' Closing the input lets the tool see its end instead of waiting for more.
            p.StandardInput.Write(input)
            p.StandardInput.Close()
            ' All output is read before WaitForExit, so a tool with much output cannot stall on a
            ' full pipe.
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output
        End Using
    End Function
End Class
