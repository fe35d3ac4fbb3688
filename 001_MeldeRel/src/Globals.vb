' Holds the constants, enums and data types shared across the configuration program: protocol byte
' offsets, device models and their ports, the driver catalogue of vendors, devices, revisions and
' commands, status queries and alerts, scheduled tasks and panel layout data. DeviceProperties is
' the central piece: setting its Type runs ApplyType, which fills the name, family, button count,
' port counts and a DeviceGUI whose AutoDimensions derives the panel size. IsDevicePortValid later
' checks PortMap names against those counts and names. Vendor, Device and Revision form a
' three-level catalogue built from DriverFile records through AddDevice, AddRevision and
' AddCommands, and DriverTreeNode resolves a backslash path back into that catalogue through the
' Drivers singleton. ButtonModeOption.ToString and PortMap.IsMappable read the device loaded in
' frmMain.currentConfig, so their results follow whichever configuration is current.
Imports System.Xml.Serialization

Public Module Globals
    ''' <summary>
    ''' Upper bounds for button data. MAX_BUTTON_NAME_LENGTH equals the 32-position gap between
    ''' PROTOCOL_INDEX_HEADER_BUTTON_DESCRIPTION (8) and PROTOCOL_INDEX_HEADER_BUTTON_MACROS_COUNT
    ''' (40) computed below.
    ''' </summary>
    Public Const MAX_BUTTON_COUNT As Integer = 48
    Public Const MAX_BUTTON_NAME_LENGTH As Integer = 32
    Public Const MAX_COMMAND_DESCRIPTION_LENGTH As Integer = 25
    Public Const MAX_MACROS_IN_BUTTON As Integer = 4
    ''' <summary>
    ''' Unlike its neighbours this is a field, not a constant. With no As clause a module field is
    ''' typed Object, so it holds the boxed value 255 and can be reassigned at run time.
    ''' </summary>
    Public MAX_COMMANDS_IN_MACRO = 255
    Public Const MAX_COMMAND_LENGTH As Integer = 400
    Public Const MAX_RESPONSE_LENGTH As Integer = 30
    Public ENABLED_ADVANCED_FEATURES As Boolean = True

    Public ShowUsbDriverMsg As Boolean
    Public SetDateAndTime As Boolean
    ''' <summary>
    ''' These two private offsets anchor every public protocol index below. Header fields count from
    ''' 7 and command-body fields from 55, so changing either value shifts every index derived from
    ''' it.
    ''' </summary>
    Private Const PROTOCOL_INDEX_HEADER_OFFSET As Integer = 7
    Private Const PROTOCOL_INDEX_BODY_OFFSET As Integer = 55

    ''' <summary>
    ''' Header offsets resolve to: button mode 7, button description 8, macros count 40 (7 + 33),
    ''' inactivity threshold 41, digital event 41 and digital timeout 42.
    ''' </summary>
    Public Const PROTOCOL_INDEX_HEADER_BUTTON_MODE As Integer = PROTOCOL_INDEX_HEADER_OFFSET
    Public Const PROTOCOL_INDEX_HEADER_BUTTON_DESCRIPTION As Integer = PROTOCOL_INDEX_HEADER_BUTTON_MODE + 1
    Public Const PROTOCOL_INDEX_HEADER_BUTTON_MACROS_COUNT As Integer = PROTOCOL_INDEX_HEADER_OFFSET + 33
    Public Const PROTOCOL_INDEX_HEADER_SPECIAL_INACTIVITY_THRESHOLD As Integer = PROTOCOL_INDEX_HEADER_BUTTON_MACROS_COUNT + 1
    ''' <summary>
    ''' Defined as equal to the inactivity threshold, so both names address header position 41. The
    ''' digital timeout follows at 42.
    ''' </summary>
    Public Const PROTOCOL_INDEX_HEADER_SPECIAL_DIGITAL_EVENT As Integer = PROTOCOL_INDEX_HEADER_SPECIAL_INACTIVITY_THRESHOLD
    Public Const PROTOCOL_INDEX_HEADER_SPECIAL_DIGITAL_TIMEOUT As Integer = PROTOCOL_INDEX_HEADER_SPECIAL_DIGITAL_EVENT + 1
    ''' <summary>
    ''' Body offsets resolve to: macro index 55, command index 56 and command description 57. Each
    ''' later offset is the previous one plus the width of the previous field.
    ''' </summary>
    Public Const PROTOCOL_INDEX_MACRO_INDEX As Integer = PROTOCOL_INDEX_BODY_OFFSET
    Public Const PROTOCOL_INDEX_COMMAND_INDEX As Integer = PROTOCOL_INDEX_MACRO_INDEX + 1
    Public Const PROTOCOL_INDEX_COMMAND_DESCRIPTION As Integer = PROTOCOL_INDEX_COMMAND_INDEX + 1
    ''' <summary>
    ''' The description takes MAX_COMMAND_DESCRIPTION_LENGTH (25) positions, 57 through 81, so the
    ''' delay starts at 82 and spans two positions. The port is at 84, the length spans 85 and 86,
    ''' and the command bytes start at 87.
    ''' </summary>
    Public Const PROTOCOL_INDEX_COMMAND_DELAY As Integer = PROTOCOL_INDEX_COMMAND_DESCRIPTION + MAX_COMMAND_DESCRIPTION_LENGTH
    Public Const PROTOCOL_INDEX_COMMAND_PORT As Integer = PROTOCOL_INDEX_COMMAND_DELAY + 2
    Public Const PROTOCOL_INDEX_COMMAND_LENGTH As Integer = PROTOCOL_INDEX_COMMAND_PORT + 1
    Public Const PROTOCOL_INDEX_COMMAND_BYTES As Integer = PROTOCOL_INDEX_COMMAND_LENGTH + 2
    ''' <summary>
    ''' The command bytes span 324 positions, 87 through 410, so LED enable sits at 411 and LED set
    ''' at 415, each four wide. Response length is then 419, response delay 420, branch case 421 and
    ''' branch action 422.
    ''' </summary>
    Public Const PROTOCOL_INDEX_COMMAND_LEDS_ENABLE As Integer = PROTOCOL_INDEX_COMMAND_BYTES + 324
    Public Const PROTOCOL_INDEX_COMMAND_LEDS_SET As Integer = PROTOCOL_INDEX_COMMAND_LEDS_ENABLE + 4
    Public Const PROTOCOL_INDEX_COMMAND_RESPONSE_LENGTH As Integer = PROTOCOL_INDEX_COMMAND_LEDS_SET + 4
    Public Const PROTOCOL_INDEX_COMMAND_RESPONSE_DELAY As Integer = PROTOCOL_INDEX_COMMAND_RESPONSE_LENGTH + 1
    Public Const PROTOCOL_INDEX_COMMAND_BRANCH_CASE As Integer = PROTOCOL_INDEX_COMMAND_RESPONSE_DELAY + 1
    Public Const PROTOCOL_INDEX_COMMAND_BRANCH_ACTION As Integer = PROTOCOL_INDEX_COMMAND_BRANCH_CASE + 1
    Public Const UDP_DEFAULT_PORT As Integer = 50000
    Public Const RC2_MAX_BYTE_FOR_CMD As Integer = 500
    Public Const POOLING_INTERVAL As Integer = 30
    Public Const QUERY_TIME_OUT As Integer = 5
    ''' <summary>
    ''' These equal the values of Ports.IR_1 (64) and Ports.IR_4 (67), so a numeric port in 64..67
    ''' falls in the IR block of the Ports enum.
    ''' </summary>
    Public Const PORT_IR_FIRST As Integer = 64
    Public Const PORT_IR_LAST As Integer = 67
    Public Const PORT_UNDEFINED As Integer = 255
    ''' <summary>
    ''' Declared without a type, so the constant takes the type of its literal, Integer.
    ''' </summary>
    Public Const UDP_TIMEOUT_THRESHOLD = 20000
    ''' <summary>
    ''' Module-level state shared by every form. lastCommunicateMetod starts as No_Communication,
    ''' the zero member of CommunicationMethods.
    ''' </summary>
    Public lastCommunicateMetod As CommunicationMethods
    Public LastConnection As ConnectionDetails
    ''' <summary>
    ''' Display colors for LED states. All are built with FromArgb(r, g, b), so every one is fully
    ''' opaque.
    ''' </summary>
    Public COLOR_LED_STATE_ON As Color = Color.FromArgb(255, 255, 64)
    Public COLOR_LED_STATE_OFF As Color = Color.FromArgb(64, 64, 64) '64,64,64
    ''' <summary>
    ''' Shares its RGB value 160,160,160 with COLOR_LED_STATE_DISABLED, so comparing a color against
    ''' either constant also matches the other.
    ''' </summary>
    Public COLOR_LED_STATE_DONT_CHANGE As Color = Color.FromArgb(160, 160, 160)
    Public COLOR_LED_STATE_DISABLED As Color = Color.FromArgb(160, 160, 160)
    Public COLOR_LED_STATE_BLINK As Color = Color.FromArgb(255, 255, 80)

    ''' <summary>
    ''' Wraps a ButtonModes value for a selection list. Value exposes the enum number, for example 1
    ''' for MACRO_ON_RELEASE and 4 for MACRO_TOGGLE_PRESS_RELEASE. ToString supplies the text the
    ''' list shows.
    ''' </summary>
    Public Class ButtonModeOption
        Public Property Mode As ButtonModes

        Public ReadOnly Property Value As Integer
            Get
                Return Mode
            End Get
        End Property

        Sub New(ByVal mode As ButtonModes)
            Me.Mode = mode
        End Sub

        ''' <summary>
        ''' The MACRO_ON_HOLD text depends on the device type in frmMain.currentConfig, so the same
        ''' option can display differently after the loaded configuration changes. UNDEFINED and any
        ''' value outside the four handled modes return an empty string.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim Str As String = String.Empty
            If Mode = ButtonModes.MACRO_ON_RELEASE Then
                Str = "Activate on Release (default)"

            End If
            ' The device type is read on every call, whatever Mode is, so frmMain.currentConfig
            ' and its deviceProps must exist whenever an option is displayed.
            If Not frmMain.currentConfig.deviceProps.Type = DeviceTypes.RC2 Then
                If (Mode = ButtonModes.MACRO_ON_HOLD) Then
                    Str = "Activate while Pressed"

                End If
            Else
                If (Mode = ButtonModes.MACRO_ON_HOLD) Then
                    Str = "Activate on Press"

                End If
            End If
            If Mode = ButtonModes.MACRO_TOGGLE_STATES Then
                Str = "Toggle 1-2-3-4"
            End If
            If Mode = ButtonModes.MACRO_TOGGLE_PRESS_RELEASE Then
                Str = "Toggle Press-Release"
            End If
            Return Str
        End Function
    End Class

    ''' <summary>
    ''' Stores a six-byte hardware address in _address. Both constructors leave every byte at 0
    ''' first, so a shorter input string overwrites only the leading bytes.
    ''' </summary>
    Public Class MACAddress
        Private _address() As Byte

        Sub New()
            ReDim _address(5)

            Address1 = 0
            Address2 = 0
            Address3 = 0
            Address4 = 0
            Address5 = 0
            Address6 = 0
        End Sub

        ''' <summary>
        ''' Parses dot-separated hexadecimal parts, in order, into bytes 1 to 6. Null or empty input
        ''' keeps all bytes at 0. A part that is not hex or exceeds FF makes Convert.ToByte throw.
        ''' For example, the parts A and 1F set bytes 1 and 2 to 10 and 31 and leave the rest at 0.
        ''' </summary>
        Sub New(ByVal address As String)
            MyClass.New()

            If String.IsNullOrEmpty(address) Then
                Exit Sub
            End If

            ' Parts after the sixth still reach SetAddress, which discards them because of its
            ' range check.
            Dim addressParts() As String = address.Split(New Char() {"."c})
            Dim i As Integer
            For i = 0 To addressParts.Length - 1
                Call SetAddress(i + 1, Convert.ToByte(addressParts(i), 16))
            Next
        End Sub

        ''' <summary>
        ''' The index is one-based: 1 writes _address(0) and 6 writes _address(5). An index outside
        ''' 1..6 is ignored without raising.
        ''' </summary>
        Public Sub SetAddress(ByVal index As Integer, ByVal value As Byte)
            If index < 1 Or index > 6 Then
                Exit Sub
            End If

            _address(index - 1) = value
        End Sub

        ''' <summary>
        ''' Each byte becomes two uppercase hex digits. Hex drops leading zeros and PadLeft restores
        ''' them, so byte 10 prints as 0A. With dots between the pairs the result is always 17
        ''' characters.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim str As String = String.Empty
            Dim i As Integer
            For i = 0 To 5
                str = str & Hex(_address(i)).PadLeft(2, "0"c)

                If i < 5 Then
                    str = str & "."
                End If
            Next

            Return (str)
        End Function

        ''' <summary>
        ''' Address1 through Address6 read and write the same array as SetAddress, with Address1
        ''' matching SetAddress index 1.
        ''' </summary>
        Public Property Address1() As Byte
            Get
                Return _address(0)
            End Get
            Set(ByVal Value As Byte)
                _address(0) = Value
            End Set
        End Property

        Public Property Address2() As Byte
            Get
                Return _address(1)
            End Get
            Set(ByVal Value As Byte)
                _address(1) = Value
            End Set
        End Property

        Public Property Address3() As Byte
            Get
                Return _address(2)
            End Get
            Set(ByVal Value As Byte)
                _address(2) = Value
            End Set
        End Property

        Public Property Address4() As Byte
            Get
                Return _address(3)
            End Get
            Set(ByVal Value As Byte)
                _address(3) = Value
            End Set
        End Property

        Public Property Address5() As Byte
            Get
                Return _address(4)
            End Get
            Set(ByVal Value As Byte)
                _address(4) = Value
            End Set
        End Property

        Public Property Address6() As Byte
            Get
                Return _address(5)
            End Get
            Set(ByVal Value As Byte)
                _address(5) = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Stores a four-byte network address. Parts are parsed as decimal and printed without padding.
    ''' </summary>
    Public Class IPAddress
        Private _address() As Byte

        Sub New()
            ReDim _address(3)

            Address1 = 0
            Address2 = 0
            Address3 = 0
            Address4 = 0
        End Sub

        ''' <summary>
        ''' Each dot-separated part is converted as decimal with Convert.ToByte, so a non-numeric
        ''' part or a value above 255 throws. Null or empty input leaves all four bytes at 0.
        ''' </summary>
        Sub New(ByVal address As String)
            MyClass.New()

            If String.IsNullOrEmpty(address) Then
                Exit Sub
            End If

            Dim addressParts() As String = address.Split(New Char() {"."c})
            Dim i As Integer
            For i = 0 To addressParts.Length - 1
                Call SetAddress(i + 1, Convert.ToByte(addressParts(i)))
            Next
        End Sub

        ''' <summary>
        ''' The index is one-based, so index 1 writes _address(0). Indices below 1 are ignored.
        ''' </summary>
        Public Sub SetAddress(ByVal index As Integer, ByVal value As Byte)
            If index < 1 Or index > 6 Then
                Exit Sub
            End If

            _address(index - 1) = value
        End Sub

        ''' <summary>
        ''' Writes the four bytes in decimal joined by dots with no padding, so a byte of 7 appears
        ''' as 7 rather than 007.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim str As String = String.Empty
            Dim i As Integer
            For i = 0 To 3
                str = str & _address(i).ToString

                If i < 3 Then
                    str = str & "."
                End If
            Next

            Return (str)
        End Function

        Public Property Address1() As Byte
            Get
                Return _address(0)
            End Get
            Set(ByVal Value As Byte)
                _address(0) = Value
            End Set
        End Property

        Public Property Address2() As Byte
            Get
                Return _address(1)
            End Get
            Set(ByVal Value As Byte)
                _address(1) = Value
            End Set
        End Property

        Public Property Address3() As Byte
            Get
                Return _address(2)
            End Get
            Set(ByVal Value As Byte)
                _address(2) = Value
            End Set
        End Property

        Public Property Address4() As Byte
            Get
                Return _address(3)
            End Get
            Set(ByVal Value As Byte)
                _address(3) = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A Label that draws at most MaxLines lines of its text, centred both ways and without
    ''' wrapping.
    ''' </summary>
    Public Class LabelForButton
        Inherits Label

        Private _maxLines As Byte
        ''' <summary>
        ''' Typed as Object but backed by a Byte, so an assigned value is converted when set, and a
        ''' non-numeric value or one outside 0..255 fails at that point.
        ''' </summary>
        Public Property MaxLines() As Object
            Get
                Return (_maxLines)
            End Get
            Set(ByVal Value As Object)
                _maxLines = Value
            End Set
        End Property

        ''' <summary>
        ''' A new label allows three lines and starts disabled.
        ''' </summary>
        Sub New()
            _maxLines = 3
            Enabled = False

        End Sub

        ''' <summary>
        ''' The shown text is rebuilt from Me.Text on every paint. The local variable Text shadows
        ''' the property, which is why the split names Me.Text explicitly.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            Dim Text As String = String.Empty

            ' RemoveEmptyEntries drops blank lines before the limit is applied. For example, with
            ' the default of 3 and the text A, blank, B, C, D, the label draws A, B and C.
            Dim lines() As String = Me.Text.Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
            If lines IsNot Nothing Then
                Dim linesCount As Integer = IIf(lines.Length > _maxLines, _maxLines, lines.Length)
                Dim i As Integer
                For i = 0 To linesCount - 1
                    If i > 0 Then
                        Text = Text & vbCrLf
                    End If
                    Text = Text & lines(i)
                Next
            End If

            ' Drawing happens here instead of in the base class. MyBase.OnPaint is not called, so
            ' the Label's own text painting and any Paint handlers do not run, and only this
            ' string appears.
            Dim b As New SolidBrush(Me.ForeColor)
            Dim sf As New StringFormat()
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Center
            sf.Trimming = StringTrimming.None
            ' With NoWrap, long lines are not broken. LineLimit lays out only lines that fit
            ' entirely in the rectangle covering the whole control.
            sf.FormatFlags = StringFormatFlags.NoWrap Or StringFormatFlags.LineLimit
            Dim rect As New RectangleF
            rect.Location = New PointF(0, 0)
            rect.Size = New SizeF(Me.Width, Me.Height)

            e.Graphics.DrawString(Text, Me.Font, b, rect, sf)
        End Sub
    End Class

    ''' <summary>
    ''' A general tree node carrying any object as Data. Parent and Nodes are not kept in step: the
    ''' two-argument constructor does not add the node to parent.Nodes, and adding to Nodes does not
    ''' set Parent, so callers must do both.
    ''' </summary>
    Public Class DataTreeNode
        Sub New()
            _parent = Nothing
            _nodes = New List(Of DataTreeNode)
            _data = Nothing
        End Sub

        ''' <summary>
        ''' MyClass.New runs first so that Nodes is an empty list before the parent and data are
        ''' stored.
        ''' </summary>
        Sub New(ByVal parent As DataTreeNode, ByVal data As Object)
            MyClass.New()
            _parent = parent
            _data = data
        End Sub

        Private _parent As DataTreeNode
        Public Property Parent() As DataTreeNode
            Get
                Return (_parent)
            End Get
            Set(ByVal Value As DataTreeNode)
                _parent = Value
            End Set
        End Property

        ''' <summary>
        ''' Nodes is read-only as a reference, but the list itself can be changed freely by callers.
        ''' </summary>
        Private _nodes As List(Of DataTreeNode)
        Public ReadOnly Property Nodes() As List(Of DataTreeNode)
            Get
                Return (_nodes)
            End Get
        End Property

        Private _data As Object
        Public Property Data() As Object
            Get
                Return (_data)
            End Get
            Set(ByVal Value As Object)
                _data = Value
            End Set
        End Property

        ''' <summary>
        ''' Tests only Parent, so a node whose Parent was never assigned also reports itself as
        ''' root.
        ''' </summary>
        Public ReadOnly Property IsRoot() As Boolean
            Get
                Return _parent Is Nothing
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Owns a root node with no parent and no data. Content hangs below Root.Nodes.
    ''' </summary>
    Public Class DataTree
        Sub New()
            _root = New DataTreeNode
        End Sub

        Private _root As DataTreeNode
        Public ReadOnly Property Root() As DataTreeNode
            Get
                Return (_root)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' One entry of a Place, such as a controller with its network details, firmware version and
    ''' controller type.
    ''' </summary>
    Public Class PlaceItem
        Enum ItemTypes
            UNDEFINED
            CONTROLLER
        End Enum

        Private _type As PlaceItem.ItemTypes
        Private _name As String
        Private _item As Object
        Private _macAddress As MACAddress
        Private _ipAddress As IPAddress
        Private _EthPort As Integer
        Private _version As Version
        Private _controllerType As DeviceTypes

        ''' <summary>
        ''' Network details and version start as Nothing. EthPort becomes 0, which is what Nothing
        ''' means for an Integer, and ControllerType starts as UNKNOWN.
        ''' </summary>
        Public Sub New()
            _type = PlaceItem.ItemTypes.UNDEFINED
            _name = String.Empty
            _item = Nothing
            _macAddress = Nothing
            _ipAddress = Nothing
            _EthPort = Nothing
            _version = Nothing
            _controllerType = DeviceTypes.UNKNOWN
        End Sub

        Public Property Type() As PlaceItem.ItemTypes
            Get
                Return (_type)
            End Get
            Set(ByVal Value As PlaceItem.ItemTypes)
                _type = Value
            End Set
        End Property

        Public Property Name() As String
            Get
                Return (_name)
            End Get
            Set(ByVal Value As String)
                _name = Value
            End Set
        End Property

        Public Property Item() As Object
            Get
                Return (_item)
            End Get
            Set(ByVal Value As Object)
                _item = Value
            End Set
        End Property

        Public Property MACAddress() As MACAddress
            Get
                Return (_macAddress)
            End Get
            Set(ByVal Value As MACAddress)
                _macAddress = Value
            End Set
        End Property

        Public Property IPAddress() As IPAddress
            Get
                Return (_ipAddress)
            End Get
            Set(ByVal Value As IPAddress)
                _ipAddress = Value
            End Set
        End Property

        Public Property EthPort() As Integer
            Get
                Return (_EthPort)
            End Get
            Set(ByVal Value As Integer)
                _EthPort = Value
            End Set
        End Property


        Public Property Version() As Version
            Get
                Return (_version)
            End Get
            Set(ByVal Value As Version)
                _version = Value
            End Set
        End Property

        Public Property ControllerType() As DeviceTypes
            Get
                Return (_controllerType)
            End Get
            Set(ByVal Value As DeviceTypes)
                _controllerType = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A named list of PlaceItem objects. The parameterless constructor gives an empty name and an
    ''' empty list.
    ''' </summary>
    Public Class Place
        Sub New()
            _name = ""
            _items = New List(Of PlaceItem)
        End Sub

        Sub New(ByVal name As String)
            MyClass.New()
            _name = name
        End Sub

        Private _name As String
        Public Property Name() As String
            Get
                Return (_name)
            End Get
            Set(ByVal Value As String)
                _name = Value
            End Set
        End Property

        ''' <summary>
        ''' Items cannot be replaced, but the list it returns can be changed directly.
        ''' </summary>
        Private _items As List(Of PlaceItem)
        Public ReadOnly Property Items() As List(Of PlaceItem)
            Get
                Return (_items)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Holds the tree of places. Assigning Places replaces the whole tree rather than merging into
    ''' it.
    ''' </summary>
    Public Class SiteOverview
        Sub New()
            _places = New DataTree
        End Sub

        Private _places As DataTree
        Public Property Places() As DataTree
            Get
                Return (_places)
            End Get
            Set(ByVal Value As DataTree)
                _places = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Describes a contiguous block of Ports values. baseValue is the first enum value in the block
    ''' and portCount is how many values follow from it, as the portGroups table uses them.
    ''' </summary>
    Public Structure PortGroup
        Public type As PortTypes
        Public baseValue As Integer
        Public portCount As Integer

        Public Sub New(ByVal pType As PortTypes, ByVal pBaseValue As Integer, ByVal pPortCount As Integer)
            Me.type = pType
            Me.baseValue = pBaseValue
            Me.portCount = pPortCount
        End Sub
    End Structure

    ''' <summary>
    ''' Serial line settings, defaulting to 9600 baud, 8 data bits, no parity and 1 stop bit.
    ''' </summary>
    Public Class SerialParams
        Public BaudRate As Integer = 9600
        Public DataBits As Byte = 8
        Public Parity As SerialParities = SerialParities.None
        Public StopBits As Byte = 1

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Copies the four values one by one, so the two objects change independently afterwards. A
        ''' Nothing argument raises NullReferenceException.
        ''' </summary>
        Public Sub New(ByVal copyFrom As SerialParams)
            BaudRate = copyFrom.BaudRate
            DataBits = copyFrom.DataBits
            Parity = copyFrom.Parity
            StopBits = copyFrom.StopBits
        End Sub

        ''' <summary>
        ''' Returns False for 7 data bits or 2 stop bits and True for every other combination,
        ''' including values the serial enums do not list.
        ''' </summary>
        Public Function IsSuppported() As Boolean
            If Me.DataBits = 7 Then
                Return False
            End If

            If Me.StopBits = 2 Then
                Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' Builds baud, data bits, parity letter and stop bits joined by commas. For example, the
        ''' defaults give 9600,8,N,1, and a Parity outside None, Odd and Even prints as ?.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim parityString As String = String.Empty

            If Parity = Globals.SerialParities.None Then
                parityString = "N"
            ElseIf Parity = Globals.SerialParities.Odd Then
                parityString = "O"
            ElseIf Parity = Globals.SerialParities.Even Then
                parityString = "E"
            Else
                parityString = "?"
            End If

            Return String.Concat(BaudRate, ",", DataBits, ",", parityString, ",", StopBits)
        End Function
    End Class

    ''' <summary>
    ''' Binds a port name, which is a Ports member name such as RS232_1, to a description, serial
    ''' and Ethernet settings, a default driver and a main-display flag. The Is* helpers classify a
    ''' map purely by the prefix of its name.
    ''' </summary>
    Public Class PortMap
        Public portName As String
        Public portDescription As String
        Public portSerialParameters As New SerialParams
        Public portEthernetParameters As New EthernetPort("0.0.0.0", 0)
        Public portDefaultDriver As New DriverTreeNode
        Public mainDisplayPort As Boolean

        ''' <summary>
        ''' The constructors chain New() to New("") to New(name, ""), and only the last sets fields.
        ''' Name and description therefore default to empty strings, and the field initialisers
        ''' supply fresh settings objects.
        ''' </summary>
        Public Sub New()
            Me.New("")
        End Sub

        Public Sub New(ByVal name As String)
            Me.New(name, "")
        End Sub

        ''' <summary>
        ''' Serial and Ethernet settings are copied into new objects, but portDefaultDriver is the
        ''' same DriverTreeNode instance as in copyFrom, so editing its fields affects both maps.
        ''' </summary>
        Public Sub New(ByVal copyFrom As PortMap)
            portName = copyFrom.portName
            portDescription = copyFrom.portDescription
            portSerialParameters = New SerialParams(copyFrom.portSerialParameters)
            portEthernetParameters = New EthernetPort(copyFrom.portEthernetParameters)
            portDefaultDriver = copyFrom.portDefaultDriver
            mainDisplayPort = copyFrom.mainDisplayPort
        End Sub

        Public Sub New(ByVal name As String, ByVal description As String)
            portName = name
            portDescription = description
        End Sub

        Public Overrides Function ToString() As String
            Return (portDescription)
        End Function

        ''' <summary>
        ''' Equality depends only on portName: two maps with the same name and different
        ''' descriptions compare equal. The type check compares the short type name and calls
        ''' GetType on obj, so a Nothing argument raises NullReferenceException.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If obj.GetType.Name <> "PortMap" Then
                Return False
            End If

            Dim portmapFromObj As PortMap = CType(obj, PortMap)
            If portName = portmapFromObj.portName Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Enum.Parse converts the name to a Ports value. A name that is not a Ports member,
        ''' including an empty one, raises ArgumentException.
        ''' </summary>
        Public Function GetPort() As Ports
            Return [Enum].Parse(GetType(Ports), portName)
        End Function

        ''' <summary>
        ''' True when portName is Nothing, empty or starts with None. The double negation reduces to
        ''' exactly that test.
        ''' </summary>
        Public Function IsEmptyPort() As Boolean
            Return Not (Not String.IsNullOrEmpty(portName) AndAlso Not portName.StartsWith("None"))
        End Function

        ''' <summary>
        ''' This and the prefix tests below call StartsWith on portName directly, so they need a
        ''' non-Nothing name. IsEmptyPort is the one test that accepts Nothing.
        ''' </summary>
        Public Function IsIRPort() As Boolean
            Return Me.portName.StartsWith("IR")
        End Function

        Public Function IsRS232Port() As Boolean
            Return Me.portName.StartsWith("RS232")
        End Function

        Public Function IsRS485Port() As Boolean
            Return Me.portName.StartsWith("RS485")
        End Function

        Public Function IsEthernetPort() As Boolean
            Return Me.portName.StartsWith("ETH")
        End Function

        Public Function IsRelayPort() As Boolean
            Return Me.portName.StartsWith("RELAY")
        End Function

        Public Function IsInnerPort() As Boolean
            Return Me.portName.StartsWith("INNER")
        End Function

        Public Function IsSwitcherPort() As Boolean
            Return Me.portName.StartsWith("SWITCHER")
        End Function

        Public Function IsPowerAmpPort() As Boolean
            Return Me.portName.StartsWith("POWER_AMP")
        End Function

        Public Function IsKeypadLcdPort() As Boolean
            Return Me.portName.StartsWith("KEYPAD_LCD")
        End Function

        Public Function IsButtonColor() As Boolean
            Return Me.portName.StartsWith("BUTTON_COLOR")
        End Function

        Public Function IsIgnoreButton() As Boolean
            Return Me.portName.StartsWith("IGNORE_BUTTON")
        End Function

        Public Function IsLockPanle() As Boolean
            Return Me.portName.StartsWith("LOCK_PANEL")
        End Function

        Public Function IsButtonLigth() As Boolean
            Return Me.portName.StartsWith("LIGHT")
        End Function

        ''' <summary>
        ''' For a device in the VP23RC family only IR, RS232, Ethernet and relay ports can be
        ''' mapped. The result follows the device loaded in frmMain.currentConfig.
        ''' </summary>
        Public Function IsMappable() As Boolean
            If frmMain.currentConfig.deviceProps.Family = DeviceFamilies.VP23RC Then
                Return (IsIRPort() Or IsRS232Port() Or IsEthernetPort() Or IsRelayPort())
            End If
            ' Other families also accept RS485, switcher, power amplifier and keypad LCD ports. Or
            ' does not short-circuit, so every prefix test runs.
            Return (IsIRPort() Or IsRS232Port() Or IsRS485Port() Or IsEthernetPort() Or IsRelayPort() Or IsSwitcherPort() Or IsPowerAmpPort() Or IsKeypadLcdPort())
        End Function
    End Class

    ''' <summary>
    ''' Top level of the driver catalogue: a vendor name and the devices filed under it, merged from
    ''' DriverFile records.
    ''' </summary>
    Public Class Vendor
        Implements IComparable
        Public Name As String = "" 'The Vendor's name
        Public Devices As New List(Of Device) 'The devices associated with the vendor

