' Loads one record, selected by SGPId, into the form's editor controls and builds two
' CheckedListBox lists of entries for it. The entries come either from a class lookup or from a
' case-number lookup. GefahrDaten drives the load: it turns CheckTrackingEnabled off, fills the
' text and date fields, and calls LoadTreeItems, which hands NodeInfo lists to FillCheckList. For
' a new record it checks everything and saves it, and in all cases SyncCheckedItems then checks
' the entries already stored. The rest reorders ClassTree nodes: UpdateMoveButtons enables the
' buttons, the move routines rebuild the node at its new position, and the order is persisted
' through SaveSiblingOrder or SaveSiblingRecords. _viewMode below 2 blocks dirty marking, button
' enabling and order saving, and every routine reports exceptions through clsJvErr.jvErr instead
' of rethrowing.
Imports System.Globalization

Partial Public Class TreeForm
    Inherits Form

    ''' <summary>
    ''' Repopulates the editor for SGPId. bGefNeu marks the record as new, so every listed entry is
    ''' checked and SaveSgpSettings runs before SyncCheckedItems reads back. EigeneID is passed only
    ''' to ReloadDateRows. CheckTrackingEnabled and _isGewerkSelected are set back to True only on
    ''' the path where a record row was found; otherwise both end False.
    ''' </summary>
    Public Sub GefahrDaten(SGPId As Integer, bGefNeu As Boolean, EigeneID As Integer)
        Try
            Dim dbLes3 As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
            With Me
                ._isGewerkSelected = False
