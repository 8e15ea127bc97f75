' Drives the Active Directory side of the main form: an OU tree whose nodes carry counts of users
' and computers, and a search list of individual computers and users, both feeding the
' selected-targets list. HowManyInADQuery counts the objects directly inside one container.
' Add2TreeViewUsersOrComputers turns that count into a green "Users (n)" or grey "Computers (n)"
' node, keyed "[USERS]" or "[COMPUTERS]" plus the parent's key, with a placeholder child. Checking
' a node ticks everything beneath it, and the tree is then walked again to total the bracketed
' counts into the shared giOUusers and giOUcomputers fields shown in the labels. AddOUtoTargetList
' walks the same tree, adding whole containers when all their children are checked and checked
' children one by one otherwise. The search tab builds an LDAP filter from the combo box and text
' box, and ListComputersORUser fills the list view with image 4 for computers and 5 for users,
' which the context menu relies on.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns how many objects matching sFilter sit directly inside the container sDN, counting
    ''' one level only, so nested OUs are not included. Any failure, such as a DN that cannot be
    ''' bound, is logged through LogError and the function returns 0, so a caller sees an error the
    ''' same way as an empty container.
    ''' </summary>
    Public Function HowManyInADQuery(ByVal sFilter As String, ByVal sDN As String) As Integer
        WriteToDebugLog("Function:  HowManyInADQuery() Started: sFilter=" & sFilter.ToString & " sDN=" & sDN.ToString)
        Dim oDirEntry As DirectoryServices.DirectoryEntry
        Dim oDirSearcher As DirectoryServices.DirectorySearcher
        Dim iAnswer As Integer = 0
        Dim OUItems As System.DirectoryServices.SearchResultCollection
        Try

            WriteToDebugLog("Querying AD: " & sDN & " :Looking with: " & sFilter)
            sDN = FilterDNnonStandardCharacters(sDN.ToString)
            oDirEntry = New DirectoryServices.DirectoryEntry("LDAP://" & sDN)
            oDirSearcher = New DirectoryServices.DirectorySearcher(oDirEntry)
            With oDirSearcher
                .Filter = sFilter
                ' Only property names are requested, since the result is used for its Count alone.
                .PropertyNamesOnly = True
                .PropertiesToLoad.Add("Name")
                .PropertiesToLoad.Add("sAMAccountName")
                .SizeLimit = 0 'Return all
                ' Setting a page size makes the searcher page the results, so a container holding
                ' more objects than one server response allows is still counted in full.
                .PageSize = 250
                .SearchScope = DirectoryServices.SearchScope.OneLevel
            End With
            ' The status wording follows the delivery setting, matching the Users label that
            ' TreeViewOUs_AfterCheck shows only in Multicast mode.
            If My.Settings.MessageDelivery = "Multicast" Then
                lblBottomStatus.Text = "Loading Computers/Users from " & sDN.ToString
            Else
                lblBottomStatus.Text = "Loading Computers from " & sDN.ToString
            End If
            OUItems = oDirSearcher.FindAll()
            iAnswer = OUItems.Count
            WriteToDebugLog("COUNT:  " & sDN & " :contains: " & iAnswer.ToString)

            ' Repaints the form so the status text is drawn now rather than when the message loop
            ' next runs.
            Me.Refresh()

        Catch ex As Exception
            LogError(ex, "HowManyInADQuery", 101254, "An error occured during an Active Directory Query for " & sFilter & " in " & sDN.ToString & ".", False)
        Finally
            oDirEntry = Nothing
            oDirSearcher = Nothing
            ' The result collection holds unmanaged resources, so it is disposed on both success
            ' and failure; the null test covers a failure before FindAll returned.
            If OUItems IsNot Nothing Then OUItems.Dispose()
            OUItems = Nothing
        End Try
        Return iAnswer
    End Function

    ''' <summary>
    ''' Escapes every forward slash with a backslash, e.g. "OU=Sales/EU,DC=corp" becomes
    ''' "OU=Sales\/EU,DC=corp". Other characters pass through, and a DN with no slash comes back
    ''' unchanged.
    ''' </summary>
    Public Function FilterDNnonStandardCharacters(ByVal sDN As String) As String
        WriteToDebugLog("Function:  FilterDNnonStandardCharacters() Started: sDN=" & sDN.ToString)
        If sDN.Contains("/") Then
            WriteToDebugLog("WARNING:  distinguishedName Contains '/' character, replacing for LDAP query")
            sDN = sDN.Replace("/", "\/")    ' Escape '/' in a CN according to Microsoft http://msdn.microsoft.com/en-gb/library/aa366101(VS.80).aspx
            WriteToDebugLog("WARNING:  distinguishedName NOW:" & sDN.ToString)
        End If
        Return sDN.ToString
    End Function

    ''' <summary>
    ''' Adds a "Users (n)" or "Computers (n)" child under the node whose key is sParentKey, keyed
    ''' with the "[USERS]" or "[COMPUTERS]" prefix followed by that parent key. A count of zero or
    ''' any other sType adds nothing. If the parent key is not in the tree, indexing the empty Find
    ''' result throws and the error is logged instead.
    ''' </summary>
    Public Sub Add2TreeViewUsersOrComputers(ByVal sType As String, ByVal iNumber As Integer, ByVal sParentKey As String)
        Try
            If iNumber = 0 Then Exit Sub
            Select Case sType
                Case "USERS"
                    Dim afound() As TreeNode
                    afound = TreeViewOUs.Nodes.Find(sParentKey, True)
                    ' Image index 3 is used for both the normal and selected states; the computers
                    ' branch uses 4.
                    afound(0).Nodes.Add("[USERS]" & sParentKey, "Users (" & iNumber.ToString & ")", 3, 3)

                    Dim afoundUSERS() As TreeNode
                    afoundUSERS = TreeViewOUs.Nodes.Find("[USERS]" & sParentKey, True)
                    ' The "ENDPOINT" tag is eight characters long, so it never matches the "USER"
                    ' or "COMPUTER" tag tests that AddOUtoTargetList uses to pick out individual
                    ' accounts.
                    afoundUSERS(0).Tag = "ENDPOINT"
                    afoundUSERS(0).ForeColor = Color.Green

                    ' The placeholder gives the node a child, so the tree offers to expand it
                    ' before any accounts are loaded; its key embeds the parent key so it can be
                    ' found again.
                    afoundUSERS(0).Nodes.Add("USERHOLDERTOEXPAND" & sParentKey, "USERHOLDER")

                    Dim afoundUserHolder() As TreeNode
                    afoundUserHolder = TreeViewOUs.Nodes.Find("USERHOLDERTOEXPAND" & sParentKey, True)
                    afoundUserHolder(0).Tag = "ENDPOINT"
                    Exit Sub
                Case "COMPUTERS"
                    Dim afound() As TreeNode
                    afound = TreeViewOUs.Nodes.Find(sParentKey, True)
                    ' Same layout as the users branch, with the computer image (4), grey text and
                    ' a "COMPUTERHOLDERTOEXPAND" placeholder.
                    afound(0).Nodes.Add("[COMPUTERS]" & sParentKey, "Computers (" & iNumber.ToString & ")", 4, 4)

                    Dim afoundComputers() As TreeNode
                    afoundComputers = TreeViewOUs.Nodes.Find("[COMPUTERS]" & sParentKey, True)
                    afoundComputers(0).Tag = "ENDPOINT"
                    afoundComputers(0).ForeColor = Color.Gray

                    afoundComputers(0).Nodes.Add("COMPUTERHOLDERTOEXPAND" & sParentKey, "COMPUTERHOLDER")

                    Dim afoundComputerHolder() As TreeNode
                    afoundComputerHolder = TreeViewOUs.Nodes.Find("COMPUTERHOLDERTOEXPAND" & sParentKey, True)
                    afoundComputerHolder(0).Tag = "ENDPOINT"
                    Exit Sub
            End Select

            Exit Sub
        Catch ex As Exception
            LogError(ex, "Add2TreeViewUsersOrComputers", 101256, "An error occured Adding a node to the tree for " & sParentKey.ToString & " Adding: " & sType.ToString & ".", False)
        End Try
    End Sub

    ''' <summary>
    ''' Searches node keys (Name), not displayed text, at every depth of the tree; returns True when
    ''' at least one node has that key.
    ''' </summary>
    Public Function DoesNodeExistInTree(ByVal treeView As TreeView, ByVal sNodeToFind As String) As Boolean
        Dim afound() As TreeNode
        afound = treeView.Nodes.Find(sNodeToFind, True) ' We can use Find with TreeView.Nodes Collection
        If afound Is Nothing OrElse afound.Length = 0 Then Return False Else Return True
    End Function

    ''' <summary>
    ''' Splits only at the first comma, so everything after the first RDN is returned, e.g.
    ''' "CN=PC01,OU=Lab,DC=corp" gives "OU=Lab,DC=corp". The input needs at least one comma; without
    ''' one the split yields a single element and reading element 1 throws.
    ''' </summary>
    Public Function GetParentOU(ByVal distinguishedName As String) As String
        Dim sArray(2) As String
        sArray = Split(distinguishedName, ",", 2, CompareMethod.Text)
        Return sArray(1)
    End Function

