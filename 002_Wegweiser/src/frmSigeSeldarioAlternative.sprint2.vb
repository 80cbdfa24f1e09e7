Imports lorreVel

''' <summary>
''' Sprint 2: the click handler of a trade row's first checkbox, written from its caller
''' (CreateActivityRow) and the new-trade code, where that box is named "chkzGewOhne" and the
''' trade's number and is ticked exactly when the trade's GanzAnders is set to 1.
''' </summary>
Partial Class frmSigeSeldarioAlternative

    Private Const FirstCheckPrefix As String = "chkzGewOhne"

    ''' <summary>
    ''' Stores the box's state as the trade's GanzAnders; a changed trade reloads the whole plan
    ''' (bGanzAnders), as the other trade changes do.
    ''' </summary>
    Private Sub OnFirstCheckClicked(sender As Object, e As EventArgs)
        Try
            Dim chk As CheckBox = CType(sender, CheckBox)
            Dim nummer As Integer
            If chk.Name.StartsWith(FirstCheckPrefix) AndAlso Integer.TryParse(chk.Name.Substring(FirstCheckPrefix.Length), nummer) Then
                StammdatenZugriff.Befehl("UPDATE GaebGewerke SET GanzAnders = @p0 WHERE Nummer = @p1", If(chk.Checked, 1, 0), nummer)
                bGanzAnders = True
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Class
