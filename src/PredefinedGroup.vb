Imports System.Xml

''' <summary>
''' A Predefined Group as kept in its XML file in the group folder: the layout that
''' frmMain.CreatePredefinedGroup writes and LoadPredefinedGroup reads.
''' </summary>
Public Class PredefinedGroup
    Private mName As String
    Private mDescription As String
    Private mGUID As String
    ''' <summary>
    ''' OverWriteNodes replaces this array as a whole, and Nodes returns the array itself rather
    ''' than a copy.
    ''' </summary>
    Private mNodes() As TargetNode
    ''' <summary>
    ''' Only the constructor sets this, and SaveChanges writes the group to this path.
    ''' </summary>
    Private mFilePath As String

    Public Property Name() As String
        Get
            Return Me.mName
        End Get
        Set(ByVal Value As String)
            Me.mName = Value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return Me.mDescription
        End Get
        Set(ByVal Value As String)
            Me.mDescription = Value
        End Set
    End Property

    ''' <summary>
    ''' There is no setter, and SaveChanges writes no GUID element, so this value is not written
    ''' back to the file.
    ''' </summary>
    Public ReadOnly Property GUID() As String
        Get
            Return Me.mGUID
        End Get
    End Property

    Public ReadOnly Property Nodes() As TargetNode()
        Get
            Return Me.mNodes
        End Get
    End Property

    ''' <summary>
    ''' Each string argument is read through ToString, so Nothing for any of them throws
    ''' NullReferenceException; nodes is stored as given.
    ''' </summary>
    Public Sub New(ByVal sName As String, ByVal sDescription As String, ByVal sGUID As String, ByVal nodes() As TargetNode, ByVal sFilePath As String)
        Me.mName = sName.ToString
        Me.mDescription = sDescription.ToString
        Me.mGUID = sGUID.ToString
        Me.mNodes = nodes
        Me.mFilePath = sFilePath.ToString
    End Sub

    ''' <summary>
    ''' The rows of the list (Name, Type, Domain, Detail) become the group's targets.
    ''' </summary>
    Public Sub OverWriteNodes(ByVal lstView As System.Windows.Forms.ListView)
        ' An empty list gives an upper bound of -1 and so a zero-length array, not Nothing.
        Dim nodes(lstView.Items.Count - 1) As TargetNode
        For i As Integer = 0 To lstView.Items.Count - 1
            With lstView.Items(i)
                nodes(i) = New TargetNode(.SubItems(0).Text, .SubItems(1).Text, .SubItems(2).Text, .SubItems(3).Text)
            End With
        Next
        ' The array is assigned only after the loop, so a row with fewer than four sub-items
        ' throws before anything changes and the old nodes stay.
        Me.mNodes = nodes
    End Sub

    ''' <summary>
    ''' Writes the group back to its file. Returns False when the file could not be written.
    ''' </summary>
    Public Function SaveChanges() As Boolean
        Try
            ' With Nothing as the encoding the writer uses UTF-8, and an existing file at
            ' mFilePath is overwritten.
            Dim writer As New XmlTextWriter(Me.mFilePath, Nothing)
            writer.WriteStartDocument()
            writer.WriteStartElement("PredefinedGroup")
            writer.WriteElementString("Name", Me.mName)
            writer.WriteElementString("Description", Me.mDescription)
            writer.WriteStartElement("Nodes")
            ' If mNodes is Nothing this loop throws, and the Catch turns that into False.
            For Each node As TargetNode In Me.mNodes
                writer.WriteStartElement("Target")
                writer.WriteElementString("Name", node.Name)
                writer.WriteElementString("Type", node.Type)
                writer.WriteElementString("Domain", node.Domain)
                writer.WriteElementString("Detail", node.Detail)
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()
            writer.WriteEndElement()
            writer.WriteEndDocument()
            writer.Close()
            Return True
        Catch ex As Exception
            ' The exception is dropped, so callers learn only that saving failed.
            Return False
        End Try
    End Function
End Class
