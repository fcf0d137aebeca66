''' <summary>
''' Dialog that reads the device's output line by line in MapEM mode, decodes GGA sentences into the
''' shared MyGpsPosition, shows the fix in text boxes and on a map page, and can then write it to
''' the device as a log command. The launch button has two roles: while the latitude is still zero
''' it starts the search loop, and once a fix is found it saves. Exit sets stopMapem, which the loop
''' checks after each GGA line, and the device is put back into Setup mode when the loop ends.
''' </summary>
Public Class GPSPosition

    Public Structure Position
        Dim gpsok As Integer
        Dim eas As Double
        Dim nor As Double
        Dim als As Double
        Dim lat As Double
        Dim lon As Double
        Dim precision As Double
    End Structure

    Dim MyGpsPosition As Position

    Private Sub ButtonLaunch_Click(sender As Object, e As EventArgs) Handles ButtonLaunch.Click
        ButtonLaunch.Enabled = False
        ' A latitude of zero is read as "no fix yet", so a real position exactly on the equator
        ' would also start a new search.
        If MyGpsPosition.lat = 0 Then 'Find Postion
            LaunchGPSFinding()

        Else 'Save Position
            If MsgBox("Are you sure?", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                ' For example, lat 45.1234567, lon -1.5 and als 12.3 give
                ' "WRITE_LOG+GPS,45.1234567,-1.5000000,12.3". Only a result of OK counts as saved.
                If Main._monitEM.writeCommand("WRITE_LOG+GPS," & MyGpsPosition.lat.ToString("0.0000000") & "," & MyGpsPosition.lon.ToString("0.0000000") & "," & MyGpsPosition.als.ToString("0.0"), 1000, "", False, "", True) = monitEM.responseValue.OK Then
                    MsgBox("GPS position has been saved to the MoniteM", MsgBoxStyle.Information)
                    ' Reusing the exit handler raises stopMapem and closes the dialog with OK.
                    ButtonExit_Click(Nothing, Nothing)
                Else
                    MsgBox("GPS position has not been saved to the MoniteM. Please try again.", MsgBoxStyle.Information)
                End If
            End If
        End If
        ButtonLaunch.Enabled = False
    End Sub

    Public Sub LaunchGPSFinding()
        Dim tmps As String
        Dim index As Integer
        Dim indexb As Integer

        Dim dots As String = "."
        Dim quality As String = ""
        Dim satellites As Integer
        Dim altitudeUnit As String = ""
        Dim geoidSeparation As Double
        Dim geoidSeparationUnit As String = ""
        Dim lat1 As Double
        Dim NS As String = ""
        Dim lon1 As Double
        Dim WO As String = ""
        Dim checksumOK As Boolean
        Dim utcTime As String = ""
        ' The stop flag is cleared first, so an earlier exit does not end this loop at once.
        Main._monitEM.stopMapem = False
        ' Buffered output is discarded, so the loop starts from fresh lines.
        Main._monitEM.port.ReadExisting()
        Main._monitEM.workingMode = monitEM.mode.Mapem
        TextBoxMapem.Text = "MapEM mode launch" & Environment.NewLine
        While True
            Main.wait(100)
            Try
                tmps = Main._monitEM.port.ReadLine()
            Catch ex As Exception
                MsgBox("Error with connection. Please restart MonitEM")
                Exit While
            End Try

            TextBoxMapem.AppendText(tmps)
            index = tmps.IndexOf("$GPGGA")
            indexb = tmps.IndexOf("$GPGSA")
            If index <> -1 Then
                ' The GGA sentence is cut just before the $GPGSA sentence on the same line,
                ' dropping one character. For example, GGA at 0 and GSA at 70 give a 69-character
                ' sentence.
                GPS.decodeGGA(tmps.Substring(index, indexb - index - 1), utcTime, lat1, NS, lon1, WO, quality, satellites, MyGpsPosition.precision, MyGpsPosition.als, altitudeUnit, geoidSeparation, geoidSeparationUnit, checksumOK)
                MyGpsPosition.als = Math.Round(MyGpsPosition.als, 2)
                ' Southern and western positions are stored as negative values. A sentence the
                ' decoder rejects leaves the last values, which keep their sign.
                If NS = "S" Then
                    lat1 = -Math.Abs(lat1)
                End If
                If WO = "W" Then
                    lon1 = -Math.Abs(lon1)
                End If
                MyGpsPosition.lat = lat1
                MyGpsPosition.lon = lon1

                If MyGpsPosition.lat <> 0 Then
                    TextBoxLatitude.Text = MyGpsPosition.lat.ToString("0.0000000")
                    TextBoxLongitude.Text = MyGpsPosition.lon.ToString("0.0000000")
                    TextBoxHeigth.Text = MyGpsPosition.als.ToString("0.00")
                    ' Arguments go to the page's codeLocation function in this order: longitude,
                    ' latitude, 17, True.
                    Dim data(3)
                    data(0) = MyGpsPosition.lon
                    data(1) = MyGpsPosition.lat
                    data(2) = 17
                    data(3) = True

                    If webBrowserMeasurementInformation.Document IsNot Nothing Then webBrowserMeasurementInformation.Document.InvokeScript("codeLocation", data)
                    ButtonLaunch.Text = "Save position in MonitEM"
                    ButtonLaunch.Enabled = True
                Else
                    ButtonLaunch.Text = "GPS searching for a fix" & dots
                    ' The suffix grows from one to six dots and then starts again at one.
                    If dots.Length > 5 Then
                        dots = "."
                    Else
                        dots = dots & "."
                    End If
                End If

                TextBoxMapem.AppendText(vbNewLine & "GPS:" & MyGpsPosition.lat.ToString() & ";" & MyGpsPosition.lon.ToString() & ";" & MyGpsPosition.als.ToString() & vbNewLine)
                ' The stop flag is only checked after a GGA line, so an exit takes effect when the
                ' next such sentence arrives.
                If Main._monitEM.stopMapem Then
                    Exit While
                End If
            End If
        End While
        Main._monitEM.workingMode = monitEM.mode.Setup
    End Sub

    Private Sub ButtonExit_Click(sender As Object, e As EventArgs) Handles ButtonExit.Click
        Main._monitEM.stopMapem = True
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub GPSPosition_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        webBrowserMeasurementInformation.DocumentText = My.Resources.GoogleMap
        ' This exposes the form to the script in the loaded page.
        webBrowserMeasurementInformation.ObjectForScripting = Me
    End Sub

    Private Sub Buttontest_Click(sender As Object, e As EventArgs)
        ' Sends the typed coordinates to codeLocation in the same order as the search loop, with
        ' 15 in the third slot.
        Dim data(3)
        data(0) = CDbl(TextBoxLongitude.Text)
        data(1) = CDbl(TextBoxLatitude.Text)
        data(2) = 15
        data(3) = True
        If webBrowserMeasurementInformation.Document IsNot Nothing Then webBrowserMeasurementInformation.Document.InvokeScript("codeLocation", data)
    End Sub

End Class
