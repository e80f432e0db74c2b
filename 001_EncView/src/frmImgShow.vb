Option Strict On
Option Explicit On

Public Class frmImgShow
    Private Sub frmImgShow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The caption must hold the image path before the form loads.
        PictureBox1.Image = System.Drawing.Image.FromFile(Me.Text)
    End Sub

End Class
