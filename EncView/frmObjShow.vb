' Builds and drives a feature-details window. restart turns the record pointers queued in the
' shared Nodelist into a tree, and NodeAdd fills each record with its ID line, its attribute lines
' and its child records. Selecting a root record looks up its pointer in the point, line and area
' region lists and sets the shared overlay so the map picture box redraws with it. Other
' selections open a popup textbox, a text or image file window, or a frmSrcInf window. The Copy
' menu walks the tree with Parsetree into ASCII-art text for the clipboard, and closing the form
' clears the overlay and the shared ObjShow reference.
Imports System.ComponentModel

Public Class frmObjShow
    Dim InfShow As frmTxtShow
    Dim IndentLevel As Integer
    ''' <summary>
    ''' Works in four passes over Nodelist, whose entries point into FRIDs. It collects every LNAM
    ''' referenced as a child, adds roots with OBJL below 200, creates one 'Chart information'
    ''' group, then nests records with OBJL 200 and above under that group. Nodelist is cleared at
    ''' the end, so it must be refilled before this is called again.
    ''' </summary>
    Public Sub restart()
        Dim at As ATTF
        Dim fr As FFPT
        Dim upNode As TreeNode
        Dim n As Integer
        Dim objName As String
        Dim dsDSPM As DSPM
        Dim FoundList As New Specialized.StringCollection
        '
        Me.Cursor = Cursors.WaitCursor
        Me.Text = "Feature Details"
        For Each entry As RegionEntry In Nodelist
            n = entry.ptr
            For Each fr In FRIDs.Item(n).FFPTs
                FoundList.Add(fr.LNAM)
            Next fr
            ' HUNI is reset from the first DSPM record for each entry. An entry with OBJL 312
            ' overrides it with the numeric value of its attribute 96, and because this runs for
            ' every entry, the last entry processed wins.
            dsDSPM = DSPMs.Item(0)
            HUNI = dsDSPM.HUNI
            If (FRIDs.Item(n).OBJL) = 312 Then
                For Each at In FRIDs(n).ATTFs
                    If at.ATTL = 96 Then
                        HUNI = Val(at.ATVL)
                    End If
                Next at
            End If
        Next entry
        'add top level nodes
        For Each entry As RegionEntry In Nodelist
            n = entry.ptr
            ' A record whose ID appears among the collected LNAMs is a child of another listed
            ' record, so it is shown only beneath that record through NodeAdd.
            If FoundList.IndexOf(FRIDs.Item(n).ID) = -1 Then
                If FRIDs.Item(n).OBJL < 200 Then
                    objName = ObjList(FRIDs.Item(n).OBJL)
                    ' Starting Mid at position 8 drops the first seven characters of the list
                    ' entry before it becomes the node label.
                    objName = Mid(objName, 8)
                    TreeView1.Nodes.Add(New TreeNode(objName))
                    NodeAdd(TreeView1.Nodes(TreeView1.Nodes.Count - 1), FRIDs.Item(n))
                End If
            End If
        Next entry
        ' Only one group node is made: the GoTo leaves this loop after the first qualifying record
        ' adds 'Chart information'.
        For Each entry As RegionEntry In Nodelist
            n = entry.ptr
            If FoundList.IndexOf(FRIDs.Item(n).ID) = -1 Then
                If FRIDs.Item(n).OBJL >= 200 Then
                    TreeView1.Nodes.Add("Chart information")
                    GoTo jmp
                End If
            End If
        Next entry
