' Provides cached measure data objects and a routine that deletes certain measure rows. Daten,
' MeasureData and MeasureActionData each create their object on first access and keep it in a
' shared field. ClearCache drops the lookup and the action data so the next access rebuilds them,
' but it keeps MeasureData. When a hierarchy is loaded, LoadLookup narrows the lookup to values
' taken from Gefährdungsbeurteilung.CurrentRows. RemoveOrphanMeasures clears the cache first, so
' it always works on a freshly built lookup.
Imports Basisklassen

Public Class Maßnahmen
    Private Shared _maßnahmen As LookupTable
    Private Shared _measureData As DatenbankDaten
    Private Shared _measureActionData As DatenbankDaten

    ''' <summary>
    ''' If LoadLookup returns False, Daten still returns whatever was assigned, which is an unloaded
    ''' table or, if construction threw, Nothing.
    ''' </summary>
    Public Shared ReadOnly Property Daten As LookupTable
        Get
            If IsNothing(_maßnahmen) Then
                LoadLookup()
            End If
            Return _maßnahmen
        End Get
    End Property

    Friend Shared Sub ClearCache()
        _maßnahmen = Nothing
        _measureActionData = Nothing
    End Sub

    Friend Shared ReadOnly Property MeasureData As DatenbankDaten
        Get
            If IsNothing(_measureData) Then
                _measureData = New DatenbankDaten(DbConstants.RgwLinkMaßnahme, DbConstants.DB, New LookupTable(DbConstants.DB, DbConstants.RegelwerkLink), False)
            End If
            Return _measureData
        End Get
    End Property

    Friend Shared ReadOnly Property MeasureActionData As DatenbankDaten
        Get
            If IsNothing(_measureActionData) Then
                _measureActionData = New DatenbankDaten(GefBUTabelle.RgwLinkAnwMaßnahme, New LookupTable(DbConstants.DB, DbConstants.RegelwerkLink), False)
            End If
            Return _measureActionData
        End Get
    End Property

    ''' <summary>
    ''' With a hierarchy, the lookup shares the hierarchy's dataset; without one it reads the table
    ''' on its own and gets no filter.
    ''' </summary>
    Friend Shared Function LoadLookup() As Boolean
        Try
            If IsNothing(Gefährdungsbeurteilung.Hierarchy) Then
                _maßnahmen = New LookupTable(GefBUTabelle.Maßnahmen)
            Else
                _maßnahmen = New LookupTable(Gefährdungsbeurteilung.Hierarchy.Dataset, GefBUTabelle.Maßnahmen)
            End If

            If Not IsNothing(Gefährdungsbeurteilung.Hierarchy) Then
                ' CurrentRows is reloaded without a filter before one of its columns is joined
                ' into a value list.
                Gefährdungsbeurteilung.CurrentRows.DatenLesen("", "")

                Dim bgIn As String = Gefährdungsbeurteilung.CurrentRows.WerteListe(StringTable.aya(4352))

                ' An empty value list is replaced by a fixed value before it is placed between the
                ' two fixed fragments of the where condition.
                If bgIn = "" Then bgIn = StringTable.aya(11582)

                _maßnahmen.SetWhereBedingung(StringTable.aya(28212) + bgIn + StringTable.aya(3122), "")
            End If
            ' Returns True only when the lookup reports its data as loaded; in every other case,
            ' including exceptions, it returns False.
            If _maßnahmen.DatenSindGeladen Then Return True
        Catch ex As Exception
            Globales.Fehlermeldung(ex, StringTable.aya(7834), StringTable.aya(50659))
        End Try
        Return False
    End Function

    Friend Shared Function RemoveOrphanMeasures() As Boolean
        Try
            ' The cache is cleared first, so Daten is rebuilt and joins the StammMaßnahmen lookup
            ' as a source for the rows table.
            ClearCache()
            Dim zeilenDaten As New List(Of LookupTable)

            zeilenDaten.Add(Daten)
            zeilenDaten.Add(StammMaßnahmen.Daten)

            Dim zeilenDB As New DatenbankDaten(GefBUTabelle.Zeilen, zeilenDaten, False)
            Dim regelnDavor As New Aufzählung(StringTable.aya(6206))

            If Not zeilenDB.DatenSindGeladen Then Return False
            zeilenDB.BulkCopy = True

            For Each hi As DataRow In zeilenDB.DatenViewZeilen
                Dim r As DataRow = hi
                ' A row with a null type counts as NichtZugeordnet and is therefore skipped.
                Dim typ As ZeilenTyp = If(r(StringTable.aya(5598)) Is DBNull.Value, ZeilenTyp.NichtZugeordnet, CType(r(StringTable.aya(5598)), ZeilenTyp))

                ' Only measure rows whose first tested column is null and whose second equals a
                ' fixed string go on; each one's value is collected and the row deleted, and the
                ' first failed delete ends with False.
                If typ <> ZeilenTyp.Maßnahme OrElse Not IsDBNull(r(StringTable.aya(71781))) OrElse Not (r(StringTable.aya(71816)).ToString = StringTable.aya(27015)) Then Continue For
                regelnDavor.Hinzufügen(r(StringTable.aya(5507)).ToString)

                If Not zeilenDB.DatensatzLöschen(r) Then Return False

            Next

            Return True
        Catch ex As Exception
            Globales.Fehlermeldung(ex, StringTable.aya(7834), StringTable.aya(71859))
        End Try
        ' This line is reached only after an exception, and Nothing in a Boolean function yields
        ' False.
        Return Nothing
    End Function

End Class
