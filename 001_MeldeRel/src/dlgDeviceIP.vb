Imports System.Text

''' <summary>
''' Shows the connected device's network details as the device reports them and sends, on OK, a set
''' command for each value the user changed. isChanged tells the caller to reconnect.
''' </summary>
Public Class dlgDeviceIP

    Public isChanged As Boolean

    ' Same order as GetValues. The IP goes last, because the device may move to it at once.
    Private Shared ReadOnly COMMANDS As String() = {"NAME", "ETHP", "NTDH", "NTMSK", "NTGT", "NTIP"}
    ' The values read when the dialog opened.
    Private _read As String()

    ''' <summary>
    ''' Sends "#CMD?" and returns the value of the reply "~01@CMD value", or "" without an answer.
    ''' </summary>
    Friend Shared Function QueryDevice(ByVal cmd As String) As String
        Dim response As Byte() = New Byte(-1) {}
        If CommSocket.GetInstance().CommunicateWithConnectedDevice(Encoding.ASCII.GetBytes("#" & cmd & "?" & vbCr), response) <= 0 Then Return ""
        Dim reply As String = Encoding.ASCII.GetString(response).Split(vbLf(0))(0).Trim()
        Dim i As Integer = reply.IndexOf(" ")
        If i < 0 Then Return ""
        Return reply.Substring(i + 1).Trim()
    End Function

    ''' <summary>
    ''' Sends a set command such as "#NTIP 10.0.0.5"; True when the device answers OK.
    ''' </summary>
    Friend Shared Function SendToDevice(ByVal command As String) As Boolean
        Dim response As Byte() = New Byte(-1) {}
        If CommSocket.GetInstance().CommunicateWithConnectedDevice(Encoding.ASCII.GetBytes(command & vbCr), response) <= 0 Then Return False
        Return Encoding.ASCII.GetString(response).Contains("OK")
    End Function

    Private Function GetValues() As String()
        Return New String() {txtName.Text.Trim(), CInt(nudPort.Value).ToString(), If(chbxDHCP.Checked, "1", "0"), _
                             txtMask.Text.Trim(), txtGateway.Text.Trim(), txtIP.Text.Trim()}
    End Function

    Private Sub dlgDeviceIP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        isChanged = False
        txtName.Text = QueryDevice("NAME")
        nudPort.Value = Val(QueryDevice("ETHP"))
        chbxDHCP.Checked = (QueryDevice("NTDH") = "1")
        txtMask.Text = QueryDevice("NTMSK")
        txtGateway.Text = QueryDevice("NTGT")
        txtIP.Text = QueryDevice("NTIP")
        _read = GetValues()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim values As String() = GetValues()
        Dim failed As String = ""
        isChanged = False
        For i As Integer = 0 To COMMANDS.Length - 1
            If values(i) <> _read(i) Then
                If SendToDevice("#" & COMMANDS(i) & " " & values(i)) Then
                    isChanged = True
                    ' The unit now answers at its new address, so the link follows it there.
                    If COMMANDS(i) = "NTIP" Then CommSocket.GetInstance().connection._IPAddress = values(i)
                Else
                    failed &= " " & COMMANDS(i)
                End If
            End If
        Next
        If failed <> "" Then MsgBox("The device did not accept:" & failed, MsgBoxStyle.Exclamation)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
