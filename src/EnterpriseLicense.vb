Imports System.IO
Imports System.Xml

''' <summary>
''' License data is read from disk only in the constructor; the properties expose what was parsed
''' and can be overwritten by callers without any recheck.
''' </summary>
Public Class EnterpriseLicense
    Private mIsLicense As Boolean
    Private mCompanyName As String
    Private mImage As Image
    Private mExpireDateTime As DateTime
    Private mIsExpired As Boolean

    Public Property IsLicensed() As Boolean
        Get
            Return mIsLicense
        End Get
        Set(ByVal Value As Boolean)
            mIsLicense = Value
        End Set
    End Property

    Public Property CompanyName() As String
        Get
            Return mCompanyName
        End Get
        Set(ByVal Value As String)
            mCompanyName = Value
        End Set
    End Property

    Public Property CompanyLogoImage() As Image
        Get
            Return mImage
        End Get
        Set(ByVal Value As Image)
            mImage = Value
        End Set
    End Property

    Public Property ExpireDateTime() As Date
        Get
            Return mExpireDateTime
        End Get
        Set(ByVal Value As Date)
            mExpireDateTime = Value
        End Set
    End Property

    Public Property IsExpired() As Boolean
        Get
            Return mIsExpired
        End Get
        Set(ByVal Value As Boolean)
            mIsExpired = Value
        End Set
    End Property

    Public Sub New()
        Dim strRawText As String
        Dim strDecryptedEnterpriseLicense As String
        Dim strCyptoPassPhrase As String
        Dim strCyptoSaltValue As String
        Dim strCyptoHashAlgorithm As String
        Dim strCyptoPasswordIterations As Integer
        Dim strCyptoInitVector As String
        Dim strCyptoKeySize As Integer

        Try
            ' Without an Enterdata.lic file in the application folder nothing is set, so
            ' IsLicensed and IsExpired stay False, CompanyName and the logo stay Nothing and
            ' ExpireDateTime keeps its default.
            If File.Exists(My.Application.Info.DirectoryPath.ToString & "\Enterdata.lic") = True Then

                strRawText = File.ReadAllText(My.Application.Info.DirectoryPath.ToString & "\Enterdata.lic")

                'Begin Decrypt the EnterpriseLicense XML file
                strCyptoPassPhrase = "<PASSPHRASE>"
                strCyptoSaltValue = "<SALT_VALUE>"
                strCyptoHashAlgorithm = "SHA1"
                strCyptoPasswordIterations = 2
                strCyptoInitVector = "<INIT_VECTOR_16>"
                strCyptoKeySize = 256

                ' The file's whole text is decrypted with the settings above; the result must be
                ' XML with an EnterpriseLicense root, and any decryption or parse failure falls to
                ' the handler at the end.
                strDecryptedEnterpriseLicense = RijndaelSimple.Decrypt(strRawText, _
                                            strCyptoPassPhrase, _
                                            strCyptoSaltValue, _
                                            strCyptoHashAlgorithm, _
                                            strCyptoPasswordIterations, _
                                            strCyptoInitVector, _
                                            strCyptoKeySize)
                'End Decrypt the EnterpriseLicense XML file

                Dim xmlEnterpriseLicense As XmlDocument
                xmlEnterpriseLicense = New XmlDocument()
                xmlEnterpriseLicense.LoadXml(strDecryptedEnterpriseLicense)

                'Begin Parse the EnterpriseLicense XML File
                'Get the Company Name
                mCompanyName = xmlEnterpriseLicense.SelectSingleNode("EnterpriseLicense/CompanyName/text()").Value.ToString
                ' The title setting is overwritten only while it still holds its default text, so
                ' a title already changed by the user is kept.
                If My.Settings.AdvTitle = "Your Company Name" Then
                    My.Settings.AdvTitle = mCompanyName.ToString
                End If

                'Get the Company Logo Image
                Dim strImageBase64Encoded As String
                Dim imageBytes As Byte()
                Dim ms As MemoryStream
                strImageBase64Encoded = xmlEnterpriseLicense.SelectSingleNode("EnterpriseLicense/CompanyLogo/text()").Value
                imageBytes = Convert.FromBase64String(strImageBase64Encoded)
                ms = New MemoryStream(imageBytes, 0, imageBytes.Length)
                ' The MemoryStream is left open because an image loaded with Image.FromStream
                ' needs its stream for as long as the image is used.
                mImage = Image.FromStream(ms)

                'Get the Expiration Date
                Dim strBinaryExpirationDate As String
                Dim lngBinaryExpirationDate As Long
                Dim expirationDateTime As DateTime

                strBinaryExpirationDate = xmlEnterpriseLicense.SelectSingleNode("EnterpriseLicense/ExpireDate/text()").Value
                lngBinaryExpirationDate = Convert.ToInt64(strBinaryExpirationDate)
                ' ExpireDate holds the Int64 produced by DateTime.ToBinary, which FromBinary turns
                ' back into the same date including its Kind.
                expirationDateTime = DateTime.FromBinary(lngBinaryExpirationDate)

                ' The expiry is compared with local current time below, and a date equal to Now
                ' counts as not expired.
                mExpireDateTime = expirationDateTime

                'Set IsLicense = False if the EnterpriseLicense has expired.
                If expirationDateTime < Now() Then
                    mIsExpired = True
                    mIsLicense = False
                Else
                    mIsExpired = False
                    mIsLicense = True
                End If
                'End Parse the EnterpriseLicense XML File
                xmlEnterpriseLicense = Nothing
            End If
        Catch ex As Exception
            ' Any failure marks the license invalid and clears the name, but values parsed before
            ' the failure, such as the logo or the settings title, stay as set.
            mIsLicense = False
            mCompanyName = ""
        End Try
    End Sub
End Class
