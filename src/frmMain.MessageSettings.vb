' Adds to the frmMain form a public structure that gathers one message's identifiers, date and
' time strings, text, display flags, auto-close hours and minutes, and window rectangle into a
' single value.
Partial Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Declares "

#Region "   Class Level Scope "
    ''' <summary>
    ''' Being a value type, assigning or passing it ByVal copies every field, so changes to the copy
    ''' leave the original unchanged.
    ''' </summary>
    Public Structure MessageSettings
        Dim id As String
        Dim SyntaxVersion As String
        Dim sTime As String
        Dim sDate As String
        Dim RTF As String
        Dim Style As String
        Dim Appearance As String
        Dim Title As String
        Dim SoundCheck As Boolean
        Dim OnTopCheck As Boolean
        Dim Override As Boolean
        Dim AutoCloseCheck As Boolean
        Dim CloseHours As Integer
        Dim CloseMinutes As Integer
        Dim WindowRect As System.Drawing.Rectangle
    End Structure
#End Region
#End Region

End Class
