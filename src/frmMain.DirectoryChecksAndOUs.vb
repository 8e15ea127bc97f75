' Queries Active Directory through System.DirectoryServices to confirm the logged-on user, to
' fetch objectGUIDs, to test group membership and to build the domain tree shown in TreeViewOUs.
' gsCurrentDomain is the search base for every domain-wide query. GetUserComputerObjectGuids fills
' gsUserObjectGUID and gsComputerObjectGUID, which IsUserComputerInGroup compares with member
' GUIDs from GetObjectGUID, so it has to run first. The refresh button adds a root node keyed by
' the domain DN. LoadOrganizationalUnits and LoadContainers then feed each DN to
' ChopUpOrganizationalUnits, which adds nodes through Add2TreeViewOU, and LoadUserComputerNumbers
' adds per-node counts that BeforeExpand fills on demand. Tree node keys are DNs, so Nodes.Find
' can locate a parent node from its DN.
Option Explicit On

Imports System.IO
Imports System.DirectoryServices

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "  Active Directory  "

    ''' <summary>
    ''' Returns True only when the current account's sAMAccountName is found under the current
    ''' domain, and stores the first match's Name in gsCurrentUserFullName. A zero count is raised
    ''' as an exception, so "not found" and a failed query both reach the catch, which logs and
    ''' returns False.
    ''' </summary>
    Private Function IsActiveDirectoryAvailable() As Boolean
        WriteToDebugLog("Function:  IsActiveDirectoryAvailable() Started")
        WriteToDebugLog("My.User.Name=" & My.User.Name.ToString)
        ' My.User.Name is expected in DOMAIN\account form, so element 1 of the split is the
        ' account name. With no backslash, Split returns one element and user(1) throws before the
        ' Try, so the exception reaches the caller instead of producing False.
        Dim user As String() = Split(My.User.Name, "\") ' The domain users logon name
        Dim sUsername As String = user(1) ' The domain users logon name
        Dim searchResultsCounter As Integer
        Dim searchResults As SearchResultCollection
        Dim dirEntry As DirectoryEntry
        Dim dirSearcher As DirectorySearcher

        Try
            WriteToDebugLog("sUsername=" & sUsername.ToString)

            ' Binding to the domain root makes the subtree search below cover the whole domain.
            dirEntry = New DirectoryEntry("LDAP://" & gsCurrentDomain) ' Use the current domain, it queries for the closest domain controller
            dirSearcher = New DirectorySearcher(dirEntry)
            With dirSearcher
                .Filter = "(&(objectCategory=User)(sAMAccountName=" & sUsername.ToString & "))"
                ' With PropertyNamesOnly set, results carry property names but not values, so
                ' values are later read through GetDirectoryEntry, which fetches the object
                ' itself.
                .PropertyNamesOnly = True
                .PropertiesToLoad.Add("Name")
                .SizeLimit = 0 ' all results
                ' A non-zero PageSize makes the search paged, so result sets larger than a single
                ' server page are still returned in full.
                .PageSize = 250
                .SearchScope = SearchScope.Subtree
            End With
            WriteToDebugLog("dirSearcher.Filter" & dirSearcher.Filter.ToString)
            searchResults = dirSearcher.FindAll
            searchResultsCounter = searchResults.Count
            WriteToDebugLog("Count=" & searchResultsCounter.ToString)
            Me.Refresh()

            ' Throwing here sends the empty result down the same path as a failed query, so the
            ' caller sees False in both cases.
            If searchResultsCounter = 0 Then
                Throw New Exception("The user " & sUsername.ToString & " was not located in Active Directory.")
            ElseIf searchResultsCounter > 0 Then ' should only be 1 result (preferably)
                ' Set the global users full name to match the NOTIFY CURRENT USER tick box
                gsCurrentUserFullName = searchResults.Item(0).GetDirectoryEntry.Properties("Name").Value.ToString
                WriteToDebugLog("gsCurrentUserFullName=" & gsCurrentUserFullName.ToString)
            End If
        Catch ex As Exception
            WriteToDebugLog("IsActiveDirectoryAvailable() ERRORED with: " & ex.Message.ToString)
            WriteToDebugLog("Function:  IsActiveDirectoryAvailable() is Returning: FALSE")
            Return False
        Finally
            ' The result collection is disposed only when FindAll got far enough to assign it; the
            ' null check covers exceptions thrown earlier, such as a failed bind.
            dirEntry = Nothing
            dirSearcher = Nothing
            If searchResults IsNot Nothing Then searchResults.Dispose()
            searchResults = Nothing
        End Try
        WriteToDebugLog("Function:  IsActiveDirectoryAvailable() is Returning: TRUE")
        Return True
    End Function

    ''' <summary>
    ''' Reads the member attribute of the group at sGroupDN and turns each member DN into a GUID
    ''' string through GetObjectGUID, which makes one extra LDAP query per member. Returns True on
    ''' the first GUID equal to gsComputerObjectGUID or gsUserObjectGUID. Returns False when there
    ''' is no match, no members, or an error, which is logged.
    ''' </summary>
    Private Function IsUserComputerInGroup(ByVal sGroupDN As String) As Boolean
        WriteToDebugLog("Function:  IsUserComputerInGroup() Started: sGroupDN=" & sGroupDN.ToString)
        Dim sMember As String
        Dim datum As Object
        Dim searchResults As SearchResult
        Dim dirEntry As DirectoryEntry
        Dim dirSearcher As DirectorySearcher

        WriteToDebugLog("Querying AD: " & sGroupDN)
        ' The DN is passed through FilterDNnonStandardCharacters before it is placed in the LDAP
        ' path, the same way GetObjectGUID treats its input.
        sGroupDN = FilterDNnonStandardCharacters(sGroupDN.ToString)
        Dim arrayListOfGuids As New ArrayList
        Try
            ' The base is the group object itself and no Filter is set, so the searcher's default
            ' filter applies and FindOne returns the object at the base.
            dirEntry = New DirectoryEntry("LDAP://" & sGroupDN.ToString) ' Use the current domain, it queries for the closest domain controller
            dirSearcher = New DirectorySearcher(dirEntry)
            With dirSearcher
                .PropertyNamesOnly = True
                .PropertiesToLoad.Add("member")
                .SizeLimit = 0 ' all results
                .PageSize = 250
                .SearchScope = SearchScope.Subtree
            End With
            searchResults = dirSearcher.FindOne

            If Not searchResults Is Nothing Then
                ' A PropertyValueCollection with one value returns a single string from Value, and
                ' with several it returns an object array. That is why there are two branches. An
                ' empty member list fits neither branch and leaves the GUID list empty.
                If searchResults.GetDirectoryEntry.Properties("member").Count = 1 Then
                    sMember = searchResults.GetDirectoryEntry.Properties("member").Value.ToString
                    arrayListOfGuids.Add(GetObjectGUID(sMember.ToString))
                End If
                If searchResults.GetDirectoryEntry.Properties("member").Count > 1 Then
                    ' Each element of the array is one member DN.
                    For Each datum In searchResults.GetDirectoryEntry.Properties("member").Value
                        sMember = CStr(datum)
                        arrayListOfGuids.Add(GetObjectGUID(sMember.ToString))
                    Next
                End If
                WriteToDebugLog("Comparing User/Computer ObjectGUID Match")
                WriteToDebugLog("       match?         gsComputerObjectGUID: " & gsComputerObjectGUID.ToString)
                WriteToDebugLog("       match?         gsUserObjectGUID: " & gsUserObjectGUID.ToString)
                ' Both sides of the comparison come from ByteArrayToStringObjectGUID, so a plain
                ' string equality is enough when the formats match.
                For Each sItem As String In arrayListOfGuids
                    WriteToDebugLog("sItem.ToString = " & sItem.ToString)
                    ' The computer GUID is checked before the user GUID, and either match ends the
                    ' search with True.
                    If sItem.ToString = gsComputerObjectGUID.ToString Then
                        WriteToDebugLog("COMPUTER MATCH FOUND!")
                        WriteToDebugLog("IsUserComputerInGroup() Returning: TRUE")
                        Return True
                    End If
                    If sItem.ToString = gsUserObjectGUID.ToString Then
                        WriteToDebugLog("USER MATCH FOUND!")
                        WriteToDebugLog("IsUserComputerInGroup() Returning: TRUE")
                        Return True
                    End If
                Next
            End If
        Catch ex As Exception
            ' After logging, control leaves the Try and falls through to the final Return False.
            LogError(ex, "IsUserComputerInGroup", 101286, "An error occured during an Active Directory Query", False)
        Finally
            dirEntry = Nothing
            dirSearcher = Nothing
            searchResults = Nothing
            sMember = Nothing
            datum = Nothing
        End Try
        WriteToDebugLog("IsUserComputerInGroup() Returning: FALSE")
        Return False
    End Function

    ''' <summary>
    ''' Binds to the object at sDN, reads its objectGUID bytes and formats them with
    ''' ByteArrayToStringObjectGUID. If FindOne finds nothing, if objectGUID does not hold exactly
    ''' one value, or if the query throws, the function returns "EMPTY". Errors are logged.
    ''' </summary>
    Private Function GetObjectGUID(ByVal sDN As String) As String
        WriteToDebugLog("Function:  GetObjectGUID(sDN = " & sDN.ToString & ") Started")
        Dim dirEntry As DirectoryEntry
        Dim dirSearcher As DirectorySearcher
        Dim searchResults As SearchResult
        ' Sentinel returned whenever no GUID is read. Callers compare it as an ordinary string.
        Dim sObjectGUID As String = "EMPTY"

        WriteToDebugLog("LDAP Query: " & sDN.ToString)
        sDN = FilterDNnonStandardCharacters(sDN.ToString)
        Try
            dirEntry = New DirectoryEntry("LDAP://" & sDN.ToString) ' Use the current domain, it queries for the closest domain controller
            dirSearcher = New DirectorySearcher(dirEntry)
            With dirSearcher
                .PropertyNamesOnly = True
                .PropertiesToLoad.Add("objectGUID")
                .SizeLimit = 0 ' all results
                .PageSize = 250
                .SearchScope = SearchScope.Subtree
            End With
            searchResults = dirSearcher.FindOne

            If Not searchResults Is Nothing Then
                WriteToDebugLog("Result IsNot Nothing")
                ' objectGUID is single-valued, so any count other than 1 is treated as "not
                ' located". The throw goes to the catch and the result stays "EMPTY".
                If searchResults.GetDirectoryEntry.Properties("objectGUID").Count = 1 Then
                    WriteToDebugLog("Result.GetDirectoryEntry.Properties(""objectGUID"").Count = 1")
                    ' The directory returns objectGUID as a 16-byte octet string, so DirectCast to
                    ' Byte() succeeds and the bytes are handed to the formatter.
                    sObjectGUID = ByteArrayToStringObjectGUID(DirectCast(searchResults.GetDirectoryEntry.Properties("objectGUID").Value, Byte()))
                Else
                    WriteToDebugLog("Result.GetDirectoryEntry.Properties(""objectGUID"").Count=" & searchResults.GetDirectoryEntry.Properties("objectGUID").Count.ToString)
                    Throw New Exception("The object sDN=" & sDN.ToString & " was not located in the Active Directory Query")
                End If
            End If
        Catch ex As Exception
            LogError(ex, "GetObjectGUID", 101294, "An error occured during an Active Directory Query for ObjectGuid", False)
        Finally
            dirEntry = Nothing
            dirSearcher = Nothing
            searchResults = Nothing
        End Try
        WriteToDebugLog("sObjectGUID to RETURN: " & sObjectGUID.ToString)
        Return sObjectGUID.ToString
    End Function

    ''' <summary>
    ''' Returns the distinguished name of the first group named exactly "EvraFen Authorised".
    ''' When the group is missing or the query fails, it returns the string "FAILED", never an empty
    ''' value.
    ''' </summary>
    Private Function IsAuthorisedGroupAvailable() As String
        ' Searches the whole domain subtree for groups with that exact name. If there are several
        ' matches, item 0 is used as the collection returns it, and nothing here sorts the
        ' results.
        WriteToDebugLog("Function:  IsAuthorisedGroupAvailable() Started")
        ' Determine if an authorization group is available
        Dim searchResultsCounter As Integer
        Dim searchResults As SearchResultCollection
        Dim dirEntry As DirectoryEntry
        Dim dirSearcher As DirectorySearcher
        Dim sReturnString As String

        Try
            WriteToDebugLog("LDAP Query: (&(objectCategory=Group)(name=EvraFen Authorised))")

            dirEntry = New DirectoryEntry("LDAP://" & gsCurrentDomain) ' Search the current domain, it queries for the closest domain controller
            dirSearcher = New DirectorySearcher(dirEntry)
            With dirSearcher
                .Filter = "(&(objectCategory=Group)(name=EvraFen Authorised))"
                .PropertyNamesOnly = True
                .PropertiesToLoad.Add("Name")
                .SizeLimit = 0 ' all results
                .PageSize = 250
                .SearchScope = SearchScope.Subtree
            End With
            searchResults = dirSearcher.FindAll
            searchResultsCounter = searchResults.Count
            WriteToDebugLog("Count = " & searchResultsCounter.ToString)
            If (searchResultsCounter = 0) Then
                ' Zero matches become an exception, so the catch logs them and execution falls
                ' through to the "FAILED" return.
                Throw New Exception("The Group 'EvraFen Authorised' was not located in Active Directory.")
            End If
            If (searchResultsCounter > 0) Then
                ' distinguishedName was not in PropertiesToLoad, but GetDirectoryEntry fetches it
                ' from the object itself.
                sReturnString = searchResults.Item(0).GetDirectoryEntry.Properties("distinguishedName").Value.ToString
                ' Returning inside the Try still runs the Finally, so the collection is disposed
                ' after the string has been taken from it.
                Return sReturnString
            End If
        Catch ex As Exception
            LogError(ex, "IsAuthorisedGroupAvailable", 101285, "An error occured during an Active Directory Query", False)
        Finally
            dirEntry = Nothing
            dirSearcher = Nothing
            If searchResults IsNot Nothing Then searchResults.Dispose()
            searchResults = Nothing
        End Try
        Return "FAILED"
    End Function

    ''' <summary>
    ''' Runs two searches on one searcher: first the user by sAMAccountName, then this computer by
    ''' name. Each stores the first match's objectGUID in a global. If the user search fails, the
    ''' computer search is skipped and gsComputerObjectGUID keeps whatever value it had.
    ''' </summary>
    Private Sub GetUserComputerObjectGuids()
        WriteToDebugLog("Function:  GetUserComputerObjectGuids() Started")
        Dim user As String() = Split(My.User.Name, "\") ' The domain users logon name
        ' The same DOMAIN\account split as IsActiveDirectoryAvailable, with the same need for a
        ' backslash in the name.
        Dim sUsername As String = user(1) ' The domain users logon name
        Dim searchResultsCounter As Integer
        Dim searchResults As SearchResultCollection
        Dim dirEntry As DirectoryEntry
        Dim dirSearcher As DirectorySearcher

        WriteToDebugLog("LDAP Query: (&(objectCategory=User)(sAMAccountName=" & sUsername.ToString & "))")

        Try
            'GET USER OBJECTGUID
            dirEntry = New DirectoryEntry("LDAP://" & gsCurrentDomain) ' Use the current domain, it queries for the closest domain controller
            dirSearcher = New DirectorySearcher(dirEntry)
            With dirSearcher
                .Filter = "(&(objectCategory=User)(sAMAccountName=" & sUsername.ToString & "))"
                .PropertyNamesOnly = True
                .PropertiesToLoad.Add("objectGUID")
                .SizeLimit = 0 ' all results
                .PageSize = 250
                .SearchScope = SearchScope.Subtree
            End With
            searchResults = dirSearcher.FindAll
            searchResultsCounter = searchResults.Count
            WriteToDebugLog("Query Count: " & searchResultsCounter.ToString)
            If searchResultsCounter = 0 Then
                Throw New Exception("The user " & sUsername.ToString & " was not located in Active Directory.")
            ElseIf searchResultsCounter > 0 Then ' should only be 1 result (preferably)
                gsUserObjectGUID = ByteArrayToStringObjectGUID(DirectCast(searchResults.Item(0).GetDirectoryEntry.Properties("objectGUID").Value, Byte()))
            End If
            'GET COMPUTER OBJECTGUID
            WriteToDebugLog("LDAP Query: (&(objectCategory=Computer)(name=" & My.Computer.Name.ToString & "))")

            ' The searcher is reused, so only the Filter really changes. The other settings are
            ' set again to the same values.
            With dirSearcher
                .Filter = "(&(objectCategory=Computer)(name=" & My.Computer.Name.ToString & "))"
                .PropertyNamesOnly = True
                .PropertiesToLoad.Add("objectGUID")
                .SizeLimit = 0 ' all results
                .PageSize = 250
                .SearchScope = SearchScope.Subtree
            End With
            ' The first collection must be disposed before the variable is reassigned, because the
            ' Finally only disposes whatever collection the variable holds at the end.
            searchResults.Dispose()
            searchResults = dirSearcher.FindAll
            searchResultsCounter = searchResults.Count
            WriteToDebugLog("Query Count: " & searchResultsCounter.ToString)
            If searchResultsCounter = 0 Then
                Throw New Exception("The computer " & My.Computer.Name.ToString & " was not located in Active Directory.")
            ElseIf searchResultsCounter > 0 Then ' should only be 1 result (preferably)
                gsComputerObjectGUID = ByteArrayToStringObjectGUID(DirectCast(searchResults.Item(0).GetDirectoryEntry.Properties("objectGUID").Value, Byte()))
            End If
        Catch ex As Exception
            LogError(ex, "GetUserComputerObjectGuids", 101287, "An error occured during an Active Directory Query for ObjectGuids", False)
        Finally
            dirEntry = Nothing
            dirSearcher = Nothing
            If searchResults IsNot Nothing Then searchResults.Dispose()
            searchResults = Nothing
            ' These logs run even after a failure, so they can show values left over from an
            ' earlier call.
            WriteToDebugLog("gsComputerObjectGUID: " & gsComputerObjectGUID.ToString)
            WriteToDebugLog("gsUserObjectGUID: " & gsUserObjectGUID.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a "[COMPUTERS]" or "[USERS]" node on its first expansion. The node name is the prefix
    ''' followed by a container DN. A one-level OrganizationalUnitQuery on that DN returns the
    ''' objects to add. The placeholder child is removed, one child is added for each result, and
    ''' the node is tagged so later expansions return at once.
    ''' </summary>
    Private Sub TreeViewOUs_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeViewOUs.BeforeExpand
        ' The tag set at the end of each branch marks a node as already filled, so it is not
        ' queried again.
        If e.Node.Tag = "ENDPOINT - Expanded" Then Exit Sub

        ' Substring(0, 11) needs a name at least 11 characters long.
        If e.Node.Name.ToString.Substring(0, 11) = "[COMPUTERS]" Then
            ' Example: "[COMPUTERS]OU=Sales,DC=ex,DC=local" gives "OU=Sales,DC=ex,DC=local".
            Dim nodeComputers As String = e.Node.Name.ToString.Substring(11, (e.Node.Name.ToString.Length - 11)) ' Remove the "[COMPUTERS]" prefix
            Dim oOUquery As New ActiveDirectory.OrganizationalUnitQuery(nodeComputers.ToString, "Computer", "ONELEVEL")
            Dim computer As String
            TreeViewOUs.BeginUpdate()
            ' Remove the dummy node, let it be overwritten
            Dim arrNodeHolder As TreeNode() = TreeViewOUs.Nodes.Find("COMPUTERHOLDERTOEXPAND" & nodeComputers.ToString, True)
            ' Nodes.Find with True searches the entire tree and returns every node with that key,
            ' so the placeholder is removed only when exactly one is found.
            If arrNodeHolder.Length = 1 Then
                arrNodeHolder(0).Remove()
            End If
            ' Add all the computers now and set the tag name
            For Each computer In oOUquery.arrListResults
                ' Each child's key is the computer name followed by the parent's key, which keeps
                ' keys distinct when the same name appears under different containers. Image index
                ' 4 is used for both states.
                e.Node.Nodes.Add((computer.ToString & e.Node.Name.ToString), computer.ToString, 4, 4)
                ' Change the tag name for the new computer objects to format COMPUTER:[NAME]
                Dim arrTempNode As TreeNode() = TreeViewOUs.Nodes.Find((computer.ToString & e.Node.Name.ToString), True)
                ' The tag stores the computer name after a "COMPUTER:" prefix for code that reads
                ' tags later.
                arrTempNode(0).Tag = ("COMPUTER:" & computer.ToString)
            Next
            TreeViewOUs.EndUpdate()
            ' Change the node tag so it doesn't get expanded again
            e.Node.Tag = "ENDPOINT - Expanded"
        End If

        ' This check runs even when the computers branch ran, but the two prefixes differ, so at
        ' most one branch acts on a given node.
        If e.Node.Name.ToString.Substring(0, 7) = "[USERS]" Then
            Dim nodeUsers As String = e.Node.Name.ToString.Substring(7, (e.Node.Name.ToString.Length - 7)) ' Remove the "[USERS]" prefix
            Dim oOUquery As New ActiveDirectory.OrganizationalUnitQuery(nodeUsers.ToString, "User", "ONELEVEL")
            Dim user As String
            Dim arrStrings As String()
            TreeViewOUs.BeginUpdate()
            ' Remove the dummy node, let it be overwritten
            Dim arrNodeHolder As TreeNode() = TreeViewOUs.Nodes.Find("USERHOLDERTOEXPAND" & nodeUsers.ToString, True)
            If arrNodeHolder.Length = 1 Then
                arrNodeHolder(0).Remove()
            End If
            ' Add all the users now and set the tag name
            For Each user In oOUquery.arrListResults
                ' Each result is expected as "name:DN". Only elements 0 and 1 are used: the
                ' display name and the DN.
                arrStrings = Split(user.ToString, ":") ' Array will be name(0), DN(1)
                e.Node.Nodes.Add((arrStrings(0).ToString & e.Node.Name.ToString), arrStrings(0).ToString, 3, 3)
                ' Change the tag name for the new user objects to format USER:[NAME]:[DN]
                Dim arrTempNode As TreeNode() = TreeViewOUs.Nodes.Find((arrStrings(0).ToString & e.Node.Name.ToString), True)
                ' The tag format is "USER:name:DN", so both the display name and the DN can be
                ' read back from the node.
                arrTempNode(0).Tag = ("USER:" & arrStrings(0).ToString & ":" & arrStrings(1).ToString)
            Next
            TreeViewOUs.EndUpdate()
            ' Change the node tag so it doesn't get expanded again
            e.Node.Tag = "ENDPOINT - Expanded"
        End If
    End Sub
#End Region

#Region "  Active Directory OUs  "

    ''' <summary>
    ''' Node 0 is the domain root built by the refresh handler. This button is enabled only after a
    ''' refresh succeeds.
    ''' </summary>
    Private Sub butOUsAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOUsAdd.Click
        ' Add the base node of the domain (DC=ad,DC=company,DC=com) to the targets list
        AddOUtoTargetList(TreeViewOUs.Nodes.Item(0))
    End Sub

    ''' <summary>
    ''' Rebuilds the whole tree. It resets the counters, adds the domain root, loads OUs and
    ''' containers, adds counts, then sorts the tree and expands the root.
    ''' </summary>
    Private Sub butOUrefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOUrefresh.Click
        Dim arrDomainParts As String()
        Dim intCounter As Integer = 0
        Dim sDN As String = ""
        Try
            ' Clear the tree and start over. Fully refresh all nodes
            TreeViewOUs.Nodes.Clear()
            ' The user label is updated only in Multicast mode, which matches
            ' LoadUserComputerNumbers counting users only in that mode.
            giOUusers = 0
            giOUcomputers = 0
            If My.Settings.MessageDelivery = "Multicast" Then lblADOUSelectedUsers.Text = giOUusers.ToString & " - Users"
            lblADOUSelectedPCs.Text = giOUcomputers.ToString & " - Computers"
            lblADOUnotes.Visible = False
            Cursor = Cursors.WaitCursor
            TreeViewOUs.BeginUpdate()

            ' Build the top level of the domain:
            arrDomainParts = Split(gsCurrentDomain, ".")
            intCounter = UBound(arrDomainParts)
            ' Walks the domain labels from last to first, adding ",DC=label" to the front each
            ' time. For "ad.example.com" the string grows to ",DC=com", then ",DC=example,DC=com",
            ' then ",DC=ad,DC=example,DC=com".
            Do While intCounter >= 0
                arrDomainParts(intCounter) = ",DC=" + arrDomainParts(intCounter)
                sDN = arrDomainParts(intCounter) & sDN
                intCounter = (intCounter - 1)
            Loop
            ' Drops the leading comma, giving "DC=ad,DC=example,DC=com". This matches the trailing
            ' DC part of every DN, so Add2TreeViewOU finds this node as the top parent.
            sDN = sDN.Substring(1, sDN.Length - 1)
            ' The root's key is the domain DN and its text is the dotted domain name. Everything
            ' added later hangs beneath it.
            TreeViewOUs.Nodes.Add(sDN.ToString, gsCurrentDomain.ToString, 0)
            LoadOrganizationalUnits()
            LoadContainers()
            ' giOUctr was set by LoadOrganizationalUnits to the OU count plus two, so this line
            ' relies on the OU load running first.
            ResetProgressBar(giOUctr)
            ' Counting starts from the root, and the recursion covers every node that exists once
            ' the OUs and containers are loaded.
            LoadUserComputerNumbers(TreeViewOUs.Nodes(0))
            ToolStripProgressBar.Value = 0
            lblBottomStatus.Text = "Ready"

            ' Sorting happens while updates are still suspended. Expand comes after EndUpdate, so
            ' the user sees the sorted first level.
            TreeViewOUs.Sort()
            TreeViewOUs.EndUpdate()
            Cursor = Cursors.Default
            TreeViewOUs.Nodes.Item(0).Expand()
            butOUsAdd.Enabled = True
        Catch ex As Exception
            LogError(ex, "butOUrefresh_Click", 101249, "An error occured during Active Directory Organizational Unit Setup", False)
        End Try
    End Sub

    ''' <summary>
    ''' Finds every OU under the domain and passes each DN to ChopUpOrganizationalUnits. That method
    ''' adds any missing ancestor before the node itself, so the order in which the server returns
    ''' results does not matter.
    ''' </summary>
    Sub LoadOrganizationalUnits()
        Dim iUbound As Integer
        Dim searchResults As SearchResultCollection
        Dim dirEntry As DirectoryEntry
        Dim dirSearcher As DirectorySearcher
        Dim sPath As String
        Dim intloop1 As Integer
        Try
            sPath = "LDAP://" & gsCurrentDomain
            dirEntry = New DirectoryEntry(sPath)
            dirSearcher = New DirectorySearcher(dirEntry)
            With dirSearcher
                .Filter = "objectCategory=organizationalUnit"
                .PropertyNamesOnly = True
                .PropertiesToLoad.Add("name")
                .PropertiesToLoad.Add("distinguishedName")
                .PropertiesToLoad.Add("ou")
                .SizeLimit = 0 ' all results
                .PageSize = 250
                .SearchScope = SearchScope.Subtree
            End With
            searchResults = dirSearcher.FindAll
            iUbound = searchResults.Count
            ' This total is reused by the refresh handler as the progress range for the counting
            ' pass.
            giOUctr = (iUbound + 2)
            ResetProgressBar(iUbound)
            lblBottomStatus.Text = "Loading Organizational Units"
            Me.Refresh()

            ' An empty result only warns the user. The tree keeps just its root, and the refresh
            ' goes on.
            If iUbound = 0 Then
                GeneralError("No Organizational Units were located within the current domain (" & gsCurrentDomain.ToString & ")", "Make sure Organizational Units exist in this domain and check with your System Administrator if you have permission to read them.")
            ElseIf iUbound > 0 Then
                For intloop1 = 0 To (iUbound - 1)
                    ChopUpOrganizationalUnits(CStr(searchResults.Item(intloop1).GetDirectoryEntry.Properties("distinguishedName").Value))
                    ToolStripProgressBar.Value += 1
                Next
            End If

            dirEntry = Nothing
            dirSearcher = Nothing
        Catch ex As Exception
            LogError(ex, "LoadOrganizationalUnits", 101250, "An error occured during an Active Directory Organizational Unit Query", False)
        Finally
            ' The progress bar and status reset in the Finally, so they also return to idle after
            ' an error.
            ToolStripProgressBar.Value = 0
            lblBottomStatus.Text = "Ready"
            If searchResults IsNot Nothing Then searchResults.Dispose()
            searchResults = Nothing
            dirEntry = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Runs two searches on one searcher, for containers named "Computers" and then "Users"
    ''' anywhere in the domain, and adds each DN to the tree through ChopUpOrganizationalUnits.
    ''' Their CN= parts get the container image in Add2TreeViewOU.
    ''' </summary>
    Public Sub LoadContainers()
        Dim iUbound As Integer
        Dim searchResults As SearchResultCollection
        Dim dirEntry As DirectoryEntry
        Dim dirSearcher As DirectorySearcher
        Dim sPath As String
        Dim intCtr1 As Integer
        Try
            'First we load all computers 
            sPath = "LDAP://" & gsCurrentDomain
            dirEntry = New DirectoryEntry(sPath)
            dirSearcher = New DirectorySearcher(dirEntry)
            With dirSearcher
                .Filter = "(&(objectCategory=container)(name=Computers))"
                .PropertyNamesOnly = True
                .PropertiesToLoad.Add("name")
                .PropertiesToLoad.Add("distinguishedName")
                .SizeLimit = 0 ' all results
                .PageSize = 250
                .SearchScope = SearchScope.Subtree
            End With
            searchResults = dirSearcher.FindAll
            iUbound = searchResults.Count
            ResetProgressBar(iUbound)
            lblBottomStatus.Text = "Loading Computers Container"
            Me.Refresh()

            ' A missing container only warns the user. The users search still runs afterwards.
            If iUbound = 0 Then
                GeneralError("No 'Computer' Container was located with a search of Active Directory", "The Computer container will not be available for selection.")
            ElseIf iUbound > 0 Then
                For intCtr1 = 0 To (iUbound - 1)
                    ChopUpOrganizationalUnits(CStr(searchResults.Item(intCtr1).GetDirectoryEntry.Properties("distinguishedName").Value))
                    ToolStripProgressBar.Value += 1
                Next
            End If

            'now we load all users 
            With dirSearcher
                .Filter = "(&(objectCategory=container)(name=Users))"
                .PropertyNamesOnly = True
                .PropertiesToLoad.Add("name")
                .PropertiesToLoad.Add("distinguishedName")
                .SizeLimit = 0 ' all results
                .PageSize = 250
                .SearchScope = SearchScope.Subtree
            End With
            ' The first collection is disposed before the variable is reassigned, because only the
            ' last collection reaches the Finally.
            searchResults.Dispose()
            searchResults = dirSearcher.FindAll
            iUbound = searchResults.Count
            ResetProgressBar(iUbound)
            lblBottomStatus.Text = "Loading Users Container"
            Me.Refresh()

            ' Same non-fatal handling as the Computers search above.
            If iUbound = 0 Then
                GeneralError("No 'Users' Container was located with a search of Active Directory", "The Users container will not be available for selection.")
            ElseIf iUbound > 0 Then
                For intCtr1 = 0 To (iUbound - 1)
                    ChopUpOrganizationalUnits(CStr(searchResults.Item(intCtr1).GetDirectoryEntry.Properties("distinguishedName").Value))
                    ToolStripProgressBar.Value += 1
                Next
            End If

            dirEntry = Nothing
            dirSearcher = Nothing
        Catch ex As Exception
            LogError(ex, "LoadContainers", 101253, "An error occured during an Active Directory Container Query", False)
        Finally
            ToolStripProgressBar.Value = 0
            lblBottomStatus.Text = "Ready"
            If searchResults IsNot Nothing Then searchResults.Dispose()
            searchResults = Nothing
            dirEntry = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Splits a DN on commas and walks it from the DC end toward the leaf. It first builds the
    ''' domain DN, then adds each OU or CN level under the previous one. Example: "OU=TEST
    ''' OU,OU=SALES,DC=EXAMPLE,DC=LOCAL" gives parent "DC=EXAMPLE,DC=LOCAL", adds SALES under it,
    ''' then adds TEST OU under "OU=SALES,DC=EXAMPLE,DC=LOCAL".
    ''' </summary>
    Public Sub ChopUpOrganizationalUnits(ByVal sDN As String)
        Dim arrStr As String()
        Dim sBefore As String = ""
        Dim sAfter As String = ""
        Dim intUbound As Integer = 0
        Try
            ' We get a distinguished name in the form ie:OU=TEST OU,OU=SALES,OU=DEPARTMENTS,DC=EXAMPLE,DC=LOCAL
            ' FIRST replace any commas that are 'encoded', that is 'escaped' with the \ character, otherwise they will disrupt
            ' the organization of the tree nodes once split from commas.
            sDN = sDN.Replace("\,", "\QQQ/")
            ' The split is on plain commas. After masking, only unescaped separators remain.
            arrStr = Split(sDN, ",", -1, CompareMethod.Text)
            intUbound = UBound(arrStr)
            Do While intUbound >= 0
                ' Change the \QQQ/ back to \, inside the node (not in DN though)
                If arrStr(intUbound).Contains("\QQQ/") Then
                    ' The escaped comma is restored in the element, so the node key and its text
                    ' hold the real "\," form.
                    arrStr(intUbound) = arrStr(intUbound).Replace("\QQQ/", "\,")
                End If

                ' Every element must be at least three characters long for Substring(0, 3).
                If arrStr(intUbound).Substring(0, 3) = "DC=" Then
                    ' Format the sBefore to be equal the whole DN excluding the first CN|OU=.* part when we reach the DC boundary because
                    ' the domain container is already present in the treeviewOUUsers (how can you create a computer or user account if the domain itself doesn't exist)
                    sAfter = arrStr(intUbound).ToString & "," & sAfter
                    'Now if we are not at the top of the tree add another node
                    If (arrStr(intUbound - 1).Substring(0, 3) <> "DC=") Then
                        'Remove the last "," so the OUs are handled properly
                        sAfter = sAfter.Substring(0, sAfter.Length - 1)
                        ' When the next element is not a DC part, the DC suffix is complete. The
                        ' trailing comma is dropped and the suffix becomes the first parent key,
                        ' matching the root node's key.
                        sBefore = sAfter
                    End If
                Else
                    ' The parent key sBefore already exists, either as the root or as the node
                    ' added in the previous step, so Add2TreeViewOU can find it.
                    Add2TreeViewOU(sBefore, arrStr(intUbound))
                    ' Each added element is put in front of sBefore, so sBefore stays equal to the
                    ' DN of the node just added.
                    sBefore = arrStr(intUbound).ToString & "," & sBefore
                End If
                intUbound = (intUbound - 1)
            Loop
        Catch ex As Exception
            LogError(ex, "ChopUpOrganizationalUnits", 101251, "An error occured during Creation of OrganizationalUnits", False)
        End Try
    End Sub

    ' Input a node of the form CN=xxx,OU=fu bar,DC=domain,DC=ending to the treeview
    Public Sub Add2TreeViewOU(ByVal sParentOU As String, ByVal sNewOU As String)
        ' Adds a child whose key is the full DN "OU=name,parent" or "CN=name,parent" and whose
        ' text is the bare name. An existing key is skipped, and prefixes other than OU= and CN=
        ' are ignored.
        Try
            If (sNewOU.Substring(0, 3) = "OU=") Then
                sNewOU = sNewOU.Substring(3)
                ' Skipping keys that already exist lets many DNs share ancestors without creating
                ' duplicate nodes.
                If DoesNodeExistInTree(TreeViewOUs, "OU=" & sNewOU & "," & sParentOU) = False Then
                    ' If the parent key is missing, Find returns an empty array and arrNode(0)
                    ' throws. The catch then logs the node and its parent.
                    Dim arrNode As TreeNode() = TreeViewOUs.Nodes.Find(sParentOU, True)
                    ' OU nodes use image index 1 and container nodes use index 2.
                    arrNode(0).Nodes.Add(("OU=" & sNewOU & "," & sParentOU), sNewOU.ToString, 1, 1)
                End If
            ElseIf sNewOU.Substring(0, 3) = "CN=" Then
                sNewOU = sNewOU.Substring(3)
                If DoesNodeExistInTree(TreeViewOUs, "CN=" & sNewOU & "," & sParentOU) = False Then
                    Dim arrNode As TreeNode() = TreeViewOUs.Nodes.Find(sParentOU, True)
                    arrNode(0).Nodes.Add(("CN=" & sNewOU & "," & sParentOU), sNewOU.ToString, 2, 2)
                End If
            End If
        Catch ex As Exception
            LogError(ex, "Add2TreeViewOU", 101252, "An error occured adding a node to the tree. The details are below:" & vbNewLine & "Node: " & sNewOU.ToString & vbNewLine & "Key: CN=" & sNewOU.ToString & "," & sParentOU.ToString & vbNewLine & "Parent OU: " & sParentOU.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Recursively visits every node under parentNode, but not parentNode itself. For each node not
    ''' tagged "ENDPOINT" it counts computers, and users in Multicast mode, under that node's DN
    ''' using HowManyInADQuery, and passes each count to Add2TreeViewUsersOrComputers.
    ''' </summary>
    Private Sub LoadUserComputerNumbers(ByVal parentNode As TreeNode)
        Dim iNumOfNodes As Integer = 0 ' Holds number of users or computers in the Nodes underneath
        For Each Node As TreeNode In parentNode.Nodes
            If Not Node.Tag = "ENDPOINT" Then
                If My.Settings.MessageDelivery.ToString = "Multicast" Then
                    iNumOfNodes = 0 ' Reset the counter
                    ' Node.Name is the node's DN key, so the count is scoped to that OU or
                    ' container.
                    iNumOfNodes = HowManyInADQuery("(&(objectClass=User)(objectCategory=Person))", Node.Name)
                    Add2TreeViewUsersOrComputers("USERS", iNumOfNodes, Node.Name)
                End If
                iNumOfNodes = 0 ' Reset the counter
                iNumOfNodes = HowManyInADQuery("objectCategory=Computer", Node.Name)
                Add2TreeViewUsersOrComputers("COMPUTERS", iNumOfNodes, Node.Name)
            End If
            ' Repainting after each node keeps the form responsive while many LDAP counts run one
            ' after another.
            Refresh()
            LoadUserComputerNumbers(Node)
        Next
    End Sub
#End Region

#Region "   Variables and Setup of GUI Form      "

#End Region

End Class
