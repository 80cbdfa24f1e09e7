Imports lorreVel
Imports Gefährdungsbeurteilungen

Partial Public Class frmMain
	Inherits Form

	Private Sub HandleSelectedTabChanged() Handles MainTabControl.SelectedIndexChanged, AccidentTabControl.SelectedIndexChanged, TabControlOne.SelectedIndexChanged, SafetyTabControl.SelectedIndexChanged
		Try
			Select Case MainTabControl.SelectedTab.Name
				Case ResourceStrings.LookupString(289378)
					Select Case AccidentTabControl.SelectedTab.Name.ToString
						Case ResourceStrings.LookupString(279961)
							AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Mitarbeiter
						Case ResourceStrings.LookupString(280020)
							AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Nachunternehmer
						Case ResourceStrings.LookupString(279851)
							AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Arbeitsmittel
						Case ResourceStrings.LookupString(271130)
							AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Gefahrstoff
						Case ResourceStrings.LookupString(281424)
							AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.DokumenteFirma
						Case ResourceStrings.LookupString(280727)
							AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Unfaelle
					End Select
					hauptSeiteOL()
				Case ResourceStrings.LookupString(280797)

					Select Case TabControlOne.SelectedTab.Name

						Case ResourceStrings.LookupString(282414)
							AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Schulungen
						Case ResourceStrings.LookupString(280603)
							AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.UnterwNachweis
						Case ResourceStrings.LookupString(271114)
							AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Unterweisungen
						Case ResourceStrings.LookupString(282230)
							AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Qualifikationen
						Case ResourceStrings.LookupString(282473)
							AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.AMVUntersuchung
						Case ResourceStrings.LookupString(281610)
							AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Eignungsuntersuchung
						Case ResourceStrings.LookupString(281858)
							AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.MitarbeiterEinsatz

					End Select
					backOfficeOL()

				Case ResourceStrings.LookupString(65219)
					AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung
					OpenRiskAssessmentEditor()
				Case ResourceStrings.LookupString(274773)
					Select Case SafetyTabControl.SelectedTab.Name
						Case ResourceStrings.LookupString(276093)

							AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.SiGePlanClassic
						Case ResourceStrings.LookupString(276155)

							AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.SiGePlanDirekt
						Case ResourceStrings.LookupString(276185)

							AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.SiGePlanNeu
						Case ResourceStrings.LookupString(276406)

							AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Unterlagen
						Case ResourceStrings.LookupString(276361)

							AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Vorank
						Case ResourceStrings.LookupString(276284)

							AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Aushang
						Case ResourceStrings.LookupString(276350)

							AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Firmenstruktur
						Case ResourceStrings.LookupString(276923)

							AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.SiGePlanAlternative

					End Select
					dokumenteOL()
			End Select
		Catch ex2 As Exception
		End Try
	End Sub
	Private Sub OpenRiskAssessmentEditor()
		_flagOne = False
		AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung
		ansichtLeeren()
		AppGlobals.AccessMode = AppGlobals.TableMode.Gefaehrdungsbeurteilung
		pnlInhalt.Controls.Add(badOL)
		LabelSix.Left = lblFirma.Left
		setzeAnsicht(False, 2)
		pnlStandard.Visible = False
		pnlGefaehrdung.Visible = True
		If _activeMode = 3 Then
			_activeMode = 2
			BuildTree()
		End If
		lblSpalte1.Text = ResourceStrings.LookupString(271226)
		lblSpalte2.Text = ResourceStrings.LookupString(271210)
		lblSpalte3.Text = ResourceStrings.LookupString(271195)
		lblSpalte4.Visible = False
		BuildTable()
		If _intNine > 0 Then anzeigenBG(_intNine)
		Dim f As Form = New GefBUAnwenderEditor(AppGlobals.FDB, AppGlobals.SecondaryConnection)
		Dim accessLevel As Integer = AppGlobals.GetAccessLevel(f.Controls, f)
		f.Dispose()
	End Sub
	Private Function FindSelectedTabIndex() As Integer
		Dim result As Integer = 0
		Dim tabContainerSelTab As String = ""
		Try
			Select Case DatabaseUpdater.SelectedMode
				Case ResourceStrings.LookupString(271181), ResourceStrings.LookupString(271178)
				Case ResourceStrings.LookupString(270519)
					tabContainerSelTab = ResourceStrings.LookupString(280797)
				Case ResourceStrings.LookupString(171869)
					tabContainerSelTab = ResourceStrings.LookupString(65219)
				Case ResourceStrings.LookupString(270516)
					tabContainerSelTab = ResourceStrings.LookupString(274773)
			End Select
			If tabContainerSelTab.Length > 0 Then
				For i As Integer = 0 To MainTabControl.TabPages.Count - 1
					If MainTabControl.TabPages(i).Name = tabContainerSelTab Then
						result = i
						Exit For
					End If
				Next
			End If
		Catch ex As Exception
			clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
		End Try
		Return result
	End Function

