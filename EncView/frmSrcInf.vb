''' <summary>
''' Builds a read-only tree of decoded chart records and lets the user drill into them, then copies
''' the visible tree to the clipboard as indented text. Load fills TreeView1 from the shared record
''' collections, either as one FRID root taken from Nodelist or as five roots in a fixed order.
''' AfterSelect reacts only to leaf clicks: in the full view it jumps to a referenced record by
''' looking up its index in ht or fht, and otherwise it appends the referenced record's lines under
''' the clicked leaf. The copy handler and Parsetree share the indentlevel field, which is raised
''' and lowered around each level of recursion.
''' </summary>
Public Class frmSrcInf
    ''' <summary>
    ''' Depth counter shared by the Parsetree recursion; the copy handler resets it to 0 before each
    ''' walk, and each descent into children adds one and takes it back off afterwards.
    ''' </summary>
    Public indentlevel As Integer = 0
    Private Sub frmSrcInf_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Add nodes
        'http://msdn.microsoft.com/en-us/library/system.windows.forms.treeview.aspx
        Me.Cursor = Cursors.WaitCursor
        Dim recordNode, rootNode As TreeNode
        Dim a, b, c As Integer
        ' A non-empty Nodelist selects the FRID-only view. Only the FRID records it points to are
        ' shown, and the method returns before the five-root view is built.
        If Nodelist.Count > 0 Then
            'RCID  (0-based ptr) for feature layers
            TreeView1.Nodes.Add(New TreeNode("FRID"))
            For Each rentry As RegionEntry In Nodelist
                Dim FRIDr As FRID = FRIDs(rentry.ptr)
                Dim fridstr() As String = FRIDr.ToString
                TreeView1.Nodes(0).Nodes.Add(fridstr(0))
                ' The node just added is always the last child of root 0, so Count - 1 addresses
                ' it without keeping a reference.
                With TreeView1.Nodes(0).Nodes(TreeView1.Nodes(0).Nodes.Count - 1).Nodes
                    For a = 1 To UBound(fridstr)
                        .Add(fridstr(a))
                    Next
                End With
            Next
            TreeView1.Nodes(0).Expand()
            Me.Cursor = Cursors.Default
            ' Exiting here leaves exactly one root. AfterSelect uses the root count to tell this
            ' view from the full one.
            Exit Sub
        End If

        'CATD/DSID/DSPM/VRID/FRID layers 
        TreeView1.Nodes.Add(New TreeNode("CATD"))
        ' Roots are added in the order CATD=0, DSID=1, DSPM=2, VRID=3, FRID=4. AfterSelect jumps
        ' by those fixed positions (Nodes(3), Nodes(4)), so reordering these blocks would send
        ' jumps to the wrong table.
        rootNode = TreeView1.Nodes(TreeView1.Nodes.Count - 1)
        For b = 0 To CATDs.Count - 1
            rootNode.Nodes.Add(New TreeNode(CATDs(b).ID))
            recordNode = rootNode.Nodes(rootNode.Nodes.Count - 1)
            Dim recordLines() As String = CATDs(b).ToString
            With recordNode.Nodes
                For c = 1 To UBound(recordLines)
                    .Add(recordLines(c))
                Next
            End With
        Next

        TreeView1.Nodes.Add(New TreeNode("DSID"))
        rootNode = TreeView1.Nodes(TreeView1.Nodes.Count - 1)
        For b = 0 To DSIDs.Count - 1
            rootNode.Nodes.Add(New TreeNode(DSIDs(b).ID))
            recordNode = rootNode.Nodes(rootNode.Nodes.Count - 1)
            Dim recordLines() As String = DSIDs(b).ToString
            With recordNode.Nodes
                For c = 1 To UBound(recordLines)
                    .Add(recordLines(c))
                Next
            End With
        Next

        TreeView1.Nodes.Add(New TreeNode("DSPM"))
        rootNode = TreeView1.Nodes(TreeView1.Nodes.Count - 1)
        For b = 0 To DSPMs.Count - 1
            rootNode.Nodes.Add(New TreeNode(DSPMs(b).ID))
            recordNode = rootNode.Nodes(rootNode.Nodes.Count - 1)
            Dim recordLines() As String = DSPMs(b).ToString
            With recordNode.Nodes
                For c = 1 To UBound(recordLines)
                    .Add(recordLines(c))
                Next
            End With
        Next

        TreeView1.Nodes.Add(New TreeNode("VRID"))
        rootNode = TreeView1.Nodes(TreeView1.Nodes.Count - 1)
        For b = 0 To VRIDs.Count - 1
            rootNode.Nodes.Add(New TreeNode(VRIDs(b).ID))
            recordNode = rootNode.Nodes(rootNode.Nodes.Count - 1)
            Dim recordLines() As String = VRIDs(b).ToString
            With recordNode.Nodes
                For c = 1 To UBound(recordLines)
                    .Add(recordLines(c))
                Next
            End With
        Next

        'also FRID record
        TreeView1.Nodes.Add(New TreeNode("FRID"))
        rootNode = TreeView1.Nodes(TreeView1.Nodes.Count - 1)
        For b = 0 To FRIDs.Count - 1
            rootNode.Nodes.Add(New TreeNode(FRIDs(b).ID))
            recordNode = rootNode.Nodes(rootNode.Nodes.Count - 1)
            Dim recordLines() As String = FRIDs(b).ToString
            With recordNode.Nodes
                For c = 1 To UBound(recordLines)
                    .Add(recordLines(c))
                Next
            End With
        Next
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' Only leaves are handled. This also stops repeat expansion: once lines have been appended
        ' under a leaf, it has children and later clicks on it return here.
        If TreeView1.SelectedNode.GetNodeCount(True) <> 0 Then Exit Sub 'based on limit* still has children
        Dim SelectedText As String = TreeView1.SelectedNode.Text, tval As String, b As Integer
        ' More than one root means the full view with all five roots; otherwise this is the
        ' FRID-only view, which has no VRID root to jump to.
        If TreeView1.Nodes.Count > 1 Then
            'user clicks on a name-pointer in the FRID/VRID node
            If SelectedText.StartsWith("NAME") Then
                ' Mid is 1-based, so starting at 6 drops the four-letter tag and one separator;
                ' for example "NAME 17" gives the key "17".
                tval = Mid(SelectedText, 6) 'the int address
                ' ht maps the key to a 0-based position among the VRID root's children. That works
                ' because Load added VRID nodes in the same order as VRIDs.
                Dim ptr As Integer = CInt(ht.Item(tval)) '0-based reference where name pointer refers to
                'jump to that NAME
                TreeView1.SelectedNode = TreeView1.Nodes(3).Nodes(ptr)
                TreeView1.SelectedNode.Expand()
                Exit Sub
            End If
            If SelectedText.StartsWith("LNAM") Then
                tval = Mid(SelectedText, 6) 'the int address
                'jump to either beginning of corresponding list
                TreeView1.SelectedNode = TreeView1.Nodes(4).Nodes(CInt(fht.Item(tval)))
                TreeView1.SelectedNode.Expand()
                Exit Sub
            End If
        Else
            If SelectedText.StartsWith("NAME") Then  'jump corres layer w/ ident
                Dim ptr As Integer = CInt(ht.Item(Mid(SelectedText, 6)))
                Dim vr As VRID = VRIDs(ptr)
                Dim vridstr() As String = vr.ToString
                With TreeView1.SelectedNode.Nodes
                    For b = 1 To UBound(vridstr)
                        .Add(vridstr(b))
                    Next
                End With
                TreeView1.SelectedNode.Expand()
                Exit Sub
            End If
            If SelectedText.StartsWith("LNAM") Then
                Dim ptr As Integer = CInt(fht.Item(Mid(SelectedText, 6)))
                Dim fr As FRID = FRIDs(ptr)
                Dim fridstr() As String = fr.ToString
                With TreeView1.SelectedNode.Nodes
                    For b = 1 To UBound(fridstr)
                        .Add(fridstr(b))
                    Next
                End With
                TreeView1.SelectedNode.Expand()
                Exit Sub
            End If
        End If

        'user clicks a ptr in the VRID/FRID "node" of a layer
        If SelectedText.EndsWith(">") Then  'one of the pointer fields
            ' A pointer leaf sits two levels down: its parent is the record node whose text
            ' carries the lookup key, and its grandparent names the table.
            Dim recordNode As TreeNode = TreeView1.SelectedNode.Parent
            Dim tableNode As TreeNode = recordNode.Parent
            Dim val As String = recordNode.Text
            ' If the fifth character is a colon, the first five characters are dropped. For
            ' example, "ABCD:42" becomes the key "42"; any other record text is used whole as the
            ' key.
            If Mid(val, 5, 1) = ":" Then val = Mid(val, 6)
            Dim tdesc As String = Mid(tableNode.Text, 1, 4)
            ' Pointer tables tagged VRID, FSPT or VRPT all resolve through ht into VRIDs. Each If
            ' below then matches one field prefix of the clicked leaf.
            If tdesc = "VRID" OrElse tdesc = "FSPT" OrElse tdesc = "VRPT" Then 'lookup in VRID table
                Dim ptr As Integer = CInt(ht.Item(val))
                If SelectedText.StartsWith("ATTV") Then
                    Dim attvr As ATTV
                    Dim vr As VRID = VRIDs(ptr)
                    For Each attvr In vr.ATTVs
                        Dim attvrstr() As String = attvr.ToString
                        With TreeView1.SelectedNode.Nodes
                            ' Unlike the record expansions above, these loops start at 0, so every
                            ' line of each sub-record is added. Lines from several sub-records are
                            ' appended one after another under the same leaf.
                            For b = 0 To UBound(attvrstr)
                                .Add(attvrstr(b))
                            Next
                        End With
                    Next
                    TreeView1.SelectedNode.Expand()
                End If
                If SelectedText.StartsWith("SG2D") Then
                    Dim vs As SG2D
                    Dim vr As VRID = VRIDs(ptr)
                    For Each vs In vr.SG2Ds
                        Dim svstr() As String = vs.ToString
                        With TreeView1.SelectedNode.Nodes
                            For b = 0 To UBound(svstr)
                                .Add(svstr(b))
                            Next
                        End With
                    Next
                    TreeView1.SelectedNode.Expand()
                End If
                If SelectedText.StartsWith("SG3D") Then
                    Dim vs As SG3D
                    Dim vr As VRID = VRIDs(ptr)
                    For Each vs In vr.SG3Ds
                        Dim svstr() As String = vs.ToString
                        With TreeView1.SelectedNode.Nodes
                            For b = 0 To UBound(svstr)
                                .Add(svstr(b))
                            Next
                        End With
                    Next
                    TreeView1.SelectedNode.Expand()
                End If
                If SelectedText.StartsWith("VRPT") Then
                    Dim cr As VRPT
                    Dim vr As VRID = VRIDs(ptr)
                    For Each cr In vr.VRPTs
                        Dim crstr() As String = cr.ToString()
                        With TreeView1.SelectedNode.Nodes
                            For b = 0 To UBound(crstr)
                                .Add(crstr(b))
                            Next
                        End With
                    Next
                    TreeView1.SelectedNode.Expand()
                End If
            End If

            'one of the fields in [Area] FRID records
            If tdesc = "FRID" OrElse tdesc = "FFPT" Then 'lookup in FRID table
                ' FRID and FFPT tables resolve through fht into FRIDs, mirroring the VRID lookup
                ' above.
                Dim ptr As Integer = CInt(fht.Item(val))
                If SelectedText.StartsWith("ATTF") Then
                    Dim attfr As ATTF
                    Dim fr As FRID = FRIDs(ptr)
                    For Each attfr In fr.ATTFs
                        Dim attfrstr() As String = attfr.ToString
                        With TreeView1.SelectedNode.Nodes
                            For b = 0 To UBound(attfrstr)
                                .Add(attfrstr(b))
                            Next
                        End With
                    Next
                    TreeView1.SelectedNode.Expand()
                End If
                If SelectedText.StartsWith("NATF") Then
                    Dim natfr As NATF
                    Dim fr As FRID = FRIDs(ptr)
                    For Each natfr In fr.NATFs
                        Dim natfrstr() As String = natfr.ToString
                        With TreeView1.SelectedNode.Nodes
                            For b = 0 To UBound(natfrstr)
                                .Add(natfrstr(b))
                            Next
                        End With
                    Next
                    TreeView1.SelectedNode.Expand()
                End If
                If SelectedText.StartsWith("FFPT") Then
                    Dim ffpr As FFPT
                    Dim fr As FRID = FRIDs(ptr)
                    For Each ffpr In fr.FFPTs
                        Dim ffpstr() As String = ffpr.ToString
                        With TreeView1.SelectedNode.Nodes
                            For b = 0 To UBound(ffpstr)
                                .Add(ffpstr(b))
                            Next
                        End With
                    Next
                    TreeView1.SelectedNode.Expand()
                End If
                If SelectedText.StartsWith("FSPT") Then
                    Dim fspti As FSPT
                    Dim fr As FRID = FRIDs(ptr)
                    For Each fspti In fr.FSPTs
                        Dim fpstr() As String = fspti.ToString
                        With TreeView1.SelectedNode.Nodes
                            For b = 0 To UBound(fpstr)
                                .Add(fpstr(b))
                            Next
                        End With
                    Next
                    TreeView1.SelectedNode.Expand()

                End If
            End If
        End If
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        ' REF: http://www.codeproject.com/Articles/13847/Another-article-about-treeview-and-clipboard
        ' paste in notepad++ or TextPad w/ truly monofont (like lucidia consile) 
        indentlevel = 0
        Text1.Clear()
        ' Each root is walked in turn; only the final root is passed last = True.
        For j As Integer = 0 To TreeView1.Nodes.Count - 1
            Me.Parsetree(TreeView1.Nodes(j), j = TreeView1.Nodes.Count - 1)
        Next
        ' The whole indented text collected in Text1 is placed on the clipboard as a single
        ' string.
        Clipboard.SetDataObject(Text1.Text)
    End Sub

    Public Sub Parsetree(ByVal CurrNode As TreeNode, ByVal last As Boolean)
        ' Only nodes the TreeView reports as visible are written; children of a collapsed node add
        ' no text. Recursion below still walks into them either way.
        If CurrNode.IsVisible Then
            ' The prefix repeats indentlevel - 1 times. At indentlevel 3 that gives two "|   "
            ' groups, while roots (0) and their direct children (1) get none.
            For k As Integer = 1 To indentlevel - 1
                Text1.Text = Text1.Text & "|   "
            Next
            ' A node with children is marked "+---", a leaf "|---", and the last leaf "\---".
            If CurrNode.Nodes.Count > 0 Then
                Text1.Text = Text1.Text & "+---" & CurrNode.Text & vbCrLf
            Else
                ' The last flag only affects leaves; a node with children is always written with
                ' "+---", whatever its position.
                If last Then
                    Text1.Text = Text1.Text & "\---" & CurrNode.Text & vbCrLf
                Else
                    Text1.Text = Text1.Text & "|---" & CurrNode.Text & vbCrLf
                End If
            End If
        End If
        ' Children are walked even when this node was not written, and indentlevel is restored
        ' after the loop so siblings stay at the same depth.
        If CurrNode.Nodes.Count > 0 Then
            indentlevel += 1
            For i As Integer = 0 To CurrNode.Nodes.Count - 1
                Me.Parsetree(CurrNode.Nodes(i), i = CurrNode.Nodes.Count - 1)
            Next
            indentlevel -= 1
        End If
    End Sub

End Class
