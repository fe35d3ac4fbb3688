' Drives the device panel of the main form: which context-menu and Device-menu items are enabled,
' the on-screen model of the selected device, and the special-macro tree with its tab pages. These
' routines share form-level state: currentConfig.deviceProps, currentDeviceDetail, currentConn,
' and the RCDevice and CommSocket singletons. SetDeviceLayout empties deviceButtons, deviceLabels
' and deviceCheckRadioButtons, builds the controls again, and then refreshes labels, buttons and
' ports. Connecting enables Disconnect and Assign Configuration first, and
' SetMenusForConnectedDevice then narrows this by model and stand-alone mode. Disconnecting puts
' the menus back into their idle state.
Option Explicit On
Option Strict On
Option Infer On

Imports System.ComponentModel
Imports Telvilor.WebGenerator
Imports System.Net.Sockets
Imports Microsoft.VisualBasic.FileIO
Imports System.Net.NetworkInformation
Imports System.Management

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "UI Variables"

    'Labels LCD

    ' Collections and lists which hold all layout elements

    ' Variables which will hold the state of the program

    'in case the user chose not supported option in ConnectDeviceDlg form

#End Region 'UI Variables

#Region "Context menu"

    ''' <summary>
    ''' Runs just before the device-button context menu appears. It compares the device's current
    ''' button index with the button that was right-clicked and sets Paste, Swap Label, Swap Button
    ''' and Test Button to match.
    ''' </summary>
    Private Sub ContextMenuDeviceButton_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuDeviceButton.Opening
        Dim buttonText = "Button " & ContextMenuDeviceButton.SourceControl.Text

        Dim currentButton, clickedButton As Integer
        currentButton = RCDevice.GetInstance.GetCurrentButtonIndex
        clickedButton = Me.GetButtonIndexByControl(ContextMenuDeviceButton.SourceControl)

        ' Paste is available only after a button has been copied into copiedButton.
        If copiedButton Is Nothing Then
            Me.PasteToolStripMenuItem.Enabled = False
        Else
            Me.PasteToolStripMenuItem.Enabled = True
        End If

        ' A current index of 0, or a right-click on the current button itself, leaves both swap
        ' items disabled.
        If currentButton = 0 Or currentButton = clickedButton Then
            Me.SwapLabelMenuItem.Enabled = False
            Me.SwapButtonMenuItem.Enabled = False
        Else
            Dim src, trg As Integer
            Dim enableLabelSwap, enableButtonSwap As Boolean

            src = currentButton
            trg = clickedButton
            enableLabelSwap = True
            enableButtonSwap = True

            Select Case currentConfig.deviceProps.Family
                Case DeviceFamilies.RC84
                    ' For RC84 both buttons must fall in the same range: 1–8, 9–12, or 13 and up.
                    ' VB's And binds tighter than Or, so this is three ANDed range tests joined by
                    ' Or. Example: src 3 with trg 10 fails every range, so both swaps are
                    ' disabled.
                    If Not (src <= 8 And trg <= 8 Or src >= 9 And src <= 12 And trg >= 9 And trg <= 12 Or src >= 13 And trg >= 13) Then
                        enableLabelSwap = False
                        enableButtonSwap = False
                    End If
                    ' Label swap also requires both indices to be 8 or below. Example: src 10 with
                    ' trg 11 keeps button swap on and turns label swap off.
                    If src >= 9 Or trg >= 9 Then
                        enableLabelSwap = False
                    End If
                Case DeviceFamilies.VP23RC
                    ' VP23RC has only two ranges, 1–8 and 9 upward, and label swap has the same
                    ' limit of 8 or below.
                    If Not (src <= 8 And trg <= 8 Or src >= 9 And trg >= 9) Then
                        enableLabelSwap = False
                        enableButtonSwap = False
                    End If
                    If src >= 9 Or trg >= 9 Then
                        enableLabelSwap = False
                    End If
            End Select


            Me.SwapLabelMenuItem.Enabled = enableLabelSwap
            Me.SwapButtonMenuItem.Enabled = enableButtonSwap
        End If

        ' Testing a button needs a live connection, as reported by IsDeviceConnected.
        If IsDeviceConnected() Then
            Me.TestButtonToolStripMenuItem.Enabled = True
        Else
            Me.TestButtonToolStripMenuItem.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when a device detail has been loaded and the socket's communication method
    ''' is not No_Communication.
    ''' </summary>
    Function IsDeviceConnected() As Boolean
        If currentDeviceDetail Is Nothing Then Return False
        If CommSocket.GetInstance.connection._CommunicationMethod = Globals.CommunicationMethods.No_Communication Then Return False
        Return True
    End Function

    Private Sub ClearButtonLabelsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearButtonLabelsToolStripMenuItem.Click
        ' Any answer other than Yes leaves the labels unchanged.
        If MsgBox("This will clear all the button labels." & vbCrLf & "Are you sure?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub

        Dim btn As RCButton
        ' Visits every slot from 0 to MAX_BUTTON_COUNT - 1 and skips indices where the device has
        ' no button. Afterwards the label text box is emptied and both the labels and the buttons
        ' are redrawn.
        For i = 0 To MAX_BUTTON_COUNT - 1
            btn = RCDevice.GetInstance.GetButton(CByte((i)))
            If btn Is Nothing = False Then btn.SetLabel("")
        Next
        Me.txtButtonLabel.Clear()
        RefreshButtonLabels()
        RefreshButtons()
    End Sub


#End Region 'Context menu

    ''' <summary>
    ''' Fetches one button for each entry in deviceLabels, using the same zero-based index. btnNo is
    ''' the button's logical index plus one. Missing buttons are skipped.
    ''' </summary>
    Private Sub RefreshButtonLabels()
        Dim btn As RCButton
        Dim btnNo As Integer
        Dim str As String

        For i As Integer = 0 To deviceLabels.Count - 1
            btn = RCDevice.GetInstance.GetButton(CByte(i))
            If Not btn Is Nothing Then btnNo = btn.LogicalIndex + 1
            If Not btn Is Nothing Then str = btn.GetLabel()
        Next
    End Sub

#Region "connect/disconnect device"
    ''' <summary>
    ''' If currentConn already has a protocol, no dialog is shown. In that case the menus switch to
    ''' the connected state, but only when the socket already holds a connection object.
    ''' </summary>
    Private Sub ConnectToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnectToolStripMenuItem1.Click
        If currentConn.ProtocolType <> Globals.CommunicationMethods.No_Communication Then
            If Not CommSocket.GetInstance.connection Is Nothing Then

                Me.ConnectToolStripMenuItem1.Enabled = False
                Me.DisconnectToolStripMenuItem1.Enabled = True
                Me.AssignConfigurationToolStripMenuItem.Enabled = True
                Me.LoadFWToolStripMenuItem.Enabled = True

            End If

        Else
            ' Disconnect is enabled before the connection attempt, so the failure branch below
            ' must restore both items.
            If ConnectDeviceDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then

                Me.ConnectToolStripMenuItem1.Enabled = False
                Me.DisconnectToolStripMenuItem1.Enabled = True

                'try to connect
                If Not ConnectDevice(ConnectDeviceDlg.selectedCommunicationMethod, ConnectDeviceDlg.selectedIPAddress, ConnectDeviceDlg.selectedEthPort, ConnectDeviceDlg.selectedComPort) Then

                    ' The failure message appears only when NotSupportedOption is True. In every
                    ' failure case the menus are reset and the protocol returns to
                    ' No_Communication, so the next click opens the dialog again.
                    If NotSupportedOption Then MsgBox("Failed to connect to device.")

                    Me.ConnectToolStripMenuItem1.Enabled = True
                    Me.AssignConfigurationToolStripMenuItem.Enabled = False
                    Me.DisconnectToolStripMenuItem1.Enabled = False

                    currentConn.ProtocolType = Globals.CommunicationMethods.No_Communication
                    Exit Sub
                End If

                ' This is reached only after ConnectDevice succeeds, which is why
                ' currentDeviceDetail is expected to be set here.
                SetMenusForConnectedDevice()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The Device menu and the write button after a successful connect (Connect and Discover).
    ''' </summary>
    Private Sub SetMenusForConnectedDevice()
        ' Format is offered for models whose name contains "SV" or "SL", and for the RC6263 and
        ' RC6263E types. VB's Or evaluates every operand, so currentDeviceDetail.model must not be
        ' Nothing here.
        If currentDeviceDetail.model.Contains("SV") Or currentDeviceDetail.model.Contains("SL") Or currentConfig.deviceProps.Type = Globals.DeviceTypes.RC6263 Or currentConfig.deviceProps.Type = Globals.DeviceTypes.RC6263E Then
            Me.DeviceFormatToolStripMenuItem.Enabled = True
        Else
            Me.DeviceFormatToolStripMenuItem.Enabled = False
        End If
        ' A stand-alone configuration keeps the connected menus and enables writing. Master Device
        ' is enabled only for models containing "RC-6".
        If IsStandAloneConfiguration Then
            Me.btnWriteConfig.Enabled = True
            Me.DisconnectToolStripMenuItem1.Enabled = True
            Me.ConnectToolStripMenuItem1.Enabled = False
            Me.AssignConfigurationToolStripMenuItem.Enabled = True
            Me.btnWriteConfig.Enabled = True
            If currentDeviceDetail.model.Contains("RC-6") Then
                Me.MasterDeviceToolStripMenuItem.Enabled = True
            End If
        Else
            ' A configuration that is not stand-alone leaves the form as if no connection had been
            ' made: the protocol is cleared and the menus return to their idle state.
            currentConn.ProtocolType = Globals.CommunicationMethods.No_Communication
            Me.ConnectToolStripMenuItem1.Enabled = True
            Me.DisconnectToolStripMenuItem1.Enabled = False
            Me.AssignConfigurationToolStripMenuItem.Enabled = False
            Me.btnWriteConfig.Enabled = False
            Me.MasterDeviceToolStripMenuItem.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Closes the link through DisconnectDevice and then resets the menus. Load FW stays enabled
    ''' after a disconnect.
    ''' </summary>
    Private Sub DisconnectToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisconnectToolStripMenuItem1.Click
        DisconnectDevice()
        currentConn.ProtocolType = Globals.CommunicationMethods.No_Communication
        Me.ConnectToolStripMenuItem1.Enabled = True
        Me.AssignConfigurationToolStripMenuItem.Enabled = False
        Me.DisconnectToolStripMenuItem1.Enabled = False
        Me.btnWriteConfig.Enabled = False
        Me.LoadFWToolStripMenuItem.Enabled = True
        Me.MasterDeviceToolStripMenuItem.Enabled = False
        Me.DeviceFormatToolStripMenuItem.Enabled = False
    End Sub
