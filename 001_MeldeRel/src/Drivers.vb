Imports System.IO
Imports System.Globalization
Imports System.Xml.Serialization

''' <summary>
''' The driver database of the working directory: the Vendor, Device, Revision and Command tree of
''' Globals, read from frmMain.defaultLoadDriversFileName (Drivers3.xml, else Drivers.xml) on first
''' use and written back by Save. Single .drv driver files are written by WriteDriverFile and merged
''' in by AddDriverFromFile.
''' </summary>
Public Class Drivers

    ''' <summary>
    ''' How Revision.AddCommands settles a command that is already in the revision: ASK shows
    ''' DuplicateCommandDlg for each one, ALL replaces and NONE keeps every later duplicate.
    ''' </summary>
    Public Const OVERWRITE_MODE_ASK As Integer = 0
    Public Const OVERWRITE_MODE_ALL As Integer = 1
    Public Const OVERWRITE_MODE_NONE As Integer = 2

    Private Shared _singleton As Drivers
    Private Shared _mu As New Threading.Mutex()

    Private _vendors As New List(Of Globals.Vendor)
    Private _overwriteMode As Integer = OVERWRITE_MODE_ASK

    ''' <summary>
    ''' The first call loads the database, so frmMain.SetMainDirectory must have run before it.
    ''' </summary>
    Public Shared Function GetInstance() As Drivers
        _mu.WaitOne()
        Try
            If _singleton Is Nothing Then
                _singleton = New Drivers()
                _singleton.Load(frmMain.defaultLoadDriversFileName)
            End If
        Finally
            _mu.ReleaseMutex()
        End Try
        Return _singleton
    End Function

    ''' <summary>
    ''' A missing file leaves the database empty; an unreadable one is reported and also leaves
    ''' it empty.
    ''' </summary>
    Private Sub Load(ByVal fileName As String)
        If String.IsNullOrEmpty(fileName) OrElse Not File.Exists(fileName) Then Return
        Try
            Using reader As New StreamReader(fileName)
                Dim serializer As New XmlSerializer(GetType(List(Of Globals.Vendor)))
                _vendors = CType(serializer.Deserialize(reader), List(Of Globals.Vendor))
            End Using
        Catch ex As Exception
            MsgBox("Error loading drivers file (" & fileName & "):" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the whole database, replacing the file.
    ''' </summary>
    Public Shared Sub Save(ByVal fileName As String)
        Dim drv As Drivers = GetInstance()
        Try
            Using writer As New StreamWriter(fileName)
                Dim serializer As New XmlSerializer(GetType(List(Of Globals.Vendor)))
                serializer.Serialize(writer, drv._vendors)
            End Using
        Catch ex As Exception
            MsgBox("Error saving drivers file (" & fileName & "):" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Public Function GetVendors() As List(Of Globals.Vendor)
        Return _vendors
    End Function

    Public Function GetOverwriteMode() As Integer
        Return _overwriteMode
    End Function

    Public Sub SetOverwriteMode(ByVal mode As Integer)
        _overwriteMode = mode
    End Sub

    ''' <summary>
    ''' Parses the list that Globals.BytesVectorToMix writes and the command format help describes:
    ''' comma-separated items, each a decimal 0..255, a hex 0x00..0xFF or ASCII text in double
    ''' quotes (which may hold commas), e.g. "RCV OK", 0x0D, 10. Blank text gives no bytes. Any
    ''' other item, an empty item or an unclosed quote gives Nothing. Every caller passes False
    ''' for the flag, which changes nothing here.
    ''' </summary>
    Public Function MixList2Bytes(ByVal mixList As String, ByVal flag As Boolean) As Byte()
        Dim result As New List(Of Byte)
        If mixList Is Nothing OrElse mixList.Trim() = "" Then Return result.ToArray()

        Dim items As New List(Of String)
        Dim item As New System.Text.StringBuilder
        Dim inQuotes As Boolean = False
        For Each c As Char In mixList
            If c = """"c Then inQuotes = Not inQuotes
            If c = ","c And Not inQuotes Then
                items.Add(item.ToString())
                item.Length = 0
            Else
                item.Append(c)
            End If
        Next
        If inQuotes Then Return Nothing
        items.Add(item.ToString())

        For Each it As String In items
            it = it.Trim()
            Dim b As Byte
            If it.Length >= 2 AndAlso it.StartsWith("""") AndAlso it.EndsWith("""") Then
                result.AddRange(System.Text.Encoding.ASCII.GetBytes(it.Substring(1, it.Length - 2)))
            ElseIf it.StartsWith("0x", StringComparison.OrdinalIgnoreCase) AndAlso _
                   Byte.TryParse(it.Substring(2), NumberStyles.AllowHexSpecifier, CultureInfo.InvariantCulture, b) Then
                result.Add(b)
            ElseIf Byte.TryParse(it, NumberStyles.None, CultureInfo.InvariantCulture, b) Then
                result.Add(b)
            Else
                Return Nothing
            End If
        Next
        Return result.ToArray()
    End Function

    ''' <summary>
    ''' Reads one .drv file (as WriteDriverFile writes it) and merges it into the database: a new
    ''' vendor, or another device or revision of a known vendor (vendor names compared ignoring
    ''' case, like devices and revisions). False when the file cannot be read.
    ''' </summary>
    Public Function AddDriverFromFile(ByVal fileName As String) As Boolean
        Dim drv As Driver
        Try
            Using reader As New StreamReader(fileName)
                Dim serializer As New XmlSerializer(GetType(Driver))
                drv = CType(serializer.Deserialize(reader), Driver)
            End Using
        Catch ex As Exception
            Console.WriteLine("Driver file " & fileName & " not read: " & ex.Message)
            Return False
        End Try
        If String.IsNullOrEmpty(drv.Vendor) Then Return False

        Dim data As New Globals.DriverFile
        data.Vendor = drv.Vendor
        data.Device = drv.Device
        data.Revision = drv.Revision
        data.RevisionDate = drv.DriverDate
        data.Commands = drv.Commands
        data.Queries = drv.Queries
        data.PowerOn = drv.PowerOn
        data.PowerOff = drv.PowerOff
        data.SerParams = New Globals.SerialParams
        data.SerParams.BaudRate = drv.Serial_BaudRate
        data.SerParams.DataBits = drv.Serial_DataBits
        data.SerParams.Parity = drv.Serial_Parity
        data.SerParams.StopBits = drv.Serial_StopBits

        For Each vnd As Globals.Vendor In _vendors
            If String.Compare(vnd.Name, data.Vendor, True) = 0 Then
                vnd.AddDevice(data)
                Return True
            End If
        Next
        _vendors.Add(New Globals.Vendor(data))
        Return True
    End Function

    ''' <summary>
    ''' Writes one driver file: vendor and device names, the revision's name, commands, queries and
    ''' default power commands, and the date and serial settings the caller put in drv.
    ''' </summary>
    Public Function WriteDriverFile(ByVal fileName As String, ByVal vendor As String, ByVal device As String, _
                                    ByVal rev As Globals.Revision, ByVal drv As Driver) As Boolean
        drv.Vendor = vendor
        drv.Device = device
        drv.Revision = rev.Name
        drv.Commands = rev.Commands
        drv.Queries = rev.Queries
        If rev.DefaultPowerOnCommand IsNot Nothing Then drv.PowerOn = rev.DefaultPowerOnCommand.Description
        If rev.DefaultPowerOffCommand IsNot Nothing Then drv.PowerOff = rev.DefaultPowerOffCommand.Description
        Try
            Using writer As New StreamWriter(fileName)
                Dim serializer As New XmlSerializer(GetType(Driver))
                serializer.Serialize(writer, drv)
            End Using
        Catch ex As Exception
            Console.WriteLine("Driver file " & fileName & " not written: " & ex.Message)
            Return False
        End Try
        Return True
    End Function

End Class

''' <summary>
''' Content of one .drv driver file (XML): the fields of Globals.DriverFile, with the serial
''' settings as separate values.
''' </summary>
Public Class Driver
    Public Vendor As String
    Public Device As String
    Public Revision As String
    Public DriverDate As Date
    Public Serial_BaudRate As Integer = 9600
    Public Serial_DataBits As Byte = 8
    Public Serial_Parity As Globals.SerialParities = Globals.SerialParities.None
    Public Serial_StopBits As Byte = 1
    Public Commands As List(Of Command)
    Public Queries As List(Of Globals.Query)
    ''' <summary>
    ''' Descriptions of the revision's default power on/off commands.
    ''' </summary>
    Public PowerOn As String
    Public PowerOff As String
End Class

Partial Public Module Globals
    Partial Public Class Revision
        ''' <summary>
        ''' An empty revision with default serial settings; also what XmlSerializer uses.
        ''' </summary>
        Public Sub New()
            SerialSettings = New SerialParams
            Commands = New List(Of Command)
            Queries = New List(Of Query)
        End Sub
    End Class
End Module
