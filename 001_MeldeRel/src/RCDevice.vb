''' <summary>
''' The configured device: its 48 buttons, the selected button, the special, RC-4 and monitor
''' macros and the other per-device settings the editor works on (Configuration is their saved
''' form). It also reads and writes them on the connected unit through CommSocket: the 457-byte
''' button records of Command.GetCommDataAssign for buttons and macros, and "#KEY value" /
''' "#KEY?" ASCII commands for port maps, serial and Ethernet settings and the panel lock.
''' </summary>
Public Class RCDevice

    Private Shared _singleton As RCDevice
    Private Shared _mu As New Threading.Mutex()

    Public Shared Function GetInstance() As RCDevice
        _mu.WaitOne()
        Try
            If _singleton Is Nothing Then _singleton = New RCDevice()
        Finally
            _mu.ReleaseMutex()
        End Try
        Return _singleton
    End Function

    ''' <summary>
    ''' Position of the macro type in a button header record (after the digital level byte).
    ''' </summary>
    Private Const PROTOCOL_INDEX_HEADER_SPECIAL_MACRO_TYPE As Integer = PROTOCOL_INDEX_HEADER_SPECIAL_DIGITAL_TIMEOUT + 1
    Private Const RECORD_LENGTH As Integer = 457

    Private _buttons As New List(Of RCButton)
    ''' <summary>
    ''' 1-based visual index of the selected button, 0 when none is selected.
    ''' </summary>
    Private _currentButtonIndex As Integer = 0
    Private _deviceProperties As Globals.DeviceProperties

    Public Property CurrentConfigurationSetup As Globals.ConfigurationSetupStructure
    Public Property DeviceWebSettings As Globals.DeviceWebSettings
    ''' <summary>
    ''' Element 0 is the STARTUP macro once the special macro list is built.
    ''' </summary>
    Public Property SpecialMacros As New List(Of RCMacro)
    Public Property RC4In1Macros As New List(Of RCMacro)
    Public Property RC4In2Macros As New List(Of RCMacro)
    Public Property MonitorEventsMacros As New List(Of RCMacro)
    Public Property ScheduleTaskList As List(Of Globals.ScheduleTask)
    Public Property AnswersCommandList As List(Of Command)
    Public Property VolumeControlType As String

    Private Sub New()
        For i As Integer = 0 To MAX_BUTTON_COUNT - 1
            _buttons.Add(New RCButton(i + 1, i + 1))
        Next
    End Sub

