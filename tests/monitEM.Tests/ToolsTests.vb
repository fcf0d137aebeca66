Imports System.IO

''' <summary>Jobs 7 to 11: downloads, GPS position, communication test, firmware update, calibration.</summary>
<Collection("ui")>
Public Class ToolsTests

    ''' <summary>
    ''' Each call makes its own folder, named by a new GUID in "N" form (32 hex digits, no hyphens),
    ''' under the temp path, so no two tests share a path. Only the folder is created; the file is
    ''' written later by the download.
    ''' </summary>
    Private Shared Function TempFile(name As String) As String
        Dim folder = Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Return Path.Combine(folder, name)
    End Function

    ''' <summary>
    ''' A unit with 300 records is downloaded into a file that already holds text. The test then
    ''' compares the header and every record against the unit's two DATA files.
    ''' </summary>
    <Fact>
    Public Sub DownloadDataWritesTheHeaderAndEveryRecord()
        Dim port As Integer
        Dim unit = StartUnit(port, "--records", "300")
        Dim file = TempFile("data.txt")
        ' A file that is there already, overwritten when the dialog asks.
        IO.File.WriteAllText(file, "an older download" & vbCrLf)
        OnUi(Sub()
                 Dim main = ConnectedMain(port)
                 AnswerMessages(DialogResult.OK, New List(Of String))
                 ChooseFile(file)
                 main.ButtonDownloadData.PerformClick()
                 ' The status label reading DataDownloaded is the sign that the download has
                 ' finished. The file is read only after OnUi returns.
                 Assert.True(WaitFor(Function() main.ToolStripStatusLabel1.Text = App.Resources.DataDownloaded, 30))
             End Sub)
        ' The first eight lines form the header. The line starting with "Date " is filtered out,
        ' leaving seven fixed lines. The "Date,Time,..." column line stays because it starts with
        ' "Date," and not "Date ".
        Dim lines = IO.File.ReadAllLines(file)
        Assert.Equal({"monitEM data", "monitEM serial: 12345", "Probe serial: 21WP090123", "Probe type: WPF18",
                      "Frequencies: 300kHz-18GHz", "Units: V/m", "Date,Time,Max average,Max instant,Max fast RMS"},
                     lines.Take(8).Where(Function(l) Not l.StartsWith("Date ")))
        ' Each file is larger than one 5000 character block; every record of both files is there.
        Assert.Equal(unit.Files("DATA")(0) & unit.Files("DATA")(1), String.Join(vbCrLf, lines.Skip(8)) & vbCrLf)
        ' Backed("DATA") must be 2, matching the two DATA files whose joined text is compared just
        ' above.
        Assert.Equal(2, unit.Backed("DATA"))
    End Sub

    ''' <summary>
    ''' One connection does three downloads: the log, a data download with no records, and then a
    ''' MapEM download once the unit's MAPEM_ON setting is Y.
    ''' </summary>
    <Fact>
    Public Sub DownloadLogAndMapEMAndNothingToDownload()
        Dim port As Integer
        Dim unit = StartUnit(port, "--data-files", "1", "--records", "0", "--log-files", "1")
        ' The unit's first LOG and MAPEM files get known text so the saved files can be checked
        ' exactly. The MAPEM record reuses the GPS line with its semicolons turned into commas.
        unit.Files("LOG")(0) = "2026/12/15 08:00:00 power on" & vbCrLf
        unit.Files("MAPEM")(0) = "2026/12/15,08:00:00," & unit.GpsLine.Replace(";", ",")
        Dim log = TempFile("log.txt"), empty = TempFile("none.txt"), mapem = TempFile("mapem.txt")
        ' Both target files start with older text, so the final asserts show that the download
        ' replaced it instead of appending.
        File.WriteAllText(log, "an older log" & vbCrLf)
        File.WriteAllText(mapem, "an older download" & vbCrLf)
        OnUi(Sub()
                 Dim main = ConnectedMain(port)
                 Dim said As New List(Of String)
                 AnswerMessages(DialogResult.OK, said)
                 ChooseFile(log)
                 main.ButtonDownloadLog.PerformClick()
                 Assert.True(WaitFor(Function() main.ToolStripStatusLabel1.Text = App.Resources.LogDownloaded))
                 ' said is cleared so the next assert sees only the message raised by the empty
                 ' data download.
                 said.Clear()
                 ChooseFile(empty)
                 main.ButtonDownloadData.PerformClick()
                 Assert.True(WaitFor(Function() main.ToolStripStatusLabel1.Text = App.Resources.NoDataDownloaded))
                 Assert.Equal({App.Resources.NoDataToDownload}, said)
                 ' After MAPEM_ON is set to Y and the form refreshed, CheckBoxMapEM turns checked.
                 ' The same ButtonDownloadData then produces the MapEM file.
                 unit.Config("MAPEM_ON") = "Y"
                 main.ButtonRefresh.PerformClick()
                 Assert.True(WaitFor(Function() main.CheckBoxMapEM.Checked))
                 ChooseFile(mapem)
                 main.ButtonDownloadData.PerformClick()
                 Assert.True(WaitFor(Function() main.ToolStripStatusLabel1.Text = App.Resources.DataDownloaded))
             End Sub)
        ' The log file holds only the unit's log line, so the older text was overwritten.
        Assert.Equal("2026/12/15 08:00:00 power on" & vbCrLf, File.ReadAllText(log))
        ' When there is nothing to download, no file is created at the chosen path.
        Assert.False(File.Exists(empty))
        ' The MapEM file starts with the header resource and contains the GPGGA column line. It
        ' ends with the unit's record.
        Assert.StartsWith(App.Resources.BravevikMonitEMData, File.ReadAllText(mapem))
        Assert.Contains(",GPGGA,gps_time,lat,N/S,lon,E/O,", File.ReadAllText(mapem))
        Assert.EndsWith(unit.Files("MAPEM")(0), File.ReadAllText(mapem))
    End Sub

    ''' <summary>
    ''' The unit reports -33.25,-70.5,512.3. The dialog's fix is lost and regained before the
    ''' position is saved back to the unit.
    ''' </summary>
    <Fact>
    Public Sub GpsPositionIsDecodedAndSavedToTheUnit()
        Dim port As Integer
        Dim unit = StartUnit(port, "--position", "-33.25,-70.5,512.3")
        OnUi(Sub()
                 Dim main = ConnectedMain(port)
                 Dim said As New List(Of String)
                 Dim shown As String = ""
                 AnswerMessages(DialogResult.OK, said)
                 ' When GPSPosition shows, Launch is clicked once. A 200 ms timer then polls until
                 ' Launch is enabled again before doing anything.
                 WhenShown(Of GPSPosition)(Sub(dialog)
                                               Dim save As New Windows.Forms.Timer With {.Interval = 200}
                                               Dim fixAt = DateTime.MaxValue
                                               ' Disposing the timer when the dialog closes keeps
                                               ' its ticks from touching a closed form.
                                               AddHandler dialog.FormClosed, Sub() save.Dispose()
                                               AddHandler save.Tick, Sub()
                                                                         If Not dialog.ButtonLaunch.Enabled Then Return
                                                                         ' The fix is lost for three seconds (no-fix sentences), then back.
                                                                         If fixAt = DateTime.MaxValue Then fixAt = DateTime.Now : unit.MapemSince = DateTime.Now
                                                                         ' Waiting 4.5 s from the first enabled tick covers
                                                                         ' the three seconds without a fix plus time for
                                                                         ' fixes to return. The text box read next therefore
                                                                         ' holds a recovered position.
                                                                         If DateTime.Now < fixAt.AddSeconds(4.5) Then Return
                                                                         ' The timer is stopped before the second Launch
                                                                         ' click, so a later tick cannot click again.
                                                                         save.Stop()
                                                                         shown = dialog.TextBoxMapem.Text
                                                                         dialog.ButtonLaunch.PerformClick()
                                                                     End Sub
                                               save.Start()
                                               dialog.ButtonLaunch.PerformClick()
                                           End Sub)
                 main.SearchGPSPostionToolStripMenuItem.PerformClick()
                 ' Latitude and longitude are written with seven decimals and altitude with one.
                 ' For example, -33.25 becomes -33.2500000 and 512.3 stays 512.3.
                 Assert.True(WaitFor(Function() unit.Received.Contains("WRITE_LOG+GPS,-33.2500000,-70.5000000,512.3"), 30))
                 Assert.True(WaitFor(Function() unit.Config("CMOD") = "S"))
                 ' Exactly two messages are expected, in order: the confirmation and the notice
                 ' that the position was saved.
                 Assert.Equal({"Are you sure?", "GPS position has been saved to the MoniteM"}, said)
                 ' The south latitude keeps its minus sign in the shown text and never appears as
                 ' 33.25.
                 Assert.Contains("GPS:-33.25;-70.5;", shown)
                 Assert.DoesNotContain("GPS:33.25", shown)
             End Sub)
        ' MODE+M must be among the commands the unit received, checked once OnUi has returned.
        Assert.Contains("MODE+M", unit.Received)
    End Sub

    ''' <summary>Runs the communication test from its dialog and returns what the dialog told.</summary>
    Private Shared Function CommunicationTestLog(main As Main, Optional silentUnit As MonitEMUnit.Unit = Nothing) As String
        ' log stays empty until the dialog handler copies the text box. Waiting for a non-empty
        ' log is how the caller knows the test has ended.
        Dim log As String = ""
        WhenShown(Of Testcommunication)(Sub(dialog)
                                            ' Setting BootUntil to DateTime.MaxValue on the given
                                            ' unit before Button1 is clicked is what makes that
                                            ' unit stay silent during the test.
                                            If silentUnit IsNot Nothing Then silentUnit.BootUntil = DateTime.MaxValue
                                            dialog.Button1.PerformClick()
                                            log = dialog.TextBoxLogCommunication.Text
                                            dialog.OK_Button.PerformClick()
                                        End Sub)
        main.ButtonComunicationTest.PerformClick()
        Assert.True(WaitFor(Function() log <> "", 40))
        Return log
    End Function

    ''' <summary>
    ''' Download is enabled and SIM PIN 1234 is sent over USB to match the unit's --sim-pin. The
    ''' test then checks that every step of the modem trace reaches the dialog's log.
    ''' </summary>
    <Fact>
    Public Sub CommunicationTestReportsEachStepOfTheModemTrace()
        Dim port As Integer
        StartUnit(port, "--register", "/tmp/ttyCOMtest", "--sim-pin", "1234")
        OverUsb(port, Sub(main)
                          main.CheckBoxDownload.Checked = True
                          main.S_PIN.Text = "1234"
                          main.ButtonUpdate.PerformClick()
                          ' MonitEMupdated in the status label confirms the settings were sent
                          ' before the communication test starts.
                          Assert.True(WaitFor(Function() main.ToolStripStatusLabel1.Text = App.Resources.MonitEMupdated))
                          Dim log = CommunicationTestLog(main)
                          ' Each step is only checked for presence in the log, not for its
                          ' position or order.
                          For Each stepText In {App.Resources.modemSwitchON, App.Resources.ModelEqual & "TC63", App.Resources.SIMPINAccepted,
                                                App.Resources.ModemRegistered, App.Resources.CoverageEqual & "+18,99", App.Resources.DataConnectionAccepted,
                                                "100%", App.Resources.DataSentControlCenter, App.Resources.ConterCenterOK, App.Resources.ModemTurnedOff}
                              Assert.Contains(stepText, log)
                          Next
                      End Sub)
    End Sub

    ''' <summary>
    ''' A lab unit with ETH_SOCKET set to N and S_DOWNLOAD set to Y fails the test. Then a unit that
    ''' falls silent fails it as well.
    ''' </summary>
    <Fact>
    Public Sub FailedCommunicationTestOffersToSaveTheSessionLog()
        Dim port As Integer
        Dim unit = StartUnit(port, "--register", "/tmp/ttyCOMtest", "--lab")
        unit.Config("ETH_SOCKET") = "N"
        unit.Config("S_DOWNLOAD") = "Y"
        OverUsb(port, Sub(main)
                          Dim said As New List(Of String)
                          ' Every message box is answered with No and its text recorded in said.
                          AnswerMessages(DialogResult.No, said)
                          Dim log = CommunicationTestLog(main)
                          ' The lab-not-connected error must appear exactly once in the log, not
                          ' repeated for each attempt.
                          Assert.Single(Text.RegularExpressions.Regex.Matches(log, App.Resources.ErrorMonitEMLabisNotConnected))
                          Assert.Single(said)
                          ' The single message is the failure notice, matched by its opening
                          ' words.
                          Assert.StartsWith("Connection has not been succesfull", said(0))
                          ' A unit that falls silent fails the test after 30 s.
                          log = CommunicationTestLog(main, unit)
                          ' With the silent unit, the log holds only the launching line followed
                          ' by one newline.
                          Assert.Equal(App.Resources.launchingCommunication & Environment.NewLine, log)
                          ' The silent run adds exactly one more message, bringing the total to
                          ' two.
                          Assert.Equal(2, said.Count)
                      End Sub)
    End Sub

    ''' <summary>
    ''' The unit starts at firmware 2v30a and reports 2v40a after taking the ROMv2.hex file from the
    ''' application's content folder.
    ''' </summary>
    <Fact>
    Public Sub FirmwareUpdateUploadsChecksAndReconnects()
        Dim port As Integer
        Dim unit = StartUnit(port, "--firmware", "2v30a", "--update-to", "2v40a")
        OnUi(Sub()
                 Dim main = ConnectedMain(port)
                 Dim log As String = ""
                 WhenShown(Of FirmwareUpdate)(Sub(dialog)
                                                  ChooseFile(Path.Combine(App.MyProject.Application.Info.DirectoryPath, "content", "ROMv2.hex"))
                                                  dialog.OK_Button.PerformClick()
                                                  log = dialog.TextBoxLog.Text
                                                  dialog.Close_Button.PerformClick()
                                              End Sub)
                 main.UpdateMonitEMToolStripMenuItem.PerformClick()
                 Assert.Contains(App.Resources.FileChecked, log)
                 Assert.Contains(App.Resources.UpdateDone, log)
                 ' After the dialog closes, the main form shows the new version, 2v40a, read from
                 ' the reconnected unit.
                 Assert.Equal("2v40a", main.LabelFirmware.Text)
             End Sub)
        ' The firmware the unit received must equal the hex file's text character for character.
        Assert.Equal(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "content", "ROMv2.hex")), unit.Firmware.ToString)
    End Sub

    ''' <summary>
    ''' The probe calibration is read, written back unchanged, and then a truncated table is written
    ''' and rejected.
    ''' </summary>
    <Fact>
    Public Sub CalibrationTableIsReadAndWrittenInTheUnitsOrder()
        Dim port As Integer
        Dim unit = StartUnit(port, "--probe", "eh")
        Dim original = unit.Calibration
        OnUi(Sub()
                 Dim main = ConnectedMain(port)
                 PressKeys(main, Keys.Control Or Keys.Alt Or Keys.D)
                 Dim said As New List(Of String)
                 AnswerMessages(DialogResult.OK, said)
                 Dim table As String = ""
                 WhenShown(Of ProbeCalibration)(Sub(dialog)
                                                    table = dialog.TextBoxCalibration.Text
                                                    ' The first write sends the table as read. The
                                                    ' second sends only its first 20 characters.
                                                    dialog.ButtonWrite.PerformClick()
                                                    ' A table short of values is not sent.
                                                    dialog.TextBoxCalibration.Text = table.Substring(0, 20)
                                                    dialog.ButtonWrite.PerformClick()
                                                    dialog.ButtonClose.PerformClick()
                                                End Sub, Function(dialog) dialog.TextBoxCalibration.Text <> "")
                 main.ButtonProbeCalib.PerformClick()
                 ' Two blocks of six rows; the first row holds values 1, 7 and 13 of the unit's list.
                 Dim rows = table.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                 ' Values run down the columns in blocks of six rows. Row 0 holds values 1, 7 and
                 ' 13, so row 1 holds 2, 8 and 14.
                 Assert.Equal(12, rows.Length)
                 Assert.Equal("1.01" & vbTab & "1.07" & vbTab & "1.13", rows(0))
                 ' The success message comes from the full table and the failure message from the
                 ' truncated one, in that order.
                 Assert.Equal({"Calibration has been written to the probe", "Calibration has not been written. Please try again."}, said)
             End Sub)
        ' Writing back the unchanged table leaves the unit's calibration equal to the original,
        ' and the command carried that exact list.
        Assert.Equal(original, unit.Calibration)
        Assert.Contains("WRITE_PROBE_CALIB+" & original, unit.Received)
        ' The same for a fast probe (type 9), whose table is one list.
        unit = StartUnit(port)
        OnUi(Sub()
                 Dim main = ConnectedMain(port)
                 PressKeys(main, Keys.Control Or Keys.Alt Or Keys.D)
                 Dim said As New List(Of String)
                 AnswerMessages(DialogResult.OK, said)
                 WhenShown(Of ProbeCalibration)(Sub(dialog)
                                                    ' A two-value list is written. Only the failure
                                                    ' message appears, and no WRITE_PROBE_CALIB command
                                                    ' reaches the unit.
                                                    dialog.TextBoxCalibration.Text = "1.01" & vbTab & "1.02"
                                                    dialog.ButtonWrite.PerformClick()
                                                    dialog.ButtonClose.PerformClick()
                                                End Sub, Function(dialog) dialog.TextBoxCalibration.Text <> "")
                 main.ButtonProbeCalib.PerformClick()
                 Assert.Equal({"Calibration has not been written. Please try again."}, said)
             End Sub)
        Assert.DoesNotContain(unit.Received, Function(c) c.StartsWith("WRITE_PROBE_CALIB"))
    End Sub
End Class
