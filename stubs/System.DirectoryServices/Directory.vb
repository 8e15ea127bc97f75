' A stand-in for System.DirectoryServices (ADSI's LDAP provider): the LDAP work shared by DirectoryEntry and
' DirectorySearcher. It is done by Novell.Directory.Ldap (Mono's GAC) over one connection to the directory server
' named by the environment variable EVRAFEN_LDAP_SERVER (host or host:port), by default this machine's
' 127.0.0.1:389, where ADSI would locate a domain controller of the logon domain. The connection is closed when the
' process exits, before Mono ends its threads: Mono's abort of the library's reader thread, blocked in a socket
' receive, can be lost, and the process then waits for that thread for ever.
Imports Novell.Directory.Ldap

Friend Module Directory
    Private Connection As LdapConnection

    ''' <summary>The entries that an LDAP search returns, at most sizeLimit of them (0: no limit).</summary>
    Friend Function Search(ByVal baseDN As String, ByVal scope As Integer, ByVal filter As String, ByVal attributes() As String, ByVal typesOnly As Boolean, ByVal sizeLimit As Integer) As List(Of LdapEntry)
        If Connection Is Nothing OrElse Not Connection.Connected Then
            Dim server() As String = (If(Environment.GetEnvironmentVariable("EVRAFEN_LDAP_SERVER"), "127.0.0.1") & ":389").Split(":"c)
            Connection = New LdapConnection()
            Connection.Connect(server(0), CInt(server(1)))
            AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf Connection.Disconnect
        End If
        Dim constraints As New LdapSearchConstraints(Connection.SearchConstraints)
        constraints.MaxResults = sizeLimit
        Dim results As LdapSearchResults = Connection.Search(baseDN, scope, filter, attributes, typesOnly, constraints)
        Dim entries As New List(Of LdapEntry)
        While results.hasMore()
            Try
                entries.Add(results.next())
            Catch ex As LdapException When ex.ResultCode = LdapException.SIZE_LIMIT_EXCEEDED
                Exit While
            End Try
        End While
        Return entries
    End Function

    ''' <summary>
    ''' The ADsPath of the entry dn, with the attribute types upper-case as AD writes them and "/" escaped:
    ''' "cn=John Smith,cn=Users,dc=example,dc=local" gives "LDAP://CN=John Smith,CN=Users,DC=example,DC=local".
    ''' </summary>
    Friend Function PathOf(ByVal dn As String) As String
        Return "LDAP://" & String.Join(",", Rdns(dn)).Replace("/", "\/")
    End Function

    ''' <summary>The relative names of dn, the entry's own first, each with its attribute type upper-case.</summary>
    Friend Function Rdns(ByVal dn As String) As List(Of String)
        Dim parts As New List(Of String)
        Dim start As Integer = 0
        Dim i As Integer = 0
        Do While i <= dn.Length
            If i = dn.Length OrElse dn(i) = ","c Then
                Dim rdn As String = dn.Substring(start, i - start).Trim()
                Dim eq As Integer = rdn.IndexOf("="c)
                parts.Add(rdn.Substring(0, eq).ToUpperInvariant() & rdn.Substring(eq))
                start = i + 1
            ElseIf dn(i) = "\"c Then
                i += 1 ' the escaped character is part of the value
            End If
            i += 1
        Loop
        Return parts
    End Function
End Module
