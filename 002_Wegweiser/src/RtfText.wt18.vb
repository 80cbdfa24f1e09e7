''' <summary>
''' Drawing of an RTF text into a grid cell (the inspection window's owner-drawn cells): the text in
''' ForeColor on BackColor, word-wrapped in the bounds.
''' </summary>
Partial Public Class RtfText

    Public Property ForeColor As Color = SystemColors.WindowText
    Public Property BackColor As Color = SystemColors.Window

    Public Sub RenderTo(ByVal g As Graphics, ByVal bounds As Rectangle)
        Using b As New SolidBrush(BackColor)
            g.FillRectangle(b, bounds)
        End Using
        TextRenderer.DrawText(g, Text, SystemFonts.DefaultFont, bounds, ForeColor,
                              TextFormatFlags.WordBreak Or TextFormatFlags.Left Or TextFormatFlags.Top)
    End Sub

End Class
