' Builds and sends the device-side configuration for an RC keypad and keeps the form's button grid
' in step with the RCDevice model. One path turns the second special macro into inactivity-timeout
' script text, and another writes the special macros to a connected device as button headers plus
' commands. Both paths first check each command with ValidateCommand against the byte limit and
' the ports in cmbxPorts. Most UI routines read the selected button index and the device family
' from shared state, the RCDevice singleton and currentConfig.deviceProps.Family, which decide
' button counts, allowed modes and highlighting. The selected index must be set with
' SetCurrentButton before RefreshButtons, RefreshButtonMode and RefreshButtonLabel run, because
' each of them reads it back.
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Ionic.Zip
Imports System.IO
Imports System.Text

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'holds current configuration

    'holds all GUI buttons of device 

    'holds current selected device

    'holds current loaded project file


    ''' <summary>
    ''' writes the script block that runs the inactivity timeout macro
    ''' </summary>
    Public Function WriteInactivityTimeOutMacrosScript(ByVal SchedulMacro As List(Of RCMacro)) As StringBuilder
        Dim byteValues As String = ""
        Dim cmds As List(Of Command)
        Dim delayLine As String
        Dim delayCount As Integer = 0
        Dim delay As Double = 0
        Dim endExecute As String = "ENDEXECUTE"
        Dim mutexCheck As String = "IF(MacroMutex==0)"
        Dim mutexLock As String = "MacroMutex=1"
        Dim hasDelays As Boolean
        ' Both keypad prefixes end with a comma, so the next argument can be appended directly
        ' after them.
        Dim keypadName As String = "RC_Keypad,"
        Dim lightKeypad As String = "RC_Keypad,"
        Dim sendCommand As String = "Send_Command("
        Dim setButtonColor As String = "Set_Button_Color("
        Dim turnButtonLight As String = "Turn_Button_Light("
        Dim enableFlags As Byte
        Dim statusFlags As Byte
        Dim timeoutHeader As String
        Dim portArg As String
        Dim script As New StringBuilder()
        Dim scope As Integer = 0
        Dim timeoutValue As Integer
        Dim lastDelay As Integer

        ' Only element 1, the second macro, is scripted here. With fewer than two macros the
        ' result is Nothing, while a second macro with no commands gives an empty builder, so
        ' callers see two different kinds of empty result.
        If SchedulMacro.Count <= 1 Then Return Nothing

        ' The header re-runs the block whenever the macro's inactivity timeout elapses. For
        ' example, a timeout of 30 gives "EXECUTE_WHENEVER(Timeout(30))".
        timeoutValue = SchedulMacro(1).InactivityTimeout
        timeoutHeader = "EXECUTE_WHENEVER(Timeout(" & timeoutValue.ToString() & "))"
        hasDelays = False
        cmds = SchedulMacro(1).GetCommands()
        If cmds.Count > 0 Then
            script.Append(vbCrLf & timeoutHeader)
            scope += 1
            ' After the mutex check and the lock, scope is 2, and command lines are indented to
            ' that depth until the first EXECUTE_IN adds another level.
            script.Append(vbCrLf & TabConcat(scope) & mutexCheck)
            scope += 1
            script.Append(vbCrLf & TabConcat(scope) & mutexLock)

            For i As Integer = 0 To cmds.Count - 1
                ' ValidateCommand shows its own message box. Leaving the loop here still runs the
                ' closing steps below, so the block stays balanced and holds only the commands
                ' before the invalid one.
                If Not ValidateCommand(i, cmds(i)) Then
                    Exit For
                End If
                byteValues = ""
                ' Any exception here skips the rest of this command's lines, LEDs included. The
                ' delay check below is outside the Try, so its EXECUTE_IN block still opens.
                Try
                    ' The bytes are joined as comma-separated decimals. For example, {1, 12}
                    ' becomes "1,12," and the trim below makes it "1,12".
                    For Each value As Byte In cmds(i).Bytes
                        byteValues = byteValues & value.ToString() & ","
                    Next
                    ' An empty byte list leaves the text empty.
                    If byteValues.Length > 0 Then byteValues = byteValues.Remove(byteValues.Length - 1)
                    portArg = cmds(i).Port.ToString() & ","

                    ' The port's text picks the form of the script line. The Contains tests run in
                    ' order, so a port name that matches several substrings takes the first
                    ' matching branch. A port that matches none of them writes no command line,
                    ' but its LEDs are still scripted.
                    If Not cmds(i).Port.ToString().Equals("POWER_AMP") Then
                        If Not cmds(i).Port.ToString().Equals("BUTTON_COLOR") Then
                            If cmds(i).Port.ToString().Contains("IR") Or cmds(i).Port.ToString().Contains("RS") Then
                                ' IR and RS ports send the command by its quoted alias, not by its
                                ' bytes.
                                script.Append(vbCrLf & TabConcat(scope) & sendCommand & portArg & """" & cmds(i).CommandAlias & """)")
                            ElseIf cmds(i).Port.ToString().Contains("RELAY") Then
                                ' Relays take only the port name, so the trailing comma is
                                ' dropped. Byte text of exactly "1" opens the relay, and any other
                                ' text, including empty, closes it.
                                portArg = portArg.Remove(portArg.Length - 1)
                                If byteValues = "1" Then
                                    script.Append(vbCrLf & TabConcat(scope) & "Relay_Open(" & portArg & ")")
                                Else
                                    script.Append(vbCrLf & TabConcat(scope) & "Relay_Close(" & portArg & ")")
                                End If
                            ElseIf cmds(i).Port.ToString().Contains("SWITCHER") Then
                                ' The byte text becomes the channel arguments, so a command with
                                ' two bytes passes two numbers.
                                script.Append(vbCrLf & TabConcat(scope) & "Change_Channel(" & portArg & byteValues & ")")
                            ElseIf cmds(i).Port.ToString().Contains("KEYPAD_LCD") Then
                                script.Append(vbCrLf & TabConcat(scope) & sendCommand & portArg & """" & cmds(i).DriverCommand & """)")
                            ElseIf cmds(i).Port.ToString().Contains("IGNORE_BUTTON") Then
                                ' ButtonIgnore element 0 is the button argument. Element 1 equal
                                ' to "Ignore" gives "On", and any other value gives "Off".
                                If CStr(cmds(i).ButtonIgnore.GetValue(1)) = "Ignore" Then
                                    script.Append(vbCrLf & TabConcat(scope) & "Buttons_Ignore(RC_Keypad," & CStr(cmds(i).ButtonIgnore.GetValue(0)) & ",""On"")")
                                Else
                                    script.Append(vbCrLf & TabConcat(scope) & "Buttons_Ignore(RC_Keypad," & CStr(cmds(i).ButtonIgnore.GetValue(0)) & ",""Off"")")
                                End If
                            ElseIf cmds(i).Port.ToString().Contains("LOCK_PANEL") Then
                                ' The LOCK-FP target is 1 in a standalone configuration and 2
                                ' otherwise. PanelLock element 0 equal to "Lock" gives ON, and any
                                ' other value gives OFF.
                                If currentConfig.deviceConfigurationSetup._isStandAloneConfiguration Then
                                    If CStr(cmds(i).PanelLock.GetValue(0)) = "Lock" Then
                                        script.Append(vbCrLf & TabConcat(scope) & "protocol_cmd(1,""LOCK-FP 1,ON"");" & vbCr)
                                    Else
                                        script.Append(vbCrLf & TabConcat(scope) & "protocol_cmd(1,""LOCK-FP 1,OFF"");")
                                    End If
                                Else
                                    If CStr(cmds(i).PanelLock.GetValue(0)) = "Lock" Then
                                        script.Append(vbCrLf & TabConcat(scope) & "protocol_cmd(1,""LOCK-FP 2,ON"")" & vbCr)
                                    Else
                                        script.Append(vbCrLf & TabConcat(scope) & "protocol_cmd(1,""LOCK-FP 2,OFF"");")
                                    End If
                                End If
                            End If
                        Else
                            ' The argument order is ButtonColorCmd elements 0, 2, 3 and 4, then a
                            ' literal 0, then element 1 in quotes as the last argument.
                            script.Append(vbCrLf & TabConcat(scope) & setButtonColor & keypadName & CStr(cmds(i).ButtonColorCmd.GetValue(0)) & "," & CStr(cmds(i).ButtonColorCmd.GetValue(2)) & "," & CStr(cmds(i).ButtonColorCmd.GetValue(3)) & "," & CStr(cmds(i).ButtonColorCmd.GetValue(4)) & ",0,""" & CStr(cmds(i).ButtonColorCmd.GetValue(1)) & """)")
                        End If
                    Else
                        portArg = cmds(i).Port.ToString() & ","
                        ' Only PowerAmpCmd element 2 is used; it is sent as the text after "Volume
                        ' ".
                        script.Append(vbCrLf & TabConcat(scope) & sendCommand & portArg & """Volume " & CStr(cmds(i).PowerAmpCmd.GetValue(2)) & """)")
                    End If

                    ' button leds
                    enableFlags = CByte(cmds(i).LedsEnableFlag)
                    statusFlags = CByte(cmds(i).LedsStatusFlag)
                    For led As Integer = 0 To 7
                        If enableFlags Mod 2 = 1 Then
                            If statusFlags Mod 2 = 1 Then
                                script.Append(vbCrLf & TabConcat(scope) & turnButtonLight & lightKeypad & (led + 1).ToString() & ",""On"")")
                            Else
                                script.Append(vbCrLf & TabConcat(scope) & turnButtonLight & lightKeypad & (led + 1).ToString() & ",""Off"")")
                            End If
                        End If
                        ' Halving with Floor moves the next bit into the lowest position for the
                        ' Mod 2 test on the following pass.
                        enableFlags = CByte(Math.Floor(enableFlags / 2))
                        statusFlags = CByte(Math.Floor(statusFlags / 2))
                    Next
                Catch
                End Try

                ' Each delay opens an EXECUTE_IN block that is not closed here, so every later
                ' command nests one tab deeper inside it. delayCount records how many of these
                ' blocks must be closed after the loop.
                If cmds(i).Delay > 0 Then
                    delay = cmds(i).Delay
                    delayLine = "EXECUTE_IN(" & delay.ToString() & ")"
                    script.Append(vbCrLf & TabConcat(scope) & delayLine)
                    scope += 1
                    delayCount += 1
                End If
            Next

            If delayCount > 0 Then
                hasDelays = True
            Else
                hasDelays = False
            End If

            ' With no delays, the mutex is released at depth 2 and scope drops to 1, the depth
            ' where EndIF is written.
            If Not hasDelays Then
                script.Append(vbCrLf & TabConcat(scope) & "MacroMutex=0")
                scope -= 1
            End If

            lastDelay = delayCount
            ' Worked case with two delays: scope is 4 on entry. MacroMutex=0 is written once at
            ' depth 4, inside the innermost delay, so the lock is held until the last delayed
            ' command. ENDEXECUTE is then written at depths 3 and 2.
            While delayCount > 0
                If lastDelay = delayCount Then script.Append(vbCrLf & TabConcat(scope) & "MacroMutex=0")
                delayCount -= 1
                scope -= 1
                script.Append(vbCrLf & TabConcat(scope) & endExecute)
            End While

            ' The extra decrement brings the delay path back to depth 1, so EndIF lines up with
            ' the IF on both paths.
            If hasDelays Then scope -= 1
            script.Append(vbCrLf & TabConcat(scope) & "EndIF")
            scope -= 1

            ' On both paths scope is already 0 after EndIF, so this loop normally adds nothing.
            While scope > 0
                scope -= 1
                script.Append(vbCrLf & TabConcat(scope) & endExecute)
            End While
            ' The final ENDEXECUTE closes EXECUTE_WHENEVER at column 0, and the blank line
            ' separates this block from any script text appended after it.
            script.Append(vbCrLf & endExecute & vbCrLf & vbCrLf)
        End If
        Return script
    End Function

    ''' <summary>
    ''' Returns one tab per scope level. A count of zero or less gives an empty string.
    ''' </summary>
    Private Function TabConcat(ByVal SkopeNum As Integer) As String
        Dim ReturnValue As String = ""
        While (SkopeNum > 0)
            ReturnValue &= vbTab
            SkopeNum -= 1
        End While
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Returns False without sending anything if no device is connected or the index is past the
    ''' list. After that, any failed validation, header write or command write makes it return
    ''' False.
    ''' </summary>
    Public Function AssignSpecialMacro(ByVal macroIndex As Integer) As Boolean
        If Not IsDeviceConnected() Then Return False
        If macroIndex >= (RCDevice.GetInstance.SpecialMacros.Count) Then Return False
            Dim sMacro As RCMacro = RCDevice.GetInstance.SpecialMacros(macroIndex)
            If (sMacro Is Nothing) Then Return False

            Dim success As Boolean = True

            ' first validate all commands
            Dim cmds As List(Of Command) = sMacro.GetCommands()
            ' Every command is checked before anything is sent, so an invalid command leaves the
            ' device untouched by this macro.
            For i As Integer = 0 To cmds.Count - 1
                If ValidateCommand(i, cmds(i)) = False Then
                    success = False
                    Exit For
                End If
            Next
            ' =============================================================
            ' assign macro header - select message string according to type
            ' =============================================================
            Dim buttonIndex As Integer = 41 + macroIndex
            ' The header's count field is 1 when the macro has any commands and 0 when it is
            ' empty, not the actual number of commands.
            Dim commCount As Integer = IIf(cmds.Count = 0, 0, 1)


           
            If success Then
                success = Global.MeldeRel.CommSocket.GetInstance.CommSetButtonHeader(Nothing, buttonIndex, sMacro.UserDescription, 1, commCount, sMacro.Type, sMacro.InactivityTimeout, sMacro.DigitalEvent, sMacro.DigitalHLLevel)

            End If

            ' ================================================
            ' assigne commands to button 
            ' ================================================
            If success Then
                cmds = sMacro.GetCommands()
                For c As Integer = 0 To cmds.Count - 1
                    Dim cmd As Command = cmds(c)
                    ' Commands are numbered from 1 in the order GetCommands returns them. The
                    ' first failure stops the loop, so later commands are not sent.
                    If Not AssignCommandToButton(cmd, buttonIndex, 0, c + 1, False) Then
                        success = False
                        Exit For
                    End If
                Next
            End If
            Return success
    End Function

    ''' <summary>
    ''' First-generation write (RC-52): the special macros 0 and 1 (2 more on RC84) go to the device
    ''' as ConfigurationTransferDlg writes them. The first failure stops and is reported through
    ''' WriteMacroScriptValidationFlag and WriteMacroScriptErrorMessage.
    ''' </summary>
    Private Sub SendSpecialMacros()
        ' RC84 writes macro indices 0, 1 and 2 (buttons 41 to 43). Every other family writes
        ' indices 0 and 1.
        Dim lastMacro As Integer = If(currentConfig.deviceProps.Family = DeviceFamilies.RC84, 2, 1)
        For i As Integer = 0 To lastMacro
            If Not AssignSpecialMacro(i) Then
                WriteMacroScriptValidationFlag = False
                WriteMacroScriptErrorMessage = "Writing special macro " & (i + 1) & " failed."
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' On RC84, visual buttons above 12 map to protocol button 13 plus the macro index, and the
    ''' command index becomes the visual button minus 13. For example, visual button 15 with macro 2
    ''' becomes button 15, command 2. Every other case passes both indices through unchanged.
    ''' </summary>
    Public Sub VisualIndexToLogicalIndex(ByVal visualButtonIndex As Integer, ByVal visualMacroIndex As Integer, ByVal visualCommandIndex As Integer, ByRef logicalButtonIndex As Integer, ByRef logicalCommandIndex As Integer)
        ' visual index is what user sees in the grid
        ' logicl index is coomunications protocol index
        If currentConfig.deviceProps.Family = DeviceFamilies.RC84 And visualButtonIndex > 12 Then
            Dim firstButtonIndex84 = 12
            firstButtonIndex84 = 12

            logicalButtonIndex = 12 + visualMacroIndex + 1
            logicalCommandIndex = visualButtonIndex - firstButtonIndex84 - 1
        Else

            logicalButtonIndex = visualButtonIndex
            logicalCommandIndex = visualCommandIndex
        End If

    End Sub


    Private Function ValidateCommand(ByVal index As Integer, ByVal cmd As Command) As Boolean
        Dim commandBytes As Byte() = Nothing
        Dim responseBytes As Byte() = Nothing
        Dim count As Integer = 0
        ' The length limit applies to command bytes plus response bytes. Responses are not counted
        ' for IR ports, and a missing array adds nothing.
        cmd.GetBytes(commandBytes)
        responseBytes = cmd.GetResponseBytes()

        If cmd.GetIsIRPort Then
            responseBytes = Nothing
        End If

        If Not (commandBytes Is Nothing) Then
            count = commandBytes.Length
        End If

        If Not (responseBytes Is Nothing) Then
            count += responseBytes.Length
        End If

        If count > MAX_COMMAND_LENGTH Then
            MsgBox("Error: invalid command (" & (index + 1) & ")" & vbCrLf & vbCrLf & "command string + response string > " & MAX_COMMAND_LENGTH & " bytes", MsgBoxStyle.Critical)
            Return False
        End If

        Dim portName As String = ""
        Dim IPort As Integer = 0
        Dim success As Boolean = False
        ' GetPort text that is not an integer leaves portName empty, and the lookup below then
        ' fails unless a combo entry has an empty name.
        If (Integer.TryParse(cmd.GetPort, IPort)) Then
            portName = System.Enum.GetName(GetType(Global.MeldeRel.Globals.Ports), IPort)
        End If

        Dim i As Integer
        ' A command is valid only if its port name appears in cmbxPorts. Every item is cast to
        ' PortMap, so the list is expected to contain only PortMap entries.
        For i = 0 To cmbxPorts.Items.Count - 1
            If (CType(cmbxPorts.Items(i), PortMap).portName = portName) Then
                success = True
                Exit For
            End If
        Next

        If Not success Then

            MsgBox("Error: invalid command (" & (index + 1) & ")" & vbCrLf & vbCrLf & "illegal port (" + portName + ")", MsgBoxStyle.Critical)
            Return False
        End If

        Return True
    End Function


    Private Sub ApplayTest()
        ' The upload dialog is shown, but its result has no effect here.
        If (ConfigurationTransferDlg.ShowDialog(ConfigurationTransferDlg.TransferActions.ACTION_UPLOAD) = Windows.Forms.DialogResult.OK) Then

        End If
    End Sub

    Private Sub ApplyNewConfiguration()
        DeactivateDeviceButton()
        ' The script is rebuilt from the current device properties after the selection is cleared,
        ' and the port list is refreshed afterwards so it matches the new configuration.
        ConfigurationTransferDlg.CreateConfigScript(currentConfig.deviceProps)

        RefreshPorts()
    End Sub

    ''' <summary>
    ''' handles clicking Apply
    ''' </summary>
    Private Sub ApplyConfiguration()
        ' The selection is cleared before the upload, and RefreshPorts runs whether or not the
        ' dialog returns OK.
        DeactivateDeviceButton()
        If (ConfigurationTransferDlg.ShowDialog(ConfigurationTransferDlg.TransferActions.ACTION_UPLOAD) = Windows.Forms.DialogResult.OK) Then

        End If
        RefreshPorts()

    End Sub

    ''' <summary>
    ''' returns array of device button indexes based on 
    ''' the type of device. all lower level code is based
    ''' on indexing buttons sequencially, wherein special macro 
    ''' buttons have higher indices than standard macro buttons.
    ''' </summary>
    Public Function GetButtonIDs() As Integer()
        ' ids starts as an empty array and grows by one element per button, giving 1 to 12 for
        ' RC84, 1 to 24 for VP23RC and 1 to 8 for every other family.
        Dim ids(-1) As Integer
        If currentConfig.deviceProps.Family = DeviceFamilies.RC84 Then
            For i = 1 To 12
                ReDim Preserve ids(i - 1)
                ids(i - 1) = i
            Next
        ElseIf currentConfig.deviceProps.Family = DeviceFamilies.VP23RC Then
            For i = 1 To 24
                ReDim Preserve ids(i - 1)
                ids(i - 1) = i
            Next
        Else
            For i = 1 To 8
                ReDim Preserve ids(i - 1)
                ids(i - 1) = i
            Next
        End If
        Return ids
    End Function

    Private Sub ReadConfiguration()
        Dim downloadedProjectFile As String = GLTelvilorFilesFolder & "TempDownloading\projectFile.kpr"
        Dim originalFileName As String
        Dim extractPath As String
        Dim infoText As String
        extractPath = GetWorkingDirectory() & "\Temp"

        ' The form stays disabled until the Finally block, which also runs on the early Exit Sub
        ' after a failed download.
        Me.Enabled = False
        'extract to temp
        Try
            Application.DoEvents()
            If (DownloadFile("http://" & currentDeviceDetail.ip & "/projectFile.kpr") = False) Then
                MsgBox("Failed on reading configuration file from device.")
                Exit Sub
            End If

            ' The steps below read the project file at downloadedProjectFile once DownloadFile
            ' reports success, and it is unzipped into the Temp folder under the working
            ' directory.
            currentProjectFile = downloadedProjectFile
            System.IO.Directory.CreateDirectory(extractPath)
            SimpleUnzip.UnzipDirectory(downloadedProjectFile, extractPath)
            infoText = File.ReadAllText(extractPath & "\info.txt")
            ' info.txt is split on "=", and the text after the first "=" is used as the original
            ' file name. A file with no "=" throws here, and the Catch reports the failure.
            Dim str As String() = infoText.Split(New [Char]() {"="})
            originalFileName = str(1)

            'copy to the original file name
            Dim extractFolderFull As String = Path.GetFullPath(extractPath).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
            ' The destination is resolved to a full path and must stay inside the extraction
            ' folder, so a name containing ".." or a rooted path is rejected before any copy is
            ' made.
            Dim destinationFull As String = Path.GetFullPath(extractPath & "\" & originalFileName)
            If Not destinationFull.StartsWith(extractFolderFull, StringComparison.OrdinalIgnoreCase) Then
                Throw New IOException("Project file name is outside the extraction folder.")
            End If
            File.Copy(currentProjectFile, extractPath & "\" & originalFileName, True)
            ' The project is opened from the renamed copy in Temp, and the download folder is
            ' removed only after opening succeeds.
            currentProjectFile = extractPath & "\" & originalFileName
            OpenLastProjectFile()
            Directory.Delete(GLTelvilorFilesFolder & "\TempDownloading", True)
        Catch
            MsgBox("Failed on reading configuration file from device.")
        Finally
            Me.Enabled = True
        End Try

    End Sub


    Private Sub btnAssign_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAssign.Click
        ApplyConfiguration()
    End Sub


    Private Function GetCurrentDeviceButton() As Button
        Dim currentIndex As Integer = RCDevice.GetInstance().GetCurrentButtonIndex()
        ' Uses the same 1-based index that RefreshButtons uses with deviceButtons.
        Return deviceButtons.Item(currentIndex)
    End Function

    ''' <summary>
    ''' refreshes button states from internal representation:
    ''' colors, labels, tooltips
    ''' </summary>
    Private Sub RefreshButtons()
        Dim currentIndex As Integer = RCDevice.GetInstance().GetCurrentButtonIndex()
        Dim groupMacroIndex As Integer = RCDevice.GetInstance().GetGroupMacroIndex(1)
        Dim btn As Button = Nothing
        Dim hasActiveCommands As Boolean
        Dim ib As RCButton = Nothing
        For i = 1 To deviceButtons.Count
            btn = deviceButtons.Item(i)
            Dim index As Integer = -1

            ' The grid index comes from the DeviceButtonGUI in Tag and is 1-based, while the
            ' RCDevice model is 0-based, hence index - 1 below.
            If (Not (btn.Tag Is Nothing) AndAlso TypeOf btn.Tag Is Globals.DeviceButtonGUI) Then
                index = CType(btn.Tag, DeviceButtonGUI).Index
            End If
            ib = RCDevice.GetInstance().GetButton(index - 1)
            ' Green marks the selected button. On RC84, the button among 9 to 12 whose offset from
            ' 9 equals the group macro index is blue; for example, group macro 2 highlights button
            ' 11.
            If index = currentIndex Then
                btn.BackColor = Color.FromArgb(&H60, &HF0, &H60)
            ElseIf Me.currentConfig.deviceProps.Family = Globals.DeviceFamilies.RC84 And index >= 9 And index <= 12 And groupMacroIndex = index - 9 Then
                btn.BackColor = Color.FromArgb(&H60, &H60, &HF0)
            Else
                btn.BackColor = Color.FromName("ButtonFace")
            End If

            'check the activity of the ib 
            If Not (ib Is Nothing) Then
                Dim lfb As New LabelForButton
                ' Label text is written to the button's first child control.
                If btn.Controls.Count > 0 Then lfb = btn.Controls.Item(0)

                'refresh label ...
                Dim newLabel As String = CType(btn.Tag, DeviceButtonGUI).Caption
                ' The fallback label is the grid position i. When no caption is set, the model
                ' label is added on a second line if it exists, e.g. "3" becomes "3" followed by
                ' "Zone A" on a new line.
                Dim newToolTip As String = i
                If (String.IsNullOrEmpty(newLabel)) Then
                    newLabel = IIf(String.IsNullOrEmpty(ib.GetLabel), newToolTip, newToolTip & vbCrLf & ib.GetLabel)
                End If
                lfb.Text = newLabel


                ' RC84 buttons from 13 upward count as active only if the macro chosen by the
                ' group index has commands. Other buttons use the button's own HasActiveCommands.
                If Me.currentConfig.deviceProps.Family = Globals.DeviceFamilies.RC84 And index >= 13 Then
                    hasActiveCommands = ib.GetMacro(groupMacroIndex).GetCommands.Count > 0
                Else
                    hasActiveCommands = ib.HasActiveCommands
                End If
                ' Three styles are used: selected (magenta text, green border of width 3), no
                ' commands (black text, grey border of width 2), and has commands (blue text, blue
                ' border of width 3).
                If index = currentIndex Then ' active

                    ' button is selected in group
                    lfb.ForeColor = Color.FromArgb(&HC0, 0, &HC0)
                    btn.FlatAppearance.BorderColor = Color.FromArgb(&H60, &HC0, &H60)
                    btn.FlatAppearance.BorderSize = 3

                ElseIf Not hasActiveCommands Then ' deactive

                    lfb.ForeColor = Color.Black
                    btn.FlatAppearance.BorderColor = Color.FromArgb(&H80, &H80, &H80)
                    btn.FlatAppearance.BorderSize = 2
                Else ' not deactive but not active
                    lfb.ForeColor = Color.FromArgb(0, 0, &HC0)
                    btn.FlatAppearance.BorderColor = Color.FromArgb(&H70, &H70, &HFF)
                    btn.FlatAppearance.BorderSize = 3
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' refreshes mode combobox based on current button state
    ''' </summary>
    Private Sub RefreshButtonMode()

        Dim currentIndex As Integer = RCDevice.GetInstance().GetCurrentButtonIndex()
        Dim ib As RCButton = RCDevice.GetInstance().GetCurrentButton()
        If (ib Is Nothing) Then Return
        ' The hold timings show this button's, and their TextChanged handlers write into it.
        currentRCButton = ib
        ' Setting these fields raises their TextChanged handlers, which now write back into ib
        ' because currentRCButton was assigned first.
        txtStartAfter.Text = ib.StartAfter.ToString()
        txtRepeatEvery.Text = ib.RepeatEvery.ToString()


        ' The macro index is read before the mode list is rebuilt and is restored to the toggle
        ' radio buttons at the end.
        Dim macroIndex As Integer = ib.GetCurrentMacroIndex()

        cmbxButtonMode.Items.Clear()

        ' RC84 and VP23RC buttons above 8 offer only MACRO_ON_RELEASE. RC2 offers hold and toggle,
        ' and an UNDEFINED mode is stored as hold.
        If currentConfig.deviceProps.Family = DeviceFamilies.RC84 And currentIndex > 8 Then
            cmbxButtonMode.Items.Add(New ButtonModeOption(ButtonModes.MACRO_ON_RELEASE))
        ElseIf currentConfig.deviceProps.Family = DeviceFamilies.VP23RC And currentIndex > 8 Then
            cmbxButtonMode.Items.Add(New ButtonModeOption(ButtonModes.MACRO_ON_RELEASE))

        ElseIf currentConfig.deviceProps.Family = DeviceFamilies.RC2 Then
            ' first two support hold / toggle, other are disabled
            cmbxButtonMode.Items.Add(New ButtonModeOption(ButtonModes.MACRO_ON_HOLD))
            cmbxButtonMode.Items.Add(New ButtonModeOption(ButtonModes.MACRO_TOGGLE_STATES))
            If (ib.GetMode() = ButtonModes.UNDEFINED) Then
                ib.SetMode(ButtonModes.MACRO_ON_HOLD)
            End If
        Else
            ' all 24 RC24 and other SV devices buttons support all modes
            cmbxButtonMode.Items.Add(New ButtonModeOption(ButtonModes.MACRO_ON_RELEASE))
            cmbxButtonMode.Items.Add(New ButtonModeOption(ButtonModes.MACRO_ON_HOLD))
            cmbxButtonMode.Items.Add(New ButtonModeOption(ButtonModes.MACRO_TOGGLE_STATES))
        End If

        cmbxButtonMode.Enabled = True
        Dim mode As ButtonModes = ib.GetMode()
        cmbxButtonMode.SelectedIndex = -1

        For Each bmo As ButtonModeOption In cmbxButtonMode.Items
            If bmo.Mode = mode Then
                cmbxButtonMode.SelectedIndex = cmbxButtonMode.Items.IndexOf(bmo)
                Exit For
            End If
        Next
        ' If the stored mode is not in the list, the family default (hold for RC2, release
        ' otherwise) is stored. The handler is then called directly so the change is applied as if
        ' the user had picked it.
        If cmbxButtonMode.SelectedIndex = -1 Then
            If currentConfig.deviceProps.Family = DeviceFamilies.RC2 Then
                ib.SetMode(ButtonModes.MACRO_ON_HOLD)
            Else
                ib.SetMode(ButtonModes.MACRO_ON_RELEASE)
            End If

            mode = ib.GetMode()
            For Each bmo As ButtonModeOption In cmbxButtonMode.Items
                If bmo.Mode = mode Then
                    cmbxButtonMode.SelectedIndex = cmbxButtonMode.Items.IndexOf(bmo)
                    Exit For
                End If
            Next
            cmbxButtonMode_SelectedIndexChanged(Nothing, Nothing)
        End If


        ' The mode is read again after the handler, so the selection shows what the button holds
        ' now.
        mode = ib.GetMode()
        For Each bmo As ButtonModeOption In cmbxButtonMode.Items
            If bmo.Mode = mode Then
                cmbxButtonMode.SelectedIndex = cmbxButtonMode.Items.IndexOf(bmo)
                Exit For
            End If
        Next


        ' refresh toggle states list
        Dim radioButton As RadioButton = Nothing
        ' Toggle states 0 to 3 map to rbnToggle1 to rbnToggle4. Any other index leaves radioButton
        ' Nothing, and nothing is checked. A hidden radio button is also left alone.
        Select Case macroIndex
            Case 0 : radioButton = rbnToggle1
            Case 1 : radioButton = rbnToggle2
            Case 2 : radioButton = rbnToggle3
            Case 3 : radioButton = rbnToggle4
        End Select

        If Not radioButton Is Nothing AndAlso radioButton.Visible Then
            radioButton.Checked = True
            ib.SetCurrentMacroIndex(macroIndex)
        End If


        ' refresh toggle states list
        Select Case macroIndex
            Case 0 : radioButton = rbnToggle1
            Case 1 : radioButton = rbnToggle2
            Case 2 : radioButton = rbnToggle3
            Case 3 : radioButton = rbnToggle4
        End Select

        If Not radioButton Is Nothing AndAlso radioButton.Visible Then
            radioButton.Checked = True
            ib.SetCurrentMacroIndex(macroIndex)
        End If

    End Sub

    ''' <summary>
    ''' refresh mode and properies for current device button
    ''' </summary>
    Private Sub ActivateDeviceButton(ByVal index As Integer)
        ' The current index is set first because all three refresh calls below read it back.
        RCDevice.GetInstance().SetCurrentButton(index)
        RefreshButtons()
        pnlMacroPane.Enabled = True
        pnlButtonProps.Enabled = True
        pnlButtonProps.Visible = True
        RefreshButtonMode()
        RefreshButtonLabel()


    End Sub

    ''' <summary>
    ''' The reverse of ActivateDeviceButton: no button is selected (index 0), the panes are
    ''' disabled and hidden as Load leaves them, and the command list and label are emptied.
    ''' </summary>
    Private Sub DeactivateDeviceButton()
        RCDevice.GetInstance().SetCurrentButton(0)
        RefreshButtons()
        pnlMacroPane.Enabled = False
        pnlButtonProps.Enabled = False
        pnlButtonProps.Visible = False
        lstCommands.Items.Clear()
        ' The emptied pane no longer edits the command that was open in it.
        editCommand = Nothing
        RefreshButtonLabel()
    End Sub

    ''' <summary>
    ''' A special or monitor macro was selected in its tree: the device buttons are released and
    ''' the macro pane edits that macro (GetActiveMacro) from its first command.
    ''' </summary>
    Private Sub ActivateDeviceSpecialMacro()
        RCDevice.GetInstance().SetCurrentButton(0)
        RefreshButtons()
        ' Only the button-specific properties are hidden; the macro pane stays enabled so the
        ' special macro's commands can be edited.
        pnlButtonProps.Visible = False
        pnlMacroPane.Enabled = True
        RefreshCommandsList()
        ' The first command is selected only when one exists, since setting SelectedIndex to 0 on
        ' an empty ListBox throws.
        If lstCommands.Items.Count > 0 Then lstCommands.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Shows the current button's label for editing. Setting the text raises
    ''' txtButtonLabel_TextChanged, which stores the same label again.
    ''' </summary>
    Private Sub RefreshButtonLabel()
        Dim button As RCButton = RCDevice.GetInstance().GetCurrentButton()
        If button Is Nothing Then
            txtButtonLabel.Text = ""
            lblButtonName.Text = ""
        Else
            txtButtonLabel.Text = button.GetLabel()
            ' The caption shows the current button's 1-based index, e.g. "Button 5".
            lblButtonName.Text = "Button " & RCDevice.GetInstance().GetCurrentButtonIndex()
        End If
    End Sub

    ''' <summary>
    ''' buttonIndex is the 1-based visual index; 0 (no button selected) changes nothing.
    ''' </summary>
    Private Sub SetButtonLabel(ByVal buttonIndex As Integer, ByVal label As String)
        Dim button As RCButton = RCDevice.GetInstance().GetButton(buttonIndex - 1)
        If button IsNot Nothing Then button.SetLabel(label)
    End Sub

    Private Sub SetButtonMode(ByVal buttonIndex As Integer, ByVal mode As Globals.ButtonModes)
        ' buttonIndex is 1-based and converted to the model's 0-based index. An index with no
        ' button changes nothing.
        Dim button As RCButton = RCDevice.GetInstance().GetButton(buttonIndex - 1)
        If button IsNot Nothing Then button.SetMode(mode)
    End Sub

    ''' <summary>
    ''' Sets the current button's mode. UNDEFINED comes from the mode list while RefreshButtonMode
    ''' clears it, and must not overwrite the mode stored in the button.
    ''' </summary>
    Private Sub SetButtonMode(ByVal mode As Globals.ButtonModes)
        If mode = Globals.ButtonModes.UNDEFINED Then Return
        SetButtonMode(RCDevice.GetInstance().GetCurrentButtonIndex(), mode)
    End Sub

End Class
