''' <summary>
''' Lets the user pick one of the devices that Discover found. The caller fills devices before
''' ShowDialog; OK sets selectedDevice.
''' </summary>
Public Class SelectDeviceDlg

    Public devices As New List(Of Globals.DeviceDetail)
    Public selectedDevice As Globals.DeviceDetail

    Private Sub SelectDeviceDlg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lstDevices.Items.Clear()
        For Each d As Globals.DeviceDetail In devices
            lstDevices.Items.Add(d.name & " / " & d.model & " / " & d.ip)
        Next
        If lstDevices.Items.Count > 0 Then lstDevices.SelectedIndex = 0
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If lstDevices.SelectedIndex < 0 Then Exit Sub
        selectedDevice = devices(lstDevices.SelectedIndex)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
