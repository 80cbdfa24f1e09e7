Imports Basisklassen
''' <summary>
''' Nachschlagetabellen des Modul-Editors.
''' </summary>
Friend NotInheritable Class j

    Private Sub New()
    End Sub

    Private Shared _bdy As LookupTable

    ''' <summary>
    ''' Die Anwendermodule, auf die die Stammzeilen des Modulbaums verweisen; einmal angelegt, gelesen
    ''' wird sie vom Aufrufer.
    ''' </summary>
    Friend Shared ReadOnly Property bdy As LookupTable
        Get
            If IsNothing(_bdy) Then _bdy = New LookupTable(Globales.Datenbank, GefBUTabelle.AnwenderModul)
            Return _bdy
        End Get
    End Property

End Class
