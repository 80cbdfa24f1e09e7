''' <summary>
''' Category of an appointment (Termin) as clsTermine collects them and the appointment lists show them.
''' </summary>
Public Enum TerminArt As Integer
    Arbeitsmittel
    PersSicherArb
    Unterweisung
    UnterwNachweis
    Vorsorge
    Eignu
    Qualifikation
    Schulung
    Baustelle
    Objekt
    SigeClassic
    SigeClassic20
    SigeAlter
    Dokumente
    Ams
    MobVorgang
End Enum
