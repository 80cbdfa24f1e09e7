''' <summary>
''' Row comparer for a grid's Sort (frmInfo): compares the cells of one column as the given type
''' (text, number or date), ascending or descending; empty cells sort first.
''' </summary>
Public Class clsCompareItems

    Implements System.Collections.IComparer

    Private nSortOrder As SortOrder
    Private nSpalte As Integer
    Private nTyp As Type

    Sub New(sort_order As SortOrder, spalte As Integer, typ As Type)
        nSortOrder = sort_order
        nSpalte = spalte
        nTyp = typ
    End Sub

    Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim wert1 As Object = CType(x, DataGridViewRow).Cells(nSpalte).Value
        Dim wert2 As Object = CType(y, DataGridViewRow).Cells(nSpalte).Value
        Dim text1 As String = If(wert1 Is Nothing OrElse wert1 Is DBNull.Value, "", wert1.ToString)
        Dim text2 As String = If(wert2 Is Nothing OrElse wert2 Is DBNull.Value, "", wert2.ToString)
        Dim ergebnis As Integer
        If text1 = "" OrElse text2 = "" Then
            ergebnis = (text1 <> "").CompareTo(text2 <> "")
        ElseIf nTyp Is GetType(Date) AndAlso IsDate(text1) AndAlso IsDate(text2) Then
            ergebnis = CDate(text1).CompareTo(CDate(text2))
        ElseIf nTyp IsNot GetType(String) AndAlso IsNumeric(text1) AndAlso IsNumeric(text2) Then
            ergebnis = CDbl(text1).CompareTo(CDbl(text2))
        Else
            ergebnis = String.Compare(text1, text2, StringComparison.CurrentCultureIgnoreCase)
        End If
        If nSortOrder = SortOrder.Descending Then ergebnis = -ergebnis
        Return ergebnis
    End Function

End Class
