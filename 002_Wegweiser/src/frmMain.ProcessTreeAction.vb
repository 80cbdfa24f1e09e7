' Pastes a pending action, obtained from HoleAktion, at the node selected in NavigationTree; it is
' run from a menu item, a context-menu item and a toolbar button. When the tree has focus, a
' structure node is re-attached or copied under the selected node, after checks on node colour,
' chapter levels, self-insertion and insertion below itself; the tree is then rebuilt with
' BuildTree. Otherwise the grid objects listed in the action are copied per active tab, and each
' copy is re-parented to the selected node. New ids go into the shared
' DatabaseUpdater.CopiedTargetIds and CopiedSourceIds lists, and BuildTable refreshes the grid.
' The action is cleared only after a complete run, so an early return leaves it pending.
Imports lorreVel

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Whether NavigationTree has focus picks between the structure path and the grid path; both
    ''' read the pending action through HoleAktion and go from the node in SelNode, captured once at
    ''' entry.
    ''' </summary>
    Private Sub ProcessTreeAction() Handles mnuKopieren.Click, cmsTable_Einfuegen.Click, tsEiMain.Click
        ' Declared outside the Try so each grid branch can reuse it to hold the id of the most
        ' recently created copy across loop iterations.
        Dim ObjektCountU As Integer
        Try
            Dim S As clAktionsStruktur = Nothing
            Dim SelNode As TreeNode = NavigationTree.SelectedNode
            ' The focus is read before any message box or rebuild can move it, so the branch
            ' choice stays fixed for the rest of the call.
            Dim TreeFocused As Boolean = NavigationTree.Focused
            If TreeFocused Then
                Dim NewTreeNode As TreeNode
                ' Without a selected node there is no paste target, so the handler stops here
                ' before SelNode.Tag is touched.
                If NavigationTree.SelectedNode Is Nothing Then
                    MsgBox(ResourceStrings.LookupString(316812), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
                ' Node tags hold record ids as text; they are later parsed with Integer.Parse and
                ' used in query strings, so a non-numeric tag ends in the Catch block.
                Dim ONodeID As String = SelNode.Tag.ToString
                Dim Ziel As Integer
                Dim DBUnten As DBDaten = New DBDaten(AppGlobals.FDB)
                ' Nodes drawn in the locked colour or the foreign colour of DatabaseUpdater are
                ' read-only targets, and nothing is written under them.
                If SelNode.ForeColor = DatabaseUpdater.LockedNodeColor OrElse SelNode.ForeColor = DatabaseUpdater.NodeColorForeign Then
                    MsgBox(ResourceStrings.LookupString(316885), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
                Dim Ursprung As Integer
                Dim Parent As Integer
                ' Both controls are hidden before any database work starts.
                pro5.Visible = False
                plewProz.Visible = False
                ' HoleAktion fills S with the pending action; when it leaves S as Nothing, nothing
                ' is waiting to be pasted and the handler returns.
                HoleAktion(S)
                If S Is Nothing Then Exit Sub
                ' Only two action keys are handled on the tree path; any other value of S.Aktion
                ' falls through the Select and goes on to clear the action.
                Select Case S.Aktion
                    Case ResourceStrings.LookupString(316420)
                        ' The record of the source node (S.AlteEinheit) is loaded first; if no row
                        ' comes back, the whole case is skipped without a message.
                        DBUnten.HoleDaten(ResourceStrings.LookupString(171073) + S.AlteEinheit, True, False)
                        If DBUnten.AnzahlZeilen > 0 Then
                            If Integer.Parse(DBUnten.Tabelle.Rows(0)(ResourceStrings.LookupString(274399)).ToString) = 0 Then 'keine letzte Ebene
                                MsgBox(ResourceStrings.LookupString(316729), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                                Exit Sub
                            Else
                                ' Ursprung and Ziel are chapter levels read from the same column
                                ' for source and target, and the rules below compare only these
                                ' two numbers.
                                Ursprung = Integer.Parse(DBUnten.Tabelle.Rows(0)(ResourceStrings.LookupString(1669)).ToString) 'Kapitelebene des Ursprungs
                                DBUnten.HoleDaten(ResourceStrings.LookupString(171073) + ONodeID, True, False)

                                Ziel = Integer.Parse(DBUnten.Tabelle.Rows(0)(ResourceStrings.LookupString(1669)).ToString) 'Kapitelebene des Zielobjektes

                                ' Not binds to the comparison, so this reads (Ziel <> 5) And
                                ' (Ursprung = 6): a level-6 source may only go under a level-5
                                ' target. Example: Ursprung 6 and Ziel 4 is refused here, while
                                ' Ursprung 6 and Ziel 5 passes on.
                                If (Not Ziel = 5) And Ursprung = 6 Then
                                    MsgBox(ResourceStrings.LookupString(316789), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                                    Exit Sub
                                Else
                                    ' These two messages do not return, so for a level-5 target
                                    ' with a source at level 5 or lower, or for a level-11 target,
                                    ' the handler skips the copy and reaches the code that clears
                                    ' the action.
                                    If Ziel = 5 And Ursprung <= 5 Then
                                        MsgBox(ResourceStrings.LookupString(318130), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                                    ElseIf Ziel = 11 Then
                                        MsgBox(ResourceStrings.LookupString(318177), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                                    Else
                                        Parent = GetNextSortIndex(S.AlteEinheit)
                                        'Parentknoten setzen
                                        Dim Adult As TreeNode = SelNode
                                        ' Climbs to the root, so that FindNodeByTag searches the
                                        ' whole tree from the top for the node whose tag matches
                                        ' the source id.
                                        Do While Adult.Parent IsNot Nothing
                                            Adult = Adult.Parent
                                        Loop
                                        ' Object.Equals is true only when the tag and
                                        ' S.AlteEinheit are equal values of the same type, so this
                                        ' catches pasting a node onto itself.
                                        If Equals(SelNode.Tag, S.AlteEinheit) Then
                                            MsgBox(ResourceStrings.LookupString(317973), MsgBoxStyle.Information, ResourceStrings.LookupString(321559)) 'Das Objekt darf sich nicht selbst aufnehmen
                                            Exit Sub
                                        End If
                                        Dim ParentNode As TreeNode = FindNodeByTag(Adult, S.AlteEinheit)
                                        'Kopieren in ein darunter liegendes Objekt ist untersagt
                                        Adult = SelNode
                                        ' Walks from the target upwards and compares each node,
                                        ' the target included, with the source node; a match means
                                        ' the target lies inside the source's subtree. The root is
                                        ' not compared, because the loop ends once a node has no
                                        ' parent.
                                        Do While Adult.Parent IsNot Nothing
                                            If Integer.Parse(Adult.Tag.ToString) = Integer.Parse(ParentNode.Tag.ToString) Then
                                                MsgBox(ResourceStrings.LookupString(318053), MsgBoxStyle.Information, ResourceStrings.LookupString(321559)) 'Das Objekt darf sich nicht in ein darunter liegendes kopieren
                                                Exit Sub
                                            End If
                                            Adult = Adult.Parent
                                        Loop

                                        Dim LieheLöschen As New List(Of Integer)
                                        ' Collects the tags of the source subtree; the list is
                                        ' filled here but not read again in this branch.
                                        CollectNodeTags(ParentNode, LieheLöschen)
                                        'Standardeinfügung ans Ende des Kapitels
                                        Dim Anzahl As Integer = SelNode.Nodes.Count
                                        ' The sort position goes after the whole subtree of the
                                        ' last child. Example: if GetNextSortIndex returns 20 for
                                        ' the last child and its collected subtree has 3 tags,
                                        ' Parent becomes 20 + 3 - 1 = 22. With no children, the
                                        ' position comes from the selected node itself.
                                        If Anzahl > 0 Then
                                            NewTreeNode = SelNode.Nodes(Anzahl - 1)
                                            Dim LieheLöschen1 As New List(Of Integer)
                                            CollectNodeTags(NewTreeNode, LieheLöschen1)

                                            Parent = GetNextSortIndex(NewTreeNode.Tag.ToString)
                                            Parent = Parent + LieheLöschen1.Count - 1
                                        Else
                                            Parent = GetNextSortIndex(NavigationTree.SelectedNode.Tag.ToString)
                                        End If

                                        'welches Objekt soll kopiert werden
                                        DBUnten.HoleDaten(ResourceStrings.LookupString(269839) + ONodeID, True, False)
                                        ' Reads the target's chapter from its record;
                                        ' UpdateTreeNodes receives that chapter plus one, so a
                                        ' target in chapter 3 gives the moved subtree chapter 4.
                                        Dim VarKopf As String = DBUnten.Tabelle.Rows(0)(ResourceStrings.LookupString(1695)).ToString
                                        ' Hands the source subtree, the numeric target id and the
                                        ' new chapter to PrintHelpers.UpdateTreeNodes, and
                                        ' BuildTree then redraws the tree from the stored data.
                                        PrintHelpers.UpdateTreeNodes(ParentNode, Integer.Parse(ONodeID.ToString), Integer.Parse(VarKopf) + 1)
                                        Parent = Parent + 1
                                        BuildTree()
                                    End If
                                End If
                            End If
                        End If

                    Case ResourceStrings.LookupString(316857)
                        ' ONodeID must parse as an integer here, or the parse throws and the error
                        ' handler reports it.
                        Dim Key As Integer = Integer.Parse(ONodeID)
                        DBUnten.HoleDaten(ResourceStrings.LookupString(318394) + Key.ToString, True, False)
                        Dim VarKopf As Integer = Integer.Parse(DBUnten.Tabelle.Rows(0)(ResourceStrings.LookupString(1695)).ToString) 'in welchem Kapitel befinde ich mich?
                        ' A target already in the chapter just below
                        ' DatabaseUpdater.MaxChapterIndex cannot take a copy, since the copied
                        ' subtree would need a further chapter.
                        If VarKopf = DatabaseUpdater.MaxChapterIndex - 1 Then
                            MsgBox(ResourceStrings.LookupString(318342), MsgBoxStyle.Information, ResourceStrings.LookupString(29299)) 'Kopie nicht möglich
                            Exit Sub
                        Else

                            DBUnten.HoleDaten(ResourceStrings.LookupString(171073) + S.AlteEinheit, True, False)
                            If DBUnten.AnzahlZeilen > 0 Then
                                Ursprung = Integer.Parse(DBUnten.Tabelle.Rows(0)(ResourceStrings.LookupString(1669)).ToString) 'Kapitelebene des Ursprungs
                                DBUnten.HoleDaten(ResourceStrings.LookupString(171073) + ONodeID, True, False)
                                Ziel = Integer.Parse(DBUnten.Tabelle.Rows(0)(ResourceStrings.LookupString(1669)).ToString) 'Kapitelebene des Ziels
                                ' A level-0 target refuses sources at levels 6, 7, 9 and 10; the
                                ' next test repeats the rule from the first action, which lets a
                                ' level-6 source go only under a level-5 target.
                                If Ziel = 0 And (Ursprung = 6 Or Ursprung = 9 Or Ursprung = 7 Or Ursprung = 10) Then
                                    MsgBox(ResourceStrings.LookupString(318229), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                                    Exit Sub
                                ElseIf Not Ziel = 5 And Ursprung = 6 Then
                                    MsgBox(ResourceStrings.LookupString(316789), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                                    Exit Sub
                                Else
                                    ' b starts True and turns False when a pairing of source and
                                    ' target levels is not allowed; s1 then holds the text that
                                    ' names the rejected kind and is placed inside the message.
                                    Dim b As Boolean = True
                                    Dim s1 As String = ""
                                    If Ursprung = 6 And Not Ziel = 5 And Not Ziel = 6 Then
                                        b = False
                                        s1 = ResourceStrings.LookupString(318312)
                                    ElseIf Ursprung = 9 And Not Ziel = 8 And Not Ziel = 9 Then
                                        b = False
                                        s1 = ResourceStrings.LookupString(318299)
                                    ElseIf Ursprung = 5 And Ziel = 5 Then
                                        b = False
                                        s1 = ResourceStrings.LookupString(43860)
                                    End If
                                    ' The message prefix depends on the target level. For level 5,
                                    ' a second prefix is used when s1 came from the
                                    ' level-5-into-level-5 rule. A target level outside 1 to 10
                                    ' matches no case, so the handler returns without a message.
                                    If b = False Then
                                        Select Case Ziel
                                            Case 1
                                                MsgBox(ResourceStrings.LookupString(318284) + s1 + ResourceStrings.LookupString(317587), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                                            Case 2
                                                MsgBox(ResourceStrings.LookupString(317583) + s1 + ResourceStrings.LookupString(317587), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                                            Case 3
                                                MsgBox(ResourceStrings.LookupString(317677) + s1 + ResourceStrings.LookupString(317587), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                                            Case 4
                                                MsgBox(ResourceStrings.LookupString(317633) + s1 + ResourceStrings.LookupString(317587), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                                            Case 5
                                                If String.Equals(s1, ResourceStrings.LookupString(43860)) Then
                                                    MsgBox(ResourceStrings.LookupString(317475) + s1 + ResourceStrings.LookupString(317587), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                                                Else
                                                    MsgBox(ResourceStrings.LookupString(317444) + s1 + ResourceStrings.LookupString(317587), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                                                End If
                                            Case 6
                                                MsgBox(ResourceStrings.LookupString(317542) + s1 + ResourceStrings.LookupString(317587), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                                            Case 7, 10
                                                MsgBox(ResourceStrings.LookupString(317509) + s1 + ResourceStrings.LookupString(317587), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                                            Case 8
                                                MsgBox(ResourceStrings.LookupString(317881) + s1 + ResourceStrings.LookupString(317587), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                                            Case 9
                                                MsgBox(ResourceStrings.LookupString(317854) + s1 + ResourceStrings.LookupString(317587), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                                        End Select
                                        Exit Sub
                                    Else
                                        ' As in the first action, this message does not return;
                                        ' the copy is skipped and the action is still cleared
                                        ' afterwards.
                                        If Ziel = 5 And Ursprung < 5 Then
                                            MsgBox(ResourceStrings.LookupString(317946), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                                        Else

                                            'Parentknoten setzen
                                            Dim Adult As TreeNode = SelNode
                                            Do While Adult.Parent IsNot Nothing
                                                Adult = Adult.Parent
                                            Loop
                                            ' The node for the source id is looked up from the
                                            ' root, so NeuObj is the source subtree wherever it
                                            ' sits in the tree.
                                            Dim NeuObj As TreeNode = FindNodeByTag(Adult, S.AlteEinheit) 'Zieleinheit suchen

                                            Dim blnKopieren As Boolean = False
                                            Adult = SelNode
                                            If String.Equals(ONodeID, NeuObj.Tag.ToString) Then
                                                MsgBox(ResourceStrings.LookupString(317737), MsgBoxStyle.Information, ResourceStrings.LookupString(321559)) 'das Objekt darf sich nicht selbst aufnehmen
                                                Exit Sub
                                            End If
                                            'Node-Parents abprüfen
                                            Do While Adult.Parent IsNot Nothing
                                                Adult = Adult.Parent
                                                If String.Equals(Adult.Tag.ToString, NeuObj.Tag.ToString) Then
                                                    blnKopieren = True
                                                    Exit Do
                                                End If
                                            Loop
                                            If blnKopieren Then
                                                MsgBox(ResourceStrings.LookupString(318053), MsgBoxStyle.Information, ResourceStrings.LookupString(321559)) 'das Objekt darf sich nicht in ein darunter liegendes kopieren
                                                Exit Sub
                                            End If

                                            Dim LieheLöschen As New List(Of Integer)
                                            CollectNodeTags(NeuObj, LieheLöschen)
                                            Dim Titel As Integer = LieheLöschen.Count

                                            'Standardeinfügung ans Ende des Kapitels
                                            Dim Anzahl As Integer = NavigationTree.SelectedNode.Nodes.Count
                                            ' Same placement rule as the first action: after the
                                            ' last child's full subtree, or at the next index of
                                            ' the target when it has no children.
                                            If Anzahl > 0 Then
                                                NewTreeNode = SelNode.Nodes(Anzahl - 1)
                                                Dim LieheLöschen1 As New List(Of Integer)
                                                CollectNodeTags(NewTreeNode, LieheLöschen1)

                                                Parent = GetNextSortIndex(NewTreeNode.Tag.ToString)
                                                Parent = Parent + LieheLöschen1.Count - 1

                                            Else
                                                Parent = GetNextSortIndex(ONodeID) 'in welcher Ebene befinde ich mich
                                            End If
                                            Dim AlteE As Integer
                                            Dim Neu As Boolean

                                            ' An id that is not numeric turns into -1 instead of
                                            ' throwing, and CopyNodeRowsRecursive gets -1 for it.
                                            Neu = Integer.TryParse(S.AlteEinheit, AlteE)
                                            If Not Neu Then AlteE = -1
                                            Dim NeueE As Integer
                                            Neu = Integer.TryParse(ONodeID, NeueE)
                                            If Not Neu Then NeueE = -1

                                            ' CopyNodeRowsRecursive writes the rows from the
                                            ' source id under the target id, starting at the
                                            ' computed sort position; BuildTree then reloads the
                                            ' tree with the new nodes.
                                            CopyNodeRowsRecursive(AlteE, NeueE, Parent)
                                            BuildTree()
                                        End If
                                    End If
                                End If
                            End If
                        End If
                End Select
            Else
                HoleAktion(S)
                If S Is Nothing Then Exit Sub
                ' The grid path needs a list of object ids in the action; without one there is
                ' nothing to paste.
                If S.ObjektID Is Nothing Then Exit Sub
                ' An access level below 2 makes the grid read-only for this paste and shows the
                ' protection message.
                If _gridAccessLevel < 2 Then
                    MsgBox(ResourceStrings.LookupString(316885), MsgBoxStyle.Information, ResourceStrings.LookupString(29299)) 'Schreibschutz
                    Exit Sub
                End If
                If S.Aktion = ResourceStrings.LookupString(316420) Then 'Kopieren
                    ' For the copy action, AssignSelectedObjects does the whole job; it still ends
                    ' with BuildTable and with clearing the action.
                    AssignSelectedObjects()
                Else

                    'alle anderen Module
                    Dim ab As String() = Split(S.ObjektID, ResourceStrings.LookupString(58150)) 'die IDs der untergeordneten Nodes
                    ' Guards against the same id appearing twice in the list: the first copy is
                    ' recorded here, and later repeats are skipped in the tabs that check this
                    ' list.
                    Dim processedKeys As New List(Of String) 'Liste aller bereits bearbeiteten Elemente

                    Dim DBUnten As DBDaten = New DBDaten(AppGlobals.FDB)
                    Dim bol As Boolean = False
                    ' The active tab decides which kind of record is copied and which column links
                    ' the new copy to the selected node.
                    Select Case AppGlobals.ActiveTab
                        Case AppGlobals.SelectedTabNames.Mitarbeiter
                            For i As Integer = 0 To ab.Count - 1
                                ' Each listed id is saved as a new entry under the selected node;
                                ' every entry uses the same pair of lookup keys for its tab.
                                SaveNewEntry(ResourceStrings.LookupString(321396), ResourceStrings.LookupString(14053), ab(i), SelNode.Tag.ToString, bol, False)
                            Next
                        Case AppGlobals.SelectedTabNames.Nachunternehmer
                            For i As Integer = 0 To ab.Count - 1
                                SaveNewEntry(ResourceStrings.LookupString(321353), ResourceStrings.LookupString(85257), ab(i), NavigationTree.SelectedNode.Tag.ToString, bol, False)
                            Next
                        Case AppGlobals.SelectedTabNames.Arbeitsmittel
                            For i As Integer = 0 To ab.Count - 1
                                SaveNewEntry(ResourceStrings.LookupString(321403), ResourceStrings.LookupString(49221), ab(i), NavigationTree.SelectedNode.Tag.ToString, bol, False)
                            Next
                        Case AppGlobals.SelectedTabNames.Arbeitsmittel2
                            For i As Integer = 0 To ab.Count - 1
                                SaveNewEntry(ResourceStrings.LookupString(321403), ResourceStrings.LookupString(49221), ab(i), SelNode.Tag.ToString, bol, False)
                            Next

                        Case AppGlobals.SelectedTabNames.PSA
                            For i As Integer = 0 To ab.Count - 1
                                SaveNewEntry(ResourceStrings.LookupString(321387), ResourceStrings.LookupString(49557), ab(i), SelNode.Tag.ToString, bol, False)
                            Next
                        Case AppGlobals.SelectedTabNames.Gefahrstoff
                            For i As Integer = 0 To ab.Count - 1
                                SaveNewEntry(ResourceStrings.LookupString(321369), ResourceStrings.LookupString(241406), ab(i), NavigationTree.SelectedNode.Tag.ToString, bol, False)
                            Next
                        Case AppGlobals.SelectedTabNames.DokumenteFirma
                            'Spezialfall Bezug auf Objektbaum
                            Dim DB As New DBDaten(AppGlobals.FDB)
                            ' Loads the row of the selected node; a null in the unit column
                            ' decides which of two reference kinds the new document rows point to.
                            DB.HoleDaten(ResourceStrings.LookupString(317811) + SelNode.Tag.ToString, True, False)
                            Dim innersql As String
                            Dim direkt As String
                            If DB.Tabelle.Rows(0)(ResourceStrings.LookupString(1747)) Is DBNull.Value Then
                                innersql = ResourceStrings.LookupString(81541) 'parent
                                direkt = SelNode.Tag.ToString
                            Else
                                innersql = ResourceStrings.LookupString(78720) 'objektbaum
                                direkt = DB.Tabelle.Rows(0)(ResourceStrings.LookupString(1747)).ToString
                            End If
                            For i As Integer = 0 To ab.Count - 1
                                DBUnten.HoleDaten(ResourceStrings.LookupString(320722) + ab(i), True, False)
                                Dim r As DataRow = DBUnten.Tabelle.Rows(0)
                                ' A fresh row is built from the loaded one: one column is filled
                                ' from a differently named source column, five are copied as they
                                ' are, and the last two carry the reference kind and the reference
                                ' id. Speichern writes each row right after it is added.
                                Dim neu As DataRow = DBUnten.Tabelle.NewRow
                                neu(ResourceStrings.LookupString(80282)) = r(ResourceStrings.LookupString(59691))
                                neu(ResourceStrings.LookupString(59683)) = r(ResourceStrings.LookupString(59683))
                                neu(ResourceStrings.LookupString(166185)) = r(ResourceStrings.LookupString(166185))
                                neu(ResourceStrings.LookupString(114882)) = r(ResourceStrings.LookupString(114882))
                                neu(ResourceStrings.LookupString(34775)) = r(ResourceStrings.LookupString(34775))
                                neu(ResourceStrings.LookupString(114739)) = r(ResourceStrings.LookupString(114739))
                                neu(ResourceStrings.LookupString(80362)) = innersql
                                neu(ResourceStrings.LookupString(36725)) = direkt
                                DBUnten.Tabelle.Rows.Add(neu)
                                DBUnten.Speichern("", Nothing)
                            Next
                        Case AppGlobals.SelectedTabNames.Unfaelle
                            ' The shared id lists are emptied before the loop, so after the paste
                            ' they hold only the copies made by this call.
                            DatabaseUpdater.CopiedTargetIds.Clear()
                            DatabaseUpdater.CopiedSourceIds.Clear()
                            For i As Integer = 0 To ab.Count - 1
                                If processedKeys.Contains(ab(i)) Then Continue For
                                ' CopyRecordAllColumns returns the id of the new record; that row
                                ' is then reloaded only to set its parent column to the selected
                                ' node.
                                ObjektCountU = DatabaseMaintenance.CopyRecordAllColumns(CType(ab(i), Integer))
                                DBUnten.HoleDaten(ResourceStrings.LookupString(317776) + ObjektCountU.ToString, False, False) 'für parent
                                DBUnten.Tabelle.Rows(0)(ResourceStrings.LookupString(81310)) = SelNode.Tag
                                ' Both shared lists grow by one entry per copy: the new record id
                                ' in one, the selected node's id in the other, so equal positions
                                ' belong together. DirectCast requires the tag to be a String.
                                DatabaseUpdater.CopiedTargetIds.Add(ObjektCountU)
                                DatabaseUpdater.CopiedSourceIds.Add(Integer.Parse(DirectCast(SelNode.Tag, String)))
                                processedKeys.Add(ab(i))
                                DBUnten.Speichern("", Nothing)
                            Next
                        Case AppGlobals.SelectedTabNames.Unterweisungen
                            DatabaseUpdater.CopiedTargetIds.Clear()
                            DatabaseUpdater.CopiedSourceIds.Clear()
                            For i As Integer = 0 To ab.Count - 1
                                If processedKeys.Contains(ab(i)) Then Continue For
                                ' Same pattern as the previous tab, but
                                ' CreateShiftedAssessmentCopy makes the new record.
                                ObjektCountU = DatabaseMaintenance.CreateShiftedAssessmentCopy(CType(ab(i), Integer), False)
                                DBUnten.HoleDaten(ResourceStrings.LookupString(320936) + ObjektCountU.ToString, False, False) 'für parent
                                DBUnten.Tabelle.Rows(0)(ResourceStrings.LookupString(81310)) = SelNode.Tag
                                DatabaseUpdater.CopiedTargetIds.Add(ObjektCountU)
                                DatabaseUpdater.CopiedSourceIds.Add(Integer.Parse(DirectCast(SelNode.Tag, String)))
                                processedKeys.Add(ab(i))
                                DBUnten.Speichern("", Nothing)
                            Next
                        Case AppGlobals.SelectedTabNames.Schulungen
                            DatabaseUpdater.CopiedTargetIds.Clear()
                            DatabaseUpdater.CopiedSourceIds.Clear()
                            For i As Integer = 0 To ab.Count - 1
                                If processedKeys.Contains(ab(i)) Then Continue For
                                ' CopyRecordShiftDates makes the copy here; the rest of the step
                                ' re-parents and records it as in the tabs above.
                                ObjektCountU = DatabaseMaintenance.CopyRecordShiftDates(CType(ab(i), Integer), False, 0)
                                DBUnten.HoleDaten(ResourceStrings.LookupString(319136) + ObjektCountU.ToString, False, False) 'für parent
                                DBUnten.Tabelle.Rows(0)(ResourceStrings.LookupString(81310)) = SelNode.Tag
                                DatabaseUpdater.CopiedTargetIds.Add(ObjektCountU)
                                DatabaseUpdater.CopiedSourceIds.Add(Integer.Parse(DirectCast(SelNode.Tag, String)))
                                processedKeys.Add(ab(i))
                                DBUnten.Speichern("", Nothing)
                            Next
                        Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung
                            DatabaseUpdater.CopiedTargetIds.Clear()
                            DatabaseUpdater.CopiedSourceIds.Clear()
                            For i As Integer = 0 To ab.Count - 1
                                If processedKeys.Contains(ab(i)) Then Continue For
                                ' DuplicateAssessment writes the new id into ObjektCountU; only a
                                ' positive id is re-parented, recorded and saved, and an id whose
                                ' copy gave no positive value is not added to processedKeys.
                                DatabaseMaintenance.DuplicateAssessment(CType(ab(i), Integer), ObjektCountU)
                                If ObjektCountU > 0 Then
                                    DBUnten.HoleDaten(ResourceStrings.LookupString(319221) + ObjektCountU.ToString, False, False) 'für parent
                                    DBUnten.Tabelle.Rows(0)(ResourceStrings.LookupString(81310)) = SelNode.Tag
                                    DatabaseUpdater.CopiedTargetIds.Add(ObjektCountU)
                                    DatabaseUpdater.CopiedSourceIds.Add(Integer.Parse(DirectCast(SelNode.Tag, String)))
                                    processedKeys.Add(ab(i))

                                    DBUnten.Speichern("", Nothing)
                                End If
                            Next
                        Case AppGlobals.SelectedTabNames.SiGePlanDirekt
                            Dim DB As New DBDaten(AppGlobals.FDB)
                            DB.HoleDaten(ResourceStrings.LookupString(317811) + SelNode.Tag.ToString, True, False)
                            ' These plans attach to the unit stored on the selected node's record;
                            ' without that unit nothing can be linked, so the paste stops before
                            ' any copy is made.
                            If DB.Tabelle.Rows(0)(ResourceStrings.LookupString(1747)) Is DBNull.Value Then
                                MsgBox(ResourceStrings.LookupString(319182), MsgBoxStyle.Information, ResourceStrings.LookupString(29299)) 'Einheit fehlt
                                Exit Sub
                            End If
                            DatabaseUpdater.CopiedTargetIds.Clear()
                            DatabaseUpdater.CopiedSourceIds.Clear()
                            For i As Integer = 0 To ab.Count - 1
                                If processedKeys.Contains(ab(i)) Then Continue For
                                Dim kopG As New clsKopAustausch
                                Dim DB1 As New DBDaten(AppGlobals.FDB)
                                DB1.HoleDaten(ResourceStrings.LookupString(319043) + CInt(ab(i)).ToString, True, False)
                                'Für nach dem Kopieren
                                Dim ursprg As String = DB1.Tabelle.Rows(0)(ResourceStrings.LookupString(35555)).ToString
                                kopG.KopiereSigeDirekt(CInt(ab(i)), ursprg, AppGlobals.FDB, AppGlobals.FDB, False, False, ObjektCountU)
                                If ObjektCountU > 0 Then
                                    ' The new plan is linked to the selected node's unit value,
                                    ' not to the node id as in the earlier tabs.
                                    DBUnten.HoleDaten(ResourceStrings.LookupString(35563) + ObjektCountU.ToString, False, False) 'für parent Einheit zuweisen
                                    DBUnten.Tabelle.Rows(0)(ResourceStrings.LookupString(319393)) = DB.Tabelle.Rows(0)(ResourceStrings.LookupString(1747)).ToString
                                    DatabaseUpdater.CopiedTargetIds.Add(ObjektCountU)
                                    DatabaseUpdater.CopiedSourceIds.Add(Integer.Parse(DirectCast(SelNode.Tag, String)))
                                    processedKeys.Add(ab(i))

                                    DBUnten.Speichern("", Nothing)
                                End If
                            Next
                        Case AppGlobals.SelectedTabNames.SiGePlanClassic, AppGlobals.SelectedTabNames.SiGePlanAlternative, AppGlobals.SelectedTabNames.SiGePlanNeu
                            Dim DB As New DBDaten(AppGlobals.FDB)
                            DB.HoleDaten(ResourceStrings.LookupString(317811) + SelNode.Tag.ToString, True, False)
                            If DB.Tabelle.Rows(0)(ResourceStrings.LookupString(1747)) Is DBNull.Value Then
                                MsgBox(ResourceStrings.LookupString(319182), MsgBoxStyle.Information, ResourceStrings.LookupString(29299)) 'Einheit fehlt
                                Exit Sub
                            End If
                            DatabaseUpdater.CopiedTargetIds.Clear()
                            DatabaseUpdater.CopiedSourceIds.Clear()
                            For i As Integer = 0 To ab.Count - 1
                                If processedKeys.Contains(ab(i)) Then Continue For
                                Dim kopG As New clsKopAustausch
                                Dim DB1 As New DBDaten(AppGlobals.FDB)
                                DB1.HoleDaten(ResourceStrings.LookupString(319403) + CInt(ab(i)).ToString, True, False)
                                'Für nach dem Kopieren
                                Dim ursprg As String = DB1.Tabelle.Rows(0)(ResourceStrings.LookupString(58040)).ToString
                                ' The inner Select chooses the copy routine for the plan variant:
                                ' Classic and Neu share KopiereSigeClassic and differ only in the
                                ' last argument, 0 or 2.
                                Select Case AppGlobals.ActiveTab
                                    Case AppGlobals.SelectedTabNames.SiGePlanClassic
                                        kopG.KopiereSigeClassic(CInt(ab(i)), ursprg, AppGlobals.FDB, AppGlobals.FDB, False, False, ObjektCountU, 0)
                                    Case AppGlobals.SelectedTabNames.SiGePlanAlternative
                                        Dim sichtbar As String = ""
                                        ' The Alternative variant first creates the new record to
                                        ' get its id, then copies in two parts; the second part
                                        ' runs only when the first returns True.
                                        kopG.NeuerSigeAlter(ursprg, ObjektCountU, sichtbar, False)
                                        If kopG.SGPAltTeil1KopierenAbbruch(CInt(ab(i)), ObjektCountU, AppGlobals.FDB, AppGlobals.FDB, False) = True Then kopG.SGPAltTeil2KopierenAbbruch(CInt(ab(i)), ObjektCountU, AppGlobals.FDB, AppGlobals.FDB, False)
                                    Case AppGlobals.SelectedTabNames.SiGePlanNeu
                                        kopG.KopiereSigeClassic(CInt(ab(i)), ursprg, AppGlobals.FDB, AppGlobals.FDB, False, False, ObjektCountU, 2)
                                End Select

                                If ObjektCountU > 0 Then
                                    DBUnten.HoleDaten(ResourceStrings.LookupString(84433) + ObjektCountU.ToString, False, False) 'für parent Einheit zuweisen
                                    DBUnten.Tabelle.Rows(0)(ResourceStrings.LookupString(319393)) = DB.Tabelle.Rows(0)(ResourceStrings.LookupString(1747)).ToString
                                    DatabaseUpdater.CopiedTargetIds.Add(ObjektCountU)
                                    DatabaseUpdater.CopiedSourceIds.Add(Integer.Parse(DirectCast(SelNode.Tag, String)))
                                    processedKeys.Add(ab(i))

                                    DBUnten.Speichern("", Nothing)
                                End If
                            Next
                        Case AppGlobals.SelectedTabNames.Unterlagen
                            Dim DB As New DBDaten(AppGlobals.FDB)
                            DB.HoleDaten(ResourceStrings.LookupString(317811) + SelNode.Tag.ToString, True, False)
                            If DB.Tabelle.Rows(0)(ResourceStrings.LookupString(1747)) Is DBNull.Value Then
                                MsgBox(ResourceStrings.LookupString(319182), MsgBoxStyle.Information, ResourceStrings.LookupString(29299)) 'Einheit fehlt
                                Exit Sub
                            End If
                            DatabaseUpdater.CopiedTargetIds.Clear()
                            DatabaseUpdater.CopiedSourceIds.Clear()
                            For i As Integer = 0 To ab.Count - 1
                                If processedKeys.Contains(ab(i)) Then Continue For
                                ' CopyAssessmentAndLinkDependents writes the new id into
                                ' ObjektCountU; a positive id is then linked to the selected
                                ' node's unit through its own column.
                                DatabaseMaintenance.CopyAssessmentAndLinkDependents(CInt(ab(i)), -1, ObjektCountU)
                                If ObjektCountU > 0 Then
                                    DBUnten.HoleDaten(ResourceStrings.LookupString(319482) + ObjektCountU.ToString, False, False) 'für parent Einheit zuweisen
                                    DBUnten.Tabelle.Rows(0)(ResourceStrings.LookupString(322403)) = DB.Tabelle.Rows(0)(ResourceStrings.LookupString(1747)).ToString
                                    DatabaseUpdater.CopiedTargetIds.Add(ObjektCountU)
                                    DatabaseUpdater.CopiedSourceIds.Add(Integer.Parse(DirectCast(SelNode.Tag, String)))
                                    processedKeys.Add(ab(i))

                                    DBUnten.Speichern("", Nothing)
                                End If
                            Next
                        Case AppGlobals.SelectedTabNames.Vorank
                        Case AppGlobals.SelectedTabNames.Aushang
                            Dim DB As New DBDaten(AppGlobals.FDB)
                            DB.HoleDaten(ResourceStrings.LookupString(317811) + SelNode.Tag.ToString, True, False)
                            If DB.Tabelle.Rows(0)(ResourceStrings.LookupString(1747)) Is DBNull.Value Then
                                MsgBox(ResourceStrings.LookupString(319182), MsgBoxStyle.Information, ResourceStrings.LookupString(29299)) 'Einheit fehlt
                                Exit Sub
                            End If
                            DatabaseUpdater.CopiedTargetIds.Clear()
                            DatabaseUpdater.CopiedSourceIds.Clear()
                            For i As Integer = 0 To ab.Count - 1
                                If processedKeys.Contains(ab(i)) Then Continue For
                                Dim Primary As Integer = CInt(ab(i))
                                Dim ErstelltK As String = ""
                                ' CopyAssessmentWithTodayDate returns the new id, and a positive
                                ' id is linked to the unit like the other unit-based tabs.
                                ObjektCountU = DatabaseMaintenance.CopyAssessmentWithTodayDate(Primary, ErstelltK, False)
                                If ObjektCountU > 0 Then
                                    DBUnten.HoleDaten(ResourceStrings.LookupString(319429) + ObjektCountU.ToString, False, False) 'für parent Einheit zuweisen
                                    DBUnten.Tabelle.Rows(0)(ResourceStrings.LookupString(319276)) = DB.Tabelle.Rows(0)(ResourceStrings.LookupString(1747)).ToString
                                    DatabaseUpdater.CopiedTargetIds.Add(ObjektCountU)
                                    DatabaseUpdater.CopiedSourceIds.Add(Integer.Parse(DirectCast(SelNode.Tag, String)))
                                    processedKeys.Add(ab(i))

                                    DBUnten.Speichern("", Nothing)
                                End If
                            Next
                        Case AppGlobals.SelectedTabNames.Qualifikationen
                        Case AppGlobals.SelectedTabNames.Referenten
                        Case AppGlobals.SelectedTabNames.Schulungsorte
                        Case AppGlobals.SelectedTabNames.MitarbeiterEinsatz
                        Case AppGlobals.SelectedTabNames.Baustellen
                        Case AppGlobals.SelectedTabNames.Objekte
                        Case AppGlobals.SelectedTabNames.Personaleinsatz
                        Case AppGlobals.SelectedTabNames.Firmenstruktur
                        Case AppGlobals.SelectedTabNames.SiGePlanModuleNeu
                        Case AppGlobals.SelectedTabNames.MobileGeraete
                        Case AppGlobals.SelectedTabNames.MobileVorgaenge
                        Case AppGlobals.SelectedTabNames.Arbeitsmittelpruefung
                        Case AppGlobals.SelectedTabNames.Begehungsprotokoll
                    End Select
                End If
                ' The grid is rebuilt once after all copies, whichever tab was active.
                BuildTable()
            End If
            ' Only reached after a complete run; every earlier Exit Sub, and every exception,
            ' leaves the action's fields as they are.
            S.ObjektID = Nothing  'erst Aktion löschen, wenn alle Schleifen zu Ende sind
            S.Aktion = Nothing
        Catch ex As Exception
            ' Any exception on either path is reported through clsJvErr.jvErr, and the action is
            ' not cleared.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313)) 'Struktur kopieren
        End Try
    End Sub

End Class
