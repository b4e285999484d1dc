''' <summary>
''' The chart of the Charts tab: the ChartScale at its left side and the plot area Chart1 of twelve
''' trace slots. Slots 0 to 5 are drawn in the top pane and 6 to 11 in the bottom one, which
''' appears (Split) while a shown trace sits there. Clicking a name in the legend selects that trace
''' and raises TraceChanged.
''' </summary>
Public Class SmartChart
    Inherits UserControl

    Public Event TraceChanged(ByVal trace As Integer)

    Friend WithEvents ChartScale1 As New ChartScale With {.Dock = DockStyle.Left, .Width = 60, .ScaleColour = Color.Black}
    Friend WithEvents Chart1 As New ChartPlot With {.Dock = DockStyle.Fill}

    Public Sub New()
        Controls.Add(Chart1)
        Controls.Add(ChartScale1)
        UpdateScale()
    End Sub

    ''' <summary>
    ''' Ten divisions high: a value v sits (v + offset) / scale divisions from its pane's centre, so
    ''' the pane spans 5 * scale - offset at the top to -5 * scale - offset at the bottom.
    ''' </summary>
    Private Sub UpdateScale() Handles Chart1.TracesChanged
        Dim split As Boolean = False
        For i As Integer = 0 To ChartPlot.SLOTS - 1
            ChartScale1.SetUpper(i) = 5 * Chart1.Scale(i) - Chart1.Offset(i)
            ChartScale1.SetLower(i) = -5 * Chart1.Scale(i) - Chart1.Offset(i)
            ChartScale1.SetColour(i) = Chart1.Colour(i)
            ChartScale1.SetVisible(i) = Chart1.Display(i)
            If Chart1.Display(i) And ChartScale1.Pane(i) = 1 Then split = True
        Next
        ChartScale1.Split = split
        Chart1.Split = split
    End Sub

    ''' <summary>
    ''' Selects a trace, as a click on its legend entry does, and raises TraceChanged.
    ''' </summary>
    Public Sub SelectTrace(ByVal trace As Integer) Handles Chart1.TraceClicked
        Chart1.SelectedTrace = trace
        RaiseEvent TraceChanged(trace)
    End Sub
End Class

''' <summary>
''' Plot area of SmartChart. Each slot has a name, colour, scale (units per division), offset and
''' Display state, and keeps its samples with their arrival time. The x axis is ten divisions of
''' SecondsPerDivision, the newest sample at the right edge.
''' </summary>
Public Class ChartPlot
    Inherits Control

    Public Const SLOTS As Integer = 12
    Private Const DIVISIONS As Integer = 10
    Private Const LEGEND_WIDTH As Integer = 150
    Private Const LEGEND_ROW As Integer = 14

    Friend Event TracesChanged()
    Friend Event TraceClicked(ByVal trace As Integer)

    Private names(SLOTS - 1) As String
    Private scales As Double() = {1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1}
    Private offsets(SLOTS - 1) As Double
    Private shown(SLOTS - 1) As Boolean
    Private colours As Color() = {Color.Red, Color.Lime, Color.DodgerBlue, Color.Yellow, Color.Magenta, Color.Cyan,
                                  Color.Orange, Color.White, Color.HotPink, Color.LightGreen, Color.LightSkyBlue, Color.Gold}
    Private traceSamples(SLOTS - 1) As List(Of PointF)
    Private clock As Stopwatch = Stopwatch.StartNew()
    Private secondsPerDiv As Double = 1
    Private isSplit As Boolean = False
    Private selected As Integer = -1

    Public Sub New()
        DoubleBuffered = True
        BackColor = Color.Black
        For i As Integer = 0 To SLOTS - 1
            traceSamples(i) = New List(Of PointF)
        Next
    End Sub

    Public Property TraceName(ByVal i As Integer) As String
        Get
            Return names(i)
        End Get
        Set(ByVal value As String)
            names(i) = value
            Invalidate()
        End Set
    End Property

    Public Property Colour(ByVal i As Integer) As Color
        Get
            Return colours(i)
        End Get
        Set(ByVal value As Color)
            colours(i) = value
            Changed()
        End Set
    End Property

    Public Shadows Property Scale(ByVal i As Integer) As Double
        Get
            Return scales(i)
        End Get
        Set(ByVal value As Double)
            scales(i) = value
            Changed()
        End Set
    End Property

    Public Property Offset(ByVal i As Integer) As Double
        Get
            Return offsets(i)
        End Get
        Set(ByVal value As Double)
            offsets(i) = value
            Changed()
        End Set
    End Property

    Public Property Display(ByVal i As Integer) As Boolean
        Get
            Return shown(i)
        End Get
        Set(ByVal value As Boolean)
            shown(i) = value
            Changed()
        End Set
    End Property

    Public Property SecondsPerDivision As Double
        Get
            Return secondsPerDiv
        End Get
        Set(ByVal value As Double)
            secondsPerDiv = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The selected trace, -1 for none; its legend entry is framed.
    ''' </summary>
    Public Property SelectedTrace As Integer
        Get
            Return selected
        End Get
        Set(ByVal value As Integer)
            selected = value
            Invalidate()
        End Set
    End Property

    Friend Property Split As Boolean
        Get
            Return isSplit
        End Get
        Set(ByVal value As Boolean)
            isSplit = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The samples of a slot, as (seconds since the chart started, value).
    ''' </summary>
    Public ReadOnly Property Samples(ByVal i As Integer) As List(Of PointF)
        Get
            Return traceSamples(i)
        End Get
    End Property

    ''' <summary>
    ''' Adds a sample to a slot with its arrival time; samples older than the x axis are dropped.
    ''' </summary>
    Public Sub AddSample(ByVal i As Integer, ByVal value As Double)
        Dim now As Single = CSng(clock.Elapsed.TotalSeconds)
        traceSamples(i).Add(New PointF(now, CSng(value)))
        While traceSamples(i).Count > 0 AndAlso traceSamples(i)(0).X < now - DIVISIONS * secondsPerDiv
            traceSamples(i).RemoveAt(0)
        End While
        Invalidate()
    End Sub

    Public Sub Clear()
        For i As Integer = 0 To SLOTS - 1
            traceSamples(i).Clear()
        Next
        Invalidate()
    End Sub

    Private Sub Changed()
        Invalidate()
        RaiseEvent TracesChanged()
    End Sub

    Private Function PaneRect(ByVal slot As Integer) As Rectangle
        If Not isSplit Then Return New Rectangle(0, 0, Width - 1, Height - 1)
        Dim half As Integer = Height \ 2
        If slot < SLOTS \ 2 Then Return New Rectangle(0, 0, Width - 1, half - 1)
        Return New Rectangle(0, half, Width - 1, Height - half - 1)
    End Function

    ''' <summary>
    ''' Where the legend entry of the row-th named trace is drawn and clicked.
    ''' </summary>
    Private Function LegendRect(ByVal row As Integer) As Rectangle
        Return New Rectangle(4, 4 + row * LEGEND_ROW, LEGEND_WIDTH, LEGEND_ROW)
    End Function

    Private Sub ChartPlot_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        Dim g As Graphics = e.Graphics
        Using grid As New Pen(Color.FromArgb(60, 60, 60))
            For Each pane As Rectangle In If(isSplit, {PaneRect(0), PaneRect(SLOTS - 1)}, {PaneRect(0)})
                For d As Integer = 0 To DIVISIONS
                    Dim x As Single = pane.Left + pane.Width * d / DIVISIONS
                    Dim y As Single = pane.Top + pane.Height * d / DIVISIONS
                    g.DrawLine(grid, x, pane.Top, x, pane.Bottom)
                    g.DrawLine(grid, pane.Left, y, pane.Right, y)
                Next
            Next
        End Using

        Dim now As Double = clock.Elapsed.TotalSeconds
        For i As Integer = 0 To SLOTS - 1
            If Not shown(i) Or traceSamples(i).Count < 2 Or scales(i) = 0 Then Continue For
            Dim pane As Rectangle = PaneRect(i)
            Dim points(traceSamples(i).Count - 1) As PointF
            For k As Integer = 0 To traceSamples(i).Count - 1
                Dim s As PointF = traceSamples(i)(k)
                points(k).X = CSng(pane.Right - (now - s.X) / (DIVISIONS * secondsPerDiv) * pane.Width)
                points(k).Y = CSng(pane.Top + pane.Height / 2 - (s.Y + offsets(i)) / scales(i) * pane.Height / DIVISIONS)
            Next
            g.SetClip(pane)
            Using p As New Pen(colours(i), 1)
                g.DrawLines(p, points)
            End Using
            g.ResetClip()
        Next

        Dim row As Integer = 0
        For i As Integer = 0 To SLOTS - 1
            If String.IsNullOrEmpty(names(i)) Then Continue For
            Dim r As Rectangle = LegendRect(row)
            Using b As New SolidBrush(If(shown(i), colours(i), Color.Gray))
                g.DrawString(names(i), Font, b, r.Location)
            End Using
            If i = selected Then g.DrawRectangle(Pens.White, r)
            row += 1
        Next
    End Sub

    Private Sub ChartPlot_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseClick
        Dim row As Integer = 0
        For i As Integer = 0 To SLOTS - 1
            If String.IsNullOrEmpty(names(i)) Then Continue For
            If LegendRect(row).Contains(e.Location) Then
                RaiseEvent TraceClicked(i)
                Exit Sub
            End If
            row += 1
        Next
    End Sub
End Class
