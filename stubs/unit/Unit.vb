' Stand-in for the monitEM measuring unit: keeps its own state and answers the commands the
' program sends (a device that cannot be had here). Not the unit's firmware.
Imports System.Text
Imports System.Globalization

Public Class Unit
    Public ReadOnly Lock As New Object
    Public Config As New Dictionary(Of String, String)
    Public Lab As Boolean
    Public ProbeKind As String = "single"
    Public Supply As String = "battery"
    Public UpdateTo As String = "2v38a"
    Public SimPin As String = ""
    Public Latitude As Double = 46.5, Longitude As Double = 6.25, Height As Double = 412.4
    Public ClockOffset As TimeSpan = TimeSpan.Zero
    Public ClockSet As Boolean = True
    Public Channel As Integer = 1, Range As Integer = -1
    Public Calibration As String = ""
    Public Files As New Dictionary(Of String, List(Of String))
    Public Backed As New Dictionary(Of String, Integer)
    Public Firmware As New StringBuilder
    Public FirmwareChecked As Boolean, UpdatePending As Boolean
    Public BootUntil As DateTime = DateTime.MinValue
    Public MapemSince As DateTime
    Public Received As New List(Of String)
    ''' <summary>
    ''' Readings come from this fixed-seed generator through Jitter, so every run gives the same
    ''' sequence of values around fixed bases, while a real unit reports what its probe measures.
    ''' </summary>
    Private ReadOnly rnd As New Random(7)
    Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    Public Sub New()
        For Each kv As String In ("SW,2v38a|SERIAL,12345|TYPE,N|CMOD,N|S_POWER_ON,N|S_DOWNLOAD,N|LOG_DOWNLOAD,Y|" &
            "S_PIN,N|S_APN,internet|S_APN_USER,N|S_APN_PASS,N|IP_HOST,data.example.org|IP_PATH,/upload|IP_PORT,80|HTTPS_ON,N|" &
            "T_MEMORY,360|T_WINDOWS,360|T_DOWNLOAD,60|T_PW_LOG,60|T_TEMP_LOG,60|T_RHUM_LOG,60|A_LEVEL,28|A_LEVELF,N|" &
            "A_LEVEL_WINDOW,Y|A_TEMP_MIN,-20|A_TEMP_MAX,60|A_BATTERY,60|A_DOOR,Y|USB_POWERED,N|MEMCARD_OK,Y|" &
            "DOOR_OPEN,N|RELAY,A|MAPEM_ON,N|TEMP,23.4C|RHUM,45%|LIMIT_WP50,1|SP_ENABLE,Y|SP_BAUDRATE,5|SP_MODE,0|" &
            "L_TYPE,N|L_DOOR,Y|L_RELAY,N|L_RELAY_TIMEOUT,30|F_GAIN_TIMEOUT,30|F_PROBE,Y|L_ETH_MODBUS,N|ETH_SOCKET,Y|" &
            "L_LIGHT_S,Y|L_LIGHT_S_PERIOD,100|L_LIGHT_L,N|L_LIGHT_L_TON,50|L_LIGHT_L_TOFF,150|L_SOUND,N|L_SOUND_TON,20|" &
            "L_SOUND_TOFF,80|PROBE,21WP090123C1V4").Split("|"c)
            Dim p = kv.Split(","c)
            Config(p(0)) = p(1)
        Next
    End Sub

    ''' <summary>Probe kinds: single (WPF18, type 09, with max fast RMS), eh (E+H, type 5) or double.</summary>
    Public Sub SetProbe(kind As String)
        ProbeKind = kind
        Select Case kind
            Case "eh"
                Config("PROBE") = "21WP050042C1V2"
                Config.Remove("A_LEVEL") : Config("A_LEVEL1") = "80" : Config("A_LEVEL2") = "80"
                Calibration = String.Join(",", Enumerable.Range(1, 36).Select(Function(i) (1 + i / 100).ToString("0.00", Inv)))
            Case "double"
                Config.Remove("PROBE")
                Config("PROBE1") = "21WP030011C1V1" : Config("PROBE2") = "21WP110022C1V1"
            Case Else
                Calibration = "1.01,1.02,1.03,1.04,1.05,1.06"
        End Select
    End Sub

    Public Function ProbeName() As String
        If Config.ContainsKey("PROBE") Then Return Config("PROBE")
        Return Config("PROBE1") & ";" & Config("PROBE2")
    End Function

    Public Function Now() As DateTime
        Return DateTime.Now + ClockOffset
    End Function

    Shared Function Reply(command As String, ParamArray lines As String()) As String
        Dim sb As New StringBuilder(command & vbCrLf)
        For Each l In lines
            sb.Append(l).Append(vbCrLf)
        Next
        Return sb.Append("OK" & vbCrLf).ToString
    End Function

    Shared Function Fail(command As String) As String
        Return command & vbCrLf & "ERROR" & vbCrLf
    End Function

    Function InfoSystem() As String
        Dim lines As New List(Of String)
        For Each kv In Config
            If kv.Key = "TIME" Then Continue For
            lines.Add(kv.Key & "," & kv.Value)
        Next
        lines.Add("TIME," & Now().ToString("yyyy/MM/dd,HH:mm:ss", Inv) & If(ClockSet, "", "?"))
        Return Reply("INFO+S", lines.ToArray)
    End Function

    Function InfoPower() As String
        Dim battery = Supply = "battery" Or Supply = "ups" Or Supply = "solar" Or Supply = "hybrid"
        Dim solar = Supply = "solar" Or Supply = "hybrid"
        Dim vdc = If(Supply = "dc" Or Supply = "ups" Or Supply = "hybrid", "12.1V", If(Supply = "usb", "5.0V", "0.0V"))
        ' SOC, V_BATT and C_CHARGE are the same fixed figures whatever the supply. Only the Y/N
        ' flags and V_DC follow Supply, while a real unit reports the levels it measures.
        Return Reply("INFO+P", "BATTERY," & If(battery, "Y", "N"), "SOLAR," & If(solar, "Y", "N"), "SOC,80%",
                     "V_DC," & vdc, "V_BATT,3.9V", "C_CHARGE,-12mA", "CHECKSUM,Y")
    End Function

    Private Function Jitter(value As Double) As Double
        Return value * (0.9 + rnd.NextDouble() * 0.2)
    End Function

    Private Function Num(value As Double) As String
        Return value.ToString("0.000", Inv)
    End Function

    ''' <summary>One live sample for the current channel; flags are the letters after each +.</summary>
    Function Sample(command As String, flags As String) As String
        Dim base As Double = 0.8
        If ProbeKind = "eh" Then
            Dim absolute = Config("LIMIT_WP50") = "2"
            base = If(Channel = 1, If(absolute, 35, 3.5), If(absolute, 1.2, 0.6))
        ElseIf ProbeKind = "double" And Channel = 2 Then
            base = 0.05
        End If
        Dim x = Jitter(base * 0.6), y = Jitter(base * 0.5), z = Jitter(base * 0.4)
        Dim total = Math.Sqrt(x * x + y * y + z * z)
        Dim lines As New List(Of String)
        lines.Add(String.Join(";", Num(x * 12), Num(y * 12), Num(z * 12), Num(x), Num(y), Num(z), Num(total), Config("TEMP"), "80"))
        If flags.Contains("W") Then lines.Add(Num(total * 0.95) & ";" & Config("T_WINDOWS") & ";1;Window")
        If flags.Contains("D") Then lines.Add(If(Config("DOOR_OPEN") = "Y", "O", "C") & ";Door")
        If flags.Contains("R") Then lines.Add(If(Config("RELAY") = "A", "A", "D") & ";Relay")
        If flags.Contains("N") Then lines.Add("0.011;0.012;0.013;Noise")
        If flags.Contains("F") Then lines.Add(String.Join(";", Num(x * 1.4), Num(y * 1.4), Num(z * 1.4), Num(total * 1.4), "MaxFast"))
        Return Reply(command, lines.ToArray)
    End Function

    ''' <summary>Offsets and noise: 13 rows of five offsets, each followed by its row of noise.</summary>
    Function OffsetWithNoise(command As String) As String
        Dim lines As New List(Of String)
        For row = 1 To 13
            lines.Add(String.Join(";", Enumerable.Range(1, 5).Select(Function(i) (row * 0.1 + i * 0.01).ToString("0.00", Inv))))
            lines.Add(String.Join(";", Enumerable.Range(1, 5).Select(Function(i) (i * 0.001).ToString("0.000", Inv))))
        Next
        Return Reply(command, lines.ToArray)
    End Function

    ''' <summary>A GGA sentence then a GSA sentence, with no fix during the first seconds of MapEM.</summary>
    Function GpsLine() As String
        Dim gga As String
        If (DateTime.Now - MapemSince).TotalSeconds < 3 Then
            gga = "GPGGA,,,,,,0,,,,,,,,"
        Else
            ' The fix is always the stored Latitude, Longitude and Height, with fixed satellite
            ' and precision fields, rather than a receiver's output.
            gga = "GPGGA," & DateTime.UtcNow.ToString("HHmmss.00", Inv) & "," & Nmea(Latitude, 2) & "," & If(Latitude < 0, "S", "N") &
                  "," & Nmea(Longitude, 3) & "," & If(Longitude < 0, "W", "E") & ",1,08,0.9," & Height.ToString("0.0", Inv) & ",M,48.0,M,,"
        End If
        Return Num(Jitter(0.8)) & ";" & Sentence(gga) & "," & Sentence("GPGSA,A,3,04,05,09,12,,,,,,,,,2.5,1.3,2.1") & vbCrLf
    End Function

    Shared Function Nmea(value As Double, degreeDigits As Integer) As String
        Dim a = Math.Abs(value)
        Dim degrees = Math.Floor(a)
        Return degrees.ToString(New String("0"c, degreeDigits), Inv) & ((a - degrees) * 60).ToString("00.0000", Inv)
    End Function

    Shared Function Sentence(body As String) As String
        Dim check As Integer = 0
        For Each c As Char In body
            check = check Xor AscW(c)
        Next
        Return "$" & body & "*" & check.ToString("X2")
    End Function

    ''' <summary>Checks Intel HEX: every record starts with ':', its count fits and its checksum sums to 0; an EOF record ends it.</summary>
    Shared Function IsIntelHex(text As String) As Boolean
        Dim sawEnd = False
        For Each raw In text.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim line = raw.Trim
            If line = "" Then Continue For
            If sawEnd OrElse Not line.StartsWith(":") OrElse line.Length < 11 OrElse line.Length Mod 2 = 0 Then Return False
            Dim bytes As New List(Of Integer)
            For i = 1 To line.Length - 1 Step 2
                Dim b As Integer
                If Not Integer.TryParse(line.Substring(i, 2), NumberStyles.HexNumber, Inv, b) Then Return False
                bytes.Add(b)
            Next
            If bytes(0) + 5 <> bytes.Count OrElse bytes.Sum() Mod 256 <> 0 Then Return False
            If bytes(3) = 1 Then sawEnd = True
        Next
        Return sawEnd
    End Function

    ''' <summary>The modem (or, for a lab unit, Ethernet) trace of a server connection, following the unit's settings.</summary>
    Function ServerTrace() As List(Of String)
        ' No connection is made. The lines are scripted from Config, Lab and SimPin alone, so a
        ' host counts as found whenever it passes the hostOk checks, whether or not it could be
        ' reached.
        Dim t As New List(Of String)
        Dim host = Config("IP_HOST"), path = Config("IP_PATH"), apn = Config("S_APN")
        Dim hostOk = host <> "N" And host <> "" And Not host.Contains(" ")
        If Lab Then
            t.Add("ETHERNET_CONNECTION_START")
            If Config("ETH_SOCKET") <> "Y" Then
                t.Add("ETHERNET_CONNECTION_ERROR: Socket not active")
            ElseIf Not hostOk Then
                t.Add("ETHERNET_CONNECTION_ERROR: Host not found")
            Else
                t.Add("POST " & path & " HTTP/1.1 Host: " & host & ":" & Config("IP_PORT"))
                t.Add("SERIAL_ACK")
            End If
            t.Add("HTTP_CONNECTION_END")
            Return t
        End If
        t.Add("HTTP_CONNECTION_START")
        t.Add("AT\Q3" & vbCr & vbCrLf & "OK")
        t.Add("AT+CGMM" & vbCr & vbCrLf & "TC63" & vbCrLf & vbCrLf & "OK")
        t.Add("AT+GSN" & vbCr & vbCrLf & "351234567890123" & vbCrLf & vbCrLf & "OK")
        If SimPin = "" Then
            t.Add("AT+CPIN?" & vbCr & vbCrLf & "+CPIN: READY" & vbCrLf & vbCrLf & "OK")
        Else
            t.Add("AT+CPIN?" & vbCr & vbCrLf & "+CPIN: SIM PIN" & vbCrLf & vbCrLf & "OK")
            If Config("S_PIN") <> SimPin Then
                t.Add("AT+CPIN=" & Config("S_PIN") & vbCr & vbCrLf & "+CME ERROR: incorrect password")
                t.Add("HTTP_CONNECTION_END")
                Return t
            End If
            t.Add("AT+CPIN=" & Config("S_PIN") & vbCr & vbCrLf & "OK")
        End If
        For i = 1 To 3
            t.Add("AT+CREG?" & vbCr & vbCrLf & "+CREG: 0,2" & vbCrLf & vbCrLf & "OK")
        Next
        t.Add("AT+CREG?" & vbCr & vbCrLf & "+CREG: 0,1" & vbCrLf & vbCrLf & "OK")
        t.Add("AT+CSQ" & vbCr & vbCrLf & "+CSQ: 18,99" & vbCrLf & vbCrLf & "OK")
        t.Add("AT^SICS=0,apn,""" & apn & """" & vbCr & vbCrLf & "OK")
        t.Add("AT^SCFG=""Tcp/WithURCs""" & vbCr & vbCrLf & "^SCFG: ""Tcp/WithURCs"",""on""" & vbCrLf & vbCrLf & "OK")
        t.Add("AT^SISS=0,""hcContLen"",7000" & vbCr & vbCrLf & "OK")
        t.Add("AT^SISS=0,address,""" & If(Config("HTTPS_ON") = "Y", "https://", "http://") & host & ":" & Config("IP_PORT") & path & """" & vbCr & vbCrLf & "OK")
        If apn = "N" Or apn = "" Then
            t.Add("AT^SISO=0" & vbCr & vbCrLf & "+CME ERROR: context not activated")
        ElseIf Not hostOk Then
            t.Add("AT^SISO=0" & vbCr & vbCrLf & "OK")
            t.Add("^SIS: 0,0,20,""Host not found""")
        Else
            t.Add("AT^SISO=0" & vbCr & vbCrLf & "OK")
            For i = 1 To 5
                t.Add("AT^SISW=0,1400" & vbCr & vbCrLf & "^SISW: 0,1400,0" & vbCrLf & vbCrLf & "OK")
            Next
            If Not path.StartsWith("/") Then
                t.Add("HTTP/1.1 404 Not Found")
            Else
                t.Add("AT^SISR=0,1500" & vbCr & vbCrLf & "^SISR: 0,12" & vbCrLf & "SERIAL_ACK" & vbCrLf & vbCrLf & "OK")
            End If
        End If
        t.Add("AT^SMSO" & vbCr & vbCrLf & "^SMSO: MS OFF" & vbCrLf & vbCrLf & "OK")
        t.Add("HTTP_CONNECTION_END")
        Return t
    End Function

    ''' <summary>Answers one command; Nothing means no answer.</summary>
    Function Handle(command As String, session As Session) As String
        Received.Add(command)
        Dim head = command.Split("+"c)(0)
        Dim arg = If(command.Contains("+"), command.Substring(command.IndexOf("+"c) + 1), "")
        Select Case head
            Case "INFO"
                If arg = "S" Then Return InfoSystem()
                If arg = "P" Then Return InfoPower()
            Case "MODE"
                If arg = "N" Or arg = "S" Or arg = "M" Then
                    Config("CMOD") = arg
                    If arg = "M" Then MapemSince = DateTime.Now : session.Streaming = True Else session.Streaming = False
                    Return Reply(command)
                End If
            Case "DEBUG"
                If arg = "Y" Or arg = "N" Then Return Reply(command)
            Case "GET_SAMPLE"
                If arg = "O+N" Then Return OffsetWithNoise(command)
                Return Sample(command, arg)
            Case "SAMPLE_CHANNEL"
                Dim p = arg.Split(","c)
                If p(0) = "1" Or p(0) = "2" Then
                    Channel = CInt(p(0))
                    If p.Length > 1 Then Range = CInt(p(1))
                    Return Reply(command)
                End If
            Case "READ_PROBE_SERIAL"
                Return Reply(command, ProbeName)
            Case "WRITE_PROBE_SERIAL"
                If arg <> "" And Config.ContainsKey("PROBE") Then Config("PROBE") = arg : Return Reply(command)
            Case "WRITE_CONFIG"
                Dim comma = arg.IndexOf(","c)
                If comma > 0 AndAlso Config.ContainsKey(arg.Substring(0, comma)) AndAlso arg.Substring(0, comma) <> "SW" Then
                    Config(arg.Substring(0, comma)) = arg.Substring(comma + 1)
                    Return Reply(command)
                End If
            Case "WRITE_TIME"
                Dim d As DateTime
                If DateTime.TryParseExact(arg, "yyyy/MM/dd,HH:mm:ss", Inv, DateTimeStyles.None, d) Then
                    ClockOffset = d - DateTime.Now : ClockSet = True
                    Return Reply(command)
                End If
            Case "DATA_FILE", "LOG_FILE", "MAPEM_FILE", "CALIBRATION_FILE"
                Return FileCommand(command, head.Replace("_FILE", ""), arg, session)
            Case "READ_PROBE_CALIB"
                Return Reply(command, Calibration)
            Case "WRITE_PROBE_CALIB", "WRITE_CALIBRATION"
                If arg <> "" Then Calibration = arg : Return Reply(command)
            Case "WRITE_LOG"
                Dim p = arg.Split(","c)
                If p.Length = 4 AndAlso p(0) = "GPS" Then
                    Latitude = Double.Parse(p(1), Inv) : Longitude = Double.Parse(p(2), Inv) : Height = Double.Parse(p(3), Inv)
                    Files("LOG").Add(Now().ToString("yyyy/MM/dd HH:mm:ss", Inv) & " GPS position " & arg.Substring(4) & vbCrLf)
                    Return Reply(command)
                End If
            Case "RESET"
                session.CloseAfterReply = True
                BootUntil = DateTime.Now.AddSeconds(2)
                ' The update only replaces the reported SW with UpdateTo. The uploaded image is
                ' used for nothing beyond the IsIntelHex check, whereas a real unit would install
                ' it.
                If UpdatePending Then Config("SW") = UpdateTo : UpdatePending = False
                Config("CMOD") = "N"
                Return Reply(command)
            Case "SERVER_CONNECT"
                session.Trace = ServerTrace()
                Return Reply(command)
            Case "FIRMWARE_FILE"
                Select Case arg.Split(","c)(0)
                    Case "E", "C"
                        Firmware.Clear() : FirmwareChecked = False
                        Return Reply(command)
                    Case "W"
                        Dim size As Integer
                        If Integer.TryParse(arg.Substring(2), size) AndAlso size > 0 Then
                            session.RawRemaining = size
                            Return Reply(command)
                        End If
                    Case "P"
                        FirmwareChecked = IsIntelHex(Firmware.ToString)
                        If FirmwareChecked Then Return Reply(command)
                End Select
            Case "FIRMWARE_UPDATE"
                If FirmwareChecked Then UpdatePending = True : Return Reply(command)
        End Select
        Return Fail(command)
    End Function

    ''' <summary>
    ''' +L lists (NEW is the files not yet backed up), +O opens the oldest new one and gives its size,
    ''' +R gives the next block of up to 5000 characters (its size on a line of 8), +B backs it up.
    ''' </summary>
    Function FileCommand(command As String, kind As String, arg As String, session As Session) As String
        If kind = "CALIBRATION" Then
            If Not Files.ContainsKey(kind) Then Files(kind) = New List(Of String)
            Files(kind).Clear() : Files(kind).Add(Calibration)
            Backed(kind) = 0
        End If
        Dim list = Files(kind)
        Select Case arg
            Case "L"
                Return Reply(command, "FILES," & list.Count, "NEW," & (list.Count - Backed(kind)))
            Case "O"
                If Backed(kind) >= list.Count Then Return Fail(command)
                session.OpenFile = list(Backed(kind)) : session.OpenPosition = 0
                Return Reply(command, "SIZE," & session.OpenFile.Length)
            Case "R"
                If session.OpenFile Is Nothing Then Return Fail(command)
                Dim block = session.OpenFile.Substring(session.OpenPosition, Math.Min(5000, session.OpenFile.Length - session.OpenPosition))
                session.OpenPosition += block.Length
                Return command & vbCrLf & "B," & block.Length.ToString("000000") & vbCrLf & block & vbCrLf & "OK" & vbCrLf
            Case "B"
                If session.OpenFile IsNot Nothing AndAlso Backed(kind) < list.Count Then Backed(kind) += 1
                session.OpenFile = Nothing
                Return Reply(command)
        End Select
        Return Fail(command)
    End Function
End Class
