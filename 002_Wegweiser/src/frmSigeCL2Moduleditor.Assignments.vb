' Compares the module assignments of the nodes selected in the module tree, writes the resulting
' changes to the database, and checks stored references. LoadAssignments fills _assignments with
' each selected node's item ids and stores the ids shared by all of them in _keyHistory.
' FillMissingEntries and SyncRowsToDatabase then read that state, so they depend on
' LoadAssignments having run for the same selection. ExpandAndSaveAll walks the whole tree and
' saves three tables in one pass, while ValidateReferences runs separately from its button.
Imports Basisklassen.clsDataServer
Imports Basisklassen.clsDataProvider
Imports lorreVel.clsInterop
Imports lorreVel.clsDBFunc
Imports lorreVel.clsList
Imports lorreVel.clsToDoc
Imports System.Data.OleDb
Imports System.Data.Common
Imports lorreVel.clsJvErr
Imports lorreVel.clsSQLUpd
Imports lorreVel.clsDBDaten
Imports lorreVel.clsFunc
Imports System.Drawing.Imaging
Imports lorreVel
Imports lorreVel.clsWordFunc
Imports System.Net.Mail

Partial Public Class frmSigeCL2Moduleditor
    Inherits Form

    ''' <summary>
    ''' Holds the item ids found for one selected node, keyed in _assignments by the node's numeric
    ''' id.
    ''' </summary>
    Private Class Assignment
        Public ItemIds As List(Of Integer)
        Public Order As Integer
    End Class

    ''' <summary>
    ''' Builds _assignments and the intersection of all selected nodes' item ids. For example, a
    ''' first node with ids {3,5,7} and a second with {5,7,9} leave _keyHistory as {"5","7"}.
    ''' </summary>
    Private Sub LoadAssignments()

        Dim ll1 As New List(Of String)
        Dim ll2 As New List(Of String)
        Dim lRemove As New List(Of String)
        Dim erstesMal As Boolean
        Dim DBHelp As New DBDaten(AppGlobals.FDB)
        Dim dbStamm As New DBDaten(AppGlobals.FDB)
        Dim dbaTeilNr As New DBDaten(AppGlobals.FDB)
        ' The list is cleared before the Try, so an exception part way through leaves _keyHistory
        ' empty rather than holding a partial result.
        With _keyHistory
            .Clear()
        End With
        erstesMal = True

        Try

            Dim CLName As New List(Of Integer)
            _assignments.Clear()
            DBHelp.HoleDaten(ResourceStrings.LookupString(176091), True, False)
            dbaTeilNr.HoleDaten(ResourceStrings.LookupString(175922), True, False)
            ' A selected child node is replaced by its parent, so selecting a child counts as
            ' selecting its parent.
            For Each t As TreeNode In _selectedNodes
                If t.Name.StartsWith(ResourceStrings.LookupString(7964)) Then
                    t = t.Parent
                End If
                If t.Name.StartsWith(ResourceStrings.LookupString(7962)) Then
                    Dim ival As Integer
                    Dim artInd As Integer
                    ' The node name is a one-character prefix followed by the integer id, so Mid
                    ' from position 2 yields the id.
                    If Integer.TryParse(Mid(t.Name, 2), artInd) Then
                        Dim resOne() As DataRow

                        resOne = DBHelp.Tabelle.Select(ResourceStrings.LookupString(57544) & CStr(artInd))
                        CLName = New List(Of Integer)
                        Dim r As New Assignment
                        For Each dr In resOne
                            ival = CInt(dr(ResourceStrings.LookupString(40357)).ToString)
                            CLName.Add(CInt(dr(ResourceStrings.LookupString(40357)).ToString))
                        Next
                        r.ItemIds = CLName
                        ' A node that is selected twice, or selected together with its own child,
                        ' repeats the key here; the entry is then stored once and intersects
                        ' with itself, which changes nothing.
                        _assignments(artInd) = r

                        ' The first matching node seeds ll1 with its distinct ids. If that node
                        ' has no rows, ll1 stays empty, and so does the final intersection.
                        If erstesMal Then
                            Dim resDrn() As DataRow = resOne
                            For Each dr As DataRow In resDrn
                                ival = CInt(dr(ResourceStrings.LookupString(40357)).ToString)

                                If Not ll1.Contains(dr(ResourceStrings.LookupString(40357)).ToString) Then
                                    ll1.Add(dr(ResourceStrings.LookupString(40357)).ToString)
                                End If

                            Next
                            erstesMal = False
                        Else

                            Dim resGesamt() As DataRow = resOne
                            ' Every later node narrows ll1 to the ids it also contains. lRemove is
                            ' never cleared, but removing an id that is already gone from ll1 has
                            ' no effect.
                            ll2.Clear()
                            For Each dr As DataRow In resGesamt
                                ll2.Add(dr(ResourceStrings.LookupString(40357)).ToString)
                            Next
                            For Each s As String In ll1
                                If Not ll2.Contains(s) Then
                                    lRemove.Add(s)
                                End If
                            Next
                            For Each s As String In lRemove
                                ll1.Remove(s)
                            Next
                        End If
                    End If
                End If
            Next
            _keyHistory = ll1
        Catch ex As Exception

            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub


    ''' <summary>
    ''' Records in _missingEntries each selected node whose item set differs from the common set
    ''' ll1. It first looks for a common id the node lacks, then for an id the node has beyond ll1.
    ''' For example, with ll1 {5,7}, a node with {5,7,9} is recorded, while a node with exactly
    ''' {5,7} is not.
    ''' </summary>
    Private Sub FillMissingEntries(ll1 As List(Of String))

        Try
            Dim iartID As Integer
            With _missingEntries
                .Clear()
            End With
            Dim dbHelp As New DBDaten(AppGlobals.FDB)
            Dim dbStamm As New DBDaten(AppGlobals.FDB)

            dbHelp.HoleDaten(ResourceStrings.LookupString(58148), True, False)
            dbStamm.HoleDaten(ResourceStrings.LookupString(175895), True, False)

            ' The lists above are cleared and the tables are loaded even when nothing is selected.
            ' Only the loop is skipped.
            If _selectedNodes.Count <= 0 Then Exit Sub

            For Each t As TreeNode In _selectedNodes
                Dim add As Boolean

                If Not Mid(t.Name, 1, 1) = ResourceStrings.LookupString(7962) Then Continue For

                Integer.TryParse(Mid(t.Name, 2), iartID)
                add = False
                For Each s As String In ll1

                    Select Case Integer.TryParse(Mid(t.Name, 2), iartID)
                        Case True
                            ' This looks up the node's entry in _assignments, so it relies on
                            ' LoadAssignments having added one for this id.
                            If Not _assignments(iartID).ItemIds.Contains(CInt(s)) Then

                                _missingEntries.Add(CInt(t.Tag), t.Text)
                                add = True
                                Exit For
                            End If
                    End Select
                Next

                ' The reverse check runs only when the first loop found nothing, so each node is
                ' added at most once.
                If add = False Then
                    For Each icl As Integer In _assignments(iartID).ItemIds
                        If Not ll1.Contains(icl.ToString) Then

                            _missingEntries.Add(iartID, t.Text)
                            add = True
                            Exit For
                        End If
                    Next

                End If

            Next
        Catch ex As Exception

            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' For each selected node with a numeric id, this reloads that node's rows and runs a command
    ''' for each item id outside _keyHistory. These are the ids the node has beyond what every
    ''' selected node shares. Unlike the other methods, it does not check the name prefix, only that
    ''' the text after the first character parses.
    ''' </summary>
    Private Sub SyncRowsToDatabase()
        Try

            Dim iartID As Integer
            Dim dbIns As New DBDaten(AppGlobals.FDB)
            Dim dbStamm As New DBDaten(AppGlobals.FDB)
            Dim add As Boolean
            For Each t As TreeNode In _selectedNodes

                add = Integer.TryParse(Mid(t.Name, 2), iartID)
                If Not add Then Continue For

                ' dbIns is reused, and each HoleDaten call replaces its table with the current
                ' node's rows.
                dbIns.HoleDaten(ResourceStrings.LookupString(196039) & CStr(iartID), True, False)

                For i As Integer = 0 To dbIns.Tabelle.Rows.Count - 1
                    If Not _keyHistory.Contains(dbIns.Tabelle.Rows(i)(ResourceStrings.LookupString(40357)).ToString) Then
                        dbStamm.pfcSqlCmd(ResourceStrings.LookupString(175884) & CStr(iartID) & ResourceStrings.LookupString(175956) & dbIns.Tabelle.Rows(i)(ResourceStrings.LookupString(40357)).ToString, False)
                    End If
                Next


            Next
        Catch ex As Exception

            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub


    ''' <summary>
    ''' Marking Enter as handled stops the tree control from acting on that key any further.
    ''' </summary>
    Private Sub HandleEnterKey(sender As Object, e As KeyPressEventArgs) Handles ModuleTree.KeyPress

        Dim enterDown As Boolean = e.KeyChar = Chr(13)
        If enterDown Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Loads three tables once, updates them from the whole expanded tree, then saves all three.
    ''' Layout is suspended and the tree hidden while the walk runs. An exception rethrown by
    ''' ProcessNodeTree skips every Speichern call and is reported here.
    ''' </summary>
    Private Sub ExpandAndSaveAll()
        Try

            Dim dbAussuchen As New DBDaten(AppGlobals.FDB)
            Dim dbListe As New DBDaten(AppGlobals.FDB)
            Dim dbVerweis As New DBDaten(AppGlobals.FDB)

            Me.SuspendLayout()
            Me.Cursor = Cursors.WaitCursor
            ModuleTree.Visible = False


            dbAussuchen.HoleDaten(ResourceStrings.LookupString(58213), True, False)
            dbListe.HoleDaten(ResourceStrings.LookupString(58118), True, False)
            dbVerweis.HoleDaten(ResourceStrings.LookupString(58148), True, False)

            ModuleTree.ExpandAll()

            For Each nod As TreeNode In ModuleTree.Nodes
                ProcessNodeTree(nod, dbAussuchen, dbListe, dbVerweis)
            Next

            dbAussuchen.Speichern("", Nothing)
            dbListe.Speichern("", Nothing)
            dbVerweis.Speichern("", Nothing)
            Me.ResumeLayout()

        Catch ex As Exception

            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try


    End Sub

    ''' <summary>
    ''' Updates root nodes, level-1 nodes and the first child of each level-1 node, then recurses
    ''' into every child. A level-2 first child is updated through its parent, and when the
    ''' recursion reaches it at level 2 nothing more is done. Deeper nodes are visited but never
    ''' updated.
    ''' </summary>
    Private Sub ProcessNodeTree(n As TreeNode, dbItem As DBDaten, dbListe As DBDaten, dbVerweis As DBDaten)
        Try

            Dim rowAdd As Boolean
            rowAdd = n.Level = 0

            If rowAdd Then
                UpdateNodeIndices(n, dbItem, dbListe, dbVerweis)
            End If

            If n.Level = 1 Then
                UpdateNodeIndices(n, dbItem, dbListe, dbVerweis)
                If n.Nodes.Count > 0 Then
                    UpdateNodeIndices(n.Nodes(0), dbItem, dbListe, dbVerweis)
                End If
            End If

            For Each t As TreeNode In n.Nodes
                ProcessNodeTree(t, dbItem, dbListe, dbVerweis)
            Next

        Catch ex As Exception
            ' Rethrows so that ExpandAndSaveAll handles the error once and skips saving.
            Throw
        End Try
    End Sub


    Private Sub OnValidateClick(sender As Object, e As EventArgs) Handles ValidateButton.Click

        Call ValidateReferences()

    End Sub

    ''' <summary>
    ''' Checks each item row against the reference table and, when it has a list value, against the
    ''' list table. For every reference that is not found, it runs a command, and it reports how
    ''' many it ran. zaehler starts at 0, so the message shows 0 when every row matches.
    ''' </summary>
    Private Sub ValidateReferences()

        Dim zaehler As Integer
        Dim dbItem As New DBDaten(AppGlobals.FDB)
        Dim dbListe As New DBDaten(AppGlobals.FDB)
        Dim dbVerweis As New DBDaten(AppGlobals.FDB)

        Dim resDBVerweis() As DataRow

        Try

            dbItem.HoleDaten(ResourceStrings.LookupString(175941), True, False)

            dbListe.HoleDaten(ResourceStrings.LookupString(175238), True, False)
            dbVerweis.HoleDaten(ResourceStrings.LookupString(175336), True, False)

            For Each r As DataRow In dbItem.Tabelle.Rows
                resDBVerweis = dbVerweis.Tabelle.Select(ResourceStrings.LookupString(57544) & r(ResourceStrings.LookupString(57578)).ToString & ResourceStrings.LookupString(175142) _
                                                        & r(ResourceStrings.LookupString(40747)).ToString)

                ' When no matching reference row exists, the list check is skipped for this row,
                ' so each row adds at most 1 to the count.
                If resDBVerweis.Count = 0 Then
                    ' The command goes straight to the database, while dbItem.Tabelle stays as
                    ' loaded, so the loop keeps iterating the original rows.
                    dbItem.pfcSqlCmd(ResourceStrings.LookupString(175124) & r(ResourceStrings.LookupString(57578)).ToString & ResourceStrings.LookupString(175216) & r(ResourceStrings.LookupString(40747)).ToString, False)
                    zaehler += 1
                Else

                    ' An empty list value needs no list lookup, so only non-empty values are
                    ' checked in dbListe.
                    Select Case r(ResourceStrings.LookupString(37965)).ToString
                        Case ""
                        Case Else

                            resDBVerweis = dbListe.Tabelle.Select(ResourceStrings.LookupString(57544) & r(ResourceStrings.LookupString(57578)).ToString & ResourceStrings.LookupString(175202) _
                                                                  & r(ResourceStrings.LookupString(37965)).ToString)

                            Select Case resDBVerweis.Count
                                Case 0

                                    dbItem.pfcSqlCmd(ResourceStrings.LookupString(175124) & r(ResourceStrings.LookupString(57578)).ToString & ResourceStrings.LookupString(59337) & r(ResourceStrings.LookupString(37965)).ToString, False)
                                    zaehler += 1
                            End Select
                    End Select
                End If

            Next

            MsgBox(CStr(zaehler) & ResourceStrings.LookupString(175185))
        Catch ex As Exception

            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

End Class
