''' <summary>
''' Lists the models of frmMain.devicePropertiesList. GetSelectedDeviceType never returns Nothing:
''' before an OK, or after Cancel, it gives the current model (the first one when the current
''' model is not in the list).
''' </summary>
Public Class DeviceTypeDlg

    ' The model chosen with OK; Nothing when the dialog was cancelled.
    Private _selected As Globals.DeviceProperties

    Private Sub DeviceTypeDlg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lstDeviceTypes.Items.Clear()
        For Each dp As Globals.DeviceProperties In frmMain.devicePropertiesList
            lstDeviceTypes.Items.Add(dp)
        Next
        lstDeviceTypes.SelectedItem = GetSelectedDeviceType()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If lstDeviceTypes.SelectedItem Is Nothing Then Exit Sub
        _selected = CType(lstDeviceTypes.SelectedItem, Globals.DeviceProperties)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        _selected = Nothing
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Public Function GetSelectedDeviceType() As Globals.DeviceProperties
        If _selected IsNot Nothing Then Return _selected
        For Each dp As Globals.DeviceProperties In frmMain.devicePropertiesList
            If dp.Type = frmMain.currentConfig.deviceProps.Type Then Return dp
        Next
        Return frmMain.devicePropertiesList(0)
    End Function
End Class
