Imports Microsoft.Win32

Public Class register


    Sub New()

    End Sub

    ''' <summary>
    ''' Returns Nothing when the SERIALCOMM key is absent. Otherwise there is one slot per registry
    ''' value, and a value whose name does not contain the pattern leaves Nothing in its slot, so
    ''' callers must skip Nothing entries.
    ''' </summary>
    Public Function getCommPort(Optional ByVal pattern As String = "")

        Dim listOfProbe As RegistryKey
        listOfProbe = My.Computer.Registry.LocalMachine.OpenSubKey("HARDWARE\DEVICEMAP\SERIALCOMM")

        If listOfProbe Is Nothing Then
            Return Nothing
        End If

        Dim listOfString(listOfProbe.ValueCount - 1) As String
        Dim i As Integer

        For Each ValueName As String In listOfProbe.GetValueNames
            If Not pattern = "" Then
                If ValueName.Contains(pattern) Then
                    listOfString(i) = listOfProbe.GetValue(ValueName)
                End If
            Else
                listOfString(i) = listOfProbe.GetValue(ValueName)
            End If
            ' The index advances for skipped names too, which keeps slots aligned with
            ' GetValueNames.
            i = i + 1
        Next
        listOfProbe.Close()

        Return listOfString

    End Function

End Class
