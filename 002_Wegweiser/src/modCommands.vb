' Opens list, detail and pick dialogs for the active tab and writes what the user picks into the
' database. The list path sets OverviewType and opens frmUeber modally, then reads selectedObjID
' as a "|"-separated id string. ÜbersichtslisteAnzeigen turns that string into link rows (AMUOrg,
' SubUntUOrg, GSUOrg and others) or foreign-key updates, chosen by the global Modul and scoped to
' an org unit. ViewDetailsOrNew builds the matching edit form with late binding and read rights
' taken from frmMain's grid and labels. The delete and unassign functions fall back to frmMain's
' selected grid row, then refresh frmMain. NeueOrganisationseinheit and uorg_ChangeLink keep the
' UOrg tree's parent and level columns consistent.
Imports lorreVel
Imports lorreVel.clsJvErr

Module modCommands

	''' <summary>
	''' Written by every list entry point below just before a new frmUeber is created, so it always
	''' holds the mode of the most recent list request.
	''' </summary>
	Public OverviewType As SelectedTabNames

	''' <summary>
	''' Picks for the current Modul and runs them through the assignment logic with ovProcess False,
	''' so the Baustelle checks in ÜbersichtslisteAnzeigen apply first.
	''' </summary>
	Public Sub ViewListToSelect(ByVal OrgUnit As Integer)
		OverviewType = Modul
		ÜbersichtslisteAnzeigen(OrgUnit, False)
	End Sub

	''' <summary>
	''' OrgUnit here is not a parameter, so the unit comes from outside this method. With ovProcess
	''' True the Baustelle checks before the dialog are skipped, but the Modul-based processing
	''' after the dialog still runs on whatever the dialog returns.
	''' </summary>
	Public Sub ViewListToEdit(ByVal useThisMode As SelectedTabNames)
		OverviewType = useThisMode
		ÜbersichtslisteAnzeigen(OrgUnit, True)
	End Sub

	''' <summary>
	''' Aufruf zum Aufbau der Überischtsliste um auszuwählende Maßnahmen anzuzeigen
	''' </summary>
	Public Function ViewListToSelect(ByVal useThisMode As SelectedTabNames, Optional ByVal bOverView As Boolean = False, Optional ByVal persid As Integer = Nothing, Optional ByVal bTitelKurz As Boolean = Nothing, Optional ByVal bmitOrgUnit As Boolean = True, Optional ByVal MultiSel As Boolean = True, Optional ByVal OhneListe As List(Of Integer) = Nothing, Optional ByVal TabName As String = "") As String
		' Unlike the overloads above, this one only returns the picked ids and writes nothing to
		' the database; callers parse the returned string themselves.
		OverviewType = useThisMode
		' A fresh form per call, so no selection or settings carry over from an earlier dialog.
		Dim fhelp As New frmUeber
		fhelp.ObjAction = 1
		' With bmitOrgUnit False the form gets Nothing instead of the current unit number as text;
		' the Baustellen, Objekte and Nachunternehmer pickers below always pass True.
		If bmitOrgUnit Then
            fhelp.OrgUnit = Wegweiser.OrgUnit.ToString
        Else
            fhelp.OrgUnit = Nothing
		End If
		fhelp.OverViewProcess = bOverView
		' Because persid is an Integer, the Nothing default arrives as 0.
		fhelp.intPersID = persid
		' bTitelKurz defaults to False, so the flag is only ever switched on here and the form's
		' own default stays in place otherwise.
		If bTitelKurz = True Then
            fhelp.bTitelKurz = True
        End If
		' Single-select is used by the Get...IDperDialog helpers that only want one id.
		If MultiSel = False Then
            fhelp.dgv.MultiSelect = False
        Else
            fhelp.dgv.MultiSelect = True
		End If
		fhelp.OhneListe = OhneListe
		fhelp.Tabname = TabName
		fhelp.ShowDialog()
		' Read after ShowDialog returns, so it holds what the user picked; callers split it on
		' "|".
		Return fhelp.selectedObjID
	End Function

	''' <summary>
	''' Überischtsliste auswählbar anzeigen ohne Verarbeitung des Ergebnisses
	''' </summary>
	Public Function ViewListToSelect_II(ByVal tabName As SelectedTabNames) As String
		' Sets only listForForms and OverViewProcess on the dialog; ObjAction and OrgUnit keep
		' whatever defaults frmUeber has.
		OverviewType = tabName
		Dim fhelp As New frmUeber
		fhelp.OverViewProcess = False
		fhelp.listForForms = True
		fhelp.ShowDialog()
		Return fhelp.selectedObjID
	End Function

	''' <summary>
	''' Returns Nothing on every path; the real result is the rows it saves. Only the global Modul
	''' chooses the branch, not OverviewType.
	''' </summary>
	Public Function ÜbersichtslisteAnzeigen(ByVal OrgUnit As Integer, ByVal ovProcess As Boolean) As String
' The duplicate checks in the DokumenteFirma, Gefahrstoffe and Mitarbeiter branches jump back
' here. Ids saved before the duplicate stay saved, the rest of that selection is dropped, and the
' dialog reopens for a new pick.
Restart:

		' Shared by several branches; each HoleDaten call replaces its table, so a new row is
		' always added to the table from the most recent query.
		Dim dbZuordnung As New DBDaten(NeuDatenBank)

		' These checks happen before the dialog so the user is not asked to pick plans or
		' documents for a unit that has no Baustelle; a negative LiesBaustellenNr result is
		' treated as "no Baustelle".
		If ovProcess = False Then
			If Modul = SelectedTabNames.SiGePlanClassic Or Modul = SelectedTabNames.SiGePlanAlternative Or Modul = SelectedTabNames.SiGePlanDirekt Then
				Dim tmpBaust As Int32 = LiesBaustellenNr(OrgUnit)
				If tmpBaust < 0 Then
					MsgBox("Sie können einen Sigeplan nur einer Baustelle zuordnen.", MsgBoxStyle.Information, "Hinweis")
					Return Nothing
				End If
			End If

			If Modul = SelectedTabNames.Unterlagen Then
				Dim tmpBaust As Int32 = LiesBaustellenNr(OrgUnit)
				If tmpBaust < 0 Then
					MsgBox("Sie können eine Unterlage nur einer Baustelle zuordnen.", MsgBoxStyle.Information, "Hinweis")
					Return Nothing
				End If
			End If
		End If

		Dim fhelp As New frmUeber
		fhelp.ObjAction = 1
		fhelp.OrgUnit = OrgUnit.ToString
		fhelp.OverViewProcess = ovProcess
		' The main form is faded while the modal list is open and restored right after, whatever
		' the user picked.
		startFade(frmMain, False)
		fhelp.ShowDialog()
		endFade(frmMain)
		Try
			Select Case Modul
				Case SelectedTabNames.Arbeitsmittel
					' For a String, "= Nothing" is also true for "", so an empty selection leaves
					' the branch just like a cancelled one.
					If fhelp.selectedObjID = Nothing Then Exit Select

					Dim dbArb As New DBDaten(NeuDatenBank)
					' Example: "12|7" gives {"12","7"}. A non-numeric part makes CInt throw, and
					' the Catch below then ends the loop with earlier ids already saved.
					Dim Ids() As String = Split(fhelp.selectedObjID, "|")
					For i As Int32 = 0 To Ids.Count - 1
						Dim Bez As String = ""
						Dim DoIt As Boolean = True
						Bez = LiesArbeitsmittelName(CInt(Ids(i)))
						' The first query blocks a second link to this same unit; the second query
						' at the Else only looks for links to any unit so the user can allow
						' sharing.
						dbArb.HoleDaten("Select * from AMUOrg where AMNr = " & Ids(i) & " and UOrgNr =" & OrgUnit, True)
						If dbArb.AnzahlZeilen > 0 Then
							MsgBox("Das Arbeitsmittel """ & Bez & """ ist dieser Organisationseinheit bereits hinzugefügt! Eine weitere Zuordnung zu dieser Einheit ist nicht möglich.", vbOKOnly, "Doppelte Zuordnung")
						Else
							dbArb.HoleDaten("Select * from AMUOrg where AMNr = " & Ids(i), True)
							If dbArb.AnzahlZeilen > 0 Then
								' Reset here so the answer alone decides; vbYesNo only returns Yes
								' or No.
								DoIt = False
								Select Case MsgBox("Das Arbeitsmittel """ & Bez & """ wurde bereits einer Organisationseinheit hinzugefügt!" & vbCrLf & vbCrLf & "Soll eine weitere Zuordnung zugelassen werden?", vbYesNo, "Doppelte Zuordnung")
									Case vbNo
										DoIt = False
									Case vbYes
										DoIt = True
								End Select
							End If
							If DoIt = True Then
								' The new row goes into the table from the AMNr-only query, which
								' has the same columns as the per-unit query.
								Dim row As DataRow = dbArb.Tabelle.NewRow
								row("UOrgNr") = OrgUnit
								row("AMNr") = Ids(i)
								dbArb.Tabelle.Rows.Add(row)
								dbArb.Speichern()

								' Termin-Zuordnung aktualisieren
								gTagesTermine.Zuordnungsetzen(LiesOrganisationsName(OrgUnit), CInt(Ids(i)), TerminArt.Arbeitsmittel)

							End If
						End If
					Next

				Case SelectedTabNames.Nachunternehmer
					If fhelp.selectedObjID = Nothing Then Exit Select

					Dim Ids() As String = Split(fhelp.selectedObjID, "|")
					For i As Int32 = 0 To Ids.Count - 1
						' The name is looked up only for the messages; the checks below match on
						' Nr.
						Dim SubUntName = LiesSubunternehmerName(Ids(i))
						dbZuordnung.HoleDaten("Select * from SubUntUOrg where Nr=" & Ids(i) & " AND UOrgNr=" & OrgUnit, True)
						If dbZuordnung.AnzahlZeilen > 0 Then
							MsgBox("Das Subunternehmen mit Namen """ & SubUntName & """ ist dieser Organisationseinheit bereits hinzugefügt! Eine weitere Zuordnung zu dieser Einheit ist nicht möglich.", vbOKOnly, "Doppelte Zuordnung")
						Else
							Dim doIt As Boolean = True
							' Same two-step check as Arbeitsmittel: first this unit, then any
							' unit, with a prompt only in the second case.
							dbZuordnung.HoleDaten("Select * from SubUntUOrg where Nr=" & Ids(i), True)
							If dbZuordnung.AnzahlZeilen > 0 Then
								Select Case MsgBox("Das Subunternehmen mit Namen """ & SubUntName & """ wurde bereits einer Organisationseinheit hinzugefügt!" & vbCrLf & vbCrLf & "Soll eine weitere Zuordnung zugelassen werden?", vbYesNo, "Doppelte Zuordnung")
									Case vbYes
										doIt = True
									Case vbNo
										doIt = False
								End Select
							End If

							If doIt = True Then
								Dim row As DataRow = dbZuordnung.Tabelle.NewRow
								row("UOrgNr") = OrgUnit
								row("Nr") = Ids(i)
								dbZuordnung.Tabelle.Rows.Add(row)
								dbZuordnung.Speichern()
							End If
						End If
					Next

				Case SelectedTabNames.DokumenteFirma
					If fhelp.selectedObjID = Nothing Then Exit Select

					Dim Ids() As String = Split(fhelp.selectedObjID, "|")
					For i As Int32 = 0 To Ids.Count - 1
						Dim DoIt As Boolean = True
						' Documents have no cross-unit prompt; only a link to this same unit
						' counts as a duplicate, and it restarts the whole selection.
						dbZuordnung.HoleDaten("Select * from DokUOrg where DokNr=" & Ids(i) & " AND UOrgNr=" & OrgUnit, True)
						If dbZuordnung.AnzahlZeilen > 0 Then
							Dim DokBez As String = LiesDokumentName(CInt(Ids(i)))
							MsgBox("Das Dokument """ & DokBez & """ wurde dieser Organisationseinheit bereits hinzugefügt! Eine weitere Zuordnung zu dieser Einheit ist nicht möglich!", vbOKOnly, "Doppelte Zuordnung")
							DoIt = False
							GoTo Restart
						End If
						If DoIt = True Then
							Dim row As DataRow = dbZuordnung.Tabelle.NewRow
							row("UOrgNr") = OrgUnit
							row("DokNr") = Ids(i)
							dbZuordnung.Tabelle.Rows.Add(row)
							dbZuordnung.Speichern()
						End If
					Next

				Case SelectedTabNames.Gefahrstoffe
					If fhelp.selectedObjID = Nothing Then Exit Select

					Dim Ids() As String = Split(fhelp.selectedObjID, "|")
					For i As Int32 = 0 To Ids.Count - 1
						Dim DoIt As Boolean = True
						' If this query found a row, control jumps to Restart, so below this point
						' the table is empty before the new row is added.
						dbZuordnung.HoleDaten("Select * from GSUOrg where GSNr=" & Ids(i) & " AND UOrgNr=" & OrgUnit, True)
						If dbZuordnung.AnzahlZeilen > 0 Then
							Dim GSName As String = LiesGefahrstoffName(CInt(Ids(i)))
							MsgBox("Der Gefahrstoff """ & GSName & """ wurde dieser Organisationseinheit bereits hinzugefügt! Eine weitere Zuordnung zu dieser Einheit ist nicht möglich!", vbOKOnly, "Doppelte Zuordnung")
							DoIt = False
							GoTo Restart
						End If
						If DoIt = True Then
							Dim row As DataRow = dbZuordnung.Tabelle.NewRow
							row("UOrgNr") = OrgUnit
							row("GSNr") = Ids(i)
							row("UOrgNr") = OrgUnit
							row("GSNr") = Ids(i)
							' Quantities and flags start at 0 and text fields at a single space;
							' the real values come from the quantity dialog opened right after.
							row("Menge") = 0
							row("NachkommaMengeAP") = " "
							row("EinheitArbeitsplatz") = " "
							row("Jahresmenge") = 0
							row("NachKommaJahrVerb") = " "
							row("EinheitJahrVerb") = " "
							row("SchutzstufeNr") = 0
							row("Inhalativ") = 0
							row("Dermal") = 0
							row("CMR") = 0
							row("Kommentar") = " "
							dbZuordnung.Tabelle.Rows.Add(row)
							dbZuordnung.Speichern()

							' neue Mengen anlegen:

							Dim frmMenge As New frmGefahrstoffMenge
							' ObjAction 2 opens the quantity form for the link row just saved,
							' with UorgZugeordnet and ObjID identifying that link.
							frmMenge.ObjAction = 2
							frmMenge.UorgZugeordnet = OrgUnit
							frmMenge.ObjID = Ids(i)
							Dim dr As DialogResult = frmMenge.ShowDialog

							' The table held only the new row (see the query above), so Rows(0) is
							' that row and Cancel leaves no link without a quantity.
							If dr = Windows.Forms.DialogResult.Cancel Then
								' Datensatz ohne Menge löschen !
								dbZuordnung.Tabelle.Rows(0).Delete()
								dbZuordnung.Speichern()
							End If

						End If
					Next

				Case SelectedTabNames.Mitarbeiter
					If fhelp.selectedObjID = Nothing Then Exit Select

					Dim Ids() As String = Split(fhelp.selectedObjID, "|")
					For i As Int32 = 0 To Ids.Count - 1
						Dim DoIt As Boolean = True
						' Persons get both checks: a link to this unit restarts at once, and a
						' link to another unit asks first, where No also restarts.
						dbZuordnung.HoleDaten("Select * from PersUOrg where PersID=" & Ids(i) & " AND UOrgNr=" & OrgUnit, True)
						If dbZuordnung.AnzahlZeilen > 0 Then
							Dim pName = liesNamedesMitarbeiters(CInt(Ids(i)))
							MsgBox("Die Person """ & pName & """ wurde dieser Organisationseinheit bereits hinzugefügt! Eine weitere Zuordnung zu dieser Einheit ist nicht möglich.", vbOKOnly, "Doppelte Zuordnung")
							DoIt = False
							GoTo Restart
						End If
						If DoIt = True Then
							dbZuordnung.HoleDaten("Select * from PersUOrg where PersID=" & Ids(i), True)
							If dbZuordnung.AnzahlZeilen > 0 Then
								Dim pName = liesNamedesMitarbeiters(CInt(Ids(i)))
								Select Case MsgBox("Die Person """ & pName & """ wurde bereits einer Organisationseinheit hinzugefügt!" & vbCrLf & vbCrLf & "Soll eine weitere Zuordnung zugelassen werden?", vbYesNo, "Doppelte Zuordnung")
									Case vbYes
										DoIt = True
									Case vbNo
										GoTo Restart
								End Select
							End If
						End If
						If DoIt = True Then
							Dim row As DataRow = dbZuordnung.Tabelle.NewRow
							row("UOrgNr") = OrgUnit
							row("PersID") = Ids(i)
							dbZuordnung.Tabelle.Rows.Add(row)
							dbZuordnung.Speichern()
						End If
					Next

				Case SelectedTabNames.Gefaehrdungsbeurteilung
					If fhelp.selectedObjID = Nothing Then Exit Select

					Dim Ids() As String = Split(fhelp.selectedObjID, "|")
					For i As Int32 = 0 To Ids.Count - 1
						' Assessments keep their unit in a column rather than a link table, so
						' assigning overwrites UOrgNr and moves an assessment from any earlier
						' unit. Ids that do not match exactly one row are skipped without a
						' message.
						dbZuordnung.HoleDaten("Select * from Gefährdungsbeurteilung where GefBUNr = " & Ids(i), True)
						If dbZuordnung.AnzahlZeilen = 1 Then
							dbZuordnung.Tabelle.Rows(0).Item("UOrgNr") = OrgUnit
							dbZuordnung.Speichern()
						End If
					Next

				Case SelectedTabNames.SiGePlanClassic, SelectedTabNames.SiGePlanAlternative
					If fhelp.selectedObjID = Nothing Then Exit Select

					Dim tmpBaust As Int32 = LiesBaustellenNr(OrgUnit) '21.08.2017
					' Checked again here because the ovProcess True path skips the check before
					' the dialog.
					If tmpBaust < 0 Then
						MsgBox("Sie können einen Sigeplan nur einer Baustelle zuordnen", MsgBoxStyle.Information, "Hinweis")
						Exit Select
					End If

					Dim Ids() As String = Split(fhelp.selectedObjID, "|")
					For i As Int32 = 0 To Ids.Count - 1
						dbZuordnung.HoleDaten("Select * from Sigeplanliste where SigeplanID = " & Ids(i), True)
						If dbZuordnung.AnzahlZeilen = 1 Then
							' The plan is tied to the Baustelle number, not to the org unit.
							dbZuordnung.Tabelle.Rows(0).Item("BstId") = tmpBaust
							dbZuordnung.Speichern()
						End If
					Next

				Case SelectedTabNames.SiGePlanDirekt
					If fhelp.selectedObjID = Nothing Then Exit Select
					Dim tmpBaust As Int32 = LiesBaustellenNr(OrgUnit)
					If tmpBaust < 0 Then
						MsgBox("Sie können einen Sigeplan-Direkt nur einer Baustelle zuordnen", MsgBoxStyle.Information, "Hinweis")
						Exit Select
					End If

					Dim dbBst As New DBDaten(NeuDatenBank)
					dbBst.HoleDaten("Select * from Baustellen where BstID = " & tmpBaust, True)

					Dim Ids() As String = Split(fhelp.selectedObjID, "|")
					For i As Int32 = 0 To Ids.Count - 1
						Dim recId As Integer = CInt(Ids(i))
						dbZuordnung.HoleDaten("Select * from SgpDKt where ID = " & recId, True)
						dbZuordnung.Speichern()
						' baustDatenZuweisen reloads the plan record itself and copies the
						' Baustelle's name, address and client data into it.
						baustDatenZuweisen(tmpBaust, recId)
					Next

				Case SelectedTabNames.Unterlagen
					If fhelp.selectedObjID = Nothing Then Exit Select

					Dim tmpBaust As Int32 = LiesBaustellenNr(OrgUnit) '22.08.2017
					If tmpBaust < 0 Then
						MsgBox("Sie können einen Sigeplan nur einer Baustelle zuordnen", MsgBoxStyle.Information, "Hinweis")
						Exit Select
					End If

					Dim Ids() As String = Split(fhelp.selectedObjID, "|")
					For i As Int32 = 0 To Ids.Count - 1
						' Documents of this kind are likewise tied to the Baustelle through
						' FK_Baustelle, overwriting any earlier value.
						dbZuordnung.HoleDaten("Select * from tblUsa where PK_Usa = " & Ids(i), True)
						If dbZuordnung.AnzahlZeilen = 1 Then
							dbZuordnung.Tabelle.Rows(0).Item("FK_Baustelle") = tmpBaust
							dbZuordnung.Speichern()
						End If
					Next


				Case SelectedTabNames.Schulungen
					' "Is Nothing" lets an empty string through here; the helper skips empty parts
					' of the id list.
					If fhelp.selectedObjID Is Nothing Then Exit Select
					SchulungeninEinheit(fhelp.selectedObjID)

				Case SelectedTabNames.Unterweisungen
					If fhelp.selectedObjID Is Nothing Then Exit Select
					UnterweisungeninEinheit(fhelp.selectedObjID)
			End Select
		Catch ex As Exception
			' Any exception ends processing of the remaining ids; rows already saved by Speichern
			' stay in the database.
			jvErr(ex)
		End Try

		Return Nothing
	End Function

	''' <summary>
	''' Copies the Baustelle's fields into one SgpDKt record so the plan keeps its own copy of the
	''' address data. If the Baustelle query returns no row, Rows(0) throws and jvErr reports it
	''' before anything is saved.
	''' </summary>
	Public Sub baustDatenZuweisen(bstId As Integer, sgpId As Integer)

		Dim db As New DBDaten(NeuDatenBank)
		Dim dbSgp As New DBDaten(NeuDatenBank)

		Try
			db.HoleDaten("Select * from Baustellen where BstID = " & bstId, True)
			dbSgp.HoleDaten("Select * from SgpDKt where ID = " & sgpId, True)
			With dbSgp
				' Only an exact single match is updated; an unknown id leaves the database
				' unchanged.
				If .AnzahlZeilen = 1 Then
					.Tabelle.Rows(0).Item("BstId") = bstId
					.Tabelle.Rows(0).Item("Bstname") = db.Tabelle.Rows(0).Item("BstName")
					.Tabelle.Rows(0).Item("Bststrasse") = db.Tabelle.Rows(0).Item("BstStrasse")
					.Tabelle.Rows(0).Item("BstPLZ") = db.Tabelle.Rows(0).Item("BstPLZ")
					.Tabelle.Rows(0).Item("BstOrt") = db.Tabelle.Rows(0).Item("BstOrt")
					.Tabelle.Rows(0).Item("BauherrName") = db.Tabelle.Rows(0).Item("BauherrName")
					.Tabelle.Rows(0).Item("BauherrStrasse") = db.Tabelle.Rows(0).Item("BauherrStrasse")
					.Tabelle.Rows(0).Item("BauherrPLZ") = db.Tabelle.Rows(0).Item("BauherrPLZ")
					.Tabelle.Rows(0).Item("BauherrOrt") = db.Tabelle.Rows(0).Item("BauherrOrt")
					.Speichern()
				End If
			End With
		Catch ex As Exception
			jvErr(ex)
		End Try

	End Sub
	''' <param name="SchulungsIDs">strin mit mehreren Schulungs-IDs: [1]|[2]|[3]...</param>
	Public Sub SchulungeninEinheit(SchulungsIDs As String)
		' Links each course id to the current module-level OrgUnit, then gives every person in
		' that unit's tree a participation row. Example: "4||9" splits to {"4","","9"} and the
		' empty middle part is skipped.
		Try
			Dim dbSchu As New DBDaten(NeuDatenBank)
			Dim Ids() As String = Split(SchulungsIDs, "|")
			For i As Int32 = 0 To Ids.Count - 1
				If Ids(i).Length = 0 Then
					Continue For
				End If

				dbSchu.HoleDaten("Select * from SchulUOrg where SchulungNr=" & Ids(i) & " AND UOrgNr=" & OrgUnit, True)
				' An existing link to this unit only triggers a message; the loop goes on with the
				' next id.
				If dbSchu.AnzahlZeilen > 0 Then
					Dim SchulName = LiesSchulungsTehma(CInt(Ids(i)))
						MsgBox("Die Schulung """ & SchulName & """ wurde dieser Organisationseinheit bereits hinzugefügt! Eine weitere Zuordnung zu dieser Einheit ist nicht möglich.", vbOKOnly, "Doppelte Zuordnung")
				Else
						Dim row As DataRow = dbSchu.Tabelle.NewRow
						row("UOrgNr") = OrgUnit
						row("SchulungNr") = Ids(i)
						dbSchu.Tabelle.Rows.Add(row)
						dbSchu.Speichern()

						' Mitarbeiterliste aktualisieren um neu eingefügte Schulung zuzuordnen
						Dim uorgListe As New List(Of String)
						Dim dbUorgPers As New DBDaten(NeuDatenBank)
						Dim dbPersSchul As New DBDaten(NeuDatenBank)

						' Fills uorgListe from frmMain's tree, starting at the current unit.
						frmMain.TreeView_GetAllChildIDs(OrgUnit.ToString, uorgListe)
						For Each U In uorgListe
							dbUorgPers.HoleDaten("Select * from PersUOrg where UOrgNr = " & U, True)
							' Reloaded for each unit so rows saved for earlier units are seen.
							' Example: person 5 in units 3 and 4 gets a row while unit 3 is
							' handled; that row is saved and found again for unit 4, so no second
							' row is added.
							dbPersSchul.HoleDaten("Select * from PersSchul where SchulungNr = " & Ids(i), False)
							For Each R As DataRow In dbUorgPers.Tabelle.Rows
								' Select also finds rows added earlier in this loop, so a person
								' listed twice in the same unit still gets only one row.
								Dim Treff() As DataRow = dbPersSchul.Tabelle.Select("PersID = " & R("PersID").ToString())
								If Treff.Count = 0 Then
									Dim rowPS As DataRow = dbPersSchul.Tabelle.NewRow
									rowPS("PersID") = R("PersID").ToString
									rowPS("SchulungNr") = Ids(i)
									' New participants start with Teilnahme 0.
									rowPS("Teilnahme") = 0
									dbPersSchul.Tabelle.Rows.Add(rowPS)
								End If
							Next
							' Saved once per unit, after all of that unit's persons have been
							' handled.
							dbPersSchul.Speichern()
						Next
					End If
			Next
		Catch ex As Exception
			jvErr(ex)
		End Try
	End Sub


	''' <summary>
	''' Same steps as SchulungeninEinheit, for briefings: it links each id to the current unit via
	''' UnterwUOrg and adds UnterweisungPersonal rows with Teilnahme 0 for persons in the unit tree
	''' who have none yet.
	''' </summary>
	Public Sub UnterweisungeninEinheit(UnterwIDs As String)
		Try
			Dim dbSchu As New DBDaten(NeuDatenBank)
			Dim Ids() As String = Split(UnterwIDs, "|")
			For i As Int32 = 0 To Ids.Count - 1
				If Ids(i).Length = 0 Then
					Continue For
				End If

				' A link that already exists for this unit only shows a message; no person rows
				' are added for it.
				dbSchu.HoleDaten("Select * from UnterwUOrg where UnterweisungsID=" & Ids(i) & " AND UOrgNr=" & OrgUnit, True)
				If dbSchu.AnzahlZeilen > 0 Then
					Dim UnterwBez = LiesUnterweisungsName(CInt(Ids(i)))
					MsgBox("Die Unterweisung """ & UnterwBez & """ wurde dieser Organisationseinheit bereits hinzugefügt! Eine weitere Zuordnung zu dieser Einheit ist nicht möglich.", vbOKOnly, "Doppelte Zuordnung")
				Else
					Dim row As DataRow = dbSchu.Tabelle.NewRow
					row("UOrgNr") = OrgUnit
					row("UnterweisungsID") = Ids(i)
					dbSchu.Tabelle.Rows.Add(row)
					dbSchu.Speichern()

					' Mitarbeiterliste aktualisieren um neu eingefügte Schulung zuzuordnen
					Dim uorgListe As New List(Of String)
					Dim dbUorgPers As New DBDaten(NeuDatenBank)
					Dim dbPersSchul As New DBDaten(NeuDatenBank)

					frmMain.TreeView_GetAllChildIDs(OrgUnit.ToString, uorgListe)
					For Each U In uorgListe
						dbUorgPers.HoleDaten("Select * from PersUOrg where UOrgNr = " & U, True)
						' Reloaded for each unit so rows saved while handling earlier units stop
						' duplicates across units.
						dbPersSchul.HoleDaten("Select * from UnterweisungPersonal where UnterweisungsID = " & Ids(i), False)
						For Each R As DataRow In dbUorgPers.Tabelle.Rows
							Dim Treff() As DataRow = dbPersSchul.Tabelle.Select("PersID = " & R("PersID").ToString())
							If Treff.Count = 0 Then
								Dim rowPS As DataRow = dbPersSchul.Tabelle.NewRow
								rowPS("PersID") = R("PersID").ToString
								rowPS("UnterweisungsID") = Ids(i)
								rowPS("Teilnahme") = 0
								dbPersSchul.Tabelle.Rows.Add(rowPS)
							End If
						Next
						dbPersSchul.Speichern()
					Next
				End If
			Next
		Catch ex As Exception
			jvErr(ex)
		End Try
	End Sub
	''' <summary>
	''' Builds the detail or new-record form for the current Modul, shows it modally and returns its
	''' DialogResult. retVal starts as OK, so every early exit to beenden also returns OK. retFrm is
	''' an Object, so the property calls on it are resolved at run time.
	''' </summary>
	Public Function ViewDetailsOrNew(ByVal OrgUnit As String, ByVal ID As String, Optional ByVal bNeu As Boolean = False) As DialogResult
		Dim retFrm As Object = Nothing
		Dim retVal As DialogResult = Windows.Forms.DialogResult.OK
		Try
			' A Nothing unit exits at once, while an empty string only shows a message and
			' continues.
			If OrgUnit Is Nothing Then GoTo beenden
			If String.Equals(OrgUnit, "") Then
				MsgBox("Die Organisationseinheit ist unbekannt")
			End If
			'----------------------------------------------------------------------------
			'Organisation-Rechte 
			'----------------------------------------------------------------------------
			Dim OrgRecht As Int32 = 2
			' OrgRecht 2 is the default right; a tree node drawn in the Farbelesen colour lowers
			' it to 1, which the read-only checks below also use.
			If frmMain.Tree.SelectedNode.ForeColor = Farbelesen Then
				OrgRecht = 1
			End If

			'###########################################################################
			'## Für die "Neu erfassen" Liste ermitteln, welche UOrgnr die zugeordneten
			'## UOrgNrn der Mitarbeiter haben.

			Dim liLimitedIds As New List(Of Integer)
			' liLimitedIds removes duplicate grid rows: an object linked to several units appears
			' once in the form's navigation list.
			Dim dbpers As New DBDaten(NeuDatenBank)

			Select Case Modul

				Case SelectedTabNames.Mitarbeiter, SelectedTabNames.MitarbeiterEinsatz
					retFrm = New frmMitarbeiter_II(OrgUnit)
					' Cleared before the grid is scanned, so the read-only key list only describes
					' the rows shown now.
					gLiKeysLesen.Clear()
					retFrm.OrgRecht = OrgRecht

					For Each Zeile As DataGridViewRow In frmMain.DataGrid.Rows
						If Not liLimitedIds.Contains(CInt(Zeile.Cells("PersID").Value.ToString)) Then
							retFrm.JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(Zeile.Cells("PersID").Value.ToString), Zeile.Cells("Nachname").Value.ToString & ", " & Zeile.Cells("Vorname").Value.ToString))
							liLimitedIds.Add(CInt(Zeile.Cells("PersID").Value.ToString))
						End If

						'## Rechte für Planansicht merken
						If Zeile.Cells("UOrgUName").Value.ToString.Contains("nur lesen") Or frmMain.LabMitarbeiter.Text.Contains("lesen") Or frmMain.LabEinsatz.Visible = True Then
							gLiKeysLesen.Add(CInt(Zeile.Cells("PersId").Value.ToString))
						Else
							If gLiKeysLesen.Contains(CInt(Zeile.Cells("PersId").Value.ToString)) Then
								gLiKeysLesen.Remove(CInt(Zeile.Cells("PersID").Value.ToString))
							End If
						End If
					Next Zeile

					' objAction values other than Edit and Neu leave ObjAction and ObjID unset on
					' the form.
					Select Case frmMain.objAction
						Case frmMain.objActionEnum.Edit
							retFrm.ObjAction = 2
							retFrm.ObjID = ID
						Case frmMain.objActionEnum.Neu
							retFrm.ObjAction = 1
							retFrm.ObjID = Nothing
					End Select
				Case SelectedTabNames.Arbeitsmittel
					retFrm = New frmArbeitsmittel(OrgUnit)
					retFrm.OrgRecht = OrgRecht
					gLiKeysLesen.Clear()

					For Each Zeile As DataGridViewRow In frmMain.DataGrid.Rows
						If Not liLimitedIds.Contains(CInt(Zeile.Cells("AMNr").Value.ToString)) Then
							retFrm.JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(Zeile.Cells("AMNr").Value.ToString), Zeile.Cells("AMBez").Value.ToString & " " & Zeile.Cells("AMIdentNr").Value.ToString))
							liLimitedIds.Add(CInt(Zeile.Cells("AMNr").Value.ToString))
						End If

						'## Rechte für Planansicht merken
						If Zeile.Cells("UOrgUName").Value.ToString.Contains("nur lesen") Or frmMain.LabArbMittel.Text.Contains("lesen") Then
							gLiKeysLesen.Add(CInt(Zeile.Cells("AMNr").Value.ToString))
						Else
							If gLiKeysLesen.Contains(CInt(Zeile.Cells("AMNr").Value.ToString)) Then
								gLiKeysLesen.Remove(CInt(Zeile.Cells("AMNr").Value.ToString))
							End If
						End If
					Next Zeile

					Select Case frmMain.objAction
						Case frmMain.objActionEnum.Edit
							retFrm.ObjAction = 2
							retFrm.ObjID = ID
						Case frmMain.objActionEnum.Neu
							retFrm.ObjAction = 1
							retFrm.ObjID = Nothing
					End Select
				Case SelectedTabNames.Nachunternehmer
					gLiKeysLesen.Clear()

					retFrm = New frmNachunternehmer(OrgUnit)
					retFrm.OrgRecht = OrgRecht

					For Each Zeile As DataGridViewRow In frmMain.DataGrid.Rows
						' Here the read-only check is inside the duplicate filter, so only the
						' first grid row for each Nr decides its entry in gLiKeysLesen.
						If Not liLimitedIds.Contains(CInt(Zeile.Cells("Nr").Value.ToString)) Then
							retFrm.JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(Zeile.Cells("Nr").Value.ToString), Zeile.Cells("Bezeichnung").Value.ToString))
							liLimitedIds.Add(CInt(Zeile.Cells("Nr").Value.ToString))

							'## Rechte für Planansicht merken
							If Zeile.Cells("UOrgUName").Value.ToString.Contains("nur lesen") Or frmMain.LabNachunter.Text.Contains("lesen") Then
								gLiKeysLesen.Add(CInt(Zeile.Cells("Nr").Value.ToString))
							Else
								If gLiKeysLesen.Contains(CInt(Zeile.Cells("Nr").Value.ToString)) Then
									gLiKeysLesen.Remove(CInt(Zeile.Cells("Nr").Value.ToString))
								End If
							End If
						End If
					Next Zeile

					Select Case frmMain.objAction
						Case frmMain.objActionEnum.Edit
							retFrm.ObjAction = 2
							retFrm.ObjID = ID
						Case frmMain.objActionEnum.Neu
							retFrm.ObjAction = 1
							retFrm.ObjID = Nothing
					End Select
				Case SelectedTabNames.Unterlagen
					retFrm = New frmUnterlage
					retFrm.OrgRecht = OrgRecht
					Dim db As New DBDaten(NeuDatenBank)
					' Expects the unit to exist; an empty result makes Rows(0) throw into the
					' outer Catch.
					db.HoleDaten("Select * from UOrg where UOrgNr = " & OrgUnit, True)
					If db.Tabelle.Rows(0).Item("UBstNr") IsNot DBNull.Value Then
						' CShort only takes values from -32768 to 32767; a larger UBstNr throws
						' into the outer Catch.
						retFrm.bsId = CShort(db.Tabelle.Rows(0).Item("UBstNr").ToString)
					End If
					Select Case frmMain.objAction
						Case frmMain.objActionEnum.Edit
							retFrm.ObjAction = 2
							retFrm.ObjID = ID

						Case frmMain.objActionEnum.Neu
							retFrm.ObjAction = 1
							retFrm.ObjID = Nothing

					End Select

					' Only a root node in the tree takes the read-only flag from the selected grid
					' row's Zugeordnet text.
					If frmMain.Tree.SelectedNode.Parent Is Nothing Then
						If frmMain.DataGrid.SelectedRows.Item(0).Cells("Zugeordnet").Value.ToString.Contains("nur lesen") Or frmMain.LabSigUnter.Text.Contains("lesen") Then
							retFrm.OrgRecht = 1
						End If
					End If


				Case SelectedTabNames.DokumenteFirma
					' Needs a selected object on frmMain before a document can be added or opened.
					If frmMain.objID = Nothing Then
						MsgBox("Es ist keine Organisationseinheit ausgewählt", MsgBoxStyle.OkOnly, "Dokumente zuordnen")
						GoTo beenden
					End If

					Dim PfadDatei As String = ""


					If frmMain.objAction = frmMain.objActionEnum.Neu Then

						Dim Dialogfeld As OpenFileDialog
						Dialogfeld = frmMain.OFD
						Dialogfeld.Filter = "Alle Dateien *.*|*.*"
						Dialogfeld.Multiselect = False
						Dialogfeld.CheckFileExists = True
						Dialogfeld.Title = "Dokument auswählen"
						' The dialog belongs to frmMain and is reused, so the previous file name
						' is cleared; after a cancel FileName stays empty and the check below
						' exits.
						Dialogfeld.FileName = Nothing

						startFade(frmMain, False)
						Dialogfeld.ShowDialog()
						endFade(frmMain)

						PfadDatei = Dialogfeld.FileName

						If PfadDatei = Nothing Then GoTo beenden

						Dialogfeld = Nothing

						' Dokument zuordnen
						Dim newDoc As New frmDokumente
						With newDoc
							.ObjAction = 1
							.ObjID = Nothing
							.Tabelle = "UOrg"
							' ExtNr takes ID; DatensatzZuordnungAufheben later deletes documents
							' by matching ExtNr against the unit number, so ID must be numeric
							' here or Integer.Parse throws.
							.ExtNr = Integer.Parse(ID)
							.txtDokBez.Text = GetFilename(PfadDatei)
							.txtDokPfad.Text = GetFilepath(PfadDatei) & "\"
							.txtDokRechnerName.Text = Net.Dns.GetHostName
							' Name and extension are stored again as one file name; the path gets
							' a trailing backslash so folder and file name can be joined.
							.txtDokDateiName.Text = GetFilename(PfadDatei) & "." & GetFileExtension(PfadDatei)
							.ctlDreiButtons.HasChanged = True   '23.08.2017
						End With
						retFrm = newDoc
					Else
						gLiKeysLesen.Clear()
						retFrm = New frmDokumente
						For Each Zeile As DataGridViewRow In frmMain.DataGrid.Rows
							If Not liLimitedIds.Contains(CInt(Zeile.Cells("DokNr").Value)) Then
								retFrm.JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(Zeile.Cells("DokNr").Value.ToString), Zeile.Cells("DokDateiName").Value.ToString))
								liLimitedIds.Add(CInt(Zeile.Cells("DokNr").Value.ToString))

								'## Rechte für Planansicht merken
								If Zeile.Cells("Zugeordnet").Value.ToString.Contains("nur lesen") Or frmMain.LabDok.Text.Contains("lesen") Then
									gLiKeysLesen.Add(CInt(Zeile.Cells("DokNr").Value.ToString))
								Else
									If gLiKeysLesen.Contains(CInt(Zeile.Cells("DokNr").Value.ToString)) Then
										gLiKeysLesen.Remove(CInt(Zeile.Cells("DokNr").Value.ToString))
									End If
								End If
							End If
						Next Zeile
					End If

					Select Case frmMain.objAction
						Case frmMain.objActionEnum.Edit
							retFrm.ObjAction = 2
							retFrm.ObjID = ID
						Case frmMain.objActionEnum.Neu
							retFrm.ObjAction = 1
							retFrm.ObjID = Nothing
					End Select

				Case SelectedTabNames.Gefahrstoffe
					' A new substance starts in the master-data form; the quantity form for it
					' follows after that dialog, further below.
					If bNeu Then
						retFrm = New frmGefahrstoffe(OrgUnit)
						retFrm.OrgRecht = OrgRecht
						retFrm.ObjAction = 1
						retFrm.ObjID = Nothing
					Else
						retFrm = New frmGefahrstoffMenge
						retFrm.Orgrecht = OrgRecht
						' Quantities belong to a link row, so a grid row without UOrgUOrgNr has
						' none to show and the method exits.
						If frmMain.DataGrid.SelectedRows.Item(0).Cells("UOrgUOrgNr").Value Is DBNull.Value Then
							MsgBox("Die Gefahrstoffmenge kann nicht angezeigt werden, weil der Gefahrstoff nicht zugeordnet ist", MsgBoxStyle.Information, "Fehler")
							GoTo beenden
						End If
						If frmMain.DataGrid.SelectedRows.Item(0).Cells("UOrgUName").Value.ToString.Contains("nur lesen") Or frmMain.LabGefstoff.Text.Contains("lesen") Then
							retFrm.Orgrecht = 1
						End If
						retFrm.UorgZugeordnet = CInt(frmMain.DataGrid.SelectedRows.Item(0).Cells("UOrgUOrgNr").Value.ToString)
						retFrm.ObjAction = 2
						retFrm.ObjID = ID
					End If

				Case SelectedTabNames.Gefaehrdungsbeurteilung
					' The assessment window is stored in the global GefBUFenster and shown here
					' directly, so the shared ShowDialog below skips this module.
					retFrm = New Gefährdungsbeurteilungen.frmGefährdungsfenster(NeuDatenBank, DATBAUNEU)
					GefBUFenster = retFrm
					GefBUFenster.MassLoe = gGlobalVars.pGefBuMassLoeFrage

					Dim Recht As Int32 = pfcGetFrmRights("frmGefährdungsfenster")
					' A unit listed in gLiOrgLesen forces read-only (1), whatever the form right
					' returned.
					If gLiOrgLesen.Contains(CInt(OrgUnit)) Then Recht = 1
					GefBUFenster.GefBerechtigung = Recht

					' GefBUbelegen's result decides what happens next: 2 cancels opening the
					' window and 1 forces read-only.
					Dim BuAktiv As Int32 = GefBUbelegen(CType(ID, Integer), Recht)
					If BuAktiv = 2 Then GoTo beenden
					If BuAktiv = 1 Then
						GefBUFenster.GefBerechtigung = 1
					End If
					'Aus deutsch korrigiert  18.08.2017
					If frmMain.chkAuflistung.Checked Then
						If frmMain.DataGrid.SelectedRows.Item(0).Cells("Zugeordnet").Value.ToString.Contains("nur lesen") Or frmMain.LabGefBu.Text.Contains("lesen") Then
							GefBUFenster.GefBerechtigung = 1
						End If
					End If
					GefBUFenster.MassSpeichern = gGlobalVars.pGefBuMassSpeichernFrage
					GefBUFenster.MassBearbeiten = gGlobalVars.pGefBuMassBearbeitenFrage

					GefBUFenster.ReportDef = gRepDef
					GefBUFenster.UserDocPath = gUserDocPath
					GefBUFenster.StrMisc = gAppDataPath & gArDataSubdirs(6)
					GefBUFenster.StrLLPfad = gAppDataPath & gArDataSubdirs(1)
					GefBUFenster.Rechtschreib = My.Settings.Rechtschreib

					' The AMS logo is only passed on when the AMS number check succeeds.
					If clsAms.checkAmsNr(clsAms.getAmsNr, True) = True Then
						GefBUFenster.AmsIstScharf = True
						GefBUFenster.AmsLogoDatei = gCnstAmsLogo
					End If

					GefBUFenster.OrgUnit = CInt(OrgUnit)
					GefBUFenster.LiDatenbanken = LIAlleSqlDatenbanken
					Dim Right = pfcGetFrmRights("GefBUAnwenderEditor")
					GefBUFenster.Editorrecht = pfcGetFrmRights("GefBUAnwenderEditor")
					GefBUFenster.EditorLoeFrage = gGlobalVars.GefEditorMassLoeFrage

					Select Case frmMain.objAction
						Case frmMain.objActionEnum.Edit
							GefBUFenster.ObjAction = Gefährdungsbeurteilungen.EditMode.Edit
							GefBUFenster.ObjId = Integer.Parse(ID)
						Case frmMain.objActionEnum.Neu
							GefBUFenster.ObjAction = Gefährdungsbeurteilungen.EditMode.Neu
							' -1 as ObjId marks a new assessment, the same way the SiGePlan cases
							' below use -1.
							GefBUFenster.ObjId = -1
					End Select
					retVal = CType(GefBUFenster, Form).ShowDialog()

				Case SelectedTabNames.SiGePlanAlternative
					retFrm = New frmSigeAlternativeStart
					retFrm.OrgRecht = OrgRecht
					' Read-only when the row's assignment text says so or the tab label contains
					' "lesen".
					If frmMain.DataGrid.SelectedRows.Item(0).Cells("Zugeordnet").Value.ToString.Contains("nur lesen") Or frmMain.LabSigAl.Text.Contains("lesen") Then
						retFrm.OrgRecht = 1
					End If
					Select Case frmMain.objAction
						Case frmMain.objActionEnum.Edit
							retFrm.ObjID = Integer.Parse(ID)
						Case frmMain.objActionEnum.Neu
							retFrm.ObjID = -1
					End Select

				Case SelectedTabNames.SiGePlanClassic
					retFrm = New frmSigePlanStart
					retFrm.OrgRecht = OrgRecht
					If frmMain.DataGrid.SelectedRows.Item(0).Cells("Zugeordnet").Value.ToString.Contains("nur lesen") Or frmMain.LabSigCl.Text.Contains("lesen") Then
						retFrm.OrgRecht = 1
					End If
					Select Case frmMain.objAction
						Case frmMain.objActionEnum.Edit
							retFrm.ObjID = Integer.Parse(ID)
						Case frmMain.objActionEnum.Neu
							retFrm.ObjID = -1
					End Select

				Case SelectedTabNames.SiGePlanDirekt
					retFrm = New frmSigeDirektstart
					retFrm.Orgrecht = OrgRecht
					If frmMain.DataGrid.SelectedRows.Item(0).Cells("Zugeordnet").Value.ToString.Contains("nur lesen") Or frmMain.LabSigCl.Text.Contains("lesen") Then
						retFrm.Orgrecht = 1
					End If
					Select Case frmMain.objAction
						Case frmMain.objActionEnum.Edit
							retFrm.ObjID = Integer.Parse(ID)
						Case frmMain.objActionEnum.Neu
							retFrm.ObjID = -1
					End Select

				Case SelectedTabNames.Schulungen
					retFrm = New frmSchulungen
					' Courses get the right through PrmSt rather than OrgRecht.
					retFrm.PrmSt = OrgRecht
					gLiKeysLesen.Clear()
					Select Case frmMain.objAction
						Case frmMain.objActionEnum.Edit
							retFrm.ObjAction = 2
							retFrm.ObjID = ID

						Case frmMain.objActionEnum.Neu
							retFrm.ObjAction = 1
							retFrm.ObjID = Nothing
					End Select


			End Select
			Try
				' Errors setting this flag are ignored so the dialog still opens.
				frmMain.DetailViewIsActive = True
			Catch ex As Exception
			End Try


			'Sichern, weil, bei Neu -> ist kein objDetailrow vorhanden !

			startFade(frmMain, False)
			' For every module except Gefaehrdungsbeurteilung, retFrm must have been set by the
			' Select above; a module without a case leaves it Nothing, and the cast then fails
			' into the outer Catch.
			If Not Modul = SelectedTabNames.Gefaehrdungsbeurteilung Then
				retVal = CType(retFrm, Form).ShowDialog
			End If

			endFade(frmMain)


			' Second step of creating a substance: after OK in frmGefahrstoffe its new ObjID opens
			' the quantity form for this unit, and that form's result becomes the return value.
			If frmMain.objAction = frmMain.objActionEnum.Neu And Modul = SelectedTabNames.Gefahrstoffe And retVal = Windows.Forms.DialogResult.OK Then
				Dim objID As String = CType(retFrm, frmGefahrstoffe).ObjID
				retFrm = New frmGefahrstoffMenge
				retFrm.ObjAction = 2
				retFrm.UorgZugeordnet = CInt(OrgUnit)
				retFrm.ObjID = objID
				startFade(frmMain, False)
				retVal = CType(retFrm, frmGefahrstoffMenge).ShowDialog
				endFade(frmMain)
			End If
		Catch ex As Exception
			jvErr(ex)
		End Try

beenden:

		Return retVal
	End Function

	''' <summary>
	''' Deletes the master record of the given or current module and refreshes frmMain unless
	''' IgnoreMainForm is set. The result is whatever pfcSqlCmd returned, or False.
	''' </summary>
	Public Function DatensatzLöschen(Optional ByVal thisModul As SelectedTabNames = SelectedTabNames.None, Optional ByVal ObjectID As String = Nothing, Optional ByVal IgnoreMainForm As Boolean = False) As Boolean
		Try
			Dim retVal As Boolean = False
			Dim bLoescheLetzterDatensatz As Boolean = False
			If thisModul = SelectedTabNames.None Then thisModul = Modul
			If ObjectID = Nothing Then
				Dim dgvsel As DataGridViewSelectedRowCollection = frmMain.DataGrid.SelectedRows
				If dgvsel.Count > 0 Then
					' The id is taken from the Tag of the first cell in the first selected row.
					ObjectID = dgvsel(0).Cells(0).Tag.ToString
				Else
					' Return Nothing in a Boolean function returns False.
					Return Nothing
				End If
			Else
				' A caller-supplied id means the record shown in the detail view is being deleted,
				' so the main form's edit state is reset further down.
				bLoescheLetzterDatensatz = True
			End If
			Dim dbDaten = New DBDaten(NeuDatenBank)

			Select Case thisModul
				Case Wegweiser.SelectedTabNames.Mitarbeiter
					Try
						retVal = dbDaten.pfcSqlCmd("Delete from Personal where PersId = " & ObjectID, False)
					Catch ex As Exception
						' A failed person delete only shows the message; retVal stays False and
						' the refresh still runs.
						MsgBox(ex.Message)
					End Try
				Case Wegweiser.SelectedTabNames.Arbeitsmittel
					retVal = dbDaten.pfcSqlCmd("Delete from ArbMittel where AMNr = " & ObjectID, False)
				Case Wegweiser.SelectedTabNames.DokumenteFirma
					retVal = dbDaten.pfcSqlCmd("Delete from Dok where Doknr = " & ObjectID, False)
				Case Wegweiser.SelectedTabNames.Gefaehrdungsbeurteilung
					retVal = dbDaten.pfcSqlCmd("Delete from Gefährdungsbeurteilung where GefBuNr = " & ObjectID, False)
				Case Wegweiser.SelectedTabNames.Gefahrstoffe
					retVal = dbDaten.pfcSqlCmd("Delete from Gefstoff where GSNr = " & ObjectID, False)
				Case Wegweiser.SelectedTabNames.Nachunternehmer
					retVal = dbDaten.pfcSqlCmd("Delete from SubUnternehmer where Nr = " & ObjectID, False)
				Case Wegweiser.SelectedTabNames.Qualifikationen
					retVal = dbDaten.pfcSqlCmd("Delete from Qualifikation where Qualifnr = " & ObjectID, False)
				Case Wegweiser.SelectedTabNames.Schulungen
					retVal = dbDaten.pfcSqlCmd("Delete from Schlung where Schulungnr = " & ObjectID, False)
				' Both SiGePlan types have no delete statement here, so the result stays False.
				Case Wegweiser.SelectedTabNames.SiGePlanAlternative
				Case Wegweiser.SelectedTabNames.SiGePlanClassic
			End Select
			If IgnoreMainForm = False Then
				If bLoescheLetzterDatensatz Then
					frmMain.objAction = frmMain.objActionEnum.None
					frmMain.DetailViewIsActive = False
				End If
				' Der Abschnitt für die Aktualisierung muss in FromUpdate oder an anderer Stelle je nach Modul angepasst werden ()
				frmMain.FormUpdate()
			End If
			Return retVal
		Catch ex As Exception
			' After jvErr the function ends without a Return and gives False.
			Call jvErr(ex)
		End Try
	End Function
	''' <summary>
	''' Prüft hier nicht die Notwendigkeit über Sinn oder Unsinn des Löschens
	''' </summary>
	''' <param name="thisModul">Modul, to load Object from</param>
	''' <param name="ObjectID">Object-Id: (Record-)Id of Object to remove</param>
	''' <param name="OrgEinheit">Optional, use this Orgnr</param>
	Public Function DatensatzZuordnungAufheben(Optional ByVal thisModul As SelectedTabNames = SelectedTabNames.None, Optional ByVal ObjectID As Integer = -1, Optional ByVal IgnoreMainForm As Boolean = False, Optional ByVal OrgEinheit As String = Nothing) As Boolean

		' Removes the link between an object and a unit without deleting the object itself, except
		' for documents, whose Dok row is deleted.
		Dim retVal As Boolean = False
		Dim bLoescheLetzterDatensatz As Boolean = False

		Dim dbDaten = New DBDaten(NeuDatenBank)

		Try
			' "= Nothing" is also true for "", so an empty unit string falls back to the current
			' unit.
			If OrgEinheit = Nothing Then OrgEinheit = OrgUnit.ToString

			If thisModul = SelectedTabNames.None Then thisModul = Modul

			If ObjectID = -1 Then

				If frmMain.DataGrid.SelectedRows.Count > 0 Then
					Dim tmp As Integer
					' A Tag that is not an integer becomes -1. If nothing is selected, ObjectID
					' stays -1 as well and the statements below run with that id.
					If Integer.TryParse(frmMain.DataGrid.SelectedRows(0).Cells(0).Tag.ToString(), tmp) = False Then
						tmp = -1
					End If
					ObjectID = tmp
				End If
			Else
				bLoescheLetzterDatensatz = True
			End If

			Select Case thisModul
				Case Wegweiser.SelectedTabNames.Mitarbeiter, Wegweiser.SelectedTabNames.MitarbeiterEinsatz
					Try
						retVal = dbDaten.pfcSqlCmd("Delete from PersUOrg where PersID=" & ObjectID & " AND UOrgNr=" & OrgEinheit, False)
					Catch ex As Exception
						MsgBox(ex.Message)
					End Try
				Case Wegweiser.SelectedTabNames.Arbeitsmittel
					Try
						retVal = dbDaten.pfcSqlCmd("Delete from AMUOrg where AMNr=" & ObjectID & " AND UOrgNr=" & OrgEinheit, False)
					Catch ex As Exception
						MsgBox(ex.Message)
					End Try

					' Terminzuordnungen löschen (Auch ohne Meldeschleife)
					gTagesTermine.LoescheZuordnung(ObjectID, TerminArt.Arbeitsmittel)

				Case Wegweiser.SelectedTabNames.Nachunternehmer
					Try
						retVal = dbDaten.pfcSqlCmd("Delete from SubUntUOrg where Nr=" & ObjectID & " AND UOrgNr=" & OrgEinheit, False)
					Catch ex As Exception
						MsgBox(ex.Message)
					End Try
				Case Wegweiser.SelectedTabNames.DokumenteFirma
					Try
						retVal = dbDaten.pfcSqlCmd("Delete from Dok where DokNr=" & ObjectID & " AND ExtNr=" & OrgEinheit, False)
					Catch ex As Exception
						MsgBox(ex.Message)
					End Try

				Case Wegweiser.SelectedTabNames.Gefaehrdungsbeurteilung
					Try
						' Assessments, plans and documents store their owner in a column, so
						' unassigning sets that column to Null; the plan and document updates
						' match the id only, not the unit.
						retVal = dbDaten.pfcSqlCmd("Update Gefährdungsbeurteilung set UOrgNr = Null where GefBUNr=" & ObjectID & " AND UOrgNr=" & OrgEinheit, False)
					Catch ex As Exception
						MsgBox(ex.Message)
					End Try
				Case Wegweiser.SelectedTabNames.Gefahrstoffe
					Try
						retVal = dbDaten.pfcSqlCmd("Delete from GSUOrg where GSNr=" & ObjectID & " AND UOrgNr=" & OrgEinheit, False)
					Catch ex As Exception
						MsgBox(ex.Message)
					End Try
				Case Wegweiser.SelectedTabNames.Organisation
				Case Wegweiser.SelectedTabNames.Qualifikationen
					' This exception is caught by the outer Catch and reported by jvErr; the
					' result stays False.
					Throw New Exception("Fehler bei Löschen der Zuordnung mit Qualifikation. Bitten wenden Sie sich an de Acme-Support.")
				Case Wegweiser.SelectedTabNames.Schulungen
					retVal = dbDaten.pfcSqlCmd("Delete from SchulUOrg where SchulungNr=" & ObjectID & " and UOrgNr = " & OrgEinheit, False)

				Case Wegweiser.SelectedTabNames.SiGePlanClassic, Wegweiser.SelectedTabNames.SiGePlanAlternative
					retVal = dbDaten.pfcSqlCmd("Update Sigeplanliste set BstID = Null where SigeplanId=" & ObjectID, False)
				Case Wegweiser.SelectedTabNames.SiGePlanDirekt
					retVal = dbDaten.pfcSqlCmd("Update SgpDkt set BstID = Null where ID=" & ObjectID, False)
				Case Wegweiser.SelectedTabNames.Unterlagen
					retVal = dbDaten.pfcSqlCmd("Update tblUsa set FK_Baustelle = Null where PK_Usa=" & ObjectID, False)

				Case Wegweiser.SelectedTabNames.Unterweisungen
					Try
						retVal = dbDaten.pfcSqlCmd("Delete from UnterwUOrg where UnterweisungsId=" & ObjectID & " AND UOrgNr=" & OrgEinheit, False)
					Catch ex As Exception
						MsgBox(ex.Message)
					End Try
			End Select
			If IgnoreMainForm = False Then
				If bLoescheLetzterDatensatz Then
					frmMain.objAction = frmMain.objActionEnum.None
					frmMain.DetailViewIsActive = False
				End If
				' Der Abschnitt für die Aktualisierung muss in FromUpdate oder an anderer Stelle je nach Modul angepasst werden ()
				frmMain.BuildTable()

			End If

		Catch ex As Exception
			jvErr(ex)
		End Try

		Return retVal
	End Function

	Public Sub MarkCurrObject()

	End Sub
	''' <summary>
	''' Neue Organisationseinheit in der tblUOrg anlegen
	''' </summary>
	''' <param name="UOrgTyp">Typ der Organisationseinheit: 0 ist falsch, kleiner 0 dito, 4=Sparte, 5=Baustelle, 7=Rückbaumaßnahme</param>
	''' <param name="UParentNr">UOrgNr des Parent</param>
	''' <param name="NeuerName">Name der neuen Einheit</param>
	''' <param name="UOrgnr">Wird in Procedure gesetzt</param>
	''' <param name="BstNr">Ist bei Baustelle und RBM notwendig. Kann ist Objekt-Id. Steht nur bei solchen Einheiten in UBstNr</param>
	Public Function NeueOrganisationseinheit(ByVal UOrgTyp As String, ByVal UParentNr As String, ByVal NeuerName As String, ByVal rank As Integer, ByRef UOrgnr As Integer, Optional BstNr As String = Nothing) As Boolean
		' Every early Exit Function below returns False and leaves UOrgnr unchanged.
		Dim retVal As Boolean
		Try
			Dim dbUorg = New DBDaten(NeuDatenBank)
			' For strings, "= Nothing" also matches "", so an empty parent or type counts as
			' missing.
			If UParentNr = Nothing Or UOrgTyp = Nothing Then Exit Function
			If UOrgTyp = "0" Then Exit Function
			' Types "5" and "8" need a BstNr, and only those two types store it in UBstNr.
			If UOrgTyp = "5" And BstNr = Nothing Then Exit Function
			If UOrgTyp = "8" And BstNr = Nothing Then Exit Function 'BuQuelle-Start
			If NeuerName = Nothing Then Exit Function
			dbUorg.HoleDaten("Select * from UOrg where UOrgNr = " & UParentNr, True)
			' The parent must exist, or Rows(0) throws and the Catch returns False with UOrgnr -1.
			' The new level is one below the parent: a parent at UEbenenNr 2 gives a child at 3.
			Dim Parentlevel = CInt(dbUorg.Tabelle.Rows(0).Item("UEbenenNr").ToString)
			Dim row As DataRow = dbUorg.Tabelle.NewRow
			With row
				.Item("UParentNr") = UParentNr
				.Item("UEbenenNr") = CStr(Parentlevel + 1)
				.Item("UName") = NeuerName
				.Item("UTyp") = UOrgTyp
				.Item("UReihenfolge") = rank
				If UOrgTyp = "5" Then
					.Item("UBstNr") = BstNr
				ElseIf UOrgTyp = "8" Then
					.Item("UBstNr") = BstNr 'BuQuelle-Start
				End If
			End With
			dbUorg.Tabelle.Rows.Add(row)
			dbUorg.Speichern()
			' The new key is read from the last row of the table, the row just added, after
			' Speichern.
			UOrgnr = CInt(dbUorg.Tabelle.Rows(dbUorg.Tabelle.Rows.Count - 1).Item("UOrgNr").ToString)
			retVal = True
		Catch ex As Exception
			jvErr(ex)
			UOrgnr = -1
			retVal = False
		End Try
		Return retVal
	End Function


	Public Function GetBaustellenIDperDialog(BaseForm As Windows.Forms.Form, OrgUnitID As String) As String
		Dim Ids() As String
		' Single-select list of Baustellen, so at most one id is expected.
		Dim bstIds = ViewListToSelect(SelectedTabNames.Baustellen, False,,, True, False, Nothing, "")
		' VB's Split turns "" or Nothing into one empty element, so Ids.Count is at least 1 for
		' those inputs and the caller then gets "" rather than Nothing.
		Ids = Split(bstIds, "|")
		If Ids.Count > 0 Then
			Return Ids(0)
		Else
			Return Nothing
		End If
	End Function

	Public Function GetObjektIDperDialog(BaseForm As Windows.Forms.Form, OrgUnitID As String) As String
		Dim Ids() As String
		Dim bstIds = ViewListToSelect(SelectedTabNames.Objekte, False,,, True, False, Nothing, "")
		Ids = Split(bstIds, "|")
		If Ids.Count > 0 Then
			Return Ids(0)
		Else
			Return Nothing
		End If
	End Function
	''' <summary>
	''' Holt eine SubUnternehmer aus der Übersichtsliste-Dialog
	''' </summary>
	''' <param name="BaseForm">Form, die den Search form aktiviert hat</param>
	''' <param name="OrgUnitID">ID der aktuellen OrgUnit</param>
	''' <returns>Zahlenstring, welcher Doccollection-Element-Id aufnimmt.</returns>
	Public Function GetSubUnternehmerIDperDialog(BaseForm As Windows.Forms.Form, OrgUnitID As String) As String
		Dim Ids() As String
		' MultiSel keeps its default True here, so several companies can be picked, but only the
		' first id is returned.
		Dim bstIds = ViewListToSelect(SelectedTabNames.Nachunternehmer, False,,, True)
		Ids = Split(bstIds, "|")
		If Ids.Count > 0 Then
			Return Ids(0)
		Else
			Return Nothing
		End If
	End Function


	''' <summary>
	''' Returns the UTyp of the unit, or -1 when no row matches or UTyp cannot be turned into an
	''' integer, such as a DBNull value.
	''' </summary>
	Public Function GetUOrgNrType(UOrgNr As Integer) As Integer
		Dim db As New DBDaten(NeuDatenBank)
		db.HoleDaten("Select * from UOrg where UOrgNr = " & UOrgNr, True)
		If db.AnzahlZeilen < 1 Then
			Return -1
		Else
			Dim val As Integer
			Try
				val = CInt(db.Tabelle.Rows(0).Item("UTyp"))
			Catch ex As Exception
				val = -1
			End Try
			Return val
		End If


	End Function


	''' <summary>
	''' Moves a tree node under newParentId and sets its level, then calls itself for each child
	''' with this node as parent and level + 1. Example: a node moved to level 2 gets children at 3
	''' and grandchildren at 4. Each call has its own Try, so an error ends only that node's
	''' subtree, without a message.
	''' </summary>
	Sub uorg_ChangeLink(tnAktKnoten As TreeNode, newParentId As Integer, intEigenesLevel As Integer)


		Try
			Dim db = New DBDaten(NeuDatenBank)

			db.HoleDaten("Select * from UOrg where UOrgNr=" & tnAktKnoten.Tag.ToString, True)

			If db.AnzahlZeilen = 1 Then
				db.Tabelle.Rows(0).Item("UParentNr") = newParentId
				db.Tabelle.Rows(0).Item("UEbenenNr") = intEigenesLevel
				db.Speichern()

			End If

			For Each NewNode As TreeNode In tnAktKnoten.Nodes
				' The child's new parent comes from this node's Tag, so every Tag must hold an
				' integer UOrgNr.
				uorg_ChangeLink(NewNode, Integer.Parse(tnAktKnoten.Tag.ToString), intEigenesLevel + 1)
			Next

		Catch ex As Exception
		End Try

	End Sub

End Module
