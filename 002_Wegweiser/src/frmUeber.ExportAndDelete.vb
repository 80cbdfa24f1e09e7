' Builds two reports and a state change from the rows of PagesGrid, and reloads views when filter
' controls change. Each export reads every grid row's first cell, appends it to a query, and
' copies each fetched row into a new DataTable together with values from the grid row. The table
' is then put in a DataSet and handed to clsBerichteKreieren.SchreibeBericht along with a
' Hashtable of parameters. DeleteSelectedRows sets the state field of the selected records to
' Zustand.aktiv and saves each one, asking once per call when a related lookup finds matches; it
' refreshes appointments and tab data only after at least one save. _expandedFlag makes the combo
' and radio handlers return without reloading, and _modeFlag holds the mode that RefreshTabData
' runs under.
Imports combit.ListLabel26
Imports C1.Win.C1List
Imports C1.Win.C1FlexGrid
Imports Gefährdungsbeurteilungen
Imports lorreVel

Partial Public Class frmUeber
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills one output row per fetched database row for every grid row (selected or not), then
    ''' passes the finished table to the report writer.
    ''' </summary>
    Private Sub ExportStartupReport()
        Try
            ' Report parameters keyed by looked-up names; Hashtable.Add throws ArgumentException
            ' on a repeated key, so every key added here must differ.
            Dim hashtabPar As New Hashtable

            ' Base path built from the program's startup folder, reused as the prefix of two file
            ' parameters below.
            Dim strSQL_LL_Pth As String = Application.StartupPath & ResourceStrings.LookupString(105037)


            ' The wait cursor is reset after the Try block, so it is restored whether the report
            ' succeeds or an error is caught.
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            hashtabPar.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(588182))
            hashtabPar.Add(ResourceStrings.LookupString(16309), DatabaseMaintenance.ReadSettingValue())
            hashtabPar.Add(ResourceStrings.LookupString(16319), Now.ToShortDateString())

            hashtabPar.Add(ResourceStrings.LookupString(154457), strSQL_LL_Pth & ResourceStrings.LookupString(154432))
            hashtabPar.Add(ResourceStrings.LookupString(153779), strSQL_LL_Pth & ResourceStrings.LookupString(153761))
            hashtabPar.Add(ResourceStrings.LookupString(15608), DatabaseMaintenance.ReadSettingValue())

            Dim zus As List(Of DataTable) = New List(Of DataTable)
            Dim str As List(Of String) = New List(Of String)

            Dim tbGetter = New clsBerichteKreieren
            ' Nine columns: the first two use one looked-up type name and the other seven use a
            ' second one; the copy loop below fills them by the same names.
            Dim tbnachweisNeu5 = New DataTable
            tbnachweisNeu5.Columns.Add(ResourceStrings.LookupString(151775), Type.GetType(ResourceStrings.LookupString(61024)))
            tbnachweisNeu5.Columns.Add(ResourceStrings.LookupString(49221), Type.GetType(ResourceStrings.LookupString(61024)))
            tbnachweisNeu5.Columns.Add(ResourceStrings.LookupString(151745), Type.GetType(ResourceStrings.LookupString(16149)))
            tbnachweisNeu5.Columns.Add(ResourceStrings.LookupString(151600), Type.GetType(ResourceStrings.LookupString(16149)))
            tbnachweisNeu5.Columns.Add(ResourceStrings.LookupString(151589), Type.GetType(ResourceStrings.LookupString(16149)))
            tbnachweisNeu5.Columns.Add(ResourceStrings.LookupString(13887), Type.GetType(ResourceStrings.LookupString(16149)))
            tbnachweisNeu5.Columns.Add(ResourceStrings.LookupString(153755), Type.GetType(ResourceStrings.LookupString(16149)))
            tbnachweisNeu5.Columns.Add(ResourceStrings.LookupString(157674), Type.GetType(ResourceStrings.LookupString(16149)))
            tbnachweisNeu5.Columns.Add(ResourceStrings.LookupString(153743), Type.GetType(ResourceStrings.LookupString(16149)))
            ' The name the table carries inside the DataSet given to SchreibeBericht.
            tbnachweisNeu5.TableName = ResourceStrings.LookupString(153598)

            Dim copDataRow As DataRow
            ' A single DBDaten instance serves every grid row; the loop reads db.Tabelle right
            ' after each HoleDaten call, so it relies on Tabelle holding that call's result.
            Dim db = New DBDaten(AppGlobals.FDB)
            Dim ds As DataSet
            ' The first cell of each grid row is turned into a string and appended to the query
            ' prefix; a row whose cell is Nothing throws, and the Catch then stops the whole
            ' report.
            For i = 0 To PagesGrid.Rows.Count - 1
                db.HoleDaten(ResourceStrings.LookupString(151799) + PagesGrid.Rows(i).Cells(0).Value.ToString, True, False)
                ' A grid row whose query returns no rows adds nothing; one that returns several
                ' rows repeats its grid values on each copy.
                For Each drOrg As DataRow In db.Tabelle.Rows
                    copDataRow = tbnachweisNeu5.NewRow

                    ' Five columns are copied by name from the fetched row, so each name must
                    ' exist in both tables or the indexer throws.
                    copDataRow(ResourceStrings.LookupString(151775)) = drOrg(ResourceStrings.LookupString(151775))
                    copDataRow(ResourceStrings.LookupString(49221)) = drOrg(ResourceStrings.LookupString(49221))
                    copDataRow(ResourceStrings.LookupString(151745)) = drOrg(ResourceStrings.LookupString(151745))
                    copDataRow(ResourceStrings.LookupString(151600)) = drOrg(ResourceStrings.LookupString(151600))
                    copDataRow(ResourceStrings.LookupString(151589)) = drOrg(ResourceStrings.LookupString(151589))
                    ' These two columns come from the grid row's own cells, selected by column
                    ' name, and not from the database.
                    copDataRow(ResourceStrings.LookupString(13887)) = PagesGrid.Rows(i).Cells(ResourceStrings.LookupString(77981)).Value.ToString
                    copDataRow(ResourceStrings.LookupString(153755)) = PagesGrid.Rows(i).Cells(ResourceStrings.LookupString(151834)).Value.ToString

                    ' Only an exact string match with the looked-up value 23764 is kept; DBNull or
                    ' any other value becomes the value 29313.
                    If PagesGrid.Rows(i).Cells(ResourceStrings.LookupString(49446)).Value Is DBNull.Value Then
                        copDataRow(ResourceStrings.LookupString(157674)) = ResourceStrings.LookupString(29313)
                    Else
                        If PagesGrid.Rows(i).Cells(ResourceStrings.LookupString(49446)).Value.ToString = ResourceStrings.LookupString(23764) Then
                            copDataRow(ResourceStrings.LookupString(157674)) = ResourceStrings.LookupString(23764)
                        Else
                            copDataRow(ResourceStrings.LookupString(157674)) = ResourceStrings.LookupString(29313)
                        End If
                    End If

                    ' The grid cell is converted with CInt, so a non-numeric value throws; inttemp
                    ' is passed as the second argument and is not read afterwards.
                    Dim inttemp As Integer
                    copDataRow(ResourceStrings.LookupString(153743)) = DatabaseMaintenance.JoinNodeNames(CInt(PagesGrid.Rows(i).Cells(ResourceStrings.LookupString(49221)).Value.ToString), inttemp)

                    tbnachweisNeu5.Rows.Add(copDataRow)
                Next

            Next

            ' The table is attached only after the loop has filled every row.
            ds = New DataSet
            ds.Tables.Add(tbnachweisNeu5)

            tbGetter.SchreibeBericht(ds, ResourceStrings.LookupString(153845), hashtabPar, False, True, False, "", "", False, Nothing, "", ResourceStrings.LookupString(29313), False)

        Catch ex As Exception
            ' An error anywhere in the loop or in the report call ends up here, so one bad grid
            ' row cancels the entire report.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same flow as ExportStartupReport, but with a different title parameter, no file-path
    ''' parameters, seven columns, another query prefix and other grid and source column names.
    ''' </summary>
    Private Sub ExportSummaryReport()
        Try
            Dim hashtabPar As New Hashtable

            Dim strSQL_LL_Pth As String = Application.StartupPath & ResourceStrings.LookupString(105037)


            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' Only four parameters are passed here; the two path parameters of the other export
            ' are left out.
            hashtabPar.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(588274))
            hashtabPar.Add(ResourceStrings.LookupString(16309), DatabaseMaintenance.ReadSettingValue())
            hashtabPar.Add(ResourceStrings.LookupString(16319), Now.ToShortDateString())
            hashtabPar.Add(ResourceStrings.LookupString(15608), DatabaseMaintenance.ReadSettingValue())


            Dim zus As List(Of DataTable) = New List(Of DataTable)
            Dim str As List(Of String) = New List(Of String)

            Dim tbGetter = New clsBerichteKreieren
            Dim tbnachweisNeu5 = New DataTable
            tbnachweisNeu5.Columns.Add(ResourceStrings.LookupString(151775), Type.GetType(ResourceStrings.LookupString(61024)))
            tbnachweisNeu5.Columns.Add(ResourceStrings.LookupString(49221), Type.GetType(ResourceStrings.LookupString(61024)))
            tbnachweisNeu5.Columns.Add(ResourceStrings.LookupString(151745), Type.GetType(ResourceStrings.LookupString(16149)))
            tbnachweisNeu5.Columns.Add(ResourceStrings.LookupString(151600), Type.GetType(ResourceStrings.LookupString(16149)))
            tbnachweisNeu5.Columns.Add(ResourceStrings.LookupString(151589), Type.GetType(ResourceStrings.LookupString(16149)))
            tbnachweisNeu5.Columns.Add(ResourceStrings.LookupString(13887), Type.GetType(ResourceStrings.LookupString(16149)))
            tbnachweisNeu5.Columns.Add(ResourceStrings.LookupString(153755), Type.GetType(ResourceStrings.LookupString(16149)))
            ' The table name differs from the other export's, as does the report name passed
            ' below.
            tbnachweisNeu5.TableName = ResourceStrings.LookupString(152416)

            Dim copDataRow As DataRow
            Dim db = New DBDaten(AppGlobals.FDB)
            Dim ds As DataSet
            For i = 0 To PagesGrid.Rows.Count - 1
                db.HoleDaten(ResourceStrings.LookupString(388742) + PagesGrid.Rows(i).Cells(0).Value.ToString, True, False)
                For Each drOrg As DataRow In db.Tabelle.Rows
                    copDataRow = tbnachweisNeu5.NewRow

                    copDataRow(ResourceStrings.LookupString(151775)) = drOrg(ResourceStrings.LookupString(151775))
                    ' Unlike the other export, the target column and the source column have
                    ' different names here.
                    copDataRow(ResourceStrings.LookupString(49221)) = drOrg(ResourceStrings.LookupString(49557))
                    copDataRow(ResourceStrings.LookupString(151745)) = drOrg(ResourceStrings.LookupString(151745))
                    copDataRow(ResourceStrings.LookupString(151600)) = drOrg(ResourceStrings.LookupString(151600))
                    copDataRow(ResourceStrings.LookupString(151589)) = drOrg(ResourceStrings.LookupString(151589))
                    copDataRow(ResourceStrings.LookupString(13887)) = PagesGrid.Rows(i).Cells(ResourceStrings.LookupString(78865)).Value.ToString
                    copDataRow(ResourceStrings.LookupString(153755)) = PagesGrid.Rows(i).Cells(ResourceStrings.LookupString(386565)).Value.ToString

                    tbnachweisNeu5.Rows.Add(copDataRow)
                Next

            Next

            ds = New DataSet
            ds.Tables.Add(tbnachweisNeu5)

            tbGetter.SchreibeBericht(ds, ResourceStrings.LookupString(381946), hashtabPar, False, True, False, "", "", False, Nothing, "", ResourceStrings.LookupString(29313), False)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Sets the state field of each selected record to Zustand.aktiv. When a related lookup finds
    ''' matches, the user is asked once, and that answer applies to every later record with matches.
    ''' </summary>
    Private Sub DeleteSelectedRows()
        Try
            ' DelKey is set when the grid has rows but none are selected; a message is shown and
            ' nothing else runs.
            Dim DelKey As Boolean = False
            Dim Zustandsfeld As String = ResourceStrings.LookupString(54457)
            ' Entscheidung is 0 when the user has not been asked yet, 1 to process records that
            ' have matches, and 2 to skip them. For example, with three selected records where the
            ' first has matches and the answer is No, the first is skipped, a second record
            ' without matches is still saved, and a third with matches is skipped without asking
            ' again.
            Dim Entscheidung As Integer = 0
            If PagesGrid.Rows.Count > 0 And PagesGrid.SelectedRows.Count = 0 Then
                MsgBox(ResourceStrings.LookupString(588226), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                DelKey = True
            End If


            ' An empty grid with no selection falls through both checks and does nothing, with no
            ' message.
            If DelKey = False And PagesGrid.SelectedRows.Count > 0 Then

                ' Ablageart keeps this starting value unless the Benutzer or Benutzergruppe case
                ' changes it; the change switches both DBDaten to AppGlobals.DataConnection below.
                Dim Ablageart As String = ResourceStrings.LookupString(588058)
                Dim strTabelle As String
                Dim strWert As String
                Dim RowID As Integer
                Dim nachfragen As Boolean = False
                Dim MitarbID As Integer

                Dim db As DBDaten
                Dim dbL As DBDaten

                ' The Mitarbeiter tab uses its own lookup, keyed on two fields of the employee
                ' record, instead of the table mapping below.
                If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Mitarbeiter Then
                    db = New DBDaten(AppGlobals.FDB)
                    For Each row As DataGridViewRow In PagesGrid.SelectedRows
                        MitarbID = CInt(row.Cells(0).Value.ToString)

                        ' Rows(0) assumes the query returns a record; if it returns none, an
                        ' exception goes to the Catch, the remaining selections are not processed
                        ' and the refresh is skipped.
                        db.HoleDaten(ResourceStrings.LookupString(49567) & MitarbID, True, False)


                        dbL = New DBDaten(AppGlobals.FDB)
                        Dim Firma As String = db.Tabelle.Rows(0)(ResourceStrings.LookupString(12576)).ToString
                        Dim Location As String = db.Tabelle.Rows(0)(ResourceStrings.LookupString(12600)).ToString
                        ' Apostrophes are doubled before the values are inserted into quoted query
                        ' text, so O'Brien is sent as O''Brien.
                        dbL.HoleDaten(ResourceStrings.LookupString(588038) & Firma.Replace("'", "''") & ResourceStrings.LookupString(588140) & Location.Replace("'", "''") & ResourceStrings.LookupString(588122), True, False)

                        If dbL.Tabelle.Rows.Count > 0 Then

                            Select Case Entscheidung
                                Case 0
                                    If MessageBox.Show(ResourceStrings.LookupString(589495), ResourceStrings.LookupString(15481), MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                                        Entscheidung = 1
                                    Else
                                        Entscheidung = 2
                                        Continue For
                                    End If
                                ' Case 1 is empty, so the record continues on to the save.
                                Case 1

                                Case 2
                                    Continue For

                            End Select


                        End If

                        ' Sets the form's cursor, which the Finally block resets on every exit
                        ' path.
                        Cursor = Cursors.WaitCursor
                        ' Besides the state, a second field is cleared to DBNull, and then the
                        ' record is written back through the same db instance.
                        db.Tabelle.Rows(0)(ResourceStrings.LookupString(14425)) = DatabaseUpdater.Zustand.aktiv
                        db.Tabelle.Rows(0)(ResourceStrings.LookupString(589563)) = DBNull.Value
                        db.Speichern("", Nothing)

                        ' nachfragen records that at least one record was saved and decides
                        ' whether any refresh runs.
                        nachfragen = True

                    Next

                    ' On the Mitarbeiter path this refresh runs first, and the shared refresh
                    ' after the If block runs as well.
                    If nachfragen Then
                        RefreshDailyAppointments()

                    End If
                Else
                    ' Maps the current tab to a query prefix (strTabelle) and a key column
                    ' (strWert). Tabs with an empty Case, and tabs not listed, leave strTabelle as
                    ' Nothing, so the Substring call on the first selected row raises
                    ' NullReferenceException, which the Catch reports before anything is saved.
                    Select Case PrintHelpers.CurrentTab

                        Case AppGlobals.SelectedTabNames.Nachunternehmer
                            strTabelle = ResourceStrings.LookupString(589536)
                            strWert = ResourceStrings.LookupString(13887)
                        Case AppGlobals.SelectedTabNames.Arbeitsmittel
                            strTabelle = ResourceStrings.LookupString(333354)
                            strWert = ResourceStrings.LookupString(77981)
                        Case AppGlobals.SelectedTabNames.Arbeitsmittelpruefung
                            strTabelle = ResourceStrings.LookupString(589367)
                            strWert = ResourceStrings.LookupString(62182)
                        Case AppGlobals.SelectedTabNames.PSA
                            strTabelle = ResourceStrings.LookupString(49216)
                            strWert = ResourceStrings.LookupString(78865)
                        Case AppGlobals.SelectedTabNames.PSAPruefung
                            strTabelle = ResourceStrings.LookupString(589319)
                            strWert = ResourceStrings.LookupString(14463)
                        Case AppGlobals.SelectedTabNames.Benutzer
                            strTabelle = ResourceStrings.LookupString(589399)
                            strWert = ResourceStrings.LookupString(85685)
                            Ablageart = ResourceStrings.LookupString(589747)
                            ' For both user tabs the state goes into a different column than the
                            ' default Zustandsfeld.
                            Zustandsfeld = ResourceStrings.LookupString(509389)
                        Case AppGlobals.SelectedTabNames.Benutzergruppe
                            strTabelle = ResourceStrings.LookupString(589756)
                            strWert = ResourceStrings.LookupString(510696)
                            Ablageart = ResourceStrings.LookupString(589747)
                            Zustandsfeld = ResourceStrings.LookupString(509389)
                        Case AppGlobals.SelectedTabNames.Gefahrstoff
                            strTabelle = ResourceStrings.LookupString(589720)
                            strWert = ResourceStrings.LookupString(240820)
                        Case AppGlobals.SelectedTabNames.SiGePlanDirekt
                            strTabelle = ResourceStrings.LookupString(204754)
                            strWert = ResourceStrings.LookupString(171438)
                        Case AppGlobals.SelectedTabNames.Qualifikationen
                            strTabelle = ResourceStrings.LookupString(376981)
                            strWert = ResourceStrings.LookupString(12567)
                        Case AppGlobals.SelectedTabNames.Schulungen
                            strTabelle = ResourceStrings.LookupString(589795)
                            strWert = ResourceStrings.LookupString(53036)
                        Case AppGlobals.SelectedTabNames.Schulungsorte
                            strTabelle = ResourceStrings.LookupString(368559)
                            strWert = ResourceStrings.LookupString(369722)
                        Case AppGlobals.SelectedTabNames.UnterwNachweis
                            strTabelle = ResourceStrings.LookupString(463077)
                            strWert = ResourceStrings.LookupString(12669)
                        Case AppGlobals.SelectedTabNames.Unterweisungen
                            strTabelle = ResourceStrings.LookupString(589768)
                            strWert = ResourceStrings.LookupString(53036)
                        ' These two tab pairs share one table mapping.
                        Case AppGlobals.SelectedTabNames.AMVUntersuchung, AppGlobals.SelectedTabNames.Eignungsuntersuchung
                            strTabelle = ResourceStrings.LookupString(589572)
                            strWert = ResourceStrings.LookupString(12633)
                        Case AppGlobals.SelectedTabNames.Untersuchgruppe, AppGlobals.SelectedTabNames.Eiguntersgruppe
                            strTabelle = ResourceStrings.LookupString(589655)
                            strWert = ResourceStrings.LookupString(106064)
                        Case AppGlobals.SelectedTabNames.DokumenteFirma
                        Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung
                        Case AppGlobals.SelectedTabNames.SiGePlanClassic
                        Case AppGlobals.SelectedTabNames.SiGePlanAlternative
                        Case AppGlobals.SelectedTabNames.Referenten
                        Case AppGlobals.SelectedTabNames.MitarbeiterEinsatz
                        Case AppGlobals.SelectedTabNames.Baustellen
                        Case AppGlobals.SelectedTabNames.Objekte
                        Case AppGlobals.SelectedTabNames.Personaleinsatz
                        Case AppGlobals.SelectedTabNames.Firmenstruktur
                        Case AppGlobals.SelectedTabNames.Unterlagen
                        Case AppGlobals.SelectedTabNames.SiGePlan
                        Case AppGlobals.SelectedTabNames.UnterlagenNeu
                    End Select

                    db = New DBDaten(AppGlobals.FDB)
                    dbL = New DBDaten(AppGlobals.FDB)

                    ' When Ablageart was changed, both instances created just above are replaced
                    ' with ones on AppGlobals.DataConnection.
                    If Ablageart <> ResourceStrings.LookupString(588058) Then
                        db = New DBDaten(AppGlobals.DataConnection)
                        dbL = New DBDaten(AppGlobals.DataConnection)
                    End If

                    For Each row As DataGridViewRow In PagesGrid.SelectedRows
                        RowID = CInt(row.Cells(0).Value.ToString)

                        db.HoleDaten(strTabelle & RowID, True, False)

                        ' Keeps the text of strTabelle up to six characters past where the
                        ' looked-up marker starts: a marker at index 20 keeps the first 26
                        ' characters, and a missing marker (IndexOf gives -1) keeps the first 5.
                        Dim strSQL As String = strTabelle.Substring(0, strTabelle.IndexOf(ResourceStrings.LookupString(383199)) + 6)

                        ' Adds strWert, a looked-up connector, this record's own value in that
                        ' column with apostrophes doubled, and closing text, so the lookup is tied
                        ' to this record's value.
                        strSQL += strWert & ResourceStrings.LookupString(165353) & db.Tabelle.Rows(0)(strWert).ToString.Replace("'", "''") & ResourceStrings.LookupString(588122)

                        dbL.HoleDaten(strSQL, True, False)

                        ' The same one-time prompt logic as on the Mitarbeiter path, with a
                        ' different message.
                        If dbL.Tabelle.Rows.Count > 0 Then
                            Select Case Entscheidung
                                Case 0

                                    Select Case MessageBox.Show(ResourceStrings.LookupString(588987), ResourceStrings.LookupString(15481), MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
                                        Case Windows.Forms.DialogResult.Yes
                                            Entscheidung = 1
                                        Case Else
                                            Entscheidung = 2
                                            Continue For
                                    End Select

                                Case 1

                                Case 2
                                    Continue For

                            End Select

                        End If

                        Cursor = Cursors.WaitCursor

                        ' Zustandsfeld is the default column or, on the user tabs, the column
                        ' chosen in the Select above.
                        db.Tabelle.Rows(0)(Zustandsfeld) = DatabaseUpdater.Zustand.aktiv


                        db.Speichern("", Nothing)

                        nachfragen = True

                    Next

                End If

                ' Runs only if something was saved: all appointments are reloaded, the appointment
                ' display is updated and the current tab is reloaded. If every record was skipped,
                ' nothing is refreshed.
                If nachfragen Then

                    DatabaseUpdater.TagesTermine.AlleTagestermineholen()
                    DatabaseUpdater.TagesTermine.gTgsTrmAnzeigeSetzen()
                    RefreshTabData()
                End If

            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally

            ' Runs after success, after a caught error and after a skipped path, so the wait
            ' cursor never stays on.
            Cursor = DefaultCursor

        End Try
    End Sub

    Private Sub RefreshLabelAndFocus(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' The length check keeps Substring from running on an empty text; "about" becomes
            ' "About", and a single "x" becomes "X" with an empty remainder.
            If CopyrightLabel.Text.ToString.Length > 0 Then
                CopyrightLabel.Text = Char.ToUpper(CopyrightLabel.Text.Substring(0, 1)) & CopyrightLabel.Text.Substring(1, CopyrightLabel.Text.Length - 1)
            End If
            ' With grid rows present and SaveButton enabled and visible, SaveButton takes focus
            ' after ApplyButton, so SaveButton ends up focused when both qualify.
            If showBtnNew Then
                ApplyButton.Visible = True
                If ApplyButton.Enabled Then ApplyButton.Focus()

                If PagesGrid.RowCount > 0 Then
                    If SaveButton.Enabled Then
                        If SaveButton.Visible Then
                            SaveButton.Focus()
                        End If
                    End If

                End If
            End If


        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Calls TagesTermineholen on DatabaseUpdater.TagesTermine once for each of five TerminArt
    ''' values, each with that kind's dictionary, count field and three start, end and lead
    ''' settings. gTgsTrmAnzeigeSetzen is called once, only after all five loads.
    ''' </summary>
    Private Sub RefreshDailyAppointments()
        Dim dgl As clsTagTermine

        ' dgl is read from the same property before each of the first three calls; the last two
        ' calls use the property directly.
        dgl = DatabaseUpdater.TagesTermine
        dgl.TagesTermineholen(dgl.DicTUnterweisungH, dgl.AnzahlTUnterweisungH, My.Settings.TagesUnterwAnfang, My.Settings.TagesUnterwEnde, My.Settings.TagesUnterwVoraus, TerminArt.Unterweisung)

        dgl = DatabaseUpdater.TagesTermine
        dgl.TagesTermineholen(dgl.DicTQualifH, dgl.AnzahlTQualifH, My.Settings.TagesQualiAnfang, My.Settings.TagesQualiEnde, My.Settings.TagesQualiVoraus, TerminArt.Qualifikation)

        dgl = DatabaseUpdater.TagesTermine
        dgl.TagesTermineholen(dgl.DicTUWNWH, dgl.AnzahlTUWNWH, My.Settings.TagesUNWAnfang, My.Settings.TagesUNWEnde, My.Settings.TagesUNWVoraus, TerminArt.UnterwNachweis)

        DatabaseUpdater.TagesTermine.TagesTermineholen(DatabaseUpdater.TagesTermine.DicTVorsorgeH, DatabaseUpdater.TagesTermine.AnzahlTVorsorgeH, My.Settings.TagesAMVorsAnfang, My.Settings.TagesAMVorsEnde, My.Settings.TagesAMVorsVoraus, TerminArt.Vorsorge)
        DatabaseUpdater.TagesTermine.TagesTermineholen(DatabaseUpdater.TagesTermine.DicTEignuH, DatabaseUpdater.TagesTermine.AnzahlTEignuH, My.Settings.TagesEignuAnfang, My.Settings.TagesEignuEnde, My.Settings.TagesEignuVoraus, TerminArt.Eignu)
        DatabaseUpdater.TagesTermine.gTgsTrmAnzeigeSetzen()
    End Sub

    ''' <summary>
    ''' Sets _modeFlag from the chosen state, reloads the tab under that mode, then overwrites
    ''' _modeFlag again once the reload is done.
    ''' </summary>
    Private Sub OnStateComboChanged(ByVal sender As Object, ByVal e As EventArgs) Handles StatusComboBox.SelectedIndexChanged
        ' While _expandedFlag is set, changing the selection does not reload anything.
        If _expandedFlag Then Exit Sub

        If OverViewProcess Then CancelButton.Visible = True

        ' A SelectedItem that is not an AppGlobals.ComboItem, or no selection at all, throws; the
        ' handler has no Catch. States other than these three leave _modeFlag unchanged.
        Select Case CType(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value, DatabaseUpdater.Zustand)
            Case DatabaseUpdater.Zustand.inaktiv
                _modeFlag = 2
            Case DatabaseUpdater.Zustand.archiviert
                _modeFlag = 1
            Case DatabaseUpdater.Zustand.aktiv
                _modeFlag = 0
        End Select

        ' The mode chosen above applies only during this reload.
        RefreshTabData()

        ' After the reload _modeFlag is 2 when the item's value is 3 and 0 otherwise; for example,
        ' archiviert gives 1 during the reload and 0 afterwards unless its value is 3.
        If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) <> 3 Then
            If OverViewProcess Then CancelButton.Visible = True
            _modeFlag = 0
        Else
            _modeFlag = 2
        End If

        ' DoEvents handles pending window messages before and after Refresh so the form repaints
        ' right away; it can also let other queued handlers run at this point.
        Application.DoEvents()
        Refresh()

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' CheckedChanged fires on the button that is unchecked as well as the one that is checked;
    ''' testing Checked means switching options triggers only one reload.
    ''' </summary>
    Private Sub OnFirstOptionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton1.CheckedChanged

        If Not _expandedFlag And RadioButton1.Checked Then
            RefreshTabData()

        End If

    End Sub

    ''' <summary>
    ''' Mirrors the handler for RadioButton1, so whichever option becomes checked reloads the tab
    ''' once.
    ''' </summary>
    Private Sub OnSecondOptionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton2.CheckedChanged

        If Not _expandedFlag And RadioButton2.Checked Then
            RefreshTabData()

        End If

    End Sub


End Class
