Imports lorreVel
Partial Public Class WordGefährdung

	''' <summary>
	''' Ausgabe eines Moduls (Kategorieknoten) mit seinen Gefährdungsgruppen. Der Knotenname ist die
	''' Modulnummer; SoderA des Knotens wählt die Daten des Betriebs (0) oder der Zuordnung (1). Außer bei
	''' Ausgabetyp Alle werden nur die Gruppen ausgegeben, die der Filter in Ausgeben gesammelt hat.
	''' Risikowerte gibt es nur in einer Gefährdungsbeurteilung (IstGef).
	''' </summary>
	Private Function AusgabeGefährdung(ByVal Modul As TreeNode, ByVal frm As frmWordFortschritt, ByVal IstGef As Boolean) As Boolean

		System.Windows.Forms.Application.DoEvents()
		If abbruch Then
			Return False
		End If

		Try
			Dim ModulNr As Integer = Integer.Parse(Modul.Name)
			Dim intAusgabetyp As Integer = CType(Modul.Tag, ClKnotenInhalt).SoderA
			Dim Gruppen As DataRow()
			If intAusgabetyp = 0 Then
				Gruppen = dbBetrieb.Tabelle.Select(StringTable.aya(20371) & CStr(ModulNr), StringTable.aya(69963))
			Else
				Gruppen = dbZuordnung.Tabelle.Select(StringTable.aya(20371) & CStr(ModulNr), StringTable.aya(69963))
			End If
			Dim ersterSatz As Boolean = True
			For Each zeile As DataRow In Gruppen
				Dim GruppenNr As Integer = Integer.Parse(zeile(StringTable.aya(2850)).ToString())
				If gefGruppenPos.ContainsKey(GruppenNr) Or (m_Ausgabetyp = GefBuAusgabeTyp.Alle) Then
					If Not AusgabeGefährdungNeu(GruppenNr, ersterSatz, IstGef, intAusgabetyp, zeile(StringTable.aya(6286)).ToString, ModulNr, frm, IstGef) Then
						Return False
					End If
					ersterSatz = False
				End If
			Next

		Catch ex As Exception
			' Fehler werden abgefangen und für eine mögliche Auswertung zur Verfügung gestellt
			Call clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
			Return False
		End Try
		Return True
	End Function

End Class
