''' <summary>
''' Lets the user pick one of the serial ports the system reports and exposes the choice through
''' SelectedComPort, which stays Nothing if no port is listed. On load the list is filled and its
''' first entry is selected, which raises SelectedIndexChanged and sets the property. OK and a
''' double-click both close the dialog with DialogResult.OK.
''' </summary>
Public Class SerialPortDialog

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Public Property SelectedComPort As String = Nothing

    Private Sub SerialPortDialog_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        For Each s As String In My.Computer.Ports.SerialPortNames
            Try
                ' A port name that fails to add is skipped, so the rest of the list still loads.
                LBComPort.Items.Add(s)
            Catch ex As Exception
            End Try
        Next
        If LBComPort.Items.Count > 0 Then LBComPort.SelectedIndex = 0
    End Sub

    Private Sub LBComPort_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles LBComPort.SelectedIndexChanged
        SelectedComPort = LBComPort.SelectedItem.ToString
    End Sub

    Private Sub LBComPort_MouseDoubleClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles LBComPort.MouseDoubleClick
        ' A double-click on empty space leaves SelectedItem as Nothing, and the dialog then stays
        ' open.
        If LBComPort.SelectedItem Is Nothing Then Return
        SelectedComPort = LBComPort.SelectedItem.ToString
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
