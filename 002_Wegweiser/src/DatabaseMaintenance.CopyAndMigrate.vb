' Migrates a database file to a newer layout by running a fixed sequence of SQL commands through
' the shared AppGlobals.FDB connection, with row edits on loaded tables in between.
' CopyAndMigrateDatabase and CopyAndMigrateLinks first copy the source file over the target when
' the paths differ, then connect to the target. RebuildDatabase skips both steps and works on
' whatever FDB is already connected to. Each step uses lorreVel.DBDaten objects in the same
' pattern: pfcSqlCmd for statements, HoleDaten to fill Tabelle, edits to its rows, then Speichern.
' Steps run strictly in order on the one connection, and an exception ends the whole function,
' which then returns False after passing the exception to clsJvErr.jvErr.
Partial Module DatabaseMaintenance

	''' <summary>
	''' Copies quelle to ziel if they differ, then applies the migration to ziel. Returns True only
	''' if every step ran without an exception; after the first exception, no later step runs.
	''' </summary>
	Public Function CopyAndMigrateDatabase(ByVal ziel As String, ByVal quelle As String) As Boolean
		Dim datum As Date
		Try
			Dim neu As String
			Dim abz As lorreVel.DBDaten                               'Datentabelle in der Zieldatenbank
			Dim kuerzel As String
			Dim abAlt As lorreVel.DBDaten
			Dim abNeu As lorreVel.DBDaten
			Dim neueZeile As DataRow
			Dim abPersonen As lorreVel.DBDaten
			Dim abListe1 As lorreVel.DBDaten
			Dim abListe2 As lorreVel.DBDaten
			Dim abListe3 As lorreVel.DBDaten
			Dim abHilf As lorreVel.DBDaten
			Dim abTermine As lorreVel.DBDaten
			Dim stunden As String
			Dim minuten As String
			Dim uhrzeit As String
			Dim abPruef As lorreVel.DBDaten
			Dim ids As List(Of String)

			' The connection is closed before copying so that the file is not held open while
			' FileCopy overwrites ziel. When the two paths are equal, no copy is made and the
			' migration runs on that file directly.
			If Not Equals(quelle, ziel) Then
				If AppGlobals.FDB.IstVerbunden Then
					AppGlobals.FDB.Trennen()
				End If
				FileCopy(quelle, ziel)
			End If

			' Connects to ziel only if no connection is open. When no copy was made and FDB was
			' already connected, the existing connection is used as it is.
			If Not AppGlobals.FDB.IstVerbunden Then
				AppGlobals.FDB.Verbinden(ziel, ResourceStrings.LookupString(177854), False, True, False)
			End If

			' abz is reused for many unrelated loads. Each HoleDaten replaces its Tabelle, so it
			' must be reloaded before rows are added to a different table.
			abz = New lorreVel.DBDaten(AppGlobals.FDB)
			abz.pfcSqlCmd(ResourceStrings.LookupString(614439), False)
			abz.pfcSqlCmd(ResourceStrings.LookupString(614519), False)
			abz.pfcSqlCmd(ResourceStrings.LookupString(614466), False)

			abz.HoleDaten(ResourceStrings.LookupString(53439), False, False)
			' Fills one column with at most the first three characters of another. For example, a
			' six-character value keeps characters 1 to 3, and a two-character value is copied
			' whole. The length check keeps Substring from throwing on short values.
			For Each zeile As DataRow In abz.Tabelle.Rows
				If zeile(ResourceStrings.LookupString(12567)).ToString.Length < 3 Then
					zeile(ResourceStrings.LookupString(14417)) = zeile(ResourceStrings.LookupString(12567)).ToString
				Else
					zeile(ResourceStrings.LookupString(14417)) = zeile(ResourceStrings.LookupString(12567)).ToString.Substring(0, 3)
				End If
			Next
			' The row edits are written with Speichern before the next pfcSqlCmd, because the
			' command works on the database, not on the loaded Tabelle.
			abz.Speichern("", Nothing)
			abz.pfcSqlCmd(ResourceStrings.LookupString(614809), False)

			abz.HoleDaten(ResourceStrings.LookupString(53260), False, False)
			' Same three-character rule as above, applied to another table and column.
			For Each zeile As DataRow In abz.Tabelle.Rows
				kuerzel = zeile(ResourceStrings.LookupString(320148)).ToString.Substring(0, 2)
				If zeile(ResourceStrings.LookupString(12669)).ToString.Length < 3 Then
					zeile(ResourceStrings.LookupString(14417)) = zeile(ResourceStrings.LookupString(12669)).ToString
				Else
					zeile(ResourceStrings.LookupString(14417)) = zeile(ResourceStrings.LookupString(12669)).ToString.Substring(0, 3)
				End If
			Next
			abz.Speichern("", Nothing)
			abz.pfcSqlCmd(ResourceStrings.LookupString(614867), False)

			' The command is assembled from six looked-up pieces and run as one statement; similar
			' assembled commands follow below.
			neu = ResourceStrings.LookupString(614697)
			neu = neu & ResourceStrings.LookupString(614760)
			neu = neu & ResourceStrings.LookupString(619348)
			neu = neu & ResourceStrings.LookupString(614732)
			neu = neu & ResourceStrings.LookupString(616109)
			neu = neu & ResourceStrings.LookupString(616153)
			abz.pfcSqlCmd(neu, False)

			abz.pfcSqlCmd(ResourceStrings.LookupString(615943), False)
			abz.pfcSqlCmd(ResourceStrings.LookupString(616017), False)
			abz.pfcSqlCmd(ResourceStrings.LookupString(616354), True)
			abz.pfcSqlCmd(ResourceStrings.LookupString(616349), False)
			abz.pfcSqlCmd(ResourceStrings.LookupString(616426), True)
			abz.pfcSqlCmd(ResourceStrings.LookupString(616388), False)
			abz.pfcSqlCmd(ResourceStrings.LookupString(616210), False)

			neu = ResourceStrings.LookupString(616299)
			neu = neu & ResourceStrings.LookupString(615573)
			neu = neu & ResourceStrings.LookupString(615565)
			neu = neu & ResourceStrings.LookupString(615674)
			neu = neu & ResourceStrings.LookupString(615643)
			neu = neu & ResourceStrings.LookupString(615435)
			abz.pfcSqlCmd(neu, False)

			abAlt = New lorreVel.DBDaten(AppGlobals.FDB)
			abNeu = New lorreVel.DBDaten(AppGlobals.FDB)
			' Copies rows from the first loaded table into the second, carrying the key column and
			' one value. Rows whose value is below 1 are skipped, so values 0, 2 and 5 add two
			' rows. CInt throws on non-numeric text, which ends the migration.
			abAlt.HoleDaten(ResourceStrings.LookupString(615868), True, False)
			' The target table is loaded and saved only when the source query returned rows.
			If abAlt.AnzahlZeilen > 0 Then
				abNeu.HoleDaten(ResourceStrings.LookupString(615924), False, False)
				For Each zeile As DataRow In abAlt.Tabelle.Rows
					Dim zielZeile As DataRow
					If CInt(zeile(ResourceStrings.LookupString(534444)).ToString) < 1 Then
					Else
						zielZeile = abNeu.Tabelle.NewRow()
						zielZeile(ResourceStrings.LookupString(295331)) = zeile(ResourceStrings.LookupString(227))
						zielZeile(ResourceStrings.LookupString(54450)) = zeile(ResourceStrings.LookupString(534444))
						abNeu.Tabelle.Rows.Add(zielZeile)
					End If
				Next
				abNeu.Speichern("", Nothing)
			End If

			neu = ResourceStrings.LookupString(615732)
			abz.pfcSqlCmd(neu, True)
			neu = ResourceStrings.LookupString(615710)
			abz.pfcSqlCmd(neu, False)

			neu = ResourceStrings.LookupString(615790)
			neu = neu & ResourceStrings.LookupString(615573)
			neu = neu & ResourceStrings.LookupString(617131)
			neu = neu & ResourceStrings.LookupString(617114)
			neu = neu & ResourceStrings.LookupString(615643)
			neu = neu & ResourceStrings.LookupString(617211)
			abz.pfcSqlCmd(neu, False)

			neu = ResourceStrings.LookupString(617000)
			neu = neu & ResourceStrings.LookupString(615573)
			neu = neu & ResourceStrings.LookupString(563435)
			neu = neu & ResourceStrings.LookupString(617045)
			neu = neu & ResourceStrings.LookupString(615643)
			neu = neu & ResourceStrings.LookupString(617399)
			abz.pfcSqlCmd(neu, False)

			' abz is loaded from the target table before the loop so that NewRow creates rows with
			' that table's columns.
			abz.HoleDaten(ResourceStrings.LookupString(617468), False, False)
			abPersonen = New lorreVel.DBDaten(AppGlobals.FDB)
			abListe1 = New lorreVel.DBDaten(AppGlobals.FDB)
			abPersonen.HoleDaten(ResourceStrings.LookupString(617279), False, False)
			abListe1.HoleDaten(ResourceStrings.LookupString(580244), False, False)
			' Adds one row for every pairing of a person with a list entry, so 3 persons and 4
			' entries give 12 new rows. Existing rows in the target are not compared with the new
			' ones.
			For Each person As DataRow In abPersonen.Tabelle.Rows
				For Each eintrag As DataRow In abListe1.Tabelle.Rows
					neueZeile = abz.Tabelle.NewRow()
					neueZeile(ResourceStrings.LookupString(1777)) = person(ResourceStrings.LookupString(81310))
					neueZeile(ResourceStrings.LookupString(41624)) = eintrag(ResourceStrings.LookupString(227))
					abz.Tabelle.Rows.Add(neueZeile)
				Next
			Next
			abz.Speichern("", Nothing)

			neu = ResourceStrings.LookupString(617239)
			neu = neu & ResourceStrings.LookupString(617325)
			neu = neu & ResourceStrings.LookupString(619348)
			neu = neu & ResourceStrings.LookupString(617306)
			neu = neu & ResourceStrings.LookupString(616624)
			neu = neu & ResourceStrings.LookupString(616153)
			abz.pfcSqlCmd(neu, False)

			abListe2 = New lorreVel.DBDaten(AppGlobals.FDB)
			' abPersonen is reloaded with the same query, and abz is switched to the next target
			' table before the second pairing pass.
			abPersonen.HoleDaten(ResourceStrings.LookupString(617279), False, False)
			abListe2.HoleDaten(ResourceStrings.LookupString(616673), False, False)
			abz.HoleDaten(ResourceStrings.LookupString(616654), False, False)
			For Each person As DataRow In abPersonen.Tabelle.Rows
				For Each eintrag As DataRow In abListe2.Tabelle.Rows
					neueZeile = abz.Tabelle.NewRow()
					neueZeile(ResourceStrings.LookupString(1777)) = person(ResourceStrings.LookupString(81310))
					neueZeile(ResourceStrings.LookupString(54450)) = eintrag(ResourceStrings.LookupString(54450))
					abz.Tabelle.Rows.Add(neueZeile)
				Next
			Next
			abz.Speichern("", Nothing)

			neu = ResourceStrings.LookupString(616472)
			neu = neu & ResourceStrings.LookupString(562261)
			neu = neu & ResourceStrings.LookupString(619348)
			neu = neu & ResourceStrings.LookupString(616541)
			neu = neu & ResourceStrings.LookupString(616895)
			neu = neu & ResourceStrings.LookupString(616153)
			abz.pfcSqlCmd(neu, False)

			abListe3 = New lorreVel.DBDaten(AppGlobals.FDB)
			' Third pairing pass, built the same way with a different list and target column.
			abPersonen.HoleDaten(ResourceStrings.LookupString(617279), False, False)
			abListe3.HoleDaten(ResourceStrings.LookupString(616917), False, False)
			abz.HoleDaten(ResourceStrings.LookupString(41778), False, False)
			For Each person As DataRow In abPersonen.Tabelle.Rows
				For Each eintrag As DataRow In abListe3.Tabelle.Rows
					neueZeile = abz.Tabelle.NewRow()
					neueZeile(ResourceStrings.LookupString(1777)) = person(ResourceStrings.LookupString(81310))
					neueZeile(ResourceStrings.LookupString(54418)) = eintrag(ResourceStrings.LookupString(54418))
					abz.Tabelle.Rows.Add(neueZeile)
				Next
			Next
			abz.Speichern("", Nothing)

			abz.pfcSqlCmd(ResourceStrings.LookupString(616764), False)

			abHilf = New lorreVel.DBDaten(AppGlobals.FDB)
			abTermine = New lorreVel.DBDaten(AppGlobals.FDB)
			' Splits each stored date-time into a date-only value and a separate time text.
			abTermine.HoleDaten(ResourceStrings.LookupString(118265), True, False)
			For Each zeile As DataRow In abTermine.Tabelle.Rows
				' When the date is null, the date is left as it is and only a second column is
				' cleared.
				If zeile(ResourceStrings.LookupString(262604)) IsNot DBNull.Value Then
					datum = CDate(zeile(ResourceStrings.LookupString(262604)))
					' A time of exactly midnight counts as no time, so a column is cleared instead
					' of a time text being written. Otherwise, hours and minutes below 10 get the
					' looked-up prefix. For example, 9:05 becomes prefix and "9", the separator,
					' then prefix and "5", while 14:30 becomes "14", the separator, "30".
					If datum.Hour > 0 Or datum.Minute > 0 Then
						If datum.Hour < 10 Then
							stunden = ResourceStrings.LookupString(29313) & datum.Hour.ToString
						Else
							stunden = datum.Hour.ToString
						End If
						If datum.Minute < 10 Then
							minuten = ResourceStrings.LookupString(29313) & datum.Minute.ToString
						Else
							minuten = datum.Minute.ToString
						End If
						uhrzeit = stunden & ResourceStrings.LookupString(44738) & minuten
						zeile(ResourceStrings.LookupString(616818)) = uhrzeit
					Else
						zeile(ResourceStrings.LookupString(374412)) = DBNull.Value
					End If
					' The time part is dropped only after hours and minutes were read from datum
					' above, so these lines must stay after that block.
					datum = datum.Date
					zeile(ResourceStrings.LookupString(262604)) = datum
				Else
					zeile(ResourceStrings.LookupString(374412)) = DBNull.Value
				End If
			Next
			abTermine.Speichern("", Nothing)

			abz.pfcSqlCmd(ResourceStrings.LookupString(616807), True)
			abz.pfcSqlCmd(ResourceStrings.LookupString(616798), True)
			abz.pfcSqlCmd(ResourceStrings.LookupString(616778), True)
			abz.pfcSqlCmd(ResourceStrings.LookupString(559456), True)
			abz.pfcSqlCmd(ResourceStrings.LookupString(559452), True)

			' The two commands run only when the loaded table has the checked column, so a
			' database without that column skips them.
			abz.HoleDaten(ResourceStrings.LookupString(136079), True, False)
			If abz.Tabelle.Columns.Contains(ResourceStrings.LookupString(49628)) Then
				neu = ResourceStrings.LookupString(618145)
				abz.pfcSqlCmd(neu, True)
				neu = ResourceStrings.LookupString(618115)
				abz.pfcSqlCmd(neu, True)
			End If

			abPruef = New lorreVel.DBDaten(AppGlobals.FDB)
			' ids collects, as text, the key of every row of a reference table. Rows in the two
			' following tables whose reference is not in ids are deleted. For example, with ids 1
			' and 2, a row pointing to 3 is removed.
			ids = New List(Of String)
			abPruef.HoleDaten(ResourceStrings.LookupString(618219), True, False)
			For Each zeile As DataRow In abPruef.Tabelle.Rows
				ids.Add(zeile(ResourceStrings.LookupString(227)).ToString)
			Next

			abPruef.HoleDaten(ResourceStrings.LookupString(568032), True, False)
			For Each zeile As DataRow In abPruef.Tabelle.Rows
				If Not ids.Contains(zeile(ResourceStrings.LookupString(227947)).ToString) Then
					' Delete on a row loaded from the database only marks it as deleted and leaves
					' it in Rows, so the For Each keeps going. IndexOf finds the same row that
					' zeile already holds.
					abPruef.Tabelle.Rows(abPruef.Tabelle.Rows.IndexOf(zeile)).Delete()
				End If
			Next
			abPruef.Speichern("", Nothing)

			abPruef.HoleDaten(ResourceStrings.LookupString(618176), True, False)
			For Each zeile As DataRow In abPruef.Tabelle.Rows
				If Not ids.Contains(zeile(ResourceStrings.LookupString(227947)).ToString) Then
					abPruef.Tabelle.Rows(abPruef.Tabelle.Rows.IndexOf(zeile)).Delete()
				End If
			Next
			abPruef.Speichern("", Nothing)

			' Rows(0) expects at least one row and throws on an empty table, which makes the
			' function return False. The current value of one column is kept in another column
			' before it is replaced with a fixed looked-up string. The date is stored as text in
			' the current culture's short format.
			abz.HoleDaten(ResourceStrings.LookupString(218251), True, False)
			abz.Tabelle.Rows(0)(ResourceStrings.LookupString(356868)) = abz.Tabelle.Rows(0)(ResourceStrings.LookupString(21859))
			abz.Tabelle.Rows(0)(ResourceStrings.LookupString(21859)) = ResourceStrings.LookupString(618040)
			abz.Tabelle.Rows(0)(ResourceStrings.LookupString(496959)) = Now.ToShortDateString
			abz.Tabelle.Rows(0)(ResourceStrings.LookupString(614602)) = ""
			abz.Speichern("", Nothing)

			CopyAndMigrateDatabase = True
		Catch ex As Exception
			' Any failure is reported through jvErr and returned as False. Steps completed before
			' the exception are not undone here.
			CopyAndMigrateDatabase = False
			lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
		End Try
	End Function

	''' <summary>
	''' Copies quelle to ziel as CopyAndMigrateDatabase does, then runs a second migration sequence.
	''' Its pairing passes and three-character step match those in RebuildDatabase.
	''' </summary>
	Public Function CopyAndMigrateLinks(ByVal ziel As String, ByVal quelle As String) As Boolean
		Try
			Dim neu As String
			Dim abz As lorreVel.DBDaten                               'Datentabelle in der Zieldatenbank
			Dim abListe As lorreVel.DBDaten
			Dim abPersonen As lorreVel.DBDaten
			Dim neueZeile As DataRow

			If Not Equals(quelle, ziel) Then
				If AppGlobals.FDB.IstVerbunden Then
					AppGlobals.FDB.Trennen()
				End If
				FileCopy(quelle, ziel)
			End If

			If Not AppGlobals.FDB.IstVerbunden Then
				AppGlobals.FDB.Verbinden(ziel, ResourceStrings.LookupString(177854), False, True, False)
			End If

			abz = New lorreVel.DBDaten(AppGlobals.FDB)
			neu = ResourceStrings.LookupString(618017)
			neu = neu & ResourceStrings.LookupString(563435)
			neu = neu & ResourceStrings.LookupString(619348)
			neu = neu & ResourceStrings.LookupString(618111)
			neu = neu & ResourceStrings.LookupString(618093)
			neu = neu & ResourceStrings.LookupString(618054)
			neu = neu & ResourceStrings.LookupString(616153)
			abz.pfcSqlCmd(neu, False)

			abListe = New lorreVel.DBDaten(AppGlobals.FDB)
			abPersonen = New lorreVel.DBDaten(AppGlobals.FDB)
			' Person and list rows are read once and reused for both pairing passes below.
			abPersonen.HoleDaten(ResourceStrings.LookupString(617279), False, False)
			abListe.HoleDaten(ResourceStrings.LookupString(618380), False, False)
			abz.HoleDaten(ResourceStrings.LookupString(618433), False, False)
			' Two passes over the same persons. Entries from the first list get the flag True, and
			' entries from the second get False. Each pass adds persons × entries rows.
			For Each person As DataRow In abPersonen.Tabelle.Rows
				For Each eintrag As DataRow In abListe.Tabelle.Rows
					neueZeile = abz.Tabelle.NewRow()
					neueZeile(ResourceStrings.LookupString(1777)) = person(ResourceStrings.LookupString(81310))
					neueZeile(ResourceStrings.LookupString(14062)) = eintrag(ResourceStrings.LookupString(14062))
					neueZeile(ResourceStrings.LookupString(41104)) = True
					abz.Tabelle.Rows.Add(neueZeile)
				Next
			Next
			abz.Speichern("", Nothing)

			abListe.HoleDaten(ResourceStrings.LookupString(618259), False, False)
			' abz is reloaded from the same table before the second pass, so NewRow and Speichern
			' work on a fresh Tabelle.
			abz.HoleDaten(ResourceStrings.LookupString(618433), False, False)
			For Each person As DataRow In abPersonen.Tabelle.Rows
				For Each eintrag As DataRow In abListe.Tabelle.Rows
					neueZeile = abz.Tabelle.NewRow()
					neueZeile(ResourceStrings.LookupString(1777)) = person(ResourceStrings.LookupString(81310))
					neueZeile(ResourceStrings.LookupString(14062)) = eintrag(ResourceStrings.LookupString(14062))
					neueZeile(ResourceStrings.LookupString(41104)) = False
					abz.Tabelle.Rows.Add(neueZeile)
				Next
			Next
			abz.Speichern("", Nothing)

			abz.pfcSqlCmd(ResourceStrings.LookupString(618327), False)

			' Unlike the earlier truncation, a value of three characters or fewer is assigned as
			' the original field object rather than its text, so a DBNull stays DBNull.
			abListe.HoleDaten(ResourceStrings.LookupString(617632), True, False)
			For Each zeile As DataRow In abListe.Tabelle.Rows
				If zeile(ResourceStrings.LookupString(54404)).ToString.Length > 3 Then
					zeile(ResourceStrings.LookupString(14417)) = zeile(ResourceStrings.LookupString(54404)).ToString.Substring(0, 3)
				Else
					zeile(ResourceStrings.LookupString(14417)) = zeile(ResourceStrings.LookupString(54404))
				End If
			Next
			abListe.Speichern("", Nothing)

			neu = ResourceStrings.LookupString(617602)
			abz.pfcSqlCmd(neu, False)
			neu = ResourceStrings.LookupString(617533)
			abz.pfcSqlCmd(neu, False)
			neu = ResourceStrings.LookupString(617560)
			abz.pfcSqlCmd(neu, False)

			abz.pfcSqlCmd(ResourceStrings.LookupString(617901), False)
			abz.pfcSqlCmd(ResourceStrings.LookupString(617979), False)

			' This block runs only if the loaded table has the checked column; a table without it
			' skips these two commands.
			abz.HoleDaten(ResourceStrings.LookupString(46420), True, False)
			If abz.Tabelle.Columns.Contains(ResourceStrings.LookupString(534444)) Then
				abz.pfcSqlCmd(ResourceStrings.LookupString(617780), False)
				neu = ResourceStrings.LookupString(615710)
				abz.pfcSqlCmd(neu, False)
			End If

			neu = ResourceStrings.LookupString(617757)
			abz.pfcSqlCmd(neu, False)
			neu = ResourceStrings.LookupString(617837)
			abz.pfcSqlCmd(neu, False)

			abz.pfcSqlCmd(ResourceStrings.LookupString(611004), False)

			CopyAndMigrateLinks = True
		Catch ex As Exception
			CopyAndMigrateLinks = False
			lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
		End Try
	End Function

	''' <summary>
	''' Runs on the connection already open in AppGlobals.FDB, with no file copy or connect step, so
	''' a connection must exist before the call. It repeats the pairing passes and three-character
	''' step of CopyAndMigrateLinks with its own commands. It then updates the first row of the
	''' table loaded by that query, as CopyAndMigrateDatabase does.
	''' </summary>
	Public Function RebuildDatabase() As Boolean
		Try
			Dim neu As String
			Dim abz As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)    'Datentabelle in der Zieldatenbank

			neu = ResourceStrings.LookupString(611011)
			neu = neu & ResourceStrings.LookupString(610824)
			neu = neu & ResourceStrings.LookupString(610915)
			neu = neu & ResourceStrings.LookupString(610908)
			neu = neu & ResourceStrings.LookupString(611249)
			neu = neu & ResourceStrings.LookupString(611317)
			abz.pfcSqlCmd(neu, False)

			Dim abListe As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
			Dim abPersonen As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
			' abPersonen is loaded once and used by both pairing passes; abz is reloaded before
			' each pass so NewRow uses the target table's columns.
			abPersonen.HoleDaten(ResourceStrings.LookupString(617279), False, False)
			abListe.HoleDaten(ResourceStrings.LookupString(618380), False, False)
			abz.HoleDaten(ResourceStrings.LookupString(618433), False, False)
			Dim neueZeile As DataRow
			For Each person As DataRow In abPersonen.Tabelle.Rows
				For Each eintrag As DataRow In abListe.Tabelle.Rows
					neueZeile = abz.Tabelle.NewRow()
					neueZeile(ResourceStrings.LookupString(1777)) = person(ResourceStrings.LookupString(81310))
					neueZeile(ResourceStrings.LookupString(14062)) = eintrag(ResourceStrings.LookupString(14062))
					neueZeile(ResourceStrings.LookupString(41104)) = True
					abz.Tabelle.Rows.Add(neueZeile)
				Next
			Next
			abz.Speichern("", Nothing)

			abListe.HoleDaten(ResourceStrings.LookupString(618259), False, False)
			abz.HoleDaten(ResourceStrings.LookupString(618433), False, False)
			For Each person As DataRow In abPersonen.Tabelle.Rows
				For Each eintrag As DataRow In abListe.Tabelle.Rows
					neueZeile = abz.Tabelle.NewRow()
					neueZeile(ResourceStrings.LookupString(1777)) = person(ResourceStrings.LookupString(81310))
					neueZeile(ResourceStrings.LookupString(14062)) = eintrag(ResourceStrings.LookupString(14062))
					neueZeile(ResourceStrings.LookupString(41104)) = False
					abz.Tabelle.Rows.Add(neueZeile)
				Next
			Next
			abz.Speichern("", Nothing)

			abz.pfcSqlCmd(ResourceStrings.LookupString(611159), False)

			abListe.HoleDaten(ResourceStrings.LookupString(617632), True, False)
			' A value longer than three characters is cut to its first three; a shorter value is
			' copied unchanged, and a DBNull stays DBNull.
			For Each zeile As DataRow In abListe.Tabelle.Rows
				If zeile(ResourceStrings.LookupString(54404)).ToString.Length > 3 Then
					zeile(ResourceStrings.LookupString(14417)) = zeile(ResourceStrings.LookupString(54404)).ToString.Substring(0, 3)
				Else
					zeile(ResourceStrings.LookupString(14417)) = zeile(ResourceStrings.LookupString(54404))
				End If
			Next
			abListe.Speichern("", Nothing)

			neu = ResourceStrings.LookupString(610478)
			abz.pfcSqlCmd(neu, False)
			neu = ResourceStrings.LookupString(610358)
			abz.pfcSqlCmd(neu, False)
			neu = ResourceStrings.LookupString(617560)
			abz.pfcSqlCmd(neu, False)

			abz.pfcSqlCmd(ResourceStrings.LookupString(610378), False)
			abz.pfcSqlCmd(ResourceStrings.LookupString(610713), False)

			neu = ResourceStrings.LookupString(610771)
			neu = neu & ResourceStrings.LookupString(610646)
			abz.pfcSqlCmd(neu, False)

			neu = ResourceStrings.LookupString(612008)
			neu = neu & ResourceStrings.LookupString(611877)
			abz.pfcSqlCmd(neu, False)

			' Same first-row update as in CopyAndMigrateDatabase, with a different fixed string.
			' Here it runs before the conditional command block rather than at the end.
			abz.HoleDaten(ResourceStrings.LookupString(218251), True, False)
			abz.Tabelle.Rows(0)(ResourceStrings.LookupString(356868)) = abz.Tabelle.Rows(0)(ResourceStrings.LookupString(21859))
			abz.Tabelle.Rows(0)(ResourceStrings.LookupString(21859)) = ResourceStrings.LookupString(611842)
			abz.Tabelle.Rows(0)(ResourceStrings.LookupString(496959)) = Now.ToShortDateString
			abz.Tabelle.Rows(0)(ResourceStrings.LookupString(614602)) = ""
			abz.Speichern("", Nothing)

			abz.HoleDaten(ResourceStrings.LookupString(46420), True, False)
			' As in CopyAndMigrateLinks, these two commands run only when the loaded table still
			' has the checked column.
			If abz.Tabelle.Columns.Contains(ResourceStrings.LookupString(534444)) Then
				abz.pfcSqlCmd(ResourceStrings.LookupString(617780), False)
				neu = ResourceStrings.LookupString(615710)
				abz.pfcSqlCmd(neu, False)
			End If

			neu = ResourceStrings.LookupString(617757)
			abz.pfcSqlCmd(neu, False)
			neu = ResourceStrings.LookupString(617837)
			abz.pfcSqlCmd(neu, False)

			abz.pfcSqlCmd(ResourceStrings.LookupString(611851), False)

			RebuildDatabase = True
		Catch ex As Exception
			RebuildDatabase = False
			lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
		End Try
	End Function

End Module
