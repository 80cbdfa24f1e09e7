Public Class frmAbout

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        ' Abfrage der Andwendung
        If My.Application.Attendant.Führungskräfte Then
            ' FK
            lblAppTitle.Text = "SOLMEVIO Führungskräfte 01/2015 - Version 1.0.1"
            ' Replaces the designer caption, so the edition flag decides it.
            Me.Text = "SOLMEVIO Führungskräfte 01/2015"
        Else
            ' MA
            lblAppTitle.Text = "SOLMEVIO Mitarbeiter 01/2015 - Version 1.0.1"
            Me.Text = "SOLMEVIO Mitarbeiter 01/2015"
        End If

        lblCopyright.Text = "Copyright © 2002 - 2015 Ellanix-Verlag GmbH"
        ' Doubled ampersand shows as one; a single one would mark a mnemonic key instead.
        lblEntwickler.Text = "Max Mustermann && Erika Musterfrau"
    End Sub

    Private Sub btnSchliessen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSchliessen.Click
        Close()
    End Sub
End Class
