Imports Wegweiser

''' <summary>
''' The qualification's giving window as frmSchulungen opens it after a training: the participants by
''' the names of the caller's table, and one row per checked participant.
''' </summary>
Public Class VergabefensterTests

    <Fact>
    Public Sub OK_gives_the_qualification_to_the_checked_participants_by_name_with_parameters()
        Dim fdb = AppGlobals.FDB
        Using db As New RecordingDatabase("CREATE TABLE pers_Qualif (PersNr INTEGER, QualiNr INTEGER, erworben TEXT)"),
              closer As New ModalCloser
            AppGlobals.FDB = db.Verbindung()
            Try
                Dim personen As New DataTable
                personen.Columns.Add("id", GetType(Integer))
                personen.Columns.Add("name", GetType(String))
                personen.Rows.Add(7, "Muster, Max")
                personen.Rows.Add(8, "Meier, Eva")
                Dim frm As New frmQualifVergabe With {.intQualiId = 3, .strQuali = "Staplerschein", .LiTeilnehmer = New List(Of Integer) From {7, 8},
                                                     .Startdatum = #3/2/2024#, .Ablaufdatum = #3/2/2027#, .tabPersVals = personen}
                ShowAndSettle(frm)
                Assert.Equal({"Muster, Max", "Meier, Eva"}, frm.ParticipantList.Items.Cast(Of Object).Select(Function(i) i.ToString))
                frm.ParticipantList.SetItemChecked(0, False)
                frm.OkButton.PerformClick()

                Assert.Equal(DialogResult.OK, frm.DialogResult)
                Dim befehl = Assert.Single(db.Written)
                Assert.Equal("INSERT INTO pers_Qualif (PersNr, QualiNr, erworben) VALUES (@p0, @p1, @p2)", befehl.Key)
                Assert.Equal({8, 3, #3/2/2024#}, befehl.Value)
            Finally
                AppGlobals.FDB = fdb
            End Try
        End Using
    End Sub

End Class
