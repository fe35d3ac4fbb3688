' These form event handlers react to changes of button mode, device model, delay unit and applet
' file. A button-mode change hides every toggle and timing control. It then shows only the
' controls the mode uses and sets the current RCButton's macro count and macro index. A model
' change, whether from DeviceTypeDlg in btnChangeDeviceType_Click or from GetDeviceType in
' NewChangeDeviceType, first decides whether the existing macros can stay; if not, it asks to save
' and resets the configuration. It then applies the type and rebuilds the tab pages, menu items
' and the shared Globals.MAX_COMMANDS_IN_MACRO limit from the device name. The two model-change
' paths repeat the same steps, so a change to one usually needs the same change in the other.
Option Explicit On

#Region " Imports statements "

Imports System.Drawing
Imports System.IO
Imports System.Management
Imports System.Collections.Generic

#End Region

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Variables "

#End Region

#Region " Methods "


    ''' <summary>
    ''' Handles a new selection in the button-mode combo. SetButtonMode runs first, even when no
    ''' button is current, and only then are the mode-specific controls rebuilt. An empty selection
    ''' is treated as UNDEFINED, which falls to the last branch below.
    ''' </summary>
    Private Sub cmbxButtonMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbxButtonMode.SelectedIndexChanged

        Dim mode As Globals.ButtonModes = Globals.ButtonModes.UNDEFINED
        If Not cmbxButtonMode.SelectedItem Is Nothing Then mode = CType(cmbxButtonMode.SelectedItem, Globals.ButtonModeOption).Mode


        SetButtonMode(mode)

        ' Every mode-specific control is hidden and set to a fixed 23-pixel height first. Each
        ' branch below then only has to show what it needs, and nothing from the previous mode
        ' stays visible.
        tblToggleButtons.Visible = False
        lblStartAfter.Visible = False
        lblRepeatEvery.Visible = False
        txtStartAfter.Visible = False
        txtRepeatEvery.Visible = False
        rbnToggle1.Visible = False
        rbnToggle2.Visible = False
        rbnToggle3.Visible = False
        rbnToggle4.Visible = False
        ' Checking the first toggle radio puts the editor back on the first macro slot whenever
        ' the mode changes.
        rbnToggle1.Checked = True
        lblToggleStates.Visible = False
        nudToggleStates.Visible = False
        rbnToggle1.AutoSize = False
        rbnToggle2.AutoSize = False
        rbnToggle3.AutoSize = False
        rbnToggle4.AutoSize = False
        rbnToggle1.Height = 23
        rbnToggle2.Height = 23
        rbnToggle3.Height = 23
        rbnToggle4.Height = 23

        If currentConfig.deviceProps.Type = Globals.DeviceTypes.RC2 Then
            TableLayoutPanel18.Visible = False
        Else
            TableLayoutPanel18.Visible = True
        End If


        Dim btn As RCButton = RCDevice.GetInstance.GetCurrentButton
        ' With no current button the method stops here. tblToggleButtons stays hidden and
        ' MacrosCount is left untouched.
        If btn Is Nothing Then Exit Sub

        Dim more12Buttons As Boolean = False
        ' more12Buttons is true only for the RC84 family at a button index above 12, e.g. index
        ' 13. Such buttons keep four macros in the default branch and keep their own current macro
        ' index below.
        If (currentConfig.deviceProps.Family = Globals.DeviceFamilies.RC84) And RCDevice.GetInstance.GetCurrentButtonIndex > 12 Then more12Buttons = True


        If mode = Globals.ButtonModes.MACRO_ON_HOLD Then

            ' The start-after and repeat-every fields appear only when the device name lacks the
            ' substring tested here.
            If Not currentConfig.deviceProps.Name.Contains("RC-2") Then
                lblStartAfter.Visible = True
                lblRepeatEvery.Visible = True
                txtStartAfter.Visible = True
                txtRepeatEvery.Visible = True
            End If
        ElseIf mode = Globals.ButtonModes.MACRO_TOGGLE_STATES Then
            rbnToggle1.Text = "1st"
            rbnToggle2.Text = "2nd"
            rbnToggle3.Text = "3rd"
            rbnToggle4.Text = "4th"
            rbnToggle1.Width = 40
            rbnToggle2.Width = 40
            rbnToggle3.Width = 40
            rbnToggle4.Width = 40

            ' The limits are set before Value is assigned below, because NumericUpDown rejects
            ' values outside Minimum..Maximum.
            nudToggleStates.Minimum = 2
            nudToggleStates.Maximum = 4

            ' A stored count outside 2..4 falls back to 2; e.g. a count of 1 left by a plain mode,
            ' or a count of 5, becomes 2. This keeps the later assignment to nudToggleStates.Value
            ' inside the range set above.
            If btn.MacrosCount < 2 Or btn.MacrosCount > 4 Then btn.MacrosCount = 2
            ' The VP23RC family is held to two states, both in the button and in the spinner's
            ' Maximum, so the value assigned below still fits.
            If currentConfig.deviceProps.Family = Globals.DeviceFamilies.VP23RC Then
                btn.MacrosCount = 2
                nudToggleStates.Maximum = 2
            End If

            lblToggleStates.Visible = True
            nudToggleStates.Visible = True

            nudToggleStates.Value = btn.MacrosCount
            ' NumericUpDown raises ValueChanged only when Value actually changes. The handler is
            ' called directly so the count is applied even when it equals the spinner's previous
            ' value.
            nudToggleStates_ValueChanged(Nothing, Nothing)

        ElseIf mode = Globals.ButtonModes.MACRO_TOGGLE_PRESS_RELEASE Then

            ' Press/release mode uses exactly two macros. They are shown on the first two radios,
            ' widened to 70 pixels for the longer labels.
            rbnToggle1.Text = "Press"
            rbnToggle1.AutoSize = False
            rbnToggle1.Width = 70
            rbnToggle1.Height = 23

            rbnToggle2.Text = "Release"
            rbnToggle2.AutoSize = False
            rbnToggle2.Width = 70
            rbnToggle2.Height = 23

            rbnToggle1.Visible = True
            rbnToggle2.Visible = True
            btn.MacrosCount = 2
        Else
            ' Every other mode, UNDEFINED included, uses one macro, or four for RC84 buttons past
            ' index 12.
            If more12Buttons Then
                btn.MacrosCount = 4
            Else
                btn.MacrosCount = 1
            End If
        End If

        ' Buttons past index 12 on RC84 keep the macro index they already had. All others move to
        ' macro 0, which matches the first radio checked above.
        If more12Buttons Then
            Dim macroInd As Integer = btn.GetCurrentMacroIndex
            SetCurrentButtonMacroIndex(macroInd)
        Else
            SetCurrentButtonMacroIndex(0)
        End If

        ' The toggle panel is shown again only once a current button was found.
        tblToggleButtons.Visible = True


    End Sub

    Private Sub AllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllToolStripMenuItem.Click

        ClearAllParameters()

    End Sub

    Private Sub AdvancedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdvancedToolStripMenuItem.Click

        ClearAdvancedParameters()

    End Sub
    ''' <summary>
    ''' When the button-ID text box takes focus, focus is sent to the device-button context menu and
    ''' its Copy item is selected instead.
    ''' </summary>
    Private Sub ButtonIDToolStripTextBox_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ContextMenuDeviceButton.Focus()
        CopyToolStripMenuItem.Select()

    End Sub

    ''' <summary>
    ''' The same redirection applies to the response-format submenu: its Hex item becomes the
    ''' selected entry.
    ''' </summary>
    Private Sub DisplayResponseAsToolStripMenuItem_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplayResponseAsToolStripMenuItem.GotFocus
        ContextMenuSpecificResponseFormat.Focus()
        HexToolStripMenuItem.Select()
    End Sub
    ''' <summary>
    ''' Sends an applet file to the device. The name is checked here as well, so any caller is
    ''' limited to MC.DAT. The comparison uses ToUpper, so e.g. mc.dat also passes.
    ''' </summary>
    Private Sub UpgradeApplet(ByVal fileName As String)

        If (Path.GetFileName(fileName).ToUpper <> "MC.DAT") Then
            MsgBox("The file must be <MC.DAT>", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' Only an Ethernet UDP connection supplies the IP address the transfer needs. Any other
        ' communication method shows an error and sends nothing.
        If CommSocket.GetInstance.connection._CommunicationMethod = Globals.CommunicationMethods.Ethernet_UDP Then

            Dim IP As String = CommSocket.GetInstance.connection._IPAddress

            Dim ServerPath = "tftp"
            ' Arguments for the tftp client are -i for binary transfer, then the device IP, then
            ' put with the file path. The path is wrapped in quotes so a path with spaces stays
            ' one argument.
            Dim TargetFile = "-i " + IP + " put " + """" + fileName + """"
            ' Process.Start returns once the client is launched. The transfer's outcome is neither
            ' waited for nor checked here.
            System.Diagnostics.Process.Start(ServerPath, TargetFile)


        Else
            MsgBox("Error!" + vbNewLine + "Cannot upgrade applet:" + vbNewLine + "Must have connection with the device via Ethernet.", MsgBoxStyle.Critical)
            Exit Sub

        End If

        Exit Sub

    End Sub


    ''' <summary>
    ''' Lets the user pick the applet file. The filter lists only .dat files, and closing the dialog
    ''' without OK does nothing.
    ''' </summary>
    Private Sub ShowUpgradeAppletDialog()

        Dim d As New OpenFileDialog
        d.InitialDirectory = ""
        d.Filter = "Applet Data Files (*.dat)|*.dat"
        If d.ShowDialog() = Windows.Forms.DialogResult.OK Then

            If Path.GetFileName(d.FileName).ToUpper <> "MC.DAT" Then
                MsgBox("The file must be <MC.DAT>", MsgBoxStyle.Critical)
                Exit Sub
            End If

            UpgradeApplet(d.FileName)

        End If

    End Sub


    Private Sub UpgradeAppletToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpgradeAppletToolStripMenuItem.Click
        ShowUpgradeAppletDialog()
    End Sub
    Private Sub DeviceTypeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeviceTypeToolStripMenuItem.Click
        DeviceTypeDlg.ShowDialog()

    End Sub
    ''' <summary>
    ''' Fires when the seconds radio is checked or unchecked, and converts the current text to the
    ''' new unit. Checking it turns 2500 into 2.5; unchecking turns 2.5 back into 2500. Text that
    ''' CDbl cannot parse, an empty box included, becomes 0.
    ''' </summary>
    Private Sub rbnDelay_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnDelaySeconds.CheckedChanged

        Try
            If rbnDelaySeconds.Checked Then
                txtDelay.Text = CDbl(txtDelay.Text) / 1000
            Else
                txtDelay.Text = CDbl(txtDelay.Text) * 1000
            End If
        Catch ex As Exception
            txtDelay.Text = 0
        End Try

        ' RefreshCommandDelay is called only after the text already holds the value in the new
        ' unit.
        RefreshCommandDelay()

    End Sub

    Private Sub DriversTreeViewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DriversTreeViewToolStripMenuItem.Click
        DriversTreeDlg.ShowDialog()
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click

    End Sub


    ''' <summary>
    ''' Changes the device type through DeviceTypeDlg, which is placed relative to lblMasterDevice.
    ''' Only on OK is the new type compared with the old one and applied. The combo clearing and the
    ''' tab and menu rebuild after that If run on every close of the dialog.
    ''' </summary>
    Private Sub btnChangeDeviceType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeDeviceType.Click
        DeviceTypeDlg.Location = lblMasterDevice.PointToScreen(New Point(lblMasterDevice.Left, lblMasterDevice.Top + 20))
        If DeviceTypeDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Dim oldButtonsCount As Integer = currentConfig.deviceProps.ButtonsCount

            Dim commandsFound As Boolean = False
            Dim currentDeviceType As Globals.DeviceTypes = DeviceTypeDlg.GetSelectedDeviceType.Type
            Dim prevDeviceType As Globals.DeviceTypes = currentConfig.deviceProps.Type

            Dim needToDeleteConfiguration As Boolean = True
            ' Only buttons 0 and 1 are inspected. A button counts only if its first macro has at
            ' least one command; then any of its macros with commands sets commandsFound.
            For buttonId As Integer = 0 To 1
                Dim btnId As Integer = buttonId + 1
                Dim btn As RCButton = RCDevice.GetInstance.GetButton(btnId - 1)
                Dim macros As List(Of RCMacro) = btn.GetMacros

                If Not macros.Item(0).Commands.Count <= 0 Then
                    For Each m As RCMacro In macros
                        If (m.GetCommandsCount > 0) Then commandsFound = True
                    Next
                End If


            Next

            ' With no commands found, no prompt is shown and the configuration is not reset; only
            ' the type is applied below.
            If commandsFound Then
                ' Each case keeps the configuration only when the previous type is one of the two
                ' listed for it. For example, SV551_E to SV551_E_PLUS keeps it, while SL1 to SL12
                ' deletes it. A new type with no case here leaves needToDeleteConfiguration at its
                ' initial True.
                Select Case currentDeviceType
                    Case Globals.DeviceTypes.RC2
                        If prevDeviceType = Globals.DeviceTypes.RC2 And prevDeviceType <> Globals.DeviceTypes.RC2_PL18 Then
                            needToDeleteConfiguration = False
                        Else
                            needToDeleteConfiguration = True
                        End If
                    Case Globals.DeviceTypes.SV551
                        If prevDeviceType = Globals.DeviceTypes.SV551 Or prevDeviceType = Globals.DeviceTypes.SV551_E Then
                            needToDeleteConfiguration = False
                        Else
                            needToDeleteConfiguration = True
                        End If
                    Case Globals.DeviceTypes.SV551_E_PLUS
                        If prevDeviceType = Globals.DeviceTypes.SV551 Or prevDeviceType = Globals.DeviceTypes.SV551_E Then
                            needToDeleteConfiguration = False
                        Else
                            needToDeleteConfiguration = True
                        End If
                    Case Globals.DeviceTypes.RC6263
                        If prevDeviceType = Globals.DeviceTypes.RC6263 Or prevDeviceType = Globals.DeviceTypes.RC6263E Then
                            needToDeleteConfiguration = False
                        Else
                            needToDeleteConfiguration = True
                        End If
                    Case Globals.DeviceTypes.RC6263_E_PLUS
                        If prevDeviceType = Globals.DeviceTypes.RC6263 Or prevDeviceType = Globals.DeviceTypes.RC6263E Then
                            needToDeleteConfiguration = False
                        Else
                            needToDeleteConfiguration = True
                        End If
                    Case Globals.DeviceTypes.SL1
                        If prevDeviceType = Globals.DeviceTypes.SL1 Or prevDeviceType = Globals.DeviceTypes.SL1_E Then
                            needToDeleteConfiguration = False
                        Else
                            needToDeleteConfiguration = True
                        End If
                    Case Globals.DeviceTypes.SL12
                        If prevDeviceType = Globals.DeviceTypes.SL12 Or prevDeviceType = Globals.DeviceTypes.SL12_E Then
                            needToDeleteConfiguration = False
                        Else
                            needToDeleteConfiguration = True
                        End If
                    Case Globals.DeviceTypes.SL1_E_PLUS
                        If prevDeviceType = Globals.DeviceTypes.SL1 Or prevDeviceType = Globals.DeviceTypes.SL1_E Then
                            needToDeleteConfiguration = False
                        Else
                            needToDeleteConfiguration = True
                        End If
                    Case Globals.DeviceTypes.SL12_E_PLUS
                        If prevDeviceType = Globals.DeviceTypes.SL12 Or prevDeviceType = Globals.DeviceTypes.SL12_E Then
                            needToDeleteConfiguration = False
                        Else
                            needToDeleteConfiguration = True
                        End If
                End Select

                ' Yes saves through the Save menu handler and then resets. No resets without
                ' saving. Cancel leaves both the configuration and the device type as they were.
                If needToDeleteConfiguration Then
                    Dim Value As MsgBoxResult = MsgBox("This action will delete your current configuration,do you want to save your configuration ?", MsgBoxStyle.YesNoCancel)

                    If Value = MsgBoxResult.Yes Then
                        SaveToolStripMenuItem1_Click(Nothing, Nothing)
                    ElseIf Value = MsgBoxResult.Cancel Then
                        Exit Sub
                    End If

                    ' The reset runs in this order: ClearConfiguration, then the special macro
                    ' list is rebuilt from currentConfig, then buttons and device-type controls
                    ' are refreshed from it. DeactivateDeviceButton runs both before the clear and
                    ' after the rebuild.
                    DeactivateDeviceButton()
                    ClearConfiguration()
                    BuildSpecialMacroListNewVersion(currentConfig)
                    SetButtonsByConfiguration()
                    SetDeviceTypeByConfiguration()
                    DeactivateDeviceButton()
                End If


            End If

            ' The selected type is applied whether or not the configuration was reset.
            If DeviceTypeDlg.GetSelectedDeviceType Is Nothing = False Then
                SetDeviceType(DeviceTypeDlg.GetSelectedDeviceType)
            End If

        End If
        ' Everything from here on also runs when the dialog was cancelled. In that case the tests
        ' read the unchanged device name.
        cmbxButtonMode.Items.Clear()

        ' A name matching this test gets the monitor-events and special-macros tabs, each added
        ' only if absent so none is duplicated. It also loses both RC-4 tabs. Every other name
        ' loses the monitor-events tab.
        If currentConfig.deviceProps.Name.Contains("SL-14RC") Then
            If Not tabsDevice.TabPages.Contains(tabDeviceMonitorEvents) Then tabsDevice.TabPages.Add(tabDeviceMonitorEvents)
            If Not tabsDevice.TabPages.Contains(tabDeviceSpecialMacros) Then tabsDevice.TabPages.Add(tabDeviceSpecialMacros)

            If tabsDevice.TabPages.Contains(tabDeviceRC4_1) Then tabsDevice.TabPages.Remove(tabDeviceRC4_1)
            If tabsDevice.TabPages.Contains(tabDeviceRC4_2) Then tabsDevice.TabPages.Remove(tabDeviceRC4_2)
        Else
            tabsDevice.TabPages.Remove(tabDeviceMonitorEvents)
        End If

        ' Names matching either string hide the LCD controls, button lighting, volume menu and
        ' type label. They set the shared per-macro command limit to 8 when the dialog's selected
        ' name matches the second string and to 4 otherwise. All other names get 255 below.
        If currentConfig.deviceProps.Name.Contains("RC-2") Or currentConfig.deviceProps.Name.Contains("RC-52") Then
            lcd1.Visible = False
            lcd2.Visible = False
            chbxChangeTime.Visible = False
            If DeviceTypeDlg.GetSelectedDeviceType.Name.Contains("RC-52") Then
                Globals.MAX_COMMANDS_IN_MACRO = 8
                chbxChangeTime.Visible = True
                SchedulingToolStripMenuItem.Visible = True
            Else
                Globals.MAX_COMMANDS_IN_MACRO = 4
            End If

            ShowButtonLightingToolStripMenuItem.Enabled = False
            ShowButtonLightingToolStripMenuItem.Checked = False
            grpButtonLighting.Visible = False


            ' The tab count stands for which optional tabs are present: 2 means special macros is
            ' present, 3 adds the first RC-4 tab, and 4 adds the second. Removing them all leaves
            ' a single tab.
            If DeviceTypeDlg.GetSelectedDeviceType.Name.Contains("RC-2") Then
                If tabsDevice.TabPages.Count = 2 Then
                    tabsDevice.TabPages.Remove(tabDeviceSpecialMacros)
                ElseIf tabsDevice.TabPages.Count = 3 Then
                    tabsDevice.TabPages.Remove(tabDeviceRC4_1)
                    tabsDevice.TabPages.Remove(tabDeviceSpecialMacros)
                ElseIf tabsDevice.TabPages.Count = 4 Then
                    tabsDevice.TabPages.Remove(tabDeviceRC4_2)
                    tabsDevice.TabPages.Remove(tabDeviceRC4_1)
                    tabsDevice.TabPages.Remove(tabDeviceSpecialMacros)
                End If
            Else
                ' The second model keeps special macros, adding the tab back when at most one tab
                ' remains. Its RC-4 tabs are removed by the same count rule.
                If tabsDevice.TabPages.Count <= 1 Then
                    tabsDevice.TabPages.Add(tabDeviceSpecialMacros)
                End If
                If tabsDevice.TabPages.Count = 3 Then
                    tabsDevice.TabPages.Remove(tabDeviceRC4_1)
                ElseIf tabsDevice.TabPages.Count = 4 Then
                    tabsDevice.TabPages.Remove(tabDeviceRC4_2)
                    tabsDevice.TabPages.Remove(tabDeviceRC4_1)
                End If
            End If

            VolumeControlPropertiesToolStripMenuItem.Enabled = False

            lblDeviceTypeCaption.Visible = False
            lblDeviceType.Visible = False

            TableLayoutPanel18.Visible = False

            ' The special-macro lists are rebuilt after the tab changes, from the configuration as
            ' it now stands.
            BuildSpecialMacroListNewVersion(currentConfig)
            BuildSpecialMacrosList()

        Else
            ' Outside those two names, the time-change checkbox and the scheduling menu follow
            ' Globals.ENABLED_ADVANCED_FEATURES.
            If Globals.ENABLED_ADVANCED_FEATURES Then
                chbxChangeTime.Visible = True
                SchedulingToolStripMenuItem.Visible = True
            Else
                chbxChangeTime.Visible = False
                SchedulingToolStripMenuItem.Visible = False
            End If

            If Not currentConfig.deviceProps.Name.Contains("WP-500") And Not currentConfig.deviceProps.Name.Contains("SL-14RC") Then
                lcd1.Visible = True
                lcd2.Visible = True
            Else
                lcd1.Visible = False
                lcd2.Visible = False
            End If


            TableLayoutPanel18.Visible = True

            ' For every other name the shared per-macro command limit is 255.
            Globals.MAX_COMMANDS_IN_MACRO = 255
            If currentConfig.deviceProps.Name.Contains("SV-551") Then VolumeControlPropertiesToolStripMenuItem.Enabled = True

            ShowButtonLightingToolStripMenuItem.Enabled = True

            If tabsDevice.TabPages.Count <= 1 Then
                tabsDevice.TabPages.Add(tabDeviceSpecialMacros)
            End If

            ' A name containing the two-letter family string, other than the excluded one, or the
            ' third string, gets the first RC-4 tab when exactly two tabs are present. A name also
            ' matching the next test gets a second RC-4 tab, and the first is relabelled as input
            ' 1.
            If ((Not currentConfig.deviceProps.Name.Contains("SL-14RC")) And currentConfig.deviceProps.Name.Contains("SL")) Or currentConfig.deviceProps.Name.Contains("SV-552") Then
                If tabsDevice.TabPages.Count = 2 Then
                    tabsDevice.TabPages.Add(tabDeviceRC4_1)
                End If

                If currentConfig.deviceProps.Name.Contains("SL-12") Then
                    tabsDevice.TabPages.Add(tabDeviceRC4_2)
                    tabDeviceRC4_1.Text = "RC-4(Input 1)"
                Else
                    tabDeviceRC4_1.Text = "RC-4"
                End If
            End If

            lblDeviceTypeCaption.Visible = True
            lblDeviceType.Visible = True

            BuildSpecialMacroListNewVersion(currentConfig)
            BuildSpecialMacrosList()
        End If
    End Sub
    ''' <summary>
    ''' Clicking either model label changes the model as New Project does: the configuration setup
    ''' choice, then NewChangeDeviceType applies it.
    ''' </summary>
    Private Sub lblMasterDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMasterDevice.Click, lblDeviceType.Click
        My.Forms.ConfigurationSetup.ShowDialog()
        NewChangeDeviceType()
    End Sub

    ''' <summary>
    ''' "Set As Slave": the connected stand-alone keypad is put in as the slave of a master/slave
    ''' setup, whose master is chosen in the same dialog.
    ''' </summary>
    Private Sub MasterDeviceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MasterDeviceToolStripMenuItem.Click
        Dim setup As ConfigurationSetupStructure = RCDevice.GetInstance.CurrentConfigurationSetup
        ' The connected device's model, trimmed of padding, becomes the slave. The setup is
        ' switched from stand-alone to master/slave.
        setup._slaveDevice = currentDeviceDetail.model.Trim()
        setup._isMasterSlaveConfiguration = True
        setup._isStandAloneConfiguration = False
        ' ConfigurationSetup falls back to its defaults, slave included, when no master is set.
        If String.IsNullOrEmpty(setup._masteDevice) Then setup._masteDevice = "SV-551"
        ' The changed setup is stored back on RCDevice before lblMasterDevice_Click opens the
        ' setup dialog and applies the type.
        RCDevice.GetInstance.CurrentConfigurationSetup = setup
        lblMasterDevice_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Applies the type returned by GetDeviceType without showing DeviceTypeDlg, although the
    ''' dialog's location is still set. The steps mirror btnChangeDeviceType_Click with two
    ''' differences. currentConfig.deviceProps is replaced by a new DeviceProperties before the
    ''' command check, and the remaining steps run on every call.
    ''' </summary>
    Public Sub NewChangeDeviceType()
        DeviceTypeDlg.Location = lblMasterDevice.PointToScreen(New Point(lblMasterDevice.Left, lblMasterDevice.Top + 20))

        Dim oldButtonsCount As Integer = currentConfig.deviceProps.ButtonsCount

        Dim commandsFound As Boolean = False
        Dim currentDeviceType As Globals.DeviceTypes = GetDeviceType()
        ' prevDeviceType must be read before the next two lines overwrite
        ' currentConfig.deviceProps. Otherwise it would equal the new type.
        Dim prevDeviceType As Globals.DeviceTypes = currentConfig.deviceProps.Type
        Dim DeviceProperty As New Globals.DeviceProperties(currentDeviceType)
        currentConfig.deviceProps = DeviceProperty
        Dim needToDeleteConfiguration As Boolean = True
        ' This is the same check as in btnChangeDeviceType_Click: only buttons 0 and 1, and only
        ' when their first macro holds commands.
        For buttonId As Integer = 0 To 1
            Dim btnId As Integer = buttonId + 1
            Dim btn As RCButton = RCDevice.GetInstance.GetButton(btnId - 1)
            Dim macros As List(Of RCMacro) = btn.GetMacros

            If Not macros.Item(0).Commands.Count <= 0 Then
                For Each m As RCMacro In macros
                    If (m.GetCommandsCount > 0) Then commandsFound = True
                Next
            End If


        Next

        If commandsFound Then
            ' The same pair table decides whether the macros stay; an unlisted new type means a
            ' reset.
            Select Case currentDeviceType
                Case Globals.DeviceTypes.RC2
                    If prevDeviceType = Globals.DeviceTypes.RC2 And prevDeviceType <> Globals.DeviceTypes.RC2_PL18 Then
                        needToDeleteConfiguration = False
                    Else
                        needToDeleteConfiguration = True
                    End If
                Case Globals.DeviceTypes.SV551
                    If prevDeviceType = Globals.DeviceTypes.SV551 Or prevDeviceType = Globals.DeviceTypes.SV551_E Then
                        needToDeleteConfiguration = False
                    Else
                        needToDeleteConfiguration = True
                    End If
                Case Globals.DeviceTypes.SV551_E_PLUS
                    If prevDeviceType = Globals.DeviceTypes.SV551 Or prevDeviceType = Globals.DeviceTypes.SV551_E Then
                        needToDeleteConfiguration = False
                    Else
                        needToDeleteConfiguration = True
                    End If
                Case Globals.DeviceTypes.RC6263
                    If prevDeviceType = Globals.DeviceTypes.RC6263 Or prevDeviceType = Globals.DeviceTypes.RC6263E Then
                        needToDeleteConfiguration = False
                    Else
                        needToDeleteConfiguration = True
                    End If
                Case Globals.DeviceTypes.RC6263_E_PLUS
                    If prevDeviceType = Globals.DeviceTypes.RC6263 Or prevDeviceType = Globals.DeviceTypes.RC6263E Then
                        needToDeleteConfiguration = False
                    Else
                        needToDeleteConfiguration = True
                    End If
                Case Globals.DeviceTypes.SL1
                    If prevDeviceType = Globals.DeviceTypes.SL1 Or prevDeviceType = Globals.DeviceTypes.SL1_E Then
                        needToDeleteConfiguration = False
                    Else
                        needToDeleteConfiguration = True
                    End If
                Case Globals.DeviceTypes.SL12
                    If prevDeviceType = Globals.DeviceTypes.SL12 Or prevDeviceType = Globals.DeviceTypes.SL12_E Then
                        needToDeleteConfiguration = False
                    Else
                        needToDeleteConfiguration = True
                    End If
                Case Globals.DeviceTypes.SL1_E_PLUS
                    If prevDeviceType = Globals.DeviceTypes.SL1 Or prevDeviceType = Globals.DeviceTypes.SL1_E Then
                        needToDeleteConfiguration = False
                    Else
                        needToDeleteConfiguration = True
                    End If
                Case Globals.DeviceTypes.SL12_E_PLUS
                    If prevDeviceType = Globals.DeviceTypes.SL12 Or prevDeviceType = Globals.DeviceTypes.SL12_E Then
                        needToDeleteConfiguration = False
                    Else
                        needToDeleteConfiguration = True
                    End If
            End Select

            If needToDeleteConfiguration Then
                Dim Value As MsgBoxResult = MsgBox("This action will delete your current configuration,do you want to save your configuration ?", MsgBoxStyle.YesNoCancel)

                If Value = MsgBoxResult.Yes Then
                    SaveToolStripMenuItem1_Click(Nothing, Nothing)
                ElseIf Value = MsgBoxResult.Cancel Then
                    ' Cancel returns here with currentConfig.deviceProps already set to the new
                    ' type above, but SetDeviceType and the tab and menu updates below are
                    ' skipped.
                    Exit Sub
                End If

                ' The reset order matches btnChangeDeviceType_Click.
                DeactivateDeviceButton()
                ClearConfiguration()
                BuildSpecialMacroListNewVersion(currentConfig)
                SetButtonsByConfiguration()
                SetDeviceTypeByConfiguration()
                DeactivateDeviceButton()
            End If


        End If

        ' DeviceProperty was created with New above, so SetDeviceType is always called here.
        If DeviceProperty Is Nothing = False Then
            SetDeviceType(DeviceProperty)
        End If

        cmbxButtonMode.Items.Clear()

        If DeviceProperty.Name.Contains("SL-14RC") Then
            If Not tabsDevice.TabPages.Contains(tabDeviceMonitorEvents) Then tabsDevice.TabPages.Add(tabDeviceMonitorEvents)
            If Not tabsDevice.TabPages.Contains(tabDeviceSpecialMacros) Then tabsDevice.TabPages.Add(tabDeviceSpecialMacros)

            If tabsDevice.TabPages.Contains(tabDeviceRC4_1) Then tabsDevice.TabPages.Remove(tabDeviceRC4_1)
            If tabsDevice.TabPages.Contains(tabDeviceRC4_2) Then tabsDevice.TabPages.Remove(tabDeviceRC4_2)
        Else
            tabsDevice.TabPages.Remove(tabDeviceMonitorEvents)
        End If

        ' The limits are 8 commands for the second string and 4 for the first. Here both tests
        ' read DeviceProperty rather than the dialog's selection.
        If DeviceProperty.Name.Contains("RC-2") Or DeviceProperty.Name.Contains("RC-52") Then
            lcd1.Visible = False
            lcd2.Visible = False
            chbxChangeTime.Visible = False
            If DeviceProperty.Name.Contains("RC-52") Then
                Globals.MAX_COMMANDS_IN_MACRO = 8
                chbxChangeTime.Visible = True
                SchedulingToolStripMenuItem.Visible = True
            Else
                Globals.MAX_COMMANDS_IN_MACRO = 4
            End If

            ShowButtonLightingToolStripMenuItem.Enabled = False
            ShowButtonLightingToolStripMenuItem.Checked = False
            grpButtonLighting.Visible = False


            ' Tabs are removed by the same count rule as in btnChangeDeviceType_Click.
            If DeviceProperty.Name.Contains("RC-2") Then
                If tabsDevice.TabPages.Count = 2 Then
                    tabsDevice.TabPages.Remove(tabDeviceSpecialMacros)
                ElseIf tabsDevice.TabPages.Count = 3 Then
                    tabsDevice.TabPages.Remove(tabDeviceRC4_1)
                    tabsDevice.TabPages.Remove(tabDeviceSpecialMacros)
                ElseIf tabsDevice.TabPages.Count = 4 Then
                    tabsDevice.TabPages.Remove(tabDeviceRC4_2)
                    tabsDevice.TabPages.Remove(tabDeviceRC4_1)
                    tabsDevice.TabPages.Remove(tabDeviceSpecialMacros)
                End If
            Else
                If tabsDevice.TabPages.Count <= 1 Then
                    tabsDevice.TabPages.Add(tabDeviceSpecialMacros)
                End If
                If tabsDevice.TabPages.Count = 3 Then
                    tabsDevice.TabPages.Remove(tabDeviceRC4_1)
                ElseIf tabsDevice.TabPages.Count = 4 Then
                    tabsDevice.TabPages.Remove(tabDeviceRC4_2)
                    tabsDevice.TabPages.Remove(tabDeviceRC4_1)
                End If
            End If

            VolumeControlPropertiesToolStripMenuItem.Enabled = False

            lblDeviceTypeCaption.Visible = False
            lblDeviceType.Visible = False

            TableLayoutPanel18.Visible = False

            BuildSpecialMacroListNewVersion(currentConfig)
            BuildSpecialMacrosList()

        Else
            ' The time-change checkbox and the scheduling menu follow the advanced-features flag,
            ' as in the dialog path.
            If Globals.ENABLED_ADVANCED_FEATURES Then
                chbxChangeTime.Visible = True
                SchedulingToolStripMenuItem.Visible = True
            Else
                chbxChangeTime.Visible = False
                SchedulingToolStripMenuItem.Visible = False
            End If

            If Not currentConfig.deviceProps.Name.Contains("WP-500") And Not currentConfig.deviceProps.Name.Contains("SL-14RC") Then
                lcd1.Visible = True
                lcd2.Visible = True
            Else
                lcd1.Visible = False
                lcd2.Visible = False
            End If


            TableLayoutPanel18.Visible = True

            ' All other names get the 255-command limit, and the volume menu is enabled only for
            ' the name tested next.
            Globals.MAX_COMMANDS_IN_MACRO = 255
            If currentConfig.deviceProps.Name.Contains("SV-551") Then VolumeControlPropertiesToolStripMenuItem.Enabled = True

            ShowButtonLightingToolStripMenuItem.Enabled = True

            If tabsDevice.TabPages.Count <= 1 Then
                tabsDevice.TabPages.Add(tabDeviceSpecialMacros)
            End If

            ' RC-4 tabs are added and labelled by the same name tests as in
            ' btnChangeDeviceType_Click.
            If ((Not currentConfig.deviceProps.Name.Contains("SL-14RC")) And currentConfig.deviceProps.Name.Contains("SL")) Or currentConfig.deviceProps.Name.Contains("SV-552") Then
                If tabsDevice.TabPages.Count = 2 Then
                    tabsDevice.TabPages.Add(tabDeviceRC4_1)
                End If

                If currentConfig.deviceProps.Name.Contains("SL-12") Then
                    tabsDevice.TabPages.Add(tabDeviceRC4_2)
                    tabDeviceRC4_1.Text = "RC-4(Input 1)"
                Else
                    tabDeviceRC4_1.Text = "RC-4"
                End If
            End If

            lblDeviceTypeCaption.Visible = True
            lblDeviceType.Visible = True

            ' The special-macro lists are rebuilt last, after the tabs match the new type.
            BuildSpecialMacroListNewVersion(currentConfig)
            BuildSpecialMacrosList()
        End If


    End Sub
#End Region

End Class
