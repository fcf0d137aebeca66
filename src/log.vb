''' <summary>
''' A console form that sends typed commands through Main._monitEM and appends whatever text comes
''' back to TextBox1. A 100 ms timer keeps appending readData output, and each manual command pauses
''' that timer while writeCommand runs and its lastResponse is shown. The form's focus and Shown
''' events turn polling back on, and closing the form turns it off.
''' </summary>
Public Class log


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        sendManualCommand(Textcommand.Text)
    End Sub
    Private Sub Textcommand_KeyDown(sender As Object, e As KeyEventArgs) Handles Textcommand.KeyDown

        If e.KeyCode = Keys.Enter Then
            sendManualCommand(sender.text)
        End If

    End Sub
    Private Sub sendManualCommand(ByVal command As String)
        ' This stops the tick from appending readData output between the write and lastResponse.
        Timer1.Enabled = False


        Button2.Enabled = False
        ' The text comes from Textcommand, not from the command argument. Both callers pass that
        ' box's text anyway.
        Main._monitEM.writeCommand(Textcommand.Text, 3000, "", CheckBoxMultislave.Checked, TextBoxSerial.Text, True)
        TextBox1.AppendText(Main._monitEM.lastResponse)
        Button2.Enabled = True

        Timer1.Enabled = True

    End Sub
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        TextBox1.AppendText(Main._monitEM.readData)

    End Sub

    Public Sub New()

        InitializeComponent()
        ' The timer starts as soon as the form is built, before it is shown.
        Timer1 = New Timer(components)
        Timer1.Interval = 100
        Timer1.Start()

    End Sub


    Private Sub log_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' This stops readData polling after the form closes.
        Me.Timer1.Enabled = False
    End Sub

    Private Sub log_GotFocus(sender As Object, e As EventArgs) Handles MyBase.GotFocus
        Timer1.Enabled = True
    End Sub

    Private Sub log_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Me.Timer1.Enabled = True
    End Sub
End Class
