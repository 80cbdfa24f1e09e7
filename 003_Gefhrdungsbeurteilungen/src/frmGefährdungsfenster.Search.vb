' Builds and maintains the hazard-assessment TreeView of the form. It loads an existing assessment
' or creates a new one, marks category nodes by whether their hazard rows contain any entry of the
' shared _searchTerms list, and deletes hazard, measure or category data from both the tree and
' the database. LoadRiskTree and CreateNewAssessment build the same shape: a root carrying
' GefGlobales.AktuelleGefBUNr, one category child per database row, each with a placeholder child,
' and two fixed trailing nodes whose StammNr and SoderA are -10 and -20. LoadTreeImages must fill
' the image list first, or the ImageKey strings set here show no icon. DeleteSelectedNode depends
' on node levels, on the category Name set during the build, and on EnsurePlaceholderChild to
' reset a node's children once its data is gone.
Partial Public Class frmGefährdungsfenster
    Inherits Form

    ''' <summary>
    ''' Filled by LoadTreeImages with one image per GefGlobales.GefZeilen entry, keyed by that
    ''' entry's ZName, so the ImageKey and SelectedImageKey strings assigned below resolve to icons
    ''' once the list is attached to HazardTree.
    ''' </summary>
    Dim _symbolImages As ImageList
    ''' <summary>
    ''' True while a delete branch reworks a node. The branches set it back once their data
    ''' delete has been attempted.
    ''' </summary>
    Dim _isUpdating As Boolean
    ''' <summary>
    ''' Read only by LoadRiskTree: when True, categories whose hazard rows match a search term get
    ''' the GefZeilen(20) icon instead of GefZeilen(3).
    ''' </summary>
    Dim _highlightSelection As Boolean

    ''' <summary>
    ''' Returns True once any row of gefOrtTabelle has exactly one template row whose third column
    ''' contains any search term. The template table is loaded once per call and then filtered per
    ''' row with DataTable.Select. String.Contains is a case-sensitive substring test. An empty
    ''' table or empty _searchTerms gives False, and an exception is reported through jvErr and also
    ''' returns False.
    ''' </summary>
    Private Function TableMatchesSearch(gefOrtTabelle As DataTable) As Boolean
        Dim erg As Boolean = False
        Try
            Dim templateDat As New lorreVel.DBDaten(GefGlobales.DATBAUNEU)
            Dim Sql As String = StringTable.GetString(43885)
            templateDat.HoleDaten(Sql, True, False)
            For Each drIstGef As DataRow In gefOrtTabelle.Rows
                Dim dieTempDat() As DataRow
                ' The filter expression is the row's id column appended as an integer. CInt throws
                ' on DBNull or non-numeric text, which ends the whole search in the Catch.
                dieTempDat = templateDat.Tabelle.Select(StringTable.GetString(15856) & CInt(drIstGef(StringTable.GetString(6900))))
                ' Zero or several template rows for one id are skipped, not compared, so only a
                ' unique match can count.
                If dieTempDat.Count = 1 Then
                    For Each dieGef As String In _searchTerms
                        ' ItemArray(2) addresses the third column by position, so the column order
                        ' of the template query decides which text is searched.
                        If dieTempDat(0).ItemArray(2).ToString.Contains(dieGef) Then
                            erg = True
                        End If
                    Next
                End If
                ' Tested after each row rather than inside the term loop, so the remaining terms
                ' of the matching row are still checked before the row loop ends.
                If erg = True Then Exit For
            Next
        Catch testDarst As Exception
            lorreVel.clsJvErr.jvErr(testDarst, True, "", "", False, StringTable.GetString(6526))
        End Try
        Return erg
    End Function
    ''' <summary>
    ''' Wendet die maßnahmen Filter an. Es darf kein nodeübergreifendes datatable verglichen werden damit Parent kindes selektion möglich wird
    ''' </summary>
    Private Function CheckNodeMatchesSearch(ByVal knotenStamm As Integer, ByVal miKnRe As TreeNode, ByVal KnotenArt As String) As Boolean
        ' Builds one SQL statement from knotenStamm and the StammNr of the node's ClKnotenInhalt
        ' tag, chosen by KnotenArt, and loads the hazard-location rows. It then compares those
        ' rows with template rows and returns True once any compared text contains a search term.
        ' A KnotenArt that matches none of the three cases leaves Sql empty when HoleDaten is
        ' called.
        Dim erg As Boolean = False
        Try
            Dim GefOrtTable As New lorreVel.DBDaten(GefGlobales.GefVerbindung)
            Dim templateDat As New lorreVel.DBDaten(GefGlobales.DATBAUNEU)
            Dim Sql As String = ""
            Dim GefOrtSql As String = StringTable.GetString(43743)

            ' Only the measure case replaces GefOrtSql; the other two cases keep the default
            ' template query.
            Select Case KnotenArt
                Case StringTable.GetString(7531)                                                                                    'Parent  knoten gefährdung
                    ' miKnRe.Tag must hold a ClKnotenInhalt. DirectCast throws on any other tag,
                    ' such as a placeholder's integer -1, and the Catch then returns False.
                    Sql = StringTable.GetString(42017) & knotenStamm & StringTable.GetString(42110) & DirectCast(miKnRe.Tag, ClKnotenInhalt).StammNr & StringTable.GetString(46264)
                Case StringTable.GetString(7898)                                                                                    'kindeknoten Maßnahme
                    GefOrtSql = StringTable.GetString(42083) & DirectCast(miKnRe.Tag, ClKnotenInhalt).StammNr & StringTable.GetString(46756)
                    Sql = StringTable.GetString(42017) & knotenStamm & StringTable.GetString(46264)
                Case StringTable.GetString(7627)                                                                                            'Anwendungs-Eignungs-Unterweisungsprobleme gefährdung entfernen immer kindes knoten
                    Sql = StringTable.GetString(42017) & knotenStamm & StringTable.GetString(42928) & DirectCast(miKnRe.Tag, ClKnotenInhalt).StammNr & StringTable.GetString(46264)

            End Select
            GefOrtTable.HoleDaten(Sql, True, False)

            ' For a measure, the template rows of the node's StammNr are each mapped through their
            ' own column to a hazard id, and that id is looked up among the loaded location rows.
            ' The search text then comes from the location row itself, not from the template row.
            If KnotenArt = StringTable.GetString(7898) Then                                                                 'wenn maßnahme alle gefährdungen durchlaufen und vergleichen da Id neu bei Kopie gezogen
                templateDat.HoleDaten(GefOrtSql, True, False)
                Dim selMasOrigGef() As DataRow = templateDat.Tabelle.Select(StringTable.GetString(42917) & DirectCast(miKnRe.Tag, ClKnotenInhalt).StammNr)
                For index = 0 To selMasOrigGef.Length - 1
                    Dim newGefKnote As Integer = selMasOrigGef(index).Item(StringTable.GetString(42960))
                    Dim newGefOrtSelRow() As DataRow = GefOrtTable.Tabelle.Select(StringTable.GetString(15856) & newGefKnote)
                    If newGefOrtSelRow.Count > 0 Then                                                           'sicherstellen das Gefährdung noch unverändert zur orgininal Maßnahme 
                        For Each gefOrt As DataRow In newGefOrtSelRow
                            'exit for nur aus letzter schleifenoperation eine ebene nach oben denkt c# ;)
                            For Each KnoOrt As String In _searchTerms
                                If gefOrt.Item(StringTable.GetString(42953)).ToString.Contains(KnoOrt) Then
                                    erg = True
                                End If
                                ' Once erg is True it is never reset, so the outer loops that keep
                                ' running cannot change the result.
                                If erg = True Then Exit For
                            Next
                        Next
                    End If
                Next
            Else

                ' Without location rows the template query is not run at all, and the result stays
                ' False.
                If GefOrtTable.Tabelle.Rows.Count > 0 Then
                    templateDat.HoleDaten(GefOrtSql, True, False)
                    For Each newGefKnote As DataRow In GefOrtTable.Tabelle.Rows
                        'jeder knoten besitzt nur eine Gefährdungszeile an diesem Ort daher nur eine weitere selectin
                        Dim selNeuGefOrt() As DataRow = templateDat.Tabelle.Select(StringTable.GetString(42944) & CInt(newGefKnote.Item(StringTable.GetString(6900))))               'Alles Darunter kann aber immer nur eine Zeile sein ( da Maßnahme nicht weiter zu filtern oder aufzuteilen also nur eine Zeile)

                        If selNeuGefOrt.Count = 1 Then                                                      'execption handling damit kein count 0 eintritt 
                            For Each KnoOrt As String In _searchTerms
                                ' Same positional third-column test as in TableMatchesSearch,
                                ' applied to the single template row found for this location.
                                If selNeuGefOrt(0).ItemArray(2).ToString.Contains(KnoOrt) Then
                                    erg = True
                                End If
                            Next
                        End If
                        If erg = True Then Exit For
                    Next
                End If
            End If


        Catch testDarst As Exception
            lorreVel.clsJvErr.jvErr(testDarst, True, "", "", False, StringTable.GetString(6526))
        End Try
        Return erg
    End Function

    ''' <summary>
    ''' Rebuilds HazardTree for GefGlobales.AktuelleGefBUNr from the database. Returns 1 on success.
    ''' Returns -1 when the assessment has no master row or when an exception is reported. On both
    ''' -1 paths the tree was already hidden and is not shown again here.
    ''' </summary>
    Private Function LoadRiskTree() As Integer
        Dim erg As Integer = 1
        Try
            Dim GefOrtTable As New lorreVel.DBDaten(GefGlobales.GefVerbindung)

            HazardTree.Visible = False
            Dim ersteZeile As DataRow

            HazardTree.Nodes.Clear()         'bereinigen reste der Vergangenheit mit absichen
            'erstelle toplevel knoten
            _assessmentData.HoleDaten(StringTable.GetString(44734) & GefGlobales.AktuelleGefBUNr, True, False)
            ' No rows means the assessment number has no master record; the user is told, and the
            ' caller receives -1 before any node exists.
            If _assessmentData.Tabelle.Rows.Count = 0 Then
                MsgBox(StringTable.GetString(43004), vbInformation, StringTable.GetString(13649))
                Return -1
            End If

            ersteZeile = _assessmentData.Tabelle.Rows(0)                            'die wird immer beim anlegen einer neuen Beurteilung erstellt
            ' OrgUnit is only overwritten when the column holds a value, so a DBNull leaves the
            ' previous value in place for CreateNewAssessment to test.
            If Not ersteZeile.Item(StringTable.GetString(42507)) Is DBNull.Value Then
                OrgUnit = ersteZeile.Item(StringTable.GetString(42507)).ToString
            End If
            Dim miKnoten As New TreeNode
            ' A DBNull name column falls back to a fixed text, so the root always has a caption.
            If ersteZeile.Item(StringTable.GetString(6286)) Is DBNull.Value Then
                miKnoten.Text = StringTable.GetString(24039)
            Else
                miKnoten.Text = ersteZeile.Item(StringTable.GetString(6286)).ToString
            End If
            ' Root tag: SoderA 0, StammNr set to the assessment number, and TypNr
            ' Gefährdungsbeurteilung. DeleteSelectedNode exits on this level-0 node.
            Dim miBearKnotenTag As New ClKnotenInhalt
            miBearKnotenTag.SoderA = 0
            miBearKnotenTag.StammNr = GefGlobales.AktuelleGefBUNr
            miBearKnotenTag.TypNr = ZeilenTyp.Gefährdungsbeurteilung 'Fragenb.ebene
            miKnoten.Tag = miBearKnotenTag              'is datenmacker ID des Neu anzulegen Templates
            Dim topName As String = GefGlobales.GefZeilen(1).ZName
            miKnoten.ImageKey = topName
            miKnoten.SelectedImageKey = topName

            HazardTree.Nodes.Add(miKnoten)               'add Top level räume
            Dim createdKategorieKnoten As Integer = GefGlobales.AktuelleGefBUNr

            Dim miSubKnoten As TreeNode
            Dim miSubKnotenMasn As TreeNode
            Dim miKnotenTagDiech As ClKnotenInhalt
            Dim GefOrtBeurDatTemp As New lorreVel.DBDaten(GefGlobales.GefVerbindung)      'wird zum auslesen der kategorien verwendet der erste GefOrtBeur set und knoten Pro ist ein nur leerer platzhalter
            ' The category rows of the current assessment; each row below becomes one level-1
            ' node.
            GefOrtBeurDatTemp.HoleDaten(StringTable.GetString(42498) & GefGlobales.AktuelleGefBUNr & StringTable.GetString(42591), True, False)
            For Each kategorieListZeile As DataRow In GefOrtBeurDatTemp.Tabelle.Rows       'eigentliche kategorieknoten erzeugen mit subknoten Gefährdungen
                miSubKnoten = New TreeNode
                miSubKnotenMasn = New TreeNode
                miKnotenTagDiech = New ClKnotenInhalt

                ' The caption comes from LiesModulName, using the same two columns that are stored
                ' below as SoderA and StammNr. Int32.Parse throws on DBNull or non-numeric text,
                ' which aborts the whole load with -1.
                miSubKnoten.Text = Datenbankzugriffe.LiesModulName(Int32.Parse(kategorieListZeile(StringTable.GetString(46404)).ToString), Int32.Parse(kategorieListZeile(StringTable.GetString(36138)).ToString), GefGlobales.GefVerbindung, GefGlobales.DATBAUNEU)
                GefOrtTable.HoleDaten(StringTable.GetString(42573) & kategorieListZeile(StringTable.GetString(14456)).ToString(), True, False)
                ' Three outcomes: no location rows gives the GefZeilen(2) icon and TypNr
                ' Kategorie; a search match while _highlightSelection is on gives GefZeilen(20);
                ' any other case gives GefZeilen(3). Both non-empty cases set TypNr
                ' gewählteKategorie.
                If GefOrtTable.Tabelle.Rows.Count = 0 Then
                    miSubKnoten.ImageKey = GefGlobales.GefZeilen(2).ZName
                    miSubKnoten.SelectedImageKey = GefGlobales.GefZeilen(2).ZName
                    miKnotenTagDiech.TypNr = ZeilenTyp.Kategorie
                Else
                    ' And rather than AndAlso, so TableMatchesSearch runs its query even when
                    ' highlighting is off.
                    If TableMatchesSearch(GefOrtTable.Tabelle) And _highlightSelection Then
                        miSubKnoten.ImageKey = GefGlobales.GefZeilen(20).ZName
                        miSubKnoten.SelectedImageKey = GefGlobales.GefZeilen(20).ZName
                        miKnotenTagDiech.TypNr = ZeilenTyp.gewählteKategorie
                    Else
                        miSubKnoten.ImageKey = GefGlobales.GefZeilen(3).ZName
                        miSubKnoten.SelectedImageKey = GefGlobales.GefZeilen(3).ZName
                        miKnotenTagDiech.TypNr = ZeilenTyp.gewählteKategorie

                    End If
                End If

                miKnotenTagDiech.StammNr = Int32.Parse(kategorieListZeile(StringTable.GetString(36138)).ToString)
                miKnotenTagDiech.SoderA = Int32.Parse(kategorieListZeile(StringTable.GetString(46404)).ToString)
                ' DeleteSelectedNode walks up to this category node and converts its Name to the
                ' integer key used in its delete statements, so this value must stay numeric.
                miSubKnoten.Name = kategorieListZeile(StringTable.GetString(14456)).ToString            ' istGefOrt im Name speichern damit per elephant enfach lösch meldung an
                miSubKnoten.Tag = miKnotenTagDiech
                miKnoten.Nodes.Add(miSubKnoten)
                ' Its Tag is the integer -1 rather than a ClKnotenInhalt, which sets it apart from
                ' real nodes; it gives the category an expand arrow before its hazards are loaded.
                Dim beurDumyChild As New TreeNode            'leerer platzhalter der es erlaubt expand knotem icon aktiv zu halten knotenpfeil sichtbar
                beurDumyChild.Name = StringTable.GetString(21707)
                beurDumyChild.Text = StringTable.GetString(21707)
                beurDumyChild.Tag = -1
                miSubKnoten.Nodes.Add(beurDumyChild)
            Next
            ' First fixed trailing node (StammNr and SoderA -10). Its Name is one of the two names
            ' that DeleteSelectedNode refuses to delete.
            miSubKnoten = New TreeNode
            miKnotenTagDiech = New ClKnotenInhalt
            miKnotenTagDiech.TypNr = ZeilenTyp.gewählteKategorie
            miKnotenTagDiech.StammNr = -10
            miKnotenTagDiech.SoderA = -10
            miSubKnoten.Text = StringTable.GetString(42650)
            miSubKnoten.Tag = miKnotenTagDiech
            miSubKnoten.Name = StringTable.GetString(45003)
            miSubKnoten.ImageKey = GefGlobales.GefZeilen(28).ZName
            miSubKnoten.SelectedImageKey = GefGlobales.GefZeilen(28).ZName
            miKnoten.Nodes.Add(miSubKnoten)
            ' Second fixed trailing node, with StammNr and SoderA -20 and the other protected
            ' Name.
            miSubKnoten = New TreeNode
            miKnotenTagDiech = New ClKnotenInhalt
            miKnotenTagDiech.TypNr = ZeilenTyp.Frage
            miKnotenTagDiech.StammNr = -20
            miKnotenTagDiech.SoderA = -20
            miSubKnoten.Text = StringTable.GetString(1587)
            miSubKnoten.Tag = miKnotenTagDiech
            miSubKnoten.Name = StringTable.GetString(45007)
            miSubKnoten.ImageKey = GefGlobales.GefZeilen(28).ZName
            miSubKnoten.SelectedImageKey = GefGlobales.GefZeilen(28).ZName
            miKnoten.Nodes.Add(miSubKnoten)

            ' The tree is shown again only after every node is added, then the root is expanded
            ' and selected.
            HazardTree.Visible = True
            HazardTree.Nodes(0).Expand()
            HazardTree.SelectedNode = HazardTree.Nodes(0)
        Catch testDarst As Exception
            lorreVel.clsJvErr.jvErr(testDarst, True, "", "", False, StringTable.GetString(6526))
            Return -1
        End Try
        Return erg
    End Function
    ''' <summary>
    ''' Inserts a new master row and saves it, then takes the stored id as
    ''' GefGlobales.AktuelleGefBUNr and ObjId. It then builds the initial tree: the root, one
    ''' Kategorie node per template row selected by txtGbModule, and the two fixed trailing nodes.
    ''' Exceptions are only reported through jvErr; the caller gets no result.
    ''' </summary>
    Private Sub CreateNewAssessment()
        Try
            Dim erg As Boolean = _assessmentData.HoleDaten(StringTable.GetString(42633), True, False)   'bestimmte Zeile der GefStammtabelle =-1 zur Bearbeitung


            HazardTree.Visible = False

            Dim NeueZeile As DataRow

            NeueZeile = _assessmentData.Tabelle.NewRow()                        'neue Zeile einfügen
            Dim miBearbeiter As String
            miBearbeiter = lorreVel.modShared.HoleglobalenBearbeiter(GefGlobales.GefVerbindung)

            NeueZeile.Item(StringTable.GetString(6286)) = ""                                'alles in die erste Zeile kopieren
            NeueZeile.Item(StringTable.GetString(4858)) = miBearbeiter
            NeueZeile.Item(StringTable.GetString(44737)) = 0
            ' OrgUnit is written only when it is above -1, so -1 means that no organisational unit
            ' applies.
            If OrgUnit > -1 Then NeueZeile.Item(StringTable.GetString(42710)) = OrgUnit
            ' The extra user-id column is set only for one database type; ToUpper makes that
            ' comparison case-insensitive.
            If GefGlobales.GefVerbindung.DBType.ToUpper = StringTable.GetString(20140) Then NeueZeile.Item(StringTable.GetString(42697)) = lorreVel.JVDB.gSQLAktUserID

            _assessmentData.Tabelle.Rows.Add(NeueZeile)
            _assessmentData.Speichern("", Nothing)
            ' After Speichern, the id column of Rows(0) is read, so the loaded table must contain
            ' no row other than the new one at index 0.
            GefGlobales.AktuelleGefBUNr = Int32.Parse(_assessmentData.Tabelle.Rows(0).Item(StringTable.GetString(28334)).ToString)

            ObjId = GefGlobales.AktuelleGefBUNr
            'erzeugen meine neue struktur
            'oberknote Gefährdugsbeurteilung
            HazardTree.BeginUpdate()
            Dim miKnoten As New TreeNode
            Dim miKnotenTag As New ClKnotenInhalt
            miKnotenTag.SoderA = 0                              'level 0
            miKnotenTag.StammNr = GefGlobales.AktuelleGefBUNr               'mandant id im stamm
            miKnotenTag.TypNr = ZeilenTyp.Gefährdungsbeurteilung 'Gef b.ebene
            miKnoten.Tag = miKnotenTag
            miKnoten.Text = ""
            miKnoten.Tag = miKnotenTag
            Dim topName As String = GefGlobales.GefZeilen(1).ZName
            miKnoten.ImageKey = topName
            miKnoten.SelectedImageKey = topName
            HazardTree.Nodes.Add(miKnoten)


            Dim miSubKnoten As TreeNode                               'Räume
            Dim ebeneid As Integer

            Dim GefOrtBeurDatTemp As New lorreVel.DBDaten(GefGlobales.DATBAUNEU)      ' tempory suche
            Dim templateOrdnung As Integer = GefGlobales.gType
            ' The module filter text is concatenated directly into the query and then cleared, so
            ' it is used for exactly one build.
            Dim Sql As String = StringTable.GetString(42746) & txtGbModule & StringTable.GetString(41403)
            txtGbModule = ""                          'nur eimal vergleichen klassenvariable für forms closing da kein manuelles success 

            GefOrtBeurDatTemp.HoleDaten(Sql, True, False)

            ' A counter passed to EinheitinsBaum: the first row gets 0, the second 1, and so on.
            ' The returned id becomes the category's Name, which DeleteSelectedNode later reads as
            ' its key.
            Dim id As Integer = 0
            For Each datarow As DataRow In GefOrtBeurDatTemp.Tabelle.Rows
                ebeneid = Int32.Parse(datarow.Item(StringTable.GetString(41378)).ToString)
                Dim ereugteID As Integer = EinheitinsBaum(ebeneid, id, 0)               'damit es immer korrespondiert eine funktion zur idError proof aller relevanten events
                id += 1
                miSubKnoten = New TreeNode
                miSubKnoten.Text = datarow.Item(StringTable.GetString(6286)).ToString
                'diechen von gewählten kategorien
                miSubKnoten.ImageKey = GefGlobales.GefZeilen(2).ZName
                miSubKnoten.SelectedImageKey = GefGlobales.GefZeilen(2).ZName
                miKnotenTag = New ClKnotenInhalt
                miKnotenTag.SoderA = 0                              'level 0
                miKnotenTag.StammNr = ebeneid               'mandant id im stamm
                miKnotenTag.TypNr = ZeilenTyp.Kategorie 'Gef b.ebene
                miSubKnoten.Tag = miKnotenTag
                miSubKnoten.Name = ereugteID.ToString
                miKnoten.Nodes.Add(miSubKnoten)
                Dim beurDumyChild As New TreeNode
                beurDumyChild.Name = StringTable.GetString(21707)
                beurDumyChild.Text = StringTable.GetString(21707)
                beurDumyChild.Tag = -1
                miSubKnoten.Nodes.Add(beurDumyChild)
            Next

            ' Same fixed trailing nodes as in LoadRiskTree, but both are tagged TypNr Kategorie
            ' here.
            miSubKnoten = New TreeNode                               'Maßnahmen Phantom knoten sorgt für Anzeige im panel und Position unter kategorien
            miKnotenTag = New ClKnotenInhalt
            miKnotenTag.TypNr = ZeilenTyp.Kategorie
            miKnotenTag.StammNr = -10
            miKnotenTag.SoderA = -10
            miSubKnoten.Text = StringTable.GetString(39768)
            miSubKnoten.Tag = miKnotenTag
            miSubKnoten.Name = StringTable.GetString(45003)       'Name kategorie 
            miSubKnoten.ImageKey = GefGlobales.GefZeilen(28).ZName
            miSubKnoten.SelectedImageKey = GefGlobales.GefZeilen(28).ZName

            miKnoten.Nodes.Add(miSubKnoten)

            miSubKnoten = New TreeNode                               'alt Maßnahmen Phantom knoten ist nur platzhalter
            miKnotenTag = New ClKnotenInhalt
            miKnotenTag.TypNr = ZeilenTyp.Kategorie
            miKnotenTag.StammNr = -20
            miKnotenTag.SoderA = -20
            miSubKnoten.Text = StringTable.GetString(1587)
            miSubKnoten.Tag = miKnotenTag
            miSubKnoten.Name = StringTable.GetString(45007)       'Name kategorie 
            miSubKnoten.ImageKey = GefGlobales.GefZeilen(28).ZName
            miSubKnoten.SelectedImageKey = GefGlobales.GefZeilen(28).ZName
            miKnoten.Nodes.Add(miSubKnoten)


            ' Expanding and selecting happen inside BeginUpdate, so EndUpdate repaints the
            ' finished tree once.
            HazardTree.Nodes(0).Expand()
            HazardTree.SelectedNode = HazardTree.Nodes(0)


            HazardTree.EndUpdate()

            HazardTree.Visible = True
        Catch testDarst As Exception
            lorreVel.clsJvErr.jvErr(testDarst, True, "", "", False, StringTable.GetString(6526))
        End Try
    End Sub
    ''' <summary>
    ''' Adds one image per GefZeilen entry under its ZName, loaded from SymboleVerzeichnis joined to
    ''' ZDatei by plain concatenation, so the directory string must end with a separator. One extra
    ''' fixed image is added, then the list is attached. A missing or unreadable file throws; images
    ''' added before it remain, the list is not attached to the tree, and the error is shown.
    ''' </summary>
    Private Sub LoadTreeImages()
        Try
            For Each miGefElement As KeyValuePair(Of Integer, ZeilenTypInhalt) In GefGlobales.GefZeilen
                _symbolImages.Images.Add(miGefElement.Value.ZName, Image.FromFile(GefGlobales.SymboleVerzeichnis & miGefElement.Value.ZDatei))
            Next
            _symbolImages.Images.Add(StringTable.GetString(41433), Image.FromFile(GefGlobales.SymboleVerzeichnis & StringTable.GetString(41424)))
            HazardTree.ImageList = _symbolImages

        Catch testDarst As Exception
            Basisklassen.Globales.Fehlermeldung(testDarst, StringTable.GetString(21582), StringTable.GetString(21627))
        End Try
    End Sub

    ''' <summary>
    ''' Runs on AddButton clicks and only delegates to UpdateNodeView.
    ''' </summary>
    Private Sub OnNodeSelected(sender As Object, e As EventArgs) Handles AddButton.Click
        UpdateNodeView()
    End Sub
    ''' <summary>
    ''' Does nothing below access level 2. On tree level 0 or 1 it applies the module selection and
    ''' refreshes the measure panel; on level 3 it calls EditRisk(True); other levels do nothing.
    ''' With no selected node, the Level access throws, and the error is reported.
    ''' </summary>
    Private Sub UpdateNodeView()
        Select Case _accessLevel
            Case Is < 2
                Return
            Case Else
                Try
                    Select Case HazardTree.SelectedNode.Level
                        Case 1                                  'Beurteilungsknoten
                            ApplyModuleSelection()
                            RefreshMeasurePanel()

                        Case 0
                            ApplyModuleSelection()
                            RefreshMeasurePanel()

                        Case 3                                               'löschen 

                            EditRisk(True)
                    End Select
                Catch testDarst As Exception
                    lorreVel.clsJvErr.jvErr(testDarst, True, "", "", False, StringTable.GetString(6526))
                End Try
        End Select
    End Sub

    Private Sub OnDeleteClick(sender As Object, e As EventArgs) Handles DeleteButton.Click

        DeleteSelectedNode()

    End Sub
    ''' <summary>
    ''' Deletes the data behind the selected node after a confirmation, with one branch per tree
    ''' level. Below access level 2 nothing happens. The fixed trailing nodes and the root are never
    ''' deleted.
    ''' </summary>
    Private Sub DeleteSelectedNode()
        Dim selLevel As Integer = _accessLevel
        Dim selKnotenLevel As Integer = 2 'es wird nie ein Gefährdungsbeurteilungsknoten selktiert sondern ist immer unterknoten
        Select Case selLevel
            Case Is < selKnotenLevel
                Exit Sub
            Case Else
        End Select
        Try
            Dim miGefDatBank As New lorreVel.DBDaten(GefGlobales.GefVerbindung)
            ' Nothing selected, or the root selected: there is nothing to delete.
            If HazardTree.SelectedNode Is Nothing OrElse HazardTree.SelectedNode.Level = 0 Then Exit Sub
            Dim selNode As TreeNode = HazardTree.SelectedNode
            ' When a fixed trailing node is selected, the single entry of liSelKnoten replaces it
            ' if there is exactly one. Otherwise the name check below exits.
            Dim bearZeile As Boolean = selNode.Name = StringTable.GetString(45003) Or selNode.Name = StringTable.GetString(45007)
            Select Case bearZeile
                Case True
                    If liSelKnoten.Count = 1 Then selNode = liSelKnoten.Item(0)
                    If selNode.Name = StringTable.GetString(45003) Or selNode.Name = StringTable.GetString(45007) Then 'platzhalterknoten ist warum auch immer selktiert
                        Exit Sub                                                                        'wenn platzhalte ra dann ausspringen

                    End If
            End Select

            'Gefährdungsknoten ist kategorieknoten immer der 1 parent der eins folgt also nach oben lopen bis parent level 4 und oberknoten gefährdung holen und name raus ziehen
            Dim ggefknote As Integer = -1
            Dim ParentSelKategorieKnoten As TreeNode = selNode
            ' Walks up parents while TypNr is above 3 to reach the category node. Every node on
            ' that path needs a ClKnotenInhalt tag; an integer tag or a Nothing parent throws
            ' inside the Try.
            While DirectCast(ParentSelKategorieKnoten.Tag, ClKnotenInhalt).TypNr > 3

                ParentSelKategorieKnoten = ParentSelKategorieKnoten.Parent 'bis zur kategorieKnotenebene scrollen

            End While
            ' The Name string is implicitly converted to Integer; for example, a Name of "57" puts
            ' 57 at the end of the delete statements below. A non-numeric Name throws and ends in
            ' the Catch.
            ggefknote = ParentSelKategorieKnoten.Name
            ' The case is chosen by the level of selNode, on which the work below is done and
            ' which may have been replaced by the single entry of liSelKnoten.
            Dim selNodLevel As Integer = selNode.Level
            Select Case selNodLevel
                Case 1                                  'Beurteilungsknoten
                    ' Level-1 branch: after confirmation the category is marked as changed while
                    ' it is still in the tree, then only its tree node is removed from the root.
                    ' The panel and the search grid are refreshed, and a neighbour is selected.
                    If MsgBox(StringTable.GetString(41423), MsgBoxStyle.OkCancel, StringTable.GetString(7627)) = MsgBoxResult.Ok Then
                        MarkSelectedNodeChanged()
                        Dim geschwKnoten As TreeNode
                        geschwKnoten = HazardTree.Nodes(0)
                        ' The new selection is the previous sibling when it is also a category;
                        ' otherwise it is the root, which is also the fallback for the first
                        ' category.
                        If selNode.PrevNode IsNot Nothing Then
                            If selNode.PrevNode.Level = 1 Then
                                geschwKnoten = selNode.PrevNode

                            Else
                                geschwKnoten = HazardTree.Nodes(0)
                            End If

                        End If
                        HazardTree.Nodes(0).Nodes.Remove(selNode)

                        RefreshMeasurePanel()
                        ' Clearing DataSource before Tabelleanzeigen forces the result grid to
                        ' rebind to freshly built data.
                        If _searchForm IsNot Nothing Then
                            _searchForm.ResultGrid.DataSource = Nothing
                            _searchForm.ResultGrid.Update()
                            _searchForm.Tabelleanzeigen()
                            _searchForm.ResultGrid.Update()
                        End If
                        HazardTree.SelectedNode = geschwKnoten
                        ' The button state follows the level of the new selection, so it matches
                        ' the node that is now selected, not the removed one.
                        UpdateButtonsForLevel(HazardTree.SelectedNode.Level, ZeilenTyp.Gefährdungsbeurteilung)             'immer objstart 
                        HazardTree.Focus()                                   'fukus damit default keys treffen
                    End If


                Case 3                                               'löschen 
                    ' Level-3 hazard branch. The tree is hidden and _isUpdating is set while
                    ' DeleteHazardData runs. Only when it succeeds are the children reset to one
                    ' placeholder and the category record deleted by SQL. The node is then turned
                    ' back into a plain Gefährdung with the GefZeilen(6) icon, its ancestors
                    ' updated, and it is collapsed.
                    If MsgBox(StringTable.GetString(40966), MsgBoxStyle.OkCancel, StringTable.GetString(7627)) = MsgBoxResult.Ok Then
                        HazardTree.SuspendLayout()
                        HazardTree.Visible = False
                        _isUpdating = True                                      'löschen unterdrucken da wir per Hand obsolet machen zweite selectnode löschmeldung
                        selNode.ExpandAll()
                        If DeleteHazardData(selNode) Then
                            EnsurePlaceholderChild(selNode)
                            Dim SQL As String
                            Dim GefIstId As Integer = DirectCast(selNode.Tag, ClKnotenInhalt).StammNr
                            Dim restGef As String = StringTable.GetString(41086)
                            ' Example: StammNr 12 and category key 57 give the first fixed part,
                            ' then "12", the second fixed part, then "57".
                            SQL = StringTable.GetString(30359) & GefIstId & restGef & ggefknote


                            miGefDatBank.pfcSqlCmd(SQL, False)
                            'Datensatz kategorie merker löschen
                            If _activeMeasureIds.Contains(GefIstId) Then _activeMeasureIds.Remove(GefIstId)

                            DirectCast(selNode.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.Gefährdung
                            selNode.SelectedImageKey = GefGlobales.GefZeilen(6).ZName
                            selNode.ImageKey = GefGlobales.GefZeilen(6).ZName
                            DirectCast(selNode.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.Gefährdung


                            UpdateAncestorNodes(selNode)
                            selNode.Collapse()
                        End If
                        ' Reset whether or not the data delete succeeded, together with layout and
                        ' visibility, so the tree never stays hidden after a confirmed delete.
                        _isUpdating = False
                        HazardTree.ResumeLayout()
                        HazardTree.Visible = True
                        HazardTree.Focus()
                    End If

                Case 4
                    ' Level-4 measure branch. Once DeleteMeasureData succeeds, the node becomes a
                    ' Frage with the GefZeilen(16) icon and keeps its place in the tree.
                    If MsgBox(StringTable.GetString(41070), MsgBoxStyle.OkCancel, StringTable.GetString(7627)) = MsgBoxResult.Ok Then
                        HazardTree.SuspendLayout()
                        HazardTree.Visible = False
                        _isUpdating = True                                      'löschen unterdrucken da wir per Hand obsolet machen zweite selectnode löschmeldung
                        selNode.ExpandAll()
                        If DeleteMeasureData(selNode) Then
                            EnsurePlaceholderChild(selNode)
                            DirectCast(selNode.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.Frage
                            selNode.SelectedImageKey = GefGlobales.GefZeilen(16).ZName
                            selNode.ImageKey = GefGlobales.GefZeilen(16).ZName
                            DirectCast(selNode.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.Frage

                            ' selNode is still a child of its parent here, so a count of 1 means
                            ' it was the parent hazard's only measure. Only then are the parent's
                            ' category record and its id in _activeMeasureIds removed as well.
                            If selNode.Parent.Nodes.Count = 1 Then
                                Dim SQL As String
                                Dim GefIstId As Integer = DirectCast(selNode.Parent.Tag, ClKnotenInhalt).StammNr
                                Dim restGef As String = StringTable.GetString(41195)
                                SQL = StringTable.GetString(41132) & GefIstId & restGef & ggefknote

                                miGefDatBank.pfcSqlCmd(SQL, False)
                                'eigener kategorie (vorstfahrsystem) knoten wenn alle Unterknoten weg sind
                                'Datensatz kategorie merker löschen
                                If _activeMeasureIds.Contains(GefIstId) Then _activeMeasureIds.Remove(GefIstId)
                            End If
                            UpdateAncestorNodes(selNode)
                            selNode.Collapse()
                        End If
                        _isUpdating = False
                        HazardTree.ResumeLayout()
                        HazardTree.Visible = True
                        HazardTree.Focus()


                    End If


                ' Level-2 category branch: after ExpandAll, each child hazard is deleted, and its
                ' category record and _activeMeasureIds entry are removed when that succeeds. The
                ' category itself is reset to one placeholder, the GefZeilen(4) icon and TypNr
                ' Gefährdungsfaktor, regardless of how many child deletes succeeded.
                Case 2
                    If MsgBox(StringTable.GetString(41755), MsgBoxStyle.OkCancel, StringTable.GetString(7627)) = MsgBoxResult.Ok Then
                        HazardTree.SuspendLayout()
                        HazardTree.Visible = False
                        _isUpdating = True                                      'löschen unterdrucken da wir per Hand obsolet machen zweite selectnode löschmeldung
                        selNode.ExpandAll()
                        For Each gefAbfrage As TreeNode In selNode.Nodes
                            If DeleteHazardData(gefAbfrage) Then
                                Dim SQL As String
                                Dim GefIstId As Integer = DirectCast(gefAbfrage.Tag, ClKnotenInhalt).StammNr
                                Dim restGef As String = StringTable.GetString(41195)
                                SQL = StringTable.GetString(30359) & GefIstId & restGef & ggefknote

                                miGefDatBank.pfcSqlCmd(SQL, False)
                                'Datensatz kategorie merker lösche
                                If _activeMeasureIds.Contains(GefIstId) Then _activeMeasureIds.Remove(GefIstId)
                            End If
                        Next
                        EnsurePlaceholderChild(selNode)
                        selNode.SelectedImageKey = GefGlobales.GefZeilen(4).ZName


                        selNode.ImageKey = GefGlobales.GefZeilen(4).ZName
                        DirectCast(selNode.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.Gefährdungsfaktor
                        UpdateAncestorNodes(selNode)
                        selNode.Collapse()
                        _isUpdating = False
                        HazardTree.ResumeLayout()

                        HazardTree.Visible = True
                        HazardTree.Focus()
                    End If

                ' Deeper levels and placeholders fall through without any action.
                Case Else
            End Select
        Catch testDarst As Exception
            lorreVel.clsJvErr.jvErr(testDarst, True, "", "", False, StringTable.GetString(6526))
        End Try

    End Sub


    ''' <summary>
    ''' Removes children from the last index down until none remain, then adds the same placeholder
    ''' that the tree builders use. For example, three children are removed at indexes 2, 1 and 0,
    ''' and the node ends with exactly one placeholder, so its expand arrow stays visible.
    ''' </summary>
    Private Sub EnsurePlaceholderChild(ByVal miKn As TreeNode)
        Try
            Dim KnotenNamen As Integer
            While miKn.Nodes.Count > 0      'noch ein kind dann löschen bis 0
                KnotenNamen = miKn.Nodes.Count
                miKn.Nodes.Remove(miKn.Nodes(KnotenNamen - 1))
            End While
            Dim dumyChild As New TreeNode
            dumyChild.Name = StringTable.GetString(21707)
            dumyChild.Text = StringTable.GetString(21707)
            dumyChild.Tag = -1
            miKn.Nodes.Add(dumyChild)

        Catch testDarst As Exception
            lorreVel.clsJvErr.jvErr(testDarst, True, "", "", False, StringTable.GetString(6526))
        End Try
    End Sub
End Class
