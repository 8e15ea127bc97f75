''' <summary>
''' The class body is empty and declares no members or handlers.
''' </summary>
Public Class frmAddSite

End Class
