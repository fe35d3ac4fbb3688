' Holds a device configuration (buttons, macro lists, schedule tasks, port mappings and device
' properties) and writes or reads it as XML through XmlSerializer, either as plain bytes or
' through Encryption. Load replaces the caller's object with the deserialized one and then brings
' it to the shape a new Configuration has. It upgrades some device types, pads the button array,
' initializes every button and adds any missing port mappings. Any load failure leaves the caller
' with a fresh Configuration. cfgButton.Initialize guarantees non-null lists and at least four
' macro lists per button.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

Public Class Configuration
	Public softwareVersion As String
	''' <summary>
	''' Upper bound 48 gives 49 slots (0 to 48); Load grows the array when a file holds fewer than
	''' MAX_BUTTON_COUNT entries.
	''' </summary>
	Public buttons(48) As cfgButton
	Public specialMacros As Generic.List(Of RCMacro)
	Public rc4Macros As Generic.List(Of RCMacro)
	Public rc4In2Macros As Generic.List(Of RCMacro)
	Public monitorEventsMacros As Generic.List(Of RCMacro)
	Public schedulTaskList As Generic.List(Of Globals.ScheduleTask)

    Public portMappings As Generic.List(Of Globals.PortMap)

    Public deviceProps As Globals.DeviceProperties
	Public deviceWebSettings As Globals.DeviceWebSettings
    Public deviceConfigurationSetup As Globals.ConfigurationSetupStructure
	Public volumeControlType As String
	Public answersCommandList As List(Of Command)
    ''' <summary>
    ''' specialMacros, schedulTaskList and answersCommandList are not created here and stay Nothing
    ''' until assigned or deserialized.
    ''' </summary>
    Public Sub New()
        For i = 0 To MAX_BUTTON_COUNT - 1
            buttons(i) = New cfgButton
        Next
        portMappings = New List(Of Globals.PortMap)
        deviceProps = New Globals.DeviceProperties
        ' Empty, as ClearConfiguration makes them, so a first start hands the device lists to fill.
        rc4Macros = New List(Of RCMacro)
        rc4In2Macros = New List(Of RCMacro)
        monitorEventsMacros = New List(Of RCMacro)
    End Sub
	''' <summary>
	''' Each Ports enum name gets a mapping whose description is the name itself; names already
	''' present are skipped, so repeated calls add no duplicates.
	''' </summary>
	Public Sub AddDefaultPorts()
		Dim portNames() As String = [Enum].GetNames(GetType(Globals.Ports))
		For Each portName In portNames
			If GetPortMapIndex(portName) = -1 Then
				portMappings.Add(New Globals.PortMap(portName, portName))
			End If
		Next
	End Sub
    Public Function GetPortMap(p As Globals.Ports) As Globals.PortMap
        Return GetPortMap(p.ToString())
    End Function
    ''' <summary>
    ''' Returns Nothing for an unknown name, so callers must check before reading fields.
    ''' </summary>
    Public Function GetPortMap(name As String) As Globals.PortMap
        Dim idx As Integer = GetPortMapIndex(name)
        If idx <> -1 Then Return portMappings(idx)
        Return Nothing
    End Function
    ''' <summary>
    ''' Linear search on an exact, case-sensitive portName match; the first match wins, and -1 means
    ''' not found.
    ''' </summary>
    Public Function GetPortMapIndex(name As String) As Integer
        For i = 0 To portMappings.Count - 1
            If portMappings(i).portName = name Then Return i
        Next
        Return -1
    End Function
    ''' <summary>
    ''' An unknown name yields an empty string rather than Nothing.
    ''' </summary>
    Public Function GetPortMapDescription(name As String) As String
        Dim i As Integer = GetPortMapIndex(name)
        If i = -1 Then Return ""
        Return portMappings(i).portDescription
    End Function
    ''' <summary>
    ''' Stamps softwareVersion with the running application's version before serializing, so each
    ''' saved file records the build that wrote it. Errors only produce a message box and are not
    ''' rethrown, so the caller cannot tell whether the save succeeded.
    ''' </summary>
    Public Shared Sub Save(ByRef config As Configuration, fileName As String, WithEnc As Boolean)
        config.softwareVersion = My.Application.Info.Version.ToString
        Dim serializer As New XmlSerializer(GetType(Configuration))
        Dim tx As StreamWriter = Nothing
        Try
            Dim str As New MemoryStream()
            tx = New StreamWriter(str)
            serializer.Serialize(tx, config)
            ' WithEnc chooses between writing the XML bytes directly and passing the stream to
            ' Encryption.SaveFile with the same key string that Load tries first.
            If Not WithEnc Then
                IO.File.WriteAllBytes(fileName, str.ToArray)
            Else
                If Not Encryption.SaveFile(fileName, "KRAMERRCCFG", str) Then
                    Throw New Exception("Error creating file")
                End If
            End If
            tx.Close()
        Catch ex As Exception
            MsgBox("Error saving configuration file (" + fileName + "):" + vbCrLf + ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not tx Is Nothing Then tx.Close()
        End Try
    End Sub
    Public Shared Function Load(ByRef config As Configuration, ByVal fileName As String) As Boolean
        Dim serializer As New XmlSerializer(GetType(Configuration))
        AddHandler serializer.UnknownNode, New XmlNodeEventHandler(AddressOf serializer_UnknownNode)
        AddHandler serializer.UnknownAttribute, New XmlAttributeEventHandler(AddressOf serializer_UnknownAttribute)
        ' The shared message builder is reset on every call; the unknown-node and
        ' unknown-attribute handlers append to it during Deserialize.
        sbSerializerMessage = New Text.StringBuilder
        ' A missing name or missing file returns False before config is touched, so the caller
        ' keeps its current object.
        If fileName Is Nothing Or fileName = "" Then
            Return (False)
        End If
        If Not File.Exists(fileName) Then
            Return (False)
        End If
        Dim tx As FileStream = Nothing
        Dim strIn As MemoryStream
        Try
            strIn = New MemoryStream
            ' The first attempt uses the key string with the last argument False. If it fails, a
            ' second LoadFile call with an empty key and the last argument True is tried, and the
            ' file is rejected only if both attempts fail.
            If Not Encryption.LoadFile(fileName, "KRAMERRCCFG", strIn, False) Then
                ' A new stream keeps any bytes written by the failed first attempt out of the
                ' second one.
                strIn = New MemoryStream()
                If Not Encryption.LoadFile(fileName, "", strIn, True) Then
                    Throw New Exception("Invalid CFG file")
                End If
            End If
            config = serializer.Deserialize(strIn)
            strIn.Close()

			' Each listed older type is replaced by a whole new DeviceProperties built for the
			' mapped type, so all other device properties are reset as well. RC2 is rebuilt from
			' its own type.
			If config.deviceProps.Type = Globals.DeviceTypes.RC6 Then config.deviceProps = New Globals.DeviceProperties(Globals.DeviceTypes.RC6IR)
			If config.deviceProps.Type = Globals.DeviceTypes.RC6E Then config.deviceProps = New Globals.DeviceProperties(Globals.DeviceTypes.RC6IRE)
			If config.deviceProps.Type = Globals.DeviceTypes.RC6P Then config.deviceProps = New Globals.DeviceProperties(Globals.DeviceTypes.RC6IRP)
			If config.deviceProps.Type = Globals.DeviceTypes.RC8 Then config.deviceProps = New Globals.DeviceProperties(Globals.DeviceTypes.RC8IR)
			If config.deviceProps.Type = Globals.DeviceTypes.RC8E Then config.deviceProps = New Globals.DeviceProperties(Globals.DeviceTypes.RC8IRE)
			If config.deviceProps.Type = Globals.DeviceTypes.RC8P Then config.deviceProps = New Globals.DeviceProperties(Globals.DeviceTypes.RC8IRP)
            If config.deviceProps.Type = Globals.DeviceTypes.RC2 Then config.deviceProps = New Globals.DeviceProperties(Globals.DeviceTypes.RC2)

            ' ReDim Preserve keeps the loaded buttons; the added slots are Nothing until the loop
            ' below fills them.
            If config.buttons.Length < MAX_BUTTON_COUNT Then
                ReDim Preserve config.buttons(MAX_BUTTON_COUNT - 1)
            End If
            For i = 0 To MAX_BUTTON_COUNT - 1
                If config.buttons(i) Is Nothing Then config.buttons(i) = New cfgButton
                config.buttons(i).Initialize()
            Next

            ' After a successful load, GetPortMap finds an entry for every Ports value, even if
            ' the file lacked some.
            Dim portNames() As String = [Enum].GetNames(GetType(Globals.Ports))
            For i = 0 To portNames.Length - 1
                If config.GetPortMapIndex(portNames(i)) = -1 Then
                    Dim p = New Globals.PortMap(portNames(i), portNames(i))
                    config.portMappings.Add(p)
                End If
            Next
        Catch ex As Exception
            ' The caller's reference is always replaced on failure. A missing file returns False
            ' silently, while any other error shows a message that includes the inner exception
            ' when there is one.
            config = New Configuration 'Avoid invalid configuration
            If TypeOf ex Is FileNotFoundException Then
                ' no configuration file exists, just quit
                Return (False)
            End If
            Dim sb As New Text.StringBuilder
            sb.AppendLine("Error loading configuration file (" + fileName + "):" + vbCrLf + ex.Message)
            If ex.InnerException IsNot Nothing Then sb.AppendLine(vbCrLf + "***" + vbCrLf + ex.InnerException.ToString)
            MsgBox(sb.ToString, MsgBoxStyle.Critical)
            Return (False)
        Finally
            If Not tx Is Nothing Then tx.Close()
        End Try
        Return (True)
    End Function
    ''' <summary>
    ''' The current default file name is preferred over the older one. If neither exists, False is
    ''' returned and config is left unchanged.
    ''' </summary>
    Public Shared Function LoadDefault(ByRef config As Configuration) As Boolean
		If IO.File.Exists(frmMain.defaultConfigFileName) Then
			Return (Load(config, frmMain.defaultConfigFileName))
		ElseIf IO.File.Exists(frmMain.defaultConfigFileNameOld) Then 'Backward compatibilty
			Return (Load(config, frmMain.defaultConfigFileNameOld))
		Else
			Return (False)
		End If
	End Function
	''' <summary>
	''' The builder is Shared, so every load on any thread writes to the same instance.
	''' </summary>
	Private Shared sbSerializerMessage As Text.StringBuilder
    Private Shared Sub serializer_UnknownNode(sender As Object, e As System.Xml.Serialization.XmlNodeEventArgs)
        sbSerializerMessage.AppendLine("Unknown Node: " + e.Name + vbTab + e.Text)
    End Sub

    Private Shared Sub serializer_UnknownAttribute(sender As Object, e As System.Xml.Serialization.XmlAttributeEventArgs)
        Dim attr As System.Xml.XmlAttribute = e.Attr
        sbSerializerMessage.AppendLine("Unknown Attribute " + attr.Name + "='" + attr.Value + "'")
    End Sub
    ''' <summary>
    ''' Needs deviceProps to be non-null, or reading Name throws.
    ''' </summary>
    Public Function ToPrinter() As Text.StringBuilder
        Dim sb As New Text.StringBuilder
        sb.AppendLine("Configuration")
        sb.AppendLine("Software Version: " + softwareVersion)
        sb.AppendLine("Device Type: " + deviceProps.Name)
        sb.AppendLine("Ports:")
        sb.AppendLine("Buttons / Macros:")
        Return sb
    End Function
End Class
''' <summary>
''' Serialized as part of Configuration. Initialize must run after construction or deserialization
''' before commands or macros are used.
''' </summary>
Public Class cfgButton
    Public mode As Integer = 1 'Toggle
    Public name As String
	Public logicalIndex As Integer ' Logical index is used with XML values in xml_Cmd_Generator
    Public visualIndex As Integer ' The visibile index is in Generation_rc and is used for ordering
    Public commands As Generic.List(Of Command) ' Still keeping time single command list for backward compatibility
    Public macros As Generic.List(Of Generic.List(Of Command)) ' Still keeping time single command list for backward compatibility
	Public macrosCount As Integer = 1
	Public startAfter As Double = 0
	Public repeatEvery As Double = 0
	''' <summary>
	''' Example: a button with 3 legacy commands and no macros ends with macros(0) being the same
	''' list object as commands, followed by three empty lists (Count 4). A button that already has
	''' 6 macro lists is left unchanged.
	''' </summary>
	Public Sub Initialize()
		If commands Is Nothing Then commands = New Generic.List(Of Command)
		If macros Is Nothing Then macros = New Generic.List(Of Generic.List(Of Command))
		If macros.Count = 0 And commands.Count > 0 Then
			macros.Add(commands)
		End If
		While macros.Count < 4
			macros.Add(New Generic.List(Of Command))
		End While
		If name Is Nothing Then name = String.Empty
		' Bare line feeds become CR LF, so "A" & Lf & "B" turns into "A" & CrLf & "B".
		name = name.Replace(ControlChars.Lf, ControlChars.CrLf)
    End Sub

End Class
