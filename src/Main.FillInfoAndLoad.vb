' Loads the connected device's state into the main form, prepares the form when it opens, and
' switches controls between a blocked and a usable state. fillInfoSystem reads from _monitEM and
' shows or hides controls based on firmware numbers, probe type, power supply and model. It
' rebuilds the interval lists and stores device values in control Tag properties, so
' isTextboxListUpToDate can later detect edits the user has not sent yet. Main_Load must run
' before the others because it creates _monitEM and TimerSampleLock, forces the invariant culture,
' blocks the buttons and starts Timer1. ButtonCommands_Click only records the requested command in
' generalCommand after blocking the buttons, and unBlockButton enables them again.
Imports System.Threading
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Globalization

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Mostly reads values already held by _monitEM. It writes to the device in one case only: when
    ''' the stored log interval matches no T_MEMORY entry, it writes the first entry and calls
    ''' getInfo to read the values again. Many controls get their visibility set on every call, so
    ''' the method can be called again after a reconnect.
    ''' </summary>
    Private Sub fillInfoSystem()
        ' The firmware minor-number checks are thresholds, not exact matches. Below 21,
        ' A_LEVEL_WINDOW visibility is not touched and keeps whatever it had before.
        If _monitEM.firmwareMinorNumerique >= 21 Then
            If _monitEM.IsMonitEMLab Or _monitEM.HasRelay Then
                A_LEVEL_WINDOW.Visible = True
            Else
                A_LEVEL_WINDOW.Visible = False
            End If
        End If
        If _monitEM.firmwareMinorNumerique >= 36 Then
            HTTPS_ON.Visible = True
            ' Tag keeps the value read from the device, and Checked is then set from that Tag
            ' through implicit conversion. A later comparison against Tag can tell whether the
            ' user changed it.
            HTTPS_ON.Tag = _monitEM.GetValue(HTTPS_ON.Name)
            HTTPS_ON.Checked = HTTPS_ON.Tag
        Else
            HTTPS_ON.Visible = False
        End If
        If _monitEM.workingMode = monitEM.mode.Normal Then
            ButtonNormalMode.Text = "Set Setup Mode"
            LabelSetupMode.Visible = False
        Else
            LabelSetupMode.Visible = True
            ButtonNormalMode.Text = "Set Normal Mode"
        End If

        ' The Modbus menu item is only ever made visible here, for a Lab unit connected over USB.
        ' Its check state always follows Modbus_TCP_IP.
        If _monitEM.IsMonitEMLab And _monitEM.connectionType = communicatorClient.connectionType.USB Then

            ModBusToolStripMenuItem.Visible = True
        End If
        ModBusToolStripMenuItem.Checked = _monitEM.Modbus_TCP_IP

        fillInfoDoorRelay()

        'update control which need to keep updated during online
        updateControl(T_PW_LOG, _monitEM.getPowerInfoLogInterval)
        updateControl(T_TEMP_LOG, _monitEM.getTemperatureLogInterval)

        updateControl(T_RHUM_LOG, _monitEM.getHumidityLogInterval)
        ' An empty Humidity string hides the whole humidity log row. The units label is then
        ' settled again by the firmware test below.
        If _monitEM.Humidity = "" Then
            T_RHUM_LOG.Visible = False
            LabelLogHumidity.Visible = False
            LabelLogHumidityUnits.Visible = False
        Else
            T_RHUM_LOG.Visible = True
            LabelLogHumidity.Visible = True
            If _monitEM.firmwareNumerique < 2 Then
                LabelLogHumidityUnits.Visible = True
            End If
        End If

        ' Before firmware 2, intervals have separate unit labels. From 2 on, the group title
        ' states minutes and every unit label is hidden. This block overrides the humidity units
        ' visibility set just above.
        If _monitEM.firmwareNumerique < 2 Then
            GroupBoxLogOptions.Text = My.Resources.Unit_log_interval
            LabelLogTemperatureUnit.Visible = True
            LabelLogPowerUnits.Visible = True
            LabelLogHumidityUnits.Visible = T_RHUM_LOG.Visible

        Else
            GroupBoxLogOptions.Text = My.Resources.Unit_log_interval_in_minutes
            LabelLogTemperatureUnit.Visible = False
            LabelLogPowerUnits.Visible = False
            LabelLogHumidityUnits.Visible = False

        End If

        updateControl(S_PIN, _monitEM.getPinCode)



        updateControl(S_APN, _monitEM.getAPN)
        updateControl(S_APN_USER, _monitEM.getAPNuser)
        updateControl(S_APN_PASS, _monitEM.getAPNpassword)

        updateControl(IP_HOST, _monitEM.getHost)
        updateControl(IP_PATH, _monitEM.getPath)
        updateControl(IP_PORT, _monitEM.getPort)

        updateControl(SERIAL, _monitEM.getSerial)

        Dim d As String
        d = _monitEM.getDate
        ' A "?" in the date string checks CheckBoxDateSync and is removed before display. Nothing
        ' here ever unchecks that box.
        If d.Contains("?") Then
            CheckBoxDateSync.Checked = True
            d = d.Replace("?", "")
        End If

        TIME.Text = d
        Dim p As String
        p = _monitEM.probeName
        ' A "?" in the probe name means no probe reading. On USB supply the box is left blank,
        ' otherwise it shows the not-connected text. ButtonProbeCalib is enabled only when a name
        ' was read.
        If p.Contains("?") And _monitEM.supply = monitEM.supplyType.supplyUSB Then
            PROBE.Tag = ""
            PROBE.Text = PROBE.Tag
            PROBE.Enabled = False
        ElseIf p.Contains("?") Then
            PROBE.Text = My.Resources._NotConnected

            PROBE.Enabled = False
        Else
            PROBE.Tag = _monitEM.probeName
            PROBE.Text = _monitEM.probeName
            PROBE.Enabled = True
            ' Outside this branch, only the small-model test further down enables the calibration
            ' button in this method.
            ButtonProbeCalib.Enabled = True
        End If
        ' The probe object is rebuilt from getProbeDetail on every call. For a double probe, the
        ' second object is built from the text after the first ";", so "A;B" gives "B", and the
        ' probe box is widened from 125 to 150.
        monitEMprobe = New probeMonitEM(_monitEM.getProbeDetail)
        If _monitEM.isDobleProbe Then
            monitEMprobe2 = New probeMonitEM(_monitEM.probeName.Split(";")(1))
            Me.PROBE.Size = New System.Drawing.Size(150, Me.PROBE.Height)
            Me.LabelProbe.Text = My.Resources.probes
        Else
            Me.PROBE.Size = New System.Drawing.Size(125, Me.PROBE.Height)
            Me.LabelProbe.Text = My.Resources.probe

        End If
        ' The second alarm level and F_PROBE start hidden. Only the WP50 branch or the max-fast
        ' feature below shows them again.
        LabelUnit2Alarm.Visible = False
        A_LEVEL2.Visible = False
        F_PROBE.Visible = False
        If monitEMprobe.hasMaxFastFeature Then
            F_PROBE.Visible = True

            ' The handler is detached while Checked is set from the device. Otherwise the
            ' programmatic change would run F_PROBE_CheckedChanged as if the user had clicked.
            RemoveHandler F_PROBE.CheckedChanged, AddressOf Me.F_PROBE_CheckedChanged
            F_PROBE.Checked = _monitEM.MaxFastRMS
            AddHandler F_PROBE.CheckedChanged, AddressOf Me.F_PROBE_CheckedChanged
        End If

        Select Case monitEMprobe.type
            Case probeMonitEM.WP50
                ' WP50 probes below version 2 do not offer the None limit in the menu.
                If monitEMprobe.version < 2 Then
                    NoneToolStripMenuItem.Visible = False
                Else
                    NoneToolStripMenuItem.Visible = True
                End If

                ' For the WP50 probe, limitNone shows V/m and uT, limitWorker selects Workers and
                ' any other value selects General. Both other cases show the second level in %E
                ' and %H.
                If _monitEM.getLimit = monitEM.limitNone Then
                    NoneToolStripMenuItem.Checked = True
                    GeneralToolStripMenuItem.Checked = False
                    WorkersToolStripMenuItem.Checked = False
                    LabelUnitAlarm.Text = "V/m"
                    LabelUnit2Alarm.Text = "uT"

                    LabelUnit2Alarm.Visible = True
                    A_LEVEL2.Visible = True
                Else

                    If _monitEM.getLimit = monitEM.limitWorker Then
                        NoneToolStripMenuItem.Checked = False
                        GeneralToolStripMenuItem.Checked = False
                        WorkersToolStripMenuItem.Checked = True
                    Else

                        NoneToolStripMenuItem.Checked = False
                        GeneralToolStripMenuItem.Checked = True
                        WorkersToolStripMenuItem.Checked = False

                    End If

                    LabelUnitAlarm.Text = "%E"
                    LabelUnit2Alarm.Text = "%H"
                    LabelUnit2Alarm.Visible = True
                    A_LEVEL2.Visible = True
                End If


            ' Probes other than WP50 take both the field group title and the alarm unit from the
            ' probe's units. WP50 leaves the group title as it was.
            Case Else
                GroupBoxField.Text = My.Resources.FieldIn & " " & monitEMprobe.units
                LabelUnitAlarm.Text = monitEMprobe.units
        End Select


        ' The fast alarm row appears only when the device reports MaxFastRMS and the probe
        ' supports the feature. A fast threshold of "0" is shown as the alarm being off.
        If _monitEM.MaxFastRMS And monitEMprobe.hasMaxFastFeature Then
            CheckBoxLevelAlarmFast.Visible = True
            A_LEVELF.Visible = True
            updateControl(A_LEVELF)
            LabelUnitAlarmFast.Visible = True
            LabelUnitAlarmFast.Text = monitEMprobe.units
            If A_LEVELF.Text = "0" Then
                updateCheckBox(CheckBoxLevelAlarmFast, False)
            Else
                updateCheckBox(CheckBoxLevelAlarmFast, True)
            End If
        Else
            CheckBoxLevelAlarmFast.Visible = False
            A_LEVELF.Visible = False
            LabelUnitAlarmFast.Visible = False

        End If
        ' On the small model the probe box and its label are hidden, and calibration is enabled
        ' whatever probe name was read.
        If _monitEM.type = monitEM.typeMonitEMSmall Then
            Me.PROBE.Visible = False
            Me.LabelProbe.Visible = False
            ButtonProbeCalib.Enabled = True

        Else
            Me.PROBE.Visible = True
            Me.LabelProbe.Visible = True

        End If

        LabelFirmware.Text = _monitEM.firmware
        updateCheckBox(CheckBoxDoorAlarm, _monitEM.getAlarmDoor)

        updateControl(A_BATTERY, _monitEM.getAlarmBattery)

        ' A battery threshold of "0" means the alarm is off, so the box is unchecked and the field
        ' disabled. The else branch does not enable the field again.
        If A_BATTERY.Text = "0" Then
            updateCheckBox(CheckBoxBatteryAlarm, False)
            A_BATTERY.Enabled = False
        Else
            updateCheckBox(CheckBoxBatteryAlarm, True)
        End If

        updateControl(A_LEVEL, _monitEM.getAlarmThreshold)
        updateControl(A_LEVEL2, _monitEM.getAlarmThreshold2)
        updateCheckBox(A_LEVEL_WINDOW)
        ' The level alarm counts as off only when both thresholds are "0". For example, A_LEVEL
        ' "0" with A_LEVEL2 "5" still checks the box.
        If A_LEVEL.Text = "0" And A_LEVEL2.Text = "0" Then
            updateCheckBox(CheckBoxLevelAlarm, False)

        Else
            updateCheckBox(CheckBoxLevelAlarm, True)
        End If


        updateControl(A_TEMP_MAX, _monitEM.getAlarmTempMax)
        updateControl(A_TEMP_MIN, _monitEM.getAlarmTempMin)
        If A_TEMP_MAX.Text = "0" And A_TEMP_MIN.Text = "0" Then
            updateCheckBox(CheckBoxTemperatureAlarm, False)

        Else
            updateCheckBox(CheckBoxTemperatureAlarm, True)
        End If
        ' The list is cleared first so that repeated calls do not duplicate entries. The item
        ' values are seconds, for example 60 for "1min" and 3600 for "60min".
        T_MEMORY.Items.Clear()

        ' Firmware 2 and later adds the second-based entries, but "1s" is left out for WP50 or
        ' double probes. So firmware 3 with a WP50 probe offers 2s to 60min, 11 entries in all.
        If (_monitEM.firmwareNumerique >= 2) Then ' treatment update with number
            If _monitEM.probe.type <> probeMonitEM.WP50 And Not (_monitEM.isDobleProbe) Then
                T_MEMORY.Items.Add(New MonitEMListBoxItem("1s", 1))
            End If
            T_MEMORY.Items.Add(New MonitEMListBoxItem("2s", 2))
            T_MEMORY.Items.Add(New MonitEMListBoxItem("5s", 5))
            T_MEMORY.Items.Add(New MonitEMListBoxItem("10s", 10))
            T_MEMORY.Items.Add(New MonitEMListBoxItem("30s", 30))
        End If

        T_MEMORY.Items.Add(New MonitEMListBoxItem("1min", 60))
        T_MEMORY.Items.Add(New MonitEMListBoxItem("2min", 120))
        T_MEMORY.Items.Add(New MonitEMListBoxItem("5min", 300))
        T_MEMORY.Items.Add(New MonitEMListBoxItem("6min", 360))
        T_MEMORY.Items.Add(New MonitEMListBoxItem("10min", 600))
        T_MEMORY.Items.Add(New MonitEMListBoxItem("30min", 1800))
        T_MEMORY.Items.Add(New MonitEMListBoxItem("60min", 3600))
        Dim logintervalValue As Integer
        logintervalValue = _monitEM.getLogInterval


        selectItemTMEMORY(logintervalValue)

        ' When the device's interval matches no entry, the first entry's value is written under
        ' the control name, then the info is re-read and matched again. For example, a firmware 1
        ' device reporting 1 gets 60. Tag then holds the value read back from the device.
        If T_MEMORY.SelectedIndex = -1 Then
            _monitEM.update(T_MEMORY.Name, T_MEMORY.Items.Item(0).Value.ToString)
            _monitEM.getInfo()
            logintervalValue = _monitEM.getLogInterval
            selectItemTMEMORY(logintervalValue)

        End If


        T_MEMORY.Tag = logintervalValue

        LabelIntervalTime.ForeColor = Color.FromName("ControlText")

        ' Averaging window entries are in seconds, and the second-based ones again need firmware
        ' 2.
        T_WINDOWS.Items.Clear()
        If (_monitEM.firmwareNumerique >= 2) Then
            T_WINDOWS.Items.Add(New MonitEMListBoxItem("1s", 1))
            T_WINDOWS.Items.Add(New MonitEMListBoxItem("10s", 10))
            T_WINDOWS.Items.Add(New MonitEMListBoxItem("30s", 30))
        End If
        T_WINDOWS.Items.Add(New MonitEMListBoxItem("1min", 60))
        T_WINDOWS.Items.Add(New MonitEMListBoxItem("2min", 120))
        T_WINDOWS.Items.Add(New MonitEMListBoxItem("5min", 300))
        T_WINDOWS.Items.Add(New MonitEMListBoxItem("6min", 360))

        Dim windowsValue As String
        windowsValue = _monitEM.getWindowsInterval

        ' The device value is a String compared with each item's Value. Tag keeps the raw device
        ' value even when nothing matches.
        For i As Integer = 0 To T_WINDOWS.Items.Count - 1
            If T_WINDOWS.Items.Item(i).Value = windowsValue Then
                T_WINDOWS.SelectedIndex = i
                Exit For
            End If
        Next
        T_WINDOWS.Tag = windowsValue


        ' With no matching window, the user is warned and the label turns red. unBlockButton then
        ' keeps ButtonTemporalGraph disabled, because it requires a selected window.
        If T_WINDOWS.SelectedIndex = -1 Then
            MsgBox(My.Resources.WindowsAveragingValueNeedsTobeUpdated, MsgBoxStyle.Critical)

            Me.LabelWindowsInterval.ForeColor = Color.Red
        Else
            Me.LabelWindowsInterval.ForeColor = Color.FromName("ControlText")
        End If

        ' Stored as Tag and then applied to Checked, the same pattern used for HTTPS_ON.
        CheckBoxDownload.Tag = _monitEM.GetValue("S_DOWNLOAD")
        CheckBoxDownload.Checked = CheckBoxDownload.Tag
        updateCheckBox(CheckBoxLogDownload, _monitEM.GetValue("LOG_DOWNLOAD"))

        updateCheckBox(CheckBoxCallOnPowerOn, _monitEM.GetValue("S_POWER_ON"))

        T_DOWNLOAD.Items.Clear()

        ' Download intervals are in minutes, for example 1440 for "24h". "10min" is offered only
        ' to Lab units on firmware 2 and later.
        If (_monitEM.firmwareNumerique >= 2) Then 'treatment update with number
            If _monitEM.IsMonitEMLab Then
                T_DOWNLOAD.Items.Add(New MonitEMListBoxItem("10min", 10))

            End If
            T_DOWNLOAD.Items.Add(New MonitEMListBoxItem("30min", 30))
        End If
        T_DOWNLOAD.Items.Add(New MonitEMListBoxItem("1h", 60))
        T_DOWNLOAD.Items.Add(New MonitEMListBoxItem("2h", 120))
        T_DOWNLOAD.Items.Add(New MonitEMListBoxItem("3h", 180))
        T_DOWNLOAD.Items.Add(New MonitEMListBoxItem("4h", 240))
        T_DOWNLOAD.Items.Add(New MonitEMListBoxItem("5h", 300))
        T_DOWNLOAD.Items.Add(New MonitEMListBoxItem("10h", 600))
        T_DOWNLOAD.Items.Add(New MonitEMListBoxItem("24h", 1440))
        T_DOWNLOAD.Items.Add(New MonitEMListBoxItem("48h", 2880))
        Dim set_download_fld As String = _monitEM.getDownloadInterval
        ' Unlike the other lists, an unknown value is appended and selected rather than reported.
        ' For example, "90" on the last pass adds "90min" at index i + 1. The loop bound was fixed
        ' before the add, so the loop then ends.
        For i As Integer = 0 To T_DOWNLOAD.Items.Count - 1
            If T_DOWNLOAD.Items.Item(i).Value = set_download_fld Then
                T_DOWNLOAD.SelectedIndex = i
                Exit For
            ElseIf i = T_DOWNLOAD.Items.Count - 1 Then
                T_DOWNLOAD.Items.Add(New MonitEMListBoxItem(set_download_fld & "min", set_download_fld))
                T_DOWNLOAD.SelectedIndex = i + 1
            End If
        Next

        T_DOWNLOAD.Tag = set_download_fld
        LabelDownloadInterval.ForeColor = Color.FromName("ControlText")

        Dim supplyValue As Integer
        supplyValue = _monitEM.supply

        LabelSupplyValue.ForeColor = Color.FromName("ControlText")
        GroupBoxField.Visible = True
        ' USB supply turns the label red and hides the field group. UPS inserts the voltage into
        ' the resource's format string, and DC appends it after the resource text.
        Select Case supplyValue
            Case monitEM.supplyType.supplyUSB
                LabelSupplyValue.Text = "USB"
                LabelSupplyValue.ForeColor = Color.Red
                GroupBoxField.Visible = False
            Case monitEM.supplyType.supplyBattery
                LabelSupplyValue.Text = My.Resources.Battery
            Case monitEM.supplyType.supplyDC
                LabelSupplyValue.Text = My.Resources.DC & " " & _monitEM.getVDC & "V"
            Case monitEM.supplyType.supplyUPS
                LabelSupplyValue.Text = String.Format(My.Resources.UPS, _monitEM.getVDC & "V")
            Case monitEM.supplyType.supplySolar
                LabelSupplyValue.Text = My.Resources.solar
            Case monitEM.supplyType.supplyHybrid
                LabelSupplyValue.Text = My.Resources.hybrid

        End Select
        ' The solar panel is reported as connected only for solar or hybrid supply.
        If supplyValue = monitEM.supplyType.supplySolar Or supplyValue = monitEM.supplyType.supplyHybrid Then
            LabelPanelSolarValue.Text = My.Resources.connected

        Else
            LabelPanelSolarValue.Text = My.Resources.notDetected
        End If

        fillInfoBattery()

        ' An empty battery voltage string blanks both battery labels instead of showing a bare "V"
        ' and "%".
        If _monitEM.getBatteryVoltage <> "" Then
            LabelVBattery.Text = _monitEM.getBatteryVoltage & "V " & _monitEM.currentCharge
            LabelBatterySOC.Text = _monitEM.getBatteryValue & " %"
        Else
            LabelVBattery.Text = ""
            LabelBatterySOC.Text = ""
        End If


        If _monitEM.getMemoryCard Then
            LabelMemoryCard.Text = "OK"
            LabelMemoryCard.ForeColor = Color.FromName("ControlText")
        Else
            LabelMemoryCard.Text = "NOK"
            LabelMemoryCard.ForeColor = Color.Red
        End If


        fillInfoTemperature()        'temperature graph

        If _monitEM.mapEMActivated Then
            CheckBoxMapEM.Checked = True
        End If

        'display depend of online status
        CheckBoxDownload_CheckedChanged(Nothing, Nothing)

        ' GPS search is offered only on non-Lab units that are not powered over USB.
        Me.SearchGPSPostionToolStripMenuItem.Visible = Not _monitEM.IsMonitEMLab And Not _monitEM.supply = monitEM.supplyType.supplyUSB


        ' The light and sound group and the Ethernet status appear only on Lab units, while the
        ' port menu is hidden on them.
        GroupBoxLightAndSound.Visible = _monitEM.IsMonitEMLab
        LabelEthernetStatus.Visible = _monitEM.IsMonitEMLab
        PortToolStripMenuItem.Visible = Not _monitEM.IsMonitEMLab

        updateCheckBox(L_LIGHT_S)
        updateControl(L_LIGHT_S_PERIOD)

        updateCheckBox(L_LIGHT_L)
        updateControl(L_LIGHT_L_TOFF)
        updateControl(L_LIGHT_L_TON)

        updateCheckBox(L_SOUND)
        updateControl(L_SOUND_TOFF)
        updateControl(L_SOUND_TON)


        If _monitEM.ETH_SOCKET Then
            LabelEthernetStatus.Text = "Connected"
        Else
            LabelEthernetStatus.Text = "Disconnected"
        End If
        ' The door alarm checkbox follows HasDoorSwitch. The relay timeout row follows HasRelay
        ' and is only loaded when visible.
        If _monitEM.HasDoorSwitch Then
            Me.CheckBoxDoorAlarm.Visible = True
        Else
            Me.CheckBoxDoorAlarm.Visible = False
        End If
        If _monitEM.HasRelay Then
            Me.L_RELAY_TIMEOUT.Visible = True
            Me.Label_L_RELAY_TIMEOUT.Visible = True
            Me.LabelSecondsRelay.Visible = True
            updateControl(Me.L_RELAY_TIMEOUT)
        Else
            Me.L_RELAY_TIMEOUT.Visible = False
            Me.Label_L_RELAY_TIMEOUT.Visible = False
            Me.LabelSecondsRelay.Visible = False
        End If
        ' The communication group is hidden when Modbus TCP/IP is enabled.
        GroupBoxCommunication.Visible = Not _monitEM.Modbus_TCP_IP
    End Sub

    ''' <summary>
    ''' When the device is not connected, closing leaves its working mode untouched. Nothing here
    ''' cancels the close.
    ''' </summary>
    Private Sub Main_FormClosing(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.FormClosing

        If _monitEM.isConnected Then
            'to close in a clean way the graph
            _monitEM.workingMode = monitEM.mode.Normal
        End If

    End Sub

    Private Sub Main_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = True And e.Alt = True AndAlso e.KeyCode = Keys.D Then 'Stand for Ctrl+Alt+D (KeyCode, since Mono's KeyValue keeps the modifiers)
            ' KeyPreview, set in Main_Load, lets the form see Ctrl+Alt+D even when a child control
            ' has focus. updateUIMode then applies the administration mode.
            mode = UI.administration
            updateUIMode()
        End If
    End Sub


    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' These objects are created here, so any handler or Timer1 tick that uses _monitEM or
        ' TimerSampleLock depends on Load having run first.
        _monitEM = New monitEM
        TimerSampleLock = New Object

        If My.Settings.MapemActivated Then
            CheckBoxMapEM.Visible = True
        End If
        MaximumSize = New Size(618, 624)
        ' The invariant culture applies only to the UI thread. Numbers formatted or parsed on it
        ' use "." as the decimal separator whatever the system locale.
        System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.InvariantCulture


        GroupBoxFieldDobleValue.Visible = False
        ' The double-value group sits at the same place as GroupBoxField and starts hidden, so
        ' only one of the two is seen at a time.
        GroupBoxFieldDobleValue.Location = GroupBoxField.Location

        Me.KeyPreview = True
        Me.GroupBoxCommunication.Size = New Point(Me.GroupBoxCommunication.Size.Width, 18)
        Me.mode = UI.advanced
        updateUIMode()
        ' Buttons start disabled and field labels blank, and Timer1 ticks every 1000 ms from here
        ' on.
        blockButton()
        cleanFieldValues()
        Timer1.Interval = 1000
        Timer1.Start()

        ToolTip1.SetToolTip(Me.A_LEVEL_WINDOW, "If unchecked, alarm will trigger based on instant field value")

        ToolTip1.SetToolTip(Me.L_LIGHT_L_TOFF, My.Resources.Time_is_expressed_tens_of_milliseconds)
        ToolTip1.SetToolTip(Me.L_LIGHT_L_TON, My.Resources.Time_is_expressed_tens_of_milliseconds)
        ToolTip1.SetToolTip(Me.L_SOUND_TON, My.Resources.Time_is_expressed_tens_of_milliseconds)
        ToolTip1.SetToolTip(Me.L_SOUND_TOFF, My.Resources.Time_is_expressed_tens_of_milliseconds)

        ToolTip1.SetToolTip(Me.LabelSetupMode, My.Resources.Setup_Mode_explanation1 & Environment.NewLine & My.Resources.Setup_Mode_explanation2)

    End Sub



    Private Sub ButtonCommands_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
           ButtonRestart.Click,
           ButtonDownloadLog.Click,
            ButtonGPSPosition.Click,
           ButtonUpdate.Click,
           ButtonOffset.Click,
           ButtonRefresh.Click,
            ButtonComunicationTest.Click,
            ButtonDownloadData.Click, SearchGPSPostionToolStripMenuItem.Click


        ' For a communication test on a non-Lab unit, a host shorter than 5 characters or unsent
        ' GPRS edits stop the command before any button is blocked. The Tag comparison is
        ' late-bound on sender.
        If sender.tag = "GPRSCommnucationTest" And Not _monitEM.IsMonitEMLab Then
            If IP_HOST.Text.Length < 5 Then
                MsgBox("Host is empty. Please indicate a host first.")

                Return
            End If
            If Not isGPRSCommunicationValuesUpToDate() Then
                MsgBox("Please click on update values before")
                Return

            End If

        End If

        blockButton()
        ' The command is not run here. Buttons are blocked first, then the sender's Tag is stored
        ' in generalCommand.
        generalCommand = sender.tag

    End Sub

    ''' <summary>
    ''' Lists every text box that affects GPRS communication, so a test is refused while any of them
    ''' differs from its stored Tag.
    ''' </summary>
    Private Function isGPRSCommunicationValuesUpToDate() As Boolean
        Dim listOfTextBox As New List(Of TextBox)
        listOfTextBox.Add(S_APN)
        listOfTextBox.Add(S_APN_PASS)
        listOfTextBox.Add(S_APN_USER)
        listOfTextBox.Add(S_PIN)
        listOfTextBox.Add(IP_HOST)
        listOfTextBox.Add(IP_PORT)
        listOfTextBox.Add(IP_PATH)
        Return isTextboxListUpToDate(listOfTextBox)

    End Function

    ''' <summary>
    ''' Returns False at the first box whose Text differs from its Tag. An empty list returns True.
    ''' </summary>
    Private Function isTextboxListUpToDate(TextBoxToTest As List(Of TextBox)) As Boolean
        For Each tbox As TextBox In TextBoxToTest
            If tbox.Text <> tbox.Tag Then
                Return False
            End If
        Next
        Return True
    End Function

    Private Sub cleanFieldValues()
        Me.LabelFieldValueTotal.Text = ""
        Me.LabelFieldValueX.Text = ""
        Me.LabelFieldValueY.Text = ""
        Me.LabelFieldValueZ.Text = ""
        Me.LabelMagneticFieldValueTotal.Text = ""
        Me.LabelHFieldValueX.Text = ""
        Me.LabelHFieldValueY.Text = ""
        Me.LabelHFieldValueZ.Text = ""
        Me.LabelElectricFieldValueTotal.Text = ""
        Me.LabelEFieldValueX.Text = ""
        Me.LabelEFieldValueY.Text = ""
        Me.LabelEFieldValueZ.Text = ""
    End Sub
    ''' <summary>
    ''' Disables the command controls and interval lists so no second command can be issued while
    ''' one is pending.
    ''' </summary>
    Private Sub blockButton()

        Me.CheckBoxDownload.Enabled = False
        Me.CheckBoxMapEM.Enabled = False
        Me.ButtonUpdate.Enabled = False
        Me.ButtonDownloadData.Enabled = False
        Me.ButtonDownloadLog.Enabled = False
        Me.ButtonRestart.Enabled = False
        Me.ButtonRefresh.Enabled = False
        Me.ButtonComunicationTest.Enabled = False
        Me.ButtonNormalMode.Enabled = False
        Me.ButtonProbeCalib.Enabled = False
        Me.UpdateMonitEMToolStripMenuItem.Enabled = False
        Me.ButtonTemporalGraph.Enabled = False
        Me.T_DOWNLOAD.Enabled = False
        Me.T_MEMORY.Enabled = False
        Me.T_WINDOWS.Enabled = False

    End Sub

    ''' <summary>
    ''' CheckBoxDownload comes back only when mapEM is not activated, and the temporal graph only
    ''' when an averaging window is selected. The download and communication test buttons are not
    ''' enabled here, and updateButtonDependingOnOnlineMode runs last, after the general enables.
    ''' </summary>
    Private Sub unBlockButton()

        Me.CheckBoxMapEM.Enabled = True
        If Not _monitEM.mapEMActivated Then
            Me.CheckBoxDownload.Enabled = True
        End If
        Me.ButtonUpdate.Enabled = True
        Me.ButtonRestart.Enabled = True
        Me.ButtonRefresh.Enabled = True
        Me.ButtonNormalMode.Enabled = True
        Me.ButtonProbeCalib.Enabled = True
        Me.UpdateMonitEMToolStripMenuItem.Enabled = True

        If Me.T_WINDOWS.SelectedIndex > -1 Then
            Me.ButtonTemporalGraph.Enabled = True
        End If

        Me.T_DOWNLOAD.Enabled = True
        Me.T_MEMORY.Enabled = True
        Me.T_WINDOWS.Enabled = True


        updateButtonDependingOnOnlineMode()

    End Sub

End Class
