' Shows a loaded electronic chart in a scrollable picture box and lets the user zoom, pan, read
' the cursor's longitude and latitude, pick the features under a click and send a clicked point
' out as a KML file. Load builds the pens and brushes indexed by class, finds the geographic
' extent of the chosen cells (GetXYMaxMin), sizes the picture to keep ground proportions
' (GetXYZScale) and renders every feature into the shared AreasBuffer bitmap through MakeImage.
' Paint only copies that bitmap through a colour matrix and adds the overlay and the labels.
' Drawing (DOLINE, ToPixel) and the cursor read-out (application_Idle) share one linear mapping
' built from XOffs, YOffs, XScale, YScale, w and h, so these must change together. Every zoom
' button saves the view centre, resizes the picture, rescales, restores the centre and redraws, in
' that order, and a left click is tested against the click regions collected while drawing.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.ComponentModel
Imports System.IO

Public Class frmShow

    Structure FlashDraw
        Public FlashIDX As String
        Public FlashCNT As Integer
        Public FlashPTR As Integer
        Public FlashTims() As Integer
        Public FlashCols() As Integer
        Public Flashsx As Integer
        Public Flashsy As Integer
    End Structure
    ''' <summary>
    ''' Pixel width and height of the chart image. GetXYZScale sets them from Picturebox1; they size
    ''' AreasBuffer and scale the mapping.
    ''' </summary>
    Private w As Integer
    Private h As Integer
    ''' <summary>
    ''' Extent of the chosen cells in shifted degrees: x is longitude + 180 and y is 90 − latitude,
    ''' so x grows eastward and y grows southward from zero.
    ''' </summary>
    Private xMin As Single
    Private xMax As Single
    Private yMin As Single
    Private yMax As Single
    ''' <summary>
    ''' XScale and YScale are 1 over the extent's span, and XOffs and YOffs are its west and north
    ''' edges. (x − XOffs) × XScale therefore runs from 0 to 1 across the chart before it is
    ''' multiplied by w.
    ''' </summary>
    Private XScale As Single = 1
    Private XOffs As Single = 0
    Private YScale As Single = 1
    Private YOffs As Single = 0
    ''' <summary>
    ''' While GetXYZScale sizes the picture, this holds the ground ratio of height to width.
    ''' Afterwards it holds the ground metres across the chart's width, which MakeImage turns into
    ''' the display scale.
    ''' </summary>
    Private ZScale As Single
    ''' <summary>
    ''' Magnification shown in lblScale; it only labels the zoom and takes no part in the mapping.
    ''' </summary>
    Private Zoomf As Single = 1
    Private co0 As Integer, co1 As Integer
    ''' <summary>
    ''' PA1 collects an area's rings and PA2 a line's edges. DrawFeature resets them for each
    ''' feature, and the Tick routines read PA2.
    ''' </summary>
    Private PA1 As New GraphicsPath(FillMode.Alternate), PA2 As New GraphicsPath(FillMode.Alternate)
    ''' <summary>
    ''' Applies BMatrix when Paint copies AreasBuffer to the screen.
    ''' </summary>
    Private imageAttr As New ImageAttributes
    ''' <summary>
    ''' Cap of two short parallel strokes, built in Load.
    ''' </summary>
    Dim Feather2 As CustomLineCap
    Dim Fo As New Font("MS Sans Serif", 10, GraphicsUnit.Pixel)
    Dim Fu As New Font("MS Sans Serif", 10, FontStyle.Underline, GraphicsUnit.Pixel)
    ''' <summary>
    ''' Small font for sounding depths.
    ''' </summary>
    Dim Fs As New Font("MS Sans Serif", 9, GraphicsUnit.Pixel)
    Private StandardChar As SizeF
    Private BR As SolidBrush
    ''' <summary>
    ''' Text brush for soundings. BRh lays a 5 % hatch over the areas of the ALIST classes.
    ''' </summary>
    Private BRt As New SolidBrush(Color.Black)
    Private BRh As New HatchBrush(HatchStyle.Percent05, Color.Black, Color.Transparent)
    Private DrawPE As Pen
    Private SPE As New Pen(Color.Black, 3)
    ''' <summary>
    ''' TPE ends in the V-shaped cap built in Load. VPE is the dashed pen of DOLINE. The width of
    ''' rPE1 sets how wide a line's click band is.
    ''' </summary>
    Private TPE As New Pen(Color.DarkGray, 1)
    Private VPE As New Pen(Color.Black, 1)
    Private rPE0 As New Pen(Color.Black, 1)
    Private rPE1 As New Pen(Color.Black, 5)

    ''' <summary>
    ''' Colour maps. Load sets their OldColor to opaque white, pure red and pure green.
    ''' </summary>
    Private cms(0) As ColorMap
    Private cmd(1) As ColorMap

    ''' <summary>
    ''' Draws the patterned lines of the LLIST classes.
    ''' </summary>
    Private PL As New PatternLine
    Private Pro_Flag As Boolean
    ''' <summary>
    ''' TextFlag follows chkNames and decides whether Paint draws the labels in TextList, which
    ''' MakeImage rebuilds on every drawing.
    ''' </summary>
    Private TextFlag As Boolean
    Private TextList As New List(Of TextItem)

    ''' <summary>
    ''' mouseX and mouseY hold the last pointer position during a right-button pan. MoveFlag is True
    ''' from the press to the release.
    ''' </summary>
    Private mouseX As Integer
    Private mouseY As Integer
    Private MoveFlag As Boolean
    Private mx0 As Integer
    Private my0 As Integer
    ''' <summary>
    ''' Start, end and duration of the last MakeImage, shown in txtTimer.
    ''' </summary>
    Private tstart As Date
    Private tend As Date
    Private telapsed As TimeSpan

    ''' <summary>
    ''' Colour matrix that Paint applies to the chart. Load makes it the identity, and
    ''' NumericUpDown2 darkens it or turns it grey.
    ''' </summary>
    Private BMatrix As New ColorMatrix

    ''' <summary>
    ''' Object class codes, each wrapped in asterisks, so that InStr with "*" &amp; code &amp; "*"
    ''' matches whole codes only: code 5 finds no "*5*", although "*55*" contains a 5. LLIST classes
    ''' get a PatternLine instead of a plain pen.
    ''' </summary>
    Private Const LLIST As String = "*21*22*53*55*85*93*95*99*109*155*"
    ''' <summary>
    ''' Areas of these classes get the BRh hatch over their fill.
    ''' </summary>
    Private Const ALIST As String = "*46*"

    ''' <summary>
    ''' Arguments to SaveSetScroll: True records the view centre and False restores it. SaveScroll
    ''' is also passed to MakeImage as NewSize = True.
    ''' </summary>
    Const SaveScroll As Boolean = True
    Const SetScroll As Boolean = False
    ''' <summary>
    ''' Draws a dashed segment between two longitude/latitude points straight into AreasBuffer with
    ''' VPE, using the same mapping as ToPixel but starting from degrees. Example: XOffs 10, XScale
    ''' 0.5 (a 2-degree span) and w 800 give wfac 400, so longitude −169 lands at (−169 + 180 − 10)
    ''' × 400 = 400, mid-picture. The picture is not invalidated here, so the line appears at the
    ''' next paint.
    ''' </summary>
    Public Sub DOLINE(ByVal X0 As Double, ByVal Y0 As Double, ByVal X1 As Double, _
                    ByVal Y1 As Double)
        Dim GG As Graphics
        Dim wfac As Single, hfac As Single
        Dim x2 As Single, y2 As Single, x3 As Single, y3 As Single

        ' AreasBuffer must already exist, as MakeImage creates it. A new Graphics is made and
        ' disposed on each call.
        GG = Graphics.FromImage(AreasBuffer)
        GG.PixelOffsetMode = PixelOffsetMode.Half
        GG.SmoothingMode = SmoothingMode.AntiAlias
        GG.CompositingQuality = CompositingQuality.HighSpeed
        GG.InterpolationMode = InterpolationMode.Low

        wfac = w * XScale : hfac = h * YScale
        x2 = (X0 + 180.0F - XOffs) * wfac : y2 = (90.0F - Y0 - YOffs) * hfac
        x3 = (X1 + 180.0F - XOffs) * wfac : y3 = (90.0F - Y1 - YOffs) * hfac
        GG.DrawLine(VPE, x2, y2, x3, y3)
        GG.Dispose()

    End Sub
    ''' <summary>
    ''' Fills arPE and arBR, indexed by object class code 0 to 160 as DrawFeature reads them. Every
    ''' slot first gets a red 1-pixel pen and a white brush, and classes not set below keep these.
    ''' Dash patterns count in pen widths, so DashPtr3 {10, 2} on the 2-pixel arPE(21) draws
    ''' 20-pixel dashes with 4-pixel gaps.
    ''' </summary>
    Private Sub SetPen()
        Dim DashPtr() As Single, DashPtr2() As Single
        Dim DashPtr3() As Single, DashPtr4() As Single
        Dim DashPtr5() As Single, DashPtr6() As Single
        Dim DashPtr7() As Single, DashPtr8() As Single
        Dim DashPtr9() As Single, DashPtr10 As Single()
        Dim DashPtr11() As Single, DashPtr12() As Single
        Dim DashPtr13() As Single, DashPtr14() As Single

        For i As Integer = 0 To 160
            arPE(i) = New Pen(Color.Red, 1)
            arBR(i) = New SolidBrush(Color.White)
        Next i

        ' Each pattern is a long dash of 4, 7 or 10 followed by zero to three short 2-and-2 pairs;
        ' DashPtr13 and DashPtr14 mix two long dashes into the pattern.
        DashPtr = New Single() {4, 2}
        DashPtr2 = New Single() {7, 2}
        DashPtr3 = New Single() {10, 2}

        DashPtr4 = New Single() {4, 2, 2, 2}
        DashPtr5 = New Single() {7, 2, 2, 2}
        DashPtr6 = New Single() {10, 2, 2, 2}

        DashPtr7 = New Single() {4, 2, 2, 2, 2, 2}
        DashPtr8 = New Single() {7, 2, 2, 2, 2, 2}
        DashPtr9 = New Single() {10, 2, 2, 2, 2, 2}

        DashPtr10 = New Single() {4, 2, 2, 2, 2, 2, 2, 2}
        DashPtr11 = New Single() {7, 2, 2, 2, 2, 2, 2, 2}
        DashPtr12 = New Single() {10, 2, 2, 2, 2, 2, 2, 2}
        DashPtr13 = New Single() {4, 2, 4, 2, 2, 2, 2, 2}
        DashPtr14 = New Single() {4, 2, 2, 2, 4, 2, 2, 2, 2, 2}
        ' Alpha 32 of 255 leaves this brush nearly see-through. Classes given Color.Transparent
        ' draw nothing at all.
        arBR(0).Color = Color.FromArgb(32, Color.AliceBlue)

        arPE(1).Color = Color.Transparent : arBR(1).Color = Color.Transparent
        arPE(2).Color = Color.YellowGreen : arBR(2).Color = Color.FromArgb(128, Color.YellowGreen)
        arPE(3).Color = Color.Fuchsia : arPE(3).DashStyle = DashStyle.Dot : arBR(3).Color = Color.Transparent
        arPE(4).Color = Color.Fuchsia : arPE(4).DashStyle = DashStyle.Dash : arBR(4).Color = Color.Transparent
        arPE(11).Color = Color.DarkGray : arBR(11).Color = Color.FromArgb(64, Color.DarkGray)
        arPE(12).Color = Color.DarkGray : arBR(12).Color = Color.Transparent
        arPE(13).Color = Color.DarkGray : arPE(13).DashStyle = DashStyle.Custom : arPE(13).DashPattern = DashPtr10
        ' Alpha 127 makes this fill about half transparent.
        arBR(13).Color = Color.FromArgb(127, 181, 158, 66)
        arPE(20).Color = Color.DarkGray : arBR(20).Color = Color.FromArgb(32, Color.DarkGray)
        arPE(21).Color = Color.DarkGray : arPE(21).Width = 2 : arPE(21).DashStyle = DashStyle.Custom
        arPE(21).DashPattern = DashPtr3 : arBR(21).Color = Color.FromArgb(32, Color.DarkGray)
        arPE(22).Color = Color.DarkGray : arPE(22).DashStyle = DashStyle.Custom
        arPE(22).DashPattern = DashPtr6
        arPE(23).Color = Color.MidnightBlue : arBR(23).Color = Color.FromArgb(64, Color.MidnightBlue)
        arPE(25).Color = Color.PowderBlue : arBR(25).Color = Color.FromArgb(64, Color.PowderBlue)
        arPE(27).Color = Color.Chartreuse : arBR(27).Color = Color.Transparent
        arPE(30).Color = Color.Blue : arBR(30).Color = Color.Blue
        arPE(30).Width = 2
        arPE(38).Color = Color.Firebrick : arBR(38).Color = Color.FromArgb(64, Color.Firebrick)

        arPE(40).Color = Color.BlueViolet : arPE(40).Width = 1 : arPE(40).DashStyle = DashStyle.Custom
        arPE(40).DashPattern = DashPtr6
        arBR(40).Color = Color.Transparent
        arPE(41).Color = Color.BlueViolet : arPE(41).Width = 2 : arPE(41).DashStyle = DashStyle.Dash
        arBR(41).Color = Color.Transparent
        arPE(42).Color = Color.RoyalBlue : arPE(42).DashStyle = DashStyle.Dot
        ' A pen with alpha 32 makes even this outline faint.
        arPE(43).Color = Color.RoyalBlue : arPE(43).DashStyle = DashStyle.Custom
        arPE(43).DashPattern = DashPtr13


        arBR(43).Color = Color.Transparent

        arPE(45).Color = Color.DarkOrange : arPE(45).DashStyle = DashStyle.Custom
        arPE(45).DashPattern = DashPtr
        arBR(45).Color = Color.FromArgb(128, Color.PowderBlue)

        arPE(46).Color = Color.LawnGreen : arPE(46).DashStyle = DashStyle.DashDotDot
        arBR(46).Color = Color.LightGreen
        arPE(47).Color = Color.Transparent : arBR(47).Color = Color.FromArgb(64, Color.LawnGreen)
        arPE(48).Color = Color.BlueViolet : arPE(48).Width = 2
        arPE(48).DashStyle = DashStyle.Dot
        arBR(48).Color = Color.Transparent

        arPE(49).Color = Color.BurlyWood : arBR(49).Color = Color.FromArgb(64, Color.BurlyWood)
        arPE(51).Color = Color.Gray : arBR(51).Color = Color.Transparent : arPE(51).DashStyle = DashStyle.DashDotDot
        arPE(52).Color = Color.LightGray : arBR(52).Color = Color.Transparent : arPE(52).DashStyle = DashStyle.Solid
        arPE(53).Color = Color.DarkGray : arBR(53).Color = Color.Transparent : arPE(53).DashStyle = DashStyle.Custom
        arPE(53).DashPattern = DashPtr14
        arPE(54).Color = Color.LightCoral : arPE(54).DashStyle = DashStyle.DashDotDot
        arBR(54).Color = Color.Transparent
        arPE(55).Color = Color.Firebrick : arPE(55).DashStyle = DashStyle.DashDotDot
        arBR(55).Color = Color.Transparent
        arPE(56).Color = Color.Firebrick : arPE(56).DashStyle = DashStyle.DashDotDot
        arBR(56).Color = Color.Transparent
        arPE(57).Color = Color.GreenYellow : arPE(57).DashStyle = DashStyle.DashDotDot
        arBR(57).Color = Color.GreenYellow
        arPE(59).Color = Color.Brown : arBR(59).Color = Color.Brown

        arPE(63).Color = Color.DarkKhaki : arPE(63).DashStyle = DashStyle.Custom
        arPE(63).DashPattern = DashPtr10
        arBR(63).Color = Color.Transparent
        arPE(64).Color = Color.Olive : arBR(64).Color = Color.Transparent
        arPE(65).Color = Color.MediumSlateBlue : arPE(65).DashStyle = DashStyle.DashDotDot
        arBR(65).Color = Color.MediumSlateBlue
        arPE(67).Color = Color.RosyBrown
        arPE(67).DashStyle = DashStyle.Dot
        arBR(67).Color = Color.Transparent
        arPE(68).Color = Color.Yellow : arPE(68).DashStyle = DashStyle.Dash
        arBR(68).Color = Color.FromArgb(32, Color.LightGoldenrodYellow)
        arPE(69).Color = Color.MediumBlue : arBR(69).Color = Color.FromArgb(64, Color.MediumBlue)
        arPE(70).Color = Color.MediumSlateBlue : arBR(70).Color = Color.FromArgb(64, Color.MediumSlateBlue)
        arPE(71).Color = Color.Brown : arBR(71).Color = Color.FromArgb(255, 206, 199, 123)
        arPE(72).Color = Color.Chocolate : arBR(72).Color = Color.Chocolate
        arPE(73).Color = Color.Transparent : arBR(73).Color = Color.Transparent
        arPE(74).Color = Color.Sienna : arBR(74).Color = Color.FromArgb(128, Color.Sienna)
        arPE(75).Color = Color.Black : arPE(75).DashStyle = DashStyle.Custom
        arPE(75).DashPattern = DashPtr2 : arPE(75).Width = 2
        arBR(75).Color = Color.FromArgb(64, Color.Black)
        arPE(78).Color = Color.Transparent : arBR(78).Color = Color.Transparent
        arPE(79).Color = Color.DarkTurquoise : arBR(79).Color = Color.FromArgb(64, Color.DarkTurquoise)
        arPE(80).Color = Color.DarkGoldenrod : arPE(80).DashStyle = DashStyle.Dash
        arBR(80).Color = Color.Transparent
        arPE(81).Color = Color.Plum : arPE(81).DashStyle = DashStyle.Dash
        arBR(81).Color = Color.Transparent
        arPE(82).Color = Color.Goldenrod : arBR(82).Color = Color.Transparent
        arPE(83).Color = Color.DeepPink : arPE(83).DashStyle = DashStyle.Dash : arBR(83).Color = Color.Transparent
        arPE(84).Color = Color.Bisque : arBR(84).Color = Color.FromArgb(64, Color.Bisque)
        arPE(85).Color = Color.DarkSalmon : arPE(85).DashStyle = DashStyle.Dash
        arBR(85).Color = Color.FromArgb(32, Color.DarkSalmon)
        arPE(86).Color = Color.MediumBlue : arPE(86).DashStyle = DashStyle.Dot
        arBR(86).Color = Color.Transparent
        arPE(88).Color = Color.SeaShell : arPE(88).DashStyle = DashStyle.Dash
        arBR(88).Color = Color.Transparent
        arPE(91).Color = Color.DeepPink : arBR(91).Color = Color.Transparent
        arPE(92).Color = Color.LightCyan : arBR(92).Color = Color.Transparent
        arPE(93).Color = Color.Plum : arBR(93).Color = Color.FromArgb(32, Color.Plum)
        arPE(93).DashStyle = DashStyle.Custom : arPE(93).DashPattern = DashPtr3
        arPE(94).Color = Color.Plum : arBR(94).Color = Color.FromArgb(32, Color.Plum)
        arPE(94).DashStyle = DashStyle.Custom : arPE(94).DashPattern = DashPtr3
        arPE(94).DashCap = DashCap.Round
        arPE(95).Color = Color.Orange : arBR(95).Color = Color.Orange
        arPE(96).Color = Color.BlueViolet : arBR(96).Color = Color.Transparent
        arPE(97).Color = Color.Silver : arBR(97).Color = Color.FromArgb(64, Color.Silver)
        arPE(98).Color = Color.Black : arBR(98).Color = Color.DarkGray
        arPE(100).Color = Color.SandyBrown : arPE(100).Width = 2
        arPE(100).DashStyle = DashStyle.Dash
        arBR(100).Color = Color.FromArgb(8, Color.SandyBrown)
        arPE(106).Color = Color.Brown : arBR(106).Color = Color.FromArgb(32, Color.Brown)
        arPE(108).Color = Color.Coral : arBR(108).Color = Color.FromArgb(32, Color.Coral)
        arPE(109).Color = Color.Sienna : arBR(109).Color = Color.FromArgb(32, Color.Sienna)
        arPE(110).Color = Color.Transparent : arBR(110).Color = Color.Transparent
        arPE(112).Color = Color.BlueViolet : arPE(112).DashStyle = DashStyle.Custom : arPE(112).DashPattern = DashPtr
        arPE(112).Width = 2
        arBR(112).Color = Color.Transparent
        arPE(114).Color = Color.Teal : arBR(114).Color = Color.FromArgb(32, Color.Teal)
        arPE(116).Color = Color.Chocolate : arPE(116).Width = 2
        arBR(116).Color = Color.FromArgb(32, Color.Brown)
        arPE(117).Color = Color.Silver : arBR(117).Color = Color.FromArgb(32, Color.Silver)
        arPE(119).Color = Color.Transparent : arBR(119).Color = Color.Transparent
        arPE(120).Color = Color.Transparent : arBR(120).Color = Color.FromArgb(64, Color.CadetBlue)
        arPE(121).Color = Color.Turquoise : arBR(121).Color = Color.FromArgb(32, Color.Turquoise)
        arPE(122).Color = Color.Indigo : arBR(122).Color = Color.FromArgb(64, Color.Indigo)
        arPE(125).Color = Color.Chocolate : arBR(125).Color = Color.FromArgb(32, Color.Chocolate)
        arPE(126).Color = Color.SaddleBrown : arBR(126).Color = Color.Transparent
        arPE(127).Color = Color.Transparent : arBR(127).Color = Color.FromArgb(64, Color.SaddleBrown)
        arPE(128).Color = Color.PeachPuff : arBR(128).Color = Color.FromArgb(128, Color.PeachPuff)
        arPE(131).Color = Color.DarkGray : arBR(131).Color = Color.Transparent : arPE(131).DashStyle = DashStyle.Dot
        arPE(133).Color = Color.DarkGray : arBR(133).Color = Color.Transparent : arPE(133).DashStyle = DashStyle.Dot
        arPE(134).Color = Color.DarkGray : arBR(134).Color = Color.Transparent : arPE(134).DashStyle = DashStyle.Dash

        arPE(135).Color = Color.Silver : arBR(135).Color = Color.Transparent
        arPE(135).DashStyle = DashStyle.Custom : arPE(135).DashPattern = DashPtr12
        arPE(145).Color = Color.FromArgb(255, 214, 178, 222) : arBR(145).Color = Color.FromArgb(32, 214, 178, 222)
        arPE(145).Width = 3 : arPE(145).DashStyle = DashStyle.DashDot
        arPE(146).Color = Color.Violet : arBR(146).Color = Color.FromArgb(32, 214, 178, 222)
        arPE(146).Width = 3 : arPE(146).DashStyle = DashStyle.Dash
        arPE(147).Color = Color.Violet : arBR(147).Color = Color.FromArgb(32, 214, 178, 222)
        arPE(147).Width = 3 : arPE(147).DashStyle = DashStyle.Dot
        arPE(148).Color = Color.Transparent : arBR(148).Color = Color.Transparent
        arPE(149).Color = Color.BlueViolet : arBR(149).Color = Color.Transparent
        arPE(149).Width = 3 : arPE(149).DashStyle = DashStyle.Dash
        arPE(150).Color = Color.FromArgb(32, Color.BlueViolet) : arBR(150).Color = Color.FromArgb(32, Color.BlueViolet)
        arPE(151).Color = Color.DarkGray : arPE(151).DashStyle = DashStyle.Dash : arBR(151).Color = Color.FromArgb(32, Color.DarkGray)
        arPE(152).Color = Color.DarkSalmon : arPE(152).DashStyle = DashStyle.Dash : arBR(152).Color = Color.FromArgb(32, Color.DarkSalmon)
        arPE(154).Color = Color.PaleVioletRed : arBR(154).Color = Color.PaleVioletRed
        arPE(155).Color = Color.Transparent : arBR(155).Color = Color.Transparent
        arPE(156).Color = Color.Peru : arBR(156).Color = Color.FromArgb(64, Color.Peru)
        arPE(158).Color = Color.Transparent : arBR(158).Color = Color.FromArgb(32, Color.DimGray)
        arPE(159).Color = Color.MediumOrchid : arBR(159).Color = Color.FromArgb(32, Color.MediumOrchid)
    End Sub
#Region "ShowPATTBS"
    ''' <summary>
    ''' Draws 5-pixel ticks on one side of the path: the first tick sits 5 pixels from the start and
    ''' the rest every 36 pixels, and the spacing carries on across vertices. p0 steps s1 along the
    ''' segment and ds is what remains to p1; (dx, dy) is the segment direction turned a quarter
    ''' turn and scaled to length 5. Example: a 100-pixel segment gets ticks at 5, 41 and 77. That
    ''' leaves 23 pixels, so s1 becomes 36 − 23 = 13 and the next segment's first tick falls 13
    ''' pixels in.
    ''' </summary>
    Public Sub TickLDraw(ByRef G As Graphics, ByRef Pe As Pen, ByRef Pa As GraphicsPath)
        Dim PTS() As PointF = Pa.PathPoints, p0 As PointF
        Dim dx As Single, dy As Single
        Dim ds As Single, s1 As Single = 5
        Dim p1 As PointF
        p0 = PTS(0)
        For i As Integer = 1 To PA2.PointCount - 1
            p1 = PTS(i)
            ds = Math.Sqrt((p0.X - p1.X) * (p0.X - p1.X) + (p0.Y - p1.Y) * (p0.Y - p1.Y))
            ' The strict > keeps ds above zero after the subtraction, so the divisions never see
            ' zero.
            Do While ds > s1
                p0.X = p0.X + (p1.X - p0.X) * s1 / ds
                p0.Y = p0.Y + (p1.Y - p0.Y) * s1 / ds
                ds = ds - s1
                dx = (p1.Y - p0.Y) * -5 / ds
                dy = (p1.X - p0.X) * 5 / ds
                G.DrawLine(Pe, p0.X, p0.Y, p0.X + dx, p0.Y + dy)
                s1 = 9 * 4
            Loop
            ' Carries the unused part of the spacing into the next segment.
            s1 = s1 - ds : p0 = p1
        Next i
    End Sub

    ''' <summary>
    ''' Uses the same stepping as TickLDraw, but each 10-pixel tick crosses the line, reaching 5
    ''' pixels to each side.
    ''' </summary>
    Public Sub TickIDraw(ByVal G As Graphics, ByVal Pa As GraphicsPath, ByVal Pe As Pen)
        Dim PTS() As PointF = Pa.PathPoints, p0 As PointF
        Dim dx As Single, dy As Single

        Dim ds As Single, s1 As Single = 5
        Dim p1 As PointF
        p0 = PTS(0)
        For i As Integer = 1 To PA2.PointCount - 1
            p1 = PTS(i)
            ds = Math.Sqrt((p0.X - p1.X) * (p0.X - p1.X) + (p0.Y - p1.Y) * (p0.Y - p1.Y))
            Do While ds > s1
                p0.X = p0.X + (p1.X - p0.X) * s1 / ds
                p0.Y = p0.Y + (p1.Y - p0.Y) * s1 / ds
                ds = ds - s1
                dx = (p1.Y - p0.Y) * -5 / ds
                dy = (p1.X - p0.X) * 5 / ds
                G.DrawLine(Pe, p0.X - dx, p0.Y - dy, p0.X + dx, p0.Y + dy)
                s1 = 9 * 4
            Loop
            s1 = s1 - ds : p0 = p1
        Next i
    End Sub

    ''' <summary>
    ''' Draws an X every 36 pixels, the first one 10 pixels in. x1, y1 lies 5 pixels before the tick
    ''' point and x2, y2 lies 5 pixels after it, both taken before p0 moves. The two diagonals join
    ''' these points with opposite 5-pixel sideways offsets.
    ''' </summary>
    Public Sub TickXDraw(ByVal G As Graphics, ByVal Pa As GraphicsPath, ByVal Pe As Pen)
        Dim PTS() As PointF = Pa.PathPoints, p0 As PointF
        Dim dx As Single, dy As Single
        Dim ds As Single, s1 As Single = 10
        Dim p1 As PointF
        p0 = PTS(0)
        For i As Integer = 1 To PA2.PointCount - 1
            p1 = PTS(i)
            ds = Math.Sqrt((p0.X - p1.X) * (p0.X - p1.X) + (p0.Y - p1.Y) * (p0.Y - p1.Y))
            Do While ds > s1
                Dim x1 As Single, y1 As Single, x2 As Single, y2 As Single
                x1 = p0.X + (p1.X - p0.X) * ((s1 - 5) / ds)
                y1 = p0.Y + (p1.Y - p0.Y) * ((s1 - 5) / ds)

                x2 = p0.X + (p1.X - p0.X) * ((s1 + 5) / ds)
                y2 = p0.Y + (p1.Y - p0.Y) * ((s1 + 5) / ds)

                p0.X = p0.X + (p1.X - p0.X) * s1 / ds
                p0.Y = p0.Y + (p1.Y - p0.Y) * s1 / ds

                ds = ds - s1
                dx = (p1.Y - p0.Y) * -5 / ds
                dy = (p1.X - p0.X) * 5 / ds
                G.DrawLine(Pe, x1 + dx, y1 + dy, x2 - dx, y2 - dy)
                G.DrawLine(Pe, x1 - dx, y1 - dy, x2 + dx, y2 + dy)
                s1 = 9 * 4
            Loop
            s1 = s1 - ds : p0 = p1
        Next i
    End Sub

    ''' <summary>
    ''' Draws a V every 36 pixels, the first one 12 pixels in. Both arms start at the tick point on
    ''' the line and end 5 pixels further along and 5 pixels to either side, so the V opens toward
    ''' the segment's end.
    ''' </summary>
    Public Sub TickVDraw(ByVal G As Graphics, ByVal Pa As GraphicsPath, ByVal Pe As Pen)
        Dim PTS() As PointF = Pa.PathPoints, p0 As PointF
        Dim dx As Single, dy As Single
        Dim ds As Single, s1 As Single = 12
        Dim p1 As PointF
        p0 = PTS(0)
        For i As Integer = 1 To PA2.PointCount - 1
            p1 = PTS(i)
            ds = Math.Sqrt((p0.X - p1.X) * (p0.X - p1.X) + (p0.Y - p1.Y) * (p0.Y - p1.Y))
            Do While ds > s1
                Dim x2 As Single, y2 As Single
                x2 = p0.X + (p1.X - p0.X) * ((s1 + 5) / ds)
                y2 = p0.Y + (p1.Y - p0.Y) * ((s1 + 5) / ds)

                p0.X = p0.X + (p1.X - p0.X) * s1 / ds
                p0.Y = p0.Y + (p1.Y - p0.Y) * s1 / ds

                ds = ds - s1
                dx = (p1.Y - p0.Y) * -5 / ds
                dy = (p1.X - p0.X) * 5 / ds
                G.DrawLine(Pe, p0.X, p0.Y, x2 - dx, y2 - dy)
                G.DrawLine(Pe, p0.X, p0.Y, x2 + dx, y2 + dy)
                s1 = 9 * 4
            Loop
            s1 = s1 - ds : p0 = p1
        Next i
    End Sub
#End Region
    ''' <summary>
    ''' Application.Idle is a shared event, so the handler is removed here; otherwise it would keep
    ''' firing for the closed form. FlashLight is cleared as the form goes.
    ''' </summary>
    Private Sub frmShow_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        FlashLight = ""
        RemoveHandler Application.Idle, AddressOf Me.application_Idle
    End Sub

    ''' <summary>
    ''' The order matters. Pens come before any drawing. The extent comes before the scales, which
    ''' use it and CATDPtr. The scales come before MakeImage, which creates the buffer at the size
    ''' GetXYZScale settles.
    ''' </summary>
    Private Sub frmShow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetPen()


        ' Gives VPE dashes of 10 on and 2 off for DOLINE.
        VPE.DashStyle = DashStyle.Custom
        VPE.DashPattern = New Single() {10.0F, 2.0F}
        VPE.DashOffset = 20


        TPE.StartCap = LineCap.Custom
        Dim myDashCap As New GraphicsPath
        ' The cap path is two strokes meeting at the line's end, forming a V. It is used as the
        ' stroke path, with no fill path.
        myDashCap.AddLine(-4, -4, 0, 0) : myDashCap.AddLine(0, 0, 4, -4)
        TPE.CustomEndCap = New CustomLineCap(Nothing, myDashCap)
        ' The same path is then emptied and refilled for Feather2: two short parallel strokes in
        ' separate figures.
        myDashCap.Reset() : myDashCap.AddLine(0, -8, 4, -4)
        myDashCap.StartFigure() : myDashCap.AddLine(0, -4, 4, 0)
        Feather2 = New CustomLineCap(Nothing, myDashCap)

        cms(0) = New ColorMap
        cms(0).OldColor = Color.FromArgb(255, 255, 255, 255)
        cmd(0) = New ColorMap
        cmd(0).OldColor = Color.FromArgb(255, 255, 0, 0)
        cmd(1) = New ColorMap
        cmd(1).OldColor = Color.FromArgb(255, 0, 255, 0)

        ' A diagonal of ones with zeros elsewhere leaves colours unchanged until NumericUpDown2
        ' alters it.
        BMatrix.Matrix00 = 1.0F
        BMatrix.Matrix11 = 1.0F
        BMatrix.Matrix22 = 1.0F
        BMatrix.Matrix33 = 1.0F
        BMatrix.Matrix44 = 1.0F
        ' The idle handler keeps the cursor's coordinates up to date.
        AddHandler Application.Idle, AddressOf Me.application_Idle
        GetXYMaxMin()
        GetXYZScale()

        MakeImage(SaveScroll)
        ' cmdDetail, cmdSummary and cmdSave in the start window work once a chart is shown;
        ' Closing disables cmdSave again.
        encstart.cmdDetail.Enabled = True
        encstart.cmdSummary.Enabled = True
        encstart.cmdSave.Enabled = True

    End Sub
