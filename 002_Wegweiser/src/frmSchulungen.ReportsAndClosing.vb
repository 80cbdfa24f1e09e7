' Builds and prints the training report, fills three lookup combo boxes from the database, and
' handles closing, record navigation and context menus for the training form. BuildReport reads
' the form controls, the sort direction and the visible rows of SessionGrid into a placeholder
' Hashtable and a DataTable, then passes both to clsBerichteKreieren. The combo loaders each put
' an item with value 0 at index 0, which BuildReport relies on to detect "nothing chosen".
' Navigation to another record acquires the new record lock before releasing the old one and
' reloads with _isLoading set, so the TextChanged mirrors do not mark the record as changed. Two
' shared flags, ContextMenuHandled and ContextActionPending, let the spell-checker menu and
' ItemContextMenu avoid handling the same click twice.
Imports lorreVel

Partial Public Class frmSchulungen
    Inherits System.Windows.Forms.Form

#Region "Variablen/Properties"
#End Region

#Region "Reports"
    ''' <summary>
    ''' Collects placeholder keys and values in myConst and fills the person table from the grid,
    ''' then wraps the table in a DataSet for SchreibeBericht. When e is True, only rows whose cell
    ''' 1 is checked are included and "BerichtsName2" is used. Otherwise all visible rows are
    ''' included, "BerichtsName" is used, and g chooses the ArchAnlage value. Hashtable.Add throws
    ''' on a duplicate key, so each key may be added only once. Any exception goes to
    ''' clsJvErr.jvErr.
    ''' </summary>
    Private Sub BuildReport(ByVal e As Boolean, Optional ByVal g As Boolean = False)
        Try
            Dim r As clsBerichteKreieren
            Dim dt As DataTable = Nothing
            Dim rptname As String
            Dim myConst As New Hashtable
            ' The fade-in and wait cursor are undone in the Finally block, so they are reverted
            ' whether printing succeeds or fails.
            FadeEffect.BeginFadeIn(Me, False)
            Cursor = Cursors.WaitCursor
            If e Then
                myConst.Add("[@Anfang]", ("Berichtsdatei: Liste aller markierten Schulungen"))
            Else
                myConst.Add("[@Anfang]", ("Berichtsdatei: Liste aller Schulungen"))
            End If
            myConst.Add("[@BTitel]", DatabaseMaintenance.ReadSettingValue())
            rptname = Now.ToShortDateString
            myConst.Add("[@Änddat]", rptname)
            myConst.Add("[@Subtitle1]", DatabaseMaintenance.ReadSettingValue())
            myConst.Add("qualiUndSch", "Wegweiser")
            myConst.Add("[@Schulung]", DescriptionTextBox.Text)
            If String.Equals(TitleTextBox.Text, "") Then
                myConst.Add("[@Referent]", "(fehlt)")
            Else
                myConst.Add("[@Referent]", TitleTextBox.Text)
            End If
            ' The date control's text is "(fehlt)" when no date is set, and that text is passed
            ' through as is. A value at exactly hour 0 and minute 0 is printed as the short date
            ' only, while a time such as 14:30 keeps the control's full text.
            If String.Equals(EndDateTime.Datum.Text, "(fehlt)") Then
                myConst.Add("[@vom]", "(fehlt)")
            Else
                If EndDateTime.Datum.Value.Hour = 0 And EndDateTime.Datum.Value.Minute = 0 Then
                    myConst.Add("[@vom]", EndDateTime.Datum.Value.ToShortDateString)
                Else
                    myConst.Add("[@vom]", EndDateTime.Datum.Text)
                End If
            End If
            If String.Equals(StartDateTime.Datum.Text, "(fehlt)") Then
                myConst.Add("[@bis]", "(fehlt)")
            Else
                If StartDateTime.Datum.Value.Hour = 0 And StartDateTime.Datum.Value.Minute = 0 Then
                    myConst.Add("[@bis]", StartDateTime.Datum.Value.ToShortDateString)
                Else
                    myConst.Add("[@bis]", StartDateTime.Datum.Text)
                End If
            End If
            myConst.Add("[@Dauer]", 1)
            If RoomComboBox.Text.Length = 0 Then
                myConst.Add("[@Ort]", "")
            Else
                myConst.Add("[@Ort]", RoomComboBox.Text)
            End If
            myConst.Add("[@Q]", "(fehlt)")
            ' wahl > 0 excludes both -1 (no selection) and index 0, the leading "keinen
            ' Schwerpunkt angegeben" item added by LoadDataCombo. After that, wahl is replaced by
            ' the item's stored artikeltypbg_id.
            Dim wahl As Integer = -1
            wahl = CourseComboBox.SelectedIndex
            If wahl > 0 Then
                Dim au As AppGlobals.ComboItem = CType(CourseComboBox.SelectedItem, AppGlobals.ComboItem)
                wahl = CInt(au.Value)
                Dim myDbD As New DBDaten(AppGlobals.FDB)
                myDbD.HoleDaten("select * from artikeltypbg where artikeltypbg.artikeltypbg_id = " & wahl, True, False)
                ' If the query returns no row, Rows(0) throws and the Catch reports the error, so
                ' no report is produced.
                Dim row As DataRow = myDbD.Tabelle.Rows(0)
                myConst.Add("[@BArtRaeumZwang]", row.Item("ArtikelBG").ToString)
                myConst.Add("[@BArt]", row.Item("SELDELOR").ToString)
                myConst.Add("[@ArtSELDARIO]", row.Item("[@ArtSELDARIO]").ToString)
                myConst.Add("[@BArtQuali]", row.Item("SELDARIO").ToString)
                myConst.Add("[@ArtOA]", row.Item("[@ArtOA]").ToString)
            Else
                myConst.Add("[@BArtRaeumZwang]", "(fehlt)")
                myConst.Add("[@BArt]", "(fehlt)")
                myConst.Add("[@ArtSELDARIO]", "(fehlt)")
                myConst.Add("[@BArtQuali]", "(fehlt)")
                myConst.Add("[@ArtOA]", "(fehlt)")
            End If
            myConst.Add("[@Kommentar]", NotesTextBox.Text.Replace(vbNewLine, vbLf))
            myConst.Add("Schwerpunkt", TrainerComboBox.Text)
            ' SortDirection comes from the header glyph stored in OnGridHeaderMouseDown. Any value
            ' other than Descending, including None, is printed as "Aufsteigend".
            If SortDirection = SortOrder.Descending Then
                myConst.Add("[@Sortierung]", "Absteigend")
            Else
                myConst.Add("[@Sortierung]", "Aufsteigend")
            End If
            myConst.Add("KopiePath", Application.StartupPath & "\Media\lv.jpg")
            myConst.Add("KopiePath1", Application.StartupPath & "\Media\Rad.jpg")
            myConst.Add("[@Ziegen]", "1")

            BuildPersonTable(dt)
            'Now fill it
            dt.Rows.Clear()
            Dim cRow As DataRow
            ' Rows whose colVm cell is hidden are always skipped. In marked mode, rows whose cell
            ' 1 does not convert to True are skipped as well.
            For Each ro As DataGridViewRow In SessionGrid.Rows
                If Not ro.Cells("colVm").Visible Then
                    Continue For
                End If
                If e Then
                    If Not CBool(ro.Cells(1).Value) Then
                        Continue For
                    End If
                End If
                cRow = dt.NewRow
                ' Cells(0) holds "name,category". For example "Gerüst,Seldario" gives WBezeichnung
                ' "Gerüst" and Kategorie "Seldario". Without a comma, Kategorie becomes "(fehlt)".
                ' NamePrefix is stripped from the name.
                Dim tmp() As String = ro.Cells(0).Value.ToString.Split(","c)
                ' In marked mode, the part after the comma goes through
                ' DatabaseUpdater.SplitString, and its return value becomes Kategorie. versio
                ' starts empty, is handed to that call, and is appended to the name before
                ' NamePrefix is removed.
                If e Then
                    Dim versio As String = ""
                    Dim licensee As String = ""
                    If tmp.Length > 1 Then
                        licensee = DatabaseUpdater.SplitString(tmp(1), versio)
                        cRow.Item("Kategorie") = licensee
                    Else
                        cRow.Item("Kategorie") = "(fehlt)"
                    End If
                    cRow.Item("WBezeichnung") = Replace(tmp(0) & versio, NamePrefix, "")
                Else
                    If tmp.Length > 1 Then
                        cRow.Item("Kategorie") = tmp(1)
                    Else
                        cRow.Item("Kategorie") = "(fehlt)"
                    End If
                    cRow.Item("WBezeichnung") = Replace(tmp(0), NamePrefix, "")
                End If
                cRow.Item("mandatory") = ro.Cells(7).Value
                cRow.Item("datum") = ro.Cells("datum").Value
                ' Cell 3 is converted to Integer and looked up with getPersGTag. Only a non-empty
                ' result fills Vermerk; otherwise that column is left unset.
                Dim perGr As String = modShared.getPersGTag(AppGlobals.FDB, CInt(ro.Cells(3).Value))
                If perGr <> "" Then
                    cRow.Item("Vermerk") = "(Qualifikation mit " & perGr
                End If
                dt.Rows.Add(cRow)
            Next
            ' When no grid row qualified, a single "(fehlt)" row is added so the report still has
            ' a detail line.
            If dt.Rows.Count = 0 Then
                cRow = dt.NewRow
                cRow.Item("WBezeichnung") = "(fehlt)"
                cRow.Item("Kategorie") = "(fehlt)"
                cRow.Item("datum") = "(fehlt)"
                cRow.Item("Vermerk") = ""
                dt.Rows.Add(cRow)
            End If
            'End filling datatable
            r = New clsBerichteKreieren
            Dim ds As New DataSet
            ds.Tables.Add(dt)
            ' Both calls pass identical arguments apart from the report name. ArchAnlage is added
            ' only in the unmarked branch: "Bericht. pdf" when g is True, otherwise "ChDrucker".
            If e Then ' nur markierte drucken
                r.SchreibeBericht(ds, "BerichtsName2", myConst, True, True, False, "", "", False, Nothing, "", "ChDrucker", False)
            Else
                If g Then
                    myConst.Add("ArchAnlage", "Bericht. pdf")
                Else
                    myConst.Add("ArchAnlage", "ChDrucker")
                End If
                r.SchreibeBericht(ds, "BerichtsName", myConst, True, True, False, "", "", False, Nothing, "", "ChDrucker", False)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "ChDrucker")
        Finally
            FadeEffect.BeginFadeOut(Me)
            Cursor = Cursors.Default
        End Try
    End Sub
