Imports Microsoft.Win32
Imports System.Security.Principal
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Public gsCurrentUserFullName As String = ""
    Public gbAutoSendMessage As Boolean = False

    'message area items
    Public gshapeRectangle As Rectangle = New Rectangle
    Public gshapeMiniRectangle As Rectangle = New Rectangle
    Public gRectTitle As Rectangle = New Rectangle
    Public gRectClose As Rectangle = New Rectangle
    Public gRectBody As Rectangle = New Rectangle
    Public gpenDashed As Pen = New Pen(Color.Green)

    'text message characters used
    Public giBalloonCharsUsed As Integer = 0
    Public giBalloonCharsMax As Integer = 255 ' default value

    'end user license and update site: URLs
    Public gsPurchaseURL As String = "http://www.vendor.example/EvraFen/purchase.html"
    Public gsLicenseURL As String = "http://www.vendor.example/EvraFen/licensing.htm"
    Public gsUpdatesURL As String = "http://www.vendor.example/EvraFen/updates/"
    Public gsMessageDeliveryModeExplained As String = "http://webform.vendor.example/MessageMode.aspx"

    'activate product
    Public giActivationAttempts As Integer = 0

    'client license keeper
    Public giACEclientsRegistered As Integer = 0 'the total amount of clients we are licensed for
    ''' <summary>
    ''' In VB the bound is the upper index, so this array holds 21 entries, 0 through 20.
    ''' </summary>
    Public gsClientPacks(20) As String

    'enterprise License
    Public gEntLicense As EnterpriseLicense = New EnterpriseLicense

    'log reader
    Public giLogShowSize As Integer = 20
    Public gsLogDisplaying As String = "NEWEST"

    'popup timer speed
    Public giPopUpSpeed As Integer = 10
    Public gdecTransPercentagePerMove As Decimal = 0

    'configuration
    Public gMulticastGroupAddress As IPAddress = IPAddress.Parse(My.Settings.MulticastIPAddress.ToString)
    ''' <summary>
    ''' These settings are read once, when the form is constructed and before InitializeComponent
    ''' runs. Later changes to My.Settings do not reach these fields on an existing form.
    ''' </summary>
    Public giUDPSourcePort As Integer = My.Settings.MulticastUDPSourcePort
    Public giUDPDestPort As Integer = My.Settings.MulticastUDPDestinationPort
    Public giMulticastTTL As Integer = My.Settings.MulticastUDPTTL
    Public giMaxPipesAllowed As Integer = My.Settings.MaxUnicastPipes
    Public giUnicastPipeCtr As Integer = 0

    Public gsMessageSyntax As String = "1.0.0.0"
    ''' <summary>
    ''' UnicodeEncoding is UTF-16 little-endian at two bytes per character, so 255 characters encode
    ''' to 510 bytes. Both ends must decode with the same encoding.
    ''' </summary>
    Public encoding As New System.Text.UnicodeEncoding
    Public gsComputerObjectGUID As String = "EMPTY"
    Public gsUserObjectGUID As String = "EMPTY"

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer created no components, so it is checked
        ' before disposal.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
