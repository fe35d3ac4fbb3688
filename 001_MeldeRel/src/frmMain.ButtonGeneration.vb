' Builds and maintains the device-editing part of the main form. SetDeviceType takes a device's
' properties and stores them in the current configuration. It then sets the master and slave
' captions, which menu items are enabled and which macro tabs exist. Last, it resets the device
' instance, copies the configuration's macro lists onto it and lays out the panel. Factory methods
' create the keypad buttons, radio buttons and beveled index labels, most of them recording what
' they make in the form's lists; the painted button shares its hover state with its paint handler
' through AutoSizeMode. The remaining handlers validate and reformat the delay and
' specific-response fields before the edited command is updated, and send menu items to lock and
' unlock calls, dialogs and the hidden debug menu.
Imports System.Net.Sockets
Imports System.IO
Imports System.Runtime.CompilerServices
Imports Ionic.Zip

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


#Region "Members"


#End Region

#Region "Methods"

    ''' <summary>
    ''' Reconfigures the whole device view for one device description, and must run whenever the
    ''' device changes, because the button layout and macro tabs depend on it. The branch order
    ''' matters: the first name test that matches decides the captions. Everything that later reads
    ''' currentConfig.deviceProps, such as GetButtonVisualIndex and the macro list build, sees the
    ''' value stored here.
    ''' </summary>
    Private Sub SetDeviceType(ByVal props As Globals.DeviceProperties)

        If props Is Nothing Then
            ' With no properties, a default description is built and the method calls itself once
            ' with it, so the full setup below still runs. Afterwards the connection-related menu
            ' items are switched off and Disconnect is left enabled.
            Dim defaultProps As New DeviceProperties(DeviceTypes.RC6x)
            MsgBox("Setting default device type: " & defaultProps.Name, MsgBoxStyle.Information)
            SetDeviceType(defaultProps)
            ConnectToolStripMenuItem1.Enabled = False
            AssignConfigurationToolStripMenuItem.Enabled = False
            SetDeviceDetailsToolStripMenuItem.Enabled = False
            DisconnectToolStripMenuItem1.Enabled = True

            Exit Sub
        End If

        PortMappingsToolStripMenuItem.Enabled = True
        ' Stored first so that BuildSpecialMacroListNewVersion and SetDeviceLayout further down
        ' work on the new device's configuration.
        currentConfig.deviceProps = props

        If props.Name.Contains("SV-551") Then
            lblDeviceTypeCaption.Visible = True
            lblDeviceType.Visible = True
            If props.Name.Contains("6xE") Then
                ' In the master/slave branches the slave caption comes from the device instance's
                ' configuration setup, and the master label gets the matched name. The inner
                ' sub-type test sets the same values in both arms.
                lblDeviceType.Text = RCDevice.GetInstance.CurrentConfigurationSetup._slaveDevice
                lblMasterDevice.Text = "SV-551"

            Else
                lblDeviceType.Text = RCDevice.GetInstance.CurrentConfigurationSetup._slaveDevice
                lblMasterDevice.Text = "SV-551"
            End If

        ElseIf props.Name.Contains("SV-552") Then
            lblDeviceTypeCaption.Visible = True
            lblDeviceType.Visible = True
            If props.Name.Contains("6xE") Then
                lblDeviceType.Text = RCDevice.GetInstance.CurrentConfigurationSetup._slaveDevice
                lblMasterDevice.Text = "SV-552"

            Else
                lblDeviceType.Text = RCDevice.GetInstance.CurrentConfigurationSetup._slaveDevice
                lblMasterDevice.Text = "SV-552"
            End If

        ElseIf props.Name.Contains("SL-12") Then
            lblDeviceTypeCaption.Visible = True
            lblDeviceType.Visible = True
            If props.Name.Contains("6xE") Then
                lblDeviceType.Text = RCDevice.GetInstance.CurrentConfigurationSetup._slaveDevice
                lblMasterDevice.Text = "SL-12"

            Else
                lblDeviceType.Text = RCDevice.GetInstance.CurrentConfigurationSetup._slaveDevice
                lblMasterDevice.Text = "SL-12"
            End If

            'deal with SL-1 and PL-18 situation
        ElseIf (props.Name.Equals("SL-1")) And Not (props.Name.Contains("PL-18")) Then
            lblDeviceTypeCaption.Visible = True
            lblDeviceType.Visible = True
            If props.Name.Contains("6xE") Then
                lblDeviceType.Text = RCDevice.GetInstance.CurrentConfigurationSetup._slaveDevice
                lblMasterDevice.Text = "SL-1"

            Else
                lblDeviceType.Text = RCDevice.GetInstance.CurrentConfigurationSetup._slaveDevice
                lblMasterDevice.Text = "SL-1"
            End If

        ElseIf props.Type = DeviceTypes.RC6263 Or props.Type = DeviceTypes.RC6263E Then
            ' The stand-alone types show the setup's stand-alone device as the master and hide the
            ' slave caption and value, since there is no slave.
            lblMasterDevice.Text = RCDevice.GetInstance.CurrentConfigurationSetup._standAloneDevice
            lblDeviceTypeCaption.Visible = False
            lblDeviceType.Visible = False


        ElseIf props.Name.Contains("PL-18") Then
            ' This branch hides only the slave value, not its caption, and it also turns off port
            ' mappings, which the top of the method had enabled.
            lblMasterDevice.Text = "RC-2 --> PL-18"
            PortMappingsToolStripMenuItem.Enabled = False
            lblDeviceType.Visible = False
        Else
            lblDeviceTypeCaption.Visible = False
            lblDeviceType.Visible = False
            lblMasterDevice.Text = props.Name
        End If
        ' show button lighting option enable or disable(only for RC-74,RC-42,RC-2)
        If props.Name.Contains("SL") Or props.Name.Contains("SV") Then
            ShowButtonLightingToolStripMenuItem.Enabled = False
        Else
            ShowButtonLightingToolStripMenuItem.Enabled = True
        End If

        ' Only the two names tested here change this menu item. For any other device it keeps
        ' whatever state an earlier call left.
        If props.Name.Contains("SL-14") Then
            VolumeControlPropertiesToolStripMenuItem.Enabled = False
        ElseIf props.Name.Contains("SV-551") Then
            VolumeControlPropertiesToolStripMenuItem.Enabled = True
        End If

        ' Mono's TabControl breaks when the selected page is removed, so a page that stays is
        ' selected before any page is removed.
        tabsDevice.SelectedTab = tabDeviceFrontPanel
        If props.Name.Contains("SL-14RC") Then
            ' special tab just for SL-14RC
            If Not tabsDevice.TabPages.Contains(tabDeviceMonitorEvents) Then
                ' Each add is guarded by Contains, so calling this again for the same device does
                ' not add a tab twice.
                tabsDevice.TabPages.Add(tabDeviceMonitorEvents)
            End If
            If Not tabsDevice.TabPages.Contains(tabDeviceSpecialMacros) Then
                tabsDevice.TabPages.Add(tabDeviceSpecialMacros)
            End If


            ' remove RC-4 tab just for SL-14RC
            If tabsDevice.TabPages.Contains(tabDeviceRC4_1) Then
                tabsDevice.TabPages.Remove(tabDeviceRC4_1)
            End If
            If tabsDevice.TabPages.Contains(tabDeviceRC4_2) Then
                tabsDevice.TabPages.Remove(tabDeviceRC4_2)
            End If

        Else   ' need remove RC-EventsTab
            ' Every device other than the one matched above loses the monitor-events tab.
            tabsDevice.TabPages.Remove(tabDeviceMonitorEvents)
        End If

        'deal  Tabb  RC-4 Macros
        If (Not props.Name.Contains("SL-14RC")) And props.Name.Contains("SL") Or props.Name.Contains("SV-552") Then

            ' special labels for SL-12
            If props.Name.Contains("SL-12") Then
                tabDeviceRC4_1.Text = "RC-4(Input 1)"
            Else
                tabDeviceRC4_1.Text = "RC-4"
            End If
            ' added RC-4 tab
            If tabsDevice.TabPages.Count < 2 Then
                ' Worked case: with only the front panel (Count 1), a device needing both inputs
                ' ends with 4 tabs, and any other device in this branch ends with 3.
                tabsDevice.TabPages.Add(tabDeviceSpecialMacros)
                tabsDevice.TabPages.Add(tabDeviceRC4_1)
                If props.Name.Contains("SL-12") Then
                    tabsDevice.TabPages.Add(tabDeviceRC4_2)
                End If
            ElseIf tabsDevice.TabPages.Count < 3 Then
                tabsDevice.TabPages.Add(tabDeviceRC4_1)
                If props.Name.Contains("SL-12") Then
                    tabsDevice.TabPages.Add(tabDeviceRC4_2)
                End If
            ElseIf tabsDevice.TabPages.Count < 4 Then
                'added RC-4(Input2)  for SL-12
                If props.Name.Contains("SL-12") Then
                    tabsDevice.TabPages.Add(tabDeviceRC4_2)
                End If

            ElseIf tabsDevice.TabPages.Count = 4 And Not props.Name.Contains("SL-12") Then
                'remove RC-4(Input2) just for SL-12
                tabsDevice.TabPages.Remove(tabDeviceRC4_2)
            End If
            'else deal  with   RC-Macros
        ElseIf (props.Name.Contains("RC-2")) Then
            'kill all  3 RC macro tabs
            If tabsDevice.TabPages.Count = 4 Then
                ' The three checks run one after another, not as ElseIf. Starting from 4 tabs, the
                ' first check leaves 1 tab, so the later checks find nothing to do. Starting from
                ' 2 tabs, only the last check acts.
                tabsDevice.TabPages.Remove(tabDeviceRC4_2)
                tabsDevice.TabPages.Remove(tabDeviceRC4_1)
                tabsDevice.TabPages.Remove(tabDeviceSpecialMacros)
            End If
            If tabsDevice.TabPages.Count = 3 Then
                tabsDevice.TabPages.Remove(tabDeviceRC4_1)
                tabsDevice.TabPages.Remove(tabDeviceSpecialMacros)
            End If

            If tabsDevice.TabPages.Count = 2 Then
                tabsDevice.TabPages.Remove(tabDeviceSpecialMacros)
            End If
            'for other devices like SL-84 including Input1, Input2,Input3 and master device
        Else

            ' Other devices keep the special-macro tab but lose the input tabs: 4 tabs become 2,
            ' and 3 tabs become 2.
            If tabsDevice.TabPages.Count = 4 Then
                tabsDevice.TabPages.Remove(tabDeviceRC4_2)
                tabsDevice.TabPages.Remove(tabDeviceRC4_1)

            ElseIf tabsDevice.TabPages.Count = 3 Then

                tabsDevice.TabPages.Remove(tabDeviceRC4_1)

            End If

        End If



        ' Buttons are cleared and the device instance is reset before the macro lists are rebuilt.
        ' The rebuild runs before currentConfig's macro collections are copied onto the instance,
        ' so the instance gets the rebuilt lists.
        RCDevice.GetInstance.ResetButtons()
        If Not props Is Nothing Then
            RCDevice.GetInstance.ResetDevice(props)
        End If

        BuildSpecialMacroListNewVersion(currentConfig)
        RCDevice.GetInstance.SpecialMacros = currentConfig.specialMacros
        RCDevice.GetInstance.RC4In1Macros = currentConfig.rc4Macros
        RCDevice.GetInstance.RC4In2Macros = currentConfig.rc4In2Macros
        RCDevice.GetInstance.MonitorEventsMacros = currentConfig.monitorEventsMacros
        RCDevice.GetInstance.AnswersCommandList = currentConfig.answersCommandList
        BuildSpecialMacrosList()
        SetDeviceLayout(props)
        ' A port map index below zero means that entry was not found, and then the description is
        ' left alone. The ports are refreshed either way for this family.
        If props.Family = DeviceFamilies.RC84 Then
            Dim idx As Integer = currentConfig.GetPortMapIndex("INNER_1")
            If idx >= 0 Then
                currentConfig.portMappings(idx).portDescription = "RC-84 (self)"
            End If
            RefreshPorts()

        End If
        BuildButtonLightingPanel()

        ' Selected again because the tab set may have changed since the earlier selection.
        tabsDevice.SelectedTab = tabDeviceFrontPanel

    End Sub

    ''' <summary>
    ''' Builds one flat keypad button with a child label that carries its text, and wires paint and
    ''' hover handlers. The index argument is not used, and the button is not added to any of the
    ''' form's lists.
    ''' </summary>
    Private Function GenerateDeviceButton(ByVal tag As Object, ByVal index As Integer, ByVal text As String, ByVal font As Font, _
                                 ByVal width As Integer, ByVal height As Integer, ByVal left As Integer, _
                                 ByVal top As Integer, ByVal contextMenu As ContextMenuStrip) As Button

        'this gives the button and the label as a spinoff
        Dim retButton As New Button
        retButton.Tag = tag
        retButton.Width = width
        retButton.Height = height
        retButton.BackColor = Color.FromName("ButtonFace")
        retButton.Font = font
        retButton.FlatStyle = FlatStyle.Flat
        retButton.FlatAppearance.BorderSize = 2
        ' This assignment comes after the earlier ButtonFace one, so this fixed grey is the color
        ' that remains.
        retButton.BackColor = Color.FromArgb(240, 240, 240)
        retButton.Anchor = AnchorStyles.Left Or AnchorStyles.Top
        retButton.Left = left
        retButton.Top = top
        retButton.ContextMenuStrip = contextMenu
        retButton.TabStop = False
        retButton.AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink

        AddHandler retButton.Paint, AddressOf HandleButtonPaint
        AddHandler retButton.MouseEnter, AddressOf HandleButtonMouseEnter
        AddHandler retButton.MouseLeave, AddressOf HandleButtonMouseLeave

        Dim retLabel As New LabelForButton

        'make sure base is clean
        retButton.Controls.Clear()
        ' The label has to be added to the button before its size is set, because the next lines
        ' read retLabel.Parent, which is Nothing until the label is added.
        retButton.Controls.Add(retLabel)

        retLabel.TextAlign = ContentAlignment.MiddleCenter
        retLabel.AutoSize = False
        retLabel.Width = retLabel.Parent.Width
        ' The label is 20 px taller than the button and starts 10 px above it, so it overhangs
        ' equally at top and bottom and its centered text stays at the button's vertical middle.
        retLabel.Height = retLabel.Parent.Height + 20
        retLabel.Left = 0
        retLabel.Top = -10
        retLabel.Enabled = False
        retLabel.BackColor = Color.Transparent
        retLabel.ForeColor = Color.Black

        ' A null or empty text leaves the label's default text in place.
        If Not String.IsNullOrEmpty(text) Then
            retLabel.Text = text

        End If
        retLabel.Font = font

        Return retButton


    End Function
    'gives the effect of a sub-surface
    Public Sub HandleButtonMouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim btn As Button = sender
        ' AutoSizeMode serves as a hover flag here: HandleButtonPaint reads GrowOnly as the mouse
        ' being over the button.
        btn.AutoSizeMode = Windows.Forms.AutoSizeMode.GrowOnly

    End Sub
    'aligns the label exactly in the middle of the button
    Public Sub HandleButtonMouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim btn As Button = sender
        ' Restores the mode that GenerateDeviceButton sets, so the paint handler draws the resting
        ' gradient again.
        btn.AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink

    End Sub
    'a click on a keypad button selects it for editing
    Private Sub HandleButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Maps the clicked control back to its button index before selecting it. The label path in
        ' HandleLabelClick uses the Tag instead.
        ActivateDeviceButton(GetButtonIndexByControl(CType(sender, Control)))
    End Sub
    'These guys gives the 3D effect on Button.paint event
    Public Sub HandleButtonPaint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)


        Dim upperColor, lowerColor As Color
        Dim delta1, delta2 As Integer

        ' Shift the master rectangle in.
        Dim radius As Integer = 3
        ' Late-bound access on sender. The fill area is inset by 3 px on each side: a 40x30 button
        ' gives a rectangle at (3,3) that is 34x24, so a plain border stays visible around the
        ' gradient.
        Dim rc As Rectangle = sender.ClientRectangle
        rc.X += radius
        rc.Y += radius
        rc.Width -= 2 * radius
        rc.Height -= 2 * radius

        Dim m As Button = sender

        ' While hovering, the gradient runs from +50 to -50 relative to the back color. At rest it
        ' runs from +100 to 0, which is lighter overall.
        If m.AutoSizeMode = Windows.Forms.AutoSizeMode.GrowOnly Then
            delta1 = 50 : delta2 = -50
        Else
            delta1 = 100 : delta2 = 0

        End If


        upperColor = GetColorRelativeABS(sender.backcolor, delta1)
        lowerColor = GetColorRelativeABS(sender.backcolor, delta2)

        ' The brush covers the full client rectangle but only the inset rectangle is filled, so
        ' the gradient keeps the proportions of the whole button. The Using block disposes the
        ' brush after each paint.
        Using aGBrush As New Drawing2D.LinearGradientBrush(CType(sender, Button).ClientRectangle, upperColor, lowerColor, 30.0F)


            e.Graphics.FillRectangle(aGBrush, rc)
        End Using


    End Sub
    ''' <summary>
    ''' Makes a 30x30 keypad button whose Tag and Text both hold the visual index. It is appended to
    ''' deviceButtons, so list order follows call order.
    ''' </summary>
    Private Function GenerateButton(ByVal visualIndex As Integer) As Button
        Dim ret As New Button
        ret.BackColor = Color.FromName("ButtonFace")
        ret.Height = 30
        ret.Width = 30

        ret.Anchor = Windows.Forms.AnchorStyles.None
        ret.Tag = visualIndex
        ret.Text = visualIndex
        ret.ContextMenuStrip = ContextMenuDeviceButton
        deviceButtons.Add(ret)

        Return ret
    End Function

    ''' <summary>
    ''' A 25x25 variant of GenerateButton with a smaller font and a 5 px margin, for layout panels.
    ''' Unlike GenerateButton, it gets no context menu.
    ''' </summary>
    Private Function GenerateSmallButton(ByVal visualIndex As Integer) As Button
        Dim ret As New Button
        ret.BackColor = Color.FromName("ButtonFace")
        ret.Height = 25
        ret.Width = 25

        ret.Anchor = Windows.Forms.AnchorStyles.None
        ret.Tag = visualIndex
        ret.Text = visualIndex
        ret.Font = New Font(ret.Font.FontFamily, 6.5)
        ret.Margin = New Padding(5)
        deviceButtons.Add(ret)

        Return ret
    End Function

    ''' <summary>
    ''' Same size and font as the small button, but a RadioButton shown as a button, so only one per
    ''' container stays checked. It is tracked in deviceCheckRadioButtons rather than deviceButtons.
    ''' </summary>
    Private Function GenerateCheckRadioButton(ByVal visualIndex As Integer) As RadioButton
        Dim ret As New RadioButton
        ret.Appearance = Appearance.Button
        ret.BackColor = Color.FromName("ButtonFace")
        ret.Height = 25
        ret.Width = 25

        ret.Anchor = Windows.Forms.AnchorStyles.None
        ret.Tag = visualIndex
        ret.Text = visualIndex
        ret.TextAlign = ContentAlignment.MiddleCenter
        ret.Font = New Font(ret.Font.FontFamily, 6.5)
        ret.Margin = New Padding(5)
        deviceCheckRadioButtons.Add(ret)

        Return ret
    End Function

    ''' <summary>
    ''' Returns a bevel made of nested labels. The 40x14 index label sits in a 42x16 label, which
    ''' sits in a 44x18 label, each parent darker and offset by 1 px. Only the inner label is stored
    ''' in deviceLabels and carries the index Tag and the click and hover handlers, while the caller
    ''' places the outer one.
    ''' </summary>
    Private Function GenerateLabel(ByVal index As Integer) As Label
        Dim ret As New Label
        ret.ForeColor = Color.White

        ret.AutoSize = False
        ret.Height = 14
        ret.Width = 40
        ret.TextAlign = ContentAlignment.TopCenter
        ret.Font = New Font(FontFamily.GenericSansSerif, 7, FontStyle.Regular)
        ret.Anchor = Windows.Forms.AnchorStyles.Top

        ret.Tag = index
        ' Text gets the integer index through VB's implicit conversion to String.
        ret.Text = index
        ret.BackColor = Color.FromArgb(144, 144, 144)

        AddHandler ret.Click, AddressOf HandleLabelClick
        AddHandler ret.MouseEnter, AddressOf HandleLabelEnter
        AddHandler ret.MouseLeave, AddressOf HandleLabelLeave

        Dim panel As Label = New Label

        ret.Top = 1
        ret.Left = 1
        ret.Anchor = AnchorStyles.Left Or AnchorStyles.Top
        panel.Controls.Add(ret)
        panel.BackColor = Color.FromArgb(131, 131, 131)
        panel.Height = ret.Height + 2
        panel.Width = ret.Width + 2

        Dim panel1 As Label = New Label

        panel.Top = 1
        panel.Left = 1
        panel.Anchor = AnchorStyles.Left Or AnchorStyles.Top
        panel1.Controls.Add(panel)
        panel1.BackColor = Color.FromArgb(118, 118, 118)
        panel1.Height = panel.Height + 2
        panel1.Width = panel.Width + 2

        deviceLabels.Add(ret)

        Return panel1
    End Function

    'the label's Tag holds the index of the button it stands for
    Private Sub HandleLabelClick(ByVal sender As Object, ByVal e As EventArgs)
        ActivateDeviceButton(CInt(CType(sender, Label).Tag))
    End Sub

    'hover colour, lighter than the 144,144,144 the label is made with
    Private Sub HandleLabelEnter(ByVal sender As Object, ByVal e As EventArgs)
        ' HandleLabelLeave restores the creation color, so the two handlers must stay in step with
        ' GenerateLabel.
        CType(sender, Label).BackColor = Color.FromArgb(176, 176, 176)
    End Sub

    Private Sub HandleLabelLeave(ByVal sender As Object, ByVal e As EventArgs)
        CType(sender, Label).BackColor = Color.FromArgb(144, 144, 144)
    End Sub

    ''' <summary>
    ''' A fixed 30x9 caption label with no handlers and no list tracking, so nothing else in this
    ''' file refers to it later.
    ''' </summary>
    Private Function GenerateFixedSmallLabel(ByVal text As String) As Label
        Dim ret As New Label
        ret.ForeColor = Color.White

        ret.AutoSize = False
        ret.Height = 9
        ret.Width = 30
        ret.TextAlign = ContentAlignment.TopCenter
        ret.Font = New Font(FontFamily.GenericSansSerif, 6, FontStyle.Regular)
        ret.Anchor = AnchorStyles.Top

        ret.Text = text

        Return ret
    End Function

    Private Sub LockPanelToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LockPanelToolStripMenuItem.Click
        ' A lock is only tried when device details are available. A missing detail and a failed
        ' lock both show the same error.
        Dim dd As DeviceDetail = GetDeviceDetail()
        If Not dd Is Nothing Then
            If RCDevice.GetInstance.LockDevice() Then
                MsgBox("Device Panel: LOCKED", MsgBoxStyle.Information)
            Else
                MsgBox("Lock Error", MsgBoxStyle.Critical)
            End If
        Else

            MsgBox("Lock Error", MsgBoxStyle.Critical)

        End If

    End Sub

    Private Sub UnlockPanelToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UnlockPanelToolStripMenuItem.Click
        ' Same guard as locking: without device details no unlock is tried.
        Dim dd As DeviceDetail = GetDeviceDetail()

        If Not dd Is Nothing Then
            If RCDevice.GetInstance.UnlockDevice() Then
                MsgBox("Device Panel: UNLOCKED", MsgBoxStyle.Information)
            Else
                MsgBox("Unlock Error", MsgBoxStyle.Critical)
            End If
        Else

            MsgBox("Unlock Error", MsgBoxStyle.Critical)

        End If


    End Sub

    Private Sub SetMACToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetMACToolStripMenuItem.Click
        ShowAdvancedDeviceDetails()

    End Sub

    ''' <summary>
    ''' Shared by two menu items. The device is reconnected only when the dialog returns OK and
    ''' reports a change; Cancel or an unchanged OK leaves the connection alone.
    ''' </summary>
    Private Sub ShowAdvancedDeviceDetails()
        If AdvancedDeviceDetailsDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If AdvancedDeviceDetailsDlg.isChanged Then
                ReconnectDevice()
            End If
        End If
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub FactorySettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FactorySettingsToolStripMenuItem.Click
        ShowAdvancedDeviceDetails()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        AboutDlg.ShowDialog()
    End Sub

    Private Sub cmbxSpecificResponse_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbxSpecificResponse.EnabledChanged

        ' Keeps the help button's enabled state the same as the response box's.
        btnHelpSpecificResponse.Enabled = cmbxSpecificResponse.Enabled

    End Sub

    Private Sub cmbxSpecificResponse_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbxSpecificResponse.TextChanged
        Dim respStr As String = cmbxSpecificResponse.Text.Trim
        ' Or does not short-circuit, so the text is parsed even when empty. An empty or parseable
        ' response gets the normal window color, and anything MixList2Bytes rejects turns light
        ' coral.
        If respStr = "" Or (Not Drivers.GetInstance.MixList2Bytes(respStr, False) Is Nothing) Then
            cmbxSpecificResponse.BackColor = Color.FromName("Window")

        Else
            cmbxSpecificResponse.BackColor = Color.LightCoral
        End If

    End Sub

    Private Sub cmbxSpecificResponse_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbxSpecificResponse.Validated
        ' Runs after the field loses focus, so the edited command picks up the new response.
        UpdateCommandWithParametersQuiet(editCommand)
    End Sub

    Private Sub ClearMacroToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearMacroToolStripMenuItem.Click
        ClearMacro()
    End Sub

    Private Sub lblDevice_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblDevice.MouseDoubleClick


        'Debug Mode Implementation - 22/12/2011

        Static count As Integer = 0
        ' The Static counter keeps its value between double-clicks. Only the sequence left, right,
        ' left, right reaches 4 and shows the debug menu, after which the counter starts over. Any
        ' double-click out of order, such as a second right double-click after step 2, sets the
        ' counter to 0.
        If e.Button = Windows.Forms.MouseButtons.Left And count = 0 Then
            count = 1 'step 1

        ElseIf e.Button = Windows.Forms.MouseButtons.Right And count = 1 Then
            count = 2 'step 2
        ElseIf e.Button = Windows.Forms.MouseButtons.Left And count = 2 Then
            count = 3 'step 3
        ElseIf e.Button = Windows.Forms.MouseButtons.Right And count = 3 Then
            ' final step
            count = 4 'step 4
        Else
            count = 0 'fail
        End If

        If count = 4 Then

            count = 0
            'Enable the DebugMode menu
            DebugToolStripMenuItem1.Visible = True
        Else
            ' Every double-click that does not complete the sequence hides the menu again,
            ' including steps 1 to 3.
            DebugToolStripMenuItem1.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Clamps the delay text to the range 0 to 640000 ms and writes it back in the unit the radio
    ''' buttons show. Example in seconds: 700 becomes 700000 ms, which is clamped and shown as 640;
    ''' 2.36 becomes 2360 ms and is shown as 2.4. A negative value becomes 0, and text that does not
    ''' parse is replaced by 0.
    ''' </summary>
    Private Sub RefreshCommandDelay()

        Dim delay As Double
        Dim newDelay As Double
        Dim ret As Boolean = True
        Dim minDelay As Double
        Dim maxDelay As Double
        minDelay = 0
        maxDelay = 40 * 100 * 160  '640 seconds

        ret = Double.TryParse(txtDelay.Text, delay)
        If ret Then
            '****************************************
            'check if delay is out of range
            If rbnDelaySeconds.Checked Then
                ' In seconds mode the value is converted to milliseconds, so both units are
                ' checked against the same limits.
                newDelay = delay * 1000
            Else
                newDelay = delay
            End If

            If newDelay >= maxDelay Then
                newDelay = maxDelay
            ElseIf newDelay < minDelay Then
                newDelay = minDelay
            End If

            If rbnDelaySeconds.Checked Then
                txtDelay.Text = Math.Round(newDelay / 1000, 1)
            Else
                txtDelay.Text = newDelay
            End If
        Else
            txtDelay.Text = minDelay
        End If

    End Sub

    Private Sub txtDelay_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDelay.Validated
        ' The text is normalized first, so the command update reads a value inside the range.
        RefreshCommandDelay()
        UpdateCommandWithParametersQuiet(editCommand)
    End Sub

    Private Sub txtResponseDelay_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtResponseDelay.Validated

        Dim ret As Boolean = True
        Dim delay As Integer
        ret = Integer.TryParse(txtResponseDelay.Text, delay)
        ' If parsing fails, delay stays 0 and ret is already False, so anything outside 0 to 999
        ' or not an integer is reset to 1.
        ret = ret And delay >= 0 And delay < 1000

        If Not ret Then
            txtResponseDelay.Text = "1"
        End If
        UpdateCommandWithParametersQuiet(editCommand)


    End Sub


    ''' <summary>
    ''' Parses the response text and writes it back in the chosen display format. Text that does not
    ''' parse, or a format that yields an empty string, leaves the box unchanged. Setting Text here
    ''' raises TextChanged, which recolors the box.
    ''' </summary>
    Private Sub RefreshSpecificResponse()
        Dim str As String
        Dim strRespUser As String = cmbxSpecificResponse.Text.Trim()
        Dim bytes As Byte() = Drivers.GetInstance().MixList2Bytes(strRespUser, False)

        If Not bytes Is Nothing Then
            Select Case displayResponseAs

                Case BytesDisplayFormats.BYTES_DISPLAY_HEX

                    str = BytesVectorToHex(bytes)
                Case BytesDisplayFormats.BYTES_DISPLAY_DECIMAL

                    str = BytesVectorToDecimal(bytes)
                Case BytesDisplayFormats.BYTES_DISPLAY_STRING

                    str = BytesVectorToMix(bytes)
                Case Else

                    str = ""
            End Select

            If str <> "" Then
                cmbxSpecificResponse.Text = str
            End If

        End If
    End Sub

    Private Sub HexToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HexToolStripMenuItem.Click
        ' The mode is set before reformatting, and the menu ticks are updated last.
        displayResponseAs = BytesDisplayFormats.BYTES_DISPLAY_HEX
        RefreshSpecificResponse()
        RefreshDisplayResponseOptions()
    End Sub


    Private Sub DecimalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecimalToolStripMenuItem.Click
        displayResponseAs = BytesDisplayFormats.BYTES_DISPLAY_DECIMAL
        RefreshSpecificResponse()
        RefreshDisplayResponseOptions()
    End Sub

    Private Sub StringToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StringToolStripMenuItem.Click
        displayResponseAs = BytesDisplayFormats.BYTES_DISPLAY_STRING
        RefreshSpecificResponse()
        RefreshDisplayResponseOptions()
    End Sub

    Private Sub RefreshDisplayResponseOptions()
        ' Exactly one of the three menu items ends up checked, or none if displayResponseAs holds
        ' any other value.
        If displayResponseAs = BytesDisplayFormats.BYTES_DISPLAY_HEX Then
            HexToolStripMenuItem.Checked = True
        Else
            HexToolStripMenuItem.Checked = False
        End If

        If displayResponseAs = BytesDisplayFormats.BYTES_DISPLAY_DECIMAL Then
            DecimalToolStripMenuItem.Checked = True
        Else
            DecimalToolStripMenuItem.Checked = False
        End If

        If displayResponseAs = BytesDisplayFormats.BYTES_DISPLAY_STRING Then
            StringToolStripMenuItem.Checked = True
        Else
            StringToolStripMenuItem.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Shows the accepted byte-list syntax in a message box. This is the same syntax MixList2Bytes
    ''' checks in the response handlers above.
    ''' </summary>
    Sub ShowCommandFormatHelp()
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("Type in byte values, separated by commas.")
        sb.AppendLine("")
        sb.AppendLine("Legal byte values:")
        sb.AppendLine("- 0...255 (decimal)")
        sb.AppendLine("- 0x00...0xFF (hexadecimal)")
        sb.AppendLine("- Character string enclosed by quotation marks")
        sb.AppendLine("")
        sb.AppendLine("e.g.")
        sb.AppendLine("10, 0x1B, 240, 0")
        sb.AppendLine("""RCV OK"", 0x0D, 0x0A")

        MsgBox(sb.ToString, MsgBoxStyle.Information, "Command Format Help")

    End Sub

    Private Sub btnHelpSpecificResponse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelpSpecificResponse.Click
        ShowCommandFormatHelp()
    End Sub

    Public Function GetButtonVisualIndex(ByVal buttonIndex As Integer) As Integer
        ' Relies on SetDeviceType having stored the device properties; it passes the logical index
        ' to them to get the visual index.
        Return currentConfig.deviceProps.GetIndexVisualByLogical(buttonIndex)
    End Function

    Private Sub FormatConverterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormatConverterToolStripMenuItem.Click
        FormatConverterFrm.Show()
    End Sub

    Private Sub SetWorkingDirectoryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetWorkingDirectoryToolStripMenuItem.Click

        WorkingDirectoryDlg.lblTitle.Text = "Change working directory"
        WorkingDirectoryDlg.ShowDialog()
        ' Files are exported after the dialog closes, whatever result the dialog returns.
        ExportFiles()
    End Sub


    Private Sub CheckForUpdatesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForUpdatesToolStripMenuItem.Click

        System.Diagnostics.Process.Start("http://www.vendor.example/software/default.asp")


    End Sub

    Private Sub ImportForeignDriversToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportForeignDriversToolStripMenuItem.Click
        ' Opened modally, so the main form waits until the import dialog is closed.
        ImportForeignDriversDlg.ShowDialog()
    End Sub

#End Region

End Class
