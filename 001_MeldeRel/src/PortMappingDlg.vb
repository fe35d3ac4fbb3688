''' <summary>
''' Builds a grid with one row per mappable port of the current device, where the user edits each
''' port's description, main display choice, serial or Ethernet settings and default driver. Each
''' row's PortMap sits in the Tag of its column 0 label. Every handler finds its row from the table
''' cell of the clicked control through GetPortMap, changes that PortMap, then calls RefreshAllPorts
''' to redraw the rows from the PortMaps. OK runs ApplyChanges, which writes each row's fields into
''' the frmMain.currentConfig entry with the same port name. Separator rows have a label without a
''' Tag, so every row loop passes over them.
''' </summary>
Public Class PortMappingDlg
    ''' <summary>
    ''' Column indexes in tblPorts. Column 3 holds the main display radio button and column 5 the
    ''' clear button, and the code addresses both by literal number.
    ''' </summary>
    Private COLUMN_PORT_NAME As Integer = 0
    Private COLUMN_PORT_DESCRIPTION As Integer = 1
    Private COLUMN_PORT_SETTINGS As Integer = 2
    Private COLUMN_DEFAULT_DRIVER_LABEL As Integer = 4

    ''' <summary>
    ''' Pale green marks a filled-in description or an assigned driver; the system Window colour
    ''' marks an empty one.
    ''' </summary>
    Private COLOR_DEFAULT_DRIVER_EMPTY As Color = Color.FromName("Window")
    Private COLOR_DEFAULT_DRIVER_IR As Color = Color.FromArgb(240, 255, 224)
    Private COLOR_DEFAULT_DRIVER_SERIAL As Color = Color.FromArgb(240, 255, 224)
    Private COLOR_EMPTY_FIELD As Color = Color.FromName("Window")
    Private COLOR_VALID_FIELD As Color = Color.FromArgb(240, 255, 224)

    Private portNames As List(Of String)

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The dialog closes with OK only when ApplyChanges returns True; otherwise it stays open.
        If Not Me.ApplyChanges() Then Exit Sub
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Closes without calling ApplyChanges, so the configuration entries are not written.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub PortMappingDlg_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        'Create the Port Mapping table according to the device's available ports
        Dim portNames As String() = Globals.GetPortNamesSorted()
        Dim currentPortNamePrefix As String = String.Empty

        Me.tblPorts.Visible = False

        Me.tblPorts.Controls.Clear()
        ' Six columns: name, description, settings, main display radio, driver label and clear
        ' button. The table stays hidden until it has been filled and refreshed.
        Me.tblPorts.ColumnCount = 6
        Me.tblPorts.RowCount = 0
        Me.tblPorts.RowStyles.Clear()

        'Scan through the ordered port names and check if the port type has changed,
        'if so - insert a separator row
        Dim portIndex As Integer
        ' The inner Do While also advances the loop variable to skip ports that are invalid for
        ' the device or not mappable. If it runs past the end, the For is left.
        For portIndex = 0 To portNames.Length - 1
            'Skip the ports which are not valid for the device or cannot be mapped
            Do While portIndex <= portNames.Length - 1 AndAlso _
                (Not Globals.IsDevicePortValid(frmMain.currentConfig.deviceProps, New Globals.PortMap(portNames(portIndex))) Or Not New Globals.PortMap(portNames(portIndex)).IsMappable())
                portIndex += 1
            Loop
            If (portIndex > portNames.Length - 1) Then Exit For

            Dim portName As String = portNames(portIndex)
            ' A result of -1 means the configuration has no entry for this port. The row then gets
            ' a PortMap built from the name alone, and ApplyChanges will not save it.
            Dim currentPortIndex As Integer = frmMain.currentConfig.GetPortMapIndex(portName)
            Dim portMap As Globals.PortMap = If(currentPortIndex = -1, New Globals.PortMap(portName), New Globals.PortMap(frmMain.currentConfig.portMappings(currentPortIndex)))

            ' Names are compared without their last two characters, so "RS232_1" and "RS232_2"
            ' both give "RS232" and no separator is added. A different stem adds a 10-pixel
            ' separator row before the port row. The first port never gets one because the prefix
            ' starts empty, and port names need at least two characters for Substring.
            If Not String.IsNullOrEmpty(currentPortNamePrefix) AndAlso _
                currentPortNamePrefix.Substring(0, currentPortNamePrefix.Length - 2) <> portName.Substring(0, portName.Length - 2) Then
                Me.tblPorts.RowCount += 2
                Me.tblPorts.RowStyles.Add(New RowStyle(SizeType.Absolute, 10))

                Dim separatorColor As Color = Color.FromName("Control")

                ' The separator labels carry no Tag, so GetPortMap returns Nothing for this row
                ' and the row loops skip it.
                Dim lbl1 As New Label()
                lbl1.BackColor = separatorColor
                lbl1.Dock = DockStyle.Fill
                lbl1.Margin = New Padding(0, 4, 0, 4)

                Dim lbl2 As New Label()
                lbl2.BackColor = separatorColor
                lbl2.Dock = DockStyle.Fill
                lbl2.Margin = New Padding(0, 4, 0, 4)

                Dim lbl3 As New Label()
                lbl3.BackColor = separatorColor
                lbl3.Dock = DockStyle.Fill
                lbl3.Margin = New Padding(0, 4, 0, 4)

                Dim lbl4 As New Label()
                lbl4.BackColor = separatorColor
                lbl4.Dock = DockStyle.Fill
                lbl4.Margin = New Padding(0, 4, 0, 4)

                Dim lbl5 As New Label()
                lbl5.BackColor = separatorColor
                lbl5.Dock = DockStyle.Fill
                lbl5.Margin = New Padding(0, 4, 0, 4)

                ' RowCount - 2 is the separator row; the port row that follows is RowCount - 1,
                ' sized by the AutoSize style added next.
                Me.tblPorts.Controls.Add(lbl1, 0, Me.tblPorts.RowCount - 2)
                Me.tblPorts.Controls.Add(lbl2, 1, Me.tblPorts.RowCount - 2)
                Me.tblPorts.Controls.Add(lbl3, 2, Me.tblPorts.RowCount - 2)
                Me.tblPorts.Controls.Add(lbl4, 3, Me.tblPorts.RowCount - 2)
                Me.tblPorts.Controls.Add(lbl5, 4, Me.tblPorts.RowCount - 2)
                Me.tblPorts.RowStyles.Add(New RowStyle(SizeType.AutoSize))
            Else
                Me.tblPorts.RowCount = Me.tblPorts.RowCount + 1
                Me.tblPorts.RowStyles.Add(New RowStyle(SizeType.AutoSize))
            End If
            currentPortNamePrefix = portName

            'Add the Port No. label
            Dim lblPortLabel As New Label()
            lblPortLabel.Text = portName
            lblPortLabel.Anchor = AnchorStyles.None
            lblPortLabel.TextAlign = ContentAlignment.MiddleCenter
            ' The row's PortMap rides in this label's Tag, and GetPortMap reads it back from
            ' column 0 for any control in the same row.
            lblPortLabel.Tag = portMap

            Me.tblPorts.Controls.Add(lblPortLabel, 0, Me.tblPorts.RowCount - 1)

            'Add the Description edit box
            Dim txtDescription As New TextBox()
            If currentPortIndex = -1 Then
                txtDescription.Text = ""
            Else
                txtDescription.Text = frmMain.currentConfig.portMappings(currentPortIndex).portDescription
            End If

            ' RefreshAllPorts later replaces this colour, choosing it by whether the description
            ' equals the port name.
            If Globals.IsDevicePortValid(frmMain.currentConfig.deviceProps, New Globals.PortMap(portNames(portIndex))) Then
                txtDescription.BackColor = Color.FromName("Window")
            Else
                txtDescription.BackColor = Color.FromArgb(212, 212, 212)
            End If
            txtDescription.MaxLength = 20
            txtDescription.Width = 150
            txtDescription.Anchor = AnchorStyles.None
            Me.tblPorts.Controls.Add(txtDescription, 1, Me.tblPorts.RowCount - 1)

            'Add the Validated event handler - responsible for checking if the description is empty
            AddHandler txtDescription.Validated, AddressOf HandlePortDescriptionValidated

            'Add the Main Display selection and the Settings label for serial/ethernet ports
            If Not portMap.IsRelayPort() Then
                If portMap.IsRS232Port() Or portMap.IsIRPort() Or portMap.IsRS485Port() Then
                    Dim rdMainDisptlay As New RadioButton()
                    rdMainDisptlay.Anchor = AnchorStyles.Right
                    ' The handlers here find the row by cell position, not by this Tag.
                    rdMainDisptlay.Tag = lblMainDisplay
                    rdMainDisptlay.Text = ""
                    rdMainDisptlay.AutoSize = False
                    ' All radio buttons share tblPorts as their parent, so checking one clears the
                    ' others. HandleMainDisplayClick then keeps the PortMap flags in step.
                    Me.tblPorts.Controls.Add(rdMainDisptlay, 3, Me.tblPorts.RowCount - 1)
                    AddHandler rdMainDisptlay.Click, AddressOf HandleMainDisplayClick

                    ' Reflects the stored flag; if no row is flagged, SelectDefaultMainDisplayPort
                    ' checks one after the loop.
                    rdMainDisptlay.Checked = portMap.mainDisplayPort
                End If
                If portMap.IsRS232Port() Or portMap.IsRS485Port() Then
                    ' RefreshPort fills this label's text from the PortMap's serial parameters; a
                    ' left click opens the serial settings dialog.
                    Dim lblSerialPortSettingsLabel As New Label()
                    lblSerialPortSettingsLabel.Anchor = AnchorStyles.None
                    lblSerialPortSettingsLabel.Height = 20
                    lblSerialPortSettingsLabel.Width = 90
                    lblSerialPortSettingsLabel.AutoSize = False
                    lblSerialPortSettingsLabel.BorderStyle = BorderStyle.Fixed3D
                    lblSerialPortSettingsLabel.TextAlign = ContentAlignment.MiddleCenter
                    lblSerialPortSettingsLabel.BackColor = Color.FromName("Window")
                    Me.tblPorts.Controls.Add(lblSerialPortSettingsLabel, 2, Me.tblPorts.RowCount - 1)
                    AddHandler lblSerialPortSettingsLabel.MouseClick, AddressOf HandleSerialSettingsClick
                ElseIf portMap.IsEthernetPort() Then
                    Dim lblEthernetPortSettingsLabel As New Label()
                    lblEthernetPortSettingsLabel.Anchor = AnchorStyles.None
                    lblEthernetPortSettingsLabel.Height = 20
                    lblEthernetPortSettingsLabel.Width = 125
                    lblEthernetPortSettingsLabel.AutoSize = False
                    lblEthernetPortSettingsLabel.BorderStyle = BorderStyle.Fixed3D
                    lblEthernetPortSettingsLabel.TextAlign = ContentAlignment.MiddleCenter
                    lblEthernetPortSettingsLabel.BackColor = Color.FromName("Window")
                    Me.tblPorts.Controls.Add(lblEthernetPortSettingsLabel, 2, Me.tblPorts.RowCount - 1)
                    AddHandler lblEthernetPortSettingsLabel.MouseClick, AddressOf HandleEthernetSettingsClick
                End If

                'Add the Default Driver label
                Dim lblDriver As New Label()
                lblDriver.Anchor = AnchorStyles.None
                lblDriver.Height = 20
                lblDriver.Width = 290
                lblDriver.AutoSize = False
                lblDriver.BorderStyle = BorderStyle.Fixed3D
                lblDriver.TextAlign = ContentAlignment.MiddleLeft
                lblDriver.BackColor = Me.COLOR_DEFAULT_DRIVER_EMPTY
                ' RefreshPort sets this label's text and colour; clicking it opens the driver tree
                ' dialog.
                Me.tblPorts.Controls.Add(lblDriver, Me.COLUMN_DEFAULT_DRIVER_LABEL, Me.tblPorts.RowCount - 1)

                AddHandler lblDriver.MouseClick, AddressOf HandleSelectDriverClick

                'Add the Clear button
                Dim btnClear As New Button()
                btnClear.Anchor = AnchorStyles.None
                ' The clear button reaches its row through this Tag, the driver label, whose cell
                ' position gives the PortMap.
                btnClear.Tag = lblDriver
                btnClear.Text = "X"
                btnClear.Width = 25
                btnClear.BackColor = Color.FromName("Control")
                btnClear.TabStop = False
                Me.tblPorts.Controls.Add(btnClear, 5, Me.tblPorts.RowCount - 1)
                AddHandler btnClear.Click, AddressOf HandleClearDriver
            End If
        Next

        ' Fills descriptions, settings and driver text for every port row from its PortMap, then
        ' picks a default main display port if none is set.
        Me.RefreshAllPorts()
        Me.SelectDefaultMainDisplayPort()
        Me.tblPorts.Visible = True
        ' The panel is 20 pixels taller than the table, capped at 500, and the form adds 100. A
        ' 300-pixel table gives a 320 panel and a 420 form; a 700-pixel table gives 500 and 600.
        Me.pnlPorts.Height = Me.tblPorts.Height + 20 'Margins
        If (Me.pnlPorts.Height > 500) Then Me.pnlPorts.Height = 500 'Maximum height
        Me.Height = Me.pnlPorts.Height + 100
    End Sub

    Private Sub HandlePortDescriptionValidated(sender As Object, e As EventArgs)
        ' The row comes from the text box's cell. An empty entry is stored as the port name, and
        ' RefreshAllPorts then writes that name back into the box with the empty-field colour.
        Dim port = Me.GetPortMap(Me.tblPorts.GetCellPosition(sender).Row)
        If (port Is Nothing) Then Exit Sub
        port.portDescription = (CType(sender, TextBox)).Text
        If (String.IsNullOrEmpty(port.portDescription)) Then port.portDescription = port.portName
        RefreshAllPorts()
    End Sub

    Private Sub HandleMainDisplayClick(sender As Object, e As EventArgs)
        Dim portMap As Globals.PortMap = Nothing
        Dim configPortMap As Globals.PortMap = Nothing

        'First - clear all main display flags
        For portIndex As Integer = 0 To Me.tblPorts.RowCount - 1
            portMap = GetPortMap(portIndex)
            configPortMap = Me.GetConfigurationPortMap(portMap)
            If Not portMap Is Nothing And Not configPortMap Is Nothing Then
                portMap.mainDisplayPort = False
            End If
        Next
        portMap = Me.GetPortMap(Me.tblPorts.GetCellPosition(sender).Row)
        If (portMap Is Nothing) Then Exit Sub
        ' The clicked row then takes its radio's Checked state; the radio group has already
        ' unchecked the other buttons in the table.
        portMap.mainDisplayPort = CType(sender, RadioButton).Checked
    End Sub

    Private Sub HandleSerialSettingsClick(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        If (e.Button = Windows.Forms.MouseButtons.Left) Then
            ' Moving focus to OK first makes a description box that is being edited raise
            ' Validated, which stores the typed text in its PortMap before RefreshAllPorts
            ' rewrites the boxes. Only left clicks act.
            Me.OK_Button.Focus()
            HandleSerialSettings(sender, Nothing)
        End If
    End Sub

    Private Sub HandleEthernetSettingsClick(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        If (e.Button = Windows.Forms.MouseButtons.Left) Then
            ' Same focus step as HandleSerialSettingsClick, so pending description edits are
            ' stored first.
            Me.OK_Button.Focus()
            HandleEthernetSettings(sender, Nothing)
        End If
    End Sub

    Private Sub HandleSelectDriverClick(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        If (e.Button = Windows.Forms.MouseButtons.Left) Then
            ' Same focus step as HandleSerialSettingsClick before the driver dialog opens.
            Me.OK_Button.Focus()
            HandleSelectDriver(sender, Nothing)
        End If
    End Sub

    Private Sub HandleSerialSettings(sender As Object, e As EventArgs)
        If Not TypeOf (sender) Is Label Then Exit Sub
        Dim lblSender As Label = CType(sender, Label)
        Dim portMap As Globals.PortMap = Me.GetPortMap(CType(lblSender, Control))
        ' SerialSettingsQueryDlg is the form's default instance, loaded with the row's PortMap.
        ' Its combo selections are copied back only on OK, and parity arrives as an Integer item
        ' that is cast to SerialParities.
        SerialSettingsQueryDlg.SetPortMap(portMap)
        If SerialSettingsQueryDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            portMap.portSerialParameters.BaudRate = CType(SerialSettingsQueryDlg.cmbBaudRate.SelectedItem, Integer)
            portMap.portSerialParameters.DataBits = CType(SerialSettingsQueryDlg.cmbDataBits.SelectedItem, Byte)
            portMap.portSerialParameters.Parity = CType(CType(SerialSettingsQueryDlg.cmbParity.SelectedItem, Integer), Globals.SerialParities)
            portMap.portSerialParameters.StopBits = CType(SerialSettingsQueryDlg.cmbStopBits.SelectedItem, Byte)
        End If
        ' Refresh runs whether or not OK was pressed.
        Me.RefreshAllPorts()
    End Sub

    Private Sub HandleEthernetSettings(sender As Object, e As EventArgs)
        If Not TypeOf (sender) Is Label Then Exit Sub
        Dim lblSender As Label = CType(sender, Label)
        Dim portMap As Globals.PortMap = Me.GetPortMap(CType(lblSender, Control))
        EthernetSettingsQueryDlg.SetPortMap(portMap)
        If EthernetSettingsQueryDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            portMap.portEthernetParameters.ip = EthernetSettingsQueryDlg.iptxtAddress.IPaddress
            ' nudPort holds a Decimal, which is converted to Int32 for the port number.
            portMap.portEthernetParameters.port = Convert.ToInt32(EthernetSettingsQueryDlg.nudPort.Value)
        End If
        Me.RefreshAllPorts()
    End Sub

    Private Sub HandleSelectDriver(sender As Object, e As EventArgs)
        'Get which label was clicked
        Dim lblSender As Label
        ' Accepts either the driver label itself or a button whose Tag is that label; any other
        ' sender is ignored.
        If TypeOf (sender) Is Button Then
            Dim btnSender As Button = CType(sender, Button)
            If (btnSender.Tag Is Nothing OrElse Not TypeOf (btnSender.Tag) Is Label) Then Exit Sub
            lblSender = CType(btnSender.Tag, Label)
        ElseIf TypeOf (sender) Is Label Then
            lblSender = CType(sender, Label)
        Else
            Exit Sub
        End If

        'Get the related PortMap
        Dim portMap As Globals.PortMap = Me.GetPortMap(CType(lblSender, Control))
        Dim driver As Globals.DriverTreeNode = portMap.portDefaultDriver

        'Display the Driver dialog
        If DriversTreeDlg.ShowDialog(driver, False, DriversTreeDlg.DriverLevels.LEVEL_DEVICE, _
                                     portMap.IsIRPort(), portMap.IsRS232Port() Or portMap.IsRS485Port() Or _
                                    portMap.IsEthernetPort() Or portMap.IsSwitcherPort() Or _
                                    portMap.IsPowerAmpPort() Or portMap.IsKeypadLcdPort()) = Windows.Forms.DialogResult.OK And _
                                    Not DriversTreeDlg.GetSelectedDriver() Is Nothing Then

            Dim newDriver As Globals.DriverTreeNode = DriversTreeDlg.GetSelectedDriver()
            Dim revision As Globals.Revision = newDriver.GetRevision()
            ' A driver without a revision is ignored, so the port keeps its old driver. For RS232
            ' and RS485 ports the serial parameters are replaced with the revision's serial
            ' settings.
            If Not revision Is Nothing Then
                'Assign the new driver to the PortMap, also assign the Port's Serial Parameters (if needed)
                portMap.portDefaultDriver = DriversTreeDlg.GetSelectedDriver()
                If portMap.IsRS232Port() Or portMap.IsRS485Port() Then portMap.portSerialParameters = New Globals.SerialParams(revision.SerialSettings)

                'Since the sudden change of the Serial parameter settings may alter the Port Settings column
                '(if the new driver requires a different baud rate), the table should be refreshed
                RefreshAllPorts()
            End If
        End If
    End Sub

    Private Sub HandleClearDriver(sender As Object, e As EventArgs)
        If TypeOf (sender) Is Button Then
            Dim btnSender As Button = CType(sender, Button)
            If (btnSender.Tag Is Nothing OrElse Not TypeOf (btnSender.Tag) Is Label) Then Exit Sub
            Dim lblSender As Label = CType(btnSender.Tag, Label)
            Dim portMap As Globals.PortMap = Me.GetPortMap(CType(lblSender, Control))
            ' Replaces serial, Ethernet and driver with new objects and keeps the description and
            ' main display flag. RefreshPort shows a driver as blank when it is Nothing or its
            ' ToString is empty.
            portMap.portSerialParameters = New Globals.SerialParams()
            portMap.portEthernetParameters = New Globals.EthernetPort()
            portMap.portDefaultDriver = New Globals.DriverTreeNode()
            Me.RefreshAllPorts()
        End If
    End Sub

    Private Function GetPortMap(pctl As Control) As Globals.PortMap
        ' GetCellPosition gives the row of any control in the table; a driver label in row 3, for
        ' example, yields the PortMap held by the row 3 name label.
        Return Me.GetPortMap(Me.tblPorts.GetCellPosition(pctl).Row)
    End Function

    Private Function GetPortMap(rowIndex As Integer) As Globals.PortMap
        Dim ctl As Control

        ctl = Me.tblPorts.GetControlFromPosition(COLUMN_PORT_NAME, rowIndex)
        ' Returns Nothing for separator rows, empty cells or a Tag of another type; callers that
        ' walk row indexes rely on this to skip non-port rows.
        If (ctl Is Nothing OrElse ctl.Tag Is Nothing) OrElse Not TypeOf (ctl.Tag) Is Globals.PortMap Then Return Nothing
        Return CType(ctl.Tag, Globals.PortMap)
    End Function

    Private Sub RefreshAllPorts()
        ' The loop also covers separator rows, which RefreshPort skips through GetPortMap.
        For row As Integer = 0 To Me.tblPorts.RowCount - 1
            RefreshPort(row)
        Next
    End Sub

    Private Sub SelectDefaultMainDisplayPort()
        Dim bMaindDisplayFound As Boolean = False
        For row As Integer = 0 To Me.tblPorts.RowCount - 1
            Dim portMap As Globals.PortMap = GetPortMap(row)
            ' Any flagged row counts, whether or not it shows a radio button.
            If Not portMap Is Nothing AndAlso portMap.mainDisplayPort Then
                bMaindDisplayFound = True
            End If
        Next

        If Not bMaindDisplayFound Then
            'Default serial main display port - the first RS232 port (RS232_1)
            For row As Integer = 0 To Me.tblPorts.RowCount - 1
                Dim portMap As Globals.PortMap = GetPortMap(row)
                If Not portMap Is Nothing Then
                    If portMap.IsRS232Port Then
                        portMap.mainDisplayPort = True
                        Dim rdMainDisplay As RadioButton = TryCast(Me.tblPorts.GetControlFromPosition(3, row), RadioButton)
                        If Not rdMainDisplay Is Nothing Then rdMainDisplay.Checked = True
                        Exit For
                    End If
                End If
            Next
        End If

    End Sub

    Private Sub RefreshPort(ByVal rowIndex As Integer)
        Dim portMap As Globals.PortMap = Me.GetPortMap(rowIndex)
        If (portMap Is Nothing) Then Exit Sub

        Dim ctl As Control
        ' The driver label is Nothing for relay rows and is used only inside the IsRelayPort check
        ' below. The settings label is Nothing for IR and relay rows, hence its own Nothing check.
        ctl = Me.tblPorts.GetControlFromPosition(COLUMN_DEFAULT_DRIVER_LABEL, rowIndex)
        Dim lblDefaultDriver As Label = CType(ctl, Label)
        Dim txtPortDescription As TextBox = CType(Me.tblPorts.GetControlFromPosition(COLUMN_PORT_DESCRIPTION, rowIndex), TextBox)
        Dim lblPortSettings As Label = CType(Me.tblPorts.GetControlFromPosition(COLUMN_PORT_SETTINGS, rowIndex), Label)

        txtPortDescription.Text = portMap.portDescription
        ' A description equal to the port name counts as empty and gets the Window colour; any
        ' other description gets pale green.
        If (portMap.portDescription = portMap.portName) Then txtPortDescription.BackColor = Me.COLOR_EMPTY_FIELD Else txtPortDescription.BackColor = Me.COLOR_VALID_FIELD
        If Not lblPortSettings Is Nothing Then
            If portMap.IsRS232Port() Or portMap.IsRS485Port() Then
                If (portMap.portSerialParameters Is Nothing) Then
                    lblPortSettings.Text = String.Empty
                    lblPortSettings.BackColor = Color.FromName("Window")
                Else
                    lblPortSettings.Text = portMap.portSerialParameters.ToString()
                    lblPortSettings.BackColor = Color.FromName("Window")
                End If
            ElseIf portMap.IsEthernetPort() Then
                ' Ethernet settings show blank when they are Nothing or IsEmpty reports them
                ' empty.
                If portMap.portEthernetParameters Is Nothing OrElse portMap.portEthernetParameters.IsEmpty() Then
                    lblPortSettings.Text = String.Empty
                    lblPortSettings.BackColor = Color.FromName("Window")
                Else
                    lblPortSettings.Text = portMap.portEthernetParameters.ToString()
                    lblPortSettings.BackColor = Color.FromName("Window")
                End If
            Else
                lblPortSettings.Text = String.Empty
            End If
        End If
        If Not portMap.IsRelayPort() Then
            ' A driver that is Nothing or has an empty ToString counts as no driver.
            If (portMap.portDefaultDriver Is Nothing OrElse String.IsNullOrEmpty(portMap.portDefaultDriver.ToString())) Then
                lblDefaultDriver.Text = String.Empty
                lblDefaultDriver.BackColor = Me.COLOR_DEFAULT_DRIVER_EMPTY
            Else
                lblDefaultDriver.Text = portMap.portDefaultDriver.ToString()
                If (portMap.IsIRPort()) Then
                    lblDefaultDriver.BackColor = Me.COLOR_DEFAULT_DRIVER_IR
                Else
                    lblDefaultDriver.BackColor = Me.COLOR_DEFAULT_DRIVER_SERIAL
                End If
            End If
        End If
    End Sub

    Private Sub ResetPort(ByVal rowIndex As Integer)
        Dim portMap As Globals.PortMap = Me.GetPortMap(rowIndex)
        If (portMap Is Nothing) Then Exit Sub

        ' Resets the description to the port name, which RefreshPort shows as empty, and replaces
        ' settings and driver with new objects; the main display flag is kept.
        portMap.portDescription = portMap.portName
        portMap.portSerialParameters = New Globals.SerialParams()
        portMap.portEthernetParameters = New Globals.EthernetPort()
        portMap.portDefaultDriver = New Globals.DriverTreeNode()
    End Sub

    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click
        ' Resets only the dialog's row PortMaps; ApplyChanges writes them when OK is pressed.
        For row As Integer = 0 To Me.tblPorts.RowCount - 1
            Me.ResetPort(row)
        Next
        Me.RefreshAllPorts()
    End Sub

    Private Function GetConfigurationPortMap(findPortMap As Globals.PortMap) As Globals.PortMap
        If findPortMap Is Nothing Then Return Nothing
        For row As Integer = 0 To frmMain.currentConfig.portMappings.Count - 1
            ' Linear search by name: the first match wins, and Nothing is returned if there is
            ' none.
            If frmMain.currentConfig.portMappings(row).portName = findPortMap.portName Then Return frmMain.currentConfig.portMappings(row)
        Next
        Return Nothing
    End Function

    Private Function ApplyChanges() As Boolean
        Dim configPortMap As Globals.PortMap
        Dim portMap As Globals.PortMap
        For row As Integer = 0 To Me.tblPorts.RowCount - 1
            'Only ports which exist in the configuration are updated
            portMap = Me.GetPortMap(row)
            configPortMap = Me.GetConfigurationPortMap(portMap)
            ' And evaluates both sides. That causes no error here, because GetConfigurationPortMap
            ' returns Nothing for a Nothing input.
            If Not portMap Is Nothing And Not configPortMap Is Nothing Then
                ' An empty description is saved as the port name, the same rule as
                ' HandlePortDescriptionValidated.
                configPortMap.portDescription = CType(IIf(String.IsNullOrEmpty(portMap.portDescription), portMap.portName, portMap.portDescription), String)
                ' The driver object is assigned as it is, while serial and Ethernet settings go
                ' through their constructors from the row's values.
                configPortMap.portDefaultDriver = portMap.portDefaultDriver
                configPortMap.portSerialParameters = New Globals.SerialParams(portMap.portSerialParameters)
                configPortMap.portEthernetParameters = New Globals.EthernetPort(portMap.portEthernetParameters)
                ' The flag is written for every saved row, so the flags cleared in
                ' HandleMainDisplayClick reach the configuration too.
                configPortMap.mainDisplayPort = portMap.mainDisplayPort
            End If
        Next
        Return True
    End Function

    Private Sub pnlPorts_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlPorts.Paint
    End Sub
End Class
