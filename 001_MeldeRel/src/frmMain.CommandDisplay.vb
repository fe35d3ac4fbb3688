' Runs the command editor of the main form: it shows the selected command in the editor controls,
' keeps the button lighting panel in step with it, and gathers the device state into a
' Configuration for saving. Picking an entry in lstCommands sets editCommand, updates the command
' buttons and calls RefreshCommandDisplay, which fills each control from the command while
' autoCommandFieldsValidation is False. BuildButtonLightingPanel creates one button per device GUI
' button. Mouse clicks on those buttons cycle their LED state, and a right click can open a colour
' menu. Each of these edits calls UpdateCommandWithParametersQuiet(editCommand). SaveConfiguration
' reads RCDevice.GetInstance(), the monitor-events tree and currentConfig.
#Region "Imports"

Imports MeldeRel.Globals

#End Region

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Constants"

    ''' <summary>
    ''' Shows the command's per-button colour codes as border colours on the lighting panel. The
    ''' n-th code goes to the n-th control, in the order BuildButtonLightingPanel added them. Codes
    ''' 0 to 6 map to black, red, green, blue, yellow, magenta and cyan; any other code leaves that
    ''' border as it was.
    ''' </summary>
    Private Sub RefreshButtonColor2(ByVal lCommand As Command)

        Dim isValidColor = lCommand.ButtonColor2 IsNot Nothing
        Dim buttonColor2() As Byte = New Byte() {0, 0, 0, 0, 0, 0}

        ' When the command has no ButtonColor2 array, six zero codes are used, so those buttons
        ' get a black border.
        If Not isValidColor Then
            For element = 0 To 5
                buttonColor2(element) = 0
            Next
        Else
            buttonColor2 = lCommand.ButtonColor2
        End If

        Dim index As Integer = 0
        ' ReDim Preserve makes a new array of Count + 1 elements, copying the codes and padding
        ' with zeros or dropping extra codes; the command's own array keeps its size. Example: 6
        ' codes and 12 buttons give 13 elements, so buttons 7 to 12 read code 0 and turn black.
        ReDim Preserve buttonColor2(pnlButtonLighting.Controls.Count)

        If buttonColor2.Length > 0 Then
            For Each ctrlButton As Windows.Forms.Control In pnlButtonLighting.Controls
                ' DirectCast needs every control in the panel to be a Button, which holds because
                ' BuildButtonLightingPanel adds nothing else.
                Dim currentButton As Windows.Forms.Button = DirectCast(ctrlButton, Windows.Forms.Button)

                Select Case buttonColor2(index)
                    Case 0
                        currentButton.FlatAppearance.BorderColor = Color.Black
                    Case 1
                        currentButton.FlatAppearance.BorderColor = Color.Red
                    Case 2
                        currentButton.FlatAppearance.BorderColor = Color.Green
                    Case 3
                        currentButton.FlatAppearance.BorderColor = Color.Blue
                    Case 4
                        currentButton.FlatAppearance.BorderColor = Color.Yellow
                    Case 5
                        currentButton.FlatAppearance.BorderColor = Color.Magenta
                    Case 6
                        currentButton.FlatAppearance.BorderColor = Color.Cyan
                End Select
                index += 1
            Next
        End If


    End Sub

#End Region
#Region "Declarations"

    '******************************************************************************************************************
    ' DEVICE PROPERTIES

