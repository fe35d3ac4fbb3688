''' <summary>
''' Asks how to reach the device. The fields open with the last connection stored in Settings;
''' on OK the four selected* fields hold the choice and the caller runs ConnectDevice with them.
''' </summary>
Public Class ConnectDeviceDlg

    Public selectedCommunicationMethod As Globals.CommunicationMethods
    Public selectedIPAddress As String
    Public selectedEthPort As Integer
    Public selectedComPort As Integer

    Private Sub ConnectDeviceDlg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim last As ConnectionDetails = Settings.GetInstance().GetLastConnection()

        cmbxMethod.Items.Clear()
        cmbxMethod.Items.AddRange(New Object() {Globals.CommunicationMethods.Ethernet_UDP, _
                                                Globals.CommunicationMethods.Serial_USB, _
                                                Globals.CommunicationMethods.Serial_COM})
        ' No_Communication is not in the list, so a never-connected setting starts on UDP.
        cmbxMethod.SelectedItem = last._CommunicationMethod
        If cmbxMethod.SelectedIndex < 0 Then cmbxMethod.SelectedIndex = 0

        txtIPAddress.Text = last._IPAddress
        nudEthPort.Value = last._EthPort
        nudComPort.Value = last._ComPort
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        selectedCommunicationMethod = CType(cmbxMethod.SelectedItem, Globals.CommunicationMethods)
        selectedIPAddress = txtIPAddress.Text.Trim()
        selectedEthPort = CInt(nudEthPort.Value)
        selectedComPort = CInt(nudComPort.Value)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
