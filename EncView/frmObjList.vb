''' <summary>
''' Paints a legend: rows 1 to 159 show ObjList names with fill and line samples, and rows 160 to
''' 200 show Objic names with MapShow icons offset by 160.
''' </summary>
Public Class frmObjList

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub PB1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PB1.Paint
        Dim g = e.Graphics
        Dim i As Integer
        Dim size As Integer = g.MeasureString("X", PB1.Font).Height
        ' Makes room for 203 rows at 1.2 line spacing plus 20 pixels; a 13-pixel font gives
        ' 3186.8, stored as 3187.
        PB1.Height = size * 203 * 1.2 + 20

        For i = 1 To 159
            g.DrawString(ObjList(i), PB1.Font, Brushes.Black, 5, i * size * 1.2)
            ' Red marks an entry with no sample, so nothing is drawn for it.
            If Not arBR(i).Color.Equals(Color.Red) Then g.FillRectangle(arBR(i), New Rectangle(250, i * size * 1.2, 20, size))
            If Not arPE(i).Color.Equals(Color.Red) Then g.DrawLine(arPE(i), 300, i * size * 1.2F, 400, i * size * 1.2F + 20)
        Next

        For i = 160 To 200
            g.DrawString(Objic(i - 160).name, PB1.Font, Brushes.Black, 5, i * size * 1.2)
            Using icon As New Bitmap(MapShow.ObjIcons.Images(i - 160))
                g.DrawImage(icon, New PointF(250, CInt(i * size * 1.2)))
            End Using
        Next

    End Sub

End Class
