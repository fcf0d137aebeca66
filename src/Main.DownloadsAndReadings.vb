' Lets the user save data, mapping and log records from the connected station (_monitEM) to text
' files, and refreshes the temperature, door or relay, and battery readouts on the form. The three
' save methods follow the same path. They show a save dialog and put the station in Setup mode.
' They ask for a record count, then fetch records one by one by 1-based index, always passing the
' total back. For data and mapping records, the first record decides whether anything is written
' and triggers a header that replaces the chosen file. The header is built from the shared
' _monitEM, monitEMprobe and monitEMprobe2 objects.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cancelling the dialog returns without touching the station. Any other result switches to
    ''' Setup mode before the download starts.
    ''' </summary>
    Private Sub SaveData()
        Dim sfdSauver As New SaveFileDialog
        With sfdSauver
            .Title = My.Resources.SaveFile
            ' Suggested name is the serial plus a minute-resolution timestamp, so two saves in the
            ' same minute propose the same name.
            .FileName = "monitEM_Data_" & _monitEM.getSerial & "_" & Now.ToString("yyyyMMddHHmm")
            .DefaultExt = ".txt"
            .Filter = "(*.txt)|*.txt"
        End With

        If sfdSauver.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            _monitEM.workingMode = monitEM.mode.Setup
            ToolStripStatusLabel1.Text = My.Resources.DownloadingData
            Dim path As String = sfdSauver.FileName
            Dim ligneSave As String
            ' The count comes back as text and is converted to a number where the loop bound
            ' subtracts one. A count of 0 skips the loop, so no file is written, yet the status
            ' still ends as downloaded.
            Dim nbFiles As String = _monitEM.getListData
            For i As Integer = 0 To nbFiles - 1
                ' Indexes run from 1. For a count of "3", the calls are getData(1,"3"),
                ' getData(2,"3") and getData(3,"3").
                ligneSave = _monitEM.getData((i + 1), nbFiles)
                If (i = 0) Then
                    ' An empty first record means nothing to save. The method leaves before any
                    ' write, so a file picked in the dialog keeps its old contents and the station
                    ' stays in Setup mode.
                    If (ligneSave = "") Then
                        MsgBox(My.Resources.NoDataToDownload, MsgBoxStyle.OkOnly, My.Resources.information)
                        ToolStripStatusLabel1.Text = My.Resources.NoDataDownloaded
                        Exit Sub
                    End If
                    Dim fileHeader As String
                    ' Lab stations get a different title line. The rest of the header is built the
                    ' same way.
                    If Not _monitEM.IsMonitEMLab Then
                        fileHeader = My.Resources.BravevikMonitEMData & Environment.NewLine
                    Else
                        fileHeader = My.Resources.BravevikMonitEMLabData & Environment.NewLine
                    End If
                    fileHeader = fileHeader & My.Resources._Date & " " & Now.ToString & Environment.NewLine
                    fileHeader = fileHeader & My.Resources.MonitEMSerial & " " & _monitEM.getSerial & Environment.NewLine
                    If _monitEM.type <> monitEM.typeMonitEMSmall Then ' integrated probe (1)
                        fileHeader = fileHeader & My.Resources.ProbeSerial & " " & _monitEM.probeName & Environment.NewLine
                    Else
                        fileHeader = fileHeader & My.Resources.ProbeIntegrated & Environment.NewLine
                    End If
                    fileHeader = fileHeader & My.Resources.probeType & ": " & monitEMprobe.typeName & Environment.NewLine
                    fileHeader = fileHeader & My.Resources.Frequencies & ": " & monitEMprobe.frequencies & Environment.NewLine
                    ' For this probe the units line becomes a blank line, because the column line
                    ' below spells out units per limit value instead.
                    If monitEMprobe.type = probeMonitEM.WP50 Then ' E+H (5)
                        fileHeader = fileHeader & Environment.NewLine
                    Else
                        fileHeader = fileHeader & My.Resources.Units & " " & monitEMprobe.units & Environment.NewLine
                    End If
                    ' Dual-probe stations list the second probe's frequencies and units, and get
                    ' one value column per probe.
                    If _monitEM.isDobleProbe Then
                        fileHeader = fileHeader & My.Resources.Frequencies & "2: " & monitEMprobe2.frequencies & Environment.NewLine
                        fileHeader = fileHeader & My.Resources.Units & "2: " & monitEMprobe2.units & Environment.NewLine
                        ' Firmware 2.28 or later adds the instantaneous-max columns to the header.
                        ' Older firmware lists only the averaged maxima.
                        If _monitEM.firmwareNumerique >= 2.28 Then
                            fileHeader = fileHeader & My.Resources._Date & "," & My.Resources._Time & "," & My.Resources.Value & " probe1 avg max," & My.Resources.Value & "probe2 avg max," & My.Resources.Value & "probe1 inst max," & My.Resources.Value & "probe2 inst max"
                        Else
                            fileHeader = fileHeader & My.Resources._Date & "," & My.Resources._Time & "," & My.Resources.Value & "probe1 avg max," & My.Resources.Value & "probe2 avg max"
                        End If
                    Else 'without doble probe
                        If monitEMprobe.type = probeMonitEM.WP50 Then
                            If _monitEM.firmwareNumerique >= 2.28 Then
                                fileHeader = fileHeader & My.Resources._Date & "," & My.Resources._Time & "," & My.Resources.Value & " E avg max," & My.Resources.Value & " H avg max," & My.Resources.Value & " E inst max," & My.Resources.Value & " H inst max, Limit  0=workers (units in %) 1=public (units in %)   2=none (units in V/m and uT)"
                            Else
                                fileHeader = fileHeader & My.Resources._Date & "," & My.Resources._Time & "," & My.Resources.Value & " E," & My.Resources.Value & " H, Limit  0=workers (units in %) 1=public (units in %)   2=none (units in V/m and uT)"
                            End If
                        Else 'other probes
                            If _monitEM.firmwareNumerique >= 2.28 Then
                                ' The fast RMS column is named only when the station flag and the
                                ' probe feature are both set.
                                If _monitEM.MaxFastRMS And _monitEM.probe.hasMaxFastFeature Then
                                    fileHeader = fileHeader & My.Resources._Date & "," & My.Resources._Time & "," & My.Resources.MaxAvg & "," & My.Resources.MaxInstant & "," & My.Resources.MaxFastRMS
                                Else
                                    fileHeader = fileHeader & My.Resources._Date & "," & My.Resources._Time & "," & My.Resources.MaxAvg & "," & My.Resources.MaxInstant
                                End If
                            Else
                                fileHeader = fileHeader & My.Resources._Date & "," & My.Resources._Time & "," & My.Resources.MaxAvg
                            End If
                        End If
                    End If
                    ' Ends the column line so that the first record starts on its own line.
                    fileHeader = fileHeader & Environment.NewLine
                    ' The header replaces a file picked in the dialog; the records go after it.
                    System.IO.File.WriteAllText(path, fileHeader)
                End If
                ' No separator is added here, so records are joined in the file exactly as the
                ' station returns them.
                System.IO.File.AppendAllText(path, ligneSave)
            Next i

            ' Reached only when the loop ran to the end, not on the empty-data exit above.
            ToolStripStatusLabel2.Text = ""
            ToolStripStatusLabel1.Text = My.Resources.DataDownloaded
            ' Lets the form process pending messages so the new status texts are painted before
            ' control returns.
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Same flow as SaveData, but it reads mapping records through getListMapem and getMapem and
    ''' writes its own header.
    ''' </summary>
    Private Sub SaveMapem()
        Dim sfdSauvMapem As New SaveFileDialog
        With sfdSauvMapem
            .Title = My.Resources.SaveFile
            .FileName = "monitEM_Mapem_" & _monitEM.getSerial & "_" & Now.ToString("yyyyMMddHHmm")
            .DefaultExt = ".txt"
            .Filter = "(*.txt)|*.txt"
        End With

        If sfdSauvMapem.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            _monitEM.workingMode = monitEM.mode.Setup
            ToolStripStatusLabel1.Text = My.Resources.DownloadingData
            Dim path As String = sfdSauvMapem.FileName
            Dim ligneSave As String
            Dim nbFiles As String = _monitEM.getListMapem()
            For i As Integer = 0 To nbFiles - 1
                ligneSave = _monitEM.getMapem((i + 1), nbFiles)
                If (i = 0) Then
                    If (ligneSave = "") Then
                        MsgBox(My.Resources.NoDataToDownload, MsgBoxStyle.OkOnly, My.Resources.information)
                        ToolStripStatusLabel1.Text = My.Resources.NoDataDownloaded
                        Exit Sub
                    End If
                    Dim fileHeader As String
                    ' Unlike SaveData, the title line here never changes for lab stations. There
                    ' is no probe type line, and the units line is written for every probe type.
                    fileHeader = My.Resources.BravevikMonitEMData & Environment.NewLine
                    fileHeader = fileHeader & My.Resources._Date & " " & Now.ToString & Environment.NewLine
                    fileHeader = fileHeader & My.Resources.MonitEMSerial & " " & _monitEM.getSerial & Environment.NewLine
                    If _monitEM.type <> monitEM.typeMonitEMSmall Then ' integrated probe (1)
                        fileHeader = fileHeader & My.Resources.ProbeSerial & " " & _monitEM.probeName & Environment.NewLine
                    Else
                        fileHeader = fileHeader & My.Resources.ProbeIntegrated & Environment.NewLine
                    End If
                    fileHeader = fileHeader & My.Resources.Frequencies & ": " & monitEMprobe.frequencies & Environment.NewLine
                    fileHeader = fileHeader & My.Resources.Units & " " & monitEMprobe.units & Environment.NewLine
                    ' A second value column is named for dual-probe stations and for this probe
                    ' type. Only dual-probe stations also get the second frequencies and units
                    ' lines.
                    If _monitEM.isDobleProbe Or monitEMprobe.type = probeMonitEM.WP50 Then ' 2 probes
                        If _monitEM.isDobleProbe Then
                            fileHeader = fileHeader & My.Resources.Frequencies & "2: " & monitEMprobe2.frequencies & Environment.NewLine
                            fileHeader = fileHeader & My.Resources.Units & "2: " & monitEMprobe2.units & Environment.NewLine
                        End If
                        ' After the value columns, the header names the fields of the NMEA GPGGA
                        ' and GPGSA sentences in order.
                        fileHeader = fileHeader & My.Resources._Date & "," & My.Resources._Time & "," & My.Resources.Value & "," & My.Resources.Value & "2," & "GPGGA,gps_time,lat,N/S,lon,E/O,fix,number_satellites,diution,height,M,geoid_height,M,,*CRC,GPGSA,A,3D_fix,PRN,PRN,PRN,PRN,PRN,PRN,PRN,PRN,PRN,PRN,PRN,PRN,PDOP,HDOP,VDOP*CRC"
                    Else 'without doble probe
                        fileHeader = fileHeader & My.Resources._Date & "," & My.Resources._Time & "," & My.Resources.Value & "," & "GPGGA,gps_time,lat,N/S,lon,E/O,fix,number_satellites,diution,height,M,geoid_height,M,,*CRC,GPGSA,A,3D_fix,PRN,PRN,PRN,PRN,PRN,PRN,PRN,PRN,PRN,PRN,PRN,PRN,PDOP,HDOP,VDOP*CRC"
                    End If
                    fileHeader = fileHeader & Environment.NewLine

                    System.IO.File.WriteAllText(path, fileHeader)
                End If

                ' As in SaveData, records are appended exactly as returned, with nothing added
                ' between them.
                System.IO.File.AppendAllText(path, ligneSave)
            Next i

            ToolStripStatusLabel2.Text = ""
            ToolStripStatusLabel1.Text = My.Resources.DataDownloaded
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Downloads log entries with no header and no empty check. Whatever the station returns, even
    ''' empty text, is written.
    ''' </summary>
    Private Sub SaveLog()
        Dim sfdSauvLog As New SaveFileDialog
        With sfdSauvLog
            .Title = My.Resources.SaveFile
            .FileName = "monitEM_Log_" & _monitEM.getSerial & "_" & Now.ToString("yyyyMMddHHmm")
            .DefaultExt = ".txt"
            .Filter = "(*.txt)|*.txt"
        End With

        If sfdSauvLog.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            _monitEM.workingMode = monitEM.mode.Setup
            ToolStripStatusLabel1.Text = My.Resources.DownloadingLog
            Dim path As String = sfdSauvLog.FileName
            ' With a count of 0 the loop never runs, so no file is created, and the status still
            ' reports the log as downloaded.
            Dim nbFiles As String = _monitEM.getListLog()
            For i As Integer = 0 To nbFiles - 1
                ' The first entry replaces a file picked in the dialog; each next one is appended
                ' as the station returns it.
                If i = 0 Then System.IO.File.WriteAllText(path, "")
                System.IO.File.AppendAllText(path, _monitEM.getLog((i + 1), nbFiles))
            Next i
            ToolStripStatusLabel2.Text = ""
            ToolStripStatusLabel1.Text = My.Resources.LogDownloaded
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Selects the first T_MEMORY item whose Value equals the interval. For items with values 60
    ''' and 300, an interval of 300 selects index 1. With no match, the current selection is left
    ''' unchanged.
    ''' </summary>
    Private Sub selectItemTMEMORY(ByVal loginterval As Integer)
        For i As Integer = 0 To T_MEMORY.Items.Count - 1
            ' Value is read late-bound on each item, so every item must expose a Value member that
            ' can be compared to an Integer.
            If T_MEMORY.Items(i).Value = loginterval Then
                T_MEMORY.SelectedIndex = i
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows the temperature text and hides the label when that text contains "NaN". The humidity
    ''' is appended only when it is not empty.
    ''' </summary>
    Private Sub fillInfoTemperature()

        LabelTemperatureValue.Text = _monitEM.Temperature
        ' The text is still assigned when the label is hidden, so later code reading it sees the
        ' raw temperature string.
        LabelTemperatureValue.Visible = Not _monitEM.Temperature.Contains("NaN")

        If (Not _monitEM.Humidity = "") Then
            ' For example, a temperature of "21.5" and a humidity of "40" give "21.5 , RH: 40".
            LabelTemperatureValue.Text = LabelTemperatureValue.Text & " , RH: " & _monitEM.Humidity
        End If

    End Sub

    ''' <summary>
    ''' A relay, when present, takes the place of the door state in the same two labels.
    ''' </summary>
    Private Sub fillInfoDoorRelay()
        If _monitEM.HasRelay Then
            LabelDoorRelayState.Text = My.Resources.Relay_state_colon
            ' A nonzero relay value shows No_Alarm, and zero shows Alarm.
            If (_monitEM.isRelayActivated <> 0) Then
                LabelDoorRelayStateValue.Text = My.Resources.No_Alarm
            Else
                LabelDoorRelayStateValue.Text = My.Resources.Alarm
            End If
            LabelDoorRelayState.Visible = True
            LabelDoorRelayStateValue.Visible = True
        Else
            LabelDoorRelayState.Text = My.Resources.Door_state_colon
            ' A negative door value hides both labels. Zero shows closed, and any positive value
            ' converts to True and shows opened.
            If (_monitEM.isDoorOpen >= 0) Then
                If _monitEM.isDoorOpen Then
                    LabelDoorRelayStateValue.Text = My.Resources.opened
                Else
                    LabelDoorRelayStateValue.Text = My.Resources.closed
                End If
                LabelDoorRelayState.Visible = True
                LabelDoorRelayStateValue.Visible = True
            Else
                LabelDoorRelayState.Visible = False
                LabelDoorRelayStateValue.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lab stations hide every battery and solar control. Other stations show them and fill the
    ''' battery bar from the supply type.
    ''' </summary>
    Private Sub fillInfoBattery()
        If Not _monitEM.IsMonitEMLab Then
            ProgressBarBattery.Visible = True
            LabelBatterySOC.Visible = True
            LabelBattery.Visible = True
            CheckBoxBatteryAlarm.Visible = True
            ' The battery alarm limit shows only in Advanced and Debug mode, as updateUIMode sets.
            LabelLimitBattery.Visible = mode <> UI.normal
            A_BATTERY.Visible = mode <> UI.normal
            Label_per_battery.Visible = mode <> UI.normal
            LabelPanelSolarValue.Visible = True
            LabelPanelSolar.Visible = True
            ' The DC and USB supplies are external, shown as an empty bar.
            If (_monitEM.supply = monitEM.supplyType.supplyDC) Or (_monitEM.supply = monitEM.supplyType.supplyUSB) Then
                'externe
                ProgressBarBattery.Value = 0
            Else
                ' The value must lie within the bar's Minimum and Maximum, or assigning it throws
                ' an ArgumentOutOfRangeException.
                ProgressBarBattery.Value = _monitEM.getBatteryValue
            End If
        Else
            ' Hides the same controls that the other branch shows, including the Advanced-only
            ' limit controls, whatever the UI mode.
            ProgressBarBattery.Visible = False
            LabelBatterySOC.Visible = False
            LabelBattery.Visible = False
            CheckBoxBatteryAlarm.Visible = False
            LabelLimitBattery.Visible = False
            A_BATTERY.Visible = False
            Label_per_battery.Visible = False
            LabelPanelSolarValue.Visible = False
            LabelPanelSolar.Visible = False
        End If
    End Sub

End Class
