Public Enum EditMode
	Undefiniert
	Neu
	Bearbeiten
	' Names the callers in 002 and the hazard window use for the same two modes.
	eNew = Neu
	[New] = Neu
	Edit = Bearbeiten
	Aendern = Bearbeiten
End Enum

Public Enum Bestimmungsart
	Garnicht
	Kurz
	Lang
	' Short form R8: the Word output then has no note column.
	R8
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
	' Filtered by the assessment alone, with no employee or subcontractor.
	Basis
End Enum
