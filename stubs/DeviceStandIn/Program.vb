' The device stand-in: command-line entry. Starts a StandInDevice with the given options and runs
' until the process is stopped (Ctrl+C).
Module Program
    Private Const USAGE As String = "options: --udp <port> --http <port> --dir <folder> --model <model> --name <name> --sn <serial>" &
        " --version <firmware> --user-pass <pass> --admin-pass <pass> --ip <ip> --mask <mask> --gateway <ip> --mac <mac>" &
        " --dhcp <0|1> --slave <model of the keypad at address 2>"

    Function Main(ByVal args() As String) As Integer
        Dim device As New StandInDevice()
        If args.Length Mod 2 <> 0 Then
            Console.Error.WriteLine(USAGE)
            Return 1
        End If
        For i As Integer = 0 To args.Length - 1 Step 2
            Dim value As String = args(i + 1)
            Select Case args(i)
                Case "--udp" : device.UdpPort = Integer.Parse(value)
                Case "--http" : device.HttpPort = Integer.Parse(value)
                Case "--dir" : device.Folder = value
                Case "--model" : device.Model = value
                Case "--name" : device.Name = value
                Case "--sn" : device.SerialNumber = value
                Case "--version" : device.Version = value
                Case "--user-pass" : device.UserPassword = value
                Case "--admin-pass" : device.AdminPassword = value
                Case "--ip" : device.IP = value
                Case "--mask" : device.NetMask = value
                Case "--gateway" : device.Gateway = value
                Case "--mac" : device.Mac = value
                Case "--dhcp" : device.Dhcp = value
                Case "--slave" : device.SlaveModel = value
                Case Else
                    Console.Error.WriteLine("unknown option " & args(i) & vbCrLf & USAGE)
                    Return 1
            End Select
        Next
        device.Start()
        Console.WriteLine("Device stand-in " & device.Model & " " & device.Version & ": UDP 127.0.0.1:" & device.UdpPort &
                          ", HTTP 127.0.0.1:" & device.HttpPort & ", files in " & Path.GetFullPath(device.Folder))
        Thread.Sleep(Timeout.Infinite)
        Return 0
    End Function
End Module
