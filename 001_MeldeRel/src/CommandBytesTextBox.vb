''' <summary>
''' Shows a private copy of a byte array as hex, decimal or mixed string text, and its right-click
''' menu switches between those formats. Setting DisplayFormat or CommandBytes re-renders the text
''' through RefreshCommandBytes, but nothing is rendered until bytes have been set. Pressing Enter
''' turns the typed text into bytes with Drivers.GetInstance.MixList2Bytes and stores them through
''' CommandBytes. The text is then rewritten in the current format, so what the user typed is
''' replaced by the canonical rendering.
''' </summary>
Public Class CommandBytesTextBox
    Inherits RichTextBox

    Private _displayFormat As BytesDisplayFormats
    Private _commandBytes As Byte()

    Public Property DisplayFormat() As BytesDisplayFormats
        Get
            Return _displayFormat
        End Get
        Set(ByVal value As BytesDisplayFormats)
            _displayFormat = value
            Me.RefreshCommandBytes()
        End Set
    End Property

    Public Property CommandBytes() As Byte()
        Get
            Return _commandBytes
        End Get
        Set(ByVal value As Byte())
            ' Assigning Nothing is ignored, so the previous bytes and text stay as they were.
            If value IsNot Nothing Then

                ' A copy is stored, so later changes to the caller's array do not alter what this
                ' box holds.
                _commandBytes = New Byte(value.Length - 1) {}
                Array.Copy(value, _commandBytes, value.Length)
                Me.RefreshCommandBytes()
            End If
        End Set
    End Property

    Public Sub New()
        Me.ContextMenuStrip = GenerateContextMenu()
    End Sub

    Private Function GenerateContextMenu() As ContextMenuStrip
        Dim contextMenuItems As New ContextMenuStrip()
        ' Each label's text is the key HandleFormatClick matches on, so renaming a label also
        ' needs the matching Case changed.
        contextMenuItems.Items.Add(New ToolStripLabel("Hex", Nothing, False, New EventHandler(AddressOf HandleFormatClick)))
        contextMenuItems.Items.Add(New ToolStripLabel("Decimal", Nothing, False, New EventHandler(AddressOf HandleFormatClick)))
        contextMenuItems.Items.Add(New ToolStripLabel("String", Nothing, False, New EventHandler(AddressOf HandleFormatClick)))
        Return contextMenuItems
    End Function

    Private Sub HandleFormatClick(ByVal sender As Object, ByVal e As EventArgs)
        Select Case (CType(sender, ToolStripLabel).Text)
            Case "Hex"
                Me.DisplayFormat = BytesDisplayFormats.BYTES_DISPLAY_HEX
            Case "Decimal"
                Me.DisplayFormat = BytesDisplayFormats.BYTES_DISPLAY_DECIMAL
            Case "String"
                Me.DisplayFormat = BytesDisplayFormats.BYTES_DISPLAY_STRING
        End Select
    End Sub


    Private Sub TextToCommandBytes()
        Me.CommandBytes = Drivers.GetInstance.MixList2Bytes(Me.Text, False)
    End Sub

    Private Sub RefreshCommandBytes()
        ' Before any bytes are set, a format change leaves the current text untouched.
        If _commandBytes Is Nothing Then Exit Sub

        If _displayFormat = BytesDisplayFormats.BYTES_DISPLAY_DECIMAL Then
            Me.Text = BytesVectorToDecimal(_commandBytes)
        ElseIf _displayFormat = BytesDisplayFormats.BYTES_DISPLAY_HEX Then
            Me.Text = BytesVectorToHex(_commandBytes)
        ElseIf _displayFormat = BytesDisplayFormats.BYTES_DISPLAY_STRING Then
            Me.Text = BytesVectorToMix(_commandBytes)
        End If
    End Sub

    Private Sub CommandBytesTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Enter is marked handled, so no newline is inserted. If the typed text converts to
        ' Nothing, the setter ignores it, and the refresh restores the text of the previous bytes.
        If (e.KeyChar = Chr(Keys.Enter)) Then
            TextToCommandBytes()
            RefreshCommandBytes()
            e.Handled = True
        End If
    End Sub

    Private Sub CommandBytesTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged

    End Sub
End Class
