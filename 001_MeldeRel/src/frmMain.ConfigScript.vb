' Builds a device configuration from the main form and uploads it. The write-button handler logs
' in, initializes the device and hands off to SendConfigurationFiles. That method writes the port
' definitions, generates the script through CreateConfigScript, optionally sends web files, then
' restarts the device. CreateConfigScript assembles one text in three sections (drivers, program
' declarations, triggers) from the shared device singleton's buttons and macros. It either uploads
' that text as Script.ini or, while the saving flag is set, writes it to the output folder.
' Failures travel through the shared validation flag and error message fields, which the button
' handler resets before a run and which callers read afterwards to show a failure box.
Imports System.Text
Imports System.Threading
Imports System.IO
Imports System.IO.Ports
Imports System.Management
Imports Microsoft.VisualBasic.FileIO
Imports System.Reflection

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Creating html file for presenting the device properties,to be sending to the device.
    ''' </summary>
    Private Sub createPropertiesHtmlFile()
        ' The two arrays below pair each header label with the value at the same index, so both
        ' must keep ten entries in the same order.
        Dim d As Globals.DeviceDetail = GetDeviceDetail()
        Dim hdr() As String = New String(9) {"Name", "Model", "Serial Number", "Firmware Version", "K-NET ID", "MAC Address", "IP Address", "DHCP", "Gateway", "Subnet Mask"}
        Dim value() As String = New String(9) {d.name, d.model, d.serialNum, d.firmwareVersion, d.knetID.ToString(), d.mac, d.ip, d.dhcpEnabeld, d.gateway, d.netMask}
        Dim html As New StringBuilder()
        ' Matches the ten-element arrays; adding a property means extending both arrays and this
        ' count.
        Dim Length As Integer = 10
        html.Append("<html> <head> <title>Device Properties  </title>  </head> <body>")
        html.Append(" <table border=""3"" align=center> <font size=6>&nbsp&nbsp&nbsp&nbsp <b><u> SV-551-Properties</u></b> <br><br><br><br> ")
        For i As Integer = 0 To Length - 1
            ' Each property becomes one table row, with the label on the left and the value in a
            ' silver cell on the right. Values are inserted as they are, with no HTML encoding.
            html.Append("<tr>  <td> <font size=5>" + hdr(i) + ":&nbsp&nbsp&nbsp&nbsp&nbsp</td>  <td bgcolor=""silver""> <font size=5 color=""green"">" + value(i) + " </td> </tr>")
        Next
        Dim webPagesFolder As String = GetWorkingDirectory()
        ' Sets the shared output folder field to the working directory plus the assembly name
        ' without extension. This is the same folder SendConfigurationFiles creates and
        ' CreateConfigScript saves script.ini into. VB strings have no escapes, so the separator
        ' written here is two backslash characters.
        TelvilorRcConfig_2_Directory = webPagesFolder + "\\" + IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        ' Overwrites any earlier test.html. The folder must already exist, or WriteAllText throws.
        IO.File.WriteAllText(TelvilorRcConfig_2_Directory + "\\" + "test.html", html.ToString())

    End Sub

    ''' <summary>
    ''' Sends the files named in the web page list, and only when advanced features are on. Names
    ''' are separated by semicolons after line breaks are stripped, so "a.htm;" followed by "b.js"
    ''' on the next line gives "a.htm" and "b.js". Any exception inside the Try turns into False.
    ''' </summary>
    Private Function SendWebGeneratorFilesToDevice() As Boolean

        Dim m_workingDir As String = GetWorkingDirectory()

        Try
            If Globals.ENABLED_ADVANCED_FEATURES Then
                If FileIO.FileSystem.FileExists(m_workingDir & "\GL\webPagesList.txt") Then
                    ' The True argument lets the reader detect the encoding from a byte order
                    ' mark.
                    Dim fileReader As StreamReader = New StreamReader(m_workingDir & "\GL\webPagesList.txt", True)
                    If Not fileReader Is Nothing Then
                        Dim textFile As String = fileReader.ReadToEnd()
                        fileReader.Close()


                        ' Removing CRLF pairs lets the list span several lines, with the
                        ' semicolons alone separating entries.
                        textFile = textFile.Replace(vbCrLf, "")


                        ' A trailing semicolon yields a final empty entry, which is passed on with
                        ' the rest.
                        Dim fileArr() As String = textFile.Split(";"c)


                        If fileArr.Length > 0 Then
                            ' The upload result alone decides the return value.
                            If (SendingFilesToDevice(fileArr, "Writing  web files...")) Then
                                Return True
                            Else

                                Return False
                            End If
                        Else
                            MsgBox("File is Empty")
                            Return False
                        End If
                    End If
                End If
            End If

        Catch
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Sends every file found directly in the WebAccess folder under the main directory, and
    ''' returns False when the folder holds no files.
    ''' </summary>
    Public Function SendWebAccessFolderToDevice() As Boolean

        '1) create list of file to send
        '2) if the return file exist or sendFile return true do
        'else return false 

        ' check if the result file is the web zip file...... not important ,the loop will find it anyway.

        WebAccessFolderPath = mainDirectory + "\GL\WebAccess"
        ' GetFiles lists top-level files only. A missing folder throws DirectoryNotFoundException,
        ' which reaches the caller because nothing here catches it.
        Dim arr() As String = Directory.GetFiles(WebAccessFolderPath)

        'send the file
        If arr.Length > 0 Then
            If (SendingFilesToDevice(arr, "Writing  web files...")) Then
                Return True
            Else
                Return False
            End If
        Else
            Return False

        End If

    End Function

    ''' <summary>
    ''' Sorting the monitor events macros by port,and then saving in dictionary.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MonitorEventMacrosSortByPort() As Dictionary(Of String, List(Of RCMacro))
        ' Maps each key "RS232_n" to the monitor macros whose MonitorPort equals that key. A port
        ' gets an entry only if at least one macro matches it.
        Dim tmpMonitorEventMacrosSortByPortDic As New Dictionary(Of String, List(Of RCMacro))

        Dim macroList As List(Of RCMacro) = RCDevice.GetInstance().MonitorEventsMacros
        Dim portsAmount As Integer = currentConfig.deviceProps.PortsCountRS232
        Dim port = "RS232"

        If Not macroList Is Nothing Then
            ' j runs from 0 through PortsCountRS232 inclusive, and the key uses j + 1. With a
            ' count of 2, the keys RS232_1, RS232_2 and RS232_3 are checked.
            For j As Integer = 0 To portsAmount
                Dim tmpMacroList As New List(Of RCMacro)
                For Each macro As RCMacro In macroList
                    ' The scan for this port stops at the first macro without a monitor port, so
                    ' macros after it are not grouped.
                    If macro.MonitorPort Is Nothing Then Exit For

                    Dim portName As String = port + "_" + (j + 1).ToString
                    Dim isMonitorEventExist As Boolean = False

                    If macro.MonitorPort.Equals(portName) Then

                        ' On the first match the per-port list is added to the dictionary. Later
                        ' matches append to that same list object, so the stored value keeps
                        ' growing after insertion.
                        For Each keyStr As String In tmpMonitorEventMacrosSortByPortDic.Keys
                            If keyStr.Equals(portName) Then
                                isMonitorEventExist = True
                            End If
                        Next

                        If Not isMonitorEventExist Then tmpMonitorEventMacrosSortByPortDic.Add(port + "_" + (j + 1).ToString, tmpMacroList)

                        tmpMacroList.Add(macro)

                    End If

                Next
            Next


        End If
        ' Returns Nothing rather than an empty dictionary when nothing matched; callers test for
        ' Nothing.
        If tmpMonitorEventMacrosSortByPortDic.Count = 0 Then
            Return Nothing
        Else
            Return tmpMonitorEventMacrosSortByPortDic
        End If


    End Function
    

    ''' <summary>
    ''' Builds the full script text and returns True when it was sent or saved. A null p is replaced
    ''' by default properties, but p only supplies the button count; every model test reads
    ''' currentConfig.deviceProps. Driver lines come first, then program declarations, then
    ''' triggers, and each section is appended to the one StringBuilder in that order.
    ''' </summary>
    Public Function CreateConfigScript(ByVal p As Globals.DeviceProperties) As Boolean
        Dim rc10Buttons As Integer = 32
        Dim RC_KEYPAD_SV As String = "RC_Keypad = Keypad:2:1"
        Dim RC_KEYPAD As String = "RC_Keypad = Keypad:1:1"
        Dim kpdStr As String = "RC_Keypad,"
        Dim MASTER_KNOB As String = "Master_Knob = Knob:1:1"

        If p Is Nothing Then
            p = New Globals.DeviceProperties(Globals.DeviceTypes.RC8IR)
        End If
        ' Sets how many buttons get declarations and triggers further down.
        Dim numOfButtons As Integer = p.ButtonsCount
        Dim normalPorts() As String = Globals.GetPortNamesSorted()

        ' Select the ports that do not have IR options
        Dim selectedPorts() As String = New String() {}

        Dim selectedRs() As Integer = New Integer() {}

        If currentConfig.deviceProps.Family = Globals.DeviceFamilies.RC84 Then
            selectedRs = New Integer() {0, 1, 2}
        Else
            selectedRs = New Integer() {0, 1}
        End If


        'Declare the Drivers part of the script
        'The choice between keypad and knob is along the lines of a check for
        'Ethernet connectivity.  The SV-551 does not support a Knob driver as
        'a quad type - only D-type and volt-controlled type.  The Keypad driver
        'supports ethernet, and will declare either way.
        Dim driversStr = New StringBuilder()
        driversStr.Append(vbCrLf)
        driversStr.Append(":DRIVERS" + vbCrLf)
        ' In VB, And binds tighter than Or. So the first name test alone selects the second keypad
        ' driver, while the second test applies only together with the exclusion.
        If currentConfig.deviceProps.Name.Contains("SV") Or currentConfig.deviceProps.Name.Contains("SL") And (Not currentConfig.deviceProps.Name.Contains("SL-14RC")) Then
            driversStr.Append(RC_KEYPAD_SV + vbCrLf)
        Else
            driversStr.Append(RC_KEYPAD + vbCrLf)
        End If


        ' Models matching these name tests also declare an IR input driver.
        If (currentConfig.deviceProps.Name.Contains("SV-552") Or currentConfig.deviceProps.Name.Contains("SL-12") Or currentConfig.deviceProps.Name.Equals("SL-1")) Then
            driversStr.Append("IR_IN_1=IR_IN:1:1" + vbCrLf)
        End If

        If (currentConfig.deviceProps.Name.Contains("SL-14RC")) Then
            driversStr.Append(MASTER_KNOB + vbCrLf)
        End If


        ' Collects the ports that pass both the validity and mappability checks, starting from
        ' index 1 of the sorted list. The While advances i past rejected ports; afterwards i
        ' points at an accepted port or past the end, and the For then steps one further.
        Dim spCount As Integer = 0
        For i As Integer = 1 To normalPorts.Length - 1
            While (i <= normalPorts.Length - 1 AndAlso (Not Globals.IsDevicePortValid(currentConfig.deviceProps, New Globals.PortMap(normalPorts(i))) Or Not New Globals.PortMap(normalPorts(i)).IsMappable()))
                i += 1
            End While
            If (normalPorts.Length - 1 >= i) Then
                ' ReDim Preserve grows the array by one slot for each accepted port.
                ReDim Preserve selectedPorts(spCount)
                selectedPorts(spCount) = normalPorts(i)
                spCount += 1
            End If
        Next


        Dim driverString As String

        For Each portName As String In selectedPorts
            ' The underscore-separated pieces form the driver declaration. For example,
            ' "KEYPAD_LCD_3" splits into KEYPAD, LCD and 3, and becomes "KEYPAD_LCD_3=LCD:2:3" or
            ' "LCD:1:3", depending on the model test below.
            Dim inblock As String() = portName.Split("_")

            If portName.StartsWith("POWER") Then
                ' Power ports keep their full two-part name as the driver, e.g.
                ' "POWER_2=POWER_2:1:1".
                driversStr.Append(portName + "=" + inblock(0) + "_" + inblock(1) + ":1:1" + vbCrLf)
            ElseIf portName.StartsWith("KEYPAD_LCD") Then
                If (currentConfig.deviceProps.Name.Contains("SV") Or currentConfig.deviceProps.Name.Contains("SL")) Then
                    driversStr.Append(portName + "=" + inblock(1) + ":2:" + inblock(2) + vbCrLf)
                Else
                    driversStr.Append(portName + "=" + inblock(1) + ":1:" + inblock(2) + vbCrLf)
                End If

            ElseIf (Not portName.StartsWith("RS")) Then
                ' Three parts keep the first two as the driver name and use the third as the index
                ' ("A_B_2" becomes A_B:1:2). Two parts give "X_4=X:1:4", and one part gets index
                ' 1. Names with more parts produce no line.
                If inblock.Length = 3 Then
                    driversStr.Append(portName + "=" + inblock(0) + "_" + inblock(1) + ":1:" + inblock(2) + vbCrLf)
                ElseIf inblock.Length = 2 Then
                    driversStr.Append(portName + "=" + inblock(0) + ":1:" + inblock(1) + vbCrLf)
                ElseIf inblock.Length = 1 Then
                    driversStr.Append(portName + "=" + inblock(0) + ":1:1" + vbCrLf)
                End If

            ElseIf (Not portName.StartsWith("RS4")) Then
                'If the port is RS232 of the direct connected device
                'it has to be injected as such, otherwise, simply enter
                '4 as the port ID and it goes into pass-through mode
                If currentConfig.deviceProps.Name.Contains("SL-14RC") Then
                    ' For this model, serial port 1 keeps id 1, and ports 2 to 6 are given ids 4
                    ' to 8.
                    If portName.Contains("RS232_1") Then
                        driversStr.Append(portName + "=Serial:1:1" + vbCrLf)
                    ElseIf portName.Contains("RS232_2") Then
                        driversStr.Append(portName + "=Serial:1:4" + vbCrLf)
                    ElseIf portName.Contains("RS232_3") Then
                        driversStr.Append(portName + "=Serial:1:5" + vbCrLf)
                    ElseIf portName.Contains("RS232_4") Then
                        driversStr.Append(portName + "=Serial:1:6" + vbCrLf)
                    ElseIf portName.Contains("RS232_5") Then
                        driversStr.Append(portName + "=Serial:1:7" + vbCrLf)
                    ElseIf portName.Contains("RS232_6") Then
                        driversStr.Append(portName + "=Serial:1:8" + vbCrLf)
                    End If
                Else
                    ' Uses the number after the underscore as the serial id, e.g.
                    ' "RS232_2=Serial:1:2".
                    driversStr.Append(portName + "=Serial:1:" + inblock(1) + vbCrLf)
                End If

            Else
                ' Every port whose name starts with "RS4" is declared with serial id 4.
                driversStr.Append(portName + "=Serial:1:4" + vbCrLf)
            End If
            driverString = driversStr.ToString()
        Next

        ' Closes the driver section; everything appended from here belongs to the program section.
        driversStr.Append(vbCrLf + ":PROGRAM")

        'Declare Special Macros
        Dim macroList As List(Of RCMacro) = RCDevice.GetInstance().SpecialMacros

        ' Hold-mode buttons emit Set_Button_Hold with their start and repeat values. For example,
        ' the first button with StartAfter 500 and RepeatEvery 200 gives
        ' "Set_Button_Hold(RC_Keypad,1,500,200)". Toggle-mode buttons declare a Toggle variable
        ' starting at 1. GetButton takes the zero-based index.
        For i As Integer = 0 To numOfButtons - 1
            Dim btn As Integer = i + 1
            Dim tmpBtn As RCButton = RCDevice.GetInstance().GetButton(btn - 1)
            If tmpBtn.GetMode = Globals.ButtonModes.MACRO_ON_HOLD Then
                driversStr.Append(vbCrLf + "Set_Button_Hold(" + kpdStr + btn.ToString + "," + tmpBtn.StartAfter.ToString + "," + tmpBtn.RepeatEvery.ToString() + ")")
            ElseIf tmpBtn.GetMode = Globals.ButtonModes.MACRO_TOGGLE_STATES Then
                driversStr.Append(vbCrLf + "Declare Toggle" + btn.ToString + vbCrLf + "Toggle" + btn.ToString + "=1")
            End If
            ' if the ignore button has to be declare.
            If Not Globals.ENABLED_ADVANCED_FEATURES Then
                ' With advanced features off, every button also gets an IgnoreButton variable
                ' starting at 0.
                driversStr.Append(vbCrLf + "Declare IgnoreButton" + btn.ToString + vbCrLf + "IgnoreButton" + btn.ToString + "=0")
            End If
        Next

        If currentConfig.deviceProps.Name.Contains("SL-14RC") Then
            driversStr.Append(vbCrLf + "Declare knob_offset")
        End If

        ' The mutex variable is declared and cleared for every model.
        driversStr.Append(vbCrLf + "Declare MacroMutex")
        driversStr.Append(vbCrLf + "MacroMutex = 0")

        ' RegisterAlerts is reset by the button handler before each write, so its content has to
        ' be filled in before this point.
        driversStr.Append(vbCrLf + RegisterAlerts.ToString() + vbCrLf)

        'Well Monitor Event Also have boi the buttons array we care about OPEN, CLOSE and SET for
        'the manipulation of said array.  In this way, the pattern continues.
        Dim MonitorEvent As New Dictionary(Of String, List(Of RCMacro))
        ' The dictionary created above is replaced by the function result, which may be Nothing.
        MonitorEvent = MonitorEventMacrosSortByPort()


        ' For the knob model only, this declares one array per port, then one input array per
        ' macro of that port, then assigns the answer bytes.
        If (Not MonitorEvent Is Nothing) And currentConfig.deviceProps.Name.Contains("SL-14RC") Then
            For Each port As String In MonitorEvent.Keys
                driversStr.Append(vbCrLf + "Array " + port + "_pArr")
            Next
            For Each port As String In MonitorEvent.Keys
                Dim monitorindex As Integer = 1
                For Each macro As RCMacro In MonitorEvent(port)
                    driversStr.Append(vbCrLf + "Array " + port + "_IN_" + monitorindex.ToString())
                    monitorindex += 1
                Next
            Next

            For Each port As String In MonitorEvent.Keys
                Dim monitorindex As Integer = 1
                For Each macro As RCMacro In MonitorEvent(port)
                    ' Only macros with non-empty answer bytes get an Array_Assign, and the index
                    ' counter advances only for them.
                    If Not macro.MonitorAnswer.Bytes Is Nothing Then
                        'remark monitors with no bytes.
                        If macro.MonitorAnswer.Bytes.Length > 0 Then

                            ' The answer bytes become "$"-prefixed hex text inside the quotes (see
                            ' getMonitorArrayScript).
                            driversStr.Append(vbCrLf + "Array_Assign(" + port + "_IN_" + monitorindex.ToString() + ",""" + getMonitorArrayScript(macro.MonitorAnswer) + """)")
                            monitorindex += 1
                        End If
                    End If
                Next
            Next


        End If

        If currentConfig.deviceProps.Name.Contains("SV-552") Or currentConfig.deviceProps.Name.Contains("SL") Then
            driversStr.Append(vbCrLf + "Declare IRVal" + vbCrLf + "IRVal=0")

        End If

        ' The startup macro is taken from the first special macro, so the special macro list must
        ' hold at least one entry.
        driversStr.Append(WriteStartupMacroScript(macroList(0).Commands))

        driversStr.Append(vbCr)

        driverString = driversStr.ToString()

        ' Thread.Sleep blocks the calling form thread for half a second; the same holds for the
        ' later pauses.
        Thread.Sleep(500)

        If Globals.ENABLED_ADVANCED_FEATURES Then
            ' Schedule macros and the scheduler file are handled only when advanced features are
            ' on.
            driversStr.Append(WriteScheduleMacrosScript(macroList))

            driversStr.Append(vbCr)

            driverString = driversStr.ToString()

            If (RCDevice.GetInstance().ScheduleTaskList IsNot Nothing) Then
                If (RCDevice.GetInstance().ScheduleTaskList.Count > 0) Then

                    GetSchedulerScript()

                End If
            End If

            ' VB compares Nothing with "" as equal, so a missing or empty scheduler text skips
            ' this block without an exception.
            If Globals.MacroSchedulerTxtFile IsNot Nothing And Globals.MacroSchedulerTxtFile <> "" Then

                Dim tmpFileArr(0) As String

                Dim sb2 As New StringBuilder()
                sb2.Append(Globals.MacroSchedulerTxtFile)


                tmpFileArr(0) = "scheduler.ini"
                ' The local scheduler.ini is rewritten whenever scheduler text exists, before any
                ' upload decision.
                File.WriteAllText(mainDirectory + "\GL\" + "scheduler.ini", sb2.ToString)
                ' A failed upload returns before the main script is built further or sent. While
                ' script files are only being saved, the local copy is all that is wanted.
                If Not IsScriptSavingFlag AndAlso Not SendingFileToDevice(tmpFileArr, sb2, "Writing scheduler file ...") Then
                    ' On a failed scheduler upload this records the error for the caller and
                    ' returns before the triggers are built.
                    ProgressBar1.Increment(15)
                    WriteMacroScriptErrorMessage = "Connection error - 001 (Process : sending scheduler file )" + vbCr + "Device is not answering, please check your device connection."
                    WriteMacroScriptValidationFlag = False
                    Return False
                End If

            End If

        End If

        Thread.Sleep(500)
        'Add the Triggers to the program
        driversStr.Append(vbCrLf + vbCrLf + ":TRIGGERS" + vbCrLf)
        driverString = driversStr.ToString()

        'Now add the triggers for writing the config.  One thing to note is that it adds
        'the triggers for all of the buttons, regardless of whether or not they have
        'functionality applied to them.  This makes it so the one writing the config
        'does not have to think about which buttons have functionality or not, and what
        'the corresponding number is in the GL config file vs. here.
        For i As Integer = 0 To numOfButtons - 1
            ' Triggers are written only for buttons whose first macro has commands. For the knob
            ' model, reaching button 13 or 14 writes the knob up/down macros and ends the loop, so
            ' later buttons get no triggers here.
            Dim btn As Integer = i + 1
            Dim currentRcButton As RCButton = RCDevice.GetInstance().GetButton(btn - 1)
            Dim macroListByButton As List(Of RCMacro) = currentRcButton.GetMacros

            ' Indexing item 0 requires every button to own at least one macro.
            If macroListByButton(0).Commands.Count > 0 Then
                If Not ((btn = 13 Or btn = 14) And currentConfig.deviceProps.Name.Contains("SL-14RC")) Then
                    driversStr.Append(WriteMacroScript(btn))
                Else
                    driversStr.Append(WriteKnobUpDownMacros(btn))
                    Exit For
                End If
            End If

        Next
        Thread.Sleep(500)
        If Not MonitorEvent Is Nothing Then
            If MonitorEvent.Count > 0 And currentConfig.deviceProps.Name.Contains("SL-14RC") = True Then
                ' Groups the monitor macros again with a fresh call rather than reusing
                ' MonitorEvent. Both calls read the same device singleton.
                driversStr.Append(WriteMonitorEventsMacros(MonitorEventMacrosSortByPort()))
            End If
        End If

        'if the configuration has only one in that case it writes to the script a start script for it
        'if the configuration has 2 ins, it writes a start script for each in - macro e. IN 1 / IN 2 A, STOP 1, STOP 2 Etc.
        If (currentConfig.deviceProps.Name.Contains("SL-1") Or currentConfig.deviceProps.Name.Contains("SV-552")) Then
            ' Each input's macros are written only when its list exists and is non-empty. The
            ' "SL-1" name test also matches longer names that contain it.
            If RCDevice.GetInstance().RC4In1Macros IsNot Nothing AndAlso RCDevice.GetInstance().RC4In1Macros.Count > 0 Then
                driversStr.Append(WriteRC4MacroScript(1).ToString)
            End If
            If RCDevice.GetInstance().RC4In2Macros IsNot Nothing Then
                If RCDevice.GetInstance().RC4In2Macros.Count > 0 Then
                    driversStr.Append(WriteRC4MacroScript(2).ToString)
                End If
            End If

        End If

        If Globals.ENABLED_ADVANCED_FEATURES Then

            driversStr.Append(vbCr)

            ' Inactivity timeout macros are the last part of the script, and only with advanced
            ' features on.
            driversStr.Append(WriteInactivityTimeOutMacrosScript(macroList))

            driverString = driversStr.ToString()
        End If
        Thread.Sleep(500)

        'sending the script file to the device
        If Not IsScriptSavingFlag Then
            ' The upload happens only outside saving mode. On failure the error text is stored and
            ' False tells SendConfigurationFiles to report it.
            If Not SendConfigFile(driversStr, Globals.FileTypes.MAIN_SCRIPT, "Script.ini") Then
                ProgressBar1.Increment(15)
                WriteMacroScriptErrorMessage = "Connection error - 001 (Process : sending script file )" + vbCr + "Device is not answering, please check your device connection."
                WriteMacroScriptValidationFlag = False
                Return False
            End If
        End If

        If IsScriptSavingFlag Then
            ' Saving mode writes the script to the output folder field, which must already have
            ' been set by SendConfigurationFiles or createPropertiesHtmlFile.
            IO.File.WriteAllText(TelvilorRcConfig_2_Directory + "\\" + "script.ini", driversStr.ToString)

        End If

        Return True

    End Function
    ''' <summary>
    ''' Turns each byte into "$" plus its hex digits without leading zeros, e.g. bytes 1B and 05
    ''' give "$1B$5". An empty array gives "".
    ''' </summary>
    Private Function getMonitorArrayScript(ByVal cmd As Command) As Object
        Dim str As String = ""
        Dim bytesArr As Byte() = cmd.Bytes
        For Each b As Byte In bytesArr
            str = str + "$" + Hex(b)
        Next

        Return str
    End Function


    ''' <summary>
    ''' Disables the form, resets the builders and flags, saves the project, asks for confirmation,
    ''' opens a serial port when needed, then picks the write path by device generation.
    ''' </summary>
    Private Sub btnWriteConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteConfig.Click
        Me.Enabled = False
        btnWriteConfig.Enabled = False
        TelvilorConfForGL = New StringBuilder
        RegisterAlerts = New StringBuilder

        Dim generateByteStringArray As Byte() = Nothing
        IsScriptSavingFlag = False

        WriteMacroScriptValidationFlag = True

        ' The current project is saved through the menu handler before the confirmation prompt.
        SaveToolStripMenuItem1_Click(Nothing, Nothing)

        ' The three message box flags are added together into one style value.
        If MsgBox("Warning!" + vbCrLf + "You are about to write a new configuration to the device," + vbCrLf + "this process will restart your device ,Are you sure?", vbCritical + vbYesNo + vbQuestion) = vbNo Then
            StatusLabel.Text = "Ready"
            Me.Enabled = True
            btnWriteConfig.Enabled = True
            ProgressBar1.Visible = False
            Exit Sub

        End If


        ' Only serial COM and USB connections open the port here; network connections skip this
        ' step.
        If currentConn.ProtocolType = Globals.CommunicationMethods.Serial_COM Or currentConn.ProtocolType = Globals.CommunicationMethods.Serial_USB Then
            CommSocket.GetInstance().InitCOM(currentConn.SerialPort)
        End If


        Try

            ' Names containing neither marker go through login, device init and the file upload;
            ' the marked devices take the direct-command path below.
            If Not currentConfig.deviceProps.Name.Contains("RC-2") And Not currentConfig.deviceProps.Name.Contains("RC-52") Then


                StatusLabel.Text = "Login into device ..."

                ProgressBar1.Value = 5

                usbDebugList.Items.Clear()

                ' On a failed login or init, Exit Sub still runs the Finally block, which
                ' re-enables the form.
                If (Secure.Login(Globals.AdminPass)) Then

                    SetTime()

                    StatusLabel.Text = "Device init  ..."

                    ProgressBar1.Value = 10

                    Thread.Sleep(200)
                    If DeviceInit() Then

                        StatusLabel.Text = "Generating files ..."

                        ProgressBar1.Value = 14


                        ' The return value is not checked; SendConfigurationFiles shows its own
                        ' success or failure message.
                        SendConfigurationFiles()
                    Else
                        MsgBox("Write configuration process failed." + vbCrLf + vbCrLf + "Error details :" + vbCrLf + "Device Init Failed")
                        Exit Sub
                    End If

                Else
                    MsgBox("Write configuration process failed." + vbCrLf + vbCrLf + "Error details :" + vbCrLf + "Device login failed")
                    Exit Sub
                End If

            Else
                ' write config for 1st generation devices.   RC51
                Me.Enabled = False

                StatusLabel.Text = "Writing configuration ...."

                btnWriteConfig.Enabled = False

                SetTime()

                SendCommands()

                If (currentConfig.deviceProps.Name.Contains("RC-52")) Then
                    SendSpecialMacros()
                End If

                ' The direct-command path reports errors only through the validation flag and the
                ' stored message.
                If Not WriteMacroScriptValidationFlag Then
                    MsgBox("Write configuration process failed." + vbCr + vbCr + "Error details :" + vbCr + WriteMacroScriptErrorMessage)
                End If

                StatusLabel.Text = "Ready"
                btnWriteConfig.Enabled = True
                Me.Enabled = True
                ProgressBar1.Visible = False
            End If

        Catch ex As Exception
            Me.Enabled = True
            btnWriteConfig.Enabled = True
            StatusLabel.Text = "Ready"
            MsgBox("Write configuration process failed." + vbCr + vbCr + "Error details :" + vbCr + "Exception message : " + vbCr + ex.Message)
        Finally
            ' Finally runs on every exit, including the Exit Sub branches and after the Catch, so
            ' the controls are restored once the handler returns.
            StatusLabel.Text = "Ready"
            Me.Enabled = True
            btnWriteConfig.Enabled = True
            ProgressBar1.Visible = False

        End Try


    End Sub
    
    ''' <summary>
    ''' Prepares the output folder, writes the port definitions, builds and sends the script,
    ''' optionally sends web files, then restarts the device. Failures set the validation flag and
    ''' are shown after the Finally block.
    ''' </summary>
    Private Function SendConfigurationFiles() As Boolean

        Dim m_workingDir As String = GetWorkingDirectory()

        StatusLabel.Text = "Writing configuration script please wait..."
        ProgressBar1.Value = 0
        ProgressBar1.Visible = True


        TelvilorRcConfig_2_Directory = m_workingDir + "\\" + IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)

        ' The output folder has to exist before the script and HTML files are written into it.
        If Not IO.Directory.Exists(TelvilorRcConfig_2_Directory) Then
            IO.Directory.CreateDirectory(TelvilorRcConfig_2_Directory)
        End If

        DeactivateDeviceButton()

        Try


            ' Port definitions come first; if they fail, the script is never built.
            If Not CreatePortDefInIFile() Then
                WriteMacroScriptValidationFlag = False
                Return False
            End If

            If WriteMacroScriptValidationFlag = True Then
                ' A False result only clears the flag; the stored error message is shown further
                ' down.
                If CreateConfigScript(currentConfig.deviceProps) = False Then
                    WriteMacroScriptValidationFlag = False
                Else

                    RefreshPorts()

                    ' WriteConfigurationOnly skips generating and sending the web files.
                    If Not WriteConfigurationOnly Then
                        If Not GeneratingAndSendingWebFiles(m_workingDir) Then
                            Return False
                        End If
                    End If

                    Thread.Sleep(100)
                    ProgressBar1.Value = 220
                    Thread.Sleep(300)
                    ' The restart uses the communication method of the current connection.
                    If RestartDevice(CommSocket.GetInstance().connection._CommunicationMethod) Then

                        ProgressBar1.Value = 250
                        MsgBox("Writing configuration process success")

                        Return True
                    Else
                        MsgBox("Communication Error, please restart the device and try again.")
                        Return False
                    End If

                End If
            End If


        Catch ex As Exception
            WriteMacroScriptValidationFlag = False
            WriteMacroScriptErrorMessage = "Critical error, please restart the device and try again." + vbCrLf + "Exception message : " + vbCr + ex.Message

            Return False
        Finally
            ' Only a USB serial link is closed, on every way out. Network and COM links stay as
            ' they are.
            If CommSocket.GetInstance().connection._CommunicationMethod = Globals.CommunicationMethods.Serial_USB Then
                CloseSerialPort()
            End If
        End Try

        ' Reached when the script step failed or the flag was already false on entry; shows the
        ' stored message.
        If Not WriteMacroScriptValidationFlag Then
            MsgBox("Write configuration process failed." + vbCr + vbCr + "Error details :" + vbCr + WriteMacroScriptErrorMessage)

            Return False
        End If


        StatusLabel.Text = "Ready"
        Me.Enabled = True
        btnWriteConfig.Enabled = True
        ProgressBar1.Visible = False

    End Function
    ''' <summary>
    ''' Closes the shared serial port only if it exists and is open. Exceptions are recorded in the
    ''' flag and message instead of propagating.
    ''' </summary>
    Private Sub CloseSerialPort()
        Try
            If CommSocket._serialPort IsNot Nothing Then
                If CommSocket._serialPort.IsOpen = True Then
                    CommSocket.GetInstance().CloseCOM()

                End If
            End If
            
        Catch ex As Exception
            WriteMacroScriptValidationFlag = False
            WriteMacroScriptErrorMessage = "Critical error, please restart the device and try again." + vbCrLf + "Exception message : " + vbCr + ex.Message
        End Try
    End Sub

End Class
