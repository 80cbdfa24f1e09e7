' Builds a Word risk-assessment or module document from database rows. Ausgeben loads five DBDaten
' tables and, for every output type except Alle, runs a filter query that fills gefPositionen,
' gefPosBetrieb, gefGruppen, gefGruppenPos and modulIDs. It then opens a template, fills the
' header section through AusgabeAbschnittNeu and calls AusgabeGefährdung for each selected tree
' node. Below that, AusgabeGefährdungNeu, AusgabeGefSatzNeu, AusgabeGefSatzVerknNeu and
' AusgabeSatzverknuepfungNeu nest in that order, and each appends tables at the end of the
' document. They share the abbruch flag, which the cancel button sets and each level checks after
' DoEvents, and they share hauptTabelle and kopfBereich, which one level sets and the next level
' reads. The loaded tables and collections must be in place before any helper runs.
Imports Basisklassen
Imports lorreVel
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports System.Reflection
Imports C1.Win.C1SpellChecker
''' <summary>
''' Klasse, die die Funktionen zum Ausgeben von Modulen und Gefährdungsbeurteilung enthält
''' </summary>
Partial Public Class WordGefährdung
	Inherits WordAusgabe

#Region "Privates Feld für Eigenschaften"

	''' <summary>
	''' Word-Dokument
	''' </summary>
	''' <remarks></remarks>
	Private wordDok As WordDokument

	''' <summary>
	''' Haupttabelle
	''' </summary>
	''' <remarks></remarks>
	Private hauptTabelle As Table

	''' <summary>
	''' Ausgabetyp
	''' </summary>
	''' <remarks></remarks>
	Private m_Ausgabetyp As GefBuAusgabeTyp

	''' <summary>
	''' Filterung nach Mitarbeiter oder Subunternehmer
	''' </summary>
	''' <remarks></remarks>
	Private m_Filterung As String

	''' <summary>
	''' Ausgabe mit oder ohne Matrix
	''' </summary>
	''' <remarks></remarks>
	Private Shared s_MitMatrix As Boolean

	''' <summary>
	''' Welche Kurzbestimmung wird verwendet (R8 oder R17)
	''' </summary>
	''' <remarks></remarks>
	Private Shared s_BestimmKurz As Bestimmungsart

	''' <summary>
	''' Aktueller Abschnitt im Dokument
	''' </summary>
	Private aktAbschnitt As Section

#End Region


#Region "Eigenschaften"

	''' <summary>
	''' Ausgabetyp
	''' </summary>
	''' <remarks></remarks>
	Public Property Ausgabetyp() As GefBuAusgabeTyp
		Get
			Return m_Ausgabetyp
		End Get
		Set(ByVal Wert As GefBuAusgabeTyp)
			m_Ausgabetyp = Wert
		End Set
	End Property

	''' <summary>
	''' M/S-Nummer
	''' </summary>
	''' <remarks></remarks>
	Public Property Filterung() As String
		Get
			Return m_Filterung
		End Get
		Set(ByVal Wert As String)
			m_Filterung = Wert
		End Set
	End Property

	''' <summary>
	''' Ausgabe mit oder ohne Matrix
	''' </summary>
	''' <remarks></remarks>
	Public Property MitMatrix() As Boolean
		Get
			' The property is backed by a Shared field, so a value set through one instance is
			' seen by every instance of the class.
			Return s_MitMatrix
		End Get
		Set(ByVal Wert As Boolean)
			s_MitMatrix = Wert
		End Set
	End Property

	''' <summary>
	''' Kurzbestimmung R8 oder R17
	''' </summary>
	Public Property BetimmKurz() As Bestimmungsart
		Get
			' This property is also backed by a Shared field. R8 gives the main table six columns,
			' and any other value gives it seven columns with an extra remark column.
			Return s_BestimmKurz
		End Get
		Set(ByVal Wert As Bestimmungsart)
			s_BestimmKurz = Wert
		End Set
	End Property

#End Region

#Region "Klassenübergreifende Variablen"

	''' <summary>
	''' Liste für die Informationen aus den Satzverknüpfungen
	''' </summary>
	''' <remarks></remarks>
	Private gefPositionen As New Generic.List(Of Integer)

	''' <summary>
	''' The key is a position ID from the filter rows and the value is a flag. A value of 0 sends
	''' the key to the dbBetrieb lookup and any other value sends it to the dbZuordnung lookup. The
	''' ContainsKey guard keeps the first flag read for a key.
	''' </summary>
	Private gefPosBetrieb As New Generic.Dictionary(Of Integer, Integer)

	''' <summary>
	''' The key is a group ID and the value is 0 when the ID came from dbBetrieb or 1 when it came
	''' from dbZuordnung. dbBetrieb is read first, so an ID found in both tables keeps 0.
	''' </summary>
	Private gefGruppen As New Generic.Dictionary(Of Integer, Integer)
	''' <summary>
	''' This dictionary is built the same way as gefGruppen, one level further, from the keys of
	''' gefGruppen.
	''' </summary>
	Private gefGruppenPos As New Generic.Dictionary(Of Integer, Integer)

	''' <summary>
	''' Holds the module IDs from the filter rows. A tree node is output only when its parsed Name
	''' is in this list, unless the output type is Alle.
	''' </summary>
	Private modulIDs As New Generic.List(Of Integer)

	''' <summary>
	''' The cancel handler and the failure paths set this flag. Every output level returns False as
	''' soon as it sees the flag after DoEvents, so the whole nesting unwinds.
	''' </summary>
	Private abbruch As Boolean

	''' <summary>
	''' Loaded from the DATBAUNEU connection. The helpers query it in memory with DataTable.Select
	''' when the source type (intAusgabetyp / gefaehrd_zu_ba) is 0.
	''' </summary>
	Private dbBetrieb As DBDaten

	''' <summary>
	''' Loaded from the GefVerbindung connection. It is the in-memory source when the source type is
	''' 1.
	''' </summary>
	Private dbZuordnung As DBDaten

	''' <summary>
	''' Filled only by the filter query for output types other than Alle. Its table is also passed
	''' to Massnahmelesen.
	''' </summary>
	Private dbFilter As DBDaten

	''' <summary>
	''' Holds the matrix flags for source type 0. Rows are looked up by measure ID in
	''' AusgabeSatzverknuepfungNeu.
	''' </summary>
	Private dbMatrix As DBDaten

	''' <summary>
	''' Holds the matrix flags and the remark column for source type 1.
	''' </summary>
	Private dbZuordnungZu As DBDaten

	''' <summary>
	''' Scratch array that the group lookups in Ausgeben reuse.
	''' </summary>
	Private auswahlZeilen() As DataRow

	''' <summary>
	''' kopfBereich is set to the header table of a hazard in AusgabeGefSatzNeu. That method and
	''' AusgabeGefSatzVerknNeu compare its page number with later content.
	''' </summary>
	Private hilfsBereich, kopfBereich As Range

