' Holds the main form's configuration lifecycle and its editing actions. It builds or resets the
' configuration in currentConfig and in the RCDevice singleton, and it runs the .cfg load and save
' menu items. It also moves commands up and down in the active macro and copies, pastes, clears
' and swaps buttons, macros and commands. The clipboard is kept in copiedButton, copiedMacro and
' copiedCommand, and the Edit menu enables its items from those fields. Context-menu actions turn
' the right-clicked control into a visual button index with GetButtonIndexByControl, look the
' button up through RCDevice, change it, and then call the Refresh methods to redraw the GUI.
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Constants and Variable"

#End Region

#Region "Functions"

#Region "Configuration"

#Region "Set Configuration"
    ''' <summary>
    ''' Set Default Configureation if doesn't exist
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetDefaultConfiguration()

        ' Builds a new Configuration and only stores it in currentConfig at the end, so the old
        ' configuration stays in place until the new one is complete.
        Dim config As New Configuration()
        ' ReDim takes the upper bound, so MAX_BUTTON_COUNT - 1 gives exactly MAX_BUTTON_COUNT
        ' slots, numbered 0 to MAX_BUTTON_COUNT - 1.
        ReDim config.buttons(MAX_BUTTON_COUNT - 1)

        Dim i As Integer
        For i = 0 To MAX_BUTTON_COUNT - 1
            ' Every slot gets its own cfgButton with an empty command list, so later code can add
            ' commands without checking for Nothing.
            config.buttons(i) = New cfgButton
            config.buttons(i).commands = New List(Of Command)
        Next

        ' deviceProps is created only if the Configuration constructor left it Nothing. The Name
        ' checks below call Contains on it, so Name must not be Nothing.
        If config.deviceProps Is Nothing Then
            config.deviceProps = New DeviceProperties
        End If

        ' One port mapping is made for each name in the Ports enum, in the order that GetNames
        ' returns them.
        Dim portNames As String() = [Enum].GetNames(GetType(Ports))

        config.portMappings = New List(Of PortMap)

        For i = 0 To portNames.Length - 1
            'create new port mapping
            Dim port As PortMap = New PortMap(portNames(i))
            'Get portMapping if exist
            Dim find_PortMapIndex As Integer = config.GetPortMapIndex(portNames(i))
            Dim s As String
            ' A mapping is added only when GetPortMapIndex finds none under that name (-1). This
            ' prevents a duplicate entry for a port name.
            If find_PortMapIndex = -1 Then

                If portNames(i) = "RS232_1" Then
                    ' "SV" matches any SV model, including SV-551 and SV-552, so on those devices
                    ' RS232_1 is labelled "RS-232 D-Type".
                    If config.deviceProps.Name.Contains("SV") Then
                        s = "RS-232 D-Type"
                    Else
                        s = "RS-232"
                    End If
                ElseIf portNames(i) = "RS232_2" Then
                    If config.deviceProps.Name.Contains("SV") Then
                        s = "RS-232 Terminal block"
                    Else
                        s = "RS-232_2"
                    End If

                ElseIf portNames(i) = "RS232_3" Then
                    s = "RS-232_3"
                ElseIf portNames(i) = "RS232_4" Then
                    s = "RS-232_4"
                ElseIf portNames(i) = "RS485" Then
                    s = "RS-485"
                ElseIf portNames(i) = "IR_1" Then
                    ' The IR descriptions depend on the model. For example, with a device name
                    ' containing "SV-551", IR_1 becomes "IR Out (Selected PC)", while a device of
                    ' another model gets "IR Out 1".
                    If (config.deviceProps.Name.Contains("SV-551")) Then
                        s = "IR Out (Selected PC)"
                    ElseIf (config.deviceProps.Name.Contains("SV-552")) Then
                        s = "IR Out (Video 2)"
                    Else
                        s = "IR Out 1"
                    End If
                ElseIf portNames(i) = "IR_2" Then
                    If (config.deviceProps.Name.Contains("SV-551")) Then
                        s = "IR Out (Selected Video)"
                    ElseIf (config.deviceProps.Name.Contains("SV-552")) Then
                        s = "IR Out (Video 1)"
                    Else
                        s = "IR Out 2"
                    End If
                ElseIf portNames(i) = "IR_3" Then
                    If (config.deviceProps.Name.Contains("SV-551")) Then
                        s = "IR Out (SV-551)"
                    ElseIf (config.deviceProps.Name.Contains("SV-552")) Then
                        s = "IR Out (SV-552)"
                    Else
                        s = "IR Out 3"
                    End If
                ElseIf portNames(i) = "IR_4" Then
                    s = "IR Out 4"
                ElseIf config.deviceProps.Name.Contains("SV-552") Then
                    s = "IR Out (HDMI) "
                Else
                    s = portNames(i)
                End If
                port.portDescription = s
                'Add port mapping
                config.portMappings.Add(port)

            End If
        Next

        currentConfig = config
    End Sub
#End Region