#End Region

#Region "Device Layout Definition"

#End Region

#Region "Device Layout Generation"

    Private Sub lblButtonName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblButtonName.TextChanged

    End Sub

    ''' <summary>
    ''' SelectedIndex is -1 when nothing is selected. The guard keeps the CType cast from running on
    ''' a missing item.
    ''' </summary>
    Private Sub cmbxDeviceType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbxDeviceType.SelectedIndexChanged
        If cmbxDeviceType.SelectedIndex <> -1 Then
            SetDeviceType(CType(cmbxDeviceType.SelectedItem, Globals.DeviceProperties))
        End If
    End Sub

#End Region 'Device Layout Generation

#Region "Device Layout Interaction"

    ''' <summary>
    ''' Maps a one-based button index to a grid cell (column X, row Y). VERTICAL_8 and VERTICAL_6
    ''' fill columns four buttons deep, so index 7 gives (1, 2). HORIZONTAL_8_REVERSE fills rows
    ''' four wide, so index 7 gives (2, 1). HORIZONTAL_24 places blocks of eight side by side, each
    ''' block four wide and two tall, so index 13 gives (4, 1). Any other layout returns (0, 0).
    ''' </summary>
    Private Function GetTableButtonPosition(ByVal layout As Globals.DeviceLayouts, ByVal index As Integer) As System.Drawing.Point
        Dim pos As New System.Drawing.Point


        If layout = DeviceLayouts.VERTICAL_8 Then
            pos.X = (index - 1) \ 4
            pos.Y = (index - 1) Mod 4

        ElseIf layout = DeviceLayouts.VERTICAL_6 Then
            pos.X = (index - 1) \ 4
            pos.Y = (index - 1) Mod 4

        ElseIf layout = DeviceLayouts.HORIZONTAL_8_REVERSE Then
            pos.X = (index - 1) Mod 4
            pos.Y = (index - 1) \ 4

        ElseIf layout = DeviceLayouts.HORIZONTAL_24 Then
            pos.X = ((index - 1) \ 8) * 4 + (index - 1) Mod 4
            pos.Y = ((index - 1) Mod 8) \ 4
        End If

        Return pos
    End Function

    ''' <summary>
    ''' Rebuilds the device picture for the given properties. The panel is hidden and auto-sizing is
    ''' switched off while controls are removed and added. A DYNAMIC layout gets its buttons from
    ''' the GUI definition; any other layout gets a placeholder "?" label. Sizing, centring and
    ''' scrollbar setup happen last, once the content exists.
    ''' </summary>
    Private Sub SetDeviceLayout(ByVal properties As Globals.DeviceProperties)
        Dim layout As Globals.DeviceLayouts
        layout = properties.Layout
        lcd1.Text = "    LCD1    "
        lcd2.Text = "    LCD2    "

        ' Reset device layout
        DeactivateDeviceButton()
        Me.pnlDevice.Visible = False
        Me.pnlDevice.AutoSize = False
        Me.tblDevice.AutoSize = False
        Me.tblDeviceArea.AutoScroll = False

        ResetTableDevice()
        Me.tblDevice.Controls.Clear()

        ' Children remove
        Dim btnButtons As Button
        Me.deviceButtons.Clear()
        Me.deviceLabels.Clear()
        Me.deviceCheckRadioButtons.Clear()

        Dim pnl, pnlButtonArea As System.Windows.Forms.TableLayoutPanel
        pnl = New System.Windows.Forms.TableLayoutPanel
        pnlButtonArea = New System.Windows.Forms.TableLayoutPanel

        Dim containerBackgroundColor, containerBorderColorShine, containerBorderColorShadowB As Color
        Dim btnContainer As Panel


        If layout = DeviceLayouts.DYNAMIC Then
            Me.tblDevice.RowCount = 1
            Me.tblDevice.ColumnCount = 1

            btnContainer = New Panel
            Me.tblDevice.Controls.Add(btnContainer)
            btnContainer.AutoSize = True
            btnContainer.AutoSizeMode = AutoSizeMode.GrowAndShrink
            ' Each button is placed at its defined position plus the GUI margin. It gets the
            ' shared context menu and click handler, and it is added to deviceButtons in
            ' definition order.
            For Each btnDefinition As DeviceButtonGUI In properties.GUI.Buttons
                btnButtons = Me.GenerateDeviceButton(btnDefinition, btnDefinition.Index,
                                                     btnDefinition.Caption, btnDefinition.Font,
                                                     btnDefinition.Dimensions.Width, btnDefinition.Dimensions.Height,
                                                     btnDefinition.Position.X + properties.GUI.Margin.Left, btnDefinition.Position.Y + properties.GUI.Margin.Top,
                                                     ContextMenuDeviceButton)

                AddHandler btnButtons.Click, AddressOf HandleButtonClick
                btnContainer.Controls.Add(btnButtons)
                Me.deviceButtons.Add(item:=btnButtons)
            Next

            ' This reads currentConfig.deviceProps rather than the properties argument, so
            ' currentConfig must already describe the device being laid out.
            If currentConfig.deviceProps.Family = DeviceFamilies.RC84 Then
                Dim escapeMode As Integer
                Dim btnWithMode As RCButton

                escapeMode = 12
                ' The range b = 0 to 12 covers 13 buttons, indices 12 through 24. Each macro on
                ' these buttons is limited to one command. The next loop puts the same buttons
                ' into group ID 1.
                For b As Integer = 0 To 12
                    btnWithMode = RCDevice.GetInstance.GetButton(CByte(escapeMode + b))
                    If btnWithMode Is Nothing = False Then


                        For Each entry As RCMacro In btnWithMode.GetMacros
                            entry.SetMaxCommandsCount(1)
                        Next
                    End If
                Next

                For i As Integer = 0 To 12
                    btnWithMode = RCDevice.GetInstance.GetButton(CByte(escapeMode + i))
                    If btnWithMode IsNot Nothing Then
                        btnWithMode.SetGroupID(1)
                    End If
                Next

            End If

            ' Auto-size is switched off after the buttons are added, and the container is fixed to
            ' the GUI dimensions.
            btnContainer.AutoSize = False
            btnContainer.Width = properties.GUI.Dimensions.Width
            btnContainer.Height = properties.GUI.Dimensions.Height


            containerBackgroundColor = Color.FromArgb(80, 80, 80)
            containerBorderColorShine = Color.FromArgb(64, 64, 64)
            containerBorderColorShadowB = Color.FromArgb(48, 48, 48)

            Dim containerLeft, containerTop, containerRight, containerBottom, containerWidth, containerHeight As Integer

            containerLeft = 0
            containerTop = 0
            containerRight = properties.GUI.Dimensions.Width
            containerBottom = properties.GUI.Dimensions.Height
            containerWidth = properties.GUI.Dimensions.Width
            containerHeight = properties.GUI.Dimensions.Height

            'fake outline
            containerBackgroundColor = Color.FromArgb(80, 80, 80)
            ' Shine is 75% and shadow is 50% of the background channels. A background of (80, 80,
            ' 80) gives (60, 60, 60) and (40, 40, 40).
            containerBorderColorShine = Color.FromArgb(CInt(containerBackgroundColor.R * 0.75), CInt(containerBackgroundColor.G * 0.75), CInt(containerBackgroundColor.B * 0.75))
            containerBorderColorShadowB = Color.FromArgb(CInt(containerBackgroundColor.R * 0.5), CInt(containerBackgroundColor.G * 0.5), CInt(containerBackgroundColor.B * 0.5))

            ' Inner frame: four bars, 2 pixels thick and inset 2 pixels, in the shine colour (top,
            ' bottom, left, right). For a width of 300 the top bar starts at x = 2 and is 296
            ' pixels wide.
            btnContainer.Controls.Add(New CustomGUIRectangle(New Point(containerLeft + 2, containerTop + 2), New Size(containerWidth - 4, 2), containerBorderColorShine))
            btnContainer.Controls.Add(New CustomGUIRectangle(New Point(containerLeft + 2, containerBottom - 4), New Size(containerWidth - 4, 2), containerBorderColorShine))
            btnContainer.Controls.Add(New CustomGUIRectangle(New Point(containerLeft + 2, containerTop + 2), New Size(2, containerHeight - 4), containerBorderColorShine))
            btnContainer.Controls.Add(New CustomGUIRectangle(New Point(containerRight - 4, containerTop + 2), New Size(2, containerHeight - 4), containerBorderColorShine))

            ' Outer frame: four 2-pixel bars flush with the container edges, in the shadow colour.
            btnContainer.Controls.Add(New CustomGUIRectangle(New Point(containerLeft + 0, containerTop + 0), New Size(containerWidth, 2), containerBorderColorShadowB))
            btnContainer.Controls.Add(New CustomGUIRectangle(New Point(containerLeft + 0, containerBottom - 2), New Size(containerWidth, 2), containerBorderColorShadowB))
            btnContainer.Controls.Add(New CustomGUIRectangle(New Point(containerLeft + 0, containerTop + 0), New Size(2, containerHeight), containerBorderColorShadowB))
            btnContainer.Controls.Add(New CustomGUIRectangle(New Point(containerRight - 2, containerTop + 0), New Size(2, containerHeight), containerBorderColorShadowB))


            ' Names containing "RC-6xE" or "63-E" get the two LCD labels side by side. All other
            ' names get them stacked vertically.
            If properties.Name.Contains("RC-6xE") Or properties.Name.Contains("63-E") Then
                lcd1.Location = New Point(42, 40)
                lcd2.Location = New Point(162, 40)
            Else
                lcd1.Location = New Point(82, 30)
                lcd2.Location = New Point(82, 120)
            End If

            lcd1.AutoSize = True
            lcd2.AutoSize = True
            lcd1.BackColor = Color.Silver
            lcd2.BackColor = Color.Silver

            lcd1.ForeColor = Color.Black
            lcd2.ForeColor = Color.Black
            lcd1.BorderStyle = BorderStyle.Fixed3D
            lcd2.BorderStyle = BorderStyle.Fixed3D

            ' The LCDs are children of the button container, so they scroll and hide together with
            ' it.
            btnContainer.Controls.Add(lcd1)
            btnContainer.Controls.Add(lcd2)

            btnContainer.BackColor = containerBackgroundColor
            pnlDevice.BackColor = Color.Transparent
            pnlDevice.BorderStyle = BorderStyle.None

            ' The scroll area takes the opposite brightness to the device body. An average channel
            ' value above 128 gets dark grey; otherwise it gets light grey. With (80, 80, 80) the
            ' average is 80, so the result is (208, 208, 208).
            If (containerBackgroundColor.R + containerBackgroundColor.G + containerBackgroundColor.B) / 3.0 > 128 Then
                pnlScrollDevice.BackColor = Color.FromArgb(80, 80, 80)
            Else
                pnlScrollDevice.BackColor = Color.FromArgb(208, 208, 208)
            End If
        Else
            ' Layouts other than DYNAMIC show a single-cell table holding an orange "?" label.
            Me.tblDevice.RowCount = 1
            Me.tblDevice.ColumnCount = 1

            Dim circleGreen As Label
            circleGreen = New Label
            circleGreen.Text = "?"
            circleGreen.Font = New Font(New FontFamily(Drawing.Text.GenericFontFamilies.Serif), 36, FontStyle.Bold)

            circleGreen.BorderStyle = BorderStyle.FixedSingle
            circleGreen.BackColor = Color.Orange
            circleGreen.AutoSize = True
            Me.tblDevice.Controls.Add(circleGreen)
        End If

        ' The refreshes run only after the button and label lists have been rebuilt.
        RefreshButtonLabels()
        RefreshButtons()
        RefreshPorts()

        Me.tblDevice.AutoSize = True
        Me.pnlDevice.AutoSize = True
        Me.tblDeviceArea.AutoScroll = True

        ' The scrollbar starts disabled with a zero range. Only the wide DYNAMIC case below
        ' enables it.
        Me.hsbDevice.Enabled = False

        Me.hsbDevice.Minimum = 0
        Me.hsbDevice.Maximum = 0
        Me.hsbDevice.SmallChange = 0
        Me.hsbDevice.LargeChange = 0
        Me.hsbDevice.Value = 0

        ' Mono does not auto-size a hidden panel until it is shown; the centring below needs its size now.
        pnlDevice.Size = pnlDevice.GetPreferredSize(Size.Empty)
        ' Centres the panel on point (150, 150), with each edge clamped to at least 3. A height of
        ' 500 gives 150 - 250, so Top is clamped to 3. A height of 100 gives Top 100.
        pnlDevice.Top = CInt(Math.Max(3, 150 - pnlDevice.Height / 2))
        pnlDevice.Left = CInt(Math.Max(3, 150 - pnlDevice.Width / 2))

        ' DYNAMIC overrides this without the clamp. When the controls area is wider than 300, the
        ' panel is pinned to the left and scrolled by hsbDevice: the range is the panel width, the
        ' page is 300 and the value starts at 0. Otherwise a width of 200 gives Left 50.
        If layout = DeviceLayouts.DYNAMIC Then
            pnlScrollDevice.AutoScroll = False
            pnlDevice.Top = CInt(150 - pnlDevice.Height / 2)

            If properties.GUI.ControlsArea.Width > 300 Then
                pnlDevice.Left = 0
                Me.hsbDevice.Enabled = True

                Me.hsbDevice.Minimum = 0
                Me.hsbDevice.Maximum = Me.pnlDevice.Width
                Me.hsbDevice.SmallChange = 5
                Me.hsbDevice.LargeChange = 300
                Me.hsbDevice.Value = -pnlDevice.Left
            Else
                pnlDevice.Left = CInt(150 - pnlDevice.Width / 2)
            End If
        Else
            ' Other layouts use the panel's own scrolling and a framed grey background.
            pnlScrollDevice.AutoScroll = True
            pnlDevice.BackColor = Color.DimGray
            pnlDevice.BorderStyle = BorderStyle.Fixed3D
        End If

        ' The scrollbar is visible when it was enabled above, or whenever the configured device
        ' name contains "SL-14".
        If Me.hsbDevice.Enabled = True Or currentConfig.deviceProps.Name.Contains("SL-14") Then hsbDevice.Visible = True Else hsbDevice.Visible = False

        ' The panel is shown only after its size and position have been set.
        pnlDevice.Visible = True
    End Sub

    ''' <summary>
    ''' Rebuilds the special-macro tree from RCDevice.SpecialMacros, filtered by device name and
    ''' ENABLED_ADVANCED_FEATURES. The tab pages are adjusted inside the loop, so an empty macro
    ''' list adds and removes no tabs.
    ''' </summary>
    Private Sub BuildSpecialMacrosList()
        treeSpecialMacros.Nodes.Clear()
        Dim newNode As TreeNode

        For Each Macro As RCMacro In RCDevice.GetInstance.SpecialMacros
            newNode = New TreeNode(Macro.ToString)

            ' For the listed name families, STARTUP macros are always shown. Other macro types
            ' depend on the flags below.
            If currentConfig.deviceProps.Name.Contains("RC-62") Or currentConfig.deviceProps.Name.Contains("RC-63") Or currentConfig.deviceProps.Name.Contains("SL") Or currentConfig.deviceProps.Name.Contains("RC-52") Or currentConfig.deviceProps.Name.Contains("SV") Or currentConfig.deviceProps.Name.Contains("WP-500") Then
                If Macro.Type = MacroTypes.STARTUP Then
                    newNode.Tag = Macro
                    treeSpecialMacros.Nodes.Add(newNode)
                End If

                ' INACTIVITY, ALL ON and ALL OFF appear when advanced features are enabled or the
                ' name contains "RC-52". Their Description is overwritten on the macro object
                ' itself, not only in the tree.
                If ENABLED_ADVANCED_FEATURES Or currentConfig.deviceProps.Name.Contains("RC-52") Then

                    If Macro.Type = MacroTypes.INACTIVITY Then
                        newNode.Tag = Macro
                        treeSpecialMacros.Nodes.Add(newNode)
                    ElseIf Macro.Type = MacroTypes.ALL_ON Then
                        Macro.Description = "ALL ON"
                        newNode.Tag = Macro
                        treeSpecialMacros.Nodes.Add(newNode)

                    ElseIf Macro.Type = MacroTypes.ALL_OFF Then
                        Macro.Description = "ALL OFF"
                        newNode.Tag = Macro
                        treeSpecialMacros.Nodes.Add(newNode)

                    End If
                End If


                ' The five custom macros require advanced features and are excluded for RC-52,
                ' RC6263 and RC6263E.
                If ENABLED_ADVANCED_FEATURES Then

                    '# Custom Macros
                    If Not currentConfig.deviceProps.Name.Contains("RC-52") And Not currentConfig.deviceProps.Type = Globals.DeviceTypes.RC6263 And Not currentConfig.deviceProps.Type = Globals.DeviceTypes.RC6263E Then

                        If Macro.Type = MacroTypes.CUSTOM1 Then
                            Macro.Description = "CUSTOM 1"
                            newNode.Tag = Macro
                            treeSpecialMacros.Nodes.Add(newNode)

                        ElseIf Macro.Type = MacroTypes.CUSTOM2 Then
                            Macro.Description = "CUSTOM 2"
                            newNode.Tag = Macro
                            treeSpecialMacros.Nodes.Add(newNode)

                        ElseIf Macro.Type = MacroTypes.CUSTOM3 Then
                            Macro.Description = "CUSTOM 3"
                            newNode.Tag = Macro
                            treeSpecialMacros.Nodes.Add(newNode)

                        ElseIf Macro.Type = MacroTypes.CUSTOM4 Then
                            Macro.Description = "CUSTOM 4"
                            newNode.Tag = Macro
                            treeSpecialMacros.Nodes.Add(newNode)

                        ElseIf Macro.Type = MacroTypes.CUSTOM5 Then
                            Macro.Description = "CUSTOM 5"
                            newNode.Tag = Macro
                            treeSpecialMacros.Nodes.Add(newNode)


                        End If

                    End If

                    ' SL-14RC also lists DIGITAL IN, makes sure the monitor-events and
                    ' special-macros tabs are present, and removes both RC4 tabs. Every other name
                    ' loses the monitor-events tab. The Contains checks mean repeating this for
                    ' each macro gives the same result.
                    If currentConfig.deviceProps.Name.Contains("SL-14RC") Then
                        If Macro.Type = MacroTypes.DIGITAL_IN Then
                            Macro.Description = "DIGITAL IN"
                            newNode.Tag = Macro
                            treeSpecialMacros.Nodes.Add(newNode)

                        End If
                        If Not Me.tabsDevice.TabPages.Contains(tabDeviceMonitorEvents) Then
                            Me.tabsDevice.TabPages.Add(tabDeviceMonitorEvents)
                        End If
                        If Not Me.tabsDevice.TabPages.Contains(tabDeviceSpecialMacros) Then
                            Me.tabsDevice.TabPages.Add(tabDeviceSpecialMacros)
                        End If

                        If Me.tabsDevice.TabPages.Contains(tabDeviceRC4_1) Then
                            Me.tabsDevice.TabPages.Remove(tabDeviceRC4_1)
                        End If
                        If Me.tabsDevice.TabPages.Contains(tabDeviceRC4_2) Then
                            Me.tabsDevice.TabPages.Remove(tabDeviceRC4_2)
                        End If
                    Else
                        Me.tabsDevice.TabPages.Remove(tabDeviceMonitorEvents)
                    End If

                End If

                ' Unless the name contains "SV-552" or "SL-12", or is exactly "SL-1", the RC4 tabs
                ' are removed based on the page count. With 3 pages RC4_1 is removed; with 4 pages
                ' both RC4 tabs are removed.
                If Not currentConfig.deviceProps.Name.Contains("SV-552") And Not currentConfig.deviceProps.Name.Equals("SL-1") And Not currentConfig.deviceProps.Name.Contains("SL-12") Then
                    If tabsDevice.TabPages.Count = 3 Then
                        Me.tabsDevice.TabPages.Remove(tabDeviceRC4_1)
                    ElseIf tabsDevice.TabPages.Count = 4 Then
                        Me.tabsDevice.TabPages.Remove(tabDeviceRC4_2)
                        Me.tabsDevice.TabPages.Remove(tabDeviceRC4_1)
                    End If
                End If
            Else
                ' Names outside the supported families lose the special-macros tab, plus the RC4
                ' tabs when the count shows they are present. Two pages removes one tab, three
                ' removes two, and four removes three.
                If Me.tabsDevice.TabPages.Count = 2 Then
                    Me.tabsDevice.TabPages.Remove(tabDeviceSpecialMacros)
                ElseIf Me.tabsDevice.TabPages.Count = 3 Then
                    Me.tabsDevice.TabPages.Remove(tabDeviceRC4_1)
                    Me.tabsDevice.TabPages.Remove(tabDeviceSpecialMacros)
                ElseIf Me.tabsDevice.TabPages.Count = 4 Then
                    Me.tabsDevice.TabPages.Remove(tabDeviceRC4_2)
                    Me.tabsDevice.TabPages.Remove(tabDeviceRC4_1)
                    Me.tabsDevice.TabPages.Remove(tabDeviceSpecialMacros)
                End If
            End If

        Next

        ' After the rebuild, the tree's AfterSelect handler is run directly, with Nothing for both
        ' the sender and the event arguments.
        treeSpecialMacros_AfterSelect(Nothing, Nothing)
    End Sub


#End Region 'Device Layout Interaction

End Class
