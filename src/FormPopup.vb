''' <summary>
''' A short notice shown over the main window; ParameterBuilder.ShowPopup opens it and its timer
''' closes it.
''' </summary>
Public Class FormPopup
    Inherits Form
    Friend LblMessage As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter,
                                          .Font = New Font("Arial", 14, FontStyle.Bold)}

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        ShowInTaskbar = False
        StartPosition = FormStartPosition.Manual
        ClientSize = New Size(300, 90)
        Controls.Add(LblMessage)
    End Sub
End Class
