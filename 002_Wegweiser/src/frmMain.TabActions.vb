' Handles a double-click on dgvMain or a click on btnNew by choosing an action that depends on the
' active tab. For most tabs it shows a modal frmAuswahl dialog with tab-specific texts, and its
' iAuswahl result either opens the selected item or starts a copy-or-move run. Other tabs open the
' item directly, and Betriebsanweisung only shows a message. A copy-or-move run asks a selection
' dialog for target ids and then processes every target id against every tree node in LISelKnoten
' through DBDaten. Most branches record each pair in CopiedTargetIds and CopiedSourceIds, and
' BuildTable follows the run. Most paths end with ReleaseSelectionForm and FinishCopyAction, but
' the Exit Sub paths skip FinishCopyAction.
Imports C1.Win.C1FlexGrid
Imports lorreVel
Imports lorreVel.cAutoRec
Imports lorreVel.finp
Imports lorreVel.LogInOut
Imports lorreVel.Outlook
Imports lorreVel.Toolbox
Imports lorreVel.uiEnhancements

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both the grid double-click and the new button arrive here, so they share one decision path
    ''' keyed only on ActiveTab, not on the sender or event arguments.
    ''' </summary>
    Private Sub ProcessSelectedTabAction(ByVal e As System.Object, ByVal g As System.EventArgs) Handles dgvMain.DoubleClick, btnNew.Click
        ' hdc holds the id of the most recent target record during a copy run and is shared by
        ' every branch below. It starts at 0, and the SiGePlanNeu branch treats 0 after a copy
        ' call as an abort signal.
        Dim hdc As Integer

        ' For this tab the method ends after the message, and FinishCopyAction is not called,
        ' because that call sits inside the Else part.
        If ActiveTab = SelectedTabNames.Betriebsanweisung Then
            MsgBox(LookupString(305132))
        Else
            ' The value -1 marks "no parent found". It is replaced only in the first inner Select
            ' and is checked right after it.
            Dim o As Integer = -1
            ' Each selected target id is stored here as an Integer, taken by implicit conversion
            ' from the string parts of the selection result. A part that is not a whole number
            ' makes that conversion throw.
            Dim dgv As Integer

            Dim k As Integer

            ' A tab that is not listed in the first Case, such as Vorank, goes to Case Else and
            ' opens the selected item without any dialog.
            Select Case ActiveTab
                Case SelectedTabNames.Mitarbeiter, SelectedTabNames.Arbeitsmittel, SelectedTabNames.Gefahrstoff, SelectedTabNames.Schulungen, SelectedTabNames.Unterweisungen,
                     SelectedTabNames.Gefaehrdungsbeurteilung, SelectedTabNames.SiGePlanClassic, SelectedTabNames.SiGePlanAlternative, SelectedTabNames.Nachunternehmer,
                     SelectedTabNames.Unterlagen, SelectedTabNames.PSA, SelectedTabNames.SiGePlanDirekt, SelectedTabNames.Unfaelle, SelectedTabNames.SiGePlanNeu,
                     SelectedTabNames.Aushang, SelectedTabNames.Arbeitsmittel2

                    ' These tabs attach records under the parent of the current user level, while
                    ' the others use the level itself. The result becomes the first o, which feeds
                    ' GetNodeStatus before the copy loops.
                    Select Case ActiveTab
                        Case SelectedTabNames.SiGePlanDirekt, SelectedTabNames.SiGePlanNeu, SelectedTabNames.Vorank, SelectedTabNames.Aushang,
                             SelectedTabNames.SiGePlanClassic, SelectedTabNames.SiGePlanAlternative, SelectedTabNames.Unterlagen
                            o = GetParentId(CurrentUserLevel)
                        Case Else
                            o = CurrentUserLevel
                    End Select

                    ' Exit Select leaves the outer Select Case, so after the message control still
                    ' reaches FinishCopyAction. No frmAuswahl has been created yet, so nothing
                    ' needs releasing.
                    If o < 0 Then
                        MsgBox(LookupString(304371), MsgBoxStyle.Information, LookupString(29299))
                        Exit Select
                    End If

                    ' The dialog is configured in three passes: the caption and btn2 text per tab,
                    ' the shared button images, and then the tooltip strings and label per tab. A
                    ' tab missing from a pass keeps the form's default for that part.
                    Dim objAuswahl As New frmAuswahl
                    objAuswahl.strHelp = LookupString(286277)
                    Select Case ActiveTab
                        Case SelectedTabNames.SiGePlanDirekt
                            objAuswahl.Text = LookupString(304337)
                            objAuswahl.btn2.Text = LookupString(13757)
                        Case SelectedTabNames.SiGePlanClassic
                            objAuswahl.Text = LookupString(304181)
                            objAuswahl.btn2.Text = LookupString(13757)
                        Case SelectedTabNames.SiGePlanNeu
                            objAuswahl.Text = LookupString(304168)
                            objAuswahl.btn2.Text = LookupString(13757)
                        Case SelectedTabNames.Vorank
                            objAuswahl.Text = LookupString(304246)
                            objAuswahl.btn2.Text = LookupString(13757)
                        Case SelectedTabNames.Aushang
                            objAuswahl.Text = LookupString(304234)
                            objAuswahl.btn2.Text = LookupString(13757)
                        Case SelectedTabNames.SiGePlanAlternative
                            objAuswahl.Text = LookupString(304198)
                            objAuswahl.btn2.Text = LookupString(13757)
                        Case SelectedTabNames.Unterlagen
                            objAuswahl.Text = LookupString(304549)
                            objAuswahl.btn2.Text = LookupString(13757)
                        Case SelectedTabNames.Gefaehrdungsbeurteilung
                            objAuswahl.Text = LookupString(304631)
                            objAuswahl.btn2.Text = LookupString(13757)
                        Case SelectedTabNames.Mitarbeiter
                            objAuswahl.Text = LookupString(110435)
                            objAuswahl.btn2.Text = LookupString(71421)
                        Case SelectedTabNames.Nachunternehmer
                            objAuswahl.Text = LookupString(304596)
                            objAuswahl.btn2.Text = LookupString(71421)
                        Case SelectedTabNames.Arbeitsmittel, SelectedTabNames.Arbeitsmittel2
                            objAuswahl.Text = LookupString(304584)
                            objAuswahl.btn2.Text = LookupString(71421)
                        Case SelectedTabNames.PSA
                            objAuswahl.Text = LookupString(309100)
                            objAuswahl.btn2.Text = LookupString(71421)
                        Case SelectedTabNames.Gefahrstoff
                            objAuswahl.Text = LookupString(304430)
                            objAuswahl.btn2.Text = LookupString(71421)
                        Case SelectedTabNames.Schulungen
                            objAuswahl.Text = LookupString(304390)
                            objAuswahl.btn2.Text = LookupString(13757)
                        Case SelectedTabNames.Unterweisungen
                            objAuswahl.Text = LookupString(304497)
                            objAuswahl.btn2.Text = LookupString(13757)
                        Case SelectedTabNames.Unfaelle
                            objAuswahl.Text = LookupString(304477)
                            objAuswahl.btn2.Text = LookupString(71421)
                    End Select
                    ' btn1 gets the same text on every tab. Only its image and the images of btn2
                    ' and btn3 are set here, and btn3 has no text assigned in this method.
                    objAuswahl.btn1.Text = LookupString(53149)
                    ' GetThumbnailImage needs a callback delegate and IntPtr.Zero as callback
                    ' data. It scales the 16x16 resource to ThumbnailSize in both directions, and
                    ' each Tag receives a looked-up string next to its image.
                    objAuswahl.btn1.Image = My.Resources.Ziehen_16x16.GetThumbnailImage(CInt(ThumbnailSize), CInt(ThumbnailSize), ThumbnailCallback, IntPtr.Zero)
                    objAuswahl.btn1.Image.Tag = LookupString(29815)
                    objAuswahl.btn2.Image = My.Resources.Copy_16x16.GetThumbnailImage(CInt(ThumbnailSize), CInt(ThumbnailSize), ThumbnailCallback, IntPtr.Zero)
                    objAuswahl.btn2.Image.Tag = LookupString(30207)
                    objAuswahl.btn3.Image = My.Resources.Copy_gesamt_16x16.GetThumbnailImage(CInt(ThumbnailSize), CInt(ThumbnailSize), ThumbnailCallback, IntPtr.Zero)
                    objAuswahl.btn3.Image.Tag = LookupString(30569)

                    Select Case ActiveTab
                        Case SelectedTabNames.SiGePlanDirekt
                            objAuswahl.strTool1 = LookupString(304458)
                            objAuswahl.strTool2 = LookupString(305820)
                            objAuswahl.lblAuswahl.Text = LookupString(305879)
                        Case SelectedTabNames.SiGePlanNeu
                            objAuswahl.strTool1 = LookupString(305679)
                            objAuswahl.strTool2 = LookupString(305756)
                            objAuswahl.lblAuswahl.Text = LookupString(306066)
                        Case SelectedTabNames.SiGePlanAlternative
                            objAuswahl.strTool1 = LookupString(305973)
                            objAuswahl.strTool2 = LookupString(305922)
                            objAuswahl.lblAuswahl.Text = LookupString(306008)
                        Case SelectedTabNames.SiGePlanClassic
                            objAuswahl.strTool1 = LookupString(305403)
                            objAuswahl.strTool2 = LookupString(305356)
                            objAuswahl.lblAuswahl.Text = LookupString(305158)
                        Case SelectedTabNames.Unterlagen
                            objAuswahl.strTool1 = LookupString(305597)
                            objAuswahl.strTool2 = LookupString(305663)
                            objAuswahl.lblAuswahl.Text = LookupString(305466)
                        Case SelectedTabNames.Gefaehrdungsbeurteilung
                            objAuswahl.strTool1 = LookupString(305474)
                            objAuswahl.strTool2 = LookupString(306845)
                            objAuswahl.lblAuswahl.Text = LookupString(306897)
                        Case SelectedTabNames.Mitarbeiter
                            objAuswahl.strTool1 = LookupString(306788)
                            objAuswahl.strTool2 = LookupString(306758)
                            objAuswahl.lblAuswahl.Text = LookupString(307106)
                        Case SelectedTabNames.Nachunternehmer
                            objAuswahl.strTool1 = LookupString(307162)
                            objAuswahl.strTool2 = LookupString(307000)
                            objAuswahl.lblAuswahl.Text = LookupString(306944)
                        Case SelectedTabNames.Arbeitsmittel, SelectedTabNames.Arbeitsmittel2
                            objAuswahl.strTool1 = LookupString(306336)
                            objAuswahl.strTool2 = LookupString(306304)
                            objAuswahl.lblAuswahl.Text = LookupString(306410)
                        Case SelectedTabNames.PSA
                            objAuswahl.strTool1 = LookupString(306176)
                            objAuswahl.strTool2 = LookupString(306299)
                            objAuswahl.lblAuswahl.Text = LookupString(306256)
                        Case SelectedTabNames.Gefahrstoff
                            objAuswahl.strTool1 = LookupString(306572)
                            objAuswahl.strTool2 = LookupString(306670)
                            objAuswahl.lblAuswahl.Text = LookupString(306634)
                        Case SelectedTabNames.Schulungen
                            objAuswahl.strTool1 = LookupString(306529)
                            objAuswahl.strTool2 = LookupString(306503)
                            objAuswahl.lblAuswahl.Text = LookupString(299690)
                        Case SelectedTabNames.Unterweisungen
                            objAuswahl.strTool1 = LookupString(299739)
                            objAuswahl.strTool2 = LookupString(299581)
                            objAuswahl.lblAuswahl.Text = LookupString(299532)
                        Case SelectedTabNames.Unfaelle
                            objAuswahl.strTool1 = LookupString(299941)
                            objAuswahl.strTool2 = LookupString(299908)
                            objAuswahl.lblAuswahl.Text = LookupString(300013)
                        Case SelectedTabNames.Vorank
                            objAuswahl.strTool1 = LookupString(299791)
                            objAuswahl.strTool2 = LookupString(299886)
                            objAuswahl.lblAuswahl.Text = LookupString(299191)
                        Case SelectedTabNames.Aushang
                            objAuswahl.strTool1 = LookupString(299223)
                            objAuswahl.strTool2 = LookupString(299213)
                            objAuswahl.lblAuswahl.Text = LookupString(299053)
                    End Select
                    ' The extra tooltip setup runs only when AlreadyResolved is set. It must
                    ' happen before ShowDialog, because the dialog blocks until the user closes
                    ' it.
                    If AlreadyResolved Then ApplySelectionTooltips(objAuswahl, True)
                    ' ShowDialog is modal, so iAuswahl is read only after the user has chosen. A
                    ' form shown this way is not disposed on close, which is why
                    ' ReleaseSelectionForm disposes it explicitly.
                    objAuswahl.ShowDialog()
                    ' iAuswahl 1 runs the copy or move and 0 opens the selected item. 2 and 3
                    ' close the dialog and return at once, without calling FinishCopyAction. Any
                    ' other value falls through to Close and FinishCopyAction.
                    Select Case objAuswahl.iAuswahl
                        ' boo starts True and is passed into each ShowGroupCopySelection call. In
                        ' the loops below, True makes a new copy of each source record, while
                        ' False reuses the record dgv itself and only re-points it.
                        Case 1
                            Dim ko As New List(Of Integer)
                            Dim strGoTo As String = Nothing
                            Dim boo As Boolean = True
                            Select Case ActiveTab
                                Case SelectedTabNames.SiGePlanDirekt
                                    strGoTo = ShowGroupCopySelection(boo, SelectedTabNames.SiGePlanDirekt, True, True)
                                Case SelectedTabNames.SiGePlanClassic
                                    strGoTo = ShowGroupCopySelection(boo, SelectedTabNames.SiGePlanClassic, True, True)
                                Case SelectedTabNames.SiGePlanNeu
                                    strGoTo = ShowGroupCopySelection(boo, SelectedTabNames.SiGePlanNeu, True, True)
                                Case SelectedTabNames.SiGePlanAlternative
                                    strGoTo = ShowGroupCopySelection(boo, SelectedTabNames.SiGePlanAlternative, True, True)
                                Case SelectedTabNames.Unterlagen
                                    strGoTo = ShowGroupCopySelection(boo, SelectedTabNames.Unterlagen, True, True)
                                Case SelectedTabNames.Gefaehrdungsbeurteilung
                                    strGoTo = ShowGroupCopySelection(boo, SelectedTabNames.Gefaehrdungsbeurteilung, True, True)
                                Case SelectedTabNames.Mitarbeiter
                                    Dim intM As New List(Of Integer)
                                    ' k walks every grid row, including any new-row placeholder
                                    ' the grid shows. That row would hold no value, and ToString
                                    ' on it would throw.
                                    For k = 0 To dgvMain.Rows.Count - 1
                                        ' Each distinct value of the first dgvMain column is passed
                                        ' once. The text is converted implicitly to Integer both
                                        ' for Contains and for Add, so every cell must hold a
                                        ' whole number.
                                        If Not intM.Contains(dgvMain.Rows(k).Cells(0).Value.ToString) Then intM.Add(dgvMain.Rows(k).Cells(0).Value.ToString)
                                    Next
                                    ' Mitarbeiter is the only tab that passes a list, the distinct
                                    ' first-column ids gathered above. The other
                                    ' ShowSelectionDialogWithUnit calls pass Nothing there and
                                    ' differ only in their string arguments.
                                    strGoTo = ShowSelectionDialogWithUnit(SelectedTabNames.Mitarbeiter, False, CurrentUserLevel, False, True, True, intM, "", "", Nothing)
                                Case SelectedTabNames.Nachunternehmer
                                    strGoTo = ShowSelectionDialogWithUnit(SelectedTabNames.Nachunternehmer, False, CurrentUserLevel, False, True, True, Nothing, LookupString(143231), "", Nothing)
                                Case SelectedTabNames.Arbeitsmittel, SelectedTabNames.Arbeitsmittel2
                                    ' Both Arbeitsmittel tabs open the selection as Arbeitsmittel,
                                    ' so Arbeitsmittel2 gets the same dialog and later the same
                                    ' branch.
                                    strGoTo = ShowSelectionDialogWithUnit(SelectedTabNames.Arbeitsmittel, False, CurrentUserLevel, False, True, True, Nothing, LookupString(3309), "", Nothing)
                                Case SelectedTabNames.PSA
                                    strGoTo = ShowSelectionDialogWithUnit(SelectedTabNames.PSA, False, CurrentUserLevel, False, True, True, Nothing, LookupString(14166), "", Nothing)
                                Case SelectedTabNames.Gefahrstoff
                                    strGoTo = ShowSelectionDialogWithUnit(SelectedTabNames.Gefahrstoff, False, CurrentUserLevel, False, True, True, Nothing, LookupString(244654), "", Nothing)
                                Case SelectedTabNames.Schulungen
                                    strGoTo = ShowGroupCopySelection(boo, SelectedTabNames.Schulungen, True, True)
                                Case SelectedTabNames.Unterweisungen
                                    strGoTo = ShowGroupCopySelection(boo, SelectedTabNames.Unterweisungen, True, True)
                                Case SelectedTabNames.Unfaelle
                                    strGoTo = ShowSelectionDialogWithUnit(SelectedTabNames.Unfaelle, False, CurrentUserLevel, False, True, True, Nothing, LookupString(280727), LookupString(1777), Nothing)
                                Case SelectedTabNames.Aushang
                                    strGoTo = ShowGroupCopySelection(boo, SelectedTabNames.Aushang, True, True)
                                Case SelectedTabNames.Vorank
                                    strGoTo = ShowGroupCopySelection(boo, SelectedTabNames.Vorank, True, True)
                            End Select

                            ' In VB a string compared with Nothing is also equal to an empty
                            ' string, so an empty selection result also releases the dialog and
                            ' leaves. FinishCopyAction is skipped, and the Copied lists keep their
                            ' previous contents.
                            If strGoTo = Nothing Then
                                ReleaseSelectionForm(objAuswahl)
                                Exit Sub
                            End If

                            ' The id lists are emptied only after a non-empty selection has come
                            ' back, so each run starts them fresh.
                            CopiedTargetIds.Clear()
                            CopiedSourceIds.Clear()
                            ' The wait cursor stays on through all database work. It is reset at
                            ' the end of Case 1 or on the SiGePlanNeu abort.
                            Cursor = Cursors.WaitCursor

                            ' Example: if strGoTo holds two ids joined by the LookupString(58150)
                            ' separator and LISelKnoten has three nodes, most branches below make
                            ' 2 × 3 = 6 passes, and each pass adds one entry to each Copied list.
                            Dim dgr As String() = Split(strGoTo, LookupString(58150))
                            Dim frm As New clsKopAustausch

                            Dim ReturnID As String
                            ' This ReturnID uses the o computed before the dialog. The
                            ' SiGePlanAlternative branch relies on it unchanged, while the Direkt,
                            ' Classic and Neu branches overwrite it per pass.
                            ReturnID = GetNodeStatus(o, 2)

                            ' objDB is reused by every pass of a branch, so each HoleDaten
                            ' replaces what it held. The writes to Tabelle.Rows(0) therefore
                            ' always target the record loaded last.
                            Dim objDB As New DBDaten(FDB)

                            Dim objDB2 As DBDaten

                            ' Split on a non-empty string returns at least one element, so after
                            ' the check at strGoTo this test holds whenever a selection came back.
                            If dgr.Count > 0 Then
                                ' objDB2 serves only the "already assigned?" checks in the
                                ' Mitarbeiter, Nachunternehmer, Arbeitsmittel and PSA branches.
                                objDB2 = New DBDaten(FDB)

                                Dim uswM As New List(Of String)

                                ' Every selected tree node contributes its Tag as a string. Later
                                ' CInt(itm) calls require each Tag to be non-Nothing and to hold a
                                ' whole number.
                                For Each enu As TreeNode In LISelKnoten
                                    uswM.Add(enu.Tag.ToString)
                                Next

                                Select Case ActiveTab
                                    Case SelectedTabNames.SiGePlanDirekt

                                        For i As Integer = 0 To dgr.Count - 1
                                            dgv = dgr(i)

                                            For Each itm As String In uswM
                                                ' o is overwritten per node with that node's parent,
                                                ' so the o from before the dialog is no longer
                                                ' available in these loops.
                                                o = GetParentId(itm)

                                                ' When copying, the parent's status is fetched, the
                                                ' copy's id is taken from hdc after
                                                ' KopiereSigeDirekt, and CopySigePlanRecord is
                                                ' called with the parent and hdc. When not copying,
                                                ' dgv itself goes to CopySigePlanRecord.
                                                If boo Then
                                                    ReturnID = GetNodeStatus(o, 2)
                                                    objDB.HoleDaten(LookupString(35563) & dgv, True, False)
                                                    frm.KopiereSigeDirekt(dgv, ReturnID, FDB, FDB, False, False, hdc)
                                                    CopySigePlanRecord(o, hdc)
                                                Else
                                                    CopySigePlanRecord(o, dgv)
                                                    hdc = dgv
                                                End If

                                                CopiedTargetIds.Add(hdc)
                                                CopiedSourceIds.Add(CInt(itm))
                                            Next
                                        Next


                                    Case SelectedTabNames.SiGePlanClassic

                                        For i As Integer = 0 To dgr.Count - 1
                                            dgv = dgr(i)

                                            ' The source record is loaded once per target id,
                                            ' before the node loop, and ReturnID is read from its
                                            ' row.
                                            objDB.HoleDaten(LookupString(84433) & dgv, True, False)

                                            For Each itm As String In uswM
                                                o = GetParentId(itm)

                                                If boo Then
                                                    ' Rows(0) holds the source record on the first
                                                    ' copying pass. Because objDB is reloaded with hdc
                                                    ' after each copy, later passes for the same dgv
                                                    ' read the most recent copy's row instead.
                                                    ReturnID = objDB.Tabelle.Rows(0)(LookupString(58040)).ToString

                                                    frm.KopiereSigeClassic(dgv, ReturnID, FDB, FDB, False, False, hdc, 0)

                                                    objDB.HoleDaten(LookupString(84433) & hdc, True, False)
                                                Else
                                                    hdc = dgv
                                                End If

                                                ' The parent id is written to the loaded row, which
                                                ' is the new copy when boo is True and the source
                                                ' record otherwise. With several nodes and boo
                                                ' False, the same row is overwritten each pass, so
                                                ' the last node's parent remains.
                                                objDB.Tabelle.Rows(0)(LookupString(78626)) = o
                                                objDB.Speichern("", Nothing)

                                                CopiedTargetIds.Add(hdc)
                                                CopiedSourceIds.Add(CInt(itm))
                                            Next
                                        Next

                                    Case SelectedTabNames.SiGePlanNeu

                                        For i As Integer = 0 To dgr.Count - 1
                                            dgv = dgr(i)

                                            ' SiGePlanNeu follows the Classic steps but calls
                                            ' KopiereSigeClassic with 2 instead of 0 as its last
                                            ' argument and checks hdc for 0 afterwards.
                                            objDB.HoleDaten(LookupString(84433) & dgv, True, False)

                                            For Each itm As String In uswM
                                                o = GetParentId(itm)

                                                If boo Then
                                                    ReturnID = objDB.Tabelle.Rows(0)(LookupString(58040)).ToString

                                                    frm.KopiereSigeClassic(dgv, ReturnID, FDB, FDB, False, False, hdc, 2)

                                                    ' Aborting here keeps all copies saved in earlier
                                                    ' passes and all ids already recorded. It also skips
                                                    ' BuildTable and FinishCopyAction.
                                                    If hdc = 0 Then
                                                        ' The cursor is reset and the dialog released here
                                                        ' because this exit bypasses the cleanup at the end
                                                        ' of Case 1.
                                                        Cursor = Cursors.Default
                                                        ReleaseSelectionForm(objAuswahl)
                                                        Exit Sub
                                                    End If

                                                    objDB.HoleDaten(LookupString(84433) & hdc, True, False)
                                                Else
                                                    hdc = dgv
                                                End If

                                                objDB.Tabelle.Rows(0)(LookupString(78626)) = o
                                                objDB.Speichern("", Nothing)

                                                CopiedTargetIds.Add(hdc)
                                                CopiedSourceIds.Add(CInt(itm))
                                            Next
                                        Next

                                    Case SelectedTabNames.SiGePlanAlternative
                                        ' SGP is reset to an empty string before each
                                        ' NeuerSigeAlter call, so no value carries over from the
                                        ' previous pass.
                                        Dim SGP As String

                                        For i As Integer = 0 To dgr.Count - 1
                                            dgv = dgr(i)

                                            objDB.HoleDaten(LookupString(84433) & dgv, True, False)

                                            For Each itm As String In uswM
                                                o = GetParentId(itm)

                                                If boo Then
                                                    SGP = String.Empty
                                                    ' This call uses the ReturnID computed from the
                                                    ' pre-dialog o. hdc is what the two copy steps and
                                                    ' the reload then use as the new record.
                                                    frm.NeuerSigeAlter(ReturnID, hdc, SGP, False)

                                                    ' If part one returns False, Continue For skips part
                                                    ' two and the parent write, so no save happens for
                                                    ' that node. This branch adds nothing to
                                                    ' CopiedTargetIds or CopiedSourceIds.
                                                    If frm.SGPAltTeil1KopierenAbbruch(dgv, hdc, FDB, FDB, False) Then
                                                        frm.SGPAltTeil2KopierenAbbruch(dgv, hdc, FDB, FDB, False)
                                                        objDB.HoleDaten(LookupString(84433) & hdc, True, False)
                                                    Else
                                                        Continue For
                                                    End If
                                                End If

                                                ' When boo is False, the row written here is the
                                                ' source record loaded before the node loop.
                                                objDB.Tabelle.Rows(0)(LookupString(78626)) = o
                                                objDB.Speichern("", Nothing)
                                            Next
                                        Next

                                    Case SelectedTabNames.Unterlagen
                                        For i As Integer = 0 To dgr.Count - 1
                                            dgv = dgr(i)

                                            For Each itm As String In uswM
                                                o = GetParentId(itm)

                                                If boo Then
                                                    ' The copy call receives the target parent o, and
                                                    ' hdc is what is recorded afterwards as the target.
                                                    CopyAssessmentAndLinkDependents(dgv, o, hdc)
                                                Else
                                                    ' Moving without copying loads the record dgv, sets
                                                    ' its field to the parent o and saves it, so dgv
                                                    ' itself becomes the recorded target.
                                                    objDB.HoleDaten(LookupString(318731) & dgv, True, False)
                                                    objDB.Tabelle.Rows(0)(LookupString(322403)) = o
                                                    objDB.Speichern("", Nothing)

                                                    hdc = dgv
                                                End If

                                                CopiedTargetIds.Add(hdc)
                                                CopiedSourceIds.Add(CInt(itm))
                                            Next
                                        Next

                                    Case SelectedTabNames.Gefaehrdungsbeurteilung

                                        For i As Integer = 0 To dgr.Count - 1
                                            dgv = dgr(i)

                                            For Each itm As String In uswM
                                                If boo Then
                                                    ' Unlike the SiGePlan and Unterlagen branches, the
                                                    ' field written after the copy gets the node's own
                                                    ' Tag (itm) rather than its parent.
                                                    DuplicateAssessment(dgv, hdc)
                                                Else
                                                    hdc = dgv
                                                End If

                                                ' The ids are recorded before the row is saved, so
                                                ' they remain in the lists even if the save that
                                                ' follows fails.
                                                CopiedTargetIds.Add(hdc)
                                                CopiedSourceIds.Add(CInt(itm))

                                                objDB.HoleDaten(LookupString(318806) & hdc, True, False)
                                                objDB.Tabelle.Rows(0)(LookupString(1777)) = itm
                                                objDB.Speichern("", Nothing)
                                            Next
                                        Next

                                    Case SelectedTabNames.Mitarbeiter
                                        Dim idn As String
                                        ' The table is loaded once, new rows collect in it across
                                        ' all passes, and one Speichern call at the end writes
                                        ' them together.
                                        objDB.HoleDaten(LookupString(299099), False, False)

                                        For i As Integer = 0 To dgr.Count - 1
                                            dgv = dgr(i)
                                            objDB2.HoleDaten(LookupString(299438) & dgv.ToString, True, False)

                                            ' A non-empty result from objDB2 means dgv already has
                                            ' rows there. The user confirms per target id, and No
                                            ' skips every node for that id.
                                            If objDB2.AnzahlZeilen > 0 Then
                                                idn = GetDisplayLabel(dgv)

                                                If MsgBox(LookupString(322816) & idn & LookupString(299511), MsgBoxStyle.YesNo, LookupString(322861)) = MsgBoxResult.No Then
                                                    Continue For
                                                End If
                                            End If

                                            hdc = dgv

                                            For Each itm As String In uswM
                                                ' One new row per selected node links that node
                                                ' (itm) to the target dgv. No record is copied on
                                                ' this tab, so dgv itself is recorded as the target.
                                                Dim dtr As DataRow = objDB.Tabelle.NewRow
                                                dtr(LookupString(1777)) = itm
                                                dtr(LookupString(14053)) = dgv
                                                objDB.Tabelle.Rows.Add(dtr)

                                                CopiedTargetIds.Add(dgv)
                                                CopiedSourceIds.Add(CInt(itm))
                                            Next

                                            hdc = dgv
                                        Next

                                        ' Rows.Count includes rows that HoleDaten loaded as well
                                        ' as the ones added, so the save also runs when only
                                        ' loaded rows exist.
                                        If objDB.Tabelle.Rows.Count > 0 Then objDB.Speichern("", Nothing)

                                    Case SelectedTabNames.Nachunternehmer
                                        Dim nun As String
                                        ' Same scheme as Mitarbeiter: one load, a per-id
                                        ' confirmation through objDB2 with GetDescription for the
                                        ' message, one new link row per node, and one save at the
                                        ' end.
                                        objDB.HoleDaten(LookupString(299280), False, False)

                                        For i As Integer = 0 To dgr.Count - 1
                                            dgv = dgr(i)

                                            objDB2.HoleDaten(LookupString(299363) & dgv.ToString, True, False)
                                            If objDB2.AnzahlZeilen > 0 Then
                                                nun = GetDescription(dgv)

                                                If MsgBox(LookupString(299342) & nun & LookupString(299511), MsgBoxStyle.YesNo, LookupString(322861)) = MsgBoxResult.No Then
                                                    Continue For
                                                End If
                                            End If

                                            For Each itm As String In uswM
                                                Dim dtr As DataRow = objDB.Tabelle.NewRow
                                                dtr(LookupString(1777)) = itm
                                                dtr(LookupString(85257)) = dgv

                                                hdc = dgv

                                                objDB.Tabelle.Rows.Add(dtr)

                                                CopiedTargetIds.Add(dgv)
                                                CopiedSourceIds.Add(CInt(itm))
                                            Next
                                        Next

                                        If objDB.Tabelle.Rows.Count > 0 Then objDB.Speichern("", Nothing)

                                    Case SelectedTabNames.Arbeitsmittel, SelectedTabNames.Arbeitsmittel2
                                        Dim amn As String
                                        ' Same scheme as Nachunternehmer, with GetValueAndDetail
                                        ' supplying the name for the confirmation message.
                                        objDB.HoleDaten(LookupString(154026), False, False)

                                        For i As Integer = 0 To dgr.Count - 1
                                            dgv = dgr(i)
                                            objDB2.HoleDaten(LookupString(300719) & dgv.ToString, True, False)

                                            If objDB2.AnzahlZeilen > 0 Then
                                                ' dummiID only satisfies the second parameter of
                                                ' GetValueAndDetail, and its value is not used
                                                ' afterwards.
                                                Dim dummiID As String = ""

                                                amn = GetValueAndDetail(dgv, dummiID)

                                                If MsgBox(LookupString(322865) & amn & LookupString(299511), MsgBoxStyle.YesNo, LookupString(322861)) = MsgBoxResult.No Then
                                                    Continue For
                                                End If
                                            End If

                                            For Each itm As String In uswM
                                                Dim dtr As DataRow = objDB.Tabelle.NewRow
                                                dtr(LookupString(1777)) = itm
                                                dtr(LookupString(49221)) = dgv

                                                hdc = dgv

                                                objDB.Tabelle.Rows.Add(dtr)

                                                CopiedTargetIds.Add(dgv)
                                                CopiedSourceIds.Add(CInt(itm))
                                            Next
                                        Next

                                        If objDB.Tabelle.Rows.Count > 0 Then objDB.Speichern("", Nothing)

                                    Case SelectedTabNames.PSA
                                        Dim amn As String
                                        ' PSA repeats the Arbeitsmittel scheme with its own query
                                        ' strings and link column.
                                        objDB.HoleDaten(LookupString(300684), False, False)

                                        For i As Integer = 0 To dgr.Count - 1
                                            dgv = dgr(i)
                                            objDB2.HoleDaten(LookupString(300753) & dgv.ToString, True, False)

                                            If objDB2.AnzahlZeilen > 0 Then
                                                Dim dummiID As String = ""

                                                amn = GetValueAndDetail(dgv, dummiID)

                                                If MsgBox(LookupString(322842) & amn & LookupString(299511), MsgBoxStyle.YesNo, LookupString(322861)) = MsgBoxResult.No Then
                                                    Continue For
                                                End If
                                            End If

                                            For Each itm As String In uswM
                                                Dim dtr As DataRow = objDB.Tabelle.NewRow
                                                dtr(LookupString(1777)) = itm
                                                dtr(LookupString(49557)) = dgv

                                                hdc = dgv

                                                objDB.Tabelle.Rows.Add(dtr)

                                                CopiedTargetIds.Add(dgv)
                                                CopiedSourceIds.Add(CInt(itm))
                                            Next
                                        Next

                                        If objDB.Tabelle.Rows.Count > 0 Then objDB.Speichern("", Nothing)

                                    Case SelectedTabNames.Gefahrstoff
                                        Dim n As String

                                        For i As Integer = 0 To dgr.Count - 1
                                            dgv = dgr(i)

                                            For Each itm As String In uswM
                                                ' Existence is checked per pair of target id and
                                                ' node. A pair that already exists gets an OK-only
                                                ' message and is skipped, with no question asked.
                                                objDB.HoleDaten(LookupString(300604) & dgv & LookupString(300571) & itm, True, False)

                                                If objDB.AnzahlZeilen > 0 Then
                                                    ' The message names the entry of ReadSettingValue's
                                                    ' result found at dgv.
                                                    n = ReadSettingValue()(dgv)

                                                    MsgBox(LookupString(322931) & n & LookupString(300558), MsgBoxStyle.OkOnly, LookupString(322861))
                                                Else
                                                    Dim dtr As DataRow = objDB.Tabelle.NewRow
                                                    dtr(LookupString(1777)) = itm
                                                    dtr(LookupString(241406)) = dgv
                                                    objDB.Tabelle.Rows.Add(dtr)

                                                    ' Each link row is saved immediately, before the
                                                    ' quantity dialog opens, so a Cancel has to undo it
                                                    ' with a delete and a second save.
                                                    objDB.Speichern("", Nothing)

                                                    CopiedTargetIds.Add(dgv)
                                                    CopiedSourceIds.Add(CInt(itm))

                                                    Dim objFRM As frmGefahrstoffMenge
                                                    Dim dlgR As DialogResult

                                                    objFRM = New frmGefahrstoffMenge
                                                    ' The quantity dialog opens in Add mode for the node
                                                    ' (itm) and the target id just linked.
                                                    objFRM.ObjAction = objActionEnum.Add
                                                    objFRM.UorgZugeordnet = CInt(itm)
                                                    objFRM.ObjID = dgv.ToString
                                                    dlgR = objFRM.ShowDialog

                                                    If dlgR = DialogResult.Cancel Then
                                                        ' The existence query returned no rows and exactly
                                                        ' one row was then added, so Rows(0) is the new link
                                                        ' row. The ids recorded above stay in the lists
                                                        ' after the delete.
                                                        objDB.Tabelle.Rows(0).Delete()
                                                        objDB.Speichern("", Nothing)
                                                    End If
                                                End If
                                            Next
                                        Next

                                    Case SelectedTabNames.Schulungen

                                        For i As Integer = 0 To dgr.Count - 1
                                            dgv = dgr(i)


                                            For Each itm As String In uswM
                                                If boo Then
                                                    ' CopyRecordShiftDates returns the new record's id,
                                                    ' which replaces hdc for this pass. The record whose
                                                    ' field is then set to itm is the copy, or dgv when
                                                    ' boo is False.
                                                    hdc = CopyRecordShiftDates(dgv, False, 0)
                                                Else
                                                    hdc = dgv
                                                End If

                                                objDB.HoleDaten(LookupString(319136) & hdc.ToString, True, False)
                                                objDB.Tabelle.Rows(0)(LookupString(81310)) = itm
                                                objDB.Speichern("", Nothing)

                                                CopiedTargetIds.Add(hdc)
                                                CopiedSourceIds.Add(CInt(itm))
                                            Next
                                        Next

                                    Case SelectedTabNames.Unterweisungen

                                        For i As Integer = 0 To dgr.Count - 1
                                            dgv = dgr(i)

                                            For Each itm As String In uswM
                                                If boo Then
                                                    ' Works like the Schulungen branch, but uses
                                                    ' CreateShiftedAssessmentCopy and a different query
                                                    ' prefix.
                                                    hdc = CreateShiftedAssessmentCopy(dgv, False)
                                                Else
                                                    hdc = dgv
                                                End If

                                                objDB.HoleDaten(LookupString(320936) & hdc.ToString, True, False)
                                                objDB.Tabelle.Rows(0)(LookupString(81310)) = itm
                                                objDB.Speichern("", Nothing)

                                                CopiedTargetIds.Add(hdc)
                                                CopiedSourceIds.Add(CInt(itm))
                                            Next
                                        Next

                                    Case SelectedTabNames.Unfaelle

                                        For i As Integer = 0 To dgr.Count - 1
                                            ' More than one selected node is refused, and the
                                            ' message repeats once per target id. For example, 3
                                            ' ids and 2 nodes show it 3 times and save nothing.
                                            If LISelKnoten.Count > 1 Then
                                                MsgBox(LookupString(300953), MsgBoxStyle.Information, LookupString(29299))
                                            Else
                                                For Each enu As TreeNode In LISelKnoten
                                                    dgv = dgr(i)

                                                    objDB.HoleDaten(LookupString(317776) & dgv, True, False)
                                                    ' Each target record is re-pointed to the single
                                                    ' node's Tag, and no copy is made on this tab
                                                    ' regardless of boo.
                                                    objDB.Tabelle.Rows(0)(LookupString(81310)) = enu.Tag.ToString
                                                    objDB.Speichern("", Nothing)

                                                    CopiedTargetIds.Add(dgv)
                                                    CopiedSourceIds.Add(CInt(enu.Tag))
                                                Next
                                            End If
                                        Next

                                    Case SelectedTabNames.Aushang

                                        For i As Integer = 0 To dgr.Count - 1
                                            ' Like the Unfaelle branch, this accepts exactly one
                                            ' selected node and otherwise shows the message once
                                            ' per target id.
                                            If LISelKnoten.Count > 1 Then
                                                MsgBox(LookupString(300807), MsgBoxStyle.Information, LookupString(29299))
                                            Else
                                                For Each enu As TreeNode In LISelKnoten
                                                    dgv = dgr(i)

                                                    If boo Then
                                                        Dim strInfo As String = ""
                                                        ' When copying, strInfo only receives output from
                                                        ' the copy call and is not read afterwards.
                                                        hdc = CopyAssessmentWithTodayDate(dgv, strInfo, False)
                                                    Else
                                                        hdc = dgv
                                                    End If

                                                    objDB.HoleDaten(LookupString(148615) & hdc, True, False)
                                                    ' The notice is attached under the parent of the
                                                    ' selected tree node.
                                                    o = GetParentId(enu.Tag.ToString)
                                                    objDB.Tabelle.Rows(0)(LookupString(148718)) = o
                                                    objDB.Speichern("", Nothing)

                                                    CopiedTargetIds.Add(hdc)
                                                    CopiedSourceIds.Add(CInt(enu.Tag))
                                                Next
                                            End If
                                        Next

                                End Select

                                ' BuildTable runs once after all passes of any branch. The
                                ' SiGePlanNeu abort exits before reaching it.
                                BuildTable()
                            End If

                            ' This runs even when no branch matched the active tab, so the cursor
                            ' is always reset on a normal end of Case 1.
                            Cursor = Cursors.Default

                        Case 0
                            ' After opening the item, control continues to ReleaseSelectionForm
                            ' and FinishCopyAction like a finished Case 1.
                            OpenSelectedItem()

                        ' Both values release the dialog and end the method at once, with no
                        ' FinishCopyAction.
                        Case 2, 3
                            ReleaseSelectionForm(objAuswahl)
                            Exit Sub

                    End Select

                    ' Reached after Case 0, after a completed Case 1, and for any other iAuswahl
                    ' value.
                    ReleaseSelectionForm(objAuswahl)

                Case Else
                    ' Tabs outside the dialog list go straight to OpenSelectedItem and then to
                    ' FinishCopyAction.
                    OpenSelectedItem()
            End Select

            ' This line is reached on every path except Betriebsanweisung and the Exit Sub
            ' returns.
            FinishCopyAction()
        End If
    End Sub

    ''' <summary>
    ''' Close alone does not dispose a form that was shown with ShowDialog, so Dispose follows to
    ''' release it. This method is the single release point used on every exit after the dialog was
    ''' shown.
    ''' </summary>
    Private Sub ReleaseSelectionForm(ByVal objAuswahl As frmAuswahl)
        objAuswahl.Close()
        objAuswahl.Dispose()
    End Sub

End Class
