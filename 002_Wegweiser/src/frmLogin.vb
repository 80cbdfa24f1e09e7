''' <summary>
''' Password dialog of a company database (AppGlobals.CheckLoginRequired, ShowPasswordDialog,
''' PromptForPassword). Bneu False: the database has a password and the typed one must match it;
''' Bneu True: a new password is set, the caller reads Passwort after OK.
''' </summary>
Public Class frmLogin

    ''' <summary>The database the password belongs to (shown in the title line).</summary>
    Public DBName As String = ""
    ''' <summary>True: a new password is entered; False: the existing password is asked for.</summary>
    Public Bneu As Boolean = False
    ''' <summary>The password typed, read by the caller after OK.</summary>
    Public Passwort As String = ""

    Private Sub frmLogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.vzk
        If DBName <> "" Then lblDBName.Text = DBName
        Me.CenterToParent()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If Not Bneu AndAlso Not PasswordMatches(tePasswort.Text) Then
            MsgBox("Das Passwort ist falsch.", MsgBoxStyle.Information, Me.Text)
            tePasswort.SelectAll()
            tePasswort.Focus()
            Exit Sub
        End If
        Passwort = tePasswort.Text
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Passwort = ""
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The typed password against the one stored (encrypted) in the company database's user row,
    ''' read the way AppGlobals.ShowPasswordDialog reads it.
    ''' </summary>
    Private Function PasswordMatches(ByVal typed As String) As Boolean
        Try
            If AppGlobals.FDB Is Nothing OrElse Not AppGlobals.FDB.IstVerbunden Then Return False
            Dim dt As New lorreVel.DBDaten(AppGlobals.FDB)
            dt.HoleDaten("SELECT  * FROM Benutzer", True, False)
            If dt.Tabelle.Rows.Count = 0 Then Return False
            Dim stored As Object = dt.Tabelle.Rows(0)(ResourceStrings.LookupString(292414))
            If stored Is DBNull.Value Then Return False
            Return clsVerschl.TextEntschluesseln(stored.ToString) = typed
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "nein")
            Return False
        End Try
    End Function

End Class
