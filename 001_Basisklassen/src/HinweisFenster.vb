''' <summary>
''' Zeigt einen längeren Hinweistext (z.B. die Warnungen eines Vorgangs) zum Lesen an.
''' </summary>
Public Class HinweisFenster

    Public Property HinweisText() As String
        Get
            Return Me.txtHinweis.Text
        End Get
        Set(ByVal value As String)
            Me.txtHinweis.Text = value
            Me.txtHinweis.Select(0, 0)
        End Set
    End Property

End Class
