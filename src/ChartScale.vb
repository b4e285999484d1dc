''' <summary>
''' Draws the upper and lower limits of up to twelve traces as right-aligned labels with bracket
''' lines at the control's right edge. It uses one pane, or top and bottom halves when split. A
''' trace index from 0 to 11 selects an entry in parallel arrays for limit, colour, visibility, pane
''' and number format, and every setter invalidates the control so Paint redraws. Paint gathers each
''' pane's visible traces. When their limits all match it writes one shared label in AllSameColour,
''' otherwise one coloured row per trace, with upper rows stacking down from the top and lower rows
''' up from the bottom.
''' </summary>
Public Class ChartScale
    Dim fontScale As Font = New Font("Arial", 8)
    Dim sfScale As StringFormat = New StringFormat()
    ''' <summary>
    ''' Per-trace limits, indexed 0 to 11 like every array below; an index outside that range makes
    ''' the indexed properties throw IndexOutOfRangeException.
    ''' </summary>
    Dim upper As Single() = {10, 10, 10, 10, 10, 10, 10, 10, 10, 10, 10, 10}
    Dim lower As Single() = {-10, -10, -10, -10, -10, -10, -10, -10, -10, -10, -10, -10}
    Dim tracecolour As Color() = {Color.Red, Color.Green, Color.Blue, Color.Red, Color.Green, Color.Blue, Color.Red, Color.Green, Color.Blue, Color.Red, Color.Green, Color.Blue}
    ''' <summary>
    ''' Only trace 0 is shown until SetVisible changes it.
    ''' </summary>
    Dim showTrace As Boolean() = {True, False, False, False, False, False, False, False, False, False, False, False}
    ''' <summary>
    ''' Pane value 0 puts a trace in the top (or only) pane and 1 in the bottom pane; with Split off
    ''' only pane value 0 is drawn, so by default traces 6 to 11 are never shown.
    ''' </summary>
    Dim tracePane As Integer() = {0, 0, 0, 0, 0, 0, 1, 1, 1, 1, 1, 1}
    Dim isSplit As Boolean = False
    Dim penScale As Pen = New Pen(Color.White, 1)
    Dim brushScale As SolidBrush = New SolidBrush(Color.White)
    Dim colourAllSame As Color = Color.Black
    Dim formatString As String() = {"N1", "N1", "N1", "N1", "N1", "N1", "N1", "N1", "N1", "N1", "N1", "N1"}
    ''' <summary>
    ''' Pixel gap between each pane's edge and its first label row.
    ''' </summary>
    Dim marginY As Integer = 1
    ''' <summary>
    ''' Row pitch in pixels; the default matches the 8-point font, since 8 times 1.2 is 9.6, which
    ''' rounds to 10.
    ''' </summary>
    Dim spacingY As Integer = 10

    Public Property ScaleFont() As Font
        Get
            Return fontScale
        End Get
        Set(ByVal Value As Font)
            fontScale = Value
            ' Row pitch follows the font: Size times 1.2, converted to Integer with rounding, so a
            ' Size of 10 gives 12.
            spacingY = fontScale.Size * 1.2
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Default indexed property, so chartScale(3) = 1 moves trace 3 into the bottom pane.
    ''' </summary>
    Default Public Property Pane(traceNumber As Integer) As Integer
        Get
            Return tracePane(traceNumber)
        End Get
        Set(ByVal Value As Integer)
            tracePane(traceNumber) = Value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' When True, Paint draws two panes that divide at Height / 2.
    ''' </summary>
    Public Property Split() As Boolean
        Get
            Return isSplit
        End Get
        Set(ByVal Value As Boolean)
            isSplit = Value
            Me.Invalidate()
        End Set
    End Property

    Public Property YMargin() As Integer
        Get
            Return marginY
        End Get
        Set(ByVal Value As Integer)
            marginY = Value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Numeric format passed to Single.ToString for trace i's labels; a string ToString cannot
    ''' parse throws FormatException during Paint.
    ''' </summary>
    Public Property Formatting(ByVal i As Integer) As String
        Get
            Return formatString(i)
        End Get
        Set(ByVal value As String)
            formatString(i) = value
            Me.Invalidate()
        End Set
    End Property

    Public Property ScaleColour() As Color
        Get
            Return penScale.Color
        End Get
        Set(ByVal Value As Color)
            penScale.Color = Value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Text colour used when all visible traces in a pane share one limit and a single label stands
    ''' for them.
    ''' </summary>
    Public Property AllSameColour() As Color
        Get
            Return colourAllSame
        End Get
        Set(ByVal Value As Color)
            colourAllSame = Value
            Me.Invalidate()
        End Set
    End Property

    Public Property SetColour(ByVal i As Integer) As Color
        Get
            Return tracecolour(i)
        End Get
        Set(ByVal value As Color)
            tracecolour(i) = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Stored as Single, so the value read back is the Single-rounded form of what was written; 0.1
    ''' returns about 0.1000000015.
    ''' </summary>
    Public Property SetUpper(ByVal i As Integer) As Double
        Get
            Return upper(i)
        End Get
        Set(ByVal value As Double)
            upper(i) = CSng(value)
            Me.Invalidate()
        End Set
    End Property

    Public Property SetLower(ByVal i As Integer) As Double
        Get
            Return lower(i)
        End Get
        Set(ByVal value As Double)
            lower(i) = CSng(value)
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Only visible traces get rows, and a pane with none draws just its bracket ticks.
    ''' </summary>
    Public Property SetVisible(ByVal i As Integer) As Boolean
        Get
            Return showTrace(i)
        End Get
        Set(ByVal value As Boolean)
            showTrace(i) = value
            Me.Invalidate()
        End Set
    End Property

    Private Sub ChartScale_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim g As Graphics = e.Graphics

        Dim maxAllPane As Single
        Dim minAllPane As Single

        ' Labels are right-aligned, so their right edge sits at Width - 6, just left of the
        ' bracket.
        sfScale.Alignment = StringAlignment.Far
        Dim paneCount As Integer = 1
        If isSplit Then
            paneCount = 2
        End If
        Dim paneVisible As Boolean() = {False, False, False, False, False, False, False, False, False, False, False, False}
        Dim totalVisible As Integer
        Dim paneNumber As Integer
        Dim n As Integer
        Dim yRow As Integer
        Dim i As Integer
        Dim yPosMax As Integer
        Dim yPosMin As Integer

        For paneNumber = 1 To paneCount
            sfScale.LineAlignment = StringAlignment.Near
            Dim datalog_Max() As Single = Nothing
            Dim datalog_Min() As Single = Nothing
            Dim datalog_c() As Color = Nothing
            Dim datalog_f() As String = Nothing
            totalVisible = 0
            For n = 0 To 11
                ' Gathers this pane's visible traces into compact lists in trace order. Loop pane
                ' 1 takes traces whose tracePane value is 0.
                If showTrace(n) And (tracePane(n) = paneNumber - 1) Then
                    ReDim Preserve datalog_Max(totalVisible)
                    ReDim Preserve datalog_Min(totalVisible)
                    ReDim Preserve datalog_c(totalVisible)
                    ReDim Preserve datalog_f(totalVisible)
                    datalog_Max(totalVisible) = upper(n)
                    datalog_Min(totalVisible) = lower(n)
                    datalog_c(totalVisible) = tracecolour(n)
                    datalog_f(totalVisible) = formatString(n)
                    paneVisible(totalVisible) = True
                    totalVisible = totalVisible + 1
                End If
            Next

            ' totalVisible becomes the last valid index, or -1 when the pane has no visible trace.
            ' In that case every later For loop runs zero times and allPaneSame stays True.
            totalVisible = totalVisible - 1
            Dim allPaneSame As Boolean = True
            If totalVisible >= 0 Then
                maxAllPane = datalog_Max(0)
                If totalVisible >= 1 Then
                    For i = 1 To totalVisible
                        If datalog_Max(i) <> maxAllPane Then
                            allPaneSame = False
                        End If
                    Next
                End If
            End If

            ' Upper rows start marginY below the pane top: with Height 200 and marginY 1, y is 1
            ' for pane 1 and 101 for pane 2.
            yPosMax = marginY
            yRow = yPosMax
            If paneNumber = 2 Then
                yPosMax = (Me.Height / 2) + marginY
                yRow = yPosMax
            End If

            ' Exact Single equality decides the case. Limits 10 and 10 give one label in
            ' AllSameColour using the first trace's format. Limits 10 and 20 give two rows, at y 1
            ' and 11, each in its trace colour.
            If allPaneSame Then
                brushScale.Color = colourAllSame
                For i = 0 To totalVisible
                    If paneVisible(i) = True Then
                        g.DrawString(maxAllPane.ToString(datalog_f(0)), fontScale, brushScale, Me.Width - 6, yRow, sfScale)
                        Exit For
                    End If
                Next
            Else
                For i = 0 To totalVisible
                    brushScale.Color = datalog_c(i)
                    If paneVisible(i) Then
                        g.DrawString(datalog_Max(i).ToString(datalog_f(i)), fontScale, brushScale, Me.Width - 6, yRow, sfScale)
                    End If
                    ' yRow ends one spacing below the last label, so the bracket spans every row.
                    yRow = yRow + spacingY
                Next
            End If
            ' Bracket: a tick from Width - 6 to Width - 1 at the top row, a vertical line at x =
            ' Width - 5 down to yRow, and a short tick at yRow. In the shared-label case yRow
            ' never moved, so the vertical line has zero length; in the 10 and 20 example it runs
            ' from 1 to 21.
            g.DrawLine(penScale, Me.Width - 6, yPosMax, Me.Width - 1, yPosMax)
            g.DrawLine(penScale, Me.Width - 5, yPosMax, Me.Width - 5, yRow)
            g.DrawLine(penScale, Me.Width - 6, yRow, Me.Width - 5, yRow)

            ' Lower limits have their baseline at yRow and stack upward from the bottom.
            sfScale.LineAlignment = StringAlignment.Far

            ' The equality test is repeated for the lower limits, independently of the upper
            ' result.
            allPaneSame = True
            If totalVisible >= 0 Then
                minAllPane = datalog_Min(0)
                If totalVisible >= 1 Then
                    For i = 1 To totalVisible
                        If datalog_Min(i) <> minAllPane Then
                            allPaneSame = False
                        End If
                    Next
                End If
            End If

            ' Lower rows sit marginY above the pane bottom: with Height 200 and marginY 1, the top
            ' pane of a split uses 99, and the bottom pane or an unsplit chart uses 198.
            yPosMin = (Me.Height / 2) - marginY
            yRow = yPosMin
            If paneNumber = 2 Or Not isSplit Then
                yPosMin = Me.Height - 1 - marginY
                yRow = yPosMin
            End If

            If allPaneSame Then
                brushScale.Color = colourAllSame
                For i = 0 To totalVisible
                    If paneVisible(i) Then
                        g.DrawString(minAllPane.ToString(datalog_f(0)), fontScale, brushScale, Me.Width - 6, yRow, sfScale)
                        Exit For
                    End If
                Next
            Else
                For i = 0 To totalVisible
                    brushScale.Color = datalog_c(i)
                    If paneVisible(i) Then
                        g.DrawString(datalog_Min(i).ToString(datalog_f(i)), fontScale, brushScale, Me.Width - 6, yRow, sfScale)
                    End If
                    ' Moves up one pitch per trace, so the second lower label's baseline is
                    ' spacingY above the first.
                    yRow = yRow - spacingY
                Next
            End If
            ' Mirror of the upper bracket, with the vertical line running up from yPosMin to the
            ' last yRow.
            g.DrawLine(penScale, Me.Width - 6, yPosMin, Me.Width - 1, yPosMin)
            g.DrawLine(penScale, Me.Width - 5, yPosMin, Me.Width - 5, yRow)
            g.DrawLine(penScale, Me.Width - 6, yRow, Me.Width - 5, yRow)
        Next

    End Sub

    Private Sub ChartScale_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' Every position depends on Width and Height, so ResizeRedraw makes a resize repaint the
        ' whole control rather than only newly exposed areas.
        SetStyle(ControlStyles.ResizeRedraw, True)
    End Sub
End Class
