''' <summary> Klasse DatenFensterNurTabelleMitEingabeZeile. </summary>
Public Class DatenFensterNurTabelleMitEingabeZeile
   Inherits DatenFensterNurTabelle
   ''' <summary> New. </summary>
   Public Sub New(ByVal DBDaten As DatenbankDaten, ByVal FensterHeaderText As String, ByVal EditMode As Globales.EditModus, ByVal EingabeZeilenText As String)
      MyBase.New(DBDaten, FensterHeaderText, EditMode, False)
      ' The base is built with False as its last argument; the input line is then switched on here
      ' and its label gets the caller's text.
      MitEingabeZeile = True
      lblEingabeZeile.Text = EingabeZeilenText
   End Sub
End Class
