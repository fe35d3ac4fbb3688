Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        GroupBox2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        GroupBox2.Controls.Add(Me.TableLayoutPanel4)
        GroupBox2.Location = New System.Drawing.Point(982, 184)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Size = New System.Drawing.Size(86, 81)
        GroupBox2.TabIndex = 2
        GroupBox2.TabStop = False
        GroupBox2.Text = "Macros"
        GroupBox2.Visible = False
        TableLayoutPanel4.AutoSize = True
        TableLayoutPanel4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        TableLayoutPanel4.ColumnCount = 1
        TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        TableLayoutPanel4.Location = New System.Drawing.Point(6, 19)
        TableLayoutPanel4.Name = "TableLayoutPanel4"
        TableLayoutPanel4.RowCount = 2
        TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle)
        TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle)
        TableLayoutPanel4.Size = New System.Drawing.Size(0, 0)
        TableLayoutPanel4.TabIndex = 34
        pnlDevicePane.Controls.Add(Me.lblConnection)
        pnlDevicePane.Controls.Add(Me.lblDevice)
        pnlDevicePane.Controls.Add(Me.GroupBox4)
        pnlDevicePane.Location = New System.Drawing.Point(6, 26)
        pnlDevicePane.Name = "pnlDevicePane"
        pnlDevicePane.Size = New System.Drawing.Size(354, 664)
        pnlDevicePane.TabIndex = 0
        lblConnection.AutoSize = True
        lblConnection.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        lblConnection.Location = New System.Drawing.Point(96, 10)
        lblConnection.Name = "lblConnection"
        lblConnection.Size = New System.Drawing.Size(112, 16)
        lblConnection.TabIndex = 39
        lblConnection.Text = "(lblConnection)"
        lblConnection.Visible = False
        lblDevice.AutoSize = True
        lblDevice.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        lblDevice.Location = New System.Drawing.Point(8, 4)
        lblDevice.Name = "lblDevice"
        lblDevice.Size = New System.Drawing.Size(84, 25)
        lblDevice.TabIndex = 39
        lblDevice.Text = "Device"
        Button10.Enabled = False
        Button10.Location = New System.Drawing.Point(246, 337)
        Button10.Name = "Button10"
        Button10.Size = New System.Drawing.Size(140, 23)
        Button10.TabIndex = 34
        Button10.Text = "Clear Advanced Settings"
        Button10.UseVisualStyleBackColor = True
        Panel4.Location = New System.Drawing.Point(0, 0)
        Panel4.Name = "Panel4"
        Panel4.Size = New System.Drawing.Size(200, 100)
        Panel4.TabIndex = 0
        TableLayoutPanel3.AutoSize = True
        TableLayoutPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        TableLayoutPanel3.ColumnCount = 9
        TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        TableLayoutPanel3.Controls.Add(Me.Button12, 3, 0)
        TableLayoutPanel3.Location = New System.Drawing.Point(0, 0)
        TableLayoutPanel3.Name = "TableLayoutPanel3"
        TableLayoutPanel3.RowCount = 1
        TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        TableLayoutPanel3.Size = New System.Drawing.Size(200, 100)
        TableLayoutPanel3.TabIndex = 0
        Button12.Enabled = False
        Button12.Location = New System.Drawing.Point(3, 3)
        Button12.Name = "Button12"
        Button12.Size = New System.Drawing.Size(70, 23)
        Button12.TabIndex = 13
        Button12.Text = "Delete"
        Button12.UseVisualStyleBackColor = True
        Button13.Location = New System.Drawing.Point(405, 3)
        Button13.Name = "Button13"
        Button13.Size = New System.Drawing.Size(106, 23)
        Button13.TabIndex = 14
        Button13.Text = "Assign To Button"
        Button13.UseVisualStyleBackColor = True
        mnuSeperator.AutoSize = False
        mnuSeperator.Location = New System.Drawing.Point(0, 24)
        mnuSeperator.Name = "mnuSeperator"
        mnuSeperator.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        mnuSeperator.Size = New System.Drawing.Size(1068, 2)
        mnuSeperator.TabIndex = 41
        mnuSeperator.Text = "MenuStrip1"
        lblDimensions.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        lblDimensions.Location = New System.Drawing.Point(-1, -46)
        lblDimensions.Margin = New System.Windows.Forms.Padding(0)
        lblDimensions.Name = "lblDimensions"
        lblDimensions.Size = New System.Drawing.Size(4, 693)
        lblDimensions.TabIndex = 42
        lblDimensions.Visible = False
        ContextMenuCommands.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CommandsCompareToolStripMenuItem, Me.CommandsFindIdenticalToolStripMenuItem})
        ContextMenuCommands.Name = "ContextMenuCommands"
        ContextMenuCommands.ShowImageMargin = False
        ContextMenuCommands.Size = New System.Drawing.Size(114, 48)
        CommandsCompareToolStripMenuItem.Name = "CommandsCompareToolStripMenuItem"
        CommandsCompareToolStripMenuItem.Size = New System.Drawing.Size(113, 22)
        CommandsCompareToolStripMenuItem.Text = "Compare"
        CommandsFindIdenticalToolStripMenuItem.Name = "CommandsFindIdenticalToolStripMenuItem"
        CommandsFindIdenticalToolStripMenuItem.Size = New System.Drawing.Size(113, 22)
        CommandsFindIdenticalToolStripMenuItem.Text = "Find Identical"
        ContextMenuClear.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllToolStripMenuItem, Me.AdvancedToolStripMenuItem})
        ContextMenuClear.Name = "ContextMenuClear"
        ContextMenuClear.ShowImageMargin = False
        ContextMenuClear.Size = New System.Drawing.Size(98, 48)
        AllToolStripMenuItem.Name = "AllToolStripMenuItem"
        AllToolStripMenuItem.Size = New System.Drawing.Size(97, 22)
        AllToolStripMenuItem.Text = "All"
        AdvancedToolStripMenuItem.Name = "AdvancedToolStripMenuItem"
        AdvancedToolStripMenuItem.Size = New System.Drawing.Size(97, 22)
        AdvancedToolStripMenuItem.Text = "Advanced"
        ToolTipRCCommand.AutoPopDelay = 100
        ToolTipRCCommand.InitialDelay = 0
        ToolTipRCCommand.ReshowDelay = 0
        SerialPort1.BaudRate = 115200
        SerialPort1.Handshake = System.IO.Ports.Handshake.XOnXOff
        SerialPort1.PortName = "COM7"
        ' Mono does not implement the ReceivedBytesThreshold setter; SerialPort1 is unused, so it keeps its default.
        'SerialPort1.ReceivedBytesThreshold = 4
        TableLayoutPanel15.AutoSize = True
        TableLayoutPanel15.ColumnCount = 2
        TableLayoutPanel15.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        TableLayoutPanel15.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        TableLayoutPanel15.Controls.Add(Me.TableLayoutPanel16, 1, 3)
        TableLayoutPanel15.Controls.Add(Me.Label24, 0, 0)
        TableLayoutPanel15.Location = New System.Drawing.Point(0, 0)
        TableLayoutPanel15.Name = "TableLayoutPanel15"
        TableLayoutPanel15.RowCount = 4
        TableLayoutPanel15.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        TableLayoutPanel15.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        TableLayoutPanel15.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        TableLayoutPanel15.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        TableLayoutPanel15.Size = New System.Drawing.Size(200, 100)
        TableLayoutPanel15.TabIndex = 0
        TableLayoutPanel16.AutoSize = True
        TableLayoutPanel16.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        TableLayoutPanel16.ColumnCount = 2
        TableLayoutPanel16.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        TableLayoutPanel16.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        TableLayoutPanel16.Controls.Add(Me.Label23, 0, 0)
        TableLayoutPanel16.Controls.Add(Me.Button2, 1, 0)
        TableLayoutPanel16.Location = New System.Drawing.Point(41, 60)
        TableLayoutPanel16.Margin = New System.Windows.Forms.Padding(0)
        TableLayoutPanel16.Name = "TableLayoutPanel16"
        TableLayoutPanel16.RowCount = 1
        TableLayoutPanel16.RowStyles.Add(New System.Windows.Forms.RowStyle)
        TableLayoutPanel16.Size = New System.Drawing.Size(242, 26)
        TableLayoutPanel16.TabIndex = 43
        Label23.Anchor = System.Windows.Forms.AnchorStyles.None
        Label23.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Label23.Location = New System.Drawing.Point(3, 3)
        Label23.Margin = New System.Windows.Forms.Padding(3)
        Label23.Name = "Label23"
        Label23.Size = New System.Drawing.Size(169, 20)
        Label23.TabIndex = 0
        Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Button2.Anchor = System.Windows.Forms.AnchorStyles.None
        Button2.Location = New System.Drawing.Point(178, 1)
        Button2.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Button2.Name = "Button2"
        Button2.Size = New System.Drawing.Size(61, 23)
        Button2.TabIndex = 0
        Button2.Text = "Change..."
        Button2.UseVisualStyleBackColor = True
        Label24.Anchor = System.Windows.Forms.AnchorStyles.None
        Label24.AutoSize = True
        Label24.Location = New System.Drawing.Point(3, 3)
        Label24.Name = "Label24"
        Label24.Size = New System.Drawing.Size(35, 13)
        Label24.TabIndex = 1
        Label24.Text = "Name"
        Label25.Anchor = System.Windows.Forms.AnchorStyles.None
        Label25.AutoSize = True
        Label25.Location = New System.Drawing.Point(10, 32)
        Label25.Name = "Label25"
        Label25.Size = New System.Drawing.Size(61, 13)
        Label25.TabIndex = 1
        Label25.Text = "Connection"
        ColorDialog1.AllowFullOpen = False
        ColorDialog1.Color = System.Drawing.Color.Transparent
        ColorDialog1.SolidColorOnly = True
        OpenFileDialog1.Filter = "All Files(*.*)|*.*"
        TableLayoutPanel17.Anchor = System.Windows.Forms.AnchorStyles.None
        TableLayoutPanel17.AutoSize = True
        TableLayoutPanel17.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        TableLayoutPanel17.ColumnCount = 2
        TableLayoutPanel17.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 98.0!))
        TableLayoutPanel17.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 183.0!))
        TableLayoutPanel17.Location = New System.Drawing.Point(0, 0)
        TableLayoutPanel17.Name = "TableLayoutPanel17"
        TableLayoutPanel17.RowCount = 1
        TableLayoutPanel17.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        TableLayoutPanel17.Size = New System.Drawing.Size(200, 100)
        TableLayoutPanel17.TabIndex = 0
        Panel8.Controls.Add(Me.Label27)
        Panel8.Controls.Add(Me.Label28)
        Panel8.Controls.Add(Me.ComboBox1)
        Panel8.Controls.Add(Me.NumericUpDown1)
        Panel8.Location = New System.Drawing.Point(98, 0)
        Panel8.Margin = New System.Windows.Forms.Padding(0)
        Panel8.Name = "Panel8"
        Panel8.Size = New System.Drawing.Size(183, 72)
        Panel8.TabIndex = 1
        Label27.AutoSize = True
        Label27.Location = New System.Drawing.Point(7, 5)
        Label27.Name = "Label27"
        Label27.Size = New System.Drawing.Size(49, 13)
        Label27.TabIndex = 44
        Label27.Text = "Behavior"
        Label28.AutoSize = True
        Label28.Location = New System.Drawing.Point(28, 52)
        Label28.Name = "Label28"
        Label28.Size = New System.Drawing.Size(73, 13)
        Label28.TabIndex = 1
        Label28.Text = "Toggle States"
        Label28.Visible = False
        ComboBox1.Anchor = System.Windows.Forms.AnchorStyles.Top
        ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ComboBox1.DropDownWidth = 105
        ComboBox1.FormattingEnabled = True
        ComboBox1.Items.AddRange(New Object() {"Activate on Release (default)", "Activate on Press and Hold", "Toggle 1-2-3-4", "Toggle Press-Release", "Disabled"})
        ComboBox1.Location = New System.Drawing.Point(10, 21)
        ComboBox1.Name = "ComboBox1"
        ComboBox1.Size = New System.Drawing.Size(170, 21)
        ComboBox1.TabIndex = 0
        NumericUpDown1.BackColor = System.Drawing.SystemColors.Window
        NumericUpDown1.Location = New System.Drawing.Point(107, 48)
        NumericUpDown1.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        NumericUpDown1.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        NumericUpDown1.Name = "NumericUpDown1"
        NumericUpDown1.Size = New System.Drawing.Size(41, 20)
        NumericUpDown1.TabIndex = 2
        NumericUpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        NumericUpDown1.Value = New Decimal(New Integer() {2, 0, 0, 0})
        NumericUpDown1.Visible = False
        RichTextBox3.Location = New System.Drawing.Point(924, 513)
        RichTextBox3.Name = "RichTextBox3"
        RichTextBox3.Size = New System.Drawing.Size(39, 27)
        RichTextBox3.TabIndex = 53
        RichTextBox3.Text = ""
        RichTextBox3.Visible = False
        btnApplyConfiguration.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        btnApplyConfiguration.Location = New System.Drawing.Point(984, 481)
        btnApplyConfiguration.Name = "btnApplyConfiguration"
        btnApplyConfiguration.Size = New System.Drawing.Size(53, 25)
        btnApplyConfiguration.TabIndex = 0
        btnApplyConfiguration.Text = "Write Configuration"
        btnApplyConfiguration.UseVisualStyleBackColor = False
        btnApplyConfiguration.Visible = False
        Test1.Location = New System.Drawing.Point(984, 512)
        Test1.Name = "Test1"
        Test1.Size = New System.Drawing.Size(60, 23)
        Test1.TabIndex = 54
        Test1.Text = "Test1"
        Test1.UseVisualStyleBackColor = True
        Test1.Visible = False
        lblTest1.AutoSize = True
        lblTest1.Location = New System.Drawing.Point(1011, 573)
        lblTest1.Name = "lblTest1"
        lblTest1.Size = New System.Drawing.Size(26, 13)
        lblTest1.TabIndex = 55
        lblTest1.Text = "Port"
        lblTest1.Visible = False
        TableLayoutPanel19.AutoSize = True
        TableLayoutPanel19.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        TableLayoutPanel19.ColumnCount = 2
        TableLayoutPanel19.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        TableLayoutPanel19.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        TableLayoutPanel19.Controls.Add(Me.Label21, 0, 0)
        TableLayoutPanel19.Location = New System.Drawing.Point(0, 0)
        TableLayoutPanel19.Name = "TableLayoutPanel19"
        TableLayoutPanel19.RowCount = 1
        TableLayoutPanel19.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        TableLayoutPanel19.Size = New System.Drawing.Size(200, 100)
        TableLayoutPanel19.TabIndex = 0
        Label21.Anchor = System.Windows.Forms.AnchorStyles.None
        Label21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Label21.Location = New System.Drawing.Point(3, 40)
        Label21.Margin = New System.Windows.Forms.Padding(3)
        Label21.Name = "Label21"
        Label21.Size = New System.Drawing.Size(169, 20)
        Label21.TabIndex = 0
        Label21.Text = "RC-6x"
        Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Button1.Anchor = System.Windows.Forms.AnchorStyles.None
        Button1.Location = New System.Drawing.Point(178, 2)
        Button1.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Button1.Name = "Button1"
        Button1.Size = New System.Drawing.Size(61, 21)
        Button1.TabIndex = 0
        Button1.Text = "Change..."
        Button1.UseVisualStyleBackColor = True
        TableLayoutPanel21.AutoSize = True
        TableLayoutPanel21.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        TableLayoutPanel21.ColumnCount = 4
        TableLayoutPanel21.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        TableLayoutPanel21.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        TableLayoutPanel21.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        TableLayoutPanel21.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        TableLayoutPanel21.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        TableLayoutPanel21.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        TableLayoutPanel21.Controls.Add(Me.Label22, 2, 0)
        TableLayoutPanel21.Location = New System.Drawing.Point(0, 0)
        TableLayoutPanel21.Name = "TableLayoutPanel21"
        TableLayoutPanel21.RowCount = 1
        TableLayoutPanel21.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        TableLayoutPanel21.Size = New System.Drawing.Size(200, 100)
        TableLayoutPanel21.TabIndex = 0
        Label22.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Label22.Location = New System.Drawing.Point(3, 3)
        Label22.Margin = New System.Windows.Forms.Padding(3)
        Label22.Name = "Label22"
        Label22.Size = New System.Drawing.Size(169, 20)
        Label22.TabIndex = 45
        Label22.Text = "SV-551"
        Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Button3.Anchor = System.Windows.Forms.AnchorStyles.None
        Button3.Location = New System.Drawing.Point(178, 2)
        Button3.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Button3.Name = "Button3"
        Button3.Size = New System.Drawing.Size(71, 21)
        Button3.TabIndex = 0
        Button3.Text = "Change..."
        Button3.UseVisualStyleBackColor = True
        Button5.Anchor = System.Windows.Forms.AnchorStyles.None
        Button5.Location = New System.Drawing.Point(178, 2)
        Button5.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Button5.Name = "Button5"
        Button5.Size = New System.Drawing.Size(71, 21)
        Button5.TabIndex = 0
        Button5.Text = "Change..."
        Button5.UseVisualStyleBackColor = True
        Label30.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Label30.Location = New System.Drawing.Point(3, 3)
        Label30.Margin = New System.Windows.Forms.Padding(3)
        Label30.Name = "Label30"
        Label30.Size = New System.Drawing.Size(169, 20)
        Label30.TabIndex = 45
        Label30.Text = "SV-551"
        Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ContextMenuButtonColor.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuBtnColorRed, Me.ToolStripMenuBtnColorYellow, Me.ToolStripMenuBtnColorGreen, Me.ToolStripMenuBtnColorCyan, Me.ToolStripMenuBtnColorBlue, Me.ToolStripMenuBtnColorMagenta})
        ContextMenuButtonColor.Name = "ContextMenuStrip1"
        ContextMenuButtonColor.ShowImageMargin = False
        ContextMenuButtonColor.Size = New System.Drawing.Size(120, 136)
        ToolStripMenuBtnColorRed.BackColor = System.Drawing.Color.Red
        ToolStripMenuBtnColorRed.Name = "ToolStripMenuBtnColorRed"
        ToolStripMenuBtnColorRed.Size = New System.Drawing.Size(119, 22)
        ToolStripMenuBtnColorRed.Text = "Red Color"
        ToolStripMenuBtnColorYellow.BackColor = System.Drawing.Color.Yellow
        ToolStripMenuBtnColorYellow.Name = "ToolStripMenuBtnColorYellow"
        ToolStripMenuBtnColorYellow.Size = New System.Drawing.Size(119, 22)
        ToolStripMenuBtnColorYellow.Text = "Yellow Color"
        ToolStripMenuBtnColorGreen.BackColor = System.Drawing.Color.Green
        ToolStripMenuBtnColorGreen.Name = "ToolStripMenuBtnColorGreen"
        ToolStripMenuBtnColorGreen.Size = New System.Drawing.Size(119, 22)
        ToolStripMenuBtnColorGreen.Text = "Green Color"
        ToolStripMenuBtnColorCyan.BackColor = System.Drawing.Color.Cyan
        ToolStripMenuBtnColorCyan.Name = "ToolStripMenuBtnColorCyan"
        ToolStripMenuBtnColorCyan.Size = New System.Drawing.Size(119, 22)
        ToolStripMenuBtnColorCyan.Text = "Cyan Color"
        ToolStripMenuBtnColorBlue.BackColor = System.Drawing.Color.Blue
        ToolStripMenuBtnColorBlue.Name = "ToolStripMenuBtnColorBlue"
        ToolStripMenuBtnColorBlue.Size = New System.Drawing.Size(119, 22)
        ToolStripMenuBtnColorBlue.Text = "Blue Color"
        ToolStripMenuBtnColorMagenta.BackColor = System.Drawing.Color.Magenta
        ToolStripMenuBtnColorMagenta.Name = "ToolStripMenuBtnColorMagenta"
        ToolStripMenuBtnColorMagenta.Size = New System.Drawing.Size(119, 22)
        ToolStripMenuBtnColorMagenta.Text = "Magenta Color"
        TableLayoutPanel25.AutoSize = True
        TableLayoutPanel25.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        TableLayoutPanel25.BackColor = System.Drawing.Color.LightGray
        TableLayoutPanel25.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Inset
        TableLayoutPanel25.ColumnCount = 1
        TableLayoutPanel25.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        TableLayoutPanel25.Controls.Add(Me.Label34, 0, 0)
        TableLayoutPanel25.Location = New System.Drawing.Point(0, 0)
        TableLayoutPanel25.Name = "TableLayoutPanel25"
        TableLayoutPanel25.RowCount = 3
        TableLayoutPanel25.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        TableLayoutPanel25.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        TableLayoutPanel25.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        TableLayoutPanel25.Size = New System.Drawing.Size(200, 100)
        TableLayoutPanel25.TabIndex = 0
        Label34.Location = New System.Drawing.Point(5, 5)
        Label34.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Label34.Name = "Label34"
        Label34.Size = New System.Drawing.Size(293, 17)
        Label34.TabIndex = 48
        TableLayoutPanel26.AutoSize = True
        TableLayoutPanel26.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        TableLayoutPanel26.ColumnCount = 1
        TableLayoutPanel26.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        TableLayoutPanel26.Controls.Add(Me.Panel11, 0, 0)
        TableLayoutPanel26.Controls.Add(Me.Panel12, 0, 1)
        TableLayoutPanel26.Controls.Add(Me.Panel13, 0, 2)
        TableLayoutPanel26.Location = New System.Drawing.Point(5, 57)
        TableLayoutPanel26.Name = "TableLayoutPanel26"
        TableLayoutPanel26.RowCount = 3
        TableLayoutPanel26.RowStyles.Add(New System.Windows.Forms.RowStyle)
        TableLayoutPanel26.RowStyles.Add(New System.Windows.Forms.RowStyle)
        TableLayoutPanel26.RowStyles.Add(New System.Windows.Forms.RowStyle)
        TableLayoutPanel26.Size = New System.Drawing.Size(217, 222)
        TableLayoutPanel26.TabIndex = 43
        Panel11.Controls.Add(Me.Label35)
        Panel11.Controls.Add(Me.Label36)
        Panel11.Controls.Add(Me.Label37)
        Panel11.Controls.Add(Me.NumericUpDown2)
        Panel11.Controls.Add(Me.NumericUpDown3)
        Panel11.Controls.Add(Me.NumericUpDown4)
        Panel11.Location = New System.Drawing.Point(3, 3)
        Panel11.Name = "Panel11"
        Panel11.Size = New System.Drawing.Size(211, 54)
        Panel11.TabIndex = 0
        Label35.AutoSize = True
        Label35.Location = New System.Drawing.Point(98, 6)
        Label35.Name = "Label35"
        Label35.Size = New System.Drawing.Size(49, 13)
        Label35.TabIndex = 47
        Label35.Text = "Seconds"
        Label35.Visible = False
        Label36.AutoSize = True
        Label36.Location = New System.Drawing.Point(52, 6)
        Label36.Name = "Label36"
        Label36.Size = New System.Drawing.Size(44, 13)
        Label36.TabIndex = 47
        Label36.Text = "Minutes"
        Label37.AutoSize = True
        Label37.Location = New System.Drawing.Point(6, 6)
        Label37.Name = "Label37"
        Label37.Size = New System.Drawing.Size(35, 13)
        Label37.TabIndex = 47
        Label37.Text = "Hours"
        NumericUpDown2.Location = New System.Drawing.Point(9, 22)
        NumericUpDown2.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        NumericUpDown2.Name = "NumericUpDown2"
        NumericUpDown2.ReadOnly = True
        NumericUpDown2.Size = New System.Drawing.Size(40, 20)
        NumericUpDown2.TabIndex = 0
        NumericUpDown2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        NumericUpDown3.Location = New System.Drawing.Point(55, 22)
        NumericUpDown3.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        NumericUpDown3.Name = "NumericUpDown3"
        NumericUpDown3.ReadOnly = True
        NumericUpDown3.Size = New System.Drawing.Size(40, 20)
        NumericUpDown3.TabIndex = 1
        NumericUpDown3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        NumericUpDown4.Location = New System.Drawing.Point(101, 22)
        NumericUpDown4.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        NumericUpDown4.Name = "NumericUpDown4"
        NumericUpDown4.Size = New System.Drawing.Size(40, 20)
        NumericUpDown4.TabIndex = 2
        NumericUpDown4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        NumericUpDown4.Visible = False
        Panel12.Controls.Add(Me.Label38)
        Panel12.Controls.Add(Me.Label39)
        Panel12.Controls.Add(Me.ComboBox2)
        Panel12.Controls.Add(Me.NumericUpDown5)
        Panel12.Location = New System.Drawing.Point(3, 63)
        Panel12.Name = "Panel12"
        Panel12.Size = New System.Drawing.Size(211, 96)
        Panel12.TabIndex = 1
        Label38.AutoSize = True
        Label38.Location = New System.Drawing.Point(6, 6)
        Label38.Name = "Label38"
        Label38.Size = New System.Drawing.Size(84, 13)
        Label38.TabIndex = 47
        Label38.Text = "Triggering event"
        Label39.AutoSize = True
        Label39.Location = New System.Drawing.Point(8, 48)
        Label39.Name = "Label39"
        Label39.Size = New System.Drawing.Size(43, 13)
        Label39.TabIndex = 47
        Label39.Text = "Voltage"
        ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ComboBox2.FormattingEnabled = True
        ComboBox2.Items.AddRange(New Object() {"High to Low", "Low to High"})
        ComboBox2.Location = New System.Drawing.Point(9, 22)
        ComboBox2.Name = "ComboBox2"
        ComboBox2.Size = New System.Drawing.Size(90, 21)
        ComboBox2.TabIndex = 0
        NumericUpDown5.Location = New System.Drawing.Point(9, 64)
        NumericUpDown5.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        NumericUpDown5.Name = "NumericUpDown5"
        NumericUpDown5.Size = New System.Drawing.Size(90, 20)
        NumericUpDown5.TabIndex = 1
        NumericUpDown5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Panel13.Controls.Add(Me.Label40)
        Panel13.Controls.Add(Me.TextBox1)
        Panel13.Location = New System.Drawing.Point(3, 165)
        Panel13.Name = "Panel13"
        Panel13.Size = New System.Drawing.Size(211, 54)
        Panel13.TabIndex = 2
        Label40.AutoSize = True
        Label40.Location = New System.Drawing.Point(6, 6)
        Label40.Name = "Label40"
        Label40.Size = New System.Drawing.Size(60, 13)
        Label40.TabIndex = 47
        Label40.Text = "Description"
        TextBox1.Location = New System.Drawing.Point(9, 22)
        TextBox1.Name = "TextBox1"
        TextBox1.Size = New System.Drawing.Size(154, 20)
        TextBox1.TabIndex = 46
        btnAddMonEvent.Location = New System.Drawing.Point(351, 704)
        btnAddMonEvent.Name = "btnAddMonEvent"
        btnAddMonEvent.Size = New System.Drawing.Size(119, 25)
        btnAddMonEvent.TabIndex = 39
        btnAddMonEvent.Text = "Add Monitor Event"
        btnAddMonEvent.UseVisualStyleBackColor = True
        btnAddMonEvent.Visible = False
        btnDeleteMonEvent.Location = New System.Drawing.Point(488, 704)
        btnDeleteMonEvent.Name = "btnDeleteMonEvent"
        btnDeleteMonEvent.Size = New System.Drawing.Size(127, 25)
        btnDeleteMonEvent.TabIndex = 40
        btnDeleteMonEvent.Text = "Delete Monitor Event"
        btnDeleteMonEvent.UseVisualStyleBackColor = True
        btnDeleteMonEvent.Visible = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1009, 938)
        Me.Controls.Add(Me.btnDeleteMonEvent)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.btnAddMonEvent)
        Me.Controls.Add(Me.mnuSeperator)
        Me.Controls.Add(Me.StatusStripMain)
        Me.Controls.Add(Me.lblTest1)
        Me.Controls.Add(Me.Test1)
        Me.Controls.Add(Me.mnuMain)
        Me.Controls.Add(Me.lblChannelList)
        Me.Controls.Add(Me.cmbxChannelList)
        Me.Controls.Add(Me.grpResponse)
        Me.Controls.Add(Me.lblDimensions)
        Me.Controls.Add(Me.pnlMacroPane)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.pnlDevicePane)
        Me.Controls.Add(Me.RichTextBox3)
        Me.Controls.Add(Me.btnApplyConfiguration)
        Me.Controls.Add(Me.cmbxDeviceType)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuMain
        Me.Name = "frmMain"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Telvilor RC-SV Configuration"
        Me.pnlDevice.ResumeLayout(False)
        Me.ContextMenuDeviceButton.ResumeLayout(False)
        Me.StatusStripMain.ResumeLayout(False)
        Me.StatusStripMain.PerformLayout()
        Me.grpRCCommand.ResumeLayout(False)
        Me.grpRCCommand.PerformLayout()
        CType(Me.trbDbValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDelay.ResumeLayout(False)
        Me.grpDelay.PerformLayout()
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.grpResponse.ResumeLayout(False)
        Me.grpResponse.PerformLayout()
        Me.ContextMenuSpecificResponseFormat.ResumeLayout(False)
        Me.ContextMenuSpecificResponseFormat.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel20.ResumeLayout(False)
        Me.TableLayoutPanel20.PerformLayout()
        Me.TableLayoutPanel22.ResumeLayout(False)
        Me.TableLayoutPanel23.ResumeLayout(False)
        Me.tabsDevice.ResumeLayout(False)
        Me.tabDeviceFrontPanel.ResumeLayout(False)
        Me.tabDeviceFrontPanel.PerformLayout()
        Me.tblDeviceBorderArea.ResumeLayout(False)
        Me.tblDeviceArea.ResumeLayout(False)
        Me.pnlScrollDevice.ResumeLayout(False)
        Me.pnlButtonProps.ResumeLayout(False)
        Me.pnlButtonProps.PerformLayout()
        Me.TableLayoutPanel10.ResumeLayout(False)
        Me.TableLayoutPanel10.PerformLayout()
        Me.TableLayoutPanel12.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.nudToggleStates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.TableLayoutPanel18.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.tabDeviceSpecialMacros.ResumeLayout(False)
        Me.tabDeviceSpecialMacros.PerformLayout()
        Me.tblSpecialMacrosParameters.ResumeLayout(False)
        Me.tblSpecialMacrosParameters.PerformLayout()
        Me.TableLayoutPanel14.ResumeLayout(False)
        Me.pnlInactivityTimeout.ResumeLayout(False)
        Me.pnlInactivityTimeout.PerformLayout()
        CType(Me.nudInactivityTimeoutHours, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudInactivityTimeoutMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudInactivityTimeoutSeconds, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDigitalIn.ResumeLayout(False)
        Me.pnlDigitalIn.PerformLayout()
        CType(Me.nudDigitalInLHLevel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDigitalInHLLevel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCustomMacro.ResumeLayout(False)
        Me.pnlCustomMacro.PerformLayout()
        Me.tabDeviceRC4_1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDeviceRC4_2.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDeviceMonitorEvents.ResumeLayout(False)
        Me.tabDeviceMonitorEvents.PerformLayout()
        Me.TableLayoutPanel27.ResumeLayout(False)
        Me.TableLayoutPanel27.PerformLayout()
        Me.TableLayoutPanel28.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.PerformLayout()
        Me.pnlMacroPane.ResumeLayout(False)
        Me.pnlMacroPane.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.tblToggleButtons.ResumeLayout(False)
        Me.tblToggleButtons.PerformLayout()
        Me.tblAdvancedPanels.ResumeLayout(False)
        Me.pnlAdvanced.ResumeLayout(False)
        Me.pnlAdvanced.PerformLayout()
        Me.tblAdvancedControls.ResumeLayout(False)
        Me.grpButtonLighting.ResumeLayout(False)
        Me.grpButtonLighting.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.TableLayoutPanel11.ResumeLayout(False)
        Me.TableLayoutPanel11.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TableLayoutPanel9.ResumeLayout(False)
        Me.TableLayoutPanel9.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.TableLayoutPanel13.ResumeLayout(False)
        Me.TableLayoutPanel13.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.pnlDevicePane.ResumeLayout(False)
        Me.pnlDevicePane.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.ContextMenuCommands.ResumeLayout(False)
        Me.ContextMenuClear.ResumeLayout(False)
        Me.TableLayoutPanel15.ResumeLayout(False)
        Me.TableLayoutPanel15.PerformLayout()
        Me.TableLayoutPanel16.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel19.ResumeLayout(False)
        Me.TableLayoutPanel21.ResumeLayout(False)
        Me.ContextMenuButtonColor.ResumeLayout(False)
        Me.TableLayoutPanel25.ResumeLayout(False)
        Me.TableLayoutPanel26.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        CType(Me.NumericUpDown5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
