' Copies a hierarchy of records from a source connection into new records created through
' InsertRecord, and keeps the form's module tree and editing controls in step.
' ImportDatabaseEntries reads the children of a source id, creates one new record per child under
' a target id, and hands each source/new id pair down to ImportEntriesForServer and
' SyncDatabaseEntries. ImportEntriesForServer repeats this one level lower and passes each pair to
' SyncConnectionSettings, which copies detail data onto the new record in AppGlobals.FDB. Each
' level reads either through AppGlobals.SecondaryConnection or through the passed connection z,
' depending on whether z points at the same data source or database. RenumberTreeNodes writes
' sibling positions back into three DataTables, AlsSqlWert formats values as SQL literal text, and
' the remaining helpers switch controls and delete checked entries.
Imports System.Globalization
Imports lorreVel

Partial Public Class frmSigeModuleditor
    Inherits Form

    ''' <summary>
    ''' Only acts in edit mode 2, where each menu item mirrors the Enabled state of one button
    ''' (HelpMenuItem mirrors BrowseButton.Visible instead); in every other mode the menu items keep
    ''' whatever state they had.
    ''' </summary>
    Private Sub UpdateMenuState()
        If _editMode = 2 Then
            EditMenuItem.Enabled = AddButton.Enabled
            DeleteMenuItem.Enabled = RemoveButton.Enabled
            ExportMenuItem.Enabled = RefreshButton.Enabled
            RefreshMenuItem.Enabled = DeleteButton.Enabled
            ImportMenuItem.Enabled = RenameButton.Enabled
            HelpMenuItem.Enabled = BrowseButton.Visible
        End If
    End Sub

    ''' <summary>
    ''' Copies the child rows of source id als as new records under target id bis, one level of the
    ''' hierarchy. Each new id returned by InsertRecord becomes the parent for the next level, so
    ''' the whole subtree is rebuilt top-down. Any exception is reported through clsJvErr.jvErr and
    ''' ends the loop, and records inserted before it stay in place.
    ''' </summary>
    Private Sub ImportDatabaseEntries(ByVal als As Integer, ByVal bis As Integer, ByRef z As lorreVel.DatenbankVerbindung)
        Try
            Dim gleich As Boolean = False
            ' For one DBType value the connections count as equal when their DataSource matches,
            ' otherwise when their Database name matches; String.Equals compares ordinally and
            ' case-sensitively.
            If String.Equals(AppGlobals.SecondaryConnection.DBType, ResourceStrings.LookupString(36317)) Then
                gleich = String.Equals(z.Verbindung.DataSource, AppGlobals.SecondaryConnection.Verbindung.DataSource)
            Else
                gleich = String.Equals(z.Verbindung.Database, AppGlobals.SecondaryConnection.Verbindung.Database)
            End If
            ' When z is the same store as the secondary connection, rows come from
            ' SecondaryConnection with one query and column set; otherwise they come through z
            ' with a different query and different column names.
            If gleich Then
                Dim db As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)

                db.HoleDaten(ResourceStrings.LookupString(444623) & als.ToString, True, False)
                For Each ds As DataRow In db.Tabelle.Rows
                    Dim uebknId As Integer
                    ' A DBNull or non-numeric value gives an empty or unparsable string, so -1 is
                    ' passed to InsertRecord instead of raising an exception.
                    If Not Integer.TryParse(ds.Item(ResourceStrings.LookupString(444432)).ToString, uebknId) Then uebknId = -1
                    ' InsertRecord returns the id of the newly created record; that id is what
                    ' both recursive calls below receive as their target.
                    Dim neuId As Integer = InsertRecord(ResourceStrings.LookupString(7962),
                                                        bis,
                                                        ds.Item(ResourceStrings.LookupString(9679)).ToString,
                                                        uebknId)
                    ' CInt on the column text throws for DBNull or non-numeric values, which jumps
                    ' to the Catch and skips the remaining rows.
                    ImportEntriesForServer(CInt(ds.Item(ResourceStrings.LookupString(57578)).ToString),
                                           neuId, z)
                    SyncDatabaseEntries(CInt(ds.Item(ResourceStrings.LookupString(40922)).ToString),
                                        neuId, z)
                Next
            Else
                Dim db As New lorreVel.DBDaten(z)

                db.HoleDaten(ResourceStrings.LookupString(444442) & als.ToString, True, False)
                For Each ds As DataRow In db.Tabelle.Rows
                    ' Unlike the other branch, the fourth argument here goes through CInt with no
                    ' -1 fallback, so an empty value aborts the import.
                    Dim neuId As Integer = InsertRecord(ResourceStrings.LookupString(7962),
                                                        bis,
                                                        ds.Item(ResourceStrings.LookupString(58316)).ToString,
                                                        CInt(ds.Item(ResourceStrings.LookupString(98227)).ToString))
                    ' Both calls below receive the same source column value, read twice.
                    ImportEntriesForServer(CInt(ds.Item(ResourceStrings.LookupString(95363)).ToString),
                                           neuId, z)
                    SyncDatabaseEntries(CInt(ds.Item(ResourceStrings.LookupString(95363)).ToString),
                                        neuId, z)
                Next
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(506), ResourceStrings.LookupString(506), False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as ImportDatabaseEntries one level deeper: creates one record per source child
    ''' under bis, then hands the source id and new id to SyncConnectionSettings for the detail
    ''' data.
    ''' </summary>
    Private Sub ImportEntriesForServer(ByVal als As Integer,
                  ByVal bis As Integer,
                  ByRef z As lorreVel.DatenbankVerbindung)
        Try
            Dim gleich As Boolean = False
            If String.Equals(AppGlobals.SecondaryConnection.DBType, ResourceStrings.LookupString(36317)) Then
                gleich = String.Equals(z.Verbindung.DataSource, AppGlobals.SecondaryConnection.Verbindung.DataSource)
            Else
                gleich = String.Equals(z.Verbindung.Database, AppGlobals.SecondaryConnection.Verbindung.Database)
            End If
            If gleich Then
                Dim db As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)

                ' The query text is built from two looked-up fragments with als concatenated
                ' between them; als is an Integer, so only digits enter the SQL.
                db.HoleDaten(ResourceStrings.LookupString(444521) & als & ResourceStrings.LookupString(444862), True, False)
                For Each ds As DataRow In db.Tabelle.Rows
                    Dim uebknId As Integer
                    ' A failed parse, including DBNull, stores -1 so InsertRecord still receives a
                    ' value.
                    Dim ok As Boolean = Integer.TryParse(ds.Item(ResourceStrings.LookupString(444844)).ToString, uebknId)
                    If Not ok Then uebknId = -1
                    Dim neuId As Integer = InsertRecord(ResourceStrings.LookupString(7964),
                                                        bis,
                                                        ds.Item(ResourceStrings.LookupString(9488)).ToString,
                                                        uebknId)
                    SyncConnectionSettings(CInt(ds.Item(ResourceStrings.LookupString(37965)).ToString),
                                           neuId, z)
                Next
            Else
                Dim db As New lorreVel.DBDaten(z)

                db.HoleDaten(ResourceStrings.LookupString(164259) & als, True, False)
                For Each ds As DataRow In db.Tabelle.Rows
                    Dim uebknId As Integer
                    If Not Integer.TryParse(ds.Item(ResourceStrings.LookupString(97785)).ToString, uebknId) Then uebknId = -1
                    Dim neuId As Integer = InsertRecord(ResourceStrings.LookupString(7964),
                                                        bis,
                                                        ds.Item(ResourceStrings.LookupString(58912)).ToString,
                                                        uebknId)
                    SyncConnectionSettings(CInt(ds.Item(ResourceStrings.LookupString(59192)).ToString),
                                           neuId, z)
                Next
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(506), ResourceStrings.LookupString(506), False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Copies the detail data of source record als onto target record bis in AppGlobals.FDB. It
    ''' takes one of three paths: the source is the secondary connection; the source and FDB are of
    ''' the same DBType kind; or they are of different kinds. Each path ends by copying two fields
    ''' from a source row into the first row loaded for bis and saving it.
    ''' </summary>
    Private Sub SyncConnectionSettings(ByVal als As Integer,
                  ByVal bis As Integer,
                  ByRef z As lorreVel.DatenbankVerbindung)
        Try
            Dim qName As String
            Dim qFlag As Boolean
            ' qName holds the DataSource for one DBType and the Database name otherwise; qFlag
            ' records which of the two it holds so it can be compared with aFlag later.
            If String.Equals(z.DBType.ToUpper, ResourceStrings.LookupString(36317)) Then
                qName = z.Verbindung.DataSource
                qFlag = True
            Else
                qName = z.Verbindung.Database
                qFlag = False
            End If

            Dim vName As String
            If String.Equals(AppGlobals.SecondaryConnection.DBType.ToUpper, ResourceStrings.LookupString(36317)) Then
                vName = AppGlobals.SecondaryConnection.Verbindung.DataSource
            Else
                vName = AppGlobals.SecondaryConnection.Verbindung.Database
            End If

            Dim aName As String
            Dim aFlag As Boolean
            If String.Equals(AppGlobals.FDB.DBType.ToUpper, ResourceStrings.LookupString(36317)) Then
                aName = AppGlobals.FDB.Verbindung.DataSource
                aFlag = True
            Else
                aName = AppGlobals.FDB.Verbindung.Database
                aFlag = False
            End If

            Dim praefix As String
            If String.Equals(qName, vName) Then
            ElseIf String.Equals(qName, aName) Then
                praefix = ""
            Else
                praefix = ResourceStrings.LookupString(172610) & qName & ResourceStrings.LookupString(44378)
            End If

            ' adr holds the target row for bis. Later code writes to Rows(0), so an empty result
            ' raises an exception that the Catch reports.
            Dim adr As New lorreVel.DBDaten(AppGlobals.FDB)
            adr.HoleDaten(ResourceStrings.LookupString(444208) & bis.ToString, True, False)
            Dim cmd As New lorreVel.DBDaten(AppGlobals.FDB)

            ' When the source is the secondary store, the target is filled by three SQL commands
            ' run against FDB. Each command is built from bis, the secondary connection's
            ' DataSource or Database, and als.
            If String.Equals(qName, vName) Then
                If String.Equals(AppGlobals.SecondaryConnection.DBType.ToUpper, ResourceStrings.LookupString(36317)) Then
                    cmd.pfcSqlCmd(ResourceStrings.LookupString(444822) & bis & ResourceStrings.LookupString(444902) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(401505) & als, False)
                    cmd.pfcSqlCmd(ResourceStrings.LookupString(97649) & bis & ResourceStrings.LookupString(444874) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(401505) & als, False)
                    cmd.pfcSqlCmd(ResourceStrings.LookupString(444702) & bis & ResourceStrings.LookupString(444736) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(401505) & als, False)
                Else
                    cmd.pfcSqlCmd(ResourceStrings.LookupString(444822) & bis & ResourceStrings.LookupString(446202) & AppGlobals.SecondaryConnection.Verbindung.Database & ResourceStrings.LookupString(446171) & als, False)
                    cmd.pfcSqlCmd(ResourceStrings.LookupString(97649) & bis & ResourceStrings.LookupString(445989) & AppGlobals.SecondaryConnection.Verbindung.Database & ResourceStrings.LookupString(445957) & als, False)
                    cmd.pfcSqlCmd(ResourceStrings.LookupString(444702) & bis & ResourceStrings.LookupString(446063) & AppGlobals.SecondaryConnection.Verbindung.Database & ResourceStrings.LookupString(446376) & als, False)
                End If
                ' Rows(0) assumes the source id exists; two of its columns are copied into the
                ' target row and saved at once.
                Dim quelle As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
                quelle.HoleDaten(ResourceStrings.LookupString(446463) & als.ToString, True, False)
                Dim qZeile As DataRow = quelle.Tabelle.Rows(0)
                adr.Tabelle.Rows(0).Item(ResourceStrings.LookupString(95288)) = qZeile.Item(ResourceStrings.LookupString(412389))
                adr.Tabelle.Rows(0).Item(ResourceStrings.LookupString(97781)) = qZeile.Item(ResourceStrings.LookupString(2688))
                adr.Speichern("", Nothing)
            Else
                ' quellVerweis is text naming the source store, built from DataSource for one
                ' DBType and from Servername plus Database otherwise. Only the third query below
                ' uses it.
                Dim quellVerweis As String
                If String.Equals(z.DBType.ToUpper, ResourceStrings.LookupString(36317)) Then
                    quellVerweis = ResourceStrings.LookupString(98146) & z.Verbindung.DataSource & ResourceStrings.LookupString(98134)
                Else
                    quellVerweis = ResourceStrings.LookupString(92940) & z.Servername & ResourceStrings.LookupString(36059) & z.Verbindung.Database & ResourceStrings.LookupString(92938)
                End If

                ' True when qFlag and aFlag are equal, meaning the source and FDB name their
                ' stores the same way; for example, qFlag True with aFlag False takes the
                ' DataTable copy in the Else branch.
                If (qFlag And aFlag) Or (Not qFlag And Not aFlag) Then
                    Dim frm As New lorreVel.DBDaten(z)
                    ' Each source row read through z becomes one SQL command run on FDB, with
                    ' column 0 going through AlsSqlWert and column 1 going through the quoting
                    ' below.
                    frm.HoleDaten(ResourceStrings.LookupString(36162) & bis & ResourceStrings.LookupString(446401) & als, True, False)
                    For Each ds As DataRow In frm.Tabelle.Rows
                        Dim wert As String = ""
                        ' DBNull becomes a looked-up literal. Any other value is always treated as
                        ' text: it is wrapped in the looked-up delimiter q with every q inside
                        ' doubled, so a<q>b becomes <q>a<q><q>b<q>, even for numbers.
                        If ds(1) Is DBNull.Value Then
                            wert = ResourceStrings.LookupString(95157)
                        Else
                            wert = ResourceStrings.LookupString(22239) & ds(1).ToString.Replace(ResourceStrings.LookupString(22239), ResourceStrings.LookupString(22239) & ResourceStrings.LookupString(22239)) & ResourceStrings.LookupString(22239)
                        End If
                        cmd.pfcSqlCmd(ResourceStrings.LookupString(446233) & AlsSqlWert(ds(0)) & ResourceStrings.LookupString(19217) & wert & ResourceStrings.LookupString(54824), False)
                    Next

                    frm.HoleDaten(ResourceStrings.LookupString(36162) & bis & ResourceStrings.LookupString(90270) & als, True, False)
                    For Each ds As DataRow In frm.Tabelle.Rows
                        Dim wert As String = ""
                        If ds(1) Is DBNull.Value Then
                            wert = ResourceStrings.LookupString(95157)
                        Else
                            ' This loop uses AlsSqlWert for column 1, so numbers and booleans stay
                            ' unquoted, unlike the first loop.
                            wert = AlsSqlWert(ds(1))
                        End If
                        cmd.pfcSqlCmd(ResourceStrings.LookupString(446293) & AlsSqlWert(ds(0)) & ResourceStrings.LookupString(19217) & wert & ResourceStrings.LookupString(54824), False)
                    Next

                    frm.HoleDaten(ResourceStrings.LookupString(36162) & bis & ResourceStrings.LookupString(445604) & quellVerweis & ResourceStrings.LookupString(445593) & als, True, False)
                    For Each ds As DataRow In frm.Tabelle.Rows
                        Dim wert As String = ""
                        If ds(1) Is DBNull.Value Then
                            wert = ResourceStrings.LookupString(95157)
                        Else
                            wert = AlsSqlWert(ds(1))
                        End If
                        cmd.pfcSqlCmd(ResourceStrings.LookupString(445693) & AlsSqlWert(ds(0)) & ResourceStrings.LookupString(19217) & wert & ResourceStrings.LookupString(54824), False)
                    Next

                    ' Rows here have four columns: column 0 goes through AlsSqlWert, while columns
                    ' 1 to 3 are always quoted as text or replaced by the null literal.
                    frm.HoleDaten(ResourceStrings.LookupString(36162) & bis & ResourceStrings.LookupString(445644) & als, True, False)
                    For Each ds As DataRow In frm.Tabelle.Rows
                        Dim wert1 As String
                        If ds(1) Is DBNull.Value Then
                            wert1 = ResourceStrings.LookupString(95157)
                        Else
                            wert1 = ResourceStrings.LookupString(22239) & ds(1).ToString.Replace(ResourceStrings.LookupString(22239), ResourceStrings.LookupString(22239) & ResourceStrings.LookupString(22239)) & ResourceStrings.LookupString(22239)
                        End If
                        Dim wert2 As String
                        If ds(2) Is DBNull.Value Then
                            wert2 = ResourceStrings.LookupString(95157)
                        Else
                            wert2 = ResourceStrings.LookupString(22239) & ds(2).ToString.Replace(ResourceStrings.LookupString(22239), ResourceStrings.LookupString(22239) & ResourceStrings.LookupString(22239)) & ResourceStrings.LookupString(22239)
                        End If
                        Dim wert3 As String
                        If ds(3) Is DBNull.Value Then
                            wert3 = ResourceStrings.LookupString(95157)
                        Else
                            wert3 = ResourceStrings.LookupString(22239) & ds(3).ToString.Replace(ResourceStrings.LookupString(22239), ResourceStrings.LookupString(22239) & ResourceStrings.LookupString(22239)) & ResourceStrings.LookupString(22239)
                        End If
                        cmd.pfcSqlCmd(ResourceStrings.LookupString(445561) & AlsSqlWert(ds(0)) & ResourceStrings.LookupString(19217) & wert1 & ResourceStrings.LookupString(19217) & wert2 & ResourceStrings.LookupString(19217) & wert3 & ResourceStrings.LookupString(54824), False)
                    Next
                Else
                    ' When the two stores are of different kinds, rows are copied through
                    ' DataTables instead of SQL text. In each of the four blocks the target table
                    ' comes from FDB (HoleDaten with False), the source rows for als come through
                    ' z, each new row has its key column set to bis plus the listed columns
                    ' copied, and Speichern persists the additions.
                    Dim neu As DataRow
                    Dim ziel1 As New lorreVel.DBDaten(AppGlobals.FDB)
                    ziel1.HoleDaten(ResourceStrings.LookupString(445866), False, False)
                    Dim quelle1 As New lorreVel.DBDaten(z)
                    quelle1.HoleDaten(ResourceStrings.LookupString(445941) & als, True, False)
                    For Each ds As DataRow In quelle1.Tabelle.Rows
                        neu = ziel1.Tabelle.NewRow
                        neu(ResourceStrings.LookupString(59192)) = bis
                        neu(ResourceStrings.LookupString(179957)) = ds(ResourceStrings.LookupString(179957))
                        ziel1.Tabelle.Rows.Add(neu)
                    Next
                    ziel1.Speichern("", Nothing)

                    Dim ziel2 As New lorreVel.DBDaten(AppGlobals.FDB)
                    ziel2.HoleDaten(ResourceStrings.LookupString(445916), False, False)
                    Dim quelle2 As New lorreVel.DBDaten(z)
                    quelle2.HoleDaten(ResourceStrings.LookupString(445735) & als, True, False)
                    For Each ds As DataRow In quelle2.Tabelle.Rows
                        neu = ziel2.Tabelle.NewRow
                        neu(ResourceStrings.LookupString(59192)) = bis
                        neu(ResourceStrings.LookupString(40357)) = ds(ResourceStrings.LookupString(40357))
                        ziel2.Tabelle.Rows.Add(neu)
                    Next
                    ziel2.Speichern("", Nothing)

                    Dim ziel3 As New lorreVel.DBDaten(AppGlobals.FDB)
                    ziel3.HoleDaten(ResourceStrings.LookupString(445710), False, False)
                    Dim quelle3 As New lorreVel.DBDaten(z)
                    quelle3.HoleDaten(ResourceStrings.LookupString(445801) & als, True, False)
                    For Each ds As DataRow In quelle3.Tabelle.Rows
                        neu = ziel3.Tabelle.NewRow
                        neu(ResourceStrings.LookupString(59192)) = bis
                        neu(ResourceStrings.LookupString(40357)) = ds(ResourceStrings.LookupString(40357))
                        ziel3.Tabelle.Rows.Add(neu)
                    Next
                    ziel3.Speichern("", Nothing)

                    Dim ziel4 As New lorreVel.DBDaten(AppGlobals.FDB)
                    ziel4.HoleDaten(ResourceStrings.LookupString(438960), False, False)
                    Dim quelle4 As New lorreVel.DBDaten(z)
                    quelle4.HoleDaten(ResourceStrings.LookupString(438937) & als, True, False)
                    For Each ds As DataRow In quelle4.Tabelle.Rows
                        neu = ziel4.Tabelle.NewRow
                        neu(ResourceStrings.LookupString(59192)) = bis
                        neu(ResourceStrings.LookupString(95727)) = ds(ResourceStrings.LookupString(95727))
                        neu(ResourceStrings.LookupString(179780)) = ds(ResourceStrings.LookupString(179780))
                        neu(ResourceStrings.LookupString(179785)) = ds(ResourceStrings.LookupString(179785))
                        ziel4.Tabelle.Rows.Add(neu)
                    Next
                    ziel4.Speichern("", Nothing)
                End If

                ' Every path except the secondary one ends here: it reads the source record's row,
                ' copies two columns into adr's first row, and saves it. An empty result at
                ' Rows(0) raises an exception into the Catch.
                Dim herkunft As New lorreVel.DBDaten(z)
                herkunft.HoleDaten(ResourceStrings.LookupString(439022) & als.ToString, True, False)
                Dim hZeile As DataRow = herkunft.Tabelle.Rows(0)
                adr.Tabelle.Rows(0).Item(ResourceStrings.LookupString(438833)) = hZeile.Item(ResourceStrings.LookupString(438819))
                adr.Tabelle.Rows(0).Item(ResourceStrings.LookupString(97781)) = hZeile.Item(ResourceStrings.LookupString(97781))
                adr.Speichern("", Nothing)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(506), ResourceStrings.LookupString(506), False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Writes 1-based positions into the DataTables for the sibling list that contains e. The first
    ''' character of e.Name picks the table and column, and the rest of each sibling's name is the
    ''' key for Rows.Find. For example, siblings named &lt;p&gt;7, &lt;p&gt;3, &lt;p&gt;9 give the
    ''' rows with keys 7, 3 and 9 the values 1, 2 and 3.
    ''' </summary>
    Private Sub RenumberTreeNodes(ByVal e As System.Windows.Forms.TreeNode,
                    ByVal uebknoten As DBDaten,
                    ByVal agsnoten As DBDaten,
                    ByVal vznoten As DBDaten)
        Dim val As String = ""
        Dim uknTyp As String = ""
        Dim uknId As String = ""
        Dim tty As String = ""
        Try
            Dim sid As String = ""
            ' val is taken from e alone and used for every sibling, so all siblings are treated as
            ' one type; uknTyp, uknId and tty are set here but the loop uses only val.
            val = Mid(e.Name, 1, 1)
            Select Case val
                Case ResourceStrings.LookupString(7966)
                    uknTyp = ResourceStrings.LookupString(444645)
                    uknId = ResourceStrings.LookupString(47103)
                    tty = ResourceStrings.LookupString(177429)
                Case ResourceStrings.LookupString(7962)
                    uknTyp = ResourceStrings.LookupString(444652)
                    uknId = ResourceStrings.LookupString(95363)
                    tty = ResourceStrings.LookupString(98227)
                Case ResourceStrings.LookupString(7964)
                    uknTyp = ResourceStrings.LookupString(444636)
                    uknId = ResourceStrings.LookupString(59192)
                    tty = ResourceStrings.LookupString(97785)
            End Select

            Dim rng As Integer = 1
            Dim Kind As System.Windows.Forms.TreeNode
            Dim nkn As System.Windows.Forms.TreeNode = e.Parent
            ' A top-level node has no parent, so numbering starts at the first root node of
            ' ModuleTree.
            If nkn Is Nothing Then
                Kind = ModuleTree.Nodes(0)
            Else
                Kind = nkn.Nodes(0)
            End If

            Do Until Kind Is Nothing
                sid = Mid(Kind.Name, 2)
                Select Case val
                    Case ResourceStrings.LookupString(7966)
                        ' Rows.Find needs a primary key on the table. A missing key returns
                        ' Nothing, and the resulting exception ends the numbering through the
                        ' Catch.
                        uebknoten.Tabelle.Rows.Find(sid).Item(ResourceStrings.LookupString(177429)) = rng
                    Case ResourceStrings.LookupString(7962)
                        agsnoten.Tabelle.Rows.Find(sid).Item(ResourceStrings.LookupString(98227)) = rng
                    Case ResourceStrings.LookupString(7964)
                        vznoten.Tabelle.Rows.Find(sid).Item(ResourceStrings.LookupString(97785)) = rng
                End Select
                ' Each call renumbers the whole sibling list of its node, so a child level is
                ' numbered once per child; each pass assigns the same values.
                For Each ekn As System.Windows.Forms.TreeNode In Kind.Nodes
                    RenumberTreeNodes(ekn, uebknoten, agsnoten, vznoten)
                Next
                Kind = Kind.NextNode
                rng = rng + 1
            Loop
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(506), ResourceStrings.LookupString(506), False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Turns a value into SQL literal text. Numeric and Boolean type codes are formatted with the
    ''' invariant culture, so 1.5 stays "1.5" under any UI culture and True becomes "True".
    ''' Everything else, including dates and DBNull, goes through ToString and is wrapped in the
    ''' looked-up delimiter with inner delimiters doubled. A Nothing argument throws at GetType.
    ''' </summary>
    Private Shared Function AlsSqlWert(ByVal v As Object) As String
        Select Case Type.GetTypeCode(v.GetType)
            Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16,
                 TypeCode.Int32, TypeCode.UInt32, TypeCode.Int64, TypeCode.UInt64,
                 TypeCode.Single, TypeCode.Double, TypeCode.Decimal, TypeCode.Boolean
                Return Convert.ToString(v, CultureInfo.InvariantCulture)
        End Select
        Dim q As String = ResourceStrings.LookupString(22239)
        Return q & v.ToString.Replace(q, q & q) & q
    End Function

    ''' <summary>
    ''' Searches ModuleTree at every depth for nodes whose Name equals val and returns the first
    ''' match, or Nothing if there is none.
    ''' </summary>
    Private Function FindNodeByKey(ByVal val As String) As TreeNode
        Dim wert As TreeNode() = ModuleTree.Nodes.Find(val, True)
        If wert.Length > 0 Then
            Return wert(0)
        Else
            Return Nothing
        End If

    End Function
    ''' <summary>
    ''' The list box and export button change only in edit mode 2. Disabling in any mode also
    ''' empties TypeComboBox's items and text.
    ''' </summary>
    Private Sub SetEditingEnabled(ByVal valu As Boolean)
        If _editMode = 2 Then
            ItemListBox.Enabled = valu
            ExportButton.Enabled = valu
        End If
        If valu = False Then
            TypeComboBox.Items.Clear()
            TypeComboBox.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Deletes the stored rows of every checked node after the user confirms, then removes the
    ''' selected entry from ItemListBox2. Having no selection shows a message; having no checked ids
    ''' or answering No returns silently.
    ''' </summary>
    Private Sub DeleteSelectedEntries()
        Dim dieser = ItemListBox2.SelectedIndex
        If dieser = -1 Then
            MsgBox(ResourceStrings.LookupString(445051), vbInformation, ResourceStrings.LookupString(64))
            Return
        End If

        Dim asl As List(Of Integer) = GetCheckedNodeIds()
        If asl.Count = 0 Then Return
        Dim nom As String = ItemListBox2.SelectedItem.ToString
        ' The selected text is split by position: three characters after the first looked-up
        ' prefix, then the remainder after that prefix, a second looked-up text and those three
        ' characters.
        Dim nmr As String = Mid(nom, ResourceStrings.LookupString(449128).Length + 1, 3)
        Dim ize As String = Mid(nom, ResourceStrings.LookupString(449128).Length + ResourceStrings.LookupString(449123).Length + 3 + 1)
        Dim nmz As String = nmr & ResourceStrings.LookupString(34798) & ize
        If MsgBox(ResourceStrings.LookupString(445123), vbYesNo, ResourceStrings.LookupString(103)) <> vbYes Then Return

        Try
            Dim adr As New lorreVel.DBDaten(AppGlobals.FDB)
            For Each arsc As Integer In asl
                ' Each checked id is loaded into the same DBDaten and saved on its own, so an id
                ' with no rows is skipped, and a failure later in the list leaves the earlier
                ' deletions saved.
                adr.HoleDaten(ResourceStrings.LookupString(445306) & arsc.ToString, True, False)
                If adr.AnzahlZeilen = 0 Then Continue For
                For j As Integer = 0 To adr.AnzahlZeilen - 1
                    adr.Tabelle.Rows(j).Delete()
                Next
                adr.Speichern()
            Next

            ' The list entry is removed only after every id has been processed; dieser was
            ' captured before the confirmation dialog, so it still points to the entry the user
            ' chose.
            ItemListBox2.Items.RemoveAt(dieser)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(506), ResourceStrings.LookupString(506), False, ResourceStrings.LookupString(64))
        End Try
    End Sub

End Class
