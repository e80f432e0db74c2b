' Lists the catalog entries whose FILE ends in ".000", with their description and bounding
' latitudes and longitudes. Double-clicking an entry builds its path in the catalog file's folder
' and gives it to the encstart form. The path either replaces the chosen file or, when Adding is
' set, is appended to it. In both cases the quick-load and XML-load buttons are enabled only if a
' .DAT or .XML file with the same base name exists beside it.
Option Strict On
Option Explicit On

Public Class frmCatalog
    Private Sub frmCatalog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ListView1.Columns(0).Text = "Filename"
        ListView1.Columns(1).Text = "Description"
        ListView1.Columns(2).Text = "N Lat."
        ListView1.Columns(3).Text = "S Lat."
        ListView1.Columns(4).Text = "W Lon."
        ListView1.Columns(5).Text = "E Lon."
        For Each cat As CATD In CATDs
            If cat.FILE.EndsWith(".000") Then
                Dim listitem As New ListViewItem(cat.FILE)
                ListView1.Items.Add(listitem)
                listitem.SubItems.Add(cat.LFIL)
                listitem.SubItems.Add(cat.NLAT.ToString)
                listitem.SubItems.Add(cat.SLAT.ToString)
                listitem.SubItems.Add(cat.WLON.ToString)
                listitem.SubItems.Add(cat.ELON.ToString)
            End If
        Next
    End Sub

    Private Sub frmCatalog_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If Me.WindowState <> FormWindowState.Minimized Then
            ' The description column takes the width the other five columns leave, less a 24-pixel
            ' margin, e.g. 800 - (100+60+60+60+60) - 24 = 436; a minimized form is skipped because
            ' its client size shrinks.
            ListView1.Columns(1).Width = Me.ClientSize.Width - ListView1.Columns(0).Width - ListView1.Columns(2).Width - ListView1.Columns(3).Width - ListView1.Columns(4).Width - ListView1.Columns(5).Width - 24
        End If
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        Dim fname As String
        Dim f As System.IO.FileInfo
        f = New System.IO.FileInfo(encstart.txtCatalog.Text)
        ' Assumes an item is selected; the file name from the first column is joined to the
        ' catalog file's folder.
        fname = f.DirectoryName & System.IO.Path.DirectorySeparatorChar & ListView1.SelectedItems(0).SubItems(0).Text
        If Not Adding Then
            ' Choosing the file already shown returns early, leaving every button as it was.
            If encstart.txtDATFile.Text = fname Then Exit Sub
            encstart.txtDATFile.Text = fname
            ' Removing the last four characters swaps the extension, e.g. "A.000" becomes "A.DAT"
            ' here and "A.XML" below.
            fname = fname.Remove(fname.Length - 4, 4) & ".DAT"
            If System.IO.File.Exists(fname) Then
                encstart.cmdQLoad.Enabled = True
            Else
                encstart.cmdQLoad.Enabled = False
            End If
            fname = fname.Remove(fname.Length - 4, 4) & ".XML"
            If System.IO.File.Exists(fname) Then
                encstart.cmdXMLLoad.Enabled = True
            Else
                encstart.cmdXMLLoad.Enabled = False
            End If
            ' A newly chosen file leaves only Open usable among these buttons.
            encstart.cmdOpen.Enabled = True
            encstart.cmdQSave.Enabled = False
            encstart.cmdXMLSave.Enabled = False
            encstart.cmdShow.Enabled = False
            encstart.cmdSave.Enabled = False
            encstart.cmdDetail.Enabled = False
            encstart.cmdSummary.Enabled = False
            Me.Close()
        Else
            ' Adding mode appends with a " ; " separator, does not check for repeats, and leaves
            ' the other buttons alone.
            encstart.txtDATFile.Text = encstart.txtDATFile.Text & " ; " & fname
            fname = fname.Remove(fname.Length - 4, 4) & ".DAT"
            If System.IO.File.Exists(fname) Then
                encstart.cmdQLoad.Enabled = True
            Else
                encstart.cmdQLoad.Enabled = False
            End If
            fname = fname.Remove(fname.Length - 4, 4) & ".XML"
            If System.IO.File.Exists(fname) Then
                encstart.cmdXMLLoad.Enabled = True
            Else
                encstart.cmdXMLLoad.Enabled = False
            End If

            Me.Close()
        End If

    End Sub
End Class