#Region "Datenbankfunktionen privat"
	Private Sub SelectStartupTab()
		Dim hatVerbindung As Boolean = AppGlobals.FDB.IstVerbunden
		If Not hatVerbindung Then Return
		Try
			If DatabaseUpdater.SelectedMode <> "" Then
				Dim dbIndex As Integer = FindSelectedTabIndex()
				Select Case DatabaseUpdater.SelectedMode
					Case ResourceStrings.LookupString(271181), ResourceStrings.LookupString(271178)
					Case ResourceStrings.LookupString(270519)
						AppGlobals.AccessMode = AppGlobals.TableMode.Nachweise
						AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.MitarbeiterEinsatz
						MainTabControl.SelectedIndex = dbIndex
					Case ResourceStrings.LookupString(171869)
						AppGlobals.AccessMode = AppGlobals.TableMode.Gefaehrdungsbeurteilung
						AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung
						MainTabControl.SelectedIndex = dbIndex
					Case ResourceStrings.LookupString(270516)
						AppGlobals.AccessMode = AppGlobals.TableMode.SiGePlan
						AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.SiGePlanClassic
						MainTabControl.SelectedIndex = dbIndex
				End Select
			End If
		Catch ex As Exception
			clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
		End Try
	End Sub
	Private Sub ShowUserInfoIfNeeded()
		Dim hatVerbindung As Boolean = AppGlobals.FDB.IstVerbunden
		If Not hatVerbindung Then Return
		Dim debugModus As Boolean = Debugger.IsAttached
		If debugModus Then DatabaseUpdater.SelectedMode = ResourceStrings.LookupString(271181)
		Dim infoTheme As String = ""
		If DatabaseUpdater.SelectedMode <> "" Then
			Select Case DatabaseUpdater.SelectedMode
				Case ResourceStrings.LookupString(271181)
					If My.Settings.showOrgInfo Then
						infoTheme = ResourceStrings.LookupString(270513)
					End If

				Case ResourceStrings.LookupString(270519)
					If My.Settings.showAsoInfo Then
						infoTheme = ResourceStrings.LookupString(270520)
					End If
				Case ResourceStrings.LookupString(171869)
					If My.Settings.showGbuInfo Then
						infoTheme = ResourceStrings.LookupString(270511)
					End If
				Case ResourceStrings.LookupString(270516)
					If My.Settings.showSgpInfo Then
						infoTheme = ResourceStrings.LookupString(270486)
					End If
			End Select
			If infoTheme <> "" Then

				Dim iForm As New frmUserInfo
				iForm.infoTheme = infoTheme
				iForm.Show()
				DatabaseUpdater.SaveRegistryValue(False)
			End If
		End If
	End Sub
	Private Function EnsureSqlLogin() As Boolean
		Dim result As Boolean = False
		Try
			If AppGlobals.DataConnection.IstVerbunden Then
				If JVDB.gSQLAktUserID = -1 Then
					Dim loginForm As New frmSQLLogin
					loginForm.ShowInTaskbar = True
					If Not loginForm.ShowDialog() = DialogResult.OK Then Return result
				End If
				DatabaseMaintenance.LoadCacheEntries(JVDB.gSQLAktUserID, JVDB.gSQLAktName, AppGlobals.FormAccessLevels)
				result = True
			End If
		Catch ex As Exception
			clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
		End Try
		Return result
	End Function
	Public Function fdbVerbinden(Optional newDb As Boolean = False) As Boolean
		Dim verbindungHergestellt As Boolean = False
		Dim result As Integer = 0
		Dim dbOpen As String = ""
		Dim ot As Integer = 0
		Dim exitTry As Boolean = False
		Try
			Me.Cursor = Cursors.WaitCursor
			Do While Not AppGlobals.FDB.IstVerbunden And Not verbindungHergestellt
				If AppGlobals.RestoredDatabasePath <> Nothing Then
					dbOpen = AppGlobals.RestoredDatabasePath
					AppGlobals.RestoredDatabasePath = Nothing
				ElseIf AppGlobals.BackupSourcePath <> Nothing Then
					dbOpen = AppGlobals.BackupSourcePath
					AppGlobals.BackupSourcePath = Nothing
				ElseIf AppGlobals.ReportTag <> Nothing Then
					dbOpen = AppGlobals.ReportTag
					AppGlobals.ReportTag = Nothing
				End If

				If DatabaseUpdater.AlreadyResolved Then
					If AppGlobals.DataConnection.IstVerbunden Then
						result = ConnectToCompanyDatabase(dbOpen)
						If result = 1 Then
							AppGlobals.IsConnectionDirty = False
						End If
					Else
						result = 2
					End If
				Else

					verbindenLocalInstance(dbOpen)
					If AppGlobals.FDB.IstVerbunden Then
						clsImpEx.ImportFlushRollbackTblByUser(AppGlobals.FDB)
					End If

				End If
				If Not AppGlobals.FDB.IstVerbunden Then
					If newDb Then newDb = False
					If AppGlobals.BackupSourcePath = Nothing And AppGlobals.ReportTag = Nothing Then verbindungHergestellt = True
				End If
			Loop
			If Not AppGlobals.FDB.IstVerbunden Then
				exitTry = False
				ot = 4
				dbVerbundenAnsicht()
			Else
				If AppGlobals.BackupSourcePath <> "" Then
					ot = 1
				ElseIf AppGlobals.BackupSourcePath = "" And AppGlobals.ReportTag <> "" Then
					ot = 2
				ElseIf AppGlobals.BackupSourcePath = "" And AppGlobals.ReportTag = "" Then
					ot = 3
				End If

				AppGlobals.BackupSourcePath = dbOpen
				Select Case ot
					Case 1, 2, 3
						If DatabaseUpdater.CheckPendingUpdate() Then DatabaseUpdater.CloseRequested = True
						If DatabaseUpdater.CheckPendingRestore() Then DatabaseUpdater.CloseRequested = True
						If DatabaseUpdater.CloseRequested Then
							Me.Close()
							Return False
						End If
						LoadMainContent(newDb)
						exitTry = True
				End Select

				If DatabaseUpdater.SelectedMode = ResourceStrings.LookupString(271178) And Not DatabaseUpdater.AlreadyResolved Then
					fvNewStyle()
				End If
			End If
			UpdateTitleWithDataSource()
		Catch ex As Exception
			clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
		Finally
			Me.Cursor = Cursors.Default
		End Try
		Return exitTry
	End Function
	Private Sub UpdateTitleWithDataSource()
		Try


			Dim mainText As String = ResourceStrings.LookupString(270493)

			Dim t2 As String = Me.Text
			Dim adrgDbServer As String = ""
			If Me.Text.Contains(mainText) Then
				Me.Text = t2.Substring(0, t2.LastIndexOf(mainText))
			End If

			If AppGlobals.FDB.IstVerbunden Then
				If AppGlobals.FDB.Verbindung.DataSource.ToString.Contains(ResourceStrings.LookupString(22235)) Then
					adrgDbServer = AppGlobals.FDB.Verbindung.DataSource.Substring(AppGlobals.FDB.Verbindung.DataSource.LastIndexOf(ResourceStrings.LookupString(22235), AppGlobals.FDB.Verbindung.DataSource.Length))
				Else
					adrgDbServer = AppGlobals.FDB.Verbindung.DataSource.ToString
				End If

				adrgDbServer = adrgDbServer.Replace(ResourceStrings.LookupString(270590), "")
				adrgDbServer = adrgDbServer.Replace(ResourceStrings.LookupString(22235), "")
			End If

			Me.Text = Me.Text & mainText & adrgDbServer
		Catch ex As Exception
			clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
		End Try
	End Sub
	Private Function LoadMainContent(ByVal newDb As Boolean) As Boolean
		Dim dbNewCreated As Boolean = newDb
		Dim tabellenAngelegt As Boolean = False
		Try
			DatabaseUpdater.UpdateDateStatuses()
			DatabaseUpdater.PrepareResolvedPath()
			If newDb Then
				DatabaseMaintenance.EnsureYearRows()
				dbNewCreated = False
			End If
			tabellenAngelegt = DatabaseMaintenance.SeedTablesAndRecords()
			dbVerbundenAnsicht()
			If NavigationTree.SelectedNode IsNot Nothing Then
				If Not NavigationTree.SelectedNode.IsVisible Then NavigationTree.SelectedNode.EnsureVisible()
			End If
			If tabellenAngelegt Then EditSelectedCompany()
			NavigationTree.Select()
			If Not DatabaseUpdater.SelectionDone Then
				DatabaseUpdater.RunSelectionDialog()
				modusAnwenden()
				DatabaseUpdater.SelectionDone = True
				menueAktualisieren()
			End If
		Catch ex As Exception
			clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
		End Try
		Return dbNewCreated
	End Function
	Private Sub EditSelectedCompany()
		Dim firmaForm As New frmFirma
		firmaForm.ObjID = ResourceStrings.LookupString(23764)
		firmaForm.ObjAction = 2
		firmaForm.bShowInfo = True
		FadeEffect.BeginFadeIn(Me, False)
		If firmaForm.ShowDialog() = DialogResult.OK Then
			NavigationTree.SelectedNode.Text = firmaForm.txtFirmenname.Text
			Dim firmenName As String = firmaForm.txtFirmenname.Text
			If firmaForm.txtFirmenname.Text.Contains(ResourceStrings.LookupString(1975)) Then firmenName = firmenName.Replace(ResourceStrings.LookupString(1975), ResourceStrings.LookupString(1973))
			lblFirma.Text = firmenName
			Dim dbData As New DBDaten(AppGlobals.FDB)
			dbData.HoleDaten(ResourceStrings.LookupString(171073) & NavigationTree.SelectedNode.Tag.ToString, True, False)
			dbData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1783)) = NavigationTree.SelectedNode.Text
			dbData.Speichern("", Nothing)
		End If
		FadeEffect.BeginFadeOut(Me)
	End Sub
	Private Function ConnectToCompanyDatabase(dbOpen As String) As Integer
		Dim test As Integer
		Dim result As Integer = 0
		Try
			Me.Cursor = Cursors.WaitCursor
			AppGlobals.FDB.Trennen()

			Dim testDB As DatenbankVerbindung
			testDB = New DatenbankVerbindung(ResourceStrings.LookupString(33196))
			testDB.Verbinden(ResourceStrings.LookupString(270585), "", False, True, True)

			Dim dbData As New DBDaten(testDB)
			dbData.HoleDaten(ResourceStrings.LookupString(270562) & dbOpen & ResourceStrings.LookupString(22239), True, False)
			If dbData.AnzahlZeilen = 0 Then
				MsgBox(ResourceStrings.LookupString(270537) & dbOpen & ResourceStrings.LookupString(270373), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
				DatabaseMaintenance.ReleaseRecordLock(dbOpen)
				Dim ind As Integer = SettingsStore.DatabaseList.IndexOf(dbOpen)
				If ind > -1 Then
					SettingsStore.DatabaseList.RemoveAt(ind)
					ErneuereDatenToolStrip("")
				End If
				Return 2
			Else
				AppGlobals.FDB = AppGlobals.ExportConnection
				If AppGlobals.FDB.Verbinden(dbOpen, "", True, True, True) Then
					AppGlobals.SecondaryConnection = AppGlobals.ReportConnection
					Dim anwenderIsAdmin As Boolean = anwenderAllowLogin()
					If anwenderIsAdmin Then
						Me.Cursor = Cursors.WaitCursor
						DatabaseUpdater._excludedIds.Clear()
						DatabaseUpdater._primaryIds.Clear()
						DatabaseUpdater._otherIds.Clear()
						DatabaseUpdater._extraIds.Clear()
						Dim dbDataUserCheck As New DBDaten(AppGlobals.DataConnection)
						dbDataUserCheck.HoleDaten(ResourceStrings.LookupString(270456) & AppGlobals.FDB.AnwenderDBName & ResourceStrings.LookupString(22239), True, False)
						If dbDataUserCheck.AnzahlZeilen = 1 Then
							Try
								test = CInt(dbDataUserCheck.Tabelle.Rows(0).Item(ResourceStrings.LookupString(218583)).ToString)
								Dim ownerId As Integer
								If Integer.TryParse(dbDataUserCheck.Tabelle.Rows(0).Item(ResourceStrings.LookupString(218578)).ToString, ownerId) Then
									JVDB.gAktOwnerID = ownerId
								Else
									dbDataUserCheck.Tabelle.Rows(0).Item(ResourceStrings.LookupString(218578)) = 1
									dbDataUserCheck.Speichern("", Nothing)
								End If
							Catch ex2 As Exception
								result = 0
								Return result
							End Try

						End If
						dbDataUserCheck.HoleDaten(ResourceStrings.LookupString(270402) & test.ToString & ResourceStrings.LookupString(218392) & JVDB.gSQLAktUserID, True, False)
						If dbDataUserCheck.AnzahlZeilen = 0 Then
							If JVDB.gSQLAktUserID > 0 Then
								dbDataUserCheck.pfcSqlCmd(ResourceStrings.LookupString(270765) & test.ToString & ResourceStrings.LookupString(19217) & JVDB.gSQLAktUserID.ToString & ResourceStrings.LookupString(54824), False)
							End If

						End If
						AppGlobals.EnsureRecordExists(JVDB.gSQLAktUserID, AppGlobals.FDB.Verbindung.Database)
						AppGlobals.AssignUserPermissions(0, JVDB.gSQLAktUserID)
						JVDB.gAktUserHasFullRights = AppGlobals.HasDatabaseAccess()
						If Not AppGlobals.FormAccessLevels.Keys.Contains(AppGlobals.FDB.Verbindung.Database) Then
							MsgBox(ResourceStrings.LookupString(270834), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
						End If
						verzoegerungsTimer.Start()
						result = 1
						DatabaseUpdater.CheckTestDatabase(dbOpen)
					Else
						result = 0
						Return result
					End If
				Else
					result = 0
					Return result
				End If

			End If
		Catch ex As Exception
			clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
			result = 0
			Me.Cursor = Cursors.Default
		End Try
		Return result
	End Function

#End Region
End Class
