''' <summary>
''' A stand-in for the ACE Client, the program on each target computer that receives EvraFen's
''' messages. It receives for real and keeps each package it got, so a send can be read back.
'''
''' Command line:
'''   mono AceClient.exe --out DIR [--multicast [GROUP[:PORT]]] [--unicast ADDRESS[:PORT] ...]
'''   --multicast  join GROUP on loopback (interface 127.0.0.1), port bound with address reuse;
'''                default 239.1.2.3:7070 (MulticastIPAddress / MulticastUDPDestinationPort).
'''   --unicast    one or more addresses to listen on with TCP; port default 7072 (UnicastTCPPort).
'''   With neither option it serves the multicast default and unicast 0.0.0.0:7072.
''' Runs until killed.
'''
''' What it keeps:
'''   DIR/&lt;where&gt;/&lt;GUID&gt;.xml   the package (Package.xml) as received
'''   DIR/received.log        one line per package, written at once:
'''                           "&lt;where&gt; &lt;GUID&gt; &lt;title&gt; &lt;segments&gt; MD5 OK|BAD"
''' where is "multicast" or, for unicast, the local address the connection came in on; title is
''' AlertPackage/Options/Title of the package ("-" if it can't be read); segments is 1 for unicast.
''' </summary>
Module AceClient
    Private outDir As String
    Private logLock As New Object

    Sub Main(ByVal args() As String)
        Dim multicast As String = Nothing
        Dim unicast As New List(Of String)
        Dim opt As String = ""
        For Each a As String In args
            Select Case a
                Case "--out", "--unicast"
                    opt = a
                Case "--multicast"
                    opt = a
                    multicast = "239.1.2.3"
                Case Else
                    If opt = "--out" Then outDir = a
                    If opt = "--multicast" Then multicast = a
                    If opt = "--unicast" Then unicast.Add(a)
            End Select
        Next
        If outDir = "" Then
            Console.Error.WriteLine("usage: mono AceClient.exe --out DIR [--multicast GROUP[:PORT]] [--unicast ADDRESS[:PORT] ...]")
            Environment.Exit(2)
        End If
        If multicast Is Nothing And unicast.Count = 0 Then
            multicast = "239.1.2.3"
            unicast.Add("0.0.0.0")
        End If
        Directory.CreateDirectory(outDir)

        ' Sockets are opened here, so a port that can't be had stops the program at once.
        If multicast IsNot Nothing Then
            Dim ep As IPEndPoint = ParseEndPoint(multicast, 7070)
            Dim udp As New UdpClient()
            udp.Client.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
            udp.Client.Bind(New IPEndPoint(IPAddress.Any, ep.Port))
            udp.JoinMulticastGroup(ep.Address, IPAddress.Loopback)
            Console.WriteLine("AceClient: multicast " & ep.ToString & " on 127.0.0.1")
            Dim t As New Thread(AddressOf ListenMulticast)
            t.Start(udp)
        End If
        For Each u As String In unicast
            Dim listener As New TcpListener(ParseEndPoint(u, 7072))
            listener.Start()
            Console.WriteLine("AceClient: unicast " & listener.LocalEndpoint.ToString)
            Dim t As New Thread(AddressOf ListenUnicast)
            t.Start(listener)
        Next
        Thread.Sleep(Timeout.Infinite)
    End Sub

    Private Function ParseEndPoint(ByVal s As String, ByVal defaultPort As Integer) As IPEndPoint
        Dim i As Integer = s.LastIndexOf(":"c)
        If i < 0 Then Return New IPEndPoint(IPAddress.Parse(s), defaultPort)
        Return New IPEndPoint(IPAddress.Parse(s.Substring(0, i)), CInt(s.Substring(i + 1)))
    End Function

    ''' <summary>
    ''' Each datagram is one DistributionPackage (MessagePackage.GetXml) in UnicodeEncoding. The
    ''' segments of a GUID are kept by SegmentNumber until all LastSegmentNumber of them are in.
    ''' Every segment is the Base64 of its own bytes, so each is decoded and the bytes are joined.
    ''' </summary>
    Private Sub ListenMulticast(ByVal state As Object)
        Dim udp As UdpClient = state
        Dim parts As New Dictionary(Of String, Dictionary(Of Integer, Byte()))
        Dim from As IPEndPoint = Nothing
        Do
            Try
                Dim doc As New Xml.XmlDocument
                doc.LoadXml(New UnicodeEncoding().GetString(udp.Receive(from)))
                Dim pkg As Xml.XmlElement = doc.DocumentElement
                Dim data As Xml.XmlElement = pkg("Data")
                Dim guid As String = pkg.GetAttribute("GUID")
                Dim last As Integer = CInt(data.GetAttribute("LastSegmentNumber"))
                If Not parts.ContainsKey(guid) Then parts(guid) = New Dictionary(Of Integer, Byte())
                parts(guid)(CInt(data.GetAttribute("SegmentNumber"))) = Convert.FromBase64String(data.InnerText)
                If parts(guid).Count = last Then
                    Dim all As New MemoryStream
                    For i As Integer = 1 To last
                        all.Write(parts(guid)(i), 0, parts(guid)(i).Length)
                    Next
                    parts.Remove(guid)
                    Keep("multicast", guid, all.ToArray(), last, pkg.GetAttribute("MD5"))
                End If
            Catch ex As Exception
                Console.Error.WriteLine("AceClient: multicast datagram: " & ex.Message)
            End Try
        Loop
    End Sub

    Private Sub ListenUnicast(ByVal state As Object)
        Dim listener As TcpListener = state
        Do
            Dim t As New Thread(AddressOf ReceiveUnicast)
            t.Start(listener.AcceptTcpClient())
        Loop
    End Sub

    ''' <summary>
    ''' SendingPipe's wire format: "EVRAFEN &lt;md5&gt; &lt;length&gt;" LF, then length bytes of
    ''' Package.xml; the answer is "OK &lt;md5&gt;" LF when the MD5 of the bytes matches, otherwise
    ''' "FAIL &lt;md5&gt;" LF, with the MD5 computed here.
    ''' </summary>
    Private Sub ReceiveUnicast(ByVal state As Object)
        Dim client As TcpClient = state
        Try
            Dim ns As NetworkStream = client.GetStream()
            Dim header As New StringBuilder
            Dim b As Integer = ns.ReadByte()
            While b <> 10 And b <> -1
                header.Append(ChrW(b))
                b = ns.ReadByte()
            End While
            Dim f() As String = header.ToString.Split(" "c)
            If f(0) <> "EVRAFEN" Then Throw New InvalidDataException("bad header: " & header.ToString)
            Dim bytes(CInt(f(2)) - 1) As Byte
            Dim got As Integer = 0
            While got < bytes.Length
                Dim n As Integer = ns.Read(bytes, got, bytes.Length - got)
                If n = 0 Then Throw New EndOfStreamException("connection closed after " & got & " of " & bytes.Length & " bytes")
                got += n
            End While

            Dim where As String = CType(client.Client.LocalEndPoint, IPEndPoint).Address.ToString
            Dim guid As String = ReadPackageText(bytes, "/AlertPackage/MessageHeader/ID")
            Dim md5 As String = Keep(where, guid, bytes, 1, f(1))
            Dim answer() As Byte = Encoding.ASCII.GetBytes(If(md5 = f(1), "OK ", "FAIL ") & md5 & vbLf)
            ns.Write(answer, 0, answer.Length)
        Catch ex As Exception
            Console.Error.WriteLine("AceClient: unicast from " & client.Client.RemoteEndPoint.ToString & ": " & ex.Message)
        Finally
            client.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the package to DIR/where/GUID.xml and its line to DIR/received.log; returns the
    ''' package's MD5 as lower-case hex (as MD5CalcFile gives it).
    ''' </summary>
    Private Function Keep(ByVal where As String, ByVal guid As String, ByVal bytes() As Byte, ByVal segments As Integer, ByVal sentMD5 As String) As String
        Dim md5 As String = BitConverter.ToString(Security.Cryptography.MD5.Create().ComputeHash(bytes)).Replace("-", "").ToLower
        If guid = "-" Then guid = md5
        Dim folder As String = Path.Combine(outDir, where)
        Directory.CreateDirectory(folder)
        File.WriteAllBytes(Path.Combine(folder, guid & ".xml"), bytes)
        Dim line As String = where & " " & guid & " " & ReadPackageText(bytes, "/AlertPackage/Options/Title") & " " & segments & " MD5 " & If(md5 = sentMD5, "OK", "BAD")
        SyncLock logLock
            File.AppendAllText(Path.Combine(outDir, "received.log"), line & vbLf)
            Console.WriteLine("AceClient: " & line)
        End SyncLock
        Return md5
    End Function

    Private Function ReadPackageText(ByVal bytes() As Byte, ByVal xpath As String) As String
        Try
            Dim doc As New Xml.XmlDocument
            doc.Load(New MemoryStream(bytes))
            Return doc.SelectSingleNode(xpath).InnerText
        Catch
            Return "-"
        End Try
    End Function
End Module