#Region "CreateDisplay"

    ''' <summary>
    ''' Copies only the w × h part of AreasBuffer through BMatrix, then adds the overlay region and,
    ''' when names are on, the labels. Nothing is drawn while the form is minimised.
    ''' </summary>
    Private Sub PictureBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Picturebox1.Paint

        If Me.WindowState <> FormWindowState.Minimized Then
            If AreasBuffer IsNot Nothing Then

                ' The remap table is cleared so that only the colour matrix applies.
                imageAttr.ClearRemapTable()
                imageAttr.SetColorMatrix(BMatrix)
                Try
                    e.Graphics.DrawImage(AreasBuffer, New Rectangle(0, 0, w, h), 0, 0, w, h, GraphicsUnit.Pixel, imageAttr)
                Catch
                    MsgBox("Not enough memory to display chart at selected magnification.")
                    Button23_Click(Me, New EventArgs)
                    Exit Sub
                End Try
            End If
            If OverlayFlag Then
                ' Alpha 63 gives a faint dark-red tint over OverlayRG.
                Using br As New SolidBrush(Color.FromArgb(63, 63, 31, 31))
                    e.Graphics.FillRegion(br, OverlayRG)
                End Using
            End If
            If TextFlag Then
                For Each TE As TextItem In TextList
                    ' Each label sits at the position DrawFeature stored, in the form's default
                    ' font.
                    e.Graphics.DrawString(TE.t, DefaultFont, Brushes.Black, TE.x, TE.y)
                Next
            End If
        End If
    End Sub
