' The partial Main form runs a timer-driven polling loop for a connected measurement device. Each
' Timer1 tick either retries the connection, trying Ethernet first when configured and then USB or
' serial, or, while connected, reads a sample and routes it to labels, log boxes or the live view
' according to probe type and UI mode. After a successful connect, GuiMonitEMFirstConnection
' checks the firmware range, can run an update dialog, loads system info and unblocks the buttons.
' A connected tick that finishes its sample handling calls processCommand, which runs the one
' request held in generalCommand and then clears it. The updateControl and updateCheckBox helpers
' write a value into both Tag and the visible state and then call the change handler directly.
Partial Public Class Main
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Indexes 0, 1 and 2 map to the culture names "en", "tr-TR" and "fa-IR". Any other index, such
    ''' as -1 when nothing is selected, leaves by Exit Sub before the setting is saved or the
    ''' culture is changed. For example, picking index 1 stores "tr-TR", saves it, applies it
    ''' through ChangeUICulture and then shows the restart notice.
    ''' </summary>
    Private Sub ToolStripComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        Select Case ToolStripComboBox1.SelectedIndex
            Case 0
                My.Settings.language = "en"
            Case 1
                My.Settings.language = "tr-TR"
            Case 2
                My.Settings.language = "fa-IR"
            Case Else
                Exit Sub
        End Select
        My.Settings.Save()
        My.Application.ChangeUICulture(My.Settings.language)
        MsgBox(My.Resources.PleaseRestart, MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Runs right after a successful connect in Timer1_Tick. Buttons are blocked first and are only
    ''' unblocked at the end of the nonzero-firmware branch. If getInfo leaves firmwareNumerique at
    ''' 0, nothing else runs and the buttons stay blocked.
    ''' </summary>
    Private Sub GuiMonitEMFirstConnection()
        ConnectThroughEthernetToolStripMenuItem.Enabled = False
        blockButton()
        _monitEM.getInfo()
        If _monitEM.firmwareNumerique <> 0 Then

            ' Firmware ranges: from 2 up to but not including 2.24 gets an optional ROMv2 update,
            ' and below 1.2 gets ROMv1. For example, 2.1 prompts for v2, 1.15 prompts as outdated,
            ' and 1.5 or 2.3 gets no prompt.
            If _monitEM.firmwareNumerique >= 2 And _monitEM.firmwareNumerique < 2.24 Then
                If MsgBox(My.Resources.FirmwareNewDetected, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' A WinForms timer keeps ticking while a modal dialog runs, so Timer1 is
                    ' stopped to keep the polling tick off the device during flashing. getInfo
                    ' then reloads the firmware data before polling resumes.
                    Timer1.Stop()
                    FirmwareUpdate.firmwarePath = My.Application.Info.DirectoryPath & "\content\ROMv2.hex"
                    FirmwareUpdate.ShowDialog()
                    FirmwareUpdate.Dispose()
                    _monitEM.getInfo()
                    Timer1.Start()
                End If
            ElseIf _monitEM.firmwareNumerique < 1.2 Then
                ' For outdated firmware, answering No closes the form and leaves at once, so no
                ' system info is filled and no buttons are unblocked.
                If MsgBox(My.Resources.FirmwareOutdated & Environment.NewLine & My.Resources.IfNotSoftwareClose, MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Me.Close()
                    Exit Sub
                Else
                    Timer1.Stop()
                    FirmwareUpdate.firmwarePath = My.Application.Info.DirectoryPath & "\content\ROMv1.hex"
                    FirmwareUpdate.ShowDialog()
                    FirmwareUpdate.Dispose()
                    _monitEM.getInfo()
                    Timer1.Start()
                End If

            End If
            fillInfoSystem()
            ' WP05 probes get the selected field and range channel applied, then a one-second
            ' pause through wait, which keeps pumping UI messages while it waits.
            If _monitEM.probeName.Contains("WP05") Then
                _monitEM.setCanal(selectedField, selectedRange)
                wait(1000)
            End If

            ' A failed power-board checksum only shows an error box. The connection setup still
            ' goes on.
            If Not _monitEM.checkSumPowerBoard Then
                MsgBox(My.Resources.PowerBoardWithError, MsgBoxStyle.Critical, My.Resources._Error)

            End If
            ToolStripStatusLabel1.Text = My.Resources.MonitemConnected
            ' For Ethernet, the status bar shows the IP and port from settings, which are the same
            ' values used to build the Ethernet address in Timer1_Tick.
            If _monitEM.connectionType = communicatorClient.connectionType.Ethernet Then
                ToolStripStatusLabel1.Text &= " IP: " & My.Settings.lastIPMonitEMLab & ":" & My.Settings.lastPortMonitEMLab.ToString
            End If
            ButtonConnect.Text = My.Resources.Disconnect
            unBlockButton()

        End If
    End Sub
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Stop()
        Dim connected As Boolean

        ' Reconnection is tried only while disconnected and with connectAuto set. Each attempt
        ' replaces _monitEM with a fresh instance.
        If Not _monitEM.isConnected And connectAuto = True Then
            _monitEM = New monitEM
            Dim connectionTypeTmp As communicatorClient.connectionType
            connectionTypeTmp = communicatorClient.connectionType.USB
            If My.Settings.portSerialActivated Then
                connectionTypeTmp = communicatorClient.connectionType.Serial
            End If
            ' Ethernet is tried first when an IP is stored and either the Ethernet menu item is
            ' disabled or ConnectEthernetAtStartup is set. The address is passed as "ip:port",
            ' with 115200 as the third argument. If no IP is stored, connected keeps its default
            ' False and the USB or serial attempt follows.
            If My.Settings.lastIPMonitEMLab <> "" And (Not ConnectThroughEthernetToolStripMenuItem.Enabled Or My.Settings.ConnectEthernetAtStartup = True) Then

                connected = _monitEM.connect(communicatorClient.connectionType.Ethernet, My.Settings.lastIPMonitEMLab & ":" & My.Settings.lastPortMonitEMLab.ToString, 115200)
            End If

            If connected = False Then
                ' The fallback uses serial when portSerialActivated is set and USB otherwise, with
                ' the stored port number and baud rate.
                connected = _monitEM.connect(connectionTypeTmp, My.Settings.portNumber, My.Settings.portBaudrate)
            End If

            If connected Then
                GuiMonitEMFirstConnection()
            Else
                ToolStripStatusLabel1.Text = My.Resources.MonitEMSearching
            End If

        ElseIf _monitEM.isConnected Then
            ' TIME is advanced by one second per tick as a local clock. If TryParse fails,
            ' timeValue becomes DateTime.MinValue, so the label turns into 0001/01/01 00:00:01.
            ' The "/" in the format string is replaced by the current culture's date separator.
            If TIME.Text <> "" Then
                Dim timeValue As DateTime
                DateTime.TryParse(TIME.Text, timeValue)
                timeValue = timeValue.AddSeconds(1)
                TIME.Text = timeValue.ToString("yyyy/MM/dd HH:mm:ss")
            End If

            ' A supply other than USB and a readable probe name are taken as a live connection.
            If _monitEM.supply <> monitEM.supplyType.supplyUSB And _monitEM.probeName <> "" And Not _monitEM.probeName.Contains("????") Then         ' is somehow connected
                ' Pending UI messages are handled before the blocking sample request.
                Application.DoEvents()
                Dim getSample As monitEM.responseValue
                ' The True sample variant is requested only for firmware above 1.11 in
                ' administration mode.
                If _monitEM.firmwareNumerique > 1.11 And mode = UI.administration Then
                    getSample = _monitEM.getSample(True)
                Else
                    getSample = _monitEM.getSample(False)
                End If
                ' A NOK result re-reads the device info and re-applies the WP05 channel instead
                ' of displaying anything.
                If getSample = monitEM.responseValue.NOK Then
                    _monitEM.getInfo()
                    fillInfoSystem()
                    If _monitEM.probeName.Contains("WP05") Then
                        _monitEM.setCanal(selectedField, selectedRange)
                    End If
                    Exit Sub
                Else
                    ' An empty lastResponse means the device did not answer. In normal mode over
                    ' USB or serial, the device is first asked to go to Setup, and Reset runs only
                    ' if workingMode then reads back as Normal.
                    If _monitEM.lastResponse = "" Then                                          'si no hi ha hagut resposta
                        If _monitEM.workingMode = monitEM.mode.Normal And Not _monitEM.connectionType = communicatorClient.connectionType.Ethernet Then        'en funcionament normal, faig un reset.
                            _monitEM.workingMode = monitEM.mode.Setup
                            If _monitEM.workingMode = monitEM.mode.Normal Then
                                Reset()
                                ButtonConnect.Text = My.Resources.Connect
                            End If
                        Else
                            ' Over Ethernet, or in any mode other than Normal, a silent device is
                            ' reset at once and the button caption goes back to Connect.
                            Reset()
                            ButtonConnect.Text = My.Resources.Connect
                        End If
                    Else
                        ' Any exception thrown while displaying the sample skips the remaining
                        ' display and info updates. Control then goes to the Catch block, which
                        ' re-applies the channel.
                        Try
                            If mode = UI.administration Then

                                ' In administration mode, WP50 magnetic-field samples go to
                                ' TextBoxLog2 and every other sample goes to TextBoxLog. The noise
                                ' and fast lines sit in their own Try blocks, so a failure there
                                ' keeps the mV text already written.
                                If monitEMprobe.type = probeMonitEM.WP50 And selectedField = MagneticField Then
                                    TextBoxLog2.Text = "X_mV: " & _monitEM.lastSample.X_mV & Environment.NewLine & "Y_mV: " & _monitEM.lastSample.Y_mV & Environment.NewLine & "Z_mV: " & _monitEM.lastSample.Z_mV & Environment.NewLine & Environment.NewLine
                                    Try
                                        TextBoxLog2.Text &= "X_noise_mV: " & _monitEM.lastSample.X_noise & Environment.NewLine & "Y_noise_mV: " & _monitEM.lastSample.Y_noise & Environment.NewLine & "Z_noise_mV: " & _monitEM.lastSample.Z_noise & Environment.NewLine
                                    Catch ex As Exception
                                    End Try

                                Else
                                    TextBoxLog.Text = "X_mV: " & _monitEM.lastSample.X_mV & Environment.NewLine & "Y_mV: " & _monitEM.lastSample.Y_mV & Environment.NewLine & "Z_mV: " & _monitEM.lastSample.Z_mV & Environment.NewLine & Environment.NewLine
                                    Try
                                        TextBoxLog.Text &= "X_noise_mV: " & _monitEM.lastSample.X_noise & Environment.NewLine & "Y_noise_mV: " & _monitEM.lastSample.Y_noise & Environment.NewLine & "Z_noise_mV: " & _monitEM.lastSample.Z_noise & Environment.NewLine & Environment.NewLine
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        ' Fast values are appended only in Normal mode, with
                                        ' MaxFastRMS on and a probe that has the max-fast feature,
                                        ' which matches the condition used for the fast label in
                                        ' the single-probe branch.
                                        If _monitEM.workingMode = monitEM.mode.Normal And _monitEM.MaxFastRMS And monitEMprobe.hasMaxFastFeature Then
                                            TextBoxLog.Text &= "X_fast: " & _monitEM.lastSample.X_fast & Environment.NewLine & "Y_fast: " & _monitEM.lastSample.Y_fast & Environment.NewLine & "Z_fast: " & _monitEM.lastSample.Z_fast & Environment.NewLine & "Total_fast: " & _monitEM.lastSample.Total_fast & Environment.NewLine & Environment.NewLine
                                        End If
                                    Catch ex As Exception
                                    End Try
                                End If

                            End If
                            ' A WP50 probe alternates fields across ticks. The sample just read
                            ' fills the E labels when selectedField was ElectricField, then
                            ' selectedField flips and setCanal switches the device. So tick 1
                            ' shows E, tick 2 shows H, tick 3 shows E, and so on.
                            If monitEMprobe.type = probeMonitEM.WP50 Then
                                LowFrequencyLimitToolStripMenuItem.Visible = True
                                LabelProbe1.Font = New Drawing.Font(LabelProbe1.Font.FontFamily, 12)
                                LabelProbe2.Font = New Drawing.Font(LabelProbe2.Font.FontFamily, 12)
                                ' A getLimit of limitNone shows absolute units. Any other value
                                ' shows percent.
                                If _monitEM.getLimit = monitEM.limitNone Then
                                    GroupBoxFieldDobleValue.Text = My.Resources.FieldIn & " V/m " & My.Resources._and & " uT"
                                Else
                                    GroupBoxFieldDobleValue.Text = My.Resources.FieldIn & " %"
                                End If
                                GroupBoxFieldDobleValue.Visible = True
                                If selectedField = ElectricField Then
                                    LabelEFieldValueX.Text = _monitEM.lastSample.X
                                    LabelEFieldValueY.Text = _monitEM.lastSample.Y
                                    LabelEFieldValueZ.Text = _monitEM.lastSample.Z
                                    LabelElectricFieldValueTotal.Text = _monitEM.lastSample.Total
                                    selectedField = MagneticField
                                Else
                                    LabelHFieldValueX.Text = _monitEM.lastSample.X
                                    LabelHFieldValueY.Text = _monitEM.lastSample.Y
                                    LabelHFieldValueZ.Text = _monitEM.lastSample.Z
                                    LabelMagneticFieldValueTotal.Text = _monitEM.lastSample.Total
                                    selectedField = ElectricField
                                End If
                                _monitEM.setCanal(selectedField, selectedRange)

                            ElseIf _monitEM.isDobleProbe Then
                                LowFrequencyLimitToolStripMenuItem.Visible = False
                                GroupBoxFieldDobleValue.Text = My.Resources.FieldIn & " V/m"
                                Label2.Text = monitEMprobe.frequencies
                                LabelProbe1.Text = monitEMprobe.frequencies
                                LabelProbe1.Font = New Drawing.Font(LabelProbe1.Font.FontFamily, 9)
                                Label18.Text = monitEMprobe2.frequencies
                                LabelProbe2.Text = monitEMprobe2.frequencies
                                LabelProbe2.Font = New Drawing.Font(LabelProbe2.Font.FontFamily, 9)
                                GroupBoxFieldDobleValue.Visible = True
                                LabelEFieldValueX.Text = _monitEM.lastSample.X
                                LabelEFieldValueY.Text = _monitEM.lastSample.Y
                                LabelEFieldValueZ.Text = _monitEM.lastSample.Z
                                LabelElectricFieldValueTotal.Text = _monitEM.lastSample.Total
                                _monitEM.setCanal(Probe2, -1)
                                ' In administration mode the second channel only feeds
                                ' TextBoxLog2, and the H labels keep their previous values.
                                If mode = UI.administration Then
                                    If _monitEM.getSample(True) Then
                                        TextBoxLog2.Text = "X_mV: " & _monitEM.lastSample.X_mV & Environment.NewLine & "Y_mV: " & _monitEM.lastSample.Y_mV & Environment.NewLine & "Z_mV: " & _monitEM.lastSample.Z_mV & Environment.NewLine & Environment.NewLine
                                        Try
                                            TextBoxLog2.Text &= "X_noise_mV: " & _monitEM.lastSample.X_noise & Environment.NewLine & "Y_noise_mV: " & _monitEM.lastSample.Y_noise & Environment.NewLine & "Z_noise_mV: " & _monitEM.lastSample.Z_noise & Environment.NewLine
                                        Catch ex As Exception

                                        End Try

                                    End If


                                Else
                                    ' Outside administration mode, the H labels change only when
                                    ' the second read succeeds. Otherwise they keep the previous
                                    ' tick's values.
                                    If _monitEM.getSample(False) Then
                                        LabelHFieldValueX.Text = _monitEM.lastSample.X
                                        LabelHFieldValueY.Text = _monitEM.lastSample.Y
                                        LabelHFieldValueZ.Text = _monitEM.lastSample.Z
                                        LabelMagneticFieldValueTotal.Text = _monitEM.lastSample.Total
                                    End If
                                End If
                                _monitEM.setCanal(Probe1, -1)
                            Else
                                ' A single probe uses the plain labels and hides the double-value
                                ' group. The fast label is shown only under the same three
                                ' conditions as the fast log lines.
                                LowFrequencyLimitToolStripMenuItem.Visible = False
                                GroupBoxFieldDobleValue.Visible = False
                                LabelFieldValueX.Text = _monitEM.lastSample.X
                                LabelFieldValueY.Text = _monitEM.lastSample.Y
                                LabelFieldValueZ.Text = _monitEM.lastSample.Z
                                LabelFieldValueTotal.Text = _monitEM.lastSample.Total
                                If _monitEM.workingMode = monitEM.mode.Normal And _monitEM.MaxFastRMS And monitEMprobe.hasMaxFastFeature Then
                                    LabelFieldValueTotalMAxFastRMS.Visible = True
                                    LabelFieldFastDescription.Visible = True
                                    LabelFieldValueTotalMAxFastRMS.Text = _monitEM.lastSample.Total_fast
                                Else
                                    LabelFieldValueTotalMAxFastRMS.Visible = False
                                    LabelFieldFastDescription.Visible = False
                                End If
                                ' The live view gets a point only when Total is a number.
                                ' Double.MinValue marks a missing average or fast value.
                                If Not _formLiveView Is Nothing And Not Double.IsNaN(_monitEM.lastSample.Total) Then

                                    ' For example, a sample with a numeric Total and a NaN Average
                                    ' adds the point (Total, Double.MinValue, Double.MinValue),
                                    ' while a NaN Total adds no point.
                                    If Not Double.IsNaN(_monitEM.lastSample.Average) Then
                                        If Not Double.IsNaN(_monitEM.lastSample.Total_fast) Then
                                            _formLiveView.chartAddTemporalPoint(_monitEM.lastSample.Total, _monitEM.lastSample.Average, _monitEM.lastSample.Total_fast)
                                        Else
                                            _formLiveView.chartAddTemporalPoint(_monitEM.lastSample.Total, _monitEM.lastSample.Average, Double.MinValue)
                                        End If
                                    Else
                                        _formLiveView.chartAddTemporalPoint(_monitEM.lastSample.Total, Double.MinValue, Double.MinValue)
                                    End If
                                End If

                            End If

                            ' Door relay, temperature and battery info are refreshed after every
                            ' sample display that completes without an exception.
                            fillInfoDoorRelay()
                            fillInfoTemperature()
                            fillInfoBattery()

                        Catch ex As Exception
                            ' After a display failure, the channel is set again from selectedField
                            ' and selectedRange for WP05, or from selectedProbe for double probes,
                            ' so the next read starts from the selected channel.
                            If _monitEM.probeName.Contains("WP05") Then
                                _monitEM.setCanal(selectedField, selectedRange)
                            End If
                            If _monitEM.isDobleProbe Then
                                _monitEM.setCanal(selectedProbe, -1)
                            End If
                        End Try
                    End If
                End If
            Else            ' here i can be connected but diconnected
                ' When the connection does not look live, a sample is still requested, but only to
                ' see whether any answer arrives. An empty lastResponse resets the device.
                _monitEM.getSample(False)
                If _monitEM.lastResponse = "" Then
                    Reset()
                End If
            End If
            ' A queued command runs after the sample handling of a connected tick, while the timer
            ' is still stopped.
            processCommand()

        End If

        ' Polling resumes only after everything in this tick is done, so long device calls cannot
        ' make ticks overlap.
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Tag gets the same string as Text, and controlTextChanged is then called directly with
    ''' Nothing as the event args.
    ''' </summary>
    Private Sub updateControl(control As Control, value As String)
        control.Tag = value
        control.Text = value
        ' CAUTION I'm forcing the function controlTextChanged
        controlTextChanged(control, Nothing)
    End Sub

    Private Sub updateControl(control As Control)
        ' The value is looked up in _monitEM by the control's Name, so the control name acts as
        ' the lookup key.
        control.Tag = _monitEM.GetValue(control.Name).ToString
        control.Text = control.Tag
        ' CAUTION I'm forcing the function controlTextChanged
        controlTextChanged(control, Nothing)
    End Sub

    Private Sub updateCheckBox(control As CheckBox, value As Boolean)
        control.Tag = value
        control.Checked = value
        ' CAUTION I'm forcing the function ControlCheckBox
        ControlCheckBox(control, Nothing)
    End Sub

    Private Sub updateCheckBox(control As CheckBox)
        control.Tag = _monitEM.GetValue(control.Name)
        ' Tag is an Object, so assigning it to Checked relies on implicit conversion. A value that
        ' cannot convert to Boolean throws InvalidCastException.
        control.Checked = control.Tag
        ' CAUTION I'm forcing the function ControlCheckBox
        ControlCheckBox(control, Nothing)
    End Sub

    ''' <summary>
    ''' Runs at most one queued request per call. An empty or unrecognised generalCommand matches no
    ''' Case. Buttons are unblocked afterwards except after "reset", because Reset blocks them and
    ''' GuiMonitEMFirstConnection unblocks them again after the next connect. Clearing
    ''' generalCommand keeps the same request from running on the next tick.
    ''' </summary>
    Private Sub processCommand()
        Timer1.Enabled = False
        Select Case generalCommand
            Case "update"
                updateMonitEM()
            Case "GPRSCommnucationTest"
                Testcommunication.ShowDialog()
                Testcommunication.Dispose()
                _monitEM.getInfo()
                fillInfoSystem()
            Case "GPSPosition"
                Timer1.Stop()
                GPSPosition.ShowDialog()
                GPSPosition.Dispose()
                _monitEM.getInfo()
                fillInfoSystem()
                Timer1.Start()
            Case "manualCommand"
                ' The manual command text comes from the log form. Its reply is appended to that
                ' form's TextBox1, and Button2 there is re-enabled.
                _monitEM.writeCommand(log.Textcommand.Text, 3000, "", log.CheckBoxMultislave.Checked, "", True)
                log.TextBox1.AppendText(_monitEM.lastResponse)
                log.Button2.Enabled = True
            Case "refresh"
                _monitEM.getInfo()
                fillInfoSystem()
                ToolStripStatusLabel1.Text = My.Resources.MonitEMRefreshed
            Case "reset"
                Reset()
            Case "offset"
                ' The reply is split on ";" into rows of ten fields: five offset values, then five
                ' noise values. For example, a 20-part reply prints two rows, with offsets at
                ' indexes 0-4 and 10-14 and noise at 5-9 and 15-19. More than 129 parts switches
                ' to 13 rows, which reaches index 129.
                Dim temp As String() = _monitEM.getOffsetWithNoise().split(";")
                Dim i As Integer = 0
                Dim cicles As Integer = 2
                If Not temp(0) = "" Then
                    TextBoxOffset.Text = "Offset:" & Environment.NewLine
                    If temp.Length > 129 Then
                        cicles = 13
                    End If
                    For i = 0 To cicles - 1
                        TextBoxOffset.AppendText(temp(i * 10) & vbTab & temp(i * 10 + 1) & vbTab & temp(i * 10 + 2) & vbTab & temp(i * 10 + 3) & vbTab & temp(i * 10 + 4) & Environment.NewLine)
                    Next
                    TextBoxOffset.AppendText("Noise:" & Environment.NewLine)
                    For i = 0 To cicles - 1
                        TextBoxOffset.AppendText(temp(i * 10 + 5) & vbTab & temp(i * 10 + 6) & vbTab & temp(i * 10 + 7) & vbTab & temp(i * 10 + 8) & vbTab & temp(i * 10 + 9) & Environment.NewLine)
                    Next
                    ' The comma option replaces every ".", not only decimal points, and the
                    ' resulting text is then copied to the clipboard.
                    If CheckBoxComaSeparator.Checked = True Then
                        TextBoxOffset.Text = TextBoxOffset.Text.Replace(".", ",")
                    End If
                    My.Computer.Clipboard.SetText(TextBoxOffset.Text)
                End If
            Case "downloadMeasurement"
                ' Measurements are saved through SaveMapem when mapEMActivated is set and through
                ' SaveData otherwise. Over Ethernet, workingMode is put back to Normal before the
                ' info is reloaded.
                If Not _monitEM.mapEMActivated Then
                    SaveData()
                Else
                    SaveMapem()
                End If
                If _monitEM.connectionType = communicatorClient.connectionType.Ethernet Then
                    _monitEM.workingMode = monitEM.mode.Normal
                End If
                _monitEM.getInfo()
                fillInfoSystem()
            Case "downloadLog"
                SaveLog()
                If _monitEM.connectionType = communicatorClient.connectionType.Ethernet Then
                    _monitEM.workingMode = monitEM.mode.Normal
                End If
                _monitEM.getInfo()
                fillInfoSystem()
        End Select
        If Not (generalCommand = "reset" Or generalCommand = "") Then
            unBlockButton()
        End If
        generalCommand = ""
        Timer1.Enabled = True

    End Sub


    ''' <summary>
    ''' Reached from the polling tick when the device stays silent and from the "reset" command. The
    ''' buttons stay blocked until a later connection unblocks them. The Ethernet menu item is
    ''' re-enabled only when the current link is not Ethernet.
    ''' </summary>
    Private Sub Reset()
        blockButton()
        cleanFieldValues()
        If Not _monitEM.connectionType = communicatorClient.connectionType.Ethernet Then
            ConnectThroughEthernetToolStripMenuItem.Enabled = True
        End If

        ToolStripStatusLabel1.Text = My.Resources.MonitemReset
        _monitEM.reset()
    End Sub

    ''' <summary>
    ''' Waits in time/10 steps of 10 ms each, pumping messages at every step, so the UI keeps
    ''' responding. For example, 1000 gives 100 steps for about a second, and 25 gives 2.5, so the
    ''' loop runs for I = 1 and 2, about 20 ms. A time of 10 or less is a single sleep.
    ''' </summary>
    Public Sub wait(time As Single)
        If time > 10 Then
            Dim ciclo As Single = time / 10
            For I As Single = 1 To ciclo
                System.Threading.Thread.Sleep(10)
                My.Application.DoEvents()
            Next
        Else
            System.Threading.Thread.Sleep(CInt(time))
            Application.DoEvents()
        End If
    End Sub

End Class
