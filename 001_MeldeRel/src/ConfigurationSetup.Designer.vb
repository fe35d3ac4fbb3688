<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigurationSetup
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
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel
        Me.rbtMasterSlave = New System.Windows.Forms.RadioButton
        Me.rbtnStandAlone = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbxStandAlone = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbxSlave = New System.Windows.Forms.ComboBox
        Me.lblMaster = New System.Windows.Forms.Label
        Me.cmbxMaster = New System.Windows.Forms.ComboBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnSet = New System.Windows.Forms.Button
        Me.TableLayoutPanel5.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.AutoSize = True
        Me.TableLayoutPanel5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel5.ColumnCount = 2
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel5.Controls.Add(Me.rbtMasterSlave, 0, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.rbtnStandAlone, 1, 1)
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(33, 29)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 2
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(308, 23)
        Me.TableLayoutPanel5.TabIndex = 27
        '
        'rbtMasterSlave
        '
        Me.rbtMasterSlave.AutoSize = True
        Me.rbtMasterSlave.Location = New System.Drawing.Point(3, 3)
        Me.rbtMasterSlave.Name = "rbtMasterSlave"
        Me.rbtMasterSlave.Size = New System.Drawing.Size(152, 17)
        Me.rbtMasterSlave.TabIndex = 29
        Me.rbtMasterSlave.TabStop = True
        Me.rbtMasterSlave.Text = "Master Slave Configuration"
        Me.rbtMasterSlave.UseVisualStyleBackColor = True
        '
        'rbtnStandAlone
        '
        Me.rbtnStandAlone.AutoSize = True
        Me.rbtnStandAlone.Location = New System.Drawing.Point(161, 3)
        Me.rbtnStandAlone.Name = "rbtnStandAlone"
        Me.rbtnStandAlone.Size = New System.Drawing.Size(144, 17)
        Me.rbtnStandAlone.TabIndex = 30
        Me.rbtnStandAlone.TabStop = True
        Me.rbtnStandAlone.Text = "Standalone Configuration"
        Me.rbtnStandAlone.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cmbxStandAlone)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cmbxSlave)
        Me.GroupBox1.Controls.Add(Me.lblMaster)
        Me.GroupBox1.Controls.Add(Me.cmbxMaster)
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel5)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(364, 148)
        Me.GroupBox1.TabIndex = 28
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Configuration Setup"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(162, 120)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 13)
        Me.Label2.TabIndex = 33
        Me.Label2.Text = "Stand Alone :"
        '
        'cmbxStandAlone
        '
        Me.cmbxStandAlone.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbxStandAlone.FormattingEnabled = True
        Me.cmbxStandAlone.Items.AddRange(New Object() {"SV-551", "SV-552", "SL-1", "SL-12"})
        Me.cmbxStandAlone.Location = New System.Drawing.Point(239, 117)
        Me.cmbxStandAlone.Name = "cmbxStandAlone"
        Me.cmbxStandAlone.Size = New System.Drawing.Size(101, 21)
        Me.cmbxStandAlone.TabIndex = 32
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(196, 87)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "Slave :"
        '
        'cmbxSlave
        '
        Me.cmbxSlave.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbxSlave.FormattingEnabled = True
        Me.cmbxSlave.Location = New System.Drawing.Point(239, 83)
        Me.cmbxSlave.Name = "cmbxSlave"
        Me.cmbxSlave.Size = New System.Drawing.Size(101, 21)
        Me.cmbxSlave.TabIndex = 30
        '
        'lblMaster
        '
        Me.lblMaster.AutoSize = True
        Me.lblMaster.Location = New System.Drawing.Point(33, 87)
        Me.lblMaster.Name = "lblMaster"
        Me.lblMaster.Size = New System.Drawing.Size(45, 13)
        Me.lblMaster.TabIndex = 29
        Me.lblMaster.Text = "Master :"
        '
        'cmbxMaster
        '
        Me.cmbxMaster.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbxMaster.FormattingEnabled = True
        Me.cmbxMaster.Items.AddRange(New Object() {"SV-551", "SV-552", "SL-1", "SL-12"})
        Me.cmbxMaster.Location = New System.Drawing.Point(82, 83)
        Me.cmbxMaster.Name = "cmbxMaster"
        Me.cmbxMaster.Size = New System.Drawing.Size(101, 21)
        Me.cmbxMaster.TabIndex = 28
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(202, 166)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 29
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.Visible = False
        '
        'btnSet
        '
        Me.btnSet.Location = New System.Drawing.Point(283, 166)
        Me.btnSet.Name = "btnSet"
        Me.btnSet.Size = New System.Drawing.Size(93, 23)
        Me.btnSet.TabIndex = 30
        Me.btnSet.Text = "Set"
        Me.btnSet.UseVisualStyleBackColor = True
        '
        'ConfigurationSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 201)
        Me.Controls.Add(Me.btnSet)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "ConfigurationSetup"
        Me.Text = "Configuration Setup"
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents rbtMasterSlave As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnStandAlone As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblMaster As System.Windows.Forms.Label
    Friend WithEvents cmbxMaster As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbxSlave As System.Windows.Forms.ComboBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSet As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbxStandAlone As System.Windows.Forms.ComboBox
End Class
