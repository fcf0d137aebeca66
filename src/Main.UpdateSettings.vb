' Writes the settings edited on the main form to the connected device and keeps the form's edit
' state visible. Each field's Tag is the baseline: updateMonitEM and updateGroupBox send a field
' through _monitEM.update only when its current value differs from that Tag, then read the device
' info back and refill the form. The key and check handlers limit what can be typed and paint
' changed fields yellow, which marks what the next update will send. Timer1 is started and stopped
' by the timer menu, and the debug log window pauses it while open.
Imports System.IO.Ports
Imports System.Security.Permissions
Partial Public Class Main
    Inherits System.Windows.Forms.Form
#Region "function update"
    ''' <summary>
    ''' Sends every changed setting in a fixed order: alarms, WP50 limit, battery, door, relay
    ''' timeout, serial, clock, measurement fields, storage, communication, log options, light and
    ''' sound. It stops early with an error and Reset when the device has given no response yet.
    ''' </summary>
    Private Sub updateMonitEM()
        ToolStripStatusLabel1.Text = My.Resources.MonitEMUpdating
        If _monitEM.lastResponse = "" Then
            MsgBox(My.Resources.ErrorMonitEMisNotConnected, MsgBoxStyle.Critical)
            Reset()
            Return
        End If
        Dim probe As New probeMonitEM(_monitEM.probeName)
        'alarm check setting
        If A_LEVEL_WINDOW.Checked <> A_LEVEL_WINDOW.Tag Then
            _monitEM.update(A_LEVEL_WINDOW.Name, A_LEVEL_WINDOW.Checked)
        End If

        ' The alarm has just been turned off, so the level is sent as 0 to disable it. WP50 probes
        ' keep two levels, A_LEVEL1 and A_LEVEL2, and both are cleared.
        If CheckBoxLevelAlarm.Checked <> CheckBoxLevelAlarm.Tag And Not CheckBoxLevelAlarm.Checked Then

            If probe.type = probeMonitEM.WP50 Then
                _monitEM.update("A_LEVEL1", "0")
                _monitEM.update("A_LEVEL2", "0")
            Else
                _monitEM.update("A_LEVEL", "0")
            End If
        ElseIf A_LEVEL.Text <> A_LEVEL.Tag And A_LEVEL.Enabled Or (probe.type = probeMonitEM.WP50 And A_LEVEL2.Text <> A_LEVEL2.Tag) Then
            If probe.type = probeMonitEM.WP50 Then
                _monitEM.update("A_LEVEL1", A_LEVEL.Text)
                _monitEM.update("A_LEVEL2", A_LEVEL2.Text)
            Else
                _monitEM.update("A_LEVEL", A_LEVEL.Text)
            End If
        End If
        ' The fast alarm is handled only when the device reports MaxFastRMS and the probe has the
        ' fast feature; otherwise its fields are ignored.
        If _monitEM.MaxFastRMS And monitEMprobe.hasMaxFastFeature Then
            If CheckBoxLevelAlarmFast.Checked <> CheckBoxLevelAlarmFast.Tag And Not CheckBoxLevelAlarmFast.Checked Then
                _monitEM.update(A_LEVELF.Name, "0")
            ElseIf A_LEVELF.Text <> A_LEVELF.Tag And A_LEVELF.Enabled Then
                _monitEM.update(A_LEVELF)
            End If
        End If

        If CheckBoxTemperatureAlarm.Checked <> CheckBoxTemperatureAlarm.Tag And Not CheckBoxTemperatureAlarm.Checked Then
            _monitEM.update(A_TEMP_MAX.Name, "0")
            _monitEM.update(A_TEMP_MIN.Name, "0")
        Else
            If A_TEMP_MAX.Text <> A_TEMP_MAX.Tag And A_TEMP_MAX.Enabled Then
                _monitEM.update(A_TEMP_MAX.Name, A_TEMP_MAX.Text)
            End If
            If A_TEMP_MIN.Text <> A_TEMP_MIN.Tag And A_TEMP_MIN.Enabled Then
                _monitEM.update(A_TEMP_MIN.Name, A_TEMP_MIN.Text)
            End If
        End If
        ' A selectedLimit of -1 means no pending choice. Resetting it after sending makes the
        ' limit go out once per selection.
        If probe.type = probeMonitEM.WP50 And selectedLimit >= 0 Then
            _monitEM.update("LIMIT_WP50", selectedLimit)
            selectedLimit = -1
        End If
        If CheckBoxBatteryAlarm.Checked <> CheckBoxBatteryAlarm.Tag And Not CheckBoxBatteryAlarm.Checked Then
            _monitEM.update("A_BATTERY", "0")
        ElseIf A_BATTERY.Text <> A_BATTERY.Tag And A_BATTERY.Enabled Then
            _monitEM.update("A_BATTERY", A_BATTERY.Text)
        End If

        If CheckBoxDoorAlarm.Checked <> CheckBoxDoorAlarm.Tag Then
            If CheckBoxDoorAlarm.Checked = False Then
                _monitEM.update("A_DOOR", "N")
            Else
                _monitEM.update("A_DOOR", "Y")
            End If
        End If

        ' One relay timeout value is written under two keys, L_RELAY_TIMEOUT and F_GAIN_TIMEOUT.
        If L_RELAY_TIMEOUT.Tag <> L_RELAY_TIMEOUT.Text Then
            _monitEM.update(L_RELAY_TIMEOUT)
            _monitEM.update("F_GAIN_TIMEOUT", L_RELAY_TIMEOUT.Text)
        End If

        If SERIAL.Tag <> SERIAL.Text Then
            _monitEM.update(SERIAL.Name, SERIAL.Text)
        End If
        ' Clock sync is one-shot: the PC's current time is sent and the box is cleared, so the
        ' next update does not resend it.
        If CheckBoxDateSync.Checked Then
            _monitEM.update("TIME", Now.ToString("yyyy/MM/dd HH:mm:ss"))
            CheckBoxDateSync.Checked = False
        End If

        Dim ctrl As Control
        'measurament text
        For Each ctrl In GroupBoxMeasurement.Controls
            ' A_LEVEL and A_BATTERY are skipped here because the alarm branches above already send
            ' them, including the 0 sent when their alarm is turned off.
            If TypeOf ctrl Is TextBox And Not (ctrl.Name = "A_LEVEL" Or ctrl.Name = "A_BATTERY") Then
                If ctrl.Text <> ctrl.Tag Then
                    _monitEM.update(ctrl.Name, ctrl.Text)
                End If
            End If
        Next
        'storage
        If T_MEMORY.Items(T_MEMORY.SelectedIndex).Value <> T_MEMORY.Tag Then
            _monitEM.update(T_MEMORY.Name, T_MEMORY.Items(T_MEMORY.SelectedIndex).Value.ToString)
        End If
        ' With no selection, the last entry is chosen before comparing. For example, with four
        ' items the index becomes 3 and that item's Value is sent if it differs from Tag.
        If T_WINDOWS.SelectedIndex = -1 Then
            T_WINDOWS.SelectedIndex = T_WINDOWS.Items.Count - 1
        End If
        If T_WINDOWS.Items(T_WINDOWS.SelectedIndex).Value <> T_WINDOWS.Tag Then
            _monitEM.update(T_WINDOWS.Name, T_WINDOWS.Items(T_WINDOWS.SelectedIndex).Value.ToString)
        End If
        If CheckBoxDownload.Checked <> CheckBoxDownload.Tag Then
            If Not CheckBoxDownload.Checked Then
                _monitEM.update("S_DOWNLOAD", "N")
            Else
                _monitEM.update("S_DOWNLOAD", "Y")
            End If
        End If
        If CheckBoxLogDownload.Checked <> CheckBoxLogDownload.Tag Then
            If Not CheckBoxLogDownload.Checked Then
                _monitEM.update("LOG_DOWNLOAD", "N")
            Else
                _monitEM.update("LOG_DOWNLOAD", "Y")
            End If
        End If
        If CheckBoxCallOnPowerOn.Checked <> CheckBoxCallOnPowerOn.Tag Then
            If Not CheckBoxCallOnPowerOn.Checked Then
                _monitEM.update("S_POWER_ON", "N")
            Else
                _monitEM.update("S_POWER_ON", "Y")
            End If
        End If

        ' updateGroupBox handles only text boxes and check boxes, so the T_DOWNLOAD list in the
        ' same area is compared and sent separately.
        updateGroupBox(GroupBoxCommunication)
        If T_DOWNLOAD.Items(T_DOWNLOAD.SelectedIndex).Value <> T_DOWNLOAD.Tag Then
            _monitEM.update(T_DOWNLOAD.Name, T_DOWNLOAD.Items(T_DOWNLOAD.SelectedIndex).Value.ToString)
        End If
        updateGroupBox(GroupBoxLogOptions)
        updateGroupBox(GroupBoxLightAndSound)

        ' The device info is read back after all writes and the form is refilled from it.
        _monitEM.getInfoSystem()
        fillInfoSystem()

        ToolStripStatusLabel1.Text = My.Resources.MonitEMupdated

    End Sub
    ''' <summary>
    ''' Sends each changed TextBox or CheckBox directly inside the given container, by control name.
    ''' Some text fields are normalised first, and the control's Text is rewritten so that the form
    ''' shows what was sent.
    ''' </summary>
    Private Sub updateGroupBox(ByVal groupBox As Control)
        Dim ctrl As Control

        For Each ctrl In groupBox.Controls
            If TypeOf ctrl Is TextBox Then
                If ctrl.Text <> ctrl.Tag Then
                    Select Case ctrl.Name
                        Case IP_PATH.Name
                            ' A path without a leading slash gets one. For example, "data" is sent
                            ' as "/data".
                            If ctrl.Text.StartsWith("/") = False Then
                                ctrl.Text = "/" + ctrl.Text
                            End If
                        Case IP_HOST.Name
                            If ctrl.Text.StartsWith("http://") Then
                                ctrl.Text = ctrl.Text.Remove(0, 7)
                            End If
                            If ctrl.Text.StartsWith("https://") Then
                                ctrl.Text = ctrl.Text.Remove(0, 8)
                                HTTPS_ON.Checked = True
                            End If
                        Case L_LIGHT_L_TOFF.Name, L_LIGHT_L_TON.Name
                            ' The times are compared as numbers. When the off time is below the
                            ' on time, the field is not sent.
                            If Val(L_LIGHT_L_TOFF.Text) < Val(L_LIGHT_L_TON.Text) Then Continue For

                    End Select
                    _monitEM.update(ctrl.Name, ctrl.Text)
                End If

            ElseIf TypeOf ctrl Is CheckBox Then
                Dim chk As CheckBox = CType(ctrl, CheckBox)
                If chk.Checked <> chk.Tag Then
                    ' Check boxes send their Boolean Checked state rather than text.
                    _monitEM.update(ctrl.Name, chk.Checked)
                End If
            End If
        Next
    End Sub

