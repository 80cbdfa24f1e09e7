' Assigns activities to the tree nodes held in _selectedNodes and removes them again, using two
' parallel combo/list pairs. RgwCombo and RgwList are ordered by description text, and
' YellowFolderCombo and YellowFolderList by ParseSortKey of the description. An assign inserts one
' gef_ausfuehrende_taetigkeiten row per selected node and moves the item from the combo into the
' list at its ordered position. An unassign, after a Yes/No confirmation, deletes those rows and
' moves the item back into the combo. The file also saves the description of level-5 nodes, copies
' a hazard's data and measures to another id, and runs the level-dependent create action in
' EditSelectedNode, which then rebuilds part of GefBaum and resets _selectedNodes. Every database
' call runs through lorreVel.DBDaten, and exceptions are passed to clsJvErr.jvErr instead of being
' rethrown.
Imports lorreVel

Partial Public Class GefBUAnwenderEditor
    Inherits System.Windows.Forms.Form

#Region "Suchladder"
#End Region

#Region "Gefährdungen/Maßnahmen zuweisen"
    ''' <summary>
    ''' Uses vdp.Value as tkid and each selected node's Tag as trb_gid. With an empty _selectedNodes
    ''' no rows are written, but the item still moves from RgwCombo into RgwList.
    ''' </summary>
    Private Sub AssignSelected()
        Try
            Dim vdp As GefGlobales.ValueDescriptionPair
            vdp = RgwCombo.SelectedItem
            If vdp Is Nothing Then Exit Sub        'Ganz am Anfang gleich wieder raus, wenn nichts ausgewählt ist

            'Zunächst in der DB die Werte übertragen, so dass es klappt, z.B. Gefährdung X gehört nun zu Tätigkeit 5 (Beispiel)
            Dim vdpAkt As Integer
            ' One DBDaten instance on MainConnection serves every insert in the loop.
            Dim dtService As New lorreVel.DBDaten(MainConnection)
            For Each tv In _selectedNodes
                vdpAkt = tv.Tag

                'Ich muss die Datensätze in ausführende Tätigkeiten eintragen
                dtService.pfcSqlCmd("insert into gef_ausfuehrende_taetigkeiten (tkid,trb_gid) values(" & vdp.Value.ToString() & "," & vdpAkt & ")", False)
            Next
            ' After the loop, pos is the index just past the last leading entry whose Description
            ' is not greater than vdp.Description, so RgwList stays ordered and equal texts go
            ' after existing ones. Example: "A","C","D" with "B" gives pos 1.
            Dim pos As Integer = 0
            For i As Integer = 0 To RgwList.Items.Count - 1
                If CType(RgwList.Items(i), GefGlobales.ValueDescriptionPair).Description > vdp.Description Then     'Wenn der Eintrag im Ziel größer ist, dann hört die Suche auf
                    Exit For
                End If
                pos = i + 1
            Next
            RgwList.Items.Insert(pos, vdp)
            RgwList.Update()

            ' Removing the item from the combo means the same activity cannot be picked and
            ' inserted again for this selection.
            RgwCombo.Items.Remove(RgwCombo.SelectedItem)      'Auswahl aus der Liste löschen
            RgwCombo.SelectedItem = Nothing
            Exit Sub
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "GefBUEditor")
        End Try
    End Sub

    ''' <summary>
    ''' Handles only RgwList.SelectedItem. The database rows are deleted only after the user answers
    ''' Yes, and any other answer just clears the list selection.
    ''' </summary>
    Private Sub UnassignSelected()
        Try
            If RgwList.SelectedItem Is Nothing Then
                MsgBox("Bitte wählen Sie mind. eine Tätigkeit aus.", MsgBoxStyle.Information, "Information")
                Exit Sub
            End If
            Dim vdp As GefGlobales.ValueDescriptionPair
            vdp = RgwList.SelectedItem

            Dim dtService As New lorreVel.DBDaten(MainConnection)
            ' This check comes after the selection message, so with no tree nodes selected the
            ' method returns silently and changes nothing.
            If _selectedNodes.Count = 0 Then Exit Sub
            Dim antw As MsgBoxResult = MsgBox("Sollen die verknüpften Gefährdungen und Maßnahmen ebenfalls ""abgehängt"" werden?", MsgBoxStyle.YesNo, "Result")
            If antw <> MsgBoxResult.Yes Then
                RgwList.ClearSelected()
                Exit Sub
            End If
            For Each tv As TreeNode In _selectedNodes
                'Verkn. löschen
                dtService.pfcSqlCmd("delete from gef_ausfuehrende_taetigkeiten where tkid =" & vdp.Value.ToString() & " and trb_gid=" & tv.Tag.ToString(), False)
            Next

            RgwList.Items.Remove(vdp)       'Es kann nur immer eine markierte Tätigkeit ausgehängt werden
            RgwList.SelectedItem = Nothing
            RgwList.SelectedIndex = -1

            ' Uses the same ordering rule as AssignSelected, so the item goes back into RgwCombo
            ' after every entry whose Description is not greater.
            Dim pos As Integer = 0
            For i = 0 To RgwCombo.Items.Count - 1
                If CType(RgwCombo.Items(i), GefGlobales.ValueDescriptionPair).Description > vdp.Description Then     'Wenn der Eintrag im Ziel größer ist, dann hört die Suche auf
                    Exit For
                Else
                    pos = i + 1
                End If
            Next
            RgwCombo.Items.Insert(pos, vdp)
            Exit Sub
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "GefBUEditor")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the rule set for the first selected RgwList item. Its Value is parsed from its string
    ''' form, so a non-numeric value ends in the Catch block and nothing opens.
    ''' </summary>
    Private Sub OpenRuleSet()
        Try
            If RgwList.SelectedItems.Count = 0 Then Exit Sub
            Dim BeurteilungsID As Integer
            BeurteilungsID = Integer.Parse(CType(RgwList.SelectedItems(0), GefGlobales.ValueDescriptionPair).Value.ToString())
            clsIpv.RegelwerkAufruf(SecondConnection, BeurteilungsID)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "GefBUEditor")
        End Try
    End Sub


    ''' <summary>
    ''' Bound to KeyUp. Enter assigns whatever YellowFolderCombo currently has selected, and other
    ''' keys do nothing.
    ''' </summary>
    Private Sub OnFilterKeyDown(sender As Object, e As KeyEventArgs) Handles YellowFolderCombo.KeyUp
        If e.KeyCode = Keys.Enter Then
            AssignFromDropDown()
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' Typing closes an open drop-down, so CloseDropDownAndApply2 assigns only when a selection is
    ''' committed from a list that is still open.
    ''' </summary>
    Private Sub CloseFilterDropDown(sender As Object, e As EventArgs) Handles YellowFolderCombo.TextUpdate
        If YellowFolderCombo.DroppedDown Then
            YellowFolderCombo.DroppedDown = False
        End If
    End Sub

    ''' <summary>
    ''' DroppedDown is read before it is set to False, because closing changes it. A commit while
    ''' the list is closed assigns nothing here and relies on Enter in OnFilterKeyDown.
    ''' </summary>
    Private Sub CloseDropDownAndApply2(sender As Object, e As EventArgs) Handles YellowFolderCombo.SelectionChangeCommitted
        Dim bo As Boolean
        bo = YellowFolderCombo.DroppedDown
        If bo Then
            YellowFolderCombo.DroppedDown = False
            AssignFromDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Removes only the first selected entry of YellowFolderList, whatever the button name
    ''' suggests.
    ''' </summary>
    Private Sub ApplySecondarySelection(sender As Object, e As EventArgs) Handles MassDeleteButton.Click
        UnassignFromSecondList()
    End Sub

    ''' <summary>
    ''' A left button opens the rule set for the current selection and then clears it. Any other
    ''' button selects the item under the cursor, so a following action works on that item.
    ''' </summary>
    Private Sub OnListMouseDown2(sender As Object, e As MouseEventArgs) Handles YellowFolderList.MouseDown
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                OpenRuleSetFromSecondList()
                YellowFolderList.ClearSelected()
            Case Else
                Dim mylistbox As ListBox = sender
                Dim mypoint As Drawing.Point
                ' Cursor.Position is in screen coordinates and is converted for IndexFromPoint,
                ' which returns a negative value when no item is under the point. That is why only
                ' indexes of 0 or more are selected.
                mypoint = mylistbox.PointToClient(Cursor.Position)
                Dim myitemnumber As Integer = mylistbox.IndexFromPoint(mypoint)
                If myitemnumber >= 0 Then
                    mylistbox.SelectedIndex = myitemnumber
                End If
                mylistbox = Nothing
        End Select
    End Sub

    ''' <summary>
    ''' Does the same as AssignSelected for the YellowFolder pair, but with CInt(vdp.Value) as tkid
    ''' and ordering by the numeric key that ParseSortKey reads from the description.
    ''' </summary>
    Private Sub AssignFromDropDown()
        Try
            Dim vdp As GefGlobales.ValueDescriptionPair
            vdp = YellowFolderCombo.SelectedItem
            If vdp Is Nothing Then Exit Sub        'Ganz am Anfang gleich wieder raus, wenn nichts ausgewählt ist
            Dim id = CInt(vdp.Value)                'Wert aus der gewählten cmb/sucheLadder

            ' SO is the key of the new item. YellowFolderList is kept ordered by this key, with
            ' ties placed after existing entries. Example: keys 1,4,9 with SO 4 give SI0 2.
            Dim SO As Integer = ParseSortKey(vdp.Description)        'Index der Tätigkeit aus der Cmb

            'Zunächst in der DB die Werte übertragen, so dass es klappt, z.B. Gefährdung X gehört nun zu Tätigkeit 5 (Beispiel)
            Dim dtService As New lorreVel.DBDaten(MainConnection)
            For Each tv In _selectedNodes
                'Ich muss die Datensätze in ausführende Tätigkeiten eintragen
                dtService.pfcSqlCmd("insert into gef_ausfuehrende_taetigkeiten (tkid,trb_gid) values(" & id & "," & tv.Tag.ToString() & ")", False)
            Next

            'Einfügen an die richtige Stelle in der Liste
            Dim SI0 As Integer = 0          'Temporärer Index zum Einfügen
            ' The key is parsed again from each list entry's description on every pass.
            For i As Integer = 0 To YellowFolderList.Items.Count - 1
                If ParseSortKey(CType(YellowFolderList.Items(i), GefGlobales.ValueDescriptionPair).Description) > SO Then    'Das muss immer sortiert bleiben
                    Exit For
                End If
                SI0 = i + 1
            Next
            YellowFolderList.Items.Insert(SI0, vdp)
            YellowFolderCombo.Items.Remove(YellowFolderCombo.SelectedItem)      'Auswahl aus der Liste löschen
            ' The drop-down is closed before the selection is cleared, so no open list stays
            ' behind the emptied selection.
            YellowFolderCombo.DroppedDown = False
            YellowFolderCombo.SelectedItem = Nothing
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "GefBUEditor")
        End Try
    End Sub


    ''' <summary>
    ''' Counterpart of AssignFromDropDown. It handles only the first selected entry and puts it back
    ''' into YellowFolderCombo at its key position.
    ''' </summary>
    Private Sub UnassignFromSecondList()
        Try
            If YellowFolderList.SelectedItems.Count = 0 Then
                MsgBox("Bitte wählen Sie mind. eine Tätigkeit aus.", MsgBoxStyle.Information, "Information")
                Exit Sub
            End If
            Dim vdp As GefGlobales.ValueDescriptionPair = CType(YellowFolderList.SelectedItems(0), GefGlobales.ValueDescriptionPair)
            Dim brz As String = vdp.Description
            ' The key and id are computed before the confirmation, so a description or value that
            ' cannot be parsed ends in the Catch block before any question is shown.
            Dim ind As Integer = ParseSortKey(brz)
            Dim id As Integer = Integer.Parse(vdp.Value.ToString())        'ID ermitteln

            Dim dtService As New lorreVel.DBDaten(MainConnection)
            ' Without selected tree nodes the method returns without a message and without
            ' changing either control.
            If _selectedNodes.Count = 0 Then Exit Sub
            If MsgBox("Sollen die verknüpften Gefährdungen und Maßnahmen ebenfalls ""abgehängt"" werden?", MsgBoxStyle.YesNo, "Result") <> MsgBoxResult.Yes Then
                YellowFolderList.ClearSelected()
                Exit Sub
            End If

            For Each tv In _selectedNodes
                dtService.pfcSqlCmd("delete from gef_ausfuehrende_taetigkeiten where tkid =" & id & " and trb_gid=" & tv.Tag.ToString(), False)
            Next

            ' The entry is removed through the same SelectedItems(0) that vdp was taken from, so
            ' vdp is what gets reinserted below.
            YellowFolderList.Items.Remove(YellowFolderList.SelectedItems(0))   'Es kann nur immer eine markierte Tätigkeit ausgehängt werden
            YellowFolderList.SelectedItem = Nothing
            YellowFolderList.SelectedIndex = -1

            Dim pos As Integer = 0          'zum einfügen
            ' Same key ordering as in AssignFromDropDown. Example: combo keys 2,5,8 with ind 5
            ' give pos 2, so the entry lands after the existing 5.
            For i = 0 To YellowFolderCombo.Items.Count - 1
                Dim d As GefGlobales.ValueDescriptionPair = CType(YellowFolderCombo.Items(i), GefGlobales.ValueDescriptionPair)
                If ParseSortKey(d.Description) > ind Then     'Wenn der Eintrag im Ziel größer ist, dann hört die Suche auf
                    Exit For
                Else
                    pos = i + 1
                End If
            Next
            YellowFolderCombo.Items.Insert(pos, vdp)            'Muss wieder zurück in die Auswahlliste

            Exit Sub
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "GefBUEditor")
        End Try

    End Sub

    ''' <summary>
    ''' Like OpenRuleSet, but the Value is converted implicitly to Integer by the assignment instead
    ''' of through Integer.Parse.
    ''' </summary>
    Private Sub OpenRuleSetFromSecondList()
        Try
            If YellowFolderList.SelectedItems.Count = 0 Then Exit Sub
            Dim BeurteilungsID As Integer
            BeurteilungsID = CType(YellowFolderList.SelectedItems(0), GefGlobales.ValueDescriptionPair).Value
            clsIpv.RegelwerkAufruf(SecondConnection, BeurteilungsID)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "GefBUEditor")
        End Try

    End Sub

    ''' <summary>
    ''' Runs when InfoTextBox loses focus, and only when the selected tree node is at level 5. A
    ''' missing selected node raises an exception that is logged.
    ''' </summary>
    Private Sub SaveNodeNote(e As Object, f As EventArgs) Handles InfoTextBox.Leave
        Try
            If GefBaum.SelectedNode.Level <> 5 Then Exit Sub

            'Tätigkeiten hinzufügen
            Dim dtBaum As New lorreVel.DBDaten(MainConnection)
            ' For each selected node the gef_taetigkeit row is loaded by the node's Tag. If none
            ' exists, a new row gets trb_gid and both flags from the two checkboxes before the
            ' text is written.
            For Each t As TreeNode In _selectedNodes
                dtBaum.HoleDaten("Select * from gef_taetigkeit where id=" & t.Tag.ToString(), True, False)
                If dtBaum.AnzahlZeilen = 0 Then
                    Dim dRow As DataRow = dtBaum.Tabelle.NewRow                   'Erzeuge neue Datenzeile
                    dRow!trb_gid = t.Tag
                    If InstructionCheck.Checked Then
                        dRow!sachschaden = True
                    Else
                        dRow!sachschaden = False
                    End If
                    If OperatorCheck.Checked Then
                        dRow!gefaehrdung = True
                    Else
                        dRow!gefaehrdung = False
                    End If

                    dtBaum.Tabelle.Rows.Add(dRow)                              'Zeile zur Tabelle hinzufügen
                End If
                ' Rows(0) is either the loaded row or the row just added to the empty table, so
                ' every node gets the current InfoTextBox text saved.
                dtBaum.Tabelle.Rows(0)("beschreibung") = InfoTextBox.Text
                dtBaum.Speichern("", Nothing)

            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "GefBUEditor")
        End Try

    End Sub

    ''' <summary>
    ''' Copies data from source id primID to target id secID. With gef True it reads gef_gefaehrdung
    ''' and gef_maßnahmen on dbV, and otherwise it reads through FlagData and SectionData. It then
    ''' adds one CategoryData row for secID and runs one command per measure that is not fixed and
    ''' resolves to a positive value.
    ''' </summary>
    Private Sub SaveMeasureAssignments(primID As Integer, secID As Integer, gef As Boolean, dbV As lorreVel.DatenbankVerbindung)
        Try
            Dim istGef As Boolean = gef
            Dim DBGef As lorreVel.DBDaten
            Dim sqlGef As String
            If istGef Then
                DBGef = New lorreVel.DBDaten(dbV)
                sqlGef = "SELECT id,gef_text,ma_text,beschreibung,sachschaden,erstellen from gef_gefaehrdung where taetigkeit =" & primID
            Else
                DBGef = FlagData
                sqlGef = StringTable.aya(32361) & primID
            End If
            ' The HoleDaten flags here match those of the other row-loading calls in this file.
            DBGef.HoleDaten(sqlGef, True, False)
            CategoryData.HoleDaten(StringTable.aya(32440), True, False)

            Dim dRow As DataRow = CategoryData.Tabelle.NewRow
            dRow!gid = secID
            ' When the source has no rows, the new row carries only gid. beschreibung is copied
            ' only in the gef case and is otherwise set to an empty string.
            If DBGef.AnzahlZeilen > 0 Then
                If gef Then
                    dRow!beschreibung = DBGef.Tabelle.Rows(0)("beschreibung")
                Else
                    dRow!beschreibung = ""
                End If

                dRow!sachschaden = DBGef.Tabelle.Rows(0)("sachschaden")
                dRow!erstellen = DBGef.Tabelle.Rows(0)("erstellen")
            End If
            CategoryData.Tabelle.Rows.Add(dRow)

            CategoryData.Speichern("", Nothing)

            'Jetzt die Maßnahmen bearbeiten:
            Dim tabMa As DataTable
            If gef Then
                Dim dtMa As New lorreVel.DBDaten(dbV)
                ' Measures are read with the other flag combination, and in the non-gef case ma is
                ' aliased to ma_text so the loop below reads one column name for both sources.
                dtMa.HoleDaten("select id,ma_text from gef_maßnahmen where gef_id = " & primID, False, False)
                tabMa = dtMa.Tabelle
            Else
                SectionData.HoleDaten("select id,ma as ma_text from gef_ao_links where ti = " & primID, False, False)
                tabMa = SectionData.Tabelle
            End If


            For Each z As DataRow In tabMa.Rows

                Dim dueYN As String = ""
                Dim verweist As Boolean = False
                Dim istFix As Boolean = False
                ' GefBUHoleTextGelbBest fills dueYN, verweist and istFix through its ByRef
                ' arguments. Only istFix and verweist are used afterwards.
                GefGlobales.GefBUHoleTextGelbBest(GefGlobales.DATBAUNEU, Integer.Parse(z("ma_text").ToString()), dueYN, verweist, istFix, False, False)
                If istFix = False Then 'nur überschreiben, wenn nicht fixiert....
                    Dim dt As Integer
                    ' A result of 0 from ResolveEffectiveValue, which also covers lookup failures,
                    ' skips the measure.
                    dt = ResolveEffectiveValue(Integer.Parse(z("ma_text").ToString()), verweist)
                    If dt > 0 Then
                        Dim ma_id As Integer = Integer.Parse(z("id").ToString())

                        ' The command is the stored text followed by the measure row's id, secID
                        ' and a closing parenthesis. It uses z("id"), not the resolved dt.
                        Dim v As String = StringTable.aya(31049) & z("id").ToString() & "," & secID & ")"
                        CategoryData.pfcSqlCmd(v, False)
                    End If
                End If
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "GefBUEditor")
        End Try
    End Sub

    ''' <summary>
    ''' Returns MaID unchanged when verweist is True. Otherwise it returns the gef_maßnahmen id when
    ''' that row exists with soll_verweisen_auf False. If no such row exists, it returns the ti of
    ''' the gef_ao_links row with ma = MaID, provided gef_maßnahmen has that ti with the flag False.
    ''' All other cases give 0.
    ''' </summary>
    Private Function ResolveEffectiveValue(ByVal MaID As Integer, ByVal verweist As Boolean) As Integer
        Dim brGEFMassImm As Boolean = verweist
        If brGEFMassImm Then
            Return MaID
        End If
        Try
            Dim dt1 As New lorreVel.DBDaten(SecondConnection)
            Dim dt2 As New lorreVel.DBDaten(SecondConnection)

            dt2.HoleDaten("select * from gef_maßnahmen where id = " & MaID, True, False)
            If dt2.Tabelle.Rows.Count > 0 Then
                ' A null soll_verweisen_auf makes CBool throw. The exception is logged and the
                ' function returns 0.
                If Not (CBool(dt2.Tabelle.Rows(0)("soll_verweisen_auf"))) Then
                    Return CInt(dt2.Tabelle.Rows(0)!id)
                End If
            Else
                ' Example: MaID 7 is missing in gef_maßnahmen, gef_ao_links ma=7 has ti 12, and
                ' measure 12 has the flag False, so the result is 12.
                dt1.HoleDaten("select * from gef_ao_links where ma=" & MaID, True, False)
                If dt1.Tabelle.Rows.Count > 0 Then
                    Dim aoID As Integer = CInt(dt1.Tabelle.Rows(0)!ti)
                    dt2.HoleDaten("select * from gef_maßnahmen where id = " & aoID, True, False)
                    If dt2.Tabelle.Rows.Count > 0 AndAlso Not (CBool(dt2.Tabelle.Rows(0)("soll_verweisen_auf"))) Then
                        Return CInt(dt1.Tabelle.Rows(0)!ti)
                    End If
                End If
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "GefBUEditor")
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' First chooses the dialog from the selected node's level and what the database holds, then
    ''' runs the level's create commands and gefMassnahmeAnlegen. Finally it removes the handled
    ''' nodes from GefBaum and moves the selection. Nothing happens without a selected node.
    ''' </summary>
    Private Sub EditSelectedNode()
        Dim i As Integer
        Dim t As TreeNode
        Dim added As TreeNode = Nothing
        If GefBaum.SelectedNode Is Nothing Then Exit Sub
        Try
            Dim pid As Integer = -1
            Dim dtService As New lorreVel.DBDaten(MainConnection)

            Dim hatCheckBox As Boolean = False

            Dim liPass As New frmGefEdiLoeFrage

            'Jetzt erst mal ein bischen prüfen ob sich das Formular lohnt....
            Select Case GefBaum.SelectedNode.Level


                ' The node's Tag leads to a parent id in nu_uebergeordnete_id, which is converted
                ' implicitly from its string. Only when that id is positive and its own record
                ' exists is the checkbox dialog shown.
                Case 1          'Gefährdung, MaßNummer  ausgesucht! Dort auch den verweis auf Nummer prüfen
                    'Prüfen ob überhaupt Kapitel-Berechtigungen vorhanden, sonst Anzeige sinnlos
                    dtService.HoleDaten(StringTable.aya(30720) & GefBaum.SelectedNode.Tag.ToString(), True, False)
                    If dtService.AnzahlZeilen > 0 Then
                        pid = dtService.Tabelle.Rows(0)("nu_uebergeordnete_id").ToString()
                    End If
                    If pid > 0 Then
                        Dim dth As New lorreVel.DBDaten(MainConnection)
                        dth.HoleDaten(StringTable.aya(30792) & pid.ToString(), True, False)   'Kapitel selber holen um nachzuprüfen, ob disabled!)
                        If dth.AnzahlZeilen > 0 Then
                            liPass.Text = "Gefährdung zum Nummernkreis und zur Unternummer anlegen?"
                            liPass.lblAktion.Text = "Nummernkreis anlegen"
                            liPass.chkZusatz.Text = "Neue Unternummer anlegen"
                            hatCheckBox = True
                        End If
                    End If

                ' Level 2 uses the parent's Tag for the parent id and checks every child's Tag.
                ' The node is expanded for the loop and collapsed again only if it was collapsed
                ' before.
                Case 2      'Unternummer reinklicken 
                    dtService.HoleDaten(StringTable.aya(30720) & GefBaum.SelectedNode.Parent.Tag.ToString(), True, False)
                    If dtService.AnzahlZeilen > 0 Then
                        pid = dtService.Tabelle.Rows(0)("nu_uebergeordnete_id").ToString()
                    End If
                    If pid > 0 Then
                        Dim dth As New lorreVel.DBDaten(MainConnection)

                        Dim teb As Boolean
                        If GefBaum.SelectedNode.IsExpanded Then
                            teb = True
                        Else
                            GefBaum.SelectedNode.Expand()
                            teb = False
                        End If

                        For Each ts As TreeNode In GefBaum.SelectedNode.Nodes
                            dth.HoleDaten(StringTable.aya(30792) & pid.ToString() & StringTable.aya(31552) & ts.Tag.ToString(), True, False)

                            If dth.AnzahlZeilen > 0 Then
                                liPass.Text = "Gefährdung zur Unternummer anlegen?"
                                liPass.lblAktion.Text = "Neue Maßnahme anlegen"
                                liPass.chkZusatz.Text = "Neue Gefährdung anlegen"
                                hatCheckBox = True
                                Exit For
                            End If
                        Next
                        If teb = False Then
                            GefBaum.SelectedNode.Collapse()
                        End If
                    End If

                ' Level 3 takes the parent id from the grandparent and checks this node's own Tag.
                Case 3      'Maßnahmennummer reinklicken, die ist für beide SCs vorhanden
                    dtService.HoleDaten(StringTable.aya(30720) & GefBaum.SelectedNode.Parent.Parent.Tag.ToString(), True, False)
                    If dtService.AnzahlZeilen > 0 Then
                        pid = dtService.Tabelle.Rows(0)("nu_uebergeordnete_id").ToString()
                    End If
                    If pid > 0 Then
                        Dim dth As New lorreVel.DBDaten(MainConnection)
                        dth.HoleDaten(StringTable.aya(30792) & pid.ToString() & StringTable.aya(31552) & GefBaum.SelectedNode.Tag.ToString(), True, False)

                        If dth.AnzahlZeilen > 0 Then
                            liPass.Text = "Gefährdung zur Unternummer anlegen?"
                            liPass.lblAktion.Text = "Neue Maßnahme anlegen"
                            liPass.chkZusatz.Text = "Neue Gefährdung anlegen"
                            hatCheckBox = True
                        End If
                    End If

                Case 4
                    Dim dth As New lorreVel.DBDaten(MainConnection)
                    dth.HoleDaten("select * from gef_gruppe where id=" & GefBaum.SelectedNode.Tag.ToString(), True, False)

                    If dth.AnzahlZeilen > 0 Then
                        liPass.Text = "Neue Gefährdung anlegen?"
                        liPass.lblAktion.Text = "Neue Maßnahme anlegen"
                        liPass.chkZusatz.Text = "Neue Gefährdung anlegen"
                        hatCheckBox = True
                    End If

                ' At level 5 the label and checkbox texts depend on whether fewer than two nodes
                ' are selected.
                Case 5
                    Dim dth As New lorreVel.DBDaten(MainConnection)
                    dth.HoleDaten("select * from gef_ti_zu_gr where id=" & GefBaum.SelectedNode.Tag.ToString(), True, False)

                    If dth.AnzahlZeilen > 0 Then
                        hatCheckBox = True
                        If _selectedNodes.Count < 2 Then
                            liPass.lblAktion.Text = "Maßnahme(n) zur Gefährdung anlegen?"
                            liPass.chkZusatz.Text = "Maßnahme zur ausgewählten Gefährdung anlegen"
                        Else
                            liPass.lblAktion.Text = "Maßnahme(n) zu Gefährdungen anlegen?"
                            liPass.chkZusatz.Text = StringTable.aya(29912)
                        End If
                    End If

            End Select
            'Abfragemaske anzeigen und schauen, was ich zurückbekomme
            Dim bool As Boolean = False

            ' chkNichtMehrFragen is hidden here, so a checkbox dialog can never switch off the later
            ' confirmation.
            If hatCheckBox Then
                ' Only a Yes result lets the create step run.
                liPass.chkNichtMehrFragen.Visible = False
                If liPass.ShowDialog() = DialogResult.Yes Then
                    bool = True
                Else
                    bool = False
                End If
            Else            'Also nur wenn details abgefragt werden wollen
                ' This dialog appears only when the level gave no checkbox dialog. Once chkNichtMehrFragen is
                ' ticked the flag is cleared and later calls create without asking, through the
                ' Else branch below.
                If gEditorMasloeAbfrage = True Then
                    ' The extra checkbox is hidden, and only the title and action label are set
                    ' for the level.
                    liPass.chkNichtMehrFragen.Visible = True
                    liPass.chkZusatz.Visible = False
                    Select Case GefBaum.SelectedNode.Level
                        Case 1
                            liPass.Text = "Gefährdung zum Nummernkreis und zur Unternummer anlegen?"
                            liPass.lblAktion.Text = "Nummernkreis anlegen"
                        Case 2
                            liPass.Text = "Gefährdung zur Unternummer anlegen?"
                            liPass.lblAktion.Text = "Neue Gefährdung anlegen"
                        Case 3
                            liPass.Text = "Gefährdung zur Unternummer anlegen?"
                            liPass.lblAktion.Text = "Neue Maßnahme anlegen "
                        Case 4
                            liPass.Text = "Neue Gefährdung anlegen?"
                            liPass.lblAktion.Text = "Neue Gefährdung anlegen "
                        Case 5
                            liPass.Text = "Maßnahme anlegen?"
                            If _selectedNodes.Count < 2 Then
                                liPass.lblAktion.Text = "Maßnahme(n) zur Gefährdung anlegen?"
                            Else
                                liPass.lblAktion.Text = "Maßnahme(n) zu Gefährdungen anlegen?"
                            End If
                    End Select
                    If liPass.ShowDialog() = DialogResult.Yes Then
                        bool = True
                    Else
                        bool = False
                    End If

                    If liPass.chkNichtMehrFragen.Checked Then
                        gEditorMasloeAbfrage = False
                    End If
                Else
                    ' With the question switched off, the action runs without any dialog.
                    bool = True
                End If
            End If
            If bool Then
                ' The stored commands run before gefMassnahmeAnlegen. Level 1 uses the selected
                ' node's Tag, level 5 runs once per selected node, and level 3 uses the selected
                ' node's Tag.
                If GefBaum.SelectedNode.Level = 1 Then
                    Dim dtAkt As New lorreVel.DBDaten(MainConnection)
                    dtAkt.pfcSqlCmd(StringTable.aya(30263) & GefBaum.SelectedNode.Tag.ToString() & StringTable.aya(30286), False)
                End If

                If GefBaum.SelectedNode.Level = 5 Then
                    Dim nv As New lorreVel.DBDaten(MainConnection)
                    For Each tn As TreeNode In _selectedNodes
                        nv.pfcSqlCmd(StringTable.aya(30334) & tn.Tag.ToString() & StringTable.aya(30286), False)
                    Next
                End If

                If GefBaum.SelectedNode.Level = 3 Then                 'Neue Maßnahme anlegen  -> Anlegen in nummern
                    Dim dtNeu As New lorreVel.DBDaten(MainConnection)
                    dtNeu.pfcSqlCmd(StringTable.aya(30359) & GefBaum.SelectedNode.Tag.ToString() & StringTable.aya(30370), False)
                End If

                If GefBaum.SelectedNode.Level = 5 Then
                    For Each tn As TreeNode In _selectedNodes
                        gefMassnahmeAnlegen(tn.Tag)
                    Next
                Else                                                    'Beim Gefährdung anlegen nur 1 zeile auf einmal
                    gefMassnahmeAnlegen(GefBaum.SelectedNode.Tag)
                End If

                Dim rename As Integer = 0
                ' BeginUpdate suppresses redrawing until EndUpdate below, while nodes are removed
                ' and reinserted.
                GefBaum.BeginUpdate()


                If GefBaum.SelectedNode.Level = 5 Then
                    ' The loop runs backwards. Each index is read before its node is removed, so
                    ' when it ends, added is the parent of _selectedNodes(0) and rename is that
                    ' node's former index.
                    For i = _selectedNodes.Count - 1 To 0 Step -1        'Ganz links, können ggf. mehrere Zeilen gelöscht werden
                        t = _selectedNodes(i)                                        'Einfach die selektierten Zeilen löschen! Und einfügen 
                        added = _selectedNodes(i).Parent
                        rename = t.Index
                        added.Nodes.Remove(t)
                    Next
                    If added IsNot Nothing Then
                        If added.Nodes.Count > 0 Then
                            ' Example: the parent has 5 children and indexes 3 and 4 are removed,
                            ' so rename is 3. Three children remain, rename is clamped to 2, and
                            ' the last child becomes selected.
                            While rename > added.Nodes.Count - 1
                                rename -= 1
                            End While
                            If rename >= 0 Then
                                GefBaum.SelectedNode = added.Nodes(rename)
                            Else
                                GefBaum.SelectedNode = added
                            End If
                        End If
                    End If
                Else            'Kein Multibaum auf allen untergeordneten Ebenen
                    ' At other levels the single selected node is removed and einpflanzen is
                    ' called on its parent. A node without a parent makes Remove throw, and the
                    ' exception is logged.
                    t = GefBaum.SelectedNode
                    added = GefBaum.SelectedNode.Parent
                    added.Nodes.Remove(t)
                    einpflanzen(added)
                End If
                ' _selectedNodes is reset to the one current SelectedNode so that later actions
                ' work on it alone.
                _selectedNodes.Clear()
                _selectedNodes.Add(GefBaum.SelectedNode)

                GefBaum.EndUpdate()
                GefBaum.Refresh()
                GefBaum.Focus()

                If GefBaum.SelectedNode.Level = 0 Then DeleteButton.Enabled = False
            End If
            Exit Sub
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "GefBUEditor")
        End Try
    End Sub

    ''' <summary>
    ''' The button and the menu item both start the same level-dependent create action.
    ''' </summary>
    Private Sub OnEditClick(e As Object, f As EventArgs) Handles DeleteButton.Click, DeleteMenuItem.Click
        EditSelectedNode()
    End Sub

#End Region

End Class
