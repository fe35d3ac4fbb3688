<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WebSettingsDlg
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
        Me.lblLanguage = New System.Windows.Forms.Label
        Me.cmbxLanguage = New System.Windows.Forms.ComboBox
        Me.lblLogoFile = New System.Windows.Forms.Label
        Me.txtLogoFile = New System.Windows.Forms.TextBox
        Me.lblLogoURL = New System.Windows.Forms.Label
        Me.txtLogoURL = New System.Windows.Forms.TextBox
        Me.lblRoomName = New System.Windows.Forms.Label
        Me.txtRoomName = New System.Windows.Forms.TextBox
        Me.lblWeekStart = New System.Windows.Forms.Label
        Me.cmbxWeekStart = New System.Windows.Forms.ComboBox
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblLanguage
        '
        Me.lblLanguage.AutoSize = True
        Me.lblLanguage.Location = New System.Drawing.Point(12, 15)
        Me.lblLanguage.Name = "lblLanguage"
        Me.lblLanguage.Size = New System.Drawing.Size(58, 13)
        Me.lblLanguage.TabIndex = 0
        Me.lblLanguage.Text = "Language :"
        '
        'cmbxLanguage
        '
        Me.cmbxLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbxLanguage.FormattingEnabled = True
        Me.cmbxLanguage.Location = New System.Drawing.Point(100, 12)
        Me.cmbxLanguage.Name = "cmbxLanguage"
        Me.cmbxLanguage.Size = New System.Drawing.Size(121, 21)
        Me.cmbxLanguage.TabIndex = 1
        '
        'lblLogoFile
        '
        Me.lblLogoFile.AutoSize = True
        Me.lblLogoFile.Location = New System.Drawing.Point(12, 42)
        Me.lblLogoFile.Name = "lblLogoFile"
        Me.lblLogoFile.Size = New System.Drawing.Size(56, 13)
        Me.lblLogoFile.TabIndex = 2
        Me.lblLogoFile.Text = "Logo file :"
        '
        'txtLogoFile
        '
        Me.txtLogoFile.Location = New System.Drawing.Point(100, 39)
        Me.txtLogoFile.Name = "txtLogoFile"
        Me.txtLogoFile.Size = New System.Drawing.Size(254, 20)
        Me.txtLogoFile.TabIndex = 3
        '
        'lblLogoURL
        '
        Me.lblLogoURL.AutoSize = True
        Me.lblLogoURL.Location = New System.Drawing.Point(12, 68)
        Me.lblLogoURL.Name = "lblLogoURL"
        Me.lblLogoURL.Size = New System.Drawing.Size(62, 13)
        Me.lblLogoURL.TabIndex = 5
        Me.lblLogoURL.Text = "Logo URL :"
        '
        'txtLogoURL
        '
        Me.txtLogoURL.Location = New System.Drawing.Point(100, 65)
        Me.txtLogoURL.Name = "txtLogoURL"
        Me.txtLogoURL.Size = New System.Drawing.Size(254, 20)
        Me.txtLogoURL.TabIndex = 6
        '
        'lblRoomName
        '
        Me.lblRoomName.AutoSize = True
        Me.lblRoomName.Location = New System.Drawing.Point(12, 94)
        Me.lblRoomName.Name = "lblRoomName"
        Me.lblRoomName.Size = New System.Drawing.Size(70, 13)
        Me.lblRoomName.TabIndex = 7
        Me.lblRoomName.Text = "Room name :"
        '
        'txtRoomName
        '
        Me.txtRoomName.Location = New System.Drawing.Point(100, 91)
        Me.txtRoomName.Name = "txtRoomName"
        Me.txtRoomName.Size = New System.Drawing.Size(254, 20)
        Me.txtRoomName.TabIndex = 8
        '
        'lblWeekStart
        '
        Me.lblWeekStart.AutoSize = True
        Me.lblWeekStart.Location = New System.Drawing.Point(12, 120)
        Me.lblWeekStart.Name = "lblWeekStart"
        Me.lblWeekStart.Size = New System.Drawing.Size(82, 13)
        Me.lblWeekStart.TabIndex = 9
        Me.lblWeekStart.Text = "Week starts on :"
        '
        'cmbxWeekStart
        '
        Me.cmbxWeekStart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbxWeekStart.FormattingEnabled = True
        Me.cmbxWeekStart.Items.AddRange(New Object() {"Monday", "Sunday"})
        Me.cmbxWeekStart.Location = New System.Drawing.Point(100, 117)
        Me.cmbxWeekStart.Name = "cmbxWeekStart"
        Me.cmbxWeekStart.Size = New System.Drawing.Size(121, 21)
        Me.cmbxWeekStart.TabIndex = 10
        '
        'OK_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(206, 150)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 11
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(287, 150)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 12
        Me.Cancel_Button.Text = "Cancel"
        '
        'WebSettingsDlg
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(366, 185)
        Me.Controls.Add(Me.lblLanguage)
        Me.Controls.Add(Me.cmbxLanguage)
        Me.Controls.Add(Me.lblLogoFile)
        Me.Controls.Add(Me.txtLogoFile)
        Me.Controls.Add(Me.lblLogoURL)
        Me.Controls.Add(Me.txtLogoURL)
        Me.Controls.Add(Me.lblRoomName)
        Me.Controls.Add(Me.txtRoomName)
        Me.Controls.Add(Me.lblWeekStart)
        Me.Controls.Add(Me.cmbxWeekStart)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Cancel_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "WebSettingsDlg"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Web Settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblLanguage As System.Windows.Forms.Label
    Friend WithEvents cmbxLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents lblLogoFile As System.Windows.Forms.Label
    Friend WithEvents txtLogoFile As System.Windows.Forms.TextBox
    Friend WithEvents lblLogoURL As System.Windows.Forms.Label
    Friend WithEvents txtLogoURL As System.Windows.Forms.TextBox
    Friend WithEvents lblRoomName As System.Windows.Forms.Label
    Friend WithEvents txtRoomName As System.Windows.Forms.TextBox
    Friend WithEvents lblWeekStart As System.Windows.Forms.Label
    Friend WithEvents cmbxWeekStart As System.Windows.Forms.ComboBox
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
End Class
