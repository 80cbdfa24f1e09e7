' Converts plain text to RTF and back by writing one property of a shared hidden RichTextBox and
' reading the other, so every call reuses that one control.
Imports System.Windows.Forms

Public Class Rtf
    Private Shared HilfsRTF As New System.Windows.Forms.RichTextBox
    Private Shared HilfsRTF2 As New System.Windows.Forms.RichTextBox

    Public Shared Function TextToRtf(ByVal Text As String) As String
        Try
            HilfsRTF.Text = Text
            Return HilfsRTF.Rtf
        Catch ex As Exception
            Fehlermeldung(ex, "Rtf", "TextToRtf")
            Return ""
        End Try
    End Function

    Public Shared Function RtfToText(ByVal RtfText As String) As String
        HilfsRTF.Rtf = RtfText
        Return HilfsRTF.Text
    End Function
End Class
