' The device stand-in: plays a keypad/controller on 127.0.0.1 (and on the 127.x address "#NTIP"
' sets) so the program runs without hardware.
' Every answer is computed from what it was sent and from its own state (the options below, the
' values set through "#KEY value", the uploaded files and the stored button records).

''' <summary>
''' A device on 127.0.0.1: ASCII commands, file uploads and 457-byte button records over UDP, and
''' HTTP GET of the uploaded files. Set the options, then Start; UdpPort and HttpPort hold the
''' ports actually bound afterwards (0 asks for a free one). "#NTIP 127.x.x.x" makes it answer at
''' that address as well, on the same ports, as a unit moved there would.
''' </summary>
Public Class StandInDevice
    Public UdpPort As Integer = 50000
    Public HttpPort As Integer = 80
    Public Folder As String = "DeviceFiles"
    Public Model As String = "SV-551"
    Public Name As String = "StandIn"
    Public SerialNumber As String = "0001"
    Public Version As String = "2.90.0.0"
    Public UserPassword As String = "1234"
    Public AdminPassword As String = "1234"
    Public IP As String = "127.0.0.1"
    Public NetMask As String = "255.0.0.0"
    Public Gateway As String = "127.0.0.1"
    Public Mac As String = "00-11-22-33-44-55"
    Public Dhcp As String = "0"
    ''' <summary>Model of the keypad at K-NET address 2; empty when there is none.</summary>
    Public SlaveModel As String = ""
    Public Log As TextWriter = Console.Out

    Private Const PACKET_DATA As Integer = 54
    Private Const RECORD_LENGTH As Integer = 457

    Private ReadOnly _udp As New List(Of UdpClient)
    Private ReadOnly _http As New List(Of TcpListener)
    Private _running As Boolean
    Private ReadOnly _state As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly _records As New Dictionary(Of Integer, Byte())
    ' The upload in progress: its command, file name, announced length and the data so far.
    Private _upload As String
    Private _uploadName As String
    Private _uploadData As Byte()
    Private _uploadReceived As Integer

    Public Sub Start()
        Directory.CreateDirectory(Folder)

        _state("MODEL") = Model
        _state("NAME") = Name
        _state("SN") = SerialNumber
        _state("VERSION") = Version
        _state("NTIP") = IP
        _state("NTMSK") = NetMask
        _state("NTGT") = Gateway
        _state("NTMC") = Mac
        _state("NTDH") = Dhcp

        _running = True
        Listen(IPAddress.Loopback)
        UdpPort = CType(_udp(0).Client.LocalEndPoint, IPEndPoint).Port
        HttpPort = CType(_http(0).LocalEndpoint, IPEndPoint).Port
        _state("ETHP") = UdpPort.ToString()
    End Sub

    ''' <summary>
    ''' Answers UDP and HTTP at the address, on UdpPort and HttpPort.
    ''' </summary>
    Private Sub Listen(ByVal address As IPAddress)
        Dim udp As New UdpClient(New IPEndPoint(address, UdpPort))
        Dim http As New TcpListener(address, HttpPort)
        http.Start()
        _udp.Add(udp)
        _http.Add(http)
        Dim udpThread As New Thread(Sub() ServeUdp(udp)) With {.IsBackground = True}
        udpThread.Start()
        Dim httpThread As New Thread(Sub() ServeHttp(http)) With {.IsBackground = True}
        httpThread.Start()
    End Sub

    Public Sub [Stop]()
        _running = False
        SyncLock _state
            _udp.ForEach(Sub(u) u.Close())
            _http.ForEach(Sub(h) h.Stop())
        End SyncLock
    End Sub

    Private Sub ServeUdp(ByVal udp As UdpClient)
        Dim at As String = CType(udp.Client.LocalEndPoint, IPEndPoint).Address.ToString()
        Do While _running
            Dim remote As New IPEndPoint(IPAddress.Any, 0)
            Dim request() As Byte
            Try
                request = udp.Receive(remote)
            Catch ex As Exception
                ' Closed by Stop, or a port-unreachable report about an earlier answer.
                Continue Do
            End Try
            Dim reply() As Byte
            Try
                reply = Answer(request, at)
            Catch ex As Exception
                Log.WriteLine("UDP   request failed: " & ex.Message)
                reply = Ascii("ERR")
            End Try
            If reply IsNot Nothing Then udp.Send(reply, reply.Length, remote)
        Loop
    End Sub

    Private Function Answer(ByVal request() As Byte, ByVal at As String) As Byte()
        SyncLock _state
            Log.Write(at & " ")
            If request.Length > 0 AndAlso request(0) = AscW("#"c) Then
                Dim text As String = Encoding.ASCII.GetString(request).TrimEnd(ChrW(13), ChrW(10))
                Log.WriteLine("UDP < " & text)
                Return Ascii(Command(text.Substring(1)))
            ElseIf _upload IsNot Nothing Then
                Log.WriteLine("UDP < " & _upload & " packet " & (request(0) * 256 + request(1)) & ", " & request.Length & " bytes")
                Return Ascii(DataPacket(request))
            ElseIf request.Length = RECORD_LENGTH Then
                Log.WriteLine("UDP < button record: " & If(request(1) <> 1, "read", If(request(84) = 255, "erase", "write")) & " button " & request(4) & ", macro " & request(55) & ", slot " & request(56))
                Return ButtonRecord(request)
            End If
            Log.WriteLine("UDP < " & request.Length & " bytes not understood")
            Return Nothing
        End SyncLock
    End Function

    ''' <summary>
    ''' Answers "[addr@]KEY[ params]" (the text after "#").
    ''' </summary>
    Private Function Command(ByVal body As String) As String
        Dim address As String = "01"
        Dim at As Integer = body.IndexOf("@"c)
        If at > 0 AndAlso body.Substring(0, at).All(AddressOf Char.IsDigit) Then
            address = body.Substring(0, at).PadLeft(2, "0"c)
            body = body.Substring(at + 1)
        End If
        Dim space As Integer = body.IndexOf(" "c)
        Dim key As String = If(space < 0, body, body.Substring(0, space)).ToUpperInvariant()
        Dim param As String = If(space < 0, "", body.Substring(space + 1))
        Dim prefix As String = "~" & address & "@"

        If address <> "01" Then
            ' Only the keypad at address 2 exists, and it is known by its model alone.
            If address = "02" AndAlso key = "MODEL?" AndAlso SlaveModel <> "" Then Return prefix & "MODEL " & SlaveModel
            Return prefix & key.TrimEnd("?"c) & " ERR 002"
        End If

        Select Case key
            Case ""
                Return prefix & " OK"
            Case "VERSION?"
                Dim line As String = prefix & "VERSION " & _state("VERSION")
                Return line & vbCrLf & line
            Case "PASS?"
                Select Case param.Trim().ToUpperInvariant()
                    Case "ADMIN" : Return prefix & "PASS ADMIN," & AdminPassword
                    Case "USER" : Return prefix & "PASS USER," & UserPassword
                End Select
                Return prefix & "PASS ERR 002"
            Case "LOGIN"
                Return prefix & "LOGIN " & If(param.Trim() = AdminPassword, "OK", "ERR")
            Case "TEST"
                Return prefix & "TEST " & param & " OK"
            Case "FORMAT"
                For Each f As String In Directory.GetFiles(Folder)
                    File.Delete(f)
                Next
                _records.Clear()
                Return prefix & "FORMAT OK"
            Case "LDKS"
                Return StartUpload(key, "Script.ini", param)
            Case "LDPD"
                Return StartUpload(key, "PortDef.ini", param)
            Case "LDRV", "LOAD"
                Dim comma As Integer = param.LastIndexOf(","c)
                If comma < 0 Then Return prefix & key & " ERR 002"
                Return StartUpload(key, Path.GetFileName(param.Substring(0, comma)), param.Substring(comma + 1))
        End Select

        If key.EndsWith("?") Then
            Dim stateKey As String = key.TrimEnd("?"c)
            If _state.ContainsKey(stateKey) Then Return prefix & stateKey & " " & _state(stateKey)
            Return prefix & stateKey & " ERR 002"
        End If
        _state(key) = param
        ' A new address in the loopback range is answered at as well.
        If key = "NTIP" AndAlso param.StartsWith("127.") AndAlso
            Not _udp.Exists(Function(u) CType(u.Client.LocalEndPoint, IPEndPoint).Address.ToString() = param) Then Listen(IPAddress.Parse(param))
        Return prefix & key & If(param = "", "", " " & param) & " OK"
    End Function

    Private Function StartUpload(ByVal command As String, ByVal fileName As String, ByVal length As String) As String
        Dim size As Integer
        If Not Integer.TryParse(length.Trim(), size) OrElse size < 0 Then Return "~01@" & command & " ERR 002"
        _upload = command
        _uploadName = fileName
        _uploadData = New Byte(size - 1) {}
        _uploadReceived = 0
        Return "READY"
    End Function

    ''' <summary>
    ''' One upload packet: number and payload length + 2 (high byte first), payload, "AA". The
    ''' short last packet ends the upload; the file is stored when all announced bytes came.
    ''' </summary>
    Private Function DataPacket(ByVal packet() As Byte) As String
        Dim number As Integer = packet(0) * 256 + packet(1)
        Dim size As Integer = packet(2) * 256 + packet(3) - 2
        Array.Copy(packet, 4, _uploadData, (number - 1) * PACKET_DATA, size)
        _uploadReceived += size
        If size = PACKET_DATA Then Return "OK"

        Dim command As String = _upload
        _upload = Nothing
        If _uploadReceived <> _uploadData.Length Then Return command & " " & _uploadData.Length & " ERR"
        File.WriteAllBytes(Path.Combine(Folder, _uploadName), _uploadData)
        Log.WriteLine("      stored " & _uploadName & " (" & _uploadData.Length & " bytes)")
        Return command & " " & _uploadData.Length & " OK"
    End Function

    ''' <summary>
    ''' Byte 1 = 1 writes the record under (button, macro, slot) = bytes 4, 55, 56, or erases it when
    ''' its port (byte 84) is 255; byte 1 = 0 reads it back, an empty slot having port 255.
    ''' </summary>
    Private Function ButtonRecord(ByVal record() As Byte) As Byte()
        Dim key As Integer = record(4) * 65536 + record(55) * 256 + record(56)
        If record(1) = 1 Then
            If record(84) = 255 Then
                _records.Remove(key)
            Else
                _records(key) = record
            End If
            Return Ascii("OK BTN")
        End If
        If _records.ContainsKey(key) Then Return _records(key)
        Dim empty(RECORD_LENGTH - 1) As Byte
        empty(4) = record(4)
        empty(55) = record(55)
        empty(56) = record(56)
        empty(84) = 255
        Return empty
    End Function

    Private Shared Function Ascii(ByVal text As String) As Byte()
        Return Encoding.ASCII.GetBytes(text & vbCrLf)
    End Function

    ''' <summary>
    ''' GET /name answers the file of that name from the folder, or 404.
    ''' </summary>
    Private Sub ServeHttp(ByVal http As TcpListener)
        Do While _running
            Dim client As TcpClient
            Try
                client = http.AcceptTcpClient()
            Catch ex As Exception
                Continue Do
            End Try
            Try
                Using client
                    Dim stream As NetworkStream = client.GetStream()
                    Dim reader As New StreamReader(stream, Encoding.ASCII)
                    Dim requestLine As String = reader.ReadLine()
                    Do While Not String.IsNullOrEmpty(reader.ReadLine())
                    Loop
                    Log.WriteLine(CType(http.LocalEndpoint, IPEndPoint).Address.ToString() & " HTTP < " & requestLine)
                    Dim parts() As String = requestLine.Split(" "c)
                    Dim fileName As String = Path.Combine(Folder, Path.GetFileName(Uri.UnescapeDataString(parts(1))))
                    Dim status As String = "404 Not Found"
                    Dim body() As Byte = {}
                    SyncLock _state
                        If parts(0) = "GET" AndAlso File.Exists(fileName) Then
                            status = "200 OK"
                            body = File.ReadAllBytes(fileName)
                        End If
                    End SyncLock
                    Dim head() As Byte = Encoding.ASCII.GetBytes("HTTP/1.0 " & status & vbCrLf & "Content-Type: application/octet-stream" & vbCrLf &
                                                                  "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                    stream.Write(head, 0, head.Length)
                    stream.Write(body, 0, body.Length)
                End Using
            Catch ex As Exception
                Log.WriteLine("HTTP  request failed: " & ex.Message)
            End Try
        Loop
    End Sub
End Class
