' A stand-in for System.DirectoryServices.DirectorySearcher, SearchScope, SearchResultCollection and SearchResult
' (ADSI's LDAP provider): an LDAP search under SearchRoot's entry with Filter (the outer parentheses may be left
' out), SearchScope, PropertiesToLoad (none: every attribute), PropertyNamesOnly and SizeLimit (0: no limit).
' PageSize is kept but no paged search is made: the stand-in's server (stubs/ldap) answers a search whole.
Public Enum SearchScope
    Base = 0
    OneLevel = 1
    Subtree = 2
End Enum

Public Class DirectorySearcher
    Public Property SearchRoot As DirectoryEntry
    Public Property Filter As String = "(objectClass=*)"
    Public ReadOnly Property PropertiesToLoad As New StringCollection
    Public Property PropertyNamesOnly As Boolean
    Public Property SizeLimit As Integer
    Public Property PageSize As Integer
    Public Property SearchScope As SearchScope = SearchScope.Subtree

    ''' <summary>As the form designer creates it: no search root.</summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal searchRoot As DirectoryEntry)
        Me.SearchRoot = searchRoot
    End Sub

    Public Function FindAll() As SearchResultCollection
        Dim attributes() As String = If(PropertiesToLoad.Count = 0, Nothing, PropertiesToLoad.Cast(Of String).ToArray())
        Dim sFilter As String = If(Filter.StartsWith("("), Filter, "(" & Filter & ")")
        Return New SearchResultCollection(Search(SearchRoot.DN, CInt(SearchScope), sFilter, attributes, PropertyNamesOnly, SizeLimit).Select(Function(e) New SearchResult(e.DN)).ToList())
    End Function

    ''' <summary>The first entry found, or Nothing.</summary>
    Public Function FindOne() As SearchResult
        Dim results As SearchResultCollection = FindAll()
        Return If(results.Count = 0, Nothing, results(0))
    End Function
End Class

Public Class SearchResultCollection
    Implements IDisposable
    Private ReadOnly Results As List(Of SearchResult)

    Friend Sub New(ByVal results As List(Of SearchResult))
        Me.Results = results
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return Results.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal index As Integer) As SearchResult
        Get
            Return Results(index)
        End Get
    End Property

    ''' <summary>Releases the results (ADSI's hold a search handle; these only a list).</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Results.Clear()
    End Sub
End Class

Public Class SearchResult
    Private ReadOnly DN As String

    Friend Sub New(ByVal dn As String)
        Me.DN = dn
    End Sub

    ''' <summary>The entry found, bound on its own (its Properties are read from the server).</summary>
    Public Function GetDirectoryEntry() As DirectoryEntry
        Return New DirectoryEntry(PathOf(DN))
    End Function
End Class
