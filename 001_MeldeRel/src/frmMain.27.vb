Imports Telvilor.WebGenerator


Partial Public Class frmMain

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A text-free, borderless Label used as a plain coloured block. AutoSize is off so the given
    ''' Width and Height are kept.
    ''' </summary>
    Class CustomGUIRectangle : Inherits Label
        'constructor
        Public Sub New(ByVal position As Drawing.Point, ByVal dimensions As Drawing.Size, ByVal color As Drawing.Color)
            MyBase.New()

            'location
            Me.AutoSize = False
            Me.BorderStyle = BorderStyle.None
            Me.Top = position.Y
            Me.Left = position.X

            'dimensions
            Me.Width = dimensions.Width
            Me.Height = dimensions.Height

            'color
            Me.BackColor = color
        End Sub
    End Class

    'checks if the answer is valid for the macro selected at the monitor tab
    'if all ok puts the answer in the active macro

    Private Sub cmbxMonitorAnswers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbxMonitorAnswers.SelectedIndexChanged
        Dim SelectedAnswer As Command = cmbxMonitorAnswers.SelectedItem
        ' Requires a selected node whose Tag holds an RCMacro.
        Dim selectedSubMacro As RCMacro = treeViewMonitorEventsMacros.SelectedNode.Tag

        ' SelectedItem is Nothing while the combo has no selection, and the macro is then left
        ' unchanged.
        If SelectedAnswer Is Nothing Then
            Exit Sub
        End If

        'set answer
        selectedSubMacro.MonitorAnswer = SelectedAnswer
        SelectedMonitorActiveMacro = selectedSubMacro

        'put in device macros (for writing)
        For macroIndex As Integer = 0 To RCDevice.GetInstance.MonitorEventsMacros.Count - 1
            ' Copies every root node's Tag back by position, so the tree's root nodes must stay in
            ' the same order as MonitorEventsMacros and be at least as many, or this throws.
            RCDevice.GetInstance.MonitorEventsMacros.Item(macroIndex) = treeViewMonitorEventsMacros.Nodes.Item(macroIndex).Tag
        Next

        RefreshCommandsList()
    End Sub

    Private Sub cmbxPort_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbxPort.SelectedIndexChanged
        Dim selectedPort As String = cmbxPort.SelectedItem
        Dim selectedSubMacro As RCMacro = treeViewMonitorEventsMacros.SelectedNode.Tag

        If selectedPort Is Nothing Then
            Exit Sub
        End If

        'set port
        selectedSubMacro.MonitorPort = selectedPort
        SelectedMonitorActiveMacro = selectedSubMacro

        'put in device macros (for writing)
        For macroIndex As Integer = 0 To RCDevice.GetInstance.MonitorEventsMacros.Count - 1
            RCDevice.GetInstance.MonitorEventsMacros.Item(macroIndex) = treeViewMonitorEventsMacros.Nodes.Item(macroIndex).Tag
        Next

        RefreshCommandsList()

    End Sub

    Private Sub btnAddMonEvent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddMonEvent.Click
    End Sub

    Private Sub WriteConfigurationOnlyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WriteConfigurationOnlyToolStripMenuItem.Click
        ' The flag is True only while the shared write handler runs, which gets Nothing for sender
        ' and e.
        WriteConfigurationOnly = True
        btnWriteConfig_Click(Nothing, Nothing)
        WriteConfigurationOnly = False

    End Sub
End Class
