' Builds and runs a modal dialog that moves a device configuration between the application and the
' hardware, and also builds the device's text script. ShowDialog stores the requested action
' before the form loads. Load then copies frmMain.currentConfig into _config, and the Shown
' handler runs the read or write on the UI thread. Each stage writes one padded status line into
' rtbStatus, and the run stops at the first failing stage. CreateConfigScript is separate: it
' assembles :DRIVERS, :PROGRAM and :TRIGGERS sections from frmMain state and the RCDevice
' singleton, then either sends the text to the device or saves it to disk.
Imports System.Text

Public Class ConfigurationTransferDlg
    ''' <summary>
    ''' Selects the work done when the dialog is shown; ACTION_TEST only changes the title, because
    ''' AutoRun dispatches on the other two values alone.
    ''' </summary>
    Public Enum TransferActions
        ACTION_DOWNLOAD = 0
        ACTION_UPLOAD = 1
        ACTION_TEST = 2
    End Enum

    ''' <summary>
    ''' Replaced on Load by frmMain.currentConfig; the read and write paths take portMappings and
    ''' deviceProps from it.
    ''' </summary>
    Private _config As New Configuration
    ''' <summary>
    ''' Set by the ShowDialog overload before the form is shown, and read by AutoRun.
    ''' </summary>
    Private _ta As TransferActions

    ''' <summary>
    ''' This button is enabled only once AutoRun has finished. It always reports OK, whether or not
    ''' a stage failed.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    ''' <summary>
    ''' Resets the status box, hides the progress bar and disables Close until the transfer
    ''' completes; _config is picked up here, after ShowDialog has already stored the action.
    ''' </summary>
    Private Sub ConfigurationTransferDlg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        rtbStatus.Clear()
        rtbStatus.Text = String.Empty
        prb1.Visible = False
        btnClose.Enabled = False
        _config = frmMain.currentConfig
    End Sub
    ''' <summary>
    ''' Runs on Shown rather than Load, so the form is visible before the blocking device calls
    ''' start. The step methods return no result, so afterwards the bar is hidden and Close is
    ''' enabled whatever the outcome.
    ''' </summary>
    Private Sub AutoRun(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        If _ta = TransferActions.ACTION_DOWNLOAD Then
            DownloadConfiguration()
        ElseIf _ta = TransferActions.ACTION_UPLOAD Then
            UploadConfiguration()
        End If

        prb1.Visible = False
        btnClose.Enabled = True
    End Sub
    ''' <summary>
    ''' Use this overload rather than the base ShowDialog: it records the action AutoRun dispatches
    ''' on and sets the title. Calling the base one leaves _ta at its default value 0, which is
    ''' ACTION_DOWNLOAD.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal ta As TransferActions) As System.Windows.Forms.DialogResult
        _ta = ta
        If _ta = TransferActions.ACTION_DOWNLOAD Then
            Me.Text = "Read Configuration"
        ElseIf _ta = TransferActions.ACTION_UPLOAD Then
            Me.Text = "Write Configuration"
        Else
            Me.Text = "Transfer Configuration"
        End If
        Return MyBase.ShowDialog()
    End Function
    ''' <summary>
    ''' Builds the full device script and either sends it as Script.ini or, when
    ''' frmMain.IsScriptSavingFlag is set, writes script.ini into a directory held by frmMain. p
    ''' only supplies the button count and defaults to RC8IR properties when Nothing; model checks
    ''' use frmMain.currentConfig instead. On a send failure it sets frmMain's error message, clears
    ''' its validation flag, advances its progress bar by 15 and returns False.
    ''' </summary>
    Public Function CreateConfigScript(ByVal p As Globals.DeviceProperties) As Boolean
        'write config to the device
        Dim nTxtLength As Integer = 32 'text length
        Dim i As Integer
        ' The first two are alternative keypad driver lines chosen by model name; strKeypadLCD is
        ' the keypad argument prefix used in Set_Button_Hold calls.
        Dim strKeypadLCD1 As String = "RC_Keypad = Keypad:2:1"
        Dim strKeypadLCD2 As String = "RC_Keypad = Keypad:1:1"
        Dim strKeypadLCD As String = "RC_Keypad," '' buttons
        Dim strKnob As String = "Master_Knob = Knob:1:1"
        Dim currentPort As Integer
        prb1.Visible = True
        Dim portInfo() As String
        Dim RcBtn As RCButton

        If p Is Nothing Then p = New Globals.DeviceProperties(Globals.DeviceTypes.RC8IR)
        Dim nButtonsCount As Integer = p.ButtonsCount
        Dim strDevicesNames() As String = Globals.GetPortNamesSorted
        Dim strDevicesNames2() As String = {}
        Dim outPortsPerFamily() As Integer = {}  ' extra devices on out ports of device

        If _config.deviceProps.Family = Globals.DeviceFamilies.RC84 Then
            outPortsPerFamily = {0, 1, 2}
        Else
            outPortsPerFamily = {0, 1}
        End If

        Dim sbConfigTxt As New StringBuilder ' config text
        sbConfigTxt.Append(vbCrLf)
        sbConfigTxt.Append(":DRIVERS" & vbCrLf)
        ' These are substring tests on the model name, so one test matches every model containing
        ' that token; the exclusion sends the one listed model to the second keypad line.
        If frmMain.currentConfig.deviceProps.Name.Contains("SV") Or (frmMain.currentConfig.deviceProps.Name.Contains("SL") And Not frmMain.currentConfig.deviceProps.Name.Contains("SL-14RC")) Then
            ' SV buttons ID
            sbConfigTxt.Append(strKeypadLCD1 & vbCrLf)
        Else
            ' SL buttons ID
            sbConfigTxt.Append(strKeypadLCD2 & vbCrLf)
        End If
        ' Adds the IR input driver only for the models tested here; the last test must match the
        ' whole name exactly, not as a substring.
        If frmMain.currentConfig.deviceProps.Name.Contains("SV-552") Or frmMain.currentConfig.deviceProps.Name.Contains("SL-12") Or frmMain.currentConfig.deviceProps.Name.Equals("SL-1") Then
            sbConfigTxt.Append("IR_IN_1=IR_IN:1:1" & vbCrLf)
        End If

        ' The knob driver line is added only for the one model tested here; that model also gets
        ' knob_offset and the knob trigger handling further down.
        If frmMain.currentConfig.deviceProps.Name.Contains("SL-14RC") Then
            ' Knob ID
            sbConfigTxt.Append(strKnob & vbCrLf)
        End If
        ' Copies valid, mappable names from strDevicesNames into strDevicesNames2, starting at
        ' index 1, so element 0 is never taken. The GoTo advances i past each rejected name within
        ' the same iteration, and the i <= Length - 1 guard stops it at the end. Example: with {x,
        ' A, B, C} and B rejected, iteration 1 keeps A; iteration 2 jumps i to 3 and keeps C; the
        ' For then steps to 4 and ends.
        Dim t As Integer = 0
        For i = 1 To strDevicesNames.Length - 1
