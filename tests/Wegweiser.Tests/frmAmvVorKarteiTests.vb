Imports Wegweiser

''' <summary>The check-up entry as frmMitarbeiter_II opens the selected entry of an employee.</summary>
Public Class frmAmvVorKarteiTests

    <Fact>
    Public Sub OK_writes_the_edited_entry_with_parameters_and_sets_Anders()
        Dim fdb = AppGlobals.FDB
        Using db As New RecordingDatabase("CREATE TABLE PersAMVUntersuchung (PersAMVID INTEGER PRIMARY KEY, PersID INTEGER, AMVID INTEGER, Taetigkeit1 TEXT)",
                                          "INSERT INTO PersAMVUntersuchung VALUES (4, 7, 2, 'Bohren')"),
              closer As New ModalCloser
            AppGlobals.FDB = db.Verbindung()
            Try
                Dim frm As New frmAmvVorKartei With {.ObjID = "4", .ObjAction = 1, .MAName = "Muster, Max", .PrmSt = 2, .bVorsorge = True}
                ShowAndSettle(frm)
                frm.EntryGrid.Rows(0).Cells("Taetigkeit1").Value = "Schweißen"
                CType(FindControl(frm.ButtonPanel, "BAche"), Button).PerformClick()

                Assert.True(frm.Anders)
                Assert.Equal(DialogResult.OK, frm.DialogResult)
                Dim befehl = Assert.Single(db.Written)
                Assert.Equal("UPDATE PersAMVUntersuchung SET PersID = @p0, AMVID = @p1, Taetigkeit1 = @p2 WHERE PersAMVID = @p3", befehl.Key)
                Assert.Equal({"7", "2", "Schweißen", "4"}, befehl.Value.Select(Function(v) v.ToString))
            Finally
                AppGlobals.FDB = fdb
            End Try
        End Using
    End Sub

End Class
