' Reads one macro of one button from the connected device, one command at a time, and lists each
' raw response as a row of hex bytes. For each command index, a 457-byte request is built with a
' fixed prefix, the button index, and the macro and command indexes.
' CommSocket.GetInstance.CommunicateWithConnectedDevice sends it and returns how many response
' bytes were read. Selecting a list row copies its text into the detail box. Loading the dialog
' and starting each read both clear the list and the detail box.
Option Strict Off
Option Explicit On

Public Class CommandsListDlg

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub




    Private Sub btnReadButtonMacro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadButtonMacro.Click


        ' The upper bounds are inclusive, so the request holds 457 bytes and the response buffer
        ' holds 501.
        Dim devCommand(456) As Byte
        Dim devResponse(500) As Byte

        Dim Button_index As Integer
        Dim command_index As Integer
        Dim Macro_index As Integer

        Dim Nb_bytes_read As Integer

        Dim strData As String = ""
        Button_index = nudButtonIndex.Value
        ' The macro number is entered from 1 but sent from 0, so an entry of 1 is sent as 0.
        Macro_index = nudMacroIndex.Value - 1

        lstMacroCommandsData.Items.Clear()
        rtbSelectedCommandData.Text = String.Empty

        'List Box header
        Dim header As String = ""
        Dim i As Integer
        For i = 0 To 456
            ' Each column label is three zero-padded digits and a space, for example "007 ".
            header = header & i.ToString.PadLeft(3, "0"c) & " "
        Next
        lstMacroCommandsData.Items.Add(header)
        lstMacroCommandsData.Items.Add("".PadLeft(1824, "="c))

        Dim command_number As Integer
        For command_number = 1 To MAX_COMMANDS_IN_MACRO
            Try
                command_index = command_number - 1


                devCommand(0) = 0
                devCommand(1) = 0
                devCommand(2) = 0
                devCommand(3) = 1

                ' Option Strict Off converts these Integers to Byte implicitly, so indexes must be
                ' in the range 0 to 255.
                devCommand(4) = Button_index
                devCommand(5) = 0
                devCommand(6) = 1
                devCommand(7) = command_index

                ' These writes come after bytes 0 to 7, so they win if a protocol index falls in
                ' that range.
                devCommand(PROTOCOL_INDEX_MACRO_INDEX) = Macro_index
                devCommand(PROTOCOL_INDEX_COMMAND_INDEX) = command_index

                Nb_bytes_read = CommSocket.GetInstance.CommunicateWithConnectedDevice(devCommand, devResponse)
                ' A count of zero or less stops the whole read, and rows already added stay in the
                ' list.
                If Nb_bytes_read > 0 Then

                    strData = ""
                    Dim l As Integer
                    For l = 0 To Nb_bytes_read - 1
                        ' Each byte becomes two uppercase hex digits and two spaces, for example
                        ' 10 gives "0A  ".
                        strData = strData & devResponse(l).ToString("X").PadLeft(2, "0"c) & "  "
                    Next
                    lstMacroCommandsData.Items.Add(strData)
                Else
                    MsgBox("Device is not responding")
                    Exit Sub
                End If

            Catch ErrorReport As ApplicationException
                Console.WriteLine(ErrorReport.Message)
                MsgBox(ErrorReport.Message)
            End Try
        Next

    End Sub

    Private Sub lstMacroCommandsData_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstMacroCommandsData.SelectedIndexChanged
        If lstMacroCommandsData.SelectedIndex <> -1 Then
            ' The header and separator rows can be selected as well, and their text is copied the
            ' same way.
            rtbSelectedCommandData.Text = lstMacroCommandsData.SelectedItem
        Else
            rtbSelectedCommandData.Text = String.Empty
        End If
    End Sub

    Private Sub CommandsListDlg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lstMacroCommandsData.Items.Clear()
        rtbSelectedCommandData.Text = String.Empty
    End Sub

End Class
