Imports lorreVel

' Fills the category box that Gefahrenquelle reads: each item's Value is the catalogue ID.
Partial Public Class frmSiGeAlternativTeil2

    Private Sub FillCategoryBox()
        Dim dt As DBDaten
        Try
            CategoryBox.Items.Clear()
            dt = New DBDaten(AppGlobals.SecondaryConnection)
            dt.HoleDaten(ResourceStrings.LookupString(196606), False, False)
            For Each ro As DataRow In dt.Tabelle.Rows
                CategoryBox.Items.Add(New AppGlobals.ComboItem(ro.Item(ResourceStrings.LookupString(196552)), ro.Item(ResourceStrings.LookupString(196403)).ToString))
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Class
