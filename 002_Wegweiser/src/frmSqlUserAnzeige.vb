''' <summary>
''' The program users of the SQL sign-in database (tblUsers), opened from frmMain's menu
''' (ShowSqlUsers). Without the sign-in database the window says so.
''' </summary>
Public Class frmSqlUserAnzeige

    Private Sub frmSqlUserAnzeige_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.vzk
        Me.CenterToParent()
        Try
            If AppGlobals.DataConnection Is Nothing OrElse Not AppGlobals.DataConnection.IstVerbunden Then
                lblStatus.Text = "Nicht mit der Anmeldedatenbank verbunden"
                Exit Sub
            End If
            Dim users As New lorreVel.DBDaten(AppGlobals.DataConnection)
            users.HoleDaten("SELECT * FROM tblUsers", True, False)
            dgvUser.DataSource = users.Tabelle
            If dgvUser.Columns.Contains("pwwild") Then dgvUser.Columns("pwwild").Visible = False
            lblStatus.Text = users.Tabelle.Rows.Count & " Benutzer"
        Catch ex As Exception
            lblStatus.Text = "Die Benutzer konnten nicht gelesen werden."
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "nein")
        End Try
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
