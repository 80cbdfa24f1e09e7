' Implements the tree-driven assignment editing of the module editor: deleting, adding and moving
' list entries together with the database rows behind them, syncing rows from another database,
' and refreshing the tree and its labels. Most actions begin by asking GetCheckedNodeIds or
' GetSelectedNodeNumber for the ids of the current tree selection, and stop quietly when these
' return an empty list or 0, because those helpers have already shown their own message. Each
' database change loads a table through DBDaten.HoleDaten, edits or adds rows and writes them back
' with Speichern. The list or combo box is then updated to match, and HasChanges is set in the
' move and insert paths. Errors are caught per action and passed to jvErr.
Option Explicit On
Option Strict On

Imports lorreVel
Imports lorreVel.clsJvErr
Imports AppGlobals
Imports ResourceStrings

Partial Public Class frmSigeModuleditor
    Inherits Form

    ''' <summary>
    ''' ChildItem leeren und Datenbesatz löschen
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DeleteSelectedFromList()
        ' Deletes one database row per checked tree node for the selected list entry. It asks for
        ' confirmation for each node, and the entry leaves the list only after every node has been
        ' handled.
        Try
            'Selektierten ChildItem löschen
            Dim index = SourceListBox.SelectedIndex
            ' A SelectedIndex of -1 means nothing is selected, so only an informational message is
            ' shown.
            If index = -1 Then
                MsgBox(LookupString(438805), vbInformation, LookupString(29299))
                Exit Sub
            Else
                index = SourceListBox.SelectedIndex
                ' An empty list means GetCheckedNodeIds has already told the user what is missing.
                Dim selectedID = GetCheckedNodeIds()
                If selectedID.Count = 0 Then
                    Exit Sub
                End If
                Dim masterParentGmId As Integer
                ' The entry's Value is parsed as an integer; when it is not numeric, -1 is built
                ' into the queries instead.
                Dim parse = Integer.TryParse(CType(SourceListBox.SelectedItem, ComboItem).Value.ToString(), masterParentGmId)
                If Not parse Then
                    masterParentGmId = -1
                End If
                Dim checkData As New DBDaten(FDB)
                For Each Id As Integer In selectedID
                    ' The first query only decides which confirmation text to show: one when
                    ' matching rows exist, another when none do.
                    checkData.HoleDaten(
                        LookupString(180214) & Id & LookupString(179995) &
                        masterParentGmId, True, False)
                    'Prüfen ob der ChildItem vorhanden ist
                    If checkData.AnzahlZeilen > 0 Then
                        If MsgBox(LookupString(439266), vbYesNo, LookupString(29299)) = vbYes Then
                        Else
                            ' Declining at any node ends the whole method, so earlier nodes stay
                            ' deleted and the list entry stays in the list.
                            Exit Sub
                        End If
                    Else
                        If MsgBox(LookupString(438416), vbYesNo, LookupString(86241)) = vbYes Then
                        Else
                            Exit Sub
                        End If
                    End If
                    Dim dbPruefstrecke1 As New DBDaten(FDB)
                    ' A second query loads the row that is actually deleted. If it finds nothing,
                    ' the method ends without removing the list entry.
                    dbPruefstrecke1.HoleDaten(
                        LookupString(438489) & Id & LookupString(179244) &
                        masterParentGmId, True, False)
                    'Prüfen ob ChildItem vorhanden ist
                    If dbPruefstrecke1.AnzahlZeilen = 0 Then Exit Sub
                    ' Only the first returned row is deleted, and Speichern writes that deletion
                    ' back before the next id is processed.
                    dbPruefstrecke1.Tabelle.Rows(0).Delete()
                    dbPruefstrecke1.Speichern("", Nothing)
                Next
            End If
            ' Uses the index captured before the loop, which is still valid because the list is
            ' not changed inside the loop.
            SourceListBox.Items.RemoveAt(index)
        Catch obj As Exception
            jvErr(obj, True, "", "", False, LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' ChildItem eines MasterItem löschen
    ''' </summary>
    Private Sub DeleteSelectedItem()
        ' Deletes the row that links the selected ItemListBox entry to the node number from
        ' GetSelectedNodeNumber, after confirmation.
        Try
            Dim checkData As New DBDaten(FDB)
            If ItemListBox.SelectedItems.Count <> 0 Then
                Dim pruefstrecke = GetSelectedNodeNumber()
                ' A return of 0 means no suitable node is selected, and the helper has already
                ' shown a message.
                If pruefstrecke = 0 Then Exit Sub
                Dim cvitem = CType(ItemListBox.SelectedItem, ComboItem)
                Dim itemCode = cvitem.Value.ToString()
                ' The query is built from the node number and the entry's Value text. The row
                ' count only chooses between the two confirmation messages.
                checkData.HoleDaten(
                    LookupString(179229) & pruefstrecke & LookupString(179619) &
                    itemCode, True, False)
                'Prüfen ob der ChildItem vorhanden ist
                If checkData.AnzahlZeilen > 0 Then
                    If MsgBox(LookupString(438304), vbYesNo, LookupString(29299)) = vbYes Then
                    Else
                        Exit Sub
                    End If
                Else
                    If MsgBox(LookupString(438726), vbYesNo, LookupString(15481)) = vbYes Then
                    Else
                        Exit Sub
                    End If
                End If
                Dim dbPruefstrecke1 As New DBDaten(FDB)
                dbPruefstrecke1.HoleDaten(
                    LookupString(438576) & pruefstrecke & LookupString(172731) &
                    itemCode, True, False)
                'Prüfen ob ChildItem vorhanden ist
                If dbPruefstrecke1.AnzahlZeilen = 0 Then Exit Sub
                ' The first matching row is deleted and saved before the entry is removed from the
                ' list box, so a failure in Speichern leaves the list unchanged.
                dbPruefstrecke1.Tabelle.Rows(0).Delete()
                dbPruefstrecke1.Speichern("", Nothing)
                'aus Listbox entfernen
                ItemListBox.Items.RemoveAt(ItemListBox.SelectedIndex)
            Else
                MsgBox(LookupString(438805), vbInformation, LookupString(29299))
                Exit Sub
            End If
        Catch obj As Exception
            jvErr(obj, True, "", "", False, LookupString(29313))
        End Try
    End Sub

    '''<summary>
    ''' Bei nur einem gnn. Code
    '''</summary>
    Private Sub AddAssignedEntries(sender As Object, e As EventArgs) Handles btnZuordnen.Click
        ' Adds one row per checked node with fixed column values. It only runs while ItemListBox2
        ' is empty.
        Try
            If ItemListBox2.Items.Count > 0 Then
                'der Code ist schon vorhanden
                Exit Sub
            End If
            Dim selectedId = GetCheckedNodeIds()
            If selectedId.Count = 0 Then
                Exit Sub
            End If
            For Each id As Integer In selectedId
                ' Ids of zero or below are skipped without a message.
                If id > 0 Then 'Code vorhanden
                    Dim dbdaten1 As New DBDaten(FDB)
                    ' The table is reloaded for each id, so each new row is saved on its own.
                    dbdaten1.HoleDaten(LookupString(438960), True, False)
                    Dim row = dbdaten1.Tabelle.NewRow()
                    row(LookupString(59192)) = id
                    row(LookupString(95727)) = LookupString(172715)
                    row(LookupString(179780)) = LookupString(172690)
                    row(LookupString(179785)) = LookupString(29313)
                    dbdaten1.Tabelle.Rows.Add(row)
                    dbdaten1.Speichern("", Nothing)
                    ' One list entry is added per id written, so two checked nodes add two
                    ' identical entries.
                    ItemListBox2.Items.Add(LookupString(172715))
                End If
            Next
        Catch obj As Exception
            jvErr(obj, True, "", "", False, LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' ChildItem eines MasterItem löschen
    ''' </summary>
    Private Sub MoveEntryToList()
        ' Moves the selected SourceComboBox entry into ItemListBox2 and stores one row per checked
        ' node, built from parts cut out of the entry text.
        Try
            Dim index = CInt(SourceComboBox.SelectedIndex)
            If index = -1 Then
                MsgBox(LookupString(402706), vbExclamation, LookupString(29299))
                Exit Sub
            End If
            Dim selectedId = GetCheckedNodeIds()
            If selectedId.Count = 0 Then
                Exit Sub
            End If
            Dim item = SourceComboBox.SelectedItem.ToString()
            ' Takes the three characters that follow the prefix LookupString(172702). With a
            ' 5-character prefix this is characters 6 to 8.
            Dim pruefstrecke = Mid(item, LookupString(172702).Length + 1, 3)
            ' The item code runs to the end of the text and starts after both prefixes and the
            ' three-character part. With prefix lengths 5 and 2 it starts at character 11.
            Dim itemCode = Mid(item, LookupString(172702).Length + LookupString(172697).Length + 3 + 1)
            Dim value = pruefstrecke & LookupString(34798) & itemCode
            ' The combo entry is removed before any rows are saved, so an error in the loop leaves
            ' the entry already moved.
            SourceComboBox.Items.RemoveAt(index)
            HasChanges = True
            ItemListBox2.Items.Add(item) 'item wieder hinzufügen
            For Each id As Integer In selectedId
                Dim maStamm As New DBDaten(FDB)
                maStamm.HoleDaten(LookupString(438552), True, False)
                Dim row = maStamm.Tabelle.NewRow()
                row(LookupString(59192)) = id
                row(LookupString(95727)) = value
                row(LookupString(179780)) = pruefstrecke
                row(LookupString(179785)) = itemCode
                maStamm.Tabelle.Rows.Add(row)
                maStamm.Speichern("", Nothing)
            Next
        Catch obj As Exception
            jvErr(obj, True, "", "", False, LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Masterparent löschen
    ''' </summary>
    Private Sub InsertSortedEntry()
        ' Moves the selected CategoryComboBox entry into SourceListBox at a sorted position and
        ' stores one row per checked node that links it to that node.
        Try
            Dim masterIndex = CategoryComboBox.SelectedIndex
            If masterIndex = -1 Then
                MsgBox(LookupString(402706), vbExclamation, LookupString(29299))
                Exit Sub
            End If
            Dim selectedId = GetCheckedNodeIds()
            If selectedId.Count > 0 Then
                ' Clears the combo text but keeps the selection, so masterCvItem can still be read
                ' on the next line.
                CategoryComboBox.Text = ""
                Dim masterCvItem As ComboItem = CType(CategoryComboBox.SelectedItem, ComboItem)
                CategoryComboBox.Items.RemoveAt(masterIndex)
                HasChanges = True

                Dim masterItemCode As String = masterCvItem.DisplayText
                Dim gmKeyzahlMasterCvItem = clsSigePlanTools.GmKeyzahlErmitteln(masterItemCode)
                Dim insertIndex As Integer = 0
                Dim itemCode As String
                Dim gmKeyzahl As Integer
                'Listbox child
                For index = 0 To SourceListBox.Items.Count - 1
                    itemCode = CType(SourceListBox.Items(index), ComboItem).DisplayText
                    gmKeyzahl = clsSigePlanTools.GmKeyzahlErmitteln(itemCode)
                    If gmKeyzahl > gmKeyzahlMasterCvItem Then
                        Exit For
                    End If
                    ' Equal keys do not stop the loop, so the new entry goes after entries that
                    ' share its key. In an empty list insertIndex stays 0.
                    insertIndex = index + 1
                Next

                SourceListBox.Items.Insert(insertIndex, masterCvItem)

                Dim dbMasterItemList As New DBDaten(FDB)
                For Each id As Integer In selectedId
                    ' Reloads the table for every id so that each added row is saved on its own.
                    dbMasterItemList.HoleDaten(LookupString(445916), True, False)
                    Dim row = dbMasterItemList.Tabelle.NewRow()
                    row(LookupString(95330)) = masterCvItem.Value
                    row(LookupString(59192)) = id
                    dbMasterItemList.Tabelle.Rows.Add(row)
                    dbMasterItemList.Speichern("", Nothing)
                Next
            End If
        Catch obj As Exception
            jvErr(obj, True, "", "", False, LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Anderen Ortsteil als Master verwenden
    ''' </summary>
    Private Function MoveToAssigned() As Boolean
        ' Returns False only when no TypeComboBox entry is selected. It stays True when the node
        ' number is 0 or when an error is reported.
        Dim parentId As Integer
        Dim result As Boolean = True
        Try
            Dim index = TypeComboBox.SelectedIndex
            If index = -1 Then
                result = False
                Exit Function
            End If
            Dim check = GetSelectedNodeNumber()
            If check > 0 Then
                Dim cvitem = CType(TypeComboBox.SelectedItem, ComboItem)
                Dim childItemCode = cvitem.DisplayText
                ' A non-numeric Value gives a parentId of -1, which is still written to the
                ' database.
                Dim parse = Integer.TryParse(cvitem.Value.ToString, parentId)
                If Not parse Then
                    parentId = -1
                End If
                '1. Aus der Listbox entfernen
                TypeComboBox.Items.RemoveAt(index)
                '2. In ListboxMaster einfügen
                ItemListBox.Items.Add(New ComboItem(cvitem.Value, childItemCode))
                '3. ChildItem als MasterItem in die Datenbank eintragen
                Dim daten1 As New DBDaten(FDB)
                ' This is the same table query that SyncDatabaseEntries fills when the database
                ' types differ.
                daten1.HoleDaten(LookupString(98055), True, False)
                Dim row = daten1.Tabelle.NewRow
                row(LookupString(95280)) = parentId
                row(LookupString(95363)) = check
                daten1.Tabelle.Rows.Add(row)
                daten1.Speichern("", Nothing)
            End If
        Catch obj As Exception
            jvErr(obj, True, "", "", False, LookupString(29313))
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Pruefstrecke=0,1,2,3,4,5
    ''' </summary>
    Private Function GetSelectedNodeNumber() As Integer
        ' Returns the number that follows the first character of the selected node's name, for
        ' example 12 for a name made of the expected prefix and "12".
        Dim ptrGm As Integer = 0
        ' With no node or a different prefix, a message is shown and 0 is returned. Callers treat
        ' 0 as a reason to stop.
        If ModuleTree.SelectedNode Is Nothing Then 'evl. keine Verwendung
            MsgBox(LookupString(172548), vbExclamation, LookupString(29299))
        ElseIf Not String.Equals(Mid(ModuleTree.SelectedNode.Name, 1, 1), LookupString(7962)) Then 'Pruefstrecke=0,1,2,3,4,5
            MsgBox(LookupString(172548), vbExclamation, LookupString(29299))
        Else
            ' If TryParse fails, ptrGm is set to 0, so a name with a non-numeric tail also gives
            ' 0.
            Dim parse = Integer.TryParse(Mid(ModuleTree.SelectedNode.Name, 2), ptrGm)
        End If
        Return ptrGm
    End Function

    ''' <summary>
    ''' bearbeiten Status
    ''' </summary>
    Private Sub SetEditorEnabled(ByVal value As Boolean)
        ' The controls are enabled or disabled only in edit mode 2. The clearing below happens in
        ' every mode.
        If _editMode = 2 Then
            SourceListBox.Enabled = value
            RunButton.Enabled = value
            ItemListBox2.Enabled = value
            CloseButton.Enabled = value
        End If
        ' Disabling the editor also empties all the assignment lists and clears the ItemComboBox
        ' selection.
        If Not value Then
            SourceListBox.Items.Clear()
            CategoryComboBox.Items.Clear()
            ItemListBox2.Items.Clear()
            SourceComboBox.Items.Clear()
            ItemComboBox.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Uebersetzungen Ortsteil
    ''' </summary>
    Private Sub SyncDatabaseEntries(ptrOrtsteil As Integer, ptrGm As Integer, datenbank As DatenbankVerbindung)
        ' Copies rows for ptrOrtsteil from the given connection into the rows for ptrGm. The
        ' method it uses depends on how the databases compare.
        Try
            Dim revDb As String
            Dim isDbAccess As Boolean
            ' For connections whose type matches LookupString(36317), the DataSource is used as
            ' the database name; for the others, the Database name is used. The same rule is
            ' applied to all three connections.
            If String.Equals(datenbank.DBType.ToUpper, LookupString(36317)) Then
                revDb = datenbank.Verbindung.DataSource
                isDbAccess = True
            Else
                revDb = datenbank.Verbindung.Database
                isDbAccess = False
            End If
            Dim sigDb As String
            If String.Equals(SecondaryConnection.DBType.ToUpper, LookupString(36317)) Then
                sigDb = SecondaryConnection.Verbindung.DataSource
            Else
                sigDb = SecondaryConnection.Verbindung.Database
            End If
            Dim revServer As String
            Dim isRevAccess As Boolean
            If String.Equals(FDB.DBType.ToUpper, LookupString(36317)) Then
                revServer = FDB.Verbindung.DataSource
                isRevAccess = True
            Else
                revServer = FDB.Verbindung.Database
                isRevAccess = False
            End If
            Dim dbRevItemOrtsteil As New DBDaten(FDB)
            Dim revItemCodeUebersetzt As String
            If String.Equals(revDb, sigDb) Then
                'keine Uebersetzung
            ElseIf String.Equals(revDb, revServer) Then
                revItemCodeUebersetzt = "" 'keine Uebersetzung
            Else
                revItemCodeUebersetzt = LookupString(172610) & revDb & LookupString(44378)
            End If
            'gleich adresse
            If String.Equals(revDb, sigDb) Then
                If String.Equals(SecondaryConnection.DBType.ToUpper, LookupString(36317)) Then
                    dbRevItemOrtsteil.pfcSqlCmd(LookupString(98235) & ptrGm.ToString & LookupString(172954) & SecondaryConnection.Verbindung.DataSource & LookupString(83571) & ptrOrtsteil, False)
                Else
                    dbRevItemOrtsteil.pfcSqlCmd(LookupString(98235) & ptrGm.ToString & LookupString(173038) & SecondaryConnection.Verbindung.Database & LookupString(173007) & ptrOrtsteil, False)
                End If
            Else
                Dim revSql As String
                If String.Equals(datenbank.DBType.ToUpper, LookupString(36317)) Then
                    revSql = LookupString(98146) & datenbank.Verbindung.DataSource & LookupString(98134)
                Else 'sql
                    revSql = LookupString(92940) & datenbank.Servername & LookupString(36059) & datenbank.Verbindung.Database & LookupString(92938)
                End If
                ' The condition is true when both connections are of the matching type or both are
                ' not. In that case each source row is sent as its own command.
                If (isDbAccess And isRevAccess) Or (Not isDbAccess And Not isRevAccess) Then 'gleicher Datenbanktyp: direkte Query fuer Übersetzung
                    Dim dbRevOrtsteil As New DBDaten(datenbank)
                    dbRevOrtsteil.HoleDaten(LookupString(172845) & ptrGm & LookupString(438625) & ptrOrtsteil, True, False)
                    For Each revOrtsteilRow As DataRow In dbRevOrtsteil.Tabelle.Rows
                        Dim revOrtsteilName As String = ""
                        ' A null name in column 1 is replaced by LookupString(95157), and single
                        ' quotes are doubled so the name can be embedded in the command text.
                        If revOrtsteilRow(1) Is DBNull.Value Then
                            revOrtsteilName = LookupString(95157)
                        Else
                            revOrtsteilName = revOrtsteilRow(1).ToString()
                        End If
                        dbRevItemOrtsteil.pfcSqlCmd(LookupString(97535) & revOrtsteilRow(0).ToString() & LookupString(19217) & revOrtsteilName.Replace("'", "''") & LookupString(54824), False)
                    Next
                Else
                    ' When the types differ, the rows are copied through DataTables instead: ptrGm
                    ' goes into one column and the source value into the other. Everything is
                    ' saved with one Speichern after the loop.
                    Dim dbOrtsteilRev As New DBDaten(FDB)
                    dbOrtsteilRev.HoleDaten(LookupString(98055), False, False)
                    Dim dbRevOrtsteil As New DBDaten(datenbank)
                    dbRevOrtsteil.HoleDaten(LookupString(439997) & ptrOrtsteil, True, False)
                    For Each revOrtsteilRow As DataRow In dbRevOrtsteil.Tabelle.Rows
                        'schreibe Ortsteilrevision
                        Dim insert = dbOrtsteilRev.Tabelle.NewRow()
                        insert(LookupString(95363)) = ptrGm
                        insert(LookupString(95280)) = revOrtsteilRow(LookupString(95280))
                        dbOrtsteilRev.Tabelle.Rows.Add(insert)
                    Next
                    dbOrtsteilRev.Speichern("", Nothing)
                End If
            End If
        Catch obj As Exception
            jvErr(obj, True, "", "", False, LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Generalmaßnahmen hinzufügen
    ''' </summary>
    Private Sub SaveEntryValues()
        ' Writes the selected ItemComboBox value into one column of the row for each checked node.
        Try
            Dim parentGmIds As List(Of Integer)
            'Ist Masternode selektiert
            If ItemComboBox.SelectedIndex < 0 Then
                Exit Sub
            End If
            'Ist der Masterknoten in der Listbox vorhanden
            If ItemComboBox.Items.Count = 0 Then
                Exit Sub
            End If
            'Sind Knoten selektiert
            parentGmIds = GetCheckedNodeIds()
            If parentGmIds.Count <= 0 Then
                Exit Sub
            End If
            ' Clears IsReadOnly before writing, after possibly showing an informational message.
            If IsReadOnly Then
                Dim daten1 As New DBDaten(FDB)
                If daten1.AnzahlZeilen > 0 Then
                    MsgBox(LookupString(439941), vbInformation, LookupString(29299))
                End If
                IsReadOnly = False
            End If
            Dim masterItem As ComboItem
            Dim id As Integer
            masterItem = CType(ItemComboBox.SelectedItem, ComboItem)
            ' A non-numeric Value gives an id of -1, which is written as it is.
            Dim parse = Integer.TryParse(masterItem.Value.ToString, id)
            If Not parse Then
                id = -1
            End If
            'überschreiben
            Dim entryData As New DBDaten(FDB)
            For Each parentGmId As Integer In parentGmIds
                'Eintrag überschreiben
                entryData.HoleDaten(LookupString(444208) & parentGmId.ToString, True, False)
                ' An id of 0 is stored as DBNull, meaning no master item.
                If id = 0 Then 'Ohne Masteritem
                    ' The code expects the query to return at least one row for each node id;
                    ' otherwise Rows(0) throws and jvErr reports the error.
                    entryData.Tabelle.Rows(0).Item(LookupString(95288)) = DBNull.Value
                Else
                    entryData.Tabelle.Rows(0).Item(LookupString(95288)) = id
                End If
                entryData.Speichern("", Nothing)
            Next
        Catch obj As Exception
            jvErr(obj, True, "", "", False, LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' li HOLE ID VON ALLEN CHECKEDEN Generalmaßnahmen
    ''' </summary>
    Private Function GetCheckedNodeIds() As List(Of Integer)
        ' Returns the numeric ids of the nodes in _selectedNodes, but only when the tree's
        ' selected node has the prefix LookupString(7964). Otherwise it shows a message and
        ' returns an empty list.
        Dim selectedprtGM As New List(Of Integer)
        Try
            If ModuleTree.SelectedNode Is Nothing Then
                Dim mbres = MsgBox(LookupString(402770), vbExclamation, LookupString(29299))
                Exit Try
            End If
            If Not String.Equals(Mid(ModuleTree.SelectedNode.Name, 1, 1), LookupString(7964)) Then
                MsgBox(LookupString(402770), vbExclamation, LookupString(29299))
                Exit Try
            End If
            'ChildNodes of Treenode
            For Each node As TreeNode In _selectedNodes
                Dim parentGmId As Integer
                ' Node names carry a one-character prefix, so parsing starts at character 2. Names
                ' that cannot be parsed are skipped without a message.
                Dim parse = Integer.TryParse(Mid(node.Name, 2), parentGmId)
                If parse Then
                    selectedprtGM.Add(parentGmId)
                End If
            Next
        Catch obj As Exception
            jvErr(obj, True, "", "", False, LookupString(29313))
        End Try
        Return selectedprtGM
    End Function

    ''' <summary>
    ''' Masterknotenlabel festlegen, je nachdem welcher Knoten selektiert wird.
    ''' </summary>
    Private Sub UpdateNodeLabels()
        ' Remembers the selected node's name in _selectedNodeKey and picks the captions of the
        ' import menu item and the rename button from the name's first character.
        If ModuleTree.SelectedNode Is Nothing Then
            Exit Sub
        End If
        _selectedNodeKey = ModuleTree.SelectedNode.Name
        ' A prefix that matches none of the three cases leaves the previous captions unchanged.
        Select Case Mid(_selectedNodeKey, 1, 1)
            Case LookupString(7966)
                ImportMenuItem.Text = LookupString(178084)
                RenameButton.Text = LookupString(440100)
            Case LookupString(7962)
                ImportMenuItem.Text = LookupString(172236)
                RenameButton.Text = LookupString(440083)
            Case LookupString(7964)
                ImportMenuItem.Text = LookupString(172077)
                RenameButton.Text = LookupString(440076)
        End Select
        ' These controls are only enabled here, in edit mode 2. Nothing in this method disables
        ' them.
        If _editMode = 2 Then
            ImportMenuItem.Enabled = True
            RenameButton.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Treeview Lock
    ''' </summary>
    Private Sub LoadTree()
        ' Hides the tree and suspends layout while RenumberTreeNodes walks every root node with
        ' the three loaded tables, then saves all three tables.
        Me.SuspendLayout()
        Me.Cursor = Cursors.WaitCursor
        ModuleTree.Visible = False
        Dim daten2 As New DBDaten(FDB)
        Dim daten3 As New DBDaten(FDB)
        Dim daten4 As New DBDaten(FDB)
        daten2.HoleDaten(LookupString(47050), True, False)
        daten3.HoleDaten(LookupString(440167), True, False)
        daten4.HoleDaten(LookupString(440153), True, False)
        If ModuleTree.Nodes.Count > 0 Then
            ' The whole tree is expanded before renumbering starts.
            ModuleTree.ExpandAll()
            For Each node1 As TreeNode In ModuleTree.Nodes
                RenumberTreeNodes(node1, daten2, daten3, daten4)
            Next
        End If
        ' All three tables are saved even when the tree has no nodes.
        daten2.Speichern("", Nothing)
        daten3.Speichern("", Nothing)
        daten4.Speichern("", Nothing)
        Me.ResumeLayout()
        Me.Cursor = Cursors.Default
        ModuleTree.Visible = True
    End Sub

End Class
