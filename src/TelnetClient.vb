' Speaks the communicatorClient interface over a TCP socket, exchanging ASCII text through one
' NetworkStream. Open(address) connects to a "host:port" string within 1.5 s while keeping the UI
' message loop running. Connect connects directly and then identifies the far end, first with a
' text query and then with a binary frame, and reports OK, OK_MODBUS or a failure state. Both
' reads share _readbuffer, and Write and Connect share _sendbuffer; IsOpen reports only the
' _connected flag that Connect, Open and Close set.
Imports System
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class TelnetClient
    Implements communicatorClient

    Dim _hostname As String = "192.168.0.119"
    Dim _port As Integer = 10001
    Public portNumber As String

    Public portBaudrate As Int32 = 115200

    Dim _client As TcpClient
    Dim _connected As Boolean
    Dim _sendbuffer(5024) As Byte
    Dim _readbuffer(5024) As Byte
    Dim _bytecount As Int32
    Dim _stream As NetworkStream

    Public Property address() As String Implements communicatorClient.address
        Get
            Return portNumber
        End Get
        Set(ByVal value As String)
            portNumber = value
        End Set
    End Property

    Public Property speed() As Integer Implements communicatorClient.speed
        Get
            Return portBaudrate
        End Get
        Set(ByVal value As Integer)
            portBaudrate = value
        End Set
    End Property

    Public Function BytesToRead() As Integer Implements communicatorClient.BytesToRead
        ' Returns 1 rather than a byte count whenever the stream has data, so callers can only
        ' compare it with zero.
        If _stream.DataAvailable Then Return 1
        Return 0
    End Function

    Public Function Connect(ByVal hostname As String, ByVal port As Integer) As communicatorClient.connectionState
        Try
            _hostname = hostname
            _port = port
            portNumber = hostname & ":" & _port.ToString

            _client = New TcpClient(hostname, port)
            _stream = _client.GetStream()
            ' The fixed pauses give the device time to accept the link and then to answer; the
            ' reply is whatever has arrived after 1 s.
            Thread.Sleep(500)
            Write("INFO+S" & Environment.NewLine)
            Thread.Sleep(1000)
            Dim response As String = ReadExisting()
            _connected = False
            If response.Contains("INFO+S") Then
                _connected = True
                Return communicatorClient.connectionState.OK

            Else
                portNumber = ""

                'Try modbus device: tcp-ip to serial bridge
                'Try to identify MODBUS
                ' [0x00,0x01,0x00,0x00,0x00,0x06,0x01,0x03,0xC5,0x50,0x00,0x02]
                _sendbuffer = {&H0, &H1, &H0, &H0, &H0, &H6, &H1, &H3, &HC5, &H50, &H0, &H2}
                _stream.Write(_sendbuffer, 0, _sendbuffer.Length)
                Thread.Sleep(1000)
                response = ReadExisting()
                ' This tests _readbuffer, which ReadExisting clears only when new data arrives, so
                ' it is tested only when this probe got a reply.
                If response <> "" And _readbuffer(0) = &H0 And _readbuffer(5) = &H7 Then
                    _connected = True
                    Return communicatorClient.connectionState.OK_MODBUS
                Else
                    Return communicatorClient.connectionState.BadResponse
                End If
            End If
        Catch ex As Exception
            portNumber = ""
            ' Only an exception whose message holds this phrase maps to NoResponse; a refused or
            ' unreachable host and every other failure map to NotAccepted.
            If ex.Message.Contains("Unable to read data from the transport connection") Then
                Return communicatorClient.connectionState.NoResponse
            Else
                Return communicatorClient.connectionState.NotAccepted
            End If
        End Try

    End Function

    Public Sub Write(ByVal Text As String) Implements communicatorClient.Write
        ' Encoding.ASCII turns characters outside 0 to 127 into "?", and the buffer is replaced by
        ' one sized to the text.
        _sendbuffer = Encoding.ASCII.GetBytes(Text)

        _stream.Write(_sendbuffer, 0, _sendbuffer.Length)
    End Sub

    Public Function ReadExisting() As String Implements communicatorClient.ReadExisting
        Try

            Dim returnData As String = ""

            _stream.ReadTimeout = 100
            If _stream.DataAvailable Then
                ' Clearing first keeps bytes from an earlier, longer read out of the result,
                ' because the whole buffer is decoded, not just _bytecount bytes, and then
                ' stripped of NULs; NUL bytes in the data are dropped too.
                Array.Clear(_readbuffer, 0, _readbuffer.Length)
                _bytecount = _stream.Read(_readbuffer, 0, _readbuffer.Length)
                returnData = Encoding.ASCII.GetString(_readbuffer).Replace(ChrW(0), "")
            End If

            Return returnData
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Works the same as ReadExisting: it returns whatever chunk is available, not text up to a
    ''' newline, and returns an empty string when nothing is waiting or the read fails.
    ''' </summary>
    Public Function ReadLine() As String Implements communicatorClient.ReadLine
        Try

            Dim returnData As String = ""

            _stream.ReadTimeout = 100
            If _stream.DataAvailable Then
                Array.Clear(_readbuffer, 0, _readbuffer.Length)
                _bytecount = _stream.Read(_readbuffer, 0, _readbuffer.Length)
                returnData = Encoding.ASCII.GetString(_readbuffer).Replace(ChrW(0), "")
            End If

            Return returnData
        Catch
            Return ""
        End Try
    End Function


    Public Sub Close() Implements communicatorClient.Close
        _connected = False
        _stream.Close()
        _client.Close()
    End Sub

    Public Function Open(ByVal address As String, Optional ByVal speed As Int32 = 115200) As communicatorClient.connectionState Implements communicatorClient.Open
        Try
            ' The address must be "host:port"; without a colon the index 1 lookup throws and the
            ' Catch returns NotAccepted, as it does for a non-numeric port.
            _hostname = Split(address, ":")(0)
            _port = CInt(Split(address, ":")(1))

            Dim result As IAsyncResult
            _client = New TcpClient
            result = _client.BeginConnect(_hostname, _port, Nothing, Nothing)

            Dim connectWait As WaitHandle = result.AsyncWaitHandle
            Try
                Dim deadline As DateTime = Now.AddMilliseconds(1500)
                ' Polling with 1 ms waits and Application.DoEvents keeps the window responsive
                ' during the 1.5 s limit; if the attempt hasn't finished by then, the client is
                ' closed and the method falls through to NotAccepted.
                While Now < deadline
                    If result.AsyncWaitHandle.WaitOne(1, False) Then
                        ' If the attempt completed with an error, GetStream throws and the outer
                        ' Catch returns NotAccepted, with the link still marked closed.
                        _stream = _client.GetStream
                        _client.EndConnect(result)
                        _connected = True
                        Return communicatorClient.connectionState.OK
                    End If
                    Application.DoEvents()
                End While

                _client.Close()
            Finally
                connectWait.Close()
            End Try
        Catch ex As Exception
            ' A client whose attempt failed is closed.
            If _client IsNot Nothing Then _client.Close()
            Return communicatorClient.connectionState.NotAccepted
        End Try

        Return communicatorClient.connectionState.NotAccepted
    End Function

    Public Function Open() As communicatorClient.connectionState Implements communicatorClient.Open
        ' Rebuilds the address from _hostname and _port, which Open(address) and Connect set;
        ' assigning the address property does not change them.
        Return Open(_hostname & ":" & _port.ToString, 115200)
    End Function

    Public Function IsOpen() As Boolean Implements communicatorClient.IsOpen
        Return _connected
    End Function
End Class
