Imports System.Threading
Imports System.Diagnostics

''' <summary>Runs the program's forms on a thread of their own and starts stand-in units for the tests.</summary>
Public Module Helpers
    Private nextPort As Integer = 10100

    ''' <summary>A stand-in unit on a fresh port; the home page stays off unless asked for.</summary>
    Public Function StartUnit(ByRef port As Integer, ParamArray options As String()) As MonitEMUnit.Unit
        port = Interlocked.Increment(nextPort)
        Dim args As New List(Of String) From {"--port", port.ToString}
        If Not options.Contains("--web-port") Then args.AddRange({"--web-port", "0"})
        args.AddRange(options)
        Return MonitEMUnit.Program.Start(args.ToArray)
    End Function

    Private ReadOnly work As New Concurrent.BlockingCollection(Of Action)
    Private ReadOnly timers As New List(Of Windows.Forms.Timer)
    Private uiThread As Thread

    ''' <summary>
    ''' Runs body on the one UI thread of the tests (Mono's WinForms marshals to the first such
    ''' thread), then disposes the forms and timers it left, so the next test gets fresh default
    ''' form instances (Main, dialogs).
    ''' </summary>
    Public Sub OnUi(body As Action)
        SyncLock work
            If uiThread Is Nothing Then
                uiThread = New Thread(Sub()
                                          SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
                                          For Each item In work.GetConsumingEnumerable()
                                              item()
                                          Next
                                      End Sub) With {.IsBackground = True}
                uiThread.SetApartmentState(ApartmentState.STA)
                uiThread.Start()
            End If
        End SyncLock
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim
        work.Add(Sub()
                     Try
                         body()
                     Catch ex As Exception
                         failure = ex
                     Finally
                         For Each t In timers
                             t.Dispose()
                         Next
                         timers.Clear()
                         For Each f In Application.OpenForms.Cast(Of Form).ToList
                             f.Dispose()
                         Next
                         done.Set()
                     End Try
                 End Sub)
        If Not done.Wait(TimeSpan.FromMinutes(3)) Then Throw New TimeoutException("UI thread still running")
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Pumps the message loop until the condition holds; False after the timeout.</summary>
    Public Function WaitFor(condition As Func(Of Boolean), Optional seconds As Double = 15) As Boolean
        Dim limit = DateTime.Now.AddSeconds(seconds)
        While DateTime.Now < limit
            Application.DoEvents()
            If condition() Then Return True
            Thread.Sleep(20)
        End While
        Return condition()
    End Function

    ''' <summary>Main as the program starts it: MyApplication.OnCreateMainForm picks the main form.</summary>
    Public Function OpenMain() As Main
        Dim app As New App.MyApplication
        Dim hidden = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        app.GetType.GetMethod("OnCreateMainForm", hidden).Invoke(app, Nothing)
        Dim main As Main = app.GetType.GetProperty("MainForm", hidden).GetValue(app)
        main.Show()
        Return main
    End Function

    ''' <summary>Main opened with the settings File > Connect through Ethernet saves, connect at startup set.</summary>
    Public Function OpenMainOverEthernet(port As Integer) As Main
        App.Settings.lastIPMonitEMLab = "127.0.0.1"
        App.Settings.lastPortMonitEMLab = port
        App.Settings.ConnectEthernetAtStartup = True
        Return OpenMain()
    End Function

    ''' <summary>Main connected to a unit over Ethernet the way File > Connect through Ethernet does.</summary>
    Public Function ConnectedMain(port As Integer) As Main
        Dim main = OpenMainOverEthernet(port)
        Assert.True(WaitFor(Function() main.ToolStripStatusLabel1.Text.StartsWith(App.Resources.MonitemConnected)), main.ToolStripStatusLabel1.Text)
        App.Settings.ConnectEthernetAtStartup = False
        Return main
    End Function

    ''' <summary>
    ''' Answers every message box that opens while the returned timer runs, and keeps what it said.
    ''' </summary>
    Public Function AnswerMessages(answer As DialogResult, said As List(Of String)) As Windows.Forms.Timer
        Dim timer As New Windows.Forms.Timer With {.Interval = 100}
        timers.Add(timer)
        AddHandler timer.Tick, Sub()
                                   For Each f In Application.OpenForms.Cast(Of Form).ToList
                                       If f.GetType.Name = "MessageBoxForm" AndAlso f.Visible Then
                                           said.Add(MessageText(f))
                                           f.DialogResult = answer
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Return timer
    End Function

    Private Function MessageText(box As Form) As String
        For Each field In box.GetType.GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            If field.FieldType Is GetType(String) AndAlso field.Name.ToLower.Contains("text") Then Return CStr(field.GetValue(box))
        Next
        Return box.Text
    End Function

    ''' <summary>Answers the next file dialog (Mono's own form) with the given path.</summary>
    Public Sub ChooseFile(path As String)
        Dim timer As New Windows.Forms.Timer With {.Interval = 200}
        timers.Add(timer)
        AddHandler timer.Tick, Sub()
                                   Dim dialog = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType.Name = "DialogForm" AndAlso f.Visible)
                                   If dialog Is Nothing Then Return
                                   timer.Stop()
                                   Dim all = AllControls(dialog)
                                   all.OfType(Of ComboBox).First(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                                   all.OfType(Of Button).First(Function(b) b.Text.Contains("Save") Or b.Text.Contains("Open")).PerformClick()
                               End Sub
        timer.Start()
    End Sub

    Private Function AllControls(parent As Control) As List(Of Control)
        Dim found As New List(Of Control)
        For Each c As Control In parent.Controls
            found.Add(c)
            found.AddRange(AllControls(c))
        Next
        Return found
    End Function

    ''' <summary>Main connected to a unit over the USB serial bridge, found by itself.</summary>
    Public Sub OverUsb(port As Integer, test As Action(Of Main))
        Dim bridge = Process.Start("socat", "pty,link=/tmp/ttyCOMtest,raw,echo=0 tcp:127.0.0.1:" & port)
        Try
            OnUi(Sub()
                     Dim main = OpenMain()
                     Assert.True(WaitFor(Function() main.ToolStripStatusLabel1.Text = App.Resources.MonitemConnected), main.ToolStripStatusLabel1.Text)
                     test(main)
                 End Sub)
        Finally
            bridge.Kill()
            Using key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("HARDWARE\DEVICEMAP\SERIALCOMM", True)
                key.DeleteValue("\Device\USBSER000", False)
            End Using
        End Try
    End Sub

    ''' <summary>
    ''' Runs the form's own message loop, as the program's start does, with action done inside it;
    ''' returns when the loop ends (OnUi's time limit tells a loop that never ends).
    ''' </summary>
    Public Sub RunUntilClosed(form As Form, action As Action)
        WhenShown(Of Form)(Sub(f) action())
        Application.Run(form)
    End Sub

    ''' <summary>Keys pressed on a form, as its KeyDown sees them.</summary>
    Public Sub PressKeys(form As Form, keys As Keys)
        form.GetType.GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, {New KeyEventArgs(keys)})
    End Sub

    ''' <summary>
    ''' Runs action once on the first visible form of type T for which ready holds (if given), from
    ''' inside its modal loop.
    ''' </summary>
    Public Sub WhenShown(Of T As Form)(action As Action(Of T), Optional ready As Func(Of T, Boolean) = Nothing)
        Dim timer As New Windows.Forms.Timer With {.Interval = 100}
        timers.Add(timer)
        AddHandler timer.Tick, Sub()
                                   Dim f = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(x) x.Visible AndAlso (ready Is Nothing OrElse ready(x)))
                                   If f IsNot Nothing Then
                                       timer.Stop()
                                       action(f)
                                   End If
                               End Sub
        timer.Start()
    End Sub
End Module