#Region "Ctor"
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Takes the vendor name from the record and files its device through AddDevice. When
        ''' Data.Device is Nothing the vendor starts with no devices.
        ''' </summary>
        Public Sub New(ByVal Data As DriverFile)
            Name = Data.Vendor
            AddDevice(Data)
        End Sub
#End Region

#Region "Custom"
        ''' <summary>
        ''' Orders vendors by Name using String.CompareTo, which compares by the current culture.
        ''' Any other object raises ArgumentException, so a list being sorted must hold only Vendor
        ''' objects.
        ''' </summary>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
            If TypeOf obj Is Vendor Then
                Dim TestVendor As Vendor = obj
                Dim Comp As Integer = Name.CompareTo(TestVendor.Name)
                Return Comp
            End If
            Throw New ArgumentException("object is not a Vendor")
        End Function

        ''' <summary>
        ''' A Predicate passed to List.Find receives only the item, so the wanted name is passed
        ''' through this shared field. It must be assigned right before Devices.Find runs, as
        ''' AddDevice does.
        ''' </summary>
        Private Shared TestName As String
        ''' <summary>
        ''' Both sides are lowered before comparing, so device names match regardless of case.
        ''' </summary>
        Public Function SameDevice(ByVal Dev As Device) As Boolean 'Test procedure
            If TestName.ToLower = Dev.GetName.ToLower Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Merges one driver record: a device already present under the same name, ignoring case,
        ''' receives the revision; otherwise a new Device is built from the record and appended.
        ''' </summary>
        Public Sub AddDevice(ByVal Data As DriverFile)
            If Data.Device Is Nothing Then Exit Sub 'Invalid data
            TestName = Data.Device
            Dim Dev As Device = Devices.Find(AddressOf SameDevice)
            If IsNothing(Dev) Then
                Devices.Add(New Device(Data))
            Else
                Dev.AddRevision(Data)
            End If
        End Sub

        Public Sub SetName(ByVal name As String)
            Me.Name = name
        End Sub

        Public Function GetName() As Object 'return type is Object so it will compare to String alone
            Return Name
        End Function

        ''' <summary>
        ''' Sorts the live Devices list in place by name on every call and returns that same list,
        ''' so callers that change it change the vendor.
        ''' </summary>
        Public Function GetDevices() As List(Of Device)
            Devices.Sort()
            Return Devices
        End Function
#End Region

#Region "Overridden"
        ''' <summary>
        ''' True as soon as any device has a revision holding a command of a requested kind. With
        ''' both flags False the result is always False.
        ''' </summary>
        Public Function HasCommandsOfType(ByVal typeIR As Boolean, ByVal typeSerial As Boolean) As Boolean
            Dim Dev As Device
            For Each Dev In Devices
                If Dev.HasCommandsOfType(typeIR, typeSerial) Then
                    Return True
                End If
            Next
            Return False
        End Function

        Public Overrides Function ToString() As String
            Return Name
        End Function
#End Region
    End Class

    ''' <summary>
    ''' Second level of the catalogue: a device name and its revisions. Revisions sort newest first
    ''' through Revision.CompareTo.
    ''' </summary>
    Public Class Device
        Implements IComparable
        Public Name As String = "" 'The device's name
        Public Revisions As New List(Of Revision) 'The revisions of the device
        Private Shared TestName As String
        ''' <summary>
        ''' Orders devices by Name with culture-aware String.CompareTo. A non-Device object raises
        ''' ArgumentException.
        ''' </summary>
        Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
            If TypeOf obj Is Device Then
                Dim TestDevice As Device = obj
                Dim Comp As Integer = Name.CompareTo(TestDevice.Name)
                Return Comp
            End If
            Throw New ArgumentException("object is not a Device")
        End Function

#Region "Ctor"
        Public Sub New()
        End Sub

        ''' <summary>
        ''' A record whose Revision is Nothing produces a device with no revisions, since
        ''' AddRevision returns at once.
        ''' </summary>
        Public Sub New(ByVal Data As DriverFile)
            Name = Data.Device
            AddRevision(Data)
        End Sub
#End Region

#Region "Custom"
        ''' <summary>
        ''' Finds a revision with the same name, ignoring case, through the shared TestName and
        ''' SameRevision. An existing revision has the record's commands merged into it; otherwise a
        ''' new Revision is built from the record and appended, leaving Rev as Nothing.
        ''' </summary>
        Public Sub AddRevision(ByVal Data As DriverFile)
            If Data.Revision Is Nothing Then Exit Sub
            TestName = Data.Revision
            Dim Rev As Revision = Revisions.Find(AddressOf SameRevision)
            If IsNothing(Rev) Then
                Revisions.Add(New Revision(Data))
            Else
                Rev.AddCommands(Data)
            End If
            'Add the queries if were not already added 
            If Not Rev Is Nothing Then
                ' For an existing revision, Queries is replaced by the record's list even when
                ' that is Nothing. The default power commands are then taken from commands whose
                ' Description equals Data.PowerOn or Data.PowerOff. A later match overrides an
                ' earlier one, and no match keeps the previous default.
                Rev.Queries = Data.Queries
                'Add the Default Power On/Off Commands
                For Each Cmd As Command In Rev.GetCommands
                    If Cmd.Description = Data.PowerOn Then
                        Rev.DefaultPowerOnCommand = Cmd
                    ElseIf Cmd.Description = Data.PowerOff Then
                        Rev.DefaultPowerOffCommand = Cmd
                    End If
                Next
            Else
                'Add the Default Power On/Off Commands
                For Each Rev In Revisions
                    ' For a newly added revision, Rev is reused as the loop variable, and every
                    ' revision of the device is rescanned against this record's power-on and
                    ' power-off names, not only the new one.
                    For Each Cmd As Command In Rev.GetCommands
                        If Cmd.Description = Data.PowerOn Then
                            Rev.DefaultPowerOnCommand = Cmd
                        ElseIf Cmd.Description = Data.PowerOff Then
                            Rev.DefaultPowerOffCommand = Cmd
                        End If
                    Next
                Next
            End If
        End Sub

        Public Sub SetName(ByVal name As String)
            Me.Name = name
        End Sub

        Public Function GetName() As Object 'return type is Object so it will compare to String alone
            Return Name
        End Function

        ''' <summary>
        ''' Same pattern as Vendor.SameDevice: compares against the shared TestName, ignoring case,
        ''' and depends on TestName being set just before Revisions.Find.
        ''' </summary>
        Public Function SameRevision(ByVal Rev As Revision) As Boolean 'Test procedure
            If TestName.ToLower = Rev.GetName.ToLower Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Sorts in place, newest CreationDate first, and returns the live list.
        ''' </summary>
        Public Function GetRevisions() As List(Of Revision)
            Revisions.Sort()
            Return Revisions
        End Function

        ''' <summary>
        ''' Sorts the public list in place, newest first, and returns the first. Returns Nothing when
        ''' there are no revisions.
        ''' </summary>
        Public Function GetLatestRevision() As Revision
            Revisions.Sort()
            If Revisions.Count > 0 Then
                Return (Revisions(0))
            End If
            Return Nothing
        End Function
#End Region

#Region "Overridden"
        ''' <summary>
        ''' True as soon as any revision holds a command of a requested kind, checked in list order.
        ''' </summary>
        Public Function HasCommandsOfType(ByVal typeIR As Boolean, ByVal typeSerial As Boolean) As Boolean
            Dim Rev As Revision
            For Each Rev In Revisions
                If Rev.HasCommandsOfType(typeIR, typeSerial) Then
                    Return True
                End If
            Next
            Return False
        End Function

        Public Overrides Function ToString() As String
            Return Name
        End Function
#End Region
    End Class

    ''' <summary>
    ''' Pairs a vendor with one of its devices for display. ToString joins the two names with a
    ''' single space and needs both to be set.
    ''' </summary>
    Public Class VendorDevicePair
        Public _vendor As Vendor
        Public _device As Device

        Public Sub New()
            'blank
        End Sub

        ''' <summary>
        ''' The parameters are ByRef, but they are only read. The pair keeps references to the same
        ''' Vendor and Device objects.
        ''' </summary>
        Public Sub New(ByRef v As Vendor, ByRef d As Device)
            _vendor = v
            _device = d
        End Sub

        Public Overrides Function ToString() As String
            Return _vendor.ToString + " " + _device.ToString
        End Function
    End Class

    Partial Public Class Revision
        Implements IComparable
        ''' <summary>
        ''' Commands is searched and appended to by AddCommands, and Queries and SerialSettings are
        ''' filled by the record constructor. Device.AddRevision assigns the two default power
        ''' commands.
        ''' </summary>
        Public Name As String 'The revision's Name
        Public CreationDate As Date 'The date the revision was created
        Public SerialSettings As SerialParams
        Public Queries As List(Of Query)
        Public Commands As List(Of Command) 'The commands available in the revision
        Public DefaultPowerOnCommand As Command
        Public DefaultPowerOffCommand As Command
        ''' <summary>
        ''' Passes the wanted command name to SameCommand, using the same shared-field pattern as
        ''' Vendor and Device.
        ''' </summary>
        Private Shared TestName As String

        ''' <summary>
        ''' Negating the date comparison puts the newest CreationDate first, and equal dates fall
        ''' back to ascending Name. After Sort, index 0 is therefore the latest revision, which
        ''' Device.GetLatestRevision relies on.
        ''' </summary>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
            If TypeOf obj Is Revision Then
                Dim TestRev As Revision = obj
                Dim Comp As Integer = -CreationDate.CompareTo(TestRev.CreationDate) 'sort in reverse date order
                If Comp = 0 Then
                    Comp = Name.CompareTo(TestRev.Name) 'if the date's are the same compare the version
                End If
                Return Comp
            End If
            Throw New ArgumentException("object is not a Revision")
        End Function

