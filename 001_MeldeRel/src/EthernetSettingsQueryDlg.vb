''' <summary>
''' Asks for the remote IP address and port of one Ethernet port; PortMappingDlg reads
''' iptxtAddress.IPaddress and nudPort.Value after OK.
''' </summary>
Public Class EthernetSettingsQueryDlg

    Public Sub SetPortMap(ByVal portMap As Globals.PortMap)
        iptxtAddress.IPaddress = portMap.portEthernetParameters.ip
        nudPort.Value = portMap.portEthernetParameters.port
    End Sub

    ''' <summary>
    ''' The dialog stays open until the address is a valid IPv4 address.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If Not iptxtAddress.IsValid() Then
            MsgBox("Please enter a valid IP address.")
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
