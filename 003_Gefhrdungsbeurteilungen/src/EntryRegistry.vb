' Loads row-type records from a database lookup table into a shared list on first use, then
' translates between type numbers and their labels. Every public member calls BildLaden first, so
' callers never have to trigger the load themselves. The loaded list is shared by all callers.
Imports Basisklassen

Friend Class EntryRegistry
    Private Shared _ZeilenTypen As LookupTable
    Private Shared _Bilder As New List(Of RowEntry)
    Friend Shared ReadOnly Property Entries() As List(Of RowEntry)
        Get
            BildLaden()
            Return _Bilder
        End Get
    End Property
    Friend Shared Function GetNameForType(ByVal Nummer As ZeilenTyp) As String
        BildLaden()
        ' A linear scan, so with duplicate numbers the first loaded entry wins.
        For Each Eintrag As RowEntry In _Bilder
            If Eintrag.Kind = Nummer Then
                Return Eintrag.Label
            End If
        Next
        ' An unknown type number yields an empty string rather than Nothing.
        Return ""
    End Function
    Friend Shared Function GetTypeByName(ByVal Name As String) As ZeilenTyp
        BildLaden()
        For Each Eintrag As RowEntry In _Bilder
            If Eintrag.Label = Name Then
                Return Eintrag.Kind
            End If
        Next
        ' An unmatched label falls back to NichtZugeordnet instead of throwing.
        Return ZeilenTyp.NichtZugeordnet
    End Function
    Private Shared Sub BildLaden()
        Try
            ' The Nothing check makes the table load only once; if the LookupTable constructor
            ' throws, the field stays Nothing and a later call tries again.
            If IsNothing(_ZeilenTypen) Then
                _ZeilenTypen = New LookupTable(DbConstants.DB, GefBUTabelle.ZeilenTyp)
                For Each ZeileZeilenTypen As System.Data.DataRow In _ZeilenTypen.DatenZeilen
                    Dim Zeile As New RowEntry
                    Zeile.Kind = CType(CInt(ZeileZeilenTypen("Nummer")), ZeilenTyp)
                    Zeile.Label = ZeileZeilenTypen("Bezeichnung").ToString
                    ' The symbol directory prefix is joined to the row's Symbol value.
                    Zeile.Description = GefGlobales.SymboleVerzeichnis & ZeileZeilenTypen("Symbol").ToString
                    _Bilder.Add(Zeile)
                Next
            End If
        Catch ex As Exception
            Globales.Fehlermeldung(ex, "Fehler beim Zugriff auf Tabelle ZeilenTypen", StringTable.aya(59021))
        End Try
    End Sub

End Class
