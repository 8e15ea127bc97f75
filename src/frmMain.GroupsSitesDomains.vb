Imports System
Imports System.IO
Imports System.Management
Imports System.DirectoryServices
Imports System.Drawing.Icon
Imports EvraFen.ActiveDirectory
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Function to load Active Directory groups"

    ''' <summary>
    ''' Lists groups matching sFilter under the domain sDomain. Each row's columns are name,
    ''' description, domain and distinguishedName, in that order. butADGroupAdd_Click reads
    ''' columns 2 and 3 by position.
    ''' </summary>
    Public Sub LoadDomainGroups(ByVal sDomain As String, ByVal sFilter As String)
        Me.Cursor = Cursors.WaitCursor

        Dim iQueryCount As Integer
        Dim deBase As DirectoryEntry
        Dim dsSearcher As DirectorySearcher
        Dim srcResult As SearchResultCollection

        Dim iGroupCounter As Integer
        Dim sName As String
        Dim sDescription As String
        Dim lvGroupItem As ListViewItem

        Try
            deBase = New DirectoryEntry("LDAP://" & sDomain) 'Base Domain
            dsSearcher = New DirectorySearcher(deBase) 'Initialize DirectorySearcher
            With dsSearcher
                .Filter = sFilter 'Set Directory Filter
                ' With names only, the search results carry no values. Every value below is
                ' read through GetDirectoryEntry, which binds to each object separately.
                .PropertyNamesOnly = True 'Only Load the Property Name
                .PropertiesToLoad.Add("Name") 'Load Property Name
                .PropertiesToLoad.Add("distinguishedName") 'Load Property distinguishedName
                .SizeLimit = 0 'Maximum Search Result Limit, 0 for none
                ' A non-zero PageSize turns on paged searching, so FindAll can return more
                ' entries than the server allows in a single response. SizeLimit 0 means no
                ' client-side cap.
                .PageSize = 250 'Maximum page size
                .SearchScope = SearchScope.Subtree 'Search All Subtrees
            End With

            WriteToDebugLog(deBase.Path.ToString)
            srcResult = dsSearcher.FindAll() 'Find All Matching Results
            ' Count has to read the whole result set, so every page is fetched here, before
            ' any row is shown.
            iQueryCount = srcResult.Count() 'How many Results were Found
            WriteToDebugLog("Count: " & iQueryCount.ToString)

            ResetProgressBar(iQueryCount)
            lblBottomStatus.Text = "Loading Groups from " & gsCurrentDomain 'Update Status Bar Text
            WriteToDebugLog("Loading Groups from " & gsCurrentDomain)
            WriteToDebugLog("Filter Used: " & sFilter.ToString)
            lstViewADUser.BeginUpdate() 'Disable the Group List Box to are not updated as we add groups (faster)
            Me.Refresh() 'Update Status Bar UI

            ' The quoted search text is empty when all groups were requested.
            If iQueryCount = 0 Then
                WriteToDebugLog("No Groups from " & gsCurrentDomain & " were located with the Search """ & txtADUserSearch.Text.ToString & """")
                GeneralError("No Groups from " & gsCurrentDomain & " were located with the Search """ & txtADUserSearch.Text.ToString & """", "You can list all groups by leaving the Group Name box empty and clicking Find.  Your group should then be listed.  Also check your group is in the domain " & gsCurrentDomain)
            End If

            If iQueryCount > 0 Then 'If Results, list in ListView
                ' Columns go to the row that Items.Add returned, so a result that failed
                ' before its row was added does not shift the later rows.
                For iGroupCounter = 0 To (iQueryCount - 1) Step 1 'Start looping through result collection
                    Try
                        WriteToDebugLog("[" & iGroupCounter.ToString & "]") 'List counter
                        WriteToDebugLog(srcResult.Item(iGroupCounter).GetDirectoryEntry.Path.ToString) 'List Path
                        ' DirectoryEntry.Name is the relative name with its prefix, such as
                        ' "CN=Sales". Substring(3) leaves "Sales".
                        WriteToDebugLog("Name: " & srcResult.Item(iGroupCounter).GetDirectoryEntry.Name.Substring(3)) 'List Name
                        WriteToDebugLog("distinguishedName: " & srcResult.Item(iGroupCounter).GetDirectoryEntry.Properties("distinguishedName").Value.ToString) 'List the distinguishedName
                        lvGroupItem = lstViewADUser.Items.Add(srcResult.Item(iGroupCounter).GetDirectoryEntry.Name.Substring(3), 0) 'Add Group Name to List and Set Icon
                        ' Under late binding, a missing Description (Value is Nothing)
                        ' compares equal to "". This branch therefore covers both absent and
                        ' empty values and never calls ToString on Nothing.
                        If srcResult.Item(iGroupCounter).GetDirectoryEntry.Properties("Description").Value = "" Then  'Test for descriptionot present
                            lvGroupItem.SubItems.Add("") 'Create blank listview Description
                            WriteToDebugLog("Description Blank")
                        Else 'If something exists, add to ListView
                            sDescription = srcResult.Item(iGroupCounter).GetDirectoryEntry.Properties("Description").Value.ToString 'Set Description to variable
                            lvGroupItem.SubItems.Add(sDescription) 'Add to ListView
                            WriteToDebugLog("Description: " & sDescription.ToString)
                        End If
                        ' This column shows gsCurrentDomain, not sDomain, so it is only
                        ' correct when callers pass gsCurrentDomain, as every caller in this
                        ' form does.
                        lvGroupItem.SubItems.Add(gsCurrentDomain) 'Add Domain
                        WriteToDebugLog("Domain: " & gsCurrentDomain.ToString)
                        sName = srcResult.Item(iGroupCounter).GetDirectoryEntry.Properties("distinguishedName").Value.ToString 'Add Location
                        lvGroupItem.SubItems.Add(sName.ToString)

                        WriteToDebugLog("Status Bar: [Current " & ToolStripProgressBar.Value.ToString & "/Will Be " & (ToolStripProgressBar.Value + 1).ToString & "] Max " & ToolStripProgressBar.Maximum.ToString) 'Write Progress Bar Status to log
                        ToolStripProgressBar.Value += 1 'Update Progress Bar
                    Catch ex As Exception
                        ' A failure is caught per result, so one unreadable entry is logged
                        ' and the rest are still listed. Such an entry does not advance the
                        ' progress bar.
                        WriteToDebugLog("Error Processing Group: [" & iGroupCounter.ToString & "] Error " & ex.Message.ToString) 'Write Error To Log
                    End Try
                Next iGroupCounter 'Loop
            End If

        Catch ex As Exception
            LogError(ex, "LoadDomainGroups", 101246, "An error occured during an Active Directory Group Query", False) 'Write Error to Log
        Finally 'Clean Up
            ToolStripProgressBar.Value = 0
            lblBottomStatus.Text = "Ready"
            lstViewADUser.EndUpdate()
            Me.Cursor = Cursors.Default
            deBase = Nothing
            dsSearcher = Nothing
            If srcResult IsNot Nothing Then srcResult.Dispose()
            srcResult = Nothing
        End Try
    End Sub

    'Escape characters with a special meaning in an LDAP filter
    Private Function EscapeLdapFilterValue(ByVal sValue As String) As String
        ' Backslash has to be replaced first, or the backslashes added by the later
        ' replacements would be escaped again. For example, "(" becomes "\28", but would end
        ' up as "\5c28" if the backslash step ran afterwards. "a*b" becomes "a\2ab", so a
        ' typed asterisk is matched literally instead of acting as a wildcard.
        Return sValue.Replace("\", "\5c").Replace("*", "\2a").Replace("(", "\28").Replace(")", "\29").Replace(vbNullChar, "\00")
    End Function
#End Region

    'ACTIVE DIRECTORY USERS
#Region "Active Directory User Group Events"

    Private Sub butADUserSearch_Click(ByVal sender As System.Object,
                                      ByVal e As System.EventArgs) Handles butADUserSearch.Click

        lstViewADUser.Items.Clear() 'Clear List

        ' Empty text means list every group, after confirmation. Answering No leaves the list
        ' empty, because it was already cleared.
        If txtADUserSearch.Text = "" Then
            Dim msgReturn As MsgBoxResult 'Create MsgBoxResult Variable
            msgReturn = MsgBox("You have chosen to show all Groups from Active Directory.  This can take some time to process for large domains." & vbNewLine & "Are you sure you wish to Continue?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "EvraFen - Information") 'Get user input
            If msgReturn = MsgBoxResult.Yes Then 'If Yes Returned, GoTo LoadGroups Function
                LoadDomainGroups(gsCurrentDomain, "objectCategory=Group")
            End If
        Else
            ' The wildcards on both sides give a contains match on the name. The typed text is
            ' escaped so that it is matched literally.
            LoadDomainGroups(gsCurrentDomain, "(&(objectCategory=Group)(name=*" & EscapeLdapFilterValue(txtADUserSearch.Text.ToString) & "*))")
        End If

    End Sub

    Private Sub txtADUserSearch_KeyDown(ByVal sender As System.Object,
                                        ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtADUserSearch.KeyDown

        If e.KeyCode = Keys.Enter Then 'Check if enter key was press
            butADUserSearch_Click(Me, e) 'Fire butADUserSearch_Click function
        End If

    End Sub

    Private Sub txtADUserSearch_KeyPress(ByVal sender As System.Object,
                                         ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtADUserSearch.KeyPress

        ' Setting KeyChar to NullChar discards the typed character. Text pasted into the box
        ' does not pass through here, which is why the search value is still escaped.
        Select Case e.KeyChar
            Case "("c
                MsgBox("The following characters cannot be entered:" & vbNewLine & Chr(10) & "* ( ) / \" & vbNewLine & Chr(10) & "If you want to show all groups, just leave the box empty and click Find.", MsgBoxStyle.Exclamation)
                e.KeyChar = ControlChars.NullChar

            Case ")"c
                MsgBox("The following characters cannot be entered:" & vbNewLine & Chr(10) & "* ( ) / \" & vbNewLine & Chr(10) & "If you want to show all groups, just leave the box empty and click Find.", MsgBoxStyle.Exclamation)
                e.KeyChar = ControlChars.NullChar

            Case "*"c
                MsgBox("The following characters cannot be entered:" & vbNewLine & Chr(10) & "* ( ) / \" & vbNewLine & Chr(10) & "If you want to show all groups, just leave the box empty and click Find.", MsgBoxStyle.Exclamation)
                e.KeyChar = ControlChars.NullChar

            Case "/"c
                MsgBox("The following characters cannot be entered:" & vbNewLine & Chr(10) & "* ( ) / \" & vbNewLine & Chr(10) & "If you want to show all groups, just leave the box empty and click Find.", MsgBoxStyle.Exclamation)
                e.KeyChar = ControlChars.NullChar

            Case "\"c
                MsgBox("The following characters cannot be entered:" & vbNewLine & Chr(10) & "* ( ) / \" & vbNewLine & Chr(10) & "If you want to show all groups, just leave the box empty and click Find.", MsgBoxStyle.Exclamation)
                e.KeyChar = ControlChars.NullChar

        End Select

    End Sub

    Private Sub butADGroupAdd_Click(ByVal sender As System.Object,
                                    ByVal e As System.EventArgs) Handles butADGroupAdd.Click

        If lstViewADUser.SelectedItems.Count = 0 Then Exit Sub
        For Each lstViewItem As ListViewItem In lstViewADUser.SelectedItems
            ' SubItems(2) is the domain and SubItems(3) is the distinguishedName, in the
            ' column order written by LoadDomainGroups.
            PopulateTargetList(lstViewItem.Text, "Group", lstViewItem.SubItems(2).Text.ToString, lstViewItem.SubItems(3).Text.ToString, lstViewTargets, True)
        Next

    End Sub

    Private Sub lstViewADUser_MouseDown(ByVal sender As System.Object,
                                        ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstViewADUser.MouseDown

        ' GetItemAt returns Nothing when the pointer is over empty space, which hides the menu
        ' items and disables Show Members.
        Dim lstItem As ListViewItem = lstViewADUser.GetItemAt(e.X, e.Y) 'Set as ListItem

        If lstItem Is Nothing Then 'Check if the mouse is pointing at something..
            AddADContextMenu.Visible = False 'Not pointing at anything
            AddADContextMenuShowMembers.Visible = False
            butADGroupShowMembers.Enabled = False
        Else 'If not nothing, list the context menu
            AddADContextMenu.Text = "Add Group """ & lstItem.SubItems(0).Text & """ to Selected Targets"
            ' Image index 0 matches the icon index used when group rows are added. Sites use 1
            ' and domains use 2.
            AddADContextMenu.Image = ImageList.Images.Item(0)
            AddADContextMenu.Visible = True 'Show TSMI
            AddADContextMenuShowMembers.Text = "Show Group Members..."
            AddADContextMenuShowMembers.Visible = True
            butADGroupShowMembers.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' The double-click has already selected the item, so the add handler sees it in
    ''' SelectedItems.
    ''' </summary>
    Private Sub lstViewADUser_DoubleClick(ByVal sender As Object,
                                          ByVal e As System.EventArgs) Handles lstViewADUser.DoubleClick

        butADGroupAdd_Click(Me, e)

    End Sub

#End Region

    'SITES
#Region "Site Events"

    Private Sub txtSiteSearch_KeyDown(ByVal sender As System.Object,
                                      ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSiteSearch.KeyDown

        If e.KeyCode = Keys.Enter Then 'Check if enter key was press
            butSiteSearch_Click(Me, e) 'Fire butSiteSearch_Click function
        End If

    End Sub

    Private Sub butSiteManual_Click(ByVal sender As System.Object,
                                    ByVal e As System.EventArgs) Handles butSiteManual.Click

        With frmAddSite
            Select Case .ShowDialog()
                Case Windows.Forms.DialogResult.OK
                    ' These checks run after the dialog has closed, so after a warning the
                    ' user has to open it again.
                    If .txtName.Text.ToString() <> "" Then 'Check user entered in something
                        If .txtSubnets.Text.ToString <> "" Then 'Ensure Subnets box isn't blank
                            Call PopulateTargetList(.txtName.Text.ToString, "Site", "N/A", .txtSubnets.Text.ToString, lstViewTargets, True) 'Pass Site to Function
                        Else 'No Subnet(s) are present, warn user
                            MsgBox("No subnet(s) were entered, please enter at least one subnet", MsgBoxStyle.Exclamation, "EvraFen - Add Site")
                        End If
                    Else 'No site is present, warn user
                        MsgBox("No site name was entered, please enter a site name", MsgBoxStyle.Exclamation, "EvraFen - Add Site")
                    End If
                Case Windows.Forms.DialogResult.Cancel
            End Select
        End With

    End Sub

    Private Sub txtSiteSearch_KeyPress(ByVal sender As System.Object,
                                       ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSiteSearch.KeyPress

        Select Case e.KeyChar
            Case "("c
                MsgBox("The following characters cannot be entered:" & vbNewLine & Chr(10) & "* ( ) / \" & vbNewLine & Chr(10) & "If you want to show all Sites, just leave the box empty and click Find.", MsgBoxStyle.Exclamation)
                e.KeyChar = ControlChars.NullChar

            Case ")"c
                MsgBox("The following characters cannot be entered:" & vbNewLine & Chr(10) & "* ( ) / \" & vbNewLine & Chr(10) & "If you want to show all Sites, just leave the box empty and click Find.", MsgBoxStyle.Exclamation)
                e.KeyChar = ControlChars.NullChar

            Case "*"c
                MsgBox("The following characters cannot be entered:" & vbNewLine & Chr(10) & "* ( ) / \" & vbNewLine & Chr(10) & "If you want to show all Sites, just leave the box empty and click Find.", MsgBoxStyle.Exclamation)
                e.KeyChar = ControlChars.NullChar

            Case "/"c
                MsgBox("The following characters cannot be entered:" & vbNewLine & Chr(10) & "* ( ) / \" & vbNewLine & Chr(10) & "If you want to show all Sites, just leave the box empty and click Find.", MsgBoxStyle.Exclamation)
                e.KeyChar = ControlChars.NullChar

            Case "\"c
                MsgBox("The following characters cannot be entered:" & vbNewLine & Chr(10) & "* ( ) / \" & vbNewLine & Chr(10) & "If you want to show all Sites, just leave the box empty and click Find.", MsgBoxStyle.Exclamation)
                e.KeyChar = ControlChars.NullChar

        End Select

    End Sub

    Private Sub butSiteAdd_Click(ByVal sender As System.Object,
                                 ByVal e As System.EventArgs) Handles butSiteAdd.Click

        If lstViewSite.SelectedItems.Count = 0 Then Exit Sub
        For Each lstViewItem As ListViewItem In lstViewSite.SelectedItems
            ' The marker text is compared exactly. A site with no subnets is reported and
            ' skipped, while the other selected sites are still added.
            If lstViewItem.SubItems(2).Text = "No Subnets in Site" Then
                GeneralError("The site """ & lstViewItem.Text.ToString & """ does not contain Subnets.  Sites must contain valid Subnets for EvraFen to send messages." & vbNewLine & "This site is not setup with Subnets in Active Directory.", "The site needs to have Subnets associated with it.  Please speak with your Active Directory Administrator to correct this issue.")
            Else
                ' SubItems(2) holds the comma-separated subnet list written by
                ' ListSubnetsInSite.
                PopulateTargetList(lstViewItem.Text, "Site", "N/A", lstViewItem.SubItems(2).Text.ToString, lstViewTargets, True)
            End If
        Next

    End Sub

    Private Sub lstViewSite_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles lstViewSite.MouseDown

        Dim lstItem As ListViewItem = lstViewSite.GetItemAt(e.X, e.Y) 'Set as ListItem

        If lstItem Is Nothing Then 'Check if the mouse is pointing at something..
            AddADContextMenu.Visible = False 'Not pointing at anything
            AddADContextMenuShowMembers.Visible = False
        Else 'If not nothing, list the context menu
            AddADContextMenu.Text = "Add Site """ & lstItem.SubItems(0).Text & """ to Selected Targets"
            AddADContextMenu.Image = ImageList.Images.Item(1)
            AddADContextMenu.Visible = True 'Show TSMI
            AddADContextMenuShowMembers.Visible = False
        End If

    End Sub

    Private Sub lstViewSite_DoubleClick(ByVal sender As Object,
                                        ByVal e As System.EventArgs) Handles lstViewSite.DoubleClick

        butSiteAdd_Click(Me, e)

    End Sub

    Private Sub butSiteSearch_Click(ByVal sender As System.Object,
                                    ByVal e As System.EventArgs) Handles butSiteSearch.Click

        lstViewSite.Items.Clear() 'Clear List

        If txtSiteSearch.Text = "" Then
            Dim msgReturn As MsgBoxResult 'Create MsgBoxResult Variable
            msgReturn = MsgBox("You have chosen to show all sites from Active Directory.  This can take some time to process for large networks." & vbNewLine & "Are you sure you wish to Continue?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "EvraFen - Information") 'Get user input
            If msgReturn = MsgBoxResult.Yes Then 'If Yes Returned, GoTo LoadSites Function
                LoadSites("objectCategory=site") 'Call LoadSites Function
            End If
        Else
            LoadSites("(&(objectCategory=site)(name=*" & EscapeLdapFilterValue(txtSiteSearch.Text.ToString) & "*))") 'Call LoadSites Function and Filter as appropriate
        End If

    End Sub

    ''' <summary>
    ''' Sites are read from the configuration partition named by RootDSE for the current
    ''' connection, not from gsCurrentDomain. Rows get the site name, description and subnet
    ''' list, in that order.
    ''' </summary>
    Public Sub LoadSites(ByVal sFilter As String)
        Me.Cursor = Cursors.WaitCursor 'Change Cursor to Wait

        Dim deBase As DirectoryEntry 'Create Base DirectoryEntry Variable
        Dim sConfigPath As String 'Create configurationNamingContext Variable
        Dim deConfiguration As DirectoryEntry 'Create Config DirectoryEntry Variable
        Dim dsConfigSearch As DirectorySearcher 'Create Config DirectorySearcher
        Dim srcResultsSite As SearchResultCollection 'Create Site SearchResultCollection Variable
        Dim iSiteCount As Integer 'Create Number of Sites Integer
        Dim iListCounter As Integer
        Dim sSiteDescription As String 'Create Description String

        Try 'Start error catch 

            deBase = New DirectoryEntry("LDAP://RootDSE") 'Bind to Namespace
            sConfigPath = "LDAP://" + deBase.Properties("configurationNamingContext").Value 'Set Config Path
            deConfiguration = New DirectoryEntry(sConfigPath) 'Set Config Directory Entry
            dsConfigSearch = New DirectorySearcher(deConfiguration) 'Set Config Searcher
            With dsConfigSearch
                .Filter = sFilter 'Set Filter Criteria
                .PropertyNamesOnly = True 'Only Load the Property Name
                .PropertiesToLoad.Add("Name") 'Load Property Name
                .SizeLimit = 0 'Max Entries
                .PageSize = 250 'Max Page Size
                .SearchScope = SearchScope.Subtree 'All Subtrees
            End With

            srcResultsSite = dsConfigSearch.FindAll() 'Find All Sites and set to Search Result Variable
            iSiteCount = srcResultsSite.Count 'Discover how many sites were found

            ResetProgressBar(iSiteCount) 'Reset Progress bar with # of sites found
            lblBottomStatus.Text = "Loading Sites" 'Update Status Bar
            Me.Refresh() 'Update Status Bar UI

            If iSiteCount = 0 Then GeneralError("No Sites were located with the Search """ & txtSiteSearch.Text.ToString & """", "Try listing all of the Sites by leaving the Site Name box empty and clicking Find.") 'No Sites, log and error

            If iSiteCount > 0 Then 'Start processing sites
                For iListCounter = 0 To (iSiteCount - 1) Step 1

                    lstViewSite.Items.Add(srcResultsSite.Item(iListCounter).GetDirectoryEntry.Name.Substring(3), 1) 'Add Site Name, Substring to remove Cn=
                    If srcResultsSite.Item(iListCounter).GetDirectoryEntry.Properties("Description").Value = "" Then  'Test for descriptionot present
                        lstViewSite.Items(iListCounter).SubItems.Add("") 'Create blank listview Description
                    Else 'If something exists, add to ListView
                        sSiteDescription = srcResultsSite.Item(iListCounter).GetDirectoryEntry.Properties("Description").Value.ToString
                        lstViewSite.Items(iListCounter).SubItems.Add(sSiteDescription)
                    End If

                    ' This runs after the description sub-item has been added, so the subnet
                    ' list lands in SubItems(2), which butSiteAdd_Click reads. The name is
                    ' rebuilt with "cn=" because ListSubnetsInSite strips three characters off
                    ' again and uses the rest as the relative name in the site path.
                    ListSubnetsInSite("cn=" & srcResultsSite.Item(iListCounter).GetDirectoryEntry.Name.Substring(3), iListCounter) 'Sub to list Subnets in a site
                    ToolStripProgressBar.Value += 1 'Increment Progress Bar
                Next

            End If

            'Clean Up
            deConfiguration = Nothing
            dsConfigSearch = Nothing
            If srcResultsSite IsNot Nothing Then srcResultsSite.Dispose()
            srcResultsSite = Nothing
            deBase = Nothing

            ToolStripProgressBar.Value = 0 'Set Progress Bar to 0
            lblBottomStatus.Text = "Ready" 'Set Status Bar Text
            Me.Cursor = Cursors.Default 'Change Cursor Back To Normal

        Catch ex As Exception 'Catch any errors
            LogError(ex, "LoadSites", 101244, "An error occured during an Active Directory Site Query", False) 'Write Error to Log
        End Try

    End Sub

    ''' <summary>
    ''' sSite is expected as "cn=&lt;site name&gt;". iListPosition must be the index of an
    ''' existing row in lstViewSite that already has its description sub-item.
    ''' </summary>
    Public Sub ListSubnetsInSite(ByVal sSite As String, ByVal iListPosition As Integer)

        Dim sSearchString As String = "" 'Create SearchString

        ' Converting "," gives a one-element character array holding only the comma, used by
        ' TrimEnd below.
        Dim carsTrim() As Char = CType(",", Char()) 'Remove trailing ","

        With New Site 'Start With for Site Class
            Try
                .sName = sSite.Substring(3) 'Set Site Name

                .deBase = New DirectoryEntry("LDAP://RootDSE")
                .LDAPSitePath = ("LDAP://" & sSite & ",cn=Sites," & .deBase.Properties("configurationNamingContext").Value)
                .deConfigContainer = New DirectoryEntry(.LDAPSitePath)
                .dsConfigSearcher = New DirectorySearcher(.deConfigContainer)
                With .dsConfigSearcher
                    .PropertyNamesOnly = True
                    .PropertiesToLoad.Add("Name")
                    .PropertiesToLoad.Add("siteObjectBL") 'Specify Property to Load (Available to Subnets)
                    .SizeLimit = 0 'Max Entries 0 = Unlimited
                    .PageSize = 250 'Specify Max Page Size
                    .SearchScope = SearchScope.Subtree 'Set Search Scope to All Subtrees
                End With

                .Subnets() 'Call Subnet Search

                'List out all Subnets to String
                Dim idx As Object
                ' Each subnet is put in front of the string built so far, so the list comes
                ' out in reverse order. With items A and B the loop builds "B, A, ", then
                ' TrimEnd gives "B, A," and the comma trim gives "B, A". An empty collection
                ' leaves an empty cell.
                For Each idx In .arrListSubnets
                    sSearchString = idx.ToString & ", " & sSearchString
                Next
                ' The first trim removes the trailing space, leaving the comma at the end for
                ' the next trim to remove.
                Dim sSubnetList As String = sSearchString.TrimEnd()
                sSubnetList = sSubnetList.TrimEnd(carsTrim) 'Trim trailing ","
                lstViewSite.Items(iListPosition).SubItems.Add(sSubnetList) 'Add subnet lost to item in Site ListView
                ' This text must match the check in butSiteAdd_Click exactly. A row whose
                ' whole list is this marker is grayed here and refused there.
                If sSubnetList = "No Subnets in Site" Then
                    lstViewSite.Items(iListPosition).ForeColor = Color.Gray
                End If

                'Clean Up
                .deBase = Nothing
                .deConfigContainer = Nothing
                .dsConfigSearcher = Nothing
            Catch ex As Exception
                LogError(ex, "ListSubnetsInSite", 101245, "An error occured loading subnets from Active Directory for the site: " & .sName, False) 'Write Error to Log
            End Try
        End With

    End Sub
#End Region


#Region "GetComputerDomain"
    ''' <summary>
    ''' When the CurrentDomain setting is the literal "DEFAULT", the domain is taken from WMI.
    ''' Any other value is used as the domain as it stands. On failure, gsCurrentDomain keeps
    ''' its previous value.
    ''' </summary>
    Private Sub GetComputerDomain()

        Try
            WriteToDebugLog("Function:  GetComputerDomain() Started")

            If My.Settings.CurrentDomain = "DEFAULT" Then 'Check Setting category
                WriteToDebugLog("No Domain is Currently Set")
                Dim moRet As ManagementObject

                Dim mosSearcher As Management.ManagementObjectSearcher = New Management.ManagementObjectSearcher("SELECT * FROM Win32_ComputerSystem") 'Start WMI Query for System Information
                ' If the query returns several rows, the last one wins. If it returns none,
                ' gsCurrentDomain is left unchanged.
                For Each moRet In mosSearcher.Get()
                    gsCurrentDomain = moRet("Domain").ToString 'Set gsCurrentDomain
                Next
                mosSearcher.Dispose()
                mosSearcher = Nothing
                moRet = Nothing
            Else 'Get Domain Assigned to the My.Settings.CurrentDomain Variable
                WriteToDebugLog("Domain located from My.Settings")
                gsCurrentDomain = My.Settings.CurrentDomain.ToString
            End If
            WriteToDebugLog("My.Settings.CurrentDomain=" & gsCurrentDomain)
        Catch ex As Exception
            LogError(ex, "GetComputerDomain", 101259, "An error occured getting the Computers current Domain", False)
        End Try

    End Sub
#End Region

#Region "Domain Events"

    Private Sub butDomainAdd_Click(ByVal sender As System.Object,
                                   ByVal e As System.EventArgs) Handles butDomainAdd.Click

        If lstViewDomain.SelectedItems.Count = 0 Then Exit Sub
        For Each lstViewItem As ListViewItem In lstViewDomain.SelectedItems
            ' Domains carry no subnets, so the last text argument is empty.
            PopulateTargetList(lstViewItem.Text, "Domain", lstViewItem.SubItems(1).Text.ToString, "", lstViewTargets, True)
        Next

    End Sub

    Private Sub txtDomainSearch_KeyPress(ByVal sender As System.Object,
                                         ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDomainSearch.KeyPress

        Select Case e.KeyChar
            Case "("c
                MsgBox("The following characters cannot be entered:" & vbNewLine & Chr(10) & "* ( ) / \" & vbNewLine & Chr(10) & "If you want to show all Domains, just leave the box empty and click Find.", MsgBoxStyle.Exclamation)
                e.KeyChar = ControlChars.NullChar

            Case ")"c
                MsgBox("The following characters cannot be entered:" & vbNewLine & Chr(10) & "* ( ) / \" & vbNewLine & Chr(10) & "If you want to show all Domains, just leave the box empty and click Find.", MsgBoxStyle.Exclamation)
                e.KeyChar = ControlChars.NullChar

            Case "*"c
                MsgBox("The following characters cannot be entered:" & vbNewLine & Chr(10) & "* ( ) / \" & vbNewLine & Chr(10) & "If you want to show all Domains, just leave the box empty and click Find.", MsgBoxStyle.Exclamation)
                e.KeyChar = ControlChars.NullChar

            Case "/"c
                MsgBox("The following characters cannot be entered:" & vbNewLine & Chr(10) & "* ( ) / \" & vbNewLine & Chr(10) & "If you want to show all Domains, just leave the box empty and click Find.", MsgBoxStyle.Exclamation)
                e.KeyChar = ControlChars.NullChar

            Case "\"c
                MsgBox("The following characters cannot be entered:" & vbNewLine & Chr(10) & "* ( ) / \" & vbNewLine & Chr(10) & "If you want to show all Domains, just leave the box empty and click Find.", MsgBoxStyle.Exclamation)
                e.KeyChar = ControlChars.NullChar

        End Select

    End Sub

    Private Sub txtDomainSearch_KeyDown(ByVal sender As System.Object,
                                        ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDomainSearch.KeyDown

        If e.KeyCode = Keys.Enter Then 'Check if enter key was press
            butDomainSearch_Click(Me, e) 'Fire butDomainSearch_Click function
        End If
    End Sub

    Private Sub lstViewDomain_DoubleClick(ByVal sender As Object,
                                          ByVal e As System.EventArgs) Handles lstViewDomain.DoubleClick

        butDomainAdd_Click(Me, e)

    End Sub

    Private Sub lstViewDomain_MouseDown(ByVal sender As System.Object,
                                        ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstViewDomain.MouseDown

        Dim lstItem As ListViewItem = lstViewDomain.GetItemAt(e.X, e.Y) 'Set as ListItem

        If lstItem Is Nothing Then 'Check if the mouse is pointing at something..
            AddADContextMenu.Visible = False 'Not pointing at anything
            AddADContextMenuShowMembers.Visible = False
        Else 'If not nothing, list the context menu
            AddADContextMenu.Text = "Add Domain """ & lstItem.SubItems(0).Text & """ to Selected Targets"
            AddADContextMenu.Image = ImageList.Images.Item(2)
            AddADContextMenu.Visible = True 'Show TSMI
            AddADContextMenuShowMembers.Visible = False

        End If

    End Sub

    'Start Domain Search
    Private Sub butDomainSearch_Click(ByVal sender As System.Object,
                                      ByVal e As System.EventArgs) Handles butDomainSearch.Click

        lstViewDomain.Items.Clear() 'Clear List Domains

        If txtDomainSearch.Text = "" Then
            ' The systemFlags clause appears in both filters, so a name search returns the
            ' same kind of entries as the full list. Unlike groups and sites, the full domain
            ' list loads without asking for confirmation.
            ListDomains("(&(objectcategory=crossRef)(systemFlags=3))")  'Set Domain LDAP Filter
        Else
            ListDomains("(&(objectcategory=crossRef)(name=*" & EscapeLdapFilterValue(txtDomainSearch.Text.ToString) & "*)(systemFlags=3))") 'Set Advanced LDAP Filter
        End If

    End Sub

    ''' <summary>
    ''' Lists matching domain cross-references. Each row holds the name and then the dnsRoot,
    ''' which butDomainAdd_Click reads as SubItems(1).
    ''' </summary>
    Public Sub ListDomains(ByVal sFilter As String)
        Me.Cursor = Cursors.WaitCursor 'Change Cursor to Wait

        Dim deBase As DirectoryEntry 'Create Base DirectoryEntry Variable
        Dim sConfigPartitionsPath As String 'Create configurationNamingContext Variable
        Dim deConfigurationPartitions As DirectoryEntry 'Create Config DirectoryEntry Variable
        Dim dsSearch As DirectorySearcher 'Create Config DirectorySearcher
        Dim srcResults As SearchResultCollection 'Create Domain SearchResultCollection Variable
        Dim iDomainCount As Integer 'Create Number of Domains Integer
        Dim iLoop As Integer
        Dim sDNSroot As String
        Try 'Start error catch 
            deBase = New DirectoryEntry("LDAP://RootDSE") 'Bind to Namespace
            sConfigPartitionsPath = "LDAP://cn=Partitions," + deBase.Properties("configurationNamingContext").Value 'Set Config Path
            deConfigurationPartitions = New DirectoryEntry(sConfigPartitionsPath) 'Set Config Directory Entry
            dsSearch = New DirectorySearcher(deConfigurationPartitions) 'Set Config Searcher
            With dsSearch
                .Filter = sFilter 'Set Filter Criteria
                .PropertyNamesOnly = True 'Only Load the Property Name
                .PropertiesToLoad.Add("name") 'Load Property Name
                .PropertiesToLoad.Add("dnsRoot") 'Load Property dnsRoot
                .SizeLimit = 0 'Max Entries
                .PageSize = 250 'Max Page Size set to 250
                ' Cross-reference objects sit directly under CN=Partitions, so one level is
                ' enough.
                .SearchScope = SearchScope.OneLevel 'Search Domain Partitions One Level Below
            End With

            srcResults = dsSearch.FindAll() 'Find All Domains and set to Search Result Variable
            iDomainCount = srcResults.Count 'Discover how many Domains were found

            ResetProgressBar(iDomainCount) 'Reset Progress bar with # of Domains found
            lblBottomStatus.Text = "Loading Domains" 'Update Status Bar
            Me.Refresh() 'Update Status Bar UI

            If iDomainCount = 0 Then GeneralError("No Domains were located with the Search """ & txtDomainSearch.Text.ToString & """", "Try listing all of the Domains by leaving the Domain Name box empty and clicking Find.") 'No Domains, log and error

            If iDomainCount > 0 Then 'Start processing Domains

                For iLoop = 0 To (iDomainCount - 1) Step 1
                    ' Strips the three-character "CN=" prefix from the cross-reference name.
                    lstViewDomain.Items.Add(srcResults.Item(iLoop).GetDirectoryEntry.Name.Substring(3), 2) 'Add # Domain Name , Substring to remove Cn=
                    sDNSroot = srcResults.Item(iLoop).GetDirectoryEntry.Properties("dnsRoot").Value.ToString
                    lstViewDomain.Items(iLoop).SubItems.Add(sDNSroot) 'Add Domain DNS Root
                    ToolStripProgressBar.Value += 1 'Increment Progress Bar
                Next

            End If

            ToolStripProgressBar.Value = 0 'Set Progress Bar to 0
            lblBottomStatus.Text = "Ready" 'Set Status Bar Text
            Me.Cursor = Cursors.Default 'Change Cursor Back To Normal

            If srcResults IsNot Nothing Then srcResults.Dispose()
            srcResults = Nothing
            deBase = Nothing
            deConfigurationPartitions = Nothing
            dsSearch = Nothing

        Catch ex As Exception
            LogError(ex, "ListDomains", 101248, "An error occured during an Active Directory Domain Query", False) 'Write Error to Log
        End Try

    End Sub

#End Region



End Class
