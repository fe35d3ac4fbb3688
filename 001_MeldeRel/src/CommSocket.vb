Imports System.IO
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' The one link to the connected device. Every exchange sends a request and returns the device's
''' reply: over UDP to connection's address and port, or over the serial port "COM" &amp; n.
''' Each Communicate function hands back a new reply array through its ByRef argument and returns
''' its length; 0 means the device did not answer.
''' </summary>
Public Class CommSocket
    Private Shared _singleton As CommSocket
    Private Shared _mu As New System.Threading.Mutex()

    Public Shared Function GetInstance() As CommSocket
        _mu.WaitOne()
        Try
            If _singleton Is Nothing Then _singleton = New CommSocket()
        Finally
            _mu.ReleaseMutex()
        End Try
        Return _singleton
    End Function

    ''' <summary>
    ''' Open while a serial or USB link is in use, Nothing before the first one.
    ''' </summary>
    Public Shared _serialPort As System.IO.Ports.SerialPort
    ''' <summary>
    ''' The link in use. No_Communication until a device is connected.
    ''' </summary>
    Public connection As New ConnectionDetails
    ''' <summary>
    ''' Local end of the UDP link. After the first exchange it holds the port actually bound, so
    ''' the program can keep that port for the next run.
    ''' </summary>
    Public Property UdpLocalEndPoint As IPEndPoint

    ' Serial replies come in pieces; a reply is complete once no byte arrives for this long.
    Private Const SERIAL_TIMEOUT As Integer = 10000
    Private Const SERIAL_REPLY_GAP As Integer = 100

    Private _udp As UdpClient

    ''' <summary>
    ''' Opens the serial port of a serial or USB link. On any other link it does nothing.
    ''' </summary>
    Public Sub InitCOM(ByVal comPort As Integer)
        If connection._CommunicationMethod = Globals.CommunicationMethods.Serial_COM Or connection._CommunicationMethod = Globals.CommunicationMethods.Serial_USB Then
            OpenSerialPort(comPort)
        End If
    End Sub

    Public Sub CloseCOM()
        If _serialPort IsNot Nothing AndAlso _serialPort.IsOpen Then _serialPort.Close()
    End Sub

    Private Shared Sub OpenSerialPort(ByVal comPort As Integer)
        If _serialPort Is Nothing OrElse _serialPort.PortName <> "COM" & comPort Then
            If _serialPort IsNot Nothing AndAlso _serialPort.IsOpen Then _serialPort.Close()
            _serialPort = New System.IO.Ports.SerialPort("COM" & comPort, 115200)
        End If
        If Not _serialPort.IsOpen Then _serialPort.Open()
    End Sub

    Public Function CommunicateWithConnectedDevice(ByVal command() As Byte, ByRef response() As Byte) As Integer
        Select Case connection._CommunicationMethod
            Case Globals.CommunicationMethods.Ethernet_UDP
                Return CommunicateWithDeviceUDP(connection._IPAddress, connection._EthPort, command, response)
            Case Globals.CommunicationMethods.Serial_COM, Globals.CommunicationMethods.Serial_USB
                Return CommunicateWithDeviceCOM(connection._ComPort, command, response)
        End Select
        response = New Byte() {}
        Return 0
    End Function

    ''' <summary>
    ''' Sends one datagram and waits up to UDP_TIMEOUT_THRESHOLD ms for the answer.
    ''' </summary>
    Public Function CommunicateWithDeviceUDP(ByVal ip As String, ByVal port As Integer, ByVal command() As Byte, ByRef response() As Byte) As Integer
        response = New Byte() {}
        Try
            If _udp Is Nothing Then
                _udp = New UdpClient(If(UdpLocalEndPoint, New IPEndPoint(System.Net.IPAddress.Any, 0)))
                _udp.Client.ReceiveTimeout = Globals.UDP_TIMEOUT_THRESHOLD
                UdpLocalEndPoint = CType(_udp.Client.LocalEndPoint, IPEndPoint)
            End If
            ' A late answer to an earlier request must not be taken for this one.
            Dim stale As IPEndPoint = Nothing
            While _udp.Available > 0
                _udp.Receive(stale)
            End While
            _udp.Send(command, command.Length, ip, port)
            Dim remote As IPEndPoint = Nothing
            response = _udp.Receive(remote)
        Catch ex As SocketException
            Return 0
        End Try
        Return response.Length
    End Function

    ''' <summary>
    ''' Writes the request to the serial port (opening it when needed) and collects the reply.
    ''' </summary>
    Public Shared Function CommunicateWithDeviceCOM(ByVal comPort As Integer, ByVal command() As Byte, ByRef response() As Byte) As Integer
        Dim reply As New List(Of Byte)
        OpenSerialPort(comPort)
        _serialPort.DiscardInBuffer()
        _serialPort.Write(command, 0, command.Length)
        _serialPort.ReadTimeout = SERIAL_TIMEOUT
        Try
            reply.Add(CByte(_serialPort.ReadByte()))
            Do
                Threading.Thread.Sleep(SERIAL_REPLY_GAP)
                If _serialPort.BytesToRead = 0 Then Exit Do
                Dim chunk(_serialPort.BytesToRead - 1) As Byte
                Dim count As Integer = _serialPort.Read(chunk, 0, chunk.Length)
                reply.AddRange(chunk.Take(count))
            Loop
        Catch ex As TimeoutException
        End Try
        response = reply.ToArray()
        Return response.Length
    End Function

    ''' <summary>
    ''' Sends a file's data after the device answered READY to its #LOAD command, in the packets
    ''' the program builds for uploads.
    ''' </summary>
    Public Function CommunicateWithDeviceUDPForSendingFiles(ByVal ip As String, ByVal port As Integer, ByVal data As MemoryStream, ByRef response() As Byte) As Integer
        Return CommunicateWithDeviceUDPForSendingConfScript(ip, port, frmMain.CreatePacketForUpgradeWithMemoryStream(data), response)
    End Function

    ''' <summary>
    ''' Sends the packets one datagram each, waiting for the device's acknowledgement of each. The
    ''' reply to the last packet (the device's final "... OK") is returned; no answer or an "ERR"
    ''' acknowledgement stops the transfer.
    ''' </summary>
    Public Function CommunicateWithDeviceUDPForSendingConfScript(ByVal ip As String, ByVal port As Integer, ByVal packets()() As Byte, ByRef response() As Byte) As Integer
        Dim result As Integer = 0
        For Each packet As Byte() In packets
            result = CommunicateWithDeviceUDP(ip, port, packet, response)
            If result <= 0 OrElse System.Text.Encoding.ASCII.GetString(response).Contains("ERR") Then Exit For
        Next
        Return result
    End Function

    ''' <summary>
    ''' Serial counterpart of the UDP file send: each packet must be acknowledged without "ERR".
    ''' </summary>
    Public Function SendFileToDeviceThroughConnectedSerialPort(ByVal packets()() As Byte, ByVal fileName As String) As Boolean
        Dim response() As Byte = Nothing
        For Each packet As Byte() In packets
            If CommunicateWithDeviceCOM(connection._ComPort, packet, response) <= 0 Then Return False
            If System.Text.Encoding.ASCII.GetString(response).Contains("ERR") Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Writes the header record of a button or special macro (command slot 0): mode, label,
    ''' number of macros, inactivity timeout (or the digital event), digital level and macro type.
    ''' True when the device answers "OK BTN".
    ''' </summary>
    Public Function CommSetButtonHeader(ByVal device As Object, ByVal buttonIndex As Integer, ByVal label As String, ByVal mode As Byte, ByVal macrosCount As Byte, _
                                        Optional ByVal macroType As Globals.MacroTypes = Globals.MacroTypes.BUTTON, _
                                        Optional ByVal inactivityTimeout As Integer = 0, _
                                        Optional ByVal digitalEvent As Globals.DigitalEvents = Globals.DigitalEvents.HIGH_TO_LOW, _
                                        Optional ByVal digitalLevel As Double = 1.0) As Boolean
        Dim record(456) As Byte
        record(1) = 1
        record(3) = 1
        record(4) = CByte(buttonIndex)
        record(5) = 1
        record(6) = &HC2
        record(PROTOCOL_INDEX_HEADER_BUTTON_MODE) = mode
        Dim labelBytes() As Byte = System.Text.Encoding.ASCII.GetBytes(If(label, ""))
        Array.Copy(labelBytes, 0, record, PROTOCOL_INDEX_HEADER_BUTTON_DESCRIPTION, Math.Min(labelBytes.Length, MAX_BUTTON_NAME_LENGTH))
        record(PROTOCOL_INDEX_HEADER_BUTTON_MACROS_COUNT) = macrosCount
        If macroType = Globals.MacroTypes.DIGITAL_IN Then
            record(PROTOCOL_INDEX_HEADER_SPECIAL_DIGITAL_EVENT) = CByte(digitalEvent)
        Else
            record(PROTOCOL_INDEX_HEADER_SPECIAL_INACTIVITY_THRESHOLD) = CByte(Math.Min(inactivityTimeout, 255))
        End If
        record(PROTOCOL_INDEX_HEADER_SPECIAL_DIGITAL_TIMEOUT) = CByte(Math.Round(digitalLevel))
        ' The macro type follows the digital level, so a special macro read back knows its type.
        record(43) = CByte(macroType)

        Dim response() As Byte = Nothing
        If CommunicateWithConnectedDevice(record, response) <= 0 Then Return False
        Return System.Text.Encoding.ASCII.GetString(response).StartsWith("OK BTN")
    End Function

    ''' <summary>
    ''' Makes the device run the macro of a button. Returns the reply length, or -1 when the
    ''' device does not confirm.
    ''' </summary>
    Public Function CommTestButton(ByVal device As Object, ByVal logicalButtonIndex As Integer) As Integer
        Dim response() As Byte = Nothing
        Dim length As Integer = CommunicateWithConnectedDevice(System.Text.Encoding.ASCII.GetBytes("#TEST " & logicalButtonIndex & vbCr), response)
        If length > 0 AndAlso System.Text.Encoding.ASCII.GetString(response).Contains("OK") Then Return length
        Return -1
    End Function
End Class