#End Region

    Private Sub OnGridColumnSortChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles SessionGrid.ColumnSortModeChanged
        Dim x As DataGridViewColumnSortMode = e.Column.SortMode
    End Sub

    Private Sub OnGridHeaderMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles SessionGrid.ColumnHeaderMouseClick
        ' Always reads the glyph of column 0, whichever header was clicked. BuildReport uses this
        ' value to label the sort order.
        SortDirection = SessionGrid.Columns.Item(0).HeaderCell.SortGlyphDirection
    End Sub

    ''' <summary>
    ''' Opens frmQualifikation modally with ObjAction 1 and no ObjID. Only if the dialog leaves an
    ''' ObjID set is that entry's name looked up, appended to RoomComboBox and selected. Selecting
    ''' it changes the text and so raises CopyCourseTextToLabel.
    ''' </summary>
    Private Sub OnAddQualifikation(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        Try
            Dim CbI As Integer = RoomComboBox.SelectedIndex
            Dim fQ As New frmQualifikation
            With fQ
                .ObjAction = 1
                .ObjID = Nothing
            End With
            FadeEffect.BeginFadeIn(Me, False)
            fQ.ShowDialog()
            FadeEffect.BeginFadeOut(Me)
            If fQ.ObjID = Nothing Then Exit Sub
            Dim tk As String = DatabaseMaintenance.GetEntryName(CInt(fQ.ObjID))
            RoomComboBox.Items.Add(New AppGlobals.ComboItem(fQ.ObjID, tk))
            RoomComboBox.SelectedIndex = RoomComboBox.Items.Count - 1
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "ChDrucker")
        End Try
    End Sub

    Private Sub OnShowInfoBox(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowParticipantsButton.Click
        ' The message is informational only. Its result is not checked, and frmSchTListe is
        ' started afterwards in every case.
        Dim wieviel As MsgBoxResult = MsgBox("Die Teilnehmerliste für diese Schulung wird angezeigt. " &
                    "Es kann nur aggregiert werden, wenn die Schulungs- bzw. Qualifikationsdaten seit de`m letzten " &
                    "Öffnen nicht verändert wurden.", vbOKOnly, "Teilnehmer aggregieren")
        DatabaseUpdater.StartForm("frmSchTListe")
    End Sub
    ''' <summary>
    ''' Fills TrainerComboBox from WissensBaustein ordered by WBezeichnung, after a leading item
    ''' with value 0. Because a VB string compared with Nothing equals "", an empty Kategorie also
    ''' falls to the name-only branch. Any other category is shown joined with "(fehlt)" and the
    ''' name.
    ''' </summary>
    Private Sub LoadScheduleCombo()
        Try
            Dim FBMe As DBDaten
            With TrainerComboBox.Items
                .Clear()
                FBMe = New DBDaten(AppGlobals.FDB)
                Dim wert As String = "select * from WissensBaustein where wbId>=" & 1 & " order by WBezeichnung asc"
                Dim ok As Boolean = FBMe.HoleDaten(wert, True, False)
                Dim tk, tb As String
                tk = Nothing
                tb = Nothing
                TrainerComboBox.Items.Add(New AppGlobals.ComboItem(CInt(0), "keinen Schwerpunkt angegeben"))
                For Each r As DataRow In FBMe.Tabelle.Rows
                    tk = r.Item("WBezeichnung").ToString
                    tb = Nothing
                    If Not r.Item("Kategorie") Is DBNull.Value Then
                        tb = r.Item("Kategorie").ToString
                    End If
                    If tb <> Nothing Then
                        TrainerComboBox.Items.Add(New AppGlobals.ComboItem(r.Item("WBID"), tb & "(fehlt)" & tk))
                    Else
                        TrainerComboBox.Items.Add(New AppGlobals.ComboItem(r.Item("WBID"), tk))
                    End If
                Next
            End With
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "ChDrucker")
        End Try
    End Sub
    ''' <summary>
    ''' Fills CourseComboBox from ArtikelTypBG sorted by ArtikelBG, storing artikeltypbg_id as the
    ''' value. BuildReport reads that value back to query the same table. A non-empty SELDARIO is
    ''' shown as "ArtikelBG - SELDARIO".
    ''' </summary>
    Private Sub LoadDataCombo()
        Try
            With CourseComboBox.Items
                .Clear()
                Dim FBMe = New DBDaten(AppGlobals.FDB)
                Dim wert As String = "select * from ArtikelTypBG where artikeltypbg_id>=" & 1 & " order by (cast(artikeltypbg.ArtikelBG as varchar)) asc"
                Dim ok As Boolean = FBMe.HoleDaten(wert, True, False)
                Dim tk, tb As String
                tb = Nothing
                CourseComboBox.Items.Add(New AppGlobals.ComboItem(CInt(0), "keinen Schwerpunkt angegeben"))
                For x As Integer = 0 To FBMe.Tabelle.Rows.Count - 1
                    tk = FBMe.Tabelle.Rows(x).Item("ArtikelBG").ToString
                    tb = Nothing
                    If Not FBMe.Tabelle.Rows(x).Item("SELDARIO") Is DBNull.Value Then
                        tb = FBMe.Tabelle.Rows(x).Item("SELDARIO").ToString
                    End If
                    If tb <> Nothing Then
                        CourseComboBox.Items.Add(New AppGlobals.ComboItem(FBMe.Tabelle.Rows(x).Item("artikeltypbg_id"), tk & " - " & tb))
                    Else
                        CourseComboBox.Items.Add(New AppGlobals.ComboItem(FBMe.Tabelle.Rows(x).Item("artikeltypbg_id"), tk))
                    End If
                Next
            End With
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "ChDrucker")
        End Try
    End Sub
    ''' <summary>
    ''' Fills RoomComboBox with Firma rows where NLOESCH = 0, sorted by Bezeichnung1, using FirmaID
    ''' as the value and a value-0 item first.
    ''' </summary>
    Private Sub LoadCourseCombo()
        Try
            With RoomComboBox.Items
                .Clear()
                Dim FBMe = New DBDaten(AppGlobals.FDB)
                Dim wert As String = "select * from Firma where NLOESCH = 0 order by Bezeichnung1 asc"
                Dim ok As Boolean = FBMe.HoleDaten(wert, True, False)
                Dim pos As Integer = RoomComboBox.Items.Add(New AppGlobals.ComboItem(CInt(0), "keinen Schwerpunkt angegeben"))
                Dim tk As String
                For x As Integer = 0 To FBMe.Tabelle.Rows.Count - 1
                    tk = FBMe.Tabelle.Rows(x).Item("Bezeichnung1").ToString
                    RoomComboBox.Items.Add(New AppGlobals.ComboItem(FBMe.Tabelle.Rows(x).Item("FirmaID"), tk))
                Next
            End With
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "ChDrucker")
        End Try
    End Sub
