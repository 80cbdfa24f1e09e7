' Gathers, for the tree nodes selected in the module editor, their link values, hint number and
' reference flag from three database queries, and stores one SigeMassnahmenwerte per node number
' in _measureValues. While loading, it also narrows the link values down to those shared by every
' selected node and puts them in FolderNames. FlagInconsistentNodes and RemoveUnlinkedRows both
' read that state, so LoadMeasureValues has to run first for the same selection. The first method
' lists nodes that differ from a given code list or from the first node, and the second runs a
' delete-style SQL command for each link value not in FolderNames. Two key handlers swallow Enter
' in abid and react to Return in abik.
Imports lorreVel
Partial Public Class frmSigeModuleditor
    Inherits System.Windows.Forms.Form

#Region "Methoden"

    ''' <summary>
    ''' FolderNames is cleared here and only replaced after the loop, so if any step throws,
    ''' FolderNames stays empty and _measureValues may hold only part of the selection.
    ''' </summary>
    Private Sub LoadMeasureValues()
        Dim commonValues As New List(Of String)
        Dim currentValues As New List(Of String)
        Dim removedValues As New List(Of String)
        Dim isFirst As Boolean
        Dim linkData As New DBDaten(AppGlobals.FDB)
        Dim hintData As New DBDaten(AppGlobals.FDB)
        Dim referenceData As New DBDaten(AppGlobals.FDB)
        FolderNames.Clear()
        isFirst = True
        Try
            Dim linkRows(), hintRows(), referenceRows() As DataRow
            Dim linkList As New List(Of Integer)
            _measureValues.Clear()
            ' Each of the three tables is loaded once for the whole database, and each node's rows
            ' are then filtered in memory with a Select on the node number.
            Dim hasLinks As Boolean = linkData.HoleDaten(ResourceStrings.LookupString(440848), True, False)
            hintData.HoleDaten(ResourceStrings.LookupString(440153), True, False)
            referenceData.HoleDaten(ResourceStrings.LookupString(440841), True, False)
            For Each node As TreeNode In _selectedNodes
                Dim values As SigeMassnahmenwerte
                Dim linkValue, nodeNumber As Integer
                Dim isNumber As Boolean
                Dim hintNumber As Integer
                ' The node number is the name without its first character, so a name like "K123"
                ' gives 123. Nodes whose remainder is not an integer are skipped entirely.
                isNumber = Integer.TryParse(Mid(node.Name, 2), nodeNumber)
                If isNumber Then
                    linkRows = linkData.Tabelle.Select(ResourceStrings.LookupString(440928) & nodeNumber)
                    hintRows = hintData.Tabelle.Select(ResourceStrings.LookupString(440928) & nodeNumber)
                    referenceRows = referenceData.Tabelle.Select(ResourceStrings.LookupString(440928) & nodeNumber)
                    linkList = New List(Of Integer)
                    values = New SigeMassnahmenwerte
                    For Each row As DataRow In linkRows
                        ' CInt throws on a non-numeric link value. That aborts the whole loop, and
                        ' the outer Catch reports it.
                        linkValue = CInt(row(ResourceStrings.LookupString(40357)).ToString)
                        linkList.Add(CInt(row(ResourceStrings.LookupString(40357)).ToString))
                    Next
                    values.Linkwerte = linkList
                    If isFirst Then
                        ' The first node's hint comes from its first hint row. A missing row or a
                        ' DBNull column gives -1.
                        If hintRows.Count = 0 Then
                            hintNumber = -1
                        Else
                            If hintRows(0)(ResourceStrings.LookupString(438819)) Is DBNull.Value Then
                                hintNumber = -1
                            Else
                                hintNumber = CInt(hintRows(0)(ResourceStrings.LookupString(438819)).ToString)
                            End If
                        End If
                        values.HinweisNr = hintNumber
                        If referenceRows.Count > 0 Then
                            values.Verweis = True
                        Else
                            values.Verweis = False
                        End If
                    Else
                        If _selectedNodes.Count > 1 Then
                            If hintRows.Count = 0 Then
                                hintNumber = -1
                            Else
                                If hintRows(0)(ResourceStrings.LookupString(438819)) Is DBNull.Value Then
                                    hintNumber = -1
                                Else
                                    hintNumber = CInt(hintRows(0)(ResourceStrings.LookupString(438819)).ToString)
                                End If
                            End If
                            ' Later nodes are compared against the first stored entry. On a
                            ' mismatch, the most recently stored entry's HinweisNr is set to -1;
                            ' otherwise this node takes the hint.
                            If Not hintNumber = _measureValues.ElementAt(0).Value.HinweisNr Then
                                _measureValues.ElementAt(_measureValues.Count - 1).Value.HinweisNr = -1
                            Else
                                values.HinweisNr = hintNumber
                            End If
                            ' The flag is true only if this node has reference rows and the
                            ' previous entry is true. For nodes with/with/without references, that
                            ' gives True, True, False. The operator is the non-short-circuit And,
                            ' so both sides are evaluated.
                            If referenceRows.Count > 0 And _measureValues.ElementAt(_measureValues.Count - 1).Value.Verweis Then
                                values.Verweis = True
                            Else
                                values.Verweis = False
                            End If
                        End If
                    End If
                    _measureValues.Add(nodeNumber, values)
                    ' commonValues starts as the first node's links, as strings, and each later
                    ' node removes any value it lacks. For example, {3,5,7} then {5,7} leaves
                    ' {5,7}, and a third {7} leaves {7}. Removing a value already gone has no
                    ' effect.
                    If isFirst Then
                        For Each row As DataRow In linkRows
                            linkValue = CInt(row(ResourceStrings.LookupString(40357)).ToString)
                            commonValues.Add(row(ResourceStrings.LookupString(40357)).ToString)
                        Next
                        isFirst = False
                    Else
                        currentValues.Clear()
                        For Each row As DataRow In linkRows
                            currentValues.Add(row(ResourceStrings.LookupString(40357)).ToString)
                        Next
                        For Each value As String In commonValues
                            If Not currentValues.Contains(value) Then removedValues.Add(value)
                        Next
                        For Each value As String In removedValues
                            commonValues.Remove(value)
                        Next
                    End If
                End If
            Next
            FolderNames = commonValues
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Adds each selected node at most once to StlbNamesByIndex, at the first mismatch found. The
    ''' checks run in order: a code missing from its links, a link missing from codes, a hint
    ''' differing from the first entry, then a reference flag differing. _measureValues must already
    ''' hold every numeric node.
    ''' </summary>
    Private Sub FlagInconsistentNodes(ByVal codes As List(Of String))
        Try
            StlbNamesByIndex.Clear()
            Dim unused As Boolean = False
            Dim isFlagged, otherFlag, isNumber As Boolean
            Dim nodeNumber As Integer
            otherFlag = unused
            Dim hintData As New DBDaten(AppGlobals.FDB)
            Dim referenceData As New DBDaten(AppGlobals.FDB)
            Dim hasHints As Boolean = hintData.HoleDaten(ResourceStrings.LookupString(440153), True, False)
            referenceData.HoleDaten(ResourceStrings.LookupString(440841), True, False)
            Dim hintRows(), referenceRows() As DataRow
            Dim hintNumber As Integer
            Dim hasReference As Boolean
            If _selectedNodes.Count > 0 Then
                For Each node As TreeNode In _selectedNodes
                    isNumber = Integer.TryParse(Mid(node.Name, 2), nodeNumber)
                    isFlagged = False
                    For Each code As String In codes
                        isNumber = Integer.TryParse(Mid(node.Name, 2), nodeNumber)
                        If isNumber Then
                            If Not _measureValues(nodeNumber).Linkwerte.Contains(CInt(code)) Then
                                ' This check keys the entry by node.Tag, while the later checks
                                ' key it by nodeNumber.
                                StlbNamesByIndex.Add(CInt(node.Tag), node.Text)
                                isFlagged = True
                                Exit For
                            End If
                        End If
                    Next
                    If Not isFlagged Then
                        ' This runs only if every code was found, so together with the loop above
                        ' it detects any difference between the two sets.
                        For Each linkValue As Integer In _measureValues(nodeNumber).Linkwerte
                            If Not codes.Contains(linkValue.ToString) Then
                                StlbNamesByIndex.Add(nodeNumber, node.Text)
                                isFlagged = True
                                Exit For
                            End If
                        Next
                    End If
                    If Not isFlagged Then
                        hintRows = hintData.Tabelle.Select(ResourceStrings.LookupString(440928) & nodeNumber)
                        If hintRows.Count = 0 Then
                            hintNumber = -1
                        Else
                            If hintRows(0)(ResourceStrings.LookupString(438819)).ToString Is DBNull.Value Then
                                hintNumber = -1
                            Else
                                ' DBNull turns into an empty string through ToString, which fails
                                ' to parse. A null hint therefore ends up as -1 here, matching
                                ' LoadMeasureValues.
                                Dim parsed As Boolean = Integer.TryParse(hintRows(0)(ResourceStrings.LookupString(438819)).ToString, hintNumber)
                                If Not parsed Then hintNumber = -1
                            End If
                        End If
                        ' With a single selected node, the first entry is that node itself, so
                        ' this and the reference check can only match.
                        If Not _measureValues.ElementAt(0).Value.HinweisNr = hintNumber Then
                            StlbNamesByIndex.Add(nodeNumber, node.Text)
                            isFlagged = True
                        End If
                    End If
                    If Not isFlagged Then
                        referenceRows = referenceData.Tabelle.Select(ResourceStrings.LookupString(440928) & nodeNumber)
                        If referenceRows.Count > 0 Then
                            hasReference = True
                        Else
                            hasReference = False
                        End If
                        If Not _measureValues.ElementAt(0).Value.Verweis = hasReference Then StlbNamesByIndex.Add(nodeNumber, node.Text)
                    End If
                Next
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' For each numeric node, it reloads that node's link rows with a query built from the node
    ''' number. It then runs one SQL command for every link value not in FolderNames, so the node
    ''' keeps only the values listed there.
    ''' </summary>
    Private Sub RemoveUnlinkedRows()
        Try
            Dim nodeNumber As Integer
            Dim isNumber As Boolean
            Dim linkData As New DBDaten(AppGlobals.FDB)
            Dim commandData As New DBDaten(AppGlobals.FDB)
            For Each node As TreeNode In _selectedNodes
                isNumber = Integer.TryParse(Mid(node.Name, 2), nodeNumber)
                If isNumber Then
                    linkData.HoleDaten(ResourceStrings.LookupString(440916) & nodeNumber, True, False)
                    For i As Integer = 0 To linkData.Tabelle.Rows.Count - 1
                        ' The command text joins the looked-up fragments with the node number and
                        ' the link value as plain strings.
                        If Not FolderNames.Contains(linkData.Tabelle.Rows(i)(ResourceStrings.LookupString(40357)).ToString) Then commandData.pfcSqlCmd(ResourceStrings.LookupString(441275) & nodeNumber & ResourceStrings.LookupString(175956) & linkData.Tabelle.Rows(i)(ResourceStrings.LookupString(40357)).ToString, False)
                    Next
                End If
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

#End Region

#Region "Ereignisse"

    ''' <summary>
    ''' Marking the Enter character as handled stops the abid control from processing it further.
    ''' </summary>
    Private Sub HandleEnterKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles abid.KeyPress
        Dim isEnter As Boolean = e.KeyChar = ControlChars.Cr
        If isEnter Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Acts on KeyUp of Return in abik. When MoveToAssigned returns False, IsClosing toggles, so
    ''' the message appears on every other failing press and the press in between only resets the
    ''' flag.
    ''' </summary>
    Private Sub HandleReturnKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles abik.KeyUp
        Dim isReturn As Boolean = e.KeyCode = Keys.Return
        If isReturn Then
            If Not MoveToAssigned() Then
                If Not IsClosing Then
                    IsClosing = True
                    MsgBox(ResourceStrings.LookupString(172601), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Else
                    IsClosing = False
                End If
            End If
        End If
    End Sub

#End Region

End Class

''' <summary>
''' Holds the measure values of one node, keyed by node number in _measureValues.
''' </summary>
Public Class SigeMassnahmenwerte
    ''' <summary>
    ''' Link values parsed from the node's link rows.
    ''' </summary>
    Public Linkwerte As List(Of Integer)
    ''' <summary>
    ''' Hint number from the first hint row. It is -1 when there is no row, the value is null, or
    ''' LoadMeasureValues found the selected nodes' hints differ.
    ''' </summary>
    Public HinweisNr As Integer
    ''' <summary>
    ''' True when the node has reference rows. Across a selection it stays true only while every
    ''' node so far has them.
    ''' </summary>
    Public Verweis As Boolean
End Class
