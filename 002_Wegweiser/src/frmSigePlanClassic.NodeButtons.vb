' Handles the buttons, tree and checked lists of the plan form. It adds nodes to PlanTree from
' MainTextBox, from a fixed resource caption or from a selection dialog, renames and deletes them,
' stores check changes as database rows tied to the selected node, and opens rule sets from the
' lists. Each add path gets a number from NextSequenceNumber, writes a record through
' InsertRecord, builds a TreeNode whose Name and Tag are resource prefixes plus numbers, then
' selects the node and calls KnotenClick. Tags are later read by their first three characters to
' tell a node's kind, and by the rest to get its number. Most writing handlers return at once when
' AccessLevel is below 2.
Partial Public Class frmSigePlanClassic
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns a check change in PlanFeatureChecks into an insert or delete of a row linking the
    ''' selected tree node's number to the item's Value. When access is too low or _isDirty is set,
    ''' the new state is forced back to the current one, so the box refuses the click. While
    ''' _checkBoxesLoaded is False the change passes with no database work, which lets the list be
    ''' filled from code.
    ''' </summary>
    Private Sub OnItemCheckChanged(e As Object, g As System.Windows.Forms.ItemCheckEventArgs) Handles PlanFeatureChecks.ItemCheck
        Try

            If AccessLevel < 2 Then g.NewValue = g.CurrentValue : Exit Sub

            If _checkBoxesLoaded = False Then
                Exit Sub
            End If

            'füge check items in spezifischer Maßnahme hinzu oder entferne sie:
            If _isDirty = True Then g.NewValue = g.CurrentValue : Exit Sub

            ' The item comes from SelectedIndex, not g.Index, so the row written is for the
            ' currently selected entry. An index outside the list ends the handler and keeps the
            ' new state.
            Dim at = PlanFeatureChecks.SelectedIndex
            If at < 0 Or at >= PlanFeatureChecks.Items.Count Then Exit Sub

            Dim Haekchen As Boolean
            If g.NewValue = CheckState.Checked Then Haekchen = True Else Haekchen = False
            Dim i1 As AppGlobals.ComboItem

            i1 = CType(PlanFeatureChecks.Items(at), AppGlobals.ComboItem)

            ' The node number is everything from the fourth character of the Tag, after the
            ' three-character kind prefix, so a prefix followed by "42" gives j = 42. CInt fails
            ' on a non-numeric rest, and the Catch reports it.
            Dim j As Integer = CInt(Mid(PlanTree.SelectedNode.Tag.ToString, 4))
            Dim i As Integer = CInt(i1.Value.ToString)
            Dim sql As String
            Dim adb As lorreVel.DBDaten
            adb = New lorreVel.DBDaten(AppGlobals.FDB)

            'wenn Haken hinzugefügt wird:
            If Haekchen = True Then
                ' Loads the target table with a query from resources, appends a row holding the
                ' node number and the item Value in the two named columns, and saves it.
                sql = ResourceStrings.LookupString(189987)
                adb.HoleDaten(sql, True, False)  'Daten holen
                'Neue Zeile für Tabelle hinzufügen
                Dim dataZeile As System.Data.DataRow
                dataZeile = adb.Tabelle.NewRow
                dataZeile.Item(ResourceStrings.LookupString(37955)) = j
                dataZeile.Item(ResourceStrings.LookupString(40357)) = i
                adb.Tabelle.Rows.Add(dataZeile)
                adb.Speichern("", Nothing)

            Else
                'wenn Häkchen entfernt wird

                If i1.DisplayText.ToUpper.Contains(ResourceStrings.LookupString(189055)) Then
                    ' For items whose upper-cased text contains the resource marker, the user must
                    ' confirm. Cancel puts the check back and nothing is deleted.
                    If MsgBox(ResourceStrings.LookupString(189964), MsgBoxStyle.OkCancel, ResourceStrings.LookupString(29299)) = MsgBoxResult.Cancel Then g.NewValue = CheckState.Checked : Exit Sub
                End If

                'dann löschen:
                adb.HoleDaten(ResourceStrings.LookupString(190388) & j.ToString & ResourceStrings.LookupString(190367) & i.ToString, True, False)
                ' Deletes only the first row matching the node and item numbers. If no row
                ' matches, Rows(0) throws and the error handler reports it.
                adb.Tabelle.Rows(0).Delete()
                adb.Speichern("", Nothing)


            End If

        Catch ex As Exception
            ' The error is reported with a resource title, and the check keeps the state the user
            ' gave it.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Adds a top-level node captioned with the text in MainTextBox. An empty box shows a message
    ''' and adds nothing. The number from NextSequenceNumber goes into the node Name, while the Tag
    ''' carries the value InsertRecord returns.
    ''' </summary>
    Private Sub AddNodeClick(e As Object, g As System.EventArgs) Handles AddNodeButton.Click
        Try
            If AccessLevel < 2 Then Exit Sub

            'neuen knoten hinzufügen
            If String.Equals(MainTextBox.Text, "") = True Then
                MsgBox(ResourceStrings.LookupString(194571), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            Dim toll As String = ""
            Dim ToNewNodeID As Integer
            ToNewNodeID = NextSequenceNumber()
            toll = MainTextBox.Text
            Dim questionTagID = InsertRecord(ToNewNodeID, toll, 0)
            ' ShowPlanConflict receives the caption and the new number after the record is written
            ' and before the node appears in the tree.
            Call ShowPlanConflict(toll, ToNewNodeID)
            Dim neuKnoten As New TreeNode
            neuKnoten.Name = ResourceStrings.LookupString(7962) & CStr(ToNewNodeID)
            neuKnoten.Text = toll
            neuKnoten.ImageKey = ResourceStrings.LookupString(31110)
            neuKnoten.SelectedImageKey = ResourceStrings.LookupString(31163)
            neuKnoten.Tag = ResourceStrings.LookupString(37564) & CStr(questionTagID)
            PlanTree.Nodes.Add(neuKnoten)
            ' Selecting the new node and calling KnotenClick puts the form in the same state as a
            ' user click on it.
            PlanTree.SelectedNode = neuKnoten
            Call KnotenClick(neuKnoten)

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' After adding, SixthButton is enabled only when the tree has at least one root node.
    ''' </summary>
    Private Sub UpdateNodeButtons(e As Object, g As System.EventArgs) Handles NewNodeButton.Click
        If AccessLevel < 2 Then Exit Sub

        AddNodeFromSelection()
        If PlanTree.Nodes.Count > 0 Then
            SixthButton.Enabled = True
        Else : SixthButton.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Chooses the add path. With SecondaryRadioButton checked, one node with a fixed caption is
    ''' added; otherwise the nodes come from the selection dialog.
    ''' </summary>
    Private Sub AddNodeFromSelection()
        'ZEICHNET DEN KNOTEN AUF
        If AccessLevel < 2 Then Exit Sub

        If SecondaryRadioButton.Checked = True Then
            AddDefaultNode()
        Else
            AddNodesFromDialog()
        End If
    End Sub


    ''' <summary>
    ''' Follows the same sequence as AddNodeClick, but the caption is a fixed resource string rather
    ''' than the text box content, so there is no empty-text check.
    ''' </summary>
    Private Sub AddDefaultNode()
        'sigeplanklassisch auf den Baum aufzeichnen
        Try
            'auf den Baum aufzeichnen
            Dim neuKnoten As New TreeNode
            ' The TreeNode is created before the access check, and returning here simply discards
            ' it.
            If AccessLevel < 2 Then Exit Sub

            Dim ToNewNodeID As Integer
            ToNewNodeID = NextSequenceNumber()
            Dim toll = ResourceStrings.LookupString(132408)
            Dim questionTagID = InsertRecord(ToNewNodeID, toll, 0)
            Call ShowPlanConflict(toll, ToNewNodeID)

            neuKnoten.Name = ResourceStrings.LookupString(7962) & CStr(ToNewNodeID)
            neuKnoten.Text = toll
            neuKnoten.ImageKey = ResourceStrings.LookupString(31110)
            neuKnoten.SelectedImageKey = ResourceStrings.LookupString(31163)
            neuKnoten.Tag = ResourceStrings.LookupString(37564) & CStr(questionTagID)
            PlanTree.Nodes.Add(neuKnoten)
            PlanTree.SelectedNode = neuKnoten
            KnotenClick(neuKnoten)

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Opens frmMAFunktionzuOE for the current PlanId and adds one node for each entry the dialog
    ''' leaves in DicNeu.
    ''' </summary>
    Private Sub AddNodesFromDialog()

        'Hinzufügen, wenn Klick auf maßnahme:
        Dim ToNewNodeID As Integer
        Dim Toll As String
        Dim QuestionToTagID As Integer

        Dim neuKnoten As TreeNode
        Dim db As lorreVel.DBDaten
        Dim frm As frmMAFunktionzuOE
        Dim e As DialogResult
        Dim TempSelectedTabNames As AppGlobals.SelectedTabNames
        Dim DictionaryMaxIndex As Integer
        Try
            If AccessLevel < 2 Then Exit Sub

            db = New lorreVel.DBDaten(AppGlobals.FDB)
            ' Reads the plan row to pass one of its column values to the dialog. An empty result
            ' makes Rows(0) throw, and no dialog opens.
            Call db.HoleDaten(ResourceStrings.LookupString(84433) & CStr(PlanId), True, False)
            frm = New frmMAFunktionzuOE(PlanId, db.Tabelle.Rows(0).Item(ResourceStrings.LookupString(58040)).ToString, AccessLevel)


            ' DicNeu is replaced by an empty dictionary before showing, so only entries added
            ' during this dialog session become nodes.
            frm.DicNeu = New Dictionary(Of String, String)
            ' AppGlobals.ActiveTab is switched to SiGePlanClassic while the modal dialog is open
            ' and set back to the saved value afterwards.
            TempSelectedTabNames = AppGlobals.ActiveTab
            AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.SiGePlanClassic
            e = frm.ShowDialog
            AppGlobals.ActiveTab = TempSelectedTabNames

            ' Nodes are built from whatever DicNeu holds once the dialog closes. With an empty
            ' dictionary the upper bound is -1 and the loop does not run.
            DictionaryMaxIndex = frm.DicNeu.Count - 1
            'Alle Maßnahmen durchlaufen und im Baum einfügen
            For i As Integer = 0 To DictionaryMaxIndex
                ToNewNodeID = NextSequenceNumber()
                Toll = frm.DicNeu.Values(i)
                QuestionToTagID = InsertRecord(ToNewNodeID, Toll, 0)
                neuKnoten = New TreeNode
                neuKnoten.Name = ResourceStrings.LookupString(7962) & ToNewNodeID.ToString
                neuKnoten.Text = Toll
                neuKnoten.ImageKey = ResourceStrings.LookupString(31110)
                neuKnoten.SelectedImageKey = ResourceStrings.LookupString(31163)
                neuKnoten.Tag = ResourceStrings.LookupString(37564) & CStr(QuestionToTagID)
                PlanTree.Nodes.Add(neuKnoten)
                ' This path calls correctDREC_Weisung_ColorChange with both numbers where the
                ' other add paths call ShowPlanConflict.
                correctDREC_Weisung_ColorChange(ToNewNodeID, QuestionToTagID)

                ' Each new node is selected and clicked in turn, so the node for the last
                ' dictionary entry ends up selected.
                PlanTree.SelectedNode = neuKnoten
                KnotenClick(PlanTree.SelectedNode)

            Next
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Renames the selected node to the text in MainTextBox. This works only for nodes whose Tag
    ''' starts with the prefix the add methods give new nodes; no selection or another prefix shows
    ''' the same message.
    ''' </summary>
    Private Sub SaveSelectedNode(e As Object, g As System.EventArgs)
        If AccessLevel < 2 Then Exit Sub

        If PlanTree.SelectedNode Is Nothing Then
            MsgBox(ResourceStrings.LookupString(430555), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Exit Sub
        End If
        If Not String.Equals(PlanTree.SelectedNode.Tag.ToString.Substring(0, 3), ResourceStrings.LookupString(37564)) Then
            MsgBox(ResourceStrings.LookupString(430555), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Exit Sub
        End If

        RenameNode(MainTextBox.Text, PlanTree.SelectedNode)

    End Sub

    ''' <summary>
    ''' Deletes the selected node and disables SixthButton once no root node is left. It never
    ''' re-enables the button.
    ''' </summary>
    Private Sub UpdateEmptyTreeButtons(e As Object, g As System.EventArgs) Handles DeleteNodeButton.Click
        If AccessLevel < 2 Then Exit Sub

        DeleteSelectedNode()
        If PlanTree.Nodes.Count = 0 Then
            SixthButton.Enabled = False
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Selects the node under the pointer on any mouse button. It then stores in IsBusy whether the
    ''' pointer is over the node icon and runs KnotenClick.
    ''' </summary>
    Private Sub OnNodeMouseDown(e As Object, g As System.Windows.Forms.MouseEventArgs) Handles PlanTree.MouseDown

        Dim d As TreeViewHitTestInfo = PlanTree.HitTest(g.Location)
        Dim node1 As TreeNode = d.Node

        If node1 Is Nothing = False Then
            PlanTree.SelectedNode = node1
            IsBusy = IsMouseOverNodeIcon(PlanTree.SelectedNode)
            KnotenClick(PlanTree.SelectedNode)
            Dim s As String = node1.Tag.ToString.Substring(0, 3)

            ' Label editing is turned on only for nodes with the add-method prefix, and only when
            ' EditKnotenTag still refers to this node's Name from the previous press. So the first
            ' press selects the node and a second press on the same node allows editing.
            If String.Equals(PlanTree.SelectedNode.Tag.ToString.Substring(0, 3), ResourceStrings.LookupString(37564)) = True Then
                If EditKnotenTag Is PlanTree.SelectedNode.Name Then
                    PlanTree.LabelEdit = True
                Else
                    PlanTree.LabelEdit = False
                End If
                EditKnotenTag = PlanTree.SelectedNode.Name
            Else
                ' Nodes of other kinds are remembered too, so pressing a different node resets the
                ' two-press sequence.
                EditKnotenTag = PlanTree.SelectedNode.Name
                PlanTree.LabelEdit = False
            End If

        End If
    End Sub
    ''' <summary>
    ''' Checks an in-place rename before storing it. Blank labels and labels already found in the
    ''' database are rejected by cancelling the edit and keeping the node selected.
    ''' </summary>
    Private Sub OnNodeLabelEdit(e As Object, g As System.Windows.Forms.NodeLabelEditEventArgs) Handles PlanTree.AfterLabelEdit


        If AccessLevel < 2 Then Exit Sub
        ' g.Label is Nothing when the user leaves the text unchanged or cancels the edit, so
        ' nothing happens then.
        If SelectedNodeName = "" Or g.Label Is Nothing Then Exit Sub
        'Name darf nicht leer sein:
        If String.Equals(Trim(g.Label), "") Then
            MsgBox(ResourceStrings.LookupString(196264), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            g.CancelEdit = True
            PlanTree.SelectedNode = g.Node
            Exit Sub
        End If
        'Hier wird geprüft, ob der Knotenname schon vorhanden ist:
        If g.Label <> LastEditedNodeText Then
            Dim ObVorhandenDB As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
            ObVorhandenDB.HoleDaten(ResourceStrings.LookupString(430365) & g.Label.Replace("'", "''") & ResourceStrings.LookupString(22239), True, False)
            If (ObVorhandenDB.AnzahlZeilen > 0) Then
                MsgBox(ResourceStrings.LookupString(194832), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                PlanTree.SelectedNode = g.Node
                g.CancelEdit = True
                Exit Sub
            End If
        End If

        PlanTree.SelectedNode = g.Node
        ' SelectedNodeName is cleared before renaming, so another AfterLabelEdit arriving before
        ' it is set again stops at the guard above.
        SelectedNodeName = ""
        Me.MainTextBox.Text = g.Label

        ' The label is copied into MainTextBox first because RenameNode is given the box text,
        ' which keeps the box in step with the new caption.
        RenameNode(MainTextBox.Text, g.Node)

    End Sub


    ''' <summary>
    ''' Shows the item under the pointer as a tooltip. The row is Y integer-divided by ItemHeight
    ''' plus TopIndex: Y=37, ItemHeight=16 and TopIndex=5 give 2+5=7.
    ''' </summary>
    Private Sub OnCheckListMouseMove(e As Object, g As System.Windows.Forms.MouseEventArgs) Handles PlanOptionChecks.MouseMove

        Dim tempi As Integer
        Dim temppcv As AppGlobals.ComboItem

        Try
            If PlanOptionChecks.Items.Count = 0 Then Exit Sub
            tempi = g.Y \ PlanOptionChecks.ItemHeight + PlanOptionChecks.TopIndex
            If tempi < PlanOptionChecks.Items.Count Then
                ' _lastHoverIndex keeps SetToolTip from being called again while the pointer stays
                ' on one row. Below the last item a fixed resource text is shown.
                If _lastHoverIndex <> tempi Then
                    temppcv = CType(PlanOptionChecks.Items(tempi), AppGlobals.ComboItem)
                    PlanToolTip.SetToolTip(PlanOptionChecks, temppcv.DisplayText)
                    _lastHoverIndex = tempi
                End If
            Else
                If _lastHoverIndex <> tempi Then
                    PlanToolTip.SetToolTip(PlanOptionChecks, ResourceStrings.LookupString(181686))
                    _lastHoverIndex = tempi
                End If
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub


    ''' <summary>
    ''' Opens the rule set for the selected item's Value through RegelwerkAufruf on the secondary
    ''' connection, and only when an item is selected.
    ''' </summary>
    Private Sub OpenSelectedRuleSet(e As Object, g As System.EventArgs) Handles PlanOptionChecks.DoubleClick
        Try
            If PlanOptionChecks.Items.Count > 0 And PlanOptionChecks.SelectedIndex > -1 Then
                Dim ACV As AppGlobals.ComboItem
                ACV = CType(PlanOptionChecks.SelectedItem, AppGlobals.ComboItem)
                lorreVel.clsIpv.RegelwerkAufruf(AppGlobals.SecondaryConnection, CInt(ACV.Value.ToString))
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Enter opens the selected item's rule set, like a double-click.
    ''' </summary>
    Private Sub OnRuleListEnterKey(e As Object, g As System.Windows.Forms.KeyEventArgs) Handles PlanOptionChecks.KeyDown
        Try
            If g.KeyCode = Keys.Return Then
                Dim ACV As AppGlobals.ComboItem
                ACV = CType(PlanOptionChecks.SelectedItem, AppGlobals.ComboItem)
                lorreVel.clsIpv.RegelwerkAufruf(AppGlobals.SecondaryConnection, CInt(ACV.Value.ToString))
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Stores in _isOverCheckIcon whether the press was more than 15 pixels from the list's left
    ''' edge, using the cursor position converted to list coordinates.
    ''' </summary>
    Private Sub OnListMouseDown(ByVal e As Object, ByVal g As System.Windows.Forms.MouseEventArgs) Handles PlanOptionChecks.MouseDown

        Dim aktP As Point = PlanOptionChecks.PointToClient(MousePosition)

        If AccessLevel < 2 Then Exit Sub

        If aktP.X > 15 Then
            _isOverCheckIcon = True
        Else
            _isOverCheckIcon = False
        End If

        PlanOptionChecks.SelectedValue = e
        Exit Sub
    End Sub

    Private Sub OnSelectedRuleChanged(e As Object, g As System.EventArgs) Handles PlanFeatureChecks.DoubleClick

        Dim at As Integer

        If PlanFeatureChecks.SelectedItem Is Nothing Then Exit Sub
        at = PlanFeatureChecks.SelectedIndex
        OpenSelectedRule()


    End Sub
    ''' <summary>
    ''' Opens the rule set of the selected PlanFeatureChecks item and is shared by double-click and
    ''' Enter.
    ''' </summary>
    Private Sub OpenSelectedRule()
        Dim tempcv As Integer
        If PlanFeatureChecks.SelectedItems.Count <> 0 Then
            tempcv = CInt(CType(PlanFeatureChecks.SelectedItem, AppGlobals.ComboItem).Value.ToString)
            lorreVel.clsIpv.RegelwerkAufruf(AppGlobals.SecondaryConnection, tempcv)
        End If
    End Sub
    ''' <summary>
    ''' Uses the same row arithmetic as OnCheckListMouseMove, but the last row is kept in a Static
    ''' local that lasts across calls, and the tooltip text is the item's ToString.
    ''' </summary>
    Private Sub OnRuleMouseMove(e As Object, g As System.Windows.Forms.MouseEventArgs) Handles PlanFeatureChecks.MouseMove

        Static _currentCounter As Integer = -1

        Try
            If PlanFeatureChecks.Items.Count = 0 Then Exit Sub
            Dim tempi As Integer = g.Y \ PlanFeatureChecks.ItemHeight + PlanFeatureChecks.TopIndex
            If tempi <> _currentCounter Then
                ' Rows outside the item range, such as empty space below the last item, get a
                ' fixed resource text.
                If tempi >= 0 And tempi < PlanFeatureChecks.Items.Count Then
                    Dim tempname3 As String = PlanFeatureChecks.Items(tempi).ToString
                    PlanToolTip.SetToolTip(PlanFeatureChecks, tempname3)
                Else
                    PlanToolTip.SetToolTip(PlanFeatureChecks, ResourceStrings.LookupString(190338))
                End If
                _currentCounter = tempi
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub
    Private Sub OnRuleKeyDown(e As Object, g As System.Windows.Forms.KeyEventArgs) Handles PlanFeatureChecks.KeyDown
        If g.KeyCode = Keys.Return Then
            OpenSelectedRule()
        End If
    End Sub
    Private Sub OnProductClick(e As Object, g As System.EventArgs) Handles PlanItemList.DoubleClick

        OpenSelectedProduct()

    End Sub


    Private Sub OnProductKeyDown(e As Object, g As System.Windows.Forms.KeyEventArgs) Handles PlanItemList.KeyDown

        If g.KeyCode = Keys.Return Then
            OpenSelectedProduct()
        End If

    End Sub
    ''' <summary>
    ''' Opens the rule set for the first selected PlanItemList entry. If the entry's text begins
    ''' with either of two resource prefixes, a message is shown instead.
    ''' </summary>
    Private Sub OpenSelectedProduct()

        Try
            If PlanItemList.SelectedItems.Count = 0 Then Exit Sub
            Dim ACV As AppGlobals.ComboItem
            Dim mtwtext As String
            Dim aktWahl As Integer
            ACV = CType(PlanItemList.SelectedItems(0), AppGlobals.ComboItem)
            mtwtext = ACV.DisplayText
            aktWahl = CInt(ACV.Value.ToString)
            ' Mid takes as many leading characters as the prefix has, so this compares the start
            ' of the text with the prefix.
            If String.Equals(Mid(mtwtext, 1, ResourceStrings.LookupString(430434).Length), ResourceStrings.LookupString(430434)) Then

                MsgBox(ResourceStrings.LookupString(430416) & mtwtext & ResourceStrings.LookupString(431797), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If

            If (mtwtext.StartsWith(ResourceStrings.LookupString(172702))) Then
                MsgBox(ResourceStrings.LookupString(175789), MsgBoxStyle.OkOnly, Nothing)
                Exit Sub
            End If

            lorreVel.clsIpv.RegelwerkAufruf(AppGlobals.SecondaryConnection, aktWahl)


        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try


    End Sub
    ''' <summary>
    ''' Enter in PlanTypeCombo moves the focus to the rule list.
    ''' </summary>
    Private Sub FocusRuleListOnEnter(e As Object, g As System.Windows.Forms.KeyEventArgs) Handles PlanTypeCombo.KeyDown

        If g.KeyCode = Keys.Return Then
            PlanOptionChecks.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Works as a pair with RestoreTitleText. This stores the combo text in TertiaryCode and
    ''' enables PlanSaveButton, which writes the stored text back; the restore is refused with a
    ''' message while PlanCancelButton is disabled.
    ''' </summary>
    Private Sub CaptureTitleText(e As Object, g As System.EventArgs) Handles PlanCancelButton.Click
        Me.TertiaryCode = PlanTypeCombo.Text
        PlanSaveButton.Enabled = True
    End Sub
    Private Sub RestoreTitleText(e As Object, g As System.EventArgs) Handles PlanSaveButton.Click
        If Not PlanCancelButton.Enabled Then
            MsgBox(ResourceStrings.LookupString(431628), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Exit Sub
        End If
        PlanTypeCombo.Text = TertiaryCode
    End Sub


    ''' <summary>
    ''' Either radio button reloads the combo sources, but only while _hasPendingChanges is set.
    ''' </summary>
    Private Sub OnFormLeaveSave(e As Object, g As System.EventArgs) Handles PrimaryOptionRadioButton.CheckedChanged
        If _hasPendingChanges Then
            LoadComboSources()
        End If
    End Sub
    Private Sub OnPanelLeaveSave(e As Object, g As System.EventArgs) Handles AlternateOptionRadioButton.CheckedChanged
        If _hasPendingChanges Then
            LoadComboSources()
        End If
    End Sub
    ''' <summary>
    ''' Leaving PlanRegionCombo saves its text right away.
    ''' </summary>
    Private Sub OnResponsibilitySave(e As Object, g As System.EventArgs) Handles PlanRegionCombo.Leave
        VerantuntSpeichern()
    End Sub
    ''' <summary>
    ''' Writes PlanRegionCombo's text into one column of the selected node's row. This happens only
    ''' for nodes whose Tag starts with this method's own resource prefix and carries a number of at
    ''' least 1.
    ''' </summary>
    Public Sub VerantuntSpeichern()
        Try
            Dim knoten As TreeNode
            Dim id As Integer
            Dim db As lorreVel.DBDaten
            If AccessLevel < 2 Then Exit Sub
            If PlanTree.SelectedNode Is Nothing Then Exit Sub
            knoten = PlanTree.SelectedNode
            If Not String.Equals(knoten.Tag.ToString.Substring(0, 3), ResourceStrings.LookupString(11629)) Then Exit Sub
            ' Parses the part after the three-character prefix; a non-numeric rest throws, and the
            ' Catch reports it.
            id = Integer.Parse(knoten.Tag.ToString.Substring(3))
            If id < 1 Then Exit Sub
            db = New lorreVel.DBDaten(AppGlobals.FDB)
            db.HoleDaten(ResourceStrings.LookupString(432042) & CStr(id), True, False)
            ' Only the first returned row is changed.
            db.Tabelle.Rows(0).Item(ResourceStrings.LookupString(37999)) = PlanRegionCombo.Text
            db.Speichern("", Nothing)
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Works as a pair like the title fields. PlanRemoveButton stores the region text in
    ''' SecondaryCode and enables PlanAddButton, which restores the text and saves it at once
    ''' through VerantuntSpeichern.
    ''' </summary>
    Private Sub CaptureDescriptionText(e As Object, g As System.EventArgs) Handles PlanRemoveButton.Click
        Me.SecondaryCode = PlanRegionCombo.Text
        PlanAddButton.Enabled = True
    End Sub
    Private Sub RestoreDescriptionAndSave(e As Object, g As System.EventArgs) Handles PlanAddButton.Click
        If Not PlanRemoveButton.Enabled Then
            MsgBox(ResourceStrings.LookupString(431628), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Exit Sub
        End If
        PlanRegionCombo.Text = SecondaryCode
        VerantuntSpeichern()
    End Sub
    ''' <summary>
    ''' Leaving NodeNameTextBox saves the node name when the access level allows it.
    ''' </summary>
    Private Sub OnFormLoadComplete(e As Object, g As System.EventArgs) Handles NodeNameTextBox.Leave
        If AccessLevel < 2 Then Exit Sub
        SaveNodeName()
    End Sub
End Class
