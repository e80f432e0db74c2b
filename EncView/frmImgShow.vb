' Shows the image whose file path is the form's caption and disposes of it when the form closes.
Option Strict On
Option Explicit On

Public Class frmImgShow
    Private Sub frmImgShow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Me.Text must hold the path before Load, and Image.FromFile keeps the file locked.
        PictureBox1.Image = System.Drawing.Image.FromFile(Me.Text)
    End Sub

    Private Sub frmImgShow_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Releases the picture and so its file.
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
    End Sub

End Class
