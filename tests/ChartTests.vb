''' <summary>Job 6: the Charts tab drawing the chart sets' traces from the device's frames.</summary>
Public Class ChartTests

    ''' <summary>
    ''' DoEvents lets the tab switch be processed before a group is chosen; First throws if no group
    ''' has that text, so a missing chart set fails the test here.
    ''' </summary>
    Private Shared Sub PickGroup(ByVal form As FormMain, ByVal group As String)
        form.TabControl1.SelectedTab = form.TabCharts
        Application.DoEvents()
        form.Charting1.LVChartGroup.Items.Cast(Of ListViewItem).First(Function(i) i.Text = group).Selected = True
    End Sub

    <Fact>
    Public Sub StatusFramesGiveTheGeneralTracesTheirValues()
        Dim form As FormMain = OpenMain()
        Dim chart As ChartPlot = form.Charting1.SmartChart1.Chart1
        PickGroup(form, "General")
        Assert.Equal({"Battery Voltage", "Temperature", "Pressure"}, {chart.TraceName(0), chart.TraceName(1), chart.TraceName(2)})
        Using peer As New Peer
            ConnectBluetooth(peer)
            ' Payload pairs 4,126 make 1150, 0,250 make 250 and 39,148 make 10132 (39 × 256 +
            ' 148), which the assertion two lines down expects as 11.5, 25.0 and 1013.2.
            peer.Send(Frame(1, 0, 4, 126, 0, 250, 39, 148))
            Assert.True(Pump(Function() chart.Samples(2).Count = 1))
            Assert.Equal(New Single() {11.5!, 25.0!, 1013.2!}, {chart.Samples(0)(0).Y, chart.Samples(1)(0).Y, chart.Samples(2)(0).Y})

            ' While streaming is paused, the Shooting Mode frame sent after the status frame works
            ' as a marker: once its value has arrived, Samples(0) must still hold one point; the
            ' second click resumes and the next frame makes two.
            form.Charting1.BtnStream.PerformClick()
            peer.Send(Frame(1, 0, 4, 126, 0, 250, 39, 148))
            peer.Send(Frame(&H20, 0, 1))
            Assert.True(Pump(Function() parameterArray("Shooting Mode").value = 1))
            Assert.Single(chart.Samples(0))
            form.Charting1.BtnStream.PerformClick()
            peer.Send(Frame(1, 0, 4, 126, 0, 250, 39, 148))
            Assert.True(Pump(Function() chart.Samples(0).Count = 2))
            EndLink(peer)
        End Using
        form.Close()
    End Sub

    <Fact>
    Public Sub ZoomOffsetAndResetActOnTheSelectedTraceAndItsScale()
        Dim form As FormMain = OpenMain()
        Dim charting As Charting = form.Charting1
        Dim chart As ChartPlot = charting.SmartChart1.Chart1
        Dim scale As ChartScale = charting.SmartChart1.ChartScale1
        PickGroup(form, "General")
        Assert.Equal(0, chart.SelectedTrace)
        Assert.Equal({20.0, 0.0}, {scale.SetUpper(0), scale.SetLower(0)})
        ' The next assertion expects scale 2 to halve to 1 and the 20..0 window to narrow about
        ' its middle to 15..5; OffsetUp then moves the offset -10 to -9 and the window down to
        ' 14..4.
        charting.BtnScaleUp.PerformClick()
        Assert.Equal({1.0, 15.0, 5.0}, {chart.Scale(0), scale.SetUpper(0), scale.SetLower(0)})
        charting.BtnOffsetUp.PerformClick()
        Assert.Equal({-9.0, 14.0, 4.0}, {chart.Offset(0), scale.SetUpper(0), scale.SetLower(0)})
        ' The offset step follows the scale: at scale 1 OffsetUp moved -10 to -9, at scale 2
        ' OffsetDown moves -9 to -11, while trace 1 keeps its 5.
        charting.BtnScaleDown.PerformClick()
        charting.BtnOffsetDown.PerformClick()
        Assert.Equal({2.0, -11.0}, {chart.Scale(0), chart.Offset(0)})
        Assert.Equal(5.0, chart.Scale(1))

        charting.SmartChart1.SelectTrace(2)
        charting.CBShow.Checked = False
        Assert.False(chart.Display(2))
        Assert.False(scale.SetVisible(2))
        charting.DUDRate.SelectedItem = "0.5"
        Assert.Equal(0.5, chart.SecondsPerDivision)

        chart.AddSample(0, 11)
        ' Reset is expected to restore 2 and -10, General's first scale and offset under
        ' DefineChartSets(2, 0), and to clear the sample added above.
        charting.BtnResetChart.PerformClick()
        Assert.Equal({2.0, -10.0}, {chart.Scale(0), chart.Offset(0)})
        Assert.Empty(chart.Samples(0))
        form.Close()
    End Sub

    <Fact>
    Public Sub TracesGoToTheSlotsOfTheMapAndTheBottomPaneSplitsTheChart()
        Dim form As FormMain = OpenMain()
        Dim chart As ChartPlot = form.Charting1.SmartChart1.Chart1
        Using peer As New Peer
            ConnectBluetooth(peer)
            ' Payload 2, 0, 0, 6 is hardware 2, firmware 0.0 and comms revision 6; the link ends
            ' before Servos is picked, and its traces are still expected to follow that revision.
            peer.Send(Frame(&H76, 0, 2, 0, 0, 6))
            Assert.True(Pump(Function() hwdetails.commsRev = 6))
            EndLink(peer)
        End Using
        PickGroup(form, "General")
        Assert.False(form.Charting1.SmartChart1.ChartScale1.Split)
        PickGroup(form, "Servos")
        Assert.Equal("Camera Roll", chart.TraceName(6))
        Assert.Equal(20.0, chart.Scale(6))
        Assert.True(chart.Display(7))
        Assert.False(chart.Display(4))
        Assert.Null(chart.TraceName(4))
        Assert.True(form.Charting1.SmartChart1.ChartScale1.Split)
        form.Close()
    End Sub

    <Fact>
    Public Sub EveryChartSetHasOneEntryPerTraceInEachTable()
        ' For every revision, each chart set's five tables must be exactly as long as its
        ' parameter list.
        For Each revision In {(2, 0), (2, 3), (2, 4), (2, 5), (2, 6), (2, 8), (2, 10), (2, 11),
                              (5, 0), (5, 3), (5, 5), (5, 6), (5, 7), (5, 8), (5, 99), (7, 1), (0, 0)}
            DefineChartSets(revision.Item1, revision.Item2)
            For Each group In chartSetParameters.Keys
                Dim count As Integer = chartSetParameters(group).Length
                Assert.Equal({count, count, count, count, count}, {chartSetScales(group).Length, chartSetOffsets(group).Length,
                             chartSetMap(group).Length, chartSetEnable(group).Length, chartSetAutoOffsets(group).Length})
            Next
        Next
        DefineChartSets(2, 0)
        Assert.Equal({2.0, 5.0, 50.0}, chartSetScales("General"))
        Assert.Equal({-10.0, -50.0, -900.0}, chartSetOffsets("General"))
        DefineChartSets(5, 99)
        Assert.All(chartSetOffsets("Radio"), Sub(offset) Assert.Equal(-1500.0, offset))
    End Sub
End Class
