''' <summary>
''' Shown at start-up when the driver database holds no vendor.
''' </summary>
Public Class NoDriversNoticeDlg

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
