''' <summary>
''' Declared in Common (autotuneForm); nothing opens it yet.
''' </summary>
Public Class FormAutotune
    Inherits Form

    Public Sub New()
        Text = "Autotune"
    End Sub
End Class
