''' <summary>
''' Panel that paints through an off-screen buffer and skips background erasing.
''' </summary>
Public Class DoubleBufferedPanel
    Inherits Panel

    Public Sub New()
        Me.SetStyle(ControlStyles.DoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
    End Sub
End Class
