''' <summary>
''' A Panel that turns on double buffering in its constructor, so each repaint is drawn off-screen
''' before being shown.
''' </summary>
Public Class DBPanel
    Inherits Panel

    Public Sub New()
        Me.DoubleBuffered = True
    End Sub
End Class
