' Talks to a measuring unit over a serial or Telnet link using text commands that end in a
' carriage return, and keeps what the unit reports in fields. writeCommand handles every exchange:
' it sends a command, polls the port until an OK or ERROR line or a timeout, keeps the raw reply
' in _response and appends to the public log. Most other methods call it and then parse _response,
' so nothing may run between a command and the parsing of its reply. connect must run first: it
' creates port, reads system info and sets the working mode, and Close drops the port.
' getInfoSystem and getInfoPower fill the fields that the properties expose, and file transfer,
' calibration and a server-connection test run over the same command path.
Imports System.Globalization
Imports System.Threading


Public Class monitEM
    Public Structure Position
        Dim gpsok As Integer
        Dim eas As Double
        Dim nor As Double
        Dim als As Double
        Dim lat As Double
        Dim lon As Double
        Dim precision As Double
    End Structure
    ''' <summary>
    ''' Codes returned by the supply property, which picks one from the USB, battery and solar flags
    ''' and the DC voltage read by getInfoPower.
    ''' </summary>
    Public Structure supplyType
        Const supplyUSB = 1
        Const supplyBattery = 2
        Const supplyDC = 3
        Const supplyUPS = 4
        Const supplyHybrid = 5
        Const supplySolar = 6
    End Structure
    Public stopMapem As Boolean
    Public probe As probeMonitEM
    ''' <summary>
    ''' Each value matches a MODE+ command letter sent by workingMode and a CMOD letter parsed by
    ''' getInfoSystem: N for Normal, S for Setup, M for Mapem.
    ''' </summary>
    Public Enum mode
        Setup = 1
        Normal = 0
        Mapem = 2
    End Enum
    ''' <summary>
    ''' Built in New with "." as the decimal separator, so the V_DC text from the unit parses the
    ''' same way under any culture.
    ''' </summary>
    Private numberFormat As NumberFormatInfo
    ''' <summary>
    ''' getInfoSystem sets this to True when it sees a PROBE1 or PROBE2 key and to False when it
    ''' sees PROBE, so the last of these keys in the reply decides its value.
    ''' </summary>
    Private _dobleProbe As Boolean = False
    Private _Connected As Boolean
    Private _connectionType As communicatorClient.connectionType
    ''' <summary>
    ''' Raw text of the most recent reply. writeCommand overwrites it on every call, so parsers must
    ''' read it straight after their own command.
    ''' </summary>
    Private _response As String
    Private _mode As mode
    Private _type As Integer
    ''' <summary>
    ''' supply and getVDC use a strict greater-than test against this value, so a parsed V_DC of
    ''' exactly 8 counts as no DC input.
    ''' </summary>
    Private Const VDC_detection = 8 'min value to detect VDC

#Region "CONFIG PARAMETERS"
    ''' <summary>
    ''' Field names in this region and the next two are the unit's own key names. getInfoSystem
    ''' passes any key it does not handle itself to SetValue, which looks up a Boolean or Integer
    ''' field with exactly that name, and connect reads S_DOWNLOAD through GetValue. Renaming such a
    ''' field means it is no longer filled.
    ''' </summary>
    Private A_LEVEL_WINDOW As Boolean = True 'new version 3.4.2 only
    Private T_WINDOWS As String
    Private S_PIN As String
    Private S_APN As String
    Private S_APN_USER As String
    Private S_APN_PASS As String
    Private HTTPS_ON As Boolean
    Private SERIAL As String
    Private IP_HOST As String
    Private IP_PATH As String
    Private IP_PORT As String
    Private T_MEMORY As String
    Private T_DOWNLOAD As String
    Private A_LEVEL As String
    ''' <summary>
    ''' getInfoSystem maps a reported "N" to "0", so the default matches a threshold the unit
    ''' reports as unset.
    ''' </summary>
    Private A_LEVEL2 As String = "0"
    Private A_LEVELF As String = "0"
    Private A_TEMP_MIN As String
    Private A_TEMP_MAX As String
    ''' <summary>
    ''' -1 means no door state is known yet. getInfoSystem and getSample then set 0 for closed and 1
    ''' for open.
    ''' </summary>
    Private DOOR_OPEN As Integer = -1
    ''' <summary>
    ''' -1 until the unit reports a state. After that, 1 means activated and 0 means deactivated,
    ''' from the RELAY info key or the A;Relay and D;Relay sample tags.
    ''' </summary>
    Private RELAY As Integer = -1
    Private TIME As String
    Private _PROBE As String
    Private _PROBE_CLASS As Integer
    Private _PROBE_VERSION As Integer
    Private _PROBE1 As String
    Private _PROBE2 As String
    Private T_PW_LOG As String
    Private T_TEMP_LOG As String
    Private T_RHUM_LOG As String
    Private MAPEM_ON As Boolean 'new version 2.2.5
    Private L_ETH_MODBUS As Boolean = False
    ''' <summary>
    ''' New sets this to -1, and it keeps that value until an info reply carries LIMIT_WP50.
    ''' </summary>
    Private LIMIT_WP50 As Integer
    Private SP_ENABLE As Boolean = False 'new version 2.7.0
    Private SP_BAUDRATE As Integer 'new version 2.7.0
    Private SP_MODE As Integer 'new version 2.7.0
#End Region

#Region "INFO PARAMETERS"
    Private S_POWER_ON As Boolean
    Private S_DOWNLOAD As Boolean
    Private LOG_DOWNLOAD As Boolean
    Private TEMP As String
    ''' <summary>
    ''' "N" is the unit's marker for no humidity reading, and Humidity turns it into an empty
    ''' string.
    ''' </summary>
    Private RHUM As String = "N"
    Private A_BATTERY As String
    Private V_DC As String
    Private V_BATT As String
    Private A_DOOR As Boolean
    Private USB_POWERED As Boolean
    Private BATTERY_POWERED As Boolean
    Private SOC As String
    Private SOLAR_POWERED As Boolean
    Private MEMCARD_OK As Boolean
    Private SW As String
    ''' <summary>
    ''' Starts True and only changes when an INFO+P reply carries a CHECKSUM key.
    ''' </summary>
    Private CHECKSUM As Boolean = True
    Private C_CHARGE As String
#End Region

#Region "FEATURES"
    ''' <summary>
    ''' Read through IsMonitEMLab. LaunchServerConnection uses it to decide whether SERIAL_ACK ends
    ''' the test and whether an HTTP_CONNECTION_END ends it at any step.
    ''' </summary>
    Private L_TYPE As Boolean
    ''' <summary>
    ''' Starts True, but getInfoSystem clears it whenever L_RELAY is reported as Y, so the door
    ''' switch and the relay are never both reported as present.
    ''' </summary>
    Private L_DOOR As Boolean = True
    Private L_RELAY As Boolean = False
    Private L_RELAY_TIMEOUT As Integer = -1
    Private L_LIGHT_S As Boolean
    Private L_LIGHT_S_TON As Integer
    Private L_LIGHT_S_PERIOD As Integer
    Private L_LIGHT_L As Boolean
    Private L_LIGHT_L_TON As Integer
    Private L_LIGHT_L_TOFF As Integer
    Private L_SOUND As Boolean
    Private L_SOUND_TON As Integer
    Private L_SOUND_TOFF As Integer
    Private F_PROBE As Boolean 'New version 1.06
    ''' <summary>
    ''' SetValue can fill this field because it searches public fields too. GetValue searches only
    ''' non-public fields, so it returns an empty string for this name.
    ''' </summary>
    Public ETH_SOCKET As Boolean
