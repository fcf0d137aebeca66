''' <summary>
''' Edits the serial port settings kept in My.Settings and, while Main._monitEM reports a
''' connection, exchanges baud rate and mode with that unit. On load, a connected unit's rate
''' replaces the stored rate before the controls are filled from the settings. OK checks the port
''' number, saves the settings, then writes the controls' rate and mode to the unit through
''' savePametersToUnit.
''' </summary>
Public Class DialogSerialPort

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' An empty port number blocks saving only while the parameter group is enabled.
        If GroupBoxParameter.Enabled = True And TextBoxPortNumber.Text = "" Then
            MsgBox(My.Resources.SerialPortNumberCannotbeEmpty, MsgBoxStyle.Information)
            Return
        End If

        My.Settings.portSerialActivated = GroupBoxParameter.Enabled
        My.Settings.portNumber = TextBoxPortNumber.Text
        If ComboBoxBaudrate.SelectedItem Is Nothing Then
            My.Settings.portBaudrate = 19200
        Else
            ' SelectedItem holds the item text, so "38400" parses to 38400.
            My.Settings.portBaudrate = Integer.Parse(ComboBoxBaudrate.SelectedItem)
        End If

        My.Settings.Save()
        ' Without a connected unit, only the local settings change.
        If Main._monitEM.isConnected Then savePametersToUnit()

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DialogSerialPort_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        If Main._monitEM.isConnected Then 'get parameters from connected unit
            ' The unit's mode value is used directly as the combo index, matching the 0, 1, 2
            ' order that savePametersToUnit maps back.
            ComboBoxSerialMode.SelectedIndex = Main._monitEM.serialMode
            ' An unlisted code leaves the stored rate unchanged.
            Select Case Main._monitEM.serialBaudrate
                Case baudrate.b_9600
                    My.Settings.portBaudrate = 9600
                Case baudrate.b_19200
                    My.Settings.portBaudrate = 19200
                Case baudrate.b_38400
                    My.Settings.portBaudrate = 38400
                Case baudrate.b_57600
                    My.Settings.portBaudrate = 57600
                Case baudrate.b_115200
                    My.Settings.portBaudrate = 115200
            End Select
            ' Saving here keeps the unit's rate even if the dialog is then cancelled.
            My.Settings.Save()
        End If

        CheckBoxSerial.Checked = My.Settings.portSerialActivated
        ' The rate is matched by item text, so 57600 selects "57600".
        ComboBoxBaudrate.SelectedItem = My.Settings.portBaudrate.ToString
        TextBoxPortNumber.Text = My.Settings.portNumber
    End Sub

    Private Sub TextBoxPortNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxPortNumber.KeyPress
        If Asc(e.KeyChar) <> 8 Then
            ' Backspace (8) passes; any other key outside '0' (48) to '9' (57) is swallowed, so
            ' only digits can be typed.
            If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub CheckBoxSerial_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxSerial.CheckedChanged
        ' The group's Enabled state is what OK stores as the port's activation.
        GroupBoxParameter.Enabled = CheckBoxSerial.Checked
    End Sub

    Private Sub savePametersToUnit()

        ' With no rate chosen, 19200 is written, the rate OK_Button saves then.
        Dim baud As baudrate = baudrate.b_19200
        Dim mode As serialMode

        Select Case ComboBoxBaudrate.SelectedItem
            Case "9600"
                baud = baudrate.b_9600
            Case "19200"
                baud = baudrate.b_19200
            Case "38400"
                baud = baudrate.b_38400
            Case "57600"
                baud = baudrate.b_57600
            Case "115200"
                baud = baudrate.b_115200
        End Select
        Main._monitEM.serialBaudrate = baud

        Select Case ComboBoxSerialMode.SelectedIndex
            Case 0
                mode = serialMode.rs232
            Case 1
                mode = serialMode.rs485_half
            Case 2
                mode = serialMode.rs485_full
            ' With no mode selected (index -1), rs232 is written.
            Case Else
                mode = serialMode.rs232
        End Select
        Main._monitEM.serialMode = mode
    End Sub

    ''' <summary>
    ''' The member values are codes exchanged with the unit through serialBaudrate, not rates, and
    ''' Load converts them to rates.
    ''' </summary>
    Public Enum baudrate
        b_9600 = &H3
        b_19200 = &H5
        b_38400 = &H7
        b_57600 = &H9
        b_115200 = &HA
    End Enum

    ''' <summary>
    ''' The implicit values 0 to 2 follow the ComboBoxSerialMode item order.
    ''' </summary>
    Public Enum serialMode
        rs232
        rs485_half
        rs485_full
    End Enum

End Class
