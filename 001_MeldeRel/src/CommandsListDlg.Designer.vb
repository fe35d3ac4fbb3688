<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CommandsListDlg
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstMacroCommandsData = New System.Windows.Forms.ListBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnReadButtonMacro = New System.Windows.Forms.Button
        Me.nudButtonIndex = New System.Windows.Forms.NumericUpDown
        Me.nudMacroIndex = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.rtbSelectedCommandData = New System.Windows.Forms.RichTextBox
        CType(Me.nudButtonIndex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMacroIndex, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lstMacroCommandsData
        '
        Me.lstMacroCommandsData.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lstMacroCommandsData.FormattingEnabled = True
        Me.lstMacroCommandsData.HorizontalScrollbar = True
        Me.lstMacroCommandsData.ItemHeight = 14
        Me.lstMacroCommandsData.Location = New System.Drawing.Point(47, 12)
        Me.lstMacroCommandsData.Name = "lstMacroCommandsData"
        Me.lstMacroCommandsData.Size = New System.Drawing.Size(705, 270)
        Me.lstMacroCommandsData.TabIndex = 1
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(677, 349)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "Close"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnReadButtonMacro
        '
        Me.btnReadButtonMacro.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnReadButtonMacro.Location = New System.Drawing.Point(164, 349)
        Me.btnReadButtonMacro.Name = "btnReadButtonMacro"
        Me.btnReadButtonMacro.Size = New System.Drawing.Size(118, 23)
        Me.btnReadButtonMacro.TabIndex = 3
        Me.btnReadButtonMacro.Text = "Read Button Macro"
        Me.btnReadButtonMacro.UseVisualStyleBackColor = True
        '
        'nudButtonIndex
        '
        Me.nudButtonIndex.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.nudButtonIndex.Location = New System.Drawing.Point(85, 326)
        Me.nudButtonIndex.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudButtonIndex.Name = "nudButtonIndex"
        Me.nudButtonIndex.Size = New System.Drawing.Size(58, 20)
        Me.nudButtonIndex.TabIndex = 4
        Me.nudButtonIndex.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudButtonIndex.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'nudMacroIndex
        '
        Me.nudMacroIndex.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.nudMacroIndex.Location = New System.Drawing.Point(85, 352)
        Me.nudMacroIndex.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.nudMacroIndex.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMacroIndex.Name = "nudMacroIndex"
        Me.nudMacroIndex.Size = New System.Drawing.Size(58, 20)
        Me.nudMacroIndex.TabIndex = 4
        Me.nudMacroIndex.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudMacroIndex.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 328)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Button Index"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 354)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Macro Index"
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.HorizontalScrollbar = True
        Me.ListBox1.ItemHeight = 14
        Me.ListBox1.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15"})
        Me.ListBox1.Location = New System.Drawing.Point(12, 40)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ListBox1.Size = New System.Drawing.Size(29, 242)
        Me.ListBox1.TabIndex = 1
        '
        'rtbSelectedCommandData
        '
        Me.rtbSelectedCommandData.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.rtbSelectedCommandData.Location = New System.Drawing.Point(47, 288)
        Me.rtbSelectedCommandData.Multiline = False
        Me.rtbSelectedCommandData.Name = "rtbSelectedCommandData"
        Me.rtbSelectedCommandData.ReadOnly = True
        Me.rtbSelectedCommandData.Size = New System.Drawing.Size(705, 22)
        Me.rtbSelectedCommandData.TabIndex = 6
        Me.rtbSelectedCommandData.Text = ""
        '
        'CommandsListDlg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(764, 384)
        Me.Controls.Add(Me.rtbSelectedCommandData)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.nudMacroIndex)
        Me.Controls.Add(Me.nudButtonIndex)
        Me.Controls.Add(Me.btnReadButtonMacro)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.lstMacroCommandsData)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CommandsListDlg"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Commands"
        CType(Me.nudButtonIndex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMacroIndex, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstMacroCommandsData As System.Windows.Forms.ListBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnReadButtonMacro As System.Windows.Forms.Button
    Friend WithEvents nudButtonIndex As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudMacroIndex As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents rtbSelectedCommandData As System.Windows.Forms.RichTextBox

End Class
