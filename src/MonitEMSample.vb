''' <summary>
''' Holds one sample's readings for the X, Y and Z axes, each with companion _mV, _fast and _noise
''' values, plus Total, Total_fast, Average and an IsAverageValid flag. Every Double setter drops
''' NaN assignments, so a property keeps its previous value instead of becoming NaN. The axis, fast,
''' Total, Total_fast and Average fields start as NaN, so reading NaN from them means they were
''' never assigned. The mV and noise fields start at 0. No member derives one value from another, so
''' callers fill and read them in any order.
''' </summary>
Public Class MonitEMSample

    Private _X As Double = Double.NaN
    ''' <summary>
    ''' Starts at 0 rather than NaN, so a read cannot tell "never set" apart from a real zero; the
    ''' same holds for the Y and Z mV fields.
    ''' </summary>
    Private _X_mV As Double
    Private _Y As Double = Double.NaN
    Private _Y_mV As Double
    Private _Z As Double = Double.NaN
    Private _Z_mV As Double

    ''' <summary>
    ''' The fast fields start as NaN like the main axis fields, so a NaN read means no value has
    ''' been stored yet.
    ''' </summary>
    Private _X_fast As Double = Double.NaN
    Private _Y_fast As Double = Double.NaN
    Private _Z_fast As Double = Double.NaN
    ''' <summary>
    ''' The noise fields default to 0, not NaN.
    ''' </summary>
    Private _X_noise As Double
    Private _Y_noise As Double
    Private _Z_noise As Double

    Private _Total As Double = Double.NaN
    Private _Total_fast As Double = Double.NaN
    Private _Average As Double = Double.NaN
    ''' <summary>
    ''' Defaults to False and is changed only through IsAverageValid; nothing here updates it when
    ''' Average is set.
    ''' </summary>
    Private _IsAverageValid As Boolean

    ''' <summary>
    ''' Unlike the Double properties, this setter has no filter, so it can be set back to False.
    ''' </summary>
    Property IsAverageValid As Boolean
        Set(value As Boolean)
            _IsAverageValid = value
        End Set
        Get
            Return _IsAverageValid
        End Get
    End Property
    Property X As Double
        Get
            Return _X
        End Get
        Set(value As Double)
            ' For example, X = 1.5 followed by X = Double.NaN leaves X at 1.5. Only NaN is
            ' rejected, so infinities are stored, and X can never be reset to NaN.
            If Not Double.IsNaN(value) Then
                _X = value
            End If
        End Set
    End Property
    Property X_fast As Double

        Get
            Return _X_fast
        End Get
        Set(value As Double)
            If Not Double.IsNaN(value) Then
                _X_fast = value
            End If
        End Set
    End Property

    Property X_noise As Double

        Get
            Return _X_noise
        End Get
        Set(value As Double)

            If Not Double.IsNaN(value) Then
                _X_noise = value
            End If

        End Set
    End Property

    Property X_mV As Double
        Get
            Return _X_mV
        End Get
        Set(value As Double)
            If Not Double.IsNaN(value) Then
                _X_mV = value
            End If
        End Set

    End Property


    Property Y As Double
        Get
            Return _Y
        End Get
        Set(value As Double)
            If Not Double.IsNaN(value) Then
                _Y = value
            End If
        End Set

    End Property

    Property Y_fast As Double

        Get
            Return _Y_fast
        End Get
        Set(value As Double)
            If Not Double.IsNaN(value) Then
                _Y_fast = value
            End If
        End Set

    End Property

    Property Y_noise As Double

        Get
            Return _Y_noise
        End Get
        Set(value As Double)
            If Not Double.IsNaN(value) Then
                _Y_noise = value
            End If
        End Set

    End Property
    Property Y_mV As Double

        Get
            Return _Y_mV
        End Get
        Set(value As Double)

            If Not Double.IsNaN(value) Then
                _Y_mV = value
            End If

        End Set

    End Property
    Property Z As Double
        Get
            Return _Z
        End Get
        Set(value As Double)
            If Not Double.IsNaN(value) Then
                _Z = value
            End If

        End Set
    End Property

    Property Z_fast As Double
        Get
            Return _Z_fast
        End Get
        Set(value As Double)

            If Not Double.IsNaN(value) Then
                _Z_fast = value
            End If

        End Set
    End Property

    Property Z_noise As Double
        Get
            Return _Z_noise
        End Get
        Set(value As Double)

            If Not Double.IsNaN(value) Then
                _Z_noise = value
            End If

        End Set
    End Property
    Property Z_mV As Double
        Get
            Return _Z_mV
        End Get
        Set(value As Double)

            If Not Double.IsNaN(value) Then
                _Z_mV = value
            End If

        End Set
    End Property

    Property Total As Double
        Get
            Return _Total
        End Get
        Set(value As Double)

            ' Total is stored as given; it is not computed from X, Y and Z here.
            If Not Double.IsNaN(value) Then
                _Total = value
            End If

        End Set
    End Property

    Property Total_fast As Double
        Get
            Return _Total_fast
        End Get
        Set(value As Double)

            If Not Double.IsNaN(value) Then
                _Total_fast = value
            End If

        End Set
    End Property

    Property Average As Double
        Get
            Return _Average
        End Get
        Set(value As Double)

            ' Storing a new Average leaves IsAverageValid unchanged, so the caller must keep the
            ' two consistent.
            If Not Double.IsNaN(value) Then
                _Average = value
            End If

        End Set
    End Property

End Class
