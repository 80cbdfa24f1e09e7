' Drives a data-entry form that loads one record picked in a selection dialog into its fields,
' tracks unsaved edits through ButtonPanel.HasChanged, and builds reports from database rows. The
' TextChanged handlers share two flags: _isLoading, which is set while a record is copied into the
' fields so that most handlers skip flagging, and _isInitialized2, which must be False for any of
' them except the region handler to set HasChanged. Report actions first try TrySaveRecord when
' edits are pending. They then fill DataTables shaped by CreateStatistikTable, CreateYearTable or
' CreateMonthTable, wrap them in a DataSet and pass it to clsBerichteKreieren.SchreibeBericht.
' Owner-draw handlers paint the list view headers and cells, and closing stores the window
' position, may cancel, and releases the record lock.
Imports lorreVel.ModGlobals
Imports Gefährdungsbeurteilungen.sf


Partial Public Class frmUnfallstatistik
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Replaces the field contents with the values of a record chosen in a selection dialog. The
    ''' flow is: confirm overwrite, pick an ID, fetch with a lookup string plus that ID, then copy
    ''' the first row's columns into the fields, turning DBNull into an empty text.
    ''' </summary>
    Private Sub LoadEmployeeData(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchButton.Click
        Dim t As lorreVel.DBDaten
        Dim ID As String
        ' Or evaluates both sides, so the question is asked when either the year or the month
        ' field holds non-blank text. Answering No leaves every field untouched.
        If YearTextBox.Text.Trim <> "" Or MonthTextBox.Text.Trim <> "" Then
            If MsgBox(ResourceStrings.LookupString(475207), MsgBoxStyle.YesNo + MsgBoxStyle.Question, ResourceStrings.LookupString(475548)) = MsgBoxResult.No Then Exit Sub
        End If

        t = New lorreVel.DBDaten(AppGlobals.FDB)

        ID = PrintHelpers.ShowSelectionDialog(AppGlobals.SelectedTabNames.Mitarbeiter, False, 0, False, False, False, Nothing, "", "", Nothing, "")
        ' For a String, VB's = Nothing is also true for "", so an empty ID from the dialog ends
        ' the load just like a cancelled one.
        If ID = Nothing Then Exit Sub

        t.HoleDaten(ResourceStrings.LookupString(3691) & ID, True, False)
        If t.AnzahlZeilen > 0 Then

            Dim Zeile As DataRow = t.Tabelle.Rows(0)
            ' While _isLoading is True, the Count, Rate, Total, Average and Period handlers return
            ' early. The Year and Month handlers don't check the flag, so they still run and
            ' refresh the title during the load.
            _isLoading = True


            If Zeile.Item(ResourceStrings.LookupString(12576)) Is DBNull.Value Then
                YearTextBox.Text = ""
            Else
                YearTextBox.Text = Zeile.Item(ResourceStrings.LookupString(12576)).ToString

            End If


            If Zeile.Item(ResourceStrings.LookupString(12600)) Is DBNull.Value Then
                MonthTextBox.Text = ""
            Else
                MonthTextBox.Text = Zeile.Item(ResourceStrings.LookupString(12600)).ToString
            End If


            If Zeile.Item(ResourceStrings.LookupString(34615)) Is DBNull.Value Then
                CountTextBox.Text = ""
            Else
                CountTextBox.Text = Zeile.Item(ResourceStrings.LookupString(34615)).ToString
            End If


            If Zeile.Item(ResourceStrings.LookupString(34621)) Is DBNull.Value Then
                RateTextBox.Text = ""
            Else
                RateTextBox.Text = Zeile.Item(ResourceStrings.LookupString(34621)).ToString
            End If


            If Zeile.Item(ResourceStrings.LookupString(34756)) Is DBNull.Value Then
                TotalTextBox.Text = ""
            Else
                TotalTextBox.Text = Zeile.Item(ResourceStrings.LookupString(34756)).ToString
            End If


            If Zeile.Item(ResourceStrings.LookupString(34599)) Is DBNull.Value Then
                AverageTextBox.Text = ""
            Else
                AverageTextBox.Text = Zeile.Item(ResourceStrings.LookupString(34599)).ToString
            End If


            If Zeile.Item(ResourceStrings.LookupString(347999)) Is DBNull.Value Then
                PeriodComboBox.Text = ""
            Else
                PeriodComboBox.Text = Zeile.Item(ResourceStrings.LookupString(347999)).ToString
            End If

            ' The date cell is read only through its string form. If parsing fails, the picker
            ' keeps its previous format and value.
            If Not Zeile.Item(ResourceStrings.LookupString(49656)) Is DBNull.Value Then
                Dim dtm As Date
                Dim BoDt As Boolean = Date.TryParse(Zeile.Item(ResourceStrings.LookupString(49656)).ToString, dtm)
                If BoDt = True Then
                    SingleDate.Datum.Format = DateTimePickerFormat.Short
                    SingleDate.Datum.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                    SingleDate.Datum.Value = dtm
                End If
            Else
                ' A null date switches the picker to a custom format taken from the resource table
                ' instead of showing a value.
                SingleDate.Datum.Format = DateTimePickerFormat.Custom
                SingleDate.Datum.CustomFormat = ResourceStrings.LookupString(29325)
            End If

            _isLoading = False

            Zeile = Nothing

            ' Called once after all fields are filled, so the title reflects the complete loaded
            ' record.
            UpdateTitleText()
        End If

        ' This runs whether or not a row was found, so after any dialog selection the form is
        ' treated as having unsaved changes.
        ButtonPanel.HasChanged = True

    End Sub


    ''' <summary>
    ''' Unlike most field handlers, this one has no _isLoading check and always refreshes the title,
    ''' because the title depends on the year field.
    ''' </summary>
    Private Sub OnFirstValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        YearTextBox.TextChanged

        If _isInitialized2 = False Then

            ButtonPanel.HasChanged = True

        End If

        UpdateTitleText()

    End Sub

    ''' <summary>
    ''' Same pattern as the year handler: it flags a change unless _isInitialized2 is set, and it
    ''' updates the title on every text change, including those made during a load.
    ''' </summary>
    Private Sub OnSecondValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        MonthTextBox.TextChanged

        If _isInitialized2 = False Then

            ButtonPanel.HasChanged = True

        End If

        UpdateTitleText()

    End Sub

    ''' <summary>
    ''' Skips programmatic changes made during a load, then flags an edit only when _isInitialized2
    ''' is False. The handlers for Rate, Total, Average, Share, District, City, Street, PostalCode
    ''' and Notes follow the same rule.
    ''' </summary>
    Private Sub OnThirdValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        CountTextBox.TextChanged

        If _isLoading = True Then Exit Sub

        If _isInitialized2 = False Then

            ButtonPanel.HasChanged = True

        End If

    End Sub

    Private Sub OnFourthValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        RateTextBox.TextChanged

        If _isLoading = True Then Exit Sub

        If _isInitialized2 = False Then

            ButtonPanel.HasChanged = True

        End If

    End Sub

    Private Sub OnFifthValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        TotalTextBox.TextChanged

        If _isLoading = True Then Exit Sub

        If _isInitialized2 = False Then

            ButtonPanel.HasChanged = True

        End If

    End Sub

    Private Sub OnSixthValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        AverageTextBox.TextChanged

        If _isLoading = True Then Exit Sub

        If _isInitialized2 = False Then

            ButtonPanel.HasChanged = True

        End If

    End Sub

    Private Sub OnSeventhValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        ShareTextBox.TextChanged

        If _isLoading = True Then Exit Sub

        If _isInitialized2 = False Then

            ButtonPanel.HasChanged = True

        End If

    End Sub

    ''' <summary>
    ''' This handler ignores _isInitialized2: any text change outside a load marks the form as
    ''' changed.
    ''' </summary>
    Private Sub OnLoadingStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    RegionTextBox.TextChanged

        If _isLoading = True Then Exit Sub

        ButtonPanel.HasChanged = True

    End Sub

    Private Sub OnEighthValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DistrictTextBox.TextChanged

        If _isLoading = True Then Exit Sub

        If _isInitialized2 = False Then

            ButtonPanel.HasChanged = True

        End If
    End Sub

    Private Sub OnNinthValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CityTextBox.TextChanged

        If _isLoading = True Then Exit Sub

        If _isInitialized2 = False Then

            ButtonPanel.HasChanged = True

        End If
    End Sub

    Private Sub OnTenthValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StreetTextBox.TextChanged

        If _isLoading = True Then Exit Sub

        If _isInitialized2 = False Then

            ButtonPanel.HasChanged = True

        End If
    End Sub

    Private Sub OnEleventhValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PostalCodeTextBox.TextChanged

        If _isLoading = True Then Exit Sub

        If _isInitialized2 = False Then

            ButtonPanel.HasChanged = True

        End If
    End Sub

    Private Sub OnTwelfthValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotesTextBox.TextChanged

        If _isLoading = True Then Exit Sub

        If _isInitialized2 = False Then

            ButtonPanel.HasChanged = True

        End If
    End Sub

    ''' <summary>
    ''' The four buttons map to view indexes 0 to 3 in handler order: Export to 0, Close to 1,
    ''' Command to 2, Print to 3.
    ''' </summary>
    Private Sub SelectFirstView(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportButton.Click

        SelectView(0)
    End Sub

    Private Sub SelectSecondView(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        SelectView(1)
    End Sub

    Private Sub SelectThirdView(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButton.Click
        SelectView(2)
    End Sub

    Private Sub SelectFourthView(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        SelectView(3)

    End Sub

    ''' <summary>
    ''' If TrySaveRecord fails, HasChanged stays True and the statistic is still produced.
    ''' </summary>
    Private Sub SaveAndShowStatistik(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' HasChanged is cleared only when TrySaveRecord succeeds. The statistic is then built from
        ' the stored data, not from the fields.
        If ButtonPanel.HasChanged = True Then
            If TrySaveRecord() = True Then
                ButtonPanel.HasChanged = False
            End If
        End If

        UnfallStatistik()

    End Sub


    ''' <summary>
    ''' Builds the statistic report. It asks a yes/no question, collects header values in a
    ''' Hashtable, copies each fetched row into a fixed-column table and hands the table to
    ''' SchreibeBericht. Any exception inside the Try block is reported through jvErr.
    ''' </summary>
    Public Sub UnfallStatistik()

        ' The question is asked before the Try block. Its answer only selects which of two
        ' resource values is stored under one Custom key.
        Dim Antwort As MsgBoxResult = MsgBox(ResourceStrings.LookupString(475533), vbYesNo, ResourceStrings.LookupString(15481))

        Try

            Dim Grafik As clsBerichteKreieren = Nothing

            Dim t As DataTable = Nothing
            ' Hashtable.Add throws on a duplicate key, so each lookup key used below must resolve
            ' to a distinct string.
            Dim Custom As Hashtable = New Hashtable

            Custom.Add(ResourceStrings.LookupString(16309), DatabaseMaintenance.ReadSettingValue())
            Dim DatumBericht As String = Now.ToShortDateString
            Custom.Add(ResourceStrings.LookupString(16319), DatumBericht)
            Custom.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(80167))
            Custom.Add(ResourceStrings.LookupString(15608), DatabaseMaintenance.ReadSettingValue())

            If Antwort = MsgBoxResult.Yes Then
                Custom.Add(ResourceStrings.LookupString(475610), ResourceStrings.LookupString(23764))
            Else
                Custom.Add(ResourceStrings.LookupString(475610), ResourceStrings.LookupString(29313))
            End If

            'Daten zusammenstellen
            CreateStatistikTable(t)
            t.Rows.Clear()

            Dim DBPersonal As lorreVel.DBDaten

            DBPersonal = New lorreVel.DBDaten(AppGlobals.FDB)
            DBPersonal.HoleDaten(ResourceStrings.LookupString(118265), True, False)

            ' When nothing is fetched, one placeholder row is added so the report still has a row
            ' to show. Its text cells get a resource value, and the others get empty strings.
            If DBPersonal.AnzahlZeilen = 0 Then
                Dim NeueZeile As DataRow = t.NewRow

                NeueZeile.Item(ResourceStrings.LookupString(12576)) = ResourceStrings.LookupString(29325)
                NeueZeile.Item(ResourceStrings.LookupString(12600)) = ResourceStrings.LookupString(29325)
                NeueZeile.Item(ResourceStrings.LookupString(262604)) = ResourceStrings.LookupString(29325)
                NeueZeile.Item(ResourceStrings.LookupString(262436)) = ""
                NeueZeile.Item(ResourceStrings.LookupString(475897)) = ResourceStrings.LookupString(29325)
                NeueZeile.Item(ResourceStrings.LookupString(262419)) = ""
                NeueZeile.Item(ResourceStrings.LookupString(475290)) = ""
                NeueZeile.Item(ResourceStrings.LookupString(483000)) = ""
                NeueZeile.Item(ResourceStrings.LookupString(475278)) = ""
                NeueZeile.Item(ResourceStrings.LookupString(482866)) = ""
                NeueZeile.Item(ResourceStrings.LookupString(228906)) = ResourceStrings.LookupString(29325)
                t.Rows.Add(NeueZeile)
            End If


            ' Each row is copied cell by cell. Most columns keep the same key on both sides, but
            ' the target columns keyed 483000 and 482866 are read from source columns keyed 153521
            ' and 475380.
            For Each Zeile As DataRow In DBPersonal.Tabelle.Rows


                Dim NeueZeile As DataRow = t.NewRow

                NeueZeile.Item(ResourceStrings.LookupString(12576)) = Zeile.Item(ResourceStrings.LookupString(12576))
                NeueZeile.Item(ResourceStrings.LookupString(12600)) = Zeile.Item(ResourceStrings.LookupString(12600))


                ' The two date columns become short date strings formatted with the current
                ' culture. DBNull becomes "" so the text column never receives a null from this
                ' branch.
                If Zeile.Item(ResourceStrings.LookupString(262604)) Is DBNull.Value Then
                    NeueZeile.Item(ResourceStrings.LookupString(262604)) = ""
                Else
                    NeueZeile.Item(ResourceStrings.LookupString(262604)) = CDate(Zeile.Item(ResourceStrings.LookupString(262604))).ToShortDateString
                End If

                If Zeile.Item(ResourceStrings.LookupString(262436)) Is DBNull.Value Then
                    NeueZeile.Item(ResourceStrings.LookupString(262436)) = ""
                Else
                    NeueZeile.Item(ResourceStrings.LookupString(262436)) = CDate(Zeile.Item(ResourceStrings.LookupString(262436))).ToShortDateString
                End If

                NeueZeile.Item(ResourceStrings.LookupString(475897)) = Zeile.Item(ResourceStrings.LookupString(475897))
                NeueZeile.Item(ResourceStrings.LookupString(262419)) = Zeile.Item(ResourceStrings.LookupString(262419))
                '2 nur Freitext
                NeueZeile.Item(ResourceStrings.LookupString(475290)) = Zeile.Item(ResourceStrings.LookupString(475290))
                NeueZeile.Item(ResourceStrings.LookupString(483000)) = Zeile.Item(ResourceStrings.LookupString(153521))
                NeueZeile.Item(ResourceStrings.LookupString(475278)) = Zeile.Item(ResourceStrings.LookupString(475278))
                NeueZeile.Item(ResourceStrings.LookupString(482866)) = Zeile.Item(ResourceStrings.LookupString(475380))

                '3 nur Freitext
                NeueZeile.Item(ResourceStrings.LookupString(228906)) = Zeile.Item(ResourceStrings.LookupString(228906))

                t.Rows.Add(NeueZeile)

            Next

            Grafik = New clsBerichteKreieren

            Dim DatenSaetze As DataSet = New DataSet
            DatenSaetze.Tables.Add(t)
            ' The fourth argument is False here, while UnfallGrafik passes True with otherwise
            ' matching flag arguments.
            Grafik.SchreibeBericht(DatenSaetze, ResourceStrings.LookupString(475585), Custom, False, True, False, "", "", False, Nothing, "", ResourceStrings.LookupString(29313), False)

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Same save-then-show sequence as SaveAndShowStatistik. The chart is built even if saving
    ''' fails.
    ''' </summary>
    Private Sub SaveAndShowGrafik(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If ButtonPanel.HasChanged = True Then
            If TrySaveRecord() = True Then
                ButtonPanel.HasChanged = False
            End If
        End If

        UnfallGrafik()

    End Sub

    ''' <summary>
    ''' Builds a two-table chart report: per-year values between the years returned by two lookups,
    ''' and per-month row counts. Both tables go into one DataSet for SchreibeBericht.
    ''' </summary>
    Public Sub UnfallGrafik()

        Try
            Dim Grafik As clsBerichteKreieren = Nothing

            Dim t As DataTable = Nothing
            'Tabelle für Unfälle
            Dim u As DataTable = Nothing

            Dim Custom As Hashtable = New Hashtable

            Custom.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(475453))
            Custom.Add(ResourceStrings.LookupString(16309), DatabaseMaintenance.ReadSettingValue())
            Dim DatumBericht As String = Now.ToShortDateString
            Custom.Add(ResourceStrings.LookupString(16319), DatumBericht)
            Custom.Add(ResourceStrings.LookupString(15608), DatabaseMaintenance.ReadSettingValue())

            'Daten zusammenstellen
            CreateYearTable(t)


            ' These defaults are used only when a lookup returns DBNull. With both null, the range
            ' runs from 1800 to 2100, giving 301 year rows.
            Dim UeberschriftYear As Integer = 2100
            Dim UeberschriftYear2 As Integer = 1800
            Dim AnzahlJahre As Integer = 0


            Dim OneData As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)

            OneData.HoleDaten(ResourceStrings.LookupString(475438), True, False)

            ' Rows(0) assumes the lookup returns at least one row. With no rows, the index error
            ' ends up in the Catch block.
            If Not OneData.Tabelle.Rows(0)(0) Is DBNull.Value Then
                Dim Datum As Date = OneData.Tabelle.Rows(0)(0)
                UeberschriftYear = Datum.Year
            End If


            ' The second lookup sets the first year of the range. The earlier one sets the last
            ' year.
            OneData.HoleDaten(ResourceStrings.LookupString(475505), True, False)

            If Not OneData.Tabelle.Rows(0)(0) Is DBNull.Value Then
                Dim Datum As Date = OneData.Tabelle.Rows(0)(0)
                UeberschriftYear2 = Datum.Year
            End If

            ' Inclusive year count. For example, a start year of 2019 and an end year of 2023 give
            ' 2023 - 2019 + 1 = 5 rows, for 2019 through 2023.
            AnzahlJahre = UeberschriftYear - UeberschriftYear2 + 1

            ' Only a negative count is replaced by 1. A start one year after the end gives 0, and
            ' the loop below then adds no rows. A start of 2024 and an end of 2020 give -3, which
            ' becomes 1 and produces a single row for 2024.
            If AnzahlJahre < 0 Then
                AnzahlJahre = 1
            End If

            For I As Integer = 0 To AnzahlJahre - 1

                Dim HelerRow As DataRow = t.NewRow
                HelerRow.Item(ResourceStrings.LookupString(137751)) = UeberschriftYear2 + I

                ' Two strings are built by splicing the year between resource fragments. They are
                ' then joined by another fragment into the lookup for that year.
                Dim Zaehler As String = ResourceStrings.LookupString(475460) & (UeberschriftYear2 + I).ToString & ResourceStrings.LookupString(42250)

                Dim Nenner As String = ResourceStrings.LookupString(475470) & (UeberschriftYear2 + I).ToString & ResourceStrings.LookupString(42250)

                OneData.HoleDaten(ResourceStrings.LookupString(476854) & Zaehler & ResourceStrings.LookupString(2337) & Nenner, True, False)

                ' The first cell of the per-year lookup goes straight into the Double column. A
                ' DBNull result is stored as a null cell.
                HelerRow.Item(ResourceStrings.LookupString(235477)) = OneData.Tabelle.Rows(0)(0)
                t.Rows.Add(HelerRow)

            Next

            CreateMonthTable(u)
            ' Declares 13 elements, indexes 0 to 12, so month numbers 1 to 12 can be used directly
            ' as indexes. Index 0 is never written to the output table.
            Dim AnzahlInMonat(12) As Integer

            For I As Integer = 0 To 12
                AnzahlInMonat(I) = 0
            Next
            OneData = Nothing

            Dim db As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
            db.HoleDaten(ResourceStrings.LookupString(476908), True, False)

            ' Rows with a null in either of the first two columns are skipped. Only the second
            ' column, parsed as the month, affects the counts.
            For Each Zeile As DataRow In db.Tabelle.Rows

                If Zeile(0) Is DBNull.Value Then
                    Continue For
                End If
                Dim Jahr As Integer = CInt(Zeile(0).ToString)

                If Zeile(1) Is DBNull.Value Then
                    Continue For
                End If
                Dim Monat As Integer = CInt(Zeile(1).ToString)

                ' A month value outside 0 to 12 raises an index error, which stops the report and
                ' is handled by the Catch block.
                AnzahlInMonat(Monat) += 1

            Next

            ' Always emits exactly 12 rows, one per month, with zero for months that had no
            ' matching rows.
            For I As Integer = 1 To 12

                Dim HelerRow As DataRow = u.NewRow
                HelerRow.Item(ResourceStrings.LookupString(137765)) = I

                Dim ZaehlerAnteil As Integer = AnzahlInMonat(I)
                Dim dblZaehler As Double = AnzahlInMonat(I)

                HelerRow.Item(ResourceStrings.LookupString(476795)) = dblZaehler

                u.Rows.Add(HelerRow)
            Next


            Grafik = New clsBerichteKreieren
            Dim DatenSaetze As DataSet = New DataSet
            DatenSaetze.Tables.Add(t)
            DatenSaetze.Tables.Add(u)
            Grafik.SchreibeBericht(DatenSaetze, ResourceStrings.LookupString(476771), Custom, True, True, False, "", "", False, Nothing, "", ResourceStrings.LookupString(29313), False)


        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub


    ''' <summary>
    ''' Runs TrySaveRecord only when edits are pending, then opens the dialog regardless of the
    ''' outcome.
    ''' </summary>
    Private Sub SaveAndShowTmq(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The changed flag is cleared before the modal dialog opens, if the save succeeded.
        If ButtonPanel.HasChanged = True Then
            If TrySaveRecord() = True Then
                ButtonPanel.HasChanged = False
            End If
        End If

        ShowTmqDialog()

    End Sub

    Public Sub ShowTmqDialog()

        Dim myTMQForm = New frmTMQ

        ' ShowDialog is modal, so this method does not return until the dialog is closed.
        myTMQForm.ShowDialog()

    End Sub


    Private Sub OnDrawListViewItem(ByVal sender As Object, ByVal e As DrawListViewItemEventArgs)
    End Sub

    ''' <summary>
    ''' Paints each column header with a half-transparent InactiveCaption fill and a caption from an
    ''' 11-entry list. It adds the form icon at the right edge of the header whose index equals
    ''' _currentIndex.
    ''' </summary>
    Private Sub OnDrawColumnHeader(ByVal sender As Object, ByVal e As DrawListViewColumnHeaderEventArgs)

        Dim iconRect As New Rectangle
        Dim headerFont As New Font(ResourceStrings.LookupString(19988), 8.25)
        Dim backBrush As Brush = New SolidBrush(Color.FromArgb(128, SystemColors.InactiveCaption))

        Dim Spaltenname As New List(Of String)
        Spaltenname.Add(ResourceStrings.LookupString(16170))
        Spaltenname.Add(ResourceStrings.LookupString(2076))

        Spaltenname.Add(ResourceStrings.LookupString(481537))
        Spaltenname.Add(ResourceStrings.LookupString(262616))
        Spaltenname.Add(ResourceStrings.LookupString(483000))
        Spaltenname.Add(ResourceStrings.LookupString(262419))
        Spaltenname.Add(ResourceStrings.LookupString(481655))
        Spaltenname.Add(ResourceStrings.LookupString(475278))
        Spaltenname.Add(ResourceStrings.LookupString(475897))
        Spaltenname.Add(ResourceStrings.LookupString(11740))
        Spaltenname.Add(ResourceStrings.LookupString(475380))

        Try
            e.Graphics.FillRectangle(backBrush, e.Bounds)

            ' The icon box is 16 pixels scaled by UiScale and aligned to the header's right edge.
            ' For example, with UiScale 1.5 the box is 24 by 24, with X = Right - 24 and Y = Top +
            ' 3.
            iconRect.X = e.Bounds.Right - CInt(16 * DatabaseUpdater.UiScale)
            iconRect.Y = e.Bounds.Top + CInt(2 * DatabaseUpdater.UiScale)
            iconRect.Height = 16 * DatabaseUpdater.UiScale
            iconRect.Width = 16 * DatabaseUpdater.UiScale

            ' Only indexes 0 to 10 have captions. A header with a higher ColumnIndex gets the
            ' background fill and nothing else.
            For I As Integer = 0 To 10
                If e.ColumnIndex = I Then
                    ' The caption starts 10 pixels from the header's left edge and 8 pixels below
                    ' its top edge, regardless of UiScale.
                    e.Graphics.DrawString(Spaltenname(I), headerFont, Brushes.Black, CSng(e.Bounds.Left + 10), CSng(e.Bounds.Top + 8))

                    If _currentIndex = I And _formIcon IsNot Nothing Then
                        e.Graphics.DrawIcon(_formIcon, iconRect)
                    Else
                        e.Graphics.DrawString("", headerFont, Brushes.Black, CType(iconRect, RectangleF))
                    End If
                End If
            Next

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            ' The brush and the font are released here. Both must outlive all drawing calls above.
            backBrush.Dispose()
            headerFont.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Paints every subitem cell. Selected items get the system highlight color, and the rest get a
    ''' half-transparent white fill. The default text is drawn on top afterwards.
    ''' </summary>
    Private Sub OnDrawSubItem(ByVal sender As Object, ByVal e As DrawListViewSubItemEventArgs)

        Try
            If e.Item.Selected Then

                Dim highlightBrush As New SolidBrush(SystemColors.Highlight)

                Try
                    e.Graphics.FillRectangle(highlightBrush, e.Bounds)
                    ' BackColor is set together with the fill so the item's stored color matches
                    ' what was painted.
                    e.Item.BackColor = Color.Blue
                Finally
                    highlightBrush.Dispose()
                End Try

            Else
                Dim whiteBrush As SolidBrush = New SolidBrush(Color.FromArgb(128, Color.White))

                Try
                    e.Graphics.FillRectangle(whiteBrush, e.Bounds)
                    e.Item.BackColor = Color.White
                Finally
                    whiteBrush.Dispose()
                End Try
            End If

            ' Called after the fill so the text is drawn over the background rather than hidden by
            ' it.
            e.DrawText()
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Same rule as the other field handlers: changes made during a load are ignored, and
    ''' HasChanged is set only when _isInitialized2 is False.
    ''' </summary>
    Private Sub OnEditStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PeriodComboBox.TextChanged
        If _isLoading = True Then Exit Sub
        If _isInitialized2 = False Then

            ButtonPanel.HasChanged = True

        End If
    End Sub


    Private Sub HandleFormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)

        ' The location is saved before the close check, so it is stored even when the close is
        ' cancelled below.
        My.Settings.frmUnfallstatistik = Me.Location
        My.Settings.Save()

        ' A False CloseNachricht cancels the close. The record lock is then kept and the selection
        ' dialog is not shown.
        If ButtonPanel.CloseNachricht = False Then
            e.Cancel = True
            Exit Sub
        End If

        ' The lock is released only for a loaded object ID, using the same table and key lookups
        ' each time.
        If ObjID <> Nothing Then
            DatabaseMaintenance.ClearRecordLock(ResourceStrings.LookupString(80167), ResourceStrings.LookupString(325323), ObjID)
        End If

        DatabaseUpdater.ShowSelectionDialog(Me.Name)

        ' Processes pending window messages before the close proceeds.
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' ByRef lets the caller pass Nothing and receive the new table. It creates 11 columns, all of
    ''' the same type resolved by name from a resource string. Every column key written in
    ''' UnfallStatistik must exist here, or the DataRow assignment throws.
    ''' </summary>
    Private Sub CreateStatistikTable(ByRef t As DataTable)

        t = New DataTable(ResourceStrings.LookupString(476036))

        Dim Zeile As DataColumn = t.Columns.Add(ResourceStrings.LookupString(12576), System.Type.GetType(ResourceStrings.LookupString(16149)))
        Dim Zeile0 As DataColumn = t.Columns.Add(ResourceStrings.LookupString(12600), System.Type.GetType(ResourceStrings.LookupString(16149)))
        Dim Zeile1 As DataColumn = t.Columns.Add(ResourceStrings.LookupString(262604), System.Type.GetType(ResourceStrings.LookupString(16149)))
        t.Columns.Add(ResourceStrings.LookupString(262436), System.Type.GetType(ResourceStrings.LookupString(16149)))
        t.Columns.Add(ResourceStrings.LookupString(475897), System.Type.GetType(ResourceStrings.LookupString(16149)))
        t.Columns.Add(ResourceStrings.LookupString(262419), System.Type.GetType(ResourceStrings.LookupString(16149)))
        t.Columns.Add(ResourceStrings.LookupString(475290), System.Type.GetType(ResourceStrings.LookupString(16149)))
        t.Columns.Add(ResourceStrings.LookupString(483000), System.Type.GetType(ResourceStrings.LookupString(16149)))
        t.Columns.Add(ResourceStrings.LookupString(475278), System.Type.GetType(ResourceStrings.LookupString(16149)))
        t.Columns.Add(ResourceStrings.LookupString(482866), System.Type.GetType(ResourceStrings.LookupString(16149)))
        t.Columns.Add(ResourceStrings.LookupString(228906), System.Type.GetType(ResourceStrings.LookupString(16149)))

    End Sub

    ''' <summary>
    ''' The year axis column is Decimal and the value column is Double. UnfallGrafik writes an
    ''' Integer year and the raw lookup result into them.
    ''' </summary>
    Private Sub CreateYearTable(ByRef t As DataTable)

        Dim XAchse As New DataColumn(ResourceStrings.LookupString(137751), GetType(Decimal))
        Dim YAchse As New DataColumn(ResourceStrings.LookupString(235477), GetType(Double))

        t = New DataTable(ResourceStrings.LookupString(476599))
        t.Columns.Add(XAchse)
        t.Columns.Add(YAchse)

    End Sub

    ''' <summary>
    ''' Same two-column shape as the year table, with month numbers 1 to 12 on the Decimal axis and
    ''' counts as Double.
    ''' </summary>
    Private Sub CreateMonthTable(ByRef t As DataTable)

        Dim XAchse As New DataColumn(ResourceStrings.LookupString(137765), GetType(Decimal))
        Dim YAchse As New DataColumn(ResourceStrings.LookupString(476795), GetType(Double))

        t = New DataTable(ResourceStrings.LookupString(476607))
        t.Columns.Add(XAchse)
        t.Columns.Add(YAchse)

    End Sub

    ''' <summary>
    ''' Passes the header field names and an empty statistic table to DesignMitTable. Only the
    ''' column layout is supplied, no data rows.
    ''' </summary>
    Private Sub ExportReportTable(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Dim t As DataTable = Nothing
        Dim HeaderFelder As New List(Of String)
        Try

            Dim TTypen As New List(Of DataTable)

            Dim Def As New clsBerichteKreieren

            ' Five of these six keys are the Custom header keys filled in UnfallStatistik. The key
            ' 16294 is not one of them.
            HeaderFelder.Add(ResourceStrings.LookupString(15947))
            HeaderFelder.Add(ResourceStrings.LookupString(16309))
            HeaderFelder.Add(ResourceStrings.LookupString(15608))
            HeaderFelder.Add(ResourceStrings.LookupString(16319))
            HeaderFelder.Add(ResourceStrings.LookupString(16294))
            HeaderFelder.Add(ResourceStrings.LookupString(475610))
            CreateStatistikTable(t)

            TTypen.Add(t)
            Def.DesignMitTable(TTypen, HeaderFelder, "", ResourceStrings.LookupString(29313))


        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try

    End Sub

End Class
