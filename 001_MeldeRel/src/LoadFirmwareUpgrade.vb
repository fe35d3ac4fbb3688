Imports System.IO
Imports System.Text

''' <summary>
''' Sends a firmware file to the connected device: "#LOAD name,n", READY, then the 60-byte packets
''' of frmMain.CreatePacketForUpgradeWithMemoryStream, over UDP or the serial port like the
''' other uploads.
''' </summary>
Public Class LoadFirmwareUpgrade

    Private Sub LoadFirmwareUpgrade_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts with an empty status line; btnLoad_Click fills it with the outcome of each
        ' attempt.
        lblStatus.Text = ""
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim d As New OpenFileDialog
        d.Filter = "All Files (*.*)|*.*"
        If d.ShowDialog() = Windows.Forms.DialogResult.OK Then txtFile.Text = d.FileName
    End Sub

    Private Sub btnLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoad.Click
        ' File.Exists is also False for an empty or malformed path, so UploadFirmware and its
        ' ReadAllBytes run only on a file that exists.
        If Not File.Exists(txtFile.Text) Then
            lblStatus.Text = "Choose a firmware file."
            Exit Sub
        End If
        lblStatus.Text = "Loading firmware..."
        Me.Cursor = Cursors.WaitCursor
        ' Lets the status text and the wait cursor paint before UploadFirmware holds the UI thread
        ' until the transfer ends.
        Application.DoEvents()
        If UploadFirmware(txtFile.Text) Then
            lblStatus.Text = "Firmware loaded."
        Else
            lblStatus.Text = "Loading firmware failed."
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' True when the device answered READY to the start command and then accepted the packets.
    ''' </summary>
    Public Function UploadFirmware(ByVal fileName As String) As Boolean
        Dim data As Byte() = File.ReadAllBytes(fileName)
        Dim name As String = Path.GetFileName(fileName)
        Dim response As Byte() = New Byte(-1) {}
        Dim start As Byte() = Encoding.ASCII.GetBytes("#LOAD " & name & "," & data.Length.ToString & vbCr)
        ' A count of zero or less means no answer, so the packets are sent only after the device
        ' has replied with READY.
        If CommSocket.GetInstance().CommunicateWithConnectedDevice(start, response) <= 0 Then Return False
        If Not Encoding.ASCII.GetString(response).Contains("READY") Then Return False

        ' The packets are built once from the whole file, before the transport is chosen, so both
        ' paths send the same packets.
        Dim packets As Byte()() = frmMain.CreatePacketForUpgradeWithMemoryStream(New MemoryStream(data))
        Dim conn As ConnectionDetails = CommSocket.GetInstance().connection
        ' Over UDP the device's reply must contain OK; any other method hands the packets and the
        ' file name to the serial sender and returns its result unchanged.
        If conn._CommunicationMethod = Globals.CommunicationMethods.Ethernet_UDP Then
            response = New Byte(-1) {}
            If CommSocket.GetInstance().CommunicateWithDeviceUDPForSendingConfScript(conn._IPAddress, conn._EthPort, packets, response) <= 0 Then Return False
            Return Encoding.ASCII.GetString(response).Contains("OK")
        Else
            Return CommSocket.GetInstance().SendFileToDeviceThroughConnectedSerialPort(packets, name)
        End If
    End Function
End Class
