''' <summary>
''' Orders DataGridView rows by the date in one column for a custom grid sort. The constructor fixes
''' the sort direction and column index, and Compare parses both cells, treating near-empty cells as
''' the earliest date and always placing unparseable cells first, whatever the direction.
''' </summary>
Public Class clsDatumsVergInGrid

    Implements System.Collections.IComparer

    Private nSortOrder As SortOrder
    Private nSpalte As Integer

    Sub New(sort_order As SortOrder, spalte As Integer)
        nSortOrder = sort_order
        nSpalte = spalte
    End Sub

    Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

        'Convert the Objects into DataGridViewRows
        Try
            Dim row1 As DataGridViewRow = CType(x, DataGridViewRow)
            Dim row2 As DataGridViewRow = CType(y, DataGridViewRow)
            Debug.Print(row1.Index & ResourceStrings.LookupString(34511) & row2.Index)
            Dim datag1 As Date
            Dim datag2 As Date
            Dim bad1 As Boolean = False
            Dim typ2 As Type = row2.Cells(nSpalte).Value.GetType
            Dim typ1 As Type = row1.Cells(nSpalte).Value.GetType
            If row1.Cells(nSpalte).Value.ToString.Length < 2 Then
                ' Cells shorter than two characters become Nothing, which for Date is
                ' Date.MinValue, so they sort as the earliest date.
                datag1 = Nothing
            Else
                Try
                    datag1 = CDate(row1.Cells(nSpalte).Value.ToString)
                Catch ex As Exception
                    bad1 = True
                End Try
            End If
            If row2.Cells(nSpalte).Value.ToString.Length < 2 Then
                datag2 = Nothing
            Else
                Try
                    datag2 = CDate(row2.Cells(nSpalte).Value.ToString)
                Catch ex As Exception
                    ' If the second cell fails to parse, this returns 0 when both failed and
                    ' otherwise 1, so the unparseable row sorts first and the sort order is not
                    ' applied.
                    Return If(bad1, 0, 1)
                End Try
            End If
            ' Only the first cell failed to parse, so its row sorts first.
            If bad1 Then Return -1

            If nSortOrder = SortOrder.Ascending Then
                Return datag1.CompareTo(datag2)
            Else
                ' Negating the comparison reverses the order for descending sorts.
                Return -1 * datag1.CompareTo(datag2)
            End If
        Catch ex As Exception
            ' On any error, such as a null cell value, this logs the error and then falls through
            ' to Integer's default of 0, so the two rows compare as equal.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function
End Class
