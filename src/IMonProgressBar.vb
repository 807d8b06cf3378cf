' Draws a self-painting monitor control that combines a progress bar, an average strip, a peak
' marker, a rolling line graph, an optional on/off strip and outlined value labels, all scaled
' against one shared maximum. Each BarValue assignment clamps negatives to zero and appends the
' number to decArray, a rolling history capped at intDataSetSize. The Paint handler then rebuilds
' everything from that history in a fixed order: grid, bars, on/off strip, graph, then text.
' GetMaxValue supplies the shared scale, either the fixed MaxValue or a rounded-up maximum of the
' history, and GetAverage and GetPeak derive the strip and marker from the same list. The value
' label is placed in two passes: the bar, graph or on/off code first records an anchor in
' _decTextX/_decTextY, and a later call in Paint draws the text there.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Public Class IMonProgressBar

    ''' <summary>
    ''' Latest value passed to BarValue, already clamped to at least 0; Paint draws the main bar
    ''' from it and the value label prints it rounded to two places.
    ''' </summary>
    Private decProgressMain As Decimal = 0

    Private decProgressSmall As Decimal = 0

    Private decProgressPeak As Decimal = 0

    ''' <summary>
    ''' Fixed scale for every bar and the graph, or -1 to let GetMaxValue derive the scale from the
    ''' history; the MaxValue setter only accepts values above 0 or exactly -1.
    ''' </summary>
    Private decMaxValue As Decimal = -1

    ''' <summary>
    ''' When set, the main bar and peak marker take the low, medium or high colour by percentage of
    ''' the scale (under 35, under 75, otherwise); see ColorCodeProgress.
    ''' </summary>
    Private bolColourCode As Boolean = False
    ''' <summary>
    ''' Percentage of the control's width (vertical) or height (horizontal) reserved for the average
    ''' strip; the main bar, peak marker, graph and gridlines leave this share free. The default 3
    ''' on a 200 px wide vertical control gives a 6 px strip starting at x 194.
    ''' </summary>
    Private intProgressSmallSize As Integer = 3
    ''' <summary>
    ''' True makes bars grow up from the bottom edge; False makes them grow right from the left
    ''' edge.
    ''' </summary>
    Private bolProgressVertical As Boolean = True

    Private bolDarkMode As Boolean = False
    Private bolShowPeakBar As Boolean = True
    Private bolShowGraph As Boolean = True
    Private bolDrawGridlines As Boolean = True
    Private bolFillAreaGraph As Boolean = False
    ''' <summary>
    ''' Skips only the main bar fill in SetMainProgress; the average strip is still painted and the
    ''' peak marker follows bolShowPeakBar alone. With it set, the value label anchor comes from the
    ''' graph or the on/off strip instead of the bar.
    ''' </summary>
    Private bolDontDrawProgressBarAndPeak As Boolean = False
    Private bolDrawCurrentValueLabel As Boolean = False

    Private strTextSuffix As String = ""
    Private strTextPrefix As String = ""
    Private intTextLocation As TextLocation = TextLocation.Auto
    ''' <summary>
    ''' Smoothing applied to the graph and the text only; the grid, bars and on/off strip are always
    ''' drawn with SmoothingMode.None.
    ''' </summary>
    Private gSmoothing As SmoothingMode = SmoothingMode.HighQuality
    Private bolDrawMaxValueText As Boolean = False
    Private intGridlinesX As Integer = 3
    Private intGridLinesY As Integer = 3
    Private bolRoundUpGraphMax As Boolean = True
    ''' <summary>
    ''' Puts the max-value label at the top-left with the tilde in front, instead of at the
    ''' top-right with the tilde behind.
    ''' </summary>
    Private bolMaxValueTextLeft As Boolean = False

    Private bolDrawBooleanBar As Boolean = False
    Private bolBooleanSeperateValues As Boolean = False
    Private bolBooleanValue As Boolean = False

    ''' <summary>
    ''' Fraction used by GetFontScale to turn the control's size into a font size; 0.35 on a
    ''' wider-than-tall control 100 px high gives a 35 px label.
    ''' </summary>
    Dim decTextScale As Decimal = 0.35D
    ''' <summary>
    ''' Capacity of both histories and the number of x slots the graph and on/off strip divide the
    ''' width into; each new sample past this count pushes the oldest out.
    ''' </summary>
    Dim intDataSetSize As Integer = 60


    ''' <summary>
    ''' Rolling numeric history, oldest first; feeds the graph, average, peak, jitter, automatic
    ''' maximum and, unless separate values are chosen, the on/off strip.
    ''' </summary>
    Private decArray As New List(Of Decimal)
    ''' <summary>
    ''' Rolling history filled only by BarBooleanValue and drawn by the on/off strip when
    ''' BarBooleanSeperateValues is set.
    ''' </summary>
    Private bolArray As New List(Of Boolean)
