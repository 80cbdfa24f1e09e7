Imports lorreVel
Partial Public Class frmGefährdungsfenster
    Inherits System.Windows.Forms.Form

    Private _isTreeUpdatePending As Boolean
    Private _hasPendingMeasureUpdate As Boolean
    Private _hasPendingRiskUpdate As Boolean
    Private _savedHeaderText As String

    Private Function SaveMeasuresForSelection() As Boolean
        Try

            If _accessLevel < 2 OrElse Not _clickedOnMarker And
                    Not _isEditing And Not chkMassnahmeinBearbeitung.Checked Then Return False

            'Jetzt ausfüllen:

            Dim sText As String = ""
            Dim dbU As New DBDaten(GefVerbindung)
            Dim bAusgewählt As Boolean = False
            If liSelKnoten.Count = 0 Then
                If HazardTree.SelectedNode IsNot Nothing Then
                    liSelKnoten.Add(HazardTree.SelectedNode)
                    bAusgewählt = True
                End If
            End If
            For Each dieZeile As TreeNode In liSelKnoten

                If dieZeile.Level = 5 Then
                    If CType(dieZeile.Tag, ClKnotenInhalt).uSp = 1 And _highlightSelection Then
                        dieZeile.ImageKey = GefZeilen(27).ZName
                        dieZeile.SelectedImageKey = GefZeilen(27).ZName

                    Else
                        dieZeile.ImageKey = GefZeilen(19).ZName
                        dieZeile.SelectedImageKey = GefZeilen(19).ZName

                    End If


                    CType(dieZeile.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.ausgefüllteMaßnahme

                    ' Jetzt die enthaltenen Maßnahmen hochladen

                    Dim derGefährdungsknoten As TreeNode = dieZeile
                    Dim derRealisierungsknoten As TreeNode = dieZeile
                    Dim nummerDerGebzufSQLatz As Integer = -1
                    Dim GebzufTabZ As DataRow = Nothing
                    While CType(derGefährdungsknoten.Tag, ClKnotenInhalt).TypNr > ZeilenTyp.Gefährdung
                        derGefährdungsknoten = derGefährdungsknoten.Parent
                    End While
                    While CType(derRealisierungsknoten.Tag, ClKnotenInhalt).TypNr > ZeilenTyp.Realisierung
                        derRealisierungsknoten = derRealisierungsknoten.Parent
                    End While

                    nummerDerGebzufSQLatz = CInt(derRealisierungsknoten.Name)
                    Dim cmdText As String = "SELECT * FROM tFirmaGebzuf " &
                                    "WHERE gWertNr = " & CStr(CType(dieZeile.Tag, ClKnotenInhalt).StammNr) &
                                    " AND gebzufNr = " & CStr(nummerDerGebzufSQLatz)
                    dbU.HoleDaten(cmdText, True, False)
                    If dbU.AnzahlZeilen = 0 Then
                        'Der Datensatz ist noch nicht in der Tabelle tFirmaGebzuf
                        GebzufTabZ = dbU.Tabelle.NewRow()
                        GebzufTabZ("gwertNr") = CType(dieZeile.Tag, ClKnotenInhalt).StammNr
                        GebzufTabZ("gebzufNr") = nummerDerGebzufSQLatz
                        GebzufTabZ("gebzufSoderA") = CType(dieZeile.Tag, ClKnotenInhalt).SoderA
                        dbU.Tabelle.Rows.Add(GebzufTabZ)

                        If datRealisierung.Datum.Text.Length < 3 Then
                            dbU.Tabelle.Rows(0).Item("realisierungssoll_datum") = DBNull.Value
                        Else
                            dbU.Tabelle.Rows(0).Item("realisierungssoll_datum") = datRealisierung.Datum.Text
                        End If
                        dbU.Tabelle.Rows(0).Item("massnahme") = txtKommentar.Text

                        If Not _firstFieldCodes.Keys.Contains(EmployeeComboBox.Text) Then
                            dbU.Tabelle.Rows(0).Item("baustein") = DBNull.Value
                            dbU.Tabelle.Rows(0).Item("realisierungssoll") = EmployeeComboBox.Text

                        Else
                            dbU.Tabelle.Rows(0).Item("baustein") = _firstFieldCodes(EmployeeComboBox.Text)
                            dbU.Tabelle.Rows(0).Item("realisierungssoll") = EmployeeComboBox.Text
                        End If
                        If Not _codeIndex.Keys.Contains(SubcontractorComboBox.Text) Then
                            dbU.Tabelle.Rows(0).Item("resultat") = DBNull.Value
                            dbU.Tabelle.Rows(0).Item("realisierungist") = SubcontractorComboBox.Text
                        Else
                            dbU.Tabelle.Rows(0).Item("resultat") = _codeIndex(SubcontractorComboBox.Text)
                            dbU.Tabelle.Rows(0).Item("realisierungist") = SubcontractorComboBox.Text
                        End If
                        dbU.Tabelle.Rows(0).Item("gwertnr_organisation") = CType(dieZeile.Parent.Tag, ClKnotenInhalt).StammNr
                        dbU.Tabelle.Rows(0).Item("realisierungssoll_text") = cbRegelmäßigkeit.Text

                        dbU.Tabelle.Rows(0).Item("gwertnr_maßnahme") = CType(derGefährdungsknoten.Tag, ClKnotenInhalt).StammNr
                        dbU.Tabelle.Rows(0).Item("erledigt") = True
                        dbU.Tabelle.Rows(0).Item("erledigt_datum") = False
                        If chkUnterw.Checked Then
                            dbU.Tabelle.Rows(0).Item("zuStraf") = True
                        Else
                            dbU.Tabelle.Rows(0).Item("zuStraf") = False
                        End If
                        If chkBetriebsa.Checked Then
                            dbU.Tabelle.Rows(0).Item("xUnfallort") = True
                        Else
                            dbU.Tabelle.Rows(0).Item("xUnfallort") = False
                        End If


                        dbU.Speichern("", Nothing)
                        If _hasPendingMeasureUpdate Or _hasPendingRiskUpdate Then LoadMeasureFromDatabase(CType(dieZeile.Tag, ClKnotenInhalt).StammNr, nummerDerGebzufSQLatz, dieZeile, True)

                    Else
                        If _hasPendingMeasureUpdate Then
                            LoadMeasureFromDatabase(CType(dieZeile.Tag, ClKnotenInhalt).StammNr, nummerDerGebzufSQLatz, dieZeile, False)
                        End If

                        Dim HilfsString As String = "UPDATE tFirmaGebzuf SET "
                        Dim alt As String = EmployeeComboBox.Text.Replace(StringTable.aya(14525), StringTable.aya(14515))
                        If bMehrfach And alt = "" And HelpTooltip.GetToolTip(EmployeeComboBox) <> "nicht übernehmen" Then
                        Else

                            If Not _firstFieldCodes.Keys.Contains(EmployeeComboBox.Text) Then
                                HilfsString &= "realisierungssoll = '" & alt & "', "
                                HilfsString &= "baustein = Null, "
                            Else
                                HilfsString &= "realisierungssoll = '" & alt & "', "
                                HilfsString &= "baustein = " & CStr(_firstFieldCodes(EmployeeComboBox.Text)) & ", "
                            End If
                        End If

                        alt = SubcontractorComboBox.Text.Replace(StringTable.aya(14525), StringTable.aya(14515))
                        If bMehrfach And alt = "" And HelpTooltip.GetToolTip(SubcontractorComboBox) <> "nicht übernehmen" Then
                        Else

                            If Not _codeIndex.Keys.Contains(SubcontractorComboBox.Text) Then
                                HilfsString &= "realisierungist = '" & alt & "', "
                                HilfsString &= "resultat = Null, "
                            Else
                                HilfsString &= "realisierungist = '" & alt & "', "
                                HilfsString &= "resultat = " & CStr(_codeIndex(SubcontractorComboBox.Text)) & ", "
                            End If
                        End If
                        If Not bMehrfach Then
                            If datRealisierung.Datum.Text <> _measureValues.Realisierungssoll Then
                                If datRealisierung.Datum.Text.Length < 3 Then
                                    'altes sdatum kann so weit in die Zukunft gewesen sein, dass es nicht dargestellt werden kann oder ungültig ist und deshalb nicht ins Feld rein passt
                                    HilfsString &= "realisierungssoll_datum = Null, "
                                Else
                                    HilfsString &= "realisierungssoll_datum = '" & datRealisierung.Datum.Text.Replace("'", "''") & "', "
                                End If
                            End If
                        Else
                            If datRealisierung.Datum.Text.Length < 3 Then
                                'Wie vorstehend
                                If _measureValues.Realisierungssoll_Tool = "" Then
                                    HilfsString &= "realisierungssoll_datum = Null, "
                                End If
                            Else
                                HilfsString &= "realisierungssoll_datum = '" & datRealisierung.Datum.Text.Replace("'", "''") & "', "
                            End If
                        End If

                        alt = cbRegelmäßigkeit.Text.Replace(StringTable.aya(14525), StringTable.aya(14515))
                        If bMehrfach And alt = "" And HelpTooltip.GetToolTip(cbRegelmäßigkeit) <> "nicht übernehmen" Then
                        Else

                            HilfsString = HilfsString & "realisierungssoll_text = '" & alt & "', "
                        End If

                        alt = txtKommentar.Text.Replace("'", "''").Replace("\n", StringTable.aya(14515))
                        If bMehrfach And alt = "" And HelpTooltip.GetToolTip(txtKommentar) <> "nicht übernehmen" Then
                        Else
                            HilfsString = HilfsString & "massnahme = '" & alt & "', "
                        End If

                        If bMehrfach And chkUnterw.Checked = False And HelpTooltip.GetToolTip(chkUnterw).Contains("ack") Then

                        Else
                            If chkUnterw.Checked Then
                                HilfsString &= "zuStraf = -1, "
                            Else
                                HilfsString &= "zuStraf = 0, "
                            End If
                        End If


                        If bMehrfach And chkBetriebsa.Checked = False And HelpTooltip.GetToolTip(chkBetriebsa).Contains("ack") Then

                        Else
                            If chkBetriebsa.Checked Then
                                HilfsString &= "xUnfallort = -1, "
                            Else
                                HilfsString &= "xUnfallort = 0, "
                            End If
                        End If

                        HilfsString &= "gwertnr_organisation = " & CType(
                             dieZeile.Parent.Tag, ClKnotenInhalt).StammNr & ", " 'Verhindert self join
                        HilfsString &= "gwertNr_maßnahme = " & CType(derGefährdungsknoten.Tag, ClKnotenInhalt).StammNr & StringTable.aya(6520)
                        HilfsString &= " WHERE gWertNr = " & CStr(CType(dieZeile.Tag, ClKnotenInhalt).StammNr) &
                            " AND gebzufNr = " & CStr(nummerDerGebzufSQLatz)
                        dbU.pfcSqlCmd(HilfsString, False)


                    End If

                    ' jetzt vielleicht ein vormals leeres Risiko aufzeichnen

                    Dim hilfsknoten As TreeNode
                    hilfsknoten = dieZeile
                    While CType(hilfsknoten.Tag, ClKnotenInhalt).TypNr >= ZeilenTyp.Risiko
                        hilfsknoten = hilfsknoten.Parent
                    End While
                    Dim dbR As New DBDaten(GefVerbindung)
                    dbR.HoleDaten("select * from tFirmaRisikobewertung " &
                                  "Where gebzufnr = " & CStr(nummerDerGebzufSQLatz) & " And " &
                                  "gwertnr = " & CStr(CType(hilfsknoten.Tag, ClKnotenInhalt).StammNr), True, False)
                    If dbR.AnzahlZeilen = 0 Then
                        Dim dasRisiko As Risiko = Risiko.KeineAngabe
                        If gRisikoBewerten Then
                            Dim dialog As New RisikoFenster
                            If dialog.ShowDialog = DialogResult.OK Then
                                dasRisiko = dialog.Risiko
                                SaveRiskAssessment(CType(hilfsknoten.Tag, ClKnotenInhalt).StammNr, dasRisiko, CType(hilfsknoten.Tag, ClKnotenInhalt).SoderA, True, nummerDerGebzufSQLatz)
                            Else
                                dasRisiko = Risiko.KeineAngabe
                                SaveRiskAssessment(CType(hilfsknoten.Tag, ClKnotenInhalt).StammNr, Risiko.KeineAngabe, CType(hilfsknoten.Tag, ClKnotenInhalt).SoderA, True, nummerDerGebzufSQLatz)
                            End If ' Ende Kästchen angekreuzt?

                        Else
                            dasRisiko = Risiko.KeineAngabe
                            SaveRiskAssessment(CType(hilfsknoten.Tag, ClKnotenInhalt).StammNr, Risiko.KeineAngabe, CType(hilfsknoten.Tag, ClKnotenInhalt).SoderA, True, nummerDerGebzufSQLatz)
                        End If 'Ende gRisikoBewerten
                        Select Case dasRisiko
                            Case Risiko.KeineAngabe
                                CType(hilfsknoten.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.GefährdungNochNichtBewertet
                                hilfsknoten.ImageKey = GefZeilen(11).ZName
                                hilfsknoten.SelectedImageKey = GefZeilen(11).ZName
                            Case Risiko.Gering
                                CType(hilfsknoten.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.GefährdungGering
                                hilfsknoten.ImageKey = GefZeilen(10).ZName
                                hilfsknoten.SelectedImageKey = GefZeilen(10).ZName
                            Case Risiko.Mittel
                                CType(hilfsknoten.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.GefährdungMittel
                                hilfsknoten.ImageKey = GefZeilen(9).ZName
                                hilfsknoten.SelectedImageKey = GefZeilen(9).ZName
                            Case Risiko.Hoch
                                CType(hilfsknoten.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.GefährdungGroß
                                hilfsknoten.ImageKey = GefZeilen(8).ZName
                                hilfsknoten.SelectedImageKey = GefZeilen(8).ZName
                        End Select

                    Else
                        'es steht schon was drin. Die Risikohöhe muss nicht gesetzt werden
                    End If '(Datensatz vorhanden?)

                    If Not String.Equals(sText, dieZeile.Text) Then
                        'Symbol in der Gefährdungszeile aktualisieren:
                        RefreshNodeIcons(dieZeile, False)
                        sText = dieZeile.Text
                    End If

                End If

            Next 'dieZeile

            _hasPendingMeasureUpdate = False
            SetzeLetzteÄnderung(Now.Date, GefVerbindung)
            chkMassnahmeinBearbeitung.Checked = False
            _isTreeUpdatePending = False
            If bAusgewählt Then
                liSelKnoten.Clear()
                bAusgewählt = False
            End If
            If Debugger.IsAttached Then
                tbxUpdate.Visible = True
                tupdate.Start()
            End If
            Return True

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
            Return False
        End Try
    End Function

    Private Sub CommitSelectedNodes()
        Dim letzterKnoten As TreeNode = Nothing
        If liSelKnoten.Count > 0 Then
            letzterKnoten = liSelKnoten(liSelKnoten.Count - 1)
        End If
        SaveMeasuresForSelection()
        bMehrfach = False
        liSelKnoten.Clear()
        If letzterKnoten IsNot Nothing Then
            liSelKnoten.Add(letzterKnoten)
        End If
    End Sub

#Region "Eine Gefährdung anlegen"

    Private Sub EnterMultiSelectMode()
        If bMehrfach Then Exit Sub
        Try


            bMehrfach = True
            controlsZuMassnahmenLeeren(False)


            _changedNodeTexts.Clear()
            MeasureGroup.Text = StringTable.aya(49233)
            MeasureGroup.Enabled = False
            RegulationsLabel.Visible = False
            btnListeTextbausteine.Visible = False
            BuildingBlocksLabel.Visible = False
            btnListeErgebnisse.Visible = False
            btnDatumListe.Enabled = False
            chkRisiko.Enabled = False
            btnAuswahl.Enabled = False
            pnlAntwortauswahl.Visible = True

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub
#End Region

    Private Sub OnMultiSelectPanelClick(sender As Object, e As EventArgs) Handles MeasureGroup.Enter
        If bMehrfach Then EnableMultiEditMode()

    End Sub

    Private Sub UpdateMultiButtonTooltips(sender As Object, e As EventArgs)
        If bMehrfach Then

            If chkMassnahmeinBearbeitung.Checked Then
                btnMassnahmeBearbeitung.Text = "Bearbeitung beenden"
                HelpTooltip.SetToolTip(btnMassnahmeBearbeitung, "in Bearbeitung beenden")
                HelpTooltip.SetToolTip(btnMassnahmeReset, "Eingabe zurücksetzen")
            Else
                btnMassnahmeBearbeitung.Text = "Bearb. fortsetzen"
                HelpTooltip.SetToolTip(btnMassnahmeBearbeitung, "Bearbeitung fortsetzen")
                HelpTooltip.SetToolTip(btnMassnahmeReset, "Eingabe zurücksetzen")
            End If
        End If
    End Sub


    Private Sub OnDeleteMeasuresClicked(sender As Object, e As EventArgs) Handles MeasureGroup.Leave
        If bMehrfach Then
            If chkMassnahmeinBearbeitung.Checked Then
                If MsgBox("Wollen Sie die Bearbeitung dieser Maßnahme wirklich aufgeben? Alle in den Feldern stehenden Eingaben werden gelöscht.", MsgBoxStyle.OkCancel, "ack") = MsgBoxResult.Ok Then
                    CommitSelectedNodes()
                End If
            End If
            RestoreTreeSelection()
        Else
            CommitSelectedNodes()
        End If
    End Sub

    Private Sub OnEditModeClicked(sender As Object, e As EventArgs)
        If _isEditing Then
            If chkMassnahmeinBearbeitung.Checked Then
                CommitSelectedNodes()
                RestoreTreeSelection()
            Else
                RestoreTreeSelection()

            End If
        Else
            MsgBox("Eingabe zurücksetzen geht nur bei Mehrfacheingabe.")
        End If
    End Sub


    Private Sub OnCancelClicked(sender As Object, e As EventArgs)
        RestoreTreeSelection()
    End Sub

    Private Function EnableMultiEditMode() As Boolean
        Dim sMeldung As String = Nothing
        Try
            Dim werte As New Massnahmenwerte
            _isEditing = True
            MeasureGroup.Enabled = True
            ReadMultipleFlag()
            controlsZuMassnahmenLeeren(False)
            GemeinsameMaßnahmenLesen()
            If liSelKnoten.Count <= 1 Then
                RestoreTreeSelection()
                Return False
            End If
            If _changedNodeTexts.Count > 0 Then
                sMeldung = StringTable.aya(50133)
            End If
            _savedHeaderText = lblÜberschrift.Text
            sMeldung &= StringTable.aya(49788)
            If MsgBox(sMeldung, MsgBoxStyle.OkCancel, StringTable.aya(49878)) <> MsgBoxResult.Ok Then
                RestoreTreeSelection()
                Return False
            End If
            lblÜberschrift.Text = StringTable.aya(49917)
            Massnahmeanzeigen()
            Return True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Function

    Private Sub SuppressEnterKeyPress(sender As Object, e As KeyPressEventArgs) Handles HazardTree.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
        End If
    End Sub

    Private Sub RestoreTreeSelection()
        bMehrfach = False
        _isEditing = False
        HazardTree.Enabled = True
        If liSelKnoten.Count > 0 Then
            HazardTree.SelectedNode = liSelKnoten.Last
        End If

        liSelKnoten.Clear()
        HazardTree.Select()
        If HazardTree.SelectedNode.Level = 5 Then
            liSelKnoten.Add(HazardTree.SelectedNode)

            controlsZuMassnahmenLeeren(False)
            GemeinsameMaßnahmenLesen()
            Massnahmeanzeigen()
            MeasureGroup.Enabled = True
        Else

            ' Alle Felder im PAnel zurücksetzen

            MeasureGroup.Enabled = False
            chkUnterw.Enabled = False
            chkUnterw.Checked = False
            chkBetriebsa.Enabled = False
            chkBetriebsa.Checked = False
        End If
        HazardTree.Refresh()
        MeasureGroup.Text = "Bearb. beenden"
        pnlAntwortauswahl.Visible = False
        btnDatumListe.Enabled = True
        chkRisiko.Enabled = True
        btnAuswahl.Enabled = True
        RegulationsLabel.Visible = True
        btnListeTextbausteine.Visible = True
        BuildingBlocksLabel.Visible = True
        btnListeErgebnisse.Visible = True
        btnMehrfach.Enabled = True
        ReadMultipleFlag()
        lblÜberschrift.Text = _savedHeaderText
    End Sub

    Private Sub OnFirstFieldKeyDown(sender As Object, e As KeyEventArgs) Handles EmployeeComboBox.KeyUp
        If bMehrfach Then
            If e.KeyCode = Keys.Delete And HelpTooltip.GetToolTip(EmployeeComboBox) <> "nicht übernehmen" Then
                If MsgBox("Wollen Sie den Eingabeinhalt löschen? Er wird in der Datenbank ungültig und auch komplett aus einer evtl. späteren Exportdatei gelöscht.",
                      MsgBoxStyle.OkCancel, "Achtung") <> MsgBoxResult.Ok Then Exit Sub
                HelpTooltip.SetToolTip(EmployeeComboBox, "nicht übernehmen")
                chkMassnahmeinBearbeitung.Checked = True
            End If
        End If
    End Sub

    Private Sub OnSecondFieldKeyDown(sender As Object, e As KeyEventArgs)
        If bMehrfach Then
            If e.KeyCode = Keys.Delete And HelpTooltip.GetToolTip(SubcontractorComboBox) <> "nicht übernehmen" Then
                If MsgBox(StringTable.aya(64967),
                      MsgBoxStyle.OkCancel, "Achtung") <> MsgBoxResult.Ok Then Exit Sub
                HelpTooltip.SetToolTip(SubcontractorComboBox, "nicht übernehmen")
                chkMassnahmeinBearbeitung.Checked = True
            End If
        End If
    End Sub

    Private Sub OnToolTargetKeyDown(sender As Object, e As KeyEventArgs)
        If bMehrfach Then
            If e.KeyCode = Keys.Delete And _measureValues.Realisierungssoll_Tool <> "" Then
                If MsgBox("Wollen Sie das Feld 'Realisierungssoll-Datum'  leeren?" _
                               , MsgBoxStyle.OkCancel, "Achtung") = MsgBoxResult.Ok Then
                    datRealisierung.Tooltiptext = "nicht übernehmen"

                    _measureValues.Realisierungssoll_Tool = ""
                    chkMassnahmeinBearbeitung.Checked = True
                End If
            End If
        End If
    End Sub

    Private Sub OnRegularityKeyDown(sender As Object, e As KeyEventArgs) Handles cbRegelmäßigkeit.KeyUp
        If bMehrfach Then
            If e.KeyCode = Keys.Delete And HelpTooltip.GetToolTip(cbRegelmäßigkeit) <> "nicht übernehmen" Then
                If MsgBox("Wollen Sie den Eingabeinhalt löschen?" _
                               , MsgBoxStyle.OkCancel, "Achtung") <> MsgBoxResult.Ok Then Exit Sub
                HelpTooltip.SetToolTip(cbRegelmäßigkeit, "nicht übernehmen")
                chkMassnahmeinBearbeitung.Checked = True
            End If
        End If
    End Sub

    Private Sub OnNoteTextKeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.A And e.Control = True Then
            txtKommentar.SelectAll()
        End If
        If e.KeyCode = Keys.X And e.Control = True Then
            If txtKommentar.SelectedText <> "" Then
                My.Computer.Clipboard.SetText(txtKommentar.SelectedText)
                txtKommentar.Text = txtKommentar.Text.Replace(txtKommentar.SelectedText, "")
            End If
        End If
        If e.KeyCode = Keys.V And e.Control = True Then
            Dim CB As String
            CB = My.Computer.Clipboard.GetText
            If CB <> "" Then
                txtKommentar.Paste(CB)

            End If
        End If
        If e.KeyCode = Keys.C And e.Control = True Then
            If txtKommentar.SelectedText <> "" Then
                My.Computer.Clipboard.SetText(txtKommentar.SelectedText)
            End If
        End If

        If bMehrfach Then
            If e.KeyCode = Keys.Delete And HelpTooltip.GetToolTip(txtKommentar) <> "nicht übernehmen" Then
                If MsgBox("Wollen Sie den Eingabeinhalt löschen?" _
                               , MsgBoxStyle.OkCancel, "Achtung") <> MsgBoxResult.Ok Then Exit Sub
                HelpTooltip.SetToolTip(txtKommentar, "nicht übernehmen")
                chkMassnahmeinBearbeitung.Checked = True
            End If
        End If
    End Sub



End Class
