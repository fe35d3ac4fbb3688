' Declares the Windows Forms controls of the main form and the state fields that its code shares,
' with no procedures of its own. Every control field is Friend WithEvents, so a Handles clause
' that names one stays attached to whatever control is assigned to it. The state fields hold the
' copied button, macro and command, the selected macros and last active labels, the feature flags
' and the firmware version thresholds. All of them start at their type defaults (Nothing, False, 0
' or Date.MinValue), so code that reads them must cope with those values until something assigns
' them.
#Region " Namespaces "
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.IO
Imports System.IO.File
Imports System.Xml
Imports System.Xml.XPath
Imports System.Management
Imports System.Security.Permissions
Imports Telvilor.WebGenerator
Imports Telvilor.WebGenerator.HTMLPageRC23
Imports System.IO.Ports
Imports Ionic.Zip
Imports System.Text
Imports System.ComponentModel
Imports System.Threading
#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' VB turns a WithEvents field into a property, so assigning a new control detaches the
    ''' Handles-bound handlers from the old control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents lblDevice As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents lblRevisionsList As System.Windows.Forms.Label
    ''' <summary>
    ''' With nothing selected, SelectedIndex is -1 and SelectedItem is Nothing, so reads of the
    ''' chosen revision must handle that case.
    ''' </summary>
    Friend WithEvents cmbxRevisions As System.Windows.Forms.ComboBox
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Typed as a ToolStripSeparator rather than a menu item, whatever its name says, so treat it
    ''' as a divider when reworking the menus.
    ''' </summary>
    Friend WithEvents AToolStripMenuItem As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DiscoverToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Declared as a MenuStrip, not a separator, despite its name.
    ''' </summary>
    Friend WithEvents mnuSeperator As System.Windows.Forms.MenuStrip
    Friend WithEvents ContextMenuDeviceButton As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConnectToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisconnectToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyMacroToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteMacroToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tblAdvancedPanels As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DebugToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TestWindowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TestButtonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearButtonLabelsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblConnection As System.Windows.Forms.Label
    Friend WithEvents lblButtonName As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmbxDeviceType As System.Windows.Forms.ComboBox
    Friend WithEvents tblDeviceBorderArea As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tblDeviceArea As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LockPanelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnlockPanelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblDeviceTypeCaption As System.Windows.Forms.Label
    Friend WithEvents SetMACToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblDeviceConnection As System.Windows.Forms.Label
    Friend WithEvents lblDeviceDescription As System.Windows.Forms.Label
    Friend WithEvents lblCommandBytes As System.Windows.Forms.Label
    Friend WithEvents rchCommandBytes As System.Windows.Forms.RichTextBox
    Friend WithEvents ClearMacroToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewConfigToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuSpecificResponseFormat As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents HexToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DecimalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StringToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnHelpSpecificResponse As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' The delay arrives as text, so it has to be parsed before use as a number, and empty or
    ''' non-numeric input has to be handled.
    ''' </summary>
    Friend WithEvents txtDelay As System.Windows.Forms.TextBox
    Friend WithEvents SetWorkingDirectoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckForUpdatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportForeignDriversToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmbxButtonMode As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblDimensions As System.Windows.Forms.Label
    Friend WithEvents ContextMenuCommands As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CommandsCompareToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CommandsFindIdenticalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents ContextMenuClear As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdvancedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTipContextDeviceButton As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Declared as a ToolStripTextBox rather than a ToolStripMenuItem, so it exposes editable text
    ''' instead of a checked state.
    ''' </summary>
    Friend WithEvents DisplayResponseAsToolStripMenuItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents FormatConverterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpgradeAppletToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeviceTypeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SwapButtonMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SwapLabelMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TestWindow2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents rbnDelayMilliseconds As System.Windows.Forms.RadioButton
    Friend WithEvents rbnDelaySeconds As System.Windows.Forms.RadioButton
    Friend WithEvents DriversTreeViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTipRCCommand As System.Windows.Forms.ToolTip
    Friend WithEvents pnlScrollDevice As System.Windows.Forms.Panel
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtButtonLabel As System.Windows.Forms.TextBox
    Friend WithEvents ConfigurationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PortMappingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableLayoutPanel10 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SiteManagerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel9 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel12 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnlButtonLighting As System.Windows.Forms.Panel
    Friend WithEvents tblAdvancedControls As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents grpButtonLighting As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblButtonLightingON As System.Windows.Forms.Label
    Friend WithEvents lblButtonLightingNoChange As System.Windows.Forms.Label
    Friend WithEvents lblButtonLightingOFF As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblRC4In2Rigth_Key_0x46 As System.Windows.Forms.Label
    Friend WithEvents lblRC4In2Down_Key_0x48 As System.Windows.Forms.Label
    Friend WithEvents lblRC4In2Up_Key_0x42 As System.Windows.Forms.Label
    Friend WithEvents lblRC4In2Menu_Key_0x41 As System.Windows.Forms.Label
    Friend WithEvents lblRC4In2Btn4_Key_0x14 As System.Windows.Forms.Label
    Friend WithEvents lblRC4In2Btn3_Key_0x13 As System.Windows.Forms.Label
    Friend WithEvents lblRC4In2Btn2_Key_0x12 As System.Windows.Forms.Label
    Friend WithEvents lblRC4In2Btn1_Key_0x11 As System.Windows.Forms.Label
    Friend WithEvents lblRC4In2Off_Key_0x02 As System.Windows.Forms.Label
    Friend WithEvents lblRC4In2On_Key_0x01 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents hsbDevice As System.Windows.Forms.HScrollBar
    Friend WithEvents tabDeviceMonitorEvents As System.Windows.Forms.TabPage
    Friend WithEvents treeViewMonitorEventsMacros As System.Windows.Forms.TreeView
    Friend WithEvents TableLayoutPanel7 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel24 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel27 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel28 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel25 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel26 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal kept between Minimum and Maximum, and assigning a value
    ''' outside that range throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents NumericUpDown5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Like the other combo boxes, this gives SelectedIndex -1 when no port is chosen, and that has
    ''' to be checked before indexing any list with it.
    ''' </summary>
    Friend WithEvents cmbxPort As System.Windows.Forms.ComboBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents cmbxMonitorAnswers As System.Windows.Forms.ComboBox
    Friend WithEvents btnDeleteMonEvent As System.Windows.Forms.Button
    Friend WithEvents btnAddMonEvent As System.Windows.Forms.Button
    Friend WithEvents Label41 As System.Windows.Forms.Label
    ''' <summary>
    ''' Same range rule as the other NumericUpDown fields: Value is a Decimal, and setting it
    ''' outside Minimum to Maximum throws, so code loading a stored level should clamp it first.
    ''' </summary>
    Friend WithEvents nudDigitalInLHLevel As System.Windows.Forms.NumericUpDown
    Friend WithEvents WriteConfigurationOnlyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents usbDebugList As System.Windows.Forms.ListBox

#Region " Variables "

    ' This is the main configuration class. All information entered in the GUI will be placed into this object.

    Public devicePropertiesList As List(Of Globals.DeviceProperties) ' List of properties of all devices

#Region " GLFiles "
    ''' <summary>
    ''' Starts as Nothing, not as a path, and Path.Combine throws ArgumentNullException if it is
    ''' given this before a directory is assigned.
    ''' </summary>
    Public TelvilorRcConfig_2_Directory As String
    ''' <summary>
    ''' Public so that code outside the form can set or test it, and it starts False. Read it
    ''' together with the message below, which stays Nothing until a failure text is stored.
    ''' </summary>
    Public WriteMacroScriptValidationFlag As Boolean
    Public WriteMacroScriptErrorMessage As String
#End Region

#Region " Local "
#End Region

#Region " GL_SITE "
    ''' <summary>
    ''' Starts as Nothing, so Append on it throws NullReferenceException until a New StringBuilder
    ''' is assigned.
    ''' </summary>
    Public RegisterAlerts As StringBuilder
#End Region

#End Region

#Region "Constants"
    ''' <summary>
    ''' Being a Const, its value is fixed when the program is built. Any branch on it is decided
    ''' then, and changing it needs a rebuild.
    ''' </summary>
    Const IS_BETA As Boolean = False
    ''' <summary>
    ''' Adds " - BETA" to the title when True (frmMain_Load).
    ''' </summary>
    Const DEBUG_ENABLED As Boolean = False

