' Fills the main grid dgvMain with one of three record lists, each loaded through DBDaten with
' query text built from ResourceStrings lookups and the value of the item selected in ComboBoxOne.
' All three follow the same path. When GridViewType is singleObject, the selected tree nodes' Tags
' go straight into the query. Otherwise every record for the combo value is fetched, and rows
' whose ID is not among the selected nodes' descendant IDs are marked Deleted. Rows whose IDs are
' in DatabaseUpdater._excludedIds are then dropped, and in allObjects mode rows whose IDs are in
' _primaryIds get a marker. buildTableMitarbeiter and buildTableNachunternehmer fold rows that
' share a key into one, while buildTableArbeitsmittel adds computed columns and a status icon per
' row; each then binds the result, calls buildTableHead and sets visibility, captions, widths and
' order of named columns, so those columns must exist in the loaded table.
Imports combit.ListLabel26
Imports System.Data.SqlClient
Imports lorreVel
Imports System.Security.AccessControl
Imports System.Runtime.InteropServices

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the grid for the first list type: it filters rows by the tree selection, removes
    ''' excluded IDs, merges rows sharing the value in column 81017 into a fresh table dtb, and
    ''' binds that copy. Because only the merged copy is bound, rows marked Deleted in su.Tabelle
    ''' never reach the grid.
    ''' </summary>
    Sub buildTableMitarbeiter()
        Dim su As New DBDaten(AppGlobals.FDB)

        ' Select Case on a Boolean: the True branch runs only for singleObject, and the False
        ' branch runs for every other GridViewType value.
        Select Case GridViewType = enumGridViewType.singleObject
            Case True
                'Kategorien durchlaufen (bei mehreren Kategorien wird die Liste gekürzt)
                Dim strCategories As String = ResourceStrings.LookupString(60405)
                ' Appends each selected node's Tag followed by lookup 19217, building an ID list
                ' that sits between the prefix and suffix lookups.
                For Each kn As TreeNode In LISelKnoten
                    strCategories &= kn.Tag.ToString & ResourceStrings.LookupString(19217)
                Next
                ' Cuts one character off the end to drop what the loop appended after the last
                ' Tag; if LISelKnoten is empty, it trims the prefix's own last character instead.
                strCategories = strCategories.Substring(0, strCategories.Length - 1)
                strCategories &= ResourceStrings.LookupString(54824)

                ' The query is fragment, ID list, fragment, then the combo item's Value as an
                ' Integer; CInt throws if Value is not numeric.
                su.HoleDaten(ResourceStrings.LookupString(274178) & strCategories & ResourceStrings.LookupString(273465) & CInt(CType(ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value), True, False)
            Case False
                ' Fetches every record for the combo value without restricting by tree selection;
                ' the restriction is applied afterwards in memory.
                Dim strCategories As String = ResourceStrings.LookupString(273439) & CInt(CType(ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value)
                su.HoleDaten(strCategories, True, False)

                'Kategorien durchlaufen (bei mehreren Kategorien wird die Liste gekürzt)
                Dim lisIDsAlleAbzufragenden As New List(Of String)
                Dim lisOwnerIDs As New List(Of String)
                For Each kn As TreeNode In LISelKnoten
                    ' Collects the descendant IDs reported for each selected node into one
                    ' distinct list; the Contains check skips IDs already seen when selected
                    ' subtrees overlap.
                    TreeView_GetAllChildIDs(kn.Tag.ToString, lisOwnerIDs)
                    For Each strOwnerID As String In lisOwnerIDs
                        If lisIDsAlleAbzufragenden.Contains(strOwnerID) = False Then lisIDsAlleAbzufragenden.Add(strOwnerID)
                    Next
                Next
                Dim idxMaID As Integer = su.Tabelle.Columns.IndexOf(ResourceStrings.LookupString(273717))
                ' Walks the rows backwards and marks a row Deleted when its column 273717 value is
                ' not among the collected IDs. The comparison uses the string form, so a row value
                ' "12" matches only the ID string "12".
                For i As Integer = su.AnzahlZeilen - 1 To 0 Step -1
                    Dim strMaID As String = su.Tabelle.Rows(i).Item(idxMaID).ToString
                    If lisIDsAlleAbzufragenden.Contains(strMaID) = False Then su.Tabelle.Rows(i).Delete()
                Next
        End Select


        'Übereinstimmende ID entfernen
        For i = 0 To su.Tabelle.Rows.Count - 1
            ' Skips rows already marked Deleted by the tree filter, since reading Item of a
            ' Deleted row throws.
            If su.Tabelle.Rows(i).RowState <> DataRowState.Deleted Then
                ' CInt of the text in column 273717 throws if that column holds a non-numeric or
                ' null value; a match in _excludedIds marks the row Deleted.
                If DatabaseUpdater._excludedIds.Contains(CInt(su.Tabelle.Rows(i).Item(ResourceStrings.LookupString(273717)).ToString)) = True Then su.Tabelle.Rows(i).Delete()
                ' Re-checks the state because the line above may just have deleted this row.
                If su.Tabelle.Rows(i).RowState <> DataRowState.Deleted Then
                    ' IDs found in _primaryIds get suffix 78636 appended to column 273722, but
                    ' only when the grid lists all objects.
                    If DatabaseUpdater._primaryIds.Contains(CInt(su.Tabelle.Rows(i).Item(ResourceStrings.LookupString(273717)).ToString)) = True Then
                        If GridViewType = enumGridViewType.allObjects Then
                            su.Tabelle.Rows(i).Item(ResourceStrings.LookupString(273722)) = su.Tabelle.Rows(i).Item(ResourceStrings.LookupString(273722)).ToString & ResourceStrings.LookupString(78636)
                        End If
                    End If
                End If
            End If
        Next
        Dim icnt As Integer = su.Tabelle.Columns.Count


        '--------------------------------------------------------------------------------------------------------
        'Prüfen ob identische ID vorhanden und wenn ja DTs aller Objekte auf Eintrag 1 zusammenfassen
        '--------------------------------------------------------------------------------------------------------
        Dim dtb As DataTable = su.Tabelle.Clone
        ' Copies every surviving row into dtb, keyed by column 81017: the first row with a key is
        ' copied whole, and later ones only contribute their 273722 text.
        For i = 0 To su.Tabelle.Rows.Count - 1
            If su.Tabelle.Rows(i).RowState <> DataRowState.Deleted Then
                'Teilnehmer ID
                Dim strZ As String = su.Tabelle.Rows(i).Item(ResourceStrings.LookupString(81017)).ToString
                ' Looks for an existing dtb row using filter fragment 273696 followed by the key.
                ' The key is inserted unquoted, so it must be valid in a DataTable filter
                ' expression as written.
                Dim dra() As DataRow = dtb.Select(ResourceStrings.LookupString(273696) & strZ)

                ' Example: two rows with the same key whose 273722 values are A, then B, end up as
                ' one row whose 273722 reads B, joiner 10201, then A, because each later value is
                ' put in front of the stored one. All other columns keep the first row's values.
                If dra.Count = 0 Then
                    'Teilnehmer mit dieser ID ist neu
                    Dim dr As DataRow = dtb.NewRow
                    For j = 0 To su.Tabelle.Columns.Count - 1
                        ' Copies by column position, which works because dtb was cloned from
                        ' su.Tabelle and has the same column order.
                        dr.Item(j) = su.Tabelle.Rows(i).Item(j)
                    Next
                    dtb.Rows.Add(dr)
                Else
                    '-----------------------------------------------------------------------------------------------------
                    'Info zu anderem Objekt anhängen 
                    '-----------------------------------------------------------------------------------------------------
                    dra(0).Item(ResourceStrings.LookupString(273722)) = su.Tabelle.Rows(i).Item(ResourceStrings.LookupString(273722)).ToString & ResourceStrings.LookupString(10201) & dra(0).Item(ResourceStrings.LookupString(273722)).ToString
                End If
            End If
        Next

        With dgvMain
            ' Binding first creates the grid columns from dtb so they can be addressed by name
            ' below. The settings that follow run after buildTableHead, so they take precedence
            ' over anything it sets for the same columns.
            .DataSource = dtb
            icnt = dgvMain.ColumnCount
            buildTableHead()

            ' Each block makes one column visible and sets its caption and relative FillWeight;
            ' the weights are shares of the fill width, not pixels.
            .Columns(ResourceStrings.LookupString(12576)).Visible = True
            .Columns(ResourceStrings.LookupString(12576)).HeaderText = ResourceStrings.LookupString(12576)
            .Columns(ResourceStrings.LookupString(12576)).FillWeight = 40

            .Columns(ResourceStrings.LookupString(12600)).Visible = True
            .Columns(ResourceStrings.LookupString(12600)).HeaderText = ResourceStrings.LookupString(12600)
            .Columns(ResourceStrings.LookupString(12600)).FillWeight = 30

            .Columns(ResourceStrings.LookupString(49656)).Visible = True
            .Columns(ResourceStrings.LookupString(49656)).HeaderText = ResourceStrings.LookupString(273686)
            .Columns(ResourceStrings.LookupString(49656)).FillWeight = 22

            .Columns(ResourceStrings.LookupString(273692)).Visible = True
            .Columns(ResourceStrings.LookupString(273692)).HeaderText = ResourceStrings.LookupString(273667)
            .Columns(ResourceStrings.LookupString(273692)).FillWeight = 22

            .Columns(ResourceStrings.LookupString(273676)).Visible = True
            .Columns(ResourceStrings.LookupString(273676)).HeaderText = ResourceStrings.LookupString(273789)
            .Columns(ResourceStrings.LookupString(273676)).FillWeight = 22

            ' Column 273722, which carries the merged text, is only shown when all objects are
            ' listed.
            If GridViewType = enumGridViewType.allObjects Then
                .Columns(ResourceStrings.LookupString(273722)).Visible = True
                .Columns(ResourceStrings.LookupString(273722)).HeaderText = ResourceStrings.LookupString(53167)
                .Columns(ResourceStrings.LookupString(273722)).FillWeight = 40
            End If


            ' When the combo item's value is 3, two of the columns shown above are hidden again,
            ' and three columns are moved to the end and shown with their own captions, widths and
            ' tooltips.
            Select Case CInt(CType(ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value)
                Case 3
                    .Columns(ResourceStrings.LookupString(273692)).Visible = False
                    .Columns(ResourceStrings.LookupString(273676)).Visible = False

                    ' Assigns last-but-two, last-but-one and last display positions in that order,
                    ' so with 20 columns 273722, 14400 and 14774 land at 17, 18 and 19. Setting
                    ' DisplayIndex shifts the other columns to make room.
                    .Columns(ResourceStrings.LookupString(273722)).DisplayIndex = dgvMain.Columns.Count - 3
                    .Columns(ResourceStrings.LookupString(14400)).DisplayIndex = dgvMain.Columns.Count - 2
                    .Columns(ResourceStrings.LookupString(14774)).DisplayIndex = dgvMain.Columns.Count - 1
                    .Columns(ResourceStrings.LookupString(14400)).Visible = True
                    .Columns(ResourceStrings.LookupString(14400)).HeaderText = ResourceStrings.LookupString(273763)
                    .Columns(ResourceStrings.LookupString(14400)).FillWeight = 20
                    .Columns(ResourceStrings.LookupString(14400)).ToolTipText = ResourceStrings.LookupString(273749) 'Fachkraft für Arbeitssicherheit / Sicherheitsbeauftragter
                    .Columns(ResourceStrings.LookupString(14774)).Visible = True
                    .Columns(ResourceStrings.LookupString(14774)).HeaderText = ResourceStrings.LookupString(161938)
                    .Columns(ResourceStrings.LookupString(14774)).FillWeight = 17
                    .Columns(ResourceStrings.LookupString(14774)).ToolTipText = ResourceStrings.LookupString(266917)
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Builds the grid for the second list type with the same selection filter, exclusion and merge
    ''' steps as buildTableMitarbeiter, but with its own query fragments, merge key column 85257 and
    ''' column layout.
    ''' </summary>
    Sub buildTableNachunternehmer()
        Dim su As New DBDaten(AppGlobals.FDB)

        Select Case GridViewType = enumGridViewType.singleObject
            Case True
                'Kategorien durchlaufen (bei mehreren Kategorien wird die Liste gekürzt)
                Dim strCategories As String = ResourceStrings.LookupString(60405)
                For Each kn As TreeNode In LISelKnoten
                    strCategories &= kn.Tag.ToString & ResourceStrings.LookupString(19217)
                Next
                strCategories = strCategories.Substring(0, strCategories.Length - 1)
                strCategories &= ResourceStrings.LookupString(54824)

                ' Same shape as the first method's query: prefix, ID list, fragment, then the
                ' combo value.
                su.HoleDaten(ResourceStrings.LookupString(266996) & strCategories & ResourceStrings.LookupString(267161) & CInt(CType(ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value), True, False)
            Case False
                Dim strCategories As String = ResourceStrings.LookupString(267257) & CInt(CType(ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value)
                su.HoleDaten(strCategories, True, False)

                '-----------------------------------------------------------------------------------------------------
                'Filtern der angezeigten Datensätze, wenn die letzte Unterkategorie ausgewählt ist und dann zusätzlich:
                '-----------------------------------------------------------------------------------------------------
                'Kategorien durchlaufen (bei mehreren Kategorien wird die Liste gekürzt)
                Dim lisIDsAlleAbzufragenden As New List(Of String)
                Dim lisOwnerIDs As New List(Of String)
                For Each kn As TreeNode In LISelKnoten
                    TreeView_GetAllChildIDs(kn.Tag.ToString, lisOwnerIDs)
                    For Each strOwnerID As String In lisOwnerIDs
                        If lisIDsAlleAbzufragenden.Contains(strOwnerID) = False Then lisIDsAlleAbzufragenden.Add(strOwnerID)
                    Next
                Next
                ' Rows are still filtered on column 273717 here, even though this list merges on
                ' column 85257 below.
                Dim idxMaID As Integer = su.Tabelle.Columns.IndexOf(ResourceStrings.LookupString(273717))
                For i As Integer = su.AnzahlZeilen - 1 To 0 Step -1
                    Dim strMaID As String = su.Tabelle.Rows(i).Item(idxMaID).ToString
                    If lisIDsAlleAbzufragenden.Contains(strMaID) = False Then su.Tabelle.Rows(i).Delete()
                Next
        End Select


        'Übereinstimmende ID entfernen
        For i = 0 To su.Tabelle.Rows.Count - 1
            If su.Tabelle.Rows(i).RowState <> DataRowState.Deleted Then
                If DatabaseUpdater._excludedIds.Contains(CInt(su.Tabelle.Rows(i).Item(ResourceStrings.LookupString(273717)).ToString)) = True Then su.Tabelle.Rows(i).Delete()
                If su.Tabelle.Rows(i).RowState <> DataRowState.Deleted Then
                    If DatabaseUpdater._primaryIds.Contains(CInt(su.Tabelle.Rows(i).Item(ResourceStrings.LookupString(273717)).ToString)) = True Then
                        If GridViewType = enumGridViewType.allObjects Then
                            su.Tabelle.Rows(i).Item(ResourceStrings.LookupString(273722)) = su.Tabelle.Rows(i).Item(ResourceStrings.LookupString(273722)).ToString & ResourceStrings.LookupString(78636)
                        End If
                    End If
                End If
            End If
        Next


        '--------------------------------------------------------------------------------------------------------
        'Prüfen ob identische ID vorhanden und wenn ja DTs aller Objekte auf Eintrag 1 zusammenfassen
        '--------------------------------------------------------------------------------------------------------
        Dim dtb As DataTable = su.Tabelle.Clone
        For i = 0 To su.Tabelle.Rows.Count - 1
            If su.Tabelle.Rows(i).RowState <> DataRowState.Deleted Then
                'Firmen ID
                Dim strZ As String = su.Tabelle.Rows(i).Item(ResourceStrings.LookupString(85257)).ToString
                ' Merge lookup on the key column; as in the first method, a later row's 273722
                ' text is put in front of the stored one.
                Dim dra() As DataRow = dtb.Select(ResourceStrings.LookupString(227863) & strZ)

                If dra.Count = 0 Then
                    'Firma mit dieser ID ist neu
                    Dim dr As DataRow = dtb.NewRow
                    For j = 0 To su.Tabelle.Columns.Count - 1
                        dr.Item(j) = su.Tabelle.Rows(i).Item(j)
                    Next
                    dtb.Rows.Add(dr)
                Else
                    'Info zu anderem Objekt anhängen 
                    dra(0).Item(ResourceStrings.LookupString(273722)) = su.Tabelle.Rows(i).Item(ResourceStrings.LookupString(273722)).ToString & ResourceStrings.LookupString(10201) & dra(0).Item(ResourceStrings.LookupString(273722)).ToString
                End If
            End If
        Next


        With dgvMain
            .DataSource = dtb
            buildTableHead()

            .Columns(ResourceStrings.LookupString(13887)).Visible = True
            .Columns(ResourceStrings.LookupString(13887)).HeaderText = ResourceStrings.LookupString(13887)
            .Columns(ResourceStrings.LookupString(13887)).FillWeight = 40

            .Columns(ResourceStrings.LookupString(43215)).Visible = True
            .Columns(ResourceStrings.LookupString(43215)).HeaderText = ResourceStrings.LookupString(266377) 'Ansprechpartner
            .Columns(ResourceStrings.LookupString(43215)).FillWeight = 25

            .Columns(ResourceStrings.LookupString(43063)).Visible = True
            .Columns(ResourceStrings.LookupString(43063)).HeaderText = ResourceStrings.LookupString(43063)
            .Columns(ResourceStrings.LookupString(43063)).FillWeight = 10

            .Columns(ResourceStrings.LookupString(59804)).Visible = True
            .Columns(ResourceStrings.LookupString(59804)).HeaderText = ResourceStrings.LookupString(59804)
            .Columns(ResourceStrings.LookupString(59804)).FillWeight = 25

            If GridViewType = enumGridViewType.allObjects Then
                .Columns(ResourceStrings.LookupString(273722)).Visible = True
                .Columns(ResourceStrings.LookupString(273722)).HeaderText = ResourceStrings.LookupString(53167)
                .Columns(ResourceStrings.LookupString(273722)).FillWeight = 20
            End If

            ' Value 3 shows two more columns, and then 273722 is placed relative to the number of
            ' visible columns.
            Select Case CInt(CType(ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value)
                Case 3
                    .Columns(ResourceStrings.LookupString(14400)).Visible = True
                    .Columns(ResourceStrings.LookupString(14400)).HeaderText = ResourceStrings.LookupString(273763)
                    .Columns(ResourceStrings.LookupString(14400)).FillWeight = 18
                    .Columns(ResourceStrings.LookupString(14400)).ToolTipText = ResourceStrings.LookupString(273749) 'Fachkraft für Arbeitssicherheit / Sicherheitsbeauftragter
                    .Columns(ResourceStrings.LookupString(14774)).Visible = True
                    .Columns(ResourceStrings.LookupString(14774)).HeaderText = ResourceStrings.LookupString(161938)
                    .Columns(ResourceStrings.LookupString(14774)).FillWeight = 12
                    .Columns(ResourceStrings.LookupString(14774)).ToolTipText = ResourceStrings.LookupString(266917)
                    ' CountVisibleColumns already includes the two columns just shown, so with 8
                    ' visible columns, column 273722 gets display index 6.
                    .Columns(ResourceStrings.LookupString(273722)).DisplayIndex = CountVisibleColumns() - 2
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Counts the visible columns of dgvMain; any exception ends the count early, and the number
    ''' reached so far is returned.
    ''' </summary>
    Private Function CountVisibleColumns() As Integer
        Dim r As Integer = 0
        Try
            For Each o As DataGridViewColumn In dgvMain.Columns
                If o.Visible = True Then r += 1
            Next
        Catch ex As Exception
        End Try
        Return r
    End Function

    ''' <summary>
    ''' Builds the grid for the third list type. After the usual filtering it adds a text column
    ''' from a second table and a status and a date per row computed from two further queries. It
    ''' then binds adr.Tabelle directly and adds an unbound image column whose icon and tooltip
    ''' follow the status.
    ''' </summary>
    Sub buildTableArbeitsmittel()
        ' Removes every column, including the image column added at the end of this method.
        ' Columns added by hand stay in the grid when DataSource changes, so without this each
        ' rebuild would add another column with the same name.
        While dgvMain.Columns.Count > 0
            dgvMain.Columns.RemoveAt(0)
        End While
        dgvMain.DataSource = Nothing
        Dim adr As New DBDaten(AppGlobals.FDB)

        Select Case GridViewType = enumGridViewType.singleObject
            Case True
                Dim strCategories As String = ResourceStrings.LookupString(60405)
                For Each kn As TreeNode In LISelKnoten
                    strCategories &= kn.Tag.ToString & ResourceStrings.LookupString(19217)
                Next
                strCategories = strCategories.Substring(0, strCategories.Length - 1)
                strCategories &= ResourceStrings.LookupString(54824)

                Dim strsql As String = ResourceStrings.LookupString(266481) & strCategories & ResourceStrings.LookupString(266657) & CInt(CType(ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value)
                adr.HoleDaten(strsql, True, False)
            Case False

                ' Fetches all records for the combo value; the tree selection is applied in memory
                ' below, as in the other two methods.
                Dim strCategories As String = ResourceStrings.LookupString(266640) & CInt(CType(ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value)
                adr.HoleDaten(strCategories, True, False)

                '-----------------------------------------------------------------------------------------------------
                'Filtern der angezeigten Datensätze, wenn die letzte Unterkategorie ausgewählt ist und dann zusätzlich:
                '-----------------------------------------------------------------------------------------------------
                'Kategorien durchlaufen (bei mehreren Kategorien wird die Liste gekürzt)
                Dim lisIDsAlleAbzufragenden As New List(Of String)
                Dim lisOwnerIDs As New List(Of String)
                For Each kn As TreeNode In LISelKnoten
                    TreeView_GetAllChildIDs(kn.Tag.ToString, lisOwnerIDs)
                    For Each strOwnerID As String In lisOwnerIDs
                        If lisIDsAlleAbzufragenden.Contains(strOwnerID) = False Then lisIDsAlleAbzufragenden.Add(strOwnerID)
                    Next
                Next
                Dim idxMaID As Integer = adr.Tabelle.Columns.IndexOf(ResourceStrings.LookupString(273717))
                For i As Integer = adr.AnzahlZeilen - 1 To 0 Step -1
                    Dim strMaID As String = adr.Tabelle.Rows(i).Item(idxMaID).ToString
                    If lisIDsAlleAbzufragenden.Contains(strMaID) = False Then adr.Tabelle.Rows(i).Delete()
                Next
        End Select

        'Übereinstimmende ID entfernen
        For i = 0 To adr.Tabelle.Rows.Count - 1
            If adr.Tabelle.Rows(i).RowState <> DataRowState.Deleted Then
                If DatabaseUpdater._excludedIds.Contains(CInt(adr.Tabelle.Rows(i).Item(ResourceStrings.LookupString(273717)).ToString)) = True Then adr.Tabelle.Rows(i).Delete()
                If adr.Tabelle.Rows(i).RowState <> DataRowState.Deleted Then
                    If DatabaseUpdater._primaryIds.Contains(CInt(adr.Tabelle.Rows(i).Item(ResourceStrings.LookupString(273717)).ToString)) = True Then
                        If GridViewType = enumGridViewType.allObjects Then
                            adr.Tabelle.Rows(i).Item(ResourceStrings.LookupString(273722)) = adr.Tabelle.Rows(i).Item(ResourceStrings.LookupString(273722)).ToString & ResourceStrings.LookupString(78636)
                        End If
                    End If
                End If
            End If
        Next

        ' Adds a text column to the loaded table; it is filled below only for rows whose column
        ' 14053 is not null.
        adr.Tabelle.Columns.Add(ResourceStrings.LookupString(153059)) 'Lehrgang
        Dim adrs As New DBDaten(AppGlobals.FDB)
        ' Loads the second table once for all rows, so each match is found in memory with Select
        ' instead of by a query per row.
        adrs.HoleDaten(ResourceStrings.LookupString(142617), True, False)

        For Each dr As DataRow In adr.Tabelle.Rows
            If dr.RowState <> DataRowState.Deleted Then
                If dr(ResourceStrings.LookupString(14053)) Is DBNull.Value = False Then
                    ' Selects matching rows by placing the row's 14053 value after filter fragment
                    ' 227873.
                    Dim dra() As DataRow = adrs.Tabelle.Select(ResourceStrings.LookupString(227873) & dr(ResourceStrings.LookupString(14053)).ToString)
                    If dra.Count > 0 Then
                        ' Each match overwrites the cell, so with several matches the last one
                        ' returned by Select wins; the value is the 12600 text, joiner 29325, then
                        ' the 12576 text.
                        For Each dts As DataRow In dra
                            dr(ResourceStrings.LookupString(153059)) = dts.Item(ResourceStrings.LookupString(12600)).ToString & ResourceStrings.LookupString(29325) & dts.Item(ResourceStrings.LookupString(12576)).ToString
                        Next
                    End If
                End If
            End If
        Next

        'Prüfsumme Datum und Höchstes Datum ergänzen
        '-----------------------------------------------------------------------------------------------
        Dim adrh As New DBDaten(AppGlobals.FDB)
        Dim strH As String = "" 'Hälfte
        Dim strHD As String = "" 'Höchster Wert
        Dim strHDe As String
        Dim strg As String

        ' Adds the status text column and a Date-typed column. The typed column holds real Date
        ' values, so the grid sorts it chronologically and the comparison with Today below works
        ' on dates.
        adr.Tabelle.Columns.Add(ResourceStrings.LookupString(135918)) 'Status
        adr.Tabelle.Columns.Add(ResourceStrings.LookupString(266565), GetType(Date)) 'Höchstes Datum
        ' For each row still present, two queries run through the same adrh instance, each
        ' replacing the previous result, so values must be read before the next HoleDaten call.
        For Each dr As DataRow In adr.Tabelle.Rows


            If dr.RowState <> DataRowState.Deleted Then
                strH = ""

                'Noch nicht geprüfte abfragen
                strg = ResourceStrings.LookupString(267959) & dr(ResourceStrings.LookupString(49221)).ToString & ResourceStrings.LookupString(267826) & DocumentTools.FormatDate(Now) & ResourceStrings.LookupString(267806)

                ' The first query combines the row's 49221 value with today's date formatted by
                ' DocumentTools.FormatDate; only its first result row is read.
                adrh.HoleDaten(strg, True, False)

                ' strHD and strg are reset for every row, so an empty first result leaves both
                ' empty rather than carrying over the previous row's values.
                strHD = ""
                strg = ""
                If adrh.AnzahlZeilen > 0 Then
                    ' The date is turned into a short date string here and parsed back with CDate
                    ' further down, so both conversions use the current culture.
                    strHD = (CDate(adrh.Tabelle.Rows(0).Item(ResourceStrings.LookupString(65249)).ToString)).ToShortDateString
                    strg = adrh.Tabelle.Rows(0).Item(ResourceStrings.LookupString(267877)).ToString
                    ' A 267877 value equal to lookup 23764 is stored as lookup 24384; any other
                    ' value is kept as it is.
                    If strg = ResourceStrings.LookupString(23764) Then
                        strg = ResourceStrings.LookupString(24384)
                    End If
                End If

                'reine Suche nach Immer fälligen Maßnahmen
                strHDe = ResourceStrings.LookupString(267959) & dr(ResourceStrings.LookupString(49221)).ToString & ResourceStrings.LookupString(267885) & DocumentTools.FormatDate(Now) & ResourceStrings.LookupString(267849) & DocumentTools.FormatDate(Now) & ResourceStrings.LookupString(268201)
                ' The second query always runs, but its result is used only when strg now equals
                ' lookup 24384, which happens when the first query returned either 23764 or 24384.
                adrh.HoleDaten(strHDe, True, False)
                If adrh.AnzahlZeilen > 0 Then
                    ' In that case, its first row replaces the date and sets strg to 24384 if its
                    ' 267877 value is 23764, and to 23764 otherwise. For example, a first result
                    ' of 23764 and a second result of 29313 end with strg = 23764.
                    If strg = ResourceStrings.LookupString(24384) Then
                        strHD = (CDate(adrh.Tabelle.Rows(0).Item(ResourceStrings.LookupString(65249)).ToString)).ToShortDateString
                        If adrh.Tabelle.Rows(0).Item(ResourceStrings.LookupString(267877)).ToString = ResourceStrings.LookupString(23764) Then
                            strg = ResourceStrings.LookupString(24384)
                        Else
                            strg = ResourceStrings.LookupString(23764)
                        End If
                    End If
                End If

                ' The Length test separates a filled date string from the reset value. Without any
                ' date the cell gets DBNull, which the icon loop below treats like a past date.
                If strHD.Length > 1 Then
                    dr(ResourceStrings.LookupString(266565)) = CDate(strHD)
                Else
                    dr(ResourceStrings.LookupString(266565)) = DBNull.Value
                End If
                dr(ResourceStrings.LookupString(135918)) = strg

            End If
        Next


        With dgvMain
            ' Binds adr.Tabelle itself. The grid shows the table's default view, which hides rows
            ' marked Deleted, so the filtering above takes effect without copying rows.
            .DataSource = adr.Tabelle
            buildTableHead()

            ' Columns are shown with explicit DisplayIndex values 2 to 8, leaving index 1 for the
            ' image column added below.
            .Columns(ResourceStrings.LookupString(77981)).Visible = True
            .Columns(ResourceStrings.LookupString(77981)).HeaderText = ResourceStrings.LookupString(13887)
            .Columns(ResourceStrings.LookupString(77981)).FillWeight = 25
            .Columns(ResourceStrings.LookupString(77981)).DisplayIndex = 2


            .Columns(ResourceStrings.LookupString(268272)).Visible = True
            .Columns(ResourceStrings.LookupString(268272)).HeaderText = ResourceStrings.LookupString(157265)
            .Columns(ResourceStrings.LookupString(268272)).DisplayIndex = 3
            .Columns(ResourceStrings.LookupString(268272)).FillWeight = 10

            .Columns(ResourceStrings.LookupString(151831)).Visible = True
            .Columns(ResourceStrings.LookupString(151831)).HeaderText = ResourceStrings.LookupString(268262)
            .Columns(ResourceStrings.LookupString(151831)).FillWeight = 10
            .Columns(ResourceStrings.LookupString(151831)).DisplayIndex = 4

            .Columns(ResourceStrings.LookupString(268270)).Visible = True
            .Columns(ResourceStrings.LookupString(268270)).HeaderText = ResourceStrings.LookupString(268270) 'Typ
            .Columns(ResourceStrings.LookupString(268270)).FillWeight = 20
            .Columns(ResourceStrings.LookupString(268270)).DisplayIndex = 5

            .Columns(ResourceStrings.LookupString(153059)).Visible = True
            .Columns(ResourceStrings.LookupString(153059)).HeaderText = ResourceStrings.LookupString(153059)
            .Columns(ResourceStrings.LookupString(153059)).FillWeight = 18
            .Columns(ResourceStrings.LookupString(153059)).DisplayIndex = 6

            .Columns(ResourceStrings.LookupString(266565)).Visible = True
            .Columns(ResourceStrings.LookupString(266565)).HeaderText = ResourceStrings.LookupString(268247) 'Nächste Prüfung
            .Columns(ResourceStrings.LookupString(266565)).DisplayIndex = 7
            .Columns(ResourceStrings.LookupString(266565)).FillWeight = 15

            If GridViewType = enumGridViewType.allObjects Then
                .Columns(ResourceStrings.LookupString(273722)).Visible = True
                .Columns(ResourceStrings.LookupString(273722)).HeaderText = ResourceStrings.LookupString(53167)
                .Columns(ResourceStrings.LookupString(273722)).FillWeight = 20
                .Columns(ResourceStrings.LookupString(273722)).DisplayIndex = 8
            End If
        End With

        ' The image column is added after binding, so it is unbound: its cells only hold what the
        ' loop below assigns.
        Dim col As New DataGridViewImageColumn
        dgvMain.Columns.Add(col)
        With col
            .Name = ResourceStrings.LookupString(102165)
            .ImageLayout = DataGridViewImageCellLayout.Normal
            .DefaultCellStyle.NullValue = Nothing
            ' Programmatic sort mode means clicking the header does not sort by itself; the
            ' ascending glyph is set for display only.
            .SortMode = DataGridViewColumnSortMode.Programmatic
            .HeaderCell.SortGlyphDirection = SortOrder.Ascending
            .HeaderText = ResourceStrings.LookupString(29325)
            ' DisplayIndex 1 puts the icon ahead of the columns placed at positions 2 and up.
            .DisplayIndex = 1
            .FillWeight = 5
        End With

        dgvMain.Columns(ResourceStrings.LookupString(102165)).Visible = True 'Status

        'Bewertung einsetzen.
        '-----------------------------------------------------
        For Each dr As DataGridViewRow In dgvMain.Rows
            Select Case dr.Cells(ResourceStrings.LookupString(135918)).Value.ToString 'was steht im Status
                Case ResourceStrings.LookupString(23882)
                    dr.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxx
                    dr.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(268251)

                Case ResourceStrings.LookupString(23764)
                    dr.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxs
                    dr.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(268085)

                Case ResourceStrings.LookupString(24384)
                    dr.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxt
                    dr.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(268066)

                ' For status 29313 the icon depends on the date column. A date after Today gets
                ' the same icon and tooltip as status 23764, while today, an earlier date or
                ' DBNull get those of status 23882.
                Case ResourceStrings.LookupString(29313)
                    If dr.Cells(ResourceStrings.LookupString(266565)).Value Is System.DBNull.Value = False Then
                        If CDate(dr.Cells(ResourceStrings.LookupString(266565)).Value) > Today Then
                            dr.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxs
                            dr.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(268085)
                        Else
                            dr.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxx
                            dr.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(268251)
                        End If
                    Else
                        dr.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxx
                        dr.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(268251)
                    End If

                ' Any status that matches none of the four lookups gets icon vxu and tooltip
                ' 268059.
                Case Else
                    dr.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxu
                    dr.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(268059)
            End Select
        Next

    End Sub

End Class
