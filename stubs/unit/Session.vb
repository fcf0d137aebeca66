' One link to the stand-in unit (TCP, or the USB serial bridge that socat forwards to TCP).
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class Session
    Public Streaming As Boolean
    Public CloseAfterReply As Boolean
    Public RawRemaining As Integer
    Public Trace As List(Of String)
    Public OpenFile As String
    Public OpenPosition As Integer
    Private ReadOnly unit As Unit
    Private ReadOnly client As TcpClient
    Private ReadOnly buffer As New StringBuilder
    Shared ReadOnly Latin1 As Encoding = Encoding.GetEncoding(28591)

    Public Sub New(unit As Unit, client As TcpClient)
        Me.unit = unit
        Me.client = client
    End Sub

    Private Sub Send(stream As NetworkStream, text As String)
        Dim bytes = Latin1.GetBytes(text)
        stream.Write(bytes, 0, bytes.Length)
    End Sub

    Public Sub Run()
        Dim stream = client.GetStream()
        Dim lastGps = DateTime.MinValue
        Dim data(8191) As Byte
        Try
            Do
                If client.Client.Poll(0, SelectMode.SelectRead) AndAlso client.Available = 0 Then Exit Do
                If client.Available > 0 Then
                    Dim n = stream.Read(data, 0, data.Length)
                    If DateTime.Now >= unit.BootUntil Then buffer.Append(Latin1.GetString(data, 0, n))
                End If
                Dim answer = NextAnswer()
                While answer IsNot Nothing
                    If answer <> "" Then Send(stream, answer)
                    If CloseAfterReply Then Thread.Sleep(100) : Exit Do
                    answer = NextAnswer()
                End While
                If Trace IsNot Nothing Then
                    For Each line In Trace
                        Thread.Sleep(If(line = "HTTP_CONNECTION_END", 1500, 250))
                        Send(stream, line & vbCrLf)
                    Next
                    Trace = Nothing
                End If
                If Streaming AndAlso unit.Config("CMOD") = "M" AndAlso (DateTime.Now - lastGps).TotalMilliseconds >= 1000 Then
                    SyncLock unit.Lock
                        Send(stream, unit.GpsLine())
                    End SyncLock
                    lastGps = DateTime.Now
                End If
                Thread.Sleep(10)
            Loop
        Catch ex As Exception
            Console.WriteLine("link closed: " & ex.Message)
        End Try
        client.Close()
    End Sub

    ''' <summary>
    ''' Takes the next complete input from the buffer and answers it: "" when it needs no answer,
    ''' Nothing when the buffer holds nothing complete yet.
    ''' </summary>
    Function NextAnswer() As String
        If RawRemaining > 0 Then
            If buffer.Length = 0 Then Return Nothing
            Dim take = Math.Min(RawRemaining, buffer.Length)
            unit.Firmware.Append(buffer.ToString(0, take))
            buffer.Remove(0, take)
            RawRemaining -= take
            Return If(RawRemaining = 0, "OK" & vbCrLf, "")
        End If
        Dim text = buffer.ToString
        If text.StartsWith("$") Then
            Dim parts = text.Split("$"c)
            If parts.Length < 6 Then Return Nothing
            buffer.Remove(0, parts(1).Length + parts(2).Length + parts(3).Length + parts(4).Length + 5)
            Return Multislave(parts(1), parts(2), parts(3), parts(4))
        End If
        Dim ending = text.IndexOfAny({ChrW(13), ChrW(10)})
        If ending < 0 Then Return Nothing
        buffer.Remove(0, ending + 1)
        Dim command = text.Substring(0, ending).Trim
        If command = "" Then Return ""
        Console.WriteLine("< " & command)
        SyncLock unit.Lock
            Return unit.Handle(command, Me)
        End SyncLock
    End Function

    ''' <summary>$serial$length$command$check$: length is four hex digits of the command length, check
    ''' the sum of serial, command and length bytes modulo 256 in two hex digits. Frames for another
    ''' serial get no answer.</summary>
    Function Multislave(serial As String, length As String, command As String, check As String) As String
        If serial <> unit.Config("SERIAL") Then Return ""
        Dim sum = 0
        For Each c In serial & command & length
            sum = (sum + AscW(c)) Mod 256
        Next
        Dim inner = command.TrimEnd(ChrW(13))
        Console.WriteLine("< $" & inner)
        If length <> Hex(command.Length).PadLeft(4, "0"c) Or check <> Hex(sum).PadLeft(2, "0"c) Then Return Unit.Fail(inner)
        SyncLock unit.Lock
            Return unit.Handle(inner, Me)
        End SyncLock
    End Function
End Class
