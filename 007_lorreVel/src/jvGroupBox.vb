' Paints a group box with a one-pixel border in borderColor and its caption drawn over a BackColor
' patch 6 pixels from the left.
Imports System.Drawing
Imports System.Windows.Forms

Public Class jvGroupBox
    Inherits GroupBox
    Private borderColor As Color = Color.White
    ''' <summary>
    ''' MyBase.OnPaint is not called, so the standard frame is not drawn and Paint event handlers
    ''' are not raised.
    ''' </summary>
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim tSize As Size = TextRenderer.MeasureText(Me.Text, Me.Font)
        Dim borderRect As Rectangle = Me.ClientRectangle
        Dim borderStyle As ButtonBorderStyle = ButtonBorderStyle.Solid
        ' Lowering the border's top by half the caption height puts the top line through the
        ' caption's middle.
        borderRect.Y = CInt(borderRect.Y + tSize.Height / 2)
        borderRect.Height = CInt(borderRect.Height - tSize.Height / 2)
        ControlPaint.DrawBorder(e.Graphics, borderRect, borderColor, 1, borderStyle, borderColor, 1, borderStyle, borderColor, 1, borderStyle, borderColor, 1, borderStyle)
        Dim tRect As Rectangle = Me.ClientRectangle
        tRect.X += 6
        tRect.Width = tSize.Width
        tRect.Height = tSize.Height
        Using backBrush As New SolidBrush(Me.BackColor)
            e.Graphics.FillRectangle(backBrush, tRect)
        End Using
        Using foreBrush As New SolidBrush(Me.ForeColor)
            e.Graphics.DrawString(Me.Text, Me.Font, foreBrush, tRect)
        End Using
    End Sub


End Class
