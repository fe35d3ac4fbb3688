' Keeps the program's settings in one shared Settings object and stores it as an XML file. The
' shared entry points GetInstance, Save and Load each call InitSingleton first, so a default
' object exists before it is read or written. Load swaps in a freshly deserialized object, so
' references taken earlier from GetInstance still point to the replaced one. The nested
' WindowSettings and ApplicationSettings objects are written into the same XML document. Unknown
' XML content is reported in message boxes while loading goes on.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Threading
Imports System.Xml.Serialization
Imports System.IO

Public Class Settings

    ''' <summary>
    ''' The mutex makes the Nothing check and the construction one step, so callers on different
    ''' threads cannot each build their own instance.
    ''' </summary>
    Private Shared Sub InitSingleton()
        _mu.WaitOne()
        Try
            If _singleton Is Nothing Then _singleton = New Settings()
        Finally
            _mu.ReleaseMutex()
        End Try
    End Sub


    Private Shared _singleton As Settings

    ''' <summary>
    ''' Used only by InitSingleton to guard that first creation.
    ''' </summary>
    Private Shared _mu As New Mutex()

    Public Shared Function GetInstance() As Settings
        InitSingleton()
        Return _singleton
    End Function

    Public expertMode As Integer = 0
    Public discoverTimeout As Integer = 2
    ' Where Device > Discover sends its query: the broadcast address by default, 127.0.0.1 for a local unit.
    Public discoverAddress As String = "255.255.255.255"
    Public discoverPort As Integer = Globals.UDP_DEFAULT_PORT
    Public window As New WindowSettings()
    Public application As New ApplicationSettings()
    Public lastIP As String = "0.0.0.0"
    ' Stores last connection details information (ip address, tcp port, connection type)
    Public lastConnection As New ConnectionDetails   '' last connection details
    Public LastUdpLocalPort As Integer = 0          '' Local UDP port from last connection


    '-----------------------------------------------------------------------
    Public Class WindowSettings
        Public _state As FormWindowState
        Public _location As Point
        Public _size As Size = New Size(1025, 977)  ' the designer's client size plus the frame, until a size is saved

        ''' <summary>
        ''' Clamps negative coordinates and sizes up to 0 and leaves other values as they are; for
        ''' example, a location of (-8, -8) becomes (0, 0).
        ''' </summary>
        Public Sub Normalize()
            If _location.X < 0 Then
                _location.X = 0
            End If
            If _location.Y < 0 Then
                _location.Y = 0
            End If
            If _size.Width < 0 Then
                _size.Width = 0
            End If
            If _size.Height < 0 Then
                _size.Height = 0
            End If
        End Sub
    End Class

    '-----------------------------------------------------------------------
    Public Class ApplicationSettings
        Public _showDelay As Boolean = True
        Public _showButtonLighting As Boolean = False
        Public _showResponseQuerying As Boolean = False
        Public _showUsbDriverMsg As Boolean = True
        Public _setDateAndTime As Boolean = True
    End Class

    '-----------------------------------------------------------------------
    Public Function GetExpertMode() As Integer
        Return expertMode
    End Function

    '-----------------------------------------------------------------------
    Public Sub SetLastConnection(ByVal connection As ConnectionDetails)
        lastConnection = connection
    End Sub


    '-----------------------------------------------------------------------
    Public Function GetLastConnection() As ConnectionDetails
        Return lastConnection
    End Function

    '-----------------------------------------------------------------------
    Public Shared Sub Save(ByVal settingsFileName As String)
        ' Ensures there is an object to serialize even if Load never ran, so the defaults get
        ' written.
        InitSingleton()
        Dim writer As StreamWriter = Nothing
        Try
            ' XmlSerializer writes the public fields and properties, which is how all the public
            ' fields above reach the file.
            Dim serializer As New XmlSerializer(GetType(Settings))
            ' StreamWriter overwrites any existing file with this name.
            writer = New StreamWriter(settingsFileName)
            serializer.Serialize(writer, _singleton)
        Catch ex As Exception
            ' The error is only shown, not rethrown, so the caller cannot tell that saving failed.
            MsgBox("Settings.Save failed:" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Closing in Finally releases the file even when serialization throws.
            If writer IsNot Nothing Then writer.Close()
        End Try
    End Sub

    '-----------------------------------------------------------------------
    Public Shared Function Load(ByVal settingsFileName As String) As Boolean
        InitSingleton()
        Dim serializer As New XmlSerializer(GetType(Settings))
        ' These handlers report elements or attributes that have no matching member, and
        ' deserialization continues past them.
        AddHandler serializer.UnknownNode, AddressOf serializer_UnknownNode
        AddHandler serializer.UnknownAttribute, AddressOf serializer_UnknownAttribute
        Dim retVal As Boolean = False
        Dim reader As FileStream = Nothing
        Try
            ' FileMode.Open throws FileNotFoundException for a missing file, which is handled
            ' silently below.
            reader = New FileStream(settingsFileName, FileMode.Open)
            ' Only a successful parse replaces the instance; after any failure the previous or
            ' default object stays in place.
            _singleton = DirectCast(serializer.Deserialize(reader), Settings)
            reader.Close()
            retVal = True
        Catch ex As FileNotFoundException
            'Just catch it, means there is no default file yet
        Catch ex As Exception
            MsgBox("Settings.Load failed:" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not reader Is Nothing Then reader.Close()
        End Try
        ' After Load, whatever the file contained, GetLastConnection does not return Nothing.
        If _singleton.lastConnection Is Nothing Then _singleton.lastConnection = New ConnectionDetails
        ' True only when the file was opened and parsed; a missing file and any error both give
        ' False.
        Return retVal
    End Function

    '-----------------------------------------------------------------------
    Public Shared Function LoadDefault() As Boolean
        ' The current file name is preferred and the older one is the fallback; when neither
        ' exists the settings already in memory are kept and False is returned.
        If System.IO.File.Exists(frmMain.defaultSettingsFileName) Then
            Return Load(frmMain.defaultSettingsFileName)
        ElseIf System.IO.File.Exists(frmMain.defaultSettingsFileNameOld) Then
            Return Load(frmMain.defaultSettingsFileNameOld)
        Else

            Return False
        End If
    End Function


    '-----------------------------------------------------------------------
    Private Shared Sub serializer_UnknownNode(ByVal sender As Object, ByVal e As XmlNodeEventArgs)
        ' Shows the node's name and its text.
        MsgBox("Unknown Node:" & e.Name & Constants.vbTab & e.Text)
    End Sub


    '-----------------------------------------------------------------------
    Private Shared Sub serializer_UnknownAttribute(ByVal sender As Object, ByVal e As XmlAttributeEventArgs)
        Dim attr As System.Xml.XmlAttribute = e.Attr
        MsgBox("Unknown attribute " & attr.Name & "='" & attr.Value & "'")
    End Sub

End Class
