' Keeps, in shared fields, the one risk assessment currently being worked on: its header row, its
' display name and dates, its organisation, and the hierarchy of rows under it. NeuErstellen,
' LoadByNr, Importieren and Kopieren set the assessment number in _gefBuNrSpalte, which then
' filters CurrentRows and the header data and is written into every copied row. New assessments
' and copies are filled by walking a source tree recursively: each node becomes a new row through
' GefBUZeile.SaveNewRow, and risk or measure rows can also get a linked record in
' RiskRowEditor.RiskDatabase or Maßnahmen.Daten. When a subtree fails, the copy routines delete
' the new header again, while Löschen removes category rows inside a transaction before deleting
' the header.
Imports Basisklassen
Imports Basisklassen.Globales

Public Class Gefährdungsbeurteilung
	Friend Shared Initialized As Boolean
	''' <summary>
	''' Rows of the current assessment over GefBUTabelle.Zeilen, built by InitializeData
	''' (unfiltered) or LoadByNr (filtered by the number), with _userHierarchy as lookup.
	''' </summary>
	Private Shared _hierarchy As HierarchischeDatenbankDaten
	''' <summary>
	''' Master rows from DbConstants.Stammzeile; created once and only re-read when
	''' InitializeHierarchies is called with NurLesen True. It is the source for copies with modus
	''' "Verweis" and for display names of rows that have an ID.
	''' </summary>
	Private Shared _standardHierarchy As HierarchischeDatenbankDaten
	''' <summary>
	''' User-defined master rows; the source for non-"Verweis" copies and for display names of rows
	''' that only carry a Verweis.
	''' </summary>
	Private Shared _userHierarchy As HierarchischeDatenbankDaten
	''' <summary>
	''' Cached row table of the current assessment; CurrentRows rebuilds it whenever the number
	''' filter no longer matches.
	''' </summary>
	Private Shared _currentRows As DatenbankDaten
	Private Shared _modulData As DatenbankDaten
	''' <summary>
	''' Number of the current assessment, shared as a key column: it filters CurrentRows and the
	''' header, serves as the delete key, and is parsed into PendingColumnValue for each copied row,
	''' so it must hold a number before any copy starts.
	''' </summary>
	Private Shared _gefBuNrSpalte As DatenbankSpalte
	Private Shared _kopfDaten As DatenbankDaten
	Private Shared _kopfZeile As DataRow
	Private Shared _fullName As String
	''' <summary>
	''' LoadByNr stores these as formatted date plus time, while SaveCurrent stores the raw column
	''' text.
	''' </summary>
	Private Shared _erstellt As String
	Private Shared _bearbeitet As String
	Private Shared _orgName As String
	Private Shared _orgDetail As String
	''' <summary>
	''' Tables read from the source database during Importieren; AnwenderUmgebungsZeilen takes risk
	''' and measure details from them.
	''' </summary>
	Private Shared _quellMaßnahmen As DatenbankDaten
	Private Shared _quellGefährdungen As DatenbankDaten
	''' <summary>
	''' Progress window used by Kopieren; its cancel event sets _abbrechen, which Kopieren checks
	''' after each row.
	''' </summary>
	Private Shared WithEvents _Fortschritt As Fortschrittsfenster
	Private Shared _abbrechen As Boolean
	Private Shared _nameSpalte As DatenbankSpalte
	Private Shared _vornameSpalte As DatenbankSpalte
	''' <summary>
	''' Lookup key made of the name and first-name columns; AnwenderUmgebungsZeilen sets both values
	''' before each person lookup.
	''' </summary>
	Private Shared _personKey As KeyWerte
	Private Shared _firmaSpalte As DatenbankSpalte
	''' <summary>
	''' Person table of this database; CopyEntryFromSource creates it fresh before
	''' AnwenderUmgebungsZeilen uses it for lookups and inserts.
	''' </summary>
	Private Shared _personen As DatenbankDaten

	''' <summary>
	''' Sets the default organisation texts, which stay in effect until LoadOrganisation,
	''' NeuErstellen or LoadByNr replace them; all key columns start without a value.
	''' </summary>
	Shared Sub New()
		Initialized = False
		_gefBuNrSpalte = New DatenbankSpalte("ID", "", DbType.VarNumeric, "")
		_orgName = "Aktivitäten"
		_orgDetail = "Instandhaltung"
		_abbrechen = False
		_nameSpalte = New DatenbankSpalte("Name", "", DbType.String, "")
		_vornameSpalte = New DatenbankSpalte("Vorname", "", DbType.String, "")
		_personKey = New KeyWerte(_nameSpalte, _vornameSpalte)
		_firmaSpalte = New DatenbankSpalte("Bezeichnung", "", DbType.String, "")
	End Sub

	''' <summary>
	''' Queried again on every access: reads column Abteilung from the row with SerNr '1' in
	''' Tabelle2. An empty result table makes Rows(0) throw, so the error is reported and "" is
	''' returned.
	''' </summary>
	Friend Shared ReadOnly Property DefaultOrgName() As String
		Get
			Dim ausgabe As String = ""
			Try
				Dim daten As New lorreVel.DBDaten(GefGlobales.GefVerbindung)
				daten.HoleDaten("SELECT * FROM Tabelle2 where SerNr='1'", True, False)
				ausgabe = daten.Tabelle.Rows(0)("Abteilung").ToString
			Catch ex As Exception
				Fehlermeldung(ex, "Gefährdungsbeurteilung:", "Abteilung")
				ausgabe = ""
			End Try
			Return ausgabe
		End Get
	End Property

	''' <summary>
	''' Drops the cached data so the next access rebuilds it; _standardHierarchy, _modulData and the
	''' header data are kept.
	''' </summary>
	Friend Shared Sub ResetData()
		_hierarchy = Nothing
		_userHierarchy = Nothing
		_currentRows = Nothing
		_personen = Nothing
	End Sub

	Friend Shared ReadOnly Property Hierarchy() As HierarchischeDatenbankDaten
		Get
			Return _hierarchy
		End Get
	End Property

	''' <summary>
	''' Lazily builds the row table, filtered by the assessment number when one is set and
	''' unfiltered otherwise.
	''' </summary>
	Friend Shared ReadOnly Property CurrentRows() As DatenbankDaten
		Get
			If IsNothing(_currentRows) Then
				If _gefBuNrSpalte.Wert <> "" Then
					_currentRows = New DatenbankDaten(GefBUTabelle.Zeilen, New KeyWerte(_gefBuNrSpalte), "")
				Else
					_currentRows = New DatenbankDaten(GefBUTabelle.Zeilen)
				End If
			Else
				If _gefBuNrSpalte.Wert <> "" Then
					' The cached table is reused only while its condition is exactly "ID=" plus
					' the number, e.g. "ID=42" for number 42; after the number changes to 43 the
					' table is rebuilt. With no number, a new unfiltered table is built on every
					' access.
					If _currentRows.WhereBedingung <> "ID=" & _gefBuNrSpalte.Wert Then
						_currentRows = New DatenbankDaten(GefBUTabelle.Zeilen, New KeyWerte(_gefBuNrSpalte), "")
					End If
				Else
					_currentRows = New DatenbankDaten(GefBUTabelle.Zeilen)
				End If
			End If
			Return _currentRows
		End Get
	End Property

	Friend Shared Sub ResetCurrentRows()
		_currentRows = Nothing
	End Sub

	''' <summary>
	''' Loaded once from DbConstants.DB and never reset in this class.
	''' </summary>
	Friend Shared ReadOnly Property ModulData() As DatenbankDaten
		Get
			If IsNothing(_modulData) Then
				_modulData = New DatenbankDaten(DbConstants.Modul, DbConstants.DB, False)
			End If
			Return _modulData
		End Get
	End Property

	''' <summary>
	''' Setting the number changes the filter used by CurrentRows and the key used by the copy and
	''' delete routines.
	''' </summary>
	Public Shared Property GefBuNr() As String
		Get
			Return _gefBuNrSpalte.Wert
		End Get
		Set(ByVal value As String)
			_gefBuNrSpalte.Wert = value
		End Set
	End Property

	Friend Shared Property FullName() As String
		Get
			Return _fullName
		End Get
		Set(ByVal value As String)
			_fullName = value
		End Set
	End Property

	Public Shared ReadOnly Property Erstellt() As String
		Get
			Return _erstellt
		End Get
	End Property

	''' <summary>
	''' Prefers the edit date and falls back to the creation date when it is empty; NeuErstellen,
	''' LoadByNr or SaveCurrent must have set _bearbeitet first, since ToString on an unset field
	''' throws.
	''' </summary>
	Friend Shared ReadOnly Property DisplayDate() As String
		Get
			Dim ausgabe As String
			Select Case _bearbeitet.ToString
				Case ""
					ausgabe = _erstellt
				Case Else
					ausgabe = _bearbeitet
			End Select
			Return ausgabe
		End Get
	End Property

	Friend Shared Property OrgName() As String
		Get
			Return _orgName
		End Get
		Set(ByVal value As String)
			_orgName = value
		End Set
	End Property

	Friend Shared Property OrgDetail() As String
		Get
			Return _orgDetail
		End Get
		Set(ByVal value As String)
			_orgDetail = value
		End Set
	End Property

	''' <summary>
	''' The argument is used as the row number in the organisation table. Without a database
	''' connection the method reports and leaves the names unchanged; if the data is loaded but the
	''' row is missing it reports a wrong parameter and also exits.
	''' </summary>
	Friend Shared Sub LoadOrganisation(ByVal GefubuNr As Integer)
		Try
			If IsNothing(Globales.Datenbank) Then
				FehlermeldungIntern("Datenbankverbindung ist gekappt", "Gefährdungsbeurteilung:", "Initialisieren der Gefährdungsbeurteilungs-Daten")
				Exit Sub
			End If
			If Globales.Datenbank.IstVerbunden = False Then
				FehlermeldungIntern("nicht Verbunden zur Datenbank", "Gefährdungsbeurteilung:", "Initialisieren der Gefährdungsbeurteilungs-Daten")
				Exit Sub
			End If
			Dim Org As DatenbankDaten = New DatenbankDaten(GefBUTabelle.UnternehmensOrganisation)
			If Org.DatenSindGeladen Then
				If IsNothing(Org.Zeile(GefubuNr)) Then
					FehlermeldungFalscheÜbergabeParameter("Gefährdungsbeurteilung:", "Initialisieren der Gefährdungsbeurteilungs-Daten", "GefubuNr", GefubuNr.ToString)
					Exit Sub
				Else
					' Bezeichnung becomes the detail text and Bereich the organisation name.
					_orgDetail = Org.Zeile(GefubuNr)("Bezeichnung").ToString
				End If
			End If
			' Runs even when the organisation data was not loaded; if reading Bereich throws, the
			' name is set to "" instead of aborting.
			Try
				_orgName = Org.Zeile(GefubuNr)("Bereich").ToString
			Catch exBereich As Exception
				OrgName = ""
			End Try
		Catch ex As Exception
			Fehlermeldung(ex, "Gefährdungsbeurteilung:", "Initialisieren der Gefährdungsbeurteilungs-Daten")
		End Try
	End Sub

	''' <summary>
	''' Creates a new assessment header and fills it with visible module trees. OrgNr -1 means no
	''' organisation: the default name is used, the detail is cleared and UntOrgNummer is stored as
	''' DBNull. Returns True only if both the insert and the tree copy succeed.
	''' </summary>
	Public Shared Function NeuErstellen(ByVal OrgNr As Integer) As Boolean
		Try
			InitializeData()
			_kopfZeile = _kopfDaten.NeuerDatensatz()
			_erstellt = ""
			_bearbeitet = ""

			Select Case OrgNr
				Case -1
					OrgName = DefaultOrgName
					OrgDetail = ""
					_kopfZeile("UntOrgNummer") = DBNull.Value
				Case Else
					LoadOrganisation(OrgNr)
					_kopfZeile("UntOrgNummer") = OrgNr
			End Select
			_kopfZeile("BewVorgNr") = ""
			' Example: "Aktivitäten" with detail "Instandhaltung" gives "Aktivitäten
			' Instandhaltung"; an empty detail gives just "Aktivitäten".
			If OrgDetail <> "" Then
				_fullName = OrgName & " " & OrgDetail
			Else
				_fullName = OrgName
			End If
			_kopfZeile("Bezeichnung") = _fullName
			If _kopfDaten.DatensatzEinfügen(_kopfZeile, Nothing, False) = True Then
				' The new header ID must become the current number before GefBUMassnahmen, because
				' each copied row receives it through PendingColumnValue.
				_gefBuNrSpalte.Wert = _kopfDaten.LetzteEingefügteId.ToString
				If GefBUMassnahmen() = True Then
					NeuErstellen = True
				Else
					' If the tree copy fails, the header just inserted is deleted again and False
					' is returned.
					_kopfDaten.DatensatzLöschen(_gefBuNrSpalte)
					NeuErstellen = False
				End If
			Else
				NeuErstellen = False
			End If

		Catch ex As Exception
			Fehlermeldung(ex, "Gefährdungsbeurteilung:", "NeuErstellen")
			Return False
		End Try
	End Function

	''' <summary>
	''' Prepares an unfiltered hierarchy and header table for a new assessment; LoadByNr builds the
	''' same pair filtered by the number.
	''' </summary>
	Friend Shared Sub InitializeData()
		Try
			InitializeHierarchies(False)
			_hierarchy = New HierarchischeDatenbankDaten(Globales.Datenbank, GefBUTabelle.Zeilen, "ID", _userHierarchy)
			_kopfDaten = New DatenbankDaten(GefBUTabelle.Gefährdungsbeurteilung)
		Catch ex As Exception
			Fehlermeldung(ex, "Gefährdungsbeurteilung:", "Datenbasis-Struktur einrichten")
		End Try
	End Sub

	''' <summary>
	''' Copies the standard subtree of each module row that has Zeilentyp "1" and is not hidden,
	''' skipping hidden measures. It stops at the first copy that returns -1.
	''' </summary>
	Private Shared Function GefBUMassnahmen() As Boolean
		Try
			For Each zeile As DataRow In ModulData.DatenZeilen()
				' The text comparison means a DBNull Ausgeblendet (text "") is treated as hidden
				' and skipped, just like "True".
				If zeile("Zeilentyp").ToString = "1" And zeile("Ausgeblendet").ToString = "False" Then
					If CopyEntry("Verweis", Integer.Parse(zeile("ID").ToString), True) = -1 Then
						Return False
					End If
				End If
			Next
			Return True
		Catch ex As Exception
			Fehlermeldung(ex, "Gefährdungsbeurteilung:", "GefBUMassnahmen")
			Return False
		End Try
	End Function

	''' <summary>
	''' Copies zeile and all its descendants under relation "Beziehung1" into the current assessment
	''' and returns the ID of the new top row. gruppenNr is the new parent ID, -1 for the top level.
	''' With nurZeilen True only the rows are copied, without linked risk or measure records.
	''' </summary>
	Friend Shared Function CopyTreeRecursive(ByVal zeile As DataRow, ByVal gruppenNr As Integer, ByVal nurZeilen As Boolean, Optional ByVal nurAktive As Boolean = False) As Integer
		Try
			' Starts at -1, so a SaveNewRow that returns False makes the whole call return -1.
			CopyTreeRecursive = -1
			If nurAktive Then
				' With nurAktive only type 18 rows whose master measure is hidden are skipped.
				' They return 0, which callers treat as success because only -1 counts as failure;
				' type 19 rows are always copied.
				If Integer.Parse(zeile("ZeilenTyp").ToString) = 18 Then
					Dim ausgeblendet As Boolean
					If StammMaßnahmen.Daten.DatenZeile(zeile("ID").ToString)("Ausgeblendet") Is DBNull.Value Then
						ausgeblendet = False
					Else
						ausgeblendet = CBool(StammMaßnahmen.Daten.DatenZeile(zeile("ID").ToString)("Ausgeblendet"))
					End If
					If ausgeblendet Then
						Return 0
					End If
				End If
			End If

			GefBUZeile.PendingColumnValue = Integer.Parse(_gefBuNrSpalte.Wert)
			' The source table decides the reference: assessment rows use their ID as base row
			' unless Verweis is set, in which case Verweis becomes the user base row; standard
			' master rows give a base row, and rows from any other table give a user base row.
			If zeile.Table.TableName = GefBUTabelle.Zeilen Then
				If IsDBNull(zeile("Verweis")) Then
					GefBUZeile.BaseRowNr = Integer.Parse(zeile("ID").ToString)
				Else
					GefBUZeile.UserBaseRowNr = Integer.Parse(zeile("Verweis").ToString)
				End If
			ElseIf zeile.Table.TableName = DbConstants.Stammzeile Then
				GefBUZeile.BaseRowNr = Integer.Parse(zeile("ID").ToString)
			Else
				GefBUZeile.UserBaseRowNr = Integer.Parse(zeile("ID").ToString)
			End If
			GefBUZeile.RowType = CType(Integer.Parse(zeile("ZeilenTyp").ToString), ZeilenTyp)
			GefBUZeile.PositionInLevel = Integer.Parse(zeile("Sortierung").ToString)
			' For -1 GroupNr is not assigned here.
			If gruppenNr <> -1 Then
				GefBUZeile.GroupNr = gruppenNr
			End If
			If GefBUZeile.SaveNewRow() Then
				Dim zeilenTypNr As Integer
				If zeile("ZeilenTyp") Is DBNull.Value Then
					zeilenTypNr = -1
				Else
					zeilenTypNr = Integer.Parse(zeile("ZeilenTyp").ToString)
				End If
				Select Case zeilenTypNr
					' Types 6 to 15 get a risk record linked to the row just saved, copying
					' GefÄndMz from the risk record keyed by the source row's Zeile. Any failure
					' is swallowed, so the row stays without a risk record.
					Case 6 To 15
						If Not nurZeilen Then
							Dim MZ As DataRow = RiskRowEditor.RiskDatabase.NeuerDatensatz()
							' The ID of the row just saved is read from _currentRows, which
							' CopyEntry creates before the recursion starts.
							MZ("Zeile") = _currentRows.LetzteEingefügteId
							Try
								MZ("GefÄndMz") = RiskRowEditor.RiskDatabase.DatenZeile(zeile("Zeile").ToString)("GefÄndMz")
								RiskRowEditor.RiskDatabase.DatensatzEinfügen(MZ, Nothing, False)
							Catch exVerweis As Exception
							End Try
						End If
					' Types 18 and 19 get a measure record with six fields copied from the source
					' measure; if any lookup throws, the measure record is not inserted at all.
					Case 18, 19
						If Not nurZeilen Then
							Dim ÄnderungsDaten As DataRow = Maßnahmen.Daten.NeuerDatensatz()
							ÄnderungsDaten("Zeile") = _currentRows.LetzteEingefügteId
							Try
								ÄnderungsDaten("Maßnahme") = Maßnahmen.Daten.DatenZeile(zeile("Zeile").ToString)("Maßnahme")
								ÄnderungsDaten("Verantwortlicher") = Maßnahmen.Daten.DatenZeile(zeile("Zeile").ToString)("Verantwortlicher")
								ÄnderungsDaten("Firma") = Maßnahmen.Daten.DatenZeile(zeile("Zeile").ToString)("Firma")
								ÄnderungsDaten("VerantwortlicherID") = Maßnahmen.Daten.DatenZeile(zeile("Zeile").ToString)("VerantwortlicherID")
								ÄnderungsDaten("FirmaID") = Maßnahmen.Daten.DatenZeile(zeile("Zeile").ToString)("FirmaID")
								ÄnderungsDaten("Termin") = Maßnahmen.Daten.DatenZeile(zeile("Zeile").ToString)("Termin")
								Maßnahmen.Daten.DatensatzEinfügen(ÄnderungsDaten, Nothing, False)
							Catch exMaßnahme As Exception
							End Try
						End If
				End Select

				' Taken before the recursion, because inserts made by the children change
				' LetzteEingefügteId.
				Dim neueID As Integer = _currentRows.LetzteEingefügteId
				For Each kindZeile As DataRow In zeile.GetChildRows("Beziehung1")
					' The first failing child aborts with -1; rows already saved are not removed
					' here.
					If CopyTreeRecursive(kindZeile, neueID, nurZeilen, nurAktive) = -1 Then
						Return -1
					End If
				Next
				CopyTreeRecursive = neueID
			End If
		Catch ex As Exception
			Fehlermeldung(ex, "Gefährdungsbeurteilung:", "AnwenderZeilen")
			CopyTreeRecursive = -1
		End Try
	End Function

	''' <summary>
	''' Import counterpart of CopyTreeRecursive for rows read from another database. It always
	''' copies the risk and measure details, taking them from _quellGefährdungen and
	''' _quellMaßnahmen, always uses the row ID as base row, and maps person and company IDs into
	''' this database by name.
	''' </summary>
	Private Shared Function AnwenderUmgebungsZeilen(ByVal zeile As DataRow, ByVal gruppenNr As Integer) As Integer
		Try
			AnwenderUmgebungsZeilen = -1
			GefBUZeile.PendingColumnValue = Integer.Parse(_gefBuNrSpalte.Wert)
			GefBUZeile.BaseRowNr = Integer.Parse(zeile("ID").ToString)
			GefBUZeile.RowType = CType(Integer.Parse(zeile("ZeilenTyp").ToString), ZeilenTyp)
			GefBUZeile.PositionInLevel = Integer.Parse(zeile("Sortierung").ToString)
			If gruppenNr <> -1 Then
				GefBUZeile.GroupNr = gruppenNr
			End If
			If GefBUZeile.SaveNewRow() Then
				Dim zeilenArt As ZeilenTyp
				If zeile("ZeilenTyp") Is DBNull.Value Then
					zeilenArt = ZeilenTyp.NichtZugeordnet
				Else
					zeilenArt = CType(Integer.Parse(zeile("ZeilenTyp").ToString), ZeilenTyp)
				End If
				Select Case zeilenArt
					Case 6 To 15
						Dim MZ As DataRow = RiskRowEditor.RiskDatabase.NeuerDatensatz()
						MZ("Zeile") = _currentRows.LetzteEingefügteId
						Try
							' Risk values come from the source database, keyed by the source row's
							' Zeile value.
							MZ("GefÄndMz") = _quellGefährdungen.Zeile(Integer.Parse(zeile("Zeile").ToString))("GefÄndMz")
							RiskRowEditor.RiskDatabase.DatensatzEinfügen(MZ, Nothing, False)
						Catch exVerweis As Exception
						End Try
					Case 18, 19
						Dim ÄnderungsDaten As DataRow = Maßnahmen.Daten.NeuerDatensatz()
						ÄnderungsDaten("Zeile") = _currentRows.LetzteEingefügteId
						Try
							ÄnderungsDaten("Maßnahme") = _quellMaßnahmen.Zeile(Integer.Parse(zeile("Zeile").ToString))("Maßnahme")
							ÄnderungsDaten("Verantwortlicher") = _quellMaßnahmen.Zeile(Integer.Parse(zeile("Zeile").ToString))("Verantwortlicher")
							ÄnderungsDaten("Firma") = _quellMaßnahmen.Zeile(Integer.Parse(zeile("Zeile").ToString))("Firma")
							ÄnderungsDaten("Termin") = _quellMaßnahmen.Zeile(Integer.Parse(zeile("Zeile").ToString))("Termin")
							ÄnderungsDaten("Bemerkung") = _quellMaßnahmen.Zeile(Integer.Parse(zeile("Zeile").ToString))("Bemerkung")
							ÄnderungsDaten("VerantwortlicherID") = DBNull.Value
							Try
								If Integer.Parse(_quellMaßnahmen.Zeile(Integer.Parse(zeile("Zeile").ToString))("VerantwortlicherID").ToString) > -1 Then
									' The text after the comma becomes Name and the text before it
									' Vorname, e.g. "A, B" gives Name "B" and Vorname "A". Text
									' without a comma throws here, which leaves the ID DBNull.
									_nameSpalte.Wert = Split(ÄnderungsDaten("Verantwortlicher").ToString, ",")(1).Trim
									_vornameSpalte.Wert = Split(ÄnderungsDaten("Verantwortlicher").ToString, ",")(0)
									Try
										ÄnderungsDaten("VerantwortlicherID") = _personen.DatenWert2(_personKey, "ID")
									Catch exPerson As Exception
										Dim person As DataRow = _personen.NeuerDatensatz()
										person("Name") = _nameSpalte.Wert
										person("Vorname") = _vornameSpalte.Wert
										_personen.DatensatzEinfügen(person, Nothing, False)
										ÄnderungsDaten("VerantwortlicherID") = _personen.LetzteEingefügteId
									End Try
								End If
							Catch exVerantwortlicher As Exception
							End Try
							ÄnderungsDaten("FirmaID") = DBNull.Value
							Try
								If Integer.Parse(_quellMaßnahmen.Zeile(Integer.Parse(zeile("Zeile").ToString))("FirmaID").ToString) > -1 Then
									' The company is matched by its Bezeichnung; after inserting a
									' missing company, the ID is looked up again by name.
									_firmaSpalte.Wert = ÄnderungsDaten("Firma").ToString
									Try
										ÄnderungsDaten("FirmaID") = SubcontractorLookup.SubcontractorTable.DatenWert2(_firmaSpalte, "ID")
									Catch exFirmaSuche As Exception
										Dim firma As DataRow = SubcontractorLookup.SubcontractorTable.NeuerDatensatz()
										firma("Bezeichnung") = _firmaSpalte.Wert
										SubcontractorLookup.SubcontractorTable.DatensatzEinfügen(firma, Nothing, False)
										ÄnderungsDaten("FirmaID") = SubcontractorLookup.SubcontractorTable.DatenWert2(_firmaSpalte, "ID")
									End Try
								End If
							Catch exFirma As Exception
							End Try
							' The measure is inserted even when the person or company mapping
							' failed, in which case it keeps DBNull IDs.
							Maßnahmen.Daten.DatensatzEinfügen(ÄnderungsDaten, Nothing, False)
						Catch exMaßnahme As Exception
						End Try
				End Select

				Dim neueID As Integer = _currentRows.LetzteEingefügteId
				For Each kindZeile As DataRow In zeile.GetChildRows("Beziehung1")
					If AnwenderUmgebungsZeilen(kindZeile, neueID) = -1 Then
						Return -1
					End If
				Next
				AnwenderUmgebungsZeilen = neueID
			End If
		Catch ex As Exception
			Fehlermeldung(ex, "Gefährdungsbeurteilung:", "AnwenderZeilen")
			AnwenderUmgebungsZeilen = -1
		End Try
	End Function

	''' <summary>
	''' Loads an existing assessment: sets the number, builds the filtered hierarchy and header
	''' table, reads the header, fills display names and loads the risk data. The result is that of
	''' RiskRowEditor.LoadDatabase.
	''' </summary>
	Friend Shared Function LoadByNr(ByVal GefBUNr As String) As Boolean
		Try
			_gefBuNrSpalte.Wert = GefBUNr
			InitializeHierarchies(False)
			_hierarchy = New HierarchischeDatenbankDaten(Globales.Datenbank, GefBUTabelle.Zeilen, "ID", _userHierarchy, New KeyWerte(_gefBuNrSpalte))
			_kopfDaten = New DatenbankDaten(GefBUTabelle.Gefährdungsbeurteilung, New KeyWerte(_gefBuNrSpalte), "")

			Try
				_kopfZeile = _kopfDaten.DatenZeilen()(0)
				' A DBNull organisation number means no organisation, so the default name is used
				' with an empty detail.
				If IsDBNull(_kopfZeile("UntOrgNummer")) Then
					OrgName = DefaultOrgName
					OrgDetail = ""
				Else
					LoadOrganisation(Integer.Parse(_kopfZeile("UntOrgNummer").ToString))
				End If
				_fullName = _kopfZeile("Bezeichnung").ToString
				_erstellt = _kopfZeile("Erstellt").ToString
				_bearbeitet = _kopfZeile("Bearbeitet").ToString
				' The raw text from above is replaced by short date and short time joined by a
				' space, or by "" when the column is DBNull.
				If _kopfZeile("Erstellt") Is DBNull.Value Then
					_erstellt = ""
				Else
					_erstellt = FormatDateTime(CDate(_kopfZeile("Erstellt")), DateFormat.ShortDate) & " " & FormatDateTime(CDate(_kopfZeile("Erstellt")), DateFormat.ShortTime)
				End If
				If _kopfZeile("Bearbeitet") Is DBNull.Value Then
					_bearbeitet = ""
				Else
					_bearbeitet = FormatDateTime(CDate(_kopfZeile("Bearbeitet")), DateFormat.ShortDate) & " " & FormatDateTime(CDate(_kopfZeile("Bearbeitet")), DateFormat.ShortTime)
				End If
			Catch exKopf As Exception
			End Try

			' The number text is put into the condition as given.
			_hierarchy.WhereBedingung = "GefBUID=" & GefBUNr
			_hierarchy.Sortieren("Sortierung", GefBUTabelle.Zeilen & ".ID")
			UpdateDisplayValues()
			Return RiskRowEditor.LoadDatabase(False)
		Catch ex As Exception
			Fehlermeldung(ex, "Gefährdungsbeurteilung:", "GefBuInit")
			Return False
		End Try
	End Function

	''' <summary>
	''' Fills QuInhaltsname for each row of the hierarchy view: rows with an empty ID take
	''' Bezeichnung from the user hierarchy via Verweis, all others take it from the standard
	''' hierarchy via their ID. The first failure stops the loop and is reported.
	''' </summary>
	Friend Shared Sub UpdateDisplayValues()
		Try
			Dim Where As New DatenbankSpalte("ID", "", DbType.VarNumeric, "")
			For Each Zeile As DataRow In _hierarchy.DatenViewZeilen()
				With Where
					.Wert = Zeile("ID").ToString
					Select Case .Wert
						Case ""
							Where.Wert = Zeile("Verweis").ToString
							Zeile("QuInhaltsname") = _userHierarchy.DatenWert(Where, "Bezeichnung")
						Case Else
							Where.Wert = Zeile("ID").ToString
							Zeile("QuInhaltsname") = _standardHierarchy.DatenWert(Where, "Bezeichnung")
					End Select
				End With
			Next
		Catch ex As Exception
			Fehlermeldung(ex, "Gefährdungsbeurteilung:", "KategorienAuswerten")
		End Try
	End Sub

	''' <summary>
	''' Writes the name to the header, clears BewVorgNr, stores the row, then re-reads the header
	''' and takes its first row. An empty name is stored as a single space. On an exception it
	''' returns the default False.
	''' </summary>
	Friend Shared Function SaveCurrent() As Boolean
		Try
			If _fullName = "" Then
				_fullName = " "
			End If
			_kopfZeile("Bezeichnung") = _fullName
			_kopfZeile("BewVorgNr") = ""
			_kopfDaten.DatensatzAktualisieren(_kopfZeile, Nothing)
			_kopfDaten.DatenLesen("", "")
			_kopfZeile = _kopfDaten.DatenZeilen()(0)
			_fullName = _kopfZeile("Bezeichnung").ToString
			_erstellt = _kopfZeile("Erstellt").ToString
			_bearbeitet = _kopfZeile("Bearbeitet").ToString
			Return True
		Catch ex As Exception
			Fehlermeldung(ex, "Gefährdungsbeurteilung:", "SaveHeader")
		End Try
	End Function

	''' <summary>
	''' With NurLesen True the standard hierarchy is re-read and the user hierarchy rebuilt; with
	''' False only missing hierarchies are created.
	''' </summary>
	Friend Shared Sub InitializeHierarchies(Optional ByVal NurLesen As Boolean = False)
		If NurLesen Or IsNothing(_standardHierarchy) Then
			If IsNothing(_standardHierarchy) Then
				_standardHierarchy = New HierarchischeDatenbankDaten(DbConstants.DB, DbConstants.Stammzeile, "ID", New LookupTable(DbConstants.DB, DbConstants.Modul))
			Else
				_standardHierarchy.DatenLesen("")
			End If
		End If
		If NurLesen Or IsNothing(_userHierarchy) Then
			_userHierarchy = New HierarchischeDatenbankDaten(Globales.Datenbank, GefBUTabelle.GefBUStammzeile, "ID", New LookupTable(GefBUTabelle.AnwenderModul))
		End If
	End Sub

	''' <summary>
	''' Stores RiskRowEditor.CurrentRisk for the current row: it inserts a risk record when none is
	''' keyed by the row number and updates the existing one otherwise. The result comes from
	''' GefBUZeile.UpdateRowType only when the database call succeeded; otherwise it stays False.
	''' </summary>
	Friend Shared Function SaveAssignment() As Boolean
		Try
			Dim zuordnung As DataRow = RiskRowEditor.RiskDatabase.DatenZeile(GefBUZeile.CurrentRowNr.ToString)
			If IsNothing(zuordnung) Then
				zuordnung = RiskRowEditor.RiskDatabase.NeuerDatensatz()
				zuordnung("Zeile") = GefBUZeile.CurrentRowNr
				zuordnung("GefÄndMz") = RiskRowEditor.CurrentRisk
				If RiskRowEditor.RiskDatabase.DatensatzEinfügen(zuordnung, Nothing, False) = True Then
					SaveAssignment = GefBUZeile.UpdateRowType()
				End If
			Else
				zuordnung("GefÄndMz") = RiskRowEditor.CurrentRisk
				If RiskRowEditor.RiskDatabase.DatensatzAktualisieren(zuordnung, Nothing) = True Then
					SaveAssignment = GefBUZeile.UpdateRowType()
				End If
			End If
		Catch ex As Exception
			Fehlermeldung(ex, "Gefährdungsbeurteilung:", "EvaluationSave")
			Return False
		End Try
	End Function

	''' <summary>
	''' Deletes an assessment. With MitHinweisMeldungen any answer other than Yes cancels and
	''' returns False.
	''' </summary>
	Public Shared Function Löschen(ByVal GefBUNr As Integer, Optional ByVal MitHinweisMeldungen As Boolean = True) As Boolean
		Dim gelöscht As Boolean
		Dim zeilenArt As ZeilenTyp
		_gefBuNrSpalte.Wert = GefBUNr.ToString
		Try
			If MitHinweisMeldungen Then
				If MsgBox("Soll die Gefährdungsbeurteilung jetzt gelöscht werden!", MsgBoxStyle.YesNoCancel, "Wirklich?") <> MsgBoxResult.Yes Then
					Exit Function
				End If
			End If
			Cursor.Current = Cursors.WaitCursor

			_kopfDaten = New DatenbankDaten(GefBUTabelle.Gefährdungsbeurteilung)
			' The existence check runs against the unfiltered header table before LoadByNr
			' replaces the current assessment state.
			If IsNothing(_kopfDaten.DatenZeile(_gefBuNrSpalte)) Then
				Cursor.Current = Cursors.Default
				Fehlermeldung("Die gewählte Gefährdungsbeurteilung ist nicht mehr vorhanden")
				Exit Function
			End If

			LoadByNr(GefBUNr.ToString)
			' Only category rows are deleted inside the transaction; the header is deleted only
			' after the commit returns True.
			Globales.Datenbank.BeginTransaction()
			For Each Zeile As DataRow In _hierarchy.DatenViewZeilen()
				zeilenArt = CType(Integer.Parse(Zeile("ZeilenTyp").ToString), ZeilenTyp)
				If zeilenArt = ZeilenTyp.Kategorie Or zeilenArt = ZeilenTyp.gewählteKategorie Then
					_hierarchy.DatensatzLöschen(Zeile)
				End If
			Next
			If Globales.Datenbank.CommitTransaction() = True Then
				gelöscht = _kopfDaten.DatensatzLöschen(_gefBuNrSpalte)
				If gelöscht Then
					If MitHinweisMeldungen Then
						Cursor.Current = Cursors.Default
						MsgBox("Die Gefährdungsbeurteilung wurde aus der Datenbasis gelöscht", MsgBoxStyle.Information, "Gelöscht")
					End If
				End If
			End If
			Löschen = gelöscht
		Catch ex As Exception
			Fehlermeldung(ex, "Gefährdungsbeurteilung:", "Löschen")
		Finally
			' Restores the cursor on every path, including the early exits.
			Cursor.Current = Cursors.Default
		End Try
	End Function

	''' <summary>
	''' Builds a two-column table (ID, Bezeichnung) of possible references: standard module entries
	''' for the IDs in the hierarchy, followed by user module entries for its Verweis values.
	''' Standard rows take their label from Inhaltsname, user rows from QuInhaltsname. Returns
	''' Nothing on error.
	''' </summary>
	Friend Shared Function BuildValueTable() As DataTable
		Try
			Dim BereichsListe As String = _hierarchy.WerteListe("ID")
			Dim MassnahmenListe As String = _hierarchy.WerteListe("Verweis")
			Dim bedingungStandard As String
			Dim bedingungAnwender As String
			Dim standardDaten As DatenbankDaten = New DatenbankDaten(DbConstants.Modul, DbConstants.DB, New LookupTable(DbConstants.DB, DbConstants.Stammzeile), False)
			Dim anwenderDaten As DatenbankDaten = New DatenbankDaten(GefBUTabelle.AnwenderModul, New LookupTable(GefBUTabelle.GefBUStammzeile), False)
			' An empty ID list gives the condition "NICHT" instead of an empty in-list; otherwise
			' the list is put into the in (...) clause as it is.
			Select Case BereichsListe
				Case ""
					bedingungStandard = "NICHT"
				Case Else
					bedingungStandard = DbConstants.Modul & " in (" & BereichsListe & ")"
			End Select
			If MassnahmenListe <> "" Then
				bedingungAnwender = GefBUTabelle.AnwenderModul & " in (" & MassnahmenListe & ")"
			Else
				bedingungAnwender = "NICHT"
			End If
			standardDaten.WhereBedingung = bedingungStandard
			standardDaten.WhereBedingungView = bedingungStandard & " </UNION ALL> SELECT ID+" & 2
			standardDaten.DatenLesen("", "IST_NUMERISCH(Unterpunkt) DESC, IST_NUMERISCH(Punkt) DESC")
			anwenderDaten.WhereBedingung = bedingungAnwender
			anwenderDaten.WhereBedingungView = bedingungAnwender & " </UNION ALL> SELECT ID+" & 2 & ",ID,Sparte1,Anwender,Nummer, 1" & 3 & ")"
			anwenderDaten.DatenLesen("IST_NUMERISCH(Unterpunkt) DESC, IST_NUMERISCH(Punkt) DESC", "")
			Dim TBL As New DataTable
			TBL.Columns.Add("ID")
			TBL.Columns.Add("Bezeichnung")
			Dim Zeile As DataRow
			For Each ZeileO As DataRow In standardDaten.DatenViewZeilen()
				Zeile = TBL.NewRow
				Zeile("ID") = ZeileO("ID")
				Zeile("Bezeichnung") = ZeileO("Inhaltsname")
				TBL.Rows.Add(Zeile)
			Next
			For Each ZeileM As DataRow In anwenderDaten.DatenViewZeilen()
				Zeile = TBL.NewRow
				Zeile("ID") = ZeileM("ID")
				Zeile("Bezeichnung") = ZeileM("QuInhaltsname")
				TBL.Rows.Add(Zeile)
			Next

			BuildValueTable = TBL
		Catch ex As Exception
			Fehlermeldung(ex, "Gefährdungsbeurteilung:", "MöglicheVerweise")
			Return Nothing
		End Try
	End Function

	''' <summary>
	''' Copies one master subtree into the current assessment and returns the new top row ID, or -1.
	''' Modus "Verweis" copies from the standard hierarchy with nurZeilen True; any other modus
	''' copies from the user hierarchy, passing nurAktive as nurZeilen.
	''' </summary>
	Friend Shared Function CopyEntry(ByVal modus As String, ByVal nummer As Integer, Optional ByVal nurAktive As Boolean = True) As Integer
		Try
			Dim neueID As Integer = -1
			' Accessing CurrentRows here creates _currentRows, which CopyTreeRecursive relies on;
			' BulkCopy stays on for the whole copy, and the table is re-read afterwards.
			CurrentRows.DatenLesen("", "")
			CurrentRows.BulkCopy = True
			If modus = "Verweis" Then
				neueID = CopyTreeRecursive(_standardHierarchy.DatenZeile(nummer.ToString), -1, True, nurAktive)
			Else
				neueID = CopyTreeRecursive(_userHierarchy.DatenZeile(nummer.ToString), -1, nurAktive, False)
			End If
			CurrentRows.BulkCopy = False
			CurrentRows.DatenLesen("", "")
			CopyEntry = neueID
		Catch ex As Exception
			Fehlermeldung(ex, "Gefährdungsbeurteilung:", "CopyEntry")
			' Switches BulkCopy off again when the copy throws, so the flag does not stay set.
			If Not IsNothing(_currentRows) Then _currentRows.BulkCopy = False
			CopyEntry = -1
		End Try
	End Function

	''' <summary>
	''' Import variant that copies a row taken from the source database. Only modus "Verweis" is
	''' handled; any other modus reports that it is not implemented and returns -1.
	''' </summary>
	Private Shared Function CopyEntryFromSource(ByVal modus As String, ByVal zeile As DataRow, Optional ByVal nurAktive As Boolean = True) As Integer
		Try
			Dim neueID As Integer = -1
			CurrentRows.BulkCopy = True
			If modus = "Verweis" Then
				_personen = New DatenbankDaten("Personen")
				neueID = AnwenderUmgebungsZeilen(zeile, -1)
			Else
				FehlermeldungNochNichtImpelementiert("Gefährdungsbeurteilung:", "ImportZeile")
			End If
			CurrentRows.BulkCopy = False
			CopyEntryFromSource = neueID
		Catch ex As Exception
			Fehlermeldung(ex, "Gefährdungsbeurteilung:", "ImportZeile")
			CopyEntryFromSource = -1
		End Try
	End Function

	''' <summary>
	''' Without a target organisation, -1 is passed, which stores UntOrgNummer as DBNull.
	''' </summary>
	Public Shared Function Importieren(ByVal QuellDatenbank As DBVerbindung, ByVal GefBUnrQuelle As Integer, Optional ByVal MitHinweisMeldungen As Boolean = True) As Boolean
		Return Importieren(QuellDatenbank, GefBUnrQuelle, -1, MitHinweisMeldungen)
	End Function

	''' <summary>
	''' Copies assessment GefBUnrQuelle from another database into a new header in this one. If the
	''' risk data or the measure lookup cannot be loaded, nothing happens and False is returned.
	''' </summary>
	Public Shared Function Importieren(ByVal QuellDatenbank As DBVerbindung, ByVal GefBUnrQuelle As Integer, ByVal UOrgNrZiel As Integer, Optional ByVal MitHinweisMeldungen As Boolean = True) As Boolean
		Dim neueZeile As DataRow
		Dim TatsächlichKopiert As Boolean
		Dim gefBuSpalte As DatenbankSpalte
		Dim hierarchisch As HierarchischeDatenbankDaten
		Dim zeilenArt As ZeilenTyp

		If RiskRowEditor.LoadDatabase(True) Then
			If Maßnahmen.LoadLookup() Then
				gefBuSpalte = New DatenbankSpalte("GefBUNr", GefBUnrQuelle, DbType.VarNumeric)
				Cursor.Current = Cursors.WaitCursor
				Try
					hierarchisch = New HierarchischeDatenbankDaten(QuellDatenbank, GefBUTabelle.Zeilen, "ID", CType(Nothing, List(Of LookupTable)))
					hierarchisch.SetWhereBedingung(gefBuSpalte, "")
					' First pass: a category row with a Verweis aborts the import before anything
					' is written.
					For Each Zeile As DataRow In hierarchisch.DatenZeilen()
						zeilenArt = CType(Integer.Parse(Zeile("ZeilenTyp").ToString), ZeilenTyp)
						If zeilenArt = ZeilenTyp.Kategorie Or zeilenArt = ZeilenTyp.gewählteKategorie Then
							If Not IsDBNull(Zeile("Verweis")) Then
								InfoMeldung("ZeilenTyp kann nicht übernommen werden, weil der Verweis nicht konsistent sein kann", False)
								TatsächlichKopiert = False
								Exit Try
							End If
						End If
					Next
					' A local window rather than _Fortschritt, so its cancel button does not set
					' _abbrechen, and this loop does not check it.
					Dim fortschritt As New Fortschrittsfenster(hierarchisch.AnzahlDatensätze, "Zeilen/Kategorie bestimmen", "GefährdungsBeurteilung", True)
					fortschritt.Aktionstext = "Neue Daten kopieren"
					InitializeHierarchies(False)
					_kopfDaten = New DatenbankDaten(GefBUTabelle.Gefährdungsbeurteilung)
					neueZeile = New DatenbankDaten(GefBUTabelle.Gefährdungsbeurteilung, QuellDatenbank, False).DatenZeile(GefBUnrQuelle.ToString)
					If Not IsNothing(neueZeile) Then
						Dim kopfNeu As DataRow = _kopfDaten.NeuerDatensatz()
						If UOrgNrZiel = -1 Then
							kopfNeu("UntOrgNummer") = DBNull.Value
						Else
							kopfNeu("UntOrgNummer") = UOrgNrZiel
						End If
						kopfNeu("BewVorgNr") = neueZeile("BewVorgNr").ToString
						kopfNeu("Bezeichnung") = neueZeile("Bezeichnung").ToString
						If _kopfDaten.DatensatzEinfügen(kopfNeu, Nothing, False) Then
							_quellMaßnahmen = New DatenbankDaten(GefBUTabelle.Maßnahmen, QuellDatenbank, False)
							_quellGefährdungen = New DatenbankDaten(GefBUTabelle.Gefährdungen, QuellDatenbank, False)
							' The new header becomes the current number before copying, because
							' each copied row takes it from _gefBuNrSpalte.
							_gefBuNrSpalte.Wert = _kopfDaten.LetzteEingefügteId.ToString
							TatsächlichKopiert = True
							For Each z As DataRow In hierarchisch.DatenZeilen()
								fortschritt.Inkrementieren()
								zeilenArt = CType(Integer.Parse(z("ZeilenTyp").ToString), ZeilenTyp)
								If zeilenArt = ZeilenTyp.Kategorie Or zeilenArt = ZeilenTyp.gewählteKategorie Then
									Dim neueID As Integer
									' Chosen categories are copied from the source row with their
									' details; plain categories are copied from the local standard
									' hierarchy by their ID.
									If zeilenArt = ZeilenTyp.gewählteKategorie Then
										neueID = CopyEntryFromSource("Verweis", z, True)
									Else
										neueID = CopyEntry("Verweis", Integer.Parse(z("ID").ToString), True)
									End If

									If neueID > -1 Then
										TatsächlichKopiert = True
									Else
										TatsächlichKopiert = False
									End If
									If TatsächlichKopiert = False Then
										If MitHinweisMeldungen Then
											Fehlermeldung("Import der Maßnahmen fehlgeschlagen")
										End If
										' The first failure deletes the new header and stops the
										' loop; with no category rows the import counts as
										' successful.
										_kopfDaten.DatensatzLöschen(_gefBuNrSpalte)
										Exit For
									End If
								End If
							Next
						End If
					End If
					Try
						fortschritt.Close()
					Catch exSchließen As Exception
					End Try
					If MitHinweisMeldungen = True Then
						If TatsächlichKopiert = True Then
							MsgBox("Die Kopie wurde erzeugt", MsgBoxStyle.Information, "Erstellt")
						Else
							Fehlermeldung("Kopieren fehlgeschlagen")
						End If
					End If
					Return TatsächlichKopiert
				Catch ex As Exception
					Fehlermeldung(ex, "Gefährdungsbeurteilung:", "Kopieren")
				End Try
				Cursor.Current = Cursors.Default
			End If
		End If
	End Function

	''' <summary>
	''' Target 0 means no organisation and uses the given name for the copy.
	''' </summary>
	Public Shared Function Kopieren(ByVal GefBUnrQuelle As Integer, ByVal Bezeichnung As String, Optional ByVal MitHinweisMeldungen As Boolean = True) As Boolean
		Return Kopieren(GefBUnrQuelle, 0, Bezeichnung, MitHinweisMeldungen)
	End Function

	''' <summary>
	''' Copies into the given organisation and keeps the source name; here 0, not -1, means no
	''' organisation.
	''' </summary>
	Public Shared Function Kopieren(ByVal GefBUnrQuelle As Integer, ByVal UOrgNrZiel As Integer, Optional ByVal MitHinweisMeldungen As Boolean = True) As Boolean
		Return Kopieren(GefBUnrQuelle, UOrgNrZiel, "", MitHinweisMeldungen)
	End Function

	''' <summary>
	''' Loads the source via LoadByNr, then inserts its header row again as a new header and copies
	''' each category subtree with risk and measure records, including hidden measures. A failure or
	''' a cancel deletes the new header.
	''' </summary>
	Private Shared Function Kopieren(ByVal GefBUnrQuelle As Integer, ByVal UOrgNrZiel As Integer, ByVal Bezeichnung As String, Optional ByVal MitHinweisMeldungen As Boolean = True) As Boolean
		Dim neueZeile As DataRow
		Dim TatsächlichKopiert As Boolean
		Dim zeilenArt As ZeilenTyp

		Cursor.Current = Cursors.WaitCursor
		Try
			If LoadByNr(GefBUnrQuelle.ToString) Then
				_Fortschritt = New Fortschrittsfenster(_hierarchy.AnzahlDatensätze, "Zeilen/Kategorie bestimmen", "GefährdungsBeurteilung", True)
				_abbrechen = False
				_Fortschritt.Aktionstext = "Neue Daten kopieren"
				neueZeile = _kopfDaten.DatenZeile(GefBUnrQuelle.ToString)
				If Not IsNothing(neueZeile) Then
					' With no target organisation the name is replaced by Bezeichnung, so the
					' public overload with a target always passes "" that is never used.
					If UOrgNrZiel = 0 Then
						neueZeile("UntOrgNummer") = DBNull.Value
						neueZeile("Bezeichnung") = Bezeichnung
					Else
						neueZeile("UntOrgNummer") = UOrgNrZiel
					End If
					If _kopfDaten.DatensatzEinfügen(neueZeile, Nothing, False) Then
						_gefBuNrSpalte.Wert = _kopfDaten.LetzteEingefügteId.ToString
						TatsächlichKopiert = True
						For Each z As DataRow In _hierarchy.DatenZeilen()
							_Fortschritt.Inkrementieren()
							zeilenArt = CType(Integer.Parse(z("ZeilenTyp").ToString), ZeilenTyp)
							If zeilenArt = ZeilenTyp.Kategorie Or zeilenArt = ZeilenTyp.gewählteKategorie Then
								If CopyTreeRecursive(z, -1, False, False) > -1 Then
									TatsächlichKopiert = True
								Else
									TatsächlichKopiert = False
								End If
								If TatsächlichKopiert = False Then
									If MitHinweisMeldungen Then
										Fehlermeldung("Kopieren der Maßnahmen fehlgeschlagen")
									End If
									_kopfDaten.DatensatzLöschen(_gefBuNrSpalte)
									Exit For
								End If
							End If
							' The cancel flag is checked after each row, category or not, and
							' deletes the new header.
							If _abbrechen Then
								_kopfDaten.DatensatzLöschen(_gefBuNrSpalte)
								_Fortschritt.Close()
								Exit Try
							End If
						Next
					End If
				End If
				Try
					_Fortschritt.Close()
				Catch exSchließen As Exception
				End Try
			End If
			If MitHinweisMeldungen = True Then
				If TatsächlichKopiert = True Then
					MsgBox("Die Kopie wurde erzeugt", MsgBoxStyle.Information, "Erstellt")
				Else
					Fehlermeldung("Kopieren fehlgeschlagen")
				End If
			End If
			Return TatsächlichKopiert
		Catch ex As Exception
			Fehlermeldung(ex, "Gefährdungsbeurteilung:", "Kopieren")
		End Try
		Cursor.Current = Cursors.Default
	End Function

	''' <summary>
	''' Returns the rows of the same table whose reference column (HT.VerweisSpaltenName) equals
	''' this row's first primary-key value, compared as text, e.g. key 7 matches references "7".
	''' Rows whose check throws are skipped, and on an error the rows found so far are returned.
	''' </summary>
	Private Shared Function NebenBeziehungen(ByVal HT As HierarchischeDatenbankDaten, ByVal Zeile As DataRow) As List(Of DataRow)
		Dim ZeilenAnzeigeObjekt As List(Of DataRow) = New List(Of DataRow)
		Try
			For Each Eintrag As DataRow In Zeile.Table.Rows
				Try
					If Eintrag(HT.VerweisSpaltenName).ToString = Zeile(HT.Primärschlüssel(0)).ToString Then
						ZeilenAnzeigeObjekt.Add(Eintrag)
					End If
				Catch exEintrag As Exception
				End Try
			Next
			NebenBeziehungen = ZeilenAnzeigeObjekt
		Catch ex As Exception
			Fehlermeldung(ex, "Gefährdungsbeurteilung:", "NebenBeziehungen")
			NebenBeziehungen = ZeilenAnzeigeObjekt
		End Try
	End Function

	''' <summary>
	''' Cancel button of _Fortschritt; Kopieren reads the flag after each copied row.
	''' </summary>
	Private Shared Sub _Fortschritt_AbbrechenButtenWurdeGedrückt() Handles _Fortschritt.AbbrechenButtenWurdeGedrückt
		_abbrechen = True
	End Sub

End Class
