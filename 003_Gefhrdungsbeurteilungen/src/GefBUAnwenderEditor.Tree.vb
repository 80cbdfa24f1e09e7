' Builds and edits a lazily loaded tree of up to six levels (0 to 5) read from two database
' connections, and switches the form's editing controls to match the selected level. On load the
' form reads the row-type dictionary GefGlobales.GefZeilen, turns it into image-list icons and
' then builds the root plus its level 1 nodes. Deeper levels are only queried when a node is first
' expanded, using a placeholder child as the marker. Selecting a node drives ApplyNodeLevelState
' and UpdateEditorVisibility, which share ActiveLabel, SelectedNodePath, _selectedNodes and Prmst
' with the copy, move and add handlers. GefZeilen must be filled before the icons and the tree,
' because every node's image key is looked up in it.
Imports lorreVel

Partial Public Class GefBUAnwenderEditor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once on Load, and the order of steps matters: the row types are read, data sources
    ''' created, combos filled, icons loaded and only then the tree built. CategoryData and
    ''' MeasureData use MainConnection, the other sources SecondConnection. Any exception skips all
    ''' remaining steps and is reported through clsJvErr.
    ''' </summary>
    Private Sub InitializeForm(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Helper.EnableDoubleBuffering(GefBaum) '  das Treeview wird nun ohne Flackern aufgebaut
            ' GetThumbnailImage requires an abort callback argument; passing Nothing is accepted
            ' and the same variable serves both buttons.
            Dim BtnTr As Drawing.Image.GetThumbnailImageAbort = Nothing
            ' CenterToParent is the fallback only when pfcCenterFrm returns False.
            If GefGlobales.pfcCenterFrm(Me, "") = False Then
                CenterToParent()
            End If
            GefGlobales.InitializeDebugPaths(Me.CloseButton.Width)
            ' Both button images are scaled to 70 % of gBtnSz. The "/" operator yields a Double
            ' and CInt rounds half to even, so gBtnSz = 30 gives 21 pixels and gBtnSz = 25 gives
            ' 17.5, which rounds to 18.
            btnHöher.Image = My.Resources.aseitHoch.GetThumbnailImage(CInt(GefGlobales.gBtnSz / 10 * 7), CInt(GefGlobales.gBtnSz / 10 * 7), BtnTr, IntPtr.Zero)
            btnTiefer.Image = My.Resources.aPfeilSeitHoch.GetThumbnailImage(CInt(GefGlobales.gBtnSz / 10 * 7), CInt(GefGlobales.gBtnSz / 10 * 7), BtnTr, IntPtr.Zero)
            ' A fresh dictionary drops entries from any earlier load. LoadSymbolImages, BuildTree
            ' and LoadChildNodes index it directly, so a type key missing here raises
            ' KeyNotFoundException there.
            GefGlobales.GefZeilen = New Dictionary(Of Integer, ZeilenTypInhalt)
            GefGlobales.Gefzeilenlesen(SecondConnection)
            CategoryData = New lorreVel.DBDaten(MainConnection)
            MeasureData = New lorreVel.DBDaten(MainConnection)
            SectionData = New lorreVel.DBDaten(SecondConnection)
            HazardData = New lorreVel.DBDaten(SecondConnection)
            QuestionData = New lorreVel.DBDaten(SecondConnection)
            FlagData = New lorreVel.DBDaten(SecondConnection)
            ItemListData = New lorreVel.DBDaten(SecondConnection)
            BinderData = New lorreVel.DBDaten(SecondConnection)

            Dim a1 As String
            a1 = StringTable.aya(22665)
            ItemListData.HoleDaten(a1, True, False)
            MassEntryCombo.Items.Clear()
            ' Skips deleted rows and adds each trimmed value only once, so rows "X " and "X"
            ' produce a single combo item.
            For Each r As DataRow In ItemListData.Tabelle.Rows
                If Not r.RowState = DataRowState.Deleted Then
                    If Not MassEntryCombo.Items.Contains(Trim(r.Item(StringTable.aya(6286)).ToString())) Then
                        MassEntryCombo.Items.Add(Trim(r.Item(StringTable.aya(6286)).ToString()))
                    End If
                End If
            Next

            Dim a2 As String
            a2 = StringTable.aya(23277)
            BinderData.HoleDaten(a2, True, False)
            ' EntryCombo is bound to the table itself, while MassEntryCombo holds the plain
            ' strings collected above.
            EntryCombo.DataSource = BinderData.Tabelle
            EntryCombo.DisplayMember = StringTable.aya(6286)
            MassEntryCombo.DisplayMember = StringTable.aya(6286)

            ' --------------------------------------------------
            ' Oberfläche und TreeView aufbauen
            ' --------------------------------------------------
            'Icon setzen
            Me.Icon = My.Resources.bookPencil
            ' Escape now clicks CloseButton, so OnOkClicked also runs on Escape: it saves the
            ' position and returns DialogResult.OK.
            Me.CancelButton = CloseButton

            ' Must precede BuildTree so the ImageKey values given to nodes already exist in the
            ' image list.
            LoadSymbolImages()

            BuildTree()

            ' Nodes(0) is the root added by BuildTree; if BuildTree failed before adding it, this
            ' index throws and the catch below handles it.
            If GefBaum.Nodes(0).Nodes.Count > 0 Then
                GefBaum.Nodes(0).Expand()
            End If

            ' Am Ende Initiieren
            LastIndex = -1
            RgwList.Enabled = True
            YellowFolderList.Enabled = True
            DebugButton.Visible = False

            ' Attached only after the combos have been filled and bound, so text changes made
            ' during loading do not reach OnFilterLeave.
            AddHandler EntryCombo.TextChanged, AddressOf Me.OnFilterLeave

            AdjustPanelHeights()
            ' The AfterSelect raised by BuildTree for the root already disabled these buttons;
            ' they stay off until a deeper node is selected.
            DeleteButton.Enabled = False
            CopyButton.Enabled = False
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub

    ''' <summary>
    ''' Makes each delete button 2 pixels taller than its combo, e.g. a combo of height 21 gives a
    ''' button of height 23.
    ''' </summary>
    Private Sub AdjustPanelHeights()
        Me.RgwDeleteButton.Height = Me.RgwCombo.Height + 2
        Me.MassDeleteButton.Height = Me.YellowFolderCombo.Height + 2
    End Sub
    ''' <summary>
    ''' Moves the selected node one place among its siblings: up when Nachoben is True, otherwise
    ''' down. The node is removed first, so the insert index refers to the shortened list. With
    ''' A,B,C and B at index 1, moving down gives A,C then inserting at 2 yields A,C,B; moving up
    ''' inserts at 0 and yields B,A,C. The range is kept by ApplyNodeLevelState, which enables up
    ''' only when the index is above 0 and down only when the node is not the last.
    ''' </summary>
    Private Sub MoveSelectedNode(ByVal Nachoben As Boolean)
        Dim neueKnotenauswahl As TreeNode
        Try
            If GefBaum.SelectedNode Is Nothing Then
                Exit Sub
            End If
            If GefBaum.SelectedNode.Level = 0 Then
                Exit Sub
            End If
            Dim Vater As TreeNode
            Vater = GefBaum.SelectedNode.Parent
            Dim ersatz As Integer
            ersatz = Vater.Nodes.IndexOf(GefBaum.SelectedNode)

            Dim altknoten As TreeNode
            altknoten = GefBaum.SelectedNode
            neueKnotenauswahl = altknoten
            ' Clears the selection before the node is detached, so the tree does not move the
            ' selection to another node during the removal.
            GefBaum.SelectedNode = Nothing
            Vater.Nodes.Remove(neueKnotenauswahl)
            If Nachoben Then
                Vater.Nodes.Insert(ersatz - 1, neueKnotenauswahl)
            Else
                Vater.Nodes.Insert(ersatz + 1, neueKnotenauswahl)
            End If
            AnpassenNodeEbenen(Vater)
            ' Reselecting the moved node raises AfterSelect, and ApplyNodeLevelState recomputes
            ' the up/down buttons for its new index.
            GefBaum.SelectedNode = neueKnotenauswahl

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub
    ''' <summary>
    ''' Adds one bitmap per GefZeilen entry, keyed by ZName, which is the same key nodes use as
    ''' ImageKey. Type 18 takes a fixed file name from the string table instead of its ZDatei. Each
    ''' loaded image is copied into a new Bitmap so the file-backed image can be disposed by Using
    ''' and the file released. One unreadable file ends the loop early and also skips the ImageList
    ''' assignment below.
    ''' </summary>
    Private Sub LoadSymbolImages()
        Try
            For Each v As KeyValuePair(Of Integer, ZeilenTypInhalt) In GefGlobales.GefZeilen
                If v.Key = 18 Then
                    Using bmp As Image = Bitmap.FromFile(GefGlobales.SymboleVerzeichnis & StringTable.aya(21593))
                        IconImageList.Images.Add(v.Value.ZName, New Bitmap(bmp))
                    End Using
                Else
                    Using bmp As Image = Bitmap.FromFile(GefGlobales.SymboleVerzeichnis & v.Value.ZDatei)
                        IconImageList.Images.Add(v.Value.ZName, New Bitmap(bmp))
                    End Using
                End If
            Next
            Me.GefBaum.ImageList = Me.IconImageList

        Catch ex As Exception
            Basisklassen.Globales.Fehlermeldung(ex, StringTable.aya(21582), StringTable.aya(21627))
        End Try
    End Sub
    ''' <summary>
    ''' Creates the root (Tag 0) and one level 1 node per row of the query. Each level 1 node gets
    ''' the type 2 icon and a placeholder child with Tag -1, so the tree shows an expand marker
    ''' without loading anything deeper yet.
    ''' </summary>
    Private Sub BuildTree()
        Try
            Me.GefBaum.BeginUpdate()

            'Den ersten Knoten der obersten Ebene aufbauen
            Dim neueWurzel As TreeNode
            neueWurzel = New TreeNode()

            neueWurzel = New TreeNode()
            neueWurzel.Tag = 0
            neueWurzel.Text = StringTable.aya(21623)
            Dim x As Integer

            x = Me.GefBaum.Nodes.Add(neueWurzel)

            '*** Neu: N-ter Ebenen Element erstellen
            Dim Gefdb As New DBDaten(MainConnection)
            ' The number 2 is spliced between two string table fragments to form the query; the
            ' same 2 is used as the GefZeilen key for these nodes' icon.
            Gefdb.HoleDaten(StringTable.aya(21661) & 2 & StringTable.aya(21677), True, False)
            For Each r As DataRow In Gefdb.Tabelle.Rows
                Dim neueFort As TreeNode
                neueFort = New TreeNode()
                ' The Tag keeps the row's value from column aya(5507); LoadChildNodes later parses
                ' it as Int32 to build the child query.
                neueFort.Tag = r.Item(StringTable.aya(5507))
                neueFort.Text = r.Item(StringTable.aya(6286)).ToString()
                neueFort.ImageKey = GefGlobales.GefZeilen(2).ZName
                neueFort.SelectedImageKey = GefGlobales.GefZeilen(2).ZName
                neueWurzel.Nodes.Add(neueFort)
                '*** NEU: Dummy Node einfügen

                Dim DummyNode As TreeNode
                DummyNode = New TreeNode
                ' This text is the marker LoadChildNodes checks to decide whether a node still
                ' needs loading.
                DummyNode.Text = StringTable.aya(21707)
                DummyNode.Tag = -1
                neueFort.Nodes.Add(DummyNode)
            Next

            Me.GefBaum.EndUpdate()
            ' Selecting the root raises AfterSelect, so the level 0 control state is applied right
            ' after the tree is built.
            Me.GefBaum.SelectedNode = Me.GefBaum.Nodes(0)
            AnpassenNodeEbenen(Me.GefBaum.Nodes(0))

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub
    Private Sub OnOkClicked(sender As Object, e As System.EventArgs) Handles CloseButton.Click
        My.Settings.GefBUAnwenderEditor = New Drawing.Point(Me.Location.X, Me.Location.Y)
        My.Settings.Save()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Fires on every expansion; LoadChildNodes returns at once when the node has already been
    ''' loaded.
    ''' </summary>
    Private Sub OnBeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles GefBaum.BeforeExpand
        LoadChildNodes(e.Node)
    End Sub

    ''' <summary>
    ''' Loads a node's children on first expansion. If the first child's text is anything other than
    ''' the placeholder marker, the node counts as already loaded. Otherwise the placeholder is
    ''' removed and the child rows are queried by the parent's Tag.
    ''' </summary>
    Private Sub LoadChildNodes(expandedNode As TreeNode)
        ' --------------------------------------------------
        ' Klappt einen Knoten aus 
        ' --------------------------------------------------
        Try
            ' Prüfen, ob expandedNode bereits mit Ebenen befüllt wurde
            If expandedNode.Nodes.Count >= 1 AndAlso String.Equals(expandedNode.Nodes(0).Text, StringTable.aya(21707)) = False Then
                Exit Sub
            End If

            ' Dummy-Node entfernen und Ebenen eintragen
            expandedNode.Nodes(0).Remove()
            Dim Gefdb As New DBDaten(MainConnection)
            ' The parent Tag must parse as Int32 and is inserted between two string table
            ' fragments, e.g. Tag 57 puts "57" into the query text.
            Gefdb.HoleDaten(StringTable.aya(21709) & Int32.Parse(expandedNode.Tag.ToString) & StringTable.aya(22285), True, False)

            Me.GefBaum.BeginUpdate()
            ' The inner Try/Finally guarantees EndUpdate even when a row fails; the outer handler
            ' then reports the exception.
            Try
            For Each r As DataRow In Gefdb.Tabelle.Rows
                Dim neueFort As TreeNode
                neueFort = New TreeNode()
                With neueFort
                    .Tag = r.Item(StringTable.aya(5507))
                    .Text = r.Item(StringTable.aya(6286)).ToString()

                    Int32.Parse(r.Item(StringTable.aya(5598)).ToString)
                    ' Column aya(5598) holds the row's type key, and its integer value picks the
                    ' GefZeilen entry whose ZName is the icon, the same key LoadSymbolImages
                    ' registered.
                    .ImageKey = GefGlobales.GefZeilen(Int32.Parse(r.Item(StringTable.aya(5598)).ToString)).ZName
                    .SelectedImageKey = GefGlobales.GefZeilen(Int32.Parse(r.Item(StringTable.aya(5598)).ToString)).ZName
                    expandedNode.Nodes.Add(neueFort)
                    Dim GTdb As New DBDaten(MainConnection)
                    ' Rows of type 18 never get a placeholder, so they cannot be expanded. Other
                    ' rows get one only when the query on their own id returns at least one row,
                    ' so leaf nodes show no expand marker.
                    If CInt(r.Item(StringTable.aya(5598))) <> 18 Then
                        GTdb.HoleDaten(StringTable.aya(22315) & Int32.Parse(r.Item(StringTable.aya(5507)).ToString), True, False)
                        If GTdb.AnzahlZeilen > 0 Then
                            Dim DummyNode As TreeNode
                            DummyNode = New TreeNode
                            DummyNode.Name = StringTable.aya(21707)
                            DummyNode.Text = StringTable.aya(21707)
                            DummyNode.Tag = -1
                            neueFort.Nodes.Add(DummyNode)
                        End If
                    End If
                End With
            Next
            Finally
                Me.GefBaum.EndUpdate()
            End Try

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub
    ''' <summary>
    ''' Runs on each selection. It first resets the shared controls, then sets captions, tooltips,
    ''' group boxes and ActiveLabel per level 0 to 5. Paste is offered only when the copied path
    ''' starts at a fitting level: copied level 1 at the root, otherwise the selected level or one
    ''' deeper. For example, selecting level 2 with copied level 3 nodes enables paste, while copied
    ''' level 1 nodes do not. BottomGroupBox is only enabled when Prmst = 2.
    ''' </summary>
    Private Sub ApplyNodeLevelState(selectedNode As TreeNode)
        ' --------------------------------------------------
        ' wird bei einer Selektion eines Knoten ausgeführt
        ' --------------------------------------------------

        Try
            'Setzt ggf. die Hintergrundfarbe des eben aktiven Labels auf transparent 
            If ActiveLabel IsNot Nothing Then
                ActiveLabel.BackColor = Color.Transparent
            End If

            PasteButton.Enabled = False
            PrintButton.Enabled = False
            ModuleNameButton.Visible = False
            CopyButton.Enabled = True
            DeleteButton.Enabled = True
            BottomGroupBox.Enabled = False
            YellowFolderList.Items.Clear()
            RgwList.Items.Clear()
            InfoTextBox.Text = ""
            InstructionCheck.Checked = False
            OperatorCheck.Checked = False
            ' Must run before the level switch, so a multi-selection from another level is dropped
            ' before paste and copy are evaluated.
            ClearCopiedNodesIfLevelChanged(selectedNode)

            Select Case selectedNode.Level
                Case 0
                    BestGroup.Enabled = False
                    NewButton.Text = StringTable.aya(22379)
                    HintProvider.SetToolTip(Me.NewButton, StringTable.aya(22379))
                    ButtonTwo.Visible = True
                    ButtonTwo.Text = StringTable.aya(22429)
                    HintProvider.SetToolTip(Me.ButtonTwo, StringTable.aya(22429))
                    ButtonThree.Visible = True
                    ButtonThree.Text = StringTable.aya(22404)
                    HintProvider.SetToolTip(Me.ButtonThree, StringTable.aya(22404))
                    ButtonFour.Visible = False
                    MarkingGroupBox.Enabled = False
                    If Prmst = 2 Then
                        BottomGroupBox.Enabled = True
                    End If
                    ActiveLabel = Nothing
                    EntryTextBox.Text = ""
                    DeleteButton.Enabled = False
                    CopyButton.Enabled = False
                    HintProvider.SetToolTip(Me.PasteButton, StringTable.aya(23966))
                    If SelectedNodePath IsNot Nothing AndAlso SelectedNodePath.Count <> 0 AndAlso SelectedNodePath(0).Level = 1 Then
                        If Prmst = 2 Then
                            BottomGroupBox.Enabled = True
                        End If
                        PasteButton.Enabled = True
                    End If
                Case 1
                    BestGroup.Enabled = False
                    NewButton.Text = StringTable.aya(22379)
                    HintProvider.SetToolTip(Me.NewButton, StringTable.aya(22379))
                    ButtonTwo.Visible = True
                    ButtonTwo.Text = StringTable.aya(22429)
                    HintProvider.SetToolTip(Me.ButtonTwo, StringTable.aya(22429))
                    ButtonThree.Text = StringTable.aya(22404)
                    HintProvider.SetToolTip(Me.ButtonThree, StringTable.aya(22404))
                    ButtonThree.Visible = True
                    ButtonFour.Text = StringTable.aya(22434)
                    HintProvider.SetToolTip(Me.ButtonFour, StringTable.aya(22434))
                    ButtonFour.Visible = True
                    PrintButton.Enabled = True
                    MarkingGroupBox.Enabled = True
                    MarkingGroupBox.Text = StringTable.aya(22484)
                    If Prmst = 2 Then
                        BottomGroupBox.Enabled = True
                    End If
                    BottomGroupBox.Text = StringTable.aya(8049)
                    HintProvider.SetToolTip(Me.CopyButton, StringTable.aya(22522))
                    HintProvider.SetToolTip(Me.PasteButton, StringTable.aya(23966))
                    If SelectedNodePath IsNot Nothing AndAlso SelectedNodePath.Count <> 0 AndAlso (SelectedNodePath(0).Level = 1 Or SelectedNodePath(0).Level = 2) Then
                        PasteButton.Enabled = True
                    End If
                    HintProvider.SetToolTip(Me.DeleteButton, StringTable.aya(22517))
                    ActiveLabel = CategoryLabel
                    ModuleNameButton.Visible = True
                Case 2
                    BestGroup.Enabled = False
                    NewButton.Text = StringTable.aya(22434)
                    HintProvider.SetToolTip(Me.NewButton, StringTable.aya(22434))
                    ButtonTwo.Visible = True
                    ButtonTwo.Text = StringTable.aya(22500)
                    HintProvider.SetToolTip(Me.ButtonTwo, StringTable.aya(22500))
                    ButtonThree.Visible = False
                    ButtonFour.Visible = False
                    MarkingGroupBox.Enabled = True
                    MarkingGroupBox.Text = StringTable.aya(22028)
                    If Prmst = 2 Then
                        BottomGroupBox.Enabled = True
                    End If
                    BottomGroupBox.Text = StringTable.aya(7531)
                    HintProvider.SetToolTip(Me.CopyButton, StringTable.aya(22071))
                    HintProvider.SetToolTip(Me.PasteButton, StringTable.aya(23966))
                    If SelectedNodePath IsNot Nothing AndAlso SelectedNodePath.Count <> 0 AndAlso (SelectedNodePath(0).Level = 2 Or SelectedNodePath(0).Level = 3) Then
                        PasteButton.Enabled = True
                    End If
                    HintProvider.SetToolTip(Me.DeleteButton, StringTable.aya(22106))
                    ActiveLabel = SectionLabel
                Case 3
                    BestGroup.Enabled = False
                    NewButton.Text = StringTable.aya(22500)
                    HintProvider.SetToolTip(Me.NewButton, StringTable.aya(22500))
                    ButtonTwo.Visible = True
                    ButtonTwo.Text = StringTable.aya(22089)
                    HintProvider.SetToolTip(Me.ButtonTwo, StringTable.aya(22140))
                    ButtonThree.Visible = False
                    ButtonFour.Visible = False
                    MarkingGroupBox.Enabled = True
                    MarkingGroupBox.Text = StringTable.aya(22114)
                    If Prmst = 2 Then
                        BottomGroupBox.Enabled = True
                    End If
                    BottomGroupBox.Text = StringTable.aya(7898)
                    HintProvider.SetToolTip(Me.CopyButton, StringTable.aya(22155))
                    If SelectedNodePath IsNot Nothing AndAlso SelectedNodePath.Count <> 0 AndAlso (SelectedNodePath(0).Level = 3 Or SelectedNodePath(0).Level = 4) Then
                        PasteButton.Enabled = True
                    End If
                    HintProvider.SetToolTip(Me.DeleteButton, StringTable.aya(22204))
                    ActiveLabel = HazardLabel
                Case 4
                    BestGroup.Enabled = False
                    NewButton.Text = StringTable.aya(22089)
                    HintProvider.SetToolTip(Me.NewButton, StringTable.aya(22140))
                    ButtonTwo.Visible = True
                    ButtonTwo.Text = StringTable.aya(22177)
                    HintProvider.SetToolTip(Me.ButtonTwo, StringTable.aya(22177))
                    ButtonThree.Visible = False
                    ButtonFour.Visible = False
                    MarkingGroupBox.Enabled = True
                    MarkingGroupBox.Text = StringTable.aya(22219)
                    If Prmst = 2 Then
                        BottomGroupBox.Enabled = True
                    End If
                    BottomGroupBox.Text = StringTable.aya(7627)
                    HintProvider.SetToolTip(Me.CopyButton, StringTable.aya(22270))
                    If SelectedNodePath IsNot Nothing AndAlso SelectedNodePath.Count <> 0 AndAlso (SelectedNodePath(0).Level = 4 Or SelectedNodePath(0).Level = 5) Then
                        PasteButton.Enabled = True
                    End If
                    HintProvider.SetToolTip(Me.DeleteButton, StringTable.aya(22249))
                    ActiveLabel = QuestionLabel
                Case 5
                    BestGroup.Enabled = True
                    NewButton.Text = StringTable.aya(22177)
                    HintProvider.SetToolTip(Me.NewButton, StringTable.aya(22177))
                    ButtonTwo.Visible = False
                    ButtonThree.Visible = False
                    ButtonFour.Visible = False
                    MarkingGroupBox.Text = StringTable.aya(20760)
                    MarkingGroupBox.Enabled = True
                    If Prmst = 2 Then
                        BottomGroupBox.Enabled = True
                    End If
                    BottomGroupBox.Text = StringTable.aya(7852)
                    HintProvider.SetToolTip(Me.CopyButton, StringTable.aya(20739))
                    If SelectedNodePath IsNot Nothing AndAlso SelectedNodePath.Count <> 0 AndAlso (SelectedNodePath(0).Level = 5 Or SelectedNodePath(0).Level = 6) Then
                        PasteButton.Enabled = True
                    End If
                    HintProvider.SetToolTip(Me.DeleteButton, StringTable.aya(20790))
                    ActiveLabel = MeasureLabel
                    ' Only while DataLoaded is False. The same tag name list from CollectTagNames
                    ' goes, in order, to DeleteMissingEntries, RefreshListBoxes and
                    ' LoadDescriptionLists, followed by LoadNodeCheckStates.
                    If Not DataLoaded Then
                        Dim tagNamen As List(Of String)
                        tagNamen = CollectTagNames()
                        DeleteMissingEntries(tagNamen)
                        RefreshListBoxes(tagNamen)
                        LoadDescriptionLists(tagNamen)
                        LoadNodeCheckStates()
                    End If
            End Select

            ' The previous label was reset to Transparent at the start, so at most one label is
            ' highlighted; at level 0 ActiveLabel is Nothing and none is.
            If ActiveLabel IsNot Nothing Then
                ActiveLabel.BackColor = Color.Yellow
            End If

            ' Zum Schluß abhängig von der tiefe den Textabschnitt ins Textfeld setzen
            If GefBaum.SelectedNode.Level = 1 Then
                Dim anz As Integer
                anz = selectedNode.Text.IndexOf(StringTable.aya(14908))
                ' Takes the text from two characters past the start of the separator to the end.
                ' For a 20-character text with the separator at index 6 this gives start 8 and
                ' length 12. If the separator is absent, IndexOf returns -1 and everything but the
                ' first character is shown.
                EntryTextBox.Text = selectedNode.Text.Substring(anz + 2, selectedNode.Text.Length - anz - 2)
            ElseIf GefBaum.SelectedNode.Level = 5 Then
                ' Matches UpdateEditorVisibility: level 5 edits in MassEntryCombo, level 3 in
                ' EntryCombo, and the other non-root levels in EntryTextBox.
                MassEntryCombo.Text = selectedNode.Text
            ElseIf GefBaum.SelectedNode.Level = 3 Then
                EntryCombo.Text = selectedNode.Text
            ElseIf GefBaum.SelectedNode.Level <> 0 Then
                EntryTextBox.Text = selectedNode.Text
            End If

            ' Up Down Buttons 
            btnHöher.Enabled = False
            btnTiefer.Enabled = False

            ' Up and down stay disabled for the root, for an only child and when Prmst is not 2.
            ' This keeps MoveSelectedNode's insert index inside the sibling list.
            If GefBaum.SelectedNode.Level > 0 Then
                Dim Vater = GefBaum.SelectedNode.Parent
                ' Wenn maximal 1 kind, Up/Down ausblenden
                If Vater.Nodes.Count > 1 Then
                    Dim ich As Integer
                    ich = Vater.Nodes.IndexOf(GefBaum.SelectedNode)
                    If ich < Vater.Nodes.Count - 1 And Prmst = 2 Then btnTiefer.Enabled = True
                    If ich > 0 And Prmst = 2 Then btnHöher.Enabled = True
                End If
            End If
            UpdateEditorVisibility()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub
    ''' <summary>
    ''' Empties the multi-selection when the new node's level differs from that of its first entry.
    ''' SelectedNodePath, the copied path, is left untouched.
    ''' </summary>
    Private Sub ClearCopiedNodesIfLevelChanged(node As TreeNode)
        If _selectedNodes IsNot Nothing Then
            If _selectedNodes.Count <> 0 Then
                If node.Level <> _selectedNodes(0).Level Then
                    _selectedNodes.Clear()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Exactly one editor is visible: EntryCombo at level 3, MassEntryCombo at level 5 and
    ''' EntryTextBox at every other level, including the root.
    ''' </summary>
    Private Sub UpdateEditorVisibility()
        Try
            Select Case GefBaum.SelectedNode.Level
                Case 3
                    EntryCombo.Visible = True
                    EntryTextBox.Visible = False
                    MassEntryCombo.Visible = False

                Case 5
                    EntryCombo.Visible = False
                    EntryTextBox.Visible = False
                    MassEntryCombo.Visible = True

                Case Else
                    EntryCombo.Visible = False
                    EntryTextBox.Visible = True
                    MassEntryCombo.Visible = False

            End Select
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub
    Private Sub OnNodeSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles GefBaum.AfterSelect
        ApplyNodeLevelState(e.Node)
    End Sub

    ''' <summary>
    ''' Handles CopyButton. It puts the multi-selection, or the single selected node when that list
    ''' is empty, into SelectedNodePath as node references. The list is emptied even when nothing is
    ''' selected. ApplyNodeLevelState later compares SelectedNodePath(0).Level to decide whether
    ''' paste is allowed.
    ''' </summary>
    Private Sub BuildSelectionPath(sender As Object, e As System.EventArgs) Handles CopyButton.Click
        SelectedNodePath.Clear()
        If GefBaum.SelectedNode IsNot Nothing Then
            If _selectedNodes.Count > 0 Then
                For i As Integer = 0 To _selectedNodes.Count - 1
                    SelectedNodePath.Add(_selectedNodes(i))
                Next
            Else
                SelectedNodePath.Add(GefBaum.SelectedNode)
            End If
            PasteButton.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Fires on key release. Enter commits the text, and leaving the box commits it again through
    ''' OnApplyClicked, so NodeAéndern can run twice with the same text.
    ''' </summary>
    Private Sub OnEditKeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles EntryTextBox.KeyUp
        If e.KeyCode = (Keys.Enter) Then
            NodeAéndern(EntryTextBox.Text, True, GefBaum.SelectedNode)
        End If
    End Sub

    Private Sub OnApplyClicked(sender As Object, e As System.EventArgs) Handles EntryTextBox.Leave
        NodeAéndern(EntryTextBox.Text, True, GefBaum.SelectedNode)
    End Sub

    ''' <summary>
    ''' Dispatches NewButton by the selected level; level 0 and level 1 both add a module node. With
    ''' no selection, only a message is shown.
    ''' </summary>
    Private Sub OnEditItemClicked(sender As Object, e As System.EventArgs) Handles NewButton.Click
        Try
            If Not Me.GefBaum.SelectedNode Is Nothing Then
                Select Case GefBaum.SelectedNode.Level
                    Case 0     ' Modul nach Untermodul hinzufügen
                        Call AddModuleNode()
                    Case 1
                        Call AddModuleNode()

                    Case 2
                        Call RVKennenneuAufnehmen()

                    Case 3
                        Call SKenneNeuaufnehmen()

                    Case 4
                        Call SKMaßnahmeNeuAufnehmen()
                    Case 5
                        Call SKMaßnahmeNeu2Aufnehmen()
                End Select
            Else
                MsgBox(StringTable.aya(20773), MsgBoxStyle.Information, StringTable.aya(13649))
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub
    ''' <summary>
    ''' Offers the free module names in a dialog. On OK it builds the node text from the prefix, the
    ''' chosen number, a separator and the title. From the root the node is appended after the last
    ''' module; from a module it goes directly after that module. Mrbuchfüllen receives the 1-based
    ''' position: with four modules selected from the root, Position 3 passes 5 and inserts at index
    ''' 4. The new node gets no placeholder child, so it cannot be expanded.
    ''' </summary>
    Private Sub AddModuleNode()
        'neues Modul aufnehmen und Knoten vorbereiten
        Try

            Dim LeereNamenliste As New List(Of String)

            Using mfensterfrm As New ModulFenster

            Dim Nummer As Integer
            Nummer = 0

            'Liste der möglichen Modulnamen bauen
            Dim ersterfreiername As String = ""
            FreieModulNamenermiteln(LeereNamenliste, ersterfreiername, MainConnection)

            mfensterfrm.AvailableNames = LeereNamenliste
            mfensterfrm.NumberCombo.Focus()
            If mfensterfrm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim Boxantwort As String
                Boxantwort = StringTable.aya(6035) & mfensterfrm.ModuleNumber & StringTable.aya(6003) & mfensterfrm.ModuleTitle
                Dim neueFort As TreeNode
                neueFort = New TreeNode()

                Dim Position As Integer
                '  In der obersten Ebene werden untergeordnete Punkte bzw. Ladungen angefügt
                If GefBaum.SelectedNode.Level = 0 Then
                    Position = GefBaum.Nodes(0).Nodes.Count - 1

                Else
                    Position = GefBaum.SelectedNode.Index
                End If

                Mrbuchfüllen(Nummer, Boxantwort, GefBaum.Nodes(0), Position + 2, 2)

                ' The Tag gets whatever value Nummer holds after the Mrbuchfüllen call, since it
                ' starts at 0 here.
                neueFort.Tag = Nummer
                neueFort.Text = Boxantwort
                neueFort.ImageKey = GefGlobales.GefZeilen(2).ZName
                neueFort.SelectedImageKey = GefGlobales.GefZeilen(2).ZName

                GefBaum.Nodes(0).Nodes.Insert(Position + 1, neueFort)

                ' Raises AfterSelect, which applies the level 1 control state to the new module.
                GefBaum.SelectedNode = neueFort
            End If
            End Using
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try

    End Sub

    ''' <summary>
    ''' Fills Namen with the candidate names for numbers 1 to 100 that are not yet used, and sets
    ''' ErsterFreierName to the first of them. The first four characters of each existing name count
    ''' as taken, and a candidate is skipped only when it equals one of these exactly. If 1 and 3
    ''' are taken, Namen gets 98 entries and the first free name is the one for 2. Namen is appended
    ''' to, not cleared. A stored name shorter than four characters makes Substring throw before any
    ''' candidate is added.
    ''' </summary>
    Public Shared Sub FreieModulNamenermiteln(ByRef Namen As List(Of String), ByRef ErsterFreierName As String, ZielDb As lorreVel.DatenbankVerbindung)

        Try
            ErsterFreierName = ""

            Dim NamenBelegt As New List(Of String)
            Dim MRName As String

            Dim MRNamen As New lorreVel.DBDaten(ZielDb)
            Dim R As DataRow

            MRNamen.HoleDaten(StringTable.aya(2845), True, False)

            For Each R In MRNamen.Tabelle.Rows
                NamenBelegt.Add(R.Item(StringTable.aya(6286)).ToString.Substring(0, 4))
            Next

            For checkNr = 1 To 100
                MRName = StringTable.aya(6035) & Format(checkNr, StringTable.aya(20806))
                If NamenBelegt.Contains(MRName) = False Then
                    If ErsterFreierName.Length = 0 Then
                        ErsterFreierName = MRName

                    End If
                    Namen.Add(MRName)
                End If
            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try


    End Sub
End Class
