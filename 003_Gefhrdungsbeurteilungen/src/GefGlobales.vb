' Holds the program-wide state for the assessment documents and the helpers that work on it. The
' shared fields keep the two database connections (GefVerbindung and DATBAUNEU), paths and feature
' switches, and the properties re-read their values from GefVerbindung on every get.
' DupliziereGefBU copies a document from one connection to another. It asks
' ModulKopierenNotwendig, through VergleicheTabs, whether a module must be copied, and it calls
' KopiereKnotenFuerModul recursively, which calls ImportiereMassInhalt and fills two dictionaries
' that map old to new numbers for the content rows copied next. HoleKommentarzurAusgabe builds
' output text through GefBUHoleTextGelbBest, pfcGetDbl, HoleTextAusHeft and fcRgwAusgabeText. Most
' errors are reported through clsJvErr.jvErr and are not passed on to the caller.
Imports lorreVel

Public Class GefGlobales
    Public Const gTxtF1msg As String = "Für kontextbezogene Informationen schließen Sie bitte dieses Hinweisfenster und drücken dann die F1-Taste."
#Region "Public Declarations"
    ''' <summary>
    ''' Maps a ZeilenTypNr to its file and label and is filled only by Gefzeilenlesen. It is
    ''' declared without New, so a dictionary must be assigned before that method runs.
    ''' </summary>
    Public Shared GefZeilen As Dictionary(Of Integer, ZeilenTypInhalt)
    ''' <summary>
    ''' Gefährdungsname selects its title row by this number, so it must be set before that property
    ''' is read.
    ''' </summary>
    Public Shared AktuelleGefBUNr As Integer 'Die Nummer der aktuellen Gef.Beurteilung 
    Public Shared gSQL As Boolean = False
    Public Shared GefLIAlleSqlDatenbanken As SortedList(Of String, Integer) = New SortedList(Of String, Integer)
    Public Shared GefEditorRecht As Integer
    Public Shared GefEditorLoeFrage As Boolean
    Public Shared Rechtschreibung As Boolean 'SpellChecker eingebunden ?
    Public Shared AmsIstScharf As Boolean ' Bedeutung : in Version 4 sahen die Bedingungen, die das Programm prüfen muss anders aus, hierdurch wird das aktuelle System ausgesetzt
    'Pfade
    Public Shared SymboleVerzeichnis As String
    Public Shared amsBild As String
    Public Shared ReportVerzeichnis As String
    Public Shared gRepDef As String
    Public Shared gUserDocpath As String
    Public Shared gPathFixedDc As Boolean
    Public Shared gUserDataPath As String
    Public Shared gStrMisc As String
    Public Shared gStrLlPfad As String
    ''' <summary>
    ''' Relative folder name; InitializeDebugPaths builds the same "Bilder\" folder under the
    ''' application directory for SymboleVerzeichnis.
    ''' </summary>
    Public Shared gStrBildPfad As String = "Bilder\"
    'BUsteuerung
    Public Shared gMassLoeAbfrage As Boolean 'muss vorher abgefragt werden, ob Maßnahmen gelöscht werden dürfen.
    Public Shared gMassBearbeiten As Boolean
    Public Shared gMassSpeichern As Boolean 'Der Editor kann Maßnahmen speichern.
    Public Shared gRisikoBewerten As Boolean = True ' Es werden Risikozahlwerte vergeben, falls nicht dann steuert dieses Endschalter die entsprechenden Bedingungen off
    Public Shared gMutterschutzHinweiszeigen As Boolean = True
    Public Shared gZeiten As Boolean = True
    Public Shared gBolGefShowOldMass As Boolean = True
    ''' <summary>
    ''' Main connection, used by the two properties, by LogoDateiErstellen and by
    ''' HoleKommentarzurAusgabe when SoderA is not 0.
    ''' </summary>
    Public Shared GefVerbindung As lorreVel.DatenbankVerbindung
    ''' <summary>
    ''' Second connection, used by HoleKommentarzurAusgabe for the Kommentar table and for resolving
    ''' every comment row into its text.
    ''' </summary>
    Public Shared DATBAUNEU As lorreVel.DatenbankVerbindung
    Public Shared gScale As Single ' momentaner scaling factor
    Public Shared gBtnSz As Integer 'megaButtonSize value
    Public Shared gJvDebug As Boolean = False

#End Region


#Region "Propertys"

    ''' <summary>
    ''' The getter queries the database on each read and overwrites the backing field, so a value
    ''' written through the setter is replaced by the next read. The getter has no handler, so an
    ''' empty result makes Rows(0) raise to the caller.
    ''' </summary>
    Public Shared Property Unternehmensnahme As String
        Get
            Dim datFirma As New DBDaten(GefVerbindung)
            datFirma.HoleDaten(StringTable.aya(28370), True, False)
            mUnternehmensname = datFirma.Tabelle.Rows(0)(StringTable.aya(6734)).ToString
            Return mUnternehmensname
        End Get
        Set(value As String)
            mUnternehmensname = value
        End Set
    End Property


    ''' <summary>
    ''' The title is used only when exactly one row matches AktuelleGefBUNr. Zero rows, or more than
    ''' one, return the fixed StringTable text instead, and the backing field keeps its previous
    ''' value.
    ''' </summary>
    Public Shared Property Gefährdungsname As String
        Get
            Dim datGef As New DBDaten(GefVerbindung)
            Dim bGeladen As Boolean = datGef.HoleDaten(StringTable.aya(60828) & AktuelleGefBUNr, True, False)
            If datGef.AnzahlZeilen = 1 Then
                mGefaehrdungsname = datGef.Tabelle.Rows(0)("Titel").ToString
                Return mGefaehrdungsname
            Else
                Return StringTable.aya(60895)
            End If
        End Get
        Set(value As String)
            mGefaehrdungsname = value
        End Set
    End Property

    Private Shared mUnternehmensname As String = ""
    Private Shared mGefaehrdungsname As String = ""
    Public Shared gType As Integer 'Customer type, currently only one type exists
    Public Shared txtMaNuNeu As String
    Public Shared txtGbModule As String 'Ausgabetext für Module im Report Gefbu
    Public Shared LogoDatei As String = ""


#End Region

    ''' <summary>
    ''' The members have explicit numbers 1 to 5, so reordering them does not change the integer
    ''' each one stands for.
    ''' </summary>
    Public Enum Zustand
        Aktiv = 1
        Passiv = 2
        Ausgeschieden = 3
        Vorhanden = 4
        Gelöscht = 5
    End Enum
#Region "Konstruktor"
#End Region