#Region "Ctor"
        ''' <summary>
        ''' Builds a revision from a driver record. Missing queries become an empty list, and
        ''' missing serial settings fall back to a new SerialParams (9600,8,N,1). Commands are
        ''' merged last.
        ''' </summary>
        Public Sub New(ByVal Data As DriverFile)
            Me.New()
            If Data.Queries Is Nothing Then
                Queries = New List(Of Query)
            Else
                Queries = Data.Queries
            End If
            Name = Data.Revision
            CreationDate = Data.RevisionDate
            ' SerialSettings must already exist here, because its four fields are written one by
            ' one rather than replacing the reference.
            Dim Params As SerialParams = Data.SerParams
            If Params Is Nothing Then
                Params = New SerialParams
            End If
            SerialSettings.BaudRate = Params.BaudRate
            SerialSettings.DataBits = Params.DataBits
            SerialSettings.Parity = Params.Parity
            SerialSettings.StopBits = Params.StopBits
            AddCommands(Data)
        End Sub
#End Region

#Region "Custom"
        ''' <summary>
        ''' Merges the record's commands one at a time. Each is looked up by name, ignoring case,
        ''' and either appended or handled as a duplicate. A record with no command list changes
        ''' nothing.
        ''' </summary>
        Public Sub AddCommands(ByVal Data As DriverFile)
            If Data.Commands Is Nothing Then Exit Sub
            For Each cm As Command In Data.Commands
                ' TestName must hold this command's name before Find, because SameCommand reads it
                ' from the shared field.
                TestName = cm.GetName
                'Look for the command and if it exists overwrite it
                Dim fCmd As Command = Commands.Find(AddressOf SameCommand)
                'The command description should be unique by revision
                If (Not cm.CommandGroup Is Nothing) And (fCmd IsNot Nothing) Then
                    ' When the incoming command names a group, it is copied to the existing one
                    ' before and regardless of the overwrite decision.
                    fCmd.CommandGroup = cm.CommandGroup
                End If

                ' A command is appended when no command has its name, or when the first match
                ' differs in IsIR, so an IR command and a serial command can share a name within
                ' one revision.
                If (fCmd Is Nothing) OrElse cm.IsIR <> fCmd.IsIR Then
                    Commands.Add(cm)
                Else
                    ' A true duplicate is logged to the console. The overwrite mode held by the
                    ' Drivers singleton then decides: ALL replaces, NONE keeps, and any other mode
                    ' asks the user.
                    Console.WriteLine("Duplicate Command name " & cm.GetName & " In driver " & Name)
                    Dim replace As Boolean = False
                    Dim ask As Boolean = True
                    If Drivers.GetInstance.GetOverwriteMode = Drivers.OVERWRITE_MODE_ALL Then
                        ask = False
                        replace = True
                    ElseIf Drivers.GetInstance.GetOverwriteMode = Drivers.OVERWRITE_MODE_NONE Then
                        ask = False
                        replace = False
                    End If
                    If ask = True Then
                        DuplicateCommandDlg.SetVendor(Data.Vendor)
                        DuplicateCommandDlg.SetDevice(Data.Device)
                        DuplicateCommandDlg.SetRevision(Data.Revision)
                        DuplicateCommandDlg.SetCommand(cm.GetName)
                        ' YES replaces this command only, and YES_ALL also switches the mode to
                        ' ALL so later duplicates skip the dialog. NO keeps the existing command,
                        ' and NO_ALL also switches the mode to NONE. Any other result leaves
                        ' replace False.
                        Dim response As Integer = DuplicateCommandDlg.ShowDialog
                        If response = DuplicateCommandDlg.OVERWRITE_YES Then
                            replace = True
                        ElseIf response = DuplicateCommandDlg.OVERWRITE_YES_ALL Then
                            replace = True
                            Drivers.GetInstance.SetOverwriteMode(Drivers.OVERWRITE_MODE_ALL)
                        ElseIf response = DuplicateCommandDlg.OVERWRITE_NO Then
                            replace = False
                        ElseIf response = DuplicateCommandDlg.OVERWRITE_NO_ALL Then
                            replace = False
                            Drivers.GetInstance.SetOverwriteMode(Drivers.OVERWRITE_MODE_NONE)
                        End If

                    End If

                    If replace = True Then
                        ' CopyFrom updates the existing object in place, so other references to
                        ' that command see the new content.
                        fCmd.CopyFrom(cm)
                    End If
                End If
            Next
        End Sub

        Public Sub SetName(ByVal name As String)
            Me.Name = name
        End Sub


        Public Function GetName() As Object 'return type is Object so it will compare to String alone
            Return Name
        End Function

        ''' <summary>
        ''' Compares against the shared TestName, ignoring case, and depends on TestName being set
        ''' just before Commands.Find.
        ''' </summary>
        Public Function SameCommand(ByVal Cmd As Command) As Boolean 'Test procedure
            If TestName.ToLower = Cmd.GetName.ToLower Then
                Return True
            End If
            Return False
        End Function

        Public Function GetCommands() As List(Of Command)
            Return Commands
        End Function
#End Region

#Region "Overridden"
        ''' <summary>
        ''' typeIR matches commands whose GetIR is True, and typeSerial matches those whose GetIR is
        ''' False. The first match returns True.
        ''' </summary>
        Public Function HasCommandsOfType(ByVal typeIR As Boolean, ByVal typeSerial As Boolean) As Boolean
            Dim Cmd As Command
            For Each Cmd In Commands
                If typeIR AndAlso Cmd.GetIR = True Then
                    Return True
                End If
                If typeSerial AndAlso Cmd.GetIR = False Then
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Returns the first command whose bytes equal the given vector exactly, or Nothing. A
        ''' Nothing vector matches no command.
        ''' </summary>
        Public Function GetCommandByBytes(ByVal bytes() As Byte) As Command
            Dim bytes2() As Byte = New Byte() {}
            Dim is_different As Boolean = False
            For Each cmd As Command In Commands
                ' The command's bytes are fetched into bytes2 before each comparison, so the
                ' buffer holds only the current command's data.
                cmd.GetBytes(bytes2)
                If bytes IsNot Nothing And bytes2 IsNot Nothing Then
                    ' Lengths are compared first, and every position is checked before deciding.
                    ' For example, {1,2} matches a command whose bytes are {1,2} but not one
                    ' holding {1,2,3}.
                    If bytes.Length = bytes2.Length Then
                        is_different = False
                        Dim i As Integer
                        For i = 0 To bytes.Length - 1
                            If bytes(i) <> bytes2(i) Then
                                is_different = True
                            End If
                        Next
                        If Not is_different Then
                            Return cmd
                        End If
                    End If
                End If
            Next
            Return Nothing
        End Function

        Public Overrides Function ToString() As String
            Return Name
        End Function
#End Region
    End Class

    ''' <summary>
    ''' A named parameter holding a list of Value entries plus a raw byte vector. The values are
    ''' written as elements named values when serialised with XmlSerializer.
    ''' </summary>
    Public Class Param
        <XmlElement("values")> _
        Public _values() As Value

        ''' <summary>
        ''' Both the public field and the ParamByte property expose the same array reference.
        ''' </summary>
        Public _paramByte() As Byte
        Public Property ParamByte() As Byte()
            Get
                Return (_paramByte)
            End Get
            Set(ByVal Value As Byte())
                _paramByte = Value
            End Set
        End Property

        ''' <summary>
        ''' A VB array bound is the highest index, so Init(3) creates four entries, indices 0 to 3.
        ''' Each has an empty name and text and byte 0, and any previous values are discarded.
        ''' </summary>
        Public Sub Init(ByVal Valueslength As Integer)
            Dim bufv(Valueslength) As Value
            _values = bufv
            For Index As Integer = 0 To Valueslength

                Dim V As New Value
                V.Name = String.Empty
                V.m = (String.Empty)
                V.ValueByte = (Byte.MinValue)
                _values(Index) = V
            Next

        End Sub


        ''' <summary>
        ''' The setters index _values directly, so Init must run first and index must lie within
        ''' 0..Valueslength.
        ''' </summary>
        Public Sub SetValueName(ByVal ValueName As String, ByVal index As Integer)
            _values(index).Name = (ValueName)
        End Sub

        Public Sub SetValue(ByVal Value As String, ByVal index As Integer)
            _values(index).m = (Value)
        End Sub

        ''' <summary>
        ''' Returns the name as Object. When Init has never run, the result is the Boolean False
        ''' instead of a string.
        ''' </summary>
        Public Function GetValueName(ByVal index As Integer) As Object
            If Not _values Is Nothing Then

                Return (_values(index).Name)

            End If
            Return (False)

        End Function


        ''' <summary>
        ''' When Init has never run, False is returned and converted to the function's String type,
        ''' giving the text False.
        ''' </summary>
        Public Function GetValue(ByVal index As Integer) As String
            If Not _values Is Nothing Then

                Return (_values(index).m)
            End If
            Return (False)


        End Function
        Public Sub SetByteValue(ByVal ByteValue As Byte, ByVal index As Integer)
            _values(index).ValueByte = (ByteValue)
        End Sub


        ''' <summary>
        ''' The stored byte is converted to its decimal text, so 65 gives 65. Before Init the result
        ''' is the text False.
        ''' </summary>
        Public Function GetByteValue(ByVal index As Integer) As String
            If Not _values Is Nothing Then

                Return (_values(index).ValueByte)
            End If
            Return (False)


        End Function

    End Class

    ''' <summary>
    ''' One entry of a Param: a name, a text value exposed through m, and a byte value.
    ''' </summary>
    Public Class Value

        Private _name As String
        Private _value As String
        Private _byte As Byte

        ''' <summary>
        ''' m reads and writes _value, the text the Param getters and setters use.
        ''' </summary>
        Public Property m() As String
            Get
                Return (_value)
            End Get
            Set(ByVal Value As String)
                _value = Value
            End Set
        End Property

        Public Property Name() As String
            Get
                Return (_name)
            End Get
            Set(ByVal Value As String)
                _name = Value
            End Set
        End Property
        Public Property ValueByte() As Byte
            Get
                Return (_byte)
            End Get
            Set(ByVal Value As Byte)
                _byte = Value

            End Set
        End Property
    End Class

#Region "GUI"
    ''' <summary>
    ''' Position, size and text of one button on the drawn device. The default color is a mid gray,
    ''' 128,128,128, and the group ID defaults to 0.
    ''' </summary>
    Public Class DeviceButtonGUI
        Private _index As Integer
        ''' <summary>
        ''' Initialised at declaration, so every constructor starts from this gray unless Color is
        ''' set later.
        ''' </summary>
        Private _color As Color = Color.FromArgb(128, 128, 128)
        Private _position As Point
        Private _dimensions As Size
        Private _caption As String
        Private _description As String
        Private _font As Font
        Private _groupID As Integer = 0

        Public Property Index() As Integer
            Get
                Return (_index)
            End Get
            Set(ByVal Value As Integer)
                _index = Value
            End Set
        End Property

        Public Property Color() As Color
            Get
                Return (_color)
            End Get
            Set(ByVal Value As Color)
                _color = Value
            End Set
        End Property

        Public Property Position() As Point
            Get
                Return (_position)
            End Get
            Set(ByVal Value As Point)
                _position = Value
            End Set
        End Property

        Public Property Dimensions() As Size
            Get
                Return (_dimensions)
            End Get
            Set(ByVal Value As Size)
                _dimensions = Value
            End Set
        End Property

        Public Property Caption() As String
            Get
                Return (_caption)
            End Get
            Set(ByVal Value As String)
                _caption = Value
            End Set
        End Property

        Public Property Description() As String
            Get
                Return (_description)
            End Get
            Set(ByVal Value As String)
                _description = Value
            End Set
        End Property

        Public Property Font() As Font
            Get
                Return (_font)
            End Get
            Set(ByVal Value As Font)
                _font = Value
            End Set
        End Property

        Public Property GroupID() As Integer
            Get
                Return (_groupID)
            End Get
            Set(ByVal Value As Integer)
                _groupID = Value
            End Set
        End Property

        ''' <summary>
        ''' Description starts as a copy of the caption.
        ''' </summary>
        Sub New(ByVal index As Integer, ByVal position As Point, ByVal dimensions As Size, _
                ByVal caption As String, ByVal font As Font)
            Me.Index = index
            Me.Position = position
            Me.Dimensions = dimensions
            Me.Caption = caption
            Me.Description = caption
            Me.Font = font
        End Sub

        ''' <summary>
        ''' The longer overloads chain into the base constructor and then override the group ID and
        ''' then the description, in that order.
        ''' </summary>
        Sub New(ByVal index As Integer, ByVal position As Point, ByVal dimensions As Size, _
                ByVal caption As String, ByVal font As Font, ByVal groupID As Integer)
            Me.New(index, position, dimensions, caption, font)
            Me.GroupID() = groupID
        End Sub

        Sub New(ByVal index As Integer, ByVal position As Point, ByVal dimensions As Size, _
                ByVal caption As String, ByVal description As String, ByVal font As Font, ByVal groupID As Integer)
            Me.New(index, position, dimensions, caption, font, groupID)
            Me.Description() = description
        End Sub
    End Class

    ''' <summary>
    ''' A plain colored rectangle placed on the device drawing.
    ''' </summary>
    Public Class GUIVisualObject
        Private _position As Point
        Private _dimensions As Size
        Private _color As Color

        Public Property Position() As Point
            Get
                Return (_position)
            End Get
            Set(ByVal Value As Point)
                _position = Value
            End Set
        End Property

        Public Property Dimensions() As Size
            Get
                Return (_dimensions)
            End Get
            Set(ByVal Value As Size)
                _dimensions = Value
            End Set
        End Property

        Public Property Color() As Color
            Get
                Return (_color)
            End Get
            Set(ByVal Value As Color)
                _color = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Layout data for drawing a device. Dimensions and ControlsArea are normally derived by
    ''' AutoDimensions from Buttons and Margin rather than set directly.
    ''' </summary>
    Public Class DeviceGUI
        Private _dimensions As Size
        Private _controlsArea As Rectangle
        Private _margin As Padding
        Private _buttons As New List(Of DeviceButtonGUI)
        Private _labels As New List(Of System.Windows.Forms.Label)
        Private _visualObjects As New List(Of GUIVisualObject)

        Public Property Dimensions() As Size
            Get
                Return (_dimensions)
            End Get
            Set(ByVal Value As Size)
                _dimensions = Value
            End Set
        End Property

        Public Property ControlsArea() As Rectangle
            Get
                Return (_controlsArea)
            End Get
            Set(ByVal Value As Rectangle)
                _controlsArea = Value
            End Set
        End Property

        Public Property Margin() As Padding
            Get
                Return (_margin)
            End Get
            Set(ByVal Value As Padding)
                _margin = Value
            End Set
        End Property

        Public Property Buttons() As List(Of DeviceButtonGUI)
            Get
                Return (_buttons)
            End Get
            Set(ByVal Value As List(Of DeviceButtonGUI))
                _buttons = Value
            End Set
        End Property

        Public Property Labels() As List(Of System.Windows.Forms.Label)
            Get
                Return (_labels)
            End Get
            Set(ByVal Value As List(Of System.Windows.Forms.Label))
                _labels = Value
            End Set
        End Property

        Public Property VisualObjects() As List(Of GUIVisualObject)
            Get
                Return (_visualObjects)
            End Get
            Set(ByVal Value As List(Of GUIVisualObject))
                _visualObjects = Value
            End Set
        End Property

        ''' <summary>
        ''' Computes the bounding box of all buttons into ControlsArea, then adds the margins to get
        ''' Dimensions. Margin must be set before the call because it is read here.
        ''' </summary>
        Public Sub AutoDimensions()
            Dim topX As Integer = -1
            Dim topY As Integer = -1
            Dim rightX As Integer = -1
            Dim rightY As Integer = -1

            For Each d As DeviceButtonGUI In _buttons
                Dim dTopX As Integer = d.Position.X
                Dim dTopY As Integer = d.Position.Y
                Dim dRightX As Integer = d.Position.X + d.Dimensions.Width
                Dim dRightY As Integer = d.Position.Y + d.Dimensions.Height

                ' -1 serves as the not-yet-seen marker, so the first button always sets all four
                ' edges. With no buttons, ControlsArea becomes X -1, Y -1 with size 0, and
                ' Dimensions equals the margin sums.
                If topX = -1 OrElse dTopX < topX Then
                    topX = dTopX
                End If
                If topY = -1 OrElse dTopY < topY Then
                    topY = dTopY
                End If

                If rightX = -1 OrElse dRightX > rightX Then
                    rightX = dRightX
                End If
                If rightY = -1 OrElse dRightY > rightY Then
                    rightY = dRightY
                End If
            Next

            ' Negative positions are kept as they are. Several layouts place buttons above zero,
            ' for example at Y -22, and the area then starts there.
            _controlsArea.X = topX
            _controlsArea.Y = topY
            _controlsArea.Width = rightX - topX
            _controlsArea.Height = rightY - topY

            ' Example from ApplyType's RC8IR branch: buttons 45 square, with left edges 0 and 80
            ' and tops 0, 50, 100 and 150, give ControlsArea 125 by 195. Margins 50, 70, 50 and 70
            ' make Dimensions 225 by 335.
            _dimensions.Width = rightX - topX + _margin.Left + _margin.Right
            _dimensions.Height = rightY - topY + _margin.Top + _margin.Bottom
        End Sub
    End Class
#End Region

#Region "SchduleTask"
    ''' <summary>
    ''' One scheduled macro run: the days of the week, an hour and minute, the macro to run and an
    ''' enabled flag. Objects are created with New, and GetInstance also offers one shared instance.
    ''' </summary>
    Public Class ScheduleTask
        Private _daysOfTheWeek As System.Collections.Generic.List(Of System.DayOfWeek)
        Private _taskHour As Integer
        Private _taskMinutes As Integer
        Private _activMacro As RCMacro
        ''' <summary>
        ''' The singleton and its mutex are shared by all ScheduleTask objects. The mutex only
        ''' guards creation of the singleton.
        ''' </summary>
        Private Shared _singleton As Globals.ScheduleTask
        Private Shared _mu As New System.Threading.Mutex()
        Private _taskID As Integer
        Private _desc As String
        Private _enabled As Boolean = True

        Public Property DaysOfTheWeek() As List(Of DayOfWeek)
            Get
                Return _daysOfTheWeek
            End Get
            Set(ByVal value As List(Of DayOfWeek))
                Me._daysOfTheWeek = value
            End Set
        End Property

        Public Property Description() As String
            Get
                Return _desc
            End Get
            Set(ByVal value As String)
                Me._desc = value
            End Set
        End Property

        Public Property TaskHour() As Integer
            Get
                Return _taskHour
            End Get
            Set(ByVal value As Integer)
                Me._taskHour = value
            End Set
        End Property

        Public Property Enabled() As Boolean
            Get
                Return _enabled
            End Get
            Set(ByVal value As Boolean)
                Me._enabled = value
            End Set
        End Property

        Public Property TaskMinutes() As Integer
            Get
                Return _taskMinutes
            End Get
            Set(ByVal value As Integer)
                Me._taskMinutes = value
            End Set
        End Property

        Public Property ActiveMacro() As RCMacro
            Get
                Return _activMacro
            End Get
            Set(ByVal value As RCMacro)
                Me._activMacro = value
            End Set
        End Property

        Public Property TaskID() As Integer
            Get
                Return _taskID
            End Get
            Set(ByVal value As Integer)
                Me._taskID = value
            End Set
        End Property


        ''' <summary>
        ''' Creates the shared instance lazily under the mutex, so concurrent first calls receive
        ''' the same object. Finally releases the mutex even when construction throws.
        ''' </summary>
        Public Shared Function GetInstance() As Globals.ScheduleTask
            _mu.WaitOne()
            Try
                If _singleton Is Nothing Then
                    _singleton = New ScheduleTask
                End If
            Finally
                _mu.ReleaseMutex()
            End Try

            Return _singleton
        End Function

        ''' <summary>
        ''' Builds a display line with the task number, macro name, zero-padded time and days.
        ''' ActiveMacro must be set, because its Name is read.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim hour As String = TaskHour.ToString
            Dim minuts As String = TaskMinutes.ToString
            ' The text is compared with a number. With late conversion the text is read
            ' numerically, so hour 7 becomes 07 and hour 12 stays 12.
            If hour < 10 Then
                hour = "0" + hour
            End If
            If minuts < 10 Then
                minuts = "0" + minuts
            End If
            ' The number of tabs before the time depends on the macro name: four when it contains
            ' Startup, three when it contains Inactivity, and two otherwise.
            If ActiveMacro.Name.Contains("Startup") Then

                Return "Schedule task No.(" & TaskID.ToString + ")" & vbTab & ActiveMacro.Name & vbTab & vbTab & vbTab & vbTab & hour + ":" + minuts + vbTab & vbTab & DayOfTheWeekDisplayString()
            ElseIf ActiveMacro.Name.Contains("Inactivity") Then
                Return "Schedule task No.(" & TaskID.ToString + ")" & vbTab & ActiveMacro.Name & vbTab & vbTab & vbTab & hour + ":" + minuts + vbTab & vbTab & DayOfTheWeekDisplayString()
            End If
            Return "Schedule task No.(" & TaskID.ToString + ")" & vbTab & ActiveMacro.Name & vbTab & vbTab & hour + ":" + minuts + vbTab & vbTab & DayOfTheWeekDisplayString()
        End Function
        Public Function ScheduleScriptString() As String
            Return Me.SchduleDayAndTimeScriptString()
        End Function

        ''' <summary>
        ''' Example: TaskHour 7 and TaskMinutes 5 give 07:05. Values of 10 or more are used
        ''' unpadded.
        ''' </summary>
        Public Function TimeToString() As String
            Dim hour As String = TaskHour.ToString
            Dim minuts As String = TaskMinutes.ToString
            If hour < 10 Then
                hour = "0" + hour
            End If
            If minuts < 10 Then
                minuts = "0" + minuts
            End If
            Return hour + ":" + minuts
        End Function

        ''' <summary>
        ''' DayOfWeek numbers Sunday as 0, so adding 1 gives 1 for Sunday through 7 for Saturday.
        ''' Monday and Friday produce 2,6, and a missing or empty list produces an empty string.
        ''' </summary>
        Public Function DatOfTheWeekValue() As String
            Dim i As Integer = 0
            Dim value As String = ""
            If Not DaysOfTheWeek Is Nothing Then
                If DaysOfTheWeek.Count > 0 Then
                    For Each dotw As System.DayOfWeek In DaysOfTheWeek
                        i += 1
                        If i = 1 Then
                            ' The first day is assigned as a number and converted to text, and
                            ' later days are appended after a comma.
                            value = (dotw + 1)
                        Else
                            value = value + "," + (dotw + 1).ToString
                        End If
                    Next
                End If
            End If
            Return value
        End Function
        ''' <summary>
        ''' Builds one script line per selected day: short day name, time, =, then 1 when Enabled
        ''' and 0 otherwise (Boolean.GetHashCode), each ending in CRLF. Example: Monday and
        ''' Wednesday at 07:05, enabled, give MON,07:05=1 and WED,07:05=1 on separate lines.
        ''' </summary>
        Public Function SchduleDayAndTimeScriptString() As String
            Dim i As Integer = 0
            Dim value As String = ""
            If Not DaysOfTheWeek Is Nothing Then
                If DaysOfTheWeek.Count > 0 Then
                    For Each dotw As System.DayOfWeek In DaysOfTheWeek
                        i += 1
                        If i = 1 Then
                            ' The first line is assigned rather than appended, which gives the
                            ' same result because value starts empty.
                            value = GetShortDayOfTheWeekString(dotw) + "," + Me.TimeToString() & "=" & Enabled.GetHashCode.ToString & vbCrLf
                        Else
                            value = value + GetShortDayOfTheWeekString(dotw) + "," + Me.TimeToString() & "=" & Enabled.GetHashCode.ToString & vbCrLf
                        End If
                    Next
                End If
            End If
            Return value
        End Function

        ''' <summary>
        ''' Joins the enum names with an ampersand, so Monday and Wednesday display as Monday &amp;
        ''' Wednesday. A missing or empty list gives an empty string.
        ''' </summary>
        Public Function DayOfTheWeekDisplayString() As String
            Dim i As Integer = 0
            Dim value As String = ""
            If Not DaysOfTheWeek Is Nothing Then
                If DaysOfTheWeek.Count > 0 Then
                    For Each dotw As System.DayOfWeek In DaysOfTheWeek
                        i += 1
                        If i = 1 Then
                            value = dotw.ToString
                        Else
                            value = value + " & " + dotw.ToString
                        End If
                    Next
                End If
            End If
            Return value
        End Function

        ''' <summary>
        ''' Maps each DayOfWeek to the three-letter upper-case code used in schedule script lines.
        ''' </summary>
        Public Function GetShortDayOfTheWeekString(ByVal day As System.DayOfWeek) As String
            Select Case day
                Case DayOfWeek.Sunday
                    Return "SUN"
                Case DayOfWeek.Monday
                    Return "MON"
                Case DayOfWeek.Tuesday
                    Return "TUE"
                Case DayOfWeek.Wednesday
                    Return "WED"
                Case DayOfWeek.Thursday
                    Return "THU"
                Case DayOfWeek.Friday
                    Return "FRI"
                Case DayOfWeek.Saturday
                    Return "SAT"
                ' Reached only for a value outside the seven DayOfWeek members. False converts to
                ' the text False.
                Case Else
                    Return False
            End Select
        End Function


    End Class
