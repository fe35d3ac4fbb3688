Imports MeldeRel

''' <summary>
''' frmMain's menu and editor handlers, driven through the form's own controls. Modal dialogs are
''' answered from their Shown event, so nothing waits for a user.
''' </summary>
Public Class HandlerTests

    ''' <summary>
    ''' Builds a one-byte command on the first port the combo box offers, so macros in these tests
    ''' have content.
    ''' </summary>
    Private Shared Function PortCommand(f As frmMain) As Command
        Dim cmd As New Command()
        cmd.SetPort(CType(f.cmbxPorts.Items(0), Globals.PortMap).portName)
        cmd.Bytes = New Byte() {1}
        Return cmd
    End Function

    <Fact>
    Public Sub SchedulingFromTheMenuAddsATaskThatTheSavedSchedulerHolds()
        Dim wd As String = NewDir()
        Dim f As frmMain = NewMain(wd)
        ' The CUSTOM1 special macro gets a command before scheduling, and the task is expected to
        ' be tied to that macro.
        RCDevice.GetInstance().SpecialMacros.First(Function(m) m.Type = Globals.MacroTypes.CUSTOM1).AddCommand(PortCommand(f))
        Dim dlg As Scheduling = Global.MeldeRel.My.MyProject.Forms.Scheduling
        ' The dialog is answered when it is shown: one Monday task is added, and the dialog is
        ' closed after the edit below.
        OnNextShow(dlg, Sub()
                            dlg.chbxMon.Checked = True
                            dlg.dpTime.Value = New Date(2024, 1, 1, 7, 30, 0)
                            dlg.btnAdd.PerformClick()
                            ' An edit that is cancelled leaves the task as it was.
                            dlg.btnEdit.PerformClick()
                            dlg.txtDesc.Text = "Cancelled"
                            ' The second Edit click ends the edit, and the test expects the
                            ' description to stay empty, so "Cancelled" must not be kept.
                            dlg.btnEdit.PerformClick()
                            dlg.btnClose.PerformClick()
                        End Sub)

        f.SchedulingToolStripMenuItem.PerformClick()
        ' Saving the script files writes scheduler.ini, where the task's script string must appear
        ' under its macro's section.
        f.SaveScriptFilesToolStripMenuItem.PerformClick()

        Dim task As Globals.ScheduleTask = RCDevice.GetInstance().ScheduleTaskList.Single()
        Assert.Equal(Globals.MacroTypes.CUSTOM1, task.ActiveMacro.Type)
        Assert.Equal("", task.Description)
        Dim scheduler As String = File.ReadAllText(Path.Combine(wd, "GL", "scheduler.ini"))
        Assert.Contains("[CUSTOM1]" & vbCrLf & task.ScheduleScriptString(), scheduler)
    End Sub

    <Fact>
    Public Sub RC4KeyMacrosGiveNestedBlocksAndAMutexResetThatEveryCodeReaches()
        Dim f As frmMain = NewMain(NewDir())
        ' The two macros replace the device's RC4In1Macros list for this test, and the original
        ' list is restored in Finally.
        Dim onKey As New RCMacro(Globals.MacroTypes.BUTTON) With {.Name = "lblRC4On_Key_0x01_Macro"}
        Dim offKey As New RCMacro(Globals.MacroTypes.BUTTON) With {.Name = "lblRC4Off_Key_0x02_Macro"}
        Dim relay As New List(Of Command)
        For i As Integer = 0 To 2
            relay.Add(PortCommand(f))
            ' All three commands use RELAY_1; the first two make up the on key's macro and the
            ' third the off key's.
            relay(i).SetPort("RELAY_1")
        Next
        ' The on key's first step waits 2 s before its second.
        relay(0).SetDelay(2)
        onKey.SetCommands(relay.GetRange(0, 2))
        offKey.SetCommands(relay.GetRange(2, 1))
        Dim keypadMacros As List(Of RCMacro) = RCDevice.GetInstance().RC4In1Macros
        RCDevice.GetInstance().RC4In1Macros = New List(Of RCMacro) From {onKey, offKey}
        Try
            Dim script As String = f.WriteRC4MacroScript(1).ToString()

            ' The 2-second delay on the first step wraps the next step in EXECUTE_IN(2), one tab
            ' deeper than its block; the on key's branch then closes with EndIF.
            Assert.Contains(StrDup(3, vbTab) & "EXECUTE_IN(2)" & vbCrLf & StrDup(4, vbTab) & "Relay_Open(RELAY_1)" & vbCrLf &
                            StrDup(3, vbTab) & "ENDEXECUTE" & vbCrLf & vbTab & vbTab & "EndIF", script)
            ' The script ends after both key branches with a single MacroMutex=0 outside them, so
            ' it is reached whichever key code came in.
            Assert.EndsWith(vbTab & vbTab & "EndIF" & vbCrLf & vbTab & vbTab & "MacroMutex=0" & vbCrLf & vbTab & "EndIF" & vbCrLf & "ENDEXECUTE", script.TrimEnd())
        Finally
            RCDevice.GetInstance().RC4In1Macros = keypadMacros
        End Try
    End Sub

    <Fact>
    Public Sub CommandPortsOfAModelWithOneEthernetPortOfferIt()
        Dim setup As Globals.ConfigurationSetupStructure = MasterSlave()
        ' SL-1 is set as the master, and its deviceProps must report one Ethernet port.
        setup._masteDevice = "SL-1"
        Dim f As frmMain = NewMain(NewDir(), setup)

        ' The offered port names must include ETH_1 and, with a single Ethernet port, leave out
        ' ETH_2.
        Dim ports As List(Of String) = f.cmbxPorts.Items.Cast(Of Globals.PortMap)().Select(Function(p) p.portName).ToList()
        Assert.Equal(1, f.currentConfig.deviceProps.PortsCountEthernet)
        Assert.Contains("ETH_1", ports)
        Assert.DoesNotContain("ETH_2", ports)
    End Sub

    <Fact>
    Public Sub SaveScriptFilesWritesTheScriptIntoTheWorkingFolder()
        Dim wd As String = NewDir()
        Dim f As frmMain = NewMain(wd)

        ' The menu item saves without a file dialog, into a folder under the working directory.
        f.SaveScriptFilesToolStripMenuItem.PerformClick()

        Assert.StartsWith(wd, f.TelvilorRcConfig_2_Directory)
        ' The folder path is joined with a backslash; the script must contain :DRIVERS, and the
        ' saving flag must be cleared once the save is done.
        Assert.Contains(":DRIVERS", File.ReadAllText(f.TelvilorRcConfig_2_Directory & "\script.ini"))
        Assert.False(f.IsScriptSavingFlag)
    End Sub

    <Fact>
    Public Sub SaveAsAndOpenProjectTakeTheSlashNameOfTheFileDialog()
        Dim f As frmMain = NewMain(NewDir())
        Dim rev As New Globals.Revision()
        rev.SetName("1.0")
        rev.Commands.Add(New Command("Power On", New Byte() {1}))
        Dim dev As New Globals.Device()
        dev.SetName("TV")
        dev.Revisions.Add(rev)
        Dim vendor As New Globals.Vendor()
        vendor.SetName("VendorP")
        vendor.Devices.Add(dev)
        Drivers.GetInstance().GetVendors().Add(vendor)
        ' The command names the VendorP/TV/1.0 driver added above, so the project must pack that
        ' driver's file along with the configuration.
        Dim cmd As Command = PortCommand(f)
        cmd.SetVendor("VendorP") : cmd.SetDevice("TV") : cmd.SetRevision("1.0")
        RCDevice.GetInstance().GetButton(0).SetLabel("At exit")
        ' A configuration labelled "At exit" is saved to the default file first; the later checks
        ' expect "Projector", so neither the cancelled save nor the load may bring this one back.
        Run(f, "SaveConfiguration", f.defaultConfigFileName, False)
        RCDevice.GetInstance().GetButton(0).SetLabel("Projector")
        RCDevice.GetInstance().GetButton(0).GetMacros()(0).SetCommands(New List(Of Command) From {cmd})
        ' A Save As that is cancelled keeps the configuration as it is.
        Assert.Empty(AnswerModals(Nothing, AddressOf f.SaveProjectFileToolStripMenuItem.PerformClick))
        Assert.Equal("Projector", RCDevice.GetInstance().GetButton(0).GetLabel())
        ' Mono's file dialogs return "/" paths.
        Dim kpr As String = NewDir() & "/Room.kpr"
        ' A folder of the user's beside the project, with the project's name.
        Dim userFile As String = Path.Combine(Path.GetDirectoryName(kpr), "Room", "notes.txt")
        Directory.CreateDirectory(Path.GetDirectoryName(userFile))
        File.WriteAllText(userFile, "mine")
        Try
            ' Save As writes a zip holding the configuration, named after the project, and the
            ' driver as Vendor_Device_Revision.drv.
            Assert.Empty(AnswerModals(kpr, AddressOf f.SaveProjectFileToolStripMenuItem.PerformClick))
            Using zip As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(kpr)
                Assert.Equal({"Room.cfg", "VendorP_TV_1.0.drv"}, zip.EntryFileNames.OrderBy(Function(n) n))
            End Using
            ' The user's file in the folder beside the project with the same name must be
            ' untouched by the save.
            Assert.Equal("mine", File.ReadAllText(userFile))

            RCDevice.GetInstance().GetButton(0).SetLabel("Changed")
            ' The driver is installed already: no question about its commands.
            Assert.Equal({"Configuration loaded successfully"}, AnswerModals(kpr, AddressOf f.LoadProjectToolStripMenuItem.PerformClick))
            ' Loading the project brings back the saved label and puts the project's file name in
            ' the Save menu item.
            Assert.Equal("Projector", RCDevice.GetInstance().GetButton(0).GetLabel())
            Assert.Equal("Save Room.kpr", f.SaveToolStripMenuItem1.Text)
        Finally
            Drivers.GetInstance().GetVendors().Remove(vendor)
            ' Removing the vendor and ClearButtons undo the shared state this test changed.
            ClearButtons()
        End Try
    End Sub

    <Fact>
    Public Sub DiscoverListsTheStandInAndConnectsToTheChosenOne()
        Dim unit As New DeviceStandIn.StandInDevice()
        unit.UdpPort = 0
        unit.HttpPort = 0
        unit.Folder = NewDir()
        unit.Name = "Lobby"
        unit.Log = TextWriter.Null
        unit.Start()
        Dim s As Settings = Settings.GetInstance()
        Dim oldAddress As String = s.discoverAddress, oldPort As Integer = s.discoverPort, oldTimeout As Integer = s.discoverTimeout
        s.discoverAddress = "127.0.0.1"
        s.discoverPort = unit.UdpPort
        s.discoverTimeout = 1
        Dim f As frmMain = NewMain(NewDir())
        Dim dlg As SelectDeviceDlg = Global.MeldeRel.My.MyProject.Forms.SelectDeviceDlg
        Dim listed As List(Of Globals.DeviceDetail) = Nothing
        ' The selection dialog records the list it was given and confirms with OK.
        OnNextShow(dlg, Sub()
                            listed = dlg.devices.ToList()
                            dlg.OK_Button.PerformClick()
                        End Sub)
        Try
            f.DiscoverToolStripMenuItem.PerformClick()

            Dim found As Globals.DeviceDetail = Assert.Single(listed)
            Assert.Equal("Lobby", found.name)
            Assert.Equal("SV-551", found.model)
            Assert.Equal(unit.UdpPort.ToString(), found.port)
            Assert.Equal("Lobby", f.GetDeviceDetail().name.Trim())
            Assert.Equal(unit.UdpPort, CommSocket.GetInstance().connection._EthPort)
            Assert.True(f.DisconnectToolStripMenuItem1.Enabled)
        Finally
            f.DisconnectToolStripMenuItem1.PerformClick()
            unit.Stop()
            s.discoverAddress = oldAddress
            s.discoverPort = oldPort
            s.discoverTimeout = oldTimeout
        End Try
    End Sub

    <Fact>
    Public Sub ColourItemSetsTheStoredButtonColour()
        Dim setup As New Globals.ConfigurationSetupStructure
        setup._masteDevice = "SV-551"
        setup._standAloneDevice = "RC-2C"
        setup._isStandAloneConfiguration = True
        Dim f As frmMain = NewMain(NewDir(), setup)
        Dim cmd As Command = PortCommand(f)
        f.lstCommands.Items.Add(cmd)
        f.lstCommands.SelectedIndex = 0
        ' The menu's Tag names the lighting control it was opened on; the second control of
        ' pnlButtonLighting is set here, and the assertion expects its colour code at position 1
        ' of ButtonColor2.
        f.ContextMenuButtonColor.Tag = f.pnlButtonLighting.Controls(1)

        f.ToolStripMenuBtnColorCyan.PerformClick()

        ' Border codes: Red 1, Green 2, Blue 3, Yellow 4, Magenta 5, Cyan 6.
        Assert.Equal(New Byte() {0, 6, 0, 0, 0, 0}, cmd.ButtonColor2)
    End Sub

    <Fact>
    Public Sub WebSettingsReachTelvilorConf()
        Dim wd As String = NewDir()
        Dim f As frmMain = NewMain(wd)
        Dim dlg As WebSettingsDlg = Global.MeldeRel.My.MyProject.Forms.WebSettingsDlg
        OnNextShow(dlg, Sub()
                            dlg.txtRoomName.Text = "Board room"
                            dlg.txtLogoURL.Text = "http://127.0.0.1/logo"
                            dlg.cmbxWeekStart.SelectedItem = "Sunday"
                            dlg.cmbxLanguage.SelectedItem = Globals.Language.German
                            dlg.OK_Button.PerformClick()
                        End Sub)

        ' This menu item opens the web settings dialog, which is answered when shown above.
        f.ToolStripMenuItem2.PerformClick()

        ' The write path fills these before generating the file (ConnectDevice and
        ' GeneratingAndSendingWebFiles).
        Dim detail As New Globals.DeviceDetail()
        detail.model = "SV-551"
        detail.ip = "127.0.0.1"
        ' currentDeviceDetail and WebAccessFolderPath are private, so they are set by reflection.
        SetField(f, "currentDeviceDetail", detail)
        f.GLTelvilorFilesFolder = wd & "\GL\TelvilorFiles\"
        SetField(f, "WebAccessFolderPath", wd & "\GL\WebAccess")
        Run(f, "GenerateTelvilorConfFileForGlobalLogic")

        Dim ini As String = f.TelvilorConfForGL.ToString()
        ' The German language choice is written as the culture code de-DE.
        Assert.Contains("Language=de-DE", ini)
        Assert.Contains("LogoURL=http://127.0.0.1/logo", ini)
        Assert.Contains("RoomName=Board room", ini)
        Assert.Contains("FirstDayOfWeek=Sunday", ini)
    End Sub

End Class
