''' <summary>
''' Enum with User Selection
''' </summary>
Public Enum Auswahl
    ''' <summary>
    ''' An unset Auswahl defaults to 0, which is Alle, not Keine.
    ''' </summary>
    Keine = -1
    Alle = 0
    Bearbeiter = 1
    intern = 2
    extern = 3
    Arbeitsmediziner = 4
    Sicherheitsfachkraft = 5
    Ersthelfer = 6
    Sicherheitsbeauftragter = 7
    Bauleiter = 8
    Vorarbeiter = 9
    Maschinenfuehrer = 10
End Enum
