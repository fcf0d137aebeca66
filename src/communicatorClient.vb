' Contract for a connection to the device over the transports listed in connectionType. Open
' reports how the device answered as a connectionState, and string-based Write and read methods
' carry the traffic once the connection is open.
Imports System
Imports System.IO.Ports
Imports System.Windows.Forms
Imports System.Runtime.InteropServices


Public Interface communicatorClient
    Enum connectionState
        OK
        BadResponse
        NotAccepted
        NoResponse
        OK_MODBUS
    End Enum
    Enum connectionType
        USB
        Serial
        Ethernet
        None
        Auto
    End Enum


    Property address As String
    Property speed As Integer

    Function Open(ByVal address As String, Optional ByVal speed As Integer = 115200) As connectionState
    Function Open() As connectionState
    Sub Close()

    Function IsOpen() As Boolean
    Sub Write(ByVal text As String)
    Function ReadExisting() As String
    Function BytesToRead() As Integer
    Function ReadLine() As String

End Interface
