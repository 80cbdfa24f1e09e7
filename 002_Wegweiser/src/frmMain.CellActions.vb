' Handles clicks on the cells of the main grid dgvMain and turns them into database changes for
' the active tab. A click starts tmrDoubleClick, and the stored click is later passed to
' HandleCellAction. HandleCellAction checks the user's rights, then either toggles a flag in the
' Personal table or inserts an assignment row. After an insert it can open a detail dialog,
' depending on the answer from ShowChoiceDialog, and that answer can be kept in
' AppGlobals.TableNames fields so later clicks skip the question. MapSelectedTabCode sets
' AppGlobals.Theme from the active tab, and HandleCellAction's Finally block always resets it to
' Nothing.
Imports lorreVel

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks whether a new assignment should be opened for detail editing. The first argument
    ''' becomes the form's Label and the third its description. When the user ticks SaveCheckBox and
    ''' does not cancel, the result is also written to the ByRef argument. Callers pass an
    ''' AppGlobals.TableNames field there, so from then on that field is no longer DialogResult.None
    ''' and the dialog is skipped.
    ''' </summary>
    Private Function ShowChoiceDialog(ByVal strQuali As String, ByVal strMAZuweisen As String, ByVal strFirmaZuweisen As String, ByVal iTyp As Integer, ByRef loAbbrechenVerhindern As DialogResult) As DialogResult
        Dim Frm As New frmQualiZuweisen
        ' The loop body runs exactly once, because both paths leave through Exit Do; the loop only
        ' gives the Cancel check an early exit.
        Do While True
            With Frm
                ' The title is the second argument followed by ". hinzufügen", so each caller
                ' supplies its own prefix taken from ResourceStrings or a literal.
                .Text = strMAZuweisen & ". hinzuf" & ChrW(252) & "gen"
                .Label = strQuali
                .DescriptionLabel.Text = strFirmaZuweisen
                .frmUsage = iTyp
                .ShowDialog()
                ' A cancelled dialog is never remembered, so the next click asks again.
                If .DialogResult = Windows.Forms.DialogResult.Cancel Then
                    Exit Do
                End If
                ' Only a confirmed answer such as Yes or No is stored. From then on, callers use
                ' the stored answer instead of showing the form.
                If .SaveCheckBox.Checked Then
                    loAbbrechenVerhindern = .DialogResult
                End If
            End With
            Exit Do
        Loop
        ' The result is read before Dispose so the value survives the disposal of the form.
        Dim dlgResult As DialogResult = Frm.DialogResult
        Frm.Dispose()
        Return dlgResult
    End Function

    ''' <summary>
    ''' Maps AppGlobals.ActiveTab to the matching DatabaseUpdater.GridColumnKind and writes it into
    ''' AppGlobals.Theme instead of returning it. Tabs without a case, and the Arbeitsmittel tab,
    ''' leave Theme unchanged.
    ''' </summary>
    Private Function MapSelectedTabCode() As DatabaseUpdater.GridColumnKind
        Select Case AppGlobals.ActiveTab
            Case AppGlobals.SelectedTabNames.UnterwNachweis
                AppGlobals.Theme = DatabaseUpdater.GridColumnKind.UnterwNachweis
            Case AppGlobals.SelectedTabNames.Unterweisungen
                AppGlobals.Theme = DatabaseUpdater.GridColumnKind.Unterweisung
            Case AppGlobals.SelectedTabNames.Qualifikationen
                AppGlobals.Theme = DatabaseUpdater.GridColumnKind.Qualifikation
            Case AppGlobals.SelectedTabNames.Schulungen
                AppGlobals.Theme = DatabaseUpdater.GridColumnKind.Schulungen
            Case AppGlobals.SelectedTabNames.PSA
                AppGlobals.Theme = DatabaseUpdater.GridColumnKind.PSA
            Case AppGlobals.SelectedTabNames.AMVUntersuchung
                AppGlobals.Theme = DatabaseUpdater.GridColumnKind.AMVUntersuchung
            Case AppGlobals.SelectedTabNames.Arbeitsmittel
                'nop
            Case AppGlobals.SelectedTabNames.Arbeitsmittel2
                AppGlobals.Theme = DatabaseUpdater.GridColumnKind.Arbeitsmittel2
            Case AppGlobals.SelectedTabNames.Eignungsuntersuchung
                AppGlobals.Theme = DatabaseUpdater.GridColumnKind.Eignungsuntersuchung
        End Select
    End Function


    ''' <summary>
    ''' Reacts to a grid cell click for the active tab. If no record exists yet, it inserts an
    ''' assignment row and may open a detail form; if one exists, it calls EditCurrentRow(). Every exception
    ''' ends in the Catch below.
    ''' </summary>
    Private Sub HandleCellAction(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Try
            ' A RowIndex of -1 means the click landed on the column header, so there is no data
            ' row to act on.
            If e.RowIndex = -1 Then Exit Sub

            ' Columns tagged "Voll" mark a cell painted LightGray as belonging to a deputy
            ' (Vertreter). Clicking such a cell only shows a message.
            If dgvMain.Columns(e.ColumnIndex).Tag IsNot Nothing Then
                If dgvMain.Columns(e.ColumnIndex).Tag.ToString = "Voll" Then
                    If dgvMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = Color.LightGray Then MsgBox("Kann als Vertreter kein Objekt bearbeiten!") : Exit Sub
                End If
            End If

            ' Each tab reads its own key columns and target table. The tabs Mitarbeiter, and any
            ' tab without a case here, ignore cell clicks.
            Select Case AppGlobals.ActiveTab
                Case AppGlobals.SelectedTabNames.Mitarbeiter
                Case AppGlobals.SelectedTabNames.MitarbeiterEinsatz
                    ' The combo box must hold the item with value 1, otherwise the click is
                    ' ignored. The tabs Qualifikationen, AMVUntersuchung/Eignungsuntersuchung and
                    ' UnterwNachweis apply the same gate.
                    If CInt(CType(ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value) <> 1 Then Exit Sub
                    ' Only checkbox columns are handled. The cell type is compared by its full
                    ' type name.
                    If dgvMain.Columns(e.ColumnIndex).CellType.FullName = "System.Windows.Forms.DataGridViewCheckBoxColumn" Then
                        Dim lngUsage As Integer = AppGlobals.CheckAccessAndClose(Me.Controls, Me, "tpgMitarbeiter")
                        ' Three conditions block the change: an access result of 1 from
                        ' CheckAccessAndClose, a tree node drawn in the inherited colour, or a
                        ' company cell containing "(VV)". Any one of them is enough.
                        If lngUsage = 1 Or NavigationTree.SelectedNode.ForeColor = DatabaseUpdater.InheritedNodeColor Or dgvMain.Rows(e.RowIndex).Cells("ID_Firma").Value.ToString.Contains("(VV)") Then
                            MsgBox("Keine (auch offizielle) Zugeh" & ChrW(246) & "rigkeitsdefinitionen durch Vertreter m" & ChrW(246) & "glich.", MsgBoxStyle.Information, MeldungsTitel)
                            Exit Sub
                        End If
                        Dim lngPers As String = dgvMain.Rows(e.RowIndex).Cells("ID_Personal").Value.ToString
                        If lngPers = Nothing Then Exit Sub
                        Dim db As New lorreVel.DBDaten(AppGlobals.FDB)
                        ' Val turns the ID text into a number before it is put into the SQL. For
                        ' example, "42" gives 42 and non-numeric text gives 0, so the query then
                        ' finds no person.
                        db.HoleDaten("Select * From Personal Where ID_Personal = " & Val(lngPers), True, False)
                        Dim chkCell As DataGridViewCheckBoxColumn = dgvMain.Columns(e.ColumnIndex)
                        ' The column's DataPropertyName is the name of the Personal field being
                        ' toggled. The cycle is: null becomes "x", "+" becomes "x", and any other
                        ' value, including "x", becomes "+". The grid cell is set to the same
                        ' value so the display matches before the save.
                        Dim strFldName As String = chkCell.DataPropertyName
                        'test for null, checked or unchecked
                        If db.Tabelle.Rows(0).Item(strFldName) Is DBNull.Value Then
                            db.Tabelle.Rows(0).Item(strFldName) = "x"
                            dgvMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "x"
                            ' SynchronizeLinkedRecords is called only when the field becomes "x".
                            ' The column's ToolTipText is passed along with the person and field
                            ' name.
                            SynchronizeLinkedRecords(dgvMain.Rows(e.RowIndex).Cells("ID_Personal").Value.ToString, strFldName, chkCell.ToolTipText)
                        Else
                            Dim strVal As String = db.Tabelle.Rows(0).Item(strFldName).ToString
                            If db.Tabelle.Rows(0).Item(strFldName).ToString = "+" Then
                                db.Tabelle.Rows(0).Item(strFldName) = "x"
                                dgvMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "x"
                                SynchronizeLinkedRecords(dgvMain.Rows(e.RowIndex).Cells("ID_Personal").Value.ToString, strFldName, chkCell.ToolTipText)
                            Else
                                ' Changing to "+" does not call SynchronizeLinkedRecords.
                                db.Tabelle.Rows(0).Item(strFldName) = "+"
                                dgvMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "+"
                            End If
                        End If
                        ' The database row is written only after the value has been chosen, so
                        ' each click causes one save.
                        db.Speichern("", Nothing)
                    End If
                    ' Row colours are recalculated only while EnableCheckBox is ticked.
                    If EnableCheckBox.Checked Then ApplyRowColors(True)
                Case AppGlobals.SelectedTabNames.Qualifikationen
                    If CInt(CType(ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value) <> 1 Then Exit Sub
                    ' On this tab, and on the tabs below, only button columns create or edit
                    ' assignments. The column's DataPropertyName holds the ID of the
                    ' qualification, equipment, PSA type, examination category or instruction.
                    If dgvMain.Columns(e.ColumnIndex).CellType.FullName = "System.Windows.Forms.DataGridViewButtonColumn" Then
                        Dim ZWBerechtigung As Integer = AppGlobals.GetAccessRight("Qualifikation")
                        ' The user needs an access right of at least 2 for "Qualifikation". The
                        ' record must also not be inherited: the node colour must differ and the
                        ' company cell must not contain "(VV)".
                        If ZWBerechtigung < 2 Or NavigationTree.SelectedNode.ForeColor = DatabaseUpdater.InheritedNodeColor Or dgvMain.Rows(e.RowIndex).Cells("ID_Firma").Value.ToString.Contains("(VV)") Then
                            MsgBox("Keine Zuweisung durch Vertreter m" & ChrW(246) & "glich.", MsgBoxStyle.Information, MeldungsTitel)
                            Exit Sub
                        End If
                        Dim db As New lorreVel.DBDaten(AppGlobals.FDB)
                        Dim dgv As DataGridViewButtonColumn = dgvMain.Columns(e.ColumnIndex)
                        Dim strFldName As String = dgv.DataPropertyName
                        Dim lngPers As String = dgvMain.Rows(e.RowIndex).Cells("ID_Personal").Value.ToString
                        ' Looks for an existing link between this qualification and this person.
                        ' No rows means an insert is needed; otherwise EditCurrentRow runs.
                        db.HoleDaten("Select * From Mitarbeiter_Quali Where ID_Quali = " & Val(strFldName) & " And ID_Personal = " & Val(lngPers), False, False)
                        If db.AnzahlZeilen = 0 Then
                            Dim strMAName As String = dgvMain.Rows(e.RowIndex).Cells("SPersonal").Value.ToString & ", " & dgvMain.Rows(e.RowIndex).Cells("VPersonal").Value.ToString
                            Dim strQuali As String = dgvMain.Columns(e.ColumnIndex).ToolTipText
                            Dim dlgres As DialogResult
                            ' ConfirmDialogResult still equal to None means no answer has been
                            ' remembered, so the dialog is shown and may fill that field through
                            ' the ByRef argument.
                            If AppGlobals.TableNames.ConfirmDialogResult = Nothing Then
                                dlgres = ShowChoiceDialog(strMAName, ResourceStrings.LookupString(12573), strQuali, 1, AppGlobals.TableNames.ConfirmDialogResult)
                                If dlgres = Windows.Forms.DialogResult.Cancel Then Exit Sub
                            Else
                                dlgres = AppGlobals.TableNames.ConfirmDialogResult
                            End If

                            ' The table is loaded by name so that a new row can be added and saved
                            ' with Speichern.
                            db.HoleDaten("MA_Quali", True, False)
                            Dim newrow As DataRow = db.Tabelle.NewRow
                            newrow.Item("ID_Personal") = lngPers
                            newrow.Item("ID_Quali") = strFldName
                            db.Tabelle.Rows.Add(newrow)
                            db.Speichern("", Nothing)
                            Dim lngNewID As Integer = db.Tabelle.Rows(0).Item(0)
                            ' Only the answer Yes opens frmMitarbeiterQuali for the new link; No
                            ' saves the bare assignment.
                            If dlgres = Windows.Forms.DialogResult.Yes Then
                                With New frmMitarbeiterQuali
                                    .strQuali = strQuali
                                    .intQualinr = strFldName
                                    .intPersId = lngPers
                                    .strMAName = strMAName
                                    ' The fade-in before ShowDialog and the fade-out after it wrap
                                    ' the modal form. The same order is used for every detail form
                                    ' in this method.
                                    FadeEffect.BeginFadeIn(Me, False)
                                    .ShowDialog()
                                    FadeEffect.BeginFadeOut(Me)
                                End With
                            End If
                            ' Recolours the grid so the new assignment appears, whether or not a
                            ' detail form was shown.
                            ApplyRowColors(True)
                        Else
                            'Edit
                            EditCurrentRow()
                        End If
                    End If
                Case AppGlobals.SelectedTabNames.Arbeitsmittel2
                    ' This tab has no combo-box gate. Its row key is ID_MA_Arbeitsmittel_VAZuw
                    ' rather than a person ID.
                    If dgvMain.Columns(e.ColumnIndex).CellType.FullName = "System.Windows.Forms.DataGridViewButtonColumn" Then
                        Dim ZWBerechtigung As Integer = AppGlobals.GetAccessRight("Arbeitsmittel")
                        ' The right checked here is "Arbeitsmittel", together with the same
                        ' inherited-node and "(VV)" tests.
                        If ZWBerechtigung < 2 Or NavigationTree.SelectedNode.ForeColor = DatabaseUpdater.InheritedNodeColor Or dgvMain.Rows(e.RowIndex).Cells("ID_Firma").Value.ToString.Contains("(VV)") Then
                            MsgBox("Keine Zuweisung durch Vertreter m" & ChrW(246) & "glich.", MsgBoxStyle.Information, MeldungsTitel)
                            Exit Sub
                        End If
                        Dim dgv As DataGridViewButtonColumn = dgvMain.Columns(e.ColumnIndex)
                        Dim strFldName As String = dgv.DataPropertyName
                        Dim db As New lorreVel.DBDaten(AppGlobals.FDB)
                        Dim lngPers As String = dgvMain.Rows(e.RowIndex).Cells("ID_MA_Arbeitsmittel_VAZuw").Value.ToString
                        ' Both IDs go through Val. A row found for this equipment and row key
                        ' means the click edits it instead of inserting.
                        db.HoleDaten("Select * From MA_Arbeitsmittel_VAZuw Where ID_Arbeitsmittel = " & Val(strFldName) & " And ID_MA_Arbeitsmittel = " & Val(lngPers), False, False)

                        If db.AnzahlZeilen = 0 Then
                            Dim strMAName As String = dgvMain.Rows(e.RowIndex).Cells("Bezeichnung").Value.ToString
                            Dim strArbeitsmittel As String = dgvMain.Columns(e.ColumnIndex).ToolTipText
                            Dim dlgres As DialogResult

                            Dim cCount As Integer = dgvMain.Columns.GetColumnCount(DataGridViewElementStates.Displayed) - 1
                            For i As Integer = 0 To cCount
                                Dim cTest As String = dgvMain.Columns(i).Name
                            Next
                            ' ExportDialogResult holds the remembered answer for this tab. The PSA
                            ' tab reads and writes the same field, so an answer saved on one tab
                            ' also applies to the other.
                            If AppGlobals.TableNames.ExportDialogResult = Nothing Then
                                ' Usage code 2 is passed to frmQualiZuweisen for this tab. The
                                ' other tabs pass 1, 3, 4, 5 and 6.
                                dlgres = ShowChoiceDialog(strMAName, ResourceStrings.LookupString(3022), strArbeitsmittel, 2, AppGlobals.TableNames.ExportDialogResult)
                                If dlgres = Windows.Forms.DialogResult.Cancel Then Exit Sub
                            Else
                                dlgres = AppGlobals.TableNames.ExportDialogResult
                            End If
                            db.HoleDaten("MA_Arbeitsmittel_VAZuw", True, False)
                            Dim newrow As DataRow = db.Tabelle.NewRow
                            newrow.Item("ID_MA_Arbeitsmittel") = lngPers
                            newrow.Item("ID_Arbeitsmittel") = strFldName
                            db.Tabelle.Rows.Add(newrow)
                            db.Speichern("", Nothing)
                            ' The first column of the saved row is read as the new assignment's ID
                            ' and given to frmArbPruefZwng.
                            Dim lngNewID As Integer = newrow.Item(0)
                            If dlgres = Windows.Forms.DialogResult.Yes Then
                                With New frmArbPruefZwng
                                    .bVonTermine = False
                                    .ID = lngNewID
                                    FadeEffect.BeginFadeIn(Me, False)
                                    .ShowDialog()
                                    FadeEffect.BeginFadeOut(Me)
                                End With
                            End If
                            ApplyRowColors(True)
                        Else
                            'Edit
                            EditCurrentRow()
                        End If
                    End If
                ' This tab also has no combo-box gate.
                Case AppGlobals.SelectedTabNames.PSA
                    If dgvMain.Columns(e.ColumnIndex).CellType.FullName = "System.Windows.Forms.DataGridViewButtonColumn" Then
                        Dim ZWBerechtigung As Integer = AppGlobals.GetAccessRight("PSA")
                        ' Unlike the other tabs, PSA checks only the access right and the node
                        ' colour, not the "(VV)" company marker.
                        If ZWBerechtigung < 2 Or NavigationTree.SelectedNode.ForeColor = DatabaseUpdater.InheritedNodeColor Then
                            MsgBox("Keine Zuweisung durch Vertreter m" & ChrW(246) & "glich.", MsgBoxStyle.Information, MeldungsTitel)
                            Exit Sub
                        End If
                        Dim dgv As DataGridViewButtonColumn = dgvMain.Columns(e.ColumnIndex)
                        Dim strFldName As String = dgv.DataPropertyName
                        Dim db As New lorreVel.DBDaten(AppGlobals.FDB)
                        Dim lngPers As String = dgvMain.Rows(e.RowIndex).Cells("ID_MA_PSA_VAZuw").Value.ToString
                        ' The key pair is the PSA type from the column and ID_MA_PSA_VAZuw from
                        ' the row.
                        db.HoleDaten("Select * From MA_PSA_VAZuw Where ID_PSA_Typ = " & Val(strFldName) & " And ID_MA_PSA = " & Val(lngPers), False, False)
                        If db.AnzahlZeilen = 0 Then
                            Dim strMAName As String = dgvMain.Rows(e.RowIndex).Cells("MA_Name").Value.ToString
                            Dim strQuali As String = dgvMain.Columns(e.ColumnIndex).ToolTipText
                            Dim dlgres As DialogResult
                            Dim cCount As Integer = dgvMain.Columns.GetColumnCount(DataGridViewElementStates.Displayed) - 1
                            For i As Integer = 0 To cCount
                                Dim cTest As String = dgvMain.Columns(i).Name
                            Next
                            If AppGlobals.TableNames.ExportDialogResult = Nothing Then
                                ' Usage code 6 and resource text 15605 set up the question. The
                                ' remembered answer lives in ExportDialogResult, shared with
                                ' Arbeitsmittel2.
                                dlgres = ShowChoiceDialog(strMAName, ResourceStrings.LookupString(15605), strQuali, 6, AppGlobals.TableNames.ExportDialogResult)
                                If dlgres = Windows.Forms.DialogResult.Cancel Then Exit Sub
                            Else
                                dlgres = AppGlobals.TableNames.ExportDialogResult
                            End If
                            db.HoleDaten("MA_PSA_VAZuw", True, False)
                            Dim newrow As DataRow = db.Tabelle.NewRow
                            newrow.Item("ID_MA_PSA") = lngPers
                            newrow.Item("ID_PSA_Typ") = strFldName
                            db.Tabelle.Rows.Add(newrow)
                            db.Speichern("", Nothing)
                            Dim lngNewID As Integer = newrow.Item(0)
                            If dlgres = Windows.Forms.DialogResult.Yes Then
                                With New frmArbPruefZwng
                                    ' The same frmArbPruefZwng form serves both tabs. bAmType =
                                    ' False is set only here, for PSA.
                                    .bAmType = False
                                    .bVonTermine = False
                                    .ID = lngNewID
                                    FadeEffect.BeginFadeIn(Me, False)
                                    .ShowDialog()
                                    FadeEffect.BeginFadeOut(Me)
                                End With
                            End If
                            ApplyRowColors(True)
                        Else
                            'Edit
                            EditCurrentRow()
                        End If
                    End If
                ' Preventive (AMV) and aptitude (Eignung) examinations share one path. They differ
                ' only in the message wording, the remembered-answer field, the usage code (3 or
                ' 4) and bVorsorge.
                Case AppGlobals.SelectedTabNames.AMVUntersuchung, AppGlobals.SelectedTabNames.Eignungsuntersuchung
                    If CInt(CType(ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value) <> 1 Then Exit Sub
                    ' The right is read before the column check because the same value is later
                    ' passed to frmAmvVorKartei as PrmSt.
                    Dim ZWBerechtigung As Integer = AppGlobals.GetAccessRight("Qualifikation")
                    If dgvMain.Columns(e.ColumnIndex).CellType.FullName = "System.Windows.Forms.DataGridViewButtonColumn" Then
                        If ZWBerechtigung < 2 Or NavigationTree.SelectedNode.ForeColor = DatabaseUpdater.InheritedNodeColor Or dgvMain.Rows(e.RowIndex).Cells("ID_Firma").Value.ToString.Contains("(VV)") Then
                            If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.AMVUntersuchung Then
                                MsgBox("Keine Zuweisung durch Vertreter m" & ChrW(246) & "glich.", MsgBoxStyle.Information, MeldungsTitel)
                            Else
                                MsgBox("Keine Zuweisung als Vertreter m" & ChrW(246) & "glich.", MsgBoxStyle.Information, MeldungsTitel)
                            End If
                            Exit Sub
                        End If
                        Dim dgv As DataGridViewButtonColumn = dgvMain.Columns(e.ColumnIndex)
                        Dim strFldName As String = dgv.DataPropertyName
                        Dim lngPers As String = dgvMain.Rows(e.RowIndex).Cells("ID_Personal").Value.ToString
                        Dim db As New lorreVel.DBDaten(AppGlobals.FDB)
                        ' Existing examinations are matched on category ID and person ID in
                        ' Mitarbeiter_Untersuchungen.
                        db.HoleDaten("Select * From Mitarbeiter_Untersuchungen Where ID_AMVUnters_Kat = " & Val(strFldName) & " And ID_Personal = " & Val(lngPers), False, False)
                        If db.AnzahlZeilen = 0 Then
                            Dim strMAName As String = dgvMain.Rows(e.RowIndex).Cells("SPersonal").Value.ToString & ", " & dgvMain.Rows(e.RowIndex).Cells("VPersonal").Value.ToString
                            Dim strQuali As String = dgvMain.Columns(e.ColumnIndex).ToolTipText
                            Dim dlgres As DialogResult
                            ' AMV answers are remembered in SaveDialogResult and Eignung answers
                            ' in ImportDialogResult, so a choice made on one tab does not carry
                            ' over to the other.
                            If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.AMVUntersuchung Then
                                If AppGlobals.TableNames.SaveDialogResult = Nothing Then
                                    dlgres = ShowChoiceDialog(strMAName, "VA - Untersuchung " & ChrW(252) & "bernehmen?", strQuali, 3, AppGlobals.TableNames.SaveDialogResult)
                                    If dlgres = Windows.Forms.DialogResult.Cancel Then Exit Sub
                                Else
                                    dlgres = AppGlobals.TableNames.SaveDialogResult
                                End If
                            Else
                                If AppGlobals.TableNames.ImportDialogResult = Nothing Then
                                    dlgres = ShowChoiceDialog(strMAName, "Eignungs - Untersuchung " & ChrW(252) & "bernehmen?", strQuali, 4, AppGlobals.TableNames.ImportDialogResult)
                                    If dlgres = Windows.Forms.DialogResult.Cancel Then Exit Sub
                                Else
                                    dlgres = AppGlobals.TableNames.ImportDialogResult
                                End If
                            End If
                            db.HoleDaten("Mitarbeiter_Untersuchungen", True, False)
                            Dim newrow As DataRow = db.Tabelle.NewRow
                            newrow.Item("ID_Personal") = lngPers
                            newrow.Item("ID_AMVUnters_Kat") = strFldName
                            db.Tabelle.Rows.Add(newrow)
                            db.Speichern("", Nothing)
                            ' The new record's key is read by its column name,
                            ' ID_Personal_AMVUnters, then passed to the form as text.
                            Dim lngNewID As Integer = newrow.Item("ID_Personal_AMVUnters")
                            If dlgres = Windows.Forms.DialogResult.Yes Then
                                With New frmAmvVorKartei
                                    .ObjID = lngNewID.ToString
                                    ' The detail form is opened with ObjAction 1 for the new row.
                                    ' bVorsorge is True only on the AMV tab.
                                    .ObjAction = 1
                                    .MAName = strMAName
                                    .PrmSt = ZWBerechtigung
                                    If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.AMVUntersuchung Then
                                        .bVorsorge = True
                                    Else
                                        .bVorsorge = False
                                    End If
                                    FadeEffect.BeginFadeIn(Me, False)
                                    ' The form's OK result and its Anders flag are read, but
                                    ' nothing further happens in either case.
                                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                                        If .Anders Then
                                        End If
                                    End If
                                    FadeEffect.BeginFadeOut(Me)
                                End With
                            End If
                            ApplyRowColors(True)
                        Else
                            'Edit
                            EditCurrentRow()
                        End If
                    End If
                ' Instruction records follow the same pattern: combo gate, button column,
                ' "Qualifikation" right, then lookup by instruction interval and person.
                Case AppGlobals.SelectedTabNames.UnterwNachweis
                    If CInt(CType(ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value) <> 1 Then Exit Sub
                    If dgvMain.Columns(e.ColumnIndex).CellType.FullName = "System.Windows.Forms.DataGridViewButtonColumn" Then
                        Dim ZWBerechtigung As Integer = AppGlobals.GetAccessRight("Qualifikation")
                        If ZWBerechtigung < 2 Or NavigationTree.SelectedNode.ForeColor = DatabaseUpdater.InheritedNodeColor Or dgvMain.Rows(e.RowIndex).Cells("ID_Firma").Value.ToString.Contains("(VV)") Then
                            MsgBox("Keine Zuweisung durch Vertreter m" & ChrW(246) & "glich.", MsgBoxStyle.Information, MeldungsTitel)
                            Exit Sub
                        End If
                        Dim dgv As DataGridViewButtonColumn = dgvMain.Columns(e.ColumnIndex)
                        Dim strFldName As String = dgv.DataPropertyName
                        Dim lngPers As String = dgvMain.Rows(e.RowIndex).Cells("ID_Personal").Value.ToString
                        Dim db As New lorreVel.DBDaten(AppGlobals.FDB)
                        db.HoleDaten("Select * From Mitarbeiter_Unterweisungen Where ID_UnterweisungInterv = " & Val(strFldName) & " And ID_Personal = " & Val(lngPers), False, False)
                        If db.AnzahlZeilen = 0 Then
                            Dim strMAName As String = dgvMain.Rows(e.RowIndex).Cells("SPersonal").Value.ToString & ", " & dgvMain.Rows(e.RowIndex).Cells("VPersonal").Value.ToString
                            Dim strQuali As String = dgvMain.Columns(e.ColumnIndex).ToolTipText
                            Dim dlgres As DialogResult

                            ' InstructionDialogResult keeps this tab's remembered answer, which is
                            ' set through ShowChoiceDialog with usage code 5.
                            If AppGlobals.TableNames.InstructionDialogResult = Nothing Then
                                dlgres = ShowChoiceDialog(strMAName, "Unterweisung " & ChrW(252) & "bernehmen?", strQuali, 5, AppGlobals.TableNames.InstructionDialogResult)
                                If dlgres = Windows.Forms.DialogResult.Cancel Then Exit Sub
                            Else
                                dlgres = AppGlobals.TableNames.InstructionDialogResult
                            End If

                            db.HoleDaten("Mitarbeiter_Unterweisungen", True, False)
                            Dim newrow As DataRow = db.Tabelle.NewRow
                            newrow.Item("ID_Personal") = lngPers
                            newrow.Item("ID_UnterweisungInterv") = strFldName
                            db.Tabelle.Rows.Add(newrow)
                            ' The return value of Speichern is stored. frmMitarbeiterUNachweis is
                            ' opened with the instruction and person IDs rather than a new row ID.
                            Dim iNewRow As Integer = db.Speichern("", Nothing)
                            If dlgres = Windows.Forms.DialogResult.Yes Then
                                With New frmMitarbeiterUNachweis
                                    .strUName = strQuali
                                    .intUNr = strFldName
                                    .intPersId = lngPers
                                    .strMAName = strMAName
                                    FadeEffect.BeginFadeIn(Me, False)
                                    .ShowDialog()
                                    FadeEffect.BeginFadeOut(Me)
                                End With
                            End If
                            ApplyRowColors(True)
                        Else
                            'Edit
                            EditCurrentRow()
                        End If
                    End If
            End Select
        Catch ex As Exception
            ' Every exception from the steps above, including failed casts, missing cells and
            ' database errors, is passed to clsJvErr.jvErr instead of propagating to the grid
            ' event.
            clsJvErr.jvErr(ex, True, "", "", False, "+")
        Finally
            ' Theme is cleared on every exit path, including the early Exit Sub returns, so no tab
            ' code survives past a single click.
            AppGlobals.Theme = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Fires when no second click arrived in time. It runs the stored click once and clears it so a
    ''' later tick cannot replay it.
    ''' </summary>
    Private Sub OnDelayTimerTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrDoubleClick.Tick
        ' Stopping first keeps the timer from firing again while HandleCellAction shows modal
        ' dialogs.
        tmrDoubleClick.Stop()
        Call HandleCellAction(_objectOne, _cellEventArgs)
        _cellEventArgs = Nothing
        _objectOne = Nothing
    End Sub

    ''' <summary>
    ''' Delays the handling of a cell click. The first click only starts tmrDoubleClick and stores
    ''' the sender and arguments for OnDelayTimerTick.
    ''' </summary>
    Private Sub OnGridCellClickDelayed(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvMain.CellClick
        ' While _clickPending is True, the stored click, not the current one, is handled at once
        ' and the timer is cancelled. Exit Sub skips the storing below, so the stored values stay
        ' as they were.
        If _clickPending Then
            tmrDoubleClick.Stop()
            Call HandleCellAction(_objectOne, _cellEventArgs)
            Exit Sub
        Else
            ' The timer's interval sets how long a click waits before OnDelayTimerTick handles it.
            tmrDoubleClick.Start()
        End If
        ' The values are stored after the timer starts, but the timer cannot tick before this
        ' handler returns on the UI thread, so the tick always sees them.
        _cellEventArgs = e
        _objectOne = sender
    End Sub

End Class
