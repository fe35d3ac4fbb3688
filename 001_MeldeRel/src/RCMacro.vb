' Holds one macro: a list of Command objects with a soft upper limit, plus the settings that
' decide when it runs (type, inactivity timeout, digital event and levels). The limit is kept by
' AddCommand, which drops commands beyond it, and by the readers GetCommands and GetCommandsCopy,
' which hide extra commands. SetCommands and the constructors keep a given list as it is, so it
' can exceed the limit until TrimExcessCommands or RemoveCommand cuts it back. For the built-in
' macro types Name and Description return fixed text; only the remaining types use the stored
' values.
Option Explicit On

Imports System.Collections.Generic

''' <summary>
''' This class contains all information required for RC macros
''' </summary>
Public Class RCMacro

#Region "Members"
    Private _type As MacroTypes
    Private _name As String
    Private _description As String
    Private _userDescription As String
    Private _inactivityTimeout As Integer
    Private _digitalEvent As DigitalEvents
    Private _monitorAnswer As Command
    Private _monitorPort As String
    Private _digitalHLLevel As Double
    Private _digitalLHLevel As Double
    Private _available As Boolean
    Private _commandsList As List(Of Command)
    Private _maxCommandsCount As Integer
#End Region

    '''<summary>Macro type</summary>
    Public Property Type() As MacroTypes
        Get
            Return _type
        End Get
        Set(ByVal value As MacroTypes)
            _type = value
        End Set
    End Property

    '''<summary>Macro name</summary>
    Public Property Name() As String
        Get
            If Type = MacroTypes.STARTUP Then
                Return "Startup"
            ElseIf Type = MacroTypes.INACTIVITY Then
                Return "Inactivity Timeout"
            ElseIf Type = MacroTypes.DIGITAL_IN Then
                Return "Digital Input Event"
            ElseIf Type = MacroTypes.ALL_ON Then
                Return "All On"
            ElseIf Type = MacroTypes.ALL_OFF Then
                Return "All Off"
            ElseIf Type = MacroTypes.CUSTOM1 Then
                Return "Custom1"
            ElseIf Type = MacroTypes.CUSTOM2 Then
                Return "Custom2"
            ElseIf Type = MacroTypes.CUSTOM3 Then
                Return "Custom3"
            ElseIf Type = MacroTypes.CUSTOM4 Then
                Return "Custom4"
            ElseIf Type = MacroTypes.CUSTOM5 Then
                Return "Custom5"
            Else
                Return _name
            End If
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    '''<summary>Macro description (tip)</summary>
    Public Property Description() As String
        Get
            If Type = MacroTypes.STARTUP Then
                Return "Executes on unit startup."
            ElseIf Type = MacroTypes.INACTIVITY Then
                Return "Executes after the unit remains idle for a set amount of time." & vbNewLine & "Can be used for automatic system shutdown."

            ElseIf Type = MacroTypes.DIGITAL_IN Then
                Return "Executes upon receiving a digital input event."

            Else

                If Type = MacroTypes.ALL_ON Then
                    Return "Executes upon the scheduling time for ALL_ON macro"
                ElseIf Type = MacroTypes.ALL_OFF Then
                    Return "Executes upon the scheduling time for ALL_OFF macro"
                ElseIf Type = MacroTypes.CUSTOM1 Then
                    Return "Executes upon the scheduling time for CUSTOM1 macro"
                ElseIf Type = MacroTypes.CUSTOM2 Then
                    Return "Executes upon the scheduling time for CUSTOM2 macro"
                ElseIf Type = MacroTypes.CUSTOM3 Then
                    Return "Executes upon the scheduling time for CUSTOM3 macro"
                ElseIf Type = MacroTypes.CUSTOM4 Then
                    Return "Executes upon the scheduling time for CUSTOM4 macro"
                ElseIf Type = MacroTypes.CUSTOM5 Then
                    Return "Executes upon the scheduling time for CUSTOM5 macro"
                Else
                    Return _description
                End If

            End If

        End Get
        Set(ByVal value As String)
            _description = value
        End Set
    End Property

    Public Property MonitorAnswer() As Command
        Get
            Return _monitorAnswer
        End Get
        Set(ByVal value As Command)
            _monitorAnswer = value
        End Set
    End Property

    Public Property UserDescription() As String
        Get
            Return _userDescription
        End Get
        Set(ByVal value As String)
            _userDescription = value
        End Set
    End Property

    Public Property MonitorPort() As String
        Get
            Return _monitorPort
        End Get
        Set(ByVal value As String)
            _monitorPort = value
        End Set
    End Property

    '''<summary>Macro inactivity timeout in minutes(this value can be 0..65535)</summary>
    Public Property InactivityTimeout() As Integer
        Get
            Return _inactivityTimeout
        End Get
        Set(ByVal value As Integer)
            _inactivityTimeout = value
        End Set
    End Property

    Public Property DigitalEvent() As DigitalEvents
        Get
            Return _digitalEvent
        End Get
        Set(ByVal value As DigitalEvents)
            _digitalEvent = value
        End Set
    End Property

    '''<summary>Digital High to Low parameter</summary>
    Public Property DigitalHLLevel() As Double
        Get
            Return _digitalHLLevel
        End Get
        Set(ByVal value As Double)
            _digitalHLLevel = value
        End Set
    End Property

    '''<summary>Digital Low to High parameter</summary>
    Public Property DigitalLHLevel() As Double
        Get
            Return _digitalLHLevel
        End Get
        Set(ByVal value As Double)
            _digitalLHLevel = value
        End Set
    End Property

    Public Property Available() As Boolean
        Get
            Return _available
        End Get
        Set(ByVal value As Boolean)
            _available = value
        End Set
    End Property

    ''' <summary>List of commands that build the macro</summary>
    ''' <remarks>Avoid using all this macro commands functionality directly, instead use related functions</remarks>
    Public Property Commands() As List(Of Command)
        Get
            Return _commandsList
        End Get
        Set(ByVal value As List(Of Command))
            _commandsList = value
        End Set
    End Property

    ''' <summary>
    ''' The list is kept by reference and not trimmed, so a list longer than maxCommandsCount stays
    ''' whole until TrimExcessCommands is called.
    ''' </summary>
    Public Sub New(ByVal commandsList As List(Of Command), ByVal maxCommandsCount As Integer)

        _type = MacroTypes.BUTTON
        _name = String.Empty
        _description = String.Empty
        _userDescription = String.Empty
        _inactivityTimeout = 0
        _digitalEvent = DigitalEvents.HIGH_TO_LOW
        _digitalHLLevel = 1.0
        _digitalLHLevel = 1.0
        _available = True
        ' Overwritten at once by SetMaxCommandsCount with the argument.
        _maxCommandsCount = MAX_COMMANDS_IN_MACRO

        SetMaxCommandsCount(maxCommandsCount)
        SetCommands(commandsList)

    End Sub

    Public Sub New()

        ' Each macro made this way gets its own empty list.
        Me.New(New List(Of Command), MAX_COMMANDS_IN_MACRO)

    End Sub

    Public Sub New(ByVal type As MacroTypes)

        Me.New()
        Me.Type = type

    End Sub

    Public Sub New(ByVal commandsList As List(Of Command))

        Me.New(commandsList, MAX_COMMANDS_IN_MACRO)

    End Sub

    Public Overrides Function ToString() As String

        ' Only the five custom types show the user description, e.g. CUSTOM2 with "Lobby" gives
        ' "Custom2 (Lobby)"; other types show only Name.
        If _type = MacroTypes.CUSTOM1 _
        Or _type = MacroTypes.CUSTOM2 _
        Or _type = MacroTypes.CUSTOM3 _
        Or _type = MacroTypes.CUSTOM4 _
        Or _type = MacroTypes.CUSTOM5 Then
            If String.IsNullOrEmpty(_userDescription) Then
                Return Name
            Else
                Return Name & " (" & _userDescription & ")"
            End If
        Else
            Return Name
        End If

    End Function

    ''' <summary>
    ''' Returns False for Nothing. MonitorAnswer, MonitorPort and Available are not copied.
    ''' </summary>
    Public Function CopyFromOther(ByVal otherMacro As RCMacro) As Boolean

        If otherMacro Is Nothing Then
            Return (False)
        End If

        ' Description and Name are read through their getters, so for built-in types the fixed
        ' text is stored into this macro's fields.
        Me.Description = otherMacro.Description
        Me.DigitalEvent = otherMacro.DigitalEvent
        Me.DigitalHLLevel = otherMacro.DigitalHLLevel
        Me.DigitalLHLevel = otherMacro.DigitalLHLevel
        Me.InactivityTimeout = otherMacro.InactivityTimeout
        Me.Name = otherMacro.Name
        Me.Type = otherMacro.Type
        Me.UserDescription = otherMacro.UserDescription

        ' The limit must be set before the commands, because SetCommandsCopy adds through
        ' AddCommand and drops any command beyond it. GetMaxCommandsCount has no declared return
        ' type, so its result is an Object that CInt converts.
        Me.SetMaxCommandsCount(CInt(otherMacro.GetMaxCommandsCount()))
        ' A source with 12 commands and a limit of 10 gives a copy of its first 10.
        Me.SetCommandsCopy(otherMacro.GetCommands())

        Return (True)

    End Function

    ''' <summary>
    ''' A Nothing argument gives an empty list and Nothing entries are skipped. Each macro uses the
    ''' given inner list itself, not a copy. The function has no declared return type, so callers
    ''' receive an Object.
    ''' </summary>
    Public Shared Function RCMacroListFromCommandsList(ByVal macros As List(Of List(Of Command)))

        Dim result As New List(Of RCMacro)

        If Not (macros Is Nothing) Then

            For Each commandList As List(Of Command) In macros

                If Not (commandList Is Nothing) Then
                    result.Add(New RCMacro(commandList))
                End If

            Next

        End If

        Return (result)

    End Function

    '''<summary>Executed from other classes when network should be cleared</summary>
    Public Sub Clear()

        ' Empties the list in place, so any other holder of the same list sees it emptied.
        _commandsList.Clear()

    End Sub

