' Edits the commands of whichever macro the device tabs currently show, and maps a connected
' device's model to its properties entry. Editing runs ValidateParameters, then
' UpdateCommandWithParameters to copy the editor controls into a Command, then changes the RCMacro
' and lstCommands at the same index, then RefreshActiveMacroSource. Keeping that shared index is
' what lets a list position stand for a macro position. UpdateCommandWithParametersQuiet pushes
' live edits into the command without dialogs. The vendor, device and revision combos form a
' cascade, each filtered by the selected port's kind.
Imports System
Imports System.IO.Ports
Imports System.Drawing.Color
Imports System.Text
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Threading

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Labels shown by UpdateResponseQueryMessage, one for each state of the wait and specific
    ''' response checkboxes.
    ''' </summary>
    Private Const ResponseQueryNoResponseText As String = "No response querying"
    Private Const ResponseQueryResponseText As String = "If there is no response -- flash led and exit macro"
    Private Const ResponseQuerySpecificResponseText As String = "If there is no response or response doesn't match -- flash led and exit macro"


    ''' <summary>
    ''' Scans devicePropertiesList in order and returns the first entry whose Type text contains the
    ''' given type's text, or Nothing. Because this is a substring test, a type whose name lies
    ''' inside another type's name can match that other entry if it comes first.
    ''' </summary>
    Private Function GetDeviceProperties(ByVal type As DeviceTypes) As DeviceProperties

        Dim i As Integer
        For i = 0 To devicePropertiesList.Count - 1
            If devicePropertiesList.Item(i).Type.ToString().Contains(type.ToString) Then
                Return devicePropertiesList.Item(i)
            End If
        Next

        Return Nothing
    End Function
    ''' <summary>
    ''' Maps a model string to a properties entry; for each entry in list order the first matching
    ''' branch returns it. SV/SL models: SV-551 and SV-552 match an entry whose name contains the
    ''' model; others need a name equal to both the current config's name and the model, or a name
    ''' that contains the model but not the config name, or both containing SL-14RC. Other models
    ''' look only at entries without SV or SL in the name. Requires details.model and
    ''' currentConfig.deviceProps to be set, since And/Or evaluate both sides.
    ''' </summary>
    Private Function GetDeviceType(ByVal details As DeviceDetail) As DeviceProperties
        Dim i As Integer
        For i = 0 To devicePropertiesList.Count - 1
            If details.model.Contains("SV") Or details.model.Contains("SL") Then
                If details.model.Contains("SV-551") Then
                    If (devicePropertiesList.Item(i).Name.Contains(details.model)) Then
                        Return devicePropertiesList.Item(i)
                    End If
                ElseIf details.model.Contains("SV-552") Then
                    If (devicePropertiesList.Item(i).Name.Contains(details.model)) Then
                        Return devicePropertiesList.Item(i)
                    End If
                Else
                    If (devicePropertiesList.Item(i).Name.Equals(currentConfig.deviceProps.Name) And devicePropertiesList.Item(i).Name.Equals(details.model)) Then
                        Return devicePropertiesList.Item(i)
                    ElseIf (Not devicePropertiesList.Item(i).Name.Contains(currentConfig.deviceProps.Name) And devicePropertiesList.Item(i).Name.Contains(details.model)) Then
                        Return devicePropertiesList.Item(i)
                    ElseIf (devicePropertiesList.Item(i).Name.Contains("SL-14RC") And details.model.Contains("SL-14RC")) Then
                        Return devicePropertiesList.Item(i)
                    End If
                End If
            ElseIf (Not devicePropertiesList.Item(i).Name.Contains("SV") And Not devicePropertiesList.Item(i).Name.Contains("SL")) Then
                ' RC-63E models take the first non-SV/SL entry whose name contains "63-E" or
                ' contains the whole model.
                If (details.model.Contains("RC-63E")) Then
                    If (details.model.Contains("RC-63E") And devicePropertiesList.Item(i).Name.Contains("63-E")) Then
                        Return devicePropertiesList.Item(i)
                    ElseIf (devicePropertiesList.Item(i).Name.Contains(details.model)) Then
                        Return devicePropertiesList.Item(i)
                    End If
                Else
                    ' Any model containing "RC-6" takes the first non-SV/SL entry whose name
                    ' contains "RC-6", so list order decides between such entries. Otherwise names
                    ' are matched in either direction of containment.
                    If (details.model.Contains("RC-6") And devicePropertiesList.Item(i).Name.Contains("RC-6")) Then
                        Return devicePropertiesList.Item(i)
                    ElseIf (devicePropertiesList.Item(i).Name.Contains(details.model) Or details.model.Contains(devicePropertiesList.Item(i).Name)) Then
                        Return devicePropertiesList.Item(i)
                    End If
                End If
            ElseIf (devicePropertiesList.Item(i).Name.Contains("WP-500") And details.model.Contains("WP-500")) Then
                Return devicePropertiesList.Item(i)
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Goes from the connected device's detail to a type, then to a properties entry by type-name
    ''' containment. Nothing when no device detail is known or no entry matches.
    ''' </summary>
    Public Function GetCurrentDeviceProperties() As DeviceProperties
        If currentDeviceDetail IsNot Nothing Then
            Dim type As DeviceTypes = GetTypeByDeviceDetail(currentDeviceDetail)
            Return GetDeviceProperties(type)
        End If

        Return Nothing
    End Function

    Private Sub chkWait4Resp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWaitForResponse.CheckedChanged
        ' The specific response combo follows the checkbox's Enabled state, not its Checked state,
        ' so unchecking the wait box disables both.
        Me.chkSpecificResponse.Enabled = Me.chkWaitForResponse.Checked
        Me.cmbxSpecificResponse.Enabled = Me.chkSpecificResponse.Enabled
        Me.txtResponseDelay.Enabled = Me.chkWaitForResponse.Checked
        Me.lblResponseExitCondition.Enabled = Me.chkWaitForResponse.Checked

        UpdateResponseQueryMessage()
        ' Writes the change into the command being edited without validation dialogs. This does
        ' nothing when auto validation is off or no command is being edited.
        UpdateCommandWithParametersQuiet(Me.editCommand)
    End Sub
    Private Sub UpdateResponseQueryMessage()
        If Me.chkWaitForResponse.Checked Then
            If Me.chkSpecificResponse.Checked Then
                Me.lblResponseExitCondition.Text = ResponseQuerySpecificResponseText
            Else
                Me.lblResponseExitCondition.Text = ResponseQueryResponseText
            End If
        Else
            Me.lblResponseExitCondition.Text = ResponseQueryNoResponseText
        End If
    End Sub

    ''' <summary>
    ''' Counts the listed commands that have a positive delay. More than five blocks a new command
    ''' unless the device name contains RC-2 or RC-52. Example: six delayed commands give a count of
    ''' 6, which shows the message and exits; five still allow the add. An exception during the
    ''' count or the name check is swallowed and the insert goes ahead.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        Try
            Me.DelayCounter = 0
            For Each com As Command In Me.lstCommands.Items
                If com.Delay > 0 Then
                    Me.DelayCounter = Me.DelayCounter + 1
                End If
            Next
            If Me.DelayCounter > 5 And Not currentConfig.deviceProps.Name.Contains("RC-2") And Not currentConfig.deviceProps.Name.Contains("RC-52") Then
                MsgBox("You have reched to the maximun commands with delay", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
        Catch ex As Exception

        End Try
        ' Runs before InsertCommand, so whatever it leaves in the editor controls is what the new
        ' command is built from.
        ClearAllParameters(True)
        InsertCommand(-1)
        Me.txtCommandDescription.Focus()

    End Sub

    ''' <summary>
    ''' Same delay limit as btnNew but without the Try. The editor fields are not cleared, so the
    ''' appended command is a copy of what the editor currently shows.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnDuplicate.Click
        Me.DelayCounter = 0
        For Each com As Command In Me.lstCommands.Items
            If com.Delay > 0 Then
                Me.DelayCounter = Me.DelayCounter + 1
            End If
        Next
        If Me.DelayCounter > 5 And Not currentConfig.deviceProps.Name.Contains("RC-2") And Not currentConfig.deviceProps.Name.Contains("RC-52") Then
            MsgBox("You have reched to the maximun commands with delay,please remove the delay from the last command.", MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        InsertCommand(-1)

    End Sub

    ''' <summary>
    ''' Changes the selected command in place; nothing happens without a selection.
    ''' </summary>
    Private Sub btnModify_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnModify.Click
        If Me.lstCommands.SelectedIndex = -1 Then
            Return
        End If

        ModifyCommand(Me.lstCommands.SelectedIndex)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelete.Click, Button12.Click
        ' The count is taken before the removal, so it still includes the command being deleted.
        Me.DelayCounter = 0
        For Each com As Command In Me.lstCommands.Items
            If com.Delay > 0 Then
                Me.DelayCounter = Me.DelayCounter + 1
            End If
        Next
        If Me.lstCommands.SelectedIndex = -1 Then
            Return
        End If

        DeleteCommand(Me.lstCommands.SelectedIndex)

    End Sub

    ''' <summary>
    ''' Checks run in order; the first failure shows a critical box and returns False.
    ''' </summary>
    Private Function ValidateParameters(ByVal isNewCommand As Boolean) As Boolean

        If GetActiveMacro() Is Nothing Then
            MsgBox("Macro not selected", MsgBoxStyle.Critical)
            Return False
        End If

        ' The size limit applies only to inserts. With MAX_COMMANDS_IN_MACRO items already listed,
        ' a new command is refused, but modifying an existing one is still allowed.
        If isNewCommand And Me.lstCommands.Items.Count >= MAX_COMMANDS_IN_MACRO Then
            MsgBox("Max. " + MAX_COMMANDS_IN_MACRO.ToString() + " commands in button", MsgBoxStyle.Critical)
            Return False
        End If

        If Me.chkWaitForResponse.Checked And Me.chkSpecificResponse.Checked Then
            ' A specific response must convert to bytes through the driver parser; Nothing from it
            ' means the text is rejected.
            If Drivers.GetInstance().MixList2Bytes(Me.cmbxSpecificResponse.Text.Trim(), False) Is Nothing Then
                MsgBox("Illegal response string", MsgBoxStyle.Critical)
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Index -1 appends; any other index inserts at that position in both the macro and the list,
    ''' so list index stays equal to macro index. The fill step runs ValidateParameters a second
    ''' time, and its result is not checked here.
    ''' </summary>
    Private Sub InsertCommand(ByVal index As Integer)
        Dim isInvalid As Boolean = Not ValidateParameters(True)
        If isInvalid Then Return
        '* Single macro per button is supported, single macro step per macro is supported
        Dim macroSrc As RCMacro = GetActiveMacro()
        If macroSrc Is Nothing Then Return
        Dim cmd As New Command(Me.txtCommandDescription.Text)
        UpdateCommandWithParameters(cmd)
        If index = -1 Then
            macroSrc.AddCommand(cmd)
            ' Items.Add returns the new item's position, which becomes the selection so the new
            ' command is shown as current.
            Dim lstIndex As Integer = Me.lstCommands.Items.Add(cmd)
            Me.lstCommands.SelectedIndex = lstIndex
        Else
            macroSrc.AddCommand(index, cmd)
            Me.lstCommands.Items.Insert(index, cmd)
            Me.lstCommands.SelectedIndex = index
        End If
        ' The command count changed, so the tab's source view is redrawn to show whether the macro
        ' is now empty or not.
        RefreshActiveMacroSource()
    End Sub

    Private Sub ModifyCommand(ByVal index As Integer)
        Dim isInvalid As Boolean = Not ValidateParameters(False)
        If isInvalid Then Return

        Dim macroSrc As RCMacro = GetActiveMacro()
        If macroSrc Is Nothing Then Return

        ' The list holds the macro's own Command objects, so filling this object also changes the
        ' item shown. The list is rebuilt only to redraw its text; RefreshActiveMacroSource is
        ' skipped because the count is unchanged.
        Dim cmd As Command = macroSrc.GetCommand(index)
        If cmd Is Nothing Then Return
        UpdateCommandWithParameters(cmd)
        RefreshCommandsList()
        Me.lstCommands.SelectedIndex = index
    End Sub

    Private Sub DeleteCommand(ByVal index As Integer)
        '* Single macro per button is supported
        '* Then single macro step per macro is supported
        Dim macroSrc As RCMacro = GetActiveMacro()
        If macroSrc Is Nothing Then Return
        If index <> -1 Then
            ' Removes from the list and the macro at the same index to keep them aligned.
            Me.lstCommands.Items.RemoveAt(index)
            macroSrc.RemoveCommand(index)
            ' The selection moves to the item that took the removed one's place, or else to the
            ' last item. Example: deleting index 2 of 3 leaves 2 items, so index 1 is selected.
            ' Deleting the only item selects -1.
            If index < Me.lstCommands.Items.Count Then Me.lstCommands.SelectedIndex = index Else Me.lstCommands.SelectedIndex = Me.lstCommands.Items.Count - 1
        End If
        RefreshActiveMacroSource()
    End Sub

    ''' <summary>
    ''' The macro the command editor works on, by the selected tab: the current macro of the
    ''' selected device button, the selected special macro, or the macro last picked on the RC-4
    ''' or monitor events tab. Nothing when none is selected.
    ''' </summary>
    Private Function GetActiveMacro() As RCMacro
        Dim tab As TabPage = tabsDevice.SelectedTab
        If tab Is tabDeviceSpecialMacros Then
            If treeSpecialMacros.SelectedNode Is Nothing Then Return Nothing
            Return CType(treeSpecialMacros.SelectedNode.Tag, RCMacro)
        ElseIf tab Is tabDeviceRC4_1 Then
            Return SelectedRC4ActiveMacro
        ElseIf tab Is tabDeviceRC4_2 Then
            Return SelectedRC4In2ActiveMacro
        ElseIf tab Is tabDeviceMonitorEvents Then
            Return SelectedMonitorActiveMacro
        End If
        ' The front panel and any other tab fall back to the current macro of the device's current
        ' button.
        Dim button As RCButton = RCDevice.GetInstance().GetCurrentButton()
        If button Is Nothing Then Return Nothing
        Return button.GetCurrentMacro()
    End Function

    ''' <summary>
    ''' Fills the list with the active macro's own Command objects, so list index = macro index
    ''' (empty without a macro); callers select an item themselves. keepSelection is for an edit of
    ''' the selected command: the texts are redrawn and the same index is selected again without
    ''' raising SelectedIndexChanged, which would reload the editor fields. The command buttons follow
    ''' the new list.
    ''' </summary>
    Private Sub RefreshCommandsList(Optional ByVal keepSelection As Boolean = False)
        Dim macro As RCMacro = GetActiveMacro()
        Dim selected As Integer = lstCommands.SelectedIndex
        If keepSelection Then RemoveHandler lstCommands.SelectedIndexChanged, AddressOf lstCommands_SelectedIndexChanged
        lstCommands.BeginUpdate()
        lstCommands.Items.Clear()
        If macro IsNot Nothing Then
            For Each cmd As Command In macro.GetCommands()
                lstCommands.Items.Add(cmd)
            Next
        End If
        lstCommands.EndUpdate()
        If keepSelection Then
            ' Clamps to the new length. Example: a selection of 4 in a list rebuilt to 3 items
            ' becomes 2. An empty list gives -1, which clears the selection.
            lstCommands.SelectedIndex = Math.Min(selected, lstCommands.Items.Count - 1)
            AddHandler lstCommands.SelectedIndexChanged, AddressOf lstCommands_SelectedIndexChanged
        End If
        RefreshCommandButtons()
    End Sub

    ''' <summary>
    ''' Redraws the view that shows the active macro, so a macro that gained or lost its commands
    ''' is marked as such: the device buttons, the special macro tree or the monitor events tree.
    ''' </summary>
    Private Sub RefreshActiveMacroSource()
        ' Only these three tabs have a view to redraw; the RC-4 tabs are left as they are.
        If tabsDevice.SelectedTab Is tabDeviceSpecialMacros Then
            RefreshSpecialMacros()
        ElseIf tabsDevice.SelectedTab Is tabDeviceMonitorEvents Then
            RefreshMonitorMacros()
        ElseIf tabsDevice.SelectedTab Is tabDeviceFrontPanel Then
            RefreshButtons()
        End If
    End Sub

    Private Function GetCurrentCommand() As Command
        ' Nothing when no list item is selected.
        Return CType(Me.lstCommands.SelectedItem, Command)
    End Function

    Private Function GetCurrentCommandBytes() As Byte()

        Dim bytes As Byte() = Nothing

        Dim cmd As Command = GetCurrentCommand()
        If Not cmd Is Nothing Then
            ' GetBytes fills the local through its argument; the result stays Nothing without a
            ' selected command.
            cmd.GetBytes(bytes)
        End If

        Return bytes
    End Function
    ''' <summary>
    ''' Copies the editor controls into cmd like UpdateCommandWithParameters, but without
    ''' ValidateParameters or dialogs, and it also rebuilds some option combos. Returns False when
    ''' auto validation is off or cmd is Nothing, and then nothing is touched. It also returns False
    ''' when no list item is selected, but by then cmd has already been updated.
    ''' </summary>
    Private Function UpdateCommandWithParametersQuiet(cmd As Command) As Boolean

        If autoCommandFieldsValidation = False Then Return False

        If cmd Is Nothing Then Return False

        ' 32-byte buffers that GetLedsData fills further down.
        Dim response As Byte(), responseTrigger As Byte() = New Byte(31) {}, responseData As Byte() = New Byte(31) {}

        response = Nothing

        If Me.chkWaitForResponse.Checked Then
            If Me.chkSpecificResponse.Checked Then
                response = Drivers.GetInstance().MixList2Bytes(Me.cmbxSpecificResponse.Text.Trim(), False)
                ' txtResponseDelay must hold a whole number from 0 to 255, or Byte.Parse throws.
                cmd.SetResponse(BranchCases.Response_Mismatch, BranchAction.Exit_Macro, response, Byte.Parse(Me.txtResponseDelay.Text))
            Else
                cmd.SetResponse(BranchCases.No_Response, BranchAction.Exit_Macro, Nothing, Byte.Parse(Me.txtResponseDelay.Text))
            End If
        Else
            ' Without waiting, the branch is cleared and the delay argument is fixed at 1.
            cmd.SetResponse(BranchCases.None, BranchAction.None, Nothing, 1)
        End If

        ' The protocol bytes come from the driver command picked in cmbxCommands; with none
        ' picked, the command's bytes are set to Nothing.
        Dim selectedCmd As Command = CType(Me.cmbxCommands.SelectedItem, Command)
        If selectedCmd Is Nothing Then
            cmd.SetBytes(Nothing)
        Else
            Dim bytes As Byte()
            bytes = Nothing
            selectedCmd.GetBytes(bytes)
            cmd.SetBytes(bytes)
        End If

        cmd.SetName(Me.txtCommandDescription.Text)
        cmd.SetVendor(Me.cmbxVendors.Text)
        cmd.SetDevice(Me.cmbxDevices.Text)
        cmd.SetRevision(Me.cmbxRevisions.Text)
        cmd.SetCommand(Me.cmbxCommands.Text)

        Dim state As String = Me.cmbxState.Text
        Dim ignoreButton As String = Me.cmbxIgnoreButton.Text
        Dim lockPanel As String = Me.cmbxLockPanel.Text
        ' Display names are stored under other names: "Fast Blink" becomes "Blink 1" and "Slow
        ' Blink" becomes "Blink 2"; On and Off pass through unchanged. UpdateCommandWithParameters
        ' passes cmbxState.Text without this mapping.
        If state.Equals("Fast Blink") Then
            state = "Blink 1"
        ElseIf state.Equals("Slow Blink") Then
            state = "Blink 2"
        End If

        cmd.SetButtonColor(Me.cmbxCommands.Text, state, Me.lblButtonColor.BackColor)
        cmd.SetPowerAmp(Me.cmbxCommands.Text, Me.cmbxChannelList.Text, Me.trbDbValue.Value, Me.cmbxDirection.Text, Me.cmbxStage.Text, Me.cmbxDynamicCombo.Text, Me.cmbxStereo.Text)

        cmd.SetButtonIgnore(Me.cmbxCommands.Text, ignoreButton)
        cmd.SetPanelLock(Me.cmbxLockPanel.Text)
        ' These lists are rebuilt only after their current texts have been stored into cmd, so
        ' clearing them does not lose this update's values.
        Me.cmbxChannelList.Items.Clear()
        Me.cmbxChannelList.Items.Add("Cat-5 in")
        Me.cmbxChannelList.Items.Add("Aux in")
        Me.cmbxChannelList.Items.Add("Mixer")
        Me.cmbxState.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cmbxIgnoreButton.Items.Clear()
        Me.cmbxLockPanel.Items.Clear()

        ' The state list is filled once and not cleared: a DropDownList holds the chosen state only
        ' as its selection, which the next update (its own SelectedIndexChanged runs one) reads.
        If Me.cmbxState.Items.Count = 0 Then
            Me.cmbxState.Items.Add("On")
            Me.cmbxState.Items.Add("Off")
            Me.cmbxState.Items.Add("Fast Blink")
            Me.cmbxState.Items.Add("Slow Blink")
        End If
        Me.cmbxIgnoreButton.Items.Add("Ignore")
        Me.cmbxIgnoreButton.Items.Add("Unignore")
        Me.cmbxLockPanel.Items.Add("Lock")
        Me.cmbxLockPanel.Items.Add("Unlock")

        ' For a mixer stage or the Channel command, the channel list is rebuilt without the
        ' "Mixer" entry.
        If Me.cmbxStage.Text.StartsWith("Mixer") Or Me.cmbxCommands.Text.Equals("Channel") Then
            Me.cmbxChannelList.Items.Clear()
            Me.cmbxChannelList.Items.Add("Cat-5 in")
            Me.cmbxChannelList.Items.Add("Aux in")
        End If
        ' The Val result is always replaced by TryParse; text that does not parse gives 0. Seconds
        ' are kept as typed; otherwise milliseconds become seconds rounded to one decimal.
        ' Example: 1260 becomes 1.26, which rounds to 1.3; 40 becomes 0.04, which rounds to 0.
        Dim delay As Double
        If Me.txtDelay.Text <> "" Then
            delay = Val(Me.txtDelay.Text)
        End If
        If Double.TryParse(Me.txtDelay.Text, delay) = False Then
            delay = 0
        Else
            If Me.rbnDelaySeconds.Checked Then
            Else
                delay = Math.Round(delay / 1000, 1)
            End If
        End If

        cmd.SetDelay(delay)

        ' Fills the two 32-byte buffers from the LED controls before they are stored on the
        ' command.
        Me.GetLedsData(responseTrigger, responseData)
        cmd.SetLeds(responseTrigger, responseData)

        cmd.SetButtonColor2(GetButtonColor2())

        ' Requires a selected port; without one, portName is read from Nothing.
        Dim selectedPort As PortMap = CType(Me.cmbxPorts.SelectedItem, PortMap)
        cmd.SetPort(selectedPort.portName)
        Dim otherCmd As Command = CType(Me.cmbxCommands.SelectedItem, Command)
        ' The IR flag follows the chosen driver command, and is False when there is none.
        If Not otherCmd Is Nothing Then cmd.IsIR = otherCmd.IsIR Else cmd.IsIR = False

        Dim port As Globals.Ports
        port = CType(cmd.GetPort(), Globals.Ports)
        ' Commands on RELAY or SWITCHER ports store no vendor, device or revision.
        If port.ToString().StartsWith("RELAY") Or port.ToString().StartsWith("SWITCHER") Then
            cmd.SetVendor("")
            cmd.SetDevice("")
            cmd.SetRevision("")
        End If

        Dim selectedCommand As Command = CType(Me.lstCommands.SelectedItem, Command)
        If selectedCommand Is Nothing Then Return False

        ' Redraws the list text while keeping the selection and without raising
        ' SelectedIndexChanged, so the editor fields being typed into are not reloaded.
        RefreshCommandsList(True)

        Return True

    End Function

    ''' <summary>
    ''' Runs ValidateParameters first and returns False on failure, leaving cmd untouched. Otherwise
    ''' fills cmd from the editor controls in the same order as the quiet version, without
    ''' rebuilding any combos or the list. It returns True once validation has passed.
    ''' </summary>
    Private Function UpdateCommandWithParameters(ByRef cmd As Command) As Boolean

        Dim isInvalid As Boolean = Not ValidateParameters(False)
        If isInvalid Then Return False

        Dim responseTrigger As Byte() = New Byte(31) {}, responseData As Byte() = New Byte(31) {}

        Dim response As Byte() = Nothing

        If Me.chkWaitForResponse.Checked Then
            If Me.chkSpecificResponse.Checked Then
                response = Drivers.GetInstance().MixList2Bytes(Me.cmbxSpecificResponse.Text.Trim(), False)
                cmd.SetResponse(BranchCases.Response_Mismatch, BranchAction.Exit_Macro, response, Byte.Parse(Me.txtResponseDelay.Text))
            Else
                cmd.SetResponse(BranchCases.No_Response, BranchAction.Exit_Macro, Nothing, Byte.Parse(Me.txtResponseDelay.Text))
            End If
        Else
            cmd.SetResponse(BranchCases.None, BranchAction.None, Nothing, 1)
        End If

        Dim selectedCmd As Command = CType(Me.cmbxCommands.SelectedItem, Command)
        If selectedCmd Is Nothing Then
            cmd.SetBytes(Nothing)
        End If
        If Not selectedCmd Is Nothing Then
            Dim bytes As Byte()
            bytes = Nothing
            selectedCmd.GetBytes(bytes)
            cmd.SetBytes(bytes)
        End If

        cmd.SetName(Me.txtCommandDescription.Text)
        cmd.SetVendor(Me.cmbxVendors.Text)
        cmd.SetDevice(Me.cmbxDevices.Text)
        cmd.SetRevision(Me.cmbxRevisions.Text)
        cmd.SetCommand(Me.cmbxCommands.Text)

        cmd.SetButtonColor(Me.cmbxCommands.Text, Me.cmbxState.Text, Me.lblButtonColor.BackColor)
        cmd.SetButtonIgnore(Me.cmbxCommands.Text, Me.cmbxIgnoreButton.Text)
        cmd.SetPanelLock(Me.cmbxLockPanel.Text)
        cmd.SetPowerAmp(Me.cmbxCommands.Text, Me.cmbxChannelList.Text, Me.trbDbValue.Value.ToString(), Me.cmbxDirection.Text, Me.cmbxStage.Text, Me.cmbxDynamicCombo.Text, Me.cmbxStereo.Text)

        Dim delay As Double
        If Me.txtDelay.Text <> "" Then
            delay = Val(Me.txtDelay.Text)
        End If
        ' Same delay rule as the quiet update: unparsable text gives 0, and milliseconds become
        ' seconds rounded to one decimal.
        If Double.TryParse(Me.txtDelay.Text, delay) = False Then
            delay = 0
        Else
            If Me.rbnDelaySeconds.Checked Then
                delay = delay
            Else
                delay = Math.Round(delay / 1000, 1)
            End If
        End If
        cmd.SetDelay(delay)

        GetLedsData(responseTrigger, responseData)
        cmd.SetLeds(responseTrigger, responseData)

        cmd.SetButtonColor2(GetButtonColor2())

        Dim selectedPort As PortMap = CType(Me.cmbxPorts.SelectedItem, PortMap)
        cmd.SetPort(selectedPort.portName)
        Dim otherCmd As Command = CType(Me.cmbxCommands.SelectedItem, Command)
        If Not otherCmd Is Nothing Then cmd.IsIR = otherCmd.IsIR Else cmd.IsIR = False

        Dim port As Globals.Ports
        port = CType(cmd.GetPort(), Globals.Ports)
        ' Here only RELAY ports have their vendor, device and revision cleared.
        If port.ToString().StartsWith("RELAY") Then
            cmd.SetVendor("")
            cmd.SetDevice("")
            cmd.SetRevision("")
        End If

        ' Gathers one line for each problem found: an empty description, no port, an IR command on
        ' a non-IR port or the reverse, or no driver command for the port.
        Dim validationSB As New StringBuilder()

        If cmd.GetName() Is Nothing OrElse cmd.GetName() = "" Then
            validationSB.AppendLine("* The command has no description")
        End If

        If port.ToString() = "None" Then
            validationSB.AppendLine("* The command has no port")
        Else
            If Not otherCmd Is Nothing Then
                If port.ToString().StartsWith("IR") Then
                    If Not otherCmd.IsIR Then
                        validationSB.AppendLine("* A none-IR command was assigned to an IR port")
                    End If
                Else
                    If otherCmd.IsIR Then
                        validationSB.AppendLine("* An IR command was assigned to a none-IR port")
                    End If
                End If
            Else
                validationSB.AppendLine("* No driver command was assigned to port " + selectedPort.portDescription)
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Turns editor text into bytes. Quoted text gives its ASCII bytes; otherwise the tokens, split
    ''' on commas if any are present or else on spaces, are read as decimal or as hex with a 0x or
    ''' &amp;H prefix. Returns Nothing for empty input, an unclosed quote, or any token that fails.
    ''' Example: "0x1A,255" gives {26, 255}, but "1, 0x1A" fails because " 0x1A" does not start with
    ''' the prefix. A double space makes an empty token, which also fails.
    ''' </summary>
    Public Function ParseByteString(ByVal byteStr As String) As Byte()

        Dim bytes As Byte() = Nothing

        byteStr = Trim(byteStr)

        If byteStr <> "" Then

            If byteStr(0) = """" Then
                ' A lone quote character, or text with no closing quote, leaves bytes as Nothing.
                ' A pair of quotes with nothing between gives an empty array.
                If byteStr.Length > 1 And byteStr(byteStr.Length - 1) = """" Then
                    byteStr = Mid(byteStr, 2, byteStr.Length - 2)
                    bytes = System.Text.Encoding.ASCII.GetBytes(byteStr)
                End If
            Else
                Dim strBytes() As String
                If byteStr.Contains(",") Then
                    strBytes = byteStr.Split(","c)
                Else
                    strBytes = byteStr.Split(" "c)
                End If

                ReDim bytes(strBytes.Length - 1)
                Dim i As Integer
                For i = 0 To strBytes.Length - 1
                    Try
                        If strBytes(i).StartsWith("0x") Or strBytes(i).StartsWith("&H") Then
                            bytes(i) = Byte.Parse(Microsoft.VisualBasic.Right(strBytes(i), strBytes(i).Length - 2), System.Globalization.NumberStyles.HexNumber)
                        Else
                            bytes(i) = Byte.Parse(strBytes(i))
                        End If
                    Catch ex As Exception
                        Return Nothing
                    End Try

                Next
            End If

        Else
            bytes = Nothing
        End If

        Return bytes

    End Function

    ''' <summary>
    ''' Rebuilds the vendor list with only the vendors that have commands for the selected port's
    ''' kind: IR, or serial/Ethernet. With no port selected the list stays empty. Only when the
    ''' driver set has no vendors at all is RefreshDevices called directly, to empty the levels
    ''' below.
    ''' </summary>
    Private Sub RefreshVendors()
        Dim prevVendor As String = Me.cmbxVendors.Text
        Me.cmbxVendors.Items.Clear()

        If Drivers.GetInstance().GetVendors() Is Nothing Then
            RefreshDevices()
            Return
        End If

        Dim selectedPort As PortMap
        selectedPort = CType(Me.cmbxPorts.SelectedItem, PortMap)
        If Not selectedPort Is Nothing Then
            Dim vendor As Vendor
            For Each vendor In Drivers.GetInstance().GetVendors()
                If vendor.HasCommandsOfType(selectedPort.IsIRPort, selectedPort.IsRS232Port Or selectedPort.IsRS485Port Or selectedPort.IsEthernetPort) Then
                    Me.cmbxVendors.Items.Add(vendor)
                End If
            Next
        End If

        If Me.cmbxVendors.Items.Count > 0 Then
            Dim newSelectedVendorIndex As Integer
            ' Keeps the earlier vendor when its exact text is still listed; otherwise
            ' FindStringExact gives -1, which Max turns into the first entry.
            newSelectedVendorIndex = Math.Max(0, Me.cmbxVendors.FindStringExact(prevVendor))
            Me.cmbxVendors.SelectedIndex = newSelectedVendorIndex
        End If
    End Sub

    ''' <summary>
    ''' Same filtering one level down. With no vendor selected, or no matching device, the combo is
    ''' disabled and the cascade continues into RefreshRevisions so the lower levels empty as well.
    ''' The device calls are late-bound because device is untyped.
    ''' </summary>
    Private Sub RefreshDevices()
        Dim prevDevice As String = Me.cmbxDevices.Text
        Me.cmbxDevices.Items.Clear()

        If Me.cmbxVendors.SelectedIndex = -1 Then
            Me.cmbxDevices.Enabled = False
            RefreshRevisions()
            Return
        End If

        Dim selectedPort As PortMap
        selectedPort = CType(Me.cmbxPorts.SelectedItem, PortMap)
        If Not selectedPort Is Nothing Then
            Dim device
            For Each device In Me.cmbxVendors.SelectedItem.GetDevices()
                If device.HasCommandsOfType(selectedPort.IsIRPort, selectedPort.IsRS232Port Or selectedPort.IsRS485Port Or selectedPort.IsEthernetPort) Then
                    Me.cmbxDevices.Items.Add(device)
                End If
            Next
        End If

        If Me.cmbxDevices.Items.Count > 0 Then
            Dim newSelectedDeviceIndex As Integer = Math.Max(0, Me.cmbxDevices.FindStringExact(prevDevice))
            Me.cmbxDevices.Enabled = True
            Me.cmbxDevices.SelectedIndex = newSelectedDeviceIndex
        Else
            Me.cmbxDevices.Enabled = False
            RefreshRevisions()
        End If
    End Sub

    Private Sub RefreshRevisions()
        Dim prevRevision As String = Me.cmbxRevisions.Text
        Me.cmbxRevisions.Items.Clear()

        If Me.cmbxDevices.SelectedIndex = -1 Then
            Me.cmbxRevisions.Enabled = False
            RefreshCommands()
            Return
        End If

        Dim device As Device
        Dim selectedDevice = Me.cmbxDevices.SelectedItem
        ' Items can be either a VendorDevicePair wrapper or a Device, so the Device is unwrapped
        ' before its revisions are read.
        If selectedDevice.GetType().Equals(GetType(VendorDevicePair)) Then
            device = CType(selectedDevice, VendorDevicePair)._device
        Else
            device = CType(selectedDevice, Device)
        End If
        Dim selectedPort As PortMap = CType(Me.cmbxPorts.SelectedItem, PortMap)
        If Not selectedPort Is Nothing Then
            Dim rev As Revision
            For Each rev In device.GetRevisions()
                If rev.HasCommandsOfType(selectedPort.IsIRPort, selectedPort.IsRS232Port Or selectedPort.IsRS485Port Or selectedPort.IsEthernetPort) Then
                    Me.cmbxRevisions.Items.Add(rev)
                End If
            Next
        End If

        If Me.cmbxRevisions.Items.Count > 0 Then
            ' A revision no longer listed falls back to the last entry, unlike vendors and
            ' devices, which fall back to the first. Example: with revisions A, B, C and an
            ' earlier selection that is no longer present, C is selected.
            Dim newSelectedRevisionIndex As Integer = Me.cmbxRevisions.FindStringExact(prevRevision)
            If newSelectedRevisionIndex = -1 Then
                newSelectedRevisionIndex = Me.cmbxRevisions.Items.Count - 1
            End If
            Me.cmbxRevisions.Enabled = True
            Me.cmbxRevisions.SelectedIndex = newSelectedRevisionIndex
        Else
            ' No matching revision disables the combo and passes the empty state on to
            ' RefreshCommands.
            Me.cmbxRevisions.Enabled = False
            RefreshCommands()
        End If
    End Sub


End Class
