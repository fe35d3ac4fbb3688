Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.pnlDevice = New System.Windows.Forms.Panel
        Me.tblDevice = New System.Windows.Forms.TableLayoutPanel
        Me.ContextMenuDeviceButton = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ClearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.SwapButtonMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SwapLabelMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.TestButtonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ChangeColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStripMain = New System.Windows.Forms.StatusStrip
        Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatusProgressBar = New System.Windows.Forms.ToolStripProgressBar
        Me.lstCommands = New System.Windows.Forms.ListBox
        Me.grpRCCommand = New System.Windows.Forms.GroupBox
        Me.lblDirection = New System.Windows.Forms.Label
        Me.cmbxDirection = New System.Windows.Forms.ComboBox
        Me.lblDbValue = New System.Windows.Forms.Label
        Me.trbDbValue = New System.Windows.Forms.TrackBar
        Me.lblStage = New System.Windows.Forms.Label
        Me.cmbxStage = New System.Windows.Forms.ComboBox
        Me.lblRevisionsList = New System.Windows.Forms.Label
        Me.cmbxRevisions = New System.Windows.Forms.ComboBox
        Me.txtCommandDescription = New System.Windows.Forms.TextBox
        Me.cmbxVendors = New System.Windows.Forms.ComboBox
        Me.cmbxPorts = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblDriverCommandsList = New System.Windows.Forms.Label
        Me.lblDevicesList = New System.Windows.Forms.Label
        Me.lblVendorsList = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbxCommands = New System.Windows.Forms.ComboBox
        Me.cmbxDevices = New System.Windows.Forms.ComboBox
        Me.lblChannelList = New System.Windows.Forms.Label
        Me.cmbxChannelList = New System.Windows.Forms.ComboBox
        Me.rchCommandBytes = New System.Windows.Forms.RichTextBox
        Me.lblCommandBytes = New System.Windows.Forms.Label
        Me.btnDuplicate = New System.Windows.Forms.Button
        Me.grpDelay = New System.Windows.Forms.GroupBox
        Me.rbnDelayMilliseconds = New System.Windows.Forms.RadioButton
        Me.txtDelay = New System.Windows.Forms.TextBox
        Me.rbnDelaySeconds = New System.Windows.Forms.RadioButton
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnAssign = New System.Windows.Forms.Button
        Me.mnuMain = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewConfigToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.LoadProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveProjectFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LoadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AToolStripMenuItem = New System.Windows.Forms.ToolStripSeparator
        Me.ManageDriversToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SetWorkingDirectoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyMacroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PasteMacroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ClearMacroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ClearButtonLabelsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConfigurationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PortMappingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.ShowDelayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowButtonLightingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowResponseQueryingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VolumeControlPropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.DeviceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DiscoverToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.ConnectToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.DisconnectToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.SetDeviceDetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AudioTollStrip = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.AssignConfigurationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ReadConfigurationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.LockPanelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UnlockPanelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LoadFWToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MasterDeviceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SchedulingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeviceFormatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CheckForUpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DebugToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.FactorySettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ReadFromButtonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveScriptFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ResetSWVersionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SetVersionLimitationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DisabelFormatCommandToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EnabelFormatCommandToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SendingWebFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SendingSpecialMacoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EnabeldToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SendingGLWebPageToDeviceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WebGenratorProccessToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ReadConfigurationToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ConfigurationSetupToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.WriteConfigurationOnlyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DebugToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FormatConverterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TestWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TestWindow2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.TestWindow4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SetMACToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImportForeignDriversToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UpgradeAppletToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeviceTypeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DriversTreeViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SiteManagerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.grpResponse = New System.Windows.Forms.GroupBox
        Me.btnHelpSpecificResponse = New System.Windows.Forms.Button
        Me.cmbxSpecificResponse = New System.Windows.Forms.ComboBox
        Me.ContextMenuSpecificResponseFormat = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DisplayResponseAsToolStripMenuItem = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.HexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DecimalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StringToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.chkSpecificResponse = New System.Windows.Forms.CheckBox
        Me.lblResponseExitCondition = New System.Windows.Forms.Label
        Me.chkWaitForResponse = New System.Windows.Forms.CheckBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtResponseDelay = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.btnModify = New System.Windows.Forms.Button
        Me.btnNew = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.btnWriteConfig = New System.Windows.Forms.Button
        Me.btnReadConfiguration = New System.Windows.Forms.Button
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel20 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel22 = New System.Windows.Forms.TableLayoutPanel
        Me.lblMasterDevice = New System.Windows.Forms.Label
        Me.btnChangeDeviceType = New System.Windows.Forms.Button
        Me.TableLayoutPanel23 = New System.Windows.Forms.TableLayoutPanel
        Me.lblDeviceType = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.lblDeviceTypeCaption = New System.Windows.Forms.Label
        Me.lblDeviceDescriptionCaption = New System.Windows.Forms.Label
        Me.lblDeviceConnectionCaption = New System.Windows.Forms.Label
        Me.lblDeviceDescription = New System.Windows.Forms.Label
        Me.lblDeviceConnection = New System.Windows.Forms.Label
        Me.tabsDevice = New System.Windows.Forms.TabControl
        Me.tabDeviceFrontPanel = New System.Windows.Forms.TabPage
        Me.tblDeviceBorderArea = New System.Windows.Forms.TableLayoutPanel
        Me.tblDeviceArea = New System.Windows.Forms.TableLayoutPanel
        Me.pnlScrollDevice = New System.Windows.Forms.Panel
        Me.pnlButtonProps = New System.Windows.Forms.Panel
        Me.Label17 = New System.Windows.Forms.Label
        Me.TableLayoutPanel10 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel12 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label18 = New System.Windows.Forms.Label
        Me.lblToggleStates = New System.Windows.Forms.Label
        Me.cmbxButtonMode = New System.Windows.Forms.ComboBox
        Me.nudToggleStates = New System.Windows.Forms.NumericUpDown
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtButtonLabel = New System.Windows.Forms.TextBox
        Me.TableLayoutPanel18 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.txtStartAfter = New System.Windows.Forms.TextBox
        Me.lblStartAfter = New System.Windows.Forms.Label
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.txtRepeatEvery = New System.Windows.Forms.TextBox
        Me.lblRepeatEvery = New System.Windows.Forms.Label
        Me.hsbDevice = New System.Windows.Forms.HScrollBar
        Me.tabDeviceSpecialMacros = New System.Windows.Forms.TabPage
        Me.btnScheduling = New System.Windows.Forms.Button
        Me.treeSpecialMacros = New System.Windows.Forms.TreeView
        Me.tblSpecialMacrosParameters = New System.Windows.Forms.TableLayoutPanel
        Me.lblSpecialMacroDescription = New System.Windows.Forms.Label
        Me.TableLayoutPanel14 = New System.Windows.Forms.TableLayoutPanel
        Me.pnlInactivityTimeout = New System.Windows.Forms.Panel
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.nudInactivityTimeoutHours = New System.Windows.Forms.NumericUpDown
        Me.nudInactivityTimeoutMinutes = New System.Windows.Forms.NumericUpDown
        Me.nudInactivityTimeoutSeconds = New System.Windows.Forms.NumericUpDown
        Me.pnlDigitalIn = New System.Windows.Forms.Panel
        Me.Label41 = New System.Windows.Forms.Label
        Me.nudDigitalInLHLevel = New System.Windows.Forms.NumericUpDown
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbDigitalInEvent = New System.Windows.Forms.ComboBox
        Me.nudDigitalInHLLevel = New System.Windows.Forms.NumericUpDown
        Me.pnlCustomMacro = New System.Windows.Forms.Panel
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtCustomMacroDescription = New System.Windows.Forms.TextBox
        Me.tabDeviceRC4_1 = New System.Windows.Forms.TabPage
        Me.lblRC4Enter_Key_0x45 = New System.Windows.Forms.Label
        Me.lblRC4BtnD_Key_0x24 = New System.Windows.Forms.Label
        Me.lblRC4BtnC_Key_0x23 = New System.Windows.Forms.Label
        Me.lblRC4BtnB_Key_0x22 = New System.Windows.Forms.Label
        Me.lblRC4BtnA_Key_0x21 = New System.Windows.Forms.Label
        Me.lblRC4Rw_Key_0x34 = New System.Windows.Forms.Label
        Me.lblRC4FF_Key_0x35 = New System.Windows.Forms.Label
        Me.lblRC4Mute_Key_0x0B = New System.Windows.Forms.Label
        Me.lblRC4Stop_Key_0x32 = New System.Windows.Forms.Label
        Me.lblRC4Play_Key_0x31 = New System.Windows.Forms.Label
        Me.lblRC4Pause_Key_0x33 = New System.Windows.Forms.Label
        Me.lblRC4VolDown_Key_0x0A = New System.Windows.Forms.Label
        Me.lblRC4VolUp_Key_0x09 = New System.Windows.Forms.Label
        Me.lblRC4Esc_Key_0x49 = New System.Windows.Forms.Label
        Me.lblRC4Back_Key_0x47 = New System.Windows.Forms.Label
        Me.lblRC4Title_Key_0x43 = New System.Windows.Forms.Label
        Me.lblRC4Left_Key_0x44 = New System.Windows.Forms.Label
        Me.lblRC4Rigth_Key_0x46 = New System.Windows.Forms.Label
        Me.lblRC4Down_Key_0x48 = New System.Windows.Forms.Label
        Me.lblRC4Up_Key_0x42 = New System.Windows.Forms.Label
        Me.lblRC4Menu_Key_0x41 = New System.Windows.Forms.Label
        Me.lblRC4Btn4_Key_0x14 = New System.Windows.Forms.Label
        Me.lblRC4Btn3_Key_0x13 = New System.Windows.Forms.Label
        Me.lblRC4Btn2_Key_0x12 = New System.Windows.Forms.Label
        Me.lblRC4Btn1_Key_0x11 = New System.Windows.Forms.Label
        Me.lblRC4Off_Key_0x02 = New System.Windows.Forms.Label
        Me.lblRC4On_Key_0x01 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.tabDeviceRC4_2 = New System.Windows.Forms.TabPage
        Me.lblRC4In2Enter_Key_0x45 = New System.Windows.Forms.Label
        Me.lblRC4In2BtnD_Key_0x24 = New System.Windows.Forms.Label
        Me.lblRC4In2BtnC_Key_0x23 = New System.Windows.Forms.Label
        Me.lblRC4In2BtnB_Key_0x22 = New System.Windows.Forms.Label
        Me.lblRC4In2BtnA_Key_0x21 = New System.Windows.Forms.Label
        Me.lblRC4In2RW_Key_0x34 = New System.Windows.Forms.Label
        Me.lblRC4In2FF_Key_0x35 = New System.Windows.Forms.Label
        Me.lblRC4In2Mute_Key_0x0B = New System.Windows.Forms.Label
        Me.lblRC4In2Stop_Key_0x32 = New System.Windows.Forms.Label
        Me.lblRC4In2Play_Key_0x31 = New System.Windows.Forms.Label
        Me.lblRC4In2Pause_Key_0x33 = New System.Windows.Forms.Label
        Me.lblRC4In2VolDown_Key_0x0A = New System.Windows.Forms.Label
        Me.lblRC4In2VolUp_Key_0x09 = New System.Windows.Forms.Label
        Me.lblRC4In2Esc_Key_0x49 = New System.Windows.Forms.Label
        Me.lblRC4In2Back_Key_0x47 = New System.Windows.Forms.Label
        Me.lblRC4In2Title_Key_0x43 = New System.Windows.Forms.Label
        Me.lblRC4In2Left_Key_0x44 = New System.Windows.Forms.Label
        Me.lblRC4In2Rigth_Key_0x46 = New System.Windows.Forms.Label
        Me.lblRC4In2Down_Key_0x48 = New System.Windows.Forms.Label
        Me.lblRC4In2Up_Key_0x42 = New System.Windows.Forms.Label
        Me.lblRC4In2Menu_Key_0x41 = New System.Windows.Forms.Label
        Me.lblRC4In2Btn4_Key_0x14 = New System.Windows.Forms.Label
        Me.lblRC4In2Btn3_Key_0x13 = New System.Windows.Forms.Label
        Me.lblRC4In2Btn2_Key_0x12 = New System.Windows.Forms.Label
        Me.lblRC4In2Btn1_Key_0x11 = New System.Windows.Forms.Label
        Me.lblRC4In2Off_Key_0x02 = New System.Windows.Forms.Label
        Me.lblRC4In2On_Key_0x01 = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.tabDeviceMonitorEvents = New System.Windows.Forms.TabPage
        Me.TableLayoutPanel27 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel28 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel15 = New System.Windows.Forms.Panel
        Me.cmbxPort = New System.Windows.Forms.ComboBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.cmbxMonitorAnswers = New System.Windows.Forms.ComboBox
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel24 = New System.Windows.Forms.TableLayoutPanel
        Me.Label32 = New System.Windows.Forms.Label
        Me.treeViewMonitorEventsMacros = New System.Windows.Forms.TreeView
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.chbxChangeTime = New System.Windows.Forms.CheckBox
        Me.cmbxDeviceType = New System.Windows.Forms.ComboBox
        Me.pnlMacroPane = New System.Windows.Forms.Panel
        Me.usbDebugList = New System.Windows.Forms.ListBox
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel
        Me.tblToggleButtons = New System.Windows.Forms.TableLayoutPanel
        Me.rbnToggle4 = New System.Windows.Forms.RadioButton
        Me.rbnToggle1 = New System.Windows.Forms.RadioButton
        Me.rbnToggle3 = New System.Windows.Forms.RadioButton
        Me.rbnToggle2 = New System.Windows.Forms.RadioButton
        Me.lblMacro = New System.Windows.Forms.Label
        Me.tblAdvancedPanels = New System.Windows.Forms.TableLayoutPanel
        Me.pnlAdvanced = New System.Windows.Forms.Panel
        Me.tblAdvancedControls = New System.Windows.Forms.TableLayoutPanel
        Me.grpButtonLighting = New System.Windows.Forms.GroupBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.btnResetButtonLighting = New System.Windows.Forms.Button
        Me.lblButtonLightingNoChange = New System.Windows.Forms.Label
        Me.lblButtonLightingOFF = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.lblButtonLightingON = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlButtonLighting = New System.Windows.Forms.Panel
        Me.Button4 = New System.Windows.Forms.Button
        Me.lblButtonName = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.TableLayoutPanel11 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnCommandDown = New System.Windows.Forms.Button
        Me.TableLayoutPanel9 = New System.Windows.Forms.TableLayoutPanel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.btnCommandUp = New System.Windows.Forms.Button
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnRead = New System.Windows.Forms.Button
        Me.TableLayoutPanel13 = New System.Windows.Forms.TableLayoutPanel
        Me.Label16 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel
        Me.pnlDevicePane = New System.Windows.Forms.Panel
        Me.lblConnection = New System.Windows.Forms.Label
        Me.lblDevice = New System.Windows.Forms.Label
        Me.Button10 = New System.Windows.Forms.Button
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel
        Me.Button12 = New System.Windows.Forms.Button
        Me.Button13 = New System.Windows.Forms.Button
        Me.mnuSeperator = New System.Windows.Forms.MenuStrip
        Me.lblDimensions = New System.Windows.Forms.Label
        Me.ContextMenuCommands = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CommandsCompareToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CommandsFindIdenticalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuClear = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AdvancedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolTipContextDeviceButton = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTipRCCommand = New System.Windows.Forms.ToolTip(Me.components)
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.TableLayoutPanel15 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel16 = New System.Windows.Forms.TableLayoutPanel
        Me.Label23 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.TableLayoutPanel17 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown
        Me.RichTextBox3 = New System.Windows.Forms.RichTextBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btnApplyConfiguration = New System.Windows.Forms.Button
        Me.Test1 = New System.Windows.Forms.Button
        Me.lblTest1 = New System.Windows.Forms.Label
        Me.TableLayoutPanel19 = New System.Windows.Forms.TableLayoutPanel
        Me.Label21 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.TableLayoutPanel21 = New System.Windows.Forms.TableLayoutPanel
        Me.Label22 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Label30 = New System.Windows.Forms.Label
        Me.ContextMenuButtonColor = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuBtnColorRed = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuBtnColorYellow = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuBtnColorGreen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuBtnColorCyan = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuBtnColorBlue = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuBtnColorMagenta = New System.Windows.Forms.ToolStripMenuItem
        Me.TableLayoutPanel25 = New System.Windows.Forms.TableLayoutPanel
        Me.Label34 = New System.Windows.Forms.Label
        Me.TableLayoutPanel26 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown3 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown4 = New System.Windows.Forms.NumericUpDown
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.NumericUpDown5 = New System.Windows.Forms.NumericUpDown
        Me.Panel13 = New System.Windows.Forms.Panel
        Me.Label40 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.btnAddMonEvent = New System.Windows.Forms.Button
        Me.btnDeleteMonEvent = New System.Windows.Forms.Button
        Me.pnlDevice.SuspendLayout()
        Me.ContextMenuDeviceButton.SuspendLayout()
        Me.StatusStripMain.SuspendLayout()
        Me.grpRCCommand.SuspendLayout()
        CType(Me.trbDbValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDelay.SuspendLayout()
        Me.mnuMain.SuspendLayout()
        Me.grpResponse.SuspendLayout()
        Me.ContextMenuSpecificResponseFormat.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel20.SuspendLayout()
        Me.TableLayoutPanel22.SuspendLayout()
        Me.TableLayoutPanel23.SuspendLayout()
        Me.tabsDevice.SuspendLayout()
        Me.tabDeviceFrontPanel.SuspendLayout()
        Me.tblDeviceBorderArea.SuspendLayout()
        Me.tblDeviceArea.SuspendLayout()
        Me.pnlScrollDevice.SuspendLayout()
        Me.pnlButtonProps.SuspendLayout()
        Me.TableLayoutPanel10.SuspendLayout()
        Me.TableLayoutPanel12.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.nudToggleStates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        Me.TableLayoutPanel18.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.tabDeviceSpecialMacros.SuspendLayout()
        Me.tblSpecialMacrosParameters.SuspendLayout()
        Me.TableLayoutPanel14.SuspendLayout()
        Me.pnlInactivityTimeout.SuspendLayout()
        CType(Me.nudInactivityTimeoutHours, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudInactivityTimeoutMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudInactivityTimeoutSeconds, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDigitalIn.SuspendLayout()
        CType(Me.nudDigitalInLHLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDigitalInHLLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCustomMacro.SuspendLayout()
        Me.tabDeviceRC4_1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDeviceRC4_2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDeviceMonitorEvents.SuspendLayout()
        Me.TableLayoutPanel27.SuspendLayout()
        Me.TableLayoutPanel28.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.pnlMacroPane.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.tblToggleButtons.SuspendLayout()
        Me.tblAdvancedPanels.SuspendLayout()
        Me.pnlAdvanced.SuspendLayout()
        Me.tblAdvancedControls.SuspendLayout()
        Me.grpButtonLighting.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.TableLayoutPanel11.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel9.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TableLayoutPanel13.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.pnlDevicePane.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.ContextMenuCommands.SuspendLayout()
        Me.ContextMenuClear.SuspendLayout()
        Me.TableLayoutPanel15.SuspendLayout()
        Me.TableLayoutPanel16.SuspendLayout()
        Me.Panel8.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel19.SuspendLayout()
        Me.TableLayoutPanel21.SuspendLayout()
        Me.ContextMenuButtonColor.SuspendLayout()
        Me.TableLayoutPanel25.SuspendLayout()
        Me.TableLayoutPanel26.SuspendLayout()
        Me.Panel11.SuspendLayout()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel12.SuspendLayout()
        CType(Me.NumericUpDown5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel13.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlDevice
        '
        Me.pnlDevice.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlDevice.BackColor = System.Drawing.Color.DimGray
        Me.pnlDevice.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlDevice.Controls.Add(Me.tblDevice)
        Me.pnlDevice.Location = New System.Drawing.Point(5, 7)
        Me.pnlDevice.Name = "pnlDevice"
        Me.pnlDevice.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlDevice.Size = New System.Drawing.Size(91, 42)
        Me.pnlDevice.TabIndex = 0
        '
        'tblDevice
        '
        Me.tblDevice.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tblDevice.ColumnCount = 1
        Me.tblDevice.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblDevice.Location = New System.Drawing.Point(-2, -2)
        Me.tblDevice.Name = "tblDevice"
        Me.tblDevice.RowCount = 1
        Me.tblDevice.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tblDevice.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tblDevice.Size = New System.Drawing.Size(64, 27)
        Me.tblDevice.TabIndex = 34
        '
        'ContextMenuDeviceButton
        '
        Me.ContextMenuDeviceButton.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.ClearToolStripMenuItem, Me.ToolStripSeparator10, Me.SwapButtonMenuItem, Me.SwapLabelMenuItem, Me.ToolStripSeparator9, Me.TestButtonToolStripMenuItem, Me.ChangeColorToolStripMenuItem})
        Me.ContextMenuDeviceButton.Name = "ContextMenuStrip1"
        Me.ContextMenuDeviceButton.ShowImageMargin = False
        Me.ContextMenuDeviceButton.Size = New System.Drawing.Size(121, 170)
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.CopyToolStripMenuItem.Text = "Copy Button"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.PasteToolStripMenuItem.Text = "Paste Button"
        '
        'ClearToolStripMenuItem
        '
        Me.ClearToolStripMenuItem.Name = "ClearToolStripMenuItem"
        Me.ClearToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.ClearToolStripMenuItem.Text = "Clear Button"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(117, 6)
        '
        'SwapButtonMenuItem
        '
        Me.SwapButtonMenuItem.Name = "SwapButtonMenuItem"
        Me.SwapButtonMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.SwapButtonMenuItem.Text = "Swap Buttons"
        Me.SwapButtonMenuItem.ToolTipText = "Swap Buttons (Macro and Label)"
        '
        'SwapLabelMenuItem
        '
        Me.SwapLabelMenuItem.Name = "SwapLabelMenuItem"
        Me.SwapLabelMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.SwapLabelMenuItem.Text = "Swap Labels"
        Me.SwapLabelMenuItem.ToolTipText = "Swap Labels (Label only)"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(117, 6)
        '
        'TestButtonToolStripMenuItem
        '
        Me.TestButtonToolStripMenuItem.Name = "TestButtonToolStripMenuItem"
        Me.TestButtonToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.TestButtonToolStripMenuItem.Text = "Test (activate)"
        Me.TestButtonToolStripMenuItem.Visible = False
        '
        'ChangeColorToolStripMenuItem
        '
        Me.ChangeColorToolStripMenuItem.Name = "ChangeColorToolStripMenuItem"
        Me.ChangeColorToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.ChangeColorToolStripMenuItem.Text = "Change Color"
        Me.ChangeColorToolStripMenuItem.Visible = False
        '
        'StatusStripMain
        '
        Me.StatusStripMain.AutoSize = False
        Me.StatusStripMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel, Me.StatusProgressBar})
        Me.StatusStripMain.Location = New System.Drawing.Point(0, 901)
        Me.StatusStripMain.Name = "StatusStripMain"
        Me.StatusStripMain.Size = New System.Drawing.Size(1068, 20)
        Me.StatusStripMain.SizingGrip = False
        Me.StatusStripMain.TabIndex = 5
        Me.StatusStripMain.Text = "StatusStrip1"
        '
        'StatusLabel
        '
        Me.StatusLabel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(38, 15)
        Me.StatusLabel.Text = "Ready"
        '
        'StatusProgressBar
        '
        Me.StatusProgressBar.MarqueeAnimationSpeed = 50
        Me.StatusProgressBar.Name = "StatusProgressBar"
        Me.StatusProgressBar.Size = New System.Drawing.Size(100, 14)
        Me.StatusProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.StatusProgressBar.Visible = False
        '
        'lstCommands
        '
        Me.lstCommands.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lstCommands.FormattingEnabled = True
        Me.lstCommands.ItemHeight = 14
        Me.lstCommands.Location = New System.Drawing.Point(3, 21)
        Me.lstCommands.Name = "lstCommands"
        Me.lstCommands.Size = New System.Drawing.Size(413, 116)
        Me.lstCommands.TabIndex = 0
        '
        'grpRCCommand
        '
        Me.grpRCCommand.Controls.Add(Me.lblCommandBytes)
        Me.grpRCCommand.Controls.Add(Me.rchCommandBytes)
        Me.grpRCCommand.Controls.Add(Me.lblDirection)
        Me.grpRCCommand.Controls.Add(Me.cmbxDirection)
        Me.grpRCCommand.Controls.Add(Me.lblDbValue)
        Me.grpRCCommand.Controls.Add(Me.trbDbValue)
        Me.grpRCCommand.Controls.Add(Me.lblStage)
        Me.grpRCCommand.Controls.Add(Me.cmbxStage)
        Me.grpRCCommand.Controls.Add(Me.lblRevisionsList)
        Me.grpRCCommand.Controls.Add(Me.cmbxRevisions)
        Me.grpRCCommand.Controls.Add(Me.txtCommandDescription)
        Me.grpRCCommand.Controls.Add(Me.cmbxVendors)
        Me.grpRCCommand.Controls.Add(Me.cmbxPorts)
        Me.grpRCCommand.Controls.Add(Me.Label4)
        Me.grpRCCommand.Controls.Add(Me.lblDriverCommandsList)
        Me.grpRCCommand.Controls.Add(Me.lblDevicesList)
        Me.grpRCCommand.Controls.Add(Me.lblVendorsList)
        Me.grpRCCommand.Controls.Add(Me.Label6)
        Me.grpRCCommand.Controls.Add(Me.cmbxCommands)
        Me.grpRCCommand.Controls.Add(Me.cmbxDevices)
        Me.grpRCCommand.Location = New System.Drawing.Point(8, 218)
        Me.grpRCCommand.Name = "grpRCCommand"
        Me.grpRCCommand.Size = New System.Drawing.Size(528, 175)
        Me.grpRCCommand.TabIndex = 1
        Me.grpRCCommand.TabStop = False
        Me.grpRCCommand.Text = "RC command"
        '
        'lblDirection
        '
        Me.lblDirection.AutoSize = True
        Me.lblDirection.Location = New System.Drawing.Point(260, 90)
        Me.lblDirection.Name = "lblDirection"
        Me.lblDirection.Size = New System.Drawing.Size(49, 13)
        Me.lblDirection.TabIndex = 38
        Me.lblDirection.Text = "Direction"
        Me.lblDirection.Visible = False
        '
        'cmbxDirection
        '
        Me.cmbxDirection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbxDirection.DropDownWidth = 150
        Me.cmbxDirection.FormattingEnabled = True
        Me.cmbxDirection.Items.AddRange(New Object() {" - (Decrease)", "+ (Increase)"})
        Me.cmbxDirection.Location = New System.Drawing.Point(263, 110)
        Me.cmbxDirection.Name = "cmbxDirection"
        Me.cmbxDirection.Size = New System.Drawing.Size(120, 21)
        Me.cmbxDirection.Sorted = True
        Me.cmbxDirection.TabIndex = 37
        Me.cmbxDirection.Visible = False
        '
        'lblDbValue
        '
        Me.lblDbValue.AutoSize = True
        Me.lblDbValue.Location = New System.Drawing.Point(274, 110)
        Me.lblDbValue.Name = "lblDbValue"
        Me.lblDbValue.Size = New System.Drawing.Size(34, 13)
        Me.lblDbValue.TabIndex = 36
        Me.lblDbValue.Text = "Value"
        Me.lblDbValue.Visible = False
        '
        'trbDbValue
        '
        Me.trbDbValue.LargeChange = 1
        Me.trbDbValue.Location = New System.Drawing.Point(209, 133)
        Me.trbDbValue.Maximum = 15
        Me.trbDbValue.Minimum = -80
        Me.trbDbValue.Name = "trbDbValue"
        Me.trbDbValue.Size = New System.Drawing.Size(301, 45)
        Me.trbDbValue.TabIndex = 35
        Me.trbDbValue.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.trbDbValue.Visible = False
        '
        'lblStage
        '
        Me.lblStage.AutoSize = True
        Me.lblStage.Location = New System.Drawing.Point(386, 90)
        Me.lblStage.Name = "lblStage"
        Me.lblStage.Size = New System.Drawing.Size(35, 13)
        Me.lblStage.TabIndex = 40
        Me.lblStage.Text = "Stage"
        Me.lblStage.Visible = False
        '
        'cmbxStage
        '
        Me.cmbxStage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbxStage.DropDownWidth = 150
        Me.cmbxStage.FormattingEnabled = True
        Me.cmbxStage.Items.AddRange(New Object() {"Input gain", "Mixer", "Channel volume", "Output gain"})
        Me.cmbxStage.Location = New System.Drawing.Point(389, 110)
        Me.cmbxStage.Name = "cmbxStage"
        Me.cmbxStage.Size = New System.Drawing.Size(121, 21)
        Me.cmbxStage.TabIndex = 39
        Me.cmbxStage.Visible = False
        '
        'lblRevisionsList
        '
        Me.lblRevisionsList.AutoSize = True
        Me.lblRevisionsList.Location = New System.Drawing.Point(260, 50)
        Me.lblRevisionsList.Name = "lblRevisionsList"
        Me.lblRevisionsList.Size = New System.Drawing.Size(48, 13)
        Me.lblRevisionsList.TabIndex = 32
        Me.lblRevisionsList.Text = "Revision"
        '
        'cmbxRevisions
        '
        Me.cmbxRevisions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbxRevisions.DropDownWidth = 150
        Me.cmbxRevisions.FormattingEnabled = True
        Me.cmbxRevisions.Location = New System.Drawing.Point(263, 66)
        Me.cmbxRevisions.Name = "cmbxRevisions"
        Me.cmbxRevisions.Size = New System.Drawing.Size(120, 21)
        Me.cmbxRevisions.Sorted = True
        Me.cmbxRevisions.TabIndex = 4
        '
        'txtCommandDescription
        '
        Me.txtCommandDescription.Location = New System.Drawing.Point(72, 23)
        Me.txtCommandDescription.MaxLength = 25
        Me.txtCommandDescription.Name = "txtCommandDescription"
        Me.txtCommandDescription.Size = New System.Drawing.Size(287, 20)
        Me.txtCommandDescription.TabIndex = 0
        '
        'cmbxVendors
        '
        Me.cmbxVendors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbxVendors.DropDownWidth = 150
        Me.cmbxVendors.FormattingEnabled = True
        Me.cmbxVendors.Location = New System.Drawing.Point(11, 66)
        Me.cmbxVendors.Name = "cmbxVendors"
        Me.cmbxVendors.Size = New System.Drawing.Size(120, 21)
        Me.cmbxVendors.Sorted = True
        Me.cmbxVendors.TabIndex = 2
        '
        'cmbxPorts
        '
        Me.cmbxPorts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbxPorts.FormattingEnabled = True
        Me.cmbxPorts.Location = New System.Drawing.Point(363, 23)
        Me.cmbxPorts.Name = "cmbxPorts"
        Me.cmbxPorts.Size = New System.Drawing.Size(146, 21)
        Me.cmbxPorts.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(360, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(26, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Port"
        '
        'lblDriverCommandsList
        '
        Me.lblDriverCommandsList.AutoSize = True
        Me.lblDriverCommandsList.Location = New System.Drawing.Point(386, 50)
        Me.lblDriverCommandsList.Name = "lblDriverCommandsList"
        Me.lblDriverCommandsList.Size = New System.Drawing.Size(84, 13)
        Me.lblDriverCommandsList.TabIndex = 3
        Me.lblDriverCommandsList.Text = "Driver command"
        '
        'lblDevicesList
        '
        Me.lblDevicesList.AutoSize = True
        Me.lblDevicesList.Location = New System.Drawing.Point(134, 50)
        Me.lblDevicesList.Name = "lblDevicesList"
        Me.lblDevicesList.Size = New System.Drawing.Size(41, 13)
        Me.lblDevicesList.TabIndex = 3
        Me.lblDevicesList.Text = "Device"
        '
        'lblVendorsList
        '
        Me.lblVendorsList.AutoSize = True
        Me.lblVendorsList.Location = New System.Drawing.Point(8, 50)
        Me.lblVendorsList.Name = "lblVendorsList"
        Me.lblVendorsList.Size = New System.Drawing.Size(41, 13)
        Me.lblVendorsList.TabIndex = 3
        Me.lblVendorsList.Text = "Vendor"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 26)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 13)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "Description"
        '
        'cmbxCommands
        '
        Me.cmbxCommands.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbxCommands.DropDownWidth = 180
        Me.cmbxCommands.FormattingEnabled = True
        Me.cmbxCommands.Location = New System.Drawing.Point(389, 66)
        Me.cmbxCommands.Name = "cmbxCommands"
        Me.cmbxCommands.Size = New System.Drawing.Size(120, 21)
        Me.cmbxCommands.Sorted = True
        Me.cmbxCommands.TabIndex = 5
        '
        'cmbxDevices
        '
        Me.cmbxDevices.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbxDevices.DropDownWidth = 150
        Me.cmbxDevices.FormattingEnabled = True
        Me.cmbxDevices.Location = New System.Drawing.Point(137, 66)
        Me.cmbxDevices.Name = "cmbxDevices"
        Me.cmbxDevices.Size = New System.Drawing.Size(120, 21)
        Me.cmbxDevices.Sorted = True
        Me.cmbxDevices.TabIndex = 3
        '
        'lblChannelList
        '
        Me.lblChannelList.AutoSize = True
        Me.lblChannelList.Location = New System.Drawing.Point(166, 696)
        Me.lblChannelList.Name = "lblChannelList"
        Me.lblChannelList.Size = New System.Drawing.Size(40, 13)
        Me.lblChannelList.TabIndex = 34
        Me.lblChannelList.Text = "Chanel"
        Me.lblChannelList.Visible = False
        '
        'cmbxChannelList
        '
        Me.cmbxChannelList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbxChannelList.DropDownWidth = 150
        Me.cmbxChannelList.FormattingEnabled = True
        Me.cmbxChannelList.Location = New System.Drawing.Point(168, 714)
        Me.cmbxChannelList.Name = "cmbxChannelList"
        Me.cmbxChannelList.Size = New System.Drawing.Size(120, 21)
        Me.cmbxChannelList.Sorted = True
        Me.cmbxChannelList.TabIndex = 33
        Me.cmbxChannelList.Visible = False
        '
        'rchCommandBytes
        '
        Me.rchCommandBytes.BackColor = System.Drawing.SystemColors.MenuBar
        Me.rchCommandBytes.Location = New System.Drawing.Point(8, 150)
        Me.rchCommandBytes.MaxLength = 8
        Me.rchCommandBytes.Multiline = False
        Me.rchCommandBytes.Name = "rchCommandBytes"
        Me.rchCommandBytes.Size = New System.Drawing.Size(498, 21)
        Me.rchCommandBytes.TabIndex = 6
        Me.rchCommandBytes.TabStop = False
        Me.rchCommandBytes.Text = ""
        Me.rchCommandBytes.WordWrap = False
        '
        'lblCommandBytes
        '
        Me.lblCommandBytes.AutoSize = True
        Me.lblCommandBytes.Location = New System.Drawing.Point(6, 136)
        Me.lblCommandBytes.Name = "lblCommandBytes"
        Me.lblCommandBytes.Size = New System.Drawing.Size(112, 13)
        Me.lblCommandBytes.TabIndex = 3
        Me.lblCommandBytes.Text = "Driver command bytes"
        '
        'btnDuplicate
        '
        Me.btnDuplicate.BackColor = System.Drawing.SystemColors.Control
        Me.btnDuplicate.Enabled = False
        Me.btnDuplicate.Location = New System.Drawing.Point(66, 141)
        Me.btnDuplicate.Name = "btnDuplicate"
        Me.btnDuplicate.Size = New System.Drawing.Size(60, 23)
        Me.btnDuplicate.TabIndex = 2
        Me.btnDuplicate.Text = "Duplicate"
        Me.btnDuplicate.UseVisualStyleBackColor = False
        '
        'grpDelay
        '
        Me.grpDelay.Controls.Add(Me.rbnDelayMilliseconds)
        Me.grpDelay.Controls.Add(Me.txtDelay)
        Me.grpDelay.Controls.Add(Me.rbnDelaySeconds)
        Me.grpDelay.Location = New System.Drawing.Point(390, 3)
        Me.grpDelay.Name = "grpDelay"
        Me.grpDelay.Size = New System.Drawing.Size(141, 50)
        Me.grpDelay.TabIndex = 0
        Me.grpDelay.TabStop = False
        Me.grpDelay.Text = "Delay after command"
        '
        'rbnDelayMilliseconds
        '
        Me.rbnDelayMilliseconds.AutoSize = True
        Me.rbnDelayMilliseconds.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.rbnDelayMilliseconds.Location = New System.Drawing.Point(59, 31)
        Me.rbnDelayMilliseconds.Margin = New System.Windows.Forms.Padding(0)
        Me.rbnDelayMilliseconds.Name = "rbnDelayMilliseconds"
        Me.rbnDelayMilliseconds.Size = New System.Drawing.Size(75, 16)
        Me.rbnDelayMilliseconds.TabIndex = 2
        Me.rbnDelayMilliseconds.TabStop = True
        Me.rbnDelayMilliseconds.Text = "Milliseconds"
        Me.rbnDelayMilliseconds.UseVisualStyleBackColor = True
        '
        'txtDelay
        '
        Me.txtDelay.Location = New System.Drawing.Point(6, 21)
        Me.txtDelay.MaxLength = 6
        Me.txtDelay.Name = "txtDelay"
        Me.txtDelay.Size = New System.Drawing.Size(43, 20)
        Me.txtDelay.TabIndex = 0
        Me.txtDelay.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'rbnDelaySeconds
        '
        Me.rbnDelaySeconds.AutoSize = True
        Me.rbnDelaySeconds.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.rbnDelaySeconds.Location = New System.Drawing.Point(59, 16)
        Me.rbnDelaySeconds.Margin = New System.Windows.Forms.Padding(0)
        Me.rbnDelaySeconds.Name = "rbnDelaySeconds"
        Me.rbnDelaySeconds.Size = New System.Drawing.Size(59, 16)
        Me.rbnDelaySeconds.TabIndex = 1
        Me.rbnDelaySeconds.TabStop = True
        Me.rbnDelaySeconds.Text = "Seconds"
        Me.rbnDelaySeconds.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.SystemColors.Control
        Me.btnDelete.Enabled = False
        Me.btnDelete.Location = New System.Drawing.Point(129, 141)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(60, 23)
        Me.btnDelete.TabIndex = 3
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'btnAssign
        '
        Me.btnAssign.BackColor = System.Drawing.SystemColors.Control
        Me.btnAssign.Location = New System.Drawing.Point(13, 33)
        Me.btnAssign.Name = "btnAssign"
        Me.btnAssign.Size = New System.Drawing.Size(121, 23)
        Me.btnAssign.TabIndex = 0
        Me.btnAssign.Text = "Assign to Device"
        Me.btnAssign.UseVisualStyleBackColor = False
        Me.btnAssign.Visible = False
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.ConfigurationToolStripMenuItem, Me.DeviceToolStripMenuItem, Me.HelpToolStripMenuItem, Me.DebugToolStripMenuItem1, Me.DebugToolStripMenuItem})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(1068, 24)
        Me.mnuMain.TabIndex = 20
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewProjectToolStripMenuItem, Me.NewConfigToolStripMenuItem, Me.ToolStripSeparator5, Me.LoadProjectToolStripMenuItem, Me.SaveToolStripMenuItem1, Me.SaveProjectFileToolStripMenuItem, Me.SaveToolStripMenuItem, Me.LoadToolStripMenuItem, Me.AToolStripMenuItem, Me.ManageDriversToolStripMenuItem, Me.SetWorkingDirectoryToolStripMenuItem, Me.ToolStripSeparator1, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'NewProjectToolStripMenuItem
        '
        Me.NewProjectToolStripMenuItem.Name = "NewProjectToolStripMenuItem"
        Me.NewProjectToolStripMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.NewProjectToolStripMenuItem.Text = "New Project"
        '
        'NewConfigToolStripMenuItem
        '
        Me.NewConfigToolStripMenuItem.Name = "NewConfigToolStripMenuItem"
        Me.NewConfigToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NewConfigToolStripMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.NewConfigToolStripMenuItem.Text = "&New Configuration"
        Me.NewConfigToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(213, 6)
        '
        'LoadProjectToolStripMenuItem
        '
        Me.LoadProjectToolStripMenuItem.Name = "LoadProjectToolStripMenuItem"
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
    End Sub

End Class