#Region "Clear Configuration"
    ''' <summary>
    ''' clean data from the configuration file
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearConfiguration()

        ' Unlike SetDefaultConfiguration, this method resets the existing currentConfig object in
        ' place, so anything else holding this reference sees the cleared data.
        Dim config As Configuration = currentConfig

        Dim i As Integer

        If config.deviceProps Is Nothing Then
            ' A missing deviceProps defaults to the RC8IR device type. Existing device properties
            ' are kept, so the device type survives the clear.
            config.deviceProps = New DeviceProperties(Globals.DeviceTypes.RC8IR)
        End If


        ' The loop runs to Length - 1, so every entry of buttons is reset here.
        For i = 0 To (config.buttons.Length - 1)

            ' Each button goes back to macro-on-release mode with no name. startAfter is set to 0
            ' and repeatEvery to 5.
            config.buttons(i).mode = ButtonModes.MACRO_ON_RELEASE
            config.buttons(i).name = ""
            ' The hold timings go back to those of a new RCButton, which the buttons take from here.
            config.buttons(i).startAfter = 0
            config.buttons(i).repeatEvery = 5
            config.buttons(i).commands = New List(Of Command)

            ' A button without macros gets four empty macro lists. A button that has macros keeps
            ' its count, and each entry is replaced by an empty list.
            If config.buttons(i).macros Is Nothing Then
                config.buttons(i).macros = New List(Of List(Of Command))
                config.buttons(i).macros.Add(New List(Of Command))
                config.buttons(i).macros.Add(New List(Of Command))
                config.buttons(i).macros.Add(New List(Of Command))
                config.buttons(i).macros.Add(New List(Of Command))
            Else
                Dim j As Integer
                For j = 0 To config.buttons(i).macros.Count - 1
                    config.buttons(i).macros(j) = New List(Of Command)
                Next
            End If
        Next

        Dim portNames As String() = [Enum].GetNames(GetType(Ports))

        ' The port mappings are rebuilt using plain enum names as descriptions, without the
        ' model-specific labels that SetDefaultConfiguration assigns.
        config.portMappings = New List(Of PortMap)
        For i = 0 To portNames.Length - 1
            'create new port mapping
            Dim port As PortMap = New PortMap(portNames(i))
            'Get portMapping if exist
            Dim find_PortMapIndex As Integer = config.GetPortMapIndex(portNames(i))
            If find_PortMapIndex = -1 Then
                port.portDescription = portNames(i)
                'Add port mapping
                config.portMappings.Add(port)
            End If
        Next

        ' clear Schedule task list
        RCDevice.GetInstance().ScheduleTaskList = Nothing
        ' clear special macros
        RCDevice.GetInstance().LoadSpecialMacros(Nothing)
        ' clear web settings
        RCDevice.GetInstance().DeviceWebSettings = Nothing
        ' Clear 4 in macros
        RCDevice.GetInstance().RC4In1Macros = New List(Of RCMacro)
        ' The RC4 and monitor-event lists are given new empty instances on the singleton, and the
        ' configuration fields below then point at those same instances.
        RCDevice.GetInstance().RC4In2Macros = New List(Of RCMacro)
        ' clear monitor events
        RCDevice.GetInstance().MonitorEventsMacros = New List(Of RCMacro)


        ' After these assignments the configuration and RCDevice refer to the same list objects,
        ' so later edits made through either side are seen by both.
        config.rc4Macros = RCDevice.GetInstance().RC4In1Macros
        config.rc4In2Macros = RCDevice.GetInstance().RC4In2Macros

        config.monitorEventsMacros = RCDevice.GetInstance().MonitorEventsMacros
        ' AnswersCommandList is only linked here. It is not emptied before being shared with the
        ' configuration.
        config.answersCommandList = RCDevice.GetInstance().AnswersCommandList

        Dim node As TreeNode
        ' Only the second level of the monitor-events tree is cleared. The Tag on each child of a
        ' top-level node is dropped, while the top-level nodes keep theirs.
        For Each node In treeViewMonitorEventsMacros.Nodes
            For Each ctrlIndex As TreeNode In node.Nodes
                ctrlIndex.Tag = Nothing
            Next
        Next

        ' The Tags on the controls inside both picture boxes are dropped, so no control keeps a
        ' reference to data from the discarded configuration.
        For Each ctrlIndex As Control In PictureBox1.Controls
            ctrlIndex.Tag = Nothing
        Next

        For Each ctrlIndex As Control In PictureBox2.Controls
            ctrlIndex.Tag = Nothing
        Next

        ' Each special macro keeps its place in the list but loses its commands and description.
        ' The digital event becomes HIGH_TO_LOW, the level becomes 1.0 and the inactivity timeout
        ' becomes 0. config.specialMacros must not be Nothing for this loop to run.
        For Each macro As RCMacro In config.specialMacros
            macro.Commands.Clear()
            macro.DigitalEvent = DigitalEvents.HIGH_TO_LOW
            macro.DigitalHLLevel = 1.0
            macro.InactivityTimeout = 0
            macro.UserDescription = String.Empty
        Next

        ' The port list in the GUI is refreshed from the rebuilt mappings before the configuration
        ' is stored again.
        RefreshPorts()
        currentConfig = config
    End Sub

