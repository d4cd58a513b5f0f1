''' <summary>
''' Stores the information of a font change event.
''' </summary>
Public Class OnFontChangedEventArgs
    Inherits EventArgs

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Set to the font just applied, as passed to ChangeFont.
    ''' </summary>
    Public Property Font() As Font

End Class
