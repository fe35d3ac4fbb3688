''' <summary>
''' A dialog for picking a backlight colour, either by clicking a swatch in a 7×7 grid or by moving
''' three red/green/blue scroll bars. The chosen colour lives in pnlColor.Tag, and GetColorResult
''' reads it back. Every change goes through RefreshColorResult, which paints the preview, syncs the
''' scroll bars and moves a frame panel onto the matching swatch. On load, any colour already set is
''' read before the grid is rebuilt, then applied again so the frame can find its swatch.
''' </summary>
Public Class BacklightColorSelectionDialog

    Private _disableScrollEvent As Boolean = False
    ''' <summary>
    ''' Frame control that RefreshColorResult re-parents into the selected swatch; it is docked to
    ''' fill the swatch and has a double outset border.
    ''' </summary>
    Private _selectionControl As New TableLayoutPanel

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub LoadTableWithColors(ByVal tbl As TableLayoutPanel)
        Dim newPanel As Panel
        Dim canCreate As Boolean
        Dim Rval, Gval, Bval As Byte
        Dim green, blue As Byte
        Dim red As Byte
        Dim steps() As Byte
        ' The grid only indexes steps 0 to 3, so ValueSteps must hold at least four entries.
        steps = BacklightColor.ValueSteps
        tbl.Controls.Clear()

        tbl.ColumnCount = 7
        tbl.RowCount = 7
        tbl.ColumnStyles.Clear()
        For i = 0 To 6
            tbl.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
            tbl.RowStyles.Add(New RowStyle(SizeType.AutoSize))
        Next
        tbl.CellBorderStyle = TableLayoutPanelCellBorderStyle.Single

        For r = 0 To 6
            For c = 0 To 6
                newPanel = New Panel
                canCreate = True
                'top left cross
                If r <= 3 And c <= 3 Then
                    red = 3
                    green = CByte(r)
                    blue = CByte(c)
                    'bottom left cross
                ElseIf r > 3 And c <= 2 Then
                    red = 6 - r
                    green = 3
                    blue = CByte(c)
                    'top right cross
                ElseIf r <= 3 And c > 3 Then
                    red = 6 - c
                    green = CByte(r)
                    blue = 3
                Else
                    canCreate = False
                End If

                If canCreate = True Then
                    Rval = steps(red)
                    Gval = steps(green)
                    Bval = steps(blue)
                    newPanel.BackColor = Color.FromArgb(Rval, Gval, Bval)
                    ' The tag stores the step indices, not the RGB bytes, so click handling can
                    ' rebuild the colour.
                    newPanel.Tag = New BacklightColor(red, green, blue, 5)
                    AddHandler newPanel.MouseClick, AddressOf ColorPanelClicked
                Else
                    newPanel.BackColor = Color.FromArgb(128, 128, 128)
                    ' A Nothing tag with no click handler makes grey cells inert;
                    ' ColorPanelClicked also checks the tag.
                    newPanel.Tag = Nothing
                End If
                newPanel.BorderStyle = BorderStyle.None
                newPanel.Width = 30
                newPanel.Height = 30
                newPanel.Margin = New Padding(0)

                tbl.Controls.Add(newPanel, c, r)
            Next
        Next
    End Sub

    Private Sub ColorPanelClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If Not e.Button = Windows.Forms.MouseButtons.Left Then
            Exit Sub
        End If
        ' Reaches Tag through late binding on Object.
        If sender.tag Is Nothing Then Exit Sub

        Dim r, g, b As Byte

        r = CType(sender.tag, BacklightColor).R
        g = CType(sender.tag, BacklightColor).G
        b = CType(sender.tag, BacklightColor).B
        ' Clicking the index combination (1,1,1) leaves the result unchanged.
        If Not (r = 1 And g = 1 And b = 1) Then
            RefreshColorResult(New BacklightColor(r, g, b, 1))
        End If
    End Sub

    Private Sub BacklightColorSelectionDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Read before the grid is rebuilt, because a colour may already have been set through
        ' RefreshColorResult.
        Dim col As BacklightColor = GetColorResult()
        LoadTableWithColors(tblColorsHigh)

        If col IsNot Nothing Then
            ' Applied only after the grid exists, so the frame can find its matching swatch.
            RefreshColorResult(col)
        End If
        _selectionControl.Dock = DockStyle.Fill
        _selectionControl.BackColor = Color.Transparent
        _selectionControl.CellBorderStyle = TableLayoutPanelCellBorderStyle.OutsetDouble
        _selectionControl.RowCount = 1
        _selectionControl.ColumnCount = 1
    End Sub

    Private Sub BacklightColorSelectionDialog_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        OK_Button.Focus()
    End Sub

    Public Sub RefreshColorResult(ByVal blc As BacklightColor)
        If blc Is Nothing Then Exit Sub
        Dim steps() As Byte = BacklightColor.ValueSteps

        pnlColor.Tag = blc
        pnlColor.BackColor = Color.FromArgb(steps(blc.R), steps(blc.G), steps(blc.B))

        ' Flag is raised while the bars are written so sb_Scroll ignores any Scroll event raised
        ' meanwhile. The values must lie within each bar's range.
        _disableScrollEvent = True
        sbRed.Value = blc.R
        sbGreen.Value = blc.G
        sbBlue.Value = blc.B
        _disableScrollEvent = False


        ' Detach the frame first. If no swatch matches, for example a scroll-bar combination
        ' outside the grid, the frame stays hidden.
        _selectionControl.Parent = Nothing
        For Each c As Control In tblColorsHigh.Controls
            If TypeOf c Is Panel Then
                Dim p As Panel = c
                If p.Tag IsNot Nothing AndAlso TypeOf p.Tag Is BacklightColor Then
                    Dim bc As BacklightColor = p.Tag
                    ' Matches on R, G and B only; the fourth constructor argument is ignored.
                    If blc.R = bc.R AndAlso blc.G = bc.G AndAlso blc.B = bc.B Then
                        _selectionControl.Parent = p
                    End If
                End If
            End If
        Next



    End Sub

    Public Function GetColorResult() As BacklightColor
        If pnlColor.Tag IsNot Nothing AndAlso TypeOf pnlColor.Tag Is BacklightColor Then
            Return DirectCast(pnlColor.Tag, BacklightColor)
        End If
        Return Nothing
    End Function

    Private Sub sb_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles sbBlue.Scroll, sbGreen.Scroll, sbRed.Scroll
        If _disableScrollEvent Then Exit Sub
        If ReferenceEquals(sender, sbRed) Then
            ' During Scroll the moving bar's Value still holds the old position, so e.NewValue is
            ' used for it. CByte throws if a value exceeds 255.
            RefreshColorResult(New BacklightColor(CByte(e.NewValue), CByte(sbGreen.Value), CByte(sbBlue.Value), 1))
        ElseIf ReferenceEquals(sender, sbGreen) Then
            RefreshColorResult(New BacklightColor(CByte(sbRed.Value), CByte(e.NewValue), CByte(sbBlue.Value), 1))
        ElseIf ReferenceEquals(sender, sbBlue) Then
            RefreshColorResult(New BacklightColor(CByte(sbRed.Value), CByte(sbGreen.Value), CByte(e.NewValue), 1))
        End If
    End Sub


End Class
