' Handles the plan tree, the name combo, the rows of paired start/end date pickers and several
' buttons of the plan form. Date picker CloseUp and Leave events go through SyncDatePickerPair. It
' keeps each row's start no later than its end, turns empty (Custom-format) rows into dated ones
' and hands the row to a node-based or an order-based update method, depending on the selected
' tree node's tag prefix. The flags IsRefreshPending, IsUpdating and IsLoading stop handlers from
' re-entering while values are written by code, and AccessLevel below 2 blocks every edit.
' CaptureDatePickerValues snapshots the rows into ListEntries, and RestoreSavedDates replays that
' snapshot after running a database command.
Imports lorreVel

Partial Public Class frmSigePlanClassic
    Inherits Form

    ''' <summary>
    ''' Runs on abmg.Click. It caches the period combo text and enables PlanMoveUpButton, whose
    ''' click handler writes this cached text back and saves it.
    ''' </summary>
    Private Sub OnNameBoxTextChanged(ByVal e As Object, ByVal g As System.EventArgs) Handles abmg.Click
        CachedNameText = PlanPeriodCombo.Text
        PlanMoveUpButton.Enabled = True
    End Sub

    ''' <summary>
    ''' Puts the cached text back into the combo before saving, so SaveNodeName stores the value
    ''' captured on the last abmg click rather than later typing.
    ''' </summary>
    Private Sub OnNameBoxLeave(ByVal e As Object, ByVal g As System.EventArgs) Handles PlanMoveUpButton.Click
        PlanPeriodCombo.Text = CachedNameText
        Call SaveNodeName()
    End Sub

    ''' <summary>
    ''' While the primary option is checked, SixthButton is available only if the tree has nodes.
    ''' The unchecked option is always the one shown in blue.
    ''' </summary>
    Private Sub UpdateButtonStates(ByVal e As Object, ByVal g As System.EventArgs) Handles PrimaryRadioButton.CheckedChanged
        If PrimaryRadioButton.Checked Then
            SixthButton.Enabled = If((PlanTree.Nodes.Count > 0), True, False)
            PrimaryRadioButton.ForeColor = Color.Black
            SecondaryRadioButton.ForeColor = Color.Blue
        Else
            SixthButton.Enabled = False
            PrimaryRadioButton.ForeColor = Color.Blue
            SecondaryRadioButton.ForeColor = Color.Black
        End If
    End Sub

#Region "PlanZuordnungButtons"
    ''' <summary>
    ''' Saves the combo text into one column of the database row behind the selected node. Only
    ''' nodes whose tag begins with the three characters looked up by key 11629 qualify, and the
    ''' rest of the tag must parse to a positive number. If no node is selected, the prefix differs,
    ''' the number is below 1 or the query returns no rows, nothing is saved.
    ''' </summary>
    Private Sub SaveNodeName()
        Try
            Dim dtl As lorreVel.DBDaten
            If PlanTree.SelectedNode Is Nothing Then Exit Sub
            With PlanTree.SelectedNode
                ' Tags shorter than three characters make Substring throw, and the Catch below
                ' reports that.
                If Not String.Equals(.Tag.ToString.Substring(0, 3), ResourceStrings.LookupString(11629)) Then Exit Sub
                ' For a tag made of the prefix followed by 42, ndNr is 42. A non-numeric remainder
                ' throws into the Catch.
                Dim ndNr As Integer = Integer.Parse(.Tag.ToString.Substring(3))
                If ndNr < 1 Then Exit Sub
                dtl = New lorreVel.DBDaten(AppGlobals.FDB)
                dtl.HoleDaten(ResourceStrings.LookupString(134363) & ndNr.ToString, True, False)
                If dtl.AnzahlZeilen = 0 Then Exit Sub
                dtl.Tabelle.Rows(0)(ResourceStrings.LookupString(37973)) = PlanPeriodCombo.Text
            End With
            ' This line is reached only after dtl was created and the row was changed, because
            ' every earlier check leaves the sub.
            dtl.Speichern("", Nothing)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
