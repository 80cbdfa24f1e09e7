' Builds the contents of the main grid dgvMain for three views: the hazards (Gefährdungen) of the
' chosen risk assessment, the linked documents, and the folder links whose Notiz ends in '#BA'.
' Each method loads rows into a DBDaten Tabelle, deletes rows that do not belong, adds computed
' columns, then binds the table to dgvMain and sets visible columns, headers and fill weights. The
' objects come from the navigation tree, either the nodes in LISelKnoten or the Tag of the
' selected node. These are expanded to descendant IDs with TreeView_GetAllChildIDs. GridViewType
' chooses between the single-object and all-objects variant of each view, and DatabaseUpdater
' supplies the excluded and primary IDs and the storage path mode.
Imports lorreVel

Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' Fills dgvMain with the hazards of the risk assessment chosen in ComboBoxOne, limited to the
    ''' objects selected in the tree. The single-object view joins in GefKomponenten rows in SQL.
    ''' The all-objects view filters in memory by descendant IDs and flags hazards of objects listed
    ''' as primary.
    ''' </summary>
    Public Sub buildTableGefahrstoffe()

        ' Fixed header height in pixels, set before the grid is rebound.
        dgvMain.ColumnHeadersHeight = 38
        ' All queries and edits below act on this one DBDaten instance; after HoleDaten its
        ' Tabelle holds the loaded rows.
        With New DBDaten(AppGlobals.FDB)

            If GridViewType = enumGridViewType.singleObject Then

                ' Builds an SQL IN list from the Tag of every selected node, e.g. Tags 4 and 9
                ' give '(4,9)'. The Substring strips the trailing comma, so at least one selected
                ' node is expected.
                Dim where As String = "("
                For Each knoten As TreeNode In LISelKnoten
                    where = where & knoten.Tag.ToString & ","
                Next
                where = where.Substring(0, where.Length - 1)
                where = where & ")"

                'GefKomponentnamen hinzufügen
                .HoleDaten("select * from Gefährdungen inner join GefKomponenten on GefKomponenten.GefID = Gefährdungen.ID where ObjektID  IN" & where & " and RisikobeurteilungsID = " & CInt(CType(ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value), True, False)

            Else
                ' Loads every hazard of the risk assessment, then removes in memory those whose
                ' object is not under the selected nodes.
                .HoleDaten("select * from Gefährdungen where risikobeurteilungsID =  " & CInt(CType(ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value), True, False)

                Dim lisstr As New List(Of String)
                Dim lisID As New List(Of String)


                ' Collects the descendant IDs of every selected node into lisstr, skipping IDs
                ' already present so that overlapping subtrees add each ID once.
                For Each knoten As TreeNode In LISelKnoten
                    TreeView_GetAllChildIDs(knoten.Tag.ToString, lisID)
                    For Each tmp In lisID
                        If Not lisstr.Contains(tmp) Then lisstr.Add(tmp)
                    Next

                Next

                ' Position of the ObjektID column, looked up once for the loop below.
                Dim iObjekt As Integer = .Tabelle.Columns.IndexOf("ObjektID")

                'Objekte raus, die nicht mehr aktiv sind
                For izl As Integer = .AnzahlZeilen - 1 To 0 Step -1
                    ' Rows are walked from the last index down, so a row removed by Delete does
                    ' not shift the indices still to be visited. The match is on the ObjektID
                    ' text, so IDs in lisstr must use the same string form.
                    If lisstr.Contains(.Tabelle.Rows(izl).Item(iObjekt).ToString) = False Then .Tabelle.Rows(izl).Delete()
                Next

            End If


            ' Second pass over all rows: drops hazards of objects in DatabaseUpdater._excludedIds
            ' and, in the all-objects view, appends a notice to Bemerkung for objects in
            ' _primaryIds. Deleted rows are skipped because reading a field of a Deleted DataRow
            ' throws.
            For izl As Integer = 0 To .Tabelle.Rows.Count - 1 Step 1

                'AuswertungsrelevanteDaten des Objekts prüfen
                If Not .Tabelle.Rows(izl).RowState = DataRowState.Deleted Then
                    ' ObjektID must convert to an Integer here. A row deleted by this line fails
                    ' the RowState check just below, so the Bemerkung step does not touch it.
                    If DatabaseUpdater._excludedIds.Contains(CInt(.Tabelle.Rows(izl).Item("ObjektID").ToString)) Then .Tabelle.Rows(izl).Delete()

                    'Markierung des Status, wenn die Gefährdung nicht mehr aktuell ist...
                    If .Tabelle.Rows(izl).RowState = DataRowState.Deleted = False Then
                        If DatabaseUpdater._primaryIds.Contains(CInt(.Tabelle.Rows(izl).Item("ObjektID").ToString)) Then
                            ' Only the all-objects view gets the notice, and it is also the only
                            ' view that shows the Bemerkung column; the text is appended, so an
                            ' existing remark is kept.
                            If GridViewType = enumGridViewType.allObjects Then .Tabelle.Rows(izl).Item("Bemerkung") = .Tabelle.Rows(izl).Item("Bemerkung").ToString & " ###Gefährdungen des Objekts sind nicht mehr aktuell. Eine neue Risikobeurteilung wurde angelegt###"
                        End If
                    End If
                End If


            Next

            ' Two display columns computed per row: NameHersteller from Hersteller and
            ' Distributor, NameLieferant from ANummer and ANummerLieferant.
            .Tabelle.Columns.Add("NameHersteller", GetType(String))
            .Tabelle.Columns.Add("NameLieferant", GetType(String))


            For Each dar As DataRow In .Tabelle.Rows

                If dar.RowState = DataRowState.Deleted = False Then


                    Dim wert1 As String
                    ' DBNull fields become empty strings so the concatenation always yields text,
                    ' e.g. Hersteller 'X' with a null Distributor gives 'X '.
                    If dar.Item("Hersteller") Is DBNull.Value Then
                        wert1 = ""
                    Else
                        wert1 = dar.Item("Hersteller").ToString
                    End If

                    Dim wert2 As String
                    If dar.Item("Distributor") Is DBNull.Value Then
                        wert2 = ""
                    Else
                        wert2 = dar.Item("Distributor").ToString
                    End If

                    dar.Item("NameHersteller") = wert1 & " " & wert2


                    If dar.Item("ANummer") Is DBNull.Value Then
                        wert1 = ""
                    Else
                        wert1 = dar.Item("ANummer").ToString
                    End If

                    If dar.Item("ANummerLieferant") Is DBNull.Value Then
                        wert2 = ""
                    Else
                        wert2 = dar.Item("ANummerLieferant").ToString
                    End If

                    ' Both parts are joined with one space even when empty, so two null fields
                    ' give a single space.
                    dar.Item("NameLieferant") = wert1 & " " & wert2

                End If
            Next


            ' Rows deleted above stay in the table but are left out of the default view the grid
            ' binds to.
            Me.dgvMain.DataSource = (.Tabelle)
            With dgvMain
                ' The column settings below are applied after autoAnpassen has run.
                autoAnpassen()


                ' Product, manufacturer and supplier are forced visible and placed first through
                ' DisplayIndex 0 to 2; fill weights 50, 15 and 15 set their relative share of the
                ' width.
                Me.dgvMain.Columns("Produktname").Visible = True : Me.dgvMain.Columns("Produktname").HeaderText = "Produktname" : dgvMain.Columns("Produktname").FillWeight = 50 : dgvMain.Columns("Produktname").DisplayIndex = 0
                Me.dgvMain.Columns("NameHersteller").Visible = True : Me.dgvMain.Columns("NameHersteller").HeaderText = "Hersteller" : dgvMain.Columns("NameHersteller").FillWeight = 15 : dgvMain.Columns("NameHersteller").DisplayIndex = 1
                Me.dgvMain.Columns("NameLieferant").Visible = True : Me.dgvMain.Columns("NameLieferant").HeaderText = "Lieferant" : dgvMain.Columns("NameLieferant").FillWeight = 15 : dgvMain.Columns("NameLieferant").DisplayIndex = 2

                ' Bemerkung is shown only in the all-objects view, where the outdated-hazard
                ' notice is written.
                If GridViewType = enumGridViewType.allObjects Then
                    Me.dgvMain.Columns("Bemerkung").Visible = True : Me.dgvMain.Columns("Bemerkung").HeaderText = "Bemerkung" : dgvMain.Columns("Bemerkung").FillWeight = 35
                End If


            End With
        End With

    End Sub

    ''' <summary>
    ''' Fills dgvMain with document links. The all-objects view takes Dokumente rows whose linked
    ''' object lies under the selected node, and the single view takes the documents of the selected
    ''' list's storage location. Each file or folder is then marked Exists or NotExists on disk.
    ''' </summary>
    Public Sub buildTableDokumente()
        Dim isBuilding As Boolean = False
        Dim daten As New DBDaten(AppGlobals.FDB)
        Dim dt As New DBDaten(AppGlobals.FDB)
        Dim rows As DataRow()
        Dim liDel As New List(Of Integer)

        ' The node Tag may hold two parts separated by '|'; only then is the second part stored in
        ' objID, otherwise objID keeps its previous value.
        Dim arrNodeInfo = Split(NavigationTree.SelectedNode.Tag.ToString, "|")

        If arrNodeInfo.Count = 2 Then
            objID = arrNodeInfo(1)
        End If
        ' The label is shown only in the custom data path mode, the same flag that selects the
        ' 'Neue Ablage' branch below.
        Me.LabelSeventeen.Visible = DatabaseUpdater.UseCustomDataPath

        ' Unbinds the grid before the table is rebuilt.
        dgvMain.DataSource = Nothing

        Try
            ' Lookup table of objects other than Tätigkeit and Arbeitsmittel, used to resolve
            ' 'Object' links to their ObjektID. dt is reused for other queries later.
            dt.HoleDaten("SELECT * FROM dbo.Objekte WHERE Typ <> 'Tätigkeit' AND Typ <> 'Arbeitsmittel'", True, False)

            If GridViewType = enumGridViewType.allObjects Then

                Dim liste As New List(Of String)
                ' Descendant IDs of the selected node; a link to an object is kept only if that
                ' object is in this list.
                TreeView_GetAllChildIDs(NavigationTree.SelectedNode.Tag.ToString, liste)

                'löschen, was nicht gebraucht wird..
                daten.HoleDaten("select * from Dokumente", True, False)

                Dim tmpId As Integer
                ' Walks from the last row down and records indices to delete, so liDel ends up in
                ' descending order. Rows whose DokuArt is neither 'Objekte' nor 'Object' are never
                ' recorded and stay in the result.
                For izl As Integer = daten.Tabelle.Rows.Count - 1 To 0 Step -1

                    Integer.TryParse(daten.Tabelle.Rows(izl).Item("LinkID").ToString, tmpId) 'ID des links

                    ' 'Objekte' links carry the object ID directly in LinkID.
                    If Object.Equals(daten.Tabelle.Rows(izl).Item("DokuArt"), "Objekte") Then
                        'prüfen ob objekt noch lebt, ansonsten wird link entfernt
                        If Not liste.Contains(daten.Tabelle.Rows(izl).Item("LinkID").ToString) Then liDel.Add(izl)
                    End If
                    ' 'Object' links carry an Objekte row ID in LinkID. The ObjektID of that row
                    ' decides, and a link whose row is not found is dropped.
                    If Object.Equals(daten.Tabelle.Rows(izl).Item("DokuArt"), "Object") Then
                        'prüfen ob objekt noch lebt, ansonsten wird link entfernt
                        rows = dt.Tabelle.Select("ID ='" & daten.Tabelle.Rows(izl).Item("LinkID").ToString & "'")

                        If rows.Count > 0 Then
                            If Not liste.Contains(rows(0).Item("ObjektID").ToString) Then liDel.Add(izl)
                        Else
                            liDel.Add(izl)
                        End If
                    End If

                Next

                'objekte raus, die nicht mehr aktiv sind
                For Each Index As Integer In liDel
                    ' Deleting in descending index order keeps the remaining recorded indices
                    ' valid even when a row is removed from the collection.
                    daten.Tabelle.Rows(Index).Delete()
                Next
                daten.Tabelle.Columns.Add("Objekt")

                For izl As Integer = 0 To daten.AnzahlZeilen - 1 Step 1
                    If Not daten.Tabelle.Rows(izl).RowState = DataRowState.Deleted Then
                        ' Objekt shows what GetRecordStatus returns for the row's DMSID, and rows
                        ' where it returns 'Alle Projekte' are deleted. DMSID must convert to
                        ' Integer.
                        daten.Tabelle.Rows(izl).Item("Objekt") = DatabaseMaintenance.GetRecordStatus(CInt(daten.Tabelle.Rows(izl).Item("DMSID").ToString))

                        If daten.Tabelle.Rows(izl).Item("Objekt").ToString = "Alle Projekte" Then daten.Tabelle.Rows(izl).Delete()
                    End If
                Next

            Else
                'Dataview einer Arbeitsmittel-Liste Holen
                dt.HoleDaten("SELECT * FROM dbo.Arbeitsmittel INNER JOIN dbo.ArbeitsmittelListen ON ArbeitsmittelListen.ID = Arbeitsmittel.ArbeitsmittelListenID WHERE ArbeitsmittelListen.ID = " & NavigationTree.SelectedNode.Tag.ToString, True, False)

                ' Expects the list query to return at least one row; with none the indexer throws
                ' and the Catch below reports it.
                Dim dar As DataRow = dt.Tabelle.Rows(0)

                ' Documents are looked up by SpeicherortID when it is set, otherwise by the node
                ' Tag used directly as DMSID.
                If dar.Item("SpeicherortID") Is DBNull.Value Then
                    daten.HoleDaten("SELECT * FROM dbo.Dokumente WHERE DMSID =" & NavigationTree.SelectedNode.Tag.ToString, True, False)
                Else
                    daten.HoleDaten("SELECT * FROM dbo.Dokumente WHERE DMSID =" & dar.Item("SpeicherortID").ToString, True, False)
                End If

                daten.Tabelle.Columns.Add("Objekt")


                For izl As Integer = 0 To daten.AnzahlZeilen - 1 Step 1
                    daten.Tabelle.Rows(izl).Item("Objekt") = DatabaseMaintenance.GetRecordStatus(CInt(daten.Tabelle.Rows(izl).Item("DMSID").ToString))

                    If daten.Tabelle.Rows(izl).Item("Objekt").ToString = "Alle Projekte" Then daten.Tabelle.Rows(izl).Delete()
                Next
            End If

            ' CSSStyle receives 'Exists' or 'NotExists' from the disk check; CSSVerzStyle receives
            ' the object name or the raw ObjektID.
            daten.Tabelle.Columns.Add("CSSStyle")
            daten.Tabelle.Columns.Add("CSSVerzStyle")
            Dim datei As String = ""
            Dim str As String = ""

            For izl As Integer = 0 To daten.Tabelle.Rows.Count - 1 Step 1
                If Not daten.Tabelle.Rows(izl).RowState = DataRowState.Deleted Then
                    str = daten.Tabelle.Rows(izl).Item("LinkTyp").ToString
                    Dim typ As String = daten.Tabelle.Rows(izl).Item("DokuArt").ToString

                    ' For Tätigkeit and Object links the object's Name is fetched per row, and
                    ' this overwrites dt, so it no longer holds the lookup table from above. Other
                    ' kinds copy ObjektID as text.
                    If typ = "Tätigkeit" OrElse typ = "Object" Then
                        dt.HoleDaten("SELECT * FROM dbo.Objekte WHERE ID = " & daten.Tabelle.Rows(izl).Item("ObjektID").ToString, True, False)
                        If dt.Tabelle.Rows.Count > 0 Then
                            daten.Tabelle.Rows(izl).Item("CSSVerzStyle") = dt.Tabelle.Rows(0).Item("Name").ToString
                        End If
                    Else
                        daten.Tabelle.Rows(izl).Item("CSSVerzStyle") = daten.Tabelle.Rows(izl).Item("ObjektID").ToString
                    End If

                    ' In the custom data path mode files are looked for under
                    ' DatabaseUpdater.ResolvedPath rather than the stored LinkID. LinkID and
                    ' ObjektName are rewritten for display, and folder links are deleted.
                    If DatabaseUpdater.UseCustomDataPath Then

                        '=============================================================================================================================
                        ' Neue Ablage
                        '=============================================================================================================================

                        datei = DatabaseUpdater.ResolvedPath

                        If Not datei.EndsWith("\") Then datei = datei & "\"

                        '=============================================================================================================================
                        ' Es gibt explizit  einen Link zu einer Datei
                        '=============================================================================================================================
                        If Not String.Equals(str, "Ordner") Then

                            datei = datei & "\" & daten.Tabelle.Rows(izl).Item("ObjektName").ToString

                            Dim fiDat As New System.IO.FileInfo(datei)
                            ' The Pfad column now shows the resolved root and the Datei column
                            ' shows the name with a leading backslash, so the two read as one
                            ' path.
                            daten.Tabelle.Rows(izl).Item("LinkID") = DatabaseUpdater.ResolvedPath
                            daten.Tabelle.Rows(izl).Item("ObjektName") = "\" & daten.Tabelle.Rows(izl).Item("ObjektName").ToString
                            If fiDat.Exists Then
                                daten.Tabelle.Rows(izl).Item("CSSStyle") = "Exists"
                            Else
                                daten.Tabelle.Rows(izl).Item("CSSStyle") = "NotExists"
                            End If

                        Else

                            '=============================================================================================================================
                            'Es gibt explizit  einen Link zu einem Ordner
                            '=============================================================================================================================
                            daten.Tabelle.Rows(izl).Delete()

                        End If

                    Else

                        '=============================================================================================================================
                        ' Alte Ablage
                        '=============================================================================================================================

                        datei = daten.Tabelle.Rows(izl).Item("LinkID").ToString

                        ' In the old storage LinkID holds the directory, and a trailing backslash
                        ' is ensured so ObjektName can be appended. For example, LinkID
                        ' 'X:\Ablage' and ObjektName 'a.pdf' check 'X:\Ablage\a.pdf'.
                        If Not datei.EndsWith("\") Then datei = datei & "\"

                        ' String.Equals is case-sensitive, so only the exact spelling 'Ordner'
                        ' takes the directory check on LinkID itself.
                        If String.Equals(str, "Ordner") = True Then
                            Dim fdz As New System.IO.DirectoryInfo(datei)

                            If fdz.Exists Then
                                daten.Tabelle.Rows(izl).Item("CSSStyle") = "Exists"
                            Else
                                daten.Tabelle.Rows(izl).Item("CSSStyle") = "NotExists"
                            End If

                        Else
                            ' A LinkTyp of 'Tätigkeit' gets no disk check, which leaves CSSStyle
                            ' empty.
                            If str <> "Tätigkeit" Then
                                datei = datei & daten.Tabelle.Rows(izl).Item("ObjektName").ToString

                                Dim fdz As New System.IO.FileInfo(datei)

                                If fdz.Exists Then
                                    daten.Tabelle.Rows(izl).Item("CSSStyle") = "Exists"
                                Else
                                    daten.Tabelle.Rows(izl).Item("CSSStyle") = "NotExists"
                                End If

                            End If

                        End If
                    End If

                End If
            Next

            Me.dgvMain.DataSource = (daten.Tabelle)

            autoAnpassen()

            ' Sets visible columns and their fill weights; the all-objects view narrows Pfad and
            ' Datei to make room for the Objekt column.
            With Me.dgvMain
                .Columns("CSSStyle").Visible = True
                .Columns("CSSStyle").HeaderText = "Existiert"
                .Columns("CSSStyle").ToolTipText = "Existiert..."
                .Columns("CSSStyle").FillWeight = 15

                .Columns("ObjektName").Visible = True : .Columns("ObjektName").HeaderText = "Datei / Ordner" : .Columns("ObjektName").FillWeight = 39

                .Columns("LinkID").Visible = True : .Columns("LinkID").HeaderText = "Pfad" : .Columns("LinkID").ToolTipText = "Pfad zur Datei oder Ordner" : .Columns("LinkID").FillWeight = 58
                .Columns("DokuArt").Visible = True
                .Columns("DokuArt").HeaderText = "Art" : .Columns("DokuArt").ToolTipText = "Art des Links (Datei/Ordner)" : .Columns("DokuArt").FillWeight = 10

                If GridViewType = enumGridViewType.allObjects Then
                    .Columns("LinkID").FillWeight = 30
                    .Columns("ObjektName").FillWeight = 40


                    .Columns("Objekt").Visible = True : .Columns("Objekt").HeaderText = "Objekt" : .Columns("Objekt").ToolTipText = "Objekt, von dem die Dokumentenverknüpfung stammt." : .Columns("Objekt").FillWeight = 30
                End If
            End With

        Catch ex As Exception
            ' Any exception during loading or the disk checks ends the rebuild here and goes to
            ' clsJvErr.jvErr. If it happens before binding, the grid stays unbound because its
            ' DataSource was cleared above.
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Fills dgvMain with folder links of kind Tätigkeit whose Notiz ends in '#BA', for the
    ''' selected object or for all objects under the selected node, and marks whether each folder
    ''' exists.
    ''' </summary>
    Public Sub buildTableBA()
        Dim isBuilding As Boolean = False
        Dim daten As New DBDaten(AppGlobals.FDB)
        Dim dt As New DBDaten(AppGlobals.FDB)

        Dim liIdDel As New List(Of Integer)

        Dim arrNodeInfo = Split(NavigationTree.SelectedNode.Tag.ToString, "|")

        If arrNodeInfo.Count = 2 Then
            objID = arrNodeInfo(1)
        End If

        Me.LabelSeventeen.Visible = DatabaseUpdater.UseCustomDataPath


        dgvMain.DataSource = Nothing
        ' LIKE '%#BA' matches Notiz values ending in '#BA'; the object filter is appended to this
        ' string below.
        Dim strSQL As String = "SELECT * FROM dbo.Dokumente WHERE LinkTyp = 'Ordner' AND DokuArt = 'Tätigkeit' AND Notiz LIKE '%#BA' "

        Dim strWhere As String = ""
        If GridViewType = enumGridViewType.allObjects Then

            Dim liste As New List(Of String)
            TreeView_GetAllChildIDs(NavigationTree.SelectedNode.Tag.ToString, liste)

            If liste.Count > 0 Then
                ' Builds an OR chain over the descendant IDs, e.g. 3 and 7 give ' AND (ObjektID =
                ' 3 OR ObjektID = 7)'. With an empty list no object filter is added.
                strWhere = " AND (ObjektID = " & liste(0)
                For izl As Integer = 1 To liste.Count - 1
                    strWhere = strWhere & " OR ObjektID = " & liste(izl)
                Next
                strWhere = strWhere & ")"
            End If

        Else
            ' In the single view the node Tag is used directly as the ObjektID.
            strWhere = " AND ObjektID = " & NavigationTree.SelectedNode.Tag.ToString

        End If
        strSQL = strSQL & strWhere
        ' The query runs before the Try, so an exception from it reaches the caller instead of
        ' jvErr.
        daten.HoleDaten(strSQL, True, False)

        Try
            daten.Tabelle.Columns.Add("CSSStyle")
            daten.Tabelle.Columns.Add("CSSVerzStyle")


            Dim datei As String = ""
            Dim str As String = ""

            ' Same per-row handling as in buildTableDokumente. Since the query asks only for
            ' 'Ordner' links of kind 'Tätigkeit', rows stored with exactly those spellings get the
            ' Name lookup. They are deleted in the custom data path mode and checked as
            ' directories in the old mode.
            For izl As Integer = 0 To daten.Tabelle.Rows.Count - 1 Step 1
                If Not daten.Tabelle.Rows(izl).RowState = DataRowState.Deleted Then
                    str = daten.Tabelle.Rows(izl).Item("LinkTyp").ToString
                    Dim typ As String = daten.Tabelle.Rows(izl).Item("DokuArt").ToString

                    If typ = "Tätigkeit" OrElse typ = "Object" Then
                        dt.HoleDaten("SELECT * FROM dbo.Objekte WHERE ID = " & daten.Tabelle.Rows(izl).Item("ObjektID").ToString, True, False)
                        If dt.Tabelle.Rows.Count > 0 Then
                            daten.Tabelle.Rows(izl).Item("CSSVerzStyle") = dt.Tabelle.Rows(0).Item("Name").ToString
                        End If
                    Else
                        daten.Tabelle.Rows(izl).Item("CSSVerzStyle") = daten.Tabelle.Rows(izl).Item("ObjektID").ToString
                    End If

                    If DatabaseUpdater.UseCustomDataPath Then

                        '=============================================================================================================================
                        ' Neue Ablage
                        '=============================================================================================================================

                        datei = DatabaseUpdater.ResolvedPath


                        If Not datei.EndsWith("\") Then datei = datei & "\"

                        '=============================================================================================================================
                        ' Es gibt explizit  einen Link zu einer Datei
                        '=============================================================================================================================
                        If Not String.Equals(str, "Ordner") Then

                            datei = datei & "\" & daten.Tabelle.Rows(izl).Item("ObjektName").ToString

                            Dim fiDat As New System.IO.FileInfo(datei)
                            daten.Tabelle.Rows(izl).Item("LinkID") = DatabaseUpdater.ResolvedPath
                            daten.Tabelle.Rows(izl).Item("ObjektName") = "\" & daten.Tabelle.Rows(izl).Item("ObjektName").ToString
                            If fiDat.Exists Then
                                daten.Tabelle.Rows(izl).Item("CSSStyle") = "Exists"
                            Else
                                daten.Tabelle.Rows(izl).Item("CSSStyle") = "NotExists"
                            End If

                        Else

                            '=============================================================================================================================
                            'Es gibt explizit  einen Link zu einem Ordner
                            '=============================================================================================================================
                            daten.Tabelle.Rows(izl).Delete()


                        End If

                    Else

                        '=============================================================================================================================
                        ' Alte Ablage
                        '=============================================================================================================================

                        datei = daten.Tabelle.Rows(izl).Item("LinkID").ToString

                        If Not datei.EndsWith("\") Then datei = datei & "\"

                        ' The directory named by LinkID is checked, and the result fills the
                        ' Existiert column.
                        If String.Equals(str, "Ordner") = True Then
                            Dim fdz As New System.IO.DirectoryInfo(datei)

                            If fdz.Exists Then
                                daten.Tabelle.Rows(izl).Item("CSSStyle") = "Exists"
                            Else
                                daten.Tabelle.Rows(izl).Item("CSSStyle") = "NotExists"
                            End If

                        Else
                            If str <> "Tätigkeit" Then
                                datei = datei & daten.Tabelle.Rows(izl).Item("ObjektName").ToString

                                Dim fdz As New System.IO.FileInfo(datei)

                                If fdz.Exists Then
                                    daten.Tabelle.Rows(izl).Item("CSSStyle") = "Exists"
                                Else
                                    daten.Tabelle.Rows(izl).Item("CSSStyle") = "NotExists"
                                End If
                            End If

                        End If
                    End If

                End If

            Next

            Me.dgvMain.DataSource = (daten.Tabelle)

            autoAnpassen()

            With Me.dgvMain
                ' ObjektName is headed Ordner here. In the all-objects view the raw ObjektID
                ' column is shown as Tätigkeit, while the looked-up name in CSSVerzStyle is not
                ' made visible here.
                .Columns("CSSStyle").Visible = True : .Columns("CSSStyle").HeaderText = "Existiert" : .Columns("CSSStyle").ToolTipText = "Ordner existiert..." : .Columns("CSSStyle").FillWeight = 15
                .Columns("ObjektName").Visible = True : .Columns("ObjektName").HeaderText = "Ordner" : .Columns("ObjektName").FillWeight = 30
                .Columns("Bearbeiter").Visible = True : .Columns("Bearbeiter").HeaderText = "Erstellt von" : .Columns("Bearbeiter").ToolTipText = "Benutzer, der die Teilarbeitsanleitung angepasst oder eingefügt hat." : .Columns("Bearbeiter").FillWeight = 28
                If GridViewType = enumGridViewType.allObjects Then
                    .Columns("ObjektID").Visible = True : .Columns("ObjektID").HeaderText = "Tätigkeit" : .Columns("ObjektID").ToolTipText = "Tätigkeit, der die Teilarbeitsanleitung zugeordnet ist." : .Columns("ObjektID").FillWeight = 25
                End If
            End With


        Catch ex As Exception
            ' Errors while adding columns, checking folders or configuring the grid are reported
            ' through clsJvErr.jvErr.
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub

End Class
