''' <summary>
''' Holds one configurable command: raw bytes sent on a port, an optional expected response with
''' branch settings, a delay, LED masks and several device parameter sets. It also packs that data
''' into fixed-size byte frames. Fields are public and XML-serializable, and are set either directly
''' or through the Set/Get pairs. Several Set methods build a fresh Param and fill its numbered
''' slots. ToString formats a fixed-width list line using the port map of frmMain.currentConfig.
''' GetCommDataAssign_OldFormat and GetCommDataAssign lay the same data out in 376-byte and 457-byte
''' frames, and GetCommDataErase builds a 457-byte frame carrying only header, command index and an
''' undefined port.
''' </summary>
Public Class Command


    ''' <summary>
    ''' Serialized under the element name "Name"; the constructors start it as an empty string, so
    ''' ToString and GetCommDataAssign can read its Length.
    ''' </summary>
    <Xml.Serialization.XmlElement("Name")> Public Description As String = String.Empty
    ''' <summary>
    ''' Not serialized, so a deserialized command comes back with this False from New and ToString
    ''' takes the formatted path.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> Public isDriverCommand As Boolean
    <Xml.Serialization.XmlElement("drvVendor")> Public DriverVendor As String
    <Xml.Serialization.XmlElement("drvDevice")> Public DriverDevice As String
    <Xml.Serialization.XmlElement("drvRevision")> Public DriverRevision As String
    <Xml.Serialization.XmlElement("drvCommand")> Public DriverCommand As String

    'For Serial SV device
    Public Port As Ports
    ''' <summary>
    ''' Raw command bytes; SetBytes, GetBytes and the byte-array constructors share the caller's
    ''' array by reference, while CopyFrom makes its own copy.
    ''' </summary>
    Public Bytes As Byte()
    Public CommandGroup As String
    <Xml.Serialization.XmlElement("SerParams")> Public SerialParameters As SerialParams
    Public IsIR As Boolean
    Public Delay As Double
    ''' <summary>
    ''' Bit i of each mask stands for LED i, i from 0 to 31, as packed by the byte-array SetLeds
    ''' overload and unpacked by GetLeds.
    ''' </summary>
    <Xml.Serialization.XmlElement("LedsEnableByte")> Public LedsEnableFlag As Long
    <Xml.Serialization.XmlElement("LedsStatusByte")> Public LedsStatusFlag As Long
    Public ResponseBytes() As Byte
    <Xml.Serialization.XmlElement("ResponseLen")> Public ResponseLength As Byte
    <Xml.Serialization.XmlElement("PowerAmp")> Public PowerAmpCmd As Param
    <Xml.Serialization.XmlElement("CommandAlias")> Public CommandAlias As String
    <Xml.Serialization.XmlElement("ButtonColor")> Public ButtonColorCmd As Param
    ''' <summary>
    ''' Six bytes by default; SetButtonColor2 replaces the array, so its length then follows the
    ''' caller's array.
    ''' </summary>
    <Xml.Serialization.XmlElement("ButtonColor2")> Public ButtonColor2(5) As Byte
    Public ButtonIgnore As Param
    Public PanelLock As Param
    Public IsExistInKdr As Boolean = False
    ''' <summary>
    ''' Defaults to 1; SetResponse overwrites it for every branch case except None.
    ''' </summary>
    Public ResponseDelay As Byte = 1
    Public BranchCase As Byte
    Public BranchAct As Byte


    ''' <summary>
    ''' Every other constructor chains here, so Description starts as an empty string rather than
    ''' Nothing, and isDriverCommand starts as False.
    ''' </summary>
    Sub New()
        Description = ""
        isDriverCommand = False
    End Sub

    Sub New(ByVal Desc As String)
        Me.New()
        Description = Desc
    End Sub

    Sub New(ByVal Desc As String, ByVal CmdStr As String)
        Me.New(Desc)
        ' Each character becomes one ASCII byte, e.g. "PW1" gives three bytes; characters outside
        ' ASCII are encoded as '?'.
        Me.Bytes = System.Text.ASCIIEncoding.ASCII.GetBytes(CmdStr)
    End Sub

    ''' <summary>
    ''' Stores the caller's array itself rather than a copy and marks the command as not IR.
    ''' </summary>
    Sub New(ByVal Desc As String, ByVal CmdArr() As Byte)
        Me.New()
        Description = Desc
        Bytes = CmdArr
        IsIR = False
    End Sub

    Sub New(ByVal Desc As String, ByVal CmdArr() As Byte, ByVal IR As Boolean)
        Me.New()
        Description = Desc
        Bytes = CmdArr
        IsIR = IR
    End Sub

    Public Sub New(ByVal C As Command)
        Me.New()
        Me.CopyFrom(C)
    End Sub

    ''' <summary>
    ''' Port, the Param sets and SerialParameters are assigned directly, while the two byte arrays
    ''' get fresh copies below, so changing the copy's bytes leaves the source intact. CommandGroup,
    ''' CommandAlias, ButtonColor2 and IsExistInKdr are not touched and keep this instance's values.
    ''' </summary>
    Sub CopyFrom(ByVal c As Command)

        Me.Description = c.Description
        Me.isDriverCommand = c.isDriverCommand
        Me.DriverVendor = c.DriverVendor
        Me.DriverDevice = c.DriverDevice
        Me.DriverRevision = c.DriverRevision
        Me.DriverCommand = c.DriverCommand
        Me.Port = c.Port
        Me.SerialParameters = c.SerialParameters
        Me.IsIR = c.IsIR
        Me.Delay = c.Delay
        Me.LedsEnableFlag = c.LedsEnableFlag
        Me.LedsStatusFlag = c.LedsStatusFlag
        Me.ResponseLength = c.ResponseLength
        Me.ResponseDelay = c.ResponseDelay
        Me.BranchCase = c.BranchCase
        Me.BranchAct = c.BranchAct
        Me.PowerAmpCmd = c.PowerAmpCmd
        Me.ButtonColorCmd = c.ButtonColorCmd
        Me.ButtonIgnore = c.ButtonIgnore
        Me.PanelLock = c.PanelLock

        ' A Nothing source array stays Nothing rather than becoming empty, so IsEmpty and the
        ' frame builders see the same state as in the source.
        If c.Bytes IsNot Nothing Then
            ReDim Me.Bytes(c.Bytes.Length - 1)
            Array.Copy(c.Bytes, Me.Bytes, c.Bytes.Length)
        Else
            Me.Bytes = Nothing
        End If

        If c.ResponseBytes IsNot Nothing Then
            ReDim Me.ResponseBytes(c.ResponseBytes.Length - 1)
            Array.Copy(c.ResponseBytes, Me.ResponseBytes, c.ResponseBytes.Length)
        Else
            Me.ResponseBytes = Nothing
        End If
    End Sub

    Sub ClearBytes()
        Me.Bytes = Nothing
    End Sub

    Function GetIsIRPort() As Boolean
        ' Inclusive range test, so both PORT_IR_FIRST and PORT_IR_LAST count as IR ports; the
        ' frame builders use this to drop response bytes.
        If Me.Port >= PORT_IR_FIRST And Me.Port <= PORT_IR_LAST Then
            Return True
        Else
            Return False
        End If
    End Function

    Sub SetBytes(ByVal CmdArr() As Byte)
        Bytes = CmdArr
    End Sub

    ''' <summary>
    ''' Hands back the stored array itself, not a copy, and returns its length. When no bytes were
    ''' set it returns -1 and sets CmdArr to Nothing; an empty array returns 0.
    ''' </summary>
    Function GetBytes(ByRef CmdArr() As Byte) As Integer
        If Bytes IsNot Nothing Then
            CmdArr = Bytes
            Return Bytes.Length
        End If

        CmdArr = Nothing
        Return -1
    End Function

    Public Function GetBytesDisplayAsHex() As String
        Return BytesVectorToHex(Bytes)
    End Function

    Public Function GetBytesDisplayAsDecimal() As String
        Return BytesVectorToDecimal(Bytes)
    End Function

    Public Function GetBytesDisplayAsMix() As String

        Return BytesVectorToMix(Bytes)
    End Function

    Public Function IsEmpty() As Boolean
        Return Bytes Is Nothing OrElse _
            Bytes.Length = 0
    End Function

    Sub SetIR(ByVal ir As Boolean)
        IsIR = ir
    End Sub

    Function GetIR() As Boolean
        Return IsIR
    End Function

    Sub SetName(ByVal S As String)
        Description = S
    End Sub

    Function GetName() As String
        Return Description
    End Function

    ''' <summary>
    ''' Driver commands show only their Description; all others get a fixed-width line of name,
    ''' delay and port so list entries line up.
    ''' </summary>
    Public Overrides Function ToString() As String
        If isDriverCommand Then
            Return Description
        End If

        Dim cmdName As String = String.Empty
        Dim delayText As String = String.Empty
        Dim portText As String = String.Empty
        Dim cmdSDForm As String = String.Empty

        If String.IsNullOrEmpty(Description) Then
            ' Without a description, the driver command name is shown in angle brackets only when
            ' both a port and a DriverCommand are set; otherwise "<No Description>" is used.
            If Port = Ports.None OrElse _
                String.IsNullOrEmpty(DriverCommand) Then

                cmdName = "<No Description>"
            Else
                cmdName = "<" & Me.DriverCommand & ">"
            End If

        Else
            cmdName = Description
        End If

        If Delay > 0 Then
            ' CStr follows the current culture, e.g. Delay 2.5 gives "2.5s"; a zero or negative
            ' delay leaves the column blank.
            delayText = CStr(Delay) + "s"
        End If

        ' Requires frmMain.currentConfig to be set; the port's enum name is the lookup key into
        ' its port map.
        portText = frmMain.currentConfig.GetPortMapDescription(Port.ToString())

        '25 25 10
        cmdName = cmdName.Substring(0, Math.Min(cmdName.Length, 25)).PadRight(25)
        ' With the name already cut or padded to 25 characters, the delay is right-aligned in 6
        ' and the port left-aligned in 10, e.g. "2.5s" becomes "  2.5s".
        delayText = delayText.PadLeft(6)
        portText = portText.PadRight(10)

        ' A port description containing "None" drops the delay and port columns, leaving only the
        ' padded 25-character name.
        If portText.Contains("None") Then
            cmdSDForm = cmdName
        Else
            cmdSDForm = cmdName + " " + delayText + " " + portText
        End If

        Return cmdSDForm
    End Function

    Sub SetVendor(ByVal s As String)
        DriverVendor = s
    End Sub

    Function GetVendor() As String
        Return DriverVendor

    End Function

    Sub SetDevice(ByVal s As String)
        DriverDevice = s
    End Sub

    Function GetDevice() As String
        Return DriverDevice
    End Function

    Sub SetRevision(ByVal s As String)
        DriverRevision = s
    End Sub

    Function GetRevision() As String
        Return DriverRevision
    End Function

    Sub SetCommand(ByVal s As String)
        DriverCommand = s
    End Sub

    ''' <summary>
    ''' Builds a new Param on each call, discarding any earlier color setting. Slots 0 to 4 hold the
    ''' button, the state and the red, green and blue components as decimal text, e.g. Color.Orange
    ''' gives "255", "165", "0".
    ''' </summary>
    Sub SetButtonColor(ByVal buttonNum As String, ByVal state As String, ByVal buttonColor As System.Drawing.Color)
        Dim btncolor As New Param
        btncolor.Init(4)
        ButtonColorCmd = btncolor
        ButtonColorCmd.SetValue(buttonNum, 0)
        ButtonColorCmd.SetValue(state, 1)
        ButtonColorCmd.SetValue(buttonColor.R.ToString, 2)
        ButtonColorCmd.SetValue(buttonColor.G.ToString, 3)
        ButtonColorCmd.SetValue(buttonColor.B.ToString, 4)

    End Sub

    ''' <summary>
    ''' Replaces ButtonIgnore with a fresh Param holding the button in slot 0 and the state in slot
    ''' 1.
    ''' </summary>
    Sub SetButtonIgnore(ByVal buttonNum As String, ByVal state As String)
        Dim btnIgnore As New Param
        btnIgnore.Init(2)
        ButtonIgnore = btnIgnore
        ButtonIgnore.SetValue(buttonNum, 0)
        ButtonIgnore.SetValue(state, 1)
    End Sub

    ''' <summary>
    ''' Only slot 0 of the new Param is filled; slot 1 is left as Init leaves it.
    ''' </summary>
    Sub SetPanelLock(ByVal state As String)
        Dim lock As New Param
        lock.Init(2)
        PanelLock = lock
        PanelLock.SetValue(state, 0)
    End Sub

    ''' <summary>
    ''' Fills a fresh PowerAmpCmd in two passes. The first pass chooses by whether slot 0 starts
    ''' with "Advanc"; the second chooses by command prefix and overwrites slots the first pass set.
    ''' Prefix tests are case-sensitive and read slot 0 back through GetValue.
    ''' </summary>
    Sub SetPowerAmp(ByVal cmd As String, ByVal channel As String, ByVal tbrvalue As String, ByVal direction As String, ByVal stage As String, ByVal dynamicCombo As String, ByVal stereo As String)


        Dim param As New Param
        param.Init(3)
        PowerAmpCmd = param
        PowerAmpCmd.SetValue(cmd, 0)
        PowerAmpCmd.SetByteValue(0, 0)
        'If the User Choose the Command=Advance set control
        If PowerAmpCmd.GetValue(0).StartsWith("Advanc") Then
            PowerAmpCmd.SetValue(stage, 1)
            PowerAmpCmd.SetByteValue(1, 1)
            If stage.StartsWith("Input gain") Then
                PowerAmpCmd.SetValue(tbrvalue, 2)
                PowerAmpCmd.SetByteValue(2, 2)
            ElseIf stage.StartsWith("Mixer") Then
                PowerAmpCmd.SetValue(channel, 2)
                PowerAmpCmd.SetByteValue(2, 2)
                PowerAmpCmd.SetValue(tbrvalue, 3)
                PowerAmpCmd.SetByteValue(3, 3)
            ElseIf stage.StartsWith("Channel volume") Then
                PowerAmpCmd.SetValue(channel, 2)
                PowerAmpCmd.SetByteValue(2, 2)
                PowerAmpCmd.SetValue(tbrvalue, 3)
                PowerAmpCmd.SetByteValue(3, 3)
            ElseIf stage.StartsWith("Output gain") Then
                PowerAmpCmd.SetValue(tbrvalue, 2)
                PowerAmpCmd.SetByteValue(2, 2)
            End If
        Else
            'the user choose the other commands
            PowerAmpCmd.SetValue(channel, 1)
            PowerAmpCmd.SetByteValue(1, 1)
        End If

        'For example,if the User choosing the command "Volume set",then the cmd has an TrackBar and rewrite the value
        If (PowerAmpCmd.GetValue(0).StartsWith("Volume set") Or PowerAmpCmd.GetValue(0).StartsWith("Bass") Or
            PowerAmpCmd.GetValue(0).StartsWith("Middel") Or PowerAmpCmd.GetValue(0).StartsWith("Treble") Or PowerAmpCmd.GetValue(0).StartsWith("Loudness")) Then
            PowerAmpCmd.SetValue(tbrvalue, 2)
            PowerAmpCmd.SetByteValue(2, 2)
        ElseIf (PowerAmpCmd.GetValue(0).StartsWith("Volume change")) Then
            '"Volume change" needs to set the byte value
            PowerAmpCmd.SetValue(direction, 2)
            PowerAmpCmd.SetByteValue(3, 2)
        ElseIf (PowerAmpCmd.GetValue(0).StartsWith("Mix") Or PowerAmpCmd.GetValue(0).StartsWith("Mute")) Then
            ' "Mix" and "Mute" replace the channel in slot 1 with the dynamic combo selection;
            ' "Stereo" does the same with the stereo choice.
            PowerAmpCmd.SetValue(dynamicCombo, 1)
            PowerAmpCmd.SetByteValue(1, 1)
        ElseIf (PowerAmpCmd.GetValue(0).StartsWith("Stereo")) Then
            PowerAmpCmd.SetValue(stereo, 1)
            PowerAmpCmd.SetByteValue(1, 1)
        ElseIf (PowerAmpCmd.GetValue(0).StartsWith("Channel")) Then
            ' Reached only when no earlier prefix matched; it rewrites slot 1 with the channel, as
            ' the first pass already did.
            PowerAmpCmd.SetValue(channel, 1)
            PowerAmpCmd.SetByteValue(1, 1)
        End If
    End Sub

    Function GetCommand() As String
        Return DriverCommand

    End Function

    Sub SetPort(ByVal strP As String)
        ' Enum.Parse is case-sensitive and throws ArgumentException for an unknown name; it also
        ' accepts the numeric text that GetPort returns.
        Port = [Enum].Parse(GetType(Ports), strP)
    End Sub

    Function GetPort() As String
        ' The implicit conversion of the enum to String yields its numeric value as text, not the
        ' member name.
        Return Port
    End Function

    Sub SetDelay(ByVal Sec As Double)
        Delay = Sec
    End Sub

    Function GetDelay() As Double
        Return Delay
    End Function

    Sub SetLeds(ByVal LedsEnable As Long, ByVal LedsStatus As Long)
        LedsEnableFlag = LedsEnable
        LedsStatusFlag = LedsStatus
    End Sub

    Sub SetButtonColor2(ByVal Color As Byte())
        ButtonColor2 = Color
    End Sub

    ''' <summary>
    ''' Packs element i of each 32-entry array into bit i, and any nonzero byte counts as on. The
    ''' loop ORs elements 31 down to 1, shifting left after each, then ORs element 0 last. For
    ''' example, if only element 31 is set, it ends as bit 31 after 31 shifts.
    ''' </summary>
    Sub SetLeds(ByVal LedsEnable() As Byte, ByVal LedsStatus() As Byte)
        Dim i As Integer
        LedsEnableFlag = 0
        LedsStatusFlag = 0

        For i = 31 To 1 Step -1
            If LedsEnable(i) Then
                LedsEnableFlag = LedsEnableFlag Or &H1&
            End If
            If LedsStatus(i) Then
                LedsStatusFlag = LedsStatusFlag Or &H1&
            End If

            LedsEnableFlag = LedsEnableFlag << 1
            LedsStatusFlag = LedsStatusFlag << 1
        Next

        If LedsEnable(0) Then
            LedsEnableFlag = LedsEnableFlag Or &H1&
        End If
        If LedsStatus(0) Then
            LedsStatusFlag = LedsStatusFlag Or &H1&
        End If
    End Sub

    ''' <summary>
    ''' Reverses the array SetLeds overload: bit i becomes element i as 0 or 1. Both arrays must
    ''' already hold at least 32 entries, and mask bits above 31 are ignored.
    ''' </summary>
    Sub GetLeds(ByRef LedsEnable() As Byte, ByRef LedsStatus() As Byte)
        Dim i As Integer
        Dim tLedsEnable As Long = LedsEnableFlag
        Dim tLedsStatus As Long = LedsStatusFlag

        For i = 0 To 31
            LedsEnable(i) = tLedsEnable Mod 2
            LedsStatus(i) = tLedsStatus Mod 2
            tLedsEnable = tLedsEnable >> 1
            tLedsStatus = tLedsStatus >> 1
        Next
    End Sub

    ''' <summary>
    ''' Sets a response for the command.
    ''' </summary>
    ''' <param name="aBranchCase">Indicates the response type (None, No Response, Response)</param>
    ''' <param name="aBranchAct">Indicates the branching after response is received</param>
    ''' <param name="aResponseBytes">Array containing the response bytes</param>
    ''' <param name="aResponseDelay">Maximum time to wait for a response</param>
    Sub SetResponse(ByVal aBranchCase As BranchCases, ByVal aBranchAct As BranchAction, ByVal aResponseBytes() As Byte, ByVal aResponseDelay As Byte)
        ' Stored even for None, while BranchAct, ResponseDelay and the response bytes keep their
        ' previous values in that case; No_Response updates act and delay but keeps the old bytes.
        Me.BranchCase = aBranchCase

        'If response is not set then exit function
        If aBranchCase = Globals.BranchCases.None Then Exit Sub

        Me.BranchAct = aBranchAct
        Me.ResponseDelay = aResponseDelay

        'Handle No response case
        If aBranchCase = Globals.BranchCases.No_Response Then
            Exit Sub
        End If

        'if response case but no bytes specified exit function
        If aResponseBytes Is Nothing Then
            Exit Sub
        End If

        ' Over 30 bytes the user is warned and the previous response is left as it was. A length
        ' of 30 fits the Byte ResponseLength.
        'Fill the response length and bytes
        If aResponseBytes.Length > MAX_RESPONSE_LENGTH Then
            MsgBox("Max. bytes in response is " & MAX_RESPONSE_LENGTH, MsgBoxStyle.Critical)
            Exit Sub
        Else
            ' Both the length and the array reference are replaced; the caller's array is not
            ' copied.
            Me.ResponseLength = aResponseBytes.Length
            Me.ResponseBytes = aResponseBytes
        End If


    End Sub

    Function GetResponseDelay() As Byte
        Return ResponseDelay
    End Function


    Function GetBranchCase() As Globals.BranchCases
        Return BranchCase
    End Function

    Function GetResponseBytes() As Byte()
        Return ResponseBytes
    End Function

    ''' <summary>
    ''' Builds the 376-byte frame (indexes 0 to 375). It holds a fixed header with button index and
    ''' mode in 0-7, the button name from 8, and command index, delay and port in 40-43. The command
    ''' length goes in 44-45 and the bytes start at 46. LED low bytes, response length, response
    ''' delay and branch settings fill 370-375.
    ''' </summary>
    Public Function GetCommDataAssign_OldFormat(ByVal buttonIndex As Byte, ByVal commandIndex As Byte, ByVal buttonMode As Byte, _
                                                ByVal buttonName As String) As Byte()

        Dim commArr(375) As Byte
        Dim len As Integer
        Dim resLen As Integer
        Dim i As Integer
        commArr(0) = 0
        commArr(1) = 1
        commArr(2) = 0
        commArr(3) = 1
        commArr(4) = buttonIndex
        commArr(5) = 1
        commArr(6) = 113
        commArr(7) = buttonMode

        If buttonName Is Nothing Then buttonName = ""
        ' Longer names are cut, and shorter ones are zero-padded up to MAX_BUTTON_NAME_LENGTH by
        ' the second loop.
        If buttonName.Length > MAX_BUTTON_NAME_LENGTH Then buttonName = Left(buttonName, MAX_BUTTON_NAME_LENGTH)

        For i = 0 To buttonName.Length - 1
            commArr(8 + i) = System.Text.Encoding.ASCII.GetBytes(buttonName)(i)
        Next

        For i = buttonName.Length To MAX_BUTTON_NAME_LENGTH - 1
            commArr(8 + i) = 0
        Next

        commArr(40) = commandIndex
        ' And first converts Delay to a rounded whole number, then it is split high byte first,
        ' e.g. 300 gives 1 and 44; values above 65535 lose their upper bits.
        commArr(41) = ((Delay And &HFF00&) / 256)
        commArr(42) = (Delay And &HFF&)
        commArr(43) = Port


        ' The frame carries data when either array exists. resLen is forced to 0 for IR ports, so
        ' their response bytes are neither counted nor sent.
        If (Bytes IsNot Nothing) Or (ResponseBytes IsNot Nothing) Then
            If Bytes Is Nothing Then
                len = 0
            Else
                len = Bytes.Length
            End If

            If ResponseBytes Is Nothing Or Me.GetIsIRPort() Then
                resLen = 0
            Else
                resLen = ResponseBytes.Length
            End If

            commArr(44) = ((len And &HFF00&) / 256)
            commArr(45) = (len And &HFF&)

            ' Command bytes beyond MAX_COMMAND_LENGTH are not copied, though the length bytes
            ' still carry the full count.
            For i = 0 To len - 1
                If (i < MAX_COMMAND_LENGTH) Then
                    commArr(46 + i) = Bytes(i)
                End If
            Next

            ' Only a Response_Mismatch branch copies the response into the frame, directly after
            ' the command bytes; other cases still send resLen at 372 but place no bytes. If the
            ' combined total exceeds MAX_COMMAND_LENGTH, the user is warned and Nothing is
            ' returned, so callers must handle a Nothing frame.
            If BranchCase = BranchCases.Response_Mismatch Then
                If len + resLen > MAX_COMMAND_LENGTH Then
                    MsgBox("Total bytes for command and response should be less than or equal to " & MAX_COMMAND_LENGTH & ".", MsgBoxStyle.Critical)
                    Return Nothing
                End If

                For i = 0 To resLen - 1
                    commArr(46 + len + i) = ResponseBytes(i)
                Next
            End If
        Else
            commArr(44) = 0
            commArr(45) = 0

            ' With no bytes at all, 324 filler bytes of &H55 occupy indexes 46 to 369, stopping
            ' just before the LED bytes; resLen stays 0.
            For i = 0 To 399 - 76
                commArr(46 + i) = &H55
            Next

        End If

        ' Each mask is stored in a single byte here, so only its low byte, LEDs 0-7, is sent.
        commArr(370) = LedsEnableFlag And &HFF&
        commArr(371) = LedsStatusFlag And &HFF&
        commArr(372) = resLen
        commArr(373) = ResponseDelay
        commArr(374) = BranchCase
        commArr(375) = BranchAct


        Return commArr
    End Function

    ''' <summary>
    ''' Builds the 457-byte frame addressed by the PROTOCOL_INDEX constants. It carries the same
    ''' header start as the old format, the fixed value 450 in bytes 5-6, and the macro and command
    ''' indexes. Then come the description, delay, port, command and response bytes, full 32-bit LED
    ''' masks, and the response and branch settings.
    ''' </summary>
    Public Function GetCommDataAssign(ByVal buttonIndex As Byte, ByVal macroIndex As Byte, ByVal commandIndex As Byte) As Byte()
        Dim commArr(456) As Byte
        Dim maxNameLen As Integer = 450
        Dim len As Integer
        Dim resLen As Integer
        Dim i As Integer
        commArr(0) = 0
        commArr(1) = 1
        commArr(2) = 0
        commArr(3) = 1
        commArr(4) = buttonIndex
        ' 450 is written high byte first: Floor(450 / 256) gives 1 and 450 Mod 256 gives 194.
        commArr(5) = Math.Floor(maxNameLen / 256)
        commArr(6) = (maxNameLen Mod 256)

        commArr(PROTOCOL_INDEX_MACRO_INDEX) = macroIndex
        commArr(PROTOCOL_INDEX_COMMAND_INDEX) = commandIndex

        ' The description is truncated to MAX_COMMAND_DESCRIPTION_LENGTH and zero-padded, one
        ' ASCII byte per character.
        For i = 0 To MAX_COMMAND_DESCRIPTION_LENGTH - 1
            If i < Description.Length Then
                commArr(PROTOCOL_INDEX_COMMAND_DESCRIPTION + i) = System.Text.Encoding.ASCII.GetBytes(Description)(i)
            Else
                commArr(PROTOCOL_INDEX_COMMAND_DESCRIPTION + i) = 0
            End If
        Next

        commArr(PROTOCOL_INDEX_COMMAND_DELAY) = Math.Floor((Delay And &HFF00&) / 256)
        commArr(PROTOCOL_INDEX_COMMAND_DELAY + 1) = (Delay And &HFF&)
        commArr(PROTOCOL_INDEX_COMMAND_PORT) = Port

        ' Same rules as the old format: IR ports send no response, command bytes are capped at
        ' MAX_COMMAND_LENGTH, and an oversized Response_Mismatch total shows a message and returns
        ' Nothing.
        If (Bytes IsNot Nothing) Or (ResponseBytes IsNot Nothing) Then
            If Bytes Is Nothing Then
                len = 0
            Else
                len = Bytes.Length
            End If

            If ResponseBytes Is Nothing Or Me.GetIsIRPort() Then
                resLen = 0
            Else
                resLen = ResponseBytes.Length
            End If

            commArr(PROTOCOL_INDEX_COMMAND_LENGTH) = ((len And &HFF00) / 256)
            commArr(PROTOCOL_INDEX_COMMAND_LENGTH + 1) = (len And &HFF)

            For i = 0 To len - 1
                If (i < MAX_COMMAND_LENGTH) Then
                    commArr(PROTOCOL_INDEX_COMMAND_BYTES + i) = Bytes(i)
                End If
            Next

            If BranchCase = BranchCases.Response_Mismatch Then
                If len + resLen > MAX_COMMAND_LENGTH Then
                    MsgBox("Total bytes for command and response should be less than or equal to " & MAX_COMMAND_LENGTH & ".", MsgBoxStyle.Critical)
                    Return Nothing
                End If

                For i = 0 To resLen - 1
                    commArr(PROTOCOL_INDEX_COMMAND_BYTES + len + i) = ResponseBytes(i)
                Next
            End If
        Else
            commArr(PROTOCOL_INDEX_COMMAND_LENGTH) = 0
            commArr(PROTOCOL_INDEX_COMMAND_LENGTH + 1) = 0

            ' Empty commands get 324 filler bytes of &H55 starting at
            ' PROTOCOL_INDEX_COMMAND_BYTES, the same count as the old format.
            For i = 0 To 399 - 76
                commArr(PROTOCOL_INDEX_COMMAND_BYTES + i) = &H55
            Next

        End If

        ' Each 32-bit mask goes out low byte first, one byte per power of 256, e.g. &H0102 gives
        ' 2, 1, 0, 0.
        commArr(PROTOCOL_INDEX_COMMAND_LEDS_ENABLE) = CByte(Math.Floor(LedsEnableFlag / (256 ^ 0)) Mod (256))
        commArr(PROTOCOL_INDEX_COMMAND_LEDS_ENABLE + 1) = CByte(Math.Floor(LedsEnableFlag / (256 ^ 1)) Mod (256))
        commArr(PROTOCOL_INDEX_COMMAND_LEDS_ENABLE + 2) = CByte(Math.Floor(LedsEnableFlag / (256 ^ 2)) Mod (256))
        commArr(PROTOCOL_INDEX_COMMAND_LEDS_ENABLE + 3) = CByte(Math.Floor(LedsEnableFlag / (256 ^ 3)) Mod (256))
        commArr(PROTOCOL_INDEX_COMMAND_LEDS_SET) = CByte(Math.Floor(LedsStatusFlag / (256 ^ 0)) Mod (256))
        commArr(PROTOCOL_INDEX_COMMAND_LEDS_SET + 1) = CByte(Math.Floor(LedsStatusFlag / (256 ^ 1)) Mod (256))
        commArr(PROTOCOL_INDEX_COMMAND_LEDS_SET + 2) = CByte(Math.Floor(LedsStatusFlag / (256 ^ 2)) Mod (256))
        commArr(PROTOCOL_INDEX_COMMAND_LEDS_SET + 3) = CByte(Math.Floor(LedsStatusFlag / (256 ^ 3)) Mod (256))
        commArr(PROTOCOL_INDEX_COMMAND_RESPONSE_LENGTH) = resLen
        commArr(PROTOCOL_INDEX_COMMAND_RESPONSE_DELAY) = ResponseDelay
        commArr(PROTOCOL_INDEX_COMMAND_BRANCH_CASE) = BranchCase
        commArr(PROTOCOL_INDEX_COMMAND_BRANCH_ACTION) = BranchAct

        Return commArr
    End Function

    ''' <summary>
    ''' Produces a frame of the same size and header as GetCommDataAssign, but sets only byte 7 to
    ''' 1, the command index and PORT_UNDEFINED as the port; every other byte stays zero, as in any
    ''' new array.
    ''' </summary>
    Function GetCommDataErase(ByVal buttonIndex As Byte, ByVal commandIndex As Byte) As Byte()
        Dim commArr(456) As Byte
        Dim maxNameLen As Integer = 450
        Dim b As Byte

        For Each b In commArr
            b = 0
        Next

        commArr(0) = 0
        commArr(1) = 1
        commArr(2) = 0
        commArr(3) = 1
        commArr(4) = buttonIndex
        commArr(5) = Math.Floor(maxNameLen / 256)
        commArr(6) = (maxNameLen Mod 256)

        commArr(7) = 1
        commArr(PROTOCOL_INDEX_COMMAND_INDEX) = commandIndex

        commArr(PROTOCOL_INDEX_COMMAND_PORT) = PORT_UNDEFINED

        Return commArr
    End Function

End Class
