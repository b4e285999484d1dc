' Draws a horizontal bar gauge: a scale rectangle between the left and right margins, with a bar
' whose length is proportional to where the value sits between minimum and maximum. The bar's
' colour depends on which of three bands, split by two thresholds, the value falls in. Every
' property setter stores its field and calls Invalidate, so the Paint handler rebuilds all
' geometry from the current fields on each repaint. The Load handler sets both StringFormats to
' right-aligned and vertically centred, which is what places the title and value text as Paint
' expects.
Option Explicit On

Public Class BarIndicator

#Region "Members..."
#Region "General Member Variables..."
    ''' <summary>
    ''' Pixels excluded from the scale on each side; the title is drawn inside the left margin and
    ''' the value text inside the right margin.
    ''' </summary>
    Private marginLeft As Integer = 20
    Private marginRight As Integer = 20

    ''' <summary>
    ''' Shared by both the title and the value text.
    ''' </summary>
    Private f As New Font(FontFamily.GenericSansSerif, 10.0!)
    Private parameterString As String = "Par"
    Private valueParameter As Single = 10.0!
    Private formatValue As String = "N1"
    Private unitString As String = "V"
    Private minimum As Single = 8.0!
    Private maximum As Single = 13.0!
    Private thresholdLower As Single = 10.0!
    Private thresholdUpper As Single = 11.1!

    Private penScale As New Pen(Color.White, 1)
    Private brushLower As New SolidBrush(Color.Red)
    ''' <summary>
    ''' The darker companion brushes fill the lower strip of the bar; they start as fixed named
    ''' colours until a colour setter recomputes them.
    ''' </summary>
    Private brushLower2 As New SolidBrush(Color.DarkRed)
    Private brushMiddle As New SolidBrush(Color.Orange)
    Private brushMiddle2 As New SolidBrush(Color.DarkOrange)
    Private brushUpper As New SolidBrush(Color.Green)
    Private brushUpper2 As New SolidBrush(Color.DarkGreen)
    Private brushText As New SolidBrush(Color.White)
    Private brushScaleBackground As New SolidBrush(Color.Gray)

    ''' <summary>
    ''' Fraction of the control height taken by the bar and scale; 0.5 on a 40 px control gives a 20
    ''' px bar.
    ''' </summary>
    Private heightBar As Single = 0.5!

    Private fsParameter As New StringFormat()
    Private fsValue As New StringFormat()

    ''' <summary>
    ''' These gate the two DrawString calls in Paint.
    ''' </summary>
    Private showTitle As Boolean = True
    Private showValue As Boolean = True
#End Region

#End Region

#Region "Properties"
    Public Property BarValue() As Single
        Get
            Return valueParameter
        End Get
        Set(ByVal Value As Single)
            valueParameter = Value
            Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Paint divides by (maximum - minimum), so the minimum and maximum must differ and the maximum
    ''' should be the larger.
    ''' </summary>
    Public Property MinValue() As Single
        Get
            Return minimum
        End Get
        Set(ByVal Value As Single)
            minimum = Value
            Invalidate()
        End Set
    End Property
    Public Property MaxValue() As Single
        Get
            Return maximum
        End Get
        Set(ByVal Value As Single)
            maximum = Value
            Invalidate()
        End Set
    End Property
    Public Property LowerThreshold() As Single
        Get
            Return thresholdLower
        End Get
        Set(ByVal Value As Single)
            thresholdLower = Value
            Invalidate()
        End Set
    End Property
    Public Property UpperThreshold() As Single
        Get
            Return thresholdUpper
        End Get
        Set(ByVal Value As Single)
            thresholdUpper = Value
            Invalidate()
        End Set
    End Property
    Public Property LowerColour() As Color
        Get
            Return brushLower.Color
        End Get
        Set(ByVal Value As Color)
            brushLower.Color = Value
            ' Each channel is scaled by 0.9 and implicitly converted to Integer with banker's
            ' rounding, so Red (255,0,0) becomes (230,0,0); FromArgb with three arguments makes
            ' the shade fully opaque.
            brushLower2.Color = Color.FromArgb(brushLower.Color.R * 0.9, brushLower.Color.G * 0.9, brushLower.Color.B * 0.9)
            Invalidate()
        End Set
    End Property
    Public Property MiddleColour() As Color
        Get
            Return brushMiddle.Color
        End Get
        Set(ByVal Value As Color)
            brushMiddle.Color = Value
            brushMiddle2.Color = Color.FromArgb(brushMiddle.Color.R * 0.9, brushMiddle.Color.G * 0.9, brushMiddle.Color.B * 0.9)
            Invalidate()
        End Set
    End Property
    Public Property UpperColour() As Color
        Get
            Return brushUpper.Color
        End Get
        Set(ByVal Value As Color)
            brushUpper.Color = Value
            brushUpper2.Color = Color.FromArgb(brushUpper.Color.R * 0.9, brushUpper.Color.G * 0.9, brushUpper.Color.B * 0.9)
            Invalidate()
        End Set
    End Property
    Public Property ScaleColour() As Color
        Get
            Return penScale.Color
        End Get
        Set(ByVal Value As Color)
            penScale.Color = Value
            Invalidate()
        End Set
    End Property
    Public Property TextColour() As Color
        Get
            Return brushText.Color
        End Get
        Set(ByVal Value As Color)
            brushText.Color = Value
            Invalidate()
        End Set
    End Property
    Public Property ScaleBackgroundColour() As Color
        Get
            Return brushScaleBackground.Color
        End Get
        Set(ByVal Value As Color)
            brushScaleBackground.Color = Value
            Invalidate()
        End Set
    End Property

    Public Property LeftMargin() As Integer
        Get
            Return marginLeft
        End Get
        Set(ByVal Value As Integer)
            marginLeft = Value
            Invalidate()
        End Set
    End Property
    Public Property RightMargin() As Integer
        Get
            Return marginRight
        End Get
        Set(ByVal Value As Integer)
            marginRight = Value
            Invalidate()
        End Set
    End Property

    Public Property DisplayFont() As Font
        Get
            Return f
        End Get
        Set(ByVal Value As Font)
            f = Value
            Invalidate()
        End Set
    End Property
    Public Property Parameter() As String
        Get
            Return parameterString
        End Get
        Set(ByVal Value As String)
            parameterString = Value
            Invalidate()
        End Set
    End Property
    Public Property Formatting() As String
        Get
            Return formatValue
        End Get
        Set(ByVal Value As String)
            formatValue = Value
            Invalidate()
        End Set
    End Property
    Public Property BarHeight() As Single
        Get
            Return heightBar
        End Get
        Set(ByVal Value As Single)
            heightBar = Value
            Invalidate()
        End Set
    End Property
    Public Property Units() As String
        Get
            Return unitString
        End Get
        Set(ByVal Value As String)
            unitString = Value
            Invalidate()
        End Set
    End Property
