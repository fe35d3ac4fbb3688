' Event handlers and helpers for the main form that turn menu, button, tree and numeric-field
' input into changes on the shared RCDevice singleton: its configuration setup, button labels,
' per-button macro indexes and special-macro settings. GetConfigurationSetup builds a setup from a
' device type, and GetDeviceType works the other way, deriving the type from the stored device
' strings and writing it back to the singleton. Several handlers call other handlers directly with
' Nothing arguments to reuse their refresh logic. Selecting a special macro loads its values into
' panel fields, and setting those fields raises their ValueChanged or TextChanged handlers, which
' write the values back to the selected macro and restyle the macro trees.
Imports System.IO.Ports
Imports System.Runtime.InteropServices
Imports System.Collections.Generic
Imports System.Net.Sockets
Imports Ionic.Zip
Imports System.Drawing


Partial Public Class frmMain
   Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' Maps a device type to its master/slave or standalone device strings and flags. The fields are
   ''' first given the default master/slave setup, so a type that no Case matches returns that
   ''' default. Standalone cases set only the standalone string and the flags, so the master and
   ''' slave strings keep their defaults; callers choose the layout by the two flags, not by those
   ''' strings.
   ''' </summary>
   Private Function GetConfigurationSetup(ByVal deviceType As DeviceTypes) As ConfigurationSetupStructure

      Dim configurationSetup As ConfigurationSetupStructure

      configurationSetup._masteDevice = "SV-551"
      configurationSetup._slaveDevice = "RC-63DL"
      configurationSetup._isMasterSlaveConfiguration = True
      configurationSetup._isStandAloneConfiguration = False
      configurationSetup._deviceType = DeviceTypes.SV551

      Select Case deviceType
         Case DeviceTypes.SV551
            configurationSetup._masteDevice = "SV-551"
            configurationSetup._slaveDevice = "RC-63DL"
            configurationSetup._isMasterSlaveConfiguration = True
            configurationSetup._isStandAloneConfiguration = False
            configurationSetup._deviceType = DeviceTypes.SV551

         Case DeviceTypes.SV551_E
            configurationSetup._masteDevice = "SV-551"
            configurationSetup._slaveDevice = "RC-63EDL"
            configurationSetup._isMasterSlaveConfiguration = True
            configurationSetup._isStandAloneConfiguration = False
            configurationSetup._deviceType = DeviceTypes.SV551_E

         Case DeviceTypes.SL1
            configurationSetup._masteDevice = "SL-1"
            configurationSetup._slaveDevice = "RC-63DL"
            configurationSetup._isMasterSlaveConfiguration = True
            configurationSetup._isStandAloneConfiguration = False
            configurationSetup._deviceType = DeviceTypes.SL1

         Case DeviceTypes.SL1_E
            configurationSetup._masteDevice = "SL-1"
            configurationSetup._slaveDevice = "RC-63EDL"
            configurationSetup._isMasterSlaveConfiguration = True
            configurationSetup._isStandAloneConfiguration = False
            configurationSetup._deviceType = DeviceTypes.SL1_E

         Case DeviceTypes.SL12
            configurationSetup._masteDevice = "SL-12"
            configurationSetup._slaveDevice = "RC-63DL"
            configurationSetup._isMasterSlaveConfiguration = True
            configurationSetup._isStandAloneConfiguration = False
            configurationSetup._deviceType = DeviceTypes.SL12

         Case DeviceTypes.SL14RC
            configurationSetup._standAloneDevice = "SL-14RC"
            configurationSetup._isMasterSlaveConfiguration = False
            configurationSetup._isStandAloneConfiguration = True
            configurationSetup._deviceType = DeviceTypes.SL14RC

         Case DeviceTypes.SL12_E
            configurationSetup._masteDevice = "SL-12"
            configurationSetup._slaveDevice = "RC-63EDL"
            configurationSetup._isMasterSlaveConfiguration = True
            configurationSetup._isStandAloneConfiguration = False
            configurationSetup._deviceType = DeviceTypes.SL12_E

         Case DeviceTypes.RC6263
            configurationSetup._standAloneDevice = "RC-63DL"
            configurationSetup._isMasterSlaveConfiguration = False
            configurationSetup._isStandAloneConfiguration = True
            configurationSetup._deviceType = DeviceTypes.RC6263

         Case DeviceTypes.RC6263E
            configurationSetup._standAloneDevice = "RC-63EDL"
            configurationSetup._isMasterSlaveConfiguration = False
            configurationSetup._isStandAloneConfiguration = True
            configurationSetup._deviceType = DeviceTypes.RC6263E

         Case DeviceTypes.RC2
            configurationSetup._standAloneDevice = "RC-2"
            configurationSetup._isMasterSlaveConfiguration = False
            configurationSetup._isStandAloneConfiguration = True
            configurationSetup._deviceType = DeviceTypes.RC2

         Case DeviceTypes.RC2C
            configurationSetup._standAloneDevice = "RC-2C"
            configurationSetup._isMasterSlaveConfiguration = False
            configurationSetup._isStandAloneConfiguration = True
            configurationSetup._deviceType = DeviceTypes.RC2C

         Case DeviceTypes.RC2_PL18
            configurationSetup._standAloneDevice = "RC-2 --> PL-18"
            configurationSetup._isMasterSlaveConfiguration = False
            configurationSetup._isStandAloneConfiguration = True
            configurationSetup._deviceType = DeviceTypes.RC2

         Case DeviceTypes.RC52
            configurationSetup._standAloneDevice = "RC-52"
            configurationSetup._isMasterSlaveConfiguration = False
            configurationSetup._isStandAloneConfiguration = True
            configurationSetup._deviceType = DeviceTypes.RC52

         Case DeviceTypes.WP500
            configurationSetup._standAloneDevice = "WP-500"
            configurationSetup._isMasterSlaveConfiguration = False
            configurationSetup._isStandAloneConfiguration = True
            configurationSetup._deviceType = DeviceTypes.WP500

      End Select

      Return configurationSetup

   End Function

   ''' <summary>
   ''' Derives the device type from the singleton's current setup strings, stores the result back
   ''' into the singleton and returns it. In master/slave mode the master string picks the family
   ''' and the slave string picks the E variant. In standalone mode the standalone string is matched
   ''' against known model strings. A string that matches nothing keeps the device type it already
   ''' had.
   ''' </summary>
   Private Function GetDeviceType() As DeviceTypes

      Dim configurationSetup As ConfigurationSetupStructure = RCDevice.GetInstance().CurrentConfigurationSetup

      ' Comparing a String to Nothing with = is also true for an empty string, so both a missing
      ' and an empty master string fall back to the default master/slave setup.
      If configurationSetup._masteDevice = Nothing Then
         configurationSetup._masteDevice = "SV-551"
         configurationSetup._slaveDevice = "RC-63DL"
         configurationSetup._isMasterSlaveConfiguration = True
         configurationSetup._isStandAloneConfiguration = False
         configurationSetup._deviceType = DeviceTypes.SV551
      End If


      If configurationSetup._isMasterSlaveConfiguration Then
         Select Case configurationSetup._masteDevice
            Case "SV-551"
               ' The slave string must contain a hyphen. Only the part after the first hyphen is
               ' checked, so a slave string such as "A-12E" gives "12E" and selects the E variant,
               ' while the letters before the hyphen are never tested.
               If configurationSetup._slaveDevice.Split("-")(1).Contains("E") Then
                  configurationSetup._deviceType = DeviceTypes.SV551_E
               Else
                  configurationSetup._deviceType = DeviceTypes.SV551
               End If
            Case "SV-552"
               If configurationSetup._slaveDevice.Split("-")(1).Contains("E") Then
                  configurationSetup._deviceType = DeviceTypes.SV552_E
               Else
                  configurationSetup._deviceType = DeviceTypes.SV552
               End If
            Case "SL-1"
               If RCDevice.GetInstance().CurrentConfigurationSetup._slaveDevice.Split("-")(1).Contains("E") Then
                  configurationSetup._deviceType = DeviceTypes.SL1_E
               Else
                  configurationSetup._deviceType = DeviceTypes.SL1
               End If
            Case "SL-12"
               If configurationSetup._slaveDevice.Split("-")(1).Contains("E") Then
                  configurationSetup._deviceType = DeviceTypes.SL12_E
               Else
                  configurationSetup._deviceType = DeviceTypes.SL12
               End If
         End Select
      Else
         ' The E-suffixed model strings contain the plain ones as prefixes, so they are tested
         ' first; checked the other way round, an E string would also match the plain test and be
         ' given the non-E type.
         If configurationSetup._standAloneDevice.Contains("RC-53E") Or _
            configurationSetup._standAloneDevice.Contains("RC-63E") Or _
            configurationSetup._standAloneDevice.Contains("RC-62E") Then
            configurationSetup._deviceType = DeviceTypes.RC6263E
         Else
            If configurationSetup._standAloneDevice.Contains("RC-53") Or _
               configurationSetup._standAloneDevice.Contains("RC-63") Or _
               configurationSetup._standAloneDevice.Contains("RC-62") Then
               configurationSetup._deviceType = DeviceTypes.RC6263
            Else
               ' Equals is used here and Contains below because the "RC-2C" string contains
               ' "RC-2"; a Contains test at this step would turn every "RC-2C" device into the
               ' plain type.
               If configurationSetup._standAloneDevice.Equals("RC-2") Then
                  configurationSetup._deviceType = DeviceTypes.RC2
               Else
                  If configurationSetup._standAloneDevice.Contains("RC-2C") Then
                     configurationSetup._deviceType = DeviceTypes.RC2C
                  Else
                     If configurationSetup._standAloneDevice.Contains("RC-2 --> PL-18") Then
                        configurationSetup._deviceType = DeviceTypes.RC2_PL18
                     Else
                        If configurationSetup._standAloneDevice.Contains("RC-52") Then
                           configurationSetup._deviceType = DeviceTypes.RC52
                        Else
                           If configurationSetup._standAloneDevice.Contains("WP-500") Then
                              configurationSetup._deviceType = DeviceTypes.WP500
                           Else
                              If configurationSetup._standAloneDevice.Contains("SL-14RC") Then
                                 configurationSetup._deviceType = DeviceTypes.SL14RC
                              End If
                           End If
                        End If
                     End If
                  End If
               End If
            End If
         End If

      End If

      ' The edited setup is stored back into the singleton before the type is read from it, so
      ' later readers of CurrentConfigurationSetup see both the default fill-in and the derived
      ' type.
      RCDevice.GetInstance().CurrentConfigurationSetup = configurationSetup

      Return RCDevice.GetInstance().CurrentConfigurationSetup._deviceType

   End Function

   ''' <summary>
   ''' Runs on each keystroke, so the current button's label and the drawn buttons follow the text
   ''' box as the user types.
   ''' </summary>
   Private Sub txtButtonLabel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtButtonLabel.TextChanged

      Dim currentButtonIndex As Byte = RCDevice.GetInstance().GetCurrentButtonIndex()
      Dim newLabel As String = txtButtonLabel.Text
      SetButtonLabel(currentButtonIndex, newLabel)
      RefreshButtons()

   End Sub

   Private Sub AssignConfigurationToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AssignConfigurationToolStripMenuItem.Click

      If Not IsDeviceConnected() Then
         MsgBox("Device is not connected", MsgBoxStyle.Critical)
         Return
      End If

      ' Reuses the write-configuration button handler; it ignores sender and event arguments, so
      ' Nothing is passed for both.
      btnWriteConfig_Click(Nothing, Nothing)

   End Sub

   Private Sub ReadConfigurationToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReadConfigurationToolStripMenuItem.Click

      If Not IsDeviceConnected() Then
         MsgBox("Device is not connected", MsgBoxStyle.Critical)
         Return
      End If

      If MsgBox("Warning!" + vbCrLf + _
                 "You are about to read the configuration from the device." + vbCrLf + _
                 "This will replace the current configuration." + vbCrLf + _
                 "Are you sure?", MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then
         Return
      End If

      ReadConfiguration()

   End Sub

   Private Sub ConfigurationToolStripMenuItem_DropDownOpened(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles ConfigurationToolStripMenuItem.DropDownOpened

      ' Availability follows the connection state each time the menu is opened, rather than being
      ' tracked when the connection changes.
      If (IsDeviceConnected()) Then
         Me.AssignConfigurationToolStripMenuItem.Enabled = True
         Me.LoadFWToolStripMenuItem.Enabled = True
         Me.ReadConfigurationToolStripMenuItem.Enabled = True
      Else
         Me.AssignConfigurationToolStripMenuItem.Enabled = False
         Me.ReadConfigurationToolStripMenuItem.Enabled = False
      End If

   End Sub

   Private Sub PortMappingsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles PortMappingsToolStripMenuItem.Click

      ' Clears the special-macro selection and the active device button before the dialog opens,
      ' so no macro is being edited while the port mapping changes.
      treeSpecialMacros.SelectedNode = Nothing
      treeSpecialMacros_AfterSelect(Nothing, Nothing)
      DeactivateDeviceButton()

      If PortMappingDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then

         ' Port mapping may affect the displayed commands
         ' Reload them if necessary

         Dim lastCommandsIndex As Integer = cmbxPorts.SelectedIndex

         ' Ports are reloaded before the command display is redrawn, because the displayed
         ' commands depend on the current mapping.
         RefreshPorts()

         RefreshCommandDisplay()

      End If

   End Sub

   Private Sub SiteManagerToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles SiteManagerToolStripMenuItem.Click

      SiteManagerDlg.ShowDialog()

   End Sub

   Private Sub ToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles ToolStripMenuItem2.Click

      ' The dialog edits the settings in place; GenerateTelvilorConfFileForGlobalLogic writes them
      ' into TelvilorConf.ini on the next write.
      If RCDevice.GetInstance().DeviceWebSettings Is Nothing Then
         ' The dialog edits the settings object in place, so one is created first when the device
         ' has none yet.
         WebSettingsInit()
      End If
      WebSettingsDlg.ShowDialog()

   End Sub

   Private Sub VolumeControlPropertiesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles VolumeControlPropertiesToolStripMenuItem.Click

      ' Stored as volumeControlType in the configuration file. The SV-551 volume control is a
      ' D-type or a volt-controlled one (see CreateConfigScript); Cancel returns "" and keeps it.
      Dim current As String = RCDevice.GetInstance().VolumeControlType
      If String.IsNullOrEmpty(current) Then current = "D-type"
      ' InputBox returns an empty string on Cancel, and the test below then keeps the current
      ' type.
      Dim answer As String = InputBox("Volume control type (D-type or Volt-controlled):", "Volume Control Properties", current)
      If answer <> "" Then
         RCDevice.GetInstance().VolumeControlType = answer
      End If

   End Sub

   Private Sub hsbDevice_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles hsbDevice.Scroll

      ' Moves the wide device panel inside its container: a scroll value of 120 puts the panel's
      ' left edge at -120, showing the part that starts 120 pixels in.
      pnlDevice.Left = -e.NewValue

   End Sub

   Private Sub ShowDelayToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles ShowDelayToolStripMenuItem.Click

      ToggleShowDelay(ShowDelayToolStripMenuItem.Checked)

   End Sub

   Private Sub ShowButtonLightingToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles ShowButtonLightingToolStripMenuItem.Click

      ToggleShowButtonLighting(ShowButtonLightingToolStripMenuItem.Checked)

   End Sub

   Private Sub ShowResponseQueryingToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles ShowResponseQueryingToolStripMenuItem.Click
      ToggleShowResponseQuerying(ShowResponseQueryingToolStripMenuItem.Checked)
   End Sub

   Private Sub chbxChangeTime_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles chbxChangeTime.CheckedChanged
      ' SetTime sends the clock only while this is set; ExitApplication saves it.
      Globals.SetDateAndTime = chbxChangeTime.Checked
   End Sub

   Private Sub btnResetButtonLighting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles btnResetButtonLighting.Click

      ' Reset all button lighting settings
      For Each c As Control In pnlButtonLighting.Controls
         ' Only buttons tagged with a DeviceButtonGUI are reset; other buttons on the panel keep
         ' their color.
         If TypeOf c Is Button Then
            If c.Tag IsNot Nothing AndAlso TypeOf c.Tag Is DeviceButtonGUI Then
               c.BackColor = COLOR_LED_STATE_DONT_CHANGE
            End If
         End If
      Next

      ' Add this to the user command
      UpdateCommandWithParametersQuiet(editCommand)

   End Sub

   ''' <summary>
   ''' Returns -1 for a negative index; otherwise the index comes from the button's own current
   ''' macro index.
   ''' </summary>
   Private Function GetButtonMacroIndex(ByVal buttonIndex As Integer) As Integer

      If buttonIndex < 0 Then
         Return -1
      End If

      Dim button As RCButton = RCDevice.GetInstance().GetButton(buttonIndex)
      If button Is Nothing Then
         Exit Function
      Else
         Return button.GetCurrentMacroIndex()
      End If

   End Function

   Private Sub SetButtonMacroIndex(ByVal buttonIndex As Integer, ByVal macroIndex As Integer)

      If buttonIndex < 0 Then
         Return
      End If

      Dim button As RCButton = RCDevice.GetInstance().GetButton(buttonIndex)
      If button Is Nothing Then
         Exit Sub
      Else
         button.SetCurrentMacroIndex(macroIndex)
      End If

   End Sub

   ''' <summary>
   ''' The device's current button index is one higher than the index GetButton expects, hence the
   ''' subtraction. The doApplyButtonMacroIndex flag lets callers change the index without
   ''' rebuilding the command list.
   ''' </summary>
   Private Sub SetCurrentButtonMacroIndex(ByVal macroIndex As Integer)

      SetButtonMacroIndex(RCDevice.GetInstance().GetCurrentButtonIndex() - 1, macroIndex)

      If doApplyButtonMacroIndex Then
         ApplyButtonMacroIndex()
      End If

   End Sub

   Private Sub ApplyButtonMacroIndex()

      ' Calling the selection handler directly refreshes the command editor even when the rebuilt
      ' list is empty, since no SelectedIndexChanged event fires then; with items present,
      ' selecting the first one raises it again for that item.
      RefreshCommandsList()
      lstCommands_SelectedIndexChanged(Nothing, Nothing)
      If lstCommands.Items.Count > 0 Then
         lstCommands.SelectedIndex = 0
      End If

   End Sub

   Private Sub rbnToggle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles rbnToggle1.CheckedChanged, rbnToggle2.CheckedChanged, rbnToggle3.CheckedChanged, rbnToggle4.CheckedChanged

      ' CheckedChanged fires both for the button being unchecked and for the one being checked,
      ' and the handler is shared by all four toggles.
      If (sender Is Nothing) OrElse (Not TypeOf (sender) Is RadioButton) Then
         Exit Sub
      End If

      Dim rbn As RadioButton = sender

      Dim defaultColor As Color = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), _
                    CType(CType(224, Byte), Integer), _
                    CType(CType(255, Byte), Integer))

      Dim captionColor As Color = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), _
                     CType(CType(192, Byte), Integer), _
                     CType(CType(255, Byte), Integer))

      rbnToggle1.BackColor = defaultColor
      rbnToggle2.BackColor = defaultColor
      rbnToggle3.BackColor = defaultColor
      rbnToggle4.BackColor = defaultColor

      ' Only the newly checked toggle acts. Its Tag holds the 1-based state number, so Tag 3
      ' selects macro index 2.
      If (rbn.Checked) Then
         rbn.BackColor = captionColor
         SetCurrentButtonMacroIndex(rbn.Tag - 1)
      End If

   End Sub

   Private Sub nudToggleStates_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles nudToggleStates.ValueChanged
      ' Only meaningful in the toggle-states mode; in any other mode the count field is ignored.
      Dim selectedButtonMode As ButtonModeOption = cmbxButtonMode.SelectedItem
      If (selectedButtonMode IsNot Nothing AndAlso selectedButtonMode.Mode = ButtonModes.MACRO_TOGGLE_STATES) Then
      Else
         Exit Sub
      End If

      Dim button As RCButton = RCDevice.GetInstance().GetCurrentButton()
      If (button Is Nothing) Then
         Return
      End If

      Dim btn1Visible As Boolean = True
      Dim btn2Visible As Boolean = False
      Dim btn3Visible As Boolean = False
      Dim btn4Visible As Boolean = False

      ' The count is clamped to 1..4 by the thresholds: a value of 3 shows toggles 1 to 3 and sets
      ' three macros, and a value below 2 leaves one.
      Dim macroCount As Integer = 1
      If (nudToggleStates.Value >= 2) Then
         btn2Visible = True
         macroCount = 2
      End If
      If (nudToggleStates.Value >= 3) Then
         btn3Visible = True
         macroCount = 3
      End If
      If (nudToggleStates.Value >= 4) Then
         btn4Visible = True
         macroCount = 4
      End If

      button.MacrosCount = macroCount

      rbnToggle1.Visible = btn1Visible
      rbnToggle2.Visible = btn2Visible
      rbnToggle3.Visible = btn3Visible
      rbnToggle4.Visible = btn4Visible

      ' Unchecking and then checking the first toggle forces CheckedChanged even if it was already
      ' checked, so rbnToggle_CheckedChanged recolors the toggles and selects macro index 0.
      rbnToggle1.Checked = False
      rbnToggle1.Checked = True
   End Sub


   Private Sub InitializeColorDialog()
      ' Limits the color dialog to its basic solid colors with no custom-color editor.
      ColorDialog1.AllowFullOpen = False
      ColorDialog1.AnyColor = False
      ColorDialog1.SolidColorOnly = True
      ColorDialog1.ShowHelp = False
   End Sub

   Private Sub tabsDevice_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles tabsDevice.SelectedIndexChanged
      ' Clears the special-macro selection and runs its handler so the parameter panels close and
      ' the device button is deactivated when the user switches tabs.
      treeSpecialMacros.SelectedNode = Nothing
      treeSpecialMacros_AfterSelect(Nothing, Nothing)

      RefreshSpecialMacros()
      RefreshMonitorMacros()
      DeactivateDeviceButton()

      RefreshSpecialMacros()
   End Sub

   ''' <summary>
   ''' Restyles each special-macro node: bold blue when its macro has commands, regular black
   ''' otherwise. An inactivity macro with a zero timeout stays regular even when it has commands.
   ''' </summary>
   Private Sub RefreshSpecialMacros()

      For Each node As TreeNode In treeSpecialMacros.Nodes

         Dim macro As RCMacro = CType(node.Tag, RCMacro)
         Dim defaultFont As Boolean = True
         If macro IsNot Nothing Then
            node.Text = macro.ToString()
            If macro.GetCommands().Count > 0 Then
               defaultFont = False
            End If
            If macro.type = MacroTypes.INACTIVITY And macro.InactivityTimeout = 0 Then
               defaultFont = True
            End If
         End If

         If defaultFont Then
            node.NodeFont = New Font(treeSpecialMacros.Font, FontStyle.Regular)
            node.ForeColor = Color.Black
            ' Reassigning the text after changing NodeFont makes the tree measure the label again
            ' for the new font.
            node.Text = node.Text
         Else
            node.NodeFont = New Font(treeSpecialMacros.Font, FontStyle.Bold)
            node.ForeColor = Color.Blue
            node.Text = node.Text
         End If
      Next

   End Sub

   Private Sub RefreshMonitorMacros()

      ' Monitor macros are restyled only while their tab is shown; otherwise only their selection
      ' is cleared.
      If tabsDevice.SelectedTab.Name <> tabDeviceMonitorEvents.Name Then
         treeViewMonitorEventsMacros.SelectedNode = Nothing
         Exit Sub
      End If

      For Each node As TreeNode In treeViewMonitorEventsMacros.Nodes

         Dim macro As RCMacro = CType(node.Tag, RCMacro)
         Dim defaultFont As Boolean = True
         If macro IsNot Nothing Then
            node.Text = macro.ToString()
            If macro.GetCommands().Count > 0 Then
               defaultFont = False
            End If
         End If

         If defaultFont Then
            node.NodeFont = New Font(treeViewMonitorEventsMacros.Font, FontStyle.Regular)
            node.ForeColor = Color.Black
            node.Text = node.Text
         Else
            node.NodeFont = New Font(treeViewMonitorEventsMacros.Font, FontStyle.Bold)
            node.ForeColor = Color.Blue
            node.Text = node.Text
         End If
      Next

   End Sub

   Private Sub nudInactivityTimeout_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles nudInactivityTimeoutHours.ValueChanged, nudInactivityTimeoutMinutes.ValueChanged, nudInactivityTimeoutSeconds.ValueChanged

      If treeSpecialMacros.SelectedNode Is Nothing Then
         Exit Sub
      End If

      Dim macro As RCMacro = CType(treeSpecialMacros.SelectedNode.Tag, RCMacro)
      If macro Is Nothing Then
         Exit Sub
      End If

      ' Enforces a minimum of one minute. Setting Minutes raises this handler again, which then
      ' stores 1; ReadOnly is lifted only around that assignment.
      If nudInactivityTimeoutHours.Value = 0 And nudInactivityTimeoutMinutes.Value = 0 Then
         nudInactivityTimeoutMinutes.ReadOnly = False
         nudInactivityTimeoutMinutes.Value = 1
         nudInactivityTimeoutMinutes.ReadOnly = True
      End If

      ' Stored as total minutes, e.g. 2 h 15 min becomes 135. The seconds field does not take part
      ' in this total.
      macro.InactivityTimeout = nudInactivityTimeoutMinutes.Value + (nudInactivityTimeoutHours.Value * 60)

      RefreshSpecialMacros()

   End Sub

   ' The Hours, Minutes and Seconds captions focus the field each one labels.
   Private Sub Label14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label14.Click
      nudInactivityTimeoutHours.Focus()
   End Sub

   Private Sub Label15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label15.Click
      nudInactivityTimeoutMinutes.Focus()
   End Sub

   Private Sub Label20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label20.Click
      nudInactivityTimeoutSeconds.Focus()
   End Sub

   Private Sub cmbDigitalInEvent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles cmbDigitalInEvent.SelectedIndexChanged

      If treeSpecialMacros.SelectedNode Is Nothing Then
         Exit Sub
      End If

      Dim macro As RCMacro = CType(treeSpecialMacros.SelectedNode.Tag, RCMacro)
      If macro Is Nothing Then
         Exit Sub
      End If

      ' Index -1 means the combo box has no selection; the macro then keeps its current event.
      If cmbDigitalInEvent.SelectedIndex = -1 Then
         Exit Sub
      End If

      ' The event is stored as the combo box position, so the item order must match the event
      ' values the macro expects.
      macro.DigitalEvent = cmbDigitalInEvent.SelectedIndex

      RefreshSpecialMacros()

   End Sub

   Private Sub nudDigitalInHLLevel_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles nudDigitalInHLLevel.ValueChanged

      If treeSpecialMacros.SelectedNode Is Nothing Then
         Exit Sub
      End If

      Dim macro As RCMacro = CType(treeSpecialMacros.SelectedNode.Tag, RCMacro)
      If macro Is Nothing Then
         Exit Sub
      End If

      macro.DigitalHLLevel = nudDigitalInHLLevel.Value

      RefreshSpecialMacros()

   End Sub

   Private Sub nudDigitalInLHLevel_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles nudDigitalInLHLevel.ValueChanged

      If treeSpecialMacros.SelectedNode Is Nothing Then
         Exit Sub
      End If

      Dim macro As RCMacro = CType(treeSpecialMacros.SelectedNode.Tag, RCMacro)
      If macro Is Nothing Then
         Exit Sub
      End If

      macro.DigitalLHLevel = nudDigitalInLHLevel.Value

      RefreshSpecialMacros()

   End Sub

   Private Sub txtCustomMacroDescription_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles txtCustomMacroDescription.TextChanged

      If treeSpecialMacros.SelectedNode Is Nothing Then
         Exit Sub
      End If

      Dim macro As RCMacro = CType(treeSpecialMacros.SelectedNode.Tag, RCMacro)
      If macro Is Nothing Then
         Exit Sub
      End If

      macro.UserDescription = txtCustomMacroDescription.Text
      RefreshSpecialMacros()
   End Sub

   Private Sub treeSpecialMacros_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) _
     Handles treeSpecialMacros.AfterSelect

      ' Every selection starts from a neutral state: default text, all parameter panels hidden and
      ' the command limit reset, before the selected macro's type decides what is shown.
      lblSpecialMacroDescription.Text = "Select a macro from the list."

      pnlInactivityTimeout.Visible = False
      pnlDigitalIn.Visible = False
      pnlCustomMacro.Visible = False

      MAX_COMMANDS_IN_MACRO = 255

      If treeSpecialMacros.SelectedNode Is Nothing Then ' nothing selected
         DeactivateDeviceButton()
         Exit Sub
      End If

      Dim macro As RCMacro = CType(treeSpecialMacros.SelectedNode.Tag, RCMacro)
      If macro Is Nothing Then
         Exit Sub
      End If

      lblSpecialMacroDescription.Text = macro.Description

      tblSpecialMacrosParameters.Visible = False
      btnScheduling.Visible = False

      If macro.type = MacroTypes.INACTIVITY Then

         pnlInactivityTimeout.Visible = True

         ' InactivityTimeout is split as total minutes into hours and minutes. For example, 135
         ' shows as 2 h 15 min. Hours are capped at 23, and a total of 0 is shown as 1 minute.
         ' Setting these values raises nudInactivityTimeout_ValueChanged, which writes the shown
         ' time back to the macro, so 120 stays 120 and 0 becomes 1.
         Dim totalMinutes As Integer = macro.InactivityTimeout
         nudInactivityTimeoutHours.Value = Math.Min(23, Math.Floor(totalMinutes / 60))
         nudInactivityTimeoutMinutes.Value = Math.Floor(totalMinutes Mod 60)
         If totalMinutes = 0 Then
            nudInactivityTimeoutMinutes.Value = 1
         End If
      ElseIf macro.type = MacroTypes.DIGITAL_IN Then
         pnlDigitalIn.Visible = True
         ' Setting these fields raises their ValueChanged handlers, which write the same values
         ' back to the macro, so loading leaves it unchanged.
         cmbDigitalInEvent.SelectedIndex = macro.DigitalEvent
         nudDigitalInHLLevel.Value = macro.DigitalHLLevel
         nudDigitalInLHLevel.Value = macro.DigitalLHLevel
      ElseIf macro.type = MacroTypes.CUSTOM1 Or macro.type = MacroTypes.CUSTOM2 Or macro.type = MacroTypes.CUSTOM3 Or _
                macro.type = MacroTypes.CUSTOM4 Or macro.type = MacroTypes.CUSTOM5 Or _
                macro.type = MacroTypes.ALL_ON Or macro.type = MacroTypes.ALL_OFF Then
         pnlCustomMacro.Visible = True
         txtCustomMacroDescription.Text = macro.UserDescription
         ' Setting the text raises txtCustomMacroDescription_TextChanged, so a macro with an empty
         ' user description gets its type name stored as its description.
         If txtCustomMacroDescription.Text = "" Then
            txtCustomMacroDescription.Text = macro.type.ToString()
         End If
         btnScheduling.Visible = True

      ElseIf macro.type <> MacroTypes.INACTIVITY And macro.type <> MacroTypes.STARTUP Then
         btnScheduling.Visible = True
      End If

      tblSpecialMacrosParameters.Visible = True
      ActivateDeviceSpecialMacro()

   End Sub

   Private Sub treeSpecialMacros_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
     Handles treeSpecialMacros.MouseDown
      If e.Button <> System.Windows.Forms.MouseButtons.Left Then
         Exit Sub
      End If
      ' A left click on empty space selects nothing; calling the select handler directly then
      ' resets the panels and deactivates the device button for that case too.
      Dim node As TreeNode = treeSpecialMacros.GetNodeAt(e.Location)
      treeSpecialMacros.SelectedNode = node
      If node Is Nothing Then
         treeSpecialMacros_AfterSelect(Nothing, Nothing)
      End If
   End Sub

   Private Sub SchedulingToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles SchedulingToolStripMenuItem.Click, btnScheduling.Click

      ' Closing the dialog stores its tasks in RCDevice.ScheduleTaskList, which the next write
      ' turns into scheduler.ini.
      Scheduling.ShowDialog()

   End Sub

   Private Sub ReadFromButtonToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles ReadFromButtonToolStripMenuItem.Click

      CommandsListDlg.ShowDialog()

   End Sub

   Private Sub txtCommandDescription_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCommandDescription.KeyPress
      ' Enter leaves the caret at the end of the description with nothing selected.
      If CStr(e.KeyChar) = ChrW(13) Then
         grpRCCommand.Focus()
         txtCommandDescription.Focus()
         txtCommandDescription.SelectionStart = txtCommandDescription.Text.Length()
         txtCommandDescription.SelectionLength = 0
      End If
   End Sub

   Private Sub txtCommandDescription_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCommandDescription.Validated

      ' Save this description with the command
      UpdateCommandWithParametersQuiet(editCommand)

   End Sub

   Private Sub DebugToolStripMenuItem1_DropDownOpened(ByVal sender As Object, ByVal e As System.EventArgs) Handles DebugToolStripMenuItem1.DropDownOpened
      If (IsDeviceConnected()) Then
         Me.FactorySettingsToolStripMenuItem.Enabled = True
         Me.ReadFromButtonToolStripMenuItem.Enabled = True
      Else
         Me.FactorySettingsToolStripMenuItem.Enabled = False
         Me.ReadFromButtonToolStripMenuItem.Enabled = False
      End If
   End Sub

   Private Sub btnApplyConfiguration_Click(sender As System.Object, e As System.EventArgs) Handles btnApplyConfiguration.Click

      If Not IsDeviceConnected() Then
         MsgBox("Device is not connected", MsgBoxStyle.Critical)
         Return
      End If

      If MsgBox("Warning!" + vbCrLf + _
        "You are about to write a new configuration to the device." + vbCrLf + _
        "Are you sure?", MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then
         Return
      End If

      ' Disabling the whole form blocks user input while the configuration is written, and it is
      ' enabled again when the write returns.
      Me.Enabled = False

      ApplyNewConfiguration()

      Me.Enabled = True

   End Sub

   Private Sub btnReadConfiguration_Click(sender As System.Object, e As System.EventArgs) Handles btnReadConfiguration.Click
      If Not IsDeviceConnected() Then
         MsgBox("Device is not connected", MsgBoxStyle.Critical)
         Return
      End If

      If MsgBox("Warning!" + vbCrLf + _
        "You are about to read the configuration from the device." + vbCrLf + _
        "This will replace the current configuration." + vbCrLf + _
        "Are you sure?", MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then
         Return
      End If

      ' The form stays disabled while the configuration is read, so no edits are made to a setup
      ' that is being replaced.
      Me.Enabled = False

      ReadConfiguration()

      Me.Enabled = True
   End Sub

   Private Sub btnApplyConfiguration_EnabledChanged(sender As System.Object, e As System.EventArgs) Handles btnApplyConfiguration.EnabledChanged
      ' A light-green background marks the write button whenever it is enabled.
      If btnApplyConfiguration.Enabled Then
         btnApplyConfiguration.BackColor = Color.LightGreen
      Else
         btnApplyConfiguration.BackColor = Color.FromName("Control")

      End If
   End Sub

   Private Sub btnReadConfiguration_EnabledChanged(sender As System.Object, e As System.EventArgs) Handles btnReadConfiguration.EnabledChanged
   End Sub

   Private Sub TestWindow4ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles TestWindow4ToolStripMenuItem.Click

   End Sub

   Private Sub pnlMacroPane_EnabledChanged(sender As System.Object, e As System.EventArgs) Handles pnlMacroPane.EnabledChanged
      ' The command list turns silver while the macro pane is disabled; the lighting panel stays
      ' light gray in both states.
      If pnlMacroPane.Enabled Then
         lstCommands.BackColor = Color.White
         pnlButtonLighting.BackColor = Color.LightGray
      Else
         lstCommands.BackColor = Color.Silver
         pnlButtonLighting.BackColor = Color.LightGray
      End If
   End Sub

End Class