#End Region

    Private Sub btnCommandUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCommandUp.Click
        ' A SelectedIndex of 0 means the item is already at the top, and -1 means nothing is
        ' selected, so neither case can move up.
        If lstCommands.SelectedIndex <= 0 Then
            Return
        End If

        Dim activeMacro As RCMacro = GetActiveMacro()
        If activeMacro Is Nothing Then
            Return
        End If

        Dim commandSelectedNumber As Integer = lstCommands.SelectedIndex
        Dim commands As List(Of Command) = activeMacro.GetCommands

        If commands Is Nothing = False Then
            ' For example, with item 3 selected, the commands at 2 and 3 are exchanged, the list
            ' is rebuilt, and index 2 is selected so the highlight follows the moved command.
            SwitchCommands(commands, commandSelectedNumber - 1, commandSelectedNumber)
            RefreshCommandsList()
            lstCommands.SelectedIndex = commandSelectedNumber - 1
        End If
    End Sub

    Private Sub btnCommandDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCommandDown.Click
        ' This stops the move when the last item is selected or when nothing is selected (-1).
        If (lstCommands.SelectedIndex >= (lstCommands.Items.Count - 1)) Or (lstCommands.SelectedIndex = -1) Then
            Return
        End If

        Dim activeMacro As RCMacro = GetActiveMacro()
        If activeMacro Is Nothing Then
            Return
        End If

        Dim commandSelectedNumber As Integer = lstCommands.SelectedIndex
        Dim commands As List(Of Command) = activeMacro.GetCommands

        If commands Is Nothing = False Then
            ' The selected command is exchanged with the one below it, and the selection then
            ' moves to commandSelectedNumber + 1 so it stays on the same command.
            SwitchCommands(commands, commandSelectedNumber, commandSelectedNumber + 1)
            RefreshCommandsList()
            lstCommands.SelectedIndex = commandSelectedNumber + 1
        End If
    End Sub

    ''' <summary>
    ''' Moves the command at the lower of the two indexes to the higher one through neighbour swaps,
    ''' and shifts the commands between them up by one. For example, [A,B,C,D] with indexes 3 and 1
    ''' becomes [A,C,D,B]. The order of the arguments does not matter.
    ''' </summary>
    Private Sub BubbleSwitchCommands(ByRef commands As List(Of Command), ByVal index1 As Integer, ByVal index2 As Integer)
        Dim i As Integer
        Dim startIndex As Integer
        Dim endIndex As Integer
        If index1 > index2 Then
            startIndex = index2
            endIndex = index1
        Else
            startIndex = index1
            endIndex = index2
        End If

        For i = startIndex To endIndex - 1
            SwitchCommands(commands, i, i + 1)
        Next
    End Sub

    ''' <summary>
    ''' Exchanges two commands in place. Only the upper bound is checked, so callers must pass
    ''' indexes that are 0 or more.
    ''' </summary>
    Private Sub SwitchCommands(ByRef commands As List(Of Command), ByVal index1 As Integer, ByVal index2 As Integer)

        If commands Is Nothing Then
            Return
        End If

        ' When either index is at or past Count, the method returns without changing the list.
        If index1 >= commands.Count Or index2 >= commands.Count Then
            Return
        End If

        Dim c1 As Command = commands.Item(index1)
        Dim c2 As Command = commands.Item(index2)
        commands.Item(index1) = c2
        commands.Item(index2) = c1

    End Sub

    ''' <summary>
    ''' Works like BubbleSwitchCommands, but on the items of a ListBox. The item at the lower index
    ''' ends up at the higher one.
    ''' </summary>
    Private Sub BubbleSwitchListBoxItems(ByRef targetList As ListBox, ByVal index1 As Integer, ByVal index2 As Integer)
        Dim i As Integer
        Dim startIndex As Integer
        Dim endIndex As Integer
        If index1 > index2 Then
            startIndex = index2
            endIndex = index1
        Else
            startIndex = index1
            endIndex = index2
        End If

        For i = startIndex To endIndex - 1
            SwitchListBoxItems(targetList, i, i + 1)
        Next

    End Sub


    ''' <summary>
    ''' Swaps two ListBox items by assigning each into the other's slot. As with SwitchCommands,
    ''' only the upper bound is checked.
    ''' </summary>
    Private Sub SwitchListBoxItems(ByRef targetList As ListBox, ByVal index1 As Integer, ByVal index2 As Integer)

        If index1 >= targetList.Items.Count Or index2 >= targetList.Items.Count Then
            Return
        End If

        Dim c1 As Object = targetList.Items(index1)
        Dim c2 As Object = targetList.Items(index2)
        targetList.Items(index1) = c2
        targetList.Items(index2) = c1
    End Sub

#Region "Button"

#Region "Device Label"
    ''' <summary>
    ''' Returns Nothing when deviceLabels has no entry at index or the entry is not a Label. Callers
    ''' must check the result for Nothing.
    ''' </summary>
    Private Function GetButtonLabel(ByVal index As Integer) As Label
        Try
            Return DirectCast(deviceLabels(index), Label)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
#End Region

#End Region


#Region "GUI "

#Region "Show"

#Region "ShowDelay"
    ''' <summary>
    ''' Keeps the menu check mark and the visibility of the delay group in step, so that either one
    ''' can be driven from the other.
    ''' </summary>
    Private Sub ToggleShowDelay(ByVal mode As Boolean)
        If mode Then
            ShowDelayToolStripMenuItem.Checked = True
            grpDelay.Visible = True
        Else
            ShowDelayToolStripMenuItem.Checked = False
            grpDelay.Visible = False
        End If
    End Sub
#End Region

#Region "ShowButtonLighting"
    Private Sub ToggleShowButtonLighting(ByVal mode As Boolean)
        If mode Then
            ShowButtonLightingToolStripMenuItem.Checked = True
            grpButtonLighting.Visible = True
        Else
            ShowButtonLightingToolStripMenuItem.Checked = False
            grpButtonLighting.Visible = False
        End If
    End Sub
#End Region

#Region "ShowResponseQuerying"
    ''' <summary>
    ''' Only the menu check mark changes here. This toggle has no group to show or hide.
    ''' </summary>
    Private Sub ToggleShowResponseQuerying(ByVal mode As Boolean)
        If mode Then
            ShowResponseQueryingToolStripMenuItem.Checked = True
        Else
            ShowResponseQueryingToolStripMenuItem.Checked = False
        End If
    End Sub
