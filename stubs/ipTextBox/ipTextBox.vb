' Stand-in for the third-party IP address control (ipTextbox.ipTextBox) that the dialogs were designed
' with; that assembly is not available.
''' <summary>
''' A text box for a dotted IPv4 address, read and written through IPaddress.
''' </summary>
Public Class ipTextBox
    Inherits TextBox

    Public Property IPaddress() As String
        Get
            Return Me.Text.Trim()
        End Get
        Set(ByVal value As String)
            Me.Text = value
        End Set
    End Property

    ''' <summary>
    ''' True for four dot-separated numbers from 0 to 255.
    ''' </summary>
    Public Function IsValid() As Boolean
        Dim parts() As String = IPaddress.Split("."c)
        If parts.Length <> 4 Then Return False
        For Each part As String In parts
            Dim number As Byte
            If Not Byte.TryParse(part, number) Then Return False
        Next
        Return True
    End Function
End Class
