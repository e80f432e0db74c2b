Imports System.Drawing.Drawing2D
Imports System.IO

''' <summary>
''' The rules that the jobs rest on: updates, the chart's geometry and controls, the light
''' sequences, the attribute texts and lookups, and the messages for missing input.
''' </summary>
<Collection("UI")>
Public Class RuleTests

    ''' <summary>
    ''' Sets attribute ATTL of a feature, adding it where the feature has none.
    ''' </summary>
    Private Shared Sub SetAttribute(ByVal Fidn As Integer, ByVal ATTL As Integer, ByVal ATVL As String)
        ' The list is reached through the feature's FRIDs entry, so adding or replacing an entry
        ' changes what the program reads next. A Fidn with no feature makes Feature return -1, and
        ' the lookup throws.
        Dim atts As List(Of ATTF) = FRIDs(Feature(Fidn)).ATTFs
        Dim a As New ATTF With {.ATTL = ATTL, .ATVL = ATVL}
        ' FindIndex gives the first entry with this ATTL, so when a feature holds duplicates only
        ' that one is replaced. A result of -1 means there is none, and the new entry is appended.
        Dim i As Integer = atts.FindIndex(Function(x) x.ATTL = ATTL)
        If i < 0 Then atts.Add(a) Else atts(i) = a
    End Sub

    <Fact>
    Public Sub UpdateInsertsANodeAndReplacesAnEdgeVertex()
        ' OpenCell reads the cell and its update, so these are the values after the update.
        ' Coordinates are compared as the stored integers, and RVER 2 is expected on the edge and
        ' on feature 12.
        Run(Sub()
                OpenCell()
                Dim node As VRID = VRIDs(ht("1105"))
                Assert.Equal(-13300000, node.SG2Ds(0).XCOO)
                Dim edge As VRID = VRIDs(ht("13021"))
                Assert.Equal(2, edge.RVER)
                Assert.Equal(2, edge.SG2Ds.Count)
                Assert.Equal(-12500000, edge.SG2Ds(1).XCOO)
                Assert.Equal(503500000, edge.SG2Ds(1).YCOO)
                Assert.Equal(2, FRIDs(Feature(12)).RVER)
            End Sub)
    End Sub

    <Fact>
    Public Sub AreasKeepTheirHolesAndLinesFollowTheirOrientation()
        Run(Sub()
                OpenCell()
                ' Feature 5's centre lies in a hole of feature 4's area, so the region must
                ' exclude it. Feature 7's centre must fall inside.
                Dim depth As Region = ARGts.Find(Function(r) r.ptr = Feature(4)).reg
                Dim island As Point = CentreOf(5)
                Assert.False(depth.IsVisible(island))
                Assert.True(depth.IsVisible(CentreOf(7)))
                Dim cable As FRID = FRIDs(Feature(8))
                ' The label's position is taken before the orientation changes, so the redraw can
                ' be measured against it.
                Dim startX As Single = CType(FieldOf(MapShow, "TextList"), List(Of TextItem)).Find(Function(t) t.t = "Test Cable").x
                ' The FSPT is read out, changed and written back, so the change reaches the list
                ' whether FSPT is a value or a reference type.
                Dim sp As FSPT = cable.FSPTs(0)
                sp.ORNT = 2
                cable.FSPTs(0) = sp
                ' After Button2 draws again, the label must sit more than 100 pixels further
                ' right, following the reversed line.
                MapShow.Button2.PerformClick()
                Assert.True(CType(FieldOf(MapShow, "TextList"), List(Of TextItem)).Find(Function(t) t.t = "Test Cable").x > startX + 100)
            End Sub)
    End Sub

    <Fact>
    Public Sub ChartControlsZoomPanDimLabelAndLeaveOutDetail()
        Run(Sub()
                OpenCell()
                ' After Button20, the buffer must be three to five times its former width, so a
                ' 1000-pixel buffer must become 3000 to 5000 pixels wide.
                Dim width As Integer = AreasBuffer.Width
                MapShow.Button20.PerformClick()
                Assert.InRange(AreasBuffer.Width, 3 * width, 5 * width)
                Dim before As Point = MapShow.Panel1.AutoScrollPosition
                ' A right-button drag from (300,300) to (200,250) must move the panel's scroll
                ' position.
                Raise(MapShow.Picturebox1, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 300, 300, 0))
                Raise(MapShow.Picturebox1, "OnMouseMove", New MouseEventArgs(MouseButtons.Right, 0, 200, 250, 0))
                Raise(MapShow.Picturebox1, "OnMouseUp", New MouseEventArgs(MouseButtons.Right, 1, 200, 250, 0))
                Assert.NotEqual(before, MapShow.Panel1.AutoScrollPosition)

                Dim island As Point = CentreOf(5)
                ' Each call paints the picture box through its OnPaint into a new bitmap of the
                ' buffer's size, so two settings can be compared pixel by pixel.
                Dim Paint = Function() As Bitmap
                                Dim bmp As New Bitmap(AreasBuffer.Width, AreasBuffer.Height)
                                Using g As Graphics = Graphics.FromImage(bmp)
                                    Raise(MapShow.Picturebox1, "OnPaint", New PaintEventArgs(g, New Rectangle(Point.Empty, bmp.Size)))
                                End Using
                                Return bmp
                            End Function
                MapShow.NumericUpDown2.Value = 5
                ' With NumericUpDown2 at 5, the pixel at the island's centre must be darker than
                ' the colour of arBR(71).
                Assert.True(Paint().GetPixel(island.X, island.Y).GetBrightness < arBR(71).Color.GetBrightness)
                MapShow.NumericUpDown2.Value = 0
                ' The reference picture has NumericUpDown2 at 0 and names off, so turning names on
                ' is the only difference in the next picture.
                Dim plain As Bitmap = Paint()
                MapShow.chkNames.Checked = True
                Dim label As TextItem = CType(FieldOf(MapShow, "TextList"), List(Of TextItem)).Find(Function(t) t.t = "Test Island")
                Dim labelled As Bitmap = Paint()
                ' Somewhere in the 40 pixels to the right of the label's origin, 6 pixels below
                ' it, the labelled picture must differ from the plain one.
                Assert.Contains(Enumerable.Range(0, 40), Function(dx) labelled.GetPixel(CInt(label.x) + dx, CInt(label.y) + 6) <> plain.GetPixel(CInt(label.x) + dx, CInt(label.y) + 6))

                ' SCAMIN 100000 is below the scale shown, so the cable is left out until the detail
                ' level doubles it past that scale.
                SetAttribute(8, 133, "100000")
                ' After Button22 runs with the new SCAMIN, feature 8 must be absent from LRGts.
                MapShow.Button22.PerformClick()
                Assert.DoesNotContain(LRGts, Function(r) r.ptr = Feature(8))
                MapShow.NumericUpDown1.Value = 4
                MapShow.Button2.PerformClick()
                Assert.Contains(LRGts, Function(r) r.ptr = Feature(8))
            End Sub)
    End Sub

    <Fact>
    Public Sub FilesOfAFeatureOpenFromAnotherWorkingFolder()
        Run(Sub()
                ' OpenCell works on a copy in a new temporary folder, so that folder differs from
                ' the working folder. Files named by the cell must therefore be found beside the
                ' cell.
                Dim dir As String = OpenCell()
                Assert.NotEqual(dir, Environment.CurrentDirectory)
                ' Bounds are stored shifted: longitude plus 180, and latitude as 180 minus
                ' (latitude plus 90), so northern edges get smaller values. The west edge -1.5
                ' gives 178.5. The north edge 50.4 gives 180 - 140.4 = 39.6 as yMin, and the south
                ' edge 50.2 gives 39.8 as yMax.
                Assert.Equal(-1.5 + 180, CDbl(FieldOf(MapShow, "xMin")), 3)
                Assert.Equal(-1.1 + 180, CDbl(FieldOf(MapShow, "xMax")), 3)
                Assert.Equal(180 - (50.4 + 90), CDbl(FieldOf(MapShow, "yMin")), 3)
                Assert.Equal(180 - (50.2 + 90), CDbl(FieldOf(MapShow, "yMax")), 3)

                ' Clicking feature 20 fills ObjShow's tree. Choosing the file node must open
                ' exactly one text window, whose text matches the file on disk apart from leading
                ' and trailing spaces.
                ClickChart(CentreOf(20))
                Dim wreck As TreeNode = ObjShow.TreeView1.Nodes.Cast(Of TreeNode).First(Function(t) t.Text = "Wreck")
                ObjShow.TreeView1.SelectedNode = wreck.Nodes.Cast(Of TreeNode).First(Function(t) t.Text = "Textual description: TESTWRECK.TXT")
                Dim text As frmTxtShow = Application.OpenForms.OfType(Of frmTxtShow).Single
                Assert.Equal(File.ReadAllText(Path.Combine(dir, "TESTWRECK.TXT")).Trim, text.TextBox1.Text.Trim)

                ClickChart(CentreOf(10))
                Dim area As TreeNode = ObjShow.TreeView1.Nodes.Cast(Of TreeNode).First(Function(t) t.Text = "Restricted area")
                ' Choosing the picture node of feature 10 must open one image window that holds an
                ' image.
                ObjShow.TreeView1.SelectedNode = area.Nodes.Cast(Of TreeNode).First(Function(t) t.Text = "Pictorial representation: RESTRICT.PNG")
                Assert.NotNull(Application.OpenForms.OfType(Of frmImgShow).Single.PictureBox1.Image)

                ' Once the text file is deleted, choosing its node must show the missing-file
                ' message.
                File.Delete(Path.Combine(dir, "TESTWRECK.TXT"))
                ClickChart(CentreOf(20))
                wreck = ObjShow.TreeView1.Nodes.Cast(Of TreeNode).First(Function(t) t.Text = "Wreck")
                Assert.StartsWith("File Not Found", MessageFrom(Sub() ObjShow.TreeView1.SelectedNode = wreck.Nodes.Cast(Of TreeNode).First(Function(t) t.Text = "Textual description: TESTWRECK.TXT")))

                ' With a second cell to the north, the chart reaches from its north edge to the
                ' first cell's south edge.
                CATDs.Add(New CATD With {.FILE = "NORTH.000", .NLAT = 50.8, .SLAT = 50.6, .WLON = -1.5, .ELON = -1.1})
                encstart.txtDATFile.Text &= " ; NORTH.000"
                encstart.cmdShow.PerformClick()
                Assert.Equal(180 - (50.8 + 90), CDbl(FieldOf(MapShow, "yMin")), 3)
                Assert.Equal(180 - (50.2 + 90), CDbl(FieldOf(MapShow, "yMax")), 3)
            End Sub)
    End Sub

    <Fact>
    Public Sub SaveAsJpegAsksTheQuality()
        Run(Sub()
                Dim dir As String = OpenCell()
                Dim jpg As String = Path.Combine(dir, "chart.jpg")
                ' Both dialogs are answered by timers set before the click, because the click
                ' waits inside the modal loops of the file dialog and then the quality dialog.
                ChooseFile(jpg)
                Dim asked As Boolean = False
                Answer("JPEGQ", Sub(f)
                                    asked = True
                                    CType(f, JPEGQ).OK_Button.PerformClick()
                                End Sub)
                encstart.cmdSave.PerformClick()
                Assert.True(asked)
                Using saved As New Bitmap(jpg)
                    Assert.Equal(Imaging.ImageFormat.Jpeg, saved.RawFormat)
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub MissingInputGetsItsMessage()
        Run(Sub()
                Dim dir As String = SelectCell()
                encstart.txtCatalog.Text = Path.Combine(dir, "CATALOG.TXT")
                ' The extension is judged first. A .TXT name gets the extension message, while a
                ' missing .031 file gets the not-found message.
                Assert.StartsWith("Catalog files must have extension .031", MessageFrom(encstart.cmdSelect))
                encstart.txtCatalog.Text = Path.Combine(dir, "NONE.031")
                Assert.StartsWith("Catalog File Not Found", MessageFrom(encstart.cmdSelect))
                ' SelectCell runs again so the catalogue and file boxes hold a valid choice before
                ' the Open checks.
                SelectCell()
                encstart.txtDATFile.Text = ""
                Assert.StartsWith("Select a file from the catalog", MessageFrom(encstart.cmdOpen))
                ' PerformClick does nothing on a disabled button, so each button is enabled before
                ' its message is sought.
                encstart.cmdOpen.Enabled = True
                encstart.txtDATFile.Text = Path.Combine(dir, "NONE.000")
                Assert.StartsWith("File Not Found", MessageFrom(encstart.cmdOpen))

                OpenCell()
                ClkPointLat = 0
                ' With ClkPointLat at 0, cmdGE must ask the user to click a point.
                Assert.StartsWith("You must click on a point", MessageFrom(MapShow.cmdGE))
                encstart.cmdXMLLoad.Enabled = True
                Assert.StartsWith("File access error", MessageFrom(encstart.cmdXMLLoad))
                ' The failed load must leave the form's cursor at the default.
                Assert.Equal(Cursors.Default, encstart.Cursor)
                encstart.cmdLLExport.Enabled = True
                Assert.StartsWith("You must display the light list", MessageFrom(encstart.cmdLLExport))
            End Sub)
    End Sub

    <Fact>
    Public Sub LightListComputesQuickAndMorseSequences()
        Run(Sub()
                OpenCell()
                ' Attributes 107 and 141 are the LITCHR and SIGGRP that Sequence below sets. The
                ' first row's sequence sums to 0.80 × 5 + 6.00 = 10.00, and the second row's sums
                ' to 0.80 + 0.80 + 1.60 + 2.80 = 6.00.
                SetAttribute(11, 107, "4")
                encstart.cmdLList.PerformClick()
                Dim rows As DataGridViewRowCollection = EncView.My.MyProject.Forms.frmLList.DataGridView1.Rows
                Assert.Equal("0.80+(0.80)+0.80+(0.80)+0.80+(6.00)", rows(0).Cells(11).Value)
                Assert.Equal("0.80+(0.80)+1.60+(2.80)", rows(1).Cells(11).Value)

                ' Flashing with an empty group is one flash; group occulting with one group; Morse F.
                Dim Sequence = Function(Fidn As Integer, LITCHR As String, SIGGRP As String) As String
                                   SetAttribute(Fidn, 107, LITCHR) : SetAttribute(Fidn, 141, SIGGRP)
                                   ' frmLList is closed first, so the next cmdLList click builds
                                   ' its rows again from the changed attributes.
                                   EncView.My.MyProject.Forms.frmLList.Close()
                                   encstart.cmdLList.PerformClick()
                                   ' Feature 11's light is read from the first row and any other
                                   ' feature's from the second; column 11 holds the sequence.
                                   Return EncView.My.MyProject.Forms.frmLList.DataGridView1.Rows(If(Fidn = 11, 0, 1)).Cells(11).Value
                               End Function
                ' An empty group gives one 0.80 plus 9.20, making 10.00. Group (3) gives 1.25 × 5
                ' + 3.75 = 10.00.
                Assert.Equal("0.80+(9.20)", Sequence(11, "9", "()"))
                Assert.Equal("1.25+(1.25)+1.25+(1.25)+1.25+(3.75)", Sequence(11, "13", "(3)"))
                SetAttribute(13, 142, "10")
                ' With attribute 142 at 10, Morse F gives durations 0.80, 0.80, 1.60 and 0.80,
                ' each separated by (0.80), and a final (3.60) that brings the total to 10.00.
                Assert.Equal("0.80+(0.80)+0.80+(0.80)+1.60+(0.80)+0.80+(3.60)", Sequence(13, "12", "(F)"))
            End Sub)
    End Sub

    <Fact>
    Public Sub AttributeValuesReadAsTheirFormatCodeSays()
        Run(Sub()
                AtrValueInit()
                ' HUNI and DUNI are set to 1, the setting under which the height and depth results
                ' below read in metres.
                HUNI = 1 : DUNI = 1
                Assert.Equal("no system", GetAtrValue(109, "9"))
                ' An empty list item is skipped, and the result keeps a leading space before the
                ' first name.
                Assert.Equal(" white, red", GetAtrValue(75, "1,,3"))
                ' A day of 00 reads as the first of the month. The expected text uses this
                ' thread's short date format, which is invariant because Run sets that culture on
                ' the UI thread.
                Assert.Equal(New Date(2005, 3, 1).ToShortDateString, GetAtrValue(86, "20050300"))
                Assert.Equal("March 15", GetAtrValue(118, "--0315"))
                ' Bearings are padded to three digits, text values are trimmed, and an empty value
                ' gives Unknown.
                Assert.Equal("045°", GetAtrValue(117, "45"))
                Assert.Equal("12 metres", GetAtrValue(95, "12"))
                Assert.Equal("8 metres", GetAtrValue(87, "8"))
                Assert.Equal("x.txt", GetAtrValue(120, " x.txt "))
                Assert.Equal("Unknown", GetAtrValue(1, ""))
            End Sub)
    End Sub

    <Fact>
    Public Sub AzimuthGivesBearingAndDistance()
        ' Azimuth needs no form, so it runs off the UI thread. Its arguments are the two outputs,
        ' then the first point's latitude and longitude, then the second's.
        Dim az, dist As Double
        Azimuth(az, dist, 0, 0, 0, 1)
        Assert.Equal(90, az, 3)
        ' One degree of longitude along the equator gives 60.04, and two equal points give a
        ' distance of 0.
        Assert.Equal(60.04, dist, 2)
        Azimuth(az, dist, 0, 0, 0, -1)
        Assert.Equal(270, az, 3)
        Azimuth(az, dist, 50.2, -1.3, 50.3, -1.3)
        Assert.Equal(0, az, 3)
        Azimuth(az, dist, 50.3, -1.3, 50.2, -1.3)
        Assert.Equal(180, az, 3)
        Azimuth(az, dist, 50.22, -1.3, 50.22, -1.3)
        Assert.Equal(0, dist, 3)
    End Sub

    <Fact>
    Public Sub FeaturePointersReachFeaturesWhoseIdHasTheTopBitSet()
        Run(Sub()
                ' The buoy's light, feature 13, gets FIDN &H8000000D in its FOID and in the
                ' buoy's FFPT.
                Dim dir As String = SelectCell()
                Dim cell As String = Path.Combine(dir, "TESTCELL.000")
                Dim bytes() As Byte = File.ReadAllBytes(cell)
                ' The loop stops at Length - 8, so i + 6 stays inside the array. Each match of the
                ' seven bytes is changed in place at its sixth byte.
                For i As Integer = 0 To bytes.Length - 8
                    If bytes(i) = &H26 AndAlso bytes(i + 1) = 2 AndAlso bytes(i + 2) = 13 AndAlso bytes(i + 3) = 0 AndAlso bytes(i + 4) = 0 AndAlso bytes(i + 5) = 0 AndAlso bytes(i + 6) = 1 Then bytes(i + 5) = &H80
                Next
                ' The file is rewritten after Select and before Open, so Open reads the changed
                ' cell.
                File.WriteAllBytes(cell, bytes)
                encstart.cmdOpen.PerformClick()
                ' Feature 12's first FFPT, taken through fht by its LNAM, must give feature 13's
                ' index.
                Assert.Equal(Feature(13), fht(FRIDs(Feature(12)).FFPTs(0).LNAM))
            End Sub)
    End Sub

    <Fact>
    Public Sub MorseFoldsCaseAndMapsUnknownCharactersToNothing()
        Dim m As New cMorse
        ' The indexer returns a Boolean array per character, and both cases of a letter return the
        ' very same array object.
        Assert.Equal({False, True}, m("a"c))
        Assert.Same(m("A"c), m("a"c))
        ' Length gives 5 for '0' and 0 for a character with no entry, whether printable or a
        ' control character.
        Assert.Equal(5, m.Length("0"c))
        Assert.Equal(0, m.Length("#"c))
        Assert.Equal(0, m.Length(ChrW(1)))
    End Sub

    <Fact>
    Public Sub LookupsOfCountriesAndAttributes()
        Dim countries As New cISO3166
        ' The country lookup is case-sensitive: a lower-case code or Nothing gives the empty
        ' string.
        Assert.Equal("UNITED KINGDOM", countries("GB"))
        Assert.Equal("", countries("gb"))
        Assert.Equal("", countries(Nothing))
        Dim attributes As New cAtrList
        Assert.Equal("AGENCY Agency responsible for production", attributes(1))
        Assert.StartsWith("OBJNAM", attributes(116))
        ' Attribute codes beyond the table on either side give Unknown.
        Assert.Equal("Unknown", attributes(-1))
        Assert.Equal("Unknown", attributes(411))
    End Sub

    <Fact>
    Public Sub DegreeTextShowsDegreesMinutesAndHemisphere()
        Run(Sub()
                Dim box As New ctlDegText.ctlDegText With {.LatLon = ctlDegText.ctlDegText.LatLonConstants.Longitude, .Precision = ctlDegText.ctlDegText.PrecisionConstants.Thousandths}
                ' -4/3 is 1 degree plus one third, which is 20.000 minutes, shown as west because
                ' the longitude is negative.
                box.Value = -4 / 3
                Assert.Equal("1°20.000' W", box.Text)
                box.LatLon = ctlDegText.ctlDegText.LatLonConstants.Latitude
                ' 50.9999999 is 50° 59.999994', which rounds at thousandths to 60.000 and is
                ' carried into 51°00.000'.
                box.Value = 50.9999999
                Assert.Equal("51°00.000' N", box.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub FieldFormatsExpandTheirRepeats()
        Run(Sub()
                ' Exps drops the outer brackets and writes a field with a count prefix that many
                ' times: 2b24 becomes b24,b24 and 3A becomes A,A,A. The bracketed width in A(2)
                ' stays, and empty input gives an empty string.
                Assert.Equal("b12,b14,b24,b24", CallPrivate(encstart, "Exps", "(b12,b14,2b24)"))
                Assert.Equal("A(2),I(10),A,A,A", CallPrivate(encstart, "Exps", "(A(2),I(10),3A)"))
                Assert.Equal("", CallPrivate(encstart, "Exps", ""))
            End Sub)
    End Sub

    <Fact>
    Public Sub PatternLineTicksOneSideAndDrawsTheCustomPattern()
        Dim pl As New PatternLine
        Dim line As New GraphicsPath
        line.AddLine(10, 50, 190, 50)
        Dim Draw = Function(pattern As PatternLine.PatternType) As Bitmap
                       Dim bmp As New Bitmap(200, 100)
                       Using g As Graphics = Graphics.FromImage(bmp)
                           g.Clear(Color.White)
                           ' Each call draws the line from (10,50) to (190,50) on white with a
                           ' black pen 10 pixels wide.
                           pl.DrawPatternLine(g, New Pen(Color.Black, 10), line, pattern)
                       End Using
                       Return bmp
                   End Function
        Dim Marked = Function(bmp As Bitmap, y0 As Integer, y1 As Integer) As Boolean
                         ' Marked looks for a pixel with red below 128 in columns 20 to 179 and
                         ' rows y0 to y1 - 1, keeping clear of the line's ends.
                         Return Enumerable.Range(20, 160).Any(Function(x) Enumerable.Range(y0, y1 - y0).Any(Function(y) bmp.GetPixel(x, y).R < 128))
                     End Function
        ' libgdiplus draws every band of a compound pen across the whole width, so the side of
        ' the ticks is read from the bands that draw: those of one side only, and the line.
        Dim bands() As PatternLine.StripeSet = CType(FieldOf(pl, "LN"), List(Of PatternLine.StripeSet()))(PatternLine.PatternType.TickLeftSolid)
        ' TickLeftSolid has five bands; a band draws when its dash style is not custom or it has a
        ' LinePattern. Only the first three pass this test.
        Assert.Equal({True, True, True, False, False}, bands.Select(Function(b) b.Dashstyle <> DashStyle.Custom OrElse b.LinePattern IsNot Nothing))

        ' A single solid custom band must darken every pixel of row 50 from column 20 to 179.
        pl.CustomPattern = {New PatternLine.StripeSet(DashStyle.Solid, Nothing, True, 0)}
        Dim custom As Bitmap = Draw(PatternLine.PatternType.Custom)
        Assert.True(Enumerable.Range(20, 160).All(Function(x) custom.GetPixel(x, 50).R < 128))
        ' A custom band without a LinePattern must leave rows 40 to 59 unmarked.
        pl.CustomPattern = {New PatternLine.StripeSet(DashStyle.Custom, Nothing, True, 0)}
        Assert.False(Marked(Draw(PatternLine.PatternType.Custom), 40, 60))
    End Sub
End Class
