' Builds and sends the per-port driver text (.kdr) that the device receives. CreatePortDefInIFile
' walks the sorted port names and calls CreateKdrFile for each valid IR, RS232 or RS485 port. It
' sends each result that is not the "No Commands" sentinel, then a port definitions file that
' lists the files sent. CreateKdrFile writes a driver-details and settings header, then one
' alias=decimal-bytes line per command routed to the port, overwriting each command's CommandAlias
' as it goes. GetCommandsPortForKdr appends the default driver's commands and queries, and as a
' side effect extends the shared TelvilorConfForGL and RegisterAlerts builders.
Imports MeldeRel.Globals

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Export Methods"

    ''' <summary>
    ''' Returns the text of one port's driver file, or a builder holding exactly "No Commands" when
    ''' the port has no matching command and no usable default driver; CreatePortDefInIFile compares
    ''' against that string to skip the port. Every matched command gets its CommandAlias
    ''' overwritten here, so aliases depend on scan order: buttons, then setup, idle and numbered
    ''' special macros, then RC4In1, RC4In2 and monitor macros. Reordering any of them renumbers the
    ''' aliases the script refers to.
    ''' </summary>
    Private Function CreateKdrFile(ByVal fileName As String, ByVal DevType As String, ByVal currentPortMap As Globals.PortMap, _
                                   ByVal currentPortName As String, ByVal HeaderSectionString As String) As System.Text.StringBuilder

        Dim strCurrentPortNameForKdr As String
        Dim strCurrentPortValue As String
        Dim strCurrentCmdAlias As String
        Dim aliasCount As Int32 = 0
        '============ Serial Settings ===================
        Dim strBaudRate As String
        Dim strDataBits As String
        Dim strParity As String
        Dim strStopBits As String
        Dim strFlowControlDefault As String
        '''''''''''''''''''''''''''''''''''''''''''''''''

        '============== IR Settings =================
        Dim strCarrier As String
        Dim strDuty As String
        '''''''''''''''''''''''''''''''''''''''''''''

        Dim Files As New Generic.List(Of String)
        Dim strDriverDetails As String
        Dim strSerialSettings As String
        Dim strSerialCommands As String
        Dim strIRSettings As String
        Dim strIRCommads As String
        Dim Fcommand As String
        Dim CompiledCommands As New System.Text.StringBuilder

        ' The block opens with a line break and closes with one, so the settings header that
        ' follows lands on its own line; DEV-TYPE receives the port name that CreatePortDefInIFile
        ' passes in.
        strDriverDetails = "" & vbCrLf & "[Driver Details]"
        strDriverDetails = strDriverDetails & vbCrLf & "DRV-FILE-FORMAT=10"
        strDriverDetails = strDriverDetails & vbCrLf & "DEV-MFG=Telvilor"
        strDriverDetails = strDriverDetails & vbCrLf & "DEV-TYPE=" & DevType
        strDriverDetails = strDriverDetails & vbCrLf & "DEV-REV=A" & vbCrLf

        ' Serial values are each written as their ToString text taken from the port map, so the
        ' file shows whatever those properties print.
        strBaudRate = "Baud Rate=" & currentPortMap.portSerialParameters.BaudRate.ToString
        strDataBits = "Data Bits=" & currentPortMap.portSerialParameters.DataBits.ToString
        strParity = "Parity=" & currentPortMap.portSerialParameters.Parity.ToString
        strStopBits = "Stop Bits=" & currentPortMap.portSerialParameters.StopBits.ToString
        strFlowControlDefault = "Flow Control=None"
        ' IR carrier and duty are fixed values and are not read from the port map.
        strCarrier = "Carrier=38000"
        strDuty = "Duty=1/3"

        ' The port kind is chosen by substring, with the "RS" test first: RS232_1 or RS485 get
        ' serial sections, IR_2 gets IR sections, and any other name leaves the builder empty
        ' before command lines are appended.
        If currentPortName.Contains("RS") = True Then

            strSerialSettings = "[Serial Settings]" & vbCrLf

            CompiledCommands.Append(strDriverDetails & vbCrLf & strSerialSettings)
            ' The serial header ends with a blank line and then "[Serial Commands]" with no
            ' trailing break; every command line appended later starts with its own line break.
            CompiledCommands.Append(strBaudRate & vbCrLf & strDataBits & vbCrLf & strParity & vbCrLf & strStopBits & vbCrLf & strFlowControlDefault)
            strSerialCommands = "[Serial Commands]"
            CompiledCommands.Append(vbCrLf & vbCrLf & strSerialCommands)
        ElseIf currentPortName.Contains("IR") = True Then
            strIRSettings = "[IR Settings]" & vbCrLf
            CompiledCommands.Append(strDriverDetails & vbCrLf & strIRSettings)
            strIRCommads = "[IR Commands]"
            ' The IR header gets the same shape: carrier, duty, a blank line, then "[IR Commands]"
            ' with no trailing break.
            CompiledCommands.Append(strCarrier & vbCrLf & strDuty & vbCrLf & vbCrLf & strIRCommads)
        End If


        strCurrentPortValue = CompiledCommands.ToString

        Dim i As Integer = 0

        Dim sCounter As Integer

        ' Index 0 is read as the setup macro and index 1 as the idle macro, and both are read
        ' without a count check, so the list needs at least two entries; indexes from 2 on are
        ' numbered macros.
        Dim SpecialMacros As List(Of RCMacro) = RCDevice.GetInstance().SpecialMacros

        ' Setup Macro
        For i = 0 To currentConfig.deviceProps.ButtonsCount - 1
            Dim commands As List(Of Command)
            Dim btn As RCButton = RCDevice.GetInstance().GetButton(i)
            Dim macros As List(Of RCMacro) = btn.GetMacros()
            Dim macroCount As Integer = btn.MacrosCount

            ' For the RC84 family, buttons from index 12 up are read with exactly four macros
            ' whatever MacrosCount says, so their macro lists must hold at least four entries.
            If currentConfig.deviceProps.Family = DeviceFamilies.RC84 And i > 11 Then
                macroCount = 4
            End If
            For j = 0 To macroCount - 1
                commands = macros(j).GetCommands()
                If commands.Count > 0 Then
                    For h = 0 To commands.Count - 1

                        ' The match is an exact string comparison of the command's port text with
                        ' the port name, e.g. "IR_2".
                        If (commands(h).Port.ToString.Equals(currentPortName) = True) Then
                            ' The counter rises for every matching command, even one that is not
                            ' written later because it has no bytes or its IR text is too long, so
                            ' the written numbers can skip. For example, if the second match has
                            ' no bytes, the lines are ..._BTN_CMD_1 and ..._BTN_CMD_3.
                            aliasCount = aliasCount + 1
                            commands(h).CommandAlias = currentPortName & "_BTN_CMD_" & aliasCount.ToString


                            If Not commands(h).Bytes Is Nothing Then
                                If commands(h).Bytes.Length > 0 Then
                                    If currentPortName.Contains("IR") = True Then
                                        ' IR commands whose decimal text is 2000 characters or
                                        ' longer get an alias but no line in the file.
                                        If (commands(h).GetBytesDisplayAsDecimal).Length < 2000 Then
                                            ' if first byte is 0, then command  is contain exact decimal numbers (Norstar decimal tepmlate)
                                            If ((commands(h).Bytes(0) <> 0) And (commands(h).Bytes(0) <> 1)) Then
                                                ' A first byte other than 0 or 1 means the bytes are
                                                ' written as they are.
                                                Dim btnName As String = commands(h).CommandAlias & "=" & commands(h).GetBytesDisplayAsDecimal()
                                                CompiledCommands.Append(vbCrLf & btnName)
                                            Else
                                                ' A converted copy is written; the command keeps
                                                ' its own bytes.
                                                Dim irBytes As Byte() = commands(h).Bytes
                                                ' Only arrays whose first byte is 0 or 1 reach this
                                                ' conversion, which drops the first and last bytes
                                                ' and rescales the rest before the decimal text is
                                                ' built.
                                                Call ChangeIRCommandFormat(irBytes)
                                                Dim btnName As String = commands(h).CommandAlias & "=" & BytesVectorToDecimal(irBytes)
                                                CompiledCommands.Append(vbCrLf & btnName)
                                            End If
                                        End If
                                    Else
                                        Dim btnName As String = commands(h).CommandAlias & "=" & commands(h).GetBytesDisplayAsDecimal()
                                        CompiledCommands.Append(vbCrLf & btnName)
                                        ' Only serial commands are flagged as present in the
                                        ' driver file; IR commands written above keep their flag
                                        ' unchanged.
                                        commands(h).IsExistInKdr = True
                                    End If
                                End If
                            End If

                        End If
                    Next h
                End If
            Next j

        Next i

        ' Setup System Macro
        sCounter = 0
        ' Setup commands are aliased _SU_CMD_n, counting from 1. Unlike button commands, they are
        ' written without any check for missing bytes or text length.
        For Each c In SpecialMacros(0).Commands
            If (c.Port.ToString.Equals(currentPortName) = True) Then
                sCounter = sCounter + 1
                c.CommandAlias = currentPortName & "_SU_CMD_" & sCounter.ToString

                Dim btnName As String = c.CommandAlias & "=" & c.GetBytesDisplayAsDecimal()
                CompiledCommands.Append(vbCrLf & btnName)
            End If

        Next
        ' The setup count is folded into aliasCount so the final test for "no commands" sees it.
        aliasCount = aliasCount + sCounter

        ' Idle Macro
        sCounter = 0
        For Each c In SpecialMacros(1).Commands
            If (c.Port.ToString.Equals(currentPortName) = True) Then
                sCounter = sCounter + 1
                c.CommandAlias = currentPortName & "_IA_CMD_" & sCounter.ToString

                Dim btnName As String = c.CommandAlias & "=" & c.GetBytesDisplayAsDecimal()
                CompiledCommands.Append(vbCrLf & btnName)
            End If

        Next
        aliasCount = aliasCount + sCounter

        Dim m As Integer
        ' The macro name uses m + 1, so index 2 gives aliases such as IR_1_SM_3_CMD_1, and each
        ' macro restarts its own count at 1.
        For m = 2 To SpecialMacros.Count - 1
            sCounter = 0
            Dim macroName As String = "_SM_" & (m + 1).ToString & "_CMD_"
            For Each c In SpecialMacros(m).Commands
                If (c.Port.ToString.Equals(currentPortName) = True) Then
                    sCounter = sCounter + 1
                    c.CommandAlias = currentPortName & macroName & sCounter.ToString
                    Dim btnName As String = c.CommandAlias & "=" & c.GetBytesDisplayAsDecimal()
                    CompiledCommands.Append(vbCrLf & btnName)
                End If
            Next

            aliasCount = aliasCount + sCounter
        Next

        sCounter = 0

        '==========================================================================================================
        ' export RC4In1 commands.
        '==========================================================================================================
        If Not RCDevice.GetInstance.RC4In1Macros Is Nothing Then
            For Each RC4In1Macro In RCDevice.GetInstance.RC4In1Macros

                Dim RC4In1Commands As List(Of Command) = RC4In1Macro.GetCommands()
                ' The counter restarts for each macro, so RC4In1 aliases are numbered within one
                ' macro rather than across the list; the RC4In2 and monitor loops below do the
                ' same.
                sCounter = 0

                For Each c In RC4In1Commands
                    If (c.Port.ToString.Equals(currentPortName) = True) Then
                        sCounter = sCounter + 1
                        c.CommandAlias = currentPortName & "_RC4In1_CMD_" & sCounter.ToString
                        Dim btnName As String = c.CommandAlias & "=" & c.GetBytesDisplayAsDecimal()
                        CompiledCommands.Append(vbCrLf & btnName)
                    End If
                Next
                aliasCount = aliasCount + sCounter
            Next
        End If

        '==========================================================================================================
        ' export RC4In2 commands.
        '==========================================================================================================
        If Not RCDevice.GetInstance.RC4In2Macros Is Nothing Then
            For Each RC4In2Macro In RCDevice.GetInstance.RC4In2Macros

                Dim RC4In2Commands As List(Of Command) = RC4In2Macro.GetCommands()
                sCounter = 0

                For Each c In RC4In2Commands
                    If (c.Port.ToString.Equals(currentPortName) = True) Then
                        sCounter = sCounter + 1
                        c.CommandAlias = currentPortName & "_RC4In2_CMD_" & sCounter.ToString
                        Dim btnName As String = c.CommandAlias & "=" & c.GetBytesDisplayAsDecimal()
                        CompiledCommands.Append(vbCrLf & btnName)
                    End If
                Next
                aliasCount = aliasCount + sCounter
            Next
        End If

        '==========================================================================================================
        ' export Monitor commands.
        '==========================================================================================================
        If Not RCDevice.GetInstance.MonitorEventsMacros Is Nothing Then
            For Each monitorMacro In RCDevice.GetInstance.MonitorEventsMacros

                Dim monitorCommands As List(Of Command) = monitorMacro.GetCommands()
                sCounter = 0

                For Each c In monitorCommands
                    If (c.Port.ToString.Equals(currentPortName) = True) Then
                        sCounter = sCounter + 1
                        c.CommandAlias = currentPortName & "_Monitor_CMD_" & sCounter.ToString
                        Dim btnName As String = c.CommandAlias & "=" & c.GetBytesDisplayAsDecimal()
                        CompiledCommands.Append(vbCrLf & btnName)
                    End If
                Next
                aliasCount = aliasCount + sCounter
            Next
        End If

        ' By this point sCounter holds only the count of the last macro scanned, and that count is
        ' already included in aliasCount, as the setup and idle counts are.
        If aliasCount = 0 And sCounter = 0 Then
            ' Neither a missing default driver nor one with an empty vendor yields a driver file.
            ' In both cases a fresh builder holding only "No Commands" replaces everything,
            ' including the header already built.
            Dim tmpDefaultDriver As DriverTreeNode = currentPortMap.portDefaultDriver
            If tmpDefaultDriver Is Nothing Then
                Dim sb As New System.Text.StringBuilder
                CompiledCommands = sb.Append("No Commands")
                Return CompiledCommands
            End If
            If tmpDefaultDriver.strVendor = "" Then
                Dim NoDriversCommandsFound As New System.Text.StringBuilder
                CompiledCommands = NoDriversCommandsFound.Append("No Commands")

                Return CompiledCommands
            End If
            ' GetCommandsPortForKdr returns Nothing when the driver has no revision, and appending
            ' Nothing adds no text, so the result keeps only the headers and is still sent.
            CompiledCommands.Append(GetCommandsPortForKdr(currentPortMap, currentPortName, HeaderSectionString))

        Else
            Dim strCurrentPortValue2 As String = CompiledCommands.ToString
            ' When aliases exist, default commands are written only if this flag is on. The same
            ' flag decides whether this port's section goes into TelvilorConfForGL and whether its
            ' alerts go into RegisterAlerts.
            If ENABLED_ADVANCED_FEATURES = True Then
                ' In this branch a line break separates the last command line from the
                ' default-driver lines; in the branch above the default lines follow the header
                ' directly.
                CompiledCommands.Append(vbCrLf & GetCommandsPortForKdr(currentPortMap, currentPortName, HeaderSectionString))
            End If

        End If
        Return CompiledCommands
    End Function

    ''' <summary>
    ''' First step of a write, before the script is built: CreateKdrFile runs for every IR and
    ''' serial port the device has and the configuration maps, which gives the commands the aliases
    ''' the script's Send_Command lines use, adds the port's alerts to RegisterAlerts and its
    ''' section to TelvilorConfForGL. Each port with commands is sent as "&lt;port&gt;.kdr" (#LDRV),
    ''' then the port definitions file naming them (#LDPD). False when the device refuses a file.
    ''' </summary>
    Private Function CreatePortDefInIFile() As Boolean
        Dim portDefinitions As New System.Text.StringBuilder
        For Each portName As String In GetPortNamesSorted()
            Dim index As Integer = currentConfig.GetPortMapIndex(portName)
            ' A name with no port mapping in the configuration yields no driver file and no port
            ' definition line.
            If index = -1 Then Continue For
            Dim portMap As PortMap = currentConfig.portMappings(index)
            If Not (IsDevicePortValid(currentConfig.deviceProps, portMap) And (portMap.IsIRPort() Or portMap.IsRS232Port() Or portMap.IsRS485Port())) Then Continue For

            ' The section is named "type:device:number" like the port's line in the script's
            ' :DRIVERS part, e.g. IR_2=IR:1:2 and RS232_1=Serial:1:1 (RS485 is Serial:1:4).
            Dim parts() As String = portName.Split("_"c)
            ' The number after "IR:" or "Serial:" is the text after the underscore in the port
            ' name; a name without an underscore, such as RS485, uses 4.
            Dim header As String = "[" & If(portMap.IsIRPort(), "IR", "Serial") & ":1:" & If(parts.Length > 1, parts(1), "4") & "]"
            Dim fileName As String = portName & ".kdr"
            ' The port name serves both as DEV-TYPE and as the name matched against each command's
            ' port.
            Dim kdr As System.Text.StringBuilder = CreateKdrFile(fileName, portName, portMap, portName, header)
            ' Only the exact sentinel text is skipped; a result holding just headers is still
            ' sent.
            If kdr.ToString() = "No Commands" Then Continue For

            ' The first refused file stops the whole step: files already sent stay on the device,
            ' and no port definitions file is sent.
            If Not SendConfigFile(kdr, FileTypes.KDR, fileName) Then
                WriteMacroScriptErrorMessage = "Connection error - 001 (Process : sending driver file " & fileName & ")" & vbCr & "Device is not answering, please check your device connection."
                Return False
            End If
            ' Each line pairs the port with its file, e.g. "IR_2=IR_2.kdr".
            portDefinitions.Append(portName & "=" & fileName & vbCrLf)
        Next

        ' When no driver file was sent, no port definitions file is sent either, and the function
        ' still returns True.
        If portDefinitions.Length > 0 AndAlso Not SendConfigFile(portDefinitions, FileTypes.PORT_DEF, "PortDef.ini") Then
            WriteMacroScriptErrorMessage = "Connection error - 001 (Process : sending port definitions file )" & vbCr & "Device is not answering, please check your device connection."
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns Nothing when the port has no default driver or the driver has no revision. In that
    ''' case nothing is appended to TelvilorConfForGL or RegisterAlerts.
    ''' </summary>
    Private Function GetCommandsPortForKdr(ByVal currentPortMap As Globals.PortMap, ByVal currentPortName As String, ByVal HeaderSectionString As String) As String
        Dim tmpDefaultDriver As DriverTreeNode = currentPortMap.portDefaultDriver
        If tmpDefaultDriver Is Nothing Then
            Return Nothing
        End If
        ' Key prefixes for the power and lamp-hour query lines; their values are appended only if
        ' the matching query has a command.
        Dim strPowerStatusCommand As String = "__POWER_STATUS_Q="
        Dim strLampHourCommand As String = "__LAMP_HOURS_Q="
        Dim strPowerStatusFormat As String = "__POWER_STATUS_F="
        Dim strLampHourFormat As String = "__LAMP_HOURS_F="
        Dim currentRevision As Revision = tmpDefaultDriver.GetRevision()
        If currentRevision Is Nothing Then
            Return Nothing
        End If
        Dim result As New System.Text.StringBuilder()
        Dim currentRevisionCommands As List(Of Command) = currentRevision.GetCommands
        Dim intset As Integer = 0
        Dim strCurrentCmdAlias As String = ""
        Dim strCurrentPortName As String = "User Port Description=" & currentPortMap.portDescription & vbCrLf
        Dim strDefaultPortName As String = "Default Port Description=" & GetDefaultPortDescription(currentPortMap) & vbCrLf
        Dim strDrivers As String = "Driver Name=" & tmpDefaultDriver.strVendor & " " & tmpDefaultDriver.strDevice & " " & tmpDefaultDriver.strRevision & vbCrLf
        Dim strSelectedPort As String = ""
        Dim strSelectedFunction As String = ""
        Dim strSelectedFunctionMD As String = ""
        Dim strDefaultPowerOnCommand As String = "Device_On_Command=N/A" & vbCrLf
        Dim strDefaultPowerOffCommand As String = "Device_Off_Command=N/A" & vbCrLf
        ' The first pass aliases every revision command in list order, including ones without
        ' bytes, so each command's alias is set before the power-on and power-off lines read it
        ' below.
        For Each c In currentRevisionCommands
            intset = intset + 1

            c.CommandAlias = currentPortName & "_Default_Cmd_" & intset.ToString
        Next

        ' Default Power-on & Power-off commands.
        intset = 0
        If Not currentRevision.DefaultPowerOnCommand Is Nothing Then
            strDefaultPowerOnCommand = "Device_On_Command=" & currentRevision.DefaultPowerOnCommand.CommandAlias & vbCrLf
        End If
        If Not currentRevision.DefaultPowerOffCommand Is Nothing Then
            strDefaultPowerOffCommand = "Device_Off_Command=" & currentRevision.DefaultPowerOffCommand.CommandAlias & vbCrLf
        End If

        ' Adding the querry to the selected one.
        strSelectedPort = "Main Display=" & currentPortMap.mainDisplayPort.ToString

        ' this is temporary check.
        If (currentPortMap.IsRS232Port Or currentPortMap.IsRS485Port) Then
            'Check if this port have a query.
            If Not (currentRevision.Queries Is Nothing) Then
                If currentRevision.Queries.Count > 0 Then
                    For Each currentQuery As Query In currentRevision.Queries
                        ' When several queries share a type, the last one in the list sets the
                        ' flag; the flag is True exactly when its query command is not empty.
                        If currentQuery.QueryType = Globals.QueryType.POWER Then
                            'Add the committed query as the selected query.
                            If currentQuery.QueryCommand <> "" Then
                                strSelectedFunction = "IsPowerQuery=True" & vbCrLf
                            Else
                                strSelectedFunction = "IsPowerQuery=False" & vbCrLf
                            End If
                        End If
                        If currentQuery.QueryType = Globals.QueryType.LAMP_HOUR Then
                            'Add the committed query as the selected query.
                            If currentQuery.QueryCommand <> "" Then
                                strSelectedFunctionMD = "IsLampQuery=True" & vbCrLf
                            Else
                                strSelectedFunctionMD = "IsLampQuery=False" & vbCrLf
                            End If
                        End If

                        ' Alerts are registered for every query that has alerts enabled, whatever
                        ' its type.
                        If currentQuery._isAlertsEnabled = True Then
                            RegisterAlerts.Append(Globals.Query.RegisterAlertScript(currentQuery, currentPortMap.portName))
                        End If
                    Next
                End If
            End If
        End If
        ' TelvilorConfForGL must already exist. Each call appends one section for the port,
        ' starting with the header string passed in.
        TelvilorConfForGL.Append(vbCrLf & HeaderSectionString & vbCrLf & strSelectedPort & vbCrLf & strDefaultPortName & strCurrentPortName & strDrivers & strDefaultPowerOnCommand & strDefaultPowerOffCommand & strSelectedFunction & strSelectedFunctionMD)
        ' Commands without bytes are left out of both the driver text and the configuration text,
        ' but they still use up a number, keeping it in step with the first pass.
        For Each c In currentRevisionCommands
            ' grow the number of commands in the loop
            intset = intset + 1
            If Not (c.Bytes Is Nothing) Then
                If c.Bytes.Length > 0 Then
                    If currentPortName.Contains("IR") = True Then
                        ' As with button commands, IR text of 2000 characters or more is left out
                        ' of the driver text.
                        If (c.GetBytesDisplayAsDecimal).Length < 2000 Then
                            ' if first byte is 0, then command  is contain exact decimal numbers (Norstar decimal tepmlate)
                            If ((c.Bytes(0) <> 0) And (c.Bytes(0) <> 1)) Then
                                strCurrentCmdAlias = currentPortName & "_Default_Cmd_" & intset.ToString
                                Dim btnRevisionName As String = strCurrentCmdAlias & "=" & c.GetBytesDisplayAsDecimal()
                                result.Append(vbCrLf & btnRevisionName)
                            Else
                                ' As for button commands, the driver's command keeps its bytes.
                                Dim irBytes As Byte() = c.Bytes
                                Call ChangeIRCommandFormat(irBytes)

                                strCurrentCmdAlias = currentPortName & "_Default_Cmd_" & intset.ToString
                                Dim btnRevisionName As String = strCurrentCmdAlias & "=" & BytesVectorToDecimal(irBytes)
                                result.Append(vbCrLf & btnRevisionName)
                            End If
                        End If
                    Else
                        strCurrentCmdAlias = currentPortName & "_Default_Cmd_" & intset.ToString
                        Dim btnRevisionName As String = strCurrentCmdAlias & "=" & c.GetBytesDisplayAsDecimal()
                        result.Append(vbCrLf & btnRevisionName)
                    End If

                    ' The configuration line is alias=Description, with ",CommandGroup" added only
                    ' when a group is set.
                    If Not (c.CommandGroup = "") Then
                        Dim DefaultCommand As String = strCurrentCmdAlias & "=" & c.Description & "," & c.CommandGroup
                        TelvilorConfForGL.Append(vbCrLf & DefaultCommand)
                    Else
                        Dim DefaultCommandWithoutGroup As String = strCurrentCmdAlias & "=" & c.Description

                        TelvilorConfForGL.Append(vbCrLf & DefaultCommandWithoutGroup)
                    End If
                End If
            End If
        Next
        ' A blank line closes this port's section in the shared configuration text.
        TelvilorConfForGL.Append(vbCrLf & vbCrLf)

        'Add the queries to the result driver.
        If (currentPortMap.IsRS232Port Or currentPortMap.IsRS485Port) Then

            'Check if this port have a query
            If Not (currentRevision.Queries Is Nothing) Then
                If currentRevision.Queries.Count > 0 Then

                    'Add the committed query as the selected query.
                    If currentRevision.Queries.Item(0).QueryCommand <> "" Then
                        ' The query command is turned into decimal text by the QueryDetails form's
                        ' helper, and its format string follows on the next key.
                        strPowerStatusCommand = strPowerStatusCommand & My.Forms.QueryDetails.CommandDataStringInDec(currentRevision.Queries.Item(0).QueryCommand) & vbCrLf
                        strPowerStatusFormat = strPowerStatusFormat & currentRevision.Queries.Item(0).QueryFormat._kdrString
                        result.Append(vbCrLf & vbCrLf & strPowerStatusCommand & strPowerStatusFormat)
                    End If
                End If

                If currentRevision.Queries.Count > 1 Then
                    'SELECTED_FUNCTION_MD
                    'Add the committed query as the selected query.
                    If currentRevision.Queries.Item(1).QueryCommand <> "" Then
                        strLampHourCommand = strLampHourCommand & My.Forms.QueryDetails.CommandDataStringInDec(currentRevision.Queries.Item(1).QueryCommand) & vbCrLf
                        strLampHourFormat = strLampHourFormat & currentRevision.Queries.Item(1).QueryFormat._kdrString & vbCrLf
                        ' A lamp-hour query also adds a [GENERAL_SETTINGS] section carrying its
                        ' maximum lamp hours.
                        result.Append(vbCrLf & vbCrLf & strLampHourCommand & strLampHourFormat)

                        ' Querry results added [GENERAL_SETTINGS] Section in case of Lamp hour querry INFO1
                        If currentRevision.Queries.Item(1) IsNot Nothing Then
                            result.Append(vbCrLf & vbCrLf & getGeneralSettingsKdrString(currentRevision.Queries.Item(1)))
                        End If
                    End If
                End If

                ' Whenever at least one query exists, the first query's expected-result text is
                ' appended, even if that query's command is empty.
                If currentRevision.Queries.Count = 0 Then
                Else
                    result.Append(vbCrLf & vbCrLf & currentRevision.Queries.Item(0)._queryExpectedResultKdrString)
                End If

            End If
        End If
        ' Every entry in the result starts with a line break, so callers can append it directly
        ' after a section header.
        Return result.ToString
    End Function
    ''' <summary>
    ''' With _maxLampHour of 3000, the result is "[GENERAL_SETTINGS]", a line break, "Max Lamp
    ''' Hour=3000" and a closing line break.
    ''' </summary>
    Public Function getGeneralSettingsKdrString(ByVal currentQ As Query) As String
        Return "[GENERAL_SETTINGS]" & vbCrLf & "Max Lamp Hour=" & currentQ._maxLampHour & vbCrLf
    End Function

    ''' <summary>
    ''' Maps a port name plus substrings of the device name to a display label. The tests run in
    ''' order: "SV" before "SL", so a name with both gets the SV label, and "SV-551" before
    ''' "SV-552". Any port not listed, such as RS485, returns its own name.
    ''' </summary>
    Private Function GetDefaultPortDescription(ByVal curPortMap As PortMap) As String

        ' passing on the different IR devices.
        Select Case curPortMap.portName

            Case "RS232_1"
                If currentConfig.deviceProps.Name.Contains("SV") Then
                    Return "RS-232 D-Type"
                ElseIf currentConfig.deviceProps.Name.Contains("SL") Then
                    Return "RS-232 Terminal block 1"
                Else
                    Return "RS-232_1"
                End If
            Case "RS232_2"
                If currentConfig.deviceProps.Name.Contains("SV") Then
                    Return "RS-232 Terminal block"
                ElseIf currentConfig.deviceProps.Name.Contains("SL") Then
                    Return "RS-232 Terminal block 2"
                Else
                    Return "RS-232_2"
                End If
            Case "IR_1"
                If currentConfig.deviceProps.Name.Contains("SV-551") Then
                    Return "IR Selected PC"
                ElseIf currentConfig.deviceProps.Name.Contains("SV-552") Then
                    Return "IR Video 2"
                Else
                    Return "IR Out 1"
                End If

            Case "IR_2"
                If currentConfig.deviceProps.Name.Contains("SV-551") Then
                    Return "IR Selected Video"
                ElseIf currentConfig.deviceProps.Name.Contains("SV-552") Then
                    Return "IR Video 1"
                Else
                    Return "IR Out 2"
                End If

            Case "IR_3"
                If currentConfig.deviceProps.Name.Contains("SV-551") Then
                    Return "IR Selected SV-551"
                ElseIf currentConfig.deviceProps.Name.Contains("SV-552") Then
                    Return "IR Selected SV-552"
                Else
                    Return "IR Out 3"
                End If

            Case "IR_4"
                If currentConfig.deviceProps.Name.Contains("SV-552") Then
                    Return "IR Selected HDMI"
                Else
                    Return "IR Out 4"
                End If

            Case Else
                Return curPortMap.portName
        End Select

    End Function

    Private Function WriteAlertsScript(ByVal curQuery As Query, ByVal portMap As PortMap) As String

        Dim strCommand As String = ""

        Dim allTxts As String = String.Format("Error {0} occurred.", strCommand)

        Return strCommand
    End Function


#End Region
    ''' <summary>
    ''' Converts an IR command from the old byte format to the new byte format
    ''' </summary>
    ''' <param name="IRCommandInTheOldFormat">The IR command in the old format; replaced by the command in the new format</param>
    ''' <remarks></remarks>
    Private Sub ChangeIRCommandFormat(ByRef IRCommandInTheOldFormat As Byte())

        'In the Boot PC  change the command format from:
        'delay 1 bytes – delay 127-delay ms   
        'command 1 byte – 00-63  
        'repeat  1 byte:   255 - repeat command 
        '                 64-127 – delay 64-127 ms followed by a repeat command  

        'To the format:
        'all register is >=  00000 – < 11111  - 0000 to 1023    
        'hi displayed (regular):
        '   00000 – 11111   00 ms to 128.7 sec  0.125 ms per increment
        'low displayed:
        '  hi displayed: 00000 – 01111 low displayed 000  - 15915 ms to 16082.625 ms
        '                10000 – 11111 low displayed 000 - 19096 ms to 19263.25 ms
        'xxxxx000 to xxxxx111 // hi without the first 5 bits(first hi) low displayed 0 to 7 for every 16080 ms 

        'Start: 04-Nov-2011

        Dim deviceIRMode As Integer = 0
        ' Write position in NewCommand; it advances by one for a plain byte and by three for an
        ' expanded byte.
        Dim ByteCounter As Integer = 0

        ' run over all words in the command, in case of simple byte count 1 word for any other byte
        ' in case of setup byte count 1 word for simple byte and 3 for serial delay
        For Each b As Byte In IRCommandInTheOldFormat
            ' The count covers every byte above 63, including the first and last, even though the
            ' loop below never converts those two.
            If b > 63 Then
                deviceIRMode = deviceIRMode + 1
            End If
        Next

        ' generate new array in the required size 
        Dim NewCommand(IRCommandInTheOldFormat.Length - 3 + (deviceIRMode * 2)) As Byte
        ' An exception inside the loop is caught and ignored. The caller's array then stays as it
        ' was, because assigning it back is the last step.
        Try
            ' run over all IR command and create new command from the old command.
            For i As Integer = 1 To IRCommandInTheOldFormat.Length - 2
                If (IRCommandInTheOldFormat(i) > 63) Then
                    'If Data byte then convert to new format accooring to IR path
                    Dim lowDisplay As Integer
                    Dim hiDisplay As Integer = IRCommandInTheOldFormat(i)

                    ' A 255 byte is added to the byte after it before scaling, e.g. 255 followed
                    ' by 10 gives (255 + 10) * 4 = 1060, written as 255, 4, 36. That following
                    ' byte is then converted again on its own pass.
                    If (hiDisplay = 255) Then
                        lowDisplay = IRCommandInTheOldFormat(i)
                        hiDisplay = lowDisplay + IRCommandInTheOldFormat(i + 1)

                        hiDisplay = (hiDisplay * 4)
                        NewCommand(ByteCounter) = 255
                        NewCommand(ByteCounter + 1) = CByte(hiDisplay \ 256)
                        NewCommand(ByteCounter + 2) = hiDisplay Mod 256
                    Else

                        ' Other bytes above 63 are multiplied by 4 and written as a 255 marker,
                        ' then a high and a low byte; for example, 100 becomes 400, written as
                        ' 255, 1, 144.
                        hiDisplay = (hiDisplay * 4)
                        NewCommand(ByteCounter) = 255
                        NewCommand(ByteCounter + 1) = CByte(hiDisplay \ 256)
                        NewCommand(ByteCounter + 2) = hiDisplay Mod 256
                    End If

                    ByteCounter = ByteCounter + 3
                Else
                    ' Bytes from 0 to 63 times 4 top out at 252, so they still fit in a single
                    ' byte.
                    NewCommand(ByteCounter) = IRCommandInTheOldFormat(i) * 4
                    ByteCounter = ByteCounter + 1
                End If
            Next i
            ' replacing new command with the current command.
            IRCommandInTheOldFormat = NewCommand

        Catch ex As Exception
        End Try
    End Sub

End Class