#Region "Colour Alterations"
    ''' <summary>
    ''' Light palette used whenever bolDarkMode is off; the graph line and fill carry their own
    ''' alpha (180 and 200), so the graph stays translucent over the bars.
    ''' </summary>
    Private colLightGraphLine As Color = Color.FromArgb(180, 60, 140, 80)
    Private colLightGraphFill As Color = Color.FromArgb(200, 80, 160, 80)
    Private colLightGridLines As Color = Color.FromArgb(200, 240, 200)
    Private colLightProgressMain As Color = Color.FromArgb(180, 230, 180)
    Private colLightProgressHigh As Color = Color.LightCoral
    Private colLightProgressMed As Color = Color.SandyBrown
    Private colLightProgressLow As Color = Color.PaleGreen
    Private colLightText As Color = Color.FromArgb(0, 0, 0)
    Private colLightTextMax As Color = Color.FromArgb(20, 20, 20)

    ''' <summary>
    ''' Dark palette mirroring the light one, picked by every draw routine while bolDarkMode is set;
    ''' in this mode Darken brightens colours for factors above 1.
    ''' </summary>
    Private colDarkGraphLine As Color = Color.FromArgb(100, 200, 100)
    Private colDarkGraphFill As Color = Color.FromArgb(200, 80, 160, 80)
    Private colDarkGridLines As Color = Color.FromArgb(30, 60, 30)
    Private colDarkProgressMain As Color = Color.FromArgb(20, 70, 20)
    Private colDarkProgressHigh As Color = Color.Crimson
    Private colDarkProgressMed As Color = Color.Chocolate
    Private colDarkProgressLow As Color = Color.DarkGreen
    Private colDarkText As Color = Color.FromArgb(255, 255, 255)
    Private colDarkTextMax As Color = Color.FromArgb(235, 235, 235)

    ''' <summary>
    ''' Each colour property only stores the value; nothing repaints until the next Invalidate,
    ''' which the next BarValue or a resize triggers.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property ColourLightGraphLines As Color
        Get
            Return colLightGraphLine
        End Get
        Set(value As Color)
            colLightGraphLine = value
        End Set
    End Property
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property ColourLightGraphFill As Color
        Get
            Return colLightGraphFill
        End Get
        Set(value As Color)
            colLightGraphFill = value
        End Set
    End Property
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property ColourLightGridLines As Color
        Get
            Return colLightGridLines
        End Get
        Set(value As Color)
            colLightGridLines = value
        End Set
    End Property
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property ColourLightProgressMain As Color
        Get
            Return colLightProgressMain
        End Get
        Set(value As Color)
            colLightProgressMain = value
        End Set
    End Property
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property ColourLightProgressHigh As Color
        Get
            Return colLightProgressHigh
        End Get
        Set(value As Color)
            colLightProgressHigh = value
        End Set
    End Property
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property ColourLightProgressMed As Color
        Get
            Return colLightProgressMed
        End Get
        Set(value As Color)
            colLightProgressMed = value
        End Set
    End Property
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property ColourLightProgressLow As Color
        Get
            Return colLightProgressLow
        End Get
        Set(value As Color)
            colLightProgressLow = value
        End Set
    End Property
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property ColourLightText As Color
        Get
            Return colLightText
        End Get
        Set(value As Color)
            colLightText = value
        End Set
    End Property
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property ColourLightTextMax As Color
        Get
            Return colLightTextMax
        End Get
        Set(value As Color)
            colLightTextMax = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property ColourDarkGraphLines As Color
        Get
            Return colDarkGraphLine
        End Get
        Set(value As Color)
            colDarkGraphLine = value
        End Set
    End Property
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property ColourDarkGraphFill As Color
        Get
            Return colDarkGraphFill
        End Get
        Set(value As Color)
            colDarkGraphFill = value
        End Set
    End Property
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property ColourDarkGridLines As Color
        Get
            Return colDarkGridLines
        End Get
        Set(value As Color)
            colDarkGridLines = value
        End Set
    End Property
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property ColourDarkProgressMain As Color
        Get
            Return colDarkProgressMain
        End Get
        Set(value As Color)
            colDarkProgressMain = value
        End Set
    End Property
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property ColourDarkProgressHigh As Color
        Get
            Return colDarkProgressHigh
        End Get
        Set(value As Color)
            colDarkProgressHigh = value
        End Set
    End Property
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property ColourDarkProgressMed As Color
        Get
            Return colDarkProgressMed
        End Get
        Set(value As Color)
            colDarkProgressMed = value
        End Set
    End Property
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property ColourDarkProgressLow As Color
        Get
            Return colDarkProgressLow
        End Get
        Set(value As Color)
            colDarkProgressLow = value
        End Set
    End Property
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property ColourDarkText As Color
        Get
            Return colDarkText
        End Get
        Set(value As Color)
            colDarkText = value
        End Set
    End Property
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property ColourDarkTextMax As Color
        Get
            Return colDarkTextMax
        End Get
        Set(value As Color)
            colDarkTextMax = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Factor Darken applies to the whole palette for the peak marker and to the main colour of the
    ''' average strip when colour coding is off; 1.4 divides channels in light mode and multiplies
    ''' them in dark mode.
    ''' </summary>
    Dim decPeakColourChange As Decimal = 1.4D
    ''' <summary>
    ''' Thickness in pixels of the peak marker line.
    ''' </summary>
    Dim intPeakBarSize As Decimal = 1
    ''' <summary>
    ''' Right-edge margin used only to keep the horizontal peak marker inside the control.
    ''' </summary>
    Dim intBorderSize As Integer = 1

    ''' <summary>
    ''' Value label anchor recorded by a setValuesOnly call to DrawValueText during painting and
    ''' read by the final DrawValueText call in the same Paint; it keeps its old value when nothing
    ''' records a new one.
    ''' </summary>
    Dim _decTextX As Decimal = 0
    Dim _decTextY As Decimal = 0

    ''' <summary>
    ''' Where the value label goes: Auto follows the anchor recorded during painting, while the
    ''' corners are fixed positions inside the plot area.
    ''' </summary>
    Public Enum TextLocation
        Auto '0
        TopLeft '1
        TopRight '2
        BottomLeft '3
        BottomRight '4
    End Enum

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property DisplayTextScale As Decimal
        Get
            Return decTextScale
        End Get
        Set(value As Decimal)
            decTextScale = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property DisplayDrawMaxValueTextOnLeft As Boolean
        Get
            Return bolMaxValueTextLeft
        End Get
        Set(value As Boolean)
            bolMaxValueTextLeft = value
        End Set
    End Property


    ''' <summary>
    ''' Round 90 up to 100 instead of 90.xx up to 91 for a better range in the grid
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property RoundUpMax As Boolean
        Get
            ' Read by GetMaxValue and passed on by each drawing routine; it only affects the
            ' automatic scale, never a fixed MaxValue.
            Return bolRoundUpGraphMax
        End Get
        Set(value As Boolean)
            bolRoundUpGraphMax = value
        End Set
    End Property

    ''' <summary>
    ''' Number of horizontal gridlines (kept in intGridLinesY); DrawGridLines spaces N lines into
    ''' N+1 equal bands, so 0 draws none.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property DisplayGridLineNo1 As Integer
        Get
            Return intGridLinesY
        End Get
        Set(value As Integer)
            intGridLinesY = value
        End Set
    End Property

    ''' <summary>
    ''' Number of vertical gridlines (kept in intGridlinesX), spaced the same way across the width.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property DisplayGridLineNo2 As Integer
        Get
            Return intGridlinesX
        End Get
        Set(value As Integer)
            intGridlinesX = value
        End Set
    End Property

    ''' <summary>
    ''' Stores any non-zero number as True and reads back as 1 or 0; each assignment also appends to
    ''' bolArray, so setting the same value twice adds two samples.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property BarBooleanValue As Decimal
        Get
            Return Convert.ToDecimal(bolBooleanValue)
        End Get
        Set(value As Decimal)
            bolBooleanValue = Convert.ToBoolean(value)

            'Add
            AddBolValue(bolBooleanValue)

            Invalidate()
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property BarBooleanSeperateValues As Boolean
        Get
            ' Chooses the source of the on/off strip: True draws bolArray, False colours the
            ' decArray samples by zero versus non-zero.
            Return bolBooleanSeperateValues
        End Get
        Set(value As Boolean)
            bolBooleanSeperateValues = value
        End Set
    End Property

    ''' <summary>
    ''' Draws beside the progressbar
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property DisplayDrawBooleanBar As Boolean
        Get
            ' The strip is painted before the graph in Paint, so the graph line lies over it.
            Return bolDrawBooleanBar
        End Get
        Set(value As Boolean)
            bolDrawBooleanBar = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property DisplayDrawMaxValueText As Boolean
        Get
            Return bolDrawMaxValueText
        End Get
        Set(value As Boolean)
            bolDrawMaxValueText = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property DisplaySmoothingMode As SmoothingMode
        Get
            Return gSmoothing
        End Get
        Set(value As SmoothingMode)
            gSmoothing = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property DisplayTextLocation As TextLocation
        Get
            Return intTextLocation
        End Get
        Set(value As TextLocation)
            intTextLocation = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property DisplayTextPrefix As String
        Get
            Return strTextPrefix
        End Get
        Set(value As String)
            strTextPrefix = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property DisplayTextSuffix As String
        Get
            Return strTextSuffix
        End Get
        Set(value As String)
            strTextSuffix = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property DisplayDrawValueText As Boolean
        Get
            ' Enables both passes of the value label: the anchor recording in the bar, graph or
            ' strip code and the drawing call at the end of Paint.
            Return bolDrawCurrentValueLabel
        End Get
        Set(value As Boolean)
            bolDrawCurrentValueLabel = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property DisplayDontDrawProgressBar As Boolean
        Get
            Return bolDontDrawProgressBarAndPeak
        End Get
        Set(value As Boolean)
            bolDontDrawProgressBarAndPeak = value
        End Set
    End Property

    ''' <summary>
    ''' Main input: negatives become 0 before the value is stored and appended to the history, so
    ''' GetPeak and GetAverage never see a negative sample. Setting 5 then -2 records 5 and 0.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property BarValue As Decimal
        Get
            Return decProgressMain
        End Get
        Set(value As Decimal)
            decProgressMain = value

            If decProgressMain < 0 Then
                decProgressMain = 0
            End If

            'Add
            AddValue(decProgressMain)

            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Both read-only statistics are recomputed from the whole current history on every read;
    ''' nothing is cached.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public ReadOnly Property BarAVGValue As Decimal
        Get
            Return GetAverage()
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public ReadOnly Property BarPeakValue As Decimal
        Get
            Return GetPeak()
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property ColourCodeProgress As Boolean
        Get
            Return bolColourCode
        End Get
        Set(value As Boolean)
            bolColourCode = value
        End Set
    End Property


    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property DarkMode As Boolean
        Get
            Return bolDarkMode
        End Get
        Set(value As Boolean)
            bolDarkMode = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property DisplayVertical As Boolean
        Get
            Return bolProgressVertical
        End Get
        Set(value As Boolean)
            bolProgressVertical = value
        End Set
    End Property

    ''' <summary>
    ''' A percentage, not pixels; 0 gives the average strip zero size, so nothing is filled for it
    ''' and the main bar uses the full width or height.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property BarAvgSize As Integer
        Get
            Return intProgressSmallSize
        End Get
        Set(value As Integer)
            intProgressSmallSize = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property DisplayPeakBar As Boolean
        Get
            Return bolShowPeakBar
        End Get
        Set(value As Boolean)
            bolShowPeakBar = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property DisplayGraph As Boolean
        Get
            Return bolShowGraph
        End Get
        Set(value As Boolean)
            bolShowGraph = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property DisplayGridlines As Boolean
        Get
            Return bolDrawGridlines
        End Get
        Set(value As Boolean)
            bolDrawGridlines = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property DisplayFillGraph As Boolean
        Get
            Return bolFillAreaGraph
        End Get
        Set(value As Boolean)
            bolFillAreaGraph = value
        End Set
    End Property

    ''' <summary>
    ''' Set the Max value
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property MaxValue As Decimal
        Get
            Return decMaxValue
        End Get
        Set(value As Decimal)
            ' Accepts only a positive number or -1 (automatic); 0 and other negatives leave the
            ' current setting untouched.
            If value > 0 Then
                decMaxValue = value
            Else
                If value = -1 Then
                    decMaxValue = value
                Else
                    'DO NOT SET
                    '-1 is NON-Fixed
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The more data the more memory will be used!
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property HistoryDataSize As Integer
        Get
            Return intDataSetSize
        End Get
        Set(value As Integer)
            ' The new size takes effect at once: ReSizeHistory drops the oldest samples from both
            ' histories when it shrinks, and the graph's x spacing changes with it.
            intDataSetSize = value

            ReSizeHistory()
        End Set
    End Property

    Sub New()
        ' Add any initialization after the InitializeComponent() call.
        InitializeComponent()
        ' Paint redraws the whole surface on every new sample and every resize, so double
        ' buffering keeps those repaints from flickering.
        DoubleBuffered = True
    End Sub

    ''' <summary>
    ''' Draws the main bar as a fraction of the shared scale, records the value label anchor at the
    ''' bar's leading edge, then always hands over to SetSmallProgress with the history average, so
    ''' the strip is drawn even with the bar hidden. Example, vertical: Width 200, Height 100, strip
    ''' 3, value 40 on scale 100 gives a fill at y 60 that is 194 wide and 40 tall, and an anchor of
    ''' (97, 60).
    ''' </summary>
    Private Sub SetMainProgress(value As Decimal, e As PaintEventArgs)
        If Not bolDontDrawProgressBarAndPeak Then
            Dim drawX As Single
            Dim drawY As Single
            Dim drawW As Single
            Dim drawH As Single

            Dim nMaxValue As Decimal = GetMaxValue(bolRoundUpGraphMax)
            Dim iChange As Decimal = 0

            'div/0 - although most likely it will never be this.
            If nMaxValue = 0 Then nMaxValue = 1

            'Calulate Percent of main progress bar from MaxValue
            iChange = (value / nMaxValue) 'Percentage

            'Draw
            Dim bBrush As Brush = New SolidBrush(colLightProgressMain)
            ' ColorCodeProgress disposes this brush and replaces it through ByRef, so the brush
            ' created above is only a placeholder and the Dispose below releases the replacement.
            ColorCodeProgress(bBrush, iChange * 100, False)

            If bolProgressVertical Then

                drawX = 0
                drawY = Height * (1 - iChange)

                drawW = Width * (1 - (intProgressSmallSize / 100))
                drawH = Height * (iChange)

            Else

                drawX = 0
                drawY = 0

                drawH = Height * (1 - (intProgressSmallSize / 100))
                drawW = Width * (iChange)

            End If

            e.Graphics.FillRectangle(bBrush, drawX, drawY, drawW, drawH)
            bBrush.Dispose()

            If bolProgressVertical Then
                ' Only records the anchor (top centre of the bar when vertical, right end at mid
                ' height when horizontal); the label itself is drawn at the end of Paint, after
                ' the graph.
                If bolDrawCurrentValueLabel And bolDontDrawProgressBarAndPeak = False Then DrawValueText(e, drawW / 2, Height - drawH, True)
            Else
                If bolDrawCurrentValueLabel And bolDontDrawProgressBarAndPeak = False Then DrawValueText(e, drawW, drawH / 2, True)
            End If
        End If

        SetSmallProgress(GetAverage(), e)
    End Sub

    ''' <summary>
    ''' Draws the average strip in the reserved band, the right-hand column when vertical or the
    ''' bottom row when horizontal, filled to the average's fraction of the scale. With Width 200
    ''' and strip 3 the vertical column starts at x 194 and is 6 px wide.
    ''' </summary>
    Private Sub SetSmallProgress(value As Decimal, e As PaintEventArgs)
        Dim drawX As Single
        Dim drawY As Single
        Dim drawW As Single
        Dim drawH As Single

        Dim nMaxValue As Decimal = GetMaxValue(bolRoundUpGraphMax)
        Dim iChange As Decimal = 0

        'div/0 - although most likely it will never be this.
        If nMaxValue = 0 Then nMaxValue = 1

        'Calulate Percent of main progress bar from MaxValue
        iChange = (value / nMaxValue) 'Percentage

        'Draw
        Dim bBrush As Brush = New SolidBrush(colLightProgressMain)
        ' Passing bolOverrideColourCode True keeps this strip out of the percentage colour coding:
        ' with coding off it gets the main colour through Darken, with coding on the plain main
        ' colour.
        ColorCodeProgress(bBrush, iChange * 100, False, True)

        If bolProgressVertical Then

            drawX = Width * (1 - (intProgressSmallSize / 100))
            drawY = Height * (1 - iChange)

            drawW = Width * (intProgressSmallSize / 100)
            drawH = Height * (iChange)

        Else

            drawX = 0
            drawY = Height * (1 - (intProgressSmallSize / 100))

            drawH = Height * (intProgressSmallSize / 100)
            drawW = Width * (iChange)

        End If

        e.Graphics.FillRectangle(bBrush, drawX, drawY, drawW, drawH)
        bBrush.Dispose()
    End Sub

    ''' <summary>
    ''' Draws a thin marker for the highest sample, just above (vertical) or just left of
    ''' (horizontal) the point where the peak's fraction of the scale falls, using the palette
    ''' passed through Darken.
    ''' </summary>
    Private Sub SetPeakProgress(value As Decimal, e As PaintEventArgs)
        Dim drawX As Single
        Dim drawY As Single
        Dim drawW As Single
        Dim drawH As Single

        Dim nMaxValue As Decimal = GetMaxValue(bolRoundUpGraphMax)
        Dim iChange As Decimal = 0

        'div/0 - although most likely it will never be this.
        If nMaxValue = 0 Then nMaxValue = 1

        'Calulate Percent of main progress bar from MaxValue
        iChange = (value / nMaxValue) 'Percentage

        'Draw
        Dim bBrush As Brush = New SolidBrush(Color.Red)
        ColorCodeProgress(bBrush, iChange * 100, True)

        If bolProgressVertical Then

            drawX = 0
            drawY = (Height * (1 - iChange)) - (intPeakBarSize)

            drawW = Width * (1 - (intProgressSmallSize / 100))
            drawH = intPeakBarSize

            ' A peak at or above the scale would put the line above the top edge; clamping to 0
            ' keeps it visible.
            If drawY < 0 Then
                drawY = 0
            End If
        Else

            drawX = (Width * (iChange)) - (intPeakBarSize)
            drawY = 0

            drawH = Height * (1 - (intProgressSmallSize / 100))
            drawW = intPeakBarSize

            ' Keeps the marker inside the right border: with Width 200, a peak at the full scale
            ' gives drawX 199, which reaches 200 - 1 and is pulled back to 197.
            If drawX >= (Width - intBorderSize) Then
                drawX = Width - intBorderSize - (intPeakBarSize * 2)
            End If
        End If

        e.Graphics.FillRectangle(bBrush, drawX, drawY, drawW, drawH)
        bBrush.Dispose()
    End Sub

    ''' <summary>
    ''' Returns a pixel font size from the control's shape: when taller than wide it uses width /
    ''' 1.7, otherwise the height, times decTextScale (less 0.05 for the smaller max-value text),
    ''' then clamps to 10 to 40 or 9 to 30. A 200 x 100 control at 0.35 gives 35 px, or 30 px for
    ''' the smaller text; a 60 x 200 control gives about 12.35 px.
    ''' </summary>
    Private Function GetFontScale(Optional bolSmaller As Boolean = False) As Decimal
        Dim intWidth As Decimal = Width
        Dim intHeight As Decimal = Height
        Dim FontSize As Decimal

        If bolSmaller Then
            'Use the small scaler
            If intHeight > intWidth Then
                'display width
                FontSize = (intWidth / 1.7) * (decTextScale - 0.05)
            Else
                'display height
                FontSize = (intHeight / 1D) * (decTextScale - 0.05)
            End If

            If FontSize < 9 Then FontSize = 9
            If FontSize > 30 Then FontSize = 30
        Else
            'Use the large scaler
            If intHeight > intWidth Then
                'display width
                FontSize = (intWidth / 1.7) * (decTextScale)
            Else
                'display height
                FontSize = (intHeight / 1D) * (decTextScale)
            End If

            If FontSize < 10 Then FontSize = 10
            If FontSize > 40 Then FontSize = 40
        End If

        Return FontSize
    End Function

    ''' <summary>
    ''' With setValuesOnly it only stores the point as the label anchor; otherwise it builds prefix,
    ''' value rounded to two places and suffix, places the text from the anchor (Auto) or a fixed
    ''' corner, clamps it inside the control and draws it as outlined text. The Integer parameters
    ''' round the positions callers pass in.
    ''' </summary>
    Private Sub DrawValueText(e As PaintEventArgs, theX As Integer, theY As Integer, Optional setValuesOnly As Boolean = False)
        If setValuesOnly Then
            _decTextX = theX
            _decTextY = theY
        Else
            Dim strValueTitle As String = strTextPrefix & Math.Round(decProgressMain, 2) & strTextSuffix
            Dim usedBrush As Brush
            Dim useFont As Font = New Font("Segoe UI", Convert.ToSingle(GetFontScale()), FontStyle.Bold, GraphicsUnit.Pixel)
            Dim borderPen As Pen 'Outline

            Dim intPadding As Integer = 2

            'Measure - AutoScaling
            Dim drawFontWidth As Integer
            Dim drawFontHeight As Integer
            Dim stringMS As New SizeF
            ' The measured size plus 2 px padding is used for every placement and clamp below.
            stringMS = e.Graphics.MeasureString(strValueTitle.ToString, useFont)
            drawFontHeight = (stringMS.Height + intPadding)
            drawFontWidth = stringMS.Width + intPadding

            ' The outline takes a text colour from the opposite palette, so the fill stands out
            ' against both light and dark backgrounds.
            If bolDarkMode Then
                usedBrush = New SolidBrush(colDarkText)
                borderPen = New Pen(colLightText) 'Outline
            Else
                usedBrush = New SolidBrush(colLightText)
                borderPen = New Pen(colDarkTextMax) 'Outline
            End If

            Select Case intTextLocation
                Case TextLocation.Auto
                    ' Vertical Auto puts the text just above the anchor, centred on it when the
                    ' bar supplied the anchor and ending at it when the graph or strip did.
                    ' Example: anchor (97, 60) and a 40 x 20 measurement (42 x 22 padded) gives
                    ' (78, 36).
                    If bolProgressVertical Then
                        theY = (theY) - drawFontHeight - intPadding
                        If bolDontDrawProgressBarAndPeak Then
                            theX = (theX) - (drawFontWidth) + intPadding
                        Else
                            theX = (theX - drawFontWidth / 2) + intPadding            'CENTER RIGHT
                        End If
                    Else
                        ' Horizontal Auto starts the text 2 px right of the anchor, vertically
                        ' centred on it for the bar, or raised above it when the graph or strip
                        ' supplied the anchor.
                        If bolDontDrawProgressBarAndPeak Then
                            theY = (theY) - (drawFontHeight) + intPadding
                        Else
                            theY = (theY - (drawFontHeight / 2)) + intPadding        'CENTER CENTER
                        End If
                        theX = (theX) + intPadding                          'TOP RIGHT
                    End If

                ' The bottom corners sit above the average strip in horizontal mode, and
                ' BottomRight stops left of the strip in vertical mode.
                Case TextLocation.BottomLeft
                    theX = 0 + intPadding                               'BOTTOM LEFT
                    If bolProgressVertical Then
                        theY = (Height) - (drawFontHeight) - intPadding
                    Else
                        theY = (Height * (1 - (intProgressSmallSize / 100))) - (drawFontHeight) - intPadding 'BOTTOM LEFT
                    End If

                Case TextLocation.BottomRight
                    If bolProgressVertical Then
                        theX = (Width * (1 - (intProgressSmallSize / 100))) - (drawFontWidth) - intPadding     'BOTTOM RIGHT
                        theY = (Height) - (drawFontHeight) - intPadding
                    Else
                        theX = (Width) - (drawFontWidth) - intPadding     'BOTTOM RIGHT
                        theY = (Height * (1 - (intProgressSmallSize / 100))) - (drawFontHeight) - intPadding 'BOTTOM LEFT
                    End If

                Case TextLocation.TopLeft
                    theX = 0 + intPadding                               'TOP LEFT
                    theY = 0 + intPadding

                Case TextLocation.TopRight
                    If bolProgressVertical Then
                        theX = (Width * (1 - (intProgressSmallSize / 100))) - (drawFontWidth) - intPadding     'TOP RIGHT
                    Else
                        theX = (Width) - (drawFontWidth) - intPadding     'TOP RIGHT
                    End If
                    theY = 0 + intPadding

            End Select

            ' Clamping runs after placement, so even Auto positions near an edge stay inside; the
            ' checks for negatives come last, so text wider than the control is pinned at 0.
            If theX >= (Width - drawFontWidth) Then theX = Width - drawFontWidth
            If theY >= (Height - drawFontHeight) Then theY = Height - drawFontHeight
            If theX < 0 Then theX = 0
            If theY < 0 Then theY = 0

            Dim gPath As New GraphicsPath()

            ' The text is turned into a path so it can be both stroked and filled; the outline is
            ' drawn first and the fill on top of it.
            gPath.AddString(strValueTitle, useFont.FontFamily, FontStyle.Bold, useFont.Size, New Point(theX, theY), New StringFormat())

            'Draw
            e.Graphics.DrawPath(borderPen, gPath)
            e.Graphics.FillPath(usedBrush, gPath)
            gPath.Dispose()
            useFont.Dispose()
            usedBrush.Dispose()
            borderPen.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Labels the current scale, fixed or automatic, in the top-left or top-right corner with the
    ''' smaller font and a tilde on one side. Unlike the value label its position is not clamped to
    ''' the control, and an empty automatic scale prints as 0.
    ''' </summary>
    Private Sub DrawMaxValueText(e As PaintEventArgs)
        Dim strText As String
        If bolMaxValueTextLeft Then
            strText = "~" & strTextPrefix & Math.Round(GetMaxValue(bolRoundUpGraphMax), 2) & strTextSuffix
        Else
            strText = strTextPrefix & Math.Round(GetMaxValue(bolRoundUpGraphMax), 2) & strTextSuffix & "~"
        End If

        Dim theX As Integer = 0
        Dim theY As Integer = 0
        Dim usedBrush As Brush
        Dim useFont As Font = New Font("Segoe UI", Convert.ToSingle(GetFontScale(True)), FontStyle.Bold, GraphicsUnit.Pixel)
        Dim borderPen As Pen 'Outline

        Dim intPadding As Integer = 2

        'Measure - AutoScaling
        Dim drawFontWidth As Integer
        Dim drawFontHeight As Integer
        Dim stringMS As New SizeF
        stringMS = e.Graphics.MeasureString(strText.ToString, useFont)
        drawFontHeight = (stringMS.Height + intPadding)
        drawFontWidth = stringMS.Width + intPadding

        ' The fill and outline colours are the same pair in both modes, just swapped.
        If bolDarkMode Then
            usedBrush = New SolidBrush(colDarkTextMax)
            borderPen = New Pen(colLightTextMax) 'Outline
        Else
            usedBrush = New SolidBrush(colLightTextMax)
            borderPen = New Pen(colDarkTextMax) 'Outline
        End If

        ''calculate core location
        If bolMaxValueTextLeft Then
            theX = (0) + intPadding                               'TOP LEFT
            theY = (0) + intPadding
        Else
            ' In vertical mode the right-hand position stops short of the average strip.
            If bolProgressVertical Then
                theX = (Width * (1 - (intProgressSmallSize / 100))) - (drawFontWidth) - intPadding     'TOP RIGHT
                theY = (0) + intPadding
            Else
                theX = (Width) - (drawFontWidth) - intPadding     'TOP RIGHT
                theY = (0) + intPadding
            End If

        End If

        Dim gPath As New GraphicsPath()

        gPath.AddString(strText, useFont.FontFamily, FontStyle.Bold, useFont.Size, New Point(theX, theY), New StringFormat())

        'Draw
        e.Graphics.DrawPath(borderPen, gPath)
        e.Graphics.FillPath(usedBrush, gPath)
        gPath.Dispose()
        useFont.Dispose()
        usedBrush.Dispose()
        borderPen.Dispose()
    End Sub

    ''' <summary>
    ''' Draws 1 px lines as thin filled rectangles, N lines splitting each axis into N+1 equal
    ''' bands. Vertical mode shifts the vertical lines left by half the strip width; horizontal mode
    ''' shifts the horizontal lines up by half the strip height. Example: Height 100 with 3
    ''' horizontal lines gives rows at 25, 50 and 75.
    ''' </summary>
    Private Sub DrawGridLines(e As PaintEventArgs)
        Dim useBrush As Brush
        Dim X1 As Decimal
        Dim Y1 As Decimal
        Dim X2 As Decimal
        Dim Y2 As Decimal
        Dim LineHeight As Decimal
        Dim LineWidth As Decimal
        Dim depth As Decimal = intGridLinesY + 1
        Dim depth2 As Decimal = intGridlinesX + 1

        If bolDarkMode Then
            useBrush = New SolidBrush(colDarkGridLines)
        Else
            useBrush = New SolidBrush(colLightGridLines)
        End If

        'Draw gridlines here
        If bolProgressVertical Then
            LineWidth = Width * (intProgressSmallSize / 100)
            LineHeight = Height / depth

            For i As Decimal = 1 To (depth - 1)
                X1 = 0
                Y1 = (LineHeight * i)
                Y2 = 1
                X2 = Width

                ' The last two FillRectangle arguments are width and height, so X2 and Y2 hold a
                ' size here, not an end point.
                e.Graphics.FillRectangle(useBrush, Convert.ToSingle(X1), Convert.ToSingle(Y1), Convert.ToSingle(X2), Convert.ToSingle(Y2))
            Next

            LineHeight = Width / depth2

            For i As Decimal = 1 To (depth2 - 1)
                X1 = ((LineHeight * i) - (LineWidth / 2))
                Y1 = 0
                X2 = 1
                Y2 = Height

                e.Graphics.FillRectangle(useBrush, Convert.ToSingle(X1), Convert.ToSingle(Y1), Convert.ToSingle(X2), Convert.ToSingle(Y2))
            Next
        Else
            LineHeight = Height * (intProgressSmallSize / 100)
            LineWidth = (Height / depth)

            For i As Decimal = 1 To (depth - 1)
                X1 = 0
                Y1 = (LineWidth * i) - (LineHeight / 2)
                X2 = Width
                Y2 = 1

                e.Graphics.FillRectangle(useBrush, Convert.ToSingle(X1), Convert.ToSingle(Y1), Convert.ToSingle(X2), Convert.ToSingle(Y2))
            Next

            LineHeight = (Width / depth2)

            For i As Decimal = 1 To (depth2 - 1)
                X1 = (LineHeight * i)
                Y1 = 0
                X2 = 1
                Y2 = Height

                e.Graphics.FillRectangle(useBrush, Convert.ToSingle(X1), Convert.ToSingle(Y1), Convert.ToSingle(X2), Convert.ToSingle(Y2))
            Next

        End If
        useBrush.Dispose()
    End Sub

    ''' <summary>
    ''' Disposes the incoming brush and returns a new one through both the ByRef argument and the
    ''' return value. Colours come from the active palette, all passed through Darken for the peak
    ''' marker. Coding picks low under 35 %, medium under 75 % and high otherwise, so 40 % gives
    ''' medium. The override flag bypasses coding: on its own it yields the main colour through
    ''' Darken, with coding on it yields the plain main colour.
    ''' </summary>
    Private Function ColorCodeProgress(ByRef theBrush As Brush, decPCT As Decimal, Optional bolDarkenLighten As Boolean = False, Optional bolOverrideColourCode As Boolean = False) As Brush
        'Coded GREEN -> ORANGE -> RED
        theBrush.Dispose()
        Dim colMain As Color = Nothing
        Dim colLow As Color = Nothing
        Dim colMed As Color = Nothing
        Dim colHigh As Color = Nothing

        If Not bolDarkMode Then
            colMain = colLightProgressMain
            colLow = colLightProgressLow
            colMed = colLightProgressMed
            colHigh = colLightProgressHigh
        Else
            colMain = colDarkProgressMain
            colLow = colDarkProgressLow
            colMed = colDarkProgressMed
            colHigh = colDarkProgressHigh
        End If

        If bolDarkenLighten Then
            colMain = Darken(colMain, decPeakColourChange)
            colLow = Darken(colLow, decPeakColourChange)
            colMed = Darken(colMed, decPeakColourChange)
            colHigh = Darken(colHigh, decPeakColourChange)
        End If

        If bolColourCode And Not bolOverrideColourCode Then
            If decPCT < 35D Then
                theBrush = New SolidBrush(colLow)
            ElseIf decPCT < 75D Then
                theBrush = New SolidBrush(colMed)
            Else
                theBrush = New SolidBrush(colHigh)
            End If
        ElseIf Not bolColourCode And bolOverrideColourCode Then
            theBrush = New SolidBrush(Darken(colMain, decPeakColourChange))
        Else
            theBrush = New SolidBrush(colMain)
        End If

        Return theBrush
    End Function

    ''' <summary>
    ''' In dark mode multiplies each channel by level and caps it at 255, so factors above 1
    ''' brighten; in light mode divides by level, so factors above 1 darken and below 1 lighten.
    ''' Alpha is kept. Example: light (180, 230, 180) at 1.4 gives about (129, 164, 129); dark (20,
    ''' 70, 20) at 1.4 gives (28, 98, 28).
    ''' </summary>
    Private Function Darken(c As Color, level As Single) As Color
        Dim intR As Integer
        Dim intG As Integer
        Dim intB As Integer
        Dim newCol As Color

        If bolDarkMode Then
            'Change brighter or darker
            intR = c.R * level
            intG = c.G * level
            intB = c.B * level

            If intR > 255 Then
                intR = 255
            End If
            If intG > 255 Then
                intG = 255
            End If
            If intB > 255 Then
                intB = 255
            End If

            newCol = Color.FromArgb(c.A, intR, intG, intB)
        Else
            'Darken
            intR = c.R / level
            intG = c.G / level
            intB = c.B / level

            'limit colour between 0 and 255 (not required for darken but still done)
            If intR < 0 Then
                intR = 0
            End If
            If intG < 0 Then
                intG = 0
            End If
            If intB < 0 Then
                intB = 0
            End If

            If intR > 255 Then
                intR = 255
            End If
            If intG > 255 Then
                intG = 255
            End If
            If intB > 255 Then
                intB = 255
            End If

            newCol = Color.FromArgb(c.A, intR, intG, intB)
        End If

        Return newCol
    End Function

    ''' <summary>
    ''' Returns the fixed MaxValue unless it is -1; otherwise scans the history for the largest
    ''' sample, optionally rounded up to a step picked from that sample's size (over 150: 100, over
    ''' 50: 50, over 5: 10, over 0.5: 1, over 0.2: 0.5, over 0.1: 0.2). History [3, 92] rounds 3 to
    ''' 3 and then 92 to 100. An empty or all-zero history returns 0, which the bar and graph
    ''' routines replace with 1.
    ''' </summary>
    Private Function GetMaxValue(Optional bolRoundUp As Boolean = False) As Decimal
        If decMaxValue <> -1 Then
            'fixed value
            Return decMaxValue
        Else
            Dim iHighest As Decimal = 0
            Dim decRoundBy As Decimal = 0.1

            For intX = 0 To decArray.Count - 1 Step 1
                ' A sample of 0.1 or less keeps the step chosen for the previous sample, starting
                ' from 0.1.
                If decArray(intX) > 150D Then
                    'over 150
                    decRoundBy = 100D
                ElseIf decArray(intX) > 50D Then
                    'over 50
                    decRoundBy = 50D
                ElseIf decArray(intX) > 5D Then
                    'over 5
                    decRoundBy = 10D
                ElseIf decArray(intX) > 0.5 Then
                    'over 0.5
                    decRoundBy = 1D
                ElseIf decArray(intX) > 0.2 Then
                    'over 0.2
                    decRoundBy = 0.5D
                ElseIf decArray(intX) > 0.1 Then
                    decRoundBy = 0.2D
                End If

                ' Rounding follows the bolRoundUpGraphMax field.
                If bolRoundUpGraphMax Then
                    ' The raw sample is compared against the already rounded highest, so after 92
                    ' has set 100 a later 95 leaves it at 100; only a sample above 100 moves it.
                    If decArray(intX) > iHighest Then iHighest = Math.Ceiling(decArray(intX) / decRoundBy) * decRoundBy
                Else
                    If decArray(intX) > iHighest Then iHighest = decArray(intX)
                End If
            Next

            Return iHighest
        End If
    End Function

    ''' <summary>
    ''' Sums the absolute change between consecutive samples below ignoreValuesOver and divides by
    ''' the full history count, skipped samples included. A skipped sample does not reset the
    ''' previous value, so [10, 5000, 12] counts 12 - 10 = 2 and returns 2 / 3; [10, 12, 9] gives (2
    ''' + 3) / 3, about 1.67.
    ''' </summary>
    Public Function GetJitter(Optional ignoreValuesOver As Decimal = 3000D) As Decimal
        Dim iHigh As Decimal = 0
        Dim iLast As Decimal = 0
        Dim bolFirstRun As Boolean = True

        'sum the differences between values
        For intX = 0 To decArray.Count - 1 Step 1
            If Not bolFirstRun Then
                If decArray(intX) < ignoreValuesOver Then
                    iHigh += Math.Abs(decArray(intX) - iLast)
                    iLast = decArray(intX)
                End If
            Else
                If decArray(intX) < ignoreValuesOver Then
                    'set starting point but don't add!
                    iLast = decArray(intX)
                    bolFirstRun = False
                End If
            End If

        Next

        If decArray.Count = 0 Or iHigh = 0 Then
            Return 0
        Else
            Return iHigh / decArray.Count
        End If
    End Function

    ''' <summary>
    ''' Mean of every sample in the history; an empty history returns 0 instead of dividing by zero.
    ''' [2, 4, 9] gives 5.
    ''' </summary>
    Private Function GetAverage() As Decimal
        Dim iTotal As Decimal = 0

        'get total value
        For intX = 0 To decArray.Count - 1 Step 1
            iTotal += decArray(intX)
        Next

        If decArray.Count = 0 Or iTotal = 0 Then
            Return 0
        Else
            Return iTotal / decArray.Count
        End If
    End Function

    ''' <summary>
    ''' Largest sample, or 0 for an empty history; starting from 0 is enough because BarValue never
    ''' stores negatives.
    ''' </summary>
    Private Function GetPeak() As Decimal
        Dim iHigh As Decimal = 0

        'get highest value
        For intX = 0 To decArray.Count - 1 Step 1
            If decArray(intX) > iHigh Then
                iHigh = decArray(intX)
            End If
        Next

        If decArray.Count = 0 Or iHigh = 0 Then
            Return 0
        Else
            Return iHigh
        End If
    End Function

    ''' <summary>
    ''' Plots the history as a polyline on the shared scale, oldest left and newest at the right
    ''' edge; with fewer samples than intDataSetSize the points shift right by the shortfall. X
    ''' spacing is the plot width over intDataSetSize - 1 slots. Example: Width 200, strip 3, size
    ''' 60 and 10 samples gives a step of about 3.29 px, the first sample in slot 50 at x of about
    ''' 164 and the last at x 194.
    ''' </summary>
    Private Sub DrawGraph(e As PaintEventArgs)
        Dim decDiv As Decimal
        Dim decMax As Decimal = GetMaxValue(bolRoundUpGraphMax)

        If decMax = 0 Then decMax = 1

        Dim decTheY As Decimal = 0
        Dim decTheX As Decimal = 0

        Dim usePen As Pen
        If bolDarkMode Then
            usePen = New Pen(colDarkGraphLine, 1)
        Else
            usePen = New Pen(colLightGraphLine, 1)
        End If

        Dim thePoints(decArray.Count - 1) As Point
        Dim theX As Integer
        Dim startX1 As Integer
        Dim startX2 As Integer

        For intX = 0 To decArray.Count - 1 Step 1
            If decArray.Count < intDataSetSize Then
                'Add Padding to Start
                theX = intX + (intDataSetSize - decArray.Count)
            Else
                theX = intX
            End If

            If bolProgressVertical Then
                decDiv = Width * (1 - (intProgressSmallSize / 100)) / (intDataSetSize - 1)
                decTheX = decDiv * theX
                ' Screen y grows downward, so the fraction is inverted: 0 lands on the plot bottom
                ' and the maximum on y 0.
                decTheY = (1 - ((decArray(intX) / decMax))) * Height
            Else
                decDiv = Width / (intDataSetSize - 1)
                decTheX = decDiv * theX
                decTheY = (1 - ((decArray(intX) / decMax))) * (Height * (1 - (intProgressSmallSize / 100)))
            End If

            ' The first and last x close the fill polygon down to the plot bottom; startX2 is only
            ' set from the second sample on, which is why the fill needs at least two samples.
            If intX = 0 Then
                startX1 = Convert.ToInt32(theX * decDiv)
            ElseIf intX = decArray.Count - 1 Then
                startX2 = Convert.ToInt32(theX * decDiv)
            End If

            thePoints(intX) = New Point(Convert.ToInt32(decTheX), Convert.ToInt32(decTheY))

            If intX > 0 Then
                e.Graphics.DrawLine(usePen, thePoints(intX), thePoints(intX - 1))
            End If
        Next
        usePen.Dispose()

        If bolFillAreaGraph Then
            'Fill the area under the graph
            If decArray.Count > 1 Then
                Dim startPoint1 As Point
                Dim startPoint2 As Point

                If bolProgressVertical Then
                    ' The +1 puts the closing edge one pixel below the plot bottom, so the filled
                    ' area reaches the bottom row.
                    startPoint1 = New Point(startX1, Height + 1)
                    startPoint2 = New Point(startX2, Height + 1)
                Else
                    startPoint1 = New Point(startX1, (Height * (1 - (intProgressSmallSize / 100))) + 1)
                    startPoint2 = New Point(startX2, (Height * (1 - (intProgressSmallSize / 100))) + 1)
                End If

                ' The polygon is the first bottom corner, every graph point in order, then the
                ' second bottom corner: Count + 2 points in all.
                Dim thePoints2(decArray.Count + 1) As Point
                thePoints2(0) = startPoint1
                thePoints2(decArray.Count + 1) = startPoint2

                For intX = 1 To decArray.Count Step 1
                    thePoints2(intX) = thePoints(intX - 1)
                Next

                'change the transparency
                Dim colBackground As Color
                Dim iTransparency As Decimal
                ' Darken keeps alpha, so the fill's translucency comes from the fill colour's own
                ' alpha (200 by default); 0.9 in light mode lightens and 1.1 in dark mode
                ' brightens the RGB channels.
                If Not bolDarkMode Then
                    colBackground = colLightGraphFill
                    iTransparency = 0.9D
                Else
                    colBackground = colDarkGraphFill
                    iTransparency = 1.1D
                End If
                Dim BackColour As Brush = New SolidBrush(Darken(colBackground, iTransparency))

                ' The fill is painted after the line, so it lies over the line, softened only by
                ' the fill colour's alpha.
                e.Graphics.FillPolygon(BackColour, thePoints2)
                BackColour.Dispose()
            End If
        End If

        ' With the bar hidden, the newest graph point left in decTheX/decTheY after the loop
        ' becomes the value label anchor. This replaces the anchor SetMainProgress would
        ' otherwise record.
        If bolDrawCurrentValueLabel And bolDontDrawProgressBarAndPeak Then DrawValueText(e, Convert.ToInt32(decTheX), Convert.ToInt32(decTheY), True)
    End Sub

    ''' <summary>
    ''' Draws one rectangle per sample in the same x slots as the graph, half the plot height tall
    ''' and vertically centred; each is 1.05 slots wide and ends at its slot's x, so neighbours
    ''' overlap slightly. Red marks False or zero, green True or non-zero.
    ''' </summary>
    Private Sub DrawOnOffBar(e As PaintEventArgs)
        Dim decDiv As Decimal
        Dim decTheY As Decimal = 0
        Dim decTheX As Decimal = 0

        Dim makerectWidth As Integer
        Dim makerectHeight As Integer

        Dim decMaxWidth As Decimal = 1.05D

        Dim thePoints(decArray.Count - 1) As Point
        Dim theX As Integer

        ' Separate mode reads bolArray and takes colours from the palette's high and low entries;
        ' the other mode reads decArray and uses fixed named colours.
        If bolBooleanSeperateValues Then
            For intX = 0 To bolArray.Count - 1 Step 1
                If bolArray.Count < intDataSetSize Then
                    'Add Padding to Start
                    theX = intX + (intDataSetSize - bolArray.Count)
                Else
                    theX = intX
                End If

                If bolProgressVertical Then
                    decDiv = Width * (1 - (intProgressSmallSize / 100)) / (intDataSetSize - 1)

                    makerectWidth = Convert.ToInt32(decDiv * decMaxWidth)

                    decTheX = (decDiv * theX) - makerectWidth
                    makerectHeight = Convert.ToInt32(Height / 2)
                    decTheY = (Height / 2) - (makerectHeight / 2)
                Else
                    decDiv = Width / (intDataSetSize - 1)

                    makerectWidth = Convert.ToInt32(decDiv * decMaxWidth)

                    decTheX = (decDiv * theX) - makerectWidth
                    makerectHeight = Convert.ToInt32((Height * (1 - (intProgressSmallSize / 100))) / 2)
                    decTheY = ((Height * (1 - (intProgressSmallSize / 100))) / 2) - (makerectHeight / 2)
                End If

                Dim makerect As New Rectangle(Convert.ToInt32(decTheX), Convert.ToInt32(decTheY), makerectWidth, makerectHeight)

                'Colour check
                Dim useBrush As Brush
                ' Darken with 0.8 in dark mode and 1.2 in light mode dims the colour in both
                ' cases, since dark mode multiplies and light mode divides.
                If bolArray(intX) = False Then
                    'red = false
                    If bolDarkMode Then
                        useBrush = New SolidBrush(Darken(colDarkProgressHigh, 0.8F))
                    Else
                        useBrush = New SolidBrush(Darken(colLightProgressHigh, 1.2F))
                    End If
                Else
                    'green = true
                    If bolDarkMode Then
                        useBrush = New SolidBrush(Darken(colDarkProgressLow, 0.8F))
                    Else
                        useBrush = New SolidBrush(Darken(colLightProgressLow, 1.2F))
                    End If
                End If

                e.Graphics.FillRectangle(useBrush, makerect)
                useBrush.Dispose()
            Next
        Else
            For intX = 0 To decArray.Count - 1 Step 1
                If decArray.Count < intDataSetSize Then
                    'Add Padding to Start
                    theX = intX + (intDataSetSize - decArray.Count)
                Else
                    theX = intX
                End If

                If bolProgressVertical Then
                    decDiv = Width * (1 - (intProgressSmallSize / 100)) / (intDataSetSize - 1)

                    makerectWidth = Convert.ToInt32(decDiv * decMaxWidth)

                    decTheX = (decDiv * theX) - makerectWidth
                    makerectHeight = Convert.ToInt32(Height / 2)
                    decTheY = (Height / 2) - (makerectHeight / 2)
                Else
                    decDiv = Width / (intDataSetSize - 1)

                    makerectWidth = Convert.ToInt32(decDiv * decMaxWidth)

                    decTheX = (decDiv * theX) - makerectWidth
                    makerectHeight = Convert.ToInt32((Height * (1 - (intProgressSmallSize / 100))) / 2)
                    decTheY = ((Height * (1 - (intProgressSmallSize / 100))) / 2) - (makerectHeight / 2)
                End If

                Dim makerect As New Rectangle(Convert.ToInt32(decTheX), Convert.ToInt32(decTheY), makerectWidth, makerectHeight)

                'Colour check
                Dim useBrush As Brush

                If decArray(intX) = 0 Then
                    'red = zero
                    If bolDarkMode Then
                        useBrush = New SolidBrush(Darken(Color.Crimson, 0.8F))
                    Else
                        useBrush = New SolidBrush(Darken(Color.LightCoral, 1.2F))
                    End If
                Else
                    'green = non-zero
                    If bolDarkMode Then
                        useBrush = New SolidBrush(Darken(Color.DarkGreen, 0.8F))
                    Else
                        useBrush = New SolidBrush(Darken(Color.PaleGreen, 1.2F))
                    End If
                End If

                e.Graphics.FillRectangle(useBrush, makerect)
                useBrush.Dispose()
            Next
        End If

        ' After the loop decTheX and decTheY hold the last rectangle's top-left, which becomes the
        ' label anchor with the bar hidden; DrawGraph runs later in Paint and overrides it when
        ' the graph is shown.
        If bolDrawCurrentValueLabel And bolDontDrawProgressBarAndPeak Then DrawValueText(e, Convert.ToInt32(decTheX), Convert.ToInt32(decTheY), True)
    End Sub

    ''' <summary>
    ''' Paints in layers so later ones sit on top: gridlines, main bar with average strip, peak
    ''' marker and on/off strip without antialiasing, then, with the chosen smoothing, the graph,
    ''' the value label and the max label. The label anchor must be recorded by the bar, strip or
    ''' graph before the label call at the end.
    ''' </summary>
    Private Sub IMonProgressBar_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        'No anti-aliasing just for grid
        e.Graphics.SmoothingMode = SmoothingMode.None

        'Draw Horizontal GridLines
        If bolDrawGridlines Then DrawGridLines(e)

        'Draw Main Progress - BIG
        SetMainProgress(decProgressMain, e)

        'Draw Peak Progress
        If bolShowPeakBar Then SetPeakProgress(GetPeak, e)

        If bolDrawBooleanBar Then
            DrawOnOffBar(e)
        End If

        e.Graphics.SmoothingMode = gSmoothing

        '	.AntiAlias             - Medium antialiasing quality.
        '	.HighQuality           - High quality.
        '	.HighSpeed             - High speed.
        '	.Invalid               - Invalid mode of smoothing.
        '	.Default               - Default mode.
        '	.None                   - No antialiasing.

        'draw graph last instead of first

        'Draw the graph
        If bolShowGraph Then
            DrawGraph(e)
        End If

        ''Draw the text value
        If bolDrawCurrentValueLabel Then
            DrawValueText(e, Convert.ToInt32(_decTextX), Convert.ToInt32(_decTextY))
        End If

        'Draw maxvalue text
        If bolDrawMaxValueText Then
            DrawMaxValueText(e)
        End If
    End Sub

    Private Sub IMonProgressBar_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' Every drawn size depends on Width and Height, so a resize forces a full repaint.
        Invalidate()
    End Sub

#Region "Add Data"
    ''' <summary>
    ''' Appends and trims one oldest sample when over capacity; one removal is enough because
    ''' ReSizeHistory already trims the list whenever the capacity shrinks.
    ''' </summary>
    Private Sub AddValue(theValue As Decimal)
        decArray.Add(theValue)

        If decArray.Count > intDataSetSize Then
            decArray.RemoveAt(0)
        End If

        Invalidate()
    End Sub

    Private Sub AddBolValue(theBooleanValue As Boolean)
        bolArray.Add(theBooleanValue)

        If bolArray.Count > intDataSetSize Then
            bolArray.RemoveAt(0)
        End If

        Invalidate()
    End Sub

    ''' <summary>
    ''' Empties both histories so the graph, average, peak, jitter and automatic scale restart, but
    ''' leaves BarValue's last number in place, so the main bar still shows it.
    ''' </summary>
    Sub ClearDataSet()
        decProgressSmall = 0
        decProgressPeak = 0
        decArray.Clear()
        bolArray.Clear()
        Invalidate()
    End Sub
#End Region

#Region "Change Size"
    ''' <summary>
    ''' The For bound is fixed at the starting count, and each index past the new capacity removes
    ''' one sample from the front: 60 samples cut to 40 removes the 20 oldest. A larger capacity
    ''' removes nothing; a capacity of 0 empties the list.
    ''' </summary>
    Private Sub ReSizeHistory()
        'update your data to reflect the new size
        For intX = 0 To decArray.Count - 1 Step 1
            If intX > (intDataSetSize - 1) Then
                decArray.RemoveAt(0)
            End If
        Next

        For intX = 0 To bolArray.Count - 1 Step 1
            If intX > (intDataSetSize - 1) Then
                bolArray.RemoveAt(0)
            End If
        Next

        Invalidate()
    End Sub

#End Region

    Private Sub IMonProgressBar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Starting from empty histories means samples pushed before the control loads do not
        ' appear in the graph or the statistics.
        ClearDataSet()
    End Sub
End Class
