' A dialog lets the user pick a value on a scroll bar, shows it in a text box as a percentage, and
' returns it through DialogValue only when OK is pressed.
Option Explicit On
Option Strict On
Public Class JPEGQ
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Stays 80 until OK is pressed; Cancel leaves the earlier value in place.
    ''' </summary>
    Private m_Value As Integer = 80

    Public ReadOnly Property DialogValue() As Integer
        Get
            Return m_Value
        End Get
    End Property

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = Windows.Forms.DialogResult.OK
        m_Value = HScrollBar1.Value
        Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub HScrollBar1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HScrollBar1.ValueChanged
        ' A value of 75 is shown as "75%".
        TextBox2.Text = HScrollBar1.Value.ToString & "%"
    End Sub

End Class
