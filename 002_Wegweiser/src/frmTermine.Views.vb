' Fills, filters, prints and exports the appointment grid of frmTermine. The two loaders first
' clear the rows of one category, then fetch entries for a date range through
' clsTermine.TermineHolen and append them as nine-value rows whose positions match the columns
' created by AddGridColumns. PrintReport and ExportSelectedToCsv later read those cells back by
' the same indexes. The span handlers store the chosen period in SettingsStore.TimeSpanValue,
' restyle the span buttons and may snap StartDate, and the previous/next handlers move StartDate
' by that stored span. Header clicks sort the two date columns and persist the clicked column and
' its direction.
Imports System.IO


Partial Public Class frmTermine
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaces the document-category rows with entries fetched for the range e to g. Existing rows
    ''' of that category are removed first, so repeated loads do not duplicate them; only the fourth
    ''' TermineHolen argument follows WeekRadio. Any failure, including a date string CDate cannot
    ''' convert, ends the loop and is reported through clsJvErr, so rows added before the failure
    ''' stay in the grid.
    ''' </summary>
    Private Sub LoadDocumentAppointments(e As Date, g As Date)
        ' One buffer is reused for every row: Rows.Add copies the values into new cells, so
        ' overwriting it in the next iteration leaves earlier rows unchanged. Index 4 feeds the
        ' image column and stays empty, and index 8 lands in the hidden ninth column.
        Dim zeile(8) As Object
        Try
            Dim mld As String = ResourceStrings.LookupString(80269)
            Call RemoveRowsWithCategory(mld)
            Me.Cursor = Cursors.WaitCursor
            Dim m As New clsTermine(e, g)
            Dim d As Dictionary(Of Integer, InhaltinTermin) = Nothing
            If Me.WeekRadio.Checked Then
                m.TermineHolen(TerminArt.Dokumente, d, False, True, False)
            Else
                m.TermineHolen(TerminArt.Dokumente, d, False, False, False)
            End If
            ' d is Nothing until TermineHolen sets it; if it is still Nothing here, For Each
            ' raises and the Catch handles it.
            For Each kvp As KeyValuePair(Of Integer, InhaltinTermin) In d
                zeile(0) = kvp.Value.Key
                ' An empty date stays empty, and a date whose short form equals that of
                ' Date.MaxValue is shown as empty too, so a max-value placeholder never reaches
                ' the grid. Other values are kept as the original string, not the converted date.
                zeile(1) = If(kvp.Value.Startdatum <> "", If(CDate(kvp.Value.Startdatum).ToShortDateString = Date.MaxValue.ToShortDateString, "", kvp.Value.Startdatum), "")
                zeile(2) = If(kvp.Value.Enddatum <> "", If(CDate(kvp.Value.Enddatum).ToShortDateString = Date.MaxValue.ToShortDateString.ToString, "", kvp.Value.Enddatum), "")
                zeile(3) = kvp.Value.Kategorie
                zeile(4) = Nothing
                zeile(5) = kvp.Value.Inhalt
                zeile(6) = kvp.Value.Status
                zeile(7) = kvp.Value.Zugeordnet
                zeile(8) = kvp.Value.Art

                Me.EntriesGrid.Rows.Add(zeile)
            Next
        Catch ex As Exception
            Call lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        ' Placed after the Try block, so the wait cursor is cleared both after a normal load and
        ' after a handled error.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same flow as LoadDocumentAppointments, but o selects the kind: 0 loads TerminArt.Eignu and
    ''' any other value loads TerminArt.Vorsorge, and the category whose rows are removed first
    ''' changes with it. The third TermineHolen argument is True here, and start and end dates are
    ''' copied as they are, without blanking max-value dates.
    ''' </summary>
    Private Sub LoadAppointmentsByKind(e As Date, g As Date, o As Integer)
        Try
            Dim zeile(8) As Object
            Dim erlaubnis As Boolean = (o = 0)

            If (erlaubnis) Then
                Call RemoveRowsWithCategory(ResourceStrings.LookupString(12617))
            Else
                Call RemoveRowsWithCategory(ResourceStrings.LookupString(12610))
            End If

            Me.Cursor = Cursors.WaitCursor

            Dim m As New clsTermine(e, g)
            Dim d As Dictionary(Of Integer, InhaltinTermin) = Nothing

            If (o = 0) Then
                If Me.WeekRadio.Checked Then
                    m.TermineHolen(TerminArt.Eignu, d, True, True, False)
                Else
                    m.TermineHolen(TerminArt.Eignu, d, True, False, False)
                End If
            Else

                If Me.WeekRadio.Checked Then
                    m.TermineHolen(TerminArt.Vorsorge, d, True, True, False)
                Else
                    m.TermineHolen(TerminArt.Vorsorge, d, True, False, False)
                End If
            End If

            For Each kvp As KeyValuePair(Of Integer, InhaltinTermin) In d
                zeile(0) = kvp.Value.Key
                zeile(1) = kvp.Value.Startdatum
                zeile(2) = kvp.Value.Enddatum
                zeile(3) = kvp.Value.Kategorie
                zeile(4) = Nothing
                zeile(5) = kvp.Value.Inhalt
                zeile(6) = kvp.Value.Status
                zeile(7) = kvp.Value.Zugeordnet
                zeile(8) = kvp.Value.Art

                Me.EntriesGrid.Rows.Add(zeile)
            Next
        Catch ex As Exception
            Call lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds a report from the current grid content: a Hashtable of named parameters plus a
    ''' one-table DataSet, both handed to clsBerichteKreieren.SchreibeBericht. The grid is read by
    ''' cell index, so this relies on the column order set up by AddGridColumns.
    ''' </summary>
    Private Sub PrintReport(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        Dim parameter As New Hashtable()
        Try
            Dim s As String
            Dim bericht As New clsBerichteKreieren()
            parameter.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(485253))

            Dim datum As Date = Me.StartDate.Datum.Value
            ' A start date of Date.MinValue means no lower bound, so the report gets a fixed
            ' resource text instead of a date. Date.MaxValue for the end date is handled the same
            ' way below.
            If datum.Date = Date.MinValue Then
                parameter.Add(ResourceStrings.LookupString(254628), ResourceStrings.LookupString(484449))
            Else
                datum = Me.StartDate.Datum.Value
                s = datum.ToShortDateString
                parameter.Add(ResourceStrings.LookupString(254628), s)
            End If

            datum = Me.EndDate.Datum.Value
            If datum.Date = Date.MaxValue Then
                parameter.Add(ResourceStrings.LookupString(150109), ResourceStrings.LookupString(485326))
            Else
                datum = Me.EndDate.Datum.Value
                s = datum.ToShortDateString
                parameter.Add(ResourceStrings.LookupString(150109), s)
            End If

            parameter.Add(ResourceStrings.LookupString(16309), DatabaseMaintenance.ReadSettingValue())

            ' The report receives a 1 or 0 flag telling whether the image column is currently
            ' shown in the grid.
            If Me.EntriesGrid.Columns(ResourceStrings.LookupString(483782)).Visible Then
                parameter.Add(ResourceStrings.LookupString(484456), 1)
            Else
                parameter.Add(ResourceStrings.LookupString(484456), 0)
            End If

            ' The path parameter joins the application's start folder with a resource-supplied
            ' part.
            parameter.Add(ResourceStrings.LookupString(102165), Application.StartupPath & ResourceStrings.LookupString(484446))
            Dim zusatz As String = ""
            parameter.Add(ResourceStrings.LookupString(484785), zusatz)
            datum = Now
            s = datum.ToShortDateString
            parameter.Add(ResourceStrings.LookupString(16319), s)
            parameter.Add(ResourceStrings.LookupString(15608), DatabaseMaintenance.ReadSettingValue())

            ' The table gets one column per grid column, named like it. Each row below supplies
            ' eight values, so the ninth column receives its default value in every row.
            Dim tabelle As New DataTable(ResourceStrings.LookupString(283446))
            For i As Integer = 0 To Me.EntriesGrid.Columns.Count - 1
                tabelle.Columns.Add(Me.EntriesGrid.Columns(i).Name)
            Next

            ' The image cell becomes a flag: 0 when the cell is Nothing, 1 when it holds anything.
            ' mitBild records whether any row had one.
            Dim werte(7) As Object
            Dim mitBild As Integer = 0
            For j As Integer = 0 To Me.EntriesGrid.Rows.Count - 1
                Dim zeile As DataGridViewRow = Me.EntriesGrid.Rows(j)
                werte(0) = zeile.Cells(0).Value
                werte(1) = zeile.Cells(1).Value
                werte(2) = zeile.Cells(2).Value
                werte(3) = zeile.Cells(3).Value
                If zeile.Cells(4).Value Is Nothing Then
                    werte(4) = 0
                Else
                    werte(4) = 1
                    mitBild = 1
                End If
                werte(5) = zeile.Cells(5).Value
                werte(6) = zeile.Cells(6).Value
                werte(7) = zeile.Cells(7).Value
                tabelle.Rows.Add(werte)
            Next

            Dim ds As New DataSet()
            ds.Tables.Add(tabelle)
            Dim tabellen As New List(Of Object)
            tabellen.Add(tabelle)

            bericht.SchreibeBericht(ds, ResourceStrings.LookupString(484794), parameter, True, True, False, "", "", False, Nothing, "", ResourceStrings.LookupString(29313), False)

        Catch ex As Exception
            Call lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