#End Region

#End Region
#End Region

#Region "NewConfig() & SaveToFile()"

    Private Sub NewConfigToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles NewConfigToolStripMenuItem.Click

        ' if deletenewconfig dialog is Yes:

        'Init the Device type to start
        Dim res As MsgBoxResult = _
        MsgBox("This will discard the active configuration." + vbNewLine + "Are you sure?", _
                     MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question)

        ' Nothing is changed unless the user answers Yes.
        If (res = MsgBoxResult.Yes) Then

            ' The active device button is deactivated before the reset and again after it, once
            ' the buttons have been rebuilt from the cleared configuration.
            DeactivateDeviceButton()

            ClearConfiguration()

            ' The GUI buttons and the device type are read back from the configuration that
            ' ClearConfiguration reset in place.
            SetButtonsByConfiguration()

            SetDeviceTypeByConfiguration()

            DeactivateDeviceButton()

            ' The port-mappings handler is called directly with Nothing arguments, so it must not
            ' rely on sender or e.
            PortMappingsToolStripMenuItem_Click(Nothing, Nothing)

        End If
    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveToolStripMenuItem.Click
        Dim sfd As New SaveFileDialog
        ' The filter limits the dialog to .cfg files. The file is written only when the user
        ' confirms with OK, and True is passed as SaveConfiguration's second argument.
        sfd.DefaultExt = "*.cfg"
        sfd.Filter = "Configuration Files (*.cfg)|*.cfg"
        sfd.InitialDirectory = Directory.GetCurrentDirectory

        Dim saveFileDialogResult = sfd.ShowDialog
        If saveFileDialogResult = Windows.Forms.DialogResult.OK Then
            SaveConfiguration(sfd.FileName, True)
        End If
    End Sub


    Private Sub SaveDriverInUseForCurConfiguration(ByVal driverFileName As String, ByVal drvRevision As Revision, ByVal path As String)

        ' Split the name of the file, to this convention: <VENDOR>_<DEVICE>_<REVISION>.drv
        ' and export it to the configuration directory
        Dim splitNames As String() = driverFileName.Split("_"c)

        Dim fn As String = path & "\" & driverFileName & ".drv"
        Dim vendor As String = splitNames(0)
        Dim device As String = splitNames(1)

        Dim drvFile As New Driver
        ' The Driver record takes the revision's creation date and its serial baud rate, data
        ' bits, parity and stop bits.
        drvFile.DriverDate = drvRevision.CreationDate
        drvFile.Serial_BaudRate = drvRevision.SerialSettings.BaudRate
        drvFile.Serial_DataBits = drvRevision.SerialSettings.DataBits
        drvFile.Serial_Parity = drvRevision.SerialSettings.Parity
        drvFile.Serial_StopBits = drvRevision.SerialSettings.StopBits
        ' Write the Driver file
        If Drivers.GetInstance.WriteDriverFile(fn, vendor, device, drvRevision, drvFile) = False Then
            MsgBox("Driver file creation failed", MsgBoxStyle.Critical)
        End If

    End Sub


#End Region

#Region "Load()"

    Private Sub LoadToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LoadToolStripMenuItem.Click
        Dim ofd As New OpenFileDialog
        ofd.DefaultExt = "*.cfg"
        ofd.Filter = "Configuration Files (*.cfg)|*.cfg"
        ofd.InitialDirectory = Directory.GetCurrentDirectory
        Dim lresults As DialogResult = ofd.ShowDialog
        If lresults = Windows.Forms.DialogResult.OK Then
            ' The ports, button labels and button activation are refreshed only when
            ' LoadConfiguration reports success. On failure the user only sees a message.
            If (LoadConfiguration(ofd.FileName)) Then

                RefreshPorts()
                RefreshButtonLabels()
                DeactivateDeviceButton()
                MsgBox("Configuration loaded successfully", MsgBoxStyle.Information)
            Else
                MsgBox("Configuration load failed", MsgBoxStyle.Critical)
            End If
        End If

    End Sub

