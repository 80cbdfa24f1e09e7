' Builds a tree of nodes from the sac table and saves the start and end dates of the period rows
' shown beside it to database queries. The first three characters of each node's Tag (KKL, MEN or
' EXT) decide what the button handler does with the node. The number after that prefix is used as
' a record key. The four Save methods take a 1-based row number e into DateRows. A row whose Index
' is 0 is inserted as a new record and gets its mod_nummer back; any other row is fetched by that
' mod_nummer and then either updated or deleted. Each save method and the button handler stop when
' _viewMode is below 2. They signal changes to the MDI parent frmSgpClsStart through its
' bRechtsanders or bGanzanders flags.
Imports System.Data.OleDb
Imports lorreVel
Imports Basisklassen.clsDatenGlobalSgpSeldario
Imports Gefährdungsbeurteilungen.frmGefaehrdungsBeurtPrint
Imports Gefährdungsbeurteilungen.modStartveraenderung
Imports C1.Win.C1FlexGrid
Imports System.Runtime

Partial Public Class TreeForm
    Inherits Form

    ''' <summary>
    ''' Acts only from view mode 2 upward and only when a node is selected; that node is then passed
    ''' to ActivateTreeNode.
    ''' </summary>
    Private Sub OnTreeSelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteButton.Click
        If _viewMode < 2 Then Exit Sub
        If ClassTree.SelectedNode Is Nothing Then Exit Sub
        ActivateTreeNode(ClassTree.SelectedNode)
    End Sub

    ''' <summary>
    ''' Handles the selected node according to the first three characters of its Tag: EXT goes to
    ''' ApplyNodeAssignment, MEN to RemoveNode and KKL to DeleteNodeWithConfirmation. The three
    ''' checks are separate Ifs, so the same Tag is tested against each prefix in turn.
    ''' </summary>
    Private Sub ActivateTreeNode(ByVal knoten As Windows.Forms.TreeNode)

        Dim knotenAlt As TreeNode = ClassTree.SelectedNode
        ' The argument is replaced by the tree's current selection, so the node handled is
        ' ClassTree.SelectedNode whatever the caller passed.
        knoten = knotenAlt

        ' Layout stays suspended while nodes may be removed and is resumed once at the end.
        ClassTree.SuspendLayout()

        If String.Equals(Mid(knoten.Tag.ToString, 1, 3), "EXT") Then
            ApplyNodeAssignment(knoten, False, 0)
        End If

        If String.Equals(Mid(knoten.Tag.ToString, 1, 3), "MEN") Then
            RemoveNode(knoten)
        End If
        If String.Equals(Mid(knoten.Tag.ToString, 1, 3), "KKL") Then
            ' If the deletion goes ahead, the selection moves to the first remaining node, if
            ' there is one; if it is declined, the tree only gets focus back and repaints.
            If DeleteNodeWithConfirmation(knoten) Then
                If ClassTree.Nodes.Count > 0 Then
                    ClassTree.Select()
                    ClassTree.SelectedNode = ClassTree.Nodes(0)
                    ClassTree.Update()
                End If
            Else
                ClassTree.Select()
                ClassTree.Update()
            End If
        End If
        ClassTree.ResumeLayout(True)
        ' The resulting selection goes to KnotenClick so the dependent controls follow it; an
        ' empty tree skips this step.
        If ClassTree.SelectedNode Is Nothing Then
        Else
            KnotenClick(ClassTree.SelectedNode)
        End If
        ' bGanzanders is set on every pass, even when no prefix matched.
        CType(MdiParent, frmSgpClsStart).bGanzanders = True

    End Sub

    ''' <summary>
    ''' Renumbers mod_nummer for every row of qSaave_konzepte and writes the whole table back with a
    ''' single Speichern call after the loop. An empty result returns without writing. Any exception
    ''' goes to clsJvErr.jvErr.
    ''' </summary>
    Public Sub ModSortNummernvergeben()

        Try
            Dim objDB As New DBDaten(AppGlobals.FDB)
            objDB.HoleDaten("Select * from bsb.dbo.qSaave_konzepte order by SAapos", True, False)
            If objDB.AnzahlZeilen < 1 Then Exit Sub
            Dim neuaendstufe As Integer = 1
            Dim maxstufe As Integer = 0
            ' The count restarts at 1 only when SAapos rises above every earlier value. Otherwise
            ' it continues. The query delivers rows ordered by SAapos, so each group counts from 1.
            ' Example: SAapos 1,1,2,2,2 gives mod_nummer 1,2,1,2,3.
            For Each zeileDB As DataRow In objDB.Tabelle.Rows
                ' CInt on the text of SAapos throws for a null or non-numeric value. That jumps to
                ' the Catch before Speichern, so none of the renumbering is written.
                If CInt(zeileDB("SAapos").ToString) > maxstufe Then
                    neuaendstufe = 1
                    maxstufe = CInt(zeileDB("SAapos").ToString)
                Else
                    neuaendstufe = neuaendstufe + 1
                End If
                zeileDB("mod_nummer") = neuaendstufe
            Next
            objDB.Speichern("", Nothing)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False)
        End Try

    End Sub

    ''' <summary>
    ''' Saves period row e, read from DateRows(e - 1), against qSaave_konzepte for the selected
    ''' node, or for its parent when the selection's Tag contains SAC. On update, the start date is
    ''' the value compared and the end date is the value corrected.
    ''' </summary>
    Private Sub SaveRightPeriod(e As Integer)
        Dim mastZeile, mMutZeile As Integer
        Dim rdiff As Boolean
        Dim dDB As DBDaten
        Dim eZeile As DataRow
        Dim aTab As Windows.Forms.TreeNode

        Try

            dDB = New DBDaten(AppGlobals.FDB)

            If _viewMode < 2 Then Exit Sub

            ' Nodes whose Tag contains MENBAU are never saved from here.
            If ClassTree.SelectedNode.Tag.ToString.Contains("MENBAU") = True Then Exit Sub

            If ClassTree.SelectedNode.Tag.ToString.Contains("SAC") = True Then
                aTab = ClassTree.SelectedNode.Parent
            Else
                aTab = ClassTree.SelectedNode
            End If

            ' Of the two values ParseNodeTag fills from aTab, only mastZeile is used below: as
            ' tmL_mutter of new rows and as the key for ReloadDateRows.
            ParseNodeTag(mastZeile, mMutZeile, aTab)

            ' Index 0 marks a row that has no record yet, so a new record is inserted.
            If DateRows(e - 1).Index = 0 Then

                ' The unfiltered query is loaded here only so that NewRow gives a row with the
                ' query's columns.
                dDB.HoleDaten("Select * from bsb.dbo.qSaave_konzepte", True, False)

                eZeile = dDB.Tabelle.NewRow
                eZeile("tmL_mutter") = mastZeile
                eZeile("lgs_aenderungab") = DateRows(e - 1).StartPicker.Value.Date
                eZeile("lgs_aenderungbis") = DateRows(e - 1).EndPicker.Value.Date
                dDB.Tabelle.Rows.Add(eZeile)

                dDB.Speichern("", Nothing)
                ' The new mod_nummer is read back from eZeile after Speichern and kept in the
                ' row's Index, so the next save of this row takes the update path.
                DateRows(e - 1).Index = CInt(eZeile("mod_nummer").ToString)

                CType(MdiParent, frmSgpClsStart).bRechtsanders = True
                _lastSavedRow = e
            Else
                Dim mrow As Integer = DateRows(e - 1).Index
                Dim dDB1 As New DBDaten(AppGlobals.FDB)
                ' Existing rows are fetched by their stored mod_nummer. Rows(0) below needs that
                ' record to come back; if it doesn't, the access throws and the Catch handles it.
                dDB1.HoleDaten("Select * from bsb.dbo.qSaave_konzepte where mod_nummer =" & mrow.ToString, True, False)
                ' When both pickers are in Custom format, the record is deleted and the date rows
                ' are cleared and rebuilt for mastZeile.
                If DateRows(e - 1).StartPicker.Format = DateTimePickerFormat.Custom And DateRows(e - 1).EndPicker.Format = DateTimePickerFormat.Custom Then
                    dDB1.Tabelle.Rows(0).Delete()
                    dDB1.Speichern("", Nothing)
                    ClearDateRows()
                    ReloadDateRows(mastZeile, -1)
                Else
                    ' If the stored start date equals the start picker's value, nothing is
                    ' written, even if the end date changed.
                    If CDate(dDB1.Tabelle.Rows(0).Item("lgs_aenderungab")) = DateRows(e - 1).StartPicker.Value Then Exit Sub
                    dDB1.Tabelle.Rows(0).Item("lgs_aenderungab") = DateRows(e - 1).StartPicker.Value.Date
                    dDB1.Tabelle.Rows(0).Item("lgs_aenderungbis") = DateRows(e - 1).EndPicker.Value.Date
                    dDB1.Speichern("", Nothing)
                    CType(MdiParent, frmSgpClsStart).bRechtsanders = True
                    ' After saving, an end before the start is raised to the start, and an end
                    ' picker in Custom format is also set to the start. Either case writes the end
                    ' date a second time. Example: start day 10 and end day 5 give end day 10.
                    If DateRows(e - 1).EndPicker.Value < DateRows(e - 1).StartPicker.Value Then
                        DateRows(e - 1).EndPicker.Value = DateRows(e - 1).StartPicker.Value 'auf amvon setzten
                        rdiff = True
                    ElseIf DateRows(e - 1).EndPicker.Format = DateTimePickerFormat.Custom Then
                        DateRows(e - 1).EndPicker.Value = DateRows(e - 1).StartPicker.Value
                        rdiff = True
                    End If
                    If rdiff = True Then
                        dDB1.Tabelle.Rows(0).Item("lgs_aenderungbis") = DateRows(e - 1).EndPicker.Value.Date
                        dDB1.Speichern("", Nothing)
                    End If
                End If
            End If

            ' Reached on the insert, delete and update paths, but not after the early exits.
            CType(MdiParent, frmSgpClsStart).bRechtsanders = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Counterpart of SaveRightPeriod for qSaave_konzteamleit with the roles of the dates swapped:
    ''' the end date is compared and the start date is corrected. A delete needs only the end picker
    ''' to be in Custom format.
    ''' </summary>
    Private Sub SaveFullPeriod(e As Integer)
        Dim mastZeile, mMutZeile As Integer
        Dim rdiff As Boolean
        Dim dDB As DBDaten
        Dim eZeile As DataRow
        Dim aTab As Windows.Forms.TreeNode

        Try

            If _viewMode < 2 Then Exit Sub

            If ClassTree.SelectedNode.Tag.ToString.Contains("MENBAU") = True Then Exit Sub

            dDB = New DBDaten(AppGlobals.FDB)

            If ClassTree.SelectedNode.Tag.ToString.Contains("SAC") = True Then
                aTab = ClassTree.SelectedNode.Parent
            Else
                aTab = ClassTree.SelectedNode
            End If

            ' The arguments are in the opposite order to SaveRightPeriod, but in both methods the
            ' variable in the first position is the one written to tmL_mutter.
            ParseNodeTag(mMutZeile, mastZeile, aTab)

            If DateRows(e - 1).Index = 0 Then

                dDB.HoleDaten("Select * from bsb.dbo.qSaave_konzteamleit", True, False)

                eZeile = dDB.Tabelle.NewRow
                eZeile("tmL_mutter") = mMutZeile
                eZeile("lgs_aenderungab") = DateRows(e - 1).StartPicker.Value.Date
                eZeile("lgs_aenderungbis") = DateRows(e - 1).EndPicker.Value.Date
                dDB.Tabelle.Rows.Add(eZeile)

                dDB.Speichern("", Nothing)
                DateRows(e - 1).Index = CInt(dDB.Tabelle.Rows(0).Item("mod_nummer").ToString)

                _lastSavedRow = e
            Else
                Dim mrow As Integer = DateRows(e - 1).Index
                Dim dDB1 As New DBDaten(AppGlobals.FDB)
                dDB1.HoleDaten("Select * from bsb.dbo.qSaave_konzteamleit where mod_nummer =" & mrow.ToString, True, False)
                ' The end picker alone in Custom format deletes the record; bGanzanders is then
                ' set and the rows are reloaded for mMutZeile.
                If DateRows(e - 1).EndPicker.Format = DateTimePickerFormat.Custom Then
                    dDB1.Tabelle.Rows(0).Delete()
                    dDB1.Speichern("", Nothing)
                    CType(MdiParent, frmSgpClsStart).bGanzanders = True
                    ClearDateRows()
                    ReloadDateRows(mMutZeile, -1)
                Else
                    ' The update is skipped when the stored end date equals the end picker's
                    ' value.
                    If CDate(dDB1.Tabelle.Rows(0).Item("lgs_aenderungbis")) = DateRows(e - 1).EndPicker.Value Then Exit Sub
                    dDB1.Tabelle.Rows(0).Item("lgs_aenderungbis") = DateRows(e - 1).EndPicker.Value.Date
                    dDB1.Tabelle.Rows(0).Item("lgs_aenderungab") = DateRows(e - 1).StartPicker.Value.Date
                    dDB1.Speichern("", Nothing)
                    CType(MdiParent, frmSgpClsStart).bGanzanders = True
                    'sonderfall
                    If DateRows(e - 1).EndPicker.Value < DateRows(e - 1).StartPicker.Value Then
                        DateRows(e - 1).StartPicker.Value = DateRows(e - 1).EndPicker.Value
                        rdiff = True
                    ElseIf DateRows(e - 1).StartPicker.Format = DateTimePickerFormat.Custom Then
                        'sonderfall
                        DateRows(e - 1).StartPicker.Value = DateRows(e - 1).EndPicker.Value
                        rdiff = True
                    End If
                    If rdiff = True Then
                        dDB1.Tabelle.Rows(0).Item("lgs_aenderungab") = DateRows(e - 1).StartPicker.Value.Date
                        dDB1.Speichern("", Nothing)
                    End If
                End If
            End If

            ' On the normal path both parent flags end up set: bGanzanders by the delete or update
            ' branch, and bRechtsanders here.
            CType(MdiParent, frmSgpClsStart).bRechtsanders = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Saves period row e against qgbu_sa_mitarbeiter. A new record gets the selected node's number
    ''' in lnr; updates compare the start date and correct the end date.
    ''' </summary>
    Private Sub SaveSelectedPeriod(e As Integer)
        Dim vz As Boolean
        Dim rDiff As Boolean

        Try
            Dim knotenNr As Integer
            Dim dDB As New DBDaten(AppGlobals.FDB)

            If _viewMode < 2 Then Exit Sub

            vz = DateRows(e - 1).Index = 0
            If vz Then

                dDB.HoleDaten("Select * from bsb.dbo.qgbu_sa_mitarbeiter", True, False)

                Dim eZeile As DataRow = dDB.Tabelle.NewRow
                ' Mid from position 4 drops the three-letter prefix, so a Tag of KKL17 gives 17. A
                ' remainder that is not numeric makes the conversion throw into the Catch.
                knotenNr = CInt(Mid(ClassTree.SelectedNode.Tag.ToString, 4))
                eZeile("lnr") = CLng(Mid(ClassTree.SelectedNode.Tag.ToString, 4))
                eZeile("lgs_aenderungab") = DateRows(e - 1).StartPicker.Value.Date
                eZeile("lgs_aenderungbis") = DateRows(e - 1).EndPicker.Value.Date
                dDB.Tabelle.Rows.Add(eZeile)
                dDB.Speichern("", Nothing)

                DateRows(e - 1).Index = CInt(eZeile("mod_nummer").ToString)
                _lastSavedRow = e

            Else

                Dim mrow As Integer = DateRows(e - 1).Index
                Dim dDB1 As New DBDaten(AppGlobals.FDB)
                dDB1.HoleDaten("Select * from bsb.dbo.qgbu_sa_mitarbeiter where mod_nummer  =" & mrow.ToString, True, False)
                ' When both pickers are in Custom format, the record is deleted and LoadDateRows
                ' rebuilds the rows from SequenceMode.
                If DateRows(e - 1).StartPicker.Format = DateTimePickerFormat.Custom And DateRows(e - 1).EndPicker.Format = DateTimePickerFormat.Custom Then
                    dDB1.Tabelle.Rows(0).Delete()
                    dDB1.Speichern("", Nothing)
                    LoadDateRows(SequenceMode, -1)
                Else
                    If CDate(dDB1.Tabelle.Rows(0).Item("lgs_aenderungab")) = DateRows(e - 1).StartPicker.Value Then Exit Sub
                    ' Unlike the konzepte methods, the full picker values are stored here, not
                    ' only their .Date part.
                    dDB1.Tabelle.Rows(0).Item("lgs_aenderungab") = DateRows(e - 1).StartPicker.Value
                    dDB1.Tabelle.Rows(0).Item("lgs_aenderungbis") = DateRows(e - 1).EndPicker.Value
                    dDB1.Speichern("", Nothing)

                    ' Same correction as in SaveRightPeriod: the end is raised to the start when
                    ' it lies before it or its picker is in Custom format, and it is then written
                    ' again.
                    If DateRows(e - 1).EndPicker.Value < DateRows(e - 1).StartPicker.Value Then
                        DateRows(e - 1).EndPicker.Value = DateRows(e - 1).StartPicker.Value 'auf vonab setzten
                        rDiff = True
                    ElseIf DateRows(e - 1).EndPicker.Format = DateTimePickerFormat.Custom Then
                        DateRows(e - 1).EndPicker.Value = DateRows(e - 1).StartPicker.Value
                        rDiff = True
                    End If
                    If rDiff = True Then
                        dDB1.Tabelle.Rows(0).Item("lgs_aenderungbis") = DateRows(e - 1).EndPicker.Value
                        dDB1.Speichern("", Nothing)
                    End If
                End If

            End If

            CType(MdiParent, frmSgpClsStart).bRechtsanders = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same query as SaveSelectedPeriod, but a new record gets the node number in SAapos.
    ''' Updates compare the end date and correct the start date, as in SaveFullPeriod.
    ''' </summary>
    Private Sub SaveSelectedFullPeriod(e As Integer)
        Dim vz As Boolean
        Dim rDiff As Boolean

        Try

            Dim dDB As New DBDaten(AppGlobals.FDB)

            If _viewMode < 2 Then Exit Sub

            vz = DateRows(e - 1).Index = 0
            If vz Then

                dDB.HoleDaten("Select * from bsb.dbo.qgbu_sa_mitarbeiter", True, False)

                Dim eZeile As DataRow = dDB.Tabelle.NewRow

                ' The selection is checked only on the insert path; the message ends the save
                ' before anything is written.
                If ClassTree.SelectedNode Is Nothing Then
                    MsgBox("Kein Eintrag markiert.", MsgBoxStyle.Exclamation, "Hinweis")
                    Exit Sub
                End If

                eZeile("SAapos") = CLng(Mid(ClassTree.SelectedNode.Tag.ToString, 4))
                eZeile("lgs_aenderungab") = DateRows(e - 1).StartPicker.Value.Date
                eZeile("lgs_aenderungbis") = DateRows(e - 1).EndPicker.Value.Date
                dDB.Tabelle.Rows.Add(eZeile)

                dDB.Speichern("", Nothing)

                DateRows(e - 1).Index = CInt(dDB.Tabelle.Rows(0).Item("mod_nummer").ToString)

                CType(MdiParent, frmSgpClsStart).bGanzanders = True
                _lastSavedRow = e
            Else

                Dim mrow As Integer = DateRows(e - 1).Index
                Dim dDB1 As New DBDaten(AppGlobals.FDB)
                dDB1.HoleDaten("Select * from bsb.dbo.qgbu_sa_mitarbeiter where mod_nummer  =" & mrow.ToString, True, False)
                If DateRows(e - 1).StartPicker.Format = DateTimePickerFormat.Custom And DateRows(e - 1).EndPicker.Format = DateTimePickerFormat.Custom Then
                    dDB1.Tabelle.Rows(0).Delete()
                    dDB1.Speichern("", Nothing)
                    CType(MdiParent, frmSgpClsStart).bGanzanders = True
                    ' After a delete, the rows are reloaded for the number that follows the Tag's
                    ' prefix.
                    LoadDateRows(CInt(Mid(ClassTree.SelectedNode.Tag.ToString, 4)), -1)
                Else
                    If CDate(dDB1.Tabelle.Rows(0).Item("lgs_aenderungbis")) = DateRows(e - 1).EndPicker.Value Then Exit Sub
                    dDB1.Tabelle.Rows(0).Item("lgs_aenderungbis") = DateRows(e - 1).EndPicker.Value.Date
                    dDB1.Tabelle.Rows(0).Item("lgs_aenderungab") = DateRows(e - 1).StartPicker.Value.Date
                    dDB1.Speichern("", Nothing)
                    ' A start after the end, or a start picker in Custom format, is set to the end
                    ' and then written again.
                    If DateRows(e - 1).EndPicker.Value < DateRows(e - 1).StartPicker.Value Then
                        DateRows(e - 1).StartPicker.Value = DateRows(e - 1).EndPicker.Value
                        rDiff = True
                    ElseIf DateRows(e - 1).StartPicker.Format = DateTimePickerFormat.Custom Then
                        DateRows(e - 1).StartPicker.Value = DateRows(e - 1).EndPicker.Value
                        rDiff = True
                    End If
                    If rDiff = True Then
                        dDB1.Tabelle.Rows(0).Item("lgs_aenderungab") = DateRows(e - 1).StartPicker.Value.Date
                        dDB1.Speichern("", Nothing)
                    End If
                End If

            End If

            CType(MdiParent, frmSgpClsStart).bRechtsanders = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the tree from the sac rows whose mak_id equals SgpId, in lnr order. Each row gets a
    ''' KKL node, followed by RebuildMeasureNodes for its id and lnr. A final Bausteine node tagged
    ''' MENSELDARIO is added last, and the first node is then selected and passed to KnotenClick.
    ''' </summary>
    Private Sub PopulateTree()
        Try
            Dim dDB As New DBDaten(AppGlobals.FDB)
            Dim neuerKnoten As TreeNode
            With ClassTree.Nodes
                ' The old MENSELDARIO node is looked up before Clear so that the font made for it
                ' in the previous build can be disposed; each build creates a new Font.
                Dim altKnoten() As TreeNode = .Find("MEN" & "SELDARIO", False)
                .Clear()
                If altKnoten.Length > 0 AndAlso altKnoten(0).NodeFont IsNot Nothing Then altKnoten(0).NodeFont.Dispose()
                dDB.HoleDaten("SELECT * FROM sac WHERE sac.mak_id =" & SgpId.ToString & " ORDER BY sac.lnr", False, False)
                If dDB.AnzahlZeilen = 0 Then
                Else
                    For Each DBZeile As DataRow In dDB.Tabelle.Rows
                        'Sachgebiet
                        neuerKnoten = New TreeNode
                        neuerKnoten.Text = DBZeile("anzeigebez").ToString

                        neuerKnoten.Name = "SAC" & DBZeile("id").ToString
                        ' Only the Boolean result of Hakensetzen is used; it chooses between the
                        ' checked and the empty icon pair.
                        If clsSigePlanTools.Hakensetzen(CInt(DBZeile("lnr").ToString), "lnr", CInt(DBZeile("lnr").ToString), SgpId, 0) = True Then
                            neuerKnoten.ImageKey = "aCheckImago"
                            neuerKnoten.SelectedImageKey = "aCheckno"
                        Else
                            neuerKnoten.ImageKey = "aLeerno"
                            neuerKnoten.SelectedImageKey = "aLeer"
                        End If
                        ' Name holds SAC plus the record id, while Tag holds KKL plus lnr. The
                        ' handlers read the Tag, so its prefix decides how the node is treated.
                        neuerKnoten.Tag = "KKL" & DBZeile("lnr").ToString
                        ClassTree.Nodes.Add(neuerKnoten)
                        ' A False result stops the build at once: later rows and the Bausteine
                        ' node are not added, and no node is selected.
                        If RebuildMeasureNodes(CInt(DBZeile("id").ToString), CInt(DBZeile("lnr").ToString)) = False Then Exit Sub
                    Next

                End If
                neuerKnoten = New TreeNode
                neuerKnoten.Text = "Bausteine"
                neuerKnoten.Tag = "MEN" & "SELDARIO"
                neuerKnoten.Name = "MEN" & "SELDARIO"
                neuerKnoten.ForeColor = Drawing.Color.MediumBlue
                neuerKnoten.ImageKey = "aWuerfel"
                neuerKnoten.SelectedImageKey = "aWuerfel"
                Dim myFont As New Font("Arial", lorreVel.modShared.gFntStd.Size, FontStyle.Underline, GraphicsUnit.Point, CType(0, Byte))
                neuerKnoten.NodeFont = myFont
                ClassTree.Nodes.Add(neuerKnoten)

                ' The first node is a KKL node when sac returned rows; otherwise it is Bausteine,
                ' and the text box is disabled.
                If ClassTree.Nodes.Count > 0 Then
                    ClassTree.SelectedNode = ClassTree.Nodes(0)
                    ' The three-character prefix of the Tag decides whether the node's text is
                    ' copied into InputTextBox.
                    Select Case ClassTree.SelectedNode.Tag.ToString.Substring(0, 3)
                        Case "KKL"
                            InputTextBox.Text = ClassTree.SelectedNode.Text
                        Case Else
                            InputTextBox.Enabled = False
                    End Select
                    KnotenClick(ClassTree.SelectedNode)
                    Exit Sub
                Else
                    ClearDateRows()
                End If

            End With
            DeleteButton.Enabled = False
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False)
        End Try
    End Sub

End Class
