''' <summary>
''' A dialog that uploads a .hex firmware file to the board through Main._monitEM and then waits for
''' the board to come back. There are two ways in: the OK button runs a file picker, and the Shown
''' event starts an automatic run when firmwarePath was set beforehand. Both disable the buttons
''' around updateProcess. That method runs on the UI thread and does these steps in order: the +E
''' command, chunked upload, the +P check, FIRMWARE_UPDATE, reset, then reconnection polling for up
''' to 60 seconds. Any failed upload or check step sends +C and then +E before returning.
''' </summary>
Public Class FirmwareUpdate
    ''' <summary>
    ''' When this is non-empty at Shown, an automatic update starts, and the field is then cleared
    ''' so a later Shown does not repeat it.
    ''' </summary>
    Private _firmwarePath As String
    Public Property firmwarePath() As String
        Set(ByVal value As String)
            _firmwarePath = value
        End Set
        Get
            Return _firmwarePath
        End Get
    End Property
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' updateProcess blocks the UI thread and calls DoEvents while reconnecting, so the buttons
        ' stay disabled to stop a second update or a close starting partway through.
        blockControls()
        updateFirmware()
        unblockControls()
    End Sub
    Private Sub blockControls()
        Close_Button.Enabled = False
        OK_Button.Enabled = False
    End Sub
    Private Sub unblockControls()
        Close_Button.Enabled = True
        OK_Button.Enabled = True
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Close_Button.Click
        Close()
    End Sub
    Private Sub updateFirmware()
        Dim myOpenFileDialog As New OpenFileDialog()
        myOpenFileDialog.Filter = "(*.hex)|*.hex"
        ' Only Cancel skips the upload; any other result passes the chosen path on.
        If (myOpenFileDialog.ShowDialog() <> Windows.Forms.DialogResult.Cancel) Then
            updateProcess(myOpenFileDialog.FileName)
        End If
    End Sub
    Public Sub updateProcess(ByVal filename As String)
        Dim mysr As IO.StreamReader = New IO.StreamReader(filename)
        Dim myStringBuilder As System.Text.StringBuilder
        Dim UpdateBufferSize As Integer
        'Buffer size; the device controls the incoming bytes so we need to trick it here
        If (Main._monitEM.portBaudrate < 19200) Then
            UpdateBufferSize = 1000
        ElseIf (Main._monitEM.portBaudrate < 38400) Then
            UpdateBufferSize = 2000
        Else
            UpdateBufferSize = 5000
        End If
        TextBoxLog.Text = My.Resources.UpdateStarted & " " & Now.ToString & Environment.NewLine
        Main._monitEM.workingMode = monitEM.mode.Setup
        Main._monitEM.writeCommand("FIRMWARE_FILE+E", 5000, "", False, "", True) 'init the firm path name
        'Send File to the board
        While (Not mysr.EndOfStream)
            myStringBuilder = New System.Text.StringBuilder
            ' Characters are read one at a time, so each chunk holds at most UpdateBufferSize
            ' characters and the last one may be shorter. The length sent with +W is this
            ' character count.
            While (Not mysr.EndOfStream And myStringBuilder.Length < UpdateBufferSize)
                myStringBuilder.Append(Chr(mysr.Read()))
            End While
            TextBoxLog.AppendText(".")
            ' Each chunk is a two-step exchange. First, +W with the length must get CRLF OK CRLF
            ' within 3000. Then the raw chunk must get OK CRLF within 8000. If either step fails,
            ' the code sends +C and then +E, closes the reader and returns.
            If Main._monitEM.writeCommand("FIRMWARE_FILE+W," & myStringBuilder.Length.ToString, 3000, vbCrLf & "OK" & vbCrLf, False, "", True) <> monitEM.responseValue.OK Then
                TextBoxLog.AppendText(My.Resources.ErrorUploadingFile & " " & Environment.NewLine)
                Main._monitEM.writeCommand("FIRMWARE_FILE+C", 1000, "", False, "", True)
                Main._monitEM.writeCommand("FIRMWARE_FILE+E", 1000, "", False, "", True)
                mysr.Close()
                Exit Sub
            End If
            If Main._monitEM.writeCommand(myStringBuilder.ToString, 8000, "OK" & vbCrLf, False, "", False) <> monitEM.responseValue.OK Then
                TextBoxLog.AppendText(My.Resources.ErrorUploadingFile & " " & Environment.NewLine)
                Main._monitEM.writeCommand("FIRMWARE_FILE+C", 1000, "", False, "", True)
                Main._monitEM.writeCommand("FIRMWARE_FILE+E", 1000, "", False, "", True)
                mysr.Close()
                Exit Sub
            End If
        End While
        mysr.Close()
        'File uploaded, Check file
        TextBoxLog.AppendText(Environment.NewLine & My.Resources.FileUploadedCheckingFile & Environment.NewLine)
        ' The check has by far the longest timeout, 100 * 1000. On failure the reader is not
        ' touched, because it was already closed above.
        If Main._monitEM.writeCommand("FIRMWARE_FILE+P", 100 * 1000, "", False, "", True) <> monitEM.responseValue.OK Then
            TextBoxLog.AppendText(My.Resources.ErrorFileSeemsNOK & Environment.NewLine)
            Main._monitEM.writeCommand("FIRMWARE_FILE+C", 1000, "", False, "", True)
            Main._monitEM.writeCommand("FIRMWARE_FILE+E", 1000, "", False, "", True)
            Exit Sub
        End If
        'File OK!, Update board!
        TextBoxLog.AppendText(My.Resources.FileChecked & Environment.NewLine)
        ' The replies to FIRMWARE_UPDATE and reset are not checked; success is judged only by
        ' whether reconnection works.
        Main._monitEM.writeCommand("FIRMWARE_UPDATE", 1000, "", False, "", True)
        TextBoxLog.AppendText(My.Resources.UpdatingPleaseWait & Environment.NewLine)
        Main._monitEM.reset()
        Dim connectionSuccess As Boolean
        Dim connectionMode As communicatorClient.connectionType
        Dim dateChecker As DateTime
        dateChecker = Now
        'Tries to re-connect to the board in order tosee if the process finished
        While (Not connectionSuccess)
            connectionMode = communicatorClient.connectionType.USB
            If My.Settings.portSerialActivated Then
                connectionMode = communicatorClient.connectionType.Serial
            End If
            If My.Settings.lastIPMonitEMLab <> "" And Not Main.ConnectThroughEthernetToolStripMenuItem.Enabled And Not connectionSuccess Then
                connectionSuccess = Main._monitEM.connect(communicatorClient.connectionType.Ethernet, My.Settings.lastIPMonitEMLab & ":" & My.Settings.lastPortMonitEMLab.ToString, 115200)
            End If
            If Not connectionSuccess Then
                connectionSuccess = Main._monitEM.connect(connectionMode, My.Settings.portNumber, My.Settings.portBaudrate)
            End If
            Threading.Thread.Sleep(100)
            Windows.Forms.Application.DoEvents()
            If dateChecker.AddSeconds(60) < Now Then 'max waiting time: 60 sc
                TextBoxLog.AppendText("Please check if the update was done correctly" & Environment.NewLine)
                Threading.Thread.Sleep(1000)
                Exit Sub
            End If
        End While
        TextBoxLog.AppendText(My.Resources.UpdateDone & Environment.NewLine)
    End Sub

    Private Sub FirmwareUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBoxLog.Text = ""
    End Sub

    Private Sub FirmwareUpdate_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        OK_Button.Visible = True
        ' In VB, comparing Nothing with "" counts as equal, so an unset path also skips the
        ' automatic run.
        If _firmwarePath <> "" Then
            ' In automatic mode the OK button stays hidden even after unblockControls runs, so
            ' only Close remains usable.
            OK_Button.Visible = False
            blockControls()
            updateProcess(_firmwarePath)
            _firmwarePath = ""
            unblockControls()
        End If
    End Sub
End Class
