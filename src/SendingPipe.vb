Imports System.IO
Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' One Unicast delivery of a message package to one target computer, run on its own thread.
'''
''' Wire format (TCP, to Target on TCPPort; the ACE Client stand-in in stubs/ follows it):
'''   sender   : one ASCII line "EVRAFEN &lt;md5&gt; &lt;length&gt;" ending in LF, where md5 is the
'''              package's MD5 as 32 lower-case hex digits and length its size in bytes,
'''              then exactly length bytes of the package (Package.xml).
'''   receiver : one ASCII line ending in LF, "OK &lt;md5&gt;" with the MD5 it computed over the
'''              bytes it received when that matches the sent one, otherwise "FAIL &lt;md5&gt;".
''' The message counts as received only when the answer is "OK" with the sender's MD5.
''' </summary>
Public Class SendingPipe
    Public sTarget As String
    Public iPort As Integer
    Public sError As String

    Private mPipeNumber As Integer
    Private mStream As MemoryStream
    Private mMD5 As String

    Public IsAvailable As Boolean = True
    Public UsingAThread As Boolean
    Public IsCompleted As Boolean
    Public ReceivedMessage As Boolean

    Public Property Target() As String
        Get
            Return Me.sTarget
        End Get
        Set(ByVal Value As String)
            Me.sTarget = Value
        End Set
    End Property

    Public Property TCPPort() As Integer
        Get
            Return Me.iPort
        End Get
        Set(ByVal Value As Integer)
            Me.iPort = Value
        End Set
    End Property

    Public ReadOnly Property ErrorMessage() As String
        Get
            Return Me.sError
        End Get
    End Property

    Public ReadOnly Property PipeNumber() As Integer
        Get
            Return Me.mPipeNumber
        End Get
    End Property

    Public Sub New(ByVal sTarget As String, ByVal iPipeNumber As Integer, ByVal mStream As MemoryStream, ByVal sMD5 As String)
        Me.sTarget = sTarget
        Me.mPipeNumber = iPipeNumber
        Me.mStream = mStream
        Me.mMD5 = sMD5
        Me.sError = ""
    End Sub

    ''' <summary>
    ''' Sends the package to Target and waits for the receiver's answer. Any failure leaves its
    ''' reason in sError.
    ''' </summary>
    Public Sub SendDistribution()
        Try
            If My.Settings.UnicastPingEnable = True Then
                Dim reply As System.Net.NetworkInformation.PingReply = New System.Net.NetworkInformation.Ping().Send(Me.sTarget, My.Settings.UnicastPingTimeoutMilliseconds)
                If reply.Status <> System.Net.NetworkInformation.IPStatus.Success Then
                    Me.sError = "The computer did not answer a ping (" & reply.Status.ToString & ")."
                    Exit Sub
                End If
            End If

            Dim bytes() As Byte = Me.mStream.ToArray()
            Using client As New TcpClient(Me.sTarget, Me.iPort)
                Dim netStream As NetworkStream = client.GetStream()
                Dim header() As Byte = Encoding.ASCII.GetBytes("EVRAFEN " & Me.mMD5 & " " & bytes.Length.ToString & vbLf)
                netStream.Write(header, 0, header.Length)
                netStream.Write(bytes, 0, bytes.Length)
                netStream.Flush()

                Dim answer As String = New StreamReader(netStream, Encoding.ASCII).ReadLine()
                If answer = "OK " & Me.mMD5 Then
                    Me.ReceivedMessage = True
                Else
                    Me.sError = "The ACE Client did not confirm the message (" & answer & ")."
                End If
            End Using
        Catch ex As Exception
            Me.sError = ex.Message
        Finally
            Me.IsCompleted = True
            Me.UsingAThread = False
        End Try
    End Sub
End Class
