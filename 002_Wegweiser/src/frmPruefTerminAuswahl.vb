' Dialog that lets the user pick a date range and a status filter (all, open, completed), then
' prints an inspection-date list for work equipment (Arbeitsmittel) or personal protective
' equipment (PSA). The list covers either one selected item or every row of the grid passed in
' through dgv. The public selection fields are not assigned anywhere in this form except
' DruckAnfang, DruckEnde and DruckArt, so they must be set before Load and the print click read
' them. On print, the form builds a WHERE clause from the radio buttons and date pickers and fills
' a DataTable. It then adds a per-row Download template path and hands the table with a Hashtable
' of report parameters to clsBerichteKreieren.SchreibeBericht. Cancel instead copies the chosen
' range and status code into the Druck fields.
Option Explicit On

Imports lorreVel
Imports lorreVel.modShared
Imports lorreVel.Hilfe

Public Class frmPruefTerminAuswahl
    ''' <summary>
    ''' Selected equipment ID; a value above -1 prints that single item, while -1 or lower switches
    ''' to looping over every row of dgv.
    ''' </summary>
    Public ArbMittel As Integer
    Public ArbMittel2 As Boolean
    ''' <summary>
    ''' Selected PSA ID, with the same rule: above -1 prints one item, otherwise every dgv row is
    ''' used.
    ''' </summary>
    Public PersMittel As Integer
    ''' <summary>
    ''' Chooses both the equipment or PSA branch of the print logic and which help target and
    ''' preview image are used.
    ''' </summary>
    Public bIstArbmittel As Boolean
    Public strBez As String
    Public strLeihm As String
    Public strZuordnung As String
    ''' <summary>
    ''' Copied into the Identifikation column. The value "AMR" also makes the all-equipment print
    ''' build Beschreibung from Arbeitsmittel_Richtung_Liste.
    ''' </summary>
    Public strIdent As String
    ''' <summary>
    ''' Source grid for the all-items prints. Cell 0 must hold the item ID; the equipment path also
    ''' reads the Bezeichnung_, Ident, Erledigt and Verwendung cells, and the PSA path reads the
    ''' Arbeitsmittel and Identifikation cells.
    ''' </summary>
    Public dgv As DataGridView
    Public DruckAnfang As DateTime
    Public DruckEnde As DateTime
    ''' <summary>
    ''' Status code written by the cancel button: 0 for all, 1 for completed, 2 for open.
    ''' </summary>
    Public DruckArt As Integer

    Private ml As Short = 45 * DatabaseUpdater.UiScale       '= so breit soll ml, die Menge an links weg geschnippelt werden
    ''' <summary>
    ''' Evaluated once when the form object is built, so later resizing does not change the width
    ''' passed to the paint routine.
    ''' </summary>
    Private bx As Short = Me.Width / 3 ' = so breit soll bx, also Rest an Breite

    ''' <summary>
    ''' Base folder for the two logo images passed as report parameters.
    ''' </summary>
    Private strPfadLaL As String = Application.StartupPath & "\Gefaehrdungsbeurteilungen"

    Private Sub frmPruefTerminAuswahl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(Me.Name)
            If Not ModGlobal.pfcCenterFrm(Me, "") Then Me.CenterToParent()
            Me.Icon = My.Resources.Arbeit ' Icon

            If bIstArbmittel Then
                Me.PreviewPanel.BackgroundImage = My.Resources.ulgmnuArbMittelRichtung.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX / 2, DatabaseUpdater.ScaledOffsetY / 2, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            Else
                Me.PreviewPanel.BackgroundImage = My.Resources.ulgmnuPersOrg.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX / 2, DatabaseUpdater.ScaledOffsetY / 2, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            End If

            ' Assigning Nothing resets these to their type defaults, so the dates become
            ' DateTime.MinValue and DruckArt becomes 0 until the cancel button overwrites them.
            DruckAnfang = Nothing
            DruckEnde = Nothing
            DruckArt = Nothing

            ' The design button is only visible when DatabaseUpdater.SkipRegistryCheck is true.
            Me.DesignButton.Visible = DatabaseUpdater.SkipRegistryCheck

            ' The two date controls reference each other through AnderesDatum, and FromDate is
            ' flagged with Davor = True while ToDate gets False. Both start with empty text, which
            ' the print code treats as no bound.
            Me.FromDate.Davor = True
            Me.FromDate.jvFormat = DatabaseUpdater.GetShortDatePattern()
            Me.FromDate.Text = ""
            Me.FromDate.AnderesDatum = ToDate
            Me.ToDate.Davor = False
            Me.ToDate.jvFormat = DatabaseUpdater.GetShortDatePattern()
            Me.ToDate.Text = ""
            Me.ToDate.AnderesDatum = FromDate

            Me.SubtitleLabel.ForeColor = AppGlobals.ButtonColor
            Me.SubtitleLabel.Font = lorreVel.modShared.gFntTtl3

            ' Selecting "all" by default means the print adds no Erledigt condition unless the
            ' user changes it.
            Me.RadioAll.Checked = True
        Catch fehler As Exception ' Fehlermeldung
            lorreVel.clsJvErr.jvErr(fehler, True, "", "", False, "Formload")
        End Try

    End Sub

#Region "Button"
    Private Sub btnAbbruch_Click(sender As Object, e As EventArgs) Handles AbortButton.Click
        ' Values are copied even though the dialog then returns Cancel, so a caller can read the
        ' range and status code after the form closes.
        Me.DruckAnfang = Me.FromDate.Datum.Value
        Me.DruckEnde = Me.ToDate.Datum.Value
        If Me.RadioOpen.Checked Then Me.DruckArt = 2
        If Me.RadioCompleted.Checked Then Me.DruckArt = 1
        If Me.RadioAll.Checked Then Me.DruckArt = 0


        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the report parameters, queries the matching inspection rows, and prints them. On
    ''' success the form closes; on an exception the error is reported and the form stays open.
    ''' </summary>
    Private Sub btnDruck_Click(sender As Object, e As EventArgs) Handles PrintButton.Click
        Try
            ' Hashtable.Add throws on a duplicate key, so each parameter name may be added only
            ' once along any path, including "Typ", which is set in exactly one branch.
            Dim par As New Hashtable
            Dim strAuftrag As String = ""
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' Label for the Arbeitsbereich parameter. The all-items branches later append " für
            ' alle ..." to it.
            If Me.RadioAll.Checked Then strAuftrag = "Alle Mitarbeiter"
            If Me.RadioOpen.Checked Then strAuftrag = "offene Prüfungen"
            If Me.RadioCompleted.Checked Then strAuftrag = "Alle bereits durchgeführten Prüfungen"

            ' The same settings call supplies both AuswertungName and Benutzer.
            par.Add("AuswertungName", DatabaseMaintenance.ReadSettingValue())

            Dim bDateFormat_All As String = Now().ToShortDateString
            par.Add("Datum", bDateFormat_All)

            par.Add("Logo", strPfadLaL & "\AK-Logo.jpg")
            par.Add("Firma", strPfadLaL & "\Firmenlogo.jpg")

            Dim strAuswahl As String = ""
            ' A picker whose Format is Short is treated as holding a chosen date, and any other
            ' Format as an open bound. The four checks below cover every combination, so exactly
            ' one of them sets the Zeitraum text.
            If Me.FromDate.Datum.Format <> DateTimePickerFormat.Short And Me.ToDate.Datum.Format <> DateTimePickerFormat.Short Then
                strAuswahl = "Termine von beiden Geprüft"
            End If

            If Me.FromDate.Datum.Format = DateTimePickerFormat.Short And Me.ToDate.Datum.Format <> DateTimePickerFormat.Short Then
                strAuswahl = "Zeitraum: ab " & Me.FromDate.Datum.Value.ToShortDateString
            End If
            If Me.FromDate.Datum.Format <> DateTimePickerFormat.Short And Me.ToDate.Datum.Format = DateTimePickerFormat.Short Then
                strAuswahl = "Zeitraum: bis " & Me.ToDate.Datum.Value.ToShortDateString
            End If
            If Me.FromDate.Datum.Format = DateTimePickerFormat.Short And Me.ToDate.Datum.Format = DateTimePickerFormat.Short Then
                ' With both dates set the range reads as the two short dates joined by a hyphen,
                ' for example "from-date-to-date".
                strAuswahl = Me.FromDate.Datum.Value.ToShortDateString & "-" & Me.ToDate.Datum.Value.ToShortDateString
            End If

            par.Add("Zeitraum", strAuswahl)
            par.Add("Benutzer", DatabaseMaintenance.ReadSettingValue())

            Dim berichte As New clsBerichteKreieren

            Dim ds As DataSet = New DataSet
            ' Joined directly to the file names below, so PictureFolder must end with a path
            ' separator.
            Dim ordnerReportPfad As String = Application.StartupPath & AppGlobals.PictureFolder
            ' Download templates: 1 is used for rows whose Art is "Arbeitsmittel", 2 for a past or
            ' today Letzte, 3 for an empty Letzte, and 4 for a Letzte after today (equipment only;
            ' the PSA loops use 1 there).
            Dim Dateiname1 As String = "Gefaehrdungsbeurteilung.lsr"
            Dim Dateiname2 As String = "Gefaehrdungsbeurteilung_landscape.lsr"
            Dim Dateiname3 As String = "Gefaehrdungsbeurteilung_active.lsr"
            Dim Dateiname4 As String = "Gefaehrdungsbeurteilung_active_landscape.lsr"
            If Me.bIstArbmittel Then
                par.Add("Typ", "Arbeitsmittel-Übersicht")
                If Me.ArbMittel > -1 Then
                    ' Path text for the selected node, placed in every row's Beschreibung column.
                    Dim Bezeichnung As String = DatabaseMaintenance.JoinNodeNames(ArbMittel, 0)

                    Dim sqlHauptdaten As String = "SELECT * FROM Arbeitsmittel_Liste_View WHERE ID = " & Me.ArbMittel.ToString

                    ' Erledigt=0 keeps open inspections and Erledigt>0 keeps completed ones; with
                    ' "all" checked, neither condition is added.
                    If Me.RadioOpen.Checked Then sqlHauptdaten &= " AND Erledigt=0"
                    If Me.RadioCompleted.Checked Then sqlHauptdaten &= " AND Erledigt>0"

                    If Me.FromDate.Datum.Format = DateTimePickerFormat.Short And Me.ToDate.Datum.Format = DateTimePickerFormat.Short Then
                        Dim strMon As String = Me.FromDate.Datum.Value.Month.ToString
                        Dim strYea As String = Me.FromDate.Datum.Value.Year.ToString
                        ' Builds a hash-delimited month/day/year literal from the picker's parts;
                        ' day 5 of month 3 in year Y becomes "#3/5/Y#".
                        Dim strFormatVon As String = "#" & strMon & "/" & Me.FromDate.Datum.Value.Day.ToString & "/" & strYea & "#"
                        strMon = Me.ToDate.Datum.Value.Month.ToString
                        strYea = Me.ToDate.Datum.Value.Year.ToString
                        Dim strFormatBis As String = "#" & strMon & "/" & Me.ToDate.Datum.Value.Day.ToString & "/" & strYea & "#"
                        sqlHauptdaten &= " AND Datum >= " & strFormatVon & " AND Datum <= " & strFormatBis
                    End If
                    If Me.FromDate.Datum.Format = DateTimePickerFormat.Short And Me.ToDate.Datum.Format <> DateTimePickerFormat.Short Then
                        Dim strMon As String = Me.FromDate.Datum.Value.Month.ToString
                        Dim strYea As String = Me.FromDate.Datum.Value.Year.ToString
                        Dim strFormatVon As String = "#" & strMon & "/" & Me.FromDate.Datum.Value.Day.ToString & "/" & strYea & "#"
                        sqlHauptdaten &= " AND Datum >= " & strFormatVon
                    End If
                    If Me.FromDate.Datum.Format <> DateTimePickerFormat.Short And Me.ToDate.Datum.Format = DateTimePickerFormat.Short Then
                        Dim strMon As String = Me.ToDate.Datum.Value.Month.ToString
                        Dim strYea As String = Me.ToDate.Datum.Value.Year.ToString
                        Dim strFormatVon As String = "#" & strMon & "/" & Me.ToDate.Datum.Value.Day.ToString & "/" & strYea & "#"
                        sqlHauptdaten &= " AND Datum <= " & strFormatVon
                    End If

                    ' The view has no columns for the form's own descriptions, so four string
                    ' columns are appended after loading and filled identically for every row from
                    ' the form fields.
                    Dim firstDB As New lorreVel.DBDaten(AppGlobals.FDB)
                    firstDB.HoleDaten(sqlHauptdaten, True, False)
                    firstDB.Tabelle.Columns.Add("Arbeitsmittel", Type.GetType("System.String"))
                    firstDB.Tabelle.Columns.Add("Identifikation", Type.GetType("System.String"))
                    firstDB.Tabelle.Columns.Add("Verwendung", Type.GetType("System.String"))
                    firstDB.Tabelle.Columns.Add("Beschreibung", Type.GetType("System.String"))

                    For Each row As DataRow In firstDB.Tabelle.Rows
                        row.Item("Arbeitsmittel") = Me.strBez
                        row.Item("Identifikation") = Me.strIdent
                        row.Item("Verwendung") = Me.strLeihm
                        row.Item("Beschreibung") = Bezeichnung
                    Next row
                    firstDB.Tabelle.Columns.Add("Download", Type.GetType("System.String"))
                    For Each row As DataRow In firstDB.Tabelle.Rows
                        ' A row whose Art is "Arbeitsmittel" always gets template 1. Otherwise
                        ' Letzte decides. CDate compares against Today, which is midnight, so a
                        ' Letzte at 00:00 today counts as not after today and gets template 2,
                        ' while any time later today gets template 4.
                        If row.Item("Art").ToString = "Arbeitsmittel" Then
                            row.Item("Download") = ordnerReportPfad & Dateiname1
                        Else
                            If Not row("Letzte") Is DBNull.Value Then
                                If CDate(row("Letzte")) > Today Then
                                    row.Item("Download") = ordnerReportPfad & Dateiname4
                                Else
                                    row.Item("Download") = ordnerReportPfad & Dateiname2
                                End If
                            Else
                                row.Item("Download") = ordnerReportPfad & Dateiname3
                            End If
                        End If
                    Next
                    ds.Tables.Add(firstDB.Tabelle)

                Else
                    strAuftrag &= " für alle Arbeitsmittel"

                    ' Hand-built table with the same column set the single-item path ends up with,
                    ' so the one report layout can read either. It is named Tabelle1 like the PSA
                    ' tables.
                    Dim tblTempDat1 As New DataTable
                    tblTempDat1.Columns.Add("Firma", Type.GetType("System.String"))
                    tblTempDat1.Columns.Add("Abteilung", Type.GetType("System.String"))
                    tblTempDat1.Columns.Add("Letzte", Type.GetType("System.DateTime"))
                    tblTempDat1.Columns.Add("Zeit", Type.GetType("System.String"))
                    tblTempDat1.Columns.Add("Art", Type.GetType("System.String"))
                    tblTempDat1.Columns.Add("Artikelnummer", Type.GetType("System.String"))
                    tblTempDat1.Columns.Add("ArtBer", Type.GetType("System.String"))
                    tblTempDat1.Columns.Add("Naechste", Type.GetType("System.DateTime"))
                    tblTempDat1.Columns.Add("Arbeitsmittel", Type.GetType("System.String"))
                    tblTempDat1.Columns.Add("Identifikation", Type.GetType("System.String"))
                    tblTempDat1.Columns.Add("Verwendung", Type.GetType("System.String"))
                    tblTempDat1.Columns.Add("Beschreibung", Type.GetType("System.String"))
                    tblTempDat1.Columns.Add("Kopfdaten", Type.GetType("System.String"))
                    tblTempDat1.TableName = "Tabelle1"

                    Dim tempZeile As DataRow

                    Dim f1DB As New lorreVel.DBDaten(AppGlobals.FDB)
                    Dim f2DB As New lorreVel.DBDaten(AppGlobals.FDB)

                    ' Skips grid rows whose ID was already printed. IDs are only added in the
                    ' "AMR" path, and only after a row was found, so in other cases repeated grid
                    ' IDs are queried again.
                    Dim ListeArbMittelSchonVorhanden As New List(Of String)
                    Dim sqlHauptdaten As String
                    For z As Integer = 0 To dgv.Rows.Count - 1
                        If ListeArbMittelSchonVorhanden.Contains(dgv.Rows.Item(z).Cells.Item(0).Value.ToString) Then Continue For
                        ' Unlike the single-item query, this is only the condition part; the
                        ' SELECT is prefixed when the query runs, and the view is filtered on
                        ' ArbMittelID instead of ID.
                        sqlHauptdaten = "ArbMittelID = " & dgv.Rows.Item(z).Cells.Item(0).Value.ToString
                        If Me.RadioOpen.Checked Then sqlHauptdaten &= " AND Erledigt=0"
                        If Me.RadioCompleted.Checked Then sqlHauptdaten &= " AND Erledigt>0"
                        If Me.FromDate.Datum.Format = DateTimePickerFormat.Short And Me.ToDate.Datum.Format = DateTimePickerFormat.Short Then
                            Dim strMon As String = Me.FromDate.Datum.Value.Month.ToString
                            Dim strYea As String = Me.FromDate.Datum.Value.Year.ToString
                            Dim strFormatVon As String = "#" & strMon & "/" & Me.FromDate.Datum.Value.Day.ToString & "/" & strYea & "#"
                            strMon = Me.ToDate.Datum.Value.Month.ToString
                            strYea = Me.ToDate.Datum.Value.Year.ToString
                            Dim strFormatBis As String = "#" & strMon & "/" & Me.ToDate.Datum.Value.Day.ToString & "/" & strYea & "#"
                            sqlHauptdaten &= " AND Datum >= " & strFormatVon & " AND Datum <= " & strFormatBis
                        End If
                        If Me.FromDate.Datum.Format = DateTimePickerFormat.Short And Me.ToDate.Datum.Format <> DateTimePickerFormat.Short Then
                            Dim strMon As String = Me.FromDate.Datum.Value.Month.ToString
                            Dim strYea As String = Me.FromDate.Datum.Value.Year.ToString
                            Dim strFormatVon As String = "#" & strMon & "/" & Me.FromDate.Datum.Value.Day.ToString & "/" & strYea & "#"
                            sqlHauptdaten &= " AND Datum >= " & strFormatVon
                        End If
                        If Me.FromDate.Datum.Format <> DateTimePickerFormat.Short And Me.ToDate.Datum.Format = DateTimePickerFormat.Short Then
                            Dim strMon As String = Me.ToDate.Datum.Value.Month.ToString
                            Dim strYea As String = Me.ToDate.Datum.Value.Year.ToString
                            Dim strFormatVon As String = "#" & strMon & "/" & Me.ToDate.Datum.Value.Day.ToString & "/" & strYea & "#"
                            sqlHauptdaten &= " AND Datum <= " & strFormatVon
                        End If

                        ' The same DBDaten object is reused for every grid row, and its Tabelle is
                        ' read right after each call before the next query.
                        f1DB.HoleDaten("SELECT * FROM Arbeitsmittel_Liste_View WHERE " & sqlHauptdaten, True, False)
                        For Each dBZeile As DataRow In f1DB.Tabelle.Rows
                            tempZeile = tblTempDat1.NewRow
                            tempZeile.Item("Firma") = dBZeile.Item("Firma")
                            tempZeile.Item("Abteilung") = dBZeile.Item("Abteilung")
                            tempZeile.Item("Letzte") = dBZeile.Item("Letzte")
                            tempZeile.Item("Zeit") = dBZeile.Item("Zeit")
                            tempZeile.Item("Art") = dBZeile.Item("Art")
                            tempZeile.Item("Artikelnummer") = dBZeile.Item("Artikelnummer")
                            tempZeile.Item("ArtBer") = dBZeile.Item("ArtBer")
                            tempZeile.Item("Naechste") = dBZeile.Item("Naechste")

                            'Neue Eintragungen
                            tempZeile.Item("Arbeitsmittel") = Me.dgv.Rows.Item(z).Cells("Bezeichnung_").Value.ToString  'Beschreibung (Bez) Arbeitsmittel
                            tempZeile.Item("Identifikation") = Me.dgv.Rows.Item(z).Cells("Ident").Value.ToString 'Ident
                            tempZeile.Item("Kopfdaten") = dBZeile.Item("Kopfdaten")
                            ' The grid's Erledigt cell is mapped to Verwendung: exactly "Ja" stays
                            ' "Ja", and anything else becomes "Nein".
                            If Me.dgv.Rows.Item(z).Cells.Item("Erledigt").Value.ToString = "Ja" Then
                                tempZeile.Item("Verwendung") = "Ja"
                            Else
                                tempZeile.Item("Verwendung") = "Nein"
                            End If
                            If Me.strIdent = "AMR" Then
                                Dim strArbmittelRichtung As String = ""

                                ' This query runs once per matching inspection row, not once per
                                ' grid row.
                                f2DB.HoleDaten("SELECT * FROM Arbeitsmittel_Richtung_Liste WHERE BelID = " & Me.dgv.Rows.Item(z).Cells.Item(0).Value.ToString, True, False)
                                If f2DB.AnzahlZeilen > 0 Then
                                    ' Joins all Bezeichnung values with ", "; rows A, B, C give
                                    ' "A, B, C". No rows leave the description empty.
                                    strArbmittelRichtung = f2DB.Tabelle.Rows(0).Item("Bezeichnung").ToString
                                    For y As Integer = 1 To f2DB.AnzahlZeilen - 1
                                        strArbmittelRichtung &= ", " & f2DB.Tabelle.Rows(y).Item("Bezeichnung").ToString
                                    Next y
                                End If
                                ListeArbMittelSchonVorhanden.Add(Me.dgv.Rows.Item(z).Cells.Item(0).Value.ToString)
                                tempZeile.Item("Beschreibung") = strArbmittelRichtung
                            Else
                                tempZeile.Item("Beschreibung") = Me.dgv.Rows.Item(z).Cells.Item("Verwendung").Value.ToString 'Verwendung
                            End If
                            tblTempDat1.Rows.Add(tempZeile)
                        Next
                    Next
                    'Eigenen Dateinamen der jeweiligen Belehrung verwenden.
                    tblTempDat1.Columns.Add("Download", Type.GetType("System.String"))
                    For Each row As DataRow In tblTempDat1.Rows
                        If row.Item("Art").ToString = "Arbeitsmittel" Then
                            row.Item("Download") = ordnerReportPfad & Dateiname1
                        Else
                            If Not row("Letzte") Is DBNull.Value Then
                                If CDate(row("Letzte")) > Today Then
                                    row.Item("Download") = ordnerReportPfad & Dateiname4
                                Else
                                    row.Item("Download") = ordnerReportPfad & Dateiname2
                                End If
                            Else
                                row.Item("Download") = ordnerReportPfad & Dateiname3
                            End If
                        End If
                    Next

                    ds.Tables.Add(tblTempDat1)
                End If
            Else
                par.Add("Typ", "Persönliche-Schutzausrüstung")
                If PersMittel > -1 Then
                    ' Same filter construction as the equipment path, but against PSA_Liste_View
                    ' keyed on PSAID. Single open bounds are formatted by
                    ' wandleDatInStrFuerAccess, while the two-bound case builds the literal
                    ' inline.
                    Dim sqlHauptdaten As String = "SELECT * FROM PSA_Liste_View WHERE PSAID = " & Me.PersMittel.ToString
                    If Me.RadioOpen.Checked Then sqlHauptdaten &= " AND Erledigt=0"
                    If Me.RadioCompleted.Checked Then sqlHauptdaten &= " AND Erledigt>0"

                    If Me.FromDate.Datum.Format = DateTimePickerFormat.Short And Me.ToDate.Datum.Format = DateTimePickerFormat.Short Then
                        Dim strMon As String = Me.FromDate.Datum.Value.Month.ToString
                        Dim strYea As String = Me.FromDate.Datum.Value.Year.ToString
                        Dim strFormatVon As String = "#" & strMon & "/" & Me.FromDate.Datum.Value.Day.ToString & "/" & strYea & "#"
                        strMon = Me.ToDate.Datum.Value.Month.ToString
                        strYea = Me.ToDate.Datum.Value.Year.ToString
                        Dim strFormatBis As String = "#" & strMon & "/" & Me.ToDate.Datum.Value.Day.ToString & "/" & strYea & "#"
                        sqlHauptdaten &= " AND Datum >= " & strFormatVon & " AND Datum <= " & strFormatBis
                    End If
                    If Me.FromDate.Datum.Format = DateTimePickerFormat.Short And Me.ToDate.Datum.Format <> DateTimePickerFormat.Short Then
                        sqlHauptdaten &= " AND Datum >= " & wandleDatInStrFuerAccess(Me.FromDate.Datum.Value)
                    End If
                    If Me.FromDate.Datum.Format <> DateTimePickerFormat.Short And Me.ToDate.Datum.Format = DateTimePickerFormat.Short Then
                        sqlHauptdaten &= " AND Datum <= " & wandleDatInStrFuerAccess(Me.ToDate.Datum.Value)
                    End If

                    Dim firstDB As New lorreVel.DBDaten(AppGlobals.FDB)
                    firstDB.HoleDaten(sqlHauptdaten, True, False)

                    firstDB.Tabelle.Columns.Add("Arbeitsmittel", Type.GetType("System.String"))
                    firstDB.Tabelle.Columns.Add("Identifikation", Type.GetType("System.String"))
                    firstDB.Tabelle.Columns.Add("Verwendung", Type.GetType("System.String"))
                    firstDB.Tabelle.Columns.Add("Beschreibung", Type.GetType("System.String"))


                    For Each row As DataRow In firstDB.Tabelle.Rows
                        row.Item("Arbeitsmittel") = Me.strBez
                        row.Item("Identifikation") = Me.strIdent
                        ' Single PSA rows carry no usage or description text, so both columns are
                        ' filled with empty strings.
                        row.Item("Verwendung") = ""
                        row.Item("Beschreibung") = ""
                    Next row
                    firstDB.Tabelle.Columns.Add("Download", Type.GetType("System.String"))
                    For Each row As DataRow In firstDB.Tabelle.Rows
                        If row.Item("Art").ToString = "Arbeitsmittel" Then
                            row.Item("Download") = ordnerReportPfad & Dateiname1
                        Else
                            If Not row("Letzte") Is DBNull.Value Then
                                If CDate(row("Letzte")) > Today Then
                                    ' In the PSA paths, a Letzte after today selects template 1,
                                    ' not the active landscape template used for equipment.
                                    row.Item("Download") = ordnerReportPfad & Dateiname1
                                Else
                                    row.Item("Download") = ordnerReportPfad & Dateiname2
                                End If
                            Else
                                row.Item("Download") = ordnerReportPfad & Dateiname3
                            End If
                        End If
                    Next
                    ' Named Tabelle1 so that it matches the all-items tables built by hand.
                    firstDB.Tabelle.TableName = "Tabelle1"
                    ds.Tables.Add(firstDB.Tabelle)

                Else
                    strAuftrag &= " für alle Persönliche-Schutzausrüstungen"
                    Dim tblTempDat1 As New DataTable
                    tblTempDat1.Columns.Add("Firma", Type.GetType("System.String"))
                    tblTempDat1.Columns.Add("Abteilung", Type.GetType("System.String"))
                    tblTempDat1.Columns.Add("Letzte", Type.GetType("System.DateTime"))
                    tblTempDat1.Columns.Add("Zeit", Type.GetType("System.String"))
                    tblTempDat1.Columns.Add("Art", Type.GetType("System.String"))
                    tblTempDat1.Columns.Add("Artikelnummer", Type.GetType("System.String"))
                    tblTempDat1.Columns.Add("ArtBer", Type.GetType("System.String"))
                    tblTempDat1.Columns.Add("Naechste", Type.GetType("System.DateTime"))
                    tblTempDat1.Columns.Add("Arbeitsmittel", Type.GetType("System.String"))
                    tblTempDat1.Columns.Add("Identifikation", Type.GetType("System.String"))
                    tblTempDat1.Columns.Add("Verwendung", Type.GetType("System.String"))
                    tblTempDat1.Columns.Add("Beschreibung", Type.GetType("System.String"))
                    tblTempDat1.Columns.Add("Kopfdaten", Type.GetType("System.String"))
                    tblTempDat1.TableName = "Tabelle1"

                    Dim tempZeile As DataRow
                    Dim f1DB As New lorreVel.DBDaten(AppGlobals.FDB)
                    Dim sqlHauptdaten As String

                    For z As Integer = 0 To Me.dgv.Rows.Count - 1
                        ' The grid ID is matched against the ArbMittelID column of PSA_Liste_View.
                        ' The filter is otherwise built the same way as for single PSA items.
                        sqlHauptdaten = "ArbMittelID = " & dgv.Rows.Item(z).Cells.Item(0).Value.ToString
                        If Me.RadioOpen.Checked Then sqlHauptdaten &= " AND Erledigt=0"
                        If Me.RadioCompleted.Checked Then sqlHauptdaten &= " AND Erledigt>0"
                        If Me.FromDate.Datum.Format = DateTimePickerFormat.Short And Me.ToDate.Datum.Format = DateTimePickerFormat.Short Then
                            Dim strMon As String = Me.FromDate.Datum.Value.Month.ToString
                            Dim strYea As String = Me.FromDate.Datum.Value.Year.ToString
                            Dim strFormatVon As String = "#" & strMon & "/" & Me.FromDate.Datum.Value.Day.ToString & "/" & strYea & "#"
                            strMon = Me.ToDate.Datum.Value.Month.ToString
                            strYea = Me.ToDate.Datum.Value.Year.ToString
                            Dim strFormatBis As String = "#" & strMon & "/" & Me.ToDate.Datum.Value.Day.ToString & "/" & strYea & "#"
                            sqlHauptdaten &= " AND Datum >= " & strFormatVon & " AND Datum <= " & strFormatBis
                        End If
                        If Me.FromDate.Datum.Format = DateTimePickerFormat.Short And Me.ToDate.Datum.Format <> DateTimePickerFormat.Short Then
                            sqlHauptdaten &= " AND Datum >= " & wandleDatInStrFuerAccess(Me.FromDate.Datum.Value)
                        End If
                        If Me.FromDate.Datum.Format <> DateTimePickerFormat.Short And Me.ToDate.Datum.Format = DateTimePickerFormat.Short Then
                            sqlHauptdaten &= " AND Datum <= " & wandleDatInStrFuerAccess(Me.ToDate.Datum.Value)
                        End If
                        f1DB.HoleDaten("SELECT * FROM PSA_Liste_View WHERE " & sqlHauptdaten, True, False)
                        For Each dBZeile As DataRow In f1DB.Tabelle.Rows
                            tempZeile = tblTempDat1.NewRow
                            tempZeile.Item("Firma") = dBZeile.Item("Firma")
                            tempZeile.Item("Abteilung") = dBZeile.Item("Abteilung")
                            tempZeile.Item("Letzte") = dBZeile.Item("Letzte")
                            tempZeile.Item("Zeit") = dBZeile.Item("Zeit")
                            tempZeile.Item("Art") = dBZeile.Item("Art")
                            tempZeile.Item("Artikelnummer") = dBZeile.Item("Artikelnummer")
                            tempZeile.Item("ArtBer") = dBZeile.Item("ArtBer")
                            tempZeile.Item("Naechste") = dBZeile.Item("Naechste")
                            tempZeile.Item("Kopfdaten") = dBZeile.Item("Kopfdaten")
                            ' Name and identification come from the grid row, not the form fields.
                            ' Verwendung is fixed to "Nein" and Beschreibung is left empty for
                            ' every PSA row.
                            tempZeile.Item("Arbeitsmittel") = Me.dgv.Rows.Item(z).Cells("Arbeitsmittel").Value.ToString
                            tempZeile.Item("Identifikation") = Me.dgv.Rows.Item(z).Cells("Identifikation").Value.ToString
                            tempZeile.Item("Verwendung") = "Nein"
                            tempZeile.Item("Beschreibung") = ""
                            tblTempDat1.Rows.Add(tempZeile)
                        Next
                    Next
                    'Eigenen Dateinamen der jeweiligen Belehrung verwenden.
                    tblTempDat1.Columns.Add("Download", Type.GetType("System.String"))
                    For Each row As DataRow In tblTempDat1.Rows
                        If row.Item("Art").ToString = "Arbeitsmittel" Then
                            row.Item("Download") = ordnerReportPfad & Dateiname1
                        Else
                            If Not row("Letzte") Is DBNull.Value Then
                                If CDate(row("Letzte")) > Today Then
                                    row.Item("Download") = ordnerReportPfad & Dateiname1
                                Else
                                    row.Item("Download") = ordnerReportPfad & Dateiname2
                                End If
                            Else
                                row.Item("Download") = ordnerReportPfad & Dateiname3
                            End If
                        End If
                    Next
                    ds.Tables.Add(tblTempDat1)

                End If
            End If

            ' Added last because strAuftrag is only complete after a branch may have appended its
            ' " für alle ..." suffix.
            par.Add("Arbeitsbereich", strAuftrag)

            ' The dataset holds exactly one table from whichever branch ran, and it is passed to
            ' the "(PDF) Allgemeine_Auflistung" report together with the parameter Hashtable.
            berichte.SchreibeBericht(ds, "(PDF) Allgemeine_Auflistung", par, False, True, False, "", "", False, Nothing, "", "Formload", False)
            Me.Close()
        Catch fehler As Exception ' Fehlermeldung
            lorreVel.clsJvErr.jvErr(fehler, True, "", "", False, "Formload")
        End Try
        ' Placed after the Try block so the wait cursor is reset after both a successful print and
        ' a reported error.
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the report designer with the parameter names and a column layout. The table is filled
    ''' from the ArbMittel ID, so the designer gets the column shape even when no row matches.
    ''' </summary>
    Private Sub btndesign_Click(sender As Object, e As EventArgs) Handles DesignButton.Click
        Dim dataList As New List(Of DataTable)()
        Dim parList As New List(Of String)()
        Dim berichte As New clsBerichteKreieren

        ' These names match the Hashtable keys used when printing, plus Titel, which the print
        ' code does not set.
        parList.Add("Arbeitsbereich")
        parList.Add("AuswertungName")
        parList.Add("Titel")
        parList.Add("Datum")
        parList.Add("Logo")
        parList.Add("Firma")
        parList.Add("Zeitraum")
        parList.Add("Benutzer")
        parList.Add("Typ")

        Dim f1DB As New lorreVel.DBDaten(AppGlobals.FDB)
        f1DB.HoleDaten("SELECT * FROM Arbeitsmittel_Liste_View WHERE ID = " & Me.ArbMittel.ToString, True, False)
        f1DB.Tabelle.Columns.Add("Arbeitsmittel", Type.GetType("System.String"))
        f1DB.Tabelle.Columns.Add("Identifikation", Type.GetType("System.String"))
        f1DB.Tabelle.Columns.Add("Verwendung", Type.GetType("System.String"))
        f1DB.Tabelle.Columns.Add("Beschreibung", Type.GetType("System.String"))
        ' The columns the print path appends are added here empty so that the designer sees the
        ' full schema.
        f1DB.Tabelle.Columns.Add("Download", Type.GetType("System.String"))

        dataList.Add(f1DB.Tabelle)

        berichte.DesignMitTable(dataList, parList, "", "Formload")

    End Sub

    Private Sub frmPruefTerminAuswahl_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Stores the window position in user settings on every close, whether the dialog ended
        ' with print, cancel, or the window box.
        My.Settings.frmPruefTerminAuswahl = Me.Location
        My.Settings.Save()
        Application.DoEvents()
    End Sub
#End Region

#Region "Malereien"
    Private Sub frmPruefTerminAuswahl_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ' Paints the form background using the scaled left width ml and the width bx fixed when
        ' the form was built.
        lorreVel.modShared.sbBckCol(Me, e, ml, bx, 0, 0)
    End Sub

    Private Sub frmPruefTerminAuswahl_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ' F1 opens the help target named after the form, with "_PSA" appended when the dialog is
        ' in PSA mode.
        If e.KeyCode = Keys.F1 Then
            If bIstArbmittel Then
                lorreVel.Hilfe.pdfNamedDest(Me.Name, "")
            Else
                lorreVel.Hilfe.pdfNamedDest(Me.Name & "_PSA", "")
            End If
        End If
    End Sub
#End Region

    Private Sub picF1_Click(sender As Object, e As EventArgs) Handles picF1.Click
        ' The help icon always uses the plain form name, even in PSA mode, unlike the F1 key
        ' handler.
        lorreVel.Hilfe.pdfNamedDest(Me.Name)
    End Sub

    ''' <summary>
    ''' Empty handler: all setup happens in Load, and nothing runs when the form is first shown.
    ''' </summary>
    Private Sub frmPruefTerminAuswahl_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
    End Sub
End Class
