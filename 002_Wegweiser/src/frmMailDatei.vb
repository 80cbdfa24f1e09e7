Imports lorreVel

''' <summary>
''' Follow-up of a message sent to the maker: lblErgebnis tells what happened, lblHinweis and lblWichtig what to do now.
''' "Speichern" writes a note with date and time of the message into Dateipfad, the record the user
''' keeps of it; then the window closes.
''' </summary>
Public Class frmMailDatei

    Public Dateipfad As String = ""         'Datei, in die der Vermerk geschrieben wird

    ''' <summary>The line written for a message: when, which window and what happened.</summary>
    Friend Shared Function Vermerk(ByVal zeitpunkt As Date, ByVal titel As String, ByVal meldung As String) As String
        Return zeitpunkt.ToString("dd.MM.yyyy HH:mm") & "  " & titel & ": " & meldung
    End Function

    Private Sub SaveButton_Click(sender As Object, e As EventArgs) Handles SaveButton.Click
        Try
            Dim ordner As String = IO.Path.GetDirectoryName(Dateipfad)
            If ordner <> "" AndAlso Not IO.Directory.Exists(ordner) Then IO.Directory.CreateDirectory(ordner)
            IO.File.AppendAllText(Dateipfad, Vermerk(Now, Me.Text, lblErgebnis.Text) & vbCrLf)
            MsgBox("Gespeichert in '" & Dateipfad & "'.", MsgBoxStyle.Information, Me.Text)
            Me.Close()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "frmMailDatei")
        End Try
    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

End Class
