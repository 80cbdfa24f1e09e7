' Builds printable overview reports for whichever tab PrintHelpers.CurrentTab names, reading the
' user's choices from StatusComboBox and SelectionComboBox. BuildAndPrintReport is the main path.
' It fills a Hashtable of report variables by tab and calls StatusFuerAusdruck for the
' status-related entries. A tab-specific Fill routine supplies the DataTable, which is wrapped in
' a DataSet and handed to clsBerichteKreieren.SchreibeBericht, after which the tab data is
' refreshed. The two Parse routines turn a delimited string of six-field column records into a
' position-keyed SortedDictionary of Spaltenwert plus the summed weight of the visible columns.
' Every method except StatusFuerAusdruck reports exceptions through clsJvErr.jvErr instead of
' rethrowing them.
Imports System.Runtime.InteropServices
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Printing
Imports lorreVel
Imports Gef = Gefaehrdungsbeurteilung

Partial Public Class frmUeber
    Inherits System.Windows.Forms.Form

#Region "Deklarationen Partial-Sicherheit"

#End Region

#Region "Berichte Schreiben"

    ''' <summary>
    ''' Reads the column layout for the current tab and gender-style status selection, adding each
    ''' visible column to columns under its position and adding its weight to totalWeight. Both
    ''' arguments are accumulated into, not reset, so callers should pass an empty dictionary and a
    ''' zero total. Parsing stops at the first error (bad number, duplicate position, too few
    ''' fields), leaving the entries added so far in place.
    ''' </summary>
    Private Sub ParseColumnDefinitions(ByRef columns As SortedDictionary(Of Integer, Spaltenwert), ByRef totalWeight As Integer)

        Try

            Dim s As String = ""

            ' Only six tabs have a stored layout here; each offers three variants chosen by the
            ' status combo index, with index 0 and 2 fixed and every other index, including -1 for
            ' no selection, falling to the third.
            Select Case PrintHelpers.CurrentTab

                Case AppGlobals.SelectedTabNames.PSA
                    Select Case StatusComboBox.SelectedIndex
                        Case 0
                            'Männlich
                            s = ResourceStrings.LookupString(532288)
                        Case 2
                            'Allgemein
                            s = ResourceStrings.LookupString(531744)
                        Case Else
                            'Weiblich
                            s = ResourceStrings.LookupString(525184)
                    End Select

                Case AppGlobals.SelectedTabNames.AMVUntersuchung
                    Select Case StatusComboBox.SelectedIndex
                        Case 0
                            'Männlich
                            s = ResourceStrings.LookupString(524384)
                        Case 2
                            'Allgemein
                            s = ResourceStrings.LookupString(525843)
                        Case Else
                            'Weiblich
                            s = ResourceStrings.LookupString(525510)
                    End Select

                Case AppGlobals.SelectedTabNames.Schulungsorte

                    Select Case StatusComboBox.SelectedIndex
                        Case 0
                            'Männlich
                            s = ResourceStrings.LookupString(528127)
                        Case 2
                            'Allgemein
                            s = ResourceStrings.LookupString(528186)
                        Case Else
                            'Weiblich
                            s = ResourceStrings.LookupString(527461)
                    End Select


                Case AppGlobals.SelectedTabNames.Arbeitsmittelpruefung
                    Select Case StatusComboBox.SelectedIndex
                        Case 0
                            'Männlich
                            s = ResourceStrings.LookupString(530377)
                        Case 2
                            'Allgemein
                            s = ResourceStrings.LookupString(529488)
                        Case Else
                            'Weiblich
                            s = ResourceStrings.LookupString(531175)
                    End Select

                Case AppGlobals.SelectedTabNames.PSAPruefung
                    Select Case StatusComboBox.SelectedIndex
                        Case 0
                            'Männlich
                            s = ResourceStrings.LookupString(531214)
                        Case 2
                            'Allgemein
                            s = ResourceStrings.LookupString(530836)
                        Case Else
                            'Weiblich
                            s = ResourceStrings.LookupString(532026)
                    End Select


                Case AppGlobals.SelectedTabNames.Eignungsuntersuchung
                    Select Case StatusComboBox.SelectedIndex
                        Case 0
                            'Männlich
                            s = ResourceStrings.LookupString(527095)
                        Case 2
                            'Allgemein
                            s = ResourceStrings.LookupString(527151)
                        Case Else
                            'Weiblich
                            s = ResourceStrings.LookupString(526407)
                    End Select

                ' Any other tab leaves s empty, so the length check below shows the "no record"
                ' message and returns.
                Case Else
                    Exit Select
            End Select


            ' Trimming first means a string of only whitespace counts as missing, too.
            s = s.Trim

            ' Fewer than five characters is treated as "no complete column record exists", and the
            ' routine returns without touching columns or totalWeight.
            If s.Length < 5 Then
                'Datensatz mit allen Spalten ist nicht vorhanden -> Abbruch

                MsgBox(ResourceStrings.LookupString(49288), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub

            End If

            ' Fields are stored flat: each column takes six consecutive entries (name, weight,
            ' position, title, default title, visible flag), which is why u advances by six per
            ' record.
            Dim arr = Split(s, ResourceStrings.LookupString(22790))

            Dim u As Integer = 0
            ' CInt rounds to even, so a count that is not a multiple of six can round either way:
            ' 15 fields give 2.5, rounded to 2, and the three trailing fields are ignored, while
            ' 17 fields give 2.83, rounded to 3, and the third record reads past the array end,
            ' throws, and is caught below.
            Dim Z As Integer = CInt(arr.Count / 6)

            For j As Integer = 0 To Z - 1

                ' Weight must be an integer string; anything CInt cannot convert throws and ends
                ' the whole parse.
                Dim sw As New Spaltenwert With {
                        .Spaltenname = arr(u),
                        .Gewicht = CInt(arr(u + 1))
                        }
                ' The position (third field) becomes the dictionary key, so the SortedDictionary
                ' orders the columns by it regardless of their order in the string.
                Dim Bereich = CInt(arr(u + 2))
                sw.Titel = arr(u + 3)

                ' A column whose title equals the empty-entry marker keeps its slot but
                ' contributes zero weight, so it still appears but does not enlarge totalWeight.
                If sw.Titel = ResourceStrings.LookupString(49352) Then sw.Gewicht = 0 'Leereintrag

                sw.Standardtitel = arr(u + 4)
                ' The sixth field is converted implicitly; a value the runtime cannot turn into
                ' the property's type throws and stops parsing.
                sw.Sichtbar = arr(u + 5)

                ' Only visible columns are stored and counted, e.g. weights 3 (visible), 2
                ' (hidden), 5 (visible) give totalWeight 8 and two dictionary entries.
                If sw.Sichtbar Then
                    totalWeight += sw.Gewicht
                    ' Add throws on a position already present, so two records with the same
                    ' position end the parse at the second one.
                    columns.Add(Bereich, sw)
                Else
                    sw.Gewicht = 0
                End If


                ' Moves to the next six-field record.
                u += (4 + 1 + 1)


            Next


        Catch ex As Exception

            ' Errors are shown through the shared error handler instead of propagating, so the
            ' caller continues with whatever columns were parsed before the failure.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try

    End Sub

    ''' <summary>
    ''' Same six-field parse as ParseColumnDefinitions, but the layout string is only loaded for the
    ''' Mitarbeiter tab, can be rewritten depending on the status text, and one specific column name
    ''' is skipped unless that status text is selected. It also copies the position into
    ''' Reihenfolge.
    ''' </summary>
    Private Sub ParseFilteredColumnDefinitions(ByRef columns As SortedDictionary(Of Integer, Spaltenwert), ByRef totalWeight As Integer, filter As Boolean)

        Try

            Dim s As String = ""

            ' For any tab other than Mitarbeiter s stays empty and the length check below ends the
            ' routine.
            Select Case PrintHelpers.CurrentTab
                Case AppGlobals.SelectedTabNames.Mitarbeiter

                    s = My.Settings.frmUebersichtenMitarbeiter

                    ' The user's saved column choice in My.Settings takes precedence; only when it
                    ' is shorter than five characters is the stored default read from the
                    ' database.
                    If s.Length < 5 Then
                        'Primär ist in diesem Fall die gemachte Auswahl der Spalten
                        Dim dbd As New DBDaten(AppGlobals.SecondaryConnection)
                        ' The query runs on the secondary connection; the layout string is taken
                        ' from the first row.
                        dbd.HoleDaten(ResourceStrings.LookupString(528929), True, False)

                        ' If the query returns no rows, Rows(0) throws and the catch block reports
                        ' it, leaving columns empty.
                        s = dbd.Tabelle.Rows(0)(ResourceStrings.LookupString(49285)).ToString
                    End If

            End Select

            ' When the status combo shows this particular text (compared in lower case), two
            ' substrings of the layout are swapped for alternatives before parsing, so the same
            ' stored layout serves that status view.
            If StatusComboBox.Text.ToLower = ResourceStrings.LookupString(165741) Then

                ' The two replacements run in order, so text produced by the first can be matched
                ' by the second.
                s = s.Replace(ResourceStrings.LookupString(586400), ResourceStrings.LookupString(586384))
                s = s.Replace(ResourceStrings.LookupString(586368), ResourceStrings.LookupString(586480))

            End If

            s = s.Trim

            If s.Length < 5 Then
                'Datensatz mit allen Spalten ist nicht vorhanden -> Abbruch

                MsgBox(ResourceStrings.LookupString(49288), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub

            End If

            Dim arr = Split(s, ResourceStrings.LookupString(22790))
            Dim u As Integer = 0
            ' Same rounding as in ParseColumnDefinitions: a field count that is not a multiple of
            ' six can drop trailing fields or read past the array end.
            Dim Z As Integer = CInt(arr.Count / 6)

            For j As Integer = 0 To Z - 1

                Dim sw As New Spaltenwert With {
                        .Spaltenname = arr(u)
                        }

                ' One named column is excluded from the report unless the special status text is
                ' selected; skipped records still advance u by six so the following records stay
                ' aligned.
                If sw.Spaltenname <> ResourceStrings.LookupString(49628) OrElse StatusComboBox.Text.ToLower = ResourceStrings.LookupString(165741) Then
                    sw.Gewicht = CInt(arr(u + 1))
                    Dim Bereich = CInt(arr(u + 2))
                    ' Reihenfolge holds the same value as the dictionary key, so each stored
                    ' Spaltenwert carries its own position.
                    sw.Reihenfolge = CInt(arr(u + 2))
                    sw.Titel = arr(u + 3)

                    If sw.Titel = ResourceStrings.LookupString(49352) Then sw.Gewicht = 0 'Leereintrag

                    sw.Standardtitel = arr(u + 4)
                    sw.Sichtbar = arr(u + 5)

                    ' Visible columns are added under their position and their weight summed; a
                    ' duplicate position throws on Add and ends the parse.
                    If sw.Sichtbar Then
                        totalWeight += sw.Gewicht
                        columns.Add(Bereich, sw)
                    Else
                        sw.Gewicht = 0
                    End If

                End If

                ' Advances to the next record whether or not the current one was kept.
                u += (4 + 1 + 1)

            Next


        Catch ex As Exception

            ' Failures are reported, not rethrown, so the caller sees whatever was collected
            ' before the error.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try

    End Sub

    ''' <summary>
    ''' Adds the status-related report variables to hashVarWerte: a fixed entry, a flag of 1 (no
    ''' status shown) or 0 (status shown), and the status text for the selected state. Variante1 and
    ''' Variante2 cover different state sets, and in Variante2 states outside its list add flag 0
    ''' but no status text. Hashtable.Add throws on a key that already exists, so callers must not
    ''' add these keys themselves beforehand.
    ''' </summary>
    Sub StatusFuerAusdruck(ByRef hashVarWerte As Hashtable, Variante As Variante, Optional StatusVisible As Boolean = False, Optional StatusAuswahl As Integer = 1)

        Dim z As Hashtable

        ' z refers to the same Hashtable as hashVarWerte, so adding through z changes the caller's
        ' table.
        z = hashVarWerte

        ' This entry is added on every call, before any early exit.
        z.Add(ResourceStrings.LookupString(586464), ResourceStrings.LookupString(586453))

        ' A hidden status combo or the "Ohne" state both mean no status line: flag 1 and an empty
        ' status text, then return.
        If CType(StatusAuswahl, DatabaseUpdater.Zustand) = DatabaseUpdater.Zustand.Ohne OrElse Not StatusVisible Then

            'Kein Zustand
            hashVarWerte.Add(ResourceStrings.LookupString(586461), 1)

            hashVarWerte.Add(ResourceStrings.LookupString(16143), "")

            Exit Sub

        End If


        ' From here on the status is printed, so the flag is 0 and one of the cases below supplies
        ' the text.
        hashVarWerte.Add(ResourceStrings.LookupString(586461), 0)

        ' Variante1 maps Inaktiv, nutzbar and aktiv to their texts; Variante2 maps Gesperrt,
        ' Inaktiv and nutzbar. Values outside the enum match no case and add no text.
        Select Case Variante

            Case Variante.Variante1

                Select Case CType(StatusAuswahl, DatabaseUpdater.Zustand)
                    Case DatabaseUpdater.Zustand.Inaktiv
                        'Keine Ausname für Start- und Endstatus
                        hashVarWerte.Add(ResourceStrings.LookupString(16143), ResourceStrings.LookupString(49503))

                    Case DatabaseUpdater.Zustand.nutzbar
                        hashVarWerte.Add(ResourceStrings.LookupString(16143), ResourceStrings.LookupString(101324))

                    Case DatabaseUpdater.Zustand.aktiv
                        hashVarWerte.Add(ResourceStrings.LookupString(16143), ResourceStrings.LookupString(101314))
                    Case DatabaseUpdater.Zustand.Ohne
                        'Ausname für Start- und Endstatus!
                        hashVarWerte.Add(ResourceStrings.LookupString(16143), "")

                End Select


            ' Variante2 is used by tabs whose records can be locked, which is why Gesperrt has its
            ' own text here.
            Case Variante.Variante2

                Select Case CType(StatusAuswahl, DatabaseUpdater.Zustand)
                    Case DatabaseUpdater.Zustand.Gesperrt
                        'Keine Ausname für den Startstatus!
                        hashVarWerte.Add(ResourceStrings.LookupString(16143), ResourceStrings.LookupString(49495))

                    Case DatabaseUpdater.Zustand.Ohne
                        'Ausname für den Startstatus!
                        hashVarWerte.Add(ResourceStrings.LookupString(16143), "")

                    Case DatabaseUpdater.Zustand.Inaktiv
                        hashVarWerte.Add(ResourceStrings.LookupString(16143), ResourceStrings.LookupString(49503))

                    Case DatabaseUpdater.Zustand.nutzbar
                        hashVarWerte.Add(ResourceStrings.LookupString(16143), ResourceStrings.LookupString(101324))
                    ' Any other state, aktiv included, adds no status text for Variante2.
                    Case Else

                End Select


            Case Else

        End Select


    End Sub

    ''' <summary>
    ''' Collects the report variables for the current tab, lets the tab's Fill routine build the
    ''' data table, and prints or previews the named report through clsBerichteKreieren. searchType
    ''' only matters for the Objekte and Baustellen tabs, where it picks one of two title and layout
    ''' pairs. Every error in the sequence is caught and reported, in which case RefreshTabData is
    ''' not reached.
    ''' </summary>
    Private Sub BuildAndPrintReport(Optional ByVal searchType As String = "0")

        'Bemerkung: Der Parameter searchType wird nur für die Suche nach Objekten oder Baustellen benötigt


        Dim hashVarWerte As New Hashtable 'Beinhaltet die Variablen für das VarText-Verfahren

        ' The table starts as Nothing; it only holds data if the Fill call of the matching case
        ' assigns it before ds.Tables.Add.
        Dim oDataTable As DataTable = Nothing

        Dim oDataTableLocal As DataTable = oDataTable

        ' r receives the report name passed to SchreibeBericht; for a tab not listed below it
        ' stays empty.
        Dim r As String = ""
        ' Passed to SchreibeBericht; the Personaleinsatz and Begehungsprotokoll cases never assign
        ' it and so keep this initial True.
        Dim addMitarbeiterQualifiaktionen = True

        Dim listeSpaltenwerte As New Dictionary(Of Integer, frmUeber.Spaltenwert)

        Try

            ' The Benutzer tab gets a fixed value for this key, all other tabs the value read from
            ' the settings.
            If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Benutzer Then

                hashVarWerte.Add(ResourceStrings.LookupString(16309), ResourceStrings.LookupString(586435))

            Else

                hashVarWerte.Add(ResourceStrings.LookupString(16309), DatabaseMaintenance.ReadSettingValue())


            End If

            ' Today's date as a short date string in the current culture.
            Dim d = Now.ToShortDateString

            hashVarWerte.Add(ResourceStrings.LookupString(16319), d)
            hashVarWerte.Add(ResourceStrings.LookupString(15608), DatabaseMaintenance.ReadSettingValue())


            ' Read for every tab before the Select, even for tabs that never use it; with nothing
            ' selected SelectedItem is Nothing and .Value throws, which the catch reports.
            Dim statusauswahl = CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value)

            ' Each case adds its own keys to hashVarWerte; because Hashtable.Add rejects
            ' duplicates, a case must not add a key that StatusFuerAusdruck also adds, which is
            ' why status text is added directly only in cases that skip StatusFuerAusdruck.
            Select Case PrintHelpers.CurrentTab

                ' For Mitarbeiter the weight entries are filled before the status entries, the
                ' reverse of most other cases.
                Case AppGlobals.SelectedTabNames.Mitarbeiter

                    Call FillWeightEntries(oDataTableLocal, hashVarWerte)
                    StatusFuerAusdruck(hashVarWerte, Variante.Variante1, StatusComboBox.Visible, statusauswahl)

                    r = ResourceStrings.LookupString(586288)
                    addMitarbeiterQualifiaktionen = False

                ' Most list tabs follow one pattern: a title plus layout keys, StatusFuerAusdruck
                ' with the variant that fits the tab, then FillScaledEntries or
                ' FillScaledEntriesAlt, and the shared report name.
                Case AppGlobals.SelectedTabNames.Nachunternehmer

                    hashVarWerte.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(586273))
                    StatusFuerAusdruck(hashVarWerte, Variante.Variante2, StatusComboBox.Visible, statusauswahl)

                    ' The last argument False is passed identically by every caller of the scaled
                    ' fill routines in this method.
                    FillScaledEntries(oDataTableLocal, hashVarWerte, False)


                    r = ResourceStrings.LookupString(586268)
                    addMitarbeiterQualifiaktionen = False

                Case AppGlobals.SelectedTabNames.Arbeitsmittel

                    hashVarWerte.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(142470))
                    hashVarWerte.Add(ResourceStrings.LookupString(586252), ResourceStrings.LookupString(586353))
                    hashVarWerte.Add(ResourceStrings.LookupString(1783), ResourceStrings.LookupString(289378))
                    hashVarWerte.Add(ResourceStrings.LookupString(484785), ResourceStrings.LookupString(354229))
                    hashVarWerte.Add(ResourceStrings.LookupString(374982), "")

                    StatusFuerAusdruck(hashVarWerte, Variante.Variante2, StatusComboBox.Visible, statusauswahl)

                    FillScaledEntries(oDataTableLocal, hashVarWerte, False)

                    r = ResourceStrings.LookupString(586268)
                    addMitarbeiterQualifiaktionen = False

                Case AppGlobals.SelectedTabNames.Arbeitsmittelpruefung

                    hashVarWerte.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(157977))
                    hashVarWerte.Add(ResourceStrings.LookupString(586252), ResourceStrings.LookupString(586353))
                    hashVarWerte.Add(ResourceStrings.LookupString(1783), ResourceStrings.LookupString(289378))
                    hashVarWerte.Add(ResourceStrings.LookupString(484785), ResourceStrings.LookupString(586339))
                    hashVarWerte.Add(ResourceStrings.LookupString(374982), "")

                    StatusFuerAusdruck(hashVarWerte, Variante.Variante2, StatusComboBox.Visible, statusauswahl)

                    FillScaledEntriesAlt(oDataTableLocal, hashVarWerte, False)

                    r = ResourceStrings.LookupString(586268)
                    addMitarbeiterQualifiaktionen = False

                Case AppGlobals.SelectedTabNames.PSA
                    ' Only these two PPE modes are handled. For any other, no table is filled
                    ' and the print fails at ds.Tables.Add.
                    If DatabaseUpdater.CaseModePsa = ResourceStrings.LookupString(29313) Then

                        hashVarWerte.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(254297))
                        hashVarWerte.Add(ResourceStrings.LookupString(586252), ResourceStrings.LookupString(586353))

                        hashVarWerte.Add(ResourceStrings.LookupString(484785), ResourceStrings.LookupString(586310))

                        hashVarWerte.Add(ResourceStrings.LookupString(374982), ResourceStrings.LookupString(586663))

                        StatusFuerAusdruck(hashVarWerte, Variante.Variante2, StatusComboBox.Visible, statusauswahl)

                        FillDetailTable(oDataTableLocal)

                        r = ResourceStrings.LookupString(586669)
                        addMitarbeiterQualifiaktionen = False

                    Else

                        ' In the second mode the PSA tab uses the same keys and report as the
                        ' other list tabs.
                        If DatabaseUpdater.CaseModePsa = ResourceStrings.LookupString(23764) Then

                            hashVarWerte.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(254297))
                            hashVarWerte.Add(ResourceStrings.LookupString(586252), ResourceStrings.LookupString(586353))


                            hashVarWerte.Add(ResourceStrings.LookupString(1783), ResourceStrings.LookupString(289378))

                            hashVarWerte.Add(ResourceStrings.LookupString(484785), ResourceStrings.LookupString(586649))

                            hashVarWerte.Add(ResourceStrings.LookupString(374982), "")


                            StatusFuerAusdruck(hashVarWerte, Variante.Variante2, StatusComboBox.Visible, statusauswahl)

                            FillScaledEntriesAlt(oDataTableLocal, hashVarWerte, False)

                            r = ResourceStrings.LookupString(586268)
                            addMitarbeiterQualifiaktionen = False

                        End If

                    End If

                ' PSAPruefung shares the layout value used by the second PSA mode.
                Case AppGlobals.SelectedTabNames.PSAPruefung

                    hashVarWerte.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(256059))
                    hashVarWerte.Add(ResourceStrings.LookupString(586252), ResourceStrings.LookupString(586353))


                    hashVarWerte.Add(ResourceStrings.LookupString(1783), ResourceStrings.LookupString(289378))

                    hashVarWerte.Add(ResourceStrings.LookupString(484785), ResourceStrings.LookupString(586649))

                    hashVarWerte.Add(ResourceStrings.LookupString(374982), "")


                    StatusFuerAusdruck(hashVarWerte, Variante.Variante2, StatusComboBox.Visible, statusauswahl)

                    FillScaledEntriesAlt(oDataTableLocal, hashVarWerte, False)

                    r = ResourceStrings.LookupString(586268)
                    addMitarbeiterQualifiaktionen = False

                ' Document and accident tabs add only a title and no status entries, then use
                ' their own table builders and reports.
                Case AppGlobals.SelectedTabNames.DokumenteFirma

                    hashVarWerte.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(50504))

                    FillInfoTable(oDataTableLocal)


                    r = ResourceStrings.LookupString(586741)
                    addMitarbeiterQualifiaktionen = True

                Case AppGlobals.SelectedTabNames.Unfaelle

                    hashVarWerte.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(586721))

                    FillDateTable(oDataTableLocal)

                    r = ResourceStrings.LookupString(586694)
                    addMitarbeiterQualifiaktionen = False

                ' Objekte and Baustellen share one branch; searchType decides between two title
                ' and layout pairs.
                Case AppGlobals.SelectedTabNames.Objekte, AppGlobals.SelectedTabNames.Baustellen

                    ' String.Equals compares ordinally and case-sensitively, so only an exact
                    ' match selects the first pair.
                    If String.Equals(searchType, ResourceStrings.LookupString(78720)) Then

                        hashVarWerte.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(142385))
                        hashVarWerte.Add(ResourceStrings.LookupString(484785), ResourceStrings.LookupString(378527))

                    Else

                        hashVarWerte.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(142369))
                        hashVarWerte.Add(ResourceStrings.LookupString(484785), ResourceStrings.LookupString(586550))


                    End If

                    hashVarWerte.Add(ResourceStrings.LookupString(586252), ResourceStrings.LookupString(586353))
                    hashVarWerte.Add(ResourceStrings.LookupString(1783), ResourceStrings.LookupString(289378))
                    hashVarWerte.Add(ResourceStrings.LookupString(374982), "")

                    StatusFuerAusdruck(hashVarWerte, Variante.Variante1, StatusComboBox.Visible, statusauswahl)

                    FillScaledEntries(oDataTableLocal, hashVarWerte, False)

                    r = ResourceStrings.LookupString(586268)
                    addMitarbeiterQualifiaktionen = False

                Case AppGlobals.SelectedTabNames.UnterwNachweis

                    hashVarWerte.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(586553))
                    hashVarWerte.Add(ResourceStrings.LookupString(586252), ResourceStrings.LookupString(586353))


                    hashVarWerte.Add(ResourceStrings.LookupString(1783), ResourceStrings.LookupString(289378))

                    hashVarWerte.Add(ResourceStrings.LookupString(484785), ResourceStrings.LookupString(586496))

                    hashVarWerte.Add(ResourceStrings.LookupString(374982), "")

                    StatusFuerAusdruck(hashVarWerte, Variante.Variante2, StatusComboBox.Visible, statusauswahl)

                    FillScaledEntries(oDataTableLocal, hashVarWerte, False)

                    r = ResourceStrings.LookupString(586268)
                    addMitarbeiterQualifiaktionen = False


                Case AppGlobals.SelectedTabNames.Unterweisungen

                    hashVarWerte.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(586582))
                    hashVarWerte.Add(ResourceStrings.LookupString(586252), ResourceStrings.LookupString(586353))
                    hashVarWerte.Add(ResourceStrings.LookupString(1783), ResourceStrings.LookupString(289378))
                    hashVarWerte.Add(ResourceStrings.LookupString(484785), ResourceStrings.LookupString(585909))
                    hashVarWerte.Add(ResourceStrings.LookupString(374982), "")

                    StatusFuerAusdruck(hashVarWerte, Variante.Variante2, StatusComboBox.Visible, statusauswahl)
                    FillScaledEntries(oDataTableLocal, hashVarWerte, False)

                    r = ResourceStrings.LookupString(586268)
                    addMitarbeiterQualifiaktionen = False

                Case AppGlobals.SelectedTabNames.Qualifikationen

                    hashVarWerte.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(142346))
                    hashVarWerte.Add(ResourceStrings.LookupString(586252), ResourceStrings.LookupString(586353))
                    hashVarWerte.Add(ResourceStrings.LookupString(1783), ResourceStrings.LookupString(289378))
                    hashVarWerte.Add(ResourceStrings.LookupString(484785), ResourceStrings.LookupString(585876))
                    hashVarWerte.Add(ResourceStrings.LookupString(374982), "")

                    StatusFuerAusdruck(hashVarWerte, Variante.Variante2, StatusComboBox.Visible, statusauswahl)
                    FillScaledEntries(oDataTableLocal, hashVarWerte, False)

                    r = ResourceStrings.LookupString(586268)
                    addMitarbeiterQualifiaktionen = False

                Case AppGlobals.SelectedTabNames.Schulungen

                    hashVarWerte.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(585871))
                    hashVarWerte.Add(ResourceStrings.LookupString(586252), ResourceStrings.LookupString(586353))
                    hashVarWerte.Add(ResourceStrings.LookupString(1783), ResourceStrings.LookupString(289378))
                    hashVarWerte.Add(ResourceStrings.LookupString(484785), ResourceStrings.LookupString(585968))
                    hashVarWerte.Add(ResourceStrings.LookupString(374982), "")

                    StatusFuerAusdruck(hashVarWerte, Variante.Variante2, StatusComboBox.Visible, statusauswahl)
                    FillScaledEntries(oDataTableLocal, hashVarWerte, False)

                    r = ResourceStrings.LookupString(586268)
                    addMitarbeiterQualifiaktionen = False

                Case AppGlobals.SelectedTabNames.Schulungsorte

                    hashVarWerte.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(585952))
                    hashVarWerte.Add(ResourceStrings.LookupString(586252), ResourceStrings.LookupString(586353))
                    hashVarWerte.Add(ResourceStrings.LookupString(1783), ResourceStrings.LookupString(289378))
                    hashVarWerte.Add(ResourceStrings.LookupString(484785), ResourceStrings.LookupString(585949))
                    hashVarWerte.Add(ResourceStrings.LookupString(374982), "")

                    StatusFuerAusdruck(hashVarWerte, Variante.Variante2, StatusComboBox.Visible, statusauswahl)
                    FillScaledEntriesAlt(oDataTableLocal, hashVarWerte, False)

                    r = ResourceStrings.LookupString(586268)
                    addMitarbeiterQualifiaktionen = False

                ' Two examination tabs share one branch, differing only in title and layout
                ' values.
                Case AppGlobals.SelectedTabNames.AMVUntersuchung, AppGlobals.SelectedTabNames.Eignungsuntersuchung

                    ' The tab is tested again inside the shared Case to choose between the two
                    ' value sets.
                    If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Eignungsuntersuchung Then

                        hashVarWerte.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(255522))
                        hashVarWerte.Add(ResourceStrings.LookupString(484785), ResourceStrings.LookupString(585930))


                    Else

                        hashVarWerte.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(519396))
                        hashVarWerte.Add(ResourceStrings.LookupString(484785), ResourceStrings.LookupString(585774))


                    End If


                    hashVarWerte.Add(ResourceStrings.LookupString(586252), ResourceStrings.LookupString(586353))
                    hashVarWerte.Add(ResourceStrings.LookupString(1783), ResourceStrings.LookupString(289378))
                    hashVarWerte.Add(ResourceStrings.LookupString(374982), "")

                    StatusFuerAusdruck(hashVarWerte, Variante.Variante2, StatusComboBox.Visible, statusauswahl)
                    FillScaledEntriesAlt(oDataTableLocal, hashVarWerte, False)

                    r = ResourceStrings.LookupString(586268)
                    addMitarbeiterQualifiaktionen = False


                ' The group tabs set a different key for the second value and build their data
                ' with FillStatusTable.
                Case AppGlobals.SelectedTabNames.Untersuchgruppe, AppGlobals.SelectedTabNames.Eiguntersgruppe

                    If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Eiguntersgruppe Then

                        hashVarWerte.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(244332))
                        hashVarWerte.Add(ResourceStrings.LookupString(585739), ResourceStrings.LookupString(244332))

                    Else

                        hashVarWerte.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(519194))
                        hashVarWerte.Add(ResourceStrings.LookupString(585739), ResourceStrings.LookupString(585840))

                    End If

                    hashVarWerte.Add(ResourceStrings.LookupString(586252), ResourceStrings.LookupString(586353))
                    hashVarWerte.Add(ResourceStrings.LookupString(1783), ResourceStrings.LookupString(289378))

                    StatusFuerAusdruck(hashVarWerte, Variante.Variante2, StatusComboBox.Visible, statusauswahl)

                    FillStatusTable(oDataTableLocal)

                    r = ResourceStrings.LookupString(585819)
                    addMitarbeiterQualifiaktionen = False


                ' Personaleinsatz adds no status entries and leaves addMitarbeiterQualifiaktionen
                ' at its initial True.
                Case AppGlobals.SelectedTabNames.Personaleinsatz

                    hashVarWerte.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(585801))

                    ' The two file paths are formed by appending resource strings directly to the
                    ' startup path, so those strings must start with a path separator to form
                    ' valid paths.
                    hashVarWerte.Add(ResourceStrings.LookupString(586159), Application.StartupPath & ResourceStrings.LookupString(106155))
                    hashVarWerte.Add(ResourceStrings.LookupString(586130), Application.StartupPath & ResourceStrings.LookupString(106209))
                    hashVarWerte.Add(ResourceStrings.LookupString(586112), ReportFolder)

                    FillSummaryTable2(oDataTableLocal)

                    r = ResourceStrings.LookupString(586239)


                ' Gefaehrdungsbeurteilung adds three of the usual keys with empty values, so the
                ' report finds them all defined even though they have no content.
                Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung

                    hashVarWerte.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(142559))
                    hashVarWerte.Add(ResourceStrings.LookupString(586252), ResourceStrings.LookupString(586353))
                    hashVarWerte.Add(ResourceStrings.LookupString(1783), "")
                    hashVarWerte.Add(ResourceStrings.LookupString(484785), "")
                    hashVarWerte.Add(ResourceStrings.LookupString(374982), "")

                    StatusFuerAusdruck(hashVarWerte, Variante.Variante1, StatusComboBox.Visible, statusauswahl)
                    FillScaledEntries(oDataTableLocal, hashVarWerte, False)

                    r = ResourceStrings.LookupString(586268)
                    addMitarbeiterQualifiaktionen = False


                ' The two plan variants share one report and pass ReportFolder to it.
                Case AppGlobals.SelectedTabNames.SiGePlanClassic, AppGlobals.SelectedTabNames.SiGePlanAlternative

                    hashVarWerte.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(586198))
                    hashVarWerte.Add(ResourceStrings.LookupString(586252), ResourceStrings.LookupString(586353))
                    hashVarWerte.Add(ResourceStrings.LookupString(586112), ReportFolder)

                    FillReportTable(oDataTableLocal)

                    r = ResourceStrings.LookupString(586200)
                    addMitarbeiterQualifiaktionen = True

                Case AppGlobals.SelectedTabNames.SiGePlanNeu

                    hashVarWerte.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(586038))
                    hashVarWerte.Add(ResourceStrings.LookupString(586252), ResourceStrings.LookupString(586353))
                    hashVarWerte.Add(ResourceStrings.LookupString(1783), ResourceStrings.LookupString(289378))
                    hashVarWerte.Add(ResourceStrings.LookupString(484785), ResourceStrings.LookupString(585968))
                    hashVarWerte.Add(ResourceStrings.LookupString(374982), "")


                    StatusFuerAusdruck(hashVarWerte, Variante.Variante1, StatusComboBox.Visible, statusauswahl)

                    FillScaledEntries(oDataTableLocal, hashVarWerte, False)

                    r = ResourceStrings.LookupString(586268)
                    addMitarbeiterQualifiaktionen = False

                Case AppGlobals.SelectedTabNames.SiGePlanDirekt

                    hashVarWerte.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(586020))
                    hashVarWerte.Add(ResourceStrings.LookupString(586252), ResourceStrings.LookupString(586353))
                    hashVarWerte.Add(ResourceStrings.LookupString(1783), ResourceStrings.LookupString(289378))
                    hashVarWerte.Add(ResourceStrings.LookupString(484785), ResourceStrings.LookupString(586015))
                    hashVarWerte.Add(ResourceStrings.LookupString(374982), "")


                    StatusFuerAusdruck(hashVarWerte, Variante.Variante1, StatusComboBox.Visible, statusauswahl)

                    FillScaledEntries(oDataTableLocal, hashVarWerte, False)

                    r = ResourceStrings.LookupString(586268)
                    addMitarbeiterQualifiaktionen = False


                Case AppGlobals.SelectedTabNames.Unterlagen

                    hashVarWerte.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(586099))
                    hashVarWerte.Add(ResourceStrings.LookupString(586252), ResourceStrings.LookupString(586353))
                    hashVarWerte.Add(ResourceStrings.LookupString(586112), ReportFolder)

                    FillSelectedPageTable(oDataTableLocal)

                    r = ResourceStrings.LookupString(586083)
                    addMitarbeiterQualifiaktionen = True

                ' Begehungsprotokoll sets the status text key itself and does not call
                ' StatusFuerAusdruck, which avoids a duplicate key.
                Case AppGlobals.SelectedTabNames.Begehungsprotokoll

                    hashVarWerte.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(586079))
                    hashVarWerte.Add(ResourceStrings.LookupString(586252), ResourceStrings.LookupString(586353))
                    ' The status text is a fixed resource string here rather than the combo
                    ' selection.
                    hashVarWerte.Add(ResourceStrings.LookupString(16143), ResourceStrings.LookupString(23764))
                    hashVarWerte.Add(ResourceStrings.LookupString(586112), ReportFolder)

                    FillSummaryTable(oDataTableLocal)

                    r = ResourceStrings.LookupString(587446)


                ' Benutzer and Benutzergruppe both use FillLinkTable, with True for users and
                ' False for groups, and share one report name.
                Case AppGlobals.SelectedTabNames.Benutzer

                    hashVarWerte.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(587427))

                    StatusFuerAusdruck(hashVarWerte, Variante.Variante2, StatusComboBox.Visible, statusauswahl)
                    ' Added after StatusFuerAusdruck, so this key must differ from the keys that
                    ' routine adds.
                    hashVarWerte.Add(ResourceStrings.LookupString(46883), ResourceStrings.LookupString(289983))

                    FillLinkTable(oDataTableLocal, True)

                    r = ResourceStrings.LookupString(33192)
                    addMitarbeiterQualifiaktionen = True


                Case AppGlobals.SelectedTabNames.Benutzergruppe

                    hashVarWerte.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(587414))
                    StatusFuerAusdruck(hashVarWerte, Variante.Variante1, StatusComboBox.Visible, statusauswahl)
                    hashVarWerte.Add(ResourceStrings.LookupString(46883), ResourceStrings.LookupString(289937))

                    FillLinkTable(oDataTableLocal, False)

                    r = ResourceStrings.LookupString(33192)
                    addMitarbeiterQualifiaktionen = True


                ' The mobile tabs add no status entries; MobileVorgaenge instead prints the
                ' selection combo's text as its status.
                Case AppGlobals.SelectedTabNames.MobileGeraete

                    hashVarWerte.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(587418))
                    hashVarWerte.Add(ResourceStrings.LookupString(586252), ResourceStrings.LookupString(586353))
                    hashVarWerte.Add(ResourceStrings.LookupString(1783), ResourceStrings.LookupString(289378))

                    FillNoteTable(oDataTableLocal)

                    r = ResourceStrings.LookupString(587504)
                    addMitarbeiterQualifiaktionen = False

                Case AppGlobals.SelectedTabNames.MobileVorgaenge

                    hashVarWerte.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(587499))
                    hashVarWerte.Add(ResourceStrings.LookupString(586252), ResourceStrings.LookupString(586353))
                    hashVarWerte.Add(ResourceStrings.LookupString(1783), ResourceStrings.LookupString(289378))
                    ' The current text of the selection combo is printed as the status line.
                    hashVarWerte.Add(ResourceStrings.LookupString(16143), SelectionComboBox.Text)

                    FillExportTable(oDataTableLocal)

                    r = ResourceStrings.LookupString(587471)
                    addMitarbeiterQualifiaktionen = False


            End Select

            ' From here on the path is the same for every tab: wrap the table, write the report,
            ' detach the table, refresh.
            Dim o As New clsBerichteKreieren

            Dim ds As New DataSet
            ' Adding Nothing throws, which sends tabs without a filled table straight to the error
            ' handler.
            ds.Tables.Add(oDataTableLocal)

            ' Passes the table, report name, variables and the qualification flag; ShowPreview
            ' decides between preview and print.
            o.SchreibeBericht(ds, r, hashVarWerte, addMitarbeiterQualifiaktionen, True, False, "", "", False, Nothing, "", ResourceStrings.LookupString(29313), ShowPreview)

            ' Detaches the table from the temporary DataSet; a DataTable can belong to only one
            ' DataSet, so this keeps it free to be added to another.
            ds.Tables.Clear()

            ' Reloads the current tab's data after printing; skipped when an earlier step threw.
            RefreshTabData()

        Catch ex As Exception

            ' All failures, including a missing table or status selection, end here and are
            ' reported instead of reaching the caller.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try

    End Sub

#End Region

End Class
