
''' <summary>Jobs 1 to 4: start and search, USB serial, Ethernet, live values.</summary>
<Collection("ui")>
Public Class ConnectionTests

    ''' <summary>
    ''' Checks the main form as the program itself creates it: fixed layout, then searching. No unit
    ''' is started here, so the searching status is the only thing awaited, with five seconds
    ''' allowed instead of WaitFor's default fifteen.
    ''' </summary>
    <Fact>
    Public Sub StartOpensTheLaidOutWindowAndSearches()
        OnUi(Sub()
                 Dim main = OpenMain()
                 Assert.Equal("Update", main.ButtonUpdate.Text)
                 Assert.Equal(New Drawing.Point(304, 27), main.GroupBoxField.Location)
                 ' The window width is the field group's right edge plus a 30-pixel margin, so
                 ' widening the group must widen the form by the same amount.
                 Assert.Equal(main.GroupBoxField.Right + 30, main.Width)
                 Assert.True(WaitFor(Function() main.ToolStripStatusLabel1.Text = App.Resources.MonitEMSearching, 5))
             End Sub)
    End Sub

    <Fact>
    Public Sub FindsAUnitOnAUsbSerialPortByItself()
        Dim port As Integer
        ' The unit is told to register itself under /tmp/ttyCOMtest and to report an E+H probe.
        ' OverUsb links that same path to the unit's TCP port with socat and afterwards deletes
        ' the SERIALCOMM registry value, so Main has to find the port through its own search.
        Dim unit = StartUnit(port, "--register", "/tmp/ttyCOMtest", "--probe", "eh")
        OverUsb(port, Sub(main)
                          Assert.Equal("2v38a", main.LabelFirmware.Text)
                          Assert.Equal("21WP050042", main.PROBE.Text)
                          ' E and H come in turn from the two channels of the E+H probe.
                          Assert.True(WaitFor(Function() main.LabelElectricFieldValueTotal.Text <> "" And main.LabelMagneticFieldValueTotal.Text <> ""))
                          ' unit.Received keeps every command the unit got. The channel-2 request
                          ' shows that Main asked for the second channel of the probe itself.
                          Assert.Contains("SAMPLE_CHANNEL+2", unit.Received)
                      End Sub)
    End Sub

    ''' <summary>
    ''' The three clicks follow a set order. An empty port, and then a three-part address, must each
    ''' raise the invalid-IP message once. A valid address then connects and ends the dialog.
    ''' </summary>
    <Fact>
    Public Sub ConnectsThroughTheEthernetDialog()
        Dim port As Integer
        StartUnit(port, "--lab")
        OnUi(Sub()
                 Dim main = OpenMain()
                 Dim said As New List(Of String)
                 ' Every message box is answered OK and its text collected, so the two warnings
                 ' can be compared exactly afterwards.
                 AnswerMessages(DialogResult.OK, said)
                 ' WhenShown polls from a timer, so these steps run while the dialog opened by the
                 ' menu click below is showing.
                 WhenShown(Of DialogMonitEMLabIP)(Sub(dialog)
                                                      dialog.TextBoxPort.Text = ""
                                                      dialog.TextBoxMonitEMIP.Text = "127.0.0.1"
                                                      dialog.ButtonConnect.PerformClick()
                                                      dialog.TextBoxPort.Text = port.ToString
                                                      dialog.TextBoxMonitEMIP.Text = "127.0.0"
                                                      dialog.ButtonConnect.PerformClick()
                                                      dialog.TextBoxMonitEMIP.Text = "127.0.0.1"
                                                      dialog.ButtonConnect.PerformClick()
                                                  End Sub)
                 main.ConnectThroughEthernetToolStripMenuItem.PerformClick()
                 Assert.Equal({App.Resources.PleaseVerifyTheIPAddressItDoesNotSeemToBeValid, App.Resources.PleaseVerifyTheIPAddressItDoesNotSeemToBeValid}, said)
                 ' The accepted address is written to the settings, the same value
                 ' OpenMainOverEthernet sets for the other tests.
                 Assert.Equal("127.0.0.1", App.Settings.lastIPMonitEMLab)
                 Assert.Equal(App.Resources.MonitemConnected & " IP: 127.0.0.1:" & port, main.ToolStripStatusLabel1.Text)
                 Assert.True(WaitFor(Function() main.LabelFieldValueTotal.Text <> ""))
                 ' A refused attempt leaves the link closed.
                 Dim free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
                 free.Start()
                 Dim closedPort = CType(free.LocalEndpoint, Net.IPEndPoint).Port
                 free.Stop()
                 Dim refused As New TelnetClient
                 ' The refusal comes back as NotAccepted rather than as an exception, and IsOpen
                 ' must then be False.
                 Assert.Equal(communicatorClient.connectionState.NotAccepted, refused.Open("127.0.0.1:" & closedPort))
                 Assert.False(refused.IsOpen)
             End Sub)
    End Sub

    <Fact>
    Public Sub SearchListsTheUnitsOfATypedRange()
        Dim port As Integer
        ' --web-port 80 takes the place of the 0 that StartUnit adds when no web port is given.
        StartUnit(port, "--lab", "--web-port", "80")
        OnUi(Sub()
                 Dim dialog As DialogMonitEMLabIP = App.MyProject.Forms.DialogMonitEMLabIP
                 dialog.Show()
                 dialog.CheckBoxAutoSearch.Checked = False
                 dialog.TextBoxIP1.Text = "127" : dialog.TextBoxIP2.Text = "0" : dialog.TextBoxIP3.Text = "0"
                 ' A zero octet stays as typed when the box is left.
                 dialog.TextBoxIP3.GetType.GetMethod("OnValidating", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dialog.TextBoxIP3, {New ComponentModel.CancelEventArgs})
                 Assert.Equal("0", dialog.TextBoxIP3.Text)
                 dialog.TextBoxPort.Text = port.ToString
                 dialog.OK_Button.PerformClick()
                 ' The test waits up to 60 seconds for OK to be enabled again, which marks the end
                 ' of the range search.
                 Assert.True(WaitFor(Function() dialog.OK_Button.Enabled, 60))
                 ' Single fails on zero rows or on more than one, so exactly one unit may answer
                 ' in the range.
                 Dim row = dialog.ListView1.Items.Cast(Of ListViewItem).Single
                 Assert.Equal({"127.0.0.1", "communication OK", "Click to connect"}, row.SubItems.Cast(Of ListViewItem.ListViewSubItem).Take(3).Select(Function(s) s.Text).ToArray)
             End Sub)
    End Sub

    <Fact>
    Public Sub FirmwareBetween2And224IsOfferedTheUpdateAndBelow12ClosesOnNo()
        Dim port As Integer
        ' Three units are started in turn on fresh ports. 2v20a is offered the update and keeps
        ' running on No. 1v10 gets a forced question and closes on No. 2v5 connects without any
        ' question.
        StartUnit(port, "--firmware", "2v20a")
        OnUi(Sub()
                 Dim said As New List(Of String)
                 AnswerMessages(DialogResult.No, said)
                 ' ConnectedMain returns only once connected, so the one FirmwareNewDetected
                 ' message shows that No let the connection go on.
                 ConnectedMain(port)
                 Assert.Equal({App.Resources.FirmwareNewDetected}, said)
             End Sub)
        ' No to the forced update closes the program: the unit is set back to Normal and left alone.
        Dim unit = StartUnit(port, "--firmware", "1v10")
        OnUi(Sub()
                 Dim said As New List(Of String)
                 AnswerMessages(DialogResult.No, said)
                 ' Main's own message loop runs with nothing done inside it, and it returns only
                 ' because the No answer closed the form.
                 RunUntilClosed(OpenMainOverEthernet(port), Sub()
                                                            End Sub)
                 ' Cleared by hand because ConnectedMain, which normally clears it, is not used
                 ' here, and the flag would otherwise carry into later tests.
                 App.Settings.ConnectEthernetAtStartup = False
                 Assert.Equal("MODE+N", unit.Received.Last)
                 Assert.Equal({App.Resources.FirmwareOutdated & Environment.NewLine & App.Resources.IfNotSoftwareClose}, said)
             End Sub)
        ' A minor version of one digit, and no question.
        StartUnit(port, "--firmware", "2v5")
        OnUi(Sub()
                 ' No message boxes are answered for 2v5, so the test depends on no question being
                 ' asked.
                 Dim main = ConnectedMain(port)
                 Assert.True(WaitFor(Function() main.LabelFieldValueTotal.Text <> ""))
             End Sub)
    End Sub

    <Fact>
    Public Sub LiveValuesOfASingleProbeWithMaxFastRms()
        Dim port As Integer
        ' --supply solar is reflected in the supply, solar panel and door labels checked below.
        Dim unit = StartUnit(port, "--supply", "solar")
        OnUi(Sub()
                 Dim main = ConnectedMain(port)
                 Assert.True(WaitFor(Function() main.LabelFieldValueTotalMAxFastRMS.Text <> ""))
                 Assert.True(main.LabelFieldValueTotalMAxFastRMS.Visible)
                 Assert.Equal(App.Resources.solar, main.LabelSupplyValue.Text)
                 Assert.Equal(App.Resources.connected, main.LabelPanelSolarValue.Text)
                 Assert.Equal(App.Resources.closed, main.LabelDoorRelayStateValue.Text)
                 ' The test requires this exact sample command, with its W, D and F parts, among
                 ' the commands the unit received.
                 Assert.Contains("GET_SAMPLE+W+D+F", unit.Received)
                 ' A unit that stops answering is reset and searched for again.
                 unit.BootUntil = DateTime.MaxValue
                 Assert.True(WaitFor(Function() main.ToolStripStatusLabel1.Text = App.Resources.MonitEMSearching, 20), main.ToolStripStatusLabel1.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub LiveValuesOfBothProbesOfADoubleProbe()
        Dim port As Integer
        ' A double-probe unit with a relay. Each probe's band label and the relay-state caption
        ' are checked.
        StartUnit(port, "--probe", "double", "--relay")
        OnUi(Sub()
                 Dim main = ConnectedMain(port)
                 Assert.True(WaitFor(Function() main.LabelElectricFieldValueTotal.Text <> "" And main.LabelMagneticFieldValueTotal.Text <> ""))
                 Assert.Equal("100kHz-3GHz", main.LabelProbe1.Text)
                 Assert.Equal("300kHz-60MHz", main.LabelProbe2.Text)
                 Assert.Equal(App.Resources.Relay_state_colon, main.LabelDoorRelayState.Text)
             End Sub)
    End Sub
End Class
