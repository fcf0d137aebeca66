''' <summary>Jobs 5 and 6: configuration and modes, seen in the stand-in's state and back in the form.</summary>
<Collection("ui")>
Public Class ConfigurationTests

    Private Shared Function Writes(unit As MonitEMUnit.Unit) As String()
        Return unit.Received.Where(Function(c) c.StartsWith("WRITE_")).ToArray
    End Function

    <Fact>
    Public Sub UpdateSendsOnlyWhatChangedThenShowsWhatTheUnitHolds()
        Dim port As Integer
        Dim unit = StartUnit(port, "--lab")
        OnUi(Sub()
                 Dim main = ConnectedMain(port)
                 ' Clearing here drops what was sent while connecting, so the assertions below see
                 ' only what the update sends.
                 unit.Received.Clear()
                 main.A_LEVEL.Text = "35"
                 Assert.Equal(Drawing.Color.Yellow, main.A_LEVEL.BackColor)
                 main.IP_PATH.Text = "data"
                 main.IP_HOST.Text = "https://host.example"
                 main.L_LIGHT_L.Checked = True
                 main.L_LIGHT_L_TON.Text = "60"
                 main.L_LIGHT_L_TOFF.Text = "200"
                 main.L_SOUND_TON.Text = "30"
                 main.T_WINDOWS.SelectedIndex = 0
                 ' Turning the temperature alarm off is expected as A_TEMP_MAX 0 and A_TEMP_MIN 0,
                 ' replacing 60 and -20.
                 main.CheckBoxTemperatureAlarm.Checked = False
                 ' Date sync adds one WRITE_TIME, which is compared apart from the other writes
                 ' because its seconds depend on when the update runs.
                 main.CheckBoxDateSync.Checked = True
                 main.ButtonUpdate.PerformClick()
                 Assert.True(WaitFor(Function() main.ToolStripStatusLabel1.Text = App.Resources.MonitEMupdated))
                 ' Only the fields changed above appear here, so a write for an unchanged field,
                 ' or a missing one, fails the comparison.
                 Dim expected = {"WRITE_CONFIG+A_LEVEL,35", "WRITE_CONFIG+A_TEMP_MAX,0", "WRITE_CONFIG+A_TEMP_MIN,0",
                                 "WRITE_CONFIG+T_WINDOWS,1", "WRITE_CONFIG+IP_PATH,/data", "WRITE_CONFIG+IP_HOST,host.example",
                                 "WRITE_CONFIG+HTTPS_ON,Y", "WRITE_CONFIG+L_SOUND_TON,30", "WRITE_CONFIG+L_LIGHT_L,Y",
                                 "WRITE_CONFIG+L_LIGHT_L_TON,60", "WRITE_CONFIG+L_LIGHT_L_TOFF,200"}
                 ' Both sides are sorted by ordinal comparison, so the order of sending does not
                 ' matter, but the count does: a write sent twice fails.
                 Assert.Equal(expected.OrderBy(Function(c) c, StringComparer.Ordinal),
                              Writes(unit).Where(Function(c) Not c.StartsWith("WRITE_TIME")).OrderBy(Function(c) c, StringComparer.Ordinal))
                 Assert.Single(Writes(unit).Where(Function(c) c.StartsWith("WRITE_TIME+" & Now.ToString("yyyy/MM/dd"))))
                 Assert.Equal("/data", unit.Config("IP_PATH"))
                 Assert.Equal("1", unit.Config("T_WINDOWS"))
                 Assert.Equal("35", main.A_LEVEL.Text)
                 Assert.Equal(Drawing.Color.FromName("Window"), main.A_LEVEL.BackColor)
                 Assert.False(main.CheckBoxTemperatureAlarm.Checked)
                 ' Refresh reads again what the unit holds.
                 unit.Config("A_LEVEL") = "50"
                 main.ButtonRefresh.PerformClick()
                 Assert.True(WaitFor(Function() main.A_LEVEL.Text = "50"))
             End Sub)
    End Sub

    <Fact>
    Public Sub ModesSetupNormalRestartAndDisconnect()
        Dim port As Integer
        Dim unit = StartUnit(port)
        OnUi(Sub()
                 Dim main = ConnectedMain(port)
                 PressKeys(main, Keys.Control Or Keys.Alt Or Keys.D)
                 main.CheckBoxDownload.Checked = True
                 Assert.Equal("S", unit.Config("CMOD"))
                 Assert.Equal("Y", unit.Config("S_DOWNLOAD"))
                 Assert.Equal(290, main.GroupBoxCommunication.Height)
                 Assert.True(main.LabelSetupMode.Visible)
                 ' The normal mode button sends MODE+N, and its text then offers to go back to
                 ' setup mode.
                 main.ButtonNormalMode.PerformClick()
                 Assert.Equal("N", unit.Config("CMOD"))
                 Assert.Equal("Set Setup Mode", main.ButtonNormalMode.Text)
                 unit.Received.Clear()
                 main.ButtonRestart.PerformClick()
                 Assert.True(WaitFor(Function() unit.Received.Contains("RESET")))
                 Assert.True(WaitFor(Function() main.ToolStripStatusLabel1.Text.StartsWith(App.Resources.MonitemConnected), 20))
                 main.ButtonConnect.PerformClick()
                 Assert.False(main._monitEM.isConnected)
                 ' The condition is never true, so this only lets time pass while disconnected, to
                 ' check that the program's polling does not reconnect or change the button.
                 WaitFor(Function() False, 2) ' the polling goes on while disconnected
                 Assert.Equal(App.Resources.Connect, main.ButtonConnect.Text)
                 main.ButtonConnect.PerformClick()
                 Assert.True(WaitFor(Function() main._monitEM.isConnected))
                 ' Exit ends the program's loop; the unit is set back to Normal and left alone.
                 RunUntilClosed(main, AddressOf main.ExitToolStripMenuItem.PerformClick)
                 Assert.Equal("MODE+N", unit.Received.Last)
             End Sub)
    End Sub

    <Fact>
    Public Sub LowFrequencyLimitGoesWithTheNextUpdateForAnEHProbe()
        Dim port As Integer
        Dim unit = StartUnit(port, "--probe", "eh")
        OnUi(Sub()
                 Dim main = ConnectedMain(port)
                 Assert.True(main.GeneralToolStripMenuItem.Checked)
                 main.WorkersToolStripMenuItem.PerformClick()
                 ' Choosing Workers is expected to write LIMIT_WP50 0 and to check that menu item
                 ' once the unit holds it.
                 Assert.True(WaitFor(Function() unit.Config("LIMIT_WP50") = "0"))
                 Assert.True(WaitFor(Function() main.WorkersToolStripMenuItem.Checked))
                 Assert.Equal("%E", main.LabelUnitAlarm.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub MaxFastRmsAsksThenRestartsTheUnit()
        Dim port As Integer
        Dim unit = StartUnit(port)
        OnUi(Sub()
                 Dim main = ConnectedMain(port)
                 Dim said As New List(Of String)
                 ' Every message the program shows is answered OK and its text kept in said, so
                 ' the test can check exactly one restart notice was shown.
                 AnswerMessages(DialogResult.OK, said)
                 main.F_PROBE.Checked = False
                 Assert.Equal("N", unit.Config("F_PROBE"))
                 Assert.True(WaitFor(Function() unit.Received.Contains("RESET")))
                 Assert.Equal({App.Resources.ToChangeThisParameterYouNeedToRestartTheUnit}, said)
             End Sub)
    End Sub

    <Fact>
    Public Sub SerialPortDialogSavesAndWritesBaudRateAndMode()
        Dim port As Integer
        Dim unit = StartUnit(port)
        OnUi(Sub()
                 Dim main = ConnectedMain(port)
                 Dim said As New List(Of String)
                 AnswerMessages(DialogResult.OK, said)
                 ' The handler runs when the dialog opens: the first OK, with an empty port
                 ' number, is expected to be refused with one message and leave the dialog open
                 ' for the second OK.
                 WhenShown(Of DialogSerialPort)(Sub(dialog)
                                                    Assert.False(dialog.GroupBoxParameter.Enabled)
                                                    dialog.CheckBoxSerial.Checked = True
                                                    dialog.TextBoxPortNumber.Text = ""
                                                    dialog.OK_Button.PerformClick()
                                                    dialog.TextBoxPortNumber.Text = "3"
                                                    dialog.ComboBoxBaudrate.SelectedItem = "57600"
                                                    dialog.ComboBoxSerialMode.SelectedIndex = 1
                                                    dialog.OK_Button.PerformClick()
                                                End Sub)
                 main.PortToolStripMenuItem.PerformClick()
                 Assert.Equal({App.Resources.SerialPortNumberCannotbeEmpty}, said)
                 Assert.Equal("3", App.Settings.portNumber)
                 Assert.Equal(57600, App.Settings.portBaudrate)
                 Assert.True(App.Settings.portSerialActivated)
                 ' 57600 baud is expected to reach the unit as SP_BAUDRATE 9 and mode index 1 as
                 ' SP_MODE 1.
                 Assert.Equal("9", unit.Config("SP_BAUDRATE"))
                 Assert.Equal("1", unit.Config("SP_MODE"))
                 ' With no rate chosen, 19200 is saved and written.
                 WhenShown(Of DialogSerialPort)(Sub(dialog)
                                                    dialog.ComboBoxBaudrate.SelectedIndex = -1
                                                    dialog.OK_Button.PerformClick()
                                                End Sub)
                 main.PortToolStripMenuItem.PerformClick()
                 Assert.Equal(19200, App.Settings.portBaudrate)
                 Assert.Equal("5", unit.Config("SP_BAUDRATE"))
                 ' App.Settings is reached statically and keeps its values, so the port is
                 ' switched back off for tests that run later.
                 App.Settings.portSerialActivated = False
                 App.Settings.portNumber = ""
             End Sub)
    End Sub

    <Fact>
    Public Sub ModbusAndMapEMSwitch()
        Dim port As Integer
        Dim unit = StartUnit(port, "--lab")
        OnUi(Sub()
                 Dim main = ConnectedMain(port)
                 Dim said As New List(Of String)
                 ' Yes answers both messages: the confirmation before Modbus is switched on and
                 ' the notice after it.
                 AnswerMessages(DialogResult.Yes, said)
                 main.ModBusToolStripMenuItem.PerformClick()
                 Assert.Equal("Y", unit.Config("L_ETH_MODBUS"))
                 Assert.Equal({App.Resources.AreYouSureYouWantToActivateModbusTCPIP_uncompatibleWIthEthernet, App.Resources.ModbusHasBeenActivated}, said)
                 ' Checking MapEM writes MAPEM_ON Y and shows the MapEM interval label where
                 ' T_MEMORY was.
                 main.CheckBoxMapEM.Checked = True
                 Assert.Equal("Y", unit.Config("MAPEM_ON"))
                 Assert.True(main.LabelDataLogIntervalMapem.Visible)
                 Assert.False(main.T_MEMORY.Visible)
             End Sub)
    End Sub
End Class
