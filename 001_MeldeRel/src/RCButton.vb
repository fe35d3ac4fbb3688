' Models one configurable button that holds a fixed pool of RCMacro objects, of which only the
' first MacrosCount are in use, plus a mode, a label and timing values for holding. MacrosCount
' and the current macro index are linked: each change to either runs ValidateCurrentMacroIndex, so
' the index stays within the active count. CopyFromOther builds a separate copy of the other
' button's macros rather than sharing its list, while SetMacros and GetMacros pass the live list
' by reference.
Option Explicit On

Imports System.Collections.Generic
Imports System.Drawing
Imports System.Xml.Serialization

Public Class RCButton

#Region "- Members -"

    Private _mode As ButtonModes
    Private _label As String
    Private _fixedLabel As String
    Private _macros As List(Of RCMacro)
    Private _macrosCount As Integer
    ''' <summary>
    ''' Serialized under the element name "startAfter".
    ''' </summary>
    <XmlElement("startAfter")> _
    Private _startAfter As Double
    ''' <summary>
    ''' Serialized as "repeatAfter" even though the field and property are named RepeatEvery.
    ''' </summary>
    <XmlElement("repeatAfter")> _
    Private _repeatEvery As Double
    Private _logicalIndex As Integer
    Private _visualIndex As Integer
    Private _bgcolor As Color
    Private _currentMacroIndex As Integer
    Private _groupID As Integer

#End Region

    Public Property StartAfter() As Double
        Get
            Return _startAfter
        End Get
        Set(ByVal value As Double)
            _startAfter = value
        End Set
    End Property

    Public Property RepeatEvery() As Double
        Get
            Return _repeatEvery
        End Get
        Set(ByVal value As Double)
            _repeatEvery = value
        End Set
    End Property

    Public Property LogicalIndex() As Integer
        Get
            Return _logicalIndex
        End Get
        Set(ByVal value As Integer)
            _logicalIndex = value
        End Set
    End Property

    Public Property BgColor() As Color
        Get
            Return _bgcolor
        End Get
        Set(ByVal value As Color)
            _bgcolor = value
        End Set
    End Property

    Public Property VisualIndex() As Integer
        Get
            Return _visualIndex
        End Get
        Set(ByVal value As Integer)
            _visualIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Setting the count first clamps it to 0..MAX_MACROS_IN_BUTTON, then pulls the current macro
    ''' index back into range, e.g. index 2 with a new count of 1 becomes 0.
    ''' </summary>
    Public Property MacrosCount() As Integer
        Get
            Return _macrosCount
        End Get
        Set(ByVal value As Integer)
            If value < 0 Then
                value = 0
            End If

            If value > MAX_MACROS_IN_BUTTON Then
                value = MAX_MACROS_IN_BUTTON
            End If

            _macrosCount = value

            Me.ValidateCurrentMacroIndex()
        End Set
    End Property

    ''' <summary>
    ''' True only if the list holds at least MacrosCount macros and one of the first MacrosCount has
    ''' a command; commands in unused macros beyond the count are ignored.
    ''' </summary>
    Public ReadOnly Property HasActiveCommands() As Boolean
        Get
            If (_macros Is Nothing) OrElse (_macros.Count < MacrosCount) Then
                Return False
            Else
                For j As Integer = 0 To MacrosCount - 1
                    If _macros(j).GetCommandsCount() > 0 Then
                        Return True
                    End If
                Next
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A new button has MAX_MACROS_IN_BUTTON macros even though only one is active, so raising
    ''' MacrosCount later needs no new macro objects.
    ''' </summary>
    Public Sub New()

        _mode = ButtonModes.MACRO_ON_RELEASE

        _macrosCount = 1
        _startAfter = 0
        _repeatEvery = 5

        _bgcolor = Color.FromArgb(184, 232, 184)
        _currentMacroIndex = 0
        _groupID = 0

        _macros = New List(Of RCMacro)()
        For j As Integer = 0 To MAX_MACROS_IN_BUTTON - 1
            _macros.Add(New RCMacro())
        Next

        Me.ResetCurrentMacroIndex()

        _groupID = 0

    End Sub

    Public Sub New(ByVal logicalIndex As Integer, ByVal visualIndex As Integer)

        Me.New() 'intialize members

        _logicalIndex = logicalIndex
        _visualIndex = visualIndex

    End Sub

    ''' <summary>
    ''' Mode with its hold timings, label and commands are reset. MacrosCount, colour, group and
    ''' the macro objects themselves are kept.
    ''' </summary>
    Public Sub ResetDefault()

        Me.SetMode(ButtonModes.MACRO_ON_RELEASE)
        _startAfter = 0
        _repeatEvery = 5
        Me.SetLabel(String.Empty)

        ' Every macro in the pool is cleared, not only the active ones.
        For Each macro As RCMacro In Me.GetMacros()
            macro.Clear()
        Next

    End Sub

    ''' <summary>
    ''' Returns False and changes nothing when the other button is Nothing; the fixed label, colour
    ''' and logical and visual indexes are not copied.
    ''' </summary>
    Public Function CopyFromOther(ByVal otherButton As RCButton) As Boolean

        If otherButton Is Nothing Then
            Return (False)
        End If

        Me.SetMode(otherButton.GetMode())
        Me.StartAfter = otherButton.StartAfter
        Me.RepeatEvery = otherButton.RepeatEvery
        ' MacrosCount is set before the current index so the copied index is clamped against the
        ' new count.
        Me.MacrosCount = otherButton.MacrosCount
        Me.SetCurrentMacroIndex(otherButton.GetCurrentMacroIndex())
        Me.SetLabel(otherButton.GetLabel())
        Me.SetGroupID(otherButton.GetGroupID())

        Dim otherMacros As List(Of RCMacro) = otherButton.GetMacros()
        Dim myMacros As List(Of RCMacro) = Nothing

        ' If the other button has no macro list, this button ends up with Nothing as its list.
        If Not (otherMacros Is Nothing) Then

            myMacros = New List(Of RCMacro)

            Dim myMacro As RCMacro

            For i As Integer = 0 To otherMacros.Count - 1

                myMacro = New RCMacro()
                ' Each macro is a new RCMacro, so editing the copy does not change the source
                ' button.
                myMacro.CopyFromOther(otherMacros(i))
                myMacros.Add(myMacro)

            Next

        End If

        Me.SetMacros(myMacros)

        Return (True)

    End Function

