''' <summary>
''' Dims a window while a dialog opened from it is shown: BeginFadeIn lays a dark, half
''' transparent sheet over the window, BeginFadeOut takes it away again. Calls nest per window.
''' </summary>
Public Class FadeEffect

    Private Shared ReadOnly _sheets As New Dictionary(Of Form, Form)
    Private Shared ReadOnly _depth As New Dictionary(Of Form, Integer)

    ''' <summary>Lays the sheet over frm; bWarten also shows the wait cursor.</summary>
    Public Shared Sub BeginFadeIn(ByVal frm As Form, ByVal bWarten As Boolean)
        If frm Is Nothing OrElse frm.IsDisposed Then Exit Sub
        If bWarten Then Cursor.Current = Cursors.WaitCursor
        If _depth.ContainsKey(frm) Then
            _depth(frm) += 1
            Exit Sub
        End If
        _depth(frm) = 1
        If Not frm.Visible Then Exit Sub
        Dim sheet As New Form
        sheet.FormBorderStyle = FormBorderStyle.None
        sheet.ShowInTaskbar = False
        sheet.StartPosition = FormStartPosition.Manual
        sheet.BackColor = Color.Black
        sheet.Opacity = 0.3
        sheet.Bounds = frm.Bounds
        sheet.Owner = frm
        _sheets(frm) = sheet
        sheet.Show()
    End Sub

    ''' <summary>Takes the sheet from frm once every BeginFadeIn has its BeginFadeOut.</summary>
    Public Shared Sub BeginFadeOut(ByVal frm As Form)
        If frm Is Nothing Then Exit Sub
        Cursor.Current = Cursors.Default
        If Not _depth.ContainsKey(frm) Then Exit Sub
        _depth(frm) -= 1
        If _depth(frm) > 0 Then Exit Sub
        _depth.Remove(frm)
        Dim sheet As Form = Nothing
        If _sheets.TryGetValue(frm, sheet) Then
            _sheets.Remove(frm)
            sheet.Close()
            sheet.Dispose()
        End If
    End Sub

End Class
