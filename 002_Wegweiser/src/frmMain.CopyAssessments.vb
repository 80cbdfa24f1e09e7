' Moves or copies records picked in the main form onto the node currently selected in the
' navigation tree. AssignSelectedObjects gets the pending action from GetSelectedAction and splits
' its ObjektID on "°" into record ids. For the active tab it loads each record with
' DBDaten.HoleDaten, rewrites an owner or site column from the node's Tag, saves it with Speichern
' and records id pairs in the two shared DatabaseUpdater lists. The other four methods take a
' "°"-joined id string and create copies through DupliziereGefBU, DatabaseMaintenance or
' clsKopAustausch, then call BuildTable. All five methods pass exceptions to clsJvErr.jvErr
' instead of rethrowing them.
Imports lorreVel

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reassigns the records named in the selected action to the selected tree node, choosing the
    ''' table and the column to write by AppGlobals.ActiveTab. It needs a selected node whose Tag
    ''' holds an integer: CInt is used for the written value, and Int32.Parse(DirectCast(Tag,
    ''' String)) for the recorded source id, which needs Tag to be a String. A tab not listed in the
    ''' second Select Case clears the id lists and changes nothing.
    ''' </summary>
    Private Sub AssignSelectedObjects()
        Try
            Dim objAktion As clAktionsStruktur = Nothing
            ' This single DBDaten object is reused by every loop below. After each HoleDaten the
            ' code treats Tabelle.Rows(0) as the record just fetched, so each Speichern writes the
            ' record that was loaded in the same iteration.
            Dim dbdaten As New lorreVel.DBDaten(AppGlobals.FDB)
            GetSelectedAction(objAktion)
            ' This guard reads objAktion after GetSelectedAction has run, so that call must supply
            ' the action. A null ObjektID ends the method before any check or write.
            If IsNothing(objAktion.ObjektID) Then Return
            Dim clsSicherheitsCheck As lorreVel.DBDaten

            ' The site-bound tabs first check that the node's Tag matches a row in
            ' BG_Teilnehmer_Tab_Baustelle. The message appears only when a row comes back with a
            ' null key. If no row matches, Rows(0) throws and the Catch block reports the error,
            ' so nothing is written either way.
            Select Case AppGlobals.ActiveTab
                Case AppGlobals.SelectedTabNames.SiGePlanClassic, AppGlobals.SelectedTabNames.SiGePlanAlternative, AppGlobals.SelectedTabNames.Unterlagen, AppGlobals.SelectedTabNames.SiGePlanDirekt, AppGlobals.SelectedTabNames.SiGePlanNeu, AppGlobals.SelectedTabNames.Aushang
                    clsSicherheitsCheck = New lorreVel.DBDaten(AppGlobals.FDB)
                    clsSicherheitsCheck.HoleDaten("Select TeilnehmerTabBaustelleID from BG_Teilnehmer_Tab_Baustelle Where TeilnehmerTabBaustelleID = " & NavigationTree.SelectedNode.Tag.ToString, True, False)
                    If clsSicherheitsCheck.Tabelle.Rows(0)("TeilnehmerTabBaustelleID") Is DBNull.Value Then
                        MsgBox("Die Baustelle der Unterlage mus für diesen Vorgang noch hinzugefügt werden!", vbInformation, "Übernehmen Firmenveranwortung")
                        Exit Sub
                    End If
            End Select

            ' Both lists are cleared before any write, so they describe only this call. Entries
            ' are always added in pairs, which means index n of CopiedTargetIds belongs with index
            ' n of CopiedSourceIds.
            DatabaseUpdater.CopiedTargetIds.Clear()
            DatabaseUpdater.CopiedSourceIds.Clear()

            ' For example, "12°15" gives {"12","15"}. Each element is later inserted unquoted into
            ' SQL and passed to Int32.Parse, so every element must be an integer string.
            Dim ids() As String = Split(objAktion.ObjektID, "°")
            ' Each Case follows the same shape: fetch one record, overwrite one column, save,
            ' record the pair. The Cases differ in the table, the key columns and the column
            ' written.
            Select Case AppGlobals.ActiveTab
                Case AppGlobals.SelectedTabNames.Mitarbeiter

                    For i = 0 To ids.Count - 1

                        ' Filtering on AlteEinheit as well as the record id means a record is
                        ' changed only while it still belongs to the old unit. Otherwise the row
                        ' count is not 1, the record is skipped and no pair is recorded.
                        dbdaten.HoleDaten("Select * from BG_Mitarbeiter Where MitarbeiterID = " & objAktion.AlteEinheit & " and BG_Mitarbeiter_ID = " & ids(i), True, False)

                        ' Only an exact single match is rewritten. Speichern still runs after the
                        ' If for zero or several rows, but no column has been changed in those
                        ' cases.
                        If dbdaten.AnzahlZeilen = 1 Then
                            dbdaten.Tabelle.Rows(0)("NUTZER_ROLLENID") = CInt(NavigationTree.SelectedNode.Tag)
                            DatabaseUpdater.CopiedTargetIds.Add(Int32.Parse(ids(i)))
                            ' The source id is always the tree node's Tag, so every pair in one
                            ' call shares the same source.
                            DatabaseUpdater.CopiedSourceIds.Add(Int32.Parse(DirectCast(NavigationTree.SelectedNode.Tag, String)))
                        End If
                        dbdaten.Speichern("", Nothing)
                    Next
                ' Company documents are re-pointed at a customer entry rather than given a role
                ' id, and they add nothing to the CopiedTargetIds or CopiedSourceIds lists.
                Case AppGlobals.SelectedTabNames.DokumenteFirma

                    For i = 0 To ids.Count - 1

                        dbdaten.HoleDaten("Select * from BG_Firmendokumente Where FIRMENDOKID = " & objAktion.AlteEinheit & " and ID = " & ids(i), True, False)

                        If dbdaten.AnzahlZeilen = 1 Then
                            Dim dbQuelldatenFirma As New lorreVel.DBDaten(AppGlobals.FDB)
                            ' Looks up the Kunden row whose Firmen_Nummer equals the node's Tag.
                            ' If there is none, the document is skipped without saving.
                            dbQuelldatenFirma.HoleDaten("Select ID, KundenGruppenID, Firmen_Nummer from Kunden Where Firmen_Nummer = " & CInt(NavigationTree.SelectedNode.Tag), True, False)
                            If dbQuelldatenFirma.AnzahlZeilen > 0 Then
                                ' The customer group decides the link. For groups 5 or 8, TABELLE
                                ' becomes "KUNDEN" with the Kunden.ID. For any other group, it
                                ' becomes "Firma_INFO" with the firm number. For example,
                                ' KundenGruppenID 8 and ID 40 give TABELLE "KUNDEN" and TABELLEID
                                ' 40.
                                Select Case Integer.Parse(dbQuelldatenFirma.Tabelle.Rows(0)("KundenGruppenID").ToString)
                                    Case 5, 8
                                        dbdaten.Tabelle.Rows(0)("TABELLE") = "KUNDEN"
                                        dbdaten.Tabelle.Rows(0)("TABELLEID") = dbQuelldatenFirma.Tabelle.Rows(0)("ID")
                                    Case Else
                                        dbdaten.Tabelle.Rows(0)("TABELLE") = "Firma_INFO"
                                        dbdaten.Tabelle.Rows(0)("TABELLEID") = dbQuelldatenFirma.Tabelle.Rows(0)("Firmen_Nummer")
                                End Select
                                ' Here the save sits inside both Ifs, so only documents that were
                                ' actually re-pointed are written.
                                dbdaten.Speichern("", Nothing)
                            End If
                        End If

                    Next
                Case AppGlobals.SelectedTabNames.Arbeitsmittel
                    For i = 0 To ids.Count - 1

                        dbdaten.HoleDaten("Select * from BG_AM_Tab_Hersteller Where AM_TAB_HERSTELLERID = " & objAktion.AlteEinheit & " and AM_HERSTELLERID = " & ids(i), True, False)

                        If dbdaten.AnzahlZeilen = 1 Then
                            ' Writes the node's id into the manufacturer record's NUTZER_ROLLENID,
                            ' the same column the Mitarbeiter case writes.
                            dbdaten.Tabelle.Rows(0)("NUTZER_ROLLENID") = CInt(NavigationTree.SelectedNode.Tag)
                            DatabaseUpdater.CopiedTargetIds.Add(Int32.Parse(ids(i)))
                            DatabaseUpdater.CopiedSourceIds.Add(Int32.Parse(DirectCast(NavigationTree.SelectedNode.Tag, String)))
                        End If
                        dbdaten.Speichern("", Nothing)
                    Next

                ' This tab writes the node's id to AUS_GEBEN_AN instead of NUTZER_ROLLENID.
                Case AppGlobals.SelectedTabNames.Arbeitsmittel2

                    For i = 0 To ids.Count - 1

                        dbdaten.HoleDaten("Select * from BG_AM_Tab_Hersteller_Dokumente Where AM_DOK_HER_TAB_ID = " & objAktion.AlteEinheit & " and AM_DOK_HER_ID = " & ids(i), True, False)

                        If dbdaten.AnzahlZeilen = 1 Then
                            dbdaten.Tabelle.Rows(0)("AUS_GEBEN_AN") = CInt(NavigationTree.SelectedNode.Tag)
                            DatabaseUpdater.CopiedTargetIds.Add(Int32.Parse(ids(i)))
                            DatabaseUpdater.CopiedSourceIds.Add(Int32.Parse(DirectCast(NavigationTree.SelectedNode.Tag, String)))
                        End If
                        dbdaten.Speichern("", Nothing)
                    Next

                ' Same pattern as Arbeitsmittel2, on the PSA manufacturer document table. The
                ' node's id goes into AUS_GEBEN_AN.
                Case AppGlobals.SelectedTabNames.PSA

                    For i = 0 To ids.Count - 1

                        dbdaten.HoleDaten("Select * from BG_PSA_Tab_Hersteller_Dokumente Where PSA_DOK_HER_TAB_ID = " & objAktion.AlteEinheit & " and PSA_DOK_HER_ID = " & ids(i), True, False)

                        If dbdaten.AnzahlZeilen = 1 Then
                            dbdaten.Tabelle.Rows(0)("AUS_GEBEN_AN") = CInt(NavigationTree.SelectedNode.Tag)
                            DatabaseUpdater.CopiedTargetIds.Add(Int32.Parse(ids(i)))
                            DatabaseUpdater.CopiedSourceIds.Add(Int32.Parse(DirectCast(NavigationTree.SelectedNode.Tag, String)))
                        End If
                        dbdaten.Speichern("", Nothing)
                    Next

                Case AppGlobals.SelectedTabNames.Nachunternehmer

                    For i = 0 To ids.Count - 1
                        ' The record must match both the ArbeitgeberInfoDokID from AlteEinheit and
                        ' the Firma_Dokument_ID from the selection.
                        dbdaten.HoleDaten("Select * from BG_ArbeitgeberInfoDok Where ArbeitgeberInfoDokID = " & objAktion.AlteEinheit & " and Firma_Dokument_ID = " & ids(i), True, False)
                        If dbdaten.AnzahlZeilen = 1 Then
                            dbdaten.Tabelle.Rows(0)("NUTZER_ROLLENID") = CInt(NavigationTree.SelectedNode.Tag)
                            DatabaseUpdater.CopiedTargetIds.Add(Int32.Parse(ids(i)))
                            DatabaseUpdater.CopiedSourceIds.Add(Int32.Parse(DirectCast(NavigationTree.SelectedNode.Tag, String)))
                        End If
                        dbdaten.Speichern("", Nothing)
                    Next
                Case AppGlobals.SelectedTabNames.Gefahrstoff

                    For i = 0 To ids.Count - 1

                        ' Hazardous-substance documents are filtered by AlteEinheit and
                        ' Firmen_Dokument_ID, like the tabs above.
                        dbdaten.HoleDaten("Select * from BG_Gefahrstoff_Dokumente Where GefStoffTabDokID = " & objAktion.AlteEinheit & " and Firmen_Dokument_ID = " & ids(i), True, False)

                        If dbdaten.AnzahlZeilen = 1 Then
                            dbdaten.Tabelle.Rows(0)("NUTZER_ROLLENID") = CInt(NavigationTree.SelectedNode.Tag)
                            DatabaseUpdater.CopiedTargetIds.Add(Int32.Parse(ids(i)))
                            DatabaseUpdater.CopiedSourceIds.Add(Int32.Parse(DirectCast(NavigationTree.SelectedNode.Tag, String)))
                        End If
                        dbdaten.Speichern("", Nothing)
                    Next

                Case AppGlobals.SelectedTabNames.Unfaelle

                    For i = 0 To ids.Count - 1
                        ' From this tab onward, records are fetched by their own id alone, without
                        ' the AlteEinheit filter.
                        dbdaten.HoleDaten("Select * from BG_Teilnehmer_Tab_Unfaelle Where TeilnehmerTabUnfallID = " & ids(i), True, False)
                        If dbdaten.AnzahlZeilen = 1 Then
                            dbdaten.Tabelle.Rows(0)("NUTZER_ROLLENID") = CInt(NavigationTree.SelectedNode.Tag)
                            DatabaseUpdater.CopiedTargetIds.Add(Integer.Parse(ids(i)))
                            DatabaseUpdater.CopiedSourceIds.Add(Integer.Parse(DirectCast(NavigationTree.SelectedNode.Tag, String)))
                        End If

                        dbdaten.Speichern("", Nothing)
                    Next


                Case AppGlobals.SelectedTabNames.Aushang
                    ' Repeats the site lookup from the pre-check. Its single row supplies the key
                    ' written into every selected notice.
                    Dim clsSicherheitsCheck2 As New lorreVel.DBDaten(AppGlobals.FDB)
                    clsSicherheitsCheck2.HoleDaten("Select TeilnehmerTabBaustelleID from BG_Teilnehmer_Tab_Baustelle Where TeilnehmerTabBaustelleID = " & NavigationTree.SelectedNode.Tag.ToString, True, False)

                    For i = 0 To ids.Count - 1
                        dbdaten.HoleDaten("Select * from BG_Unterweisungen_Aushang Where ID = " & ids(i), True, False)
                        If dbdaten.AnzahlZeilen = 1 Then
                            ' The site key is written as a string taken from the lookup row, not
                            ' parsed from the node's Tag.
                            dbdaten.Tabelle.Rows(0)("vpTeilnehmerBaustellenID") = clsSicherheitsCheck2.Tabelle.Rows(0)("TeilnehmerTabBaustelleID").ToString
                            DatabaseUpdater.CopiedTargetIds.Add(Integer.Parse(ids(i)))
                            DatabaseUpdater.CopiedSourceIds.Add(Integer.Parse(DirectCast(NavigationTree.SelectedNode.Tag, String)))
                        End If
                        dbdaten.Speichern("", Nothing)
                    Next

                Case AppGlobals.SelectedTabNames.Schulungen

                    For i = 0 To ids.Count - 1

                        ' Training entries are matched only by TeilnehmerTabSchulungID and receive
                        ' the node's id as NUTZER_ROLLENID.
                        dbdaten.HoleDaten("Select * from BG_Teilnehmer_Tab_Schulung Where TeilnehmerTabSchulungID = " & ids(i), True, False)

                        If dbdaten.AnzahlZeilen = 1 Then
                            dbdaten.Tabelle.Rows(0)("NUTZER_ROLLENID") = CInt(NavigationTree.SelectedNode.Tag)
                            DatabaseUpdater.CopiedTargetIds.Add(Integer.Parse(ids(i)))
                            DatabaseUpdater.CopiedSourceIds.Add(Integer.Parse(DirectCast(NavigationTree.SelectedNode.Tag, String)))
                        End If
                        dbdaten.Speichern("", Nothing)
                    Next

                Case AppGlobals.SelectedTabNames.Unterweisungen

                    For i = 0 To ids.Count - 1

                        ' Instruction entries are read and saved through the
                        ' vvNachunternehmerEinsatz view, keyed by TeilnehmerTabBaustelleID.
                        dbdaten.HoleDaten("Select * from vvNachunternehmerEinsatz Where TeilnehmerTabBaustelleID = " & ids(i), True, False)

                        If dbdaten.AnzahlZeilen = 1 Then
                            dbdaten.Tabelle.Rows(0)("NUTZER_ROLLENID") = CInt(NavigationTree.SelectedNode.Tag)
                            DatabaseUpdater.CopiedTargetIds.Add(Integer.Parse(ids(i)))
                            DatabaseUpdater.CopiedSourceIds.Add(Integer.Parse(DirectCast(NavigationTree.SelectedNode.Tag, String)))
                        End If
                        dbdaten.Speichern("", Nothing)
                    Next

                Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung

                    For i = 0 To ids.Count - 1

                        ' Risk assessment participant rows are matched by their own key, and
                        ' NUTZER_ROLLENID is set to the node.
                        dbdaten.HoleDaten("Select * from BG_Teilnehmer_Tab_Gefaehrdungsbeurteilung Where TeilnehmerTabGefaehrdungsbeurteilungID = " & ids(i), True, False)

                        If dbdaten.AnzahlZeilen = 1 Then
                            dbdaten.Tabelle.Rows(0)("NUTZER_ROLLENID") = CInt(NavigationTree.SelectedNode.Tag)
                            DatabaseUpdater.CopiedTargetIds.Add(Integer.Parse(ids(i)))
                            DatabaseUpdater.CopiedSourceIds.Add(Integer.Parse(DirectCast(NavigationTree.SelectedNode.Tag, String)))
                        End If
                        dbdaten.Speichern("", Nothing)
                    Next

                Case AppGlobals.SelectedTabNames.SiGePlanDirekt

                    ' The site key read here goes into TeilnehmertabID of each selected
                    ' direct-plan question.
                    Dim clsSicherheitsCheck2 As New lorreVel.DBDaten(AppGlobals.FDB)
                    clsSicherheitsCheck2.HoleDaten("Select TeilnehmerTabBaustelleID from BG_Teilnehmer_Tab_Baustelle Where TeilnehmerTabBaustelleID = " & NavigationTree.SelectedNode.Tag.ToString, True, False)

                    For i = 0 To ids.Count - 1

                        dbdaten.HoleDaten("Select * from SiGeplanDirekt_fragen Where GO_FragenSiGeplanID = " & ids(i), True, False)

                        If dbdaten.AnzahlZeilen = 1 Then
                            ' The value comes from the lookup row, so this write needs the
                            ' pre-check to have found a site row.
                            dbdaten.Tabelle.Rows(0)("TeilnehmertabID") = clsSicherheitsCheck2.Tabelle.Rows(0)("TeilnehmerTabBaustelleID").ToString
                            DatabaseUpdater.CopiedTargetIds.Add(Int32.Parse(ids(i)))
                            DatabaseUpdater.CopiedSourceIds.Add(Int32.Parse(DirectCast(NavigationTree.SelectedNode.Tag, String)))
                        End If
                        dbdaten.Speichern("", Nothing)
                    Next

                ' The three plan variants share BG_Fragen and write the site key into
                ' TeilnehmertabID.
                Case AppGlobals.SelectedTabNames.SiGePlanClassic, AppGlobals.SelectedTabNames.SiGePlanAlternative, AppGlobals.SelectedTabNames.SiGePlanNeu
                    Dim clsSicherheitsCheck2 As New lorreVel.DBDaten(AppGlobals.FDB)
                    clsSicherheitsCheck2.HoleDaten("Select TeilnehmerTabBaustelleID from BG_Teilnehmer_Tab_Baustelle Where TeilnehmerTabBaustelleID = " & NavigationTree.SelectedNode.Tag.ToString, True, False)
                    For i = 0 To ids.Count - 1
                        dbdaten.HoleDaten("Select * from BG_Fragen Where ID = " & ids(i), True, False)
                        If dbdaten.AnzahlZeilen = 1 Then
                            dbdaten.Tabelle.Rows(0)("TeilnehmertabID") = clsSicherheitsCheck2.Tabelle.Rows(0)("TeilnehmerTabBaustelleID").ToString
                            DatabaseUpdater.CopiedTargetIds.Add(Int32.Parse(ids(i)))
                            DatabaseUpdater.CopiedSourceIds.Add(Int32.Parse(DirectCast(NavigationTree.SelectedNode.Tag, String)))
                        End If
                        dbdaten.Speichern("", Nothing)
                    Next
                Case AppGlobals.SelectedTabNames.Unterlagen
                    ' The documents tab writes the site key into BG_TN_Baus_ID of
                    ' BG_Fragen_Unterlagen.
                    Dim clsSicherheitsCheck2 As New lorreVel.DBDaten(AppGlobals.FDB)
                    clsSicherheitsCheck2.HoleDaten("Select TeilnehmerTabBaustelleID from BG_Teilnehmer_Tab_Baustelle Where TeilnehmerTabBaustelleID = " & NavigationTree.SelectedNode.Tag.ToString, True, False)
                    For i = 0 To ids.Count - 1
                        dbdaten.HoleDaten("Select * from BG_Fragen_Unterlagen Where ID = " & ids(i), True, False)
                        If dbdaten.AnzahlZeilen = 1 Then
                            dbdaten.Tabelle.Rows(0)("BG_TN_Baus_ID") = clsSicherheitsCheck2.Tabelle.Rows(0)("TeilnehmerTabBaustelleID").ToString
                            DatabaseUpdater.CopiedTargetIds.Add(Int32.Parse(ids(i)))
                            DatabaseUpdater.CopiedSourceIds.Add(Int32.Parse(DirectCast(NavigationTree.SelectedNode.Tag, String)))
                        End If
                        dbdaten.Speichern("", Nothing)
                    Next

            End Select

        Catch ex As Exception
            ' Errors are reported without rethrowing. Records saved before the failure stay saved,
            ' and the id lists keep the pairs added so far.
            clsJvErr.jvErr(ex, True, "", "", False, "Find_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Duplicates each listed risk assessment, gives each copy to the selected node, and sets the
    ''' copy's title from BuildUniqueVersionName. The view is rebuilt once at the end.
    ''' </summary>
    Private Sub DuplicateRiskAssessments(ByVal ids As String)
        Dim neu As Int32
        Try
            ' The Tag is parsed once, before any copy is made, so a non-integer Tag stops the
            ' method before anything is duplicated.
            Dim NachfolgerID As Integer = Integer.Parse(NavigationTree.SelectedNode.Tag.ToString)
            Dim alteids() As String = Split(ids, "°")
            ' UBound returns the last index, so the loop runs once per element. For example, "5°9"
            ' gives al = 1 and k takes the values 0 and 1.
            Dim al As Integer = UBound(alteids)
            For k As Integer = 0 To al
                Dim alteid As Integer = Integer.Parse(alteids(k))
                ' AppGlobals.FDB is passed as both source and target database, so the copy is made
                ' in the same database.
                Gefährdungsbeurteilungen.GefGlobales.DupliziereGefBU(AppGlobals.FDB, alteid, AppGlobals.FDB, neu)

                Dim clsDBs As New DBDaten(AppGlobals.FDB)
                clsDBs.HoleDaten("SELECT * from BG_Gefaehrdungsbeurteilung Where GEF_BEURT_ID = " & neu, True, False)
                clsDBs.Tabelle.Rows(0)("AUS_GEBEN_AN") = NachfolgerID
                ' The title is replaced by the value BuildUniqueVersionName returns for the
                ' current UEBERSCHRIFT, computed with the loaded clsDBs.
                Dim ner As String = DatabaseMaintenance.BuildUniqueVersionName(clsDBs, "UEBERSCHRIFT", clsDBs.Tabelle.Rows(0)("UEBERSCHRIFT").ToString, False, 0, True)
                clsDBs.Tabelle.Rows(0)("UEBERSCHRIFT") = ner
                clsDBs.Speichern("", Nothing)
            Next
            ' BuildTable runs only after every copy succeeds. After an exception, the view is not
            ' rebuilt.
            BuildTable()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "Find_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the Kunden ID for the selected firm number, then passes each listed id and that
    ''' customer id to CopyAssessmentAndLinkDependents. The view is rebuilt at the end.
    ''' </summary>
    Private Sub UpdateLinkedEntries(ByVal ids As String)

        Try
            Me.Cursor = Cursors.WaitCursor
            Dim NachfolgerID As Integer = Integer.Parse(NavigationTree.SelectedNode.Tag.ToString)
            Dim clsFirma As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim clsQuelle As New lorreVel.DBDaten(AppGlobals.FDB)
            ' The node's Tag is read as a Firmen_Nummer, and the matching Kunden.ID becomes the
            ' customer id for every entry.
            Dim blnOK As Boolean = clsQuelle.HoleDaten("Select ID from Kunden Where Firmen_Nummer = " & NachfolgerID.ToString, True, False)
            ' With no matching customer, the method returns silently. The Finally block still
            ' restores the cursor.
            If clsQuelle.AnzahlZeilen = 0 Then Exit Sub
            If clsQuelle.Tabelle.Rows(0)("ID") Is DBNull.Value Then
                MsgBox("Die Firma kann auf Grund fehlender Adress-ID nicht übernommen werden!", vbInformation, "Übernehmen Firmenveranwortung")
                Exit Sub
            End If
            Dim vbi As Integer
            ' An ID value that is not an integer becomes -1, and that -1 is passed on unchanged.
            If Not Integer.TryParse(clsQuelle.Tabelle.Rows(0)("ID").ToString, vbi) Then vbi = -1
            Dim alteids() As String = Split(ids, "°")
            Dim al As Integer = UBound(alteids)
            For k As Integer = 0 To al
                Dim alteid As Integer = Integer.Parse(alteids(k))
                clsFirma.HoleDaten("Select * from vvNachunternehmerEinsatz Where TeilnehmerTabBaustelleID = " & alteid, True, False)
                ' The third argument is always -1 here. Each listed id is handled separately, in
                ' list order.
                DatabaseMaintenance.CopyAssessmentAndLinkDependents(alteid, vbi, -1)
            Next
            BuildTable()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "Find_Click")
        Finally
            ' Finally restores the cursor on every exit, including both early Exit Sub paths.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Copies each listed safety plan with the copy routine that matches its stored plan version.
    ''' Each new site row is then linked to the customer found for the selected firm number.
    ''' </summary>
    Private Sub CopySafetyPlans(ByVal ids As String)
        Try
            Me.Cursor = Cursors.WaitCursor

            Dim NachfolgerID As Integer = Integer.Parse(NavigationTree.SelectedNode.Tag.ToString)
            Dim clsSicheheitsAbteilung As New lorreVel.DBDaten(AppGlobals.FDB)
            ' One clsKopAustausch instance performs every copy in the loop.
            Dim clsKopiBG As New clsKopAustausch
            Dim objFirmenkopf As String = ""
            Dim clsQuelle As New lorreVel.DBDaten(AppGlobals.FDB)
            clsQuelle.HoleDaten("Select ID from Kunden Where Firmen_Nummer = " & NachfolgerID.ToString, True, False)
            If clsQuelle.AnzahlZeilen = 0 Then Exit Sub
            If clsQuelle.Tabelle.Rows(0)("ID") Is DBNull.Value Then
                MsgBox("Die Firma kann auf Grund fehlender Adress-ID nicht übernommen werden!", vbInformation, "Übernehmen Firmenveranwortung")
                Exit Sub
            End If
            Dim NachfolgeTeilnehmerTab As Integer
            Dim vbi As Integer
            If Not Integer.TryParse(clsQuelle.Tabelle.Rows(0)("ID").ToString, vbi) Then vbi = -1
            Dim alteids() As String = Split(ids, "°")
            Dim al As Integer = UBound(alteids)
            For k As Integer = 0 To al
                Dim alteid As Integer = Integer.Parse(alteids(k))
                clsSicheheitsAbteilung.HoleDaten("Select * from UnterweisungenSigeplanModules Where ID = " & alteid, True, False)
                ' The plan's Jahr value is passed to the copy routines as the version string.
                Dim Version As String = clsSicheheitsAbteilung.Tabelle.Rows(0)("Jahr").ToString
                ' Version 0 and version 2 both use KopiereSigeClassic, differing only in the last
                ' argument, 0 or 2. Version 1 first creates a new plan with NeuerSigeAlter, then
                ' copies it in two parts.
                Select Case Integer.Parse(clsSicheheitsAbteilung.Tabelle.Rows(0)("SiGePlanVersion").ToString)
                    Case 0
                        'Classic 
                        clsKopiBG.KopiereSigeClassic(alteid, Version, AppGlobals.FDB, AppGlobals.FDB, False, False, NachfolgeTeilnehmerTab, 0)
                    Case 1
                        'Neu
                        clsKopiBG.NeuerSigeAlter(Version, NachfolgeTeilnehmerTab, objFirmenkopf, False)
                        ' Part two is copied only when part one returns True.
                        If clsKopiBG.SGPAltTeil1KopierenAbbruch(alteid, NachfolgeTeilnehmerTab, AppGlobals.FDB, AppGlobals.FDB, False) Then
                            clsKopiBG.SGPAltTeil2KopierenAbbruch(alteid, NachfolgeTeilnehmerTab, AppGlobals.FDB, AppGlobals.FDB, False)
                        End If
                    Case 2
                        'alternativ
                        clsKopiBG.KopiereSigeClassic(alteid, Version, AppGlobals.FDB, AppGlobals.FDB, False, False, NachfolgeTeilnehmerTab, 2)
                End Select
                ' Reloads the new site row by NachfolgeTeilnehmerTab and stores the customer id in
                ' it. That id may be -1 when Kunden.ID was not an integer.
                clsSicheheitsAbteilung.HoleDaten("Select * from BG_Teilnehmer_Tab_Baustelle Where TeilnehmerTabBaustelleID = " & NachfolgeTeilnehmerTab.ToString, True, False)
                clsSicheheitsAbteilung.Tabelle.Rows(0)("KundenAdresseID") = vbi
                clsSicheheitsAbteilung.Speichern("", Nothing)
            Next
            BuildTable()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "Find_Click")
        End Try
        ' This reset runs after normal completion and after the Catch block.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Copies each listed direct safety plan with KopiereSigeDirekt. It then sets KundenAdresseID
    ''' on the copy, found in vvSigeplanDirekt by NachfolgeTeilnehmerTab, to the customer id of the
    ''' selected firm number.
    ''' </summary>
    Private Sub CopyDirectSafetyPlans(ByVal ids As String)
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim NachfolgerID As Integer = Integer.Parse(NavigationTree.SelectedNode.Tag.ToString)
            Dim clsSicheheitsAbteilung As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim clsKopiBG As New clsKopAustausch
            Dim objFirmenkopf As String = ""
            Dim clsQuelle As New lorreVel.DBDaten(AppGlobals.FDB)
            clsQuelle.HoleDaten("Select ID from Kunden Where Firmen_Nummer = " & NachfolgerID.ToString, True, False)
            If clsQuelle.AnzahlZeilen = 0 Then Exit Sub
            If clsQuelle.Tabelle.Rows(0)("ID") Is DBNull.Value Then
                MsgBox("Die Firma kann auf Grund fehlender Adress-ID nicht übernommen werden!", vbInformation, "Übernehmen Firmenveranwortung")
                Exit Sub
            End If
            Dim NachfolgeTeilnehmerTab As Integer
            Dim vbi As Integer
            If Not Integer.TryParse(clsQuelle.Tabelle.Rows(0)("ID").ToString, vbi) Then vbi = -1
            Dim alteids() As String = Split(ids, "°")
            Dim al As Integer = UBound(alteids)
            For k As Integer = 0 To al
                Dim alteid As Integer = Integer.Parse(alteids(k))
                clsSicheheitsAbteilung.HoleDaten("Select * from vvSigeplanDirekt Where ID = " & alteid, True, False)
                ' SiGePlanVersionS from the source row is passed as the version of the copy.
                Dim Version As String = clsSicheheitsAbteilung.Tabelle.Rows(0)("SiGePlanVersionS").ToString
                clsKopiBG.KopiereSigeDirekt(alteid, Version, AppGlobals.FDB, AppGlobals.FDB, False, False, NachfolgeTeilnehmerTab)
                ' The copy is looked up by ID in the same view as the source, using
                ' NachfolgeTeilnehmerTab as the key.
                clsSicheheitsAbteilung.HoleDaten("Select * from vvSigeplanDirekt Where ID = " & NachfolgeTeilnehmerTab.ToString, True, False)
                clsSicheheitsAbteilung.Tabelle.Rows(0)("KundenAdresseID") = vbi
                clsSicheheitsAbteilung.Speichern("", Nothing)
            Next
            BuildTable()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "Find_Click")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

End Class
