''' <summary>
''' Answer of the delete-options dialog (frmLoeschAbfrage) for linked records.
''' </summary>
Public Enum enumLöschAuswahl As Integer
    LoOhneAbfrage
    LoMitAbfrage
    LoNicht
    ' frmLoeschAbfrage's buttons set these; DeleteSelectedRows reads them as the three above.
    Alle = LoOhneAbfrage
    Einzeln = LoMitAbfrage
    Abbrechen = LoNicht
End Enum
