''' <summary>
''' The password dialog of "Lösungen freigeben": Input holds the typed text after OK and Nothing
''' after Abbrechen, which tells the caller not to check a password.
''' </summary>
Public Class frmPasswortTests

    <Theory>
    <InlineData("btnOK", "mxjk5e146")>
    <InlineData("btnCancel", Nothing)>
    Public Sub Input_IsTheTypedTextOnOkOnly(schaltflaeche As String, erwartet As String)
        Using frm As New frmPasswort
            frm.Show()
            frm.Controls("TextBox1").Text = "mxjk5e146"

            CType(frm.Controls(schaltflaeche), Button).PerformClick()

            Assert.Equal(erwartet, frm.Input)
        End Using
    End Sub

End Class
