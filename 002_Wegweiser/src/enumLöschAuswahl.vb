''' <summary>
''' Answer of the delete-options dialog (frmLoeschAbfrage) for linked records.
''' </summary>
Public Enum enumLöschAuswahl As Integer
    LoOhneAbfrage
    LoMitAbfrage
    LoNicht
    Alle
    Einzeln
    Abbrechen
End Enum
