' Three private loaders fill PagesGrid with a different list: a process overview, an item list and
' norm assignments. Each one builds query text from looked-up strings and form state such as
' StatusComboBox, OrgUnit, selectedObjID or the current tab, and loads it through DBDaten. It then
' reworks the returned DataTable row by row, binds it, calls CopyColumnToRowTags(0) and
' HideAllColumns, and sets Visible, header and fill weight on the columns it wants shown. Rows are
' dropped or given a marker string by checking role ids against DatabaseUpdater._excludedIds and
' _primaryIds, with _accessLevel deciding when the marker applies. Every loader catches any
' exception and passes it to jvErr, so errors are reported instead of reaching the caller.
Imports System.IO
Imports lorreVel
Imports lorreVel.clsJvErr

Partial Public Class frmUeber
    Inherits Form


    ''' <summary>
    ''' Loads the overview rows and fills a participants column from a second table. It drops
    ''' overview rows that no participant restricts, adds two flag columns from per-row lookup
    ''' queries, and then lays out the grid.
    ''' </summary>
    Private Sub LoadProcessOverview2()
        Try
            Dim ProcTxt As String = ""
            Dim OverView As New DBDaten(AppGlobals.FDB)
            Dim neighbourProcs As New DBDaten(AppGlobals.FDB)
            ' The query choice depends on OverViewProcess, read once here; the grid layout below
            ' reads OverViewProcess again.
            Dim isNeighbour As Boolean = OverViewProcess

            If isNeighbour Then

                ' SelectedItem must be set here, because a Nothing item throws and ends the load
                ' in the Catch. Value 0 picks one fixed query. Any other value picks a second
                ' query with the value appended, so value 3 adds "3" after the fragment from key
                ' 551563.
                If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 0 Then
                    'neighbour Process

                    ProcTxt = ResourceStrings.LookupString(547426)
                Else
                    'Überblick

                    ProcTxt = ResourceStrings.LookupString(547824)
                    ProcTxt += ResourceStrings.LookupString(551563) & CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value)

                End If

                OverView.HoleDaten(ProcTxt, True, False)
            Else
                ' Outside the process view the query is built around OrgUnit and always ends with
                ' the fixed value 1.
                ProcTxt = ResourceStrings.LookupString(547816) & OrgUnit & ResourceStrings.LookupString(54824)
                ProcTxt += ResourceStrings.LookupString(551434) & 1
                OverView.HoleDaten(ProcTxt, True, False)
            End If


            'Verantwortungseinheiten
            Dim Prozesseigner As String = ""
            ' The whole participant table is loaded once, unfiltered, and is then scanned in full
            ' for every overview row.
            Dim ProzessBeteiligte As New DBDaten(AppGlobals.FDB)
            ProzessBeteiligte.HoleDaten(ResourceStrings.LookupString(547696), False, False)

            ' This column receives the joined participant names built in the loop below.
            OverView.Tabelle.Columns.Add(ResourceStrings.LookupString(136186))

            Dim ok As Boolean = False
            Dim isBeteiligt As Boolean = False
            Dim sichtbar As Boolean = True
            Dim Zeilen As New List(Of DataRow)
            ' Prozesseigner, ok and isBeteiligt are reset for each overview row, so nothing
            ' carries over from the previous row.
            For Each MyRow As DataRow In OverView.Tabelle.Rows
                Prozesseigner = ""
                ok = True
                isBeteiligt = False
                For Each MyRow2 As DataRow In ProzessBeteiligte.Tabelle.Rows
                    ' sichtbar is reset for every participant row, so only the current participant
                    ' decides whether its name is added.
                    sichtbar = True

                    ' Rows are matched by comparing CInt of the text in the same column of both
                    ' tables. A DBNull or non-numeric value throws and ends the whole load.
                    If CInt(MyRow2(ResourceStrings.LookupString(241406)).ToString) = CInt(MyRow(ResourceStrings.LookupString(241406)).ToString()) Then
                        ' For a participant without a role, both ok and sichtbar are cleared. For
                        ' a role in _excludedIds, only sichtbar is cleared. For any other role,
                        ' only ok is cleared. ok therefore stays True only when no participant
                        ' matches, or every matching participant has an excluded role.
                        If Not (MyRow2(ResourceStrings.LookupString(1777)) Is System.DBNull.Value) Then
                            If DatabaseUpdater._excludedIds.Contains(CInt(MyRow2(ResourceStrings.LookupString(1777)))) Then 'Rolle Ansichtsrechte
                                sichtbar = False
                            Else
                                ok = False
                            End If
                            ' isBeteiligt is overwritten by each matching participant that has a
                            ' role, so the last such participant decides whether the marker is
                            ' added.
                            If DatabaseUpdater._primaryIds.Contains(CInt(MyRow2(ResourceStrings.LookupString(1777)))) Then 'Rolle Schreibrechte
                                isBeteiligt = True
                            Else
                                isBeteiligt = False
                            End If
                        Else
                            ok = False
                            sichtbar = False
                        End If


                        If sichtbar Then
                            ' Names of visible participants are joined with the separator from key
                            ' 10201. For example, visible participants A and B give "A",
                            ' separator, "B". Participants whose name is DBNull are skipped
                            ' without adding a separator.
                            If Prozesseigner = "" Then

                                If Not (MyRow2(ResourceStrings.LookupString(136186)) Is System.DBNull.Value) Then
                                    Prozesseigner = MyRow2(ResourceStrings.LookupString(136186)).ToString()
                                End If
                            Else

                                If Not (MyRow2(ResourceStrings.LookupString(136186)) Is System.DBNull.Value) Then
                                    Prozesseigner = Prozesseigner & ResourceStrings.LookupString(10201) & MyRow2(ResourceStrings.LookupString(136186)).ToString()
                                End If
                            End If
                        End If

                    End If

                Next
                ' The marker is appended only when the last role-bearing participant has a primary
                ' role and _accessLevel is exactly 2.
                If isBeteiligt And _accessLevel = 2 Then
                    Prozesseigner &= ResourceStrings.LookupString(78636)
                End If
                ' The column is written even when empty, so rows without visible participants show
                ' an empty cell.
                MyRow(ResourceStrings.LookupString(136186)) = Prozesseigner

                ' Rows still marked ok are collected and removed after the loop. Removing them
                ' from Rows while For Each is enumerating it would throw.
                If ok Then
                    Zeilen.Add(MyRow)
                End If

            Next
            For Each MyRow As DataRow In Zeilen
                ' Remove takes the rows out of the table completely, unlike Delete, which leaves
                ' them in the Deleted state.
                OverView.Tabelle.Rows.Remove(MyRow)
            Next

            ' These two columns hold one of two looked-up strings, depending on whether the lookup
            ' queries below return rows.
            OverView.Tabelle.Columns.Add(ResourceStrings.LookupString(547039))
            OverView.Tabelle.Columns.Add(ResourceStrings.LookupString(547015))

            'Überprüfung, ob PDF bzw. Word-Datei verknüpft ist..
            For Each MyRow As DataRow In OverView.Tabelle.Rows

                ' Reading values from a row in the Deleted state throws, so such rows are skipped.
                If MyRow.RowState = DataRowState.Deleted Then
                    Continue For
                End If

                ' neighbourProcs is reused for both lookups. Each query puts the row's key value
                ' between the prefix from key 547020 and one of two suffixes, and only
                ' AnzahlZeilen is read afterwards.
                neighbourProcs.HoleDaten(ResourceStrings.LookupString(547020) & MyRow(ResourceStrings.LookupString(241406)).ToString & ResourceStrings.LookupString(546859), True, False)

                ' One or more rows gives the string from key 110784. No rows gives the string from
                ' key 29325.
                If neighbourProcs.AnzahlZeilen > 0 Then
                    MyRow(ResourceStrings.LookupString(547039)) = ResourceStrings.LookupString(110784)
                Else
                    MyRow(ResourceStrings.LookupString(547039)) = ResourceStrings.LookupString(29325)
                End If

                neighbourProcs.HoleDaten(ResourceStrings.LookupString(547020) & MyRow(ResourceStrings.LookupString(241406)).ToString & ResourceStrings.LookupString(546823), True, False)

                If neighbourProcs.AnzahlZeilen > 0 Then
                    MyRow(ResourceStrings.LookupString(547015)) = ResourceStrings.LookupString(110784)
                Else
                    MyRow(ResourceStrings.LookupString(547015)) = ResourceStrings.LookupString(29325)
                End If
            Next


            ' Binding happens after all columns have been added, so the grid gets columns for the
            ' derived values as well.
            PagesGrid.DataSource = OverView.Tabelle

            ' Both helpers run only after DataSource is set, and the With block then turns on each
            ' column that should be seen.
            CopyColumnToRowTags(0)
            HideAllColumns()

            With PagesGrid
                .Columns(ResourceStrings.LookupString(240820)).Visible = True 'name
                .Columns(ResourceStrings.LookupString(240820)).HeaderText = ResourceStrings.LookupString(13887) 'name
                ' Fill weights are relative shares: 26, 10 and 30 split the width among name,
                ' responsibility and participants.
                .Columns(ResourceStrings.LookupString(240820)).FillWeight = 26
                .Columns(ResourceStrings.LookupString(240820)).DisplayIndex = 0

                .Columns(ResourceStrings.LookupString(240499)).Visible = True 'Respo
                .Columns(ResourceStrings.LookupString(240499)).HeaderText = ResourceStrings.LookupString(240499)
                .Columns(ResourceStrings.LookupString(240499)).FillWeight = 10
                .Columns(ResourceStrings.LookupString(240499)).DisplayIndex = 1


                .Columns(ResourceStrings.LookupString(136186)).Visible = True ' Beteiligte
                .Columns(ResourceStrings.LookupString(136186)).HeaderText = ResourceStrings.LookupString(157162)
                .Columns(ResourceStrings.LookupString(136186)).FillWeight = 30
                .Columns(ResourceStrings.LookupString(136186)).DisplayIndex = 2


                If OverViewProcess Then


                    ' Unlike the query choice at the top, this step checks SelectedItem for
                    ' Nothing; with no selection, the three base weights stay as set above.
                    If StatusComboBox.SelectedItem IsNot Nothing Then


                        ' Status 0 adds one column at display index 3. Status 3 adds two columns
                        ' with tooltips at indices 4 and 5. Any other status only re-weights the
                        ' three base columns to 30/20/40.
                        If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 0 Then
                            .Columns(ResourceStrings.LookupString(551740)).Visible = True
                            .Columns(ResourceStrings.LookupString(551740)).HeaderText = ResourceStrings.LookupString(16143)
                            .Columns(ResourceStrings.LookupString(551740)).FillWeight = 7
                            .Columns(ResourceStrings.LookupString(551740)).DisplayIndex = 3
                        ElseIf CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 3 Then
                            .Columns(ResourceStrings.LookupString(14400)).Visible = True
                            .Columns(ResourceStrings.LookupString(14400)).HeaderText = ResourceStrings.LookupString(273763)
                            .Columns(ResourceStrings.LookupString(14400)).FillWeight = 10
                            .Columns(ResourceStrings.LookupString(14400)).ToolTipText = ResourceStrings.LookupString(273749)
                            .Columns(ResourceStrings.LookupString(14400)).DisplayIndex = 4


                            .Columns(ResourceStrings.LookupString(14774)).Visible = True
                            .Columns(ResourceStrings.LookupString(14774)).HeaderText = ResourceStrings.LookupString(546931)
                            .Columns(ResourceStrings.LookupString(14774)).FillWeight = 10
                            .Columns(ResourceStrings.LookupString(14774)).ToolTipText = ResourceStrings.LookupString(266917)
                            .Columns(ResourceStrings.LookupString(14774)).DisplayIndex = 5
                        Else
                            .Columns(ResourceStrings.LookupString(240820)).FillWeight = 30
                            .Columns(ResourceStrings.LookupString(240499)).FillWeight = 20
                            .Columns(ResourceStrings.LookupString(136186)).FillWeight = 40
                        End If
                    End If


                Else
                    ' Outside the process view the same 30/20/40 weights are used as for statuses
                    ' other than 0 and 3.
                    .Columns(ResourceStrings.LookupString(240820)).FillWeight = 30
                    .Columns(ResourceStrings.LookupString(240499)).FillWeight = 20
                    .Columns(ResourceStrings.LookupString(136186)).FillWeight = 40
                End If
            End With

        Catch ex As Exception
            ' All exceptions in this method end up here, including casts on DBNull or non-numeric
            ' values.
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub


    ''' <summary>
    ''' Loads one of two item lists, depending on the active tab, and builds a display name for each
    ''' row by type. It deletes rows whose role is excluded and marks primary roles. When a custom
    ''' data path is in use, it also resolves linked file paths before binding the grid.
    ''' </summary>
    Private Sub LoadItemList()
        Try
            ' vz is shared across rows. Integer.TryParse sets it to 0 when parsing fails, so a
            ' value never carries over from an earlier row.
            Dim vz As Integer = 0

            Dim AnfDat As New DBDaten(AppGlobals.FDB)
            Dim Zeilen As New List(Of DataRow)
            Dim bNeighbourProc As Boolean = PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Vorank


            If bNeighbourProc Then
                AnfDat.HoleDaten(ResourceStrings.LookupString(546916), False, False)
            Else
                AnfDat.HoleDaten(ResourceStrings.LookupString(546889), False, False)
            End If
            ' This column receives the computed display name for each row.
            AnfDat.Tabelle.Columns.Add(ResourceStrings.LookupString(16170))

            For Each MyRow As DataRow In AnfDat.Tabelle.Rows
                Dim typ As String = MyRow(ResourceStrings.LookupString(80362)).ToString


                ' Rows of this type are skipped entirely and keep an empty display name.
                If typ = ResourceStrings.LookupString(547327) Then
                    Continue For

                End If

                ' The type is matched by substring here and by equality everywhere else. Matching
                ' rows are named by the type text, a separator and the name that
                ' getCltNameFromExtNr returns for column 36725.
                If typ.Contains(ResourceStrings.LookupString(115821)) Then
                    'zugehörige Meldung

                    Dim Meldungid As String = ""

                    Meldungid = AmsConstructionForm.getCltNameFromExtNr(MyRow(ResourceStrings.LookupString(36725)).ToString)

                    MyRow(ResourceStrings.LookupString(16170)) = MyRow(ResourceStrings.LookupString(80362)).ToString & ResourceStrings.LookupString(547303) & Meldungid

                Else

                    Integer.TryParse(MyRow(ResourceStrings.LookupString(114733)).ToString(), vz)

                    Dim vzs As String


                    ' A composite value is built only when vz is positive and the type text is
                    ' non-empty. A row with vz 0 or an unparseable value gets the fixed fallback
                    ' string from key 547293.
                    If vz > 0 And MyRow(ResourceStrings.LookupString(80362)).ToString.Length > 0 Then
                        vzs = DatabaseMaintenance.BuildCompositeValue(vz, MyRow(ResourceStrings.LookupString(80362)).ToString())
                    Else
                        vzs = ResourceStrings.LookupString(547293)
                    End If

                    ' This is the default display name; the type-specific blocks below may
                    ' overwrite it.
                    MyRow(ResourceStrings.LookupString(16170)) = vzs


                    Dim zusname As String = ""

                    Select Case typ
                        Case ResourceStrings.LookupString(80345)
                            zusname = ResourceStrings.LookupString(393020) & vzs
                        Case ResourceStrings.LookupString(80335)
                            zusname = ResourceStrings.LookupString(547272) & vzs
                        Case ResourceStrings.LookupString(81594)
                            zusname = ResourceStrings.LookupString(547131) & vzs
                        Case ResourceStrings.LookupString(81557)
                            zusname = ResourceStrings.LookupString(547117) & vzs
                        Case ResourceStrings.LookupString(162720)
                            zusname = ResourceStrings.LookupString(547101) & vzs

                        Case ResourceStrings.LookupString(80200)
                            zusname = ResourceStrings.LookupString(547171) & vzs

                        Case ResourceStrings.LookupString(80151)
                            zusname = ResourceStrings.LookupString(547182) & vzs

                        Case ResourceStrings.LookupString(80141)
                            zusname = ResourceStrings.LookupString(547152) & vzs

                        Case ResourceStrings.LookupString(80254)
                            zusname = ResourceStrings.LookupString(547145) & vzs

                        Case ResourceStrings.LookupString(80338)
                            zusname = ResourceStrings.LookupString(548515) & vzs
                        Case ResourceStrings.LookupString(80238)
                            zusname = ResourceStrings.LookupString(548502) & vzs
                        Case ResourceStrings.LookupString(80198)
                            zusname = ResourceStrings.LookupString(548493) & vzs
                        Case ResourceStrings.LookupString(80207)
                            zusname = ResourceStrings.LookupString(548604) & vzs


                        Case ResourceStrings.LookupString(547276)
                            zusname = ""
                    End Select


                    ' A role lookup sets RolleG only when it returns exactly one row. In every
                    ' other case RolleG stays -1 and both role checks are skipped.
                    If typ = ResourceStrings.LookupString(78720) Then
                        'Chemikalien
                        MyRow(ResourceStrings.LookupString(16170)) = ResourceStrings.LookupString(204207) & vzs
                        Dim GewDat As New DBDaten(AppGlobals.FDB)
                        Dim RolleG As Integer = -1
                        GewDat.HoleDaten(ResourceStrings.LookupString(548577) & MyRow(ResourceStrings.LookupString(114733)).ToString(), True, False)
                        If GewDat.AnzahlZeilen = 1 Then
                            ' CInt of the text throws if the role column is DBNull, which ends the
                            ' load in the Catch.
                            RolleG = CInt(GewDat.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1777)).ToString())
                        End If
                        If RolleG > -1 Then
                            ' The marker requires a primary role and _accessLevel exactly 2. An
                            ' excluded role deletes the row.
                            If DatabaseUpdater._primaryIds.Contains(RolleG) And _accessLevel = 2 Then
                                MyRow(ResourceStrings.LookupString(16170)) = MyRow(ResourceStrings.LookupString(16170)).ToString & ResourceStrings.LookupString(78636)
                            End If
                            If DatabaseUpdater._excludedIds.Contains(RolleG) Then
                                MyRow.Delete()
                                ' Continue For skips the later type checks, which would try to
                                ' read the deleted row and throw.
                                Continue For
                            End If
                        End If
                    End If
                    If typ = ResourceStrings.LookupString(61237) Then
                        'Gefährdung
                        Dim GefDat As New DBDaten(AppGlobals.FDB)
                        GefDat.HoleDaten(ResourceStrings.LookupString(548558) & MyRow(ResourceStrings.LookupString(114733)).ToString(), True, False)
                        If GefDat.AnzahlZeilen = 1 Then
                            If CStr(GefDat.Tabelle.Rows(0).Item(ResourceStrings.LookupString(34072))) = ResourceStrings.LookupString(29313) Then
                                'nur anzeigen, wenn im Produkt enthalten

                                MyRow(ResourceStrings.LookupString(16170)) = ResourceStrings.LookupString(548381) & vzs
                            Else

                                MyRow(ResourceStrings.LookupString(16170)) = ResourceStrings.LookupString(548362) & vzs
                            End If
                        End If
                    End If
                    ' Same role rule as the block above, but the display name is the composite
                    ' value with no prefix.
                    If typ = ResourceStrings.LookupString(270314) Then
                        'Produkte
                        MyRow(ResourceStrings.LookupString(16170)) = vzs
                        'nur anzeigen, wenn im Produkt enthalten
                        Dim GefDat As New DBDaten(AppGlobals.FDB)
                        Dim RolleG As Integer = -1
                        GefDat.HoleDaten(ResourceStrings.LookupString(548577) & MyRow(ResourceStrings.LookupString(114733)).ToString(), True, False)
                        If GefDat.AnzahlZeilen = 1 Then
                            RolleG = CInt(GefDat.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1777)).ToString())
                        End If
                        If RolleG > -1 Then
                            If DatabaseUpdater._primaryIds.Contains(RolleG) And _accessLevel = 2 Then
                                MyRow(ResourceStrings.LookupString(16170)) = MyRow(ResourceStrings.LookupString(16170)).ToString & ResourceStrings.LookupString(78636)
                            End If
                            If DatabaseUpdater._excludedIds.Contains(RolleG) Then
                                MyRow.Delete()
                                Continue For
                            End If
                        End If
                    End If
                    If typ = ResourceStrings.LookupString(81541) Then
                        'Maßnahmen
                        MyRow(ResourceStrings.LookupString(16170)) = ResourceStrings.LookupString(81783) & vzs

                        ' For this type the role id is read directly from the row's column 36725
                        ' rather than looked up, so that column must hold an integer.
                        If DatabaseUpdater._primaryIds.Contains(CInt(MyRow(ResourceStrings.LookupString(36725)).ToString())) And _accessLevel = 2 Then
                            MyRow(ResourceStrings.LookupString(16170)) = MyRow(ResourceStrings.LookupString(16170)).ToString & ResourceStrings.LookupString(78636)
                        End If
                        If DatabaseUpdater._excludedIds.Contains(CInt(MyRow(ResourceStrings.LookupString(36725)).ToString())) Then

                            If Not Zeilen.Contains(MyRow) Then
                                MyRow.Delete()
                            End If
                        End If
                    End If

                End If

            Next


            ' The button and the sync call run before the loop, so the existence checks see the
            ' folder as it is after syncing.
            If DatabaseUpdater.UseCustomDataPath = True Then
                btnFiles.Visible = True
                DatabaseUpdater.SyncDocumentFiles(DatabaseUpdater.UseCustomDataPath)

                'Datei vorhanden?
                For iZei As Integer = 0 To AnfDat.AnzahlZeilen - 1
                    ' AnzahlZeilen still counts deleted rows, so those indices are skipped rather
                    ' than read.
                    If AnfDat.Tabelle.Rows(iZei).RowState = DataRowState.Deleted Then
                        Continue For
                    End If

                    Dim bequelle As String = AnfDat.Tabelle.Rows(iZei)(ResourceStrings.LookupString(34775)).ToString()

                    ' Rows whose column 34775 equals the string from key 52106 are deleted. For
                    ' the others, the file is searched at ResolvedPath plus the separator plus the
                    ' stored file value.
                    If Not String.Equals(bequelle, ResourceStrings.LookupString(52106)) Then

                        If File.Exists(DatabaseUpdater.ResolvedPath & ResourceStrings.LookupString(52113) & AnfDat.Tabelle.Rows(iZei)(ResourceStrings.LookupString(59691)).ToString()) Then
                            ' FileInfo.Name keeps only the last path part, so a stored value
                            ' "sub\a.pdf" becomes "a.pdf". Column 59683 then holds the folder.
                            ' When the file is missing, both columns keep their values.
                            Dim _fName As New System.IO.FileInfo(DatabaseUpdater.ResolvedPath & ResourceStrings.LookupString(52113) & AnfDat.Tabelle.Rows(iZei)(ResourceStrings.LookupString(59691)).ToString())
                            AnfDat.Tabelle.Rows(iZei)(ResourceStrings.LookupString(59691)) = _fName.Name
                            AnfDat.Tabelle.Rows(iZei)(ResourceStrings.LookupString(59683)) = DatabaseUpdater.ResolvedPath

                        End If


                    Else
                        AnfDat.Tabelle.Rows(iZei).Delete()

                    End If

                Next
            End If


            ' The table is bound with its deleted rows still in it.
            PagesGrid.DataSource = AnfDat.Tabelle

            CopyColumnToRowTags(0)
            HideAllColumns()

            With PagesGrid

                ' No DisplayIndex is set here, so the columns appear in the table's order with
                ' weights 30/45/45/20.
                .Columns(ResourceStrings.LookupString(80282)).Visible = True 'Name in Meldung
                .Columns(ResourceStrings.LookupString(80282)).HeaderText = ResourceStrings.LookupString(216279) 'Prozesse
                .Columns(ResourceStrings.LookupString(80282)).FillWeight = 30


                .Columns(ResourceStrings.LookupString(59683)).Visible = True 'Datei
                .Columns(ResourceStrings.LookupString(59683)).HeaderText = ResourceStrings.LookupString(52106)
                .Columns(ResourceStrings.LookupString(59683)).FillWeight = 45


                .Columns(ResourceStrings.LookupString(16170)).Visible = True 'Name Anforderung
                .Columns(ResourceStrings.LookupString(16170)).HeaderText = ResourceStrings.LookupString(548451)
                .Columns(ResourceStrings.LookupString(16170)).FillWeight = 45


                .Columns(ResourceStrings.LookupString(166185)).Visible = True 'Prozesseigner
                .Columns(ResourceStrings.LookupString(166185)).HeaderText = ResourceStrings.LookupString(2688)
                .Columns(ResourceStrings.LookupString(166185)).FillWeight = 20

            End With
        Catch ex As Exception
            ' Failures from the queries, casts or file checks are reported here.
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Fills PagesGrid with norm requirement assignments, their dates and a fulfilled label. Rows
    ''' are dropped when they have no counterpart in the full list or, unless ShowAllCheckBox is checked,
    ''' when their norm is excluded.
    ''' </summary>
    Private Sub LoadAssignments()
        Try

            ' OverViewall is loaded once and serves only as the reference set for the
            ' DataTable.Select check below.
            Dim OverView As New DBDaten(AppGlobals.FDB)
            Dim OverViewall As New DBDaten(AppGlobals.FDB)

            OverViewall.HoleDaten(ResourceStrings.LookupString(548436), True, False)

            'Überblick
            Dim ProcTxt As String = ResourceStrings.LookupString(548425)
            ' A visible StatusComboBox means the overview of all objects. Otherwise the query is limited
            ' to selectedObjID.
            Dim bOverViewAll As Boolean = StatusComboBox.Visible


            If bOverViewAll Then
                ' A level must be selected when StatusComboBox is visible. Only levels 1 and 2 add a
                ' filter fragment.
                Dim level As Integer = CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value)

                If level = 2 Then

                    ProcTxt += ResourceStrings.LookupString(548064)
                End If

                If level = 1 Then
                    ProcTxt += ResourceStrings.LookupString(548046)
                End If


                ' This method only ever disables CancelButton; it never sets Enabled back to True.
                If Not level = 2 Then
                    'optionenDlg: nur Zuweisung prozessprozess möglich
                    CancelButton.Enabled = False
                End If

            Else
                ' Without the level selection, the query is limited by appending selectedObjID
                ' directly to the text.
                ProcTxt += ResourceStrings.LookupString(547883) & selectedObjID
                'optionenDlg: nur Zuweisung prozessprozess möglich
                CancelButton.Enabled = False

            End If

            ' The closing fragment depends on the assembled text, not on the branch taken. If the
            ' text already contains the fragment from key 383199, one ending is used; otherwise
            ' the other is used.
            If ProcTxt.Contains(ResourceStrings.LookupString(383199)) Then
                ProcTxt += ResourceStrings.LookupString(547961)
            Else
                ProcTxt += ResourceStrings.LookupString(547934)
            End If
            OverView.HoleDaten(ProcTxt, True, False)

            OverView.Tabelle.Columns.Add(ResourceStrings.LookupString(548273))


            For Each MyRow As DataRow In OverView.Tabelle.Rows

                ' The filter is the prefix plus the row's raw value, unquoted, so the value must
                ' form a valid Select expression. A row with no match in OverViewall is deleted.
                Dim handleRows() As DataRow = OverViewall.Tabelle.Select(ResourceStrings.LookupString(548282) & MyRow(ResourceStrings.LookupString(548268)).ToString)
                If handleRows.Count() = 0 Then
                    OverView.Tabelle.Rows(OverView.Tabelle.Rows.IndexOf(MyRow)).Delete()
                End If

            Next

            For Each MyRow As DataRow In OverView.Tabelle.Rows


                ' Rows deleted by the reference check must be skipped, because reading them
                ' throws.
                If MyRow.RowState = DataRowState.Deleted Then
                    Continue For
                End If



                If Not (MyRow(ResourceStrings.LookupString(63957)) Is System.DBNull.Value) Then

                    Dim val As String = MyRow(ResourceStrings.LookupString(63957)).ToString
                    Dim dat As Date = CDate(MyRow(ResourceStrings.LookupString(63957)))

                    val = CDate(MyRow(ResourceStrings.LookupString(63957))).ToString

                    ' The date is appended to the text column with the separator from key 29325,
                    ' using the date column's default ToString.
                    MyRow(ResourceStrings.LookupString(548247)) = MyRow(ResourceStrings.LookupString(548247)).ToString & ResourceStrings.LookupString(29325) & MyRow(ResourceStrings.LookupString(63957)).ToString

                    'erfüllt

                    If CBool(MyRow(ResourceStrings.LookupString(63983))) Then

                        ' The fulfilled flag is read only when a date exists. CBool throws if that
                        ' flag is DBNull.
                        MyRow(ResourceStrings.LookupString(548250)) = ResourceStrings.LookupString(548227)
                    Else

                        MyRow(ResourceStrings.LookupString(548250)) = ResourceStrings.LookupString(71513)
                    End If

                Else
                    ' A missing date gets the same string as an unfulfilled flag, so the two cases
                    ' look the same in the grid.
                    MyRow(ResourceStrings.LookupString(548250)) = ResourceStrings.LookupString(71513)
                    ' A DBNull here becomes an empty string.
                    MyRow(ResourceStrings.LookupString(548247)) = MyRow(ResourceStrings.LookupString(548247)).ToString()
                End If

            Next

            ' With ShowAllCheckBox checked, no row is hidden for its norm and no marker is added.
            If ShowAllCheckBox.Checked = False Then
                ' An indexed loop works here because Delete only marks rows, so Rows.Count and the
                ' indices stay stable.
                For iZei As Integer = 0 To OverView.Tabelle.Rows.Count - 1
                    If OverView.Tabelle.Rows(iZei).RowState = DataRowState.Deleted Then
                        Continue For
                    End If


                    If Not (OverView.Tabelle.Rows(iZei).Item(ResourceStrings.LookupString(78626)) Is System.DBNull.Value) Then
                        ' The marker needs only _accessLevel above 0 here. The other loaders
                        ' require exactly 2, so level 1 marks rows here but not there.
                        If DatabaseUpdater._primaryIds.Contains(CInt(OverView.Tabelle.Rows(iZei).Item(ResourceStrings.LookupString(78626)).ToString())) And _accessLevel > 0 Then
                            OverView.Tabelle.Rows(iZei).Item(ResourceStrings.LookupString(43860)) =
                                OverView.Tabelle.Rows(iZei).Item(ResourceStrings.LookupString(43860)).ToString & ResourceStrings.LookupString(78636)
                        End If

                        ' The marker may be added first, but the row is then deleted anyway when
                        ' its norm is excluded.
                        If DatabaseUpdater._excludedIds.Contains(CInt(OverView.Tabelle.Rows(iZei).Item(ResourceStrings.LookupString(78626)).ToString())) Then
                            OverView.Tabelle.Rows(iZei).Delete()
                        End If
                    End If

                Next

            End If
            ' The table is bound with its deleted rows still in it.
            PagesGrid.DataSource = OverView.Tabelle

            CopyColumnToRowTags(0)
            HideAllColumns()

            With PagesGrid


                .Columns(ResourceStrings.LookupString(58040)).Visible = True 'name
                .Columns(ResourceStrings.LookupString(58040)).HeaderText = ResourceStrings.LookupString(548341) 'name

                .Columns(ResourceStrings.LookupString(548273)).Visible = True ' Anforderungen
                .Columns(ResourceStrings.LookupString(548273)).HeaderText = ResourceStrings.LookupString(16143)


                .Columns(ResourceStrings.LookupString(58040)).FillWeight = 75

                ' The participants column is shown only in the process view or when
                ' bZuordnenausAllen is set, with the same weight 75 as the name column.
                If OverViewProcess Or bZuordnenausAllen Then
                    .Columns(ResourceStrings.LookupString(43860)).Visible = True
                    .Columns(ResourceStrings.LookupString(43860)).HeaderText = ResourceStrings.LookupString(157162)
                    .Columns(ResourceStrings.LookupString(43860)).FillWeight = 75
                End If


                ' This weight affects layout only while the column is visible.
                .Columns(ResourceStrings.LookupString(548250)).FillWeight = 45

            End With
        Catch ex As Exception
            ' Any exception, including a failed cast or an invalid Select filter, is reported
            ' here.
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
End Class
