''' <summary>
''' Holds one connection's settings as public fields (the communication method, an IP address,
''' Ethernet and UDP ports and a COM port number), either defaulted by the empty constructor or
''' taken from the other constructor's arguments.
''' </summary>
Public Class ConnectionDetails
    Public _CommunicationMethod As Globals.CommunicationMethods
    Public _IPAddress As String
    ''' <summary>
    ''' Neither constructor sets this, so it stays 50000 unless a caller assigns it directly.
    ''' </summary>
    Public _UDPPort As Integer = UDP_DEFAULT_PORT
    Public _ComPort As Integer
    Public _EthPort As Integer


    '-------------------------------------------------------------------------------------------------------------
    Public Sub New()

        ' Defaults used when nothing is set.
        _CommunicationMethod = Globals.CommunicationMethods.No_Communication
        _IPAddress = "0.0.0.0"
        ' The Ethernet port starts from the same constant as the UDP port, so both match until one
        ' is reassigned.
        _EthPort = UDP_DEFAULT_PORT
        _ComPort = 1

    End Sub
    '-------------------------------------------------------------------------------------------------------------
    Public Sub New(ByVal pCommunicationMethod As Globals.CommunicationMethods, ByVal pIPAddress As String, ByVal pEthPort As Integer, ByVal pComPort As Integer)

        ' Arguments are stored without any range or format check.
        _CommunicationMethod = pCommunicationMethod
        _IPAddress = pIPAddress
        _ComPort = pComPort
        _EthPort = pEthPort

    End Sub
    '-------------------------------------------------------------------------------------------------------------

End Class
