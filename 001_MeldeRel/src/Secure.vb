''' <summary>
''' Access to the protected commands of the connected device.
''' </summary>
Public Module Secure

    ''' <summary>
    ''' Sends "#LOGIN &lt;password&gt;" and returns True when the device accepts it ("LOGIN OK").
    ''' </summary>
    Public Function Login(ByVal password As String) As Boolean
        Dim response() As Byte = Nothing
        Dim command() As Byte = System.Text.Encoding.ASCII.GetBytes("#LOGIN " & password & vbCr)
        If CommSocket.GetInstance().CommunicateWithConnectedDevice(command, response) <= 0 Then Return False
        Return System.Text.Encoding.ASCII.GetString(response).Contains("LOGIN OK")
    End Function

End Module
