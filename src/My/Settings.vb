Namespace My

    Partial Friend NotInheritable Class MySettings

#If STUB_SETTINGS Then
        ''' <summary>
        ''' Off Windows the user-scoped settings are kept by the stand-in provider in stubs/, as Mono's own
        ''' LocalFileSettingsProvider does not write user.config.
        ''' </summary>
        Public Sub New()
            Dim provider As New UserFileSettingsProvider
            provider.Initialize("UserFileSettingsProvider", Nothing)
            Me.Providers.Add(provider)
            For Each p As Global.System.Configuration.SettingsProperty In Me.Properties
                p.Provider = provider
            Next
        End Sub
#End If
    End Class
End Namespace
