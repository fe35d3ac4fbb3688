' Connects the form to a unit over UDP, COM or USB through the CommSocket singleton, sending ASCII
' commands that end in a carriage return and parsing the text replies into DeviceDetail objects.
' ConnectDevice stores the link in CommSocket, reads the unit through GetDeviceDetails and checks
' the model with GetDeviceType. It then reads passwords with GetRCDeviceDetails and, for models
' containing "SV" or "SL", the "#2@" unit with GetSlaveDetails, before switching labels, buttons
' and menus to connected; DisconnectDevice sets them back. Every query needs CommSocket.connection
' set first, because each exchange opens the port stored there. The LED helpers translate button
' colours on pnlButtonLighting to and from per-button byte arrays.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Fields"

#End Region

    ''' <summary>
    ''' Sends the queries in the command array one at a time, in array order, and picks the parser
    ''' for each reply by comparing the command text in the Select Case. Any exception raised while
    ''' parsing, such as indexing past the end of a split reply, falls through to the Catch, and the
    ''' whole call then gives Nothing instead of a partly filled DeviceDetail.
    ''' </summary>
    Public Function GetRCDeviceDetails() As DeviceDetail
        Dim response As String

        Dim result As New DeviceDetail()

        Dim TempString As String = vbNullChar
        Dim QueryADMIN_PASSWORD As String = "#PASS? ADMIN" & vbCr
        Dim QueryDESCRIPTION As String = "#DESCRIPTION? 1" & vbCr   '<-DESCRIPTION
        Dim QueryUSER_PASSWORD As String = "#PASS? USER" & vbCr
        Dim QuerySECUR As String = "#SECUR?" & vbCr                 '<-SECURITY CODE?
        Dim QueryLOCK_KEY As String = "#LOCK-KEY?" & vbCr
        Dim QueryADDR As String = "#" & vbCr
        Dim QueryVERSION As String = "#VERSION?" & vbCr             '<-FIRMWARE
        Dim QueryMODEL As String = "#MODEL?" & vbCr                 '<-MODEL
        Dim QuerySN As String = "#SN?" & vbCr                       '<-Serial Num
        Dim QueryNAME As String = "#NAME?" & vbCr
        Dim QueryNETMASK As String = "#NTMSK?" & vbCr
        Dim QueryDHCP As String = "#NTDH?" & vbCr
        Dim QueryMAC As String = "#NTMC?" & vbCr
        Dim QueryIP As String = "#NTIP?" & vbCr
        Dim QueryGATE As String = "#NTGT?" & vbCr
        Dim QueryBACKLIT As String = "#BACKLIT?" & vbCr
        Dim QueryETHP As String = "#ETHP?" & vbCr

        ' The order of this array is the order of the exchanges. The admin password reply also
        ' sets the form's AdminPass, and ConnectDevice relies on this call to read both passwords.
        Dim command As String() = {QueryNAME, _
                                   QueryBACKLIT, _
                                   QueryUSER_PASSWORD, QueryADMIN_PASSWORD, _
                                   QuerySECUR, QueryLOCK_KEY, _
                                   QueryADDR, _
                                   QueryMODEL, QuerySN, QueryVERSION}
        Dim responseArray As String()
        responseArray = New String(11) {}

        Dim IsConnectionSucsess As Boolean = False
        Dim bArrResponse As Byte() = New Byte(-1) {}
        Dim len As Integer
        Dim respStr As String
        Dim respStrArry As String()
        Dim temp As String = " "

        Try

            ' Every command gets its own exchange: the port named in the stored connection is
            ' opened, one command is written, bArrResponse is read as the reply once the call
            ' returns, and the port is closed again before parsing starts.
            For i As Integer = 0 To command.Length - 1
                Dim Output As Byte() = System.Text.Encoding.ASCII.GetBytes(command(i))
                CommSocket.GetInstance.InitCOM(CommSocket.GetInstance().connection._ComPort)
                len = CommSocket.GetInstance().CommunicateWithConnectedDevice(Output, bArrResponse)
                respStr = System.Text.Encoding.ASCII.GetString(bArrResponse)
                CommSocket.GetInstance().CloseCOM()

                Select Case command(i)
                    Case QueryGATE
                        respStrArry = respStr.Split(" ")
                        result.gateway = respStrArry(1)
                        ' The Boolean result is not checked, so an address that cannot be
                        ' normalised is kept exactly as it was read.
                        CheckIPvalidation(result.gateway)
                        respStrArry = Nothing

                    Case QueryNETMASK
                        respStrArry = respStr.Split(" ")
                        result.netMask = respStrArry(1)
                        CheckIPvalidation(result.netMask)
                        respStrArry = Nothing

                    Case QueryIP
                        respStrArry = respStr.Split(" ")
                        result.ip = respStrArry(1)
                        CheckIPvalidation(result.ip)
                        respStrArry = Nothing

                    Case QueryMAC
                        respStrArry = respStr.Split(" ")
                        result.mac = respStrArry(1)
                        respStrArry = Nothing

                    Case QueryUSER_PASSWORD
                        ' The password is read only while the configured device name contains
                        ' "RC-6". It is the text after the first comma of the second word, so a
                        ' second word "x,y" gives "y". A second word without a comma throws, and
                        ' the Catch below turns that into Nothing.
                        If currentConfig.deviceProps.Name.Contains("RC-6") Then '<- RC-6 IP SHOULD BE IN SECOND PLACE.....

                            respStrArry = respStr.Split(" ")
                            If respStrArry.Length > 1 Then
                                Dim temp2 As String = respStrArry(1)
                                respStrArry = temp2.Split(",")
                                result.userPass = respStrArry(1)
                                respStrArry = Nothing
                            End If

                        End If


                    Case QueryADMIN_PASSWORD
                        If currentConfig.deviceProps.Name.Contains("RC-6") Then
                            respStrArry = respStr.Split(" ")
                            If respStrArry.Length > 1 Then
                                Dim temp2 As String = respStrArry(1)
                                respStrArry = temp2.Split(",")
                                result.adminPass = respStrArry(1)
                                respStrArry = Nothing

                                ' Copies the password to the form-level AdminPass so that code
                                ' outside this method sees it without going through the returned
                                ' DeviceDetail.
                                AdminPass = result.adminPass
                            End If
                        End If

                    Case QuerySECUR 'Secure mode

                        ' The secure mode is kept as the raw second word. A reply with no space
                        ' leaves secureMode unset instead of failing.
                        respStrArry = respStr.Split(" ")
                        If respStrArry.Length > 1 Then

                            result.secureMode = respStrArry(1)
                            respStrArry = Nothing


                        End If

                    Case QueryNAME
                        respStrArry = respStr.Split(" ")
                        If respStrArry.Length > 1 Then
                            result.name = respStrArry(1)
                            respStrArry = Nothing
                        End If

                    Case QueryDESCRIPTION '"#DESCRIPTION? 1"

                        If respStr.Contains("ERR") Then
                            result.desc = ""
                        Else
                            If respStrArry.Length > 1 Then
                                respStrArry = respStr.Split(" ")
                                Dim temp2 As String = respStrArry(1)
                                respStrArry = temp2.Split(",")
                                result.desc = respStrArry(1)
                                respStrArry = Nothing
                            End If
                        End If

                    Case QueryBACKLIT
                        respStrArry = respStr.Split(" ")
                        If respStrArry.Length > 1 Then
                            result.dimlightPower = respStrArry(1)
                            respStrArry = Nothing
                        End If

                    Case QueryLOCK_KEY
                        respStrArry = respStr.Split(" ")
                        If respStrArry.Length > 1 Then
                            result.unlockKeypadpinCode = respStrArry(1)
                            respStrArry = Nothing
                        End If

                    ' The reply to "#" carries the unit's ID between "~" and "@": for "~01@ OK",
                    ' splitting at "~" gives "01@ OK", and splitting that at "@" gives "01".
                    Case QueryADDR

                        respStrArry = respStr.Split("~")
                        If respStrArry.Length > 1 Then
                            Dim LtempString As String() = respStrArry(1).Split("@")
                            result.knetID = LtempString(0)
                        End If
                        respStrArry = Nothing

                    Case QueryETHP
                        respStrArry = respStr.Split(" ")
                        result.port = respStrArry(1)
                        respStrArry = Nothing

                    Case QueryDHCP
                        respStrArry = respStr.Split(" ")
                        ' Only an exact "0" counts as DHCP off; any other text, including a word
                        ' with trailing characters, counts as on.
                        If respStrArry(1) = "0" Then
                            result.dhcpEnabeld = False
                        Else
                            result.dhcpEnabeld = True
                        End If
                        respStrArry = Nothing

                    Case QueryVERSION
                        ' The firmware is taken from the second line of the reply, as the word
                        ' after its first space; a reply of a single line leaves firmwareVersion
                        ' unset.
                        respStrArry = respStr.Split(vbLf)
                        If respStrArry.Length > 1 Then
                            Dim firmwareLine As String = respStrArry(1)
                            respStrArry = firmwareLine.Split(" ")
                            result.firmwareVersion = respStrArry(1)
                            respStrArry = Nothing
                        End If

                    Case QueryMODEL
                        ' The model is the second word cut at the first "~", so anything the unit
                        ' appends after a "~" is dropped.
                        respStrArry = respStr.Split(" ")
                        If respStrArry.Length > 1 Then
                            respStrArry = respStrArry(1).Split("~")
                            result.model = respStrArry(0)
                            respStrArry = Nothing

                        End If
                    Case QuerySN
                        respStrArry = respStr.Split(" ")
                        If respStrArry.Length > 1 Then
                            respStrArry = respStrArry(1).Split("~")
                            result.serialNum = respStrArry(0)
                            respStrArry = Nothing

                        End If

                End Select
            Next

            ' Reached only when every reply has parsed; the Catch returns Nothing and discards any
            ' values already read.
            Return result
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Queries the unit addressed with the "#2@" prefix. Only the commands placed in the command
    ''' array are sent, and ConnectDevice uses the model read here as the slave description. It
    ''' waits one second before the loop and one more before each command, and gives Nothing when
    ''' the unit sends no bytes or when a reply fails to parse.
    ''' </summary>
    Public Function GetSlaveDetails() As DeviceDetail

        Dim result As New DeviceDetail()
        Dim TempString As String = vbNullChar
        Dim CommandGATE As String = "#2@NTGT?" & vbCr
        Dim CommandNETMash As String = "#2@NTMSK?" & vbCr
        Dim CommandNODENAME As String = "#2@NAME?" & vbCr
        Dim CommandDHCP As String = "#2@NTDH?" & vbCr
        Dim CommandIP As String = "#2@NTIP?" & vbCr
        Dim CommandMAC As String = "#2@NTMC?" & vbCr
        Dim CommandETHP As String = "#2@ETHP?" & vbCr
        Dim CommandID As String = "#2@" & vbCr
        Dim CommandVER As String = "#2@VERSION?" & vbCr
        Dim commandMODEL As String = "#2@MODEL?" & vbCr
        Dim commandSN As String = "#2@SN?" & vbCr
        Dim temp As String = " "
        Dim command As String() = {commandMODEL}
        Dim responseArray As String()
        responseArray = New String(1) {}

        Dim IsConnectionSucsess As Boolean = False
        Dim bArrResponse As Byte() = New Byte(-1) {}
        Dim len As Integer
        Dim respStr As String
        Dim respStrArry As String()

        ' Length of each pause in seconds. SyncSleep keeps the UI responsive while it waits and
        ' moves ProgressBar1 on by 2 after every pause.
        Const voidCycleSec As Integer = 1

        Try
            Call SyncSleep(voidCycleSec) 'AntiStreasVoidCamander
            For i As Integer = 0 To command.Length - 1

                Dim Output As Byte() = System.Text.Encoding.ASCII.GetBytes(command(i))
                Call SyncSleep(voidCycleSec) 'AntiStreasVoidCamander
                CommSocket.GetInstance.InitCOM(CommSocket.GetInstance().connection._ComPort)
                len = CommSocket.GetInstance().CommunicateWithConnectedDevice(Output, bArrResponse)

                ' An empty reply ends the whole read at once with Nothing, so the caller never
                ' receives a partly filled result.
                If len < 1 Then
                    Return Nothing
                End If

                respStr = System.Text.Encoding.ASCII.GetString(bArrResponse)

                Select Case command(i)

                    Case CommandGATE
                        respStrArry = respStr.Split(" ")
                        result.gateway = respStrArry(1)
                        CheckIPvalidation(result.gateway)
                        respStrArry = Nothing

                    Case CommandNETMash
                        respStrArry = respStr.Split(" ")
                        result.netMask = respStrArry(1)
                        CheckIPvalidation(result.netMask)
                        respStrArry = Nothing

                    Case CommandIP
                        respStrArry = respStr.Split(" ")
                        result.ip = respStrArry(1)
                        CheckIPvalidation(result.ip)

                        respStrArry = Nothing

                    Case CommandMAC
                        respStrArry = respStr.Split(" ")
                        result.mac = respStrArry(1)
                        respStrArry = Nothing

                    Case CommandNODENAME
                        respStrArry = respStr.Split(" ")
                        result.name = respStrArry(1)
                        respStrArry = Nothing

                    ' Same "~ID@" parsing as in GetRCDeviceDetails, but with no length check: a
                    ' reply without "~" throws, and the Catch returns Nothing.
                    Case CommandID
                        respStrArry = respStr.Split("~")
                        Dim LtempString As String() = respStrArry(1).Split("@")
                        result.knetID = LtempString(0)
                        respStrArry = Nothing

                    Case CommandETHP
                        respStrArry = respStr.Split(" ")
                        result.port = respStrArry(1)
                        respStrArry = Nothing


                    Case CommandDHCP
                        respStrArry = respStr.Split(" ")
                        If respStrArry(1) = "0" Then
                            result.dhcpEnabeld = False
                        Else
                            result.dhcpEnabeld = True
                        End If
                        respStrArry = Nothing

                    ' The reply's line layout depends on the link: over UDP the firmware is on the
                    ' second line, and over serial or USB it is on the first. Any other method
                    ' leaves firmwareVersion unset.
                    Case CommandVER
                        'Check which type of connection to device is on
                        If CommSocket.GetInstance().connection._CommunicationMethod = CommunicationMethods.Ethernet_UDP Then
                            respStrArry = respStr.Split(vbLf)
                            Dim firmwareLine As String = respStrArry(1)
                            respStrArry = firmwareLine.Split(" ")
                            result.firmwareVersion = respStrArry(1)
                            respStrArry = Nothing

                        ElseIf CommSocket.GetInstance().connection._CommunicationMethod = CommunicationMethods.Serial_USB Or CommSocket.GetInstance().connection._CommunicationMethod = CommunicationMethods.Serial_COM Then

                            respStrArry = respStr.Split(vbLf)
                            Dim firmwareLine As String = respStrArry(0)
                            respStrArry = firmwareLine.Split(" ")
                            result.firmwareVersion = respStrArry(1)
                            respStrArry = Nothing
                        End If
                    Case commandMODEL
                        respStrArry = respStr.Split(" ")
                        Dim LtempString As String() = respStrArry(1).Split("~")
                        result.model = LtempString(0)
                        respStrArry = Nothing
                    Case commandSN
                        respStrArry = respStr.Split(" ")
                        Dim LtempString As String() = respStrArry(1).Split("~")
                        result.serialNum = LtempString(0)
                        respStrArry = Nothing

                End Select
            Next
            Return result
        Catch
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Waits sec seconds while pumping window messages, keeping the deadline in the form's TimeOut
    ''' field; unlike SyncSleep it does not touch the progress bar.
    ''' </summary>
    Private Sub SuncSleep(ByVal sec As Double)
        TimeOut = Now.AddSeconds(sec)
        Do While (Now < TimeOut)
            Application.DoEvents()
        Loop
    End Sub
    Public Function CheckIPvalidation(ByRef pIpAddress As String) As Boolean
        Dim pstrValue As String = ""
        Try
            Dim ch As Byte() = System.Text.Encoding.ASCII.GetBytes(pIpAddress)
            ' A string that starts with a NUL character is passed through unchanged and still
            ' counts as valid.
            If ch(0) = 0 Then
            Else
                Dim ips As String() = pIpAddress.Split(".")
                pIpAddress = Integer.Parse(ips(0)).ToString() + "." + Integer.Parse(ips(1)).ToString() + "." + Integer.Parse(ips(2)).ToString() + "." + Integer.Parse(ips(3)).ToString()
            End If
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Asks the network for units: the "#" query and the NAME? and MODEL? queries go to
    ''' Settings.discoverAddress (the broadcast address by default). Every reply that arrives within
    ''' Settings.discoverTimeout seconds is filed under the address and port it came from.
    ''' </summary>
    Public Function DiscoverDevices() As List(Of DeviceDetail)
        ' Keyed by the replying endpoint's text ("address:port"), so the three replies from one
        ' unit merge into a single DeviceDetail.
        Dim found As New Dictionary(Of String, DeviceDetail)
        Dim s As Settings = Settings.GetInstance()
        Using udp As New Net.Sockets.UdpClient()
            ' Must be set before the sends, because the socket otherwise refuses to send to a
            ' broadcast address.
            udp.EnableBroadcast = True
            Dim target As New Net.IPEndPoint(Net.IPAddress.Parse(s.discoverAddress), s.discoverPort)
            ' All three queries go out before any reply is read, so their replies can arrive
            ' interleaved across units; the dictionary sorts them out by sender.
            For Each query As String In New String() {"#", "#NAME?", "#MODEL?"}
                Dim data As Byte() = System.Text.Encoding.ASCII.GetBytes(query & vbCr)
                ' A query that cannot be sent (no route) reaches no unit: none answered.
                Try
                    udp.Send(data, data.Length, target)
                Catch ex As Net.Sockets.SocketException
                    Return New List(Of DeviceDetail)
                End Try
            Next
            Dim deadline As Date = Now.AddSeconds(s.discoverTimeout)
            While Now < deadline
                ' Each wait gets only the time left before the deadline. The floor of 1 ms matters
                ' because a ReceiveTimeout of 0 means waiting forever.
                udp.Client.ReceiveTimeout = Math.Max(1, CInt((deadline - Now).TotalMilliseconds))
                Dim unit As Net.IPEndPoint = Nothing
                Dim reply As String
                Try
                    ' A receive that times out raises SocketException, which ends the listening
                    ' early. Trim removes the line end before parsing.
                    reply = System.Text.Encoding.ASCII.GetString(udp.Receive(unit)).Trim()
                Catch ex As Net.Sockets.SocketException
                    Exit While
                End Try
                ' The replies read "~01@ OK", "~01@NAME <name>" and "~01@MODEL <model>".
                Dim at As Integer = reply.IndexOf("@"c)
                If Not reply.StartsWith("~") Or at < 0 Then Continue While
                ' Splits the text after "@" into at most two parts, so a name with spaces stays
                ' whole: "~01@NAME Hall A" gives "NAME" and "Hall A", and "~01@ OK" gives "" and
                ' "OK".
                Dim words As String() = reply.Substring(at + 1).Split(New Char() {" "c}, 2)
                If words.Length < 2 Then Continue While
                ' A unit's entry is created by the first usable reply from it, with its address
                ' and port taken from the sender and not from the reply text. Fields for queries
                ' it never answered stay unset.
                If Not found.ContainsKey(unit.ToString()) Then
                    Dim d As New DeviceDetail
                    d.ip = unit.Address.ToString()
                    d.port = unit.Port.ToString()
                    found.Add(unit.ToString(), d)
                End If
                Select Case words(0).ToUpper()
                    Case ""
                        ' An empty command word marks the reply to "#". The ID is the text between
                        ' "~" and "@", so "~01@ OK" gives 1. A non-numeric ID throws out of
                        ' DiscoverDevices.
                        found(unit.ToString()).knetID = Integer.Parse(reply.Substring(1, at - 1))
                    Case "NAME"
                        found(unit.ToString()).name = words(1)
                    Case "MODEL"
                        found(unit.ToString()).model = words(1)
                End Select
            End While
        End Using
        ' Units that sent no usable reply do not appear; an empty list means nothing answered
        ' before the deadline.
        Return found.Values.ToList()
    End Function

    ''' <summary>
    ''' Device > Discover: lists the units that answered (or says that none did) and connects to the
    ''' one chosen over UDP, leaving the menus as Device > Connect does.
    ''' </summary>
    Private Sub DiscoverToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DiscoverToolStripMenuItem.Click
        ' DiscoverDevices blocks for the whole discovery timeout, and the status text is reset to
        ' "Ready" once it returns.
        StatusLabel.Text = "Discovering devices ..."
        SelectDeviceDlg.devices.Clear()
        SelectDeviceDlg.devices.AddRange(DiscoverDevices())
        StatusLabel.Text = "Ready"
        If SelectDeviceDlg.devices.Count = 0 Then
            MsgBox("No device answered.", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Cancelling the dialog, or confirming it without a selection, leaves the current
        ' connection untouched.
        If SelectDeviceDlg.ShowDialog() <> Windows.Forms.DialogResult.OK OrElse SelectDeviceDlg.selectedDevice Is Nothing Then Exit Sub

        Dim d As DeviceDetail = SelectDeviceDlg.selectedDevice
        ' ConnectDevice reports its own failures.
        If Not ConnectDevice(CommunicationMethods.Ethernet_UDP, d.ip, CInt(d.port), 0) Then
            ' Marks the form's own connection record as unconnected after a failed attempt.
            currentConn.ProtocolType = CommunicationMethods.No_Communication
            Exit Sub
        End If

        SetMenusForConnectedDevice()
    End Sub

    ''' <summary>
    ''' Reads the connected unit's own details the way GetSlaveDetails reads the slave's, without the
    ''' "#2@" prefix and with the network values. Each value is what follows the command word of its
    ''' reply, cut at "~" and without the line end. "#" goes first, so a unit that does not answer, or
    ''' answers without "~nn@", costs one exchange and gives Nothing.
    ''' </summary>
    Public Function GetDeviceDetails() As DeviceDetail
        ' Reads the connected unit through QueryDevice and QueryDeviceValue, one exchange per
        ' value. Any reply that is missing the expected parts throws inside the Try, so the caller
        ' gets Nothing and never a partly filled result.
        Dim result As New DeviceDetail()
        Try
            ' An empty reply splits into a single element, so indexing (1) throws at once and the
            ' Catch returns Nothing after only this first exchange.
            result.knetID = QueryDevice("#").Split("~")(1).Split("@")(0)
            result.gateway = QueryDeviceValue("#NTGT?")
            CheckIPvalidation(result.gateway)
            result.netMask = QueryDeviceValue("#NTMSK?")
            CheckIPvalidation(result.netMask)
            result.name = QueryDeviceValue("#NAME?")
            ' QueryDeviceValue has already trimmed the value, so a line end does not stop "0" from
            ' matching; any other value counts as DHCP on.
            result.dhcpEnabeld = (QueryDeviceValue("#NTDH?") <> "0")
            result.ip = QueryDeviceValue("#NTIP?")
            CheckIPvalidation(result.ip)
            result.mac = QueryDeviceValue("#NTMC?")
            result.port = QueryDeviceValue("#ETHP?")
            ' As in GetSlaveDetails: the firmware line is the second one over UDP, the first over
            ' serial or USB.
            Dim lines As String() = QueryDevice("#VERSION?").Split(vbLf)
            Dim line As Integer = If(CommSocket.GetInstance().connection._CommunicationMethod = CommunicationMethods.Ethernet_UDP, 1, 0)
            ' Takes the second space-separated word of the chosen line; Trim removes a trailing CR
            ' left on that line by the split at LF.
            result.firmwareVersion = lines(line).Split(" ")(1).Trim()
            result.model = QueryDeviceValue("#MODEL?")
            result.serialNum = QueryDeviceValue("#SN?")
        Catch
            Return Nothing
        End Try
        Return result
    End Function

    ''' <summary>
    ''' One exchange with the port opened and closed around it, as GetRCDeviceDetails does. No
    ''' answer gives "".
    ''' </summary>
    Private Function QueryDevice(ByVal command As String) As String
        Dim reply As Byte() = Nothing
        CommSocket.GetInstance.InitCOM(CommSocket.GetInstance().connection._ComPort)
        ' The returned length is ignored; only the bytes left in reply are decoded.
        CommSocket.GetInstance().CommunicateWithConnectedDevice(System.Text.Encoding.ASCII.GetBytes(command & vbCr), reply)
        CommSocket.GetInstance().CloseCOM()
        Return System.Text.Encoding.ASCII.GetString(reply)
    End Function

    Private Function QueryDeviceValue(ByVal command As String) As String
        ' Keeps what follows the first space, cut at the first "~" and trimmed: "~01@NAME Hall
        ' A~x" plus a CR gives "Hall A". A reply with no space throws, and the calling method's
        ' Catch handles it.
        Return QueryDevice(command).Split(New Char() {" "c}, 2)(1).Split("~")(0).Trim()
    End Function

    ''' <summary>
    ''' Connects to the unit of a stored connection (the last one, at start-up).
    ''' </summary>
    Public Function ConnectDevice(ByVal connection As ConnectionDetails) As Boolean
        ' Unpacks a stored ConnectionDetails into the full overload, which also saves it again as
        ' the last connection on success.
        Return ConnectDevice(connection._CommunicationMethod, connection._IPAddress, connection._EthPort, connection._ComPort)
    End Function

    ''' <summary>
    ''' Opens the link and reads the unit's details. When it answers as a supported model it becomes
    ''' the connected device: the configuration takes its type if it was set up for another model,
    ''' the firmware version decides stand-alone configuration and web pages, the connection is
    ''' remembered for the next start, and the labels and Device menu show it connected (the reverse
    ''' of DisconnectDevice). A method other than UDP, COM or USB sets NotSupportedOption and leaves
    ''' the message to the caller; any other failure shows one, except while Load reconnects, and
    ''' leaves the window showing no device.
    ''' </summary>
    Public Function ConnectDevice(ByVal method As CommunicationMethods, ByVal ip As String, ByVal ethPort As Integer, ByVal comPort As Integer) As Boolean
        ' Only the three supported methods go further. The flag is left set for the caller to read
        ' and to report.
        NotSupportedOption = (method <> CommunicationMethods.Ethernet_UDP And method <> CommunicationMethods.Serial_COM And method <> CommunicationMethods.Serial_USB)
        If NotSupportedOption Then Return False

        ' Any open port is closed before the stored connection is replaced, so the queries below
        ' go over the new link.
        CommSocket.GetInstance().CloseCOM()
        CommSocket.GetInstance().connection = New ConnectionDetails(method, ip, ethPort, comPort)

        Dim detail As DeviceDetail = GetDeviceDetails()
        Dim props As DeviceProperties = Nothing
        ' The model check runs only when the unit answered. A Nothing props therefore covers both
        ' no answer and an unsupported model, and the message text below tells the two apart.
        If detail IsNot Nothing Then props = GetDeviceType(detail)
        If props Is Nothing Then
            ' The connection is reset before DisconnectDevice, which clears the UI and marks the
            ' socket as having no communication.
            CommSocket.GetInstance().connection = New ConnectionDetails()
            DisconnectDevice()
            If Not IsDeviceConnectInLoadfunction Then
                MsgBox(If(detail Is Nothing, "Device is not responding.", "Device model " & detail.model & " is not supported."), MsgBoxStyle.Critical)
            End If
            Return False
        End If

        ' The configuration changes type only when the type differs and the configured name does
        ' not contain the reported model. A configuration whose name includes the model is kept
        ' even if its type differs.
        If props.Type <> currentConfig.deviceProps.Type And Not currentConfig.deviceProps.Name.Contains(detail.model) Then
            SetDeviceType(props)
        End If

        ' The passwords are read the RC way, which looks at the configured type set above.
        Dim rcDetail As DeviceDetail = GetRCDeviceDetails()
        ' The passwords are taken only when an admin password was actually parsed; a missing user
        ' password becomes "".
        If rcDetail IsNot Nothing AndAlso rcDetail.adminPass IsNot Nothing Then
            detail.userPass = If(rcDetail.userPass, "").Trim()
            detail.adminPass = rcDetail.adminPass.Trim()
            AdminPass = detail.adminPass
        End If
        If detail.model.Contains("SV") Or detail.model.Contains("SL") Then
            Dim slave As DeviceDetail = GetSlaveDetails()
            ' A slave reply containing "ERR", or no slave reply at all, leaves slaveDesc unset.
            If slave IsNot Nothing AndAlso Not slave.model.Contains("ERR") Then detail.slaveDesc = slave.model.Trim()
        End If

        Dim firmware As Version = Nothing
        ' TryParse compares components as numbers, so a minor part of 10 ranks above 9. Unparsable
        ' text leaves firmware Nothing, and both feature flags then stay False.
        Version.TryParse(detail.firmwareVersion, firmware)
        IsStandAloneConfiguration = firmware IsNot Nothing AndAlso firmware >= MinFwVerForStandAloneConfiguration
        WebPagesFeatureAndAnalogAudioFeatureSupported = firmware IsNot Nothing AndAlso firmware >= MinFwVerForWebPagesFeatureAndAnalogAudioFeature

        ' The form's connection record and the saved last connection are updated only after the
        ' unit has answered as a supported model.
        currentConn.ProtocolType = method
        currentConn.IP = ip
        currentConn.Port = ethPort
        currentConn.SerialPort = comPort
        SetDeviceDetail(detail)
        Settings.GetInstance().SetLastConnection(New ConnectionDetails(method, ip, ethPort, comPort))

        ' Shows "address:port" for UDP and "COM" followed by the port number for serial and USB
        ' links.
        lblDeviceConnection.Text = If(method = CommunicationMethods.Ethernet_UDP, ip & ":" & ethPort, "COM" & comPort)
        lblDeviceConnection.Enabled = True
        lblDeviceConnection.BackColor = Color.LightGreen
        lblDeviceDescription.Text = detail.name
        lblDeviceDescription.Enabled = True
        lblDeviceDescription.BackColor = Color.LightGreen
        btnApplyConfiguration.Enabled = True
        btnReadConfiguration.Enabled = True
        btnAssign.Enabled = True
        btnRead.Enabled = True
        ' Changing the device type stays blocked while a unit is connected; DisconnectDevice
        ' enables it again.
        btnChangeDeviceType.Enabled = False
        lblMasterDevice.BackColor = Color.LightGreen

        lblConnection.Text = "(Connected)"
        lblConnection.ForeColor = Color.Green

        SetDeviceDetailsToolStripMenuItem.Enabled = True
        AssignConfigurationToolStripMenuItem.Enabled = True
        ReadConfigurationToolStripMenuItem.Enabled = True
        LockPanelToolStripMenuItem.Enabled = True
        UnlockPanelToolStripMenuItem.Enabled = True

        Return True
    End Function

    ''' <summary>
    ''' Re-reads the unit after its network settings change, then connects to it again.
    ''' ReconnectFlag stays True for the whole call. The first loop calls GetDeviceDetails again
    ''' straight away, with no pause and no limit, until it returns a result, so the call blocks
    ''' until the unit answers.
    ''' </summary>
    Public Sub ReconnectDevice()

        ' The unit is asked anew (over UDP where the settings dialog moved the link to).
        Dim detail As DeviceDetail = Nothing
        Dim command As String = "#ntip?" & vbCr
        Dim Output As Byte() = System.Text.Encoding.ASCII.GetBytes(command)
        ReconnectFlag = True

        While detail Is Nothing
            detail = GetDeviceDetails()
        End While

        If detail.model.Contains("SV") Or detail.model.Contains("SL") Then
            While detail Is Nothing OrElse (detail.ip = "0.0.0.0" Or detail.ip Is Nothing Or detail.ip = "ERR")
                Try
                    Threading.Thread.Sleep(1500)
                    CommSocket.GetInstance.InitCOM(CommSocket.GetInstance().connection._ComPort)
                    detail = GetDeviceDetails()
                    Application.DoEvents()
                Catch
                End Try
            End While
        Else
            ' Other models are polled through GetRCDeviceDetails until a name other than "ERR" is
            ' read. The exceptions caught inside the loop only cause another attempt.
            While detail Is Nothing OrElse (detail.name Is Nothing Or detail.name = "ERR")
                Try
                    Threading.Thread.Sleep(1500)
                    CommSocket.GetInstance.InitCOM(CommSocket.GetInstance().connection._ComPort)
                    Application.DoEvents()
                    detail = GetRCDeviceDetails()
                Catch
                End Try
            End While

        End If

        ' Gives the unit a further 2 seconds before ConnectDevice reads it in full.
        Threading.Thread.Sleep(2000)

        If Not detail Is Nothing Then
            ' Reuses the stored method and ports together with the IP just read; the Boolean
            ' result is not checked here.
            ConnectDevice(CommSocket.GetInstance().connection._CommunicationMethod, detail.ip, CommSocket.GetInstance().connection._EthPort, CommSocket.GetInstance().connection._ComPort)

            ' Units described as Telvilor are connected a second time after a further 2 seconds.
            If lblDeviceDescription.Text.Contains("Telvilor") Then
                Threading.Thread.Sleep(2000)
                ConnectDevice(CommSocket.GetInstance().connection._CommunicationMethod, detail.ip, CommSocket.GetInstance().connection._EthPort, CommSocket.GetInstance().connection._ComPort)
            End If



        End If
        ' Cleared only after the reconnect attempts have finished.
        ReconnectFlag = False
    End Sub

    ''' <summary>
    ''' Closes the port if one is open and returns every label, button and menu to the unconnected
    ''' state that ConnectDevice changes. Clearing the dialog's selected device makes the next
    ''' discovery start without a previous choice.
    ''' </summary>
    Private Sub DisconnectDevice()

        If IsDeviceConnected() Then
            CommSocket.GetInstance().CloseCOM()
        End If

        CommSocket.GetInstance().connection._CommunicationMethod = CommunicationMethods.No_Communication
        SelectDeviceDlg.selectedDevice = Nothing
        lblDeviceConnection.Text = ""
        lblDeviceConnection.Enabled = False
        lblDeviceConnection.BackColor = Color.FromName("Control")
        lblDeviceDescription.Text = ""
        lblDeviceDescription.Enabled = False
        lblDeviceDescription.BackColor = Color.FromName("Control")
        btnApplyConfiguration.Enabled = False
        btnReadConfiguration.Enabled = False
        btnAssign.Enabled = False
        btnRead.Enabled = False
        btnChangeDeviceType.Enabled = True
        lblMasterDevice.BackColor = Color.White

        lblConnection.Text = "(Not Connected)"
        lblConnection.ForeColor = Color.Gray


        SetDeviceDetailsToolStripMenuItem.Enabled = False
        AssignConfigurationToolStripMenuItem.Enabled = False
        ReadConfigurationToolStripMenuItem.Enabled = False
        LockPanelToolStripMenuItem.Enabled = False
        UnlockPanelToolStripMenuItem.Enabled = False

        DeactivateDeviceButton()

    End Sub

    ''' <summary>
    ''' Replaces deviceEthernetPorts with the ports read from the device. The list is cleared first,
    ''' so a failed read returns False and leaves it empty. An empty array still returns True.
    ''' </summary>
    Public Function RefreshRemoteIPs() As Boolean

        Dim ethPorts As EthernetPort() = RCDevice.GetInstance.ReadRemoteIPFromDevice()
        Me.deviceEthernetPorts.Clear()
        If ethPorts IsNot Nothing Then
            For index As Integer = 0 To ethPorts.Length - 1
                deviceEthernetPorts.Add(ethPorts(index))
            Next
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' The form stays disabled while ReconnectDevice runs, so the user cannot start other device
    ''' actions during the reconnect polling. It is enabled again on every OK, whether or not
    ''' anything changed.
    ''' </summary>
    Private Sub SetDeviceIPToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SetDeviceDetailsToolStripMenuItem.Click
        If dlgDeviceIP.ShowDialog() = DialogResult.OK Then

            If (dlgDeviceIP.isChanged) Then
                'Reconnect all ready connected device with new values and fetch new data from the device
                Me.Enabled = False
                Me.ReconnectDevice()
            End If

            Me.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Waits sec seconds while pumping window messages, so other UI handlers can run during the
    ''' wait. The deadline is kept in the form's TimeOut field, and ProgressBar1 moves on by 2 once
    ''' the wait ends.
    ''' </summary>
    Private Sub SyncSleep(ByVal sec As Double)
        TimeOut = Now.AddSeconds(sec)
        Do While (Now < TimeOut)
            Application.DoEvents()
        Loop
        ProgressBar1.Increment(2)
    End Sub

    Private Sub SetRemoteSerialsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        dlgSerial.ShowDialog()
    End Sub


    ''' <summary>
    ''' Fills the two arrays from the button colours, the reverse of RefreshLeds: ON gives enable 1
    ''' and status 1, OFF gives 1 and 0, BLINK gives 0 and 1, and any other colour gives 0 and 0. A
    ''' DONT_CHANGE button therefore comes back as 0 and 0, which RefreshLeds shows as DONT_CHANGE
    ''' again.
    ''' </summary>
    Private Sub GetLedsData(ByRef LedsEnable As Byte(), ByRef LedsStatus As Byte())

        For Each ctrl As Control In pnlButtonLighting.Controls

            If TypeOf ctrl Is Button AndAlso ctrl.Tag IsNot Nothing AndAlso TypeOf ctrl.Tag Is DeviceButtonGUI Then
                ' DeviceButtonGUI indices run from 1, so button 1 fills array slot 0. Buttons
                ' outside 1 to 32 are skipped, and the arrays must hold at least 32 entries.
                Dim index As Integer = DirectCast(ctrl.Tag, DeviceButtonGUI).Index - 1


                If index >= 0 And index <= 31 Then

                    ' Led state enable
                    If ctrl.BackColor = COLOR_LED_STATE_ON Then
                        LedsEnable(index) = 1
                        LedsStatus(index) = 1
                    ElseIf ctrl.BackColor = COLOR_LED_STATE_OFF Then
                        LedsEnable(index) = 1
                        LedsStatus(index) = 0
                    ElseIf ctrl.BackColor = COLOR_LED_STATE_BLINK Then
                        LedsEnable(index) = 0
                        LedsStatus(index) = 1
                    Else
                        LedsEnable(index) = 0
                        LedsStatus(index) = 0
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Gives one border-colour code per control in panel order: 1 to 6 for red, green, blue,
    ''' yellow, magenta and cyan, and 0 for any other colour. It expects the panel to hold only
    ''' Buttons, at most six of them, since the array has six slots and every control is cast to
    ''' Button.
    ''' </summary>
    Private Function GetButtonColor2() As Byte()
        Dim i As Integer = 0

        Dim tempButtonBorderColor(5) As Byte
        For Each ctrl As Control In pnlButtonLighting.Controls
            Dim btn As Button = DirectCast(ctrl, Button)
            Select Case btn.FlatAppearance.BorderColor
                Case Color.Red
                    tempButtonBorderColor(i) = 1
                Case Color.Green
                    tempButtonBorderColor(i) = 2
                Case Color.Blue
                    tempButtonBorderColor(i) = 3
                Case Color.Yellow
                    tempButtonBorderColor(i) = 4
                Case Color.Magenta
                    tempButtonBorderColor(i) = 5
                Case Color.Cyan
                    tempButtonBorderColor(i) = 6
            End Select

            i += 1
        Next
        Return tempButtonBorderColor
    End Function

    ''' <summary>
    ''' Sets each tagged button's colour from the LED data of lCommand, or from all zeros when
    ''' lCommand is Nothing. With all zeros every button shows DONT_CHANGE and loses its text.
    ''' </summary>
    Private Sub RefreshLeds(ByVal lCommand As Command)
        Dim Leds(0 To 31) As Byte
        Dim LedsColor(0 To 31) As Byte
        If lCommand Is Nothing Then
            For tempIdx As Integer = 0 To 31
                Leds(tempIdx) = 0
                LedsColor(tempIdx) = 0
            Next
        Else
            lCommand.GetLeds(Leds, LedsColor)
        End If

        For Each ctrl As Control In pnlButtonLighting.Controls
            If TypeOf ctrl Is Button AndAlso ctrl.Tag IsNot Nothing AndAlso TypeOf ctrl.Tag Is DeviceButtonGUI Then

                Dim lButtonGUI As DeviceButtonGUI = DirectCast(ctrl.Tag, DeviceButtonGUI)

                If lButtonGUI.Index >= 1 And lButtonGUI.Index <= 32 Then

                    Dim actualColor As Color = Color.Black
                    ' A lit LED with colour byte 1 shows ON, and a lit LED with any other colour
                    ' byte shows OFF. An unlit LED with colour byte 1 shows BLINK only on
                    ' configurations named RC-52 or RC-2C, and every other case shows DONT_CHANGE.
                    If Leds(lButtonGUI.Index - 1) = 1 Then
                        If LedsColor(lButtonGUI.Index - 1) = 1 Then
                            actualColor = COLOR_LED_STATE_ON
                            ctrl.Text = ""
                        Else
                            actualColor = COLOR_LED_STATE_OFF
                            ctrl.Text = ""
                        End If
                    Else
                        If LedsColor(lButtonGUI.Index - 1) = 1 And (currentConfig.deviceProps.Name.Contains("RC-52") Or currentConfig.deviceProps.Name.Contains("RC-2C")) Then ' RC-52 and RC-2C
                            actualColor = COLOR_LED_STATE_BLINK
                            ' The "B" marks blinking buttons, and the other branches clear it, so
                            ' a button never keeps the mark after it stops blinking.
                            ctrl.Text = "B" 'so the user can see which buttons blink
                            ctrl.Font = New Font(ctrl.Font, FontStyle.Regular)
                        Else
                            actualColor = COLOR_LED_STATE_DONT_CHANGE
                            ctrl.Text = ""
                        End If
                    End If

                    ctrl.BackColor = actualColor
                End If
            End If
        Next
    End Sub

End Class
