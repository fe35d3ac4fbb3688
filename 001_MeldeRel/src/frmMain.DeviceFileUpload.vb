' Builds configuration for a connected controller unit and uploads it over UDP or a serial link as
' ASCII commands that begin with '#'. GeneratingAndSendingWebFiles sets the shared folder fields
' and opens the serial port. It then has GenerateTelvilorConfFileForGlobalLogic fold everything
' into TelvilorConfForGL, writes that text to TelvilorConf.ini, and calls SendKnetSetFile, which
' repacks the project archive and uploads it after the in-memory knetSet.ini. Every upload uses
' the same handshake: a "#LOAD name,length" header, a READY reply, then the bytes. ExportFiles
' writes the XML and logo files that the generated configuration points to by path.
Imports Ionic.Zip
Imports System.Threading
Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports Telvilor.WebGenerator

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


#Region "Global Variables"

#End Region

#Region "Functions"


    ''' <summary>
    ''' Stamps the project archive with its name and uploads it. The archive is copied to
    ''' projectFile.kpr, unzipped into Temp, given an info.txt, and zipped back over the copy. When
    ''' no project is open yet, currentProjectFile is pointed at the temporary path and the save
    ''' handler is called first.
    ''' </summary>
    Private Function SendKnetSetFile() As Boolean
        Dim knetSetFilePath() As String = {"knetSet.ini"}
        Dim projectFile As String = GLTelvilorFilesFolder & "projectFile.kpr"
        Dim projectFileFolder As String = GLTelvilorFilesFolder & "Temp"
        Dim projectFiles() As String = {projectFile, GLTelvilorConfPath}

        If currentProjectFile = "" Then
            currentProjectFile = projectFile
            SaveProjectFileToolStripMenuItem_Click(Nothing, Nothing)
        End If
        If File.Exists(currentProjectFile) Then
            File.Copy(currentProjectFile, projectFile, True)
            If Not Directory.Exists(projectFileFolder) Then
                Directory.CreateDirectory(projectFileFolder)
            End If

            ' The archive is unpacked so that info.txt can be added beside its contents. The later
            ' ZipDirectory call then packs the whole Temp folder back into projectFile.kpr.
            SimpleUnzip.UnzipDirectory(projectFile, projectFileFolder)

            Dim currentProjectFile2 As String = currentProjectFile
            ' The project name is the last piece after splitting on PathSeparators, so a path
            ' ending in "\room.kpr" gives "ProjectName=room.kpr".
            Dim arr() = currentProjectFile2.Split(PathSeparators)
            Dim projectName = arr(arr.Length - 1)

            File.WriteAllText(projectFileFolder & "\info.txt", "ProjectName=" & projectName)
            SimpleUnzip.ZipDirectory(projectFileFolder, projectFile)

            ' The in-memory knetSet.ini goes first, then projectFile.kpr and TelvilorConf.ini from
            ' disk. The steps stop at the first failure. If the project file does not exist,
            ' nothing is sent and the result is True.
            If Not SendingFileToDevice(knetSetFilePath, KnetSetFile, "Writing files ....") Then
                Return False
            End If

            If Not SendingFilesToDevice(projectFiles, "Sending configuration files to device.") Then
                Return False
            End If
            ' Progress advances by 15 only after both uploads succeed.
            Me.ProgressBar1.Value = ProgressBar1.Value + 15
        End If

        Return True
    End Function



    ''' <summary>
    ''' Sends "#Time &lt;short weekday&gt;, dd.MM.yyyy, HH:mm:ss" with CRLF, but only for the model
    ''' names tested below. Every model except the first also needs ENABLED_ADVANCED_FEATURES. When
    ''' no command is sent, res stays 0 and the result is False. Otherwise the result is True when
    ''' the reply count is positive.
    ''' </summary>
    Private Function SetTime() As Boolean
        Dim buffer() As Byte = {}
        Dim res As Integer
        If (Globals.SetDateAndTime And currentConfig.deviceProps.Name.Contains("RC-52")) _
              Or ((currentConfig.deviceProps.Name.Contains("SV") Or
                  currentConfig.deviceProps.Name.Contains("RC-62") Or
                  currentConfig.deviceProps.Name.Contains("SL") Or
                  currentConfig.deviceProps.Name.Contains("WP-500")) And Globals.ENABLED_ADVANCED_FEATURES And Globals.SetDateAndTime) Then
            Dim currentTime As Date = Now()
            Dim dateText As String = currentTime.ToString("dd.MM.yyyy, HH:mm:ss")
            Dim buf() As Byte = Encoding.ASCII.GetBytes("#Time " & ScheduleTask.GetInstance().GetShortDayOfTheWeekString(Now().DayOfWeek) & ", " & dateText & vbCrLf)
            ' Both the command and the raw reply are added to usbDebugList, so the exchange is
            ' visible in the debug list.
            Me.usbDebugList.Items.Add(System.Text.ASCIIEncoding.ASCII.GetString(buf) & vbCrLf)
            res = CommSocket.GetInstance().CommunicateWithConnectedDevice(buf, buffer)
            Me.usbDebugList.Items.Add(System.Text.ASCIIEncoding.ASCII.GetString(buffer) & vbCrLf)
            ' The half-second pause follows every time command, so the caller's next command
            ' reaches the unit only after this wait.
            Thread.Sleep(500)
        End If
        If res > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Sends #STOP when FormatEnabelFlag is set. If the first attempt gets no reply, it waits a
    ''' second while pumping UI messages and retries once. A second failure gives False. When the
    ''' flag is clear, nothing is sent and Res2 = 1 makes the result True.
    ''' </summary>
    Private Function DeviceInit() As Boolean
        Dim buffer() As Byte = {}

        Dim StopCmrd() As Byte = System.Text.Encoding.ASCII.GetBytes("#STOP" & vbCr)
        Dim Res, Res2 As Integer

        If FormatEnabelFlag Then
            Res = CommSocket.GetInstance().CommunicateWithConnectedDevice(StopCmrd, buffer)
            If Res > 0 Then

            Else
                Thread.Sleep(1000)
                ' DoEvents keeps the form responsive during the pause before the retry.
                Application.DoEvents()
                Res = CommSocket.GetInstance().CommunicateWithConnectedDevice(StopCmrd, buffer)
                If Res > 0 Then

                Else
                    Return False
                End If
            End If
        Else
            Res2 = 1
        End If
        If Res > 0 Or Res2 > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Does the same as DeviceInit, with the same single retry of #STOP, and sends #FORMAT only
    ''' after #STOP has been answered. SetTime runs first and its result is ignored, so a failed
    ''' time command does not block formatting.
    ''' </summary>
    Private Function DeviceFormat() As Boolean
        Dim buffer() As Byte = {}

        Dim StopCmrd() As Byte = System.Text.Encoding.ASCII.GetBytes("#STOP" & vbCr)
        Dim FormatCmrd() As Byte = System.Text.Encoding.ASCII.GetBytes("#FORMAT" & vbCr)
        Dim Res, Res2 As Integer
        SetTime()
        If FormatEnabelFlag Then
            Res = CommSocket.GetInstance().CommunicateWithConnectedDevice(StopCmrd, buffer)
            If Res > 0 Then
                Res2 = CommSocket.GetInstance().CommunicateWithConnectedDevice(FormatCmrd, buffer)
            Else
                Thread.Sleep(1000)
                Application.DoEvents()
                Res = CommSocket.GetInstance().CommunicateWithConnectedDevice(StopCmrd, buffer)
                If Res > 0 Then
                    Res2 = CommSocket.GetInstance().CommunicateWithConnectedDevice(FormatCmrd, buffer)
                Else
                    Return False
                End If
            End If
        Else
            Res2 = 1
        End If
        ' This returns True only when #FORMAT was answered. When formatting is disabled, nothing is
        ' sent and the result is True.
        If Res2 > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Entry point for the configuration upload. It fixes the four shared path fields under
    ''' WorkingDirectory\GL, which GenerateTelvilorConfFileForGlobalLogic and SendKnetSetFile read.
    ''' Both of those must run after this assignment.
    ''' </summary>
    Private Function GeneratingAndSendingWebFiles(ByVal WorkingDirectory As String) As Boolean

        GLTelvilorFilesFolder = WorkingDirectory & "\GL\TelvilorFiles\"
        GLTelvilorConfPath = WorkingDirectory & "\GL\TelvilorFiles\TelvilorConf.ini"
        WebAccessFolderPath = WorkingDirectory & "\GL\WebAccess"
        GLFolder = WorkingDirectory & "\GL\"
        Try
            ' The port is opened only after an admin login when it is closed. If opening throws
            ' with that exact message text, the port is closed and reopened. Any other exception
            ' is swallowed and the method carries on.
            If Not CommSocket._serialPort.IsOpen Then
                Secure.Login(Globals.AdminPass)
                CommSocket._serialPort.Open()
            End If
        Catch ex As Exception
            If ex.Message.Contains("port is allready open") Then
                CommSocket._serialPort.Close()
                CommSocket._serialPort.Open()
            End If
        End Try
        If Globals.ENABLED_ADVANCED_FEATURES And WebPagesFeatureAndAnalogAudioFeatureSupported Then
            If currentConfig.deviceProps.Name.Contains("SL") Or currentConfig.deviceProps.Name.Contains("SV") Or currentConfig.deviceProps.Name.Contains("WP-500") Then
                ' The generator reads TelvilorConfForGL and overwrites it, so it has to run before
                ' the file is written. Models other than SL, SV and WP-500 return True without
                ' sending anything.
                GenerateTelvilorConfFileForGlobalLogic()
                ' TelvilorConf.ini on disk is replaced with the generated text. SendKnetSetFile
                ' then uploads it through GLTelvilorConfPath.
                File.WriteAllText(GLTelvilorConfPath, TelvilorConfForGL.ToString())
                If Not SendKnetSetFile() Then
                    Return False
                End If
                Thread.Sleep(1000)
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Assembles an INI-style text from these sections: master settings, device ports, slave
    ''' settings with six button labels, a fixed slave port list, macros, web page settings and the
    ''' working folder. The previous TelvilorConfForGL content sits between the port list and the
    ''' macros. The result is stored back into TelvilorConfForGL.
    ''' </summary>
    Private Sub GenerateTelvilorConfFileForGlobalLogic()
        ' Model names are matched against these file names by substring. The first match wins and
        ' its dashes become underscores to form the path of a file written by ExportFiles.
        Dim SpecialList() As String = _
         {"RC-62L.xml", "RC-62.xml", _
         "RC-63DL.xml", "RC-63EDL.xml", _
         "SV-551.xml", "SV-552.xml", _
         "RC-53DL.xml", "RC-53EDL.xml", _
         "SL-1.xml", "SL-14RC.xml", "WP-500.xml"}

        Dim temp As New Text.StringBuilder

        Dim MasterSettings As String = "" & vbCrLf & _
               "[Master_Settings:1]" & vbCrLf & _
               "Model Name=" & currentDeviceDetail.model & vbCrLf & _
               "IP Address=" & currentDeviceDetail.ip & vbCrLf & _
               "Port=" & currentDeviceDetail.port & vbCrLf & _
               "Description=" & currentDeviceDetail.desc & vbCrLf
        ' A fresh settings object is checked here. When its logo file is missing, the built-in
        ' logo is written into the TelvilorFiles folder.
        Dim webSettings = New DeviceWebSettings
        'Copy logo
        If Not File.Exists(webSettings.LogoFileName) Then
            SaveLogo(GLTelvilorFilesFolder & "\TelvilorLogo.png")
            webSettings.LogoFileName = GLTelvilorFilesFolder & "\TelvilorLogo.png"
        End If

        'clear web files
        For Each f In Directory.GetFiles(WebAccessFolderPath)
            File.Delete(f)
        Next

        Dim cComputerIndex As Integer
        If webSettings.KeypadSlaveModelName = Nothing Then
            cComputerIndex = 0
        End If

        Dim deviceSetup = RCDevice.GetInstance().CurrentConfigurationSetup
        For Each Filename As String In SpecialList
            If Filename.Contains(currentDeviceDetail.model) Then
                ' For example, model "SV-551" matches "SV-551.xml" and adds
                ' "ConfigurationfilePath=<folder>SV_551.xml". When no entry matches, no path line
                ' is written.
                MasterSettings += "ConfigurationfilePath=" & GLTelvilorFilesFolder & Filename.Replace("-", "_") & vbCrLf
                Exit For
            End If
        Next

        Dim DevicePorts As String = "" & vbCrLf & "[Device_Ports:1]" & vbCrLf
        For Each P As Globals.PortMap In cmbxPorts.Items
            ' Only IR, RS-232, RS-485 and relay ports from cmbxPorts are listed, one portName per
            ' line.
            If P.IsIRPort() Or P.IsRS232Port() Or P.IsRS485Port() Or P.IsRelayPort() Then
                DevicePorts += P.portName & vbCrLf
            End If
        Next

        If RCDevice.GetInstance.DeviceWebSettings Is Nothing Then
            WebSettingsInit()
        End If
        Dim Slave_Settings As String = "" & vbCrLf & _
             "[Slave_Settings:2]" & vbCrLf & _
             "Model Name = " & RCDevice.GetInstance().CurrentConfigurationSetup._slaveDevice & vbCrLf & _
             "Desription=" & currentDeviceDetail.slaveDesc & vbCrLf
        Dim i As Integer = 0
        ' Writes six labels taken from buttons 0–5, numbered from 1: "Button Label1=…" through
        ' "Button Label6=…".
        While i < 6
            Dim b = RCDevice.GetInstance().GetButton(i)

            Slave_Settings += "Button Label" + (i + 1).ToString + "=" + b.GetLabel() + vbCrLf
            i += 1
        End While
        Dim slaveMod = RCDevice.GetInstance().CurrentConfigurationSetup._slaveDevice
        ' The part after the first dash decides the variant. "RC-63E" gives "63E", which contains
        ' E, so it maps to "RC-63EDL". "RC-53" has no E in "53", so it maps to "RC-53DL". Other
        ' names are kept as they are for the lookup below.
        If slaveMod.Contains("RC-63") Then
            If slaveMod.Split("-"c)(1).Contains("E") Then
                slaveMod = "RC-63EDL"
            Else
                slaveMod = "RC-63DL"
            End If
        ElseIf slaveMod.Contains("RC-53") Then
            If slaveMod.Split("-"c)(1).Contains("E") Then
                slaveMod = "RC-53EDL"
            Else
                slaveMod = "RC-53DL"
            End If
        ElseIf slaveMod.Contains("RC-62") Then
            If slaveMod.Split("-"c)(1).Contains("L") Then
                slaveMod = "RC-62L"
            Else
                slaveMod = "RC-62"
            End If
        End If

        For Each Filename As String In SpecialList
            If Filename.Contains(slaveMod) Then
                Slave_Settings += "ConfigurationfilePath=" & GLTelvilorFilesFolder & Filename.Replace("-", "_") & vbCrLf
                Exit For
            End If
        Next

        Dim Macros As String = "[Macros]" & vbCrLf
        Dim MacrosTypes As String = ""
        Dim CheckMacros As New List(Of String)
        ' Startup and inactivity macros are left out, as are macros with no commands. Each
        ' remaining macro adds one "Type,UserDescription" line under [Macros].
        For Each n As TreeNode In treeSpecialMacros.Nodes
            Dim macto = CType(n.Tag, RCMacro)

            If Not (macto.Type.ToString.Contains("STARTUP") Or macto.Type.ToString.Contains("INACTIVITY")) Then
                If Not macto.Commands Is Nothing Then
                    If macto.Commands.Count > 0 Then
                        CheckMacros.Add(macto.Type.ToString)
                        MacrosTypes += macto.Type.ToString + "," + macto.UserDescription + vbCrLf
                    End If
                End If
            End If
        Next

        Macros += MacrosTypes + vbCrLf
        ' The slave port list is fixed text and does not depend on cmbxPorts.
        Dim PortsLinks As String = "" & vbCrLf & _
                        "[Device_Ports:2]" & vbCrLf & _
                        "RS-232_1" & vbCrLf & _
                        "IR_1" & vbCrLf & _
                        "RELAY_1" & vbCrLf & _
                        "RELAY_2" & vbCrLf & _
                        "KNET_1" & vbCrLf & _
                        "KNET_2" & vbCrLf

        ' The settings can still be missing after WebSettingsInit, so English and a logo of "N/A"
        ' are set here and used by the lines below.
        If RCDevice.GetInstance().DeviceWebSettings Is Nothing Then
            Dim newWebGenSet As DeviceWebSettings = New DeviceWebSettings
            newWebGenSet.Language = Globals.Language.English
            newWebGenSet.LogoFileName = "N/A"
            RCDevice.GetInstance().DeviceWebSettings = newWebGenSet
        End If

        Dim WorkingDirectory As String = "[Working_Directory_Folder]" & _
            vbCrLf & "Path=" & WebAccessFolderPath & "\" & vbCrLf
        ' This line reads the settings object that the check above guarantees is present.
        Dim LanguageSetting As String = "Language=" & RCDevice.GetInstance.DeviceWebSettings.GetLangString()
        Dim LogoFileName As String
        ' A logo path that no longer exists on disk is replaced in the shared settings with the
        ' default logo path. The replacement persists beyond this method.
        If Not File.Exists(RCDevice.GetInstance().DeviceWebSettings.LogoFileName) Then
            RCDevice.GetInstance().DeviceWebSettings.LogoFileName = GLTelvilorFilesFolder & "TelvilorLogo.png"
        End If
        If RCDevice.GetInstance().DeviceWebSettings.LogoFileName <> "" And RCDevice.GetInstance().DeviceWebSettings.LogoFileName <> "N/A" Then
            LogoFileName = "LogoFileName=" & RCDevice.GetInstance().DeviceWebSettings.LogoFileName
        Else
            LogoFileName = "LogoFileName=" & GLTelvilorFilesFolder & "TelvilorLogo.png"
        End If
        Dim LogoURL As String
        If RCDevice.GetInstance().DeviceWebSettings.LogoURL <> "" Then
            LogoURL = "LogoURL=" & RCDevice.GetInstance().DeviceWebSettings.LogoURL
        Else
            LogoURL = "LogoURL=http://www.devicemaker.example"
        End If
        Dim RoomName As String = "RoomName=" & RCDevice.GetInstance().DeviceWebSettings.RoomName
        Dim FirstDayOfWeek As String = "FirstDayOfWeek=" & RCDevice.GetInstance().DeviceWebSettings.WeekStart
        Dim WebPageSettings As String = _
            "[Web_Page_Settings]" & vbCrLf & _
            LanguageSetting & vbCrLf & _
            "ColorScheme=DEFAULT" & vbCrLf & _
            LogoFileName & vbCrLf & _
            LogoURL & vbCrLf & _
            RoomName & vbCrLf & _
            FirstDayOfWeek & vbCrLf

        Dim cfgFileString As New StringBuilder
        ' Models whose name contains "SL-14" get no slave settings and no fixed slave port list.
        ' All other sections are kept in the same order.
        If Not currentConfig.deviceProps.Name.Contains("SL-14") Then
            cfgFileString.Append(MasterSettings & DevicePorts & _
                 Slave_Settings & _
                 PortsLinks & vbCrLf & TelvilorConfForGL.ToString() & Macros & WebPageSettings & vbCrLf & WorkingDirectory)
        Else
            cfgFileString.Append(MasterSettings & DevicePorts & vbCrLf & TelvilorConfForGL.ToString & Macros & WebPageSettings & vbCrLf & WorkingDirectory)
        End If
        ' The whole file replaces TelvilorConfForGL, and its previous content was embedded above,
        ' so calling this method twice nests the earlier output inside the new one.
        TelvilorConfForGL = cfgFileString
    End Sub


    ''' <summary>
    ''' Rebuilds Globals.MacroSchedulerTxtFile from scratch. Timer1 is stopped first. Each special
    ''' macro that has commands and whose name lacks "Inactivity" and "Startup" gets a "[Type]"
    ''' header on its own line. Below it come the ScheduleScriptString outputs of every scheduled
    ''' task whose ActiveMacro has the same Type. A macro with no matching tasks still gets its
    ''' header with an empty body.
    ''' </summary>
    Public Sub GetSchedulerScript()
        Dim MacrosKnetScript As String = ""
        Dim macroScript As String = ""
        Dim macros As New List(Of RCMacro)
        Globals.MacroSchedulerTxtFile = ""
        Timer1.Stop()
        Dim num As Integer
        For Each m As RCMacro In RCDevice.GetInstance().SpecialMacros
            num = m.GetCommandsCount()
            If num > 0 Then
                If Not m.Name.Contains("Inactivity") And Not m.Name.Contains("Startup") Then
                    macros.Add(m)
                End If
            End If
        Next
        For Each m As RCMacro In macros
            macroScript = ""
            For Each t As ScheduleTask In RCDevice.GetInstance().ScheduleTaskList
                If m.Type.Equals(t.ActiveMacro.Type) Then
                    macroScript += t.ScheduleScriptString()
                End If
            Next
            MacrosKnetScript += vbCrLf & "[" & m.Type.ToString() & "]" & vbCrLf & macroScript
        Next
        Globals.MacroSchedulerTxtFile = MacrosKnetScript
    End Sub

    ''' <summary>
    ''' Uploads each listed name through SendingFileToDevice, using tempEtherentConfigJS as the
    ''' content. The result is stored in flag as well as returned. Progress advances by 5 before the
    ''' upload and by 5 after it, even when the upload fails.
    ''' </summary>
    Public Function SendingWebFilesToDevice() As Boolean
        Dim ListWebFiles() As String = { _
            "Kontroller.jar", "bluecurve.css", _
            "main.css", "audio.htm", _
            "config.htm", "index.htm", _
            "loading.htm", "logic.htm", _
            "panel.htm", "rcconfig.htm", _
            "rcEpanel.htm", "rcpanel.htm", _
            "secure.htm", "button_red.jpg", _
            "button_white.jpg", "favicon.ico", _
            "handle_horizontal.png", "handle_vertical.png", _
            "header_1.png", "led_green_off.gif", _
            "led_green_on.gif", "led_red_off.gif", _
            "led_red_on.gif", "main_bottom_left_shade.gif", _
            "reset.gif", "submit.gif", _
            "configJS.js", "KontrollerJS.js", _
            "range.js", "rcKontroller.js", _
            "secureJS.js", "slider.js", _
            "timer.js", "ethernetConfig.js"}
        Dim ListWebFiles2() As String = {"submit.gif", "ethernetConfig.js"}
        StatusLabel.Text = "Writing web files ...."
        Me.ProgressBar1.Value = ProgressBar1.Value + 5
        Dim tempEtherentConfigJS = New StringBuilder()
        ' For ip A and port P this produces two lines: var ip = "A"; and var port = "P";
        tempEtherentConfigJS.Append("var ip = " & """" & currentDeviceDetail.ip & """" & ";" & vbCrLf & _
                "var port = """ & currentDeviceDetail.port & """" & ";")
        flag = SendingFileToDevice(ListWebFiles, tempEtherentConfigJS, "Writing Web Files...")
        Me.ProgressBar1.Value = ProgressBar1.Value + 5
        Return flag
    End Function

    ''' <summary>
    ''' Creates the GL\TelvilorFiles and GL\WebAccess folders under the working directory,
    ''' overwrites the model XML files from resources, and writes the default logo. It also sets the
    ''' same shared path fields as GeneratingAndSendingWebFiles.
    ''' </summary>
    Public Function ExportFiles() As Boolean

        Dim WorkingDirectory As String = GetWorkingDirectory()
        GLTelvilorFilesFolder = WorkingDirectory & "\GL\TelvilorFiles\"
        GLTelvilorConfPath = WorkingDirectory & "\GL\TelvilorFiles\TelvilorConf.ini"
        WebAccessFolderPath = WorkingDirectory & "\GL\WebAccess"
        GLFolder = WorkingDirectory & "\GL\"

        If Not Directory.Exists(WorkingDirectory & "\GL\TelvilorFiles") Then
            Directory.CreateDirectory(WorkingDirectory & "\GL\TelvilorFiles")
        End If
        If Not Directory.Exists(WorkingDirectory & "\GL\WebAccess") Then
            Directory.CreateDirectory(WorkingDirectory & "\GL\WebAccess")
        End If


        ' The underscore names match the ConfigurationfilePath entries written into
        ' TelvilorConf.ini.
        File.WriteAllText(GLTelvilorFilesFolder & "\RC_62L.xml", My.Resources.RC_62L)
        File.WriteAllText(GLTelvilorFilesFolder & "\RC_63DL.xml", My.Resources.RC_63DL)
        File.WriteAllText(GLTelvilorFilesFolder & "\RC_63EDL.xml", My.Resources.RC_63EDL)
        File.WriteAllText(GLTelvilorFilesFolder & "\SV_551.xml", My.Resources.SV_551)
        File.WriteAllText(GLTelvilorFilesFolder & "\SV_552.xml", My.Resources.SV_552)
        File.WriteAllText(GLTelvilorFilesFolder & "\RC_53EDL.xml", My.Resources.RC_53EDL)
        File.WriteAllText(GLTelvilorFilesFolder & "\RC_53DL.xml", My.Resources.RC_53DL)
        File.WriteAllText(GLTelvilorFilesFolder & "\SL_1.xml", My.Resources.SL_1)
        File.WriteAllText(GLTelvilorFilesFolder & "\SL_14RC.xml", My.Resources.SL_14RC)
        File.WriteAllText(GLTelvilorFilesFolder & "\WP_500.xml", My.Resources.SL_14RC)
        SaveLogo(GLTelvilorFilesFolder & "\TelvilorLogo.png")
    End Function

    ' Image.Save(path) goes straight to GDI+, which MONO_IOMAP does not reach; a FileStream does.
    Private Sub SaveLogo(ByVal fileName As String)
        ' File.Create truncates any existing logo. The Using block closes the stream after the
        ' header_1 resource has been encoded as PNG.
        Using logo As FileStream = File.Create(fileName)
            My.Resources.header_1.Save(logo, System.Drawing.Imaging.ImageFormat.Png)
        End Using
    End Sub

    ''' <summary>
    ''' Copies a whole file into memory. The capacity is set to the file length and the file is
    ''' rewound before reading. The memory stream is rewound at the end, so the caller reads from
    ''' byte 0.
    ''' </summary>
    Private Function FileStream2MemoryStream(ByVal FStream As FileStream) As MemoryStream

        Dim MStream As New MemoryStream(FStream.Length)

        Dim Reader As Object = New BinaryReader(FStream)
        Reader.BaseStream.Position = 0        'reset our file position
        Dim allData() As Byte = Reader.ReadBytes(FStream.Length)
        MStream.Write(allData, 0, FStream.Length)

        MStream.Position = 0                  'reset our stream position
        Return MStream
    End Function

    ''' <summary>
    ''' Uploads files from disk one after another. Paths that do not exist and empty files are
    ''' skipped without error. The header carries only the last path segment, so
    ''' "…\TelvilorConf.ini" of 1200 bytes is announced as "#LOAD TelvilorConf.ini,1200" followed by
    ''' CR. Any failed step returns False at once. Files already sent stay on the unit.
    ''' </summary>
    Public Function SendingFilesToDevice(ByVal FilesPath() As String, ByVal ProccessDescription As String) As Boolean
        Dim fs As FileStream = Nothing
        For Each f As String In FilesPath
            If FileIO.FileSystem.FileExists(f) Then
                fs = New FileStream(f, FileMode.Open)
                Dim ms As New MemoryStream
                ms = FileStream2MemoryStream(fs)
                ' The file is closed as soon as its bytes are in memory. The transfer then works
                ' only from the MemoryStream.
                fs.Close()
                If ms.Length > 0 Then

                    StatusLabel.Text = ProccessDescription & "  " & f
                    ' Progress moves by one for each non-empty file, before that file is sent.
                    Me.ProgressBar1.Value = ProgressBar1.Value + 1
                    Dim sarr() = f.Split(PathSeparators)
                    Dim fileName = sarr(sarr.Length - 1)
                    Dim sendingCommand As String = "#LOAD " & fileName & "," & ms.Length.ToString & vbCr
                    Dim resultStr As String = "LOAD " & f & "," & ms.Length.ToString & " OK"
#Region "Preparing Command Buffer And Expected Result Buffer"
                    Dim commandBuffer() As Byte = System.Text.ASCIIEncoding.ASCII.GetBytes(sendingCommand)
                    Dim commandResultBuffer() As Byte = {}
                    Dim commandResult As String = String.Empty
                    Dim buf2() As Byte = System.Text.ASCIIEncoding.ASCII.GetBytes(sendingCommand)
                    Dim result As Integer
#End Region
                    Application.DoEvents()

                    If CommSocket.GetInstance.connection._CommunicationMethod = CommunicationMethods.Ethernet_UDP Then
                        result = CommSocket.GetInstance.CommunicateWithDeviceUDP(currentConn.IP, currentConn.Port, commandBuffer, commandResultBuffer)
                        Dim bb = System.Text.ASCIIEncoding.ASCII.GetString(commandResultBuffer)
                        If System.Text.ASCIIEncoding.ASCII.GetString(commandResultBuffer).Contains("ERR 011") Then
                            MsgBox("There is not enougth memory space for your configuration,please clean device configuration and try again.")
                            StringResult = System.Text.ASCIIEncoding.ASCII.GetString(commandResultBuffer)
                            Return False
                        End If

                        ' File data goes out only after the unit answers READY to the #LOAD
                        ' header. Any other reply aborts the batch, as does a data transfer that
                        ' gets no answer or an ERR.
                        If System.Text.ASCIIEncoding.ASCII.GetString(commandResultBuffer).Contains("READY") Then
                            result = CommSocket.GetInstance().CommunicateWithDeviceUDPForSendingFiles(currentConn.IP, currentConn.Port, ms, commandResultBuffer)
                            commandResult = System.Text.ASCIIEncoding.ASCII.GetString(commandResultBuffer)
                            If result <= 0 Or commandResult.Contains("ERR") Then
                                ms.Close()
                                Return False
                            End If
                        Else
                            ms.Close()
                            Return False
                        End If
                    ElseIf CommSocket.GetInstance.connection._CommunicationMethod = CommunicationMethods.Serial_COM _
                    Or currentConn.ProtocolType = CommunicationMethods.Serial_USB Then
                        result = CommSocket.CommunicateWithDeviceCOM(currentConn.SerialPort, commandBuffer, commandResultBuffer)

                        ' A reply containing "004" triggers an admin login and a single resend of
                        ' the same header. The checks below then look at the second reply.
                        If System.Text.ASCIIEncoding.ASCII.GetString(commandResultBuffer).Contains("004") Then
                            Secure.Login(Globals.AdminPass)
                            result = CommSocket.CommunicateWithDeviceCOM(currentConn.SerialPort, commandBuffer, commandResultBuffer)
                        End If

                        If System.Text.ASCIIEncoding.ASCII.GetString(commandResultBuffer).Contains("ERR 011") Then
                            MsgBox("There is not enougth memory space for your configuration,please clean device configuration and try again.")
                            StringResult = System.Text.ASCIIEncoding.ASCII.GetString(commandResultBuffer)
                            Return False
                        End If

                        If System.Text.ASCIIEncoding.ASCII.GetString(commandResultBuffer).Contains("READY") Then
                            Thread.Sleep(500)
                            If Not SendingFileThroughSerialPort(ms, commandResult, fileName) Then
                                ms.Close()
                                Return False
                            End If
                        Else
                            ms.Close()
                            Return False
                        End If

                    End If
                End If
                ms.Close()
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' The in-memory sibling of SendingFilesToDevice: the ASCII text of content is uploaded under
    ''' each of fileNames with "#LOAD name,length", over UDP or the serial port. A reply with
    ''' "ERR 011" (no memory) or without READY stops with False, as does a data transfer that gets
    ''' no answer or an ERR; on serial a "004" reply logs in as admin and the command is sent once
    ''' more.
    ''' </summary>
    Public Function SendingFileToDevice(ByVal fileNames() As String, ByVal content As StringBuilder, ByVal description As String) As Boolean
        For Each fileName As String In fileNames
            ' A new stream is built for each name, so every upload starts at position 0 with the
            ' full text. ASCII encoding turns characters outside ASCII into '?' before the length
            ' is counted.
            Dim ms As New MemoryStream(System.Text.Encoding.ASCII.GetBytes(content.ToString()))
            StatusLabel.Text = description & "  " & fileName
            Dim commandBuffer() As Byte = System.Text.Encoding.ASCII.GetBytes("#LOAD " & fileName & "," & ms.Length.ToString & vbCr)
            Dim reply() As Byte = {}
            Application.DoEvents()

            ' The transport is decided once per file. The data transfer below then uses the same
            ' path as the header. With neither UDP nor serial, nothing is sent for that name.
            Dim udp As Boolean = CommSocket.GetInstance.connection._CommunicationMethod = CommunicationMethods.Ethernet_UDP
            If udp Then
                CommSocket.GetInstance.CommunicateWithDeviceUDP(currentConn.IP, currentConn.Port, commandBuffer, reply)
            ElseIf CommSocket.GetInstance.connection._CommunicationMethod = CommunicationMethods.Serial_COM _
            Or currentConn.ProtocolType = CommunicationMethods.Serial_USB Then
                CommSocket.CommunicateWithDeviceCOM(currentConn.SerialPort, commandBuffer, reply)
                If System.Text.Encoding.ASCII.GetString(reply).Contains("004") Then
                    Secure.Login(Globals.AdminPass)
                    CommSocket.CommunicateWithDeviceCOM(currentConn.SerialPort, commandBuffer, reply)
                End If
            Else
                ' As in SendingFilesToDevice, without a UDP or serial link nothing is sent.
                Continue For
            End If

            Dim replyText As String = System.Text.Encoding.ASCII.GetString(reply)
            If replyText.Contains("ERR 011") Then
                MsgBox("There is not enougth memory space for your configuration,please clean device configuration and try again.")
                StringResult = replyText
                Return False
            End If
            If Not replyText.Contains("READY") Then Return False

            If udp Then
                If CommSocket.GetInstance().CommunicateWithDeviceUDPForSendingFiles(currentConn.IP, currentConn.Port, ms, reply) <= 0 _
                    OrElse System.Text.Encoding.ASCII.GetString(reply).Contains("ERR") Then Return False
            Else
                Thread.Sleep(500)
                ' On the serial path the transfer's reply text goes into the shared StringResult
                ' field.
                If Not SendingFileThroughSerialPort(ms, StringResult, fileName) Then Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Escapes characters for the command protocol. '#' becomes \1, '@' becomes \2 and '\' is
    ''' doubled, so "a#b@c\" becomes "a\1b\2c\\". A Nothing input returns an empty string.
    ''' </summary>
    Private Function ReplaceProblematicChars(ByVal desc As String) As String
        If desc = Nothing Then
            desc = ""
        End If
        Dim d() As Char = desc.ToCharArray()
        Dim newDesc As String = ""
        For Each c As Char In d
            Select Case c
                Case "#"
                    newDesc += ("\1")
                Case "@"
                    newDesc += ("\2")
                Case "\"
                    newDesc += ("\\")
                Case Else
                    newDesc += (c)
            End Select
        Next
        Return newDesc
    End Function

#End Region

End Class