#Region "Commands Functions"

    Public Sub AddCommand(ByVal cmd As Command)

        Me.AddCommand(Me.GetCommandsCount(), cmd)

    End Sub

    ''' <summary>
    ''' When the list is already at the limit the command is dropped without notice. The insert
    ''' index must lie within 0..count.
    ''' </summary>
    Public Sub AddCommand(ByVal commandIndex As Integer, ByVal cmd As Command)

        If Me.GetCommandsCount() < Me.GetMaxCommandsCount() Then
            _commandsList.Insert(commandIndex, cmd)
        End If

    End Sub

    Public Sub RemoveCommand(ByVal commandIndex As Integer)

        ' Trimming first removes commands past the limit, so an index that pointed at one of them
        ' is then ignored.
        Me.TrimExcessCommands()

        If commandIndex < _commandsList.Count Then
            _commandsList.RemoveAt(commandIndex)
        End If

    End Sub

    ''' <summary>
    ''' Nothing is returned for a missing list or an index outside the list. The limit is not
    ''' applied here.
    ''' </summary>
    Public Function GetCommand(ByVal commandIndex As Integer) As Command

        If (_commandsList Is Nothing) OrElse _
           (commandIndex < 0) OrElse _
           (commandIndex >= (_commandsList.Count)) Then
            Return (Nothing)
        End If

        Return (_commandsList(commandIndex))

    End Function

    ''' <summary>
    ''' Below or at the limit the caller gets the live list; above it, a trimmed copy, so edits to
    ''' the result reach the macro only in the first case.
    ''' </summary>
    Public Function GetCommands() As List(Of Command)

        If _commandsList Is Nothing Then Return (Nothing)

        If _commandsList.Count > _maxCommandsCount Then
            Return (Me.GetCommandsCopy())
        Else
            Return (_commandsList)
        End If

    End Function

    ''' <summary>
    ''' Both bounds are inclusive. A missing list or an out-of-range bound gives Nothing; lowIndex
    ''' greater than highIndex gives an empty list.
    ''' </summary>
    Public Function GetCommandsCopy(ByVal lowIndex As Integer, ByVal highIndex As Integer) As List(Of Command)

        If (_commandsList Is Nothing) OrElse _
           (lowIndex < 0) OrElse _
           (highIndex > (_commandsList.Count - 1)) Then
            Return (Nothing)
        End If

        Dim commandsCopy As New List(Of Command)

        Dim commandCopy As Command

        For i As Integer = lowIndex To highIndex
            ' Each entry is a new Command built from the stored one.
            commandCopy = New Command(_commandsList(i))
            commandsCopy.Add(commandCopy)
        Next

        Return (commandsCopy)

    End Function

    Public Function GetCommandsCopy() As List(Of Command)

        If _commandsList Is Nothing Then Return (Nothing)

        ' Count 3 with limit 10 copies 0..2, count 12 copies 0..9, and an empty list gives
        ' highIndex -1 and an empty copy.
        Return Me.GetCommandsCopy(0, Math.Min(_commandsList.Count, _maxCommandsCount) - 1)

    End Function

    ''' <summary>Returns macro's commands count without taking into account the limit</summary>
    Public Function GetCommandsCount() As Integer

        Return (_commandsList.Count)

    End Function

    Public Function GetMaxCommandsCount()

        Return (_maxCommandsCount)

    End Function

    Public Sub SetCommands(ByVal commands As List(Of Command))

        _commandsList = commands

    End Sub

    Public Sub SetCommandsCopy(ByVal commands As List(Of Command))

        _commandsList = New List(Of Command)

        For i As Integer = 0 To commands.Count - 1
            Me.AddCommand(New Command(commands(i)))
        Next

    End Sub

    ''' <summary>
    ''' Lowering the limit does not remove commands; TrimExcessCommands or RemoveCommand does that.
    ''' </summary>
    Public Sub SetMaxCommandsCount(ByVal maxCommandsCount As Integer)

        _maxCommandsCount = maxCommandsCount

    End Sub

    Public Sub ResetMaxCommandsCount()

        Me.SetMaxCommandsCount(MAX_COMMANDS_IN_MACRO)

    End Sub

    Public Sub TrimExcessCommands()

        ' With 12 commands and a limit of 10, RemoveRange(10, 2) drops the last two.
        If (Not _commandsList Is Nothing) AndAlso _
           (_commandsList.Count > _maxCommandsCount) Then
            _commandsList.RemoveRange(_maxCommandsCount, _commandsList.Count - _maxCommandsCount)
        End If

    End Sub

#End Region

End Class
