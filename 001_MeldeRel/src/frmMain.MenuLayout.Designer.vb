Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        '
        'LoadProjectToolStripMenuItem
        '
        Me.LoadProjectToolStripMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.LoadProjectToolStripMenuItem.Text = "Open Project"
        '
        'SaveToolStripMenuItem1
        '
        Me.SaveToolStripMenuItem1.Name = "SaveToolStripMenuItem1"
        Me.SaveToolStripMenuItem1.Size = New System.Drawing.Size(216, 22)
        Me.SaveToolStripMenuItem1.Text = "Save Project"
        '
        'SaveProjectFileToolStripMenuItem
        '
        Me.SaveProjectFileToolStripMenuItem.Name = "SaveProjectFileToolStripMenuItem"
        Me.SaveProjectFileToolStripMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.SaveProjectFileToolStripMenuItem.Text = "Save As Project"
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.SaveToolStripMenuItem.Text = "&Save Configuration..."
        Me.SaveToolStripMenuItem.Visible = False
        '
        'LoadToolStripMenuItem
        '
        Me.LoadToolStripMenuItem.Name = "LoadToolStripMenuItem"
        Me.LoadToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.LoadToolStripMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.LoadToolStripMenuItem.Text = "&Load Configuration..."
        '
        'AToolStripMenuItem
        '
        Me.AToolStripMenuItem.Name = "AToolStripMenuItem"
        Me.AToolStripMenuItem.Size = New System.Drawing.Size(213, 6)
        '
        'ManageDriversToolStripMenuItem
        '
        Me.ManageDriversToolStripMenuItem.Name = "ManageDriversToolStripMenuItem"
        Me.ManageDriversToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.ManageDriversToolStripMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.ManageDriversToolStripMenuItem.Text = "&Driver Manager..."
        '
        'SetWorkingDirectoryToolStripMenuItem
        '
        Me.SetWorkingDirectoryToolStripMenuItem.Name = "SetWorkingDirectoryToolStripMenuItem"
        Me.SetWorkingDirectoryToolStripMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.SetWorkingDirectoryToolStripMenuItem.Text = "Change &Working Directory..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(213, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyMacroToolStripMenuItem, Me.PasteMacroToolStripMenuItem, Me.ClearMacroToolStripMenuItem, Me.ToolStripSeparator2, Me.ClearButtonLabelsToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.EditToolStripMenuItem.Text = "&Edit"
        '
        'CopyMacroToolStripMenuItem
        '
        Me.CopyMacroToolStripMenuItem.Name = "CopyMacroToolStripMenuItem"
        Me.CopyMacroToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyMacroToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.CopyMacroToolStripMenuItem.Text = "&Copy Macro"
        '
        'PasteMacroToolStripMenuItem
        '
        Me.PasteMacroToolStripMenuItem.Name = "PasteMacroToolStripMenuItem"
        Me.PasteMacroToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.PasteMacroToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.PasteMacroToolStripMenuItem.Text = "&Paste Macro"
        '
        'ClearMacroToolStripMenuItem
        '
        Me.ClearMacroToolStripMenuItem.Name = "ClearMacroToolStripMenuItem"
        Me.ClearMacroToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.ClearMacroToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.ClearMacroToolStripMenuItem.Text = "Clear &Macro"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(198, 6)
        '
        'ClearButtonLabelsToolStripMenuItem
        '
        Me.ClearButtonLabelsToolStripMenuItem.Name = "ClearButtonLabelsToolStripMenuItem"
        Me.ClearButtonLabelsToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.ClearButtonLabelsToolStripMenuItem.Text = "Clear &Button Labels"
        '
        'ConfigurationToolStripMenuItem
        '
        Me.ConfigurationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PortMappingsToolStripMenuItem, Me.ToolStripSeparator12, Me.ShowDelayToolStripMenuItem, Me.ShowButtonLightingToolStripMenuItem, Me.ShowResponseQueryingToolStripMenuItem, Me.VolumeControlPropertiesToolStripMenuItem, Me.ToolStripMenuItem2})
        Me.ConfigurationToolStripMenuItem.Name = "ConfigurationToolStripMenuItem"
        Me.ConfigurationToolStripMenuItem.Size = New System.Drawing.Size(84, 20)
        Me.ConfigurationToolStripMenuItem.Text = "&Configuration"
        '
        'PortMappingsToolStripMenuItem
        '
        Me.PortMappingsToolStripMenuItem.Name = "PortMappingsToolStripMenuItem"
        Me.PortMappingsToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.PortMappingsToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.PortMappingsToolStripMenuItem.Text = "&Port Manager..."
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(264, 6)
        '
        'ShowDelayToolStripMenuItem
        '
        Me.ShowDelayToolStripMenuItem.CheckOnClick = True
        Me.ShowDelayToolStripMenuItem.Name = "ShowDelayToolStripMenuItem"
        Me.ShowDelayToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.ShowDelayToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.ShowDelayToolStripMenuItem.Text = "Show &Delay"
        '
        'ShowButtonLightingToolStripMenuItem
        '
        Me.ShowButtonLightingToolStripMenuItem.CheckOnClick = True
        Me.ShowButtonLightingToolStripMenuItem.Name = "ShowButtonLightingToolStripMenuItem"
        Me.ShowButtonLightingToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.ShowButtonLightingToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.ShowButtonLightingToolStripMenuItem.Text = "Show Button &Lighting"
        '
        'ShowResponseQueryingToolStripMenuItem
        '
        Me.ShowResponseQueryingToolStripMenuItem.CheckOnClick = True
        Me.ShowResponseQueryingToolStripMenuItem.Name = "ShowResponseQueryingToolStripMenuItem"
        Me.ShowResponseQueryingToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.ShowResponseQueryingToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.ShowResponseQueryingToolStripMenuItem.Text = "Show Response &Querying"
        Me.ShowResponseQueryingToolStripMenuItem.Visible = False
        '
        'VolumeControlPropertiesToolStripMenuItem
        '
        Me.VolumeControlPropertiesToolStripMenuItem.Name = "VolumeControlPropertiesToolStripMenuItem"
        Me.VolumeControlPropertiesToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.VolumeControlPropertiesToolStripMenuItem.Text = "Volume Control Properties"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(267, 22)
        Me.ToolStripMenuItem2.Text = "Web Settings"
        '
        'DeviceToolStripMenuItem
        '
        Me.DeviceToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DiscoverToolStripMenuItem, Me.AToolStripMenuItem2, Me.ConnectToolStripMenuItem1, Me.DisconnectToolStripMenuItem1, Me.ToolStripSeparator11, Me.SetDeviceDetailsToolStripMenuItem, Me.AudioTollStrip, Me.ToolStripSeparator3, Me.AssignConfigurationToolStripMenuItem, Me.ReadConfigurationToolStripMenuItem, Me.ToolStripSeparator4, Me.LockPanelToolStripMenuItem, Me.UnlockPanelToolStripMenuItem, Me.LoadFWToolStripMenuItem, Me.MasterDeviceToolStripMenuItem, Me.SchedulingToolStripMenuItem, Me.DeviceFormatToolStripMenuItem})
        Me.DeviceToolStripMenuItem.Name = "DeviceToolStripMenuItem"
        Me.DeviceToolStripMenuItem.Size = New System.Drawing.Size(51, 20)
        Me.DeviceToolStripMenuItem.Text = "&Device"
        '
        'DiscoverToolStripMenuItem
        '
        Me.DiscoverToolStripMenuItem.Name = "DiscoverToolStripMenuItem"
        Me.DiscoverToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.DiscoverToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.DiscoverToolStripMenuItem.Text = "Disco&ver..."
        Me.DiscoverToolStripMenuItem.Visible = False
        '
        'AToolStripMenuItem2
        '
        Me.AToolStripMenuItem2.Name = "AToolStripMenuItem2"
        Me.AToolStripMenuItem2.Size = New System.Drawing.Size(199, 6)
        Me.AToolStripMenuItem2.Visible = False
        '
        'ConnectToolStripMenuItem1
        '
        Me.ConnectToolStripMenuItem1.Name = "ConnectToolStripMenuItem1"
        Me.ConnectToolStripMenuItem1.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.ConnectToolStripMenuItem1.Size = New System.Drawing.Size(202, 22)
        Me.ConnectToolStripMenuItem1.Text = "&Connect..."
        '
        'DisconnectToolStripMenuItem1
        '
        Me.DisconnectToolStripMenuItem1.Name = "DisconnectToolStripMenuItem1"
        Me.DisconnectToolStripMenuItem1.Size = New System.Drawing.Size(202, 22)
        Me.DisconnectToolStripMenuItem1.Text = "&Disconnect"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(199, 6)
        '
        'SetDeviceDetailsToolStripMenuItem
        '
        Me.SetDeviceDetailsToolStripMenuItem.Name = "SetDeviceDetailsToolStripMenuItem"
        Me.SetDeviceDetailsToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.SetDeviceDetailsToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.SetDeviceDetailsToolStripMenuItem.Text = "&Properties..."
        '
        'AudioTollStrip
        '
        Me.AudioTollStrip.Enabled = False
        Me.AudioTollStrip.Name = "AudioTollStrip"
        Me.AudioTollStrip.Size = New System.Drawing.Size(202, 22)
        Me.AudioTollStrip.Text = "Audio..."
        Me.AudioTollStrip.Visible = False
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(199, 6)
        '
        'AssignConfigurationToolStripMenuItem
        '
        Me.AssignConfigurationToolStripMenuItem.Name = "AssignConfigurationToolStripMenuItem"
        Me.AssignConfigurationToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.AssignConfigurationToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.AssignConfigurationToolStripMenuItem.Text = "&Write Configuration"
        '
        'ReadConfigurationToolStripMenuItem
        '
        Me.ReadConfigurationToolStripMenuItem.Name = "ReadConfigurationToolStripMenuItem"
        Me.ReadConfigurationToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.ReadConfigurationToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.ReadConfigurationToolStripMenuItem.Text = "&Read Configuration"
        Me.ReadConfigurationToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(199, 6)
        '
        'LockPanelToolStripMenuItem
        '
        Me.LockPanelToolStripMenuItem.Name = "LockPanelToolStripMenuItem"
        Me.LockPanelToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.LockPanelToolStripMenuItem.Text = "&Lock Panel"
        Me.LockPanelToolStripMenuItem.Visible = False
        '
        'UnlockPanelToolStripMenuItem
        '
        Me.UnlockPanelToolStripMenuItem.Name = "UnlockPanelToolStripMenuItem"
        Me.UnlockPanelToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.UnlockPanelToolStripMenuItem.Text = "&Unlock Panel"
        Me.UnlockPanelToolStripMenuItem.Visible = False
        '
        'LoadFWToolStripMenuItem
        '
        Me.LoadFWToolStripMenuItem.Name = "LoadFWToolStripMenuItem"
        Me.LoadFWToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.LoadFWToolStripMenuItem.Text = "Load Firmware"
        '
        'MasterDeviceToolStripMenuItem
        '
        Me.MasterDeviceToolStripMenuItem.Enabled = False
        Me.MasterDeviceToolStripMenuItem.Name = "MasterDeviceToolStripMenuItem"
        Me.MasterDeviceToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.MasterDeviceToolStripMenuItem.Text = "Set As Slave"
        '
        'SchedulingToolStripMenuItem
        '
        Me.SchedulingToolStripMenuItem.Name = "SchedulingToolStripMenuItem"
        Me.SchedulingToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.SchedulingToolStripMenuItem.Text = "Scheduling"
        '
        'DeviceFormatToolStripMenuItem
        '
        Me.DeviceFormatToolStripMenuItem.Enabled = False
        Me.DeviceFormatToolStripMenuItem.Name = "DeviceFormatToolStripMenuItem"
        Me.DeviceFormatToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.DeviceFormatToolStripMenuItem.Text = "Clear Device Configuration"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CheckForUpdatesToolStripMenuItem, Me.ToolStripSeparator8, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'CheckForUpdatesToolStripMenuItem
        '
        Me.CheckForUpdatesToolStripMenuItem.Name = "CheckForUpdatesToolStripMenuItem"
        Me.CheckForUpdatesToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.CheckForUpdatesToolStripMenuItem.Text = "Check for &Updates"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(238, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.AboutToolStripMenuItem.Text = "&About Telvilor RC-SV Configuration"
        '
        'DebugToolStripMenuItem1
        '
        Me.DebugToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FactorySettingsToolStripMenuItem, Me.ReadFromButtonToolStripMenuItem, Me.SaveScriptFilesToolStripMenuItem, Me.ResetSWVersionToolStripMenuItem, Me.SetVersionLimitationToolStripMenuItem, Me.DisabelFormatCommandToolStripMenuItem, Me.EnabelFormatCommandToolStripMenuItem, Me.SendingWebFilesToolStripMenuItem, Me.SendingSpecialMacoToolStripMenuItem, Me.EnabeldToolStripMenuItem, Me.SendingGLWebPageToDeviceToolStripMenuItem, Me.WebGenratorProccessToolStripMenuItem, Me.ReadConfigurationToolStripMenuItem1, Me.ConfigurationSetupToolStripMenuItem2, Me.WriteConfigurationOnlyToolStripMenuItem})
        Me.DebugToolStripMenuItem1.Name = "DebugToolStripMenuItem1"
        Me.DebugToolStripMenuItem1.Size = New System.Drawing.Size(50, 20)
        Me.DebugToolStripMenuItem1.Text = "Debug"
        Me.DebugToolStripMenuItem1.Visible = False
        '
        'FactorySettingsToolStripMenuItem
        '
        Me.FactorySettingsToolStripMenuItem.Name = "FactorySettingsToolStripMenuItem"
        Me.FactorySettingsToolStripMenuItem.ShortcutKeyDisplayString = ""
        Me.FactorySettingsToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.FactorySettingsToolStripMenuItem.Text = "Show Splash Screen"
        '
        'ReadFromButtonToolStripMenuItem
        '
        Me.ReadFromButtonToolStripMenuItem.Name = "ReadFromButtonToolStripMenuItem"
        Me.ReadFromButtonToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.ReadFromButtonToolStripMenuItem.Text = "Read Button Macro Commands"
        Me.ReadFromButtonToolStripMenuItem.Visible = False
        '
        'SaveScriptFilesToolStripMenuItem
        '
        Me.SaveScriptFilesToolStripMenuItem.Name = "SaveScriptFilesToolStripMenuItem"
        Me.SaveScriptFilesToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.SaveScriptFilesToolStripMenuItem.Text = "Save script files"
        '
        'ResetSWVersionToolStripMenuItem
        '
        Me.ResetSWVersionToolStripMenuItem.Name = "ResetSWVersionToolStripMenuItem"
        Me.ResetSWVersionToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.ResetSWVersionToolStripMenuItem.Text = "Ignore version limitation"
        '
        'SetVersionLimitationToolStripMenuItem
        '
        Me.SetVersionLimitationToolStripMenuItem.Name = "SetVersionLimitationToolStripMenuItem"
        Me.SetVersionLimitationToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.SetVersionLimitationToolStripMenuItem.Text = "Set version limitation"
        '
        'DisabelFormatCommandToolStripMenuItem
        '
        Me.DisabelFormatCommandToolStripMenuItem.Name = "DisabelFormatCommandToolStripMenuItem"
        Me.DisabelFormatCommandToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.DisabelFormatCommandToolStripMenuItem.Text = "DisabelFormatCommand"
        '
        'EnabelFormatCommandToolStripMenuItem
        '
        Me.EnabelFormatCommandToolStripMenuItem.Name = "EnabelFormatCommandToolStripMenuItem"
        Me.EnabelFormatCommandToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.EnabelFormatCommandToolStripMenuItem.Text = "EnabelFormatCommand"
        '
        'SendingWebFilesToolStripMenuItem
        '
        Me.SendingWebFilesToolStripMenuItem.Name = "SendingWebFilesToolStripMenuItem"
        Me.SendingWebFilesToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.SendingWebFilesToolStripMenuItem.Text = "SendingWebFiles"
        '
        'SendingSpecialMacoToolStripMenuItem
        '
        Me.SendingSpecialMacoToolStripMenuItem.Name = "SendingSpecialMacoToolStripMenuItem"
        Me.SendingSpecialMacoToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.SendingSpecialMacoToolStripMenuItem.Text = "SendingSpecialMaco"
        '
        'EnabeldToolStripMenuItem
        '
        Me.EnabeldToolStripMenuItem.CheckOnClick = True
        Me.EnabeldToolStripMenuItem.Name = "EnabeldToolStripMenuItem"
        Me.EnabeldToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.EnabeldToolStripMenuItem.Text = "Enabled Advanced Featuers"
        '
        'SendingGLWebPageToDeviceToolStripMenuItem
        '
        Me.SendingGLWebPageToDeviceToolStripMenuItem.Name = "SendingGLWebPageToDeviceToolStripMenuItem"
        Me.SendingGLWebPageToDeviceToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.SendingGLWebPageToDeviceToolStripMenuItem.Text = "Sending GL Web Pages To Device"
        '
        'WebGenratorProccessToolStripMenuItem
        '
        Me.WebGenratorProccessToolStripMenuItem.Name = "WebGenratorProccessToolStripMenuItem"
        Me.WebGenratorProccessToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.WebGenratorProccessToolStripMenuItem.Text = "Web Genrator Proccess"
        '
        'ReadConfigurationToolStripMenuItem1
        '
        Me.ReadConfigurationToolStripMenuItem1.Name = "ReadConfigurationToolStripMenuItem1"
        Me.ReadConfigurationToolStripMenuItem1.Size = New System.Drawing.Size(234, 22)
        Me.ReadConfigurationToolStripMenuItem1.Text = "Read Configuration"
        '
        'ConfigurationSetupToolStripMenuItem2
        '
        Me.ConfigurationSetupToolStripMenuItem2.Name = "ConfigurationSetupToolStripMenuItem2"
        Me.ConfigurationSetupToolStripMenuItem2.Size = New System.Drawing.Size(234, 22)
        Me.ConfigurationSetupToolStripMenuItem2.Text = "Configuration Setup"
        '
        'WriteConfigurationOnlyToolStripMenuItem
        '
        Me.WriteConfigurationOnlyToolStripMenuItem.Name = "WriteConfigurationOnlyToolStripMenuItem"
        Me.WriteConfigurationOnlyToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.WriteConfigurationOnlyToolStripMenuItem.Text = "Write Configuration Only"
        '
        'DebugToolStripMenuItem
        '
        Me.DebugToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FormatConverterToolStripMenuItem, Me.TestWindowToolStripMenuItem, Me.TestWindow2ToolStripMenuItem, Me.ToolStripMenuItem1, Me.TestWindow4ToolStripMenuItem, Me.SetMACToolStripMenuItem, Me.PrintToolStripMenuItem, Me.ImportForeignDriversToolStripMenuItem, Me.UpgradeAppletToolStripMenuItem, Me.DeviceTypeToolStripMenuItem, Me.DriversTreeViewToolStripMenuItem, Me.SiteManagerToolStripMenuItem})
        Me.DebugToolStripMenuItem.Name = "DebugToolStripMenuItem"
        Me.DebugToolStripMenuItem.Size = New System.Drawing.Size(86, 20)
        Me.DebugToolStripMenuItem.Text = "Hidden Debug"
        Me.DebugToolStripMenuItem.Visible = False
        '
        'FormatConverterToolStripMenuItem
        '
        Me.FormatConverterToolStripMenuItem.Name = "FormatConverterToolStripMenuItem"
        Me.FormatConverterToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.FormatConverterToolStripMenuItem.Text = "&Format Converter"
        Me.FormatConverterToolStripMenuItem.Visible = False
        '
        'TestWindowToolStripMenuItem
        '
        Me.TestWindowToolStripMenuItem.Name = "TestWindowToolStripMenuItem"
        Me.TestWindowToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.TestWindowToolStripMenuItem.Text = "Test Window"
        '
        'TestWindow2ToolStripMenuItem
        '
        Me.TestWindow2ToolStripMenuItem.Name = "TestWindow2ToolStripMenuItem"
        Me.TestWindow2ToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.TestWindow2ToolStripMenuItem.Text = "Test Window 2"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(182, 22)
        Me.ToolStripMenuItem1.Text = "Test Window 3"
        '
        'TestWindow4ToolStripMenuItem
        '
        Me.TestWindow4ToolStripMenuItem.Name = "TestWindow4ToolStripMenuItem"
        Me.TestWindow4ToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.TestWindow4ToolStripMenuItem.Text = "Test Window 4"
        '
        'SetMACToolStripMenuItem
        '
        Me.SetMACToolStripMenuItem.Name = "SetMACToolStripMenuItem"
        Me.SetMACToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.SetMACToolStripMenuItem.Text = "Set MAC"
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.PrintToolStripMenuItem.Text = "Print..."
        '
        'ImportForeignDriversToolStripMenuItem
        '
        Me.ImportForeignDriversToolStripMenuItem.Name = "ImportForeignDriversToolStripMenuItem"
        Me.ImportForeignDriversToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.ImportForeignDriversToolStripMenuItem.Text = "Import Foreign Drivers"
        '
        'UpgradeAppletToolStripMenuItem
        '
        Me.UpgradeAppletToolStripMenuItem.Name = "UpgradeAppletToolStripMenuItem"
        Me.UpgradeAppletToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.UpgradeAppletToolStripMenuItem.Text = "Upgrade Applet"
        '
        'DeviceTypeToolStripMenuItem
        '
        Me.DeviceTypeToolStripMenuItem.Name = "DeviceTypeToolStripMenuItem"
        Me.DeviceTypeToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.DeviceTypeToolStripMenuItem.Text = "Device Type Dialog"
        '
        'DriversTreeViewToolStripMenuItem
        '
        Me.DriversTreeViewToolStripMenuItem.Name = "DriversTreeViewToolStripMenuItem"
        Me.DriversTreeViewToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.DriversTreeViewToolStripMenuItem.Text = "Drivers Tree View"
        '
        'SiteManagerToolStripMenuItem
        '
        Me.SiteManagerToolStripMenuItem.Name = "SiteManagerToolStripMenuItem"
        Me.SiteManagerToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.SiteManagerToolStripMenuItem.Text = "Site Manager"
        '
        'grpResponse
        '
        Me.grpResponse.Controls.Add(Me.btnHelpSpecificResponse)
        Me.grpResponse.Controls.Add(Me.cmbxSpecificResponse)
        Me.grpResponse.Controls.Add(Me.chkSpecificResponse)
        Me.grpResponse.Controls.Add(Me.lblResponseExitCondition)
        Me.grpResponse.Controls.Add(Me.chkWaitForResponse)
        Me.grpResponse.Controls.Add(Me.Label8)
        Me.grpResponse.Controls.Add(Me.txtResponseDelay)
        Me.grpResponse.Controls.Add(Me.Label7)
        Me.grpResponse.Enabled = False
        Me.grpResponse.Location = New System.Drawing.Point(6, 699)
        Me.grpResponse.Name = "grpResponse"
        Me.grpResponse.Size = New System.Drawing.Size(96, 10)
        Me.grpResponse.TabIndex = 2
        Me.grpResponse.TabStop = False
        Me.grpResponse.Text = "Response querying"
        Me.grpResponse.Visible = False
        '
        'btnHelpSpecificResponse
        '
        Me.btnHelpSpecificResponse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnHelpSpecificResponse.Location = New System.Drawing.Point(488, 40)
        Me.btnHelpSpecificResponse.Name = "btnHelpSpecificResponse"
        Me.btnHelpSpecificResponse.Size = New System.Drawing.Size(22, 21)
        Me.btnHelpSpecificResponse.TabIndex = 32
        Me.btnHelpSpecificResponse.Text = "?"
        Me.btnHelpSpecificResponse.UseVisualStyleBackColor = True
        '
        'cmbxSpecificResponse
        '
        Me.cmbxSpecificResponse.ContextMenuStrip = Me.ContextMenuSpecificResponseFormat
        Me.cmbxSpecificResponse.Enabled = False
        Me.cmbxSpecificResponse.FormattingEnabled = True
        Me.cmbxSpecificResponse.Location = New System.Drawing.Point(222, 36)
        Me.cmbxSpecificResponse.Name = "cmbxSpecificResponse"
        Me.cmbxSpecificResponse.Size = New System.Drawing.Size(303, 21)
        Me.cmbxSpecificResponse.TabIndex = 3
        '
        'ContextMenuSpecificResponseFormat
        '
        Me.ContextMenuSpecificResponseFormat.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DisplayResponseAsToolStripMenuItem, Me.ToolStripSeparator7, Me.HexToolStripMenuItem, Me.DecimalToolStripMenuItem, Me.StringToolStripMenuItem})
        Me.ContextMenuSpecificResponseFormat.Name = "ContextMenuStrip2"
        Me.ContextMenuSpecificResponseFormat.ShowImageMargin = False
        Me.ContextMenuSpecificResponseFormat.Size = New System.Drawing.Size(180, 92)
        '
        'DisplayResponseAsToolStripMenuItem
        '
        Me.DisplayResponseAsToolStripMenuItem.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DisplayResponseAsToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DisplayResponseAsToolStripMenuItem.Name = "DisplayResponseAsToolStripMenuItem"
        Me.DisplayResponseAsToolStripMenuItem.ReadOnly = True
        Me.DisplayResponseAsToolStripMenuItem.Size = New System.Drawing.Size(144, 14)
        Me.DisplayResponseAsToolStripMenuItem.Text = "Display response as..."
        Me.DisplayResponseAsToolStripMenuItem.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(176, 6)
        '
        'HexToolStripMenuItem
        '
        Me.HexToolStripMenuItem.Name = "HexToolStripMenuItem"
        Me.HexToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.HexToolStripMenuItem.Text = "Hex"
        '
        'DecimalToolStripMenuItem
        '
        Me.DecimalToolStripMenuItem.Name = "DecimalToolStripMenuItem"
        Me.DecimalToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.DecimalToolStripMenuItem.Text = "Decimal"
        '
        'StringToolStripMenuItem
        '
        Me.StringToolStripMenuItem.Name = "StringToolStripMenuItem"
        Me.StringToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.StringToolStripMenuItem.Text = "String"
        '
        'chkSpecificResponse
        '
        Me.chkSpecificResponse.AutoSize = True
        Me.chkSpecificResponse.Enabled = False
        Me.chkSpecificResponse.Location = New System.Drawing.Point(6, 42)
        Me.chkSpecificResponse.Name = "chkSpecificResponse"
        Me.chkSpecificResponse.Size = New System.Drawing.Size(157, 17)
        Me.chkSpecificResponse.TabIndex = 2
        Me.chkSpecificResponse.Text = "Check for specific response"
        Me.chkSpecificResponse.UseVisualStyleBackColor = True
        '
        'lblResponseExitCondition
        '
        Me.lblResponseExitCondition.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblResponseExitCondition.Enabled = False
        Me.lblResponseExitCondition.Location = New System.Drawing.Point(6, 67)
        Me.lblResponseExitCondition.Name = "lblResponseExitCondition"
        Me.lblResponseExitCondition.Size = New System.Drawing.Size(504, 15)
        Me.lblResponseExitCondition.TabIndex = 31
        Me.lblResponseExitCondition.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkWaitForResponse
        '
        Me.chkWaitForResponse.AutoSize = True
        Me.chkWaitForResponse.Location = New System.Drawing.Point(6, 19)
        Me.chkWaitForResponse.Name = "chkWaitForResponse"
        Me.chkWaitForResponse.Size = New System.Drawing.Size(109, 17)
        Me.chkWaitForResponse.TabIndex = 0
        Me.chkWaitForResponse.Text = "Wait for response"
        Me.chkWaitForResponse.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(225, 20)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Seconds"
        '
        'txtResponseDelay
        '
        Me.txtResponseDelay.Enabled = False
        Me.txtResponseDelay.Location = New System.Drawing.Point(179, 17)
        Me.txtResponseDelay.MaxLength = 3
        Me.txtResponseDelay.Name = "txtResponseDelay"
        Me.txtResponseDelay.Size = New System.Drawing.Size(40, 20)
        Me.txtResponseDelay.TabIndex = 1
        Me.txtResponseDelay.Text = "1"
        Me.txtResponseDelay.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(143, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(30, 13)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Max."
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 2000
        Me.ToolTip1.InitialDelay = 250
        Me.ToolTip1.ReshowDelay = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 7
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 0.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.btnModify, 2, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 138)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(0, 29)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'btnModify
        '
        Me.btnModify.Enabled = False
        Me.btnModify.Location = New System.Drawing.Point(3, 3)
        Me.btnModify.Name = "btnModify"
        Me.btnModify.Size = New System.Drawing.Size(1, 23)
        Me.btnModify.TabIndex = 4
        Me.btnModify.Text = "Modify"
        Me.btnModify.UseVisualStyleBackColor = True
        Me.btnModify.Visible = False
        '
        'btnNew
        '
        Me.btnNew.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnNew.BackColor = System.Drawing.SystemColors.Control
        Me.btnNew.Enabled = False
        Me.btnNew.Location = New System.Drawing.Point(3, 140)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(60, 23)
        Me.btnNew.TabIndex = 0
        Me.btnNew.Text = "New"
        Me.btnNew.UseVisualStyleBackColor = False
        '
        'GroupBox4
        '
        Me.GroupBox4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox4.Controls.Add(Me.TableLayoutPanel6)
        Me.GroupBox4.Controls.Add(Me.TableLayoutPanel2)
        Me.GroupBox4.Controls.Add(Me.tabsDevice)
        Me.GroupBox4.Controls.Add(Me.ProgressBar1)
        Me.GroupBox4.Controls.Add(Me.chbxChangeTime)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 23)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(334, 638)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Outset
        Me.TableLayoutPanel6.ColumnCount = 1
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.Controls.Add(Me.Panel7, 0, 1)
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(6, 566)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 1
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(323, 36)
        Me.TableLayoutPanel6.TabIndex = 2
        '
        'Panel7
        '
        Me.Panel7.AutoSize = True
        Me.Panel7.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel7.Controls.Add(Me.btnWriteConfig)
        Me.Panel7.Controls.Add(Me.btnReadConfiguration)
        Me.Panel7.Location = New System.Drawing.Point(5, 7)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(310, 24)
        Me.Panel7.TabIndex = 40
        '
        'btnWriteConfig
        '
        Me.btnWriteConfig.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnWriteConfig.Location = New System.Drawing.Point(157, -1)
        Me.btnWriteConfig.Name = "btnWriteConfig"
        Me.btnWriteConfig.Size = New System.Drawing.Size(150, 26)
        Me.btnWriteConfig.TabIndex = 2
        Me.btnWriteConfig.Text = "Write Configuration"
        Me.btnWriteConfig.UseVisualStyleBackColor = False
        '
        'btnReadConfiguration
        '
        Me.btnReadConfiguration.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnReadConfiguration.Location = New System.Drawing.Point(5, 0)
        Me.btnReadConfiguration.Name = "btnReadConfiguration"
        Me.btnReadConfiguration.Size = New System.Drawing.Size(151, 25)
        Me.btnReadConfiguration.TabIndex = 1
        Me.btnReadConfiguration.Text = "Read Configuration"
        Me.btnReadConfiguration.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 255.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel20, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel23, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label26, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lblDeviceTypeCaption, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.lblDeviceDescriptionCaption, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblDeviceConnectionCaption, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblDeviceDescription, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblDeviceConnection, 1, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(6, 12)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 4
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(324, 107)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'TableLayoutPanel20
        '
        Me.TableLayoutPanel20.AutoSize = True
        Me.TableLayoutPanel20.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel20.ColumnCount = 4
        Me.TableLayoutPanel20.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel20.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel20.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel20.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel20.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel20.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel20.Controls.Add(Me.TableLayoutPanel22, 0, 0)
        Me.TableLayoutPanel20.Location = New System.Drawing.Point(69, 55)
        Me.TableLayoutPanel20.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel20.Name = "TableLayoutPanel20"
        Me.TableLayoutPanel20.RowCount = 1
        Me.TableLayoutPanel20.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel20.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel20.Size = New System.Drawing.Size(252, 26)
        Me.TableLayoutPanel20.TabIndex = 44
        '
        'TableLayoutPanel22
        '
        Me.TableLayoutPanel22.AutoSize = True
        Me.TableLayoutPanel22.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel22.ColumnCount = 4
        Me.TableLayoutPanel22.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel22.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel22.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel22.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel22.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel22.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel22.Controls.Add(Me.lblMasterDevice, 0, 0)
        Me.TableLayoutPanel22.Controls.Add(Me.btnChangeDeviceType, 3, 0)
        Me.TableLayoutPanel22.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel22.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel22.Name = "TableLayoutPanel22"
        Me.TableLayoutPanel22.RowCount = 1
        Me.TableLayoutPanel22.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel22.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel22.Size = New System.Drawing.Size(252, 26)
        Me.TableLayoutPanel22.TabIndex = 46
        '
        'lblMasterDevice
        '
        Me.lblMasterDevice.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMasterDevice.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblMasterDevice.Location = New System.Drawing.Point(3, 3)
        Me.lblMasterDevice.Margin = New System.Windows.Forms.Padding(3)
        Me.lblMasterDevice.Name = "lblMasterDevice"
        Me.lblMasterDevice.Size = New System.Drawing.Size(184, 20)
        Me.lblMasterDevice.TabIndex = 46
        Me.lblMasterDevice.Text = "SV-551"
        Me.lblMasterDevice.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnChangeDeviceType
        '
        Me.btnChangeDeviceType.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnChangeDeviceType.Location = New System.Drawing.Point(193, 2)
        Me.btnChangeDeviceType.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.btnChangeDeviceType.Name = "btnChangeDeviceType"
        Me.btnChangeDeviceType.Size = New System.Drawing.Size(56, 21)
        Me.btnChangeDeviceType.TabIndex = 0
        Me.btnChangeDeviceType.Text = "Change..."
        Me.btnChangeDeviceType.UseVisualStyleBackColor = True
        Me.btnChangeDeviceType.Visible = False
        '
        'TableLayoutPanel23
        '
        Me.TableLayoutPanel23.AutoSize = True
        Me.TableLayoutPanel23.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel23.ColumnCount = 4
        Me.TableLayoutPanel23.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel23.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel23.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel23.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel23.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel23.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel23.Controls.Add(Me.lblDeviceType, 2, 0)
        Me.TableLayoutPanel23.Location = New System.Drawing.Point(69, 81)
        Me.TableLayoutPanel23.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel23.Name = "TableLayoutPanel23"
        Me.TableLayoutPanel23.RowCount = 1
        Me.TableLayoutPanel23.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel23.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel23.Size = New System.Drawing.Size(190, 26)
        Me.TableLayoutPanel23.TabIndex = 47
        '
        'lblDeviceType
        '
        Me.lblDeviceType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeviceType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblDeviceType.Location = New System.Drawing.Point(3, 3)
        Me.lblDeviceType.Margin = New System.Windows.Forms.Padding(3)
        Me.lblDeviceType.Name = "lblDeviceType"
        Me.lblDeviceType.Size = New System.Drawing.Size(184, 20)
        Me.lblDeviceType.TabIndex = 45
        Me.lblDeviceType.Text = "RC-6x"
        Me.lblDeviceType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label26
        '
        Me.Label26.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label26.Location = New System.Drawing.Point(3, 57)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(63, 22)
        Me.Label26.TabIndex = 44
        Me.Label26.Text = "Master"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDeviceTypeCaption
        '
        Me.lblDeviceTypeCaption.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblDeviceTypeCaption.AutoSize = True
        Me.lblDeviceTypeCaption.Location = New System.Drawing.Point(13, 87)
        Me.lblDeviceTypeCaption.Name = "lblDeviceTypeCaption"
        Me.lblDeviceTypeCaption.Size = New System.Drawing.Size(43, 13)
        Me.lblDeviceTypeCaption.TabIndex = 1
        Me.lblDeviceTypeCaption.Text = "Keypad"
        '
        'lblDeviceDescriptionCaption
        '
        Me.lblDeviceDescriptionCaption.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblDeviceDescriptionCaption.AutoSize = True
        Me.lblDeviceDescriptionCaption.Location = New System.Drawing.Point(17, 35)
        Me.lblDeviceDescriptionCaption.Name = "lblDeviceDescriptionCaption"
        Me.lblDeviceDescriptionCaption.Size = New System.Drawing.Size(35, 13)
        Me.lblDeviceDescriptionCaption.TabIndex = 1
        Me.lblDeviceDescriptionCaption.Text = "Name"
        '
        'lblDeviceConnectionCaption
        '
        Me.lblDeviceConnectionCaption.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblDeviceConnectionCaption.AutoSize = True
        Me.lblDeviceConnectionCaption.Location = New System.Drawing.Point(4, 8)
        Me.lblDeviceConnectionCaption.Name = "lblDeviceConnectionCaption"
        Me.lblDeviceConnectionCaption.Size = New System.Drawing.Size(61, 13)
        Me.lblDeviceConnectionCaption.TabIndex = 1
        Me.lblDeviceConnectionCaption.Text = "Connection"
        '
        'lblDeviceDescription
        '
        Me.lblDeviceDescription.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeviceDescription.Location = New System.Drawing.Point(72, 32)
        Me.lblDeviceDescription.Margin = New System.Windows.Forms.Padding(3)
        Me.lblDeviceDescription.Name = "lblDeviceDescription"
        Me.lblDeviceDescription.Size = New System.Drawing.Size(184, 20)
        Me.lblDeviceDescription.TabIndex = 4
        Me.lblDeviceDescription.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblDeviceDescription.UseMnemonic = False
        '
        'lblDeviceConnection
        '
        Me.lblDeviceConnection.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeviceConnection.Location = New System.Drawing.Point(72, 3)
        Me.lblDeviceConnection.Margin = New System.Windows.Forms.Padding(3)
        Me.lblDeviceConnection.Name = "lblDeviceConnection"
        Me.lblDeviceConnection.Size = New System.Drawing.Size(184, 23)
        Me.lblDeviceConnection.TabIndex = 3
        Me.lblDeviceConnection.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabsDevice
        '
        Me.tabsDevice.Controls.Add(Me.tabDeviceFrontPanel)
        Me.tabsDevice.Controls.Add(Me.tabDeviceSpecialMacros)
        Me.tabsDevice.Controls.Add(Me.tabDeviceRC4_1)
        Me.tabsDevice.Controls.Add(Me.tabDeviceRC4_2)
        Me.tabsDevice.Controls.Add(Me.tabDeviceMonitorEvents)
        Me.tabsDevice.Location = New System.Drawing.Point(6, 119)
        Me.tabsDevice.Name = "tabsDevice"
        Me.tabsDevice.SelectedIndex = 0
        Me.tabsDevice.Size = New System.Drawing.Size(325, 449)
        Me.tabsDevice.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabsDevice.TabIndex = 1
        '
        'tabDeviceFrontPanel
        '
        Me.tabDeviceFrontPanel.Controls.Add(Me.tblDeviceBorderArea)
        Me.tabDeviceFrontPanel.Controls.Add(Me.pnlButtonProps)
        Me.tabDeviceFrontPanel.Controls.Add(Me.hsbDevice)
        Me.tabDeviceFrontPanel.Location = New System.Drawing.Point(4, 22)
        Me.tabDeviceFrontPanel.Name = "tabDeviceFrontPanel"
        Me.tabDeviceFrontPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDeviceFrontPanel.Size = New System.Drawing.Size(317, 423)
        Me.tabDeviceFrontPanel.TabIndex = 0
        Me.tabDeviceFrontPanel.Text = "Keypad"
        Me.tabDeviceFrontPanel.UseVisualStyleBackColor = True
        '
        'tblDeviceBorderArea
        '
        Me.tblDeviceBorderArea.AutoSize = True
        Me.tblDeviceBorderArea.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tblDeviceBorderArea.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tblDeviceBorderArea.ColumnCount = 1
        Me.tblDeviceBorderArea.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblDeviceBorderArea.Controls.Add(Me.tblDeviceArea, 0, 0)
        Me.tblDeviceBorderArea.Location = New System.Drawing.Point(6, 6)
        Me.tblDeviceBorderArea.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.tblDeviceBorderArea.Name = "tblDeviceBorderArea"
        Me.tblDeviceBorderArea.RowCount = 1
        Me.tblDeviceBorderArea.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblDeviceBorderArea.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 241.0!))
        Me.tblDeviceBorderArea.Size = New System.Drawing.Size(302, 242)
        Me.tblDeviceBorderArea.TabIndex = 39
        '
        'tblDeviceArea
        '
        Me.tblDeviceArea.BackColor = System.Drawing.Color.LightGray
        Me.tblDeviceArea.ColumnCount = 1
        Me.tblDeviceArea.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblDeviceArea.Controls.Add(Me.pnlScrollDevice, 0, 0)
        Me.tblDeviceArea.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblDeviceArea.Location = New System.Drawing.Point(1, 1)
        Me.tblDeviceArea.Margin = New System.Windows.Forms.Padding(0)
    End Sub

End Class
