''' <summary>
''' A ListView that paints double-buffered, so the lists of the Configuration and Charts tabs do
''' not flicker while their rows are updated.
''' </summary>
Public Class ListView_NoFlicker
    Inherits ListView

    Public Sub New()
        Me.DoubleBuffered = True
    End Sub
End Class