RE:
            If i <= strDevicesNames.Length - 1 AndAlso (Not Globals.IsDevicePortValid(frmMain.currentConfig.deviceProps, New Globals.PortMap(strDevicesNames(i))) Or Not New Globals.PortMap(strDevicesNames(i)).IsMappable) Then
                i = i + 1
                GoTo RE
            End If

            ' After skipping past the end, i is out of range, so this check prevents an append;
            ' resizing by one per kept name keeps the array length equal to t.
            If strDevicesNames.Length - 1 >= i Then
                Array.Resize(strDevicesNames2, t + 1)
                strDevicesNames2(t) = strDevicesNames(i)
                t = t + 1
            End If
        Next
        Dim str, portLine As String
        ' Each kept name becomes one driver line, tested in this order: POWER, KEYPAD_LCD, any
        ' name not starting with RS, then RS names. For example, POWER_AMP gives
        ' POWER_AMP=POWER_AMP:1:1. KEYPAD_LCD_1 gives KEYPAD_LCD_1=LCD:2:1 when the model name
        ' passes the substring test and LCD:1:1 otherwise.
        For Each str In strDevicesNames2
            portLine = str
            Dim buf() As String = portLine.Split("_")
            If str.StartsWith("POWER") Then
                sbConfigTxt.Append(String.Concat(str, "=", buf(0), "_", buf(1), ":1:1" & vbCrLf))
            ElseIf str.StartsWith("KEYPAD_LCD") Then
                If frmMain.currentConfig.deviceProps.Name.Contains("SV") Or frmMain.currentConfig.deviceProps.Name.Contains("SL") Then
                    sbConfigTxt.Append(String.Concat(str, "=", buf(1), ":2:", buf(2), vbCrLf))
                Else
                    sbConfigTxt.Append(String.Concat(str, "=", buf(1), ":1:", buf(2), vbCrLf))
                End If
            ElseIf Not str.StartsWith("RS") Then
                ' All parts but the last form the driver, and the last part is its index. IR_1
                ' gives IR_1=IR:1:1, a three-part A_B_2 gives A_B_2=A_B:1:2, and SWITCHER gives
                ' SWITCHER=SWITCHER:1:1. A name with four or more parts produces no line.
                If buf.Length = 3 Then
                    sbConfigTxt.Append(String.Concat(str, "=", buf(0), "_", buf(1), ":1:", buf(2), vbCrLf))
                ElseIf buf.Length = 2 Then
                    sbConfigTxt.Append(String.Concat(str, "=", buf(0), ":1:", buf(1), vbCrLf))
                ElseIf buf.Length = 1 Then
                    sbConfigTxt.Append(str & "=" & buf(0) & ":1:1" & vbCrLf)
                End If
            ElseIf Not str.StartsWith("RS4") Then
                ' driver initiliarization
                sbConfigTxt.Append(str & "=Serial:1:" & buf(1) & vbCrLf)
            Else
                ' driver initiliarization
                sbConfigTxt.Append(str & "=Serial:1:4" & vbCrLf)
            End If
        Next
        ' The program section holds per-button declarations, shared variables, the startup macro
        ' and, with advanced features, the schedule macros.
        sbConfigTxt.Append(vbCrLf & ":PROGRAM")

        ' Element 0 is written below as the startup macro, so this list must hold at least one
        ' macro.
        Dim rcSpecialMacros As List(Of RCMacro) = RCDevice.GetInstance().SpecialMacros

        ' Buttons are numbered from 1 in the script but fetched by zero-based index. A hold-mode
        ' button 3 with StartAfter 500 and RepeatEvery 200 gives
        ' Set_Button_Hold(RC_Keypad,3,500,200). A toggle button instead declares ToggleN and
        ' initialises it to 1.
        For i = 0 To nButtonsCount - 1
            currentPort = i + 1
            RcBtn = RCDevice.GetInstance().GetButton(currentPort - 1)
            If RcBtn.GetMode() = Globals.ButtonModes.MACRO_ON_HOLD Then
                sbConfigTxt.Append(vbCrLf & "Set_Button_Hold" & "(" & strKeypadLCD & currentPort.ToString & "," & RcBtn.StartAfter.ToString & "," & RcBtn.RepeatEvery.ToString & ")")
            ElseIf RcBtn.GetMode() = Globals.ButtonModes.MACRO_TOGGLE_STATES Then
                sbConfigTxt.Append(vbCrLf & "Declare Toggle" & currentPort.ToString & vbCrLf & "Toggle" & currentPort.ToString & "=1")
            End If
            ' An IgnoreButtonN variable set to 0 is declared for every button only when advanced
            ' features are off.
            If Not Globals.ENABLED_ADVANCED_FEATURES Then
                sbConfigTxt.Append(vbCrLf & "Declare IgnoreButton" & currentPort.ToString & vbCrLf & "IgnoreButton" & currentPort.ToString & "=0")
            End If
        Next
        If frmMain.currentConfig.deviceProps.Name.Contains("SL-14RC") Then sbConfigTxt.Append(vbCrLf & "Declare knob_offset")
        ' Shared variables are declared once, after the per-button loop; MacroMutex starts at 0,
        ' and the text from frmMain.RegisterAlerts follows it.
        sbConfigTxt.Append(vbCrLf & "Declare MacroMutex")
        sbConfigTxt.Append(vbCrLf & "MacroMutex = 0")
        sbConfigTxt.Append(vbCrLf & frmMain.RegisterAlerts.ToString & vbCrLf)
        If frmMain.currentConfig.deviceProps.Name.Contains("SV-552") Or frmMain.currentConfig.deviceProps.Name.Contains("SL") Then
            sbConfigTxt.Append(vbCrLf & "Declare IRVal" & vbCrLf & "IRVal=0")
        End If

        sbConfigTxt.Append(frmMain.WriteStartupMacroScript(rcSpecialMacros(0).Commands))
        sbConfigTxt.Append(vbCr)

        System.Threading.Thread.Sleep(500)

        ' With advanced features on, schedule macros are appended. Non-empty scheduler text from
        ' Globals is saved under the GL folder of frmMain.mainDirectory and, unless only saving,
        ' sent as scheduler.ini. A failed send returns before Script.ini is ever sent.
        If Globals.ENABLED_ADVANCED_FEATURES Then
            sbConfigTxt.Append(frmMain.WriteScheduleMacrosScript(rcSpecialMacros))
            sbConfigTxt.Append(vbCr)
            If Not RCDevice.GetInstance.ScheduleTaskList Is Nothing Then
                If RCDevice.GetInstance.ScheduleTaskList.Count > 0 Then
                    frmMain.GetSchedulerScript()
                End If
            End If
            If Not Globals.MacroSchedulerTxtFile Is Nothing And Not Globals.MacroSchedulerTxtFile = "" Then
                ReDim portInfo(0)
                Dim buf2 As New StringBuilder
                buf2.Append(Globals.MacroSchedulerTxtFile)
                portInfo(0) = "scheduler.ini"
                System.IO.File.WriteAllText(frmMain.mainDirectory + "\GL\scheduler.ini", buf2.ToString)
                If Not frmMain.IsScriptSavingFlag AndAlso Not frmMain.SendingFileToDevice(portInfo, buf2, "Writing scheduler file ...") Then
                    frmMain.ProgressBar1.Increment(15)
                    frmMain.WriteMacroScriptErrorMessage = "Connection error - 001 (Process : sending scheduler file )" & vbCr & "Device is not answering, please check your device connection."
                    frmMain.WriteMacroScriptValidationFlag = False
                    Return False
                End If
            End If
        End If

        System.Threading.Thread.Sleep(500)

        ' One trigger block is written per button whose first macro has commands, so each button's
        ' macro list must be non-empty; buttons with no commands are left out.
        sbConfigTxt.Append(vbCrLf & vbCrLf & ":TRIGGERS" & vbCrLf)
        For i = 0 To nButtonsCount - 1
            currentPort = i + 1
            RcBtn = RCDevice.GetInstance().GetButton(currentPort - 1)
            Dim btnSpecificMacros As List(Of RCMacro)
            btnSpecificMacros = RcBtn.GetMacros()

            If btnSpecificMacros(0).Commands.Count > 0 Then
                ' On the knob model, reaching button 13 or 14 with commands writes the knob
                ' up/down macros instead and leaves the loop, so no higher-numbered button is
                ' visited.
                If Not ((currentPort = 13 Or currentPort = 14) And frmMain.currentConfig.deviceProps.Name.Contains("SL-14RC")) Then
                    sbConfigTxt.Append(frmMain.WriteMacroScript(currentPort))
                Else
                    sbConfigTxt.Append(frmMain.WriteKnobUpDownMacros(currentPort))
                    Exit For
                End If
            End If
        Next
        System.Threading.Thread.Sleep(500)

        ' add rc-4in1 trigger macros (SL-12)
        If frmMain.currentConfig.deviceProps.Name.Contains("SL-12") Then
            ' Each RC4 input macro list adds its trigger block only when the list is non-empty,
            ' using input number 1 or 2.
            If RCDevice.GetInstance.RC4In1Macros.Count > 0 Then
                sbConfigTxt.Append(frmMain.WriteRC4MacroScript(1).ToString)
            End If
            If RCDevice.GetInstance.RC4In2Macros.Count > 0 Then
                sbConfigTxt.Append(frmMain.WriteRC4MacroScript(2).ToString)
            End If
        End If
        ' Inactivity timeout macros are appended last, and only when advanced features are on.
        If Globals.ENABLED_ADVANCED_FEATURES Then
            sbConfigTxt.Append(vbCr)
            sbConfigTxt.Append(frmMain.WriteInactivityTimeOutMacrosScript(rcSpecialMacros))
        End If
        System.Threading.Thread.Sleep(500)
        ' The script is sent only when not saving and written to disk only when saving, so on
        ' success exactly one of the two happens.
        If Not frmMain.IsScriptSavingFlag Then
            'send the config file to the device
            If Not frmMain.SendConfigFile(sbConfigTxt, Globals.FileTypes.MAIN_SCRIPT, "Script.ini") Then
                frmMain.ProgressBar1.Increment(15)
                frmMain.WriteMacroScriptErrorMessage = "Connection error - 001 (Process : sending script file )" & vbCr & "Device is not answering, please check your device connection."
                frmMain.WriteMacroScriptValidationFlag = False
                Return False
            End If
        End If

        If frmMain.IsScriptSavingFlag Then
            System.IO.File.WriteAllText(frmMain.TelvilorRcConfig_2_Directory & "\\" & "script.ini", sbConfigTxt.ToString)
        End If
        Return True
    End Function
    ''' <summary>
    ''' Writes strData to FullPath, replacing any existing file. Returns True only when the write
    ''' and close complete without an exception; any exception yields False.
    ''' </summary>
    Public Function SaveTextToFile(ByVal strData As String, ByVal FullPath As String, Optional ByVal ErrInfo As String = "") As Boolean
        Dim bAns As Boolean = False
        Dim sw As System.IO.StreamWriter
        Dim ErrInfoMsg As String = ""
        Try
            sw = New System.IO.StreamWriter(FullPath)
            sw.Write(strData)
            sw.Close()
            bAns = True
        Catch Ex As Exception
            ErrInfo = Ex.Message
        End Try
        Return bAns
    End Function
    ''' <summary>
    ''' Reads the whole file at FullPath as text; on any exception the message is placed in the
    ''' ByRef ErrInfo for the caller.
    ''' </summary>
    Public Function GetFileContents(ByVal FullPath As String, Optional ByRef ErrInfo As String = "") As String
        Dim strContents As String
        Dim sr As System.IO.StreamReader
        Try
            sr = New System.IO.StreamReader(FullPath)
            strContents = sr.ReadToEnd()
            sr.Close()
            Return strContents
        Catch Ex As Exception
            ErrInfo = Ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes the configuration in a fixed order: erase the button configuration, then port maps,
    ''' macros, serial and Ethernet settings. Each stage prints a label padded with dots, then done
    ''' in blue or ERROR in red. The first failure returns at once, so later stages are not written
    ''' and Finished successfully never appears.
    ''' </summary>
    Private Sub UploadConfiguration()

        Dim nTxtLength As Integer = 32 'text length

        prb1.Visible = True
        '' write port map
        rtbStatus.SelectionColor = Color.Black
        rtbStatus.AppendText("* Writing configuration to device *" & vbCrLf & vbCrLf)

        rtbStatus.SelectionColor = Color.Black
        ' Example: "Initializing " is 13 characters, so 19 dots pad it to 32 before the space and
        ' the result, which lines up every stage's result.
        rtbStatus.AppendText("Initializing ".PadRight(nTxtLength, CType(".", Char)) & " ")
        If Not RCDevice.GetInstance().EraseButtonConfiguration() Then
            rtbStatus.SelectionColor = Color.Red
            rtbStatus.AppendText("ERROR" & vbCrLf)
            Return
        End If
        rtbStatus.SelectionColor = Color.Blue
        rtbStatus.AppendText("done" & vbCrLf)

        '' write ports maps

        rtbStatus.SelectionColor = Color.Black
        rtbStatus.AppendText("Writing port definitions ".PadRight(nTxtLength, CType(".", Char)) & " ")

        If Not RCDevice.GetInstance().WritePortMapsToDevice(_config.portMappings) Then
            rtbStatus.SelectionColor = Color.Red
            rtbStatus.AppendText("ERROR" & vbCrLf)
            Return
        End If
        rtbStatus.SelectionColor = Color.Blue
        rtbStatus.AppendText("done" & vbCrLf)

        '' write macros
        rtbStatus.SelectionColor = Color.Black
        rtbStatus.AppendText("Writing macros ".PadRight(nTxtLength, CType(".", Char)) & " ")
        Dim nButtonsCount As Integer = frmMain.GetCurrentDeviceProperties().ButtonsCount
        Dim outPortsPerFamily() As Integer = {}
        If _config.deviceProps.Family = Globals.DeviceFamilies.RC84 Then
            outPortsPerFamily = {0, 1, 2}
        Else
            outPortsPerFamily = {0, 1}
        End If
        ' Buttons are assigned by 1-based number, then one special macro per output port: 0 to 2
        ' on RC84 and 0 to 1 otherwise. The macro stage's done is printed only after both loops
        ' succeed.
        For i As Integer = 0 To nButtonsCount - 1
            Dim idx As Integer = i + 1
            If Not frmMain.AssignMacrosToButton(idx) Then
                rtbStatus.SelectionColor = Color.Red
                rtbStatus.AppendText("ERROR" & vbCrLf)
                Return
            End If
        Next
        For Each port As Integer In outPortsPerFamily
            If Not frmMain.AssignSpecialMacro(port) Then
                rtbStatus.SelectionColor = Color.Red
                rtbStatus.AppendText("ERROR" & vbCrLf)
                Return
            End If
        Next

        '' write serial
        rtbStatus.SelectionColor = Color.Blue
        rtbStatus.AppendText("done" & vbCrLf)
        rtbStatus.SelectionColor = Color.Black
        rtbStatus.AppendText("Writing serial settings ".PadRight(nTxtLength, CType(".", Char)) & " ")

        If Not RCDevice.GetInstance().WriteSerialSettingsToDevice(_config.portMappings) Then
            rtbStatus.SelectionColor = Color.Red
            rtbStatus.AppendText("ERROR" & vbCrLf)
            Return
        End If
        rtbStatus.SelectionColor = Color.Blue
        rtbStatus.AppendText("done" & vbCrLf)

        '' write ethernet
        rtbStatus.SelectionColor = Color.Black
        rtbStatus.AppendText("Writing Ethernet settings ".PadRight(nTxtLength, CType(".", Char)) & " ")

        If Not RCDevice.GetInstance().WriteEthernetSettingsToDevice(_config.portMappings) Then
            rtbStatus.SelectionColor = Color.Red
            rtbStatus.AppendText("ERROR" & vbCrLf)
            Return
        End If
        rtbStatus.SelectionColor = Color.Blue
        rtbStatus.AppendText("done" & vbCrLf)
        rtbStatus.SelectionColor = Color.Green

        rtbStatus.AppendText(vbCrLf & "Finished successfully")
    End Sub
    ''' <summary>
    ''' Reads the device configuration back into _config and the RCDevice singleton in the order
    ''' port definitions, macros, serial, Ethernet. It uses the same padded status lines and
    ''' first-failure return as the write path. The macro stage prints no ERROR, because its reads
    ''' are not checked for failure.
    ''' </summary>
    Private Sub DownloadConfiguration()

        Dim nTxtLength As Integer = 32 'text length

        prb1.Visible = True

        rtbStatus.SelectionColor = Color.Black
        rtbStatus.AppendText("* Reading configuration from device *" & vbCrLf & vbCrLf)

        '' read ports maps

        rtbStatus.SelectionColor = Color.Black
        rtbStatus.AppendText("Reading port definitions ".PadRight(nTxtLength, CType(".", Char)) & " ")

        ' Only ports listed for the current family are read. For any family other than these two
        ' the list stays empty, so no port definition is read, though the stage still prints done.
        Dim SupportedPorts As List(Of Globals.Ports) = New List(Of Globals.Ports)
        If frmMain.currentConfig.deviceProps.Family = Globals.DeviceFamilies.RC8 Then
            SupportedPorts.Add(Globals.Ports.RS232_1)
            SupportedPorts.Add(Globals.Ports.RS232_2)
            SupportedPorts.Add(Globals.Ports.RS485)
            SupportedPorts.Add(Globals.Ports.IR_1)
            SupportedPorts.Add(Globals.Ports.RELAY_1)
            SupportedPorts.Add(Globals.Ports.RELAY_2)
            SupportedPorts.Add(Globals.Ports.SWITCHER)
            SupportedPorts.Add(Globals.Ports.POWER_AMP)
            SupportedPorts.Add(Globals.Ports.KEYPAD_LCD_1)
            SupportedPorts.Add(Globals.Ports.KEYPAD_LCD_2)
            SupportedPorts.Add(Globals.Ports.IGNORE_BUTTON)
        ElseIf frmMain.currentConfig.deviceProps.Family = Globals.DeviceFamilies.VP23RC Then
            SupportedPorts.Add(Globals.Ports.RS232_1)
            SupportedPorts.Add(Globals.Ports.RS232_2)
            SupportedPorts.Add(Globals.Ports.IR_1)
            SupportedPorts.Add(Globals.Ports.IR_2)
            SupportedPorts.Add(Globals.Ports.IR_3)
            SupportedPorts.Add(Globals.Ports.RELAY_1)
            SupportedPorts.Add(Globals.Ports.RELAY_2)
            SupportedPorts.Add(Globals.Ports.RELAY_3)
            SupportedPorts.Add(Globals.Ports.RELAY_4)
            SupportedPorts.Add(Globals.Ports.ETH_1)
            SupportedPorts.Add(Globals.Ports.ETH_2)
            SupportedPorts.Add(Globals.Ports.ETH_3)
            SupportedPorts.Add(Globals.Ports.ETH_4)
            SupportedPorts.Add(Globals.Ports.ETH_5)
        End If
        ' For each local map whose port is supported, that port is read from the device. Exit For
        ' stops at the first match, and a Nothing result aborts the whole download.
        For Each portMap As Globals.PortMap In _config.portMappings
            For Each port As Globals.Ports In SupportedPorts
                If port = portMap.GetPort() Then
                    Dim readPort As Globals.PortMap = RCDevice.GetInstance().ReadPortMapFromDevice(port)
                    If readPort Is Nothing Then
                        rtbStatus.SelectionColor = Color.Red
                        rtbStatus.AppendText("ERROR" & vbCrLf)
                        Return
                    End If

                    '' merge data
                    ''''''' only if device as any Info/Vendor/Metadata
                    If Not (String.IsNullOrEmpty(readPort.portDescription) And String.IsNullOrEmpty(readPort.portDefaultDriver.strVendor) And String.IsNullOrEmpty(readPort.portDefaultDriver.strDevice) And String.IsNullOrEmpty(readPort.portDefaultDriver.strRevision)) Then

                        ' Device text replaces the four local fields together, and only when at
                        ' least one is non-empty on the device; so a port with no device metadata
                        ' keeps its local text, while a merge also copies empty device fields.
                        portMap.portDescription = readPort.portDescription
                        portMap.portDefaultDriver.strVendor = readPort.portDefaultDriver.strVendor
                        portMap.portDefaultDriver.strDevice = readPort.portDefaultDriver.strDevice
                        portMap.portDefaultDriver.strRevision = readPort.portDefaultDriver.strRevision
                    End If
                    Exit For
                End If
            Next
        Next
        rtbStatus.SelectionColor = Color.Blue
        rtbStatus.AppendText("done" & vbCrLf)
        '' read macros
        rtbStatus.SelectionColor = Color.Black
        rtbStatus.AppendText("Reading macros ".PadRight(nTxtLength, CType(".", Char)) & " ")

        Dim nButtonsCount As Integer = frmMain.GetCurrentDeviceProperties().ButtonsCount
        ' Negative button IDs are skipped.
        Dim btnIDs() As Integer = frmMain.GetButtonIDs()
        For Each rc_id As Integer In btnIDs
            If rc_id >= 0 Then
                frmMain.ReadMacrosFromButton(rc_id)
            End If
        Next
        For i As Integer = 41 To 42
            ' Each read is copied in place into the first SpecialMacros entry with the same Type;
            ' a read returning Nothing, or one with no matching Type, changes nothing.
            Dim specialMacro As RCMacro = RCDevice.GetInstance().ReadSpecialMacroFromButton(i)
            If (Not specialMacro Is Nothing) Then
                For Each macro As RCMacro In RCDevice.GetInstance().SpecialMacros
                    If (macro.Type = specialMacro.Type) Then
                        macro.CopyFromOther(specialMacro)
                        Exit For
                    End If
                Next
            End If
        Next
        rtbStatus.SelectionColor = Color.Blue
        rtbStatus.AppendText("done" & vbCrLf)
        '' read serial settings
        rtbStatus.SelectionColor = Color.Black
        rtbStatus.AppendText("Reading serial settings ".PadRight(nTxtLength, CType(".", Char)) & " ")
        Dim serialPorts As List(Of Globals.PortMap) = RCDevice.GetInstance().ReadSerialSettingsFromDevice()
        If serialPorts Is Nothing Then
            rtbStatus.SelectionColor = Color.Red
            rtbStatus.AppendText("ERROR" & vbCrLf)
            Return
        End If
        ' Serial parameters are matched by port name and rebuilt as a new SerialParams for every
        ' local map with that name; device ports with no local match are ignored.
        For Each portMap As Globals.PortMap In serialPorts
            For Each portMapLocal As Globals.PortMap In _config.portMappings
                If portMapLocal.portName = portMap.portName Then
                    portMapLocal.portSerialParameters = New Globals.SerialParams(portMap.portSerialParameters)
                End If
            Next
        Next
        rtbStatus.SelectionColor = Color.Blue
        rtbStatus.AppendText("done" & vbCrLf)
        '' read ethernet
        rtbStatus.SelectionColor = Color.Black
        rtbStatus.AppendText("Reading Ethernet settings ".PadRight(nTxtLength, CType(".", Char)) & " ")
        Dim eth As List(Of Globals.PortMap) = RCDevice.GetInstance().ReadEthernetSettingsFromDevice()
        If eth Is Nothing Then
            rtbStatus.SelectionColor = Color.Red
            rtbStatus.AppendText("ERROR" & vbCrLf)
            Return
        End If
        ' Ethernet parameters are matched by port name in the same way, each copied into a new
        ' EthernetPort for every local map with that name.
        For Each portMap As Globals.PortMap In eth
            For Each locPortMap As Globals.PortMap In _config.portMappings
                If locPortMap.portName = portMap.portName Then
                    locPortMap.portEthernetParameters = New Globals.EthernetPort(portMap.portEthernetParameters)
                End If
            Next
        Next
        rtbStatus.SelectionColor = Color.Blue
        rtbStatus.AppendText("done" & vbCrLf)
        rtbStatus.SelectionColor = Color.Green

        rtbStatus.AppendText(vbCrLf & "Finished successfully")

    End Sub
End Class
