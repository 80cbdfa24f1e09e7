Imports lorreVel

Partial Public Class GefBUAnwenderEditor
    Inherits System.Windows.Forms.Form

#Region "Auswahl im Baum"
    ''' <summary>
    ''' Releasing Shift or Ctrl ends what KeyDown started (_isDirty, DataLoaded). Releasing Ctrl
    ''' loads the lists for the whole multi-selection, which ApplyNodeLevelState skips while Ctrl
    ''' is held. A navigation key has moved the selection, so the selection rules apply to the new
    ''' node as they do for a click.
    ''' </summary>
    Private Sub ResetModifierKeys(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GefBaum.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.ShiftKey
                    _isDirty = False
                Case Keys.ControlKey
                    DataLoaded = False
                    If GefBaum.SelectedNode IsNot Nothing Then ApplyNodeLevelState(GefBaum.SelectedNode)
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown
                    If GefBaum.SelectedNode IsNot Nothing Then SelectTreeNode(GefBaum.SelectedNode)
            End Select
            GefBaum.Refresh()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub

    ''' <summary>
    ''' Selects the node under the mouse and applies the selection rules to it. A right click on a
    ''' node of the multi-selection keeps the selection, so the context menu acts on all of it.
    ''' </summary>
    Private Sub SelectNodeOnMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GefBaum.MouseDown
        Try
            Dim knoten As TreeNode = GefBaum.HitTest(e.Location).Node
            If knoten Is Nothing Then Exit Sub
            GefBaum.SelectedNode = knoten
            If e.Button = MouseButtons.Right AndAlso _selectedNodes.Contains(knoten) Then Exit Sub
            SelectTreeNode(knoten)
            GefBaum.Refresh()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub

    ''' <summary>
    ''' The right mouse button opens the context menu of the tree where it was released.
    ''' </summary>
    Private Sub ShowMenuOnMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GefBaum.MouseUp
        If e.Button = MouseButtons.Right AndAlso GefBaum.HitTest(e.Location).Node IsNot Nothing Then
            NodeContextMenu.Show(GefBaum, e.Location)
        End If
    End Sub

    ''' <summary>
    ''' Only measures (level 5) are selected together. With Shift the selection becomes the range
    ''' from the last selected measure to this one (SelectRangeToNode), with Ctrl the measure joins
    ''' or leaves the selection, otherwise it stands alone. A node of any other level always stands
    ''' alone. Without Ctrl the level state is applied again for the new selection, because
    ''' AfterSelect has applied it to the old one.
    ''' </summary>
    Private Sub SelectTreeNode(ByVal knoten As TreeNode)
        If knoten.Level <> 5 Then
            _selectedNodes.Clear()
            _selectedNodes.Add(knoten)
            Exit Sub
        End If
        If _isDirty Then
            SelectRangeToNode(knoten)
            ' Without a measure to start from, the range is this node alone.
            If Not _selectedNodes.Contains(knoten) Then
                _selectedNodes.Clear()
                _selectedNodes.Add(knoten)
            End If
        ElseIf DataLoaded Then
            If _selectedNodes.Contains(knoten) Then
                _selectedNodes.Remove(knoten)
            Else
                _selectedNodes.Add(knoten)
            End If
        Else
            _selectedNodes.Clear()
            _selectedNodes.Add(knoten)
        End If
        _anchorNode = knoten
        If Not DataLoaded Then ApplyNodeLevelState(knoten)
    End Sub
#End Region

#Region "Knoten in der Datenbank"
    ''' <summary>
    ''' A command of the editor's own on the company database (table GBUTAB: GBUTAB_Nr, Bez,
    ''' Ebene = number of the parent row, Reihenfolge, Zeilentyp, istModul); the values go in as
    ''' the parameters @p0, @p1 ...
    ''' </summary>
    Private Function GbuBefehl(ByVal sql As String, ByVal ParamArray werte() As Object) As Data.Common.DbCommand
        Dim befehl As Data.Common.DbCommand = MainConnection.Verbindung.CreateCommand()
        befehl.CommandText = sql
        For i As Integer = 0 To werte.Length - 1
            Dim wert As Data.Common.DbParameter = befehl.CreateParameter()
            wert.ParameterName = "@p" & i.ToString
            wert.Value = If(werte(i), DBNull.Value)
            befehl.Parameters.Add(wert)
        Next
        Return befehl
    End Function

    ''' <summary>
    ''' The Ebene of the children of Vater: its number, or none below the root (modules).
    ''' </summary>
    Private Shared Function EbeneVon(ByVal Vater As TreeNode) As Object
        If CInt(Vater.Tag) > 0 Then Return CInt(Vater.Tag)
        Return DBNull.Value
    End Function

    ''' <summary>
    ''' Writes a new row of the module tree under Vater at place Reihenfolge and returns its number
    ''' in Nummer (0 if it could not be written).
    ''' </summary>
    Private Sub Mrbuchfüllen(ByRef Nummer As Integer, ByVal Bezeichnung As String, ByVal Vater As TreeNode, ByVal Reihenfolge As Integer, ByVal Typ As Integer)
        Try
            Nummer = 0
            Using befehl As Data.Common.DbCommand = GbuBefehl("INSERT INTO GBUTAB (Bez, Ebene, Reihenfolge, Zeilentyp, istModul) VALUES (@p0, @p1, @p2, @p3, @p4)",
                                                             Bezeichnung, EbeneVon(Vater), Reihenfolge, Typ, Typ = ZeilenTyp.Kategorie)
                befehl.ExecuteNonQuery()
            End Using
            Using befehl As Data.Common.DbCommand = GbuBefehl("SELECT @@IDENTITY")
                Nummer = CInt(befehl.ExecuteScalar())
            End Using
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub

    ''' <summary>
    ''' Writes the order of Vater's children as the tree shows it: each child gets Vater as its
    ''' Ebene and its place (1, 2, ...) as Reihenfolge. Placeholders of unloaded nodes are skipped.
    ''' </summary>
    Private Sub AnpassenNodeEbenen(ByVal Vater As TreeNode)
        Try
            For Each kind As TreeNode In Vater.Nodes
                If CInt(kind.Tag) > 0 Then
                    Using befehl As Data.Common.DbCommand = GbuBefehl("UPDATE GBUTAB SET Ebene = @p0, Reihenfolge = @p1 WHERE GBUTAB_Nr = @p2", EbeneVon(Vater), kind.Index + 1, CInt(kind.Tag))
                        befehl.ExecuteNonQuery()
                    End Using
                End If
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub

    ''' <summary>
    ''' Gives Knoten the text typed into its editor field and, with Speichern, stores it as the row's
    ''' Bez. A module keeps the head in front of the separator, as ApplyNodeLevelState shows only
    ''' the part after it. The root and an unchanged text are left alone.
    ''' </summary>
    Private Sub NodeAéndern(ByVal NeuerText As String, ByVal Speichern As Boolean, ByVal Knoten As TreeNode)
        Try
            If Knoten Is Nothing OrElse Knoten.Level = 0 Then Exit Sub
            If Knoten.Level = 1 Then
                NeuerText = Knoten.Text.Substring(0, Knoten.Text.IndexOf(StringTable.aya(14908)) + 2) & NeuerText
            End If
            If String.Equals(Knoten.Text, NeuerText) Then Exit Sub
            If Speichern Then
                Using befehl As Data.Common.DbCommand = GbuBefehl("UPDATE GBUTAB SET Bez = @p0 WHERE GBUTAB_Nr = @p1", NeuerText, CInt(Knoten.Tag))
                    befehl.ExecuteNonQuery()
                End Using
            End If
            Knoten.Text = NeuerText
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub

    ''' <summary>
    ''' Takes the row Nummer out of the module tree together with all rows below it: the step in the
    ''' database that goes with removing its node (EditSelectedNode).
    ''' </summary>
    Private Sub gefMassnahmeAnlegen(ByVal Nummer As Object)
        Try
            Dim kinder As New List(Of Integer)
            Using befehl As Data.Common.DbCommand = GbuBefehl("SELECT GBUTAB_Nr FROM GBUTAB WHERE Ebene = @p0", CInt(Nummer))
                Using leser As Data.Common.DbDataReader = befehl.ExecuteReader()
                    While leser.Read()
                        kinder.Add(CInt(leser(0)))
                    End While
                End Using
            End Using
            For Each kind As Integer In kinder
                gefMassnahmeAnlegen(kind)
            Next
            Using befehl As Data.Common.DbCommand = GbuBefehl("DELETE FROM GBUTAB WHERE GBUTAB_Nr = @p0", CInt(Nummer))
                befehl.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub

    ''' <summary>
    ''' Builds Vater's children anew from the database and selects Vater: a node gets the
    ''' placeholder back and loads its children as on expanding (LoadChildNodes); the root builds
    ''' the whole tree again (BuildTree).
    ''' </summary>
    Private Sub einpflanzen(ByVal Vater As TreeNode)
        If Vater.Level = 0 Then
            GefBaum.Nodes.Clear()
            BuildTree()
            Exit Sub
        End If
        Vater.Nodes.Clear()
        Dim DummyNode As New TreeNode
        DummyNode.Name = StringTable.aya(21707)
        DummyNode.Text = StringTable.aya(21707)
        DummyNode.Tag = -1
        Vater.Nodes.Add(DummyNode)
        LoadChildNodes(Vater)
        Vater.Expand()
        GefBaum.SelectedNode = Vater
    End Sub
#End Region

#Region "Neue Knoten"
    ''' <summary>
    ''' ModuleNameButton is shown for a module only (ApplyNodeLevelState) and renames it.
    ''' </summary>
    Private Sub OnModuleNameClick(ByVal sender As Object, ByVal e As EventArgs) Handles ModuleNameButton.Click
        RenameSelectedModul()
    End Sub

    ''' <summary>
    ''' ApplyNodeLevelState gives ButtonFour (level 1) and ButtonTwo (levels 2 to 4) the caption
    ''' that NewButton has one level deeper, so they add that level's entry below the selected node.
    ''' </summary>
    Private Sub OnNextLevelClick(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonTwo.Click, ButtonFour.Click
        If GefBaum.SelectedNode Is Nothing Then Exit Sub
        Select Case GefBaum.SelectedNode.Level
            Case 1
                If sender Is ButtonFour Then RVKennenneuAufnehmen()
            Case 2
                SKenneNeuaufnehmen()
            Case 3
                SKMaßnahmeNeuAufnehmen()
            Case 4
                SKMaßnahmeNeu2Aufnehmen()
        End Select
    End Sub

    Private Sub RVKennenneuAufnehmen()
        NeuenKnotenAufnehmen(2, ZeilenTyp.Gefährdungsfaktor)
    End Sub

    Private Sub SKenneNeuaufnehmen()
        NeuenKnotenAufnehmen(3, ZeilenTyp.Gefährdung)
    End Sub

    Private Sub SKMaßnahmeNeuAufnehmen()
        NeuenKnotenAufnehmen(4, ZeilenTyp.Frage)
    End Sub

    Private Sub SKMaßnahmeNeu2Aufnehmen()
        NeuenKnotenAufnehmen(5, ZeilenTyp.Maßnahme)
    End Sub

    ''' <summary>
    ''' Adds a new, still unnamed node of type Typ on level Ebene: as the last child of the selected
    ''' node when that is one level up, else right after the selected node (or its ancestor) on that
    ''' level. The new node is selected, so its name goes into the editor field (NodeAéndern).
    ''' </summary>
    Private Sub NeuenKnotenAufnehmen(ByVal Ebene As Integer, ByVal Typ As ZeilenTyp)
        Try
            Dim auswahl As TreeNode = GefBaum.SelectedNode
            If auswahl Is Nothing OrElse auswahl.Level < Ebene - 1 Then Exit Sub
            Dim vater As TreeNode
            Dim position As Integer
            If auswahl.Level = Ebene - 1 Then
                vater = auswahl
                vater.Expand()
                position = vater.Nodes.Count
            Else
                Do While auswahl.Level > Ebene
                    auswahl = auswahl.Parent
                Loop
                vater = auswahl.Parent
                position = auswahl.Index + 1
            End If
            Dim nummer As Integer
            Mrbuchfüllen(nummer, "", vater, position + 1, Typ)
            If nummer <= 0 Then Exit Sub
            Dim neueFort As New TreeNode
            neueFort.Tag = nummer
            neueFort.Text = ""
            neueFort.ImageKey = GefGlobales.GefZeilen(Typ).ZName
            neueFort.SelectedImageKey = GefGlobales.GefZeilen(Typ).ZName
            vater.Nodes.Insert(position, neueFort)
            AnpassenNodeEbenen(vater)
            GefBaum.SelectedNode = neueFort
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub
#End Region

#Region "Kopieren, Einfügen und Module übernehmen"
    ''' <summary>
    ''' Pastes the copied nodes (SelectedNodePath) with everything below them: beside the selected
    ''' node when both are on one level, below it when the copies are one level deeper (the rule by
    ''' which ApplyNodeLevelState enables pasting). The tree then shows the target anew.
    ''' </summary>
    Private Sub PasteNodes()
        Try
            If GefBaum.SelectedNode Is Nothing OrElse SelectedNodePath.Count = 0 Then Exit Sub
            Dim vater As TreeNode
            If SelectedNodePath(0).Level = GefBaum.SelectedNode.Level AndAlso GefBaum.SelectedNode.Level > 0 Then
                vater = GefBaum.SelectedNode.Parent
            ElseIf SelectedNodePath(0).Level = GefBaum.SelectedNode.Level + 1 Then
                vater = GefBaum.SelectedNode
            Else
                Exit Sub
            End If
            KnotenKopieren(SelectedNodePath.Select(Function(n) CInt(n.Tag)), MainConnection, vater)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub

    ''' <summary>
    ''' Copies a module of the standard database into the company database, with everything below
    ''' it.
    ''' </summary>
    Private Sub CopyStandardModule()
        Try
            ModulWaehlenUndKopieren(SecondConnection, True)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub

    ''' <summary>
    ''' Imports a module of another user database: on SQL Server one of the databases in LiAlleDBs,
    ''' else a database file chosen in FileDialog.
    ''' </summary>
    Private Sub ImportUserModule()
        Dim quelle As DatenbankVerbindung = Nothing
        Try
            If gSQL Then
                Dim dbWahl As New frmSQLAuswahl
                dbWahl.cboDBAuswahl.Items.AddRange(LiAlleDBs.Keys.ToArray())
                If dbWahl.ShowDialog() <> DialogResult.OK Then Exit Sub
                quelle = New DatenbankVerbindung("SQLCLIENT")
                If Not quelle.Verbinden(dbWahl.SQLGewaehlt, "", True, True, False) Then Exit Sub
            Else
                If FileDialog.ShowDialog() <> DialogResult.OK Then Exit Sub
                quelle = New DatenbankVerbindung("OLEDB")
                If Not quelle.Verbinden(FileDialog.FileName, "", True, True, False) Then Exit Sub
            End If
            ModulWaehlenUndKopieren(quelle, False)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        Finally
            If quelle IsNot Nothing Then quelle.Trennen()
        End Try
    End Sub

    ''' <summary>
    ''' Lists the modules of Quelle in the module selection (as standard or as user modules) and
    ''' copies the chosen one below the root.
    ''' </summary>
    Private Sub ModulWaehlenUndKopieren(ByVal Quelle As DatenbankVerbindung, ByVal Standard As Boolean)
        Dim modulZeilen As New DataTable
        Using befehl As Data.Common.DbCommand = GbuBefehl("SELECT GBUTAB_Nr, Bez FROM GBUTAB WHERE Zeilentyp = @p0 ORDER BY Reihenfolge", CInt(ZeilenTyp.Kategorie))
            befehl.Connection = Quelle.Verbindung
            Using leser As Data.Common.DbDataReader = befehl.ExecuteReader()
                modulZeilen.Load(leser)
            End Using
        End Using
        Dim wahl As New ModulAuswahlFenster(MainConnection, Quelle)
        Dim liste As ListBox = If(Standard, wahl.lbStandardModule, wahl.lbAnwenderModule)
        For Each r As DataRow In modulZeilen.Rows
            liste.Items.Add(New GefGlobales.ValueDescriptionPair(r("GBUTAB_Nr"), r("Bez").ToString))
        Next
        If wahl.ShowDialog() <> DialogResult.OK OrElse liste.SelectedItem Is Nothing Then Exit Sub
        KnotenKopieren({CInt(CType(liste.SelectedItem, GefGlobales.ValueDescriptionPair).Value)}, Quelle, GefBaum.Nodes(0))
    End Sub

    ''' <summary>
    ''' Copies the rows with the given numbers from Quelle into the company database below Vater
    ''' (GefGlobales.KopiereKnotenFuerModul), then shows Vater's children anew.
    ''' </summary>
    Private Sub KnotenKopieren(ByVal Nummern As IEnumerable(Of Integer), ByVal Quelle As DatenbankVerbindung, ByVal Vater As TreeNode)
        Dim massAltNeu As New Dictionary(Of Integer, Integer)
        Dim gefAltNeu As New Dictionary(Of Integer, Integer)
        Dim umbenannt As New List(Of String)
        For Each kopie As Integer In Nummern.ToList()
            Dim zeile As New DataTable
            Using befehl As Data.Common.DbCommand = GbuBefehl("SELECT * FROM GBUTAB WHERE GBUTAB_Nr = @p0", kopie)
                befehl.Connection = Quelle.Verbindung
                Using leser As Data.Common.DbDataReader = befehl.ExecuteReader()
                    zeile.Load(leser)
                End Using
            End Using
            If zeile.Rows.Count > 0 Then
                Dim nummer As Integer
                GefGlobales.KopiereKnotenFuerModul(zeile.Rows(0), Quelle, MainConnection, nummer, CInt(Vater.Tag), massAltNeu, gefAltNeu, umbenannt)
            End If
        Next
        einpflanzen(Vater)
    End Sub
#End Region

End Class