#End Region
#Region "UI feature"

    Private Sub onlyNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles S_PIN.KeyPress
        ' Only the digits 0 to 9 and Backspace (Chr(8)) reach the PIN box.
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) Then
            e.Handled = True
        End If
    End Sub
    Private Sub onlyNumberAndDotAndMinus_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles A_TEMP_MIN.KeyPress
        ' A minus sign is always accepted, at any position and any number of times. Every other
        ' key gets the numeric and dot rules.
        If e.KeyChar <> "-" Then
            onlyNumberAndDot_KeyPress(sender, e)
        End If

    End Sub
    Private Sub onlyNumberAndDot_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles A_LEVEL.KeyPress,
        A_TEMP_MAX.KeyPress, T_PW_LOG.KeyPress, T_TEMP_LOG.KeyPress, L_LIGHT_S_PERIOD.KeyPress, L_SOUND_TOFF.KeyPress, L_LIGHT_L_TON.KeyPress, L_LIGHT_L_TOFF.KeyPress, L_SOUND_TON.KeyPress, A_LEVEL2.KeyPress, A_BATTERY.KeyPress, IP_PORT.KeyPress, T_RHUM_LOG.KeyPress
        If e.KeyChar <> Chr(8) Then
            ' A comma is turned into a dot, and only one dot is allowed per box. Typing "," into
            ' "12" gives "12.", and a second separator is rejected. Val, used above, reads only a
            ' dot as the decimal point.
            If e.KeyChar = "," Or e.KeyChar = "." Then
                If Not sender.text.contains(".") Then
                    e.KeyChar = "."
                Else
                    e.Handled = True
                End If
            ElseIf (e.KeyChar < "0" Or e.KeyChar > "9") Then
                e.Handled = True
            End If
        End If
    End Sub
    Private Sub ControlCheckBox(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxTemperatureAlarm.CheckedChanged, CheckBoxLogDownload.CheckedChanged, CheckBoxLevelAlarm.CheckedChanged, CheckBoxLevelAlarmFast.CheckedChanged, CheckBoxDateSync.CheckedChanged, CheckBoxDoorAlarm.CheckedChanged, CheckBoxCallOnPowerOn.CheckedChanged, CheckBoxBatteryAlarm.CheckedChanged, A_LEVEL_WINDOW.CheckedChanged, L_SOUND.CheckedChanged, L_LIGHT_S.CheckedChanged, L_LIGHT_L.CheckedChanged
        ' Dispatches on the sender's name. Each alarm box enables its value fields, and each light
        ' or sound box enables its timing fields.
        Select Case sender.name
            Case "CheckBoxLogDownload"
                ' Turning log download off while download is on asks for confirmation. Cancel
                ' re-ticks the box, which raises CheckedChanged and runs this handler again.
                If CheckBoxLogDownload.Checked = False And CheckBoxDownload.Checked Then
                    If MsgBox(My.Resources.warningSendLogToControlCenter, MsgBoxStyle.OkCancel, My.Resources.information) = MsgBoxResult.Cancel Then
                        CheckBoxLogDownload.Checked = True
                    End If
                End If
            Case "CheckBoxTemperatureAlarm"
                A_TEMP_MAX.Enabled = sender.checked
                A_TEMP_MIN.Enabled = sender.checked
                ' A value of 0 means the alarm is off (see updateMonitEM). When the alarm is
                ' turned on, a 0 is replaced by the probe's default so that a usable threshold is
                ' sent.
                If A_TEMP_MAX.Text = "0" And sender.checked = True Then
                    A_TEMP_MAX.Text = monitEMprobe.defaultTempMax
                End If
                If A_TEMP_MIN.Text = "0" And sender.checked = True Then
                    A_TEMP_MIN.Text = monitEMprobe.defaultTempMin
                End If
            Case "CheckBoxLevelAlarm"
                A_LEVEL.Enabled = sender.checked
                A_LEVEL2.Enabled = sender.checked
                If A_LEVEL.Text = "0" And sender.checked = True Then
                    A_LEVEL.Text = monitEMprobe.defaultAlarm
                End If
                If A_LEVEL2.Text = "0" And sender.checked = True Then
                    A_LEVEL2.Text = monitEMprobe.defaultAlarm2
                End If
            Case "CheckBoxLevelAlarmFast"
                A_LEVELF.Enabled = sender.checked
                If A_LEVELF.Text = "0" And sender.checked = True Then
                    A_LEVELF.Text = monitEMprobe.defaultAlarm
                End If
            Case "CheckBoxBatteryAlarm"
                A_BATTERY.Enabled = sender.checked
                If A_BATTERY.Text = "0" And sender.checked = True Then
                    A_BATTERY.Text = monitEM.defaultBatteryAlarm
                End If
            Case L_SOUND.Name
                'light selection
                L_SOUND_TOFF.Enabled = L_SOUND.Checked
                L_SOUND_TON.Enabled = L_SOUND.Checked
            Case L_LIGHT_S.Name
                L_LIGHT_S_PERIOD.Enabled = L_LIGHT_S.Checked
            Case L_LIGHT_L.Name
                L_LIGHT_L_TON.Enabled = L_LIGHT_L.Checked
                L_LIGHT_L_TOFF.Enabled = L_LIGHT_L.Checked

        End Select
        ' The box is painted yellow while its state differs from the Tag baseline, and back to the
        ' standard control colour when it matches again.
        If sender.tag <> sender.checked Then
            sender.backcolor = Color.Yellow
        Else
            sender.backcolor = Color.FromName("control")
        End If

    End Sub

    Private Sub TIME_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TIME.KeyPress
        ' Every key is swallowed, so TIME can only be set by code and not typed into.
        e.Handled = True
    End Sub
    Private Sub controlTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles S_PIN.TextChanged, S_APN.TextChanged, S_APN_USER.TextChanged, S_APN_PASS.TextChanged, IP_HOST.TextChanged, SERIAL.TextChanged, A_LEVEL.TextChanged, A_BATTERY.TextChanged, T_PW_LOG.TextChanged, T_RHUM_LOG.TextChanged, T_TEMP_LOG.TextChanged, A_LEVEL2.TextChanged, A_TEMP_MAX.TextChanged, A_TEMP_MIN.TextChanged, L_LIGHT_S_PERIOD.TextChanged, L_LIGHT_L_TOFF.TextChanged, L_SOUND_TOFF.TextChanged, L_SOUND_TON.TextChanged, L_LIGHT_L_TON.TextChanged, L_RELAY_TIMEOUT.TextChanged, A_LEVELF.TextChanged, IP_PORT.TextChanged, PROBE.TextChanged, IP_PATH.TextChanged
        ' Only enabled fields are highlighted. A changed field whose alarm is off keeps the window
        ' colour, matching updateMonitEM, which skips disabled fields.
        If sender.text <> sender.tag And sender.enabled = True Then
            sender.BackColor = Color.Yellow
        Else
            sender.BackColor = Color.FromName("Window")
        End If
    End Sub
#End Region

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()

    End Sub


    Private Sub DebugToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DebugToolStripMenuItem.Click
        ' Polling is paused while the modal log window is open, and resumes unless Timer offline
        ' has stopped it (Tag 0).
        Timer1.Stop()
        ' The log text is copied into the dialog when it opens, so the window shows the log as it
        ' was at that moment.
        log.TextBox1.Text = _monitEM.log
        log.ShowDialog()
        If TimerOfflineToolStripMenuItem.Tag <> 0 Then Timer1.Start()
    End Sub

    Private Sub TimerOfflineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerOfflineToolStripMenuItem.Click
        ' Tag records the timer state, with 0 meaning stopped. Each click toggles both the timer
        ' and Tag, and the caption shows the new state.
        If sender.tag = 0 Then
            Timer1.Start()
            sender.tag = 1
            sender.text = My.Resources.TimerOnline
        Else
            Timer1.Stop()
            sender.tag = 0
            sender.text = My.Resources.TimerOffline
        End If
    End Sub


End Class
