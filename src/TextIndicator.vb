''' <summary>
''' Paints a control showing a background bar between the left and right margins, vertically
''' centred, with a parameter label right-aligned just left of the bar and info text left-aligned at
''' the bar's start. Every property setter stores its value and calls Invalidate, so the next Paint
''' uses it. The string formats are only configured in the Load handler, and Paint's placement of
''' both strings depends on those alignments.
''' </summary>
Public Class TextIndicator

    Dim marginLeft As Integer = 20
    Dim marginRight As Integer = 20
    Dim brushParameterText As New SolidBrush(Color.White)
    Dim brushInfoText As New SolidBrush(Color.White)
    Dim brushInfoBackground As New SolidBrush(Color.Gray)
    ''' <summary>
    ''' Fraction of the control's height that the bar occupies.
    ''' </summary>
    Dim heightBar As Single = 0.5

    Dim fsParameter As New StringFormat
    Dim fsInfo As New StringFormat
    Dim fontParameter As New Font(FontFamily.GenericSansSerif, 10)
    Dim fontInfo As New Font(FontFamily.GenericSansSerif, 10)

    Dim parameterString As String = "Par"
    Dim textString As String = "OK"

    Property Parameter As String
        Get
            Return parameterString
        End Get
        Set(ByVal value As String)
            parameterString = value
            Invalidate()
        End Set
    End Property

    Property InfoText As String
        Get
            Return textString
        End Get
        Set(ByVal value As String)
            textString = value
            Invalidate()
        End Set
    End Property

    Property ParameterFont As Font
        Get
            Return fontParameter
        End Get
        Set(ByVal value As Font)
            fontParameter = value
            Invalidate()
        End Set
    End Property

    Property InfoFont As Font
        Get
            Return fontInfo
        End Get
        Set(ByVal value As Font)
            fontInfo = value
            Invalidate()
        End Set
    End Property

    Property LeftMargin As Integer
        Get
            Return marginLeft
        End Get
        Set(ByVal value As Integer)
            marginLeft = value
            Invalidate()
        End Set
    End Property

    Property RightMargin As Integer
        Get
            Return marginRight
        End Get
        Set(ByVal value As Integer)
            marginRight = value
            Invalidate()
        End Set
    End Property


    ''' <summary>
    ''' The colour properties change the colour of the existing brushes rather than creating new
    ''' ones.
    ''' </summary>
    Property ParameterTextColour As Color
        Get
            Return brushParameterText.Color
        End Get
        Set(ByVal value As Color)
            brushParameterText.Color = value
            Invalidate()
        End Set
    End Property

    Property InfoTextColour As Color
        Get
            Return brushInfoText.Color
        End Get
        Set(ByVal value As Color)
            brushInfoText.Color = value
            Invalidate()
        End Set
    End Property

    Property InfoTextBackgroundColour As Color
        Get
            Return brushInfoBackground.Color
        End Get
        Set(ByVal value As Color)
            brushInfoBackground.Color = value
            Invalidate()
        End Set
    End Property


    Private Sub TextIndicator_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Dim gr As Graphics
        gr = e.Graphics
        Dim wh, ht As Integer

        ht = Height
        wh = Width
        Dim barRect As Rectangle
        ' Example: with a height of 30, barHeight is 15 and the offset is CInt(7.5), which is 8
        ' because CInt rounds halves to even.
        Dim barHeight As Integer = CInt(ht * heightBar)
        Dim barTopOffset As Integer = CInt((ht - barHeight) / 2)
        ' The bar spans the width minus both margins, so a 200-wide control with the default
        ' margins gets a 160-wide bar.
        barRect = New Rectangle(marginLeft, barTopOffset, wh - marginLeft - marginRight, barHeight)
        gr.FillRectangle(brushInfoBackground, barRect)

        ' With Far alignment the label ends at this x position, two pixels left of the bar, so it
        ' sits in the left margin.
        gr.DrawString(parameterString, fontParameter, brushParameterText, marginLeft - 2, CSng(ht / 2), fsParameter)
        ' Drawn after the fill so the info text appears on top of the bar, starting at its left
        ' edge.
        gr.DrawString(textString, fontInfo, brushInfoText, marginLeft, CSng(ht / 2), fsInfo)
    End Sub

    Private Sub TextIndicator_Load(sender As Object, e As EventArgs) Handles Me.Load
        fsParameter.Alignment = StringAlignment.Far
        fsParameter.LineAlignment = StringAlignment.Center
        fsInfo.Alignment = StringAlignment.Near
        fsInfo.LineAlignment = StringAlignment.Center
    End Sub


End Class
