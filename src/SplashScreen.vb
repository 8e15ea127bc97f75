''' <summary>
''' On load, lblVersion shows "Version " followed by the application's version.
''' </summary>
Public NotInheritable Class SplashScreen

    Private Sub SplashScreen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lblVersion.Text = "Version " & My.Application.Info.Version.ToString
    End Sub
End Class