#End Region

    ''' <summary>
    ''' Details of one discovered unit: network settings, identity, firmware, descriptions and
    ''' passwords, held as public fields.
    ''' </summary>
    Public Class DeviceDetail

        Public ip As String
        Public port As String
        Public name As String
        Public mac As String
        Public gateway As String
        Public netMask As String
        Public motherboard As Byte
        Public dhcpEnabeld As Boolean
        Public type As Byte

        Public firmwareVersion As String

        Public knetID As Integer

        Public model As String
        Public serialNum As String

        Public dimlightPower As String
        Public unlockKeypadpinCode As String
        Public desc As String
        Public slaveDesc As String

#Region "passwords"
        Public userPass As String
        Public adminPass As String
        Public secureMode As String
#End Region

        Sub New()
        End Sub

        ''' <summary>
        ''' Example output: the address in square brackets followed by a space and the unit name.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return "[" & ip & "] " & name
        End Function

        ''' <summary>
        ''' Copies each of the twenty fields. All are strings, numbers or booleans, so the copy
        ''' shares nothing mutable with the original.
        ''' </summary>
        Public Function CopyMe() As Globals.DeviceDetail
            Dim newCopy As New Globals.DeviceDetail()
            newCopy.ip = Me.ip
            newCopy.port = Me.port
            newCopy.name = Me.name
            newCopy.mac = Me.mac
            newCopy.gateway = Me.gateway
            newCopy.netMask = Me.netMask
            newCopy.motherboard = Me.motherboard
            newCopy.type = Me.type
            newCopy.firmwareVersion = Me.firmwareVersion
            newCopy.dhcpEnabeld = Me.dhcpEnabeld
            newCopy.knetID = Me.knetID
            newCopy.model = Me.model
            newCopy.serialNum = Me.serialNum
            newCopy.dimlightPower = Me.dimlightPower
            newCopy.unlockKeypadpinCode = Me.unlockKeypadpinCode
            newCopy.desc = Me.desc
            newCopy.userPass = Me.userPass
            newCopy.adminPass = Me.adminPass
            newCopy.secureMode = Me.secureMode
            newCopy.slaveDesc = Me.slaveDesc
            Return newCopy
        End Function
    End Class

    ''' <summary>
    ''' Web interface settings for a unit: language, logo file and link, room name, color scheme,
    ''' keypad model name and first day of the week, each with a default.
    ''' </summary>
    Public Class DeviceWebSettings
        Private _language As Globals.Language = Language.English
        ''' <summary>
        ''' The default logo path is built when the object is constructed, from the files folder
        ''' exposed by frmMain, so that value must be available at construction time.
        ''' </summary>
        Private _logoFilePath As String = frmMain.GLTelvilorFilesFolder + "\" + "TelvilorLogo.png"
        Private _logoURL As String = "http://www.vendor.example"
        Private _roomName As String = "Room 1"
        Private _colorSchem As String = "DEFAULT"
        Private _keypadSlaveModelName As String = "RC-63"
        Private _weekStart As String = "Monday"

        Public Property KeypadSlaveModelName As String
            Get
                Return _keypadSlaveModelName
            End Get
            Set(ByVal value As String)
                _keypadSlaveModelName = value
            End Set
        End Property

        Public Property WeekStart As String
            Get
                Return _weekStart
            End Get
            Set(ByVal value As String)
                _weekStart = value
            End Set
        End Property

        Public Property Language() As Globals.Language
            Get
                Return (_language)
            End Get
            Set(ByVal Value As Globals.Language)
                _language = Value
            End Set
        End Property

        Public Property LogoFileName() As String
            Get
                Return (_logoFilePath)
            End Get
            Set(ByVal Value As String)
                _logoFilePath = Value
            End Set
        End Property

        Public Property RoomName() As String
            Get
                Return (_roomName)
            End Get
            Set(ByVal Value As String)
                _roomName = Value
            End Set
        End Property

        Public Property LogoURL() As String
            Get
                Return (_logoURL)
            End Get
            Set(ByVal Value As String)
                _logoURL = Value
            End Set
        End Property


        ''' <summary>
        ''' Maps the chosen Language to a culture name. Thai has no case here, so it falls through
        ''' to an empty string.
        ''' </summary>
        Public Function GetLangString() As String
            Select Case _language
                Case Language.English
                    Return ("en-US")
                Case Language.French
                    Return ("fr-FR")
                Case Language.German
                    Return ("de-DE")
                Case Language.Spanish
                    Return ("es-ES")
                Case Language.Portuguese
                    Return ("pt-BR")
                Case Language.Russian
                    Return ("ru-RU")
                Case Language.Japanese
                    Return ("ja-JP")
                Case Language.Italian
                    Return ("it-IT")
                ' Chinese maps to zh-CHS, the older neutral culture name.
                Case Language.Chinese
                    Return ("zh-CHS")
                Case Else
                    Return (String.Empty)
            End Select
        End Function
    End Class

    ''' <summary>
    ''' Describes whether a configuration is stand-alone or master and slave, with the device names
    ''' and type involved.
    ''' </summary>
    Public Structure ConfigurationSetupStructure
        Public _isStandAloneConfiguration As Boolean
        Public _isMasterSlaveConfiguration As Boolean
        Public _masteDevice As String
        Public _slaveDevice As String
        Public _standAloneDevice As String
        Public _deviceType As DeviceTypes

        Sub New(ByVal pIsStandAloneConfiguration As Boolean, _
                ByVal pMasteDevice As String, _
                ByVal pSlaveDevice As String, _
                ByVal pStandAloneDevice As String, _
                ByVal PDeviceType As DeviceTypes)

            ' The constructor always sets the two flags as opposites. A default value of this
            ' structure, made without the constructor, has both flags False.
            _isStandAloneConfiguration = pIsStandAloneConfiguration
            _isMasterSlaveConfiguration = Not pIsStandAloneConfiguration
            _masteDevice = pMasteDevice
            _slaveDevice = pSlaveDevice
            _standAloneDevice = pStandAloneDevice
            _deviceType = PDeviceType
        End Sub
    End Structure

    ''' <summary>
    ''' Everything the program knows about one device model: name, family, button count, layout,
    ''' drawing data, button index mapping and port counts. All of it is derived when Type is set.
    ''' </summary>
    Public Class DeviceProperties
        Private _type As DeviceTypes
        Private _family As DeviceFamilies
        Private _name As String
        Private _buttonsCount As Integer
        Private _layout As DeviceLayouts
        Private _gui As DeviceGUI
        Private _visualByLogical() As Integer

        Private _portsCountIR As Integer
        Private _portsCountRS232 As Integer
        Private _portsCountRS485 As Integer
        Private _portsCountEthernet As Integer
        Private _portsCountRelay As Integer
        Private _portsCountKnet As Integer

        Private _volumeControlType As String

        ''' <summary>
        ''' Two keypad display labels. ApplyType resets their text and alignment on each type
        ''' change, and only the RC6263E branch moves keypadLcd1.
        ''' </summary>
        Private keypadLcd1 As New System.Windows.Forms.Label
        Private keypadLcd2 As New System.Windows.Forms.Label

        ''' <summary>
        ''' Setting Type reruns ApplyType, which rebuilds the GUI, name, family, button count and
        ''' port counts from scratch. This is the only way the read-only properties below change.
        ''' </summary>
        Public Property Type() As DeviceTypes
            Get
                Return (_type)
            End Get
            Set(ByVal Value As DeviceTypes)
                _type = Value
                ApplyType()
            End Set
        End Property

        Public Property VolumeControlType() As String
            Get
                Return (_volumeControlType)
            End Get
            Set(ByVal Value As String)
                _volumeControlType = Value
            End Set
        End Property

        Public ReadOnly Property Family() As DeviceFamilies
            Get
                Return (_family)
            End Get
        End Property

        Public ReadOnly Property Name() As String
            Get
                Return (_name)
            End Get
        End Property

        Public ReadOnly Property ButtonsCount() As Integer
            Get
                Return (_buttonsCount)
            End Get
        End Property

        Public ReadOnly Property Layout() As DeviceLayouts
            Get
                Return (_layout)
            End Get
        End Property

        Public ReadOnly Property GUI() As DeviceGUI
            Get
                Return (_gui)
            End Get
        End Property

        Public ReadOnly Property PortsCountIR() As Integer
            Get
                Return (_portsCountIR)
            End Get
        End Property

        Public ReadOnly Property PortsCountRS232() As Integer
            Get
                Return (_portsCountRS232)
            End Get
        End Property

        Public ReadOnly Property PortsCountRS485() As Integer
            Get
                Return (_portsCountRS485)
            End Get
        End Property

        Public ReadOnly Property PortsCountEthernet() As Integer
            Get
                Return (_portsCountEthernet)
            End Get
        End Property

        Public ReadOnly Property PortsCountRelay() As Integer
            Get
                Return (_portsCountRelay)
            End Get
        End Property

        Public ReadOnly Property PortsCountKnet() As Integer
            Get
                Return (_portsCountKnet)
            End Get
        End Property


        ''' <summary>
        ''' A new instance describes an RC6x until Type is changed.
        ''' </summary>
        Public Sub New()
            Type = DeviceTypes.RC6x
        End Sub

        Public Sub New(ByVal type As DeviceTypes)
            Me.Type = type
        End Sub

        ''' <summary>
        ''' Returns the logical position whose table entry equals the given visual index. With the
        ''' identity table from ApplyLayout, 1..ButtonsCount map to themselves.
        ''' </summary>
        Public Function GetIndexLogicalByVisual(ByVal index As Integer)
            Dim i As Integer
            For i = 1 To _visualByLogical.Length - 1
                If _visualByLogical(i) = index Then
                    Return (i)
                End If
            Next

            ' Indices not found in the table pass through unchanged when they are at least
            ' PROTOCOL_INDEX_HEADER_BUTTON_MACROS_COUNT (40), and become 0 otherwise. With six
            ' buttons, 4 gives 4, 10 gives 0 and 45 gives 45.
            If index >= PROTOCOL_INDEX_HEADER_BUTTON_MACROS_COUNT Then
                Return (index)
            End If
            Return (0)
        End Function

        ''' <summary>
        ''' Only 1..ButtonsCount are looked up in the table, and anything else returns 0. With no As
        ''' clause, the result is an Object.
        ''' </summary>
        Public Function GetIndexVisualByLogical(ByVal index As Integer)
            If index > 0 And index <= ButtonsCount Then
                Return (_visualByLogical(index))
            End If
            Return (0)
        End Function

        ''' <summary>
        ''' Delegates to the module-level IsDevicePortValid with this instance.
        ''' </summary>
        Public Function IsDevicePortValid(ByVal port As PortMap)
            Return (Globals.IsDevicePortValid(Me, port))
        End Function

        ''' <summary>
        ''' Sizes the table to ButtonsCount + 1 so a logical index can be used directly. Slot 0
        ''' stays 0 and every other slot holds its own index, so six buttons give entries 1..6
        ''' holding 1..6.
        ''' </summary>
        Private Sub ApplyLayout()
            ReDim _visualByLogical(ButtonsCount)

            Dim i As Integer
            For i = 1 To _visualByLogical.Length - 1
                _visualByLogical(i) = i
            Next
        End Sub

        ''' <summary>
        ''' A negative count leaves that port type unchanged, so a caller can update some counts and
        ''' keep others. ApplyType passes only values of 0 or more.
        ''' </summary>
        Private Sub SetPortsCount(ByVal countIR As Integer, ByVal countRS232 As Integer, ByVal countRS485 As Integer, _
                                  ByVal countEthernet As Integer, ByVal countRelay As Integer, ByVal countKnet As Integer)
            If countIR >= 0 Then
                _portsCountIR = countIR
            End If
            If countRS232 >= 0 Then
                _portsCountRS232 = countRS232
            End If
            If countRS485 >= 0 Then
                _portsCountRS485 = countRS485
            End If
            If countEthernet >= 0 Then
                _portsCountEthernet = countEthernet
            End If
            If countRelay >= 0 Then
                _portsCountRelay = countRelay
            End If
            If countKnet >= 0 Then
                _portsCountKnet = countKnet
            End If
        End Sub

        ''' <summary>
        ''' Resets the port counts and GUI, then fills the name, family, button count, layout,
        ''' button positions and margins for the chosen Type. It calls AutoDimensions and sometimes
        ''' SetPortsCount, and finishes with ApplyLayout.
        ''' </summary>
        Private Sub ApplyType()
            ' Each button is 45 pixels square. With btnMargin and btnInner of 5,
            ' btnWithMarginsWidth and btnWithMarginsHeight are both 50, so buttons sit on a
            ' 50-pixel grid.
            Dim buttonDimensions As New Size(32 + 10 + 3, 32 + 10 + 3)
            Dim pinButtonDimensions As New Size(25, 25)
            Dim font_Small As New System.Drawing.Font(FontFamily.GenericSansSerif, 7, FontStyle.Regular)
            Dim font_Symbols As New System.Drawing.Font(New System.Drawing.FontFamily("Webdings"), 7, FontStyle.Regular)
            Dim font_caption As New System.Drawing.Font(FontFamily.GenericSansSerif, 8, FontStyle.Bold)

            keypadLcd1.Text = "Lcd1"
            keypadLcd1.TextAlign = ContentAlignment.BottomCenter
            keypadLcd2.Text = "Lcd2"
            keypadLcd2.TextAlign = ContentAlignment.BottomCenter

            ' Calculate dimension factors:
            ' ----------------------------
            ' btnMargin - outside margin from each button, acts as padding between buttons in a row
            ' btnInner - gap between buttons in the same column
            Dim buttonBarMarginLeft As Integer = 0
            Dim buttonBarMarginTop As Integer = 0
            Dim btnHeight As Integer = 0
            Dim btnBarMarginTop As Integer = 0
            Dim btnMargin As Integer = 5
            Dim btnInner As Integer = 5

            Dim btnWithMarginsWidth As Integer = buttonDimensions.Width + btnMargin
            Dim btnWithMarginsHeight As Integer = buttonDimensions.Height + btnInner

            Dim btnWidthFull As Integer = pinButtonDimensions.Width + 10
            Dim btnHeightFull As Integer = pinButtonDimensions.Height + 18

            ' These default counts are 3 IR, 2 RS232, 1 RS485, 5 Ethernet, 2 relay and 0 knet.
            ' They stay in effect for the branches that do not call SetPortsCount: RC8IR, RC8IRE,
            ' RC8IRP, RC6IR, RC6IRE, RC6x, RC84, TEST and unknown types.
            SetPortsCount(3, 2, 1, 5, 2, 0)
            _gui = New DeviceGUI()


            ' Odd buttons form the left column at X 0 and even buttons the right column at X 80
            ' (50 + btnHeight 30), on rows at Y 0, 50, 100 and 150.
            If Type = DeviceTypes.RC8IR Then
                _name = "RC-8IR"
                _family = DeviceFamilies.RC8
                _buttonsCount = 8
                _layout = DeviceLayouts.DYNAMIC
                btnHeight = 30

                ' The first constructor argument is the button index, and list order follows the
                ' code order, so list position and index differ.
                _gui.Buttons.Add(New DeviceButtonGUI(1, New Point(0, btnWithMarginsHeight * 0), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(3, New Point(0, btnWithMarginsHeight * 1), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(5, New Point(0, btnWithMarginsHeight * 2), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(7, New Point(0, btnWithMarginsHeight * 3), buttonDimensions, _
                                                     "", font_Small))

                _gui.Buttons.Add(New DeviceButtonGUI(2, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 0), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(4, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 1), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(6, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 2), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(8, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 3), buttonDimensions, _
                                                     "", font_Small))

                _gui.Margin = New Padding(50, 70, 50, 70)


                _gui.AutoDimensions()

            ElseIf Type = DeviceTypes.RC8IRE Then

                ' Buttons 7, 5, 3 and 1 form the top row from left to right at X 0, 50, 100 and
                ' 150. Buttons 8, 6, 4 and 2 sit below at Y 80 (50 + btnBarMarginTop 30), and the
                ' side margins widen to 80.
                _name = "RC-8IRE"
                _family = DeviceFamilies.RC8
                _buttonsCount = 8
                _layout = DeviceLayouts.DYNAMIC

                btnBarMarginTop = 30

                _gui.Buttons.Add(New DeviceButtonGUI(7, New Point(btnWithMarginsWidth * 0, 0), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(5, New Point(btnWithMarginsWidth * 1, 0), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(3, New Point(btnWithMarginsWidth * 2, 0), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(1, New Point(btnWithMarginsWidth * 3, 0), buttonDimensions, _
                                                     "", font_Small))

                _gui.Buttons.Add(New DeviceButtonGUI(8, New Point(btnWithMarginsWidth * 0, btnWithMarginsHeight + btnBarMarginTop), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(6, New Point(btnWithMarginsWidth * 1, btnWithMarginsHeight + btnBarMarginTop), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(4, New Point(btnWithMarginsWidth * 2, btnWithMarginsHeight + btnBarMarginTop), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(2, New Point(btnWithMarginsWidth * 3, btnWithMarginsHeight + btnBarMarginTop), buttonDimensions, _
                                                     "", font_Small))

                _gui.Margin = New Padding(80, 50, 80, 50)


                _gui.AutoDimensions()
            ElseIf Type = DeviceTypes.RC8IRP Then

                ' The mirror of RC8IR: even buttons 8, 6, 4 and 2 run down the left column, and
                ' odd buttons 7, 5, 3 and 1 run down the right column at X 80.
                _name = "RC-8IRP"
                _family = DeviceFamilies.RC8
                _buttonsCount = 8
                _layout = DeviceLayouts.DYNAMIC
                btnHeight = 30

                _gui.Buttons.Add(New DeviceButtonGUI(8, New Point(0, btnWithMarginsHeight * 0), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(6, New Point(0, btnWithMarginsHeight * 1), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(4, New Point(0, btnWithMarginsHeight * 2), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(2, New Point(0, btnWithMarginsHeight * 3), buttonDimensions, _
                                                     "", font_Small))

                _gui.Buttons.Add(New DeviceButtonGUI(7, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 0), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(5, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 1), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(3, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 2), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(1, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 3), buttonDimensions, _
                                                     "", font_Small))

                _gui.Margin = New Padding(50, 70, 50, 70)


                _gui.AutoDimensions()
            ElseIf Type = DeviceTypes.RC6IR Then

                ' The button count stays 8, but only six buttons are placed. Row 1 is skipped and
                ' all rows shift down by 35, so tops are at 35, 135 and 185, and buttons 3 and 4
                ' get no entry.
                _name = "RC-6IR"
                _family = DeviceFamilies.RC8
                _buttonsCount = 8
                _layout = DeviceLayouts.DYNAMIC
                btnHeight = 30

                _gui.Buttons.Add(New DeviceButtonGUI(1, New Point(0, btnWithMarginsHeight * 0 + 35), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(5, New Point(0, btnWithMarginsHeight * 2 + 35), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(7, New Point(0, btnWithMarginsHeight * 3 + 35), buttonDimensions, _
                                                     "", font_Small))

                _gui.Buttons.Add(New DeviceButtonGUI(2, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 0 + 35), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(6, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 2 + 35), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(8, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 3 + 35), buttonDimensions, _
                                                     "", font_Small))

                _gui.Margin = New Padding(50, 70, 50, 70)


                _gui.AutoDimensions()
            ElseIf Type = DeviceTypes.RC6IRE Then

                ' The same two-row scheme as RC8IRE, but column 2 (X 100) is left out, so buttons
                ' 3 and 4 get no entry while the count stays 8.
                _name = "RC-6IRE"
                _family = DeviceFamilies.RC8
                _buttonsCount = 8
                _layout = DeviceLayouts.DYNAMIC

                btnBarMarginTop = 30

                _gui.Buttons.Add(New DeviceButtonGUI(7, New Point(btnWithMarginsWidth * 0, 0), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(5, New Point(btnWithMarginsWidth * 1, 0), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(1, New Point(btnWithMarginsWidth * 3, 0), buttonDimensions, _
                                                     "", font_Small))

                _gui.Buttons.Add(New DeviceButtonGUI(8, New Point(btnWithMarginsWidth * 0, btnWithMarginsHeight + btnBarMarginTop), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(6, New Point(btnWithMarginsWidth * 1, btnWithMarginsHeight + btnBarMarginTop), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(2, New Point(btnWithMarginsWidth * 3, btnWithMarginsHeight + btnBarMarginTop), buttonDimensions, _
                                                     "", font_Small))

                _gui.Margin = New Padding(80, 50, 80, 50)


                _gui.AutoDimensions()
            ElseIf Type = DeviceTypes.WP500 Then

                ' A single column at X 40 with tops at -30, 25, 80 and 135. AutoDimensions yields
                ' 165 by 370 with these margins, and the extra 90 below widens that to 255.
                _name = "WP-500"
                _family = DeviceFamilies.RC8
                _buttonsCount = 4
                _layout = DeviceLayouts.DYNAMIC
                btnHeight = 30


                _gui.Buttons.Add(New DeviceButtonGUI(1, New Point(40, btnWithMarginsHeight - 80), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(2, New Point(40, btnWithMarginsHeight * 1 - 25), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(3, New Point(40, btnWithMarginsHeight * 2 - 20), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(4, New Point(40, btnWithMarginsHeight * 3 - 15), buttonDimensions, _
                                                     "", font_Small))


                _gui.Margin = New Padding(60, 80, 60, 80)


                _gui.AutoDimensions()
                ' The width is widened after AutoDimensions, so this line must stay after that
                ' call or it would be overwritten.
                _gui.Dimensions = New Size(_gui.Dimensions.Width + 90, _gui.Dimensions.Height)

                SetPortsCount(1, 1, 0, 0, 2, 2)
            ElseIf Type = DeviceTypes.RC6263E Then

                ' Two rows at Y 0 and 80 with columns at X 0, 90 and 150. Ports become 1 IR, 1
                ' RS232, 0 RS485, 0 Ethernet, 2 relay and 2 knet.
                _name = "RC-62/63-E"
                _family = DeviceFamilies.RC8
                _buttonsCount = 6
                _layout = DeviceLayouts.DYNAMIC

                btnHeight = 50
                btnBarMarginTop = 80
                _gui.Buttons.Add(New DeviceButtonGUI(1, New Point(0, 0), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(2, New Point(0, btnBarMarginTop), buttonDimensions, _
                                                     "", font_Small))
                ' 50 × 1.8 is a Double, and the Point constructor receives it converted to the
                ' Integer 90.
                _gui.Buttons.Add(New DeviceButtonGUI(3, New Point(btnWithMarginsWidth * 1.8, 0), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(4, New Point(btnWithMarginsWidth * 1.8, btnBarMarginTop), buttonDimensions, _
                                                     "", font_Small))

                _gui.Buttons.Add(New DeviceButtonGUI(5, New Point(btnWithMarginsWidth * 3, 0), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(6, New Point(btnWithMarginsWidth * 3, btnBarMarginTop), buttonDimensions, _
                                                     "", font_Small))
                ' Only this branch positions keypadLcd1, to the left of the buttons. Other types
                ' leave whatever location it already had.
                keypadLcd1.Location = New Point(-50, 40)

                _gui.Margin = New Padding(50, 70, 50, 70)


                _gui.AutoDimensions()
                SetPortsCount(1, 1, 0, 0, 2, 2)
            ElseIf Type = DeviceTypes.RC6263 Then
                ' Two columns at X 0 and 80 with rows at Y -22, 68 (50 × 1.8 − 22) and 128 (150 −
                ' 22).
                _name = "RC-62/63"
                _family = DeviceFamilies.RC8
                _buttonsCount = 6
                _layout = DeviceLayouts.DYNAMIC
                btnHeight = 30

                _gui.Buttons.Add(New DeviceButtonGUI(1, New Point(0, btnWithMarginsHeight * 0 - 22), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(2, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 0 - 22), buttonDimensions, _
                                                        "", font_Small))

                _gui.Buttons.Add(New DeviceButtonGUI(3, New Point(0, btnWithMarginsHeight * 1.8 - 22), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(4, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 1.8 - 22), buttonDimensions, _
                                                        "", font_Small))

                _gui.Buttons.Add(New DeviceButtonGUI(5, New Point(0, btnWithMarginsHeight * 3 - 22), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(6, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 3 - 22), buttonDimensions, _
                                                        "", font_Small))


                _gui.Margin = New Padding(50, 70, 50, 70)


                _gui.AutoDimensions()
                SetPortsCount(1, 1, 0, 0, 2, 2)
            ElseIf Type = DeviceTypes.RC2 Then
                ' Two buttons side by side at Y 0 (50 − 50), X 0 and 80. Ports become 0 IR and 1
                ' RS232, with no relay, Ethernet or knet ports.
                _name = "RC-2"
                _family = DeviceFamilies.RC2
                _buttonsCount = 2
                _layout = DeviceLayouts.DYNAMIC
                btnHeight = 30
                _gui.Buttons.Add(New DeviceButtonGUI(1, New Point(0, btnWithMarginsHeight * 1 - 50), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(2, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 1 - 50), buttonDimensions, _
                                                        "", font_Small))

                _gui.Margin = New Padding(50, 70, 50, 70)

                _gui.AutoDimensions()
                SetPortsCount(0, 1, 0, 0, 0, 0)
            ElseIf Type = DeviceTypes.RC52 Then
                ' The same six-button grid as RC6263, but in the RC2 family with 1 IR and 1 RS232
                ' port only.
                _name = "RC-52"
                _family = DeviceFamilies.RC2
                _buttonsCount = 6
                _layout = DeviceLayouts.DYNAMIC
                btnHeight = 30
                _gui.Buttons.Add(New DeviceButtonGUI(1, New Point(0, btnWithMarginsHeight * 0 - 22), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(2, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 0 - 22), buttonDimensions, _
                                                        "", font_Small))

                _gui.Buttons.Add(New DeviceButtonGUI(3, New Point(0, btnWithMarginsHeight * 1.8 - 22), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(4, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 1.8 - 22), buttonDimensions, _
                                                        "", font_Small))

                _gui.Buttons.Add(New DeviceButtonGUI(5, New Point(0, btnWithMarginsHeight * 3 - 22), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(6, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 3 - 22), buttonDimensions, _
                                                        "", font_Small))

                _gui.Margin = New Padding(50, 70, 50, 70)


                _gui.AutoDimensions()
                SetPortsCount(1, 1, 0, 0, 0, 0)
            ElseIf Type = DeviceTypes.RC2C Then
                ' The same two-button layout as RC2, with one IR port added.
                _name = "RC-2C"
                _family = DeviceFamilies.RC2
                _buttonsCount = 2
                _layout = DeviceLayouts.DYNAMIC
                btnHeight = 30

                _gui.Buttons.Add(New DeviceButtonGUI(1, New Point(0, btnWithMarginsHeight * 1 - 50), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(2, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 1 - 50), buttonDimensions, _
                                                        "", font_Small))

                _gui.Margin = New Padding(50, 70, 50, 70)

                _gui.AutoDimensions()
                SetPortsCount(1, 1, 0, 0, 0, 0)
            ElseIf Type = DeviceTypes.RC2_PL18 Then
                ' The same two-button layout as RC2, with 2 IR ports, 1 RS232 port and 4 relays.
                _name = "RC-2 PL-18"
                _family = DeviceFamilies.RC2
                _buttonsCount = 2
                _layout = DeviceLayouts.DYNAMIC
                btnHeight = 30

                _gui.Buttons.Add(New DeviceButtonGUI(1, New Point(0, btnWithMarginsHeight * 1 - 50), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(2, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 1 - 50), buttonDimensions, _
                                                        "", font_Small))

                _gui.Margin = New Padding(50, 70, 50, 70)

                _gui.AutoDimensions()
                SetPortsCount(2, 1, 0, 0, 4, 0)
            ElseIf Type = DeviceTypes.RC62 Then
                ' Uses the same display name and grid as RC6263. IsDevicePortValid tells the two
                ' apart by Type when checking RS485.
                _name = "RC-62/63"
                _family = DeviceFamilies.RC8
                _buttonsCount = 6
                _layout = DeviceLayouts.DYNAMIC
                btnHeight = 30

                _gui.Buttons.Add(New DeviceButtonGUI(1, New Point(0, btnWithMarginsHeight * 0 - 22), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(2, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 0 - 22), buttonDimensions, _
                                                        "", font_Small))

                _gui.Buttons.Add(New DeviceButtonGUI(3, New Point(0, btnWithMarginsHeight * 1.8 - 22), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(4, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 1.8 - 22), buttonDimensions, _
                                                        "", font_Small))

                _gui.Buttons.Add(New DeviceButtonGUI(5, New Point(0, btnWithMarginsHeight * 3 - 22), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(6, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 3 - 22), buttonDimensions, _
                                                        "", font_Small))


                _gui.Margin = New Padding(50, 70, 50, 70)


                _gui.AutoDimensions()
                SetPortsCount(1, 1, 0, 0, 2, 2)

            ElseIf Type = DeviceTypes.SV551 Then
                ' The RC6263 grid with 3 IR, 2 RS232, 1 RS485, 0 Ethernet, 2 relay and 2 knet
                ' ports.
                _name = "SV-551 RC-6x"
                _family = DeviceFamilies.RC8
                _buttonsCount = 6
                _layout = DeviceLayouts.DYNAMIC
                btnHeight = 30

                _gui.Buttons.Add(New DeviceButtonGUI(1, New Point(0, btnWithMarginsHeight * 0 - 22), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(2, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 0 - 22), buttonDimensions, _
                                                        "", font_Small))

                _gui.Buttons.Add(New DeviceButtonGUI(3, New Point(0, btnWithMarginsHeight * 1.8 - 22), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(4, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 1.8 - 22), buttonDimensions, _
                                                        "", font_Small))

                _gui.Buttons.Add(New DeviceButtonGUI(5, New Point(0, btnWithMarginsHeight * 3 - 22), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(6, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 3 - 22), buttonDimensions, _
                                                        "", font_Small))


                _gui.Margin = New Padding(50, 70, 50, 70)


                _gui.AutoDimensions()
                SetPortsCount(3, 2, 1, 0, 2, 2)

            ElseIf Type = DeviceTypes.SV551_E Then
                ' The RC6263E two-row positions with the same port counts as SV551.
                _name = "SV-551 RC-6xE"
                _family = DeviceFamilies.RC8
                _buttonsCount = 6
                _layout = DeviceLayouts.DYNAMIC

                btnHeight = 80
                btnBarMarginTop = 80
                _gui.Buttons.Add(New DeviceButtonGUI(1, New Point(0, 0), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(2, New Point(0, btnBarMarginTop), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(3, New Point(btnWithMarginsWidth * 1.8, 0), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(4, New Point(btnWithMarginsWidth * 1.8, btnBarMarginTop), buttonDimensions, _
                                                     "", font_Small))

                _gui.Buttons.Add(New DeviceButtonGUI(5, New Point(btnWithMarginsWidth * 3, 0), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(6, New Point(btnWithMarginsWidth * 3, btnBarMarginTop), buttonDimensions, _
                                                     "", font_Small))

                _gui.Margin = New Padding(50, 70, 50, 70)


                _gui.AutoDimensions()
                SetPortsCount(3, 2, 1, 0, 2, 2)



            ElseIf Type = DeviceTypes.SV552 Then
                ' The RC6263 grid with four IR ports, otherwise the same counts as SV551.
                _name = "SV-552 RC-6x"
                _family = DeviceFamilies.RC8
                _buttonsCount = 6
                _layout = DeviceLayouts.DYNAMIC
                btnHeight = 30


                _gui.Buttons.Add(New DeviceButtonGUI(1, New Point(0, btnWithMarginsHeight * 0 - 22), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(2, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 0 - 22), buttonDimensions, _
                                                        "", font_Small))

                _gui.Buttons.Add(New DeviceButtonGUI(3, New Point(0, btnWithMarginsHeight * 1.8 - 22), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(4, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 1.8 - 22), buttonDimensions, _
                                                        "", font_Small))

                _gui.Buttons.Add(New DeviceButtonGUI(5, New Point(0, btnWithMarginsHeight * 3 - 22), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(6, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 3 - 22), buttonDimensions, _
                                                        "", font_Small))


                _gui.Margin = New Padding(50, 70, 50, 70)


                _gui.AutoDimensions()
                SetPortsCount(4, 2, 1, 0, 2, 2)



            ElseIf Type = DeviceTypes.SV552_E Then
                ' The RC6263E two-row positions with the same port counts as SV552.
                _name = "SV-552 RC-6xE"
                _family = DeviceFamilies.RC8
                _buttonsCount = 6
                _layout = DeviceLayouts.DYNAMIC

                btnHeight = 80
                btnBarMarginTop = 80
                _gui.Buttons.Add(New DeviceButtonGUI(1, New Point(0, 0), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(2, New Point(0, btnBarMarginTop), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(3, New Point(btnWithMarginsWidth * 1.8, 0), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(4, New Point(btnWithMarginsWidth * 1.8, btnBarMarginTop), buttonDimensions, _
                                                     "", font_Small))

                _gui.Buttons.Add(New DeviceButtonGUI(5, New Point(btnWithMarginsWidth * 3, 0), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(6, New Point(btnWithMarginsWidth * 3, btnBarMarginTop), buttonDimensions, _
                                                     "", font_Small))

                _gui.Margin = New Padding(50, 70, 50, 70)


                _gui.AutoDimensions()
                SetPortsCount(4, 2, 1, 0, 2, 2)

            ElseIf Type = DeviceTypes.SL1 Then
                ' The RC6263 grid with 2 IR, 2 RS232, 0 RS485, 1 Ethernet, 3 relay and 1 knet
                ' ports.
                _name = "SL-1 RC-6x"
                _family = DeviceFamilies.RC8
                _buttonsCount = 6
                _layout = DeviceLayouts.DYNAMIC
                btnHeight = 30

                _gui.Buttons.Add(New DeviceButtonGUI(1, New Point(0, btnWithMarginsHeight * 0 - 22), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(2, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 0 - 22), buttonDimensions, _
                                                        "", font_Small))

                _gui.Buttons.Add(New DeviceButtonGUI(3, New Point(0, btnWithMarginsHeight * 1.8 - 22), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(4, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 1.8 - 22), buttonDimensions, _
                                                        "", font_Small))

                _gui.Buttons.Add(New DeviceButtonGUI(5, New Point(0, btnWithMarginsHeight * 3 - 22), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(6, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 3 - 22), buttonDimensions, _
                                                        "", font_Small))


                _gui.Margin = New Padding(50, 70, 50, 70)


                _gui.AutoDimensions()
                SetPortsCount(2, 2, 0, 1, 3, 1)

            ElseIf Type = DeviceTypes.SL1_E Then
                ' The RC6263E two-row positions with the same port counts as SL1. btnHeight is
                ' assigned twice, and the positions do not read it.
                _name = "SL-1 RC-6xE"
                _family = DeviceFamilies.RC8
                _buttonsCount = 6
                _layout = DeviceLayouts.DYNAMIC

                btnHeight = 30

                btnHeight = 80
                btnBarMarginTop = 80
                _gui.Buttons.Add(New DeviceButtonGUI(1, New Point(0, 0), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(2, New Point(0, btnBarMarginTop), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(3, New Point(btnWithMarginsWidth * 1.8, 0), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(4, New Point(btnWithMarginsWidth * 1.8, btnBarMarginTop), buttonDimensions, _
                                                     "", font_Small))

                _gui.Buttons.Add(New DeviceButtonGUI(5, New Point(btnWithMarginsWidth * 3, 0), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(6, New Point(btnWithMarginsWidth * 3, btnBarMarginTop), buttonDimensions, _
                                                     "", font_Small))

                _gui.Margin = New Padding(50, 70, 50, 70)


                _gui.AutoDimensions()
                SetPortsCount(2, 2, 0, 1, 3, 1)

            ElseIf Type = DeviceTypes.SL12 Then
                ' The RC6263 grid with 4 IR, 3 RS232, 1 RS485, 1 Ethernet, 6 relay and 1 knet
                ' ports.
                _name = "SL-12 RC-6x"
                _family = DeviceFamilies.RC8
                _buttonsCount = 6
                _layout = DeviceLayouts.DYNAMIC
                btnHeight = 30

                _gui.Buttons.Add(New DeviceButtonGUI(1, New Point(0, btnWithMarginsHeight * 0 - 22), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(2, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 0 - 22), buttonDimensions, _
                                                        "", font_Small))

                _gui.Buttons.Add(New DeviceButtonGUI(3, New Point(0, btnWithMarginsHeight * 1.8 - 22), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(4, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 1.8 - 22), buttonDimensions, _
                                                        "", font_Small))

                _gui.Buttons.Add(New DeviceButtonGUI(5, New Point(0, btnWithMarginsHeight * 3 - 22), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(6, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 3 - 22), buttonDimensions, _
                                                        "", font_Small))

                _gui.Margin = New Padding(50, 70, 50, 70)


                _gui.AutoDimensions()
                SetPortsCount(4, 3, 1, 1, 6, 1)

            ElseIf Type = DeviceTypes.SL12_E Then
                ' The RC6263E two-row positions with the same port counts as SL12.
                _name = "SL-12 RC-6xE"
                _family = DeviceFamilies.RC8
                _buttonsCount = 6
                _layout = DeviceLayouts.DYNAMIC

                btnHeight = 30

                btnHeight = 80
                btnBarMarginTop = 80
                _gui.Buttons.Add(New DeviceButtonGUI(1, New Point(0, 0), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(2, New Point(0, btnBarMarginTop), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(3, New Point(btnWithMarginsWidth * 1.8, 0), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(4, New Point(btnWithMarginsWidth * 1.8, btnBarMarginTop), buttonDimensions, _
                                                     "", font_Small))

                _gui.Buttons.Add(New DeviceButtonGUI(5, New Point(btnWithMarginsWidth * 3, 0), buttonDimensions, _
                                                     "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(6, New Point(btnWithMarginsWidth * 3, btnBarMarginTop), buttonDimensions, _
                                                     "", font_Small))

                _gui.Margin = New Padding(50, 70, 50, 70)


                _gui.AutoDimensions()
                SetPortsCount(4, 3, 1, 1, 6, 1)
            ElseIf Type = DeviceTypes.RC6x Then
                ' Two columns at X 0 and 80 with rows at Y -22, 78 (100 − 22) and 128, using the
                ' default port counts.
                _name = "RC-6x"
                _family = DeviceFamilies.RC8
                _buttonsCount = 6
                _layout = DeviceLayouts.DYNAMIC
                btnHeight = 30

                _gui.Buttons.Add(New DeviceButtonGUI(1, New Point(0, btnWithMarginsHeight * 0 - 22), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(2, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 0 - 22), buttonDimensions, _
                                                        "", font_Small))

                _gui.Buttons.Add(New DeviceButtonGUI(3, New Point(0, btnWithMarginsHeight * 2 - 22), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(4, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 2 - 22), buttonDimensions, _
                                                        "", font_Small))

                _gui.Buttons.Add(New DeviceButtonGUI(5, New Point(0, btnWithMarginsHeight * 3 - 22), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(6, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 3 - 22), buttonDimensions, _
                                                        "", font_Small))


                _gui.Margin = New Padding(50, 70, 50, 70)


                _gui.AutoDimensions()
            ElseIf Type = DeviceTypes.RC84 Then

                ' Shares the RC6x display name. Rows sit at Y 0, 100 and 150 with odd buttons on
                ' the left and even on the right, and the family is RC8, which IsDevicePortValid
                ' checks for INNER ports.
                _name = "RC-6x"
                _family = DeviceFamilies.RC8
                _buttonsCount = 6
                _layout = DeviceLayouts.DYNAMIC
                btnHeight = 30

                _gui.Buttons.Add(New DeviceButtonGUI(1, New Point(0, btnWithMarginsHeight * 0), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(3, New Point(0, btnWithMarginsHeight * 2), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(5, New Point(0, btnWithMarginsHeight * 3), buttonDimensions, _
                                                        "", font_Small))

                _gui.Buttons.Add(New DeviceButtonGUI(2, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 0), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(4, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 2), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(6, New Point(btnWithMarginsWidth + btnHeight, btnWithMarginsHeight * 3), buttonDimensions, _
                                                        "", font_Small))

                _gui.Margin = New Padding(50, 70, 50, 70)
                _gui.AutoDimensions()

            ElseIf Type = DeviceTypes.SL14RC Then

                ' Six buttons in a row at Y 20 with X at -20, 30, 80, 130, 180 and 230 (50 × k −
                ' 20), followed by a second group further right.
                _name = "SL-14RC"
                _family = DeviceFamilies.RC8
                _buttonsCount = 14
                _layout = DeviceLayouts.DYNAMIC
                btnHeight = 30

                _gui.Buttons.Add(New DeviceButtonGUI(1, New Point(buttonBarMarginLeft + btnWithMarginsWidth * 0 - 20, buttonBarMarginTop + 20), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(2, New Point(buttonBarMarginLeft + btnWithMarginsWidth * 1 - 20, buttonBarMarginTop + 20), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(3, New Point(buttonBarMarginLeft + btnWithMarginsWidth * 2 - 20, buttonBarMarginTop + 20), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(4, New Point(buttonBarMarginLeft + btnWithMarginsWidth * 3 - 20, buttonBarMarginTop + 20), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(5, New Point(buttonBarMarginLeft + btnWithMarginsWidth * 4 - 20, buttonBarMarginTop + 20), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(6, New Point(buttonBarMarginLeft + btnWithMarginsWidth * 5 - 20, buttonBarMarginTop + 20), buttonDimensions, _
                                                        "", font_Small))

                ' buttonBarMarginLeft becomes 230 (200 + 50 − 20) and then 440 (230 + 200 + 50 −
                ' 40). Buttons 7 to 12 therefore sit at X 390, 440, 490, 540, 640 and 690, all at
                ' Y 20.
                btnBarMarginTop = btnWithMarginsWidth
                buttonBarMarginLeft = btnWithMarginsWidth * 4 + btnBarMarginTop - 20
                buttonBarMarginLeft = buttonBarMarginLeft + (btnWithMarginsWidth * 4) + btnBarMarginTop - 40
                _gui.Buttons.Add(New DeviceButtonGUI(7, New Point(buttonBarMarginLeft - 50, buttonBarMarginTop + 20), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(8, New Point(buttonBarMarginLeft, buttonBarMarginTop + 20), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(9, New Point(buttonBarMarginLeft + 50, buttonBarMarginTop + 20), buttonDimensions, _
                                                        "", font_Small))

                _gui.Buttons.Add(New DeviceButtonGUI(10, New Point(buttonBarMarginLeft + 100, buttonBarMarginTop + 20), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(11, New Point(buttonBarMarginLeft + 200, buttonBarMarginTop + 20), buttonDimensions, _
                                                        "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(12, New Point(buttonBarMarginLeft + 250, buttonBarMarginTop + 20), buttonDimensions, _
                                                        "", font_Small))

                ' The two captioned volume buttons share X 790 and sit above and below the row, at
                ' Y -10 and 50.
                _gui.Buttons.Add(New DeviceButtonGUI(13, New Point(buttonBarMarginLeft + 350, buttonBarMarginTop + 20 - 30), buttonDimensions, _
                                                        "VOL +", font_Small))

                _gui.Buttons.Add(New DeviceButtonGUI(14, New Point(buttonBarMarginLeft + 350, buttonBarMarginTop + 20 + 30), buttonDimensions, _
                                                        "VOL -", font_Small))

                _gui.Margin = New Padding(80, 50, 80, 50)

                _gui.AutoDimensions()

                ' Ports become 2 IR, 6 RS232, 0 RS485, 1 Ethernet, 2 relay and 1 knet.
                SetPortsCount(2, 6, 0, 1, 2, 1)


            ElseIf Type = DeviceTypes.TEST Then
                ' Eight buttons are placed on two columns 80 apart and rows 50 apart, while the
                ' count is 7, so ApplyLayout builds a table for indices 1 to 7.
                _name = "TEST"
                _family = DeviceFamilies.RC7
                _buttonsCount = 7
                _layout = DeviceLayouts.DYNAMIC


                _gui.Buttons.Add(New DeviceButtonGUI(1, New Point(0, 0), buttonDimensions, "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(5, New Point(80, 0), buttonDimensions, "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(2, New Point(0, 50), buttonDimensions, "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(6, New Point(80, 50), buttonDimensions, "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(3, New Point(0, 100), buttonDimensions, "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(7, New Point(80, 100), buttonDimensions, "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(4, New Point(0, 150), buttonDimensions, "", font_Small))
                _gui.Buttons.Add(New DeviceButtonGUI(8, New Point(80, 150), buttonDimensions, "", font_Small))

                _gui.Margin = New Padding(40, 70, 40, 70)
                _gui.AutoDimensions()

            Else
                ' _type is written directly rather than through Type, so ApplyType is not
                ' re-entered. The GUI stays the empty DeviceGUI with zero margin and dimensions,
                ' and a count of 8 still gets a layout table.
                _type = DeviceTypes.UNKNOWN
                _name = "*UNKNOWN DEVICE*"
                _family = DeviceFamilies.RC8
                _buttonsCount = 8
                _layout = DeviceLayouts.UNKNOWN
            End If
            ' Must run after the branch, because it sizes the table from the _buttonsCount the
            ' branch has just set.
            ApplyLayout()
        End Sub

        Public Overrides Function ToString() As String
            Return (Name)
        End Function
    End Class

    ''' <summary>
    ''' A network address held as text, plus a port number.
    ''' </summary>
    Public Class EthernetPort
        Public ip As String
        Public port As Integer

        Public Sub New()
            ip = ""
            port = 0
        End Sub

        Public Sub New(ByVal ip As String, ByVal port As Integer)
            Me.ip = ip
            Me.port = port
        End Sub

        ''' <summary>
        ''' Copies both values, so the new object changes independently of copyFrom.
        ''' </summary>
        Public Sub New(ByVal copyFrom As EthernetPort)
            ip = copyFrom.ip
            port = copyFrom.port
        End Sub


        ''' <summary>
        ''' Returns the dot-separated part at index 0..3 as an Integer. An index outside that range,
        ''' an empty ip or fewer than four parts gives 0, and a non-numeric part makes CInt raise
        ''' InvalidCastException.
        ''' </summary>
        Public Function GetRangeX(ByVal index As Integer) As Integer
            If index < 0 Or index > 3 Then
                Return (0)
            End If

            If String.IsNullOrEmpty(ip) Then
                Return (0)
            End If

            ' The split is limited to four parts, so anything after the third dot stays inside the
            ' last part.
            Dim ipParts() As String = ip.Split(New Char() {"."c}, 4)
            If ipParts Is Nothing OrElse ipParts.Length < 4 Then
                Return (0)
            End If

            Return (CInt(ipParts(index)))
        End Function

        ''' <summary>
        ''' GetRangeA through GetRangeD are shortcuts for parts 0 to 3.
        ''' </summary>
        Public Function GetRangeA() As Integer
            Return (GetRangeX(0))
        End Function

        Public Function GetRangeB() As Integer
            Return (GetRangeX(1))
        End Function

        Public Function GetRangeC() As Integer
            Return (GetRangeX(2))
        End Function

        Public Function GetRangeD() As Integer
            Return (GetRangeX(3))
        End Function

        ''' <summary>
        ''' Empty means port 0 together with an ip that is Nothing, empty or the all-zero address.
        ''' VB string equality treats Nothing as an empty string, so the comparison does not fail
        ''' when ip is Nothing.
        ''' </summary>
        Public Function IsEmpty() As Boolean
            If (String.IsNullOrEmpty(ip) Or ip = "0.0.0.0") And port = 0 Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Joins the address and port with a colon. The trailing empty string does not change the
        ''' result.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return ip & ":" & port & ""
        End Function
    End Class

    ''' <summary>
    ''' A vendor, device and revision path into the driver catalogue, stored as three strings and
    ''' resolved on demand through the Drivers singleton.
    ''' </summary>
    Public Class DriverTreeNode
        Public strVendor As String
        Public strDevice As String
        Public strRevision As String

        Public Sub New()
            Me.New("")
        End Sub

        ''' <summary>
        ''' Splits on backslash, so a path with only two parts sets the vendor and device and leaves
        ''' the revision empty. Parts after the third are ignored, and an empty input gives three
        ''' empty strings because Split returns one empty element.
        ''' </summary>
        Public Sub New(ByVal str As String)
            Dim parts() As String = Split(str, "\")

            strVendor = String.Empty
            strDevice = String.Empty
            strRevision = String.Empty
            If parts.Length >= 1 Then
                strVendor = parts(0)
            End If
            If parts.Length >= 2 Then
                strDevice = parts(1)
            End If
            If parts.Length >= 3 Then
                strRevision = parts(2)
            End If
        End Sub

        ''' <summary>
        ''' Joins the parts with a backslash surrounded by spaces and stops at the first empty part.
        ''' This separator differs from the bare backslash the constructor splits on.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim str As String = String.Empty

            If Not String.IsNullOrEmpty(strVendor) Then
                str = str + strVendor
                If Not String.IsNullOrEmpty(strDevice) Then
                    str = str + " \ " & strDevice
                    If Not String.IsNullOrEmpty(strRevision) Then
                        str = str + " \ " + strRevision
                    End If
                End If
            End If

            Return (str)
        End Function

        ''' <summary>
        ''' Searches the vendors from the Drivers singleton with =. This is an exact comparison,
        ''' unlike the ToLower matching used while the catalogue is built.
        ''' </summary>
        Public Function GetVendor() As Vendor
            For Each vnd As Vendor In Drivers.GetInstance.GetVendors
                If vnd.GetName = strVendor Then
                    Return (vnd)
                End If
            Next

            Return (Nothing)
        End Function

        ''' <summary>
        ''' Resolves the vendor first, and Nothing at any level gives Nothing. GetDevices sorts that
        ''' vendor's list in place as a side effect.
        ''' </summary>
        Public Function GetDevice() As Device
            Dim vnd As Vendor = GetVendor()
            If vnd Is Nothing Then
                Return (Nothing)
            End If

            For Each dev As Device In vnd.GetDevices
                If dev.GetName = strDevice Then
                    Return (dev)
                End If
            Next

            Return (Nothing)
        End Function

        ''' <summary>
        ''' GetRevisions sorts the device's list newest first as a side effect before the name
        ''' search.
        ''' </summary>
        Public Function GetRevision() As Revision
            Dim dev As Device = GetDevice()
            If dev Is Nothing Then
                Return (Nothing)
            End If

            For Each rev As Revision In dev.GetRevisions
                If rev.GetName = strRevision Then
                    Return (rev)
                End If
            Next

            Return (Nothing)
        End Function

        ''' <summary>
        ''' Ignores strRevision and returns the revision with the newest CreationDate, or Nothing
        ''' when the device has none.
        ''' </summary>
        Public Function GetLatestRevision() As Revision
            Dim dev As Device = GetDevice()
            If dev Is Nothing Then
                Return (Nothing)
            End If

            Return (dev.GetLatestRevision)
        End Function
    End Class

    ''' <summary>
    ''' A record of one connection: the method used, address, port, serial port and connection time.
    ''' </summary>
    Public Class Connections
        Private _protocolType As CommunicationMethods
        Private _ip As String
        Private _mac As String
        Private _msk As String
        Private _port As Integer
        Private _serialPort As Integer
        Private _connectionTime As Date

        Public Property ProtocolType() As CommunicationMethods
            Get
                Return (_protocolType)
            End Get
            Set(ByVal Value As CommunicationMethods)
                _protocolType = Value
            End Set
        End Property

        Public Property IP() As String
            Get
                Return (_ip)
            End Get
            Set(ByVal Value As String)
                _ip = Value
            End Set
        End Property

        Public Property Port() As Integer
            Get
                Return (_port)
            End Get
            Set(ByVal Value As Integer)
                _port = Value
            End Set
        End Property

        Public Property SerialPort() As Integer
            Get
                Return (_serialPort)
            End Get
            Set(ByVal Value As Integer)
                _serialPort = Value
            End Set
        End Property

        Public Property ConnectionTime() As Date
            Get
                Return (_connectionTime)
            End Get
            Set(ByVal Value As Date)
                _connectionTime = Value
            End Set
        End Property

        ''' <summary>
        ''' The copy carries the five values exposed through properties. _ip and _protocolType are
        ''' written through their fields with the same effect, and _mac and _msk stay unset in the
        ''' copy.
        ''' </summary>
        Public Function CopyMe() As Globals.Connections
            Dim newCopy As New Globals.Connections
            newCopy._ip = Me.IP
            newCopy.Port = Me.Port
            newCopy.SerialPort = Me.SerialPort
            newCopy.ConnectionTime = Me.ConnectionTime
            newCopy._protocolType = Me.ProtocolType
            Return newCopy
        End Function
    End Class

    ''' <summary>
    ''' One status query in a driver revision: the command text, up to five expected results, the
    ''' response format, alert thresholds and polling settings.
    ''' </summary>
    Public Class Query
        Private _queryType As QueryType
        Private _queryCommand As String
        ''' <summary>
        ''' Fixed at five elements, indices 0 to 4. ExceptedResult is a structure, so the
        ''' constructors change the array elements in place.
        ''' </summary>
        Private _queryExceptedResult(4) As ExceptedResult
        Private _queryFormat As New QueryFormat
        Private _queryName As String
        ' Written and read once, under the Alerts property.
        <XmlIgnore()> _
        Public _alerts As List(Of Alerts)
        Public _queryExpectedResultKdrString As String
        Public _queryGeneralSettingsKdrString As String
        Public _isAlertsEnabled As Boolean = False
        Public _maxLampHour As String = ""
        ''' <summary>
        ''' Shared by every Query, so changing either value changes it for all queries. They start
        ''' as the text 30 and 5 converted from the constants.
        ''' </summary>
        Public Shared _polingTime As String = POOLING_INTERVAL
        Public Shared _timeOut As String = QUERY_TIME_OUT

        ''' <summary>
        ''' Each of the five expected results gets an empty command string and a new CommandStatus,
        ''' which is OK. _statusKey stays Nothing, and Alerts starts as an empty list.
        ''' </summary>
        Public Sub New()
            _queryType = QueryType.OTHER
            _queryName = ""
            _queryFormat = New QueryFormat
            _queryCommand = ""
            _queryExceptedResult(0)._commandString = ""
            _queryExceptedResult(0)._CommandStatus = New CommandStatus()
            _queryExceptedResult(1)._commandString = ""
            _queryExceptedResult(1)._CommandStatus = New CommandStatus()
            _queryExceptedResult(2)._commandString = ""
            _queryExceptedResult(2)._CommandStatus = New CommandStatus()
            _queryExceptedResult(3)._commandString = ""
            _queryExceptedResult(3)._CommandStatus = New CommandStatus()
            _queryExceptedResult(4)._commandString = ""
            _queryExceptedResult(4)._CommandStatus = New CommandStatus()
            _alerts = New List(Of Alerts)
        End Sub

        ''' <summary>
        ''' The same initialisation as the parameterless constructor, with the name and type taken
        ''' from the arguments.
        ''' </summary>
        Public Sub New(ByVal QueryName As String, ByVal QueryType As QueryType)
            _queryType = QueryType
            _queryName = QueryName
            _queryFormat = New QueryFormat
            _queryCommand = ""
            _queryExceptedResult(0)._commandString = ""
            _queryExceptedResult(0)._CommandStatus = New CommandStatus()
            _queryExceptedResult(1)._commandString = ""
            _queryExceptedResult(1)._CommandStatus = New CommandStatus()
            _queryExceptedResult(2)._commandString = ""
            _queryExceptedResult(2)._CommandStatus = New CommandStatus()
            _queryExceptedResult(3)._commandString = ""
            _queryExceptedResult(3)._CommandStatus = New CommandStatus()
            _queryExceptedResult(4)._commandString = ""
            _queryExceptedResult(4)._CommandStatus = New CommandStatus()
            _alerts = New List(Of Alerts)
        End Sub

        Public Overrides Function ToString() As String
            Return (_queryName)
        End Function

        Public Property QueryType() As QueryType
            Get
                Return (_queryType)
            End Get
            Set(ByVal Value As QueryType)
                _queryType = Value
            End Set
        End Property

        Public Property QueryCommand() As String
            Get
                Return (_queryCommand)
            End Get
            Set(ByVal Value As String)
                _queryCommand = Value
            End Set
        End Property

        Public Property Alerts() As List(Of Alerts)
            Get
                Return (_alerts)
            End Get
            Set(ByVal Value As List(Of Alerts))
                _alerts = Value
            End Set
        End Property

        Public Property QueryExceptedResult() As ExceptedResult()
            Get
                Return (_queryExceptedResult)
            End Get
            Set(ByVal Value As ExceptedResult())
                _queryExceptedResult = Value
            End Set
        End Property


        Public Property QueryFormat() As QueryFormat
            Get
                Return (_queryFormat)
            End Get
            Set(ByVal Value As QueryFormat)
                _queryFormat = Value
            End Set
        End Property

        Public Property QueryName() As String
            Get
                Return (_queryName)
            End Get
            Set(ByVal Value As String)
                _queryName = Value
            End Set
        End Property

        ''' <summary>
        ''' Builds script lines that register alerts for a port. POWER gives one Register_Alert_Str
        ''' line. The port name is inserted without quotes, and a Nothing query returns Nothing.
        ''' </summary>
        Public Shared Function RegisterAlertScript(ByVal query As Globals.Query, ByVal curPortName As String) As String
            If query Is Nothing Then
                Return Nothing
            End If
            Select Case query.QueryType
                Case QueryType.POWER
                    Return "Register_Alert_Str(" & curPortName & ",""POWER_STATUS"",""*"")" & vbNewLine
                Case QueryType.LAMP_HOUR
                    ' LAMP_HOUR needs at least two alerts and uses only the first two: OK runs
                    ' from * to alert 0, WARNING from alert 0 to alert 1, and ERROR from alert 1
                    ' to *. With thresholds 1000 and 1500 the three ranges are *..1000, 1000..1500
                    ' and 1500..*.
                    If Not query.Alerts Is Nothing Then
                        If query.Alerts.Count > 1 Then
                            Return "Register_Alert_Int(" & curPortName & ",""LAMP_HOURS"",""OK"",""*"",""" & (query.Alerts(0))._value & """)" & vbNewLine &
                                  "Register_Alert_Int(" & curPortName & ",""LAMP_HOURS"",""WARNING"",""" & (query.Alerts(0))._value & """,""" & (query.Alerts(1))._value & """)" & vbNewLine &
                                  "Register_Alert_Int(" & curPortName & ",""LAMP_HOURS"",""ERROR"",""" & (query.Alerts(1))._value & """,""*"")" & vbNewLine
                        End If
                    End If
            End Select
            ' Reached for OTHER queries and for LAMP_HOUR queries with fewer than two alerts, so
            ' callers must accept Nothing.
            Return Nothing
        End Function
    End Class

    ''' <summary>
    ''' Describes how an answer is extracted from a response: start position, how it ends, encoding,
    ''' byte order, units and a bit number.
    ''' </summary>
    Public Class QueryFormat
        Private _begin As Integer
        Private _stopF As StopFiled
        Private _stopValue As String
        Private _answerFormat As AnswerFormat
        Private _endianType As EndainType
        Private _responseUnits As ResponseUnits
        Public _kdrString As String
        Public _bitNum As String

        ''' <summary>
        ''' The defaults read from position 0 to the end of the response as ASCII, big-endian, with
        ''' no units and bit 0. _kdrString is left Nothing.
        ''' </summary>
        Public Sub New()
            _begin = 0
            _stopF = StopFiled.END_OF_RES
            ' The Integer 0 is stored in a String field, so StopValue starts as the text 0.
            _stopValue = 0
            _answerFormat = AnswerFormat.ASCII
            _endianType = EndainType.BIG_ENDIAN
            _responseUnits = ResponseUnits.NONE
            _bitNum = "0"
        End Sub

        Public Property Begin() As Integer
            Get
                Return (_begin)
            End Get
            Set(ByVal Value As Integer)
                _begin = Value
            End Set
        End Property


        Public Property StopF() As StopFiled
            Get
                Return (_stopF)
            End Get
            Set(ByVal Value As StopFiled)
                _stopF = Value
            End Set
        End Property

        Public Property StopValue() As String
            Get
                Return (_stopValue)
            End Get
            Set(ByVal Value As String)
                _stopValue = Value
            End Set
        End Property

        Public Property AnswerFormat() As AnswerFormat
            Get
                Return (_answerFormat)
            End Get
            Set(ByVal Value As AnswerFormat)
                _answerFormat = Value
            End Set
        End Property

        Public Property EndianType() As EndainType
            Get
                Return (_endianType)
            End Get
            Set(ByVal Value As EndainType)
                _endianType = Value
            End Set
        End Property

        Public Property ResponseUnits() As ResponseUnits
            Get
                Return (_responseUnits)
            End Get
            Set(ByVal Value As ResponseUnits)
                _responseUnits = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Wraps a Status value, defaulting to OK, and converts it to and from text.
    ''' </summary>
    Public Class CommandStatus
        Public _status As Status

        Public Sub New()
            _status = Status.OK
        End Sub

        Public Sub New(ByVal Status As Status)
            _status = Status
        End Sub

        ''' <summary>
        ''' Recognises only these four spellings. Any other text leaves _status at its default of 0,
        ''' which is Status.OK.
        ''' </summary>
        Public Sub New(ByVal Status As String)

            Select Case Status
                Case "ERROR"
                    _status = Globals.Status.ERR
                Case "NOTICE"
                    _status = Globals.Status.NOTICE
                Case "OK"
                    _status = Globals.Status.OK
                Case "WARNING"
                    _status = Globals.Status.WARNING
            End Select
        End Sub

        ''' <summary>
        ''' Returns the same upper-case words the string constructor accepts, so ERR round-trips
        ''' through ERROR.
        ''' </summary>
        Public Function ShortName() As String
            Select Case _status
                Case Status.ERR
                    Return "ERROR"
                Case Status.NOTICE
                    Return "NOTICE"
                Case Status.OK
                    Return "OK"
                Case Status.WARNING
                    Return "WARNING"
                Case Else
                    Return "Ok"
            End Select
        End Function

        ''' <summary>
        ''' Title-case text for display. Case Else is reached only by a value outside the four
        ''' Status members.
        ''' </summary>
        Public Overrides Function ToString() As String
            Select Case _status
                Case Status.ERR
                    Return "Error"
                Case Status.NOTICE
                    Return "Notice"
                Case Status.OK
                    Return "Ok"
                Case Status.WARNING
                    Return "Warning"
                Case Else
                    Return "Ok"
            End Select
        End Function
    End Class

    ''' <summary>
    ''' One alert threshold: a severity and a value held as text. RegisterAlertScript reads only
    ''' _value.
    ''' </summary>
    Public Structure Alerts
        Public _sevirity As AlertsSevirity
        Public _value As String
    End Structure

    Public Enum AlertsSevirity
        WARNING
        CRITICAL
        ERR
    End Enum
    Public Enum EndainType
        BIG_ENDIAN
        LITTLE_ENDIAN
    End Enum
    Public Enum QueryType
        POWER
        LAMP_HOUR
        OTHER
    End Enum

    Public Enum StopFiled
        END_OF_RES
        BY_CHAR
        BY_LENGTH
    End Enum

    Public Enum ResponseUnits
        HOUR
        MINUTES
        SECONDS
        USE_LOOKUP_TABLE
        NONE
    End Enum

    Public Enum AnswerFormat
        BINARY
        ASCII
        HEX
        BIT
    End Enum

    ''' <summary>
    ''' One expected result of a query: the status it maps to, a key and the response text that
    ''' triggers it.
    ''' </summary>
    Public Structure ExceptedResult
        Public _CommandStatus As CommandStatus
        Public _statusKey As String
        Public _commandString As String
    End Structure

    Public Enum Status
        OK
        WARNING
        ERR
        NOTICE
    End Enum

    ''' <summary>
    ''' One parsed driver record. A Nothing Device, Revision or Commands makes the matching Add
    ''' method in Vendor, Device or Revision return without change.
    ''' </summary>
    Public Structure DriverFile
        Public Vendor As String
        Public Device As String
        Public Revision As String
        Public RevisionDate As Date
        Public Commands As List(Of Command)
        Public SerParams As SerialParams
        Public Queries As List(Of Query)
        Public PowerOn As String
        Public PowerOff As String
        Public Groups As List(Of String)
    End Structure

    Public Enum FileTypes
        PORT_DEF
        KDR
        MAIN_SCRIPT
        MACRO_SCHEDULER
    End Enum

    Public Enum SerialPorts
        COM1
        COM2
        COM3
        COM4
        COM5
    End Enum
    ''' <summary>
    ''' Each member's value equals its baud rate, so a cast to Integer gives the rate directly.
    ''' </summary>
    Public Enum SerialBaudRates
        Baud_1200 = 1200
        Baud_2400 = 2400
        Baud_4800 = 4800
        Baud_9600 = 9600
        Baud_19200 = 19200
        Baud_38400 = 38400
        Baud_57600 = 57600
        Baud_115200 = 115200
    End Enum
    Public Enum SerialDataBits
        DataBits_7 = 7
        DataBits_8 = 8
        DataBits_9 = 9
    End Enum
    Public Enum SerialParities
        None
        Odd
        Even
    End Enum
    Public Enum SerialStopBits
        StopBits_1 = 1
        StopBits_2 = 2
    End Enum
    ''' <summary>
    ''' GetLangString has a culture name for every member except Thai.
    ''' </summary>
    Public Enum Language
        English
        German
        French
        Spanish
        Portuguese
        Italian
        Thai
        Chinese
        Japanese
        Russian
    End Enum
    ''' <summary>
    ''' Members are numbered from 0, so a default value is No_Communication.
    ''' </summary>
    Public Enum CommunicationMethods
        No_Communication
        Ethernet_UDP
        Serial_COM
        Serial_USB
    End Enum
    Public Enum PortTypes
        GENERIC
        SERIAL
        RELAY
        ETH
        IR
    End Enum
    ''' <summary>
    ''' Values come in blocks: RS232_1 is 16 and the following names count up to RS485 at 22. Relays
    ''' run 32 to 37, Ethernet 48 to 52 and IR 64 to 67, and INNER_1 is 80 with the rest continuing
    ''' to IGNORE_BUTTON at 88. PortMap names and the prefix tests rely on these member names.
    ''' </summary>
    Public Enum Ports
        None = 0
        RS232_1 = 16
        RS232_2
        RS232_3
        RS232_4
        RS232_5
        RS232_6
        RS485
        RELAY_1 = 32
        RELAY_2
        RELAY_3
        RELAY_4
        RELAY_5
        RELAY_6
        ETH_1 = 48
        ETH_2
        ETH_3
        ETH_4
        ETH_5
        IR_1 = 64
        IR_2
        IR_3
        IR_4
        INNER_1 = 80
        SWITCHER
        POWER_AMP
        KEYPAD_LCD_1
        KEYPAD_LCD_2
        BUTTON_COLOR
        LIGHT
        LOCK_PANEL
        IGNORE_BUTTON
    End Enum
    Public Enum ListViewMode
        EDIT
        READ
    End Enum
    Public Enum MacroTypes
        BUTTON
        STARTUP
        INACTIVITY
        SCHEDULING
        ALL_ON
        ALL_OFF
        CUSTOM1
        CUSTOM2
        CUSTOM3
        CUSTOM4
        CUSTOM5
        DIGITAL_IN
        LCT_SWITCH
        GET1
        SET1
        MONITOR_EVENT1
    End Enum

    Public Enum CommandTypes
        UNDEFINED
        SERIAL
        IR
        RELAY
        USER
    End Enum

    ''' <summary>
    ''' The numbers run from UNDEFINED 0 to MACRO_TOGGLE_PRESS_RELEASE 4, and ButtonModeOption.Value
    ''' exposes them.
    ''' </summary>
    Public Enum ButtonModes
        UNDEFINED
        MACRO_ON_RELEASE
        MACRO_ON_HOLD
        MACRO_TOGGLE_STATES
        MACRO_TOGGLE_PRESS_RELEASE
    End Enum

    Public Enum DigitalEvents
        HIGH_TO_LOW
        LOW_TO_HIGH
    End Enum

    Public Enum BytesDisplayFormats
        BYTES_DISPLAY_HEX
        BYTES_DISPLAY_DECIMAL
        BYTES_DISPLAY_STRING
    End Enum

    ''' <summary>
    ''' Member names must match the strings built by GetTypeByDeviceFactorySettings, which parses
    ''' them by name. A member that is renamed is no longer recognised there.
    ''' </summary>
    Public Enum DeviceTypes
        UNKNOWN
        TEST
        RC2
        RC2C
        RC52
        RC2_PL18
        RC6
        RC6E
        RC6P
        RC6IR
        RC6IRE
        RC6IRP
        RC8
        RC8E
        RC8P
        RC8IR
        RC8IRE
        RC8IRP
        VP23RC
        RC600
        RC600IR
        RC800
        RC800IR
        RC22
        RC24
        RC6x
        RC62
        RC63D
        RC6263
        RC6263E
        WP500
        RC64
        RC82
        RC84
        RC84E
        RC7B
        RC7RL
        RC7LC
        SV551
        SV551_E
        SV552
        SV552_E
        SL1
        SL1_E
        SL12
        SL12_E
        SL14RC
        SV551_E_PLUS
        RC6263_E_PLUS
        SL1_E_PLUS
        SL12_E_PLUS

    End Enum

    Public Structure SerialPort
        Public Name As String
        Public Parameters As SerialParams
    End Structure

    Public Enum DeviceAvailabilities
        AVAILABLE
        UPDATING_STATUS
        NOT_AVAILABLE
    End Enum

    ''' <summary>
    ''' None is 0, so a default value means no branching.
    ''' </summary>
    Public Enum BranchCases
        None = 0
        No_Response
        Response_Mismatch
    End Enum
    Public Enum BranchAction
        None = 0
        Blink_Led
        Stop_Macro
        Exit_Macro = 3 ' flash led and exit macro (Blink_Led Or Stop_Macro)
    End Enum
    ''' <summary>
    ''' IsMappable treats the VP23RC family differently, and IsDevicePortValid accepts INNER ports
    ''' only for the RC84 family.
    ''' </summary>
    Public Enum DeviceFamilies
        RC8
        RC63
        RC62
        RC53
        RC2
        VP23RC
        RC800
        RC84
        RC7
    End Enum

    ''' <summary>
    ''' ApplyType assigns only DYNAMIC, or UNKNOWN for an unknown type.
    ''' </summary>
    Public Enum DeviceLayouts
        VERTICAL_6
        VERTICAL_6_REVERSE
        VERTICAL_8
        VERTICAL_8_REVERSE
        HORIZONTAL_6_REVERSE
        HORIZONTAL_8_REVERSE
        HORIZONTAL_24
        VERTICAL_8_SP_17
        VERTICAL_SP_17
        VERTICAL_7
        VERTICAL_6_SIMPLE
        VERTICAL_10
        VERTICAL_16
        HORIZONTAL_16
        DYNAMIC
        UNKNOWN
    End Enum

    Public MacroSchedulerTxtFile As String
    Public AdminPass As String = ""
    ''' <summary>
    ''' Seventeen fixed captions, in this order.
    ''' </summary>
    Public TransportControlLabels() As String = {"Source 1", "Source 2", "Source 3", "Source 4", _
                                                 "Power", "Enter", "Title", "Menu", _
                                                 "Rew", "Play", "Stop", "Pause", "Fwd", _
                                                 "UP", "LEFT", "RIGHT", "DOWN"}
    ''' <summary>
    ''' Each group's base is the first Ports value of its block: serial from 16 covering RS232_1 to
    ''' RS232_3, relays from 32 covering 4, Ethernet from 48 covering 5, and IR from 64 covering 3.
    ''' </summary>
    Public portGroups() As PortGroup = { _
        New PortGroup(PortTypes.SERIAL, 16, 3), _
        New PortGroup(PortTypes.RELAY, 32, 4), _
        New PortGroup(PortTypes.ETH, 48, 5), _
        New PortGroup(PortTypes.IR, 64, 3) _
    }


    ''' <summary>
    ''' Scales each channel by pct and clamps it to 0..255. For example, 200,100,50 with 1.5 gives
    ''' 255,150,75, and with 0.5 gives 100,50,25. Alpha is not carried over, so the result is
    ''' opaque.
    ''' </summary>
    Public Function GetColorRelativePCT(ByVal c As Color, ByVal pct As Single) As Color
        Dim R As Integer = CInt(c.R * pct)
        Dim G As Integer = CInt(c.G * pct)
        Dim B As Integer = CInt(c.B * pct)

        ' Clamping is needed because Color.FromArgb raises ArgumentException for a channel outside
        ' 0..255.
        If R < 0 Then
            R = 0
        End If
        If R > 255 Then
            R = 255
        End If
        If G < 0 Then
            G = 0
        End If
        If G > 255 Then
            G = 255
        End If
        If B < 0 Then
            B = 0
        End If
        If B > 255 Then
            B = 255
        End If
        Return (Color.FromArgb(R, G, B))
    End Function

    ''' <summary>
    ''' Adds the same amount to each channel and clamps. For example, 10,100,250 with -20 gives
    ''' 0,80,230.
    ''' </summary>
    Public Function GetColorRelativeABS(ByVal c As Color, ByVal abs As Integer) As Color
        Dim R As Integer = c.R + abs
        Dim G As Integer = c.G + abs
        Dim B As Integer = c.B + abs

        If R < 0 Then
            R = 0
        End If
        If R > 255 Then
            R = 255
        End If
        If G < 0 Then
            G = 0
        End If
        If G > 255 Then
            G = 255
        End If
        If B < 0 Then
            B = 0
        End If
        If B > 255 Then
            B = 255
        End If
        Return (Color.FromArgb(R, G, B))
    End Function

    ''' <summary>
    ''' Moves each channel toward the average of the three by (1 − pct). pct 1 leaves the color
    ''' unchanged, pct 0 gives gray, and values above 1 push channels away from the average before
    ''' clamping.
    ''' </summary>
    Public Function GetColorRelativeSaturation(ByVal c As Color, ByVal pct As Single) As Color
        ' The first channel is widened to Integer because adding three Byte values as Bytes would
        ' overflow above 255. Example: 200,100,0 averages 100, and pct 0.5 gives 150,100,50.
        Dim avg As Integer = CInt((CInt(c.R) + c.G + c.B) / 3)
        Dim R As Integer = CInt(c.R + ((avg - c.R) * (1 - pct)))
        Dim G As Integer = CInt(c.G + ((avg - c.G) * (1 - pct)))
        Dim B As Integer = CInt(c.B + ((avg - c.B) * (1 - pct)))
        If R < 0 Then
            R = 0
        End If
        If R > 255 Then
            R = 255
        End If
        If G < 0 Then
            G = 0
        End If
        If G > 255 Then
            G = 255
        End If
        If B < 0 Then
            B = 0
        End If
        If B > 255 Then
            B = 255
        End If
        Return (Color.FromArgb(R, G, B))
    End Function

    ''' <summary>
    ''' The same desaturation as GetColorRelativeSaturation, then rescaled so the strongest channel
    ''' returns to its original level. Example: 200,100,0 with pct 0.5 first gives 150,100,50, then
    ''' ratio 200/150 turns it into 200,133,67.
    ''' </summary>
    Public Function GetColorRelativeSaturationMax(ByVal c As Color, ByVal pct As Single) As Color
        Dim avg As Integer = CInt((CInt(c.R) + c.G + c.B) / 3)
        Dim R As Integer = CInt(c.R + ((avg - c.R) * (1 - pct)))
        Dim G As Integer = CInt(c.G + ((avg - c.G) * (1 - pct)))
        Dim B As Integer = CInt(c.B + ((avg - c.B) * (1 - pct)))

        ' firstMax is the largest channel of the input and secondMax the largest channel after
        ' desaturation. When channels tie, the later test assigns the same value.
        Dim firstMax As Integer
        Dim secondMax As Integer
        If c.R >= c.G And c.R >= c.B Then
            firstMax = c.R
        End If
        If c.G >= c.R And c.G >= c.B Then
            firstMax = c.G
        End If
        If c.B >= c.R And c.B >= c.G Then
            firstMax = c.B
        End If
        If R >= G And R >= B Then
            secondMax = R
        End If
        If G >= R And G >= B Then
            secondMax = G
        End If
        If B >= R And B >= G Then
            secondMax = B
        End If
        ' IIf evaluates both arguments, but / between Integers gives a Double, so a zero secondMax
        ' yields infinity or NaN without raising, and the 0 branch is chosen. A black input
        ' therefore stays black.
        Dim relMaxPct As Single = IIf(secondMax = 0, 0, firstMax / secondMax)
        R *= relMaxPct
        G *= relMaxPct
        B *= relMaxPct

        If R < 0 Then
            R = 0
        End If
        If R > 255 Then
            R = 255
        End If
        If G < 0 Then
            G = 0
        End If
        If G > 255 Then
            G = 255
        End If
        If B < 0 Then
            B = 0
        End If
        If B > 255 Then
            B = 255
        End If
        Return (Color.FromArgb(R, G, B))
    End Function

    ''' <summary>
    ''' The high part before the dot and the low byte after it. For example, 258 gives 1.2, because
    ''' 258 \ 256 is 1 and 258 Mod 256 is 2.
    ''' </summary>
    Public Function GetFirmwareVersionString(ByVal firmwareVersion As Long) As String
        Return (CStr(firmwareVersion \ 256) & "." & CStr(firmwareVersion Mod 256))
    End Function

    ''' <summary>
    ''' Returns the Ports names grouped as None, IR, RS, RELAY, ETH and INNER, followed by all
    ''' remaining names. Enum.GetNames lists names by value, so each group keeps the enum's order.
    ''' </summary>
    Public Function GetPortNamesSorted() As Array
        Dim portArray() As String = [Enum].GetNames(GetType(Ports))

        Dim portsList As List(Of String) = New List(Of String)(portArray)
        Dim portsArraySorted() As String = {}
        Dim i, j, k, l, m, n, o As Integer
        For i = 0 To portsList.Count - 1
            ' Each pass appends the names with its prefix and blanks them in portsList, so later
            ' passes and the final catch-all skip them. The array grows by one element each time
            ' through ReDim Preserve.
            If portsList(i).StartsWith("None") Then
                ReDim Preserve portsArraySorted(portsArraySorted.Length())
                portsArraySorted(portsArraySorted.Length() - 1) = portsList(i)
                portsList(i) = String.Empty
            End If
        Next
        For j = 0 To portsList.Count - 1
            If portsList(j).StartsWith("IR") Then
                ReDim Preserve portsArraySorted(portsArraySorted.Length())
                portsArraySorted(portsArraySorted.Length() - 1) = portsList(j)
                portsList(j) = String.Empty
            End If
        Next
        For k = 0 To portsList.Count - 1
            If portsList(k).StartsWith("RS") Then
                ReDim Preserve portsArraySorted(portsArraySorted.Length())
                portsArraySorted(portsArraySorted.Length() - 1) = portsList(k)
                portsList(k) = String.Empty
            End If
        Next
        For l = 0 To portsList.Count - 1
            If portsList(l).StartsWith("RELAY") Then
                ReDim Preserve portsArraySorted(portsArraySorted.Length())
                portsArraySorted(portsArraySorted.Length() - 1) = portsList(l)
                portsList(l) = String.Empty
            End If
        Next
        For m = 0 To portsList.Count - 1
            If portsList(m).StartsWith("ETH") Then
                ReDim Preserve portsArraySorted(portsArraySorted.Length())
                portsArraySorted(portsArraySorted.Length() - 1) = portsList(m)
                portsList(m) = String.Empty
            End If
        Next
        For n = 0 To portsList.Count - 1
            If portsList(n).StartsWith("INNER") Then
                ReDim Preserve portsArraySorted(portsArraySorted.Length())
                portsArraySorted(portsArraySorted.Length() - 1) = portsList(n)
                portsList(n) = String.Empty
            End If
        Next
        ' Whatever is still non-empty is appended last: SWITCHER, POWER_AMP, KEYPAD_LCD_1,
        ' KEYPAD_LCD_2, BUTTON_COLOR, LIGHT, LOCK_PANEL and IGNORE_BUTTON.
        For o = 0 To portsList.Count - 1
            If Not String.IsNullOrEmpty(portsList(o)) Then
                ReDim Preserve portsArraySorted(portsArraySorted.Length())
                portsArraySorted(portsArraySorted.Length() - 1) = portsList(o)
                portsList(o) = String.Empty
            End If
        Next
        Return (portsArraySorted)
    End Function

    ''' <summary>
    ''' Builds a DeviceTypes member name from the bits of type for the given motherboard, then
    ''' parses it.
    ''' </summary>
    Public Function GetTypeByDeviceFactorySettings(ByVal motherboard As Byte, ByVal type As Byte) As DeviceTypes
        Dim typeName As String
        ' For motherboard 1, bit 1 chooses 6 or 8, IR is always added, and bits 3 and 4 add E and
        ' P. For example, type 10 (bits 1 and 3) gives RC8IRE.
        If motherboard = 1 Then
            typeName = "RC"
            If ((type \ 2) Mod 2) = 0 Then
                typeName = typeName + "6"
            Else
                typeName = typeName + "8"
            End If
            typeName = typeName + "IR"
            If ((type \ 8) Mod 2) = 1 Then
                typeName = typeName + "E"
            End If
            If ((type \ 16) Mod 2) = 1 Then
                typeName = typeName + "P"
            End If
        ElseIf motherboard = 2 Then
            ' Motherboard 2 maps to VP23RC whatever type is.
            typeName = "VP23RC"
        ElseIf motherboard = 3 Then
            ' Bit 1 chooses 600 or 800, and bit 2 adds IR. For example, type 6 gives RC800IR.
            typeName = "RC"
            If ((type \ 2) Mod 2) = 0 Then
                typeName = typeName + "600"
            Else
                typeName = typeName + "800"
            End If
            If ((type \ 4) Mod 2) = 1 Then
                typeName = typeName + "IR"
            End If
        ElseIf motherboard = 4 Then
            ' Bit 1 clear gives RC2. Bit 1 set gives RC6 or RC8 by bit 2. Bit 3 then appends 2 or
            ' 4, and bit 4 appends E. For example, type 0 gives RC22 and type 10 gives RC64.
            typeName = "RC"
            If ((type \ 2) Mod 2) = 0 Then
                typeName = typeName + "2"
            Else
                If ((type \ 4) Mod 2) = 0 Then
                    typeName = typeName + "6"
                Else
                    typeName = typeName + "8"
                End If
            End If
            If ((type \ 8) Mod 2) = 0 Then
                typeName = typeName + "2"
            Else
                typeName = typeName + "4"
            End If
            If ((type \ 16) Mod 2) = 1 Then
                typeName = typeName + "E"
            End If
        ElseIf motherboard = 5 Then
            ' The low two bits pick B, RL or LC, and bit 3 adds E. For example, type 1 gives RC7B,
            ' while type 0 leaves RC7, which is not a member and becomes UNKNOWN.
            typeName = "RC7"
            If ((type \ 1) Mod 4) = 1 Then
                typeName = typeName + "B"
            Else
                If ((type \ 1) Mod 4) = 2 Then
                    typeName = typeName + "RL"
                Else
                    If ((type \ 1) Mod 4) = 3 Then
                        typeName = typeName + "LC"
                    End If
                End If
            End If
            If ((type \ 8) Mod 2) = 1 Then
                typeName = typeName + "E"
            End If
        ElseIf type = 123 Then
            ' Checked only when the motherboard is not 1 to 5. Any other combination leaves an
            ' empty name, and parsing it fails.
            typeName = "RC"
            typeName = typeName + "6x"
        Else
            typeName = String.Empty
        End If
        ' Enum.Parse raises ArgumentException for an empty string or a name with no member, such
        ' as RC8IREP. Both cases return UNKNOWN.
        Try
            Return [Enum].Parse(GetType(DeviceTypes), typeName)
        Catch ex As ArgumentException
            Return DeviceTypes.UNKNOWN
        End Try
    End Function

    ''' <summary>
    ''' Decides whether a port may be used on a device by checking the port name against the counts
    ''' and display name set by ApplyType. A name that none of the rules reject, including None, is
    ''' valid.
    ''' </summary>
    Public Function IsDevicePortValid(ByVal props As DeviceProperties, ByVal port As PortMap) As Boolean
        ' The number after RS232_ must parse and must not exceed PortsCountRS232. For example,
        ' RS232_2 is rejected on an RC2, whose count is 1.
        If port.portName.StartsWith("RS232") Then
            Dim number As Integer
            If Integer.TryParse(port.portName.Substring("RS232_".Length), number) = False Then
                Return (False)
            End If
            If number > props.PortsCountRS232 Then
                Return (False)
            End If
        End If
        ' RS485 is rejected for the RC62 type and for every type whose enum name contains SL1,
        ' which covers the SL1 and SL12 variants.
        If port.portName.StartsWith("RS485") Then
            If props.Type = DeviceTypes.RC62 Or props.Type.ToString.Contains("SL1") Then
                Return False
            End If
        End If

        ' The relay number must not exceed PortsCountRelay, so every relay is rejected on types
        ' configured with 0 relays.
        If port.portName.StartsWith("RELAY") Then
            Dim number As Integer
            If Integer.TryParse(port.portName.Substring("RELAY_".Length), number) = False Then
                Return (False)
            End If

            If number > props.PortsCountRelay Then
                Return (False)
            End If
        End If

        ' The IR number must not exceed PortsCountIR. IR_5 is rejected explicitly whatever the
        ' count is.
        If port.portName.StartsWith("IR") Then
            Dim number As Integer
            If Integer.TryParse(port.portName.Substring("IR_".Length), number) = False Then
                Return (False)
            End If

            If number > props.PortsCountIR Then
                Return (False)
            End If

            If port.portName.StartsWith("IR_5") Then
                Return (False)
            End If
        End If

        ' A non-numeric Ethernet suffix is rejected on every device. Otherwise the number must not
        ' exceed PortsCountEthernet.
        If port.IsEthernetPort() Then
            Dim number As Integer
            If Integer.TryParse(port.portName.Substring("ETH_".Length), number) = False Then
                If props.Type = DeviceTypes.RC62 Then
                    Return (False)
                Else
                    Return (False)
                End If
            End If

            If number > props.PortsCountEthernet Then
                Return (False)
            End If
        End If

        ' ApplyType never assigns the RC84 family, so INNER ports are rejected for every type it
        ' configures.
        If port.portName.StartsWith("INNER") Then
            If Not props.Family = DeviceFamilies.RC84 Then
                Return (False)
            End If
        End If
        ' The names are matched with Contains, so RC-2 also matches RC-2C and RC-2 PL-18. The
        ' IGNORE prefix covers IGNORE_BUTTON.
        If port.portName.StartsWith("KEYPAD_LCD") Or port.portName.StartsWith("BUTTON_COLOR") Or port.portName.StartsWith("RS485") Or port.portName.StartsWith("IGNORE") Then
            If props.Name.Contains("RC-2") Or props.Name.Contains("RC-52") Then
                Return (False)
            End If
        End If
        ' Keypad LCD and RS485 ports are also rejected for the SL-14RC name.
        If port.portName.StartsWith("KEYPAD_LCD") Or port.portName.StartsWith("RS485") Then
            If props.Name.Contains("SL-14RC") Then
                Return (False)
            End If
        End If

        ' LIGHT ports are allowed only on the two names tested here.
        If port.portName.StartsWith("LIGHT") Then
            If Not props.Name.Contains("RC-52") And Not props.Name.Contains("RC-2C") Then
                Return (False)
            End If
        End If
        ' RC-6 matches every display name containing it, such as the RC-6x, RC-62/63 and SV or SL
        ' names ending in RC-6x.
        If port.portName.StartsWith("LOCK") Then
            If Not props.Name.Contains("RC-52") And Not props.Name.Contains("RC-6") And Not props.Name.Contains("SL-14RC") Then
                Return (False)
            End If
        End If

        ' Power amplifier and switcher ports need a display name containing SV. The test uses the
        ' name, not the Type.
        If port.portName.StartsWith("POWER") Then
            If Not props.Name.Contains("SV") Then
                Return (False)
            End If
        End If
        If port.portName.StartsWith("SWITCHER") Then
            If Not props.Name.Contains("SV") Then
                Return (False)
            End If
        End If

        ' A port that passes every rule above is accepted.
        Return (True)
    End Function


    ''' <summary>
    ''' Decodes the bytes as ASCII and wraps the text in double quotes. Bytes above 127 decode as ?,
    ''' Nothing returns Nothing, and an empty vector gives two quote characters.
    ''' </summary>
    Public Function BytesVectorToString(ByVal bytesVector() As Byte) As String
        If bytesVector Is Nothing Then
            Return (Nothing)
        End If

        Dim newString As String = """" & System.Text.Encoding.ASCII.GetString(bytesVector) & """"
        Return (newString)
    End Function

    ''' <summary>
    ''' Groups printable bytes into quoted runs and writes every other byte as 0xNN, all separated
    ''' by commas. For example, {72,105,13,10} gives "Hi",0x0D,0x0A. Nothing returns Nothing, and an
    ''' empty vector returns an empty string.
    ''' </summary>
    Public Function BytesVectorToMix(ByVal bytesVector() As Byte) As String
        Dim result As String = ""
        Dim tmpResult As String = ""
        Dim wasLastStr As Boolean = False

        If bytesVector Is Nothing Then
            Return (Nothing)
        End If

        For i As Integer = 0 To bytesVector.Length - 1
            tmpResult = ""
            ' The double quote, byte 34, is excluded from the printable range and written in hex,
            ' so a quoted run never contains a quote.
            If bytesVector(i) >= 32 And bytesVector(i) <= 126 And bytesVector(i) <> 34 Then
                tmpResult = (Chr(bytesVector(i)))
                If Not wasLastStr Then
                    tmpResult = """" + tmpResult
                End If
                wasLastStr = True
            Else
                ' Leaving a text run closes its quote and adds a comma before the hex byte. Every
                ' hex byte is followed by a comma, and the last one is trimmed at the end.
                tmpResult = bytesVector(i).ToString("X")
                If tmpResult.Length = 1 Then
                    tmpResult = "0" + tmpResult
                End If
                tmpResult = "0x" + tmpResult
                If wasLastStr Then
                    tmpResult = """," + tmpResult
                End If
                tmpResult = tmpResult + ","
                wasLastStr = False
            End If
            result = result + tmpResult
        Next

        ' A vector that ends in printable bytes still has an open quote, which is closed here. For
        ' example, {13,65} gives 0x0D,"A".
        If wasLastStr Then
            result = result + """"
        End If

        ' Removes the comma left after a final hex byte.
        If result.Length > 0 Then
            If result(result.Length - 1) = "," Then
                result = result.Remove(result.Length - 1)
            End If
        End If
        Return (result)
    End Function

    ''' <summary>
    ''' Writes every byte as 0x followed by two uppercase hex digits, separated by commas. For
    ''' example, {1,171} gives 0x01,0xAB.
    ''' </summary>
    Public Function BytesVectorToHex(ByVal bytesVector() As Byte) As String
        Dim result As String = ""
        Dim strByte As String

        If bytesVector Is Nothing Then
            Return (Nothing)
        End If

        For i As Integer = 0 To bytesVector.Length - 1
            strByte = bytesVector(i).ToString("X")
            If strByte.Length = 1 Then
                strByte = "0" + strByte
            End If

            result = result & "0x" & strByte & " "
        Next

        ' The trailing space is trimmed first, so replacing the remaining spaces leaves commas
        ' only between bytes.
        result = result.Trim.Replace(" ", ",")

        Return (result)
    End Function

    ''' <summary>
    ''' {1,171} gives 1,171. Empty input gives an empty string.
    ''' </summary>
    Public Function BytesVectorToDecimal(ByVal bytesVector() As Byte) As String
        Dim result As String = ""
        Dim strByte As String

        ' A Nothing vector returns Nothing rather than an empty string.
        If bytesVector Is Nothing Then
            Return (Nothing)
        End If

        For i As Integer = 0 To bytesVector.Length - 1
            strByte = bytesVector(i).ToString
            result = result + strByte & " "
        Next

        result = result.Trim.Replace(" ", ",")

        Return (result)
    End Function

    ''' <summary>
    ''' Returns the first entry of portGroups with the requested type.
    ''' </summary>
    Public Function GetPortGroup(ByVal type As PortTypes) As PortGroup
        For i As Integer = 0 To portGroups.Length - 1
            If portGroups(i).type = type Then
                Return (portGroups(i))
            End If
        Next

        ' When no group matches, the default structure is returned: type GENERIC (0), base 0 and
        ' count 0. A count of 0 tells callers that no group was found.
        Dim noGroup As PortGroup
        Return (noGroup)
    End Function

    ''' <summary>
    ''' Two Nothing vectors are equal, and one Nothing vector against a real one is not. Otherwise
    ''' lengths and then each byte are compared. The ByRef arguments are only read.
    ''' </summary>
    Public Function CompareByteVectors(ByRef vector1() As Byte, ByRef vector2() As Byte) As Boolean
        If vector1 Is Nothing Or vector2 Is Nothing Then
            If vector1 Is Nothing And vector2 Is Nothing Then
                Return (True)
            End If

            Return (False)
        End If

        If vector1.Length <> vector2.Length Then
            Return (False)
        End If

        Dim i As Integer
        For i = 0 To vector1.Length - 1
            If vector1(i) <> vector2(i) Then
                Return (False)
            End If
        Next

        Return (True)
    End Function

End Module
