' Drives part of a Windows Forms window built around a node tree, a category combo box, a
' secondary combo box and a rules list box. The combo boxes are filled from database queries
' through lorreVel.DBDaten. The secondary one is filtered by the number of the selected node.
' Choosing a rule passes its numeric value, with the secondary connection, to
' lorreVel.clsIpv.RegelwerkAufruf. Button state follows the selected node's position and
' AccessLevel, and several methods send exceptions to lorreVel.clsJvErr.jvErr.
Partial Public Class frmSiGeAlternativTeil1
    Inherits System.Windows.Forms.Form

    Friend WithEvents NodeTreeView As TreeView
    Friend WithEvents CategoryComboBox As ComboBox
    Friend WithEvents RulesListBox As ListBox
    Friend WithEvents AlternativesTabPage As TabPage

    ''' <summary>
    ''' Enables ResetButton and SaveButton only for nodes whose name starts with the looked-up
    ''' prefix. With three top-level nodes, index 0 disables ResetButton, index 2 disables
    ''' SaveButton, and index 1 enables both when AccessLevel is 2. For any other AccessLevel, those
    ''' enabling branches leave the buttons as they were.
    ''' </summary>
    Private Sub UpdateMoveButtons(e As TreeNode)
        Try
            If e Is Nothing Then
                ResetButton.Enabled = False
                SaveButton.Enabled = False
                Exit Sub
            End If

            ' Mid with start 1 and length 1 takes the first character of the name.
            Dim prefix = Mid(e.Name, 1, 1)

            Select Case prefix
                Case ResourceStrings.LookupString(21530)
                    ' IndexOf searches only the top-level collection, so a matching child node
                    ' gives -1 and is handled like a middle node.
                    Dim index As Integer = NodeTreeView.Nodes.IndexOf(e)
                    If index = 0 Then
                        ResetButton.Enabled = False
                    Else
                        If AccessLevel = 2 Then
                            ResetButton.Enabled = True
                        End If
                    End If
                    If index = NodeTreeView.Nodes.Count - 1 Then
                        SaveButton.Enabled = False
                    Else
                        If AccessLevel = 2 Then
                            SaveButton.Enabled = True
                        End If
                    End If
                Case Else
                    ResetButton.Enabled = False
                    SaveButton.Enabled = False
            End Select
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub LoadItemsList()
        Try
            Dim db As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim loaded = db.HoleDaten(ResourceStrings.LookupString(393399), True, False)
            ' The leading item, with value -1 and empty text, acts as a no-selection entry. Items
            ' are appended without clearing, so each call adds this entry and all rows again.
            CategoryComboBox.Items.Add(New AppGlobals.ComboItem(-1, ""))
            For Each rowItem As DataRow In db.Tabelle.Rows
                Dim row = rowItem
                CategoryComboBox.Items.Add(New AppGlobals.ComboItem(row(ResourceStrings.LookupString(35154)), row(ResourceStrings.LookupString(58040)).ToString))
            Next
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub HandleNodeLabelEdit(e As Object, g As System.Windows.Forms.NodeLabelEditEventArgs)
        Dim nodeText = NodeTreeView.SelectedNode.Text
        OriginalNodeText = nodeText
        NodeTreeView.SelectedNode = Nothing
    End Sub

    Private Sub RefreshDropDownItems(e As Object, g As System.EventArgs) Handles SecondaryComboBox.Enter
        Try
            With SecondaryComboBox.Items
                ' Clearing first keeps the list from growing each time the box is entered.
                .Clear()
                Dim nodeNumber As Integer = GetSelectedNodeNumber()
                ' A node number of 0 means nothing usable is selected, so the drop-down is closed
                ' and focus goes back to the tree before any query runs.
                If nodeNumber = 0 Then
                    SecondaryComboBox.DroppedDown = False
                    NodeTreeView.Focus()
                    Exit Sub
                End If

                Dim rulesData As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
                Dim selectedData As New lorreVel.DBDaten(AppGlobals.FDB)
                selectedData.HoleDaten(ResourceStrings.LookupString(393373) & nodeNumber, True, False)
                ' If the node has no rows, an unfiltered rules query runs. Otherwise the node's
                ' row values are built into one query.
                If selectedData.AnzahlZeilen = 0 Then
                    rulesData.HoleDaten(ResourceStrings.LookupString(393435), True, False)
                Else
                    Dim anzr = selectedData.AnzahlZeilen
                    Dim bz As String = ResourceStrings.LookupString(393334)
                    ' All but the last value get a separator, and the last gets a closing text
                    ' instead. For example, three rows give v0, separator, v1, separator, v2,
                    ' closing text, with no trailing separator.
                    For k As Integer = 0 To anzr - 2
                        bz &= selectedData.Tabelle.Rows(k)(ResourceStrings.LookupString(40357)).ToString & ResourceStrings.LookupString(19217)
                    Next
                    bz &= selectedData.Tabelle.Rows(anzr - 1)(ResourceStrings.LookupString(40357)).ToString & ResourceStrings.LookupString(54824)
                    bz &= ResourceStrings.LookupString(393280)
                    rulesData.HoleDaten(bz, True, False)
                End If

                Dim ggGB As String = ""
                For Each dzr As DataRow In rulesData.Tabelle.Rows
                    ' Each item keeps the whole DataRow as its value and shows two columns joined
                    ' by a separator.
                    SecondaryComboBox.Items.Add(New AppGlobals.ComboItem(dzr, dzr(ResourceStrings.LookupString(40212)).ToString & ResourceStrings.LookupString(29325) & dzr(ResourceStrings.LookupString(174247)).ToString))
                Next
            End With
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub HandleKeyDown(e As Object, g As System.Windows.Forms.KeyEventArgs)
        Dim key As Keys = g.KeyCode
        Select Case key
            Case Keys.Return
                ApplySelectedRule()
            Case Keys.Delete
                RemoveFromSelected()
        End Select
    End Sub

    Private Sub ApplySelectedRule()
        Try
            ' The item's Value is turned into an Integer by way of its string form.
            Dim grns As Integer = CInt(CType(RulesListBox.SelectedItem, AppGlobals.ComboItem).Value.ToString)
            lorreVel.clsIpv.RegelwerkAufruf(AppGlobals.SecondaryConnection, grns)
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub UpdateItemTooltip(e As Object, g As System.Windows.Forms.MouseEventArgs)
        Try
            ' Integer division maps the pointer's Y position to a row. With ItemHeight 13,
            ' TopIndex 4 and Y 30, 30 \ 13 = 2, so index is 6.
            Dim index As Integer = g.Y \ RulesListBox.ItemHeight + RulesListBox.TopIndex
            If index < RulesListBox.Items.Count Then
                ' _lastHoverIndex2 stops SetToolTip from being called again while the pointer
                ' stays over the same row.
                If _lastHoverIndex2 <> index Then
                    Dim text As String = CType(RulesListBox.Items(index), AppGlobals.ComboItem).DisplayText
                    HelpToolTip.SetToolTip(RulesListBox, text)
                    _lastHoverIndex2 = index
                End If
            Else
                ' Below the last item, the fallback tooltip is set once per change of index.
                If _lastHoverIndex2 <> index Then
                    _lastHoverIndex2 = index
                    HelpToolTip.SetToolTip(RulesListBox, ResourceStrings.LookupString(406013))
                End If
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub HandleRefresh(e As Object, g As System.EventArgs) Handles AlternativesTabPage.Enter
        ' The alternatives are reloaded every time the tab is entered.
        LoadAvailableAlternatives()
    End Sub

    Private Sub HandleItemSelected(e As Object, g As System.EventArgs)
        ' Returns early when nothing is selected, before the cast and the conversion.
        If RulesListBox.SelectedItem Is Nothing Then Exit Sub
        Dim grns As AppGlobals.ComboItem = CType(RulesListBox.SelectedItem, AppGlobals.ComboItem)
        lorreVel.clsIpv.RegelwerkAufruf(AppGlobals.SecondaryConnection, CInt(grns.Value.ToString))
    End Sub

    Private Sub OpenHelp(e As Object, g As System.EventArgs)
        ' The form's Name is used as the key for the help destination.
        lorreVel.Hilfe.pdfNamedDest(Me.Name)
    End Sub

    Private Sub DoNothing(e As Object, g As System.EventArgs)
    End Sub

    Private Sub CloseParentWindow(e As Object, g As System.EventArgs)
        ' CType requires the MDI parent to be a frmSigeAlternativeStart, and closing is handed to
        ' its Alterclose.
        CType(Me.MdiParent, frmSigeAlternativeStart).Alterclose()
    End Sub

End Class
