''' <summary>
''' One target of a message or a Predefined Group: the four columns of the target list.
''' </summary>
Public Class TargetNode
    ''' <summary>
    ''' These are plain backing fields, and each property reads and writes its own field with no
    ''' checks.
    ''' </summary>
    Private mName As String
    Private mType As String
    Private mDomain As String
    Private mDetail As String

    Public Property Name() As String
        Get
            Return Me.mName
        End Get
        Set(ByVal Value As String)
            Me.mName = Value
        End Set
    End Property

    Public Property Type() As String
        Get
            Return Me.mType
        End Get
        Set(ByVal Value As String)
            Me.mType = Value
        End Set
    End Property

    Public Property Domain() As String
        Get
            Return Me.mDomain
        End Get
        Set(ByVal Value As String)
            Me.mDomain = Value
        End Set
    End Property

    ''' <summary>
    ''' PredefinedGroup.SaveChanges writes this as the Detail element, after Name, Type and Domain.
    ''' </summary>
    Public Property Detail() As String
        Get
            Return Me.mDetail
        End Get
        Set(ByVal Value As String)
            Me.mDetail = Value
        End Set
    End Property

    ''' <summary>
    ''' Each argument is read through ToString, so passing Nothing throws NullReferenceException,
    ''' while the property setters accept Nothing.
    ''' </summary>
    Public Sub New(ByVal sName As String, ByVal sType As String, ByVal sDomain As String, ByVal sDetail As String)
        Me.mName = sName.ToString
        Me.mType = sType.ToString
        Me.mDomain = sDomain.ToString
        Me.mDetail = sDetail.ToString
    End Sub
End Class
