Public Enum EditMode
	Undefiniert
	Neu
	Bearbeiten
End Enum

Public Enum Bestimmungsart
	Garnicht
	Kurz
	Lang
End Enum

''' <summary>
''' Values are explicit; Gering to Hoch rise by one, and OhneWert is -1, below KeineAngabe.
''' </summary>
Public Enum Risiko
	OhneWert = -1
	KeineAngabe = 0
	Gering = 1
	Mittel = 2
	Hoch = 3
	Leer = 4
	Vornehmen = 5
End Enum

Public Enum GefBuAusgabeTyp
	Komplett
	Mitarbeiter
	Subunternehmer
	Alle
End Enum