#End Region
#Region "Backgrounds"

    ''' <summary>
    ''' Replaces the lighting panel's controls with one flat button per entry in the device GUI's
    ''' button list. Each button starts in the don't-change state with a black border and carries
    ''' its GUI entry in Tag. Layout is suspended while controls are replaced, so the panel lays out
    ''' once at ResumeLayout.
    ''' </summary>
    Private Sub BuildButtonLightingPanel()

        Dim properties As DeviceProperties = currentConfig.deviceProps

        pnlButtonLighting.SuspendLayout()
        pnlButtonLighting.Controls.Clear()

        For Each button As DeviceButtonGUI In properties.GUI.Buttons

            Dim objButton As New Windows.Forms.Button
            objButton.Size = button.Dimensions
            objButton.Location = button.Position
            objButton.BackColor = COLOR_LED_STATE_DONT_CHANGE
            objButton.Tag = button
            objButton.FlatStyle = Windows.Forms.FlatStyle.Flat
            objButton.FlatAppearance.BorderColor = Color.Black
            objButton.FlatAppearance.BorderSize = 2

            'Adding compatibilty tmp modification for rc-84
            Dim sizeOffsetScale!
            ' Positions and sizes from the GUI description are scaled by this factor, and the
            ' scaled controls area is centred in the panel.
            sizeOffsetScale = 0.6

            ' On RC84, buttons with Index 9 to 12 are drawn disabled in standard style; disabled
            ' buttons raise no mouse events, so their state cannot be cycled.
            If properties.Family = DeviceFamilies.RC84 And (button.Index >= 9 And button.Index <= 12) Then
                objButton.Enabled = False
                objButton.BackColor = COLOR_LED_STATE_DISABLED
                objButton.FlatStyle = Windows.Forms.FlatStyle.Standard
            End If

            ' On VP23RC, each button from Index 9 up is disabled and also scaled by 0.45 with its
            ' own centring offset, while lower indexes keep 0.6.
            If properties.Family = DeviceFamilies.VP23RC And button.Index >= 9 Then
                objButton.Enabled = False
                objButton.BackColor = COLOR_LED_STATE_DISABLED
                objButton.FlatStyle = Windows.Forms.FlatStyle.Standard
                sizeOffsetScale = 0.45
            End If

            ' Example: a panel 300 wide and a ControlsArea 400 wide at 0.6 give a scaled width of
            ' 240, so offsetX = (300 - 240) / 2 = 30. Assigning the result to Integer rounds it.
            Dim offsetX As Integer = (pnlButtonLighting.Width - properties.GUI.ControlsArea.Width * sizeOffsetScale) / 2
            Dim offsetY As Integer = (pnlButtonLighting.Height - properties.GUI.ControlsArea.Height * sizeOffsetScale) / 2

            objButton.Size = New Size(objButton.Size.Width * sizeOffsetScale, objButton.Size.Height * sizeOffsetScale)
            ' Continuing the example, a button at X = 100 and 50 wide lands at 100 * 0.6 + 30 = 90
            ' and is 30 wide.
            objButton.Location = New Point(objButton.Location.X * sizeOffsetScale + offsetX, objButton.Location.Y * sizeOffsetScale + offsetY)

            ' Only MouseDown is wired; it passes left and right clicks on to the click and
            ' right-click handlers.
            AddHandler objButton.MouseDown, AddressOf HandleButtonLightingMouseDown

            pnlButtonLighting.Controls.Add(objButton)
        Next

        pnlButtonLighting.ResumeLayout()

    End Sub

    ''' <summary>
    ''' Right clicks attach the colour menu only when the device name contains "RC-2C" and the
    ''' button is on or blinking. In each other case the menu is detached, so no menu appears for
    ''' off or don't-change buttons. Mouse buttons other than left and right are ignored.
    ''' </summary>
    Private Sub HandleButtonLightingMouseDown(sender As Object, e As MouseEventArgs)

        Dim obj As Windows.Forms.Button = CType(sender, Windows.Forms.Button)

        Select Case e.Button
            Case System.Windows.Forms.MouseButtons.Right
                If currentConfig.deviceProps.Name.Contains("RC-2C") Then
                    If obj.BackColor = COLOR_LED_STATE_ON Or obj.BackColor = COLOR_LED_STATE_BLINK Then
                        obj.ContextMenuStrip = Me.ContextMenuButtonColor
                        ContextMenuButtonColor.Visible = True
                        ' Runs after the menu is attached, so ContextMenuStrip is set when the
                        ' handler writes the Tag.
                        HandleButtonLightingRightClick(sender, e)
                    Else
                        ContextMenuButtonColor.Visible = False
                        obj.ContextMenuStrip = Nothing
                    End If
                Else
                    obj.ContextMenuStrip = Nothing
                    ContextMenuButtonColor.Visible = False
                End If
            Case System.Windows.Forms.MouseButtons.Left
                HandleButtonLightingClick(sender, e)

        End Select
    End Sub

    ''' <summary>
    ''' Stores the lighting button that the colour menu belongs to in the menu's Tag, where
    ''' ToolStripMenuBtnColor_Click reads it back.
    ''' </summary>
    Private Sub HandleButtonLightingRightClick(ByVal sender As Object, ByVal e As System.EventArgs)

        If Not TypeOf (sender) Is Windows.Forms.Button Then Return

        Dim button As Windows.Forms.Button = CType(sender, Windows.Forms.Button)
        ' ContextMenuStrip is set by HandleButtonLightingMouseDown just before this call. This method is only
        ' reached from there.
        button.ContextMenuStrip.Tag = button


    End Sub

    ''' <summary>
    ''' Each colour item carries its colour as BackColor. It becomes the border of the lighting
    ''' button stored in the menu's Tag, and GetButtonColor2 stores it in the edited command.
    ''' </summary>
    Private Sub ToolStripMenuBtnColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles ToolStripMenuBtnColorRed.Click, ToolStripMenuBtnColorYellow.Click, ToolStripMenuBtnColorGreen.Click, _
                ToolStripMenuBtnColorCyan.Click, ToolStripMenuBtnColorBlue.Click, ToolStripMenuBtnColorMagenta.Click

        ' The Tag holds the button last stored by HandleButtonLightingRightClick, so the cast
        ' relies on a right click on an on or blinking RC-2C button having come first.
        Dim button As Windows.Forms.Button = CType(ContextMenuButtonColor.Tag, Windows.Forms.Button)
        button.FlatAppearance.BorderColor = CType(sender, ToolStripMenuItem).BackColor
        ' The border is set before this call so that the update sees the newly picked colour.
        UpdateCommandWithParametersQuiet(editCommand)

    End Sub


    ''' <summary>
    ''' Cycles one lighting button through its LED states, using BackColor as the state. Devices
    ''' whose name contains "RC-52" or "RC-2C" go don't-change, blink, on, off, then don't-change
    ''' again. Other devices skip blink: don't-change, on, off. Lit states get a yellow border and
    ''' unlit ones a black border.
    ''' </summary>
    Private Sub HandleButtonLightingClick(ByVal sender As Object, ByVal e As System.EventArgs)

        If Not TypeOf (sender) Is Windows.Forms.Button Then Return
        Dim button As Windows.Forms.Button = CType(sender, Windows.Forms.Button)
        If button.BackColor = COLOR_LED_STATE_ON Then
            button.BackColor = COLOR_LED_STATE_OFF
            button.FlatAppearance.BorderColor = Color.Black
            button.Text = ""
        Else
            If button.BackColor = COLOR_LED_STATE_OFF Then
                button.BackColor = COLOR_LED_STATE_DONT_CHANGE
                button.FlatAppearance.BorderColor = Color.Black
                button.Text = ""
            Else
                If button.BackColor = COLOR_LED_STATE_DONT_CHANGE Then
                    If currentConfig.deviceProps.Name.Contains("RC-52") Or currentConfig.deviceProps.Name.Contains("RC-2C") Then 'allow blink option only for RC-52, RC-2C
                        button.BackColor = COLOR_LED_STATE_BLINK
                        button.FlatAppearance.BorderColor = Color.Yellow
                        button.Text = ""
                    Else
                        button.BackColor = COLOR_LED_STATE_ON
                        button.FlatAppearance.BorderColor = Color.Yellow
                        button.Text = ""
                    End If
                Else
                    ' From blink the next click gives on with a yellow border, which replaces any
                    ' colour picked from the menu. A BackColor outside the four states, such as
                    ' the disabled colour, leaves the button unchanged.
                    If button.BackColor = COLOR_LED_STATE_BLINK Then
                        button.BackColor = COLOR_LED_STATE_ON
                        button.FlatAppearance.BorderColor = Color.Yellow
                        button.Text = ""
                    End If
                End If
            End If
        End If
        ' The update runs after every click, even when no branch changed the button.
        UpdateCommandWithParametersQuiet(editCommand)
    End Sub

#End Region
#Region "Refresh command contents"

    ''' <summary>
    ''' With no selection a blank Command("") is shown, so the editor is filled from an empty
    ''' command rather than keeping the previous one.
    ''' </summary>
    Private Sub RefreshCommandDisplay()

        Dim lCommand As Command

        If lstCommands.SelectedIndex = -1 Then
            lCommand = New Command("")
        Else
            lCommand = CType(lstCommands.SelectedItem, Command)
        End If

        RefreshCommandDisplay(lCommand)
    End Sub

    ''' <summary>
    ''' Two Nothing arrays count as equal, and one Nothing array as unequal. Otherwise the arrays
    ''' must match in length and in each byte. Example: {1,2} and {1,2,3} return False at the length
    ''' check, before any bytes are read.
    ''' </summary>
    Private Function CompareCommandBytes(ByVal bytes1 As Byte(), ByVal bytes2 As Byte()) As Boolean
        If Not bytes1 Is Nothing And Not bytes2 Is Nothing Then

            If bytes1.Length <> bytes2.Length Then Return False

            For i As Integer = 0 To bytes1.Length - 1
                If bytes1(i) <> bytes2(i) Then
                    Return False
                End If
            Next

            Return True

        ElseIf bytes1 Is Nothing And bytes2 Is Nothing Then

            Return True

        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Fills each editor control from lCommand in turn: the port, the port-specific fields, vendor,
    ''' device and revision, the command name, delays, the branch case, the response, LEDs, button
    ''' colours and bytes.
    ''' </summary>
    Private Sub RefreshCommandDisplay(ByVal lCommand As Command)


        ' The flag stays False while the controls are filled and becomes True again only as the
        ' very last step.
        autoCommandFieldsValidation = False
        Dim lPort As Ports

        lPort = lCommand.GetPort()

        Dim lGuiDescription As String = currentConfig.GetPortMapDescription(lPort.ToString)
        Dim lPortMap As PortMap = Nothing
        Dim foundPort As Boolean = False

        '*****************************************************************************************************************************************
        ' SELECT PORT WITHIN EDITOR
        For i As Integer = 0 To cmbxPorts.Items.Count - 1
            ' After the loop, lPortMap holds the matching entry, or the last entry checked when
            ' none matched. It decides the relay or inner-port branch further down.
            lPortMap = CType(cmbxPorts.Items(i), PortMap)
            If lPortMap.portName = lPort.ToString() Then
                cmbxPorts.SelectedIndex = i
                foundPort = True
                Exit For
            End If
        Next
        '*****************************************************************************************************************************************
        ' IF PORT WAS NOT SELECTED YET, SELECT FIRST PORT IN LIST.
        If foundPort = False And cmbxPorts.Items.Count > 0 Then
            ' An unknown port selects the first port in the list, while lPortMap still holds the
            ' last entry checked.
            cmbxPorts.SelectedIndex = 0
        End If

        Dim Vendor As String = lCommand.GetVendor()
        Dim Device As String = lCommand.GetDevice()
        Dim Revision As String = lCommand.GetRevision()
        Dim CommandName As String = lCommand.GetCommand()

        Dim commandPortMap As PortMap = currentConfig.GetPortMap(lPort)
        ' Driver defaults come from the command's own port map, and only when its port was found
        ' in the list and the command has no vendor.
        If foundPort = True AndAlso String.IsNullOrEmpty(Vendor) Then
            If commandPortMap IsNot Nothing AndAlso commandPortMap.portDefaultDriver IsNot Nothing Then
                Vendor = commandPortMap.portDefaultDriver.strVendor
                Device = commandPortMap.portDefaultDriver.strDevice
                Revision = commandPortMap.portDefaultDriver.strRevision
            End If
        End If


        ' //////////////////////////////////////////////
        ' FILL IN CONTROLS WITH VALUES FROM COMMAND  ///
        ' ///////////////////////////////////////////////

        If lPort = Ports.POWER_AMP Then
            ' For power-amp commands GetValue(0) is the command name, and the meaning of the later
            ' values depends on it. For Volume, Bass, Treble, Middel and Loudness, value 1 is the
            ' channel and value 2 the level; for Advanc, value 1 is the stage.
            CommandName = lCommand.PowerAmpCmd.GetValue(0)

            ' Prefixes are tested in this order, so a name matching an earlier prefix never
            ' reaches a later branch; "Channel" is tested last.
            If CommandName.StartsWith("Volume") Then

                Dim objChannelList As String = lCommand.PowerAmpCmd.GetValue(1)
                Dim objDbValue As String = lCommand.PowerAmpCmd.GetValue(2)

                cmbxChannelList.SelectedIndex = cmbxChannelList.FindStringExact(objChannelList)

                If CommandName.StartsWith("Volume set") Then

                    trbDbValue.Maximum = 15
                    trbDbValue.Minimum = -80

                    ' A value outside the range shows as 0 rather than being clamped: -90 shows
                    ' "Value = 0 dB", not -80. An in-range value goes through Integer.Parse, so it
                    ' must be a whole number.
                    If ((CDbl(objDbValue) < trbDbValue.Minimum) Or (CDbl(objDbValue) > trbDbValue.Maximum)) Then
                        trbDbValue.Value = 0
                    Else
                        trbDbValue.Value = Integer.Parse(objDbValue)
                    End If
                    lblDbValue.Text = "Value = " & trbDbValue.Value.ToString & " dB"
                Else
                    Dim objDirection As String = lCommand.PowerAmpCmd.GetValue(2)
                    cmbxDirection.SelectedIndex = cmbxDirection.FindStringExact(objDirection)
                End If
            ElseIf CommandName.StartsWith("Advanc") Then


                Dim objStage As String = lCommand.PowerAmpCmd.GetValue(1)
                cmbxStage.SelectedIndex = cmbxStage.FindStringExact(objStage)

                If objStage.StartsWith("Input gain") Then


                    Dim objDbValue As String = lCommand.PowerAmpCmd.GetValue(2)

                    ' Input gain and Output gain leave the trackbar and label as they were when
                    ' the value is empty; the other stages parse without that check.
                    If objDbValue <> "" Then


                        trbDbValue.Minimum = 0
                        trbDbValue.Maximum = 15

                        If ((CDbl(objDbValue) < trbDbValue.Minimum) Or (CDbl(objDbValue) > trbDbValue.Maximum)) Then
                            trbDbValue.Value = 0
                        Else
                            trbDbValue.Value = Integer.Parse(objDbValue)
                        End If
                        lblDbValue.Text = "Value = " & trbDbValue.Value.ToString & " dB"
                    End If
                ElseIf objStage.StartsWith("Mixer") Then


                    Dim objDbValue As String = lCommand.PowerAmpCmd.GetValue(3)
                    Dim objChannelList As String = lCommand.PowerAmpCmd.GetValue(2)

                    cmbxChannelList.SelectedIndex = cmbxChannelList.FindStringExact(objChannelList)

                    trbDbValue.Minimum = 0
                    ' The mixer uses a 0 to 255 scale, and its value is also read from index 3
                    ' with the channel at index 2, one place later than the plain Volume command.
                    trbDbValue.Maximum = 255

                    If ((CDbl(objDbValue) < trbDbValue.Minimum) Or (CDbl(objDbValue) > trbDbValue.Maximum)) Then
                        trbDbValue.Value = 0
                    Else
                        trbDbValue.Value = Integer.Parse(objDbValue)
                    End If
                    lblDbValue.Text = "Value = " & trbDbValue.Value.ToString & " dB"
                ElseIf objStage.StartsWith("Channel volume") Then


                    Dim objChannelList As String = lCommand.PowerAmpCmd.GetValue(2)
                    Dim objDbValue As String = lCommand.PowerAmpCmd.GetValue(3)

                    cmbxChannelList.SelectedIndex = cmbxChannelList.FindStringExact(objChannelList)


                    trbDbValue.Maximum = 15
                    trbDbValue.Minimum = -80

                    If ((CDbl(objDbValue) < trbDbValue.Minimum) Or (CDbl(objDbValue) > trbDbValue.Maximum)) Then
                        trbDbValue.Value = 0
                    Else
                        trbDbValue.Value = Integer.Parse(objDbValue)
                    End If
                    lblDbValue.Text = "Value = " & trbDbValue.Value.ToString & " dB"
                ElseIf objStage.StartsWith("Output gain") Then


                    Dim objDbValue As String = lCommand.PowerAmpCmd.GetValue(2)

                    If objDbValue <> "" Then


                        trbDbValue.Minimum = 0
                        ' Output gain accepts only 0 to 3, so a stored 4 shows as 0.
                        trbDbValue.Maximum = 3

                        If ((CDbl(objDbValue) < trbDbValue.Minimum) Or (CDbl(objDbValue) > trbDbValue.Maximum)) Then
                            trbDbValue.Value = 0
                        Else
                            trbDbValue.Value = Integer.Parse(objDbValue)
                        End If
                        lblDbValue.Text = "Value = " & trbDbValue.Value.ToString & " dB"
                    End If
                End If
            ElseIf CommandName.StartsWith("Bass") Or CommandName.StartsWith("Treble") Or CommandName.StartsWith("Middel") Then


                Dim objChannelList As String = lCommand.PowerAmpCmd.GetValue(1)
                Dim objDbValue As String = lCommand.PowerAmpCmd.GetValue(2)

                cmbxChannelList.SelectedIndex = cmbxChannelList.FindStringExact(objChannelList)

                trbDbValue.Maximum = 15
                trbDbValue.Minimum = -15

                If ((CDbl(objDbValue) < trbDbValue.Minimum) Or (CDbl(objDbValue) > trbDbValue.Maximum)) Then
                    trbDbValue.Value = 0
                Else
                    trbDbValue.Value = Integer.Parse(objDbValue)
                End If
                lblDbValue.Text = "Value = " & trbDbValue.Value.ToString & " dB"

            ElseIf CommandName.StartsWith("Loudness") Then

                Dim objChannelList As String = lCommand.PowerAmpCmd.GetValue(1)
                Dim objDbValue As String = lCommand.PowerAmpCmd.GetValue(2)

                cmbxChannelList.SelectedIndex = cmbxChannelList.FindStringExact(objChannelList)


                trbDbValue.Maximum = 15
                trbDbValue.Minimum = 0

                If ((CDbl(objDbValue) < trbDbValue.Minimum) Or (CDbl(objDbValue) > trbDbValue.Maximum)) Then
                    trbDbValue.Value = 0
                Else
                    trbDbValue.Value = Integer.Parse(objDbValue)
                End If
                lblDbValue.Text = "Value = " & trbDbValue.Value.ToString & " dB"
            ElseIf CommandName.StartsWith("Mix") Or CommandName.StartsWith("Mute") Then

                Dim lCase As String = lCommand.PowerAmpCmd.GetValue(1)

                cmbxDynamicCombo.SelectedIndex = cmbxDynamicCombo.FindStringExact(lCase)
            ElseIf CommandName.StartsWith("Stereo") Then

                Dim lCase As String = lCommand.PowerAmpCmd.GetValue(1)

                ' Only the exact text "Mono" selects index 0; any other text, including empty,
                ' selects index 1.
                If lCase.Equals("Mono") Then
                    cmbxStereo.SelectedIndex = 0
                Else
                    cmbxStereo.SelectedIndex = 1
                End If

            ElseIf CommandName.StartsWith("Channel") Then
                Dim lCase As String = lCommand.PowerAmpCmd.GetValue(1)
                cmbxChannelList.SelectedIndex = cmbxChannelList.FindStringExact(lCase)
            End If

        ElseIf lPort = Ports.IGNORE_BUTTON Then

            ' For ignore-button commands value 0 is the command and value 1 the pressed state. An
            ' empty state leaves cmbxIgnoreButton on its previous selection.
            CommandName = lCommand.ButtonIgnore.GetValue(0)

            cmbxCommands.SelectedIndex = cmbxCommands.FindStringExact(CommandName)

            If Not lCommand.ButtonIgnore.GetValue(0) = "" Then
                Dim custCommand As String = lCommand.ButtonIgnore.GetValue(0)

                cmbxCommands.SelectedIndex = cmbxCommands.FindStringExact(custCommand)
            End If

            If Not lCommand.ButtonIgnore.GetValue(1) = "" Then
                Dim pressed As String = lCommand.ButtonIgnore.GetValue(1)
                cmbxIgnoreButton.SelectedIndex = cmbxIgnoreButton.FindStringExact(pressed)
            End If

        ElseIf lPort = Ports.LOCK_PANEL Then

            CommandName = lCommand.PanelLock.GetValue(0)

            cmbxLockPanel.SelectedIndex = cmbxLockPanel.FindStringExact(CommandName)
        ElseIf lPort.ToString.Contains("KEYPAD") Then

            ' Keypad ports set the combo's text rather than its index, so a driver command missing
            ' from the list still shows. A Nothing command leaves the text as it was.
            If lCommand.DriverCommand IsNot Nothing Then
                cmbxCommands.Text = lCommand.DriverCommand
            End If

        ElseIf lPort = Ports.BUTTON_COLOR Then

            CommandName = lCommand.ButtonColorCmd.GetValue(0)

            cmbxCommands.SelectedIndex = cmbxCommands.FindStringExact(CommandName)

            If Not lCommand.ButtonColorCmd.GetValue(0) = "" Then

                Dim custCommand As String = lCommand.ButtonColorCmd.GetValue(0)
                cmbxCommands.SelectedIndex = cmbxCommands.FindStringExact(custCommand)

            End If
            ' The state, ignore and lock combos are refilled each time a button-colour command is
            ' shown. Clearing the items also drops their selection before the state is chosen
            ' below.
            cmbxState.Items.Clear()
            cmbxState.Items.Add("On")
            cmbxState.Items.Add("Off")
            cmbxState.Items.Add("Fast Blink")
            cmbxState.Items.Add("Slow Blink")
            cmbxIgnoreButton.Items.Clear()
            cmbxIgnoreButton.Items.Add("Ignore")
            cmbxIgnoreButton.Items.Add("Unignore")
            cmbxLockPanel.Items.Clear()
            cmbxLockPanel.Items.Add("Lock")
            cmbxLockPanel.Items.Add("Unlock")

            If Not lCommand.ButtonColorCmd.GetValue(1) = "" Then
                Dim State As String = lCommand.ButtonColorCmd.GetValue(1)
                ' Stored "Blink 1" and "Blink 2" appear as "Fast Blink" and "Slow Blink", and an
                ' empty state selects "On".
                If State.Equals("Blink 1") Then
                    State = "Fast Blink"
                Else
                    If State.Equals("Blink 2") Then
                        State = "Slow Blink"
                    End If
                End If
                cmbxState.SelectedIndex = cmbxState.FindStringExact(State)
            Else
                cmbxState.SelectedIndex = 0
            End If
            ' Values 2 to 4 hold red, green and blue as text; "255", "128", "0" gives an orange
            ' swatch. Color.FromArgb throws for a component outside 0 to 255.
            Dim R As Integer = CType(lCommand.ButtonColorCmd.GetValue(2), Integer)
            Dim G As Integer = CType(lCommand.ButtonColorCmd.GetValue(3), Integer)
            Dim B As Integer = CType(lCommand.ButtonColorCmd.GetValue(4), Integer)
            lblButtonColor.BackColor = Color.FromArgb(R, G, B)

        End If

        ' FindStringExact returns -1 for text that is not in the list, which leaves that combo
        ' with no selection.
        cmbxVendors.SelectedIndex = cmbxVendors.FindStringExact(Vendor)
        cmbxDevices.SelectedIndex = cmbxDevices.FindStringExact(Device)
        cmbxRevisions.SelectedIndex = cmbxRevisions.FindStringExact(Revision)

        ' For relay or inner ports the command is identified by comparing its bytes with each list
        ' item, so the items must be Command objects. The first equal item is selected.
        If lPortMap IsNot Nothing AndAlso (lPortMap.IsRelayPort = True Or lPortMap.IsInnerPort) Then
            '****************************************************************************************
            ' DESCRIBE COMMAND
            For i As Integer = 0 To cmbxCommands.Items.Count - 1
                If CompareCommandBytes(lCommand.Bytes, (CType(cmbxCommands.Items(i), Command)).Bytes) Then
                    cmbxCommands.SelectedIndex = i
                    Exit For
                End If
            Next
        Else
            If commandPortMap IsNot Nothing Then
                '****************************************************************************************
                ' DESCRIBE COMMAND
                If String.IsNullOrEmpty(CommandName) AndAlso commandPortMap.portDefaultDriver IsNot Nothing AndAlso (commandPortMap.portDefaultDriver.GetRevision() IsNot Nothing) Then
                    ' For other ports a missing name is looked up by the command's bytes in the
                    ' default driver's revision, and kept empty when nothing matches.
                    Dim cmd As Command = commandPortMap.portDefaultDriver.GetRevision().GetCommandByBytes(lCommand.Bytes)
                    If (cmd IsNot Nothing) Then
                        CommandName = cmd.GetName()
                    End If
                End If
            End If
            ' Ports whose name contains "LCD" keep whatever cmbxCommands already shows.
            If Not lCommand.Port.ToString.Contains("LCD") Then
                cmbxCommands.SelectedIndex = cmbxCommands.FindStringExact(CommandName)
            End If
        End If

        '****************************************************************************************
        ' DESCRIBE COMMAND NAME AND DELAY.
        txtCommandDescription.Text = lCommand.GetName()

        ' The delay is read in seconds and shown in milliseconds when the seconds option is off:
        ' 1.5 becomes "1500".
        If rbnDelaySeconds.Checked Then
            txtDelay.Text = CStr(lCommand.GetDelay())
        Else
            txtDelay.Text = CStr(lCommand.GetDelay() * 1000)
        End If

        If currentConfig.deviceProps.Name.Contains("RC-2") Then
        End If

        '****************************************************************************************
        ' DESCRIBE COMMAND RESPONSE DELAY.
        txtResponseDelay.Text = CStr(lCommand.GetResponseDelay)

        '****************************************************************************************
        ' DESCRIBE COMMAND BRANCH CASE AND APPROPRIATE FIELDS
        Dim bCase As BranchCases = lCommand.GetBranchCase()

        ' No_Response checks only the wait box, Response_Mismatch checks both boxes, and any other
        ' case clears both. A change to Checked raises chkSpecificResponse_CheckedChanged, which
        ' runs while the validation flag is still False.
        If bCase = BranchCases.No_Response Then
            chkWaitForResponse.Checked = True
            chkSpecificResponse.Checked = False
            cmbxSpecificResponse.Enabled = False
        ElseIf bCase = BranchCases.Response_Mismatch Then
            chkWaitForResponse.Checked = True
            chkSpecificResponse.Checked = True
            cmbxSpecificResponse.Enabled = True
        Else
            chkWaitForResponse.Checked = False
            chkSpecificResponse.Checked = False
            cmbxSpecificResponse.Enabled = False
        End If

        Call UpdateResponseQueryMessage()


        '****************************************************************************************
        ' DESCRIBE SPECIFIC RESPONSE
        Dim respBytes() As Byte = lCommand.GetResponseBytes()

        ' Response bytes are shown as text through BytesVectorToMix and then passed to
        ' RefreshSpecificResponse; a command with no response bytes shows empty text.
        If respBytes IsNot Nothing Then
            cmbxSpecificResponse.Text = Globals.BytesVectorToMix(lCommand.GetResponseBytes())
            RefreshSpecificResponse()
        Else
            cmbxSpecificResponse.Text = ""
        End If

        '****************************************************************************************
        ' DESCRIBE AVAILABLE LEDS
        RefreshLeds(lCommand)

        '****************************************************************************************
        ' DESCRIBE AVAILABLE BUTTON COLOR
        RefreshButtonColor2(lCommand)

        '****************************************************************************************
        ' DESCRIBE BYTES
        RefreshCommandBytes()


        ' Validation resumes only after the LEDs, button colours and bytes have been refreshed.
        autoCommandFieldsValidation = True
    End Sub

#End Region
#Region "Command Selection"


    Private Sub lstCommands_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCommands.SelectedIndexChanged
        ' editCommand becomes the selected item, or Nothing when the selection is cleared, before
        ' the buttons and the display are refreshed. Focus then goes back to the list.
        editCommand = CType(lstCommands.SelectedItem, Command)
        RefreshCommandButtons()

        RefreshCommandDisplay()
        lstCommands.Focus()
    End Sub

    ''' <summary>
    ''' New needs an active macro with room for one more command. The buttons that act on the
    ''' selected command need a selection; up and down also a command above or below it.
    ''' </summary>
    Private Sub RefreshCommandButtons()
        Dim index As Integer = lstCommands.SelectedIndex
        Dim selected As Boolean = index <> -1
        btnNew.Enabled = GetActiveMacro() IsNot Nothing AndAlso lstCommands.Items.Count < MAX_COMMANDS_IN_MACRO
        btnModify.Enabled = selected
        btnDuplicate.Enabled = selected
        btnDelete.Enabled = selected
        Button12.Enabled = selected
        ' Example: with three commands, index 2 enables up and disables down, and index 0 disables
        ' up.
        btnCommandUp.Enabled = selected AndAlso index > 0
        btnCommandDown.Enabled = selected AndAlso index < lstCommands.Items.Count - 1
    End Sub

#End Region
#Region "Specific Response"


    ''' <summary>
    ''' Runs for user clicks and also when RefreshCommandDisplay sets Checked, each time writing the
    ''' state back through UpdateCommandWithParametersQuiet.
    ''' </summary>
    Private Sub chkSpecificResponse_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSpecificResponse.CheckedChanged
        ' SELECTION OF SPECIFIC RESPONSE (MISMATCH) CONTROLS VALIDATION
        cmbxSpecificResponse.Enabled = chkSpecificResponse.Checked

        ' UPDATE CONTROLS
        Call UpdateResponseQueryMessage()
        UpdateCommandWithParametersQuiet(editCommand)

    End Sub

#End Region
#Region "Save Operations"

    ''' <summary>
    ''' Builds a new Configuration from the device singleton, the monitor-events tree and
    ''' currentConfig, then passes it to Configuration.Save with fileName and WithEn.
    ''' </summary>
    Private Sub SaveConfiguration(ByVal fileName As String, ByVal WithEn As Boolean)

        Dim lConfig As New Configuration()

        '*****************************************************************************
        ' Clear and save all buttons macros.
        For i As Integer = 0 To MAX_BUTTON_COUNT - 1 '****************************************************************************
            ' SAVE ALL BUTTON MACROS

            Dim lButton As RCButton = RCDevice.GetInstance().GetButton(CByte(i))

            ' Indexes for which the device returns no button are skipped, leaving that entry as
            ' the new Configuration made it.
            If Not lButton Is Nothing Then

                lConfig.buttons(i).logicalIndex = lButton.LogicalIndex
                lConfig.buttons(i).visualIndex = lButton.VisualIndex

                lConfig.buttons(i).mode = CType(lButton.GetMode(), Integer)
                lConfig.buttons(i).name = lButton.GetLabel()
                'update Macro
                lConfig.buttons(i).macrosCount = lButton.MacrosCount
                lConfig.buttons(i).repeatEvery = lButton.RepeatEvery
                lConfig.buttons(i).startAfter = lButton.StartAfter
                'End Macro
                lConfig.buttons(i).commands = lButton.GetCurrentMacro().GetCommands()
                ' commands holds the current macro, and macros holds each macro from GetMacros in
                ' order as its own command list.
                lConfig.buttons(i).macros = New List(Of List(Of Command))
                For Each macro As RCMacro In lButton.GetMacros()
                    lConfig.buttons(i).macros.Add(macro.GetCommands())
                Next
            End If
        Next 'for (int i=0;i<MAX_BUTTONS;i++)

        ' The device's monitor-events list is rebuilt from the tree view's top-level nodes in
        ' display order, each node's Tag being an RCMacro, so the tree order becomes the saved
        ' order. This happens only when the list exists.
        If Not RCDevice.GetInstance().MonitorEventsMacros Is Nothing Then
            RCDevice.GetInstance().MonitorEventsMacros.Clear()
            For Each objNode As TreeNode In treeViewMonitorEventsMacros.Nodes
                Dim objRCMacro As RCMacro = CType(objNode.Tag, RCMacro)
                RCDevice.GetInstance().MonitorEventsMacros.Add(objRCMacro)
            Next
        End If
        lConfig.monitorEventsMacros = RCDevice.GetInstance().MonitorEventsMacros

        ' The remaining lists and settings are taken from the device and currentConfig as they
        ' stand when the save runs.
        lConfig.answersCommandList = RCDevice.GetInstance().AnswersCommandList

        lConfig.rc4In2Macros = RCDevice.GetInstance().RC4In2Macros
        lConfig.rc4Macros = RCDevice.GetInstance().RC4In1Macros
        lConfig.specialMacros = RCDevice.GetInstance().SpecialMacros


        lConfig.schedulTaskList = RCDevice.GetInstance().ScheduleTaskList

        lConfig.portMappings = currentConfig.portMappings
        lConfig.deviceProps = currentConfig.deviceProps

        lConfig.deviceWebSettings = RCDevice.GetInstance().DeviceWebSettings
        lConfig.deviceConfigurationSetup = RCDevice.GetInstance().CurrentConfigurationSetup
        lConfig.volumeControlType = RCDevice.GetInstance().VolumeControlType

        Configuration.Save(lConfig, fileName, WithEn)
    End Sub

#End Region

End Class
