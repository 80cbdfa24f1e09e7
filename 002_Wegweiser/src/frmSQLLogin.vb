''' <summary>
''' Sign-in of a program user at the SQL sign-in database (AppGlobals.DataConnection): name and
''' password are checked against tblUsers; on success JVDB.gSQLAktUserID and gSQLAktName hold the
''' user and the dialog ends with OK. Callers: frmMain (EnsureSqlLogin, database choice),
''' DatabaseMaintenance.DatabaseSelection, frmSqlServerAuswahl after a database change.
''' </summary>
Public Class frmSQLLogin

    Private Sub frmSQLLogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.vzk
        If AppGlobals.DataConnection Is Nothing OrElse Not AppGlobals.DataConnection.IstVerbunden Then
            lblStatus.Text = "Nicht mit der Anmeldedatenbank verbunden"
        Else
            lblStatus.Text = "Anmeldung an " & lorreVel.SQLWerte.exCfgSqlInstServername
        End If
        Me.CenterToParent()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim userId As Integer = CheckUser(txtName.Text, txtPasswort.Text)
        If userId < 0 Then
            MsgBox("Benutzername oder Passwort ist falsch.", MsgBoxStyle.Information, Me.Text)
            txtPasswort.SelectAll()
            txtPasswort.Focus()
            Exit Sub
        End If
        lorreVel.JVDB.gSQLAktUserID = userId
        lorreVel.JVDB.gSQLAktName = txtName.Text
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The id of the user with this name whose stored (encrypted) password is the typed one; -1 when
    ''' there is none or the sign-in database cannot be reached.
    ''' </summary>
    Friend Shared Function CheckUser(ByVal userName As String, ByVal password As String) As Integer
        If userName.Trim = "" Then Return -1
        Try
            If AppGlobals.DataConnection Is Nothing OrElse Not AppGlobals.DataConnection.IstVerbunden Then Return -1
            Using cmd As Data.Common.DbCommand = AppGlobals.DataConnection.Verbindung.CreateCommand()
                cmd.CommandText = "SELECT ID, pwwild FROM tblUsers WHERE name = @name"
                Dim p As Data.Common.DbParameter = cmd.CreateParameter()
                p.ParameterName = "@name"
                p.Value = userName.Trim
                cmd.Parameters.Add(p)
                Using rd As Data.Common.DbDataReader = cmd.ExecuteReader()
                    While rd.Read()
                        Dim stored As String = If(rd.IsDBNull(1), "", rd.GetValue(1).ToString)
                        If clsVerschl.TextEntschluesseln(stored) = password Then Return CInt(rd.GetValue(0))
                    End While
                End Using
            End Using
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "nein")
        End Try
        Return -1
    End Function

End Class
