Imports Basisklassen
''' <summary>
''' Nachschlagetabellen des Modul-Editors.
''' </summary>
Friend NotInheritable Class ModulEditorLookups

    Private Sub New()
    End Sub

    Private Shared _anwenderModulTabelle As LookupTable

    ''' <summary>
    ''' Die Anwendermodule, auf die die Stammzeilen des Modulbaums verweisen; einmal angelegt, gelesen
    ''' wird sie vom Aufrufer.
    ''' </summary>
    Friend Shared ReadOnly Property AnwenderModulTabelle As LookupTable
        Get
            If IsNothing(_anwenderModulTabelle) Then _anwenderModulTabelle = New LookupTable(Globales.Datenbank, GefBUTabelle.AnwenderModul)
            Return _anwenderModulTabelle
        End Get
    End Property

End Class
