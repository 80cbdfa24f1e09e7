''' <summary>
''' Tick window with an input line. The constructor turns on MitEingabeZeile and sets the label
''' text, and once FensterIstAufgebaut fires, the grid stops offering an empty row for adding
''' entries.
''' </summary>
Public Class DatenfensterZumAnkreuzenMitEingabeZeile
    Inherits DatenfensterZumAnkreuzen

    Public Sub New(ByVal DBDaten As DatenbankDaten, ByVal FensterHeaderText As String, ByVal EditMode As Globales.EditModus, ByVal EingabeZeilenText As String)
        MyBase.new(DBDaten, FensterHeaderText, EditMode)
        MyBase.MitEingabeZeile = True
        MyBase.lblEingabeZeile.Text = EingabeZeilenText
    End Sub

    Private Sub IstAufgebaut() Handles MyBase.FensterIstAufgebaut
        MyBase.dgvDaten.AllowUserToAddRows = False
    End Sub
End Class