#End Region

#Region "Variables"
#Region "GUI Control Variables"
    ' Control variables are necessary to dynamically generate controls and populate on the GUI at runtime.
    ''' <summary>
    ''' Nothing until a button has been copied, so a paste has to handle the empty case.
    ''' </summary>
    Private copiedButton As RCButton                             ' Holds information about copied button
    ''' <summary>
    ''' Nothing before any copy, which differs from an empty list. A paste needs an IsNot Nothing
    ''' test before it uses Count or enumerates the list.
    ''' </summary>
    Private copiedMacro As List(Of Command)
    ''' <summary>
    ''' Nothing until a single command has been copied, so a paste of one command must check that
    ''' first.
    ''' </summary>
    Private copiedCommand As Command

    ''' <summary>
    ''' Nothing while no command is being edited; testing it for Nothing tells whether an edit is in
    ''' progress.
    ''' </summary>
    Private editCommand As Command
#End Region

#Region "Class variables"
    ' These are variables declared with objects from classes defined within this namespace
    ''' <summary>
    ''' Boolean fields start False, so this reads False before the first connection unless it is set
    ''' beforehand.
    ''' </summary>
    Private IsThisTheFirstConnection As Boolean
    Private currentDeviceDetail As Globals.DeviceDetail
    ' Control variables are necessary to dynamically generate controls and populate on the GUI at runtime.

    '' Launch Sitemanager in advanced tab

    '' Port Mapping Tool Vars
    ''' <summary>
    ''' Date is a value type, so until assigned this holds Date.MinValue rather than Nothing. A
    ''' check such as Now &gt; TimeOut is therefore True from the start, and any timeout test reads
    ''' as already expired until a real deadline is stored.
    ''' </summary>
    Private TimeOut As Date
    ''' <summary>
    ''' Dim at class level declares a Private field, the same access as the Private fields around
    ''' it.
    ''' </summary>
    Dim StringResult As String
    ''' <summary>
    ''' String.Split returns at least one element, but index 1 or higher exists only if the
    ''' separator occurred. For example, "A;B".Split(";"c) gives 2 elements, and ss(2) would throw
    ''' IndexOutOfRangeException.
    ''' </summary>
    Private ss As String()  ' Splited string

    ''' <summary>
    ''' Starts False, so stand-alone configuration is treated as off until code sets this.
    ''' </summary>
    Private IsStandAloneConfiguration As Boolean
    ''' <summary>
    ''' Starts False until code sets it.
    ''' </summary>
    Private NotSupportedOption As Boolean
    ''' <summary>
    ''' Starts False, so web pages and analog audio count as unsupported until this is set.
    ''' </summary>
    Private WebPagesFeatureAndAnalogAudioFeatureSupported As Boolean

    ''' <summary>
    ''' System.Version compares Major, Minor, Build and Revision as numbers, so 1.10 is greater than
    ''' 1.9, unlike a string comparison. Missing parts are -1, so Version("1.2") is less than
    ''' Version("1.2.0"). Both thresholds are Nothing until assigned.
    ''' </summary>
    Private MinFwVerForStandAloneConfiguration As System.Version
    ''' <summary>
    ''' Uses the same component-wise comparison as the field above. Firmware 2.5 against a threshold
    ''' of 2.10 compares 5 with 10 and so counts as older.
    ''' </summary>
    Private MinFwVerForWebPagesFeatureAndAnalogAudioFeature As System.Version

#End Region

#Region "Class variables GL"
    ''' <summary>
    ''' Starts as Nothing, not as text, until a formatted result is stored.
    ''' </summary>
    Private stringFormatRes As String

