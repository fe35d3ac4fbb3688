Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading.Tasks
Imports DeviceStandIn
Imports Ionic.Zip
Imports MeldeRel

''' <summary>
''' Talking to the device: the program connects to the device stand-in on 127.0.0.1, writes its
''' configuration, reads it back and writes button records.
''' </summary>
Public Class DeviceTests

    ''' <summary>
    ''' StartDevice gives the device this password, and a connect must copy it into
    ''' Globals.AdminPass, which WriteConfiguration then passes to Secure.Login.
    ''' </summary>
    Private Const ADMIN_PASSWORD As String = "4321"

    ''' <summary>
    ''' Port 0 asks for any free port. The tests read device.UdpPort back after Start to reach it,
    ''' so several devices never clash on a fixed port.
    ''' </summary>
    Private Shared Function StartDevice(ByVal folder As String, Optional ByVal httpPort As Integer = 0, Optional ByVal version As String = "2.90.0.0") As StandInDevice
        ' Log is TextWriter.Null, so the device's traffic log is dropped unless a test swaps in
        ' its own writer.
        Dim device As New StandInDevice() With {.UdpPort = 0, .HttpPort = httpPort, .Folder = folder, .Version = version,
                                                .AdminPassword = ADMIN_PASSWORD, .Log = TextWriter.Null}
        device.Start()
        Return device
    End Function

    ''' <summary>
    ''' Stops the device and takes the test's button configuration off the shared RCDevice.
    ''' </summary>
    Private Shared Sub Finish(ByVal device As StandInDevice)
        ' RCDevice.GetInstance is shared by every test in the run, so buttons set by one test
        ' would otherwise leak into the next; Finish sits in each test's Finally block for that
        ' reason.
        device.Stop()
        ClearButtons()
    End Sub

    Private Shared Sub Connect(ByVal f As frmMain, ByVal device As StandInDevice)
        ' Connect asserts the result, so a failed connect stops the test here rather than at a
        ' later, less clear assertion.
        Assert.True(f.ConnectDevice(Globals.CommunicationMethods.Ethernet_UDP, "127.0.0.1", device.UdpPort, 1))
    End Sub

    ''' <summary>
    ''' Button 1 labelled "Projector" with one command on the first port.
    ''' </summary>
    Private Shared Function ConfigureButton(ByVal f As frmMain) As Command
        Dim cmd As New Command("Power on", New Byte() {&H50, &H57, 13})
        ' The port is the first entry the form itself lists in cmbxPorts, so the command names a
        ' port the program knows; the read-back test compares this name.
        cmd.SetPort(CType(f.cmbxPorts.Items(0), Globals.PortMap).portName)
        ' Button index 0 here is the button numbered 1 in AssignMacrosToButton(1) and
        ' ReadMacroFromButton(1, 0).
        RCDevice.GetInstance().GetButton(0).SetLabel("Projector")
        RCDevice.GetInstance().GetButton(0).GetMacros()(0).SetCommands(New List(Of Command) From {cmd})
        Return cmd
    End Function

    ''' <summary>
    ''' The steps of Write Configuration (btnWriteConfig) after the user confirmed: save the project,
    ''' log in, then port definitions, script and web files. The restart and the closing message box
    ''' are left out.
    ''' </summary>
    Private Shared Sub WriteConfiguration(ByVal f As frmMain, ByVal wd As String)
        ' Run calls form members by name, and each step's result is asserted in turn, so a failure
        ' points at the exact step that returned False.
        Run(f, "SaveToolStripMenuItem1_Click", Nothing, Nothing)
        ' Fresh builders are assigned before the scripts are generated, so text from an earlier
        ' write in the same form cannot carry into this one.
        f.TelvilorConfForGL = New StringBuilder
        f.RegisterAlerts = New StringBuilder
        f.WriteMacroScriptValidationFlag = True
        ' Globals.AdminPass is only filled by a connect, so WriteConfiguration needs Connect to
        ' have run first.
        Assert.True(Secure.Login(Globals.AdminPass))
        Assert.True(CBool(Run(f, "CreatePortDefInIFile")))
        Assert.True(f.CreateConfigScript(f.currentConfig.deviceProps))
        Assert.True(CBool(Run(f, "GeneratingAndSendingWebFiles", wd)))
    End Sub

    <Fact>
    Public Sub ConnectReadsModelVersionAndPasswordOfTheDevice()
        Dim device As StandInDevice = StartDevice(NewDir())
        Try
            Dim f As frmMain = NewMain(NewDir())
            Connect(f, device)

            ' The default device answers as an SV-551 running 2.90.0.0.
            Assert.Equal("SV-551", f.GetDeviceDetail().model)
            Assert.Equal("2.90.0.0", f.GetDeviceDetail().firmwareVersion)
            Assert.Equal(ADMIN_PASSWORD, Globals.AdminPass)
            Assert.True(f.IsDeviceConnected())
            Assert.True(CBool(GetField(f, "IsStandAloneConfiguration")))
            Assert.True(CBool(GetField(f, "WebPagesFeatureAndAnalogAudioFeatureSupported")))
            ' A successful connect stores its port as the last connection, which frmMain_Load uses
            ' to reconnect on the next start.
            Assert.Equal(device.UdpPort, Settings.GetInstance().GetLastConnection()._EthPort)
        Finally
            Finish(device)
        End Try
    End Sub

    <Theory>
    <InlineData("2.80.0.0", True)>
    <InlineData("1.0.0.0", False)>
    Public Sub OlderFirmwareHasNoWebPages_AndBelow101NoStandAloneConfiguration(ByVal version As String, ByVal standAlone As Boolean)
        Dim device As StandInDevice = StartDevice(NewDir(), version:=version)
        Try
            Dim f As frmMain = NewMain(NewDir())
            Connect(f, device)

            Assert.Equal(standAlone, CBool(GetField(f, "IsStandAloneConfiguration")))
            Assert.False(CBool(GetField(f, "WebPagesFeatureAndAnalogAudioFeatureSupported")))
        Finally
            Finish(device)
        End Try
    End Sub

    <Fact>
    Public Sub PropertiesMovingTheDeviceToAnotherAddressReconnectsThere()
        Dim device As StandInDevice = StartDevice(NewDir())
        Dim log As New StringWriter()
        device.Log = log
        Try
            Dim f As frmMain = NewMain(NewDir())
            Connect(f, device)
            Dim dlg As dlgDeviceIP = Global.MeldeRel.My.MyProject.Forms.dlgDeviceIP
            ' The dialog is answered when it next opens by typing a new address and pressing OK,
            ' because the menu click below would otherwise wait on it.
            OnNextShow(dlg, Sub()
                                dlg.txtIP.Text = "127.0.0.5"
                                dlg.OK_Button.PerformClick()
                            End Sub)

            f.SetDeviceDetailsToolStripMenuItem.PerformClick()

            ' The label, the saved last connection and the device log each have to show the new
            ' address, proving the program reconnected there and not only stored it.
            Assert.Equal("127.0.0.5:" & device.UdpPort, f.lblDeviceConnection.Text)
            Assert.Equal("127.0.0.5", Settings.GetInstance().GetLastConnection()._IPAddress)
            Assert.Contains("127.0.0.5 UDP < #NAME?", log.ToString())
        Finally
            Finish(device)
        End Try
    End Sub

    <Fact>
    Public Sub ReplyWithoutAtSignFailsTheConnect()
        ' A bare UDP socket replaces the device so the reply can be malformed: it answers once
        ' with a line that has no at sign.
        Using responder As New UdpClient(New IPEndPoint(System.Net.IPAddress.Loopback, 0))
            Dim answer As Task = Task.Run(Sub()
                                              Dim remote As IPEndPoint = Nothing
                                              responder.Receive(remote)
                                              Dim reply() As Byte = Encoding.ASCII.GetBytes("~01 OK" & vbCrLf)
                                              responder.Send(reply, reply.Length, remote)
                                          End Sub)
            Dim f As frmMain = NewMain(NewDir())

            Assert.False(f.ConnectDevice(Globals.CommunicationMethods.Ethernet_UDP, "127.0.0.1", CType(responder.Client.LocalEndPoint, IPEndPoint).Port, 1))
            Assert.False(f.IsDeviceConnected())
            ' The wait proves the request really reached the socket, so the failed connect comes
            ' from the rejected reply and not from missing traffic.
            Assert.True(answer.Wait(1000))
        End Using
    End Sub

    <Fact>
    Public Sub WriteConfigurationLeavesScriptConfAndProjectInTheDevice()
        Dim folder As String = NewDir()
        Dim wd As String = NewDir()
        Dim device As StandInDevice = StartDevice(folder)
        ' An IR command starting with 0 is converted for its driver file only.
        Dim ir As New Command("Power", New Byte() {0, 1, 2, 3}, True)
        ' Like the other commands in this test, this one has its own port, so each driver file
        ' checked below holds only this test's commands.
        ir.SetPort("IR_1")
        Try
            Dim f As frmMain = NewMain(wd)
            WithWorkingDirectory(wd, Sub()
                                         Connect(f, device)
                                         ConfigureButton(f)
                                         RCDevice.GetInstance().GetButton(0).GetMacros()(0).AddCommand(ir)
                                         ' A port whose only command is in the startup macro.
                                         Dim startup As New Command("Warm up", New Byte() {5, 6})
                                         startup.SetPort("IR_2")
                                         RCDevice.GetInstance().SpecialMacros(0).AddCommand(startup)
                                         ' A command with no bytes shares the startup port; the
                                         ' check on the IR_2 driver file expects the header to be
                                         ' followed directly by the warm-up command's line.
                                         Dim noBytes As New Command("Wait", New Byte() {})
                                         noBytes.SetPort("IR_2")
                                         RCDevice.GetInstance().SpecialMacros(0).AddCommand(noBytes)
                                         WriteConfiguration(f, wd)
                                     End Sub)

            ' The command object keeps its original bytes after the write.
            Assert.Equal(New Byte() {0, 1, 2, 3}, ir.Bytes)
            Assert.Contains("IR_1_BTN_CMD_1=4,8", File.ReadAllText(Path.Combine(folder, "IR_1.kdr")))
            Assert.Contains("[IR Commands]" & vbCrLf & "IR_2_SU_CMD_1=5,6", File.ReadAllText(Path.Combine(folder, "IR_2.kdr")))
            Assert.Contains("Buttons(RC_Keypad,1", File.ReadAllText(Path.Combine(folder, "Script.ini")))
            Dim conf As String = File.ReadAllText(Path.Combine(folder, "TelvilorConf.ini"))
            Assert.Contains("Model Name=SV-551", conf)
            Assert.Contains("IP Address=127.0.0.1", conf)
            ' The project is read back from the password-protected archive the device received,
            ' and its .cfg entry must hold the button label.
            Using zip As ZipFile = ZipFile.Read(Path.Combine(folder, "projectFile.kpr"))
                zip.Password = "TelvilorZipCode123"
                Dim cfg As New MemoryStream()
                zip.First(Function(e) e.FileName.EndsWith(".cfg")).Extract(cfg)
                Assert.Contains("Projector", Encoding.UTF8.GetString(cfg.ToArray()))
            End Using

            ' A script line over the device's 500 characters is refused before anything is sent.
            Dim longLine As New StringBuilder("Send_Command(RS232_1,""" & New String("x"c, 500) & """)")
            ' AnswerModals collects the texts of message boxes shown while the action runs; a line
            ' holding 500 characters of payload plus its wrapper is over the limit.
            Assert.Equal({"Commands are too long,please try to decrease the commands length."},
                         AnswerModals("", Sub() Assert.False(f.SendConfigFile(longLine, Globals.FileTypes.MAIN_SCRIPT, "Script.ini"))))

            ' A device that cannot store the project answers its data with ERR, and the write fails.
            File.Delete(Path.Combine(folder, "projectFile.kpr"))
            ' A directory at the project file's path keeps the device from storing the project.
            Directory.CreateDirectory(Path.Combine(folder, "projectFile.kpr"))
            WithWorkingDirectory(wd, Sub() Assert.False(CBool(Run(f, "GeneratingAndSendingWebFiles", wd))))
        Finally
            ' The startup macro is emptied here as well as in Finish, since this test added
            ' commands to it.
            RCDevice.GetInstance().SpecialMacros(0).SetCommands(New List(Of Command))
            Finish(device)
        End Try
    End Sub

    <Fact>
    Public Sub ReadConfigurationOpensTheProjectTheDeviceHolds()
        Dim wd As String = NewDir()
        ' The program asks http://<device ip>/projectFile.kpr, i.e. port 80.
        Dim device As StandInDevice = StartDevice(NewDir(), httpPort:=80)
        Try
            Dim f As frmMain = NewMain(wd)
            WithWorkingDirectory(wd, Sub()
                                         Connect(f, device)
                                         ConfigureButton(f)
                                         WriteConfiguration(f, wd)
                                         ' The label is changed after the write, so only a
                                         ' successful read can bring back "Projector".
                                         RCDevice.GetInstance().GetButton(0).SetLabel("Changed")
                                         ' A failed read would stop at a message box, so the download is checked first.
                                         Assert.NotEmpty(New WebClient().DownloadData("http://127.0.0.1/projectFile.kpr"))

                                         Run(f, "ReadConfiguration")
                                     End Sub)

            Assert.Equal("Projector", RCDevice.GetInstance().GetButton(0).GetLabel())
        Finally
            Finish(device)
        End Try
    End Sub

    <Fact>
    Public Sub ButtonRecordWrittenReadsBackAsTheSameCommand()
        Dim device As StandInDevice = StartDevice(NewDir())
        Try
            Dim f As frmMain = NewMain(NewDir())
            Connect(f, device)
            Dim cmd As Command = ConfigureButton(f)

            ' This writes the button record to the device; the reads below fetch it back from
            ' there.
            Assert.True(f.AssignMacrosToButton(1))

            ' Single also asserts that exactly one command came back.
            Dim back As Command = RCDevice.GetInstance().ReadMacroFromButton(1, 0).Single()
            Assert.Equal(cmd.Description, back.Description)
            Assert.Equal(cmd.Port, back.Port)
            Assert.Equal(cmd.Bytes, back.Bytes)
            Assert.Equal("Projector", RCDevice.GetInstance().ReadLabelFromButton(1))
        Finally
            Finish(device)
        End Try
    End Sub

End Class