#End Region

#Region "SetRemoteIPs()"
    Private Sub SetRemoteIPsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The remote IP list is refreshed after the modal dialog closes, whatever the dialog
        ' result.
        dlgRemoteDeviceIP.ShowDialog()

        RefreshRemoteIPs()
    End Sub

#End Region

#Region "AddButtonCommand()"

#End Region

#Region "IsCommandValid()"

#End Region

#Region "IsMatchingCommand()"

#End Region

#End Region

#Region "Clear Parameters"

    Private Sub ClearAllParameters()
        ' The parameterless form keeps the current selection in the commands list and clears only
        ' the editor fields.
        ClearAllParameters(False)
    End Sub

    Private Sub ClearAllParameters(ByVal isNewCommand As Boolean)
        ' Deselecting the commands list is only needed when a new command is being started, so an
        ' existing command is not shown as selected.
        If isNewCommand Then
            lstCommands.SelectedIndex = -1
        End If
        cmbxVendors.SelectedIndex = -1
        cmbxDevices.SelectedIndex = -1
        cmbxRevisions.SelectedIndex = -1
        cmbxCommands.SelectedIndex = -1
        ' The port choice falls back to the first port when there are any ports. This gives a new
        ' command a valid default port.
        If cmbxPorts.Items.Count > 0 Then
            cmbxPorts.SelectedIndex = 0
        Else
            cmbxPorts.SelectedIndex = -1
        End If
        txtCommandDescription.Text = ""
        RefreshCommandBytes(False)
        ClearAdvancedParameters()
    End Sub

    Private Sub ClearAdvancedParameters()
        ' Contains does substring matching, so a name such as "RC-208" also matches "RC-2". Those
        ' models get a 1-second default delay, while the others get 0 and keep their current delay
        ' unit.
        If currentConfig.deviceProps.Name.Contains("RC-2") Or currentConfig.deviceProps.Name.Contains("RC-52") Then
            txtDelay.Text = CStr(1)
            rbnDelaySeconds.Checked = True
        Else
            txtDelay.Text = CStr(0)
        End If
        chkWaitForResponse.Checked = False
        txtResponseDelay.Text = CStr(1)
        chkSpecificResponse.Checked = False
        cmbxSpecificResponse.Text = ""
    End Sub

#End Region

#Region "Open Drivers Function"

    Private Sub DoManageDrivers()
        ' Vendors and the command display are reloaded after the modal driver manager closes, so
        ' drivers added or removed there show up.
        ManagerDriverDlg.ShowDialog()
        RefreshVendors()
        RefreshCommandDisplay()
    End Sub

    Private Sub ManageDriversToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManageDriversToolStripMenuItem.Click
        DoManageDrivers()
    End Sub

#End Region


#Region "Functions Menu Click & Opened "


    Private Sub EditToolStripMenuItem_DropDownOpened(ByVal sender As Object, ByVal e As EventArgs) Handles EditToolStripMenuItem.DropDownOpened
        ' With no active macro, none of copy, paste or clear is offered.
        If GetActiveMacro() Is Nothing Then
            CopyMacroToolStripMenuItem.Enabled = False
            PasteMacroToolStripMenuItem.Enabled = False
            ClearMacroToolStripMenuItem.Enabled = False
        Else
            ' Copy needs at least one command, paste needs something on the macro clipboard, and
            ' clear is always offered while a macro is active.
            If GetActiveMacro.GetCommandsCount = 0 Then
                CopyMacroToolStripMenuItem.Enabled = False
            Else
                CopyMacroToolStripMenuItem.Enabled = True
            End If

            If copiedMacro Is Nothing Then
                PasteMacroToolStripMenuItem.Enabled = False
            Else
                PasteMacroToolStripMenuItem.Enabled = True
            End If

            ClearMacroToolStripMenuItem.Enabled = True
        End If
    End Sub

    Private Sub DeviceToolStripMenuItem_DropDownOpened(ByVal sender As Object, ByVal e As EventArgs) Handles DeviceToolStripMenuItem.DropDownOpened
        If IsDeviceConnected() = False Then
        End If

    End Sub

#End Region


#Region "Functions Copy / Paste"

