Public Class ProbeCalibration

    Private Sub ProbeCalibration_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The table is read from the connected unit each time the dialog is shown.
        TextBoxCalibration.Text = Main._monitEM.getCalibration()
    End Sub

    Private Sub ButtonWrite_Click(sender As Object, e As EventArgs) Handles ButtonWrite.Click
        ButtonWrite.Enabled = False
        ' setCalibration reads rows ended by CRLF, whatever line ends the text box holds.
        If Main._monitEM.setCalibration(TextBoxCalibration.Text.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)) = monitEM.responseValue.OK Then
            MsgBox("Calibration has been written to the probe", MsgBoxStyle.Information)
        Else
            MsgBox("Calibration has not been written. Please try again.", MsgBoxStyle.Critical)
        End If
        ButtonWrite.Enabled = True
    End Sub

    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub

End Class