#Region "Zeiten setzen"

    ''' <summary>
    ''' ExportButton acts as the day-span button.
    ''' </summary>
    Private Sub OnDayButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExportButton.Click
        Call ActivateDayView()
    End Sub

    ''' <summary>
    ''' Zeitintervall 1 Tag
    ''' </summary>
    Private Sub ActivateDayView()
        ' The day, week, month and year views follow the same order: store the span, reset all
        ' span buttons, highlight their own button, retitle the previous/next tooltips on
        ' EditButton and NewButton, then refresh through UpdateView. The week, month and year
        ' views also snap StartDate before refreshing.
        SettingsStore.TimeSpanValue = SettingsStore.TimeSpanUnit.einTag

        Call ResetButtonStyles()

        ExportButton.ForeColor = _headerColor
        ExportButton.FlatStyle = Windows.Forms.FlatStyle.Flat
        ExportButton.FlatAppearance.BorderColor = lorreVel.modShared.lbrCol
        ToolTipHelp.SetToolTip(EditButton, ResourceStrings.LookupString(484782))
        ToolTipHelp.SetToolTip(NewButton, ResourceStrings.LookupString(484766))

        Call UpdateView(True)

    End Sub

    ''' <summary>
    ''' HelpButton acts as the week-span button.
    ''' </summary>
    Private Sub OnWeekButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpButton.Click
        Call ActivateWeekView()
    End Sub

    ''' <summary>
    ''' Zeitintervall 1 Woche
    ''' </summary>
    Private Sub ActivateWeekView()
        SettingsStore.TimeSpanValue = SettingsStore.TimeSpanUnit.eineWoche

        Call ResetButtonStyles()

        HelpButton.ForeColor = _headerColor
        HelpButton.FlatStyle = Windows.Forms.FlatStyle.Flat
        HelpButton.FlatAppearance.BorderColor = lorreVel.modShared.lbrCol
        ToolTipHelp.SetToolTip(EditButton, ResourceStrings.LookupString(484738))
        ToolTipHelp.SetToolTip(NewButton, ResourceStrings.LookupString(484863))

        ' Only when _isDirty is set, StartDate is moved back to the Monday of its week. DayOfWeek
        ' counts Sunday as 0, so Sunday is remapped to 7 before subtracting 1. A Wednesday (3)
        ' goes back 2 days, a Sunday (0 becomes 7) goes back 6 days, and a Monday (1) stays.
        If Me._isDirty = True Then
            Dim zwda As Date = StartDate.Datum.Value.Date
            Dim dow As Integer = zwda.DayOfWeek
            If (dow = 0) Then
                dow = 7
            End If
            dow -= 1
            zwda = zwda.AddDays(-1 * dow)
            StartDate.Datum.Value = zwda
        End If

        Call UpdateView(True)

    End Sub

    ''' <summary>
    ''' CloseButton acts as the month-span button.
    ''' </summary>
    Private Sub OnMonthButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Call ActivateMonthView()
    End Sub

    ''' <summary>
    ''' Zeitintervall 1 Monat
    ''' </summary>
    Private Sub ActivateMonthView()
        Dim mz As Integer
        Dim jz As Integer
        Dim dz As String

        SettingsStore.TimeSpanValue = SettingsStore.TimeSpanUnit.einMonat

        Call ResetButtonStyles()

        CloseButton.ForeColor = _headerColor
        CloseButton.FlatStyle = Windows.Forms.FlatStyle.Flat
        CloseButton.FlatAppearance.BorderColor = lorreVel.modShared.lbrCol
        ToolTipHelp.SetToolTip(EditButton, ResourceStrings.LookupString(484725))
        ToolTipHelp.SetToolTip(NewButton, ResourceStrings.LookupString(484707))

        ' When _isDirty is set, StartDate is rebuilt from a resource text followed by its month, a
        ' separator and its year, and converted with CDate. The result depends on those texts and
        ' on the current culture's date parsing; the day of the original date is not used.
        If Me._isDirty = True Then
            Dim zd As Date = StartDate.Datum.Value.Date
            mz = zd.Month
            jz = StartDate.Datum.Value.Year
            dz = ResourceStrings.LookupString(484693) & mz.ToString & ResourceStrings.LookupString(22237) & jz.ToString
            zd = CDate(dz)
            StartDate.Datum.Value = zd
        End If

        Call UpdateView(True)
    End Sub

    ''' <summary>
    ''' FilterButton acts as the year-span button.
    ''' </summary>
    Private Sub OnYearButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilterButton.Click
        Call ActivateYearView()
    End Sub

    ''' <summary>
    ''' Zeitintervall ein Jahr
    ''' </summary>
    Private Sub ActivateYearView()
        Dim jz As Integer

        SettingsStore.TimeSpanValue = SettingsStore.TimeSpanUnit.einJahr

        Call ResetButtonStyles()

        FilterButton.ForeColor = _headerColor
        FilterButton.FlatStyle = Windows.Forms.FlatStyle.Flat
        FilterButton.FlatAppearance.BorderColor = lorreVel.modShared.lbrCol
        ToolTipHelp.SetToolTip(EditButton, ResourceStrings.LookupString(484690))
        ToolTipHelp.SetToolTip(NewButton, ResourceStrings.LookupString(484673))

        ' As in the month view, but only the year of StartDate is kept: a resource text plus the
        ' year is parsed with CDate.
        If Me._isDirty = True Then
            Dim zd As Date = StartDate.Datum.Value.Date

            jz = zd.Year
            zd = CDate(ResourceStrings.LookupString(486068) & jz.ToString)
            StartDate.Datum.Value = zd
        End If

        Call UpdateView(True)
    End Sub

    ''' <summary>
    ''' PrintButton acts as the unlimited-span button.
    ''' </summary>
    Private Sub OnUnlimitedButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        Call ActivateUnlimitedView()
    End Sub

    ''' <summary>
    ''' Zeitintervall Alles
    ''' </summary>
    Private Sub ActivateUnlimitedView()
        ' Unlike the other views, this one does not call UpdateView.
        SettingsStore.TimeSpanValue = SettingsStore.TimeSpanUnit.alles

        ' This call must run before EndDate is hidden below, because ResetButtonStyles makes
        ' EndDate visible and hides UnlimitedPicture. Switching to any other span later undoes the
        ' unlimited layout through the same call.
        Call ResetButtonStyles()

        PrintButton.ForeColor = _headerColor
        PrintButton.FlatStyle = Windows.Forms.FlatStyle.Flat
        PrintButton.FlatAppearance.BorderColor = lorreVel.modShared.lbrCol
        ToolTipHelp.SetToolTip(EditButton, ResourceStrings.LookupString(486079))
        ToolTipHelp.SetToolTip(NewButton, ResourceStrings.LookupString(486035))
        ' EndDate is set from a resource text parsed with an explicitly chosen culture rather than
        ' the current one, so the parsed value does not depend on the user's regional settings.
        ' EndDate is then hidden and UnlimitedPicture is shown in its place.
        EndDate.Datum.Value = Date.Parse(ResourceStrings.LookupString(485326), New System.Globalization.CultureInfo(ResourceStrings.LookupString(196474)))

        CType(EndDate, Control).Visible = False

        UnlimitedPicture.Visible = True

    End Sub

    ''' <summary>
    ''' A lighter variant of ActivateDayView: it stores the day span and recolours ExportButton, but
    ''' leaves its flat style, the tooltips and the view untouched.
    ''' </summary>
    Private Sub ApplyDayHighlight()
        SettingsStore.TimeSpanValue = SettingsStore.TimeSpanUnit.einTag

        Call ResetButtonStyles()

        ExportButton.ForeColor = _headerColor

    End Sub

    ''' <summary>
    ''' Setzt alle Zeitfilterknöpfe auf die inaktive Darstellung.
    ''' </summary>
    Private Sub ResetButtonStyles()
        ' Every span button, RefreshButton included, goes back to the inactive colour and Standard
        ' style. The border colour set by the Activate methods only applies in Flat style, so it
        ' needs no reset.
        Me.ExportButton.ForeColor = Me._inactiveColor
        Me.ExportButton.FlatStyle = Windows.Forms.FlatStyle.Standard

        Me.HelpButton.ForeColor = Me._inactiveColor
        Me.HelpButton.FlatStyle = Windows.Forms.FlatStyle.Standard

        Me.CloseButton.ForeColor = Me._inactiveColor
        Me.CloseButton.FlatStyle = Windows.Forms.FlatStyle.Standard

        Me.RefreshButton.ForeColor = Me._inactiveColor
        Me.RefreshButton.FlatStyle = Windows.Forms.FlatStyle.Standard

        Me.FilterButton.ForeColor = Me._inactiveColor
        Me.FilterButton.FlatStyle = Windows.Forms.FlatStyle.Standard

        Me.PrintButton.ForeColor = Me._inactiveColor
        Me.PrintButton.FlatStyle = Windows.Forms.FlatStyle.Standard

        CType(Me.EndDate, Control).Visible = True

        Me.UnlimitedPicture.Visible = False

    End Sub

    ''' <summary>
    ''' EditButton steps StartDate back by one unit of the stored span; einQuartal moves three
    ''' months and alles moves one year. The time of day is dropped first. The new value is applied
    ''' only when it is strictly later than the picker's MinDate, so a step that would reach or pass
    ''' it is ignored. For example, with einMonat a start on 31 March becomes the last day of
    ''' February, because AddMonths clamps to the last valid day.
    ''' </summary>
    Private Sub OnPreviousPeriodClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditButton.Click
        Dim ausgang As Date = StartDate.Datum.Value
        Dim neu As Date = ausgang.Date

        Select Case SettingsStore.TimeSpanValue
            Case SettingsStore.TimeSpanUnit.einTag
                neu = neu.AddDays(-1)
            Case SettingsStore.TimeSpanUnit.eineWoche
                neu = neu.AddDays(-7)
            Case SettingsStore.TimeSpanUnit.einMonat
                neu = neu.AddMonths(-1)
            Case SettingsStore.TimeSpanUnit.einQuartal
                neu = neu.AddMonths(-3)
            Case SettingsStore.TimeSpanUnit.einJahr
                neu = neu.AddYears(-1)
            Case SettingsStore.TimeSpanUnit.alles
                neu = neu.AddYears(-1)
        End Select

        If neu > StartDate.Datum.MinDate Then
            StartDate.Datum.Value = neu
        End If
    End Sub

    ''' <summary>
    ''' NewButton steps StartDate forward by one unit of the stored span. grenze lies two more units
    ''' beyond the new start, and the step is applied only when grenze stays below EndDate's
    ''' MaxDate, so the new start keeps at least two units of room before that limit. With einTag, a
    ''' start on the 10th gives neu the 11th and grenze the 13th.
    ''' </summary>
    Private Sub OnNextPeriodClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewButton.Click
        Dim ausgang As Date = StartDate.Datum.Value
        Dim neu As Date = ausgang.Date
        ' If TimeSpanValue matches none of the cases, neu and grenze both stay at the current
        ' date, so at most the time of day is cleared.
        Dim grenze As Date = neu

        Select Case SettingsStore.TimeSpanValue
            Case SettingsStore.TimeSpanUnit.einTag
                neu = neu.AddDays(1)
                grenze = neu.AddDays(2)
            Case SettingsStore.TimeSpanUnit.eineWoche
                neu = neu.AddDays(7)
                grenze = neu.AddDays(14)
            Case SettingsStore.TimeSpanUnit.einMonat
                neu = neu.AddMonths(1)
                grenze = neu.AddMonths(2)
            Case SettingsStore.TimeSpanUnit.einQuartal
                neu = neu.AddMonths(3)
                grenze = neu.AddMonths(6)
            Case SettingsStore.TimeSpanUnit.einJahr
                neu = neu.AddYears(1)
                grenze = neu.AddYears(2)
            Case SettingsStore.TimeSpanUnit.alles
                neu = neu.AddYears(1)
                grenze = neu.AddYears(2)
        End Select

        If grenze < EndDate.Datum.MaxDate Then
            StartDate.Datum.Value = neu
        End If
    End Sub

    ''' <summary>
    ''' Returns a date built by parsing, with the current culture, a resource text followed by e's
    ''' month, a separator and e's year. The text used depends on the month's group: one for the
    ''' months listed first, one for February, and one for April, June, September and November. The
    ''' day of e does not enter the result.
    ''' </summary>
    Private Function GetMonthEnd(e As Date) As Date
        Dim g As Date
        Dim o As String

        Select Case e.Month
            Case 0, 1, 3, 5, 7, 8, 10, 12
                o = ResourceStrings.LookupString(484609) & e.Month.ToString & ResourceStrings.LookupString(22237) & e.Year.ToString
                g = Date.Parse(o)
            Case 2
                g = Date.Parse(ResourceStrings.LookupString(484621) & e.Month.ToString & ResourceStrings.LookupString(22237) & e.Year.ToString)
            Case 4, 6, 9, 11
                o = ResourceStrings.LookupString(484617) & e.Month.ToString & ResourceStrings.LookupString(22237) & e.Year.ToString
                g = Date.Parse(o)
        End Select

        Return g
    End Function

