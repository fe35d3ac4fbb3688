Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' The application's resources (My.Resources): the files of My\Resources, embedded as
    ''' "MeldeRel.Resources.&lt;file name&gt;" (MeldeRel.vbproj).
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private Function GetStream(ByVal fileName As String) As Global.System.IO.Stream
            Return GetType(Resources).Assembly.GetManifestResourceStream("MeldeRel.Resources." & fileName)
        End Function

        Private Function GetText(ByVal fileName As String) As String
            Using reader As New Global.System.IO.StreamReader(GetStream(fileName))
                Return reader.ReadToEnd()
            End Using
        End Function

        ''' <summary>
        ''' A new bitmap on each call. Its stream stays open with it, so it keeps its PNG format
        ''' for Save.
        ''' </summary>
        Private Function GetBitmap(ByVal fileName As String) As Global.System.Drawing.Bitmap
            Return New Global.System.Drawing.Bitmap(GetStream(fileName))
        End Function

        ''' <summary>
        ''' The RC-4 remote picture behind the RC-4 key labels (160x352; a blank placeholder).
        ''' </summary>
        Friend ReadOnly Property _352x160() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("352x160.png")
            End Get
        End Property

        ''' <summary>
        ''' The logo of the web pages (TelvilorLogo.png; a blank placeholder).
        ''' </summary>
        Friend ReadOnly Property header_1() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("header_1.png")
            End Get
        End Property

        ' RC layouts (Telvilor DeviceXml) of the keypad models, written to GL\TelvilorFiles by
        ' frmMain.ExportFiles for the web page generator.

        Friend ReadOnly Property RC_62L() As String
            Get
                Return GetText("RC_62L.xml")
            End Get
        End Property

        Friend ReadOnly Property RC_63DL() As String
            Get
                Return GetText("RC_63DL.xml")
            End Get
        End Property

        Friend ReadOnly Property RC_63EDL() As String
            Get
                Return GetText("RC_63EDL.xml")
            End Get
        End Property

        Friend ReadOnly Property SV_551() As String
            Get
                Return GetText("SV_551.xml")
            End Get
        End Property

        Friend ReadOnly Property SV_552() As String
            Get
                Return GetText("SV_552.xml")
            End Get
        End Property

        Friend ReadOnly Property RC_53EDL() As String
            Get
                Return GetText("RC_53EDL.xml")
            End Get
        End Property

        Friend ReadOnly Property RC_53DL() As String
            Get
                Return GetText("RC_53DL.xml")
            End Get
        End Property

        Friend ReadOnly Property SL_1() As String
            Get
                Return GetText("SL_1.xml")
            End Get
        End Property

        Friend ReadOnly Property SL_14RC() As String
            Get
                Return GetText("SL_14RC.xml")
            End Get
        End Property
    End Module
End Namespace
