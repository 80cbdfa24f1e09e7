''' <summary>
''' Zeigt die Hilfedatei (RTF) eines Fensters an. Die Datei liegt im Hilfeverzeichnis der Einstellungen.
''' </summary>
Public Class HilfeFenster

    ''' <summary>
    ''' Lädt die Hilfedatei und zeigt das Fenster ohne den Aufrufer zu sperren.
    ''' </summary>
    ''' <param name="HilfeDatei">Dateiname der Hilfe, z.B. "Kunden.rtf".</param>
    Public Sub Anzeigen(ByVal HilfeDatei As String)
        Try
            Me.Text = "Hilfe - " & IO.Path.GetFileNameWithoutExtension(HilfeDatei)
            Me.rtbHilfe.LoadFile(Einstellungen.HilfeVerzeichnis & HilfeDatei, RichTextBoxStreamType.RichText)
            Me.Show()
        Catch ex As Exception
            Fehlermeldung(ex, "HilfeFenster", "Anzeigen", "Datei", HilfeDatei)
        End Try
    End Sub

End Class
