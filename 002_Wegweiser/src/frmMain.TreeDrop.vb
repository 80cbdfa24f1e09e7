' Applies a drop of dragged tree items onto a target node. It walks the dragged object ids in
' listdrag_objID alongside the parent ids at the same positions in listdrag_ParentID, and
' re-points each database record at the node it was dropped on. The active tab chooses the branch.
' Some tabs hand off to SaveNewEntry or StoreRelation, depending on whether EditMode is copy or
' move. Others load the record through lorreVel.DBDaten, ask for a Yes/No confirmation if it
' already has an owner, write the new reference and call Speichern. The form fields
' EditMode_objID, EditMode_ParentID and CtrlKeyDown are overwritten item by item, so callers see
' the values of the last item processed.
Partial Public Class frmMain
    Inherits Form


    ''' <summary>
    ''' dbLookup is a scratch reader that several lookups refill in turn, so its contents change
    ''' between steps. dbTarget holds the dragged record in the tree-structured tabs. nurTest
    ''' suppresses the confirmation prompts and is passed on to SaveNewEntry and StoreRelation. In
    ''' the direct-write branches, the Speichern calls are not conditioned on it. lastNode is ByRef
    ''' so the caller receives the target node once an item has been handled.
    ''' </summary>
    Private Sub ProcessTreeDrop(ByRef dbLookup As lorreVel.DBDaten, ByRef dbTarget As lorreVel.DBDaten, ByRef targetNode As TreeNode, ByRef lastNode As TreeNode, nurTest As Boolean)
        For Each objId In listdrag_objID
            ' IndexOf returns the first match. If the same id was dragged twice, both passes use
            ' the parent id stored at the first position.
            Dim index As Integer = listdrag_objID.IndexOf(objId)
            ' The message parts are reloaded on every pass because msgText is later prefixed and
            ' changed with Replace. Reloading stops the edits from one item piling up in the
            ' prompt of the next.
            Dim msgSuffix As String = ResourceStrings.LookupString(321066)
            Dim copyHint As String = ResourceStrings.LookupString(321129)
            Dim msgText As String = ResourceStrings.LookupString(321244)
            Dim msgTitle As String = ResourceStrings.LookupString(321481)
            EditMode_objID = objId
            EditMode_ParentID = listdrag_ParentID(index)
            ' An item whose current parent already equals the target node's tag is skipped.
            ' Dropping onto the existing parent changes nothing and does not update lastNode.
            If EditMode_ParentID.ToString = targetNode.Tag.ToString Then Continue For
            ' In copy mode the prompt text gets an extra leading part, so every confirmation below
            ' shows the copy wording.
            If EditMode = enumEditMode.CopyID Then
                msgText = ResourceStrings.LookupString(321320) & msgText
                copyHint = ResourceStrings.LookupString(634)
            End If

            If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung Or AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.SiGePlanClassic Or AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.SiGePlanAlternative Or AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Unterlagen Or AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.SiGePlanNeu Or AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Unfaelle Then
                ' An empty object id ends the whole drop, not just this item. CtrlKeyDown is reset
                ' first so the next drag starts without the modifier state. Items handled earlier
                ' in the loop have already been saved.
                If EditMode_objID = Nothing Then
                    CtrlKeyDown = False
                    Return
                End If
            Else
                If EditMode_objID = Nothing Then
                    CtrlKeyDown = False
                    Return
                End If
            End If

            ' Each tab has its own storage layout, so the record lookup, the owner column and the
            ' value written differ per case.
            Select Case AppGlobals.ActiveTab
                Case AppGlobals.SelectedTabNames.Mitarbeiter
                    ' Copy creates a new entry under the target's id. Move calls StoreRelation
                    ' with both the old and new parent. If StoreRelation returns False, the loop
                    ' moves on to the next item without updating lastNode.
                    If EditMode = enumEditMode.CopyID Then
                        SaveNewEntry(ResourceStrings.LookupString(321396), ResourceStrings.LookupString(14053), EditMode_objID, targetNode.Tag.ToString, True, nurTest)
                    ElseIf EditMode = enumEditMode.MoveID Then
                        If Not StoreRelation(ResourceStrings.LookupString(321396), ResourceStrings.LookupString(326212), ResourceStrings.LookupString(14053), CInt(EditMode_objID), CInt(targetNode.Tag.ToString), EditMode_ParentID, nurTest) Then Continue For
                    End If
                ' Both equipment tabs share one branch and follow the same copy/move pattern with
                ' their own looked-up names.
                Case AppGlobals.SelectedTabNames.Arbeitsmittel, AppGlobals.SelectedTabNames.Arbeitsmittel2
                    If EditMode = enumEditMode.CopyID Then
                        SaveNewEntry(ResourceStrings.LookupString(321403), ResourceStrings.LookupString(49221), EditMode_objID, targetNode.Tag.ToString, True, nurTest)
                    ElseIf EditMode = enumEditMode.MoveID Then
                        If Not StoreRelation(ResourceStrings.LookupString(321403), ResourceStrings.LookupString(321380), ResourceStrings.LookupString(49221), CInt(EditMode_objID), CInt(targetNode.Tag.ToString), EditMode_ParentID, nurTest) Then Continue For
                    End If
                ' This follows the same copy/move pattern as the tabs above, with its own
                ' looked-up table and column names.
                Case AppGlobals.SelectedTabNames.PSA
                    If EditMode = enumEditMode.CopyID Then
                        SaveNewEntry(ResourceStrings.LookupString(321387), ResourceStrings.LookupString(49557), EditMode_objID, targetNode.Tag.ToString, True, nurTest)
                    ElseIf EditMode = enumEditMode.MoveID Then
                        If Not StoreRelation(ResourceStrings.LookupString(321387), ResourceStrings.LookupString(321363), ResourceStrings.LookupString(49557), CInt(EditMode_objID), CInt(targetNode.Tag.ToString), EditMode_ParentID, nurTest) Then Continue For
                    End If
                Case AppGlobals.SelectedTabNames.Gefahrstoff
                    If EditMode = enumEditMode.CopyID Then
                        SaveNewEntry(ResourceStrings.LookupString(321369), ResourceStrings.LookupString(241406), EditMode_objID, targetNode.Tag.ToString, True, nurTest)
                    ElseIf EditMode = enumEditMode.MoveID Then
                        If Not StoreRelation(ResourceStrings.LookupString(321369), ResourceStrings.LookupString(321346), ResourceStrings.LookupString(241406), CInt(EditMode_objID), CInt(targetNode.Tag.ToString), EditMode_ParentID, nurTest) Then Continue For
                    End If
                Case AppGlobals.SelectedTabNames.Nachunternehmer
                    If EditMode = enumEditMode.CopyID Then
                        SaveNewEntry(ResourceStrings.LookupString(321353), ResourceStrings.LookupString(85257), EditMode_objID, targetNode.Tag.ToString, True, nurTest)
                    ElseIf EditMode = enumEditMode.MoveID Then
                        If Not StoreRelation(ResourceStrings.LookupString(321353), ResourceStrings.LookupString(320702), ResourceStrings.LookupString(85257), CInt(EditMode_objID), CInt(targetNode.Tag.ToString), EditMode_ParentID, nurTest) Then Continue For
                    End If
                ' Document records store a numeric owner plus an owner-kind text. For Vorank the
                ' target must also pass a type check first.
                Case AppGlobals.SelectedTabNames.DokumenteFirma, AppGlobals.SelectedTabNames.Vorank
                    If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Vorank Then
                        ' The target row is read through Rows(0), so the lookup must return at
                        ' least one row. If the type column matches neither allowed value, a
                        ' message is shown and the whole drop ends.
                        dbLookup.HoleDaten(ResourceStrings.LookupString(274213) & targetNode.Tag.ToString, True)
                        If dbLookup.Tabelle.Rows(0)(ResourceStrings.LookupString(1669)).ToString <> ResourceStrings.LookupString(59648) And dbLookup.Tabelle.Rows(0)(ResourceStrings.LookupString(1669)).ToString <> ResourceStrings.LookupString(59699) Then
                            MsgBox(ResourceStrings.LookupString(320677), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                            Return
                        End If
                    End If
                    ' ownerKind starts at a default value and is replaced only when the target row
                    ' carries a value in the first owner column.
                    Dim dbCheck As New lorreVel.DBDaten(AppGlobals.FDB)
                    Dim ownerKind As String = ResourceStrings.LookupString(81541)
                    ' The prompt appears only if the record exists, the run is not a test and the
                    ' record already has an owner. Answering No skips just this item.
                    dbCheck.HoleDaten(ResourceStrings.LookupString(320722) & EditMode_objID, True)
                    If dbCheck.AnzahlZeilen > 0 Then
                        If Not nurTest Then
                            If Not dbCheck.Tabelle.Rows(0)(ResourceStrings.LookupString(114733)) Is DBNull.Value Then
                                dbLookup.HoleDaten(ResourceStrings.LookupString(320561) & EditMode_ParentID, True)
                                ' The placeholder in the shared message is swapped for a
                                ' tab-specific word. The previous owner's name, read from the
                                ' parent lookup, is then appended.
                                msgText = msgText.Replace(ResourceStrings.LookupString(320541), ResourceStrings.LookupString(320513))
                                Select Case MsgBox(msgText & ResourceStrings.LookupString(14645) & dbLookup.Tabelle.Rows(0)(ResourceStrings.LookupString(1783)).ToString & msgSuffix, MsgBoxStyle.YesNo, msgTitle)
                                    Case MsgBoxResult.No
                                        Continue For
                                End Select
                            End If
                        End If
                    End If
                    ' This chooses the new owner. If the target row's first id column is null, the
                    ' second id column is used and ownerKind keeps its default. Example: first
                    ' column null and second column 12 gives newParentId 12. If the first column
                    ' holds 7, then newParentId is 7 and ownerKind switches to the Vorank or the
                    ' other variant.
                    dbLookup.HoleDaten(ResourceStrings.LookupString(274213) & targetNode.Tag.ToString, True)
                    Dim newParentId As Integer
                    If dbLookup.Tabelle.Rows(0)(ResourceStrings.LookupString(1747)) Is DBNull.Value Then
                        newParentId = CInt(dbLookup.Tabelle.Rows(0)(ResourceStrings.LookupString(1777)))
                    Else
                        newParentId = CInt(dbLookup.Tabelle.Rows(0)(ResourceStrings.LookupString(1747)))
                        If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Vorank Then
                            ownerKind = ResourceStrings.LookupString(270314)
                        Else
                            ownerKind = ResourceStrings.LookupString(78720)
                        End If
                    End If
                    ' The record is loaded afresh into a new reader, and the update is written
                    ' into that copy. This needs at least one row even when the check above found
                    ' none.
                    Dim dbSave As New lorreVel.DBDaten(AppGlobals.FDB)
                    dbSave.HoleDaten(ResourceStrings.LookupString(320722) & EditMode_objID, True)
                    dbSave.Tabelle.Rows(0)(ResourceStrings.LookupString(114733)) = newParentId
                    dbSave.Tabelle.Rows(0)(ResourceStrings.LookupString(80362)) = ownerKind
                    dbSave.Speichern(,)
                ' Accidents are read through Rows(0) with no row-count check. The stored owner is
                ' tested only to decide whether to prompt. The target tag object itself is written
                ' to another column.
                Case AppGlobals.SelectedTabNames.Unfaelle
                    Dim dbAccident As New lorreVel.DBDaten(AppGlobals.FDB)
                    dbAccident.HoleDaten(ResourceStrings.LookupString(320628) & EditMode_objID, True)
                    If Not dbAccident.Tabelle.Rows(0)(ResourceStrings.LookupString(81310)) Is DBNull.Value Then
                        If Not nurTest Then
                            ' The current owner id from the record is used to look up a name for
                            ' the confirmation text.
                            dbLookup.HoleDaten(ResourceStrings.LookupString(320582) & dbAccident.Tabelle.Rows(0)(ResourceStrings.LookupString(81310)).ToString, True)
                            msgText = msgText.Replace(ResourceStrings.LookupString(320541), ResourceStrings.LookupString(320931))
                            Select Case MsgBox(msgText & ResourceStrings.LookupString(14645) & dbLookup.Tabelle.Rows(0)(ResourceStrings.LookupString(1783)).ToString & msgSuffix, MsgBoxStyle.YesNo, msgTitle)
                                Case MsgBoxResult.No
                                    Continue For
                            End Select
                        End If
                    End If
                    dbAccident.Tabelle.Rows(0)(ResourceStrings.LookupString(269843)) = targetNode.Tag
                    dbAccident.Speichern(,)
                ' Instructions are re-parented by writing the target tag as text into the parent
                ' column. The prompt is based on a separate owner column.
                Case AppGlobals.SelectedTabNames.Unterweisungen
                    Dim dbInstruction As New lorreVel.DBDaten(AppGlobals.FDB)
                    dbInstruction.HoleDaten(ResourceStrings.LookupString(320936) & EditMode_objID, True)
                    If dbInstruction.AnzahlZeilen > 0 Then
                        If Not nurTest Then
                            If Not dbInstruction.Tabelle.Rows(0)(ResourceStrings.LookupString(269843)) Is DBNull.Value Then
                                dbLookup.HoleDaten(ResourceStrings.LookupString(320561) & dbInstruction.Tabelle.Rows(0)(ResourceStrings.LookupString(269843)).ToString, True)
                                ' The prompt names the item itself, using
                                ' DatabaseMaintenance.GetRemarkAlt for this object id. The
                                ' appended suffix separates that name from the previous owner's
                                ' name.
                                msgText = msgText.Replace(ResourceStrings.LookupString(320541), ResourceStrings.LookupString(320996) & DatabaseMaintenance.GetRemarkAlt(CInt(EditMode_objID)) & ResourceStrings.LookupString(14645))
                                Select Case MsgBox(msgText & ResourceStrings.LookupString(14645) & dbLookup.Tabelle.Rows(0)(ResourceStrings.LookupString(1783)).ToString & msgSuffix, MsgBoxStyle.YesNo, msgTitle)
                                    Case MsgBoxResult.No
                                        Continue For
                                End Select
                            End If
                        End If
                    End If
                    dbInstruction.Tabelle.Rows(0)(ResourceStrings.LookupString(1777)) = targetNode.Tag.ToString
                    dbInstruction.Speichern(,)
                ' Trainings mirror instructions but take their item text from GetRemark. The owner
                ' column is checked for the prompt, and the parent column receives the target tag.
                Case AppGlobals.SelectedTabNames.Schulungen
                    Dim dbTraining As New lorreVel.DBDaten(AppGlobals.FDB)
                    dbTraining.HoleDaten(ResourceStrings.LookupString(320977) & EditMode_objID, True)
                    If dbTraining.AnzahlZeilen > 0 Then
                        If Not nurTest Then
                            If Not dbTraining.Tabelle.Rows(0)(ResourceStrings.LookupString(269843)) Is DBNull.Value Then
                                dbLookup.HoleDaten(ResourceStrings.LookupString(320561) & dbTraining.Tabelle.Rows(0)(ResourceStrings.LookupString(269843)).ToString, True)
                                msgText = msgText.Replace(ResourceStrings.LookupString(320541), ResourceStrings.LookupString(320806) & DatabaseMaintenance.GetRemark(CInt(EditMode_objID)) & ResourceStrings.LookupString(14645))
                                Select Case MsgBox(msgText & ResourceStrings.LookupString(14645) & dbLookup.Tabelle.Rows(0)(ResourceStrings.LookupString(1783)).ToString & msgSuffix, MsgBoxStyle.YesNo, msgTitle)
                                    Case MsgBoxResult.No
                                        Continue For
                                End Select
                            End If
                        End If
                    End If
                    dbTraining.Tabelle.Rows(0)(ResourceStrings.LookupString(1777)) = targetNode.Tag.ToString
                    dbTraining.Speichern(,)
                ' Risk assessments read the record without a row-count check. They show
                ' GetDetailText in the prompt and store the target tag object directly in the
                ' owner column.
                Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung
                    Dim dbAssessment As New lorreVel.DBDaten(AppGlobals.FDB)
                    dbAssessment.HoleDaten(ResourceStrings.LookupString(320791) & EditMode_objID, True)
                    If Not dbAssessment.Tabelle.Rows(0)(ResourceStrings.LookupString(81310)) Is DBNull.Value Then
                        If Not nurTest Then
                            dbLookup.HoleDaten(ResourceStrings.LookupString(320582) & dbAssessment.Tabelle.Rows(0)(ResourceStrings.LookupString(81310)).ToString, True)
                            msgText = msgText.Replace(ResourceStrings.LookupString(320541), ResourceStrings.LookupString(320866) & DatabaseMaintenance.GetDetailText(CInt(EditMode_objID)) & ResourceStrings.LookupString(14645))
                            Select Case MsgBox(msgText & ResourceStrings.LookupString(14645) & dbLookup.Tabelle.Rows(0)(ResourceStrings.LookupString(1783)).ToString & msgSuffix, MsgBoxStyle.YesNo, msgTitle)
                                Case MsgBoxResult.No
                                    Continue For
                            End Select
                        End If
                    End If
                    dbAssessment.Tabelle.Rows(0)(ResourceStrings.LookupString(269843)) = targetNode.Tag
                    dbAssessment.Speichern(,)
                ' Only target nodes whose org unit id from PrintHelpers.GetOrgUnitId is 5 or 8 are
                ' accepted, and the empty Case lets those fall through. Any other id shows a
                ' message and returns, so every remaining item is left untouched.
                Case AppGlobals.SelectedTabNames.SiGePlanDirekt
                    Select Case PrintHelpers.GetOrgUnitId(CInt(targetNode.Tag))
                        Case 5, 8
                        Case Else
                            MsgBox(ResourceStrings.LookupString(320836), MsgBoxStyle.OkOnly, ResourceStrings.LookupString(29299))
                            Return
                    End Select
                    ' dbTarget keeps the dragged record so that its owner column can be
                    ' overwritten once the target's own id has been looked up.
                    dbTarget.HoleDaten(ResourceStrings.LookupString(322178) & EditMode_objID, True)
                    If Not dbTarget.Tabelle.Rows(0)(ResourceStrings.LookupString(78626)) Is DBNull.Value Then
                        If Not nurTest Then
                            dbLookup.HoleDaten(ResourceStrings.LookupString(322275) & dbTarget.Tabelle.Rows(0)(ResourceStrings.LookupString(78626)).ToString, True)
                            msgText = msgText.Replace(ResourceStrings.LookupString(320541), ResourceStrings.LookupString(322240) & DatabaseMaintenance.GetMeasureText(CInt(EditMode_objID)) & ResourceStrings.LookupString(14645))
                            Select Case MsgBox(msgText & ResourceStrings.LookupString(14645) & dbLookup.Tabelle.Rows(0)(ResourceStrings.LookupString(1783)).ToString & msgSuffix, MsgBoxStyle.YesNo, msgTitle)
                                Case MsgBoxResult.No
                                    Continue For
                            End Select
                        End If
                    End If
                    ' The value written comes from the looked-up target row, not the node tag. If
                    ' the lookup finds no row, nothing is saved, yet lastNode is still set below.
                    dbLookup.HoleDaten(ResourceStrings.LookupString(171073) & targetNode.Tag.ToString, True)
                    If dbLookup.AnzahlZeilen > 0 Then
                        dbTarget.Tabelle.Rows(0)(ResourceStrings.LookupString(78626)) = dbLookup.Tabelle.Rows(0)(ResourceStrings.LookupString(1747))
                        dbTarget.Speichern(,)
                    End If
                ' This uses the same org-unit gate and two-step lookup as the direct variant, with
                ' a different record query and GetUnitText for the prompt.
                Case AppGlobals.SelectedTabNames.SiGePlanNeu
                    Select Case PrintHelpers.GetOrgUnitId(CInt(targetNode.Tag))
                        Case 5, 8
                        Case Else
                            MsgBox(ResourceStrings.LookupString(320836), MsgBoxStyle.OkOnly, ResourceStrings.LookupString(29299))
                            Return
                    End Select
                    dbTarget.HoleDaten(ResourceStrings.LookupString(322097) & EditMode_objID, True)
                    If Not dbTarget.Tabelle.Rows(0)(ResourceStrings.LookupString(78626)) Is DBNull.Value Then
                        If Not nurTest Then
                            dbLookup.HoleDaten(ResourceStrings.LookupString(322275) & dbTarget.Tabelle.Rows(0)(ResourceStrings.LookupString(78626)).ToString, True)
                            msgText = msgText.Replace(ResourceStrings.LookupString(320541), ResourceStrings.LookupString(322240) & DatabaseMaintenance.GetUnitText(CInt(EditMode_objID)) & ResourceStrings.LookupString(14645))
                            Select Case MsgBox(msgText & ResourceStrings.LookupString(14645) & dbLookup.Tabelle.Rows(0)(ResourceStrings.LookupString(1783)).ToString & msgSuffix, MsgBoxStyle.YesNo, msgTitle)
                                Case MsgBoxResult.No
                                    Continue For
                            End Select
                        End If
                    End If
                    dbLookup.HoleDaten(ResourceStrings.LookupString(322051) & targetNode.Tag.ToString, True)
                    If dbLookup.AnzahlZeilen > 0 Then
                        dbTarget.Tabelle.Rows(0)(ResourceStrings.LookupString(78626)) = dbLookup.Tabelle.Rows(0)(ResourceStrings.LookupString(1747))
                        dbTarget.Speichern(,)
                    End If
                ' Classic and alternative plans use exactly the same queries and columns as the
                ' new-plan branch above.
                Case AppGlobals.SelectedTabNames.SiGePlanClassic, AppGlobals.SelectedTabNames.SiGePlanAlternative
                    Select Case PrintHelpers.GetOrgUnitId(CInt(targetNode.Tag))
                        Case 5, 8
                        Case Else
                            MsgBox(ResourceStrings.LookupString(320836), MsgBoxStyle.OkOnly, ResourceStrings.LookupString(29299))
                            Return
                    End Select
                    dbTarget.HoleDaten(ResourceStrings.LookupString(322097) & EditMode_objID, True)
                    If Not dbTarget.Tabelle.Rows(0)(ResourceStrings.LookupString(78626)) Is DBNull.Value Then
                        If Not nurTest Then
                            dbLookup.HoleDaten(ResourceStrings.LookupString(322275) & dbTarget.Tabelle.Rows(0)(ResourceStrings.LookupString(78626)).ToString, True)
                            msgText = msgText.Replace(ResourceStrings.LookupString(320541), ResourceStrings.LookupString(322240) & DatabaseMaintenance.GetUnitText(CInt(EditMode_objID)) & ResourceStrings.LookupString(14645))
                            Select Case MsgBox(msgText & ResourceStrings.LookupString(14645) & dbLookup.Tabelle.Rows(0)(ResourceStrings.LookupString(1783)).ToString & msgSuffix, MsgBoxStyle.YesNo, msgTitle)
                                Case MsgBoxResult.No
                                    Continue For
                            End Select
                        End If
                    End If
                    dbLookup.HoleDaten(ResourceStrings.LookupString(322051) & targetNode.Tag.ToString, True)
                    If dbLookup.AnzahlZeilen > 0 Then
                        dbTarget.Tabelle.Rows(0)(ResourceStrings.LookupString(78626)) = dbLookup.Tabelle.Rows(0)(ResourceStrings.LookupString(1747))
                        dbTarget.Speichern(,)
                    End If
                ' Notices use their own rejection message and owner column. The value written
                ' again comes from the target row looked up by the node tag.
                Case AppGlobals.SelectedTabNames.Aushang
                    Select Case PrintHelpers.GetOrgUnitId(CInt(targetNode.Tag))
                        Case 5, 8
                        Case Else
                            MsgBox(ResourceStrings.LookupString(322144), MsgBoxStyle.OkOnly, ResourceStrings.LookupString(29299))
                            Return
                    End Select
                    dbTarget.HoleDaten(ResourceStrings.LookupString(322479) & EditMode_objID, True)
                    ' The existing owner is resolved to a name for the prompt. Answering No skips
                    ' this item only.
                    If Not dbTarget.Tabelle.Rows(0)(ResourceStrings.LookupString(148718)) Is DBNull.Value Then
                        If Not nurTest Then
                            dbLookup.HoleDaten(ResourceStrings.LookupString(322275) & dbTarget.Tabelle.Rows(0)(ResourceStrings.LookupString(148718)).ToString, True)
                            msgText = msgText.Replace(ResourceStrings.LookupString(320541), ResourceStrings.LookupString(322551))
                            Select Case MsgBox(msgText & ResourceStrings.LookupString(14645) & dbLookup.Tabelle.Rows(0)(ResourceStrings.LookupString(1783)).ToString & msgSuffix, MsgBoxStyle.YesNo, msgTitle)
                                Case MsgBoxResult.No
                                    Continue For
                            End Select
                        End If
                    End If
                    dbLookup.HoleDaten(ResourceStrings.LookupString(322555) & targetNode.Tag.ToString, True)
                    If dbLookup.AnzahlZeilen > 0 Then
                        dbTarget.Tabelle.Rows(0)(ResourceStrings.LookupString(148718)) = dbLookup.Tabelle.Rows(0)(ResourceStrings.LookupString(1747))
                        dbTarget.Speichern(,)
                    End If
                ' Documents check one owner column for the prompt but write the looked-up target
                ' value into a different column.
                Case AppGlobals.SelectedTabNames.Unterlagen
                    Select Case PrintHelpers.GetOrgUnitId(CInt(targetNode.Tag))
                        Case 5, 8
                        Case Else
                            MsgBox(ResourceStrings.LookupString(322520), MsgBoxStyle.OkOnly, ResourceStrings.LookupString(29299))
                            Return
                    End Select
                    dbTarget.HoleDaten(ResourceStrings.LookupString(322310) & EditMode_objID, True)
                    If Not dbTarget.Tabelle.Rows(0)(ResourceStrings.LookupString(322403)) Is DBNull.Value Then
                        If Not nurTest Then
                            dbLookup.HoleDaten(ResourceStrings.LookupString(322275) & dbTarget.Tabelle.Rows(0)(ResourceStrings.LookupString(322403)).ToString, True)
                            msgText = msgText.Replace(ResourceStrings.LookupString(320541), ResourceStrings.LookupString(322390))
                            Select Case MsgBox(msgText & ResourceStrings.LookupString(14645) & dbLookup.Tabelle.Rows(0)(ResourceStrings.LookupString(1783)).ToString & msgSuffix, MsgBoxStyle.YesNo, msgTitle)
                                Case MsgBoxResult.No
                                    Continue For
                            End Select
                        End If
                    End If
                    dbLookup.HoleDaten(ResourceStrings.LookupString(322051) & targetNode.Tag.ToString, True)
                    If dbLookup.AnzahlZeilen > 0 Then
                        dbTarget.Tabelle.Rows(0)(ResourceStrings.LookupString(323715)) = dbLookup.Tabelle.Rows(0)(ResourceStrings.LookupString(1747))
                        dbTarget.Speichern(,)
                    End If
                ' These tabs have no drop handling. Items dropped there change no data, but they
                ' still reach the line below and update lastNode.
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
            ' Only items that reach the end of the loop body update lastNode. If every item was
            ' skipped or rejected, the caller's node stays unchanged.
            If Not targetNode Is Nothing Then lastNode = targetNode
        Next
    End Sub

    ''' <summary>
    ''' When SkipNodeHandling is set the handler exits at once. Otherwise it also ends without
    ''' setting e.Cancel, so the tree's pending action goes ahead either way.
    ''' </summary>
    Private Sub OnTreeViewCancel(sender As Object, e As TreeViewCancelEventArgs)
        If SkipNodeHandling Then
            Exit Sub
        End If
    End Sub
End Class
