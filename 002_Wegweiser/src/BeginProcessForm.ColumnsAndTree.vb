' Fills the form's tree grid and sets its column captions and widths, with every width except a
' few in the short layout scaled by DatabaseUpdater.UiScale. LoadTree is the entry point: it
' clears the grid and loads the data tables, then walks LIAuswahl to build level 0 module nodes,
' level 1 coordination nodes and level 2 group nodes, and hands each hazard row to AddDetailRows
' for its leaf rows. It applies ApplyShortColumnLayout last. The methods share DataGrid, _mode,
' PermissionLevel, RowHeight, SettingsData and _matchingRows. Every method catches its own
' exceptions and passes them to jvErr, so a failure stops only the method it happens in.
Partial Public Class BeginProcessForm
    Inherits frmParGrand

    ''' <summary>
    ''' Sets the caption and width of columns 0 to 12, each width being UiScale times a base value
    ''' plus a fixed offset. For example, with UiScale 2 column 0 gets 126 and columns 1 and 2 get
    ''' 30 each.
    ''' </summary>
    Private Sub ApplyColumnLayout()
        Try
            Dim icSpaltBr As Integer = 0
            DataGrid.Cols(0).Caption = ""
            DataGrid.Cols(0).Width = DatabaseUpdater.UiScale * 63

            icSpaltBr = icSpaltBr + CInt(DatabaseUpdater.UiScale * _minColumnWidth + 13)
            DataGrid.Cols(1).Caption = ""
            DataGrid.Cols(1).Width = DatabaseUpdater.UiScale * 15
            icSpaltBr = icSpaltBr + CInt(DatabaseUpdater.UiScale * _markerColWidth)
            DataGrid.Cols(2).Caption = ""
            DataGrid.Cols(2).Width = DatabaseUpdater.UiScale * 15
            icSpaltBr = icSpaltBr + CInt(DatabaseUpdater.UiScale * _markerColWidth)
            DataGrid.Cols(3).Width = DatabaseUpdater.UiScale * 5

            DataGrid.Cols(4).Caption = ResourceStrings.LookupString(36779)
            DataGrid.Cols(4).Width = DatabaseUpdater.UiScale * _minColumnWidth
            DataGrid.Cols(5).Caption = ResourceStrings.LookupString(36754)
            DataGrid.Cols(5).Width = DatabaseUpdater.UiScale * _minColumnWidth

            DataGrid.Cols(6).Caption = ResourceStrings.LookupString(164320)
            DataGrid.Cols(6).Width = DatabaseUpdater.UiScale * _minColumnWidth - 5
            DataGrid.Cols(7).Caption = ResourceStrings.LookupString(36749)
            DataGrid.Cols(7).Width = DatabaseUpdater.UiScale * _maxColumnWidth - 10

            DataGrid.Cols(8).Visible = True
            DataGrid.Cols(8).Caption = ResourceStrings.LookupString(153059)
            DataGrid.Cols(8).Width = DatabaseUpdater.UiScale * _maxColumnWidth + 20
            DataGrid.Cols(10).Caption = ResourceStrings.LookupString(196403)
            DataGrid.Cols(10).Width = DatabaseUpdater.UiScale * _maxColumnWidth + 30
            DataGrid.Cols(9).Caption = ResourceStrings.LookupString(65249)
            DataGrid.Cols(9).Width = DatabaseUpdater.UiScale * _maxColumnWidth - 5

            DataGrid.Cols(11).Caption = ResourceStrings.LookupString(65165)
            DataGrid.Cols(11).Width = DatabaseUpdater.UiScale * _minColumnWidth - 10
            DataGrid.Cols(12).Caption = ResourceStrings.LookupString(2688)
            DataGrid.Cols(12).Width = DatabaseUpdater.UiScale * _maxColumnWidth + 10

            ' In Vorlage mode column 4 is hidden and column 3 gains its width, so the row keeps
            ' the same total. With UiScale 1 and _minColumnWidth 60, column 3 goes from 5 to 65
            ' and column 4 from 60 to 0.
            If _mode = DatabaseUpdater.HighlightKind.Vorlage Then
                DataGrid.Cols(4).Visible = False
                DataGrid.Cols(4).Width = 0
                DataGrid.Cols(3).Width = DatabaseUpdater.UiScale * (5 + _minColumnWidth)
            End If
        Catch ex As Exception
            ' An exception leaves the columns already set in place and skips the rest.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Columns 0 to 7 get the same captions and widths as in ApplyColumnLayout. Columns 8 to 11 get
    ''' other captions and wider widths, and column 12 is not touched. Unlike ApplyColumnLayout, the
    ''' running total adds the base widths unscaled.
    ''' </summary>
    Private Sub ApplyShortColumnLayout()
        Try
            Dim icSpaltBr As Integer = 0
            DataGrid.Cols(0).Caption = ""
            DataGrid.Cols(0).Width = DatabaseUpdater.UiScale * 63

            icSpaltBr = icSpaltBr + _minColumnWidth + 13
            DataGrid.Cols(1).Caption = ""
            DataGrid.Cols(1).Width = DatabaseUpdater.UiScale * 15
            icSpaltBr = icSpaltBr + _markerColWidth
            DataGrid.Cols(2).Caption = ""
            DataGrid.Cols(2).Width = DatabaseUpdater.UiScale * 15
            icSpaltBr = icSpaltBr + _markerColWidth
            DataGrid.Cols(3).Width = DatabaseUpdater.UiScale * 5

            DataGrid.Cols(4).Caption = ResourceStrings.LookupString(36779)
            DataGrid.Cols(4).Width = DatabaseUpdater.UiScale * _minColumnWidth
            DataGrid.Cols(5).Caption = ResourceStrings.LookupString(36754)
            DataGrid.Cols(5).Width = DatabaseUpdater.UiScale * _minColumnWidth

            DataGrid.Cols(6).Caption = ResourceStrings.LookupString(164320)
            DataGrid.Cols(6).Width = DatabaseUpdater.UiScale * _minColumnWidth - 5
            DataGrid.Cols(7).Caption = ResourceStrings.LookupString(36749)
            DataGrid.Cols(7).Width = DatabaseUpdater.UiScale * _maxColumnWidth - 10

            DataGrid.Cols(8).Caption = ResourceStrings.LookupString(164307)
            DataGrid.Cols(8).Width = DatabaseUpdater.UiScale * _maxColumnWidth + 90
            DataGrid.Cols(9).Caption = ResourceStrings.LookupString(164312)
            DataGrid.Cols(9).Width = DatabaseUpdater.UiScale * _maxColumnWidth + 90

            DataGrid.Cols(10).Caption = ResourceStrings.LookupString(65165)
            DataGrid.Cols(10).Width = DatabaseUpdater.UiScale * _minColumnWidth - 10
            DataGrid.Cols(11).Caption = ResourceStrings.LookupString(33046)
            DataGrid.Cols(11).Width = DatabaseUpdater.UiScale * _maxColumnWidth + 90
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Adds the leaf rows for one hazard row dR. Outside Vorlage mode it first adds a caption row
    ''' that shows bZeich across merged columns 3 to the last. It then adds the data row, which is 7
    ''' scaled pixels taller. Both rows carry the same UserData key from dR.
    ''' </summary>
    Private Sub AddDetailRows(dR As DataRow, bZeich As String)
        Try
            Dim aktBr As Boolean
            ' aktBr is true in every mode except Vorlage, so only Vorlage skips the caption row.
            aktBr = If(_mode = DatabaseUpdater.HighlightKind.Vorlage, False, True)
            Dim row As C1.Win.C1FlexGrid.Row
            If aktBr Then
                row = DataGrid.Rows.Add
                If PermissionLevel < 2 Then row.AllowEditing = False
                row.IsNode = False
                row.AllowEditing = False
                row.Height = RowHeight
                row.UserData = dR(ResourceStrings.LookupString(60524))
                row(3) = bZeich
                Dim rg As C1.Win.C1FlexGrid.CellRange = DataGrid.GetCellRange(row.Index, 3, row.Index, DataGrid.Cols.Count - 1)
                rg.Style = DataGrid.Styles(ResourceStrings.LookupString(164302))
                DataGrid.MergedRanges.Add(rg)
            End If
            row = DataGrid.Rows.Add
            If PermissionLevel < 2 Then row.AllowEditing = False
            row.IsNode = False
            row.Height = RowHeight + CInt(DatabaseUpdater.UiScale * 7)
            row.UserData = dR(ResourceStrings.LookupString(60524))
            ' A null in the column 4 field shows as True, while a null in the column 5 field shows
            ' as False.
            If dR(ResourceStrings.LookupString(36779)) Is DBNull.Value Then
                row(4) = True
            Else
                row(4) = CBool(dR(ResourceStrings.LookupString(36779)))
            End If
            DataGrid.SetCellStyle(row.Index, 4, DataGrid.Styles(ResourceStrings.LookupString(142630)))
            If dR(ResourceStrings.LookupString(36754)) Is DBNull.Value Then
                row(5) = False
            Else
                row(5) = dR(ResourceStrings.LookupString(36754))
            End If
            DataGrid.SetCellStyle(row.Index, 5, DataGrid.Styles(ResourceStrings.LookupString(36754)))

            ' Column 6 stays without text, so its style alone shows the field's state. The checks
            ' run in order and a later match overrides an earlier style. A value that matches no
            ' check keeps the column's default style.
            row(6) = ""
            If dR(ResourceStrings.LookupString(36761)) Is DBNull.Value Then DataGrid.SetCellStyle(row.Index, 6, DataGrid.Styles(ResourceStrings.LookupString(164148)))
            If String.Equals(dR(ResourceStrings.LookupString(36761)).ToString(), ResourceStrings.LookupString(164156)) Then DataGrid.SetCellStyle(row.Index, 6, DataGrid.Styles(ResourceStrings.LookupString(164148)))
            If String.Equals(dR(ResourceStrings.LookupString(36761)).ToString(), ResourceStrings.LookupString(164143)) Then DataGrid.SetCellStyle(row.Index, 6, DataGrid.Styles(ResourceStrings.LookupString(164138)))

            If String.Equals(dR(ResourceStrings.LookupString(36761)).ToString(), ResourceStrings.LookupString(164118)) Then DataGrid.SetCellStyle(row.Index, 6, DataGrid.Styles(ResourceStrings.LookupString(164127)))

            If String.Equals(dR(ResourceStrings.LookupString(36761)).ToString(), ResourceStrings.LookupString(164121)) Then DataGrid.SetCellStyle(row.Index, 6, DataGrid.Styles(ResourceStrings.LookupString(164098)))

            If dR(ResourceStrings.LookupString(36749)) Is DBNull.Value Then
                row(7) = ""
            Else
                row(7) = dR(ResourceStrings.LookupString(36749))
            End If
            DataGrid.SetCellStyle(row.Index, 7, DataGrid.Styles(ResourceStrings.LookupString(36749)))
            If dR(ResourceStrings.LookupString(37999)) Is DBNull.Value Then
                row(8) = ""
            Else
                row(8) = dR(ResourceStrings.LookupString(37999))
            End If
            ' The style of column 8 depends on the mode, not on the value.
            If _mode = DatabaseUpdater.HighlightKind.Vorlage Then DataGrid.SetCellStyle(row.Index, 8, DataGrid.Styles(ResourceStrings.LookupString(65270))) Else DataGrid.SetCellStyle(row.Index, 8, DataGrid.Styles(ResourceStrings.LookupString(153059)))
            ' Gefaehrdungsbeschreibung and Vorlage fill column 10 from one field, and every other
            ' mode uses a different field.
            If _mode = DatabaseUpdater.HighlightKind.Gefaehrdungsbeschreibung Or _mode = DatabaseUpdater.HighlightKind.Vorlage Then
                If dR(ResourceStrings.LookupString(37973)) Is DBNull.Value Then row(10) = "" Else row(10) = dR(ResourceStrings.LookupString(37973))
            Else
                If dR(ResourceStrings.LookupString(164109)) Is DBNull.Value Then row(10) = "" Else row(10) = dR(ResourceStrings.LookupString(164109))
            End If
            DataGrid.SetCellStyle(row.Index, 10, DataGrid.Styles(ResourceStrings.LookupString(43516)))
            Dim dtStr As String
            dtStr = ResourceStrings.LookupString(36853)
            DataGrid.SetCellStyle(row.Index, 9, DataGrid.Styles(ResourceStrings.LookupString(2076)))
            ' A null date clears column 9. Text of 7 characters or fewer leaves the cell unset.
            ' Longer text goes through CDate, which uses the current culture and throws on text it
            ' cannot parse; the catch then ends the method with the rest of the row empty.
            If dR(dtStr) Is DBNull.Value Then
                row(9) = Nothing
            Else
                If dR(dtStr).ToString.Length > 7 Then
                    row(9) = CDate(dR(dtStr).ToString)
                End If
            End If
            ' Column 11 shows how many SettingsData rows match this hazard. The filter is a
            ' looked-up prefix joined with the key, and the key field depends on the mode as for
            ' column 10. _matchingRows is overwritten on each call.
            If _mode = DatabaseUpdater.HighlightKind.Gefaehrdungsbeschreibung Or _mode = DatabaseUpdater.HighlightKind.Vorlage Then
                _matchingRows = SettingsData.Tabelle.Select(ResourceStrings.LookupString(65194) & dR(ResourceStrings.LookupString(60524)).ToString)
            Else
                _matchingRows = SettingsData.Tabelle.Select(ResourceStrings.LookupString(65194) & dR(ResourceStrings.LookupString(227)).ToString)
            End If
            row(11) = _matchingRows.Length
            DataGrid.SetCellStyle(row.Index, 11, DataGrid.Styles(ResourceStrings.LookupString(65165)))

            ' A null in column 12 shows as empty text.
            If dR(ResourceStrings.LookupString(2688)) Is DBNull.Value Then
                row(12) = ""
            Else
                row(12) = dR(ResourceStrings.LookupString(2688))
            End If

            DataGrid.SetCellStyle(row.Index, 12, DataGrid.Styles(ResourceStrings.LookupString(164199)))

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the whole tree. Each module in LIAuswahl becomes a level 0 node, and each of its
    ''' coordination numbers from DicKoordDatbau becomes a level 1 node. Each coordination entry
    ''' assigned to HauptNr runs a hazard query that becomes a level 2 group node with detail rows.
    ''' </summary>
    Private Sub LoadTree()
        Try
            ' Only the header row 0 is kept, and the old merges are cleared so they cannot span
            ' the new rows.
            DataGrid.Cols.Count = 12
            DataGrid.BeginUpdate()
            DataGrid.Rows.Count = 1
            DataGrid.MergedRanges.Clear()
            Dim row As C1.Win.C1FlexGrid.Row
            Dim rg As C1.Win.C1FlexGrid.CellRange
            Dim dbKoordination As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
            Dim drAuswahl() As DataRow
            Dim koordListe As List(Of Integer)
            Dim dbGefaehrdung As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim dbZuordnung As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim bereitsEingefuegt As New List(Of Integer)
            Dim dbReserve As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim filterZusatz As String = ""
            DetailLabel.Text = ResourceStrings.LookupString(58101)
            Dim sql As String
            ' DetailLabel moves 5 pixels right on each call, and CountLabel and TotalLabel follow
            ' its right edge with 2 pixel gaps. With DetailLabel at X 10 and width 100, it moves
            ' to 15 and CountLabel lands at 117.
            Dim pt As Point = DetailLabel.Location
            pt.X = pt.X + 5
            DetailLabel.Location = pt
            pt.X = DetailLabel.Location.X + DetailLabel.Width + 2
            CountLabel.Location = pt
            CountLabel.Text = ResourceStrings.LookupString(9679)
            pt.X = CountLabel.Location.X + CountLabel.Width + 2
            TotalLabel.Location = pt
            TotalLabel.Text = ResourceStrings.LookupString(9488)
            NoteLabel.Visible = False
            DataGrid.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
            ' SettingsData must be loaded before the loop because AddDetailRows counts its rows.
            ' The assignment table is limited by a query ending in HauptNr.
            _documentData.HoleDaten(ResourceStrings.LookupString(164205), True, False)
            SettingsData.HoleDaten(ResourceStrings.LookupString(164175), True, False)
            dbKoordination.HoleDaten(ResourceStrings.LookupString(165523), True, False)
            dbZuordnung.HoleDaten(ResourceStrings.LookupString(165617) & HauptNr, True, False)
            For Each modEintrag As KeyValuePair(Of Integer, Moddaten) In LIAuswahl
                row = DataGrid.Rows.Add
                If PermissionLevel < 2 Then row.AllowEditing = False
                row.IsNode = True
                row.Node.Level = 0
                row.AllowEditing = False
                row.Height = RowHeight
                row.UserData = modEintrag.Value.ID
                row(0) = modEintrag.Value.Modname
                ' The module name spans all columns through one merged, styled range.
                rg = DataGrid.GetCellRange(row.Index, 0, row.Index, DataGrid.Cols.Count - 1)
                rg.Style = DataGrid.Styles(ResourceStrings.LookupString(164405))
                DataGrid.MergedRanges.Add(rg)
                koordListe = DicKoordDatbau(modEintrag.Value.ID)
                For Each koordNr As Integer In koordListe
                    ' At least one coordination row must match koordNr, because drAuswahl(0)
                    ' throws on an empty result and the catch then stops the whole build.
                    drAuswahl = dbKoordination.Tabelle.Select(ResourceStrings.LookupString(165581) & koordNr)
                    Dim koordName As String = drAuswahl(0)(ResourceStrings.LookupString(165576)).ToString()
                    row = DataGrid.Rows.Add
                    If PermissionLevel < 2 Then row.AllowEditing = False
                    row.IsNode = True
                    row.Node.Level = 1
                    row.AllowEditing = False
                    row.Height = RowHeight
                    row.UserData = koordNr
                    row(1) = koordName
                    rg = DataGrid.GetCellRange(row.Index, 1, row.Index, DataGrid.Cols.Count - 1)
                    rg.Style = DataGrid.Styles(ResourceStrings.LookupString(165411))
                    DataGrid.MergedRanges.Add(rg)
                    ' Only the first assignment row for this coordination number and HauptNr is
                    ' used, and its key becomes refNr.
                    drAuswahl = dbZuordnung.Tabelle.Select(ResourceStrings.LookupString(165418) & koordNr & ResourceStrings.LookupString(165377) & HauptNr.ToString())
                    If drAuswahl.Count > 0 Then
                        Dim refNr As Integer = CInt(drAuswahl(0)(ResourceStrings.LookupString(227)).ToString())
                        sql = ResourceStrings.LookupString(165503)
                        sql = sql & ResourceStrings.LookupString(165887) & refNr.ToString()
                        ' This first run of the query, without filters, supplies the rows that
                        ' HilfsfunktionRTFAbgleichDB checks against the Zustaendig and Sonstiges
                        ' criteria.
                        dbGefaehrdung.HoleDaten(sql, True, False)
                        filterZusatz = GetLicenseFilter()
                        Dim dtAbgleich As New DataTable
                        dtAbgleich = HilfsfunktionRTFAbgleichDB(dbGefaehrdung)
                        Dim filter As String = ""
                        If dtAbgleich.Rows.Count > 0 Then
                            ' A criterion is skipped when it is Nothing or starts with the
                            ' looked-up prefix. When both apply, they are joined with a connector.
                            If Zustaendig IsNot Nothing AndAlso Not Zustaendig.StartsWith(ResourceStrings.LookupString(165741)) Then filter = filter & ResourceStrings.LookupString(165736) & Zustaendig & ResourceStrings.LookupString(11527)
                            If Sonstiges IsNot Nothing AndAlso Not Sonstiges.StartsWith(ResourceStrings.LookupString(165741)) Then
                                If filter <> "" Then filter &= ResourceStrings.LookupString(85535)
                                filter = filter & ResourceStrings.LookupString(165701) & Sonstiges & ResourceStrings.LookupString(11527)
                            End If
                            If filter <> "" Then
                                ' The IDs of the matching rows become a separated list that limits
                                ' the query. For IDs 4 and 9 the list is 4, then the separator,
                                ' then 9.
                                Dim drTreffer() As DataRow = dtAbgleich.Select(filter)
                                If drTreffer.Count > 0 Then
                                    sql &= ResourceStrings.LookupString(165040)
                                    Dim idListe As String = ""
                                    For Each drTreffer1 As DataRow In drTreffer
                                        If idListe <> "" Then idListe &= ResourceStrings.LookupString(10201)
                                        idListe &= drTreffer1(ResourceStrings.LookupString(227)).ToString()
                                    Next
                                    sql = sql & ResourceStrings.LookupString(60405) & idListe & ResourceStrings.LookupString(54824)
                                Else
                                    ' No hazard of this entry fits the filter, so it gets no
                                    ' rows.
                                    Continue For
                                End If
                            End If
                        End If
                        ' The license filter is appended only when it is longer than 5 characters,
                        ' so a short or empty result leaves the query as it is.
                        If filterZusatz.Length > 5 Then sql &= filterZusatz
                        ' The two replacements run after all filter parts are appended, so they
                        ' also change those parts. The closing text is added afterwards and is not
                        ' affected by them.
                        sql = sql.Replace(ResourceStrings.LookupString(59723), ResourceStrings.LookupString(29325))
                        sql = sql.Replace(ResourceStrings.LookupString(164545), ResourceStrings.LookupString(164553))
                        sql &= ResourceStrings.LookupString(165012)
                        dbGefaehrdung.HoleDaten(sql, True, False)
                        ' An entry whose final query finds no hazard gets no group row.
                        If dbGefaehrdung.Tabelle.Rows.Count = 0 Then Continue For
                        ' Each coordination entry with results gets one level 2 group row,
                        ' captioned from the first result row.
                        row = DataGrid.Rows.Add
                        If PermissionLevel < 2 Then row.AllowEditing = False
                        row.IsNode = True
                        row.Node.Level = 2
                        row.AllowEditing = False
                        row.Height = RowHeight
                        ' The group caption comes from the first result row.
                        row(2) = dbGefaehrdung.Tabelle.Rows(0)(ResourceStrings.LookupString(65219))
                        ' bereitsEingefuegt lasts for the whole build, so a hazard ID already
                        ' placed under an earlier entry is skipped here. If every ID is a repeat,
                        ' the group row stays with no children. Its UserData ends up as the last
                        ' newly added ID.
                        For Each drGef As DataRow In dbGefaehrdung.Tabelle.Rows
                            If Not bereitsEingefuegt.Contains(CInt(drGef(ResourceStrings.LookupString(165109)).ToString())) Then
                                bereitsEingefuegt.Add(CInt(drGef(ResourceStrings.LookupString(165109)).ToString()))
                                row.UserData = CInt(drGef(ResourceStrings.LookupString(165109)).ToString())
                                rg = DataGrid.GetCellRange(row.Index, 2, row.Index, DataGrid.Cols.Count - 1)
                                rg.Style = DataGrid.Styles(ResourceStrings.LookupString(165118))
                                DataGrid.MergedRanges.Add(rg)
                                ' The field value passed as bZeich becomes the caption row's text
                                ' in AddDetailRows.
                                AddDetailRows(drGef, drGef(ResourceStrings.LookupString(11740)).ToString())
                            End If
                        Next
                    End If
                Next
            Next
            ' Header cells 4 to 11 get a shared style.
            For spalte As Integer = 4 To 11
                DataGrid.SetCellStyle(0, spalte, DataGrid.Styles(ResourceStrings.LookupString(163981)))
            Next
            ' The short layout runs after the rows exist, so the tree's columns get their final
            ' captions and widths.
            ApplyShortColumnLayout()
            ' Every visible node row below the header is expanded. And evaluates both conditions,
            ' which is harmless here because the index is always in range.
            For i As Integer = 0 To DataGrid.Rows.Count - 1
                If i > 0 And DataGrid.Rows(i).IsVisible Then
                    If DataGrid.Rows(i).IsNode Then DataGrid.Rows(i).Node.Collapsed = False
                End If
            Next
            DataGrid.EndUpdate()
            ' The header height is set after EndUpdate and is not scaled by UiScale.
            DataGrid.Rows(0).Height = 40
        Catch ex As Exception
            ' An error reported here skips the rest of the build, including EndUpdate.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
End Class
