' Prepares the main form when it loads. frmMain_Load reads the working directory from the machine
' registry and, if it is unset or gone, asks for one through WorkingDirectoryDlg. It then derives
' the default file paths and process current directory from it through SetMainDirectory, so these
' are in place before the configuration file is loaded. After that it loads encryption, settings
' and vendors, and builds the device property list and runtime combos. It reopens the last project
' or falls back to the default configuration, tries the last connection, restores the window and
' prepares the GL folders. InstallInfFile separately runs the install command registered in the
' registry for .inf files.
Imports System.Security.Permissions
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ' Old default files name

    Private Function SelectWorkingDirectory(ByVal rootFolder As String) As String
        ' Returns the folder the user confirms, or an empty string on cancel. An empty rootFolder
        ' starts browsing at the Desktop; otherwise the dialog opens with rootFolder preselected,
        ' and the user may create a new folder.
        Dim dlg As New FolderBrowserDialog
        dlg.Description = "Please set a working directory" & vbCrLf & "e.g. ""My Documents\Telvilor RC-SV Configuration"""
        If rootFolder = "" Then
            dlg.RootFolder = Environment.SpecialFolder.Desktop
        Else
            dlg.SelectedPath = rootFolder
        End If
        dlg.ShowNewFolderButton = True
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SelectWorkingDirectory = dlg.SelectedPath
        Else
            SelectWorkingDirectory = ""
        End If
    End Function

    ''' <summary>
    ''' Only forwards the path to WorkingDirectoryDlg; mainDirectory and the derived file names are
    ''' not touched here, so SetMainDirectory is still needed to use the new folder.
    ''' </summary>
    Public Sub SetWorkingDirectory(ByVal workingDirectory As String)
        WorkingDirectoryDlg.SetWorkingDirectory(workingDirectory)
    End Sub

    ''' <summary>
    ''' Returns the WorkingDirectory value from the application's key under
    ''' HKEY_LOCAL_MACHINE\Software, or an empty string when the key or the value is absent;
    ''' frmMain_Load treats the empty string as not set.
    ''' </summary>
    Public Function GetWorkingDirectory() As String
        ' Get key to registry
        Dim key As Microsoft.Win32.RegistryKey = _
              My.Computer.Registry.LocalMachine.OpenSubKey _
                           ("Software\\" & "Telvilor\\" & "Telvilor RC-SV Configuration")
        ' Check that the key isn't nothing in the registry (it won't be when first accessed)
        If key IsNot Nothing Then
            Dim tempDirectory As Object
            ' Get the values for the first name.
            tempDirectory = key.GetValue("WorkingDirectory")

            If tempDirectory IsNot Nothing Then
                GetWorkingDirectory = tempDirectory.ToString()
            Else
                GetWorkingDirectory = ""
            End If
            key.Close() ' Close the key
        Else
            GetWorkingDirectory = ""
        End If
    End Function

    ''' <summary>
    ''' Caches dir and joins it with a backslash to each default file name, current and older. For
    ''' example, dir C:\Work gives C:\Work\ followed by defaultSettingsFile, so dir should not
    ''' already end in a backslash.
    ''' </summary>
    Public Sub SetMainDirectory(ByVal dir As String)
        mainDirectory = dir
        defaultSettingsFileName = mainDirectory & "\" & defaultSettingsFile
        defaultDriversFileName = mainDirectory & "\" & defaultDriversFile
        defaultConfigFileName = mainDirectory & "\" & defaultConfigFile
        ' Old default files name
        defaultSettingsFileNameOld = mainDirectory & "\" & defaultSettingsFileOld
        defaultDriversFileNameOld = mainDirectory & "\" & defaultDriversFileOld
        defaultConfigFileNameOld = mainDirectory & "\" & defaultConfigFileOld

        ' Determine load files and set as the current settings to enable "File->Restore Defaults", in order to load new files after import
        If File.Exists(defaultSettingsFileName) Then
            defaultLoadSettingsFileName = defaultSettingsFileName
        Else
            defaultLoadSettingsFileName = defaultSettingsFileNameOld
        End If

        If File.Exists(defaultDriversFileName) Then
            defaultLoadDriversFileName = defaultDriversFileName
        Else
            defaultLoadDriversFileName = defaultDriversFileNameOld
        End If

        If File.Exists(defaultConfigFileName) Then
            defaultLoadConfigFileName = defaultConfigFileName
        Else
            defaultLoadConfigFileName = defaultConfigFileNameOld
        End If
        ' A failure to change the process current directory is swallowed. The previous current
        ' directory then stays in effect, while the paths above already point into dir.
        Try
            ' Sets the current directory to the new mainDirectory
            Directory.SetCurrentDirectory(mainDirectory)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the trimmed name ends in .INF in any letter case, the file exists, a
    ''' registered install command ending in " %1" is found, and Shell returns 0 after running it
    ''' hidden and waiting. Otherwise it returns False.
    ''' </summary>
    Public Function InstallInfFile(ByVal strFileName As String) As Boolean
        Dim TempInfName As String = ""
        Dim TempCommand As String = ""
        Dim infKey As Microsoft.Win32.RegistryKey
        InstallInfFile = False

        strFileName = strFileName.Trim

        If strFileName.Length >= 4 AndAlso strFileName.Substring(strFileName.Length - 4, 4).ToUpper = ".INF" AndAlso File.Exists(strFileName) Then
            ' The default value of this key is taken as a class name under Software\Classes; that
            ' class's shell\Install\command default value supplies the command template.
            infKey = My.Computer.Registry.LocalMachine.OpenSubKey("SYSTEM\Enum\USB\Vid_0000&Pid_0000\.inf")
            If Not IsNothing(infKey) Then
                TempInfName = infKey.GetValue("").Trim
                infKey.Close()

                If TempInfName.Length > 0 Then
                    infKey = My.Computer.Registry.LocalMachine.OpenSubKey("Software\Classes\" & TempInfName & "\shell\Install\command")
                    If Not IsNothing(infKey) Then
                        TempCommand = infKey.GetValue("").Trim
                        infKey.Close()
                    End If
                End If
            End If

            ' Only the trailing "%1" is cut, keeping the space. For example, "prog /x %1" (length
            ' 10) becomes "prog /x " followed by strFileName, which is appended without quotes.
            If TempCommand.Length > 3 AndAlso TempCommand.Substring(TempCommand.Length - 3, 3) = " %1" Then
                TempCommand = TempCommand.Substring(0, TempCommand.Length - 2) & strFileName
                InstallInfFile = (Shell(TempCommand, AppWinStyle.Hide, True) = 0)
            End If
        End If

    End Function

    ''' <summary>
    ''' Runs once on form load, and its order matters. The working directory is resolved before
    ''' SetMainDirectory, settings and configuration loads, and the combos and device list are built
    ''' before a project or configuration is loaded into them.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        permissions.AllFiles = FileIOPermissionAccess.AllAccess
        DisconnectToolStripMenuItem1.Enabled = False
        MinFwVerForStandAloneConfiguration = New Version("1.0.1.0")

        MinFwVerForWebPagesFeatureAndAnalogAudioFeature = New Version("2.90.0.0")

        txtDelay.Enabled = True
        FormatEnabelFlag = True
        DisabelFormatCommandToolStripMenuItem.Enabled = True
        EnabelFormatCommandToolStripMenuItem.Enabled = False
        SaveToolStripMenuItem1.Enabled = False
        DeviceFormatToolStripMenuItem.Enabled = False

        ' The Scheduling menu is shown only with advanced features on, and the check mark mirrors
        ' the same flag.
        If (ENABLED_ADVANCED_FEATURES = False) Then
            ' Hide the Scheduling panel
            SchedulingToolStripMenuItem.Visible = False
        Else
            SchedulingToolStripMenuItem.Visible = True
        End If
        EnabeldToolStripMenuItem.Checked = ENABLED_ADVANCED_FEATURES

        btnWriteConfig.Enabled = False

        If DEBUG_ENABLED = True Then
            Text = Text & " - BETA"
        End If

        ' An empty registry value, or a stored path that no longer exists, leads to the dialog
        ' (unless SetDefaultWorkingDirectory succeeds in the empty case). Cancelling ends the
        ' process with End, so later steps can rely on a working directory.
        mainDirectory = GetWorkingDirectory()

        If (String.IsNullOrEmpty(mainDirectory)) Then
            If Not WorkingDirectoryDlg.SetDefaultWorkingDirectory() Then
                WorkingDirectoryDlg.lblTitle.Text = "Set working directory"
                If (WorkingDirectoryDlg.ShowDialog() = Windows.Forms.DialogResult.Cancel) Then
                    MsgBox("Working directory is not set, application must terminate.", MsgBoxStyle.Critical)
                    End
                End If
            End If
        ElseIf (Not Directory.Exists(mainDirectory)) Then
            WorkingDirectoryDlg.lblTitle.Text = "Working directory doesn't exist"
            If (WorkingDirectoryDlg.ShowDialog() = Windows.Forms.DialogResult.Cancel) Then
                MsgBox("Working directory is not set, application must terminate.", MsgBoxStyle.Critical)
                End
            End If
        End If

        ' Reads the registry again rather than reusing mainDirectory, so a value changed while the
        ' dialogs above ran is the one used.
        SetMainDirectory(GetWorkingDirectory())

        My.Application.DoEvents()

        Encryption.Init()

        Settings.LoadDefault()
        ' Binds the UDP local endpoint to all interfaces on the last used port, so
        ' Settings.LoadDefault must run first.
        CommSocket.GetInstance().UdpLocalEndPoint = New Net.IPEndPoint(Net.IPAddress.Any, Settings.GetInstance().LastUdpLocalPort)

        RefreshVendors()
        cmbxVendors.SelectedIndex = -1

        lblButtonName.Text = ""

        ' initialize dynamic combo
        cmbxDynamicCombo = New ComboBox

        ' The dynamic and stereo combos are created in code and added to grpRCCommand, and they
        ' start hidden along with their label.
        grpRCCommand.Controls.Add(lblforDynamicCombo)
        grpRCCommand.Controls.Add(cmbxDynamicCombo)
        cmbxStereo = New ComboBox
        grpRCCommand.Controls.Add(cmbxStereo)
        lblforDynamicCombo.Visible = False
        cmbxDynamicCombo.Visible = False
        cmbxStereo.Visible = False

        ' initialize device properties
        devicePropertiesList = New List(Of Globals.DeviceProperties)
        ' One entry for each of the ten device types, added in this order.
        devicePropertiesList.Add(New Globals.DeviceProperties(Globals.DeviceTypes.SV551))
        devicePropertiesList.Add(New Globals.DeviceProperties(Globals.DeviceTypes.SV551_E))
        devicePropertiesList.Add(New Globals.DeviceProperties(Globals.DeviceTypes.SV552))
        devicePropertiesList.Add(New Globals.DeviceProperties(Globals.DeviceTypes.SV552_E))
        devicePropertiesList.Add(New Globals.DeviceProperties(Globals.DeviceTypes.RC62))
        devicePropertiesList.Add(New Globals.DeviceProperties(Globals.DeviceTypes.RC6263E))
        devicePropertiesList.Add(New Globals.DeviceProperties(Globals.DeviceTypes.RC2))
        devicePropertiesList.Add(New Globals.DeviceProperties(Globals.DeviceTypes.RC2C))
        devicePropertiesList.Add(New Globals.DeviceProperties(Globals.DeviceTypes.RC2_PL18))
        devicePropertiesList.Add(New Globals.DeviceProperties(Globals.DeviceTypes.RC52))

        Rc4LayoutSettings()

        ' The following is the initialization of the Table of Devices
        ResetTableDevice()


        SetDefaultConfiguration()

        RefreshPorts()

        ' Open the last project or revert to default
        LastProjectFile = CStr(My.Settings("LastProjectFile"))
        ' If the saved project file is missing, the setup is initialized and the default
        ' configuration file is loaded. If that load fails, the device type falls back to SV551.
        currentProjectFile = LastProjectFile
        If File.Exists(currentProjectFile) = False Then
            ConfigurationSetupInit()

            If LoadConfiguration(defaultConfigFileName) = False Then
                SetDeviceType(New Globals.DeviceProperties(Globals.DeviceTypes.SV551))
            End If
        Else
            ' open last project file
            OpenLastProjectFile()
        End If

        lblButtonLightingON.BackColor = Globals.COLOR_LED_STATE_ON
        lblButtonLightingOFF.BackColor = Globals.COLOR_LED_STATE_OFF
        lblButtonLightingNoChange.BackColor = Globals.COLOR_LED_STATE_DONT_CHANGE
        Label29.BackColor = Globals.COLOR_LED_STATE_BLINK

        ' disable the parameter panes and macro pane
        ClearAllParameters()
        pnlMacroPane.Enabled = False
        pnlButtonProps.Enabled = False
        pnlButtonProps.Visible = False
        btnApplyConfiguration.Enabled = False

        ' reset the connected flag
        DisconnectDevice()

        ' If the last saved connection cannot be opened, the protocol is set to No_Communication
        ' and firmware loading stays enabled; otherwise the menus switch to the connected state.
        If ConnectDevice(Settings.GetInstance().GetLastConnection()) = False Then
            LoadFWToolStripMenuItem.Enabled = True
            currentConn.ProtocolType = Globals.CommunicationMethods.No_Communication
        Else
            SetMenusForConnectedDevice()
        End If

        If Drivers.GetInstance().GetVendors Is Nothing OrElse Drivers.GetInstance().GetVendors().Count = 0 Then
        End If

        RefreshDisplayResponseOptions()

        rbnDelaySeconds.Checked = True

        ShowUsbDriverMsg = Settings.GetInstance().application._showUsbDriverMsg
        SetDateAndTime = Settings.GetInstance().application._setDateAndTime
        chbxChangeTime.Checked = SetDateAndTime

        ' Searches the driver subkeys of this device class for a DriverDesc containing the USB-COM
        ' device text. The dialog is shown when nothing matches or the class key cannot be opened.
        ' A subkey without DriverDesc throws on Contains and is skipped by the empty Catch.
        If Globals.ShowUsbDriverMsg Then
            Dim Drivername As String
            Dim IsUsbComReg As Boolean = False
            Dim cumDriverKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SYSTEM\ControlSet001\Control\Class\{4D36E978-E325-11CE-BFC1-08002BE10318}", False)
            If Not (cumDriverKey Is Nothing) Then

                For Each SubKey As String In cumDriverKey.GetSubKeyNames
                    Dim DriverKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SYSTEM\ControlSet001\Control\Class\{4D36E978-E325-11CE-BFC1-08002BE10318}\" & SubKey)
                    If Not (DriverKey Is Nothing) Then
                        Try

                            Drivername = DriverKey.GetValue("DriverDesc")


                            If Drivername.Contains("Telvilor Electronics Ltd. USB-COM Device") Then
                                IsUsbComReg = True

                                Exit Try

                            End If
                        Catch

                        End Try
                    End If
                    ' Stops scanning at the first match.
                    If IsUsbComReg Then

                        Exit For
                    End If



                Next

                If IsUsbComReg = False Then
                    UsbDriverMsg.ShowDialog()
                    cumDriverKey.Close()
                Else
                    cumDriverKey.Close()
                End If
            Else
                UsbDriverMsg.ShowDialog()

            End If

        End If
        BuildMonitorEventsMacros()

        ' Any saved state other than Maximized, including Minimized, opens the window as Normal.
        If (Settings.GetInstance.window._state = FormWindowState.Maximized) Then
            WindowState = FormWindowState.Maximized
        Else
            WindowState = FormWindowState.Normal
        End If
        ' Under Mono the designer's CenterScreen would be applied after Load and move the window.
        StartPosition = FormStartPosition.Manual
        Location = Settings.GetInstance.window._location
        Size = Settings.GetInstance.window._size

        ToggleShowDelay(Settings.GetInstance.application._showDelay)
        ToggleShowButtonLighting(Settings.GetInstance.application._showButtonLighting)
        ToggleShowResponseQuerying(Settings.GetInstance.application._showResponseQuerying)

        RefreshPorts()

        ' The GL paths are rebuilt from the registry value. The TelvilorFiles folder is created
        ' only if missing, and ExportFiles runs in both branches.
        Dim workingDir As String
        workingDir = GetWorkingDirectory()
        ' GLTelvilorFilesFolder and GLFolder end with a backslash, but WebAccessFolderPath does
        ' not. Code that appends to them must account for the difference.
        GLTelvilorFilesFolder = workingDir & "\GL\TelvilorFiles\"
        GLTelvilorConfPath = workingDir & "\GL\TelvilorFiles\TelvilorConf.ini"
        WebAccessFolderPath = workingDir & "\GL\WebAccess"
        GLFolder = workingDir & "\GL\"
        If Directory.Exists(workingDir & "\GL\TelvilorFiles") = False Then
            Directory.CreateDirectory(workingDir & "\GL\TelvilorFiles")
            ExportFiles()
        Else
            ExportFiles()
        End If

        If Directory.Exists(workingDir & "\GL\WebAccess") = False Then
            Directory.CreateDirectory(workingDir & "\GL\WebAccess")
        End If
        ' Web settings are initialized only when the device instance has none yet.
        If RCDevice.GetInstance().DeviceWebSettings Is Nothing Then
            WebSettingsInit()
        End If

        ' The write button follows IsStandAloneConfiguration, which by this point reflects the
        ' project or configuration loaded above.
        If (IsStandAloneConfiguration = True) Then
            btnWriteConfig.Enabled = True
        Else
            btnWriteConfig.Enabled = False
        End If

        Me.Focus()
        ' Cleared only at the end of Load, after the ConnectDevice attempt above.
        IsDeviceConnectInLoadfunction = False
    End Sub


    ' ------------------------------------------------------------------------------------------
    '   Name: BuildMonitorEventsMacros
    '   Description: This method builds the tree veiw of the monitor events macros that each 
    '                        branch will includes the macro name and the tag will include the the macro object  
    '    Argement: None          
    ' -------------------------------------------------------------------------------------------
    Private Sub BuildMonitorEventsMacros()
        ' On the first call with an empty tree, adds 20 placeholder macros named "Monitor Event 1"
        ' to "Monitor Event 20", each node tagged with its RCMacro. The device's list replaces
        ' them only when it holds exactly 12 macros; Nothing or any other count leaves the
        ' existing nodes. RefreshMonitorMacros runs in every case.
        Dim EventsList As List(Of RCMacro) = RCDevice.GetInstance.MonitorEventsMacros
        Dim DefaultMonitorEventsList As List(Of RCMacro) = New List(Of RCMacro)
        Dim EventMacro As RCMacro
        If (treeViewMonitorEventsMacros.Nodes.Count = 0) Then
            DefaultMonitorEventsList = New List(Of RCMacro)
            For index As Integer = 1 To 20
                EventMacro = New RCMacro
                EventMacro.Name = "Monitor Event " & index.ToString
                EventMacro.Description = "Executes after " & EventMacro.Name & " was occured."
                DefaultMonitorEventsList.Add(EventMacro)
            Next
            For Each DefaultEventMacro As RCMacro In DefaultMonitorEventsList
                Dim newChild As New TreeNode(DefaultEventMacro.ToString)
                newChild.Tag = DefaultEventMacro
                treeViewMonitorEventsMacros.Nodes.Add(newChild)
            Next
        End If
        If Not (EventsList Is Nothing) AndAlso EventsList.Count = 12 Then
            treeViewMonitorEventsMacros.Nodes.Clear()
            For Each EventMacro In EventsList
                Dim newChild As New TreeNode(EventMacro.ToString)
                newChild.Tag = EventMacro
                treeViewMonitorEventsMacros.Nodes.Add(newChild)
            Next
        End If
        RefreshMonitorMacros()
    End Sub

End Class
