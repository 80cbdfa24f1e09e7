' Helpers that write the form's grid data to an Excel worksheet. They set border weights on chosen
' edges of a range, sort grid rows into group-start, subgroup, item and total row lists, and merge
' one column between successive listed rows. A fourth helper loads one block's database rows as
' strings. Grid row indexes are shifted by 9 to give sheet rows. In the Excel helpers, errors are
' reported through clsJvErr and the method returns.
Imports C1.Win.C1FlexGrid
Imports lorreVel
Imports lorreVel.ModulSprache
Partial Public Class frmUnterlage
    Inherits Form

    ''' <summary>
    ''' Each of the four lookup strings found in sides sets the weight of its own edge on the same
    ''' range, so one call can set several edges. If sides matches none of them, the borders are
    ''' left unchanged.
    ''' </summary>
    Private Sub ApplyCellBorders(ByVal rangeAddress As String, ByVal sides As String, ByVal weight As Microsoft.Office.Interop.Excel.XlBorderWeight)
        Try

            With ExcelSheet

                If sides.Contains(ResourceStrings.LookupString(361136)) = True Then .Range(rangeAddress).Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft).Weight = weight

                If sides.Contains(ResourceStrings.LookupString(361144)) = True Then .Range(rangeAddress).Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight).Weight = weight

                If sides.Contains(ResourceStrings.LookupString(361150)) = True Then .Range(rangeAddress).Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop).Weight = weight

                If sides.Contains(ResourceStrings.LookupString(331798)) = True Then .Range(rangeAddress).Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).Weight = weight

            End With

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' Each level adds sheet row rowIndex + 9 to its list and then recurses one level down.
    ''' Example: a group-start type at rowIndex 3 adds 12 to all four lists, while a total type adds
    ''' 12 only to TotalRows. The 471202 case and unmatched types add nothing.
    ''' </summary>
    Private Sub CollectRowGroups(ByVal rowType As String, ByVal rowIndex As Integer)

        Try

            Select Case rowType
                Case ResourceStrings.LookupString(471225)

                    GroupStartRows.Add(9 + rowIndex)
                    CollectRowGroups(ResourceStrings.LookupString(478520), rowIndex)
                Case ResourceStrings.LookupString(478520)

                    SubGroupRows.Add(9 + rowIndex)
                    CollectRowGroups(ResourceStrings.LookupString(478509), rowIndex)
                Case ResourceStrings.LookupString(478509)

                    ItemRows.Add(9 + rowIndex)
                    CollectRowGroups(ResourceStrings.LookupString(9679), rowIndex)
                Case ResourceStrings.LookupString(9679)

                    TotalRows.Add(9 + rowIndex)
                Case ResourceStrings.LookupString(471202)

            End Select

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Exit Sub
        End Try
    End Sub


    Private Sub MergeGroupCells(ByVal rows As Generic.List(Of Integer), ByVal column As String)

        ' index lives outside the loop because the final merge reuses it. After the loop it equals
        ' rows.Count - 1, the last entry, and it stays 0 when the list has one entry.
        Dim index As Integer
        Try


            ' dieses if wird benötigt, wenn in einem blattIndex zwei akkordeon untereinaner auftreten, in denen keine daten sind
            If rows.Count > 1 Then
                For index = 0 To rows.Count - 2
                    ' Merges from each listed row down to the row above the next entry, so rows 9
                    ' and 12 give 9 to 11. This relies on the list being ascending.
                    ExcelSheet.Range(column & rows(index) & ResourceStrings.LookupString(44738) & column & rows(index + 1) - 1).Merge()

                Next

            End If

            ' wenn in einem akkordeon keine daten sind, muss dem bereich das merge anders sein, als wenn nur eine zeile markiert wurde.
            If rows.Contains(dgvUnterlagen.RowCount - 1 + 9) = False Then ExcelSheet.Range(column & rows(index) & ResourceStrings.LookupString(44738) & column & dgvUnterlagen.RowCount - 1 + 9).Merge()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Exit Sub
        End Try
    End Sub


    Private Sub LoadDatabaseRows(ByVal blockNumber As Integer, ByRef rows As Generic.List(Of String))

        ' The list is passed ByRef and emptied first, so the caller's earlier contents are
        ' discarded.
        rows.Clear()

        ' Doubling single quotes keeps the project name intact inside the SQL string literal.
        Dim sql As String = ResourceStrings.LookupString(471209) + Replace(ProjectName, "'", "''") + ResourceStrings.LookupString(471566) + CStr(blockNumber) + ResourceStrings.LookupString(22790)

        Dim db As DBDaten = New DBDaten(AppGlobals.FDB)

        Dim loaded As Boolean = db.HoleDaten(sql, True, False)
        If db.Tabelle.Rows.Count > 0 Then
            For syanz As Integer = 0 To db.Tabelle.Rows.Count - 1
                ' Each result row becomes one string made of its first and second column values
                ' joined with no separator.
                rows.Add(db.Tabelle.Rows(syanz)(0).ToString & db.Tabelle.Rows(syanz)(1).ToString)
            Next
        End If

    End Sub


End Class
