' Lets the user pick participants in EntriesGrid and pass them, with the chosen mode, the dates
' and the cached instruction table, to a frmUnterwNachweisVergabe dialog after several checks and
' an optional save. Column 1 of EntriesGrid holds each row's check state as 0 or 1, and the
' counting and validation methods only consider visible rows. HandleCheckedChanged toggles
' OptionCheckBox. Switching it on runs ValidateInput and then CheckAssignmentState, and both
' directions end in Speichern and UpdateEnabledState, which swaps which controls are editable.
' RefreshButton doubles as a select-all or deselect-all toggle, and its current text, set by
' SetSelectAllLabel, decides which action it takes. The flags DontCheckKontext and
' _contextMenuUsed coordinate the spell checker's menu items with ItemContextMenu.
Imports combit.ListLabel26
Imports System.Data.SqlClient
Imports lorreVel
Imports Gefährdungsbeurteilungen

Partial Public Class frmUnterweisung
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One-shot flag set by OnContextItemClicked. It tells OnContextMenuItemClick to skip its next
    ''' call so the same menu text is not handled twice.
    ''' </summary>
    Private DontCheckKontext As Boolean

    ''' <summary>
    ''' Opens the assignment dialog without CheckAssignmentState's numeric result. It stops silently
    ''' when no mode is selected, and after the dialog it calls RefreshControlStates instead of
    ''' reading a DialogResult.
    ''' </summary>
    Private Sub AssignVerification(sender As Object, e As EventArgs)
        If CancelButton.Tag.ToString = "" Then
            MsgBox(ResourceStrings.LookupString(469083))
        Else
            Try
                Dim DeleteNeeded As Boolean = False
                ' Unsaved or new records are saved first, because the dialog works from the stored
                ' record. Answering No, or a failed save (SaveSucceeded False), aborts before any
                ' grid is read.
                If ObjID = Nothing Or DialogButtons.HasChanged = True Then
                    Select Case MsgBox(ResourceStrings.LookupString(366131), vbYesNo, ResourceStrings.LookupString(469486))
                        Case = vbYes
                            Speichern()
                            If SaveSucceeded = False Then Exit Sub
                        Case = vbNo
                            Exit Sub
                    End Select
                End If

                ' A row qualifies only if the column named by string 16143 equals 1 and check
                ' column 1 equals 1. The first such row is enough, so the loop exits early.
                For i = 0 To EntriesGrid.Rows.Count - 1 Step 1
                    If CInt(EntriesGrid.Rows(i).Cells(ResourceStrings.LookupString(16143)).Value) = 1 Then
                        Dim aktiveZeile As DataGridViewRow = EntriesGrid.Rows(i)
                        Dim mitaSelected As Integer = EntriesGrid.Rows(i).Cells(1).Value.ToString()
                        If mitaSelected = 1 Then
                            DeleteNeeded = True
                            Exit For
                        End If
                    End If
                Next
                If DeleteNeeded = False Then
                    MsgBox(ResourceStrings.LookupString(469470), MsgBoxStyle.Information, ResourceStrings.LookupString(469263))
                    Exit Sub
                End If

                Dim warning As String = ""
                Dim Index As Integer

                Index = ModeComboBox.SelectedIndex
                If Index > -1 Then
                    Dim o As AppGlobals.ComboItem = CType(ModeComboBox.SelectedItem, AppGlobals.ComboItem)
                    Dim row As DataRow
                    Index = o.Value.ToString()
                    ' The lookup query is the resource text followed directly by the ComboItem
                    ' value. If it returns no rows, Rows(0) throws and the Catch below reports the
                    ' error.
                    Dim loBAP As New DBDaten(AppGlobals.FDB)
                    loBAP.HoleDaten(ResourceStrings.LookupString(469373) & Index, True, False)
                    row = loBAP.Tabelle.Rows(0)
                    Dim PDFId As Integer
                    ' TryParse leaves 0 when the column value is empty or not numeric, so no
                    ' exception comes from these two reads.
                    Integer.TryParse(row(ResourceStrings.LookupString(16382)).ToString(), PDFId)
                    Dim TemplateId As Integer
                    Integer.TryParse(row(ResourceStrings.LookupString(16367)).ToString(), TemplateId)
                    Dim TeilnehmerDelete As Boolean = False
                    ' Any visible unchecked row triggers the confirmation below. Hidden rows never
                    ' do, so a filtered grid with every visible row checked goes straight to the
                    ' dialog.
                    For i = 0 To EntriesGrid.Rows.Count - 1 Step 1
                        Dim aktiveZeile As DataGridViewRow = EntriesGrid.Rows(i)
                        Dim mitaSelected As Integer = EntriesGrid.Rows(i).Cells(1).Value.ToString()
                        If mitaSelected = 0 And EntriesGrid.Rows(i).Visible = True Then
                            TeilnehmerDelete = True
                            Exit For
                        End If
                    Next
                    If TeilnehmerDelete = True Then
                        warning = ResourceStrings.LookupString(366531)
                        warning = warning & ResourceStrings.LookupString(469321)
                        Select Case MsgBox(warning, vbYesNo, ResourceStrings.LookupString(469486))
                            Case = vbNo
                                Exit Sub
                        End Select
                    End If
                    Dim frmNewUN As New frmUnterwNachweisVergabe
                    FooterLabel.Visible = False
                    FadeEffect.BeginFadeIn(Me, False)
                    frmNewUN.intUNachweisId = Index
                    frmNewUN.strUNachweis = ModeComboBox.Text & ResourceStrings.LookupString(470740) & SecondaryInputTextBox.Text & ResourceStrings.LookupString(22239)
                    frmNewUN.LiTeilnehmer = New List(Of Integer)
                    frmNewUN.Startdatum = StartDateTimePicker.Datum.Value
                    frmNewUN.Ablaufdatum = _calculatedEndDate
                    frmNewUN.tabPersVals = _cachedInstructionTable
                    ' Collects the participant ids. A row must be visible, have the 16143 column
                    ' equal to 1, and have check column 1 equal to 1. The id column's text is
                    ' converted to Integer when added, so a non-numeric id throws and lands in the
                    ' Catch.
                    For Each Rowgrd As DataGridViewRow In EntriesGrid.Rows
                        ' Wenn die Zeile nicht als ausgewählt markiert ist, überspringen
                        If (CInt(Rowgrd.Cells(ResourceStrings.LookupString(16143)).Value) = 1) = False Or Rowgrd.Visible = False Then Continue For
                        Dim tt As String = Rowgrd.Cells(ResourceStrings.LookupString(59800)).Value.ToString
                        Dim UNSelected1 As Integer = Rowgrd.Cells(1).Value.ToString()
                        If UNSelected1 = 1 Then
                            frmNewUN.LiTeilnehmer.Add(Rowgrd.Cells(ResourceStrings.LookupString(370489)).Value.ToString)
                        End If
                    Next
                    ' Modal call. RefreshControlStates and the fade-out run only after the dialog
                    ' closes.
                    frmNewUN.ShowDialog()
                    RefreshControlStates()
                    FadeEffect.BeginFadeOut(Me)

                End If
            Catch ex As Exception
                clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
            End Try
        End If

    End Sub

    Private Sub AdjustLayoutHeights(sender As Object, e As EventArgs)
        If ObjID Is Nothing Then
            ModeComboBox.Focus()
        End If
        ' Height is an Integer, so dividing by the scale rounds back to whole pixels. For example,
        ' 40 / 1.25 gives 32. Each call divides again, so the heights shrink further on every
        ' call.
        Me.CommentTextBox.Height /= DatabaseUpdater.UiScale

        Me.AmountTextBox.Height /= DatabaseUpdater.UiScale
    End Sub

    Private Sub LogFormName(sender As Object, e As EventArgs) Handles LogoPictureBox.Click
        ' Passes the form's Name to lorreVel.Hilfe.pdfNamedDest, so renaming the form changes what
        ' this opens.
        lorreVel.Hilfe.pdfNamedDest(Me.Name)
    End Sub

    ''' <summary>
    ''' Toggles OptionCheckBox. When it is checked, the handler unchecks it and saves with no
    ''' validation. When it is unchecked, it first needs ValidateInput to return True and
    ''' CheckAssignmentState to return 0 or 1.
    ''' </summary>
    Private Sub HandleCheckedChanged(sender As Object, e As EventArgs) Handles CancelButton.Click, AddButton.Click
        Dim valid As Boolean = True
        Dim isChecked As Boolean = True
        Try
            If OptionCheckBox.Checked = True Then
                isChecked = False
            End If
            If isChecked = True Then
                valid = ValidateInput()
            End If
            If isChecked = True And valid = True Then
                ' A result of 1 (no mode, or a different level in CancelButton.Tag) still lets the
                ' toggle and save happen. Only 2 or 3 block it. CheckAssignmentState may already
                ' have called Speichern, so Speichern can run twice here.
                If CheckAssignmentState() > 1 Then valid = False
            End If
            If valid = True Then
                If isChecked = True Then
                    OptionCheckBox.Checked = True
                Else
                    OptionCheckBox.Checked = False
                End If
                Speichern()
                ' Passing True stops UpdateEnabledState from clearing OptionCheckBox when doCopy
                ' is set, which would undo the state just saved.
                UpdateEnabledState(True)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 only when every check passed and the assignment dialog closed with OK. 1 means no
    ''' mode was chosen or CancelButton.Tag is not the level from string 366170, so no dialog
    ''' opened. 2 means no visible row is checked or saving failed. 3 means the user declined to
    ''' save, declined the warning, left the dialog without OK, or building the dialog failed.
    ''' </summary>
    Private Function CheckAssignmentState() As Integer
        ' Later assignments overwrite earlier ones. With no checked rows and no mode, the result
        ' becomes 2 and then 1, so the save prompt still runs.
        Dim chkCtr As Integer
        Dim i As Integer
        For i = 0 To EntriesGrid.Rows.Count - 1 Step 1
            If EntriesGrid.Rows(i).Visible = True Then
                If CBool(EntriesGrid.Rows(i).Cells(1).Value) Then
                    chkCtr += 1
                End If
            End If
        Next
        If chkCtr < 1 Then
            MsgBox(ResourceStrings.LookupString(366219))
            CheckAssignmentState = 2
        End If
        If ModeComboBox.SelectedIndex = -1 Then
            MsgBox(ResourceStrings.LookupString(470749))
            CheckAssignmentState = 1
        End If
        Dim aktEbene As String = CancelButton.Tag.ToString()
        ' The save prompt and the level check run only while the result is below 2. Once a step
        ' sets 2 or 3, the following steps are skipped.
        If CheckAssignmentState < 2 Then
            If ObjID = Nothing Or DialogButtons.HasChanged = True Then
                Select Case MsgBox(ResourceStrings.LookupString(366131), vbYesNo, ResourceStrings.LookupString(470566))
                    Case = vbYes
                        Speichern()
                        If SaveSucceeded = False Then CheckAssignmentState = 2
                    Case = vbNo
                        CheckAssignmentState = 3
                End Select
            End If
        End If
        If CheckAssignmentState < 2 Then
            ' Case <> compares aktEbene against the resource text. Any other tag value sets 1, and
            ' that also keeps the dialog from opening.
            Select Case aktEbene
                Case <> ResourceStrings.LookupString(366170)
                    MsgBox(ResourceStrings.LookupString(470549), MsgBoxStyle.OkOnly, ResourceStrings.LookupString(29299))
                    CheckAssignmentState = 1
            End Select
        End If

        If CheckAssignmentState = 0 Then

            Try

                Dim warning As String = ""
                Dim Index As Integer

                Index = ModeComboBox.SelectedIndex
                If Index > -1 Then
                    Dim o As AppGlobals.ComboItem = CType(ModeComboBox.SelectedItem, AppGlobals.ComboItem)
                    Index = o.Value
                    Dim mitaSelected As Integer
                    Dim TeilnehmerDelete As Boolean = False
                    For i = 0 To EntriesGrid.Rows.Count - 1 Step 1
                        Dim aktiveZeile As DataGridViewRow = EntriesGrid.Rows(i)
                        ' Cell 1 is converted implicitly to Integer. A cell that holds no value
                        ' converts to 0 and counts as unchecked.
                        mitaSelected = EntriesGrid.Rows(i).Cells(1).Value
                        If mitaSelected = 0 And EntriesGrid.Rows(i).Visible = True Then
                            TeilnehmerDelete = True
                            Exit For
                        End If
                    Next
                    If TeilnehmerDelete = True Then
                        warning = ResourceStrings.LookupString(366531)
                        warning = warning & ResourceStrings.LookupString(470940)
                        Select Case MsgBox(warning, vbYesNo, ResourceStrings.LookupString(470566))
                            Case = vbNo

                                ' Setting 3 here keeps the dialog block below from running, and
                                ' the caller then refuses the toggle.
                                CheckAssignmentState = 3
                        End Select
                    End If
                    If CheckAssignmentState < 2 Then


                        Dim frmNewUN As New frmUnterwNachweisVergabe
                        FadeEffect.BeginFadeIn(Me, False)
                        frmNewUN.intUNachweisId = Index
                        ' The caption is assembled from fixed resource text around the mode and
                        ' SecondaryInputTextBox. It differs from the one AssignVerification
                        ' builds.
                        frmNewUN.strUNachweis = ResourceStrings.LookupString(22239) & ModeComboBox.Text & ResourceStrings.LookupString(470826) & SecondaryInputTextBox.Text & ResourceStrings.LookupString(22239)
                        frmNewUN.LiTeilnehmer = New List(Of Integer)
                        frmNewUN.Startdatum = StartDateTimePicker.Datum.Value
                        frmNewUN.Ablaufdatum = _calculatedEndDate
                        frmNewUN.tabPersVals = _cachedInstructionTable
                        For Each Rowgrd As DataGridViewRow In EntriesGrid.Rows
                            ' Wenn die Zeile nicht als ausgewählt markiert ist, überspringen
                            If (CInt(Rowgrd.Cells(ResourceStrings.LookupString(16143)).Value) = 1) = False Or Rowgrd.Visible = False Then Continue For
                            Dim tt As String = Rowgrd.Cells(ResourceStrings.LookupString(59800)).Value.ToString
                            Dim UNSelected1 As Integer = Rowgrd.Cells(1).Value.ToString()
                            If UNSelected1 = 1 Then
                                Dim t As Integer = Rowgrd.Cells(ResourceStrings.LookupString(370489)).Value
                                frmNewUN.LiTeilnehmer.Add(Rowgrd.Cells(ResourceStrings.LookupString(370489)).Value.ToString)
                            End If

                        Next

                        ' Any close other than OK returns 3, so HandleCheckedChanged neither
                        ' checks the box nor saves.
                        If frmNewUN.ShowDialog() <> DialogResult.OK Then CheckAssignmentState = 3
                        FadeEffect.BeginFadeOut(Me)
                    End If
                End If


            Catch ex As Exception
                clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
                ' The fade started before the dialog is reversed here as well, so an exception
                ' does not leave the form faded.
                FadeEffect.BeginFadeOut(Me)
                CheckAssignmentState = 3
            End Try
        End If
    End Function
    ''' <summary>
    ''' Rebuilds EntryGrid from EntriesGrid. Each cloned row gets its values copied cell by cell.
    ''' EntryGrid must have at least as many columns as EntriesGrid.
    ''' </summary>
    Private Sub CopyParticipantRows()
        EntryGrid.Rows.Clear()
        For i As Integer = 0 To EntriesGrid.Rows.Count - 1
            Dim row As DataGridViewRow = CType(EntriesGrid.Rows(i).Clone(), DataGridViewRow)
            For Cell As Integer = 0 To EntriesGrid.Rows(i).Cells.Count - 1
                row.Cells(Cell).Value = EntriesGrid.Rows(i).Cells(Cell).Value
            Next
            EntryGrid.Rows.Add(row)
        Next
    End Sub
    Private Sub RefreshControlStates()

        Try
            ' Runs only when ParentPrmSt is 2. Otherwise the select-all label, RefreshButton and
            ' tooltips keep their previous state.
            If ParentPrmSt = 2 Then
                Dim read_UEAssign As DataTable = BuildInstructionTable(True)
                Dim rowCtr As Integer
                Dim row2Ctr As Integer
                For i As Integer = 0 To EntriesGrid.Rows.Count - 1
                    If EntriesGrid.Rows(i).Visible = True Then
                        rowCtr += 1
                        If CBool(EntriesGrid.Rows(i).Cells(1).Value) Then
                            row2Ctr += 1
                        End If
                    End If
                Next
                ' With no visible rows both counters are 0, so the label takes the all-checked
                ' form.
                If row2Ctr = rowCtr Then
                    SetSelectAllLabel(True)
                Else
                    SetSelectAllLabel(False)
                End If
                ' Both pickers must have a format other than string 29325, the end value must not
                ' exceed the start, and the start must not be in the future. ValidateInput uses
                ' the same condition. Only this branch enables RefreshButton.
                If StartDateTimePicker.Datum.CustomFormat <> ResourceStrings.LookupString(29325) And EndDateTimePicker.Datum.CustomFormat <> ResourceStrings.LookupString(29325) And EndDateTimePicker.Datum.Value <= StartDateTimePicker.Datum.Value And StartDateTimePicker.Datum.Value <= Now Then
                    RefreshButton.Enabled = True
                    HelpToolTip.SetToolTip(OptionCheckBox, ResourceStrings.LookupString(470802))
                Else
                    HelpToolTip.SetToolTip(OptionCheckBox, ResourceStrings.LookupString(470195))
                End If
                Dim rcrdfound As Boolean = False
                If rowCtr > 0 Then rcrdfound = True
                ' A record without ObjID has never been saved, so the option toggle stays
                ' disabled.
                If ObjID = Nothing Then OptionCheckBox.Enabled = False
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Gathers every failed rule into one message and returns False if any rule fails. When the
    ''' mode is the only thing missing, the user is asked instead, and answering Yes keeps the
    ''' result True.
    ''' </summary>
    Private Function ValidateInput() As Boolean
        Dim Ctr As Integer = 0
        Dim chkCtr As Integer = 0
        ValidateInput = True
        Dim Warning As String = ""
        Try
            For i = 0 To EntriesGrid.Rows.Count - 1 Step 1
                If EntriesGrid.Rows(i).Visible = True Then
                    Ctr += 1
                    If CBool(EntriesGrid.Rows(i).Cells(1).Value) Then
                        chkCtr += 1
                    End If
                End If
            Next
            If chkCtr < 1 Then
                Warning = ResourceStrings.LookupString(470232)
                ValidateInput = False
            End If
            If Not (StartDateTimePicker.Datum.CustomFormat <> ResourceStrings.LookupString(29325) And EndDateTimePicker.Datum.CustomFormat <> ResourceStrings.LookupString(29325) And EndDateTimePicker.Datum.Value <= StartDateTimePicker.Datum.Value And StartDateTimePicker.Datum.Value <= Now) Then
                ' Parts are joined with the 29612 separator. For example, no checked rows plus
                ' invalid dates gives text 470232, the separator, then 470078.
                If Warning <> "" Then Warning = Warning & ResourceStrings.LookupString(29612)
                Warning = Warning & ResourceStrings.LookupString(470078)
                ValidateInput = False
            End If
            If ModeComboBox.SelectedIndex = -1 Then
                ' The missing-mode text is only appended when an earlier rule has already set
                ' False. So a mode warning never flips the result by itself.
                If Warning <> "" Then
                    Warning = Warning & ResourceStrings.LookupString(29612)
                    Warning = Warning & ResourceStrings.LookupString(470036)
                Else
                    Select Case MsgBox(ResourceStrings.LookupString(470141), vbYesNo, ResourceStrings.LookupString(15481))
                        Case = vbNo
                            ValidateInput = False
                    End Select
                End If
            End If
            If Warning <> "" Then
                MsgBox(Warning, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
        End Try
    End Function

    Private Function CountCheckedRows() As Integer
        Dim chkCtr As Integer
        For i = 0 To EntriesGrid.Rows.Count - 1 Step 1
            If EntriesGrid.Rows(i).Visible = True Then
                If CBool(EntriesGrid.Rows(i).Cells(1).Value) Then
                    chkCtr += 1
                End If
            End If
        Next
        Return chkCtr
    End Function
    Private Function CountVisibleRows() As Integer
        Dim chkCtr As Integer
        Dim i As Integer
        For i = 0 To EntriesGrid.Rows.Count - 1 Step 1
            If EntriesGrid.Rows(i).Visible = True Then
                chkCtr += 1
            End If
        Next
        Return chkCtr
    End Function

    Private Sub UpdateEnabledState(Optional ByVal DontNavigateTE As Boolean = False)
        Try
            ' When doCopy is set, a normal call forces copy mode back to unchecked before the
            ' controls are enabled or disabled.
            If doCopy And DontNavigateTE = False Then
                OptionCheckBox.Checked = False
            End If
            ' Checked means the main edit controls are locked and only OptionsGroup, OkButton and
            ' NameTextBox stay usable. Unchecked is the reverse.
            OptionsGroupBox.Enabled = Not OptionCheckBox.Checked
            RefreshButton.Enabled = Not OptionCheckBox.Checked
            SecondaryInputTextBox.Enabled = Not OptionCheckBox.Checked
            InputTextBox.Enabled = Not OptionCheckBox.Checked
            CommentTextBox.Enabled = Not OptionCheckBox.Checked
            EndDateTimePicker.Enabled = Not OptionCheckBox.Checked
            StartDateTimePicker.Enabled = Not OptionCheckBox.Checked
            ModeComboBox.Enabled = Not OptionCheckBox.Checked
            TitleTextBox.Enabled = Not OptionCheckBox.Checked
            CategoryComboBox.Enabled = Not OptionCheckBox.Checked
            CloseButton.Enabled = Not OptionCheckBox.Checked
            PrimaryButton.Enabled = Not OptionCheckBox.Checked
            ActiveCheckBox.Enabled = Not OptionCheckBox.Checked
            OptionsGroup.Enabled = OptionCheckBox.Checked
            OkButton.Enabled = OptionCheckBox.Checked
            NameTextBox.Enabled = OptionCheckBox.Checked
            If OptionCheckBox.Checked Then
                ' Tab 1 pairs with EntryGrid and tab 0 with EntriesGrid. The selection in the
                ' shown grid is cleared each time.
                MainTabControl.SelectTab(1)
                EntryGrid.ClearSelection()
            Else
                Try
                    ' Exceptions from selecting tab 0 are ignored, so EntriesGrid.ClearSelection
                    ' still runs.
                    MainTabControl.SelectTab(0)
                Catch ex As Exception
                End Try
                EntriesGrid.ClearSelection()
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Runs each time the spell checker builds its context menu. It drops the two items named by
    ''' strings 15430 and 15437 and routes the other menu items to OnContextMenuItemClick.
    ''' </summary>
    Private Sub AttachContextMenuHandlers(sender As Object, e As C1.Win.C1SpellChecker.ContextMenuEventArgs) Handles SpellChecker.ContextMenuCreated
        Dim foundAs As New List(Of ToolStripMenuItem)
        For Each menuItem As Object In e.Menu.Items
            If menuItem.GetType() Is GetType(ToolStripMenuItem) Then
                Dim badMenuItem As ToolStripMenuItem = CType(menuItem, ToolStripMenuItem)
                If badMenuItem.Name = ResourceStrings.LookupString(15430) Or badMenuItem.Name = ResourceStrings.LookupString(15437) Then
                    foundAs.Add(badMenuItem)
                End If
                ' RemoveHandler before AddHandler keeps each item at a single subscription, even
                ' if the same item object is seen again. Removing a handler that is not attached
                ' does nothing.
                RemoveHandler badMenuItem.Click, AddressOf OnContextMenuItemClick
                AddHandler badMenuItem.Click, AddressOf OnContextMenuItemClick
            End If
        Next
        ' The items are removed in a second loop because removing them while enumerating
        ' e.Menu.Items would invalidate the For Each.
        For Each s As ToolStripMenuItem In foundAs
            e.Menu.Items.Remove(s)
        Next
    End Sub

    Private Sub OnContextMenuItemClick(sender As Object, e As EventArgs)
        Dim clicker As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        ' DontCheckKontext is set when ItemContextMenu already handled this click. It is cleared
        ' below either way, so it skips only one click.
        If DontCheckKontext = False Then
            ' When the shared handler reports it handled the text, _contextMenuUsed tells
            ' OnContextItemClicked to skip the same click.
            If lorreVel.modShared.KontextmenüBehandlung(CommentTextBox, clicker.Text) Then
                _contextMenuUsed = True
            End If
        End If
        DontCheckKontext = False
    End Sub

    Private Sub OnContextItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ItemContextMenu.ItemClicked
        If _contextMenuUsed = False Then
            ' Finds the control that opened the menu by name, searching child controls too. The
            ' first match must be a TextBox, or the cast throws.
            Dim sreg As String = CType(sender, ContextMenuStrip).SourceControl.Name
            Dim Source() As Control = Me.Controls.Find(sreg, True)
            Dim source2 As TextBox = CType(Source(0), TextBox)
            lorreVel.modShared.KontextmenüBehandlung(source2, e.ClickedItem.Text)
            DontCheckKontext = True
        End If
        ' Cleared on every click, so one skip covers exactly one click.
        _contextMenuUsed = False
    End Sub

    Private Sub ShowInfoMessage(sender As Object, e As EventArgs)
        MsgBox(ResourceStrings.LookupString(470419), MsgBoxStyle.Information, ResourceStrings.LookupString(50757))
    End Sub

    ''' <summary>
    ''' The button text stores the toggle state. ToggleAllRows compares against text 366634 to
    ''' decide whether to clear or set the rows.
    ''' </summary>
    Private Sub SetSelectAllLabel(ByVal CheckAll As Boolean)
        Dim ToolT As String = ""
        Select Case CheckAll
            Case = True
                RefreshButton.Text = ResourceStrings.LookupString(366634)
                ToolT = ResourceStrings.LookupString(366620)
            Case Else
                RefreshButton.Text = ResourceStrings.LookupString(367000)
                ToolT = ResourceStrings.LookupString(366985)
        End Select
        HelpToolTip.SetToolTip(RefreshButton, ToolT)
    End Sub
    Private Sub ToggleAllRows(sender As Object, e As EventArgs) Handles RefreshButton.Click
        Try
            ' With no visible rows the click does nothing.
            If CountVisibleRows() = 0 Then
            Else
                For i = 0 To EntriesGrid.Rows.Count - 1 Step 1
                    Dim aktiveZeile As DataGridViewRow = EntriesGrid.Rows(i)
                    If EntriesGrid.Rows(i).Visible = True Then
                        ' If the label is 366634 (every visible row checked), every visible row is
                        ' cleared. Otherwise every visible row is set to 1. Hidden rows are never
                        ' touched.
                        If RefreshButton.Text = ResourceStrings.LookupString(366634) Then
                            EntriesGrid.Rows(i).Cells(1).Value = 0
                        Else
                            EntriesGrid.Rows(i).Cells(1).Value = 1
                        End If

                        ' Marking the form as changed makes the next assignment attempt offer to
                        ' save first.
                        DialogButtons.HasChanged = True
                    End If
                Next
                ' Refreshes the label from the new counts, which only happens when ParentPrmSt is
                ' 2.
                RefreshControlStates()

            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
        End Try
    End Sub
End Class
