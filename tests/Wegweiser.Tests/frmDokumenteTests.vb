''' <summary>
''' frmDokumente opened to edit a document row, as the document overview opens it (ObjAction 2,
''' ObjID), on a SQLite table in memory that stands in for the company database's table Dok: OK
''' writes the comment with the other fields, as a parameter.
''' </summary>
Public Class frmDokumenteTests
    Inherits GermanStartTests

    <Fact>
    Public Sub OK_writes_the_comment_of_the_document()
        Dim savedFdb = AppGlobals.FDB
        Using closer As New ModalCloser, db As New RecordingDatabase(
                "CREATE TABLE Dok (DokNr INTEGER PRIMARY KEY, DokBez, DokBemerkung, DokPfad, DokDateiName, DokRechnerName, DokTyp, Tabelle, ExtNr, ModID)",
                "INSERT INTO Dok VALUES (1, 'Plan', '', 'C:\Doku\', 'plan.pdf', 'pc', 'normal', 'tblBaustelle', 7, 0)")
            AppGlobals.FDB = db.Verbindung()
            Try
                Using dlg As New frmDokumente With {.ObjAction = 2, .ObjID = "1"}
                    ShowAndSettle(dlg)
                    ' The apostrophe would break a statement that spliced the text in.
                    dlg.commentTextBox.Text = "Stand von O'Brien"
                    dlg.ctlDreiButtons.AcceptControl.PerformClick()
                End Using
                Assert.Empty(closer.Seen)
                Using cmd = db.CreateCommand()
                    cmd.CommandText = "SELECT DokBemerkung FROM Dok WHERE DokNr = 1"
                    Assert.Equal("Stand von O'Brien", cmd.ExecuteScalar())
                End Using
            Finally
                AppGlobals.FDB = savedFdb
            End Try
        End Using
    End Sub

End Class
