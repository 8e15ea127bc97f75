''' <summary>
''' Holds a read-only record of one sent message: its identity, send date and time, RTF body,
''' display options, target and distribution node lists, and the sending computer and user. Every
''' value is supplied once through the constructor and then only exposed through read-only
''' properties, so the class does nothing beyond storing and returning what it was given. The two
''' node arrays are the exception to full immutability, because they are kept and returned by
''' reference.
''' </summary>
Public Class MessageLog
    Private mID As String
    Private mSyntaxVer As String
    ''' <summary>
    ''' Date and time are kept as the strings passed in and are never parsed, so their format is
    ''' whatever the caller used.
    ''' </summary>
    Private mDate As String
    Private mTime As String

    'Message Settings
    Private mRTF As String
    Private mOptStyle As String
    Private mOptAppearance As String
    Private mOptTitle As String
    Private mOptSoundCheck, mOptOnTopCheck, mOptOverrideCheck, mOptDisplayAtLogin As Boolean
    ''' <summary>
    ''' Stored as given; nothing here compares it with the current time.
    ''' </summary>
    Private mOptExpireDateTime As DateTime
    Private mOptDisplayCurrentLoggedOnUsers, mOptDisplayAtEveryLogin As Boolean
    Private mOptMessageDeliveryMode As String
    Private mOptAutoCloseCheck As Boolean
    ''' <summary>
    ''' Raw hour and minute counts with no range check, so 0 hours and 90 minutes is kept unchanged
    ''' rather than normalised.
    ''' </summary>
    Private mOptCloseHours, mOptCloseMinutes As Integer
    Private mOptWindow As Drawing.Rectangle

    ''' <summary>
    ''' Both arrays are the caller's own array objects, not copies.
    ''' </summary>
    Private mNodes() As TargetNode
    Private mDistNode() As DistNode

    Private mSendingComputer As String
    Private mSendingUser As String

    Public ReadOnly Property ID() As String
        Get
            Return mID
        End Get
    End Property
    Public ReadOnly Property SyntaxVer() As String
        Get
            Return mSyntaxVer
        End Get
    End Property
    Public ReadOnly Property DateSent() As String
        Get
            Return mDate
        End Get
    End Property
    Public ReadOnly Property TimeSent() As String
        Get
            Return mTime
        End Get
    End Property
    Public ReadOnly Property MessageRTF() As String
        Get
            Return mRTF
        End Get
    End Property
    Public ReadOnly Property Style() As String
        Get
            Return mOptStyle
        End Get
    End Property
    Public ReadOnly Property Appearance() As String
        Get
            Return mOptAppearance
        End Get
    End Property
    Public ReadOnly Property Title() As String
        Get
            Return mOptTitle
        End Get
    End Property
    Public ReadOnly Property SoundCheck() As Boolean
        Get
            Return mOptSoundCheck
        End Get
    End Property
    Public ReadOnly Property OnTopCheck() As Boolean
        Get
            Return mOptOnTopCheck
        End Get
    End Property
    Public ReadOnly Property OverrideCheck() As Boolean
        Get
            Return mOptOverrideCheck
        End Get
    End Property
    Public ReadOnly Property DisplayAtLogin() As Boolean
        Get
            Return mOptDisplayAtLogin
        End Get
    End Property
    Public ReadOnly Property ExpireDateTime() As DateTime
        Get
            Return mOptExpireDateTime
        End Get
    End Property
    Public ReadOnly Property DisplayForCurrentUsers() As Boolean
        Get
            Return mOptDisplayCurrentLoggedOnUsers
        End Get
    End Property
    Public ReadOnly Property DisplayAtEveryLogin() As Boolean
        Get
            Return mOptDisplayAtEveryLogin
        End Get
    End Property
    Public ReadOnly Property MessageDeliveryMode() As String
        Get
            Return mOptMessageDeliveryMode
        End Get
    End Property
    Public ReadOnly Property AutoCloseCheck() As Boolean
        Get
            Return mOptAutoCloseCheck
        End Get
    End Property
    Public ReadOnly Property CloseHours() As Integer
        Get
            Return mOptCloseHours
        End Get
    End Property
    Public ReadOnly Property CloseMinutes() As Integer
        Get
            Return mOptCloseMinutes
        End Get
    End Property
    Public ReadOnly Property WindowView() As Drawing.Rectangle
        Get
            Return mOptWindow
        End Get
    End Property

    ''' <summary>
    ''' Returns the stored array itself, so ReadOnly only stops the field being replaced; a caller
    ''' can still change elements, and every holder of this instance and the constructor's caller
    ''' see the change.
    ''' </summary>
    Public ReadOnly Property Nodes() As TargetNode()
        Get
            Return mNodes
        End Get
    End Property

    ''' <summary>
    ''' Shares its array by reference in the same way as Nodes.
    ''' </summary>
    Public ReadOnly Property DistributionDetails() As DistNode()
        Get
            Return mDistNode
        End Get
    End Property

    Public ReadOnly Property SendingComputer() As String
        Get
            Return mSendingComputer
        End Get
    End Property

    Public ReadOnly Property SendingUser() As String
        Get
            Return mSendingUser
        End Get
    End Property

    ''' <summary>
    ''' Sets every field in one pass, and there are no setters, so apart from array contents an
    ''' instance cannot change after this returns.
    ''' </summary>
    Public Sub New(ByVal sID As String, _
                   ByVal sSyntaxVer As String, _
                   ByVal sDate As String, _
                   ByVal sTime As String, _
                   ByVal sMessageRTF As String, _
                   ByVal sStyle As String, _
                   ByVal sAppearance As String, _
                   ByVal sTitle As String, _
                   ByVal bSoundCheck As Boolean, _
                   ByVal bOnTopCheck As Boolean, _
                   ByVal bOverrideCheck As Boolean, _
                   ByVal bDisplayAtLoginCheck As Boolean, _
                   ByVal dtExpireDateTime As DateTime, _
                   ByVal bDisplayCurrentUsers As Boolean, _
                   ByVal bDisplayAtEveryLogin As Boolean, _
                   ByVal sMessageDeliveryMode As String, _
                   ByVal bAutoCloseCheck As Boolean, _
                   ByVal iCloseHours As Integer, _
                   ByVal iCloseMinutes As Integer, _
                   ByVal rWindow As Drawing.Rectangle, _
                   ByVal nodes() As TargetNode, _
                   ByVal distnodes() As DistNode, _
                   ByVal sComputer As String, _
                   ByVal sUsername As String _
                   )

        ' Calling ToString on a String yields the same string, so the practical effect is that a
        ' Nothing value for any string parameter throws NullReferenceException and construction
        ' fails.
        mID = sID.ToString
        mSyntaxVer = sSyntaxVer.ToString
        mDate = sDate.ToString
        mTime = sTime.ToString
        mRTF = sMessageRTF.ToString
        mOptStyle = sStyle.ToString
        mOptAppearance = sAppearance.ToString
        mOptTitle = sTitle.ToString
        mOptSoundCheck = bSoundCheck
        mOptOnTopCheck = bOnTopCheck
        mOptOverrideCheck = bOverrideCheck
        mOptDisplayAtLogin = bDisplayAtLoginCheck
        ' DateTime is a structure, so this stores a copy of the value.
        mOptExpireDateTime = dtExpireDateTime
        mOptDisplayCurrentLoggedOnUsers = bDisplayCurrentUsers
        mOptDisplayAtEveryLogin = bDisplayAtEveryLogin
        mOptMessageDeliveryMode = sMessageDeliveryMode.ToString
        mOptAutoCloseCheck = bAutoCloseCheck
        mOptCloseHours = iCloseHours
        mOptCloseMinutes = iCloseMinutes
        ' Rectangle is a structure, so later changes to the caller's variable do not affect the
        ' stored window bounds.
        mOptWindow = rWindow

        ' The array parameters get no member access, so unlike the strings they may be Nothing,
        ' and the properties then return Nothing.
        mNodes = nodes
        mDistNode = distnodes

        ' The sender details go through the same ToString step, so they too must not be Nothing.
        mSendingComputer = sComputer.ToString
        mSendingUser = sUsername.ToString

    End Sub
End Class
