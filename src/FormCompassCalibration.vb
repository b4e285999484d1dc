''' <summary>
''' Declared in Common (compassCalForm); nothing opens it yet.
''' </summary>
Public Class FormCompassCalibration
    Inherits Form

    Public Sub New()
        Text = "Compass Calibration"
    End Sub
End Class
