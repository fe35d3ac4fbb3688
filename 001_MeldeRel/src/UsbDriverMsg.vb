''' <summary>
''' Shown at start-up when the USB-COM driver is missing. "Don't show again" clears
''' Globals.ShowUsbDriverMsg, which the program saves on exit.
''' </summary>
Public Class UsbDriverMsg

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If chbxDontShow.Checked Then Globals.ShowUsbDriverMsg = False
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
