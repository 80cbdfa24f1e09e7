' Exports the hazard assessment tree to a Word document and handles the tree's owner drawing,
' mouse and keyboard selection. CreateWordReport gathers report options into a ClWordUeber and
' passes it to StartWordExport. StartWordExport gets a target path from ChooseSaveFile, which
' stores it in the shared speicherpfad, and then runs GefGlobales.WordAusgabe on a separate
' thread. For the tree, MouseDown goes to HandleTreeClick and key release goes to the KeyUp
' handler; both update the selection and call RefreshSelection, which adjusts labels, buttons (via
' UpdateButtonsForLevel) and the measure panel. The handlers share bMehrfach, liSelKnoten,
' _anchorNode, _pendingNode, _shiftPressed and _clickedOnMarker to track multi-selection of
' level-5 nodes.
Imports System.ComponentModel
Imports System.IO
Imports System.Threading
Imports Gefährdungsbeurteilungen.GefGlobales
Imports lorreVel
Imports lorreVel.ModAllg
Imports lorreVel.modShared
Imports lorreVel.modTreeview


Partial Public Class frmGefährdungsfenster
    Inherits Form

    ''' <summary>
    ''' When True, the tree is in multi-select mode: clicks and arrow keys add level-5 nodes to
    ''' liSelKnoten instead of replacing the selection, and DrawTreeNode highlights every node in
    ''' that list.
    ''' </summary>
    Public bMehrfach As Boolean
    ''' <summary>
    ''' Set in HandleTreeClick when a single-select click on a level-5 node lands in the strip just
    ''' left of its text, or by Space in the KeyUp handler; RefreshSelection then toggles the
    ''' measure (deletes it if filled, otherwise fills it) instead of only showing it.
    ''' </summary>
    Private _clickedOnMarker As Boolean
    ''' <summary>
    ''' Reset by RefreshSelection whenever a level-5 node becomes selected.
    ''' </summary>
    Private _isEditing As Boolean
    ''' <summary>
    ''' Carries the Shift state from the KeyDown handler, which sets it, to the KeyUp handler, which
    ''' clears it, so that a Ctrl+click while Shift is held selects a range through
    ''' SelectRangeToAnchor.
    ''' </summary>
    Private _shiftPressed As Boolean

    ''' <summary>
    ''' Target path chosen in ChooseSaveFile and shared with the export thread. It is emptied at the
    ''' start of each choice and when the existing file is locked, so an empty value means there is
    ''' no usable target.
    ''' </summary>
    Public Shared speicherpfad As String

    ''' <summary>
    ''' Asks for report options in frmAusgabeFilter, fills a ClWordUeber from them and hands it to
    ''' StartWordExport; cancelling the dialog leaves WordDok as Nothing, and the method ends
    ''' without exporting.
    ''' </summary>
    Private Sub CreateWordReport()

        Try
            Dim WordDok As ClWordUeber = Nothing
            Dim frmAusgabeFilter As New frmAusgabeFilter
            With frmAusgabeFilter
                .GefId = AktuelleGefBUNr

                If .ShowDialog = DialogResult.OK Then

                    Cursor.Current = Cursors.WaitCursor
                    WordDok = New ClWordUeber
                    ' The report starts from the children of the root node, while the root's own
                    ' text becomes the report name further down.
                    WordDok.StartKnoten = HazardTree.Nodes(0).Nodes

                    ' The three radio buttons choose the audience. For employee or subcontractor
                    ' output the combo box text becomes the filter, so a selected name restricts
                    ' the report to that entry; the complete report uses an empty filter.
                    If .rbKomplett.Checked = True Then
                        WordDok.Ausgabe = GefBuAusgabeTyp.Komplett
                        WordDok.Filter = ""
                    ElseIf .rbMitarbeiter.Checked = True Then
                        WordDok.Ausgabe = GefBuAusgabeTyp.Mitarbeiter
                        WordDok.Filter = .EmployeeComboBox.Text
                    Else
                        WordDok.Ausgabe = GefBuAusgabeTyp.Subunternehmer
                        WordDok.Filter = .SubcontractorComboBox.Text
                    End If

                    WordDok.MitMatrix = .RiskAssessmentCheckBox.Checked
                    WordDok.Gefname = HazardTree.Nodes(0).Text
                    WordDok.IstGef = True

                    ' The three checks are independent; if none of these radio buttons is checked,
                    ' Bestimm keeps whatever default ClWordUeber gives it.
                    If .RgwNoneRadioButton.Checked = True Then
                        WordDok.Bestimm = Bestimmungsart.Garnicht
                    End If
                    If .ShortRgwRadioButton.Checked = True Then
                        WordDok.Bestimm = Bestimmungsart.Kurz
                    End If
                    If .RgwLongRadioButton.Checked = True Then
                        WordDok.Bestimm = Bestimmungsart.Lang
                    End If

                End If

                If WordDok Is Nothing Then
                    Exit Sub
                End If
                ' Blocks the UI thread for one second while the wait cursor is shown, before the
                ' save dialog appears.
                Thread.Sleep(1000)
                StartWordExport(WordDok)
            End With

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.GetString(6526))
        End Try
    End Sub

    ''' <summary>
    ''' Copies the chosen options into a fresh ClWordUeber, asks for a target file and runs
    ''' GefGlobales.WordAusgabe with the copy on a separate thread. StartKnoten is a reference to
    ''' the tree's own node collection, so the copy shares the live nodes rather than a snapshot.
    ''' </summary>
    Private Sub StartWordExport(TenoCopy As ClWordUeber)
        Try
            Dim TenoCopy1 As New ClWordUeber

            With TenoCopy1
                .Bestimm = TenoCopy.Bestimm
                .Filter = TenoCopy.Filter
                .Ausgabe = TenoCopy.Ausgabe
                .MitMatrix = TenoCopy.MitMatrix
                .StartKnoten = TenoCopy.StartKnoten
                .Gefname = TenoCopy.Gefname
            End With
            TenoCopy1.IstGef = TenoCopy.IstGef
            ' If the user cancels the save dialog or the existing file cannot be deleted, no
            ' thread is started.
            If Not ChooseSaveFile(TenoCopy.Gefname) Then Exit Sub
            ' The thread receives TenoCopy1 as its single Object argument; the target path is not
            ' passed as an argument and stays in the shared speicherpfad.
            Dim objthread As New Thread(New ParameterizedThreadStart(AddressOf GefGlobales.WordAusgabe))
            'Start Thread
            objthread.Start(TenoCopy1)
            ' Priority is lowered only after Start, so the thread begins running at normal
            ' priority.
            objthread.Priority = ThreadPriority.BelowNormal
            Exit Sub

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.GetString(6526))
        End Try
    End Sub

    ''' <summary>
    ''' Shows a save dialog preset with the given name and the user's document folder, stores the
    ''' chosen path in the shared speicherpfad and deletes any existing file at that path. Returns
    ''' True only when a path was chosen and no old file remains; cancel, a locked file or any other
    ''' exception gives False, which is the Boolean default when the Catch falls through.
    ''' </summary>
    Private Function ChooseSaveFile(Loeschdatei As String) As Boolean

        ' This local has the same name as the shared field and hides it, so the field is always
        ' addressed through the class name.
        Dim speicherpfad As String = ""
        frmGefährdungsfenster.speicherpfad = ""

        Try
            Dim dlg As New SaveFileDialog

            dlg.Title = StringTable.GetString(41795)
            dlg.Filter = "Word Dateien (*.doc*)|*.doc*|Alle Dateien|*.*"
            dlg.DefaultExt = ".doc"
            dlg.FilterIndex = 0
            dlg.FileName = Loeschdatei
            dlg.InitialDirectory = gUserDocpath

            If dlg.ShowDialog() = DialogResult.OK Then


                speicherpfad = dlg.FileName

                ' Remembers the chosen folder as the next starting directory unless gPathFixedDc
                ' fixes it.
                If gPathFixedDc = False Then gUserDocpath = pfcPfadOhneDatei(dlg.FileName)
                dlg.OverwritePrompt = True

                frmGefährdungsfenster.speicherpfad = speicherpfad
            Else
                Return False
            End If

            ' An existing file is deleted before the export. If the delete throws, for example
            ' because the document is open elsewhere, the user is told and the shared path is
            ' cleared before returning False.
            If FileExists(frmGefährdungsfenster.speicherpfad) Then
                Try
                    System.IO.File.Delete(speicherpfad)
                Catch ex As Exception
                    MsgBox("Die Datei " & speicherpfad & " ist gesperrt.", vbInformation, "Gefährdungsbeurteilung")
                    frmGefährdungsfenster.speicherpfad = ""
                    Return False
                End Try
            End If
            Return True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.GetString(6526))
        End Try
    End Function

    ''' <summary>
    ''' Disables both buttons, then sets the heading label, button captions and tooltips for the
    ''' given tree level. A button is re-enabled only when _accessLevel is 2. The Measure level
    ''' changes only the heading, so both buttons stay disabled there.
    ''' </summary>
    Private Sub UpdateButtonsForLevel(level As [Step], ZT As ZeilenTyp)

        Try


            With AddButton
                .Enabled = False
            End With

            With DeleteButton
                .Enabled = False
            End With

            Select Case level
                Case [Step].Root
                    lblRubrik.Text = StringTable.GetString(8049)
                    AddButton.Text = StringTable.GetString(40936)
                    ' Only access level 2 gets working add and delete buttons; at every other
                    ' access level they stay greyed out.
                    If _accessLevel = 2 Then
                        AddButton.Enabled = True
                    End If
                    HelpTooltip.SetToolTip(AddButton, StringTable.GetString(41952))

                Case [Step].Category
                    lblRubrik.Text = StringTable.GetString(8049)
                    AddButton.Text = StringTable.GetString(40936)
                    DeleteButton.Text = StringTable.GetString(23936)
                    If _accessLevel = 2 Then
                        AddButton.Enabled = True
                        DeleteButton.Enabled = True
                    End If
                    ' For a category-level node whose row type is not Kategorie, deletion is
                    ' blocked when the text of the first selected node matches either of two fixed
                    ' string-table entries.
                    If ZT <> ZeilenTyp.Kategorie AndAlso liSelKnoten.Count > 0 Then
                        Dim sText As String = liSelKnoten(0).Text
                        If sText = StringTable.GetString(42650) Or sText = StringTable.GetString(1587) Then
                            DeleteButton.Enabled = False
                        End If
                    End If
                    HelpTooltip.SetToolTip(AddButton, StringTable.GetString(41952))
                    HelpTooltip.SetToolTip(DeleteButton, StringTable.GetString(41494))

                ' At Section and Question level AddButton keeps its previous caption and stays
                ' disabled; only its tooltip changes.
                Case [Step].Section
                    lblRubrik.Text = StringTable.GetString(7531)
                    DeleteButton.Text = StringTable.GetString(41473)
                    If _accessLevel = 2 Then
                        DeleteButton.Enabled = True
                        HelpTooltip.SetToolTip(DeleteButton, StringTable.GetString(41523))
                    End If
                    HelpTooltip.SetToolTip(AddButton, StringTable.GetString(41592))

                Case [Step].Hazard
                    lblRubrik.Text = StringTable.GetString(7898)
                    AddButton.Text = StringTable.GetString(41570)
                    DeleteButton.Text = StringTable.GetString(41473)
                    If _accessLevel = 2 Then
                        AddButton.Enabled = True
                        DeleteButton.Enabled = True
                    End If
                    HelpTooltip.SetToolTip(AddButton, StringTable.GetString(41618))
                    HelpTooltip.SetToolTip(DeleteButton, StringTable.GetString(41605))

                Case [Step].Question
                    lblRubrik.Text = StringTable.GetString(7627)
                    DeleteButton.Text = StringTable.GetString(41473)
                    If _accessLevel = 2 Then
                        DeleteButton.Enabled = True
                        HelpTooltip.SetToolTip(DeleteButton, StringTable.GetString(41664))
                    End If
                    HelpTooltip.SetToolTip(AddButton, StringTable.GetString(56597))

                Case [Step].Measure
                    lblRubrik.Text = StringTable.GetString(7852)
            End Select

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.GetString(6526))
        End Try

    End Sub

    ''' <summary>
    ''' Owner-draws each visible node that is a root or has an expanded parent. It strips one marker
    ''' character from the text, measures the text to size a highlight rectangle that covers only
    ''' the text, and fills it for the selected node or, in multi-select mode, for any node in
    ''' liSelKnoten. Nodes named "701" or "702" are drawn underlined instead: blue at access level
    ''' 2, white when selected, otherwise black.
    ''' </summary>
    Private Sub DrawTreeNode(sender As Object, e As DrawTreeNodeEventArgs) Handles HazardTree.DrawNode
        Dim tvg As System.Drawing.Graphics = CType(sender, TreeView).CreateGraphics()
        Dim nodefont As System.Drawing.Font = e.Node.NodeFont

        Try
            Dim pnodewidth As Integer
            ' The loop body runs at most once because of the Exit Do at its end, so it works as an
            ' If on visibility.
            Do While (e.Node.IsVisible)
                If e.Node.Parent Is Nothing OrElse e.Node.Parent.IsExpanded Then
                    If nodefont Is Nothing Then nodefont = CType(sender, TreeView).Font
                    ' Replace rewrites the node's stored text, not just the drawn string, so the
                    ' character is gone for every later read of Text.
                    If e.Node.Text.Contains(ChrW(244)) Then e.Node.Text = e.Node.Text.Replace(ChrW(244), "")
                    Dim width As System.Drawing.SizeF = tvg.MeasureString(e.Node.Text, nodefont)
                    pnodewidth = CInt(width.Width)
                    'Nodehinterleuchten
                    Dim rect As Rectangle = e.Node.Bounds
                    ' The width is the measured text width plus one pixel; for example, text
                    ' measuring 83.6 becomes 84 through CInt, giving an 85-pixel fill.
                    rect.Size = New Size(pnodewidth + 1, rect.Height)
                    Dim txtcolor As Color = Color.Black
                    Dim colfill As Color = Color.Transparent
                    If e.Node.Name = "701" Or e.Node.Name = "702" Then
                        nodefont = New Font(StringTable.GetString(4188), modShared.gFntStd.Size, FontStyle.Underline, GraphicsUnit.Point, 0)
                        If _accessLevel = 2 Then
                            If e.Node.IsSelected Then
                                txtcolor = Color.White
                            Else
                                txtcolor = Color.Blue
                            End If
                        Else
                            txtcolor = Color.Black
                        End If
                    Else
                        'Multiselect?
                        If (bMehrfach And liSelKnoten.Contains(e.Node) Or e.Node.IsSelected) Then
                            ' A focused tree uses the main highlight colour, with white text only
                            ' on the selected node; an unfocused tree shows every highlighted node
                            ' in the secondary colour with black text.
                            If HazardTree.Focused() Then
                                colfill = modShared.dgvColHlgt
                                If e.Node.IsSelected Then
                                    colfill = modShared.dgvColHlgt
                                    txtcolor = Color.White
                                End If
                            Else
                                colfill = modShared.dgvCol2ndHlgt
                                txtcolor = Color.Black
                            End If
                        End If
                    End If
                    e.Graphics.FillRectangle(New SolidBrush(colfill), rect)
                    ' The text is drawn at the node's bounds origin using the font chosen above,
                    ' which may be the underlined replacement.
                    e.Graphics.DrawString(e.Node.Text, nodefont, New SolidBrush(txtcolor), e.Node.Bounds.Left, e.Node.Bounds.Top)
                End If
                Exit Do

            Loop
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.GetString(6526))
        End Try

    End Sub
    ''' <summary>
    ''' This handles MouseDown, so the selection logic runs before the tree selects the clicked node.
    ''' </summary>
    Private Sub OnTreeViewMouseDown(sender As Object, e As MouseEventArgs) Handles HazardTree.MouseDown

        HandleTreeClick(e)

    End Sub
    ''' <summary>
    ''' Works out which node a mouse-down targets, makes it the tree's SelectedNode and keeps the
    ''' previous one as _anchorNode. It then updates liSelKnoten in multi-select mode, or checks for
    ''' a marker click in single-select mode, and finally calls RefreshSelection. A click on empty
    ''' space returns before anything changes.
    ''' </summary>
    Private Sub HandleTreeClick(e As MouseEventArgs)

        Try
            With HazardTree
                Dim hitTest As TreeViewHitTestInfo = .HitTest(e.Location)
                If hitTest.Node Is Nothing Then Exit Sub

                Dim nodeCopy As TreeNode
                ' A node stored in _pendingNode takes priority over the node under the mouse and
                ' is cleared here, so it applies to this click only.
                If _pendingNode IsNot Nothing Then
                    nodeCopy = _pendingNode
                Else
                    nodeCopy = hitTest.Node
                End If
                _pendingNode = Nothing
                If nodeCopy IsNot Nothing Then
                    _anchorNode = .SelectedNode
                    .SelectedNode = nodeCopy
                    _clickedOnMarker = False
                    ' In multi-select mode a click without Ctrl calls RestoreTreeSelection. With
                    ' Ctrl held, a level-5 node is toggled into or out of liSelKnoten, or a range
                    ' is selected if Shift is also held.
                    If bMehrfach Then
                        If Not My.Computer.Keyboard.CtrlKeyDown Then
                            RestoreTreeSelection()
                        Else
                            If .SelectedNode.Level = 5 Then
                                If _shiftPressed Then
                                    SelectRangeToAnchor()
                                Else
                                    ' On the first Ctrl+click the previously selected node is
                                    ' added to the empty list first; for example, Ctrl+clicking
                                    ' measure B while A was selected gives [A, B].
                                    If liSelKnoten.Count = 0 Then liSelKnoten.Add(_anchorNode)
                                    If liSelKnoten.Contains(nodeCopy) Then
                                        liSelKnoten.Remove(nodeCopy)
                                    Else
                                        liSelKnoten.Add(nodeCopy)
                                    End If
                                End If

                            Else
                                ' A Ctrl+click on a node above level 5 removes it if it is listed;
                                ' otherwise every entry that is not at level 5 is dropped.
                                ' Collecting them in xy first avoids changing liSelKnoten while it
                                ' is being enumerated.
                                If liSelKnoten.Contains(nodeCopy) Then
                                    liSelKnoten.Remove(nodeCopy)
                                Else
                                    Dim xy As New List(Of TreeNode)
                                    For Each node1 As TreeNode In liSelKnoten
                                        If Not node1.Level = 5 Then
                                            xy.Add(node1)
                                        End If
                                    Next
                                    For Each node1 As TreeNode In xy
                                        liSelKnoten.Remove(node1)
                                    Next
                                End If
                            End If
                        End If
                    End If

                    ' In single-select mode the list is cleared, and the code checks whether the
                    ' click fell within the _hitTolerance pixels just left of a level-5 node's
                    ' text. For example, with text starting at X=60 and a tolerance of 16, a click
                    ' at X=50 counts as a marker click and a click at X=40 does not.
                    If Not bMehrfach Then
                        .SelectedNode = nodeCopy
                        liSelKnoten.Clear()
                        Dim ms As Point
                        ms = MousePosition
                        Dim rec As Rectangle
                        rec = .SelectedNode.Bounds()
                        'Screen coordinates to Client coordinates
                        Dim pntmos As Point = .PointToClient(ms)
                        If hitTest.Node.Level = 5 Then
                            If pntmos.X < rec.X And pntmos.X > (rec.X - _hitTolerance) Then
                                _clickedOnMarker = True
                            End If
                        End If

                    End If
                End If

                RefreshSelection()
            End With

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.GetString(6526))
        End Try
    End Sub

    ''' <summary>
    ''' Central update after any selection change. It clears the measure controls and repaints the
    ''' tree, moves the yellow marker to the label for the selected level and reloads the measure
    ''' ids for the level-1 ancestor. It also toggles the redesign controls, updates the move, add
    ''' and delete buttons, and decides whether the measure is shown, toggled or opened for editing.
    ''' It expects HazardTree.SelectedNode to be set.
    ''' </summary>
    Private Sub RefreshSelection()

        Try

            controlsZuMassnahmenLeeren(False)
            With HazardTree
                ' Refresh followed by Update makes the owner-drawn highlights from DrawTreeNode
                ' repaint immediately.
                .Refresh()
            End With
            With HazardTree
                .Update()
            End With
            ' The previous level's label loses its yellow background before SelectedLabel is
            ' switched.
            SelectedLabel.BackColor = Color.Transparent
            Select Case HazardTree.SelectedNode.Level
                Case 0
                    SelectedLabel = lblBeurteilung
                Case 1
                    SelectedLabel = CategoryLabel
                Case 2
                    SelectedLabel = SectionLabel
                Case 3
                    SelectedLabel = HazardLabel
                Case 4
                    SelectedLabel = QuestionLabel
                Case 5
                    SelectedLabel = MeasureLabel
                    _isEditing = False
            End Select

            If HazardTree.SelectedNode.Level >= 1 Then

                Dim gtn As TreeNode = HazardTree.SelectedNode

                ' Climbs to the level-1 ancestor, whose Name must parse as an integer; that number
                ' is the key for both measure-id loads.
                Do While Not gtn.Level = 1
                    gtn = gtn.Parent
                Loop

                Dim speicher As Integer = Integer.Parse(gtn.Name)

                ' Cleared so the list is empty when LoadActiveMeasureIds runs for the newly
                ' selected category.
                _activeMeasureIds.Clear()


                LoadActiveMeasureIds(Integer.Parse(gtn.Name))

                LoadMeasureIds(Integer.Parse(gtn.Name))

            End If

            ' When uSp is 1 the redesign controls are shown. The button's Tag gets the last entry
            ' of _searchTerms found in the hazard text: the node itself at level 3, its parent at
            ' level 4 or its grandparent at level 5. The Tag stays empty if no term matches.
            If DirectCast(HazardTree.SelectedNode.Tag, ClKnotenInhalt).uSp = 1 Then
                RedesignButton.Visible = True
                RedesignHint.Visible = True

                RedesignButton.Tag = ""
                Dim sText As String = ""
                Select Case HazardTree.SelectedNode.Level
                    Case 3
                        sText = HazardTree.SelectedNode.Text
                    Case 4
                        sText = HazardTree.SelectedNode.Parent.Text
                    Case 5
                        sText = HazardTree.SelectedNode.Parent.Parent.Text
                End Select

                For iP As Integer = 0 To _searchTerms.Count - 1
                    If sText.Contains(_searchTerms.Item(iP)) Then
                        HelpTooltip.SetToolTip(RedesignButton, "Neukonzeption einer Maßnahme")
                        RedesignButton.Tag = _searchTerms.Item(iP)
                    End If
                Next
            Else
                RedesignButton.Visible = False
                RedesignHint.Visible = False

            End If


            SelectedLabel.BackColor = Color.Yellow


            UpdateMoveButtons()

            'Buttons zum Leben erwecken
            UpdateButtonsForLevel(CType(HazardTree.SelectedNode.Level, [Step]), DirectCast(HazardTree.SelectedNode.Tag, ClKnotenInhalt).TypNr)

            ' Outside level 5, single-select mode disables the measure group and both checkboxes,
            ' unchecks the checkboxes and hides the details panel; in multi-select mode they are
            ' left unchanged.
            If HazardTree.SelectedNode.Level <> 5 Then

                If Not bMehrfach Then

                    MeasureGroup.Enabled = False
                    chkUnterw.Enabled = False
                    chkUnterw.Checked = False
                    chkBetriebsa.Enabled = False
                    chkBetriebsa.Checked = False

                    MeasureDetailsPanel.Visible = False
                End If
            Else
                MeasureDetailsPanel.Visible = True


            End If

            If Not bMehrfach Then
                If HazardTree.SelectedNode.Level = 5 Then


                    ' A marker click (the mouse strip or Space) at access level 2 toggles the
                    ' measure. A filled measure is deleted; an empty one is filled through
                    ' GemeinsameMaßnahmenLesen and SaveMeasuresForSelection unless the checks
                    ' below refuse it.
                    If _clickedOnMarker And _accessLevel = 2 Then
                        If DirectCast(HazardTree.SelectedNode.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.ausgefüllteMaßnahme Then
                            DeleteMeasure()
                        Else

                            Dim bMassnahmeAnfuegen As Boolean = True


                            ' Applies only under a parent whose text contains "zu kon." and when
                            ' uSp is 1. Another empty measure is refused if the first child is
                            ' already filled and this is not the first child, or if this is the
                            ' first child and any sibling is filled.
                            If HazardTree.SelectedNode.Parent.Text.Contains("zu kon.") And DirectCast(HazardTree.SelectedNode.Tag, ClKnotenInhalt).uSp = 1 Then

                                If DirectCast(HazardTree.SelectedNode.Parent.Nodes(0).Tag, ClKnotenInhalt).TypNr = ZeilenTyp.ausgefüllteMaßnahme And HazardTree.SelectedNode.Index > 0 Then
                                    bMassnahmeAnfuegen = False
                                    MsgBox("Hier können keine weitren Leermaßnahmen eingefügt werden.", vbInformation, "Gefährdungsbeurteilung")
                                End If

                                If HazardTree.SelectedNode.Index = 0 Then
                                    For Each node1 As TreeNode In HazardTree.SelectedNode.Parent.Nodes
                                        If DirectCast(node1.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.ausgefüllteMaßnahme Then
                                            bMassnahmeAnfuegen = False
                                            MsgBox("Hier können keine weitren Leermaßnahmen eingefügt werden.", vbInformation, "Gefährdungsbeurteilung")
                                            Exit For
                                        End If
                                    Next
                                End If

                                ' For a later child when no sibling is filled yet, the user only
                                ' gets an OK-only notice naming the "Plan" or "Ausführ" stage
                                ' taken from the node text; the measure is added either way.
                                If bMassnahmeAnfuegen = True And HazardTree.SelectedNode.Index > 0 Then
                                    Dim keineLeereMs As Boolean = True
                                    For Each node1 As TreeNode In HazardTree.SelectedNode.Parent.Nodes
                                        If DirectCast(node1.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.ausgefüllteMaßnahme Then
                                            keineLeereMs = False
                                            Exit For
                                        End If
                                    Next

                                    If keineLeereMs Then

                                        Dim st As String = ""
                                        If HazardTree.SelectedNode.Text.Contains("Plan") Then
                                            st = "Plan"
                                        Else
                                            If HazardTree.SelectedNode.Text.Contains("Ausführ") Then
                                                st = "Ausführ"
                                            End If
                                        End If


                                        MsgBox("Neben den anderen Maßnahmen der " & st & "ung gibt es keine Maßnahme mit Details. Soll eine leere Maßnahme eingefügt werden?", MsgBoxStyle.OkOnly, "Hinweis")
                                    End If
                                End If
                            End If

                            If bMassnahmeAnfuegen Then
                                GemeinsameMaßnahmenLesen()
                                SaveMeasuresForSelection()
                                MeasureGroup.Enabled = True
                            End If
                        End If


                    Else

                        ' A plain selection of a level-5 node loads the shared measure data, and
                        ' the group is editable only when the measure is filled.
                        GemeinsameMaßnahmenLesen()
                        If DirectCast(HazardTree.SelectedNode.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.ausgefüllteMaßnahme Then
                            MeasureGroup.Enabled = True
                        Else
                            MeasureGroup.Enabled = False

                        End If
                    End If
                    Massnahmeanzeigen()

                End If
            Else
                ' In multi-select mode the measure group is enabled only once more than one node
                ' has been collected.
                If liSelKnoten.Count > 1 Then
                    MeasureGroup.Enabled = True
                Else
                    MeasureGroup.Enabled = False
                End If

            End If

            ' Selecting a hazard row runs EditRisk(False); a False result collapses the node.
            If DirectCast(HazardTree.SelectedNode.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.Gefährdung Then
                If Not EditRisk(False) Then
                    HazardTree.SelectedNode.Collapse()
                End If
            End If

            TextFormat(HazardTree.SelectedNode)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.GetString(6526))
        End Try
    End Sub

    ''' <summary>
    ''' Collects every visible level-5 node between the anchor and the selected node into
    ''' liSelKnoten. If the list is not empty, its last entry replaces the anchor. Nothing happens
    ''' if the anchor is missing, is the selected node or is not at level 5.
    ''' </summary>
    Private Sub SelectRangeToAnchor()
        Try
            If _anchorNode Is Nothing Then Exit Sub
            Dim DifCount As Integer = liSelKnoten.Count
            Dim counter As Integer = 0
            ' Equivalent to DifCount > 0.
            If Not DifCount <= counter Then
                _anchorNode = liSelKnoten(liSelKnoten.Count - 1)
            End If
            If _anchorNode Is Nothing Then Exit Sub
            If HazardTree.SelectedNode Is _anchorNode Then Exit Sub
            'Bereich ermitteln
            If _anchorNode.Level <> 5 Then Exit Sub
            Dim oben As Integer
            oben = _anchorNode.Bounds.Y
            Dim unten As Integer = HazardTree.SelectedNode.Bounds.Y
            liSelKnoten.Clear()

            Dim node1 As TreeNode
            ' Compares vertical positions: if the anchor is above the selection, the walk goes
            ' upward from the selection to the anchor, otherwise downward. For example, with the
            ' anchor at Y=40 and the selection at Y=100, the walk passes the nodes at Y=80 and
            ' Y=60 and adds those at level 5.
            If oben < unten Then
                node1 = HazardTree.SelectedNode.PrevVisibleNode
                ' The upward walk also stops at the first root node, while the downward walk stops
                ' only when it reaches the anchor.
                Do While Not node1 Is _anchorNode And Not node1 Is HazardTree.Nodes(0)
                    If node1.Level = 5 Then liSelKnoten.Add(node1)
                    node1 = node1.PrevVisibleNode
                Loop
            Else
                node1 = HazardTree.SelectedNode.NextVisibleNode
                Do While Not node1 Is _anchorNode
                    If node1.Level = 5 Then liSelKnoten.Add(node1)
                    node1 = node1.NextVisibleNode
                Loop
            End If
            ' The endpoints are added last, so the list ends with [..., anchor, selection].
            liSelKnoten.Add(_anchorNode)
            liSelKnoten.Add(HazardTree.SelectedNode)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.GetString(6526))
        End Try
    End Sub


    ''' <summary>
    ''' Runs on key release even though its name says KeyDown. Releasing Shift clears the range
    ''' flag. Releasing Ctrl prunes entries above level 5 when more than one level-5 node is
    ''' selected. Arrow keys in multi-select mode extend or shrink the selection, and any other key
    ''' in single-select mode clears the list. All keys except Shift, Ctrl, Escape/Cancel and Return
    ''' end with RefreshSelection.
    ''' </summary>
    Private Sub HandleTreeKeyDown(sender As Object, e As KeyEventArgs) Handles HazardTree.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.ShiftKey
                    _shiftPressed = False
                    Exit Sub
                Case Keys.ControlKey

                    If liSelKnoten.Count > 1 Then
                        Dim liKnoten As New List(Of TreeNode)
                        For Each node1 As TreeNode In liSelKnoten
                            If Not node1.Level = 5 Then
                                liKnoten.Add(node1)
                            End If

                        Next

                        ' The count difference is the number of level-5 entries; only when at
                        ' least two remain are the other entries removed and focus moved to
                        ' EmployeeComboBox.
                        If liSelKnoten.Count - liKnoten.Count > 1 Then
                            For Each node1 As TreeNode In liKnoten
                                liSelKnoten.Remove(node1)
                            Next
                            EmployeeComboBox.Select()
                        End If

                    End If

                    Exit Sub

                Case Keys.Escape, Keys.Cancel

                    Exit Sub
                Case Else
                    _clickedOnMarker = False
                    If bMehrfach Then
                        ' Up and Down move from the selected node to the previous or next visible
                        ' node. The current node is added to the list if missing, and a new
                        ' level-5 neighbour is added too. Moving onto a listed node whose text
                        ' matches the entry before last removes the current node, which shrinks
                        ' the range. The tree selection follows the move in every case.
                        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then

                            Dim up As TreeNode = HazardTree.SelectedNode.PrevVisibleNode
                            If e.KeyCode = Keys.Down Then
                                up = HazardTree.SelectedNode.NextVisibleNode
                            End If

                            If Not liSelKnoten.Contains(HazardTree.SelectedNode) Then liSelKnoten.Add(HazardTree.SelectedNode)
                            If up.Level = 5 Then

                                If liSelKnoten.Contains(up) Then
                                    If liSelKnoten.Count > 2 Then
                                        If liSelKnoten(liSelKnoten.Count - 2).Text = up.Text Then
                                            liSelKnoten.Remove(HazardTree.SelectedNode)
                                        End If
                                    End If
                                Else
                                    liSelKnoten.Add(up)
                                End If

                            End If
                            HazardTree.SelectedNode = up

                        End If

                    Else

                        liSelKnoten.Clear()
                        ' Space in single-select mode acts like a marker click, so
                        ' RefreshSelection toggles the measure.
                        If e.KeyCode = Keys.Space Then
                            _clickedOnMarker = True
                        End If

                    End If

            End Select

            ' Return is left out here because the KeyDown handler already handled it through
            ' UpdateNodeView.
            If e.KeyCode = Keys.Return Then Exit Sub

            RefreshSelection()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.GetString(6526))
        End Try
    End Sub

    ''' <summary>
    ''' Handles KeyDown on the tree: it records Shift for range selection and maps Return to
    ''' UpdateNodeView and Delete to DeleteSelectedNode, marking both as handled. Ctrl switches on
    ''' multi-select mode only at access level 2.
    ''' </summary>
    Private Sub OnFormKeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) _
        Handles HazardTree.KeyDown

        Try

            If e.KeyCode = Keys.ShiftKey Then _shiftPressed = True

            Select Case e.KeyCode
                Case Keys.Return
                    UpdateNodeView()
                    e.Handled = True
                Case Keys.Delete
                    DeleteSelectedNode()
                    e.Handled = True
                Case Keys.ControlKey
                    If _accessLevel = 2 Then
                        EnterMultiSelectMode()

                    End If

            End Select

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.GetString(6526))
        End Try
    End Sub

End Class
