' Handles the button-macro side of the main form: it picks which parameter controls show for the
' selected command, reads a button's header and macros from the connected device into the local
' RCButton model, writes them back, and builds event-script text. Reading starts at btnRead_Click
' and goes through ReadMacrosFromButton, which needs the header before it applies what it read.
' Writing goes through SendCommands, then AssignMacrosToButton for each button, which validates
' every macro first and then writes the header and each command via AssignCommandToButton.
' WriteMonitorEventsMacros turns the macros of each monitored data table into nested
' EXECUTE_WHENEVER blocks guarded by a shared MacroMutex variable. All of these share the RCDevice
' and CommSocket singletons and currentConfig.
Imports Ionic.Zip
Imports System.Threading
Imports System.Management
Imports System.Text

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Control events"

    ''' <summary>
    ''' Branches are tested in order and the first match wins. So a level command such as "Volume
    ''' set" always gets the dB slider, even when a stage is also selected. The stage check only
    ''' applies when the command text matches none of the earlier prefixes.
    ''' </summary>
    Private Sub cmbxChannelList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbxChannelList.SelectedIndexChanged

        If cmbxCommands.Text.StartsWith("Volume set") Or cmbxCommands.Text.StartsWith("Bass") Or cmbxCommands.Text.StartsWith("Middel") Or cmbxCommands.Text.StartsWith("Treble") Or cmbxCommands.Text.StartsWith("Loudness") Then
            trbDbValue.Visible = True
            trbDbValue.Location = New Point(8, 106)
            lblDbValue.Visible = True
            lblDbValue.Location = New Point(6, 90)
            lblDbValue.Text = "Value = " + trbDbValue.Value.ToString() + " dB"
        ElseIf cmbxCommands.Text.StartsWith("Volume change") Then
            cmbxDirection.Visible = True
            cmbxDirection.Location = New Point(8, 106)
            lblDirection.Visible = True
            lblDirection.Location = New Point(6, 90)

        ElseIf cmbxStage.Text <> "" Then
            trbDbValue.Visible = True
            trbDbValue.Location = New Point(8, 106)
            lblDbValue.Visible = True
            lblDbValue.Location = New Point(6, 90)
            lblDbValue.Text = "Value = " + trbDbValue.Value.ToString() + " dB"
            ' The stage branch widens the slider to 0–255 (&HFF), an 8-bit value. The level
            ' branches leave the range as it already was.
            trbDbValue.Maximum = &HFF
            trbDbValue.Minimum = &H0
        ElseIf cmbxCommands.Text = "Channel" Then
            trbDbValue.Visible = False
            lblDbValue.Visible = False
        End If

        ' Devices are refreshed first, then the command being edited is rebuilt from the controls
        ' as they now stand.
        RefreshDevices()
        UpdateCommandWithParametersQuiet(Me.editCommand)
    End Sub

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click

        ' Only the answer No cancels. With a Yes/No box, Yes goes on and overwrites the local
        ' macros of the current button with what the device holds.
        If (MsgBox("Warning!" + vbCrLf + "You are about to replace all the macro information in the selected button." _
                   + vbCrLf + "Are you sure?", MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No) Then
            Return
        End If

        Dim button As RCButton = RCDevice.GetInstance().GetCurrentButton()
        Dim buttonIndex As Integer = RCDevice.GetInstance().GetCurrentButtonIndex()

        ' ReadMacrosFromButton takes this as a one-based visual index and subtracts one itself to
        ' address the local button list.
        ReadMacrosFromButton(buttonIndex)
        ' The command list and the mode display are redrawn from the model that was just updated.
        RefreshCommandsList()
        RefreshButtonMode()
    End Sub

#End Region

#Region "Helper methods"

    ''' <summary>
    ''' Reads one macro of one button from the device and stores it in the button's current macro,
    ''' whatever macroIndex was read. It returns silently when no device is connected, there is no
    ''' device detail, or there is no local button.
    ''' </summary>
    Public Sub ReadMacroFromButton(ByVal buttonIndex As Integer, ByVal macroIndex As Integer)
        Dim detail As Globals.DeviceDetail
        detail = GetDeviceDetail()

        If Not IsDeviceConnected() Or detail Is Nothing Then
            Return
        End If


        ' buttonIndex is one-based: 1 maps to local slot 0. A value of 0 gives -1, and CByte
        ' throws OverflowException on it.
        Dim button As RCButton = RCDevice.GetInstance().GetButton(CByte(buttonIndex - 1))
        If button Is Nothing Then
            Return
        End If
        Dim labelStr As String = button.GetLabel()
        Dim DeviceFixedLabel As String = button.GetFixedLabel()
        Dim buttonNameToPrint As String
        If Not String.IsNullOrEmpty(DeviceFixedLabel) Then
            buttonNameToPrint = DeviceFixedLabel
        ElseIf Not String.IsNullOrEmpty(labelStr) Then
            buttonNameToPrint = labelStr
        Else
            buttonNameToPrint = buttonIndex
        End If

        ' Device calls use the logical index mapped by deviceProps, while the local model is
        ' addressed by visual index minus one.
        Dim logicalButtonIndex As Integer = currentConfig.deviceProps.GetIndexLogicalByVisual(buttonIndex)

        Dim commands = RCDevice.GetInstance().ReadMacroFromButton(logicalButtonIndex, macroIndex)
        Dim header As RCButton = RCDevice.GetInstance().ReadButtonHeader(logicalButtonIndex)

        ' A null header means the read failed. The commands already fetched are then dropped and
        ' the local model stays as it was.
        If (header IsNot Nothing) Then
            button.GetCurrentMacro().SetCommands(commands)
            SetButtonMode(buttonIndex, header.GetMode())
            SetButtonLabel(buttonIndex, header.GetLabel())
            RefreshButtons()
        Else
            MsgBox("Error reading from button!", MsgBoxStyle.Critical)
        End If

    End Sub

    ''' <summary>
    ''' Reads macro 0 and the header, then the remaining macros, into the local button. Nothing is
    ''' applied unless the header read succeeds.
    ''' </summary>
    Public Sub ReadMacrosFromButton(ByVal buttonIndex As Integer)
        Dim detail As Globals.DeviceDetail
        detail = GetDeviceDetail()

        If Not IsDeviceConnected() Or detail Is Nothing Then
            Return
        End If

        Dim button As RCButton = RCDevice.GetInstance().GetButton(CByte(buttonIndex - 1))
        If button Is Nothing Then
            Return
        End If
        Dim labelStr As String = button.GetLabel()
        Dim DeviceFixedLabel As String = button.GetFixedLabel()
        Dim buttonNameToPrint As String
        If Not String.IsNullOrEmpty(DeviceFixedLabel) Then
            buttonNameToPrint = DeviceFixedLabel
        ElseIf Not String.IsNullOrEmpty(labelStr) Then
            buttonNameToPrint = labelStr
        Else
            buttonNameToPrint = buttonIndex
        End If

        Dim logicalButtonIndex As Integer = currentConfig.deviceProps.GetIndexLogicalByVisual(buttonIndex)

        Dim commands = RCDevice.GetInstance().ReadMacroFromButton(logicalButtonIndex, 0)
        Dim header As RCButton = RCDevice.GetInstance().ReadButtonHeader(logicalButtonIndex)

        If (header IsNot Nothing) Then
            button.GetMacros()(0).SetCommands(commands)
            ' The macro count comes from the unit's header, limited to the local list size.
            button.MacrosCount = Math.Min(header.MacrosCount, button.GetMacros().Count)
            SetButtonMode(buttonIndex, header.GetMode())
            SetButtonLabel(buttonIndex, header.GetLabel())

            ' Example: the header reports 5 macros and the local list holds 4, so MacrosCount
            ' becomes 4 and macros 1 to 3 are read. A header count of 0 or 1 makes the upper bound
            ' below 1, so the loop does not run.
            For i As Integer = 1 To Math.Min(header.MacrosCount - 1, button.GetMacros().Count - 1)
                commands = RCDevice.GetInstance().ReadMacroFromButton(logicalButtonIndex, i)
                button.GetMacros()(i).SetCommands(commands)
            Next

            RefreshButtons()
        Else
            MsgBox("Error reading from button!", MsgBoxStyle.Critical)
        End If

    End Sub

    ''' <summary>
    ''' Builds an erase frame or an assign frame for one command, sends it, and treats only an ASCII
    ''' reply starting with "OK BTN" as success. The erase frame carries no macro index. Every index
    ''' goes through CByte, so each must be within 0–255 or an OverflowException is raised.
    ''' </summary>
    Private Function AssignCommandToButton(ByVal cmd As Command, ByVal buttonIndex As Integer,
                                           ByVal macroIndex As Integer, ByVal commandIndex As Integer _
                                           , ByVal isErase As Boolean) As Boolean

        If Not IsDeviceConnected() Then
            Return False
        End If

        Dim logicalButtonIndex As Integer
        logicalButtonIndex = buttonIndex
        Dim commandBuf() As Byte = Nothing
        Dim recvBuf() As Byte = Nothing
        Dim recvLength As Integer
        Dim stringMessage As String

        If isErase Then
            commandBuf = cmd.GetCommDataErase(CByte(logicalButtonIndex), CByte(commandIndex))
        Else
            commandBuf = cmd.GetCommDataAssign(CByte(logicalButtonIndex), CByte(macroIndex), CByte(commandIndex))
        End If

        Try
            ' The return value is the reply length. Zero or less counts as failure with no message
            ' shown.
            recvLength = CommSocket.GetInstance().CommunicateWithConnectedDevice(commandBuf, recvBuf)

            If recvLength > 0 Then

                stringMessage = System.Text.Encoding.ASCII.GetString(recvBuf)
                If stringMessage.StartsWith("OK BTN") Then
                    StatusStripMain.Refresh()
                Else
                    ' Any other reply is shown to the user as is, and the write is reported as
                    ' failed.
                    MsgBox(stringMessage)
                    Return False
                End If
            Else
                Return False
            End If
        Catch e As ApplicationException
            System.Console.WriteLine(e.Message)
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Works in two phases. First every command of every macro to be written is validated. Then the
    ''' header and each command are written. It returns False if no device is connected, the index
    ''' is outside 1..MAX_BUTTON_COUNT, there is no local button, validation fails, or any header or
    ''' command write fails.
    ''' </summary>
    Public Function AssignMacrosToButton(ByVal buttonIndex As Integer) As Boolean
        Dim logicalButtonIndex As Integer, logicalCommandIndex As Integer
        Dim buttonFixedLabel As String, buttonLabel As String, buttonNameToPrint As String
        If Not IsDeviceConnected() Then
            Return False
        End If

        If buttonIndex < 1 Or buttonIndex > MAX_BUTTON_COUNT Then
            'wrong button index
            Return False
        End If

        Dim button As RCButton = RCDevice.GetInstance().GetButton(CByte(buttonIndex - 1))
        If button Is Nothing Then
            Return False
        End If

        buttonNameToPrint = String.Empty

        buttonLabel = button.GetLabel()
        buttonFixedLabel = button.GetFixedLabel()
        If Not String.IsNullOrEmpty(buttonFixedLabel) Then
            buttonNameToPrint = buttonFixedLabel
        ElseIf Not String.IsNullOrEmpty(buttonNameToPrint) Then
            buttonNameToPrint = buttonNameToPrint
        End If

        Dim macroValidFlag As Boolean = True
        Dim buttonMacros As List(Of RCMacro) = button.GetMacros()
        Dim macroCount As Integer = button.MacrosCount

        ' On RC84, buttons above 12 always process 4 macros, whatever MacrosCount says. So their
        ' local macro list must hold at least 4 entries.
        If currentConfig.deviceProps.Family = Globals.DeviceFamilies.RC84 And buttonIndex > 12 Then
            macroCount = 4
        End If

        Dim i As Integer = 0
        For i = 0 To macroCount - 1
            Dim commands As List(Of Command) = buttonMacros(i).GetCommands()

            Dim j As Integer

            For j = 0 To commands.Count - 1
                ' ValidateCommand gets the command's position within its macro. The first invalid
                ' command ends the check of that macro, but the flag stays False for the rest of
                ' the method.
                If (ValidateCommand(j, commands(j)) = False) Then
                    macroValidFlag = False
                    Exit For
                End If
            Next
        Next

        If macroValidFlag Then
            'First assign macros count and button mode
            If ((currentConfig.deviceProps.Family = Globals.DeviceFamilies.RC84) And (buttonIndex > 12)) Then
                'On RC84 we store all macros on the first panel. So all the other panels should have just one macro
                If buttonIndex = 13 Then ' 13 is the first button on the second panel of RC 84
                    ' Button 13 writes a header to each of the four panels, using mode 1 and the
                    ' button's macro count. The results are ANDed, so one failed panel makes the
                    ' flag False while the other panels are still written. Buttons 14 and up on
                    ' RC84 write no header here.
                    For currentPanel As Integer = 0 To 3
                        VisualIndexToLogicalIndex(buttonIndex, currentPanel, 0, logicalButtonIndex, logicalCommandIndex)
                        macroValidFlag = macroValidFlag And (CommSocket.GetInstance().CommSetButtonHeader(Nothing, logicalButtonIndex, button.GetLabel(), CType(1, Byte), CType(button.MacrosCount, Byte)))
                    Next
                End If
            Else
                ' Every other button gets a single header at the position mapped for panel 0,
                ' command 0, using the button's own mode.
                VisualIndexToLogicalIndex(buttonIndex, 0, 0, logicalButtonIndex, logicalCommandIndex)
                macroValidFlag = CommSocket.GetInstance().CommSetButtonHeader(Nothing, logicalButtonIndex, button.GetLabel(), CType(button.GetMode, Byte), CType(button.MacrosCount, Byte))
            End If

            If macroValidFlag Then
                For i = 0 To macroCount - 1
                    Dim commands As List(Of Command) = buttonMacros(i).GetCommands()
                    Dim cmd As Command
                    Dim isErase As Boolean
                    For j As Integer = 0 To commands.Count - 1
                        cmd = commands(j)
                        If (currentConfig.deviceProps.Family = Globals.DeviceFamilies.RC84) And buttonIndex > 12 Then
                            ' On RC84 above button 12, each pass maps to macro i, command 0 and
                            ' sends the macro's first command. A macro with three commands
                            ' therefore sends that first command three times to the same slot, and
                            ' an empty macro sends nothing.
                            VisualIndexToLogicalIndex(buttonIndex, i, 0, logicalButtonIndex, logicalCommandIndex)
                            cmd = commands(0)
                            isErase = False
                        Else
                            VisualIndexToLogicalIndex(buttonIndex, i, j, logicalButtonIndex, logicalCommandIndex)
                            isErase = False
                        End If

                        Dim buttonmode As Byte = IIf(i = 0, button.GetMode, 1)

                        ' The command slot passed on is logicalCommandIndex + 1, which is one-based. The
                        ' first failed write stops the current macro.
                        If Not AssignCommandToButton(cmd, logicalButtonIndex, i, logicalCommandIndex + 1, isErase) Then
                            macroValidFlag = False
                            ' This leaves only the command loop. Later macros are still written,
                            ' but the method returns False.
                            Exit For
                        End If

                        ' The status strip is repainted after each command, so progress stays
                        ' visible during the blocking sends.
                        StatusStripMain.Refresh()

                    Next
                Next
            End If
        Else
            'macro is not valid
        End If

        Return macroValidFlag
    End Function

    ''' <summary>
    ''' First-generation write (RC-2 / RC-52): every button's header and macros go to the device
    ''' as button records. The first failing button stops the write and is reported through
    ''' WriteMacroScriptValidationFlag and WriteMacroScriptErrorMessage.
    ''' </summary>
    Private Sub SendCommands()
        For i As Integer = 1 To currentConfig.deviceProps.ButtonsCount
            ' Example: the label reads "Writing button 3 ..." and is repainted before that
            ' button's blocking write.
            StatusLabel.Text = "Writing button " & i & " ..."
            StatusStripMain.Refresh()
            If Not AssignMacrosToButton(i) Then
                WriteMacroScriptValidationFlag = False
                WriteMacroScriptErrorMessage = "Writing button " & i & " failed."
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' For each table key it emits an EXECUTE_WHENEVER(was_data_received(T)) block. Inside that is
    ''' an IF(MacroMutex==0) guard that sets MacroMutex=1 and loads T into T_pArr, then one
    ''' IF(Array_Contains(T_pArr,T_IN_k)) per macro, translated command by command. It ends with
    ''' MacroMutex=0, EndIF and ENDEXECUTE. tabLevel only sets indentation through TabConcat.
    ''' </summary>
    Public Function WriteMonitorEventsMacros(ByVal SortedMonitorMacros As Dictionary(Of String, List(Of RCMacro))) As StringBuilder

        'write the events macros to a string builder
        Dim StrBuild As New StringBuilder()
        Dim ChanelArray As String
        Dim macroStr, strVolume As String
        Dim MonitorMacroEvent, mutexLock, mutexRelease As String
        Dim SetColor, EndExecute, SendCmd As String
        Dim tempSleep As Double = 0.0
        Dim commandOK As Boolean = True
        Dim curCommand As String = ""
        Dim curName As String = ""
        Dim tabLevel As Integer = 0 ' used to keep the source code fancy
        Dim tabString As String = ""
        Dim errorMessage As String = ""
        Dim swAddress As String
        Dim HasSleep As Boolean
        Dim MacroCmd As String
        Dim Keypad As String
        Dim ledStatusBits, ledEnableBits As Byte
        Dim TurnKeyLight As String
        Dim DriverComand As String
        Dim Value As Integer
        Dim LedString As String

        TurnKeyLight = "Turn_Button_Light("
        Dim ByPass As Boolean = False
        Value = 0

        Keypad = "RC_Keypad = Keypad:2:1"

        strVolume = "RC_Keypad,"
        SetColor = "Set_Button_Color("
        MonitorMacroEvent = "MACRO_START("
        macroStr = "IF(MacroMutex==0)"
        mutexLock = "MacroMutex=1"
        mutexRelease = "MacroMutex=0"
        MacroCmd = "RC_Keypad,"

        EndExecute = "ENDEXECUTE"


        DriverComand = ",""Pressed""))"
        SendCmd = "Send_Command("


        MacroCmd = "RC_Keypad,"

        EndExecute = "ENDEXECUTE"


        DriverComand = ",""Pressed""))"
        SendCmd = "Send_Command("

        HasSleep = False

        For Each Table As String In SortedMonitorMacros.Keys
            ChanelArray = "EXECUTE_WHENEVER(was_data_received(" + Table + "))"
            StrBuild.Append(vbCrLf + ChanelArray)
            ' tabLevel rises twice when a key's block opens and drops twice when it closes, with
            ' +1/-1 around each macro. So it is back at 0 before the next key.
            tabLevel += 1
            StrBuild.Append(vbCrLf + TabConcat(tabLevel) + macroStr)
            tabLevel += 1
            StrBuild.Append(vbCrLf + TabConcat(tabLevel) + mutexLock)
            StrBuild.Append(vbCrLf + TabConcat(tabLevel) + "Array_get_data(" + Table + "," + Table + "_pArr);")
            ' Numbering restarts at 1 for each key, so the k-th macro in the list tests T_IN_k.
            Dim Index As Integer = 1
            For Each port As RCMacro In SortedMonitorMacros.Item(Table)
                StrBuild.Append(vbCrLf + TabConcat(tabLevel) + "IF (Array_Contains(" + Table + "_pArr," + Table + "_IN_" + Index.ToString() + "))")
                tabLevel += 1
                ' A null entry still emits an empty IF/EndIF pair and uses up its number, so the
                ' numbers stay aligned with list positions.
                If (Not port Is Nothing) Then
                    Dim commands = port.GetCommands()
                    If (commands.Count > -1) Then
                        For j As Integer = 0 To commands.Count - 1
                            ' The first invalid command stops translation of the rest of this
                            ' macro. The statements already appended for earlier commands remain
                            ' in the output.
                            If (ValidateCommand(j, commands(j)) = False) Then
                                commandOK = False
                                Exit For
                            Else
                                curCommand = ""

                                curName = ""
                                Try
                                    ' The command bytes are joined with commas, so {1,2,3} gives
                                    ' "1,2,3". With no bytes, curCommand stays empty.
                                    For Each curByte As Integer In commands(j).Bytes
                                        curCommand = curCommand + curByte.ToString() + ","
                                        curName = curName + "%d"
                                    Next
                                    'remove last coma
                                    If curCommand.Length > 0 Then curCommand = curCommand.Remove(curCommand.Length - 1)

                                    'preping Section for the API commands

                                    swAddress = commands(j).Port.ToString() + ","
                                    'If the driver is not the power amp
                                    If Not commands(j).Port.ToString().Equals("POWER_AMP") Then
                                        If Not commands(j).Port.ToString().Equals("BUTTON_COLOR") Then
                                            If commands(j).Port.ToString().Contains("IR") Or commands(j).Port.ToString().Contains("RS") Then
                                                StrBuild.Append(vbCrLf + TabConcat(tabLevel) + SendCmd + swAddress + """" + commands(j).CommandAlias + """)")
                                            ElseIf commands(j).Port.ToString().Contains("RELAY") Then
                                                ' The trailing comma is removed because the relay
                                                ' call takes the port alone. Only a command whose
                                                ' bytes are exactly the single byte 1 opens the
                                                ' relay. Anything else, including no bytes, closes
                                                ' it.
                                                swAddress = swAddress.Remove(swAddress.Length() - 1)
                                                If curCommand = "1" Then
                                                    StrBuild.Append(vbCrLf + TabConcat(tabLevel) + "Relay_Open(" + swAddress + ")")
                                                Else
                                                    StrBuild.Append(vbCrLf + TabConcat(tabLevel) + "Relay_Close(" + swAddress + ")")
                                                End If
                                            ElseIf commands(j).Port.ToString().Contains("SWITCHER") Then
                                                ' Example: bytes {3} on port P emit
                                                ' Change_Channel(P,3).
                                                StrBuild.Append(vbCrLf + TabConcat(tabLevel) + "Change_Channel(" + swAddress + curCommand + ")")
                                            ElseIf commands(j).Port.ToString().Contains("KEYPAD_LCD") Then
                                                StrBuild.Append(vbCrLf + TabConcat(tabLevel) + SendCmd + swAddress + """" + commands(j).DriverCommand + """)")
                                            ElseIf commands(j).Port.ToString().Contains("IGNORE_BUTTON") Then
                                                ' ButtonIgnore entry 0 holds the button argument.
                                                ' Entry 1 equal to "Ignore" selects "On", and any
                                                ' other value selects "Off".
                                                If commands(j).ButtonIgnore.GetValue(1) = "Ignore" Then
                                                    StrBuild.Append(vbCrLf + TabConcat(tabLevel) + "Buttons_Ignore(RC_Keypad," + commands(j).ButtonIgnore.GetValue(0) + ",""On"")")
                                                Else
                                                    StrBuild.Append(vbCrLf + TabConcat(tabLevel) + "Buttons_Ignore(RC_Keypad," + commands(j).ButtonIgnore.GetValue(0) + ",""Off"")")
                                                End If
                                            ElseIf commands(j).Port.ToString().Contains("LOCK_PANEL") Then 'this is only for EMBEDDED configuration
                                                ' A stand-alone configuration targets LOCK-FP 1,
                                                ' otherwise LOCK-FP 2. In both cases "Lock" in
                                                ' PanelLock entry 0 selects ON.
                                                If currentConfig.deviceConfigurationSetup._isStandAloneConfiguration Then
                                                    If commands(j).PanelLock.GetValue(0) = "Lock" Then
                                                        StrBuild.Append(vbCrLf + TabConcat(tabLevel) + "protocol_cmd(1,""LOCK-FP 1,ON"");" + vbCr)
                                                    Else
                                                        StrBuild.Append(vbCrLf + TabConcat(tabLevel) + "protocol_cmd(1,""LOCK-FP 1,OFF"");")
                                                    End If
                                                Else
                                                    If commands(j).PanelLock.GetValue(0) = "Lock" Then
                                                        StrBuild.Append(vbCrLf + TabConcat(tabLevel) + "protocol_cmd(1,""LOCK-FP 2,ON"")" + vbCr)
                                                    Else
                                                        StrBuild.Append(vbCrLf + TabConcat(tabLevel) + "protocol_cmd(1,""LOCK-FP 2,OFF"");")
                                                    End If
                                                End If
                                            End If
                                        Else
                                            ' The color statement takes ButtonColorCmd entries in
                                            ' the order 0, 2, 3, 4, then a literal 0, then entry 1
                                            ' quoted.
                                            StrBuild.Append(vbCrLf + TabConcat(tabLevel) + SetColor + strVolume + commands(j).ButtonColorCmd.GetValue(0) + "," + commands(j).ButtonColorCmd.GetValue(2) + "," + commands(j).ButtonColorCmd.GetValue(3) + "," + commands(j).ButtonColorCmd.GetValue(4) + ",0,""" + commands(j).ButtonColorCmd.GetValue(1) + """)")
                                        End If
                                    Else
                                        swAddress = commands(j).Port.ToString() + ","
                                        ' A power amp command is sent as Send_Command(P,"Volume
                                        ' x"), where x is PowerAmpCmd entry 2.
                                        StrBuild.Append(vbCrLf + TabConcat(tabLevel) + SendCmd + swAddress + """Volume " + commands(j).PowerAmpCmd.GetValue(2) + """)")

                                    End If

                                    ' The low eight bits are read lowest first. Bit i set in the
                                    ' enable mask emits a light statement for button i+1, and the
                                    ' same bit of the status mask chooses On or Off. Example:
                                    ' enable 5 and status 4 emit button 1 Off and button 3 On.
                                    ledEnableBits = commands(j).LedsEnableFlag
                                    ledStatusBits = commands(j).LedsStatusFlag

                                    'preparing the leds command
                                    For i As Integer = 0 To 7
                                        If ledEnableBits Mod 2 = 1 Then
                                            If ledStatusBits Mod 2 = 1 Then
                                                StrBuild.Append(vbCrLf + TabConcat(tabLevel) + TurnKeyLight + MacroCmd + (i + 1).ToString() + ",""On"")")
                                            Else
                                                StrBuild.Append(vbCrLf + TabConcat(tabLevel) + TurnKeyLight + MacroCmd + (i + 1).ToString() + ",""Off"")")
                                            End If
                                        End If
                                        ' Halving both masks moves the next bit into position 0
                                        ' for the next Mod 2 test.
                                        ledEnableBits = Math.Floor(ledEnableBits / 2)
                                        ledStatusBits = Math.Floor(ledStatusBits / 2)
                                    Next
                                Catch
                                End Try
                            End If
                        Next
                    End If
                End If
                ' This closes the per-macro IF opened before the null check, so a null or empty
                ' macro still gets a matching EndIF.
                tabLevel -= 1
                StrBuild.Append(vbCrLf + TabConcat(tabLevel) + "EndIF")
                Index += 1
            Next

            ' The mutex is released inside the guarded IF, after all of the table's macros have
            ' been emitted.
            StrBuild.Append(vbCrLf + TabConcat(tabLevel) + mutexRelease)
            tabLevel -= 1
            StrBuild.Append(vbCrLf + TabConcat(tabLevel) + "EndIF")
            tabLevel -= 1
            StrBuild.Append(vbCrLf + TabConcat(tabLevel) + EndExecute + vbCrLf + vbCrLf)
        Next

        ' The builder is returned unconverted, so the caller can keep appending before producing
        ' the final text.
        Return StrBuild

    End Function

#End Region

End Class
