''' <summary>
''' Dialog that runs a connection test through Main._monitEM.LaunchServerConnection with its buttons
''' disabled, then re-enables OK. When the test returns False, it asks whether to save a log through
''' Main's save-log menu handler.
''' </summary>
Public Class Testcommunication

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub TextBoxLogCommunication_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxLogCommunication.KeyPress
        ' Marking every key press as handled keeps the log box from being edited by typing.
        e.Handled = True
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        TextBoxLogCommunication.Text = ""
        Button1.Enabled = False
        OK_Button.Enabled = False


        If Main._monitEM.LaunchServerConnection = False Then
            If MsgBox("Connection has not been succesfull. Do you want to save a log in order to send this information to your contact support?", vbYesNo, "Error detected") = vbYes Then
                ' Call save text send by serial port emulator
                Main.SaveLogToolStripMenuItem_Click(sender, e)
            End If
        End If

        OK_Button.Enabled = True

    End Sub

    Private Sub Testcommunication_Load(sender As Object, e As EventArgs) Handles Me.Load
        OK_Button.Enabled = True

    End Sub


End Class
