' Dialog for completing a sentence: it reuses the line-input dialog with a fixed hint, and on load
' it highlights the first "..." so that typing replaces it.
Imports System.Windows.Forms

Public Class ZeileErgänzen
    Inherits ZeileEingeben

    Public Sub New(ByVal SatzText As String)
        MyBase.New(SatzText, "Bitte ersetzen Sie die drei Punkte durch den entsprechenden Begriff!")
        'Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub

    Private Sub TextZeileEingeben_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If txtBeschreibung.Text.Contains("...") Then
            ' Select(start, 3) marks only the first "..."; any later ones stay unselected.
            txtBeschreibung.Select(txtBeschreibung.Text.IndexOf("..."), 3)
        Else
            lblHinweistext.Text = "Bitte ergänzen/korrigieren Sie den Satz entsprechend."
        End If
    End Sub
End Class
