' Wraps a System.IO.Ports.SerialPort behind the communicatorClient interface, so callers can treat
' a serial link like the TCP one. Open(portName, baudrate) builds and opens the port. On success
' it stores the name and rate in the fields behind address and speed, and the parameterless Open
' reuses those fields to reopen. ReadExisting and ReadLine return an empty string when the port is
' missing or closed.
Imports System
Imports System.IO.Ports

Public Class SerialClient
    Implements communicatorClient

    Dim port As System.IO.Ports.SerialPort
    Public portNumber As String
    Public portBaudrate As Int32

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
        Return port.BytesToRead
    End Function

    Public Function ReadExisting() As String Implements communicatorClient.ReadExisting
        If port Is Nothing Then Return ""
        If Not port.IsOpen Then Return ""
        If port.BytesToRead > 0 Then Return port.ReadExisting

        Return ""
    End Function

    Public Function ReadLine() As String Implements communicatorClient.ReadLine
        If port Is Nothing Then Return ""
        If Not port.IsOpen Then Return ""
        ' SerialPort.ReadLine waits up to the 100 ms ReadTimeout set in Open for a newline; if
        ' none comes, its TimeoutException reaches the caller.
        If port.BytesToRead > 0 Then Return port.ReadLine

        Return ""
    End Function

    Public Sub Write(ByVal text As String) Implements communicatorClient.Write
        port.Write(text)
    End Sub

    Public Function IsOpen() As Boolean Implements communicatorClient.IsOpen
        If port Is Nothing Then Return False
        If port.IsOpen Then Return True

        Close()
        Return False
    End Function

    Public Sub Close() Implements communicatorClient.Close
        port.Close()
    End Sub

    Public Function Open(ByVal portName As String, Optional ByVal baudrate As Int32 = 115200) As communicatorClient.connectionState Implements communicatorClient.Open
        Try
            ' Bare numbers get the prefix, so "3" becomes "COM3"; a name that already contains
            ' "COM" is used as given.
            If Not portName.Contains("COM") Then
                portName = "COM" & portName
            End If

            port = New System.IO.Ports.SerialPort(portName, baudrate)
            port.DtrEnable = True
            port.RtsEnable = True
            port.WriteTimeout = 2000
            port.ReadTimeout = 100

            port.Open()

            If port.IsOpen Then
                portBaudrate = baudrate
                portNumber = portName
                Return communicatorClient.connectionState.OK
            Else
                Return communicatorClient.connectionState.OK
            End If

        Catch ex As Exception
            ' Because the stored name is cleared, a later parameterless Open passes an empty name,
            ' which this method turns into "COM".
            portNumber = ""
            Return communicatorClient.connectionState.BadResponse
        End Try
    End Function

    Public Function Open() As communicatorClient.connectionState Implements communicatorClient.Open
        Return Open(portNumber, portBaudrate)
    End Function

End Class
