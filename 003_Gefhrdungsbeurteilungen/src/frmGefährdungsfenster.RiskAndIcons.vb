' Handles the risk and icon side of the hazard tree: rating a selected hazard node, and keeping
' the type numbers and image keys of its ancestor nodes in step when children are marked or
' unmarked. EditRisk stores a rating through SaveRiskAssessment and restyles the node.
' RefreshNodeIcons walks upward after a selection and UpdateAncestorNodes walks upward after a
' deselection; each handles one level per call and then calls itself on the parent. Their
' decisions rest on HasMarkedChild, HasLinkedRecords and HasActiveMeasure, and the last reads
' _activeMeasureIds, which LoadActiveMeasureIds must have filled for the current chapter. The
' remaining routines load id lists, checkbox states and text dictionaries from the two database
' connections and stamp the last-change date.
Imports lorreVel
Partial Public Class frmGefährdungsfenster
    Inherits Form

    ''' <summary>
    ''' Versucht, eine Risikobewertung vorzunehmen
    ''' </summary>
    ''' <param name="nurEinknoten">True: das Risiko wird in jedem Fall abgefragt</param>
    ''' <returns>True, wenn der Knoten bearbeitet wurde</returns>
    Private Function EditRisk(Optional nurEinknoten As Boolean = False) As Boolean
        ' The result starts False and is set True only on paths that finish their work, so a
        ' cancelled dialog returns False.
        Try
            EditRisk = False
            'Risiko-Fenster zeigen
            Dim dlg As New RisikoFenster
            Dim frage As Boolean = False
            ' Below access level 2 the node is only expanded and True is returned; no rating is
            ' saved, and the node's type and icon stay as they are.
            If _accessLevel < 2 Then
                Dim aNode As TreeNode = HazardTree.SelectedNode
                aNode.Expand()
                EditRisk = True
                Exit Function
            End If
            Dim node As TreeNode = HazardTree.SelectedNode
            Dim mKap As Integer = -1
            'suche das Kapitel
            Dim aNode1 As TreeNode = node
            ' Walks up until a node with TypNr of 3 or less is reached; CInt then parses that
            ' node's Name as the chapter id passed to SaveRiskAssessment. If no such ancestor
            ' exists, the walk reaches Nothing and the exception handler reports it.
            Do While CType(aNode1.Tag, ClKnotenInhalt).TypNr > 3
                aNode1 = aNode1.Parent
            Loop
            mKap = CInt(aNode1.Name)
            ' The dialog is shown when the caller forces it with nurEinknoten or when the global
            ' gRisikoBewerten setting is on; otherwise the node gets the not-rated state without
            ' asking.
            If nurEinknoten Then
                frage = True
            ElseIf GefGlobales.gRisikoBewerten Then
                frage = True
            End If
            If frage Then
                ' Any dialog result other than OK leaves the node and the database untouched and
                ' returns False.
                If dlg.ShowDialog <> DialogResult.OK Then
                    Exit Function
                End If
                Dim r As Risiko = dlg.Risiko
                'Neuen Typ übertragen
                If CType(node.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.Gefährdung Then
                    ' The fourth argument tells SaveRiskAssessment whether the node still had the
                    ' plain Gefährdung type before this rating; every other argument is the same
                    ' in both branches.
                    SaveRiskAssessment(CType(node.Tag, ClKnotenInhalt).StammNr, r, CType(node.Tag, ClKnotenInhalt).SoderA, True, mKap)
                Else
                    SaveRiskAssessment(CType(node.Tag, ClKnotenInhalt).StammNr, r, CType(node.Tag, ClKnotenInhalt).SoderA, False, mKap)
                End If
                'Knoten markieren
                Select Case r
                    ' Each rating maps to one type and one GefZeilen row, used for both image
                    ' keys: KeineAngabe to row 11, Gering to 10, Mittel to 9 and Hoch to 8. A
                    ' Risiko value outside these four is saved but leaves the node's type and icon
                    ' unchanged.
                    Case Risiko.KeineAngabe
                        CType(node.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.GefährdungNochNichtBewertet
                        node.ImageKey = GefGlobales.GefZeilen(11).ZName
                        node.SelectedImageKey = GefGlobales.GefZeilen(11).ZName
                    Case Risiko.Gering
                        CType(node.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.GefährdungGering
                        node.ImageKey = GefGlobales.GefZeilen(10).ZName
                        node.SelectedImageKey = GefGlobales.GefZeilen(10).ZName
                    Case Risiko.Mittel
                        CType(node.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.GefährdungMittel
                        node.ImageKey = GefGlobales.GefZeilen(9).ZName
                        node.SelectedImageKey = GefGlobales.GefZeilen(9).ZName
                    Case Risiko.Hoch
                        CType(node.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.GefährdungGroß
                        node.ImageKey = GefGlobales.GefZeilen(8).ZName
                        node.SelectedImageKey = GefGlobales.GefZeilen(8).ZName
                End Select
                EditRisk = True
                node.Expand()
                Exit Function
            End If
            ' Without the dialog, KeineAngabe is stored only for nodes that still have the plain
            ' Gefährdung type. Nodes that were already rated keep their stored rating, but their
            ' type and icon are still reset to not-rated below.
            If CType(node.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.Gefährdung Then
                SaveRiskAssessment(CType(node.Tag, ClKnotenInhalt).StammNr, Risiko.KeineAngabe, CType(node.Tag, ClKnotenInhalt).SoderA, True, mKap)
            End If
            'Knoten markieren
            CType(node.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.GefährdungNochNichtBewertet
            node.ImageKey = GefGlobales.GefZeilen(11).ZName
            node.SelectedImageKey = GefGlobales.GefZeilen(11).ZName
            node.Expand()
            EditRisk = True
        Catch ex As Exception
            ' Errors are reported through clsJvErr. The function then returns whatever EditRisk
            ' held at that point, which is False unless the failure came after it was set True.
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try

    End Function
    ''' <summary>
    ''' Liest die aktiven IDs zum Kapitel aus der DB ein.
    ''' </summary>
    ''' <param name="Kapitel">Die ID des Kapitels</param>
    Private Sub LoadActiveMeasureIds(ByVal Kapitel As Integer)
        Try
            ' The list is cleared first so that it holds only ids of the given chapter; if a row
            ' fails to parse, the list keeps the ids read before that row.
            _activeMeasureIds.Clear()
            With New DBDaten(GefGlobales.GefVerbindung)
                .HoleDaten(StringTable.aya(55667) & Kapitel, True, False)
                For Each Rw As DataRow In .Tabelle.Rows
                    ' A row counts as active only when its flag column parses to a number above
                    ' zero. Zero or negative values are skipped, and a non-numeric value raises an
                    ' exception that stops the loop.
                    If Integer.Parse(Rw(StringTable.aya(55624)).ToString) > 0 Then
                        _activeMeasureIds.Add(Integer.Parse(Rw(StringTable.aya(6900)).ToString))
                    End If
                Next
            End With

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try

    End Sub
    ''' <summary>
    ''' Liest die IDs zum Kapitel aus der DB ein.
    ''' </summary>
    ''' <param name="Kapitel">Die ID des Kapitels</param>
    Private Sub LoadMeasureIds(Kapitel As Integer)
        Try
            With New DBDaten(GefGlobales.GefVerbindung)
                ' Unlike LoadActiveMeasureIds, this adds every returned row to
                ' _completedMeasureIds, with no flag filter.
                _completedMeasureIds.Clear()
                .HoleDaten(StringTable.aya(55694) & Kapitel, True, False)
                For Each Rw As DataRow In .Tabelle.Rows
                    _completedMeasureIds.Add(Integer.Parse(Rw(StringTable.aya(6900)).ToString))
                Next
            End With

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try

    End Sub
    ''' <summary>
    ''' Markiert die übergeordneten Knoten als gewählt und setzt ihre Symbole
    ''' </summary>
    ''' <param name="aNode">Knoten, dessen übergeordneter Knoten bearbeitet wird</param>
    ''' <param name="hasMark">True: ein untergeordneter Knoten ist bereits markiert</param>
    Private Sub RefreshNodeIcons(aNode As TreeNode, Optional hasMark As Boolean = False)
        Try
            ' Works on the parent of aNode, not on aNode itself, and each case moves up one level
            ' by calling itself with that parent, so one call from a leaf restyles the chain up to
            ' level 1. Once hasMark becomes True, it stays True for all higher levels.
            Dim ParentNode As TreeNode = aNode.Parent
            Select Case ParentNode.Level
                ' Level 1 ends the walk. The category becomes gewählteKategorie and gets row 20
                ' when highlighting is on and a mark is known, otherwise row 3.
                Case 1
                    ' HasMarkedChild checks only direct children, so a mark passed in from below
                    ' is kept and not checked again.
                    If Not hasMark AndAlso HasMarkedChild(ParentNode) Then hasMark = True
                    CType(ParentNode.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.gewählteKategorie
                    If hasMark And _highlightSelection Then
                        ParentNode.ImageKey = GefGlobales.GefZeilen(20).ZName
                        ParentNode.SelectedImageKey = GefGlobales.GefZeilen(20).ZName
                    Else
                        ParentNode.ImageKey = GefGlobales.GefZeilen(3).ZName
                        ParentNode.SelectedImageKey = GefGlobales.GefZeilen(3).ZName
                    End If

                ' The factor always becomes gewählterGefährdungsfaktor, whatever the mark; only
                ' the icon depends on it, row 21 when highlighted and row 5 otherwise.
                Case 2  'Gefährdungsfaktor aktivieren
                    If Not hasMark AndAlso HasMarkedChild(ParentNode) Then hasMark = True
                    CType(ParentNode.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.gewählterGefährdungsfaktor
                    If hasMark And _highlightSelection Then
                        ParentNode.ImageKey = GefGlobales.GefZeilen(21).ZName
                        ParentNode.SelectedImageKey = GefGlobales.GefZeilen(21).ZName
                    Else
                        ParentNode.ImageKey = GefGlobales.GefZeilen(5).ZName
                        ParentNode.SelectedImageKey = GefGlobales.GefZeilen(5).ZName
                    End If
                    RefreshNodeIcons(ParentNode, hasMark)  'aufrufen für den nächsten übergeordneten Knoten

                Case 3
                    ' Hazards whose type number is 12 or higher are left as they are, and the walk
                    ' stops here, so the factor and category above are not refreshed by this call.
                    If CType(ParentNode.Tag, ClKnotenInhalt).TypNr >= 12 Then Exit Sub
                    If Not hasMark AndAlso HasMarkedChild(ParentNode) Then hasMark = True
                    ' Each of the four rated types moves to its MitMaßnahmen counterpart.
                    ' Highlighted icons use rows 25 to 22 and plain icons rows 15 to 12, in the
                    ' order not rated, low, medium, high. Example: a GefährdungMittel hazard with
                    ' a marked child and highlighting on becomes GefährdungMittelMitMaßnahmen with
                    ' row 23.
                    If hasMark And _highlightSelection Then
                        Select Case CType(ParentNode.Tag, ClKnotenInhalt).TypNr
                            Case ZeilenTyp.GefährdungNochNichtBewertet
                                CType(ParentNode.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.GefährdungNochNichtBewertetMitMaßnahmen
                                ParentNode.ImageKey = GefGlobales.GefZeilen(25).ZName
                                ParentNode.SelectedImageKey = GefGlobales.GefZeilen(25).ZName
                            Case ZeilenTyp.GefährdungGering
                                CType(ParentNode.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.GefährdungGeringMitMaßnahmen
                                ParentNode.ImageKey = GefGlobales.GefZeilen(24).ZName
                                ParentNode.SelectedImageKey = GefGlobales.GefZeilen(24).ZName
                            Case ZeilenTyp.GefährdungMittel
                                CType(ParentNode.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.GefährdungMittelMitMaßnahmen
                                ParentNode.ImageKey = GefGlobales.GefZeilen(23).ZName
                                ParentNode.SelectedImageKey = GefGlobales.GefZeilen(23).ZName
                            Case ZeilenTyp.GefährdungGroß
                                CType(ParentNode.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.GefährdungGroßMitMaßnahmen
                                ParentNode.ImageKey = GefGlobales.GefZeilen(22).ZName
                                ParentNode.SelectedImageKey = GefGlobales.GefZeilen(22).ZName
                        End Select
                    Else
                        Select Case CType(ParentNode.Tag, ClKnotenInhalt).TypNr
                            Case ZeilenTyp.GefährdungNochNichtBewertet
                                CType(ParentNode.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.GefährdungNochNichtBewertetMitMaßnahmen
                                ParentNode.ImageKey = GefGlobales.GefZeilen(15).ZName
                                ParentNode.SelectedImageKey = GefGlobales.GefZeilen(15).ZName
                            Case ZeilenTyp.GefährdungGering
                                CType(ParentNode.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.GefährdungGeringMitMaßnahmen
                                ParentNode.ImageKey = GefGlobales.GefZeilen(14).ZName
                                ParentNode.SelectedImageKey = GefGlobales.GefZeilen(14).ZName
                            Case ZeilenTyp.GefährdungMittel
                                CType(ParentNode.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.GefährdungMittelMitMaßnahmen
                                ParentNode.ImageKey = GefGlobales.GefZeilen(13).ZName
                                ParentNode.SelectedImageKey = GefGlobales.GefZeilen(13).ZName
                            Case ZeilenTyp.GefährdungGroß
                                CType(ParentNode.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.GefährdungGroßMitMaßnahmen
                                ParentNode.ImageKey = GefGlobales.GefZeilen(12).ZName
                                ParentNode.SelectedImageKey = GefGlobales.GefZeilen(12).ZName
                        End Select
                    End If
                    ' Check state 1 is set, and the upward walk continues, for every hazard that
                    ' gets here, even one whose type matched none of the four cases and so kept
                    ' its type and icon.
                    SetNodeCheckState(ParentNode, 1)
                    RefreshNodeIcons(ParentNode, hasMark)  'aufrufen für den nächsten Knoten

                Case 4
                    ' Only an unselected Frage node is processed; a question that is already
                    ' GewählteFrage, or has any other type, stops the walk.
                    If CType(ParentNode.Tag, ClKnotenInhalt).TypNr <> ZeilenTyp.Frage Then Exit Sub
                    ' The question sits at level 4, so three Parent steps reach the level-1 node
                    ' whose Name is the chapter id used for the search check.
                    Dim intKap As Integer = CInt(ParentNode.Parent.Parent.Parent.Name)
                    CType(ParentNode.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.GewählteFrage
                    ' A match from CheckNodeMatchesSearch sets hasMark, which is then passed up to
                    ' the hazard, the factor and the category.
                    If CheckNodeMatchesSearch(intKap, ParentNode, StringTable.aya(7627)) Then hasMark = True
                    If hasMark And _highlightSelection Then
                        ParentNode.ImageKey = GefGlobales.GefZeilen(26).ZName
                        ParentNode.SelectedImageKey = GefGlobales.GefZeilen(26).ZName
                    Else
                        ParentNode.ImageKey = GefGlobales.GefZeilen(17).ZName
                        ParentNode.SelectedImageKey = GefGlobales.GefZeilen(17).ZName
                    End If
                    RefreshNodeIcons(ParentNode, hasMark)  'aufrufen für den nächsten Knoten

                ' When the parent is the level-0 root, nothing is changed and the walk ends.
                Case 0

            End Select
        Catch ex As Exception
            ' Exceptions are reported and end the walk at that level, including the Nothing parent
            ' that occurs when aNode is itself a root node.
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try

    End Sub
    ''' <summary>
    ''' Überprüft, ob ein untergeordneter Knoten als gewählt markiert ist.
    ''' </summary>
    ''' <param name="aNode"></param>
    ''' <returns>True, wenn ein untergeordneter Knoten markiert ist</returns>
    Private Function HasMarkedChild(aNode As TreeNode) As Boolean
        ' Exceptions are swallowed silently, and the function then returns its default value of
        ' False.
        Try
            Dim mfound As Boolean = False
            For Each Node As TreeNode In aNode.Nodes
                ' A child counts as marked when its ImageKey ends with a fixed suffix; only direct
                ' children are checked, not grandchildren.
                If Node.ImageKey.ToString.EndsWith(StringTable.aya(55775)) Then
                    mfound = True
                    Exit For
                End If
            Next
            HasMarkedChild = mfound
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Setzt die übergeordneten Knoten zurück, wenn keine Markierung mehr vorliegt
    ''' </summary>
    ''' <param name="aNode"></param>
    Private Sub UpdateAncestorNodes(aNode As TreeNode)
        Try
            ' Works as the counterpart of RefreshNodeIcons for deselection. It starts at the
            ' parent of aNode, reverts that parent only when nothing below it is still selected,
            ' and moves up by calling itself; any early Exit Sub leaves all higher ancestors as
            ' they were.
            Dim ParentNode As TreeNode = aNode.Parent
            Dim kap As Integer = -1
            'suche das Kapitel
            Dim kapNode As TreeNode = ParentNode
            ' Uses the same chapter search as EditRisk, starting from the parent; the chapter id
            ' feeds HasLinkedRecords and LoadActiveMeasureIds.
            Do While CType(kapNode.Tag, ClKnotenInhalt).TypNr > 3
                kapNode = kapNode.Parent
            Loop
            kap = CInt(kapNode.Name)
            Select Case ParentNode.Level
                Case 4
                    ' A question that still has linked records for its chapter stays selected, and
                    ' the walk stops.
                    If HasLinkedRecords(ParentNode, kap) Then Exit Sub

                    'Knoten markieren
                    CType(ParentNode.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.Frage
                    ParentNode.ImageKey = GefGlobales.GefZeilen(16).ZName
                    ParentNode.SelectedImageKey = GefGlobales.GefZeilen(16).ZName

                    UpdateAncestorNodes(ParentNode)
                    Exit Sub
                Case 3  'Gefährdung markieren
                    'Überprüfung ob bereits Fragen aktiviert wurden
                    Dim mFrage As Boolean = False
                    ' The loop does not break early; any child of type GewählteFrage keeps the
                    ' hazard selected and stops the walk.
                    For Each bNode As TreeNode In ParentNode.Nodes
                        If CType(bNode.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.GewählteFrage Then mFrage = True
                    Next
                    If mFrage Then Exit Sub
                    'Knoten markieren
                    CType(ParentNode.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.Gefährdung
                    ' The hazard falls back to plain Gefährdung with row 6, which drops any
                    ' earlier rating type, and its check state is cleared to 0.
                    ParentNode.ImageKey = GefGlobales.GefZeilen(6).ZName
                    ParentNode.SelectedImageKey = GefGlobales.GefZeilen(6).ZName
                    SetNodeCheckState(ParentNode, 0)
                    ' The active ids are reloaded here, before moving up, because the level-2 step
                    ' that follows calls HasActiveMeasure, which reads _activeMeasureIds.
                    LoadActiveMeasureIds(kap)

                    UpdateAncestorNodes(ParentNode)
                    Exit Sub

                Case 2  'Gefährdungsfaktor aktivieren
                    ' A factor with no active measure reverts to Gefährdungsfaktor with row 4.
                    ' Otherwise its type is kept and only its icon is chosen below.
                    If Not HasActiveMeasure(ParentNode) Then
                        CType(ParentNode.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.Gefährdungsfaktor
                        ParentNode.ImageKey = GefGlobales.GefZeilen(4).ZName
                        ParentNode.SelectedImageKey = GefGlobales.GefZeilen(4).ZName
                        UpdateAncestorNodes(ParentNode)
                        Exit Sub
                    End If
                    ' checken ob gewählte Gefährdung vorhanden ist um Faktor aktiv darzustellen
                    Dim m3 As Boolean = False
                    For Each bNode As TreeNode In ParentNode.Nodes
                        ' A child counts when the text form of its TypNr contains a fixed fragment
                        ' and its SelectedImageKey ends with the same suffix that HasMarkedChild
                        ' checks.
                        If CType(bNode.Tag, ClKnotenInhalt).TypNr.ToString.Contains(StringTable.aya(7834)) AndAlso bNode.SelectedImageKey.EndsWith(StringTable.aya(55775)) Then
                            m3 = True
                            Exit For
                        End If
                    Next
                    If m3 And _highlightSelection Then
                        ParentNode.ImageKey = GefGlobales.GefZeilen(21).ZName
                        ParentNode.SelectedImageKey = GefGlobales.GefZeilen(21).ZName
                    Else
                        ParentNode.ImageKey = GefGlobales.GefZeilen(5).ZName
                        ParentNode.SelectedImageKey = GefGlobales.GefZeilen(5).ZName
                    End If
                    UpdateAncestorNodes(ParentNode)
                    Exit Sub

                Case 1
                    ' checken ob gewählter Faktor vorhanden ist um Kategorie aktiv darzustellen
                    Dim m3 As Boolean = False
                    For Each bNode As TreeNode In ParentNode.Nodes
                        If CType(bNode.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.gewählterGefährdungsfaktor Then
                            m3 = True
                            Exit For
                        End If
                    Next
                    ' A category with no child of type gewählterGefährdungsfaktor reverts to
                    ' Kategorie with row 2. Level 1 is the top of the walk, so nothing follows.
                    If Not m3 Then  ' Kategorie markieren da kein Faktor aktiviert
                        CType(ParentNode.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.Kategorie
                        ParentNode.ImageKey = GefGlobales.GefZeilen(2).ZName
                        ParentNode.SelectedImageKey = GefGlobales.GefZeilen(2).ZName
                        Exit Sub
                    End If
                    Dim mDBktabelle As New DBDaten(GefGlobales.GefVerbindung)
                    mDBktabelle.HoleDaten(StringTable.aya(42573) & ParentNode.Name, True, False)
                    ' If the query by the category's Name returns no rows, the category keeps its
                    ' current type and icon.
                    If mDBktabelle.Tabelle.Rows.Count <= 0 Then Exit Sub
                    ' With rows present, the category becomes gewählteKategorie with row 20 only
                    ' when TableMatchesSearch accepts the table and highlighting is on. Every
                    ' other case sets Kategorie with row 3, which differs from the row 2 used when
                    ' no factor is selected.
                    If TableMatchesSearch(mDBktabelle.Tabelle) And _highlightSelection Then
                        CType(ParentNode.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.gewählteKategorie
                        ParentNode.ImageKey = GefGlobales.GefZeilen(20).ZName
                        ParentNode.SelectedImageKey = GefGlobales.GefZeilen(20).ZName
                    Else
                        CType(ParentNode.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.Kategorie
                        ParentNode.ImageKey = GefGlobales.GefZeilen(3).ZName
                        ParentNode.SelectedImageKey = GefGlobales.GefZeilen(3).ZName
                    End If
            End Select

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try

    End Sub
    ''' <summary>
    ''' Überprüft, ob zum Knoten ein aktiver Eintrag vorhanden ist
    ''' </summary>
    ''' <param name="aNode"></param>
    ''' <returns></returns>
    Private Function HasActiveMeasure(aNode As TreeNode) As Boolean
        ' False is the answer both when no row matches and after any failure.
        HasActiveMeasure = False
        Dim mStamm As Integer
        Dim mdt As DataTable
        Try
            Dim mdbTab As New DBDaten(GefGlobales.GefVerbindung)
            Dim muTab As New DBDaten(GefGlobales.DATBAUNEU)
            mStamm = (CType(aNode.Tag, ClKnotenInhalt).StammNr)
            ' SoderA 0 selects the DATBAUNEU connection and one query; any other value selects
            ' GefVerbindung and a different query. Both results carry the id column checked below.
            If CType(aNode.Tag, ClKnotenInhalt).SoderA = 0 Then
                muTab.HoleDaten(StringTable.aya(55760) & mStamm, True, False)
                mdt = muTab.Tabelle
            Else
                mdbTab.HoleDaten(StringTable.aya(55319) & mStamm, True, False)
                mdt = mdbTab.Tabelle
            End If

            For Each aRw As DataRow In mdt.Rows
                ' Relies on _activeMeasureIds having been filled for the current chapter by
                ' LoadActiveMeasureIds; with an empty list the result is always False.
                If _activeMeasureIds.Contains(Integer.Parse(aRw(StringTable.aya(2850)).ToString)) Then
                    HasActiveMeasure = True
                    Exit For
                End If
            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Überprüft, ob zum Knoten und zum Kapitel Datensätze vorhanden sind
    ''' </summary>
    ''' <param name="Node"></param>
    ''' <param name="Kapitel"></param>
    ''' <returns></returns>
    Private Function HasLinkedRecords(Node As TreeNode, Kapitel As Integer) As Boolean
        Try
            Dim mge As DBDaten
            Dim mStamm As Integer = (CType(Node.Tag, ClKnotenInhalt).StammNr)
            mge = New DBDaten(GefGlobales.GefVerbindung)
            ' The query text joins the node's StammNr and the chapter id with a fixed separator.
            ' Any returned row makes the answer True, and a failure answers False after it is
            ' reported.
            mge.HoleDaten(StringTable.aya(55362) & mStamm & StringTable.aya(5408) & Kapitel, True, False)
            If mge.AnzahlZeilen > 0 Then Return True
            Return False
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the question rows of the chapter and sorts each into one of two dictionaries keyed by
    ''' its fetched text: ARvJ when the text lookup reports jnja as True, ARvN otherwise.
    ''' </summary>
    Private Sub FillTextDictionaries(kap As Integer, ByRef ARvN As SortedDictionary(Of String, Integer), ByRef ARvJ As SortedDictionary(Of String, Integer), maxFragen As Integer) 'Texte in die Listen einlesen
        Dim jnja As Boolean
        Try
            Dim mgt As DataTable
            ' A maxFragen of 1 reads from GefVerbindung; any other value reads from DATBAUNEU with
            ' a different query.
            If maxFragen = 1 Then
                Dim mg As New DBDaten(GefGlobales.GefVerbindung)
                mg.HoleDaten(StringTable.aya(55452) & kap, True, False)
                mgt = mg.Tabelle
            Else
                Dim mb As New DBDaten(GefGlobales.DATBAUNEU)
                mb.HoleDaten(StringTable.aya(30989) & kap, True, False)
                mgt = mb.Tabelle
                If mb.AnzahlZeilen = 1 Then
                    Dim autFragennummer As Integer = Integer.Parse(mb.Tabelle.Rows(0).Item(StringTable.aya(31062)).ToString)
                End If
            End If
            Dim Frage As String = ""

            'muss die Antwort heraussuchen
            For Each aRw As DataRow In mgt.Rows
                Dim gelb As Boolean = False
                ' For each row, the text and the jnja flag are fetched from DATBAUNEU using the
                ' number in the row's id column.
                GefGlobales.GefBUHoleTextGelbBest(GefGlobales.DATBAUNEU, Integer.Parse(aRw(StringTable.aya(31062)).ToString), Frage, jnja, gelb, False, False)
                If jnja Then
                    ' The two dictionaries take their value from different columns.
                    ' SortedDictionary.Add throws on a text that is already present, so a
                    ' duplicate text reports an error and skips all remaining rows, leaving both
                    ' dictionaries partly filled.
                    ARvJ.Add(Frage, Integer.Parse(aRw(StringTable.aya(31062)).ToString))
                Else
                    ARvN.Add(Frage, Integer.Parse(aRw(StringTable.aya(4564)).ToString))
                End If
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub
    ''' <summary>
    ''' Liest zum aktuellen Knoten den Datensatz und setzt die Checkboxen und das Textfeld.
    ''' </summary>
    ''' <param name="aNode"></param>
    Private Sub LoadCheckboxStates(aNode As TreeNode)
        Try
            ' Both Tags are reset to 0 first and set to 1 only for a box loaded as checked, so
            ' after this call each Tag records the stored state.
            chkUnterw.Tag = 0
            chkBetriebsa.Tag = 0
            Dim mga As Integer = (CType(aNode.Tag, ClKnotenInhalt).SoderA)
            Dim mdb As DataTable
            ' SoderA 0 reads from DATBAUNEU and hides the additional-regulations label and text
            ' box; any other value reads from GefVerbindung and shows them.
            If mga = 0 Then
                With New DBDaten(GefGlobales.DATBAUNEU)
                    .HoleDaten(StringTable.aya(55513) & CType(aNode.Tag, ClKnotenInhalt).StammNr, True, False)
                    mdb = .Tabelle
                End With
                AdditionalRegulationsLabel.Visible = False
                AdditionalRegulationsTextBox.Visible = False

            Else
                With New DBDaten(GefGlobales.GefVerbindung)
                    .HoleDaten(StringTable.aya(19964) & CType(aNode.Tag, ClKnotenInhalt).StammNr, True, False)
                    mdb = .Tabelle
                End With
                AdditionalRegulationsLabel.Visible = True
                AdditionalRegulationsTextBox.Visible = True

                ' The text is set only when exactly one row is found. Otherwise the text box keeps
                ' its previous content, and the boxes are cleared below.
                If mdb.Rows.Count = 1 Then
                    AdditionalRegulationsTextBox.Text = mdb.Rows(0).Item(StringTable.aya(6073)).ToString
                End If
            End If

            ' Without exactly one row both boxes are cleared, and their Tags stay 0.
            If mdb.Rows.Count = 1 Then
                Dim ckrb As Boolean
                ' A DBNull field counts as False; otherwise CBool converts the stored value. A
                ' value that CBool cannot convert raises an exception, which leaves the second box
                ' as it was.
                If mdb.Rows(0).Item(StringTable.aya(6095)) Is DBNull.Value Then ckrb = False Else ckrb = CBool(mdb.Rows(0).Item(StringTable.aya(6095)))

                If ckrb Then
                    chkUnterw.Checked = True : chkUnterw.Tag = 1
                Else
                    chkUnterw.Checked = False
                End If

                If mdb.Rows(0).Item(StringTable.aya(6143)) Is DBNull.Value Then ckrb = False Else ckrb = CBool(mdb.Rows(0).Item(StringTable.aya(6143)))
                If ckrb Then
                    chkBetriebsa.Checked = True : chkBetriebsa.Tag = 1
                Else
                    chkBetriebsa.Checked = False
                End If
            Else
                chkUnterw.Checked = False
                chkBetriebsa.Checked = False
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub
    'Speichern und Setzen des Datums auf letzte Änderung
    Private Sub MarkLastChange(key As Integer, value As Integer)
        Try
            With New DBDaten(GefGlobales.GefVerbindung)
                ' The Boolean result of the command is not checked, so the last-change date below
                ' is stamped even when the command reports failure; only an exception skips the
                ' stamp.
                Dim b As Boolean = .pfcSqlCmd(StringTable.aya(55531) & key & StringTable.aya(5408) & value, False)
            End With
            Dim rtrt As DateTime = Now
            ' Only the date part of the current time is passed, so every change made on the same
            ' day stores the same value.
            Datenbankzugriffe.SetzeLetzteÄnderung(rtrt.Date, GefGlobales.GefVerbindung)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub
    'Setzen des Datums auf letzte Änderung
    Private Sub MarkSelectedNodeChanged()
        Try
            Dim aNode1 As TreeNode = HazardTree.SelectedNode
            Dim Name As String = aNode1.Name
            Dim Kapitel As String = Name
            Dim dbTab As New DBDaten(GefGlobales.GefVerbindung)
            ' The command runs only for category nodes, selected or not, and CInt needs the node's
            ' Name to be numeric; a non-numeric name raises an exception that also skips the date
            ' stamp. For every other node type, the date is stamped without running a command.
            If CType(aNode1.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.Kategorie Or CType(aNode1.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.gewählteKategorie Then
                dbTab.pfcSqlCmd(StringTable.aya(56064) & CInt(Kapitel), False)
            End If
            Dim rtrt As DateTime = Now
            Datenbankzugriffe.SetzeLetzteÄnderung(rtrt.Date, GefGlobales.GefVerbindung)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try

    End Sub

End Class