#End Region
#Region "MakeImage"
    ''' <summary>
    ''' Draws the loaded chart into AreasBuffer at the picture's size, w by h: areas in a first pass,
    ''' lines and points on top of them in a second. It rebuilds the click regions (PRGts, LRGts,
    ''' ARGts, whose ptr is the feature's index in FRIDs) and the labels (TextList).
    ''' NewSize is True where the caller has just given the picture its size (Load and the zoom
    ''' buttons), and the buffer is then made anew; False (Ref., the end of a pan, Save...) draws
    ''' again into the buffer as it is. ImageFlag is False only while cmdSave draws for the file:
    ''' the start window's progress bar and this window's read-outs are then left alone.
    ''' Objs(OBJL).A: -1 a symbol of its own (DrawSymbol); 0 neither pen nor icon, so only an area's
    ''' fill; 1 brush and pen, with areas hatched in HatchStyle P1 where P1 is set; 2 brush, pen and
    ''' the class's icon; 3 as 2, with the icon recoloured by the feature's COLOUR.
    ''' </summary>
    Public Sub MakeImage(ByVal NewSize As Boolean)
        ' Timing starts here and ends after the last feature, for txtTimer.
        tstart = Now
        ' Without a new size the old bitmap is reused, so a redraw after a pan needs no new
        ' memory.
        If NewSize OrElse AreasBuffer Is Nothing Then AreasBuffer = New Bitmap(w, h)
        Dim G As Graphics = Graphics.FromImage(AreasBuffer)
        G.SmoothingMode = SmoothingMode.AntiAlias
        ' Clearing to white removes the previous drawing. The region and label lists are emptied
        ' so that hit-tests and labels match only what is drawn now.
        G.Clear(Color.White)
        PRGts.Clear() : LRGts.Clear() : ARGts.Clear() : TextList.Clear()
        ' The display scale is the ground width of the picture over its width on the screen.
        Dim DScale As Double = ZScale / (w / G.DpiX * 0.0254)
        ' Example: ZScale 111,000 metres, w 1000 and 96 dpi make the picture 0.265 metres wide on
        ' screen, so DScale is about 419,500.
        If ImageFlag Then
            txtDScale.Text = "1:" & CLng(DScale)
            encstart.ProgressBar1.Value = encstart.ProgressBar1.Minimum
        End If
        For pass As Integer = 1 To 2
            For n As Integer = 0 To FRIDs.Count - 1
                ' The bar moves one step per feature in each pass. The cap keeps Value from
                ' passing Maximum, which would throw.
                If ImageFlag AndAlso encstart.ProgressBar1.Value < encstart.ProgressBar1.Maximum Then encstart.ProgressBar1.Value += 1
                Dim fr As FRID = FRIDs(n)
                ' Pass 1 draws only areas (PRIM 3) and pass 2 only points and lines, so lines and
                ' symbols lie on top of fills; any other PRIM is skipped. Example: a line in pass
                ' 1 gives False <> True, which skips it.
                If fr.PRIM < 1 OrElse fr.PRIM > 3 OrElse (fr.PRIM = 3) <> (pass = 1) Then Continue For
                ' A feature is left out below its SCAMIN; each step of the detail level doubles it.
                Dim scamin As Double = Val(AttrValue(fr, 133))
                ' Example: SCAMIN 50,000 at detail level 2 gives 200,000, which is below a DScale
                ' of 419,500, so the feature is left out. Zero or negative values never hide a
                ' feature.
                If scamin > 0 AndAlso scamin * 2 ^ NumericUpDown1.Value < DScale Then Continue For
                DrawFeature(G, fr, n)
            Next
        Next
        G.Dispose()
        tend = Now : telapsed = tend - tstart
        If ImageFlag Then txtTimer.Text = telapsed.TotalSeconds.ToString("0.00")
        Picturebox1.Invalidate()
    End Sub

    ''' <summary>
    ''' The first value of an attribute of the feature, or Nothing.
    ''' </summary>
    Private Function AttrValue(ByVal fr As FRID, ByVal ATTL As Integer) As String
        Return fr.ATTFs.Find(Function(a) a.ATTL = ATTL).ATVL
    End Function

    ''' <summary>
    ''' Maps a vector's coordinates to picture pixels as DOLINE does.
    ''' </summary>
    Private Function ToPixel(ByVal XCOO As Integer, ByVal YCOO As Integer) As PointF
        ' Dividing by COMF turns the stored integers into degrees. Example: XCOO 15,000,000 with
        ' COMF 10,000,000 is 1.5 degrees.
        Return New PointF((XCOO / COMF + 180.0F - XOffs) * w * XScale, (90.0F - YCOO / COMF - YOffs) * h * YScale)
    End Function

    ''' <summary>
    ''' The coordinates of a node, or of an edge from its begin node (TOPI 1) through its own SG2D to
    ''' its end node (TOPI 2), reversed for ORNT 2.
    ''' </summary>
    Private Function Chain(ByVal sp As FSPT) As List(Of SG2D)
        ' ht turns a record name into its index in VRIDs. The vector's SG2Ds are copied into a new
        ' list, so inserting the nodes leaves the record unchanged.
        Dim vr As VRID = VRIDs(ht(sp.NAME))
        Dim pts As New List(Of SG2D)(vr.SG2Ds)
        For Each vp As VRPT In vr.VRPTs
            Dim node As SG2D = VRIDs(ht(vp.NAME)).SG2Ds(0)
            ' The begin node goes in front and the end node at the back; pointers with other TOPI
            ' values add nothing.
            If vp.TOPI = 1 Then pts.Insert(0, node) Else If vp.TOPI = 2 Then pts.Add(node)
        Next
        ' Reversing after the nodes are placed swaps them as well, so the chain runs from the end
        ' node to the begin node.
        If sp.ORNT = 2 Then pts.Reverse()
        Return pts
    End Function

    ''' <summary>
    ''' Puts the feature's edges into Pa, one figure for each run of edges that join; an area's
    ''' figure is closed where the ring comes back to its start.
    ''' </summary>
    Private Sub AddEdges(ByVal Pa As GraphicsPath, ByVal fr As FRID)
        ' run holds the coordinates of edges joined end to start, and each AddRun empties it.
        Dim run As New List(Of SG2D)
        For Each sp As FSPT In fr.FSPTs
            Dim pts As List(Of SG2D) = Chain(sp)
            ' A chain that does not start where the run ends begins a new figure, so separate
            ' pieces are not joined by a stray segment.
            If run.Count > 0 AndAlso Not run(run.Count - 1).Equals(pts(0)) Then AddRun(Pa, run, fr.PRIM = 3)
            ' Where chains do join, the shared point appears twice. The zero-length segment it
            ' makes is skipped when line click bands are built.
            run.AddRange(pts)
            ' A ring that returns to its first point is closed at once, so the next ring, such as
            ' a hole, starts its own figure. PA1's Alternate fill then leaves holes empty.
            If fr.PRIM = 3 AndAlso run.Count > 2 AndAlso run(0).Equals(run(run.Count - 1)) Then AddRun(Pa, run, True)
        Next
        ' Flushes the last run; an empty run adds nothing.
        AddRun(Pa, run, fr.PRIM = 3)
    End Sub

    ''' <summary>
    ''' A run of fewer than two points adds no figure. The list is cleared in every case, so the
    ''' caller can keep reusing it.
    ''' </summary>
    Private Sub AddRun(ByVal Pa As GraphicsPath, ByVal run As List(Of SG2D), ByVal Closed As Boolean)
        If run.Count > 1 Then
            Pa.StartFigure()
            Pa.AddLines(run.ConvertAll(Function(s) ToPixel(s.XCOO, s.YCOO)).ToArray)
            If Closed Then Pa.CloseFigure()
        End If
        run.Clear()
    End Sub

    ''' <summary>
    ''' Records the region with the feature's index in FRIDs, which is what a click hit-test
    ''' reports.
    ''' </summary>
    Private Sub AddRegion(ByVal Rgts As List(Of RegionEntry), ByVal n As Integer, ByVal reg As Region)
        Dim re As RegionEntry
        re.ptr = n : re.reg = reg
        Rgts.Add(re)
    End Sub

    ''' <summary>
    ''' Draws one feature, registers its region and its label. Meta and collection classes (above
    ''' 160) have no pen or symbol and only get their regions.
    ''' </summary>
    Private Sub DrawFeature(ByVal G As Graphics, ByVal fr As FRID, ByVal n As Integer)
        ' Codes above 160 get A = 0, so no branch reads their pens, symbols or Objs entry; areas
        ' above 160 also skip the fill that would read arBR.
        Dim o As Integer = fr.OBJL
        Dim A As Integer = If(o > 160, 0, Objs(o).A)
        ' Attribute 116 supplies the label text.
        Dim label As String = AttrValue(fr, 116)
        Dim at As PointF
        Select Case fr.PRIM
            Case 1
                For Each sp As FSPT In fr.FSPTs
                    Dim vr As VRID = VRIDs(ht(sp.NAME))
                    ' Class 129 draws each 3-D point as its depth, VE3D over SOMF, with at most
                    ' one decimal: 125 over 10 gives "12.5" and 120 over 10 gives "12". The
                    ' clickable box is the text's measured box, centred on the point.
                    If o = 129 Then
                        For Each s3 As SG3D In vr.SG3Ds
                            at = ToPixel(s3.XCOO, s3.YCOO)
                            Dim t As String = (s3.VE3D / SOMF).ToString("0.#")
                            Dim sz As SizeF = G.MeasureString(t, Fs)
                            Dim box As New RectangleF(at.X - sz.Width / 2, at.Y - sz.Height / 2, sz.Width, sz.Height)
                            G.DrawString(t, Fs, BRt, box.Location)
                            AddRegion(PRGts, n, New Region(box))
                        Next
                    Else
                        ' Other point features put their symbol at the first coordinate of each
                        ' vector and get a 16-pixel clickable square around it.
                        at = ToPixel(vr.SG2Ds(0).XCOO, vr.SG2Ds(0).YCOO)
                        DrawSymbol(G, fr, A, CInt(at.X), CInt(at.Y))
                        AddRegion(PRGts, n, New Region(New Rectangle(CInt(at.X) - 8, CInt(at.Y) - 8, 16, 16)))
                    End If
                Next
                ' The label starts 8 pixels right of the last point drawn, clear of a 16-pixel
                ' symbol's half-width.
                at.X += 8
            Case 2
                PA2.Reset()
                AddEdges(PA2, fr)
                If A <> 0 Then
                    ' LLIST classes are drawn as a pattern with an 8-pixel pen in the class colour
                    ' instead of arPE. The rest get their plain pen and, for four classes, ticks
                    ' drawn along PA2.
                    If InStr(LLIST, "*" & o & "*") > 0 Then
                        PL.DrawPatternLine(G, New Pen(arPE(o).Color, 8), PA2, LinePattern(o))
                    Else
                        G.DrawPath(arPE(o), PA2)
                        Select Case o
                            Case 52 : TickXDraw(G, PA2, arPE(o))            ' fence
                            Case 106 : TickIDraw(G, PA2, arPE(o))           ' railway
                            Case 108 : TickVDraw(G, PA2, arPE(o))           ' route centreline
                            Case 126 : TickLDraw(G, arPE(o), PA2)           ' slope topline
                        End Select
                    End If
                End If
                ' The line's region is each segment widened to rPE1's width by hand, since libgdiplus
                ' has no GraphicsPath.Widen.
                Dim wide As New GraphicsPath(FillMode.Winding), p() As PointF = PA2.PathPoints, t() As Byte = PA2.PathTypes
                For i As Integer = 1 To p.Length - 1
                    ' d is the segment length divided by half of rPE1's width. So (nx, ny), the
                    ' segment turned a quarter turn and divided by d, is half the width long.
                    ' Example: a 30-pixel segment with width 5 gives d 12 and an offset of 2.5,
                    ' which makes a 5-pixel band.
                    Dim d As Single = Math.Sqrt((p(i).X - p(i - 1).X) ^ 2 + (p(i).Y - p(i - 1).Y) ^ 2) * 2 / rPE1.Width
                    ' Type 1 after masking is a line point. A figure's start point (type 0) is
                    ' skipped so that no band bridges two figures, and d = 0 from a repeated point
                    ' is skipped to avoid dividing by zero.
                    If (t(i) And 7) <> 1 OrElse d = 0 Then Continue For
                    Dim nx As Single = (p(i - 1).Y - p(i).Y) / d, ny As Single = (p(i).X - p(i - 1).X) / d
                    wide.AddPolygon({New PointF(p(i - 1).X + nx, p(i - 1).Y + ny), New PointF(p(i).X + nx, p(i).Y + ny), New PointF(p(i).X - nx, p(i).Y - ny), New PointF(p(i - 1).X - nx, p(i - 1).Y - ny)})
                Next
                ' With Winding fill, the quadrilaterals that overlap at bends count as one area,
                ' so the region has no gaps where they cross.
                AddRegion(LRGts, n, New Region(wide))
                ' The label goes at the line's first point.
                at = PA2.PathPoints(0)
            Case 3
                PA1.Reset()
                AddEdges(PA1, fr)
                If o <= 160 Then
                    ' The fill comes first so that the hatches and the outline lie over it; A = 0
                    ' leaves only the fill.
                    G.FillPath(arBR(o), PA1)
                    If InStr(ALIST, "*" & o & "*") > 0 Then G.FillPath(BRh, PA1)
                    ' P1 is passed as the HatchStyle, drawn in the outline colour on a clear
                    ' background.
                    If A = 1 AndAlso Objs(o).P1 > 0 Then G.FillPath(New HatchBrush(Objs(o).P1, arPE(o).Color, Color.Transparent), PA1)
                    If A <> 0 Then G.DrawPath(arPE(o), PA1)
                End If
                ' The region follows PA1's rings, so clicks inside a hole miss the area. Classes
                ' above 160 get this region although nothing is drawn for them.
                AddRegion(ARGts, n, New Region(PA1))
                Dim bounds As RectangleF = PA1.GetBounds
                ' The label goes at the centre of the bounding box, which for a concave or
                ' ring-shaped area can lie outside the area.
                at = New PointF(bounds.X + bounds.Width / 2, bounds.Y + bounds.Height / 2)
        End Select
        ' VB compares Nothing as equal to "", so a missing attribute adds no label either.
        If label <> "" Then
            Dim TI As TextItem
            TI.x = at.X : TI.y = at.Y : TI.t = label
            TextList.Add(TI)
        End If
    End Sub

    ''' <summary>
    ''' The pattern of each LLIST class.
    ''' </summary>
    Private Function LinePattern(ByVal OBJL As Integer) As PatternLine.PatternType
        ' Only LLIST codes reach here, so Case Else serves 55, 95 and 155.
        Select Case OBJL
            Case 21, 93 : Return PatternLine.PatternType.TickSolid              ' overhead cable, pipeline
            Case 22 : Return PatternLine.PatternType.WaveSine                   ' submarine cable
            Case 53, 99 : Return PatternLine.PatternType.ArrowForwardDash       ' ferry route, radar line
            Case 85, 109 : Return PatternLine.PatternType.ArrowForwardSolid     ' navigation line, track
            Case Else : Return PatternLine.PatternType.WaveTriangle             ' fishing facility, pontoon, vegetation
        End Select
    End Function

    ''' <summary>
    ''' The point symbol of a feature, centred on sx, sy. Classes with A = -1 take theirs from an image
    ''' list by the shape or category attribute that the list is named after, rocks and wrecks from
    ''' the Objic codes above 402, lights the light icon in the light's colour.
    ''' </summary>
    Private Sub DrawSymbol(ByVal G As Graphics, ByVal fr As FRID, ByVal A As Integer, ByVal sx As Integer, ByVal sy As Integer)
        ' Val reads only the leading number, so a list such as "1,3" yields colour 1. Zero becomes
        ' −1, which tells ShowIco not to recolour.
        Dim colour As Integer = Val(AttrValue(fr, 75))
        If colour = 0 Then colour = -1
        Dim lst As ImageList = CATMISC, ATTL As Integer
        ' A of 0 draws nothing, 1 and 2 draw the plain class icon, and 3 draws the icon in the
        ' feature's colour. −1 and any other value go on to the class-specific choice below.
        Select Case A
            Case 0 : Exit Sub
            Case 1, 2 : ShowIco(G, sx, sy, fr.OBJL, -1) : Exit Sub
            Case 3 : ShowIco(G, sx, sy, fr.OBJL, colour) : Exit Sub
        End Select
        Select Case fr.OBJL
            Case 75 : ShowIco(G, sx, sy, 75, colour) : Exit Sub
            Case 153                                                 ' WATLEV: awash, covers and uncovers, submerged
                Dim v As String = AttrValue(fr, 187)
                ' 5 and 4 pick their own icons; every other value, a missing one included, gets
                ' 1530.
                ShowIco(G, sx, sy, If(v = "5", 1531, If(v = "4", 1532, 1530)), -1) : Exit Sub
            Case 159                                                 ' CATWRK: dangerous, showing, sunken
                Dim v As String = AttrValue(fr, 71)
                ' 2 picks 1590, 4 or 5 pick 1591, and anything else picks 1592.
                ShowIco(G, sx, sy, If(v = "2", 1590, If(v = "4" OrElse v = "5", 1591, 1592)), -1) : Exit Sub
            ' The remaining classes name an image list and the attribute whose value indexes it.
            ' Classes not named here draw from CATMISC.
            Case 5 To 9 : lst = BC_Shapes : ATTL = 2                 ' BCNSHP
            Case 14 To 19 : lst = By_Shapes : ATTL = 4               ' BOYSHP
            Case 39, 144 : lst = TopShapes : ATTL = 171              ' TOPSHP
            Case 74 : lst = CATLMK : ATTL = 35
            Case 86 : lst = CATOBS : ATTL = 42
            Case 156 : lst = CATWID : ATTL = 69                      ' CATWAT
            Case 158 : lst = CATWID : ATTL = 70                      ' CATWED
            Case 84 : ATTL = 40                                      ' CATMOR
            Case 97 : ATTL = 48                                      ' CATPRA
            Case 125 : ATTL = 63                                     ' CATSIL
            Case 155 : ATTL = 68                                     ' CATVEG
            Case 160 : ATTL = 188                                    ' CAT_TS
        End Select
        ' The value is clamped to the last image: 12 in a list of 10 images draws image 9. Each
        ' image is drawn 16 pixels square, centred on sx, sy.
        Dim i As Integer = Math.Min(Val(AttrValue(fr, ATTL)), lst.Images.Count - 1)
        G.DrawImage(lst.Images(i), sx - 8, sy - 8, 16, 16)
    End Sub
#End Region
#Region "Object Icons"
    Private Sub ShowIco(ByRef gr As Graphics, ByVal sx As Integer, ByVal sy As Integer, ByVal o As Integer, ByVal F As Integer)
        ' Static, so one ImageAttributes is shared by every call, separate from the field of the
        ' same name. The remap of an earlier call is cleared, so an icon with F = -1 keeps its
        ' colours.
        Static imageAttr As New ImageAttributes
        ' F is an index into ColourTable, or −1 for no recolouring.
        Dim N As Integer

        imageAttr.ClearRemapTable()
        If F <> -1 Then
            Dim RemapTable(0) As ColorMap
            RemapTable(0) = New ColorMap
            RemapTable(0).OldColor = Color.White
            ' Pure white in the icon becomes the feature's colour; other colours stay as they are.
            RemapTable(0).NewColor = ColourTable(F)
            imageAttr.SetRemapTable(RemapTable)
        End If

        ' Objic is searched for the class or icon code; unknown codes fall back to its first
        ' entry.
        N = Objic.FindIndex(Function(obj) obj.N = o)
        If N = -1 Then N = 0
        ' The image is copied to a Bitmap that is disposed after drawing. ox and oy shift the icon
        ' so that its anchor, not its corner, lands on sx, sy.
        Using icon As New Bitmap(ObjIcons.Images(Objic(N).x))
            gr.DrawImage(icon, New Rectangle(sx - Objic(N).ox, sy - Objic(N).oy, 16, 16), _
                0, 0, 16, 16, GraphicsUnit.Pixel, imageAttr)
        End Using
    End Sub
#End Region
    ''' <summary>
    ''' For each file chosen in the start window (paths separated by ";"), finds the first catalog
    ''' entry with the same file name, ignoring case, and widens the extent by that entry's west,
    ''' east, north and south bounds.
    ''' </summary>
    Private Sub GetXYMaxMin()
        Dim i As Integer, Fi As String, WL As Single, Nf As String
        Dim wx As Single, wy As Single

        ' Starting from the extremes lets the first match set all four values.
        xMin = Single.MaxValue : yMin = Single.MaxValue
        xMax = Single.MinValue : yMax = Single.MinValue

        For Each Nf In Split(encstart.txtDATFile.Text, ";")
            'Nf is path to CATALOG.xxx file
            'get just the name of the file
            i = InStrRev(Nf, IO.Path.DirectorySeparatorChar)
            Nf = Trim(Mid(Nf, i + 1))

            For Each tq As CATD In CATDs
                Fi = tq.FILE    '      Fi is path to .000 file
                ' Catalog FILE entries are split on a backslash, while the chosen paths are split
                ' on the platform's separator.
                i = InStrRev(Fi, "\")
                Fi = Mid(Fi, i + 1)
                'Fi is now just the name of the ENC file

                If String.Compare(Nf, Fi, True) = 0 Then
                    'found the file
                    CATDPtr = CATDs.IndexOf(tq)
                    WL = tq.WLON + 180 : If xMin > WL Then xMin = WL
                    WL = tq.ELON + 180 : If xMax < WL Then xMax = WL

                    WL = 180 - (tq.NLAT + 90) : If yMin > WL Then yMin = WL
                    WL = 180 - (tq.SLAT + 90) : If yMax < WL Then yMax = WL
                    ' Leaves the catalog loop after the first match and moves on to the next
                    ' chosen file.
                    GoTo loop1
                End If
            Next
loop1:
        Next
        ' The y values are 90 minus latitude, so south edges give larger numbers than north edges:
        ' yMin comes from the north edges and yMax from the south edges. Example: SLAT 50 and
        ' NLAT 51 give yMin 39 and yMax 40. If no catalog name matched, both axes still hold the
        ' Single.MaxValue and Single.MinValue starting values, and the swap exchanges them.
        If xMax < xMin Then wx = xMax : xMax = xMin : xMin = wx
        If yMax < yMin Then wy = yMax : yMax = yMin : yMin = wy

        ' The north-west corner of the extent becomes pixel 0, 0.
        XOffs = xMin : YOffs = yMin
    End Sub
    ''' <summary>
    ''' Sets the scales from the extent and sizes the picture to the cell's ground proportions
    ''' within its current size. It also resets the scroll, which SaveSetScroll restores afterwards.
    ''' </summary>
    Private Sub GetXYZScale()
        Dim xDis As Single, yDis As Single
        Dim CATD As CATD, aVerticalMetresInDegree As Double, aHorizontalMetresInDegree As Double

        xDis = Math.Abs(xMax - xMin)
        XScale = 1 / xDis

        yDis = Math.Abs(yMax - yMin)
        YScale = 1 / yDis
        'Meters per degree of latitude/longitude as a function of latitude

        CATD = CATDs(CATDPtr)
        'Latitude based scaling factor. (METERS)
        ' See eg: http://en.wikipedia.org/wiki/Latitude#The_length_of_a_degree_of_latitude
        Dim meansLatRad As Double = (System.Math.Abs(CATD.NLAT) + System.Math.Abs(CATD.SLAT)) / 2 * System.Math.PI / 180

        ' At 50.5 degrees these series give about 111,239 metres per degree of latitude and about
        ' 70,950 per degree of longitude.
        aVerticalMetresInDegree = 111132.92 + -559.82 * Math.Cos(2 * meansLatRad) + 1.175 * Math.Cos(4 * meansLatRad) + -0.0023 * Math.Cos(6 * meansLatRad)
        aHorizontalMetresInDegree = 111412.84 * Math.Cos(meansLatRad) + -93.5 * Math.Cos(3 * meansLatRad) + 0.118 * Math.Cos(5 * meansLatRad)

        ' XScale over the horizontal metres is 1 over the width in metres, and YScale over the
        ' vertical metres is 1 over the height. The ratio is therefore height over width on the
        ' ground: a 1-by-1-degree cell at 50.5 degrees gives 111,239 / 70,950 ≈ 1.568.
        ZScale = XScale / aHorizontalMetresInDegree / (YScale / aVerticalMetresInDegree)
        w = Picturebox1.Width
        ' Example: with a ratio of 1.568, width 800 asks for height 1254. If the picture is only
        ' 600 high, h stays 600 and w becomes 383, so here the picture only ever shrinks along one
        ' side.
        h = w * ZScale
        If h > Picturebox1.Height Then
            h = Picturebox1.Height
            w = h / ZScale
            Picturebox1.Width = w
        Else
            Picturebox1.Height = h
        End If

        ' The scroll goes back to the top-left; a zoom button's SaveSetScroll(SetScroll) moves it
        ' to the saved centre afterwards.
        Panel1.AutoScrollPosition = New Point(0, 0)
        'Scale Width Det
        ZScale = aVerticalMetresInDegree * xDis
    End Sub

    ''' <summary>
    ''' The scroll panel fills the client area below its top edge.
    ''' </summary>
    Private Sub frmShow_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Panel1.Width = Me.ClientSize.Width : Panel1.Height = Me.ClientSize.Height - Panel1.Top
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim oL As frmObjList = New frmObjList
        oL.Show()
    End Sub
    ''' <summary>
    ''' Sets a fixed zoom of 10 times the panel size. The steps run in order: save the centre,
    ''' resize, rescale (which may shrink one side and resets the scroll), restore the centre, then
    ''' redraw into a new buffer at the new size. Example: an 800 × 600 panel asks for 8000 × 6000
    ''' before proportions are applied.
    ''' </summary>
    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        SaveSetScroll(SaveScroll)

        Picturebox1.Width = Panel1.Width * 10
        Picturebox1.Height = Panel1.Height * 10
        Zoomf = 10 : lblScale.Text = Zoomf.ToString
        GetXYZScale()
        SaveSetScroll(SetScroll)

        MakeImage(SaveScroll)
    End Sub

    ''' <summary>
    ''' Works as Button17, with 8 times the panel size.
    ''' </summary>
    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        SaveSetScroll(SaveScroll)

        Picturebox1.Width = Panel1.Width * 8
        Picturebox1.Height = Panel1.Height * 8
        Zoomf = 8 : lblScale.Text = Zoomf.ToString
        GetXYZScale()
        SaveSetScroll(SetScroll)

        MakeImage(SaveScroll)

    End Sub

    ''' <summary>
    ''' Works as Button17, with 6 times the panel size.
    ''' </summary>
    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        SaveSetScroll(SaveScroll)

        Picturebox1.Width = Panel1.Width * 6
        Picturebox1.Height = Panel1.Height * 6
        Zoomf = 6 : lblScale.Text = Zoomf.ToString
        GetXYZScale()
        SaveSetScroll(SetScroll)

        MakeImage(SaveScroll)
    End Sub

    ''' <summary>
    ''' Works as Button17, with 4 times the panel size.
    ''' </summary>
    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button20.Click
        SaveSetScroll(SaveScroll)

        Picturebox1.Width = Panel1.Width * 4
        Picturebox1.Height = Panel1.Height * 4
        Zoomf = 4 : lblScale.Text = Zoomf.ToString
        GetXYZScale()
        SaveSetScroll(SetScroll)

        MakeImage(SaveScroll)
    End Sub

    ''' <summary>
    ''' Doubles the current size, so repeated clicks multiply the zoom: 2, 4, 8 times.
    ''' </summary>
    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        SaveSetScroll(SaveScroll)

        Picturebox1.Width = Picturebox1.Width * 2
        Picturebox1.Height = Picturebox1.Height * 2
        Zoomf *= 2 : lblScale.Text = Zoomf.ToString
        GetXYZScale()
        SaveSetScroll(SetScroll)

        MakeImage(SaveScroll)
    End Sub

    ''' <summary>
    ''' Returns to the panel size. No centre is saved first, and the static centre is −1 after the
    ''' last restore, so SetScroll leaves the view at the top-left that GetXYZScale set.
    ''' </summary>
    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click
        Picturebox1.Size = Panel1.Size
        Zoomf = 1 : lblScale.Text = Zoomf.ToString
        GetXYZScale()
        SaveSetScroll(SetScroll)
        MakeImage(SaveScroll)
    End Sub

    ''' <summary>
    ''' Halves the size with integer division; Paint also calls this when a large buffer fails to
    ''' draw.
    ''' </summary>
    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button23.Click
        SaveSetScroll(SaveScroll)

        Picturebox1.Width = Picturebox1.Width \ 2
        Picturebox1.Height = Picturebox1.Height \ 2
        Zoomf /= 2 : lblScale.Text = Zoomf.ToString
        GetXYZScale()
        SaveSetScroll(SetScroll)

        MakeImage(SaveScroll)
    End Sub

    ''' <summary>
    ''' Update repaints at once, so the labels appear or vanish without waiting.
    ''' </summary>
    Private Sub chkNames_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNames.CheckedChanged
        TextFlag = chkNames.Checked
        Picturebox1.Invalidate() : Picturebox1.Update()
    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Picturebox1.MouseDown

        ' The right button starts a pan, which MouseMove carries out and MouseUp finishes.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            mouseX = e.X : mouseY = e.Y
            MoveFlag = True
            Picturebox1.Cursor = Cursors.NoMove2D

        ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
            ' Converts the screen pointer to picture coordinates. AutoScrollPosition is negative
            ' when scrolled, so subtracting it adds the scrolled distance, and the panel's top is
            ' taken off. Example: scrolled 300 pixels right with the pointer at client x 50 gives
            ' picture x 350.
            Dim cp As Point = Me.PointToClient(New Point( _
                Control.MousePosition.X - Panel1.AutoScrollPosition.X, _
                Control.MousePosition.Y - Panel1.AutoScrollPosition.Y - Panel1.Top))
            ' Every region containing the point is collected: points first, then lines, then
            ' areas.
            Nodelist = New List(Of RegionEntry)
            Nodelist.AddRange(PRGts.FindAll(Function(obj As RegionEntry) obj.Reg.IsVisible(cp)))
            Nodelist.AddRange(LRGts.FindAll(Function(obj As RegionEntry) obj.Reg.IsVisible(cp)))
            Nodelist.AddRange(ARGts.FindAll(Function(obj As RegionEntry) obj.Reg.IsVisible(cp)))

            ' ObjShow is made once and then reused; on later hits its tree is cleared before
            ' restart is called.
            If Nodelist.Count > 0 Then
                If ObjShow Is Nothing Then
                    ObjShow = New frmObjShow
                    ObjShow.Show()
                    ObjShow.restart()
                Else
                    ObjShow.TreeView1.Nodes.Clear() : ObjShow.restart()
                End If
            End If
        End If
    End Sub
    Private Sub PictureBox1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Picturebox1.MouseUp

        ' Ends a pan by redrawing into the existing buffer and repainting at once.
        If MoveFlag Then
            MakeImage(False) : Picturebox1.Refresh()
            MoveFlag = False
        End If
        Picturebox1.Cursor = Cursors.Default

    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Picturebox1.MouseMove
        If MoveFlag Then
            ' AutoScrollPosition reads back negative but is set with positive values, hence
            ' Math.Abs. Moving the pointer 20 pixels left scrolls 20 pixels right.
            Panel1.AutoScrollPosition = New Point( _
            Math.Abs(Panel1.AutoScrollPosition.X) + (mouseX - e.X), _
            Math.Abs(Panel1.AutoScrollPosition.Y) + (mouseY - e.Y))
            ' DoEvents lets the panel scroll and repaint during the drag.
            Application.DoEvents()
            mouseX = e.X : mouseY = e.Y
        End If

    End Sub
    Private Sub application_Idle(ByVal sender As Object, ByVal e As EventArgs)
        ' Handles this application's Idle event.
        Try
            ' Errors here fall into the empty Catch, which leaves the last read-out showing.
            Dim xp As Single
            Dim yp As Single
            ' Reverses the mapping of ToPixel. Pixel x divided by XScale × w, plus XOffs, minus
            ' 180 is the longitude; 90 minus pixel y divided by YScale × h, minus YOffs, is the
            ' latitude. Example: with XOffs 10, XScale 0.5 and w 800, pixel 400 reads 400 / 400 +
            ' 10 − 180 = −169.
            xp = (Me.PointToClient(System.Windows.Forms.Cursor.Position).X) - Panel1.AutoScrollPosition.X
            xp = xp / (XScale * w) + XOffs - 180
            yp = (Me.PointToClient(System.Windows.Forms.Cursor.Position).Y) - Panel1.AutoScrollPosition.Y - Panel1.Top
            yp = 90 - yp / (YScale * h) - YOffs
            CtlDegText1.Value = xp
            CtlDegText2.Value = yp
        Catch
        End Try

    End Sub

    Private Sub frmShow_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' The start window's cmdSave works only while this form is open.
        encstart.cmdSave.Enabled = False
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Redraws in the current buffer, for instance after the detail level changes.
        MakeImage(False) : Picturebox1.Refresh()
    End Sub

    Private Sub NumericUpDown2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown2.ValueChanged

        ' Zero and above scale red, green and blue by 1 − v/10, so v 3 keeps 70 %. A negative
        ' value turns each channel into 0.59 R + 0.3 G + 0.11 B, which is a grey. Alpha and the
        ' offsets stay as Load set them.
        If NumericUpDown2.Value >= 0 Then
            BMatrix.Matrix00 = 1 - NumericUpDown2.Value / 10 : BMatrix.Matrix01 = 0 : BMatrix.Matrix02 = 0
            BMatrix.Matrix10 = 0 : BMatrix.Matrix11 = 1 - NumericUpDown2.Value / 10 : BMatrix.Matrix12 = 0
            BMatrix.Matrix20 = 0 : BMatrix.Matrix21 = 0 : BMatrix.Matrix22 = 1 - NumericUpDown2.Value / 10
        Else
            BMatrix.Matrix00 = 0.59 : BMatrix.Matrix01 = 0.59 : BMatrix.Matrix02 = 0.59
            BMatrix.Matrix10 = 0.3 : BMatrix.Matrix11 = 0.3 : BMatrix.Matrix12 = 0.3
            BMatrix.Matrix20 = 0.11 : BMatrix.Matrix21 = 0.11 : BMatrix.Matrix22 = 0.11
        End If
        Picturebox1.Invalidate()

    End Sub

    Private Sub Picturebox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Picturebox1.Click
        ' The click takes the coordinates last shown by the idle read-out.
        ClkPointLat = CtlDegText2.Value
        ClkPointLon = CtlDegText1.Value
    End Sub

    Private Sub cmdGE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGE.Click

        ' A latitude or longitude of exactly 0 counts as no point clicked.
        If ClkPointLat = 0.0 Or ClkPointLon = 0.0 Then
            MessageBox.Show("You must click on a point in the display before trying to view it in Google Earth", _
                            "ENC Viewer", MessageBoxButtons.OK)
            Exit Sub
        End If
        Dim Name As String = "Chart Clicked Point"
        If ObjShow IsNot Nothing Then
            ' The description is the first node of ObjShow's tree when that window exists.
            Name = ObjShow.TreeView1.Nodes(0).Text
        End If
        Dim Kml As String
        Kml = "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbCrLf

        Kml &= "<kml xmlns=""http://earth.google.com/kml/2.1"">" & vbCrLf
        Kml &= "<Placemark>" & vbCrLf
        Kml &= "<name>Chart Clickpoint</name>" & vbCrLf
        ' Escape turns XML special characters in the name into entities.
        Kml &= "<description>" & Security.SecurityElement.Escape(Name) & "</description>" & vbCrLf

        Kml &= "<Point>" & vbCrLf
        ' Invariant culture keeps the decimal point a dot; KML lists longitude, latitude, then
        ' altitude.
        Kml &= "<coordinates>" & ClkPointLon.ToString(Globalization.CultureInfo.InvariantCulture) & "," & ClkPointLat.ToString(Globalization.CultureInfo.InvariantCulture) & ",2000</coordinates>" & vbCrLf
        Kml &= "</Point>" & vbCrLf
        Kml &= "</Placemark>" & vbCrLf
        Kml &= "</kml>"

        Dim kmlfile As String = ""
        Try
            ' GetTempFileName creates an empty file; that file is deleted and its name is reused
            ' with a .kml extension.
            kmlfile = Path.GetTempFileName()
            Dim FIF As New FileInfo(kmlfile)
            FIF.Attributes = FileAttributes.Temporary
            FIF.Delete()
            kmlfile = kmlfile.Replace(FIF.Extension, ".kml")
        Catch ex As Exception
            MessageBox.Show("Unable to create a TEMP file or set its attributes.", "ENC Viewer", MessageBoxButtons.OK)
            Exit Sub

        End Try

        ' FileShare.None holds the file exclusively until it is closed, before Process.Start opens
        ' it.
        Dim SK As IO.Stream = IO.File.Open(kmlfile, IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.None)
        Dim SW As New IO.StreamWriter(SK)
        SW.AutoFlush = True
        SW.Write(Kml)
        SW.Close()
        SK.Dispose()
        Process.Start(kmlfile)
    End Sub

    ''' <summary>
    ''' Keeps the centre between calls in Static variables. True records the visible centre in
    ''' picture pixels and the picture's size. False scales that centre by the new size, scrolls to
    ''' put it mid-panel, then sets it to −1 so that a second restore does nothing. Example: a
    ''' centre of 400, 300 in an 800 × 600 picture that is then doubled becomes 800, 600, and with
    ''' an 800 × 600 panel the scroll goes to 400, 300.
    ''' </summary>
    Public Sub SaveSetScroll(ByVal Action As Boolean)
        Static centreX As Double = -1, centreY As Double = -1, oldWidth As Double = 0, oldHeight As Double = 0

        If Action = True Then
            centreX = -Panel1.AutoScrollPosition.X + Panel1.ClientSize.Width / 2
            centreY = -Panel1.AutoScrollPosition.Y + Panel1.ClientSize.Height / 2
            oldWidth = Picturebox1.Width
            oldHeight = Picturebox1.Height
        Else
            If centreX <> -1 AndAlso centreY <> -1 Then
                centreX = centreX * (Picturebox1.Width / oldWidth)
                centreY = centreY * (Picturebox1.Height / oldHeight)
                Panel1.AutoScrollPosition = New Point( _
                                                centreX - Panel1.ClientSize.Width / 2, _
                                                centreY - Panel1.ClientSize.Height / 2)
                centreX = -1
                centreY = -1
            End If
        End If
    End Sub
End Class
