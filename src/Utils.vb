Namespace Utils
    Public Class Network
        ''' <summary>
        ''' True for a dotted IPv4 address: four numbers from 0 to 255, digits only.
        ''' </summary>
        Public Shared Function IsIpAddressValid(ByVal text As String) As Boolean
            If text Is Nothing Then Return False
            Dim parts As String() = text.Split("."c)
            If parts.Length <> 4 Then Return False
            For Each part As String In parts
                ' An empty part, as in "1..2.3", or one longer than three digits fails here, so
                ' CInt is only ever given one to three characters that all passed the digit check.
                If part.Length = 0 Or part.Length > 3 Then Return False
                For Each c As Char In part
                    If Not Char.IsDigit(c) Then Return False
                Next
                If CInt(part) > 255 Then Return False
            Next
            Return True
        End Function
    End Class
End Namespace
