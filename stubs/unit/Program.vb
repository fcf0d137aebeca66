' Stand-in for the monitEM measuring unit, its Ethernet port (TCP) and its home page (HTTP), all on
' 127.0.0.1. The USB serial bridge (socat) connects a pseudo-terminal to the same TCP port.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Globalization

Public Module Program
    Function Opt(args As String(), name As String, fallback As String) As String
        Dim i = Array.IndexOf(args, name)
        Return If(i >= 0 AndAlso i + 1 < args.Length, args(i + 1), fallback)
    End Function

    Sub Main(args As String())
        Start(args)
        Thread.Sleep(Timeout.Infinite)
    End Sub

    ''' <summary>Sets up the unit from the options and starts serving it in the background.</summary>
    Public Function Start(args As String()) As Unit
        Dim unit As New Unit
        Dim inv = CultureInfo.InvariantCulture
        unit.Lab = args.Contains("--lab")
        unit.Config("SW") = Opt(args, "--firmware", "2v38a")
        unit.UpdateTo = Opt(args, "--update-to", "2v38a")
        unit.Config("SERIAL") = Opt(args, "--serial", "12345")
        unit.Supply = Opt(args, "--supply", If(unit.Lab, "dc", "battery"))
        unit.SimPin = Opt(args, "--sim-pin", "")
        unit.ClockSet = Not args.Contains("--clock-unset")
        unit.SetProbe(Opt(args, "--probe", "single"))
        If unit.Lab Then unit.Config("L_TYPE") = "Y" : unit.Config("T_DOWNLOAD") = "10"
        If unit.Supply = "usb" Then unit.Config("USB_POWERED") = "Y"
        If args.Contains("--relay") Then unit.Config("L_RELAY") = "Y" : unit.Config("L_DOOR") = "N"
        Dim pos = Opt(args, "--position", "46.5,6.25,412.4").Split(","c)
        unit.Latitude = Double.Parse(pos(0), inv) : unit.Longitude = Double.Parse(pos(1), inv) : unit.Height = Double.Parse(pos(2), inv)
        Dim records = CInt(Opt(args, "--records", "20"))
        Dim firstRecord = unit.Now().Date.AddHours(8)
        unit.MapemSince = DateTime.MinValue ' the recorded MapEM lines carry a fix
        For Each kind In {"DATA", "LOG", "MAPEM"}
            unit.Files(kind) = New List(Of String) : unit.Backed(kind) = 0
            For f = 1 To CInt(Opt(args, "--" & kind.ToLower & "-files", If(kind = "MAPEM", "1", "2")))
                Dim sb As New Text.StringBuilder
                For r = 0 To records - 1
                    Dim t = firstRecord.AddDays(f - 1).AddSeconds(r * 360)
                    Dim stamp = t.ToString("yyyy/MM/dd,HH:mm:ss", inv)
                    Select Case kind
                        Case "DATA"
                            Dim v = (0.5 + r Mod 7 / 10.0).ToString("0.00", inv)
                            sb.Append(stamp & "," & v & "," & v & If(unit.ProbeKind = "single", "," & v, ",0.10" & If(unit.ProbeKind = "eh", ",0.10,1", "")) & vbCrLf)
                        Case "LOG"
                            sb.Append(t.ToString("yyyy/MM/dd HH:mm:ss", inv) & " " & If(r = 0, "power on", "measurement stored " & r) & vbCrLf)
                        Case "MAPEM"
                            sb.Append(stamp & "," & unit.GpsLine().Replace(";", ","))
                    End Select
                Next
                unit.Files(kind).Add(sb.ToString)
            Next
        Next
        Dim device = Opt(args, "--register", "")
        If device <> "" Then
            ' Mono keeps HKEY_LOCAL_MACHINE in files; register.getCommPort reads this map.
            Using key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("HARDWARE\DEVICEMAP\SERIALCOMM")
                key.SetValue("\Device\USBSER000", device)
            End Using
        End If
        Dim webPort = CInt(Opt(args, "--web-port", "80"))
        If webPort > 0 Then
            Dim t As New Thread(Sub() ServeHomePage(webPort)) With {.IsBackground = True}
            t.Start()
        End If
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(Opt(args, "--port", "10001")))
        listener.Start()
        Console.WriteLine("monitEM stand-in unit " & unit.Config("SERIAL") & " (" & unit.ProbeName & ", " & unit.Supply & If(unit.Lab, ", lab", "") & ") on 127.0.0.1:" & Opt(args, "--port", "10001"))
        Dim accept As New Thread(
            Sub()
                Do
                    Dim session As New Session(unit, listener.AcceptTcpClient())
                    Dim t As New Thread(AddressOf session.Run) With {.IsBackground = True}
                    t.Start()
                Loop
            End Sub) With {.IsBackground = True}
        accept.Start()
        Return unit
    End Function

    ''' <summary>The unit's home page; the IP search recognises a unit by the configuration link.</summary>
    Sub ServeHomePage(port As Integer)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Do
            Using client = listener.AcceptTcpClient()
                Dim stream = client.GetStream()
                Thread.Sleep(50)
                Dim request(4095) As Byte
                If client.Available > 0 Then stream.Read(request, 0, request.Length)
                Dim body = "<html><body><h1>monitEM</h1><a href=""secure/ltx_conf.htm"">Configuration</a></body></html>"
                Dim answer = Text.Encoding.ASCII.GetBytes("HTTP/1.0 200 OK" & vbCrLf & "Content-Type: text/html" & vbCrLf &
                    "Content-Length: " & body.Length & vbCrLf & vbCrLf & body)
                stream.Write(answer, 0, answer.Length)
            End Using
        Loop
    End Sub
End Module
