Imports System.Threading
Imports System.ComponentModel

Public Class DialogMonitEMLabIP

    ''' <summary>
    ''' One worker per host address, slot index = last octet - 1 (host .1 uses slot 0, host .254
    ''' uses slot 253). The same slots are refilled for every subnet in _IPrange.
    ''' </summary>
    Private BackgroundWorkerTestEachIP(253) As BackgroundWorker
    Private _port As String
    Private _IPrange As List(Of String)
    Private IPListFound As List(Of String())

    ''' <summary> return 1 if the given IP address is a MonitEMLab, 0 if not. If IP is not pingable, returns 0 </summary>
    Private Function isMonitEMLabIP(ByVal IP As String)
        Dim timeoutms As Integer = 100
        Try
            ' Unreachable hosts fail the 100 ms ping and return 0 without any HTTP request.
            If My.Computer.Network.Ping(IP, timeoutms) Then
                Dim client As New System.Net.WebClient
                Dim download_text As String = client.DownloadString("http://" & IP)
                ' A unit is recognised only by this marker in its home page. Any HTTP error or
                ' timeout is caught below and also gives 0.
                If download_text.Contains("secure/ltx_conf.htm") Then
                    isMonitEMLabIP = 1
                Else
                    isMonitEMLabIP = 0
                End If
            Else
                isMonitEMLabIP = 0
            End If
        Catch ex As Exception
            isMonitEMLabIP = 0
        End Try
    End Function
    ''' <summary>
    ''' When OK button is clicked: searches the network for potential MonitEMLab interfaces at the port defined in field
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        'saving user settings modificaiton
        My.Settings.IP1 = TextBoxIP1.Text
        My.Settings.IP2 = TextBoxIP2.Text
        My.Settings.IP3 = TextBoxIP3.Text
        My.Settings.Save()

        'init
        ListView1.Items.Clear()
        ProgressBar.Value = 0
        _port = TextBoxPort.Text
        _IPrange = New List(Of String)
        IPListFound = New List(Of String())

        'if auto search enabled
        If CheckBoxAutoSearch.Checked Then

            'for each interface of the computer detect range
            For Each adapter As System.Net.NetworkInformation.NetworkInterface In System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
                ' Loop on only "Internet addresses" (not the cable modem address).
                For Each uniAdress As Object In adapter.GetIPProperties.UnicastAddresses
                    ' Only DNS-eligible unicast addresses are used to derive a subnet.
                    If uniAdress.IsDnsEligible Then
                        Try
                            Dim ipstring() As String = uniAdress.Address.ToString.Split("."c)
                            ' IPv6 text has no dots, so only IPv4 addresses split into exactly
                            ' four parts.
                            If ipstring.Length = 4 Then
                                ' Keeps the first three octets. For example, "a.b.c.23" gives
                                ' "a.b.c", and hosts .1 to .254 of it are tested.
                                _IPrange.Add(ipstring(0) & "." & ipstring(1) & "." & ipstring(2))
                            End If
                        Catch ex As Exception
                            ' only IPV4 treated so far: IPV6 not treated.
                        End Try
                    End If
                Next
            Next

        Else 'if custom IP
            ' The boxes may hold zero-padded text such as "001", which is used here as typed.
            _IPrange.Add(TextBoxIP1.Text & "." & TextBoxIP2.Text & "." & TextBoxIP3.Text)
        End If

        ' 254 hosts per subnet. For example, two adapters give a maximum of 508. A subnet seen on
        ' two adapters is listed twice and scanned twice.
        ProgressBar.Maximum = 254 * _IPrange.Count

        'if no search yet running
        If Not BackgroundWorkerIPsearch.IsBusy Then

            'gui
            Cancel_Button.Enabled = False
            OK_Button.Enabled = False
            TextBoxPort.Enabled = False

            'start search
            BackgroundWorkerIPsearch.RunWorkerAsync()
        End If

    End Sub
    ''' <summary>
    ''' button cancel just closes top dialog without processing dialog box
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' on form load set GUI.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DialogMonitEMLabIP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        'init UI
        Application.UseWaitCursor = True
        Application.DoEvents()

        'check that no IP test in progress (strange but we already had a bug with that) 
        If BackgroundWorkerTestEachIP(0) IsNot Nothing Then
            For i As Integer = 1 To 254
                'check each worker exists 
                If BackgroundWorkerTestEachIP(i - 1).IsBusy Then
                    'wait for completion
                    Do
                        Thread.Sleep(10)
                        Application.DoEvents()
                    Loop While BackgroundWorkerTestEachIP(i - 1).IsBusy
                End If
            Next
        End If

        'init UI
        Application.UseWaitCursor = False

        ListView1.Columns.Clear()
        ListView1.Columns.Add("IP", 90, HorizontalAlignment.Left)
        ListView1.Columns.Add("State", 120, HorizontalAlignment.Left)
        ListView1.Columns.Add("Action", 90, HorizontalAlignment.Left)

        TextBoxMonitEMIP.Text = My.Settings.lastIPMonitEMLab
        TextBoxPort.Text = My.Settings.lastPortMonitEMLab.ToString

        TextBoxIP1.Text = My.Settings.IP1
        TextBoxIP2.Text = My.Settings.IP2
        TextBoxIP3.Text = My.Settings.IP3
        CheckBoxConnectAtStartup.Checked = My.Settings.ConnectEthernetAtStartup


        ' DoWork is wired here rather than with Handles, so the search worker runs searchIP.
        AddHandler BackgroundWorkerIPsearch.DoWork, AddressOf searchIP

        ProgressBar.Value = 0

        Application.UseWaitCursor = False

    End Sub
    Private Sub TextBoxIP1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxIP3.KeyPress, TextBoxIP2.KeyPress, TextBoxIP1.KeyPress
        ' Only digits and control keys such as Backspace are accepted.
        If Char.IsControl(e.KeyChar) = False And Char.IsDigit(e.KeyChar) = False Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBoxIP1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxIP1.TextChanged, TextBoxIP2.TextChanged, TextBoxIP3.TextChanged
    End Sub
    ''' <summary>
    ''' Called at each IP tested: updates GUI progress bar and IP address found if any.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BackgroundWorkerIPsearch_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorkerIPsearch.ProgressChanged

        'it seems these 2 lines are very important: multiples simultaneous thread with backgroundworker. 
        'For explanation see:
        'http://www.qualitycoding.org/correcting-thread-race-conditions/
        'http://msdn.microsoft.com/en-us/library/system.threading.backgroundworker.progresschanged(v=vs.80).aspx
        SyncLock LockObject

            ' Clamps at Maximum, because setting Value above Maximum throws.
            If ProgressBar.Value = ProgressBar.Maximum Then
                ProgressBar.Value = ProgressBar.Value
            Else
                ProgressBar.Value += 1
            End If

            'update listview with each IP found since the last report
            While IPListFound.Count > ListView1.Items.Count 'update GUI if new IP found
                'Prepare the row to be added to the ListView control.
                Dim item1 As New ListViewItem(IPListFound(ListView1.Items.Count))
                ListView1.Items.Add(item1)
            End While
        End SyncLock

    End Sub
    ''' <summary>
    ''' When search in IP range is complete
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BackgroundWorkerIPsearch_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorkerIPsearch.RunWorkerCompleted
        GUI_OnSearchFinished()
    End Sub
    ''' <summary>
    ''' activated GUI buttons enabled by backgroundworkercomplete.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GUI_OnSearchFinished()
        OK_Button.Enabled = True
        Cancel_Button.Enabled = True
        Application.UseWaitCursor = False
        TextBoxPort.Enabled = True

    End Sub
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

    Private LockObject As New Object

    Private Sub ListView1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDown

        Dim location As Point = ListView1.PointToClient(Control.MousePosition)
        Dim info As ListViewHitTestInfo = ListView1.HitTest(location)

        If info.Item IsNot Nothing Then
            Dim col As Integer = info.Item.SubItems.IndexOf(info.SubItem)
            Dim row As Integer = info.Item.Index

            ' Only a non-right click on the Action column (index 2) starts a connection.
            If (col <> 0 And (e.Button <> Windows.Forms.MouseButtons.Right) And col = 2) Then
                'the only action is click on Action Column
                If ListView1.Items(row).SubItems(2).Text <> "" Then 'only if possible to connect
                    ' The IP column becomes the address to connect to. The connect handler then
                    ' validates and saves it.
                    TextBoxMonitEMIP.Text = ListView1.Items(row).SubItems(0).Text
                    ButtonConnect_Click(Nothing, Nothing)
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' connect button was clicked: updates GUI and settings with port and IP address and closes current dialog status OK
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonConnect_Click(sender As System.Object, e As System.EventArgs) Handles ButtonConnect.Click

        ' The port must be numeric too, for CInt below.
        If Utils.Network.IsIpAddressValid(TextBoxMonitEMIP.Text) And IsNumeric(TextBoxPort.Text) Then
            My.Settings.lastIPMonitEMLab = TextBoxMonitEMIP.Text
            My.Settings.lastPortMonitEMLab = CInt(TextBoxPort.Text)
            My.Settings.ConnectEthernetAtStartup = CheckBoxConnectAtStartup.Checked
            My.Settings.Save()

            'Connect button clicked: returns status yes
            Me.DialogResult = System.Windows.Forms.DialogResult.Yes
            Me.Close()
        Else
            MsgBox(My.Resources.PleaseVerifyTheIPAddressItDoesNotSeemToBeValid)
        End If

    End Sub

    ''' <summary>
    ''' When closing the IP search dialog, cancel any search ongoing.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DialogMonitEMLabIP_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'if asked to terminate, try to terminate the IP search backgroundworker, user may ask again with system tray
        If BackgroundWorkerIPsearch.WorkerSupportsCancellation Then
            'Cancel the asynchronous operation.
            BackgroundWorkerIPsearch.CancelAsync()
        End If

        'if asked to terminate, try to terminate each test IP thread
        If BackgroundWorkerTestEachIP(0) IsNot Nothing Then
            For i As Integer = 1 To 254
                If BackgroundWorkerTestEachIP(i - 1).IsBusy Then
                    ' CancelAsync only sets the flag that testEachIP checks before it starts
                    ' testing.
                    BackgroundWorkerTestEachIP(i - 1).CancelAsync()
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' test given IP. If monitEMlab unit is detected updates webserver field with its IP
    ''' </summary>
    ''' <param name="sender">backgroundworker object</param>
    ''' <param name="e">the ip address to be tested</param>
    ''' <remarks>
    ''' If monitEMlab unit is detected updates webserver field with its IP
    ''' </remarks>
    Private Sub testEachIP(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)

        Dim IPtotest As String
        Dim LastAddrInteger As Integer


        Try
            'get IP to test
            IPtotest = CStr(e.Argument)

            'get IP's last number: it will be the id of the thread
            LastAddrInteger = CInt(IPtotest.Split("."c)(3))

            'if cancel is required
            If BackgroundWorkerTestEachIP(LastAddrInteger - 1).CancellationPending Then
                Return
            End If

            Console.WriteLine("IP:{0}", IPtotest)

            'check that IP is a monitEM unit (it might already exists)
            If isMonitEMLabIP(IPtotest) Then

                ' Four slots (0 to 3). 0 = IP, 1 = state message, 2 = action text; these match the
                ' ListView columns set in Load.
                Dim IPListItems(3) As String 'create an empty IP list

                'Now check if MonitEM manager or modbus
                Dim TelnTest As New TelnetClient
                ' CInt throws if the port text is not numeric. The Catch below then swallows it,
                ' so the address still counts as tested but is not listed.
                Dim Result As communicatorClient.connectionState = TelnTest.Connect(IPtotest, CInt(_port))
                Dim message As String
                Select Case Result
                    Case communicatorClient.connectionState.OK
                        message = "communication OK"
                        ' Only the OK case fills index 2. The Action column click handler treats
                        ' an empty Action cell as not connectable.
                        IPListItems(2) = "Click to connect"
                    Case communicatorClient.connectionState.NotAccepted
                        message = "port seems occupied"
                    Case communicatorClient.connectionState.NoResponse
                        message = "verify monitEM port setting"
                    Case communicatorClient.connectionState.OK_MODBUS
                        message = "Modbus unit (not compatible with this software)"
                    Case Else
                        message = "bad response"
                End Select

                'filling IP list
                IPListItems(0) = IPtotest
                IPListItems(1) = message

                ' The list is shared by the test workers and read by the UI thread under the same lock.
                SyncLock LockObject
                    IPListFound.Add(IPListItems) 'add this IP to the IP list
                End SyncLock

                'close connection 
                TelnTest.Close()

            End If

        Catch ex As Exception
            Console.WriteLine("testEachIP_1: " & ex.ToString)
        End Try

        'reports that 1 IP has been tested
        Try
            ' ReportProgress throws once the search worker has stopped, so it is only called while
            ' the search is still running. The handler ignores the value passed and advances the
            ' bar by one per call.
            If BackgroundWorkerIPsearch.IsBusy Then
                BackgroundWorkerIPsearch.ReportProgress(LastAddrInteger)
            End If

        Catch ex As Exception
            Console.WriteLine("testEachIP_2: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Search the network for any monitEM ethernet access.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' Search every IP in range of IPrange variable from 001 to 254. For each IP spawn a thread busy trying to connect. 
    ''' 
    ''' When each search is complete, update listbox with IP address. 
    ''' 
    ''' </remarks>
    Private Sub searchIP(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)

        'init UI
        Application.UseWaitCursor = True
        Application.DoEvents()

        'checks each IP range
        For Each IP As String In _IPrange

            'spawn one thread per IP testing for monitEMlab, then wait until all workers are terminated

            Dim terminated As Boolean = False
            Dim ipTotest As Integer = 1
            Do
                If BackgroundWorkerIPsearch.CancellationPending Then
                    Return
                End If

                ' A new worker replaces the slot each time; the previous one has already finished,
                ' as ensured by the wait below.
                BackgroundWorkerTestEachIP(ipTotest - 1) = New BackgroundWorker
                BackgroundWorkerTestEachIP(ipTotest - 1).WorkerSupportsCancellation = True
                AddHandler BackgroundWorkerTestEachIP(ipTotest - 1).DoWork, AddressOf testEachIP
                BackgroundWorkerTestEachIP(ipTotest - 1).RunWorkerAsync(IP & "." & ipTotest.ToString)
                ipTotest += 1
            Loop While ipTotest <= 254

            ' Waits, polling every 10 ms, until all 254 tests of this subnet are idle before the
            ' next subnet reuses the same worker slots.
            terminated = False
            Do While Not terminated

                Thread.Sleep(10)
                ' Cancellation is also checked between polls, so closing the dialog stops the
                ' wait. Test workers already started keep running.
                If BackgroundWorkerIPsearch.CancellationPending Then
                    Return
                End If

                terminated = True

                For ipTotest = 1 To 254
                    If BackgroundWorkerTestEachIP(ipTotest - 1).IsBusy Then
                        terminated = False
                        Exit For
                    End If
                Next
            Loop

        Next

    End Sub

    Private Sub CheckBoxAutoSearch_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBoxAutoSearch.CheckedChanged
        ' The subnet boxes are only editable when a custom range is searched.
        If CheckBoxAutoSearch.Checked Then
            TextBoxIP1.Enabled = False
            TextBoxIP2.Enabled = False
            TextBoxIP3.Enabled = False
            LabelIPRangeToSearch.Enabled = False
        Else
            TextBoxIP1.Enabled = True
            TextBoxIP2.Enabled = True
            TextBoxIP3.Enabled = True
            LabelIPRangeToSearch.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Keeps each octet within 0 to 254. For example, "" becomes "001", and "300" becomes "254".
    ''' </summary>
    Private Sub TextBoxIP1_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles TextBoxIP1.Validating, TextBoxIP2.Validating, TextBoxIP3.Validating
        If sender.text = "" Then
            sender.text = "001"
        End If
        If sender.text < 0 Then
            sender.text = "001"
            Exit Sub
        End If
        If sender.text > 254 Then
            sender.text = "254"
            Exit Sub
        End If
    End Sub
End Class
