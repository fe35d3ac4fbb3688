Imports System.Xml
Imports System.IO
Imports MeldeRel.Globals
Imports System.Text
Imports System.Management
Imports Ionic.Zip
Imports Telvilor.WebGenerator

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Properties - Members"

#Region "get MAC"

    'settings
    Public permissions As New System.Security.Permissions.FileIOPermission(System.Security.Permissions.PermissionState.Unrestricted)

#End Region

#Region "variables"

    Public currentConfig As New Configuration

    Public mainDirectory As String = ""

    Public defaultSettingsFileName As String = ""
    Public defaultDriversFileName As String = ""
    Public defaultConfigFileName As String = ""

    Public defaultSettingsFile As String = "Settings3.xml"
    Public defaultDriversFile As String = "Drivers3.xml"
    Public defaultConfigFile As String = "_Default3.cfg"


    Public defaultLoadSettingsFileName As String = ""
    Public defaultLoadDriversFileName As String = ""
    Public defaultLoadConfigFileName As String = ""

    Public defaultSettingsFileNameOld As String = ""
    Public defaultDriversFileNameOld As String = ""
    Public defaultConfigFileNameOld As String = ""

    ''' <summary>
    ''' These older names are the newer file names without the "3".
    ''' </summary>
    Public defaultSettingsFileOld As String = "Settings.xml"
    Public defaultDriversFileOld As String = "Drivers.xml"
    Public defaultConfigFileOld As String = "_Default.cfg"


    Public deviceEthernetPorts As New List(Of EthernetPort)

    Public TelvilorConfForGL As New Text.StringBuilder
    Public currentConn As Connections = New Connections
    Public currentRCButton As RCButton = New RCButton

    Public KnetSetFile As New Text.StringBuilder
#End Region

#End Region

#Region "Properties - Device"
#Region "Presets and Parameters setting"
    Friend WithEvents lblButtonColor As New Label
    Friend WithEvents cmbxState As New ComboBox
    Friend WithEvents cmbxDynamicCombo As New ComboBox
    Friend WithEvents cmbxIgnoreButton As New ComboBox
    Friend WithEvents cmbxLockPanel As New ComboBox
    Friend WithEvents cmbxStereo As New ComboBox
    Private lcd1 As New Label
    Private lcd2 As New Label
    ''' <summary>
    ''' A Visual Basic Collection is indexed from 1, not 0.
    ''' </summary>
    Private deviceButtons As New Collection ' store all RCButtons on device
    Private deviceCheckRadioButtons As New Collection ' store all CheckRadioButtons on device
    Private deviceLabels As New Collection
    Private bIsLastPortRelay As Boolean = False
    Private displayResponseAs As Integer = BytesDisplayFormats.BYTES_DISPLAY_STRING

    Private autoCommandFieldsValidation As Boolean = True
    Private doApplyButtonMacroIndex As Boolean = True ' in svsi macro has 2 indexes, one for the on and one for the off
    Private LcdCommandList As New List(Of Command)
    Private lblforDynamicCombo As New Label
    Private isScripShown As Boolean = False
    Private ComPort As Integer = 0
    Private lblState As New Label
    Private IsDeviceConnectInLoadfunction As Boolean = True
    ''' <summary>
    ''' The default string comparer makes these keys case-sensitive.
    ''' </summary>
    Private LastButtonColor As New Dictionary(Of String, System.Drawing.Color)
    Private currentProjectFile As String = "" 'contain the last project

#End Region

    'GL path
    Public GLTelvilorFilesFolder As String = mainDirectory & "\GL\TelvilorFiles\"
    ''' <summary>
    ''' Field initializers run before the constructor body and while mainDirectory is still "", so
    ''' these paths start at "\GL\" and do not follow later changes to mainDirectory.
    ''' </summary>
    Private GLTelvilorConfPath As String = mainDirectory & "\GL\TelvilorFiles\TelvilorConf.ini"
    Private WebAccessFolderPath As String = mainDirectory & "\GL\WebAccess"
    Private TelvilorXMLFolder As String = mainDirectory & "\GL\TelvilorFiles\XML\"
    Public GLFolder As String = mainDirectory & "\GL\"

    Private LastProjectFile As String = ""
    Private ReconnectFlag As Boolean = False 'Indicates whether the user has chose re-connect option while trying to open new communication port
    'while choosing a different model and ComServer is being used. The use of this flag is to prevent re-initializing the
    'connection with the previous COM port that was available (We must first initiate an empty connection using Teraterm
    'that disconnects from the COM port and then initiate a new connection with the new device/port)

#Region "Panel"
    Private ActiveMacroColor1 As New Panel
    Private ActiveMacroColor2 As New Panel
#End Region

    Public wasRestart As Boolean = False

    Dim counterSuccessfulyTest As Integer = 0
    Dim flag As Boolean = False

    Dim recevedCounter As Integer = 0

    Public IsScriptSavingFlag As Boolean = False
    Private FormatEnabelFlag As Boolean = True
    Private WriteConfigurationOnly As Boolean = False

#End Region

    ''' <summary>
    ''' InitializeComponent must run before any designer-created control is used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Dispose(False) must not touch managed objects, and components stays Nothing when the
        ' designer created no components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths so the form's own resources are always released.
        MyBase.Dispose(disposing)
    End Sub
End Class
