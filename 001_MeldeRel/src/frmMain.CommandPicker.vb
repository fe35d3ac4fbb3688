' Builds the main form's cascading pickers (port, vendor, device, revision, command) and shows the
' bytes of the chosen command. The vendor, device and revision handlers each rebuild the next list
' down, ending in RefreshCommands. RefreshCommands fills cmbxCommands with fixed one-byte commands
' for ports without a driver, or with the selected revision's driver commands filtered to IR or
' non-IR. Nearly every handler then calls UpdateCommandWithParametersQuiet on editCommand, so the
' edited command follows the controls, and RefreshCommandBytes renders the current command as hex.
' Selecting a command also rearranges the extra controls that power-amplifier, button-colour and
' ignore-button ports need, all driven by the shared currentConfig and the form's controls.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the command list for the selected port and tries to keep the previous choice. Each
    ''' branch fills the list differently, and the shared tail enables the combo and reselects.
    ''' </summary>
    Private Sub RefreshCommands()
        ' The text is read before Clear so the same command can be picked again once the list is
        ' rebuilt, for example when only the revision changed.
        Dim oldCommand = cmbxCommands.Text
        cmbxCommands.Items.Clear()
        ' The width is reset to 120 on every call because the button-colour and ignore-button
        ' branches shrink it to 40. Without the reset, a later port would keep the narrow combo.
        cmbxCommands.Width = 120
        cmbxCommands.DropDownWidth = 120
        ' DirectCast gives Nothing when no port is selected, so every branch tests selectedPort
        ' IsNot Nothing first. A missing port falls through to the final Else, where it shows no
        ' driver commands.
        Dim selectedPort As Globals.PortMap = DirectCast(cmbxPorts.SelectedItem, Globals.PortMap)

        If selectedPort IsNot Nothing AndAlso selectedPort.IsEmptyPort Then      'There is no port selected, hence no commands to show
        ElseIf selectedPort IsNot Nothing AndAlso selectedPort.IsRelayPort Then
            AddOpenCloseCommands()
        ElseIf selectedPort IsNot Nothing AndAlso selectedPort.IsInnerPort Then
            ' Only the device family tested here gets the four bank commands. Any other inner port
            ' ends with an empty list, and the tail disables the combo.
            If currentConfig.deviceProps.Family = Globals.DeviceFamilies.RC84 Then
                For i = 1 To 4
                    Dim bankCommand As New Command
                    bankCommand.Description = "Select Bank #" & i
                    ' Four-byte payload whose last byte is the bank number. Bank 3 gives the bytes
                    ' 00 02 00 03.
                    bankCommand.Bytes = New Byte() {&H0, &H2, &H0, CByte(i)}
                    ' Every command this method adds, fixed or from a driver, ends up with
                    ' isDriverCommand set to True.
                    bankCommand.isDriverCommand = True
                    cmbxCommands.Items.Add(bankCommand)
                Next
            End If
        ElseIf selectedPort IsNot Nothing AndAlso selectedPort.IsSwitcherPort Then
            AddSwitcherCommands()
        ElseIf selectedPort IsNot Nothing AndAlso selectedPort.IsPowerAmpPort Then
            ' Turning sorting off keeps the items in the order they are added. Only the power-amp
            ' and button branches set Sorted here.
            cmbxCommands.Sorted = False
            AddPwrAmpCommands()
        ElseIf selectedPort IsNot Nothing AndAlso selectedPort.IsButtonColor Then
            ' The narrow combo fits the short button-ID numbers that AddButtonColorCommands adds.
            cmbxCommands.Width = 40
            cmbxCommands.DropDownWidth = 40
            ' Without sorting, button IDs stay in numeric order (1, 2 … 10) rather than text order
            ' (1, 10, 2).
            cmbxCommands.Sorted = False
            AddButtonColorCommands()
        ElseIf selectedPort IsNot Nothing AndAlso selectedPort.IsIgnoreButton Then
            cmbxCommands.Width = 40
            cmbxCommands.DropDownWidth = 40
            cmbxCommands.Sorted = False
            AddButtonColorCommands()
        ElseIf selectedPort IsNot Nothing AndAlso selectedPort.IsKeypadLcdPort Then
        Else
            ' The driver path needs a revision. With none selected, the combo is disabled, the
            ' bytes box is refreshed, and the method returns before the reselection tail.
            If cmbxRevisions.SelectedIndex = -1 Then
                cmbxCommands.Enabled = False
                RefreshCommandBytes()
                Exit Sub
            End If

            Dim showIR As Boolean
            Dim showRS422 As Boolean

            ' The kind of driver command depends on the port. An IR port shows only IR commands,
            ' any other port shows only non-IR commands, and no port shows none.
            If selectedPort Is Nothing Then
                showIR = False
                showRS422 = False

            ElseIf selectedPort.IsIRPort() Then
                showIR = True
                showRS422 = False
            Else
                showIR = False
                showRS422 = True
            End If

            ' SelectedItem is an Object, so GetCommands is bound at run time. The flag is set on
            ' each returned command before filtering, so commands that are skipped are marked too.
            For Each driverCommand As Command In cmbxRevisions.SelectedItem.GetCommands()
                driverCommand.isDriverCommand = True

                ' With an IR port, an IR command gives (True And True) Or (False And False), which
                ' is True, so it is added. A non-IR command gives False there and is skipped.
                If (driverCommand.IsIR And showIR) Or
                   (Not driverCommand.IsIR And showRS422) Then
                    cmbxCommands.Items.Add(driverCommand)
                End If

            Next
        End If

        If cmbxCommands.Items.Count > 0 Then
            cmbxCommands.Enabled = True
            ' FindStringExact returns -1 when the old text is no longer listed, and Math.Max turns
            ' that into 0 so the first item is chosen. Setting a different index raises
            ' cmbxCmds_SelectedIndexChanged, which lays out the controls and refreshes the bytes.
            Dim n = Math.Max(0, cmbxCommands.FindStringExact(oldCommand))
            cmbxCommands.SelectedIndex = n
        Else
            ' A keypad LCD port keeps the combo enabled with an empty list. Its text is then free
            ' input that cmbxCmds_Enter passes to editCommand.
            If selectedPort Is Nothing OrElse Not selectedPort.IsKeypadLcdPort Then
                cmbxCommands.Enabled = False
                RefreshCommandBytes()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds a fixed command of a port that has no driver, like the RC84 bank commands above. The
    ''' script writers read the bytes, so each command carries at least one.
    ''' </summary>
    Private Sub AddFixedCommand(ByVal description As String, ByVal value As Byte)
        ' Each fixed command holds exactly one byte, the value given.
        Dim fixedCommand As New Command(description, New Byte() {value})
        fixedCommand.isDriverCommand = True
        cmbxCommands.Items.Add(fixedCommand)
    End Sub

    ''' <summary>
    ''' Relay commands: the script opens the relay for the byte 1 (Relay_Open) and closes it for
    ''' any other (Relay_Close).
    ''' </summary>
    Private Sub AddOpenCloseCommands()
        ' Open carries 1 and Close carries 0.
        AddFixedCommand("Open", 1)
        AddFixedCommand("Close", 0)
    End Sub

    ''' <summary>
    ''' Switcher commands: the byte is the input, written as Change_Channel(port,input).
    ''' </summary>
    Private Sub AddSwitcherCommands()
        For i As Integer = 1 To 4
            ' The label and the byte agree: "Input 3" carries 3.
            AddFixedCommand("Input " & i, CByte(i))
        Next
    End Sub

    ''' <summary>
    ''' Power amplifier commands, with the names cmbxCmds_SelectedIndexChanged and
    ''' Command.SetPowerAmp recognise; the byte is the command's position.
    ''' </summary>
    Private Sub AddPwrAmpCommands()
        ' These strings must match the ones compared in cmbxCmds_SelectedIndexChanged exactly,
        ' including the spelling "Middel". Renaming one here would drop its controls from the
        ' layout.
        Dim names() As String = {"Volume set", "Volume change", "Advanced audio level", "Bass", "Middel", "Treble", "Loudness", "Mix", "Stereo", "Mute", "Channel"}
        For i As Integer = 0 To names.Length - 1
            ' Position plus one: "Volume set" carries 1 and "Channel" carries 11.
            AddFixedCommand(names(i), CByte(i + 1))
        Next
    End Sub

    ''' <summary>
    ''' Button colour and ignore-button commands name the target button: the list holds the IDs 1
    ''' to ButtonsCount, stored from cmbxCommands.Text by SetButtonColor / SetButtonIgnore.
    ''' </summary>
    Private Sub AddButtonColorCommands()
        ' A ButtonsCount of 0 leaves the list empty and the combo disabled. CByte raises an
        ' overflow error for any ID above 255.
        For i As Integer = 1 To currentConfig.deviceProps.ButtonsCount
            AddFixedCommand(i.ToString(), CByte(i))
        Next
    End Sub

    Private Sub RefreshCommandBytes()
        ' Shows the current command's bytes; the overload below can blank them instead.
        RefreshCommandBytes(False)
    End Sub

    ''' <summary>
    ''' When clear is True, the bytes are still fetched but then dropped, so the box stays empty and
    ''' the label reads "Command bytes (0)".
    ''' </summary>
    Private Sub RefreshCommandBytes(clear As Boolean)
        ' Cleared first so every branch starts from an empty box.
        rchCommandBytes.Clear()
        Dim pm As Globals.PortMap
        Dim cmd As Command
        pm = DirectCast(cmbxPorts.SelectedItem, Globals.PortMap)
        cmd = GetCurrentCommand()

        ' IR commands show a placeholder instead of hex, and the label carries no count.
        If cmd IsNot Nothing AndAlso cmd.IsIR Then
            rchCommandBytes.Text = " <IR Command Data>"
            lblCommandBytes.Text = "Command bytes"
        Else
            Dim buffer As Byte() = Nothing
            Dim byteCount = 0
            ' When GetCurrentCommandBytes returns Nothing, byteCount stays 0. A three-byte command
            ' shows its hex from Globals.BytesVectorToHex and the label "Command bytes (3)".
            buffer = GetCurrentCommandBytes()

            If clear Then
                buffer = Nothing
            End If

            If buffer IsNot Nothing Then
                Dim hexText = Globals.BytesVectorToHex(buffer)
                rchCommandBytes.Text = hexText
                byteCount = buffer.Length
            End If

            lblCommandBytes.Text = "Command bytes (" & byteCount & ")"
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the port list from the global sorted port names. A port is listed only when
    ''' currentConfig maps it and it is valid for the device; the first entry is then selected.
    ''' </summary>
    Public Sub RefreshPorts()
        cmbxPorts.Items.Clear()
        Dim pm As Globals.PortMap
        Dim showInner As Boolean = False

        ' Only the device type tested here turns its RS485 port into an internal entry with a
        ' default driver.
        If currentConfig.deviceProps.Type = Globals.DeviceTypes.VP23RC Then
            showInner = True
        End If

        For Each portname As String In Globals.GetPortNamesSorted()
            ' An index of -1 means the configuration has no mapping for this name, so the name is
            ' skipped.
            Dim idx = currentConfig.GetPortMapIndex(portname)

            If idx = -1 Then
                pm = Nothing
            Else
                pm = currentConfig.portMappings(idx)
            End If

            If pm IsNot Nothing Then
                ' myPM is the entry that is listed. The internal-device label and the default
                ' driver are set only on it, never on pm.
                Dim myPM As Globals.PortMap = New Globals.PortMap(pm)

                ' Only ports valid for this device are listed. The model names below are written
                ' to pm, the mapping held in currentConfig, so they stay on the configuration, and
                ' then go to the listed entry unless it shows an internal device.
                If Globals.IsDevicePortValid(currentConfig.deviceProps, pm) Then
                    ' For models whose name contains "SV", the serial ports are named after their
                    ' connectors. A device with a single IR port drops the "_1" suffix, and any
                    ' other keeps the plain port name.
                    If pm.portName = "RS232_1" Then
                        If (currentConfig.deviceProps.Name.Contains("SV")) Then
                            pm.portDescription = "RS-232 D-Type"
                        ElseIf (currentConfig.deviceProps.PortsCountIR = 1) Then
                            pm.portDescription = "RS232"
                        Else
                            pm.portDescription = "RS232_1"
                        End If
                    ElseIf pm.portName = "RS232_2" Then
                        If (currentConfig.deviceProps.Name.Contains("SV")) Then
                            pm.portDescription = "RS-232 Terminal block"
                        Else
                            pm.portDescription = "RS232_2"
                        End If
                    ElseIf pm.portName = "IR_1" Then
                        ' The model-name tests come before the IR-count test, so a matching model
                        ' keeps its own label even on a device with one IR port.
                        If (currentConfig.deviceProps.Name.Contains("SV-551")) Then
                            pm.portDescription = "IR Out (Selected PC)"
                        ElseIf (currentConfig.deviceProps.Name.Contains("SV-552")) Then
                            pm.portDescription = "IR Out(Video 2)"
                        ElseIf (currentConfig.deviceProps.PortsCountIR = 1) Then
                            pm.portDescription = "IR Out"
                        Else
                            pm.portDescription = "IR Out 1"
                        End If
                    ElseIf pm.portName = "IR_2" Then
                        If (currentConfig.deviceProps.Name.Contains("SV-551")) Then
                            pm.portDescription = "IR Out(Selected Video)"
                        ElseIf (currentConfig.deviceProps.Name.Contains("SV-552")) Then
                            pm.portDescription = "IR Out(Video 1)"
                        Else
                            pm.portDescription = "IR Out 2"
                        End If
                    ElseIf pm.portName = "IR_3" Then
                        If (currentConfig.deviceProps.Name.Contains("SV-551")) Then
                            pm.portDescription = "IR Out (SV-551)"
                        ElseIf (currentConfig.deviceProps.Name.Contains("SV-552")) Then
                            pm.portDescription = "IR Out (SV-552)"
                        Else
                            pm.portDescription = "IR Out 3"
                        End If
                    ElseIf pm.portName = "IR_4" Then
                        If (currentConfig.deviceProps.Name.Contains("SV-552")) Then
                            pm.portDescription = "IR Out (HDMI)"
                        Else
                            pm.portDescription = "IR Out 4"
                        End If
                    End If
                    ' The RS485 relabel takes priority, so on that device the listed entry ignores
                    ' pm's description and gets a fixed vendor, device and revision as its default
                    ' driver.
                    If pm.portName = "RS485" And showInner Then
                        myPM.portDescription = "VP-23RC (internal)"
                        Dim dtn As New Globals.DriverTreeNode
                        dtn.strVendor = "Telvilor"
                        dtn.strDevice = "VP-23RC"
                        dtn.strRevision = "A"
                        myPM.portDefaultDriver = dtn
                    ElseIf pm.portName = "INNER_1" And currentConfig.deviceProps.Type = Globals.DeviceTypes.RC84 Then
                        myPM.portDescription = "RC-84 (internal)"
                    Else
                        myPM.portDescription = pm.portDescription
                    End If
                    cmbxPorts.Items.Add(myPM)
                End If
            End If
        Next

        ' After Clear the index is -1, so setting 0 raises cmbxPorts_SelectedIndexChanged and
        ' starts the vendor-to-command cascade for the first port.
        If (cmbxPorts.Items.Count > 0) Then
            cmbxPorts.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' The vendor, device and revision handlers form the cascade: each rebuilds the next list down,
    ''' and the revision handler ends in RefreshCommands. Each one then pushes the current picks
    ''' into editCommand.
    ''' </summary>
    Private Sub cmbxVendors_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbxVendors.SelectedIndexChanged
        RefreshDevices()
        UpdateCommandWithParametersQuiet(editCommand)
    End Sub

    Private Sub cmbxDevices_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbxDevices.SelectedIndexChanged
        RefreshRevisions()
        UpdateCommandWithParametersQuiet(editCommand)
    End Sub

    Private Sub cmbxRevisions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbxRevisions.SelectedIndexChanged
        RefreshCommands()
        UpdateCommandWithParametersQuiet(editCommand)
    End Sub

    ''' <summary>
    ''' Vendors are filtered by the port's kind. A port with no driver vendors (relay, power amp,
    ''' button colour...) still cascades down to RefreshCommands, which lists its fixed commands.
    ''' </summary>
    Private Sub cmbxPorts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbxPorts.SelectedIndexChanged
        RefreshVendors()
        ' With no vendor listed, the vendor handler is not relied on, so RefreshDevices is called
        ' directly to continue down to RefreshCommands.
        If cmbxVendors.Items.Count = 0 Then RefreshDevices()
        UpdateCommandWithParametersQuiet(editCommand)
    End Sub

    ''' <summary>
    ''' The state, ignore-button and lock-panel handlers rebuild the command list and sync
    ''' editCommand. RefreshCommands keeps the current command text where it is still listed.
    ''' </summary>
    Private Sub cmbxState_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbxState.SelectedIndexChanged
        RefreshCommands()
        UpdateCommandWithParametersQuiet(editCommand)
    End Sub

    Private Sub cmbxIgnoreButton_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbxIgnoreButton.SelectedIndexChanged
        RefreshCommands()
        UpdateCommandWithParametersQuiet(editCommand)
    End Sub

    Private Sub cmbxLockPanel_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbxLockPanel.SelectedIndexChanged
        RefreshCommands()
        UpdateCommandWithParametersQuiet(editCommand)
    End Sub

    ''' <summary>
    ''' Despite its name, this runs on every text change of the command combo. It acts only for
    ''' ports whose text contains "LCD", where the command is typed freely.
    ''' </summary>
    Private Sub cmbxCmds_Enter(sender As Object, e As EventArgs) Handles cmbxCommands.TextChanged
        If cmbxPorts.Text.Contains("LCD") Then
            UpdateCommandWithParametersQuiet(editCommand)
        End If
    End Sub

    ''' <summary>
    ''' Resets the shared layout, then shows the extra controls the selected port and command need.
    ''' It always finishes by syncing editCommand and the bytes box.
    ''' </summary>
    Private Sub cmbxCmds_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbxCommands.SelectedIndexChanged
        ' The bytes box and its label go back to their default spots, and the value label lines up
        ' with the command-list label. Only the Volume set case moves the value controls
        ' elsewhere.
        rchCommandBytes.Location = New System.Drawing.Point(8, 150)
        lblCommandBytes.Location = New System.Drawing.Point(6, 136)
        lblDbValue.Location = New System.Drawing.Point(lblDriverCommandsList.Location.X, lblDbValue.Location.Y)
        ' The plain "Value =" text is the default; Volume set overrides it with a dB suffix.
        lblDbValue.Text = "Value = " & trbDbValue.Value.ToString

        ' The dynamic combos start hidden. They reappear only through BuildDynamicCombo for Mix,
        ' Stereo or Mute.
        If Not cmbxDynamicCombo Is Nothing Then
            cmbxDynamicCombo.Visible = False
            lblforDynamicCombo.Visible = False
            cmbxStereo.Visible = False
        End If

        ' Branches on the port text, and within a power-amp port on command names that must match
        ' AddPwrAmpCommands.
        If cmbxPorts.Text.StartsWith("POWER_AMP") Then
            Dim activeMacro = GetActiveMacro()
            Dim cmdlist As List(Of Command) = activeMacro.GetCommands()
            Dim selectedCmd As Command = DirectCast(lstCommands.SelectedItem, Command)

            Dim VolumeSetCmb As String = "Volume set"
            Dim VolumeChgCmb As String = "Volume change"
            Dim LevelAudioCmb As String = "Advanced audio level"
            Dim BassCmb As String = "Bass"
            Dim MiddelCmb As String = "Middel"
            Dim TrebleCmb As String = "Treble"
            Dim LoudnessCmb As String = "Loudness"
            Dim MixCmb As String = "Mix"
            Dim StereoCmb As String = "Stereo"
            Dim MuteCmb As String = "Mute"
            Dim ChannelCmb As String = "Channel"

            ' Hides the slider, channel list and direction unless the command is Volume set,
            ' Volume change or Channel, or Advanced audio level with a stage not starting
            ' "Channel". For "Bass" everything is hidden here, and its Case below shows the
            ' channel list again.
            If (Not cmbxCommands.Text.StartsWith(VolumeSetCmb) And Not cmbxCommands.Text.StartsWith(VolumeChgCmb) And Not cmbxCommands.Text.StartsWith(ChannelCmb) And Not (cmbxCommands.Text.StartsWith(LevelAudioCmb) And Not cmbxStage.Text.StartsWith("Channel"))) Then
                trbDbValue.Visible = False
                lblDbValue.Visible = False
                cmbxChannelList.Visible = False
                lblChannelList.Visible = False
                cmbxDirection.Visible = False
                lblDirection.Visible = False
            Else
                If Not cmbxCommands.Text.StartsWith(LevelAudioCmb) Then
                    cmbxStage.Visible = False
                    lblStage.Visible = False
                Else
                    If Not cmbxCommands.Text.StartsWith(MixCmb) Or Not cmbxCommands.Text.StartsWith(MuteCmb) Then
                        cmbxDynamicCombo.Visible = False
                        lblforDynamicCombo.Visible = False
                    Else
                        If Not cmbxCommands.Text.StartsWith(StereoCmb) Then
                            lblforDynamicCombo.Visible = False
                            cmbxStereo.Visible = False

                        End If

                    End If

                End If
            End If

            ' The stage combo belongs only to Advanced audio level and is hidden for every other
            ' command.
            If Not cmbxCommands.Text.StartsWith(LevelAudioCmb) Then
                cmbxStage.Visible = False
                lblStage.Visible = False
            End If

            ' Exact text match, whereas the checks above use StartsWith.
            Select Case cmbxCommands.Text
                Case VolumeSetCmb
                    cmbxChannelList.Visible = True
                    cmbxChannelList.Location = cmbxDevices.Location
                    lblChannelList.Location = lblDevicesList.Location
                    lblChannelList.Visible = True
                    trbDbValue.Visible = True
                    ' The slider moves to the spot the bytes box leaves, since that box now starts
                    ' lower.
                    trbDbValue.Location = New System.Drawing.Point(8, 106)
                    lblDbValue.Visible = True
                    lblDbValue.Location = New System.Drawing.Point(6, 90)

                    lblDbValue.Text = "Value = " & trbDbValue.Value.ToString & " dB"
                    trbDbValue.Visible = True

                    ' The slider range is set only once a channel is chosen: -80 to 15 dB. The
                    ' TrackBar pulls its current value into any new range.
                    If cmbxChannelList.Text <> "" Then
                        trbDbValue.Visible = True
                        lblDbValue.Visible = True
                        trbDbValue.Maximum = 15
                        trbDbValue.Minimum = -80
                        trbDbValue.Focus()
                    End If
                    cmbxDirection.Visible = False
                    lblDirection.Visible = False
                Case VolumeChgCmb
                    cmbxChannelList.Visible = True
                    cmbxChannelList.Location = cmbxDevices.Location
                    lblChannelList.Location = lblDevicesList.Location
                    lblChannelList.Visible = True
                    ' Volume change offers a direction instead of a value, so the slider stays
                    ' hidden.
                    If cmbxChannelList.Text <> "" Then
                        cmbxDirection.Visible = True
                        lblDirection.Visible = True
                    End If
                    trbDbValue.Visible = False
                    lblDbValue.Visible = False
                ' Advanced audio level puts the stage combo in the Device slot, and for Mixer and
                ' Channel volume the channel list goes in the Revision slot. Ranges: Input gain 0
                ' to 15, Mixer 0 to 255, Channel volume -80 to 15, Output gain 0 to 3.
                Case LevelAudioCmb
                    cmbxStage.Location = cmbxDevices.Location
                    lblStage.Location = lblDevicesList.Location
                    cmbxStage.Visible = True
                    lblStage.Visible = True
                    cmbxChannelList.Visible = False
                    lblChannelList.Visible = False
                    If cmbxStage.Text.StartsWith("Input gain") Then
                        trbDbValue.Visible = True
                        lblDbValue.Visible = True
                        trbDbValue.Maximum = 15
                        trbDbValue.Minimum = 0
                        trbDbValue.Focus()
                    ElseIf cmbxStage.Text.StartsWith("Mixer") Then
                        cmbxChannelList.Visible = True
                        cmbxChannelList.Location = cmbxRevisions.Location
                        lblChannelList.Location = lblRevisionsList.Location
                        lblChannelList.Visible = True
                        If cmbxChannelList.Text <> "" Then
                            trbDbValue.Visible = True
                            lblDbValue.Visible = True
                            ' Minimum is set before Maximum here, and in the other branches the
                            ' first bound set never crosses the previous range. This keeps Minimum
                            ' from going above Maximum mid-change.
                            trbDbValue.Minimum = 0
                            trbDbValue.Maximum = 255
                            trbDbValue.Focus()
                        End If
                    ElseIf cmbxStage.Text.StartsWith("Channel volume") Then
                        cmbxChannelList.Visible = True
                        cmbxChannelList.Location = cmbxRevisions.Location
                        lblChannelList.Location = lblRevisionsList.Location
                        lblChannelList.Visible = True
                        If cmbxChannelList.Text <> "" Then
                            trbDbValue.Visible = True
                            lblDbValue.Visible = True
                            trbDbValue.Minimum = -80
                            trbDbValue.Maximum = 15
                            trbDbValue.Focus()
                        End If
                    ElseIf cmbxStage.Text.StartsWith("Output gain") Then
                        trbDbValue.Visible = True
                        lblDbValue.Visible = True
                        trbDbValue.Maximum = 3
                        trbDbValue.Minimum = 0
                        trbDbValue.Focus()
                    Else
                        cmbxChannelList.Visible = False
                        lblChannelList.Visible = False

                    End If
                ' Bass, Middel, Treble and Loudness share one layout: the channel list, then a -15
                ' to 15 slider once a channel is chosen.
                Case BassCmb
                    cmbxChannelList.Visible = True
                    cmbxChannelList.Location = cmbxDevices.Location
                    lblChannelList.Location = lblDevicesList.Location
                    lblChannelList.Visible = True
                    If cmbxChannelList.Text <> "" Then
                        trbDbValue.Visible = True
                        lblDbValue.Visible = True
                        trbDbValue.Maximum = 15
                        trbDbValue.Minimum = -15
                        trbDbValue.Focus()
                    End If
                    cmbxDirection.Visible = False
                    lblDirection.Visible = False
                Case MiddelCmb
                    cmbxChannelList.Visible = True
                    cmbxChannelList.Location = cmbxDevices.Location
                    lblChannelList.Location = lblDevicesList.Location
                    lblChannelList.Visible = True
                    If cmbxChannelList.Text <> "" Then
                        trbDbValue.Visible = True
                        lblDbValue.Visible = True
                        trbDbValue.Maximum = 15
                        trbDbValue.Minimum = -15
                        trbDbValue.Focus()
                    End If
                    cmbxDirection.Visible = False
                    lblDirection.Visible = False
                Case TrebleCmb
                    cmbxChannelList.Visible = True
                    cmbxChannelList.Location = cmbxDevices.Location
                    lblChannelList.Location = lblDevicesList.Location
                    lblChannelList.Visible = True
                    If cmbxChannelList.Text <> "" Then
                        trbDbValue.Visible = True
                        lblDbValue.Visible = True
                        trbDbValue.Maximum = 15
                        trbDbValue.Minimum = -15
                        trbDbValue.Focus()
                    End If
                    cmbxDirection.Visible = False
                    lblDirection.Visible = False
                Case LoudnessCmb
                    cmbxChannelList.Visible = True
                    cmbxChannelList.Location = cmbxDevices.Location
                    lblChannelList.Location = lblDevicesList.Location
                    lblChannelList.Visible = True
                    If cmbxChannelList.Text <> "" Then
                        trbDbValue.Visible = True
                        lblDbValue.Visible = True
                        trbDbValue.Maximum = 15
                        trbDbValue.Minimum = -15
                        trbDbValue.Focus()
                    End If
                    cmbxDirection.Visible = False
                    lblDirection.Visible = False
                ' Mix, Stereo and Mute take their value from a two-choice combo instead of the
                ' slider.
                Case MixCmb
                    BuildDynamicCombo("Mix")
                Case StereoCmb
                    BuildDynamicCombo("Stereo")
                Case MuteCmb
                    BuildDynamicCombo("Mute")
                ' Channel needs only the channel list; the slider stays hidden.
                Case ChannelCmb
                    cmbxChannelList.Visible = True
                    cmbxChannelList.Location = cmbxDevices.Location
                    lblChannelList.Location = lblDevicesList.Location
                    lblChannelList.Visible = True
                    trbDbValue.Visible = False
                    lblDbValue.Visible = False
            End Select

        ElseIf cmbxPorts.Text.StartsWith("BUTTON_COLOR") Then
            Dim ButtonColor As String = "Button_Color"
            Dim ButtonNumber As String = "Button_Number"
            Dim State As String = "State"

            cmbxState.Visible = True
            lblState.Visible = True
            lblButtonColor.Visible = True

            ' The state combo sits 70 pixels left of the Device combo and is 20 pixels narrower.
            cmbxState.Location = New System.Drawing.Point(cmbxDevices.Location.X - 70, cmbxDevices.Location.Y)
            cmbxState.Height = cmbxDevices.Height
            cmbxState.Width = cmbxDevices.Width - 20

            lblState.Location = New System.Drawing.Point(lblDevicesList.Location.X - 70, lblDevicesList.Location.Y)
            lblState.Size = lblState.Size
            lblState.Text = "State"

            lblButtonColor.BorderStyle = BorderStyle.Fixed3D
            ' The colour label sits 40 pixels below the command combo and works as a button:
            ' clicking it opens the colour dialog in lblButtonColor_Click.
            lblButtonColor.Location = New System.Drawing.Point(cmbxCommands.Location.X, cmbxCommands.Location.Y + 40)
            lblButtonColor.Text = "Select Color"
            lblButtonColor.Anchor = AnchorStyles.Bottom
            lblButtonColor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter

            grpRCCommand.Controls.Add(lblButtonColor)
            grpRCCommand.Controls.Add(cmbxState)
            ' It lies over the Vendor and Device combos, so it is brought above them.
            cmbxState.BringToFront()
            grpRCCommand.Controls.Add(lblState)
            ' The command list holds button IDs here, so its caption changes to match.
            lblDriverCommandsList.Text = "Button ID"

        ElseIf cmbxPorts.Text.StartsWith("IGNORE_BUTTON") Then
            ' The ignore-button combo takes the same spot and size as the button-colour state
            ' combo and reuses lblState as its caption.
            cmbxIgnoreButton.Location = New System.Drawing.Point(cmbxDevices.Location.X - 70, cmbxDevices.Location.Y)
            cmbxIgnoreButton.Height = cmbxDevices.Height
            cmbxIgnoreButton.Width = cmbxDevices.Width - 20

            lblState.Location = New System.Drawing.Point(lblDevicesList.Location.X - 70, lblDevicesList.Location.Y)
            lblState.Size = lblState.Size
            lblState.Text = "State"

            grpRCCommand.Controls.Add(cmbxIgnoreButton)
            ' Like the Button Color state combo, it lies over the Vendor and Device combos.
            cmbxIgnoreButton.BringToFront()
            grpRCCommand.Controls.Add(lblState)
            cmbxIgnoreButton.Visible = True
            lblState.Visible = True

        ElseIf cmbxPorts.Text.StartsWith("LOCK_PANEL") Then
        End If

        ' Both steps run for every port kind, after the layout changes.
        UpdateCommandWithParametersQuiet(editCommand)
        RefreshCommandBytes()
    End Sub

    ''' <summary>
    ''' Opens the colour dialog and, on OK, shows the chosen colour on the label. The command list
    ''' is rebuilt and editCommand synced whether or not the dialog was confirmed.
    ''' </summary>
    Private Sub lblButtonColor_Click(sender As Object, e As EventArgs) Handles lblButtonColor.Click
        InitializeColorDialog()
        Dim res As DialogResult = BacklightColorSelectionDialog.ShowDialog()
        ' The colour is read before the result is checked, but it is used only on OK.
        Dim selectedColor As BacklightColor = BacklightColorSelectionDialog.GetColorResult
        If res.Equals(DialogResult.OK) Then
            Dim R As Integer
            Dim G As Integer
            Dim B As Integer

            ' Each channel is rounded to the nearest multiple of 8, and Math.Round breaks ties to
            ' even. For example 250 gives 248, 12 gives 16, 4 gives 0, and 253 gives 256, which
            ' the checks below clamp to 255.
            R = Math.Round(CDbl(selectedColor.RgbColor.R) / 8) * 8
            G = Math.Round(CDbl(selectedColor.RgbColor.G) / 8) * 8
            B = Math.Round(CDbl(selectedColor.RgbColor.B) / 8) * 8
            If R = 256 Then
                R = 255
            End If
            If G = 256 Then
                G = 255
            End If
            If B = 256 Then
                B = 255
            End If

            ' Tag keeps the dialog's unrounded colour, while BackColor shows the rounded swatch.
            lblButtonColor.Tag = selectedColor
            lblButtonColor.BackColor = Color.FromArgb(R, G, B)

            lblButtonColor.Enabled = False
            lblButtonColor.Enabled = True
        End If
        RefreshCommands()
        UpdateCommandWithParametersQuiet(editCommand)
    End Sub

    ''' <summary>
    ''' Mix and Mute share cmbxDynamicCombo with On/Off, while Stereo uses cmbxStereo with
    ''' Mono/Stereo. Both sit in the Device slot under one shared label. Items are cleared first so
    ''' choosing the command again does not duplicate them, and any other name does nothing.
    ''' </summary>
    Private Sub BuildDynamicCombo(CmdCombo As String)
        If CmdCombo.Equals("Mix") Or CmdCombo.Equals("Mute") Then
            cmbxDynamicCombo.Items.Clear()
            cmbxDynamicCombo.Items.Add("On")
            cmbxDynamicCombo.Items.Add("Off")
            lblforDynamicCombo.Height = 11
            cmbxDynamicCombo.Location = cmbxDevices.Location
            lblforDynamicCombo.Location = lblDevicesList.Location

            cmbxDynamicCombo.Visible = True
            lblforDynamicCombo.Visible = True
            If CmdCombo.Equals("Mix") Then
                lblforDynamicCombo.Text = "Mix"
            Else
                lblforDynamicCombo.Text = "Mute"
            End If

        ElseIf CmdCombo.Equals("Stereo") Then
            cmbxStereo.Items.Clear()
            cmbxStereo.Items.Add("Mono")
            cmbxStereo.Items.Add("Stereo")
            lblforDynamicCombo.Text = "Stereo"
            lblforDynamicCombo.Height = 11
            cmbxStereo.Location = cmbxDevices.Location
            lblforDynamicCombo.Location = lblDevicesList.Location

            cmbxStereo.Visible = True
            lblforDynamicCombo.Visible = True

        End If
    End Sub

    ''' <summary>
    ''' A choice in either two-choice combo refreshes the bytes and syncs editCommand.
    ''' </summary>
    Private Sub cmbxDynamicCombo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbxDynamicCombo.SelectedIndexChanged
        RefreshCommandBytes()
        UpdateCommandWithParametersQuiet(editCommand)
    End Sub

    Private Sub cmbxStereo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbxStereo.SelectedIndexChanged
        RefreshCommandBytes()
        UpdateCommandWithParametersQuiet(editCommand)
    End Sub

End Class