#End Region


#End Region
    ''' <summary>
    ''' Nothing until a macro is selected on the RC4 side, so handlers that act on the active macro
    ''' must test for that first.
    ''' </summary>
    Private SelectedRC4ActiveMacro As RCMacro
    ''' <summary>
    ''' Same rule as the RC4 selection above, kept separately for the RC4In2 side, so switching
    ''' between the two does not lose either selection.
    ''' </summary>
    Private SelectedRC4In2ActiveMacro As RCMacro
    ''' <summary>
    ''' Nothing until a monitor-event macro is selected; checked the same way as the two selections
    ''' above.
    ''' </summary>
    Private SelectedMonitorActiveMacro As RCMacro

    '' GL_SITE - Configuration Setup

    Private LastActiveRC4Label As Label
    ''' <summary>
    ''' Holds a reference to an existing Label and starts as Nothing, so restoring the previous
    ''' label's look needs a Nothing check on the first activation.
    ''' </summary>
    Private LastActiveRC4In2Label As Label

    ''' <summary>
    ''' Starts at 0. With VB's default overflow checking, adding past 2,147,483,647 raises
    ''' OverflowException rather than wrapping.
    ''' </summary>
    Private DelayCounter As Integer

    ''' <summary>
    ''' Nothing until a command has been recorded, so comparing with it or using its length needs a
    ''' Nothing check first.
    ''' </summary>
    Private LastSelctedButtomOnColorCmd As String

    '' TestFlags

    '' Checking Whether The Script Are Saving

    '' Enable Or Disable The Format Command In Advanced Option

    '' Special Macor
    Private LastSelectedTreeNode As TreeNode

    '' Write Configuration Only

End Class
