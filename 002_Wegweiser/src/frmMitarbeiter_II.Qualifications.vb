' Holds the form's save logic plus two assignment lists, qualifications and verifications, each
' shown in its own grid. SaveEntry checks the two name boxes, then creates or updates the single
' row in _dbData and, for a new record, writes linked rows built from _objectKey. Both Apply
' methods call SaveEntry first when the record has no ID yet, because every assignment row is
' keyed by ObjID. Assigning follows one path: collect the IDs already in the grid, open the
' selection dialog, insert one row per chosen ID, reload the grid and open the editor for the
' first chosen entry. Deleting removes only the assignment row after confirmation, then refreshes
' the daily appointment lists.
Imports lorreVel

Partial Public Class frmMitarbeiter_II
    Inherits Form

    'Die ObjektID des Mitarbeiters.
    'Die Objektaktion (Neu = 1, Ändern = 2).


    Private Sub LoadGridData()
        ' Index of the row selected before the reload. It is captured only when the form is not
        ' loading; if no row was selected it stays 0, so the first row is reselected afterwards.
        Dim aldasrowLetzter As Int32
        Try
            Dim mdbGfk = New DBDaten(AppGlobals.FDB)
            'letzten Eintrag merken
            If Not _isLoading Then
                If SummaryGrid.SelectedRows.Count <> 0 Then
                    aldasrowLetzter = SummaryGrid.SelectedRows(0).Index
                End If
            End If

            ' The lookup text gets the record's ID appended, or -1 when no ID is set, so the text
            ' handed to HoleDaten always ends in a number.
            Dim tmp As String = ResourceStrings.LookupString(340697)
            If ObjID <> Nothing Then
                tmp = tmp & ObjID
            Else
                tmp = tmp & CInt(-1)
            End If

            mdbGfk.HoleDaten(tmp, True, False)

            ' An extra column is added to the fetched table before binding; it is shown below as
            ' the second visible grid column.
            mdbGfk.Tabelle.Columns.Add(ResourceStrings.LookupString(340614))

            For Each Dtr As DataRow In mdbGfk.Tabelle.Rows
                ' Rows whose marker column differs from the comparison value get a prefix in front
                ' of their text column, the one shown first in the grid.
                If Dtr(ResourceStrings.LookupString(49628)).ToString <> ResourceStrings.LookupString(23764) Then
                    Dtr(ResourceStrings.LookupString(53036)) = ResourceStrings.LookupString(152202) & Dtr(ResourceStrings.LookupString(53036)).ToString
                End If

                ' The status text is cleared and then set from two flag columns and one date
                ' column. Rows that reach Continue For keep it empty and also skip the date
                ' truncation at the end of the loop.
                Dtr(ResourceStrings.LookupString(340621)) = ""
                ' First flag null: with no date the status stays empty. A future date, or a past
                ' date with the second flag null, gives the first text. A past date with the
                ' second flag 1 gives the second text, and any other second flag skips the row.
                ' Example: a date of tomorrow always gives the first text.
                If Dtr(ResourceStrings.LookupString(340751)) Is System.DBNull.Value Then
                    If Dtr(ResourceStrings.LookupString(340731)) Is System.DBNull.Value Then
                        'keine Grenze
                    ElseIf CDate(Dtr(ResourceStrings.LookupString(340731))) > Now Then
                        Dtr(ResourceStrings.LookupString(340621)) = ResourceStrings.LookupString(340710)
                    ElseIf Dtr(ResourceStrings.LookupString(340718)) Is System.DBNull.Value Then
                        Dtr(ResourceStrings.LookupString(340621)) = ResourceStrings.LookupString(340710)
                    ElseIf Integer.Parse(Dtr(ResourceStrings.LookupString(340718)).ToString) = 1 Then
                        Dtr(ResourceStrings.LookupString(340621)) = ResourceStrings.LookupString(340712)
                    Else
                        Continue For
                    End If
                Else
                    ' First flag set: the value 1 defers to the second flag, where 1 gives the
                    ' second text and null or any other value skips the row. Any other first-flag
                    ' value gives the first text. Integer.Parse throws on non-numeric content,
                    ' which ends the whole load in the outer Catch.
                    If Integer.Parse(Dtr(ResourceStrings.LookupString(340751)).ToString) = 1 Then

                        If Dtr(ResourceStrings.LookupString(340718)) Is System.DBNull.Value Then
                            'Leer laufen lassen.
                            Continue For
                        ElseIf Integer.Parse(Dtr(ResourceStrings.LookupString(340718)).ToString) = 1 Then
                            Dtr(ResourceStrings.LookupString(340621)) = ResourceStrings.LookupString(340712)
                        Else
                            Continue For
                        End If

                    Else
                        Dtr(ResourceStrings.LookupString(340621)) = ResourceStrings.LookupString(340710)

                    End If
                End If

                'Nur das Datum lesen.
                If Not Dtr(ResourceStrings.LookupString(340688)) Is System.DBNull.Value Then Dtr(ResourceStrings.LookupString(340688)) = (CDate(Dtr(ResourceStrings.LookupString(340688)))).Date

            Next

            'datagrid löschen und freigeben
            SummaryGrid.DataSource = Nothing

            ' Columns are removed after unbinding so that the rebind below generates a fresh
            ' column set from the new table.
            While SummaryGrid.Columns.Count > 0
                SummaryGrid.Columns.RemoveAt(0)
            End While

            Dim drQdelt As DataRow
            ' When the check box is checked, every row whose marker column differs from the
            ' comparison value is marked deleted. The grid then shows only the rest, because a
            ' table's default view hides deleted rows. Nothing is written back to the database
            ' from this method.
            If ShowDeletedCheckBox.Checked = True Then
                'Wegfiltern
                For Each drQdelt In mdbGfk.Tabelle.Rows
                    If drQdelt(ResourceStrings.LookupString(49628)).ToString <> ResourceStrings.LookupString(23764) Then drQdelt.Delete()
                Next

            End If

            ' Fill mode splits the grid width among visible columns in proportion to the
            ' FillWeight values set below.
            SummaryGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

            SummaryGrid.DataSource = mdbGfk.Tabelle

            'Verstecken und sichtbarmachen
            For i = 0 To SummaryGrid.ColumnCount - 1
                ' Every generated column is hidden first, then only the three columns placed at
                ' display positions 0 to 2 are made visible.
                SummaryGrid.Columns(i).Visible = False
            Next
            SummaryGrid.Columns(ResourceStrings.LookupString(53036)).DisplayIndex = 0
            SummaryGrid.Columns(ResourceStrings.LookupString(340614)).DisplayIndex = 1
            SummaryGrid.Columns(ResourceStrings.LookupString(340688)).DisplayIndex = 2
            SummaryGrid.Columns(ResourceStrings.LookupString(53036)).Visible = True
            SummaryGrid.Columns(ResourceStrings.LookupString(340614)).Visible = True
            SummaryGrid.Columns(ResourceStrings.LookupString(340688)).Visible = True

            ' Worked example: weights 57, 23 and 23 give the text column about 55% of the width
            ' and the others about 22% each. With the larger standard font the date column gets
            ' 30, which is 30/110, about 27%, and the text column drops to about 52%.
            SummaryGrid.Columns(ResourceStrings.LookupString(53036)).FillWeight = 57
            SummaryGrid.Columns(ResourceStrings.LookupString(340614)).FillWeight = 23
            If gFntStd.Size > gFntStdSmall.Size Then
                SummaryGrid.Columns(ResourceStrings.LookupString(340688)).FillWeight = 30
            Else
                SummaryGrid.Columns(ResourceStrings.LookupString(340688)).FillWeight = 23
            End If
            SummaryGrid.Columns(ResourceStrings.LookupString(53036)).HeaderText = ResourceStrings.LookupString(253968)
            SummaryGrid.Columns(ResourceStrings.LookupString(340614)).HeaderText = ResourceStrings.LookupString(16143)
            SummaryGrid.Columns(ResourceStrings.LookupString(340688)).HeaderText = ResourceStrings.LookupString(33352)

            ' During the initial load no row is preselected. On later reloads the previously
            ' selected index is selected again.
            If _isLoading = True Then

                For i = 0 To SummaryGrid.Rows.Count - 1
                    SummaryGrid.Rows(i).Selected = False
                Next
            Else
                ' The old index may no longer exist after filtering or deletion. The resulting
                ' exception is swallowed so the reload still completes.
                Try
                    SummaryGrid.Rows(aldasrowLetzter).Selected = True
                Catch ex As Exception
                End Try

            End If
        Catch ex As Exception
            ' Any failure while fetching or binding is passed to jvErr, and the grid can be left
            ' unbound or partly configured depending on where it occurred.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    'Ausgelagert, damit Programm auch durchlaufen kann.
    Private Function SaveEntry() As Boolean
        ' Returns True only when the Try block runs to its end. Every early exit, including the
        ' duplicate prompt, a failed update and any exception, leaves the default False.
        Try
            ' A True result from NamemitSonderzeichen stops the save before anything is written.
            ' The first box is checked before the second.
            Dim hatSonderzeichenVorname As Boolean = NamemitSonderzeichen(FirstTextBox, False, True)
            If hatSonderzeichenVorname Then Return False

            Dim hatSonderzeichenName As Boolean = NamemitSonderzeichen(SecondTextBox, False, True)
            If hatSonderzeichenName Then Return False

            ' Trim of an empty or blank box compares equal to Nothing, so names made only of
            ' spaces are rejected as well.
            If Trim(FirstTextBox.Text) = Nothing Or Trim(SecondTextBox.Text) = Nothing Then
                MsgBox(ResourceStrings.LookupString(340855), MsgBoxStyle.Information, ResourceStrings.LookupString(15202))
                FirstTextBox.Focus()
                Return False
            End If

            ' The duplicate check runs only for records without an ID. Single quotes in both names
            ' are doubled so they stay inside the quoted literals of the lookup text. Answering
            ' Yes cancels and returns focus to the first box; No continues and saves anyway.
            If ObjID Is Nothing Then
                'Auf doppelten Eintrag prüfen.
                Dim dbDoppelt As New DBDaten(AppGlobals.FDB)
                dbDoppelt.HoleDaten(ResourceStrings.LookupString(340813) & Replace(FirstTextBox.Text, "'", "''") & ResourceStrings.LookupString(340115) & Replace(SecondTextBox.Text, "'", "''") & ResourceStrings.LookupString(22239), True, False)
                If dbDoppelt.AnzahlZeilen > 0 Then
                    If MsgBox(ResourceStrings.LookupString(340097), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481)) = MsgBoxResult.Yes Then
                        FirstTextBox.Focus()
                        Return False
                    End If
                End If
            End If

            ' ObjAction is recomputed from ObjID on every save: 1 creates a row, 2 updates the
            ' loaded one.
            If ObjID Is Nothing Then
                ObjAction = 1
            Else
                ObjAction = 2
            End If

            Dim drow As DataRow
            Select Case ObjAction
                Case 2
                Case 1
                    ' The new row gets the two names and is appended. All writes below address
                    ' Rows(0), which is this new row only when the table held no rows beforehand.
                    drow = _dbData.Tabelle.NewRow
                    drow(ResourceStrings.LookupString(12576)) = FirstTextBox.Text
                    drow(ResourceStrings.LookupString(12600)) = SecondTextBox.Text
                    _dbData.Tabelle.Rows.Add(drow)
                Case Else
                    Exit Function
            End Select

            ' Control values are copied into the row first, so the date and state assignments that
            ' follow overwrite whatever this copy put into those columns.
            DatabaseUpdater.SaveControlsToRow(_dbData.Tabelle.Rows(0), Me.Controls)


            ' The picker's display format serves as a has-date flag: Short stores the date as a
            ' short date string, and any other format stores DBNull.
            If DatumControl.Datum.Format = DateTimePickerFormat.Short Then
                _dbData.Tabelle.Rows(0)(ResourceStrings.LookupString(49623)) = DatumControl.Datum.Value.ToShortDateString
            Else
                _dbData.Tabelle.Rows(0)(ResourceStrings.LookupString(49623)) = DBNull.Value
            End If

            ' The state column is set from the option buttons. If more than one were checked, the
            ' last assignment wins; with none checked, the column keeps the value from the control
            ' copy.
            If ThirdOptionRadioButton.Checked = True Then
                _dbData.Tabelle.Rows(0)(ResourceStrings.LookupString(14425)) = DatabaseUpdater.Zustand.erinnert
            End If

            If SecondOptionRadioButton.Checked = True Then
                _dbData.Tabelle.Rows(0)(ResourceStrings.LookupString(14425)) = DatabaseUpdater.Zustand.Ausgabe
            End If

            If FirstOptionRadioButton.Checked = True Then
                ' Worked example: the first option with a date of tomorrow stores erinnert, while
                ' a date and time already passed stores gelöscht. The picker's Value is compared
                ' even when its format marks no date.
                If Now >= DatumControl.Datum.Value Then
                    _dbData.Tabelle.Rows(0)(ResourceStrings.LookupString(14425)) = DatabaseUpdater.Zustand.gelöscht
                Else
                    _dbData.Tabelle.Rows(0)(ResourceStrings.LookupString(14425)) = DatabaseUpdater.Zustand.erinnert
                End If

            End If

            Dim nachnm As String = _dbData.Tabelle.Rows(0)(ResourceStrings.LookupString(12576)).ToString
            Dim Vorname As String = _dbData.Tabelle.Rows(0)(ResourceStrings.LookupString(12600)).ToString

            Select Case ObjAction
                Case 2

                    ' Speichern returns 0 on success here. Any other result reloads the form state
                    ' through UpdateForm and aborts with False.
                    If _dbData.Speichern(Me.Name, Nothing) <> 0 Then
                        UpdateForm(Nothing)
                        Return False
                    End If

                    drow = _dbData.Tabelle.Rows(0)

                    ' ObjID is read from the row's first column, and a record lock is acquired,
                    ' only when ObjID still compares equal to Nothing at this point.
                    If ObjID = Nothing Then
                        ObjID = drow(0).ToString
                        _accessCategory = DatabaseMaintenance.AcquireRecordLock(ResourceStrings.LookupString(80338), ResourceStrings.LookupString(81017), CInt(ObjID), ResourceStrings.LookupString(140246), _docRight, True)
                    End If

                    Dim tmpName As String = drow(ResourceStrings.LookupString(12576)).ToString
                    Dim tmpAnsprechP As String = drow(ResourceStrings.LookupString(12600)).ToString

                    ' The short label joins the two names with a separator and is kept within 255
                    ' characters. Worked example: names of 250 and 10 characters exceed 254, so
                    ' the first is cut by 11 to 239. The joined text of 249 characters plus the
                    ' separator is then cut to 255 only if it is still longer. Names totalling 254
                    ' characters or fewer are never shortened.
                    Dim tmpMaKurzBez As String = tmpName & ResourceStrings.LookupString(19217) & tmpAnsprechP
                    Dim TrimLand As Integer
                    'Shorten string.
                    If tmpName.Length + tmpAnsprechP.Length > 254 Then
                        If tmpName.Length > 244 Then
                            TrimLand = tmpName.Length
                            tmpName = tmpName.Substring(0, TrimLand - 11)
                        End If

                        tmpMaKurzBez = tmpName & ResourceStrings.LookupString(19217) & tmpAnsprechP

                        If tmpMaKurzBez.Length > 255 Then
                            TrimLand = tmpMaKurzBez.Length
                            tmpMaKurzBez = tmpMaKurzBez.Substring(0, 255)
                        End If
                    End If

                    Dim dbSkop As New DBDaten(AppGlobals.FDB)
                    ' The label, with its quotes doubled, and the row's key column are appended to
                    ' a lookup text and run through pfcSqlCmd.
                    dbSkop.pfcSqlCmd(ResourceStrings.LookupString(339977) & Replace(tmpMaKurzBez, "'", "''") & ResourceStrings.LookupString(340049) & drow(ResourceStrings.LookupString(14053)).ToString, False)

                Case 1

                    ' New rows get the current time and the user name before their first save.
                    _dbData.Tabelle.Rows(0)(ResourceStrings.LookupString(14400)) = Now
                    _dbData.Tabelle.Rows(0)(ResourceStrings.LookupString(14774)) = getUserName()

                    ' Only when the save returns 0 is ObjID read from the saved row's first column
                    ' and the linked rows written.
                    If _dbData.Speichern("", Nothing) = 0 Then
                        drow = _dbData.Tabelle.Rows(0)
                        ObjID = drow(0).ToString
                        Dim tmpID As Integer = Integer.Parse(drow(ResourceStrings.LookupString(81017)).ToString)
                        ' _objectKey is split on a separator, and each part becomes one linked row
                        ' with ObjID; all of them are saved in one Speichern call. Worked example:
                        ' parts 5 and 9 give rows (ObjID, 5) and (ObjID, 9).
                        If Not String.Equals(_objectKey, "") Then

                            Dim dbSkop = New DBDaten(AppGlobals.FDB)
                            dbSkop.HoleDaten(ResourceStrings.LookupString(299099), True, False)
                            'Überträgt info in Array
                            Dim ArrayinfoMit() As String = Split(_objectKey, ResourceStrings.LookupString(22790))
                            Dim maxCounterzeilen As Integer = ArrayinfoMit.Count - 1
                            For counter = 0 To maxCounterzeilen
                                Dim dr = dbSkop.Tabelle.NewRow
                                dr(ResourceStrings.LookupString(14053)) = ObjID
                                dr(ResourceStrings.LookupString(1777)) = ArrayinfoMit(counter)
                                dbSkop.Tabelle.Rows.Add(dr)
                                ' The copied-ID lists are cleared on every pass, so after the loop
                                ' they hold only ObjID and the last part, 9 in the example.
                                DatabaseUpdater.CopiedTargetIds.Clear()
                                DatabaseUpdater.CopiedSourceIds.Clear()
                                DatabaseUpdater.CopiedTargetIds.Add(CInt(ObjID))
                                DatabaseUpdater.CopiedSourceIds.Add(CInt(ArrayinfoMit(counter)))
                            Next
                            dbSkop.Speichern("", Nothing)
                        End If

                    End If

            End Select

            ' The check box choice is stored and the change flag reset on both the create and the
            ' update path. On the create path this also happens when Speichern returns a nonzero
            ' result.
            My.Settings.showMaDeletedItems = ShowDeletedCheckBox.Checked
            TwoButtonsControl.HasChanged = False
            SaveEntry = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function


