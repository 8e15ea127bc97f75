''' <summary>
''' Holds three strings, a name, a result and a detail, which the constructor sets together and
''' plain properties expose and change afterwards. The constructor calls ToString on each argument,
''' so passing Nothing for any of them throws instead of storing a null.
''' </summary>
Public Class DistNode
    Private mName As String
    Private mResult As String
    Private mDetail As String

    Public Property Name() As String
        Get
            Return Me.mName
        End Get
        Set(ByVal Value As String)
            Me.mName = Value
        End Set
    End Property

    Public Property Result() As String
        Get
            Return Me.mResult
        End Get
        Set(ByVal Value As String)
            Me.mResult = Value
        End Set
    End Property

    Public Property Detail() As String
        Get
            Return Me.mDetail
        End Get
        Set(ByVal Value As String)
            Me.mDetail = Value
        End Set
    End Property

    Public Sub New(ByVal sName As String, ByVal sResult As String, ByVal sDetail As String)
        Me.mName = sName.ToString
        Me.mResult = sResult.ToString
        Me.mDetail = sDetail.ToString
    End Sub
End Class