#End Region


	''' <summary>
	''' Neue Instanz von WordGefährdung bilden
	''' </summary>
	''' <remarks></remarks>
	Public Sub New()
		MyBase.New()

	End Sub

	''' <summary>
	''' Click auf abbrechen im Fortschrittsfenster
	''' </summary>
	Private Sub Fortschrittabbruch(ByVal sender As Object, ByVal e As EventArgs)
		' Runs on the UI thread during the DoEvents calls. It only raises the flag, and the next
		' check in the running output method stops the work.
		abbruch = True
	End Sub
	''' <summary>
	''' Ausgabe der Gefährdung als Arbeitshilfe
	''' </summary>
	''' <param name="Modulliste">Auszugebende Module</param>
	''' <param name="Gefname">Gewünschter Name der Gefährdung</param>
	''' <returns></returns>
	Public Function Ausgeben(ByVal Modulliste As TreeNodeCollection, ByVal Gefname As String, ByVal IstGef As Boolean) As Boolean
		' Start time, used only for the elapsed-time message shown under the debugger.
		Dim zaxDat As DateTime

		Dim zauGesamt As String = ""

		Dim zauVorlage As String = ""
		' True until the first module has been written. The first module reuses section 2 of the
		' template, and later modules get a newly added section.
		Dim momentaberOK As Boolean
		Dim Einfügeposition As Integer
		' True only while the document is open but not yet shown. The Catch block closes the
		' document only in that state.
		Dim dokOffen As Boolean

		Dim frmfortschr As New frmWordFortschritt


		Try
			' When the storage path is non-empty, it is attached to the finished document through
			' VorlageZuDoc.
			zauVorlage = frmGefährdungsfenster.speicherpfad
			momentaberOK = True
			zaxDat = Date.Now
			Dim BildschirmBreite = Screen.AllScreens
			frmfortschr.Text = StringTable.aya(72308)
			frmfortschr.GefBuTextBox.Text = Gefname
			frmfortschr.StartTextBox.Text = Now.ToShortDateString
			' The flag is reset before the cancel handler is wired, so a flag left set by an
			' earlier run cannot stop this one at once.
			abbruch = False
			AddHandler frmfortschr.CancelButton.Click, AddressOf Fortschrittabbruch

			'DBÖffnen
			dbBetrieb = New DBDaten(GefGlobales.DATBAUNEU)
			' All tables are loaded in full here. The helper methods later query them only in
			' memory, so these loads must come before any output call.
			dbZuordnung = New DBDaten(GefGlobales.GefVerbindung)
			dbFilter = New DBDaten(GefGlobales.GefVerbindung)
			dbMatrix = New DBDaten(GefGlobales.DATBAUNEU)
			dbZuordnungZu = New DBDaten(GefGlobales.GefVerbindung)
			dbBetrieb.HoleDaten(StringTable.aya(72326), True, False)
			dbZuordnung.HoleDaten(StringTable.aya(19007), True, False)
			dbMatrix.HoleDaten(StringTable.aya(72431), True, False)
			dbZuordnungZu.HoleDaten(StringTable.aya(53445), True, False)

			Dim zaySizeFortschritt As System.Drawing.Point
			zaySizeFortschritt.X = 200
			zaySizeFortschritt.Y = 200

			frmfortschr.Show()
			zauGesamt = ""
			' For Alle no filter is built and the collections stay as they are. Every helper check
			' then passes through its "Or m_Ausgabetyp = Alle" branch. Entries added below stay in
			' the instance fields across later calls of Ausgeben on the same instance.
			If m_Ausgabetyp <> GefBuAusgabeTyp.Alle Then
				Dim nurFilter As String
				Dim stlneumitarb As Integer = -1
				Dim stlneusub As Integer = -1
				Dim strKomplett2 As String = ""
				Dim stlneudb As DBDaten
				Dim zauDBart As String
				stlneudb = New DBDaten(GefGlobales.GefVerbindung)
				' The connection's DB type is compared in upper case, and the result selects one
				' of two query fragments that are embedded in the employee query.
				If GefGlobales.GefVerbindung.DBType.ToUpper = StringTable.aya(4737) Then
					zauDBart = StringTable.aya(4741)
				Else
					zauDBart = StringTable.aya(4798)
				End If
				If m_Ausgabetyp = GefBuAusgabeTyp.Mitarbeiter Then
					strKomplett2 = StringTable.aya(52683) & zauDBart & StringTable.aya(70949) & CStr(GefGlobales.AktuelleGefBUNr) & StringTable.aya(3122)
					stlneudb.HoleDaten(strKomplett2, True, False)
					' Finds the first list row whose name column equals m_Filterung and takes its
					' numeric ID. If no row matches, the ID stays -1.
					For Each zeile As DataRow In stlneudb.Tabelle.Rows
						If m_Filterung = zeile(StringTable.aya(6655)).ToString() Then
							stlneumitarb = CInt(zeile(StringTable.aya(52708)).ToString())
							Exit For
						End If
					Next
					' If no ID was found, the query filters on the text itself. A null value
					' becomes "" and single quotes are doubled for the SQL literal, so a'b becomes
					' a''b.
					If stlneumitarb = -1 Then
						nurFilter = StringTable.aya(50836) & If(m_Filterung, "").Replace("'", "''") & StringTable.aya(14525)
					Else
						nurFilter = StringTable.aya(50853) & CStr(stlneumitarb)
					End If
					zauGesamt = StringTable.aya(70686) & nurFilter & StringTable.aya(70713) & CStr(GefGlobales.AktuelleGefBUNr) & StringTable.aya(3122)
				End If
				' This is the same ID-or-text choice as for employees, made against the
				' subcontractor list of the current GefBU number.
				If m_Ausgabetyp = GefBuAusgabeTyp.Subunternehmer Then
					strKomplett2 = StringTable.aya(52262) & CStr(GefGlobales.AktuelleGefBUNr) & StringTable.aya(53044)
					stlneudb.HoleDaten(strKomplett2, True, False)
					For Each zeile As DataRow In stlneudb.Tabelle.Rows
						If m_Filterung = zeile(StringTable.aya(6286)).ToString() Then
							stlneusub = CInt(zeile(StringTable.aya(26646)).ToString())
							Exit For
						End If
					Next
					If stlneusub = -1 Then
						nurFilter = StringTable.aya(50889) & If(m_Filterung, "").Replace("'", "''") & StringTable.aya(14525)
					Else
						nurFilter = StringTable.aya(70776) & CStr(stlneusub)
					End If
					zauGesamt = StringTable.aya(70686) & nurFilter & StringTable.aya(70713) & CStr(GefGlobales.AktuelleGefBUNr) & StringTable.aya(3122)
				End If
				' Basis filters only by the current GefBU number, with no person or subcontractor
				' condition.
				If m_Ausgabetyp = GefBuAusgabeTyp.Basis Then
					zauGesamt = StringTable.aya(70814) & CStr(GefGlobales.AktuelleGefBUNr) & StringTable.aya(3122)
				End If
				' An output type that matched none of the branches leaves the query empty. Exit
				' Try then skips to Finally and the function returns its default, False.
				If zauGesamt = "" Then
					Exit Try
				End If
				dbFilter.HoleDaten(zauGesamt, True, False)

				' Each filter row adds its position ID, its position-to-flag pair and its module
				' ID, without duplicates. A null or non-numeric cell makes Integer.Parse throw,
				' and the outer Catch handles that.
				For Each zeile As DataRow In dbFilter.Tabelle.Rows
					If Not gefPositionen.Contains(Integer.Parse(zeile(StringTable.aya(6900)).ToString())) Then
						gefPositionen.Add(Integer.Parse(zeile(StringTable.aya(6900)).ToString()))
					End If
					If Not gefPosBetrieb.ContainsKey(Integer.Parse(zeile(StringTable.aya(45820)).ToString())) Then
						gefPosBetrieb.Add(Integer.Parse(zeile(StringTable.aya(45820)).ToString()), Integer.Parse(zeile(StringTable.aya(46404)).ToString()))
					End If

					If Not modulIDs.Contains(Integer.Parse(zeile(StringTable.aya(45764)).ToString())) Then
						modulIDs.Add(Integer.Parse(zeile(StringTable.aya(45764)).ToString()))
					End If

				Next

				' No matching positions means there is nothing to print. The user gets a message
				' and the function returns False before any document is opened.
				If gefPositionen.Count = 0 Then
					MsgBox(StringTable.aya(50449), MsgBoxStyle.Information, StringTable.aya(7934))
					Exit Try
				End If

				' Both lists start from the same fixed prefix. Each key is appended with a
				' separator, and keys with value 0 go to intBetrieb while all other keys go to
				' intBetriebZu.
				Dim intBetrieb As String = StringTable.aya(18318)
				Dim intBetriebZu As String = StringTable.aya(18318)
				For Each zeile As KeyValuePair(Of Integer, Integer) In gefPosBetrieb
					If zeile.Value = 0 Then
						intBetrieb += zeile.Key & StringTable.aya(14463)
					Else
						intBetriebZu += zeile.Key & StringTable.aya(14463)
					End If
				Next

				' When a separator was appended, the last character is dropped and the closing
				' text is added. The later Contains check looks for that closing text before the
				' list goes into a Select filter.
				If intBetrieb.Contains(StringTable.aya(14463)) Then
					intBetrieb = intBetrieb.Substring(0, intBetrieb.Length - 1)
					intBetrieb += StringTable.aya(3122)
				End If
				If intBetriebZu.Contains(StringTable.aya(14463)) Then
					intBetriebZu = intBetriebZu.Substring(0, intBetriebZu.Length - 1)
					intBetriebZu += StringTable.aya(3122)
				End If
				If intBetrieb.Contains(StringTable.aya(3122)) Then

					' Each dbBetrieb row that matches the position list contributes its group ID
					' with flag 0.
					Dim rows() As DataRow = dbBetrieb.Tabelle.Select(StringTable.aya(70854) & intBetrieb)

					If rows.Count() > 0 Then
						For Each zeile As DataRow In rows

							If Not gefGruppen.ContainsKey(Integer.Parse(zeile(StringTable.aya(5579)).ToString())) Then
								gefGruppen.Add(Integer.Parse(zeile(StringTable.aya(5579)).ToString()), 0)
							End If
						Next

					End If
				End If
				If intBetriebZu.Contains(StringTable.aya(3122)) Then
					' The dbZuordnung matches are added after the dbBetrieb ones, so ContainsKey
					' keeps 0 for a group found in both tables.
					auswahlZeilen = dbZuordnung.Tabelle.Select(StringTable.aya(70854) & intBetriebZu)
					For Each zeile As DataRow In auswahlZeilen
						If Not gefGruppen.ContainsKey(Integer.Parse(zeile(StringTable.aya(5579)).ToString())) Then
							gefGruppen.Add(Integer.Parse(zeile(StringTable.aya(5579)).ToString()), 1)
						End If
					Next
				End If

				' The same list building is repeated with the keys of gefGruppen, this time
				' filling gefGruppenPos.
				intBetrieb = StringTable.aya(18318)
				intBetriebZu = StringTable.aya(18318)
				For Each zeile As KeyValuePair(Of Integer, Integer) In gefGruppen
					If zeile.Value = 0 Then
						intBetrieb += zeile.Key & StringTable.aya(14463)
					Else
						intBetriebZu += zeile.Key & StringTable.aya(14463)
					End If
				Next

				If intBetrieb.Contains(StringTable.aya(14463)) Then
					intBetrieb = intBetrieb.Substring(0, intBetrieb.Length - 1)
					intBetrieb += StringTable.aya(3122)
				End If
				If intBetriebZu.Contains(StringTable.aya(14463)) Then
					intBetriebZu = intBetriebZu.Substring(0, intBetriebZu.Length - 1)
					intBetriebZu += StringTable.aya(3122)
				End If
				If intBetrieb.Contains(StringTable.aya(3122)) Then

					auswahlZeilen = dbBetrieb.Tabelle.Select(StringTable.aya(70854) & intBetrieb)

					For Each zeile As DataRow In auswahlZeilen
						If Not gefGruppenPos.ContainsKey(Integer.Parse(zeile(StringTable.aya(5579)).ToString())) Then
							gefGruppenPos.Add(Integer.Parse(zeile(StringTable.aya(5579)).ToString()), 0)
						End If
					Next

				End If
				If intBetriebZu.Contains(StringTable.aya(3122)) Then
					auswahlZeilen = dbZuordnung.Tabelle.Select(StringTable.aya(70854) & intBetriebZu)
					For Each zeile As DataRow In auswahlZeilen
						If Not gefGruppenPos.ContainsKey(Integer.Parse(zeile(StringTable.aya(5579)).ToString())) Then
							gefGruppenPos.Add(Integer.Parse(zeile(StringTable.aya(5579)).ToString()), 1)
						End If
					Next
				End If


			End If

			Dim zauOutfile As String = ""
			' One of four template files is picked from the application folder, by
			' hazard-versus-module output and by matrix on or off.
			If IstGef Then
				If s_MitMatrix Then
					zauOutfile = My.Application.Info.DirectoryPath + StringTable.aya(70903)
				Else
					zauOutfile = My.Application.Info.DirectoryPath + StringTable.aya(71475)
				End If

			Else
				If s_MitMatrix Then
					zauOutfile = My.Application.Info.DirectoryPath + StringTable.aya(71548)
				Else
					zauOutfile = My.Application.Info.DirectoryPath + StringTable.aya(71604)
				End If
			End If

			' If Word could not open the template, Dokument is Nothing and the function leaves the
			' Try with False.
			wordDok = New WordDokument(zauOutfile)
			If wordDok.Dokument Is Nothing Then
				Exit Try
			End If
			dokOffen = True
			Dim strModul2 As String = ""
			' Module output titles the header with the first tree node's text, so Modulliste needs
			' at least one node. An empty list makes Item(0) throw into the Catch.
			If Not IstGef Then
				strModul2 = Modulliste.Item(0).Text
			Else
				strModul2 = ""
			End If

			' Screen updating stays off during the build. It is switched back on after the
			' document is shown, or in the Catch block.
			wordDok.Dokument.Application.ScreenUpdating = False

			' Soll die Datei nach dem Speichern zum Bearbeiten offen bleiben?
			Dim boolzumBearbeiten As Boolean
			' The flag is False only for one specific name. AusgabeAbschnittNeu reads the editor
			' name into the header only when the flag is True.
			If Gefname = StringTable.aya(11581) Then
				boolzumBearbeiten = False
			Else
				boolzumBearbeiten = True
			End If

			If Not wordDok Is Nothing Then
				' If the header fails, the document is closed here. Setting abbruch skips the
				' success block and keeps the Catch from closing the document a second time.
				If Not AusgabeAbschnittNeu(IstGef, strModul2, boolzumBearbeiten) Then
					wordDok.Schließen()
					abbruch = True
					Exit Try
				End If

				For Each zeile As TreeNode In Modulliste
					' Node names must parse as integers. A node is printed when its ID came from
					' the filter rows, or for any node when the type is Alle.
					If (modulIDs.Contains(Integer.Parse(zeile.Name))) Or (m_Ausgabetyp = GefBuAusgabeTyp.Alle) Then
						If momentaberOK Then
							' The first module writes into the template's second section and
							' shrinks that section's font to 2 pt. Each later module gets a fresh
							' section.
							aktAbschnitt = wordDok(2)
							aktAbschnitt.Range.Font.Size = 2
						Else
							aktAbschnitt = wordDok.AbschnittHinzufügen()

						End If
						If IsNothing(aktAbschnitt) Then
							abbruch = True
							wordDok.Schließen()
							frmfortschr.Close()
							Exit For
						End If
						frmfortschr.ModulTextBox.Text = zeile.Text
						' A failed module closes the document and stops the loop. abbruch then
						' blocks the success block below.
						If Not AusgabeGefährdung(zeile, frmfortschr, IstGef) Then
							wordDok.Schließen()
							abbruch = True
							frmfortschr.Close()
							Exit For
						End If
						momentaberOK = False
					End If

				Next
				If Not abbruch Then
					' Success path: the template is attached, the document is shown, screen
					' updating is restored, and paragraph 3 is selected and set to 10 pt. Ausgeben
					' is set to True only here.
					If zauVorlage <> "" Then
						wordDok.VorlageZuDoc(zauVorlage)
					End If
					wordDok.Anzeigen()
					dokOffen = False
					wordDok.Dokument.Application.ScreenUpdating = True
					wordDok.Dokument.Paragraphs(3).Range.Select()
					Einfügeposition = 4
					wordDok.Dokument.Paragraphs(3).Range.Font.Size = 10
					frmfortschr.Close()
					Ausgeben = True
				End If
			End If
			If Debugger.IsAttached Then
				' The elapsed time is shown as the Minutes and Seconds parts of the TimeSpan, so
				' 125 seconds shows as 2 and 5.
				MsgBox(StringTable.aya(71661) & Date.Now.Subtract(zaxDat).Minutes & StringTable.aya(71176) & Date.Now.Subtract(zaxDat).Seconds & StringTable.aya(71169))
			End If

		Catch ex As Exception
			' Fehler werden abgefangen und für eine mögliche Auswertung zur Verfügung gestellt
			Call clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
			' The document is closed only if it was opened and not already closed by an abort
			' path.
			If dokOffen AndAlso Not abbruch Then
				wordDok.Dokument.Application.ScreenUpdating = True
				wordDok.Schließen()
			End If
		Finally
			' The form is closed and disposed only when it is still visible. The paths that
			' already closed it skip Dispose here.
			If frmfortschr.Visible Then
				frmfortschr.Close()
				frmfortschr.Dispose()
			End If
		End Try

	End Function

#Region "Hilfsfunktionen"
	''' <summary>
	''' Neue Einträge auf dem Abschnittsplatzhalter zufügen
	''' </summary>
	''' <returns></returns>
	Private Function AusgabeAbschnittNeu(ByVal IstGef As Boolean, ByVal Modulname As String, ByVal zaladdiere As Boolean) As Boolean
		Dim _zauEinheit As String
		Dim _zauEinheitsName As String = ""

		' DoEvents lets a pending cancel click run before the header work starts.
		System.Windows.Forms.Application.DoEvents()
		If abbruch Then
			Return False
		End If

		Try
			Dim zauAbschn As String = GefGlobales.Unternehmensnahme
			' The header lives in section 1 of the template. The code addresses tables 1 to 6 and
			' table 8 in that section, so a template without them throws into the Catch and
			' returns False.
			aktAbschnitt = wordDok(1)


			With aktAbschnitt.Range

				.Tables(1).Rows(1).Cells(1).Range.Text = zauAbschn

				.Tables(1).Rows(1).Cells.AutoFit()


				If IstGef Then
					' The unit name variable is passed in and checked afterwards. One specific
					' value is cleared, and any other non-empty name except two accepted values is
					' replaced by a fixed text.
					_zauEinheit = Datenbankzugriffe.LieszugeordneteEinheit(GefGlobales.GefVerbindung, _zauEinheitsName)
					If _zauEinheitsName = StringTable.aya(6676) Then
						_zauEinheitsName = ""
					End If
					If _zauEinheitsName.Length > 0 And _zauEinheitsName <> StringTable.aya(6805) And _zauEinheitsName <> StringTable.aya(6836) Then
						_zauEinheitsName = StringTable.aya(6720)
					End If

					' When there is no unit name, both cells of table 2 are blanked rather than
					' left with template text.
					If _zauEinheitsName.Length > 0 Then
						.Tables(2).Rows(1).Cells(1).Range.Text = _zauEinheitsName & StringTable.aya(34638)
						.Tables(2).Rows(1).Cells(2).Range.Text = _zauEinheit
					Else
						.Tables(2).Rows(1).Cells(1).Range.Text = ""
						.Tables(2).Rows(1).Cells(2).Range.Text = ""
					End If

					.Tables(3).Rows(1).Cells(1).Range.Text = StringTable.aya(71231)
					.Tables(3).Rows(1).Cells(2).Range.Text = GefGlobales.Gefährdungsname

					' For employee or subcontractor output, table 4 shows the filter value and
					' table 5 shows today's date. For the other types the date moves up to table 4
					' and table 5 is blanked.
					If m_Ausgabetyp <> GefBuAusgabeTyp.Basis And m_Ausgabetyp <> GefBuAusgabeTyp.Alle Then

						.Tables(4).Rows(1).Cells(1).Range.Text = StringTable.aya(71208)
						.Tables(4).Rows(1).Cells(2).Range.Text = m_Filterung

						.Tables(5).Rows(1).Cells(1).Range.Text = StringTable.aya(71200)
						.Tables(5).Rows(1).Cells(2).Range.Text = Today.ToShortDateString()
					Else
						.Tables(4).Rows(1).Cells(1).Range.Text = StringTable.aya(71200)
						.Tables(4).Rows(1).Cells(2).Range.Text = Today.ToShortDateString()
						.Tables(5).Rows(1).Cells(1).Range.Text = ""
						.Tables(5).Rows(1).Cells(2).Range.Text = ""
					End If

				Else
					' Module output puts fixed labels in table 2 and the module name in table 3.
					.Tables(2).Rows(1).Cells(1).Range.Text = StringTable.aya(71260)
					.Tables(2).Rows(1).Cells(2).Range.Text = StringTable.aya(71233)
					.Tables(3).Rows(1).Cells(1).Range.Text = StringTable.aya(71231)
					.Tables(3).Rows(1).Cells(2).Range.Text = Modulname

					.Tables(4).Rows(1).Cells(1).Range.Text = StringTable.aya(71200)
					.Tables(4).Rows(1).Cells(2).Range.Text = Today.ToShortDateString()
					.Tables(5).Rows(1).Cells(1).Range.Text = ""
					.Tables(5).Rows(1).Cells(2).Range.Text = ""
				End If

				.Tables(6).Rows(2).Cells(2).Range.Text = ""

				Dim zauBearbeiter As String = ""
				' The editor name is read only when zaladdiere is True. Otherwise the editor cell
				' is cleared.
				If zaladdiere Then
					zauBearbeiter = Datenbankzugriffe.LiesBearbeiter()
				End If

				.Tables(6).Rows(3).Cells(2).Range.Text = zauBearbeiter


				' Abschnittskopf
				.Tables(6).Rows(1).Range.Shading.BackgroundPatternColorIndex = WdColorIndex.wdGray25
				' Grey shading is applied to the first row of table 6 and of table 8, the section
				' head rows.
				.Tables(8).Rows(1).Range.Shading.BackgroundPatternColorIndex = WdColorIndex.wdGray25

			End With

			' The view is switched to the footer so its table can be written. It is switched back
			' to the main document below, and later steps rely on that.
			wordDok.SetSeekView(WdSeekView.wdSeekCurrentPageFooter)
			' Einfügen der Versionsnummer
			wordDok.Dokument.Sections(1).Footers(WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Tables(1).Cell(1, 2).Range.Columns(1).Cells(1).Range.Text = StringTable.aya(71265) & My.Application.Info.Version.Major.ToString()

			Datenbankzugriffe.LieszugeordneteEinheit(GefGlobales.GefVerbindung, _zauEinheitsName)

			wordDok.SetSeekView(WdSeekView.wdSeekMainDocument)

			' außerdem einfügen des Logos rechts 

			If String.Equals(GefGlobales.LogoDatei, "") Then
				' The logo file name is stored in GefGlobales, so it is created only once when it
				' is still empty.
				GefGlobales.LogoDatei = GefGlobales.LogoDateiErstellen()
			End If


			If Not String.Equals(GefGlobales.LogoDatei, "") Then
				' The logo is placed at 652 with an offset of -50. The width it returns positions
				' the AMS logo next to it, and without a logo the AMS logo sits at a fixed 742.
				Dim BreiteLogo As Object = wordDok.LogoEinfügen(GefGlobales.LogoDatei, aktAbschnitt.Range.Paragraphs(1), 652, -50)
				If GefGlobales.AmsIstScharf Then
					wordDok.AmsLogoEinfügen(GefGlobales.amsBild, aktAbschnitt.Range.Paragraphs(1), BreiteLogo, -50)
				End If
			Else
				If GefGlobales.AmsIstScharf Then
					wordDok.AmsLogoEinfügen(GefGlobales.amsBild, aktAbschnitt.Range.Paragraphs(1), 742, -50)
				End If
			End If

		Catch ex As Exception
			' Fehler werden abgefangen und für eine mögliche Auswertung zur Verfügung gestellt
			Call clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
			' The error is reported and False is returned, and Ausgeben then closes the document.
			Return False
		End Try
		Return True
	End Function


	''' <summary>
	''' Ausgabe einer Gefährdungsgruppe mit Überschrift und Gefährdungen
	''' </summary>
	''' <param name="gefGruppenID">Id der Gefährdungsgruppe</param>
	''' <param name="Gefährdungstext">Überschrift der Gruppe</param>
	''' <returns></returns>
	Private Function AusgabeGefährdungNeu(ByVal gefGruppenID As Integer, ByVal ersterSatz As Boolean, ByVal IstGef As Boolean, ByVal intAusgabetyp As Integer, ByVal Gefährdungstext As String, ByVal NummerAmpel As Integer, ByVal frm As frmWordFortschritt, ByVal mitBewertung As Boolean) As Boolean

		Dim zauVecSatzverkn As DataRow() = Nothing
		' DoEvents lets a cancel click be seen before each group.
		System.Windows.Forms.Application.DoEvents()
		If abbruch Then
			Return False
		End If

		Try
			Dim zauSeite As Integer
			Dim zauSeite2 As Integer
			Dim wordBZT2 As Microsoft.Office.Interop.Word.Document

			Dim zeTab As Microsoft.Office.Interop.Word.Table

			wordBZT2 = wordDok.Dokument

			' The paragraph before the last one gets 7 pt space after, which separates the group
			' box from the content before it.
			With wordBZT2.Paragraphs(wordBZT2.Paragraphs.Count - 2).Range.ParagraphFormat
				Dim wichtig As Single = 7
				.SpaceAfter = wichtig
			End With

			Dim zemerkerab As Double = wordBZT2.Paragraphs(wordBZT2.Paragraphs.Count - 2).Range.ParagraphFormat.SpaceBefore
			' Records the page of the paragraph before the last one, so the page can be compared
			' once the group's content is written.
			Dim zeBereich As Microsoft.Office.Interop.Word.Range = wordBZT2.Paragraphs(wordBZT2.Paragraphs.Count - 1).Range
			zauSeite = CInt(zeBereich.Information(WdInformation.wdActiveEndAdjustedPageNumber))

			' Hazard output builds the title table on the paragraph before the last one. Module
			' output first appends a paragraph and uses the new last one.
			If IstGef Then

				zeTab = wordBZT2.Tables.Add(wordBZT2.Paragraphs(wordBZT2.Paragraphs.Count - 1).Range, 1, 1)
			Else

				wordBZT2.Paragraphs.Add()
				zeTab = wordBZT2.Tables.Add(wordBZT2.Paragraphs(wordBZT2.Paragraphs.Count).Range, 1, 1)
			End If
			' The title box is a 1x1 table with a blue border and bold 14 pt text. KeepWithNext
			' keeps it on the same page as the first hazard below it.
			With zeTab
				.Borders.OutsideLineStyle = WdLineStyle.wdLineStyleSingle
				.Borders.OutsideColorIndex = WdColorIndex.wdBlue
				.Borders.OutsideLineWidth = WdLineWidth.wdLineWidth150pt
				.Rows.LeftIndent = 18
				.Range.ParagraphFormat.KeepWithNext = -1
				.Shading.ForegroundPatternColorIndex = WdColorIndex.wdWhite
				.Range.Font.Size = 14
				.Range.Font.Bold = -1
				.Range.Text = Gefährdungstext
				' A failed AutoFit is only reported and does not stop the output.
				Try
					.Range.Columns(1).AutoFit()

				Catch ex As Exception
					Globales.Fehlermeldung(ex, StringTable.aya(70008), "")
				End Try
			End With

			' Source type 0 reads dbBetrieb and 1 reads dbZuordnung, both sorted. Any other value
			' leaves the array Nothing, so only the title is written and the method returns True.
			If intAusgabetyp = 0 Then
				zauVecSatzverkn = dbBetrieb.Tabelle.Select(StringTable.aya(20371) & CStr(gefGruppenID), StringTable.aya(69963))
			End If
			If intAusgabetyp = 1 Then
				zauVecSatzverkn = dbZuordnung.Tabelle.Select(StringTable.aya(20371) & CStr(gefGruppenID), StringTable.aya(69963))
			End If

			If zauVecSatzverkn IsNot Nothing Then
				If zauVecSatzverkn.Count() > 0 Then
					For Each zeile As DataRow In zauVecSatzverkn
						' Only hazards whose ID is in gefGruppen are printed, unless the type is
						' Alle. The progress form shows the hazard text first.
						If (gefGruppen.ContainsKey(Integer.Parse(zeile(StringTable.aya(2850)).ToString()))) Or (m_Ausgabetyp = GefBuAusgabeTyp.Alle) Then
							frm.GefTextBox.Text = zeile(StringTable.aya(6286)).ToString
							If Not AusgabeGefSatzNeu(Integer.Parse(zeile(StringTable.aya(2850)).ToString()), ersterSatz, IstGef, intAusgabetyp, zeile(StringTable.aya(6286)).ToString, NummerAmpel, mitBewertung) Then

								Return False
							End If

						End If

					Next

					With wordDok.Dokument
						' After the group's content, module output compares pages. If the content
						' ran past the start page a page break is inserted, otherwise a line
						' break, and the last text range is then overwritten.
						Dim zeBereich2 As Microsoft.Office.Interop.Word.Range = .Paragraphs(.Paragraphs.Count - 1).Range
						zauSeite2 = CInt(zeBereich2.Information(WdInformation.wdActiveEndAdjustedPageNumber))
						' If the starting paragraph itself moved to another page, its space after
						' is set to 0.
						If Not IstGef AndAlso zauSeite <> CInt(zeBereich.Information(WdInformation.wdActiveEndAdjustedPageNumber)) Then
							zeBereich.ParagraphFormat.SpaceAfter = 0
						End If
						If Not IstGef Then
							If zauSeite2 > zauSeite Then
								zeBereich.InsertBreak(WdBreakType.wdPageBreak)
							Else
								zeBereich.InsertBreak(WdBreakType.wdLineBreak)
							End If
							zeBereich2.Text = StringTable.aya(6520)
						End If
					End With
				End If
			End If

		Catch ex As Exception
			' Fehler werden abgefangen und für eine mögliche Auswertung zur Verfügung gestellt
			Call clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
			Return False
		End Try
		Return True
	End Function

	''' <summary>
	''' Ausgabe einer Gefährdung mit Risikobewertung
	''' </summary>
	''' <param name="intGefGrpModID">Id der Gefährdung</param>
	''' <param name="ersterSatzverk">Ausgabe als erste Reihe der Tabelle</param>
	''' <returns></returns>
	Private Function AusgabeGefSatzNeu(ByVal intGefGrpModID As Integer, ByVal ersterSatzverk As Boolean, ByVal IstGef As Boolean, ByVal intAusgabetyp As Integer, ByVal AusfuehrlichGefaehrdung As String, ByVal NummerAmpel As Integer, ByVal mitBewertung As Boolean) As Boolean

		Dim zauAutoStr As DataRow() = Nothing

		System.Windows.Forms.Application.DoEvents()
		If abbruch Then
			Return False
		End If

		Try
			Dim zauTab3 As Microsoft.Office.Interop.Word.Table
			Dim st As Boolean
			With wordDok.Dokument

				.Paragraphs.Add()
				' Each hazard starts with a borderless 3x2 table at the end of the document.
				' kopfBereich keeps its range so this method and AusgabeGefSatzVerknNeu can
				' compare pages against it.
				zauTab3 = .Tables.Add(.Paragraphs(.Paragraphs.Count).Range, 3, 2)
				kopfBereich = zauTab3.Range
				With zauTab3
					.Borders.OutsideLineStyle = WdLineStyle.wdLineStyleNone
					.Borders.InsideLineStyle = WdLineStyle.wdLineStyleNone
					.Rows.LeftIndent = 14
					.Range.ParagraphFormat.KeepWithNext = -1
					' SymbolEinfügen takes no range, so selecting cell (2,1) first ties the symbol
					' to that cell.
					.Cell(2, 1).Range.Select()
					wordDok.SymbolEinfügen(StringTable.aya(11720), "", "")
					With .Cell(2, 2).Range
						.Font.Size = 12
						.Font.Bold = -1
						.Text = AusfuehrlichGefaehrdung
					End With
					.Cell(3, 1).Range.Font.Size = 8

					Dim intRisikoWert As Integer
					' Without a rating, the risk value is set to 5, which the Select Case below
					' turns into the not-applicable text on white.
					If mitBewertung Then
						intRisikoWert = Datenbankzugriffe.LiesRisikowert(intGefGrpModID, NummerAmpel, GefGlobales.GefVerbindung)
					Else
						intRisikoWert = 5
					End If

					With .Cell(3, 2).Range
						If mitBewertung Then
							.Font.Size = 8
						Else
							.Font.Size = 10
						End If
						' The risk value picks the cell colour and text. 3 gives red with white
						' text, 2 yellow, 1 green, 0 and -1 grey with two different texts, and 5
						' white. Any other value leaves the cell empty.
						Select Case intRisikoWert
							Case 3
								.Font.Shading.BackgroundPatternColorIndex = WdColorIndex.wdRed
								.Font.ColorIndex = WdColorIndex.wdWhite
								.Text = RisikoBeschreibung.HighRiskText
							Case 2
								.Font.Shading.BackgroundPatternColorIndex = WdColorIndex.wdYellow
								.Text = RisikoBeschreibung.MediumRiskText
							Case 1
								.Font.Shading.BackgroundPatternColorIndex = WdColorIndex.wdBrightGreen
								.Text = RisikoBeschreibung.LowRiskText
							Case 0
								.Font.Shading.BackgroundPatternColorIndex = WdColorIndex.wdGray25
								.Font.Shading.BackgroundPatternColor = WdColor.wdColorGray25
								.Text = RisikoBeschreibung.UnratedText
							Case -1
								.Font.Shading.BackgroundPatternColorIndex = WdColorIndex.wdGray25
								.Font.Shading.BackgroundPatternColor = WdColor.wdColorGray25
								.Text = RisikoBeschreibung.UnknownRiskText
							Case 5
								.Font.Shading.BackgroundPatternColorIndex = WdColorIndex.wdWhite
								.Font.Shading.BackgroundPatternColor = WdColor.wdColorWhite
								.Text = RisikoBeschreibung.NotApplicableText
							Case Else
								.Text = ""
						End Select
					End With

					With .Range
						.ParagraphFormat.SpaceBefore = 0
						.ParagraphFormat.SpaceAfter = 0
						.Cells(2).VerticalAlignment = WdCellVerticalAlignment.wdCellAlignVerticalCenter
						.Rows.SpaceBetweenColumns = 2
					End With
					' Column 1 is fixed at 28 pt for the symbol, and column 2 fits its text.
					.Columns(1).Width = 28
					.Columns(2).AutoFit()
				End With

				' A 1 pt spacer paragraph, indented 40 and kept with next, separates the header
				' from the rows below it.
				.Paragraphs.Add()
				With .Paragraphs(.Paragraphs.Count - 1).Range
					.ParagraphFormat.LeftIndent = 40
					.ParagraphFormat.KeepWithNext = -1
					.Font.Size = 1
					.ParagraphFormat.SpaceBefore = 0
					.ParagraphFormat.SpaceAfter = 0
				End With
			End With

			st = True
			If intAusgabetyp = 0 Then
				' Same choice of source table by intAusgabetyp as in the group level.
				zauAutoStr = dbBetrieb.Tabelle.Select(StringTable.aya(20371) & CStr(intGefGrpModID), StringTable.aya(69963))
			End If
			If intAusgabetyp = 1 Then
				zauAutoStr = dbZuordnung.Tabelle.Select(StringTable.aya(20371) & CStr(intGefGrpModID), StringTable.aya(69963))
			End If

			If zauAutoStr.Count() > 0 Then
				For Each rowWeGru As DataRow In zauAutoStr
					' Only child rows whose ID is in gefPosBetrieb are printed, unless the type is
					' Alle. ersterSatzverk is passed as True only to the first printed child.
					If (gefPosBetrieb.ContainsKey(Integer.Parse(rowWeGru(StringTable.aya(2850)).ToString()))) Or (m_Ausgabetyp = GefBuAusgabeTyp.Alle) Then

						If Not AusgabeGefSatzVerknNeu(Integer.Parse(rowWeGru(StringTable.aya(2850)).ToString()), st, ersterSatzverk, IstGef, intAusgabetyp, rowWeGru(StringTable.aya(6286)).ToString, NummerAmpel, mitBewertung) Then

							Return False
						End If

						ersterSatzverk = False
					End If
				Next
			End If

			' If the closing 1 pt paragraph lands on a later page than the header table, the first
			' row is set to 10 pt. Otherwise it shrinks to exactly 2 pt for tight spacing.
			With wordDok.Dokument.Paragraphs.Add()
				.Range.Font.Size = 1
				If CInt(.Range.Information(WdInformation.wdActiveEndAdjustedPageNumber)) > CInt(kopfBereich.Information(WdInformation.wdActiveEndAdjustedPageNumber)) Then
					zauTab3.Rows(1).Height = 10
				Else
					zauTab3.Rows(1).HeightRule = WdRowHeightRule.wdRowHeightExactly
					zauTab3.Rows(1).Height = 2
					zauTab3.Rows(1).HeightRule = WdRowHeightRule.wdRowHeightExactly
				End If
			End With

		Catch ex As Exception
			' Fehler werden abgefangen und für eine mögliche Auswertung zur Verfügung gestellt
			abbruch = True
			Call clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
			Return False
		End Try
		Return True


	End Function


	''' <summary>
	''' Werte ausgeben
	''' </summary>
	''' <param name="groModID">Id der Satzverknüpfung</param>
	''' <returns></returns>
	Private Function AusgabeGefSatzVerknNeu(ByVal groModID As Integer, ByVal erster As Boolean, ByVal ersterSatzverk As Boolean, ByVal IstGef As Boolean, ByVal gefaehrd_zu_ba As Integer, ByVal gefaehrdform As String, ByVal GefAmpelZahl As Integer, ByVal mitBewertung As Boolean) As Boolean

		Dim Vecdireigenvebene As DataRow() = Nothing

		System.Windows.Forms.Application.DoEvents()
		If abbruch Then
			Return False
		End If


		Try
			Dim zeBereich As Microsoft.Office.Interop.Word.Range
			Dim zauTab2 As Microsoft.Office.Interop.Word.Table
			Dim ersteZeile As Boolean

			With wordDok.Dokument
				' A borderless 2x2 table is added at the end of the document. Row 1 is an exactly
				' 1 pt spacer, kept in zeBereich so its height can be set once the content below
				' is known.
				zauTab2 = .Tables.Add(.Paragraphs(.Paragraphs.Count).Range, 2, 2)
				With zauTab2
					.Borders.OutsideLineStyle = WdLineStyle.wdLineStyleNone
					.Borders.InsideLineStyle = WdLineStyle.wdLineStyleNone
					.Rows.LeftIndent = 40
					.Range.ParagraphFormat.KeepWithNext = -1
					zeBereich = .Rows(1).Range
					.Rows(1).Height = 1
					.Rows(1).HeightRule = WdRowHeightRule.wdRowHeightExactly
					.Cell(2, 1).Range.Select()
					wordDok.SymbolEinfügen(StringTable.aya(11684), "", "")
					.Cell(2, 2).Range.Font.Size = 11
					.Cell(2, 2).Range.Text = gefaehrdform
					.Cell(2, 2).VerticalAlignment = WdCellVerticalAlignment.wdCellAlignVerticalCenter
					.Range.ParagraphFormat.SpaceBefore = 0
					.Range.ParagraphFormat.SpaceAfter = 0
					.Range.Rows.SpaceBetweenColumns = 2
					.Columns(1).Width = 28
					.Columns(2).AutoFit()
				End With

				With .Paragraphs.Add()
					.Range.Font.Size = 3
					.Range.ParagraphFormat.LeftIndent = 70
					.Range.ParagraphFormat.SpaceBefore = 0
					.Range.ParagraphFormat.SpaceAfter = 0
					.Range.ParagraphFormat.KeepWithNext = -1
				End With

				' The measure table gets six columns for R8 and seven otherwise. hauptTabelle
				' holds it, and AusgabeSatzverknuepfungNeu writes into its last row.
				If s_BestimmKurz = Bestimmungsart.R8 Then
					hauptTabelle = .Tables.Add(.Paragraphs(.Paragraphs.Count).Range, 2, 6)
				Else
					hauptTabelle = .Tables.Add(.Paragraphs(.Paragraphs.Count).Range, 2, 7)
				End If

				' Links und rechts entfernen
				With hauptTabelle
					.Borders.InsideLineStyle = WdLineStyle.wdLineStyleSingle
					.Borders.OutsideLineStyle = WdLineStyle.wdLineStyleSingle
					.Rows.LeftIndent = 70
					' Rows may not break across pages, so a single measure row stays whole.
					.Rows.AllowBreakAcrossPages = 0
					.Rows.SpaceBetweenColumns = 4
					' The first row's outer borders are cleared before the widths are set. Then
					' the row is marked as a repeating heading with white vertical separators on
					' grey.
					With .Rows(1)
						.HeadingFormat = 0
						.Borders(WdBorderType.wdBorderVertical).LineStyle = WdLineStyle.wdLineStyleNone
						.Borders(WdBorderType.wdBorderTop).LineStyle = WdLineStyle.wdLineStyleNone
						.Borders(WdBorderType.wdBorderLeft).LineStyle = WdLineStyle.wdLineStyleNone
						.Borders(WdBorderType.wdBorderRight).LineStyle = WdLineStyle.wdLineStyleNone
						With .Range.ParagraphFormat
							.SpaceBefore = 0
							.SpaceAfter = 0
							.KeepWithNext = -1
						End With
					End With

					' The widths sum to 688 pt for R8 (260+92+55+141+70+70) and to 689 pt for the
					' seven-column layout (200+72+55+105+117+70+70).
					If s_BestimmKurz = Bestimmungsart.R8 Then
						.Columns(1).Width = 260
						.Columns(2).Width = 92
						.Columns(3).Width = 55
						.Columns(4).Width = 141
						.Columns(5).Width = 70
						.Columns(6).Width = 70
						.Columns(1).Borders(WdBorderType.wdBorderLeft).LineStyle = WdLineStyle.wdLineStyleNone
						.Columns(6).Borders(WdBorderType.wdBorderRight).LineStyle = WdLineStyle.wdLineStyleNone
					Else
						.Columns(1).Width = 200
						.Columns(2).Width = 72
						.Columns(3).Width = 55
						.Columns(4).Width = 105
						.Columns(5).Width = 117
						.Columns(6).Width = 70
						.Columns(7).Width = 70
						.Columns(1).Borders(WdBorderType.wdBorderLeft).LineStyle = WdLineStyle.wdLineStyleNone
						.Columns(7).Borders(WdBorderType.wdBorderRight).LineStyle = WdLineStyle.wdLineStyleNone
					End If
					With .Rows(1)
						.HeadingFormat = -1
						.Borders(WdBorderType.wdBorderTop).LineStyle = WdLineStyle.wdLineStyleNone
						With .Borders(WdBorderType.wdBorderVertical)
							.LineStyle = WdLineStyle.wdLineStyleSingle
							.ColorIndex = WdColorIndex.wdWhite
							.LineWidth = WdLineWidth.wdLineWidth100pt
						End With
						With .Range
							.ParagraphFormat.KeepWithNext = -1
							.ParagraphFormat.SpaceBefore = 1
							.ParagraphFormat.SpaceAfter = 1
							.Bold = -1
							.Font.Size = 10
							.Font.ColorIndex = WdColorIndex.wdWhite
							.Shading.BackgroundPatternColorIndex = WdColorIndex.wdGray25
							.Shading.BackgroundPatternColor = WdColor.wdColorGray25
							.ParagraphFormat.Alignment = WdParagraphAlignment.wdAlignParagraphCenter
						End With
					End With
					.Cell(1, 1).Range.ParagraphFormat.Alignment = WdParagraphAlignment.wdAlignParagraphLeft
					.Cell(1, 2).Range.ParagraphFormat.Alignment = WdParagraphAlignment.wdAlignParagraphLeft
					.Cell(1, 3).Range.ParagraphFormat.Alignment = WdParagraphAlignment.wdAlignParagraphLeft
					.Cell(1, 4).Range.ParagraphFormat.Alignment = WdParagraphAlignment.wdAlignParagraphLeft
					.Cell(1, 5).Range.ParagraphFormat.Alignment = WdParagraphAlignment.wdAlignParagraphLeft
					.Cell(1, 6).Range.ParagraphFormat.Alignment = WdParagraphAlignment.wdAlignParagraphLeft
					.Cell(1, 1).Range.Text = StringTable.aya(7852)
					.Cell(1, 2).Range.Text = StringTable.aya(11394)
					.Cell(1, 3).Range.Text = StringTable.aya(11454)
					.Cell(1, 4).Range.Text = StringTable.aya(70001)
					' The two layouts share the first four headings. R8 puts its last two headings
					' in columns 5 and 6, and the seven-column layout adds a heading in column 5
					' and shifts those two to columns 6 and 7.
					If s_BestimmKurz = Bestimmungsart.R8 Then
						.Cell(1, 5).Range.Text = StringTable.aya(69984)
						.Cell(1, 6).Range.Text = StringTable.aya(6330)
					Else
						.Cell(1, 7).Range.ParagraphFormat.Alignment = WdParagraphAlignment.wdAlignParagraphLeft
						.Cell(1, 5).Range.Text = StringTable.aya(6073)
						.Cell(1, 6).Range.Text = StringTable.aya(69984)
						.Cell(1, 7).Range.Text = StringTable.aya(6330)
					End If

					' The data row uses 9 pt with an 18 pt tab stop and a hanging indent, which
					' lines up wrapped lines in the first cell.
					.Rows(2).Range.Font.Size = 9
					.Cell(2, 1).Range.ParagraphFormat.TabStops.Add(18)
					.Cell(2, 1).Range.ParagraphFormat.TabHangingIndent(1)
				End With

				With .Paragraphs.Add()
					.LeftIndent = 70
					.Range.Font.Size = 10
				End With

				With .Paragraphs.Add()
					.LeftIndent = 40
					.Range.Font.Size = 8
					.KeepWithNext = -1
				End With
			End With

			ersteZeile = True
			' Source type 0 filters dbBetrieb with a different column prefix than type 1 uses on
			' dbZuordnung. Both results are sorted the same way.
			If gefaehrd_zu_ba = 0 Then
				Vecdireigenvebene = dbBetrieb.Tabelle.Select(StringTable.aya(69949) & CStr(groModID), StringTable.aya(69963))
			End If

			If gefaehrd_zu_ba = 1 Then
				Vecdireigenvebene = dbZuordnung.Tabelle.Select(StringTable.aya(20371) & CStr(groModID), StringTable.aya(69963))
			End If

			If Vecdireigenvebene.Count() > 0 Then

				Dim VorgBeitreieb As String

				For Each rowSatzver As DataRow In Vecdireigenvebene
					' Rows whose text starts with a specific prefix are skipped entirely.
					If Not rowSatzver(StringTable.aya(6286)).ToString.StartsWith(StringTable.aya(14898)) Then

						If gefPositionen.Contains(CInt(rowSatzver(StringTable.aya(2850)))) Or (m_Ausgabetyp = GefBuAusgabeTyp.Alle) Then
							' The first printed row reuses the table's empty row 2. Each later one
							' first adds a row to the last table, which is hauptTabelle, because
							' AusgabeSatzverknuepfungNeu writes into the last row.
							If ersteZeile Then
								ersteZeile = False
							Else
								wordDok.Dokument.Tables(wordDok.Dokument.Tables.Count).Rows.Add()
							End If

							VorgBeitreieb = rowSatzver(StringTable.aya(6286)).ToString()
							If Not AusgabeSatzverknuepfungNeu(Integer.Parse(rowSatzver(StringTable.aya(2850)).ToString()), VorgBeitreieb, gefaehrd_zu_ba, GefAmpelZahl, mitBewertung) Then
								Return False
							End If
						End If
					End If
				Next
			End If
			' The closing 2 pt paragraph clears KeepWithNext so Word may break the page after this
			' block.
			With wordDok.Dokument.Paragraphs.Add()
				.Range.Font.Size = 2
				.KeepWithNext = 0
			End With

			' If the table ends on a later page than the header table, the spacer row becomes 20
			' pt. On the same page it is held at exactly 5 pt.
			If CInt(zauTab2.Range.Information(WdInformation.wdActiveEndAdjustedPageNumber)) > CInt(kopfBereich.Information(WdInformation.wdActiveEndAdjustedPageNumber)) Then
				zeBereich.Rows(1).Height = 20
			Else
				zeBereich.Rows(1).Height = 5
				zeBereich.Rows(1).HeightRule = WdRowHeightRule.wdRowHeightExactly
			End If
			wordDok.Dokument.Paragraphs.Add()

		Catch ex As Exception
			' Fehler werden abgefangen und für eine mögliche Auswertung zur Verfügung gestellt
			Call clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
			Return False
		End Try
		Return True
	End Function

	''' <summary>
	''' Ausgabe einer Maßnahmenzeile in der Haupttabelle
	''' </summary>
	Private Function AusgabeSatzverknuepfungNeu(ByVal GefGrupID As Integer, ByVal Gefaehrdungsgruppe As String, ByVal gefaehrd_zu_ba As Integer, ByVal GefAmpelZahl As Integer, ByVal blbbeImText As Boolean) As Boolean

		System.Windows.Forms.Application.DoEvents()
		If abbruch Then
			Return False
		End If

		Try
			System.Windows.Forms.Application.DoEvents()

			' msa receives the measure values from Massnahmelesen, which also gets the filter
			' table.
			Dim msa As New Massnahmenwerte
			Dim _BBlieferbar As Boolean = False
			Dim _blnUnterwiesen As Boolean = False

			Dim rowMatrix() As DataRow

			' For source type 0 the two flags come from dbMatrix with CBool. Source type 1 treats
			' DBNull as False. A flag is taken only when exactly one matrix row matches; zero or
			' several rows leave both flags False.
			If gefaehrd_zu_ba = 0 Then
				rowMatrix = dbMatrix.Tabelle.Select(StringTable.aya(15856) & GefGrupID.ToString())
				If rowMatrix.Count() = 1 Then
					If CBool(rowMatrix(0)(StringTable.aya(6143))) Then
						_BBlieferbar = True
					End If
					If CBool(rowMatrix(0)(StringTable.aya(6095))) Then
						_blnUnterwiesen = True
					End If
				End If
			Else
				rowMatrix = dbZuordnungZu.Tabelle.Select(StringTable.aya(15856) & GefGrupID.ToString())
				If rowMatrix.Count() = 1 Then
					If rowMatrix(0)(StringTable.aya(6143)) Is System.DBNull.Value Then
						_BBlieferbar = False
					ElseIf CBool(rowMatrix(0)(StringTable.aya(6143))) Then
						_BBlieferbar = True
					End If
					If rowMatrix(0)(StringTable.aya(6095)) Is System.DBNull.Value Then
						_blnUnterwiesen = False
					ElseIf CBool(rowMatrix(0)(StringTable.aya(6095))) Then
						_blnUnterwiesen = True
					End If

				End If
			End If

			Datenbankzugriffe.Massnahmelesen(msa, GefGrupID, GefAmpelZahl, GefGlobales.GefVerbindung, dbFilter.Tabelle)

			' Writes into the last row of hauptTabelle, which the caller has just added or left as
			' row 2.
			Dim CellMassnahme As Row = hauptTabelle.Rows(hauptTabelle.Rows.Count)

			' Text that starts with one specific prefix is printed unchanged. Any other text can
			' have its flags raised by its own prefixes or by the measure values, be cleaned of
			' two marker pairs, and then get one of three prefixes.
			If Not Gefaehrdungsgruppe.StartsWith(StringTable.aya(53179)) Then

				If Gefaehrdungsgruppe.StartsWith(StringTable.aya(6308)) Then
					_BBlieferbar = True
				End If
				If Gefaehrdungsgruppe.StartsWith(StringTable.aya(6315)) Then
					_blnUnterwiesen = True
				End If

				If (msa.Unterweisung = True) Then
					_blnUnterwiesen = True
				End If
				If (msa.Betriebsanweisung = True) Then
					_BBlieferbar = True
				End If

				If Gefaehrdungsgruppe.StartsWith(StringTable.aya(53230)) Then
					Gefaehrdungsgruppe = Gefaehrdungsgruppe.Replace(StringTable.aya(70034), "")
					Gefaehrdungsgruppe = Gefaehrdungsgruppe.Replace(StringTable.aya(52744), "")
				End If
				If Gefaehrdungsgruppe.StartsWith(StringTable.aya(52793)) Then
					Gefaehrdungsgruppe = Gefaehrdungsgruppe.Replace(StringTable.aya(70029), "")
					Gefaehrdungsgruppe = Gefaehrdungsgruppe.Replace(StringTable.aya(52817), "")
				End If

				' Both flags give one prefix, instruction only gives a second and operating
				' instruction only gives a third. With neither flag set, no prefix is added.
				If _BBlieferbar And _blnUnterwiesen Then
					Gefaehrdungsgruppe = StringTable.aya(52859) + Gefaehrdungsgruppe
				End If

				If Not _BBlieferbar And _blnUnterwiesen Then
					Gefaehrdungsgruppe = StringTable.aya(54301) + Gefaehrdungsgruppe
				End If

				If _BBlieferbar And Not _blnUnterwiesen Then
					Gefaehrdungsgruppe = StringTable.aya(54960) + Gefaehrdungsgruppe
				End If
			End If
			With CellMassnahme.Cells(1).Range
				.ParagraphFormat.KeepWithNext = -1
				' The caller passes mitBewertung as blbbeImText. True writes the text as it is,
				' and False puts a fixed prefix in front of it.
				If blbbeImText Then
					.Text = "" & Gefaehrdungsgruppe
				Else
					.Text = StringTable.aya(70065) & Gefaehrdungsgruppe
				End If
				.ParagraphFormat.SpaceBefore = 0
				.ParagraphFormat.FirstLineIndent = 0
				.ParagraphFormat.LeftIndent = 0
				Dim zähler As Integer
				' When the cell has several paragraphs, the spacing between them is removed.
				' Paragraphs that start with a given character get a hanging indent of -5, with a
				' left indent of 5 with rating or 24 without.
				If .Paragraphs.Count > 1 Then
					For zähler = 2 To .Paragraphs.Count
						.Paragraphs.Item(zähler - 1).SpaceAfter = 0
						.Paragraphs.Item(zähler).SpaceBefore = 0
						If Left(.Paragraphs.Item(zähler).Range.Text, 1) = StringTable.aya(14908) Then
							If blbbeImText Then
								.Paragraphs.Item(zähler).LeftIndent = 5
							Else
								.Paragraphs.Item(zähler).LeftIndent = 24
							End If
							.Paragraphs.Item(zähler).FirstLineIndent = -5
						Else
							.Paragraphs.Item(zähler).FirstLineIndent = 0
						End If
					Next

				End If

			End With

			With CellMassnahme.Cells(2).Range
				' The responsible cell shows whichever of the two names is present. If both are
				' present they are joined with a separator, and if both are empty the cell is
				' blank.
				If String.Equals(msa.Verantwortlich, "") And String.Equals(msa.Subunternehmer, "") Then
					.Text = ""
				Else
					If String.Equals(msa.Verantwortlich, "") Then
						.Text = msa.Subunternehmer
					Else
						If String.Equals(msa.Subunternehmer, "") Then
							.Text = msa.Verantwortlich
						Else
							.Text = msa.Verantwortlich + StringTable.aya(52917) + msa.Subunternehmer
						End If
					End If
				End If
			End With

			With CellMassnahme.Cells(3).Range
				Dim strsubText As String = ""
				Dim timerealiR8 As String
				Dim realisi As DateTime

				If msa.Realisierungssoll Is Nothing Then
					timerealiR8 = ""
				Else
					timerealiR8 = msa.Realisierungssoll
				End If

				' A date string longer than one character is converted with CDate, which uses the
				' current culture, and is cut to the short date. It is then combined with the
				' regularity text using a separator.
				If timerealiR8.Length > 1 Then
					realisi = CDate(timerealiR8)
					strsubText = realisi.Date.ToShortDateString()
				Else
					strsubText = ""
				End If
				If msa.Regelmaessigkeit <> "" Then
					If strsubText = "" Then
						.Text = msa.Regelmaessigkeit
					Else
						.Text = strsubText & StringTable.aya(6206) & msa.Regelmaessigkeit
					End If
				Else
					.Text = strsubText
				End If
				.ParagraphFormat.Alignment = WdParagraphAlignment.wdAlignParagraphLeft
			End With


			Dim razauMasn As String = ""
			Dim _zliKommentar As String = ""
			Dim zbaebe As String = ""
			' R8 has no remark column, so no comment is fetched. Otherwise HoleKommentarzurAusgabe
			' returns the measure text and fills the remark text.
			If s_BestimmKurz = Bestimmungsart.R8 Then
				razauMasn = ""
				_zliKommentar = ""
			Else
				razauMasn = GefGlobales.HoleKommentarzurAusgabe(GefGrupID, gefaehrd_zu_ba, "", _zliKommentar, s_BestimmKurz)
			End If

			If _zliKommentar.Length = 0 Then
				_zliKommentar += zbaebe
			Else
				If zbaebe.Length > 0 Then
					_zliKommentar = _zliKommentar & StringTable.aya(6206) & zbaebe
				End If
			End If

			' A measure comment goes in front of the fetched text with a separator. If the fetched
			' text is empty, the result ends with that separator.
			If msa.Kommentar.Length > 0 Then
				razauMasn = msa.Kommentar & StringTable.aya(6206) & razauMasn
			End If

			If s_BestimmKurz = Bestimmungsart.R8 Then
				_zliKommentar = ""
			Else

				Dim rowuaaUniKom As DataRow()
				Dim zlianszeigen As String = ""

				' For seven-column output, a non-null remark from the single matching
				' dbZuordnungZu row is appended to the remark text with its own separator.
				rowuaaUniKom = dbZuordnungZu.Tabelle.Select(StringTable.aya(15856) & GefGrupID.ToString)

				If rowuaaUniKom.Count() = 1 Then
					If Not rowuaaUniKom(0)(StringTable.aya(6073)) Is System.DBNull.Value Then
						zlianszeigen = rowuaaUniKom(0)(StringTable.aya(6073)).ToString
					End If

				End If

				If zlianszeigen.Length > 0 Then
					If _zliKommentar.Length = 0 Then
						_zliKommentar += zlianszeigen
					Else
						_zliKommentar = _zliKommentar & StringTable.aya(70059) & zlianszeigen
					End If
				End If
			End If


			CellMassnahme.Cells(4).Range.Text = razauMasn

			' In R8, column 5 shows done and column 6 shows effectiveness. In the seven-column
			' layout these shift to columns 6 and 7 after the remark. The lower-cased
			' effectiveness value matches one of two values, and anything else gets the third
			' text.
			If s_BestimmKurz = Bestimmungsart.R8 Then
				' Bei R8: kein Bemerkung-Feld
				With CellMassnahme.Cells(5).Range
					If msa.Erledigt Then
						.Text = StringTable.aya(70057)
					Else
						.Text = StringTable.aya(70111)
					End If
					.ParagraphFormat.Alignment = WdParagraphAlignment.wdAlignParagraphCenter
				End With

				Dim strWirksam As String = ""
				With CellMassnahme.Cells(6).Range
					strWirksam = msa.Wirksam
					If strWirksam.ToLower = StringTable.aya(52925) Then
						.Text = StringTable.aya(70057)
					ElseIf strWirksam.ToLower = StringTable.aya(52912) Then
						.Text = StringTable.aya(70082)
					Else
						.Text = StringTable.aya(70111)
					End If
					.ParagraphFormat.Alignment = WdParagraphAlignment.wdAlignParagraphCenter
				End With
			Else
				CellMassnahme.Cells(5).Range.Text = _zliKommentar

				With CellMassnahme.Cells(6).Range
					If msa.Erledigt Then
						.Text = StringTable.aya(70057)
					Else
						.Text = StringTable.aya(70111)
					End If
					.ParagraphFormat.Alignment = WdParagraphAlignment.wdAlignParagraphCenter
				End With

				Dim strWirksam As String = ""
				With CellMassnahme.Cells(7).Range
					strWirksam = msa.Wirksam
					If strWirksam.ToLower = StringTable.aya(52925) Then
						.Text = StringTable.aya(70057)
					ElseIf strWirksam.ToLower = StringTable.aya(52912) Then
						.Text = StringTable.aya(70082)
					Else
						.Text = StringTable.aya(70111)
					End If
					.ParagraphFormat.Alignment = WdParagraphAlignment.wdAlignParagraphCenter
				End With
			End If

			With wordDok.Dokument
				' Two trailing paragraphs are removed and the new last paragraph shrinks to 2 pt,
				' which keeps gaps from building up between measure rows.
				.Paragraphs(.Paragraphs.Count).Range.Delete()
				.Paragraphs(.Paragraphs.Count).Range.Delete()
				With .Paragraphs(.Paragraphs.Count).Range
					.Font.Size = 2
					.ParagraphFormat.SpaceBefore = 0
					.ParagraphFormat.SpaceAfter = 0
				End With
			End With

		Catch ex As Exception
			' Fehler werden abgefangen und für eine mögliche Auswertung zur Verfügung gestellt
			Call clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
			' abbruch is set so that all outer levels stop as well.
			abbruch = True
			Return False
		End Try
		Return True
	End Function

#End Region

	''' <summary>
	''' Enthält alle Beschreibungen der Risikoauswertung
	''' </summary>
	Friend Class RisikoBeschreibung
		''' <summary>
		''' These texts are read from StringTable once, when the class is initialized.
		''' AusgabeGefSatzNeu picks one by risk value.
		''' </summary>
		Friend Shared HighRiskText As String = StringTable.aya(70128)
		Friend Shared MediumRiskText As String = StringTable.aya(69666)
		Friend Shared LowRiskText As String = StringTable.aya(69748)
		Friend Shared UnratedText As String = StringTable.aya(69767)

		Friend Shared UnknownRiskText As String = StringTable.aya(69845)
		Friend Shared NotApplicableText As String = StringTable.aya(70459)
	End Class
End Class
