' Handles editing events for the plan form: renaming tree nodes, defaulting and range-checking the
' current date field, saving single fields of the selected record, and filtering the
' spell-checker's context menu. Most editing handlers exit early when AccessLevel is below 2.
' SelectedItemId picks the database row that SaveNodeName2 and SaveDatum load and write back.
' LastEditedNodeText is captured when MainTextBox gains focus and compared when it loses focus.
' The _isSyncing flag is set by the spell-menu click and read and cleared by the text context menu
' handler, so that one click is handled only once.
Imports lorreVel

Partial Public Class frmSigePlanClassic
    Inherits Form

    ''' <summary>
    ''' Plain field holder for one plan tree node; it has no behaviour of its own.
    ''' </summary>
    Private Class NodeRecord

        Public Id As Integer
        Public Code As String
        Public Title As String
        Public IsActive As Boolean
        Public Level As Integer
        Public IsLocked As Boolean
        Public IsSelected As Boolean

    End Class

    Private Class DateWindow

        Public Start As DateTime
        Public Ende As DateTime

    End Class

    Private Class ModuleEntry

        Public Start As DateTime
        Public Ende As DateTime

    End Class

    ''' <summary>
    ''' Groups one start/end DateTimePicker pair with their values, a sequence number and a clear
    ''' button; ValidateDatumRange and JvReal2_Enter read the pickers through DatePickerRows.
    ''' </summary>
    Private Class DatePickerRow

        Public StartPicker As DateTimePicker
        Public StartValue As DateTime
        Public EndPicker As DateTimePicker
        Public EndValue As DateTime
        Public Sequence As Integer
        Public ClearButton As Button

    End Class


    ''' <summary>
    ''' Pressing Enter in the name box is consumed and focus moves to PlanTree, which makes the box
    ''' fire Leave and so runs ValidateNodeRename.
    ''' </summary>
    Private Sub ConvertEnterKeyAndFocusTree(sender As Object, e As KeyPressEventArgs) Handles MainTextBox.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            e.KeyChar = ChrW(48)
            e.Handled = True
            PlanTree.Focus()
        End If
    End Sub

    Private Sub ValidateNodeRename(sender As Object, e As EventArgs) Handles MainTextBox.Leave
        ' Users below access level 2 cannot rename, so no check or save runs.
        If AccessLevel < 2 Then Return
        If PlanTree.SelectedNode Is Nothing Then Return
        ' Only nodes whose tag begins with the three characters of lookup 37564 may be renamed;
        ' any other node gets an information box and no rename.
        If Not String.Equals(PlanTree.SelectedNode.Tag.ToString().Substring(0, 3), ResourceStrings.LookupString(37564)) Then
            MsgBox(ResourceStrings.LookupString(430555), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Return
        End If
        ' Unchanged text needs no database work or rename.
        If String.Equals(PlanTree.SelectedNode.Text, CType(sender, TextBox).Text) Then Return
        ' The lookup runs only when the text differs from what the box held on Enter; if it
        ' matches, the rename goes ahead without the lookup.
        If LastEditedNodeText <> MainTextBox.Text Then
            Dim db As New DBDaten(AppGlobals.SecondaryConnection)
            ' Single quotes are doubled so the typed name stays a single SQL string literal inside
            ' the query text.
            db.HoleDaten(ResourceStrings.LookupString(431219) & CType(sender, TextBox).Text.Replace("'", "''") & ResourceStrings.LookupString(22239), True, False)
            ' Any matching row rejects the edit: the box is reset to the node's text and focus
            ' returns to it, so the rename is skipped.
            If db.AnzahlZeilen > 0 Then
                MsgBox(ResourceStrings.LookupString(194832), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                MainTextBox.Text = PlanTree.SelectedNode.Text
                CType(sender, TextBox).Focus()
                Return
            End If
        End If
        RenameNode(MainTextBox.Text, PlanTree.SelectedNode)
    End Sub

    ''' <summary>
    ''' Lets the user type the first digit into a picker whose CustomFormat is the one from lookup
    ''' 29325. That switches the picker to the short date pattern and sets it to that day of the
    ''' current month, e.g. typing 7 gives the 7th of this month and year.
    ''' </summary>
    Private Sub DateKeyPress(sender As Object, e As KeyPressEventArgs)
        If AccessLevel < 2 Then Return
        Dim picker As DateTimePicker = CType(sender, DateTimePicker)
        If picker.CustomFormat = ResourceStrings.LookupString(29325) Then
            If e.KeyChar >= "0"c And e.KeyChar <= "9"c Then
                If picker.CustomFormat = ResourceStrings.LookupString(29325) Then
                    picker.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                    picker.Value = DateSerial(Now.Year, Now.Month, CInt(e.KeyChar.ToString()))
                    ' Passes the picker on so its paired picker is updated after the value change.
                    SyncDatePickerPair(sender, False)
                End If
            End If
        End If
    End Sub

    Private Sub UpdateCheckedFromText(sender As Object, e As EventArgs) Handles PlanTypeCombo.TextChanged
        If AccessLevel < 2 Then Return
        ' Any non-blank plan type ticks the active box; blank text leaves the box as it is, and
        ' SaveSelectedEntry runs in both cases.
        If Trim(PlanTypeCombo.Text).Length > 0 Then
            PlanActiveCheck.Checked = True
        End If
        SaveSelectedEntry()
    End Sub

    Private Sub SelectFirstNode(sender As Object, e As EventArgs)
        If PlanTree.Nodes.Count > 0 Then
            PlanTree.SelectedNode = PlanTree.Nodes(0)
            KnotenClick(PlanTree.SelectedNode)
        End If
    End Sub

    Private Sub CaptureNameText(sender As Object, e As EventArgs) Handles MainTextBox.Enter
        LastEditedNodeText = MainTextBox.Text
    End Sub

    ''' <summary>
    ''' Writes the secondary text box into the selected record; if SelectedItemId matches no row,
    ''' nothing is saved.
    ''' </summary>
    Private Sub SaveNodeName2() Handles SecondaryTextBox.Leave
        Dim db As New DBDaten(AppGlobals.FDB)
        db.HoleDaten(ResourceStrings.LookupString(134363) & SelectedItemId.ToString(), True, False)
        If db.AnzahlZeilen = 0 Then Return
        db.Tabelle.Rows(0)(ResourceStrings.LookupString(2688)) = SecondaryTextBox.Text
        db.Speichern("", Nothing)
    End Sub

    ''' <summary>
    ''' Persists CurrentDatum for the selected record. The date parsed from lookup 43940 is stored
    ''' as DBNull; any other date is stored as its string form. Errors go to clsJvErr instead of
    ''' propagating.
    ''' </summary>
    Private Sub SaveDatum()
        Try
            Dim db As New DBDaten(AppGlobals.FDB)
            db.HoleDaten(ResourceStrings.LookupString(134363) & SelectedItemId.ToString(), True, False)
            If db.AnzahlZeilen > 0 Then
                If CurrentDatum.Datum.Value = CDate(ResourceStrings.LookupString(43940)) Then
                    db.Tabelle.Rows(0)(ResourceStrings.LookupString(36853)) = DBNull.Value
                Else
                    db.Tabelle.Rows(0)(ResourceStrings.LookupString(36853)) = CurrentDatum.Datum.Value.ToString()
                End If
                db.Speichern("", Nothing)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' On entering the date field, a value equal to the date from lookup 43940 is replaced by the
    ''' first available default: the first picker row's start, else the date in the first row of the
    ''' module query, else the plan's overall start, else Now.
    ''' </summary>
    Protected Sub JvReal2_Enter(sender As Object, e As EventArgs) Handles CurrentDatum.Enter
        Dim moduleId As Integer
        Dim startDate, endDate As Date
        If CurrentDatum.Datum.Value = CDate(ResourceStrings.LookupString(43940)) Then
            ' A start picker in Custom format is not treated as holding a usable date, so the
            ' database is asked instead.
            If Not (DatePickerRows(0).StartPicker.Format = DateTimePickerFormat.Custom) Then
                CurrentDatum.Datum.Value = DatePickerRows(0).StartPicker.Value
            Else
                Dim db As New DBDaten(AppGlobals.FDB)
                db.HoleDaten(ResourceStrings.LookupString(431193) & CStr(SelectedItemId), True, False)
                ' moduleId stays 0 unless exactly one row comes back, and the module query then
                ' runs with 0.
                If db.AnzahlZeilen = 1 Then moduleId = CInt(db.Tabelle.Rows(0)(ResourceStrings.LookupString(57365)).ToString())
                db.HoleDaten(ResourceStrings.LookupString(196341) & moduleId.ToString() & ResourceStrings.LookupString(196312), False, False)
                If db.AnzahlZeilen > 0 Then CurrentDatum.Datum.Value = CDate(db.Tabelle.Rows(0)(ResourceStrings.LookupString(44623)).ToString())
            End If
            If CurrentDatum.Datum.Value = CDate(ResourceStrings.LookupString(43940)) Then
                clsSigePlanTools.SigeplanGesamtdauerholen(PlanId, False, startDate, endDate)
                ' SigeplanGesamtdauerholen can leave MaxValue or MinValue in startDate; either one
                ' counts as no start, and the field is left unchanged.
                If startDate <> Date.MaxValue And startDate <> Date.MinValue Then CurrentDatum.Datum.Value = startDate
            End If
            If CurrentDatum.Datum.Value = CDate(ResourceStrings.LookupString(43940)) Then
                CurrentDatum.Datum.Value = Now
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes the two items whose names match lookups 15430 and 15437 from the spell-check menu,
    ''' and routes every remaining menu item's click to OnSpellMenuItemClick.
    ''' </summary>
    Private Sub FilterSpellMenuItems(sender As Object, e As C1.Win.C1SpellChecker.ContextMenuEventArgs) Handles SpellChecker.ContextMenuCreated
        Dim removeItems As New List(Of ToolStripMenuItem)
        For Each item As Object In e.Menu.Items
            If item.GetType() Is GetType(ToolStripMenuItem) Then
                Dim menuItem As ToolStripMenuItem = CType(item, ToolStripMenuItem)
                If menuItem.Name = ResourceStrings.LookupString(15430) Or menuItem.Name = ResourceStrings.LookupString(15437) Then removeItems.Add(menuItem)
                ' Removing before adding keeps one handler per item when the same item is passed
                ' through here again.
                RemoveHandler menuItem.Click, AddressOf OnSpellMenuItemClick
                AddHandler menuItem.Click, AddressOf OnSpellMenuItemClick
            End If
        Next
        ' Removal happens after the loop because the Items collection cannot be changed while it
        ' is being enumerated.
        For Each menuItem As ToolStripMenuItem In removeItems
            e.Menu.Items.Remove(menuItem)
        Next
    End Sub

    Private Sub OnSpellMenuItemClick(sender As Object, e As EventArgs)
        Dim menuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        ' A true result sets _isSyncing, which makes the next TextContextMenu ItemClicked skip its
        ' own handling.
        If modShared.KontextmenüBehandlung(SecondaryTextBox, menuItem.Text) Then
            _isSyncing = True
        End If
    End Sub

    Private Sub OnContextMenuItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles TextContextMenu.ItemClicked
        If Not _isSyncing Then
            Dim controlName As String = CType(sender, ContextMenuStrip).SourceControl.Name
            ' Resolves the text box that opened the menu by name, searching all nested controls.
            Dim found() As Control = Me.Controls.Find(controlName, True)
            Dim targetBox As TextBox = CType(found(0), TextBox)
            modShared.KontextmenüBehandlung(targetBox, e.ClickedItem.Text)
        End If
        ' Cleared on every click, so a skip set by the spell menu applies to one click only.
        _isSyncing = False
    End Sub

    ''' <summary>
    ''' Checks the new date in three stages: against the picker rows, against the module's rows,
    ''' then against the whole plan. A violation in the first two stages shows a message and returns
    ''' without saving. A plan-range violation only warns, and SaveDatum still runs.
    ''' </summary>
    Private Sub ValidateDatumRange() Handles CurrentDatum.aktualisiert
        Dim planStart, planEnd As Date
        Dim moduleId As Integer
        Try
            ' Both flags let programmatic updates skip validation and saving.
            If SuppressClick Then Return
            If DateUpdating Then Return
            Dim currentValue As Date = CurrentDatum.Datum.Value
            Dim latestEnd As Date = Date.MinValue
            Dim earliestStart As Date = Date.MaxValue
            Dim message As String = ""
            If Not (CurrentDatum.Datum.Format = DateTimePickerFormat.Custom) Then
                ' Only rows whose start picker is not in Custom format count. Example: rows 1–10
                ' March and 5–20 March give earliestStart 1 March and latestEnd 20 March, so a
                ' date of 25 March produces message 431523.
                For i As Integer = 0 To DatePickerRows.Count - 1
                    If Not (DatePickerRows(i).StartPicker.Format = DateTimePickerFormat.Custom) Then
                        If DatePickerRows(i).StartPicker.Value < earliestStart Then earliestStart = DatePickerRows(i).StartPicker.Value
                        If DatePickerRows(i).EndPicker.Value > latestEnd Then latestEnd = DatePickerRows(i).EndPicker.Value
                    End If
                Next
                ' MinValue and MaxValue remain only when no row was counted, so no bound is
                ' applied.
                If latestEnd > Date.MinValue Then
                    If CurrentDatum.Datum.Value > latestEnd Then message = ResourceStrings.LookupString(431523)
                End If
                If earliestStart < Date.MaxValue Then
                    If CurrentDatum.Datum.Value < earliestStart Then
                        If message.Length = 0 Then
                            message = ResourceStrings.LookupString(431598)
                        Else
                            ' When both bounds are broken, the text from lookup 22237 is removed
                            ' from the first message and the second part is appended, so one box
                            ' reports both.
                            message = message.Replace(ResourceStrings.LookupString(22237), "")
                            message &= ResourceStrings.LookupString(431402)
                        End If
                    End If
                End If
                If message.Length > 0 Then
                    MsgBox(message, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Return
                End If
            End If
            Dim moduleEnd As Date = Date.MinValue
            Dim moduleStart As Date = Date.MaxValue
            Dim db As New DBDaten(AppGlobals.FDB)
            db.HoleDaten(ResourceStrings.LookupString(431193) & CStr(SelectedItemId), True, False)
            If db.AnzahlZeilen = 1 Then moduleId = CInt(db.Tabelle.Rows(0)(ResourceStrings.LookupString(57365)).ToString())
            db.HoleDaten(ResourceStrings.LookupString(196341) & moduleId.ToString() & ResourceStrings.LookupString(196312), False, False)
            ' Takes the earliest non-null value of column 44623 and the latest of column 44981
            ' across all returned rows; null cells are ignored.
            For Each row As DataRow In db.Tabelle.Rows
                If Not row(ResourceStrings.LookupString(44623)) Is DBNull.Value Then
                    If CDate(row(ResourceStrings.LookupString(44623))) < moduleStart Then moduleStart = CDate(row(ResourceStrings.LookupString(44623)))
                End If
                If Not row(ResourceStrings.LookupString(44981)) Is DBNull.Value Then
                    If CDate(row(ResourceStrings.LookupString(44981))) > moduleEnd Then moduleEnd = CDate(row(ResourceStrings.LookupString(44981)))
                End If
            Next
            If moduleEnd > Date.MinValue Then
                If CurrentDatum.Datum.Value > moduleEnd Then message = ResourceStrings.LookupString(431485)
            End If
            If moduleStart < Date.MaxValue Then
                If CurrentDatum.Datum.Value < moduleStart Then
                    If message.Length = 0 Then
                        message = ResourceStrings.LookupString(432828)
                    Else
                        message = message.Replace(ResourceStrings.LookupString(22237), "")
                        message &= ResourceStrings.LookupString(432892)
                    End If
                End If
            End If
            If message.Length > 0 Then
                MsgBox(message, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Return
            End If
            clsSigePlanTools.SigeplanGesamtdauerholen(PlanId, False, planStart, planEnd)
            ' No plan range exists when the start comes back as MaxValue, and the date is then not
            ' saved.
            If planStart = Date.MaxValue Then Return
            ' Cleared because this stage warns on its own terms; any earlier message would already
            ' have returned.
            message = ""
            If CurrentDatum.Datum.Value > planEnd Then message = ResourceStrings.LookupString(432835)
            If CurrentDatum.Datum.Value < planStart Then
                If message.Length = 0 Then
                    message = ResourceStrings.LookupString(432657)
                Else
                    message = message.Replace(ResourceStrings.LookupString(22237), "")
                    message &= ResourceStrings.LookupString(432750)
                End If
            End If
            ' The date from lookup 43940 never triggers the plan-range warning, but it is still
            ' passed to SaveDatum.
            If message.Length > 0 And CurrentDatum.Datum.Value <> CDate(ResourceStrings.LookupString(43940)) Then
                MsgBox(message, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            End If
            SaveDatum()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Makes the quinary group's enabled state follow PlanDetailsGroup and picks label and caption
    ''' texts to match.
    ''' </summary>
    Private Sub RefreshGroupState(sender As Object, e As EventArgs)
        QuinaryGroupBox.Enabled = PlanDetailsGroup.Enabled
        If QuinaryGroupBox.Enabled Then
            QuinaryLabel.Text = ResourceStrings.LookupString(432706)
            QuinaryGroupBox.Text = ResourceStrings.LookupString(433075)
        Else
            QuinaryLabel.Text = ResourceStrings.LookupString(433056)
            QuinaryGroupBox.Text = ResourceStrings.LookupString(433045)
        End If
    End Sub

    Private Sub CloseStartForm(sender As Object, e As EventArgs) Handles CloseButton.Click
        CType(MdiParent, frmSigePlanStart).sgClose()
    End Sub

    ''' <summary>
    ''' Consuming Enter here pairs with ConvertEnterKeyAndFocusTree, so the Enter that moved focus
    ''' to the tree has no further effect.
    ''' </summary>
    Private Sub SuppressEnterKey(sender As Object, e As KeyPressEventArgs) Handles PlanTree.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Handler signature that receives a DatumVerlassen value.
    ''' </summary>
    Public Delegate Sub DatumVerlassenEventHandler(LeaveInfo As DatumVerlassen)
End Class
