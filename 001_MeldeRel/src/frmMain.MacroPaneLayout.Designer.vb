Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        '
        'lblRC4In2BtnA_Key_0x21
        '
        Me.lblRC4In2BtnA_Key_0x21.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4In2BtnA_Key_0x21.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4In2BtnA_Key_0x21.Location = New System.Drawing.Point(85, 294)
        Me.lblRC4In2BtnA_Key_0x21.Name = "lblRC4In2BtnA_Key_0x21"
        Me.lblRC4In2BtnA_Key_0x21.Size = New System.Drawing.Size(23, 24)
        Me.lblRC4In2BtnA_Key_0x21.TabIndex = 51
        Me.lblRC4In2BtnA_Key_0x21.Text = "A"
        '
        'lblRC4In2RW_Key_0x34
        '
        Me.lblRC4In2RW_Key_0x34.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4In2RW_Key_0x34.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4In2RW_Key_0x34.Location = New System.Drawing.Point(82, 270)
        Me.lblRC4In2RW_Key_0x34.Name = "lblRC4In2RW_Key_0x34"
        Me.lblRC4In2RW_Key_0x34.Size = New System.Drawing.Size(34, 18)
        Me.lblRC4In2RW_Key_0x34.TabIndex = 50
        Me.lblRC4In2RW_Key_0x34.Text = "RW"
        '
        'lblRC4In2FF_Key_0x35
        '
        Me.lblRC4In2FF_Key_0x35.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4In2FF_Key_0x35.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4In2FF_Key_0x35.Location = New System.Drawing.Point(149, 270)
        Me.lblRC4In2FF_Key_0x35.Name = "lblRC4In2FF_Key_0x35"
        Me.lblRC4In2FF_Key_0x35.Size = New System.Drawing.Size(26, 18)
        Me.lblRC4In2FF_Key_0x35.TabIndex = 49
        Me.lblRC4In2FF_Key_0x35.Text = "FF"
        '
        'lblRC4In2Mute_Key_0x0B
        '
        Me.lblRC4In2Mute_Key_0x0B.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4In2Mute_Key_0x0B.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4In2Mute_Key_0x0B.Location = New System.Drawing.Point(189, 270)
        Me.lblRC4In2Mute_Key_0x0B.Name = "lblRC4In2Mute_Key_0x0B"
        Me.lblRC4In2Mute_Key_0x0B.Size = New System.Drawing.Size(32, 18)
        Me.lblRC4In2Mute_Key_0x0B.TabIndex = 48
        Me.lblRC4In2Mute_Key_0x0B.Text = "MU"
        '
        'lblRC4In2Stop_Key_0x32
        '
        Me.lblRC4In2Stop_Key_0x32.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4In2Stop_Key_0x32.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4In2Stop_Key_0x32.Location = New System.Drawing.Point(149, 245)
        Me.lblRC4In2Stop_Key_0x32.Name = "lblRC4In2Stop_Key_0x32"
        Me.lblRC4In2Stop_Key_0x32.Size = New System.Drawing.Size(27, 18)
        Me.lblRC4In2Stop_Key_0x32.TabIndex = 47
        Me.lblRC4In2Stop_Key_0x32.Text = "ST"
        '
        'lblRC4In2Play_Key_0x31
        '
        Me.lblRC4In2Play_Key_0x31.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4In2Play_Key_0x31.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4In2Play_Key_0x31.Location = New System.Drawing.Point(117, 245)
        Me.lblRC4In2Play_Key_0x31.Name = "lblRC4In2Play_Key_0x31"
        Me.lblRC4In2Play_Key_0x31.Size = New System.Drawing.Size(26, 18)
        Me.lblRC4In2Play_Key_0x31.TabIndex = 46
        Me.lblRC4In2Play_Key_0x31.Text = "PL"
        '
        'lblRC4In2Pause_Key_0x33
        '
        Me.lblRC4In2Pause_Key_0x33.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4In2Pause_Key_0x33.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4In2Pause_Key_0x33.Location = New System.Drawing.Point(84, 245)
        Me.lblRC4In2Pause_Key_0x33.Name = "lblRC4In2Pause_Key_0x33"
        Me.lblRC4In2Pause_Key_0x33.Size = New System.Drawing.Size(27, 18)
        Me.lblRC4In2Pause_Key_0x33.TabIndex = 45
        Me.lblRC4In2Pause_Key_0x33.Text = "PA"
        '
        'lblRC4In2VolDown_Key_0x0A
        '
        Me.lblRC4In2VolDown_Key_0x0A.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4In2VolDown_Key_0x0A.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4In2VolDown_Key_0x0A.Location = New System.Drawing.Point(194, 244)
        Me.lblRC4In2VolDown_Key_0x0A.Name = "lblRC4In2VolDown_Key_0x0A"
        Me.lblRC4In2VolDown_Key_0x0A.Size = New System.Drawing.Size(22, 18)
        Me.lblRC4In2VolDown_Key_0x0A.TabIndex = 44
        Me.lblRC4In2VolDown_Key_0x0A.Text = "V-"
        '
        'lblRC4In2VolUp_Key_0x09
        '
        Me.lblRC4In2VolUp_Key_0x09.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4In2VolUp_Key_0x09.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4In2VolUp_Key_0x09.Location = New System.Drawing.Point(191, 219)
        Me.lblRC4In2VolUp_Key_0x09.Name = "lblRC4In2VolUp_Key_0x09"
        Me.lblRC4In2VolUp_Key_0x09.Size = New System.Drawing.Size(26, 18)
        Me.lblRC4In2VolUp_Key_0x09.TabIndex = 43
        Me.lblRC4In2VolUp_Key_0x09.Text = "V+"
        '
        'lblRC4In2Esc_Key_0x49
        '
        Me.lblRC4In2Esc_Key_0x49.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4In2Esc_Key_0x49.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4In2Esc_Key_0x49.Location = New System.Drawing.Point(190, 197)
        Me.lblRC4In2Esc_Key_0x49.Name = "lblRC4In2Esc_Key_0x49"
        Me.lblRC4In2Esc_Key_0x49.Size = New System.Drawing.Size(28, 18)
        Me.lblRC4In2Esc_Key_0x49.TabIndex = 42
        Me.lblRC4In2Esc_Key_0x49.Text = "ES"
        '
        'lblRC4In2Back_Key_0x47
        '
        Me.lblRC4In2Back_Key_0x47.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4In2Back_Key_0x47.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4In2Back_Key_0x47.Location = New System.Drawing.Point(83, 196)
        Me.lblRC4In2Back_Key_0x47.Name = "lblRC4In2Back_Key_0x47"
        Me.lblRC4In2Back_Key_0x47.Size = New System.Drawing.Size(27, 18)
        Me.lblRC4In2Back_Key_0x47.TabIndex = 41
        Me.lblRC4In2Back_Key_0x47.Text = "BA"
        '
        'lblRC4In2Title_Key_0x43
        '
        Me.lblRC4In2Title_Key_0x43.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4In2Title_Key_0x43.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4In2Title_Key_0x43.Location = New System.Drawing.Point(191, 142)
        Me.lblRC4In2Title_Key_0x43.Name = "lblRC4In2Title_Key_0x43"
        Me.lblRC4In2Title_Key_0x43.Size = New System.Drawing.Size(20, 18)
        Me.lblRC4In2Title_Key_0x43.TabIndex = 40
        Me.lblRC4In2Title_Key_0x43.Text = "TI"
        '
        'lblRC4In2Left_Key_0x44
        '
        Me.lblRC4In2Left_Key_0x44.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4In2Left_Key_0x44.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4In2Left_Key_0x44.Location = New System.Drawing.Point(98, 165)
        Me.lblRC4In2Left_Key_0x44.Name = "lblRC4In2Left_Key_0x44"
        Me.lblRC4In2Left_Key_0x44.Size = New System.Drawing.Size(20, 24)
        Me.lblRC4In2Left_Key_0x44.TabIndex = 39
        Me.lblRC4In2Left_Key_0x44.Text = "L"
        '
        'lblRC4In2Rigth_Key_0x46
        '
        Me.lblRC4In2Rigth_Key_0x46.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4In2Rigth_Key_0x46.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4In2Rigth_Key_0x46.Location = New System.Drawing.Point(175, 166)
        Me.lblRC4In2Rigth_Key_0x46.Name = "lblRC4In2Rigth_Key_0x46"
        Me.lblRC4In2Rigth_Key_0x46.Size = New System.Drawing.Size(23, 24)
        Me.lblRC4In2Rigth_Key_0x46.TabIndex = 38
        Me.lblRC4In2Rigth_Key_0x46.Text = "R"
        '
        'lblRC4In2Down_Key_0x48
        '
        Me.lblRC4In2Down_Key_0x48.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4In2Down_Key_0x48.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4In2Down_Key_0x48.Location = New System.Drawing.Point(130, 196)
        Me.lblRC4In2Down_Key_0x48.Name = "lblRC4In2Down_Key_0x48"
        Me.lblRC4In2Down_Key_0x48.Size = New System.Drawing.Size(31, 18)
        Me.lblRC4In2Down_Key_0x48.TabIndex = 37
        Me.lblRC4In2Down_Key_0x48.Text = "DO"
        '
        'lblRC4In2Up_Key_0x42
        '
        Me.lblRC4In2Up_Key_0x42.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4In2Up_Key_0x42.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4In2Up_Key_0x42.Location = New System.Drawing.Point(131, 142)
        Me.lblRC4In2Up_Key_0x42.Name = "lblRC4In2Up_Key_0x42"
        Me.lblRC4In2Up_Key_0x42.Size = New System.Drawing.Size(29, 18)
        Me.lblRC4In2Up_Key_0x42.TabIndex = 36
        Me.lblRC4In2Up_Key_0x42.Text = "UP"
        '
        'lblRC4In2Menu_Key_0x41
        '
        Me.lblRC4In2Menu_Key_0x41.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4In2Menu_Key_0x41.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4In2Menu_Key_0x41.Location = New System.Drawing.Point(81, 143)
        Me.lblRC4In2Menu_Key_0x41.Name = "lblRC4In2Menu_Key_0x41"
        Me.lblRC4In2Menu_Key_0x41.Size = New System.Drawing.Size(31, 17)
        Me.lblRC4In2Menu_Key_0x41.TabIndex = 35
        Me.lblRC4In2Menu_Key_0x41.Text = "ME"
        '
        'lblRC4In2Btn4_Key_0x14
        '
        Me.lblRC4In2Btn4_Key_0x14.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4In2Btn4_Key_0x14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4In2Btn4_Key_0x14.Location = New System.Drawing.Point(183, 116)
        Me.lblRC4In2Btn4_Key_0x14.Name = "lblRC4In2Btn4_Key_0x14"
        Me.lblRC4In2Btn4_Key_0x14.Size = New System.Drawing.Size(26, 22)
        Me.lblRC4In2Btn4_Key_0x14.TabIndex = 34
        Me.lblRC4In2Btn4_Key_0x14.Text = "B4"
        '
        'lblRC4In2Btn3_Key_0x13
        '
        Me.lblRC4In2Btn3_Key_0x13.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4In2Btn3_Key_0x13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4In2Btn3_Key_0x13.Location = New System.Drawing.Point(150, 116)
        Me.lblRC4In2Btn3_Key_0x13.Name = "lblRC4In2Btn3_Key_0x13"
        Me.lblRC4In2Btn3_Key_0x13.Size = New System.Drawing.Size(26, 22)
        Me.lblRC4In2Btn3_Key_0x13.TabIndex = 33
        Me.lblRC4In2Btn3_Key_0x13.Text = "B3"
        '
        'lblRC4In2Btn2_Key_0x12
        '
        Me.lblRC4In2Btn2_Key_0x12.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4In2Btn2_Key_0x12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4In2Btn2_Key_0x12.Location = New System.Drawing.Point(116, 116)
        Me.lblRC4In2Btn2_Key_0x12.Name = "lblRC4In2Btn2_Key_0x12"
        Me.lblRC4In2Btn2_Key_0x12.Size = New System.Drawing.Size(26, 22)
        Me.lblRC4In2Btn2_Key_0x12.TabIndex = 32
        Me.lblRC4In2Btn2_Key_0x12.Text = "B2"
        '
        'lblRC4In2Btn1_Key_0x11
        '
        Me.lblRC4In2Btn1_Key_0x11.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4In2Btn1_Key_0x11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4In2Btn1_Key_0x11.Location = New System.Drawing.Point(83, 116)
        Me.lblRC4In2Btn1_Key_0x11.Name = "lblRC4In2Btn1_Key_0x11"
        Me.lblRC4In2Btn1_Key_0x11.Size = New System.Drawing.Size(26, 22)
        Me.lblRC4In2Btn1_Key_0x11.TabIndex = 31
        Me.lblRC4In2Btn1_Key_0x11.Text = "B1"
        '
        'lblRC4In2Off_Key_0x02
        '
        Me.lblRC4In2Off_Key_0x02.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4In2Off_Key_0x02.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4In2Off_Key_0x02.Location = New System.Drawing.Point(115, 82)
        Me.lblRC4In2Off_Key_0x02.Name = "lblRC4In2Off_Key_0x02"
        Me.lblRC4In2Off_Key_0x02.Size = New System.Drawing.Size(28, 27)
        Me.lblRC4In2Off_Key_0x02.TabIndex = 30
        Me.lblRC4In2Off_Key_0x02.Text = "Off"
        '
        'lblRC4In2On_Key_0x01
        '
        Me.lblRC4In2On_Key_0x01.BackColor = System.Drawing.Color.Transparent
        Me.lblRC4In2On_Key_0x01.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRC4In2On_Key_0x01.ForeColor = System.Drawing.Color.Black
        Me.lblRC4In2On_Key_0x01.Location = New System.Drawing.Point(81, 82)
        Me.lblRC4In2On_Key_0x01.Name = "lblRC4In2On_Key_0x01"
        Me.lblRC4In2On_Key_0x01.Size = New System.Drawing.Size(28, 27)
        Me.lblRC4In2On_Key_0x01.TabIndex = 29
        Me.lblRC4In2On_Key_0x01.Text = "On"
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Gray
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox2.Image = My.Resources.Resources._352x160
        Me.PictureBox2.Location = New System.Drawing.Point(65, 28)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(160, 352)
        Me.PictureBox2.TabIndex = 28
        Me.PictureBox2.TabStop = False
        '
        'tabDeviceMonitorEvents
        '
        Me.tabDeviceMonitorEvents.Controls.Add(Me.TableLayoutPanel27)
        Me.tabDeviceMonitorEvents.Controls.Add(Me.TableLayoutPanel7)
        Me.tabDeviceMonitorEvents.Controls.Add(Me.treeViewMonitorEventsMacros)
        Me.tabDeviceMonitorEvents.Location = New System.Drawing.Point(4, 22)
        Me.tabDeviceMonitorEvents.Name = "tabDeviceMonitorEvents"
        Me.tabDeviceMonitorEvents.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDeviceMonitorEvents.Size = New System.Drawing.Size(317, 423)
        Me.tabDeviceMonitorEvents.TabIndex = 4
        Me.tabDeviceMonitorEvents.Text = "Monitor Events"
        Me.tabDeviceMonitorEvents.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel27
        '
        Me.TableLayoutPanel27.AutoSize = True
        Me.TableLayoutPanel27.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel27.BackColor = System.Drawing.Color.LightGray
        Me.TableLayoutPanel27.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Inset
        Me.TableLayoutPanel27.ColumnCount = 1
        Me.TableLayoutPanel27.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel27.Controls.Add(Me.TableLayoutPanel28, 0, 2)
        Me.TableLayoutPanel27.Location = New System.Drawing.Point(6, 291)
        Me.TableLayoutPanel27.Name = "TableLayoutPanel27"
        Me.TableLayoutPanel27.RowCount = 3
        Me.TableLayoutPanel27.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel27.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel27.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel27.Size = New System.Drawing.Size(305, 113)
        Me.TableLayoutPanel27.TabIndex = 49
        '
        'TableLayoutPanel28
        '
        Me.TableLayoutPanel28.AutoSize = True
        Me.TableLayoutPanel28.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel28.ColumnCount = 1
        Me.TableLayoutPanel28.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel28.Controls.Add(Me.Panel15, 0, 1)
        Me.TableLayoutPanel28.Location = New System.Drawing.Point(5, 9)
        Me.TableLayoutPanel28.Name = "TableLayoutPanel28"
        Me.TableLayoutPanel28.RowCount = 3
        Me.TableLayoutPanel28.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel28.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel28.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel28.Size = New System.Drawing.Size(295, 99)
        Me.TableLayoutPanel28.TabIndex = 43
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.cmbxPort)
        Me.Panel15.Controls.Add(Me.Label46)
        Me.Panel15.Controls.Add(Me.Label45)
        Me.Panel15.Controls.Add(Me.cmbxMonitorAnswers)
        Me.Panel15.Location = New System.Drawing.Point(3, 3)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(289, 93)
        Me.Panel15.TabIndex = 1
        '
        'cmbxPort
        '
        Me.cmbxPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbxPort.Enabled = False
        Me.cmbxPort.FormattingEnabled = True
        Me.cmbxPort.Items.AddRange(New Object() {"RS232_1", "RS232_2", "RS232_3", "RS232_4", "RS232_5", "RS232_6"})
        Me.cmbxPort.Location = New System.Drawing.Point(10, 22)
        Me.cmbxPort.Name = "cmbxPort"
        Me.cmbxPort.Size = New System.Drawing.Size(127, 21)
        Me.cmbxPort.TabIndex = 37
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(12, 6)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(26, 13)
        Me.Label46.TabIndex = 38
        Me.Label46.Text = "Port"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(10, 50)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(85, 13)
        Me.Label45.TabIndex = 35
        Me.Label45.Text = "Monitor Answers"
        '
        'cmbxMonitorAnswers
        '
        Me.cmbxMonitorAnswers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbxMonitorAnswers.DropDownWidth = 180
        Me.cmbxMonitorAnswers.Enabled = False
        Me.cmbxMonitorAnswers.FormattingEnabled = True
        Me.cmbxMonitorAnswers.Location = New System.Drawing.Point(10, 65)
        Me.cmbxMonitorAnswers.Name = "cmbxMonitorAnswers"
        Me.cmbxMonitorAnswers.Size = New System.Drawing.Size(127, 21)
        Me.cmbxMonitorAnswers.Sorted = True
        Me.cmbxMonitorAnswers.TabIndex = 36
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.AutoSize = True
        Me.TableLayoutPanel7.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel7.BackColor = System.Drawing.Color.LightGray
        Me.TableLayoutPanel7.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Inset
        Me.TableLayoutPanel7.ColumnCount = 1
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel7.Controls.Add(Me.TableLayoutPanel24, 0, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.Label32, 0, 0)
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(6, 253)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.RowCount = 3
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(306, 36)
        Me.TableLayoutPanel7.TabIndex = 48
        '
        'TableLayoutPanel24
        '
        Me.TableLayoutPanel24.AutoSize = True
        Me.TableLayoutPanel24.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel24.ColumnCount = 1
        Me.TableLayoutPanel24.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel24.Location = New System.Drawing.Point(5, 31)
        Me.TableLayoutPanel24.Name = "TableLayoutPanel24"
        Me.TableLayoutPanel24.RowCount = 3
        Me.TableLayoutPanel24.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel24.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel24.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel24.Size = New System.Drawing.Size(0, 0)
        Me.TableLayoutPanel24.TabIndex = 43
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(5, 5)
        Me.Label32.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(296, 19)
        Me.Label32.TabIndex = 48
        '
        'treeViewMonitorEventsMacros
        '
        Me.treeViewMonitorEventsMacros.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.treeViewMonitorEventsMacros.FullRowSelect = True
        Me.treeViewMonitorEventsMacros.HideSelection = False
        Me.treeViewMonitorEventsMacros.Location = New System.Drawing.Point(5, 6)
        Me.treeViewMonitorEventsMacros.Name = "treeViewMonitorEventsMacros"
        Me.treeViewMonitorEventsMacros.ShowRootLines = False
        Me.treeViewMonitorEventsMacros.Size = New System.Drawing.Size(306, 245)
        Me.treeViewMonitorEventsMacros.TabIndex = 1
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(6, 625)
        Me.ProgressBar1.Maximum = 250
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(323, 11)
        Me.ProgressBar1.Step = 5
        Me.ProgressBar1.TabIndex = 54
        Me.ProgressBar1.Visible = False
        '
        'chbxChangeTime
        '
        Me.chbxChangeTime.Location = New System.Drawing.Point(108, 606)
        Me.chbxChangeTime.Name = "chbxChangeTime"
        Me.chbxChangeTime.Size = New System.Drawing.Size(116, 15)
        Me.chbxChangeTime.TabIndex = 56
        Me.chbxChangeTime.Text = "Set Device Clock"
        Me.chbxChangeTime.UseVisualStyleBackColor = True
        '
        'cmbxDeviceType
        '
        Me.cmbxDeviceType.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmbxDeviceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbxDeviceType.Location = New System.Drawing.Point(371, 313)
        Me.cmbxDeviceType.Name = "cmbxDeviceType"
        Me.cmbxDeviceType.Size = New System.Drawing.Size(237, 21)
        Me.cmbxDeviceType.TabIndex = 0
        Me.cmbxDeviceType.Visible = False
        '
        'pnlMacroPane
        '
        Me.pnlMacroPane.Controls.Add(Me.usbDebugList)
        Me.pnlMacroPane.Controls.Add(Me.TableLayoutPanel5)
        Me.pnlMacroPane.Controls.Add(Me.tblAdvancedPanels)
        Me.pnlMacroPane.Controls.Add(Me.Panel5)
        Me.pnlMacroPane.Controls.Add(Me.grpRCCommand)
        Me.pnlMacroPane.Location = New System.Drawing.Point(366, 27)
        Me.pnlMacroPane.Name = "pnlMacroPane"
        Me.pnlMacroPane.Size = New System.Drawing.Size(597, 661)
        Me.pnlMacroPane.TabIndex = 1
        '
        'usbDebugList
        '
        Me.usbDebugList.FormattingEnabled = True
        Me.usbDebugList.Location = New System.Drawing.Point(542, 38)
        Me.usbDebugList.Name = "usbDebugList"
        Me.usbDebugList.Size = New System.Drawing.Size(101, 30)
        Me.usbDebugList.TabIndex = 41
        Me.usbDebugList.Visible = False
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.AutoSize = True
        Me.TableLayoutPanel5.ColumnCount = 2
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel5.Controls.Add(Me.tblToggleButtons, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.lblMacro, 0, 0)
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(5, 5)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(537, 27)
        Me.TableLayoutPanel5.TabIndex = 0
        '
        'tblToggleButtons
        '
        Me.tblToggleButtons.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.tblToggleButtons.AutoSize = True
        Me.tblToggleButtons.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tblToggleButtons.ColumnCount = 4
        Me.tblToggleButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblToggleButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblToggleButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblToggleButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblToggleButtons.Controls.Add(Me.rbnToggle4, 3, 0)
        Me.tblToggleButtons.Controls.Add(Me.rbnToggle1, 0, 0)
        Me.tblToggleButtons.Controls.Add(Me.rbnToggle3, 2, 0)
        Me.tblToggleButtons.Controls.Add(Me.rbnToggle2, 1, 0)
        Me.tblToggleButtons.Location = New System.Drawing.Point(161, 2)
        Me.tblToggleButtons.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.tblToggleButtons.Name = "tblToggleButtons"
        Me.tblToggleButtons.RowCount = 1
        Me.tblToggleButtons.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblToggleButtons.Size = New System.Drawing.Size(116, 23)
        Me.tblToggleButtons.TabIndex = 45
        '
        'rbnToggle4
        '
        Me.rbnToggle4.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbnToggle4.AutoSize = True
        Me.rbnToggle4.Location = New System.Drawing.Point(90, 0)
        Me.rbnToggle4.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.rbnToggle4.Name = "rbnToggle4"
        Me.rbnToggle4.Size = New System.Drawing.Size(23, 23)
        Me.rbnToggle4.TabIndex = 3
        Me.rbnToggle4.Tag = "4"
        Me.rbnToggle4.Text = "4"
        Me.rbnToggle4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbnToggle4.UseVisualStyleBackColor = False
        Me.rbnToggle4.Visible = False
        '
        'rbnToggle1
        '
        Me.rbnToggle1.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbnToggle1.AutoSize = True
        Me.rbnToggle1.Checked = True
        Me.rbnToggle1.Location = New System.Drawing.Point(3, 0)
        Me.rbnToggle1.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.rbnToggle1.Name = "rbnToggle1"
        Me.rbnToggle1.Size = New System.Drawing.Size(23, 23)
        Me.rbnToggle1.TabIndex = 0
        Me.rbnToggle1.TabStop = True
        Me.rbnToggle1.Tag = "1"
        Me.rbnToggle1.Text = "1"
        Me.rbnToggle1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbnToggle1.UseVisualStyleBackColor = False
        Me.rbnToggle1.Visible = False
        '
        'rbnToggle3
        '
        Me.rbnToggle3.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbnToggle3.AutoSize = True
        Me.rbnToggle3.Location = New System.Drawing.Point(61, 0)
        Me.rbnToggle3.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.rbnToggle3.Name = "rbnToggle3"
        Me.rbnToggle3.Size = New System.Drawing.Size(23, 23)
        Me.rbnToggle3.TabIndex = 2
        Me.rbnToggle3.Tag = "3"
        Me.rbnToggle3.Text = "3"
        Me.rbnToggle3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbnToggle3.UseVisualStyleBackColor = False
        Me.rbnToggle3.Visible = False
        '
        'rbnToggle2
        '
        Me.rbnToggle2.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbnToggle2.AutoSize = True
        Me.rbnToggle2.Location = New System.Drawing.Point(32, 0)
        Me.rbnToggle2.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.rbnToggle2.Name = "rbnToggle2"
        Me.rbnToggle2.Size = New System.Drawing.Size(23, 23)
        Me.rbnToggle2.TabIndex = 1
        Me.rbnToggle2.Tag = "2"
        Me.rbnToggle2.Text = "2"
        Me.rbnToggle2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbnToggle2.UseVisualStyleBackColor = False
        Me.rbnToggle2.Visible = False
        '
        'lblMacro
        '
        Me.lblMacro.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblMacro.AutoSize = True
        Me.lblMacro.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblMacro.Location = New System.Drawing.Point(3, 2)
        Me.lblMacro.Name = "lblMacro"
        Me.lblMacro.Size = New System.Drawing.Size(152, 25)
        Me.lblMacro.TabIndex = 38
        Me.lblMacro.Text = "Button Macro"
        '
        'tblAdvancedPanels
        '
        Me.tblAdvancedPanels.ColumnCount = 1
        Me.tblAdvancedPanels.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblAdvancedPanels.Controls.Add(Me.pnlAdvanced, 0, 1)
        Me.tblAdvancedPanels.Location = New System.Drawing.Point(2, 399)
        Me.tblAdvancedPanels.Name = "tblAdvancedPanels"
        Me.tblAdvancedPanels.RowCount = 2
        Me.tblAdvancedPanels.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblAdvancedPanels.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblAdvancedPanels.Size = New System.Drawing.Size(541, 243)
        Me.tblAdvancedPanels.TabIndex = 2
        '
        'pnlAdvanced
        '
        Me.pnlAdvanced.Controls.Add(Me.tblAdvancedControls)
        Me.pnlAdvanced.Controls.Add(Me.lblButtonName)
        Me.pnlAdvanced.Location = New System.Drawing.Point(0, 0)
        Me.pnlAdvanced.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlAdvanced.Name = "pnlAdvanced"
        Me.pnlAdvanced.Size = New System.Drawing.Size(534, 243)
        Me.pnlAdvanced.TabIndex = 0
        '
        'tblAdvancedControls
        '
        Me.tblAdvancedControls.AutoSize = True
        Me.tblAdvancedControls.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tblAdvancedControls.ColumnCount = 2
        Me.tblAdvancedControls.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblAdvancedControls.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblAdvancedControls.Controls.Add(Me.grpDelay, 1, 0)
        Me.tblAdvancedControls.Controls.Add(Me.grpButtonLighting, 0, 0)
        Me.tblAdvancedControls.Location = New System.Drawing.Point(3, 0)
        Me.tblAdvancedControls.Margin = New System.Windows.Forms.Padding(0)
        Me.tblAdvancedControls.MinimumSize = New System.Drawing.Size(522, 0)
        Me.tblAdvancedControls.Name = "tblAdvancedControls"
        Me.tblAdvancedControls.RowCount = 2
        Me.tblAdvancedControls.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblAdvancedControls.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblAdvancedControls.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblAdvancedControls.Size = New System.Drawing.Size(534, 194)
        Me.tblAdvancedControls.TabIndex = 0
        '
        'grpButtonLighting
        '
        Me.grpButtonLighting.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.grpButtonLighting.Controls.Add(Me.Label33)
        Me.grpButtonLighting.Controls.Add(Me.Label29)
        Me.grpButtonLighting.Controls.Add(Me.Label31)
        Me.grpButtonLighting.Controls.Add(Me.btnResetButtonLighting)
        Me.grpButtonLighting.Controls.Add(Me.lblButtonLightingNoChange)
        Me.grpButtonLighting.Controls.Add(Me.lblButtonLightingOFF)
        Me.grpButtonLighting.Controls.Add(Me.Label12)
        Me.grpButtonLighting.Controls.Add(Me.lblButtonLightingON)
        Me.grpButtonLighting.Controls.Add(Me.Label9)
        Me.grpButtonLighting.Controls.Add(Me.Label1)
        Me.grpButtonLighting.Controls.Add(Me.pnlButtonLighting)
        Me.grpButtonLighting.Controls.Add(Me.Button4)
        Me.grpButtonLighting.Location = New System.Drawing.Point(3, 3)
        Me.grpButtonLighting.Name = "grpButtonLighting"
        Me.grpButtonLighting.Size = New System.Drawing.Size(381, 188)
        Me.grpButtonLighting.TabIndex = 1
        Me.grpButtonLighting.TabStop = False
        Me.grpButtonLighting.Text = "Button lighting"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(267, 171)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(65, 13)
        Me.Label33.TabIndex = 48
        Me.Label33.Text = "Button Color"
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Yellow
        Me.Label29.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label29.Location = New System.Drawing.Point(195, 170)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(14, 14)
        Me.Label29.TabIndex = 47
        Me.Label29.Text = "B"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(211, 170)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(30, 13)
        Me.Label31.TabIndex = 46
        Me.Label31.Text = "Blink"
        '
        'btnResetButtonLighting
        '
        Me.btnResetButtonLighting.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnResetButtonLighting.Location = New System.Drawing.Point(338, 166)
        Me.btnResetButtonLighting.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.btnResetButtonLighting.Name = "btnResetButtonLighting"
        Me.btnResetButtonLighting.Size = New System.Drawing.Size(38, 21)
        Me.btnResetButtonLighting.TabIndex = 1
        Me.btnResetButtonLighting.Text = "Reset"
        Me.btnResetButtonLighting.UseVisualStyleBackColor = True
        '
        'lblButtonLightingNoChange
        '
        Me.lblButtonLightingNoChange.BackColor = System.Drawing.Color.LightGray
        Me.lblButtonLightingNoChange.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblButtonLightingNoChange.Location = New System.Drawing.Point(108, 170)
        Me.lblButtonLightingNoChange.Name = "lblButtonLightingNoChange"
        Me.lblButtonLightingNoChange.Size = New System.Drawing.Size(14, 14)
        Me.lblButtonLightingNoChange.TabIndex = 45
        '
        'lblButtonLightingOFF
        '
        Me.lblButtonLightingOFF.BackColor = System.Drawing.Color.Gray
        Me.lblButtonLightingOFF.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblButtonLightingOFF.Location = New System.Drawing.Point(53, 170)
        Me.lblButtonLightingOFF.Name = "lblButtonLightingOFF"
        Me.lblButtonLightingOFF.Size = New System.Drawing.Size(14, 14)
        Me.lblButtonLightingOFF.TabIndex = 45
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(126, 170)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(61, 13)
        Me.Label12.TabIndex = 43
        Me.Label12.Text = "No Change"
        '
        'lblButtonLightingON
        '
        Me.lblButtonLightingON.BackColor = System.Drawing.Color.Yellow
        Me.lblButtonLightingON.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblButtonLightingON.Location = New System.Drawing.Point(6, 170)
        Me.lblButtonLightingON.Name = "lblButtonLightingON"
        Me.lblButtonLightingON.Size = New System.Drawing.Size(14, 14)
        Me.lblButtonLightingON.TabIndex = 45
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(69, 170)
        Me.Label9.Margin = New System.Windows.Forms.Padding(3, 0, 20, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(27, 13)
        Me.Label9.TabIndex = 43
        Me.Label9.Text = "OFF"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 170)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 0, 20, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(23, 13)
        Me.Label1.TabIndex = 43
        Me.Label1.Text = "ON"
        '
        'pnlButtonLighting
        '
        Me.pnlButtonLighting.AutoScroll = True
        Me.pnlButtonLighting.AutoScrollMargin = New System.Drawing.Size(20, 0)
        Me.pnlButtonLighting.BackColor = System.Drawing.Color.LightGray
        Me.pnlButtonLighting.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlButtonLighting.Location = New System.Drawing.Point(6, 16)
        Me.pnlButtonLighting.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.pnlButtonLighting.Name = "pnlButtonLighting"
        Me.pnlButtonLighting.Size = New System.Drawing.Size(369, 150)
        Me.pnlButtonLighting.TabIndex = 0
        '
        'Button4
        '
        Me.Button4.FlatAppearance.BorderSize = 2
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Location = New System.Drawing.Point(250, 170)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(14, 14)
        Me.Button4.TabIndex = 56
        Me.Button4.UseVisualStyleBackColor = True
        '
        'lblButtonName
        '
        Me.lblButtonName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblButtonName.AutoSize = True
        Me.lblButtonName.BackColor = System.Drawing.Color.Beige
        Me.lblButtonName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblButtonName.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblButtonName.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblButtonName.Location = New System.Drawing.Point(3, 189)
        Me.lblButtonName.Name = "lblButtonName"
        Me.lblButtonName.Size = New System.Drawing.Size(168, 27)
        Me.lblButtonName.TabIndex = 39
        Me.lblButtonName.Text = "(lblButtonName)"
        Me.lblButtonName.Visible = False
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.TableLayoutPanel11)
        Me.Panel5.Location = New System.Drawing.Point(5, 34)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(531, 180)
        Me.Panel5.TabIndex = 1
        '
        'TableLayoutPanel11
        '
        Me.TableLayoutPanel11.BackColor = System.Drawing.Color.Silver
        Me.TableLayoutPanel11.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Inset
        Me.TableLayoutPanel11.ColumnCount = 2
        Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 807.0!))
        Me.TableLayoutPanel11.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel11.Location = New System.Drawing.Point(3, 4)
        Me.TableLayoutPanel11.Name = "TableLayoutPanel11"
        Me.TableLayoutPanel11.RowCount = 1
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel11.Size = New System.Drawing.Size(528, 175)
        Me.TableLayoutPanel11.TabIndex = 43
        '
        'Panel1
        '
        Me.Panel1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Panel1.AutoSize = True
        Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Controls.Add(Me.btnNew)
        Me.Panel1.Controls.Add(Me.btnCommandDown)
        Me.Panel1.Controls.Add(Me.btnDuplicate)
        Me.Panel1.Controls.Add(Me.TableLayoutPanel9)
        Me.Panel1.Controls.Add(Me.btnCommandUp)
        Me.Panel1.Controls.Add(Me.lstCommands)
        Me.Panel1.Controls.Add(Me.TableLayoutPanel8)
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Location = New System.Drawing.Point(5, 3)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(419, 168)
        Me.Panel1.TabIndex = 0
        '
        'btnCommandDown
        '
        Me.btnCommandDown.BackColor = System.Drawing.SystemColors.Control
        Me.btnCommandDown.Image = CType(resources.GetObject("btnCommandDown.Image"), System.Drawing.Image)
        Me.btnCommandDown.Location = New System.Drawing.Point(368, 141)
        Me.btnCommandDown.Name = "btnCommandDown"
        Me.btnCommandDown.Size = New System.Drawing.Size(23, 23)
        Me.btnCommandDown.TabIndex = 5
        Me.btnCommandDown.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel9
        '
        Me.TableLayoutPanel9.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel9.BackColor = System.Drawing.SystemColors.Control
        Me.TableLayoutPanel9.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Inset
        Me.TableLayoutPanel9.ColumnCount = 3
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel9.Controls.Add(Me.Label3, 0, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.Label5, 1, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.Label11, 2, 0)
        Me.TableLayoutPanel9.Location = New System.Drawing.Point(3, 4)
        Me.TableLayoutPanel9.Name = "TableLayoutPanel9"
        Me.TableLayoutPanel9.RowCount = 1
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel9.Size = New System.Drawing.Size(413, 17)
        Me.TableLayoutPanel9.TabIndex = 45
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label3.Location = New System.Drawing.Point(2, 2)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0, 0, 125, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 44
        Me.Label3.Text = "Description"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label5.Location = New System.Drawing.Point(189, 2)
        Me.Label5.Margin = New System.Windows.Forms.Padding(0, 0, 6, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 13)
        Me.Label5.TabIndex = 44
        Me.Label5.Text = "Delay"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label11.Location = New System.Drawing.Point(231, 2)
        Me.Label11.Margin = New System.Windows.Forms.Padding(0, 0, 92, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(26, 13)
        Me.Label11.TabIndex = 44
        Me.Label11.Text = "Port"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnCommandUp
        '
        Me.btnCommandUp.BackColor = System.Drawing.SystemColors.Control
        Me.btnCommandUp.Image = CType(resources.GetObject("btnCommandUp.Image"), System.Drawing.Image)
        Me.btnCommandUp.Location = New System.Drawing.Point(393, 141)
        Me.btnCommandUp.Margin = New System.Windows.Forms.Padding(20, 3, 3, 3)
        Me.btnCommandUp.Name = "btnCommandUp"
        Me.btnCommandUp.Size = New System.Drawing.Size(23, 23)
        Me.btnCommandUp.TabIndex = 4
        Me.btnCommandUp.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel8
        '
        Me.TableLayoutPanel8.AutoSize = True
        Me.TableLayoutPanel8.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel8.ColumnCount = 1
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel8.Location = New System.Drawing.Point(3, 135)
        Me.TableLayoutPanel8.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        Me.TableLayoutPanel8.RowCount = 1
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel8.Size = New System.Drawing.Size(0, 0)
        Me.TableLayoutPanel8.TabIndex = 4
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Silver
        Me.Panel2.Controls.Add(Me.btnAssign)
        Me.Panel2.Controls.Add(Me.btnRead)
        Me.Panel2.Controls.Add(Me.TableLayoutPanel13)
        Me.Panel2.Location = New System.Drawing.Point(984, 284)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(84, 171)
        Me.Panel2.TabIndex = 43
        Me.Panel2.Visible = False
        '
        'btnRead
        '
        Me.btnRead.BackColor = System.Drawing.SystemColors.Control
        Me.btnRead.Location = New System.Drawing.Point(14, 74)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(121, 23)
        Me.btnRead.TabIndex = 0
        Me.btnRead.Text = "Read from Device"
        Me.btnRead.UseVisualStyleBackColor = False
        Me.btnRead.Visible = False
        '
        'TableLayoutPanel13
        '
        Me.TableLayoutPanel13.BackColor = System.Drawing.SystemColors.Control
        Me.TableLayoutPanel13.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Inset
        Me.TableLayoutPanel13.ColumnCount = 1
        Me.TableLayoutPanel13.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel13.Controls.Add(Me.Label16, 0, 0)
        Me.TableLayoutPanel13.Location = New System.Drawing.Point(3, 5)
        Me.TableLayoutPanel13.Name = "TableLayoutPanel13"
        Me.TableLayoutPanel13.RowCount = 1
        Me.TableLayoutPanel13.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel13.Size = New System.Drawing.Size(141, 17)
        Me.TableLayoutPanel13.TabIndex = 43
        '
        'Label16
        '
        Me.Label16.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Location = New System.Drawing.Point(22, 2)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(97, 13)
        Me.Label16.TabIndex = 3
        Me.Label16.Text = "Macro(s) Functions"
    End Sub

End Class