#End Region


#Region "Funktionen"

    ''' <summary>
    ''' Sets Visible to False on each column currently in EntriesGrid.
    ''' </summary>
    Private Sub HideAllColumns()
        For Each n As DataGridViewColumn In Me.EntriesGrid.Columns
            With n
                .Visible = False
            End With
        Next
    End Sub

    ''' <summary>
    ''' Creates the grid's columns in a fixed order, receiving Key, Startdatum, Enddatum, Kategorie,
    ''' the image, Inhalt, Status, Zugeordnet and finally Art in a hidden ninth column. The loaders
    ''' write rows by position, and PrintReport and ExportSelectedToCsv read cells by index, so this
    ''' order must stay in step with them.
    ''' </summary>
    Private Sub AddGridColumns()
        Dim oImgZeile As DataGridViewImageColumn = New DataGridViewImageColumn()
        oImgZeile.HeaderText = ResourceStrings.LookupString(484625)
        oImgZeile.Name = ResourceStrings.LookupString(483782)
        ' With NullValue set to Nothing, cells left empty by the loaders show no image instead of
        ' the grid's default placeholder.
        oImgZeile.DefaultCellStyle.NullValue = Nothing

        Try
            Call EntriesGrid.Columns.Add(ResourceStrings.LookupString(227), ResourceStrings.LookupString(227))
            Call EntriesGrid.Columns.Add(ResourceStrings.LookupString(484501), ResourceStrings.LookupString(254628))
            Call EntriesGrid.Columns.Add(ResourceStrings.LookupString(484505), ResourceStrings.LookupString(150109))
            Call EntriesGrid.Columns.Add(ResourceStrings.LookupString(386932), ResourceStrings.LookupString(386932))
            Call EntriesGrid.Columns.Add(oImgZeile)
            Call EntriesGrid.Columns.Add(ResourceStrings.LookupString(50757), ResourceStrings.LookupString(50757))
            Call EntriesGrid.Columns.Add(ResourceStrings.LookupString(16143), ResourceStrings.LookupString(16143))
            Call EntriesGrid.Columns.Add(ResourceStrings.LookupString(136186), ResourceStrings.LookupString(53167))
            ' The key and image columns are hidden; the image column is hidden again further down
            ' with width 0.
            EntriesGrid.Columns(ResourceStrings.LookupString(227)).Visible = False
            EntriesGrid.Columns(ResourceStrings.LookupString(483782)).Visible = False
            EntriesGrid.Columns(ResourceStrings.LookupString(227)).Width = 0
            EntriesGrid.Columns(ResourceStrings.LookupString(484501)).Width = 70
            EntriesGrid.Columns(ResourceStrings.LookupString(484505)).Width = 70
            EntriesGrid.Columns(ResourceStrings.LookupString(386932)).Width = 77
            EntriesGrid.Columns(ResourceStrings.LookupString(483782)).Width = 0
            EntriesGrid.Columns(ResourceStrings.LookupString(483782)).Visible = False
            EntriesGrid.Columns(ResourceStrings.LookupString(16143)).Width = 70
            EntriesGrid.Columns(ResourceStrings.LookupString(136186)).Width = 108
            EntriesGrid.Columns.Add(ResourceStrings.LookupString(46883), ResourceStrings.LookupString(46883))
            EntriesGrid.Columns(ResourceStrings.LookupString(46883)).Width = 0
            EntriesGrid.Columns(ResourceStrings.LookupString(46883)).Visible = False

            ' The column at index 5 fills the remaining space: the grid width minus the summed
            ' widths of the listed columns minus 3. For example, if those widths total 395 on an
            ' 800-pixel grid, it gets 402.
            Dim gsw As Integer = Me.EntriesGrid.Columns(ResourceStrings.LookupString(484501)).Width +
                                    Me.EntriesGrid.Columns(ResourceStrings.LookupString(484505)).Width +
                                    Me.EntriesGrid.Columns(ResourceStrings.LookupString(386932)).Width +
                                    Me.EntriesGrid.Columns(ResourceStrings.LookupString(483782)).Width +
                                    Me.EntriesGrid.Columns(ResourceStrings.LookupString(16143)).Width +
                                    Me.EntriesGrid.Columns(ResourceStrings.LookupString(136186)).Width

            Me.EntriesGrid.Columns(ResourceStrings.LookupString(50757)).Width = Me.EntriesGrid.Width - gsw - 3

        Catch ex As Exception
            Call lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

#End Region

#Region "Sortieren-Header click & Checken"

    ''' <summary>
    ''' Each header click flips _sortOrder between ascending and descending, whatever column is
    ''' clicked. Only columns 1 and 2, the start and end dates, are sorted, using
    ''' clsDatumsVergInGrid with the new order and the column index, and only they get a glyph set
    ''' here. With a single row nothing is sorted and column 0's glyph is cleared.
    ''' </summary>
    Private Sub SortByColumn(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles EntriesGrid.ColumnHeaderMouseClick

        Dim gzB As Boolean = (Me._sortOrder = Windows.Forms.SortOrder.Ascending)

        If gzB Then
            Me._sortOrder = Windows.Forms.SortOrder.Descending
        Else
            Me._sortOrder = Windows.Forms.SortOrder.Ascending
        End If

        If Me.EntriesGrid.RowCount = 1 Then
            Me.EntriesGrid.Columns(0).HeaderCell.SortGlyphDirection = Windows.Forms.SortOrder.None
        Else

            If e.ColumnIndex = 1 Or e.ColumnIndex = 2 Then

                Me.EntriesGrid.Sort(New clsDatumsVergInGrid(Me._sortOrder, e.ColumnIndex))

                If Me._sortOrder = Windows.Forms.SortOrder.Ascending Then
                    Me.EntriesGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = Windows.Forms.SortOrder.Ascending
                Else
                    Me.EntriesGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = Windows.Forms.SortOrder.Descending
                End If
            End If
        End If

        ' The clicked column's name and its current glyph direction are written to the settings on
        ' every click, including clicks that did not sort; for other columns that is whatever
        ' glyph they already had.
        Call SettingsStore.WriteConfigEntry(ResourceStrings.LookupString(283446), ResourceStrings.LookupString(484520), Me.EntriesGrid.Columns(e.ColumnIndex).Name, Me.EntriesGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection)

    End Sub


#End Region


#Region "Speichern"

    ''' <summary>
    ''' Writes the selected grid rows to a file chosen through frmMain's SaveDialog.
    ''' ExportSelectedRows runs first on the new file, and the rest is appended after it: a header
    ''' line of the visible column titles, then one separator-joined line per selected row. Nothing
    ''' is written without a selection or when the dialog is cancelled.
    ''' </summary>
    Private Sub ExportSelectedToCsv(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Dim savDat As StreamWriter = Nothing
        Dim datei As String
        Dim gzT As String
        Dim gzT2 As String
        Dim gzT3 As String
        Dim gzT4 As String
        Dim gzT5 As String
        Dim gzT10 As String
        Dim gsNeuZe As Boolean = False
        Dim z As String = ""


        Try

            If Not (Me.EntriesGrid.SelectedRows.Count > 0) Then
                MsgBox(ResourceStrings.LookupString(484832), MsgBoxStyle.OkOnly, Nothing)
                Exit Sub
            End If

            My.Forms.frmMain.SaveDialog.DefaultExt = ResourceStrings.LookupString(50907)
            My.Forms.frmMain.SaveDialog.AddExtension = True
            My.Forms.frmMain.SaveDialog.DefaultExt = ResourceStrings.LookupString(50887)
            ' The suggested file name starts with today's short date, so it follows the current
            ' culture's date format.
            My.Forms.frmMain.SaveDialog.FileName = Date.Today.ToShortDateString & ResourceStrings.LookupString(484660)
            My.Forms.frmMain.SaveDialog.Filter = ResourceStrings.LookupString(50882)
            My.Forms.frmMain.SaveDialog.Title = ResourceStrings.LookupString(484667)
            My.Forms.frmMain.SaveDialog.InitialDirectory = DatabaseUpdater.BackupFolderPath

            If My.Forms.frmMain.SaveDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                datei = My.Forms.frmMain.SaveDialog.FileName
                ' An existing file is deleted first, so the file starts empty before
                ' ExportSelectedRows and the appending writer below use it.
                If AppGlobals.FileExists(datei) Then
                    Kill(datei)
                End If

                ' A False result from ExportSelectedRows ends the export without writing the
                ' header or rows.
                If Not DatabaseUpdater.ExportSelectedRows(datei, "", Me.EntriesGrid, True) Then
                    Exit Sub
                End If

                ' Opened with append set to True, so any content ExportSelectedRows put into the
                ' file stays in front of what follows.
                savDat = New StreamWriter(datei, True, System.Text.Encoding.Default)

                ' gsNeuZe records whether the image column is visible; only then does each line
                ' include the image marker.
                If Me.EntriesGrid.Columns.Item(ResourceStrings.LookupString(483782)).Visible = True Then
                    gsNeuZe = True
                End If

                'Überschriften
                Dim kopf As String = ""
                For rSP As Integer = 0 To Me.EntriesGrid.Columns.Count - 1
                    If Me.EntriesGrid.Columns.Item(rSP).Visible = True Then
                        kopf = kopf & Me.EntriesGrid.Columns(rSP).HeaderText & ResourceStrings.LookupString(22790)
                    End If
                Next
                ' Cuts the last character, which ends the separator added after the final visible
                ' header. If no column is visible, kopf is empty and Substring throws, which the
                ' Catch reports.
                kopf = kopf.Substring(0, kopf.Length - 1)

                savDat.WriteLine(kopf)

                For i As Integer = 0 To Me.EntriesGrid.SelectedRows.Count - 1

                    ' Start and end cells may be Nothing and are then written as empty text.
                    If Me.EntriesGrid.SelectedRows(i).Cells(1).Value Is Nothing Then
                        gzT = ""
                    Else
                        gzT = Me.EntriesGrid.SelectedRows(i).Cells(1).Value.ToString
                    End If
                    If Me.EntriesGrid.SelectedRows(i).Cells(2).Value Is Nothing Then
                        gzT2 = ""
                    Else
                        gzT2 = Me.EntriesGrid.SelectedRows(i).Cells(2).Value.ToString
                    End If
                    ' The image cell itself is not written; any non-Nothing value becomes a fixed
                    ' marker text from the resources.
                    If Me.EntriesGrid.SelectedRows(i).Cells(4).Value IsNot Nothing Then
                        gzT10 = ResourceStrings.LookupString(484627)
                    Else
                        gzT10 = ""
                    End If
                    ' Content, category and status cells are converted without a Nothing check, so
                    ' each selected row needs values there or the export stops in the Catch.
                    gzT4 = Me.EntriesGrid.SelectedRows(i).Cells(5).Value.ToString
                    gzT3 = Me.EntriesGrid.SelectedRows(i).Cells(3).Value.ToString
                    gzT5 = Me.EntriesGrid.SelectedRows(i).Cells(6).Value.ToString

                    z = ""
                    ' The column at index 7 is added only when it exists and is visible, and then
                    ' only if its text is longer than one character; an empty or one-character
                    ' value is left off the line.
                    If Me.EntriesGrid.Columns.Contains(ResourceStrings.LookupString(136186)) Then
                        If Me.EntriesGrid.Columns(ResourceStrings.LookupString(136186)).Visible Then
                            If Me.EntriesGrid.SelectedRows(i).Cells(ResourceStrings.LookupString(136186)).Value Is Nothing Then
                                z = ""
                            Else
                                z = Me.EntriesGrid.SelectedRows(i).Cells(ResourceStrings.LookupString(136186)).Value.ToString
                            End If
                        End If
                    End If
                    ' datei, which held the path, is reused for the line text. Field order follows
                    ' the grid's column order without the key: start, end, category, the marker
                    ' when the image column is visible, content and status.
                    If gsNeuZe = True Then
                        datei = gzT & ResourceStrings.LookupString(22790) & gzT2 & ResourceStrings.LookupString(22790) & gzT3 & ResourceStrings.LookupString(22790) & gzT10 & ResourceStrings.LookupString(22790) & gzT4 & ResourceStrings.LookupString(22790) & gzT5
                    Else
                        datei = gzT & ResourceStrings.LookupString(22790) & gzT2 & ResourceStrings.LookupString(22790) & gzT3 & ResourceStrings.LookupString(22790) & gzT4 & ResourceStrings.LookupString(22790) & gzT5
                    End If
                    If z.Length > 1 Then
                        datei = datei & ResourceStrings.LookupString(22790) & z
                    End If
                    savDat.WriteLine(datei)
                Next

                savDat.Close()
            End If

        Catch ex As Exception
            Call lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' DeleteButton closes the form.
    ''' </summary>
    Private Sub OnCloseClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        Me.Close()
    End Sub

End Class
