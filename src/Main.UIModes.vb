Partial Public Class Main
    Inherits Form

    ''' <summary>
    ''' Groups the mode codes 0 to 2 so callers write UI.normal, UI.advanced or UI.administration.
    ''' </summary>
    Structure UI
        Public Const normal = 0
        Public Const advanced = 1
        Public Const administration = 2
    End Structure

End Class