#Region "Button"
    Private Sub CopyButton(ByVal currentButton As RCButton)
        If currentButton Is Nothing Then
            Exit Sub
        End If

        ' copiedButton gets a fresh RCButton filled by CopyFromOther instead of holding the source
        ' button's reference.
        copiedButton = New RCButton
        copiedButton.CopyFromOther(currentButton)
    End Sub

    Private Sub CopyButton(ByVal buttonIndex As Integer)

        ' Get the current button
        Dim actButton As RCButton = RCDevice.GetInstance.GetButtonByVisualIndex(CByte(buttonIndex))
        If actButton Is Nothing Then
            Exit Sub
        End If
        CopyButton(actButton)
    End Sub

    Private Sub PasteButton(ByVal currentButton As RCButton)
        If currentButton Is Nothing Then
            Exit Sub
        End If

        ' Nothing is pasted, and no prompt is shown, while the button clipboard is empty.
        If copiedButton Is Nothing Then
            Exit Sub
        End If

        Dim msgRes As MsgBoxResult = MsgBox("Warning!" & vbCrLf & "You are about to replace a button." & vbCrLf & "Are you sure?", vbQuestion + vbYesNo + MsgBoxStyle.Critical)
        ' Only a No answer cancels. Yes overwrites the target with the clipboard button.
        If (msgRes = MsgBoxResult.No) Then
            Exit Sub
        End If

        currentButton.CopyFromOther(copiedButton)
        ' The button, its mode, its label and its command list are all redrawn, because
        ' CopyFromOther can change any of them.
        RefreshButtons()
        RefreshButtonMode()
        RefreshButtonLabel()
        RefreshCommandsList()
    End Sub

    Private Sub PasteButton(ByVal buttonIndex As Integer)

        ' Get the current button
        Dim actButton As RCButton = RCDevice.GetInstance.GetButtonByVisualIndex(CByte(buttonIndex))

        ' Checking the clipboard here avoids prompting when there is nothing to paste.
        If copiedButton Is Nothing Or actButton Is Nothing Then
            Exit Sub
        End If

        PasteButton(actButton)

    End Sub

    Private Sub ClearButton(ByVal currentButton As RCButton)
        If currentButton Is Nothing Then
            Exit Sub
        End If

        Dim msgRes As MsgBoxResult = MsgBox("Warning!" & vbCrLf & "You are about to clear a button." & vbCrLf & "Are you sure?", vbQuestion + vbYesNo + MsgBoxStyle.Critical)
        If (msgRes = MsgBoxResult.No) Then
            Exit Sub
        End If

        ' ResetDefault returns the button to its default state, so the same four views are
        ' refreshed as after a paste.
        currentButton.ResetDefault()
        RefreshButtons()
        RefreshButtonMode()
        RefreshButtonLabel()
        RefreshCommandsList()
    End Sub
    Private Sub ClearButton(ByVal buttonIndex As Integer)

        ' Get the current button
        Dim actButton As RCButton = RCDevice.GetInstance.GetButtonByVisualIndex(CByte(buttonIndex))

        If actButton Is Nothing Then
            Exit Sub
        End If

        ClearButton(actButton)

    End Sub
#End Region

#Region "Macro"

    Private Sub CopyMacro(ByVal currentMacro As RCMacro)

        If currentMacro Is Nothing Then
            Exit Sub
        End If

        ' copiedMacro holds the result of GetCommandsCopy. A macro with zero commands can still be
        ' copied this way, although the Edit menu disables Copy in that case.
        copiedMacro = currentMacro.GetCommandsCopy

    End Sub

    Private Sub CopyMacro(ByVal buttonIndex As Integer)

        ' Get the current button
        Dim currentButton As RCButton = RCDevice.GetInstance.GetButtonByVisualIndex(CByte(buttonIndex))
        If currentButton Is Nothing Then
            Exit Sub
        End If

        ' Only the button's current macro is copied, not its other macros.
        CopyMacro(currentButton.GetCurrentMacro)

    End Sub

    Private Sub CopyMacro()

        CopyMacro(GetActiveMacro())

    End Sub

    ''' <summary>
    ''' This overload passes copiedMacro on without checking it. The index overload checks it, and
    ''' the menu path relies on the Edit menu disabling Paste while copiedMacro is Nothing.
    ''' </summary>
    Private Sub PasteMacro(ByVal currentMacro As RCMacro)

        If currentMacro Is Nothing Then
            Exit Sub
        End If


        Dim msgRes As MsgBoxResult = MsgBox("Warning!" & vbCrLf & "You are about to replace a macro." & vbCrLf & "Are you sure?", vbQuestion + vbYesNo + MsgBoxStyle.Critical)
        If (msgRes = MsgBoxResult.No) Then
            Exit Sub
        End If

        ' SetCommandsCopy fills the target macro from the clipboard, so the macro's commands are
        ' replaced rather than appended to.
        currentMacro.SetCommandsCopy(copiedMacro)
        RefreshCommandsList()

    End Sub

    Private Sub PasteMacro(ByVal buttonIndex As Integer)

        ' Get the current button
        Dim currentButton As RCButton = RCDevice.GetInstance.GetButtonByVisualIndex(CByte(buttonIndex))
        If copiedMacro Is Nothing Or currentButton Is Nothing Then
            Exit Sub
        End If

        PasteMacro(currentButton.GetCurrentMacro())

    End Sub

    Private Sub PasteMacro()

        PasteMacro(GetActiveMacro())

    End Sub

    Private Sub ClearMacro(ByVal currentMacro As RCMacro)

        If currentMacro Is Nothing Then
            Exit Sub
        End If

        Dim msgRes As MsgBoxResult = MsgBox("Warning!" & vbCrLf & "You are about to clear a macro." & vbCrLf & "Are you sure?", vbQuestion + vbYesNo + MsgBoxStyle.Critical)
        If (msgRes = MsgBoxResult.No) Then
            Exit Sub
        End If


        ' The list returned by GetCommands is emptied, and the command list is then redrawn.
        currentMacro.GetCommands.Clear()
        RefreshCommandsList()

    End Sub

    Private Sub ClearMacro(ByVal buttonIndex As Integer)

        ' Get the current button
        Dim currentButton As RCButton = RCDevice.GetInstance.GetButtonByVisualIndex(CByte(buttonIndex))
        If currentButton Is Nothing Then
            Exit Sub
        End If

        ClearMacro(currentButton.GetCurrentMacro)

    End Sub

    Private Sub ClearMacro()

        ClearMacro(GetActiveMacro)

    End Sub

