' Shows a byte buffer in the rich text box as three aligned rows: each byte's index, its hex value
' and its character. A caller passes the bytes to DisplayCommData, and OK closes the dialog with
' an OK result.
Imports System.Windows.Forms

Public Class CommDataDisplayDlg


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub CommDataDisplayDlg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Public Sub DisplayCommData(ByVal commData() As Byte)

        Dim strText As String

        ' A Nothing buffer leaves the old text shown, while an empty array clears it and writes
        ' two bare line breaks.
        If commData Is Nothing Then
            Return
        End If

        rchCommData.Text = ""
        rchCommData.Clear()

        ' Every field in all three rows is four characters wide so the columns line up, e.g. index
        ' 5 becomes "005 ".
        For cnt As Integer = 0 To commData.Length - 1
            strText = cnt.ToString()
            While strText.Length < 3
                strText = "0" & strText
            End While
            rchCommData.Text = rchCommData.Text & strText & " "
        Next
        rchCommData.Text = rchCommData.Text & vbCrLf


        For cnt As Integer = 0 To commData.Length - 1
            ' Byte 10 formats as "A", is padded to "0A" and then gets two spaces.
            strText = commData(cnt).ToString("X")
            While strText.Length < 2
                strText = "0" & strText
            End While
            rchCommData.Text = rchCommData.Text & strText & "  "
        Next
        rchCommData.Text = rchCommData.Text & vbCrLf

        For cnt As Integer = 0 To commData.Length - 1
            ' Only bytes 33 to 254 print as characters. Control codes, the space byte 32 and 255
            ' print as a blank, which keeps the column one character wide.
            If commData(cnt) > 32 And commData(cnt) < 255 Then
                strText = Chr(commData(cnt))
            Else
                strText = " "
            End If
            rchCommData.Text = rchCommData.Text & strText & "   "
        Next
    End Sub
End Class