#End Region

    ''' <summary>
    ''' Rolling window of the last five temperature readings, fed by the Temperature setter and
    ''' averaged by its getter.
    ''' </summary>
    Private _temperature As List(Of Double)
    Public port As communicatorClient 'serialPort from the explorer
    Public lastSample As MonitEMSample
    ''' <summary>
    ''' Running trace of sent commands, replies and their round-trip times in milliseconds.
    ''' writeCommand appends to it and LaunchServerConnection adds its modem trace. connect looks
    ''' for "SW," and "OK" in it after the info request.
    ''' </summary>
    Public log As String

    ''' <summary>
    ''' mode for monitEM type
    ''' </summary>
    ''' <remarks></remarks>
    Public Const typeMonitEM As Integer = 0
    ''' <summary>
    ''' The type setter writes TYPE,S only for this value, and setCalibration and getCalibration use
    ''' plain calibration commands instead of probe-specific ones for it.
    ''' </summary>
    Public Const typeMonitEMSmall As Integer = 1

    Public Const limitWorker As Integer = 0
    Public Const limitGeneral As Integer = 1
    Public Const limitNone As Integer = 2
    Private [field] As Integer

    Public ReadOnly Property checkSumPowerBoard As Boolean
        Get
            Return CHECKSUM
        End Get
    End Property
    Public ReadOnly Property currentCharge As String
        Get
            If BATTERY_POWERED = False Then
                Return String.Empty
            Else
                Return C_CHARGE
            End If
        End Get
    End Property
    ''' <summary>
    ''' The order of the tests decides the result. USB wins over everything. A battery plus solar is
    ''' hybrid if V_DC is above the threshold and solar otherwise. A battery alone is UPS with DC
    ''' above the threshold and battery without. No battery means DC. For example, BATTERY Y, SOLAR
    ''' N and V_DC "12.3" give supplyUPS.
    ''' </summary>
    Public ReadOnly Property supply As Integer
        Get
            Try
                If USB_POWERED Then
                    Return supplyType.supplyUSB
                ElseIf BATTERY_POWERED And SOLAR_POWERED And Double.Parse(V_DC, numberFormat) > VDC_detection Then
                    Return supplyType.supplyHybrid
                ElseIf BATTERY_POWERED And SOLAR_POWERED Then
                    Return supplyType.supplySolar
                ElseIf BATTERY_POWERED And Double.Parse(V_DC, numberFormat) > VDC_detection Then
                    Return supplyType.supplyUPS
                ElseIf BATTERY_POWERED Then
                    Return supplyType.supplyBattery
                Else
                    Return supplyType.supplyDC
                End If
            Catch ex As Exception
                ' A V_DC that cannot be parsed lands here and reports USB. And evaluates both
                ' operands, so V_DC is parsed in those tests even when the battery flag is False.
                Return supplyType.supplyUSB
            End Try
        End Get
    End Property

    Public Function readData() As String
        ' Drains whatever the port has buffered without sending anything.
        Return port.ReadExisting()
    End Function
    Public ReadOnly Property firmware As String
        Get
            Return SW
        End Get
    End Property
    ''' <summary>
    ''' Turns the firmware text into a number by dropping a trailing letter and replacing "v" with a
    ''' point. For example, "2v22b" becomes "2v22" and then 2.22. Thresholds elsewhere compare
    ''' against this value: 2 for minute-based intervals, 1.1 for the IMEI step and 1.06 for the
    ''' signal step.
    ''' </summary>
    Public ReadOnly Property firmwareNumerique As Double
        Get
            If SW Is Nothing Then Return 0
            Dim currentSW As String = SW
            If Not Char.IsDigit(SW.Chars(SW.Length - 1)) Then
                currentSW = currentSW.Remove(SW.Length - 1, 1)
            End If
            Return CDbl(currentSW.Replace("v", "."))

        End Get
    End Property
    ''' <summary>
    ''' The minor version is characters 2 and 3 after the trailing letter is dropped, so "2v22b"
    ''' gives 22; a single minor digit, as in "2v5", gives 5.
    ''' </summary>
    Public ReadOnly Property firmwareMinorNumerique As Integer
        Get
            If SW Is Nothing Then Return 0
            Dim currentSW As String = SW
            If Not Char.IsDigit(SW.Chars(SW.Length - 1)) Then
                currentSW = currentSW.Remove(SW.Length - 1, 1)
            End If
            Return CInt(Mid(currentSW, 3, 2))

        End Get
    End Property
    ''' <summary>
    ''' The Boolean flag comes back as its string form, "True" or "False". IsBatteryPresent and
    ''' getMemoryCard do the same.
    ''' </summary>
    Public ReadOnly Property IsSolarPanelPresent As String
        Get
            Return SOLAR_POWERED
        End Get
    End Property
    Public ReadOnly Property IsBatteryPresent As String
        Get
            Return BATTERY_POWERED
        End Get
    End Property
    ''' <summary>
    ''' Returns the raw voltage text only when the parsed value is above the detection threshold.
    ''' For example, "5.1" gives an empty string. A missing or unparsable V_DC makes Double.Parse
    ''' throw here.
    ''' </summary>
    Public ReadOnly Property getVDC As String
        Get
            If Double.Parse(V_DC, numberFormat) > VDC_detection Then Return V_DC
            Return String.Empty
        End Get
    End Property
    ''' <summary>
    ''' Averages the values in the window and rounds to one decimal. For example, 21.3, 21.5 and
    ''' 21.4 give "21.4ºC". The raw TEMP field being "N" hides the reading completely.
    ''' </summary>
    Public Property Temperature As String
        Get
            If TEMP = "N" Then Return String.Empty
            Dim sumTemp As Double
            For Each tempRead As Double In _temperature
                sumTemp = sumTemp + tempRead
            Next
            Return Math.Round(sumTemp / _temperature.Count, 1).ToString & "ºC"
        End Get
        Set(value As String)
            Dim value2 As Double
            ' Text that does not parse as a number, such as "N", is skipped. The window then keeps
            ' its earlier readings and never grows past five entries, because the oldest is
            ' dropped first.
            If Double.TryParse(value.Replace("C", ""), value2) Then
                _temperature.Add(value2)
                If (_temperature.Count > 5) Then _temperature.RemoveAt(0)
            End If


        End Set
    End Property
    Public ReadOnly Property Humidity As String
        Get
            If RHUM = "N" Then Return String.Empty
            Return RHUM
        End Get

    End Property
    Public ReadOnly Property getMemoryCard As String
        Get
            Return MEMCARD_OK
        End Get
    End Property
    Public ReadOnly Property getPinCode As String
        Get
            ' "N" is the unit's marker for no PIN.
            If S_PIN = "N" Then Return String.Empty
            Return S_PIN
        End Get
    End Property

    Public ReadOnly Property getAPN As String
        Get
            Return S_APN
        End Get
    End Property
    Public ReadOnly Property getAPNuser As String
        Get
            Return S_APN_USER
        End Get
    End Property
    Public ReadOnly Property getAPNpassword As String
        Get
            Return S_APN_PASS
        End Get
    End Property
    Public ReadOnly Property getHost As String
        Get
            Return IP_HOST
        End Get
    End Property
    Public ReadOnly Property getPath As String
        Get
            Return IP_PATH
        End Get
    End Property
    Public ReadOnly Property getPort As String
        Get
            Return IP_PORT
        End Get
    End Property
    ''' <summary>
    ''' Below firmware 2 the unit stores this interval in minutes, so it is multiplied by 60. For
    ''' example, T_MEMORY "15" becomes 900. From firmware 2 the stored value is returned as it is.
    ''' </summary>
    Public ReadOnly Property getLogInterval As String 'the return value is always in seconds
        Get
            If firmwareNumerique < 2 Then
                Return CDbl(T_MEMORY) * 60
            Else
                Return T_MEMORY
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same minutes-to-seconds rule as getLogInterval, applied to the averaging window.
    ''' </summary>
    Public ReadOnly Property getWindowsInterval As String 'the return value is always in seconds
        Get
            If firmwareNumerique < 2 Then
                Return CDbl(T_WINDOWS) * 60
            Else
                Return T_WINDOWS
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same minutes-to-seconds rule as getLogInterval, applied to the download interval.
    ''' </summary>
    Public ReadOnly Property getDownloadInterval As String 'the return value is always in seconds
        Get
            If firmwareNumerique < 2 Then
                Return CDbl(T_DOWNLOAD) * 60
            Else
                Return T_DOWNLOAD
            End If
        End Get
    End Property
    ''' <summary>
    ''' No conversion is applied here. getInfoSystem has already replaced an "N" with "0".
    ''' </summary>
    Public ReadOnly Property getPowerInfoLogInterval As String 'the return value is always in seconds
        Get
            Return T_PW_LOG
        End Get
    End Property
    Public ReadOnly Property getTemperatureLogInterval As String 'the return value is always in seconds
        Get
            Return T_TEMP_LOG
        End Get
    End Property
    Public ReadOnly Property getHumidityLogInterval As String 'the return value is always in seconds
        Get
            Return T_RHUM_LOG
        End Get
    End Property
    Public ReadOnly Property getDate As String
        Get
            Return TIME
        End Get
    End Property
    ''' <summary>
    ''' With a single probe, the name comes from _PROBE. Only a name longer than ten characters
    ''' changes, being cut to its first ten; every other branch returns _PROBE as it is. With two
    ''' probes, the result is both names joined by a semicolon.
    ''' </summary>
    Public Property probeName As String
        Get
            If _PROBE <> "" Then
                If _PROBE.Contains("????????") Or _PROBE = "WPSM" Then
                    Return _PROBE
                ElseIf _PROBE.Length = 4 Then
                    Return _PROBE
                ElseIf _PROBE.Length > 10 Then
                    Return _PROBE.Substring(0, 10)
                Else
                    Return _PROBE
                End If
            Else

                Return _PROBE1 & ";" & _PROBE2
            End If

        End Get
        Set(ByVal value As String)
            ' Only sends the new serial. _PROBE is not updated here and keeps its old value until
            ' the next getInfoSystem.
            writeCommand("WRITE_PROBE_SERIAL+" & value, 2000)
        End Set
    End Property
    ''' <summary>
    ''' Asks the unit for the probe serial and returns the second reply line, the first being the
    ''' echoed command. connect, setCalibration and getCalibration build a probeMonitEM from this
    ''' text, so it needs an open port. Two-probe units get the joined names and no command is sent.
    ''' </summary>
    Public ReadOnly Property getProbeDetail As String
        Get
            If _PROBE <> "" Then
                If writeCommand("READ_PROBE_SERIAL", 1300) = responseValue.OK Then
                    Return Split(_response, vbCrLf)(1)
                Else
                    Return "???????"
                End If

            Else

                Return _PROBE1 & ";" & _PROBE2
            End If
        End Get
    End Property

    ''' <summary>
    ''' The cached value is updated whether or not the write succeeded. getInfoSystem refills
    ''' F_PROBE through SetValue, because it has no case of its own for that key.
    ''' </summary>
    Public Property MaxFastRMS As Boolean
        Set(value As Boolean)
            If value Then
                update("F_PROBE", "Y")
            Else
                update("F_PROBE", "N")
            End If
            F_PROBE = value

        End Set
        Get
            Return F_PROBE
        End Get


    End Property
    ''' <summary>
    ''' The cached flag is set whether or not the write succeeded, the same as for MaxFastRMS.
    ''' </summary>
    Public Property Modbus_TCP_IP As Boolean
        Set(value As Boolean)
            If value Then
                update("L_ETH_MODBUS", "Y")
            Else
                update("L_ETH_MODBUS", "N")
            End If
            L_ETH_MODBUS = value

        End Set
        Get
            Return L_ETH_MODBUS
        End Get
    End Property
    Public Property type As Integer
        Set(ByVal value As Integer)
            ' Only typeMonitEMSmall writes S; any other value writes N.
            If value = typeMonitEMSmall Then
                update("TYPE", "S")
            Else
                update("TYPE", "N")
            End If
            ' _type is cached whatever update did. getInfoSystem later overwrites it from the TYPE
            ' key.
            _type = value
        End Set
        Get
            Return _type
        End Get
    End Property

    Public ReadOnly Property getSerial As String
        Get
            Return SERIAL
        End Get
    End Property
    Public ReadOnly Property getAlarmThreshold As String
        Get
            Return A_LEVEL
        End Get
    End Property
    Public ReadOnly Property getAlarmTempMax As String
        Get
            Return A_TEMP_MAX
        End Get
    End Property
    Public ReadOnly Property getAlarmTempMin As String
        Get
            Return A_TEMP_MIN
        End Get
    End Property
    Public ReadOnly Property getAlarmThreshold2 As String
        Get
            Return A_LEVEL2
        End Get
    End Property
    Public ReadOnly Property getAlarmDoor As Boolean
        Get
            Return A_DOOR
        End Get
    End Property
    ''' <summary>
    ''' Returns -1 when the unit has no door switch, and that includes any unit reporting a relay,
    ''' because getInfoSystem then clears L_DOOR.
    ''' </summary>
    Public ReadOnly Property isDoorOpen As Integer
        Get
            If L_DOOR = False Then Return -1
            Return DOOR_OPEN
        End Get
    End Property
    Public ReadOnly Property isRelayActivated As Integer
        Get
            ' Returns -1 when no relay is fitted, so callers can tell an absent relay from one
            ' that is deactivated.
            If L_RELAY = False Then Return -1
            Return RELAY
        End Get
    End Property
    Public ReadOnly Property getLimit As Integer
        Get
            Return LIMIT_WP50
        End Get
    End Property
    Public ReadOnly Property IsSerialActivated As Boolean
        Get
            Return SP_ENABLE
        End Get
    End Property
    Public ReadOnly Property IsMonitEMLab As Boolean
        Get
            Return L_TYPE
        End Get
    End Property
    Public ReadOnly Property HasDoorSwitch As Boolean 'overwrites L_DOOR when realy is activated
        Get
            Return L_DOOR
        End Get
    End Property
    Public ReadOnly Property HasRelay As Boolean 'this parameter is only used if L_RELAY is set to true.
        Get
            Return L_RELAY
        End Get
    End Property
    ''' <summary>
    ''' Writes SP_BAUDRATE to the unit and caches the new value without checking the reply.
    ''' serialMode follows the same pattern.
    ''' </summary>
    Public Property serialBaudrate As Integer
        Get
            Return SP_BAUDRATE
        End Get
        Set(value As Integer)
            update("SP_BAUDRATE", value.ToString)
            SP_BAUDRATE = value
        End Set
    End Property
    Public Property serialMode As Integer
        Get
            Return SP_MODE
        End Get
        Set(value As Integer)
            update("SP_MODE", value.ToString)
            SP_MODE = value
        End Set
    End Property

    Public ReadOnly Property getAlarmBattery As String
        Get
            Return A_BATTERY
        End Get
    End Property
    Public ReadOnly Property getBatteryValue As String
        Get
            ' SOC is filled by both INFO+P, with "%" removed, and getSample, from the ninth field
            ' of the sample line. It is hidden when no battery is reported.
            If BATTERY_POWERED = False Then Return String.Empty
            Return SOC
        End Get
    End Property
    Public ReadOnly Property getBatteryVoltage As String
        Get
            If BATTERY_POWERED = False Then Return String.Empty
            Return V_BATT
        End Get
    End Property
    Public Const defaultBatteryAlarm As Integer = 60
    ''' <summary>
    ''' Both conditions are needed: the port must be open, and connect must have finished its info
    ''' handshake.
    ''' </summary>
    Public ReadOnly Property isConnected() As Boolean
        Get
            If port Is Nothing Then Return False
            Return port.IsOpen And _Connected
        End Get
    End Property

    Public ReadOnly Property connectionType As communicatorClient.connectionType
        Get
            Return _connectionType
        End Get
    End Property
    Public ReadOnly Property isDobleProbe As Boolean
        Get
            If _dobleProbe = False Then Return False
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Takes the second comma-separated field of the second reply line. For example, a reply whose
    ''' second line is "X,12345" gives "12345". getFile uses this for both file size and block size.
    ''' </summary>
    Private Function count(mString As String)
        Return Split(Split(mString, vbCrLf)(1), ",")(1)
    End Function
    Public ReadOnly Property lastResponse As String
        Get
            Return _response
        End Get
    End Property
    Public ReadOnly Property mapEMActivated As Boolean
        Get
            Return MAPEM_ON
        End Get
    End Property
    ''' <summary>
    ''' Block size in bytes used by getFile to count blocks. It is also passed as the millisecond
    ''' timeout for config and calibration writes.
    ''' </summary>
    Private Const buferOutGetFile As Integer = 5000
    Private dataFileCount As Integer

    ''' <summary>
    ''' Model names compared with the modem's AT+CGMM answer. PH8 models skip the size step and show
    ''' dots instead of a percentage while sending.
    ''' </summary>
    Public Structure modelModem
        Const PH8 = "PH8"
        Const PH8_P = "PH8-P"
        Const TC63i = "TC63"
    End Structure

    ''' <summary>
    ''' The getter returns the cached mode. The setter updates the cache only when the unit answers
    ''' OK, and any value outside the enum returns without sending anything.
    ''' </summary>
    Public Property workingMode As mode
        Get
            Return _mode

        End Get
        Set(value As mode)
            Dim command As String
            Select Case value
                Case mode.Normal
                    command = "MODE+N"
                Case mode.Setup
                    command = "MODE+S"
                Case mode.Mapem
                    command = "MODE+M"
                Case Else
                    Exit Property
            End Select
            If writeCommand(command, 1300) = responseValue.OK Then
                _mode = value
            End If

        End Set
    End Property
    Public WriteOnly Property debug As Boolean
        Set(value As Boolean)
            Dim command As String
            If value Then
                command = "DEBUG+Y"
            Else
                command = "DEBUG+N"
            End If
            ' The reply is not checked, so a failed switch goes unnoticed.
            writeCommand(command, 1300)
        End Set
    End Property

    ''' <summary>
    ''' Works in two phases. For an explicit connection type, it opens the given address and checks
    ''' it with INFO+S, whose reply must contain "SW," and "OK". For Auto, or when that check fails,
    ''' it tries each port name the register lists, at 115200. Once a port answers, the mode is set
    ''' to Normal for Ethernet or when S_DOWNLOAD is off, and to Setup otherwise.
    ''' </summary>
    Public Function connect(connectionType As communicatorClient.connectionType, adress As String, Optional speed As Integer = 115200) As Boolean
        Dim ports As String()
        ' Reset first, so a failed attempt leaves no earlier connection type behind.
        _connectionType = communicatorClient.connectionType.None
        If connectionType = communicatorClient.connectionType.Ethernet Then
            ' The client class is chosen once here. The fallback scan below reuses this same
            ' object, so an Auto request scans with a SerialClient.
            port = New TelnetClient
        Else
            port = New SerialClient
        End If
        _Connected = False
        If connectionType <> communicatorClient.connectionType.Auto Then
            If port.Open(adress, speed) = communicatorClient.connectionState.OK Then 'try connect the serial port
                If getInfoSystem() = responseValue.OK And log.Contains("SW,") And log.Contains("OK") Then
                    If connectionType = communicatorClient.connectionType.Ethernet Or Not GetValue("S_DOWNLOAD") Then
                        workingMode = mode.Normal
                    Else
                        workingMode = mode.Setup
                    End If
                    _connectionType = connectionType
                    _Connected = True
                    ' Built only after the handshake, because getProbeDetail sends its own command
                    ' over the open port.
                    probe = New probeMonitEM(getProbeDetail)
                    Return True
                Else
                    ' A port that opens but fails the handshake is closed, and control continues
                    ' into the port scan below.
                    port.Close()
                End If
            Else
                ' A port that fails to open has its stored address cleared before the scan.
                portNumber = String.Empty
            End If

        End If


        'connect to the last COM Port
        Dim reg As New register()
        Try
            ' Failure to read the port list is shown to the user and treated the same as an empty
            ' list.
            ports = reg.getCommPort("USBSER")
        Catch ex As Exception
            ports = Nothing
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

        If ports Is Nothing Then
            Return False
        Else
            ' Each candidate is opened at 115200 whatever speed was passed in. Any exception
            ' closes the port and moves on to the next name.
            For Each name As String In ports
                Try
                    If name IsNot Nothing Then
                        port.Open(name, 115200)
                        If getInfoSystem() = responseValue.OK And log.Contains("SW,") And log.Contains("OK") Then
                            portNumber = name
                            If connectionType = communicatorClient.connectionType.Ethernet Or Not GetValue("S_DOWNLOAD") Then
                                workingMode = mode.Normal
                            Else
                                workingMode = mode.Setup
                            End If
                            _Connected = True
                            probe = New probeMonitEM(getProbeDetail)
                            _connectionType = connectionType
                            Return True
                        Else
                            port.Close()
                        End If
                    End If
                Catch ex As Exception
                    Try
                        port.Close()
                    Catch ex2 As Exception

                    End Try
                End Try

            Next
            Return False
        End If
    End Function
    ''' <summary>
    ''' port is set to Nothing even if Close throws. Members that read port, such as portBaudrate
    ''' and portNumber, need a new connect afterwards.
    ''' </summary>
    Public Sub Close()
        Try
            port.Close()
            port = Nothing
        Catch ex As Exception
            port = Nothing
        End Try
        _Connected = False
        _connectionType = communicatorClient.connectionType.None
    End Sub

    Public ReadOnly Property portBaudrate As Integer
        Get
            Return port.speed
        End Get
    End Property

    Public Property portNumber As String
        Get
            Return port.address
        End Get
        Set(value As String)
            port.address = value
        End Set
    End Property

    ''' <summary>
    ''' Launch the communication with the server. The first AT is highly recommended otherwise the modem could get stuck
    ''' </summary>
    ''' <remarks>update to support Sim Not inserted.</remarks>
    Public Function LaunchServerConnection()
        ' Runs the server connection test as a state machine on complete. Each step waits for a
        ' marker in the modem trace, and 99 means failed. Reaching 99 does not stop the loop. It
        ' only ends on HTTP_CONNECTION_END, on SERIAL_ACK for lab units, or after 30 s of silence.
        Dim complete As Integer = 0
        Dim lastPos As Long
        Dim CREG0Count As Integer = 0
        Dim SimNotInsertedCounter As Integer = 0
        Dim SimNotInsertedLast As Integer = 0
        Dim http_transmit_size As Integer
        Dim http_send_counter As Integer
        Dim model As String = modelModem.TC63i 'by defect under test
        Dim log As String

        ' Stale bytes are drained so that old trace text cannot match the markers this test looks
        ' for.
        port.ReadExisting()
        'end of cleaning
        Me.workingMode = mode.Normal
        Me.debug = True
        'debug mode to high time outs

        port.Write("SERVER_CONNECT" & Chr(13))
        ' This local log shadows the field. It gathers the whole modem trace, and the trace is
        ' appended to Me.log at every exit from the loop.
        log = "" 'clean the log buffer
        My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.launchingCommunication & Environment.NewLine) 'launch the communication'

        ' Refreshed whenever bytes are waiting, so the 30-second limit counts silence, not total
        ' test time.
        Dim lastActivity As DateTime = Now
        While 1
            If port.BytesToRead > 0 Then lastActivity = Now
            ' Thirty seconds without incoming bytes marks the test as failed and ends it, as the end
            ' marker will not come.
            If lastActivity.AddSeconds(30) < Now() Then
                complete = 99
                Me.log = Me.log & log
                Exit While
            End If
            ' The trace only grows, so each Contains check sees everything since the start of the
            ' test. Steps that count repeated markers track positions with lastPos and
            ' SimNotInsertedLast instead.
            log = log & port.ReadExisting()
            wait(100)


            Select Case complete
                Case 0
                    If log.Contains("AT\Q3") Then
                        My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.modemSwitchON & Environment.NewLine)
                        complete += 1

                    End If
                ' The line after the AT+CGMM echo holds the model name. Its carriage return is
                ' removed so that it can be compared with the modelModem names.
                Case 1
                    If log.Contains("AT+CGMM") Then
                        wait(5)
                        log += port.ReadExisting
                        Dim param As String() = log.Split(New Char() {Chr(10)})
                        For i = 0 To param.Length - 1
                            If param(i).Contains("AT+CGMM") Then
                                My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.ModelEqual & param(i + 1) & Environment.NewLine)
                                model = param(i + 1).Replace(Chr(13), "")

                            End If
                        Next
                        complete += 1
                    End If

                Case 2
                    ' Firmware older than 1.1 does not report the IMEI, so the step is passed
                    ' over.
                    If firmwareNumerique < 1.1 Then
                        complete += 1
                    End If

                    If log.Contains("AT+GSN") Then 'it's the instrocution GET_IMEI
                        wait(5)
                        log += port.ReadExisting
                        Dim param As String() = log.Split(New Char() {Chr(10)})
                        For i = 0 To param.Length - 1
                            If param(i).Contains("AT+GSN") Then
                                My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.ModemIMEI & param(i + 1) & Environment.NewLine)
                            End If
                        Next
                        complete += 1
                    End If

                ' SIM PIN needed goes to step 4 to enter the PIN. A ready SIM skips to step 5 for
                ' registration. PUK or powered-down states fail at once.
                Case 3
                    If log.Contains("+CPIN: SIM PIN") Then
                        My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.SIMPINCodeNeeded & Environment.NewLine)
                        complete += 1
                    ElseIf log.Contains("+CPIN: Ready") Or log.Contains("+CPIN: READY") Then
                        My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.SIMPINCodeNotNeeded & Environment.NewLine)
                        My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.ModemRegistration)
                        complete += 2
                    ElseIf log.Contains("+CME ERROR: SIM not inserted") Then
                        ' LastIndexOf only moves forward when a new error line arrives, so each
                        ' message is counted once. The first one shows a waiting notice, and the
                        ' fifth marks the test as failed.
                        If SimNotInsertedLast < log.LastIndexOf("+CME ERROR: SIM not inserted") Then
                            SimNotInsertedLast = log.LastIndexOf("+CME ERROR: SIM not inserted")
                            SimNotInsertedCounter += 1
                            If SimNotInsertedCounter = 1 Then
                                My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.WaitingForSIM & Environment.NewLine)
                            End If
                            If SimNotInsertedCounter = 5 Then
                                My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.ErrorSIM & Environment.NewLine)
                                complete = 99

                            End If
                        End If
                    ElseIf log.Contains("+CPIN: SIM PUK") Then
                        My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.ErrorSIMPUKNeeded & Environment.NewLine)
                        complete = 99
                    ElseIf log.Contains("SIM powered down") Then
                        My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.ErrorSIMPoweredDown & Environment.NewLine)
                        complete = 99
                    End If
                Case 4
                    ' The PIN counts as accepted once an OK appears after the AT+CPIN= echo,
                    ' unless the unit reports a modem setup error. An echo at index 0 is not
                    ' treated as found.
                    Dim pinCommandPos As Long = log.IndexOf("AT+CPIN=")
                    If pinCommandPos > 0 And log.LastIndexOf("OK") > pinCommandPos Then
                        If log.IndexOf("HTTP_CONNECTION_ERROR: Modem setup error") > 0 Then
                            My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.SIMPINNotAbleToIntroduce & Environment.NewLine)
                            complete = 99
                        Else
                            My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.SIMPINAccepted & Environment.NewLine)
                            My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.ModemRegistration)
                            complete += 1
                        End If
                    ElseIf log.Contains("incorrect password") Then
                        My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.SIMPINNotAccepted & Environment.NewLine)
                        complete = 99
                    End If

                ' Each new "+CREG: 0,2" searching line adds a dot. "0,1" means registered and
                ' "0,3" means denied, and both advance the step. Each new "0,0" is counted, and
                ' after 30 of them a notice is shown while the step waits on. lastPos is shared
                ' with step 10.
                Case 5
                    If log.LastIndexOf("+CREG: 0,2") > lastPos Then
                        lastPos = log.LastIndexOf("+CREG: 0,2")
                        My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(".")
                    End If
                    If log.Contains("+CREG: 0,1") Then
                        My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(Environment.NewLine & My.Resources.ModemRegistered & Environment.NewLine)
                        complete += 1
                    End If
                    If log.Contains("+CREG: 0,3") Then
                        My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(Environment.NewLine & My.Resources.SIMNotAllowedToRegister & Environment.NewLine)
                        complete += 1
                    End If
                    If log.LastIndexOf("+CREG: 0,0") > lastPos Then
                        lastPos = log.LastIndexOf("+CREG: 0,0")
                        CREG0Count += 1
                        My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(".")
                        If CREG0Count > 30 Then
                            My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(Environment.NewLine & My.Resources.SIMNotAllowedToRegister & Environment.NewLine)
                        End If
                    End If
                Case 6
                    ' Firmware older than 1.06 does not report signal quality, so the step is
                    ' passed over.
                    If firmwareNumerique < 1.06 Then
                        complete += 1
                    End If
                    If log.Contains("AT+CSQ") Then
                        wait(5)
                        log += port.ReadExisting
                        Dim param As String() = log.Split(New Char() {Chr(10)})
                        For i = 0 To param.Length - 1
                            If param(i).Contains("AT+CSQ") Then
                                My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.CoverageEqual & param(i + 1).Replace("CSQ: ", "") & Environment.NewLine)
                            End If
                        Next
                        complete += 1
                    End If

                Case 7
                    If log.Contains("^SCFG: ""Tcp/WithURCs"",") Or log.Contains("AT+CGACT=1,101") Then

                        My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.DataConnectionStarted & Environment.NewLine)

                        complete += 1
                        ' PH8 modems skip step 8, because no transfer size is read for them.
                        If model.Equals(modelModem.PH8) Or model.Equals(modelModem.PH8_P) Then
                            complete += 1
                        End If


                    End If
                Case 8
                    If log.Contains("AT^SISS=0,address,") Then
                        ' The size is the number between the last comma and the "\r\r\nOK" that
                        ' comes before the last AT^SISS address command. For example,
                        ' "...,7000\r\r\nOK\r\r\nAT^SISS=0,address,..." gives 7000.
                        Dim last As Long = log.LastIndexOf("AT^SISS=0,address,")
                        last = log.Substring(0, last).LastIndexOf(vbCr & vbCr & vbLf & "OK")
                        Dim first As Long = log.Substring(0, last).LastIndexOf(",") + 1
                        http_transmit_size = log.Substring(first, last - first)
                        complete += 1
                    End If
                Case 9
                    If log.Contains("AT^SISO=0" & vbCr & vbCr & vbLf & "OK") Then
                        My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.DataConnectionAccepted & Environment.NewLine)
                        If model.Equals(modelModem.PH8) Or model.Equals(modelModem.PH8_P) Then
                            My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.SendingDataSpace)
                        Else
                            My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.SendingSpace & http_transmit_size.ToString & " Bytes ")
                        End If
                        complete += 1
                    ElseIf log.Contains("AT^SISO=0" & vbCr & vbCr & vbLf & "+CME ERROR") Then
                        My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.DataConnectionError & Environment.NewLine)
                        complete = 99
                    End If

                Case 10
                    ' Each new AT^SISW write counts as one chunk. Because lastPos now holds a
                    ' later position than any CREG line, only writes are counted.
                    If log.LastIndexOf("AT^SISW=0,") > lastPos Then
                        lastPos = log.LastIndexOf("AT^SISW=0,")
                        http_send_counter += 1
                        If model.Equals(modelModem.PH8) Or model.Equals(modelModem.PH8_P) Then
                            My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(".")
                        Else

                            Dim out = My.Forms.Testcommunication.TextBoxLogCommunication.Text
                            Dim percentage As Integer
                            ' For example, a size of 7000 gives 5 chunks, so the third write shows
                            ' (2/5)*100 = 40. The value is capped at 99 until the read phase
                            ' starts.
                            percentage = (http_send_counter - 1) / (http_transmit_size / 1400) * 100

                            If percentage > 99 Then
                                percentage = 99
                            End If
                            ' Removes the previous "NN%" so the percentage is updated in place
                            ' instead of appended.
                            If http_send_counter > 1 Then
                                out = out.Remove(out.Length - 3)
                            End If
                            out = out & percentage.ToString("00") & "%"
                            My.Forms.Testcommunication.TextBoxLogCommunication.Text = out
                        End If

                    End If
                    If log.Contains("AT^SISO=0" & vbCr & vbCr & vbLf & "+CME ERROR") Or log.Contains("AT^SISO=0" & vbCr & vbCr & vbLf & "ERROR") Then
                        My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.DataConnectionError & Environment.NewLine)
                        complete = 99
                    End If
                    ' An AT^SISR read means the upload has finished. For non-PH8 models the last
                    ' percentage is replaced with 100%.
                    If log.Contains("AT^SISR=") Then
                        If model.Equals(modelModem.PH8) Or model.Equals(modelModem.PH8_P) Then
                            My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(Environment.NewLine)
                        Else
                            My.Forms.Testcommunication.TextBoxLogCommunication.Text = My.Forms.Testcommunication.TextBoxLogCommunication.Text.Remove(My.Forms.Testcommunication.TextBoxLogCommunication.Text.Length - 3)
                            My.Forms.Testcommunication.TextBoxLogCommunication.AppendText("100%" & Environment.NewLine)
                        End If

                        My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.DataSentControlCenter & Environment.NewLine)

                        complete += 1
                    End If
                    If log.Contains("404 Not Found") Then
                        My.Forms.Testcommunication.TextBoxLogCommunication.Text = My.Forms.Testcommunication.TextBoxLogCommunication.Text.Remove(My.Forms.Testcommunication.TextBoxLogCommunication.Text.Length - 3)
                        My.Forms.Testcommunication.TextBoxLogCommunication.AppendText("100%" & Environment.NewLine & My.Resources.ServerPathHostDown & Environment.NewLine)
                        complete = 99
                    End If
                    If log.Contains("Host not found") Then
                        My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(Environment.NewLine & My.Resources.HostDown & Environment.NewLine)
                        complete = 99
                    End If
                Case 11
                    ' SERIAL_ACK is the success marker. A lab unit ends the test here with the
                    ' step still at 11, which counts as success. Other units wait for the modem to
                    ' turn off.
                    If log.Contains("SERIAL_ACK") Then
                        My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.ConterCenterOK & Environment.NewLine)
                        If Me.IsMonitEMLab = False Then
                            My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.WaitTurningOffModem & Environment.NewLine)
                        Else
                            Me.log = Me.log & log
                            Exit While
                        End If
                        complete += 1
                    ElseIf log.Contains("+CME ERROR: operation failed") Then
                        My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.NoResponseControlCenter & Environment.NewLine)
                        complete = 99
                    ElseIf IsMonitEMLab = False And log.Contains("END" & vbCr & vbLf & "OK") Then
                        My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.ServerRejectedUnit & Environment.NewLine)
                        complete = 99
                    ElseIf log.Contains("HTTP_CONNECTION_OK") Then
                        complete = 99
                        My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.ServerHostNoRightParameter & Environment.NewLine)
                    ElseIf log.Contains("ETHERNET_CONNECTION_ERROR") Then
                        If log.Contains("Socket not active") Then
                            My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.ErrorMonitEMLabisNotConnected & Environment.NewLine)
                        Else
                            My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.ErrorMonitEMisNotConnected & Environment.NewLine)
                        End If
                        complete = 99
                    End If

                ' Nothing is checked in the failed state. The loop still runs until an end marker
                ' or the 30-second silence limit.
                Case 99 'Error we continue the test.
            End Select

            ' Non-lab units stop on HTTP_CONNECTION_END at any step. Lab units stop on it only
            ' once at least one step has passed.
            If IsMonitEMLab = False And log.Contains("HTTP_CONNECTION_END") Then
                My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.ModemTurnedOff & Environment.NewLine)

                Me.log = Me.log & log
                Exit While
            ElseIf log.Contains("HTTP_CONNECTION_END") And complete > 0 Then
                Me.log = Me.log & log
                Exit While
            End If
            ' An Ethernet connection skips all modem steps and waits directly for the server reply
            ' at step 11. It only moves forward, so a failed test (99) stays failed.
            If log.Contains("ETHERNET_CONNECTION_START") And complete < 11 Then
                complete = 11
            End If

            ' A forced modem shutdown marks failure at any step, even after an earlier success.
            If log.Contains("MODEM FORCED SHUTDOWN") Then
                My.Forms.Testcommunication.TextBoxLogCommunication.AppendText(My.Resources.ErrorWithModem & Environment.NewLine)
                complete = 99
            End If

        End While
        Me.workingMode = mode.Setup
        Me.debug = False
        ' Only step 99 counts as failure. An exit on an end marker at any other step returns True.
        If complete = 99 Then
            Return False
        End If

        Return True

    End Function
    Public Function getMapem(indexFile As Int32, totalFiles As Integer)
        ' Each fetch passes backup True, so the unit backs up the file once it has been read.
        ' getLog and getData work the same way.
        Return getFile("MAPEM", indexFile, totalFiles, True)
    End Function
    Public Function getLog(indexFile As Int32, totalFiles As Integer)
        Return getFile("LOG", indexFile, totalFiles, True)
    End Function
    Public Function getData(indexFile As Int32, totalFiles As Integer)
        Return getFile("DATA", indexFile, totalFiles, True)
    End Function
    Public Function backupData()
        ' The 59-second timeout allows for the slow backup. backupLog uses the same timeout.
        Return writeCommand("DATA_FILE+B", 59000) 'need more time to complete the backup
    End Function
    Public Function backupLog()
        Return writeCommand("LOG_FILE+B", 59000) 'need more time to complete the backup
    End Function
    Public Function getListData() As responseValue
        Return getListFile("DATA")

    End Function
    Public Function getListMapem() As responseValue
        Return getListFile("MAPEM")


    End Function

    Public Function getListLog() As responseValue
        Return getListFile("LOG")

    End Function

    ''' <summary>
    ''' Line endings are reduced to CR before splitting, and the third line, "NEW,n", gives the
    ''' count. For example, "NEW,3" returns 3, passed back as the enum's underlying integer. Any
    ''' failure returns NOK, whose value is 0.
    ''' </summary>
    Private Function getListFile(command As String) As responseValue
        Dim param As String()
        If writeCommand(command & "_FILE+L", 3000) = responseValue.OK Then
            Try

                _response = _response.Replace(vbCrLf, vbCr)
                param = _response.Split(vbCr)
                Return CInt(param(2).Replace("NEW,", ""))
            Catch ex As Exception
                Return responseValue.NOK
            End Try

        End If
        Return responseValue.NOK
    End Function
    ''' <summary>
    ''' Opening a file returns its size. The size is read in blocks of buferOutGetFile bytes,
    ''' rounded up: 12345 bytes take 3 reads. Each read's payload starts after a header the length
    ''' of the command name plus 19 characters, and runs for the block size given in that reply.
    ''' </summary>
    Private Function getFile(command As String, index As Integer, total As Integer, Optional backup As Boolean = False)
        Dim numberOfBytes As Long
        Dim currentBlockSize As Integer
        Dim log As String = String.Empty

        If writeCommand(command & "_FILE+O", 20000) = responseValue.OK Then

            numberOfBytes = count(_response)
            dataFileCount = Math.Ceiling(numberOfBytes / buferOutGetFile)

            If numberOfBytes = 0 Then
                Return String.Empty
            End If

            For i = 1 To dataFileCount
                ' Shows overall progress over total files. For example, block 1 of 2 in file 2 of
                ' 4 gives 50/4 + 25 = 37.5%.
                My.Forms.Main.ToolStripStatusLabel2.Text = Math.Round(((i / dataFileCount) * 100) / total + ((index - 1) / total) * 100, 1) & "%"
                writeCommand(command & "_FILE+R", 10000)
                currentBlockSize = count(_response)
                log = log & _response.Substring(Len(command) + 19, currentBlockSize)
            Next
            ' The backup runs only after every block has been read.
            If backup Then writeCommand(command & "_FILE+B", 59000)
            Return log
        Else
            MsgBox("Error " & lastResponse)
            Return String.Empty
        End If
    End Function
    ''' <summary>
    ''' Unknow is returned when a reply arrives without the expected echo and OK, or when a sample
    ''' cannot be parsed.
    ''' </summary>
    Public Enum responseValue
        OK = 1
        NOK = 0
        Timeout = 2
        Unknow = 3
        ErrorResponse = 4
    End Enum
    ''' <summary>
    ''' Builds the request suffix from the state: +W in Normal mode, +R or +D from minor version 22
    ''' depending on the relay, +N for noise and +F for fast maximum. For example, Normal mode,
    ''' minor 22, a relay and no noise give GET_SAMPLE+W+R.
    ''' </summary>
    Public Function getSample(Optional noiseAsked As Boolean = False) As responseValue
        Dim values As String()
        Dim sampleData As String
        Dim listToTreat As String()
        ' Replaced before the request, so a failed read leaves an empty or partly filled sample
        ' rather than the previous one.
        lastSample = New MonitEMSample
        Try
            sampleData = ""
            If workingMode = mode.Normal Then sampleData = "+W"
            If firmwareMinorNumerique >= 22 Then
                If L_RELAY Then
                    sampleData = sampleData & "+R"
                Else
                    sampleData = sampleData & "+D"
                End If
            End If
            If noiseAsked Then sampleData = sampleData & "+N"

            If F_PROBE And _mode = mode.Normal And probe.hasMaxFastFeature Then sampleData = sampleData & "+F"

            ' The result is not checked. Success is judged from the reply text below.
            writeCommand("GET_SAMPLE" & sampleData, 800)

            listToTreat = _response.Split(New Char() {vbCr})
            If listToTreat(0) = "" Then Return responseValue.Unknow
            If listToTreat(0).Contains("ERROR") Then Return responseValue.NOK

            values = listToTreat(1).Split(";")
            lastSample.X_mV = values(0)
            lastSample.Y_mV = values(1)
            lastSample.Z_mV = values(2)
            lastSample.X = values(3)
            lastSample.Y = values(4)
            lastSample.Z = values(5)
            lastSample.Total = values(6)
            SOC = values(8)
            ' Goes through the Temperature setter, so each sample adds a reading to the five-value
            ' average.
            Temperature = values(7)
            ' Every line is scanned for tags. Door and relay tags update the cached states,
            ' MaxFast gives four fast values, Window gives the average with field 2 set to 1 when
            ' it is valid, and Noise gives three values.
            For Each line As String In listToTreat
                If line.Contains("C;Door") Then DOOR_OPEN = 0 'new version 1.2
                If line.Contains("O;Door") Then DOOR_OPEN = 1 'new version 1.2
                If line.Contains("A;Relay") Then RELAY = 1 'new version 1.2
                If line.Contains("D;Relay") Then RELAY = 0 'new version 1.2
                If line.Contains("MaxFast") Then
                    Dim maxFastValues As String()
                    maxFastValues = line.Split(New Char() {";"})
                    lastSample.X_fast = maxFastValues(0)
                    lastSample.Y_fast = maxFastValues(1)
                    lastSample.Z_fast = maxFastValues(2)
                    lastSample.Total_fast = maxFastValues(3)

                End If

                If line.Contains("Window") Then
                    lastSample.Average = line.Split(New Char() {";"})(0)
                    If line.Split(New Char() {";"})(2) = 1 Then
                        lastSample.IsAverageValid = True
                    Else
                        lastSample.IsAverageValid = False
                    End If

                End If
                If line.Contains(";Noise") Then
                    lastSample.X_noise = line.Split(New Char() {";"})(0)
                    lastSample.Y_noise = line.Split(New Char() {";"})(1)
                    lastSample.Z_noise = line.Split(New Char() {";"})(2)
                End If
            Next

            ' Any index or conversion error, such as a short line, ends in the catch and returns
            ' Unknow with lastSample partly filled.
            Return responseValue.OK
        Catch ex As Exception

        End Try
        Return responseValue.Unknow

    End Function
    ''' <summary>
    ''' The reply must echo the command. A reply of more than 28 lines is joined line by line with
    ''' semicolons until the OK line, with line feeds removed. A shorter reply gives only its first
    ''' four data lines. Any error returns an empty string.
    ''' </summary>
    Public Function getOffsetWithNoise()
        Dim replyLines As String()
        Dim joined As String
        writeCommand("GET_SAMPLE+O+N", timeout:=10000)

        replyLines = _response.Split(New Char() {vbCr})

        If replyLines(0).Contains("GET_SAMPLE+O+N") Then

            Try
                If replyLines.Length > 28 Then
                    joined = ""
                    Dim i As Integer = 1
                    While replyLines(i).Contains("OK") = False
                        If joined = "" Then
                            joined = replyLines(i).Replace(Chr(10), "")
                        Else
                            joined = joined & ";" & replyLines(i).Replace(Chr(10), "")
                        End If
                        i = i + 1
                    End While
                    Return joined 'No Offset calibration
                End If
                Return replyLines(1) & ";" & replyLines(2) & ";" & replyLines(3) & ";" & replyLines(4)
            Catch ex As Exception
                Return ""
            End Try

        End If
        Return ""

    End Function

    Public Function getInfo() As Integer
        ' USB_POWERED is refreshed by the system request first, so the decision to skip the power
        ' request uses the current value.
        Dim answer As Integer = getInfoSystem()
        If answer <> responseValue.OK Then Return answer
        'only if the answer is OK then read power values.
        If USB_POWERED Then Return answer
        Return getInfoPower()
    End Function
    ''' <summary>
    ''' Parses "KEY,value" lines from the INFO+S reply into fields. The reply is parsed whatever the
    ''' result was, so a timeout still applies any lines that arrived. The echo and OK lines have no
    ''' comma and fall through to the Else branch, which ignores them.
    ''' </summary>
    Public Function getInfoSystem() As responseValue
        Dim listToTreat As String()
        Dim params As String()
        Dim responseVal As responseValue

        responseVal = writeCommand("INFO+S", timeout:=1500)

        ' A Split of Nothing gives an empty array, so a missing reply parses nothing.
        listToTreat = Split(_response, vbCrLf)

        For Each param As String In listToTreat
            params = Split(param, ",")
            Select Case params(0)
                Case "SW"
                    SW = params(1)
                Case "S_POWER_ON"
                    If params(1) = "N" Then
                        S_POWER_ON = False
                    Else
                        S_POWER_ON = True
                    End If
                Case "S_PIN" : S_PIN = params(1)
                Case "T_TEMP_LOG" : T_TEMP_LOG = params(1) : If T_TEMP_LOG = "N" Then T_TEMP_LOG = "0"
                Case "T_RHUM_LOG" : T_RHUM_LOG = params(1) : If T_RHUM_LOG = "N" Then T_RHUM_LOG = "0"
                Case "T_WINDOWS" : T_WINDOWS = params(1)
                ' "N" means not set. Text settings become an empty string and numeric ones become
                ' "0".
                Case "S_APN" : S_APN = params(1) : If S_APN = "N" Then S_APN = ""
                Case "S_APN_USER" : S_APN_USER = params(1) : If S_APN_USER = "N" Then S_APN_USER = ""
                Case "S_APN_PASS" : S_APN_PASS = params(1) : If S_APN_PASS = "N" Then S_APN_PASS = ""
                Case "IP_HOST" : IP_HOST = params(1) : If IP_HOST = "N" Then IP_HOST = ""
                Case "IP_PATH" : IP_PATH = params(1) : If IP_PATH = "N" Then IP_PATH = ""
                Case "IP_PORT" : IP_PORT = params(1) : If IP_PORT = "N" Then IP_PORT = ""
                Case "SERIAL" : SERIAL = params(1)
                Case "T_MEMORY" : T_MEMORY = params(1)
                Case "T_DOWNLOAD" : T_DOWNLOAD = params(1)
                Case "A_LEVEL" : A_LEVEL = params(1) : If A_LEVEL = "N" Then A_LEVEL = "0"
                Case "A_LEVELF" : A_LEVELF = params(1) : If A_LEVELF = "N" Then A_LEVELF = "0"
                ' A_LEVEL1 also fills A_LEVEL, so whichever of the two keys comes later in the
                ' reply wins.
                Case "A_LEVEL1" : A_LEVEL = params(1) : If A_LEVEL = "N" Then A_LEVEL = "0"
                Case "A_LEVEL2" : A_LEVEL2 = params(1) : If A_LEVEL2 = "N" Then A_LEVEL2 = "0"
                Case "A_TEMP_MAX" : A_TEMP_MAX = params(1) : If A_TEMP_MAX = "N" Then A_TEMP_MAX = "0"
                Case "A_TEMP_MIN" : A_TEMP_MIN = params(1) : If A_TEMP_MIN = "N" Then A_TEMP_MIN = "0"
                ' Date and time arrive as two comma fields and are joined with a space.
                ' update("TIME") turns the space back into a comma when writing.
                Case "TIME" : TIME = params(1) & " " & params(2)
                Case "PROBE" : _PROBE = params(1) : _dobleProbe = False
                Case "PROBE_CLASS" : _PROBE_CLASS = params(1)
                Case "PROBE_VERS" : _PROBE_VERSION = params(1)
                Case "PROBE1" : _PROBE1 = params(1) : _dobleProbe = True
                Case "PROBE2" : _PROBE2 = params(1) : _dobleProbe = True
                Case "A_BATTERY" : A_BATTERY = params(1) : If A_BATTERY = "N" Then A_BATTERY = 0
                Case "A_DOOR" : If params(1) = "N" Then A_DOOR = False Else A_DOOR = True
                Case "USB_POWERED" : If params(1) = "N" Then USB_POWERED = False Else USB_POWERED = True
                Case "MEMCARD_OK" : If params(1) = "N" Then MEMCARD_OK = False Else MEMCARD_OK = True
                Case "T_PW_LOG" : T_PW_LOG = params(1) : If T_PW_LOG = "N" Then T_PW_LOG = "0"
                Case "TYPE" : Select Case params(1)
                        Case "S" : _type = typeMonitEMSmall
                        Case Else : _type = typeMonitEM
                    End Select
                Case "CMOD" : Select Case params(1)
                        Case "N" : _mode = mode.Normal
                        Case "S" : _mode = mode.Setup
                        Case "M" : _mode = mode.Mapem
                    End Select
                Case "DOOR_OPEN" : If params(1) = "Y" Then DOOR_OPEN = 1 Else DOOR_OPEN = 0 'new version 1.2
                Case "RELAY" : If params(1) = "A" Then RELAY = 1 Else RELAY = 0 'new version 1.2
                Case "MAPEM_ON" : If params(1) = "Y" Then MAPEM_ON = True Else MAPEM_ON = False ' new version 2.5
                ' The raw value is kept so the "N" marker can hide the reading, and it is also
                ' pushed into the temperature average.
                Case "TEMP" : TEMP = params(1) : Temperature = params(1)
                Case "RHUM" : RHUM = params(1)
                Case "LOG_DOWNLOAD" : If params(1) = "Y" Then LOG_DOWNLOAD = True Else LOG_DOWNLOAD = False ' new version 1.3
                Case "LIMIT_WP50" : LIMIT_WP50 = params(1) 'new version 2.1.11
                Case "SP_ENABLE" : If params(1) = "Y" Then SP_ENABLE = True Else SP_ENABLE = False 'new version 2.7.0
                Case "SP_BAUDRATE" : If params(1) <> "" Then SP_BAUDRATE = CInt(params(1)) 'new version 2.7.0
                Case "SP_MODE" : SP_MODE = CInt(params(1)) 'new version 2.7.0
                Case "L_TYPE" : If params(1) = "Y" Then L_TYPE = True Else L_TYPE = False ' new version 2.9.1
                Case "L_DOOR" : If params(1) = "Y" Then L_DOOR = True Else L_DOOR = False
                Case "L_RELAY" : If params(1) = "Y" Then L_RELAY = True Else L_RELAY = False
                ' Unhandled keys with exactly one value go to SetValue. For example,
                ' "S_DOWNLOAD,Y" sets that Boolean field to True, and "L_RELAY_TIMEOUT,30" sets
                ' that Integer field. Keys naming string fields or no field change nothing.
                Case Else
                    If params.Length = 2 Then
                        SetValue(params(0), params(1))
                    End If
            End Select
        Next

        ' A relay and a door switch are treated as mutually exclusive, so a reported relay turns
        ' the door feature off.
        If L_RELAY Then L_DOOR = False
        Return responseVal
    End Function
    ''' <summary>
    ''' Sets a field by name through reflection. Booleans become True only for exactly "Y", and
    ''' Int32 fields are parsed. Any other type, an unknown name or a parse error is ignored without
    ''' notice.
    ''' </summary>
    Public Sub SetValue(ByVal whichOne As String, value As String)
        Try
            Dim fi As System.Reflection.FieldInfo

            If Not String.IsNullOrEmpty(whichOne) Then
                fi = Me.GetType().GetField(whichOne, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public)
                If fi Is Nothing Then
                    Return
                End If

                Select Case fi.FieldType.FullName
                    Case "System.Boolean"
                        If value = "Y" Then fi.SetValue(Me, True) Else fi.SetValue(Me, False)

                    Case "System.Int32" : fi.SetValue(Me, Integer.Parse(value))
                End Select

            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Returns the boxed field value, or an empty string when the name is empty, not found or
    ''' fails. connect applies Not to the result for S_DOWNLOAD, so that field must exist as a
    ''' Boolean.
    ''' </summary>
    Public Function GetValue(ByVal whichOne As String) As Object
        Dim fi As System.Reflection.FieldInfo

        Try
            If Not String.IsNullOrEmpty(whichOne) Then
                fi = Me.GetType().GetField(whichOne, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)

                If Not (fi Is Nothing) Then
                    Return fi.GetValue(Me)
                Else
                    Return ""
                End If

            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Parses the power board reply. The "%" and "V" units are removed so that SOC, V_DC and V_BATT
    ''' parse as plain numbers later.
    ''' </summary>
    Public Function getInfoPower() As Integer  'It exists when USB_POWERED is false
        Dim params As String()
        Dim answer As Integer
        Dim listToTreat As String()

        answer = Me.writeCommand("INFO+P", timeout:=2000)
        listToTreat = Split(_response, vbCrLf)

        For Each param In listToTreat
            params = Split(param, ",")


            Select Case params(0)

                Case "C_CHARGE" : C_CHARGE = params(1)
                Case "CHECKSUM" : If params(1) = "Y" Then CHECKSUM = True Else CHECKSUM = False
                Case "BATTERY" : If params(1) = "Y" Then BATTERY_POWERED = True Else BATTERY_POWERED = False
                Case "SOLAR" : If params(1) = "Y" Then SOLAR_POWERED = True Else SOLAR_POWERED = False
                Case "SOC" : SOC = params(1).Replace("%", "")
                Case "V_DC" : V_DC = params(1).Replace("V", "")
                Case "V_BATT" : V_BATT = params(1).Replace("V", "")

            End Select

        Next
        Return answer

    End Function


    ''' <summary>
    ''' The control's Name must equal the unit's key, because it is passed straight through as the
    ''' field name.
    ''' </summary>
    Public Sub update(control As System.Windows.Forms.Control)
        'You must check if the value is ok before call the function.
        Me.update(control.Name, control.Text)

    End Sub
    ''' <summary>
    ''' Callers pass intervals in seconds. Below firmware 2 they are converted to minutes: 900
    ''' becomes 15, and 90 becomes 2 because CInt rounds 1.5 to the even number. TIME has its date
    ''' and time separator turned back into a comma.
    ''' </summary>
    Public Sub update(field As String, value As String)
        Select Case field
            Case "TIME"
                writeCommand("WRITE_TIME+" & value.Replace(" ", ","), 2000)
            Case "T_MEMORY", "T_WINDOWS", "T_DOWNLOAD"
                If Me.firmwareNumerique < 2 Then value = CStr(CInt(CInt(value) / 60))
                writeCommand("WRITE_CONFIG+" & field & "," & value, buferOutGetFile)
            Case Else
                writeCommand("WRITE_CONFIG+" & field & "," & value, buferOutGetFile)
        End Select


    End Sub
    'define subs to define some special cases
    Public Sub update(field As String, value As Boolean)
        If value Then
            update(field, "Y")
        Else
            update(field, "N")
        End If
    End Sub
    ''' <summary>
    ''' Small units and single-token input are written as they are. Otherwise the pasted table of
    ''' spaces, tabs and line breaks is split into values and reordered column by column for the
    ''' probe type. An unknown probe type sends the text unchanged.
    ''' </summary>
    Public Function setCalibration(value As String) As responseValue
        Dim param As String()
        Dim probeInfo As probeMonitEM

        If Me.type = typeMonitEMSmall Then Return writeCommand("WRITE_CALIBRATION+" & value, buferOutGetFile)

        If value.Contains(" ") = False And value.Contains(vbTab) = False Then Return writeCommand("WRITE_PROBE_CALIB+" & value, buferOutGetFile)

        probeInfo = New probeMonitEM(Me.getProbeDetail)


        Select Case probeInfo.type
            Case probeMonitEM.WP50
                If probeInfo.version < 2 Then


                    ' With too few values the index throws and the catch returns NOK without
                    ' sending anything.
                    Try
                        value = value.Replace(vbCrLf, vbTab) 'to remove version 2.9.0.2
                        value = value.Replace(" ", vbTab)
                        param = value.Split(vbTab)
                        ' Four rows of three values are sent column by column. For example, rows a
                        ' b c, d e f, g h i and j k l become a,d,g,j,b,e,h,k,c,f,i,l.
                        ' getCalibration reverses this.
                        value = param(0) & "," & param(3) & "," & param(6) & "," & param(9) & "," & param(1) & "," & param(4) & "," & param(7) & "," & param(10) & "," & param(2) & "," & param(5) & "," & param(8) & "," & param(11)

                    Catch ex As Exception
                        'old string Auto
                        Return responseValue.NOK
                    End Try
                Else
                    Try
                        value = value.Replace(vbCrLf, vbTab) 'to remove version 2.9.0.2
                        value = value.Replace(" ", vbTab)
                        param = value.Split(vbTab)
                        ' Twelve rows of three values form two blocks of six rows, and each block
                        ' is sent column by column in the same way as the four-row layout.
                        value = param(0) & "," & param(3) & "," & param(6) & "," & param(9) & "," & param(12) & "," & param(15) & "," & _
                                             param(1) & "," & param(4) & "," & param(7) & "," & param(10) & "," & param(13) & "," & param(16) & "," & _
                                             param(2) & "," & param(5) & "," & param(8) & "," & param(11) & "," & param(14) & "," & param(17) & "," & _
                                             param(18) & "," & param(21) & "," & param(24) & "," & param(27) & "," & param(30) & "," & param(33) & "," & _
                                             param(19) & "," & param(22) & "," & param(25) & "," & param(28) & "," & param(31) & "," & param(34) & "," & _
                                             param(20) & "," & param(23) & "," & param(26) & "," & param(29) & "," & param(32) & "," & param(35)

                    Catch ex As Exception
                        'old string Auto
                        Return responseValue.NOK
                    End Try
                End If

            Case probeMonitEM.WPT, probeMonitEM.WPT2, probeMonitEM.WPwifi
                value = value.Replace(" ", vbTab)
                value = value.Replace(vbCrLf, vbTab)
                param = value.Split(vbTab)
                ' Two rows p0 p1 p2 and p3 p4 p5 become p0,p3,p1,p4,p2,p5. With too few values the
                ' index throws and NOK is returned without sending anything, as for WP50.
                Try
                    value = param(0) & "," & param(3) & "," & param(1) & "," & param(4) & "," & param(2) & "," & param(5)
                Catch ex As Exception
                    Return responseValue.NOK
                End Try
            Case probeMonitEM.WPF3, probeMonitEM.WPF8, probeMonitEM.WPF6, probeMonitEM.WPF18, probeMonitEM.WPH60, probeMonitEM.WPH1000, probeMonitEM.WPF40 'FAST
                value = value.Replace(" ", vbTab)
                value = value.Replace(vbCrLf, vbTab)
                ' Runs of eight tabs are removed before splitting.
                value = value.Replace(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab, "")
                param = value.Split(vbTab)
                ' Before version 3 the first 36 values are sent in typed order, ending with a
                ' comma. From version 3 the first 63 values are sent with the final comma trimmed.
                ' Too few values give NOK, as above.
                Try
                    If probeInfo.version < 3 Then
                        value = ""
                        For i = 0 To 35
                            value = value & param(i) & ","
                        Next
                    Else
                        value = ""
                        For i = 0 To 62
                            value = value & param(i) & ","
                        Next
                        value = value.Trim(",")
                    End If
                Catch ex As Exception
                    Return responseValue.NOK
                End Try
            Case Else
                'probe data unknow
        End Select

        'new version don't need decimal poins
        Return Me.writeCommand("WRITE_PROBE_CALIB+" & value, buferOutGetFile)
    End Function
    ''' <summary>
    ''' Only channels 1 and 2 are accepted, and 0, the value of NOK, is returned for anything else.
    ''' A range is added only when it is zero or more.
    ''' </summary>
    Public Function setCanal(value As Integer, Optional range As Integer = -1)
        If value < 1 Or value > 2 Then Return 0
        If range >= 0 Then
            Return writeCommand("SAMPLE_CHANNEL+" & value & "," & range, 2000)
        Else
            Return writeCommand("SAMPLE_CHANNEL+" & value, 2000)
        End If
    End Function
    ''' <summary>
    ''' Small units return the whole calibration file without a backup. Other units get
    ''' READ_PROBE_CALIB, and the comma list is turned into tab-separated rows that match the layout
    ''' setCalibration accepts.
    ''' </summary>
    Public Function getCalibration()
        Dim param As String()
        Dim probeInfo As probeMonitEM

        'read the calibration data and convert it to V1
        If Me.type = typeMonitEMSmall Then Return getFile("CALIBRATION", 1, 1)

        writeCommand("READ_PROBE_CALIB", 2000)

        If _response = "" Then Return ""

        ' An empty separator array splits on whitespace. The CR LF after the echo therefore leaves
        ' an empty entry at index 1, and index 2 is the comma-separated data line.
        param = _response.Split(New Char() {}) ' WP SM no doble defined calibration constants

        probeInfo = New probeMonitEM(Me.getProbeDetail)

        Select Case probeInfo.type
            Case probeMonitEM.WPT, probeMonitEM.WPT2, probeMonitEM.WPwifi
                Dim calibrationValues() As String

                calibrationValues = param(2).Split(",")
                param(2) = ""
                For i = 0 To 1
                    ' Reverses setCalibration's order. For example, a sent list p0,p3,p1,p4,p2,p5
                    ' gives the rows p0 p1 p2 and p3 p4 p5.
                    param(2) = param(2) & calibrationValues(i) & vbTab & calibrationValues(i + 2) & vbTab & calibrationValues(i + 4) & Environment.NewLine
                Next

            Case probeMonitEM.WP50
                Dim calibrationValues() As String
                calibrationValues = param(2).Split(",")
                param(2) = ""
                ' Twelve values give four rows taken at i, i+4 and i+8. Any other count is read as
                ' two blocks of six rows from the 36-value layout. Other probe types return the
                ' comma list unchanged.
                If calibrationValues.Length = 12 Then
                    For i = 0 To 3
                        param(2) = param(2) & calibrationValues(i) & vbTab & calibrationValues(i + 4) & vbTab & calibrationValues(i + 8) & Environment.NewLine
                    Next
                Else
                    For i = 0 To 5
                        param(2) = param(2) & calibrationValues(i) & vbTab & calibrationValues(i + 6) & vbTab & calibrationValues(i + 12) & Environment.NewLine
                    Next
                    For i = 18 To 23
                        param(2) = param(2) & calibrationValues(i) & vbTab & calibrationValues(i + 6) & vbTab & calibrationValues(i + 12) & Environment.NewLine
                    Next
                End If

        End Select

        Return param(2)

    End Function
    Public Function reset()
        'new version 2.2.5 reset instruction
        Dim answer As String = writeCommand("RESET", 1000)
        ' The port is closed after RESET, so the caller must connect again before sending further
        ' commands.
        Me.Close()
        wait(1000)

        Return answer
    End Function


    ''' <summary>
    ''' Frames a command for a device routed by serial number: $serial$LLLL$command$CC$. LLLL is the
    ''' command length in four hex digits. CC is the byte sum, modulo 256, of the serial, the
    ''' command and LLLL, written as two hex digits. For example, serial "1" and command "X" give
    ''' 49+88+193 = 330, which is 74 after the modulo, so the frame is $1$0001$X$4A$.
    ''' </summary>
    Private Sub writeWithMSProtocol(ByVal command As String, Optional _serial As String = "")

        Dim longitud As String
        Dim computeCheckByte As Byte
        Dim commandComplete As String
        Dim checkByte As String
        Dim queryId As String = "$"

        longitud = Hex(command.Length).PadLeft(4, "0"c)
        If longitud.Length = 1 Then longitud = "0" & longitud
        computeCheckByte = 0
        If _serial = "" Then _serial = SERIAL
        For Each b As Byte In System.Text.ASCIIEncoding.ASCII.GetBytes(_serial)
            computeCheckByte = (CInt(computeCheckByte) + b) Mod 256
        Next
        For Each b As Byte In System.Text.ASCIIEncoding.ASCII.GetBytes(command)
            computeCheckByte = (CInt(computeCheckByte) + b) Mod 256
        Next
        For Each b As Byte In System.Text.ASCIIEncoding.ASCII.GetBytes(longitud)
            computeCheckByte = (CInt(computeCheckByte) + b) Mod 256
        Next
        checkByte = Hex(computeCheckByte).PadLeft(2, "0"c)

        commandComplete = queryId & _serial & queryId & longitud & queryId & command & queryId & checkByte & queryId

        port.Write(commandComplete)
    End Sub

    ''' <summary>
    ''' Write a command to monitEM server.
    ''' </summary>
    ''' <param name="command">the command that will be sent to smartprobe or monitEMServer.</param>
    ''' <param name="timeout">time that must wait for response, if response is recived, the function ends.</param>
    ''' <param name="response">the expected response. It is optional because some commads dosen give a response</param>
    ''' <param name="multislave">use a multislave protocol when it needs to write to smartprobe. In other cases said false.</param>
    ''' <param name="_serial">serial that will be used to rout the message in to smartprobe if multislave protocol is needed.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function writeCommand(command As String, timeout As Integer, Optional response As String = "", Optional multislave As Boolean = False, Optional _serial As String = "", Optional NormalCommand As Boolean = True) As responseValue
        Dim TO_Time As DateTime
        Dim I_Time As DateTime
        Dim navigationTime As DateTime
        ' A reply ends when this terminator or an ERROR line arrives. A custom response text
        ' replaces only the terminator.
        Dim terminator As String = vbCrLf & "OK" & vbCrLf
        Dim errors As String = vbCrLf & "ERROR" & vbCrLf

        If response <> "" Then
            terminator = response
        End If
        ' Sample and channel commands are kept out of the log because they are sent often.
        If command.StartsWith("GET_SAMPLE") = False And command.StartsWith("SAMPLE_CHANNEL+") = False Then
            log = log & Environment.NewLine & "Send " & command & Environment.NewLine
        End If
        Try
            'complete the command with /r, it depends on the type of command
            If NormalCommand Then command = command & Chr(13)
            _response = ""
            TO_Time = Now.AddMilliseconds(timeout)
            I_Time = Now
            'clean the buffer
            port.ReadExisting()
            If multislave Then
                writeWithMSProtocol(command, _serial)
            Else
                port.Write(command)
            End If

