''' <summary>
''' Parses NMEA GGA sentences from a GPS receiver into separate position, fix and altitude values
''' returned through ByRef arguments. decodeGGA checks the XOR checksum with calcChecksum, reading
''' the transmitted hex value through Hex2Dec, before it fills in the fields.
''' </summary>
Public Class GPS
    Public Shared Function calcChecksum(ByVal inp As String) As Integer
        Dim i As Integer
        Dim Result As Integer = 0
        ' XORs the character codes of every character, for example "AB" gives 65 Xor 66 = 3.
        For i = 1 To Len(inp)
            Result = Result Xor Asc(Mid(inp, i, 1))
        Next i
        Return Result
    End Function

    Public Shared Function Hex2Dec(ByVal HexNum) As Long
        ' The "&h" prefix makes CLng read the text as hexadecimal, so "2F" returns 47.
        Return CLng("&h" & HexNum)
    End Function

    Public Shared Sub decodeGGA(ByVal inp As String,
                         ByRef UtcTime As String,
                         ByRef Latitude As Double,
                         ByRef LatitudeDir As String,
                         ByRef Longitude As Double,
                         ByRef LongitudeDir As String,
                         ByRef Quality As String,
                         ByRef SatellitesIV As Integer,
                         ByRef HDOP As Double,
                         ByRef AltitudeSea As Double,
                         ByRef AltitudeSeaUnit As String,
                         ByRef AltitudeEllipsoid As Double,
                         ByRef AltitudeEllipsoidUnit As String,
                         ByRef Checksum As Boolean)
        ' A failing conversion skips only that statement, leaving that output as the caller passed
        ' it while the later fields are still filled.
        On Error Resume Next
        Dim data
        Dim dummy As String
        Dim CrcStr As String
        Dim dotLoc As Integer

        inp = UCase(Trim(inp))
        If inp.StartsWith("$GPGGA,,,,,,0,,,,,,,,") Then
            Quality = "no fix"
            Exit Sub
        End If

        If Left(inp, 1) <> "$" Or Mid(inp, 4, 3) <> "GGA" Then Checksum = False : Exit Sub

        ' This takes the characters between the leading "$" and the "*", which are the ones the
        ' checksum covers.
        CrcStr = Mid(inp, 2, InStr(2, inp, "*") - 2)
        ' Empty fields become a single space, which is why the time field is later tested against
        ' " ".
        inp = Replace(inp, ",,", ", ,")

        data = Split(inp, ",")
        dummy = data(UBound(data))
        ' This keeps only the hex digits after the "*" in the last field.
        dummy = Right(dummy, Len(dummy) - InStr(1, dummy, "*"))

        If (calcChecksum(CrcStr) = Hex2Dec(dummy)) = True Then
            Checksum = True
        Else
            Checksum = False
            Exit Sub
        End If

        UtcTime = Left(data(1), 6)
        If UtcTime <> " " Then UtcTime = Left(UtcTime, 2) & ":" & Mid(UtcTime, 3, 2) & ":" & Right(UtcTime, 2) Else UtcTime = ""
        dotLoc = InStr(1, data(2), ".")
        ' The last two integer digits and the decimals are minutes; for example, "4807.038" gives
        ' dotLoc 5, degrees "48" and 7.038/60, which is about 48.1173.
        Latitude = Left(data(2), dotLoc - 3) + (Double.Parse(Mid(data(2), dotLoc - 2)) / 60)
        Latitude = Math.Round(Latitude, 8)
        LatitudeDir = data(3)
        dotLoc = InStr(1, data(4), ".")
        Longitude = Left(data(4), dotLoc - 3) + (Double.Parse(Mid(data(4), dotLoc - 2)) / 60)
        Longitude = Math.Round(Longitude, 8)
        LongitudeDir = data(5)
        Quality = "unknown"
        ' The numeric fix code in field 6 is mapped to text, and any code not listed stays
        ' "unknown".
        If data(6) = 0 Then Quality = "no fix"
        If data(6) = 1 Then Quality = "GPS fix"
        If data(6) = 2 Then Quality = "DGPS fix"
        If data(6) = 6 Then Quality = "guessed"
        SatellitesIV = data(7)
        HDOP = Double.Parse(data(8))
        AltitudeSea = Double.Parse(data(9))
        AltitudeSeaUnit = data(10)
        AltitudeEllipsoid = Double.Parse(data(11))
        AltitudeEllipsoidUnit = data(12)
    End Sub
End Class
