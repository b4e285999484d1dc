''' <summary>
''' File > About: the program's title (aboutTitle) and the connected device's hwdetails. FormMain
''' keeps one in Common.aboutForm and shows it again while it is not disposed.
''' </summary>
Public Class FormAbout
    Inherits Form
    Friend LblAbout As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(320, 140)
        Controls.Add(LblAbout)
    End Sub

    Private Sub FormAbout_Activated(sender As Object, e As EventArgs) Handles Me.Load, Me.Activated
        Text = "About " & aboutTitle
        LblAbout.Text = aboutTitle & vbCrLf & vbCrLf &
            "Hardware type " & hwdetails.hwType & vbCrLf &
            "Firmware " & hwdetails.fwMajor & "." & hwdetails.fwMinor & vbCrLf &
            "Comms revision " & hwdetails.commsRev
    End Sub
End Class
