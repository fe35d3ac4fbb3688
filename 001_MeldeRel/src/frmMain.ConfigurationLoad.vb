' Moves a device configuration between a project file and the form's state. SaveDrivers collects
' each distinct driver key (vendor_device_revision) used by button macros, special macros,
' monitor-event macros and their answer commands, and by the default driver of each valid,
' mappable port; it then hands each key and its Revision to SaveDriverInUseForCurConfiguration
' with the target file name. getDriverRevision and IsDriverExist search the vendor, device and
' revision tree returned by Drivers.GetInstance. LoadConfiguration and LoadDefaultConfiguration
' replace currentConfig, copy its macros and settings into the RCDevice singleton and adjust tabs,
' menus and limits. SetButtonsByConfiguration and SetDeviceTypeByConfiguration read currentConfig,
' so it must be assigned before they are called.
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization.Formatters.Binary

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Three passes over the device's macros feed fileList and DrvsVersions, then a pass over the
    ''' ports adds default drivers. Each key is saved once, in the order it was first found.
    ''' </summary>
    Private Sub SaveDrivers(ByVal fileName As String)
        Dim butt As RCButton
        Dim curDrvFileName As String
        Dim fileList As New List(Of String)
        Dim isExist As Boolean = False
        ' Keyed by the same string that goes into fileList. fileList keeps the order in which keys
        ' were found, and the dictionary supplies each key's Revision when saving.
        Dim DrvsVersions As New Dictionary(Of String, Globals.Revision)


        Dim portNames() As String = Globals.GetPortNamesSorted()
        Dim curPortName As String
        Dim curPortIndex As Integer

        'we add the drivers that use current configuration
        Dim curPortmap As Globals.PortMap

        For i As Integer = 0 To MAX_BUTTON_COUNT - 1
            butt = RCDevice.GetInstance().GetButton(i)
            For Each macro As RCMacro In butt.GetMacros()
                For Each com As Command In macro.GetCommands()
                    isExist = False
                    ' The key joins the three parts with underscores, so vendor "A", device "B"
                    ' and revision "1" give "A_B_1". Two commands on the same driver revision give
                    ' the same key.
                    curDrvFileName = com.GetVendor + "_" + com.GetDevice + "_" + com.GetRevision
                    ' This linear scan is the duplicate check. Because a key is added only when it
                    ' is absent, DrvsVersions.Add never meets a duplicate key.
                    For Each listedName As String In fileList
                        If listedName = curDrvFileName Then
                            isExist = True
                        End If
                    Next
                    If Not isExist Then
                        Dim drvRev As Revision
                        drvRev = getDriverRevision(com)
                        ' A command whose driver is not in the installed driver tree is skipped
                        ' without any message, so its driver is not saved.
                        If Not drvRev Is Nothing Then
                            fileList.Add(curDrvFileName)
                            DrvsVersions.Add(curDrvFileName, getDriverRevision(com))
                        End If
                    End If
                Next

            Next
        Next

        ' Special macros go through the same key, duplicate check and lookup as the button macros.
        For Each sm As RCMacro In RCDevice.GetInstance.SpecialMacros()
            For Each com As Command In sm.GetCommands()
                isExist = False
                curDrvFileName = com.GetVendor + "_" + com.GetDevice + "_" + com.GetRevision
                For Each listedName As String In fileList
                    If listedName = curDrvFileName Then
                        isExist = True
                    End If
                Next
                If Not isExist Then
                    Dim drvRev As Revision
                    drvRev = getDriverRevision(com)
                    If Not drvRev Is Nothing Then
                        fileList.Add(curDrvFileName)
                        DrvsVersions.Add(curDrvFileName, getDriverRevision(com))
                    End If
                End If
            Next
        Next

        ' MonitorEventsMacros may be Nothing, for example when the loaded file had none, so this
        ' block is guarded.
        If Not RCDevice.GetInstance.MonitorEventsMacros Is Nothing Then
            For Each mem As RCMacro In RCDevice.GetInstance.MonitorEventsMacros
                For Each com As Command In mem.GetCommands()
                    isExist = False
                    curDrvFileName = com.GetVendor + "_" + com.GetDevice + "_" + com.GetRevision
                    For Each listedName As String In fileList
                        If listedName = curDrvFileName Then
                            isExist = True
                        End If
                    Next
                    If Not isExist Then
                        Dim drvRev As Revision
                        drvRev = getDriverRevision(com)
                        If Not drvRev Is Nothing Then
                            fileList.Add(curDrvFileName)
                            DrvsVersions.Add(curDrvFileName, getDriverRevision(com))
                        End If
                    End If
                Next

                ' The monitor answer is held apart from the macro's command list, so its driver
                ' has to be collected on its own.
                If Not mem.MonitorAnswer Is Nothing Then
                    isExist = False
                    Dim answerCom As Command = mem.MonitorAnswer
                    curDrvFileName = answerCom.GetVendor + "_" + answerCom.GetDevice + "_" + answerCom.GetRevision
                    For Each listedName As String In fileList
                        If listedName = curDrvFileName Then
                            isExist = True
                        End If
                    Next
                    If Not isExist Then
                        Dim drvRev As Revision
                        drvRev = getDriverRevision(answerCom)
                        If Not drvRev Is Nothing Then
                            fileList.Add(curDrvFileName)
                            DrvsVersions.Add(curDrvFileName, getDriverRevision(answerCom))
                        End If
                    End If
                End If
            Next
        End If

        'now adding all the drivers that use the current configuration

        For i As Integer = 1 To portNames.Length - 1
            ' The For starts at index 1, so the first sorted port name is never considered. This
            ' While moves i past ports that fail IsDevicePortValid or are not mappable. Because it
            ' changes the loop variable, the For continues from there: with four names where index
            ' 1 is invalid and index 2 is valid, i jumps to 2, port 2 is processed, and Next moves
            ' i to 3.
            While i <= portNames.Length - 1 AndAlso (Not IsDevicePortValid(currentConfig.deviceProps, New Globals.PortMap(portNames(i))) Or Not New Globals.PortMap(portNames(i)).IsMappable)
                i = i + 1
            End While
            ' All remaining ports were skipped, so the loop ends rather than indexing past the
            ' array.
            If i > portNames.Length - 1 Then
                Exit For
            End If

            curPortName = portNames(i)
            ' The port map is found by name in the current configuration, so the default driver
            ' comes from what the user mapped, not from the device.
            curPortIndex = currentConfig.GetPortMapIndex(curPortName)
            curPortmap = New Globals.PortMap(currentConfig.portMappings(curPortIndex))

            curDrvFileName = curPortmap.portDefaultDriver.strVendor + "_" + curPortmap.portDefaultDriver.strDevice + "_" + curPortmap.portDefaultDriver.strRevision
            Dim drvRev As Revision

            ' The Revision comes straight from the port's default driver rather than from a search
            ' of the driver tree. The same duplicate and Nothing checks then apply.
            drvRev = curPortmap.portDefaultDriver.GetRevision


            isExist = False
            For Each listedName As String In fileList
                If listedName = curDrvFileName Then
                    isExist = True
                End If
            Next
            If Not isExist Then
                If Not drvRev Is Nothing Then
                    fileList.Add(curDrvFileName)
                    DrvsVersions.Add(curDrvFileName, drvRev)
                End If
            End If
        Next


        ' Each collected driver is written once, with its Revision and the configuration file
        ' name.
        For Each listedName As String In fileList
            SaveDriverInUseForCurConfiguration(listedName, DrvsVersions(listedName), fileName)
        Next
    End Sub

    ''' <summary>
    ''' Matches vendor, device and revision names exactly, one level at a time. It returns the first
    ''' match and Nothing if any level has no match.
    ''' </summary>
    Private Function getDriverRevision(ByVal cmd As Command) As Revision

        Dim curVendor As String
        Dim curDevice As String
        Dim curRev As String


        curVendor = cmd.GetVendor
        curDevice = cmd.GetDevice
        curRev = cmd.GetRevision

        Dim Vendors As List(Of Vendor) = Drivers.GetInstance.GetVendors()
        Dim Devices As List(Of Device)
        Dim Revisions As List(Of Revision)

        For Each v As Vendor In Vendors
            Devices = v.Devices
            If v.Name = curVendor Then
                For Each d As Device In Devices
                    Revisions = d.Revisions
                    If d.Name = curDevice Then
                        For Each r As Revision In Revisions

                            If r.Name = curRev Then
                                Return r
                            End If
                        Next
                    End If
                Next
            End If
        Next

        Return Nothing

    End Function
    ''' <summary>
    ''' Expects a driver file name of the form vendor_device_revision.extension and reports whether
    ''' that revision is installed. For "A_B_1.0.drv" the third part "1.0.drv" is cut at its last
    ''' dot, giving revision "1.0".
    ''' </summary>
    Private Function IsDriverExist(ByVal curDrvFileName As String) As Boolean
        Dim curVendor As String
        Dim curDevice As String
        Dim curRev As String
        Dim arg() As String = curDrvFileName.Split(CType("_", Char))
        curVendor = arg(0)
        curDevice = arg(1)
        Dim Vendors As List(Of Vendor)
        Try
            ' With no third part, or a third part without a dot, Substring or the index throws,
            ' and control goes to the Catch.
            curRev = arg(2).Substring(0, arg(2).LastIndexOf("."))

            Vendors = Drivers.GetInstance().GetVendors()
        Catch
            MsgBox("Your project file contains unvalid driver file")
            ' A malformed name is reported to the user and then treated as existing, so the caller
            ' does not go on to handle it as a missing driver.
            Return True
        End Try

        Dim Devices As List(Of Device)
        Dim Revisions As List(Of Revision)

        For Each v As Vendor In Vendors
            Devices = v.Devices
            If v.Name = curVendor Then
                For Each d As Device In Devices
                    Revisions = d.Revisions
                    If d.Name = curDevice Then
                        For Each r As Revision In Revisions

                            If r.Name = curRev Then
                                Return True
                            End If
                        Next
                    End If
                Next
            End If
        Next

        Return False
    End Function


    ''' <summary>
    ''' Builds a fresh Configuration for the RC8IR type and applies it the same way a loaded file is
    ''' applied. It then loads the configuration's special macros into the device and rebuilds the
    ''' special macro list.
    ''' </summary>
    Private Sub LoadDefaultConfiguration()
        currentConfig = New Configuration()

        currentConfig.deviceProps.Type = Globals.DeviceTypes.RC8IR
        ' SetDeviceTypeByConfiguration runs both before and after the buttons are applied, the
        ' same order LoadConfiguration uses.
        SetDeviceTypeByConfiguration()

        SetButtonsByConfiguration()
        SetDeviceTypeByConfiguration()


        RCDevice.GetInstance().LoadSpecialMacros(currentConfig.specialMacros)

        BuildSpecialMacrosList()

    End Sub

    ''' <summary>
    ''' Returns False if the file cannot be read or the user declines the device mismatch warning.
    ''' In both cases currentConfig is left as it was. Returns True after the file has been fully
    ''' applied.
    ''' </summary>
    Private Function LoadConfiguration(ByVal fileName As String) As Boolean

        Dim deviceCanLoadOtherDeviceFile As Boolean = True

        Dim loadedConfig As New Configuration


        ' This instance is replaced at once by the current configuration; it only serves to hold
        ' the rollback value.
        Dim prevConfig As New Configuration 'for saving previous data

        Dim deviceType As DeviceTypes

        If Configuration.Load(loadedConfig, fileName) Then

            ' The old configuration is kept so that a declined warning can restore it. Nothing has
            ' been pushed to RCDevice yet, so restoring currentConfig is enough.
            prevConfig = currentConfig

            currentConfig = loadedConfig

            ' With no communication method selected, any file is accepted without a check.
            If Not currentConn.ProtocolType = CommunicationMethods.No_Communication Then

                ' For a connected RC-6 family model, a file is accepted in the RC-2 and RC-52
                ' branches or when it also names RC-6, and refused when it names both RC-6 and SV.
                ' With "RC-63" connected, an "RC-62" file reaches the final branch and is
                ' accepted. An "SV-551" file does not contain "RC-6", so it is refused and the
                ' warning is shown.
                If currentDeviceDetail.model.Contains("RC-6") And (Not currentDeviceDetail.model.Equals("SL-14")) Then
                    If currentConfig.deviceProps.Name.Contains("RC-6") And currentConfig.deviceProps.Name.Contains("SV") Then
                        deviceCanLoadOtherDeviceFile = False
                    ElseIf currentDeviceDetail.model.Contains("RC-2") And currentConfig.deviceProps.Name.Contains("RC-2") Then
                        deviceCanLoadOtherDeviceFile = True
                    ElseIf currentDeviceDetail.model.Contains("RC-52") And currentConfig.deviceProps.Name.Contains("RC-52") Then
                        deviceCanLoadOtherDeviceFile = True
                    Else
                        deviceCanLoadOtherDeviceFile = False
                        If currentDeviceDetail.model.Contains("RC-6") And currentConfig.deviceProps.Name.Contains("RC-6") Then
                            deviceCanLoadOtherDeviceFile = True
                        Else
                            deviceCanLoadOtherDeviceFile = False
                        End If
                    End If
                Else


                    ' For other connected models, the file's device name must contain the model
                    ' string, so connected "SV-551" accepts an "SV-551" file.
                    If currentConfig.deviceProps.Name.Contains(currentDeviceDetail.model) Then
                        deviceCanLoadOtherDeviceFile = True
                    Else
                        deviceCanLoadOtherDeviceFile = False
                    End If
                End If

            Else
                deviceCanLoadOtherDeviceFile = True
            End If

            If deviceCanLoadOtherDeviceFile Then
            Else

                ' Only Yes continues. No and Cancel both restore the previous configuration and
                ' return False.
                If MsgBox("Warning !!  Loading configuration file from other device can cause errors." & ControlChars.CrLf & "Are you sure you want to continue ?", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then


                Else

                    currentConfig = prevConfig
                    Return False

                End If

            End If

            ' A device type that is not in devicePropertiesList is replaced with SV551, so the
            ' steps below always work with a known type.
            Dim ExistDeviceProp As Boolean = False
            For Each dp As DeviceProperties In devicePropertiesList
                If currentConfig.deviceProps.Type = dp.Type Then
                    ExistDeviceProp = True
                    Exit For
                End If
            Next
            If Not ExistDeviceProp Then
                currentConfig.deviceProps.Type = Globals.DeviceTypes.SV551
            End If

            ' The file's setup is installed first. The next step replaces it with the setup
            ' derived from the device type, unless the file path contains the temporary-folder
            ' marker.
            RCDevice.GetInstance().CurrentConfigurationSetup = loadedConfig.deviceConfigurationSetup

            If Not fileName.Contains("TelvilorTempFolder") Then
                DeviceTypeToConfigurationSetup(currentConfig.deviceProps.Type)
            End If

            ' The device properties read from the file are rebuilt from GetDeviceType. When that
            ' type is UNKNOWN, the setup is reinitialised and the properties come from the setup's
            ' device type instead.
            deviceType = GetDeviceType()
            Dim dv1 = New DeviceProperties(deviceType)
            If dv1.Type = DeviceTypes.UNKNOWN Then
                ConfigurationSetupInit()
                currentConfig.deviceProps = GetDeviceProperties(RCDevice.GetInstance().CurrentConfigurationSetup._deviceType)
            Else
                currentConfig.deviceProps = dv1
            End If


            ' Runs only after deviceProps is final, because both helpers read currentConfig.
            SetDeviceTypeByConfiguration()
            SetButtonsByConfiguration()
            SetDeviceTypeByConfiguration()

            ' loadedConfig and currentConfig are now the same object. The defaults added here
            ' therefore reach both currentConfig and the special macro list handed to RCDevice
            ' just below.
            BuildSpecialMacroListNewVersion(loadedConfig)

            RCDevice.GetInstance().SpecialMacros = loadedConfig.specialMacros
            RCDevice.GetInstance().RC4In1Macros = loadedConfig.rc4Macros

            RCDevice.GetInstance().RC4In2Macros = loadedConfig.rc4In2Macros

            RCDevice.GetInstance().MonitorEventsMacros = loadedConfig.monitorEventsMacros

            ' Tree nodes are paired with macros by position, so node i must belong to macro i and
            ' there must be at least as many nodes as macros.
            If Not RCDevice.GetInstance.MonitorEventsMacros Is Nothing And Not treeViewMonitorEventsMacros.Nodes.Count = 0 Then
                For i As Integer = 0 To RCDevice.GetInstance.MonitorEventsMacros.Count - 1
                    treeViewMonitorEventsMacros.Nodes(i).Tag = RCDevice.GetInstance.MonitorEventsMacros(i)
                Next
            End If


            RCDevice.GetInstance().ScheduleTaskList = loadedConfig.schedulTaskList
            RCDevice.GetInstance().DeviceWebSettings = loadedConfig.deviceWebSettings
            RCDevice.GetInstance.AnswersCommandList = loadedConfig.answersCommandList
            RCDevice.GetInstance.VolumeControlType = loadedConfig.volumeControlType
            RCDevice.GetInstance().DeviceWebSettings = loadedConfig.deviceWebSettings
            BuildSpecialMacrosList()

            ' In Visual Basic a string compares equal to Nothing when it is Nothing or empty. In
            ' either case a fixed master/slave setup is installed so the later steps have a master
            ' name.
            If RCDevice.GetInstance.CurrentConfigurationSetup._masteDevice = Nothing Then
                Dim setup As Globals.ConfigurationSetupStructure
                setup._masteDevice = "SV-551"
                setup._slaveDevice = "RC-63DL"
                setup._standAloneDevice = "RC-63DL"
                setup._isMasterSlaveConfiguration = True
                setup._isStandAloneConfiguration = False
                RCDevice.GetInstance().CurrentConfigurationSetup = setup

            End If


            ' RC-2 and RC-52 files hide the LCD controls and disable button lighting and firmware
            ' loading. RC-52 keeps time change and scheduling and allows 8 commands per macro.
            If currentConfig.deviceProps.Name.Contains("RC-2") Or currentConfig.deviceProps.Name.Contains("RC-52") Then
                lcd1.Visible = False
                lcd2.Visible = False

                chbxChangeTime.Visible = False
                SchedulingToolStripMenuItem.Visible = False
                If currentConfig.deviceProps.Name.Contains("RC-2") Then
                    Globals.MAX_COMMANDS_IN_MACRO = 4 '3 commands and macro answer
                Else
                    Globals.MAX_COMMANDS_IN_MACRO = 8
                    chbxChangeTime.Visible = True
                    SchedulingToolStripMenuItem.Visible = True
                End If
                ShowButtonLightingToolStripMenuItem.Enabled = False

                LoadFWToolStripMenuItem.Enabled = False
                ' The volume control menu is only disabled here, never re-enabled, so it stays
                ' disabled after an SL-14 file until something else turns it back on.
                If currentConfig.deviceProps.Name.Contains("SL-14") Then
                    VolumeControlPropertiesToolStripMenuItem.Enabled = False
                End If
            Else

                If Globals.ENABLED_ADVANCED_FEATURES Then
                    chbxChangeTime.Visible = True
                    SchedulingToolStripMenuItem.Visible = True
                Else
                    chbxChangeTime.Visible = False
                    SchedulingToolStripMenuItem.Visible = False
                End If

                ' LCD controls are shown for every other family except WP-500 and SL-14RC.
                If Not currentConfig.deviceProps.Name.Contains("WP-500") And Not currentConfig.deviceProps.Name.Contains("SL-14RC") Then
                    lcd1.Visible = True
                    lcd2.Visible = True
                Else
                    lcd1.Visible = False
                    lcd2.Visible = False
                End If

                ' Every family outside RC-2 and RC-52 uses a single limit of 255 commands per
                ' macro.
                Globals.MAX_COMMANDS_IN_MACRO = 255
                ShowButtonLightingToolStripMenuItem.Enabled = False

                LoadFWToolStripMenuItem.Enabled = True
                If currentConfig.deviceProps.Name.Contains("SL-14") Then
                    VolumeControlPropertiesToolStripMenuItem.Enabled = False
                End If
            End If


            Return True


        Else
            ' Configuration.Load failed. currentConfig and RCDevice are untouched.
            Return False
        End If

    End Function

    ''' <summary>
    ''' The setup derived from the device type is stored on RCDevice, and the value RCDevice returns
    ''' is stored on currentConfig, so both hold the same setup.
    ''' </summary>
    Private Sub DeviceTypeToConfigurationSetup(ByVal devType As DeviceTypes)

        RCDevice.GetInstance().CurrentConfigurationSetup = GetConfigurationSetup(devType)
        currentConfig.deviceConfigurationSetup = RCDevice.GetInstance().CurrentConfigurationSetup

    End Sub

    ''' <summary>
    ''' The has* flags record which special macro types the file already has, so the defaults added
    ''' below never duplicate them.
    ''' </summary>
    Private Sub BuildSpecialMacroListNewVersion(ByVal config As Configuration)
        Dim hasAllOn As Boolean = False
        Dim hasAllOff As Boolean = False
        Dim hasStartup As Boolean = False
        Dim hasInactivity As Boolean = False
        Dim hasLctSwitch As Boolean = False
        Dim hasCustomMacro As Boolean = False
        Dim hasSet As Boolean = False
        Dim hasGet As Boolean = False
        Dim hasDigitalIn As Boolean = False
        Dim hasMonitorEvents As Boolean = False


        'if statup exist - disable add
        If Not config.specialMacros Is Nothing Then
            ' A single CUSTOM1 macro is enough to mark custom macros as present, and that stops
            ' all five custom macros from being added below.
            For Each macro As RCMacro In config.specialMacros
                Select Case macro.Type
                    Case MacroTypes.ALL_OFF
                        hasAllOff = True
                    Case MacroTypes.ALL_ON
                        hasAllOn = True
                    Case MacroTypes.STARTUP
                        hasStartup = True
                    Case MacroTypes.INACTIVITY
                        hasInactivity = True
                    Case MacroTypes.CUSTOM1
                        hasCustomMacro = True
                    Case MacroTypes.LCT_SWITCH
                        hasLctSwitch = True
                    Case MacroTypes.GET1
                        hasGet = True
                    Case MacroTypes.SET1
                        hasSet = True
                    Case MacroTypes.MONITOR_EVENT1
                        hasMonitorEvents = True
                    Case MacroTypes.DIGITAL_IN
                        hasDigitalIn = True

                End Select
            Next

        Else
            ' A file without special macros gets an empty list so that the Add calls below can
            ' run.
            config.specialMacros = New List(Of RCMacro)
        End If

        ' SL-14RC shows the monitor events and special macro tabs and drops both RC4 tabs. Every
        ' other device loses the monitor events tab.
        If config.deviceProps.Name.Contains("SL-14RC") Then
            If Not tabsDevice.TabPages.Contains(tabDeviceMonitorEvents) Then
                tabsDevice.TabPages.Add(tabDeviceMonitorEvents)
            End If
            If Not tabsDevice.TabPages.Contains(tabDeviceSpecialMacros) Then
                tabsDevice.TabPages.Add(tabDeviceSpecialMacros)
            End If
            If tabsDevice.TabPages.Contains(tabDeviceRC4_1) Then
                tabsDevice.TabPages.Remove(tabDeviceRC4_1)
            End If
            If tabsDevice.TabPages.Contains(tabDeviceRC4_2) Then
                tabsDevice.TabPages.Remove(tabDeviceRC4_2)
            End If

        Else
            tabsDevice.TabPages.Remove(tabDeviceMonitorEvents)
        End If

        ' These families get default special macros. "SL" matches every SL model, including
        ' SL-14RC.
        If config.deviceProps.Name.Contains("RC-62") Or config.deviceProps.Name.Contains("RC-63") Or config.deviceProps.Name.Contains("RC-52") Or config.deviceProps.Name.Contains("SV") Or config.deviceProps.Name.Contains("SL") Or config.deviceProps.Name.Contains("WP-500") Then
            ' STARTUP is added only when the file has neither STARTUP nor INACTIVITY, so a file
            ' holding only INACTIVITY gets no STARTUP.
            If Not hasStartup And Not hasInactivity Then
                config.specialMacros.Add(New RCMacro(MacroTypes.STARTUP))
            End If

            ' INACTIVITY, ALL_ON and ALL_OFF defaults are added only with advanced features
            ' enabled or for RC-52.
            If Globals.ENABLED_ADVANCED_FEATURES Or config.deviceProps.Name.Contains("RC-52") Then
                If Not hasInactivity Then
                    config.specialMacros.Add(New RCMacro(MacroTypes.INACTIVITY))
                End If
                If Not hasAllOn Then
                    ' ALL_ON is skipped when the list already has an ALL_ON macro, and
                    ' ALL_OFF when it has an ALL_OFF macro.
                    config.specialMacros.Add(New RCMacro(MacroTypes.ALL_ON))
                End If
                If Not hasAllOff Then
                    config.specialMacros.Add(New RCMacro(MacroTypes.ALL_OFF))
                End If

            End If

            If Globals.ENABLED_ADVANCED_FEATURES Then
                ' The five custom macros are added as one block, and never for RC-52 or the RC6263
                ' types.
                If Not config.deviceProps.Name.Contains("RC-52") And Not config.deviceProps.Type = Globals.DeviceTypes.RC6263 And Not config.deviceProps.Type = Globals.DeviceTypes.RC6263E And Not hasCustomMacro Then


                    config.specialMacros.Add(New RCMacro(MacroTypes.CUSTOM1))
                    config.specialMacros.Add(New RCMacro(MacroTypes.CUSTOM2))
                    config.specialMacros.Add(New RCMacro(MacroTypes.CUSTOM3))
                    config.specialMacros.Add(New RCMacro(MacroTypes.CUSTOM4))
                    config.specialMacros.Add(New RCMacro(MacroTypes.CUSTOM5))
                End If
            End If

            If Not config.deviceProps.Name.Contains("SV-552") And Not config.deviceProps.Name.Equals("SL-1") And Not config.deviceProps.Name.Contains("SL-12") Then

                ' The tabs are removed by page count, which assumes the RC4 tabs come after the
                ' ones kept. With four pages both RC4 tabs go, and with three only RC4_1 goes.
                If (tabsDevice.TabPages.Count = 4) Then
                    tabsDevice.TabPages.Remove(tabDeviceRC4_2)
                    tabsDevice.TabPages.Remove(tabDeviceRC4_1)
                ElseIf (tabsDevice.TabPages.Count = 3) Then
                    tabsDevice.TabPages.Remove(tabDeviceRC4_1)
                End If

            End If

        Else
            ' Families without special macros also lose the special macros tab, again chosen by
            ' page count.
            If (tabsDevice.TabPages.Count = 2) Then
                tabsDevice.TabPages.Remove(tabDeviceSpecialMacros)
            ElseIf (tabsDevice.TabPages.Count = 3) Then
                tabsDevice.TabPages.Remove(tabDeviceRC4_1)

                tabsDevice.TabPages.Remove(tabDeviceSpecialMacros)
            ElseIf (tabsDevice.TabPages.Count = 4) Then
                tabsDevice.TabPages.Remove(tabDeviceRC4_2)
                tabsDevice.TabPages.Remove(tabDeviceRC4_1)

                tabsDevice.TabPages.Remove(tabDeviceSpecialMacros)
            End If
        End If

        ' DIGITAL_IN is added for SL-14RC after the tab handling, unless the file already has one.
        If config.deviceProps.Name.Contains("SL-14RC") And Not hasDigitalIn Then
            config.specialMacros.Add(New RCMacro(MacroTypes.DIGITAL_IN))
        End If
    End Sub


    ''' <summary>
    ''' When no stored entry has a visualIndex above 0, entry i is placed on button i in order.
    ''' Otherwise each entry goes to the button given by its own visualIndex. Labels are refreshed
    ''' once, after every button is set.
    ''' </summary>
    Private Sub SetButtonsByConfiguration()
        Dim isArrangeButtons As Boolean = True

        For i As Integer = 0 To MAX_BUTTON_COUNT - 1
            If currentConfig.buttons(i).visualIndex > 0 Then
                isArrangeButtons = False
                Exit For
            End If
        Next

        For i As Integer = 0 To MAX_BUTTON_COUNT - 1
            Dim currentButton As RCButton
            Dim logicalIndex As Integer
            Dim visualIndex As Integer

            If (isArrangeButtons) Then
                logicalIndex = i + 1
                visualIndex = i + 1
            Else
                logicalIndex = currentConfig.buttons(i).logicalIndex
                visualIndex = currentConfig.buttons(i).visualIndex
            End If

            If visualIndex > 0 Then
                ' visualIndex is 1-based, so entry visualIndex 3 goes to button 2. Entries with a
                ' visualIndex of 0 or below are skipped and those buttons keep their current
                ' macros.
                currentButton = RCDevice.GetInstance.GetButton(CByte(visualIndex - 1))
                If Not currentButton Is Nothing Then

                    ' Existing macros are cleared first, so the stored list replaces the button's
                    ' macros instead of being appended to them.
                    currentButton.ClearMacros()
                    currentButton.SetMacros(RCMacro.RCMacroListFromCommandsList(currentConfig.buttons(i).macros))
                    currentButton.SetMode(currentConfig.buttons(i).mode)
                    currentButton.MacrosCount = currentConfig.buttons(i).macrosCount
                    currentButton.StartAfter = currentConfig.buttons(i).startAfter
                    currentButton.RepeatEvery = currentConfig.buttons(i).repeatEvery

                    'NewStyle
                    Select Case RCDevice.GetInstance.CurrentConfigurationSetup._standAloneDevice
                        ' With a WP-500 standalone setup, the first four entries get fixed labels
                        ' chosen by the entry index i, not by visual position. Later entries keep
                        ' their current labels.
                        Case "WP-500"
                            Select Case i
                                Case 0
                                    currentButton.SetLabel("On\Off")
                                Case 1
                                    currentButton.SetLabel("PC1")
                                Case 2
                                    currentButton.SetLabel("PC2")
                                Case 3
                                    currentButton.SetLabel("Video")
                            End Select
                        Case Else
                            ' Every other setup takes the label stored in the configuration entry.
                            currentButton.SetLabel(currentConfig.buttons(i).name)
                    End Select

                End If
            End If
        Next

        RefreshButtonLabels()
    End Sub

    ''' <summary>
    ''' Pushes currentConfig.deviceProps to SetDeviceType, so it must be called after currentConfig
    ''' has been replaced.
    ''' </summary>
    Private Sub SetDeviceTypeByConfiguration()
        SetDeviceType(currentConfig.deviceProps)
    End Sub

End Class