SetzeDaten:
                With Me
                    .CheckTrackingEnabled = False
                    If SGPId > 0 Then
                        ' The group box state follows whether a positive record id was passed;
                        ' zero or negative ids take the False branch.
                        .UpdateGroupBox(True)
                    Else
                        .UpdateGroupBox(False)
                    End If

                    ' Filling controls from the database is not a user edit, so the dirty flag is
                    ' cleared before any values are written.
                    ._isDirty = False

                    .ReloadDateRows(EigeneID, -1)

                    .ContentPanel.Enabled = True
                    Dim dbLes As New lorreVel.DBDaten(AppGlobals.FDB)
                    ' The query text is a lookup string with SGPId appended; only the first
                    ' returned row is used, and an empty result falls through to the clearing
                    ' block below.
                    dbLes.HoleDaten(ResourceStrings.LookupString(196409) & SGPId.ToString, False, False)
                    If dbLes.AnzahlZeilen > 0 Then
                        Dim aObj As DataRow
                        aObj = dbLes.Tabelle.Rows(0)
                        ' Each column is checked for DBNull separately, and a missing value clears
                        ' its control rather than leaving the previous record's value on screen.
                        If aObj(ResourceStrings.LookupString(37973)) IsNot System.DBNull.Value Then
                            .SortComboBox.Text = aObj(ResourceStrings.LookupString(37973)).ToString
                        Else
                            .SortComboBox.Text = ""
                        End If
                        If aObj(ResourceStrings.LookupString(37999)) IsNot System.DBNull.Value Then
                            ' Values that start with the lookup marker go into Rtf, and all others
                            ' go into Text, so plain stored text is never handed to the Rtf
                            ' property.
                            If aObj(ResourceStrings.LookupString(37999)).ToString.StartsWith(ResourceStrings.LookupString(40785)) Then
                                .NotesTextBox.Rtf = aObj(ResourceStrings.LookupString(37999)).ToString
                            Else
                                .NotesTextBox.Text = aObj(ResourceStrings.LookupString(37999)).ToString
                            End If
                        Else
                            .NotesTextBox.Rtf = ""
                        End If
                        If aObj(ResourceStrings.LookupString(40836)) IsNot System.DBNull.Value Then
                            If aObj(ResourceStrings.LookupString(40836)).ToString.StartsWith(ResourceStrings.LookupString(40785)) Then
                                .RemarksTextBox.Rtf = aObj(ResourceStrings.LookupString(40836)).ToString
                            Else
                                .RemarksTextBox.Text = aObj(ResourceStrings.LookupString(40836)).ToString
                            End If
                        Else
                            .RemarksTextBox.Rtf = ""
                        End If

                        If aObj(ResourceStrings.LookupString(2688)) IsNot System.DBNull.Value Then
                            .SearchTextBox.Text = aObj(ResourceStrings.LookupString(2688)).ToString
                        Else
                            .SearchTextBox.Text = ""
                        End If

                        ' With a stored date, the picker shows it in short format using the
                        ' pattern from DatabaseUpdater. Without one, it switches to a custom
                        ' format string from the lookup table and the Value is left untouched.
                        ' CDate parses the value's ToString under the current culture.
                        If aObj(ResourceStrings.LookupString(36853)) IsNot System.DBNull.Value Then
                            .DateSelector.Datum.Format = DateTimePickerFormat.Short
                            .DateSelector.Datum.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                            .DateSelector.Datum.Value = CDate(aObj(ResourceStrings.LookupString(36853)).ToString)
                        Else
                            .DateSelector.Datum.Format = DateTimePickerFormat.Custom
                            .DateSelector.Datum.CustomFormat = ResourceStrings.LookupString(29325)
                        End If

                        ' The case number is read with CInt on the column's text, so a DBNull or
                        ' non-numeric value throws and ends in the Catch with the tracking flags
                        ' still off.
                        .LoadTreeItems(CInt(aObj(ResourceStrings.LookupString(57578)).ToString), bGefNeu, SGPId)
                        ' New records start with every entry in both lists checked; LoadTreeItems
                        ' has already left locked entries out in this case.
                        If bGefNeu Then
                            For ix As Integer = 0 To .ExtraCheckedList.Items.Count - 1
                                .ExtraCheckedList.SetItemChecked(ix, True)
                            Next
                            For ix2 As Integer = 0 To .ItemsCheckedList.Items.Count - 1
                                .ItemsCheckedList.SetItemChecked(ix2, True)
                            Next

                            ' The filter is the lookup prefix concatenated with this row's value.
                            ' Only the first matching cached row decides whether the remarks box
                            ' gets its default text.
                            Dim dr As DataRow() = ._cachedData.Tabelle.Select(ResourceStrings.LookupString(57556) & aObj(ResourceStrings.LookupString(40922)).ToString)
                            If dr.Count > 0 Then
                                ''Check ob vorbelegen ja/nein
                                If CBool(dr(0)(ResourceStrings.LookupString(196355))) Then
                                    .RemarksTextBox.Text = ResourceStrings.LookupString(196471)
                                End If
                            End If
                            ' Saving here lets SyncCheckedItems on the next line find the
                            ' just-checked entries as stored rows.
                            .SaveSgpSettings(SGPId)
                        End If
                        ''Abrufen, welche Einträge bereits gespeichert wurden.
                        .SyncCheckedItems(SGPId)
                        ' Exit Sub skips the clearing block below, which is meant only for the
                        ' case where no record row exists.
                        ._isGewerkSelected = True
                        .CheckTrackingEnabled = True
                        Exit Sub
                    End If

                    ' Reached when the record query returns no rows. All fields are blanked, and
                    ' the date picker gets a fixed value parsed with an explicit culture, so the
                    ' result does not depend on the machine's regional settings.
                    .SortComboBox.Text = ""
                    .NotesTextBox.Rtf = ""
                    .RemarksTextBox.Rtf = ""
                    .CategoryComboBox.Text = ""
                    .SearchTextBox.Text = ""
                    .DateSelector.Datum.Format = DateTimePickerFormat.Custom
                    .DateSelector.Datum.CustomFormat = ResourceStrings.LookupString(29325)
                    .DateSelector.Datum.Value = DateTime.Parse(ResourceStrings.LookupString(43940), New CultureInfo(ResourceStrings.LookupString(196474)))

                    .ExtraCheckedList.Items.Clear()
                    .ItemsCheckedList.Items.Clear()
                    .ResultsListBox.Items.Clear()
                    ' With no record loaded, the date pickers are disabled and both flags stay
                    ' False so later check changes are not tracked.
                    .SetDatePickersEnabled(False)
                    ._isGewerkSelected = False
                    .CheckTrackingEnabled = False
                End With
            End With
        Catch ex As Exception
            ' The error is reported and swallowed, so the form keeps whatever partial state the
            ' load reached.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Marks list entries as checked when they are already stored for mSGPid, then trims the lists.
    ''' It never unchecks anything, so entries checked earlier (for example by the new-record path)
    ''' stay checked. Each list is matched against its own query result by the ComboItem Value that
    ''' FillCheckList assigned from NodeInfo.RowId.
    ''' </summary>
    Private Sub SyncCheckedItems(mSGPid As Integer)
        Try
            Dim dbLes As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim dbLes2 As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim dr As DataRow()
            Dim csItem As AppGlobals.ComboItem

            dbLes.HoleDaten(ResourceStrings.LookupString(196452) & CStr(mSGPid), True, False)
            dbLes2.HoleDaten(ResourceStrings.LookupString(196428) & CStr(mSGPid), True, False)

            For ix As Integer = 0 To Me.ExtraCheckedList.Items.Count - 1
                csItem = CType(Me.ExtraCheckedList.Items(ix), AppGlobals.ComboItem)
                dr = dbLes.Tabelle.Select(ResourceStrings.LookupString(195733) & csItem.Value.ToString)
                ' Exactly one matching row is required; zero matches or duplicates leave the
                ' entry's check state as it was.
                If dr.Count = 1 Then
                    Me.ExtraCheckedList.SetItemChecked(ix, True)
                End If
            Next
            ' Walks backwards so RemoveAt does not shift the indices still to be visited.
            ' Unchecked entries whose text contains either lookup marker are removed, and checked
            ' ones are kept.
            For ix As Integer = Me.ExtraCheckedList.Items.Count - 1 To 0 Step -1
                If Me.ExtraCheckedList.Items(ix).ToString.Contains(ResourceStrings.LookupString(195739)) Or Me.ExtraCheckedList.Items(ix).ToString.Contains(ResourceStrings.LookupString(195716)) Then
                    If Me.ExtraCheckedList.GetItemCheckState(ix) = CheckState.Unchecked Then
                        Me.ExtraCheckedList.Items.RemoveAt(ix)
                    End If
                End If
            Next

            ' Same matching for ItemsCheckedList, against the second query result.
            For ix As Integer = 0 To Me.ItemsCheckedList.Items.Count - 1
                csItem = CType(Me.ItemsCheckedList.Items(ix), AppGlobals.ComboItem)
                dr = dbLes2.Tabelle.Select(ResourceStrings.LookupString(195827) & csItem.Value.ToString)
                If dr.Count = 1 Then
                    Me.ItemsCheckedList.SetItemChecked(ix, True)
                End If
            Next
            For ix As Integer = Me.ItemsCheckedList.Items.Count - 1 To 0 Step -1
                If Me.ItemsCheckedList.Items(ix).ToString.Contains(ResourceStrings.LookupString(195739)) Or Me.ItemsCheckedList.Items(ix).ToString.Contains(ResourceStrings.LookupString(195716)) Then
                    If Me.ItemsCheckedList.GetItemCheckState(ix) = CheckState.Unchecked Then
                        Me.ItemsCheckedList.Items.RemoveAt(ix)
                    End If
                End If
            Next
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds both checklists from scratch. Case numbers below 100000 resolve a class id and list
    ''' its entries. For existing records, the entries stored for mSGPid are added on top, already
    ''' active. Case numbers of 100000 and above read two entry sets directly by case number. When
    ''' mbGefNeu is set, locked entries are left out.
    ''' </summary>
    Private Sub LoadTreeItems(mmCaseNr As Integer, mbGefNeu As Boolean, mSGPid As Integer)
        Dim bTyp As Boolean
        Dim bGesperrt As Boolean
        Try
            Dim dbles As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
            Dim dbles2 As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim gText As String = ""
            Dim lstAlle As New List(Of NodeInfo)
            Dim ni As NodeInfo
            Dim iKlasseId As Integer = 0
            Dim lstExtra As New List(Of NodeInfo)
            Dim lstItems As New List(Of NodeInfo)
            Dim SelectStr As String = ""
            Dim sId As String
            Dim dbles4 As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim sIds As String = ""

            Me.ItemsCheckedList.Items.Clear()
            Me.ExtraCheckedList.Items.Clear()

            ' The 100000 threshold separates the two sources; MoveNode uses the same threshold to
            ' pick AddChildNodes or AddHazardNodes.
            If mmCaseNr < 100000 Then
                Dim dbles5 As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
                dbles5.HoleDaten(ResourceStrings.LookupString(195833) & CStr(mmCaseNr), True, False)
                If dbles5.AnzahlZeilen > 0 Then
                    If dbles5.Tabelle.Rows(0)(ResourceStrings.LookupString(195788)) IsNot System.DBNull.Value Then
                        iKlasseId = CInt(dbles5.Tabelle.Rows(0)(ResourceStrings.LookupString(195788)).ToString)
                    End If
                End If
                ' Without a class id the method returns before FillCheckList, so both lists stay
                ' empty after the Clear calls above.
                If iKlasseId = 0 Then Exit Sub

                dbles.HoleDaten(ResourceStrings.LookupString(195643) & iKlasseId.ToString & ResourceStrings.LookupString(195695), False, False)
                For Each dr As DataRow In dbles.Tabelle.Rows
                    ' HoleRgwTextStatusTyp supplies the display text and the type and locked flags
                    ' through gText, bTyp and bGesperrt. bTyp decides which list the entry joins.
                    lorreVel.clsIpv.HoleRgwTextStatusTyp(AppGlobals.SecondaryConnection, CInt(dr(ResourceStrings.LookupString(40357))), gText, bTyp, bGesperrt, True, True)
                    ni = New NodeInfo()
                    ni.RowId = CInt(dr(ResourceStrings.LookupString(40357)).ToString)
                    sId = dr(ResourceStrings.LookupString(40357)).ToString
                    ni.Remark = gText
                    ni.IsActive = False
                    ni.IsLocked = bGesperrt
                    ' Every id is appended followed by a separator, building the id list used in
                    ' the follow-up queries.
                    sIds = sIds & CStr(CInt(dr(ResourceStrings.LookupString(40357)).ToString)) & ResourceStrings.LookupString(10201)
                    ' The empty branch drops locked entries for new records; all other entries are
                    ' kept.
                    If mbGefNeu And bGesperrt Then
                    Else
                        If bTyp Then
                            lstItems.Add(ni)
                        Else
                            lstExtra.Add(ni)
                        End If
                    End If
                Next

                ' The stored-entry queries run only for existing records and only when at least
                ' one class entry was found.
                If Not mbGefNeu And sIds.Length > 0 Then
                    ' Cutting the last two characters removes the trailing separator. For ids 5
                    ' and 12 the text is 5, separator, 12, separator, and this leaves 5,
                    ' separator, 12. That holds only while the separator is two characters long.
                    sIds = ResourceStrings.LookupString(60405) & sIds.Substring(0, sIds.Length - 2) & ResourceStrings.LookupString(54824)
                    SelectStr = ResourceStrings.LookupString(195653) & CStr(mSGPid) & ResourceStrings.LookupString(196013) & sIds
                    dbles4.HoleDaten(SelectStr, True, False)
                    ' Rows from this query become active, and so start checked. A locked entry
                    ' gets IsLocked; otherwise it gets IsSelected, so FillCheckList gives it a
                    ' different prefix.
                    For Each dr As DataRow In dbles4.Tabelle.Rows
                        lorreVel.clsIpv.HoleRgwTextStatusTyp(AppGlobals.SecondaryConnection, CInt(dr(ResourceStrings.LookupString(195993))), gText, bTyp, bGesperrt, True, True)
                        ni = New NodeInfo()
                        ni.RowId = CInt(dr(ResourceStrings.LookupString(195993)).ToString)
                        sId = dr(ResourceStrings.LookupString(195993)).ToString
                        ni.Remark = gText
                        ni.IsActive = True
                        If bGesperrt Then
                            ni.IsLocked = True
                        Else
                            ni.IsSelected = True
                        End If
                        lstExtra.Add(ni)
                    Next

                    SelectStr = ResourceStrings.LookupString(195970) & CStr(mSGPid) & ResourceStrings.LookupString(196075) & sIds
                    dbles4.HoleDaten(SelectStr, True, False)
                    ' Same handling for the second stored-entry query, whose rows all go to
                    ' lstItems regardless of bTyp.
                    For Each dr As DataRow In dbles4.Tabelle.Rows
                        lorreVel.clsIpv.HoleRgwTextStatusTyp(AppGlobals.SecondaryConnection, CInt(dr(ResourceStrings.LookupString(94746))), gText, bTyp, bGesperrt, True, True)
                        ni = New NodeInfo()
                        ni.RowId = CInt(dr(ResourceStrings.LookupString(94746)).ToString)
                        sId = dr(ResourceStrings.LookupString(94746)).ToString
                        ni.Remark = gText
                        ni.IsActive = True
                        If bGesperrt Then
                            ni.IsLocked = True
                        Else
                            ni.IsSelected = True
                        End If
                        lstItems.Add(ni)
                    Next
                End If
            Else
                ' Case numbers of 100000 and above: the first query feeds only lstItems and the
                ' second only lstExtra, and bTyp is not consulted.
                Dim dbles6 As New lorreVel.DBDaten(AppGlobals.FDB)
                dbles6.HoleDaten(ResourceStrings.LookupString(196039) & CStr(mmCaseNr), True, False)
                For Each dr As DataRow In dbles6.Tabelle.Rows
                    lorreVel.clsIpv.HoleRgwTextStatusTyp(AppGlobals.SecondaryConnection, CInt(dr(ResourceStrings.LookupString(40357))), gText, bTyp, bGesperrt, True, True)
                    ni = New NodeInfo()
                    ni.RowId = CInt(dr(ResourceStrings.LookupString(40357)).ToString)
                    sId = dr(ResourceStrings.LookupString(40357)).ToString
                    ni.Remark = gText
                    ni.IsActive = False
                    ni.IsLocked = bGesperrt
                    If mbGefNeu And bGesperrt Then
                    Else
                        lstItems.Add(ni)
                    End If
                Next

                dbles6.HoleDaten(ResourceStrings.LookupString(195885) & CStr(mmCaseNr), True, False)
                For Each dr As DataRow In dbles6.Tabelle.Rows
                    lorreVel.clsIpv.HoleRgwTextStatusTyp(AppGlobals.SecondaryConnection, CInt(dr(ResourceStrings.LookupString(95280))), gText, bTyp, bGesperrt, True, True)
                    ni = New NodeInfo()
                    ' Here RowId is read from a different column than the one passed to
                    ' HoleRgwTextStatusTyp for text and status.
                    ni.RowId = CInt(dr(ResourceStrings.LookupString(195954)).ToString)
                    sId = dr(ResourceStrings.LookupString(95280)).ToString
                    ni.Remark = gText
                    ni.IsActive = False
                    ni.IsLocked = bGesperrt
                    If mbGefNeu And bGesperrt Then
                    Else
                        lstExtra.Add(ni)
                    End If
                Next
            End If

            ' The list items are created only here, after both NodeInfo lists are complete.
            FillCheckList(lstItems, Me.ItemsCheckedList)
            FillCheckList(lstExtra, Me.ExtraCheckedList)

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Adds one ComboItem per NodeInfo, with RowId as its value and IsActive as its initial check
    ''' state. The text gets the locked prefix first and then the selected prefix, so an entry
    ''' flagged both shows both in that order. sPrefix is reset for each entry so prefixes do not
    ''' carry over.
    ''' </summary>
    Private Sub FillCheckList(mListe As List(Of NodeInfo), mClb As CheckedListBox)
        Dim sPrefix As String
        Try
            sPrefix = ""
            For Each ni As NodeInfo In mListe
                sPrefix = ""
                If ni.IsLocked Then sPrefix = ResourceStrings.LookupString(40056)
                If ni.IsSelected Then sPrefix &= ResourceStrings.LookupString(195962)
                mClb.Items.Add(New AppGlobals.ComboItem(ni.RowId, sPrefix & ni.Remark), ni.IsActive)
            Next
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Leaving the sort box marks the form dirty only in view modes 2 and above; the category box
    ''' below always does.
    ''' </summary>
    Private Sub MarkDirtyIfLoaded(ByVal sender As Object, ByVal e As System.EventArgs) Handles SortComboBox.Leave
        If _viewMode < 2 Then Exit Sub
        _isDirty = True
    End Sub

    Private Sub MarkDirty(ByVal sender As Object, ByVal e As System.EventArgs) Handles CategoryComboBox.Leave
        _isDirty = True
    End Sub

    Private Sub SetDirtyFlag()
        Try
            _isDirty = True
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the two move buttons for the selected ClassTree node. Both are disabled first and
    ''' stay disabled when _viewMode is below 2, nothing is selected, or the node is deeper than
    ''' level 1. BrowseButton needs a next sibling on the same level and SaveButton a previous one.
    ''' At root level the second-to-last node is also excluded: with five roots, indices 0 to 2
    ''' enable BrowseButton, index 3 does not, and index 4 has no next node.
    ''' </summary>
    Private Sub UpdateMoveButtons()
        Try
            With ClassTree
                .Focus()
                BrowseButton.Enabled = False
                SaveButton.Enabled = False

                If _viewMode < 2 Then Exit Sub

                If .SelectedNode Is Nothing Then GoTo ende

                Dim tn As TreeNode
                tn = .SelectedNode

                If tn.Level < 2 Then
                    If tn.NextNode IsNot Nothing AndAlso tn.Level = tn.NextNode.Level Then
                        If tn.Level = 0 Then
                            If tn.Index <> .Nodes.Count - 2 Then
                                BrowseButton.Enabled = True
                            End If
                        Else
                            BrowseButton.Enabled = True
                        End If
                    End If
                    If tn.PrevNode IsNot Nothing AndAlso tn.Level = tn.PrevNode.Level Then
                        SaveButton.Enabled = True
                    End If

                End If
            End With
ende:
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected node one step down. Root nodes and level-1 nodes use different routines,
    ''' and deeper nodes are ignored.
    ''' </summary>
    Private Sub OnMoveDownClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        Try
            If Me.ClassTree.SelectedNode Is Nothing Then GoTo ende
            Dim tn As TreeNode = Me.ClassTree.SelectedNode
            If tn.Level > 1 Then GoTo ende
            If tn.Level = 0 Then MoveRootNodeDown()
            If tn.Level = 1 Then MoveNode(True)
            UpdateMoveButtons()
ende:
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Only root nodes whose tag starts with the three-character lookup prefix are moved. The
    ''' node's children are not copied; instead a new node is built from the parsed ids and
    ''' RebuildMeasureNodes fills it. Mid(tn.Name, 2) skips exactly one leading character of Name.
    ''' </summary>
    Private Sub MoveRootNodeDown()
        Try
            Dim bExpanded As Boolean = False
            Dim tn As TreeNode = Me.ClassTree.SelectedNode
            If Not String.Equals(Mid(tn.Tag.ToString, 1, 3), ResourceStrings.LookupString(37564)) Then Exit Sub
            If tn.NextNode Is Nothing Then Exit Sub
            If tn.IsExpanded Then bExpanded = True
            Dim tnNext As TreeNode = tn.NextNode
            Dim iId As Integer = Integer.Parse(Mid(tn.Name, 2))
            Dim iTagId As Integer = Integer.Parse(Mid(tn.Tag.ToString, 4))
            Dim sText As String = tn.Text
            Dim sImageKey As String = tn.ImageKey
            Dim sSelectedImageKey As String = tn.SelectedImageKey
            ' After removal the next sibling moves up one index, so inserting at its index plus
            ' one puts the moved node right after it. A node at 2 with its neighbour at 3 ends at
            ' 3 with the neighbour at 2.
            Me.ClassTree.Nodes.Remove(tn)
            Dim iIndex As Integer = Me.ClassTree.Nodes.IndexOf(tnNext)
            Dim tnNeu As New TreeNode()
            tnNeu.Name = ResourceStrings.LookupString(7962) & CStr(iId)
            tnNeu.Text = sText
            tnNeu.ImageKey = sImageKey
            tnNeu.SelectedImageKey = sSelectedImageKey
            tnNeu.Tag = ResourceStrings.LookupString(37564) & CStr(iTagId)
            Me.ClassTree.Nodes.Insert(iIndex + 1, tnNeu)
            Me.ClassTree.SelectedNode = tnNeu
            RebuildMeasureNodes(iId, iTagId)
            ' Persists the new root order; the expanded state is restored after the rebuild.
            SaveSiblingOrder(tnNeu)
            If bExpanded Then
                Me.ClassTree.SelectedNode.Expand()
            End If

            Me.UpdateMoveButtons()
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Swaps a level-1 node with its next sibling (bNachUnten True) or its previous one. Ids are
    ''' parsed from fixed tag offsets: the node's own id from character 8 and the parent's from
    ''' character 4. Name is split at the first occurrence of the lookup string: characters from
    ''' index 1 up to it give the class id, and the characters after it give the sub id.
    ''' </summary>
    Private Sub MoveNode(bNachUnten As Boolean)
        Try
            Dim tn As TreeNode = Me.ClassTree.SelectedNode
            If Not String.Equals(Mid(tn.Tag.ToString, 1, 3), ResourceStrings.LookupString(11633)) Then Exit Sub
            If bNachUnten Then
                If tn.NextNode Is Nothing Then Exit Sub
            Else
                If tn.PrevNode Is Nothing Then Exit Sub
            End If
            Dim sAltText As String = tn.Text
            Dim tnZiel As TreeNode
            If bNachUnten Then
                tnZiel = tn.NextNode
            Else
                tnZiel = tn.PrevNode
            End If
            Dim sTagTeil As String = Mid(tn.Tag.ToString, 8)
            Dim iTagId As Integer = Integer.Parse(sTagTeil)
            Dim tnParent As TreeNode = tn.Parent
            Dim sTeil As String = Mid(tnParent.Tag.ToString, 4)
            Dim iParentId As Integer = CInt(sTeil)
            Dim iPos As Integer = tn.Name.IndexOf(ResourceStrings.LookupString(7962))
            sTeil = tn.Name.Substring(1, iPos - 1)
            Dim iKlasseId As Integer = CInt(sTeil)
            sTeil = tn.Name.Substring(iPos + 1, tn.Name.Length - 1 - iPos)
            Dim iUnterId As Integer = CInt(sTeil)
            Dim sText As String = tn.Text
            Dim sImageKey As String = tn.ImageKey
            Dim sSelectedImageKey As String = tn.SelectedImageKey
            Dim bImage As Boolean
            ' The image key is compared with a lookup string, and the result is passed to the
            ' rebuild routine as bImage.
            If sImageKey = ResourceStrings.LookupString(30797) Then
                bImage = True
            Else
                bImage = False
            End If
            tnParent.Nodes.Remove(tn)
            Dim iIndex As Integer = tnParent.Nodes.IndexOf(tnZiel)
            Dim tnNeu As New TreeNode()
            tnNeu.Name = tn.Name
            tnNeu.Text = sText
            tnNeu.ImageKey = sImageKey
            tnNeu.SelectedImageKey = sSelectedImageKey
            tnNeu.Tag = tn.Tag
            ' For a downward move the node goes after the target; for an upward move it goes at
            ' the target's index, which pushes the target below it.
            If bNachUnten Then
                tnParent.Nodes.Insert(iIndex + 1, tnNeu)
            Else
                tnParent.Nodes.Insert(iIndex, tnNeu)
            End If
            Me.ClassTree.SelectedNode = tnNeu
            ' The same 100000 threshold as in LoadTreeItems decides which builder repopulates the
            ' moved node's children.
            If iKlasseId < 100000 Then
                AddChildNodes(tnNeu, iParentId, iKlasseId, iTagId, iUnterId, bImage)
            Else
                AddHazardNodes(tnNeu, iUnterId, iTagId, iParentId, iKlasseId, bImage)
            End If
            SaveSiblingRecords(tnNeu)

            Me.UpdateMoveButtons()
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of MoveRootNodeDown. Inserting at the previous sibling's index places the node
    ''' directly before it: a node at 3 with its neighbour at 2 ends at 2, with the neighbour at 3.
    ''' </summary>
    Private Sub MoveRootNodeUp()
        Try
            Dim bExpanded As Boolean = False
            Dim tn As TreeNode = Me.ClassTree.SelectedNode
            If Not String.Equals(Mid(tn.Tag.ToString, 1, 3), ResourceStrings.LookupString(37564)) Then Exit Sub
            If tn.PrevNode Is Nothing Then Exit Sub
            Dim tnPrev As TreeNode = tn.PrevNode
            If tn.IsExpanded Then bExpanded = True
            Dim iId As Integer = Integer.Parse(Mid(tn.Name, 2))
            Dim iTagId As Integer = Integer.Parse(Mid(tn.Tag.ToString, 4))
            Dim sText As String = tn.Text
            Dim sImageKey As String = tn.ImageKey
            Dim sSelectedImageKey As String = tn.SelectedImageKey
            Me.ClassTree.Nodes.Remove(tn)
            Dim iIndex As Integer = Me.ClassTree.Nodes.IndexOf(tnPrev)
            Dim tnNeu As New TreeNode()
            tnNeu.Name = ResourceStrings.LookupString(7962) & CStr(iId)
            tnNeu.Text = sText
            tnNeu.ImageKey = sImageKey
            tnNeu.SelectedImageKey = sSelectedImageKey
            tnNeu.Tag = ResourceStrings.LookupString(37564) & CStr(iTagId)
            Me.ClassTree.Nodes.Insert(iIndex, tnNeu)
            Me.ClassTree.SelectedNode = tnNeu
            RebuildMeasureNodes(iId, iTagId)
            SaveSiblingOrder(tnNeu)

            Me.UpdateMoveButtons()
            If bExpanded Then
                Me.ClassTree.SelectedNode.Expand()
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Numbers the siblings of tnStart 1, 2, 3 in display order and writes each number to its
    ''' record. It starts from the first root or the first child of the parent. The walk stops at
    ''' the end or at the node whose Name equals the lookup string, so that node and any after it
    ''' are not renumbered. Each tag id must resolve to a row, since Rows(0) is written without a
    ''' count check.
    ''' </summary>
    Private Sub SaveSiblingOrder(tnStart As TreeNode)
        Try
            If _viewMode < 2 Then Exit Sub
            Dim iSort As Integer = 1
            Dim tn As TreeNode
            Dim iId As Integer
            If tnStart.Parent Is Nothing Then
                tn = Me.ClassTree.Nodes(0)
            Else
                tn = tnStart.Parent.Nodes(0)
            End If
            Dim dbLes As New lorreVel.DBDaten(AppGlobals.FDB)
            Do While tn IsNot Nothing AndAlso tn.Name <> ResourceStrings.LookupString(133664)
                iId = CInt(Mid(tn.Tag.ToString, 4))
                dbLes.HoleDaten(ResourceStrings.LookupString(77657) & iId.ToString, True, False)
                dbLes.Tabelle.Rows(0)(ResourceStrings.LookupString(40857)) = iSort
                dbLes.Speichern("", Nothing)
                ' MdiParent must be a frmSgpClsStart; otherwise the cast throws and the Catch
                ' reports it.
                CType(MdiParent, frmSgpClsStart).bGanzanders = True
                iSort = iSort + 1
                tn = tn.NextNode
            Loop
            ' Set again after the loop so the parent is flagged even when the first node is the
            ' stop node and nothing was renumbered.
            CType(MdiParent, frmSgpClsStart).bGanzanders = True
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Class
