' Drives the detail side of the tree form: a click on a tree node is turned into enabled or
' disabled buttons, group-box captions, database lookups and a growing list of start/end date
' rows. The path runs MassnahmeClick → UpdateNodeDisplay → ApplyNodeSelection, which uses
' ParseNodeTag to read numbers out of the parent's Tag and then calls SetButtonState and
' UpdateGroupBox. Date rows live in the shared DateRows list and the RowCount counter, and
' CreateDateRow, ClearDateRows, OnDatePickerChanged and OnDateButtonClick must keep both in step.
' The _viewMode field gates editing throughout: below 2 most inputs are left disabled. Apart from
' SetButtonState and SetControlsEnabled, the methods catch exceptions and pass them to
' clsJvErr.jvErr instead of rethrowing.
Option Strict Off
Option Explicit On

Imports lorreVel

Partial Public Class TreeForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles a click on a record node. Its parent node is the one the rest of the display is
    ''' built from.
    ''' </summary>
    Public Sub MassnahmeClick(ByVal Massknoten As System.Windows.Forms.TreeNode, ByVal bVomStart As Boolean)
        Try
            ' The flag is passed to ProcessNodeAction and then on to UpdateNodeDisplay, where it
            ' becomes the bAufblickAuswahl argument of ApplyNodeSelection.
            Dim bKeineFrage As Boolean = False
            ' Mid is 1-based, so position 4 skips the three-character tag prefix. For a tag of
            ' three prefix characters followed by 42, PageNumber becomes 42.
            PageNumber = CInt(Mid(Massknoten.Tag.ToString, 4))
            ' Extra processing runs only when the check flag is set, the view allows editing
            ' (_viewMode 2 or more) and the call does not come from start-up.
            If prSiGeCheck And _viewMode > 1 And Not bVomStart Then
                ' A parent tag that carries this marker is the two-number form that ParseNodeTag
                ' splits. Only parents without it go through ProcessNodeAction.
                If Not Massknoten.Parent.Tag.ToString.Contains(ResourceStrings.LookupString(134058)) Then
                    ProcessNodeAction(Massknoten, bKeineFrage)
                    ' If the tree's selection ends up on the parent after ProcessNodeAction, the
                    ' method returns here and leaves the labels and details group as they were.
                    If ClassTree.SelectedNode.ToString.Equals(Massknoten.Parent.ToString) Then
                        Return
                    End If
                End If
            Else
                DeleteButton.Enabled = False
            End If

            ' The parent is remembered for TryRefreshSelected, which saves settings only while the
            ' selection is this node or one of its children.
            ActiveParentNode = Massknoten.Parent
            StatusLabel.BackColor = Color.Transparent
            PathLabel.BackColor = Color.Transparent
            NameLabel.BackColor = Color.Transparent
            ' The yellow tree label is what OnDateButtonClick checks to choose SaveRightPeriod
            ' over SaveSelectedPeriod.
            TreeLabel.BackColor = Color.Yellow
            DetailsGroup.Enabled = True
            DeleteButton.Enabled = False
            ' The third argument becomes bcheckMassn in ApplyNodeSelection. Passing False there
            ' makes it clear the hazard data with GefahrDaten(-1, False, -1) instead of loading
            ' it.
            If Massknoten.SelectedImageKey <> ResourceStrings.LookupString(51195) Then
                UpdateNodeDisplay(Massknoten, bKeineFrage, False)
            Else
                UpdateNodeDisplay(Massknoten, bKeineFrage, True)
            End If

            ' This comes after the display update so that the move-up button ends up disabled
            ' whatever UpdateNodeDisplay enabled, and it is given its caption and tooltip here.
            MoveUpButton.Enabled = False
            MoveUpButton.Text = ResourceStrings.LookupString(134133)
            HelpToolTip.SetToolTip(MoveUpButton, ResourceStrings.LookupString(131537))

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Works from the parent of the clicked node, then locks the content panel so the date rows
    ''' cannot be edited until something enables it again.
    ''' </summary>
    Private Sub UpdateNodeDisplay(ByVal Massknoten As System.Windows.Forms.TreeNode, ByVal bVomStart As Boolean, Optional ByVal bcheck As Boolean = True)
        Try
            Dim bGeaendert As Boolean = False
            Dim iTyp As Int32 = -1
            Dim bOberknoten As Boolean = True
            If Massknoten.Parent.Tag.ToString.Contains(ResourceStrings.LookupString(134058)) Then
                bOberknoten = False
            End If
            If _viewMode < 2 Then
                bOberknoten = False
            End If

            ApplyNodeSelection(bVomStart, Massknoten.Parent, bcheck)

            ContentPanel.Enabled = False

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Reads two numbers out of a node's Tag into the caller's variables. When the node is Nothing
    ''' or lacks the required marker, both outputs are set to 0, which ApplyNodeSelection reads as
    ''' "no record".
    ''' </summary>
    Private Sub ParseNodeTag(ByRef iGef As Integer, ByRef iMs As Integer, ByVal Gefknoten As System.Windows.Forms.TreeNode)
        Try

            If Gefknoten Is Nothing Then
                iGef = 0
                iMs = 0
                Exit Sub
            End If

            If Not Gefknoten.Tag.ToString.Contains(ResourceStrings.LookupString(11623)) Then
                iGef = 0
                iMs = 0
                Exit Sub
            End If

            ' Two-number form. For a tag made of three prefix characters, 7, the separator and 15,
            ' iMs becomes 15 (the text after the last separator) and iGef becomes 7 (the text from
            ' index 3 up to the first separator).
            If Gefknoten.Tag.ToString.Contains(ResourceStrings.LookupString(134058)) Then

                Dim ikey As Integer = Gefknoten.Tag.ToString.LastIndexOf(ResourceStrings.LookupString(29327))
                Dim sWert2 As String = Gefknoten.Tag.ToString.Substring(ikey + 1, Gefknoten.Tag.ToString.Length - ikey - 1)
                iMs = CInt(sWert2)
                ikey = Gefknoten.Tag.ToString.IndexOf(ResourceStrings.LookupString(29327))

                Dim sTag As String = Gefknoten.Tag.ToString.Substring(3, ikey - 3)
                iGef = CInt(sTag)

                Exit Sub

            End If

            ' Single-number form: everything after the three prefix characters is used for both
            ' outputs. A tag of prefix plus 12 gives iGef = iMs = 12.
            Dim sWert As String = Gefknoten.Tag.ToString.Substring(3, Gefknoten.Tag.ToString.Length - 3)
            iMs = CInt(sWert)
            iGef = CInt(sWert)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Configures the details area for a node, normally the parent of a clicked record. With a
    ''' record number it shows or loads that record's data; without one it loads tree items by a
    ''' type code read from the database.
    ''' </summary>
    Private Sub ApplyNodeSelection(ByVal bAufblickAuswahl As Boolean, ByVal Gefknoten As System.Windows.Forms.TreeNode, Optional ByVal bcheckMassn As Boolean = True)

        Dim igef As Integer
        Dim iMs As Integer
        Try
            ' The same marker decides the two-number tag form in ParseNodeTag, so bOberknoten is
            ' True exactly for nodes parsed that way.
            Dim bOberknoten As Boolean = Gefknoten.Tag.ToString.Contains(ResourceStrings.LookupString(134058))
            ParseNodeTag(igef, iMs, Gefknoten)
            ' This selected-image key is the one MarkNodeImages gives a node once AddRecordNode
            ' succeeds, so this branch handles nodes that already hold a record.
            If iMs > 0 And Gefknoten.SelectedImageKey = ResourceStrings.LookupString(31196) Then
                ' For these nodes GefahrDaten is never asked for the Aufblick selection, whatever
                ' the caller passed.
                If bOberknoten Then bAufblickAuswahl = False

                If bcheckMassn = False Then
                    GefahrDaten(-1, False, -1)
                    SetButtonState(False, False)
                    UpdateGroupBox(False)
                Else
                    GefahrDaten(iMs, bAufblickAuswahl, igef)
                End If

                If bOberknoten Then
                    If Gefknoten.Nodes.Count > 0 Then
                        Dim curr As System.Windows.Forms.TreeNode = Gefknoten.Nodes.Item(0)

                        ' A first child carrying this text is treated as a placeholder, so child
                        ' images are updated only when real children are present.
                        If curr.Text <> ResourceStrings.LookupString(132117) Then
                            UpdateChildImages(iMs, Gefknoten)
                        End If
                    End If

                    UpdateGroupBox(False)
                    SetButtonState(True, False)
                Else
                    ' For other nodes the confirm button's mode depends on whether the query keyed
                    ' by iMs returns any rows. Rows mean an existing entry (SetButtonState True,
                    ' True), none means no entry (False, False).
                    Dim dbma As New lorreVel.DBDaten(AppGlobals.FDB)

                    dbma.HoleDaten(ResourceStrings.LookupString(134137) & iMs, True, False)
                    If dbma.Tabelle.Rows.Count > 0 Then
                        SetButtonState(True, True)
                    Else
                        SetButtonState(False, False)
                    End If
                End If
            Else
                GefahrDaten(-1, False, -1)
                SetButtonState(False, False)
                ' This second call decides the final button state. It enables confirm in its "add"
                ' form only when the node carries the marker.
                SetButtonState(bOberknoten, False)

                ' The branch is chosen by the node's full path. Here the six characters after the
                ' first character of the node Name form the query key against AppGlobals.FDB.
                If Gefknoten.FullPath.ToString.Contains(ResourceStrings.LookupString(134080)) Then
                    Dim cl3 As New lorreVel.DBDaten(AppGlobals.FDB)
                    cl3.HoleDaten(ResourceStrings.LookupString(134092) & Gefknoten.Name.Substring(1, 6), True, False)
                    If cl3.Tabelle.Rows.Count > 0 Then
                        Dim iart As Int32 = CInt(cl3.Tabelle.Rows(0).Item(ResourceStrings.LookupString(95363)))
                        LoadTreeItems(iart, False, igef)
                    End If
                Else

                    Dim clCoroG As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
                    ' Otherwise the key runs from index 1 up to just before the last separator in
                    ' the Name, and it is queried on the secondary connection. With the separator
                    ' at index 5, characters 1 to 4 are used.
                    clCoroG.HoleDaten(ResourceStrings.LookupString(133892) & Gefknoten.Name.Substring(1, Gefknoten.Name.LastIndexOf(ResourceStrings.LookupString(7964)) - 1), True, False)

                    If clCoroG.Tabelle.Rows.Count > 0 Then
                        Dim iart As Int32 = CInt(clCoroG.Tabelle.Rows(0).Item(ResourceStrings.LookupString(227)))
                        LoadTreeItems(iart, False, igef)
                    End If

                End If

                ' After the items are loaded, the checked state is synced for the group number
                ' taken from the tag (0 when no tag could be parsed).
                Call SyncCheckedItems(igef)
            End If

            ' Read-only views (_viewMode below 2) always end with the group box inputs disabled.
            If _viewMode >= 2 Then
            Else
                UpdateGroupBox(False)
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Sets the confirm/cancel buttons, captions and the hint/value labels. bAufblick enables
    ''' confirming, and bVorhanden chooses between the "existing entry" layout (value and sort
    ''' visible) and the "new entry" layout (hint and cancel visible).
    ''' </summary>
    Private Sub SetButtonState(ByVal bAufblick As Boolean, ByVal bVorhanden As Boolean)
        ' Cancel is hidden first and shown again only in the new-entry layout.
        CancelButton2.Visible = False

        If bAufblick Then
            ConfirmButton2.Enabled = True
            DetailsGroup.Text = ResourceStrings.LookupString(133974)
            If bVorhanden Then
                ConfirmButton2.Text = ResourceStrings.LookupString(131085)
                HelpToolTip.SetToolTip(ConfirmButton2, ResourceStrings.LookupString(60534))
                ResultGroupBox.Text = ResourceStrings.LookupString(133302)
                HintLabel2.Visible = False
                ValueLabel.Visible = True
                SortComboBox.Visible = True
            Else
                ConfirmButton2.Text = ResourceStrings.LookupString(133250)
                HelpToolTip.SetToolTip(ConfirmButton2, ResourceStrings.LookupString(133363))
                CancelButton2.Visible = True
                CancelButton2.Enabled = True
                HelpToolTip.SetToolTip(CancelButton2, ResourceStrings.LookupString(133182))
                ResultGroupBox.Text = ResourceStrings.LookupString(133236)
                HintLabel2.Visible = True
                ValueLabel.Visible = False
                SortComboBox.Visible = False
            End If
        Else
            DetailsGroup.Text = ResourceStrings.LookupString(133199)
            ConfirmButton2.Text = ResourceStrings.LookupString(133545)
            ConfirmButton2.Enabled = False
            ' bAufblick is False here, so the hint is hidden and the value label and sort combo
            ' are shown.
            HintLabel2.Visible = bAufblick
            ValueLabel.Visible = Not bAufblick
            SortComboBox.Visible = Not bAufblick
        End If
    End Sub

    ''' <summary>
    ''' Returns the number in the node Name between the first occurrence of one separator and the
    ''' first occurrence of the other. With the separators at index 0 and 4, the three characters at
    ''' 1 to 3 are parsed.
    ''' </summary>
    Private Function ParseNodeIndex(ByVal Knoten As System.Windows.Forms.TreeNode) As Integer
        Try
            ' Set first so that -1 is returned when a separator is missing or the text is not
            ' numeric and the parse throws.
            ParseNodeIndex = -1
            CurrentTitle = Knoten.Text
            ' Records the node's title and enables editing controls as a side effect of parsing.
            SetControlsEnabled(True)
            DeleteButton.Enabled = False

            Dim iLen As Integer
            Dim iStart As Integer = Knoten.Name.IndexOf(ResourceStrings.LookupString(7952))
            Dim iEnde As Integer = Knoten.Name.IndexOf(ResourceStrings.LookupString(7964))
            iLen = iEnde - iStart - 1

            ParseNodeIndex = CInt(Knoten.Name.Substring(iStart + 1, iLen))

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Creates a record for the node through AddRecordNode and, on success, switches the image keys
    ''' of the node, its parent and its grandparent. The node therefore needs two ancestors.
    ''' </summary>
    Private Function MarkNodeImages(ByVal curr As System.Windows.Forms.TreeNode, ByVal inr As Int32) As Boolean
        Try

            If AddRecordNode(curr, inr) Then
                MarkNodeImages = True
                curr.ImageKey = ResourceStrings.LookupString(31036)
                ' ApplyNodeSelection later recognises record-holding nodes by this selected-image
                ' key.
                curr.SelectedImageKey = ResourceStrings.LookupString(31196)
                curr.Parent.ImageKey = ResourceStrings.LookupString(30797)
                curr.Parent.SelectedImageKey = ResourceStrings.LookupString(138560)
                curr.Parent.Parent.ImageKey = ResourceStrings.LookupString(31113)
                curr.Parent.Parent.SelectedImageKey = ResourceStrings.LookupString(31147)
            Else
                Return False
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    ''' <summary>
    ''' Saves settings for ActiveParentNode when the tree selection is that node or a child of it
    ''' with the given tag prefix. Every path returns False, so callers learn nothing from the
    ''' result.
    ''' </summary>
    Private Function TryRefreshSelected() As Boolean
        Try

            If ActiveParentNode Is Nothing Then
                Return False
            End If
            Dim bGefunden As Boolean
            bGefunden = False
            If Not (ClassTree.SelectedNode Is Nothing) Then
                If ClassTree.SelectedNode Is ActiveParentNode Then
                    bGefunden = True
                End If
                If ClassTree.SelectedNode.Tag.ToString.StartsWith(ResourceStrings.LookupString(11629)) Then
                    If ClassTree.SelectedNode.Parent Is ActiveParentNode Then
                        bGefunden = True
                    End If
                End If
            End If

            If bGefunden Then
                ' As in MassnahmeClick, the number after the three-character tag prefix identifies
                ' the settings to save.
                SaveSgpSettings(CInt(Mid(ActiveParentNode.Tag.ToString, 4)))
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Acts only in editable views. Enabling opens every date row and the content panel, while
    ''' disabling touches only the two buttons and leaves the date pickers as they were.
    ''' </summary>
    Private Sub SetControlsEnabled(ByVal bAuswahlAn As Boolean)
        If _viewMode >= 2 Then
        Else
            Exit Sub
        End If

        If bAuswahlAn Then
            DeleteButton2.Enabled = True
            MoveUpButton.Enabled = True
            For Each item As DateRow In DateRows
                item.StartPicker.Enabled = True
                item.EndPicker.Enabled = True
            Next

            ContentPanel.Enabled = True

        Else

            DeleteButton2.Enabled = False
            MoveUpButton.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' Sets captions and enabled state of the input area from the three-character prefix of the
    ''' selected node's Tag and the requested bEnable. A tag shorter than three characters makes
    ''' Substring throw, and the error is reported.
    ''' </summary>
    Private Sub UpdateGroupBox(ByVal bEnable As Boolean)
        Try

            DescriptionLabel.Visible = False
            ResultGroupBox.Text = ResourceStrings.LookupString(131833)
            Dim sTag As String = ""

            If Not ClassTree.SelectedNode Is Nothing Then
                sTag = ClassTree.SelectedNode.Tag.ToString.Substring(0, 3)
            End If

            ' A node with this image key and no data gets a message, and the request to enable is
            ' downgraded to False.
            If sTag = ResourceStrings.LookupString(11623) And bEnable Then
                If ClassTree.SelectedNode.ImageKey = ResourceStrings.LookupString(51195) Then
                    If Not NodeHasData(ClassTree.SelectedNode) Then
                        MsgBox(ResourceStrings.LookupString(133509), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                        bEnable = False
                    End If
                End If
            End If

            If sTag = ResourceStrings.LookupString(11623) Or sTag = ResourceStrings.LookupString(11629) Then
                DescriptionLabel.Visible = True
                DescriptionLabel.Text = ResourceStrings.LookupString(133379)
                ListGroup.Text = ResourceStrings.LookupString(134831)
                ' Nodes with this prefix always end up read-only, whatever the caller asked.
                If sTag = ResourceStrings.LookupString(11629) Then
                    bEnable = False
                Else
                    ListGroup.Enabled = True
                    If bEnable Then
                        ListGroup.Enabled = True
                    Else
                        ListGroup.Enabled = False
                    End If
                End If
            End If

            If sTag = ResourceStrings.LookupString(37564) Then
                DescriptionLabel.Visible = True
                ListGroup.Enabled = True
                ListGroup.Text = ResourceStrings.LookupString(131341)
                DescriptionLabel.Text = ResourceStrings.LookupString(134901)
            End If

            ' Pickers are only switched on here. Passing False does not disable date rows that are
            ' already enabled.
            If bEnable Then
                For Each item As DateRow In DateRows
                    item.StartPicker.Enabled = True
                    item.EndPicker.Enabled = True
                Next
            End If

            ResultGroupBox.Enabled = bEnable
            SortComboBox.Enabled = bEnable
            CategoryComboBox.Enabled = bEnable
            DateSelector.Enabled = bEnable
            SearchTextBox.Enabled = bEnable
            NotesTextBox.Enabled = bEnable
            RemarksTextBox.Enabled = bEnable
            ExtraCheckedList.Enabled = bEnable
            ItemsCheckedList.Enabled = bEnable

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the date list from scratch, leaving exactly one new row. SuppressUpdates is set
    ''' while the controls are removed.
    ''' </summary>
    Private Sub ClearDateRows()
        Try

            SuppressUpdates = True
            ContentPanel.Enabled = True
            ' Walks from the last row down to the first, using RowCount as the size, so RowCount
            ' must match DateRows.Count.
            For idtp As Integer = RowCount To 1 Step -1
                ContentPanel.Controls.Remove(DateRows(idtp - 1).StartPicker)
                ContentPanel.Controls.Remove(DateRows(idtp - 1).EndPicker)
                ContentPanel.Controls.Remove(DateRows(idtp - 1).ActionButton)
            Next
            DateRows.Clear()
            RowCount = 0

            ' A single empty row always remains for the user to start from.
            CreateDateRow()
            SuppressUpdates = False
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Appends one date row to ContentPanel: a square action button plus start and end pickers,
    ''' positioned below the previous row and stored in DateRows.
    ''' </summary>
    Private Sub CreateDateRow()

        Try

            Dim dtpMassnArready As New DateTimePicker
            Dim dtpArrend As New DateTimePicker
            Dim btnBest As New Button
            Dim iTop As Int32 = 10
            ' Button size grows with the UI scale while keeping a 10-pixel base. At scale 1 this
            ' gives 22 - 10 + 10 = 22, and at 1.5 it gives 33 - 15 + 10 = 28.
            Dim itopcomb As Integer = CInt(22 * DatabaseUpdater.UiScale) - CInt(iTop * DatabaseUpdater.UiScale) + iTop

            Dim dpiH As Int32 = 22

            ' Incremented before use, so row numbers are 1-based and DateRows(RowCount - 2) is the
            ' previous row.
            RowCount = RowCount + 1

            btnBest.Image = My.Resources.vty.GetThumbnailImage(itopcomb, itopcomb, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            ' The button's name is the row number. OnDateButtonClick parses it back to find its
            ' row.
            btnBest.Name = RowCount.ToString
            btnBest.Left = CInt(3 * DatabaseUpdater.UiScale)
            btnBest.Height = itopcomb
            btnBest.Width = itopcomb
            ' The button stays disabled until OnDatePickerChanged enables it after the row's first
            ' edit.
            btnBest.Enabled = False
            AddHandler btnBest.Click, AddressOf OnDateButtonClick
            ContentPanel.Controls.Add(btnBest)

            ' Datumsfeld 1
            dtpMassnArready.Left = CInt(28 * DatabaseUpdater.UiScale)
            dtpMassnArready.Height = dpiH
            dtpMassnArready.Width = CInt(100 * DatabaseUpdater.UiScale)

            dtpMassnArready.Name = ResourceStrings.LookupString(47873) & RowCount.ToString
            ' A later row starts on the day after the previous row's end and sits one button
            ' height lower. With the previous end on the 14th, the new row opens on the 15th.
            If RowCount > 1 Then
                Dim avor As Date = DateRows(RowCount - 2).EndPicker.Value
                avor = avor.AddDays(1)
                dtpMassnArready.Value = avor
                btnBest.Top = DateRows(RowCount - 2).StartPicker.Top + itopcomb
                dtpMassnArready.Top = DateRows(RowCount - 2).StartPicker.Top + itopcomb + 1

            Else
                btnBest.Top = 3
                dtpMassnArready.Top = 3
                dtpMassnArready.Value = Now

            End If
            ' New rows use the Custom format. OnDatePickerChanged switches a row to Short on its
            ' first edit, and OnDateButtonClick ignores rows still in Custom.
            dtpMassnArready.Format = DateTimePickerFormat.Custom
            dtpMassnArready.CustomFormat = ResourceStrings.LookupString(29325)
            ' In read-only views the start picker gets no handlers. The end picker is disabled too
            ' but still receives the handlers wired below.
            If _viewMode < 2 Then
                dtpMassnArready.Enabled = False
                dtpArrend.Enabled = False
            Else
                AddHandler dtpMassnArready.CloseUp, AddressOf OnPeriodChanged
                AddHandler dtpMassnArready.DropDown, AddressOf OnDatePickerLeave
                AddHandler dtpMassnArready.Leave, AddressOf OnDatePickerChanged
                AddHandler dtpMassnArready.KeyPress, AddressOf OnDatePickerKeyPress
            End If

            ContentPanel.Controls.Add(dtpMassnArready)

            ' Datumsfeld 2
            dtpArrend.Left = CInt(130 * DatabaseUpdater.UiScale)
            dtpArrend.Height = dpiH
            dtpArrend.Width = CInt(100 * DatabaseUpdater.UiScale)
            ' OnDatePickerChanged reads the row number as everything after the first character of
            ' this name.
            dtpArrend.Name = ResourceStrings.LookupString(44736) & RowCount.ToString
            If RowCount > 1 Then
                Dim avor As Date = DateRows(RowCount - 2).EndPicker.Value
                avor = avor.AddDays(1)
                dtpArrend.Value = avor
                dtpArrend.Top = dtpMassnArready.Top
            Else

                dtpArrend.Top = 3
            End If
            dtpArrend.Format = DateTimePickerFormat.Custom
            dtpArrend.CustomFormat = ResourceStrings.LookupString(29325)

            AddHandler dtpArrend.CloseUp, AddressOf OnPeriodChanged
            AddHandler dtpArrend.DropDown, AddressOf OnDatePickerLeave
            AddHandler dtpArrend.Leave, AddressOf OnDatePickerChanged
            AddHandler dtpArrend.KeyPress, AddressOf OnDatePickerKeyPress

            ContentPanel.Controls.Add(dtpArrend)

            Dim wD As New DateRow
            wD.StartPicker = dtpMassnArready
            wD.EndPicker = dtpArrend
            ' Every row gets Index 0. Row identity comes from the control names instead.
            wD.Index = 0
            wD.ActionButton = btnBest

            DateRows.Add(wD)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Runs when a date row's button is clicked. After an optional confirmation dialog it resets
    ''' the row's pickers to Custom and saves that row's period.
    ''' </summary>
    Private Sub OnDateButtonClick(sender As Object, e As EventArgs)
        Dim frmbtn As frmSigeEdiLoeFrage = Nothing
        Try
            If _viewMode < 2 Then
                Exit Sub
            End If

            Dim strText As String = CType(sender, Button).Name
            Dim iBlick As Integer = Int32.Parse(strText)
            Dim gltig As Boolean = False
            frmbtn = New frmSigeEdiLoeFrage
            ' A row whose pickers are still (or again) in Custom has not been edited, so the click
            ' is ignored.
            If (DateRows(iBlick - 1).StartPicker.Format = DateTimePickerFormat.Custom Or DateRows(iBlick - 1).EndPicker.Format = DateTimePickerFormat.Custom) Then
                Exit Sub
            End If

            frmbtn.Height = CInt(165 * DatabaseUpdater.UiScale)
            frmbtn.Text = ResourceStrings.LookupString(15481)

            frmbtn.lblFrageLoeschenEigenHinweisLang.Text = ResourceStrings.LookupString(134705)

            ' The yellow label marks the record-node mode set by MassnahmeClick, which saves
            ' through SaveRightPeriod. Otherwise a non-zero SequenceMode is required and the row
            ' is saved through SaveSelectedPeriod.
            If NameLabel.BackColor = Color.Yellow Or TreeLabel.BackColor = Color.Yellow Then

                If AppGlobals.TableNames.EnableAuditLog Then
                    frmbtn._type = 2
                    frmbtn.lblBedUnterweis.Text = ResourceStrings.LookupString(134660)
                    ' The dialog is shown only when the matching global flag is on. When the flag
                    ' is off the action goes ahead without asking.
                    If frmbtn.ShowDialog = DialogResult.Yes Then
                        gltig = True
                    End If
                Else
                    gltig = True
                End If
            Else
                If SequenceMode <> 0 Then
                    If AppGlobals.TableNames.ShowTooltips Then
                        frmbtn._type = 1
                        frmbtn.lblBedUnterweis.Text = ResourceStrings.LookupString(134757)
                        If frmbtn.ShowDialog = DialogResult.Yes Then
                            gltig = True
                        End If
                    Else
                        gltig = True
                    End If
                End If
            End If

            If gltig = True Then

                ' Switching back to Custom returns the row to the unedited state the button and
                ' the change handler test for.
                DateRows(iBlick - 1).StartPicker.Format = DateTimePickerFormat.Custom
                DateRows(iBlick - 1).EndPicker.Format = DateTimePickerFormat.Custom

                If NameLabel.BackColor = Color.Yellow Or TreeLabel.BackColor = Color.Yellow Then
                    SaveRightPeriod(iBlick)
                Else
                    If SequenceMode <> 0 Then
                        SaveSelectedPeriod(iBlick)
                    End If
                End If
            End If

            ' Reached after any dialog answer, but not on the early exits above.
            DirectCast(Me.MdiParent, frmSgpClsStart).bGanzanders = True

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            ' The dialog is disposed in Finally, so the early Exit Sub paths release it as well.
            If frmbtn IsNot Nothing Then
                frmbtn.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Handles a change to a start or end picker: it keeps start not later than end, saves the
    ''' row's period, and on the first edit of a row converts it to Short format and appends a fresh
    ''' row. bBlick chooses whether the CloseUp or the Leave handlers are swapped.
    ''' </summary>
    Private Sub OnDatePickerChanged(ByVal sender As System.Object, ByVal bBlick As Boolean)
        Try
            ' The form is marked dirty even when a gate below exits early.
            _isDirty = True
            Dim style As String = CType(sender, DateTimePicker).Name

            If _viewMode < 2 Then
                Exit Sub
            End If

            If Me.ClassTree.SelectedNode Is Nothing Then
                MsgBox(ResourceStrings.LookupString(134748), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            If IsReadOnly Then
                Return
            End If

            Dim dtp As DateTimePicker = CType(sender, DateTimePicker)
            Dim bEvent As Boolean

            For i As Integer = 0 To DateRows.Count - 1
                If DateRows(i).StartPicker Is sender Then
                    bEvent = True
                End If
                If DateRows(i).EndPicker Is sender Then
                    bEvent = True
                End If
            Next

            ' Reads the 1-based row number from the picker name after its one-character prefix.
            Dim iBlick As Integer = Int32.Parse(style.Substring(1))
            Dim bVon As Boolean

            ' The partner picker's matching handler is detached here and reattached in the Finally
            ' below, so the partner goes without it only while this change is clamped and saved.
            If style.StartsWith(ResourceStrings.LookupString(47873)) Then
                bVon = True
                If bBlick Then
                    RemoveHandler DateRows(iBlick - 1).EndPicker.CloseUp, AddressOf OnPeriodChanged
                Else
                    RemoveHandler DateRows(iBlick - 1).EndPicker.Leave, AddressOf OnDatePickerChanged
                End If

            Else
                bVon = False
                If bBlick Then
                    RemoveHandler DateRows(iBlick - 1).StartPicker.CloseUp, AddressOf OnPeriodChanged
                Else
                    RemoveHandler DateRows(iBlick - 1).StartPicker.Leave, AddressOf OnDatePickerChanged
                End If

            End If

            Dim dtpAlt1 As DateTimePicker = DateRows(iBlick - 1).StartPicker
            Dim dtpAlt2 As DateTimePicker = DateRows(iBlick - 1).EndPicker

            ' Both pickers still in Custom means this is the row's first edit.
            If dtpAlt1.Format = DateTimePickerFormat.Custom And dtpAlt2.Format = DateTimePickerFormat.Custom Then
                DateRows(iBlick - 1).StartPicker.Format = DateTimePickerFormat.Short

                DateRows(iBlick - 1).StartPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                DateRows(iBlick - 1).EndPicker.Format = DateTimePickerFormat.Short

                DateRows(iBlick - 1).EndPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern()

                If bVon Then
                    ' Copying end from start and then start from end leaves both pickers on the
                    ' value the user picked in the start picker.
                    DateRows(iBlick - 1).EndPicker.Value = DateRows(iBlick - 1).StartPicker.Value
                    DateRows(iBlick - 1).StartPicker.Value = DateRows(iBlick - 1).EndPicker.Value
                    If bBlick Then
                        ' Removing before adding keeps exactly one subscription of the handler on
                        ' this picker.
                        RemoveHandler DateRows(iBlick - 1).StartPicker.CloseUp, AddressOf OnPeriodChanged
                        AddHandler DateRows(iBlick - 1).StartPicker.CloseUp, AddressOf OnPeriodChanged
                    Else
                        RemoveHandler DateRows(iBlick - 1).StartPicker.Leave, AddressOf OnDatePickerChanged
                        AddHandler DateRows(iBlick - 1).StartPicker.Leave, AddressOf OnDatePickerChanged
                    End If

                End If
                If _viewMode = 2 Then
                    DateRows(iBlick - 1).ActionButton.Enabled = True

                End If
                ' The first edit of a row always appends a new empty row below it, so the list
                ' keeps growing as rows are used.
                CreateDateRow()

            End If

            ' Clamps the other picker. Picking a start of the 10th against an end of the 5th moves
            ' the end to the 10th, and picking an end before the start pulls the start back to it.
            If bVon Then
                If DateTime.Compare(dtpAlt1.Value, dtpAlt2.Value) > 0 Then

                    dtpAlt2.Value = dtpAlt1.Value

                End If
            Else

                If DateTime.Compare(dtpAlt2.Value, dtpAlt1.Value) < 0 Then

                    dtpAlt1.Value = dtpAlt2.Value
                End If

            End If

            Try
            ' The save routine depends on the selected node's tag prefix and on which picker
            ' changed: a start change saves the start, an end change saves the full period.
            If ClassTree.SelectedNode.Tag.ToString.Substring(0, 3) = ResourceStrings.LookupString(37564) Then
                If bVon Then
                    SaveSelectedPeriod(iBlick)
                Else
                    SaveSelectedFullPeriod(iBlick)
                End If

            Else

                If bVon Then
                    SaveRightPeriod(iBlick)
                Else
                    SaveFullPeriod(iBlick)
                End If
            End If
            Finally

            If bVon Then
                If bBlick Then
                    AddHandler DateRows(iBlick - 1).EndPicker.CloseUp, AddressOf OnPeriodChanged
                Else
                    AddHandler DateRows(iBlick - 1).EndPicker.Leave, AddressOf OnDatePickerChanged
                End If

            Else
                If bBlick Then
                    AddHandler DateRows(iBlick - 1).StartPicker.CloseUp, AddressOf OnPeriodChanged
                Else
                    AddHandler DateRows(iBlick - 1).StartPicker.Leave, AddressOf OnDatePickerChanged
                End If

            End If
            End Try

            ' When the edited row is the one just above the last row, the last row's pickers both
            ' move to the day after the edited end. With three rows and row 2 ending on the 14th,
            ' row 3 is set to the 15th.
            If iBlick = DateRows.Count - 1 Then
                DateRows(DateRows.Count - 1).StartPicker.Value = DateRows(DateRows.Count - 2).EndPicker.Value.AddDays(1)
                DateRows(DateRows.Count - 1).EndPicker.Value = DateRows(DateRows.Count - 2).EndPicker.Value.AddDays(1)
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Class