#End Region

#Region "Command"

    Private Sub CopyCommand()

        Dim tempCommand As New Command

        ' The command is built from the editor fields. If UpdateCommandWithParameters rejects
        ' them, the clipboard keeps its previous command.
        If UpdateCommandWithParameters(tempCommand) = False Then
            Exit Sub
        End If
        If tempCommand Is Nothing Then
            Exit Sub
        End If
        ' The clipboard stores a new Command built from tempCommand, not tempCommand itself.
        copiedCommand = New Command(tempCommand)
    End Sub

    Private Sub PasteCommand()

        If copiedCommand Is Nothing Then
            Exit Sub
        End If

        ' Pasting only loads the command into the editor fields. It is not added to any macro
        ' until the user adds it.
        RefreshCommandDisplay(copiedCommand)

    End Sub

#End Region

#End Region


    Private Sub SwapMacros(ByVal buttonIndex1 As Integer, ByVal buttonIndex2 As Integer)

        ' Get the current button
        Dim srcButton As RCButton = RCDevice.GetInstance.GetButtonByVisualIndex(CByte(buttonIndex1))
        Dim dstButton As RCButton = RCDevice.GetInstance.GetButtonByVisualIndex(CByte(buttonIndex2))
        ' The temporary button's current macro holds the source commands while the source takes
        ' the destination's commands. Without it, one side would be lost.
        Dim tempButton As New RCButton
        If srcButton Is Nothing Or dstButton Is Nothing Then
            Exit Sub
        End If

        ' Only the current macros of the two buttons are exchanged. Labels, modes and other macros
        ' stay where they are.
        tempButton.GetCurrentMacro.SetCommands(srcButton.GetCurrentMacro.GetCommands)
        srcButton.GetCurrentMacro.SetCommands(dstButton.GetCurrentMacro.GetCommands)
        dstButton.GetCurrentMacro.SetCommands(tempButton.GetCurrentMacro.GetCommands)

        RefreshCommandsList()
    End Sub

    Private Sub SwapLabels(ByVal buttonIndex1 As Integer, ByVal buttonIndex2 As Integer)

        ' Get the current button
        Dim srcButton As RCButton = RCDevice.GetInstance.GetButtonByVisualIndex(CByte(buttonIndex1))
        Dim dstButton As RCButton = RCDevice.GetInstance.GetButtonByVisualIndex(CByte(buttonIndex2))

        If srcButton Is Nothing Or dstButton Is Nothing Then
            Exit Sub
        End If

        ' The source label is saved first, because the next line overwrites it with the
        ' destination's label.
        Dim tmpStr As String = srcButton.GetLabel
        srcButton.SetLabel(dstButton.GetLabel)
        dstButton.SetLabel(tmpStr)

        RefreshButtonLabel()
        RefreshButtonLabels()
        ' The first button is made active again after the labels are redrawn.
        ActivateDeviceButton(buttonIndex1)


    End Sub

    Private Sub SwapButtons(ByVal button1 As RCButton, ByVal button2 As RCButton)

        If button1 Is Nothing Or button2 Is Nothing Then
            Exit Sub
        End If

        ' Both buttons are copied into temporaries before either is overwritten. Copying straight
        ' from button2 into button1 would lose button1's data before button2 could receive it.
        Dim tempButton1 As RCButton = New RCButton()
        Dim tempButton2 As RCButton = New RCButton()
        tempButton1.CopyFromOther(button1)
        tempButton2.CopyFromOther(button2)

        button1.CopyFromOther(tempButton2)
        button2.CopyFromOther(tempButton1)

        RefreshButtons()
        RefreshButtonMode()
        RefreshButtonLabel()
        RefreshCommandsList()


    End Sub

    Private Sub SwapButtons(ByVal buttonIndex1 As Integer, ByVal buttonIndex2 As Integer)
        ' indexes received are the visual index 0 based, as displayed on the GUI (first button is '0', last button is the total number of buttons)
        SwapButtons(RCDevice.GetInstance.GetButtonByVisualIndex(CByte(buttonIndex1)), RCDevice.GetInstance.GetButtonByVisualIndex(CByte(buttonIndex2)))
    End Sub