loopStats:  _response = _response & port.ReadExisting()

            ' On timeout the partial reply stays in _response and is added to the log.
            If Now > TO_Time Then
                log += _response
                Return responseValue.Timeout
            End If
            ' wait keeps the UI responsive while polling.
            wait(10)
            If port.BytesToRead > 0 Then
                _response = _response & port.ReadExisting
            End If
            If _response.Contains(terminator) = False And _response.Contains(errors) = False Then GoTo loopStats

            navigationTime = Now


            Dim TData As TimeSpan = navigationTime.Subtract(I_Time)
            ' Sample and file-transfer replies are kept out of the log to stop bulk data from
            ' filling it.
            If _response.StartsWith("GET_SAMPLE") = False And _response.StartsWith("DATA_FILE") = False And _response.StartsWith("LOG_FILE") = False And command.StartsWith("SAMPLE_CHANNEL+") = False Then
                log = log & _response & TData.TotalMilliseconds.ToString
            End If
            ' Raw commands, sent without the CR, need only an "OK" line anywhere in the reply.
            If NormalCommand = False And _response.Contains("OK" & vbCrLf) Then
                Return responseValue.OK
            End If

            ' Normal commands count as OK only when the reply contains both the echo and a
            ' separate OK line. A custom terminator reached without them gives Unknow.
            If _response.Contains(command) = True And _response.Contains(vbCrLf & "OK" & vbCrLf) Then
                Return responseValue.OK
            End If
            If _response.Contains(vbCrLf & "ERROR" & vbCrLf) Then
                Return responseValue.NOK
            End If
            Return responseValue.Unknow

        Catch ex As Exception
            ' On an Ethernet link an exception triggers one reconnect attempt. The command itself
            ' still reports NOK.
            If _connectionType = communicatorClient.connectionType.Ethernet Then
                port.Close()


                If port.Open() = communicatorClient.connectionState.OK Then
                    _Connected = True
                End If
            End If
            Return responseValue.NOK
        End Try

    End Function
    ''' <summary>
    ''' Sleeps in 10 ms slices and processes window messages between them, so 100 gives ten slices.
    ''' The loop bound is duration/10, so 15 runs only one slice. A duration of 10 or less is a
    ''' single sleep.
    ''' </summary>
    Private Sub wait(duration As Single)

        If duration > 10 Then
            For j = 1 To duration / 10
                Thread.Sleep(10)
                My.Application.DoEvents()
            Next
        Else
            Thread.Sleep(duration)
            Application.DoEvents()
        End If

    End Sub
    Public Sub New()
        ' A copy of the current culture's number format is used with "." as the decimal separator
        ' and a space as the group separator, so "12.3" from the unit parses as 12.3 under any
        ' culture.
        numberFormat = New CultureInfo(CultureInfo.CurrentCulture.ToString, False).NumberFormat
        numberFormat.NumberDecimalSeparator = "."
        numberFormat.NumberGroupSeparator = " "
        Me.LIMIT_WP50 = -1
        lastSample = New MonitEMSample
        _temperature = New List(Of Double)
    End Sub
End Class
