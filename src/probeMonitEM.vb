''' <summary>
''' Decodes a probe name string into year, type, serial, class and version numbers, and derives
''' display data from the type code. The constructor parses each field in its own Try block, so a
''' malformed part becomes 0 without disturbing the others. A name containing "?????" gives all
''' zeros, and "WPSM" leaves every field at 0. The setters accept only values inside each field's
''' range. Most read-only properties map the type code onto the WP constants through Select Case,
''' and serialNumber rebuilds a string from the parsed fields.
''' </summary>
Public Class probeMonitEM


    ' constants
    Public Const WPT = &H1
    ''' <summary>
    ''' Type codes matched against the value parsed from characters 4-5 of the name; the Select Case
    ''' blocks below compare _type with these.
    ''' </summary>
    Public Const WPsmall = &H2
    Public Const WPF3 = &H3
    Public Const WPF8 = &H4
    Public Const WPF6 = &H6
    Public Const WP50 = &H5
    Public Const WPT2 = &H7
    Public Const WPwifi = &H8
    Public Const WPF18 = &H9
    Public Const WPH60 = &HB
    Public Const WPH1000 = &HD
    Public Const WPF40 = &HE
    Public Const WPF60 = &H17

    Private _probeName As String

    ' data
    Private _type As Integer
    Private _year As Integer
    Private _serial As Integer
    Private _class As Integer
    Private _version As Integer

    ' constructor
    Public Sub New(ByVal serial As String)
        _probeName = serial

        ' EH MASTER
        If _probeName.Contains("?????") Then
            _year = 0
            _type = 0
            _serial = 0
            _class = 0
            _version = 0
            Exit Sub
        End If

        'found year
        Try
            If _probeName = "WPSM" Then
                _year = 0
            Else
                ' Worked example with the name "21WP050123C2V4": characters 0-1 give year 21, 4-5
                ' give type 5 and 6-9 give serial 123. The digit after the first "C" gives class
                ' 2, the digit after the first "V" gives version 4, and serialNumber then yields
                ' "21WP050123" again.
                _year = CInt(_probeName.Substring(0, 2))
            End If

            ' CInt accepts strings such as "-5", so the range test turns those results into 0 as
            ' well; a non-numeric or too-short name throws, and the Catch sets 0.
            If _year < 1 Or _year > 99 Then
                _year = 0
            End If
        Catch ex As Exception
            _year = 0
        End Try

        'found type
        Try

            If _probeName = "WPSM" Then
                _type = 0
            Else
                ' Characters 2-3 are not read, so any two characters there are accepted.
                _type = CInt(_probeName.Substring(4, 2))
            End If

            If _type < 1 Or _type > 99 Then
                _type = 0
            End If

        Catch ex As Exception
            _type = 0
        End Try

        'found serial
        Try
            If _probeName = "WPSM" Then
                _serial = 0
            Else
                _serial = CInt(_probeName.Substring(6, 4))
            End If

            If _serial < 1 Or _serial > 9999 Then
                _serial = 0
            End If

        Catch ex As Exception
            _serial = 0
        End Try

        'found class
        Try
            ' For "WPSM" this block is skipped, and _class keeps its default of 0.
            If Not _probeName = "WPSM" Then
                _class = 0
                ' IndexOf finds the first "C" anywhere in the name, so a "C" in an earlier part is
                ' taken as the class marker; only the single character after it is parsed.
                Dim position As Integer = _probeName.IndexOf("C")
                If position = -1 Then
                    _class = 0
                Else
                    _class = CInt(_probeName.Substring(position + 1, 1))
                End If
                If _class < 1 Or _class > 9 Then
                    _class = 0
                End If
            End If
        Catch ex As Exception
            _class = 0
        End Try

        'found version
        Try
            If _probeName = "WPSM" Then
                _version = 0
            Else
                ' The search is case-sensitive, so a lowercase "v" is not found and version stays
                ' 0.
                Dim position As Integer = _probeName.IndexOf("V")
                If position = -1 Then
                    _version = 0
                Else
                    _version = CInt(_probeName.Substring(position + 1, 1))
                End If

                If _version < 1 Or _version > 9 Then
                    _version = 0
                End If
            End If
        Catch ex As Exception
            _version = 0
        End Try

    End Sub

    ' property
    Public Property type() As Integer
        Get
            Return _type
        End Get
        Set(ByVal value As Integer)
            ' Out-of-range values are ignored without error and the old value is kept; unlike the
            ' constructor, these setters accept 0.
            If value >= 0 And value <= 99 Then
                _type = value
            End If
        End Set
    End Property

    ' property
    Public Property year() As Integer
        Get
            Return _year
        End Get
        Set(ByVal value As Integer)
            If value >= 0 And value <= 99 Then
                _year = value
            End If
        End Set
    End Property

    ' property
    Public Property classType() As Integer
        Get
            Return _class
        End Get
        Set(ByVal value As Integer)
            If value >= 0 And value <= 9 Then
                _class = value
            End If
        End Set
    End Property

    ' property
    Public Property serial() As Integer
        Get
            Return _serial
        End Get
        Set(ByVal value As Integer)
            If value >= 0 And value <= 9999 Then
                _serial = value
            End If
        End Set
    End Property


    ' property
    Public Property version() As Integer
        Get
            Return _version
        End Get
        Set(ByVal value As Integer)
            If value >= 0 And value <= 9 Then
                _version = value
            End If
        End Set
    End Property

    ' property
    Public ReadOnly Property serialNumber() As String
        Get
            ' Fields are zero-padded to fixed widths: year 3, type 14 and serial 42 give
            ' "03WP140042", and a zero field shows as zeros.
            Return _year.ToString("00") & "WP" & _type.ToString("00") & _serial.ToString("0000")
        End Get
    End Property

    Public ReadOnly Property frequencies() As String
        Get
            ' Unknown type codes, including 0, yield an empty string.
            Select Case _type
                Case WPT
                    Return "GSM/DCS/UMTS"
                Case WPsmall
                    Return "GSM/DCS/UMTS"
                Case WPT2
                    Return "GSM/DCS/UMTS/LTE"
                Case WPwifi
                    Return "2.4GHz"
                Case WPF3
                    Return "100kHz-3GHz"
                Case WPF8
                    Return "100kHz-8GHz"
                Case WPF18
                    Return "300kHz-18GHz"
                Case WPF40
                    Return "1 MHz-40GHz"
                Case WPF60
                    Return "1 MHz-60GHz"
                Case WPF6
                    Return "100kHz-6GHz"
                Case WP50
                    Return "10Hz-3kHz"
                Case WPH60
                    Return "300kHz-60MHz"
                Case WPH1000
                    Return "27MHz-1GHz"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property defaultAlarm2() As String
        Get
            Select Case _type
                Case WP50
                    Return "200"
                Case Else
                    Return "200"
            End Select
        End Get
    End Property

    Public ReadOnly Property defaultTempMin() As String
        Get
            Return "-20"
        End Get
    End Property

    Public ReadOnly Property defaultTempMax() As String
        Get
            Return "60"
        End Get
    End Property

    Public ReadOnly Property defaultAlarm() As String
        Get
            Select Case _type
                ' Codes not listed here fall to Case Else and get "91", unlike frequencies and
                ' units, which return an empty string.
                Case WPT, WPsmall, WPT2
                    Return "41"
                Case WPF3
                    Return "28"
                Case WPF8
                    Return "28"
                Case WPF18
                    Return "28"
                Case WPF40
                    Return "28"
                Case WPF60
                    Return "28"
                Case WPF6
                    Return "28"
                Case WPH60
                    Return "1"
                Case WPH1000
                    Return "1"
                Case WPwifi
                    Return "28"
                Case WP50
                    Return "10000"
                Case Else
                    Return "91"
            End Select
        End Get
    End Property

    Public ReadOnly Property typeName() As String
        Get
            Select Case _type
                ' Three codes share the display name "WPT"; codes not listed give "unknow".
                Case WPT, WPsmall, WPT2
                    Return "WPT"
                Case WPF3
                    Return "WPF3"
                Case WPF8
                    Return "WPF8"
                Case WPF18
                    Return "WPF18"
                Case WPF40
                    Return "WPF40"
                Case WPF60
                    Return "WPF60"
                Case WPF6
                    Return "WPF6"
                Case WPH60
                    Return "WPH60"
                Case WPH1000 'WPH1000
                    Return "WPH1000"
                Case WPwifi
                    Return "WP-wifi"
                Case WP50
                    Return "WP50"
                Case Else
                    Return "unknow"
            End Select
        End Get
    End Property

    Public ReadOnly Property hasMaxFastFeature() As Boolean
        Get
            ' True only for version 4 or 6 on type WPF18, WPF40 or WPF60: type 9 with version 4
            ' gives True, while type 9 with version 5 gives False.
            If (_version = 4 Or _version = 6) And (_type = WPF18 Or _type = WPF40 Or _type = WPF60) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property units() As String
        Get
            Select Case _type
                Case WPT, WPsmall, WPF3, WPF8, WPF6, WPT2, WPwifi, WPF18, WPF40, WPF60
                    Return "V/m"
                Case WPH60, WPH1000
                    Return "uT"
                Case WP50
                    Return "%"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

End Class