#Region "Macros Functions"

    ''' <summary>
    ''' Returns the button's own list, so changes made by the caller change the button.
    ''' </summary>
    Public Function GetMacros() As List(Of RCMacro)

        Return (_macros)

    End Function

    Public Sub SetMacros(ByVal macros As List(Of RCMacro))

        _macros = macros

    End Sub

    ''' <summary>
    ''' An empty list gives a new RCMacro that is not stored in the button; otherwise the index goes
    ''' straight to the list, which throws when it is out of range.
    ''' </summary>
    Public Function GetMacro(ByVal macroIndex As Integer) As RCMacro

        If _macros.Count = 0 Then
            Return (New RCMacro())
        Else
            Return (_macros(macroIndex))
        End If

    End Function

    Public Function GetCurrentMacro() As RCMacro

        Return (Me.GetMacro(_currentMacroIndex))

    End Function

    Public Function GetCurrentMacroIndex() As Integer
        Return _currentMacroIndex
    End Function

    Public Sub SetCurrentMacroIndex(ByVal macroIndex As Integer)

        _currentMacroIndex = macroIndex
        Me.ValidateCurrentMacroIndex()

    End Sub

    Public Sub ResetCurrentMacroIndex()

        Me.SetCurrentMacroIndex(0)

    End Sub

    Public Function GetGroupID() As Integer
        Return _groupID
    End Function

    Public Sub SetGroupID(ByVal groupID As Integer)
        _groupID = groupID
    End Sub

    ''' <summary>
    ''' Only the commands are emptied; the macro objects and MacrosCount remain.
    ''' </summary>
    Public Sub ClearMacros()

        For i As Integer = 0 To _macros.Count - 1
            _macros(i).Clear()
        Next

    End Sub

    Public Sub SetMode(ByVal mode As ButtonModes)
        _mode = mode
    End Sub

    Public Function GetMode() As ButtonModes

        ' UNDEFINED is reported as MACRO_ON_RELEASE. IIf returns Object, hence the CType back to
        ' ButtonModes.
        Return (CType(IIf(_mode = ButtonModes.UNDEFINED, ButtonModes.MACRO_ON_RELEASE, _mode), ButtonModes))

    End Function

    Public Sub SetLabel(ByVal label As String)
        _label = label
    End Sub

    Public Function GetLabel() As String

        Return _label

    End Function

    Public Sub SetFixedLabel(ByVal label As String)
        _fixedLabel = label
    End Sub

    Public Function GetFixedLabel() As String
        Return _fixedLabel
    End Function

    Private Sub ValidateCurrentMacroIndex()

        ' The index is kept in 0..MacrosCount-1, e.g. 3 with MacrosCount 2 becomes 1. With
        ' MacrosCount 0 it becomes 0.
        If _currentMacroIndex >= Me.MacrosCount Then
            _currentMacroIndex = Me.MacrosCount - 1
        End If

        If _currentMacroIndex < 0 Then
            _currentMacroIndex = 0
        End If

    End Sub

#End Region

End Class
