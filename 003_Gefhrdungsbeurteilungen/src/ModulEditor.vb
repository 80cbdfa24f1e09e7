' Loads the whole module tree into a shared hierarchical data object, which the HierarchyDatabase
' property then exposes. LoadHierarchyData reads the user module lookup table, builds the
' hierarchy from it, and reads the hierarchy rows. The property returns Nothing until a load has
' run, and after a failed load it can return an object holding no data.
Imports Basisklassen
''' <summary>
''' Gefährdungsbeurteilungs Modul Editor
''' </summary>
Public Class ModulEditor
    ''' <summary>
    ''' Set only by LoadHierarchyData, which replaces it with a new instance on every call, so
    ''' earlier references keep the old data.
    ''' </summary>
    Private Shared _hierarchyDatabase As Basisklassen.HierarchischeDatenbankDaten
    Private Shared _moduleData As Basisklassen.DatenbankDaten

    Friend Shared ReadOnly Property HierarchyDatabase() As Basisklassen.HierarchischeDatenbankDaten
        Get
            Return _hierarchyDatabase
        End Get

    End Property

#Region "Modul Editor Fill Methods"



    ''' <summary>
    ''' Kompletten Modulbaum einlesen
    ''' </summary>
    Friend Shared Function LoadHierarchyData() As Boolean
        Try
            'Alles reinladen 
            ModulEditorLookups.AnwenderModulTabelle.DatenLesen("", "")
            _hierarchyDatabase = New HierarchischeDatenbankDaten(Globales.Datenbank, GefBUTabelle.GefBUStammzeile,
                                                  "Modulauswahlbaum", ModulEditorLookups.AnwenderModulTabelle)

            _hierarchyDatabase.DatenLesen(GefBUTabelle.GefBUStammzeile & StringTable.aya(26645), GefBUTabelle.AnwenderModul & " = " &
                              GefBUTabelle.GefBUStammzeile & StringTable.aya(26645))
            ' True only when the read actually loaded data. Exceptions are reported through
            ' Fehlermeldung and give False, and _hierarchyDatabase may already point to the new,
            ' unloaded instance.
            If _hierarchyDatabase.DatenSindGeladen Then Return True


            Return False

        Catch ex As Exception
            Globales.Fehlermeldung(ex, "Fehler beim Einlesen der Module", "Modulauswahlmodul")
            Return False
        End Try

    End Function


#End Region
End Class
