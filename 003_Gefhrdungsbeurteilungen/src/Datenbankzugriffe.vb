Imports lorreVel

''' <summary>
''' Lesen und Schreiben einzelner Werte der aktuellen Gefährdungsbeurteilung (GefGlobales.AktuelleGefBUNr):
''' zugeordnete Einheit, Bearbeiter, letzte Änderung, Maßnahmenwerte, Risikowerte und Modulnamen.
''' Die Werte gehen als Parameter an die Datenbank.
''' </summary>
Public Module Datenbankzugriffe

    ''' <summary>Art der Einheit, wenn der Gefährdungsbeurteilung keine Einheit zugeordnet ist.</summary>
    Private Const KeineEinheit As String = "<keine>"

    ''' <summary>
    ''' Name der Organisationseinheit, der die aktuelle Gefährdungsbeurteilung zugeordnet ist; EinheitsArt
    ''' erhält deren Typ, oder KeineEinheit (Rückgabe ""), wenn keine zugeordnet ist.
    ''' </summary>
    Public Function LieszugeordneteEinheit(ByVal Verbindung As DatenbankVerbindung, ByRef EinheitsArt As String) As String
        EinheitsArt = KeineEinheit
        Try
            Dim Tabelle As DataTable = Abfrage(Verbindung, "SELECT UOrg.UName, UOrg.UTyp FROM [Gefährdungsbeurteilung] INNER JOIN UOrg ON [Gefährdungsbeurteilung].UOrgNr = UOrg.UOrgNr WHERE [Gefährdungsbeurteilung].GefBUNr = @p0", GefGlobales.AktuelleGefBUNr)
            If Tabelle.Rows.Count = 0 Then Return ""
            EinheitsArt = Tabelle.Rows(0)("UTyp").ToString
            Return Tabelle.Rows(0)("UName").ToString
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
            Return ""
        End Try
    End Function

    ''' <summary>Name der Organisationseinheit mit der Nummer OrgNr, "" wenn es sie nicht gibt.</summary>
    Public Function LiesNamederEinheit(ByVal OrgNr As Integer, ByVal Verbindung As DatenbankVerbindung) As String
        Try
            Dim Tabelle As DataTable = Abfrage(Verbindung, "SELECT UName FROM UOrg WHERE UOrgNr = @p0", OrgNr)
            If Tabelle.Rows.Count = 0 Then Return ""
            Return Tabelle.Rows(0)("UName").ToString
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
            Return ""
        End Try
    End Function

    ''' <summary>Sachbearbeiter der laufenden Sitzung in der Firmendatenbank.</summary>
    Public Function LiesBearbeiter() As String
        Return JVDB.HoleBearbeiter(GefGlobales.GefVerbindung)
    End Function

    ''' <summary>Vermerkt Datum als letzte Änderung der aktuellen Gefährdungsbeurteilung.</summary>
    Public Sub SetzeLetzteÄnderung(ByVal Datum As Date, ByVal Verbindung As DatenbankVerbindung)
        Try
            Befehl(Verbindung, "UPDATE [Gefährdungsbeurteilung] SET [Geändert] = @p0 WHERE GefBUNr = @p1", Datum, GefGlobales.AktuelleGefBUNr)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Liest die Werte der Maßnahme MaßnahmeNr im Modul (Kategorieknoten) ModulNr in eine neue
    ''' Massnahmenwerte. Ohne gespeicherte Werte bleiben die Texte leer, die Nummern -1 und SoderA -1.
    ''' Filter sind die Zeilen des Ausgabefilters; die Aufrufer lesen nur Maßnahmen, die er zulässt.
    ''' </summary>
    Public Sub Massnahmelesen(ByRef Werte As Massnahmenwerte, ByVal MaßnahmeNr As Integer, ByVal ModulNr As Integer,
                              ByVal Verbindung As DatenbankVerbindung, ByVal Filter As DataTable)
        Werte = New Massnahmenwerte With {.Verantwortlich = "", .Subunternehmer = "", .VerantwortlichNr = -1, .SubUnternehmerNr = -1,
                                          .Regelmaessigkeit = "", .Realisierungssoll = "", .Kommentar = "", .SoderA = -1, .Wirksam = ""}
        Try
            Dim Tabelle As DataTable = Abfrage(Verbindung, "SELECT * FROM tFirmaGebzuf WHERE gWertNr = @p0 AND gebzufNr = @p1", MaßnahmeNr, ModulNr)
            If Tabelle.Rows.Count = 0 Then Exit Sub
            Dim Zeile As DataRow = Tabelle.Rows(0)
            With Werte
                .Verantwortlich = Zeile("realisierungssoll").ToString
                .VerantwortlichNr = Zahl(Zeile("baustein"))
                .Subunternehmer = Zeile("realisierungist").ToString
                .SubUnternehmerNr = Zahl(Zeile("resultat"))
                .Regelmaessigkeit = Zeile("realisierungssoll_text").ToString
                .Realisierungssoll = Zeile("realisierungssoll_datum").ToString
                .Kommentar = Zeile("massnahme").ToString
                .SoderA = Zahl(Zeile("gebzufSoderA"))
                .Unterweisung = Schalter(Zeile("zuStraf"))
                .Betriebsanweisung = Schalter(Zeile("xUnfallort"))
                .Erledigt = Schalter(Zeile("erledigt"))
            End With
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Risikowert (Risiko: 0 keine Angabe bis 3 hoch) der Gefährdung GefährdungNr im Modul ModulNr;
    ''' -1, wenn sie nicht bewertet wurde.
    ''' </summary>
    Public Function LiesRisikowert(ByVal GefährdungNr As Integer, ByVal ModulNr As Integer, ByVal Verbindung As DatenbankVerbindung) As Integer
        Try
            Dim Tabelle As DataTable = Abfrage(Verbindung, "SELECT risiko FROM tFirmaRisikobewertung WHERE gebzufnr = @p0 AND gwertnr = @p1", ModulNr, GefährdungNr)
            If Tabelle.Rows.Count = 0 Then Return -1
            If Tabelle.Rows(0)(0) Is DBNull.Value Then Return Risiko.KeineAngabe
            Return CInt(Tabelle.Rows(0)(0))
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Bezeichnung des Moduls ModulNr: SoderA 0 ist ein Standardmodul aus DatBauNeu, sonst ein Modul des
    ''' Anwenders aus Firma.
    ''' </summary>
    Public Function LiesModulName(ByVal SoderA As Integer, ByVal ModulNr As Integer, ByVal Firma As DatenbankVerbindung, ByVal DatBauNeu As DatenbankVerbindung) As String
        Try
            Dim Tabelle As DataTable = Abfrage(If(SoderA = 0, DatBauNeu, Firma), "SELECT Bez FROM GBUTAB WHERE GBUTab_Nr = @p0", ModulNr)
            If Tabelle.Rows.Count = 0 Then Return ""
            Return Tabelle.Rows(0)("Bez").ToString
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
            Return ""
        End Try
    End Function

    Private Function Zahl(ByVal Wert As Object) As Integer
        If Wert Is DBNull.Value OrElse Not IsNumeric(Wert) Then Return -1
        Return CInt(Wert)
    End Function

    Private Function Schalter(ByVal Wert As Object) As Boolean
        If Wert Is DBNull.Value Then Return False
        Return CBool(Wert)
    End Function

    Private Function Kommando(ByVal Verbindung As DatenbankVerbindung, ByVal Sql As String, ByVal Werte() As Object) As Common.DbCommand
        Dim cmd As Common.DbCommand = Verbindung.Verbindung.CreateCommand()
        cmd.CommandText = Sql
        For i As Integer = 0 To Werte.Length - 1
            Dim p As Common.DbParameter = cmd.CreateParameter()
            p.ParameterName = "@p" & i
            p.Value = Werte(i)
            cmd.Parameters.Add(p)
        Next
        If Verbindung.Verbindung.State <> ConnectionState.Open Then Verbindung.Verbindung.Open()
        Return cmd
    End Function

    Private Function Abfrage(ByVal Verbindung As DatenbankVerbindung, ByVal Sql As String, ByVal ParamArray Werte() As Object) As DataTable
        Dim Tabelle As New DataTable
        Using cmd As Common.DbCommand = Kommando(Verbindung, Sql, Werte)
            Using Leser As Common.DbDataReader = cmd.ExecuteReader()
                Tabelle.Load(Leser)
            End Using
        End Using
        Return Tabelle
    End Function

    Private Sub Befehl(ByVal Verbindung As DatenbankVerbindung, ByVal Sql As String, ByVal ParamArray Werte() As Object)
        Using cmd As Common.DbCommand = Kommando(Verbindung, Sql, Werte)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

End Module
