''' <summary>
''' Art einer Zeile der Gefährdungsbeurteilung. Der Wert steht als Zahl in der Spalte ZeilenTyp und ist
''' zugleich die Nummer des Symbols in der Tabelle Zeilen (GefGlobales.GefZeilen).
''' </summary>
Public Enum ZeilenTyp As Integer
	NichtZugeordnet = 0
	Gefährdungsbeurteilung = 1
	Kategorie = 2
	gewählteKategorie = 3
	Gefährdungsfaktor = 4
	gewählterGefährdungsfaktor = 5
	Gefährdung = 6
	GefährdungMitMaßnahmen = 7
	GefährdungGroß = 8
	GefährdungMittel = 9
	GefährdungGering = 10
	GefährdungNochNichtBewertet = 11
	GefährdungGroßMitMaßnahmen = 12
	GefährdungMittelMitMaßnahmen = 13
	GefährdungGeringMitMaßnahmen = 14
	GefährdungNochNichtBewertetMitMaßnahmen = 15
	Frage = 16
	GewählteFrage = 17
	Maßnahme = 18
	ausgefüllteMaßnahme = 19
	' Grenzen beim Hochlaufen im Baum: bis Überschrift2 und Realisierung reicht das Modul (die Kategorie),
	' unterhalb von Risiko liegen die Gefährdungen, die ein Risiko tragen.
	Überschrift2 = gewählteKategorie
	Realisierung = gewählteKategorie
	Risiko = Frage
End Enum
