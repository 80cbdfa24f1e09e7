' Loads and formats a grid of records for the current ObjID, and handles the buttons and dialogs
' around the grids. LoadPsaGrid reads rows through DBDaten and adds a computed status and an
' inspection text to each row. It then binds the table, sets up the visible columns and calls
' FormatGridRows, which turns the status and a date column into an icon, tooltips and a text
' colour. Edit paths (button, double-click, Enter) pass ConfirmSave before EditSelectedRecord,
' which reloads the grid when its dialog returns OK. Add, schedule and report handlers first
' require a saved record (ObjID not Nothing), and UpdateButtonStates picks its button set from
' DatabaseUpdater.CaseModePsa.
Imports System.Data.Common
Imports System.Data.SqlClient
Imports lorreVel.clsJvGlobe
Imports Basisklassen
Imports lorreVel


Partial Public Class PsaForm
    Inherits frmParGrand


    ''' <summary>
    ''' Rebuilds PsaGrid from scratch: unbind, query, extend and fill the table, rebind, then set
    ''' columns and formatting. The two added columns must exist and be filled before binding,
    ''' because the column setup and FormatGridRows below index them by name.
    ''' </summary>
    Private Sub LoadPsaGrid()

        Try
            Dim Kuerzel As String = ""
            Dim LastInspection As String = ""
            Dim Zuordnung As String = ""
            Dim Anlagentyp As String

            ' Intervall is one hundredth of the grid width and is the unit for every column width
            ' below; a grid 850 wide gives CInt(8.5) = 8, since CInt rounds halves to even.
            Dim Intervall As Integer = CInt(PsaGrid.Width / 100)
            Dim ArbeitsmittelID As String = ""

            ' TmpDbD loads a second table that is only passed to GetRecordStatus for each row,
            ' next to PsaData.Tabelle.
            Dim TmpDbD As New DBDaten(AppGlobals.FDB)

            ' Unbinding first means the table is changed below while no grid is showing it, and
            ' the grid is bound again only once every row has its values.
            PsaGrid.DataSource = Nothing
            TmpDbD.HoleDaten(ResourceStrings.LookupString(388227), True, False)


            ' The query is a resource-string prefix with ObjID appended, so it selects only the
            ' rows belonging to the current object.
            ArbeitsmittelID = ResourceStrings.LookupString(388327) & ObjID
            PsaData.HoleDaten(ArbeitsmittelID, True, False)
            PsaData.Tabelle.TableName = ResourceStrings.LookupString(14894)

            ' Two columns are added: a Short for the status code and a String for the inspection
            ' text. Both are filled per row in the loop and read back by FormatGridRows.
            PsaData.Tabelle.Columns.Add(ResourceStrings.LookupString(152219), GetType(Short))
            PsaData.Tabelle.Columns.Add(ResourceStrings.LookupString(152195), GetType(String))

            For Each TbRo As DataRow In PsaData.Tabelle.Rows

                Kuerzel = ""
                Anlagentyp = TbRo.Item(ResourceStrings.LookupString(14864)).ToString


                Dim lDueInDays As DatabaseMaintenance.ReportSection

                ' GetRecordStatus gets the current object, the row's type and both tables, and
                ' returns a ReportSection. LastInspection, as it stands after the call, is what
                ' gets written into the row.
                lDueInDays = DatabaseMaintenance.GetRecordStatus(ObjID, Anlagentyp, LastInspection, Zuordnung, AppGlobals.SelectedTabNames.PSA, PsaData.Tabelle, TmpDbD.Tabelle, Date.MinValue, "")

                ' The enum is stored as its number in the Short column; FormatGridRows reads it
                ' back with CInt and casts it to ReportSection again.
                TbRo.Item(ResourceStrings.LookupString(152219)) = lDueInDays

                TbRo.Item(ResourceStrings.LookupString(152195)) = LastInspection
                ' Rows whose value in this column is anything but 1 get a resource-string prefix
                ' put in front of their name text. A DBNull or non-numeric value there makes CInt
                ' throw, which ends the whole load in the Catch below.
                If CInt(TbRo.Item(ResourceStrings.LookupString(54457))) <> 1 Then
                    TbRo.Item(ResourceStrings.LookupString(13887)) = ResourceStrings.LookupString(152202) & TbRo.Item(ResourceStrings.LookupString(13887)).ToString
                End If
            Next


            ' Only the form's sort fields are set here; nothing in this method applies them to the
            ' grid.
            SortDirection = System.Data.SqlClient.SortOrder.Descending
            SortColumn = ResourceStrings.LookupString(15960)

            ' Binding makes the grid generate one column per table column, including the two added
            ' above.
            PsaGrid.DataSource = PsaData.Tabelle


            Dim colCount As Integer
            colCount = PsaGrid.Rows.Count

            With PsaGrid
                ' Every generated column is hidden first, so only the six columns made visible
                ' below are shown, whatever the query returned.
                For Each c As DataGridViewColumn In PsaGrid.Columns
                    c.Visible = False
                Next

                ' Spalten benamsen
                .Columns(ResourceStrings.LookupString(2069)).HeaderText = ResourceStrings.LookupString(2076)
                .Columns(ResourceStrings.LookupString(2069)).ToolTipText = ResourceStrings.LookupString(2054)
                .Columns(ResourceStrings.LookupString(152195)).HeaderText = ResourceStrings.LookupString(2140)
                ' Column 2131 gets a tooltip but stays hidden; FormatGridRows reads its date and
                ' copies it into the visible column 152195.
                .Columns(ResourceStrings.LookupString(2131)).ToolTipText = ResourceStrings.LookupString(152314)
                .Columns(ResourceStrings.LookupString(152260)).HeaderText = ResourceStrings.LookupString(152266)
                .Columns(ResourceStrings.LookupString(152260)).ToolTipText = ResourceStrings.LookupString(152114)
                .Columns(ResourceStrings.LookupString(2192)).HeaderText = ResourceStrings.LookupString(2800)
                .Columns(ResourceStrings.LookupString(13887)).HeaderText = ResourceStrings.LookupString(13887)

                ' The image column is unbound and is kept across reloads, so it is created only on
                ' the first load; without the Contains check each edit or delete would add another
                ' one.
                If Not .Columns.Contains(ResourceStrings.LookupString(102165)) Then
                    Dim ImgColDoku As DataGridViewImageColumn = New DataGridViewImageColumn()
                    .Columns.Add(ImgColDoku)
                    ImgColDoku.Name = ResourceStrings.LookupString(102165)
                    ImgColDoku.ImageLayout = DataGridViewImageCellLayout.Normal
                    ' A Nothing NullValue leaves cells without an image blank instead of showing
                    ' the grid's default missing-image picture.
                    ImgColDoku.DefaultCellStyle.NullValue = Nothing
                    ImgColDoku.HeaderText = ResourceStrings.LookupString(29325)
                    .Columns(ResourceStrings.LookupString(102165)).Visible = True
                End If
                .Columns(ResourceStrings.LookupString(102165)).Visible = True

                .Columns(ResourceStrings.LookupString(2069)).Visible = True
                .Columns(ResourceStrings.LookupString(152195)).Visible = True
                .Columns(ResourceStrings.LookupString(13887)).Visible = True
                .Columns(ResourceStrings.LookupString(152260)).Visible = True
                .Columns(ResourceStrings.LookupString(2192)).Visible = True

                .Columns(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(152070)
                ' DisplayIndex sets the on-screen order apart from the order in the table: image
                ' first, then the five data columns.
                .Columns(ResourceStrings.LookupString(102165)).DisplayIndex = 0
                .Columns(ResourceStrings.LookupString(2069)).DisplayIndex = 1
                .Columns(ResourceStrings.LookupString(152195)).DisplayIndex = 2
                .Columns(ResourceStrings.LookupString(152260)).DisplayIndex = 3
                .Columns(ResourceStrings.LookupString(13887)).DisplayIndex = 4
                .Columns(ResourceStrings.LookupString(2192)).DisplayIndex = 5

                .Columns(ResourceStrings.LookupString(102165)).Width = Intervall * 5
                ' Only these two widths scale with gFntScaleFactor; with Intervall 8 and a factor
                ' of 1.25 each becomes CInt(8 * 12 * 1.25) = 120.
                .Columns(ResourceStrings.LookupString(2069)).Width = CInt(Intervall * 12 * gFntScaleFactor)
                .Columns(ResourceStrings.LookupString(2131)).Width = CInt(Intervall * 12 * gFntScaleFactor)
                .Columns(ResourceStrings.LookupString(152260)).Width = Intervall * 8
                .Columns(ResourceStrings.LookupString(2192)).Width = (Intervall * 28)
                .Columns(ResourceStrings.LookupString(13887)).Width = (Intervall * 35)
            End With

            ' Formatting works on grid rows and cells, so it has to run after binding and after
            ' the image column exists.
            FormatGridRows(PsaGrid)

            colCount = PsaGrid.Rows.Count

            PsaGrid.Refresh()
        Catch ex As Exception
            ' Any failure in the load, such as a missing column name or a failed conversion, is
            ' passed to clsJvErr.jvErr. The grid is then left in whatever state it reached.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    '' Fkt berechnet welches Icon welchen tooltip u welche Farben erhält
    Private Sub FormatGridRows(ByVal e As DataGridView)


        Try

            ' Each row gets its icon and icon tooltip from the status code. A code outside the
            ' four cases leaves the image cell empty; the date check that follows runs for every
            ' row.
            For Each lRow As DataGridViewRow In e.Rows

                ' For example, a stored 2 casts to Freigegeben and gets the green icon, while 1
                ' casts to Abgelehnt and gets the red one.
                Dim statusid As Int32 = CInt(lRow.Cells.Item(ResourceStrings.LookupString(152219)).Value)
                Select Case CType(statusid, DatabaseMaintenance.ReportSection)
                    Case DatabaseMaintenance.ReportSection.NochNiegepr_i_t  '' 0 schwarz

                        Dim zelle0 As DataGridViewCell = lRow.Cells.Item(ResourceStrings.LookupString(102165))
                        zelle0.Value = My.Resources.Resources.mb_kann_nicht
                        lRow.Cells.Item(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(152178)

                    Case DatabaseMaintenance.ReportSection.Abgelehnt  '' 1 rot
                        lRow.Cells.Item(ResourceStrings.LookupString(102165)).Value = My.Resources.Resources.red18
                        lRow.Cells.Item(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(2308)
                    Case DatabaseMaintenance.ReportSection.Freigegeben  '' 2 grn
                        lRow.Cells.Item(ResourceStrings.LookupString(102165)).Value = My.Resources.Resources.green16
                        lRow.Cells.Item(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(152178)
                    Case DatabaseMaintenance.ReportSection.InArbeit  '' 3 gelb
                        lRow.Cells.Item(ResourceStrings.LookupString(102165)).Value = My.Resources.Resources.yellow18
                        lRow.Cells.Item(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(2401)
                End Select

                ' When the hidden date column has a value, that date decides the colour of the
                ' visible inspection column. A date before today turns it red and adds a warning
                ' tooltip; today or later keeps it black.
                If lRow.Cells.Item(ResourceStrings.LookupString(2131)).Value.ToString <> "" Then
                    Dim Rowdate As DateTime = CDate(lRow.Cells.Item(ResourceStrings.LookupString(2131)).Value)

                    If Rowdate < Today Then
                        lRow.Cells.Item(ResourceStrings.LookupString(152195)).Style.ForeColor = System.Drawing.Color.Red
                        lRow.Cells.Item(ResourceStrings.LookupString(2131)).ToolTipText = ResourceStrings.LookupString(152164)
                    Else
                        lRow.Cells.Item(ResourceStrings.LookupString(152195)).Style.ForeColor = System.Drawing.Color.Black
                    End If
                    ' The visible inspection column is then overwritten with the date, replacing
                    ' the text GetRecordStatus produced.
                    lRow.Cells.Item(ResourceStrings.LookupString(152195)).Value = lRow.Cells.Item(ResourceStrings.LookupString(2131)).Value
                Else
                    ' With no date, the status column's text is compared with a resource string to
                    ' choose which of two tooltips the date column shows.
                    If lRow.Cells.Item(ResourceStrings.LookupString(152219)).Value.ToString = ResourceStrings.LookupString(24384) Then
                        lRow.Cells.Item(ResourceStrings.LookupString(2131)).ToolTipText = ResourceStrings.LookupString(152134)
                    Else
                        lRow.Cells.Item(ResourceStrings.LookupString(2131)).ToolTipText = ResourceStrings.LookupString(152478)
                    End If
                End If

            Next lRow

            ' Update repaints the areas the cell changes invalidated, so the new icons and colours
            ' show at once.
            e.Update()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Enables buttons depending on whether their grid has rows. When CaseModePsa matches the
    ''' resource string, the PsaGrid buttons are used; otherwise the MainGrid and SecondaryGrid sets
    ''' are used.
    ''' </summary>
    Private Sub UpdateButtonStates()
        Dim vsbl As Boolean = False
        Dim bPsaDb As Boolean = (DatabaseUpdater.CaseModePsa = ResourceStrings.LookupString(23764))
        If bPsaDb Then
            If PsaGrid.RowCount > 0 Then vsbl = True
            PsaEditButton.Enabled = vsbl
            PsaDeleteButton.Enabled = vsbl
            PsaTerminButton.Enabled = vsbl
            ' EditMode 1 with rows present overrides the plain state: the edit button is
            ' relabelled and gets a hint tooltip, delete is disabled, and the third button stays
            ' enabled. With 3 rows and EditMode 0, all three buttons are just enabled.
            If EditMode = 1 And vsbl = True Then
                PsaEditButton.Enabled = True
                PsaEditButton.Text = ResourceStrings.LookupString(68472)
                PsaDeleteButton.Enabled = False
                PsaTerminButton.Enabled = True
                HintToolTip.SetToolTip(PsaEditButton, ResourceStrings.LookupString(158870))
            End If
        Else
            If MainGrid.RowCount > 0 Then vsbl = True
            FourthButton.Enabled = vsbl
            SecondButton.Enabled = vsbl
            ThirdButton.Enabled = vsbl
            If EditMode = 1 And vsbl = True Then
                FourthButton.Enabled = True
                FourthButton.Text = ResourceStrings.LookupString(68472)
                SecondButton.Enabled = False
                ThirdButton.Enabled = True
                HintToolTip.SetToolTip(FourthButton, ResourceStrings.LookupString(158870))
            End If
            ' vsbl is computed again for SecondaryGrid, so its three buttons depend only on their
            ' own grid and not on MainGrid.
            vsbl = (SecondaryGrid.RowCount > 0)
            SeventhButton.Enabled = vsbl
            FifthButton.Enabled = vsbl
            EighthButton.Enabled = vsbl
            If EditMode = 1 And vsbl = True Then
                SeventhButton.Enabled = True
                SeventhButton.Text = ResourceStrings.LookupString(68472)
                FifthButton.Enabled = False
                EighthButton.Enabled = True
                HintToolTip.SetToolTip(SeventhButton, ResourceStrings.LookupString(158870))
            End If
        End If
    End Sub

    Private Sub OnEditButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' ConfirmSave has to return True before editing; False cancels the edit.
        If ConfirmSave() = False Then
            Return
        End If
        EditSelectedRecord()
    End Sub

    ''' <summary>
    ''' Opens frmArbPruefZwng for the first selected row and remembers that row's index. After the
    ''' dialog closes, the selection is put back, following a reload if the dialog returned OK.
    ''' </summary>
    Private Sub EditSelectedRecord()
        Try
            Dim bvorh_Pruefung As Boolean = (PsaGrid.SelectedRows.Count > 0)

            If bvorh_Pruefung = True Then

                Dim frmdlg As New frmArbPruefZwng()

                Dim rowindex As Integer = PsaGrid.SelectedRows(0).Index

                With frmdlg
                    ' The dialog's record ID is the first selected row's value in column 45339,
                    ' converted through its string form.
                    .ID = CInt(PsaGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(45339)).Value.ToString)
                    .PrmSt = EditMode
                    .bVonTermine = False

                    .bAmType = False
                    ' Build combo nav.
                    For Each row As DataGridViewRow In PsaGrid.Rows
                        ' Every grid row, not only the selected one, goes into the dialog's
                        ' navigation list as an ID and name pair, in grid order.
                        .JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(PsaGrid.Rows(row.Index).Cells(ResourceStrings.LookupString(45339)).Value.ToString), PsaGrid.Rows(row.Index).Cells(ResourceStrings.LookupString(13887)).Value.ToString))
                    Next

                    FadeEffect.BeginFadeIn(Me, False)
                    If .ShowDialog = DialogResult.OK Then
                        LoadPsaGrid()
                    End If
                    FadeEffect.BeginFadeOut(Me)
                    PsaGrid.ClearSelection()
                    ' CurrentCell has to be a visible cell, so the first visible column of the
                    ' remembered row is searched for. If a reload left fewer rows than rowindex,
                    ' the indexing throws and the Catch shows the message.
                    For coln As Integer = 0 To PsaGrid.ColumnCount - 1
                        If PsaGrid.Columns(coln).Visible = True Then
                            PsaGrid.CurrentCell = PsaGrid.Rows(rowindex).Cells(coln)
                            Exit For
                        End If
                    Next
                    PsaGrid.Rows(rowindex).Selected = True
                End With
            Else
                ' With no row selected, the user only gets an information box and no dialog opens.
                MsgBox(ResourceStrings.LookupString(154879), MsgBoxStyle.Information, ResourceStrings.LookupString(50757))
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub OnGridCellDoubleClick(ByVal sender As System.Object, ByVal e As DataGridViewCellEventArgs)
        ' A RowIndex of -1 is the column header row, so double-clicking a header does not open the
        ' editor.
        Dim bz As Boolean = e.RowIndex > -1
        If bz = False Then
            Return
        End If
        If ConfirmSave() = False Then
            Return
        End If
        EditSelectedRecord()
    End Sub

    Private Sub OnGridKeyDown(ByVal sender As System.Object, ByVal e As KeyEventArgs)

        ' Enter only opens the editor while at least one row is selected; other keys are left to
        ' the grid.
        Dim bOk As Boolean = (PsaGrid.SelectedRows.Count > 0)

        If bOk = True Then
            If (e.KeyCode = Keys.Enter) Then
                If ConfirmSave() = False Then
                    Return
                End If
                EditSelectedRecord()
                ' Handled stops the grid from also processing Enter, which would otherwise move
                ' the current cell to the next row.
                e.Handled = True
            End If
        End If


    End Sub

    Private Sub DeleteSelectedEntries(ByVal sender As System.Object, ByVal e As EventArgs)
        ' An empty selection only shows an information box and nothing is deleted.
        Dim bDoAbl As Boolean = PsaGrid.SelectedRows.Count > 0
        If bDoAbl = False Then
            MsgBox(ResourceStrings.LookupString(154227), MsgBoxStyle.Information, ResourceStrings.LookupString(50757))
            Return
        End If


        Try
            Dim selectedDataRows As List(Of DataRow) = New List(Of DataRow)
            Dim Objektname As String = ""

            If PsaGrid.SelectedRows.Count > 0 Then

                Dim anzrows As Integer = PsaGrid.SelectedRows.Count - 1
                ' Each selected row asks on its own and is deleted as soon as it is confirmed.
                ' Answering No stops the loop at once, so rows confirmed before stay deleted and the
                ' grid is then reloaded below.
                For lrow As Integer = 0 To anzrows

                    ' The row's name text is put between a resource-string prefix and suffix to
                    ' build the confirmation question.
                    Objektname = PsaGrid.SelectedRows.Item(lrow).Cells(ResourceStrings.LookupString(13887)).Value.ToString

                    If MsgBox(ResourceStrings.LookupString(388558) + Objektname + ResourceStrings.LookupString(154674), MsgBoxStyle.YesNo, ResourceStrings.LookupString(388415)) = MsgBoxResult.Yes Then
                        ' Each confirmed row runs its own command: a resource-string prefix with
                        ' the row's column 227 value appended, on a new DBDaten.
                        Dim TmpDb1 As New DBDaten(AppGlobals.FDB)
                        TmpDb1.pfcSqlCmd(ResourceStrings.LookupString(388393) & _
                                         PsaGrid.SelectedRows.Item(lrow).Cells(ResourceStrings.LookupString(227)).Value.ToString, False)
                    Else
                        Exit For
                    End If
                Next
                ' The reload and button update run after the loop even when No stopped it early,
                ' so the grid shows the rows that are left.
                LoadPsaGrid()
                UpdateButtonStates()

            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    Private Sub AddCheckBp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FirstButton.Click

        ' ObjID = Nothing marks a record that has not been saved yet. The user must agree to save,
        ' and SaveRecord must return True, before the dialog opens.
        Dim isnew As Boolean = (ObjID = Nothing)
        If isnew = True Then

            Dim dlgresAltData As MsgBoxResult = MsgBox(ResourceStrings.LookupString(388360), MsgBoxStyle.YesNo, ResourceStrings.LookupString(50757))
            If dlgresAltData = MsgBoxResult.No Then Exit Sub

            If SaveRecord() = False Then Return
            ' everything's ok, goin on.

        End If

        Try
            ' frmPruefgBp gets the object's ID, PruefStatusValue, no ArbeitsmittelID and bPsa
            ' True; an OK result rebuilds the case grid through FormatCaseGrid.
            Dim frmparam As New frmPruefgBp
            With frmparam
                .PersmittelID = ObjID
                .Prmst = PruefStatusValue
                .ArbeitsmittelID = Nothing
                .bVonTermine = False

                .bPsa = True

                .TitleLabel.Text = SecondInputBox.Text
                FadeEffect.BeginFadeIn(Me, False)
                Dim dlgResult As DialogResult = frmparam.ShowDialog()
                If dlgResult = DialogResult.OK Then
                    FormatCaseGrid()
                End If
                ' These two buttons are enabled whenever MainGrid has rows, whatever the dialog
                ' returned, but this code never disables them.
                If MainGrid.Rows.Count > 0 Then
                    FourthButton.Enabled = True
                    SecondButton.Enabled = True
                End If
                FadeEffect.BeginFadeOut(Me)
            End With
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    Private Sub DeleteFirstRecord(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SecondButton.Click
        ' Key 0 picks the first grid's selected row; an empty result falls through to the message
        ' at the end of the method.
        Dim tblNam As String = GetSelectedRowKey(0)


        Dim foundstring As String = tblNam
        If foundstring <> Nothing Then
            Try

                Dim tmpDbD2 As New DBDaten(AppGlobals.FDB)
                Dim ret2 As Boolean

                ' The key is appended to a resource-string query. Only the first returned row is
                ' deleted and then saved through Speichern, and nothing changes if the user
                ' answers No.
                ret2 = tmpDbD2.HoleDaten(ResourceStrings.LookupString(381582) & foundstring, True, False)
                If tmpDbD2.AnzahlZeilen > 0 Then
                    Dim ret1 As MsgBoxResult = MsgBox(ResourceStrings.LookupString(154158), MsgBoxStyle.YesNo, ResourceStrings.LookupString(40979))
                    If ret1 = MsgBoxResult.Yes Then
                        tmpDbD2.Tabelle.Rows(0).Delete()
                        tmpDbD2.Speichern("", Nothing)
                    End If

                    ' The grid is rebuilt even after No. Its two buttons are disabled only when it
                    ' has become empty.
                    FormatCaseGrid()

                    If MainGrid.Rows.Count = 0 Then
                        FourthButton.Enabled = False
                        SecondButton.Enabled = False
                    End If
                End If

            Catch ex As Exception
                clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            End Try
            Return
        End If

        MsgBox(ResourceStrings.LookupString(154227), MsgBoxStyle.Information, ResourceStrings.LookupString(50757))
    End Sub

    Private Sub OpenTerminSelection(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThirdButton.Click
        ' Like the add handlers, a new record has to be saved before scheduling, since the dialog
        ' needs a numeric object ID.
        Dim isnew As Boolean = (ObjID = Nothing)
        If isnew = True Then

            Dim dlgresAltData As MsgBoxResult = MsgBox(ResourceStrings.LookupString(381663), MsgBoxStyle.YesNo, ResourceStrings.LookupString(50757))
            If dlgresAltData = MsgBoxResult.No Then Exit Sub

            If SaveRecord() = False Then Return
            ' everything's ok, goin on.

        End If      '' isnew

        ' frmPruefTerminAuswahl gets the ident and label text from the form, the object ID as
        ' PersMittel, ArbMittel -1 and bIstArbmittel False. Its result is not used, and no grid is
        ' reloaded afterwards.
        Dim frmTerminalles As New frmPruefTerminAuswahl
        With frmTerminalles

            .strIdent = ThirdInputBox.Text
            .strBez = SecondInputBox.Text
            .strLeihm = ResourceStrings.LookupString(29313)
            .strZuordnung = ""
            .PersMittel = CInt(ObjID)
            .ArbMittel = -1
            .bIstArbmittel = False
            .ShowDialog()
        End With

    End Sub

    Private Sub AddCheckNu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SixthButton.Click

        ' The same save-first rule as AddCheckBp applies before frmPruefgNu opens.
        Dim isnew As Boolean = (ObjID = Nothing)
        If isnew = True Then

            Dim dlgresAltData As MsgBoxResult = MsgBox(ResourceStrings.LookupString(381536), MsgBoxStyle.YesNo, ResourceStrings.LookupString(50757))
            If dlgresAltData = MsgBoxResult.No Then Exit Sub

            If SaveRecord() = False Then Return
            ' everything's ok, goin on.

        End If

        Try
            Dim frmparam As New frmPruefgNu
            With frmparam

                .PersMittelID = ObjID
                .TestMode = PruefStatusValue
                .ArbeitsmittelID = Nothing
                .IsPsa = True
                .TitleLabel.Text = SecondInputBox.Text


                FadeEffect.BeginFadeIn(Me, False)
                ' Only an OK result rebuilds SecondaryGrid, and its buttons are turned on only
                ' when it then has rows.
                If .ShowDialog = DialogResult.OK Then
                    FormatSecondaryGrid()
                    If SecondaryGrid.Rows.Count > 0 Then
                        SeventhButton.Enabled = True
                        FifthButton.Enabled = True
                    End If
                End If
                FadeEffect.BeginFadeOut(Me)
            End With
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    Private Sub DeleteSecondRecord(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FifthButton.Click
        ' Key 1 picks the second grid's selected row. The rest mirrors DeleteFirstRecord, with its
        ' own query prefix, SecondaryGrid and that grid's buttons.
        Dim tblNam As String = GetSelectedRowKey(1)


        Dim foundstring As String = tblNam
        If foundstring <> Nothing Then
            Try

                Dim tmpDbD2 As New DBDaten(AppGlobals.FDB)
                Dim ret2 As Boolean

                ret2 = tmpDbD2.HoleDaten(ResourceStrings.LookupString(386041) & foundstring, True, False)
                If tmpDbD2.AnzahlZeilen > 0 Then
                    Dim ret1 As MsgBoxResult = MsgBox(ResourceStrings.LookupString(154158), MsgBoxStyle.YesNo, ResourceStrings.LookupString(40979))
                    If ret1 = MsgBoxResult.Yes Then
                        tmpDbD2.Tabelle.Rows(0).Delete()
                        tmpDbD2.Speichern("", Nothing)
                    End If

                    FormatSecondaryGrid()

                    If SecondaryGrid.Rows.Count = 0 Then
                        SeventhButton.Enabled = False
                        FifthButton.Enabled = False
                    End If
                End If

            Catch ex As Exception
                clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            End Try
            Return
        End If


        MsgBox(ResourceStrings.LookupString(154227), MsgBoxStyle.Information, ResourceStrings.LookupString(50757))
    End Sub

    Private Sub PrintPsaReport(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EighthButton.Click

        ' The report needs a saved object ID for its query, so a new record goes through the same
        ' save prompt first.
        Dim isnew As Boolean = (ObjID = Nothing)
        If isnew = True Then

            Dim dlgresAltData As MsgBoxResult = MsgBox(ResourceStrings.LookupString(154193), MsgBoxStyle.YesNo, ResourceStrings.LookupString(50757))
            If dlgresAltData = MsgBoxResult.No Then Exit Sub

            If SaveRecord() = False Then Return
            ' everything's ok, goin on.

        End If      '' isnew

        Try
            ' Bedingung holds the report's named parameters: a fixed resource value, two values
            ' from DatabaseMaintenance.ReadSettingValue and today's date as a short date string in
            ' the current culture.
            Dim Bedingung As New Hashtable()

            Bedingung.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(154473))
            Bedingung.Add(ResourceStrings.LookupString(16309), DatabaseMaintenance.ReadSettingValue())

            Dim reportdatum As String = Now.ToShortDateString
            Bedingung.Add(ResourceStrings.LookupString(16319), reportdatum)
            Bedingung.Add(ResourceStrings.LookupString(15608), DatabaseMaintenance.ReadSettingValue())

            Dim Pictureliste As New List(Of DataTable)()
            Dim aFilenames As New List(Of String)
            Dim clsBKrit As New clsBerichteKreieren()

            ' The query appends ObjID. Two columns of the type named by a resource string are
            ' added and filled with the same two text-box values in every row.
            Dim strsqlstatement As String = ResourceStrings.LookupString(388742) + ObjID.ToString
            Dim tmpdbinBericht As New DBDaten(AppGlobals.FDB)
            tmpdbinBericht.HoleDaten(strsqlstatement, True, False)

            tmpdbinBericht.Tabelle.Columns.Add(ResourceStrings.LookupString(13887), Type.GetType(ResourceStrings.LookupString(16149)))
            tmpdbinBericht.Tabelle.Columns.Add(ResourceStrings.LookupString(153755), Type.GetType(ResourceStrings.LookupString(16149)))
            For Each lRow As DataRow In tmpdbinBericht.Tabelle.Rows
                lRow(ResourceStrings.LookupString(13887)) = SecondInputBox.Text
                lRow(ResourceStrings.LookupString(153755)) = ThirdInputBox.Text
            Next

            ' The table is renamed and placed in a new DataSet, which SchreibeBericht gets with
            ' the report name from a resource string and the parameters.
            tmpdbinBericht.Tabelle.TableName = ResourceStrings.LookupString(152416)
            Dim tmpDss As New DataSet()
            tmpDss.Tables.Add(tmpdbinBericht.Tabelle)

            '' Report definieren
            clsBKrit.SchreibeBericht(tmpDss, ResourceStrings.LookupString(381946), Bedingung, False, True, False, "", "", False, Nothing, "", ResourceStrings.LookupString(29313), False)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub


End Class
