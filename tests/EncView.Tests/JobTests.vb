Imports System.IO

''' <summary>
''' One test for each job of the viewer, run as a user runs it: the start window's buttons, the
''' chart window's controls and the windows they open.
''' </summary>
<Collection("UI")>
Public Class JobTests

    <Fact>
    Public Sub Job01_StartOpensTheStartWindowWithItsTablesFilled()
        ' Hiding the start window first means the timer check can only pass once the form is shown
        ' again as a dialog. The handler then records the title and ends the dialog, so the table
        ' checks below run after Main has returned.
        Run(Sub()
                encstart.Hide()
                Dim title As String = Nothing
                ' The timer polls every 100 ms on the UI thread. Because that thread is pumping
                ' the modal dialog's messages, the tick can still fire while Main is blocked.
                Dim tm As New Windows.Forms.Timer With {.Interval = 100}
                AddHandler tm.Tick, Sub()
                                        If encstart.Visible AndAlso encstart.Modal Then
                                            tm.Stop()
                                            title = encstart.Text
                                            ' Closes the dialog; Close alone does not end ShowDialog under Mono
                                            ' once the form was shown before, as other tests show it.
                                            encstart.DialogResult = DialogResult.Cancel
                                        End If
                                    End Sub
                tm.Start()
                Module1.Main()
                Assert.Equal("ENC/S57 Viewer", title)
                Assert.Equal(Color.White, ColourTable(1))
                ' Its first seven characters, "BCNCAR ", are what Mid(…, 8) in frmObjShow drops,
                ' which leaves "Beacon, cardinal" as the tree label.
                Assert.Equal("BCNCAR Beacon, cardinal", ObjList(5))
                Assert.Equal(-1, Objs(5).A)
                Assert.Equal("Airport", Objic(1).name)
                Assert.Equal("withy", AtrValue(2)(2))
            End Sub)
    End Sub

    <Fact>
    Public Sub Job02_CatalogListsTheCellsOfTheCatalogue()
        Run(Sub()
                encstart.Show()
                encstart.txtCatalog.Text = Path.Combine(CopySet, "CATALOG.031")
                Dim rows As New List(Of String)
                ChooseFile(Nothing)
                Answer("frmCatalog", Sub(f)
                                         For Each item As ListViewItem In CType(f, frmCatalog).ListView1.Items
                                             ' Each row is flattened by joining its subitem texts
                                             ' with "|", so one string compares the cell name,
                                             ' title and four bounds at once.
                                             rows.Add(String.Join("|", item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text)))
                                         Next
                                         f.Close()
                                     End Sub)
                encstart.cmdCatalog.PerformClick()
                Assert.Equal({"TESTCELL.000|Test cell, base|50.4|50.2|-1.5|-1.1"}, rows)
            End Sub)
    End Sub

    <Fact>
    Public Sub Job03_SelectPutsTheCellInTheSelectionBoxAndEnablesOpen()
        Run(Sub()
                Dim dir As String = SelectCell()
                Assert.Equal(Path.Combine(dir, "TESTCELL.000"), encstart.txtDATFile.Text)
                ' Selecting a cell enables only the plain Open button; the quick-load and XML-load
                ' buttons stay disabled.
                Assert.True(encstart.cmdOpen.Enabled)
                Assert.False(encstart.cmdQLoad.Enabled)
                Assert.False(encstart.cmdXMLLoad.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub Job04_OpenReadsTheCellAndAppliesItsUpdate()
        Run(Sub()
                OpenCell()
                Assert.Equal(22, FRIDs.Count)
                ' Only VRID records with a non-empty ID are counted.
                Assert.Equal(27, VRIDs.FindAll(Function(v) v.ID <> "").Count)
                Assert.Equal(-1, Feature(15))
                Assert.Equal(74, FRIDs(Feature(23)).OBJL)
                Assert.Equal("No 1 Port Buoy", AttributeOf(12, 116))
                Assert.True(MapShow.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub Job05_ShowDrawsTheChart()
        Run(Sub()
                OpenCell()
                encstart.cmdShow.PerformClick()
                ' DoEvents lets the pending paint run before the buffer is sampled.
                Application.DoEvents()
                Dim island As Point = CentreOf(5)
                ' The pixel at the island's centre must carry the fill colour of area class 71.
                ' Jobs 07 and 11 check the same colour.
                Assert.Equal(arBR(71).Color.ToArgb, AreasBuffer.GetPixel(island.X, island.Y).ToArgb)
                Assert.StartsWith("1:", MapShow.txtDScale.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub Job06_ClickOnTheIslandListsTheLandAreaAndHighlightsIt()
        Run(Sub()
                OpenCell()
                ClickChart(CentreOf(5))
                Dim land As TreeNode = ObjShow.TreeView1.Nodes.Cast(Of TreeNode).First(Function(t) t.Text = "Land area")
                Assert.Contains(land.Nodes.Cast(Of TreeNode), Function(t) t.Text = "Object name: Test Island")
                ' Setting SelectedNode raises AfterSelect. "Land area" is a root node whose first
                ' child is its "ID: " node, so the feature is looked up through fht and its region
                ' becomes OverlayRG. Point and line regions are searched before area regions, so
                ' this holds only when the feature has neither.
                ObjShow.TreeView1.SelectedNode = land
                Assert.True(OverlayFlag)
                Assert.Same(ARGts.Find(Function(r) r.ptr = Feature(5)).reg, OverlayRG)
                ObjShow.CopyToolStripMenuItem.PerformClick()
                ' Parsetree starts at IndentLevel 1, so a root gets no "|   " prefix, and a node
                ' with children gets "+---".
                Assert.Contains("+---Land area", ObjShow.Text1.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub Job07_ObjectListShowsEveryClassAndIcon()
        Run(Sub()
                OpenCell()
                MapShow.Button1.PerformClick()
                Dim list As frmObjList = Application.OpenForms.OfType(Of frmObjList).Single
                ' The list is painted into a 2000-pixel-tall bitmap so that row 71 lies inside it.
                Using bmp As New Bitmap(list.PB1.Width, 2000), g As Graphics = Graphics.FromImage(bmp)
                    Raise(list.PB1, "OnPaint", New PaintEventArgs(g, New Rectangle(0, 0, bmp.Width, bmp.Height)))
                    Dim size As Integer = g.MeasureString("X", list.PB1.Font).Height
                    ' Each row is taken as 1.2 text heights tall, and the sample is half a height
                    ' into row 71. With a height of 15, y = 71 × 15 × 1.2 + 7.5 = 1285.5, which
                    ' CInt rounds to 1286.
                    Assert.Equal(arBR(71).Color.ToArgb, bmp.GetPixel(260, CInt(71 * size * 1.2 + size / 2)).ToArgb)
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub Job08_GoogleEarthWritesAPlacemarkOfTheClickedPoint()
        Run(Sub()
                OpenCell()
                ClickChart(CentreOf(5))
                ' The one-second margin makes sure the file written by the click counts as new.
                Dim since As Date = Now.AddSeconds(-1)
                ' A culture with a decimal comma, as a user's may be; KML takes points.
                Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                Try
                    MapShow.cmdGE.PerformClick()
                Catch ex As ComponentModel.Win32Exception
                    ' Mono cannot hand the file to a desktop handler here.
                Finally
                    ' The culture is set to invariant rather than put back to its earlier value.
                    ' The ToString calls below therefore write decimal points.
                    Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
                End Try
                ' Among the .kml files in the temp folder written since that moment, the newest is
                ' taken.
                Dim kml As String = New DirectoryInfo(Path.GetTempPath).GetFiles("*.kml").Where(Function(f) f.LastWriteTime >= since).OrderBy(Function(f) f.LastWriteTime).Last.FullName
                ' The expected text includes the altitude of 2000.
                Assert.Contains("<coordinates>" & ClkPointLon.ToString & "," & ClkPointLat.ToString & ",2000</coordinates>", File.ReadAllText(kml))
                Assert.InRange(ClkPointLon, -1.5, -1.1)
                Assert.InRange(ClkPointLat, 50.2, 50.4)
            End Sub)
    End Sub

    <Fact>
    Public Sub Job09_QuickloadSavesAndLoadsTheSameRecords()
        Run(Sub()
                Dim dir As String = OpenCell()
                encstart.cmdQSave.PerformClick()
                Dim ids As List(Of String) = FRIDs.ConvertAll(Function(f) f.ID)
                ' FRIDs is cleared so that the load has to rebuild it. The ID lists are then
                ' compared in order.
                FRIDs.Clear()
                encstart.cmdQLoad.PerformClick()
                Assert.True(File.Exists(Path.Combine(dir, "TESTCELL.DAT")))
                Assert.Equal(ids, FRIDs.ConvertAll(Function(f) f.ID))
                Assert.Equal("No 1 Port Buoy", AttributeOf(12, 116))
                Assert.True(MapShow.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub Job10_XmlSavesAndLoadsTheSameRecords()
        Run(Sub()
                Dim dir As String = OpenCell()
                encstart.cmdXMLSave.PerformClick()
                Dim ids As List(Of String) = FRIDs.ConvertAll(Function(f) f.ID)
                FRIDs.Clear()
                encstart.cmdXMLLoad.PerformClick()
                Assert.True(File.Exists(Path.Combine(dir, "TESTCELL.XML")))
                Assert.Equal(ids, FRIDs.ConvertAll(Function(f) f.ID))
                ' This checks that the three-dimensional soundings of feature 14's first spatial
                ' record survive the XML round trip.
                Assert.Equal(3, VRIDs(ht(FRIDs(Feature(14)).FSPTs(0).NAME)).SG3Ds.Count)
                Assert.True(MapShow.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub Job11_SaveWritesTheChartAsPng()
        Run(Sub()
                Dim dir As String = OpenCell()
                Dim png As String = Path.Combine(dir, "chart.png")
                ChooseFile(png)
                encstart.cmdSave.PerformClick()
                Using saved As New Bitmap(png)
                    ' The saved image must match the area buffer in size and show the island
                    ' colour at the same point.
                    Assert.Equal(AreasBuffer.Size, saved.Size)
                    Dim island As Point = CentreOf(5)
                    Assert.Equal(arBR(71).Color.ToArgb, saved.GetPixel(island.X, island.Y).ToArgb)
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub Job12_SummaryShowsTheSetInWords()
        Run(Sub()
                OpenCell()
                encstart.cmdSummary.PerformClick()
                Dim text As String = Application.OpenForms.OfType(Of frmMapInf).Single.TextBox1.Text
                Assert.Contains("File long name: Test cell, base", text)
                Assert.Contains("Data Set Identification", text)
            End Sub)
    End Sub

    <Fact>
    Public Sub Job13_DetailShowsEveryRecordAsATree()
        Run(Sub()
                OpenCell()
                encstart.cmdDetail.PerformClick()
                Dim tree As TreeView = Application.OpenForms.OfType(Of frmSrcInf).Single.TreeView1
                Assert.Equal({"CATD", "DSID", "DSPM", "VRID", "FRID"}, tree.Nodes.Cast(Of TreeNode).Select(Function(t) t.Text))
                ' Node 4 is the FRID root, with one child for each of the 22 features counted in
                ' Job04.
                Assert.Equal(22, tree.Nodes(4).Nodes.Count)
                ' A spatial pointer of a feature: its list opens, and its NAME leads to the record.
                Dim fspt As TreeNode = tree.Nodes(4).Nodes(Feature(5)).Nodes.Cast(Of TreeNode).First(Function(t) t.Text.StartsWith("FSPT:<"))
                ' Setting SelectedNode on the pointer and then on its first child raises
                ' AfterSelect twice.
                tree.SelectedNode = fspt
                tree.SelectedNode = fspt.Nodes(0)
                ' The selection must have jumped to a VRID node.
                Assert.Same(tree.Nodes(3), tree.SelectedNode.Parent)
                ' Mid from 6 drops the first five characters of the child's text. The rest is used
                ' as the key into ht to find the index of the VRID node that should now be
                ' selected.
                Assert.Equal(tree.Nodes(3).Nodes(CInt(ht(Mid(fspt.Nodes(0).Text, 6)))).Text, tree.SelectedNode.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub Job14_LightListListsEveryLightWithItsSequence()
        Run(Sub()
                OpenCell()
                encstart.cmdLList.PerformClick()
                Dim rows As DataGridViewRowCollection = EncView.My.MyProject.Forms.frmLList.DataGridView1.Rows
                Assert.Equal(2, rows.Count)
                ' Column 11 holds the light's sequence: bracketed values alternate with plain
                ' ones.
                Assert.Equal("1.25+(1.25)+1.25+(1.25)+1.25+(3.75)", rows(0).Cells(11).Value)
                ' Nodelist is replaced before the click because frmObjShow.restart reads it and
                ' clears it when done.
                Nodelist = New List(Of RegionEntry)
                rows(0).Selected = True
                Raise(EncView.My.MyProject.Forms.frmLList.DataGridView1, "OnRowHeaderMouseClick", New DataGridViewCellMouseEventArgs(-1, 0, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
                ' The first root node is the clicked light's class name, with Mid's
                ' seven-character prefix removed.
                Assert.Equal("Light", ObjShow.TreeView1.Nodes(0).Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub Job15_ExportWritesTheLightListAsQuotedText()
        Run(Sub()
                Dim dir As String = OpenCell()
                encstart.cmdLList.PerformClick()
                Dim txt As String = Path.Combine(dir, "lights.txt")
                ChooseFile(txt)
                encstart.cmdLLExport.PerformClick()
                Dim lines() As String = File.ReadAllLines(txt)
                Assert.Equal(2, lines.Length)
                ' Each line begins with a quote, and the sequence appears as a quoted field
                ' between commas.
                Assert.StartsWith("""", lines(0))
                Assert.Contains(""",""1.25+(1.25)+1.25+(1.25)+1.25+(3.75)"",""", lines(0))
            End Sub)
    End Sub

    <Fact>
    Public Sub Job16_HelpHandsTheHelpFileToTheViewer()
        ' A viewer of the test's own that records the help file it is given.
        Dim viewer As String = Path.GetTempFileName
        Dim log As String = Path.GetTempFileName
        ' The script writes its first argument to the log with printf '%s', which adds no newline,
        ' so the exact comparison below works.
        File.WriteAllText(viewer, "#!/bin/sh" & vbLf & "printf '%s' ""$1"" > """ & log & """" & vbLf)
        Process.Start("chmod", "+x " & viewer).WaitForExit()
        ' The help click should hand its file name to this script.
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", viewer)
        Run(Sub()
                encstart.Show()
                encstart.cmdHelp.PerformClick()
            End Sub)
        ' The log is polled up to 50 times at 100 ms, about five seconds, because the script runs
        ' apart from the test.
        For i As Integer = 1 To 50
            If File.ReadAllText(log) <> "" Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal("EncHelp.chm", File.ReadAllText(log))
        ' The help file must also sit next to the viewer's assembly.
        Assert.True(File.Exists(Path.Combine(Path.GetDirectoryName(GetType(frmEncStart).Assembly.Location), "EncHelp.chm")))
    End Sub

    <Fact>
    Public Sub Job17_TheBoxesComeBackAtTheNextStart()
        Run(Sub()
                Dim first As New frmEncStart
                first.Show()
                first.txtCatalog.Text = "/charts/CATALOG.031"
                first.txtDATFile.Text = "/charts/CELL.000"
                first.Close()
                ' Reload rereads the saved settings, so the second window can get the paths only
                ' from what the first one stored.
                EncView.My.Settings.Reload()
                Dim second As New frmEncStart
                second.Show()
                Assert.Equal("/charts/CATALOG.031", second.txtCatalog.Text)
                Assert.Equal("/charts/CELL.000", second.txtDATFile.Text)
                second.Close()
            End Sub)
    End Sub
End Class
