' Sends configuration text (main script, port definitions or driver files) to a connected device
' and handles a few form events. SendConfigFile checks line lengths and sends a load command
' carrying the byte count. On a READY reply it transfers the text as numbered packets, either
' through CommSocket's UDP helper or over the serial port. On serial, Timer1_Tick reads replies
' into the shared StringResult, flag and TimeOut fields, which the send loops poll while pumping
' DoEvents, so the port must be open and Timer1 running before a loop waits. createPaketsForScript
' and CreatePacketForUpgradeWithMemoryStream build packets of one layout: a 2-byte big-endian
' packet number, a 2-byte length, up to 54 data bytes and a trailer of two ASCII 'A' bytes.
Imports System.Text
Imports MeldeRel.Globals

'########################################################
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Properties"
#End Region

#Region "Private Members"

#End Region

#Region "Controls"
#End Region

#Region "Functions"

    ''' <summary>
    ''' Returns True only when the device accepts the whole transfer. Over UDP, the packet send must
    ''' return above zero with "OK" in the reply. Over Serial_USB, the start reply must contain
    ''' "READY" and SendingUpgradeFileThroughUsb must succeed. Every other path ends with False,
    ''' including an over-long line or another communication method. Some of those paths run off the
    ''' end of the function, which yields the default False.
    ''' </summary>
    Public Function SendConfigFile(ByVal [File] As StringBuilder, _
                               ByVal FileType As FileTypes, _
                               ByVal fileName As String) As Boolean

        Dim scriptOkReply As String
        Dim sOutputBuffer As String
        Dim stStartTransferCommand As String
        Dim sBytesInputBuffer As Byte()
        Dim scriptErrReply As String
        Dim stFormatRestartCommand As String
        Dim portDefLoadCommand As String
        Dim baStartDatTransferCmd As Byte()
        Dim baBytesExpectedToReceive As Byte()
        Dim baOutputScriptBuffer As Byte()
        Dim commandString As String
        Dim expectedAfterSending As String
        Dim baResetComand As Byte()
        Dim baFormatResetCommand As Byte()
        Dim driverLoadCommand As String
        Dim portDefOkReply As String
        Dim portDefErrReply As String
        Dim driverErrReply As String
        Dim any As String
        Dim driverOkReply As String
        Dim com As String
        Dim ex As Byte()

        ' The text is split on CR only, so the line-length check sees each command; a following LF
        ' stays at the start of the next piece and counts toward its length.
        Dim words As String() = [File].ToString().Split(vbCr)


        'Check if there is max command line
        If IsMaxLineLength(words, FileType) = True Then

            'Prepare strings to communicate for each file type
            '-------------------------------------------

            ex = System.Text.Encoding.ASCII.GetBytes([File].ToString())

            'Expected Responce from commands
            stStartTransferCommand = "#LDKS " & ex.Length.ToString & vbCr
            ' Every command and reply carries the ASCII byte count of the whole text, so 120 bytes
            ' gives "#LDPD 120" plus CR; the driver command also carries the file name before a
            ' comma.
            portDefLoadCommand = "#LDPD " & ex.Length.ToString & vbCr
            driverLoadCommand = "#LDRV " & fileName & "," & ex.Length.ToString & vbCr

            'Expected responce from devices
            scriptOkReply = "LDKS " & ex.Length.ToString & " OK" & vbCr
            ' The port-definition and driver OK replies end in CR LF while the script reply ends
            ' in CR alone, so each type needs its own string.
            portDefOkReply = "LDPD " & ex.Length.ToString & " OK" & vbCr & vbLf
            driverOkReply = "LDRV " & ex.Length.ToString & " OK" & vbCr & vbLf

            scriptErrReply = "LDKS " & ex.Length.ToString & " ERR###"
            portDefErrReply = "LDPD " & ex.Length.ToString & " ERR###"
            driverErrReply = "LDRV " & ex.Length.ToString & " ERR###"

            com = "#GET MAIN.KSC" & vbCr
            any = "#ntip?" & vbCr
            baBytesExpectedToReceive = System.Text.Encoding.ASCII.GetBytes(any)

            'Reset and formated reset command
            commandString = "#RESET" & vbCr
            expectedAfterSending = "#02@RESET" & vbCr
            baResetComand = System.Text.Encoding.ASCII.GetBytes(commandString)
            baFormatResetCommand = System.Text.Encoding.ASCII.GetBytes(expectedAfterSending)


            'Byte array with expected responce
            baOutputScriptBuffer = New Byte(scriptOkReply.Length - 1) {}

            'init bytes arrays
            baStartDatTransferCmd = New Byte() {}
            ' These start empty, so a file type matched by none of the branches below leaves the
            ' start command empty.
            sBytesInputBuffer = New Byte() {}
            baResetComand = New Byte() {}

            ' Each branch picks the load command, OK reply and error reply for its file type; all
            ' three depend on the byte count computed above.
            If FileType = FileTypes.MAIN_SCRIPT Then

                baStartDatTransferCmd = System.Text.Encoding.ASCII.GetBytes(stStartTransferCommand)
                sBytesInputBuffer = System.Text.Encoding.ASCII.GetBytes(scriptOkReply)
                ' baResetComand is reused here to hold the error reply bytes, replacing the reset
                ' command built earlier.
                baResetComand = System.Text.Encoding.ASCII.GetBytes(scriptErrReply)
                stFormatRestartCommand = scriptOkReply

            ElseIf FileType = FileTypes.PORT_DEF Then

                baStartDatTransferCmd = System.Text.Encoding.ASCII.GetBytes(portDefLoadCommand)
                sBytesInputBuffer = System.Text.Encoding.ASCII.GetBytes(portDefOkReply)
                baResetComand = System.Text.Encoding.ASCII.GetBytes(portDefErrReply)
                stFormatRestartCommand = portDefOkReply
            ElseIf FileType = FileTypes.KDR Then

                baStartDatTransferCmd = System.Text.Encoding.ASCII.GetBytes(driverLoadCommand)
                sBytesInputBuffer = System.Text.Encoding.ASCII.GetBytes(driverOkReply)
                baResetComand = System.Text.Encoding.ASCII.GetBytes(driverErrReply)
                stFormatRestartCommand = driverOkReply
            End If

            'Show massage himself
            Select Case FileType
                Case FileTypes.KDR
                    StatusLabel.Text = "Writing driver files."

                Case FileTypes.PORT_DEF
                    StatusLabel.Text = "Writing definitions file."

                Case FileTypes.MAIN_SCRIPT
                    ' FileType.ToString() inserts the enum member name, so the label reads
                    ' "Writing configuration MAIN_SCRIPT file."
                    StatusLabel.Text = "Writing configuration " & FileType.ToString() & " file."
            End Select

            'Start Transfer from file (*ksc) with communication
            If CommSocket.GetInstance().connection._CommunicationMethod = CommunicationMethods.Ethernet_UDP Then

                'Creating packets to send
                'Creat ack driverOkReply for each packet
                Dim pakets As Byte()() = createPaketsForScript([File])

                'Send ATA to device
                Dim res As Integer = CommSocket.GetInstance.CommunicateWithConnectedDevice(baStartDatTransferCmd, baOutputScriptBuffer)
                ' The start command is logged in RichTextBox3 before its result is checked.
                Me.RichTextBox3.Text = Me.RichTextBox3.Text & vbCrLf & "Sending --> " & System.Text.Encoding.ASCII.GetString(baStartDatTransferCmd) & vbCrLf
                ' A negative result means the start command exchange failed. Otherwise the
                ' device's reply sits in baOutputScriptBuffer, which was sized to the length of
                ' the script OK reply.
                If res >= 0 Then

                    'Get responce from devise if it is Ready to get next paket
                    sOutputBuffer = System.Text.Encoding.ASCII.GetString(baOutputScriptBuffer)

                    RichTextBox3.Text = RichTextBox3.Text & vbCrLf & sOutputBuffer & vbCrLf

                    ' Either error code means the device lacks memory for the text; the reply is
                    ' kept in StringResult.
                    If (sOutputBuffer.Contains("ERR 011") Or sOutputBuffer.Contains("ERR -11")) Then
                        MsgBox("There is not enougth memory space for your configuration,please clean device configuration and try again.")
                        StringResult = sOutputBuffer
                        Return False
                    ElseIf (sOutputBuffer.Contains("READY")) Then

                        ' All packets go to currentConn's IP and port in one call, and the final
                        ' reply lands in the same buffer, overwriting the READY reply.
                        res = CommSocket.GetInstance.CommunicateWithDeviceUDPForSendingConfScript(currentConn.IP, currentConn.Port, pakets, baOutputScriptBuffer)

                        If res > 0 Then

                            sOutputBuffer = System.Text.Encoding.ASCII.GetString(baOutputScriptBuffer)
                            ' Any reply without "OK" counts as failure even when the call returned
                            ' a positive count.
                            If Not sOutputBuffer.Contains("OK") Then
                                Return False
                            Else

                                'sync sleep before we reconfig the device
                                SyncSleep(2)
                                If FileType = FileTypes.MAIN_SCRIPT Then
                                End If
                                Return True
                            End If
                        Else

                            If (stringFormatRes.Equals(sOutputBuffer)) Then
                                Return (False)
                            Else
                                Return False
                            End If
                        End If
                    Else
                        Return False
                    End If
                Else
                    If baResetComand.Equals(baOutputScriptBuffer) Then

                        RichTextBox3.Text = System.Text.Encoding.ASCII.GetString(baOutputScriptBuffer)

                        Return False
                    Else

                    End If

                End If
            ElseIf CommSocket.GetInstance.connection._CommunicationMethod = CommunicationMethods.Serial_USB Then

                ' Any exception on the serial path, such as a port that cannot open, shows its
                ' message and returns False.
                Try
                    'Open port
                    If Not CommSocket._serialPort.IsOpen Then CommSocket._serialPort.Open()
                    ' Discarding unread input keeps stale bytes from being read by Timer1_Tick as
                    ' the reply to the start command.
                    CommSocket._serialPort.DiscardInBuffer()
                    CommSocket._serialPort.ReadTimeout = 10000
                    CommSocket._serialPort.Write(baStartDatTransferCmd, 0, baStartDatTransferCmd.Length)
                    usbDebugList.Items.Add(System.Text.Encoding.ASCII.GetString(baStartDatTransferCmd) & vbNewLine)

                    ' Timer1_Tick does the actual reading. Each tick empties StringResult; when
                    ' bytes are waiting it stores them, sets flag and pushes TimeOut 10 seconds
                    ' ahead.
                    Timer1.Enabled = True
                    Timer1.Interval = 1
                    ' flag must be cleared before the wait, or a reply from an earlier exchange
                    ' would end it at once.
                    flag = False
                    TimeOut = Now.AddSeconds(10)
                    While flag = False

                        ' The loop runs on the UI thread, and Windows Forms timer ticks are raised
                        ' through the message queue. DoEvents is what lets Timer1 run here;
                        ' without it flag could never change and only the 10-second deadline would
                        ' end the loop.
                        System.Windows.Forms.Application.DoEvents()

                        If Now > TimeOut Then

                            usbDebugList.Items.Add("TimeOut is over" & vbNewLine)
                            Return False
                        End If

                    End While

                    ' A tick that finds no bytes clears StringResult without clearing flag, so the
                    ' first wait can end with an empty result. In that case the code waits up to 5
                    ' more seconds for a tick that brings data.
                    If StringResult = "" Then
                        flag = False
                        TimeOut = Now.AddSeconds(5)

                        While flag = False

                            System.Windows.Forms.Application.DoEvents()

                            'Wait for check the Timeout settings
                            If Now > TimeOut Then
                                usbDebugList.Items.Add("TimeOut is over" & vbNewLine)
                                Return False
                            End If

                        End While

                    End If

                    usbDebugList.Items.Add(StringResult & vbNewLine)
                    ' Only "ERR 011" is checked on this path; a reply with neither it nor "READY"
                    ' falls through to the False below.
                    If StringResult.Contains("ERR 011") Then
                        MsgBox("There is not enougth memory space for your configuration,please clean device configuration and try again.")
                        Return False
                    ElseIf StringResult.Contains("READY") Then
                        ' This pauses 100 ms after READY before the first packet goes out.
                        System.Threading.Thread.Sleep(100)
                        ' The packets are rebuilt from the same text by createPaketsForScript
                        ' inside this call. The first packet's deadline is the TimeOut left by the
                        ' last tick that received data.
                        If SendingUpgradeFileThroughUsb([File]) = True Then
                            If FileType = FileTypes.MAIN_SCRIPT Then
                            End If
                            Return True
                        End If

                        Return False
                    End If

                    Return (False)
                Catch exc As Exception
                    MsgBox(exc.Message)
                    Return False
                End Try

            End If
        Else
            ' A single over-long line rejects the whole file before anything is sent.
            MsgBox("Commands are too long,please try to decrease the commands length.")
            Return (False)
        End If
    End Function

    ''' <summary>
    ''' Sends "#RESET" plus CR and waits for the device to come back, without reading any reply. It
    ''' returns True unless an exception is thrown. Over UDP the progress bar moves 10 in total,
    ''' over serial 15. A communication method other than UDP, USB or COM does nothing and still
    ''' returns True.
    ''' </summary>
    Private Function RestartDevice(ByVal method As CommunicationMethods) As Boolean
        Dim stStartTransferCommand As String
        Dim baStartDatTransferCmd As Byte()
        Dim StringRecevedFromDevice As String
        Dim stFormatRestartCommand As String
        Dim baBytesExpectedToReceive As Byte()
        Dim sBytesInputBuffer As Byte()

        stStartTransferCommand = "#RESET" & vbCr
        stFormatRestartCommand = "#02@RESET" & vbCr
        baStartDatTransferCmd = Encoding.ASCII.GetBytes(stStartTransferCommand)
        baBytesExpectedToReceive = Encoding.ASCII.GetBytes(stFormatRestartCommand)
        sBytesInputBuffer = New Byte() {}

        Try
            Select Case method
                '----------
                'Reseting with UDP communication method.

                Case CommunicationMethods.Ethernet_UDP

                    Me.ProgressBar1.Increment(5)
                    Me.StatusLabel.Text = "Restarting the device..."
                    'Sending restart to device
                    CommSocket.GetInstance.CommunicateWithConnectedDevice(baStartDatTransferCmd, sBytesInputBuffer)

                    'Sleep unitell the device restart
                    SyncSleep(5)

                    Me.StatusLabel.Text = "Initializing the device..."


                    Me.ProgressBar1.Increment(5)

                ' Timer1 is stopped first so its ticks do not read from the port while it is
                ' reopened and closed around the reset.
                Case CommunicationMethods.Serial_USB, CommunicationMethods.Serial_COM
                    Timer1.Stop()
                    Me.ProgressBar1.Increment(5)

                    'Sleep unitell the device restart
                    SyncSleep(5)

                    Me.StatusLabel.Text = "Restarting the device..."

                    'Opent the com port
                    CommSocket.GetInstance.InitCOM(currentConn.SerialPort)

                    'Sending restart to device
                    CommSocket._serialPort.Write(baStartDatTransferCmd, 0, baStartDatTransferCmd.Length)
                    usbDebugList.Items.Add("Sending " & System.Text.Encoding.ASCII.GetString(baStartDatTransferCmd) & vbNewLine)

                    'close the com port
                    Try

                        ' Closing the port after the write leaves it shut during the restart. If
                        ' Close throws, the port object is disposed and cleared, and Timer1_Tick
                        ' then returns at once because _serialPort is Nothing.
                        CommSocket._serialPort.Close()

                    Catch ex As Exception
                        CommSocket._serialPort.Dispose()
                        CommSocket._serialPort = Nothing
                    End Try


                    Me.ProgressBar1.Increment(5)
                    Me.StatusLabel.Text = "Initializing the device..."

                    SyncSleep(5)


                    StringRecevedFromDevice = ""

                    Me.ProgressBar1.Increment(5)

            End Select

            Return (True)

        Catch ex As Exception
            Return (False)

        End Try

    End Function

    ''' <summary>
    ''' Limits are 500 characters per line for the main script and the port definitions and 2000
    ''' for driver files; any other file type is not checked and passes. Returns False at the first
    ''' line over its limit; an empty array passes.
    ''' </summary>
    Private Function IsMaxLineLength(ByVal lines As String(), ByVal type As FileTypes) As Boolean

        ' The limits are typed Object, so the comparisons below run through late binding, which
        ' needs Option Strict Off.
        Dim maxScriptLineLength As Object = 500
        Dim maxKdrdeviceLineLength As Object = 2000

        For index As Integer = 0 To lines.Length - 1

            If (type = FileTypes.MAIN_SCRIPT Or type = FileTypes.PORT_DEF) And lines(index).Length > maxScriptLineLength Then
                Return (False)
            ElseIf type = FileTypes.KDR And lines(index).Length > maxKdrdeviceLineLength Then
                Return (False)
            End If
        Next

        Return (True)
    End Function

    ''' <summary>
    ''' Cuts the text into consecutive 54-byte chunks and wraps each in a 4-byte header and the
    ''' 2-byte trailer. For 120 characters, 120 \ 54 = 2 full 60-byte packets hold bytes 0-53 and
    ''' 54-107, and a last 18-byte packet holds bytes 108-119 with length field 14. When the length
    ''' divides evenly, as with 108, the last packet is 6 bytes with no data and length field 2.
    ''' ASCII encoding gives one byte per character, so the character count used here matches the
    ''' byte count.
    ''' </summary>
    Private Function createPaketsForScript(ByVal RowData As StringBuilder) As Byte()()
        ' Every packet ends with these two 'A' bytes, and the length field counts them.
        Dim AckData As Byte() = New Byte() {AscW("A"c), AscW("A"c)}
        Dim packetCounter As Integer
        Dim AckResponses As Int32
        Dim signature As String = "JANE"
        Dim scriptData As String = RowData.ToString()
        Dim scriptBytes As Byte() = System.Text.Encoding.ASCII.GetBytes(scriptData)
        Dim packetLenght As Integer = 60
        ' Each packet carries packetLenght - 6 = 54 data bytes; numberOfLines counts the full
        ' packets and restDataLines the bytes left for the last one.
        Dim numberOfLines As Integer = RowData.Length \ (packetLenght - 6)
        Dim restDataLines As Integer = RowData.Length Mod (packetLenght - 6)
        Dim paketHeader As Byte() = New Byte(packetLenght - 1) {}
        Dim byte1 As Byte
        Dim byte2 As Byte
        Dim byte3 As Byte
        Dim byte4 As Byte
        Dim beginDataLine As Integer = packetLenght - 6
        ' 56 is the length field of a full packet: 54 data bytes plus the 2 trailer bytes, with
        ' the header excluded.
        Dim endDataLine As Integer = packetLenght - 4
        Dim strPack As String
        Dim paketSrtingList As String

        ' An upper bound of numberOfLines gives one slot more than the full packets. That slot
        ' holds the remainder packet, which exists even when it holds no data.
        Dim paketsList As Byte()() = New Byte(numberOfLines)() {}


        packetCounter = 0
        'Creat paket bytes and add it to list
        For index As Integer = 0 To numberOfLines

            If (index = numberOfLines) Then

                ' The last packet shrinks to restDataLines + 6 bytes, and packetLenght and
                ' endDataLine are reset to match, so its trailer position and length field follow
                ' its real size.
                Dim lastPaketH As Byte() = New Byte(restDataLines + 6 - 1) {}
                packetLenght = restDataLines + 6
                endDataLine = packetLenght - 4
                Dim headercounter1 As Integer = 0
                For lineCounter As Integer = packetCounter To packetCounter + restDataLines - 1
                    ' Data starts at offset 4, after the header; packetCounter is the text offset
                    ' of this packet's first byte.
                    lastPaketH(headercounter1 + 4) = scriptBytes(packetCounter + headercounter1)
                    headercounter1 += 1
                Next
                '------------- -
                byte1 = CByte(((index + 1) \ 256))
                ' Packet numbers start at 1 and go big-endian into bytes 0-1, so index 299 gives
                ' number 300, stored as 1 and 44. Numbers above 65535 make CByte raise
                ' OverflowException, which caps a script at 65535 packets, about 3.5 MB.
                byte2 = CByte(((index + 1) Mod 256))
                byte3 = CByte((endDataLine \ 256))
                byte4 = CByte((endDataLine Mod 256))
                ' Header bytes 2-3 hold endDataLine big-endian: 0 and 56 for a full packet, or 0
                ' and restDataLines + 2 for the last one.
                lastPaketH(0) = byte1
                lastPaketH(1) = byte2
                lastPaketH(2) = byte3
                lastPaketH(3) = byte4
                lastPaketH(packetLenght - 2) = AckData(0)
                lastPaketH(packetLenght - 1) = AckData(1)
                '-------------
                paketsList(index) = lastPaketH
                strPack = System.Text.Encoding.ASCII.GetString(lastPaketH, 4, packetLenght - 6)

            Else

                If ((index Mod 100) = 0) Then
                    AckResponses = 0
                End If
                Dim lastPaketH As Byte() = New Byte(packetLenght - 1) {}

                Dim headercounter As Integer = 0
                For lineCounter As Integer = packetCounter To packetCounter + beginDataLine - 1

                    Dim bytes = System.Text.Encoding.ASCII.GetString(scriptBytes, packetCounter, packetLenght - 6)
                    ' This copies 54 bytes starting at packetCounter into offsets 4-57, leaving
                    ' 58-59 for the trailer.
                    lastPaketH(headercounter + 4) = scriptBytes(packetCounter + headercounter)
                    headercounter += 1
                Next

                byte1 = CByte(((index + 1) \ 256))
                byte2 = CByte(((index + 1) Mod 256))
                byte3 = CByte((endDataLine \ 256))
                byte4 = CByte((endDataLine Mod 256))
                lastPaketH(0) = byte1
                lastPaketH(1) = byte2
                lastPaketH(2) = byte3
                lastPaketH(3) = byte4
                lastPaketH(packetLenght - 2) = AckData(0)
                lastPaketH(packetLenght - 1) = AckData(1)

                paketsList(index) = lastPaketH
                paketSrtingList = System.Text.Encoding.ASCII.GetString(lastPaketH, 4, packetLenght - 6)
            End If
            ' The text offset advances by 54 for the next packet; after the last iteration the
            ' value is not used again.
            packetCounter += beginDataLine
        Next

        Dim RowPacketsString As String() = New String(paketsList.Length - 1) {}
        RowPacketsString = FromPacketToString(paketsList)

        Return (paketsList)
    End Function

    ''' <summary>
    ''' Returns each packet's data section, skipping the 4 header bytes and the 2 trailer bytes.
    ''' Every packet the builders here produce is at least 6 bytes, so the count passed to GetString
    ''' is never negative.
    ''' </summary>
    Private Function FromPacketToString(ByVal pakets As Byte()()) As String()
        Dim bufStringList As String() = New String(pakets.Length - 1) {}

        For index As Integer = 0 To pakets.Length - 1
            bufStringList(index) = System.Text.Encoding.ASCII.GetString(pakets(index), 4, pakets(index).Length - 6)
        Next

        Return bufStringList
    End Function

#End Region 'Functions

#Region "Events"

#Region "Macro's commands window"

    Private Sub DeviceToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DeviceToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' This runs on MouseUp rather than on each scroll step, so devices are refreshed and the
    ''' edited command is rebuilt once the slider is released. Focus then returns to the slider.
    ''' </summary>
    Private Sub trbDbValue_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trbDbValue.MouseUp
        RefreshDevices()
        UpdateCommandWithParametersQuiet(editCommand)
        trbDbValue.Focus()
    End Sub

    ''' <summary>
    ''' Changing the direction triggers the same refresh and quiet command update as releasing the
    ''' slider.
    ''' </summary>
    Private Sub cmbxDirection_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbxDirection.SelectedIndexChanged
        RefreshDevices()
        UpdateCommandWithParametersQuiet(editCommand)
    End Sub

    Private Sub cmbxStage_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbxStage.SelectedIndexChanged
        ' sender is Object, so SelectedIndex is resolved by late binding. Stages 0 and 3 show the
        ' dB slider and hide the channel list. Stages 1 and 2 show the channel list in the place
        ' of the revisions combo and leave the slider as it was. Any other index hides the slider.
        If sender.SelectedIndex = 0 Or sender.SelectedIndex = 3 Then
            trbDbValue.Visible = True
            trbDbValue.Location = New Point(8, 106)
            lblDbValue.Visible = True
            trbDbValue.Focus()
            lblDbValue.Location = New Point(6, 90)
            cmbxChannelList.Visible = False
            lblChannelList.Visible = False
        ElseIf sender.SelectedIndex = 1 Or sender.SelectedIndex = 2 Then
            cmbxChannelList.Visible = True
            cmbxChannelList.Location = cmbxRevisions.Location
            lblChannelList.Location = lblRevisionsList.Location
            lblChannelList.Visible = True
        Else
            trbDbValue.Visible = False
            lblDbValue.Visible = False
        End If

        ' Here RefreshCommandBytes runs before the quiet command update, instead of
        ' RefreshDevices.
        RefreshCommandBytes()
        UpdateCommandWithParametersQuiet(editCommand)
    End Sub

    ''' <summary>
    ''' Mouse-wheel changes reuse the MouseUp handler, which ignores both arguments, so passing
    ''' Nothing is enough.
    ''' </summary>
    Private Sub trbDbValue_Scroll_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trbDbValue.MouseWheel
        trbDbValue_Scroll(Nothing, Nothing)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CreatePortDefInIFile()
    End Sub


    Private Sub tblAdvancedControls_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tblAdvancedControls.Paint

    End Sub

    Private Sub ChangeColorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeColorToolStripMenuItem.Click
        InitializeColorDialog()
        Dim r As DialogResult
        r = ColorDialog1.ShowDialog()

        If r.Equals(System.Windows.Forms.DialogResult.OK) Then
            Dim red As Integer
            Dim green As Integer
            Dim blue As Integer

            ' Each channel is rounded to the nearest multiple of 8 using Math.Round's default
            ' round-half-to-even. So 12/8 = 1.5 gives 16, 4/8 = 0.5 gives 0, and 253/8 ≈ 31.6
            ' gives 256, which the check below clamps to 255.
            red = CInt(Math.Round(ColorDialog1.Color.R / 8) * 8)
            If CInt(red) = CInt(256) Then
                red = 255
            End If

            green = CInt(Math.Round(ColorDialog1.Color.G / 8) * 8)
            If CInt(green) = CInt(256) Then
                green = 255
            End If

            blue = CInt(Math.Round(ColorDialog1.Color.B / 8) * 8)
            If CInt(blue) = CInt(256) Then
                blue = 255
            End If


            Dim btn As RCButton = New RCButton
            btn = RCDevice.GetInstance().GetCurrentButton()
        End If
    End Sub

    ''' <summary>
    ''' Keeps CopyMe's result across the modal firmware dialog and assigns it back afterwards. After
    ''' the dialog, currentConn refers to that saved object rather than to anything the dialog left
    ''' in it.
    ''' </summary>
    Private Sub LoadFWToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LoadFWToolStripMenuItem.Click
        Dim cn As New Connections

        cn = currentConn.CopyMe
        LoadFirmwareUpgrade.ShowDialog()
        currentConn = cn
    End Sub

    Private Sub txtStartAfter_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartAfter.TextChanged
        Dim i As Integer

        Try
            ' Integer.Parse throws on empty, non-numeric or out-of-range text, and the empty Catch
            ' ignores that. currentRCButton therefore keeps its last valid value while the text is
            ' being typed.
            i = Integer.Parse(txtStartAfter.Text)
            currentRCButton.StartAfter = i
        Catch

        End Try
    End Sub

    Private Sub txtRepeatEvery_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRepeatEvery.TextChanged
        Dim i As Integer

        Try
            ' This follows the same parse-or-keep rule as StartAfter.
            i = Integer.Parse(txtRepeatEvery.Text)
            currentRCButton.RepeatEvery = i
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Timer1 feeds this while a serial exchange waits. It returns without touching flag when the
    ''' port is missing or closed, so the waiting loops then end only by their deadlines.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Dim receivedData() As Byte = New Byte() {}
        ' StringResult is emptied on every tick, even when no data arrives; this is why
        ' SendConfigFile checks for an empty result after its first wait.
        StringResult = ""
        Dim bytesCounter As Integer

        If CommSocket._serialPort IsNot Nothing Then
            If Not CommSocket._serialPort.IsOpen Then Return
        Else
            Return
        End If

        If CommSocket._serialPort.BytesToRead() > 0 Then

            ' The empty array is resized to the count waiting now, and up to that many bytes are
            ' read. The whole array is decoded, so one tick can hold several device replies or
            ' only part of one.
            ReDim Preserve receivedData(CommSocket._serialPort.BytesToRead() - 1)
            bytesCounter = CommSocket._serialPort.Read(receivedData, 0, receivedData.Length)
            StringResult = System.Text.Encoding.ASCII.GetString(receivedData)
            RichTextBox3.Text &= System.Text.Encoding.ASCII.GetString(receivedData) & vbCr
            ' Each reply pushes the deadline 10 seconds past the last data;
            ' SendingUpgradeFileThroughUsb waits against this deadline for every packet.
            TimeOut = Now.AddSeconds(10)
            recevedCounter += 1
            flag = True
            Return

        End If

    End Sub

    ''' <summary>
    ''' Builds the packets from the stream and hands them, with the file name, to CommSocket,
    ''' returning its result.
    ''' </summary>
    Private Function SendingFileThroughSerialPort(ByVal f As System.IO.MemoryStream, ByRef res As String, ByVal fileName As String) As Boolean
        Dim strings(), orderedStings() As String
        Dim packetDataLength As Integer
        Dim fileLenght As Int32 = f.Length
        Dim ackData() As Byte = New Byte() {}
        Dim packetLenght As Integer = 60
        Dim numberOfPackets As Integer


        numberOfPackets = (f.Length / (packetLenght - 6))
        ReDim orderedStings(numberOfPackets)

        Dim paketsList As Byte()()
        paketsList = CreatePacketForUpgradeWithMemoryStream(f)
        ReDim strings(paketsList.Length - 1)
        packetDataLength = CInt((paketsList.Length / 100).ToString())


        If Not CommSocket.GetInstance.SendFileToDeviceThroughConnectedSerialPort(paketsList, fileName) Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Writes each packet and waits for Timer1_Tick to report a reply before sending the next. A
    ''' reply containing "ERR", or no reply before TimeOut, returns False. The loop runs one step
    ''' past the last packet, sending nothing and only waiting. If TimeOut passes first, or a
    ''' trailing reply without "ERR" arrives, the result is True.
    ''' </summary>
    Private Function SendingUpgradeFileThroughUsb(ByVal File As StringBuilder) As Boolean

        Dim i As Double
        Dim maxLineLength As Int32 = 60
        Dim FileToSend As Byte()() = createPaketsForScript([File])
        Dim paketsCounter As Int32 = 0
        Dim strsp As String
        Dim str As String


        Try
            ' i is a Double and serves as the packet index through implicit conversion; it runs to
            ' FileToSend.Length inclusive for the final wait-only step.
            For i = 0 To FileToSend.Length

                If Not i = FileToSend.Length Then

                    str = System.Text.Encoding.ASCII.GetString(FileToSend(i), 4, FileToSend(i).Length - 5)

                    ' The log shows the 1-based packet number in hex, so index 254 appears as FF.
                    usbDebugList.Items.Add("Sending -- >" & Conversion.Hex(i + 1) & vbNewLine)
                    CommSocket._serialPort.Write(FileToSend(i), 0, FileToSend(i).Length)

                    ' Clearing flag after each write makes the loop below wait for a fresh tick
                    ' that brings data.
                    flag = False
                    paketsCounter += 1

                Else
                    flag = False
                End If

                While flag = False

                    System.Windows.Forms.Application.DoEvents()

                    ' TimeOut is not renewed here; it stays 10 seconds after the last received
                    ' data, as set by Timer1_Tick, so each packet gets whatever is left of that
                    ' window.
                    If Now > TimeOut Then
                        If i <> FileToSend.Length Then
                            usbDebugList.Items.Add("No Answer" & vbNewLine)
                            Return False
                        End If
                        strsp = StringResult
                        Return True
                    End If

                End While

                usbDebugList.Items.Add(StringResult & vbNewLine)


                If StringResult.Contains("ERR") Then
                    Return False
                End If
            Next
        Catch ex As Exception
            ' An exception still yields True when i has reached FileToSend.Length or one past it,
            ' that is, after every packet was written.
            If Not (i = FileToSend.Length Or (i - 1) = FileToSend.Length) Then
                Return False
            End If
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Uses the same packet layout as createPaketsForScript, but the data comes from successive
    ''' f.Read calls starting at the stream's current position. The caller must set Position to the
    ''' start to send the whole stream. Each packet's data section is also stored as a string in ss,
    ''' which is resized to one entry per packet.
    ''' </summary>
    Public Function CreatePacketForUpgradeWithMemoryStream(ByVal f As System.IO.MemoryStream) As Byte()()
        Dim packetDataLength As Int32
        Dim AckData As Byte() = New Byte() {AscW("A"c), AscW("A"c)}
        Dim AckResponses As Int32
        Dim packetLenght As Integer = 60
        Dim numberOfLines As Integer = (f.Length \ (packetLenght - 6))
        Dim restDataLines As Integer = (f.Length Mod (packetLenght - 6))

        Dim paketHeader As Byte() = New Byte(packetLenght - 1) {}
        Dim byte1 As Byte
        Dim byte2 As Byte
        Dim byte3 As Byte
        Dim byte4 As Byte
        Dim beginDataLine As Integer = packetLenght - 6
        Dim endDataLine As Integer = packetLenght - 4

        packetDataLength = CInt((numberOfLines / 100).ToString())

        Dim paketsList As Byte()() = New Byte(numberOfLines)() {}
        packetDataLength = CInt((numberOfLines / 25).ToString())


        ' ReDim Preserve keeps existing ss entries up to the new size; every index from 0 to
        ' numberOfLines is overwritten below.
        ReDim Preserve ss(numberOfLines)

        For index As Integer = 0 To numberOfLines

            If index = numberOfLines Then

                Dim lastPaketH As Byte() = New Byte(restDataLines + 6 - 1) {}
                packetLenght = restDataLines + 6
                endDataLine = packetLenght - 4

                ' The remainder of restDataLines bytes goes at offset 4. When the stream length is
                ' a multiple of 54 this reads nothing, and the packet is only header and trailer.
                f.Read(lastPaketH, 4, restDataLines)
                byte1 = CByte(((index + 1) \ 256))
                byte2 = CByte(((index + 1) Mod 256))
                byte3 = CByte((endDataLine \ 256))
                byte4 = CByte((endDataLine Mod 256))
                lastPaketH(0) = byte1
                lastPaketH(1) = byte2
                lastPaketH(2) = byte3
                lastPaketH(3) = byte4
                lastPaketH(packetLenght - 2) = AckData(0)
                lastPaketH(packetLenght - 1) = AckData(1)
                paketsList(index) = lastPaketH
                Dim str As String = System.Text.Encoding.ASCII.GetString(lastPaketH, 4, packetLenght - 6)
                ss(index) = str
            Else
                If index Mod 100 = 0 Then
                    AckResponses = 0
                End If
                Dim lastPaketH = New Byte(packetLenght - 1) {}
                ' This reads the next 54 bytes into offsets 4-57, leaving the last two for the
                ' trailer.
                f.Read(lastPaketH, 4, beginDataLine)
                byte1 = CByte(((index + 1) \ 256))
                byte2 = CByte(((index + 1) Mod 256))
                byte3 = CByte((endDataLine \ 256))
                byte4 = CByte((endDataLine Mod 256))
                lastPaketH(0) = byte1
                lastPaketH(1) = byte2
                lastPaketH(2) = byte3
                lastPaketH(3) = byte4
                lastPaketH(packetLenght - 2) = AckData(0)
                lastPaketH(packetLenght - 1) = AckData(1)
                paketsList(index) = lastPaketH
                Dim str As String = System.Text.Encoding.ASCII.GetString(lastPaketH, 4, packetLenght - 6)
                ss(index) = str
            End If
        Next

        Return paketsList
    End Function

#End Region 'Macro's commands window

#End Region 'Events

End Class 'frmMain
'#######################################################################'
