''' <summary>
''' Asked by Revision.AddCommands when a merged driver file holds a command the revision already
''' has. Each button closes the dialog with its own DialogResult, which the caller compares with
''' the OVERWRITE_* values; closing it any other way keeps the existing command.
''' </summary>
Public Class DuplicateCommandDlg
    Public Const OVERWRITE_YES As Integer = DialogResult.Yes
    Public Const OVERWRITE_YES_ALL As Integer = DialogResult.Retry
    Public Const OVERWRITE_NO As Integer = DialogResult.No
    Public Const OVERWRITE_NO_ALL As Integer = DialogResult.Ignore

    Public Sub SetVendor(ByVal vendor As String)
        lblVendor.Text = "Vendor: " & vendor
    End Sub

    Public Sub SetDevice(ByVal device As String)
        lblDevice.Text = "Device: " & device
    End Sub

    Public Sub SetRevision(ByVal revision As String)
        lblRevision.Text = "Revision: " & revision
    End Sub

    Public Sub SetCommand(ByVal command As String)
        lblCommand.Text = "Command: " & command
    End Sub
End Class
