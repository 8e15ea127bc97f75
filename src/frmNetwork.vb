''' <summary>
''' Declares frmNetwork with an empty body, adding no fields or methods.
''' </summary>
Public Class frmNetwork

End Class
