Imports System.Windows.Forms
Imports System.Drawing
Public Class myPictureBox
    Inherits PictureBox
    Private selectedValue As Boolean = False

    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        ' Any BackColor other than exactly LightGray gets the dotted green border, drawn around the
        ' whole control.
        If Me.BackColor = Color.LightGray Then
            ControlPaint.DrawBorder(pe.Graphics, Me.ClientRectangle, Color.Gray, ButtonBorderStyle.Solid)
        Else
            ControlPaint.DrawBorder(pe.Graphics, Me.ClientRectangle, Color.Green, ButtonBorderStyle.Dotted)
        End If
        MyBase.OnPaint(pe)
    End Sub
End Class