#Region "Buttons"

    ''' <summary>
    ''' index is 0-based (visual index - 1); out of range gives Nothing.
    ''' </summary>
    Public Function GetButton(ByVal index As Integer) As RCButton
        If index < 0 Or index >= _buttons.Count Then Return Nothing
        Return _buttons(index)
    End Function

    Public Function GetButtonByVisualIndex(ByVal visualIndex As Integer) As RCButton
        Return _buttons.Find(Function(b) b.VisualIndex = visualIndex)
    End Function

    Public Function GetButtonByLogicalIndex(ByVal logicalIndex As Integer) As RCButton
        Return _buttons.Find(Function(b) b.LogicalIndex = logicalIndex)
    End Function

    Public Function GetCurrentButton() As RCButton
        Return GetButton(_currentButtonIndex - 1)
    End Function

    Public Function GetCurrentButtonIndex() As Integer
        Return _currentButtonIndex
    End Function

    ''' <summary>
    ''' visualIndex is 1-based; 0 selects no button.
    ''' </summary>
    Public Sub SetCurrentButton(ByVal visualIndex As Integer)
        _currentButtonIndex = visualIndex
    End Sub

    ''' <summary>
    ''' The macro selected for the buttons of a group (RC84 group 1: buttons 13 and up share the
    ''' macro picked with buttons 9 to 12), i.e. the current macro index of the group's first
    ''' button; 0 when no button is in the group.
    ''' </summary>
    Public Function GetGroupMacroIndex(ByVal groupID As Integer) As Integer
        For Each b As RCButton In _buttons
            If b.GetGroupID() = groupID Then Return b.GetCurrentMacroIndex()
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Clears the selection and the per-type state (groups, command limits) before a device type
    ''' is applied. Labels, modes and macros are kept.
    ''' </summary>
    Public Sub ResetButtons()
        _currentButtonIndex = 0
        For Each b As RCButton In _buttons
            b.SetGroupID(0)
            For Each m As RCMacro In b.GetMacros()
                m.ResetMaxCommandsCount()
            Next
        Next
    End Sub

    ''' <summary>
    ''' Takes the device type's properties: each button keeps its visual index (slot + 1) and gets
    ''' the logical index the type maps it to, or the same number when the type has no such button.
    ''' </summary>
    Public Sub ResetDevice(ByVal props As Globals.DeviceProperties)
        _deviceProperties = props
        For i As Integer = 0 To _buttons.Count - 1
            Dim logical As Integer = CInt(props.GetIndexLogicalByVisual(i + 1))
            _buttons(i).VisualIndex = i + 1
            _buttons(i).LogicalIndex = If(logical > 0, logical, i + 1)
        Next
    End Sub

    ''' <summary>
    ''' Nothing clears the special macros (an empty list).
    ''' </summary>
    Public Sub LoadSpecialMacros(ByVal macros As List(Of RCMacro))
        SpecialMacros = If(macros, New List(Of RCMacro))
    End Sub

#End Region

#Region "Button records"

    ''' <summary>
    ''' Reads one 457-byte record (slot 0 = button header, 1.. = commands) from the unit, the way
    ''' CommandsListDlg asks for it. Nothing when the unit gives no record or the slot is empty
    ''' (port 255).
    ''' </summary>
    Private Function ReadRecord(ByVal logicalButtonIndex As Integer, ByVal macroIndex As Integer, ByVal slot As Integer) As Byte()
        Dim request(RECORD_LENGTH - 1) As Byte
        request(3) = 1
        request(4) = CByte(logicalButtonIndex)
        request(6) = 1
        request(7) = CByte(slot)
        request(PROTOCOL_INDEX_MACRO_INDEX) = CByte(macroIndex)
        request(PROTOCOL_INDEX_COMMAND_INDEX) = CByte(slot)

        Dim response() As Byte = Nothing
        Dim count As Integer = CommSocket.GetInstance().CommunicateWithConnectedDevice(request, response)
        If count < RECORD_LENGTH OrElse response(PROTOCOL_INDEX_COMMAND_PORT) = PORT_UNDEFINED Then
            Return Nothing
        End If
        Return response
    End Function

    ''' <summary>
    ''' The reverse of Command.GetCommDataAssign.
    ''' </summary>
    Private Function CommandFromRecord(ByVal rec() As Byte) As Command
        Dim cmd As New Command(System.Text.Encoding.ASCII.GetString(rec, PROTOCOL_INDEX_COMMAND_DESCRIPTION, MAX_COMMAND_DESCRIPTION_LENGTH).TrimEnd(ChrW(0)))
        cmd.Delay = rec(PROTOCOL_INDEX_COMMAND_DELAY) * 256 + rec(PROTOCOL_INDEX_COMMAND_DELAY + 1)
        cmd.Port = CType(rec(PROTOCOL_INDEX_COMMAND_PORT), Ports)
        cmd.IsIR = cmd.GetIsIRPort()

        Dim len As Integer = rec(PROTOCOL_INDEX_COMMAND_LENGTH) * 256 + rec(PROTOCOL_INDEX_COMMAND_LENGTH + 1)
        cmd.Bytes = New Byte(len - 1) {}
        Array.Copy(rec, PROTOCOL_INDEX_COMMAND_BYTES, cmd.Bytes, 0, len)

        cmd.LedsEnableFlag = BitConverter.ToUInt32(rec, PROTOCOL_INDEX_COMMAND_LEDS_ENABLE)
        cmd.LedsStatusFlag = BitConverter.ToUInt32(rec, PROTOCOL_INDEX_COMMAND_LEDS_SET)
        cmd.ResponseLength = rec(PROTOCOL_INDEX_COMMAND_RESPONSE_LENGTH)
        cmd.ResponseDelay = rec(PROTOCOL_INDEX_COMMAND_RESPONSE_DELAY)
        cmd.BranchCase = rec(PROTOCOL_INDEX_COMMAND_BRANCH_CASE)
        cmd.BranchAct = rec(PROTOCOL_INDEX_COMMAND_BRANCH_ACTION)
        ' The expected reply follows the command bytes only for a mismatch branch.
        If cmd.BranchCase = BranchCases.Response_Mismatch Then
            cmd.ResponseBytes = New Byte(cmd.ResponseLength - 1) {}
            Array.Copy(rec, PROTOCOL_INDEX_COMMAND_BYTES + len, cmd.ResponseBytes, 0, cmd.ResponseLength)
        End If
        Return cmd
    End Function

    Private Function LabelFromRecord(ByVal rec() As Byte) As String
        Return System.Text.Encoding.ASCII.GetString(rec, PROTOCOL_INDEX_HEADER_BUTTON_DESCRIPTION, MAX_BUTTON_NAME_LENGTH).Split(ChrW(0))(0)
    End Function

    ''' <summary>
    ''' Reads command slots 1, 2, ... of one macro until the first empty slot.
    ''' </summary>
    Public Function ReadMacroFromButton(ByVal logicalButtonIndex As Integer, ByVal macroIndex As Integer) As List(Of Command)
        Dim commands As New List(Of Command)
        For slot As Integer = 1 To Math.Min(CInt(MAX_COMMANDS_IN_MACRO), 255)
            Dim rec() As Byte = ReadRecord(logicalButtonIndex, macroIndex, slot)
            If rec Is Nothing Then Exit For
            commands.Add(CommandFromRecord(rec))
        Next
        Return commands
    End Function

    ''' <summary>
    ''' Mode, label and macros count from the button's header record, or Nothing when the unit has
    ''' none.
    ''' </summary>
    Public Function ReadButtonHeader(ByVal logicalButtonIndex As Integer) As RCButton
        Dim rec() As Byte = ReadRecord(logicalButtonIndex, 0, 0)
        If rec Is Nothing Then Return Nothing
        Dim button As New RCButton()
        button.LogicalIndex = logicalButtonIndex
        button.SetMode(CType(rec(PROTOCOL_INDEX_HEADER_BUTTON_MODE), ButtonModes))
        button.SetLabel(LabelFromRecord(rec))
        button.MacrosCount = rec(PROTOCOL_INDEX_HEADER_BUTTON_MACROS_COUNT)
        Return button
    End Function

    ''' <summary>
    ''' "" when the unit has no header for the button.
    ''' </summary>
    Public Function ReadLabelFromButton(ByVal logicalButtonIndex As Integer) As String
        Dim header As RCButton = ReadButtonHeader(logicalButtonIndex)
        If header Is Nothing Then Return ""
        Return header.GetLabel()
    End Function

    ''' <summary>
    ''' A special macro (button id 41 + n): type, description and its parameters from the header,
    ''' commands from macro 0. Nothing when the unit has no header for it.
    ''' </summary>
    Public Function ReadSpecialMacroFromButton(ByVal buttonIndex As Integer) As RCMacro
        Dim rec() As Byte = ReadRecord(buttonIndex, 0, 0)
        If rec Is Nothing Then Return Nothing
        Dim macro As New RCMacro(CType(rec(PROTOCOL_INDEX_HEADER_SPECIAL_MACRO_TYPE), MacroTypes))
        macro.UserDescription = LabelFromRecord(rec)
        If macro.Type = MacroTypes.INACTIVITY Then
            macro.InactivityTimeout = rec(PROTOCOL_INDEX_HEADER_SPECIAL_INACTIVITY_THRESHOLD)
        ElseIf macro.Type = MacroTypes.DIGITAL_IN Then
            macro.DigitalEvent = CType(rec(PROTOCOL_INDEX_HEADER_SPECIAL_DIGITAL_EVENT), DigitalEvents)
            macro.DigitalHLLevel = rec(PROTOCOL_INDEX_HEADER_SPECIAL_DIGITAL_TIMEOUT)
        End If
        macro.SetCommands(ReadMacroFromButton(buttonIndex, 0))
        Return macro
    End Function

    ''' <summary>
    ''' Erases command slot 1 of every macro of every button of the device type, and of the special
    ''' macros (ids 41 to 43), so each reads back empty. False at the first write the unit does not
    ''' answer with "OK BTN".
    ''' </summary>
    Public Function EraseButtonConfiguration() As Boolean
        Dim buttonsCount As Integer = MAX_BUTTON_COUNT
        If _deviceProperties IsNot Nothing Then buttonsCount = _deviceProperties.ButtonsCount
        Dim eraser As New Command()
        Dim ids As New List(Of Integer)
        For b As Integer = 1 To buttonsCount
            ids.Add(b)
        Next
        ids.AddRange({41, 42, 43})
        For Each id As Integer In ids
            Dim macrosCount As Integer = If(id > 40, 1, MAX_MACROS_IN_BUTTON)
            For m As Integer = 0 To macrosCount - 1
                Dim rec() As Byte = eraser.GetCommDataErase(CByte(id), 1)
                rec(PROTOCOL_INDEX_MACRO_INDEX) = CByte(m)
                Dim response() As Byte = Nothing
                Dim count As Integer = CommSocket.GetInstance().CommunicateWithConnectedDevice(rec, response)
                If count <= 0 OrElse Not System.Text.Encoding.ASCII.GetString(response, 0, count).StartsWith("OK BTN") Then
                    Return False
                End If
            Next
        Next
        Return True
    End Function

#End Region

#Region "ASCII settings"

    ''' <summary>
    ''' Sends "#command" CR; returns the reply after its "~NN@" prefix without the line end, or
    ''' Nothing when the unit does not answer.
    ''' </summary>
    Private Function SendAscii(ByVal command As String) As String
        Dim response() As Byte = Nothing
        Dim count As Integer = CommSocket.GetInstance().CommunicateWithConnectedDevice(System.Text.Encoding.ASCII.GetBytes("#" & command & vbCr), response)
        If count <= 0 Then Return Nothing
        Dim reply As String = System.Text.Encoding.ASCII.GetString(response, 0, Math.Min(count, response.Length))
        Return reply.Substring(reply.IndexOf("@"c) + 1).TrimEnd(ControlChars.Cr, ControlChars.Lf, ControlChars.NullChar)
    End Function

    ''' <summary>
    ''' "#KEY value": True when the unit confirms with OK.
    ''' </summary>
    Private Function SetValue(ByVal key As String, ByVal value As String) As Boolean
        Dim reply As String = SendAscii(key & " " & value)
        Return reply IsNot Nothing AndAlso reply.EndsWith("OK")
    End Function

    ''' <summary>
    ''' "#KEY?": the value the unit stores under KEY ("" when none), or Nothing with no answer.
    ''' </summary>
    Private Function QueryValue(ByVal key As String) As String
        Dim reply As String = SendAscii(key & "?")
        If reply Is Nothing Then Return Nothing
        If reply.StartsWith(key, StringComparison.OrdinalIgnoreCase) Then reply = reply.Substring(key.Length)
        Return reply.Trim()
    End Function

    ''' <summary>
    ''' Names of the Ports members whose name starts with one of the prefixes.
    ''' </summary>
    Private Function PortNames(ByVal ParamArray prefixes() As String) As List(Of String)
        Dim names As New List(Of String)
        For Each name As String In [Enum].GetNames(GetType(Ports))
            For Each prefix As String In prefixes
                If name.StartsWith(prefix) Then names.Add(name)
            Next
        Next
        Return names
    End Function

    ''' <summary>
    ''' "#PORT-name vendor\device\revision\description" for every port of the list.
    ''' </summary>
    Public Function WritePortMapsToDevice(ByVal maps As List(Of Globals.PortMap)) As Boolean
        For Each map As Globals.PortMap In maps
            If map.IsEmptyPort() Then Continue For
            Dim drv As Globals.DriverTreeNode = map.portDefaultDriver
            If Not SetValue("PORT-" & map.portName, drv.strVendor & "\" & drv.strDevice & "\" & drv.strRevision & "\" & map.portDescription) Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Description and default driver of one port as WritePortMapsToDevice stored them (empty when
    ''' never written); Nothing when the unit does not answer.
    ''' </summary>
    Public Function ReadPortMapFromDevice(ByVal port As Globals.Ports) As Globals.PortMap
        Dim value As String = QueryValue("PORT-" & port.ToString())
        If value Is Nothing Then Return Nothing
        Dim map As New Globals.PortMap(port.ToString())
        Dim parts() As String = value.Split(New Char() {"\"c}, 4)
        If parts.Length = 4 Then
            map.portDefaultDriver.strVendor = parts(0)
            map.portDefaultDriver.strDevice = parts(1)
            map.portDefaultDriver.strRevision = parts(2)
            map.portDescription = parts(3)
        End If
        Return map
    End Function

    ''' <summary>
    ''' "#SER-name 9600,8,N,1" for every RS-232 and RS-485 port of the list.
    ''' </summary>
    Public Function WriteSerialSettingsToDevice(ByVal maps As List(Of Globals.PortMap)) As Boolean
        For Each map As Globals.PortMap In maps
            If map.IsRS232Port() Or map.IsRS485Port() Then
                If Not SetValue("SER-" & map.portName, map.portSerialParameters.ToString()) Then Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' The serial settings stored for the RS-232 and RS-485 ports; ports with none stored are left
    ''' out. Nothing when the unit does not answer.
    ''' </summary>
    Public Function ReadSerialSettingsFromDevice() As List(Of Globals.PortMap)
        Dim maps As New List(Of Globals.PortMap)
        For Each name As String In PortNames("RS232", "RS485")
            Dim value As String = QueryValue("SER-" & name)
            If value Is Nothing Then Return Nothing
            Dim parts() As String = value.Split(","c)
            Dim baud As Integer, dataBits As Byte, stopBits As Byte
            Dim parity As Integer = If(parts.Length = 4, "NOE".IndexOf(parts(2)), -1)
            If parity >= 0 AndAlso parts(2).Length = 1 AndAlso Integer.TryParse(parts(0), baud) AndAlso _
               Byte.TryParse(parts(1), dataBits) AndAlso Byte.TryParse(parts(3), stopBits) Then
                Dim map As New Globals.PortMap(name)
                map.portSerialParameters.BaudRate = baud
                map.portSerialParameters.DataBits = dataBits
                map.portSerialParameters.Parity = CType(parity, SerialParities)
                map.portSerialParameters.StopBits = stopBits
                maps.Add(map)
            End If
        Next
        Return maps
    End Function

    ''' <summary>
    ''' "#ETH-name ip:port" for every Ethernet port of the list.
    ''' </summary>
    Public Function WriteEthernetSettingsToDevice(ByVal maps As List(Of Globals.PortMap)) As Boolean
        For Each map As Globals.PortMap In maps
            If map.IsEthernetPort() Then
                If Not SetValue("ETH-" & map.portName, map.portEthernetParameters.ToString()) Then Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' The Ethernet settings stored for the Ethernet ports; ports with none stored are left out.
    ''' Nothing when the unit does not answer.
    ''' </summary>
    Public Function ReadEthernetSettingsFromDevice() As List(Of Globals.PortMap)
        Dim maps As New List(Of Globals.PortMap)
        For Each name As String In PortNames("ETH")
            Dim value As String = QueryValue("ETH-" & name)
            If value Is Nothing Then Return Nothing
            Dim colon As Integer = value.LastIndexOf(":"c)
            Dim port As Integer
            If colon > 0 AndAlso Integer.TryParse(value.Substring(colon + 1), port) Then
                Dim map As New Globals.PortMap(name)
                map.portEthernetParameters = New Globals.EthernetPort(value.Substring(0, colon), port)
                maps.Add(map)
            End If
        Next
        Return maps
    End Function

    ''' <summary>
    ''' The remote IP address and port set for each Ethernet port of the unit; Nothing when the unit
    ''' does not answer.
    ''' </summary>
    Public Function ReadRemoteIPFromDevice() As Globals.EthernetPort()
        Dim maps As List(Of Globals.PortMap) = ReadEthernetSettingsFromDevice()
        If maps Is Nothing Then Return Nothing
        Return maps.Select(Function(m) m.portEthernetParameters).ToArray()
    End Function

    ''' <summary>
    ''' Locks the unit's front panel ("#LOCK").
    ''' </summary>
    Public Function LockDevice() As Boolean
        Dim reply As String = SendAscii("LOCK")
        Return reply IsNot Nothing AndAlso reply.EndsWith("OK")
    End Function

    Public Function UnlockDevice() As Boolean
        Dim reply As String = SendAscii("UNLOCK")
        Return reply IsNot Nothing AndAlso reply.EndsWith("OK")
    End Function

#End Region

End Class
