' Reads the serial port names listed under the registry key HARDWARE\DEVICEMAP\SERIALCOMM,
' optionally filtered by a text pattern.
Imports Microsoft.Win32

Public Class register


    Sub New()

    End Sub

    Public Function getCommPort(Optional ByVal pattern As String = "")

        Dim serialCommKey As RegistryKey
        serialCommKey = My.Computer.Registry.LocalMachine.OpenSubKey("HARDWARE\DEVICEMAP\SERIALCOMM")

        If serialCommKey Is Nothing Then
            Return Nothing
        End If

        ' The array has one slot per registry value; a value whose name lacks the pattern leaves
        ' its slot Nothing, and a missing key returns Nothing.
        Dim portNames(serialCommKey.ValueCount - 1) As String
        Dim i As Integer

        For Each ValueName As String In serialCommKey.GetValueNames
            If Not pattern = "" Then
                If ValueName.Contains(pattern) Then
                    portNames(i) = serialCommKey.GetValue(ValueName)
                End If
            Else
                portNames(i) = serialCommKey.GetValue(ValueName)
            End If
            i = i + 1
        Next
        serialCommKey.Close()

        Return portNames

    End Function

End Class