#Region "ADOUS"
    ''' <summary>
    ''' Fires after every check change, including those made by TickNodesBelow, and recomputes both
    ''' totals from scratch: the global counters are zeroed first, then the whole tree is walked
    ''' from its first root node.
    ''' </summary>
    Private Sub TreeViewOUs_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewOUs.AfterCheck
        giOUusers = 0
        giOUcomputers = 0
        CountUsersPCinTree(TreeViewOUs.Nodes.Item(0)) 'Get the Root=0 node key then Recurse
        ' The Users total is shown only in Multicast mode, while the Computers total is always
        ' updated.
        If My.Settings.MessageDelivery = "Multicast" Then
            lblADOUSelectedUsers.Text = giOUusers.ToString & " - Users"
        End If
        lblADOUSelectedPCs.Text = giOUcomputers.ToString & " - Computers"
    End Sub
    ''' <summary>
    ''' BeforeCheck runs before the state flips, so a node that is currently checked is about to be
    ''' unchecked; that coming state, not the current one, is what gets passed down.
    ''' </summary>
    Private Sub TreeViewOUs_BeforeCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeViewOUs.BeforeCheck
        'Allow user to click into a node and then tick all nodes below by checking the node they clicked into - propergate checked state below to childs
        Dim sStatus As String
        If e.Node.Checked = True Then
            sStatus = "Unchecked"
        Else
            sStatus = "Checked"
        End If
        TickNodesBelow(e.Node, sStatus)
    End Sub

    ''' <summary>
    ''' Depth-first recursion that sets every descendant to the given state; any sStatus other than
    ''' "Checked" or "Unchecked" still visits the nodes but changes nothing. Setting Checked on a
    ''' child raises the tree's check events for that child as well.
    ''' </summary>
    Private Sub TickNodesBelow(ByVal parentNode As TreeNode, ByVal sStatus As String)
        'Allow user to click into a node and then tick all nodes below by checking the node they clicked into - propergate checked state below to childs
        For Each ChildNode As TreeNode In parentNode.Nodes
            Select Case sStatus
                Case "Checked"
                    ChildNode.Checked = True
                Case "Unchecked"
                    ChildNode.Checked = False
            End Select
            TickNodesBelow(ChildNode, sStatus)
        Next
    End Sub

    ''' <summary>
    ''' Recursively walks the tree under parentNode and adds checked selections to lstViewTargets. A
    ''' container whose children are all checked becomes one "Organizational Unit" entry; otherwise
    ''' its checked children are added one at a time. Account nodes are also added on their own when
    ''' their parent is unchecked, and the parent test keeps a child from being added twice once its
    ''' container branch has handled it.
    ''' </summary>
    Private Sub AddOUtoTargetList(ByVal parentNode As TreeNode)
        For Each ChildNode As TreeNode In parentNode.Nodes

            If ChildNode.Name.Substring(0, 7) = "[USERS]" AndAlso ChildNode.Checked Then
                ' Worked example: for Name "[USERS]OU=Sales,DC=corp" and Text "Users (12)",
                ' splitting at "]" leaves "OU=Sales,DC=corp", the first comma part is "OU=Sales",
                ' Substring(3) drops "OU=", and the entry reads "Sales (12 Users)" with detail
                ' "Users: OU=Sales,DC=corp".
                If AllChildsCheckedBelowNode(ChildNode) Then
                    Dim sArrayUSERS() As String
                    sArrayUSERS = Split(ChildNode.Name, "]", -1, CompareMethod.Binary)
                    Dim sArrayEndPoint() As String
                    sArrayEndPoint = Split(sArrayUSERS(1), ",", -1, CompareMethod.Binary)
                    PopulateTargetList(sArrayEndPoint(0).Substring(3) & " (" & GetNumberFromBrackets(ChildNode.Text).ToString & " Users)", "Organizational Unit", gsCurrentDomain.ToString, "Users: " & ChildNode.Name.Substring(7), lstViewTargets, True)
                    sArrayUSERS = Nothing
                    sArrayEndPoint = Nothing
                Else
                    For Each UsersNode As TreeNode In ChildNode.Nodes
                        If UsersNode.Checked Then
                            Dim sArray() As String
                            ' A user node's Tag is colon-separated; its second field becomes the
                            ' target name and its third the detail column.
                            sArray = Split(UsersNode.Tag, ":", -1, CompareMethod.Binary)
                            PopulateTargetList(sArray(1).ToString, "User", gsCurrentDomain.ToString, sArray(2).ToString, lstViewTargets, False)
                        End If
                    Next
                End If
            End If

            If ChildNode.Name.Substring(0, 11) = "[COMPUTERS]" AndAlso ChildNode.Checked Then
                If AllChildsCheckedBelowNode(ChildNode) Then
                    Dim sArrayCOMPUTERS() As String
                    sArrayCOMPUTERS = Split(ChildNode.Name, "]", -1, CompareMethod.Binary)
                    Dim sArrayEndPoint() As String
                    sArrayEndPoint = Split(sArrayCOMPUTERS(1), ",", -1, CompareMethod.Binary)
                    PopulateTargetList(sArrayEndPoint(0).Substring(3) & " (" & GetNumberFromBrackets(ChildNode.Text).ToString & " Computers)", "Organizational Unit", gsCurrentDomain.ToString, "Computers: " & ChildNode.Name.Substring(11), lstViewTargets, True)
                    sArrayCOMPUTERS = Nothing
                    sArrayEndPoint = Nothing
                Else
                    For Each ComputersNode As TreeNode In ChildNode.Nodes
                        If ComputersNode.Checked Then
                            ' Computer nodes are read by their text alone, so the detail column is
                            ' the fixed "Computer Account".
                            PopulateTargetList(ComputersNode.Text.ToString, "Computer", gsCurrentDomain.ToString, "Computer Account", lstViewTargets, False)
                        End If
                    Next
                End If
            End If

            'Computers (Individual Nodes child of OU)
            If ChildNode.Tag IsNot Nothing AndAlso ChildNode.Tag.ToString.Length > 9 AndAlso ChildNode.Tag.Substring(0, 8) = "COMPUTER" AndAlso ChildNode.Checked AndAlso ChildNode.Parent.Checked = False Then
                ' The length test runs before Substring, so a short tag is skipped instead of
                ' throwing; the "ENDPOINT" tag on container and placeholder nodes is too short to
                ' qualify.
                PopulateTargetList(ChildNode.Text.ToString, "Computer", gsCurrentDomain.ToString, "Computer Account", lstViewTargets, False)
            End If

            'Users (Individual Nodes child of OU)
            If ChildNode.Tag IsNot Nothing AndAlso ChildNode.Tag.ToString.Length > 4 AndAlso ChildNode.Tag.Substring(0, 4) = "USER" AndAlso ChildNode.Checked AndAlso ChildNode.Parent.Checked = False Then
                ' A parent that is unchecked means the container branch above never enumerated
                ' this node, so it is added here; the Tag is split the same way as in that branch.
                Dim sArray() As String
                sArray = Split(ChildNode.Tag, ":", -1, CompareMethod.Binary)
                PopulateTargetList(sArray(1).ToString, "User", gsCurrentDomain.ToString, sArray(2).ToString, lstViewTargets, False)
            End If

            ' Recursion goes into every child, containers and accounts alike, so nested OUs are
            ' visited at any depth.
            AddOUtoTargetList(ChildNode) 'Recurse
        Next
    End Sub

    ''' <summary>
    ''' Returns True only when the node has at least one child and every child is checked; a node
    ''' with no children returns False because the loop never runs. The first unchecked child ends
    ''' the loop early.
    ''' </summary>
    Private Function AllChildsCheckedBelowNode(ByVal parentNode As TreeNode) As Boolean
        'This function checks that ALL nodes below this node are checked - if they are then we don't have to enumerate the children, just return the OU in the list - or the Group!
        Dim bAnswer As Boolean = False 'We asume that the answer is "No" until we see all nodes are checked
        For Each ChildNode As TreeNode In parentNode.Nodes
            If ChildNode.Checked Then
                bAnswer = True
            Else
                bAnswer = False
                Return bAnswer
            End If
        Next
        Return bAnswer
    End Function

    ''' <summary>
    ''' Example: "Computers (250)" splits at "(" into "Computers " and "250)", the last character is
    ''' dropped, and 250 is returned. The text needs exactly one opening bracket followed by digits
    ''' and one closing character, otherwise CInt throws.
    ''' </summary>
    Private Function GetNumberFromBrackets(ByVal sText As String) As Integer
        ' Returns the number from the string ("XXXXX (500):)
        Dim sArrayX() As String
        sArrayX = Split(sText, "(", -1, CompareMethod.Binary)
        Return CInt(sArrayX(1).Substring(0, sArrayX(1).Length - 1))
    End Function

    ''' <summary>
    ''' Adds the bracketed count of every checked "[USERS]" or "[COMPUTERS]" node at any depth to
    ''' the global counters, which the caller must zero beforehand. The numbers come from node text,
    ''' so they are the counts captured when the nodes were built, not a fresh query.
    ''' </summary>
    Private Sub CountUsersPCinTree(ByVal parentNode As TreeNode)
        'Here we Recurse and count the total users and computers, drive that to the various labels
        For Each ChildNode As TreeNode In parentNode.Nodes
            If ChildNode.Name.Substring(0, 7) = "[USERS]" AndAlso ChildNode.Checked Then
                Dim sArrayX() As String
                sArrayX = Split(ChildNode.Text, "(", -1, CompareMethod.Binary)
                sArrayX(1) = sArrayX(1).Substring(0, sArrayX(1).Length - 1)
                giOUusers = giOUusers + CInt(sArrayX(1))
            End If
            If ChildNode.Name.Substring(0, 11) = "[COMPUTERS]" AndAlso ChildNode.Checked Then
                Dim sArrayX() As String
                sArrayX = Split(ChildNode.Text, "(", -1, CompareMethod.Binary)
                sArrayX(1) = sArrayX(1).Substring(0, sArrayX(1).Length - 1)
                giOUcomputers = giOUcomputers + CInt(sArrayX(1))
            End If
            CountUsersPCinTree(ChildNode) 'Recurse
        Next
    End Sub

    ''' <summary>
    ''' Blocking every keystroke keeps the combo box text equal to one of the choices
    ''' butADindSearch_Click compares against.
    ''' </summary>
    Private Sub cmbADindSearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbADindSearch.KeyPress
        e.Handled = True 'Stop the user from editing the Combo Box
    End Sub

    Private Sub txtADindNameSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtADindNameSearch.KeyDown
        'If the user presses the ENTER(Return Key) run the Find Button
        If e.KeyCode = Keys.Enter Then
            ' The key event args are passed as the EventArgs the click handler expects; the
            ' handler uses neither its sender nor its args.
            butADindSearch_Click(Me, e)
        End If
    End Sub

    Private Sub txtADindNameSearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtADindNameSearch.KeyPress
        ' All five characters have meaning in an LDAP filter, and the search text is placed
        ' between "*" wildcards in the filters built by butADindSearch_Click. Each case shows the
        ' same warning and overwrites the keystroke's character.
        Select Case e.KeyChar
            Case "("c
                MsgBox("The following characters cannot be entered:" & vbNewLine & vbLf & "* ( ) / \" & vbNewLine & vbLf & "If you want to show all " & cmbADindSearch.Text & ", just leave the box empty and click Find.", MsgBoxStyle.Exclamation)
                e.KeyChar = ""
            Case ")"c
                MsgBox("The following characters cannot be entered:" & vbNewLine & vbLf & "* ( ) / \" & vbNewLine & vbLf & "If you want to show all " & cmbADindSearch.Text & ", just leave the box empty and click Find.", MsgBoxStyle.Exclamation)
                e.KeyChar = ""
            Case "*"c
                MsgBox("The following characters cannot be entered:" & vbNewLine & vbLf & "* ( ) / \" & vbNewLine & vbLf & "If you want to show all " & cmbADindSearch.Text & ", just leave the box empty and click Find.", MsgBoxStyle.Exclamation)
                e.KeyChar = ""
            Case "/"c
                MsgBox("The following characters cannot be entered:" & vbNewLine & vbLf & "* ( ) / \" & vbNewLine & vbLf & "If you want to show all " & cmbADindSearch.Text & ", just leave the box empty and click Find.", MsgBoxStyle.Exclamation)
                e.KeyChar = ""
            Case "\"c
                MsgBox("The following characters cannot be entered:" & vbNewLine & vbLf & "* ( ) / \" & vbNewLine & vbLf & "If you want to show all " & cmbADindSearch.Text & ", just leave the box empty and click Find.", MsgBoxStyle.Exclamation)
                e.KeyChar = ""
        End Select
    End Sub

    ''' <summary>
    ''' Clears the list, then builds a filter from the chosen search type. An empty text box means
    ''' list everything and asks for confirmation first; answering No leaves the list empty. A
    ''' non-empty term is escaped and wrapped in wildcards, e.g. "lab" gives
    ''' "(&amp;(objectCategory=Computer)(name=*lab*))", a contains-match. The add button caption is
    ''' set to the kind of result listed.
    ''' </summary>
    Private Sub butADindSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butADindSearch.Click
        lstViewADindividual.Items.Clear() 'Blank out the listing
        Me.Cursor = Cursors.WaitCursor

        Select Case cmbADindSearch.Text
            Case "Computers"
                If txtADindNameSearch.Text = "" Then
                    Dim msgReturn As MsgBoxResult = MsgBox("You have chosen to show all Computers from Active Directory.  This can take some time to process for large domains." & vbNewLine & "Are you sure you wish to Continue?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "EvraFen - Information")
                    If msgReturn = MsgBoxResult.Yes Then
                        ListComputersORUser("(objectCategory=Computer)", "Computers")
                        butADindividualAdd.Text = "Add Computer >"
                    End If
                Else
                    ListComputersORUser("(&(objectCategory=Computer)(name=*" & EscapeLdapFilterValue(txtADindNameSearch.Text.ToString) & "*))", "Computers")
                    butADindividualAdd.Text = "Add Computer >"
                End If
            Case "Users (Search via Name)"
                If txtADindNameSearch.Text = "" Then
                    Dim msgReturn As MsgBoxResult = MsgBox("You have chosen to show all Users from Active Directory.  This can take some time to process for large domains." & vbNewLine & "Are you sure you wish to Continue?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "EvraFen - Information")
                    If msgReturn = MsgBoxResult.Yes Then
                        ListComputersORUser("(&(objectCategory=Person)(objectClass=User))", "Users")
                        butADindividualAdd.Text = "Add User >"
                    End If
                Else
                    ListComputersORUser("(&(objectCategory=Person)(objectClass=User)(name=*" & EscapeLdapFilterValue(txtADindNameSearch.Text.ToString) & "*))", "Users")
                    butADindividualAdd.Text = "Add User >"
                End If
            ' Same filters as the name search, except that a non-empty term is matched against
            ' sAMAccountName instead of name.
            Case "Users (Search via Username)"
                If txtADindNameSearch.Text = "" Then
                    Dim msgReturn As MsgBoxResult = MsgBox("You have chosen to show all Users from Active Directory.  This can take some time to process for large domains." & vbNewLine & "Are you sure you wish to Continue?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "EvraFen - Information")
                    If msgReturn = MsgBoxResult.Yes Then
                        ListComputersORUser("(&(objectCategory=Person)(objectClass=User))", "Users")
                        butADindividualAdd.Text = "Add User >"
                    End If
                Else
                    ListComputersORUser("(&(objectCategory=Person)(objectClass=User)(sAMAccountName=*" & EscapeLdapFilterValue(txtADindNameSearch.Text.ToString) & "*))", "Users")
                    butADindividualAdd.Text = "Add User >"
                End If
        End Select
        ' The cursor is restored here; if the combo text matches none of the cases, only the
        ' clearing of the list has happened.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Searches the whole subtree under the current domain with sFilter and fills
    ''' lstViewADindividual with one row per result: name, description, domain and, for users,
    ''' sAMAccountName. A row that throws is logged and skipped while the rest continue; a failure
    ''' of the search itself goes to LogError. The Finally block always resets the progress bar and
    ''' status text and ends the list view update.
    ''' </summary>
    Private Sub ListComputersORUser(ByVal sFilter As String, ByVal sType As String)
        Dim iResultCount As Integer = 0
        Dim oDirEntry As DirectoryServices.DirectoryEntry
        Dim oDirSearcher As DirectoryServices.DirectorySearcher
        Dim srcResults As System.DirectoryServices.SearchResultCollection
        Try
            oDirEntry = New DirectoryServices.DirectoryEntry("LDAP://" & gsCurrentDomain)
            oDirSearcher = New DirectoryServices.DirectorySearcher(oDirEntry)
            With oDirSearcher
                .Filter = sFilter
                .PropertyNamesOnly = True
                .PropertiesToLoad.Add("Name")
                .PropertiesToLoad.Add("Description")
                .PropertiesToLoad.Add("sAMAccountName")
                .SizeLimit = 0 'Return all
                .PageSize = 250
                .SearchScope = DirectoryServices.SearchScope.Subtree
            End With
            WriteToDebugLog(oDirEntry.Path.ToString)

            srcResults = oDirSearcher.FindAll()
            iResultCount = srcResults.Count
            WriteToDebugLog("Count: " & iResultCount.ToString)

            ' The progress bar maximum is set to the result count, so each completed row advances
            ' it by one.
            ResetProgressBar(iResultCount)

            lblBottomStatus.Text = "Loading " & sType.ToString & " from " & gsCurrentDomain
            WriteToDebugLog("Loading " & sType.ToString & " from " & gsCurrentDomain)
            WriteToDebugLog("Filter Used: " & sFilter.ToString)
            ' BeginUpdate suspends list repainting while rows are added; the matching EndUpdate
            ' sits in Finally so the list is not left frozen when an exception escapes.
            lstViewADindividual.BeginUpdate()
            Me.Refresh()

            ' A zero count falls through. Both loops below are skipped because they need iResultCount
            ' > 0.
            If iResultCount = 0 Then
                WriteToDebugLog("No " & sType.ToString & " from " & gsCurrentDomain & " were located with the Search """ & txtADindNameSearch.Text.ToString & """")
                GeneralError("No " & sType.ToString & " from " & gsCurrentDomain & " were located with the Search """ & txtADindNameSearch.Text.ToString & """", "You can list all " & sType.ToString & " by leaving the Name box empty and clicking Find.  Your item should then be listed.")
            End If

            ' sType is expected to be "Computers" or "Users"; any other value loads nothing.
            Select Case sType
                Case "Computers"
                    ' ListView List Columns - Adding Computer: Name, Description, Domain, sAMAccount
                    If iResultCount > 0 Then
                        Dim sDescription As String
                        Dim iRowNumber As Integer
                        Dim lvRow As ListViewItem
                        ' Each row has its own Try, so one bad entry does not stop the listing.
                        For iRowNumber = 0 To iResultCount - 1
                            Try
                                WriteToDebugLog("[" & iRowNumber.ToString & "]")
                                WriteToDebugLog(srcResults(iRowNumber).GetDirectoryEntry.Path.ToString)
                                ' Name is the RDN, e.g. "CN=PC01", so Substring(3) drops "CN=" and
                                ' leaves "PC01"; the item gets image 4, which the mouse-down
                                ' handler reads to recognise computers.
                                WriteToDebugLog("Name: " & srcResults(iRowNumber).GetDirectoryEntry.Name.Substring(3))
                                'Add Computer Name
                                lvRow = lstViewADindividual.Items.Add(srcResults(iRowNumber).GetDirectoryEntry.Name.Substring(3), 4) 'picComputer
                                'Add Description
                                If srcResults(iRowNumber).GetDirectoryEntry.Properties("Description").Value = "" Then
                                    ' A missing Description compares equal to an empty string in
                                    ' Visual Basic, so accounts without one land here and get an
                                    ' empty column.
                                    lvRow.SubItems.Add("")
                                    WriteToDebugLog("Description Blank")
                                Else
                                    sDescription = srcResults(iRowNumber).GetDirectoryEntry.Properties("Description").Value.ToString
                                    lvRow.SubItems.Add(sDescription)
                                    WriteToDebugLog("Description: " & sDescription.ToString)
                                End If
                                'Add Domain
                                lvRow.SubItems.Add(gsCurrentDomain)
                                WriteToDebugLog("Domain: " & gsCurrentDomain.ToString)
                                WriteToDebugLog("Status Bar: [Current " & ToolStripProgressBar.Value.ToString & "/Will Be " & (ToolStripProgressBar.Value + 1).ToString & "] Max " & ToolStripProgressBar.Maximum.ToString)
                                ' The increment comes after the row is complete, so rows that
                                ' threw do not advance the bar.
                                ToolStripProgressBar.Value += 1
                            Catch exInner As Exception
                                WriteToDebugLog("Error Processing Computer: [" & iRowNumber.ToString & "] Error " & exInner.Message.ToString)
                            End Try
                        Next iRowNumber
                    End If
                Case "Users"
                    ' ListView List Columns - Adding User: Name, Description, Domain, sAMAccount
                    If iResultCount > 0 Then
                        Dim sDescription As String, sSAMAccountName As String
                        Dim iRowNumber As Integer
                        Dim lvRow As ListViewItem
                        For iRowNumber = 0 To iResultCount - 1
                            ' lvRow is reset each pass so the Catch below removes only a row
                            ' created in this iteration, never the previous one.
                            lvRow = Nothing
                            Try
                                WriteToDebugLog("[" & iRowNumber.ToString & "]")
                                WriteToDebugLog(srcResults(iRowNumber).GetDirectoryEntry.Path.ToString)
                                WriteToDebugLog("Name: " & srcResults(iRowNumber).GetDirectoryEntry.Name.Substring(3))
                                'Add Username
                                lvRow = lstViewADindividual.Items.Add(srcResults(iRowNumber).GetDirectoryEntry.Name.Substring(3), 5) 'picUser
                                'Add Description
                                If srcResults(iRowNumber).GetDirectoryEntry.Properties("Description").Value = "" Then
                                    lvRow.SubItems.Add("")
                                    WriteToDebugLog("Description Blank")
                                Else
                                    sDescription = srcResults(iRowNumber).GetDirectoryEntry.Properties("Description").Value.ToString
                                    lvRow.SubItems.Add(sDescription)
                                    WriteToDebugLog("Description: " & sDescription.ToString)
                                End If
                                'Add Domain
                                lvRow.SubItems.Add(gsCurrentDomain)
                                WriteToDebugLog("Domain: " & gsCurrentDomain.ToString)
                                'Add sAMAccount
                                sSAMAccountName = srcResults(iRowNumber).GetDirectoryEntry.Properties("sAMAccountName").Value.ToString
                                lvRow.SubItems.Add(sSAMAccountName)
                                WriteToDebugLog("sAMAccountName: " & sSAMAccountName.ToString)
                                WriteToDebugLog("Status Bar: [Current " & ToolStripProgressBar.Value.ToString & "/Will Be " & (ToolStripProgressBar.Value + 1).ToString & "] Max " & ToolStripProgressBar.Maximum.ToString)
                                ToolStripProgressBar.Value += 1
                            Catch exInner As Exception
                                WriteToDebugLog("Error Processing User: [" & iRowNumber.ToString & "] Error " & exInner.Message.ToString)
                                ' Removing the row keeps the list free of users with missing
                                ' columns.
                                If lvRow IsNot Nothing Then lvRow.Remove()
                            End Try
                        Next iRowNumber
                    End If
            End Select
            ' Leaving from inside Try still runs the Finally block.
            Exit Sub
        Catch ex As Exception
            LogError(ex, "ListComputersOrUsers", 101257, "An error occured during an Active Directory " & sType.ToString & " Query", False)
        Finally
            ToolStripProgressBar.Value = 0
            lblBottomStatus.Text = "Ready"
            lstViewADindividual.EndUpdate()
            oDirEntry = Nothing
            oDirSearcher = Nothing
            ' Results are disposed whether the search succeeded or not.
            If srcResults IsNot Nothing Then srcResults.Dispose()
            srcResults = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking a row behaves exactly like the Add button.
    ''' </summary>
    Private Sub lstViewADindividual_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstViewADindividual.DoubleClick
        butADindividualAdd_Click(Me, e)
    End Sub

    ''' <summary>
    ''' Configures the context menu entry for the row under the pointer: image 4 gives an "Add
    ''' Computer" entry and image 5 an "Add User" entry, while a click on empty space hides the add
    ''' entry. The show-members entry is hidden in every case.
    ''' </summary>
    Private Sub lstViewADindividual_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstViewADindividual.MouseDown
        Dim Item As ListViewItem = lstViewADindividual.GetItemAt(e.X, e.Y)
        If Item Is Nothing Then
            AddADContextMenu.Visible = False
            AddADContextMenuShowMembers.Visible = False
        Else
            ' ImageIndex is compared as text; a row with any other image leaves the add entry as
            ' it was.
            Select Case Item.ImageIndex.ToString
                Case "4"
                    ' SubItems(0) is the item's own text, which is the account name.
                    AddADContextMenu.Text = "Add Computer """ & Item.SubItems(0).Text & """ to Selected Targets"
                    AddADContextMenu.Image = ImageList.Images(4)
                    AddADContextMenu.Visible = True
                Case "5"
                    AddADContextMenu.Text = "Add User """ & Item.SubItems(0).Text & """ to Selected Targets"
                    AddADContextMenu.Image = ImageList.Images(5)
                    AddADContextMenu.Visible = True
            End Select
            AddADContextMenuShowMembers.Visible = False
        End If
    End Sub


#End Region


End Class
