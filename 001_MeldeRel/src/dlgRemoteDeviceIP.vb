''' <summary>
''' Edits the remote IP address and port that each Ethernet port of the connected device sends
''' to. The rows are read from the device when the dialog opens and OK writes them back; the
''' caller then refreshes frmMain.deviceEthernetPorts from the device (RefreshRemoteIPs).
''' </summary>
Public Class dlgRemoteDeviceIP
    Private _maps As List(Of Globals.PortMap)

    ''' <summary>
    ''' Cancel without showing the dialog when the device does not answer.
    ''' </summary>
    Public Overloads Function ShowDialog() As DialogResult
        _maps = RCDevice.GetInstance().ReadEthernetSettingsFromDevice()
        If _maps Is Nothing Then
            MsgBox("Reading the remote IPs from the device failed.")
            Return Windows.Forms.DialogResult.Cancel
        End If
        dgvRemoteIPs.Rows.Clear()
        For Each map As Globals.PortMap In _maps
            dgvRemoteIPs.Rows.Add(map.portName, map.portEthernetParameters.ip, map.portEthernetParameters.port)
        Next
        Return MyBase.ShowDialog()
    End Function

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        For i As Integer = 0 To _maps.Count - 1
            _maps(i).portEthernetParameters.ip = CStr(dgvRemoteIPs.Rows(i).Cells(colIP.Index).Value)
            _maps(i).portEthernetParameters.port = CInt(dgvRemoteIPs.Rows(i).Cells(colPort.Index).Value)
        Next
        If Not RCDevice.GetInstance().WriteEthernetSettingsToDevice(_maps) Then
            MsgBox("Writing the remote IPs to the device failed.")
            Exit Sub
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
