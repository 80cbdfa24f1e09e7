' Manages a training-session form's participant grid: it counts the grid's rows, enables or
' disables editing, checks input, and hands checked participants on to an assignment dialog or the
' database. Column index 1 of SessionGrid holds each row's check mark, and every method that
' counts or collects participants reads that column, mostly limited to visible rows.
' RefreshControlStates and ValidateInput apply the same date rule: neither picker shows the format
' from resource 29325, the end is not after the start, and the start is not in the future.
' SaveCourse runs validation, an optional save and the dialog as a chain of stop codes, where a
' higher code ends more of the chain.
Imports System.ComponentModel
Imports lorreVel

Partial Public Class frmSchulungen
    Inherits Form

    ''' <summary>
    ''' Acts only at AccessLevel 2. It rebuilds the report table, counts visible and checked rows to
    ''' set the toggle, and then sets read-only mode and the checkbox tooltip from the date rule.
    ''' </summary>
    Private Sub RefreshControlStates()
        Try
            Me.InfoButton.Enabled = True
            If AccessLevel = 2 Then

                Dim mcAnzahlSichtbareZeilen As Integer
                Dim mcAnzahlSelektierteZeilen As Integer

                BuildReportTable(True)
                For rowIndex As Integer = 0 To SessionGrid.Rows.Count - 1
                    If SessionGrid.Rows(rowIndex).Visible = True Then
                        mcAnzahlSichtbareZeilen += 1
                        If CBool(SessionGrid.Rows(rowIndex).Cells(1).Value) Then
                            mcAnzahlSelektierteZeilen += 1
                        End If
                    End If
                Next rowIndex

                ' The toggle turns on only when every visible row is checked. For example, 4
                ' visible and 4 checked gives True, and 4 visible with 3 checked gives False. With
                ' no visible rows, 0 = 0 also gives True.
                If mcAnzahlSelektierteZeilen = mcAnzahlSichtbareZeilen Then
                    SetToggleState(True)
                Else
                    SetToggleState(False)
                End If

                ' And evaluates all four operands without short-circuiting. With a start of 09:00
                ' yesterday and an end of 08:00 yesterday, both in normal format, the rows become
                ' read-only and btnzuHist is enabled. In the Else branch btnzuHist keeps whatever
                ' Enabled value it already had.
                If StartDateTime.Datum.CustomFormat <> ResourceStrings.LookupString(29325) And EndDateTime.Datum.CustomFormat <> ResourceStrings.LookupString(29325) And EndDateTime.Datum.Value <= StartDateTime.Datum.Value And StartDateTime.Datum.Value <= Now Then
                    Me.btnzuHist.Enabled = True
                    Me.SetRowsReadOnly(True)
                    Me.HelpToolTip.SetToolTip(Me.ActiveCheckBox, ResourceStrings.LookupString(364571))
                Else
                    Me.SetRowsReadOnly(False)
                    Me.HelpToolTip.SetToolTip(Me.ActiveCheckBox, ResourceStrings.LookupString(364619))
                End If

                Dim hasVisibleRows As Boolean = False

                If mcAnzahlSichtbareZeilen > 0 Then
                    hasVisibleRows = True
                End If

                ' Once disabled here, the checkbox is not re-enabled anywhere in this method.
                If Me.ObjID = Nothing Then
                    Me.ActiveCheckBox.Enabled = False
                End If

            End If

        Catch ex As Exception
            ' Any exception ends the method here, and controls changed before the failure keep
            ' their new state.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Starts as True and turns False when a check fails, collecting the message texts so that one
    ''' information box shows them all. The room-combo check either adds to the message or asks a
    ''' Yes/No question, so at most one kind of dialog comes from it.
    ''' </summary>
    Private Function ValidateInput() As Boolean

        Dim mcZeilenSichtbar As Integer
        Dim mcZeilenSichtbarSelektiert As Integer

        ValidateInput = True

        Dim mpMeldung As String = ""

        Try

            With SessionGrid

                For rowIndex As Integer = 0 To .Rows.Count - 1
                    If SessionGrid.Rows(rowIndex).Visible = True Then
                        mcZeilenSichtbar += 1
                        If CBool(SessionGrid.Rows(rowIndex).Cells(1).Value) Then
                            mcZeilenSichtbarSelektiert += 1
                        End If
                    End If
                Next rowIndex

                ' Same rule as CountCheckedRows: at least one row must be both visible and
                ' checked.
                If mcZeilenSichtbarSelektiert < 1 Then
                    mpMeldung = CStr(ResourceStrings.LookupString(365010))
                    ValidateInput = False
                End If

                If Not (StartDateTime.Datum.CustomFormat <> ResourceStrings.LookupString(29325) And EndDateTime.Datum.CustomFormat <> ResourceStrings.LookupString(29325) And EndDateTime.Datum.Value <= StartDateTime.Datum.Value And StartDateTime.Datum.Value <= Now) Then
                    ' The separator (resource 29612) goes in only between messages, so the first
                    ' message never starts with it.
                    If mpMeldung <> "" Then
                        mpMeldung = CStr(mpMeldung & ResourceStrings.LookupString(29612))
                    End If
                    mpMeldung = CStr(mpMeldung & ResourceStrings.LookupString(365001))
                    ValidateInput = False
                End If

                ' No room selected: if an earlier check already failed, the result is already
                ' False and only the text grows. Otherwise the user decides, and answering No
                ' returns False while Yes keeps True.
                If Me.RoomComboBox.SelectedIndex = -1 Then
                    If mpMeldung <> "" Then
                        mpMeldung = CStr(mpMeldung & ResourceStrings.LookupString(29612))
                        mpMeldung = CStr(mpMeldung & ResourceStrings.LookupString(364827))
                    Else
                        If MsgBox(ResourceStrings.LookupString(364911), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481)) = MsgBoxResult.No Then
                            ValidateInput = False
                        End If
                    End If
                End If

                ' When the room question was the only issue, mpMeldung stays empty and no
                ' information box appears.
                If CStr(mpMeldung) <> "" Then
                    MsgBox(CStr(mpMeldung), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                End If

            End With

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Counts rows that are visible and whose column 1 is true under CBool. It has no Try, so a
    ''' conversion error reaches the caller.
    ''' </summary>
    Private Function CountCheckedRows() As Integer

        ' bereinigte Anzahl Teilnehmer ermitteln

        With SessionGrid
            Dim mcZeiger As Integer
            Dim mcZeilenAktiv As Integer

            For mcZeiger = 0 To .Rows.Count - 1

                If .Rows(mcZeiger).Visible = True Then
                    If CBool(.Rows(mcZeiger).Cells(1).Value) Then
                        mcZeilenAktiv += 1
                    End If
                End If
            Next

            Return mcZeilenAktiv

        End With

    End Function

    ''' <summary>
    ''' Counts visible rows whether checked or not. OnCompleteClick uses this to refuse to proceed
    ''' on an empty view.
    ''' </summary>
    Private Function CountVisibleRows() As Integer

        ' Anzahl sichtbarer Teilnehmer ermitteln

        With SessionGrid
            Dim mcZeiger As Integer
            Dim mcZeilenSichtbar As Integer

            For mcZeiger = 0 To .Rows.Count - 1

                If .Rows(mcZeiger).Visible = True Then
                    mcZeilenSichtbar += 1
                End If
            Next

            Return mcZeilenSichtbar

        End With

    End Function

    ''' <summary>
    ''' When doCopy is set and keepChecked is False, the checkbox is cleared first so that copy mode
    ''' starts in the editable state. All enabling below then follows the checkbox.
    ''' </summary>
    Private Sub ApplyCheckboxMode(Optional keepChecked As Boolean = False)

        Try

            With Me

                If .doCopy And Not keepChecked Then
                    .ActiveCheckBox.Checked = False
                End If

                ' The edit controls, pickers, combos and the print, cancel and save buttons are
                ' enabled exactly when the checkbox is unchecked.
                .gbTrainer.Enabled = Not Me.ActiveCheckBox.Checked

                .btnzuHist.Enabled = Not Me.ActiveCheckBox.Checked

                .DescriptionTextBox.Enabled = Not Me.ActiveCheckBox.Checked
                .TitleTextBox.Enabled = Not Me.ActiveCheckBox.Checked
                .NotesTextBox.Enabled = Not Me.ActiveCheckBox.Checked

                .EndDateTime.Enabled = Not Me.ActiveCheckBox.Checked

                .StartDateTime.Enabled = Not Me.ActiveCheckBox.Checked

                .RoomComboBox.Enabled = Not Me.ActiveCheckBox.Checked
                .TrainerComboBox.Enabled = Not Me.ActiveCheckBox.Checked
                .CourseComboBox.Enabled = Not Me.ActiveCheckBox.Checked

                .PrintButton.Enabled = Not Me.ActiveCheckBox.Checked
                .CancelButton.Enabled = Not Me.ActiveCheckBox.Checked
                .SaveButton.Enabled = Not Me.ActiveCheckBox.Checked

                'Property "Enabled" nur bei ausgeblendeten tabPages
                .gbTermine.Enabled = Me.ActiveCheckBox.Checked
                ' These three controls follow the opposite rule and are enabled only while the
                ' checkbox is checked.
                .btnAbbrechen.Enabled = Me.ActiveCheckBox.Checked
                .txtMaximal.Enabled = Me.ActiveCheckBox.Checked

                ' Checked shows the second tab with no selection in dgTermine. Unchecked shows the
                ' first tab with no selection in SessionGrid.
                If ActiveCheckBox.Checked = True Then
                    Me.TabControl1.SelectTab(1)
                    Me.dgTermine.ClearSelection()
                Else
                    Try
                        ' The empty Catch ignores a failing SelectTab(0), so the grid selection is
                        ' still cleared.
                        Me.TabControl1.SelectTab(0)
                    Catch ex As Exception
                    End Try

                    Me.SessionGrid.ClearSelection()
                End If

            End With

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Marks the button bar as changed unless _isLoading is True.
    ''' </summary>
    Private Sub OnEntryEdited(sender As Object, e As EventArgs) Handles CourseComboBox.SelectedIndexChanged
        If _isLoading = False Then
            Me.ButtonBar.HasChanged = True
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Same rule as OnEntryEdited, for the trainer combo.
    ''' </summary>
    Private Sub OnEntryChanged(sender As Object, e As EventArgs) Handles TrainerComboBox.SelectedIndexChanged
        If _isLoading = False Then
            Me.ButtonBar.HasChanged = True
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Runs only when _isLoading is False and ParameterState is 2. It refreshes control states and
    ''' marks the form changed. For a record with no ObjID it also fills DescriptionTextBox from the
    ''' selected room.
    ''' </summary>
    Private Sub OnTitleValidated(sender As Object, e As EventArgs) Handles RoomComboBox.SelectedIndexChanged

        If Me._isLoading = False And Me.ParameterState = 2 Then

            RefreshControlStates()

            Me.ButtonBar.HasChanged = True

            If Me.ObjID Is Nothing AndAlso Me.RoomComboBox.SelectedItem IsNot Nothing Then

                ' Asks before overwriting only if the description is non-empty, differs from the
                ' room text, and differs from the separator text (resource 29327). Answering No
                ' leaves the description as typed.
                If Me.DescriptionTextBox.Text <> "" And Me.DescriptionTextBox.Text <> Me.RoomComboBox.SelectedItem.ToString And Me.DescriptionTextBox.Text <> ResourceStrings.LookupString(29327) Then
                    If MsgBox(ResourceStrings.LookupString(370450) & Me.RoomComboBox.SelectedItem.ToString & ResourceStrings.LookupString(370554), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481)) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If

                Dim mpZusatz As String
                ' Example: if the end picker shows the resource 29325 format, the description
                ' becomes only the room text. Otherwise it becomes the room text, then the
                ' separator, then the end date formatted with resource 370475.
                If Me.EndDateTime.Datum.CustomFormat = ResourceStrings.LookupString(29325) Then
                    mpZusatz = ""
                Else
                    mpZusatz = ResourceStrings.LookupString(29327) & Me.EndDateTime.Datum.Value.ToString(ResourceStrings.LookupString(370475))
                End If

                Me.DescriptionTextBox.Text = Me.RoomComboBox.SelectedItem.ToString & mpZusatz

            End If

        End If

    End Sub

    ''' <summary>
    ''' Only the call's own effects matter, because the method returns at the same point whichever
    ''' way the If goes.
    ''' </summary>
    Private Sub ValidateComboCharacters(sender As Object, e As EventArgs) Handles RoomComboBox.Leave
        If Not NamemitSonderzeichen(Me.RoomComboBox, False, True) Then
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The stop code returned by SaveCourse is not used.
    ''' </summary>
    Private Sub OnSaveClick(sender As Object, e As EventArgs)

        SaveCourse()

    End Sub

    ''' <summary>
    ''' Returns 0 after a full run, 1 when the room is unset or the Tag check fails, 2 when no row
    ''' is checked or saving failed, and 3 when the user declined a prompt or closed the dialog
    ''' without OK. Only code 0 reaches the assignment dialog.
    ''' </summary>
    Private Function SaveCourse() As Integer

        Dim mpStop_Ret As Integer = 0

        Dim mwBack As Integer

        With SessionGrid

            For rowIndex As Integer = 0 To .Rows.Count - 1
                If .Rows(rowIndex).Visible = True Then
                    If CBool(SessionGrid.Rows(rowIndex).Cells(1).Value) Then
                        ' Counts visible checked rows with the same rule as CountCheckedRows.
                        mwBack += 1   ' mwBack entspricht der Anzahl Qualifizierungs-Zuweisungs-Datensätze
                    End If
                End If
            Next rowIndex

        End With

        If mwBack < 1 Then
            MsgBox(ResourceStrings.LookupString(366219))
            mpStop_Ret = 2
        End If

        If RoomComboBox.SelectedIndex = -1 Then
            MsgBox(ResourceStrings.LookupString(366319))
            mpStop_Ret = 1
        End If

        ' The Tag string of btnBasisZusatz decides below whether the assignment step may run at
        ' all.
        Dim myCall As String = Me.btnBasisZusatz.Tag.ToString

        ' Gibt es den Schulungs-Datensatz noch nicht oder hat der SchulungsDatensatz geänderte Werte?
        ' Wenn ja, wird der Schulungs-Datensatz zuerst gespeichert.

        If mpStop_Ret < 2 Then

            ' For a new or changed record, the user is asked to save first. Yes saves and maps a
            ' failed save (IsSaved False) to 2, and No gives 3.
            If Me.ObjID = Nothing Or Me.ButtonBar.HasChanged Then
                If MsgBox(ResourceStrings.LookupString(366131), MsgBoxStyle.YesNo, ResourceStrings.LookupString(366176)) = MsgBoxResult.Yes Then
                    Call Me.SaveRecord()
                    If Me.IsSaved = False Then
                        mpStop_Ret = 2
                    End If
                Else
                    mpStop_Ret = 3
                End If
            End If

        End If

        Dim mpStr As String

        If mpStop_Ret < 2 Then
            ' With a code below 2 and a Tag not equal to resource 366170, this shows a message and
            ' returns 1 at once, skipping the dialog.
            If CStr(myCall) <> ResourceStrings.LookupString(366170) Then
                mpStr = CStr(ResourceStrings.LookupString(366146))
                MsgBox(mpStr, MsgBoxStyle.OkOnly, ResourceStrings.LookupString(29299))
                Return 1
            End If
        End If

        ' Wenn kein Stopp-Kriterium vorliegt
        If mpStop_Ret = 0 Then

            Try

                Dim myCache As String = ""

                Dim myQualifizierungsIndex = RoomComboBox.SelectedIndex
                If myQualifizierungsIndex > -1 Then

                    ' DirectCast requires the selected item to be an AppGlobals.ComboItem. Its
                    ' Value, not the list index, becomes the ID sent to the dialog.
                    Dim item = DirectCast(RoomComboBox.SelectedItem, AppGlobals.ComboItem)
                    myQualifizierungsIndex = CInt(item.Value)

                    ' Es wird angezeigt, ob unselektierte sichtbare Einträge vorliegen
                    Dim mpZeilenVisibleNotChecked As Boolean = False

                    Dim mpCellValue As Integer

                    For rowIndex As Integer = 0 To Me.SessionGrid.Rows.Count - 1
                        ' Here column 1 is compared numerically with 0, whereas other loops read
                        ' it with CBool, which treats any nonzero number as checked.
                        mpCellValue = CInt(Me.SessionGrid.Rows(rowIndex).Cells(1).Value)
                        ' The loop stops at the first row that is both visible and holds 0.
                        If mpCellValue = 0 And Me.SessionGrid.Rows(rowIndex).Visible = True Then
                            mpZeilenVisibleNotChecked = True
                            Exit For
                        End If
                    Next

                    If mpZeilenVisibleNotChecked = True Then
                        myCache = ResourceStrings.LookupString(366531)

                        myCache += ResourceStrings.LookupString(366455)
                        If MsgBox(myCache, MsgBoxStyle.YesNo, ResourceStrings.LookupString(366176)) = MsgBoxResult.No Then
                            mpStop_Ret = 3

                        End If
                    End If

                    ' The code was 0 on entry to this block, so this is false only when the user
                    ' just answered No (code 3).
                    If mpStop_Ret < 2 Then

                        ' Using disposes the dialog at End Using, even when an exception leaves
                        ' the block.
                        Using neuLf As New frmQualifVergabe

                        Me.txtBasisDatum.Visible = False

                        ' Paired with BeginFadeOut after the modal ShowDialog returns.
                        Call FadeEffect.BeginFadeIn(Me, False)

                        neuLf.intQualiId = CInt(myQualifizierungsIndex)
                        ' Resource 22239 wraps the text on both ends, and resource 365725
                        ' separates the room text from the description.
                        neuLf.strQuali = ResourceStrings.LookupString(22239) & RoomComboBox.Text & ResourceStrings.LookupString(365725) & DescriptionTextBox.Text & ResourceStrings.LookupString(22239)

                        neuLf.LiTeilnehmer = New List(Of Integer)

                        neuLf.Startdatum = Me.StartDateTime.Datum.Value
                        neuLf.Ablaufdatum = _expiryDate

                        neuLf.tabPersVals = _cachedTable


                        For Each r As DataGridViewRow In Me.SessionGrid.Rows
                            ' Skips hidden rows and rows whose column named by resource 16143 is
                            ' not 1. Or evaluates both operands, so that cell is converted even
                            ' for hidden rows.
                            If CInt(r.Cells(ResourceStrings.LookupString(16143)).Value) <> 1 Or r.Visible = False Then
                                Continue For
                            End If
                            Dim nn = r.Cells(ResourceStrings.LookupString(59800)).Value.ToString

                            ' wenn eine ID checked bzw. gesetzt ist:
                            If CInt(r.Cells(1).Value.ToString) = 1 Then
                                Dim tN = CInt(r.Cells(ResourceStrings.LookupString(370489)).Value)
                                ' Example: three visible rows whose flag column is 1, with column
                                ' 1 values of 1, 0 and 1, add two IDs to LiTeilnehmer.
                                neuLf.LiTeilnehmer.Add(CInt(r.Cells(ResourceStrings.LookupString(370489)).Value.ToString))

                            End If
                        Next

                        ' Any result other than OK gives 3, while OK leaves the code at 0.
                        If neuLf.ShowDialog() <> DialogResult.OK Then mpStop_Ret = 3

                        Call FadeEffect.BeginFadeOut(Me)
                        End Using

                    End If

                End If

            Catch ex As Exception
                clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            End Try


        End If

        Return mpStop_Ret

    End Function

    Private Sub OnClearComboClicked(sender As Object, e As EventArgs)

        Try
            ' Setting SelectedIndex to -1 raises SelectedIndexChanged, so OnTitleValidated runs.
            ' With no selected item it leaves the description alone.
            If Me.RoomComboBox.SelectedIndex > -1 Then
                Me.RoomComboBox.SelectedIndex = -1
                Me.RoomComboBox.Text = ""
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Checks every row with column 1 equal to 1, visible or not. For each one it looks up the pair
    ''' of that row's ID and myPersID, and adds a row only when the lookup returns nothing. One
    ''' DBDaten instance is reused for all rows.
    ''' </summary>
    Private Sub SaveParticipants(ByVal myPersID As Integer)

        Try
            Dim db As New DBDaten(AppGlobals.FDB)
            With SessionGrid
                For Each r As DataGridViewRow In .Rows
                    If CInt(r.Cells(1).Value) = 1 Then
                        Dim nn = CInt(r.Cells(ResourceStrings.LookupString(370489)).Value.ToString)
                        ' The lookup text is built from resources 349800 and 384204 around the two
                        ' integer IDs.
                        db.HoleDaten(ResourceStrings.LookupString(349800) & nn.ToString & ResourceStrings.LookupString(384204) & myPersID.ToString, True, False)
                        If db.AnzahlZeilen = 0 Then
                            Dim mpRow_Neu As DataRow
                            mpRow_Neu = db.Tabelle.NewRow
                            mpRow_Neu.Item(ResourceStrings.LookupString(14053)) = nn
                            mpRow_Neu.Item(ResourceStrings.LookupString(54450)) = myPersID
                            ' Now.Date stores today's date with the time part cut off.
                            mpRow_Neu.Item(ResourceStrings.LookupString(81126)) = Now.Date
                            db.Tabelle.Rows.Add(mpRow_Neu)
                            db.Speichern("", Nothing)
                        End If
                    End If
                Next
            End With
            ' The confirmation appears after the loop even when no row was added.
            MsgBox(ResourceStrings.LookupString(365704), MsgBoxStyle.Information, ResourceStrings.LookupString(366176))

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Passes the control to DatabaseUpdater.ValidateField. The CancelEventArgs is never set, so
    ''' this handler does not cancel the focus change.
    ''' </summary>
    Private Sub ValidateTitle(sender As Object, e As CancelEventArgs) Handles DescriptionTextBox.Validating
        DatabaseUpdater.ValidateField(Me.DescriptionTextBox)
    End Sub

    Private Sub ValidateOrganizer(sender As Object, e As CancelEventArgs) Handles TitleTextBox.Validating
        DatabaseUpdater.ValidateField(Me.TitleTextBox)
    End Sub

    Private Sub ValidateLocation(sender As Object, e As CancelEventArgs)
        DatabaseUpdater.ValidateField(Me.NotesTextBox)
    End Sub

    ''' <summary>
    ''' ByRef replaces the caller's variable with a new table of five columns, all typed from the
    ''' type name in resource 16149.
    ''' </summary>
    Private Sub BuildPersonTable(ByRef tabQZSelektion As DataTable)

        tabQZSelektion = New DataTable(ResourceStrings.LookupString(365616))

        Dim spaltChecked As DataColumn
        spaltChecked = tabQZSelektion.Columns.Add(CStr(ResourceStrings.LookupString(12576)), Type.GetType(ResourceStrings.LookupString(16149)))

        Dim spaltPersId As DataColumn
        spaltPersId = tabQZSelektion.Columns.Add(CStr(ResourceStrings.LookupString(12600)), Type.GetType(ResourceStrings.LookupString(16149)))

        tabQZSelektion.Columns.Add(CStr(ResourceStrings.LookupString(370466)), Type.GetType(ResourceStrings.LookupString(16149)))

        tabQZSelektion.Columns.Add(CStr(ResourceStrings.LookupString(53167)), Type.GetType(ResourceStrings.LookupString(16149)))

        tabQZSelektion.Columns.Add(CStr(ResourceStrings.LookupString(365600)), Type.GetType(ResourceStrings.LookupString(16149)))

    End Sub

    Private Sub OnCreateReportClick(sender As Object, e As EventArgs) Handles btnBericht.Click

        Dim myTB As DataTable = Nothing
        ' Holds the 24 strings passed to DesignMitTable, in the order added. Resource 53 appears
        ' twice in the list.
        Dim myLi As New List(Of String)


        Try

            Dim rep As clsBerichteKreieren
            Dim myTabs As New List(Of DataTable)
            rep = New clsBerichteKreieren

            myLi.Add(ResourceStrings.LookupString(15947))
            myLi.Add(ResourceStrings.LookupString(16309))
            myLi.Add(ResourceStrings.LookupString(15608))
            myLi.Add(ResourceStrings.LookupString(16319))
            myLi.Add(ResourceStrings.LookupString(16294))
            myLi.Add(ResourceStrings.LookupString(80083))
            myLi.Add(ResourceStrings.LookupString(53036))
            myLi.Add(ResourceStrings.LookupString(365591))
            myLi.Add(ResourceStrings.LookupString(33352))
            myLi.Add(ResourceStrings.LookupString(33713))
            myLi.Add(ResourceStrings.LookupString(135770))
            myLi.Add(ResourceStrings.LookupString(365597))
            myLi.Add(ResourceStrings.LookupString(365570))
            myLi.Add(ResourceStrings.LookupString(365687))
            myLi.Add(ResourceStrings.LookupString(365694))
            myLi.Add(ResourceStrings.LookupString(365669))
            myLi.Add(ResourceStrings.LookupString(53))
            myLi.Add(ResourceStrings.LookupString(162603))
            myLi.Add(ResourceStrings.LookupString(365676))
            myLi.Add(ResourceStrings.LookupString(365633))
            myLi.Add(ResourceStrings.LookupString(12573))
            myLi.Add(ResourceStrings.LookupString(366002))
            myLi.Add(ResourceStrings.LookupString(53))

            myLi.Add(ResourceStrings.LookupString(365986))

            ' The table has columns but no rows when it is handed over.
            BuildPersonTable(myTB)

            myTabs.Add(myTB)
            rep.DesignMitTable(myTabs, myLi, "", ResourceStrings.LookupString(29313))

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try


    End Sub

    Private Sub OnRefreshClick(sender As Object, e As EventArgs) Handles btnAktualisieren.Click

        BuildReport(True, False)

    End Sub

    ''' <summary>
    ''' Stops with a message when no row is visible. Otherwise a Yes answer sets
    ''' mpFreies_Ablaufdatum, which is passed to BuildReport together with False for the first
    ''' argument.
    ''' </summary>
    Private Sub OnCompleteClick(sender As Object, e As EventArgs) Handles ImportButton.Click

        Dim mpFreies_Ablaufdatum As Boolean = False

        If CountVisibleRows() = 0 Then
            MsgBox(ResourceStrings.LookupString(365176), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Exit Sub
        End If

        If MsgBox(ResourceStrings.LookupString(365971), MsgBoxStyle.YesNo, ResourceStrings.LookupString(231468)) = MsgBoxResult.Yes Then
            mpFreies_Ablaufdatum = True
        End If

        BuildReport(False, mpFreies_Ablaufdatum)

    End Sub

End Class