#Region "Close-Prozesse"
    ''' <summary>
    ''' The window location is saved before the close check, so it is stored even when closing is
    ''' cancelled. If CloseNachricht returns False, the close is cancelled and the record lock is
    ''' kept.
    ''' </summary>
    Private Sub OnFormClosing(sender As System.Object, e As FormClosingEventArgs)
        My.Settings.frmSchulungen = Location
        My.Settings.Save()
        If Not ButtonBar.CloseNachricht() Then
            e.Cancel = True
            Exit Sub
        End If
        ' For a string, <> Nothing is also False for "", so an empty ObjID skips the lock release
        ' as well.
        If ObjID <> Nothing Then
            DatabaseMaintenance.ClearRecordLock("qualiUndSch", "QualifikationSchulung", CStr(ObjID))
        End If
        DatabaseUpdater.ShowSelectionDialog(Me.Name)
        Application.DoEvents()
    End Sub
#End Region
    Private Sub OnHelpKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F1 Then
            Hilfe.pdfNamedDest(Me.Name, "")
            Exit Sub
        End If
    End Sub
    Private Sub CloseForm()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Saves first if ButtonBar reports changes. The form closes only when IsSaved is True; in that
    ''' case today's training appointments are reloaded, optionally displayed, and DialogResult is
    ''' set to OK. If IsSaved is False, the form stays open.
    ''' </summary>
    Public Sub Schliessen()
        If ButtonBar.HasChanged Then
            Dim saved As Boolean = SaveRecord()
        End If
        If IsSaved Then
            DatabaseUpdater.TagesTermine.TagesTermineholen(DatabaseUpdater.TagesTermine.DicTSchulH, DatabaseUpdater.TagesTermine.AnzahlTSchulH, My.Settings.TagesSchulAnfang, My.Settings.TagesSchulEnde _
            , My.Settings.TagesSchulVoraus, TerminArt.Schulung)

            If My.Settings.Tagesanzeige Then
                DatabaseUpdater.TagesTermine.gTgsTrmAnzeigeSetzen()
            End If
            DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
        Exit Sub
    End Sub
    ''' <summary>
    ''' _isLoading only decides whether HasChanged is set. In both cases the label ends up holding
    ''' the combo text, because the last line overwrites it. CopyDataTextToLabel and
    ''' CopyCourseTextToLabel follow the same pattern for btnNewTermin and txtDauer.
    ''' </summary>
    Private Sub CopyScheduleTextToLabel(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrainerComboBox.TextChanged
        If Not _isLoading Then
            ButtonBar.HasChanged = True
        Else
            TrainerLabel.Text = ""
        End If
        TrainerLabel.Text = TrainerComboBox.Text
    End Sub

    Private Sub CopyDataTextToLabel(ByVal sender As Object, ByVal e As System.EventArgs) Handles CourseComboBox.TextChanged
        If Not _isLoading Then
            ButtonBar.HasChanged = True
        Else
            btnNewTermin.Text = ""
        End If
        btnNewTermin.Text = CourseComboBox.Text
    End Sub

    Private Sub CopyCourseTextToLabel(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RoomComboBox.TextChanged
        If Not _isLoading Then
            ButtonBar.HasChanged = True
        Else
            txtDauer.Text = ""
        End If
        txtDauer.Text = RoomComboBox.Text
    End Sub

    ''' <summary>
    ''' Runs when JvCboNavII1 selects another record. It first offers to save pending changes, then
    ''' switches ObjID and checks and acquires the new record lock. Only after that does it release
    ''' the previous record's lock and reload the form. On any lock failure, the previous ObjID and
    ''' selection are restored.
    ''' </summary>
    Private Sub OnCourseIndexChanged()
        Try
            Dim sF As Boolean = False
            If ButtonBar.HasChanged Then
                If ButtonBar.btnOK.Enabled Then
                    Dim mb As MsgBoxResult = MsgBox("Datensatz wirklich ändern ohne zu sichern ?",
                         MsgBoxStyle.YesNo, "Daten wurden geändert")
                    If mb = MsgBoxResult.Yes Then
                        SaveRecord()
                        If IsSaved = False Then
                            ' The handler is detached while the selection is reset after a failed
                            ' save, so the reset does not re-enter this method. It is reattached
                            ' right afterwards.
                            RemoveHandler JvCboNavII1.indexChanged, AddressOf OnCourseIndexChanged
                            JvCboNavII1.NavComboBox.SelectedIndex = PreviousIndex
                            AddHandler JvCboNavII1.indexChanged, AddressOf OnCourseIndexChanged
                            IsSaved = True
                            Exit Sub
                        Else
                            JvCboNavII1.UpdateItem(Integer.Parse(ObjID), DescriptionTextBox.Text)
                        End If
                    End If
                End If
            End If
            ' Inhalt keeps the previous id, both for restoring it on failure and for releasing its
            ' lock later. If the chosen id equals it, nothing is reloaded.
            Dim Inhalt As Integer = CInt(ObjID)
            ObjID = CType(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id.ToString
            If Inhalt = CInt(ObjID) Then Exit Sub
            Dim logI As Boolean = DatabaseMaintenance.HasExistingLock("qualiUndSch", "QualifikationSchulung", ObjID)
            Dim cN As String
            ' A False result from HasExistingLock and a Failed result from AcquireRecordLock both
            ' set sF.
            If Not logI Then
                MsgBox("Datensatz kann nicht gesperrt werden!", MsgBoxStyle.Information, "Info")
                sF = True
            End If
            SaveResult = DatabaseMaintenance.AcquireRecordLock("qualiUndSch", "Schulung_Hash_View", CInt(ObjID), "qualiUndSch.SchulungsID",
                                   ParameterState, True)
            If SaveResult = DatabaseMaintenance.LockResult.Failed Then
                sF = True
            End If
            If sF Then
                ' ObjID is restored before the index is reset, and the handler stays attached. A
                ' re-entered call therefore sees the same id at the comparison and returns without
                ' locking again.
                ObjID = Inhalt.ToString
                JvCboNavII1.NavComboBox.SelectedIndex = PreviousIndex
                Exit Sub
            End If
            ' A read-only lock forces AccessLevel 1; otherwise AccessLevel takes ParameterState.
            If SaveResult = DatabaseMaintenance.LockResult.ReadOnly Then
                AccessLevel = 1
            Else
                AccessLevel = ParameterState
            End If
            cN = Inhalt.ToString
            ' The old record's lock is cleared only after the new lock succeeded, so a failed
            ' switch keeps the current record locked.
            DatabaseMaintenance.ClearRecordLock("qualiUndSch", "QualifikationSchulung", cN)
            DatabaseUpdater.ControlHighlighter.InitializeControlHandlers(Me.Controls, True)
            ' _isLoading stays True during UpdateForm so the TextChanged handlers mirror text
            ' without setting HasChanged.
            _isLoading = True
            UpdateForm()
            _isLoading = False
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "ChDrucker")
        End Try
    End Sub
    ''' <summary>
    ''' Handles picF1.Click and opens the help PDF at the destination named after this form, like F1
    ''' in OnHelpKeyDown.
    ''' </summary>
    Private Sub OnFormActivated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picF1.Click
        lorreVel.Hilfe.pdfNamedDest(Me.Name)
    End Sub

    ''' <summary>
    ''' When no record is loaded, focus moves to RoomComboBox. Each call divides the current heights
    ''' by UiScale, so repeated calls compound: with UiScale 1.25, a height of 200 becomes 160, then
    ''' 128.
    ''' </summary>
    Private Sub OnFormResize(ByVal sender As Object, ByVal e As System.EventArgs)
        If ObjID Is Nothing Then
            Dim ok = RoomComboBox.Focus
        End If
        NotesTextBox.Height = CInt(NotesTextBox.Height / DatabaseUpdater.UiScale)
        btnKillParticipant.Height = CInt(btnKillParticipant.Height / DatabaseUpdater.UiScale)
    End Sub

    Private Sub OnSpellContextMenu(ByVal sender As Object, ByVal e As C1.Win.C1SpellChecker.ContextMenuEventArgs)
        Try
            Dim litems As New List(Of ToolStripMenuItem)

            ' Cut and Paste are collected during the loop and removed afterwards, because removing
            ' items from e.Menu.Items while iterating it would throw. Each item's handler is
            ' removed before it is added, so showing the menu again does not subscribe it twice.
            For Each x As Object In e.Menu.Items
                If x.GetType = GetType(ToolStripMenuItem) Then
                    Dim Item As ToolStripMenuItem = CType(x, ToolStripMenuItem)
                    If Item.Name = "ItemCut" Or Item.Name = "ItemPaste" Then
                        litems.Add(Item)
                    End If
                    RemoveHandler Item.Click, AddressOf OnSpellMenuItemClick
                    AddHandler Item.Click, AddressOf OnSpellMenuItemClick
                End If
            Next

            For Each Item As ToolStripMenuItem In litems
                e.Menu.Items.Remove(Item)
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "ChDrucker")
        End Try

    End Sub
    Private Sub OnSpellMenuItemClick(sender As Object, e As EventArgs)
        Dim ok As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

        ' If ItemContextMenu already acted on this click, ContextActionPending is set and the
        ' action is skipped here. The flag is cleared either way.
        If Not ContextActionPending Then
            If modShared.KontextmenüBehandlung(NotesTextBox, ok.Text) Then ContextMenuHandled = True
        End If
        ContextActionPending = False
    End Sub

    Private Sub OnContextMenuItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ItemContextMenu.ItemClicked
        ' A click already handled by the spell menu is skipped via ContextMenuHandled, which is
        ' reset afterwards. Otherwise the action is applied, and ContextActionPending is set so
        ' OnSpellMenuItemClick does not repeat it.
        If ContextMenuHandled = False Then
            Dim ContextBoxName As String = CType(sender, ContextMenuStrip).SourceControl.Name 'Contextbox Name 
            ' Finds the source control by name through all nested controls and casts the first
            ' match to TextBox. No match, or a control that is not a TextBox, throws here, because
            ' this handler has no Catch.
            Dim FormControl As Control() = Me.Controls.Find(ContextBoxName, True) ' FormControl wird auf die Contrlbox gehängt
            Dim contextbox As TextBox = CType(FormControl(0), TextBox) 'contextbox wird aus der FC zurückgewonnen
            modShared.KontextmenüBehandlung(contextbox, e.ClickedItem.Text) 'Behandlung
            ContextActionPending = True
        End If
        ContextMenuHandled = False

    End Sub

    ''' <summary>
    ''' Only shows a fixed information message and changes no state.
    ''' </summary>
    Private Sub OnInfoClick(sender As Object, e As EventArgs)
        MsgBox("Noch nicht HCR- und InterACCEPT-implementiert!" & vbNewLine &
                "Deren Reaktionen auf der Tastatureingabe der Umlaute " & vbNewLine &
                "bringen die Textbox bei langem Text zum Hängen!", vbInformation, "Info")
    End Sub
End Class