#Region "Hilfsklassen"
    ''' <summary>
    ''' Pairs a data value with a display text. Because ToString returns Description, list controls
    ''' show the text while Value carries the object.
    ''' </summary>
    Public Class ValueDescriptionPair
        ''' <summary>
        ''' Wird für Faktoren beim Ausgeben von Infos benötigt. Wenn beim ausgeben von Infos alle Werte ausgelesen werden, die zur anzeige
        ''' benötigt werden, ist es möglich (sieht man an der Beschreibung der ursprünglichen Funktion: "Die Werte aus allen Controls auslesen und in den Knoten zurückspeichern.")
        ''' damit Speicherprobleme zu bekommen.
        ''' </summary>
        ''' <remarks></remarks>
        Public Value As Object
        Public Description As String


        Public Sub New(ByVal NewValue As Object, ByVal NewDescription As String)
            Value = NewValue
            Description = NewDescription
        End Sub

        Public Overrides Function ToString() As String
            Return Description
        End Function
    End Class
    Public Class clsDesign
        ''' <summary>
        ''' Gives every grid passed in the same look. EnableHeadersVisualStyles must be False, or
        ''' the header back colours set below are ignored by the visual style. Any failure is
        ''' reported and the grid keeps whatever was already applied.
        ''' </summary>
        Public Shared Sub dgvStds(ByVal dgv As DataGridView)
            Try
                With dgv
                    .EnableHeadersVisualStyles = False
                    .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
                    .GridColor = SystemColors.ActiveCaption
                    .ColumnHeadersDefaultCellStyle.BackColor = dgvCol2

                    .ColumnHeadersDefaultCellStyle.SelectionBackColor = dgvCol2
                    .ColumnHeadersDefaultCellStyle.SelectionForeColor = Color.White
                    .DefaultCellStyle.SelectionForeColor = Color.White
                    .DefaultCellStyle.SelectionBackColor = dgvColHlgt
                    .AlternatingRowsDefaultCellStyle.BackColor = dgvCol1
                End With
                ' One Font instance is shared by the cell style and the header style, so both use
                ' the same face and size.
                Dim fnt As New Font("Calibri", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
                dgv.DefaultCellStyle.Font = fnt
                dgv.ColumnHeadersDefaultCellStyle.Font = fnt
            Catch ex As Exception
                clsJvErr.jvErr(ex, True)
            End Try

        End Sub
    End Class
#End Region

    ''' <summary>
    ''' Points SymboleVerzeichnis at the "Bilder" folder beside the executable. gJvDebug is only
    ''' ever switched on here, when a debugger is attached, and never back off.
    ''' </summary>
    Friend Shared Sub InitializeDebugPaths(Modus As Integer)
        Dim Pfad As String = My.Application.Info.DirectoryPath & "\Bilder\"
        SymboleVerzeichnis = Pfad
        If Debugger.IsAttached Then gJvDebug = True
    End Sub

    ''' <summary>
    ''' Writes the stored logo to a file and returns its path, but only while LogoDatei is still
    ''' empty. Every other outcome returns "": a LogoDatei already set, no Logos row with A_BildNr
    ''' 1, a null A_Bild, text that is not Base64, or any exception. The method does not assign
    ''' LogoDatei itself.
    ''' </summary>
    Public Shared Function LogoDateiErstellen() As String
        Try
            If String.Equals(LogoDatei, "") Then
                Dim pfcair As New DBDaten(GefVerbindung)
                '.. Zustände lesen (Angestellt, Azubi, ...)
                Dim bGeladen As Boolean = pfcair.HoleDaten("Select *from Logos where A_BildNr = 1 ", True, False)
                Dim Filename As String = ""
                If pfcair.AnzahlZeilen = 0 Then
                    Return ""
                End If
                If pfcair.Tabelle.Rows(0)("A_Bild") Is System.DBNull.Value Then Return ""
                Dim ImgBytes As Byte()
                Try
                    ' FromBase64String raises on text that is not valid Base64, and that case is
                    ' mapped to an empty result instead of an error report.
                    ImgBytes = Convert.FromBase64String(pfcair.Tabelle.Rows(0)("A_Bild").ToString)
                Catch
                    Return ""
                End Try
                If ImgBytes IsNot Nothing Then
                    Dim imgFromBytes As Image
                    Dim imgConverter As New ImageConverter()
                    imgFromBytes = CType(imgConverter.ConvertFrom(ImgBytes), Image)
                    ' The file always goes to the same name under the user's application-data
                    ' folder, so each call overwrites the previous logo file.
                    Filename = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\Unternehmenslogo.jpg"
                    imgFromBytes.Save(Filename)
                Else
                    Return ""
                End If
                Return Filename
            Else
                Return ""
            End If
        Catch ex As Exception
            Basisklassen.Globales.Fehlermeldung(ex, "", "LogoDateiErstellen")
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Loads every row of Zeilen into GefZeilen, keyed by ZeilenTypNr. A key that is already
    ''' present makes Add raise. The handler then reports the error and the loop stops, keeping the
    ''' rows added so far, so a second call without clearing fails on its first row.
    ''' </summary>
    Shared Sub Gefzeilenlesen(DBNEU As lorreVel.DatenbankVerbindung)
        Try
            Dim datneu As New DBDaten(DBNEU)
            datneu.HoleDaten("Select * from Zeilen order by ZeilenType", True, False)
            Dim zti As ZeilenTypInhalt
            Dim ZeilenNummer As Integer
            For Each r As DataRow In datneu.Tabelle.Rows
                zti = New ZeilenTypInhalt
                zti.ZDatei = r("Datei").ToString
                zti.ZName = r("Bez").ToString
                ' Integer.Parse raises on a null or non-numeric ZeilenTypNr, which ends the loop
                ' the same way a duplicate key does.
                ZeilenNummer = Integer.Parse(r("ZeilenTypNr").ToString)
                GefZeilen.Add(ZeilenNummer, zti)
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the short date pattern of the current thread's culture, for example "dd.MM.yyyy"
    ''' under German settings, so dates follow the user's regional format.
    ''' </summary>
    Public Shared Function HoleDatumsFormat() As String
        Return Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern.ToString
    End Function

    ''' <summary>
    ''' Strips the folder and the last extension. For example "C:\a\b.report.lst" is split at "\" to
    ''' give "b.report.lst", then at "." to give b, report, lst, and joining all but the last part
    ''' returns "b.report". Nothing returns Nothing, and a name without any point returns "".
    ''' </summary>
    Public Shared Function GetFilename(ByVal FullPath As String) As String
        Select Case FullPath
            Case Nothing
                Return Nothing
            Case Else
                Dim SlashArray As String() = Split(FullPath, "\")
                Dim PointArray As String() = Split(SlashArray(UBound(SlashArray)), ".")
                PointArray(UBound(PointArray)) = Nothing
                ' Shrinking the array by one drops the extension, leaving an empty array when the
                ' name had only one part.
                ReDim Preserve PointArray(UBound(PointArray) - 1)
                Return Join(PointArray, ".")
        End Select
    End Function
    ''' <summary>
    ''' Returns Verweis when it is not null and Link otherwise; a null Link gives "" through
    ''' DBNull.ToString. A row lacking either column raises, which is reported and answered with "".
    ''' </summary>
    Public Shared Function MeinRegelwerkVerweis(Zeile As DataRow) As String
        Try
            If Not IsDBNull(Zeile("Verweis")) Then
                Return Zeile("Verweis").ToString
            Else
                Return Zeile("Link").ToString
            End If
        Catch ex As Exception
            Basisklassen.Globales.Fehlermeldung(ex, StringTable.aya(60912), "MeinRegelwerkVerweis")
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Copies one document, with its GBUTyp entries, content rows, measure rows and v_Eins rows,
    ''' from QuellDB into ZielDB. NeueGefBuNr receives the new document number. Module nodes are
    ''' copied first when needed, and their old-to-new numbers are kept in two dictionaries so that
    ''' the content and measure rows copied afterwards point at the copies.
    ''' </summary>
    Public Shared Sub DupliziereGefBU(QuellDB As lorreVel.DatenbankVerbindung, AlteGefBUNr As Integer, ZielDB As lorreVel.DatenbankVerbindung, ByRef NeueGefBuNr As Integer)
        Try
            Dim drNeuBu As DataRow
            Dim dNeuBu As New DBDaten(ZielDB)
            Dim dSqlZiel As New DBDaten(ZielDB)
            Dim strSQL As String
            Dim bIstGleicheDB As Boolean
            Dim lstModNichtkopiert As New List(Of String)
            Dim dMa As New DBDaten(QuellDB)
            Dim ZielDat As New DBDaten(ZielDB)
            Dim mtnNeu As Integer = -1

            ' NeueGefBuNr is -1 until the new row is saved, so a caller sees -1 when the source
            ' document does not exist or the copy fails before the insert.
            NeueGefBuNr = mtnNeu
            ' Querying for number -1 yields an empty table that carries the schema, and new rows
            ' are added to it. The same pattern is used for GBUTyp, GBUInhalt, GBUTAB and
            ' MassnahmenTexte below.
            Dim bGeladen As Boolean = dNeuBu.HoleDaten("Select * from Gefaehrdungsbeurteilung where GefBU_Nr = -1", True, False)
            Dim datalt As New DBDaten(QuellDB)
            datalt.HoleDaten("Select * from Gefaehrdungsbeurteilung where GefBU_Nr = " & AlteGefBUNr, True, False)
            If datalt.AnzahlZeilen = 0 Then
                MsgBox("Dokument existiert nicht")
                Exit Sub
            End If
            Dim drAltBu As DataRow = datalt.Tabelle.Rows(0)

            drNeuBu = dNeuBu.Tabelle.NewRow
            drNeuBu("Titel") = drAltBu("Titel")
            drNeuBu("Version") = drAltBu("Version")
            ' Only the title and version are carried over. Az is cleared and the creation date
            ' becomes today.
            drNeuBu("Az") = DBNull.Value
            drNeuBu("Erstelldatum") = Now.Date
            dNeuBu.Tabelle.Rows.Add(drNeuBu)
            dNeuBu.Speichern()
            ' The table was loaded empty, so after saving, its single row is the new document, and
            ' its GefBU_Nr is the new number.
            NeueGefBuNr = Integer.Parse(dNeuBu.Tabelle.Rows(0)("GefBU_Nr").ToString)
            '... Gefährdung übertragen
            Dim daQueue As New DBDaten(QuellDB)
            Dim dzQueue As New DBDaten(ZielDB)
            Dim dmQueue As New DBDaten(QuellDB)
            Dim dAltModul As New DBDaten(QuellDB)

            Dim NeueMassnahmenZuModuleNr As New Dictionary(Of Integer, Integer)
            Dim NeueGefährdungenzuModulNr As New Dictionary(Of Integer, Integer)
            Dim strTxt As String

            ' Builds an identity text per connection: the data source alone for Access, and data
            ' source plus "\" plus database name otherwise. Equal texts are treated as the same
            ' database.
            If String.Equals(QuellDB.DBType.ToUpper, "ACCESS") Then
                strTxt = QuellDB.Verbindung.DataSource
            Else
                strTxt = QuellDB.Verbindung.DataSource & "\" & QuellDB.Verbindung.Database
            End If
            Dim strTxt2 As String
            If String.Equals(ZielDB.DBType.ToUpper, "ACCESS") Then
                strTxt2 = ZielDB.Verbindung.DataSource
            Else
                strTxt2 = ZielDB.Verbindung.DataSource & "\" & ZielDB.Verbindung.Database
            End If
            If String.Equals(strTxt, strTxt2) Then
                bIstGleicheDB = True
            Else
                bIstGleicheDB = False
            End If

            daQueue.HoleDaten("Select * from GBUFkt where Gefaehrdungsbeurteilung = " & AlteGefBUNr, True, False)
            For Each drQuDok As DataRow In daQueue.Tabelle.Rows
                Dim KnotenNummer As Integer = Integer.Parse(drQuDok("Knoten").ToString)
                ' A module is copied only when the entry is marked istModul = 1, the two
                ' connections differ, and no matching module exists in the target. KnotenNummer is
                ' passed ByRef, so when the copied root has Zeilentyp 2 it becomes the new node
                ' number, and the GBUTyp row below then points at the copy.
                If Integer.Parse(drQuDok("istModul").ToString) = 1 AndAlso Not String.Equals(strTxt, strTxt2) AndAlso ModulKopierenNotwendig(KnotenNummer, QuellDB, ZielDB) Then
                    dAltModul.HoleDaten("Select * from GBUTab where GBUtab_Nr = " & drQuDok("Knoten").ToString, True, False)
                    If dAltModul.AnzahlZeilen > 0 Then KopiereKnotenFuerModul(dAltModul.Tabelle.Rows(0), QuellDB, ZielDB, KnotenNummer, 0, NeueMassnahmenZuModuleNr, NeueGefährdungenzuModulNr, lstModNichtkopiert)
                End If

                ' The table is reloaded empty on each pass, so after the save Rows(0) is exactly
                ' the GBUTyp row just added, and its TypeNr becomes ZielBUTypNR.
                dzQueue.HoleDaten("Select * from GBUTyp Where GBUTyp_Nr = -1", True, False)
                Dim drZiel As DataRow = dzQueue.Tabelle.NewRow
                drZiel("GefBU") = NeueGefBuNr
                drZiel("istModul") = drQuDok("istModul")
                drZiel("Knoten") = KnotenNummer
                drZiel("Reihenfolge") = drQuDok("Reihenfolge")
                dzQueue.Tabelle.Rows.Add(drZiel)
                dzQueue.Speichern()

                'BUTypNrZiel gibt den aktuellen Knoten an im Zieldokument
                Dim ZielBUTypNR As Integer = Integer.Parse(dzQueue.Tabelle.Rows(0)("TypeNr").ToString)

                dmQueue.HoleDaten("Select * from GBUInhalt Where GBUtabNr = " & drQuDok("TypeNr").ToString, True, False)
                For Each drTyp As DataRow In dmQueue.Tabelle.Rows
                    ' A missing istModul is derived from the hazard number. For example, 1234 is
                    ' below 50000 and gives 1, while 50001 gives 0.
                    If drTyp("istModul") Is DBNull.Value Then
                        If Integer.Parse(drTyp("Gefaehrdung").ToString) < 50000 Then
                            drTyp("istModul") = 1
                        Else
                            drTyp("istModul") = 0
                        End If
                    End If
                    Dim QuelleMobNr As Integer
                    ' Hazards that belonged to a module copied in this run are redirected to the
                    ' new node number; all others keep their source number.
                    If NeueGefährdungenzuModulNr.ContainsKey(Integer.Parse(drTyp("Gefaehrdung").ToString)) Then
                        QuelleMobNr = NeueGefährdungenzuModulNr(Integer.Parse(drTyp("Gefaehrdung").ToString))
                    Else
                        QuelleMobNr = Integer.Parse(drTyp("Gefaehrdung").ToString)
                    End If

                    ' The insert text is a StringTable prefix followed by the hazard number, the
                    ' new GBUTyp number, istModul, ReihenFolge, a StringTable separator and
                    ' VorlageTyp, and it is run directly on the target.
                    strSQL = StringTable.aya(56176)
                    strSQL = strSQL & QuelleMobNr & "," & ZielBUTypNR & "," & drTyp("istModul").ToString & "," & drTyp("ReihenFolge").ToString & StringTable.aya(6206) & drTyp("VorlageTyp").ToString & ")"
                    dSqlZiel.pfcSqlCmd(strSQL, False)
                Next

                Dim datmassnTo As New DBDaten(QuellDB)
                datmassnTo.HoleDaten("Select * from GBUInhaltZuMass where GBUInhalt = " & drQuDok("TypeNr").ToString, True, False)
                Dim dattypNeu As New DBDaten(ZielDB)
                dattypNeu.HoleDaten("Select * from GBUInhalt Where GBUInhalt_Nr = -1", True, False)
                Dim dazumass As New DBDaten(ZielDB)
                For Each dzeilemass As DataRow In datmassnTo.Tabelle.Rows
                    Dim drTypNeu As DataRow = dattypNeu.Tabelle.NewRow

                    ' For a measure whose node was copied, the new number is used and its text is
                    ' read fresh from the target MassnahmenTexte, taking the first column of the
                    ' first row. Otherwise the number and text are taken over unchanged.
                    If NeueMassnahmenZuModuleNr.ContainsKey(Integer.Parse(dzeilemass("Massnahme").ToString)) Then
                        drTypNeu("Massnahme") = NeueMassnahmenZuModuleNr(Integer.Parse(dzeilemass("Massnahme").ToString))
                        dazumass.HoleDaten("Select Massnahmentexte from MassnahmenTexte Where Mass_Nr  = " & drTypNeu("Massnahme").ToString, True, False)
                        drTypNeu("Maßnahme_Text") = dazumass.Tabelle.Rows(0)(0)
                    Else
                        drTypNeu("Massnahme") = dzeilemass("Massnahme")
                        drTypNeu("Maßnahme_Text") = dzeilemass("Maßnahme_Text")
                    End If
                    drTypNeu("GBUInhaltNr") = ZielBUTypNR
                    drTypNeu("istModul") = dzeilemass("istModul")
                    drTypNeu("VorlageTyp") = dzeilemass("VorlageTyp")
                    drTypNeu("RisikoZahlNeu") = dzeilemass("RisikoZahlNeu")
                    drTypNeu("ErledigtAm") = dzeilemass("ErledigtAm")
                    drTypNeu(StringTable.aya(4449)) = dzeilemass(StringTable.aya(6228))


                    ' Within the same database the responsible person and name are kept; when
                    ' copying to another database both are cleared.
                    If bIstGleicheDB Then
                        drTypNeu("Verantwortlich") = dzeilemass("Verantwortlich")
                        drTypNeu("VerantwortlichName") = dzeilemass("VerantwortlichName")
                    Else
                        drTypNeu("Verantwortlich") = DBNull.Value
                        drTypNeu("VerantwortlichName") = DBNull.Value
                    End If

                    drTypNeu("RisikowertNeu") = dzeilemass("RisikowertNeu")
                    drTypNeu("vorMassnahmen") = dzeilemass("vorMassnahmen")
                    drTypNeu("RisikowertAlt") = dzeilemass("RisikowertAlt")
                    drTypNeu("RisikoZahlAlt") = dzeilemass("RisikoZahlAlt")
                    drTypNeu("Massnahmen") = dzeilemass("Massnahmen")
                    drTypNeu(StringTable.aya(44310)) = dzeilemass(StringTable.aya(44310))
                    drTypNeu(StringTable.aya(6315)) = dzeilemass(StringTable.aya(6315))
                    drTypNeu(StringTable.aya(6308)) = dzeilemass(StringTable.aya(6308))


                    dattypNeu.Tabelle.Rows.Add(drTypNeu)
                    ' The v_Eins rows for this measure and machine are copied column by column
                    ' from index 1 onward, so column 0 is not copied. The target table's columns
                    ' must line up with the view's by position, and each copy is attached to the
                    ' new GBUTyp entry.
                    dMa.HoleDaten("Select * from v_Eins where GefMatres_Nr= " & dzeilemass("Massnahme").ToString & StringTable.aya(61317) & dzeilemass("vorhandeneMasch_Nr").ToString, True, False)
                    If dMa.AnzahlZeilen > 0 Then
                        ZielDat.HoleDaten(StringTable.aya(61367), False, False)
                        For Each drMaRes As DataRow In dMa.Tabelle.Rows
                            Dim drNeuMaRes As DataRow = ZielDat.Tabelle.NewRow
                            For i = 1 To ZielDat.Tabelle.Columns.Count - 1
                                drNeuMaRes(i) = drMaRes(i)
                            Next
                            drNeuMaRes("GBUInhalt") = ZielBUTypNR
                            ZielDat.Tabelle.Rows.Add(drNeuMaRes)
                        Next
                        ZielDat.Speichern()
                    End If
                Next
                ' Measure rows are saved once per GBUTyp entry, after all of them have been added.
                dattypNeu.Speichern()

            Next


            ' KopiereKnotenFuerModul adds one "renamed to" line for each copied Zeilentyp 2 node,
            ' and when there is any line, they are all shown together in one message box.
            If lstModNichtkopiert.Count > 0 Then 'Meldung anzeigen
                Dim txtFehlmeldung As String = StringTable.aya(61386) & lstModNichtkopiert.Count.ToString & " Module wurden nicht übernommen" & vbCrLf
                txtFehlmeldung += "Folgende Module konnten nicht übernommen werden, die jeweiligen Zielknoten bestehen bereits, ansonsten werden die Module übernommen:" & vbCrLf
                For Each s In lstModNichtkopiert
                    txtFehlmeldung = txtFehlmeldung & vbCrLf & s
                Next
                MsgBox(txtFehlmeldung, MsgBoxStyle.Information, "Module konnten nicht kopiert werden")
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Recursively copies a GBUTAB node from QuellDB to ZielDB, then its children, meaning the rows
    ''' whose Ebene is the node's number, in reihenfolge order. Hazard nodes (Zeilentyp 6 to 15) are
    ''' recorded in GefAltNeu, and measure nodes (16 and up) in MassAltNeu after their texts are
    ''' copied. GefBUnr receives the new number only for Zeilentyp 2. Child calls pass the local
    ''' UnterGefBUnr, so the caller's value is not overwritten. A failure is reported and skips that
    ''' node's remaining steps.
    ''' </summary>
    Public Shared Sub KopiereKnotenFuerModul(KopierReihe As DataRow, QuellDB As lorreVel.DatenbankVerbindung, ZielDB As lorreVel.DatenbankVerbindung, ByRef GefBUnr As Integer, VaterNr As Integer, MassAltNeu As Dictionary(Of Integer, Integer), GefAltNeu As Dictionary(Of Integer, Integer), Lineuenamen As List(Of String))
        Dim UnterGefBUnr As Integer
        Try
            Dim datAltMod As New DBDaten(ZielDB)
            Dim dtNeuKno As New DBDaten(ZielDB)
            Dim AktKnoneu As DataRow

            Dim bboo As Boolean = dtNeuKno.HoleDaten("Select * from GBUTAB where GBUTAB_Nr = -1", True, False)

            AktKnoneu = dtNeuKno.Tabelle.NewRow

            AktKnoneu("Bez") = KopierReihe("Bez")

            ' A Zeilentyp 2 node gets a free prefix from FreieModulNamenermiteln that replaces its
            ' first four characters. For example, with a prefix of "Q007", "Q001 Text" becomes
            ' "Q007 Text". Replace changes every occurrence of those four characters, and a Bez
            ' shorter than four characters raises.
            If Integer.Parse(KopierReihe("Zeilentyp").ToString) = 2 Then
                Dim NewModList As New List(Of String)
                Dim AlterModulname As String
                Dim NewKopfName As String = ""
                GefBUAnwenderEditor.FreieModulNamenermiteln(NewModList, NewKopfName, ZielDB)
                AlterModulname = AktKnoneu("Bez").ToString
                Dim alterKopfName As String = AktKnoneu("Bez").ToString.Substring(0, 4)
                AktKnoneu("Bez") = AktKnoneu("Bez").ToString.Replace(alterKopfName, NewKopfName)
                Lineuenamen.Add(AlterModulname & " umbenannt in: " & AktKnoneu("Bez").ToString)
            End If

            If Integer.Parse(KopierReihe("Zeilentyp").ToString) = 2 Then
                AktKnoneu("Ebene") = DBNull.Value
                ' A Zeilentyp 2 node becomes a top node without Ebene and is placed after the
                ' highest reihenfolge in the target. For example, a maximum of 41 gives 42, and an
                ' empty or null maximum leaves 1.
                datAltMod.HoleDaten("Select max(reihenfolge) from GBUTAB", True)
                AktKnoneu("Reihenfolge") = 1
                If datAltMod.AnzahlZeilen > 0 AndAlso datAltMod.Tabelle.Rows(0)(0) IsNot DBNull.Value Then
                    AktKnoneu("Reihenfolge") = Integer.Parse(datAltMod.Tabelle.Rows(0)(0).ToString) + 1
                End If


            Else
                ' Every other node hangs under the new parent number passed in and keeps its
                ' source order.
                AktKnoneu("Ebene") = VaterNr
                AktKnoneu("Reihenfolge") = KopierReihe("reihenfolge")
            End If
            AktKnoneu("Zeilentyp") = KopierReihe("Zeilentyp")
            AktKnoneu("istModul") = KopierReihe("istModul")
            ' HeftVorlageNr is taken over only for rows marked as module.
            If CBool(AktKnoneu("istModul")) Then AktKnoneu("HeftVorlageNr") = KopierReihe("HeftVorlageNr")

            dtNeuKno.Tabelle.Rows.Add(AktKnoneu)
            dtNeuKno.Speichern()
            ' The table was loaded empty, so Rows(0) after the save is the new node.
            Dim NeueKnotenNummer As Integer = Integer.Parse(dtNeuKno.Tabelle.Rows(0)("GBUTab_Nr").ToString)

            If Integer.Parse(AktKnoneu("Zeilentyp").ToString) = 2 Then GefBUnr = NeueKnotenNummer
            If CInt(AktKnoneu("Zeilentyp")) >= 6 And CInt(AktKnoneu("Zeilentyp")) <= 15 Then
                If Not GefAltNeu.ContainsKey(Integer.Parse(KopierReihe("GBUTab_Nr").ToString)) Then GefAltNeu.Add(Integer.Parse(KopierReihe("GBUTab_Nr").ToString), NeueKnotenNummer)
            End If

            Dim datci As New DBDaten(QuellDB)

            ' Children are read from the source connection by the old node number, while each
            ' child is written under the new number.
            datci.HoleDaten("Select * from GBUTAB where Ebene = " & KopierReihe("GBUTab_Nr").ToString & " Order by reihenfolge ASC", True, False)
            For Each dr As DataRow In datci.Tabelle.Rows
                KopiereKnotenFuerModul(dr, QuellDB, ZielDB, UnterGefBUnr, NeueKnotenNummer, MassAltNeu, GefAltNeu, Lineuenamen)
            Next
            ' Maßnahmentexte kopieren
            If Integer.Parse(KopierReihe("Zeilentyp").ToString) >= 16 Then
                ImportiereMassInhalt(Integer.Parse(KopierReihe("GBUTAB_Nr").ToString), Integer.Parse(dtNeuKno.Tabelle.Rows(0)("GBUTAB_Nr").ToString), QuellDB, ZielDB)
                If Not MassAltNeu.ContainsKey(Integer.Parse(KopierReihe("GBUTab_Nr").ToString)) Then
                    MassAltNeu.Add(Integer.Parse(KopierReihe("GBUTab_Nr").ToString), NeueKnotenNummer)
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Copies every MassnahmenTexte row of KopStammnr into ZielDB under NeuStammNr. It then writes
    ''' one Massnahmen statement for NeuStammNr with montorisieren and bcFGefBeseitig as 0 or 1,
    ''' adding Kennung only when it is not null. Nothing is written to Massnahmen when the source
    ''' has no row.
    ''' </summary>
    Public Shared Sub ImportiereMassInhalt(KopStammnr As Integer, NeuStammNr As Integer, QuellDB As lorreVel.DatenbankVerbindung, ZielDB As lorreVel.DatenbankVerbindung)
        Try
            Dim AlteMassnahmeHolen As New DBDaten(QuellDB)
            Dim neue As New DBDaten(ZielDB)
            Dim bGeladen As Boolean = AlteMassnahmeHolen.HoleDaten("Select * from MassnahmenTexte where Mass_Nr = " & KopStammnr, True, False)
            Dim strSQL As String
            If AlteMassnahmeHolen.AnzahlZeilen > 0 Then
                Dim neueTexte As New DBDaten(ZielDB)
                neueTexte.HoleDaten("Select * from MassnahmenTexte where Mass_Nr = -1", True, False)
                For Each r As DataRow In AlteMassnahmeHolen.Tabelle.Rows
                    Dim drNeuText As DataRow = neueTexte.Tabelle.NewRow
                    drNeuText("Massnahmentexte") = r("Massnahmentexte")
                    drNeuText("Mass_Nr") = NeuStammNr
                    neueTexte.Tabelle.Rows.Add(drNeuText)
                Next
                neueTexte.Speichern()
            End If
            Dim qthol As New DBDaten(QuellDB)
            Dim qtNeu As New DBDaten(ZielDB)
            qthol.HoleDaten("Select * from Massnahmen where Mass_Nr = " & KopStammnr, True, False)
            If qthol.AnzahlZeilen > 0 Then
                Dim drm As DataRow = qthol.Tabelle.Rows(0)
                strSQL = "Update Massnahmen Set "
                ' A null flag counts as False and is written as 0; True is written as 1.
                Dim montorisieren As Boolean = If(drm("montorisieren") Is DBNull.Value, False, CBool(drm("montorisieren")))
                Dim bcFGefBeseitigBild As Integer = If(montorisieren = True, 1, 0)
                Dim bGefahrAusInBetrieb As Boolean = If(drm("bcFGefBeseitig") Is DBNull.Value, False, CBool(drm("bcFGefBeseitig")))
                Dim bcFGefBeseitig As Integer = If(bGefahrAusInBetrieb = True, 1, 0)
                If drm("Kennung") Is DBNull.Value Then
                    strSQL = strSQL & NeuStammNr & StringTable.aya(59402) & bcFGefBeseitigBild & "," & bcFGefBeseitig & ")"
                Else
                    Dim KennungOriginal As Object = drm("Kennung")
                    ' Doubling each apostrophe keeps Kennung inside its SQL text literal; for
                    ' example, a'b is written as a''b.
                    strSQL = strSQL & NeuStammNr & StringTable.aya(59405) & drm("Kennung").ToString.Replace("'", "''") & StringTable.aya(59392) & bcFGefBeseitigBild & "," & bcFGefBeseitig & ")"
                End If
                neue.pfcSqlCmd(strSQL, False)

            End If


        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Returns False only when the target has a module whose name ends with the same text and whose
    ''' joined content compares equal through VergleicheTabs. Every other case returns True,
    ''' including errors. The name is taken from the eighth character onward; for example,
    ''' "1234567Name" gives "Name", which matches any target Bez ending in "Name". A Bez of fewer
    ''' than seven characters raises, which is reported and answered with True.
    ''' </summary>
    Public Shared Function ModulKopierenNotwendig(AltModZeilenr As Integer, QuellDB As lorreVel.DatenbankVerbindung, ZielDB As lorreVel.DatenbankVerbindung) As Boolean
        'Vergleicht ob ein Modul in ein anderes Dokument kopiert werden kann
        Try
            Dim AktNeu As New DBDaten(QuellDB)
            Dim AktAlt As New DBDaten(ZielDB)
            Dim strSQl, strTotalerSql As String
            Dim AltdRQuelle As New DBDaten(QuellDB)
            Dim AltdRZiel As New DBDaten(ZielDB)
            AktNeu.HoleDaten("Select Bez from Gbutab where GBUTAB_Nr = " & AltModZeilenr, True, False)
            Dim ModulnameAlt As String = AktNeu.Tabelle.Rows(0)("Bez").ToString
            Dim ModulnameNeu As String = ModulnameAlt.Substring(7, ModulnameAlt.Length - 7)
            ModulnameAlt = ModulnameNeu
            AktAlt.HoleDaten("Select * from Gbutab where Bez like '%" & ModulnameAlt.Replace("'", "''") & "' ", True, False)

            If AktAlt.AnzahlZeilen > 0 Then

                ' The join gives one row per content entry, holding its measure number, module
                ' flag, measure text, montorisieren and Kennung, so two modules are compared by
                ' the content they hold.
                strTotalerSql = "SELECT GBUTAB.Bez, GBUInhalt.Massnahme, GBUInhalt.IstModul, "
                strTotalerSql &= "MassnahmenTexte.Massnahmentexte, Massnahmen.montorisieren,Massnahmen.Kennung,GBUInhalt.GBUInhalt_Nr "
                strTotalerSql &= "FROM ((GBUTAB "
                strTotalerSql &= "INNER JOIN GBUInhalt ON GBUTAB.GBUTab_Nr = GBUInhalt.GBUTabNr) "
                strTotalerSql &= "INNER JOIN MassnahmenTexte ON GBUInhalt.Massnahme = MassnahmenTexte.Mass_Nr) "
                strTotalerSql &= "INNER JOIN Massnahmen ON GBUInhalt.Massnahme = Massnahmen.Mass_Nr "


                ' Both branches build the same statement, so the database type does not change
                ' this query.
                If AltdRQuelle.Verbindung.DBType.ToUpper = "ACCESS" Then
                    strSQl = strTotalerSql & " where GBUTAB.GBUTAB_Nr = " & AltModZeilenr & StringTable.aya(58497)
                Else
                    strSQl = strTotalerSql & " where GBUTAB.GBUTAB_Nr = " & AltModZeilenr & StringTable.aya(58497)
                End If
                AltdRQuelle.HoleDaten(strSQl, True, False)

                ' Each target candidate is loaded with the same join and compared, and the first
                ' one that matches ends the search with False.
                For Each drAltMod As DataRow In AktAlt.Tabelle.Rows
                    strSQl = strTotalerSql & " where GBUTAB.GBUTAB_Nr = " & drAltMod("GBUTAB_Nr").ToString & " Order By GBUTAB.Bez"
                    AltdRZiel.HoleDaten(strSQl, True, False)
                    If VergleicheTabs(AltdRQuelle.Tabelle, AltdRZiel.Tabelle, False) Then Return False
                Next
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
        Return True


    End Function
    ''' <summary>
    ''' Two tables are equal when they have the same row count and, row by row, every cell compares
    ''' equal by column position. A null matches only a null; other values are compared by their
    ''' text. Columns named GBUTab_Nr or containing "GBUTAB" are skipped. Because the return value
    ''' is set to True first, an exception also yields True after it is reported.
    ''' </summary>
    Shared Function VergleicheTabs(Tab1 As DataTable, Tab2 As DataTable, bLetzte As Boolean) As Boolean
        ' liefert gleich true, wenn alle Spaltendaten gleich sind
        Try
            VergleicheTabs = True
            If Tab1.Rows.Count <> Tab2.Rows.Count Then Return False
            For i = 0 To Tab1.Rows.Count - 1
                Dim iSpaltenzahl As Integer = Tab1.Columns.Count - 1
                For N = 0 To iSpaltenzahl
                    ' Node-number columns are left out because the same module has different
                    ' numbers in different databases.
                    If Not Tab1.Columns(N).ColumnName = "GBUTab_Nr" AndAlso Not Tab1.Columns(N).ColumnName.Contains("GBUTAB") Then
                        If Tab1.Rows(i)(N) Is DBNull.Value And Not Tab2.Rows(i)(N) Is DBNull.Value Then
                            Return False
                        ElseIf Not Tab1.Rows(i)(N) Is DBNull.Value And Tab2.Rows(i)(N) Is DBNull.Value Then
                            Return False
                        ElseIf Tab1.Rows(i)(N).ToString <> Tab2.Rows(i)(N).ToString Then
                            Return False
                        End If
                    End If
                Next
            Next
            Return True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try


    End Function

    ''' <summary>
    ''' The parameter is Object, so the method matches a parameterized thread start. The argument
    ''' must be a ClWordUeber, otherwise the cast raises and is reported. The options are copied
    ''' into a WordGefährdung before Ausgeben runs.
    ''' </summary>
    Public Shared Sub WordAusgabe(para As Object)
        Try
            Dim u As ClWordUeber = CType(para, ClWordUeber)
            Dim objWord As New WordGefährdung
            objWord.Ausgabetyp = u.Ausgabe
            objWord.Filterung = u.Filter

            objWord.MitMatrix = u.MitMatrix
            objWord.BetimmKurz = u.Bestimm
            objWord.Ausgeben(u.StartKnoten, u.Gefname, u.IstGef)


        Catch ex As System.Threading.ThreadAbortException

        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub


    ''' <summary>
    ''' Surrounding spaces are trimmed before the check, so " C:\x.txt " finds C:\x.txt.
    ''' </summary>
    Public Shared Function FileExists(ByVal FullPath As String) As Boolean
        Return System.IO.File.Exists(Trim(FullPath))
    End Function
    ''' <summary>
    ''' Keeps the path up to and including the last backslash, so "C:\a\b.txt" gives "C:\a\", and
    ''' text without a backslash is returned unchanged. Nothing raises, which is reported and
    ''' answered with "".
    ''' </summary>
    Public Shared Function pfcPfadOhneDatei(PfadMitDatei As String) As String
        Try
            Dim iLast As Integer = PfadMitDatei.LastIndexOf("\")
            Dim iLast2 As Integer = iLast
            If iLast2 = -1 Then
                Return PfadMitDatei
            Else
                Return PfadMitDatei.Substring(0, iLast2 + 1)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Kommentare aufbereit ausgeben
    ''' </summary>
    ''' <param name="StammNr"></param>
    ''' <param name="SoderA"></param>
    ''' <param name="Kommentar"></param>
    ''' <param name="strBez">Wird für das Ausgeben meines GefZettels benötigt, wenn eine neue Zeile anfängt</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function HoleKommentarzurAusgabe(StammNr As Integer, SoderA As Integer, Kommentar As String _
                                                   , ByRef strBez As String, Schreibweise As Bestimmungsart) As String
        ' Builds a comment text. SoderA 0 reads Kommentar through DATBAUNEU, and any other value
        ' reads Gef_Kommentar through GefVerbindung. Each row's Gefrgw_Nr is resolved by
        ' GefBUHoleTextGelbBest. Texts flagged as determinations are sorted by key and listed
        ' after "Sonst. Punkte: ", and all other texts are joined line by line into strBez. A
        ' non-empty Kommentar is placed in front. An exception is reported and returns the text
        ' built so far, which is "" when it happens in the first loop.
        Dim Ergebnis As String = ""
        Dim strNF As String = ""
        Dim strBezCode As String = ""
        Try
            Dim datKommentar As New DBDaten(DATBAUNEU)
            Dim datBez As New DBDaten(GefVerbindung)
            Dim dtexbe As DataTable
            ' Tabelle zusammenstellen
            If SoderA = 0 Then
                datKommentar.HoleDaten("Select * from Kommentar where GBUTypNr = " & StammNr & " order by Kommentar_Nr", True)
                dtexbe = datKommentar.Tabelle
            Else
                datBez.HoleDaten("Select * from Gef_Kommentar where GBUTypNr = " & StammNr & " order by Kommentar_Nr", True)
                dtexbe = datBez.Tabelle
            End If
            Dim iZeile As Integer = 0
            Dim KomTabelle As New SortedList(Of Integer, String)
            Dim DBR As New DBDaten(DATBAUNEU)
            Dim dbrKom As New DBDaten(DATBAUNEU)

            For Each r As DataRow In dtexbe.Rows
                Dim bIstBestimmung As Boolean = False
                Dim bower As Boolean = False
                Dim KurzNeu As Boolean = False
                strBezCode = ""
                Dim iTabellenSchlüssel As Integer
                ' Only Bestimmungsart.Lang asks for the full text; every other value asks for the
                ' short code.
                If Schreibweise = Bestimmungsart.Lang Then
                    KurzNeu = False
                Else
                    KurzNeu = True
                End If
                GefBUHoleTextGelbBest(DATBAUNEU, Integer.Parse(r("Gefrgw_Nr").ToString), strBezCode, bIstBestimmung, bower, KurzNeu, False)
                ' Determinations are sorted by a key of letter rank times 10000 plus ten times the
                ' three digits after the point: "A.012" gives 1 * 10000 + 120 = 10120, and "B.003"
                ' gives 20030. A code with ":" as its sixth character adds 5, so it follows the
                ' plain code.
                If bIstBestimmung Then
                    ' ein Schlüssel soll gefunden werden, bestehend aus Laufnummer aus buchstabe + Stellen
                    iTabellenSchlüssel = (Asc(strBezCode(0)) - 64) * 10000
                    Dim sZusatz As String = ""
                    ' Codes without a point in second place keep only their letter rank; for
                    ' example, "Q" alone gives (81 - 64) * 10000 = 170000.
                    If strBezCode.Substring(1, 1) = "." Then
                        If strBezCode.Length > 5 _
                            AndAlso strBezCode.Substring(5, 1) = ":" Then
                            sZusatz = strBezCode.Substring(2, 3)
                            iTabellenSchlüssel += 5
                        Else
                            sZusatz = strBezCode.Substring(2, 3)
                        End If

                        iTabellenSchlüssel += CInt(sZusatz) * 10
                    End If
                    ' Two determinations with the same key make Add raise, which ends the method
                    ' through the handler with an empty result and strBez unchanged.
                    KomTabelle.Add(iTabellenSchlüssel, strBezCode)

                Else
                    If strNF.Length = 0 Then
                        strNF = strBezCode
                    Else
                        strNF &= vbCrLf & strBezCode
                    End If
                End If

            Next

            For Each Balken As KeyValuePair(Of Integer, String) In KomTabelle
                iZeile += 1
                If Ergebnis.Length = 0 Then
                    Ergebnis = "Sonst. Punkte: "
                End If

                ' Entries 1, 4, 7 and so on are followed by ", ", and the others by a line break.
                ' With five entries the output is "a, b", then "c", then "d, e", each on its own
                ' line.
                If iZeile Mod 3 = 1 Then
                    Ergebnis &= Balken.Value.ToString.Trim & ", "
                Else
                    Ergebnis &= Balken.Value.ToString.Trim & vbCrLf
                End If

            Next
            ' Only one trailing separator can remain, and these two checks remove it.
            If Ergebnis.EndsWith(vbCrLf) Then Ergebnis = Ergebnis.Substring(0, Ergebnis.Length - 2)
            If Ergebnis.EndsWith(", ") Then Ergebnis = Ergebnis.Substring(0, Ergebnis.Length - 2)
            If Kommentar.Length > 0 Then
                If String.Equals(Ergebnis, "Sonst. Punkte: ") Then
                    Ergebnis = Kommentar
                Else
                    Ergebnis = Kommentar & vbCrLf & "Weitere Infos: " & Ergebnis
                End If
            End If

            ' strBez is written only when the whole method succeeds; on an error the caller's
            ' value stays.
            strBez = strNF

        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
        Return Ergebnis
    End Function

    ''' <summary>
    ''' Puts a prefix before short numeric texts and before A., P. and S. codes that have ":" at
    ''' index 3. For example, "7" becomes "0.0.7", and "A.1:x" becomes "0.1.5A.1:x". And evaluates
    ''' both sides, so any text shorter than four characters that is not short and numeric raises,
    ''' and is returned unchanged by the handler.
    ''' </summary>
    Public Shared Function fcRgwAusgabeText(ByVal txt As String) As String
        Dim txttr As String = txt
        Try
            If txt.Length < 3 And IsNumeric(txt) Then
                txttr = "0.0." & txt
            ElseIf txt.StartsWith("A.") And txt.Substring(3, 1) = ":" Then
                txttr = "0.1.5" & txt
            ElseIf txt.StartsWith("P.") And txt.Substring(3, 1) = ":" Then
                txttr = "0.2.5" & txt
            ElseIf txt.StartsWith("S.") And txt.Substring(3, 1) = ":" Then
                txttr = "0.3.5" & txt
            End If
            Return txttr

        Catch ex As Exception
            Return txt
        End Try
    End Function

    ''' <summary>
    ''' Restores a form's saved location. It returns False when getGlobCenterParent is True or when
    ''' the saved X is 0, which is read as unknown. Otherwise the point is kept on screen by
    ''' psbGetDialogSettings, assigned to Location, and True is returned. The setting is looked up
    ''' by frmName, or by the form's Name when empty. A name that is not a setting raises, which is
    ''' reported, and the default False is returned.
    ''' </summary>
    Public Shared Function pfcCenterFrm(frm As Form, Optional frmName As String = "") As Boolean
        Try
            ' ## whenerver a dialog has location property = centerscreen,
            '    check state of legal CenterAllowed
            '    (whenerver a screen is enlarged) when child dialog shall be centered
            '    set again in order to center it on the master screen.
            '    ** use this function when handling form activate event
            If frmName = "" Then frmName = frm.Name.ToString
            If getGlobCenterParent() Then Return False
            Dim obj As Object = My.Settings(frmName)
            Dim settpos As Point = CType(obj, Point)
            If settpos.X = 0 Then
                Return False '... position unknown
            End If
            psbGetDialogSettings(frm, settpos)
            frm.Location = settpos
            Return True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Resolves a link number into display text. The number is first mapped through pfcGetDbl, then
    ''' looked up in Heft, and, when that gives no text, in gbuheftvorlagen. A "weiss" template sets
    ''' Gelb; any other template clears it and appends the text of the Heft row it names in HeftR.
    ''' When neither table has a row, Gelb keeps the caller's value. alt is only ever set to True,
    ''' never reset.
    ''' </summary>
    Public Shared Sub GefBUHoleTextGelbBest(DATVerb As lorreVel.DatenbankVerbindung, LinkNr As Integer, ByRef strText As String, ByRef Gelb As Boolean,
                                    ByRef alt As Boolean, bKurz As Boolean, Optional bHeftVorne As Boolean = False)
        Dim bGelbHeft As Boolean
        Try
            Dim NeueLinkNr As Integer = pfcGetDbl(DATVerb, LinkNr)
            LinkNr = NeueLinkNr
            Dim ukDat As New DBDaten(DATVerb) ' To access table Bestimmung
            Dim dtforLink As New DBDaten(DATVerb) '
            Dim strNoColour As String = ""
            strText = ""
            HoleTextAusHeft(DATVerb, LinkNr, strText, bGelbHeft, alt, bHeftVorne, bKurz)
            If strText = "" Then
                dtforLink.HoleDaten("Select * from gbuheftvorlagen where Hefttabnr = " & LinkNr, True, False)
                If dtforLink.AnzahlZeilen > 0 Then
                    strText = dtforLink.Tabelle.Rows(0)("Heftvorlagen").ToString
                    If dtforLink.Tabelle.Rows(0)("VorlageTyp").ToString = "weiss" Then
                        Gelb = True
                        ' The short form keeps the code only. For example, "A.012 text" becomes
                        ' "A.012", and "A.012:3 text", which has ":" at index 5, becomes the first
                        ' seven characters, "A.012:3".
                        If bKurz And strText.Length >= 5 Then
                            If strText.Length > 6 AndAlso strText.Substring(5, 1) = ":" Then
                                strText = strText.Substring(0, 7)
                            Else
                                strText = strText.Substring(0, 5)
                            End If
                        End If
                    Else
                        Gelb = False
                    End If
                    If CBool(dtforLink.Tabelle.Rows(0)("Alt")) Then alt = True
                    If Gelb = False Then
                        HoleTextAusHeft(DATVerb, CInt(dtforLink.Tabelle.Rows(0)("HeftR")), strNoColour, bGelbHeft, alt, bHeftVorne, bKurz)
                    End If
                End If
            Else
                Gelb = bGelbHeft
            End If

            If strText.Length > 0 Then
                If strNoColour.Length > 0 Then
                    strText = strText & vbCrLf & strNoColour
                End If
                ' The conversion runs only on non-empty text, and the "Achtung alt! " prefix is
                ' added after it, so the prefix is not part of the converted text.
                strText = clsIpv.rgwTextNeueSystematik(strText)
            End If

            If alt = True Then
                strText = "Achtung alt! " & strText
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Reads one Heft row. The long form is the formatted Bez, a tab and the template text, while
    ''' the short form is the formatted Bez alone. Gelb is set only when a row is found, and then it
    ''' is True exactly for VorlageTyp "weiss". A null Alt counts as False, and alt is only raised.
    ''' </summary>
    Public Shared Sub HoleTextAusHeft(DATVerb As lorreVel.DatenbankVerbindung, LinkNr As Integer, ByRef strText As String, ByRef Gelb As Boolean,
                                    ByRef alt As Boolean, bHeftVorne As Boolean, bKurz As Boolean)
        Try
            Dim txt, txtkurz As String
            Dim rgwDat As New DBDaten(DATVerb)
            Dim KommentarDat As New DBDaten(DATVerb)
            strText = ""
            txtkurz = ""
            Dim IstAlt As Boolean


            Dim bGeladen As Boolean = rgwDat.HoleDaten("Select * from Heft where HeftTab_Nr = " & LinkNr, True, False)
            If rgwDat.AnzahlZeilen > 0 Then

                txt = rgwDat.Tabelle.Rows(0)("Heftvorlagen").ToString
                ' zerteilen, um bei zweizeiligem text Zwischenraum zu entfernen
                Dim txta() As String
                txta = Split(txt, vbCrLf)
                If txta.Length > 1 Then txta(1) = vbCrLf & txta(1)
                txta(0) = RTrim(txta(0))
                txtkurz = rgwDat.Tabelle.Rows(0)("Bez").ToString

                txtkurz = fcRgwAusgabeText(txtkurz)

                If bKurz = False Then
                    strText = txtkurz & vbTab & txt
                Else
                    strText = txtkurz
                End If

                Gelb = False
                If Not rgwDat.Tabelle.Rows(0)("VorlageTyp") Is DBNull.Value AndAlso rgwDat.Tabelle.Rows(0)("VorlageTyp").ToString = "weiss" Then
                    Gelb = True 'nur bei Heftvorlagen von Bedeutung
                End If
                If rgwDat.Tabelle.Rows(0)("Alt") Is DBNull.Value Then
                    IstAlt = False
                Else
                    IstAlt = CBool(rgwDat.Tabelle.Rows(0)("Alt"))
                End If

                If IstAlt = True Then
                    alt = True
                End If
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the Heftvorlagennr of the Bestimmung row with this number, or the number itself when
    ''' there is no such row. For example, 42 with a row pointing to 7 gives 7, and 42 without a row
    ''' gives 42. An error, such as a null Heftvorlagennr, is reported and returns 0.
    ''' </summary>
    Public Shared Function pfcGetDbl(ByVal DATVerb As lorreVel.DatenbankVerbindung, ByVal rgwLink As Integer) As Integer
        Dim BestimmungNr As Integer
        Dim ukDat As New DBDaten(DATVerb)
        Try
            Dim bGeladen As Boolean = ukDat.HoleDaten("Select * from Bestimmung where Bestimmung_Nr = " & rgwLink, True, False)
            If ukDat.Tabelle.Rows.Count > 0 Then
                rgwLink = Integer.Parse(ukDat.Tabelle.Rows(0)("Heftvorlagennr").ToString)
            End If
            BestimmungNr = rgwLink
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
        Return BestimmungNr
    End Function
    ''' <summary>
    ''' Keeps a saved position on the screens. The screen widths are added up; minScrLeft starts at
    ''' 0, so only screens with a negative left edge lower it. For example, two screens 1920 wide
    ''' give a total of 3840, and a 600-wide dialog at X 3500 ends at 4100, so X becomes 3840 - 600
    ''' - 5 = 3235. An X more than 20 pixels left of the leftmost edge becomes 5, and a Y of 0 or
    ''' less becomes 5.
    ''' </summary>
    Public Shared Sub psbGetDialogSettings(ByVal Dlg As Form, ByRef Settingspos As Point)
        Try
            'Method positioniert übergebenes Form (Dlg)
            'im aktuellen Screen (, falls mehrere vorhanden)
            Dim angelsum As Integer = 0
            Dim Bildschirme As Screen() = Screen.AllScreens

            Dim minScrLeft As Integer
            Dim i As Integer

            For i = 0 To Bildschirme.Length - 1
                angelsum += Bildschirme(i).Bounds.Width
                If minScrLeft > Bildschirme(i).Bounds.Left Then
                    minScrLeft = Bildschirme(i).Bounds.Left
                End If
            Next
            If Settingspos.X < minScrLeft - 20 Then Settingspos.X = 5
            If angelsum < Settingspos.X + Dlg.Width Then Settingspos.X = angelsum - Dlg.Width - 5

            If Settingspos.Y <= 0 Then Settingspos.Y = 5

        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub


End Class
