' The form builds and checks grouped rows in a C1FlexGrid. AddNodeRow first saves a new database
' record through DBDaten, then appends a three-row block: a level-0 node, a plain child row and a
' level-1 node, each carrying a Clkeys object in UserData. RemoveNewRows and
' ValidateGroupSelection both walk downward from a given row through consecutive rows whose
' Punktkey is negative, treating that run as the rows that belong to it. ValidateGroupSelection
' compares the column 7 texts of that run with a list taken from cached tables or database
' queries, chosen by which dictionary holds the key.
Imports C1.Win.C1FlexGrid
Imports lorreVel

Partial Public Class InspectionLogForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fügt einen neuen Baustellenpunkt mit seinen Unterzeilen in das Raster ein
    ''' </summary>
    Private Sub AddNodeRow(ByVal sender As Object, ByVal e As EventArgs) Handles FirstButton.Click
        ' The record is saved before any grid row is built. The new rows are then numbered after
        ' the last existing level-0 node, styled and merged, and the selection moves to the new
        ' block so the inline editor opens on it.
        Try
            Dim dbf As New DBDaten(AppGlobals.FDB)
            Dim rowadd As Row
            ' The edit check runs only when the grid has data rows and the cursor is below row 1.
            ' If TryBeginEdit returns True, a message is shown and the method returns before
            ' anything is saved or added.
            If DataGrid.Rows.Count > 1 Then
                If DataGrid.Row > 1 Then
                    If TryBeginEdit(DataGrid.Row, True) Then
                        MsgBox(ResourceStrings.LookupString(57423), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                        Exit Sub
                    End If
                End If
            End If
            dbf.HoleDaten(ResourceStrings.LookupString(57841), True, False)
            Dim row As DataRow = dbf.Tabelle.NewRow
            row(ResourceStrings.LookupString(57792)) = PrintId
            dbf.Tabelle.Rows.Add(row)
            dbf.Speichern("", Nothing)
            rowadd = DataGrid.Rows.Add
            rowadd.Item(2) = ""

            ' The scan runs backward over existing rows to find the last level-0 node, identified
            ' by Punktkey > 0, MitGefInhalt False and Koordspalte True. The freshly added row has
            ' no UserData, so it is skipped. Its column 0 text, converted by CInt, becomes i. For
            ' example, a value of 3 makes the new row's number 4. If no row matches, i stays 0 and
            ' the new row gets 1.
            Dim i As Integer = 0
            Dim bg As Boolean = False
            Dim iu As Integer = -1
            For iz As Integer = DataGrid.Rows.Count - 1 To 1 Step -1
                If DataGrid.Rows(iz).UserData IsNot Nothing Then
                    If CType(DataGrid.Rows(iz).UserData, Clkeys).Punktkey > 0 _
                            And Not CType(DataGrid.Rows(iz).UserData, Clkeys).MitGefInhalt _
                            And CType(DataGrid.Rows(iz).UserData, Clkeys).Koordspalte Then
                        bg = True
                        iu = iz
                        i = CInt(DataGrid.Rows(iz).Item(0).ToString)
                    End If
                End If
                If bg Then Exit For
            Next
            ' This expands the found node and the row two below it, which is the level-1 node in
            ' the three-row pattern this method creates. That row must exist at iu + 2.
            If iu > -1 Then
                DataGrid.Rows(iu).Node.Expanded = True
                DataGrid.Rows(iu + 2).Node.Expanded = True
            End If
            rowadd.Item(0) = (i + 1).ToString & ResourceStrings.LookupString(22237)
            rowadd.Item(1) = ResourceStrings.LookupString(57653)
            rowadd.Item(2) = ResourceStrings.LookupString(57643)
            ' The merge spans column 2 through the last column, so the text in column 2 fills the
            ' rest of the row.
            Dim range As CellRange = DataGrid.GetCellRange(rowadd.Index, 2, rowadd.Index, DataGrid.Cols.Count - 1)
            Me.DataGrid.MergedRanges.Add(range)
            Me.DataGrid.SetCellStyle(rowadd.Index, 6, Me.DataGrid.Styles(ResourceStrings.LookupString(65270)))
            Me.DataGrid.SetCellStyle(rowadd.Index, 5, Me.DataGrid.Styles(ResourceStrings.LookupString(65165)))
            Me.DataGrid.SetCellStyle(rowadd.Index, 1, Me.DataGrid.Styles(ResourceStrings.LookupString(65270)))
            Me.DataGrid.SetCellStyle(rowadd.Index, 2, Me.DataGrid.Styles(ResourceStrings.LookupString(65270)))
            Me.DataGrid.SetCellStyle(rowadd.Index, 7, Me.DataGrid.Styles(ResourceStrings.LookupString(65270)))

            range = DataGrid.GetCellRange(rowadd.Index, 2, rowadd.Index, DataGrid.Cols.Count - 1)
            Me.DataGrid.MergedRanges.Add(range)
            range.Style = Me.DataGrid.Styles(ResourceStrings.LookupString(65270))
            ' These flags are exactly the ones the backward scan above tests, so the next call
            ' numbers its block after this row.
            Dim ckey As New Clkeys
            ckey.MitGefInhalt = False
            ckey.Masskey = -1
            ckey.Koordspalte = True
            ckey.Punktkey = CInt(dbf.Tabelle.Rows(0).Item(ResourceStrings.LookupString(57718)).ToString)
            CType(rowadd, RowCol).UserData = ckey
            rowadd.IsNode = True
            rowadd.Node.Level = 0

            ' The second row is a non-node child. Its Punktkey comes from the new DataRow, and
            ' columns 3 and 4 are filled from that row's fields.
            rowadd = DataGrid.Rows.Add

            Dim ckey1 As New Clkeys
            rowadd.IsNode = False
            CType(rowadd, RowCol).UserData = ckey1
            CType(CType(rowadd, RowCol).UserData, Clkeys).MitGefInhalt = False
            CType(CType(rowadd, RowCol).UserData, Clkeys).Punktkey = CInt(row(ResourceStrings.LookupString(65169)).ToString)
            CType(CType(rowadd, RowCol).UserData, Clkeys).Koordspalte = False
            CType(CType(rowadd, RowCol).UserData, Clkeys).Masskey = -1
            If Not row(ResourceStrings.LookupString(65249)) Is Nothing Then
                rowadd.Item(3) = row(ResourceStrings.LookupString(65249))
            Else
                rowadd.Item(3) = ""
            End If
            If Not row(ResourceStrings.LookupString(65258)) Is Nothing Then
                rowadd.Item(4) = row(ResourceStrings.LookupString(65258))
            Else
                rowadd.Item(4) = ""
            End If
            Me.DataGrid.SetCellStyle(rowadd.Index, 2, Me.DataGrid.Styles(ResourceStrings.LookupString(65244)))
            Me.DataGrid.SetCellStyle(rowadd.Index, 0, Me.DataGrid.Styles(ResourceStrings.LookupString(65158)))
            Me.DataGrid.SetCellStyle(rowadd.Index, 1, Me.DataGrid.Styles(ResourceStrings.LookupString(65244)))
            Me.DataGrid.SetCellStyle(rowadd.Index, 3, Me.DataGrid.Styles(ResourceStrings.LookupString(65270)))
            Me.DataGrid.SetCellStyle(rowadd.Index, 4, Me.DataGrid.Styles(ResourceStrings.LookupString(65244)))
            ' Columns 4 through the last column are merged into one styled cell on the child row.
            range = DataGrid.GetCellRange(rowadd.Index, 4, rowadd.Index, DataGrid.Cols.Count - 1)
            Me.DataGrid.MergedRanges.Add(range)
            range.Style = Me.DataGrid.Styles(ResourceStrings.LookupString(65270))

            DataGrid.Update()
            DataGrid.Refresh()
            ' The third row becomes a level-1 node with MitGefInhalt True, a Masskey of -1, a
            ' fixed text in column 6 and 0 in column 5. Columns 6 through the last are merged.
            rowadd = DataGrid.Rows.Add
            Me.DataGrid.SetCellStyle(rowadd.Index, 5, Me.DataGrid.Styles(ResourceStrings.LookupString(65165)))
            Me.DataGrid.SetCellStyle(rowadd.Index, 6, Me.DataGrid.Styles(ResourceStrings.LookupString(65228)))
            Me.DataGrid.SetCellStyle(rowadd.Index, 0, Me.DataGrid.Styles(ResourceStrings.LookupString(65158)))
            Me.DataGrid.SetCellStyle(rowadd.Index, 1, Me.DataGrid.Styles(ResourceStrings.LookupString(65158)))
            Me.DataGrid.SetCellStyle(rowadd.Index, 2, Me.DataGrid.Styles(ResourceStrings.LookupString(65158)))
            Me.DataGrid.SetCellStyle(rowadd.Index, 3, Me.DataGrid.Styles(ResourceStrings.LookupString(65244)))
            Me.DataGrid.SetCellStyle(rowadd.Index, 4, Me.DataGrid.Styles(ResourceStrings.LookupString(65244)))
            range = DataGrid.GetCellRange(rowadd.Index, 6, rowadd.Index, DataGrid.Cols.Count - 1)
            Me.DataGrid.MergedRanges.Add(range)
            range.Style = Me.DataGrid.Styles(ResourceStrings.LookupString(65228))
            ckey = New Clkeys
            CType(rowadd, RowCol).UserData = ckey
            CType(CType(rowadd, RowCol).UserData, Clkeys).MitGefInhalt = True
            CType(CType(rowadd, RowCol).UserData, Clkeys).Punktkey = CInt(row(ResourceStrings.LookupString(65169)).ToString)
            CType(CType(rowadd, RowCol).UserData, Clkeys).Masskey = -1
            rowadd(6) = ResourceStrings.LookupString(57723)
            rowadd.IsNode = True
            rowadd.Node.Level = 1
            rowadd(5) = 0
            DataGrid.Update()
            DataGrid.Refresh()

            ' The new row is the third of the block, so subtracting 2 puts the cursor on the
            ' block's level-0 node, column 1. The inline editor is then opened.
            DataGrid.Row = rowadd.Index - 2
            DataGrid.ColSel = 1
            DataGrid.Col = 1
            FourthButton.Enabled = True
            SecondButton.Enabled = True
            ShowInlineEditor(-1, True)
            If DataGrid.Rows.Count > 1 Then
                ReportButton.Enabled = True
            Else
                ReportButton.Enabled = False
            End If
        Catch ex As Exception
            ' Exceptions go to clsJvErr.jvErr. Anything done before the failure stays in place,
            ' including the saved record and any rows already added.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Entfernt die Zeilen direkt unterhalb der Zeile "e", deren Punktschlüssel negativ ist
    ''' </summary>
    Private Sub RemoveNewRows(ByVal e As Row)
        ' Indices are collected first and then removed from highest to lowest, so each pending
        ' index still points at the right row. For example, with e at 4, rows 5 and 6 negative and
        ' row 7 positive, the list is {5, 6} and row 6 is removed before row 5. A row in the run
        ' without UserData raises an exception before any removal happens.
        Try
            Dim k As Integer = e.Index
            Dim hfj As Integer = CType(e.UserData, Clkeys).Punktkey
            Dim uiz As New List(Of Integer)
            For j As Integer = k + 1 To DataGrid.Rows.Count - 1
                If CType(DataGrid.Rows(j).UserData, Clkeys).Punktkey < 0 Then
                    uiz.Add(j)
                Else
                    Exit For
                End If
            Next
            If uiz.Count > 0 Then
                For j As Integer = uiz.Count - 1 To 0 Step -1
                    DataGrid.Rows.Remove(uiz(j))
                Next
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

