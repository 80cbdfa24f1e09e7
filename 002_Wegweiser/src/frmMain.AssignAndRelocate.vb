' Drives the main form's menu state and the first half of a mark-then-paste workflow for tree
' nodes and grid rows. UpdateMenuForMode shows, hides, enables and disables toolbar and menu
' items. It decides by the level passed in, by whether the selected tree node lies in a folder
' branch, and by the _flagOne field. Three context-menu handlers forward to AssignObject,
' deleteZuordnung and RelocateObject. AssignObject and RelocateObject check an access code taken
' from the tree node's colour or from _gridAccessLevel. They record the action, old unit and
' object IDs in _actionStructure or in the clAktion object, then make the paste items tbEinfuegen
' and tpEinfuegen visible.
Imports C1.Win.C1FlexGrid
Imports combit.ListLabel26
Imports Basisklassen
Imports System.Data.Common

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebuilds item state for the level code iEbene in three passes: a reset that enables the
    ''' items and shows three tp items, a level-specific pass, and, outside folder branches, a
    ''' _flagOne override followed by two syncs. The visibility of the tba buttons is not reset
    ''' first, so the branches set it explicitly; a level outside 0 to 11 matches no case and leaves
    ''' those buttons as the previous call left them.
    ''' </summary>
    Private Sub UpdateMenuForMode(ByVal iEbene As Integer)

        'Einstellungen je nach Ebene setzen

        With Me

            ' Everything is enabled first, so a branch only has to disable what it restricts;
            ' disabled states left by an earlier call, such as the _flagOne branch disabling
            ' tbaEigenschaften, are undone here.
            .tpStarteinstellungen.Enabled = True
            .tpEbeneEinfuegen.Enabled = True
            .tpEinfuegen.Enabled = True
            .tpSubelementEinfuegen.Enabled = True
            .tbaElementEinfuegen.Enabled = True
            .tbaListeZuordnen.Enabled = True
            .tbaObjektkategorieZuordnen.Enabled = True
            .tbaBodenplatten.Enabled = True
            .tbaEigenschaften.Enabled = True
            .tbaStammdaten.Enabled = True
            .tbaDokumente.Enabled = True
            .tbaSubelementZuordnen.Enabled = True
            .tbPersonen.Enabled = True
            .tbaDokumente.Enabled = True

            .tpStarteinstellungen.Visible = True
            .tpEbeneEinfuegen.Visible = True
            .tpSubelementEinfuegen.Visible = True
            .tpStarteinstellungen.Enabled = True
            .tpEbeneEinfuegen.Enabled = True
            .tpEinfuegen.Enabled = True
            .tpSubelementEinfuegen.Enabled = True

            ' Folder-branch nodes keep only the three tp items, whatever iEbene is. The early Exit
            ' Sub skips the _flagOne override and the two syncs at the end, so
            ' tbaSubelementEinfuegen and ThirdSeparator, which those syncs would set, are hidden
            ' here directly.
            If .IsInFolderBranch(.NavigationTree.SelectedNode) Then
                .tpStarteinstellungen.Visible = True
                .tpEbeneEinfuegen.Visible = True
                .tpSubelementEinfuegen.Visible = True
                .tpStarteinstellungen.Enabled = True
                .tpEbeneEinfuegen.Enabled = True
                .tpSubelementEinfuegen.Enabled = True

                'Unsichtbar
                .tpEinfuegen.Visible = False
                .tpEinfuegen.Enabled = False
                .tbaSubelementEinfuegen.Visible = False
                .tbaElementEinfuegen.Visible = False
                .tbaListeZuordnen.Visible = False
                .tbaObjektkategorieZuordnen.Visible = False
                .tbaBodenplatten.Visible = False
                .tbaEigenschaften.Visible = False
                .tbaSubelementZuordnen.Visible = False
                .tbaTestalysform.Visible = False
                .ThirdSeparator.Visible = False
                .tbEbeneEinfuegenOberflaeche.Visible = False
                .FessenswerteEinstellenOberflaeche(True, 0)
                .tbaStammdaten.Visible = False
                .tbaDokumente.Visible = False
                .tbPersonen.Visible = False
                .tbPflichtenübersichten.Visible = False

                Exit Sub

            Else

                ' Shown for every level outside folder branches; no case below and not the
                ' _flagOne block changes it.
                .tbaTestalysform.Visible = True

                Select Case iEbene
                    ' Level 0 hides the start, level and subelement tp items but leaves
                    ' tpEinfuegen enabled and shows all element buttons; because
                    ' tpSubelementEinfuegen ends hidden, the final sync turns
                    ' tbaSubelementEinfuegen off again unless _flagOne re-shows that tp item.
                    Case 0
                        .tpStarteinstellungen.Visible = False
                        .tpEbeneEinfuegen.Visible = False
                        .tpSubelementEinfuegen.Visible = False
                        .tpStarteinstellungen.Enabled = False
                        .tpEbeneEinfuegen.Enabled = False
                        .tpEinfuegen.Enabled = True
                        .tpSubelementEinfuegen.Enabled = False

                        .tbaSubelementEinfuegen.Visible = True
                        .tbaElementEinfuegen.Visible = True
                        .tbaListeZuordnen.Visible = True
                        .tbaObjektkategorieZuordnen.Visible = True
                        .tbaBodenplatten.Visible = True
                        .tbaEigenschaften.Visible = True
                        .tbaSubelementZuordnen.Visible = True
                        .FessenswerteEinstellenOberflaeche(True, 0)
                        .tbaStammdaten.Visible = False
                        .tbaDokumente.Visible = False
                        .tbPersonen.Visible = False
                        .tbPflichtenübersichten.Visible = False

                    ' Levels 1 to 4 keep the tp items from the reset and show the same buttons as
                    ' level 0.
                    Case 1 To 4
                        .tbaSubelementEinfuegen.Visible = True
                        .tbaElementEinfuegen.Visible = True
                        .tbaListeZuordnen.Visible = True
                        .tbaObjektkategorieZuordnen.Visible = True
                        .tbaBodenplatten.Visible = True
                        .tbaEigenschaften.Visible = True
                        .tbaSubelementZuordnen.Visible = True
                        .FessenswerteEinstellenOberflaeche(True, 0)
                        .tbaStammdaten.Visible = False
                        .tbaDokumente.Visible = False
                        .tbPersonen.Visible = False
                        .tbPflichtenübersichten.Visible = False

                    ' Levels 5 to 11 each show at most one group button besides
                    ' tbaSubelementEinfuegen, and they call FessenswerteEinstellenOberflaeche with
                    ' False, whereas the folder branch and levels 0 to 4 pass True.
                    Case 5
                        .tbaSubelementEinfuegen.Visible = True
                        .tbaStammdaten.Visible = True
                        .FessenswerteEinstellenOberflaeche(False, 0)
                        .tbaDokumente.Visible = False
                        .tbPersonen.Visible = False
                        .tbPflichtenübersichten.Visible = False
                        .tbaElementEinfuegen.Visible = False
                        .tbaListeZuordnen.Visible = False
                        .tbaObjektkategorieZuordnen.Visible = False
                        .tbaBodenplatten.Visible = False
                        .tbaEigenschaften.Visible = False
                        .tbaSubelementZuordnen.Visible = False
                        ' Levels 5 and 8 replace the caption of tpSubelementEinfuegen; no other
                        ' branch here sets that caption, so it stays after a later switch to
                        ' another level.
                        .tpSubelementEinfuegen.Text = ResourceStrings.LookupString(285062)

                    Case 6
                        .tbaSubelementEinfuegen.Visible = True
                        .tbaDokumente.Visible = True
                        .FessenswerteEinstellenOberflaeche(False, 0)
                        ' Level 6 is the only case that makes tpEinfuegen visible, and it re-shows
                        ' the other tp items itself.
                        .tpEinfuegen.Visible = True
                        .tpEbeneEinfuegen.Visible = True
                        .tpSubelementEinfuegen.Visible = True
                        .tpEinfuegen.Enabled = True
                        .tpEbeneEinfuegen.Enabled = True
                        .tpSubelementEinfuegen.Enabled = True
                        .tbaStammdaten.Visible = False
                        .tbPersonen.Visible = False
                        .tbPflichtenübersichten.Visible = False
                        .tbaElementEinfuegen.Visible = False
                        .tbaListeZuordnen.Visible = False
                        .tbaObjektkategorieZuordnen.Visible = False
                        .tbaBodenplatten.Visible = False
                        .tbaEigenschaften.Visible = False
                        .tbaSubelementZuordnen.Visible = False

                    ' Level 7 hides tbaSubelementEinfuegen, but the final sync follows
                    ' tpSubelementEinfuegen, which the reset showed, rather than this line.
                    Case 7
                        .tbaSubelementEinfuegen.Visible = False
                        .tpEbeneEinfuegen.Visible = False
                        .tbaStammdaten.Visible = False
                        .tbaDokumente.Visible = False
                        .tbPersonen.Visible = False
                        .tbPflichtenübersichten.Visible = False
                        .tbaElementEinfuegen.Visible = False
                        .tbaListeZuordnen.Visible = False
                        .tbaObjektkategorieZuordnen.Visible = False
                        .tbaBodenplatten.Visible = False
                        .tbaEigenschaften.Visible = False
                        .tbaSubelementZuordnen.Visible = False
                        .FessenswerteEinstellenOberflaeche(False, 0)

                    Case 8
                        .tbaSubelementEinfuegen.Visible = True
                        .tbPersonen.Visible = True
                        .FessenswerteEinstellenOberflaeche(False, 0)
                        .tbPflichtenübersichten.Visible = False
                        .tbaStammdaten.Visible = False
                        .tbaDokumente.Visible = False
                        .tbaElementEinfuegen.Visible = False
                        .tbaListeZuordnen.Visible = False
                        .tbaObjektkategorieZuordnen.Visible = False
                        .tbaBodenplatten.Visible = False
                        .tbaEigenschaften.Visible = False
                        .tbaSubelementZuordnen.Visible = False
                        .tpSubelementEinfuegen.Text = ResourceStrings.LookupString(285062)

                    Case 9
                        .tbaSubelementEinfuegen.Visible = True
                        .tbPflichtenübersichten.Visible = True
                        .FessenswerteEinstellenOberflaeche(False, 0)
                        .tbPersonen.Visible = False
                        .tbaStammdaten.Visible = False
                        .tbaDokumente.Visible = False
                        .tbaElementEinfuegen.Visible = False
                        .tbaListeZuordnen.Visible = False
                        .tbaObjektkategorieZuordnen.Visible = False
                        .tbaBodenplatten.Visible = False
                        .tbaEigenschaften.Visible = False
                        .tbaSubelementZuordnen.Visible = False

                    ' Levels 10 and 11 hide all the element and group buttons, leaving only
                    ' tbaTestalysform among the buttons set in this block.
                    Case 10
                        .tbaSubelementEinfuegen.Visible = False
                        .tbPersonen.Visible = False
                        .tbPflichtenübersichten.Visible = False
                        .tbaStammdaten.Visible = False
                        .tbaDokumente.Visible = False
                        .tbaElementEinfuegen.Visible = False
                        .tbaListeZuordnen.Visible = False
                        .tbaObjektkategorieZuordnen.Visible = False
                        .tbaBodenplatten.Visible = False
                        .tbaEigenschaften.Visible = False
                        .tbaSubelementZuordnen.Visible = False
                        .FessenswerteEinstellenOberflaeche(False, 0)

                    Case 11
                        .tbaSubelementEinfuegen.Visible = False
                        .tbPersonen.Visible = False
                        .tbPflichtenübersichten.Visible = False
                        .tbaStammdaten.Visible = False
                        .tbaDokumente.Visible = False
                        .tbaElementEinfuegen.Visible = False
                        .tbaListeZuordnen.Visible = False
                        .tbaObjektkategorieZuordnen.Visible = False
                        .tbaBodenplatten.Visible = False
                        .tbaEigenschaften.Visible = False
                        .tbaSubelementZuordnen.Visible = False
                        .FessenswerteEinstellenOberflaeche(False, 0)

                End Select

                ' With _flagOne set, this block overrides the level result: tbaElementEinfuegen,
                ' tbaListeZuordnen, tbaObjektkategorieZuordnen and tbaBodenplatten are hidden, and
                ' tpSubelementEinfuegen is the only tp item left shown and enabled.
                If _flagOne Then
                    .tbaElementEinfuegen.Visible = False
                    .tbaListeZuordnen.Visible = False
                    .tbaObjektkategorieZuordnen.Visible = False
                    .tbaBodenplatten.Visible = False

                    ' At level 0 tbaEigenschaften keeps the visibility the case gave it and is
                    ' enabled; at any other level it is forced visible but disabled, with a
                    ' different tooltip text.
                    If iEbene = 0 Then
                        .tbaEigenschaften.Enabled = True
                        .tbaEigenschaften.ToolTipText = ResourceStrings.LookupString(317226)
                    Else
                        .tbaEigenschaften.Visible = True
                        .tbaEigenschaften.Enabled = False
                        .tbaEigenschaften.ToolTipText = ResourceStrings.LookupString(317293)
                    End If

                    .tbaStammdaten.Visible = False
                    .tbaDokumente.Visible = False
                    ' tbaSubelementZuordnen follows the same rule: enabled only at level 0,
                    ' otherwise shown disabled with another tooltip.
                    If iEbene = 0 Then
                        .tbaSubelementZuordnen.Visible = True
                        .tbaSubelementZuordnen.Enabled = True
                        .tbaSubelementZuordnen.ToolTipText = ResourceStrings.LookupString(316579)
                    Else
                        .tbaSubelementZuordnen.Visible = True
                        .tbaSubelementZuordnen.Enabled = False
                        .tbaSubelementZuordnen.ToolTipText = ResourceStrings.LookupString(316665)
                    End If
                    .tbPersonen.Visible = False
                    .tbPflichtenübersichten.Visible = False
                    .tpStarteinstellungen.Visible = False
                    .tpEbeneEinfuegen.Visible = False
                    .tpEinfuegen.Visible = False
                    .tpStarteinstellungen.Enabled = False
                    .tpEbeneEinfuegen.Enabled = False
                    .tpEinfuegen.Enabled = False
                    .tpSubelementEinfuegen.Enabled = True
                    .tpSubelementEinfuegen.Visible = True
                End If

                ' The toolbar button mirrors the tp item, overriding whatever the case set; at
                ' level 0 without _flagOne the case shows tbaSubelementEinfuegen but
                ' tpSubelementEinfuegen is hidden, so the button ends hidden.
                If .tpSubelementEinfuegen.Visible Then
                    .tbaSubelementEinfuegen.Visible = True
                Else
                    .tbaSubelementEinfuegen.Visible = False
                End If

                ' ThirdSeparator appears only when tbaBodenplatten reads as visible, which after
                ' the passes above means levels 0 to 4 without _flagOne.
                If .tbaBodenplatten.Visible Then
                    .ThirdSeparator.Visible = True
                Else
                    .ThirdSeparator.Visible = False
                End If

            End If
        End With
    End Sub

    ''' <summary>
    ''' cmsTable_Ausschneiden is wired to AssignObject and cmsTable_Copy below to RelocateObject;
    ''' the marking logic lives in those methods.
    ''' </summary>
    Private Sub OnAssignClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsTable_Ausschneiden.Click
        AssignObject()
    End Sub

    Private Sub OnDeleteClick2(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsTable_Zuordnungloeschen.Click
        deleteZuordnung()
    End Sub

    Private Sub OnRelocateClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsTable_Copy.Click
        RelocateObject()
    End Sub

    ''' <summary>
    ''' Marks the selected tree node or grid rows for a later assign-paste. After the access check,
    ''' the tree path writes into _actionStructure with no object ID. The grid path writes into
    ''' clAktion as it stands after ListArray(clAktion), joining the IDs of all selected rows and
    ''' setting bTableCut to True.
    ''' </summary>
    Private Sub AssignObject()
        WartemodeReinigen(False)
        ' With a dirty connection the method stops after WartemodeReinigen, before any access
        ' check or marking.
        If AppGlobals.IsConnectionDirty Then Exit Sub

        ' A selection code of 2 means the item may be marked. A tree node coloured green gives 1
        ' and red gives 0, and both are rejected below. When the grid has focus, _gridAccessLevel supplies
        ' the code for the selected row.
        Dim iEvent As Integer
        If NavigationTree.Focused Then
            iEvent = 2
            If NavigationTree.SelectedNode.ForeColor = DatabaseUpdater.ReadOnlyNodeColor Then
                iEvent = 1
            End If
            If NavigationTree.SelectedNode.ForeColor = DatabaseUpdater.LockedNodeColor Then
                iEvent = 0
            End If
        Else
            iEvent = _gridAccessLevel
        End If

        ' Codes 0 and 1 both end here, so nothing is marked and the paste items stay as they were.
        If iEvent < 2 Then
            MsgBox(ResourceStrings.LookupString(316467), vbInformation, ResourceStrings.LookupString(29299))
            Exit Sub
        End If

        ' TreeView ausgewählt
        If NavigationTree.Focused Then
            _actionStructure.Aktion = ResourceStrings.LookupString(316420)
            ' Root nodes cannot be marked for assigning; RelocateObject has no such check.
            If NavigationTree.SelectedNode.Level = 0 Then
                MsgBox(ResourceStrings.LookupString(316416), vbInformation, ResourceStrings.LookupString(29299))
                Exit Sub

            End If
            ' Only the node's Tag is kept as the old unit, and ObjektID is cleared so that no grid
            ' IDs from an earlier marking remain in _actionStructure.
            _actionStructure.AlteEinheit = NavigationTree.SelectedNode.Tag.ToString
            _actionStructure.ObjektID = Nothing

        Else
            Dim clAktion As clAktionsStruktur = Nothing
            ListArray(clAktion)
            ' If clAktion is still Nothing after ListArray, nothing is recorded, yet the paste
            ' items at the end are still shown.
            If Not clAktion Is Nothing Then
                clAktion.Aktion = ResourceStrings.LookupString(316420)
                With dgvMain.SelectedRows
                    Dim myStr As String = Nothing
                    ' Joins column _intEight of every selected row, each value prefixed by the
                    ' separator from string 58150; with zero rows the loop does not run and myStr
                    ' stays Nothing.
                    For i As Integer = 0 To .Count - 1
                        myStr &= ResourceStrings.LookupString(58150) & .Item(i).Cells(_intEight).Value.ToString
                    Next
                    ' In VB, comparing a String to Nothing with = also matches an empty string, so
                    ' this test skips both Nothing and empty.
                    If Not myStr = Nothing Then
                        If myStr.StartsWith(ResourceStrings.LookupString(58150)) Then
                            ' Substring(1) drops the first character: rows with values 4 and 9
                            ' build separator-4-separator-9, which becomes 4-separator-9 when the
                            ' separator is one character long.
                            myStr = myStr.Substring(1)
                        End If
                    End If
                    clAktion.ObjektID = myStr
                    ' The old unit comes from the first selected row's column named by string
                    ' 273717 when the grid has that column; otherwise it is derived from the
                    ' selected tree node.
                    If dgvMain.Columns.Contains(ResourceStrings.LookupString(273717)) Then
                        If .Count > 0 Then
                            clAktion.AlteEinheit = .Item(0).Cells(ResourceStrings.LookupString(273717)).Value.ToString
                        Else
                            clAktion.AlteEinheit = Nothing
                        End If
                    Else
                        ' On the DokumenteFirma tab the node's record is read from AppGlobals.FDB
                        ' by appending the node Tag to the query text; the query must return at
                        ' least one row, since Rows(0) is read without a check.
                        If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.DokumenteFirma Then
                            Dim pgdbSchaMa As New lorreVel.DBDaten(AppGlobals.FDB)
                            pgdbSchaMa.HoleDaten(ResourceStrings.LookupString(322051) & NavigationTree.SelectedNode.Tag.ToString, True, False)
                            ' A type value of 5 or 8 makes the old unit come from another column
                            ' of that row; any other value uses the node Tag, as on the other
                            ' tabs.
                            Select Case CInt(pgdbSchaMa.Tabelle.Rows(0)(ResourceStrings.LookupString(321233)).ToString)
                                Case 5, 8
                                    clAktion.AlteEinheit = pgdbSchaMa.Tabelle.Rows(0)(ResourceStrings.LookupString(216888)).ToString
                                Case Else
                                    clAktion.AlteEinheit = NavigationTree.SelectedNode.Tag.ToString
                            End Select
                        Else
                            clAktion.AlteEinheit = NavigationTree.SelectedNode.Tag.ToString

                        End If
                    End If
                    ' True marks the grid record as set by AssignObject; RelocateObject sets
                    ' False.
                    clAktion.bTableCut = True


                End With

            End If
        End If



        ' The paste items are shown whenever the method gets this far, including the grid case
        ' where clAktion stayed Nothing.
        tbEinfuegen.Visible = True
        tpEinfuegen.Visible = True


    End Sub
    ''' <summary>
    ''' Marks the selected tree node or grid rows for a later relocate-paste, with the action text
    ''' from string 316857. It uses the same access check as AssignObject, but it does not call
    ''' WartemodeReinigen or check IsConnectionDirty, and it accepts root nodes. For grid rows it
    ''' always clears the old unit and sets bTableCut to False.
    ''' </summary>
    Private Sub RelocateObject()
        Dim iEvent As Integer
        If NavigationTree.Focused Then
            iEvent = 2
            If NavigationTree.SelectedNode.ForeColor = DatabaseUpdater.ReadOnlyNodeColor Then
                iEvent = 1
            End If
            If NavigationTree.SelectedNode.ForeColor = DatabaseUpdater.LockedNodeColor Then
                iEvent = 0
            End If
        Else
            iEvent = _gridAccessLevel
        End If

        ' Codes below 2 stop here with a relocate-specific message.
        If iEvent < 2 Then
            MsgBox(ResourceStrings.LookupString(316500), vbInformation, ResourceStrings.LookupString(29299))
            Exit Sub
        End If

        ' TreeView ausgewählt
        If NavigationTree.Focused Then
            _actionStructure.Aktion = ResourceStrings.LookupString(316857)
            _actionStructure.AlteEinheit = NavigationTree.SelectedNode.Tag.ToString
            _actionStructure.ObjektID = Nothing

        Else
            Dim clAktion As clAktionsStruktur = Nothing
            ListArray(clAktion)
            ' Unlike AssignObject, a Nothing result leaves the method before the paste items are
            ' shown.
            If clAktion Is Nothing Then Exit Sub
            clAktion.Aktion = ResourceStrings.LookupString(316857)
            ' With no selected rows only a message appears, but Aktion is already set on clAktion
            ' and the paste items below are still made visible.
            If dgvMain.SelectedRows.Count = 0 Then
                MsgBox(ResourceStrings.LookupString(316836), vbInformation, ResourceStrings.LookupString(13757))
            Else
                With dgvMain.SelectedRows
                    Dim myStr As String = Nothing
                    ' Builds the same separator-joined ID list as AssignObject, with the same
                    ' leading-character trim.
                    For i As Integer = 0 To .Count - 1
                        myStr &= ResourceStrings.LookupString(58150) & .Item(i).Cells(_intEight).Value.ToString
                    Next
                    If Not myStr = Nothing Then
                        If myStr.StartsWith(ResourceStrings.LookupString(58150)) Then
                            myStr = myStr.Substring(1)
                        End If
                    End If
                    clAktion.ObjektID = myStr
                    ' The old unit stays Nothing for grid rows whatever columns the grid has,
                    ' whereas the tree path stores the node Tag.
                    clAktion.AlteEinheit = Nothing
                    clAktion.bTableCut = False
                End With
            End If
        End If

        tbEinfuegen.Visible = True
        tpEinfuegen.Visible = True

    End Sub

End Class
