''' <summary>
''' Holds a fixed set of names as public shared strings, so callers write AsTabelle.Mitarbeiter
''' instead of repeating the literal. Most fields carry their own name as value, but several differ:
''' StandardText is "BetranText" and Moduln is "Modul". Gefahrstoff and GefährlicherInhaltsstoff
''' share the value "GefährlicherInhaltsstoff". The fields are shared variables, not constants, so
''' an assignment anywhere changes the value for the whole program.
''' </summary>
Public Class AsTabelle
    Public Shared Datenbank As String = "Datenbank"
    Public Shared Unternehmen As String = "Unternehmen"
    Public Shared Organisationseinheit As String = "Organisationseinheit"
    Public Shared Organisationstyp As String = "Organisationstyp"
    Public Shared Tätigkeit As String = "Tätigkeit"
    Public Shared Funktionsgruppe As String = "Funktionsgruppe"
    Public Shared Arbeitsbereich As String = "Arbeitsbereich"
    Public Shared Mitarbeiter As String = "Mitarbeiter"
    Public Shared zugeordneteMitarbeiter As String = "zugeordneteMitarbeiter"
    Public Shared KrankheitOderUnfall As String = "KrankheitOderUnfall"
    Public Shared ExterneDokumente As String = "ExterneDokumente"
    Public Shared Arbeitsmittel As String = "Arbeitsmittel"
    Public Shared ArbeitsmittelVerzeichnis As String = "ArbeitsmittelVerzeichnis"
    Public Shared PrüfTermin As String = "PrüfTermin"
    Public Shared PrüfungDurch As String = "PrüfungDurch"
    Public Shared Nachweisform As String = "Nachweisform"
    Public Shared Gefahrstoff As String = "GefährlicherInhaltsstoff"
    Public Shared GefahrstoffProdukt As String = "GefahrstoffProdukt"
    Public Shared GefährlicherInhaltsstoff As String = "GefährlicherInhaltsstoff"
    Public Shared Betriebsanweisung As String = "Betriebsanweisung"
    Public Shared Symbol As String = "Symbol"
    Public Shared RSatz As String = "RSatz"
    Public Shared SSatz As String = "SSatz"
    Public Shared HSatz As String = "HSatz"
    Public Shared PSatz As String = "PSatz"
    Public Shared EUHSatz As String = "EUHSatz"
    Public Shared GefahrstoffGruppe As String = "GefahrstoffGruppe"
    Public Shared GefahrstoffVerzeichnis As String = "GefahrstoffVerzeichnis"
    Public Shared Einheit As String = "Einheit"
    Public Shared Hersteller As String = "Hersteller"
    Public Shared BetriebsanweisungsTyp As String = "BetriebsanweisungsTyp"
    Public Shared BetriebsanweisungsAbschnitt As String = "BetriebsanweisungsAbschnitt"
    Public Shared BetriebsanweisungsVorlagenGruppe As String = "VorlagenGruppe"
    Public Shared BetriebsanweisungsVorlage As String = "BetriebsanweisungsVorlage"
    Public Shared ArbeitsVerfahren As String = "ArbeitsVerfahren"
    Public Shared StandardText As String = "BetranText"
    Public Shared StandardTextThema As String = "BetranTextThema"
    Public Shared StandardTextKategorie As String = "BetranTextKategorie"
    Public Shared GefährdungsBeurteilung As String = "Gefährdungsbeurteilung"
    Public Shared GefährdungsKategorie As String = "GefährdungsKategorie"
    Public Shared GefährdungsFaktor As String = "GefährdungsFaktor"
    Public Shared GefährdungsbeurteilungsFaktoren As String = "GefährdungsbeurteilungsFaktoren"
    Public Shared GefährdungsTeilFaktor As String = "GefährdungsTeilFaktor"
    Public Shared Prüfliste As String = "Prüfliste"
    Public Shared MaßnahmenVorschlag As String = "MaßnahmenVorschlag"
    Public Shared MaßnahmenVorschlagZuordnung As String = "ZugeordneterMaßnahmenVorschlag"
    Public Shared Gefährdung As String = "Gefährdung"
    Public Shared Maßnahme As String = "Maßnahme"
    Public Shared Wirksamkeit As String = "Wirksamkeit"
    Public Shared DALSANIA_MaßnahmenGruppe As String = "MaßnahmenGruppe"
    Public Shared DALSANIA_ErgänzendeUnterlage As String = "ErgänzendeUnterlage"
    Public Shared Unterweisungsbedarf As String = "UnterweisungsBedarf"
    Public Shared UnterweisungsVeranstaltung As String = "UnterweisungsVeranstaltung"
    Public Shared UnterweisungsThema As String = "UnterweisungsThema"
    Public Shared UnterwieseneOrgEinheit As String = "UnterwieseneOrgEinheit"
    Public Shared UnterweisungsTeilnehmer As String = "UnterweisungsTeilnehmer"
    Public Shared Hilfsmittel As String = "Hilfsmittel"
    Public Shared VerwendetesHilfsmittel As String = "VerwendetesHilfsmittel"
    Public Shared VeranstaltungsThema As String = "VeranstaltungsThema"
    Public Shared SerienThema As String = "SerienThema"
    Public Shared UnterweisungsSprache As String = "UnterweisungsSprache"
    Public Shared UnterweisungsSerie As String = "UnterweisungsSerie"
    Public Shared SerienTeilnehmer As String = "SerienTeilnehmer"
    Public Shared SerienOrgEinheit As String = "SerienOrgEinheit"
    Public Shared Benutzer As String = "Benutzer"
    Public Shared BerechtigungenOE As String = "BerechtigungOE"
    Public Shared BerechtigungenUnternehmen As String = "BerechtigungUnternehmen"
    Public Shared Moduln As String = "Modul"
    Public Shared ModulBerechtigungen As String = "BerechtigungModul"
    Public Shared BerechtigungsArt As String = "BerechtigungsArt"
    Public Shared AnkerListe As String = "AnkerListe"
    Public Shared RegelwerkLink As String = "RegelwerkLink"
    Public Shared ZugeordneterRgwLink As String = "ZugeordneterRgwLink"
End Class
