Imports System.IO
Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>Jobs 12 to 14: debug tools, temporal graph, interface.</summary>
<Collection("ui")>
Public Class DebugAndInterfaceTests

    <Fact>
    Public Sub DebugModeShowsMillivoltsRangesLimitsAndOffsets()
        Dim port As Integer
        Dim unit = StartUnit(port, "--probe", "eh")
        OnUi(Sub()
                 Dim main = ConnectedMain(port)
                 ' PressKeys calls the protected OnKeyDown directly, so the form's KeyDown sees
                 ' Ctrl+Alt+D without focus or a real keyboard. Debug mode then widens Main to
                 ' 1000 pixels and fills both logs.
                 PressKeys(main, Keys.Control Or Keys.Alt Or Keys.D)
                 Assert.Equal(1000, main.Width)
                 Assert.True(WaitFor(Function() main.TextBoxLog.Text.Contains("X_mV: ") And main.TextBoxLog2.Text.Contains("X_noise_mV: 0.011")))
                 main.Button1.PerformClick()
                 ' Any SAMPLE_CHANNEL command ending in ",1" passes; the channel number itself is
                 ' not checked.
                 Assert.True(WaitFor(Function() unit.Received.Any(Function(c) c.StartsWith("SAMPLE_CHANNEL+") And c.EndsWith(",1"))))
                 main.Button4.PerformClick()
                 ' unit.Config holds the unit's stored settings, and Button4 must have written 2
                 ' to LIMIT_WP50.
                 Assert.True(WaitFor(Function() unit.Config("LIMIT_WP50") = "2"))
                 ' With the comma separator set, the offset table uses decimal commas, as the
                 ' expected row "0,11 0,12 …" shows.
                 main.CheckBoxComaSeparator.Checked = True
                 main.ButtonOffset.PerformClick()
                 Assert.True(WaitFor(Function() main.TextBoxOffset.Text.Contains("Noise:")))
                 Dim rows = main.TextBoxOffset.Lines.Where(Function(l) l <> "").ToArray
                 ' Blank lines are dropped first, so the table must have exactly 28 non-empty
                 ' lines. rows(1), the second line, holds five tab-separated values.
                 Assert.Equal(28, rows.Length)
                 Assert.Equal("0,11" & vbTab & "0,12" & vbTab & "0,13" & vbTab & "0,14" & vbTab & "0,15", rows(1))
             End Sub)
    End Sub

    <Fact>
    Public Sub DebugWindowShowsTheLogAndSendsManualCommands()
        Dim port As Integer
        ' The serial 4711 given to the unit is the same one typed into the multi-slave field
        ' below.
        Dim unit = StartUnit(port, "--serial", "4711")
        OnUi(Sub()
                 Dim main = ConnectedMain(port)
                 PressKeys(main, Keys.Control Or Keys.Alt Or Keys.D)
                 ' These strings capture the debug window's text at three points: on opening,
                 ' after INFO+P, and after the multi-slave DEBUG+Y.
                 Dim shown As String = "", answered As String = "", framed As String = ""
                 ' These steps run while the log window is open, and they close it at the end.
                 WhenShown(Of log)(Sub(window)
                                       shown = window.TextBox1.Text
                                       window.Textcommand.Text = "INFO+P"
                                       window.Button2.PerformClick()
                                       answered = window.TextBox1.Text
                                       ' Clearing Received here lets the assertion below prove
                                       ' that DEBUG+Y was the only command sent with multi-slave
                                       ' on.
                                       unit.Received.Clear()
                                       window.CheckBoxMultislave.Checked = True
                                       window.TextBoxSerial.Text = "4711"
                                       window.Textcommand.Text = "DEBUG+Y"
                                       window.Button2.PerformClick()
                                       framed = window.TextBox1.Text
                                       window.Close()
                                   End Sub)
                 main.DebugToolStripMenuItem.PerformClick()
                 Assert.Contains("Send INFO+S", shown)
                 ' Only the text added after opening is searched, so SOC,80% has to come from the
                 ' INFO+P answer.
                 Assert.Contains("SOC,80%", answered.Substring(shown.Length))
                 ' The window must end with the command and the unit's OK reply, each followed by
                 ' CRLF.
                 Assert.EndsWith("DEBUG+Y" & vbCrLf & "OK" & vbCrLf, framed)
                 Assert.Equal({"DEBUG+Y"}, unit.Received)
                 ' The timer-offline item toggles Timer1. The first click stops it and relabels
                 ' the item, and the second starts it again.
                 main.TimerOfflineToolStripMenuItem.PerformClick()
                 Assert.False(main.Timer1.Enabled)
                 Assert.Equal(App.Resources.TimerOffline, main.TimerOfflineToolStripMenuItem.Text)
                 main.TimerOfflineToolStripMenuItem.PerformClick()
                 Assert.True(main.Timer1.Enabled)
             End Sub)
    End Sub

    <Fact>
    Public Sub SessionLogIsSavedEncryptedAndDecriptedBack()
        Dim port As Integer
        StartUnit(port)
        ' A fresh GUID-named folder under the temp path keeps runs from reading each other's
        ' files.
        Dim folder = Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Dim saved = Path.Combine(folder, "session_crypt.txt")
        OnUi(Sub()
                 Dim main = ConnectedMain(port)
                 PressKeys(main, Keys.Control Or Keys.Alt Or Keys.D)
                 ' ChooseFile answers the next file dialog with this path, so it is armed before
                 ' the click that opens the dialog.
                 ChooseFile(saved)
                 main.SaveLogToolStripMenuItem.PerformClick()
                 Assert.True(WaitFor(Function() File.Exists(saved)))
                 Assert.DoesNotContain("INFO+S", File.ReadAllText(saved))
                 ChooseFile(saved)
                 main.DecriptFileToolStripMenuItem.PerformClick()
                 Dim plain = Path.Combine(folder, "session_crypt_decripted.txt")
                 Assert.True(WaitFor(Function() File.Exists(plain)))
                 ' The decrypted text must be the start of the in-memory log, which may have grown
                 ' since the save.
                 Assert.StartsWith(File.ReadAllText(plain), main._monitEM.log)
                 Assert.Contains("Send INFO+S", File.ReadAllText(plain))
             End Sub)
    End Sub

    <Fact>
    Public Sub EncryptionRoundTripKeepsTheWholeText()
        Dim folder = Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        ' 200 lines plus a line with a non-ASCII character must come back unchanged through
        ' EncryptString and DecryptFile.
        Dim text = String.Join(vbCrLf, Enumerable.Range(1, 200).Select(Function(i) "Send GET_SAMPLE " & i)) & vbCrLf & "TEMP,23.4ºC"
        EncryptString(text, Path.Combine(folder, "a"))
        DecryptFile(Path.Combine(folder, "a"), Path.Combine(folder, "b"))
        Assert.Equal(text, File.ReadAllText(Path.Combine(folder, "b")))
        ' Bytes that are no text in the reader's encoding come back as they were.
        Dim bytes As Byte() = {&H32, &H33, &HBA, &H43}
        File.WriteAllBytes(Path.Combine(folder, "c"), bytes)
        ' EncryptFile works on the raw bytes here, and the round trip must keep every byte.
        EncryptFile(Path.Combine(folder, "c"), Path.Combine(folder, "d"))
        DecryptFile(Path.Combine(folder, "d"), Path.Combine(folder, "e"))
        Assert.Equal(bytes, File.ReadAllBytes(Path.Combine(folder, "e")))
    End Sub

    <Fact>
    Public Sub TemporalGraphPlotsTheSamplesAndZooms()
        Dim port As Integer
        StartUnit(port)
        OnUi(Sub()
                 Dim main = ConnectedMain(port)
                 Dim legends As String() = {}, counts As Integer() = {}, zoomShown As Boolean, zoomAfterReset As Boolean
                 WhenShown(Of FormLiveView)(Sub(view)
                                                ' The result of this wait is ignored, and the point
                                                ' counts are checked afterwards instead.
                                                WaitFor(Function() view.Chart1.Series(0).Points.Count >= 3)
                                                legends = view.Chart1.Series.Select(Function(s) s.LegendText).ToArray
                                                counts = view.Chart1.Series.Select(Function(s) s.Points.Count).ToArray
                                                Dim hidden = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                                                ' Each entry names a protected mouse handler and an
                                                ' X position. Down at 200, then move and up at 500,
                                                ' make a left-button drag at Y 200.
                                                For Each move In {"OnMouseDown:200", "OnMouseMove:500", "OnMouseUp:500"}
                                                    Dim p = move.Split(":"c)
                                                    view.Chart1.GetType.GetMethod(p(0), hidden).Invoke(view.Chart1, {New MouseEventArgs(MouseButtons.Left, 1, CInt(p(1)), 200, 0)})
                                                Next
                                                ' The reset button's visibility before and after its
                                                ' click shows whether the drag zoomed and whether
                                                ' the reset undid it.
                                                zoomShown = view.buttonResetZoom.Visible
                                                view.buttonResetZoom.PerformClick()
                                                zoomAfterReset = view.buttonResetZoom.Visible
                                                view.Close()
                                            End Sub)
                 main.ButtonTemporalGraph.PerformClick()
                 Assert.Equal({"Instant RMS field", "6min average", "Max Fast RMS field"}, legends)
                 Assert.True(counts.All(Function(c) c >= 3))
                 Assert.True(zoomShown)
                 Assert.False(zoomAfterReset)
             End Sub)
    End Sub

    <Fact>
    Public Sub GraphKeepsItsLastPointsAndARunningMeanWhenTheUnitSendsNoAverage()
        Dim port As Integer
        StartUnit(port)
        OnUi(Sub()
                 Dim main = ConnectedMain(port)
                 ' With Timer1 stopped, only the points added directly below reach the chart.
                 main.Timer1.Stop()
                 ' The 360-sample window is the length of the running mean and also the cap on
                 ' each series' point count.
                 Dim view As New FormLiveView With {.WindowAverageSize = New MonitEMListBoxItem("6min", 360)}
                 view.Show()
                 ' With no average passed, series 1 gets a running mean: after 2 and 4 it is
                 ' (2+4)/2 = 3.
                 view.chartAddTemporalPoint(2)
                 view.chartAddTemporalPoint(4)
                 Assert.Equal(3, view.Chart1.Series(1).Points.Last.YValues(0))
                 ' An average that is passed, 7, is plotted as it is.
                 view.chartAddTemporalPoint(5, 7)
                 Assert.Equal(7, view.Chart1.Series(1).Points.Last.YValues(0))
                 For i = 1 To 400
                     ' Double.MinValue as the average gets the running mean again. The third
                     ' argument is the value for series 2.
                     view.chartAddTemporalPoint(1, Double.MinValue, 1)
                 Next
                 ' 3 + 400 = 403 points were added, so the oldest ones must have been dropped to
                 ' hold each series at 360.
                 Assert.Equal(360, view.Chart1.Series(0).Points.Count)
                 Assert.Equal(360, view.Chart1.Series(1).Points.Count)
                 Assert.Equal(360, view.Chart1.Series(2).Points.Count)
                 ' The points that left the window left the running sum too: the last 360 are all 1.
                 Assert.Equal(1, view.Chart1.Series(1).Points.Last.YValues(0), 6)
             End Sub)
    End Sub

    <Fact>
    Public Sub InterfaceModesLanguageAndAbout()
        OnUi(Sub()
                 Dim main = OpenMain()
                 ' Normal hides the tools and the IP path. Advanced asks with a warning and takes
                 ' effect only on OK.
                 main.NormalToolStripMenuItem.PerformClick()
                 Assert.False(main.ToolsToolStripMenuItem.Visible)
                 Assert.False(main.IP_PATH.Visible)
                 Dim said As New List(Of String)
                 Dim answers = AnswerMessages(DialogResult.Cancel, said)
                 main.AdvancedToolStripMenuItem.PerformClick()
                 Assert.False(main.AdvancedToolStripMenuItem.Checked)
                 ' The Cancel answerer is stopped first, so it cannot answer the second warning in
                 ' place of the OK one.
                 answers.Stop()
                 AnswerMessages(DialogResult.OK, said)
                 main.AdvancedToolStripMenuItem.PerformClick()
                 Assert.True(main.ToolsToolStripMenuItem.Visible)
                 Assert.True(main.AdvancedToolStripMenuItem.Checked)
                 ' Index 1 of the language box is saved as tr-TR and brings up a restart message.
                 main.ToolStripComboBox1.SelectedIndex = 1
                 Assert.Equal("tr-TR", App.Settings.language)
                 ' The two Advanced warnings come first, then the restart request, in that order.
                 Assert.Equal({App.Resources.warningAdvanced, App.Resources.warningAdvanced, App.Resources.PleaseRestart}, said)
                 ' Reset so the language does not carry into later tests.
                 App.Settings.language = "en"
                 Dim about As String = ""
                 WhenShown(Of AboutBox1)(Sub(box)
                                             about = box.LabelProductName.Text & " " & box.LabelVersion.Text
                                             box.OKButton.PerformClick()
                                         End Sub)
                 ' ToolStripMenuItem2 opens the about box, whose name and version labels are read
                 ' inside it before it is closed.
                 main.ToolStripMenuItem2.PerformClick()
                 Assert.Equal("monitEM Version 1.0.0.0", about)
             End Sub)
    End Sub
End Class
