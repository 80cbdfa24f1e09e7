' Drives printing, column sorting, double-click actions and edit tracking for the employee form.
' Two print menu items call PrintReport, which reads either RosterGrid or DeploymentStatusGrid,
' looks up each row's record by ID, and passes a DataSet plus a parameter Hashtable to
' clsBerichteKreieren. The header-click handlers sort the icon column by the numeric status column
' and then call ApplyStatusIcons. ApplyStatusIcons redraws each row's image and tooltip from that
' status number, using the same four DocumentKind cases that PrintReport uses to pick image paths.
' Double-click handlers ignore the header row, and the handlers wrapped in Try send exceptions to
' clsJvErr.jvErr.
Imports System.ComponentModel
Imports lorreVel

Partial Public Class frmMitarbeiter_II
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clears one column on the record behind the first selected RosterGrid row, after a Yes/No
    ''' prompt that shows that row's cell value, and then reloads the second status grid. The whole
    ''' action is blocked while _currentState is Zugriff.
    ''' </summary>
    Private Sub DeleteSelectedQuali()
        If _currentState = DatabaseUpdater.Zustand.Zugriff Then
            MsgBox(ResourceStrings.LookupString(340405), MsgBoxStyle.Information) '"Statusänderung im Zugriffs-Modus nicht möglich"
            Exit Sub
        End If
        Try
            ' SelectedRows(0) is read below, so an empty selection must stop here; when several
            ' rows are selected, only SelectedRows(0) is handled.
            If RosterGrid.SelectedRows.Count = 0 Then
                MsgBox(ResourceStrings.LookupString(333467), MsgBoxStyle.Information, ResourceStrings.LookupString(29299)) 'Es ist keine Zeile zum Löschen markiert
                Exit Sub
            Else
                Dim dgr As DataGridViewRow = RosterGrid.SelectedRows(0)
                If MsgBox(ResourceStrings.LookupString(333537) & dgr.Cells(ResourceStrings.LookupString(325753)).Value.ToString & ResourceStrings.LookupString(333521), MsgBoxStyle.YesNo, ResourceStrings.LookupString(333362)) = vbYes Then ' " In Leistungsstatus umwandeln?", "Statusänderung"
                    ' Integer.Parse throws on an empty or non-numeric ID cell; the Catch reports
                    ' it and nothing is saved.
                    Dim imaID As Integer = Integer.Parse(dgr.Cells(ResourceStrings.LookupString(333542)).Value.ToString)
                    Dim qudb As New DBDaten(AppGlobals.FDB)
                    qudb.HoleDaten(ResourceStrings.LookupString(333354) & imaID, True, False) 'SELECT * from Ma_Und_ILV Where ID='
                    ' Only an exact single match is changed. Zero matches or several matches show
                    ' a message and leave the database as it was.
                    If qudb.AnzahlZeilen = 1 Then
                        ' The record is kept and only this column is set to DBNull before
                        ' Speichern writes the table back.
                        qudb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(81017)) = DBNull.Value 'AG_bestaetigt=NULL
                        qudb.Speichern()
                    Else
                        MsgBox(ResourceStrings.LookupString(333428))
                    End If
                    ' The grid is reloaded on both the saved path and the not-found path, so it
                    ' shows the database state either way.
                    LoadSecondStatusGrid()
                End If

            End If
            ' Also reached when the user answers No, so control states are refreshed on every
            ' non-error path except the two early exits.
            UpdateControlStates()
            Exit Sub
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' True makes PrintReport read RosterGrid.
    ''' </summary>
    Private Sub OnPrintQualiClick(sender As System.Object, e As System.EventArgs) Handles PrintQualiMenuItem.Click
        PrintReport(True)
    End Sub

    ''' <summary>
    ''' False makes PrintReport read DeploymentStatusGrid.
    ''' </summary>
    Private Sub OnPrintUnterweisungClick(sender As System.Object, e As System.EventArgs) Handles PrintUnterweisungMenuItem.Click
        PrintReport(False)
    End Sub

    ''' <summary>
    ''' lstl True prints RosterGrid and False prints DeploymentStatusGrid, each with its own title and
    ''' list name. An empty grid only shows a message and nothing is printed.
    ''' </summary>
    Private Sub PrintReport(ByVal lstl As Boolean)
        Try
            ' druckenMoeglich stays False when the chosen grid has no rows. Both branches show the
            ' same message; only the grid being tested differs.
            Dim druckenMoeglich As Boolean = False
            Dim keineDaten As String = ResourceStrings.LookupString(332234)
            If lstl Then
                If RosterGrid.Rows.Count = 0 Then
                    MsgBox(keineDaten, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Else
                    druckenMoeglich = True
                End If
            Else
                If DeploymentStatusGrid.Rows.Count = 0 Then
                    MsgBox(keineDaten, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Else
                    druckenMoeglich = True
                End If
            End If
            If Not druckenMoeglich Then Exit Sub

            ' Status, Mandant, Name, Vorname, Abteilung, Pers.Nr, Datum 
            Dim Druckdatum As String = Now.ToShortDateString
            ' Parameter holds name/value pairs for the report. Hashtable.Add throws
            ' ArgumentException on a key that is already present, so each key may be added only
            ' once per call.
            Dim Parameter As New Hashtable
            Dim bez As String = ""
            ' bez joins the two text boxes, SecondTextBox first, with a separator taken from the
            ' resource table.
            bez = SecondTextBox.Text & ResourceStrings.LookupString(29325) & FirstTextBox.Text
            Dim bmk As New clsBerichteKreieren
            Dim qudb As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim qudb2 As New lorreVel.DBDaten(AppGlobals.FDB)

            'Vorlage
            Dim BerichtsVorlage As String = Application.StartupPath & AppGlobals.PictureFolder

            Parameter.Add(ResourceStrings.LookupString(16309), DatabaseMaintenance.ReadSettingValue()) ' Firma
            Parameter.Add(ResourceStrings.LookupString(16319), Druckdatum)
            Parameter.Add(ResourceStrings.LookupString(102389), bez) ' Bereich!
            ' Both branches set the same two keys with different values, which gives each list its
            ' own title and list name.
            If lstl Then
                Parameter.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(3309))
                Parameter.Add(ResourceStrings.LookupString(257697), ResourceStrings.LookupString(23764))
            Else
                Parameter.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(254297))
                Parameter.Add(ResourceStrings.LookupString(257697), ResourceStrings.LookupString(29313))  ' ListName
            End If

            ' ReadSettingValue is called a second time here and stored under another key.
            Parameter.Add(ResourceStrings.LookupString(15608), DatabaseMaintenance.ReadSettingValue())

            ' datenb starts as Nothing and is passed to FillSummaryTable. The loops below call
            ' datenb.NewRow, so that call must supply the table.
            Dim datenb As DataTable = Nothing
            FillSummaryTable(datenb)

            If lstl Then
                Parameter.Add(ResourceStrings.LookupString(102398), ResourceStrings.LookupString(333401)) 'Unterweisungsfähig
                ' Each grid row costs one database query by ID. A row whose ID finds no record, or
                ' more than one, is left out of the printout without notice.
                For Each dgr As DataGridViewRow In RosterGrid.Rows
                    ' The ID cell is turned into text and back with CInt. An empty or non-numeric
                    ' cell throws, and the Catch then aborts the whole print.
                    qudb.HoleDaten(ResourceStrings.LookupString(333759) & CInt(dgr.Cells(ResourceStrings.LookupString(49221)).Value.ToString), True, False) 'Select * from Ma_Und_ilv where id =
                    If qudb.AnzahlZeilen = 1 Then
                        'Status, (Qualifizierung), Mandant, Name, Vorname, Abteilung, Pers.Nr, Datum
                        Dim dr As DataRow = datenb.NewRow
                        dr(ResourceStrings.LookupString(13887)) = dgr.Cells(ResourceStrings.LookupString(77981)).Value.ToString 'Status As String
                        ' Null columns become empty strings, so the report's text fields never
                        ' receive DBNull.
                        If qudb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(268270)) IsNot DBNull.Value Then
                            dr(ResourceStrings.LookupString(268270)) = qudb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(268270)) 'Mandant As String 
                        Else
                            dr(ResourceStrings.LookupString(268270)) = ""
                        End If
                        If qudb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(268272)) IsNot DBNull.Value Then
                            dr(ResourceStrings.LookupString(344057)) = qudb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(268272)).ToString  'Name As String 
                        Else
                            dr(ResourceStrings.LookupString(344057)) = ""
                        End If
                        If qudb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(151831)) IsNot DBNull.Value Then
                            dr(ResourceStrings.LookupString(344045)) = qudb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(151831)).ToString 'Vorname 
                        Else
                            dr(ResourceStrings.LookupString(344045)) = ""
                        End If
                        ' Kurzname is taken from the grid cell, while the name fields above come
                        ' from the queried record.
                        dr(ResourceStrings.LookupString(344030)) = dgr.Cells(ResourceStrings.LookupString(15960)).Value.ToString  'Kurzname 
                        ' The icon column receives a file path made of BerichtsVorlage plus one of
                        ' four path fields. For example, a row whose status equals Offen gets
                        ' BerichtsVorlage & _attestPath. A status that matches none of the four
                        ' kinds leaves the column unset for that row.
                        Select Case CInt(dgr.Cells(ResourceStrings.LookupString(152219)).Value) 'Status muss jetzt dem Bild entsprechen
                            Case DatabaseMaintenance.DocumentKind.Keintermin
                                dr(ResourceStrings.LookupString(102165)) = BerichtsVorlage & _formPath
                            Case DatabaseMaintenance.DocumentKind.Offen
                                dr(ResourceStrings.LookupString(102165)) = BerichtsVorlage & _attestPath
                            Case DatabaseMaintenance.DocumentKind.Ueberfaellig
                                dr(ResourceStrings.LookupString(102165)) = BerichtsVorlage & _letterPath
                            Case DatabaseMaintenance.DocumentKind.Ueberschritten
                                dr(ResourceStrings.LookupString(102165)) = BerichtsVorlage & _pathForKindTwo
                        End Select
                        datenb.Rows.Add(dr)
                    End If
                Next

            Else
                ' This branch reads the name fields from different source columns and sets no
                ' Mandant value.
                Parameter.Add(ResourceStrings.LookupString(102398), ResourceStrings.LookupString(333721)) 'Nicht unterweisungsfähig
                For Each dgr As DataGridViewRow In DeploymentStatusGrid.Rows
                    ' As in the other branch: one query per row, CInt on the ID text, and a row is
                    ' kept only on an exact single match.
                    qudb.HoleDaten(ResourceStrings.LookupString(333804) & CInt(dgr.Cells(ResourceStrings.LookupString(268419)).Value.ToString), True, False) 'Select * from Ma_Und_ilv where id =
                    If qudb.AnzahlZeilen = 1 Then
                        'Status, (Qualifizierung), Mandant, Name, Vorname, Abteilung, Pers.Nr, Datum

                        Dim dr As DataRow = datenb.NewRow
                        dr(ResourceStrings.LookupString(13887)) = dgr.Cells(ResourceStrings.LookupString(342198)).Value.ToString 'Status As String
                        If qudb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(268532)) IsNot DBNull.Value Then
                            dr(ResourceStrings.LookupString(344057)) = qudb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(268532)).ToString
                        Else
                            dr(ResourceStrings.LookupString(344057)) = ""
                        End If
                        If qudb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(80634)) IsNot DBNull.Value Then
                            dr(ResourceStrings.LookupString(344045)) = qudb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(80634)).ToString
                        Else
                            dr(ResourceStrings.LookupString(344045)) = ""
                        End If
                        dr(ResourceStrings.LookupString(344030)) = dgr.Cells(ResourceStrings.LookupString(15960)).Value.ToString  'Kurzname 

                        ' Uses the same status-to-path mapping as the RosterGrid branch, so both
                        ' lists point at the same image files for the same status.
                        Select Case CInt(dgr.Cells(ResourceStrings.LookupString(152219)).Value) 'Status muss jetzt dem Bild entsprechen
                            Case DatabaseMaintenance.DocumentKind.Keintermin
                                dr(ResourceStrings.LookupString(102165)) = BerichtsVorlage & _formPath
                            Case DatabaseMaintenance.DocumentKind.Offen
                                dr(ResourceStrings.LookupString(102165)) = BerichtsVorlage & _attestPath
                            Case DatabaseMaintenance.DocumentKind.Ueberfaellig
                                dr(ResourceStrings.LookupString(102165)) = BerichtsVorlage & _letterPath
                            Case DatabaseMaintenance.DocumentKind.Ueberschritten
                                dr(ResourceStrings.LookupString(102165)) = BerichtsVorlage & _pathForKindTwo
                        End Select

                        datenb.Rows.Add(dr)
                    End If
                Next

            End If
            ' A DataTable can belong to only one DataSet, so datenb is added here just for
            ' SchreibeBericht.
            Dim dstzudruck As New DataSet
            dstzudruck.Tables.Add(datenb)
            bmk.SchreibeBericht(dstzudruck, ResourceStrings.LookupString(333617), Parameter, True, True, False, "", "", False, Nothing, "", ResourceStrings.LookupString(29313), False)
            ' Tables.Clear detaches datenb from dstzudruck once the report has been written.
            dstzudruck.Tables.Clear()
            Exit Sub

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' The four menu items differ only in the number they pass to PrintListReport.
    ''' </summary>
    Private Sub OnMenuAction3Click(sender As System.Object, e As System.EventArgs) Handles MenuAction3Item.Click
        PrintListReport(3)
    End Sub

    Private Sub OnMenuAction4Click(sender As System.Object, e As System.EventArgs) Handles MenuAction4Item.Click
        PrintListReport(4)
    End Sub

    Private Sub OnMenuAction5Click(sender As System.Object, e As System.EventArgs) Handles MenuAction5Item.Click
        PrintListReport(5)
    End Sub

    Private Sub OnMenuAction6Click(sender As System.Object, e As System.EventArgs) Handles MenuAction6Item.Click
        PrintListReport(6)
    End Sub

    ''' <summary>
    ''' Refreshes five daily appointment collections with one TagesTermineholen call per TerminArt.
    ''' Each call gets its own dictionary and count from TagesTermine, plus start, end and advance
    ''' settings that share a prefix.
    ''' </summary>
    Private Sub LoadDailyTermine()

        Try
            ' When adding a further kind, keep the dictionary, count, settings prefix and
            ' TerminArt matched to each other, as in each of these five calls.
            DatabaseUpdater.TagesTermine.TagesTermineholen(DatabaseUpdater.TagesTermine.DicTUnterweisungH, DatabaseUpdater.TagesTermine.AnzahlTUnterweisungH, My.Settings.TagesUnterwAnfang, My.Settings.TagesUnterwEnde,
                                     My.Settings.TagesUnterwVoraus, TerminArt.Unterweisung)

            DatabaseUpdater.TagesTermine.TagesTermineholen(DatabaseUpdater.TagesTermine.DicTQualifH, DatabaseUpdater.TagesTermine.AnzahlTQualifH, My.Settings.TagesQualiAnfang, My.Settings.TagesQualiEnde,
                                     My.Settings.TagesQualiVoraus, TerminArt.Qualifikation)

            DatabaseUpdater.TagesTermine.TagesTermineholen(DatabaseUpdater.TagesTermine.DicTUWNWH, DatabaseUpdater.TagesTermine.AnzahlTUWNWH, My.Settings.TagesUNWAnfang, My.Settings.TagesUNWEnde,
                                     My.Settings.TagesUNWVoraus, TerminArt.UnterwNachweis)

            DatabaseUpdater.TagesTermine.TagesTermineholen(DatabaseUpdater.TagesTermine.DicTVorsorgeH, DatabaseUpdater.TagesTermine.AnzahlTVorsorgeH, My.Settings.TagesAMVorsAnfang, My.Settings.TagesAMVorsEnde,
                                     My.Settings.TagesAMVorsVoraus, TerminArt.Vorsorge)

            DatabaseUpdater.TagesTermine.TagesTermineholen(DatabaseUpdater.TagesTermine.DicTEignuH, DatabaseUpdater.TagesTermine.AnzahlTEignuH, My.Settings.TagesEignuAnfang, My.Settings.TagesEignuEnde,
                                     My.Settings.TagesEignuVoraus, TerminArt.Eignu)

            'Neu festlegen, welche Termine zu sehen sind
            DatabaseUpdater.TagesTermine.gTgsTrmAnzeigeSetzen()

        Catch ex As Exception
            ' All five calls and the display update share one Try, so an exception skips every
            ' step after the one that failed.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' A click on the icon column sorts by the numeric status column instead, because the icon
    ''' cells hold images. The glyph on the icon column is toggled by hand: Ascending leads to a
    ''' descending sort, and None or Descending leads to an ascending sort.
    ''' </summary>
    Private Sub OnQualiHeaderClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        Try
            If dgvQuali.Columns(e.ColumnIndex).Name = ResourceStrings.LookupString(102165) Then
                If dgvQuali.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
                    dgvQuali.Sort(dgvQuali.Columns(ResourceStrings.LookupString(152219)), System.ComponentModel.ListSortDirection.Descending)
                    dgvQuali.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Descending

                Else
                    dgvQuali.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Ascending
                    dgvQuali.Sort(dgvQuali.Columns(ResourceStrings.LookupString(152219)), System.ComponentModel.ListSortDirection.Ascending)
                End If
            End If
            ' Runs after every header click, including clicks on other columns that are not sorted
            ' here, and rewrites each row's icon and tooltip.
            ApplyStatusIcons(dgvQuali)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' The same icon-column sort as OnQualiHeaderClick, applied to DetailGrid.
    ''' </summary>
    Private Sub OnAabpHeaderClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DetailGrid.ColumnHeaderMouseClick
        Try
            If DetailGrid.Columns(e.ColumnIndex).Name = ResourceStrings.LookupString(102165) Then
                If DetailGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
                    DetailGrid.Sort(DetailGrid.Columns(ResourceStrings.LookupString(152219)), System.ComponentModel.ListSortDirection.Descending)
                    DetailGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Descending

                Else
                    DetailGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Ascending
                    DetailGrid.Sort(DetailGrid.Columns(ResourceStrings.LookupString(152219)), System.ComponentModel.ListSortDirection.Ascending)
                End If
            End If
            ApplyStatusIcons(DetailGrid)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Maps each row's numeric status to an image from My.Resources and a tooltip, using the same
    ''' four DocumentKind cases as PrintReport. Keintermin and Ueberschritten share one tooltip
    ''' string but get different images.
    ''' </summary>
    Private Sub ApplyStatusIcons(ByVal dgv As DataGridView)
        Try
            For Each dgr As DataGridViewRow In dgv.Rows
                ' CInt throws on a DBNull or non-numeric status. That ends the loop at that row
                ' and leaves the later rows as they were.
                Select Case CInt(dgr.Cells(ResourceStrings.LookupString(152219)).Value)
                    Case DatabaseMaintenance.DocumentKind.Keintermin
                        dgr.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxu
                        dgr.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(152178) 'Anlass überschritten!"
                    Case DatabaseMaintenance.DocumentKind.Offen
                        dgr.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxs
                        dgr.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(2308) 'Kein Termin

                    Case DatabaseMaintenance.DocumentKind.Ueberfaellig
                        dgr.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxx
                        dgr.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(2401) 'Terminanlass fällig am .Datum"
                    Case DatabaseMaintenance.DocumentKind.Ueberschritten
                        dgr.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxz
                        dgr.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(152178) 'Anlass überschritten!"
                    ' Any other status leaves the cell's previous image and tooltip untouched.
                    Case Else

                End Select

            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' RowIndex is -1 for the column header row, so a double-click on the header opens nothing.
    ''' </summary>
    Private Sub OnCellClickOpenSchulung(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles SummaryGrid.CellDoubleClick
        If e.RowIndex > -1 Then
            openSchulung()
        End If
    End Sub

    ''' <summary>
    ''' The menu path to the same openSchulung that a SummaryGrid row double-click uses.
    ''' </summary>
    Private Sub OnOpenSchulungClick(sender As System.Object, e As System.EventArgs) Handles OpenSchulungMenuItem.Click
        openSchulung()
    End Sub

    ''' <summary>
    ''' Header double-clicks are ignored; a ReviewGrid data row opens openUnterweisung.
    ''' </summary>
    Private Sub OnCellClickOpenUnterweisung(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ReviewGrid.CellDoubleClick
        If e.RowIndex > -1 Then
            openUnterweisung()
        End If
    End Sub

    ''' <summary>
    ''' ArchiveGrid passes True to OpenKarteiEntry and then refreshes the Vorsorge overview;
    ''' HistoryGrid does the same with False and RefreshOverview. The refresh runs only after
    ''' OpenKarteiEntry returns.
    ''' </summary>
    Private Sub OnCellClickSetFlagAndRefresh(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ArchiveGrid.CellDoubleClick
        If e.RowIndex > -1 Then
            OpenKarteiEntry(True)
            RefreshVorsorgeOverview()
        End If
    End Sub

    ''' <summary>
    ''' Hands ArchiveGrid and the clicked column to the shared sort routine.
    ''' </summary>
    Private Sub OnAabtHeaderClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles ArchiveGrid.ColumnHeaderMouseClick
        Try
            SortGridOnHeaderClick(e.ColumnIndex, ArchiveGrid)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' HistoryGrid counterpart of the ArchiveGrid double-click, passing False and refreshing the
    ''' general overview.
    ''' </summary>
    Private Sub OnCellClickClearFlagAndRefresh(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles HistoryGrid.CellDoubleClick
        If e.RowIndex > -1 Then
            OpenKarteiEntry(False)
            RefreshOverview()
        End If
    End Sub

    ''' <summary>
    ''' Hands HistoryGrid and the clicked column to the shared sort routine.
    ''' </summary>
    Private Sub OnAabsHeaderClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles HistoryGrid.ColumnHeaderMouseClick
        Try
            SortGridOnHeaderClick(e.ColumnIndex, HistoryGrid)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Shared form of the icon-column sort that the per-grid header handlers repeat. The grid needs
    ''' both columns looked up by name: if the status column is missing, Sort throws and the Catch
    ''' reports it.
    ''' </summary>
    Private Sub SortGridOnHeaderClick(ByVal columnindex As Integer, ByVal dgv As DataGridView)
        Try
            If dgv.Columns(columnindex).Name = ResourceStrings.LookupString(102165) Then
                If dgv.Columns(columnindex).HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
                    dgv.Sort(dgv.Columns(ResourceStrings.LookupString(152219)), System.ComponentModel.ListSortDirection.Descending)
                    dgv.Columns(columnindex).HeaderCell.SortGlyphDirection = SortOrder.Descending

                Else
                    dgv.Columns(columnindex).HeaderCell.SortGlyphDirection = SortOrder.Ascending
                    dgv.Sort(dgv.Columns(ResourceStrings.LookupString(152219)), System.ComponentModel.ListSortDirection.Ascending)
                End If
            End If
            ' Icons are reapplied even when the clicked column was not the icon column.
            ApplyStatusIcons(dgv)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' The RosterGrid variant. PrintReport(True) reads the same status column from these rows to
    ''' choose image paths.
    ''' </summary>
    Private Sub OnAabuHeaderClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles RosterGrid.ColumnHeaderMouseClick

        Try
            If RosterGrid.Columns(e.ColumnIndex).Name = ResourceStrings.LookupString(102165) Then
                If RosterGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
                    RosterGrid.Sort(RosterGrid.Columns(ResourceStrings.LookupString(152219)), System.ComponentModel.ListSortDirection.Descending)
                    RosterGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Descending

                Else
                    RosterGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Ascending
                    RosterGrid.Sort(RosterGrid.Columns(ResourceStrings.LookupString(152219)), System.ComponentModel.ListSortDirection.Ascending)
                End If
            End If
            ApplyStatusIcons(RosterGrid)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' The DeploymentStatusGrid variant of the same icon-column sort.
    ''' </summary>
    Private Sub OnAabvHeaderClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        Try
            If DeploymentStatusGrid.Columns(e.ColumnIndex).Name = ResourceStrings.LookupString(102165) Then
                If DeploymentStatusGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
                    DeploymentStatusGrid.Sort(DeploymentStatusGrid.Columns(ResourceStrings.LookupString(152219)), System.ComponentModel.ListSortDirection.Descending)
                    DeploymentStatusGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Descending

                Else
                    DeploymentStatusGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Ascending
                    DeploymentStatusGrid.Sort(DeploymentStatusGrid.Columns(ResourceStrings.LookupString(152219)), System.ComponentModel.ListSortDirection.Ascending)
                End If
            End If
            ApplyStatusIcons(DeploymentStatusGrid)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Header double-clicks (RowIndex -1) are ignored; a data row opens EditPsaEntry.
    ''' </summary>
    Private Sub OnCellClickOpenDetails(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs)
        If e.RowIndex > -1 Then
            EditPsaEntry()
        End If
    End Sub

    ''' <summary>
    ''' A double-click on a RosterGrid data row passes control to EditSelectedEquipmentRow.
    ''' </summary>
    Private Sub OnCellClickRefreshQuali(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles RosterGrid.CellDoubleClick
        If e.RowIndex > -1 Then
            EditSelectedEquipmentRow()
        End If
    End Sub

    ''' <summary>
    ''' _isLoading suppresses the change flag while fields are being filled, so loading a record
    ''' does not count as an edit.
    ''' </summary>
    Private Sub OnFieldChanged(sender As System.Object, e As System.EventArgs)
        If Not _isLoading Then
            TwoButtonsControl.HasChanged = True
        End If
    End Sub

    ''' <summary>
    ''' The same _isLoading guard as OnFieldChanged, raised for checked changes.
    ''' </summary>
    Private Sub OnCheckedChanged(sender As System.Object, e As System.EventArgs)
        If Not _isLoading Then
            TwoButtonsControl.HasChanged = True
        End If
    End Sub

    ''' <summary>
    ''' A heuristic check on EmailTextBox. It never rejects the input; it only warns, and an empty
    ''' field is skipped entirely.
    ''' </summary>
    Private Sub ValidateEmailAddress(sender As System.Object, e As System.EventArgs)
        'Mailadressen prüfen, nur ein @ usw.
        Dim regelgepruefteMailAdresse As Boolean = True

        Try
            If EmailTextBox.Text <> "" Then
                ' Both marker strings must appear somewhere in the text, or the address is
                ' flagged.
                If Not EmailTextBox.Text.Contains(ResourceStrings.LookupString(22237)) Then
                    regelgepruefteMailAdresse = False
                End If
                If Not EmailTextBox.Text.Contains(ResourceStrings.LookupString(333602)) Then
                    regelgepruefteMailAdresse = False
                End If

                ' Splitting on '@' gives one more part than there are '@' signs, so a@b@c yields
                ' three parts and is flagged.
                If EmailTextBox.Text.Split("@"c).Length > 2 Then
                    regelgepruefteMailAdresse = False
                End If
                If regelgepruefteMailAdresse Then
                    Dim posAt As Integer
                    Dim posP As Integer
                    ' Only reached when both markers are present, so neither index is -1 here.
                    posAt = EmailTextBox.Text.LastIndexOf(ResourceStrings.LookupString(22237))
                    posP = EmailTextBox.Text.IndexOf(ResourceStrings.LookupString(333602))
                    ' abstand is the last position of the first marker minus the first position of
                    ' the second. For example, positions 10 and 3 give 7 and pass, while 5 and 3
                    ' give 2 and fail the minimum of 4.
                    Dim abstand As Integer = posAt - posP
                    If abstand < 4 Then
                        regelgepruefteMailAdresse = False
                    End If
                End If
                If Not regelgepruefteMailAdresse Then
                    ' Yes keeps the address as typed; No moves focus back to the field for
                    ' correction.
                    If MsgBox(ResourceStrings.LookupString(333600) & EmailTextBox.Text, MsgBoxStyle.YesNo) = vbNo Then ' "MailAdresse seltsam"
                        EmailTextBox.Focus()
                    End If
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' ReturnToSelection is shared state in DatabaseUpdater. When it is True, the selection dialog
    ''' is shown with this form's name. When it is False, this close skips the dialog once and the
    ''' flag is reset to True, so the next close shows it again.
    ''' </summary>
    Private Sub OnFormClosing(sender As System.Object, e As System.ComponentModel.CancelEventArgs)
        If DatabaseUpdater.ReturnToSelection Then
            DatabaseUpdater.ShowSelectionDialog(Me.Name)
        Else
            DatabaseUpdater.ReturnToSelection = True
        End If
    End Sub

End Class
