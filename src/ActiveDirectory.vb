Imports System.DirectoryServices ' The namespace for ActiveDirectory Objects

''' <summary>
''' Groups three nested query classes; the outer class holds no state of its own and its constructor
''' does nothing.
''' </summary>
Public Class ActiveDirectory
    'This object represents a site
    Public Class Site
        ''' <summary>
        ''' Site keeps its directory handles as caller-set properties, and Subnets reads only
        ''' dsConfigSearcher, so that searcher must be assigned, with a filter that finds the site
        ''' object, before Subnets is called.
        ''' </summary>
        Private _deBase As DirectoryEntry
        Private _dsConfigSearcher As DirectorySearcher
        Private _deConfigContainer As DirectoryEntry
        Private _LDAPSitePath As String = ("")
        Private _sName As String = ("")
        Private _rSearchResult As SearchResult
        ''' <summary>
        ''' Starts empty and is only appended to by Subnets, so names accumulate across calls until
        ''' a caller replaces the list through the property.
        ''' </summary>
        Private _arrListSubnets As ArrayList = New ArrayList

        Public Property arrListSubnets() As ArrayList
            Get
                Return Me._arrListSubnets
            End Get
            Set(ByVal Value As ArrayList)
                Me._arrListSubnets = Value
            End Set
        End Property

        Public Property rSearchResult() As SearchResult
            Get
                Return Me._rSearchResult
            End Get
            Set(ByVal Value As SearchResult)
                Me._rSearchResult = Value
            End Set
        End Property

        Public Property LDAPSitePath() As String
            Get
                Return Me._LDAPSitePath
            End Get
            Set(ByVal Value As String)
                Me._LDAPSitePath = Value
            End Set
        End Property

        Public Property sName() As String
            Get
                Return Me._sName
            End Get
            Set(ByVal Value As String)
                Me._sName = Value
            End Set
        End Property

        Public Property deBase() As DirectoryEntry
            Get
                Return Me._deBase
            End Get
            Set(ByVal Value As DirectoryEntry)
                Me._deBase = Value
            End Set
        End Property

        Public Property deConfigContainer() As DirectoryEntry
            Get
                Return Me._deConfigContainer
            End Get
            Set(ByVal Value As DirectoryEntry)
                Me._deConfigContainer = Value
            End Set
        End Property

        Public Property dsConfigSearcher() As DirectorySearcher
            Get
                Return Me._dsConfigSearcher
            End Get
            Set(ByVal Value As DirectorySearcher)
                Me._dsConfigSearcher = Value
            End Set
        End Property

        '----------------------This Subroutine Populates arrListSubnets with the subnets from the specified site
        Public Sub Subnets()
            'Retrieve the entries for the site's subnets
            Dim o As Object
            Dim sSubnet As String
            Dim arrSubnet() As String

            ' FindOne takes the first match of the root and filter the caller put on
            ' dsConfigSearcher; the result is held in rSearchResult only while this method runs.
            Me.rSearchResult = Me.dsConfigSearcher.FindOne()
            'Determine if the entry has a subnets
            If Me.rSearchResult.GetDirectoryEntry.Properties("siteObjectBL").Value Is Nothing Then
                ' A site object without siteObjectBL back-links gets this single marker string in
                ' place of subnet names, so a count of one does not by itself mean one subnet.
                Me.arrListSubnets.Add("No Subnets in Site")
            Else
                ' A directory property returns a single String when it holds one value and an
                ' array when it holds several, so the two shapes are handled separately.
                If Me.rSearchResult.GetDirectoryEntry.Properties("siteObjectBL").Value.GetType.ToString = "System.String" Then
                    sSubnet = CStr(Me.rSearchResult.GetDirectoryEntry.Properties("siteObjectBL").Value)
                    arrSubnet = Split(sSubnet, ",")
                    Me.arrListSubnets.Add(arrSubnet(0).Substring(3))
                Else
                    For Each o In DirectCast(Me.rSearchResult.GetDirectoryEntry.Properties("siteObjectBL").Value, IEnumerable)
                        sSubnet = CStr(o)
                        arrSubnet = Split(sSubnet, ",")
                        Me.arrListSubnets.Add(arrSubnet(0).Substring(3))
                    Next
                End If
            End If
            ' Clears the shared search result so the property does not keep pointing at the last
            ' site read.
            Me.rSearchResult = Nothing
        End Sub
        '------------------------End Function Subnets

        Public Sub New()
        End Sub
    End Class

    'This object represents an ActiveDirectory object query
    Public Class ObjectQuery
        ''' <summary>
        ''' Filled by the constructor, either from the group's members or from a primary-group
        ''' search; if a query fails part way, the list keeps what was gathered and is left
        ''' unsorted.
        ''' </summary>
        Private _arrListResults As ArrayList = New ArrayList
        Private _sDistinguishedName As String
        Private _sObjectCategory As String

        Public Property arrListResults() As ArrayList
            Get
                Return Me._arrListResults
            End Get
            Set(ByVal Value As ArrayList)
                Me._arrListResults = Value
            End Set
        End Property

        Public Property sDistinguishedName() As String
            Get
                Return Me._sDistinguishedName
            End Get
            Set(ByVal Value As String)
                Me._sDistinguishedName = Value
            End Set
        End Property

        Public Property sObjectCategory() As String
            Get
                Return Me._sObjectCategory
            End Get
            Set(ByVal Value As String)
                Me._sObjectCategory = Value
            End Set
        End Property

        'Used to sort the _arrListResults in alphabetical order
        Public Sub SortResultsAlphabetically()
            ' ArrayList.Sort uses the default comparer, which orders the string entries here by
            ' current-culture comparison.
            Me.arrListResults.Sort()
        End Sub

        'Instantiate the Object
        Public Sub New(ByVal sDN As String, ByVal sCategory As String)
            'Query for all of the Objects of sCategory in the Group sDN
            Dim deGroup As DirectoryEntry
            Dim deMember As DirectoryEntry
            Dim om As Object
            Dim sMember As String
            Dim arrCN() As String

            ' Both arguments must be non-null, since ToString on Nothing throws before any query
            ' runs.
            Me.sDistinguishedName = sDN.ToString
            Me.sObjectCategory = sCategory.ToString

            'Text the Special Groups
            Dim arrGroup() As String
            ' The group name comes from the first RDN minus its three-character prefix, e.g.
            ' "CN=Domain Users,CN=Users,DC=x" gives "Domain Users"; the comparisons below are
            ' exact and case-sensitive.
            arrGroup = Split(sDN.ToString, ",")
            If arrGroup(0).Substring(3) = "Domain Users" Then
                ' These four groups are resolved by primaryGroupID instead of the Members
                ' enumeration, because accounts whose primary group is one of them are not listed
                ' in that group's member attribute; the constructor returns at once, so sorting
                ' happens inside SpecialGroupQuery.
                SpecialGroupQuery("513", sCategory.ToString)
                Exit Sub
            End If
            If arrGroup(0).Substring(3) = "Domain Computers" Then
                SpecialGroupQuery("515", sCategory.ToString)
                Exit Sub
            End If
            If arrGroup(0).Substring(3) = "Domain Controllers" Then
                SpecialGroupQuery("516", sCategory.ToString)
                Exit Sub
            End If
            If arrGroup(0).Substring(3) = "Domain Guests" Then
                SpecialGroupQuery("514", sCategory.ToString)
                Exit Sub
            End If

            'Get All of the Objects
            Try
                'Get all members of the DL
                deGroup = New DirectoryEntry("LDAP://" & sDN.ToString)

                ' Invoke("Members") calls the group's ADSI Members method, and each enumerated
                ' native object is wrapped in a DirectoryEntry to read its properties.
                For Each om In DirectCast(deGroup.Invoke("Members"), IEnumerable)
                    'Add all the member objects to _arrListResults
                    deMember = New DirectoryEntry(om)
                    ' objectCategory holds a DN such as "CN=Person,CN=Schema,...", so it is
                    ' lowercased and searched for sCategory, which must therefore be lowercase to
                    ' match; a member without objectCategory throws, ending the loop and going to
                    ' the handler below.
                    If deMember.Properties("objectCategory").Value.ToString.ToLower.Contains(sCategory) Then
                        sMember = deMember.Properties("distinguishedName").Value.ToString
                        arrCN = Split(sMember, ",")
                        ' Same leaf-name extraction as for the group: the member DN's first RDN
                        ' without its three-character prefix.
                        Me.arrListResults.Add(arrCN(0).Substring(3))
                    End If
                Next
                'Sort the final results
                Me.arrListResults.Sort()

            Catch ex As Exception
                ' Errors are logged rather than rethrown, so the caller gets an object whose list
                ' holds whatever was collected before the failure.
                frmMain.LogError(ex, "EvraFen.ActiveDirectory.ObjectQuery", 101288, "An error occured during an Active Directory Object Query", False)
            Finally
                deGroup = Nothing
                arrCN = Nothing
                sMember = Nothing
            End Try
            '------------------end query for members
        End Sub

        ''' <summary>
        ''' Searches the whole domain named by frmMain.gsCurrentDomain for objects of sCategory
        ''' whose primaryGroupID equals the given value, adding each name to the shared list and
        ''' then sorting it.
        ''' </summary>
        Private Sub SpecialGroupQuery(ByVal sPrimaryGroupID As String, ByVal sCategory As String)
            Dim iResultCount As Integer = 0 'Holds Search Results Count
            Dim deDomain As DirectoryEntry
            Dim dsSearcher As DirectorySearcher
            Dim rsResultSet As SearchResultCollection
            Try
                deDomain = New DirectoryEntry("LDAP://" & frmMain.gsCurrentDomain)

                dsSearcher = New DirectorySearcher(deDomain)
                With dsSearcher

                    ' Both values go into the LDAP filter as given, e.g. ("513", "user") gives
                    ' "(&(objectCategory=user)(primaryGroupID=513))".
                    .Filter = "(&(objectCategory=" & sCategory.ToString & ")(primaryGroupID=" & sPrimaryGroupID.ToString & "))"
                    ' Only attribute names come back with each result; the name is read afterwards
                    ' through GetDirectoryEntry, not from the result's property values.
                    .PropertyNamesOnly = True
                    .PropertiesToLoad.Add("Name")
                    ' A zero size limit together with a page size makes the search paged, so
                    ' results beyond the server's per-query maximum are still returned, 250 per
                    ' page.
                    .SizeLimit = 0
                    .PageSize = 250
                    .SearchScope = DirectoryServices.SearchScope.Subtree
                End With
                rsResultSet = dsSearcher.FindAll
                iResultCount = rsResultSet.Count 'Do This just once

                'Loop through results
                If iResultCount > 0 Then
                    For i As Integer = 0 To iResultCount - 1
                        ' A failure on one entry is written to the debug log with its index and
                        ' the loop moves on, so one unreadable object does not end the list; Name
                        ' is the RDN, e.g. "CN=Jo" becomes "Jo".
                        Try

                            'Add the User to the List DAL
                            Me.arrListResults.Add(rsResultSet.Item(i).GetDirectoryEntry.Name.Substring(3))
                        Catch ex As Exception
                            frmMain.WriteToDebugLog("Error Processing " & sCategory.ToString & ": [" & i.ToString & "]" & " Error " & ex.Message.ToString)
                        End Try
                    Next i
                End If

                'Sort the final results
                Me.arrListResults.Sort()

            Catch ex As Exception
                frmMain.LogError(ex, "EvraFen.ActiveDirectory.SpecialGroupQuery", 101289, "An error occured during an Active Directory Query", False)
            Finally
                deDomain = Nothing
                dsSearcher = Nothing
                ' The result collection holds unmanaged search resources and is disposed whether
                ' or not the search succeeded; the null check covers a failure before FindAll
                ' returned.
                If rsResultSet IsNot Nothing Then rsResultSet.Dispose()
                rsResultSet = Nothing
            End Try
        End Sub

    End Class
    'End Object ObjectQuery

    Public Class OrganizationalUnitQuery
        Private _arrListResults As ArrayList = New ArrayList
        Private _sDistinguishedName As String
        Private _sObjectCategory As String

        Public Property arrListResults() As ArrayList
            Get
                Return Me._arrListResults
            End Get
            Set(ByVal Value As ArrayList)
                Me._arrListResults = Value
            End Set
        End Property

        Public Property sDistinguishedName() As String
            Get
                Return Me._sDistinguishedName
            End Get
            Set(ByVal Value As String)
                Me._sDistinguishedName = Value
            End Set
        End Property

        Public Property sObjectCategory() As String
            Get
                Return Me._sObjectCategory
            End Get
            Set(ByVal Value As String)
                Me._sObjectCategory = Value
            End Set
        End Property

        'Instantiate the Object
        Public Sub New(ByVal sDN As String, ByVal sCategory As String, ByVal sScope As String)
            'Do a Query Depending on Category and Scope
            Dim iResultCount As Integer = 0 'Holds Search Results Count
            Dim deOU As DirectoryEntry
            Dim dsOUSearcher As DirectorySearcher
            Dim rsOuResult As SearchResultCollection
            Dim strObjectName As String

            'Write to the debug log
            frmMain.WriteToDebugLog("Function:  OrganizationalUnitQuery.New() Started: sDN=" & sDN.ToString & " sCategory=" & sCategory.ToString & " sScope=" & sScope.ToString)

            ' The raw DN is stored first and replaced by the filtered DN inside the Try, so if
            ' filtering throws the property keeps the unfiltered value.
            Me.sDistinguishedName = sDN.ToString
            Me.sObjectCategory = sCategory.ToString

            Try

                'Filter the DN String of any non-standard characters
                Me.sDistinguishedName = frmMain.FilterDNnonStandardCharacters(Me.sDistinguishedName.ToString)


                'Open an Active Directory Entry
                deOU = New DirectoryEntry("LDAP://" & Me.sDistinguishedName)

                'Do the Active Directory Query
                dsOUSearcher = New DirectorySearcher(deOU)
                With dsOUSearcher
                    ' sObjectCategory goes straight into the filter and is later compared
                    ' case-sensitively with "Computer" and "User", so only those two spellings add
                    ' anything to the list.
                    .Filter = "(objectCategory=" & Me.sObjectCategory.ToString & ")"
                    .PropertyNamesOnly = True
                    .PropertiesToLoad.Add("Name")
                    .SizeLimit = 0
                    .PageSize = 250
                    ' OneLevel is the default; the Select below widens it to Subtree only for
                    ' "ALL", and any other scope text, lowercase included, keeps the one-level
                    ' search.
                    .SearchScope = DirectoryServices.SearchScope.OneLevel
                End With
                Select Case sScope
                    Case "ONELEVEL"
                        dsOUSearcher.SearchScope = DirectoryServices.SearchScope.OneLevel
                    Case "ALL"
                        dsOUSearcher.SearchScope = DirectoryServices.SearchScope.Subtree
                End Select
                If Me.sObjectCategory = "User" Then
                    ' Users also load their account name, since each user is stored together with
                    ' it.
                    dsOUSearcher.PropertiesToLoad.Add("sAMAccountName")
                End If

                rsOuResult = dsOUSearcher.FindAll
                iResultCount = rsOuResult.Count 'Do This Just Once - Improves Performance

                'Loop thru results
                If iResultCount > 0 Then
                    For i As Integer = 0 To iResultCount - 1
                        'Add object to the result collection
                        Try
                            ' Takes the entry's RDN without its three-character prefix, e.g.
                            ' "CN=Jo Smith" becomes "Jo Smith"; the length argument runs it to the
                            ' end of the string.
                            strObjectName = rsOuResult.Item(i).GetDirectoryEntry.Name.ToString.Substring(3, (rsOuResult.Item(i).GetDirectoryEntry.Name.Length - 3))
                            If Me.sObjectCategory = "Computer" Then
                                _arrListResults.Add(strObjectName)
                            End If
                            ' Users are stored as "name:sAMAccountName", e.g. "Jo Smith:jsmith",
                            ' and users without an account name are left out entirely.
                            If Me.sObjectCategory = "User" Then
                                'Add the object and the samAccountname to the list
                                If rsOuResult.Item(i).GetDirectoryEntry.Properties("sAMAccountName").Value Is Nothing Then
                                    'Do Not Add the object login
                                Else
                                    strObjectName = strObjectName & ":" & rsOuResult.Item(i).GetDirectoryEntry.Properties("sAMAccountName").Value.ToString
                                    _arrListResults.Add(strObjectName)
                                End If
                            End If


                        Catch ex As Exception
                            ' A bad entry is logged with its index and skipped while the rest are
                            ' still processed; unlike ObjectQuery, this list is never sorted.
                            frmMain.WriteToDebugLog("Error Processing " & Me.sObjectCategory & " in " & Me.sDistinguishedName.ToString & ": [" & i.ToString & "]" & " Error " & ex.Message.ToString)
                        End Try
                    Next i
                End If

            Catch ex As Exception
                ' Failures opening the OU or running the search are logged instead of thrown,
                ' leaving the list empty.
                frmMain.LogError(ex, "EvraFen.ActiveDirectory.OrganizationalUnitQuery", 101290, "An error occured during an Active Directory Organizational Unit Query", False)
            Finally
                deOU = Nothing
                dsOUSearcher = Nothing
                ' The check is needed because an earlier exception can leave rsOuResult unset;
                ' Dispose frees the search's unmanaged resources.
                If rsOuResult IsNot Nothing Then rsOuResult.Dispose()
                rsOuResult = Nothing
            End Try
        End Sub
        '------------------------End Public function Organizational Unit Query

    End Class
    'End Object OrganizationalUnitQuery


    Public Sub New()
    End Sub
End Class
'End Object ActiveDirectory
