''' <summary>
''' Loads the stored Ethernet port settings into the form, keeps the parameter group enabled only
''' while the activation box is checked, and limits typing in the port box to digits and backspace.
''' OK writes all three control values back, saves them and closes with an OK result, while Cancel
''' closes without writing anything.
''' </summary>
Public Class DialogEthernetPort

    ' Baudrate option
    Public Enum baudrate As Int32
        b_9600 = 3
        b_19200 = 5
        b_38400 = 7
        b_57600 = 9
        b_115200 = 10
    End Enum

    Public Enum serialMode As Integer
        rs232 = 0
        rs485_half = 1
        rs485_full = 2
    End Enum

    ' Define OK_Button Action 
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        My.Settings.portEthernetActivated = CheckBoxSerial.Checked
        My.Settings.portEthernetPort = TextBoxPortNumber.Text
        My.Settings.portEthernetIP = TextBoxIP.Text

        ' Without Save the changed values last only for this run of the program.
        My.Settings.Save()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ' Define Cancel_Button Action 
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DialogEthernetPort_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CheckBoxSerial.Checked = My.Settings.portEthernetActivated
        ' Setting Checked to its current value raises no CheckedChanged, so the handler is called.
        CheckBoxSerial_CheckedChanged(Nothing, Nothing)
        TextBoxPortNumber.Text = My.Settings.portEthernetPort
        TextBoxIP.Text = My.Settings.portEthernetIP
    End Sub

    Private Sub TextBoxPortNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxPortNumber.KeyPress
        ' Backspace (code 8) always passes so the user can delete, and any other key outside '0'
        ' to '9' (codes 48 to 57) is dropped by setting Handled.
        If Asc(e.KeyChar) <> 8 Then
            If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub CheckBoxSerial_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxSerial.CheckedChanged
        ' Unchecking only disables the group, so its values stay and OK still saves them.
        GroupBoxParameter.Enabled = CheckBoxSerial.Checked
    End Sub

End Class
