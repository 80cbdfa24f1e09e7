' Builds the row list on the left of a timeline chart from database tables and works out the date
' span the chart shows. Zeitenaufbauen first removes the previous rows and separator lines. For
' each trade row it adds a header row. It then groups that trade's catalog rows by a looked-up
' number, regroups them by area, and adds one hint row or measure row per entry. After every row,
' AddDependencyLine draws a separator below it. LoadDateRange feeds date ranges into
' ExtendDateRange, which uses IsDragging as a "first range already taken" flag. PeriodEntries,
' TradeLines, _dependencyMap and SelectedIds are rebuilt on each call, so the constructor must
' create them first; Laden resets the selection and then triggers the whole rebuild.
Partial Public Class frmSgpClsVisu
    Inherits Form

    ''' <summary>
    ''' Twelve slots, indexes 0 to 11, all filled in the constructor.
    ''' </summary>
    Private BarColors As Color() = New Color(11) {}
    Private PrimaryColor As Color = Color.Red
    Private DefaultColor As Color = Color.White
    Private TertiaryColor As Color = Color.Red
    Private HighlightColor As Color = Color.Green
    Private GridColor As Color = Color.White
    Private TextColor As Color = Color.Green
    Private IsLoading As Boolean = False
    ''' <summary>
    ''' CInt rounds half to even, so a UiScale of 1.5 gives 2 and 2.5 also gives 2.
    ''' </summary>
    Private RowCount As Integer = CInt(1 * DatabaseUpdater.UiScale)
    ''' <summary>
    ''' Field initializers run before the constructor body and therefore before InitializeComponent,
    ''' so this uses the form's width at that moment, not the designer size.
    ''' </summary>
    Private ColumnCount As Integer = CInt(Width / 3)
    Private IsBlinkOn As Boolean = False
    Private SelectedLabel As New Label
    Private _colorPalette As New List(Of Color)
    ''' <summary>
    ''' The constructor always replaces this with iRechte; Zeitenaufbauen disables every row label
    ''' when it is below 2.
    ''' </summary>
    Private InteractionState As Integer = 2
    ''' <summary>
    ''' Set to True once a build has finished, both by Zeitenaufbauen and by Laden.
    ''' </summary>
    Public bGeladen As Boolean = False

    Private DummyCount As Integer = 0
    Private LineHeight As Integer = 0
    Private TopLineIndex As Integer = 0
    Private DragPending As Boolean = False
    Private _selectedIndex As Integer = -1

    ''' <summary>
    ''' Rebuilds all rows, separator lines and the dependency map, then sets the visible date range
    ''' and redraws. Any exception aborts the rest of the build, is reported, and the hidden panels
    ''' are shown again.
    ''' </summary>
    Public Sub Zeitenaufbauen()
        Dim Zaehler As Integer = 0
        Dim strFehlerURL As String = ""

        Try
            Dim DBDatenGewerke As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim DBDatenGefaehrdungen As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim Gefaehrdungen As List(Of DataRow) = New List(Of DataRow)
            Dim DBDatenGefaehrdungsKatalog As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim DBDatenKatalogGruppen As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
            Dim Zeilen As DataRow()
            Dim IdNummer As Integer
            Dim DBDatenUrsachengruppen As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim DBDatenUrsachen As New lorreVel.DBDaten(AppGlobals.FDB)
            ' This table is read further down to resolve area numbers of 100000 and above; the
            ' flag returned by the query is kept in fRecht.
            Dim fRecht As Boolean = DBDatenUrsachengruppen.HoleDaten(ResourceStrings.LookupString(185921), True, False)

            ' The old labels and lines must be removed from the panel as well as from the lists,
            ' otherwise a second call would leave stale controls on screen.
            _dependencyMap.Clear()
            SelectedIds.Clear()
            For Each ele In PeriodEntries
                ScrollablePanel.Controls.Remove(ele._label)
            Next
            PeriodEntries.Clear()
            For Each ele In TradeLines
                ScrollablePanel.Controls.Remove(ele)
            Next
            TradeLines.Clear()
            ' Layout is suspended and the panels hidden while hundreds of controls may be added;
            ' the same panels are resumed and shown at the end and in the Catch block.
            TimelineHeaderPanel2.SuspendLayout()
            TimelineHeaderPanel2.Visible = False
            ScrollablePanel.SuspendLayout()
            ScrollablePanel.Visible = False
            KoordinationPanel.SuspendLayout()
            ' Each lookup table is loaded once here and then filtered in memory with
            ' DataTable.Select for every row, instead of issuing one query per row.
            DBDatenGefaehrdungsKatalog.HoleDaten(ResourceStrings.LookupString(186272) & _projectId, True, False)
            DBDatenGefaehrdungen.HoleDaten(ResourceStrings.LookupString(35314) & _projectId & ResourceStrings.LookupString(44548), True, False)
            DBDatenKatalogGruppen.HoleDaten(ResourceStrings.LookupString(186357), True, False)
            DBDatenUrsachen.HoleDaten(ResourceStrings.LookupString(42819), True, False)
            ' Placeholder range; resetting IsDragging makes the first ExtendDateRange call take
            ' its range as is instead of widening this one.
            Me.PeriodEnd = CDate(Date.Now.ToShortDateString)
            Me.SelectedDate = PeriodEnd.AddDays(300)
            IsDragging = False

            Dim Selektion As String
            Dim IdGewerk, IdSgp As Integer

            ' One pass per trade: a header row, then its hint and measure rows beneath it.
            For Each myrow As DataRow In DBDatenGefaehrdungen.Tabelle.Rows ' Gewerke einsetzen
                Zaehler = Zaehler + 1
                Selektion = myrow.Item(ResourceStrings.LookupString(9775)).ToString
                IdGewerk = CInt(myrow.Item(ResourceStrings.LookupString(44659)).ToString)
                IdSgp = CInt(myrow.Item(ResourceStrings.LookupString(45162)).ToString) ' Identifikation Sigeplan
                Dim LblNew As New RowHeader
                LblNew._label = New Label
                ScrollablePanel.Controls.Add(LblNew._label)
                clsSigePlanTools.CopyLabel(WarningLabel, LblNew._label, Nothing)
                LblNew._label.Text = Selektion
                HintTips.SetToolTip(LblNew._label, Selektion)
                LblNew.Kind = BarKind.Gewerk
                LblNew.Nummer = IdGewerk
                LblNew._level = 0
                ' _rowId is 1-based: the first row gets 1.
                LblNew._rowId = PeriodEntries.Count + 1

                ' Rows sit on a 19 px pitch: row 0 at Top 1, row 1 at 20, row 2 at 39.
                LblNew._label.Top = PeriodEntries.Count * 19 + 1
                LblNew._label.BringToFront()
                LblNew._label.Visible = True


                PeriodEntries.Add(LblNew)
                ' After the Add, Count equals the 1-based index of this row, which
                ' AddDependencyLine expects.
                AddDependencyLine(PeriodEntries.Count, True)


                'Load Gefaehrdung
                Dim Tabellenname As String
                Tabellenname = ResourceStrings.LookupString(186345)
                ' Widens the current date range with this trade's start and end dates, if it has
                ' any.
                LoadDateRange(Tabellenname, ResourceStrings.LookupString(44623), ResourceStrings.LookupString(44981), ResourceStrings.LookupString(57365), IdGewerk)
                Dim kFremd As String = ResourceStrings.LookupString(186332)
                Dim ksortieren As String = ResourceStrings.LookupString(186304)
                Dim Aktionswert As String = ResourceStrings.LookupString(186173)

                Dim DBDatenKatalog As New lorreVel.DBDaten(AppGlobals.FDB)

                Dim Select1 As String
                ' The query text depends on the database type; the second form addresses the
                ' secondary database by server name and the application's major version number.
                If String.Equals(DBDatenKatalog.Verbindung.DBType.ToUpper, ResourceStrings.LookupString(36317)) Then
                    Select1 = ResourceStrings.LookupString(186157) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(185499) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(185390) & ksortieren & ResourceStrings.LookupString(185433) & Aktionswert & ResourceStrings.LookupString(185730) & IdGewerk

                Else
                    Dim ActiveDB As String = ResourceStrings.LookupString(92940) & AppGlobals.SecondaryConnection.Servername & ResourceStrings.LookupString(185656) & My.Application.Info.Version.Major & ResourceStrings.LookupString(92938)
                    Select1 = ResourceStrings.LookupString(185646) & ActiveDB & ResourceStrings.LookupString(187044) & ActiveDB & ResourceStrings.LookupString(187083) & ksortieren & ResourceStrings.LookupString(185433) & Aktionswert & ResourceStrings.LookupString(185730) & IdGewerk & ResourceStrings.LookupString(186967)
                End If

                DBDatenKatalog.HoleDaten(Select1, True, False)

                ' Groups the trade's catalog rows by the number found in the causes table. The
                ' SortedDictionary keeps the groups in ascending number order.
                Dim Kvgz = New SortedDictionary(Of Integer, List(Of DataRow))
                For Each Ziv As DataRow In DBDatenKatalog.Tabelle.Rows
                    Dim Kurzname As String = Ziv.Item(ResourceStrings.LookupString(36576)).ToString
                    Dim Erg As DataRow() = DBDatenUrsachen.Tabelle.Select(ResourceStrings.LookupString(40854) & Kurzname)
                    ' A Dim without initializer inside a VB loop is not reset each pass, so when
                    ' no match is found Nummer keeps the previous row's value (0 on the first
                    ' row).
                    Dim Nummer As Integer
                    If Erg.Count <> 0 Then Nummer = CInt(Erg(0).Item(ResourceStrings.LookupString(40857)).ToString)
                    If Not Kvgz.Keys.Contains(Nummer) Then
                        Kvgz.Add(Nummer, New List(Of DataRow))
                    End If
                    Kvgz(Nummer).Add(Ziv)
                Next

                ' ElementAt walks the sorted dictionary from the start, so groups are handled in
                ' ascending key order.
                For j As Integer = 0 To Kvgz.Count - 1

                    Dim ListeZuortnungsdaten As List(Of DataRow) = Kvgz.ElementAt(j).Value

                    Dim elem As New SortedDictionary(Of Integer, List(Of DataRow))
                    Dim Bereich As Integer

                    For Each rowe As DataRow In ListeZuortnungsdaten

                        ' Values below 100000 resolve their area through the catalog group table;
                        ' larger ones use the cause group table. An empty Select result makes
                        ' Zeilen(0) throw, which ends the whole build in the outer Catch.
                        If CInt(rowe.Item(ResourceStrings.LookupString(187298)).ToString) < 100000 Then
                            Zeilen = DBDatenKatalogGruppen.Tabelle.Select(ResourceStrings.LookupString(187308) & rowe.Item(ResourceStrings.LookupString(57541)).ToString & ResourceStrings.LookupString(187283) & rowe.Item(ResourceStrings.LookupString(187298)).ToString)
                            Bereich = CInt(Zeilen(0).Item(ResourceStrings.LookupString(1733)).ToString)
                        Else
                            Zeilen = DBDatenUrsachengruppen.Tabelle.Select(ResourceStrings.LookupString(57405) & rowe.Item(ResourceStrings.LookupString(57541)).ToString & ResourceStrings.LookupString(187269) & rowe.Item(ResourceStrings.LookupString(187298)).ToString)
                            Bereich = CInt(Zeilen(0).Item(ResourceStrings.LookupString(98227)).ToString)
                        End If

                        'add the detail information in an additional dictionary

                        If Not elem.Keys.Contains(Bereich) Then
                            elem.Add(Bereich, New List(Of DataRow))
                        End If
                        elem(Bereich).Add(rowe)

                    Next


                    '### Ende der Schleife Bereich
                    'durchsuche die Einträge auf eine nummer

                    For i As Integer = 0 To elem.Count - 1


                        Dim listezuordnung As List(Of DataRow)
                        listezuordnung = elem.ElementAt(i).Value

                        Dim zeile As DataRow

                        ' Orders this area's rows by their cause key. A repeated key makes Add
                        ' throw, which jumps to the Catch below.
                        Dim verfS As New SortedDictionary(Of Integer, DataRow)

                        Dim Nummer As Integer
                        Try
                            For Each zeile In listezuordnung
                                Dim Ursachen As String
                                Nummer = CInt(zeile.Item(ResourceStrings.LookupString(194335)).ToString)
                                ' The key column depends on the number's range, using the same
                                ' 100000 split as the area lookup.
                                If Nummer < 100000 Then
                                    Ursachen = ResourceStrings.LookupString(187381)
                                Else
                                    Ursachen = ResourceStrings.LookupString(97785)
                                End If

                                ' Rows without a key are stored under -1, so they come first. A
                                ' second keyless row in the same area collides on -1 and triggers
                                ' the Catch.
                                If zeile.Item(Ursachen) Is DBNull.Value Then

                                    If Not zeile.Item(ResourceStrings.LookupString(36843)) Is DBNull.Value Then
                                        Try
                                            ' Raising and catching an error here only serves to
                                            ' record a message text in strFehlerURL, which is
                                            ' reported once after the build.
                                            Error 1
                                        Catch ex As Exception
                                            strFehlerURL = ResourceStrings.LookupString(187388)
                                        End Try
                                    End If

                                    verfS.Add(-1, zeile)
                                Else
                                    verfS.Add(CInt(zeile.Item(Ursachen).ToString), zeile)
                                End If

                            Next
                        Catch ex As Exception
                            ' The rest of this area's rows are skipped, but rows already in verfS
                            ' are still shown. Nummer holds the number of the row that failed,
                            ' which is used for the message text.
                            If Debugger.IsAttached Then
                                lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
                            Else
                                Dim strNummer As String = LookupPrimaryText(Nummer, 2)
                                strFehlerURL = ResourceStrings.LookupString(187358) & strNummer & ResourceStrings.LookupString(187147)
                            End If
                        End Try

                        Dim Maßnahmen As String
                        ' Each entry becomes one row. A null value in the checked column gives a
                        ' hint row; otherwise the row is a measure that also carries its own date
                        ' range.
                        For k As Integer = 0 To verfS.Count - 1
                            zeile = verfS.ElementAt(k).Value
                            Nummer = CInt(zeile.Item(ResourceStrings.LookupString(57578)).ToString)
                            Dim NummerU As Integer = CInt(zeile.Item(ResourceStrings.LookupString(60524)).ToString)
                            Dim kgrZiv As Integer = CInt(zeile.Item(ResourceStrings.LookupString(36576)).ToString)
                            If zeile.Item(ResourceStrings.LookupString(37965)) Is DBNull.Value Then
                                Dim strUrsa As String = LookupPrimaryText(Nummer, 2)
                                Dim bLabel As Boolean = False
                                Dim IdNummerS As Integer
                                LblNew = New RowHeader()
                                LblNew._label = New Label
                                ScrollablePanel.Controls.Add(LblNew._label)
                                clsSigePlanTools.CopyLabel(HintLabel, LblNew._label, Nothing)

                                LblNew._label.Text = strUrsa
                                HintTips.SetToolTip(LblNew._label, strUrsa)

                                ' Finds the catalog entry matching this cause, this trade and this
                                ' catalog group; its first row supplies the row number and the
                                ' optional link column.
                                Maßnahmen = ResourceStrings.LookupString(187248) & Nummer & ResourceStrings.LookupString(187239) & IdGewerk & ResourceStrings.LookupString(132149) & kgrZiv
                                Dim RowsMaßn As DataRow() = DBDatenGefaehrdungsKatalog.Tabelle.Select(Maßnahmen)

                                IdNummer = CInt(zeile.Item(ResourceStrings.LookupString(60524)).ToString)

                                ' A positive value in the link column marks the row as linked: it
                                ' is drawn grey and filed under that linked number instead of its
                                ' own.
                                If Not RowsMaßn(0).Item(ResourceStrings.LookupString(40940)) Is DBNull.Value Then
                                    If CInt(RowsMaßn(0).Item(ResourceStrings.LookupString(40940)).ToString) > 0 Then
                                        bLabel = True
                                        IdNummerS = CInt(RowsMaßn(0).Item(ResourceStrings.LookupString(40940)).ToString)
                                    End If

                                End If

                                If Not bLabel Then
                                    LblNew.Kind = BarKind.Dependent
                                    LblNew._level = Nummer
                                    IdNummerS = CInt(zeile.Item(ResourceStrings.LookupString(60524)).ToString)
                                Else
                                    LblNew.Kind = BarKind.Weiß
                                    LblNew._label.BackColor = Color.LightGray
                                    LblNew._level = Nummer
                                End If

                                ' Maps each key to the numbers filed under it. For example, rows 7
                                ' and 9 both linked to 5 give 5 → {7, 9}. SelectedIds records each
                                ' key once, in first-seen order.
                                If Not _dependencyMap.Keys.Contains(IdNummerS) Then
                                    _dependencyMap.Add(IdNummerS, New List(Of Integer))
                                    SelectedIds.Add(IdNummerS)
                                End If
                                _dependencyMap(IdNummerS).Add(IdNummer)

                                LblNew.Nummer = CInt(RowsMaßn(0).Item(ResourceStrings.LookupString(60524)).ToString)
                                LblNew._rowId = PeriodEntries.Count + 1

                                LblNew._label.Top = PeriodEntries.Count * 19 + 1

                                LblNew._label.BringToFront()
                                LblNew._label.Visible = True

                                PeriodEntries.Add(LblNew)
                                AddDependencyLine(PeriodEntries.Count, False)

                            Else

                                ' Measure row: its text comes from the secondary text lookup and
                                ' its Nummer is the NummerU value read from the row.
                                Dim NummerM As Integer = CInt(zeile.Item(ResourceStrings.LookupString(37965)).ToString)

                                Dim strMaßn As String = LookupSecondaryText(NummerM, 2)
                                LblNew = New RowHeader()
                                LblNew._label = New Label
                                ScrollablePanel.Controls.Add(LblNew._label)
                                clsSigePlanTools.CopyLabel(NoteLabel, LblNew._label, Nothing)
                                LblNew._label.Text = strMaßn
                                HintTips.SetToolTip(LblNew._label, strMaßn)

                                LblNew.Kind = BarKind.Maßnahme

                                LblNew.Nummer = NummerU
                                LblNew._rowId = PeriodEntries.Count + 1
                                LblNew._label.Top = PeriodEntries.Count * 19 + 1
                                LblNew._label.BringToFront()
                                LblNew._label.Visible = True
                                PeriodEntries.Add(LblNew)
                                AddDependencyLine(PeriodEntries.Count, False)
                                Tabellenname = ResourceStrings.LookupString(187201)
                                ' Widens the date range with this measure's own start and end
                                ' dates.
                                LoadDateRange(Tabellenname, ResourceStrings.LookupString(40437), ResourceStrings.LookupString(40442), ResourceStrings.LookupString(60524), NummerU)
                            End If
                        Next
                    Next

                Next
            Next

            Dim dtStart, dtEnde As Date

            ' Both branches below replace PeriodEnd and SelectedDate, so from here on the range
            ' comes from this call's dtStart and dtEnde.
            clsSigePlanTools.SigeplanGesamtdauerholen(_projectId, True, dtStart, dtEnde)

            ' Date.MaxValue as start means no dates were found. The chart then shows today plus
            ' 100 days and no title.
            If dtStart = Date.MaxValue Then
                Me.PeriodEnd = DateAndTime.Now.Date
                Me.SelectedDate = DateAndTime.Now.AddDays(100)
                TitleLabel2.Text = ""
            Else
                Me.PeriodEnd = dtStart
                Me.SelectedDate = dtEnde
                TitleLabel2.Text = clsSigePlanTools.DatumInTT_MM_JJJJ(Me.PeriodEnd) & ResourceStrings.LookupString(46737) & clsSigePlanTools.DatumInTT_MM_JJJJ(Me.SelectedDate)
                CheckRangeTooLong(Me.PeriodEnd, Me.SelectedDate)
            End If

            ' Adds margin on both sides to suit the view mode. For example, in week mode a plan
            ' from 15 March to 30 April is shown from 1 March to 14 May.
            Select Case _viewMode
                Case DatabaseUpdater.SelectionKind.Tag
                    PeriodEnd = clsSigePlanTools.DatumAddiereTage(PeriodEnd, -2)
                    SelectedDate = clsSigePlanTools.DatumAddiereTage(SelectedDate, 2)
                Case DatabaseUpdater.SelectionKind.Woche
                    PeriodEnd = clsSigePlanTools.DatumAddiereTage(PeriodEnd, -14)
                    SelectedDate = clsSigePlanTools.DatumAddiereTage(SelectedDate, 14)
                Case DatabaseUpdater.SelectionKind.Monat

                    PeriodEnd = clsSigePlanTools.DatumAddiereTage(PeriodEnd, -30)
                    SelectedDate = clsSigePlanTools.DatumAddiereTage(SelectedDate, 30)
            End Select
            ' Provisional height of 19 px per row plus 3, e.g. 98 for five rows; it is replaced
            ' with the chart height further down.
            HoverLabel.Height = PeriodEntries.Count * 19 + 3


            BuildTimelinePanel()

            AlleBalkenZeichnen()

            ' Draws a short silver marker, 2 px wide and one row high, level with the last row in
            ' the coordination panel.
            If PeriodEntries.Count > 0 Then
                Dim vl As New LabelMitBorderColor()
                clsSigePlanTools.CopyLabel(DummyBarLabel2, vl, Nothing)
                vl.BackColor = Color.Silver
                vl.Left = 1
                vl.Width = 2
                vl.Top = PeriodEntries(PeriodEntries.Count - 1)._label.Top
                vl.Height = 19
                vl.BringToFront()
                KoordinationPanel.Controls.Add(vl)
            End If
            RebuildChart()
            Scrollbalkenanpassen()


            ' letzter Balken
            If PeriodEntries.Count > 0 Then
                ' A trade separator is 2 px high against 1 px for other rows, so a trade as the
                ' last row needs 2 extra pixels.
                If PeriodEntries(PeriodEntries.Count - 1).Kind = BarKind.Gewerk Then
                    ChartArea.Height = ChartArea.Height + 2
                End If


            End If

            HoverLabel.Height = ChartArea.Height
            BringLinesToFront()

            bGeladen = True

            ScrollablePanel.ResumeLayout()
            ScrollablePanel.Visible = True

            PlanPanel2.ResumeLayout()
            PlanPanel2.Visible = True
            TimelineHeaderPanel2.ResumeLayout()
            TimelineHeaderPanel2.Visible = True
            Scrollbalkenanpassen()
            KoordinationPanel.ResumeLayout()
            ' With rights below 2 the rows are shown but cannot be clicked.
            If InteractionState < 2 Then
                For i As Integer = 0 To PeriodEntries.Count - 1
                    PeriodEntries(i)._label.Enabled = False
                Next
            End If
            ' Only the last recorded message is reported. Raising error 1 supplies an exception
            ' object for jvErr to carry the text.
            If strFehlerURL <> "" Then
                Try
                    Error 1

                Catch ex As Exception
                    ' The fifth jvErr argument becomes True only when the text ends with this
                    ' particular resource string.
                    If strFehlerURL.EndsWith(ResourceStrings.LookupString(186547)) Then
                        lorreVel.clsJvErr.jvErr(ex, True, strFehlerURL, "", True, ResourceStrings.LookupString(29313))

                    Else
                        lorreVel.clsJvErr.jvErr(ex, True, strFehlerURL, "", False, ResourceStrings.LookupString(29313))
                    End If
                End Try

            End If

        Catch ex As Exception
            ' Reports the failure, then undoes the hiding and layout suspension from the start so
            ' the form does not stay blank.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Zaehler = Zaehler
            ' The panels suspended and hidden at the start are shown again after an error.
            ScrollablePanel.ResumeLayout()
            ScrollablePanel.Visible = True
            TimelineHeaderPanel2.ResumeLayout()
            TimelineHeaderPanel2.Visible = True
            KoordinationPanel.ResumeLayout()
        End Try

    End Sub

    ''' <summary>
    ''' Shows a notice when the span covers more than 20 years and returns True; otherwise, or on an
    ''' exception, it returns False. Zeitenaufbauen ignores the result.
    ''' </summary>
    Private Function CheckRangeTooLong(dtVon As Date, dtBis As Date) As Boolean
        Try
            Dim lngAbstandsJahre As Integer = 20
            ' DateDiff by year counts calendar-year boundaries crossed, so 31.12.2000 to
            ' 01.01.2021 counts as 21 and triggers the notice.
            If DateDiff(DateInterval.Year, dtVon, dtBis) > lngAbstandsJahre Then
                MsgBox(ResourceStrings.LookupString(139022) & lngAbstandsJahre & ResourceStrings.LookupString(139115), MsgBoxStyle.Information, ResourceStrings.LookupString(33046))
                Return True
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Draws a black separator under the row at 1-based iIndex, running from the label's left edge
    ''' to the panel's right edge. Trade rows get a 2 px line that starts 1 px left of the label;
    ''' other rows get a 1 px line.
    ''' </summary>
    Private Sub AddDependencyLine(iIndex As Integer, Optional bGewerk As Boolean = False)
        Try

            Dim iLinks As Integer = PeriodEntries(iIndex - 1)._label.Left

            Dim iX As Integer
            Dim iBreite As Integer
            Dim iOben As Integer
            Dim iUnten As Integer
            iX = iLinks
            If bGewerk Then
                iX = iX + 2
            End If

            ' For a label at Left 5 in a 300 px panel, a trade line gets iX 7 and is placed at 4
            ' with width 294; another row's line is placed at 5 with width 296.
            iBreite = ScrollablePanel.Width - iX + 1
            iOben = PeriodEntries(iIndex - 1)._label.Bottom
            iUnten = iOben

            Dim Linie As New LinieGR

            ScrollablePanel.Controls.Add(Linie)


            If bGewerk Then
                ' iUnten equals iOben, so the height is 2 for trade lines and 1 for others.
                Linie.Wertegeben(iX - 3, iOben, iBreite, iUnten - iOben + 2)
            Else
                Linie.Wertegeben(iX, iOben, iBreite, iUnten - iOben + 1)
            End If

            Linie.Color = Color.Black
            Linie.BackColor = Color.Black
            Linie.ForeColor = Color.Black
            Linie.BringToFront()

            ' Registering the line lets the next rebuild remove it and lets BringLinesToFront keep
            ' it above the row labels.
            TradeLines.Add(Linie)

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Called after drawing so the separators are not hidden by labels or bars added later.
    ''' </summary>
    Public Sub BringLinesToFront()
        Dim i As Integer
        For i = 0 To TradeLines.Count - 1
            TradeLines(i).BringToFront()
        Next
    End Sub

    ''' <summary>
    ''' InitializeComponent must run before the panels are used below. The lists created here are
    ''' cleared and refilled on every rebuild, so they must exist before Laden is called.
    ''' </summary>
    Public Sub New(SigeplanId As Integer, ByVal iRechte As Integer)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _projectId = SigeplanId
        _bars = New List(Of Bar)
        _selectedBars = New List(Of Bar)

        _dependencyMap = New SortedDictionary(Of Integer, List(Of Integer))
        SelectedIds = New List(Of Integer)

        ' RGB packs red in the low byte. The helper turns that value into a Color for the bar
        ' palette.
        BarColors(0) = clsSigePlanTools.UIntegerToColor(RGB(255, 128, 0))
        BarColors(1) = Color.Red
        BarColors(2) = Color.Black
        BarColors(3) = clsSigePlanTools.UIntegerToColor(RGB(255, 245, 0)) ' gelb
        BarColors(4) = clsSigePlanTools.UIntegerToColor(RGB(0, 128, 0)) 'Green
        BarColors(5) = clsSigePlanTools.UIntegerToColor(RGB(128, 255, 0)) 'Grün
        BarColors(6) = clsSigePlanTools.UIntegerToColor(RGB(0, 128, 255)) 'light Blue
        BarColors(7) = clsSigePlanTools.UIntegerToColor(RGB(160, 20, 170))
        BarColors(8) = clsSigePlanTools.UIntegerToColor(RGB(230, 95, 225))
        BarColors(9) = clsSigePlanTools.UIntegerToColor(RGB(190, 0, 0))
        BarColors(10) = clsSigePlanTools.UIntegerToColor(RGB(150, 210, 90))
        BarColors(11) = clsSigePlanTools.UIntegerToColor(RGB(125, 125, 125))


        ' A white, grey-bordered label spanning the panel width. Its height is set to the row area
        ' on each rebuild.
        HoverLabel = New LabelMitBorderColor()
        HoverLabel.BackColor = Color.White
        HoverLabel.BorderColor = Color.Gray
        HoverLabel.Left = 0
        HoverLabel.Width = ScrollablePanel.Width
        ScrollablePanel.Controls.Add(HoverLabel)

        HoverLabel.Top = 0

        ' One scroll step equals the 19 px row pitch, so each arrow click moves the three panels
        ' by exactly one row.
        ScrollablePanel.VerticalScroll.SmallChange = 19
        PlanPanel2.VerticalScroll.SmallChange = 19
        KoordinationPanel.VerticalScroll.SmallChange = 19

        InteractionState = iRechte

    End Sub

    ''' <summary>
    ''' Reads a record's earliest start and latest end and passes them to ExtendDateRange. Nothing
    ''' happens when no rows exist or a date is null. Exceptions are not caught here and reach the
    ''' caller's handler.
    ''' </summary>
    Private Sub LoadDateRange(ByRef strTabelle As String, strFeldVon As String, strFeldBis As String, strFeldId As String, iId As Integer)
        Dim dtVon As Date
        Dim dtBis As Date


        Dim DBDatenVersionen As New lorreVel.DBDaten(AppGlobals.FDB)
        Dim V1vorhanden As Boolean
        V1vorhanden = DBDatenVersionen.HoleDaten(ResourceStrings.LookupString(186556) & strTabelle & ResourceStrings.LookupString(77895) & strFeldId & ResourceStrings.LookupString(186541) & CStr(iId) & ResourceStrings.LookupString(186539) & strFeldVon, True, False)
        ' The start comes from the first row of the first query.
        If DBDatenVersionen.AnzahlZeilen > 0 Then
            If Not DBDatenVersionen.Tabelle.Rows(0).Item(strFeldVon) Is DBNull.Value Then
                dtVon = CDate(DBDatenVersionen.Tabelle.Rows(0).Item(strFeldVon)).Date    'Anfangsdatum
                ' The end comes from the last row of a second query, built the same way but on the
                ' end column.
                DBDatenVersionen.HoleDaten(ResourceStrings.LookupString(186556) & strTabelle & ResourceStrings.LookupString(77895) & strFeldId & ResourceStrings.LookupString(186541) & CStr(iId) & ResourceStrings.LookupString(186539) & strFeldBis, True, False)   'dauerbis
                Dim row As DataRow = DBDatenVersionen.Tabelle.Rows(DBDatenVersionen.AnzahlZeilen - 1)
                If Not row.Item(strFeldBis) Is DBNull.Value Then
                    dtBis = CDate(row.Item(strFeldBis)).Date
                    ExtendDateRange(dtVon, dtBis)
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' The first call after a reset takes the range as given. Later calls move the start when the
    ''' day difference from the current start to dtVon is negative, and the end when the difference
    ''' to dtBis is positive.
    ''' </summary>
    Private Sub ExtendDateRange(dtVon As Date, dtBis As Date)
        Try
            If Not IsDragging Then
                PeriodEnd = dtVon
                SelectedDate = dtBis
            Else
                Dim bFrueher As Boolean = clsSigePlanTools.DatumDifferenzTage(PeriodEnd, dtVon) < 0
                If bFrueher Then PeriodEnd = dtVon
                If clsSigePlanTools.DatumDifferenzTage(SelectedDate, dtBis) > 0 Then SelectedDate = dtBis
            End If
            ' From now on, further ranges only widen the current one.
            IsDragging = True
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub


    ''' <summary>
    ''' Entry point for a full reload: clears the bar selection, calls Allesnachlinksoben, rebuilds
    ''' rows and range, then calls CollapsePanel.
    ''' </summary>
    Public Sub Laden()
        _selectedBars.Clear()

        Allesnachlinksoben()

        Zeitenaufbauen()
        ' Set even when Zeitenaufbauen ended in its error handler.
        bGeladen = True

        CollapsePanel()

    End Sub
End Class
