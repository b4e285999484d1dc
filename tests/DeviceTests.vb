''' <summary>Jobs 5, 7, 8 and 10: what the main window does with the device's frames.</summary>
Public Class DeviceTests

    Private Shared Function ChartGroups(ByVal form As FormMain) As String()
        Return form.Charting1.LVChartGroup.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
    End Function

    <Fact>
    Public Sub BoardRevisionSetsTheDetailsAndLoadsItsChartSetsOrTheDefault()
        Dim form As FormMain = OpenMain()
        ' Before any board revision arrives only the General chart set is listed.
        Assert.Equal({"General"}, ChartGroups(form))
        Using peer As New Peer
            ConnectBluetooth(peer)
            ' Payload 2, 1, 7, 10 is hardware 2, firmware 1.7 and comms revision 10; the group
            ' list must then equal chartSetParameters' keys in order.
            peer.Send(Frame(&H76, 0, 2, 1, 7, 10))
            Assert.True(Pump(Function() hwdetails.commsRev = 10))
            Assert.Equal(New Integer() {2, 1, 7}, {hwdetails.hwType, hwdetails.fwMajor, hwdetails.fwMinor})
            Assert.Contains("Motor RPM", ChartGroups(form))
            Assert.Equal(chartSetParameters.Keys.ToArray(), ChartGroups(form))

            form.MenuAbout.PerformClick()
            Dim about As FormAbout = aboutForm
            Assert.True(about.Visible)
            Assert.Contains("Priletor 3.31", about.LblAbout.Text)
            Assert.Contains("Hardware type 2", about.LblAbout.Text)
            Assert.Contains("Firmware 1.7", about.LblAbout.Text)
            Assert.Contains("Comms revision 10", about.LblAbout.Text)
            ' A second About click must reuse the open form rather than build a new one.
            form.MenuAbout.PerformClick()
            Assert.Same(about, aboutForm)
            about.Close()

            ' Hardware type 9 with comms 99 brings the list back to General alone.
            peer.Send(Frame(&H76, 0, 9, 0, 0, 99))
            Assert.True(Pump(Function() hwdetails.commsRev = 99))
            Assert.Equal({"General"}, ChartGroups(form))
            EndLink(peer)
        End Using
        form.Close()
    End Sub

    <Fact>
    Public Sub ParameterEditorShowsChoiceNamesAndNudgesOnlyConfigParameters()
        Dim form As FormMain = OpenMain()
        Dim lists As Configuration = form.Configuration1
        Assert.Equal({"General", "Camera"}, lists.LVParameterGroup.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        Using peer As New Peer
            ConnectBluetooth(peer)
            lists.LVParameterGroup.Items(1).Selected = True
            ' Shooting Mode 2 shows as Timelapse; one BtnInc click is then expected to send two
            ' nudge frames, F6 then 4, eight bytes each.
            peer.Send(Frame(&H20, 0, 2))
            Assert.True(Pump(Function() lists.LVParameters.Items(0).SubItems(1).Text = "Timelapse"))
            lists.LVParameters.Items(0).Selected = True
            Assert.True(lists.BtnInc.Enabled)
            lists.BtnInc.PerformClick()
            Assert.Equal(Frame(&HA0, 0, &HF6).Concat(Frame(&HA0, 0, 4)), peer.Receive(16))

            lists.LVParameterGroup.Items(0).Selected = True
            Assert.Equal("Battery Voltage", lists.LVParameters.Items(0).Text)
            lists.LVParameters.Items(0).Selected = True
            ' For Battery Voltage Inc stays disabled, and even with the buttons forced on, Dec
            ' must send nothing within 300 ms.
            Assert.False(lists.BtnInc.Enabled)
            lists.EnableNudgeButtons(True)
            lists.BtnDec.PerformClick()
            Threading.Thread.Sleep(300)
            Assert.False(peer.Stream.DataAvailable)
            EndLink(peer)
        End Using
        form.Close()
    End Sub

    <Fact>
    Public Sub StatusFrameMovesTheBatteryGaugeAndTheGeneralValues()
        Dim form As FormMain = OpenMain()
        Dim gauge As BarIndicator = barGraphArray(0).controlHandle
        Assert.Same(form.StatusRow, gauge.Parent)
        ' The gauge sits in the status row with range 8 to 13 and thresholds 10 and 11.1; the
        ' status frame's 1150 then reads 11.5 on it and in the General rows as 11.50, 25.0 and
        ' 1013.2.
        Assert.Equal(New Single() {8, 13, 10, 11.1!}, {gauge.MinValue, gauge.MaxValue, gauge.LowerThreshold, gauge.UpperThreshold})
        form.Configuration1.LVParameterGroup.Items(0).Selected = True
        Using peer As New Peer
            ConnectBluetooth(peer)
            peer.Send(Frame(1, 0, 4, 126, 0, 250, 39, 148))
            Assert.True(Pump(Function() gauge.BarValue = 11.5!))
            Dim rows = form.Configuration1.LVParameters.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text)
            Assert.Equal({"11.50", "25.0", "1013.2"}, rows)
            Assert.Equal(11.5, parameterArray("Battery Voltage").value)
            EndLink(peer)
        End Using
        form.Close()
    End Sub
End Class
