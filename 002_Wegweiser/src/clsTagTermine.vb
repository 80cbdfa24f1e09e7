''' <summary>
''' Today's appointments for the main window's day view: per category a list (DicT...) and its
''' count (AnzahlT...), collected by clsTermine over the span the day-view settings give (start or
''' end date, days ahead or back).
''' </summary>
Public Class clsTagTermine

    Public DicTAMPruefH As New Dictionary(Of Integer, InhaltinTermin)
    Public AnzahlTAMPruefH As Integer
    Public DicTPSAH As New Dictionary(Of Integer, InhaltinTermin)
    Public AnzahlTPSAH As Integer
    Public DicTUnterweisungH As New Dictionary(Of Integer, InhaltinTermin)
    Public AnzahlTUnterweisungH As Integer
    Public DicTUWNWH As New Dictionary(Of Integer, InhaltinTermin)
    Public AnzahlTUWNWH As Integer
    Public DicTQualifH As New Dictionary(Of Integer, InhaltinTermin)
    Public AnzahlTQualifH As Integer
    Public DicTVorsorgeH As New Dictionary(Of Integer, InhaltinTermin)
    Public AnzahlTVorsorgeH As Integer
    Public DicTEignuH As New Dictionary(Of Integer, InhaltinTermin)
    Public AnzahlTEignuH As Integer
    Public DicTBaustellenH As New Dictionary(Of Integer, InhaltinTermin)
    Public AnzahlTBaustellenH As Integer
    Public DicTObjekteH As New Dictionary(Of Integer, InhaltinTermin)
    Public AnzahlTObjekteH As Integer
    Public DicTSchulH As New Dictionary(Of Integer, InhaltinTermin)
    Public AnzahlTSchulH As Integer
    Public DicTAms As New Dictionary(Of Integer, InhaltinTermin)
    Public AnzahlTAms As Integer
    Public DicTClassicH As New Dictionary(Of Integer, InhaltinTermin)
    Public AnzahlTClassicH As Integer
    Public DicTClassic20H As New Dictionary(Of Integer, InhaltinTermin)
    Public AnzahlTClassic20H As Integer
    Public DicTAlterH As New Dictionary(Of Integer, InhaltinTermin)
    Public AnzahlTAlterH As Integer
    Public DicTDokumente As New Dictionary(Of Integer, InhaltinTermin)
    Public AnzahlTDokumente As Integer
    Public DicTVorgaenge As New Dictionary(Of Integer, InhaltinTermin)
    Public AnzahlTVorgaenge As Integer

    ''' <summary>
    ''' Collects one category: nothing when neither bAnfang nor bEnde is set; else the entries whose
    ''' start (bAnfang) or end date lies between today and iVoraus days ahead (negative: back).
    ''' </summary>
    Public Sub TagesTermineholen(ByRef dic As Dictionary(Of Integer, InhaltinTermin), ByRef anzahl As Integer,
                                 ByVal bAnfang As Boolean, ByVal bEnde As Boolean, ByVal iVoraus As Short, ByVal art As TerminArt)
        If dic Is Nothing Then dic = New Dictionary(Of Integer, InhaltinTermin) Else dic.Clear()
        anzahl = 0
        If Not bAnfang AndAlso Not bEnde Then Exit Sub
        Dim heute As Date = Date.Today
        Dim von As Date = If(iVoraus < 0, heute.AddDays(iVoraus), heute)
        Dim bis As Date = If(iVoraus < 0, heute, heute.AddDays(iVoraus))
        Try
            Dim termine As New clsTermine(von, bis)
            termine.TermineHolen(art, dic, False, bAnfang, True)
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex)
        End Try
        anzahl = dic.Count
    End Sub

    ''' <summary>Collects every category with its day-view settings.</summary>
    Public Sub AlleTagestermineholen()
        With My.Settings
            TagesTermineholen(DicTAMPruefH, AnzahlTAMPruefH, .TagesAbmAnfang, .TagesAbmEnde, .TagesAbmVoraus, TerminArt.Arbeitsmittel)
            TagesTermineholen(DicTPSAH, AnzahlTPSAH, .TagesPSAAnfang, .TagesPSAEnde, .TagesPSAVoraus, TerminArt.PersSicherArb)
            TagesTermineholen(DicTUnterweisungH, AnzahlTUnterweisungH, .TagesUnterwAnfang, .TagesUnterwEnde, .TagesUnterwVoraus, TerminArt.Unterweisung)
            TagesTermineholen(DicTUWNWH, AnzahlTUWNWH, .TagesUNWAnfang, .TagesUNWEnde, .TagesUNWVoraus, TerminArt.UnterwNachweis)
            TagesTermineholen(DicTQualifH, AnzahlTQualifH, .TagesQualiAnfang, .TagesQualiEnde, .TagesQualiVoraus, TerminArt.Qualifikation)
            TagesTermineholen(DicTVorsorgeH, AnzahlTVorsorgeH, .TagesAMVorsAnfang, .TagesAMVorsEnde, .TagesAMVorsVoraus, TerminArt.Vorsorge)
            TagesTermineholen(DicTEignuH, AnzahlTEignuH, .TagesEignuAnfang, .TagesEignuEnde, .TagesEignuVoraus, TerminArt.Eignu)
            TagesTermineholen(DicTBaustellenH, AnzahlTBaustellenH, .TagesSeldarioAnfang, .TagesSeldarioEnde, .TagesSeldarioVoraus, TerminArt.Baustelle)
            TagesTermineholen(DicTObjekteH, AnzahlTObjekteH, .TagesObjektAnfang, .TagesObjektEnde, .TagesObjektVoraus, TerminArt.Objekt)
            TagesTermineholen(DicTSchulH, AnzahlTSchulH, .TagesSchulAnfang, .TagesSchulEnde, .TagesSchulVoraus, TerminArt.Schulung)
            TagesTermineholen(DicTAms, AnzahlTAms, .TagesAmsAnfang, .TagesAmsEnde, .TagesAmsVoraus, TerminArt.Ams)
            If .showSiGeCl Then TagesTermineholen(DicTClassicH, AnzahlTClassicH, .TagesSClasAnfang, .TagesSClasEnde, .TagesSClasVoraus, TerminArt.SigeClassic)
            TagesTermineholen(DicTClassic20H, AnzahlTClassic20H, .TagesSClas20Anfang, .TagesSClas20Ende, .TagesSClas20Voraus, TerminArt.SigeClassic20)
            If .showSiGeAl Then TagesTermineholen(DicTAlterH, AnzahlTAlterH, .TagesSAlterAnfang, .TagesSAlterEnde, .TagesSAlterVoraus, TerminArt.SigeAlter)
            TagesTermineholen(DicTDokumente, AnzahlTDokumente, False, .TagesDokEnde, .TagesDokVoraus, TerminArt.Dokumente)
            TagesTermineholen(DicTVorgaenge, AnzahlTVorgaenge, .TagesVorgaengeAnfang, False, .TagesVorgaengeVoraus, TerminArt.MobVorgang)
        End With
    End Sub

    ''' <summary>All of today's appointments together.</summary>
    Public ReadOnly Property Gesamtzahl As Integer
        Get
            Return AnzahlTAMPruefH + AnzahlTPSAH + AnzahlTUnterweisungH + AnzahlTUWNWH + AnzahlTQualifH + AnzahlTVorsorgeH +
                   AnzahlTEignuH + AnzahlTBaustellenH + AnzahlTObjekteH + AnzahlTSchulH + AnzahlTAms + AnzahlTClassicH +
                   AnzahlTClassic20H + AnzahlTAlterH + AnzahlTDokumente + AnzahlTVorgaenge
        End Get
    End Property

    ''' <summary>
    ''' Shows the count on the main window's day-view button (shown only when the day view is on).
    ''' </summary>
    Public Sub gTgsTrmAnzeigeSetzen()
        Try
            Dim main As Object = My.Application.OpenForms("frmMain")
            If main Is Nothing Then Exit Sub
            main.btnTagesanzeige.Visible = My.Settings.Tagesanzeige
            main.btnTagesanzeige.Text = Gesamtzahl.ToString
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex)
        End Try
    End Sub

    ''' <summary>Writes the owner's name into the entry of that record (the equipment's new holder).</summary>
    Public Sub Zuordnungsetzen(ByVal name As String, ByVal id As Integer, ByVal art As TerminArt)
        Dim dic As Dictionary(Of Integer, InhaltinTermin) = ListeFuer(art)
        If dic IsNot Nothing AndAlso dic.ContainsKey(id) Then dic(id).Zugeordnet = name
    End Sub

    ''' <summary>Takes the entry of a deleted record out of today's list.</summary>
    Public Sub LoescheZuordnung(ByVal id As Integer, ByVal art As TerminArt)
        Dim dic As Dictionary(Of Integer, InhaltinTermin) = ListeFuer(art)
        If dic IsNot Nothing AndAlso dic.Remove(id) Then
            Select Case art
                Case TerminArt.Arbeitsmittel : AnzahlTAMPruefH = dic.Count
                Case TerminArt.PersSicherArb : AnzahlTPSAH = dic.Count
            End Select
        End If
    End Sub

    Private Function ListeFuer(ByVal art As TerminArt) As Dictionary(Of Integer, InhaltinTermin)
        Select Case art
            Case TerminArt.Arbeitsmittel : Return DicTAMPruefH
            Case TerminArt.PersSicherArb : Return DicTPSAH
            Case TerminArt.Unterweisung : Return DicTUnterweisungH
            Case TerminArt.UnterwNachweis : Return DicTUWNWH
            Case TerminArt.Qualifikation : Return DicTQualifH
            Case TerminArt.Vorsorge : Return DicTVorsorgeH
            Case TerminArt.Eignu : Return DicTEignuH
            Case TerminArt.Baustelle : Return DicTBaustellenH
            Case TerminArt.Objekt : Return DicTObjekteH
            Case TerminArt.Schulung : Return DicTSchulH
            Case TerminArt.Ams : Return DicTAms
            Case TerminArt.SigeClassic : Return DicTClassicH
            Case TerminArt.SigeClassic20 : Return DicTClassic20H
            Case TerminArt.SigeAlter : Return DicTAlterH
            Case TerminArt.Dokumente : Return DicTDokumente
            Case TerminArt.MobVorgang : Return DicTVorgaenge
        End Select
        Return Nothing
    End Function

End Class
