' Manages projects for the main form and handles keypad-label and monitor-event selection. A
' project is a .kpr zip archive. To save, the code writes the configuration as <name>.cfg and the
' drivers into a uniquely named scratch folder, zips that folder to <name>.kpr and deletes it. To
' load, it unzips the archive into a TelvilorTempFolder beside it, loads the .cfg, adds any .drv
' drivers not already known to the shared driver store, and deletes the folder. currentProjectFile
' ties these paths together: the save, load and device-read handlers set it, and Save and
' OpenLastProjectFile start from it. The RC4 label handlers keep each label's RCMacro both in its
' Tag and in RCDevice's per-input macro list, and the tab handlers copy the list entries back into
' the Tags.
Imports System.ComponentModel
Imports System.IO.Ports
Imports System.Threading

Imports System.Management
Imports System.IO
Imports Ionic.Zip


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "V Global Variables"
    '**************************************************************************
    '                        G L O B A L     V A R I A B L E S              
    '**************************************************************************
    ' Names are cut at either: Mono's file dialogs and folder listings give "/", the program builds with "\".
    Private Shared ReadOnly PathSeparators() As Char = {"\"c, "/"c}

#End Region

#Region "Device Properties"
#End Region

#Region "Devices Tab Control"
#End Region

#Region "Monitor Events Tab Control"
#End Region

#Region "Save Option"
    ''' <summary>
    ''' Save As. It proposes a file name, and on OK it packs the current configuration and drivers
    ''' into the chosen .kpr. When New Project calls it with a Nothing sender, a cancelled dialog
    ''' instead sets up a new or existing project under the proposed name.
    ''' </summary>
    Private Sub SaveProjectFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveProjectFileToolStripMenuItem.Click
        Dim saveDialog As New SaveFileDialog

        Dim projectFile As String = currentProjectFile
        ' Length runs from the last "\" or "/" to the last dot, so the name keeps its trailing dot
        ' and "kpr" or "cfg" can be appended. "C:\p\Room.kpr" gives "Room." here.
        Dim filenameForZip As String = projectFile.Substring(projectFile.LastIndexOfAny(PathSeparators) + 1, projectFile.LastIndexOf(".") - projectFile.LastIndexOfAny(PathSeparators))
        saveDialog.DefaultExt = "*.kpr"
        saveDialog.Filter = "Telvilor RC-SV Project Files (*.kpr)|*.kpr"
        saveDialog.InitialDirectory = Directory.GetCurrentDirectory

        ' An empty currentProjectFile gives -1 from both searches, so start 0 and length -1 - (-1)
        ' = 0 give an empty name and the default project name is proposed.
        If filenameForZip = "" Then
            saveDialog.FileName = "TelvilorProject1.kpr"
        Else
            saveDialog.FileName = filenameForZip & "kpr"
        End If


        Dim fileNameForSaveas As String = ""

        Dim result As Integer = saveDialog.ShowDialog()

        ' ShowDialog returns a DialogResult, and 1 is DialogResult.OK, so this branch runs only
        ' when the user confirmed a file.
        If result = 1 Then
            Dim filefromgui = saveDialog.FileName
            currentProjectFile = filefromgui
            ' Same cut as above, applied to the chosen path: "D:\x\Hall.kpr" gives "Hall.", which
            ' names both the .cfg inside the archive and the menu captions.
            fileNameForSaveas = saveDialog.FileName.Substring(saveDialog.FileName.LastIndexOfAny(PathSeparators) + 1, saveDialog.FileName.LastIndexOf(".") - saveDialog.FileName.LastIndexOfAny(PathSeparators))
            ' The FileName property contains the selected file name
            ' The folder the archive is built from gets a name of its own, so a folder of the user's
            ' that has the project's name is neither packed nor deleted.
            Dim filenameForZip2 As String = filefromgui.Substring(0, filefromgui.LastIndexOf(".")) & "." & Guid.NewGuid().ToString("N")
            ' The archive path swaps the last extension for .kpr: "D:\x\Hall.kpr" stays
            ' "D:\x\Hall.kpr", and "D:\x\Hall.dat" would become "D:\x\Hall.kpr".
            Dim filelocationForZip2 As String = filefromgui.Substring(0, filefromgui.LastIndexOf(".")) & ".kpr"
            Dim savedDirectoryPath As String = filenameForZip2
            System.IO.Directory.CreateDirectory(filenameForZip2)
            ' The configuration goes into the scratch folder first, so the zip step below picks it
            ' up together with the drivers.
            SaveConfiguration(filenameForZip2 & "\" & fileNameForSaveas & "cfg", False)

            SaveProjectFileToolStripMenuItem.Text = "Save " & fileNameForSaveas & "kpr As..."
            SaveToolStripMenuItem1.Text = "Save " & fileNameForSaveas & "kpr"
            SaveToolStripMenuItem1.Enabled = True

            ' Drivers are written into the same folder. Zipping must come after both writes, and
            ' the recursive delete must come after the zip, or the archive would miss files.
            SaveDrivers(savedDirectoryPath)
            SimpleUnzip.ZipDirectory(savedDirectoryPath, filelocationForZip2)

            Directory.Delete(filenameForZip2, True)

        Else
            ' A Save As cancelled from the menu leaves the project and its configuration as they
            ' are; the steps below set up the new project of New Project and of an upload.
            If sender IsNot Nothing Then Exit Sub
            ' The new project path joins the dialog's InitialDirectory (the working directory set
            ' above) with the FileName the dialog still holds after the cancel.
            currentProjectFile = saveDialog.InitialDirectory & "\" & saveDialog.FileName

            'now get the name : 1 name for the module Name AND EXTENSION FOR THE config
            fileNameForSaveas = saveDialog.FileName.Substring(saveDialog.FileName.LastIndexOfAny(PathSeparators) + 1, saveDialog.FileName.LastIndexOf(".") - saveDialog.FileName.LastIndexOfAny(PathSeparators))


            SaveProjectFileToolStripMenuItem.Text = "Save " & saveDialog.FileName & " As..."
            SaveToolStripMenuItem1.Text = "Save " & fileNameForSaveas & "kpr"
            SaveToolStripMenuItem1.Enabled = True


            'In case project is a new project uses the basic configSetupFile
            If Not File.Exists(currentProjectFile) Then
                ConfigurationSetupInit()
                If Not LoadConfiguration(defaultConfigFileName) Then
                    SetDeviceType(New DeviceProperties(DeviceTypes.SV551))
                End If
            Else
                OpenLastProjectFile()
            End If
        End If

    End Sub
#End Region

#Region "Load Option"
    ''' <summary>
    ''' Load. It unzips the chosen .kpr, finds the configuration named by info.txt, loads it, merges
    ''' drivers not yet known, and then makes the archive the current project.
    ''' </summary>
    Private Sub LoadProjectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadProjectToolStripMenuItem.Click
        Dim loadDialog As New OpenFileDialog

        loadDialog.DefaultExt = "*.kpr"
        loadDialog.Filter = "Telvilor RC-SV Project Files (*.kpr)|*.kpr"

        Dim fileNameForLoad As String

        loadDialog.InitialDirectory = Directory.GetCurrentDirectory

        Dim result As Integer = loadDialog.ShowDialog()
        If result = 1 Then
            ' Folder holding the archive. The scratch folder is a fixed-name child of it and is
            ' deleted again after a successful load.
            Dim fileDirectory As String = loadDialog.FileName.Substring(0, loadDialog.FileName.LastIndexOfAny(PathSeparators))
            fileNameForLoad = loadDialog.FileName.Substring(loadDialog.FileName.LastIndexOfAny(PathSeparators) + 1, loadDialog.FileName.LastIndexOf(".") - loadDialog.FileName.LastIndexOfAny(PathSeparators))
            Dim tempFileDir As String = fileDirectory & "\" & "TelvilorTempFolder"


            Dim fileToLoad As String

            ' The archive must be unpacked before info.txt and the .cfg can be read from the
            ' scratch folder.
            SimpleUnzip.UnzipDirectory(loadDialog.FileName, tempFileDir)
            Try
                ' info.txt is split on "=", and the second piece is the project name.
                ' "Name=Hall.kpr" with a trailing newline gives "Hall.kpr\r\n". Cutting after the
                ' last dot gives "Hall.", which also drops the newline, and the file opened is
                ' "Hall.cfg".
                Dim fileText As String = File.ReadAllText(tempFileDir & "\" & "info.txt")
                Dim splited As String() = fileText.Split("=")
                fileToLoad = splited(1)
                Dim index As Integer = fileToLoad.LastIndexOf(".")
                fileToLoad = fileToLoad.Substring(0, index + 1)
                ' The name from info.txt is checked before it is used to build a path, so a name
                ' resolving outside the scratch folder throws into the Catch below.
                RequirePathInFolder(tempFileDir, fileToLoad & "cfg")
            Catch
                ' Any failure (no info.txt, no "=", or a name outside the folder) falls back to
                ' the archive's own name, such as "Hall." for "Hall.kpr".
                fileToLoad = fileNameForLoad
            End Try
            ' On failure only a message is shown; currentProjectFile, the menu captions and the
            ' settings keep their previous values.
            If Not LoadConfiguration(tempFileDir & "\" & fileToLoad & "cfg") Then
                MsgBox("Configuration load failed", MsgBoxStyle.Critical)
            Else
                RefreshPorts()

                RefreshButtonLabels()

                DeactivateDeviceButton()


                BuildMonitorEventsMacros()

                'Load ALL FILES (DRIVERS)
                Dim allFiles As String() = System.IO.Directory.GetFiles(tempFileDir)
                For Each FoundFile As String In allFiles
                    ' FoundFile will be like "PathToFolder\FileName.extension"
                    Dim fName As String = FoundFile.Substring(FoundFile.LastIndexOfAny(PathSeparators) + 1, FoundFile.Length - FoundFile.LastIndexOfAny(PathSeparators) - 1)

                    ' The test is on the full path, so ".drv" anywhere in it counts, not only as
                    ' the extension.
                    If FoundFile.Contains(".drv") Then
                        ' Drivers already known by this name are skipped, and new ones are read
                        ' from the scratch folder before it is deleted below.
                        If Not IsDriverExist(fName) Then
                            'move from temp folder the driver
                            Drivers.GetInstance().AddDriverFromFile(FoundFile)
                        End If
                    End If
                Next


                ' The count covers every unpacked file, including the .cfg and info.txt. The
                ' driver store is therefore saved whenever the archive held more than one file,
                ' whether or not a driver was added.
                If allFiles.Length > 1 Then
                    Drivers.Save(defaultDriversFileName)
                End If

                Directory.Delete(tempFileDir, True)

                currentProjectFile = loadDialog.FileName

                SaveProjectFileToolStripMenuItem.Text = "Save " & fileNameForLoad & "kpr As..."
                SaveToolStripMenuItem1.Text = "Save " & fileNameForLoad & "kpr"
                SaveToolStripMenuItem1.Enabled = True

                ' Records the loaded archive under the LastProjectFile application setting.
                My.Settings("LastProjectFile") = currentProjectFile

                MsgBox("Configuration loaded successfully", MsgBoxStyle.Information)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Opens the archive named by currentProjectFile the same way as Load, but it takes the .cfg
    ''' name from the archive name rather than from info.txt. It does not rebuild the monitor event
    ''' macros, update settings or confirm success. A Nothing or empty path exits at once, because
    ''' VB string "=" treats Nothing as equal to "".
    ''' </summary>
    Private Sub OpenLastProjectFile()
        Dim filefromgui As String = currentProjectFile

        If filefromgui = "" Then
            Exit Sub
        Else



            Dim fileDirectory As String = currentProjectFile.Substring(0, currentProjectFile.LastIndexOfAny(PathSeparators))
            ' "C:\p\Hall.kpr" gives "Hall.", so the configuration must be stored as Hall.cfg
            ' inside the archive.
            Dim fileNameForLoad As String = currentProjectFile.Substring(currentProjectFile.LastIndexOfAny(PathSeparators) + 1, currentProjectFile.LastIndexOf(".") - currentProjectFile.LastIndexOfAny(PathSeparators))
            Dim tempFileDir As String = fileDirectory & "\" & "TelvilorTempFolder"

            SimpleUnzip.UnzipDirectory(filefromgui, tempFileDir)

            If Not LoadConfiguration(tempFileDir & "\" & fileNameForLoad & "cfg") Then
                MsgBox("Configuration load failed", MsgBoxStyle.Critical)
            Else
                RefreshPorts()

                RefreshButtonLabels()

                DeactivateDeviceButton()


                'Load ALL FILES (DRIVERS)
                Dim allFiles As String() = System.IO.Directory.GetFiles(tempFileDir)
                For Each FoundFile As String In allFiles
                    ' FoundFile will be like "PathToFolder\FileName.extension"
                    Dim fName As String = FoundFile.Substring(FoundFile.LastIndexOfAny(PathSeparators) + 1, FoundFile.Length - FoundFile.LastIndexOfAny(PathSeparators) - 1)
                    If FoundFile.Contains(".drv") Then
                        If Not IsDriverExist(fName) Then
                            'move from temp folder the driver
                            Drivers.GetInstance().AddDriverFromFile(FoundFile)
                            ' Here the driver store is saved after each driver added, rather than
                            ' once after the loop as in Load.
                            Drivers.Save(defaultDriversFileName)
                        End If
                    End If

                Next

                Directory.Delete(tempFileDir, True)

                SaveProjectFileToolStripMenuItem.Text = "Save " & fileNameForLoad & "kpr As..."
                SaveToolStripMenuItem1.Text = "Save " & fileNameForLoad & "kpr"
                SaveToolStripMenuItem1.Enabled = True
            End If

        End If
    End Sub
#End Region

#Region "New Option"
    ''' <summary>
    ''' Resets everything only after the user confirms. It clears the configuration, lets the user
    ''' pick a setup, applies it, and then names the new project through the Save As handler.
    ''' </summary>
    Private Sub NewProjectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewProjectToolStripMenuItem.Click
        If (MsgBox("This will discard the active configuration." & vbNewLine & "Are you sure?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo) = MsgBoxResult.Yes) Then
            DeactivateDeviceButton()

            ClearConfiguration()
            DeactivateDeviceButton()
            ' The setup dialog is modal, so the device type, web settings and buttons below are
            ' built from what the user chose in it.
            My.Forms.ConfigurationSetup.ShowDialog()
            NewChangeDeviceType()
            ' WebSettingsInit picks the keypad model from the current setup's slave device, so
            ' that setup must be in place before it runs.
            WebSettingsInit()

            SetButtonsByConfiguration()
            SetDeviceTypeByConfiguration()

            ' A Nothing sender makes a cancelled Save As fall through to its new-project setup
            ' instead of leaving things unchanged.
            SaveProjectFileToolStripMenuItem_Click(Nothing, Nothing)
            PortMappingsToolStripMenuItem_Click(Nothing, Nothing)


        End If

    End Sub

    ''' <summary>
    ''' Replaces the device's web settings with a fresh object holding fixed defaults. Only the
    ''' keypad model depends on the configuration: a slave containing "RC-53E" or "RC-63E" gives
    ''' RC-63EDL, and any other slave gives RC-63DL.
    ''' </summary>
    Private Sub WebSettingsInit()
        RCDevice.GetInstance.DeviceWebSettings = New DeviceWebSettings
        RCDevice.GetInstance.DeviceWebSettings.LogoFileName = GLTelvilorFilesFolder & "\TelvilorLogo.png"
        RCDevice.GetInstance.DeviceWebSettings.LogoURL = " http://www.vendor.example"
        RCDevice.GetInstance.DeviceWebSettings.Language = Language.English
        RCDevice.GetInstance.DeviceWebSettings.RoomName = "Room 1"
        RCDevice.GetInstance.DeviceWebSettings.WeekStart = "Monday"
        If RCDevice.GetInstance.CurrentConfigurationSetup._slaveDevice.Contains("RC-53E") Or RCDevice.GetInstance.CurrentConfigurationSetup._slaveDevice.Contains("RC-63E") Then
            RCDevice.GetInstance.DeviceWebSettings.KeypadSlaveModelName = "RC-63EDL"
        Else
            RCDevice.GetInstance.DeviceWebSettings.KeypadSlaveModelName = "RC-63DL"
        End If
    End Sub

    ''' <summary>
    ''' Default setup used when Save As opens a project name with no file behind it: SV-551 master
    ''' with an RC-63DL slave, master-slave mode, and the stand-alone device also set to RC-63DL.
    ''' </summary>
    Private Sub ConfigurationSetupInit()
        Dim ConfigurationSetups As ConfigurationSetupStructure

        ConfigurationSetups._masteDevice = "SV-551"
        ConfigurationSetups._slaveDevice = "RC-63DL"

        ConfigurationSetups._isMasterSlaveConfiguration = True
        ConfigurationSetups._isStandAloneConfiguration = False

        ConfigurationSetups._deviceType = DeviceTypes.SV551
        ConfigurationSetups._standAloneDevice = "RC-63DL"

        RCDevice.GetInstance.CurrentConfigurationSetup = ConfigurationSetups
    End Sub

#End Region

#Region "Save As Option"
    ''' <summary>
    ''' Save. It re-packs the current configuration and drivers into the .kpr named by
    ''' currentProjectFile. When that name is missing, not a .kpr, or fails to parse, it uses
    ''' projectFile.kpr in the working directory instead.
    ''' </summary>
    Private Sub SaveToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem1.Click

        Dim filefromgui As String = currentProjectFile
        Dim fileNameForSaveas As String
        Dim newProjFileName As String
        Dim savedDirectoryPath As String
        Dim filelocationForZip2 As String
        Try

            ' "And" evaluates both sides. With Nothing, the "<>" comparison treats Nothing as ""
            ' and yields False, so the Else branch handles it.
            If currentProjectFile IsNot Nothing And currentProjectFile <> "" Then
                Dim fileNameOnly As String = filefromgui.Substring(filefromgui.LastIndexOfAny(PathSeparators) + 1, filefromgui.Length - (filefromgui.LastIndexOfAny(PathSeparators) + 1))
                ' Only the file name is tested, so a folder named "x.kpr" does not count.
                ' "C:\p\Hall.cfg" is replaced by projectFile.kpr.
                If Not (fileNameOnly.Contains(".kpr")) Then
                    currentProjectFile = GetWorkingDirectory() & "\projectFile.kpr"
                    filefromgui = "projectFile.kpr"
                End If

            Else
                filefromgui = "projectFile.kpr"
                currentProjectFile = GetWorkingDirectory() & "\projectFile.kpr"
            End If
        Catch
            ' Any exception while parsing the path resets to the same fallback name as the
            ' branches above.
            currentProjectFile = GetWorkingDirectory() & "\projectFile.kpr"
            filefromgui = "projectFile.kpr"
        End Try

        ' Same trick as on Save As: "projectFile.kpr" gives "projectFile.", a folder of its own
        ' named "projectFile.<id>" and config "projectFile.cfg".
        fileNameForSaveas = filefromgui.Substring(filefromgui.LastIndexOfAny(PathSeparators) + 1, filefromgui.LastIndexOf(".") - filefromgui.LastIndexOfAny(PathSeparators))
        ' When filefromgui was reset to the bare "projectFile.kpr", the scratch folder and archive
        ' paths below are relative and resolve against the process's current directory.
        newProjFileName = filefromgui.Substring(0, filefromgui.LastIndexOf(".")) & "." & Guid.NewGuid().ToString("N")
        filelocationForZip2 = filefromgui.Substring(0, filefromgui.LastIndexOf(".")) & ".kpr"
        savedDirectoryPath = newProjFileName
        System.IO.Directory.CreateDirectory(newProjFileName)
        SaveConfiguration(newProjFileName & "\" & fileNameForSaveas & "cfg", False)

        SaveToolStripMenuItem1.Text = "Save " & fileNameForSaveas & "kpr"
        ' As in Save As, config and drivers are written, then zipped, and only then is the scratch
        ' folder deleted.
        SaveDrivers(savedDirectoryPath)
        SimpleUnzip.ZipDirectory(savedDirectoryPath, filelocationForZip2)
        Directory.Delete(newProjFileName, True)
    End Sub
#End Region

#Region "WebGenrator Proccess"
    ''' <summary>
    ''' Reports the generator's result in a message box; error details are shown by
    ''' WebGeneratorProcess itself.
    ''' </summary>
    Private Sub WebGenratorProccessToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WebGenratorProccessToolStripMenuItem.Click
        If WebGeneratorProcess() Then
            MsgBox("WebGenrator Success")
        Else
            MsgBox("WebGenrator Failed")
        End If
    End Sub
    ''' <summary>
    ''' Runs the web generator on the fixed configuration path. It returns True on success; on
    ''' failure it shows the description and the failing file name and returns False.
    ''' </summary>
    Private Function WebGeneratorProcess() As Boolean
        Dim webAccessGenerator As New Telvilor.WebGenerator.WebAccessGenerator
        ' The generator always reads TelvilorConf.ini under mainDirectory\GL\TelvilorFiles.
        GLTelvilorConfPath = mainDirectory & "\GL\TelvilorFiles\TelvilorConf.ini"
        ' A new generator is created on each call, so this subscription is not added twice to the
        ' same object.
        AddHandler webAccessGenerator.FileWriteCompleteEventHandler, AddressOf FileWriteCompleteEventHandler

        Dim result As Telvilor.WebGenerator.GenerationResult = webAccessGenerator.GenerateAndWrite(GLTelvilorConfPath, False)

        If (Not result.isSuccessful()) Then
            Dim errorString As String = "'" & result.Description & "' error occured at '" & result.FileName & "' file generation"
            MessageBox.Show(errorString, _
               "ERROR", MessageBoxButtons.OK, _
                MessageBoxIcon.Error)
            Return False

        End If
        Return True

    End Function

    ''' <summary>
    ''' Receives the generator's percent and file name for each file written and does nothing with
    ''' them.
    ''' </summary>
    Private Sub FileWriteCompleteEventHandler(ByVal totalPrecent As Integer, ByVal fileName As String)
    End Sub
#End Region

#Region "Configuration Setup"
    ''' <summary>
    ''' Downloads projectFile.kpr from the current device's IP over HTTP, unpacks it into a Temp
    ''' folder under the working directory, and copies the archive there under the name given in
    ''' info.txt. It then opens that copy through OpenLastProjectFile. The form is disabled during
    ''' the download and re-enabled in Finally.
    ''' </summary>
    Private Sub ReadConfigurationToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim projectFileName As String
        Dim tempProjectFileName As String = GLTelvilorFilesFolder & "projectFile.kpr"
        Dim currentDir As String = GetWorkingDirectory()
        Dim tempFileDir As String = currentDir & "\Temp"
        Me.Enabled = False
        Try
            System.Windows.Forms.Application.DoEvents()
            System.IO.File.Delete(GLTelvilorFilesFolder & "projectFile.kpr")
            ' DownloadFile returns False on any exception, which leads to the failure message
            ' instead of the Catch.
            If DownloadFile("http://" & currentDeviceDetail.ip & "/projectFile.kpr") Then
                currentProjectFile = GLTelvilorFilesFolder & "projectFile.kpr"
                System.IO.Directory.CreateDirectory(tempFileDir)
                SimpleUnzip.UnzipDirectory(tempProjectFileName, tempFileDir)

                Dim fileText As String = File.ReadAllText(tempFileDir & "\" & "info.txt")
                Dim splited As String() = fileText.Split("=")
                projectFileName = splited(1)
                ' A name from info.txt that leaves the Temp folder throws here; the empty Catch
                ' then ends the read without a message.
                RequirePathInFolder(tempFileDir, projectFileName)

                File.Copy(currentProjectFile, tempFileDir & "\" & projectFileName, True)
                ' Setting the copied archive as current makes OpenLastProjectFile unpack it into
                ' Temp\TelvilorTempFolder and load <name>.cfg.
                currentProjectFile = tempFileDir & "\" & projectFileName
                OpenLastProjectFile()
            Else
                MsgBox("Failed on reading configuration file from device.")
            End If
        Catch
        Finally
            Me.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Throws IOException unless name, resolved against baseFolder, stays inside it. The base is
    ''' normalised to end in exactly one separator, so "C:\t" does not accept "C:\tx\a.cfg".
    ''' GetFullPath resolves "..": base "C:\t" with "..\a.cfg" gives "C:\a.cfg" and throws. A rooted
    ''' name replaces the base in Path.Combine and is rejected the same way. The comparison ignores
    ''' case.
    ''' </summary>
    Private Shared Sub RequirePathInFolder(ByVal baseFolder As String, ByVal name As String)
        Dim basePath As String = Path.GetFullPath(baseFolder).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
        Dim fullPath As String = Path.GetFullPath(Path.Combine(basePath, name))
        If Not fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase) Then
            Throw New IOException("Project file name points outside the project folder.")
        End If
    End Sub

    ''' <summary>
    ''' Reads the HTTP response at url into memory and writes it to TempDownloading\projectFile.kpr
    ''' under GLTelvilorFilesFolder. Any exception, including an HTTP error status raised by
    ''' GetResponse, returns False.
    ''' </summary>
    Private Function DownloadFile(ByVal url As String) As Boolean
        Dim req As System.Net.HttpWebRequest = System.Net.HttpWebRequest.Create(url)
        Dim resp As System.Net.HttpWebResponse
        Try

            resp = req.GetResponse
            Dim os As Stream = resp.GetResponseStream

            ' An upper bound of 10000000 gives 10,000,001 bytes. Once that many have been read the
            ' loop ends, and any further bytes in the stream are not read.
            Dim databuffer(10000000) As Byte

            Dim responseLenght As Integer
            Dim sizeOfDataBuffer As Integer = databuffer.Length
            Dim currentRead As Integer = 0
            ' ContentLength is -1 when the server sends no length. The divisions use Double, so a
            ' length of 0 or -1 gives NaN or a negative value rather than an exception.
            Dim TotalBufferRead As Integer = resp.ContentLength
            Dim progress As Double = 0
            Dim lastRead As Integer = 0
            progress = CDbl(currentRead * 100) / CDbl(TotalBufferRead)
            Do While sizeOfDataBuffer > 0
                ' Each read appends at currentRead and asks for at most the room left, so chunks
                ' fill the buffer in order.
                responseLenght = os.Read(databuffer, currentRead, sizeOfDataBuffer)

                If responseLenght = 0 Then Exit Do
                currentRead += responseLenght
                sizeOfDataBuffer -= responseLenght
                ' The progress figure is recomputed only after more than 1000 new bytes.
                If currentRead - lastRead > 1000 Then
                    lastRead = currentRead
                    progress = CDbl(currentRead * 100) / CDbl(TotalBufferRead)
                End If
                ' Lets the UI process messages between chunks, because the download runs on the UI
                ' thread.
                System.Windows.Forms.Application.DoEvents()
            Loop
            progress = CDbl(currentRead * 100) / CDbl(TotalBufferRead)

            os.Close()
            System.IO.Directory.CreateDirectory(GLTelvilorFilesFolder & "\TempDownloading")
            ' Only the bytes read are the file; the rest of the buffer is unused.
            ReDim Preserve databuffer(currentRead - 1)
            System.IO.File.WriteAllBytes(GLTelvilorFilesFolder & "TempDownloading\projectFile.kpr", databuffer)
        Catch ex As Exception
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' The menu item runs the same handler as the Read Configuration button.
    ''' </summary>
    Private Sub ReadConfigurationToolStripMenuItem1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReadConfigurationToolStripMenuItem1.Click
        btnReadConfiguration_Click(sender, e)
    End Sub

    Private Sub ConfigurationSetupToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfigurationSetupToolStripMenuItem2.Click
        My.Forms.ConfigurationSetup.ShowDialog()
    End Sub


