<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Scheduling
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.cmbxActiveMacro = New System.Windows.Forms.ComboBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnEdit = New System.Windows.Forms.Button
        Me.dpTime = New System.Windows.Forms.DateTimePicker
        Me.chbxSun = New System.Windows.Forms.CheckBox
        Me.chbxMon = New System.Windows.Forms.CheckBox
        Me.chbxTue = New System.Windows.Forms.CheckBox
        Me.chbxWed = New System.Windows.Forms.CheckBox
        Me.chbxThu = New System.Windows.Forms.CheckBox
        Me.chbxFri = New System.Windows.Forms.CheckBox
        Me.chbxSat = New System.Windows.Forms.CheckBox
        Me.lstviewST = New System.Windows.Forms.ListView
        Me.TaskID = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ActiveMacro = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.Time = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.RepeatEvery = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.Desc = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.txtDesc = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnClose = New System.Windows.Forms.Button
        Me.lstScheduleTask = New System.Windows.Forms.ListBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btnApplay = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'cmbxActiveMacro
        '
        Me.cmbxActiveMacro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbxActiveMacro.FormattingEnabled = True
        Me.cmbxActiveMacro.Location = New System.Drawing.Point(87, 40)
        Me.cmbxActiveMacro.Name = "cmbxActiveMacro"
        Me.cmbxActiveMacro.Size = New System.Drawing.Size(146, 21)
        Me.cmbxActiveMacro.TabIndex = 0
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label14.Location = New System.Drawing.Point(9, 21)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(38, 15)
        Me.Label14.TabIndex = 53
        Me.Label14.Text = "Time:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label4.Location = New System.Drawing.Point(84, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 15)
        Me.Label4.TabIndex = 57
        Me.Label4.Text = "Active Macro:"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(12, 176)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(51, 22)
        Me.btnAdd.TabIndex = 59
        Me.btnAdd.Text = "Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Enabled = False
        Me.btnDelete.Location = New System.Drawing.Point(114, 176)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(51, 22)
        Me.btnDelete.TabIndex = 60
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(63, 176)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(51, 22)
        Me.btnEdit.TabIndex = 61
        Me.btnEdit.Text = "Edit"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'dpTime
        '
        Me.dpTime.CustomFormat = "HH:mm"
        Me.dpTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dpTime.Location = New System.Drawing.Point(12, 41)
        Me.dpTime.Name = "dpTime"
        Me.dpTime.ShowUpDown = True
        Me.dpTime.Size = New System.Drawing.Size(67, 20)
        Me.dpTime.TabIndex = 65
        '
        'chbxSun
        '
        Me.chbxSun.AutoSize = True
        Me.chbxSun.Location = New System.Drawing.Point(12, 112)
        Me.chbxSun.Name = "chbxSun"
        Me.chbxSun.Size = New System.Drawing.Size(45, 17)
        Me.chbxSun.TabIndex = 67
        Me.chbxSun.Text = "Sun"
        Me.chbxSun.UseVisualStyleBackColor = True
        '
        'chbxMon
        '
        Me.chbxMon.AutoSize = True
        Me.chbxMon.Location = New System.Drawing.Point(63, 112)
        Me.chbxMon.Name = "chbxMon"
        Me.chbxMon.Size = New System.Drawing.Size(47, 17)
        Me.chbxMon.TabIndex = 68
        Me.chbxMon.Text = "Mon"
        Me.chbxMon.UseVisualStyleBackColor = True
        '
        'chbxTue
        '
        Me.chbxTue.AutoSize = True
        Me.chbxTue.Location = New System.Drawing.Point(116, 112)
        Me.chbxTue.Name = "chbxTue"
        Me.chbxTue.Size = New System.Drawing.Size(45, 17)
        Me.chbxTue.TabIndex = 69
        Me.chbxTue.Text = "Tue"
        Me.chbxTue.UseVisualStyleBackColor = True
        '
        'chbxWed
        '
        Me.chbxWed.AutoSize = True
        Me.chbxWed.Location = New System.Drawing.Point(167, 112)
        Me.chbxWed.Name = "chbxWed"
        Me.chbxWed.Size = New System.Drawing.Size(49, 17)
        Me.chbxWed.TabIndex = 70
        Me.chbxWed.Text = "Wed"
        Me.chbxWed.UseVisualStyleBackColor = True
        '
        'chbxThu
        '
        Me.chbxThu.AutoSize = True
        Me.chbxThu.Location = New System.Drawing.Point(224, 112)
        Me.chbxThu.Name = "chbxThu"
        Me.chbxThu.Size = New System.Drawing.Size(45, 17)
        Me.chbxThu.TabIndex = 71
        Me.chbxThu.Text = "Thu"
        Me.chbxThu.UseVisualStyleBackColor = True
        '
        'chbxFri
        '
        Me.chbxFri.AutoSize = True
        Me.chbxFri.Location = New System.Drawing.Point(278, 112)
        Me.chbxFri.Name = "chbxFri"
        Me.chbxFri.Size = New System.Drawing.Size(37, 17)
        Me.chbxFri.TabIndex = 72
        Me.chbxFri.Text = "Fri"
        Me.chbxFri.UseVisualStyleBackColor = True
        '
        'chbxSat
        '
        Me.chbxSat.AutoSize = True
        Me.chbxSat.Location = New System.Drawing.Point(331, 112)
        Me.chbxSat.Name = "chbxSat"
        Me.chbxSat.Size = New System.Drawing.Size(42, 17)
        Me.chbxSat.TabIndex = 73
        Me.chbxSat.Text = "Sat"
        Me.chbxSat.UseVisualStyleBackColor = True
        '
        'lstviewST
        '
        Me.lstviewST.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.TaskID, Me.ActiveMacro, Me.Time, Me.RepeatEvery, Me.Desc})
        Me.lstviewST.GridLines = True
        Me.lstviewST.Location = New System.Drawing.Point(12, 204)
        Me.lstviewST.Name = "lstviewST"
        Me.lstviewST.Size = New System.Drawing.Size(964, 376)
        Me.lstviewST.TabIndex = 79
        Me.lstviewST.UseCompatibleStateImageBehavior = False
        Me.lstviewST.View = System.Windows.Forms.View.Details
        '
        'TaskID
        '
        Me.TaskID.Text = "Task ID"
        '
        'ActiveMacro
        '
        Me.ActiveMacro.Text = "Active Macro"
        Me.ActiveMacro.Width = 132
        '
        'Time
        '
        Me.Time.Text = "Time"
        Me.Time.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Time.Width = 77
        '
        'RepeatEvery
        '
        Me.RepeatEvery.Text = "Repeat Every"
        Me.RepeatEvery.Width = 342
        '
        'Desc
        '
        Me.Desc.Text = "Description"
        Me.Desc.Width = 290
        '
        'txtDesc
        '
        Me.txtDesc.Location = New System.Drawing.Point(246, 40)
        Me.txtDesc.MaxLength = 50
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Size = New System.Drawing.Size(501, 20)
        Me.txtDesc.TabIndex = 80
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label6.Location = New System.Drawing.Point(243, 21)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 15)
        Me.Label6.TabIndex = 81
        Me.Label6.Text = "Description:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label5.Location = New System.Drawing.Point(512, 587)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(103, 16)
        Me.Label5.TabIndex = 93
        Me.Label5.Text = "Repeat Every"
        Me.Label5.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label3.Location = New System.Drawing.Point(168, 587)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(98, 16)
        Me.Label3.TabIndex = 92
        Me.Label3.Text = "Active Macro"
        Me.Label3.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label2.Location = New System.Drawing.Point(358, 587)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 16)
        Me.Label2.TabIndex = 91
        Me.Label2.Text = "Time"
        Me.Label2.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label1.Location = New System.Drawing.Point(19, 590)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 16)
        Me.Label1.TabIndex = 90
        Me.Label1.Text = "TaskID"
        Me.Label1.Visible = False
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(901, 583)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 89
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'lstScheduleTask
        '
        Me.lstScheduleTask.FormattingEnabled = True
        Me.lstScheduleTask.Location = New System.Drawing.Point(16, 609)
        Me.lstScheduleTask.Name = "lstScheduleTask"
        Me.lstScheduleTask.Size = New System.Drawing.Size(891, 69)
        Me.lstScheduleTask.TabIndex = 88
        Me.lstScheduleTask.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label7.Location = New System.Drawing.Point(9, 82)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(82, 15)
        Me.Label7.TabIndex = 94
        Me.Label7.Text = "Repeat Every:"
        '
        'Timer1
        '
        Me.Timer1.Interval = 150
        '
        'btnApplay
        '
        Me.btnApplay.Enabled = False
        Me.btnApplay.Location = New System.Drawing.Point(165, 176)
        Me.btnApplay.Name = "btnApplay"
        Me.btnApplay.Size = New System.Drawing.Size(51, 22)
        Me.btnApplay.TabIndex = 95
        Me.btnApplay.Text = "Apply"
        Me.btnApplay.UseVisualStyleBackColor = True
        '
        'Scheduling
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(981, 608)
        Me.Controls.Add(Me.btnApplay)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lstScheduleTask)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtDesc)
        Me.Controls.Add(Me.lstviewST)
        Me.Controls.Add(Me.chbxSat)
        Me.Controls.Add(Me.chbxFri)
        Me.Controls.Add(Me.chbxThu)
        Me.Controls.Add(Me.chbxWed)
        Me.Controls.Add(Me.chbxTue)
        Me.Controls.Add(Me.chbxMon)
        Me.Controls.Add(Me.chbxSun)
        Me.Controls.Add(Me.dpTime)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.cmbxActiveMacro)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Scheduling"
        Me.Text = "Scheduling"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbxActiveMacro As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents dpTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents chbxSun As System.Windows.Forms.CheckBox
    Friend WithEvents chbxMon As System.Windows.Forms.CheckBox
    Friend WithEvents chbxTue As System.Windows.Forms.CheckBox
    Friend WithEvents chbxWed As System.Windows.Forms.CheckBox
    Friend WithEvents chbxThu As System.Windows.Forms.CheckBox
    Friend WithEvents chbxFri As System.Windows.Forms.CheckBox
    Friend WithEvents chbxSat As System.Windows.Forms.CheckBox
    Friend WithEvents lstviewST As System.Windows.Forms.ListView
    Friend WithEvents TaskID As System.Windows.Forms.ColumnHeader
    Friend WithEvents ActiveMacro As System.Windows.Forms.ColumnHeader
    Friend WithEvents Time As System.Windows.Forms.ColumnHeader
    Friend WithEvents RepeatEvery As System.Windows.Forms.ColumnHeader
    Friend WithEvents Desc As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtDesc As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lstScheduleTask As System.Windows.Forms.ListBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnApplay As System.Windows.Forms.Button
End Class
