''' <summary>
''' Pairs display text with an integer value for list items. ToString returns the text, so a control
''' that shows items through ToString displays the text while code reads Value back.
''' </summary>
Public Class MonitEMListBoxItem

    Private mText As String
    Private mValue As Integer

    ''' <summary>
    ''' Both fields are set only here, so an item never changes after construction.
    ''' </summary>
    Public Sub New(ByVal pText As String, ByVal pValue As Integer)
        mText = pText
        mValue = pValue
    End Sub

    Public ReadOnly Property Text() As String
        Get
            Return mText
        End Get
    End Property

    Public ReadOnly Property Value() As Integer
        Get
            Return mValue
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return mText
    End Function


End Class
