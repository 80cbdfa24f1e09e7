' Holds the database update steps and a check that decides whether to show the service pack
' dialog. Nearly every step follows the same path. It opens the shared AppGlobals.FDB connection
' when it is closed and runs stored SQL commands or row fixes. Only if these succeed does it call
' QueryVersionRecord with the step's version, and then it passes the outcome to LogUpdateResult.
' An exception is reported through clsJvErr.jvErr, skips both the version query and logging, and
' makes the step return False. Some steps close the shared connection before returning and others
' leave it open, so its state carries into the next step. ShowServicePackIfDue compares a registry
' date and a month interval to decide whether to open frmServicePacks.
Partial Module DatabaseUpdater

	''' <summary>
	''' Runs one stored command and then records the version. The command's return value is not
	''' read, so success stays True and only an exception makes the step return False.
	''' </summary>
	Private Function ExecuteStartupSqlA(dbName As String, messages() As String, version As String) As Boolean
		Dim success As Boolean = True

		Try
			' Connects only when the shared connection is closed, so a connection left open by an
			' earlier step is reused as it is.
			If AppGlobals.FDB.IstVerbunden = False Then AppGlobals.FDB.Verbinden(dbName,
																	ResourceStrings.LookupString(177854),
																	False, True, False)

			Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

			Dim sql As String
			sql = ResourceStrings.LookupString(717889)
			db.pfcSqlCmd(sql, True)

			If success Then
				success = QueryVersionRecord(dbName, messages, version)
			End If

			LogUpdateResult(messages, success, "")
		Catch ex As Exception
			lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
			success = False
		End Try

		ExecuteStartupSqlA = success

	End Function
	''' <summary>
	''' Same single-command pattern as ExecuteStartupSqlA, with a different stored command.
	''' </summary>
	Private Function ExecuteStartupSqlB(dbName As String, messages() As String, version As String) As Boolean
		Dim success As Boolean = True

		Try
			If AppGlobals.FDB.IstVerbunden = False Then AppGlobals.FDB.Verbinden(dbName,
															  ResourceStrings.LookupString(177854),
															  False, True, False)

			Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

			Dim sql As String
			sql = ResourceStrings.LookupString(718138)
			db.pfcSqlCmd(sql, True)

			If success Then
				success = QueryVersionRecord(dbName, messages, version)
			End If

			LogUpdateResult(messages, success, "")
		Catch ex As Exception
			lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
			success = False
		End Try

		ExecuteStartupSqlB = success

	End Function
	''' <summary>
	''' Makes sure the connection is open and records the version, without running SQL of its own.
	''' </summary>
	Private Function RunConnectedStep2(dbName As String, messages() As String, version As String) As Boolean
		Dim success As Boolean = True

		Try
			If AppGlobals.FDB.IstVerbunden = False Then AppGlobals.FDB.Verbinden(dbName,
															  ResourceStrings.LookupString(177854),
															  False, True, False)

			If success Then
				success = QueryVersionRecord(dbName, messages, version)
			End If

			LogUpdateResult(messages, success, "")
		Catch ex As Exception
			lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
			success = False
		End Try

		RunConnectedStep2 = success

	End Function
	''' <summary>
	''' Records the version using today's date instead of the version passed in.
	''' </summary>
	Private Function RunWithTodayDate(dbName As String, messages() As String, version As String) As Boolean
		Dim success As Boolean = True

		Try
			If AppGlobals.FDB.IstVerbunden = False Then AppGlobals.FDB.Verbinden(dbName,
																	ResourceStrings.LookupString(177854),
																	False, True, False)

			If success Then
				' version is passed ByVal, so overwriting it changes only the value sent to
				' QueryVersionRecord and leaves the caller's variable as it was.
				version = lorreVel.clsRegistry.pfcDateToGerString(Today)
				success = QueryVersionRecord(dbName, messages, version)
			End If

			LogUpdateResult(messages, success, "")
		Catch ex As Exception
			lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
			success = False
		End Try

		RunWithTodayDate = success

	End Function
	''' <summary>
	''' Same single-command pattern, with another stored command whose result is not read.
	''' </summary>
	Private Function ExecuteSqlVariantC(dbName As String, messages() As String, version As String) As Boolean
		Dim success As Boolean = True

		Try
			If AppGlobals.FDB.IstVerbunden = False Then AppGlobals.FDB.Verbinden(dbName,
															  ResourceStrings.LookupString(177854),
															  False, True, False)

			Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

			Dim sql As String
			sql = ResourceStrings.LookupString(718192)
			db.pfcSqlCmd(sql, True)

			If success Then
				success = QueryVersionRecord(dbName, messages, version)
			End If

			LogUpdateResult(messages, success, "")
		Catch ex As Exception
			lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
			success = False
		End Try

		ExecuteSqlVariantC = success

	End Function
	''' <summary>
	''' Runs three commands in a fixed order. None of their results is read, so a failing command
	''' does not stop the later ones or the version record; only an exception does.
	''' </summary>
	Private Function ExecuteThreeSqlCommands(dbName As String, messages() As String, version As String) As Boolean
		Dim success As Boolean = True

		Try
			If AppGlobals.FDB.IstVerbunden = False Then AppGlobals.FDB.Verbinden(dbName,
																ResourceStrings.LookupString(177854),
																False, True, False)

			Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

			Dim sql As String
			sql = ResourceStrings.LookupString(718159)
			db.pfcSqlCmd(sql, True)

			sql = ResourceStrings.LookupString(719027)
			db.pfcSqlCmd(sql, True)

			sql = ResourceStrings.LookupString(592029)
			db.pfcSqlCmd(sql, True)


			If success Then
				success = QueryVersionRecord(dbName, messages, version)
			End If

			LogUpdateResult(messages, success, "")
		Catch ex As Exception
			lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
			success = False
		End Try

		ExecuteThreeSqlCommands = success

	End Function
	''' <summary>
	''' Same single-command pattern, with another stored command.
	''' </summary>
	Private Function ExecuteSqlVariantD(dbName As String, messages() As String, version As String) As Boolean
		Dim success As Boolean = True

		Try
			If AppGlobals.FDB.IstVerbunden = False Then AppGlobals.FDB.Verbinden(dbName,
																ResourceStrings.LookupString(177854),
																False, True, False)

			Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

			Dim sql As String
			sql = ResourceStrings.LookupString(719095)
			db.pfcSqlCmd(sql, True)

			If success Then
				success = QueryVersionRecord(dbName, messages, version)
			End If

			LogUpdateResult(messages, success, "")
		Catch ex As Exception
			lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
			success = False
		End Try

		ExecuteSqlVariantD = success

	End Function
	Private Function ExecuteTwoSqlCommands(dbName As String, messages() As String, version As String) As Boolean
		Dim success As Boolean = True

		Try
			If AppGlobals.FDB.IstVerbunden = False Then AppGlobals.FDB.Verbinden(dbName,
																 ResourceStrings.LookupString(177854),
																 False, True, False)

			Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

			Dim sql As String
			sql = ResourceStrings.LookupString(719043)
			' The first result sets success. The second call still runs and is combined with And,
			' so both commands always execute. The version is recorded only if both return True:
			' first False and second True gives False and no QueryVersionRecord.
			success = db.pfcSqlCmd(sql, False)

			sql = ResourceStrings.LookupString(591885)
			success = db.pfcSqlCmd(sql, False) And success

			If success Then
				success = QueryVersionRecord(dbName, messages, version)
			End If

			LogUpdateResult(messages, success, "")
		Catch ex As Exception
			lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
			success = False
		End Try

		ExecuteTwoSqlCommands = success

	End Function
	Private Function ExecuteLongSqlBatch(dbName As String, messages() As String, version As String) As Boolean
		Dim success As Boolean = True

		Try
			If AppGlobals.FDB.IstVerbunden = False Then AppGlobals.FDB.Verbinden(dbName,
																   ResourceStrings.LookupString(177854),
																   False, True, False)

			Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

			' The fragments are appended in this exact order into one text and sent in a single
			' call. Their order is the order of the final statement, so moving or dropping one
			' changes what runs.
			Dim sql As String
			sql = ResourceStrings.LookupString(718876)
			sql &= ResourceStrings.LookupString(718945)
			sql &= ResourceStrings.LookupString(718943)
			sql &= ResourceStrings.LookupString(718925)

			sql &= ResourceStrings.LookupString(719288)
			sql &= ResourceStrings.LookupString(719262)
			sql &= ResourceStrings.LookupString(719232)

			sql &= ResourceStrings.LookupString(719359)
			sql &= ResourceStrings.LookupString(719342)
			sql &= ResourceStrings.LookupString(719325)
			sql &= ResourceStrings.LookupString(719308)

			sql &= ResourceStrings.LookupString(719163)
			sql &= ResourceStrings.LookupString(719146)
			sql &= ResourceStrings.LookupString(719129)
			sql &= ResourceStrings.LookupString(719112)

			sql &= ResourceStrings.LookupString(719207)
			sql &= ResourceStrings.LookupString(719189)
			sql &= ResourceStrings.LookupString(719171)

			sql &= ResourceStrings.LookupString(720561)
			sql &= ResourceStrings.LookupString(720559)
			sql &= ResourceStrings.LookupString(720542)
			sql &= ResourceStrings.LookupString(720525)
			sql &= ResourceStrings.LookupString(720635)
			sql &= ResourceStrings.LookupString(720617)

			sql &= ResourceStrings.LookupString(720583)

			sql &= ResourceStrings.LookupString(720437)
			sql &= ResourceStrings.LookupString(720419)
			sql &= ResourceStrings.LookupString(720401)
			sql &= ResourceStrings.LookupString(720399)

			sql &= ResourceStrings.LookupString(560305)

			' This single call alone decides whether the version is recorded.
			success = db.pfcSqlCmd(sql, False)

			If success Then
				success = QueryVersionRecord(dbName, messages, version)
			End If

			LogUpdateResult(messages, success, "")
		Catch ex As Exception
			lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
			success = False
		End Try

		ExecuteLongSqlBatch = success

	End Function
	Private Function ExecuteSingleSqlNoTransaction(dbName As String, messages() As String, version As String) As Boolean
		Dim success As Boolean = True
		Try
			If AppGlobals.FDB.IstVerbunden = False Then AppGlobals.FDB.Verbinden(dbName,
																 ResourceStrings.LookupString(177854),
																 False, True, False)

			Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

			' The one command's result alone gates the version record.
			success = db.pfcSqlCmd(ResourceStrings.LookupString(720509), False)

			If success Then
				success = QueryVersionRecord(dbName, messages, version)
			End If

			LogUpdateResult(messages, success, "")
		Catch ex As Exception
			lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
			success = False
		End Try

		ExecuteSingleSqlNoTransaction = success

	End Function
	''' <summary>
	''' Compares each row of a loaded table with two reference tables and issues a command for each
	''' row that has no matching entry. An inner Try lets loop errors still reach LogUpdateResult
	''' with False. The connection is closed at the end whatever the outcome.
	''' </summary>
	Private Function SyncTableRowsFromData(dbName As String, messages() As String, version As String) As Boolean
		Dim success As Boolean = True

		Dim anzahl As Integer
		Try
			' The three readers are created before the connection is opened. They only fetch data
			' after the Verbinden call below.
			Dim db As New lorreVel.DBDaten(AppGlobals.FDB)
			Dim totun As New lorreVel.DBDaten(AppGlobals.FDB)
			Dim vorgaben As New lorreVel.DBDaten(AppGlobals.FDB)

			Try
				If AppGlobals.FDB.IstVerbunden = False Then AppGlobals.FDB.Verbinden(dbName,
																  ResourceStrings.LookupString(177854),
																  False, True, False)

				' Each table is loaded once. The Select lookups below work on these in-memory
				' copies, so changes made by the loop's commands are not seen by later lookups.
				db.HoleDaten(ResourceStrings.LookupString(175941), True, False)
				totun.HoleDaten(ResourceStrings.LookupString(175238), True, False)
				vorgaben.HoleDaten(ResourceStrings.LookupString(175336), True, False)

				For Each dr As DataRow In db.Tabelle.Rows
					' The filter is built by concatenating two column values of the current row.
					' Zero matches means the row has no counterpart in vorgaben.
					Dim foundRows() As DataRow = vorgaben.Tabelle.Select(ResourceStrings.LookupString(57544) & dr(ResourceStrings.LookupString(57578)).ToString & ResourceStrings.LookupString(175142) & dr(ResourceStrings.LookupString(40747)).ToString)
					If foundRows.Count = 0 Then
						' The result is combined with And, so one failed command makes the whole
						' step fail while the loop still processes the remaining rows. anzahl
						' counts the commands issued.
						success = db.pfcSqlCmd(ResourceStrings.LookupString(175124) & dr(ResourceStrings.LookupString(57578)).ToString & ResourceStrings.LookupString(175216) & dr(ResourceStrings.LookupString(40747)).ToString, False) And success
						anzahl += 1
					Else
						' A row with a counterpart is checked against totun only when this column
						' has text. DBNull and empty values both give "" from ToString, so such
						' rows are skipped.
						If dr.Item(ResourceStrings.LookupString(37965)).ToString <> "" Then
							foundRows = totun.Tabelle.Select(ResourceStrings.LookupString(57544) & dr(ResourceStrings.LookupString(57578)).ToString & ResourceStrings.LookupString(175202) & dr(ResourceStrings.LookupString(37965)).ToString)
							If foundRows.Count = 0 Then
								success = db.pfcSqlCmd(ResourceStrings.LookupString(175124) & dr(ResourceStrings.LookupString(57578)).ToString & ResourceStrings.LookupString(59337) & dr(ResourceStrings.LookupString(37965)).ToString, False) And success
								anzahl += 1

							End If

						End If

					End If
				Next
			Catch ex As Exception
				' A failure while loading or looping is logged here, and the step continues to
				' LogUpdateResult with success False.
				lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
				success = False
			End Try

			If success Then
				success = QueryVersionRecord(dbName, messages, version)
			End If

			LogUpdateResult(messages, success, "")
		Catch ex As Exception
			lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
			success = False
		End Try

		' Sits after both Try blocks, so the shared connection is closed on success and on failure
		' alike.
		If AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Trennen()
		Return success
	End Function

	''' <summary>
	''' Records the version only. It does not open the connection itself, so it runs on whatever
	''' state the previous step left.
	''' </summary>
	Private Function RunPlainStepA(dbName As String, messages() As String, version As String) As Boolean
		Dim success As Boolean = True

		Try

			If success Then
				success = QueryVersionRecord(dbName, messages, version)
			End If

			LogUpdateResult(messages, success, "")
		Catch ex As Exception
			lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
			success = False
		End Try

		RunPlainStepA = success

	End Function
	''' <summary>
	''' Same version-only step as RunPlainStepA.
	''' </summary>
	Private Function RunPlainStepB(dbName As String, messages() As String, version As String) As Boolean
		Dim success As Boolean = True

		Try

			If success Then
				success = QueryVersionRecord(dbName, messages, version)
			End If

			LogUpdateResult(messages, success, "")
		Catch ex As Exception
			lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
			success = False
		End Try

		RunPlainStepB = success

	End Function
	''' <summary>
	''' Same version-only step as RunPlainStepA.
	''' </summary>
	Private Function RunPlainStepC(dbName As String, messages() As String, version As String) As Boolean
		Dim success As Boolean = True

		Try

			If success Then
				success = QueryVersionRecord(dbName, messages, version)
			End If

			LogUpdateResult(messages, success, "")
		Catch ex As Exception
			lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
			success = False
		End Try

		RunPlainStepC = success

	End Function

	''' <summary>
	''' Same version-only step as RunPlainStepA.
	''' </summary>
	Private Function RunPlainStepD(dbName As String, messages() As String, version As String) As Boolean
		Dim success As Boolean = True

		Try

			If success Then
				success = QueryVersionRecord(dbName, messages, version)
			End If

			LogUpdateResult(messages, success, "")
		Catch ex As Exception
			lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
			success = False
		End Try

		RunPlainStepD = success

	End Function

	''' <summary>
	''' Runs two maintenance routines and a raw query by database name, then moves column values and
	''' widens columns when their reported lengths call for it. It closes the shared connection
	''' before recording the version.
	''' </summary>
	Private Function CheckColumnLengthsAndMigrate(dbName As String, messages() As String, version As String) As Boolean
		Dim success As Boolean = True

		Try
			' These calls come before anything else and take only the database name. An exception
			' from either ends the step through the catch below.
			DatabaseMaintenance.EnableColumnAutoIncrement(dbName)
			DatabaseMaintenance.UpdateForeignKeyNames(dbName)

			Dim sql As String
			sql = ResourceStrings.LookupString(647218)
			' Runs through DatabaseGateway by database name, apart from the shared connection. A
			' Nothing result marks the step failed, but the later work still runs.
			Dim resultTable As DataTable = DatabaseGateway.RohZugriffmitDBName(dbName, sql, False)
			If resultTable Is Nothing Then success = False

			If AppGlobals.FDB.IstVerbunden = False Then AppGlobals.FDB.Verbinden(dbName,
																ResourceStrings.LookupString(177854),
																False, True, False)

			Dim data As New lorreVel.DBDaten(AppGlobals.FDB)
			data.HoleDaten(ResourceStrings.LookupString(618498), True, False)

			' The copy runs only while this column is still present. Once it is gone, a repeated
			' run skips this block.
			If data.Tabelle.Columns.Contains(ResourceStrings.LookupString(16170)) = True Then
				success = data.pfcSqlCmd(ResourceStrings.LookupString(720456), True) And success

				' Reloads after the first command so Tabelle reflects it. Then each row's value is
				' copied column to column and saved before the second command runs.
				data.HoleDaten(ResourceStrings.LookupString(618498), True, False)
				For i = 0 To data.Tabelle.Rows.Count - 1
					data.Tabelle.Rows(i).Item(ResourceStrings.LookupString(43822)) = data.Tabelle.Rows(i).Item(ResourceStrings.LookupString(16170))
				Next
				data.Speichern("", Nothing)
				success = data.pfcSqlCmd(ResourceStrings.LookupString(720779), False) And success
			End If


			data.HoleDaten(ResourceStrings.LookupString(720848), True, False)
			' DataColumn.MaxLength is -1 when no limit is known, so only a reported length of
			' exactly 10 triggers the command. If the column is missing, Columns.Item throws and
			' the catch returns False.
			If data.Tabelle.Columns.Item(ResourceStrings.LookupString(43855)).MaxLength = 10 Then
				success = data.pfcSqlCmd(ResourceStrings.LookupString(720698), False) And success
			End If
			If data.Tabelle.Columns.Item(ResourceStrings.LookupString(43162)).MaxLength = 10 Then
				success = data.pfcSqlCmd(ResourceStrings.LookupString(720650), False) And success
			End If

			' Closed before the version query, so the next step starts without an open connection.
			If AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Trennen()

			If success Then
				success = QueryVersionRecord(dbName, messages, version)
			End If

			LogUpdateResult(messages, success, "")
		Catch ex As Exception
			lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
			success = False
		End Try

		CheckColumnLengthsAndMigrate = success

	End Function

	''' <summary>
	''' Same version-only step as RunPlainStepA.
	''' </summary>
	Private Function RunPlainStepE(dbName As String, messages() As String, version As String) As Boolean
		Dim success As Boolean = True

		Try

			If success Then
				success = QueryVersionRecord(dbName, messages, version)
			End If

			LogUpdateResult(messages, success, "")
		Catch ex As Exception
			lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
			success = False
		End Try

		RunPlainStepE = success

	End Function
	''' <summary>
	''' Runs two commands, both always executed. Their results are combined with And, and the
	''' connection is closed before the version record.
	''' </summary>
	Private Function ExecuteCleanupSql(dbName As String, messages() As String, version As String) As Boolean
		Dim success As Boolean = True

		Try
			If AppGlobals.FDB.IstVerbunden = False Then AppGlobals.FDB.Verbinden(dbName,
															   ResourceStrings.LookupString(177854),
																False, True, False)


			Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

			success = db.pfcSqlCmd(ResourceStrings.LookupString(649139), False)

			success = db.pfcSqlCmd(ResourceStrings.LookupString(649088), False) And success


			If AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Trennen()

			If success Then
				success = QueryVersionRecord(dbName, messages, version)
			End If

			LogUpdateResult(messages, success, "")
		Catch ex As Exception
			lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
			success = False
		End Try

		ExecuteCleanupSql = success

	End Function
	Private Function ExecuteFinalSqlSequence(dbName As String, messages() As String, version As String) As Boolean
		Dim success As Boolean = True

		Try
			If AppGlobals.FDB.IstVerbunden = False Then AppGlobals.FDB.Verbinden(dbName,
																   ResourceStrings.LookupString(177854),
																   False, True, False)


			Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

			' Each assignment overwrites success, so only the last command's result decides
			' whether the version is recorded.
			success = db.pfcSqlCmd(ResourceStrings.LookupString(720710), True)
			success = db.pfcSqlCmd(ResourceStrings.LookupString(720040), True)
			success = db.pfcSqlCmd(ResourceStrings.LookupString(720100), True)
			success = db.pfcSqlCmd(ResourceStrings.LookupString(647218), False)

			If AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Trennen()

			If success Then
				success = QueryVersionRecord(dbName, messages, version)
			End If

			LogUpdateResult(messages, success, "")
		Catch ex As Exception
			lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
			success = False
		End Try

		ExecuteFinalSqlSequence = success

	End Function
	''' <summary>
	''' Opens the service pack form in automatic mode when the stored date is missing, the interval
	''' is missing or has a forcing value, or enough months have passed. An exception, such as a
	''' non-numeric interval, is logged and no dialog is shown.
	''' </summary>
	Public Sub ShowServicePackIfDue(owner As Form)
		Dim skip As Boolean
		' When SkipRegistryCheck is set, nothing is read from the registry and no dialog appears.
		skip = SkipRegistryCheck
		If skip = True Then Exit Sub

		Dim showDialog As Boolean = False

		Dim mydatestr As String
		Dim myIntervallStr As String
		' Both values come from the current user's hive. The date is read under the executable
		' path as key, and the interval under a fixed key.
		mydatestr = CStr(lorreVel.clsRegistry.GetValue(Microsoft.Win32.RegistryHive.CurrentUser,
											   ExecutablePath,
											   ResourceStrings.LookupString(719920), False))

		myIntervallStr = CStr(lorreVel.clsRegistry.GetValue(Microsoft.Win32.RegistryHive.CurrentUser,
														   ResourceStrings.LookupString(314520),
														   ResourceStrings.LookupString(314618), False))

		Try
			Dim erneut As Boolean
			' In VB string comparison, a missing value compares equal to "", so an absent entry
			' counts as empty. Or evaluates both sides.
			erneut = (mydatestr = "" Or myIntervallStr = "")
			If erneut = True Then showDialog = True
			' This interval value forces the dialog without looking at the date.
			If myIntervallStr = ResourceStrings.LookupString(29313) Then showDialog = True

			If showDialog = False Then
				Dim mytime As DateTime
				' DateDiff by month counts calendar month boundaries. A stored date 31 January and
				' today 1 February gives 1. With interval "1" that is 1 >= 1, so the dialog shows.
				mytime = lorreVel.clsRegistry.pfcRegStringToDate(mydatestr)
				' CInt throws on a non-numeric interval. The catch below logs the error and no
				' dialog appears.
				If DateDiff(DateInterval.Month, mytime, Today) _
				 >= CInt(myIntervallStr) Then
					showDialog = True
				End If
			End If

			' Checked after all the reasons above, so this interval value suppresses the dialog
			' even when an empty date forced it.
			If myIntervallStr = ResourceStrings.LookupString(21510) Then showDialog = False
			If showDialog = False Then Exit Sub

			Dim frm As New Wegweiser.frmServicePacks
			frm.automode = True
			' The fade starts before the modal dialog and is reversed after ShowDialog returns,
			' and the form is disposed afterwards.
			FadeEffect.BeginFadeIn(owner, True)
			frm.ShowDialog()
			FadeEffect.BeginFadeOut(owner)
			frm.Dispose()
		Catch ex As Exception
			lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
		End Try

	End Sub

End Module
