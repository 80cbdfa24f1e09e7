' Builds three shared lookup collections from database queries, opens a role assignment dialog for
' the unit selected in NavigationTree, rates and colours the status cells of dgvMain, and ends the
' session when the form closes. For the MitarbeiterEinsatz tab, ApplyRowColors reads LiFunkQuali,
' LiFunkUWNachweis and LiFunkVorEig to decide which columns are rated, so the three Load methods
' must have filled them before that tab is coloured. RestoreSelectionAndColors switches between
' coloured and plain cells and keeps the rows the user had selected. HandleFormClosing ends the
' session in a fixed order, then saves settings and calls SaveWindowLayout to store the window
' position and size.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each collection maps a value from the column shared by all three loaders to a second column.
    ''' NameValueCollection.Add appends rather than replaces, so a key that appears in two rows,
    ''' with values A and B, makes Get return "A,B".
    ''' </summary>
    Public Shared LiFunkQuali As Specialized.NameValueCollection
    Public Shared LiFunkUWNachweis As Specialized.NameValueCollection
    Public Shared LiFunkVorEig As Specialized.NameValueCollection

#Region "öffentliche Funktionen"
    ''' <summary>
    ''' Fills LiFunkQuali from one query, one entry per result row. The key comes from the same
    ''' column that the other two loaders use.
    ''' </summary>
    Private Sub LoadQualificationNameValues()
        Dim dbDaten As New lorreVel.DBDaten(AppGlobals.FDB)
        With LiFunkQuali
            ' Clearing first matters because Add appends. A reload without it would attach every
            ' value a second time to its key.
            .Clear()
            dbDaten.HoleDaten(ResourceStrings.LookupString(295002), True, False)
            For Each aktDR As DataRow In dbDaten.Tabelle.Rows
                ' A row whose key is already present adds its value to that key's comma-joined
                ' list and does not create a new entry.
                LiFunkQuali.Add(aktDR(ResourceStrings.LookupString(295331)).ToString, aktDR(ResourceStrings.LookupString(54450)).ToString)
            Next
        End With
    End Sub
    ''' <summary>
    ''' Same pattern as LoadQualificationNameValues, filling LiFunkUWNachweis from a different query
    ''' and value column.
    ''' </summary>
    Private Sub LoadUnterweisungNameValues()
        Dim dbDaten As New lorreVel.DBDaten(AppGlobals.FDB)
        With LiFunkUWNachweis
            .Clear()
            dbDaten.HoleDaten(ResourceStrings.LookupString(295317), True, False)
            For Each aktDR As DataRow In dbDaten.Tabelle.Rows
                LiFunkUWNachweis.Add(aktDR(ResourceStrings.LookupString(295331)).ToString, aktDR(ResourceStrings.LookupString(320171)).ToString)
            Next
        End With
    End Sub
    ''' <summary>
    ''' Same pattern again, filling LiFunkVorEig. Its value column is also the one ApplyRowColors
    ''' uses to look up minima for this key.
    ''' </summary>
    Private Sub LoadVorEigNameValues()
        Dim dbDaten As New lorreVel.DBDaten(AppGlobals.FDB)
        With LiFunkVorEig
            .Clear()
            dbDaten.HoleDaten(ResourceStrings.LookupString(295409), True, False)
            For Each aktDR As DataRow In dbDaten.Tabelle.Rows
                LiFunkVorEig.Add(aktDR(ResourceStrings.LookupString(295331)).ToString, aktDR(ResourceStrings.LookupString(14062)).ToString)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Opens the role assignment dialog for the node selected in NavigationTree and rebuilds the table only
    ''' when the dialog returns OK.
    ''' </summary>
    Private Sub EditFunctionForUnit(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFunktionenMitarbeiterEinsatz.Click, btnFunktionenQuali.Click, btnFunktionenUWNachweise.Click, btnFunktionenVorsorgen.Click, btnFunktionenEignu.Click, btnFunktionenArbeitsmittelPg.Click

        ' Mode 2 is the default. The node colour checks below can only lower it to 1 or cancel the
        ' action, and they run only after DatabaseUpdater.AlreadyResolved and only when the tree
        ' has nodes. Without a selected node there is no unit, and nothing opens.
        If NavigationTree.SelectedNode Is Nothing Then Exit Sub
        Dim Modus As Integer = 2
        If DatabaseUpdater.AlreadyResolved Then
            If NavigationTree.Nodes.Count > 0 Then
                ' A node drawn in DatabaseUpdater.LockedNodeColor cannot be edited. The user gets a message
                ' and no dialog opens.
                If NavigationTree.SelectedNode.ForeColor = DatabaseUpdater.LockedNodeColor Then
                    MsgBox(ResourceStrings.LookupString(295388), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
                If NavigationTree.SelectedNode.ForeColor = DatabaseUpdater.ReadOnlyNodeColor Then Modus = 1
            End If
        End If
        ' The dialog gets the node's Tag converted with CInt as the unit number, the node text for
        ' display, and the chosen mode. A Tag that CInt cannot convert throws here.
        Dim NeueQualifikation As New frmMAFunktionzuOE(CInt(NavigationTree.SelectedNode.Tag), NavigationTree.SelectedNode.Text, Modus)
        ' The fade starts before ShowDialog, and ShowDialog blocks until the dialog closes. The
        ' fade-out therefore follows every close, whatever the result.
        FadeEffect.BeginFadeIn(Me, False)
        Dim DR As DialogResult = NeueQualifikation.ShowDialog()

        FadeEffect.BeginFadeOut(Me)
        ' On any result other than OK the table keeps its current content.
        If DR = Windows.Forms.DialogResult.OK Then
            Me.BuildTable()
        End If

    End Sub
    ''' <summary>
    ''' Repeats the logic of EditFunctionForUnit line for line. It has no Handles clause, so it runs
    ''' only for events it is attached to at run time.
    ''' </summary>
    Private Sub EditFunctionForUnitSecond(ByVal sender As Object, ByVal e As System.EventArgs)

        If NavigationTree.SelectedNode Is Nothing Then Exit Sub
        Dim Modus As Integer = 2
        If DatabaseUpdater.AlreadyResolved Then
            If NavigationTree.Nodes.Count > 0 Then
                If NavigationTree.SelectedNode.ForeColor = DatabaseUpdater.LockedNodeColor Then
                    MsgBox(ResourceStrings.LookupString(295388), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
                If NavigationTree.SelectedNode.ForeColor = DatabaseUpdater.ReadOnlyNodeColor Then Modus = 1
            End If
        End If
        Dim NeueQualifikation As New frmMAFunktionzuOE(CInt(NavigationTree.SelectedNode.Tag), NavigationTree.SelectedNode.Text, Modus)
        FadeEffect.BeginFadeIn(Me, False)
        Dim DR As DialogResult = NeueQualifikation.ShowDialog()

        FadeEffect.BeginFadeOut(Me)
        If DR = Windows.Forms.DialogResult.OK Then
            Me.BuildTable()
        End If

    End Sub

    ''' <summary>
    ''' When checked, the whole grid is rated and coloured again. When unchecked, the colour of
    ''' every visible cell is reset while the user's row selection is kept.
    ''' </summary>
    Private Sub RestoreSelectionAndColors(ByVal sender As Object, ByVal e As EventArgs) Handles EnableCheckBox.CheckedChanged
        Dim Zeilen As New List(Of Integer)
        If EnableCheckBox.Checked Then
            ' The wait cursor covers the full rating pass. ApplyRowColors also resets the cursor
            ' in its Finally block.
            Me.Cursor = Cursors.WaitCursor
            ApplyRowColors(True)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' Row indices are recorded before ClearSelection, because after clearing there is no way
        ' to know which rows were selected.
        For i = 0 To dgvMain.SelectedRows.Count - 1
            Zeilen.Add(dgvMain.SelectedRows(i).Index)
        Next

        dgvMain.ClearSelection()
        For ZeileI = 0 To dgvMain.Rows.Count - 1
            For SpaltenI = 0 To dgvMain.Columns.Count - 1
                If dgvMain.Columns(SpaltenI).Visible Then
                    ' Setting a style colour to Nothing gives Color.Empty, so the cell falls back
                    ' to its inherited default colours. Cells in hidden columns keep whatever was
                    ' set before.
                    dgvMain.Rows(ZeileI).Cells(SpaltenI).Style.BackColor = Nothing
                    dgvMain.Rows(ZeileI).Cells(SpaltenI).Style.SelectionBackColor = Nothing
                End If
            Next
        Next
        dgvMain.Refresh()
        ' The indices stay valid because no rows are added or removed in between.
        For i = 0 To Zeilen.Count - 1
            dgvMain.Rows(Zeilen(i)).Selected = True
        Next
    End Sub

    ''' <summary>
    ''' Rates every button or checkbox cell in dgvMain by status code (0 to 3) and colours it. With
    ''' FarbenAuch False, only the status values are written and cell styles stay unchanged.
    ''' </summary>
    Private Sub ApplyRowColors(Optional ByVal FarbenAuch As Boolean = True)
        ' These two colours are assigned only for codes 1, 2 and 3. A cell with code 0 uses the
        ' fixed grey pair below and never reads them.
        Dim Zellfarbe As Color
        Dim Auswahlfarbe As Color
        Dim AnzZeilen As Integer = dgvMain.Rows.Count
        Dim Zeilen As New List(Of Integer)
        Try
            ' The selection is saved and cleared before the pass and restored at the end, as in
            ' RestoreSelectionAndColors.
            For i = 0 To dgvMain.SelectedRows.Count - 1
                Zeilen.Add(dgvMain.SelectedRows(i).Index)
            Next
            dgvMain.ClearSelection()
            Dim Wert As String = ""
            Dim Eignung As String = ""
            Dim Funktion As String = ""
            Dim StartFunktion As String = ""

            Dim eineUZeile As Boolean = False
            Dim StatusText As String = ""
            ' Ten data holders are created up front. Only the ones the active tab needs are filled
            ' below, and the others stay unloaded.
            Dim dbHäufigkeiten As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim dbMinima As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim dbUWHäufigkeiten As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim dbUWMinima As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim dbQuaFunktionen As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim dbUWFunktionen As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim dbEigDef As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim dbVorEigMinima As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim dbEinsatzQuaAMVU As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim dbVorEigHäufigkeiten As New lorreVel.DBDaten(AppGlobals.FDB)

            Dim aktQualifikation As String = ""
            Dim aktMA As String = ""
            Dim Bemerkung As String = ""
            Dim aktSpalte As String = ""
            Dim alleDa As Boolean
            Dim Farbcode As DatabaseMaintenance.ReportSection
            Dim FärbungWert As String
            ' Each listed tab sets four name strings. AMVUntersuchung, Eignungsuntersuchung and
            ' Arbeitsmittel leave all four empty.
            Select Case AppGlobals.ActiveTab
                Case AppGlobals.SelectedTabNames.Qualifikationen
                    Wert = ResourceStrings.LookupString(295181)
                    Eignung = ResourceStrings.LookupString(54450)
                    Funktion = ResourceStrings.LookupString(295282)
                    StartFunktion = ResourceStrings.LookupString(12573)
                Case AppGlobals.SelectedTabNames.Arbeitsmittel2
                    Wert = ResourceStrings.LookupString(1036)
                    Eignung = ResourceStrings.LookupString(1092)
                    Funktion = ResourceStrings.LookupString(15960)
                    StartFunktion = ResourceStrings.LookupString(3022)
                Case AppGlobals.SelectedTabNames.PSA
                    Wert = ResourceStrings.LookupString(2860)
                    Eignung = ResourceStrings.LookupString(14864)
                    Funktion = ResourceStrings.LookupString(15960)
                    StartFunktion = ResourceStrings.LookupString(15605)
                Case AppGlobals.SelectedTabNames.UnterwNachweis
                    Wert = ResourceStrings.LookupString(295288)
                    Eignung = ResourceStrings.LookupString(54418)
                    Funktion = ResourceStrings.LookupString(81206)
                    StartFunktion = ResourceStrings.LookupString(80141)
                Case AppGlobals.SelectedTabNames.MitarbeiterEinsatz
                    Wert = ResourceStrings.LookupString(295181)
                    Eignung = ResourceStrings.LookupString(54450)
                    Funktion = ResourceStrings.LookupString(295282)
                    StartFunktion = ResourceStrings.LookupString(12573)
                Case AppGlobals.SelectedTabNames.AMVUntersuchung
                Case AppGlobals.SelectedTabNames.Eignungsuntersuchung
                Case AppGlobals.SelectedTabNames.Arbeitsmittel
            End Select
            'Lade und fülle die Daten je nach Reiter
            If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.MitarbeiterEinsatz Then
                dbHäufigkeiten.HoleDaten(ResourceStrings.LookupString(54104), True, False)
                dbMinima.HoleDaten(ResourceStrings.LookupString(53439), True, False)
                dbUWHäufigkeiten.HoleDaten(ResourceStrings.LookupString(53293), True, False)
                dbUWMinima.HoleDaten(ResourceStrings.LookupString(53260), True, False)
                dbQuaFunktionen.HoleDaten(ResourceStrings.LookupString(295002), True, False)
                dbUWFunktionen.HoleDaten(ResourceStrings.LookupString(295253), True, False)
                dbEigDef.HoleDaten(ResourceStrings.LookupString(295409), True, False)
                dbVorEigMinima.HoleDaten(ResourceStrings.LookupString(296625), True, False)
                dbEinsatzQuaAMVU.HoleDaten(ResourceStrings.LookupString(54508), True, False)
                dbVorEigHäufigkeiten.HoleDaten(ResourceStrings.LookupString(54519), True, False)
            End If
            If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Qualifikationen Then
                dbHäufigkeiten.HoleDaten(ResourceStrings.LookupString(54104), True, False)
                dbMinima.HoleDaten(ResourceStrings.LookupString(53439), True, False)
            End If
            If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Arbeitsmittel2 Then
                dbHäufigkeiten.HoleDaten(ResourceStrings.LookupString(296595), True, False)
                dbMinima.HoleDaten(ResourceStrings.LookupString(296587), True, False)
            End If
            If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.PSA Then
                dbHäufigkeiten.HoleDaten(ResourceStrings.LookupString(296686), True, False)
                dbMinima.HoleDaten(ResourceStrings.LookupString(53440), True, False)
            End If
            If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.UnterwNachweis Then
                dbUWHäufigkeiten.HoleDaten(ResourceStrings.LookupString(53293), True, False)
                dbUWMinima.HoleDaten(ResourceStrings.LookupString(53260), True, False)
            End If
            ' Both examination tabs share the same three tables: frequencies, minima and
            ' assignments.
            If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.AMVUntersuchung Or AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Eignungsuntersuchung Then
                dbVorEigHäufigkeiten.HoleDaten(ResourceStrings.LookupString(54519), True, False)
                dbVorEigMinima.HoleDaten(ResourceStrings.LookupString(296625), True, False)
                dbEinsatzQuaAMVU.HoleDaten(ResourceStrings.LookupString(54508), True, False)
            End If
            Dim Spaltenname As String
            For ZeileI = 0 To dgvMain.Rows.Count - 1
                For Each aktColumn As DataGridViewColumn In dgvMain.Columns

                    Dim istEditCell As Boolean = False
                    ' Only button and checkbox columns can be rated. All other columns are skipped
                    ' entirely and keep their styles.
                    If TypeOf aktColumn Is DataGridViewButtonColumn Then
                        istEditCell = True
                    End If
                    If TypeOf aktColumn Is DataGridViewCheckBoxColumn Then
                        istEditCell = True
                    End If

                    If istEditCell Then
                        eineUZeile = False
                        ' On the listed tabs, any visible edit column is rated. On
                        ' MitarbeiterEinsatz, a column is rated only when its name is a key with a
                        ' non-empty value in at least one of the three lookup collections.
                        ' Arbeitsmittel matches no case, so its edit cells always get the white
                        ' style below.
                        Select Case AppGlobals.ActiveTab
                            Case AppGlobals.SelectedTabNames.Qualifikationen, AppGlobals.SelectedTabNames.PSA, _
                                AppGlobals.SelectedTabNames.UnterwNachweis, AppGlobals.SelectedTabNames.AMVUntersuchung, _
                                AppGlobals.SelectedTabNames.Eignungsuntersuchung, AppGlobals.SelectedTabNames.Arbeitsmittel2
                                If dgvMain.Columns(aktColumn.Index).Visible = True Then
                                    eineUZeile = True
                                End If
                            Case AppGlobals.SelectedTabNames.MitarbeiterEinsatz
                                aktSpalte = dgvMain.Columns(aktColumn.Index).Name
                                FärbungWert = LiFunkQuali.Get(aktSpalte)
                                If FärbungWert IsNot Nothing Then
                                    ' Count here counts the characters of the joined string, so
                                    ' any non-empty value qualifies the column.
                                    If FärbungWert.Count > 0 Then
                                        eineUZeile = True
                                    End If
                                End If

                                FärbungWert = LiFunkUWNachweis.Get(aktSpalte)
                                If FärbungWert IsNot Nothing Then
                                    If FärbungWert.Count > 0 Then
                                        eineUZeile = True
                                    End If
                                End If
                                FärbungWert = LiFunkVorEig.Get(aktSpalte)
                                If FärbungWert IsNot Nothing Then
                                    If FärbungWert.Count > 0 Then
                                        eineUZeile = True
                                    End If
                                End If

                        End Select

                        If eineUZeile Then
                            'Kann eine Edit-Zelle sein.
                            aktQualifikation = dgvMain.Columns(aktColumn.Index).Name

                            If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Arbeitsmittel2 Then
                                ' The column that holds the row's key depends on the tab: two tabs
                                ' have their own key column, and every other tab uses a shared
                                ' one.
                                aktMA = dgvMain.Rows(ZeileI).Cells(ResourceStrings.LookupString(49221)).Value.ToString
                            ElseIf AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.PSA Then
                                aktMA = dgvMain.Rows(ZeileI).Cells(ResourceStrings.LookupString(49557)).Value.ToString
                            Else
                                aktMA = dgvMain.Rows(ZeileI).Cells(ResourceStrings.LookupString(81017)).Value.ToString
                            End If

                            alleDa = False
                            ' Both values are reset for each cell, so one cell's result never
                            ' carries over to the next.
                            Farbcode = 0
                            If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.MitarbeiterEinsatz Then

                                ' The filter text is built by joining a stored prefix with the
                                ' column name, and the result is passed to DataTable.Select. Every
                                ' function row that matches is checked.
                                Dim Abgleich = dbQuaFunktionen.Tabelle.Select(ResourceStrings.LookupString(296647) & aktSpalte)

                                Dim einFarbcode As DatabaseMaintenance.ReportSection

                                einFarbcode = 0

                                ' The cell keeps the highest code over all matches. Any single
                                ' match that returns 0 sets alleDa, which is applied at the end.
                                For Each aktRow As DataRow In Abgleich ' Es kann durchaus mehrere Minima zu einer Funktion geben !!!

                                    einFarbcode = DatabaseMaintenance.GetRecordStatus(aktMA, aktRow(ResourceStrings.LookupString(54450)).ToString, StatusText, Bemerkung, AppGlobals.ActiveTab, _
                                                            dbHäufigkeiten.Tabelle, dbMinima.Tabelle, _
                                                            DateTime.MinValue, "")
                                    If einFarbcode = 0 Then
                                        alleDa = True
                                    End If
                                    If einFarbcode > Farbcode Then
                                        Farbcode = einFarbcode
                                    End If
                                Next

                                Dim UWAbgleich = dbUWFunktionen.Tabelle.Select(ResourceStrings.LookupString(296503) & aktSpalte)

                                If UWAbgleich.Count > 0 Then
                                    For Each aktRow As DataRow In UWAbgleich ' Es kann durchaus mehrere Minima zu einer Funktion geben !!!

                                        ' Instruction records are checked against the instruction
                                        ' frequency and minima tables. The fixed tab value 21 is
                                        ' passed instead of ActiveTab.
                                        einFarbcode = DatabaseMaintenance.GetRecordStatus(aktMA, aktRow(ResourceStrings.LookupString(320171)).ToString, StatusText, Bemerkung, 21, _
                                                                dbUWHäufigkeiten.Tabelle, dbUWMinima.Tabelle, _
                                                                DateTime.MinValue, "")

                                        If einFarbcode = 0 Then
                                            alleDa = True
                                        End If
                                        If einFarbcode > Farbcode Then
                                            Farbcode = einFarbcode
                                        End If
                                    Next
                                End If
                                ' Examination checks use the same filter prefix as the instruction
                                ' check, applied to the examination definition table.
                                Dim EignungsAbgleich = dbEigDef.Tabelle.Select(ResourceStrings.LookupString(296503) & aktSpalte)
                                If EignungsAbgleich.Count > 0 Then
                                    Dim MinimumBuchstabe As Integer = 0
                                    Dim LetzteEignungsuntersuchung As DateTime = DateTime.MaxValue
                                    For Each aktRow As DataRow In EignungsAbgleich
                                        Dim EignungsMinimaAbgleich = dbVorEigMinima.Tabelle.Select(ResourceStrings.LookupString(296486) & aktRow(ResourceStrings.LookupString(14062)).ToString)
                                        If EignungsMinimaAbgleich.Count > 0 Then
                                            ' If several minima rows match, only the first one is
                                            ' used.
                                            MinimumBuchstabe = EignungsMinimaAbgleich(0)(ResourceStrings.LookupString(54285))
                                        End If
                                        Dim VorsorgeAbgleich = dbEinsatzQuaAMVU.Tabelle.Select(ResourceStrings.LookupString(54278) & aktRow(ResourceStrings.LookupString(14062)).ToString & ResourceStrings.LookupString(54396) & aktMA)
                                        ' A status is computed only when exactly one assignment
                                        ' row exists for this examination and this key. With zero
                                        ' or several rows, the code is 0 and alleDa is set.
                                        If VorsorgeAbgleich.Count = 1 Then
                                            Dim VorEigStefiDatumAbgleich As DataRow() = dbVorEigHäufigkeiten.Tabelle.Select(ResourceStrings.LookupString(54381) & VorsorgeAbgleich(0)(ResourceStrings.LookupString(14056)).ToString)
                                            einFarbcode = DatabaseMaintenance.GetValidityState(VorEigStefiDatumAbgleich, MinimumBuchstabe, StatusText, ResourceStrings.LookupString(43940))
                                        Else
                                            einFarbcode = 0
                                            alleDa = True
                                        End If

                                        ' As with the other checks, the highest code wins across
                                        ' all examination rows.
                                        If einFarbcode > Farbcode Then
                                            Farbcode = einFarbcode
                                        End If
                                    Next


                                End If
                            Else
                                Select Case AppGlobals.ActiveTab
                                    Case AppGlobals.SelectedTabNames.Qualifikationen, AppGlobals.SelectedTabNames.PSA, _
                                        AppGlobals.SelectedTabNames.Arbeitsmittel2
                                        ' On these three tabs, a single status call with the tab's
                                        ' own frequency and minima tables decides the cell.
                                        Farbcode = DatabaseMaintenance.GetRecordStatus(aktMA, aktQualifikation, StatusText, Bemerkung, AppGlobals.ActiveTab, _
                                                               dbHäufigkeiten.Tabelle, dbMinima.Tabelle, _
                                                               DateTime.MinValue, "")
                                    Case AppGlobals.SelectedTabNames.UnterwNachweis
                                        Farbcode = DatabaseMaintenance.GetRecordStatus(aktMA, aktQualifikation, StatusText, Bemerkung, AppGlobals.ActiveTab, _
                                                               dbUWHäufigkeiten.Tabelle, dbUWMinima.Tabelle, _
                                                               DateTime.MinValue, "")

                                    Case AppGlobals.SelectedTabNames.AMVUntersuchung, AppGlobals.SelectedTabNames.Eignungsuntersuchung
                                        ' Examination tabs match the column name against the
                                        ' assignments for this row's key and against the minima
                                        ' table.
                                        Dim VorsorgeAbgleich = dbEinsatzQuaAMVU.Tabelle.Select(ResourceStrings.LookupString(54278) & aktQualifikation.ToString & ResourceStrings.LookupString(54396) & aktMA)
                                        Dim EignungsAbgleich2 = dbVorEigMinima.Tabelle.Select(ResourceStrings.LookupString(296494) & aktQualifikation.ToString)
                                        Dim LetzteEignungsuntersuchung As Integer = 0
                                        ' A code is computed only when exactly one minima row
                                        ' matches. Otherwise Farbcode keeps its reset value of 0.
                                        If EignungsAbgleich2.Count = 1 Then
                                            If EignungsAbgleich2.Count = 1 Then
                                                LetzteEignungsuntersuchung = CInt(EignungsAbgleich2(0)(ResourceStrings.LookupString(54285)).ToString)
                                            End If
                                            ' Without an assignment the code is 0, even though a
                                            ' minimum exists.
                                            If VorsorgeAbgleich.Count > 0 Then
                                                Dim VorEigStefiDatumAbgleich As DataRow() = dbVorEigHäufigkeiten.Tabelle.Select(ResourceStrings.LookupString(54381) & VorsorgeAbgleich(0)(ResourceStrings.LookupString(14056)).ToString)
                                                Farbcode = DatabaseMaintenance.GetValidityState(VorEigStefiDatumAbgleich, LetzteEignungsuntersuchung, StatusText, ResourceStrings.LookupString(43940))
                                            Else
                                                Farbcode = 0
                                            End If
                                        End If

                                End Select
                            End If

                            ' Example: one function returns 0 and sets alleDa, another returns 1.
                            ' The maximum is 1, and this step raises it to 3. A code of 0 stays 0,
                            ' and a code of 3 is unchanged.
                            If alleDa = True And Farbcode < 3 And Farbcode > 0 Then
                                Farbcode = 3
                            End If
                            ' Codes 1 to 3 each map to a background and selection colour pair.
                            ' Code 0 is handled by the grey branch below.
                            Select Case Farbcode
                                Case 1
                                    Zellfarbe = Level1BackColor
                                    Auswahlfarbe = Level1SelectionColor
                                Case 3
                                    Zellfarbe = Level3BackColor
                                    Auswahlfarbe = Level3SelectionColor
                                Case 2
                                    Zellfarbe = Level2BackColor
                                    Auswahlfarbe = Level2SelectionColor
                            End Select

                            ' Except on Arbeitsmittel and MitarbeiterEinsatz, the code is written
                            ' to a companion cell. That cell is named by a stored prefix followed
                            ' by the column name, and the write happens even when FarbenAuch is
                            ' False.
                            If Not (AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Arbeitsmittel) And Not (AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.MitarbeiterEinsatz) Then
                                Spaltenname = dgvMain.Columns(aktColumn.Index).Name
                                dgvMain.Rows(ZeileI).Cells(ResourceStrings.LookupString(135918) & Spaltenname).Value = Farbcode
                            End If

                            If FarbenAuch Then
                                ' Code 0 gives light grey with a grey selection. Any code from 1
                                ' to 3 gives its level colours.
                                If Farbcode > 0 Then
                                    dgvMain.Rows(ZeileI).Cells(aktColumn.Index).Style.BackColor = Zellfarbe
                                    dgvMain.Rows(ZeileI).Cells(aktColumn.Index).Style.SelectionBackColor = Auswahlfarbe
                                Else
                                    dgvMain.Rows(ZeileI).Cells(aktColumn.Index).Style.BackColor = Color.LightGray
                                    dgvMain.Rows(ZeileI).Cells(aktColumn.Index).Style.SelectionBackColor = Color.Gray
                                End If
                            End If

                        Else
                            ' Edit cells that are not rated get a white background with a light
                            ' grey selection colour.
                            If FarbenAuch Then
                                dgvMain.Rows(ZeileI).Cells(aktColumn.Index).Style.BackColor = Color.White
                                dgvMain.Rows(ZeileI).Cells(aktColumn.Index).Style.SelectionBackColor = Color.LightGray

                            End If
                        End If
                    End If
                Next aktColumn

            Next
            ' The saved selection is restored only when the pass finishes without an exception.
            For i = 0 To Zeilen.Count - 1
                dgvMain.Rows(Zeilen(i)).Selected = True
            Next
        Catch ex As Exception
            ' Any exception ends the whole pass. Cells not reached keep their earlier colours and
            ' values, and the error is passed to jvErr.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            ' The cursor is reset on every exit, including after an error.
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try

            Me.Cursor = Cursors.WaitCursor
            ' zgi is disabled and znl stopped before any database work or prompt runs.
            zgi.Enabled = False
            znl.Stop()
            ' This block runs only when the stored program version contains a given marker. It
            ' then needs the connection to exist and be connected, and a user ID of 0 or more.
            If My.Settings.appProgramVersion.Contains(ResourceStrings.LookupString(869)) Then
                If AppGlobals.DataConnection IsNot Nothing Then
                    If AppGlobals.DataConnection.IstVerbunden Then
                        If lorreVel.JVDB.gSQLAktUserID > -1 Then
                            Dim DBWegweiser As New lorreVel.DBDaten(AppGlobals.DataConnection)
                            DBWegweiser.HoleDaten(ResourceStrings.LookupString(296468) & lorreVel.JVDB.gSQLAktUserID, True, False)
                            ' The flag is cleared and saved only when the query returns exactly
                            ' one row for the current user. With no rows or several rows, nothing
                            ' is written.
                            If DBWegweiser.AnzahlZeilen = 1 Then
                                DBWegweiser.Tabelle.Rows(0)(ResourceStrings.LookupString(249042)) = False
                                DBWegweiser.Speichern("", Nothing)
                            End If

                        End If
                    End If
                End If
            End If

            If AppGlobals.FDB IsNot Nothing Then
                If AppGlobals.FDB.IstVerbunden Then
                    Dim ObAlleWa As Boolean = True
                    ' Cancel keeps the form open, still connected, and re-enables zgi. The rest
                    ' runs only after OK.
                    If MsgBox(ResourceStrings.LookupString(296560), MsgBoxStyle.OkCancel, ResourceStrings.LookupString(29299)) = MsgBoxResult.Cancel Then
                        e.Cancel = True
                        Me.Cursor = Cursors.Default
                        zgi.Enabled = True
                        Exit Sub
                    End If
                    ' These steps run in this order: counts are written to file while FDB is still
                    ' connected, FDB is disconnected, and then the update file is replaced.
                    DatabaseUpdater.SyncCountsToFile()
                    AppGlobals.FDB.Trennen()
                    DatabaseUpdater.ReplaceUpdateFile()

                End If

                ' The secondary connection is checked only when FDB exists, because this block is
                ' nested inside that check. After disconnecting, a garbage collection runs and
                ' pending window messages are processed.
                If AppGlobals.SecondaryConnection IsNot Nothing Then
                    If AppGlobals.SecondaryConnection.IstVerbunden Then
                        AppGlobals.SecondaryConnection.Trennen()
                        GC.Collect()
                        Application.DoEvents()
                    End If
                End If

            End If
            ' Stores the running version as Major, Minor and Build joined by a stored separator.
            ' For version 3.2.15, that is 3, separator, 2, separator, 15.
            My.Settings.usrLstPrgVersion = My.Application.Info.Version.Major & ResourceStrings.LookupString(22237) & My.Application.Info.Version.Minor & ResourceStrings.LookupString(22237) & My.Application.Info.Version.Build

            ' SettingsStore.SaveSettings runs before SaveWindowLayout. SaveWindowLayout then saves
            ' My.Settings once more with the window values included.
            SettingsStore.SaveSettings()
            DatabaseUpdater.ReleaseRegistryKey()
            SaveWindowLayout()
            DatabaseUpdater.ApplyDebugSettings()
        Catch ex As Exception
            ' An error here is only logged. e.Cancel is not set, so the form still closes.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

#End Region

#Region "private Funktionen"


    Private Sub SaveWindowLayout()
        Try
            ' When maximized, only the flag is stored and the last normal size is kept. Restoring
            ' from maximized therefore goes back to that earlier size.
            If Me.WindowState = FormWindowState.Maximized Then
                My.Settings.frmMainMax = True
            Else
                My.Settings.frmMainSize = Me.Size
                My.Settings.frmMainMax = False
            End If
            ' The point is read from a settings entry picked by a stored name, passed with the
            ' form to StoreNormalLocation, and then written to frmMain.
            Dim PunktFormAufPositionA As Point = My.Settings(ResourceStrings.LookupString(31771))
            DatabaseUpdater.StoreNormalLocation(Me, PunktFormAufPositionA)
            My.Settings.frmMain = PunktFormAufPositionA

            ' The tree width is taken from the splitter distance of MainSplitContainer and restored from
            ' MainTreeWidth.
            My.Settings.MainTreeWidth = MainSplitContainer.SplitterDistance

            ' Nothing above reaches disk until this Save call. An exception before it leaves the
            ' stored layout unchanged.
            My.Settings.Save()
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
#End Region
End Class