#End Region

#Region "Methods..."

#Region "Events..."
    Private Sub BarIndicator_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim g As Graphics = e.Graphics
        Dim heightControl As Integer = Height
        Dim widthControl As Integer = Width

        Dim value As Single = valueParameter

        ' Only the top is clamped, so an overshoot fills the whole scale; a value at or below
        ' minimum matches no colour branch, and no bar is drawn.
        If value > maximum Then value = maximum

        ' Right-aligned with its end 2 px left of where the scale starts, so the title sits just
        ' to the left of the scale.
        If showTitle Then g.DrawString(parameterString, f, brushText, marginLeft - 2, heightControl / 2.0!, fsParameter)
        ' Uses the unclamped value, so the text shows the true reading even when the bar is capped
        ' at maximum.
        If showValue Then g.DrawString(valueParameter.ToString(formatValue) + unitString, f, brushText, widthControl - 1, heightControl / 2.0!, fsValue)

        ' Pixels per unit times the offset from minimum. A 200 px width with 20 px margins leaves
        ' 160 px; with a range of 8 to 13 that is 32 px per unit, so a value of 10 gives 64 px.
        Dim widthValue As Single = (widthControl - marginRight - marginLeft) / (maximum - minimum) * (value - minimum)
        Dim widthThresholdLower As Single = (widthControl - marginRight - marginLeft) / (maximum - minimum) * (thresholdLower - minimum)
        Dim widthThresholdUpper As Single = (widthControl - marginRight - marginLeft) / (maximum - minimum) * (thresholdUpper - minimum)

        ' Both are Integers, so results are rounded. A 40 px control with a 0.5 fraction gives a
        ' 20 px bar starting at 10, which centres it vertically.
        Dim heightOfBar As Integer = heightControl * heightBar
        Dim startOfBar As Integer = (heightControl - heightOfBar) / 2

        Dim rBar As New Rectangle(marginLeft, startOfBar, widthValue, heightOfBar)
        Dim rScale As New Rectangle(marginLeft, startOfBar, widthControl - marginLeft - marginRight, heightOfBar)

        ' The background is painted first so the bar and outline land on top of it.
        g.FillRectangle(brushScaleBackground, rScale)
        ' Overpaints the bottom 35% of the bar with the darker shade for a two-tone look; with a
        ' 20 px bar the strip starts 13 px down and is 7 px tall.
        Dim rBar2 As New Rectangle(marginLeft, startOfBar + heightOfBar * 0.65, widthValue, heightOfBar * 0.35)

        ' The bands are (minimum, lower], (lower, upper] and above upper. With the defaults, a
        ' value of 10 equals the lower threshold and draws red.
        If (value > minimum) And (value <= thresholdLower) Then
            g.FillRectangle(brushLower, rBar)
            g.FillRectangle(brushLower2, rBar2)
        ElseIf (value > thresholdLower) And (value <= thresholdUpper) Then
            g.FillRectangle(brushMiddle, rBar)
            g.FillRectangle(brushMiddle2, rBar2)
        ElseIf (value > thresholdUpper) Then
            g.FillRectangle(brushUpper, rBar)
            g.FillRectangle(brushUpper2, rBar2)
        End If

        ' The outline is drawn last so the border stays visible over the bar's edges.
        g.DrawRectangle(penScale, rScale)
    End Sub
    Private Sub BarIndicator_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        fsParameter.Alignment = StringAlignment.Far
        fsParameter.LineAlignment = StringAlignment.Center

        fsValue.Alignment = StringAlignment.Far
        fsValue.LineAlignment = StringAlignment.Center
    End Sub
#End Region

#End Region

End Class