#Region "Menu Functions"

    Private Sub CopyMacroToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CopyMacroToolStripMenuItem.Click
        CopyMacro()
    End Sub
    Private Sub PasteMacroToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PasteMacroToolStripMenuItem.Click
        PasteMacro()
    End Sub
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CopyToolStripMenuItem.Click
        Dim buttonIndex As Integer = GetButtonIndexByControl(ContextMenuDeviceButton.SourceControl)
        CopyButton(buttonIndex)
    End Sub
    Private Sub PasteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PasteToolStripMenuItem.Click
        Dim buttonIndex As Integer = GetButtonIndexByControl(ContextMenuDeviceButton.SourceControl)
        PasteButton(buttonIndex)
    End Sub
    Private Sub ClearToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ClearToolStripMenuItem.Click
        Dim buttonIndex As Integer = GetButtonIndexByControl(ContextMenuDeviceButton.SourceControl)
        ClearButton(buttonIndex)
    End Sub

    Private Sub SwapMacroMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim destButtonIndex As Integer = GetButtonIndexByControl(ContextMenuDeviceButton.SourceControl)
        ' The button currently active on the device is the source, and the right-clicked button is
        ' the destination.
        SwapMacros(RCDevice.GetInstance.GetCurrentButtonIndex(), destButtonIndex)
    End Sub

    Private Sub SwapLabelMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SwapLabelMenuItem.Click
        Dim destButtonIndex As Integer = GetButtonIndexByControl(ContextMenuDeviceButton.SourceControl)
        SwapLabels(RCDevice.GetInstance.GetCurrentButtonIndex(), destButtonIndex)
    End Sub

    Private Sub SwapButtonMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SwapButtonMenuItem.Click
        Dim destButtonIndex As Integer = GetButtonIndexByControl(ContextMenuDeviceButton.SourceControl)
        SwapButtons(RCDevice.GetInstance.GetCurrentButtonIndex(), destButtonIndex)
    End Sub

    Private Sub TestButtonToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TestButtonToolStripMenuItem.Click

        Dim detail As DeviceDetail = GetDeviceDetail()

        ' Testing needs the details of a connected device. When currentDeviceDetail is Nothing,
        ' the handler returns without sending anything.
        If detail Is Nothing Then
            Return
        End If

        Dim actualButtonIndex As Integer = GetButtonIndexByControl(ContextMenuDeviceButton.SourceControl)
        ' The GUI gives a visual index, but the device is addressed by its logical index, so the
        ' index is converted before the test is sent.
        Dim logicalButtonIndex As Integer = VisualToLogicalIndex(actualButtonIndex)

        ' A negative result from CommTestButton is treated as a failed test.
        If CommSocket.GetInstance.CommTestButton(Nothing, logicalButtonIndex) < 0 Then
            MsgBox("Test button error", MsgBoxStyle.Critical)
        End If


    End Sub

    Private Sub ReadLabelToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim detail As DeviceDetail = GetDeviceDetail()

        If detail Is Nothing Then
            Return
        End If

        Dim actualButtonIndex, logicalButtonIndex As Integer

        actualButtonIndex = GetButtonIndexByControl(ContextMenuDeviceButton.SourceControl)
        logicalButtonIndex = Me.VisualToLogicalIndex(actualButtonIndex)

        ' The label is read from the device using the logical index, but it is stored and shown on
        ' the button at the visual index.
        Dim labeli As String = RCDevice.GetInstance.ReadLabelFromButton(logicalButtonIndex)

        If labeli = "" Then
            SetButtonLabel(actualButtonIndex, labeli)
            ActivateDeviceButton(actualButtonIndex)
        Else
            SetButtonLabel(actualButtonIndex, labeli)
            ActivateDeviceButton(actualButtonIndex)
        End If

    End Sub

    Private Sub SetDeviceDetail(ByRef pDeviceDetail As DeviceDetail)
        ' Stores the connected device's details, which the test and label-read menu actions check
        ' before talking to the device.
        currentDeviceDetail = pDeviceDetail
    End Sub

    Public Function GetDeviceDetail() As DeviceDetail
        Return currentDeviceDetail
    End Function


    Private Sub TestWindowToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TestWindowToolStripMenuItem.Click
    End Sub

    Private Sub TestWindow2ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TestWindow2ToolStripMenuItem.Click
    End Sub

#End Region


    ''' <summary>
    ''' Returns -1 unless c is a Button whose Tag is a DeviceButtonGUI. Otherwise it returns that
    ''' Tag's Index, which callers use as a visual button index.
    ''' </summary>
    Private Function GetButtonIndexByControl(ByVal c As Control) As Integer
        If TypeOf c Is Button = False Then
            Return -1
        End If

        If c.Tag Is Nothing Then
            Return -1
        End If

        If c.Tag Is Nothing OrElse Not TypeOf c.Tag Is DeviceButtonGUI Then
            Return -1
        End If

        Return DirectCast(c.Tag, DeviceButtonGUI).Index

    End Function

#End Region

End Class
