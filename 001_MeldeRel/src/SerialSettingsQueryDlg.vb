''' <summary>
''' Asks for the serial settings of one port. Every combo box holds numbers, and the parity items
''' are the Integer values of SerialParities (shown by name), because PortMappingDlg converts the
''' selected items back after OK.
''' </summary>
Public Class SerialSettingsQueryDlg

    ''' <summary>
    ''' Selects the port's current settings. A value that is not in a list leaves that list as it
    ''' was.
    ''' </summary>
    Public Sub SetPortMap(ByVal portMap As Globals.PortMap)
        cmbBaudRate.SelectedItem = portMap.portSerialParameters.BaudRate
        cmbDataBits.SelectedItem = portMap.portSerialParameters.DataBits
        cmbParity.SelectedItem = CInt(portMap.portSerialParameters.Parity)
        cmbStopBits.SelectedItem = portMap.portSerialParameters.StopBits
    End Sub

    ''' <summary>
    ''' The device does not support every listed value (SerialParams.IsSuppported), so such a
    ''' choice keeps the dialog open.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim params As New Globals.SerialParams
        params.DataBits = CType(cmbDataBits.SelectedItem, Byte)
        params.StopBits = CType(cmbStopBits.SelectedItem, Byte)
        If Not params.IsSuppported() Then
            MsgBox("The device does not support 7 data bits or 2 stop bits.")
            Exit Sub
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cmbParity_Format(ByVal sender As Object, ByVal e As System.Windows.Forms.ListControlConvertEventArgs) Handles cmbParity.Format
        e.Value = CType(e.ListItem, Globals.SerialParities).ToString()
    End Sub
End Class
