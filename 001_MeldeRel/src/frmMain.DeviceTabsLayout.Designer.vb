Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        '
        'tblDeviceArea
        '
        Me.tblDeviceArea.MaximumSize = New System.Drawing.Size(300, 300)
        Me.tblDeviceArea.Name = "tblDeviceArea"
        Me.tblDeviceArea.RowCount = 1
        Me.tblDeviceArea.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblDeviceArea.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 240.0!))
        Me.tblDeviceArea.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 240.0!))
        Me.tblDeviceArea.Size = New System.Drawing.Size(300, 240)
        Me.tblDeviceArea.TabIndex = 0
        '
        'pnlScrollDevice
        '
        Me.pnlScrollDevice.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlScrollDevice.AutoScroll = True
        Me.pnlScrollDevice.AutoScrollMargin = New System.Drawing.Size(3, 3)
        Me.pnlScrollDevice.Controls.Add(Me.pnlDevice)
        Me.pnlScrollDevice.Location = New System.Drawing.Point(0, 6)
        Me.pnlScrollDevice.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlScrollDevice.Name = "pnlScrollDevice"
        Me.pnlScrollDevice.Size = New System.Drawing.Size(300, 227)
        Me.pnlScrollDevice.TabIndex = 0
        '
        'pnlButtonProps
        '
        Me.pnlButtonProps.Controls.Add(Me.Label17)
        Me.pnlButtonProps.Controls.Add(Me.TableLayoutPanel10)
        Me.pnlButtonProps.Location = New System.Drawing.Point(3, 270)
        Me.pnlButtonProps.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.pnlButtonProps.Name = "pnlButtonProps"
        Me.pnlButtonProps.Size = New System.Drawing.Size(308, 153)
        Me.pnlButtonProps.TabIndex = 0
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label17.Location = New System.Drawing.Point(3, -3)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(63, 20)
        Me.Label17.TabIndex = 43
        Me.Label17.Text = "Button"
        '
        'TableLayoutPanel10
        '
        Me.TableLayoutPanel10.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Inset
        Me.TableLayoutPanel10.ColumnCount = 1
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel10.Controls.Add(Me.TableLayoutPanel12, 0, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.TableLayoutPanel18, 0, 1)
        Me.TableLayoutPanel10.Location = New System.Drawing.Point(4, 17)
        Me.TableLayoutPanel10.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel10.Name = "TableLayoutPanel10"
        Me.TableLayoutPanel10.RowCount = 2
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.TableLayoutPanel10.Size = New System.Drawing.Size(303, 135)
        Me.TableLayoutPanel10.TabIndex = 0
        '
        'TableLayoutPanel12
        '
        Me.TableLayoutPanel12.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TableLayoutPanel12.AutoSize = True
        Me.TableLayoutPanel12.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel12.ColumnCount = 2
        Me.TableLayoutPanel12.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 98.0!))
        Me.TableLayoutPanel12.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 183.0!))
        Me.TableLayoutPanel12.Controls.Add(Me.Panel3, 1, 0)
        Me.TableLayoutPanel12.Controls.Add(Me.Panel6, 0, 0)
        Me.TableLayoutPanel12.Location = New System.Drawing.Point(11, 5)
        Me.TableLayoutPanel12.Name = "TableLayoutPanel12"
        Me.TableLayoutPanel12.RowCount = 1
        Me.TableLayoutPanel12.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 72.0!))
        Me.TableLayoutPanel12.Size = New System.Drawing.Size(281, 68)
        Me.TableLayoutPanel12.TabIndex = 44
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label18)
        Me.Panel3.Controls.Add(Me.lblToggleStates)
        Me.Panel3.Controls.Add(Me.cmbxButtonMode)
        Me.Panel3.Controls.Add(Me.nudToggleStates)
        Me.Panel3.Location = New System.Drawing.Point(98, 0)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(179, 72)
        Me.Panel3.TabIndex = 1
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(7, 5)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(49, 13)
        Me.Label18.TabIndex = 44
        Me.Label18.Text = "Behavior"
        '
        'lblToggleStates
        '
        Me.lblToggleStates.AutoSize = True
        Me.lblToggleStates.Location = New System.Drawing.Point(28, 52)
        Me.lblToggleStates.Name = "lblToggleStates"
        Me.lblToggleStates.Size = New System.Drawing.Size(73, 13)
        Me.lblToggleStates.TabIndex = 1
        Me.lblToggleStates.Text = "Toggle States"
        Me.lblToggleStates.Visible = False
        '
        'cmbxButtonMode
        '
        Me.cmbxButtonMode.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmbxButtonMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbxButtonMode.DropDownWidth = 105
        Me.cmbxButtonMode.FormattingEnabled = True
        Me.cmbxButtonMode.Items.AddRange(New Object() {"Activate on Release (default)", "Activate on Press and Hold", "Toggle(Press - Release)", "Activate on Press and Hold""", "Toggle(1 - 2 - 3 - 4)"})
        Me.cmbxButtonMode.Location = New System.Drawing.Point(8, 21)
        Me.cmbxButtonMode.Name = "cmbxButtonMode"
        Me.cmbxButtonMode.Size = New System.Drawing.Size(170, 21)
        Me.cmbxButtonMode.TabIndex = 0
        '
        'nudToggleStates
        '
        Me.nudToggleStates.BackColor = System.Drawing.SystemColors.Window
        Me.nudToggleStates.Location = New System.Drawing.Point(107, 48)
        Me.nudToggleStates.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.nudToggleStates.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nudToggleStates.Name = "nudToggleStates"
        Me.nudToggleStates.Size = New System.Drawing.Size(41, 20)
        Me.nudToggleStates.TabIndex = 2
        Me.nudToggleStates.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudToggleStates.Value = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nudToggleStates.Visible = False
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Label19)
        Me.Panel6.Controls.Add(Me.txtButtonLabel)
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(98, 72)
        Me.Panel6.TabIndex = 0
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(3, 5)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(33, 13)
        Me.Label19.TabIndex = 44
        Me.Label19.Text = "Label"
        '
        'txtButtonLabel
        '
        Me.txtButtonLabel.AcceptsReturn = True
        Me.txtButtonLabel.Location = New System.Drawing.Point(3, 21)
        Me.txtButtonLabel.MaxLength = 20
        Me.txtButtonLabel.Multiline = True
        Me.txtButtonLabel.Name = "txtButtonLabel"
        Me.txtButtonLabel.Size = New System.Drawing.Size(82, 44)
        Me.txtButtonLabel.TabIndex = 0
        Me.txtButtonLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtButtonLabel.WordWrap = False
        '
        'TableLayoutPanel18
        '
        Me.TableLayoutPanel18.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TableLayoutPanel18.AutoSize = True
        Me.TableLayoutPanel18.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel18.ColumnCount = 2
        Me.TableLayoutPanel18.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 130.0!))
        Me.TableLayoutPanel18.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 151.0!))
        Me.TableLayoutPanel18.Controls.Add(Me.Panel9, 0, 0)
        Me.TableLayoutPanel18.Controls.Add(Me.Panel10, 1, 0)
        Me.TableLayoutPanel18.Location = New System.Drawing.Point(11, 81)
        Me.TableLayoutPanel18.Name = "TableLayoutPanel18"
        Me.TableLayoutPanel18.RowCount = 1
        Me.TableLayoutPanel18.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 72.0!))
        Me.TableLayoutPanel18.Size = New System.Drawing.Size(281, 49)
        Me.TableLayoutPanel18.TabIndex = 45
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.txtStartAfter)
        Me.Panel9.Controls.Add(Me.lblStartAfter)
        Me.Panel9.Location = New System.Drawing.Point(0, 0)
        Me.Panel9.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(130, 58)
        Me.Panel9.TabIndex = 45
        '
        'txtStartAfter
        '
        Me.txtStartAfter.AcceptsReturn = True
        Me.txtStartAfter.Location = New System.Drawing.Point(6, 26)
        Me.txtStartAfter.MaxLength = 20
        Me.txtStartAfter.Multiline = True
        Me.txtStartAfter.Name = "txtStartAfter"
        Me.txtStartAfter.Size = New System.Drawing.Size(42, 20)
        Me.txtStartAfter.TabIndex = 45
        Me.txtStartAfter.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtStartAfter.Visible = False
        Me.txtStartAfter.WordWrap = False
        '
        'lblStartAfter
        '
        Me.lblStartAfter.AutoSize = True
        Me.lblStartAfter.Location = New System.Drawing.Point(3, 5)
        Me.lblStartAfter.Name = "lblStartAfter"
        Me.lblStartAfter.Size = New System.Drawing.Size(108, 13)
        Me.lblStartAfter.TabIndex = 44
        Me.lblStartAfter.Text = "Start After (1/10 Sec)"
        Me.lblStartAfter.Visible = False
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.txtRepeatEvery)
        Me.Panel10.Controls.Add(Me.lblRepeatEvery)
        Me.Panel10.Location = New System.Drawing.Point(130, 0)
        Me.Panel10.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(134, 58)
        Me.Panel10.TabIndex = 46
        '
        'txtRepeatEvery
        '
        Me.txtRepeatEvery.AcceptsReturn = True
        Me.txtRepeatEvery.Location = New System.Drawing.Point(8, 26)
        Me.txtRepeatEvery.MaxLength = 20
        Me.txtRepeatEvery.Multiline = True
        Me.txtRepeatEvery.Name = "txtRepeatEvery"
        Me.txtRepeatEvery.Size = New System.Drawing.Size(42, 20)
        Me.txtRepeatEvery.TabIndex = 46
        Me.txtRepeatEvery.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtRepeatEvery.Visible = False
        Me.txtRepeatEvery.WordWrap = False
        '
        'lblRepeatEvery
        '
        Me.lblRepeatEvery.AutoSize = True
        Me.lblRepeatEvery.Location = New System.Drawing.Point(3, 4)
        Me.lblRepeatEvery.Name = "lblRepeatEvery"
        Me.lblRepeatEvery.Size = New System.Drawing.Size(126, 13)
        Me.lblRepeatEvery.TabIndex = 44
        Me.lblRepeatEvery.Text = "Repeat Every (1/10 Sec)"
        Me.lblRepeatEvery.Visible = False
        '
        'hsbDevice
        '
        Me.hsbDevice.Location = New System.Drawing.Point(5, 248)
        Me.hsbDevice.Name = "hsbDevice"
        Me.hsbDevice.Size = New System.Drawing.Size(304, 18)
        Me.hsbDevice.TabIndex = 44
        '
        'tabDeviceSpecialMacros
        '
        Me.tabDeviceSpecialMacros.Controls.Add(Me.btnScheduling)
        Me.tabDeviceSpecialMacros.Controls.Add(Me.treeSpecialMacros)
        Me.tabDeviceSpecialMacros.Controls.Add(Me.tblSpecialMacrosParameters)
        Me.tabDeviceSpecialMacros.Location = New System.Drawing.Point(4, 22)
        Me.tabDeviceSpecialMacros.Name = "tabDeviceSpecialMacros"
        Me.tabDeviceSpecialMacros.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDeviceSpecialMacros.Size = New System.Drawing.Size(317, 423)
        Me.tabDeviceSpecialMacros.TabIndex = 1
        Me.tabDeviceSpecialMacros.Text = "Event Macros"
        Me.tabDeviceSpecialMacros.UseVisualStyleBackColor = True
        '
        'btnScheduling
        '
        Me.btnScheduling.Location = New System.Drawing.Point(237, 177)
        Me.btnScheduling.Name = "btnScheduling"
        Me.btnScheduling.Size = New System.Drawing.Size(70, 27)
        Me.btnScheduling.TabIndex = 48
        Me.btnScheduling.Text = "Scheduling"
        Me.btnScheduling.UseVisualStyleBackColor = True
        '
        'treeSpecialMacros
        '
        Me.treeSpecialMacros.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.treeSpecialMacros.FullRowSelect = True
        Me.treeSpecialMacros.HideSelection = False
        Me.treeSpecialMacros.Location = New System.Drawing.Point(6, 6)
        Me.treeSpecialMacros.Name = "treeSpecialMacros"
        Me.treeSpecialMacros.ShowRootLines = False
        Me.treeSpecialMacros.Size = New System.Drawing.Size(302, 199)
        Me.treeSpecialMacros.TabIndex = 0
        '
        'tblSpecialMacrosParameters
        '
        Me.tblSpecialMacrosParameters.AutoSize = True
        Me.tblSpecialMacrosParameters.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tblSpecialMacrosParameters.BackColor = System.Drawing.Color.LightGray
        Me.tblSpecialMacrosParameters.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Inset
        Me.tblSpecialMacrosParameters.ColumnCount = 1
        Me.tblSpecialMacrosParameters.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblSpecialMacrosParameters.Controls.Add(Me.lblSpecialMacroDescription, 0, 0)
        Me.tblSpecialMacrosParameters.Controls.Add(Me.TableLayoutPanel14, 0, 2)
        Me.tblSpecialMacrosParameters.Location = New System.Drawing.Point(6, 211)
        Me.tblSpecialMacrosParameters.Name = "tblSpecialMacrosParameters"
        Me.tblSpecialMacrosParameters.RowCount = 3
        Me.tblSpecialMacrosParameters.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblSpecialMacrosParameters.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblSpecialMacrosParameters.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblSpecialMacrosParameters.Size = New System.Drawing.Size(303, 284)
        Me.tblSpecialMacrosParameters.TabIndex = 47
        '
        'lblSpecialMacroDescription
        '
        Me.lblSpecialMacroDescription.Location = New System.Drawing.Point(5, 5)
        Me.lblSpecialMacroDescription.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lblSpecialMacroDescription.Name = "lblSpecialMacroDescription"
        Me.lblSpecialMacroDescription.Size = New System.Drawing.Size(293, 45)
        Me.lblSpecialMacroDescription.TabIndex = 48
        '
        'TableLayoutPanel14
        '
        Me.TableLayoutPanel14.AutoSize = True
        Me.TableLayoutPanel14.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel14.ColumnCount = 1
        Me.TableLayoutPanel14.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel14.Controls.Add(Me.pnlInactivityTimeout, 0, 0)
        Me.TableLayoutPanel14.Controls.Add(Me.pnlDigitalIn, 0, 1)
        Me.TableLayoutPanel14.Controls.Add(Me.pnlCustomMacro, 0, 2)
        Me.TableLayoutPanel14.Location = New System.Drawing.Point(5, 57)
        Me.TableLayoutPanel14.Name = "TableLayoutPanel14"
        Me.TableLayoutPanel14.RowCount = 3
        Me.TableLayoutPanel14.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel14.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel14.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel14.Size = New System.Drawing.Size(217, 222)
        Me.TableLayoutPanel14.TabIndex = 43
        '
        'pnlInactivityTimeout
        '
        Me.pnlInactivityTimeout.Controls.Add(Me.Label20)
        Me.pnlInactivityTimeout.Controls.Add(Me.Label15)
        Me.pnlInactivityTimeout.Controls.Add(Me.Label14)
        Me.pnlInactivityTimeout.Controls.Add(Me.nudInactivityTimeoutHours)
        Me.pnlInactivityTimeout.Controls.Add(Me.nudInactivityTimeoutMinutes)
        Me.pnlInactivityTimeout.Controls.Add(Me.nudInactivityTimeoutSeconds)
        Me.pnlInactivityTimeout.Location = New System.Drawing.Point(3, 3)
        Me.pnlInactivityTimeout.Name = "pnlInactivityTimeout"
        Me.pnlInactivityTimeout.Size = New System.Drawing.Size(211, 54)
        Me.pnlInactivityTimeout.TabIndex = 0
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(98, 6)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(49, 13)
        Me.Label20.TabIndex = 47
        Me.Label20.Text = "Seconds"
        Me.Label20.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(52, 6)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(44, 13)
        Me.Label15.TabIndex = 47
        Me.Label15.Text = "Minutes"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 6)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(35, 13)
        Me.Label14.TabIndex = 47
        Me.Label14.Text = "Hours"
        '
        'nudInactivityTimeoutHours
        '
        Me.nudInactivityTimeoutHours.Location = New System.Drawing.Point(9, 22)
        Me.nudInactivityTimeoutHours.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.nudInactivityTimeoutHours.Name = "nudInactivityTimeoutHours"
        Me.nudInactivityTimeoutHours.ReadOnly = True
        Me.nudInactivityTimeoutHours.Size = New System.Drawing.Size(40, 20)
        Me.nudInactivityTimeoutHours.TabIndex = 0
        Me.nudInactivityTimeoutHours.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'nudInactivityTimeoutMinutes
        '
        Me.nudInactivityTimeoutMinutes.Location = New System.Drawing.Point(55, 22)
        Me.nudInactivityTimeoutMinutes.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.nudInactivityTimeoutMinutes.Name = "nudInactivityTimeoutMinutes"
        Me.nudInactivityTimeoutMinutes.ReadOnly = True
        Me.nudInactivityTimeoutMinutes.Size = New System.Drawing.Size(40, 20)
        Me.nudInactivityTimeoutMinutes.TabIndex = 1
        Me.nudInactivityTimeoutMinutes.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'nudInactivityTimeoutSeconds
        '
        Me.nudInactivityTimeoutSeconds.Location = New System.Drawing.Point(101, 22)
        Me.nudInactivityTimeoutSeconds.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.nudInactivityTimeoutSeconds.Name = "nudInactivityTimeoutSeconds"
        Me.nudInactivityTimeoutSeconds.Size = New System.Drawing.Size(40, 20)
        Me.nudInactivityTimeoutSeconds.TabIndex = 2
        Me.nudInactivityTimeoutSeconds.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudInactivityTimeoutSeconds.Visible = False
        '
        'pnlDigitalIn
        '
        Me.pnlDigitalIn.Controls.Add(Me.Label41)
        Me.pnlDigitalIn.Controls.Add(Me.nudDigitalInLHLevel)
        Me.pnlDigitalIn.Controls.Add(Me.Label10)
        Me.pnlDigitalIn.Controls.Add(Me.Label2)
        Me.pnlDigitalIn.Controls.Add(Me.cmbDigitalInEvent)
        Me.pnlDigitalIn.Controls.Add(Me.nudDigitalInHLLevel)
        Me.pnlDigitalIn.Location = New System.Drawing.Point(3, 63)
        Me.pnlDigitalIn.Name = "pnlDigitalIn"
        Me.pnlDigitalIn.Size = New System.Drawing.Size(211, 96)
        Me.pnlDigitalIn.TabIndex = 1
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(109, 48)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(100, 13)
        Me.Label41.TabIndex = 49
        Me.Label41.Text = "Low To Hight Level"
        '
        'nudDigitalInLHLevel
        '
        Me.nudDigitalInLHLevel.DecimalPlaces = 1
        Me.nudDigitalInLHLevel.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudDigitalInLHLevel.Location = New System.Drawing.Point(112, 64)
        Me.nudDigitalInLHLevel.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.nudDigitalInLHLevel.Name = "nudDigitalInLHLevel"
        Me.nudDigitalInLHLevel.Size = New System.Drawing.Size(90, 20)
        Me.nudDigitalInLHLevel.TabIndex = 48
        Me.nudDigitalInLHLevel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 6)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(84, 13)
        Me.Label10.TabIndex = 47
        Me.Label10.Text = "Triggering event"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 13)
        Me.Label2.TabIndex = 47
        Me.Label2.Text = "Hight to Low Level"
        '
        'cmbDigitalInEvent
        '
        Me.cmbDigitalInEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDigitalInEvent.FormattingEnabled = True
        Me.cmbDigitalInEvent.Items.AddRange(New Object() {"High to Low", "Low to High"})
        Me.cmbDigitalInEvent.Location = New System.Drawing.Point(9, 22)
        Me.cmbDigitalInEvent.Name = "cmbDigitalInEvent"
        Me.cmbDigitalInEvent.Size = New System.Drawing.Size(90, 21)
        Me.cmbDigitalInEvent.TabIndex = 0
        '
        'nudDigitalInHLLevel
        '
        Me.nudDigitalInHLLevel.DecimalPlaces = 1
        Me.nudDigitalInHLLevel.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudDigitalInHLLevel.Location = New System.Drawing.Point(9, 64)
        Me.nudDigitalInHLLevel.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.nudDigitalInHLLevel.Name = "nudDigitalInHLLevel"
        Me.nudDigitalInHLLevel.Size = New System.Drawing.Size(90, 20)
        Me.nudDigitalInHLLevel.TabIndex = 1
        Me.nudDigitalInHLLevel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlCustomMacro
        '
        Me.pnlCustomMacro.Controls.Add(Me.Label13)
        Me.pnlCustomMacro.Controls.Add(Me.txtCustomMacroDescription)
        Me.pnlCustomMacro.Location = New System.Drawing.Point(3, 165)
        Me.pnlCustomMacro.Name = "pnlCustomMacro"
        Me.pnlCustomMacro.Size = New System.Drawing.Size(211, 54)
        Me.pnlCustomMacro.TabIndex = 2
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 6)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(60, 13)
        Me.Label13.TabIndex = 47
        Me.Label13.Text = "Description"
        '
        'txtCustomMacroDescription
        '
        Me.txtCustomMacroDescription.Location = New System.Drawing.Point(9, 22)
        Me.txtCustomMacroDescription.Name = "txtCustomMacroDescription"
        Me.txtCustomMacroDescription.Size = New System.Drawing.Size(154, 20)
        Me.txtCustomMacroDescription.TabIndex = 46
        '
        'tabDeviceRC4_1
        '
        Me.tabDeviceRC4_1.BackColor = System.Drawing.Color.White
        Me.tabDeviceRC4_1.Controls.Add(Me.lblRC4Enter_Key_0x45)
        Me.tabDeviceRC4_1.Controls.Add(Me.lblRC4BtnD_Key_0x24)
        Me.tabDeviceRC4_1.Controls.Add(Me.lblRC4BtnC_Key_0x23)
        Me.tabDeviceRC4_1.Controls.Add(Me.lblRC4BtnB_Key_0x22)
        Me.tabDeviceRC4_1.Controls.Add(Me.lblRC4BtnA_Key_0x21)
        Me.tabDeviceRC4_1.Controls.Add(Me.lblRC4Rw_Key_0x34)
        Me.tabDeviceRC4_1.Controls.Add(Me.lblRC4FF_Key_0x35)
        Me.tabDeviceRC4_1.Controls.Add(Me.lblRC4Mute_Key_0x0B)
        Me.tabDeviceRC4_1.Controls.Add(Me.lblRC4Stop_Key_0x32)
        Me.tabDeviceRC4_1.Controls.Add(Me.lblRC4Play_Key_0x31)
        Me.tabDeviceRC4_1.Controls.Add(Me.lblRC4Pause_Key_0x33)
        Me.tabDeviceRC4_1.Controls.Add(Me.lblRC4VolDown_Key_0x0A)
        Me.tabDeviceRC4_1.Controls.Add(Me.lblRC4VolUp_Key_0x09)
        Me.tabDeviceRC4_1.Controls.Add(Me.lblRC4Esc_Key_0x49)
        Me.tabDeviceRC4_1.Controls.Add(Me.lblRC4Back_Key_0x47)
        Me.tabDeviceRC4_1.Controls.Add(Me.lblRC4Title_Key_0x43)
        Me.tabDeviceRC4_1.Controls.Add(Me.lblRC4Left_Key_0x44)
        Me.tabDeviceRC4_1.Controls.Add(Me.lblRC4Rigth_Key_0x46)
        Me.tabDeviceRC4_1.Controls.Add(Me.lblRC4Down_Key_0x48)
        Me.tabDeviceRC4_1.Controls.Add(Me.lblRC4Up_Key_0x42)
        Me.tabDeviceRC4_1.Controls.Add(Me.lblRC4Menu_Key_0x41)
        Me.tabDeviceRC4_1.Controls.Add(Me.lblRC4Btn4_Key_0x14)
        Me.tabDeviceRC4_1.Controls.Add(Me.lblRC4Btn3_Key_0x13)
        Me.tabDeviceRC4_1.Controls.Add(Me.lblRC4Btn2_Key_0x12)
        Me.tabDeviceRC4_1.Controls.Add(Me.lblRC4Btn1_Key_0x11)
        Me.tabDeviceRC4_1.Controls.Add(Me.lblRC4Off_Key_0x02)
        Me.tabDeviceRC4_1.Controls.Add(Me.lblRC4On_Key_0x01)
        Me.tabDeviceRC4_1.Controls.Add(Me.PictureBox1)
        Me.tabDeviceRC4_1.ForeColor = System.Drawing.Color.Black
        Me.tabDeviceRC4_1.Location = New System.Drawing.Point(4, 22)
        Me.tabDeviceRC4_1.Name = "tabDeviceRC4_1"
        Me.tabDeviceRC4_1.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDeviceRC4_1.Size = New System.Drawing.Size(317, 423)
        Me.tabDeviceRC4_1.TabIndex = 2
        Me.tabDeviceRC4_1.Text = "RC-4"
        Me.tabDeviceRC4_1.UseVisualStyleBackColor = True
        '
        'lblRC4Enter_Key_0x45
        '
        Me.lblRC4Enter_Key_0x45.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4Enter_Key_0x45.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4Enter_Key_0x45.Location = New System.Drawing.Point(131, 170)
        Me.lblRC4Enter_Key_0x45.Name = "lblRC4Enter_Key_0x45"
        Me.lblRC4Enter_Key_0x45.Size = New System.Drawing.Size(29, 18)
        Me.lblRC4Enter_Key_0x45.TabIndex = 27
        Me.lblRC4Enter_Key_0x45.Text = "EN"
        '
        'lblRC4BtnD_Key_0x24
        '
        Me.lblRC4BtnD_Key_0x24.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4BtnD_Key_0x24.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4BtnD_Key_0x24.Location = New System.Drawing.Point(186, 294)
        Me.lblRC4BtnD_Key_0x24.Name = "lblRC4BtnD_Key_0x24"
        Me.lblRC4BtnD_Key_0x24.Size = New System.Drawing.Size(23, 24)
        Me.lblRC4BtnD_Key_0x24.TabIndex = 26
        Me.lblRC4BtnD_Key_0x24.Text = "D"
        '
        'lblRC4BtnC_Key_0x23
        '
        Me.lblRC4BtnC_Key_0x23.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4BtnC_Key_0x23.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4BtnC_Key_0x23.Location = New System.Drawing.Point(152, 295)
        Me.lblRC4BtnC_Key_0x23.Name = "lblRC4BtnC_Key_0x23"
        Me.lblRC4BtnC_Key_0x23.Size = New System.Drawing.Size(23, 24)
        Me.lblRC4BtnC_Key_0x23.TabIndex = 25
        Me.lblRC4BtnC_Key_0x23.Text = "C"
        '
        'lblRC4BtnB_Key_0x22
        '
        Me.lblRC4BtnB_Key_0x22.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4BtnB_Key_0x22.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4BtnB_Key_0x22.Location = New System.Drawing.Point(119, 295)
        Me.lblRC4BtnB_Key_0x22.Name = "lblRC4BtnB_Key_0x22"
        Me.lblRC4BtnB_Key_0x22.Size = New System.Drawing.Size(22, 24)
        Me.lblRC4BtnB_Key_0x22.TabIndex = 24
        Me.lblRC4BtnB_Key_0x22.Text = "B"
        '
        'lblRC4BtnA_Key_0x21
        '
        Me.lblRC4BtnA_Key_0x21.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4BtnA_Key_0x21.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4BtnA_Key_0x21.Location = New System.Drawing.Point(85, 294)
        Me.lblRC4BtnA_Key_0x21.Name = "lblRC4BtnA_Key_0x21"
        Me.lblRC4BtnA_Key_0x21.Size = New System.Drawing.Size(23, 24)
        Me.lblRC4BtnA_Key_0x21.TabIndex = 23
        Me.lblRC4BtnA_Key_0x21.Text = "A"
        '
        'lblRC4Rw_Key_0x34
        '
        Me.lblRC4Rw_Key_0x34.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4Rw_Key_0x34.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4Rw_Key_0x34.Location = New System.Drawing.Point(82, 270)
        Me.lblRC4Rw_Key_0x34.Name = "lblRC4Rw_Key_0x34"
        Me.lblRC4Rw_Key_0x34.Size = New System.Drawing.Size(34, 18)
        Me.lblRC4Rw_Key_0x34.TabIndex = 22
        Me.lblRC4Rw_Key_0x34.Text = "RW"
        '
        'lblRC4FF_Key_0x35
        '
        Me.lblRC4FF_Key_0x35.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4FF_Key_0x35.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4FF_Key_0x35.Location = New System.Drawing.Point(149, 270)
        Me.lblRC4FF_Key_0x35.Name = "lblRC4FF_Key_0x35"
        Me.lblRC4FF_Key_0x35.Size = New System.Drawing.Size(26, 18)
        Me.lblRC4FF_Key_0x35.TabIndex = 21
        Me.lblRC4FF_Key_0x35.Text = "FF"
        '
        'lblRC4Mute_Key_0x0B
        '
        Me.lblRC4Mute_Key_0x0B.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4Mute_Key_0x0B.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4Mute_Key_0x0B.Location = New System.Drawing.Point(189, 270)
        Me.lblRC4Mute_Key_0x0B.Name = "lblRC4Mute_Key_0x0B"
        Me.lblRC4Mute_Key_0x0B.Size = New System.Drawing.Size(32, 18)
        Me.lblRC4Mute_Key_0x0B.TabIndex = 20
        Me.lblRC4Mute_Key_0x0B.Text = "MU"
        '
        'lblRC4Stop_Key_0x32
        '
        Me.lblRC4Stop_Key_0x32.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4Stop_Key_0x32.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4Stop_Key_0x32.Location = New System.Drawing.Point(149, 245)
        Me.lblRC4Stop_Key_0x32.Name = "lblRC4Stop_Key_0x32"
        Me.lblRC4Stop_Key_0x32.Size = New System.Drawing.Size(27, 18)
        Me.lblRC4Stop_Key_0x32.TabIndex = 19
        Me.lblRC4Stop_Key_0x32.Text = "ST"
        '
        'lblRC4Play_Key_0x31
        '
        Me.lblRC4Play_Key_0x31.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4Play_Key_0x31.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4Play_Key_0x31.Location = New System.Drawing.Point(117, 245)
        Me.lblRC4Play_Key_0x31.Name = "lblRC4Play_Key_0x31"
        Me.lblRC4Play_Key_0x31.Size = New System.Drawing.Size(26, 18)
        Me.lblRC4Play_Key_0x31.TabIndex = 18
        Me.lblRC4Play_Key_0x31.Text = "PL"
        '
        'lblRC4Pause_Key_0x33
        '
        Me.lblRC4Pause_Key_0x33.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4Pause_Key_0x33.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4Pause_Key_0x33.Location = New System.Drawing.Point(84, 245)
        Me.lblRC4Pause_Key_0x33.Name = "lblRC4Pause_Key_0x33"
        Me.lblRC4Pause_Key_0x33.Size = New System.Drawing.Size(27, 18)
        Me.lblRC4Pause_Key_0x33.TabIndex = 17
        Me.lblRC4Pause_Key_0x33.Text = "PA"
        '
        'lblRC4VolDown_Key_0x0A
        '
        Me.lblRC4VolDown_Key_0x0A.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4VolDown_Key_0x0A.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4VolDown_Key_0x0A.Location = New System.Drawing.Point(194, 244)
        Me.lblRC4VolDown_Key_0x0A.Name = "lblRC4VolDown_Key_0x0A"
        Me.lblRC4VolDown_Key_0x0A.Size = New System.Drawing.Size(22, 18)
        Me.lblRC4VolDown_Key_0x0A.TabIndex = 16
        Me.lblRC4VolDown_Key_0x0A.Text = "V-"
        '
        'lblRC4VolUp_Key_0x09
        '
        Me.lblRC4VolUp_Key_0x09.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4VolUp_Key_0x09.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4VolUp_Key_0x09.Location = New System.Drawing.Point(191, 219)
        Me.lblRC4VolUp_Key_0x09.Name = "lblRC4VolUp_Key_0x09"
        Me.lblRC4VolUp_Key_0x09.Size = New System.Drawing.Size(26, 18)
        Me.lblRC4VolUp_Key_0x09.TabIndex = 15
        Me.lblRC4VolUp_Key_0x09.Text = "V+"
        '
        'lblRC4Esc_Key_0x49
        '
        Me.lblRC4Esc_Key_0x49.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4Esc_Key_0x49.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4Esc_Key_0x49.Location = New System.Drawing.Point(190, 197)
        Me.lblRC4Esc_Key_0x49.Name = "lblRC4Esc_Key_0x49"
        Me.lblRC4Esc_Key_0x49.Size = New System.Drawing.Size(28, 18)
        Me.lblRC4Esc_Key_0x49.TabIndex = 14
        Me.lblRC4Esc_Key_0x49.Text = "ES"
        '
        'lblRC4Back_Key_0x47
        '
        Me.lblRC4Back_Key_0x47.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4Back_Key_0x47.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4Back_Key_0x47.Location = New System.Drawing.Point(83, 196)
        Me.lblRC4Back_Key_0x47.Name = "lblRC4Back_Key_0x47"
        Me.lblRC4Back_Key_0x47.Size = New System.Drawing.Size(27, 18)
        Me.lblRC4Back_Key_0x47.TabIndex = 13
        Me.lblRC4Back_Key_0x47.Text = "BA"
        '
        'lblRC4Title_Key_0x43
        '
        Me.lblRC4Title_Key_0x43.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4Title_Key_0x43.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4Title_Key_0x43.Location = New System.Drawing.Point(191, 142)
        Me.lblRC4Title_Key_0x43.Name = "lblRC4Title_Key_0x43"
        Me.lblRC4Title_Key_0x43.Size = New System.Drawing.Size(20, 18)
        Me.lblRC4Title_Key_0x43.TabIndex = 12
        Me.lblRC4Title_Key_0x43.Text = "TI"
        '
        'lblRC4Left_Key_0x44
        '
        Me.lblRC4Left_Key_0x44.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4Left_Key_0x44.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4Left_Key_0x44.Location = New System.Drawing.Point(98, 165)
        Me.lblRC4Left_Key_0x44.Name = "lblRC4Left_Key_0x44"
        Me.lblRC4Left_Key_0x44.Size = New System.Drawing.Size(20, 24)
        Me.lblRC4Left_Key_0x44.TabIndex = 11
        Me.lblRC4Left_Key_0x44.Text = "L"
        '
        'lblRC4Rigth_Key_0x46
        '
        Me.lblRC4Rigth_Key_0x46.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4Rigth_Key_0x46.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4Rigth_Key_0x46.Location = New System.Drawing.Point(175, 166)
        Me.lblRC4Rigth_Key_0x46.Name = "lblRC4Rigth_Key_0x46"
        Me.lblRC4Rigth_Key_0x46.Size = New System.Drawing.Size(23, 24)
        Me.lblRC4Rigth_Key_0x46.TabIndex = 10
        Me.lblRC4Rigth_Key_0x46.Text = "R"
        '
        'lblRC4Down_Key_0x48
        '
        Me.lblRC4Down_Key_0x48.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4Down_Key_0x48.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4Down_Key_0x48.Location = New System.Drawing.Point(130, 196)
        Me.lblRC4Down_Key_0x48.Name = "lblRC4Down_Key_0x48"
        Me.lblRC4Down_Key_0x48.Size = New System.Drawing.Size(31, 18)
        Me.lblRC4Down_Key_0x48.TabIndex = 9
        Me.lblRC4Down_Key_0x48.Text = "DO"
        '
        'lblRC4Up_Key_0x42
        '
        Me.lblRC4Up_Key_0x42.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4Up_Key_0x42.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4Up_Key_0x42.Location = New System.Drawing.Point(131, 142)
        Me.lblRC4Up_Key_0x42.Name = "lblRC4Up_Key_0x42"
        Me.lblRC4Up_Key_0x42.Size = New System.Drawing.Size(29, 18)
        Me.lblRC4Up_Key_0x42.TabIndex = 8
        Me.lblRC4Up_Key_0x42.Text = "UP"
        '
        'lblRC4Menu_Key_0x41
        '
        Me.lblRC4Menu_Key_0x41.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4Menu_Key_0x41.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4Menu_Key_0x41.Location = New System.Drawing.Point(81, 143)
        Me.lblRC4Menu_Key_0x41.Name = "lblRC4Menu_Key_0x41"
        Me.lblRC4Menu_Key_0x41.Size = New System.Drawing.Size(31, 17)
        Me.lblRC4Menu_Key_0x41.TabIndex = 7
        Me.lblRC4Menu_Key_0x41.Text = "ME"
        '
        'lblRC4Btn4_Key_0x14
        '
        Me.lblRC4Btn4_Key_0x14.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4Btn4_Key_0x14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4Btn4_Key_0x14.Location = New System.Drawing.Point(183, 116)
        Me.lblRC4Btn4_Key_0x14.Name = "lblRC4Btn4_Key_0x14"
        Me.lblRC4Btn4_Key_0x14.Size = New System.Drawing.Size(26, 22)
        Me.lblRC4Btn4_Key_0x14.TabIndex = 6
        Me.lblRC4Btn4_Key_0x14.Text = "B4"
        '
        'lblRC4Btn3_Key_0x13
        '
        Me.lblRC4Btn3_Key_0x13.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4Btn3_Key_0x13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4Btn3_Key_0x13.Location = New System.Drawing.Point(150, 116)
        Me.lblRC4Btn3_Key_0x13.Name = "lblRC4Btn3_Key_0x13"
        Me.lblRC4Btn3_Key_0x13.Size = New System.Drawing.Size(26, 22)
        Me.lblRC4Btn3_Key_0x13.TabIndex = 5
        Me.lblRC4Btn3_Key_0x13.Text = "B3"
        '
        'lblRC4Btn2_Key_0x12
        '
        Me.lblRC4Btn2_Key_0x12.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4Btn2_Key_0x12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4Btn2_Key_0x12.Location = New System.Drawing.Point(116, 116)
        Me.lblRC4Btn2_Key_0x12.Name = "lblRC4Btn2_Key_0x12"
        Me.lblRC4Btn2_Key_0x12.Size = New System.Drawing.Size(26, 22)
        Me.lblRC4Btn2_Key_0x12.TabIndex = 4
        Me.lblRC4Btn2_Key_0x12.Text = "B2"
        '
        'lblRC4Btn1_Key_0x11
        '
        Me.lblRC4Btn1_Key_0x11.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4Btn1_Key_0x11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4Btn1_Key_0x11.Location = New System.Drawing.Point(83, 116)
        Me.lblRC4Btn1_Key_0x11.Name = "lblRC4Btn1_Key_0x11"
        Me.lblRC4Btn1_Key_0x11.Size = New System.Drawing.Size(26, 22)
        Me.lblRC4Btn1_Key_0x11.TabIndex = 3
        Me.lblRC4Btn1_Key_0x11.Text = "B1"
        '
        'lblRC4Off_Key_0x02
        '
        Me.lblRC4Off_Key_0x02.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4Off_Key_0x02.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4Off_Key_0x02.Location = New System.Drawing.Point(115, 82)
        Me.lblRC4Off_Key_0x02.Name = "lblRC4Off_Key_0x02"
        Me.lblRC4Off_Key_0x02.Size = New System.Drawing.Size(28, 27)
        Me.lblRC4Off_Key_0x02.TabIndex = 2
        Me.lblRC4Off_Key_0x02.Text = "Off"
        '
        'lblRC4On_Key_0x01
        '
        Me.lblRC4On_Key_0x01.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4On_Key_0x01.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4On_Key_0x01.ForeColor = System.Drawing.Color.Black
        Me.lblRC4On_Key_0x01.Location = New System.Drawing.Point(81, 82)
        Me.lblRC4On_Key_0x01.Name = "lblRC4On_Key_0x01"
        Me.lblRC4On_Key_0x01.Size = New System.Drawing.Size(28, 27)
        Me.lblRC4On_Key_0x01.TabIndex = 1
        Me.lblRC4On_Key_0x01.Text = "On"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Gray
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox1.Image = My.Resources.Resources._352x160
        Me.PictureBox1.Location = New System.Drawing.Point(65, 28)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(160, 352)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'tabDeviceRC4_2
        '
        Me.tabDeviceRC4_2.Controls.Add(Me.lblRC4In2Enter_Key_0x45)
        Me.tabDeviceRC4_2.Controls.Add(Me.lblRC4In2BtnD_Key_0x24)
        Me.tabDeviceRC4_2.Controls.Add(Me.lblRC4In2BtnC_Key_0x23)
        Me.tabDeviceRC4_2.Controls.Add(Me.lblRC4In2BtnB_Key_0x22)
        Me.tabDeviceRC4_2.Controls.Add(Me.lblRC4In2BtnA_Key_0x21)
        Me.tabDeviceRC4_2.Controls.Add(Me.lblRC4In2RW_Key_0x34)
        Me.tabDeviceRC4_2.Controls.Add(Me.lblRC4In2FF_Key_0x35)
        Me.tabDeviceRC4_2.Controls.Add(Me.lblRC4In2Mute_Key_0x0B)
        Me.tabDeviceRC4_2.Controls.Add(Me.lblRC4In2Stop_Key_0x32)
        Me.tabDeviceRC4_2.Controls.Add(Me.lblRC4In2Play_Key_0x31)
        Me.tabDeviceRC4_2.Controls.Add(Me.lblRC4In2Pause_Key_0x33)
        Me.tabDeviceRC4_2.Controls.Add(Me.lblRC4In2VolDown_Key_0x0A)
        Me.tabDeviceRC4_2.Controls.Add(Me.lblRC4In2VolUp_Key_0x09)
        Me.tabDeviceRC4_2.Controls.Add(Me.lblRC4In2Esc_Key_0x49)
        Me.tabDeviceRC4_2.Controls.Add(Me.lblRC4In2Back_Key_0x47)
        Me.tabDeviceRC4_2.Controls.Add(Me.lblRC4In2Title_Key_0x43)
        Me.tabDeviceRC4_2.Controls.Add(Me.lblRC4In2Left_Key_0x44)
        Me.tabDeviceRC4_2.Controls.Add(Me.lblRC4In2Rigth_Key_0x46)
        Me.tabDeviceRC4_2.Controls.Add(Me.lblRC4In2Down_Key_0x48)
        Me.tabDeviceRC4_2.Controls.Add(Me.lblRC4In2Up_Key_0x42)
        Me.tabDeviceRC4_2.Controls.Add(Me.lblRC4In2Menu_Key_0x41)
        Me.tabDeviceRC4_2.Controls.Add(Me.lblRC4In2Btn4_Key_0x14)
        Me.tabDeviceRC4_2.Controls.Add(Me.lblRC4In2Btn3_Key_0x13)
        Me.tabDeviceRC4_2.Controls.Add(Me.lblRC4In2Btn2_Key_0x12)
        Me.tabDeviceRC4_2.Controls.Add(Me.lblRC4In2Btn1_Key_0x11)
        Me.tabDeviceRC4_2.Controls.Add(Me.lblRC4In2Off_Key_0x02)
        Me.tabDeviceRC4_2.Controls.Add(Me.lblRC4In2On_Key_0x01)
        Me.tabDeviceRC4_2.Controls.Add(Me.PictureBox2)
        Me.tabDeviceRC4_2.Location = New System.Drawing.Point(4, 22)
        Me.tabDeviceRC4_2.Name = "tabDeviceRC4_2"
        Me.tabDeviceRC4_2.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDeviceRC4_2.Size = New System.Drawing.Size(317, 423)
        Me.tabDeviceRC4_2.TabIndex = 3
        Me.tabDeviceRC4_2.Text = "RC-4 ( Input 2 )"
        Me.tabDeviceRC4_2.UseVisualStyleBackColor = True
        '
        'lblRC4In2Enter_Key_0x45
        '
        Me.lblRC4In2Enter_Key_0x45.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4In2Enter_Key_0x45.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4In2Enter_Key_0x45.Location = New System.Drawing.Point(131, 170)
        Me.lblRC4In2Enter_Key_0x45.Name = "lblRC4In2Enter_Key_0x45"
        Me.lblRC4In2Enter_Key_0x45.Size = New System.Drawing.Size(29, 18)
        Me.lblRC4In2Enter_Key_0x45.TabIndex = 55
        Me.lblRC4In2Enter_Key_0x45.Text = "EN"
        '
        'lblRC4In2BtnD_Key_0x24
        '
        Me.lblRC4In2BtnD_Key_0x24.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4In2BtnD_Key_0x24.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4In2BtnD_Key_0x24.Location = New System.Drawing.Point(186, 294)
        Me.lblRC4In2BtnD_Key_0x24.Name = "lblRC4In2BtnD_Key_0x24"
        Me.lblRC4In2BtnD_Key_0x24.Size = New System.Drawing.Size(23, 24)
        Me.lblRC4In2BtnD_Key_0x24.TabIndex = 54
        Me.lblRC4In2BtnD_Key_0x24.Text = "D"
        '
        'lblRC4In2BtnC_Key_0x23
        '
        Me.lblRC4In2BtnC_Key_0x23.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4In2BtnC_Key_0x23.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4In2BtnC_Key_0x23.Location = New System.Drawing.Point(152, 295)
        Me.lblRC4In2BtnC_Key_0x23.Name = "lblRC4In2BtnC_Key_0x23"
        Me.lblRC4In2BtnC_Key_0x23.Size = New System.Drawing.Size(23, 24)
        Me.lblRC4In2BtnC_Key_0x23.TabIndex = 53
        Me.lblRC4In2BtnC_Key_0x23.Text = "C"
        '
        'lblRC4In2BtnB_Key_0x22
        '
        Me.lblRC4In2BtnB_Key_0x22.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4In2BtnB_Key_0x22.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4In2BtnB_Key_0x22.Location = New System.Drawing.Point(119, 295)
        Me.lblRC4In2BtnB_Key_0x22.Name = "lblRC4In2BtnB_Key_0x22"
        Me.lblRC4In2BtnB_Key_0x22.Size = New System.Drawing.Size(22, 24)
        Me.lblRC4In2BtnB_Key_0x22.TabIndex = 52
        Me.lblRC4In2BtnB_Key_0x22.Text = "B"
        '
    End Sub

End Class
