' Three routines fill the form's one grid, PagesGrid, with different data sets. Each loads a table
' through DBDaten, adds extra text columns computed row by row from lookup tables or helper calls,
' binds the table, hides every column and then shows, orders and weights only the ones that view
' needs. They share the form's state: OverViewProcess, StatusComboBox, RadioButton1, listForForms,
' _accessLevel, and the id sets DatabaseUpdater._primaryIds and _excludedIds. Any exception stops
' the bind and is passed to clsJvErr.jvErr.
Imports lorreVel

Partial Public Class frmUeber
    Inherits Form


    ''' <summary>
    ''' With a nonzero intPersID one query filtered by that id fills the table. Otherwise the
    ''' selected status picks the query, and a text column is built for each row by scanning the
    ''' whole person table for entries with the same key.
    ''' </summary>
    Private Sub BindPersonGrid()
        Try
            Dim x As New DBDaten(AppGlobals.FDB)
            Dim checkColumn As DataGridViewCheckBoxColumn

            If intPersID <> 0 Then
                ' The id and a trailing 1 are appended as text to the looked-up query pieces, so
                ' intPersID must be a plain integer.
                Dim SQL2 = ResourceStrings.LookupString(541917) & intPersID & ResourceStrings.LookupString(542413) & 1   'Holt nur alle Personen die nicht gelöscht sind
                x.HoleDaten(SQL2, True, False)
                x.Tabelle.Columns.Add(ResourceStrings.LookupString(153743))
            Else
                Dim names As String = ""
                Dim ueberlassung As Boolean = False
                Dim persons As New DBDaten(AppGlobals.FDB)

                ' This branch casts StatusComboBox.SelectedItem without a Nothing check, so a
                ' status must be selected; Nothing throws here and ends in the Catch. Value 0 uses
                ' a fixed query; any other value is appended to the query text.
                If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 0 Then
                    'Anlage Wefas
                    x.HoleDaten(ResourceStrings.LookupString(541766), True, False)
                Else
                    'Anlage613
                    x.HoleDaten(ResourceStrings.LookupString(542148) & CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value), True, False)
                End If
                persons.HoleDaten(ResourceStrings.LookupString(541976), False, False)      'Alle Personen als virtuelle Spalte
                ' DataColumnCollection.Add with only a name creates a String column, so the joined
                ' names are stored as text.
                x.Tabelle.Columns.Add(ResourceStrings.LookupString(153743))    'Virtuelle Spalte
                ' Each main row is compared with every person row, so the work grows with the
                ' product of both row counts.
                For Each row As DataRow In x.Tabelle.Rows
                    names = ""
                    For Each personRow As DataRow In persons.Tabelle.Rows
                        ' Person entries whose field is null never take part in the join.
                        If personRow.Item(ResourceStrings.LookupString(339615)) Is DBNull.Value Then Continue For
                        ' Both keys are turned into text and then into Integer, so they must hold
                        ' numeric values; a null or non-numeric key throws into the Catch.
                        If CInt(row(ResourceStrings.LookupString(543273)).ToString) = CInt(personRow(ResourceStrings.LookupString(543273)).ToString) Then
                            ' The first match sets the list; later matches are added only when
                            ' their second field is not null and the name is not yet in the text.
                            ' Example: matches A, B, A give "A", separator, "B", because the
                            ' second A is already contained. If the first match has a null name,
                            ' names stays empty and the next match is treated as the first.
                            If String.Equals(names, "") Then
                                If Not personRow(ResourceStrings.LookupString(78865)) Is DBNull.Value Then names = personRow(ResourceStrings.LookupString(78865)).ToString
                            Else
                                If Not personRow(ResourceStrings.LookupString(543262)) Is DBNull.Value Then
                                    If names.Contains(personRow(ResourceStrings.LookupString(78865)).ToString) = False Then names = names & ResourceStrings.LookupString(10201) & personRow(ResourceStrings.LookupString(78865)).ToString
                                End If
                            End If
                        End If
                    Next
                    If ueberlassung And _accessLevel = 2 Then names = names & ResourceStrings.LookupString(78636)
                    row(ResourceStrings.LookupString(153743)) = names
                Next
            End If

            ' The grid builds its columns from the table when DataSource is set, which is why the
            ' column lookups by name below come after this line.
            PagesGrid.DataSource = x.Tabelle
            CopyColumnToRowTags(0)

            HideAllColumns()
            With PagesGrid
                .Columns(ResourceStrings.LookupString(14463)).Visible = True
                .Columns(ResourceStrings.LookupString(14463)).HeaderText = ResourceStrings.LookupString(13887)
                .Columns(ResourceStrings.LookupString(14463)).DisplayIndex = 1
                .Columns(ResourceStrings.LookupString(153743)).Visible = True
                .Columns(ResourceStrings.LookupString(153743)).HeaderText = ResourceStrings.LookupString(153743)
                .Columns(ResourceStrings.LookupString(153743)).DisplayIndex = 4
                ' The generated column for this field is hidden and a check-box column bound to
                ' the same field through DataPropertyName is inserted at position 4, then shown at
                ' display index 2, so the value appears as a check box holding True or False.
                .Columns(ResourceStrings.LookupString(15127)).Visible = False
                checkColumn = New DataGridViewCheckBoxColumn
                checkColumn.TrueValue = True
                checkColumn.FalseValue = False
                checkColumn.DataPropertyName = ResourceStrings.LookupString(15127)
                checkColumn.HeaderText = ResourceStrings.LookupString(81372)
                checkColumn.Tag = ResourceStrings.LookupString(52099)
                checkColumn.Name = ResourceStrings.LookupString(81372)
                checkColumn.SortMode = DataGridViewColumnSortMode.Programmatic
                checkColumn.Visible = True
                .Columns.Insert(4, checkColumn)
                .Columns(ResourceStrings.LookupString(81372)).DisplayIndex = 2
            End With
            ' rr is True only when a status item is selected; it decides below which set of fill
            ' weights is used.
            Dim rr As Boolean = False

            If StatusComboBox.SelectedItem IsNot Nothing Then
                rr = True

                With PagesGrid
                    ' Status 0 shows one extra column and status 3 shows two with tooltips; other
                    ' values add none.
                    If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 0 Then
                        .Columns(ResourceStrings.LookupString(551740)).Visible = True
                        .Columns(ResourceStrings.LookupString(551740)).DisplayIndex = 5
                        .Columns(ResourceStrings.LookupString(551740)).HeaderText = ResourceStrings.LookupString(16143)
                    ElseIf CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 3 Then
                        .Columns(ResourceStrings.LookupString(14400)).Visible = True
                        .Columns(ResourceStrings.LookupString(14400)).HeaderText = ResourceStrings.LookupString(273763)
                        .Columns(ResourceStrings.LookupString(14400)).FillWeight = 25
                        .Columns(ResourceStrings.LookupString(14400)).ToolTipText = ResourceStrings.LookupString(273749)

                        .Columns(ResourceStrings.LookupString(14774)).Visible = True
                        .Columns(ResourceStrings.LookupString(14774)).HeaderText = ResourceStrings.LookupString(161938)
                        .Columns(ResourceStrings.LookupString(14774)).FillWeight = 12
                        .Columns(ResourceStrings.LookupString(14774)).ToolTipText = ResourceStrings.LookupString(266917)
                    End If
                End With
            End If

            ' Fill weights are relative shares of the width when the grid sizes by fill. Example
            ' for status 0: 40, 15, 40 and 11 add up to 106, so the first column gets about 38
            ' percent.
            If OverViewProcess = True Then
                If rr = True Then
                    'mit Bereich
                    PagesGrid.Columns(ResourceStrings.LookupString(14463)).FillWeight = 40
                    PagesGrid.Columns(ResourceStrings.LookupString(81372)).FillWeight = 15
                    PagesGrid.Columns(ResourceStrings.LookupString(153743)).FillWeight = 40

                    If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 0 Then
                        PagesGrid.Columns(ResourceStrings.LookupString(551740)).FillWeight = 11
                        PagesGrid.Columns(ResourceStrings.LookupString(551740)).DisplayIndex = 9
                    ElseIf CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 3 Then
                        PagesGrid.Columns(ResourceStrings.LookupString(14463)).FillWeight = 38
                        PagesGrid.Columns(ResourceStrings.LookupString(153743)).FillWeight = 38
                        PagesGrid.Columns(ResourceStrings.LookupString(14400)).FillWeight = 14
                        PagesGrid.Columns(ResourceStrings.LookupString(14774)).FillWeight = 12
                        ' The offsets 0, 1 and 2 on GetNextDisplayIndex put these three columns in
                        ' that order.
                        PagesGrid.Columns(ResourceStrings.LookupString(153743)).DisplayIndex = GetNextDisplayIndex()
                        PagesGrid.Columns(ResourceStrings.LookupString(14400)).DisplayIndex = GetNextDisplayIndex() + 1
                        PagesGrid.Columns(ResourceStrings.LookupString(14774)).DisplayIndex = GetNextDisplayIndex() + 2
                    End If
                Else
                    PagesGrid.Columns(ResourceStrings.LookupString(14463)).FillWeight = 65
                    PagesGrid.Columns(ResourceStrings.LookupString(81372)).FillWeight = 15
                    PagesGrid.Columns(ResourceStrings.LookupString(153743)).FillWeight = 45
                End If
            Else
                'ohne Bereich
                PagesGrid.Columns(ResourceStrings.LookupString(14463)).FillWeight = 110   'HL2 und HL3 koennen unterschiedlich sein
                ' Outside the overview only two weights are set; the column shown at display index
                ' 4 keeps its default weight.
                PagesGrid.Columns(ResourceStrings.LookupString(81372)).FillWeight = 15
            End If
        Catch ex As Exception
            ' Errors are reported and swallowed, so the grid can be left partly configured.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' In the overview, RadioButton1 picks between two queries and a status column is added;
    ''' otherwise a single query is used. Each row then gets a value fetched from the second
    ''' connection, and in the overview rows whose type is in the excluded set are removed.
    ''' </summary>
    Private Sub BindSummaryGrid()
        Try
            Dim x As New DBDaten(AppGlobals.FDB)
            Dim co As Integer
            Dim nodeId As Integer

            If OverViewProcess Then
                'Überblick
                If listForForms = False Then
                    SaveButton.Visible = True
                    SaveButton.Text = ResourceStrings.LookupString(384426)
                    ' The button text is replaced only when the extended panel is visible and its
                    ' check box is ticked.
                    If ExtendedOptionsPanel.Visible = True And ExtendedCheckBox.Checked = True Then SaveButton.Text = ResourceStrings.LookupString(543239)
                Else
                    SaveButton.Visible = False
                End If
                If RadioButton1.Checked Then
                    'ÜR
                    x.HoleDaten(ResourceStrings.LookupString(543240), True, False)
                Else
                    'Dokumente
                    x.HoleDaten(ResourceStrings.LookupString(543320), True, False)
                End If
                x.Tabelle.Columns.Add(ResourceStrings.LookupString(543667))   ' für neue spalte GList, enthält gelist Registerkarte
            Else
                'Nur ÜR
                x.HoleDaten(ResourceStrings.LookupString(543652), True, False)
            End If
            ' Added in every mode; the loop fills it from the secondary connection.
            x.Tabelle.Columns.Add(ResourceStrings.LookupString(324434))

            'VKNR erstellen
            Dim h As New DBDaten(AppGlobals.SecondaryConnection)
            Dim y As New DBDaten(AppGlobals.FDB)

            ' h and y are reused across iterations, each HoleDaten call refilling their Tabelle.
            For Each dr As DataRow In x.Tabelle.Rows
                If dr(ResourceStrings.LookupString(324422)) Is DBNull.Value = False Then
                    co = CInt(dr(ResourceStrings.LookupString(324422)).ToString)
                    h.HoleDaten(ResourceStrings.LookupString(543732) & co.ToString, False, False)
                    ' The first returned row is used; an empty result makes Rows(0) throw and ends
                    ' the whole bind in the Catch.
                    dr(ResourceStrings.LookupString(324434)) = h.Tabelle.Rows(0)(ResourceStrings.LookupString(323739)) 'VKNR
                End If

                If OverViewProcess = True Then
                    If dr(ResourceStrings.LookupString(322403)) Is DBNull.Value = False Then
                        nodeId = CInt(dr(ResourceStrings.LookupString(322403)).ToString)
                        ' Only rows with a non-null node id get a status text and the type checks
                        ' below.
                        dr(ResourceStrings.LookupString(543667)) = DatabaseMaintenance.GetNodeStatus(nodeId, 2)

                        'für alle anders als nur Bereich löschen
                        y.HoleDaten(ResourceStrings.LookupString(543686), True, False)
                        'befrage die Registerkarten Tabelle um die Typ Id zu holen
                        Dim tabRows() As DataRow = y.Tabelle.Select(ResourceStrings.LookupString(269868) & CInt(dr(ResourceStrings.LookupString(323715)).ToString))
                        ' Select filters y in memory by the row's key; the type id comes from the
                        ' first match, and no match throws into the Catch.
                        Dim typeId As Integer = CInt(tabRows(0)(ResourceStrings.LookupString(1777)).ToString)

                        ' The suffix is added only for primary type ids when _accessLevel is 2,
                        ' the same suffix text used in BindListGrid and BindPersonGrid.
                        If DatabaseUpdater._primaryIds.Contains(typeId) And _accessLevel = 2 Then
                            dr(ResourceStrings.LookupString(543667)) = dr(ResourceStrings.LookupString(543667)).ToString & ResourceStrings.LookupString(78636)
                        End If

                        ' Delete marks the row so the grid's default view, which shows current
                        ' rows only, no longer lists it; rows not in the excluded set stay.
                        If DatabaseUpdater._excludedIds.Contains(typeId) Then
                            'eine Registerkarte gefunden, von Typ Bereich
                            'diese Registerkarte ausblenden
                            x.Tabelle.Rows(x.Tabelle.Rows.IndexOf(dr)).Delete()
                        End If
                    End If

                End If
            Next


            ' Binding happens after all computed columns are filled, so the grid shows the
            ' finished values.
            PagesGrid.DataSource = x.Tabelle
            CopyColumnToRowTags(0)

            HideAllColumns()
            With PagesGrid
                .Columns(ResourceStrings.LookupString(323830)).Visible = True
                .Columns(ResourceStrings.LookupString(323830)).DisplayIndex = 0
                .Columns(ResourceStrings.LookupString(323830)).HeaderText = ResourceStrings.LookupString(16170)   'Regframe


                .Columns(ResourceStrings.LookupString(324434)).Visible = True
                .Columns(ResourceStrings.LookupString(324434)).DisplayIndex = 1

                .Columns(ResourceStrings.LookupString(10815)).Visible = True
                .Columns(ResourceStrings.LookupString(10815)).DisplayIndex = 2

                .Columns(ResourceStrings.LookupString(10815)).HeaderText = ResourceStrings.LookupString(543539)


                ' Four visible columns with weight 25 each share the width equally; without the
                ' overview, 34, 33 and 33 split three columns.
                If OverViewProcess = True Then
                    .Columns(ResourceStrings.LookupString(543667)).Visible = True
                    .Columns(ResourceStrings.LookupString(543667)).DisplayIndex = 3
                    .Columns(ResourceStrings.LookupString(543667)).HeaderText = ResourceStrings.LookupString(157162)

                    .Columns(ResourceStrings.LookupString(323830)).FillWeight = 25
                    .Columns(ResourceStrings.LookupString(324434)).FillWeight = 25
                    .Columns(ResourceStrings.LookupString(10815)).FillWeight = 25
                    .Columns(ResourceStrings.LookupString(543667)).FillWeight = 25
                Else
                    .Columns(ResourceStrings.LookupString(323830)).FillWeight = 34
                    .Columns(ResourceStrings.LookupString(324434)).FillWeight = 33
                    .Columns(ResourceStrings.LookupString(10815)).FillWeight = 33
                End If

            End With

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' In the overview the status and RadioButton1 shape the query, then four text columns are
    ''' filled from lookup tables or per-row queries and excluded types are dropped. Otherwise a
    ''' fixed query is used. Both paths share the same column layout with an inserted check-box
    ''' column.
    ''' </summary>
    Private Sub BindListGrid()
        Try
            Dim sql As String
            Dim selectColumn As DataGridViewCheckBoxColumn
            Dim x As New DBDaten(AppGlobals.FDB)

            If OverViewProcess Then
                ' Any nonzero status value is appended to the query text; 0 uses a separate fixed
                ' query.
                If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) <> 0 Then
                    'Anlage613 Filter
                    sql = ResourceStrings.LookupString(543534) & CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value)
                Else
                    'Anlage Wefas
                    sql = ResourceStrings.LookupString(543605)
                End If

                If RadioButton1.Checked Then
                    'ÜR
                    If sql.ToLower.Contains(ResourceStrings.LookupString(541546)) = True Then
                        sql = sql & ResourceStrings.LookupString(542851)
                    Else
                        sql = sql & ResourceStrings.LookupString(542975)
                    End If
                End If
                x.HoleDaten(sql, True, False)

                ' Each added column is set to "" first, so rows without a match show an empty cell
                ' rather than null.
                x.Tabelle.Columns.Add(ResourceStrings.LookupString(135770))
                Dim ub As New DBDaten(AppGlobals.FDB)

                ub.HoleDaten(ResourceStrings.LookupString(142617), True, False)
                For Each dr As DataRow In x.Tabelle.Rows
                    'Tab
                    dr(ResourceStrings.LookupString(135770)) = ""
                    If Not dr(ResourceStrings.LookupString(135745)) Is DBNull.Value Then
                        Dim dr2() As DataRow = ub.Tabelle.Select(ResourceStrings.LookupString(273696) & dr(ResourceStrings.LookupString(135745)).ToString)
                        ' Only exactly one match fills the name; zero or several matches leave the
                        ' cell empty.
                        If dr2.Count = 1 Then
                            dr(ResourceStrings.LookupString(135770)) = DatabaseMaintenance.FormatPersonName(CInt(dr2(0)(ResourceStrings.LookupString(102503)).ToString), True)
                        End If
                    End If
                Next

                'Haupttätigkeit
                x.Tabelle.Columns.Add(ResourceStrings.LookupString(12573))
                ' Same pattern as above: one lookup table loaded once, then an in-memory Select
                ' for each row.
                Dim ht As New DBDaten(AppGlobals.FDB)
                ht.HoleDaten(ResourceStrings.LookupString(53439), True, False)
                For Each dr As DataRow In x.Tabelle.Rows
                    dr(ResourceStrings.LookupString(12573)) = ""
                    If Not dr(ResourceStrings.LookupString(54450)) Is DBNull.Value Then
                        Dim dr2() As DataRow = ht.Tabelle.Select(ResourceStrings.LookupString(542953) & dr(ResourceStrings.LookupString(54450)).ToString)
                        If dr2.Count = 1 Then
                            dr(ResourceStrings.LookupString(12573)) = dr2(0)(ResourceStrings.LookupString(12567))
                        End If
                    End If
                Next

                'Abteilung
                x.Tabelle.Columns.Add(ResourceStrings.LookupString(80154))
                ' Same pattern again with a third lookup table.
                Dim abt As New DBDaten(AppGlobals.FDB)
                abt.HoleDaten(ResourceStrings.LookupString(135886), True, False)
                For Each dr As DataRow In x.Tabelle.Rows
                    dr(ResourceStrings.LookupString(80154)) = ""
                    If Not dr(ResourceStrings.LookupString(135755)) Is DBNull.Value Then
                        Dim dr2() As DataRow = abt.Tabelle.Select(ResourceStrings.LookupString(542941) & dr(ResourceStrings.LookupString(135755)).ToString)
                        If dr2.Count = 1 Then
                            dr(ResourceStrings.LookupString(80154)) = dr2(0)(ResourceStrings.LookupString(365597))
                        End If
                    End If
                Next

                'BU raussuchen
                x.Tabelle.Columns.Add(ResourceStrings.LookupString(53167))
                Dim buData As New DBDaten(AppGlobals.FDB)
                ' Rows to remove are collected and deleted after the loop, so the table's rows are
                ' not changed while For Each runs over them.
                Dim rowsToDelete As New List(Of DataRow)
                For Each dr As DataRow In x.Tabelle.Rows
                    If dr(ResourceStrings.LookupString(1777)) Is DBNull.Value Then
                        dr(ResourceStrings.LookupString(53167)) = ""
                    Else
                        ' An excluded row is only marked here; its per-row query below still runs.
                        If DatabaseUpdater._excludedIds.Contains(CType(dr(ResourceStrings.LookupString(1777)).ToString, Integer)) Then
                            rowsToDelete.Add(dr)
                        End If
                        ' One query per row; an empty result makes Rows(0) throw and ends in the
                        ' Catch.
                        buData.HoleDaten(ResourceStrings.LookupString(171073) & CInt(dr(ResourceStrings.LookupString(1777)).ToString), True, False)   'Or das alte wegen gelöschten UR
                        dr(ResourceStrings.LookupString(53167)) = buData.Tabelle.Rows(0)(ResourceStrings.LookupString(1783))
                        ' Unlike BindSummaryGrid, the suffix is added for every primary type id
                        ' without checking _accessLevel.
                        If DatabaseUpdater._primaryIds.Contains(CType(dr(ResourceStrings.LookupString(1777)).ToString, Integer)) Then
                            dr(ResourceStrings.LookupString(53167)) = dr(ResourceStrings.LookupString(53167)).ToString & ResourceStrings.LookupString(78636)
                        End If
                    End If
                Next
                ' Delete marks each collected row so the bound view no longer shows it.
                For Each rowToDelete As DataRow In rowsToDelete
                    x.Tabelle.Rows(x.Tabelle.Rows.IndexOf(rowToDelete)).Delete()   'bereich klasse
                Next

                If listForForms = False Then
                    SaveButton.Visible = True
                    SaveButton.Text = ResourceStrings.LookupString(384426)
                    If ExtendedOptionsPanel.Visible = True And ExtendedCheckBox.Checked = True Then SaveButton.Text = ResourceStrings.LookupString(543239)

                    ' MultiSelect follows Mehrerewaehlen only when listForForms is False;
                    ' otherwise the grid keeps its current setting.
                    If Mehrerewaehlen = False Then
                        PagesGrid.MultiSelect = False
                    Else
                        PagesGrid.MultiSelect = True
                    End If
                End If
            Else
                ' Outside the overview a 1 is appended to the query text and then a fixed ending,
                ' with no lookups or removals.
                sql = ResourceStrings.LookupString(542927) & 1   'Holt nur alle Personen die nicht gelöscht sind
                sql = sql & ResourceStrings.LookupString(542742)
                x.HoleDaten(sql, True, False)
            End If


            PagesGrid.DataSource = x.Tabelle
            CopyColumnToRowTags(0)

            HideAllColumns()

            With PagesGrid
                .Columns(ResourceStrings.LookupString(53036)).Visible = True
                .Columns(ResourceStrings.LookupString(53036)).HeaderText = ResourceStrings.LookupString(15947)
                .Columns(ResourceStrings.LookupString(53036)).FillWeight = 56

                .Columns(ResourceStrings.LookupString(80109)).Visible = True
                .Columns(ResourceStrings.LookupString(80109)).HeaderText = ResourceStrings.LookupString(33352)
                .Columns(ResourceStrings.LookupString(80109)).FillWeight = 20

                selectColumn = New DataGridViewCheckBoxColumn
                ' The check-box values are looked-up texts, so the bound field must hold exactly
                ' those texts for the box to show as ticked or not.
                selectColumn.TrueValue = ResourceStrings.LookupString(23764)
                selectColumn.FalseValue = ResourceStrings.LookupString(29313)
                selectColumn.DataPropertyName = ResourceStrings.LookupString(79913)    'SELECTED
                selectColumn.Name = ResourceStrings.LookupString(263522)
                selectColumn.HeaderText = ResourceStrings.LookupString(332097)
                selectColumn.Tag = ResourceStrings.LookupString(52099)
                selectColumn.Width = 10
                selectColumn.Visible = True
                selectColumn.SortMode = DataGridViewColumnSortMode.Programmatic
                ' Insert at 8 puts the new column at index 8, so Columns(8) on the next line
                ' refers to it.
                .Columns.Insert(8, selectColumn)   'wegen Update von Version 4 auf Version 5
                .Columns(8).FillWeight = 13

                ' Status columns depend on the combo box being visible rather than on the overview
                ' flag, and use the same status values 0 and 3 as BindPersonGrid.
                If StatusComboBox.Visible = True Then   '   Bereich
                    If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 0 Then
                        .Columns(ResourceStrings.LookupString(551740)).Visible = True
                        .Columns(ResourceStrings.LookupString(551740)).HeaderText = ResourceStrings.LookupString(16143)
                        .Columns(ResourceStrings.LookupString(551740)).FillWeight = 12
                        .Columns(ResourceStrings.LookupString(551740)).DisplayIndex = 21
                    ElseIf CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 3 Then
                        .Columns(ResourceStrings.LookupString(14400)).Visible = True
                        .Columns(ResourceStrings.LookupString(14400)).HeaderText = ResourceStrings.LookupString(273763)
                        .Columns(ResourceStrings.LookupString(14400)).FillWeight = 25
                        .Columns(ResourceStrings.LookupString(14400)).ToolTipText = ResourceStrings.LookupString(273749)

                        .Columns(ResourceStrings.LookupString(14774)).Visible = True
                        .Columns(ResourceStrings.LookupString(14774)).HeaderText = ResourceStrings.LookupString(161938)
                        .Columns(ResourceStrings.LookupString(14774)).FillWeight = 12
                        .Columns(ResourceStrings.LookupString(14774)).ToolTipText = ResourceStrings.LookupString(266917)
                    End If
                End If
            End With

            ' This column is filled only in the overview, so it is shown only there and only when
            ' RadioButton1 is not checked.
            If OverViewProcess = True And RadioButton1.Checked = False Then
                'UB dazu wenn Überblick ausgewält wurde
                PagesGrid.Columns(ResourceStrings.LookupString(53167)).Visible = True
                PagesGrid.Columns(ResourceStrings.LookupString(53167)).FillWeight = 35
                PagesGrid.Columns(ResourceStrings.LookupString(53167)).HeaderText = ResourceStrings.LookupString(157162)
            End If
        Catch ex As Exception
            ' As in the other routines, the error is reported and the grid stays as far as it was
            ' set up.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
End Class
