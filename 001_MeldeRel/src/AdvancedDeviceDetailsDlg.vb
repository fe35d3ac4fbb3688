''' <summary>
''' Sets the connected device's MAC address and restores its factory settings. isChanged tells the
''' caller to reconnect.
''' </summary>
Public Class AdvancedDeviceDetailsDlg

    Public isChanged As Boolean

    ' The MAC read when the dialog opened.
    Private _mac As String

    Private Sub AdvancedDeviceDetailsDlg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        isChanged = False
        chbxFactory.Checked = False
        _mac = dlgDeviceIP.QueryDevice("NTMC")
        txtMAC.Text = _mac
    End Sub

    ''' <summary>
    ''' The MAC is sent first, since a factory reset afterwards restarts the device.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        isChanged = False
        If txtMAC.Text.Trim() <> _mac Then
            If dlgDeviceIP.SendToDevice("#NTMC " & txtMAC.Text.Trim()) Then
                isChanged = True
            Else
                MsgBox("The device did not accept the MAC address.", MsgBoxStyle.Exclamation)
            End If
        End If
        If chbxFactory.Checked Then
            If dlgDeviceIP.SendToDevice("#FACTORY") Then
                isChanged = True
            Else
                MsgBox("The device did not restore its factory settings.", MsgBoxStyle.Exclamation)
            End If
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
