''' <summary>
''' Panel that draws through an off-screen buffer and redraws on every resize.
''' </summary>
Public Class DoubleBufferedPanel
    Inherits Panel

    Public Sub New()
        Me.DoubleBuffered = True
        Me.ResizeRedraw = True
    End Sub
End Class
