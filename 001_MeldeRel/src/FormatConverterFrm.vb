''' <summary>
''' Shows a typed byte string as hex, decimal, mix and text, updated on every change. The input is
''' read as a mix list (Drivers.MixList2Bytes), or else as frmMain.ParseByteString reads it (which
''' also takes numbers separated by spaces). Unreadable input clears the results.
''' </summary>
Public Class FormatConverterFrm

    Private Sub txtInput_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInput.TextChanged
        Dim bytes As Byte() = Drivers.GetInstance().MixList2Bytes(txtInput.Text, False)
        If bytes Is Nothing Then bytes = frmMain.ParseByteString(txtInput.Text)
        txtHex.Text = Globals.BytesVectorToHex(bytes)
        txtDecimal.Text = Globals.BytesVectorToDecimal(bytes)
        txtMix.Text = Globals.BytesVectorToMix(bytes)
        txtText.Text = Globals.BytesVectorToString(bytes)
    End Sub
End Class
