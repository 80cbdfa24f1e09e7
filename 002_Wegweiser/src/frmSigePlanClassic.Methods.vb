' Drives a plan tree form: clicking, expanding or collapsing a node resets the detail area and
' then turns on only the controls that fit the node's kind. The kind comes from the first three
' characters of the node's Tag, and the number after them is that node's record id. Tree levels
' are filled lazily on first expansion from one of two database connections, and each child is
' marked by whether a saved record exists for it. Two combo boxes fill their lists on Enter and
' empty them on Leave. Picking an entry writes a new record plus linked rows and adds a root node.
' Edits need AccessLevel 2 or higher, and the enable helpers must run after the reset, since each
' click clears first.
Imports lorreVel

Partial Public Class frmSigePlanClassic
    Inherits Form

#Region "Methoden"

    ''' <summary>
    ''' Toggles the top-level action buttons, and does nothing for AccessLevel below 2. Enabling
    ''' also turns on both pickers of every date row and switches the group box texts. Disabling
    ''' turns off only the Secondary, Primary, Eighth and Ninth buttons, so TenthButton and the
    ''' pickers keep their state.
    ''' </summary>
    Private Sub SetButtonsEnabled(e As Boolean)
        If AccessLevel < 2 Then Exit Sub

        SecondaryButton.Enabled = e
        PrimaryButton.Enabled = e

        EighthButton.Enabled = e

        If e = True Then
            ' Ninth and Tenth only make sense when at least one date row exists, so with no rows
            ' they keep whatever state they had.
            If DatePickerRows.Count > 0 Then
                NinthButton.Enabled = True
                TenthButton.Enabled = True
            End If

            Dim lbn As DatePickerRow
            For Each lbn In DatePickerRows
                lbn.StartPicker.Enabled = True
                lbn.EndPicker.Enabled = True
            Next

            QuinaryGroupBox.Enabled = True
            MainPanel.Enabled = True

            'Change texts
            QuinaryLabel.Text = ResourceStrings.LookupString(436325)
            QuinaryGroupBox.Text = ResourceStrings.LookupString(436624)

        Else
            NinthButton.Enabled = e
        End If

    End Sub

    ''' <summary>
    ''' The two check lists follow e for any access level. Everything after the AccessLevel check
    ''' needs level 2. Disabling empties the secondary text box and clears the visible and active
    ''' checks. It also swaps the date picker to a custom format whose text is the looked-up string,
    ''' so no date is shown while the details are off.
    ''' </summary>
    Private Sub SetDetailsEnabled(e As Boolean)
        PlanOptionChecks.Enabled = e
        PlanFeatureChecks.Enabled = e

        If AccessLevel < 2 Then Exit Sub

        PlanPeriodCombo.Enabled = e
        PlanRegionCombo.Enabled = e
        PlanTypeCombo.Enabled = e
        PlanVisibleCheck.Enabled = e
        PlanActiveCheck.Enabled = e

        If e = True Then
            SecondaryTextBox.Enabled = True
            ' Switching back to Short format after the custom text was shown makes the picker
            ' display a real date again.
            CurrentDatum.Datum.CustomFormat = DatabaseUpdater.GetShortDatePattern()
            CurrentDatum.Datum.Format = DateTimePickerFormat.Short
            DirectCast(CurrentDatum, Control).Enabled = True
        Else
            SecondaryTextBox.Text = ""
            SecondaryTextBox.Enabled = False
            DirectCast(CurrentDatum, Control).Enabled = False
            CurrentDatum.Datum.Format = DateTimePickerFormat.Custom
            CurrentDatum.Datum.CustomFormat = ResourceStrings.LookupString(29325)
        End If

        If e = False Then
            PlanVisibleCheck.Checked = False
            PlanActiveCheck.Checked = False
        End If

        PlanItemList.Enabled = e
        PlanModeRadio.Enabled = e
        PlanAltModeRadio.Enabled = e
        EighthButton.Enabled = e
        PlanMoveDownButton.Enabled = e
        PlanRemoveButton.Enabled = e
        PlanCancelButton.Enabled = e


        ' Each of these buttons is enabled only when its backing value has content, for example
        ' PlanSaveButton only once TertiaryCode is not an empty string.
        If e = True Then
            If ListEntries.Count > 0 Then NinthButton.Enabled = True
            If Not String.Equals(CachedNameText, "") Then PlanMoveUpButton.Enabled = True
            If Not String.Equals(SecondaryCode, "") Then PlanAddButton.Enabled = True
            If Not String.Equals(TertiaryCode, "") Then PlanSaveButton.Enabled = True

            QuinaryGroupBox.Enabled = True
            MainPanel.Enabled = True
            'CHange texts
            QuinaryLabel.Text = ResourceStrings.LookupString(436725)
            QuinaryGroupBox.Text = ResourceStrings.LookupString(436523)
        Else
            QuinaryGroupBox.Enabled = False
            MainPanel.Enabled = False
            NinthButton.Enabled = e
            PlanMoveUpButton.Enabled = e
            PlanAddButton.Enabled = e
            PlanSaveButton.Enabled = e
        End If

    End Sub

    ''' <summary>
    ''' Searches every level of PlanTree, not just the roots, by node Name. It returns the first
    ''' match, or Nothing when no node has that key.
    ''' </summary>
    Private Function FindNodeByKey(NodeName As String) As TreeNode
        Dim TN() As TreeNode
        TN = PlanTree.Nodes.Find(NodeName, True)

        If TN.Length > 0 Then
            Return TN(0)
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Central handler for any node activation. It resets the selection ids, clears the elements
    ''' and then dispatches on the Tag's three-character prefix to one of four branches. Each branch
    ''' sets up the controls and marks exactly one of the four labels yellow. A Tag with none of the
    ''' four prefixes leaves the form cleared, with MainTextBox and the group box disabled. IsBusy
    ''' is cleared at the end whichever branch ran, and any exception is passed to clsJvErr.jvErr.
    ''' </summary>
    Public Sub KnotenClick(ClickKnoten As TreeNode)
        Try
            Dim MainCode As String = ""

            ' A Nothing node is a deselect: the form is cleared and the three ids are zeroed,
            ' without touching the date or the tree.
            If ClickKnoten Is Nothing Then
                ElementeLeeren()
                SelectedItemId = 0
                PendingTimeSelection = 0
                SelectedNodeId = 0
                Exit Sub
            End If

            ' DateUpdating is True only for this one assignment, so the date change is flagged
            ' while the picker is reset to the looked-up default.
            DateUpdating = True
            CurrentDatum.Datum.Value = CDate(ResourceStrings.LookupString(43940))
            DateUpdating = False

            Dim NumberOfVisibleNodes As Integer = PlanTree.VisibleCount

            TertiaryGroupBox.Enabled = True

            PlanTree.SelectedNode = ClickKnoten

            QuinaryGroupBox.Enabled = True
            MainPanel.Enabled = True

            'Alles leeren
            ElementeLeeren()
            SelectedItemId = 0
            PendingTimeSelection = 0
            SelectedNodeId = 0

            ' Mid is 1-based, so Mid(Tag, 4) below is the text after this 3-character prefix. For
            ' a Tag "ABC17", MainCode is "ABC" and the id is "17". A Tag shorter than three
            ' characters makes Substring throw, and the Catch reports it.
            MainCode = ClickKnoten.Tag.ToString.Substring(0, 3)

            MainTextBox.Enabled = False
            QuinaryGroupBox.Enabled = False

            ' Root level: these nodes are created by AddSelectedItem with this prefix plus the new
            ' record id. The date rows for that id are loaded and the top buttons enabled; with
            ' AccessLevel 2 the name can be edited.
            If String.Equals(MainCode, ResourceStrings.LookupString(37564)) Then

                MainTextBox.Text = ClickKnoten.Text
                SelectedNodeId = Mid(ClickKnoten.Tag.ToString, 4)

                SetDetailsEnabled(False)
                If AccessLevel = 2 Then QuaternaryButton.Enabled = True

                PendingTimeSelection = Mid(ClickKnoten.Tag.ToString, 4)
                SetFirstItemEnabled(True)
                LoadRowDatesAndLock(PendingTimeSelection, -1)

                SetButtonsEnabled(True)

                PlanDateLabel.BackColor = Color.Yellow
                PlanNoteLabel.BackColor = Color.Transparent
                PlanCodeLabel.BackColor = Color.Transparent
                PlanRegionLabel.BackColor = Color.Transparent

                MainTextBox.Update()

                If AccessLevel = 2 Then
                    MainTextBox.Enabled = True
                    QuinaryGroupBox.Enabled = True
                End If

            End If

            ' Second level: only QuaternaryButton stays available, and only at AccessLevel 2;
            ' buttons, details and the first date row are disabled.
            If String.Equals(MainCode, ResourceStrings.LookupString(11633)) Then

                SetButtonsEnabled(False)
                If AccessLevel = 2 Then QuaternaryButton.Enabled = True
                SetDetailsEnabled(False)

                SetFirstItemEnabled(False)
                PlanDateLabel.BackColor = Color.Transparent
                PlanNoteLabel.BackColor = Color.Yellow
                PlanCodeLabel.BackColor = Color.Transparent
                PlanRegionLabel.BackColor = Color.Transparent

            End If

            ' Third level: everything is read-only, including QuaternaryButton.
            If String.Equals(MainCode, ResourceStrings.LookupString(11623)) Then

                SetButtonsEnabled(False)
                QuaternaryButton.Enabled = False
                SetDetailsEnabled(False)

                SetFirstItemEnabled(False)
                PlanDateLabel.BackColor = Color.Transparent
                PlanNoteLabel.BackColor = Color.Transparent
                PlanCodeLabel.BackColor = Color.Yellow
                PlanRegionLabel.BackColor = Color.Transparent

            End If

            ' Leaf level. The leaves' tags and image keys are set in OnBeforeExpand, and
            ' SuppressClick is held True while this branch runs. When not busy, or at AccessLevel
            ' 1, the image key decides the path. A leaf with an existing record has its data
            ' loaded through MassDaten. A leaf without one is reset with details off. While busy
            ' at a higher level, the click goes to SaveOrDeleteNode instead.
            If String.Equals(MainCode, ResourceStrings.LookupString(11629)) Then

                SuppressClick = True

                SetButtonsEnabled(False)
                PlanDetailsGroup.Enabled = True

                If IsBusy = False Or AccessLevel = 1 Then

                    ' OnBeforeExpand gives this image key only to leaves whose check query found a
                    ' saved record, so it is used here to tell stored leaves from unassigned ones.
                    If String.Equals(ClickKnoten.ImageKey, ResourceStrings.LookupString(51195)) Then

                        Dim PN_Position As Integer = ClickKnoten.Name.IndexOf(ResourceStrings.LookupString(7952))
                        Dim EA_Position As Integer = ClickKnoten.Name.IndexOf(ResourceStrings.LookupString(7964))

                        SelectedItemId = Mid(ClickKnoten.Tag.ToString, 4)

                        MassDaten(SelectedItemId)

                        QuinaryGroupBox.Enabled = True
                        MainPanel.Enabled = True
                    Else
                        SelectedItemId = 0
                        SetDetailsEnabled(False)
                        SetFirstItemEnabled(True)

                        QuinaryGroupBox.Enabled = False
                        MainPanel.Enabled = False
                    End If
                Else
                    SaveOrDeleteNode(ClickKnoten)
                End If


                QuaternaryButton.Enabled = False
                PlanDateLabel.BackColor = Color.Transparent
                PlanNoteLabel.BackColor = Color.Transparent
                PlanCodeLabel.BackColor = Color.Transparent
                PlanRegionLabel.BackColor = Color.Yellow

                SuppressClick = False

            End If


            IsBusy = False

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' InitDatePickerRows runs first so that row 0 exists before it is indexed. Only the first
    ''' row's start and end pickers are switched.
    ''' </summary>
    Private Sub SetFirstItemEnabled(e As Boolean)
        InitDatePickerRows()

        If Not e Then
            DatePickerRows(0).StartPicker.Enabled = False
            DatePickerRows(0).EndPicker.Enabled = False
        Else
            DatePickerRows(0).StartPicker.Enabled = True
            DatePickerRows(0).EndPicker.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' True when the cursor, converted to PlanTree client coordinates, lies in the 20 pixels just
    ''' left of the node's bounds, where the icon is drawn. With Bounds.X = 40, client X = 30 gives
    ''' True (30 &lt; 40 and 20 &lt; 30). X = 20 gives False, as does X = 40.
    ''' </summary>
    Private Function IsMouseOverNodeIcon(e As TreeNode) As Boolean
        Dim Pos As Point = Control.MousePosition
        Dim RectEx As Rectangle = e.Bounds
        Dim RelativPos As Point = PlanTree.PointToClient(Pos)

        If RelativPos.X < RectEx.X And RectEx.X - 20 < RelativPos.X Then
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' Fills SecondaryComboBox for the current PlanId. OnClearTrades empties it again on Leave, so
    ''' it is refilled on each Enter.
    ''' </summary>
    Private Sub LoadTrades()
        clsSiGePlanAlter.GewerkeListSige(SecondaryComboBox, PlanId)
    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' Runs KnotenClick for the expanded node, then fills its children on the first expansion only.
    ''' The first child, whose Name starts with the looked-up placeholder prefix, is removed and
    ''' replaced by real rows, so later expansions skip the load. A node without any child makes
    ''' Nodes(0) throw, and the Catch reports it.
    ''' </summary>
    Private Sub OnBeforeExpand(sender As Object, e As TreeViewEventArgs) Handles PlanTree.AfterExpand
        Try
            Dim ExpandNode As TreeNode = e.Node
            Dim NewNode As TreeNode
            Dim Skip As Boolean

            KnotenClick(e.Node)

            Dim Prefix As String = ExpandNode.Nodes(0).Name.Substring(0, 4)
            Dim FirstChild As TreeNode = ExpandNode.Nodes(0)

            If String.Equals(ExpandNode.Nodes(0).Name.Substring(0, 4), ResourceStrings.LookupString(132117)) Then
                ExpandNode.Nodes.RemoveAt(0)

                ' The plan number is read from the grandparent's Tag after its 3-character prefix.
                ' TradeId is cut out of this node's Name using the positions of two looked-up
                ' marker strings.
                Dim PlanNumber As Integer = CInt(Mid(ExpandNode.Parent.Parent.Tag.ToString, 4))
                Dim StartPos As Integer = ExpandNode.Name.IndexOf(ResourceStrings.LookupString(7952))
                Dim EndPos As Integer = ExpandNode.Name.IndexOf(ResourceStrings.LookupString(7964))
                Dim TradeId As Integer = CInt(ExpandNode.Name.Substring(StartPos + 1, EndPos - 1))

                ' Characters 4 to 7 of the parent's Tag pick the source. One value reads the
                ' children from AppGlobals.FDB and any other value reads them from
                ' AppGlobals.SecondaryConnection.
                If String.Equals(Mid(ExpandNode.Parent.Tag.ToString, 4, 4), ResourceStrings.LookupString(132966)) Then
                    Dim Data As New DBDaten(AppGlobals.FDB)
                    Data.HoleDaten(ResourceStrings.LookupString(444243) & CStr(TradeId) & ResourceStrings.LookupString(134223), True, False)

                    For Each Row As DataRow In Data.Tabelle.Rows
                        NewNode = New TreeNode()
                        Dim Check As New DBDaten(AppGlobals.FDB)
                        ' One check query per row asks FDB whether this plan already has a record
                        ' for the row. Its row count decides the child's Tag and icon: zero rows
                        ' gives the unassigned tag, otherwise the leaf prefix plus the stored id.
                        Check.HoleDaten(ResourceStrings.LookupString(134589) & CStr(PlanNumber) & ResourceStrings.LookupString(163941) & Row(ResourceStrings.LookupString(59192)).ToString, True, False)

                        If Check.AnzahlZeilen = 0 Then
                            NewNode.Tag = ResourceStrings.LookupString(134643)
                            NewNode.ImageKey = ResourceStrings.LookupString(51177)
                            NewNode.SelectedImageKey = ResourceStrings.LookupString(134654)
                        Else
                            NewNode.Tag = ResourceStrings.LookupString(11629) & Check.Tabelle.Rows(0)(ResourceStrings.LookupString(37955)).ToString
                            NewNode.ImageKey = ResourceStrings.LookupString(51195)
                            NewNode.SelectedImageKey = ResourceStrings.LookupString(51195)
                        End If

                        ' Child names are a fixed prefix, the row id and the parent's full Name. A
                        ' leaf name therefore repeats the names of its ancestors, and the same row
                        ' id gives different names under different parents.
                        NewNode.Name = ResourceStrings.LookupString(7966) & Row(ResourceStrings.LookupString(59192)).ToString & ExpandNode.Name
                        NewNode.Text = Row(ResourceStrings.LookupString(58912)).ToString
                        ExpandNode.Nodes.Add(NewNode)
                    Next
                Else
                    Dim SourceData As New DBDaten(AppGlobals.SecondaryConnection)
                    SourceData.HoleDaten(ResourceStrings.LookupString(163873) & CStr(TradeId) & ResourceStrings.LookupString(163958), True, False)

                    For Each Row As DataRow In SourceData.Tabelle.Rows
                        Dim Check As New DBDaten(AppGlobals.FDB)
                        Check.HoleDaten(ResourceStrings.LookupString(134401) & CStr(PlanNumber) & ResourceStrings.LookupString(163941) & Row(ResourceStrings.LookupString(37965)).ToString & ResourceStrings.LookupString(134468), True, False)

                        Skip = False
                        ' Rows whose flag column is set are hidden unless this plan already has a
                        ' record for them. A DBNull flag counts as not set, so such rows are
                        ' always shown.
                        If Not Row(ResourceStrings.LookupString(436492)) Is DBNull.Value Then
                            If CBool(Row(ResourceStrings.LookupString(436492))) Then
                                If Check.AnzahlZeilen = 0 Then Skip = True
                            End If
                        End If

                        If Not Skip Then
                            NewNode = New TreeNode()
                            If Check.AnzahlZeilen = 0 Then
                                NewNode.Tag = ResourceStrings.LookupString(134643)
                                NewNode.ImageKey = ResourceStrings.LookupString(51177)
                                NewNode.SelectedImageKey = ResourceStrings.LookupString(51177)
                            Else
                                NewNode.Tag = ResourceStrings.LookupString(11629) & Check.Tabelle.Rows(0)(ResourceStrings.LookupString(37955)).ToString
                                NewNode.ImageKey = ResourceStrings.LookupString(51195)
                                NewNode.SelectedImageKey = ResourceStrings.LookupString(51195)
                            End If

                            NewNode.Name = ResourceStrings.LookupString(7966) & Row(ResourceStrings.LookupString(37965)).ToString & ExpandNode.Name
                            NewNode.Text = Row(ResourceStrings.LookupString(9488)).ToString
                            ExpandNode.Nodes.Add(NewNode)
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Bound to AfterCollapse: collapsing a node selects it and runs the same click handling as any
    ''' other activation.
    ''' </summary>
    Private Sub OnNodeSelected(sender As Object, e As TreeViewEventArgs) Handles PlanTree.AfterCollapse
        PlanTree.SelectedNode = e.Node
        KnotenClick(e.Node)
    End Sub

    Private Sub OnTradesTabShown(sender As Object, e As EventArgs) Handles SecondaryComboBox.Enter
        If AccessLevel > 1 Then
            LoadTrades()
        End If
    End Sub

    ''' <summary>
    ''' Fills the item combo on Enter for AccessLevel 2 and up. It first walks from the selected
    ''' node up to its root by tag prefix: zero levels for a root, one for the second level, up to
    ''' three for a leaf. An unknown prefix leaves RootNode Nothing and stops. Entries from the
    ''' secondary connection come first, then those from FDB. Each shows two columns joined by the
    ''' looked-up separator. OnClearItems empties the list on Leave, so entries do not pile up.
    ''' </summary>
    Private Sub OnRefreshItems(sender As Object, e As EventArgs) Handles PrimaryComboBox.Enter
        Try
            If AccessLevel < 2 Then Exit Sub

            Dim RootNode As TreeNode = Nothing

            If PlanTree.SelectedNode Is Nothing Then Exit Sub

            Dim CurrentNode As TreeNode = PlanTree.SelectedNode

            Select Case Mid(CurrentNode.Tag.ToString, 1, 3)
                Case ResourceStrings.LookupString(37564)
                    RootNode = CurrentNode
                Case ResourceStrings.LookupString(11633)
                    RootNode = CurrentNode.Parent
                Case ResourceStrings.LookupString(11623)
                    RootNode = CurrentNode.Parent.Parent
                Case ResourceStrings.LookupString(11629)
                    RootNode = CurrentNode.Parent.Parent.Parent
            End Select

            If RootNode Is Nothing Then Exit Sub

            Dim PlanNumber As Integer = Integer.Parse(Mid(RootNode.Tag.ToString, 4))
            Dim ProjectNumber As Integer = Integer.Parse(Mid(RootNode.Name, 2))
            ' The FDB connection's DataSource name is built into the SQL text run on the secondary
            ' connection, so that query can refer to data held in FDB.
            Dim Sql As String = ResourceStrings.LookupString(436595) & AppGlobals.FDB.Verbindung.DataSource & ResourceStrings.LookupString(437920) & CStr(PlanNumber) & ResourceStrings.LookupString(437892)

            Dim Data As New DBDaten(AppGlobals.SecondaryConnection)
            Data.HoleDaten(Sql, True, False)

            For Each Row As DataRow In Data.Tabelle.Rows
                PrimaryComboBox.Items.Add(New AppGlobals.ComboItem(Row(ResourceStrings.LookupString(40747)), Row(ResourceStrings.LookupString(9759)).ToString & ResourceStrings.LookupString(46737) & Row(ResourceStrings.LookupString(437971)).ToString))
            Next

            Dim OwnData As New DBDaten(AppGlobals.FDB)
            OwnData.HoleDaten(ResourceStrings.LookupString(46973) & CStr(PlanNumber) & ResourceStrings.LookupString(46208), True, False)

            For Each Row As DataRow In OwnData.Tabelle.Rows
                PrimaryComboBox.Items.Add(New AppGlobals.ComboItem(Row(ResourceStrings.LookupString(47103)), Row(ResourceStrings.LookupString(57376)).ToString & ResourceStrings.LookupString(46737) & Row(ResourceStrings.LookupString(58310)).ToString))
            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnClearTrades(sender As Object, e As EventArgs) Handles SecondaryComboBox.Leave
        SecondaryComboBox.Items.Clear()
    End Sub

    Private Sub OnClearItems(sender As Object, e As EventArgs) Handles PrimaryComboBox.Leave
        PrimaryComboBox.Items.Clear()
    End Sub

    ''' <summary>
    ''' Pressing Return in the trade combo adds the selected entry, the same as changing the
    ''' selection.
    ''' </summary>
    Private Sub OnKeyDownSubmit(sender As Object, e As KeyEventArgs) Handles SecondaryComboBox.KeyDown
        If AccessLevel < 2 Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Return
                AddSelectedItem()
        End Select
    End Sub

    Private Sub OnSubmitClicked(sender As Object, e As EventArgs) Handles SecondaryComboBox.SelectedIndexChanged
        If AccessLevel < 2 Then Exit Sub

        AddSelectedItem()
    End Sub

    ''' <summary>
    ''' Moves the chosen entry out of the combo and stores it as a new root record with linked rows.
    ''' It then adds a root node whose Tag has the root prefix plus the new record id, which
    ''' KnotenClick's first branch reads. If numbering or the insert returns 0 it stops with no node
    ''' added, though the entry has already left the combo until the next Enter refills it.
    ''' </summary>
    Private Sub AddSelectedItem()
        Try
            If AccessLevel < 2 Then Exit Sub

            If SecondaryComboBox.SelectedIndex = -1 Then Exit Sub

            Dim Item As AppGlobals.ComboItem = CType(SecondaryComboBox.Items(SecondaryComboBox.SelectedIndex), AppGlobals.ComboItem)

            Dim EntryNumber As Integer = CInt(Item.Value.ToString)
            Dim TradeName As String = Item.DisplayText

            ' Removing the selected item and setting SelectedIndex to -1 both raise
            ' SelectedIndexChanged. The handler is detached meanwhile so this method does not call
            ' itself again.
            RemoveHandler SecondaryComboBox.SelectedIndexChanged, AddressOf OnSubmitClicked
            SecondaryComboBox.Items.RemoveAt(SecondaryComboBox.SelectedIndex)
            SecondaryComboBox.SelectedIndex = -1
            AddHandler SecondaryComboBox.SelectedIndexChanged, AddressOf OnSubmitClicked

            EntryNumber = NextSequenceNumber()
            If EntryNumber = 0 Then Exit Sub
            Dim RecordId As Integer = InsertRecord(EntryNumber, TradeName, 0)
            If RecordId = 0 Then Exit Sub

            Dim NewNode As New TreeNode()
            NewNode.Name = ResourceStrings.LookupString(7962) & EntryNumber.ToString
            NewNode.Text = TradeName
            NewNode.ImageKey = ResourceStrings.LookupString(31110)
            NewNode.SelectedImageKey = ResourceStrings.LookupString(31163)
            NewNode.Tag = ResourceStrings.LookupString(37564) & CStr(RecordId)
            PlanTree.Nodes.Add(NewNode)

            ' The details are added only after the root node exists, and the new node is selected
            ' last.
            AddPlanDetails(EntryNumber, RecordId)

            PlanTree.SelectedNode = NewNode

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Returns the next entry number from the looked-up query, starting at 30000. A DBNull or any
    ''' value below 30000 becomes 29999 before the increment, so the first number is 30000; 30412
    ''' gives 30413. On an exception the function ends without Return and yields the Integer default
    ''' 0, which AddSelectedItem treats as failure.
    ''' </summary>
    Private Function NextSequenceNumber() As Integer
        Try
            Dim Number As Integer
            Dim Data As New DBDaten(AppGlobals.FDB)
            Dim Loaded As Boolean = Data.HoleDaten(ResourceStrings.LookupString(83042), False, False)

            If Data.Tabelle.Rows(0)(0) Is DBNull.Value Then
                Number = 0
            Else
                Number = CInt(Data.Tabelle.Rows(0)(0).ToString)
            End If

            If Number < 30000 Then Number = 29999

            Number = Number + 1

            Return Number

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    ''' <summary>
    ''' Appends one row for PlanId with the entry number, name and parent id. Its position is one
    ''' past the current maximum, with 0 used when the query returns no row or DBNull, so the first
    ''' entry gets 1. It returns the saved row's id, or 0 when AccessLevel is below 2 or a failure
    ''' happens before the id is read. Only top-level inserts, with ParentId 0, also create linked
    ''' records.
    ''' </summary>
    Private Function InsertRecord(EntryNumber As Integer, TradeName As String, ParentId As Integer) As Integer
        Dim NewId As Integer = 0

        Try
            If AccessLevel < 2 Then Exit Function

            Dim MaxPosition As Integer
            Dim Data As New DBDaten(AppGlobals.FDB)
            Data.HoleDaten(ResourceStrings.LookupString(89854) & CStr(PlanId), True, False)

            If Data.AnzahlZeilen = 0 Then
                MaxPosition = 0
            Else
                If Data.Tabelle.Rows(0)(0) Is DBNull.Value Then
                    MaxPosition = 0
                Else
                    MaxPosition = CInt(Data.Tabelle.Rows(0)(0).ToString)
                End If
            End If

            Dim NewRow As DataRow
            Dim Table As New DBDaten(AppGlobals.FDB)
            Table.HoleDaten(ResourceStrings.LookupString(184839), True, False)

            NewRow = Table.Tabelle.NewRow()
            NewRow(ResourceStrings.LookupString(35154)) = PlanId
            NewRow(ResourceStrings.LookupString(45162)) = EntryNumber
            NewRow(ResourceStrings.LookupString(9775)) = TradeName
            NewRow(ResourceStrings.LookupString(40857)) = MaxPosition + 1
            NewRow(ResourceStrings.LookupString(53149)) = ParentId
            Table.Tabelle.Rows.Add(NewRow)
            Table.Speichern("", Nothing)

            bGanzAnders = True

            ' The id is read back from the first row of the table after Speichern.
            NewId = CInt(Table.Tabelle.Rows(0)(ResourceStrings.LookupString(44659)).ToString)

            If ParentId = 0 Then InsertLinkedRecords(NewId, TradeName)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return NewId
    End Function

    ''' <summary>
    ''' Copies each matching row from the secondary connection into FDB under RecordId, with a fixed
    ''' looked-up value in the third column. Single quotes in TradeName are doubled so the name
    ''' stays one SQL string literal. All new rows are saved in one Speichern call after the loop.
    ''' </summary>
    Private Sub InsertLinkedRecords(RecordId As Integer, TradeName As String)
        Try
            If AccessLevel < 2 Then Exit Sub

            Dim Source As New DBDaten(AppGlobals.SecondaryConnection)
            Source.HoleDaten(ResourceStrings.LookupString(437980) & Replace(TradeName, "'", "''") & ResourceStrings.LookupString(22239), True, False)

            Dim Target As New DBDaten(AppGlobals.FDB)
            Target.HoleDaten(ResourceStrings.LookupString(90041), False, False)

            Dim NewRow As DataRow
            For Each Row As DataRow In Source.Tabelle.Rows
                NewRow = Target.Tabelle.NewRow()
                NewRow(ResourceStrings.LookupString(44659)) = RecordId
                NewRow(ResourceStrings.LookupString(40747)) = Row(ResourceStrings.LookupString(40747))
                NewRow(ResourceStrings.LookupString(46883)) = ResourceStrings.LookupString(77698)
                Target.Tabelle.Rows.Add(NewRow)

                bGanzAnders = True
            Next

            Target.Speichern("", Nothing)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Adds the chosen entries at AccessLevel 2 and up; lower levels ignore the click.
    ''' </summary>
    Private Sub OnCommitRequested(sender As Object, e As EventArgs) Handles AddEntriesButton.Click
        If AccessLevel < 2 Then Exit Sub

        AddSelectedEntries()
    End Sub

#End Region

End Class
