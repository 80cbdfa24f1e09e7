''' <date>18.02.2010 | 14.05.2009</date> 
''' <para>Funktion: Anwendungstitel eines Midonas zeigen</para> 
Friend Class ScopeHeaderControl

    ''' <summary>
    ''' Clicking the scope title triggers no action.
    ''' </summary>
    Private Sub ScopeLabel_Click(sender As Object, e As EventArgs) Handles ScopeLabel.Click

    End Sub
End Class
