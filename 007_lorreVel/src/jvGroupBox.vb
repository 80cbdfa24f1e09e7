Imports System.Drawing
Imports System.Windows.Forms

Public Class jvGroupBox
    Inherits GroupBox
    Private borderColor As Color = Color.White
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim tSize As Size = TextRenderer.MeasureText(Me.Text, Me.Font)
        Dim borderRect As Rectangle = e.ClipRectangle
        Dim borderStyle As ButtonBorderStyle = ButtonBorderStyle.Solid
        ' The border starts half a text height down so the caption sits across its top line. The
        ' caption area is then filled with BackColor to hide the line behind the text.
        borderRect.Y = CInt(borderRect.Y + tSize.Height / 2)
        borderRect.Height = CInt(borderRect.Height - tSize.Height / 2)
        ControlPaint.DrawBorder(e.Graphics, borderRect, borderColor, 1, borderStyle, borderColor, 1, borderStyle, borderColor, 1, borderStyle, borderColor, 1, borderStyle)
        Dim tRect As Rectangle = e.ClipRectangle
        tRect.X += 6
        tRect.Width = tSize.Width
        tRect.Height = tSize.Height
        e.Graphics.FillRectangle(New SolidBrush(Me.BackColor), tRect)
        e.Graphics.DrawString(Me.Text, Me.Font, New SolidBrush(Me.ForeColor), tRect)
    End Sub


End Class
