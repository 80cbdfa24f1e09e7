' Builds and prints an inspection report from the grid rows, and handles the grid's combo editing
' and hover tooltips. GenerateReport walks the grid once. It fills a header Hashtable and two
' DataTables joined by a shared key column, then hands them as a DataSet to
' clsBerichteKreieren.SchreibeBericht. On a combo cell, PrepareCellEditor runs at drop-down and
' sets _editLocked and ContentText. FinishCellEdit runs at close-up, clears _editLocked, sets
' _editCommitted and passes the chosen text to CommitCellValue unless IsEscaping is set.
' ShowCellTooltip caches the last shown text in _editLocked's neighbour field _lastEntryKey so the
' tooltip is only reset when its text changes.
Imports System.Collections.Specialized
Imports C1.Win.C1FlexGrid

Partial Public Class InspectionLogForm
    Inherits Form


    ''' <summary>
    ''' Report rows come from the grid columns: column 1 opens a point with a heading row, column 2
    ''' holds a description, columns 3 and 4 hold a finding, and columns 6 or 7 hold a measure.
    ''' Descriptions, findings and headings go to tblBerBesch; measures and hazard lookups go to
    ''' tblBerChef. Every tblBerChef row carries the current point key so it nests under exactly one
    ''' tblBerBesch row through the relation.
    ''' </summary>
    Private Sub GenerateReport(sender As Object, e As EventArgs) Handles ReportButton.Click


        'Mit GBU

        'hier könnte die GBU gedruckt werden

        Try

            Dim drBerChef As DataRow

            Dim drBerChefPar As DataRow

            Dim hjbgbu As String


            Dim htBericht As New Hashtable

            Dim b As New lorreVel.DBDaten(AppGlobals.FDB)

            Dim lcolrowkey As New Specialized.NameValueCollection

            ' This pre-check starts at row 0, unlike the main loop. A single row for which
            ' TryBeginEdit returns True shows the message and leaves before any table or report is
            ' built.
            For izeile = 0 To DataGrid.Rows.Count - 1

                If TryBeginEdit(izeile, False) = True Then
                    MsgBox(ResourceStrings.LookupString(58617), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If


            Next

            Dim tblChef As DataTable = Nothing
            Dim tblBesch As DataTable = Nothing

            Dim tblBerChef As DataTable = Nothing
            Dim tblBerBesch As DataTable = Nothing

            ' Header fields for the report, keyed by resource strings; duplicate keys would make
            ' Hashtable.Add throw into the Catch below.
            htBericht.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(59837))
            htBericht.Add(ResourceStrings.LookupString(16309), DatabaseMaintenance.ReadSettingValue())
            ' Today's date as a short date string in the current culture.
            Dim sakt As String = Now.ToShortDateString
            htBericht.Add(ResourceStrings.LookupString(16319), sakt)
            htBericht.Add(ResourceStrings.LookupString(15608), DatabaseMaintenance.ReadSettingValue())

            htBericht.Add(ResourceStrings.LookupString(59818), SecondTextBox.Text)
            htBericht.Add(ResourceStrings.LookupString(64360), ThirdTextBox.Text)
            htBericht.Add(ResourceStrings.LookupString(59804), FirstTextBox.Text)
            htBericht.Add(ResourceStrings.LookupString(59800), FifthTextBox.Text)
            htBericht.Add(ResourceStrings.LookupString(59789), FourthTextBox.Text)
            ' SecondDatePicker contributes only its date part and FirstDatePicker only its time
            ' part.
            htBericht.Add(ResourceStrings.LookupString(59891), SecondDatePicker.Value.ToShortDateString)
            htBericht.Add(ResourceStrings.LookupString(64302), FirstDatePicker.Value.ToShortTimeString)

            ' Both tables start as Nothing and are used with named columns right after, so these
            ' two calls must leave them defined with all columns written below.
            DefiniereChefTbl(tblBerChef)

            DefiniereBesTbl(tblBerBesch)

            ' Loads b.Tabelle, the hazard/measure lookup that is filtered by point key both inside
            ' the loop and once more after it.
            b.HoleDaten(ResourceStrings.LookupString(59878), True, False)
            Dim lneue As Boolean = True

            Dim ssub1 As String = ""

            Dim ssub2 As String = ""

            ' Source of unique negative keys for tblBerBesch rows that must not own the point's
            ' children; it is decremented before each use, so the first value handed out is -2.
            Dim ifremd As Integer = -1

            ' Stays 0 until the first point row sets it from the row's Clkeys.Punktkey.
            Dim ikey As Integer

            ' True once a description or finding row of the current point holds ikey.
            Dim lkeyvergeben As Boolean = False

            ' Starts at 1, so the grid's first row, which the other handlers here also exclude, is
            ' never reported.
            For iz As Integer = 1 To DataGrid.Rows.Count - 1
                If DataGrid.Rows(iz).Item(1) IsNot Nothing Then

                    ' A new point begins here, so the hazards of the point that just ended are
                    ' written first while ikey still holds that point's key; on the first point
                    ' ikey is still 0.
                    If Not ThirdRadioButton.Checked Then

                        ' The filter is a resource prefix with the integer key appended, e.g. key
                        ' 17 gives the prefix followed by "17".
                        Dim drsGef() As DataRow = b.Tabelle.Select(ResourceStrings.LookupString(65194) & ikey)

                        If drsGef.Count > 0 Then ' Gibt es Gefährdunegen und Maßnahmen

                            Dim drneu As DataRow

                            drneu = tblBerChef.NewRow()

                            ' Group row that precedes the hazard rows of this point, with an empty
                            ' text column.
                            drneu(ResourceStrings.LookupString(59703)) = ResourceStrings.LookupString(59699)

                            drneu(ResourceStrings.LookupString(59697)) = ikey

                            drneu(ResourceStrings.LookupString(10815)) = ""

                            tblBerChef.Rows.Add(drneu)

                            ' List layout: each lookup row yields a numbered row (two lookup
                            ' columns joined) followed by a sub row carrying that lookup row's
                            ' second column in ssub1.
                            If FourthRadioButton.Checked Then

                                For Each drneuCGef In drsGef

                                    drneu = tblBerChef.NewRow()
                                    drneu(ResourceStrings.LookupString(59705)) = drneuCGef(ResourceStrings.LookupString(59683)).ToString & drneuCGef(ResourceStrings.LookupString(59691)).ToString 'laufende Nummer
                                    drneu(ResourceStrings.LookupString(59703)) = ResourceStrings.LookupString(59678)
                                    drneu(ResourceStrings.LookupString(59697)) = ikey
                                    tblBerChef.Rows.Add(drneu)

                                    ssub1 = drneuCGef(ResourceStrings.LookupString(59691)).ToString

                                    drneu = tblBerChef.NewRow()
                                    drneu(ResourceStrings.LookupString(59697)) = ikey
                                    drneu(ResourceStrings.LookupString(59676)) = ssub1
                                    drneu(ResourceStrings.LookupString(59703)) = ResourceStrings.LookupString(59650)
                                    tblBerChef.Rows.Add(drneu)
                                Next
                            End If

                            ' Paired layout: lookup rows are taken two at a time. Index 0 opens a
                            ' row and index 1 fills its second number and adds it, followed by an
                            ' area row holding both second-column values. With 3 rows, rows 0 and
                            ' 1 form a pair and row 2 is left open for the block after the loop.
                            If FifthRadioButton.Checked Then

                                Dim nvzeile As Integer = 0
                                Dim lpaar As Boolean = False

                                For Each drneuCGef In drsGef

                                    ' Even index: open a new pair row but do not add it yet; it is
                                    ' added once its partner arrives or after the loop.
                                    If nvzeile Mod 2 = 0 Then

                                        drneu = tblBerChef.NewRow()
                                        Dim za As String = drneuCGef(ResourceStrings.LookupString(59691)).ToString
                                        drneu(ResourceStrings.LookupString(59705)) = drneuCGef(ResourceStrings.LookupString(59683)).ToString & drneuCGef(ResourceStrings.LookupString(59691)).ToString 'laufende Nummer
                                        drneu(ResourceStrings.LookupString(59703)) = ResourceStrings.LookupString(59648) ' Gefährdungsbereich

                                        drneu(ResourceStrings.LookupString(59697)) = ikey
                                        lpaar = False

                                        ssub1 = drneuCGef(ResourceStrings.LookupString(59691)).ToString
                                    Else

                                        drneu(ResourceStrings.LookupString(59662)) = drneuCGef(ResourceStrings.LookupString(59683)).ToString & drneuCGef(ResourceStrings.LookupString(59691)).ToString 'laufende Nummer

                                        tblBerChef.Rows.Add(drneu)
                                        lpaar = True

                                        ssub2 = drneuCGef(ResourceStrings.LookupString(59691)).ToString

                                        drneu = tblBerChef.NewRow()

                                        drneu(ResourceStrings.LookupString(59697)) = ikey
                                        drneu(ResourceStrings.LookupString(59676)) = ssub1
                                        drneu(ResourceStrings.LookupString(59703)) = ResourceStrings.LookupString(59656)  ' Maßnahmenbereich
                                        drneu(ResourceStrings.LookupString(59766)) = ssub2

                                        tblBerChef.Rows.Add(drneu)
                                    End If
                                    nvzeile += 1
                                Next
                                ' Odd count: the last opened row has no partner, so its second
                                ' number is set empty and it is added, followed by an area row
                                ' whose second value is empty.
                                If Not lpaar Then
                                    drneu.Item(ResourceStrings.LookupString(59662)) = ""
                                    tblBerChef.Rows.Add(drneu)
                                    drneu = tblBerChef.NewRow()
                                    drneu(ResourceStrings.LookupString(59676)) = ssub1

                                    drneu(ResourceStrings.LookupString(59766)) = ""
                                    drneu(ResourceStrings.LookupString(59703)) = ResourceStrings.LookupString(59656)  ' Maßnahmenbereich
                                    drneu(ResourceStrings.LookupString(59697)) = ikey
                                    tblBerChef.Rows.Add(drneu)
                                End If
                            End If
                        End If
                    End If

                    ' The key switches to the new point only after the previous point's hazards
                    ' are written, and lkeyvergeben resets so that one later description or
                    ' finding row of this point can own the key.
                    ikey = CType(DataGrid.Rows(iz).UserData, Clkeys).Punktkey
                    lkeyvergeben = False


                    If DataGrid.Rows(iz).Item(1) IsNot Nothing Then
                        drBerChefPar = tblBerBesch.NewRow()

                        hjbgbu = DataGrid.Rows(iz).Item(1).ToString
                        hjbgbu = hjbgbu.Replace(ResourceStrings.LookupString(29612), "")


                        ' Heading text is column 0, a separator and column 1 with one resource
                        ' substring removed.
                        drBerChefPar(ResourceStrings.LookupString(58101)) = DataGrid.Rows(iz).Item(0).ToString & ResourceStrings.LookupString(59772) & hjbgbu
                        drBerChefPar(ResourceStrings.LookupString(65249)) = ""
                        ' Heading rows never own a point key; they get the next negative value so
                        ' the parent key column stays unique.
                        ifremd = ifremd - 1

                        drBerChefPar(ResourceStrings.LookupString(59697)) = ifremd

                        ' The level column marks the row kind: 0 heading, 1 description, 2
                        ' finding.
                        drBerChefPar(ResourceStrings.LookupString(59732)) = 0
                        drBerChefPar(ResourceStrings.LookupString(10815)) = ""
                        tblBerBesch.Rows.Add(drBerChefPar)
                        lneue = True
                    End If

                End If

                If DataGrid.Rows(iz).Item(2) IsNot Nothing Then
                    drBerChefPar = tblBerBesch.NewRow()

                    hjbgbu = DataGrid.Rows(iz).Item(2).ToString
                    hjbgbu = hjbgbu.Replace(ResourceStrings.LookupString(29612), "")
                    ' A description starting with a given resource prefix is replaced by a fixed
                    ' resource text instead of its own content.
                    If hjbgbu.StartsWith(ResourceStrings.LookupString(59738)) Then
                        drBerChefPar(ResourceStrings.LookupString(10815)) = ResourceStrings.LookupString(59723)
                    Else
                        drBerChefPar(ResourceStrings.LookupString(10815)) = hjbgbu
                    End If


                    drBerChefPar(ResourceStrings.LookupString(58101)) = ""
                    drBerChefPar(ResourceStrings.LookupString(65249)) = ""
                    ifremd = ifremd - 1
                    Dim lbeschreibmitmassn As Boolean = False

                    ' Looks one row ahead: when the next row has a finding with any text in column
                    ' 3 or 4, the key is left for that finding. A description with no following
                    ' finding takes the key itself.
                    If iz + 1 < DataGrid.Rows.Count AndAlso (DataGrid.Rows(iz + 1).Item(3) IsNot Nothing Or DataGrid.Rows(iz + 1).Item(4) IsNot Nothing) Then
                        Dim ilen As Integer = 0
                        If DataGrid.Rows(iz + 1).Item(3) IsNot Nothing Then ilen = DataGrid.Rows(iz + 1).Item(3).ToString.Length
                        If DataGrid.Rows(iz + 1).Item(4) IsNot Nothing Then ilen = ilen + DataGrid.Rows(iz + 1).Item(4).ToString.Length
                        If ilen > 0 Then
                            lbeschreibmitmassn = True
                        End If
                    End If
                    ' Trace for a first point whose description is followed by a finding: the
                    ' heading gets -2, the description -3, and the finding ikey, with ifremd at
                    ' -4.
                    If Not lbeschreibmitmassn Then
                        drBerChefPar(ResourceStrings.LookupString(59697)) = ikey
                        lkeyvergeben = True
                    Else
                        drBerChefPar(ResourceStrings.LookupString(59697)) = ifremd
                    End If
                    ' Description level.
                    drBerChefPar(ResourceStrings.LookupString(59732)) = 1
                    tblBerBesch.Rows.Add(drBerChefPar)
                    lneue = False
                End If

                ' Nothing Or Nothing is tested first, then combined length, so a row whose columns
                ' 3 and 4 are both present but empty adds no finding row.
                If DataGrid.Rows(iz).Item(3) IsNot Nothing Or DataGrid.Rows(iz).Item(4) IsNot Nothing Then
                    Dim ilen As Integer = 0
                    If DataGrid.Rows(iz).Item(3) IsNot Nothing Then ilen = DataGrid.Rows(iz).Item(3).ToString.Length
                    If DataGrid.Rows(iz).Item(4) IsNot Nothing Then ilen = ilen + DataGrid.Rows(iz).Item(4).ToString.Length
                    If ilen > 0 Then

                        drBerChefPar = tblBerBesch.NewRow()


                        ' Column 4 text, when present and not empty, gets a resource prefix and
                        ' has a resource substring removed; otherwise it contributes nothing.
                        If DataGrid.Rows(iz).Item(4) IsNot Nothing Then
                            If DataGrid.Rows(iz).Item(4).ToString.Length = 0 Then
                                hjbgbu = ""
                            Else
                                hjbgbu = ResourceStrings.LookupString(59720) & DataGrid.Rows(iz).Item(4).ToString
                                hjbgbu = hjbgbu.Replace(ResourceStrings.LookupString(29612), "")
                            End If
                        Else
                            hjbgbu = ""
                        End If

                        If DataGrid.Rows(iz).Item(3) IsNot Nothing Then

                            If DataGrid.Rows(iz).Item(3).ToString.Length = 0 Then

                                drBerChefPar(ResourceStrings.LookupString(65249)) = hjbgbu & ""
                            Else
                                ' With column 3 text the finding reads prefix plus column 3, then
                                ' a separator and the column 4 part if that part is not empty;
                                ' with empty or missing column 3 it is just the column 4 part.
                                drBerChefPar(ResourceStrings.LookupString(65249)) = ResourceStrings.LookupString(61115) & DataGrid.Rows(iz).Item(3).ToString

                                If hjbgbu.Length > 0 Then
                                    drBerChefPar(ResourceStrings.LookupString(65249)) = drBerChefPar(ResourceStrings.LookupString(65249)).ToString & ResourceStrings.LookupString(61090) & hjbgbu

                                End If
                            End If
                        Else
                            drBerChefPar(ResourceStrings.LookupString(65249)) = hjbgbu & ""
                        End If
                        drBerChefPar(ResourceStrings.LookupString(10815)) = ""
                        drBerChefPar(ResourceStrings.LookupString(58101)) = ""
                        ifremd = ifremd - 1
                        ' Only the first owner-capable row of a point gets ikey; every later one
                        ' takes a fresh negative key, so ikey appears once in the parent column.
                        If lkeyvergeben Then
                            drBerChefPar(ResourceStrings.LookupString(59697)) = ifremd
                        Else
                            drBerChefPar(ResourceStrings.LookupString(59697)) = ikey
                            lkeyvergeben = True
                        End If
                        ' Finding level.
                        drBerChefPar(ResourceStrings.LookupString(59732)) = 2
                        tblBerBesch.Rows.Add(drBerChefPar)
                    End If
                End If


                ' Column 6 takes precedence over column 7; a row with both adds only the measure
                ' row.
                If DataGrid.Rows(iz).Item(6) IsNot Nothing Then

                    drBerChef = tblBerChef.NewRow()

                    ' Measure text starting with a given resource prefix is written as empty.
                    If DataGrid.Rows(iz).Item(6).ToString.StartsWith(ResourceStrings.LookupString(61098)) Then
                        drBerChef(ResourceStrings.LookupString(61172)) = ""
                    Else
                        drBerChef(ResourceStrings.LookupString(61172)) = DataGrid.Rows(iz).Item(6).ToString

                    End If
                    ' ssub2 is overwritten here and only read again inside the paired hazard
                    ' layout, which sets it itself before use.
                    ssub2 = drBerChef(ResourceStrings.LookupString(61172)).ToString
                    drBerChef(ResourceStrings.LookupString(59703)) = ResourceStrings.LookupString(24384) 'Massnahmen
                    drBerChef(ResourceStrings.LookupString(59697)) = ikey

                    tblBerChef.Rows.Add(drBerChef)

                ElseIf DataGrid.Rows(iz).Item(7) IsNot Nothing Then
                    drBerChef = tblBerChef.NewRow()
                    Dim sbeschr As String
                    sbeschr = DataGrid.Rows(iz).Item(7).ToString

                    ' Column 7 text goes into a different column of tblBerChef under another type
                    ' value, still keyed by the current point.
                    drBerChef(ResourceStrings.LookupString(11740)) = DataGrid.Rows(iz).Item(7).ToString

                    drBerChef(ResourceStrings.LookupString(59703)) = ResourceStrings.LookupString(23882)
                    drBerChef(ResourceStrings.LookupString(59697)) = ikey
                    tblBerChef.Rows.Add(drBerChef)
                End If



            Next

            ' The last point has no following point row to trigger the write inside the loop, so
            ' its hazards are added here with the final ikey.
            If Not ThirdRadioButton.Checked Then ' Dann die restlichen Gefährdungen/Maßnahmen 

                Dim drsGef() As DataRow = b.Tabelle.Select(ResourceStrings.LookupString(65194) & ikey)

                If drsGef.Count > 0 Then ' Gibt es Gefährdunegen und Maßnahmen

                    Dim drneu As DataRow

                    drneu = tblBerChef.NewRow()

                    drneu(ResourceStrings.LookupString(59703)) = ResourceStrings.LookupString(59699)

                    drneu(ResourceStrings.LookupString(59697)) = ikey

                    drneu(ResourceStrings.LookupString(10815)) = ""

                    tblBerChef.Rows.Add(drneu)

                    If FourthRadioButton.Checked Then

                        For Each drneuCGef In drsGef

                            drneu = tblBerChef.NewRow()
                            drneu(ResourceStrings.LookupString(59705)) = drneuCGef(ResourceStrings.LookupString(59683)).ToString & drneuCGef(ResourceStrings.LookupString(59691)).ToString 'laufende Nummer
                            drneu(ResourceStrings.LookupString(59703)) = ResourceStrings.LookupString(59678)
                            drneu(ResourceStrings.LookupString(59697)) = ikey
                            tblBerChef.Rows.Add(drneu)

                            ssub1 = drneuCGef(ResourceStrings.LookupString(59691)).ToString

                            drneu = tblBerChef.NewRow()
                            drneu(ResourceStrings.LookupString(59697)) = ikey
                            drneu(ResourceStrings.LookupString(59676)) = ssub1
                            drneu(ResourceStrings.LookupString(59703)) = ResourceStrings.LookupString(59650)
                            tblBerChef.Rows.Add(drneu)
                        Next
                    End If

                    If FifthRadioButton.Checked Then

                        Dim nvzeile As Integer = 0
                        Dim lpaar As Boolean = False

                        For Each drneuCGef In drsGef

                            If nvzeile Mod 2 = 0 Then

                                drneu = tblBerChef.NewRow()
                                Dim za As String = drneuCGef(ResourceStrings.LookupString(59691)).ToString
                                drneu(ResourceStrings.LookupString(59705)) = drneuCGef(ResourceStrings.LookupString(59683)).ToString & drneuCGef(ResourceStrings.LookupString(59691)).ToString 'laufende Nummer
                                drneu(ResourceStrings.LookupString(59703)) = ResourceStrings.LookupString(59648) ' Gefährdungsbereich

                                drneu(ResourceStrings.LookupString(59697)) = ikey
                                lpaar = False

                                ssub1 = drneuCGef(ResourceStrings.LookupString(59691)).ToString
                            Else

                                drneu(ResourceStrings.LookupString(59662)) = drneuCGef(ResourceStrings.LookupString(59683)).ToString & drneuCGef(ResourceStrings.LookupString(59691)).ToString 'laufende Nummer

                                tblBerChef.Rows.Add(drneu)
                                lpaar = True

                                ssub2 = drneuCGef(ResourceStrings.LookupString(59691)).ToString

                                drneu = tblBerChef.NewRow()

                                drneu(ResourceStrings.LookupString(59697)) = ikey
                                drneu(ResourceStrings.LookupString(59676)) = ssub1
                                drneu(ResourceStrings.LookupString(59703)) = ResourceStrings.LookupString(59656)  ' Maßnahmenbereich
                                drneu(ResourceStrings.LookupString(59766)) = ssub2

                                tblBerChef.Rows.Add(drneu)
                            End If
                            nvzeile += 1
                        Next
                        ' Unpaired last row in the closing block: it is added as opened, followed
                        ' by an area row with an empty second value.
                        If Not lpaar Then
                            tblBerChef.Rows.Add(drneu)
                            drneu = tblBerChef.NewRow()
                            drneu(ResourceStrings.LookupString(59676)) = ssub1

                            drneu(ResourceStrings.LookupString(59766)) = ""
                            drneu(ResourceStrings.LookupString(59703)) = ResourceStrings.LookupString(59656)  ' Maßnahmenbereich
                            drneu(ResourceStrings.LookupString(59697)) = ikey
                            tblBerChef.Rows.Add(drneu)
                        End If
                    End If
                End If
            End If


            ' The header gets one of two resource values depending on whether the paired layout
            ' was chosen.
            If FifthRadioButton.Checked Then
                htBericht.Add(ResourceStrings.LookupString(61176), ResourceStrings.LookupString(29313))
            Else
                htBericht.Add(ResourceStrings.LookupString(61176), ResourceStrings.LookupString(23764))
            End If

            ' tblBerChef is added first and tblBerBesch second; both belong to this DataSet from
            ' here on.
            Dim dsDat As New DataSet
            dsDat.Tables.Add(tblBerChef)
            dsDat.Tables.Add(tblBerBesch)

            ' Parent is tblBerBesch's key column and child is tblBerChef's.
            ' DataRelationCollection.Add with columns creates constraints by default, so parent
            ' keys must be unique and each child key must exist as a parent key. The relation is
            ' skipped when tblBerChef is empty.
            If tblBerChef.Rows.Count > 0 Then
                dsDat.Relations.Add(ResourceStrings.LookupString(61165), tblBerBesch.Columns(ResourceStrings.LookupString(59697)), tblBerChef.Columns(ResourceStrings.LookupString(59697)))

            End If

            Dim cbend As New clsBerichteKreieren
            ' The DataSet and the header Hashtable go to the report writer together with a
            ' resource report name and title.
            cbend.SchreibeBericht(dsDat, ResourceStrings.LookupString(61161), htBericht, True, True, False, "", "", False, Nothing, "", ResourceStrings.LookupString(29313), False)

            dsDat.Relations.Clear()

        Catch ex As Exception

            ' Any failure during building or printing is reported through jvErr and the method
            ' ends without a report.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try

    End Sub


    ''' <summary>
    ''' Runs when a grid combo cell drops down: it locks editing through _editLocked, puts the
    ''' cell's current column 6 value in the list and sizes the drop-down.
    ''' </summary>
    Private Sub PrepareCellEditor(sender As Object, e As RowColEventArgs) Handles DataGrid.ComboDropDown


        Debug.Print(ResourceStrings.LookupString(61144))

        Try


            ' While EntryTextBox is visible the combo is not touched and _editLocked is left as it
            ' was.
            Dim filledcombo As Boolean = EntryTextBox.Visible

            If filledcombo = True Then Exit Try

            ' Set before the row check, so the lock is also taken for row 0; FinishCellEdit clears
            ' it again at close-up.
            _editLocked = True


            ' Row 0 is excluded, matching the report and tooltip handlers.
            If e.Row < 1 Then Exit Try

            If CType(DataGrid.Rows(e.Row).UserData, Clkeys) Is Nothing Then

            Else
                ' ContentText is only replaced for rows with a positive point key and a column 6
                ' value; otherwise it keeps its previous value, which is then used for the
                ' selection below.
                If CType(DataGrid.Rows(e.Row).UserData, Clkeys).Punktkey > 0 Then
                    If DataGrid.Rows(e.Row).Item(6) IsNot Nothing Then

                        ContentText = DataGrid.Rows(e.Row).Item(6).ToString
                    End If
                End If
            End If

            If DataGrid.Editor IsNot Nothing Then


                ' The cast assumes the active editor is a standard ComboBox; any other editor type
                ' throws into the Catch.
                Dim combotree As System.Windows.Forms.ComboBox = CType(DataGrid.Editor, System.Windows.Forms.ComboBox)


                ' The cell value is inserted at the top only if the list does not already contain
                ' it, so repeated drop-downs add no duplicates.
                If DataGrid.Rows(e.Row).Item(6) IsNot Nothing AndAlso Not combotree.Items.Contains(DataGrid.Rows(e.Row).Item(6)) Then 'and remove duplicates
                    combotree.Items.Insert(0, DataGrid.Rows(e.Row).Item(6))

                    combotree.SelectedIndex = 0
                End If

                If combotree.Items.Count > 0 Then
                    If combotree.SelectedIndex < 0 Then combotree.SelectedIndex = 0
                End If
                ' FindStringExact returns -1 when ContentText is not in the list, which clears the
                ' selection set just above.
                combotree.SelectedIndex = combotree.FindStringExact(ContentText)

                ' About 20 pixels per item, capped: 13 items give 260, 14 give 280 and stay, 15
                ' give 300, which becomes 250.
                Dim treeHt As Integer = combotree.Items.Count * 20
                If treeHt > 280 Then
                    treeHt = 250
                End If
                combotree.DropDownHeight = treeHt
                ' Leaves the Try here, so the closing Debug.Print below runs only when no ComboBox
                ' editor was active.
                Exit Try

            ElseIf DataGrid.ComboBoxEditor IsNot Nothing Then
                Dim combobox As ComboBoxEditor = CType(DataGrid.ComboBoxEditor, ComboBoxEditor)

            End If


            Debug.Print(ResourceStrings.LookupString(61134))

        Catch ex As Exception

            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try

    End Sub

    ''' <summary>
    ''' Runs when a combo closes: it reads the chosen text, releases the lock set by
    ''' PrepareCellEditor, ends grid editing and commits the value unless editing was cancelled.
    ''' </summary>
    Private Sub FinishCellEdit(sender As Object, e As RowColEventArgs) Handles DataGrid.ComboCloseUp


        Try
            Dim ans As Boolean = Not IsNothing(DataGrid.Editor)
            Dim wert As String

            ' The value is read while the editor is still active; with no selection it becomes an
            ' empty string. Without an editor the raw cell value is used.
            If DataGrid.Editor IsNot Nothing Then

                If CType(DataGrid.Editor, System.Windows.Forms.ComboBox).SelectedItem IsNot Nothing Then
                    wert = CType(DataGrid.Editor, System.Windows.Forms.ComboBox).SelectedItem.ToString
                Else
                    wert = ""
                End If
                CType(DataGrid.Editor, System.Windows.Forms.ComboBox).DroppedDown = False

            Else
                wert = DataGrid(e.Row, e.Col).ToString
            End If

            ' Cleared before FinishEditing so handlers triggered by ending the edit no longer see
            ' the lock; _editCommitted flags that a close-up took place.
            _editLocked = False
            _editCommitted = True


            ' Editing ends in both cases; when IsEscaping is set the captured value is simply
            ' dropped instead of committed.
            DataGrid.FinishEditing()
            If IsEscaping = True Then
                Exit Try
            End If
            CommitCellValue(e.Row, e.Col, wert)

        Catch ex As Exception

            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try

    End Sub

    ''' <summary>
    ''' Shows column 4 text of point rows as a tooltip when the mouse is over column 4 or a later
    ''' column.
    ''' </summary>
    Private Sub ShowCellTooltip(sender As Object, e As MouseEventArgs) Handles DataGrid.MouseMove

        Try

            ' HitTest without arguments uses the current mouse position over the grid.
            Dim ht As C1.Win.C1FlexGrid.HitTestInfo = DataGrid.HitTest()


            ' Outside any row the tooltip and cache are cleared; on row 0, or on a column before
            ' 4, the current tooltip is left unchanged.
            If ht.Row < 0 Then
                _lastEntryKey = ""
                HintToolTip.SetToolTip(DataGrid, "")
            Else

                ' Only rows with a positive point key that are flagged neither as coordinate rows
                ' nor as carrying hazard content get a tooltip.
                If ht.Row > 0 And ht.Column >= 4 Then
                    If CType(DataGrid.Rows(ht.Row).UserData, Clkeys).Punktkey > 0 And CType(DataGrid.Rows(ht.Row).UserData, Clkeys).Koordspalte = False _
                            And CType(DataGrid.Rows(ht.Row).UserData, Clkeys).MitGefInhalt = False Then

                        If DataGrid.Rows(ht.Row).Item(4) Is Nothing Then
                            _lastEntryKey = ""
                            HintToolTip.SetToolTip(DataGrid, "")
                            Exit Sub
                        End If
                        ' One resource substring in the text is replaced by another before
                        ' display.
                        Dim sneu As String = DataGrid.Rows(ht.Row).Item(4).ToString.Replace(ResourceStrings.LookupString(22790), ResourceStrings.LookupString(60291))
                        ' SetToolTip is only called when the text changes, so moving within the
                        ' same cell does not reset the tooltip on every mouse move.
                        If _lastEntryKey <> sneu Then
                            _lastEntryKey = sneu
                            HintToolTip.SetToolTip(DataGrid, _lastEntryKey)
                        End If
                    End If
                End If

            End If

        Catch ex As Exception

            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try

    End Sub

End Class
