' A stand-in for the user.config persistence of System.Configuration's LocalFileSettingsProvider: Mono 6.8's
' Save writes an empty <userSettings /> (mono/mono#18950, #21426), so user-scoped settings never outlive the run.
' Defaults and application-scoped values still come from LocalFileSettingsProvider (the exe's .config); the
' user-scoped values are kept here in <LocalApplicationData>/<first part of the settings group>/user.config, in
' user.config's own layout.
Public Class UserFileSettingsProvider
    Inherits LocalFileSettingsProvider

    Private Shared Function FilePath(ByVal context As SettingsContext) As String
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), Split(CStr(context("GroupName")), ".")(0), "user.config")
    End Function

    Private Shared Function IsUserScoped(ByVal p As SettingsProperty) As Boolean
        Return p.Attributes(GetType(UserScopedSettingAttribute)) IsNot Nothing
    End Function

    Public Overrides Function GetPropertyValues(ByVal context As SettingsContext, ByVal properties As SettingsPropertyCollection) As SettingsPropertyValueCollection
        Dim values As SettingsPropertyValueCollection = MyBase.GetPropertyValues(context, properties)
        If File.Exists(FilePath(context)) Then
            Dim doc As New XmlDocument
            doc.Load(FilePath(context))
            For Each v As SettingsPropertyValue In values
                Dim node As XmlNode = doc.SelectSingleNode("/configuration/userSettings/*/setting[@name='" & v.Name & "']/value")
                If node IsNot Nothing AndAlso IsUserScoped(v.Property) Then
                    v.SerializedValue = node.InnerText
                    v.Deserialized = False
                End If
            Next
        End If
        Return values
    End Function

    Public Overrides Sub SetPropertyValues(ByVal context As SettingsContext, ByVal values As SettingsPropertyValueCollection)
        Dim doc As New XmlDocument
        Dim section As XmlNode = doc.AppendChild(doc.CreateElement("configuration")).AppendChild(doc.CreateElement("userSettings")).AppendChild(doc.CreateElement(CStr(context("GroupName"))))
        For Each v As SettingsPropertyValue In values
            If IsUserScoped(v.Property) Then
                Dim setting As XmlElement = CType(section.AppendChild(doc.CreateElement("setting")), XmlElement)
                setting.SetAttribute("name", v.Name)
                setting.SetAttribute("serializeAs", v.Property.SerializeAs.ToString)
                setting.AppendChild(doc.CreateElement("value")).InnerText = CStr(v.SerializedValue)
            End If
        Next
        Directory.CreateDirectory(Path.GetDirectoryName(FilePath(context)))
        doc.Save(FilePath(context))
    End Sub
End Class
