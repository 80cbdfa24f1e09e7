' Manages the editor's module tree, in which each node name is a one-character key class followed
' by a numeric id, and fills the side list box from the database. LoadListItems fills
' ModuleListBox from a query on AppGlobals.FDB, labelling each row through
' clsIpv.HoleRgwTextStatusTyp. SelectNode swaps in a key and runs ProcessSelection, which parses
' that key and either opens ShowEditDialog in mode 3 or calls AddTreeNode. MoveTreeNode rebuilds a
' node at its new place when the parent rules allow; otherwise it offers a copy through
' SelectNode. ShowEditDialog sets up frmSigeModulEin for modes 0 to 3, may open a second database,
' and after confirmation calls AddTreeNode, which stores entries through SaveEntry and selects the
' new node. State is shared through _selectedKey, _selectedNodes and ModuleTree.SelectedNode, and
' every method reports exceptions through clsJvErr.jvErr.
Imports lorreVel

Partial Public Class frmSigeCL2Moduleditor
    Inherits Form

    ''' <summary>
    ''' die Tokennamen mit RGWTextStatusTyp in die Liste eintragen
    ''' </summary>
    ''' <param name="listId"></param>
    ''' <remarks></remarks>
    Private Sub LoadListItems(ByVal listId As Integer)
        ' The list is rebuilt from a query on AppGlobals.FDB: one item per row, keyed by the row's
        ' id column and labelled with the token text for that id.
        Try
            Dim hd As New DBDaten(AppGlobals.FDB)
            Dim rgwtxt, rgwstatus As New DBDaten(AppGlobals.SecondaryConnection)

            ' The query text is resource string 176936 with the decimal listId appended directly
            ' to its end.
            Dim hb As Boolean = hd.HoleDaten(ResourceStrings.LookupString(176936) & listId.ToString, True, False)

            With ModuleListBox.Items
                ' Old items are cleared before the layout is suspended, so the list is empty
                ' before any new item is added.
                .Clear()
            End With
            ModuleListBox.SuspendLayout()

            Dim sTok As String
            Dim bStatus As Boolean
            Dim bMapping As Boolean
            For Each hc As DataRow In hd.Tabelle.Rows
                ' sTok, bMapping and bStatus are reset for every row and passed in to be filled by
                ' the lookup, so a row the lookup does not fill cannot inherit the previous row's
                ' token or mapping flag.
                sTok = ""
                bMapping = False
                bStatus = False
                ' The id column is parsed with Integer.Parse. A non-numeric id throws, and the
                ' Catch below reports the error, so any rows after it are not listed.
                clsIpv.HoleRgwTextStatusTyp(AppGlobals.SecondaryConnection, Integer.Parse(hc.Item(ResourceStrings.LookupString(95280)).ToString), sTok, bStatus, bMapping, True, False)
                ' Rows whose lookup set bMapping get resource string 40056 put in front of the
                ' token text, which marks them in the list. Other rows show the bare token.
                If Not bMapping Then
                    ModuleListBox.Items.Add(New AppGlobals.ComboItem(hc.Item(ResourceStrings.LookupString(95280)).ToString, sTok))
                Else
                    ModuleListBox.Items.Add(New AppGlobals.ComboItem(hc.Item(ResourceStrings.LookupString(95280)).ToString, ResourceStrings.LookupString(40056) & sTok))
                End If

            Next
            ModuleListBox.ResumeLayout()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' den Knoten selektieren und mit dem übergebenen Schlüssel verarbeiten, danach wird der vorherige Schlüssel wiederhergestellt
    ''' </summary>
    ''' <param name="node">der zu selektierende Knoten</param>
    ''' <param name="key">der Schlüssel, mit dem verarbeitet wird</param>
    ''' <remarks></remarks>
    Private Sub SelectNode(ByRef node As TreeNode, ByVal key As String)
        Try
            ' ProcessSelection works only on _selectedKey. The current key is saved so the given
            ' key can drive one processing pass and then be put back, leaving the form's key
            ' unchanged for later callers.
            Dim sOldKey As String = Me._selectedKey
            With ModuleTree
                .SelectedNode = node
            End With
            ' The passed key need not be the selected node's own name: MoveTreeNode passes the
            ' moved node's name while the target node is selected. In that case the new entry is
            ' created relative to the target.
            Me._selectedKey = key

            ' jetzt den aktuellen Knoten setzen
            ProcessSelection()

            ' The key is restored after processing. ProcessSelection catches its own exceptions,
            ' so this line is reached even when processing fails.
            Me._selectedKey = sOldKey

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' verarbeitet den aktuellen Schlüssel, ist er keine gültige Nummer, wird ein Hinweis angezeigt
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ProcessSelection()
        Try
            Dim iMember As Integer
            ' Everything after the first character is parsed as the member id. For example, a key
            ' whose tail is "12" gives iMember = 12, while a key of a single character leaves an
            ' empty tail, which fails to parse and shows the notice below.
            Dim bIsNum As Boolean = Integer.TryParse(Mid(Me._selectedKey, 2), iMember)
            Dim bNoNum As Boolean = Not bIsNum
            ' keine gültige Nummer -> Hinweis
            If bNoNum Then
                MsgBox(ResourceStrings.LookupString(177021), MsgBoxStyle.Information, ResourceStrings.LookupString(15202))
                Exit Sub
            End If

            ' The first character is the key class. It decides whether an existing top-level entry
            ' is opened for copying or a node of that class is added.
            Dim strKClass As String = Mid(Me._selectedKey, 1, 1)

            Select Case strKClass
                Case ResourceStrings.LookupString(7966)
                    ' For the class from resource string 7966, mode 3 of the dialog reads the id
                    ' from _selectedKey again. That is why SelectNode keeps the swapped key in
                    ' place until this call returns.
                    Me.ShowEditDialog(3)
                Case Else
                    ' Every other class creates a node of that class from the source record with
                    ' id iMember, read through AppGlobals.FDB.
                    Me.AddTreeNode(strKClass, iMember, AppGlobals.FDB)
            End Select
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' verschiebt einen Knoten an die Position des Zielknotens bzw. unter den Zielknoten
    ''' </summary>
    ''' <param name="sourceNode">der zu verschiebende Knoten</param>
    ''' <param name="targetNode">der Zielknoten</param>
    ''' <param name="mode">0 = neben den Zielknoten, 1 = unter den Zielknoten</param>
    ''' <remarks></remarks>
    Private Sub MoveTreeNode(ByRef sourceNode As TreeNode,
                    ByRef targetNode As TreeNode, ByVal mode As Integer)
        Try
            Dim lngTypID As Long
            Dim sNewText As String = ""
            Dim sKct As String
            Dim iMemberTo As Integer
            Dim bund_ok As Boolean

            ' den Knotentyp feststellen
            sKct = Mid(sourceNode.Name, 1, 1)
            ' The numeric part of the source name becomes iMemberTo, or -1 when it is not a
            ' number. This value is later handed to LoadNodes.
            Dim bIsNum As Boolean = Integer.TryParse(Mid(sourceNode.Name, 2), iMemberTo)
            If Not bIsNum Then
                iMemberTo = -1
            End If
            ' Name, text and image indexes are copied out before the node is removed, because the
            ' node is replaced by a freshly built TreeNode that carries only these four values and
            ' no child nodes.
            Dim sName As String = sourceNode.Name
            ' Appending "" turns a Nothing text into an empty string, so the message built below
            ' always has a value to concatenate.
            Dim sText As String = sourceNode.Text & ""
            Dim iImage As Integer = sourceNode.ImageIndex
            Dim iSelImage As Integer = sourceNode.SelectedImageIndex
            ' Mode 0 places the node beside the target. A node of class 7966 may always move this
            ' way; other nodes only when source and target have parents with the same name. Mode 1
            ' is allowed only when the target already is the source's parent, so it moves the node
            ' to the end of that parent's children. Any other mode leaves bund_ok False and goes
            ' to the offer below.
            Select Case mode
                Case 0
                    lngTypID = 3
                    If sKct = ResourceStrings.LookupString(7966) Then
                        bund_ok = True
                    Else
                        If sourceNode.Parent.Name = targetNode.Parent.Name Then
                            bund_ok = True
                        Else
                            bund_ok = False
                        End If
                    End If
                Case 1
                    lngTypID = 4
                    ' der Vater des zu verschiebenden Knotens muss der Zielknoten sein
                    If sourceNode.Parent.Name = targetNode.Name Then
                        bund_ok = True
                    Else
                        bund_ok = False
                    End If
            End Select
            If bund_ok = True Then
                ' den Knoten aus seinem Vaterknoten entfernen
                Dim roh As TreeNode
                ' The parent is taken from the node found by name in the tree. A Nothing parent
                ' means a root node, which must be removed from ModuleTree.Nodes rather than from
                ' a parent's collection.
                roh = FindTreeNode(sourceNode.Name).Parent
                If roh Is Nothing Then
                    ModuleTree.Nodes.Remove(sourceNode)
                Else
                    roh.Nodes.Remove(sourceNode)
                End If

                Dim f As New TreeNode
                f.Name = sName
                f.Text = sText
                f.ImageIndex = iImage
                f.SelectedImageIndex = iSelImage

                ' in diesem Fall wird der neue Knoten an der Stelle des Zielknotens eingefügt
                If lngTypID = 3 Then
                    Dim iIndex As Integer
                    If targetNode.Parent Is Nothing Then
                        ' Die Position des Zielknotens innerhalb der Knotenliste
                        ' muss ermittelt werden.
                        iIndex = Me.ModuleTree.Nodes.IndexOf(targetNode)

                        ' Der Knoten wird an der Stelle iIndex eingefügt.
                        Me.ModuleTree.Nodes.Insert(iIndex, f)
                    Else
                        Dim j As TreeNode = targetNode.Parent

                        ' Die Position des Zielknotens innerhalb der Kinderliste des Vaters
                        ' muss ermittelt werden.
                        iIndex = j.Nodes.IndexOf(targetNode)

                        ' Der Knoten wird an der Stelle iIndex eingefügt.
                        j.Nodes.Insert(iIndex, f)
                    End If
                Else
                    ' das neue Kind wird an den Zielknoten angehängt
                    targetNode.Nodes.Add(f)
                End If

                ' LoadNodes is called with the node's class and id for every class except 7964.
                ' Nodes of class 7964 are only repositioned.
                If sKct <> ResourceStrings.LookupString(7964) Then
                    Me.LoadNodes(sKct, iMemberTo, False)
                End If

                ' The rebuilt node is selected, so the selection list refreshed below refers to it
                ' and not to the removed instance.
                Me.ModuleTree.SelectedNode = f
            Else

                ' When the move is refused, the message names the node kind from a class-specific
                ' string (176966 for 7962, 176310 for 7964, empty otherwise) together with the
                ' node text.
                Select Case sKct
                    Case ResourceStrings.LookupString(7962)
                        sNewText = ResourceStrings.LookupString(176966)
                    Case ResourceStrings.LookupString(7964)
                        sNewText = ResourceStrings.LookupString(176310)
                End Select

                If MsgBox(ResourceStrings.LookupString(176312) & sNewText & ResourceStrings.LookupString(176298) & sText & ResourceStrings.LookupString(176279), MsgBoxStyle.YesNo, ResourceStrings.LookupString(176267)) = MsgBoxResult.Yes Then
                    ' Answering Yes selects the target and processes the source's name as the key.
                    ' ProcessSelection then calls AddTreeNode with the source's class and id,
                    ' which creates a copy relative to the target instead of moving the node.
                    Me.SelectNode(targetNode, sName)
                End If
            End If

            ' The multi-selection list is reset to the tree's current selection on every path.
            ' When the offer is declined, that is whatever node was selected before.
            _selectedNodes.Clear()
            _selectedNodes.Add(Me.ModuleTree.SelectedNode)
            Me.ModuleTree.Update()
            Me.ModuleTree.Refresh()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' übernimmt den Text aus dem Eingabefeld in den selektierten Knoten
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateNodeText()

        Dim iDefLen As Integer
        Try
            ' "Is Nothing = False" tests for a selected node; without one nothing is changed.
            If ModuleTree.SelectedNode Is Nothing = False Then

                ' Nodes of class 7966 keep the first eight characters of their text as a fixed
                ' prefix and receive the input after it. Their limit is therefore 246, eight less
                ' than the 254 of other nodes: 8 + 246 = 254.
                If String.Equals(Mid(Me.ModuleTree.SelectedNode.Name, 1, 1), ResourceStrings.LookupString(7966)) Then

                    iDefLen = 246

                    ' Input over the limit only triggers a warning; the text is still written to
                    ' the node on the next line.
                    If InputTextBox.Text.Length > iDefLen Then
                        MsgBox(ResourceStrings.LookupString(176376) & CStr(iDefLen) & ResourceStrings.LookupString(176188), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
                    End If
                    ' Mid with length 8 returns the whole text when it is shorter than eight
                    ' characters, so short texts keep all their characters as the prefix.
                    Me.ModuleTree.SelectedNode.Text = Mid(Me.ModuleTree.SelectedNode.Text, 1, 8) & InputTextBox.Text
                Else
                    ' Other nodes take the input as their whole text, up to 254 characters.
                    iDefLen = 254
                    If InputTextBox.Text.Length > iDefLen Then
                        MsgBox(ResourceStrings.LookupString(176376) & CStr(iDefLen) & ResourceStrings.LookupString(176188), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
                    End If
                    ' The node's whole text is replaced by the input.
                    Me.ModuleTree.SelectedNode.Text = InputTextBox.Text
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub


    ''' <summary>
    ''' zeigt den Dialog zum Anlegen bzw. Übernehmen eines Moduls an, Parameter 0..3
    ''' und baut danach die entsprechenden Knoten auf
    ''' </summary>
    ''' <param name="mode">hier wird die Art des Dialogs unterschieden</param>
    ''' <remarks></remarks>
    Private Sub ShowEditDialog(ByVal mode As Integer)
        ' dba is declared outside the Try blocks so the cleanup after the With block can close a
        ' database opened in mode 2 on paths that reach it.
        Dim dba As DatenbankVerbindung = Nothing
        Dim f As New frmSigeModulEin
        With f
            ' An inner Try reports errors through clsJvErr.jvErr. The outer Finally clears
            ' ExistingModuleComboBox on every path, including each Exit Sub below.
            .Sigeneu = True
            Try
                Try
                    Dim strSigID As String = ""
                    Select Case mode
                        Case 0
                            .strHelp = ResourceStrings.LookupString(53149)
                            .Text = ResourceStrings.LookupString(176248)
                            ' Mode 0 shrinks the dialog by 50 pixels and moves both buttons up by
                            ' the same 50, so they stay inside the smaller form.
                            .Height -= 50
                            .OkButton.Location = New Point(.OkButton.Location.X, .OkButton.Location.Y - 50)
                            .AbortButton.Location = New Point(.AbortButton.Location.X, .AbortButton.Location.Y - 50)
                        Case 1
                            ' Vorlage einfügen
                            Dim d As New DBDaten(AppGlobals.SecondaryConnection)
                            ' Mode 1 fills the choice box from two queries, one on
                            ' AppGlobals.SecondaryConnection and one on AppGlobals.FDB. Each entry
                            ' joins two columns with separator string 29325.
                            d.HoleDaten(ResourceStrings.LookupString(176213), True, False)
                            For Each c As DataRow In d.Tabelle.Rows
                                .ExistingModuleComboBox.Items.Add(c(ResourceStrings.LookupString(9759)).ToString & ResourceStrings.LookupString(29325) & c(ResourceStrings.LookupString(57551)).ToString)
                            Next

                            ' und den Umfang der Sige-Datenbank selbst
                            Dim d2 As New DBDaten(AppGlobals.FDB)
                            d2.HoleDaten(ResourceStrings.LookupString(176568), True, False)
                            For Each c As DataRow In d2.Tabelle.Rows
                                .ExistingModuleComboBox.Items.Add(c(ResourceStrings.LookupString(57376)).ToString & ResourceStrings.LookupString(29325) & c(ResourceStrings.LookupString(58310)).ToString)
                            Next
                            .strHelp = ResourceStrings.LookupString(176522)
                            .Text = ResourceStrings.LookupString(176630)
                            .ExistingModuleComboBox.Visible = True
                            ' The first entry is preselected unconditionally here. If both queries
                            ' return no rows, this raises an exception, which the inner Catch
                            ' reports.
                            .ExistingModuleComboBox.SelectedIndex = 0
                            .FreeModule2Label.Visible = True
                            .Selection1Label.Visible = True
                            .Selection2Label.Visible = True
                            .ExistingModuleComboBox.Width = 211
                        Case 2
                            'sonstiger Pfad für das Einfügen
                            Dim bolSQL As Boolean = True
                            Dim strPath As String = ""
                            ' When DatabaseUpdater.AlreadyResolved is set, the user picks the
                            ' source kind in frmAuswahl. Choice 0 picks a file and marks an
                            ' SQL-type connection, choice 1 uses the database selector, and
                            ' choices 2 and 3 leave. Any other value keeps bolSQL True and an
                            ' empty path, which leaves at the length check below.
                            If DatabaseUpdater.AlreadyResolved = True Then
                                Dim f2 As New frmAuswahl
                                f2.lblAuswahl.Text = ResourceStrings.LookupString(176615)
                                f2.Text = ResourceStrings.LookupString(176498)

                                f2.btn1.Text = ResourceStrings.LookupString(176488)
                                f2.btn2.Text = ResourceStrings.LookupString(176476)

                                f2.btn1.Image = My.Resources.vug.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
                                f2.btn2.Image = My.Resources.vug.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
                                f2.btn3.Image = My.Resources.vtt.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)

                                f2.ShowDialog()
                                Select Case f2.iAuswahl
                                    Case 0
                                        bolSQL = True
                                        strPath = DatabaseMaintenance.PickDatabaseFile(Nothing)
                                    Case 1
                                        bolSQL = False
                                        strPath = DatabaseMaintenance.ShowDatabaseSelector(ResourceStrings.LookupString(176449))
                                    Case 2, 3
                                        Exit Sub
                                End Select
                            Else
                                bolSQL = True
                                strPath = DatabaseMaintenance.PickDatabaseFile(Nothing)
                            End If


                            ' An empty path, for example from a cancelled picker, ends the method
                            ' before any connection exists.
                            If strPath.Length = 0 Then
                                Exit Sub
                            End If
                            ' bolSQL chooses the connection type: type 36317 connects to the file
                            ' with argument 177854, and type 33196 connects with an empty second
                            ' argument.
                            If bolSQL = True Then

                                dba = New DatenbankVerbindung(ResourceStrings.LookupString(36317))
                                dba.Verbinden(strPath, ResourceStrings.LookupString(177854), False, True, True)
                            Else
                                dba = New DatenbankVerbindung(ResourceStrings.LookupString(33196))
                                dba.Verbinden(strPath, "", False, True, True)
                            End If
                            ' A failed connection is reported and the method ends; nothing is
                            ' connected, so nothing needs closing.
                            If dba.IstVerbunden = False Then
                                MsgBox(ResourceStrings.LookupString(177828), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(177914))
                                Exit Sub
                            End If
                            Dim d As New DBDaten(dba)
                            d.HoleDaten(ResourceStrings.LookupString(176568), True, False)
                            ' When the other database returns no rows, this path cleans up itself,
                            ' because Exit Sub skips the cleanup at the end. It disconnects, lets
                            ' pending messages run, and for type 36317 passes the file path to
                            ' clsVerschl.Verschluesseln.
                            If d.AnzahlZeilen = 0 Then
                                MsgBox(ResourceStrings.LookupString(177902), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
                                If Not dba Is Nothing Then
                                    dba.Trennen()
                                    Application.DoEvents()
                                    If String.Equals(dba.DBType.ToUpper, ResourceStrings.LookupString(36317)) Then
                                        clsVerschl.Verschluesseln(strPath, True)
                                    End If
                                    Exit Sub
                                End If
                            End If
                            For Each c As DataRow In d.Tabelle.Rows
                                .ExistingModuleComboBox.Items.Add(c(ResourceStrings.LookupString(57376)).ToString & ResourceStrings.LookupString(29325) & c(ResourceStrings.LookupString(58310)).ToString)
                            Next

                            .strHelp = ResourceStrings.LookupString(177707)
                            .Text = ResourceStrings.LookupString(177687)
                            .ExistingModuleComboBox.Visible = True
                            ' Unlike mode 1, mode 2 preselects only when entries exist, so an
                            ' empty list is possible here without an exception.
                            If .ExistingModuleComboBox.Items.Count > 0 Then
                                .ExistingModuleComboBox.SelectedIndex = 0
                            End If
                            .Selection1Label.Visible = True
                            .Selection2Label.Visible = True
                            .Selection1Label.Text = ResourceStrings.LookupString(177666)
                            .ExistingModuleComboBox.Width = 211
                        Case 3
                            'SigeID für Struktur kopieren
                            .Text = ResourceStrings.LookupString(178084)
                            Dim dba_str As New DBDaten(AppGlobals.FDB)
                            ' Mode 3 looks up the record whose id is the part of _selectedKey
                            ' after its first character and takes column 57376 of the first row.
                            ' With no rows, strSigID stays empty and the label shows an empty
                            ' value.
                            dba_str.HoleDaten(ResourceStrings.LookupString(178074) & Mid(Me._selectedKey, 2), True, False)
                            If dba_str.AnzahlZeilen > 0 Then
                                strSigID = dba_str.Tabelle.Rows(0).Item(ResourceStrings.LookupString(57376)).ToString
                            End If

                            .FreeModule1Label.Text = ResourceStrings.LookupString(178157) & strSigID & ResourceStrings.LookupString(177920)
                    End Select

                    ' The dialog is modal. Cancel exits the inner Try, which skips ShowModuleView
                    ' but still runs the Finally and the connection cleanup after the With block.
                    .ShowDialog()
                    If .DialogResult = DialogResult.Cancel Then
                        Exit Try
                    Else
                        ' With an empty AppGlobals.ProductName no node is added. An open second
                        ' database is disconnected here, and for type 36317 its DataSource is
                        ' passed to clsVerschl.Verschluesseln, because Exit Sub skips the shared
                        ' cleanup.
                        If AppGlobals.ProductName = "" Then

                            If Not dba Is Nothing Then
                                Dim strDataSource As String = dba.Verbindung.DataSource
                                dba.Trennen()
                                Application.DoEvents()
                                If String.Equals(dba.DBType.ToUpper, ResourceStrings.LookupString(36317)) Then
                                    clsVerschl.Verschluesseln(strDataSource, True)
                                End If
                            End If
                            Exit Sub
                        Else
                            If mode <> 0 Then
                                ' The wait cursor is set only for modes that read source data. It
                                ' is reset after the With block, which every path reaching this
                                ' line also reaches.
                                Me.Cursor = Cursors.WaitCursor
                            End If
                            Select Case mode
                                Case 0
                                    ' Mode 0 passes source id 0, so AddTreeNode creates a blank
                                    ' top-level entry with default child entries.
                                    AddTreeNode(ResourceStrings.LookupString(7966), 0, AppGlobals.FDB)
                                Case 1, 3

                                    If mode = 3 Then
                                        ' Mode 3 writes the looked-up id into the global
                                        ' AppGlobals.ApplicationTitle. From then on that global no
                                        ' longer holds its earlier value, for this call and for
                                        ' other code that reads it.
                                        AppGlobals.ApplicationTitle = strSigID
                                    End If
                                    Dim dba_main As DBDaten
                                    ' The first character of AppGlobals.ApplicationTitle chooses
                                    ' the source. A match with string 177329 reads the id from
                                    ' column 40747 through AppGlobals.SecondaryConnection;
                                    ' otherwise it reads column 47103 through AppGlobals.FDB. An
                                    ' empty result raises an exception at Rows(0), which the inner
                                    ' Catch reports.
                                    If String.Equals(Mid(AppGlobals.ApplicationTitle, 1, 1), ResourceStrings.LookupString(177329)) Then
                                        dba_main = New DBDaten(AppGlobals.SecondaryConnection)
                                        dba_main.HoleDaten(ResourceStrings.LookupString(177343) & AppGlobals.ApplicationTitle & ResourceStrings.LookupString(22239), True, False)
                                        AddTreeNode(ResourceStrings.LookupString(7966), CInt(dba_main.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40747))), AppGlobals.SecondaryConnection)
                                    Else
                                        dba_main = New DBDaten(AppGlobals.FDB)
                                        dba_main.HoleDaten(ResourceStrings.LookupString(177283) & AppGlobals.ApplicationTitle & ResourceStrings.LookupString(22239), True, False)

                                        AddTreeNode(ResourceStrings.LookupString(7966), CInt(dba_main.Tabelle.Rows(0).Item(ResourceStrings.LookupString(47103))), AppGlobals.FDB)

                                    End If

                                Case 2
                                    'alles aus der anderen Datenbank einbauen
                                    Dim dbaOS As DBDaten
                                    dbaOS = New DBDaten(dba)

                                    ' Mode 2 runs the same title query against the opened second
                                    ' database and adds a node only when a row is found, passing
                                    ' that connection so AddTreeNode and its copy steps read from
                                    ' it.
                                    dbaOS.HoleDaten(ResourceStrings.LookupString(177283) & AppGlobals.ApplicationTitle & ResourceStrings.LookupString(22239), True, False)
                                    If dbaOS.AnzahlZeilen > 0 Then
                                        AddTreeNode(ResourceStrings.LookupString(7966), CInt(dbaOS.Tabelle.Rows(0).Item(ResourceStrings.LookupString(47103))), dba)
                                    End If

                            End Select

                        End If

                        ' EighthButton and its menu item are switched on only when they are
                        ' disabled, _accessLevel is 2 and the tree has at least one node.
                        If EighthButton.Enabled = False And _accessLevel = 2 Then
                            If ModuleTree.Nodes.Count > 0 Then
                                EighthButton.Enabled = True
                                MenuItemEighth.Enabled = True
                            End If
                        End If
                    End If
                    Me.ShowModuleView(ModuleTree.SelectedNode)
                Catch ex As Exception
                    clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
                End Try
            Finally
                ' Runs on every exit from the block, so the choice box is always emptied once the
                ' dialog work ends.
                .ExistingModuleComboBox.Items.Clear()
            End Try
        End With
        Me.Cursor = Cursors.Default
        ' Shared cleanup for the paths that get here: only a still-connected database has its
        ' DataSource recorded and is disconnected. Only then, and only for type 36317, is that
        ' DataSource passed to clsVerschl.Verschluesseln; a database that is no longer connected
        ' leaves strODBC empty and is skipped.
        If Not dba Is Nothing Then
            Dim strODBC As String = ""
            If dba.IstVerbunden = True Then
                strODBC = dba.Verbindung.DataSource
                dba.Trennen()
            End If
            If strODBC.Length > 0 And
                String.Equals(dba.DBType.ToUpper, ResourceStrings.LookupString(36317)) = True Then
                clsVerschl.Verschluesseln(strODBC, True)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Creates a database entry and a tree node of class keyType. A sourceId of 0 creates default
    ''' texts and default child entries; any other sourceId takes the name from that source record
    ''' through connection and copies related data. Placement follows the current selection: a node
    ''' of the same class makes the new node a sibling, a node of the parent class makes it a child.
    ''' Classes rank 7966 above 7962 above 7964.
    ''' </summary>
    Private Sub AddTreeNode(ByVal keyType As String, ByVal sourceId As Integer, ByRef connection As DatenbankVerbindung)
        Dim typ_ok As Integer
        Dim iParentId As Integer
        Try
            Dim temp_key_searchkey As String = ""
            Dim temp_key_parent As String = ""
            Dim temp_key_searchtyp As String = ""
            Dim temp_key_typ As String = ""
            Dim iNewId As Integer
            Dim temp_key As String = ""
            Dim temp_key_text As String = ""
            Dim temp_key_msgtyp As String = ""
            Dim temp_key_msgparent As String = ""
            ' Only the top class 7966 may be added without a selected node; the other classes need
            ' one to find their parent.
            If Not String.Equals(keyType, ResourceStrings.LookupString(7966)) Then
                If ModuleTree.SelectedNode Is Nothing Then
                    MsgBox(ResourceStrings.LookupString(177364), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
            End If
            Dim iSubId As Integer
            Dim iSubSubId As Integer
            Select Case keyType
                Case ResourceStrings.LookupString(7966)
                    temp_key_typ = ResourceStrings.LookupString(7966)
                    temp_key_text = ResourceStrings.LookupString(177177)
                Case ResourceStrings.LookupString(7962)
                    temp_key_typ = ResourceStrings.LookupString(7962)
                    temp_key_searchtyp = ResourceStrings.LookupString(7966)
                    temp_key_text = ResourceStrings.LookupString(177165)
                    temp_key_msgtyp = ResourceStrings.LookupString(177276)
                    temp_key_msgparent = ResourceStrings.LookupString(177258)
                Case ResourceStrings.LookupString(7964)
                    temp_key_typ = ResourceStrings.LookupString(7964)
                    temp_key_searchtyp = ResourceStrings.LookupString(7962)
                    temp_key_text = ResourceStrings.LookupString(60253)
                    temp_key_msgtyp = ResourceStrings.LookupString(177592)
                    temp_key_msgparent = ResourceStrings.LookupString(177220)
            End Select

            If Not ModuleTree.SelectedNode Is Nothing Then
                Dim temp_key_selnode As String = Mid(Me.ModuleTree.SelectedNode.Name, 1, 1)
                ' typ_ok 3 means sibling of the selected node and typ_ok 4 means child of it. A
                ' top-level entry added while a node of another class is selected keeps typ_ok 0
                ' and an empty search key. Any other mismatch shows a message naming the expected
                ' parent kind.
                Select Case temp_key_selnode
                    Case temp_key_typ
                        If keyType <> ResourceStrings.LookupString(7966) Then
                            temp_key_parent = Me.ModuleTree.SelectedNode.Parent.Name
                        End If
                        temp_key_searchkey = Me.ModuleTree.SelectedNode.Name
                        typ_ok = 3
                    Case temp_key_searchtyp
                        temp_key_parent = Me.ModuleTree.SelectedNode.Name
                        temp_key_searchkey = temp_key_parent
                        typ_ok = 4
                    Case Else
                        If keyType <> ResourceStrings.LookupString(7966) Then
                            MsgBox(ResourceStrings.LookupString(177576) & temp_key_msgtyp & ResourceStrings.LookupString(177561) & temp_key_msgparent & ResourceStrings.LookupString(177653), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                            Exit Sub
                        End If
                End Select
            End If
            Dim ls_main As TreeNode
            If typ_ok = 4 Then
                ' For a child, the parent is found by name across the whole tree and expanded; the
                ' first match is used.
                Dim array_node As TreeNode() = Me.ModuleTree.Nodes.Find(temp_key_searchkey, True)
                ls_main = array_node(0)
                ls_main.Expand()
            End If

            If sourceId = 0 Then
                temp_key = temp_key_text
            Else
                Select Case keyType
                    Case ResourceStrings.LookupString(7966)
                        Dim about_ok As Boolean = False
                        ' prüfen, ob die Quelle die eigene Datenbank ist
                        If String.Equals(AppGlobals.SecondaryConnection.DBType, ResourceStrings.LookupString(36317)) Then
                            about_ok = String.Equals(connection.Verbindung.DataSource, AppGlobals.SecondaryConnection.Verbindung.DataSource)
                        Else
                            about_ok = String.Equals(connection.Verbindung.Database, AppGlobals.SecondaryConnection.Verbindung.Database)
                        End If
                        ' der Datensatz wird in Abhängigkeit der DB bestimmt und gelesen
                        If about_ok Then
                            Dim txtbk_name As New DBDaten(AppGlobals.SecondaryConnection)
                            txtbk_name.HoleDaten(ResourceStrings.LookupString(177648) & sourceId.ToString, True, False)
                            ' Rows(0) assumes the source id exists. An empty result throws, and
                            ' the Catch below reports it before anything is saved.
                            temp_key = txtbk_name.Tabelle.Rows(0).Item(ResourceStrings.LookupString(57551)).ToString
                        Else
                            Dim txtbk_name_new As New DBDaten(connection)
                            txtbk_name_new.HoleDaten(ResourceStrings.LookupString(177603) & sourceId, True, False)
                            temp_key = txtbk_name_new.Tabelle.Rows(0).Item(ResourceStrings.LookupString(58310)).ToString
                        End If

                    Case ResourceStrings.LookupString(7962)
                        Dim toma_key As New DBDaten(AppGlobals.FDB)
                        toma_key.HoleDaten(ResourceStrings.LookupString(186512) & sourceId, True, False)
                        temp_key = toma_key.Tabelle.Rows(0).Item(ResourceStrings.LookupString(58316)).ToString
                    Case ResourceStrings.LookupString(7964)
                        Dim sachelement_key As New DBDaten(AppGlobals.FDB)
                        sachelement_key.HoleDaten(ResourceStrings.LookupString(183816) & sourceId, True, False)
                        temp_key = sachelement_key.Tabelle.Rows(0).Item(ResourceStrings.LookupString(58912)).ToString
                End Select
            End If

            If Not String.Equals(keyType, ResourceStrings.LookupString(7966)) Then
                ' The parent id is the part of the parent name after its class character. For
                ' example, a parent name ending in "15" gives 15; an empty or non-numeric tail
                ' gives -1. Top-level entries keep iParentId at 0.
                Dim bParentNum As Boolean = Integer.TryParse(Mid(temp_key_parent, 2), iParentId)
                If Not bParentNum Then
                    iParentId = -1
                End If
            End If
            ' The entry is saved before the node is built, because SaveEntry returns the new id
            ' that becomes part of the node name.
            iNewId = SaveEntry(keyType, iParentId, temp_key, 0)
            If String.Equals(keyType, ResourceStrings.LookupString(7966)) Then
                ' Top-level nodes show AppGlobals.ProductName and separator 46737 in front of the
                ' name. The prefix is added after saving, so it is not part of the stored text.
                temp_key = AppGlobals.ProductName & ResourceStrings.LookupString(46737) & temp_key
            End If
            Dim new_node As TreeNode = AddTreeNode(temp_key_searchkey, typ_ok, keyType, iNewId, temp_key, False)

            If sourceId = 0 Then
                ' A new blank entry gets default children. A top-level entry gets one 7962 child,
                ' which in turn gets one 7964 child, each linked by the id SaveEntry returned for
                ' its parent; a new 7962 entry gets one 7964 child.
                Select Case keyType
                    Case ResourceStrings.LookupString(7966)
                        iSubId = SaveEntry(ResourceStrings.LookupString(7962), iNewId, ResourceStrings.LookupString(177165), 1)
                        iSubSubId = SaveEntry(ResourceStrings.LookupString(7964), iSubId, ResourceStrings.LookupString(60253), 1)
                    Case ResourceStrings.LookupString(7962)
                        iSubSubId = SaveEntry(ResourceStrings.LookupString(7964), iNewId, ResourceStrings.LookupString(60253), 1)
                End Select
            Else
                ' A copied entry takes its related data from the source. Top-level entries use
                ' SyncConnectionEntries; 7962 entries run three copy steps in this order, all with
                ' the source id, the new id and the source connection. Class 7964 copies nothing
                ' more.
                Select Case keyType
                    Case ResourceStrings.LookupString(7966)
                        Call SyncConnectionEntries(sourceId, iNewId, connection)
                    Case ResourceStrings.LookupString(7962)
                        Call SyncConnectionRows(sourceId, iNewId, connection)
                        Call SyncDatabaseTables(sourceId, iNewId, connection)
                        Call CopyRecordsBetweenDatabases(sourceId, iNewId, connection)
                End Select
            End If

            ' The new node is looked up by its class character plus new id, the same name form
            ' that ProcessSelection and MoveTreeNode parse, and it becomes the only selected node.
            Dim new_parent As TreeNode = FindTreeNode(keyType & iNewId)
            _selectedNodes.Clear()
            ModuleTree.SelectedNode = new_parent
            _selectedNodes.Add(Me.ModuleTree.SelectedNode)
            UpdateSelection(ModuleTree.SelectedNode)
            Me.ModuleTree.Update()
            Me.ModuleTree.Refresh()
            ' Focus moves to the input box so the default name can be overwritten right away,
            ' through UpdateNodeText.
            InputTextBox.Focus()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
End Class
