''' <summary>
''' Holds two plain data classes: a set of audio settings kept as public integer fields with a
''' private field-by-field copy, and a backlight color whose red, green and blue values are step
''' indexes clamped to 0 to 3. Those indexes are turned into real RGB bytes through a shared table,
''' and a zero level makes every channel read as 0.
''' </summary>
Public Class AudioDetails 'audio levels data
    Public Mix As Integer = 0
    Public AudioLvl As Integer = 0

    Public LoudNess As Integer = 0
    Public Balance As Integer = 0
    Public Bass As Integer = 0
    Public Mid As Integer = 0
    Public Treble As Integer = 0
    Public Mute As Integer = 0

    ''' <summary>
    ''' Copies each field by hand, so any field added to the class must also be added here.
    ''' </summary>
    Private Function CopyMe() As AudioDetails
        Dim AudioLevels As New AudioDetails
        AudioLevels.AudioLvl = AudioLvl
        AudioLevels.Mix = Mix
        AudioLevels.LoudNess = LoudNess
        AudioLevels.Balance = Balance
        AudioLevels.Bass = Bass
        AudioLevels.Mid = Mid
        AudioLevels.Treble = Treble
        AudioLevels.Mute = Mute
        Return AudioLevels
    End Function


End Class

#Region "BacklightColor"
Public Class BacklightColor
    Dim _r As Byte = 0, _g As Byte = 0, _b As Byte = 0, _level As Byte = 0
    ''' <summary>
    ''' Maps a channel step to a color byte, for example step 2 gives 171.
    ''' </summary>
    Private Shared _valueSteps As Byte() = {0, 114, 171, 255}
    ''' <summary>
    ''' The highest index into the step table; the setters clamp to it, so setting R to 7 stores 3.
    ''' </summary>
    Private Shared _maxValue As Byte = 3
    Private Shared _maxLevel As Byte = 5

    Public Shared ReadOnly Property ValueSteps As Byte()
        Get
            Return _valueSteps
        End Get
    End Property

    Public Property R As Byte
        Get
            ' A zero Level hides the stored value without erasing it; raising Level brings it
            ' back.
            If Level = 0 Then
                Return 0
            End If
            Return _r
        End Get
        Set(value As Byte)
            _r = Math.Min(value, _maxValue)
        End Set
    End Property

    Public Property G As Byte
        Get
            If Level = 0 Then
                Return 0
            End If
            Return _g
        End Get
        Set(value As Byte)
            _g = Math.Min(value, _maxValue)
        End Set
    End Property

    Public Property B As Byte
        Get
            If Level = 0 Then
                Return 0
            End If
            Return _b
        End Get
        Set(value As Byte)
            _b = Math.Min(value, _maxValue)
        End Set
    End Property

    Public ReadOnly Property RgbColor As Color
        Get
            ' Goes through the R, G and B getters, so a zero Level gives black; for example R=2,
            ' G=0, B=3 gives (171, 0, 255).
            Return Color.FromArgb(_valueSteps(R), _valueSteps(G), _valueSteps(B))
        End Get
    End Property

    Public Property Level As Byte
        Get
            Return _level
        End Get
        Set(value As Byte)
            _level = value
        End Set
    End Property


    Sub New(ByVal r As Byte, ByVal g As Byte, ByVal b As Byte, ByVal level As Byte)
        Me.R = r
        Me.G = g
        Me.B = b
        Me.Level = level
    End Sub
    Sub New()
    End Sub
    Sub New(other As BacklightColor)
        ' A null source leaves all values at 0.
        If other Is Nothing Then
            Return
        End If
        ' Reads through the source's getters, so a source with Level 0 copies as channels 0 and
        ' its stored values are lost.
        R = other.R
        G = other.G
        B = other.B
        Level = other.Level
    End Sub
End Class
#End Region