#Region "Datenverarbeitung"

    ''' <summary>
    ''' The result is True when the two lists differ in either direction. Only membership is
    ''' compared, so order and repeat counts do not matter.
    ''' </summary>
    Private Function ValidateGroupSelection(ByVal akOffset As String) As Boolean
        Try
            Dim dbp As New DBDaten(AppGlobals.SecondaryConnection)
            Dim dbm As New DBDaten(AppGlobals.FDB)
            Dim lstMaßnahmen As New List(Of String)
            Dim lstMaßnahmen1 As New List(Of String)
            ' The result starts as False, and only the final comparison sets it to True. An
            ' exception caught below therefore returns False.
            ValidateGroupSelection = False
            Dim rowA() As DataRow
            Dim i As Integer
            ' The source list depends on where akOffset is found. In ItemIds, the id picks
            ' LocalRecords when below 100000 and RemoteRecords otherwise. In ItemNames, the stored
            ' string is split and its third part is used the same way. In neither, LocalRecords is
            ' filtered with -1.
            If ItemIds.Keys.Contains(akOffset) Then
                i = ItemIds(akOffset)
                If i < 100000 Then
                    rowA = LocalRecords.Tabelle.Select(ResourceStrings.LookupString(59116) & i.ToString, ResourceStrings.LookupString(59097))
                    For j As Integer = 0 To rowA.Count - 1
                        lstMaßnahmen.Add(rowA(j).Item(ResourceStrings.LookupString(11740)).ToString)
                    Next
                Else
                    rowA = RemoteRecords.Tabelle.Select(ResourceStrings.LookupString(59080) & i.ToString, ResourceStrings.LookupString(58941))
                    For j As Integer = 0 To rowA.Count - 1
                        lstMaßnahmen.Add(rowA(j).Item(ResourceStrings.LookupString(58912)).ToString)
                    Next
                End If
            ElseIf ItemNames.Keys.Contains(akOffset) Then
                Dim s As String = ItemNames(akOffset)
                ' The split string must have at least three parts, and four in the branch that
                ' uses st(3).
                Dim st() As String = Split(s, ResourceStrings.LookupString(22790))
                i = CInt(st(2))
                If i < 100000 Then
                    Dim sql As String = ResourceStrings.LookupString(58900) & CStr(SigeplanID) & ResourceStrings.LookupString(58985) & st(0) & ResourceStrings.LookupString(58971) & st(1) & ResourceStrings.LookupString(58957) & st(2) & ResourceStrings.LookupString(59327)
                    dbm.HoleDaten(sql, True, False)
                    For Each dr As DataRow In dbm.Tabelle.Rows
                        ' Each row from the first query drives a second query, and the first
                        ' column of its first row becomes a list entry. That query must return at
                        ' least one row.
                        dbp.HoleDaten(ResourceStrings.LookupString(59285) & dr(0).ToString, True, False)
                        Dim name As String = CStr(dbp.Tabelle.Rows(0)(0))
                        lstMaßnahmen.Add(name)
                    Next
                Else
                    rowA = DetailRecords.Tabelle.Select(ResourceStrings.LookupString(59080) & i.ToString, ResourceStrings.LookupString(58941))
                    For j As Integer = 0 To rowA.Count - 1
                        ' A DetailRecords row is added only when the query built from st(3) and
                        ' that row's field returns any rows.
                        Dim dbd As New DBDaten(AppGlobals.FDB)
                        Dim sql As String = ResourceStrings.LookupString(59362) & st(3) & ResourceStrings.LookupString(59337) & rowA(j).Item(ResourceStrings.LookupString(59192)).ToString
                        dbd.HoleDaten(sql, True, False)
                        If dbd.AnzahlZeilen <> 0 Then
                            lstMaßnahmen.Add(rowA(j).Item(ResourceStrings.LookupString(58912)).ToString)
                        End If
                    Next
                End If
            Else
                i = -1
                rowA = LocalRecords.Tabelle.Select(ResourceStrings.LookupString(59116) & i.ToString, ResourceStrings.LookupString(59097))
                For j As Integer = 0 To rowA.Count - 1
                    lstMaßnahmen.Add(rowA(j).Item(ResourceStrings.LookupString(11740)).ToString)
                Next
            End If

            ' The run starts just below the current grid row and ends at the first row whose
            ' Punktkey is not negative or that has no UserData. Column 7 texts of the run form the
            ' second list.
            For j As Integer = DataGrid.Row + 1 To DataGrid.Rows.Count - 1
                Dim bx As Boolean = False
                If DataGrid.Rows(j).UserData IsNot Nothing Then
                    If CType(DataGrid.Rows(j).UserData, Clkeys).Punktkey < 0 Then
                        bx = True
                    End If
                End If
                If bx Then
                    lstMaßnahmen1.Add(DataGrid.Rows(j)(7).ToString)
                Else
                    Exit For
                End If
            Next
            ' Both directions are checked. For example, {A, B} against {A} gives True on the
            ' second pass, while {A, A} against {A} gives False.
            For Each s As String In lstMaßnahmen1
                If Not lstMaßnahmen.Contains(s) Then
                    ValidateGroupSelection = True
                    Exit For
                End If
            Next
            If Not ValidateGroupSelection Then
                For Each s As String In lstMaßnahmen
                    If Not lstMaßnahmen1.Contains(s) Then
                        ValidateGroupSelection = True
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

#End Region

End Class
