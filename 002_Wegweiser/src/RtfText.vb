''' <summary>
''' Holds one text and gives it as plain text (Text) or as RTF (Rtf); the conversion is
''' Basisklassen.Rtf's.
''' </summary>
Partial Public Class RtfText

    Private _text As String = ""

    Public Property Text As String
        Get
            Return _text
        End Get
        Set(value As String)
            _text = If(value, "")
        End Set
    End Property

    Public Property Rtf As String
        Get
            Return Basisklassen.Rtf.TextToRtf(_text)
        End Get
        Set(value As String)
            If String.IsNullOrEmpty(value) Then
                _text = ""
            ElseIf value.TrimStart().StartsWith("{\rtf") Then
                _text = Basisklassen.Rtf.RtfToText(value)
            Else
                _text = value
            End If
        End Set
    End Property

End Class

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
