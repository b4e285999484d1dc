''' <summary>
''' Relays clicks and selections on a chart panel's controls to listeners as events, and sizes the
''' panel's layout and list font to the control's current size. Both resize handlers clamp their
''' results into fixed ranges. Choosing a group highlights one list item and reports that item's
''' first subitem text. The offset and zoom buttons report steps of +1 or -1, and the stream button
''' flips its image and reports the matching on/off state. When the embedded chart reports a trace
''' change, the show checkbox is synced to that trace, which can raise ShowChanged in turn.
''' </summary>
Public Class Charting
    Private groupColumnFraction As Single = 0.3
    Private groupColumnMaxWidth As Integer = 300
    Private groupColumnMinWidth As Integer = 85
    Private fontSizeFraction As Single = 0.09
    Public Event SelectedGroupChanged(ByVal group As String)
    Public Event OffsetChanged(ByVal delta As Integer)
    Public Event ZoomChanged(ByVal direction As Integer)
    Public Event RateChanged()
    Public Event ShowChanged(ByVal show As Boolean)
    Public Event ResetChart()
    Public Event StreamingChanged(ByVal streaming As Boolean)

    Private Sub SmartChart1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles SmartChart1.Resize

        ' set trace channel to some fraction of the chart width (upt to some maximum)
        Dim width As Integer = SmartChart1.Width
        ' The smaller side of the chart drives the column. An 800x500 chart gives 500 * 0.3 = 150,
        ' which stays inside 85..300. A 200x200 chart gives 60, which is raised to 85.
        If SmartChart1.Height < width Then width = SmartChart1.Height
        Dim trace_width As Integer = CInt(width * groupColumnFraction)
        If trace_width > groupColumnMaxWidth Then trace_width = groupColumnMaxWidth
        If trace_width < groupColumnMinWidth Then trace_width = groupColumnMinWidth
        TableLayoutPanel1.ColumnStyles(0).Width = trace_width

    End Sub

    Private Sub LVChartGroup_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles LVChartGroup.Resize

        ' set font size
        Dim font_size As Single = LVChartGroup.Width * fontSizeFraction
        If font_size < 8 Then font_size = 8
        If font_size > 16 Then font_size = 16
        LVChartGroup.Font = New Font("Arial", font_size)

        ' set width on columns (eg for resize)
        If LVChartGroup.Columns.Count = 1 Then
            ' Only a single-column list is stretched, kept 3 pixels narrower than the client area.
            LVChartGroup.Columns(0).Width = LVChartGroup.ClientSize.Width - 3
        End If
        LVChartGroup.Invalidate()

    End Sub

    Private Sub LVChartGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LVChartGroup.SelectedIndexChanged

        ' color selected group
        If LVChartGroup.SelectedIndices.Count > 0 Then
            ' Only the first selected index is painted yellow, and every other item goes back to
            ' the list's own background. The event then carries that item's first subitem text.
            For i As Integer = 0 To LVChartGroup.Items.Count - 1
                If (i = LVChartGroup.SelectedIndices(0)) Then
                    LVChartGroup.Items(i).BackColor = Color.Yellow
                Else
                    LVChartGroup.Items(i).BackColor = Me.LVChartGroup.BackColor
                End If
            Next
            ' tell trace controls
            RaiseEvent SelectedGroupChanged(LVChartGroup.Items(LVChartGroup.SelectedIndices(0)).SubItems(0).Text)
        End If

    End Sub

    ''' <summary>
    ''' Offset and zoom events carry a unit step of +1 or -1, and listeners decide how much one step
    ''' changes the chart.
    ''' </summary>
    Private Sub BtnOffsetUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOffsetUp.Click
        RaiseEvent OffsetChanged(1)
    End Sub

    Private Sub BtnOffsetDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOffsetDown.Click
        RaiseEvent OffsetChanged(-1)
    End Sub

    Private Sub BtnScaleUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnScaleUp.Click
        RaiseEvent ZoomChanged(1)
    End Sub

    Private Sub BtnScaleDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnScaleDown.Click
        RaiseEvent ZoomChanged(-1)
    End Sub

    Private Sub BtnResetChart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnResetChart.Click
        RaiseEvent ResetChart()
    End Sub

    Private Sub DUDRate_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DUDRate.SelectedItemChanged
        ' This event carries no value, so handlers must read the rate themselves.
        RaiseEvent RateChanged()
    End Sub

    Private Sub CBShow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBShow.CheckedChanged
        RaiseEvent ShowChanged(CBShow.Checked)
    End Sub

    Private Sub TraceChanged(ByVal trace As Integer) Handles SmartChart1.TraceChanged
        CBShow.Enabled = True
        ' Assigning Checked raises CheckedChanged when the value differs. That sends ShowChanged
        ' back out with the trace's current display flag.
        CBShow.Checked = SmartChart1.Chart1.Display(trace)
    End Sub

    Private Sub BtnStream_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnStream.Click
        ' Image index 1 is set together with streaming off, and index 0 together with streaming
        ' on, so the icon tracks the last reported state.
        If BtnStream.ImageIndex = 0 Then
            BtnStream.ImageIndex = 1
            RaiseEvent StreamingChanged(False)
        Else
            BtnStream.ImageIndex = 0
            RaiseEvent StreamingChanged(True)
        End If
    End Sub
End Class
