' Keeps the text box filling the form with equal margins as the form is resized.
Option Strict On
Option Explicit On

Public Class frmTxtShow
    Private Sub frmTxtShow_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Below 200 wide or 300 high, the box keeps its last size.
        If Me.ClientSize.Width > 200 Then
            TextBox1.Width = Me.ClientSize.Width - 2 * TextBox1.Left
        End If

        If Me.ClientSize.Height > 300 Then
            TextBox1.Height = Me.ClientSize.Height - 2 * TextBox1.Top
        End If
    End Sub
End Class
