Imports System.Reflection
Imports MeldeRel

' frmMain, RCDevice, CommSocket and Settings are single instances shared by every test, and the
' program works in the process's current directory: tests must not run side by side.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The setup the test classes share.
''' </summary>
Friend Module TestSupport

    ' Spelled as frmMain.GetWorkingDirectory spells it: Mono keeps each spelling's values apart.
    Private Const WORKING_DIRECTORY_KEY As String = "Software\\Telvilor\\Telvilor RC-SV Configuration"

    ''' <summary>
    ''' A new empty folder under the temp folder, removed when the test run ends (the runner unloads
    ''' the tests' AppDomain).
    ''' </summary>
    Function NewDir() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "meldetest-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Return dir
    End Function

    Function MasterSlave() As Globals.ConfigurationSetupStructure
        Dim s As New Globals.ConfigurationSetupStructure
        s._masteDevice = "SV-551"
        s._slaveDevice = "RC-63DL"
        s._isMasterSlaveConfiguration = True
        Return s
    End Function

    ''' <summary>
    ''' A frmMain set up for an SV-551 master with an RC-63DL slave.
    ''' </summary>
    Function NewMain(ByVal wd As String) As frmMain
        Return NewMain(wd, MasterSlave())
    End Function

    ''' <summary>
    ''' A frmMain laid out for the model given by the configuration setup, with its ports listed and
    ''' what Load prepares before it reconnects: the supported models and the firmware minimums.
    ''' </summary>
    Function NewMain(ByVal wd As String, ByVal setup As Globals.ConfigurationSetupStructure) As frmMain
        Directory.CreateDirectory(Path.Combine(wd, "GL", "TelvilorFiles"))
        Directory.CreateDirectory(Path.Combine(wd, "GL", "WebAccess"))
        Dim f As New frmMain()
        f.SetMainDirectory(wd)
        f.currentConfig.AddDefaultPorts()
        RCDevice.GetInstance().CurrentConfigurationSetup = setup
        RCDevice.GetInstance().ScheduleTaskList = Nothing
        Globals.MacroSchedulerTxtFile = ""
        ' Buttons left with commands by another test would make the model change ask first.
        ClearButtons()
        f.NewChangeDeviceType()
        f.RefreshPorts()
        f.devicePropertiesList = New List(Of Globals.DeviceProperties) From {New Globals.DeviceProperties(Globals.DeviceTypes.SV551)}
        f.SetVersionLimitationToolStripMenuItem.PerformClick()
        Return f
    End Function

    ''' <summary>
    ''' Takes labels and commands off the buttons of the shared RCDevice.
    ''' </summary>
    Sub ClearButtons()
        For i As Integer = 0 To 47
            Dim b As RCButton = RCDevice.GetInstance().GetButton(i)
            If b IsNot Nothing Then b.ResetDefault()
        Next
    End Sub

    ''' <summary>
    ''' Runs answer once, when the dialog is next shown.
    ''' </summary>
    Sub OnNextShow(ByVal dlg As Form, ByVal answer As Action)
        Dim h As EventHandler = Nothing
        h = Sub(s, e)
                RemoveHandler dlg.Shown, h
                answer()
            End Sub
        AddHandler dlg.Shown, h
    End Sub

    ''' <summary>
    ''' Runs job and answers the modal windows it opens, which Mono draws as forms: a file dialog gets
    ''' fileName typed in and its Open/Save button (Cancel when fileName is Nothing), any other window
    ''' is answered Yes (or OK). Returns the texts of the answered ones (a message box's message, else
    ''' the form's name).
    ''' </summary>
    Function AnswerModals(ByVal fileName As String, ByVal job As Action) As List(Of String)
        Dim closed As New List(Of String)
        Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim answer As EventHandler = Sub(s, e)
                                         For Each open As Form In Application.OpenForms.Cast(Of Form)().Where(Function(w) w.Modal AndAlso w.Visible).ToList()
                                             Dim owner As FieldInfo = open.GetType().GetField("owner", flags)
                                             Dim dlg As FileDialog = If(owner Is Nothing, Nothing, TryCast(owner.GetValue(open), FileDialog))
                                             If dlg IsNot Nothing AndAlso fileName Is Nothing Then
                                                 open.DialogResult = DialogResult.Cancel
                                             ElseIf dlg IsNot Nothing Then
                                                 CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dlg), ComboBox).Text = fileName
                                                 CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(dlg), Button).PerformClick()
                                             Else
                                                 Dim message As FieldInfo = open.GetType().GetField("msgbox_text", flags)
                                                 closed.Add(If(message Is Nothing, open.Name, CStr(message.GetValue(open))))
                                                 open.DialogResult = DialogResult.Yes
                                             End If
                                         Next
                                     End Sub
        AddHandler Application.Idle, answer
        Try
            job()
        Finally
            RemoveHandler Application.Idle, answer
        End Try
        Return closed
    End Function

    ''' <summary>
    ''' Runs job with the registry's working directory (where the program finds it at start, Save and
    ''' Read Configuration) set to dir as the working-directory dialog stores it, then puts the value
    ''' back as it was before (removed when there was none).
    ''' </summary>
    Sub WithWorkingDirectory(ByVal dir As String, ByVal job As Action)
        ' Under Mono, closing a key (as the dialog does) ends every open key of the same name, so each
        ' step opens its own.
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(WORKING_DIRECTORY_KEY)
        Dim oldDir As Object = key.GetValue("WorkingDirectory")
        key.Close()
        Using dlg As New WorkingDirectoryDlg()
            dlg.SetWorkingDirectory(dir)
        End Using
        Try
            job()
        Finally
            key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(WORKING_DIRECTORY_KEY)
            If oldDir Is Nothing Then key.DeleteValue("WorkingDirectory", False) Else key.SetValue("WorkingDirectory", oldDir)
            key.Close()
        End Try
    End Sub

    Function GetField(ByVal f As frmMain, ByVal name As String) As Object
        Return GetType(frmMain).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
    End Function

    Sub SetField(ByVal f As frmMain, ByVal name As String, ByVal value As Object)
        GetType(frmMain).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, value)
    End Sub

    ''' <summary>
    ''' Calls a method of frmMain, private or public (protected ones of its base classes as well).
    ''' </summary>
    Function Run(ByVal f As frmMain, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return GetType(frmMain).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(f, args)
    End Function

    ''' <summary>
    ''' Replaces the one instance a singleton class keeps (Nothing: the next GetInstance makes a new
    ''' one) and returns the previous one.
    ''' </summary>
    Function SetInstance(ByVal singletonClass As Type, ByVal instance As Object) As Object
        Dim field As FieldInfo = singletonClass.GetField("_singleton", BindingFlags.NonPublic Or BindingFlags.Static)
        SetInstance = field.GetValue(Nothing)
        field.SetValue(Nothing, instance)
    End Function

End Module
