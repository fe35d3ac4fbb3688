' Turns the configured macros into text for the device's script language. The four public writers
' each return a StringBuilder for the caller to place in the script: a block triggered by an IR
' input, one block per keypad button event, the startup commands, and a :MACROS section of
' scheduled macros. Every triggered block sets MacroMutex to 1 behind an IF(MacroMutex==0) guard
' and resets it to 0, so a second trigger is ignored while a macro runs. Each command is first
' passed to ValidateCommand. Its port then selects the line form, and a positive Delay opens an
' EXECUTE_IN block that holds the commands after it. TabConcat gives the indentation, which
' follows how deeply the blocks are nested.
Imports System.Text
Imports ipTextbox.ipTextBox
Imports System.Xml.Serialization
Imports System.Threading
Imports System.Math
Imports System.Management

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the EXECUTE_WHENEVER block run when IR input IRInput receives data, with each stored
    ''' IR macro as an if branch that compares the received value with the code taken from the
    ''' macro's name. The indent_counter traces the nesting: the IF guard sits at 1, the guarded
    ''' lines at 2, a macro's commands at 3, and each delayed command puts the commands after it one
    ''' level deeper.
    ''' </summary>
    Public Function WriteRC4MacroScript(ByVal IRInput As Integer) As StringBuilder
        Dim MacrosScript As New StringBuilder
        Dim DataString As String = ""
        Dim NoOfBytes As String = ""
        Dim Sleep As String = ""

        Dim DelayString As String
        Dim InitDelayString As String = ""
        Dim tempDelay As Double = 0D
        Dim MACROStr As String = "MACRO_START("

        Dim DefaultLight As String = "Turn_Button_Light("
        Dim ButtonLightString As String = "RC_Keypad,"
        Dim DefaultButtonColor As String = "Set_Button_Color("
        Dim ButtonColorString As String = "RC_Keypad,"
        Dim EXECUTE_WHENEVER As String = "EXECUTE_WHENEVER(Buttons("
        Dim ENDEXECUTE As String = "ENDEXECUTE"

        Dim hasDelays As Boolean = False

        Dim RC4Macro As List(Of RCMacro)
        Dim InitCmds As String = "RC_Keypad = Keypad:2:1"
        Dim KeyReleasedStr As String = ",""Pressed""))"
        Dim sendCommand As String = "Send_Command("
        Dim openDelayBlocks As Integer = 0
        Dim KeyMacrosTotal As Integer
        Dim InitDefaultCms As Boolean = False

        Dim indexValue As String
        Dim indexName As String

        Dim IRStr1 As String = "IF(MacroMutex==0)"
        Dim MacroMutexStr1 As String = "MacroMutex=1"
        Dim MacroMutexStr0 As String = "MacroMutex=0"
        Dim indx As Integer

        Dim commandsValid As Boolean = True

        ' The value is read once into IRVal, so every if branch below tests the same received
        ' value. The trailing vbCrLf leaves a blank line after it.
        Dim readIRValueLine As String = "IRVal = get_data(IR_IN_" + IRInput.ToString + ")" + vbCrLf
        Dim IRMainStr As String = "EXECUTE_WHENEVER(was_data_received(IR_IN_" + IRInput.ToString + "))" + vbCrLf

        Dim irCode As String
        Dim RCMacroEvent As RCMacro
        ' Input 1 selects the first macro list and any other value selects the second. The IR_IN_
        ' number in the trigger lines is still the value as passed.
        If IRInput = 1 Then
            RC4Macro = RCDevice.GetInstance().RC4In1Macros
        Else
            RC4Macro = RCDevice.GetInstance().RC4In2Macros
        End If
        Dim CommandsConfiguration As List(Of Command)
        Dim indent_counter As Integer

        hasDelays = False

        indent_counter = 0

        ' The mutex is set before the value is read and before any macro branch, so all branches
        ' run under the lock.
        MacrosScript.Append(vbCrLf + IRMainStr)
        indent_counter = indent_counter + 1

        MacrosScript.Append(vbCrLf + TabConcat(indent_counter) + IRStr1)
        indent_counter = indent_counter + 1

        MacrosScript.Append(vbCrLf + TabConcat(indent_counter) + MacroMutexStr1)

        MacrosScript.Append(vbCrLf + TabConcat(indent_counter) + readIRValueLine)

        'inserting the IR Macros that were copied by the user
        For Each RCMacroEvent In RC4Macro
            ' A Nothing entry in the list writes nothing.
            If Not RCMacroEvent Is Nothing Then
                ' Take the event Queue of commands
                CommandsConfiguration = RCMacroEvent.GetCommands()
                ' This holds for any list, so a macro with no commands still writes an empty
                ' if/EndIF pair.
                If CommandsConfiguration.Count > -1 Then

                    ' The code is the third underscore-separated part of the name: a name such as
                    ' "A_B_25" gives 25. A name with fewer than two underscores throws here,
                    ' outside the Try, and the exception leaves this function.
                    irCode = RCMacroEvent.Name.Split("_")(2)
                    ' The vbCrLf at the end leaves a blank line before the first command, and the
                    ' commands are written one level deeper.
                    MacrosScript.Append(vbCrLf + TabConcat(indent_counter) + "if(IRVal == " + irCode + ")" + vbCrLf)
                    indent_counter = indent_counter + 1
                    For indx = 0 To CommandsConfiguration.Count - 1

                        ' A failed command ends only this macro's loop. Its later commands are
                        ' dropped, the blocks it already opened are still closed below, and the
                        ' remaining macros are written.
                        If ValidateCommand(indx, CommandsConfiguration(indx)) = False Then
                            commandsValid = False
                            Exit For
                        End If

                        DataString = ""
                        NoOfBytes = ""

                        Try

                            ' The port name with a trailing comma is the first argument of most
                            ' line forms below.
                            indexName = CommandsConfiguration(indx).Port.ToString + ","

                            If CommandsConfiguration(indx).Port.ToString.Contains("KEYPAD_LCD") Then
                                MacrosScript.Append(vbCrLf + TabConcat(indent_counter) + sendCommand + indexName + """" + CommandsConfiguration(indx).DriverCommand + """)")
                            End If

                            For Each itm As Integer In CommandsConfiguration(indx).Bytes

                                indexValue = itm.ToString
                                DataString = DataString & indexValue & ","
                                NoOfBytes = NoOfBytes + "%d"

                            Next

                            ' This drops the trailing comma; an empty Bytes leaves DataString
                            ' empty. If Bytes is Nothing, the For Each throws, and the Catch skips
                            ' the rest of this command's lines, LED lines included, but its delay
                            ' below is still applied.
                            If DataString.Length > 0 Then DataString = DataString.Remove(DataString.Length - 1)

                            ' POWER_AMP and BUTTON_COLOR must match exactly and are tested first.
                            ' The other port kinds are found by substring in a fixed order: IR or
                            ' RS, then RELAY, SWITCHER, KEYPAD_LCD, IGNORE_BUTTON and LOCK_PANEL.
                            ' A port that matches none of them writes no command line, but its LED
                            ' lines and delay are still written.
                            If Not CommandsConfiguration(indx).Port.ToString().Equals("POWER_AMP") Then

                                If Not CommandsConfiguration(indx).Port.ToString().Equals("BUTTON_COLOR") Then

                                    ' Ports whose names contain IR or RS are sent by their
                                    ' CommandAlias text, quoted.
                                    If CommandsConfiguration(indx).Port.ToString().Contains("IR") Or CommandsConfiguration(indx).Port.ToString().Contains("RS") Then

                                        MacrosScript.Append(vbCrLf + TabConcat(indent_counter) + sendCommand + indexName + """" + CommandsConfiguration(indx).CommandAlias + """)")

                                    ElseIf CommandsConfiguration(indx).Port.ToString().Contains("RELAY") Then

                                        ' The relay form takes only the port, so the comma is
                                        ' removed. The joined bytes decide the action: exactly "1"
                                        ' opens the relay, and anything else closes it, including
                                        ' an empty list or "1,0".
                                        indexName = indexName.Remove(indexName.Length - 1)
                                        If DataString = "1" Then
                                            MacrosScript.Append(vbCrLf + TabConcat(indent_counter) + "Relay_Open(" + indexName + ")")
                                        Else
                                            MacrosScript.Append(vbCrLf + TabConcat(indent_counter) + "Relay_Close(" + indexName + ")")
                                        End If
                                    ElseIf CommandsConfiguration(indx).Port.ToString().Contains("SWITCHER") Then

                                        ' Every byte goes into the call, comma-separated. Bytes
                                        ' {3} give Change_Channel(port,3).
                                        MacrosScript.Append(vbCrLf + TabConcat(indent_counter) + "Change_Channel(" + indexName + DataString + ")")

                                    ElseIf CommandsConfiguration(indx).Port.ToString().Contains("KEYPAD_LCD") Then

                                        MacrosScript.Append(vbCrLf + TabConcat(indent_counter) + sendCommand + indexName + """" + CommandsConfiguration(indx).DriverCommand + """)")

                                    ElseIf CommandsConfiguration(indx).Port.ToString().Contains("IGNORE_BUTTON") Then


                                        ' Value 0 is written unquoted as the button argument.
                                        ' Value 1 equal to "Ignore" gives On, and any other value
                                        ' gives Off.
                                        If CommandsConfiguration(indx).ButtonIgnore.GetValue(1) = "Ignore" Then
                                            MacrosScript.Append(vbCrLf + TabConcat(indent_counter) + "Buttons_Ignore(RC_Keypad," + CommandsConfiguration(indx).ButtonIgnore.GetValue(0) + ",""On"")")
                                        Else
                                            MacrosScript.Append(vbCrLf + TabConcat(indent_counter) + "Buttons_Ignore(RC_Keypad," + CommandsConfiguration(indx).ButtonIgnore.GetValue(0) + ",""Off"")")
                                        End If

                                    ElseIf CommandsConfiguration(indx).Port.ToString().Contains("LOCK_PANEL") Then

                                        ' The stand-alone setting chooses front panel 1 and any
                                        ' other setup chooses panel 2. PanelLock value 0 equal to
                                        ' "Lock" gives ON, and anything else gives OFF.
                                        If currentConfig.deviceConfigurationSetup._isStandAloneConfiguration Then
                                            If CommandsConfiguration(indx).PanelLock.GetValue(0) = "Lock" Then
                                                MacrosScript.Append(vbCrLf + TabConcat(indent_counter) + "protocol_cmd(" + "1" + ",""LOCK-FP 1,ON"");" + vbCr)
                                            Else
                                                MacrosScript.Append(vbCrLf + TabConcat(indent_counter) + "protocol_cmd(" + "1" + ",""LOCK-FP 1,OFF"");")
                                            End If

                                        Else
                                            If CommandsConfiguration(indx).PanelLock.GetValue(0) = "Lock" Then
                                                MacrosScript.Append(vbCrLf + TabConcat(indent_counter) + "protocol_cmd(" + "1" + ",""LOCK-FP 2,ON""" + ")" + vbCr)
                                            Else
                                                MacrosScript.Append(vbCrLf + TabConcat(indent_counter) + "protocol_cmd(" + "1" + ",""LOCK-FP 2,OFF""" + ");")
                                            End If

                                        End If

                                    End If

                                Else

                                    ' The argument order is values 0, 2, 3 and 4, then a literal
                                    ' 0, then value 1 in quotes.
                                    MacrosScript.Append(vbCrLf + TabConcat(indent_counter) + DefaultButtonColor + ButtonColorString + CommandsConfiguration(indx).ButtonColorCmd.GetValue(0) + "," + CommandsConfiguration(indx).ButtonColorCmd.GetValue(2) + "," + CommandsConfiguration(indx).ButtonColorCmd.GetValue(3) + "," + CommandsConfiguration(indx).ButtonColorCmd.GetValue(4) + ",0,""" + CommandsConfiguration(indx).ButtonColorCmd.GetValue(1) + """)")
                                End If
                            Else
                                indexName = CommandsConfiguration(indx).Port.ToString() + ","
                                ' Value 2 of the power amp parameters becomes the quoted "Volume
                                ' n" text sent to the port.
                                MacrosScript.Append(vbCrLf + TabConcat(indent_counter) + sendCommand + indexName + """Volume " + CommandsConfiguration(indx).PowerAmpCmd.GetValue(2) + """)")
                            End If

                            ' Each of the low eight bits controls one LED. An enable bit that is
                            ' set writes LED (bit+1), and the same bit of the status flags chooses
                            ' On or Off. Enable 6 (binary 110) with status 2 (binary 010) writes
                            ' LED 2 On and LED 3 Off.
                            Dim originalLedsEnableFlag As Byte = CType(CommandsConfiguration(indx).LedsEnableFlag, Byte)
                            Dim originaLedsStatusFlag As Byte = CType(CommandsConfiguration(indx).LedsStatusFlag, Byte)
                            For i As Integer = 0 To 7
                                If originalLedsEnableFlag Mod 2 = 1 Then
                                    If originaLedsStatusFlag Mod 2 = 1 Then
                                        MacrosScript.Append(vbCrLf + TabConcat(indent_counter) + DefaultLight + ButtonLightString + (i + 1).ToString + ",""On"")")

                                    Else
                                        MacrosScript.Append(vbCrLf + TabConcat(indent_counter) + DefaultLight + ButtonLightString + (i + 1).ToString + ",""Off"")")
                                    End If
                                End If
                                ' Shifting right brings the next bit to the lowest place, so Mod 2
                                ' reads bit i on pass i.
                                originalLedsEnableFlag = CType(originalLedsEnableFlag >> 1, Byte)
                                originaLedsStatusFlag = CType(originaLedsStatusFlag >> 1, Byte)
                            Next
                        Catch
                        End Try

                        '--------Compiling Sleep String----------------
                        '--------Compiling Sleep String----------------
                        If (CommandsConfiguration(indx).Delay > 0) Then
                            ' Each delayed command opens an EXECUTE_IN block that is left open, so
                            ' every later command nests inside it and its delay adds to the
                            ' earlier ones. For example, delays 2 and 3 put the next command 5
                            ' after the start. The block is counted in openDelayBlocks and closed
                            ' at the end of its macro.
                            tempDelay = CommandsConfiguration(indx).Delay
                            ' The delay is written after the command's own lines, so it holds back
                            ' the commands that come after it and not this one. A delay of 2
                            ' writes EXECUTE_IN(2).
                            DelayString = "EXECUTE_IN(" + tempDelay.ToString() + ")"
                            MacrosScript.Append(vbCrLf + TabConcat(indent_counter) + DelayString)
                            indent_counter = indent_counter + 1
                            openDelayBlocks = openDelayBlocks + 1
                        End If

                    Next
                    ' The macro's EXECUTE_IN blocks are closed inside its if block, so the blocks
                    ' nest and the MacroMutex reset after the last macro is always reached.
                    While openDelayBlocks > 0
                        openDelayBlocks = openDelayBlocks - 1
                        indent_counter = indent_counter - 1
                        MacrosScript.Append(vbCrLf + TabConcat(indent_counter) + ENDEXECUTE)
                    End While
                    ' Returns from the command level to the level of the if line, so the EndIF
                    ' lines up with it.
                    indent_counter = indent_counter - 1
                    MacrosScript.Append(vbCrLf + TabConcat(indent_counter) + "EndIF")
                End If
            End If
        Next

        If openDelayBlocks > 0 Then
            hasDelays = True
        Else
            hasDelays = False
        End If

        ' Each macro closes its own EXECUTE_IN blocks, so none is open here and the reset is
        ' written straight into the IF block, where every trigger reaches it, matched or not; the
        ' indent drops from 2 to 1 for its EndIF. Delayed steps run after the reset.
        If Not hasDelays Then
            MacrosScript.Append(vbCrLf + TabConcat(indent_counter) + MacroMutexStr0)
            indent_counter = indent_counter - 1
        End If

        ' This would close EXECUTE_IN blocks still open from the innermost outward, with
        ' MacroMutex=0 at the deepest level. The macros have closed theirs, so it adds nothing.
        KeyMacrosTotal = openDelayBlocks
        While openDelayBlocks > 0

            If KeyMacrosTotal = openDelayBlocks Then
                MacrosScript.Append(vbCrLf + TabConcat(indent_counter) + MacroMutexStr0)
            End If

            openDelayBlocks = openDelayBlocks - 1
            indent_counter = indent_counter - 1

            MacrosScript.Append(vbCrLf + TabConcat(indent_counter) + ENDEXECUTE)

        End While

        If hasDelays Then
            indent_counter = indent_counter - 1
        End If
        ' Closes the IF(MacroMutex==0) guard at indent 1.
        MacrosScript.Append(vbCrLf + TabConcat(indent_counter) + "EndIF")

        ' After the decrement the count is 0, so the loop writes nothing here. It would close any
        ' level still left above the trigger.
        indent_counter = indent_counter - 1
        While indent_counter > 0
            indent_counter = indent_counter - 1
            MacrosScript.Append(vbCrLf + TabConcat(indent_counter) + ENDEXECUTE)
        End While

        ' Closes the EXECUTE_WHENEVER trigger at column 0. The two line breaks separate this block
        ' from whatever the caller appends next.
        MacrosScript.Append(vbCrLf + ENDEXECUTE + vbCrLf + vbCrLf)

        Return MacrosScript
    End Function

    ''' <summary>
    ''' Builds the trigger block of keypad button buttonIndex (1-based) under the MacroMutex guard,
    ''' in the form the other script writers use. A press runs the current macro; a press/release
    ''' button runs macro 0 on "Pressed" and macro 1 on "Released"; a toggle button runs the macro
    ''' of its Toggle&lt;n&gt; state (declared in :PROGRAM, starting at 1) and then moves to the
    ''' next state. Hold timing comes from the Set_Button_Hold line in :PROGRAM.
    ''' </summary>
    Public Function WriteMacroScript(ByVal buttonIndex As Integer) As StringBuilder
        Dim script As New StringBuilder
        ' Buttons are stored from index 0, while the script numbers them from 1.
        Dim button As RCButton = RCDevice.GetInstance().GetButton(buttonIndex - 1)
        Dim n As String = buttonIndex.ToString()
        ' This text names the button in the validation error message, for example "Invalid command
        ' (2) in button 4."
        Dim owner As String = "button " & n
        Dim events() As String = {"Pressed"}
        ' Only press/release buttons get a second block, for the "Released" event. Every other
        ' mode has a single "Pressed" block.
        If button.GetMode() = Globals.ButtonModes.MACRO_TOGGLE_PRESS_RELEASE Then events = New String() {"Pressed", "Released"}

        For e As Integer = 0 To events.Length - 1
            ' The trigger line is at column 0, the guard at 1, and the guarded lines at 2.
            script.Append(vbCrLf & "EXECUTE_WHENEVER(Buttons(RC_Keypad," & n & ",""" & events(e) & """))")
            script.Append(vbCrLf & TabConcat(1) & "IF(MacroMutex==0)")
            script.Append(vbCrLf & TabConcat(2) & "MacroMutex=1")
            If button.GetMode() = Globals.ButtonModes.MACRO_TOGGLE_STATES Then
                ' The state moves on only after the state blocks, so one block runs per press.
                For s As Integer = 1 To button.MacrosCount
                    script.Append(vbCrLf & TabConcat(2) & "IF(Toggle" & n & "==" & s & ")")
                    AppendMacroCommands(script, button.GetMacro(s - 1).GetCommands(), 3, True, owner)
                    script.Append(vbCrLf & TabConcat(2) & "EndIF")
                Next
                script.Append(vbCrLf & TabConcat(2) & "Toggle" & n & "=Toggle" & n & "+1")
                ' The state wraps back to 1 after the last state. With 3 macros, a press in state
                ' 3 moves it to 4 and then straight back to 1.
                script.Append(vbCrLf & TabConcat(2) & "IF(Toggle" & n & "==" & (button.MacrosCount + 1) & ")")
                script.Append(vbCrLf & TabConcat(3) & "Toggle" & n & "=1")
                script.Append(vbCrLf & TabConcat(2) & "EndIF")
            ElseIf events.Length = 2 Then
                ' Event 0 ("Pressed") runs macro 0 and event 1 ("Released") runs macro 1.
                AppendMacroCommands(script, button.GetMacro(e).GetCommands(), 2, True, owner)
            Else
                ' Other modes run whichever macro the button currently holds.
                AppendMacroCommands(script, button.GetCurrentMacro().GetCommands(), 2, True, owner)
            End If
            script.Append(vbCrLf & TabConcat(1) & "EndIF")
            script.Append(vbCrLf & "ENDEXECUTE" & vbCrLf & vbCrLf)
        Next
        Return script
    End Function

    ''' <summary>
    ''' The STARTUP macro's commands, placed in :PROGRAM so they run once when the script starts:
    ''' no trigger and no mutex, delays as nested EXECUTE_IN blocks.
    ''' </summary>
    Public Function WriteStartupMacroScript(ByVal commands As List(Of Command)) As StringBuilder
        Dim script As New StringBuilder
        ' Scope 0 puts the commands at column 0. No MacroMutex=0 is written, since no guard set
        ' the mutex.
        AppendMacroCommands(script, commands, 0, False, "the startup macro")
        Return script
    End Function

    ''' <summary>
    ''' Appends one macro's command lines at the given scope, with the line forms of the other
    ''' script writers (Send_Command of the KDR alias for IR and serial ports, Relay_Open/Close,
    ''' Change_Channel, Buttons_Ignore, LOCK-FP, Set_Button_Color, Volume, and a Turn_Button_Light
    ''' line per LED the command sets). A delayed command opens an EXECUTE_IN block that holds the
    ''' later commands; releaseMutex puts MacroMutex=0 in the innermost one, so the macro stays
    ''' locked until its last command ran. The blocks are closed again before returning. A command
    ''' that fails ValidateCommand drops it and the later ones and clears
    ''' WriteMacroScriptValidationFlag.
    ''' </summary>
    Private Sub AppendMacroCommands(ByVal script As StringBuilder, ByVal cmds As List(Of Command), ByVal scope As Integer, ByVal releaseMutex As Boolean, ByVal owner As String)
        Dim opened As Integer = 0
        ' There is no Try in this method, so an exception from a command's parameters leaves the
        ' method with the lines already appended kept in script.
        For i As Integer = 0 To cmds.Count - 1
            Dim cmd As Command = cmds(i)
            ' The message counts commands from 1. If the third command fails, the text reads
            ' "Invalid command (3) in " followed by the owner. The lines after the loop still run,
            ' so blocks already opened are closed and the mutex reset is written.
            If Not ValidateCommand(i, cmd) Then
                WriteMacroScriptValidationFlag = False
                WriteMacroScriptErrorMessage = "Invalid command (" & (i + 1) & ") in " & owner & "."
                Exit For
            End If
            ' Each open delay block adds one level. At scope 2, a command after one delayed
            ' command is written at depth 3.
            Dim line As String = vbCrLf & TabConcat(scope + opened)
            Dim port As String = cmd.Port.ToString()
            ' A Nothing Bytes list becomes an empty string. A relay then closes, and a switcher
            ' gets an empty channel argument.
            Dim bytes As String = If(cmd.Bytes Is Nothing, "", String.Join(",", cmd.Bytes))
            ' Exact matches are tested before the substring tests, in the same order as the IR
            ' writer uses.
            If port = "POWER_AMP" Then
                script.Append(line & "Send_Command(" & port & ",""Volume " & cmd.PowerAmpCmd.GetValue(2) & """)")
            ElseIf port = "BUTTON_COLOR" Then
                Dim c As Param = cmd.ButtonColorCmd
                script.Append(line & "Set_Button_Color(RC_Keypad," & c.GetValue(0) & "," & c.GetValue(2) & "," & c.GetValue(3) & "," & c.GetValue(4) & ",0,""" & c.GetValue(1) & """)")
            ElseIf port.Contains("IR") Or port.Contains("RS") Then
                script.Append(line & "Send_Command(" & port & ",""" & cmd.CommandAlias & """)")
            ElseIf port.Contains("RELAY") Then
                ' Only the joined text "1" opens the relay. Every other value, including "",
                ' closes it.
                script.Append(line & If(bytes = "1", "Relay_Open(", "Relay_Close(") & port & ")")
            ElseIf port.Contains("SWITCHER") Then
                script.Append(line & "Change_Channel(" & port & "," & bytes & ")")
            ElseIf port.Contains("KEYPAD_LCD") Then
                script.Append(line & "Send_Command(" & port & ",""" & cmd.DriverCommand & """)")
            ElseIf port.Contains("IGNORE_BUTTON") Then
                script.Append(line & "Buttons_Ignore(RC_Keypad," & cmd.ButtonIgnore.GetValue(0) & If(cmd.ButtonIgnore.GetValue(1) = "Ignore", ",""On"")", ",""Off"")"))
            ElseIf port.Contains("LOCK_PANEL") Then
                ' Stand-alone configurations lock front panel 1, all others front panel 2.
                Dim panel As String = If(currentConfig.deviceConfigurationSetup._isStandAloneConfiguration, "1", "2")
                script.Append(line & "protocol_cmd(1,""LOCK-FP " & panel & If(cmd.PanelLock.GetValue(0) = "Lock", ",ON"");", ",OFF"");"))
            End If
            ' Bit k of the enable flags writes LED k+1, the same bit of the status flags gives On or Off.
            For led As Integer = 0 To 7
                ' Enable 6 with status 2 writes LED 2 On and LED 3 Off, as in the IR writer.
                If (cmd.LedsEnableFlag >> led) Mod 2 = 1 Then
                    script.Append(line & "Turn_Button_Light(RC_Keypad," & (led + 1) & If((cmd.LedsStatusFlag >> led) Mod 2 = 1, ",""On"")", ",""Off"")"))
                End If
            Next
            ' The EXECUTE_IN comes after this command's lines, so the command runs at once and the
            ' delay holds back only the later commands.
            If cmd.Delay > 0 Then
                script.Append(line & "EXECUTE_IN(" & cmd.Delay.ToString() & ")")
                opened += 1
            End If
        Next
        ' The reset sits in the innermost block, so the mutex stays locked until every delayed
        ' step has run. At scope 2 with two delays it is written at depth 4, followed by
        ' ENDEXECUTE at depths 3 and 2. If the last command is delayed, its block holds only this
        ' reset.
        If releaseMutex Then script.Append(vbCrLf & TabConcat(scope + opened) & "MacroMutex=0")
        ' Counting down writes each ENDEXECUTE at the depth of its EXECUTE_IN line, innermost
        ' first.
        While opened > 0
            opened -= 1
            script.Append(vbCrLf & TabConcat(scope + opened) & "ENDEXECUTE")
        End While
    End Sub

    ''' <summary>
    ''' Writes the :MACROS section: one MACRO_START block per scheduled macro that has commands,
    ''' under the same mutex guard, with the reset placed after every delay.
    ''' </summary>
    Public Function WriteScheduleMacrosScript(ByVal SchedulMacro As List(Of RCMacro)) As StringBuilder
        Dim ScheduleMacrosScript As New StringBuilder
        Dim DataString As String = ""
        Dim NoOfBytes As String = ""

        Dim Sleep As String = ""

        Dim DelayString As String
        Dim InitDelayString As String = ""
        Dim tempDelay As Double = 0D
        Dim MACROStr As String = "MACRO_START("

        Dim DefaultLight As String = "Turn_Button_Light("
        Dim ButtonLightString As String = "RC_Keypad,"
        Dim DefaultButtonColor As String = "Set_Button_Color("
        Dim ButtonColorString As String = "RC_Keypad,"
        Dim EXECUTE_WHENEVER As String = "EXECUTE_WHENEVER(Buttons("
        Dim ENDEXECUTE As String = "ENDEXECUTE"

        Dim hasDelays As Boolean = False

        Dim InitCmds As String = "RC_Keypad = Keypad:2:1"
        Dim KeyReleasedStr As String = ",""Pressed""))"
        Dim sendCommand As String = "Send_Command("
        Dim openDelayBlocks As Integer = 0
        Dim KeyMacrosTotal As Integer
        Dim InitDefaultCms As Boolean = False

        Dim indexValue As String
        Dim indexName As String

        Dim IRStr1 As String = "IF(MacroMutex==0)"
        Dim MacroMutexStr1 As String = "MacroMutex=1"
        Dim MacroMutexStr0 As String = "MacroMutex=0"
        Dim indx As Integer

        Dim commandsValid As Boolean = True

        Dim CommandsConfiguration As List(Of Command)
        Dim MacroIndx As Integer
        Dim indent_counter As Integer = 0


        ' Entries 0 and 1 are never written. With fewer than three entries the loop does not run,
        ' and the result is empty, without the :MACROS header.
        For MacroIndx = 2 To SchedulMacro.Count - 1

            hasDelays = False
            CommandsConfiguration = SchedulMacro(MacroIndx).GetCommands()


            ' The header is written once, on the first pass, even if macro 2 has no commands.
            If MacroIndx = 2 Then
                ScheduleMacrosScript.Append(vbCrLf + vbCrLf + ":MACROS" + vbCrLf)
            End If

            ' A macro with no commands writes nothing.
            If CommandsConfiguration.Count > 0 Then

                ' The macro's Type text is the MACRO_START argument. Its guard is written at
                ' indent 1 and its commands at 2.
                ScheduleMacrosScript.Append(vbCrLf + MACROStr + SchedulMacro(MacroIndx).Type.ToString + ")")
                indent_counter = indent_counter + 1

                ScheduleMacrosScript.Append(vbCrLf + TabConcat(indent_counter) + IRStr1)
                indent_counter = indent_counter + 1

                ScheduleMacrosScript.Append(vbCrLf + TabConcat(indent_counter) + MacroMutexStr1)

                For indx = 0 To CommandsConfiguration.Count - 1

                    ' A failed command ends only this macro's command list. Its open blocks are
                    ' still closed below, and the later macros are still written.
                    If ValidateCommand(indx, CommandsConfiguration(indx)) = False Then
                        commandsValid = False
                        Exit For
                    End If

                    DataString = ""
                    NoOfBytes = ""

                    Try

                        indexName = CommandsConfiguration(indx).Port.ToString + ","

                        If CommandsConfiguration(indx).Port.ToString.Contains("KEYPAD_LCD") Then
                            ScheduleMacrosScript.Append(vbCrLf + TabConcat(indent_counter) + sendCommand + indexName + """" + CommandsConfiguration(indx).DriverCommand + """)")
                        End If

                        ' A Nothing Bytes list is skipped here, so the port line and LED lines are
                        ' still written, with DataString left empty.
                        If CommandsConfiguration(indx).Bytes Is Nothing = False Then
                            For Each itm As Integer In CommandsConfiguration(indx).Bytes

                                indexValue = itm.ToString
                                DataString = DataString & indexValue & ","
                                NoOfBytes = NoOfBytes + "%d"

                            Next

                            If DataString.Length > 0 Then DataString = DataString.Remove(DataString.Length - 1)
                        End If

                        ' The port branches, LED lines and swallowed exceptions match those of
                        ' WriteRC4MacroScript.
                        If Not CommandsConfiguration(indx).Port.ToString().Equals("POWER_AMP") Then

                            If Not CommandsConfiguration(indx).Port.ToString().Equals("BUTTON_COLOR") Then

                                If CommandsConfiguration(indx).Port.ToString().Contains("IR") Or CommandsConfiguration(indx).Port.ToString().Contains("RS") Then

                                    ScheduleMacrosScript.Append(vbCrLf + TabConcat(indent_counter) + sendCommand + indexName + """" + CommandsConfiguration(indx).CommandAlias + """)")

                                ElseIf CommandsConfiguration(indx).Port.ToString().Contains("RELAY") Then

                                    indexName = indexName.Remove(indexName.Length - 1)
                                    If DataString = "1" Then
                                        ScheduleMacrosScript.Append(vbCrLf + TabConcat(indent_counter) + "Relay_Open(" + indexName + ")")
                                    Else
                                        ScheduleMacrosScript.Append(vbCrLf + TabConcat(indent_counter) + "Relay_Close(" + indexName + ")")
                                    End If
                                ElseIf CommandsConfiguration(indx).Port.ToString().Contains("SWITCHER") Then

                                    ScheduleMacrosScript.Append(vbCrLf + TabConcat(indent_counter) + "Change_Channel(" + indexName + DataString + ")")

                                ElseIf CommandsConfiguration(indx).Port.ToString().Contains("KEYPAD_LCD") Then

                                    ScheduleMacrosScript.Append(vbCrLf + TabConcat(indent_counter) + sendCommand + indexName + """" + CommandsConfiguration(indx).DriverCommand + """)")

                                ElseIf CommandsConfiguration(indx).Port.ToString().Contains("IGNORE_BUTTON") Then


                                    If CommandsConfiguration(indx).ButtonIgnore.GetValue(1) = "Ignore" Then
                                        ScheduleMacrosScript.Append(vbCrLf + TabConcat(indent_counter) + "Buttons_Ignore(RC_Keypad," + CommandsConfiguration(indx).ButtonIgnore.GetValue(0) + ",""On"")")
                                    Else
                                        ScheduleMacrosScript.Append(vbCrLf + TabConcat(indent_counter) + "Buttons_Ignore(RC_Keypad," + CommandsConfiguration(indx).ButtonIgnore.GetValue(0) + ",""Off"")")
                                    End If

                                ElseIf CommandsConfiguration(indx).Port.ToString().Contains("LOCK_PANEL") Then

                                    If currentConfig.deviceConfigurationSetup._isStandAloneConfiguration Then
                                        If CommandsConfiguration(indx).PanelLock.GetValue(0) = "Lock" Then
                                            ScheduleMacrosScript.Append(vbCrLf + TabConcat(indent_counter) + "protocol_cmd(" + "1" + ",""LOCK-FP 1,ON"");" + vbCr)
                                        Else
                                            ScheduleMacrosScript.Append(vbCrLf + TabConcat(indent_counter) + "protocol_cmd(" + "1" + ",""LOCK-FP 1,OFF"");")
                                        End If

                                    Else
                                        If CommandsConfiguration(indx).PanelLock.GetValue(0) = "Lock" Then
                                            ScheduleMacrosScript.Append(vbCrLf + TabConcat(indent_counter) + "protocol_cmd(" + "1" + ",""LOCK-FP 2,ON""" + ")" + vbCr)
                                        Else
                                            ScheduleMacrosScript.Append(vbCrLf + TabConcat(indent_counter) + "protocol_cmd(" + "1" + ",""LOCK-FP 2,OFF""" + ");")
                                        End If

                                    End If

                                End If

                            Else

                                ScheduleMacrosScript.Append(vbCrLf + TabConcat(indent_counter) + DefaultButtonColor + ButtonColorString + CommandsConfiguration(indx).ButtonColorCmd.GetValue(0) + "," + CommandsConfiguration(indx).ButtonColorCmd.GetValue(2) + "," + CommandsConfiguration(indx).ButtonColorCmd.GetValue(3) + "," + CommandsConfiguration(indx).ButtonColorCmd.GetValue(4) + ",0,""" + CommandsConfiguration(indx).ButtonColorCmd.GetValue(1) + """)")
                            End If
                        Else
                            indexName = CommandsConfiguration(indx).Port.ToString() + ","
                            ScheduleMacrosScript.Append(vbCrLf + TabConcat(indent_counter) + sendCommand + indexName + """Volume " + CommandsConfiguration(indx).PowerAmpCmd.GetValue(2) + """)")
                        End If

                        Dim originalLedsEnableFlag As Byte = CType(CommandsConfiguration(indx).LedsEnableFlag, Byte)
                        Dim originaLedsStatusFlag As Byte = CType(CommandsConfiguration(indx).LedsStatusFlag, Byte)
                        For i As Integer = 0 To 7
                            If originalLedsEnableFlag Mod 2 = 1 Then
                                If originaLedsStatusFlag Mod 2 = 1 Then
                                    ScheduleMacrosScript.Append(vbCrLf + TabConcat(indent_counter) + DefaultLight + ButtonLightString + (i + 1).ToString + ",""On"")")

                                Else
                                    ScheduleMacrosScript.Append(vbCrLf + TabConcat(indent_counter) + DefaultLight + ButtonLightString + (i + 1).ToString + ",""Off"")")
                                End If
                            End If
                            originalLedsEnableFlag = CType(originalLedsEnableFlag >> 1, Byte)
                            originaLedsStatusFlag = CType(originaLedsStatusFlag >> 1, Byte)
                        Next
                    Catch
                    End Try

                    '--------Compiling Sleep String----------------
                    '--------Compiling Sleep String----------------
                    If (CommandsConfiguration(indx).Delay > 0) Then
                        ' The delay blocks stay open until the whole macro is written, so each
                        ' delay adds to the earlier ones. Delays 2 and 3 start the following
                        ' command 5 after the macro starts.
                        tempDelay = CommandsConfiguration(indx).Delay
                        DelayString = "EXECUTE_IN(" + tempDelay.ToString() + ")"
                        ScheduleMacrosScript.Append(vbCrLf + TabConcat(indent_counter) + DelayString)
                        indent_counter = indent_counter + 1
                        openDelayBlocks = openDelayBlocks + 1
                    End If

                Next

                ' Here the count still holds this macro's open blocks, so any delayed command sets
                ' hasDelays.
                If openDelayBlocks > 0 Then
                    hasDelays = True
                Else
                    hasDelays = False
                End If


                ' With no delays the reset is written at indent 2 inside the guard, and the indent
                ' drops to 1 for the EndIF.
                If Not hasDelays Then
                    ScheduleMacrosScript.Append(vbCrLf + TabConcat(indent_counter) + MacroMutexStr0)
                    indent_counter = indent_counter - 1
                End If

                ' openDelayBlocks is counted down to 0 here and indent_counter returns to 0
                ' below, so each schedule macro starts from a clean count even though both are
                ' declared outside the loop.
                KeyMacrosTotal = openDelayBlocks
                While openDelayBlocks > 0

                    ' On the first pass the reset is written at the deepest level, after every
                    ' delayed step. With two delays it goes at indent 4, and ENDEXECUTE lines
                    ' follow at 3 and 2.
                    If KeyMacrosTotal = openDelayBlocks Then
                        ScheduleMacrosScript.Append(vbCrLf + TabConcat(indent_counter) + MacroMutexStr0)
                    End If

                    openDelayBlocks = openDelayBlocks - 1
                    indent_counter = indent_counter - 1

                    ScheduleMacrosScript.Append(vbCrLf + TabConcat(indent_counter) + ENDEXECUTE)

                End While

                ' The closing loop ends at indent 2, so one more step brings the EndIF to 1.
                If hasDelays Then
                    indent_counter = indent_counter - 1
                End If
                ' Closes the IF(MacroMutex==0) guard of this macro.
                ScheduleMacrosScript.Append(vbCrLf + TabConcat(indent_counter) + "EndIF")

                ' The indent reaches 0 here, so the loop writes nothing, and each macro starts the
                ' next one from 0.
                indent_counter = indent_counter - 1
                While indent_counter > 0
                    indent_counter = indent_counter - 1
                    ScheduleMacrosScript.Append(vbCrLf + TabConcat(indent_counter) + ENDEXECUTE)
                End While

                ' Closes the MACRO_START block at column 0 and leaves a blank line before the next
                ' macro.
                ScheduleMacrosScript.Append(vbCrLf + ENDEXECUTE + vbCrLf + vbCrLf)

            End If

        Next

        Return ScheduleMacrosScript
    End Function

End Class