#End Region

#Region "DatumsAktualisieren"
    ''' <summary>
    ''' This is the CloseUp handler that SyncDatePickerPair detaches and reattaches.
    ''' IsRefreshPending stays set during the sync, so Leave events raised meanwhile are ignored by
    ''' OnDatePickerLeave. SyncDatePickerPair catches its own errors, so the flag is always cleared
    ''' afterwards.
    ''' </summary>
    Private Sub OnDatePickerCloseUp(ByVal e As Object, ByVal g As System.EventArgs)
        Try
            If AccessLevel < 2 Then Exit Sub
            IsRefreshPending = True
            Call SyncDatePickerPair(e, True)
            IsRefreshPending = False
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' This is the Leave handler paired with OnDatePickerCloseUp. It does nothing during a CloseUp
    ''' sync, while loading, for access below 2, or for a picker still in Custom format, which this
    ''' code treats as having no date. Otherwise it syncs the row and raises DatumVerlassen.
    ''' </summary>
    Private Sub OnDatePickerLeave(ByVal e As Object, ByVal g As System.EventArgs)
        Try
            Dim usrCtl As DateTimePicker
            Dim strPos As String
            Dim intP As Integer

            If IsRefreshPending Or IsLoading Then Exit Sub
            If AccessLevel < 2 Then Exit Sub
            usrCtl = CType(e, DateTimePicker)
            If usrCtl.Format = DateTimePickerFormat.Custom Then Exit Sub
            Call SyncDatePickerPair(e, False)

            strPos = CType(e, DateTimePicker).Name
            ' The picker name minus its first character is the 1-based row number. A name with one
            ' prefix character followed by 3 gives row 3, which is DatePickerRows(2).
            intP = Integer.Parse(strPos.Substring(1))

            Dim ret As New DatumVerlassen
            ' GewoderGefahr records whether the selected node has the prefix looked up by key
            ' 37564. That is the same test SyncDatePickerPair uses to choose node-based updates.
            If PlanTree.SelectedNode.Tag.ToString.Substring(0, 3) = ResourceStrings.LookupString(37564) Then
                ret.GewoderGefahr = True
            Else
                ret.GewoderGefahr = False
            End If

            Dim ZuordNr As Integer = CInt(Mid(PlanTree.SelectedNode.Tag.ToString, 4))
            ' The event carries the row's Sequence, not the row's position.
            ret.Nummer = DatePickerRows.Item(intP - 1).Sequence

            RaiseEvent DatumVerlassen(ret)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Aligns the row of the picker that raised the event and pushes the change to the update
    ''' methods. g is True when called from CloseUp and False when called from Leave, which decides
    ''' whether the partner picker's CloseUp or Leave handler is detached and later reattached. It
    ''' exits when no node is selected, with a message, and while IsUpdating is set, so restores
    ''' done by code do not trigger it.
    ''' </summary>
    Private Sub SyncDatePickerPair(ByVal e As Object, ByVal g As Boolean)
        Try
            Dim strPos As String
            Dim intP As Integer
            Dim usrCtl As DateTimePicker
            Dim usrCtlX, usrCtlS As DateTimePicker
            Dim blnLanding As Boolean   ' Landingpoint des neuen Zeitraumes
            Dim blnIstStart As Boolean
            Dim x As Integer

            ' The sender is cast before the access check. A sender that is not a DateTimePicker
            ' throws into the Catch.
            strPos = CType(e, DateTimePicker).Name

            If AccessLevel < 2 Then Exit Sub
            If PlanTree.SelectedNode Is Nothing Then
                Call MsgBox(ResourceStrings.LookupString(432116), vbInformation, ResourceStrings.LookupString(29299))
                Exit Sub
            ElseIf IsUpdating Then
                Exit Sub
            Else
                usrCtl = CType(e, DateTimePicker)
                For x = 0 To DatePickerRows.Count - 1
                    If DatePickerRows.Item(x).StartPicker Is e Then blnLanding = True
                    If DatePickerRows.Item(x).EndPicker Is e Then blnLanding = True
                Next
            End If

            ' Welcher Basis-Spalte ist das ? 
            intP = Integer.Parse(strPos.Substring(1))

            ' StartDatum
            If strPos.StartsWith(ResourceStrings.LookupString(47873)) Then
                ' A name starting with the prefix from key 47873 marks a start picker, and any
                ' other name marks an end picker. The partner's handler is detached so that
                ' changing its value below cannot re-enter this method.
                blnIstStart = True
                If g Then
                    RemoveHandler DatePickerRows.Item(intP - 1).EndPicker.CloseUp, AddressOf OnDatePickerCloseUp
                Else
                    RemoveHandler DatePickerRows.Item(intP - 1).EndPicker.Leave, AddressOf OnDatePickerLeave
                End If
            Else
                blnIstStart = False
                If g Then
                    RemoveHandler DatePickerRows.Item(intP - 1).StartPicker.CloseUp, AddressOf OnDatePickerCloseUp
                Else
                    RemoveHandler DatePickerRows.Item(intP - 1).StartPicker.Leave, AddressOf OnDatePickerLeave
                End If
            End If

            usrCtlX = DatePickerRows.Item(intP - 1).StartPicker
            usrCtlS = DatePickerRows.Item(intP - 1).EndPicker

            ' Both pickers in Custom format means the row had no dates yet, so both are switched
            ' to Short. When the start was edited, the end copies it, which gives a zero-length
            ' period.
            If usrCtlX.Format = DateTimePickerFormat.Custom And usrCtlS.Format = DateTimePickerFormat.Custom Then
                DatePickerRows.Item(intP - 1).StartPicker.Format = DateTimePickerFormat.Short
                DatePickerRows.Item(intP - 1).StartPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                DatePickerRows.Item(intP - 1).EndPicker.Format = DateTimePickerFormat.Short
                DatePickerRows.Item(intP - 1).EndPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                If blnIstStart Then
                    DatePickerRows.Item(intP - 1).EndPicker.Value = DatePickerRows.Item(intP - 1).StartPicker.Value
                    If g Then
                        ' Removing before adding leaves exactly one subscription, whether or not
                        ' the handler was attached before.
                        RemoveHandler DatePickerRows.Item(intP - 1).StartPicker.CloseUp, AddressOf OnDatePickerCloseUp
                        AddHandler DatePickerRows.Item(intP - 1).StartPicker.CloseUp, AddressOf OnDatePickerCloseUp
                    Else
                        RemoveHandler DatePickerRows.Item(intP - 1).StartPicker.Leave, AddressOf OnDatePickerLeave
                        AddHandler DatePickerRows.Item(intP - 1).StartPicker.Leave, AddressOf OnDatePickerLeave
                    End If
                End If
                ' Button aktivieren
                If AccessLevel = 2 Then
                    DatePickerRows.Item(intP - 1).ClearButton.Enabled = True
                End If
                Call pfe()
            End If

            ' The partner is moved, never the edited picker. If the start is set to the 10th while
            ' the end is the 5th, the end becomes the 10th. If the end is set to the 1st while the
            ' start is the 5th, the start becomes the 1st.
            If blnIstStart Then
                If usrCtlX.Value > usrCtlS.Value Then
                    usrCtlS.Value = usrCtlX.Value
                End If
            Else
                If usrCtlS.Value < usrCtlX.Value Then
                    usrCtlX.Value = usrCtlS.Value
                End If
            End If

            ' Nodes with the prefix from key 37564 are updated by node and the others by order. A
            ' start edit and an end edit call different update methods in each case.
            If PlanTree.SelectedNode.Tag.ToString.Substring(0, 3) = ResourceStrings.LookupString(37564) Then
                If blnIstStart Then
                    Call UpdatePlanDatesByNode(intP)
                Else
                    Call UpdateStartDateByNode(intP)
                End If
            Else
                If blnIstStart Then
                    Call UpdatePlanDatesByOrder(intP)
                Else
                    Call UpdateEndDateByOrder(intP)
                End If
            End If

            ' Reattaches the partner's handler for the same event type that was detached above, so
            ' the detach and the attach stay paired.
            If blnIstStart Then
                If g Then
                    AddHandler DatePickerRows.Item(intP - 1).EndPicker.CloseUp, AddressOf OnDatePickerCloseUp
                Else
                    AddHandler DatePickerRows.Item(intP - 1).EndPicker.Leave, AddressOf OnDatePickerLeave
                End If
            Else
                If g Then
                    AddHandler DatePickerRows.Item(intP - 1).StartPicker.CloseUp, AddressOf OnDatePickerCloseUp
                Else
                    AddHandler DatePickerRows.Item(intP - 1).StartPicker.Leave, AddressOf OnDatePickerLeave
                End If
            End If

            ' intP is 1-based, so this branch fires when the edited row is the second to last. The
            ' last row's start and end are then both set to the day after that row's end. With 5
            ' rows, editing row 4 to end on the 10th sets row 5 to the 11th through the 11th.
            If intP = DatePickerRows.Count - 1 Then
                DatePickerRows.Item(DatePickerRows.Count - 1).StartPicker.Value = DatePickerRows.Item(DatePickerRows.Count - 2).EndPicker.Value.AddDays(1)    ' Letzter Eintrag
                DatePickerRows.Item(DatePickerRows.Count - 1).EndPicker.Value = DatePickerRows.Item(DatePickerRows.Count - 2).EndPicker.Value.AddDays(1)
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Return moves focus from the period combo to the region combo. The next handler moves it on
    ''' to the type combo, forming a keyboard entry chain.
    ''' </summary>
    Private Sub OnHeaderReturnKeyDown(ByVal e As Object, ByVal g As System.Windows.Forms.KeyEventArgs) Handles PlanPeriodCombo.KeyDown
        Select Case g.KeyCode
            Case Is = Keys.Return
                PlanRegionCombo.Focus()
        End Select
    End Sub

    Private Sub OnListReturnKeyDown(ByVal e As Object, ByVal g As System.Windows.Forms.KeyEventArgs) Handles PlanRegionCombo.KeyDown
        Select Case g.KeyCode
            Case Is = Keys.Return
                PlanTypeCombo.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Snapshots the pickers only when the first row has at least one dated picker. ListEntries is
    ''' rebuilt for rows 0 through RowCount-2, and a Custom picker is stored as Nothing. With
    ''' RowCount 5 there are 4 entries. Enabling NinthButton makes the restore available.
    ''' </summary>
    Private Sub CaptureDatePickerValues(ByVal e As Object, ByVal g As System.EventArgs) Handles EighthButton.Click
        Try
            If AccessLevel < 2 Then Exit Sub
            If ((DatePickerRows(0).StartPicker.Format = DateTimePickerFormat.Short) Or (DatePickerRows(0).EndPicker.Format = DateTimePickerFormat.Short)) Then
                Dim x As Integer
                Dim durat As ModuleEntry

                ListEntries.Clear()
                For x = 0 To RowCount - 2
                    durat = New ModuleEntry
                    If DatePickerRows(x).StartPicker.Format = DateTimePickerFormat.Custom Then
                        durat.Start = Nothing
                    Else
                        durat.Start = DatePickerRows(x).StartPicker.Value
                    End If

                    If DatePickerRows(x).EndPicker.Format = DateTimePickerFormat.Custom Then
                        durat.Ende = Nothing
                    Else
                        durat.Ende = DatePickerRows(x).EndPicker.Value
                    End If
                    ListEntries.Add(durat)
                Next
                NinthButton.Enabled = True
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Replays the ListEntries snapshot. It requires EighthButton to be enabled and a confirmation
    ''' when there is more than one row, with a different prompt for exactly two rows. It then runs
    ''' a database command keyed by the node number, calls pfj and rewrites every row, calling the
    ''' same update methods SyncDatePickerPair would use for a start edit and then an end edit.
    ''' </summary>
    Private Sub RestoreSavedDates(ByVal e As Object, ByVal g As System.EventArgs) Handles NinthButton.Click
        Try
            Dim ZuordNr As Integer

            If Not EighthButton.Enabled Then
                Call MsgBox(ResourceStrings.LookupString(431628), vbInformation, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            If AccessLevel < 2 Then Exit Sub

            Dim strFm As String
            If DatePickerRows.Count > 1 Then
                If DatePickerRows.Count = 2 Then
                    strFm = ResourceStrings.LookupString(189620)
                Else
                    strFm = ResourceStrings.LookupString(189690)
                End If
                If MsgBox(strFm, vbYesNo, ResourceStrings.LookupString(86241)) <> MsgBoxResult.Yes Then Exit Sub
            End If

            Dim nd As TreeNode
            nd = PlanTree.SelectedNode
            Dim blnGef As Boolean
            ' Only tags with the prefix from key 37564 take the node branch. Any other tag's
            ' number is parsed in the else branch instead.
            If nd.Tag.ToString.Substring(0, 3) = ResourceStrings.LookupString(37564) Then
                blnGef = True
                ZuordNr = Integer.Parse(nd.Tag.ToString.Substring(3))
            Else
                blnGef = False
            End If

            ' While IsUpdating is set, SyncDatePickerPair exits at once, so the value changes
            ' below do not run it a second time.
            IsUpdating = True  ' WeisungsVariable

            If blnGef Then
                Dim d As New lorreVel.DBDaten(AppGlobals.FDB)
                d.pfcSqlCmd(ResourceStrings.LookupString(189487) & ZuordNr.ToString, False)
                pfj()
                Dim i As Integer
                Dim dt As DateTime
                For i = 0 To ListEntries.Count - 1
                    ' The node branch switches a picker to Short only when it is Custom, while the
                    ' order branch below always sets Short.
                    If DatePickerRows(i).StartPicker.Format = DateTimePickerFormat.Custom Then
                        DatePickerRows(i).StartPicker.Format = DateTimePickerFormat.Short
                        DatePickerRows(i).StartPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                    End If
                    dt = ListEntries.Item(i).Start
                    ' A value earlier than the picker's MinDate is not assigned, because the
                    ' picker would reject it. The picker then keeps its current date.
                    If dt >= DatePickerRows(i).StartPicker.MinDate Then DatePickerRows(i).StartPicker.Value = dt
                    Call UpdatePlanDatesByNode(i + 1)
                    If DatePickerRows(i).EndPicker.Format = DateTimePickerFormat.Custom Then
                        DatePickerRows(i).EndPicker.Format = DateTimePickerFormat.Short
                        DatePickerRows(i).EndPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                    End If
                    If ListEntries.Item(i).Ende >= DatePickerRows(i).EndPicker.MinDate Then DatePickerRows(i).EndPicker.Value = ListEntries.Item(i).Ende

                    Call UpdateStartDateByNode(i + 1)
                    If AccessLevel = 2 Then DatePickerRows(i).ClearButton.Enabled = True
                    Call pfe()
                Next
            Else
                Dim ZuordArtNr As Integer = Integer.Parse(nd.Tag.ToString.Substring(3))
                Dim dd As New lorreVel.DBDaten(AppGlobals.FDB)
                dd.pfcSqlCmd(ResourceStrings.LookupString(189556) & ZuordArtNr.ToString, False)
                pfj()

                ' Covers the same index range as the For loop above. An empty ListEntries runs no
                ' iterations. DatePickerRows must have at least as many rows as there are entries.
                Dim i1 As Integer = ListEntries.Count - 1
                Dim i2 As Integer = 0

                While i2 <= i1
                    DatePickerRows(i2).StartPicker.Format = DateTimePickerFormat.Short
                    DatePickerRows(i2).StartPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                    If ListEntries.Item(i2).Start >= DatePickerRows(i2).StartPicker.MinDate Then DatePickerRows(i2).StartPicker.Value = ListEntries.Item(i2).Start
                    Call UpdatePlanDatesByOrder(i2 + 1)
                    DatePickerRows(i2).EndPicker.Format = DateTimePickerFormat.Short
                    DatePickerRows(i2).EndPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                    If ListEntries.Item(i2).Ende >= DatePickerRows(i2).EndPicker.MinDate Then DatePickerRows(i2).EndPicker.Value = ListEntries.Item(i2).Ende
                    Call UpdateEndDateByOrder(i2 + 1)
                    If AccessLevel = 2 Then DatePickerRows(i2).ClearButton.Enabled = True
                    Call pfe()
                    i2 += 1
                End While
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        ' Placed after End Try, so the flag is cleared even when the Catch handled an error.
        IsUpdating = False     ' als letzte Aktion !
    End Sub

    ''' <summary>
    ''' Passes PendingTimeSelection to GewZeitUebernahme only after four checks pass in order:
    ''' access level, a non-zero selection, a first row that is not entirely empty, and a Yes from
    ''' the user.
    ''' </summary>
    Private Sub ConfirmTimeTransfer(ByVal e As Object, ByVal g As System.EventArgs) Handles abnw.Click
        Try
            If AccessLevel < 2 Then Exit Sub
            If PendingTimeSelection = 0 Then
                Call MsgBox(ResourceStrings.LookupString(432079), vbExclamation, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            If ((DatePickerRows(0).StartPicker.Format = DateTimePickerFormat.Custom) And (DatePickerRows(0).EndPicker.Format = DateTimePickerFormat.Custom)) Then
                Call MsgBox(ResourceStrings.LookupString(431936), vbExclamation, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            If MsgBox(ResourceStrings.LookupString(431245), vbYesNo, ResourceStrings.LookupString(15481)) <> MsgBoxResult.Yes Then Exit Sub

            GewZeitUebernahme(PendingTimeSelection)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnDatePickerEnter(ByVal e As Object, ByVal g As System.EventArgs)
        IsUpdating = True
        Dim strPos As String = CType(e, DateTimePicker).Name
        Dim intP As Integer = Integer.Parse(strPos.Substring(1))
        IsUpdating = False
    End Sub

    ''' <summary>
    ''' A check-state change or a released Space key on ably resets the filter input, but only for
    ''' access level 2 or higher.
    ''' </summary>
    Private Sub OnFirstButtonClick(ByVal e As Object, ByVal g As System.EventArgs) Handles ably.CheckStateChanged
        If AccessLevel < 2 Then Exit Sub
        ResetFilterInput()
    End Sub

    Private Sub OnFirstButtonKeyDown(ByVal e As Object, ByVal g As System.Windows.Forms.KeyEventArgs) Handles ably.KeyUp
        If AccessLevel < 2 Then Exit Sub
        If g.KeyCode = Keys.Space Then ResetFilterInput()
    End Sub

    ''' <summary>
    ''' The same pattern for ablz, which calls ResetPeriod.
    ''' </summary>
    Private Sub OnSecondButtonClick(ByVal e As Object, ByVal g As System.EventArgs) Handles ablz.CheckedChanged
        If AccessLevel < 2 Then Exit Sub
        ResetPeriod()
    End Sub

    Private Sub OnSecondButtonKeyDown(ByVal e As Object, ByVal g As System.Windows.Forms.KeyEventArgs) Handles ablz.KeyUp
        If AccessLevel < 2 Then Exit Sub
        If g.KeyCode = Keys.Space Then ResetPeriod()
    End Sub

    ''' <summary>
    ''' On key-up over the tree, F2 on a node with the prefix from key 37564 starts renaming it and
    ''' stops there. Every other key first passes the node to KnotenClick, then Space on a node with
    ''' the prefix from key 11629 saves or deletes it, and Delete removes the selected node for
    ''' access 2 or higher.
    ''' </summary>
    Private Sub OnTreeKeyDown(ByVal e As Object, ByVal g As System.Windows.Forms.KeyEventArgs) Handles PlanTree.KeyUp
        Try
            If PlanTree.Nodes.Count = 0 Then Exit Sub
            If PlanTree.SelectedNode Is Nothing Then Exit Sub
            If String.Equals(PlanTree.SelectedNode.Tag.ToString.Substring(0, 3), ResourceStrings.LookupString(37564)) Then
                If g.KeyCode = Keys.F2 Then
                    If Not PlanTree.SelectedNode Is Nothing And AccessLevel > 1 Then
                        PlanTree.LabelEdit = True
                        PlanTree.SelectedNode.BeginEdit()
                        Exit Sub
                    End If
                End If
            End If
            Call KnotenClick(PlanTree.SelectedNode)

            If String.Equals(PlanTree.SelectedNode.Tag.ToString.Substring(0, 3), ResourceStrings.LookupString(11629)) Then
                If g.KeyCode = Keys.Space Then
                    Call SaveOrDeleteNode(PlanTree.SelectedNode)
                End If
            End If

            If g.KeyCode = Keys.Delete Then
                If AccessLevel < 2 Then Exit Sub
                Call DeleteSelectedNode()
                Exit Sub
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Stores the node's Name and Text before editing begins, then clears the selection.
    ''' </summary>
    Private Sub OnTreeNodeLabelEdit(ByVal e As Object, ByVal g As System.Windows.Forms.NodeLabelEditEventArgs) Handles PlanTree.BeforeLabelEdit
        SelectedNodeName = PlanTree.SelectedNode.Name
        LastEditedNodeText = PlanTree.SelectedNode.Text
        PlanTree.SelectedNode = Nothing
    End Sub

    ''' <summary>
    ''' The button's whole name is the 1-based row number, so a button named 3 targets
    ''' DatePickerRows(2). Both pickers are set to Custom, the state treated as having no date,
    ''' unless either already is. The update is routed by SelectedItemId first and otherwise by
    ''' PendingTimeSelection, each taken as a condition.
    ''' </summary>
    Private Sub OnCustomRangeButtonClick(ByVal e As Object, ByVal g As System.EventArgs)
        Try
            If AccessLevel < 2 Then Exit Sub
            Dim strPos As String = CType(e, Button).Name
            Dim intP As Integer = Integer.Parse(strPos)
            If DatePickerRows(intP - 1).StartPicker.Format = DateTimePickerFormat.Custom Or DatePickerRows(intP - 1).EndPicker.Format = DateTimePickerFormat.Custom Then Exit Sub
            DatePickerRows(intP - 1).StartPicker.Format = DateTimePickerFormat.Custom
            DatePickerRows(intP - 1).EndPicker.Format = DateTimePickerFormat.Custom
            If SelectedItemId Then
                Call UpdatePlanDatesByOrder(intP)
            ElseIf PendingTimeSelection Then
                Call UpdatePlanDatesByNode(intP)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' The form is hidden through Opacity while it is restyled. Setting Checked can raise
    ''' UpdateButtonStates, and SixthButton is then enabled here regardless of the node count.
    ''' </summary>
    Private Sub ApplyDisplayMode(ByVal e As Object, ByVal g As System.EventArgs)
        Try
            Me.Opacity = 0
            PrimaryRadioButton.Checked = True
            PrimaryRadioButton.ForeColor = Color.Black
            SecondaryRadioButton.ForeColor = Color.Blue
            SixthButton.Enabled = True
            PlanWarningLabel.ForeColor = AppGlobals.ButtonColor
            PlanWarningLabel.Font = modShared.gFntTtl2
            Me.Opacity = 1
            MainTextBox.Enabled = False
            QuinaryGroupBox.Enabled = False
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Overloads Sub OnPaintBackground(ByVal e As Object, ByVal g As System.Windows.Forms.PaintEventArgs)
        modShared.sbBckCol(Me, g, BackgroundGradientStart, BackgroundGradientEnd, 0, 0)
    End Sub

    ''' <summary>
    ''' Works out the export date range. It starts from two fixed dates looked up from resources.
    ''' The first query for PlanId replaces the start, and replaces the end only when a start was
    ''' present. The second query widens the range, or replaces a bound still at its default. For
    ''' example, 1 Mar–30 Jun from the first query and 15 Feb–31 May from the second gives 15 Feb–30
    ''' Jun.
    ''' </summary>
    Private Sub ShowExcelExport(ByVal e As Object, ByVal g As System.EventArgs) Handles abmu.Click
        Try
            Dim dtl As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim dts As DateTime = CDate(ResourceStrings.LookupString(43940))
            Dim dte As DateTime = CDate(ResourceStrings.LookupString(188801))

            dtl.HoleDaten(ResourceStrings.LookupString(188596) & CStr(PlanId), True, False)
            If dtl.AnzahlZeilen > 0 Then
                If Not (dtl.Tabelle.Rows(0).Item(0) Is DBNull.Value) Then
                    dts = CDate(dtl.Tabelle.Rows(0).Item(0))
                    If Not (dtl.Tabelle.Rows(0).Item(1) Is DBNull.Value) Then dte = CDate(dtl.Tabelle.Rows(0).Item(1))
                End If
            End If

            dtl.HoleDaten(ResourceStrings.LookupString(188437) & CStr(PlanId), True, False)
            If dtl.AnzahlZeilen > 0 Then
                If Not (dtl.Tabelle.Rows(0).Item(0) Is DBNull.Value) Then
                    Dim tmpdt As DateTime = CDate(dtl.Tabelle.Rows(0).Item(0))
                    ' If the first query gave no start, any start from the second query is taken,
                    ' even a later one.
                    If (tmpdt < dts Or dts = CDate(ResourceStrings.LookupString(43940))) Then dts = tmpdt
                    If Not (dtl.Tabelle.Rows(0).Item(1) Is DBNull.Value) Then
                        Dim tmpdtE As DateTime = CDate(dtl.Tabelle.Rows(0).Item(1))
                        If tmpdtE > dte Or dte = CDate(ResourceStrings.LookupString(188801)) Then dte = tmpdtE
                    End If
                End If
            End If

            ' A parent that is not frmSigePlanStart makes the cast throw into the Catch. The plan
            ' name is read from a text box on that parent found by name.
            Dim sgp As Form = CType(MdiParent, frmSigePlanStart)
            Dim frm As New frmExcelAuswahl(PlanId)
            With frm
                ._reportMode = AppGlobals.LogLevel.SeldarioSiGePlan
                .VisuGroup.Visible = True
                .VisuGroup.Enabled = True
                .InclusiveCheck.Checked = True
                .HinweisLabel.Text = ResourceStrings.LookupString(188918)
                .Dina2LandscapeRadio.Text = ResourceStrings.LookupString(188895)
                .Dina3LandscapeRadio.Text = ResourceStrings.LookupString(188709)
                .Dina4PortraitRadio.Text = ResourceStrings.LookupString(188683)
                .Dina4LandscapeRadio.Text = ResourceStrings.LookupString(188766)
                frm.sgpName = CType(sgp.Controls(ResourceStrings.LookupString(138318)), TextBox).Text.ToString
                .Start = dts
                .Ende = dte
                ' The dialog is modal and is disposed as soon as it closes.
                .ShowDialog()
                .Dispose()
            End With
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' F1 opens the PDF help at the named destination equal to this form's Name.
    ''' </summary>
    Private Sub OnHelpKeyDown(ByVal e As Object, ByVal g As System.Windows.Forms.KeyEventArgs)
        If g.KeyCode = Keys.F1 Then
            Hilfe.pdfNamedDest(Me.Name, "")
        End If
    End Sub
End Class
