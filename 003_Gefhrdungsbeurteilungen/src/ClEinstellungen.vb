''' <summary>
''' Voreinstellungen, die das Gefährdungsfenster für Fehlermeldungen und die Ausgabe liest.
''' </summary>
Public Class ClEinstellungen

    ''' <summary>
    ''' Titel der Fehlermeldungen; die übrigen Teile des Fensters geben denselben Text ("Fehler") mit.
    ''' </summary>
    Public Shared ReadOnly DefaultFehler As String = "Fehler"

    ''' <summary>
    ''' Art einer neu angelegten, noch nicht eingeordneten Einheit; die Ausgabe setzt dafür keinen
    ''' Zuordnungstitel.
    ''' </summary>
    Public Shared ReadOnly DefaultNeu As String = "Neu"

End Class
