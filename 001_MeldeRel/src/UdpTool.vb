' Receives UDP datagrams on a fixed local port in a background thread, keeps the latest as text
' and raises events around reception, while the same socket sends commands. The constructor starts
' the listener, so SendCmd can run only once that thread has created the socket; Close stops the
' thread, then the socket.
Imports System.Text
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Public Class UdpTool
    Private Shared GroupIP As Globals.IPAddress
    Private Shared GroupEP As IPEndPoint
    Private Shared ListenUdp As UdpClient
    Private Shared ListenThread As Thread

#Region "---Message Handler---"
    Public Event BeforeReceive As EventHandler
    Public Event AfterReceive As EventHandler

    Private _Message As String = ""
    <System.ComponentModel.Description("Read Only.  The message received by the client.")> _
    <System.ComponentModel.Category("TinyClient")> _
    <System.ComponentModel.Browsable(True)> _
    Public ReadOnly Property Message() As String
        Get
            Return _Message
        End Get
    End Property


#End Region

    Public BtnId As Integer

    Public Sub New()
        ListenThread = New Thread(AddressOf Me.BeginListen)
        ListenThread.Start()
    End Sub

    Private Sub BeginListen()

        Dim dstRec As Byte()
        Dim GroupBytes() As Byte = {192, 168, 1, 39}
        Dim ChksumAddition As Integer = 7
        Dim RegsiterRead() As Byte = {&H0, &H1, &H0, &H4, CByte(ChksumAddition), &H0, &H0}

        GroupIP = New Globals.IPAddress(GroupBytes.ToString)
        GroupEP = New IPEndPoint(127000000001L, UDP_DEFAULT_PORT)
        ListenUdp = New UdpClient(UDP_DEFAULT_PORT)
        ' Connecting fixes the default remote endpoint, which lets SendCmd send without naming an
        ' address.
        ListenUdp.Connect(GroupEP)

        RaiseEvent BeforeReceive(Me, New EventArgs())

        While True
            dstRec = ListenUdp.Receive(GroupEP)
            ' Bytes are decoded with the platform's default code page.
            Dim strReRec As String = System.Text.Encoding.Default.GetString(dstRec)
            _Message = strReRec
            ' Raised on the listener thread, after Message already holds the new text.
            RaiseEvent AfterReceive(Me, New EventArgs())
        End While
    End Sub

    Public Sub SendCmd(ByVal chBuf As Byte())
        ListenUdp.Send(chBuf, chBuf.Length)
    End Sub

    Public Sub Close()
        ListenThread.Abort()
        ListenUdp.Close()
    End Sub
End Class
