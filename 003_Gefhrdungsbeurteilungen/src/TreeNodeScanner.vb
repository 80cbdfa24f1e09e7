''' <summary>
''' Checks a tree node's direct children, taking each Tag as a row number. It returns False when any
''' row has type Maßnahme, or after reporting an error; otherwise it returns True.
''' </summary>
Friend Class TreeNodeScanner
    Inherits GefBUZeile

    Friend Shared Function AllNodesValid(ByVal Zeile As System.Windows.Forms.TreeNode) As Boolean
        Try
            For Each tn As TreeNode In Zeile.Nodes
                _ZeileNr = CType(tn.Tag, Integer)
                If Integer.Parse(_DatenZeile(StringTable.aya(5598)).ToString) = ZeilenTyp.Maßnahme Then Return False
            Next
            Return True
        Catch ex As Exception
            Basisklassen.Globales.Fehlermeldung(ex, My.Resources.FehlerGefZeileLöschen, My.Resources.Mehrfach)
        End Try

    End Function

End Class
