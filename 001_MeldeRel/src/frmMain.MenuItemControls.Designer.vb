Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents ResetSWVersionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetVersionLimitationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisabelFormatCommandToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnabelFormatCommandToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents VolumeControlPropertiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuButtonColor As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuBtnColorRed As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuBtnColorYellow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuBtnColorGreen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuBtnColorCyan As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuBtnColorBlue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuBtnColorMagenta As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents SendingWebFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SchedulingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SendingSpecialMacoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chbxChangeTime As System.Windows.Forms.CheckBox
    Friend WithEvents btnScheduling As System.Windows.Forms.Button
    Friend WithEvents btnWriteConfig As System.Windows.Forms.Button
    Friend WithEvents EnabeldToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SendingGLWebPageToDeviceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveProjectFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadProjectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewProjectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WebGenratorProccessToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReadConfigurationToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfigurationSetupToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeviceFormatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tabDeviceRC4_1 As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblRC4On_Key_0x01 As System.Windows.Forms.Label
    Friend WithEvents lblRC4Rigth_Key_0x46 As System.Windows.Forms.Label
    Friend WithEvents lblRC4Down_Key_0x48 As System.Windows.Forms.Label
    Friend WithEvents lblRC4Up_Key_0x42 As System.Windows.Forms.Label
    Friend WithEvents lblRC4Menu_Key_0x41 As System.Windows.Forms.Label
    Friend WithEvents lblRC4Btn4_Key_0x14 As System.Windows.Forms.Label
End Class
