' Manages the hazard tree on the assessment form: it reorders top-level entries, fills branches
' only when they are expanded, adds categories returned through the Modulauswahl event and resets
' a measure. Expanding a node runs BeforeExpand, then Aufklappen, then LoadChildNodes.
' LoadChildNodes replaces the placeholder child named "-1" with rows read from the database, and
' gives each new node its own placeholder so that the next level loads only on demand. Each node's
' state is the ClKnotenInhalt object in its Tag; its TypNr, StammNr, SoderA and uSp fields choose
' the icons, the queries and which actions apply. Moves persist through AutoSpeichern and
' deletions through MarkLastChange, and the move buttons also depend on _accessLevel.
Imports Basisklassen
Imports lorreVel
Partial Public Class frmGefährdungsfenster
    Inherits System.Windows.Forms.Form

#Region "Variablen"
    ''' <summary>
    ''' ApplyModuleSelection raises this with three arguments: a list of the current categories, an
    ''' empty dictionary for the handler to fill with entries to add, and the text of txtName.
    ''' </summary>
    Public Event Modulauswahl As ModulauswahlEventHandler

    ''' <summary>
    ''' Set to True at the start of each BeforeExpand.
    ''' </summary>
    Private _isInitializing As Boolean

#End Region 'Variablen
#Region "Sonstige Steuerelementereignisse"
    ''' <summary>
    ''' Moves the selected level-1 node one place down among its siblings, then refreshes the
    ''' buttons and saves.
    ''' </summary>
    Private Sub MoveDownClick(sender As Object, e As EventArgs) Handles btnTiefer.Click
        Try
            If (HazardTree.SelectedNode Is Nothing) Then
                Exit Sub
            End If
            Dim AusTop As TreeNode = HazardTree.SelectedNode
            ' Only direct children of the root can be reordered.
            If AusTop.Level <> 1 Then Exit Sub
            Dim NeuParent As TreeNode = AusTop.NextNode
            If (Not NeuParent Is Nothing) Then
                ' The move stops if the next sibling is named "-1" or "-33", so those nodes keep
                ' their place below the movable entries.
                If (AusTop.NextNode.Name = "-1" Or AusTop.NextNode.Name = "-33") Then Exit Sub
            End If
            Dim AltPArent As TreeNode = AusTop.Parent
            ' The last child has no place below it, so nothing happens.
            If AusTop Is AltPArent.Nodes((AltPArent.Nodes.Count - 1)) Then Exit Sub
            Dim activindex As Integer = AltPArent.Nodes.IndexOf(AusTop)
            ' Remove, then insert at the old index + 1. Example: a node at index 2 is removed, the
            ' former index-3 node moves to 2, and inserting at 3 puts the moved node right after
            ' it.
            AltPArent.Nodes.Remove(AusTop)
            AltPArent.Nodes.Insert(activindex + 1, AusTop)

            ' Reselect by index so that UpdateMoveButtons evaluates the node at its new position.
            HazardTree.SelectedNode = AltPArent.Nodes((activindex + 1))
            UpdateMoveButtons()
            AutoSpeichern()
            ' Keeps focus on a move button that is still enabled after the move.
            If btnTiefer.Enabled Then btnTiefer.Select() Else btnHöher.Select()

        Catch ex As Exception
            ' Any exception is reported through clsJvErr.jvErr, and the tree stays as far as the
            ' steps had got.
            clsJvErr.jvErr(ex, True, "", "", False, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of MoveDownClick: moves the selected level-1 node one place up.
    ''' </summary>
    Private Sub MoveUpClick(sender As Object, e As EventArgs) Handles btnHöher.Click
        Try
            If (HazardTree.SelectedNode Is Nothing) Then
                Exit Sub
            End If
            ' Selected nodes named "-1" or "-33" cannot be moved.
            If HazardTree.SelectedNode.Name = "-1" Or HazardTree.SelectedNode.Name = "-33" Then Exit Sub
            Dim AusTop As TreeNode = HazardTree.SelectedNode
            If AusTop.Level <> 1 Then Exit Sub
            Dim AltParent As TreeNode = AusTop.Parent
            If AusTop Is AltParent.Nodes(0) Then Exit Sub
            Dim activindex As Integer = AltParent.Nodes.IndexOf(AusTop)
            ' Example: a node at index 3 is removed and inserted at 2, which puts it before the
            ' node that was at index 2.
            AltParent.Nodes.Remove(AusTop)
            AltParent.Nodes.Insert(activindex - 1, AusTop)
            HazardTree.SelectedNode = AltParent.Nodes(activindex - 1)
            UpdateMoveButtons()
            AutoSpeichern()
            If btnHöher.Enabled Then btnHöher.Select() Else btnTiefer.Select()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Both buttons are disabled first, so every early exit leaves them off. The code reads
    ''' SelectedNode.Level before any other check, so a node must be selected.
    ''' </summary>
    Private Sub UpdateMoveButtons()
        btnTiefer.Enabled = False
        btnHöher.Enabled = False

        Dim aktlevel As Integer = HazardTree.SelectedNode.Level
        Dim aktuellerLevel As Integer = 1
        If aktlevel <> aktuellerLevel Then Exit Sub
        If (HazardTree.SelectedNode.Name = "-1" Or HazardTree.SelectedNode.Name = "-33") Then Exit Sub
        Dim Hauptknoten As TreeNode = HazardTree.Nodes(0)
        If HazardTree.SelectedNode Is Nothing Then Exit Sub
        ' Down is allowed only if a next sibling exists, that sibling is not named "-1" or "-33",
        ' and _accessLevel is 2.
        If (Not IsNothing(HazardTree.SelectedNode.NextNode) AndAlso Not HazardTree.SelectedNode.NextNode.Name = "-1" AndAlso Not HazardTree.SelectedNode.NextNode.Name = "-33") And _accessLevel = 2 Then
            btnTiefer.Enabled = True
        End If
        ' Up needs only a previous sibling and access level 2, because MoveUpClick already refuses
        ' the named fixed nodes themselves.
        If Not IsNothing(HazardTree.SelectedNode.PrevNode) And _accessLevel = 2 Then
            btnHöher.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Loads the content under node Auf according to its level; it is called from BeforeExpand
    ''' before the node opens. It does nothing if no node is selected.
    ''' </summary>
    Public Sub Aufklappen(ByVal Auf As TreeNode)
        Try
            If (HazardTree.SelectedNode Is Nothing) Then
                Exit Sub
            End If
            HazardTree.BeginUpdate()
            Dim merke As String = ""
            ' The root's text is saved and restored at the end, because the level-0 branch may
            ' rebuild the whole tree.
            merke = HazardTree.Nodes(0).Text
            Dim Stammnummerknoten As Integer = -1
            Dim ParentundSonstiges As TreeNode = Auf
            ' Walks up while TypNr is above Gefährdungsfaktor and stops at the owning
            ' hazard-factor node. That node's Name is parsed as its id, and an empty Name gives
            ' -1.
            While CType(ParentundSonstiges.Tag, ClKnotenInhalt).TypNr > ZeilenTyp.Gefährdungsfaktor
                ParentundSonstiges = ParentundSonstiges.Parent
            End While
            If ParentundSonstiges.Name.Length > 0 Then
                Stammnummerknoten = CInt(ParentundSonstiges.Name)
            Else
                Stammnummerknoten = -1
            End If

            ' Levels 2 to 4 only replace their placeholder child. Level 1 first calls
            ' LoadActiveMeasureIds and LoadMeasureIds with the id found above.
            Select Case Auf.Level
                Case 1
                    LoadActiveMeasureIds(Stammnummerknoten)
                    LoadMeasureIds(Stammnummerknoten)
                    LoadChildNodes(Auf.Nodes(0))
                    ' A notice is shown for one specific StammNr when its branch opens.
                    If CType(ParentundSonstiges.Tag, ClKnotenInhalt).StammNr = 552492 Then
                        MsgBox("Dieser Gefährdungsfaktor wird wegen §11 MuSchu nicht angezeigt!", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Filterung")
                    End If
                Case 2
                    LoadChildNodes(Auf.Nodes(0))
                Case 3
                    LoadChildNodes(Auf.Nodes(0))
                Case 4
                    LoadChildNodes(Auf.Nodes(0))
                ' Expanding the root reloads the entire tree, but only at access level 1. If
                ' LoadRiskTree returns -1, the form closes.
                Case 0
                    If _accessLevel = 1 Then
                        HazardTree.Nodes.Clear()
                        If LoadRiskTree() = -1 Then Me.Close()
                    End If

            End Select
            ' Reselects Auf, because clearing or rebuilding nodes can move the selection.
            HazardTree.SelectedNode = Auf
            HazardTree.Update()
            If merke.Length > 0 Then
                HazardTree.Nodes(0).Text = merke
            End If
            HazardTree.EndUpdate()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' parentNode is the placeholder child. The method replaces it with one node per database row
    ''' under the same parent and sets each node's type and icon.
    ''' </summary>
    Private Sub LoadChildNodes(ByVal parentNode As TreeNode)
        Try
            Dim drErsteGefährdungsFaktorStämme As DataTable
            Dim boolSoderA As Boolean
            Dim dbholen As New DBDaten(DATBAUNEU)

            Dim probantiteDb As New DBDaten(GefVerbindung)
            Dim drErsteGefährdungsfaktorSoderA As New DBDaten(GefVerbindung)
            Dim probantenGeladen As Boolean = probantiteDb.HoleDaten("SELECT * FROM tbProbanten WHERE lngStammnr <> 0", True, False)

            ' Only a placeholder (Text "-1") triggers loading, so a branch that has already loaded
            ' returns at once and its children are not duplicated.
            If Not String.Equals(parentNode.Text, "-1") Then
                Return
            End If
            Dim letzteParent As TreeNode = parentNode.Parent
            ' Walks up to the first ancestor whose TypNr is not above Gefährdungsfaktor. Its Name
            ' must parse as an integer, because CInt throws otherwise.
            While True
                Dim zeiltyp As ZeilenTyp = CType(letzteParent.Tag, ClKnotenInhalt).TypNr
                Select Case zeiltyp
                    Case Is > ZeilenTyp.Gefährdungsfaktor
                        letzteParent = letzteParent.Parent
                    Case Else
                        Exit While
                End Select
            End While
            Dim gefährdungsfaktorID As Integer = CInt(letzteParent.Name)
            Dim knotenStamminhalt As ClKnotenInhalt
            'Ggf. Knoten löschen 
            Dim stammnummer As Integer
            Dim übergeordneterKnoten As TreeNode = parentNode.Parent
            stammnummer = CType(übergeordneterKnoten.Tag, ClKnotenInhalt).StammNr
            ' SoderA 0 reads tbGefährdungsfaktoren and any other value reads tbDates. New children
            ' copy the flag, so the whole branch stays on one table.
            If CType(übergeordneterKnoten.Tag, ClKnotenInhalt).SoderA = 0 Then
                boolSoderA = True
            Else
                boolSoderA = False
            End If

            'für derzeit zu bearbeitenden Knoten neue Elemente aus den stämmen aufnehmen  für Standard
            If boolSoderA = True Then  'Standard
                ' Rows come sorted by stfSortierung, then strProbant, and are added in that order.
                dbholen.HoleDaten("SELECT * FROM tbGefährdungsfaktoren WHERE KategorieID =" & CStr(stammnummer) & " ORDER BY stfSortierung,strProbant", True, False)


                drErsteGefährdungsFaktorStämme = dbholen.Tabelle
            Else
                drErsteGefährdungsfaktorSoderA.HoleDaten("SELECT * FROM tbDates WHERE KategorieID =" & CStr(stammnummer) & " ORDER BY stfSortierung,strProbant", True, False)


                drErsteGefährdungsFaktorStämme = drErsteGefährdungsfaktorSoderA.Tabelle
            End If
            übergeordneterKnoten.Nodes.Remove(parentNode)
            For Each reihe As DataRow In drErsteGefährdungsFaktorStämme.Rows

                Dim neuerKnoten As New TreeNode
                knotenStamminhalt = New ClKnotenInhalt
                If boolSoderA Then
                    knotenStamminhalt.SoderA = 0
                Else
                    knotenStamminhalt.SoderA = 1
                End If
                neuerKnoten.Tag = knotenStamminhalt
                neuerKnoten.Text = reihe.Item("strProbant").ToString

                ' StammNr comes from lngStammnr. A non-numeric value makes Integer.Parse throw,
                ' which ends the loop inside the catch.
                CType(neuerKnoten.Tag, ClKnotenInhalt).StammNr = Integer.Parse(reihe.Item("lngStammnr").ToString)
                Dim pLevelaktuell As Integer = übergeordneterKnoten.Level


                ' The level of the parent sets the row kind: 1 gives hazard factors, 2 hazards, 3
                ' questions, 4 measures.
                Select Case pLevelaktuell   ' Zeilentyp setzen
                    Case 1
                        ' A factor with an active measure becomes gewählterGefährdungsfaktor. It
                        ' gets the highlight icon only if it also matches the search and
                        ' _highlightSelection is on.
                        If Not HasActiveMeasure(neuerKnoten) Then
                            neuerKnoten.ImageKey = GefZeilen(4).ZName
                            neuerKnoten.SelectedImageKey = GefZeilen(4).ZName
                            CType(neuerKnoten.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.Gefährdungsfaktor
                        Else
                            If CheckNodeMatchesSearch(gefährdungsfaktorID, neuerKnoten, "Aufklappen") And _highlightSelection Then

                                neuerKnoten.ImageKey = GefZeilen(21).ZName
                                neuerKnoten.SelectedImageKey = GefZeilen(21).ZName
                            Else
                                neuerKnoten.ImageKey = GefZeilen(5).ZName
                                neuerKnoten.SelectedImageKey = GefZeilen(5).ZName

                            End If

                            CType(neuerKnoten.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.gewählterGefährdungsfaktor
                        End If

                    Case 2
                        Dim ProbantitätenDb As New DBDaten(GefVerbindung)
                        ' Looks up the assessment row for this child's lngStammnr under the
                        ' current factor id. Only the first row returned is used.
                        ProbantitätenDb.HoleDaten("SELECT * FROM tbGefährdungsbeurteilung WHERE strFaktor ='" & reihe.Item("lngStammnr").ToString & "' AND GefaehrdungsfaktorID = " & CStr(gefährdungsfaktorID), True, False)

                        ' uSp becomes 1 if strProbant contains any search term, using the
                        ' case-sensitive String.Contains.
                        For i As Integer = 0 To _searchTerms.Count - 1
                            If reihe("strProbant").ToString.Contains(_searchTerms(i)) Then
                                CType(neuerKnoten.Tag, ClKnotenInhalt).uSp = 1
                            End If
                        Next
                        If ProbantitätenDb.AnzahlZeilen > 0 Then  '  wenn eine Gefahr existiert
                            ' A null Risiko is treated as KeineAngabe. The change is made only in
                            ' the local DataTable.
                            If ProbantitätenDb.Tabelle.Rows(0)("Risiko") Is DBNull.Value Then
                                ProbantitätenDb.Tabelle.Rows(0)("Risiko") = Risiko.KeineAngabe
                            End If
                            ' Risiko and M > 0 together pick the type. With M > 0 the type is the
                            ' MitMaßnahmen variant, and it is highlighted when uSp = 1 and
                            ' highlighting is on. Example: Mittel with M = 2 and uSp = 1 gives
                            ' GefZeilen(23) and GefährdungMittelMitMaßnahmen. With M = 0 the plain
                            ' icon is used, whatever the search.
                            Select Case CType(ProbantitätenDb.Tabelle.Rows(0)("Risiko"), Risiko)
                                Case Risiko.KeineAngabe
                                    If Integer.Parse(ProbantitätenDb.Tabelle.Rows(0)("M").ToString) > 0 Then
                                        If (CType(neuerKnoten.Tag, ClKnotenInhalt).uSp = 1 And _highlightSelection) Then
                                            neuerKnoten.ImageKey = GefZeilen(25).ZName
                                            neuerKnoten.SelectedImageKey = GefZeilen(25).ZName
                                        Else
                                            neuerKnoten.ImageKey = GefZeilen(15).ZName
                                            neuerKnoten.SelectedImageKey = GefZeilen(15).ZName
                                        End If

                                        CType(neuerKnoten.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.GefährdungNochNichtBewertetMitMaßnahmen
                                    Else
                                        neuerKnoten.ImageKey = GefZeilen(11).ZName
                                        neuerKnoten.SelectedImageKey = GefZeilen(11).ZName
                                        CType(neuerKnoten.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.GefährdungNochNichtBewertet
                                    End If
                                Case Risiko.Gering
                                    If Integer.Parse(ProbantitätenDb.Tabelle.Rows(0)("M").ToString) > 0 Then
                                        If (CType(neuerKnoten.Tag, ClKnotenInhalt).uSp = 1 And _highlightSelection) Then
                                            neuerKnoten.ImageKey = GefZeilen(24).ZName
                                            neuerKnoten.SelectedImageKey = GefZeilen(24).ZName
                                        Else
                                            neuerKnoten.ImageKey = GefZeilen(14).ZName
                                            neuerKnoten.SelectedImageKey = GefZeilen(14).ZName
                                        End If

                                        CType(neuerKnoten.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.GefährdungGeringMitMaßnahmen
                                    Else
                                        neuerKnoten.ImageKey = GefZeilen(10).ZName
                                        neuerKnoten.SelectedImageKey = GefZeilen(10).ZName
                                        CType(neuerKnoten.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.GefährdungGering
                                    End If

                                Case Risiko.Mittel

                                    If Integer.Parse(ProbantitätenDb.Tabelle.Rows(0)("M").ToString) > 0 Then
                                        If (CType(neuerKnoten.Tag, ClKnotenInhalt).uSp = 1 And _highlightSelection) Then
                                            neuerKnoten.ImageKey = GefZeilen(23).ZName
                                            neuerKnoten.SelectedImageKey = GefZeilen(23).ZName
                                        Else
                                            neuerKnoten.ImageKey = GefZeilen(13).ZName
                                            neuerKnoten.SelectedImageKey = GefZeilen(13).ZName
                                        End If

                                        CType(neuerKnoten.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.GefährdungMittelMitMaßnahmen
                                    Else
                                        neuerKnoten.ImageKey = GefZeilen(9).ZName
                                        neuerKnoten.SelectedImageKey = GefZeilen(9).ZName
                                        CType(neuerKnoten.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.GefährdungMittel
                                    End If

                                Case Risiko.Hoch
                                    If Integer.Parse(ProbantitätenDb.Tabelle.Rows(0)("M").ToString) > 0 Then
                                        If (CType(neuerKnoten.Tag, ClKnotenInhalt).uSp = 1 And _highlightSelection) Then
                                            neuerKnoten.ImageKey = GefZeilen(22).ZName
                                            neuerKnoten.SelectedImageKey = GefZeilen(22).ZName
                                        Else
                                            neuerKnoten.ImageKey = GefZeilen(12).ZName
                                            neuerKnoten.SelectedImageKey = GefZeilen(12).ZName
                                        End If
                                        CType(neuerKnoten.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.GefährdungGroßMitMaßnahmen
                                    Else
                                        neuerKnoten.ImageKey = GefZeilen(8).ZName
                                        neuerKnoten.SelectedImageKey = GefZeilen(8).ZName
                                        CType(neuerKnoten.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.GefährdungGroß
                                    End If
                            End Select

                        Else
                            ' With no assessment row the node stays a plain Gefährdung.
                            neuerKnoten.ImageKey = GefZeilen(6).ZName
                            neuerKnoten.SelectedImageKey = GefZeilen(6).ZName
                            CType(neuerKnoten.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.Gefährdung
                        End If

                    Case 3
                        ' A question with linked records becomes GewählteFrage and is highlighted
                        ' only when it matches the "Suchen" search. Otherwise it stays Frage.
                        If HasLinkedRecords(neuerKnoten, gefährdungsfaktorID) Then

                            If CheckNodeMatchesSearch(gefährdungsfaktorID, neuerKnoten, "Suchen") And _highlightSelection Then
                                neuerKnoten.ImageKey = GefZeilen(26).ZName
                                neuerKnoten.SelectedImageKey = GefZeilen(26).ZName
                            Else
                                neuerKnoten.ImageKey = GefZeilen(17).ZName
                                neuerKnoten.SelectedImageKey = GefZeilen(17).ZName
                            End If
                            CType(neuerKnoten.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.GewählteFrage
                        Else
                            neuerKnoten.ImageKey = GefZeilen(16).ZName
                            neuerKnoten.SelectedImageKey = GefZeilen(16).ZName
                            CType(neuerKnoten.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.Frage
                        End If
                        'usp setzen
                        If (CType(übergeordneterKnoten.Tag, ClKnotenInhalt).uSp = 1) Then
                            CType(neuerKnoten.Tag, ClKnotenInhalt).uSp = 1

                        End If
                    Case 4  'Maßnahmen richtigstellen
                        Dim stammnumberprüfberechtigung As Integer = Integer.Parse(reihe.Item("lngStammnr").ToString)
                        ' Measures whose id is in _completedMeasureIds become ausgefüllteMaßnahme.
                        ' Their highlight follows the parent's uSp, not their own text.
                        If _completedMeasureIds.Contains(Integer.Parse(reihe.Item("lngStammnr").ToString)) Then
                            CType(neuerKnoten.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.ausgefüllteMaßnahme
                            If CType(übergeordneterKnoten.Tag, ClKnotenInhalt).uSp = 1 And _highlightSelection Then
                                neuerKnoten.ImageKey = GefZeilen(27).ZName
                                neuerKnoten.SelectedImageKey = GefZeilen(27).ZName
                            Else
                                neuerKnoten.ImageKey = GefZeilen(19).ZName
                                neuerKnoten.SelectedImageKey = GefZeilen(19).ZName
                            End If
                        Else
                            ' A measure that is not completed and whose text, after leading spaces
                            ' are trimmed, starts with gefmeldungsunterkategorie is skipped and
                            ' never added to the tree.
                            If LTrim(neuerKnoten.Text).StartsWith(gefmeldungsunterkategorie) Then
                                Continue For
                            Else
                                neuerKnoten.ImageKey = GefZeilen(18).ZName
                                neuerKnoten.SelectedImageKey = GefZeilen(18).ZName
                                CType(neuerKnoten.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.Maßnahme
                            End If

                        End If

                        ' Measures inherit the parent's uSp flag, as questions do above.
                        If (CType(übergeordneterKnoten.Tag, ClKnotenInhalt).uSp = 1) Then
                            CType(neuerKnoten.Tag, ClKnotenInhalt).uSp = 1
                        End If
                End Select

                'neuerKnoten hängt jetzt an Parent

                übergeordneterKnoten.Nodes.Add(neuerKnoten)
                ' Children of a level-4 node get no placeholder, so they stay leaves. Every other
                ' new node gets a "-1" child whose Tag is the integer -1, not a ClKnotenInhalt.
                If übergeordneterKnoten.Level <> 4 Then
                    Dim newNode = New TreeNode
                    newNode.Name = ("-1")
                    newNode.Text = ("-1")
                    newNode.Tag = -1
                    neuerKnoten.Nodes.Add(newNode)
                End If
            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "Fehler")

        End Try

    End Sub

    ''' <summary>
    ''' Records the expanding node in _pendingNode, may show a notice for one kind of subcategory,
    ''' then loads the children before the node opens.
    ''' </summary>
    Private Sub TreeViewBeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles HazardTree.BeforeExpand
        _isInitializing = True
        _pendingNode = e.Node
        If e.Node.Text.StartsWith(gefmeldungsunterkategorie) Then
            ' The dialog appears only while gMutterschutzHinweiszeigen is set and _isLoading is
            ' False. Setting _isLoading afterwards stops it from appearing again until something
            ' else resets it.
            If gMutterschutzHinweiszeigen And Not _isLoading Then
                Dim dlgMutterschutzHinweis As New frmMutterschutzHinweis

                dlgMutterschutzHinweis.ShowDialog()
                _isLoading = True
            End If
        End If
        Aufklappen(e.Node)
        _pendingNode = e.Node
        ' Clears _isUpdating after loading.
        _isUpdating = False
    End Sub

    ''' <summary>
    ''' Gathers the keys of the existing categories and raises Modulauswahl. It then adds, through
    ''' Modulrein, each entry the handler placed in the dictionary, and refreshes the selection and
    ''' the toolbar.
    ''' </summary>
    Private Sub ApplyModuleSelection()
        Try
            Dim probantiteNamensraum As New List(Of String)
            Dim probanttlöschen As New Dictionary(Of String, String)
            Dim aktuellerwert As Integer = 0
            Dim probantiteaktualisieren As TreeNode
            For Each probantiteaktualisieren In HazardTree.Nodes(0).Nodes
                aktuellerwert = CType(probantiteaktualisieren.Tag, ClKnotenInhalt).StammNr
                ' Only categories with StammNr > 0 are reported, so root children without a
                ' positive StammNr are left out.
                If aktuellerwert > 0 Then
                    ' The key format is StammNr, "°", SoderA. Example: StammNr 17 with SoderA 0
                    ' gives "17°0".
                    probantiteNamensraum.Add(aktuellerwert.ToString & "°" & CType(probantiteaktualisieren.Tag, ClKnotenInhalt).SoderA)
                End If
            Next
            RaiseEvent Modulauswahl(probantiteNamensraum, probanttlöschen, txtName.Text)
            For i As Integer = 0 To (probanttlöschen.Count - 1)
                Dim str() As String
                Dim stammdat As Integer
                ' Dictionary keys must use the same form. Example: key "17°1" with value "Lärm"
                ' leads to Modulrein("Lärm", 17, 1).
                str = Split(probanttlöschen.Keys(i), "°")
                stammdat = CInt(str(0))
                Dim tbzeil1 As String = probanttlöschen.Values(i)
                Modulrein(tbzeil1, stammdat, CInt(str(1)))
            Next

            ' Modulrein inserts before the last two root children, so Count - 3 is the category
            ' added last. Example: with 10 children, the insert lands at index 8, the count
            ' becomes 11, and 11 - 3 = 8.
            If probanttlöschen.Count > 0 Then HazardTree.SelectedNode = HazardTree.Nodes(0).Nodes((HazardTree.Nodes(0).Nodes.Count - 3))
            liSelKnoten.Clear()
            HazardTree.Focus()
            HazardTree.Update()
            ' The toolbar is set from the selected node's level and type, so a node must be
            ' selected at this point.
            UpdateButtonsForLevel(CType(HazardTree.SelectedNode.Level, [Step]), (CType(HazardTree.SelectedNode.Tag, ClKnotenInhalt).TypNr))
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "Fehler")
        End Try

    End Sub
    ''' <summary>
    ''' Adds one category under the root. The value from EinheitinsBaum becomes the node Name and is
    ''' also returned. On an exception the method still returns whatever trembereich held, which is
    ''' 0 if EinheitinsBaum itself threw.
    ''' </summary>
    Public Function Modulrein(ByVal Modname As String, ByVal Stammnr As Integer, ByVal Standard As Integer) As Integer
        Dim trembereich As Integer
        Try
            ' Passes the current number of root children and the SoderA value to EinheitinsBaum.
            trembereich = EinheitinsBaum(Stammnr, HazardTree.Nodes(0).Nodes.Count, Standard)
            Dim neueKategorie As New TreeNode
            Dim neuMaßnahme As New ClKnotenInhalt
            neueKategorie.Text = Modname
            neueKategorie.Name = trembereich.ToString
            neueKategorie.ImageKey = GefZeilen(2).ZName
            neueKategorie.SelectedImageKey = GefZeilen(2).ZName
            neuMaßnahme.SoderA = Standard
            neuMaßnahme.StammNr = Stammnr

            neuMaßnahme.TypNr = ZeilenTyp.Kategorie
            neueKategorie.Tag = neuMaßnahme
            'neue unterkategorie einhängen
            HazardTree.Nodes(0).Nodes.Insert((HazardTree.Nodes(0).Nodes.Count - 2), neueKategorie)
            Dim u As New TreeNode
            u.Tag = -1
            u.Name = ("-1")
            u.Text = ("-1")
            ' The placeholder child makes the new category expandable, and its rows load on first
            ' expansion through LoadChildNodes.
            neueKategorie.Nodes.Add(u)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "Fehler")
        End Try
        Return trembereich
    End Function

    ''' <summary>
    ''' Resets the selected measure after optional confirmation: it records the change, clears the
    ''' measure controls and the cached values, and reverts or removes the node.
    ''' </summary>
    Private Sub DeleteMeasure()
        Try
            Dim meldung As New frmMassLoesch2
            ' Below access level 2 nothing happens. The dialog object is created, but it is not
            ' shown.
            If _accessLevel < 2 Then Exit Sub
            Dim nachfragen As Boolean
            nachfragen = gMassLoeAbfrage
            Dim res As DialogResult
            ' Asks for confirmation only when gMassLoeAbfrage is set; otherwise the method
            ' proceeds as if OK had been clicked.
            If nachfragen = True Then
                res = meldung.ShowDialog
            Else
                res = DialogResult.OK
            End If

            Select Case res
                Case DialogResult.OK


                    Dim mkt As TreeNode = HazardTree.SelectedNode
                    Dim Stammnummerknoten As Integer = -1

                    Dim ParentundSonstiges As TreeNode = mkt
                    ' Uses the same ancestor walk as Aufklappen to find the hazard-factor id,
                    ' whose Name must be numeric.
                    While CType(ParentundSonstiges.Tag, ClKnotenInhalt).TypNr > ZeilenTyp.Gefährdungsfaktor
                        ParentundSonstiges = ParentundSonstiges.Parent
                    End While
                    Stammnummerknoten = CInt(ParentundSonstiges.Name)
                    ' The change is recorded, and the controls and ancestor nodes are updated
                    ' while mkt is still in the tree.
                    MarkLastChange(CType(mkt.Tag, ClKnotenInhalt).StammNr, Stammnummerknoten)
                    controlsZuMassnahmenLeeren(True)
                    UpdateAncestorNodes(mkt)

                    ' Nodes starting with gefmeldungsunterkategorie are removed, which matches
                    ' LoadChildNodes skipping such uncompleted measures. Other nodes revert to a
                    ' plain Maßnahme with icon GefZeilen(18).
                    If mkt.Text.StartsWith(gefmeldungsunterkategorie) Then
                        mkt.Parent.Nodes.Remove(mkt)
                    Else
                        mkt.ImageKey = GefZeilen(18).ZName
                        mkt.SelectedImageKey = GefZeilen(18).ZName
                        CType(mkt.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.Maßnahme
                    End If

                    ' Clears the cached measure values: text fields become empty, the ids and
                    ' SoderA become -1, and the flags become False. The measure group is then
                    ' disabled until another measure is chosen.
                    _measureValues.Regelmaessigkeit = ""
                    _measureValues.Realisierungssoll = ""

                    _measureValues.Kommentar = ""
                    _measureValues.Verantwortlich = ""
                    _measureValues.Subunternehmer = ""
                    _measureValues.SubUnternehmerNr = -1
                    _measureValues.VerantwortlichNr = -1
                    _measureValues.SoderA = -1

                    _measureValues.Unterweisung = False
                    _measureValues.Betriebsanweisung = False
                    MeasureGroup.Enabled = False
            End Select
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "Fehler")
        End Try
    End Sub


#End Region 'Sonstige Steuerelementereignisse

End Class
