' A stand-in for System.Management (WMI), which Mono does not implement. Only the members EvraFen calls.
' Win32_ComputerSystem.Domain: the DNS domain of this machine (the part of its fully qualified host name, as the
' resolver (hosts file) gives it for the host name, after the first dot, as `hostname -d` prints it; empty when
' the name has none).
' Win32_LogicalDisk.VolumeSerialNumber: the root file system's id (statfs f_fsid, its two 32-bit words xor-ed)
' as 8 upper-case hex digits, as Windows writes a volume serial.

''' <summary>A WMI query for all instances of one class.</summary>
Public Class SelectQuery
    Friend ClassName As String

    Public Sub New(ByVal className As String)
        Me.ClassName = className
    End Sub
End Class

''' <summary>One instance of a WMI class; its properties by name.</summary>
Public Class ManagementObject
    Private ReadOnly Properties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

    Friend Sub New(ByVal name As String, ByVal value As Object)
        Properties(name) = value
    End Sub

    Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
        Get
            Return Properties(propertyName)
        End Get
    End Property
End Class

''' <summary>Runs a WMI query (a "SELECT * FROM Class" string or a SelectQuery) against this machine.</summary>
Public Class ManagementObjectSearcher
    Implements IDisposable

    Private ReadOnly ClassName As String

    Public Sub New(ByVal queryString As String)
        ClassName = queryString.Substring(queryString.ToUpperInvariant().LastIndexOf(" FROM ") + 6).Trim()
    End Sub

    Public Sub New(ByVal query As SelectQuery)
        ClassName = query.ClassName
    End Sub

    Private Declare Function statfs Lib "libc" (ByVal path As String, ByVal buf As Byte()) As Integer
    Private Declare Function gethostbyname Lib "libc" (ByVal name As String) As IntPtr

    Public Function [Get]() As ManagementObject()
        Select Case ClassName.ToLowerInvariant()
            Case "win32_computersystem"
                Dim host As String = Net.Dns.GetHostName()
                Dim he As IntPtr = gethostbyname(host) ' struct hostent: h_name (the full name) comes first
                Dim fqdn As String = If(he = IntPtr.Zero, host, Runtime.InteropServices.Marshal.PtrToStringAnsi(Runtime.InteropServices.Marshal.ReadIntPtr(he)))
                Return {New ManagementObject("Domain", If(fqdn.Contains("."), fqdn.Substring(fqdn.IndexOf(".") + 1), ""))}
            Case "win32_logicaldisk"
                Dim buf(255) As Byte ' struct statfs (64-bit Linux): f_fsid at byte 56
                If statfs("/", buf) <> 0 Then Throw New ComponentModel.Win32Exception()
                Dim fsid As UInteger = BitConverter.ToUInt32(buf, 56) Xor BitConverter.ToUInt32(buf, 60)
                Return {New ManagementObject("VolumeSerialNumber", fsid.ToString("X8"))}
        End Select
        Throw New ArgumentException("Invalid class: " & ClassName)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class