#Region "Qualifikationen"

    Private Sub HandleApplyClick(ByVal sender As Object, ByVal e As EventArgs) Handles AddQualiButton.Click
        ' The Boolean result of ApplyQualifications is ignored here.
        ApplyQualifications()
    End Sub

    ''' <summary>
    ''' Returns True once the record has an ID, even when the dialog was cancelled. Returns False
    ''' for a record in the deleted state, a declined or failed save, or an exception.
    ''' </summary>
    Private Function ApplyQualifications() As Boolean
        'In einem Unterfenster.
        Dim ReturnVAlue As Boolean = False
        Try

            ' Records in the deleted state accept no new assignments.
            If _currentState = DatabaseUpdater.Zustand.gelöscht Then
                MsgBox(ResourceStrings.LookupString(340405), MsgBoxStyle.Information)
                Exit Function
            End If
            Dim df11 As MsgBoxResult
            Dim skz As Integer = 0
            ' Assignments need ObjID, so an unsaved record must be saved first. Declining the
            ' prompt or a failed SaveEntry ends the method here.
            If ObjID = Nothing Then

                df11 = MsgBox(ResourceStrings.LookupString(340355), vbYesNo, ResourceStrings.LookupString(15784))

                Select Case df11
                    Case vbYes
                        If Not SaveEntry() Then Exit Function
                    Case Else
                        Exit Function
                End Select
            End If

            ReturnVAlue = True

            FadeEffect.BeginFadeIn(Me, False)
            ' SaveQualifications returns the first chosen ID or 0. The grid is reloaded right away
            ' so the new rows can be found by that ID.
            skz = SaveQualifications()
            LoadQualiGrid()
            FadeEffect.BeginFadeOut(Me)

            ' Worked example: choosing IDs 3 and 7 returns 3. Every row is deselected, the row
            ' whose ID cell equals 3 is selected, and EditQuali opens for it.
            If skz > 0 Then
                'Navigation zur gerade angelegten
                Dim a = dgvQuali.Rows.Count - 1
                For i = 0 To a
                    dgvQuali.Rows(i).Selected = False
                Next
                Dim b = dgvQuali.Rows.Count - 1
                For i = 0 To b
                    If CInt(dgvQuali.Rows(i).Cells(ResourceStrings.LookupString(340476)).Value.ToString) = skz Then
                        dgvQuali.Rows(i).Selected = True
                    End If
                Next
                EditQuali()
            End If
            ' The grid is reloaded once more after editing and the control states refreshed,
            ' whether or not anything was added.
            LoadQualiGrid()
            UpdateControlStates()
        Catch ex As Exception
            ReturnVAlue = False
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try

        Return ReturnVAlue
    End Function

    Private Sub HandleDailyQualiClick(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteQualiButton.Click
        'Nur die Zuweisung der Qualifikation löschen.
        Dim x1 = dgvQuali.SelectedRows.Count = 0
        ' Do While with an unconditional Exit Sub runs at most once and acts as an If: when no row
        ' is selected, only the message appears.
        Do While x1
            MsgBox(ResourceStrings.LookupString(340437), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Exit Sub
        Loop
        Dim cancle = DeleteQualification()
        If cancle Then
            ' After a deletion, the daily qualification appointments are fetched again using the
            ' configured start, end and lead settings, and their display is updated.
            DatabaseUpdater.TagesTermine.TagesTermineholen(DatabaseUpdater.TagesTermine.DicTQualifH, DatabaseUpdater.TagesTermine.AnzahlTQualifH, My.Settings.TagesQualiAnfang, My.Settings.TagesQualiEnde, My.Settings.TagesQualiVoraus, TerminArt.Qualifikation)
            DatabaseUpdater.TagesTermine.gTgsTrmAnzeigeSetzen()

            LoadQualiGrid()
            UpdateControlStates()
        End If
    End Sub

    ''' <summary>
    ''' Returns the first chosen ID, or 0 when the dialog is cancelled or an error occurs.
    ''' </summary>
    Private Function SaveQualifications() As Integer
        'Rückgabewert ist die erste ausgewählte ID.
        Dim ReturnValueSel As Integer = 0
        Try
            Dim vorhandeneIds As New List(Of Integer)
            Dim letzterTab As AppGlobals.SelectedTabNames
            Dim auswahl As String
            Dim auswahlIds() As String
            Dim dbZuweisung As DBDaten
            Dim maxZeile = dgvQuali.Rows.Count - 1
            For i = 0 To maxZeile
                ' IDs already assigned in the grid are passed to the selection dialog. Each row
                ' must hold a numeric value in this cell, or CInt throws and the method returns 0.
                vorhandeneIds.Add(CInt(dgvQuali.Rows(i).Cells(ResourceStrings.LookupString(54450)).Value.ToString))
            Next
            ' The current tab is saved around the dialog. Here it is restored only when a
            ' selection came back, because a cancel exits before the restore.
            letzterTab = PrintHelpers.CurrentTab
            auswahl = PrintHelpers.ShowSelectionDialog(AppGlobals.SelectedTabNames.Qualifikationen, False, Integer.Parse(ObjID), False, True, False, vorhandeneIds, "", "", Nothing, "")
            If auswahl = Nothing Then Exit Function
            PrintHelpers.CurrentTab = letzterTab
            ' Split of non-empty text yields at least one element, so the count check below holds.
            ' Worked example: two IDs joined by the separator give two new rows keyed by ObjID,
            ' and the first ID is returned.
            auswahlIds = Split(auswahl, ResourceStrings.LookupString(58150))
            dbZuweisung = New DBDaten(AppGlobals.FDB)
            dbZuweisung.HoleDaten(ResourceStrings.LookupString(326496), True, False)
            Dim maxAuswahl = auswahlIds.Count - 1
            For counter = 0 To maxAuswahl
                Dim dr As DataRow = dbZuweisung.Tabelle.NewRow
                dr(ResourceStrings.LookupString(14053)) = ObjID
                dr(ResourceStrings.LookupString(54450)) = auswahlIds(counter)
                dbZuweisung.Tabelle.Rows.Add(dr)
            Next
            ' All new assignment rows are saved in a single Speichern call.
            dbZuweisung.Speichern("", Nothing)
            If auswahlIds.Count > 0 Then ReturnValueSel = CInt(auswahlIds(0))
        Catch ex As Exception
            ReturnValueSel = 0
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return ReturnValueSel
    End Function

    Private Function DeleteQualification() As Boolean
        'löscht nur den Eintrag des Mitarbeiters und nicht die Qualifikation
        If _currentState = DatabaseUpdater.Zustand.gelöscht Then
            MsgBox(ResourceStrings.LookupString(340405), MsgBoxStyle.Information)
            Return False
        End If
        Dim ReturnValue As Boolean = False
        Dim dbSku As New DBDaten(AppGlobals.FDB)
        Try
            ' The assignment row is fetched by the ID cell of the first selected grid row. The
            ' click handler ensures a selection exists; otherwise the index access throws and its
            ' message is shown.
            dbSku.HoleDaten(ResourceStrings.LookupString(340226) &
                            dgvQuali.SelectedRows(0).Cells(ResourceStrings.LookupString(81014)).Value.ToString, True, False)

            ' When no matching row is found, the method returns False without prompting.
            If dbSku.Tabelle.Rows.Count <= 0 Then Exit Try
            ' The prompt names the selected entry. Only Yes deletes and saves, and only then does
            ' the caller refresh the appointments and the grid.
            Dim df = MsgBox(ResourceStrings.LookupString(340307) & dgvQuali.SelectedRows(0).Cells(ResourceStrings.LookupString(12567)).Value.ToString & ResourceStrings.LookupString(154674), MsgBoxStyle.YesNo, ResourceStrings.LookupString(340291))
            Select Case df
                Case vbYes
                    'Löschen
                    dbSku.Tabelle.Rows(0).Delete()
                    dbSku.Speichern("", Nothing)
                    ReturnValue = True
            End Select

        Catch ex As Exception
            ' Errors here go straight to a message box rather than to jvErr, and the method
            ' returns False.
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, ResourceStrings.LookupString(340291))
        End Try
        Return ReturnValue
    End Function

#End Region

#Region "Unterweisungsnachweise"

    Private Sub HandleVerificationClick(ByVal sender As Object, ByVal e As EventArgs) Handles AddVerificationButton.Click
        Try
            ' The call gets its own error handler in addition to the one inside
            ' ApplyVerifications.
            ApplyVerifications()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Unlike ApplyQualifications, this returns True only when the dialog produced an ID.
    ''' </summary>
    Private Function ApplyVerifications() As Boolean
        'In einem Unterfenster.
        Dim ReturnValue As Boolean = False
        Try
            Dim df11 As MsgBoxResult
            Dim skz As Integer = 0

            ' Records in the deleted state accept no new verifications.
            If _currentState = DatabaseUpdater.Zustand.gelöscht Then
                MsgBox(ResourceStrings.LookupString(340405), MsgBoxStyle.Information)
                Exit Function
            End If
            If ObjID = Nothing Then

                df11 = MsgBox(ResourceStrings.LookupString(340355), vbYesNo, ResourceStrings.LookupString(15784))

                Select Case df11
                    Case vbYes
                        ' The empty Then branch means a successful save simply continues to the
                        ' dialog.
                        If SaveEntry() Then

                        Else
                            Exit Function
                        End If
                    Case Else
                        Exit Function
                End Select
            End If

            FadeEffect.BeginFadeIn(Me, False)
            ' SaveVerifications returns the first chosen ID or 0, and the grid is reloaded so that
            ' ID can be located.
            skz = SaveVerifications()
            LoadUNachweisGrid()
            FadeEffect.BeginFadeOut(Me)

            ' Every row is deselected, the row whose ID cell matches the first chosen ID is
            ' selected, and the editing dialog opens for it.
            If skz > 0 Then
                ReturnValue = True
                'Navigation zur gerade angelegten
                Dim a = DetailGrid.Rows.Count - 1
                For i = 0 To a
                    DetailGrid.Rows(i).Selected = False
                Next
                Dim b = DetailGrid.Rows.Count - 1
                For i = 0 To b
                    If CInt(DetailGrid.Rows(i).Cells(ResourceStrings.LookupString(340451)).Value.ToString) = skz Then
                        DetailGrid.Rows(i).Selected = True
                    End If
                Next
                OpenUnachweisDialog()
            End If
            ' The grid is reloaded again after the dialog closes, and the control states are
            ' refreshed.
            LoadUNachweisGrid()
            UpdateControlStates()

        Catch ex As Exception
            ReturnValue = False
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try

        Return ReturnValue
    End Function

    Private Sub HandleDailyVerificationClick(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteVerificationButton.Click
        'Nur die Zuweisung des Nachweises löschen.
        Dim u1 = DetailGrid.SelectedRows.Count = 0
        ' Runs at most once and acts as an If: when no row is selected, only the message appears.
        Do While u1
            MsgBox(ResourceStrings.LookupString(340272), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Exit Sub
        Loop

        Dim cancle = DeleteVerification()
        If cancle Then
            ' After a deletion, the daily verification appointments are fetched again with their
            ' own configured start, end and lead settings, and the display is updated.
            DatabaseUpdater.TagesTermine.TagesTermineholen(DatabaseUpdater.TagesTermine.DicTUWNWH, DatabaseUpdater.TagesTermine.AnzahlTUWNWH, My.Settings.TagesUNWAnfang, My.Settings.TagesUNWEnde, My.Settings.TagesUNWVoraus, TerminArt.UnterwNachweis)
            DatabaseUpdater.TagesTermine.gTgsTrmAnzeigeSetzen()

            LoadUNachweisGrid()
            UpdateControlStates()
        End If

    End Sub

    ''' <summary>
    ''' Returns the first chosen ID, or 0 on cancel or error, the same way SaveQualifications does.
    ''' </summary>
    Private Function SaveVerifications() As Integer
        'Rückgabewert ist die erste ausgewählte ID.
        Dim ReturnValueSel As Integer = 0
        Try
            Dim vorhandeneIds As New List(Of Integer)
            Dim letzterTab As AppGlobals.SelectedTabNames
            Dim auswahl As String
            Dim auswahlIds() As String
            Dim dbZuweisung As DBDaten
            Dim saveResult As Integer
            Dim maxZeile = DetailGrid.Rows.Count - 1
            For i = 0 To maxZeile
                ' Each grid row must hold a numeric ID in this cell; the collected IDs are handed
                ' to the selection dialog.
                vorhandeneIds.Add(CInt(DetailGrid.Rows(i).Cells(ResourceStrings.LookupString(54418)).Value.ToString))
            Next
            letzterTab = PrintHelpers.CurrentTab
            auswahl = PrintHelpers.ShowSelectionDialog(AppGlobals.SelectedTabNames.UnterwNachweis, False, CInt(ObjID), False, True, False, vorhandeneIds, "", "", Nothing, "")
            ' Here the tab is restored before the cancel check, so it is reset even when nothing
            ' is chosen.
            PrintHelpers.CurrentTab = letzterTab
            If auswahl = Nothing Then Exit Function
            ' Each ID from the split becomes one new row keyed by ObjID, and all of them are saved
            ' together.
            auswahlIds = Split(auswahl, ResourceStrings.LookupString(58150))
            dbZuweisung = New DBDaten(AppGlobals.FDB)
            dbZuweisung.HoleDaten(ResourceStrings.LookupString(327547), True, False)
            Dim maxAuswahl = auswahlIds.Count - 1
            For counter = 0 To maxAuswahl
                Dim dr As DataRow = dbZuweisung.Tabelle.NewRow
                dr(ResourceStrings.LookupString(14053)) = ObjID
                dr(ResourceStrings.LookupString(54418)) = auswahlIds(counter)
                dbZuweisung.Tabelle.Rows.Add(dr)
            Next
            saveResult = dbZuweisung.Speichern("", Nothing)
            If auswahlIds.Count > 0 Then ReturnValueSel = CInt(auswahlIds(0))
        Catch ex As Exception
            SaveVerifications = 0
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return ReturnValueSel
    End Function

    Private Function DeleteVerification() As Boolean
        'löscht nur den Eintrag des Mitarbeiters und nicht den Nachweis
        If _currentState = DatabaseUpdater.Zustand.gelöscht Then
            MsgBox(ResourceStrings.LookupString(340405), MsgBoxStyle.Information)
            Return False
        End If
        Dim ReturnValue As Boolean = False
        Dim dbSku As New DBDaten(AppGlobals.FDB)
        Try
            ' The verification assignment is fetched by the ID cell of the first selected row. A
            ' missing row ends the method with False; any exception is shown as a message.
            dbSku.HoleDaten(ResourceStrings.LookupString(341692) &
                            DetailGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(81239)).Value.ToString, True, False)

            If dbSku.Tabelle.Rows.Count <= 0 Then Exit Try
            ' Only a Yes answer deletes and saves the row, which makes the caller refresh the
            ' appointments and the grid.
            Dim df = MsgBox(ResourceStrings.LookupString(341757) & DetailGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(12669)).Value.ToString & ResourceStrings.LookupString(154674), MsgBoxStyle.YesNo, ResourceStrings.LookupString(341717))
            Select Case df
                Case vbYes
                    'Löschen
                    dbSku.Tabelle.Rows(0).Delete()
                    dbSku.Speichern("", Nothing)
                    ReturnValue = True
            End Select

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, ResourceStrings.LookupString(341717))
        End Try
        Return ReturnValue
    End Function

#End Region

End Class
