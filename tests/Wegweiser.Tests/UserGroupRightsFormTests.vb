Imports Wegweiser

''' <summary>The rights window as the user group window opens it for its group.</summary>
Public Class UserGroupRightsFormTests

    <Fact>
    Public Sub The_groups_rights_show_and_OK_writes_the_changed_ones_with_parameters()
        Dim fdb = AppGlobals.FDB, rechte = dbVbRights
        Using db As New RecordingDatabase("CREATE TABLE tblDBs (idDB INTEGER, dbName TEXT)", "INSERT INTO tblDBs VALUES (1, 'Firma')",
                                          "CREATE TABLE tblRechte (idRight INTEGER PRIMARY KEY, idDB INTEGER, idUsr INTEGER, idGrp INTEGER, frmName TEXT, recht INTEGER)",
                                          "INSERT INTO tblRechte (idDB, idGrp, frmName, recht) VALUES (1, 3, 'sgpMitarbeiter', 1)"),
              closer As New ModalCloser
            AppGlobals.FDB = New lorreVel.DatenbankVerbindung("SQLCLIENT") With {.AnwenderDBName = "Firma"}
            dbVbRights = db.Verbindung()
            Try
                Dim frm As New UserGroupRightsForm
                frm._navigationCombo.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(3, "Bauleitung"))
                frm.ID = 3
                frm.bPerson = False
                frm.txtSubject = "Bauleitung"
                ShowAndSettle(frm)
                Assert.True(frm._employeeReadRadio.Checked)
                Assert.True(frm._psaNoneRadio.Checked)

                frm._employeeWriteRadio.Checked = True
                frm._psaReadRadio.Checked = True
                CType(FindControl(frm._threeButtons, "BAche"), Button).PerformClick()

                Assert.Equal(DialogResult.OK, frm.DialogResult)
                Assert.Equal({"UPDATE tblRechte SET recht = @p0 WHERE idDB = @p1 AND idGrp = @p2 AND frmName = @p3 2 1 3 sgpMitarbeiter",
                              "INSERT INTO tblRechte (idDB, idGrp, frmName, recht) VALUES (@p0, @p1, @p2, @p3) 1 3 sgpPersSchutzAusr 1"},
                             db.Written.Select(Function(b) b.Key & " " & String.Join(" ", b.Value)))
            Finally
                AppGlobals.FDB = fdb
                dbVbRights = rechte
            End Try
        End Using
    End Sub

End Class
