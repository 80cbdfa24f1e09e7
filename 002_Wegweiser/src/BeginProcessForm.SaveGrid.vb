' Writes values edited in the data grid back into DataTable rows and reacts to clicks and
' selection changes on the same grid. Each save method finds the target row with Rows.Find, using
' the key held in the grid row's UserData. SaveGridEdit takes a two-part key from a DataRow and
' writes to _dbBeginn, or to _attachmentData for the probability column. SaveRowToTable and
' SaveRowFields take an integer key and write to the DBDaten passed in, each with its own column
' layout. The click handler opens the document dialog for count cells and sets
' PairButtons.HasChanged. Every failure goes to jvErr with the same message.
Imports C1.Win.C1FlexGrid

Partial Public Class BeginProcessForm
    Inherits frmParGrand


    ''' <summary>
    ''' Saves one edited cell of a row whose UserData is a DataRow. Its first two items form the
    ''' key, so Rows.Find needs the target table's primary key to have two columns in that order. A
    ''' missing row makes Find return Nothing, and the indexer throws into the Catch below. Only the
    ''' Termin, Titel and abgelehnt cases set _hasPendingChanges.
    ''' </summary>
    Private Sub SaveGridEdit(ByVal gridRow As Row, ByVal colIndex As Integer)
        'Updaten der bearbeiteten Datensätze und Setzen des Flag _hasPendingChanges für Datensatz geändert 
        Try
            ' In VB, the bound 1 gives two elements, indexes 0 and 1, one for each key column.
            Dim rowKey(1) As Object
            'Kopfdaten
            rowKey(0) = CType(gridRow.UserData, DataRow)(0)
            rowKey(1) = CType(gridRow.UserData, DataRow)(1)
            ' Only the Titel case uses this. It trims plain spaces, so a title made only of tabs
            ' still counts as non-empty.
            Dim trimChars() As Char = {CChar(" ")}
            ' The edited column picks the field. A column number without a case is ignored and
            ' changes nothing.
            Select Case colIndex
                ' The shown text becomes a number plus a cell style: "sehr wahrscheinlich" gives
                ' 1, "wahrscheinlich" 2, "eher unwahrscheinlich" 3 and "praktisch unmöglich" 0.
                ' The texts are distinct, so at most one of these Ifs applies.
                Case 2 'Wahrscheinlichkeit
                    If gridRow(2).ToString = "sehr wahrscheinlich" Then
                        DataGrid.SetCellStyle(gridRow.Index, 2, DataGrid.Styles("sehr wahrscheinlich"))
                        _attachmentData.Tabelle.Rows.Find(rowKey)("Wahrscheinlichkeit") = 1
                    End If
                    If gridRow(2).ToString = "wahrscheinlich" Then
                        DataGrid.SetCellStyle(gridRow.Index, 2, DataGrid.Styles("wahrscheinlich, color"))
                        _attachmentData.Tabelle.Rows.Find(rowKey)("Wahrscheinlichkeit") = 2
                    End If
                    If gridRow(2).ToString = "eher unwahrscheinlich" Then
                        DataGrid.SetCellStyle(gridRow.Index, 2, DataGrid.Styles("wahrscheinlich"))
                        _attachmentData.Tabelle.Rows.Find(rowKey)("Wahrscheinlichkeit") = 3
                    End If
                    If gridRow(2).ToString = "praktisch unmöglich" Then
                        DataGrid.SetCellStyle(gridRow.Index, 2, DataGrid.Styles("praktisch unmöglich"))
                        _attachmentData.Tabelle.Rows.Find(rowKey)("Wahrscheinlichkeit") = 0
                    End If
                    ' The cell text is cleared even when no text matched, so after the edit the
                    ' choice shows only through the cell style.
                    gridRow(2) = ""
                Case 6 'Überprüfung
                    ' CBool on a string accepts "True"/"False" or a numeric string. Any other text
                    ' throws and reaches the Catch.
                    _dbBeginn.Tabelle.Rows.Find(rowKey)("Überprüfung") = CBool(gridRow(6).ToString)
                Case 10 'Tätigkeit
                    ' In Auffangbegehung mode, edits to column 10 are not stored at all.
                    If Not (_mode = DatabaseUpdater.HighlightKind.Auffangbegehung) Then
                        ' The placeholder clears both the list id and the free text, and it
                        ' empties the cell.
                        If gridRow(10).ToString = "bitte wählen" Then
                            _dbBeginn.Tabelle.Rows.Find(rowKey)("Tätigkeit1") = DBNull.Value
                            _dbBeginn.Tabelle.Rows.Find(rowKey)("Vorgabewert") = DBNull.Value
                            gridRow(10) = ""
                        Else
                            ' _currentRow is a form field and receives the looked-up id. A value
                            ' above zero means the text came from the list.
                            _column10Ids.TryGetValue(gridRow(10).ToString, _currentRow)
                            ' Exactly one of Vorgabewert and Tätigkeit1 keeps a value. If the text
                            ' maps to id 5, Vorgabewert becomes 5 and Tätigkeit1 is nulled;
                            ' otherwise the typed text goes into Tätigkeit1.
                            If _currentRow > 0 Then
                                _dbBeginn.Tabelle.Rows.Find(rowKey)("Vorgabewert") = _currentRow
                                _dbBeginn.Tabelle.Rows.Find(rowKey)("Tätigkeit1") = DBNull.Value
                            Else
                                _dbBeginn.Tabelle.Rows.Find(rowKey)("Vorgabewert") = DBNull.Value
                                _dbBeginn.Tabelle.Rows.Find(rowKey)("Tätigkeit1") = gridRow(10).ToString
                            End If
                        End If
                    End If
                Case 11 'Wartung
                    If gridRow(11).ToString = "bitte wählen" Then
                        _dbBeginn.Tabelle.Rows.Find(rowKey)("Wartung1") = DBNull.Value
                        _dbBeginn.Tabelle.Rows.Find(rowKey)("Wartung") = DBNull.Value
                        gridRow(11) = ""
                    Else
                        ' Same scheme as Tätigkeit, with _currentColumn as the lookup target. A
                        ' positive id goes to Wartung; otherwise the free text goes to Wartung1.
                        _column11Ids.TryGetValue(gridRow(11).ToString, _currentColumn)
                        If _currentColumn > 0 Then
                            _dbBeginn.Tabelle.Rows.Find(rowKey)("Wartung") = _currentColumn
                            _dbBeginn.Tabelle.Rows.Find(rowKey)("Wartung1") = DBNull.Value
                        Else
                            _dbBeginn.Tabelle.Rows.Find(rowKey)("Wartung") = DBNull.Value
                            _dbBeginn.Tabelle.Rows.Find(rowKey)("Wartung1") = gridRow(11).ToString
                        End If
                    End If
                Case 12 'Termin
                    ' CDate parses with the current culture, and ToShortDateString stores only the
                    ' date part as text, dropping any time. Text that cannot be parsed throws into
                    ' the Catch.
                    _dbBeginn.Tabelle.Rows.Find(rowKey)("Termin") = CDate(gridRow(12).ToString).ToShortDateString
                    _hasPendingChanges = True
                Case 7 'Normgrenzwert
                    _dbBeginn.Tabelle.Rows.Find(rowKey)("Normgrenzwert") = CBool(gridRow(7).ToString)
                Case 9 'Art
                    If gridRow(9).ToString = "bitte wählen" Then
                        _dbBeginn.Tabelle.Rows.Find(rowKey)("Art") = DBNull.Value
                        gridRow(9) = ""
                    Else
                        _dbBeginn.Tabelle.Rows.Find(rowKey)("Art") = (gridRow(9).ToString)
                    End If
                Case 15 'Titel
                    ' An entry of only spaces is stored as DBNull. Other text is stored untrimmed,
                    ' including its leading or trailing spaces.
                    If gridRow(15).ToString.Trim(trimChars).Length = 0 Then
                        _dbBeginn.Tabelle.Rows.Find(rowKey)("Titel") = DBNull.Value
                    Else
                        _dbBeginn.Tabelle.Rows.Find(rowKey)("Titel") = gridRow(15).ToString
                    End If
                    _hasPendingChanges = True
                ' The stored text is not the shown one. Shown "praktisch unmöglich" is saved as
                ' "sehr wahrscheinlich", "eher unwahrscheinlich" as "wahrscheinlich",
                ' "wahrscheinlich" as "eher unwahrscheinlich", and "bitte wählen" as "praktisch
                ' unmöglich". Shown "sehr wahrscheinlich" has no branch, so the field keeps its
                ' old value.
                Case 8 'Gefährdung
                    If gridRow(8).ToString = "praktisch unmöglich" Then
                        DataGrid.SetCellStyle(gridRow.Index, 8, DataGrid.Styles("praktisch unmöglich, color"))
                        _dbBeginn.Tabelle.Rows.Find(rowKey)("Gefährdung") = "sehr wahrscheinlich"
                    End If
                    If gridRow(8).ToString = "eher unwahrscheinlich" Then
                        DataGrid.SetCellStyle(gridRow.Index, 8, DataGrid.Styles("eher unwahrscheinlich, color2"))
                        _dbBeginn.Tabelle.Rows.Find(rowKey)("Gefährdung") = "wahrscheinlich"
                    End If
                    If gridRow(8).ToString = "wahrscheinlich" Then
                        DataGrid.SetCellStyle(gridRow.Index, 8, DataGrid.Styles("sehr wahrscheinlich, color3"))
                        _dbBeginn.Tabelle.Rows.Find(rowKey)("Gefährdung") = "eher unwahrscheinlich"
                    End If
                    If gridRow(8).ToString = "bitte wählen" Then
                        DataGrid.SetCellStyle(gridRow.Index, 8, DataGrid.Styles("bitte wählen"))
                        _dbBeginn.Tabelle.Rows.Find(rowKey)("Gefährdung") = "praktisch unmöglich"
                    End If
                    ' As with the probability column, the text is blanked and only the style set
                    ' above remains visible.
                    gridRow(8) = ""
                Case 13 'abgelehnt
                    ' The placeholder becomes DBNull. Any other text is stored as typed, and both
                    ' paths mark pending changes.
                    If gridRow(13).ToString = "bitte wählen" Then
                        _dbBeginn.Tabelle.Rows.Find(rowKey)("Grund_abgelehnt") = DBNull.Value
                        gridRow(13) = ""
                    Else
                        _dbBeginn.Tabelle.Rows.Find(rowKey)("Grund_abgelehnt") = (gridRow(13).ToString)
                    End If
                    _hasPendingChanges = True

            End Select
        Catch ex As Exception
            ' Any failure lands here, including a row that Find did not find and a failed CBool or
            ' CDate. Fields written before the exception keep their new values.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "Fehler bei Umwandlung der Werte für den Update des Systems.Sie werden diesen Datensatz nicht abspeichern können.")
        End Try
    End Sub
    ''' <summary>
    ''' Saves one edited cell of a row whose UserData is an integer id, into the table of the
    ''' DBDaten passed in. That table needs a single-column primary key. The column layout differs
    ''' from SaveGridEdit, and _hasPendingChanges is never set here.
    ''' </summary>
    Private Sub SaveRowToTable(ByVal gridRow As Row, ByVal colIndex As Integer, ByVal targetData As lorreVel.DBDaten)
        'Updaten der bearbeiteten Datensätze
        Try
            ' The UserData is converted implicitly. A value that is not an integer throws before
            ' any field is written.
            Dim rowId As Integer = gridRow.UserData
            Select Case colIndex
                Case 4
                    targetData.Tabelle.Rows.Find(rowId)("Überprüfung") = CBool(gridRow(4).ToString)
                Case 5
                    targetData.Tabelle.Rows.Find(rowId)("Normgrenzwert") = CBool(gridRow(5).ToString)
            ' Uses the same shifted text mapping and cell styles as the Gefährdung case in
            ' SaveGridEdit, here on column 6.
            Case 6 'Gefährdung
                If gridRow(6).ToString = "praktisch unmöglich" Then
                    DataGrid.SetCellStyle(gridRow.Index, 6, DataGrid.Styles("praktisch unmöglich, color"))
                    targetData.Tabelle.Rows.Find(rowId)("Gefährdung") = "sehr wahrscheinlich"
                End If
                If gridRow(6).ToString = "eher unwahrscheinlich" Then
                    DataGrid.SetCellStyle(gridRow.Index, 6, DataGrid.Styles("eher unwahrscheinlich, color2"))
                    targetData.Tabelle.Rows.Find(rowId)("Gefährdung") = "wahrscheinlich"
                End If
                If gridRow(6).ToString = "wahrscheinlich" Then
                    DataGrid.SetCellStyle(gridRow.Index, 6, DataGrid.Styles("sehr wahrscheinlich, color3"))
                    targetData.Tabelle.Rows.Find(rowId)("Gefährdung") = "eher unwahrscheinlich"
                End If
                If gridRow(6).ToString = "bitte wählen" Then
                    DataGrid.SetCellStyle(gridRow.Index, 6, DataGrid.Styles("bitte wählen"))
                    targetData.Tabelle.Rows.Find(rowId)("Gefährdung") = "praktisch unmöglich"
                End If
                gridRow(6) = ""
            Case 7
                    ' The placeholder "bitte wählen" becomes DBNull and blanks the cell. Any other
                    ' text is stored as is.
                    If gridRow(7).ToString = "bitte wählen" Then
                        targetData.Tabelle.Rows.Find(rowId)("Art") = DBNull.Value
                        gridRow(7) = ""
                    Else
                        targetData.Tabelle.Rows.Find(rowId)("Art") = (gridRow(7).ToString)
                    End If
                Case 8
                    If gridRow(8).ToString = "bitte wählen" Then
                        targetData.Tabelle.Rows.Find(rowId)("Begehungsart") = DBNull.Value
                        gridRow(8) = ""
                    Else
                        targetData.Tabelle.Rows.Find(rowId)("Begehungsart") = (gridRow(8).ToString)
                    End If
                Case 10 'Tätigkeit bzw.Wartung
                    ' In Tätigkeit or Wartung mode, column 10 holds Begehungszeit. In every other
                    ' mode it holds Wartungszeit.
                    If _mode = DatabaseUpdater.HighlightKind.Tätigkeit Or _mode = DatabaseUpdater.HighlightKind.Wartung Then
                        If gridRow(10).ToString = "bitte wählen" Then
                            targetData.Tabelle.Rows.Find(rowId)("Begehungszeit") = DBNull.Value
                            gridRow(10) = ""
                        Else
                            targetData.Tabelle.Rows.Find(rowId)("Begehungszeit") = (gridRow(10).ToString)
                        End If
                    Else
                        If gridRow(10).ToString = "bitte wählen" Then
                            targetData.Tabelle.Rows.Find(rowId)("Wartungszeit") = DBNull.Value
                            gridRow(10) = ""
                        Else
                            targetData.Tabelle.Rows.Find(rowId)("Wartungszeit") = (gridRow(10).ToString)
                        End If
                    End If
                Case 9 'Termin
                    ' Parsed with the current culture and stored as short-date text. Text that
                    ' cannot be parsed goes to the Catch.
                    targetData.Tabelle.Rows.Find(rowId)("Termin") = CDate(gridRow(9).ToString).ToShortDateString
                Case 12
                    ' Stored as given, so an empty cell is saved as an empty string rather than
                    ' DBNull, unlike the Titel case in SaveGridEdit.
                    targetData.Tabelle.Rows.Find(rowId)("Titel") = gridRow(12).ToString

            End Select
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "Fehler bei Umwandlung der Werte für den Update des Systems.Sie werden diesen Datensatz nicht abspeichern können.")
        End Try
    End Sub
    ''' <summary>
    ''' Same key scheme and same handling of columns 4 to 7 as SaveRowToTable. Columns 8, 9 and 11
    ''' here are free-text fields: an empty cell means DBNull, and there is no placeholder check.
    ''' </summary>
    Private Sub SaveRowFields(ByVal gridRow As Row, ByVal colIndex As Integer, ByVal targetData As lorreVel.DBDaten)
        'Updaten der bearbeiteten Datensätze
        Try
            Dim rowId As Integer = gridRow.UserData
            Select Case colIndex
                Case 4
                    targetData.Tabelle.Rows.Find(rowId)("Überprüfung") = CBool(gridRow(4).ToString)
                Case 5
                    targetData.Tabelle.Rows.Find(rowId)("Normgrenzwert") = CBool(gridRow(5).ToString)
            Case 6 'Gefährdung
                If gridRow(6).ToString = "praktisch unmöglich" Then
                    DataGrid.SetCellStyle(gridRow.Index, 6, DataGrid.Styles("praktisch unmöglich, color"))
                    targetData.Tabelle.Rows.Find(rowId)("Gefährdung") = "sehr wahrscheinlich"
                End If
                If gridRow(6).ToString = "eher unwahrscheinlich" Then
                    DataGrid.SetCellStyle(gridRow.Index, 6, DataGrid.Styles("eher unwahrscheinlich, color2"))
                    targetData.Tabelle.Rows.Find(rowId)("Gefährdung") = "wahrscheinlich"
                End If
                If gridRow(6).ToString = "wahrscheinlich" Then
                    DataGrid.SetCellStyle(gridRow.Index, 6, DataGrid.Styles("sehr wahrscheinlich, color3"))
                    targetData.Tabelle.Rows.Find(rowId)("Gefährdung") = "eher unwahrscheinlich"
                End If
                If gridRow(6).ToString = "bitte wählen" Then
                    DataGrid.SetCellStyle(gridRow.Index, 6, DataGrid.Styles("bitte wählen"))
                    targetData.Tabelle.Rows.Find(rowId)("Gefährdung") = "praktisch unmöglich"
                End If
                gridRow(6) = ""

            Case 7
                    If gridRow(7).ToString = "bitte wählen" Then
                        targetData.Tabelle.Rows.Find(rowId)("Art") = DBNull.Value
                        gridRow(7) = ""
                    Else
                        targetData.Tabelle.Rows.Find(rowId)("Art") = (gridRow(7).ToString)
                    End If
                Case 8  'Ausführende
                    ' Only a truly empty string counts as empty here. A cell holding spaces is
                    ' stored with those spaces.
                    If gridRow(8).ToString = "" Then
                        targetData.Tabelle.Rows.Find(rowId)("Ausführende") = DBNull.Value
                        gridRow(8) = ""
                    Else
                        Dim tmp As String = gridRow(8).ToString
                        ' Replace is case-sensitive and removes every uppercase X, so "X12" is
                        ' stored as "12" while a lowercase "x" stays.
                        If tmp.Contains("X") Then tmp = tmp.Replace("X", "")
                        targetData.Tabelle.Rows.Find(rowId)("Ausführende") = tmp
                    End If
                   Case 9 'Titel 3
                If gridRow(9).ToString = "" Then
                    targetData.Tabelle.Rows.Find(rowId)("Grundlage") = DBNull.Value
                    gridRow(9) = ""
                Else
                    ' Same X removal as Ausführende, but the value goes into the Grundlage field.
                    Dim tmp As String = gridRow(9).ToString
                    If tmp.Contains("X") Then tmp = tmp.Replace("X", "")
                    targetData.Tabelle.Rows.Find(rowId)("Grundlage") = tmp
                End If
            Case 11 'Tätigkeit bzw.Wartung
                    ' Empty text gives DBNull. Otherwise the text, with every uppercase X removed,
                    ' goes into Wartungszeit.
                    If gridRow(11).ToString = "" Then
                    targetData.Tabelle.Rows.Find(rowId)("Wartungszeit") = DBNull.Value
                    gridRow(11) = ""
                Else
                    Dim tmp As String = gridRow(11).ToString
                    If tmp.Contains("X") Then tmp = tmp.Replace("X", "")
                    targetData.Tabelle.Rows.Find(rowId)("Wartungszeit") = tmp
                End If
            End Select
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "Fehler bei Umwandlung der Werte für den Update des Systems.Sie werden diesen Datensatz nicht abspeichern können.")
        End Try
    End Sub
    ''' <summary>
    ''' On a click in a data row, opens the document dialog for a document-count cell and writes the
    ''' returned count back into that cell. The cell is taken from the current selection
    ''' (RowSel/ColSel), while MouseRow and MouseCol only decide whether the click counts.
    ''' </summary>
    Private Sub OnGridDocumentClick(ByVal sender As Object, ByVal e As EventArgs) Handles DataGrid.Click
        'Wenn eine Zelle geklickt wird und Bilder existieren, soll die Bilderverwaltung gestartet werden (Row einzeilig)
        Try
            Dim rowIndex As Integer
            Dim colIndex As Integer
            Dim clickedRow As C1.Win.C1FlexGrid.Row
            Dim sourceRow As C1.Win.C1FlexGrid.Row
            Dim mouseRow = DataGrid.MouseRow
            Dim mouseCol = DataGrid.MouseCol
            ' Rows 0 and 1 are skipped, so clicks there never open the dialog or flag changes.
            Dim isDataRow = mouseRow > 1
            If isDataRow Then
                colIndex = DataGrid.ColSel
                rowIndex = DataGrid.RowSel
                clickedRow = DataGrid.Rows(rowIndex)
                Select Case _mode
                    Case DatabaseUpdater.HighlightKind.Tätigkeit, DatabaseUpdater.HighlightKind.Auffangbegehung, DatabaseUpdater.HighlightKind.Wartung 'oder Wartung
                        Dim docCol As Integer
                        Dim titleCol As Integer
                        Dim changeCol As Integer
                        ' The column layout depends on the mode: counts sit in column 11 (10 in
                        ' Auffangbegehung) and titles in column 3 (2 in Wartung). Columns 5 and 4
                        ' flag edits.
                        docCol = 11
                        titleCol = 3
                        changeCol = 5
                        Dim changeCol2 As Integer = 4
                        If _mode = DatabaseUpdater.HighlightKind.Wartung Then titleCol = 2
                        If _mode = DatabaseUpdater.HighlightKind.Auffangbegehung Then docCol = 10
                        'Klick in Row Dokument
                        If Not clickedRow(colIndex) Is Nothing Then
                            ' TopRow above 0 makes sure a row exists above the selection, because
                            ' rowIndex - 1 is read below.
                            If DataGrid.Selection.TopRow > 0 Then
                                If colIndex = docCol And mouseCol > 9 Then
                                    Dim headerRow As C1.Win.C1FlexGrid.Row
                                    ' In Tätigkeit and Wartung, the id comes from the clicked row
                                    ' and the title from the row above. In Auffangbegehung, both
                                    ' come from the row above.
                                    If _mode = DatabaseUpdater.HighlightKind.Wartung Or _mode = DatabaseUpdater.HighlightKind.Tätigkeit Then
                                        sourceRow = DataGrid.Rows(rowIndex)
                                        headerRow = DataGrid.Rows(rowIndex - 1)
                                    Else
                                        headerRow = DataGrid.Rows(rowIndex - 1)
                                        sourceRow = DataGrid.Rows(rowIndex - 1)
                                    End If
                                    ' Both conversions are implicit. A non-numeric id or count
                                    ' throws into the Catch before the dialog opens.
                                    Dim extNr As Integer = sourceRow.UserData
                                    Dim docCount As Integer = sourceRow(docCol)
                                    Dim bild As New Wegweiser.frmDokuVerwaltung
                                    If _mode = DatabaseUpdater.HighlightKind.Tätigkeit Or _mode = DatabaseUpdater.HighlightKind.Wartung Then
                                        bild.Tabelle = "Begehung"
                                    Else
                                        bild.Tabelle = "Auffangbegehung"
                                    End If
                                    bild.ExtNr = extNr
                                    bild.bNurBilder = True
                                    bild.ModID = 1.ToString
                                    bild.Aufruftext = "Begehung-" + headerRow(titleCol).ToString
                                    bild.Text = ("Dokumente")
                                    bild.PrmSt = PermissionLevel
                                    ' The fade starts before the modal dialog and is undone after
                                    ' it closes. The count is read from the dialog before Dispose.
                                    FadeEffect.BeginFadeIn(Me, False)
                                    bild.ShowDialog()
                                    clickedRow(docCol) = bild.anzahlDokumente
                                    bild.Dispose()
                                    FadeEffect.BeginFadeOut(Me)
                                End If
                                ' A click on either flag column marks the button pair as changed.
                                ' A changed document count in this branch does not.
                                If colIndex = changeCol Then
                                    PairButtons.HasChanged = True
                                End If
                                If colIndex = changeCol2 Then
                                    PairButtons.HasChanged = True
                                End If
                            End If
                        End If
                    ' Here the count sits in column 14, and the dialog key is the two-part DataRow
                    ' key from the row above: part 0 becomes ExtNr and part 1 becomes ModID.
                    Case DatabaseUpdater.HighlightKind.Gefährdungbeurteilung
                        If Not clickedRow(14) Is Nothing Then
                            'Prüfung auf erste Zeile 
                            If DataGrid.Selection.TopRow > 0 Then
                                If colIndex = 14 And mouseCol > 9 Then
                                    sourceRow = DataGrid.Rows(rowIndex - 1)
                                    Dim rowKey(1) As Object
                                    Dim bild As New Wegweiser.frmDokuVerwaltung
                                    Dim oldCount As Integer = clickedRow(14)
                                    rowKey(0) = CType(sourceRow.UserData, DataRow)(0)
                                    rowKey(1) = CType(sourceRow.UserData, DataRow)(1)
                                    bild.Tabelle = "Gefaehrdung"
                                    bild.ExtNr = rowKey(0).ToString
                                    bild.bNurBilder = True
                                    bild.ModID = rowKey(1).ToString
                                    bild.Aufruftext = "Begehung-" + sourceRow(5).ToString
                                    bild.Text = ("Dokumente")
                                    bild.PrmSt = PermissionLevel
                                    FadeEffect.BeginFadeIn(Me, False)
                                    bild.ShowDialog()
                                    clickedRow(14) = bild.anzahlDokumente
                                    ' Only a real change in the number of documents marks the
                                    ' button pair as changed, for example a count going from 2 to
                                    ' 3.
                                    If oldCount <> bild.anzahlDokumente Then
                                        PairButtons.HasChanged = True
                                    End If
                                    bild.Dispose()
                                    FadeEffect.BeginFadeOut(Me)
                                End If
                                ' Clicks in columns 7 and 6 mark the button pair as changed
                                ' without looking at the value.
                                If colIndex = 7 Then
                                    PairButtons.HasChanged = True
                                End If
                                If colIndex = 6 Then
                                    PairButtons.HasChanged = True
                                End If
                            End If
                        End If
                End Select
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "Fehler bei Umwandlung der Werte für den Update des Systems.Sie werden diesen Datensatz nicht abspeichern können.")
        End Try
    End Sub

    ''' <summary>
    ''' After each selection change, clears the Selected flag on every row except row r1 of the new
    ''' selection range, then calls ColorizeRow with that index. During initialization the handler
    ''' returns at once.
    ''' </summary>
    Private Sub OnGridSelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DataGrid.SelChange
        'Markieren von selben Zeilen bei mehrfachen Klick, sonst nur die geklickte Gefährdungsbeurteilung gefüllt
        Try
            If _isInitializing Then Exit Sub
            Dim selRow As Integer
            selRow = DataGrid.Selection.r1
            Dim lastRow As Integer = DataGrid.Rows.Count - 1
            ' All rows are visited, fixed rows included. For example, with 10 rows and r1 = 4,
            ' rows 0 to 3 and 5 to 9 are deselected.
            For i As Integer = 0 To lastRow
                If i <> selRow Then
                    DataGrid.Rows(i).Selected = False
                End If
            Next i
            ColorizeRow(selRow)

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "Fehler bei Umwandlung der Werte für den Update des Systems.Sie werden diesen Datensatz nicht abspeichern können.")
        End Try
    End Sub
End Class
