''' <summary>
''' Named values of AppGlobals that the occupational check-up window (frmAmvUntersuchung) uses and no
''' other file defines, each valued from its name: the SQL words; the tables and columns of the
''' project's database scheme (modDatenbankFunktionen: AMVUntersuchung with AMVId, AMVBez, Statusid,
''' IstVorsorge; PersAMVUntersuchung and PersAMVUDoku for the employees who carry it); what the twin
''' frmPSApruefung (same steps in the same order) has at the same place (KurzBez, the change columns,
''' the report head variables, the spell-check menu items, the dictionary); the report settings as
''' frmNachunternehmer reads its own (tEinstellungen, " ; "); and the window's texts.
''' </summary>
Partial Module AppGlobals

    ' Links and documents.
    Public Const AMVVorsorgeAngebot As String = "https://www.gesetze-im-internet.de/arbmedvv/"
    Public Const vtfLLK1 As String = "https://www.gesetze-im-internet.de/arbmedvv/anhang.html"
    Public Const VorsorgeKDBlätter As String = "Vorsorgekarteiblätter.pdf"
    Public Const rsnamMainDict As String = "\Deutsch (Deutschland).clp"

    ' Names of the button images (their resources), as the hover picture finds them.
    Public Const BtnText_Bericht As String = "vtr"
    Public Const BtnText_Drucken As String = "vts"

    ' Context of the error log and of the report's messages.
    Public Const ErrText As String = "frmAmvUntersuchung"
    Public Const HTMLLBr As String = "<br>"
    ''' <summary>Caption of the record lock in the two modes.</summary>
    Public Const VRBRV2a As String = "Untersuchungsgrand G"
    Public Const VRBRWSCHL As String = "Arbeitsmedizinische Vorsorge"
    Public Const cEmpty As String = ""
    Public Const cShortcutMenuCut_1 As String = "ToolStripMenuItem1"
    Public Const cShortcutMenuCopy_2 As String = "ToolStripMenuItem2"
    Public Const cTrenner As String = " ; "

    ' Titles of the messages.
    Public Const cDokumenteTitel As String = "Dokumente"
    Public Const cHinweisTitel As String = "Hinweis"
    Public Const cfrmBericht As String = "Bericht"
    Public Const csHinweisTitel As String = "Hinweis"
    Public Const csInfoTitel As String = "Information"

    ' Tables and columns.
    Public Const tbAmvUntersuchung As String = "AMVUntersuchung"
    ''' <summary>The record's documents and lock are filed under its own table (as it is locked in Load).</summary>
    Public Const tbMitarbeiter As String = "AMVUntersuchung"
    Public Const clAmvUntersId As String = "AMVId"
    Public Const clId As String = "AMVId"
    Public Const clAmvUntersBez As String = "AMVBez"
    Public Const clAmtKurzbez As String = "KurzBez"
    Public Const clVorsorge As String = "IstVorsorge"
    ''' <summary>The record's state (1 geplant, 3 archiv); the window reads it for its view mode.</summary>
    Public Const clZustand As String = "Statusid"
    Public Const clAmpel As String = "Statusid"
    Public Const clAngelegt As String = "aendern_am"
    Public Const clUser As String = "aendern_durch"
    Public Const clBemerkung As String = "Bemerkung"
    ''' <summary>The employees who carry the check-up (PersAMVUntersuchung) and their last finding.</summary>
    Public Const clAmvSOSort As String = "PersID"
    Public Const clAmvSOId As String = "PersAMVID"
    Public Const clRBAmvTyp As String = "Nachname"
    Public Const clAmvSOStatus As String = "Statusid"
    Public Const clAmvSOGrund As String = "Grund"
    Public Const clAnlDate As String = "AnlDate"
    Public Const clBefGehalten As String = "ZDatum"
    Public Const clStammdaten As String = "Wert"

    ' SQL.
    Public Const dbselectstar As String = "SELECT * FROM "
    Public Const dbWhere As String = " WHERE "
    Public Const dbAnd As String = " AND "
    Public Const dbEquals As String = " = "
    Public Const dbuNot As String = " <> "
    Public Const dbJa As String = " = 1"
    Public Const dbNo As String = " = 0"
    Public Const dbzParen As String = ")"
    ''' <summary>The columns of a check-up without a row (new record).</summary>
    Public Const dbAndCPPflege As String = "SELECT * FROM AMVUntersuchung WHERE AMVId = -1"
    Public Const dbAmvUntersuchungSoAlle As String = "SELECT PersAMVUntersuchung.PersID, PersAMVUntersuchung.PersAMVID, Personal.Nachname, Personal.Statusid FROM PersAMVUntersuchung INNER JOIN Personal ON PersAMVUntersuchung.PersID = Personal.PersID WHERE PersAMVUntersuchung.AMVID = "
    Public Const dbAmvUntersuchungSo As String = dbAmvUntersuchungSoAlle
    Public Const dbAmvTermineLetzterBf As String = "SELECT MAX(ZDatum) AS ZDatum FROM PersAMVUDoku WHERE PersAMVID = "
    Public Const dbStammdatenVorsorge As String = "SELECT * FROM tEinstellungen WHERE Schluessel = 'frmStammdatenVorsorge'"
    Public Const dbStammdatenEignung As String = "SELECT * FROM tEinstellungen WHERE Schluessel = 'frmStammdatenEignungsuntersuchung'"

    ' The report: its name, table, head variables and columns.
    Public Const mAMV1 As String = "AMV_Untersuchung"
    Public Const dtAMVelemente As String = "AMVelemente"
    Public Const rpttblname As String = "Kopf_Tabelle"
    Public Const rpttitle As String = "Kopf_Titel"
    Public Const rpttitextname As String = "Kopf_Titeltext"
    Public Const rptfootname As String = "Kopf_Fusszeile"
    Public Const rptFirma As String = "Kopf_Firma"
    Public Const rptDatum As String = "Kopf_Datum"
    Public Const rptAbsender As String = "Kopf_Absender"
    Public Const Doktitelname As String = "Kopf_Dokumenttitel"
    Public Const AmvGrund As String = "Kopf_Grund"
    Public Const sonstiges As String = "Kopf_Sonstiges"
    Public Const vTitel As String = "Titel"
    Public Const VorsorgeStd As String = "VorsorgeStd"
    Public Const clAmpelgrundsatz As String = "Ampelgrundsatz"
    Public Const clAmtUmsetzungGrund As String = "UmsetzungGrund"
    Public Const clBedingt As String = "Bedingt"
    Public Const clNachsorge2 As String = "Nachsorge2"
    Public Const clNachsorge3 As String = "Nachsorge3"
    Public Const clNachsorge4 As String = "Nachsorge4"
    Public Const clAnwArbmed As String = "AnwArbmed"
    Public Const clGefaehrdung As String = "Gefaehrdung"
    Public Const clAmtnichtablehnen As String = "nichtablehnen"
    Public Const clMitarbeiter As String = "Mitarbeiter"
    Public Const clAmvUntersuchung As String = "AMV-Untersuchung"
    Public Const vd13816h As String = "Arbeitsmedizinische Vorsorge"
    Public Const vd13816i As String = "Arbeitsmedizinisches Vorsorge Verzeichnis (AMV)"
    Public Const vd13816j As String = "Untersuchungsgrand G"
    Public Const vd13818a As String = "Arbeitsmedizinische Vorsorge"
    Public Const cUii As String = "ja"
    Public Const cOii As String = "nein"

    ' The type of a check-up: stored value and report text.
    Public Const vfls As String = "Pflicht"
    Public Const vflf As String = "Angebot"
    Public Const vflw As String = "Wunsch"
    Public Const vflsstd As String = "Pflichtvorsorge"
    Public Const vflfstd As String = "Angebotsvorsorge"
    Public Const vflwstd As String = "Wunschvorsorge"

    ' Texts of the window.
    Public Const cls1 As String = "Mitarbeiter"
    Public Const cls2 As String = "letzte Untersuchung"
    Public Const vfbrbe As String = "unbekannt"
    Public Const vSOnichtmöglich As String = "nicht möglich"
    Public Const vtf2a As String = "neue Arbeitsmedizinische Vorsorge (AMV)"
    Public Const vtf2a4 As String = "Arbeitsmedizinisches Vorsorge Verzeichnis (AMV) - nur Ansicht"
    Public Const vtf2a5 As String = "Untersuchungsgrand G - nur Ansicht"
    Public Const csnichtVorhanden As String = "nicht vorhanden"
    Public Const csSonderzcN As String = "Sonderzeichen nicht "
    Public Const csZeitIntervallKeyClauseAuto As String = "Für die nachgehende Untersuchung ist kein Zeitraum in Monaten angegeben. Trotzdem speichern?"
    Public Const vtfrbfb As String = "Es ist keine Art der Vorsorge (Pflicht, Angebot oder Wunsch) gewählt. Trotzdem speichern?"
    Public Const vtfMonateFalsch As String = "Bitte eine Anzahl Monate von 1 bis 36 eingeben."
    Public Const vtfMonate1 As String = "Ein Zeitraum von "
    Public Const vtfMonate2 As String = " Monaten ist länger als 36 Monate. Trotzdem speichern?"
    Public Const vtfJvNaChFor As String = "Die Änderungen wurden noch nicht gespeichert. Jetzt speichern?"
    Public Const vtfKeineStammdaten As String = "Es sind keine Einstellungen für den Bericht vorhanden"
    Public Const vtfBerichtSpeichern1 As String = "Der Bericht "
    Public Const vtfBerichtSpeichern2 As String = " braucht einen gespeicherten Datensatz. Jetzt speichern?"
    Public Const vtfDokSpeichernAMV As String = "Vor den Dokumenten muss die Vorsorge gespeichert werden. Jetzt speichern?"
    Public Const vtfDokSpeichernUG As String = "Vor den Dokumenten muss die Untersuchung gespeichert werden. Jetzt speichern?"
    Public Const vtfDropSpeichern As String = "Vor dem Ablegen von Dokumenten muss der Datensatz gespeichert werden. Jetzt speichern?"
    Public Const vtfDokAufrufAMV As String = "Dokumente der Vorsorge '"
    Public Const vtfDokAufrufUG As String = "Dokumente der Untersuchung '"
    Public Const vtfDokAufrufEnde As String = "'"

End Module

''' <summary>
''' Column names of the site table (Baustellen) that frmObjekt reads through AppGlobals.
''' </summary>
Partial Module AppGlobals

    Public Const cBaustelleId As String = "BstId"
    Public Const cBaustellenname As String = "Baustelle"
    Public Const cBstBeginn As String = "BstBeginn"
    Public Const cBstEnde As String = "BstEnde"

End Module
