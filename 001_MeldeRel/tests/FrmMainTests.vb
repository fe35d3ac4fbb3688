Imports MeldeRel

''' <summary>
''' frmMain's start on a fresh working folder, and the editing of a keypad button through the form's
''' own controls.
''' </summary>
Public Class FrmMainTests

    ''' <summary>
    ''' Runs job on a started frmMain, the default instance as the program's main form is, as at a
    ''' first start: the registry's working directory points at a new empty folder, and the device
    ''' model and the settings are new (the USB driver notice switched off, as after "Don't show
    ''' again"). Without show, Load runs as Show starts it (OnLoad) but nothing is shown; with show,
    ''' the form is shown and the no-drivers notice that Shown opens is closed with its OK button.
    ''' lastConnection is the connection stored by the previous run, if any.
    ''' </summary>
    Private Shared Sub WithStartedMain(ByVal show As Boolean, ByVal job As Action(Of frmMain, String), Optional ByVal lastConnection As ConnectionDetails = Nothing)
        ' The folder is made before WithWorkingDirectory so the same path can be handed to job for
        ' its checks.
        Dim wd As String = NewDir()
        WithWorkingDirectory(wd, Sub()
                                     ' Clearing the shared instance makes GetInstance build new
                                     ' settings; the old instance it returns is put back last in
                                     ' Finally, so other tests see it unchanged.
                                     Dim oldSettings As Object = SetInstance(GetType(Settings), Nothing)
                                     Settings.GetInstance().application._showUsbDriverMsg = False
                                     If lastConnection IsNot Nothing Then Settings.GetInstance().SetLastConnection(lastConnection)
                                     ' The last project file name is cleared so no earlier run's
                                     ' project is in the stored settings at this start.
                                     Global.MeldeRel.My.MySettings.Default("LastProjectFile") = ""
                                     SetInstance(GetType(RCDevice), Nothing)
                                     Dim f As New frmMain()
                                     ' The new form is made the default instance, so code that
                                     ' reaches frmMain through My.Forms finds this one.
                                     Global.MeldeRel.My.MyProject.Forms.m_frmMain = f
                                     Try
                                         If show Then
                                             Dim notice As NoDriversNoticeDlg = Global.MeldeRel.My.MyProject.Forms.NoDriversNoticeDlg
                                             ' The answer is registered before f.Show because the
                                             ' notice opens during Show and would otherwise wait
                                             ' for a user.
                                             OnNextShow(notice, Sub() notice.OK_Button.PerformClick())
                                             f.Show()
                                         Else
                                             Run(f, "OnLoad", EventArgs.Empty)
                                         End If
                                         job(f, wd)
                                     Finally
                                         Global.MeldeRel.My.MyProject.Forms.m_frmMain = Nothing
                                         f.Dispose()
                                         ' A form raises Shown only once: the next start gets a new notice.
                                         Global.MeldeRel.My.MyProject.Forms.NoDriversNoticeDlg = Nothing
                                         ' The device model is cleared again so the next test
                                         ' starts from a new one.
                                         SetInstance(GetType(RCDevice), Nothing)
                                         SetInstance(GetType(Settings), oldSettings)
                                     End Try
                                 End Sub)
    End Sub

    ''' <summary>
    ''' The keypad buttons frmMain drew, in the order of their visual index.
    ''' </summary>
    Private Shared Function KeypadButtons(ByVal f As frmMain) As List(Of Button)
        ' deviceButtons is read by reflection as a VB Collection; each button's Tag holds its
        ' DeviceButtonGUI, whose Index sets the order.
        Dim drawn As Collection = CType(GetField(f, "deviceButtons"), Collection)
        Return drawn.Cast(Of Button)().OrderBy(Function(b) CType(b.Tag, Globals.DeviceButtonGUI).Index).ToList()
    End Function

    ''' <summary>
    ''' Clicks keypad button 1 and makes a new command for it in the editor: "Screen down", Open on
    ''' RELAY_1.
    ''' </summary>
    Private Shared Function NewRelayCommand(ByVal f As frmMain) As Command
        KeypadButtons(f)(0).PerformClick()
        f.btnNew.PerformClick()
        f.txtCommandDescription.Text = "Screen down"
        ' The port is picked by name, not by position, so the test does not depend on the order in
        ' which the model lists its ports.
        f.cmbxPorts.SelectedIndex = f.cmbxPorts.Items.Cast(Of Globals.PortMap)().ToList().FindIndex(Function(p) p.portName = "RELAY_1")
        f.cmbxCommands.SelectedIndex = f.cmbxCommands.FindStringExact("Open")
        ' The new command is the editor's selected list item, so later edits to it can be seen
        ' through the returned reference.
        Return CType(f.lstCommands.SelectedItem, Command)
    End Function

    ''' <summary>
    ''' Clicks keypad button index + 1 and sets it to "Activate while Pressed", Start After 7, Repeat Every 3.
    ''' </summary>
    Private Shared Sub HoldAt7And3(ByVal f As frmMain, ByVal index As Integer)
        KeypadButtons(f)(index).PerformClick()
        SelectMode(f, Globals.ButtonModes.MACRO_ON_HOLD)
        f.txtStartAfter.Text = "7"
        f.txtRepeatEvery.Text = "3"
    End Sub

    Private Shared Sub SelectMode(ByVal f As frmMain, ByVal mode As Globals.ButtonModes)
        ' The combo box holds ButtonModeOption items, so the index is found by comparing each
        ' option's Mode.
        f.cmbxButtonMode.SelectedIndex = f.cmbxButtonMode.Items.Cast(Of Globals.ButtonModeOption)().ToList().FindIndex(Function(o) o.Mode = mode)
    End Sub

    <Fact>
    Public Sub FirstStartDrawsTheDefaultKeypadWithNoButtonSelected()
        WithStartedMain(False, Sub(f, wd)
                                   ' mainDirectory must be the registry's working folder, which is
                                   ' the new folder made by WithStartedMain.
                                   Assert.Equal(wd, f.mainDirectory)
                                   Assert.Equal(Globals.DeviceTypes.SV551, f.currentConfig.deviceProps.Type)
                                   Dim keys As List(Of Button) = KeypadButtons(f)
                                   Assert.Equal(f.currentConfig.deviceProps.ButtonsCount, keys.Count)
                                   ' Each drawn button sits in tblDevice, and its first child
                                   ' control shows its number counting from 1.
                                   For i As Integer = 0 To keys.Count - 1
                                       Assert.True(f.tblDevice.Contains(keys(i)))
                                       Assert.Equal((i + 1).ToString(), keys(i).Controls(0).Text)
                                   Next
                                   ' A later test reads 2 after clicking the second button, so
                                   ' this index counts from 1 and 0 means no button is selected;
                                   ' the macro pane stays disabled to match.
                                   Assert.Equal(0, RCDevice.GetInstance().GetCurrentButtonIndex())
                                   Assert.False(f.pnlMacroPane.Enabled)
                                   ' The start writes the default model's file into
                                   ' GL\TelvilorFiles under the working folder.
                                   Assert.True(File.Exists(Path.Combine(wd, "GL", "TelvilorFiles", "SV_551.xml")))
                               End Sub)
    End Sub

    <Fact>
    Public Sub RestartReconnectsWithTheMenusAsAfterConnect()
        Dim unit As New DeviceStandIn.StandInDevice() With {.UdpPort = 0, .HttpPort = 0, .Folder = NewDir(), .Log = TextWriter.Null}
        unit.Start()
        Try
            WithStartedMain(False, Sub(f, wd)
                                       ' Load uses the stored connection: the label shows address
                                       ' and port, Connect is disabled and device menus are
                                       ' enabled, as after a manual connect.
                                       Assert.Equal("127.0.0.1:" & unit.UdpPort, f.lblDeviceConnection.Text)
                                       Assert.False(f.ConnectToolStripMenuItem1.Enabled)
                                       Assert.True(f.DeviceFormatToolStripMenuItem.Enabled)
                                       ' Disconnecting turns the Connect item back on, so the
                                       ' menus follow the connection both ways.
                                       f.DisconnectToolStripMenuItem1.PerformClick()
                                       Assert.False(f.IsDeviceConnected())
                                       Assert.True(f.ConnectToolStripMenuItem1.Enabled)
                                   End Sub, New ConnectionDetails(Globals.CommunicationMethods.Ethernet_UDP, "127.0.0.1", unit.UdpPort, 1))
        Finally
            unit.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub ClickedButtonGetsTheLabelAndCommandThatItsScriptRuns()
        WithStartedMain(True, Sub(f, wd)
                                  ' The second button is clicked and the current index reads 2,
                                  ' while GetButton below takes 1 for the same button: one index
                                  ' counts from 1, the other from 0.
                                  Dim key As Button = KeypadButtons(f)(1)
                                  key.PerformClick()
                                  Assert.Equal(2, RCDevice.GetInstance().GetCurrentButtonIndex())
                                  Assert.True(f.pnlMacroPane.Enabled)

                                  f.txtButtonLabel.Text = "Screen"
                                  f.btnNew.PerformClick()
                                  f.txtCommandDescription.Text = "Screen down"
                                  f.cmbxPorts.SelectedIndex = f.cmbxPorts.Items.Cast(Of Globals.PortMap)().ToList().FindIndex(Function(p) p.portName = "RELAY_1")
                                  f.cmbxCommands.SelectedIndex = f.cmbxCommands.FindStringExact("Open")

                                  Dim button As RCButton = RCDevice.GetInstance().GetButton(1)
                                  Assert.Equal("Screen", button.GetLabel())
                                  ' The caption shows the button number and the label on two
                                  ' lines.
                                  Assert.Equal("2" & vbCrLf & "Screen", key.Controls(0).Text)
                                  Dim cmd As Command = button.GetCurrentMacro().GetCommands().Single()
                                  Assert.Equal("Screen down", cmd.Description)
                                  Assert.Equal(Globals.Ports.RELAY_1, cmd.Port)
                                  ' Assert.Same checks that the editor lists the very command
                                  ' object held in the button's macro.
                                  Assert.Same(cmd, f.lstCommands.SelectedItem)
                                  ' The script for button 2 starts with its trigger on the RC
                                  ' keypad, and the relay command is followed by MacroMutex=0.
                                  Dim script As String = f.WriteMacroScript(2).ToString()
                                  Assert.StartsWith(vbCrLf & "EXECUTE_WHENEVER(Buttons(RC_Keypad,2,""Pressed""))", script)
                                  Assert.Contains(vbTab & vbTab & "Relay_Open(RELAY_1)" & vbCrLf & vbTab & vbTab & "MacroMutex=0", script)
                              End Sub)
    End Sub

    <Fact>
    Public Sub WriteConfigurationKeepsTheCommandOpenInTheEditor()
        Dim folder As String = NewDir()
        Dim device As New DeviceStandIn.StandInDevice() With {.UdpPort = 0, .HttpPort = 0, .Folder = folder, .Log = TextWriter.Null}
        device.Start()
        Try
            WithStartedMain(True, Sub(f, wd)
                                      Assert.True(f.ConnectDevice(Globals.CommunicationMethods.Ethernet_UDP, "127.0.0.1", device.UdpPort, 1))
                                      Dim cmd As Command = NewRelayCommand(f)

                                      ' The private write handler is invoked by name inside
                                      ' AnswerModals, so any dialog it opens does not wait for a
                                      ' user.
                                      AnswerModals("", Sub() Run(f, "btnWriteConfig_Click", Nothing, Nothing))

                                      ' The command kept in the editor must still have its port
                                      ' after the write, and the device's Script.ini must hold its
                                      ' relay line.
                                      Assert.Equal(Globals.Ports.RELAY_1, cmd.Port)
                                      Assert.Contains("Relay_Open(RELAY_1)", File.ReadAllText(Path.Combine(folder, "Script.ini")))
                                  End Sub)
        Finally
            device.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub DuplicateReadsTheDelayInMilliseconds()
        WithStartedMain(True, Sub(f, wd)
                                  NewRelayCommand(f)
                                  ' In millisecond mode, 500 in the text is read as 0.5, the
                                  ' seconds value that GetDelay returns.
                                  f.rbnDelayMilliseconds.Checked = True
                                  f.txtDelay.Text = "500"

                                  f.btnDuplicate.PerformClick()

                                  Assert.Equal(0.5, CType(f.lstCommands.SelectedItem, Command).GetDelay())

                                  ' Text that is no number gives no delay, whichever field changes next.
                                  f.txtDelay.Text = "abc"
                                  ' Toggling the check box changes another field, so the bad delay
                                  ' text is read again on that path.
                                  f.chkWaitForResponse.Checked = Not f.chkWaitForResponse.Checked
                                  f.btnDuplicate.PerformClick()
                                  Assert.Equal(0.0, CType(f.lstCommands.SelectedItem, Command).GetDelay())
                              End Sub)
    End Sub

    <Fact>
    Public Sub SelectingTheInactivityMacroShowsItsTimeoutAndKeepsIt()
        WithStartedMain(True, Sub(f, wd)
                                  f.tabsDevice.SelectedTab = f.tabDeviceSpecialMacros
                                  ' The inactivity macro is found by its Tag's type, not by its
                                  ' position in the tree.
                                  Dim node As TreeNode = f.treeSpecialMacros.Nodes.Cast(Of TreeNode)().First(Function(n) CType(n.Tag, RCMacro).Type = Globals.MacroTypes.INACTIVITY)
                                  Dim macro As RCMacro = CType(node.Tag, RCMacro)
                                  macro.InactivityTimeout = 120

                                  f.treeSpecialMacros.SelectedNode = node

                                  ' A timeout of 120 shows as 2 hours and 0 minutes, and selecting
                                  ' the node must leave the macro's value unchanged.
                                  Assert.Equal({2D, 0D}, {f.nudInactivityTimeoutHours.Value, f.nudInactivityTimeoutMinutes.Value})
                                  Assert.Equal(120, macro.InactivityTimeout)
                              End Sub)
    End Sub

    <Fact>
    Public Sub HoldTimingsGoToTheButtonAndComeBackWithTheConfiguration()
        WithStartedMain(True, Sub(f, wd)
                                  HoldAt7And3(f, 0)
                                  KeypadButtons(f)(1).PerformClick()
                                  SelectMode(f, Globals.ButtonModes.MACRO_TOGGLE_STATES)
                                  f.nudToggleStates.Value = 3
                                  Dim cfg As String = Path.Combine(wd, "hold.cfg")
                                  ' The saved configuration holds button 1 on hold at 7 and 3, and
                                  ' button 2 toggling three states.
                                  Run(f, "SaveConfiguration", cfg, False)
                                  ' Edits after the save, which the load takes back.
                                  f.nudToggleStates.Value = 2
                                  KeypadButtons(f)(0).PerformClick()
                                  f.txtStartAfter.Text = "1"

                                  ' LoadConfiguration must return True; button 1 is clicked again
                                  ' afterwards so the editor refills from the loaded data before
                                  ' txtStartAfter is checked.
                                  Assert.True(CBool(Run(f, "LoadConfiguration", cfg)))
                                  KeypadButtons(f)(0).PerformClick()

                                  Dim button As RCButton = RCDevice.GetInstance().GetButton(0)
                                  Assert.Equal({7.0, 3.0}, {button.StartAfter, button.RepeatEvery})
                                  Assert.Equal("7", f.txtStartAfter.Text)
                                  ' A MacrosCount of 3 shows that the toggle states came back from
                                  ' the file, not the later 2.
                                  Assert.Equal(3, RCDevice.GetInstance().GetButton(1).MacrosCount)
                              End Sub)
    End Sub

    <Fact>
    Public Sub SwapButtonsCarriesTheHoldTimingsWithTheButton()
        WithStartedMain(True, Sub(f, wd)
                                  ' Button 2 (index 1) gets the hold timings, so after the swap
                                  ' they must be found at visual index 1.
                                  HoldAt7And3(f, 1)
                                  ' With button 2 selected, button 1 is right-clicked (the menu key's message) and swapped with it.
                                  Dim wndProc = GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                  Dim first As Button = KeypadButtons(f)(0)
                                  ' Calling WndProc directly delivers the message to the button
                                  ' without a real key press; reading Handle makes the window
                                  ' exist first.
                                  wndProc.Invoke(first, {Message.Create(first.Handle, &H7B, first.Handle, New IntPtr(-1))})
                                  f.SwapButtonMenuItem.PerformClick()
                                  f.ContextMenuDeviceButton.Close()

                                  Dim button1 As RCButton = RCDevice.GetInstance().GetButtonByVisualIndex(1)
                                  Dim button2 As RCButton = RCDevice.GetInstance().GetButtonByVisualIndex(2)
                                  Assert.Equal({7.0, 3.0}, {button1.StartAfter, button1.RepeatEvery})
                                  ' The other button must have the values the expectations give as
                                  ' the defaults, 0 and 5.
                                  Assert.Equal({0.0, 5.0}, {button2.StartAfter, button2.RepeatEvery})
                              End Sub)
    End Sub
End Class
