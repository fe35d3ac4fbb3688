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

    ''' <summary>
    ''' Builds the script as a write would, but with IsScriptSavingFlag set CreateConfigScript stores
    ''' script.ini in &lt;working dir&gt;\&lt;assembly name&gt; (and scheduler.ini in GL) instead of
    ''' sending them.
    ''' </summary>
    Private Sub SaveScriptFilesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveScriptFilesToolStripMenuItem.Click
        RegisterAlerts = New System.Text.StringBuilder
        TelvilorRcConfig_2_Directory = mainDirectory + "\\" + IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        IO.Directory.CreateDirectory(TelvilorRcConfig_2_Directory)
        IsScriptSavingFlag = True
        WriteMacroScriptValidationFlag = True
        If CreateConfigScript(currentConfig.deviceProps) And WriteMacroScriptValidationFlag Then
            StatusLabel.Text = "Script files saved in " + TelvilorRcConfig_2_Directory
        Else
            StatusLabel.Text = "Saving script files failed: " + WriteMacroScriptErrorMessage
        End If
        IsScriptSavingFlag = False
    End Sub

    ''' <summary>
    ''' Lowers both minimum firmware versions so that ConnectDevice accepts any firmware.
    ''' </summary>
    Private Sub ResetSWVersionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetSWVersionToolStripMenuItem.Click
        MinFwVerForStandAloneConfiguration = New Version("0.0.0.0")
        MinFwVerForWebPagesFeatureAndAnalogAudioFeature = New Version("0.0.0.0")
    End Sub

    ''' <summary>
    ''' Restores the minimum firmware versions that Load sets.
    ''' </summary>
    Private Sub SetVersionLimitationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetVersionLimitationToolStripMenuItem.Click
        MinFwVerForStandAloneConfiguration = New Version("1.0.1.0")
        MinFwVerForWebPagesFeatureAndAnalogAudioFeature = New Version("2.90.0.0")
    End Sub

    Private Sub DisabelFormatCommandToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisabelFormatCommandToolStripMenuItem.Click
        FormatEnabelFlag = False
        DisabelFormatCommandToolStripMenuItem.Enabled = False
        EnabelFormatCommandToolStripMenuItem.Enabled = True
    End Sub

    Private Sub EnabelFormatCommandToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnabelFormatCommandToolStripMenuItem.Click
        FormatEnabelFlag = True
        DisabelFormatCommandToolStripMenuItem.Enabled = True
        EnabelFormatCommandToolStripMenuItem.Enabled = False
    End Sub

    Private Sub SendingWebFilesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SendingWebFilesToolStripMenuItem.Click
        ' The run starts from 0, as the write's does; a write leaves the bar at its maximum.
        ProgressBar1.Value = 0
        If Not SendingWebFilesToDevice() Then MsgBox("Sending web files failed.")
    End Sub

    Private Sub SendingGLWebPageToDeviceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SendingGLWebPageToDeviceToolStripMenuItem.Click
        ProgressBar1.Value = 0
        If Not SendWebAccessFolderToDevice() Then MsgBox("Sending web pages failed.")
    End Sub

    Private Sub SendingSpecialMacoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SendingSpecialMacoToolStripMenuItem.Click
        ' SendSpecialMacros reports through the same flag and message as the write path.
        WriteMacroScriptValidationFlag = True
        SendSpecialMacros()
        If Not WriteMacroScriptValidationFlag Then MsgBox("Sending special macros failed." + vbCr + WriteMacroScriptErrorMessage)
    End Sub

    ''' <summary>
    ''' Switches the advanced features at run time: the check mark follows the flag, the Scheduling
    ''' menu and the clock box are shown as for a newly chosen device, and the special macro lists are
    ''' rebuilt for the new setting.
    ''' </summary>
    Private Sub EnabeldToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnabeldToolStripMenuItem.Click
        Globals.ENABLED_ADVANCED_FEATURES = Not Globals.ENABLED_ADVANCED_FEATURES
        EnabeldToolStripMenuItem.Checked = Globals.ENABLED_ADVANCED_FEATURES
        If Not currentConfig.deviceProps.Name.Contains("RC-2") And Not currentConfig.deviceProps.Name.Contains("RC-52") Then
            SchedulingToolStripMenuItem.Visible = Globals.ENABLED_ADVANCED_FEATURES
            chbxChangeTime.Visible = Globals.ENABLED_ADVANCED_FEATURES
        End If
        BuildSpecialMacroListNewVersion(currentConfig)
        BuildSpecialMacrosList()
    End Sub
End Class