#End Region

#Region "Device File"
    ''' <summary>
    ''' Opening the File menu runs no code of its own.
    ''' </summary>
    Private Sub FileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileToolStripMenuItem.Click

    End Sub
#End Region

#Region "Device Format"

    ''' <summary>
    ''' Formats the device only after Login(AdminPass) succeeds and the user confirms. The form and
    ''' the write button stay disabled during DeviceFormat. The progress bar, status label and
    ''' controls are reset whether or not the user confirmed.
    ''' </summary>
    Private Sub DeviceFormatToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeviceFormatToolStripMenuItem.Click
        Dim success As Boolean = Login(AdminPass)
        If (success) Then
            ProgressBar1.Value = 10
            ' Blocks the UI thread for 200 ms before the confirmation box.
            Thread.Sleep(200)
            success = (MsgBox("Warning!" & vbNewLine & "You are about to delete your device configuration," & vbNewLine & "Are you sure?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo) = MsgBoxResult.Yes)

            If success Then
                Me.Enabled = False
                btnWriteConfig.Enabled = False
                ProgressBar1.Visible = True
                StatusLabel.Text = "Device is now formating  ..."
                ProgressBar1.Value = 150
                success = DeviceFormat()
                If success Then
                    ProgressBar1.Value = 250
                    MsgBox("Format proccess successfuly done.")
                Else
                    MsgBox("Format filed please try again.")
                End If

            End If

            ProgressBar1.Value = 0
            Me.Enabled = True
            StatusLabel.Text = "Ready"
            btnWriteConfig.Enabled = True
            ProgressBar1.Visible = False
        End If
    End Sub


#End Region

#Region "Devices Tab Control RC4"
    ''' <summary>
    ''' Selects an RC4 input-1 key label for editing. It moves the 5x5 marker next to it, makes sure
    ''' the label has an RCMacro that is also in RC4In1Macros, makes that macro active, and loads
    ''' its commands. A label at (100, 40) puts the marker at (107, 35).
    ''' </summary>
    Private Sub RC4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblRC4Down_Key_0x48.Click, _
        lblRC4Up_Key_0x42.Click, lblRC4Rigth_Key_0x46.Click, lblRC4Left_Key_0x44.Click, lblRC4Enter_Key_0x45.Click, _
        lblRC4Title_Key_0x43.Click, lblRC4Menu_Key_0x41.Click, lblRC4Off_Key_0x02.Click, lblRC4On_Key_0x01.Click, _
        lblRC4VolDown_Key_0x0A.Click, lblRC4Play_Key_0x31.Click, lblRC4VolUp_Key_0x09.Click, lblRC4Pause_Key_0x33.Click, _
        lblRC4Mute_Key_0x0B.Click, lblRC4Stop_Key_0x32.Click, lblRC4Rw_Key_0x34.Click, lblRC4FF_Key_0x35.Click, _
        lblRC4BtnA_Key_0x21.Click, lblRC4BtnB_Key_0x22.Click, lblRC4BtnC_Key_0x23.Click, lblRC4BtnD_Key_0x24.Click, _
        lblRC4Esc_Key_0x49.Click, lblRC4Back_Key_0x47.Click, lblRC4Btn2_Key_0x12.Click, lblRC4Btn1_Key_0x11.Click, _
        lblRC4Btn4_Key_0x14.Click, lblRC4Btn3_Key_0x13.Click

        Dim lbl As Label = CType(sender, Label)
        Dim currentMacro As RCMacro = lbl.Tag

        Dim macroListTemp As List(Of RCMacro) = RCDevice.GetInstance.RC4In1Macros

        ' The label clicked last was moved into the marker, so it goes back to PictureBox1 before
        ' the marker is removed and placed again.
        If Not (LastActiveRC4Label Is Nothing) Then
            LastActiveRC4Label.Parent = PictureBox1
            PictureBox1.Controls.Remove(ActiveMacroColor1)
        End If

        ActiveMacroColor1.AutoSize = False
        ActiveMacroColor1.Size = New System.Drawing.Size(5, 5)
        ActiveMacroColor1.BackColor = Color.GreenYellow
        ActiveMacroColor1.Location = New Point(lbl.Location.X + 7, lbl.Location.Y - 5)
        ' The clicked label becomes a child of the marker until the next click returns it to
        ' PictureBox1.
        lbl.Parent = ActiveMacroColor1
        PictureBox1.Controls.Add(ActiveMacroColor1)

        Dim MacroExists As Boolean = False
        Dim macroFromTemp As RCMacro

        ' A label without a macro gets a new BUTTON macro named "<label name>_Macro". The tab
        ' handler relies on that name to match labels back to their macros.
        If currentMacro Is Nothing Then

            macroFromTemp = New RCMacro(MacroTypes.BUTTON)
            macroFromTemp.Name = lbl.Name & "_Macro"
            lbl.Tag = macroFromTemp
            macroListTemp.Add(macroFromTemp)
            currentMacro = macroFromTemp
        Else
            ' A macro already in the Tag is added to the list only if no entry is equal to it, so
            ' repeated clicks never add duplicates.
            For Each macro As RCMacro In macroListTemp
                If currentMacro.Equals(macro) Then
                    MacroExists = True
                End If
            Next

            If Not MacroExists Then
                macroListTemp.Add(currentMacro)
            End If
        End If

        'Sets the new selected Active Macro
        SelectedRC4ActiveMacro = currentMacro

        pnlMacroPane.Enabled = True
        RefreshCommandsList()
        If lstCommands.Items.Count > 0 Then
            lstCommands.SelectedIndex = 0
            lstCommands.Focus()
        End If

        ' Re-tags the other labels from the list. The highlighted label is inside the marker at
        ' this point, so the loop does not reach it; its Tag was set above.
        tabDeviceRC4_Click(Nothing, Nothing)
        LastActiveRC4Label = lbl
    End Sub

    ''' <summary>
    ''' Same steps as RC4_Click for input 2, using PictureBox2, ActiveMacroColor2, RC4In2Macros and
    ''' SelectedRC4In2ActiveMacro.
    ''' </summary>
    Private Sub RC4In2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblRC4In2Down_Key_0x48.Click, _
        lblRC4In2Up_Key_0x42.Click, lblRC4In2Rigth_Key_0x46.Click, lblRC4In2Left_Key_0x44.Click, lblRC4In2Enter_Key_0x45.Click, _
        lblRC4In2Title_Key_0x43.Click, lblRC4In2Menu_Key_0x41.Click, lblRC4In2Off_Key_0x02.Click, lblRC4In2On_Key_0x01.Click, _
        lblRC4In2VolDown_Key_0x0A.Click, lblRC4In2Play_Key_0x31.Click, lblRC4In2VolUp_Key_0x09.Click, lblRC4In2Pause_Key_0x33.Click, _
        lblRC4In2Mute_Key_0x0B.Click, lblRC4In2Stop_Key_0x32.Click, lblRC4In2RW_Key_0x34.Click, lblRC4In2FF_Key_0x35.Click, _
        lblRC4In2BtnA_Key_0x21.Click, lblRC4In2BtnB_Key_0x22.Click, lblRC4In2BtnC_Key_0x23.Click, lblRC4In2BtnD_Key_0x24.Click, _
        lblRC4In2Esc_Key_0x49.Click, lblRC4In2Back_Key_0x47.Click, lblRC4In2Btn2_Key_0x12.Click, lblRC4In2Btn1_Key_0x11.Click, _
        lblRC4In2Btn4_Key_0x14.Click, lblRC4In2Btn3_Key_0x13.Click

        Dim lbl As Label = CType(sender, Label)
        Dim currentMacro As RCMacro = lbl.Tag

        Dim macroListTemp As List(Of RCMacro) = RCDevice.GetInstance.RC4In2Macros

        If Not (LastActiveRC4In2Label Is Nothing) Then
            LastActiveRC4In2Label.Parent = PictureBox2
            PictureBox2.Controls.Remove(ActiveMacroColor2)
        End If

        ActiveMacroColor2.AutoSize = False
        ActiveMacroColor2.Size = New System.Drawing.Size(5, 5)
        ActiveMacroColor2.BackColor = Color.GreenYellow
        ActiveMacroColor2.Location = New Point(lbl.Location.X + 7, lbl.Location.Y - 5)
        lbl.Parent = ActiveMacroColor2
        PictureBox2.Controls.Add(ActiveMacroColor2)

        Dim MacroExists As Boolean = False
        Dim macroFromTemp As RCMacro


        If currentMacro Is Nothing Then

            macroFromTemp = New RCMacro(MacroTypes.BUTTON)
            macroFromTemp.Name = lbl.Name & "_Macro"
            lbl.Tag = macroFromTemp
            macroListTemp.Add(macroFromTemp)
            currentMacro = macroFromTemp
        Else
            For Each macro As RCMacro In macroListTemp
                If currentMacro.Equals(macro) Then
                    MacroExists = True
                End If
            Next

            If Not MacroExists Then
                macroListTemp.Add(currentMacro)
            End If
        End If

        'Sets the new selected Active Macro
        SelectedRC4In2ActiveMacro = currentMacro

        pnlMacroPane.Enabled = True
        RefreshCommandsList()
        If lstCommands.Items.Count > 0 Then
            lstCommands.SelectedIndex = 0
            lstCommands.Focus()
        End If

        tabDeviceRC4In2_Click(Nothing, Nothing)
        LastActiveRC4In2Label = lbl

    End Sub

    ''' <summary>
    ''' Runs on every tabsDevice click and when called directly, but acts only on the RC4 input-1
    ''' tab. It gives each control in PictureBox1 the macro whose name contains the control's name.
    ''' When several macros match, the last one in the list wins.
    ''' </summary>
    Private Sub tabDeviceRC4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabsDevice.Click

        If (tabsDevice.SelectedTab.Name = tabDeviceRC4_1.Name) Then

            Dim in1Macros As List(Of RCMacro)
            in1Macros = RCDevice.GetInstance.RC4In1Macros

            If (Not (in1Macros Is Nothing)) Then

                For Each c As Control In PictureBox1.Controls
                    For Each in1Macro As RCMacro In in1Macros
                        If (in1Macro.Name.Contains(c.Name)) Then
                            c.Tag = in1Macro
                        End If
                    Next

                Next

            End If
        End If
    End Sub

    ''' <summary>
    ''' Input-2 counterpart of the handler above; it also runs on every tabsDevice click. It checks
    ''' for Label, so the marker and other controls in PictureBox2 are never tagged.
    ''' </summary>
    Private Sub tabDeviceRC4In2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabsDevice.Click

        If (tabsDevice.SelectedTab.Name = tabDeviceRC4_2.Name) Then

            Dim in2Macros As List(Of RCMacro)
            in2Macros = RCDevice.GetInstance.RC4In2Macros

            If (Not (in2Macros Is Nothing)) Then

                For Each c As Control In PictureBox2.Controls
                    For Each in2Macro As RCMacro In in2Macros
                        If (TypeOf c Is Label) Then
                            If (in2Macro.Name.Contains(c.Name)) Then
                                c.Tag = in2Macro
                            End If
                        End If
                    Next

                Next

            End If
        End If
    End Sub
#End Region

#Region "Monitor Events Macros"

    ''' <summary>
    ''' Loads the selected monitor-event macro into the editor. It fills the answer list from
    ''' RCDevice, selects the macro's answer and port, and copies every top-level node's macro back
    ''' into MonitorEventsMacros. It then shows the macro's commands and picks the first answer and
    ''' port when none is set.
    ''' </summary>
    Private Sub tvMonitorEventsMacros_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles treeViewMonitorEventsMacros.AfterSelect
        ' This assignment runs on every selection and overwrites the shared command limit with
        ' 255, whatever value it had before.
        MAX_COMMANDS_IN_MACRO = 255
        grpDelay.Enabled = False
        Dim currMacro As RCMacro
        If treeViewMonitorEventsMacros.SelectedNode Is Nothing Then
            DeactivateDeviceButton()
            Exit Sub
        End If

        ' With no monitor answers, the message and the disabled panel repeat on every node
        ' selection until answers are added to the driver database.
        If RCDevice.GetInstance.AnswersCommandList Is Nothing Then
            MsgBox("There are no Monitor Answers, please insert in the Driver DB Monitor Answers")
            TableLayoutPanel27.Enabled = False
            Exit Sub
        Else
            If RCDevice.GetInstance.AnswersCommandList.Count = 0 Then
                MsgBox("There are no Monitor Answers, please insert in the Driver DB Monitor Answers")
                Me.TableLayoutPanel27.Enabled = False
                Exit Sub
            Else
                cmbxMonitorAnswers.Enabled = True
                cmbxPort.Enabled = True
                Me.TableLayoutPanel27.Enabled = True
                cmbxMonitorAnswers.Items.Clear()
                For Each cmd As Command In RCDevice.GetInstance.AnswersCommandList
                    cmbxMonitorAnswers.Items.Add(cmd)
                Next

                ' The answer list has already been refilled when a node without a macro exits
                ' here.
                currMacro = treeViewMonitorEventsMacros.SelectedNode.Tag

                If currMacro Is Nothing Then
                    Exit Sub
                Else
                    SelectedMonitorActiveMacro = currMacro

                    If Not (currMacro.MonitorAnswer Is Nothing) Then
                        cmbxMonitorAnswers.SelectedValue = currMacro.MonitorAnswer
                        Dim i As Integer = 0
                        For Each MA As Command In cmbxMonitorAnswers.Items
                            ' Matches answers by Description, not by reference. If several share a
                            ' description, the last one is selected.
                            If MA.Description.Equals(currMacro.MonitorAnswer.Description) Then
                                cmbxMonitorAnswers.SelectedIndex = i
                            End If
                            i += 1
                        Next
                        cmbxPort.Text = currMacro.MonitorPort
                    Else
                        cmbxPort.SelectedIndex = -1
                    End If

                    ' Copies node Tags back by position. This relies on the tree holding at least
                    ' as many top-level nodes as MonitorEventsMacros has entries, in the same
                    ' order.
                    For macroIndex As Integer = 0 To RCDevice.GetInstance.MonitorEventsMacros.Count - 1
                        RCDevice.GetInstance.MonitorEventsMacros(macroIndex) = treeViewMonitorEventsMacros.Nodes(macroIndex).Tag
                    Next

                End If

            End If

        End If


        Me.Label32.Text = currMacro.Description
        Me.tblSpecialMacrosParameters.Visible = True

        pnlMacroPane.Enabled = True
        RefreshCommandsList()
        If lstCommands.Items.Count > 0 Then
            lstCommands.SelectedIndex = 0
            lstCommands.Focus()
        End If
        RefreshMonitorMacros()


        LastSelectedTreeNode = treeViewMonitorEventsMacros.SelectedNode
        ActivateDeviceSpecialMacro()

        ' The answer list is known to be non-empty here, so index 0 is valid.
        If cmbxMonitorAnswers.SelectedIndex = -1 Then
            cmbxMonitorAnswers.SelectedIndex = 0
        End If

        If cmbxPort.SelectedIndex = -1 Then
            cmbxPort.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Clicks on the command box run no code here.
    ''' </summary>
    Private Sub cmbxCommands_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmbxCommands.MouseClick


    End Sub

#End Region

End Class
