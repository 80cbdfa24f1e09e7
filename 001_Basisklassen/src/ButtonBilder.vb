''' <summary>
''' Maps each button role in the interface to the image file name shown on that button. The names
''' carry no directory, so they fit the default mode of Bild.Anzeigen, which puts the bitmap
''' directory in front. The fields are shared and writable, so assigning one at runtime changes the
''' image for every later lookup of that role.
''' </summary>
Public Class ButtonBilder
    ''' <summary>
    ''' The field name gives the role, not the file: Beenden uses an "uebernehmen" image, while
    ''' Übernehmen uses a "beenden2" one.
    ''' </summary>
    Public Shared Beenden As String = "button_uebernehmen_blau.png"
    Public Shared ProgrammBeenden As String = "button_beenden_rot.png"
    Public Shared Speichern As String = "button_uebernehmen_gruen.png"
    Public Shared Verwerfen As String = "button_verwerfen_orange.png"
    Public Shared Löschen As String = "button_abbrechen_rot.png"
    Public Shared Übernehmen As String = "button_beenden2_gruen.png"
    Public Shared Bearbeiten As String = "button_oeffnen_gruen.png"
    Public Shared Vor As String = "button_weiter_orange.png"
    Public Shared Zurück As String = "button_zurueck_orange.png"
    Public Shared Anfang As String = "button_anfang_orange.png"
    Public Shared Abbrechen As String = "button_verwerfen_blau.png"
    Public Shared Neu As String = "button_neu_blau.png"
    Public Shared Drucken As String = "button_drucken_blau.png"
    Public Shared Vorschau As String = "button_Vorschau_blau.png"
    Public Shared Hilfe As String = "button_hilfe_blau.png"
    Public Shared Kopieren As String = "button_kopieren_orange.png"
    ''' <summary>
    ''' The name is used exactly as written, so the file on disk must carry this same spelling.
    ''' </summary>
    Public Shared Einfügen As String = "buton_einfuegen_gruen.png"
    Public Shared Ausschneiden As String = "button_verschieben_orange.png"
    ''' <summary>
    ''' This name contains umlauts, and the file on disk must carry the same characters for the
    ''' existence check to find it.
    ''' </summary>
    Public Shared SatzTextEinfügen As String = "button_SatzTextEinfügen_grün.png"
    Public Shared Mitarbeiter As String = "button_Mitarbeiter_gruen.png"
    Public Shared Unternehmen As String = "button_Unternehmen.png"
    Public Shared Unterweisung As String = "button_Unterweisung_blau.png"
    Public Shared UnterweisungHinzufügen As String = "button_Unterweisung_grün.png"
    Public Shared GefahrstoffeBearbeiten As String = "button_GefahrstoffProdukte_gruen.png"
    Public Shared Betriebsanweisung As String = "button_Betriebsanweisung_orange.png"
    Public Shared BetriebsanweisungsVorlagen As String = "button_Vorlagen_gruen.png"
    Public Shared MaßnahmenListe As String = "button_Maßnahmenliste_gruen.png"
    Public Shared Formatieren As String = "button_Betriebsanweisung_grün.png"
    ''' <summary>
    ''' Not every entry follows the button_ prefix pattern, so names cannot be built from the role
    ''' name.
    ''' </summary>
    Public Shared PDF As String = "PDF-Icon.png"
    Public Shared Regelwerke As String = "button_Regelwerk.png"
    Public Shared KrUnf As String = "button_KrUnf.png"
    Public Shared TerminSerie As String = "button_Terminserie.png"
    Public Shared Extras As String = "button_Extras.png"
End Class
