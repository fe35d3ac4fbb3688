' Builds the controller script for the master knob. The script is an EXECUTE_WHENEVER block that
' runs when Master_Knob data arrives. It reads the knob offset and, while holding a MacroMutex
' guard, replays button 12's macro commands once per positive step or button 13's once per
' negative step. Each command is checked with ValidateCommand and then turned into a script call
' chosen from its port name, followed by any LED on/off lines taken from its flag bytes. The
' counter variable sets the depth passed to TabConcat, so every opening line must be matched by a
' decrement and a closing line in the same order.
Imports System.IO
Imports System.Management
Imports System.Threading
Imports System.Text
Imports Telvilor.WebGenerator

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


#Region "Knobs Code"


    ''' <summary>
    ''' Returns a new StringBuilder holding one full EXECUTE_WHENEVER ... ENDEXECUTE block, starting
    ''' with a line break and ending with two blank lines.
    ''' </summary>
    Function WriteKnobUpDownMacros(ByVal buttonIndex As Integer) As StringBuilder

        Dim sb As New StringBuilder
        Dim allCommands As String = ""
        Dim bytesFormat As String = ""
        Dim i As Integer = 0
        Dim showMessage As Boolean = True

        Dim lightled As String = "Turn_Button_Light("

        Dim RC_KeypadStr As String = "RC_Keypad,"

        Dim Set_Button_Color As String = "Set_Button_Color("

        ' The mutex test and set lines make the generated block skip a knob event that arrives
        ' while a previous one is still being processed; the matching reset is written after the
        ' direction IF closes.
        Dim MacroMutex As String = "IF(MacroMutex==0)"
        Dim MacroMutexSetStr As String = "MacroMutex=1"
        Dim MacroMutexResetStr As String = "MacroMutex=0"
        Dim RC_KeypadStr2 As String = "RC_Keypad,"

        Dim execWheneverStr As String = "EXECUTE_WHENEVER(was_data_received(Master_Knob))"
        Dim EndExecuteStr As String = "ENDEXECUTE"

        Dim Send_Command As String = "Send_Command("

        ' Nesting depth, starting at 0. Traced through the steps below: the mutex IF is at depth
        ' 1, the IF/Else at 2, each WHILE at 3 and every replayed command at 4.
        Dim counter As Integer
        'Lets build the macro for the next button

        sb.Append(vbCrLf & execWheneverStr)
        counter = counter + 1
        sb.Append(vbCrLf & TabConcat(counter) & MacroMutex)
        counter = counter + 1
        sb.Append(vbCrLf & TabConcat(counter) & MacroMutexSetStr)
        sb.Append(vbCrLf & TabConcat(counter) & "knob_offset = get_data(Master_Knob)")

        ' Button 12 fills the positive-offset branch and button 13 the Else branch, so they must
        ' run in this order for the IF ... Else ... EndIF lines to nest correctly. For offset 3
        ' the generated WHILE runs button 12's commands three times.
        For buttonNum As Integer = 12 To 13

            If (buttonNum = 12) Then
                sb.Append(vbCrLf & TabConcat(counter) & "IF (knob_offset > 0)")
                counter = counter + 1
                sb.Append(vbCrLf & TabConcat(counter) & "WHILE (knob_offset > 0)")
                counter = counter + 1
                sb.Append(vbCrLf & TabConcat(counter) & "knob_offset = knob_offset - 1")

            ElseIf (buttonNum = 13) Then
                ' The Else reuses depth 2 because the previous pass brought counter back from 4 to
                ' 2.
                sb.Append(vbCrLf & TabConcat(counter) & "Else")
                counter = counter + 1
                sb.Append(vbCrLf & TabConcat(counter) & "WHILE (knob_offset < 0)")
                counter = counter + 1
                sb.Append(vbCrLf & TabConcat(counter) & "knob_offset = knob_offset + 1")
            End If

            ' Buttons are fetched by fixed numbers from the RCDevice singleton, not from
            ' buttonIndex.
            Dim currentButton As RCButton = RCDevice.GetInstance().GetButton(buttonNum)
            Dim macros As List(Of RCMacro) = currentButton.GetMacros()
            Dim totalMacros As Integer = currentButton.MacrosCount

            Dim buttonName As String = buttonIndex

            For Each macro As RCMacro In macros

                If macro Is Nothing = False Then

                    Dim commands As List(Of Command) = macro.GetCommands()


                    If commands.Count > -1 Then

                        For j As Integer = 0 To commands.Count - 1
                            'Lets validate all the required information before writing it on the file
                            If ValidateCommand(j, commands.Item(j)) = False Then
                                ' Failed validation abandons the rest of this macro's commands;
                                ' later macros of the same button are still processed.
                                showMessage = False
                                Exit For
                            End If

                            allCommands = ""
                            bytesFormat = ""




                            Try

                                Dim commandBytes() As Byte = commands.Item(j).Bytes
                                Dim index As Integer

                                ' Each byte widens to Integer and is written in decimal with a
                                ' trailing comma. For example, bytes {2,5} give "2,5,".
                                For Each index In commandBytes

                                    allCommands = allCommands + index.ToString + ","
                                    bytesFormat = bytesFormat + "%d"
                                Next

                                ' An empty byte array leaves the text empty. For bytes {2,5} the
                                ' text is "2,5".
                                If allCommands.Length > 0 Then allCommands = allCommands.Remove(allCommands.Length - 1)

                                ' Port names are compared as text; the trailing comma is kept for
                                ' calls that take further arguments.
                                Dim portArg As String = commands.Item(j).Port.ToString & ","

                                ' POWER_AMP and BUTTON_COLOR are tested first by exact name. The
                                ' remaining ports are matched by substring, in order, so the first
                                ' Contains that succeeds picks the output.
                                If Not commands.Item(j).Port.ToString.Equals("POWER_AMP") Then 'Power amp command does not work like other commands. Give it a special case.


                                    If Not commands.Item(j).Port.ToString.Equals("BUTTON_COLOR") Then


                                        If commands.Item(j).Port.ToString.Contains("IR") Or commands.Item(j).Port.ToString.Contains("RS") Then
                                            sb.Append(vbCrLf + TabConcat(counter) + Send_Command + portArg + """" + commands.Item(j).CommandAlias + """)")
                                        ElseIf commands.Item(j).Port.ToString.Contains("RELAY") Then

                                            ' Relay calls take only the port, so the trailing
                                            ' comma is dropped. A byte text of exactly "1" opens
                                            ' the relay; any other value, including an empty one,
                                            ' closes it.
                                            portArg = portArg.Remove(portArg.Length - 1)
                                            If allCommands = "1" Then 'Relay Open
                                                sb.Append(vbCrLf + TabConcat(counter) + "Relay_Open" + "(" + portArg + ")")
                                            Else 'Relay Closed
                                                sb.Append(vbCrLf + TabConcat(counter) + "Relay_Close" + "(" + portArg + ")")
                                            End If

                                        ElseIf commands.Item(j).Port.ToString.Contains("SWITCHER") Then

                                            ' The switcher channel is the comma-joined byte text.
                                            ' For example, a single byte 4 gives
                                            ' Change_Channel(port,4).
                                            sb.Append(vbCrLf + TabConcat(counter) + "Change_Channel" + "(" + portArg + allCommands + ")")

                                        ElseIf commands.Item(j).Port.ToString.Contains("KEYPAD_LCD") Then

                                            sb.Append(vbCrLf + TabConcat(counter) + Send_Command + portArg + """" + commands.Item(j).DriverCommand + """)")

                                        ElseIf commands.Item(j).Port.ToString.Contains("IGNORE_BUTTON") Then

                                            ' ButtonIgnore element 0 is the button argument, and
                                            ' element 1 equal to "Ignore" selects "On"; any other
                                            ' value selects "Off".
                                            If (commands.Item(j).ButtonIgnore.GetValue(1) = "Ignore") Then

                                                sb.Append(vbCrLf + TabConcat(counter) + "Buttons_Ignore(RC_Keypad," +
                                                          commands.Item(j).ButtonIgnore.GetValue(0) + ",""On"")")

                                            Else

                                                sb.Append(vbCrLf + TabConcat(counter) + "Buttons_Ignore(RC_Keypad," +
                                                          commands.Item(j).ButtonIgnore.GetValue(0) + ",""Off"")")

                                            End If

                                        ElseIf commands.Item(j).Port.ToString.Contains("LOCK_PANEL") Then

                                            ' The stand-alone setting chooses LOCK-FP 1 or LOCK-FP
                                            ' 2, and PanelLock element 0 equal to "Lock" chooses
                                            ' ON over OFF.
                                            If currentConfig.deviceConfigurationSetup._isStandAloneConfiguration Then
                                                If commands.Item(j).PanelLock.GetValue(0) = "Lock" Then
                                                    sb.Append(vbCrLf + TabConcat(counter) + "protocol_cmd(1,""LOCK-FP 1,ON"");" + vbCr)
                                                Else
                                                    sb.Append(vbCrLf + TabConcat(counter) + "protocol_cmd(1,""LOCK-FP 1,OFF"");")
                                                End If

                                            Else
                                                If commands.Item(j).PanelLock.GetValue(0) = "Lock" Then
                                                    sb.Append(vbCrLf + TabConcat(counter) + "protocol_cmd(1,""LOCK-FP 2,ON"")" + vbCr)
                                                Else
                                                    sb.Append(vbCrLf + TabConcat(counter) + "protocol_cmd(1,""LOCK-FP 2,OFF"");")
                                                End If
                                            End If

                                        End If
                                    Else

                                        ' ButtonColorCmd elements are written in the order 0, 2,
                                        ' 3, 4, then a literal 0, with element 1 quoted last.
                                        sb.Append(vbCrLf & TabConcat(counter) & Set_Button_Color & RC_KeypadStr & commands.Item(
                                                  j).ButtonColorCmd.GetValue(0) & "," & commands.Item(j).ButtonColorCmd.GetValue(
                                                  2) & "," & commands.Item(j).ButtonColorCmd.GetValue(3) & "," & commands.Item(
                                                  j).ButtonColorCmd.GetValue(4) & ",0,""" & commands.Item(j).ButtonColorCmd.GetValue(
                                                  1) & """)")

                                    End If


                                Else

                                    ' Power amp output sends the quoted text "Volume " followed by
                                    ' PowerAmpCmd element 2 to the port.
                                    portArg = (commands.Item(j).Port.ToString + ",")

                                    sb.Append(vbCrLf + TabConcat(counter) + Send_Command + portArg + """Volume " +
                                              commands.Item(j).PowerAmpCmd.GetValue(2) + """)")

                                End If

                                ' LED lines are added after whatever port line was written, even
                                ' when no port branch matched.
                                Dim enableFlag As Byte = CByte(commands.Item(j).LedsEnableFlag)
                                Dim statusFlag As Byte = CByte(commands.Item(j).LedsStatusFlag)
                                ' Bit i of each flag byte controls LED i+1. Enable 5 (101) with
                                ' status 4 (100) gives LED 1 Off and LED 3 On, and nothing for LED
                                ' 2.
                                For i = 0 To 7
                                    If ((enableFlag Mod 2) = 1) Then 'Enable flag mod 2 to chaeck if the LSB in 1.

                                        If ((statusFlag Mod 2) = 1) Then  'Light ON
                                            sb.Append(vbCrLf & TabConcat(counter) & lightled & RC_KeypadStr2 & (i + 1).ToString & ",""On"")")
                                        Else   'Light OFF
                                            sb.Append(vbCrLf & TabConcat(counter) & lightled & RC_KeypadStr2 & (i + 1).ToString & ",""Off"")")
                                        End If

                                    End If

                                    ' Halving and flooring moves the next bit into the lowest
                                    ' place. For example, 5 becomes 2 and then 1.
                                    enableFlag = CByte(Math.Floor(enableFlag / 2)) 'Shift both the enable and the status flag to the right 
                                    statusFlag = CByte(Math.Floor(statusFlag / 2))
                                Next
                            Catch
                            End Try

                        Next

                    End If

                End If
            Next


            'We are at the end of the knob direction block
            counter = counter - 1
            ' The EndWhile goes at depth 3, and then counter returns to 2, ready for the Else or
            ' the final EndIF.
            sb.Append(vbCrLf & TabConcat(counter) & "EndWhile")

            counter = counter - 1

            ' Only after the second direction are the IF/Else closed and the mutex released, both
            ' at depth 2, and then the depth drops to 1.
            If buttonNum = 13 Then
                sb.Append(vbCrLf & TabConcat(counter) & "EndIF")
                sb.Append(vbCrLf & TabConcat(counter) & MacroMutexResetStr)
                counter = counter - 1
            End If
        Next

        ' This EndIF closes the MacroMutex test at depth 1, leaving counter at 0 after the next
        ' line.
        sb.Append(vbCrLf & TabConcat(counter) & "EndIF")

        counter = counter - 1

        ' With balanced nesting counter is already 0 here, so this loop writes nothing. It only
        ' adds indented ENDEXECUTE lines if the depth were left above zero.
        While counter > 0

            counter = counter - 1
            sb.Append(vbCrLf & TabConcat(counter) & EndExecuteStr)

        End While

        ' The outer ENDEXECUTE is written with no indentation, and the two blank lines separate
        ' this block from any text added after it.
        sb.Append(vbCrLf & EndExecuteStr & vbCrLf & vbCrLf)
        Return sb

    End Function


#End Region

End Class