jmp:
        ' The group node is the last root added, so the next pass nests the OBJL 200 and above
        ' records beneath it.
        upNode = TreeView1.Nodes(TreeView1.Nodes.Count - 1)
        For Each entry As RegionEntry In Nodelist
            n = entry.ptr
            If FoundList.IndexOf(FRIDs.Item(n).ID) = -1 Then
                If FRIDs.Item(n).OBJL >= 200 Then
                    objName = ObjList(FRIDs.Item(n).OBJL)
                    objName = Mid(objName, 8)
                    upNode.Nodes.Add(New TreeNode(objName))
                    NodeAdd(upNode.Nodes(upNode.Nodes.Count - 1), FRIDs.Item(n))
                End If
            End If
        Next entry
        Me.Cursor = Cursors.Default
        Nodelist.Clear()
    End Sub
    ''' <summary>
    ''' Adds the 'ID: ' line first, because AfterSelect reads Nodes(0) back to find the record. Then
    ''' it adds one line per attribute formatted by GetAtrValue, and one child per FFPT, resolved
    ''' from LNAM to a FRIDs index through fht and expanded recursively to any depth.
    ''' </summary>
    Private Sub NodeAdd(ByVal node As TreeNode, ByVal dsFRID As FRID)
        Dim dsFFPT As FFPT
        Dim dsATTF As ATTF
        Dim dsFRID2 As FRID
        node.Nodes.Add("ID: " & dsFRID.ID)
        For Each dsATTF In dsFRID.ATTFs
            node.Nodes.Add(Mid(AtrList(dsATTF.ATTL), 8) & ": " & GetAtrValue(dsATTF.ATTL, dsATTF.ATVL))
        Next
        For Each dsFFPT In dsFRID.FFPTs
            dsFRID2 = FRIDs(fht.Item(dsFFPT.LNAM))
            node.Nodes.Add(Mid(ObjList(dsFRID2.OBJL), 8))
            NodeAdd(node.LastNode, FRIDs(fht.Item(dsFFPT.LNAM)))
        Next
    End Sub
    ''' <summary>
    ''' Disposes any open text window and hides the popup. It then clears OverlayFlag and repaints
    ''' the map at once so the overlay disappears, and drops the shared ObjShow reference.
    ''' </summary>
    Private Sub frmObjShow_Closing(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If InfShow IsNot Nothing Then
            InfShow.Dispose()
        End If
        TextBox1.Visible = False
        OverlayFlag = False
        MapShow.Picturebox1.Invalidate()
        MapShow.Picturebox1.Update()
        ObjShow = Nothing
    End Sub
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Dim attrib As Boolean
        Dim Fnode As TreeNode
        Dim n As Integer
        Dim panelText As String
        Dim strArr As String()
        Dim g As Graphics
        Dim rect As Rectangle
        Dim line As String
        Dim vSize As SizeF
        Dim j As Integer
        Dim lineSize As SizeF
        Dim maxWidth As Integer
        Dim objReader As System.IO.StreamReader
        Dim Imgshow As Form
        Dim strFilename As String
        Dim inst As frmSrcInf
        '
        If InfShow IsNot Nothing Then
            InfShow = Nothing
        End If
        TextBox1.Visible = False
        attrib = False
        ' A node counts as a record node when it is a root or sits directly under 'Chart
        ' information'. Only these nodes drive the map overlay.
        If e.Node.Parent Is Nothing Then
            attrib = True
        End If
        If Not attrib Then
            If e.Node.Parent.Text = "Chart information" Then
                attrib = True
            End If
        End If
        If attrib AndAlso e.Node.Nodes.Count > 0 Then
            Fnode = e.Node.Nodes(0)
            ' Mid from position 5 strips 'ID: ' from the first child to get the fht key. The
            ' point, line and area lists are searched in that order, and the first match sets
            ' OverlayRG. Invalidate followed by Update repaints immediately rather than waiting
            ' for the message loop.
            n = fht(Mid(Fnode.Text, 5))
            OverlayFlag = False
            j = PRGts.FindIndex(Function(obj) obj.ptr = n)
            If j <> -1 Then
                OverlayRG = PRGts(j).reg
                OverlayFlag = True
                MapShow.Picturebox1.Invalidate()
                MapShow.Picturebox1.Update()
                Exit Sub
            End If
            j = LRGts.FindIndex(Function(obj) obj.ptr = n)
            If j <> -1 Then
                OverlayRG = LRGts(j).reg
                OverlayFlag = True
                MapShow.Picturebox1.Invalidate()
                MapShow.Picturebox1.Update()
                Exit Sub
            End If
            j = ARGts.FindIndex(Function(obj) obj.ptr = n)
            If j <> -1 Then
                OverlayRG = ARGts(j).reg
                OverlayFlag = True
                MapShow.Picturebox1.Invalidate()
                MapShow.Picturebox1.Update()
                Exit Sub
            End If
        ElseIf e.Node.Text.StartsWith("Tidal stream - panel values:") Then
            ' Substring(28) drops the 28-character label. The first three comma fields are joined
            ' with spaces, and the remaining fields are read as direction and rate pairs. For
            ' example, fields a,b,c,45,1.5 give 'a b c', then a new line with 'Dir: 045' and
            ' 'Rate: 1.5'.
            strArr = Split(e.Node.Text.Substring(28), ",")
            panelText = strArr(0) & " " & strArr(1) & " " & strArr(2)
            For j = 3 To strArr.Length - 1 Step 2
                panelText = panelText & Format(Val(strArr(j)), vbCrLf & "Dir: 000") & " " & Format(Val(strArr(j + 1)), "  Rate: ##0.0")
            Next j
            TextBox1.Text = panelText
            ' The popup sits 50 pixels right of the node. Its height is the wrapped text height
            ' plus two line heights of margin.
            rect = e.Node.Bounds
            TextBox1.Location = New Point(rect.Left + 50, rect.Top)
            TextBox1.Visible = True
            g = TextBox1.CreateGraphics()
            vSize = g.MeasureString(TextBox1.Text, Control.DefaultFont, TextBox1.Width)
            TextBox1.Height = vSize.Height + 2 * g.MeasureString("0", Control.DefaultFont).Height
            g.Dispose()
        ElseIf Len(e.Node.Text) > 64 Then
            TextBox1.Text = e.Node.Text
            rect = e.Node.Bounds
            TextBox1.Location = New Point(rect.Left + 50, rect.Top)
            TextBox1.Visible = True
            g = TextBox1.CreateGraphics()
            vSize = g.MeasureString(TextBox1.Text, Control.DefaultFont, TextBox1.Width)
            TextBox1.Height = vSize.Height + 2 * g.MeasureString("0", Control.DefaultFont).Height
            g.Dispose()
        ElseIf e.Node.Text.StartsWith("Textual description: ") Then
            InfShow = New frmTxtShow
            strFilename = encstart.txtDATFile.Text
            j = InStrRev(strFilename, IO.Path.DirectorySeparatorChar)
            ' The file name after the 21-character prefix is taken relative to the folder of the
            ' DAT file. With no folder separator, the name is used alone.
            strFilename = Mid(strFilename, 1, j) & Mid(e.Node.Text, 22)
            If Not IO.File.Exists(strFilename) Then
                MsgBox("File Not Found: " & strFilename)
                Exit Sub
            End If
            InfShow.Text = strFilename
            ' The window is made as wide as the longest measured line plus 15 pixels. The textbox
            ' height comes from measuring the whole text wrapped to the new width.
            maxWidth = 0
            g = InfShow.TextBox1.CreateGraphics()
            objReader = System.IO.File.OpenText(strFilename)
            Do While objReader.Peek <> -1
                line = objReader.ReadLine()
                InfShow.TextBox1.AppendText(line & vbCrLf)
                lineSize = g.MeasureString(line, Control.DefaultFont)
                If lineSize.Width > maxWidth Then
                    maxWidth = lineSize.Width
                End If
            Loop
            InfShow.Width = maxWidth + 15
            InfShow.TextBox1.Width = InfShow.ClientSize.Width
            vSize = g.MeasureString(InfShow.TextBox1.Text, Control.DefaultFont, InfShow.TextBox1.Width)
            InfShow.TextBox1.Height = vSize.Height
            g.Dispose()
            InfShow.Show()
            objReader.Close()
        ElseIf e.Node.Text.StartsWith("Pictorial representation: ") Then
            Imgshow = New frmImgShow
            strFilename = encstart.txtDATFile.Text
            j = InStrRev(strFilename, IO.Path.DirectorySeparatorChar)
            ' This uses the same folder rule as the textual case; position 27 skips the
            ' 26-character label.
            strFilename = Mid(strFilename, 1, j) & Mid(e.Node.Text, 27)
            If Not IO.File.Exists(strFilename) Then
                MsgBox("File Not Found: " & strFilename)
                Exit Sub
            End If
            Imgshow.Text = strFilename
            Imgshow.Show()
        ElseIf e.Node.Text.StartsWith("ID: ") Then
            ' Nodelist is replaced with just the selected record's index before frmSrcInf is
            ' shown.
            Nodelist.Clear()
            Nodelist.Add(New RegionEntry(fht.Item(Mid(e.Node.Text, 5))))
            inst = New frmSrcInf
            inst.Show()
        End If

    End Sub
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        ' IndentLevel starts at 1 so roots get no '|   ' prefix. Parsetree raises and lowers it
        ' around each level of children.
        IndentLevel = 1
        Text1.Clear()
        For j As Integer = 0 To TreeView1.Nodes.Count - 1
            Parsetree(TreeView1.Nodes(j), j = TreeView1.Nodes.Count - 1)
        Next
        Clipboard.SetDataObject(Text1.Text)
    End Sub
    ''' <summary>
    ''' Appends a line for each node whose IsVisible is true, prefixed by IndentLevel minus one '|
    ''' ' groups. The line starts '+---' if the node has children, '\---' if it is the last sibling,
    ''' and '|---' otherwise. Children are still walked when the parent itself is not written.
    ''' </summary>
    Public Sub Parsetree(ByVal CurrNode As TreeNode, ByVal last As Boolean)
        Dim k As Integer
        Dim j As Integer
        If CurrNode.IsVisible Then
            For k = 1 To IndentLevel - 1
                Text1.Text = Text1.Text & "|   "
            Next
            If CurrNode.Nodes.Count > 0 Then
                Text1.Text = Text1.Text & "+---" & CurrNode.Text & vbCrLf
            ElseIf last Then
                Text1.Text = Text1.Text & "\---" & CurrNode.Text & vbCrLf
            Else
                Text1.Text = Text1.Text & "|---" & CurrNode.Text & vbCrLf
            End If

        End If
        If CurrNode.Nodes.Count > 0 Then
            IndentLevel += 1
            For j = 0 To CurrNode.Nodes.Count - 1
                Parsetree(CurrNode.Nodes(j), j = CurrNode.Nodes.Count - 1)
            Next
            IndentLevel -= 1
        End If
    End Sub
End Class
