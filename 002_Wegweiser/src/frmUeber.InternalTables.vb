' Fills the tables and key/value maps that this form passes on, from two kinds of source. Three
' methods load column definitions into a SortedDictionary keyed by Integer. They write a numbered
' title and a scaled integer weight per entry into the caller's Hashtable, pad the numbering up to
' a fixed count, and hand the same dictionary to FillReportTable or FillExportTable. The other
' methods copy the selected rows of PagesGrid, or every row when none is selected, into a
' DataTable held by the form. That table is built on first use and cleared on each call, and the
' form's own instance is returned through tb, so a later fill of the same kind empties what an
' earlier caller received.
Imports System.IO.Path
Imports sio = System.IO
Imports System.Reflection.Assembly
Imports System.Windows.Forms
Imports zenmeTix.License
Imports vb = Microsoft.VisualBasic
Imports C1.Win.C1SpellChecker
Imports Microsoft.VisualBasic.ApplicationServices
Imports lorreVel

Partial Public Class frmUeber
    Inherits Form


#Region "interne Tabellen füllen"
    ''' <summary>
    ''' Writes weights rescaled from the total fakt to 271.01 into d under numbered keys 1, 2, 3...
    ''' in ascending dictionary key order. d is a reference type, so every Add is visible to the
    ''' caller even though it is passed ByVal.
    ''' </summary>
    Private Sub FillWeightEntries(ByRef tb As DataTable, ByVal d As Hashtable)
        Try
            Dim fakt As Integer
            Dim dic1 As New SortedDictionary(Of Integer, Spaltenwert)
            ' Hashtable.Add throws on a key already present, so calling this twice with the same d
            ' ends in the catch handler. Pairs added before the failure stay in d.
            d.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(142523))
            d.Add(ResourceStrings.LookupString(586252), ResourceStrings.LookupString(586353))
            d.Add(ResourceStrings.LookupString(1783), ResourceStrings.LookupString(289378))
            d.Add(ResourceStrings.LookupString(484785), ResourceStrings.LookupString(587302))
            d.Add(ResourceStrings.LookupString(374982), ResourceStrings.LookupString(586663))

            ' fakt starts at 0 and is read only after this call. If it is still 0 afterwards,
            ' j_minus is 0, the division cannot give a finite Integer, and the exception lands in
            ' the catch handler.
            ParseFilteredColumnDefinitions(dic1, fakt, True)
            Dim i As Integer = 1
            ' Worked example: fakt 100 gives j_minus 0.3690..., so a Gewicht of 50 becomes CInt(50
            ' / 0.3690...) = CInt(135.505) = 136.
            Dim j_minus As Double = fakt / 271.01
            For Each key As Integer In dic1.Keys
                d.Add(ResourceStrings.LookupString(49170) & CStr(i), CInt(dic1(key).Gewicht / j_minus))
                ' An empty Titel falls back to Standardtitel, so every numbered slot gets some
                ' title. The two Fill methods below use Titel as is.
                If dic1(key).Titel.Length > 0 Then
                    d.Add(ResourceStrings.LookupString(15947) & CStr(i), dic1(key).Titel)
                Else
                    d.Add(ResourceStrings.LookupString(15947) & CStr(i), dic1(key).Standardtitel)
                End If
                i += 1
            Next

            ' Pads the numbering up to 23 with weight 0 and an empty title, so keys 1 to 23 always
            ' exist. With more than 23 entries, nothing is capped and higher numbers are written
            ' too.
            If dic1.Count < 23 Then
                Dim ad As Integer = dic1.Count + 1
                For i = ad To 23
                    d.Add(ResourceStrings.LookupString(49170) + i.ToString, 0)
                    d.Add(ResourceStrings.LookupString(15947) + i.ToString, "")
                Next
            End If

            FillReportTable(tb, dic1)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Spreads a fixed total (271.01, or 181.01 when prompt is True) across the entries in
    ''' proportion to Gewicht / fakt. Entries whose Titel matches LookupString(49352) are taken out
    ''' of the total at a fixed 5 each.
    ''' </summary>
    Private Sub FillScaledEntries(ByRef tb As DataTable, ByVal d As Hashtable, ByVal prompt As Boolean)
        Try
            Dim fakt As Integer
            Dim j_minus As Double
            Dim dic1 As New SortedDictionary(Of Integer, Spaltenwert)
            LoadColumnWeights(dic1, fakt)
            ' The flag is the inverse of prompt: prompt False selects the larger total.
            Dim gAbschnittgesetzt As Boolean = Not prompt

            If gAbschnittgesetzt Then
                j_minus = 271.01
            Else
                j_minus = 181.01
            End If

            ' This loop must finish before the next one, because every weight below is computed
            ' from the fully reduced j_minus.
            For Each spw As KeyValuePair(Of Integer, Spaltenwert) In dic1
                If spw.Value.Titel = ResourceStrings.LookupString(49352) Then j_minus -= 5.0
            Next

            Dim ind As Integer = 1
            For Each spw As KeyValuePair(Of Integer, Spaltenwert) In dic1
                ' Matching entries keep their slot number but get an empty title and the fixed
                ' weight 5 that was subtracted above.
                If spw.Value.Titel = ResourceStrings.LookupString(49352) Then
                    d.Add(ResourceStrings.LookupString(15947) + ind.ToString, "")
                    d.Add(ResourceStrings.LookupString(49170) + ind.ToString, 5)
                Else
                    d.Add(ResourceStrings.LookupString(15947) + ind.ToString, spw.Value.Titel)
                    ' Worked example: prompt False, two matching entries, so j_minus = 271.01 - 10
                    ' = 261.01. With fakt 100 and Gewicht 40, this gives CInt(261.01 / 100 * 40) =
                    ' CInt(104.404) = 104.
                    d.Add(ResourceStrings.LookupString(49170) + ind.ToString, CInt(j_minus / fakt * spw.Value.Gewicht))
                End If
                ind += 1
            Next

            ' Pads the numbering up to 21. Unlike the integer weights above, padding slots get a
            ' negative Double. For example, j_minus 271.01 and fakt 100 give -2.7101.
            If dic1.Count < 21 Then
                Dim add As Integer = dic1.Count + 1
                For i As Integer = add To 21
                    d.Add(ResourceStrings.LookupString(49170) + i.ToString, j_minus / fakt * -1)
                    d.Add(ResourceStrings.LookupString(15947) + i.ToString, "")
                Next
            End If

            FillExportTable(tb, dic1)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same scaling, reserved slots and padding as FillScaledEntries. The only
    ''' difference is that the dictionary and fakt come from ParseColumnDefinitions instead of
    ''' LoadColumnWeights.
    ''' </summary>
    Private Sub FillScaledEntriesAlt(ByRef tb As DataTable, ByVal d As Hashtable, ByVal prompt As Boolean)
        Try
            Dim fakt As Integer
            Dim j_minus As Double
            Dim dic1 As New SortedDictionary(Of Integer, Spaltenwert)
            ParseColumnDefinitions(dic1, fakt)
            Dim gAbschnittgesetzt As Boolean = Not prompt

            If gAbschnittgesetzt Then
                j_minus = 271.01
            Else
                j_minus = 181.01
            End If

            For Each spw As KeyValuePair(Of Integer, Spaltenwert) In dic1
                If spw.Value.Titel = ResourceStrings.LookupString(49352) Then j_minus -= 5.0
            Next

            Dim ind As Integer = 1
            For Each spw As KeyValuePair(Of Integer, Spaltenwert) In dic1
                If spw.Value.Titel = ResourceStrings.LookupString(49352) Then
                    d.Add(ResourceStrings.LookupString(15947) + ind.ToString, "")
                    d.Add(ResourceStrings.LookupString(49170) + ind.ToString, 5)
                Else
                    d.Add(ResourceStrings.LookupString(15947) + ind.ToString, spw.Value.Titel)
                    d.Add(ResourceStrings.LookupString(49170) + ind.ToString, CInt(j_minus / fakt * spw.Value.Gewicht))
                End If
                ind += 1
            Next

            If dic1.Count < 21 Then
                Dim add As Integer = dic1.Count + 1
                For i As Integer = add To 21
                    d.Add(ResourceStrings.LookupString(49170) + i.ToString, j_minus / fakt * -1)
                    d.Add(ResourceStrings.LookupString(15947) + i.ToString, "")
                Next
            End If

            FillExportTable(tb, dic1)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Builds one row per chosen grid row. Two of the output columns are resolved from ids: one by
    ''' a database lookup per row, one through DatabaseMaintenance.GetNodeStatus.
    ''' </summary>
    Private Sub FillSelectedPageTable(ByRef tb As DataTable)
        Try
            Dim j As Integer

            ' The table is created once and kept in a form field. Later calls only clear and
            ' refill it.
            If SelectedPageTable Is Nothing Then
                BuildReferenceTable()
            End If

            Dim dw As DataRow
            Dim daten As New DBDaten(AppGlobals.SecondaryConnection)
            SelectedPageTable.Rows.Clear()
            Dim dglist As New List(Of DataGridViewRow)

            ' With no selection every row is taken. Otherwise the loop walks Rows rather than
            ' SelectedRows, so the output follows grid order, not the order in which rows were
            ' selected.
            If PagesGrid.SelectedRows.Count = 0 Then
                For Each dr As DataGridViewRow In PagesGrid.Rows
                    dglist.Add(dr)
                Next
            Else
                For Each dr As DataGridViewRow In PagesGrid.Rows
                    If dr.Selected Then dglist.Add(dr)
                Next
            End If

            For Each dr As DataGridViewRow In dglist
                dw = SelectedPageTable.NewRow

                dw.Item(ResourceStrings.LookupString(16170)) = dr.Cells(ResourceStrings.LookupString(323830)).Value


                ' DBNull cells are replaced by the placeholder string LookupString(29325) rather
                ' than left empty.
                If dr.Cells(ResourceStrings.LookupString(10815)).Value Is DBNull.Value Then
                    dw.Item(ResourceStrings.LookupString(10815)) = ResourceStrings.LookupString(29325)
                Else
                    dw.Item(ResourceStrings.LookupString(10815)) = dr.Cells(ResourceStrings.LookupString(10815)).Value
                End If

                If dr.Cells(ResourceStrings.LookupString(324422)).Value Is DBNull.Value Then
                    dw.Item(ResourceStrings.LookupString(324434)) = ResourceStrings.LookupString(29325)
                Else
                    ' The cell text must parse as an Integer, or Integer.Parse throws and the
                    ' catch handler ends the whole fill.
                    j = Integer.Parse(dr.Cells(ResourceStrings.LookupString(324422)).Value.ToString)
                    ' Issues one query per grid row, built by appending the parsed id to the
                    ' resource string.
                    daten.HoleDaten(ResourceStrings.LookupString(587285) + j.ToString, False, False)
                    ' Only the first returned row is used. If the lookup returns no row, Rows(0)
                    ' throws, the fill stops, and tb keeps the value the caller passed in.
                    dw.Item(ResourceStrings.LookupString(324434)) = daten.Tabelle.Rows(0)(ResourceStrings.LookupString(323739))
                End If

                If dr.Cells(ResourceStrings.LookupString(322403)).Value Is DBNull.Value Then
                    dw.Item(ResourceStrings.LookupString(244481)) = ResourceStrings.LookupString(29325)
                Else
                    dw.Item(ResourceStrings.LookupString(244481)) = DatabaseMaintenance.GetNodeStatus(CInt(dr.Cells(ResourceStrings.LookupString(322403)).Value.ToString), 2)
                End If

                SelectedPageTable.Rows.Add(dw)
            Next dr

            ' tb receives the form's own table instance, not a copy, so the next call's Rows.Clear
            ' empties it for this caller too.
            tb = SelectedPageTable

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Fills ReportTable2 from the chosen grid rows with one key column and two value columns. The
    ''' placeholder is used where a tested cell is DBNull.
    ''' </summary>
    Private Sub FillReportTable(ByRef tb As DataTable)
        Try
            ' Creates the table on first use. Every call then clears it before refilling.
            If ReportTable2 Is Nothing Then
                BuildActionTable()
            End If

            Dim dw As DataRow
            ReportTable2.Rows.Clear()
            Dim dglist As New List(Of DataGridViewRow)

            If PagesGrid.SelectedRows.Count = 0 Then
                For Each dr As DataGridViewRow In PagesGrid.Rows
                    dglist.Add(dr)
                Next
            Else
                For Each dr As DataGridViewRow In PagesGrid.Rows
                    If dr.Selected Then dglist.Add(dr)
                Next
            End If

            For Each dr As DataGridViewRow In dglist
                dw = ReportTable2.NewRow

                ' The key column is taken from the cell named by LookupString(58040) without a
                ' DBNull check, so a null there is copied through unchanged.
                dw.Item(ResourceStrings.LookupString(16170)) = dr.Cells(ResourceStrings.LookupString(58040)).Value
                If dr.Cells(ResourceStrings.LookupString(34072)).Value Is DBNull.Value Then
                    dw.Item(ResourceStrings.LookupString(34072)) = ResourceStrings.LookupString(29325)
                Else
                    dw.Item(ResourceStrings.LookupString(34072)) = dr.Cells(ResourceStrings.LookupString(537170)).Value
                End If
                If dr.Cells(ResourceStrings.LookupString(136186)).Value Is DBNull.Value Then
                    dw.Item(ResourceStrings.LookupString(53167)) = ResourceStrings.LookupString(29325)
                Else
                    dw.Item(ResourceStrings.LookupString(53167)) = dr.Cells(ResourceStrings.LookupString(136186)).Value
                End If

                ReportTable2.Rows.Add(dw)
            Next dr

            tb = ReportTable2

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Fills SummaryTable2 with two plain copied values per chosen grid row. No placeholder
    ''' substitution is done.
    ''' </summary>
    Private Sub FillSummaryTable(ByRef tb As DataTable)
        Try
            If SummaryTable2 Is Nothing Then
                BuildNameTable()
            End If

            Dim dw As DataRow
            SummaryTable2.Rows.Clear()
            Dim dglist As New List(Of DataGridViewRow)

            If PagesGrid.SelectedRows.Count = 0 Then
                For Each dr As DataGridViewRow In PagesGrid.Rows
                    dglist.Add(dr)
                Next
            Else
                For Each dr As DataGridViewRow In PagesGrid.Rows
                    If dr.Selected Then dglist.Add(dr)
                Next
            End If

            For Each dr As DataGridViewRow In dglist
                dw = SummaryTable2.NewRow

                dw.Item(ResourceStrings.LookupString(16170)) = dr.Cells(ResourceStrings.LookupString(58040)).Value
                dw.Item(ResourceStrings.LookupString(16143)) = dr.Cells(ResourceStrings.LookupString(548273)).Value

                SummaryTable2.Rows.Add(dw)
            Next dr

            tb = SummaryTable2

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Has no Try block, unlike the methods above, so any exception raised while copying goes
    ''' straight to the caller.
    ''' </summary>
    Private Sub FillLinkTable(ByRef tb As DataTable, ByVal isNur1Mach As Boolean)
        If LinkTable Is Nothing Then
            BuildSourceTable()
        End If

        Dim dw As DataRow
        LinkTable.Rows.Clear()
        Dim dglist As New List(Of DataGridViewRow)

        If PagesGrid.SelectedRows.Count = 0 Then
            For Each dr As DataGridViewRow In PagesGrid.Rows
                dglist.Add(dr)
            Next
        Else
            For Each dr As DataGridViewRow In PagesGrid.Rows
                If dr.Selected Then dglist.Add(dr)
            Next
        End If

        For Each dr As DataGridViewRow In dglist
            dw = LinkTable.NewRow

            ' isNur1Mach only selects which grid column feeds the key column. All other columns
            ' are filled the same way in both cases.
            If isNur1Mach Then
                dw.Item(ResourceStrings.LookupString(16170)) = dr.Cells(ResourceStrings.LookupString(85685)).Value
            Else
                dw.Item(ResourceStrings.LookupString(16170)) = dr.Cells(ResourceStrings.LookupString(510696)).Value
            End If

            ' In this table, DBNull cells become an empty string rather than the placeholder used
            ' by the other fills.
            If dr.Cells(ResourceStrings.LookupString(84290)).Value Is DBNull.Value Then
                dw.Item(ResourceStrings.LookupString(510805)) = ""
            Else
                dw.Item(ResourceStrings.LookupString(510805)) = dr.Cells(ResourceStrings.LookupString(84290)).Value.ToString
            End If
            If dr.Cells(ResourceStrings.LookupString(53)).Value Is DBNull.Value Then
                dw.Item(ResourceStrings.LookupString(53)) = ""
            Else
                ' Stored text has every occurrence of LookupString(29612) replaced by
                ' LookupString(15598).
                dw.Item(ResourceStrings.LookupString(53)) = dr.Cells(ResourceStrings.LookupString(53)).Value.ToString.Replace(ResourceStrings.LookupString(29612), ResourceStrings.LookupString(15598))
            End If

            ' The cell is converted with CBool without a DBNull check, so a null value raises a
            ' cast exception. The result picks one of two fixed resource strings for the column.
            If CBool(dr.Cells(ResourceStrings.LookupString(587367)).Value) Then
                dw.Item(ResourceStrings.LookupString(16143)) = ResourceStrings.LookupString(49495)
            Else
                dw.Item(ResourceStrings.LookupString(16143)) = ResourceStrings.LookupString(49503)
            End If

            LinkTable.Rows.Add(dw)
        Next dr

        tb = LinkTable

    End Sub

    ''' <summary>
    ''' Copies four grid cells into four differently named InfoTable columns, with the placeholder
    ''' for each DBNull. There is no exception handler, so failures reach the caller.
    ''' </summary>
    Private Sub FillInfoTable(ByRef tb As DataTable)
        If InfoTable Is Nothing Then
            BuildPersonTable()
        End If

        Dim dw As DataRow
        InfoTable.Rows.Clear()
        Dim dglist As New List(Of DataGridViewRow)

        ' Uses the same row choice as the other fills: the whole grid when nothing is selected,
        ' otherwise the selected rows in grid order.
        If PagesGrid.SelectedRows.Count = 0 Then
            For Each dr As DataGridViewRow In PagesGrid.Rows
                dglist.Add(dr)
            Next
        Else
            For Each dr As DataGridViewRow In PagesGrid.Rows
                If dr.Selected Then dglist.Add(dr)
            Next
        End If
        For Each dr As DataGridViewRow In dglist
            dw = InfoTable.NewRow
            If dr.Cells(ResourceStrings.LookupString(80282)).Value Is DBNull.Value Then
                dw.Item(ResourceStrings.LookupString(13887)) = ResourceStrings.LookupString(29325)
            Else
                dw.Item(ResourceStrings.LookupString(13887)) = dr.Cells(ResourceStrings.LookupString(80282)).Value.ToString
            End If
            If dr.Cells(ResourceStrings.LookupString(59683)).Value Is DBNull.Value Then
                dw.Item(ResourceStrings.LookupString(529078)) = ResourceStrings.LookupString(29325)
            Else
                dw.Item(ResourceStrings.LookupString(529078)) = dr.Cells(ResourceStrings.LookupString(59683)).Value.ToString
            End If
            If dr.Cells(ResourceStrings.LookupString(166185)).Value Is DBNull.Value Then
                dw.Item(ResourceStrings.LookupString(50757)) = ResourceStrings.LookupString(29325)
            Else
                dw.Item(ResourceStrings.LookupString(50757)) = dr.Cells(ResourceStrings.LookupString(166185)).Value.ToString
            End If
            If dr.Cells(ResourceStrings.LookupString(16170)).Value Is DBNull.Value Then
                dw.Item(ResourceStrings.LookupString(529081)) = ResourceStrings.LookupString(29325)
            Else
                dw.Item(ResourceStrings.LookupString(529081)) = dr.Cells(ResourceStrings.LookupString(16170)).Value.ToString
            End If

            InfoTable.Rows.Add(dw)
        Next dr

        tb = InfoTable

    End Sub

    ''' <summary>
    ''' Fills NoteTable from the chosen grid rows. There is no exception handler, so failures reach
    ''' the caller.
    ''' </summary>
    Private Sub FillNoteTable(ByRef tb As DataTable)
        If NoteTable Is Nothing Then
            BuildStateTable()
        End If

        Dim dw As DataRow
        NoteTable.Rows.Clear()
        Dim dglist As New List(Of DataGridViewRow)

        If PagesGrid.SelectedRows.Count = 0 Then
            For Each dr As DataGridViewRow In PagesGrid.Rows
                dglist.Add(dr)
            Next
        Else
            For Each dr As DataGridViewRow In PagesGrid.Rows
                If dr.Selected Then dglist.Add(dr)
            Next
        End If
        For Each dr As DataGridViewRow In dglist
            dw = NoteTable.NewRow
            ' This cell has no DBNull check. DBNull.ToString yields an empty string, so a null
            ' here is stored as "" rather than the placeholder.
            dw.Item(ResourceStrings.LookupString(529107)) = dr.Cells(ResourceStrings.LookupString(587374)).Value.ToString
            If dr.Cells(ResourceStrings.LookupString(144265)).Value Is DBNull.Value Then
                dw.Item(ResourceStrings.LookupString(529113)) = ResourceStrings.LookupString(29325)
            Else
                ' Applies the same text replacement as FillLinkTable before storing the value.
                dw.Item(ResourceStrings.LookupString(529113)) = dr.Cells(ResourceStrings.LookupString(144265)).Value.ToString.Replace(ResourceStrings.LookupString(29612), ResourceStrings.LookupString(15598))
            End If
            If dr.Cells(ResourceStrings.LookupString(16143)).Value Is DBNull.Value Then
                dw.Item(ResourceStrings.LookupString(16143)) = ResourceStrings.LookupString(29325)
            Else
                dw.Item(ResourceStrings.LookupString(16143)) = dr.Cells(ResourceStrings.LookupString(16143)).Value.ToString
            End If

            NoteTable.Rows.Add(dw)
        Next dr

        ' As in the other fills, the caller gets the shared form table, which the next call to
        ' this method clears.
        tb = NoteTable

    End Sub

#End Region

End Class
