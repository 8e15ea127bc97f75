' A stand-in for System.DirectoryServices.DirectoryEntry, PropertyCollection and PropertyValueCollection (ADSI's
' LDAP provider), with ADSI's meanings of a path: LDAP://RootDSE is the root DSE, LDAP://<DN> that entry on the
' domain controller (a "/" in the DN written "\/"), LDAP://<DNS domain> that domain's root (example.local is
' DC=example,DC=local). Properties are read from the server on first use, every attribute, as ADSI's GetInfo does.
Imports Novell.Directory.Ldap

Public Class DirectoryEntry
    Private ReadOnly _Path As String
    Friend ReadOnly DN As String
    Private _Properties As PropertyCollection

    ''' <summary>As the form designer creates it: bound to no entry.</summary>
    Public Sub New()
        _Path = ""
    End Sub

    Public Sub New(ByVal path As String)
        _Path = path
        Dim target As String = path.Substring(If(path.StartsWith("LDAP://", StringComparison.OrdinalIgnoreCase), 7, 0))
        If target.Equals("RootDSE", StringComparison.OrdinalIgnoreCase) Then
            DN = ""
        ElseIf target.Contains("=") Then
            DN = target.Replace("\/", "/")
        Else
            DN = "DC=" & target.Replace(".", ",DC=")
        End If
    End Sub

    ''' <summary>A member that Invoke("Members") gave.</summary>
    Public Sub New(ByVal adsObject As Object)
        Me.New(DirectCast(adsObject, DirectoryEntry).Path)
    End Sub

    Public ReadOnly Property Path As String
        Get
            Return _Path
        End Get
    End Property

    ''' <summary>The relative name with its type, such as "CN=John Smith".</summary>
    Public ReadOnly Property Name As String
        Get
            Return Rdns(DN)(0)
        End Get
    End Property

    Public ReadOnly Property Properties As PropertyCollection
        Get
            If _Properties Is Nothing Then
                _Properties = New PropertyCollection(Search(DN, LdapConnection.SCOPE_BASE, "(objectClass=*)", Nothing, False, 0)(0))
            End If
            Return _Properties
        End Get
    End Property

    ''' <summary>"Members" (IADsGroup.Members): the group's members, each one for New DirectoryEntry(member).</summary>
    Public Function Invoke(ByVal methodName As String, ByVal ParamArray args() As Object) As Object
        If Not methodName.Equals("Members", StringComparison.OrdinalIgnoreCase) Then Throw New NotSupportedException("DirectoryEntry.Invoke(""" & methodName & """)")
        Dim members As New List(Of DirectoryEntry)
        For Each member As Object In Properties("member").Values
            members.Add(New DirectoryEntry(PathOf(CStr(member))))
        Next
        Return members
    End Function
End Class

''' <summary>An entry's attributes by name, any case; a name the entry lacks has no values.</summary>
Public Class PropertyCollection
    Private ReadOnly Values As New Dictionary(Of String, Object())(StringComparer.OrdinalIgnoreCase)

    Friend Sub New(ByVal entry As LdapEntry)
        For Each attribute As LdapAttribute In entry.getAttributeSet()
            If attribute.Name.Equals("objectGUID", StringComparison.OrdinalIgnoreCase) Then
                ' Octet strings are Byte(), as ADSI gives them.
                Values(attribute.Name) = attribute.ByteValueArray.Select(Function(v) CObj(ToBytes(v))).ToArray()
            Else
                Values(attribute.Name) = attribute.StringValueArray.Cast(Of Object).ToArray()
            End If
        Next
    End Sub

    Private Shared Function ToBytes(ByVal value() As SByte) As Byte()
        Dim bytes(value.Length - 1) As Byte
        Buffer.BlockCopy(value, 0, bytes, 0, value.Length)
        Return bytes
    End Function

    Default Public ReadOnly Property Item(ByVal propertyName As String) As PropertyValueCollection
        Get
            Dim found() As Object = Nothing
            Values.TryGetValue(propertyName, found)
            Return New PropertyValueCollection(If(found, New Object() {}))
        End Get
    End Property
End Class

''' <summary>One attribute's values: Value is the value itself, an Object() for several, Nothing for none.</summary>
Public Class PropertyValueCollection
    Friend ReadOnly Values() As Object

    Friend Sub New(ByVal values() As Object)
        Me.Values = values
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return Values.Length
        End Get
    End Property

    Public ReadOnly Property Value As Object
        Get
            Select Case Values.Length
                Case 0
                    Return Nothing
                Case 1
                    Return Values(0)
                Case Else
                    Return Values
            End Select
        End Get
    End Property
End Class
