' The Main form's menu, button and checkbox handlers act on the connected unit held in _monitEM.
' Most handlers pause Timer1, send a setting or open a modal dialog, re-read the unit with getInfo
' or getInfoSystem, redraw with fillInfoSystem, and then restart Timer1. The UI mode (normal,
' advanced or administration) drives updateUIMode, which sets control visibility and then calls
' updateControls, so the MapEM rules are applied last. Checkboxes that mirror a unit setting keep
' the last state they sent in their Tag, so the unit is only updated on a real change. Interval
' combo boxes compare the selected Value with their Tag and turn their label yellow while a change
' has not been sent.
Imports System.IO.Ports
Imports System.Security.Cryptography
Imports System.Xml.XPath
Imports System.Diagnostics
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These fields are declared without As, so they are late-bound Object fields; Probe1 and
    ''' ElectricField are only their starting values.
    ''' </summary>
    Public selectedProbe = Probe1
    Public selectedField = ElectricField
    ''' <summary>
    ''' The value -1 means nothing has been picked yet; RangeSelection and LimitSelection overwrite
    ''' these with the Tag of the clicked control.
    ''' </summary>
    Public selectedRange = -1
    Public selectedLimit = -1
    ''' <summary>
    ''' ButtonConnect_Click sets this to False when it disconnects and back to True when Connect is
    ''' pressed while disconnected.
    ''' </summary>
    Public connectAuto = True

    'Requerido por el Diseñador de Windows Forms

    Public Sub New()
        ' The UI culture is switched before InitializeComponent because the designer code loads
        ' localized control resources for the current UI culture. Reversing the order would build
        ' the form in the default language.
        My.Application.ChangeUICulture(My.Settings.language)
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "Main_Control"

    ''' <summary>
    ''' The default name joins the unit serial and a 12-digit yyyyMMddHHmm timestamp with a "_crypt"
    ''' suffix, and DefaultExt adds .txt. The in-memory log is written through EncryptString, so the
    ''' saved file is never plain text.
    ''' </summary>
    Public Sub SaveLogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles SaveLogToolStripMenuItem.Click
        Dim outputFile As String

        Dim saveDialogText As New SaveFileDialog With
                {
                    .Title = My.Resources.SaveFile,
                    .FileName = "monitEM_Session_Log_" & _monitEM.getSerial & "_" & Now.ToString("yyyyMMddHHmm") &
                                "_crypt",
                    .DefaultExt = ".txt",
                    .Filter = "(*.txt)|*.txt"
                }

        ' Any dialog result other than Cancel writes the file; on Cancel nothing is written.
        If saveDialogText.ShowDialog() <> DialogResult.Cancel Then
            outputFile = saveDialogText.FileName
            EncryptString(_monitEM.log, outputFile)
        End If
    End Sub

#End Region

#Region "Interface_Management"

    Private Sub NormalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles NormalToolStripMenuItem.Click
        mode = UI.normal
        updateUIMode()
    End Sub

    Private Sub AdvancedToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AdvancedToolStripMenuItem.Click
        ' Advanced mode is applied only after the user confirms with OK. On Cancel the mode and
        ' the menu check marks stay as they were.
        Dim result As MsgBoxResult = MsgBox(My.Resources.warningAdvanced, MsgBoxStyle.OkCancel, My.Resources.warning)
        If result = MsgBoxResult.Ok Then
            mode = UI.advanced
            updateUIMode()
        End If
    End Sub

    ' Is called when the mode is changed. It paint the object on the screen depending on the mode (normal, advanced, debug).
    Private Sub updateUIMode()

        ' Resize
        Me.MaximumSize = New Size((GroupBoxField.Location.X + GroupBoxField.Width + 30), Me.Size.Height)
        ' Setting the minimum and maximum sizes to the same value locks the width to the right
        ' edge of GroupBoxField plus 30 px, at the current height. For example, a box at X=400
        ' that is 300 wide gives a fixed width of 730. Administration mode later clears the
        ' maximum, but the minimum stays.
        Me.MinimumSize = Me.MaximumSize
        Me.Size = Me.MaximumSize

        ' The normal case only hides the controls it lists. Anything shown by the other cases
        ' and not listed there keeps its visibility.
        Select Case mode
            Case UI.normal
                Me.ToolsToolStripMenuItem.Visible = False
                Me.NormalToolStripMenuItem.Checked = True
                AdvancedToolStripMenuItem.Checked = False
                IP_PATH.Visible = False
                LabelServerPath.Visible = False
                A_BATTERY.Visible = False

                LabelLimitBattery.Visible = False
                Label_per_battery.Visible = False
                GroupBoxLogOptions.Visible = False
                ButtonDownloadLog.Visible = False
            ' Advanced mode shows the log options, the server path and port, the battery limit and
            ' the averaging interval, and checks only its own menu item.
            Case UI.advanced
                Me.ToolsToolStripMenuItem.Visible = True
                GroupBoxLogOptions.Visible = True
                AdvancedToolStripMenuItem.Checked = True
                NormalToolStripMenuItem.Checked = False
                IP_PATH.Visible = True
                LabelServerPath.Visible = True
                IP_PORT.Visible = True
                LabelServerPort.Visible = True
                A_BATTERY.Visible = True
                LabelLimitBattery.Visible = True
                Label_per_battery.Visible = True
                ButtonDownloadLog.Visible = True
                T_WINDOWS.Visible = True
                LabelWindowsInterval.Visible = True
                CheckBoxLogDownload.Visible = True
            ' Administration mode shows everything advanced mode shows plus the debug buttons, the
            ' offset fields and the extra menus. It unchecks both mode menu items because it has
            ' no item of its own.
            Case UI.administration
                TextBoxLog.Visible = True
                TextBoxLog2.Visible = True
                Label2.Visible = True
                Label18.Visible = True
                Button1.Visible = True
                Button2.Visible = True
                Button3.Visible = True
                Button4.Visible = True
                Button5.Visible = True
                Button6.Visible = True
                TextBoxOffset.Visible = True
                ButtonOffset.Visible = True
                CheckBoxComaSeparator.Visible = True
                Me.ToolsToolStripMenuItem.Visible = True
                ButtonDownloadLog.Visible = True

                AdvancedToolStripMenuItem.Checked = False
                NormalToolStripMenuItem.Checked = False
                IP_PATH.Visible = True
                LabelServerPath.Visible = True
                IP_PORT.Visible = True
                LabelServerPort.Visible = True
                A_BATTERY.Visible = True
                LabelLimitBattery.Visible = True
                Label_per_battery.Visible = True
                DebugToolStripMenuItem.Visible = True
                TimerOfflineToolStripMenuItem.Visible = True
                ButtonProbeCalib.Visible = True
                T_WINDOWS.Visible = True
                LabelWindowsInterval.Visible = True
                GroupBoxLogOptions.Visible = True
                T_TEMP_LOG.Visible = True
                DecriptFileToolStripMenuItem.Visible = True
                ' A maximum size of (0,0) means no limit, so the width lock set above is lifted
                ' and the form is widened to 1000 px.
                Me.MaximumSize = New Size(0, 0)
                ButtonNormalMode.Visible = True
                ButtonConnect.Visible = True
                Me.MaximumSize = New Size(0, 0)
                Me.Size = New Size(1000, Me.Size.Height)
                CheckBoxLogDownload.Visible = True
                ButtonGPSPosition.Visible = True
                LabelVBattery.Visible = True
                CheckBoxMapEM.Visible = True
                ModBusToolStripMenuItem.Visible = True
                GPSPosition.TextBoxMapem.Visible = True
        End Select
        ' This runs after the Select so the MapEM rules override the visibility just set for
        ' T_MEMORY and T_WINDOWS.
        updateControls()
    End Sub

    Private Sub updateControls()
        ' With MapEM on, the interval combos are replaced by fixed labels. The averaging label
        ' never appears in normal mode. Turning MapEM off re-shows only T_MEMORY; T_WINDOWS
        ' depends on the mode case above.
        If CheckBoxMapEM.Checked Then
            LabelDataLogIntervalMapem.Visible = True
            T_MEMORY.Visible = False
            If mode <> UI.normal Then LabelWindowsAveragingMapem.Visible = True
            T_WINDOWS.Visible = False
        Else
            LabelDataLogIntervalMapem.Visible = False
            LabelWindowsAveragingMapem.Visible = False
            T_MEMORY.Visible = True
        End If
    End Sub

#End Region

#Region "Calibration"

    '--------------------------------------------------------------------------------------------
    '                                   PROBE CALIBRATION
    '--------------------------------------------------------------------------------------------

    Private Sub ButtonProbeCalib_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ButtonProbeCalib.Click
        ' Timer1 is stopped while the modal calibration dialog is open, so no timed work runs
        ' during it. Afterwards the unit info is re-read and redrawn so the form shows any values
        ' changed in the dialog.
        Timer1.Stop()

        ProbeCalibration.ShowDialog()

        Timer1.Start()

        _monitEM.getInfo()
        fillInfoSystem()
    End Sub

#End Region

#Region "Connection"

    Private Sub SERIAL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles SERIAL.KeyPress, PROBE.KeyPress
        ' Outside administration mode the serial is not editable
        If Me.mode <> UI.administration Then
            ' Handled = True drops the keystroke, so both fields are read-only outside
            ' administration mode.
            e.Handled = True
        End If
    End Sub

    Private Sub updateButtonDependingOnOnlineMode()

        ' Decision table (USB supply is supply mode). Setup on and no USB supply: Ethernet enables
        ' both downloads and hides the test button; any other link shows the test button and
        ' disables the downloads. Setup on and USB supply: all three disabled. Setup off and
        ' USB supply: log only. Setup off otherwise: data and log.
        If CheckBoxDownload.Checked And _monitEM.supply <> monitEM.supplyType.supplyUSB Then ' Online mode activated, batteries are ok...
            ' If connection is through ethernet, disable download button and enable connection + data download
            If _monitEM.connectionType = communicatorClient.connectionType.Ethernet Then
                ' Over Ethernet the test button is hidden rather than disabled. The USB branch
                ' below must set Visible back to True so the button reappears.
                ButtonComunicationTest.Visible = False
                ButtonDownloadLog.Enabled = True
                ButtonDownloadData.Enabled = True
            Else
                ' If connection is through USB, disable transfer functions
                ButtonComunicationTest.Visible = True
                ButtonComunicationTest.Enabled = True
                ButtonDownloadLog.Enabled = False
                ButtonDownloadData.Enabled = False
            End If

        Else
            ' offline only monitEM generation
            If CheckBoxDownload.Checked Then
                ' If batteries are low... do not allow download stored values
                ButtonDownloadData.Enabled = False
                ButtonDownloadLog.Enabled = False
                ButtonComunicationTest.Enabled = False
            Else
                If (_monitEM.supply = monitEM.supplyType.supplyUSB) Then ' If found in supply mode

                    ' do not allow to download data values
                    ButtonDownloadData.Enabled = False
                    ButtonDownloadLog.Enabled = True
                    ButtonComunicationTest.Enabled = False
                Else ' found in battery mode
                    ' enable to download data values (offline)
                    ButtonDownloadData.Enabled = True
                    ButtonDownloadLog.Enabled = True
                    ButtonComunicationTest.Enabled = False
                End If
            End If
        End If
    End Sub

    '--------------------------------------------------------------------------------------------
    '    Secure . WEBPAGE HTTPS
    '--------------------------------------------------------------------------------------------

    Private Sub HTTPS_ON_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles HTTPS_ON.CheckedChanged
        ' Tag holds the last state sent to the unit, so setting Checked to the value already in
        ' Tag sends nothing. The setting is keyed by the control name, HTTPS_ON, with "Y" or "N".
        If Not HTTPS_ON.Tag = HTTPS_ON.Checked Then
            If HTTPS_ON.Checked Then
                _monitEM.update(HTTPS_ON.Name, "Y")
            Else
                _monitEM.update(HTTPS_ON.Name, "N")
            End If
            HTTPS_ON.Tag = HTTPS_ON.Checked
        End If
    End Sub

    '--------------------------------------------------------------------------------------------
    '  OPERATION MODES: SETUP MODE
    '--------------------------------------------------------------------------------------------
    Private Sub CheckBoxDownload_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles CheckBoxDownload.CheckedChanged
        ' While Modbus TCP/IP is active, setup cannot be switched on. Clearing Checked raises this
        ' handler again before the current call goes on. The inner call sends "N" and updates Tag,
        ' so the outer call, which now sees Checked False, finds Tag equal and sends nothing more.
        If _monitEM.Modbus_TCP_IP Then CheckBoxDownload.Checked = False
        Cursor.Current = Cursors.WaitCursor

        Timer1.Stop()

        ' The buttons are updated before the group boxes are resized, so the button states follow
        ' the new checkbox state.
        updateButtonDependingOnOnlineMode()

        If CheckBoxDownload.Checked Then
            ' if setup is active
            If _monitEM.IsMonitEMLab Then
                ' Group heights in setup are 76 for a Lab unit and 290 otherwise, with the alarm
                ' box at 165. When setup is off, communication collapses to 18. The alarm box is
                ' 102 with a relay, 66 for Lab, and hidden otherwise; the relay check wins when
                ' both apply.
                GroupBoxCommunication.Size = New Point(GroupBoxCommunication.Size.Width, 76)
            Else
                GroupBoxCommunication.Size = New Point(GroupBoxCommunication.Size.Width, 290)
            End If
            GroupBoxAlarm.Size = New Point(GroupBoxAlarm.Size.Width, 165)
            GroupBoxAlarm.Visible = True
        Else
            GroupBoxCommunication.Size = New Point(GroupBoxCommunication.Size.Width, 18)

            If _monitEM.HasRelay Then
                GroupBoxAlarm.Visible = True
                GroupBoxAlarm.Size = New Point(GroupBoxAlarm.Size.Width, 102)

            ElseIf _monitEM.IsMonitEMLab Then
                GroupBoxAlarm.Visible = True
                GroupBoxAlarm.Size = New Point(GroupBoxAlarm.Size.Width, 66)
            Else
                GroupBoxAlarm.Visible = False
            End If
        End If

        ' Only send the setting when the state has changed
        If CheckBoxDownload.Tag <> CheckBoxDownload.Checked Then
            If CheckBoxDownload.Checked Then
                ' Entering setup changes the unit's working mode first, waits 500 ms, and only
                ' then sends S_DOWNLOAD "Y" and re-reads the system info. Leaving setup only sends
                ' "N" and does not change workingMode.
                _monitEM.workingMode = monitEM.mode.Setup
                wait(500)
                _monitEM.update("S_DOWNLOAD", "Y")
                _monitEM.getInfoSystem()
                fillInfoSystem()
            Else
                _monitEM.update("S_DOWNLOAD", "N")
            End If
            CheckBoxDownload.Tag = CheckBoxDownload.Checked
        End If
        ' Timer1 and the cursor are restored on every path through the handler.
        Timer1.Start()
        Cursor.Current = Cursors.Default
    End Sub

#End Region

#Region "Program_managment"

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ToolStripMenuItem2.Click
        AboutBox1.ShowDialog()
    End Sub

    Private Sub DecriptFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles DecriptFileToolStripMenuItem.Click
        Dim openFileDialog As New OpenFileDialog()
        If openFileDialog.ShowDialog() <> DialogResult.Cancel Then
            ' The output name removes every ".txt" in the path and then appends "_decripted.txt".
            ' For example, "log_crypt.txt" becomes "log_crypt_decripted.txt", while "data.bin"
            ' becomes "data.bin_decripted.txt".
            DecryptFile(openFileDialog.FileName, openFileDialog.FileName.Replace(".txt", "") & "_decripted.txt")
        End If
    End Sub

#End Region

#Region "Firmware_Upgrading"

    Private Sub UpdateMonitEMToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles UpdateMonitEMToolStripMenuItem.Click
        ' This uses the same pause, modal dialog, resume and refresh sequence as the calibration
        ' handler.
        Timer1.Stop()
        FirmwareUpdate.ShowDialog()
        Timer1.Start()
        _monitEM.getInfo()
        fillInfoSystem()
    End Sub

#End Region

#Region "Buttons_to_actions"

    Private Sub ButtonNormalMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ButtonNormalMode.Click

        ' The button toggles the mode: any mode other than Normal goes to Normal, and Normal goes
        ' to Setup. Info is then re-read so the form matches the unit.
        If _monitEM.workingMode <> monitEM.mode.Normal Then
            _monitEM.workingMode = monitEM.mode.Normal
        Else
            _monitEM.workingMode = monitEM.mode.Setup
        End If
        _monitEM.getInfo()
        fillInfoSystem()
    End Sub

    Private Sub ButtonConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ButtonConnect.Click
        ' The unit is put back into Normal mode before the link is closed. As in Reset, the
        ' Ethernet menu stays disabled after Ethernet, so Connect tries the same link again.
        If _monitEM.isConnected Then
            _monitEM.workingMode = monitEM.mode.Normal
            ConnectThroughEthernetToolStripMenuItem.Enabled = _monitEM.connectionType <> communicatorClient.connectionType.Ethernet
            _monitEM.Close()

            ' After closing the link, the buttons are blocked and the field values cleared so no
            ' readings from the old link stay on screen.
            connectAuto = False
            blockButton()
            cleanFieldValues()
            ButtonConnect.Text = My.Resources.Connect
            ToolStripStatusLabel1.Text = My.Resources.MonitEMDisconnected

        Else
            ' This handler opens no link when disconnected. It only raises connectAuto and
            ' relabels ButtonNormalMode.
            connectAuto = True
            ButtonNormalMode.Text = "Set Normal Mode"
        End If
    End Sub

#End Region

#Region "Debuging"

    '--------------------------------------------------------------------------------------------
    '                                   GENERAL SETTINGS
    '--------------------------------------------------------------------------------------------
    Private Sub RangeSelection(ByVal sender As System.Object, ByVal e As EventArgs) _
        Handles Button1.Click, Button2.Click, Button3.Click

        ' Button1 to Button3 share this handler, and each one's Tag carries the range value; the
        ' Tag is read late-bound from sender.
        selectedRange = sender.tag
    End Sub

    Private Sub LimitSelection(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        Button4.Click, Button5.Click, Button6.Click, _
        NoneToolStripMenuItem.Click, GeneralToolStripMenuItem.Click, WorkersToolStripMenuItem.Click
        ' Unlike RangeSelection, choosing a limit also sets generalCommand to "update". The three
        ' buttons and the three menu items share this handler through their Tags.
        selectedLimit = sender.tag
        generalCommand = "update"
    End Sub

#End Region

#Region "Components and graphics"

    Private Sub GroupBoxFieldDobleValue_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) _
        Handles GroupBoxFieldDobleValue.Paint
        ' The graphics are created here instead of using e.Graphics and are disposed at the end.
        ' Or evaluates both conditions.
        Dim g As Graphics = GroupBoxFieldDobleValue.CreateGraphics()
        If _monitEM.probeName.Contains("WP05") Or _monitEM.isDobleProbe Then
            ' Two fans of three lines are drawn: from (200,27) to x=230 at y=43, 28 and 15, and
            ' from (200,70) to y=85, 72 and 58. They are drawn only for a probe name containing
            ' "WP05" or a double probe.
            g.DrawLine(Pens.Black, 200, 27, 230, 43)
            g.DrawLine(Pens.Black, 200, 27, 230, 28)
            g.DrawLine(Pens.Black, 200, 27, 230, 15)

            g.DrawLine(Pens.Black, 200, 70, 230, 85)
            g.DrawLine(Pens.Black, 200, 70, 230, 72)
            g.DrawLine(Pens.Black, 200, 70, 230, 58)
        End If
        g.Dispose()
    End Sub

    Private Sub T_MEMORY_SelectedIndexChanged(sender As Object, e As EventArgs) Handles T_MEMORY.SelectedIndexChanged
        ' Tag holds the interval value last read from the unit. A different selection turns the
        ' label yellow as an unsent change, and picking the original value again restores
        ' ControlText. The two handlers below follow the same rule.
        If Not (T_MEMORY.Items.Item(T_MEMORY.SelectedIndex).Value = T_MEMORY.Tag) Then
            LabelIntervalTime.ForeColor = Color.Yellow
        Else
            LabelIntervalTime.ForeColor = Color.FromName("ControlText")
        End If
    End Sub

    Private Sub T_WINDOWS_SelectedIndexChanged(sender As Object, e As EventArgs) Handles T_WINDOWS.SelectedIndexChanged
        If Not (T_WINDOWS.Items.Item(T_WINDOWS.SelectedIndex).Value = T_WINDOWS.Tag) Then
            LabelWindowsInterval.ForeColor = Color.Yellow
        Else
            LabelWindowsInterval.ForeColor = Color.FromName("ControlText")
        End If
    End Sub

    Private Sub T_DOWNLOAD_SelectedIndexChanged(sender As Object, e As EventArgs) Handles T_DOWNLOAD.SelectedIndexChanged
        If Not (T_DOWNLOAD.Items.Item(T_DOWNLOAD.SelectedIndex).Value = T_DOWNLOAD.Tag) Then
            LabelDownloadInterval.ForeColor = Color.Yellow
        Else
            LabelDownloadInterval.ForeColor = Color.FromName("ControlText")
        End If
    End Sub

#End Region

#Region "Mapem_button_action"

    ' MapEM on/off
    Private Sub CheckBoxMapEM_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles CheckBoxMapEM.CheckedChanged
        ' Turning MapEM on also clears setup. If setup was checked, that runs
        ' CheckBoxDownload_CheckedChanged, which sends S_DOWNLOAD "N" before getInfo runs.
        Cursor.Current = Cursors.WaitCursor
        Timer1.Stop()
        blockButton()
        If CheckBoxMapEM.Checked Then
            _monitEM.update("MAPEM_ON", "Y")
            CheckBoxDownload.Checked = False
        Else
            _monitEM.update("MAPEM_ON", "N")
        End If

        _monitEM.getInfo()
        ' updateUIMode reapplies the mode visibility and then updateControls, so the interval
        ' combos are swapped for the MapEM labels to match the new state.
        updateUIMode()
        unBlockButton()
        Timer1.Start()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub ToolStripTextBoxPortNumber_KeyPress(ByVal sender As Object,
                                                    ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Only backspace (8) and the digits '0' to '9' (48 to 57) pass this filter. For example,
        ' 'a' is 97, so it is dropped by setting Handled.
        If Asc(e.KeyChar) <> 8 Then
            If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
                e.Handled = True
            End If
        End If
    End Sub


    Private Sub PortToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles PortToolStripMenuItem.Click
        ' The warning appears only when a unit is connected and has no serial; the port dialog
        ' opens in every case.
        If (Not _monitEM.IsSerialActivated) And _monitEM.isConnected Then
            MsgBox(My.Resources.unitDoesNotHaveSerial, MsgBoxStyle.Information, My.Resources.information)
        End If
        DialogSerialPort.ShowDialog(Me)
    End Sub

    Private Sub SearchMonitEMLabIPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

#End Region

#Region "ethernet"

    Private Sub ConnectThroughEthernetToolStripMenuItem_Click(ByVal sender As System.Object,
                                                              ByVal e As System.EventArgs) _
        Handles ConnectThroughEthernetToolStripMenuItem.Click

        Try

            Dim connectedThroughEthernet As DialogResult

            ' Only a Yes from the IP dialog starts a connection. Any other answer leaves Timer1
            ' running and changes nothing.
            connectedThroughEthernet = DialogMonitEMLabIP.ShowDialog()

            'stop Timer
            If connectedThroughEthernet = System.Windows.Forms.DialogResult.Yes Then
                Timer1.Stop()
                ' The address is sent as "host:port", built from the saved settings. On success
                ' the Ethernet menu item is disabled and the first-connection GUI setup runs; on
                ' failure the user gets a message. Timer1 restarts either way.
                If _monitEM.connect(communicatorClient.connectionType.Ethernet,
                                    My.Settings.lastIPMonitEMLab & ":" & _
                                    My.Settings.lastPortMonitEMLab.ToString, 115200) Then
                    ' convert button action to local
                    ConnectThroughEthernetToolStripMenuItem.Enabled = False
                    GuiMonitEMFirstConnection()
                Else
                    MsgBox(My.Resources.connectionWithMonitEMLabHasNotBeenSuccesfull)
                End If
                'start Timer
                Timer1.Start()
            End If
        Catch ex As Exception
            ' A failure is written to the console and told to the user, and polling goes on.
            Console.WriteLine(If(ex.InnerException, ex).ToString)
            MsgBox(My.Resources.connectionWithMonitEMLabHasNotBeenSuccesfull)
            ' Timer1 is restarted here as well, because the exception may come after it was
            ' stopped above.
            Timer1.Start()
        End Try
    End Sub

#End Region

    '---------------------------------------------
    '                LiveView
    '---------------------------------------------

    Private Sub LiveViewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Each click makes a new non-modal live view window.
        _formLiveView = New FormLiveView()
        _formLiveView.Show()
    End Sub

    Private Sub ButtonTemporalGraph_Click(sender As Object, e As EventArgs) Handles ButtonTemporalGraph.Click
        ' The button is hidden while the modal graph is open and shown again after it closes. The
        ' graph gets the selected T_WINDOWS item as its averaging window size.
        ButtonTemporalGraph.Visible = False
        _formLiveView = New FormLiveView
        _formLiveView.WindowAverageSize = T_WINDOWS.SelectedItem
        _formLiveView.ShowDialog()
        ButtonTemporalGraph.Visible = True
    End Sub

    Private Sub ModBusToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ModBusToolStripMenuItem.Click
        Dim message As String

        ' The confirmation text depends on the current check state, with a separate warning when
        ' activating over an Ethernet link.
        If ModBusToolStripMenuItem.Checked Then
            message = My.Resources.AreYouSureYouWantToDeactivateModbusTCPIP
        Else
            If _monitEM.connectionType = communicatorClient.connectionType.Ethernet Then
                message = My.Resources.AreYouSureYouWantToActivateModbusTCPIP_uncompatibleWIthEthernet
            Else
                message = My.Resources.AreYouSureYouWantToActivateModbusTCPIP
            End If
        End If

        Dim response = MsgBox(message, MsgBoxStyle.YesNo)
        If response = MsgBoxResult.Yes Then
            ' The check mark is flipped only on Yes, and Modbus_TCP_IP is then set to match it.
            ' While this flag is True, CheckBoxDownload_CheckedChanged keeps setup switched off.
            ModBusToolStripMenuItem.Checked = Not ModBusToolStripMenuItem.Checked
            If ModBusToolStripMenuItem.Checked Then
                _monitEM.Modbus_TCP_IP = True
                message = My.Resources.ModbusHasBeenActivated
            Else
                _monitEM.Modbus_TCP_IP = False
                message = My.Resources.ModbusHasBeenDeactivated

            End If
            MsgBox(message, MsgBoxStyle.Information)
        End If

    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        GPSPosition.ShowDialog()
    End Sub

    Private Sub F_PROBE_CheckedChanged(sender As Object, e As EventArgs) Handles F_PROBE.CheckedChanged
        Dim response = MsgBox(My.Resources.ToChangeThisParameterYouNeedToRestartTheUnit, MsgBoxStyle.OkCancel)
        If response = MsgBoxResult.Ok Then
            ' On OK the new state is stored in MaxFastRMS, and generalCommand is set to the
            ' restart button's Tag.
            _monitEM.MaxFastRMS = F_PROBE.Checked
            generalCommand = ButtonRestart.Tag

        Else

            ' On Cancel the checkbox is reverted with this handler detached, so the revert does
            ' not raise it again and ask a second time. The handler is then re-attached for later
            ' changes.
            RemoveHandler F_PROBE.CheckedChanged, AddressOf F_PROBE_CheckedChanged
            F_PROBE.Checked = Not F_PROBE.Checked
            AddHandler F_PROBE.CheckedChanged, AddressOf F_PROBE_CheckedChanged

        End If

    End Sub
End Class
