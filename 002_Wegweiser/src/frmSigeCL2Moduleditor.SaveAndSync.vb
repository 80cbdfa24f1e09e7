Imports lorreVel.ModulGlobals
Imports SigeCl.crs
Imports lorreVel

Partial Public Class frmSigeCL2Moduleditor
    Inherits System.Windows.Forms.Form

    Private Function SaveEntry(ByVal typ As String, ByVal nB As Integer, ByRef objName As String, ByVal sortNr As Integer) As Integer
        Try
            Dim strName As String = ""
            Dim refField As String = ""
            Dim strField As String = ""
            Dim loopField As String = ""
            Dim idField As String = ""
            Select Case typ
                Case ResourceStrings.LookupString(7966)
                    strName = ResourceStrings.LookupString(186332)
                    strField = ResourceStrings.LookupString(47103)
                    loopField = ResourceStrings.LookupString(58310)
                    idField = ResourceStrings.LookupString(177429)
                Case ResourceStrings.LookupString(7962)
                    strName = ResourceStrings.LookupString(186304)
                    refField = ResourceStrings.LookupString(47103)
                    strField = ResourceStrings.LookupString(95363)
                    loopField = ResourceStrings.LookupString(58316)
                    idField = ResourceStrings.LookupString(98227)
                    objName = BuildUniqueName(objName, nB)
                Case ResourceStrings.LookupString(7964)
                    strName = ResourceStrings.LookupString(186173)
                    refField = ResourceStrings.LookupString(95363)
                    strField = ResourceStrings.LookupString(59192)
                    loopField = ResourceStrings.LookupString(58912)
                    idField = ResourceStrings.LookupString(97785)
                    objName = BuildUniqueNameVariant(objName, nB)
            End Select
            Dim dbt As lorreVel.DBDaten
            dbt = New lorreVel.DBDaten(AppGlobals.FDB)
            dbt.HoleDaten(ResourceStrings.LookupString(186556) & strName & ResourceStrings.LookupString(77895) & strField & ResourceStrings.LookupString(177437), False, False)
            Dim neuRow As DataRow
            neuRow = dbt.Tabelle.NewRow
            If String.Equals(typ, ResourceStrings.LookupString(7966)) Then
                neuRow(ResourceStrings.LookupString(57376)) = AppGlobals.ProductName
            Else
                neuRow(refField) = nB
            End If
            Dim tempId As Integer = DatabaseMaintenance.CheckMinimumVersion(strName, strField, 100001)
            neuRow(0) = tempId
            neuRow(loopField) = objName
            neuRow(idField) = sortNr
            dbt.Tabelle.Rows.Add(neuRow)
            dbt.Speichern("", Nothing)
            Return tempId
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    Private Function BuildUniqueName(ByVal v_name As String, ByVal nr As Integer) As String
        Dim vname As String = v_name
        Try
            Dim baseName As String = ""
            Dim posA As Integer = -1
            Dim posB As Integer = -1
            Dim endCount As Integer = -1
            Dim dbt As DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
            posA = v_name.LastIndexOf(ResourceStrings.LookupString(60405))
            posB = v_name.LastIndexOf(ResourceStrings.LookupString(54824))
            If posA > -1 And posB > -1 And posB = (v_name.Length - 1) Then
                baseName = v_name.Substring(0, posA)
            Else
                baseName = v_name
            End If
            Dim sqlName As String = baseName.Replace("'", "''")
            Dim cmd As String = ResourceStrings.LookupString(177414) & sqlName & ResourceStrings.LookupString(177473) & nr
            dbt.HoleDaten(cmd, True, False)
            If dbt.Tabelle.Rows.Count > 0 Then
                Dim zaehler As Integer = 1
                cmd = ResourceStrings.LookupString(178878) & sqlName & ResourceStrings.LookupString(178918) & nr
                dbt.HoleDaten(cmd, True, False)
                For zaehler = 1 To dbt.Tabelle.Rows.Count
                    Dim suchRows() As DataRow = dbt.Tabelle.Select(ResourceStrings.LookupString(178897) & sqlName & ResourceStrings.LookupString(60405) & zaehler & ResourceStrings.LookupString(178895))
                    If suchRows.Count = 0 Then
                        endCount = zaehler
                        Exit For
                    End If
                Next
                If endCount = -1 Then
                    endCount = dbt.Tabelle.Rows.Count + 1
                End If
            End If
            If endCount = -1 Then
                Return v_name
            Else
                Return baseName & ResourceStrings.LookupString(60405) & endCount & ResourceStrings.LookupString(54824)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return vname
    End Function

    Private Function BuildUniqueNameVariant(ByVal v_name As String, ByVal nr As Integer) As String
        Dim vname As String = v_name
        Try
            Dim baseName As String = ""
            Dim posA As Integer = -1
            Dim posB As Integer = -1
            Dim endCount As Integer = -1
            Dim dbt As DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
            posA = v_name.LastIndexOf(ResourceStrings.LookupString(60405))
            posB = v_name.LastIndexOf(ResourceStrings.LookupString(54824))
            If posA > -1 And posB > -1 And posB = (v_name.Length - 1) Then
                baseName = v_name.Substring(0, posA)
            Else
                baseName = v_name
            End If
            Dim cmd As String = ResourceStrings.LookupString(178892) & baseName & ResourceStrings.LookupString(178702) & nr
            dbt.HoleDaten(cmd, True, False)
            If dbt.Tabelle.Rows.Count > 0 Then
                Dim zaehler As Integer = 1
                cmd = ResourceStrings.LookupString(178813) & baseName & ResourceStrings.LookupString(179132) & nr
                dbt.HoleDaten(cmd, True, False)
                For zaehler = 1 To dbt.Tabelle.Rows.Count
                    Dim suchRows() As DataRow = dbt.Tabelle.Select(ResourceStrings.LookupString(179113) & baseName & ResourceStrings.LookupString(60405) & zaehler & ResourceStrings.LookupString(178895))
                    If suchRows.Count = 0 Then
                        endCount = zaehler
                        Exit For
                    End If
                Next
                If endCount = -1 Then
                    endCount = dbt.Tabelle.Rows.Count + 1
                End If
            End If
            If endCount = -1 Then
                Return v_name
            Else
                Return baseName & ResourceStrings.LookupString(60405) & endCount & ResourceStrings.LookupString(54824)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return vname
    End Function

    Private Sub UpdateMenuState()
        If _accessLevel = eFischLib.otGefaehrdungsbeurteilung Then
            MenuItemSecond.Enabled = FourthButton.Enabled
            MenuItemThird.Enabled = FifthButton.Enabled
            MenuItemFourth.Enabled = EleventhButton.Enabled
            MenuItemSixth.Enabled = NinthButton.Enabled
            MenuItemFifth.Enabled = TenthButton.Enabled
            SeparatorThird.Visible = TwelfthButton.Visible
            MenuItemSeventh.Visible = TwelfthButton.Visible
        End If
    End Sub

    Private Sub SyncConnectionEntries(ByVal nrOrg_ As Integer, ByVal nrCopy_ As Integer, ByRef db As DatenbankVerbindung)
        Try
            'Objekte Lesen und kopieren
            Dim isSame As Boolean = False
            Dim isMsSql As Boolean = String.Equals(AppGlobals.SecondaryConnection.DBType, ResourceStrings.LookupString(36317)) 'MS-SQL-Server
            Dim NewObjID As Integer
            If isMsSql Then
                isSame = String.Equals(db.Verbindung.DataSource, AppGlobals.SecondaryConnection.Verbindung.DataSource)
            Else
                isSame = String.Equals(db.Verbindung.Database, AppGlobals.SecondaryConnection.Verbindung.Database)
            End If
            If isSame Then
                Dim dbT As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
                Dim sqlcmd As String = ResourceStrings.LookupString(179097)
                sqlcmd = sqlcmd & ResourceStrings.LookupString(132508) & nrOrg_.ToString() & ResourceStrings.LookupString(132606)
                dbT.HoleDaten(sqlcmd, True, False)
                Dim datRow As DataRow
                For Each datRow In dbT.Tabelle.Rows
                    Dim id As Integer
                    Dim parsedOk As Boolean = Integer.TryParse(datRow(ResourceStrings.LookupString(1733)).ToString(), id)
                    If parsedOk = False Then
                        id = -1
                    End If
                    NewObjID = SaveEntry(ResourceStrings.LookupString(7962), nrCopy_, datRow(ResourceStrings.LookupString(11752)).ToString(), id)
                    If NewObjID <> 0 Then
                        SyncConnectionRows(CInt(datRow(ResourceStrings.LookupString(45339)).ToString()), NewObjID, db)
                    End If
                Next
            Else
                'Verbindung mit DBConnectionStr
                Dim dbT As lorreVel.DBDaten = New lorreVel.DBDaten(db)
                dbT.HoleDaten(ResourceStrings.LookupString(179057) & nrOrg_.ToString(), True, False)
                Dim datRow As DataRow
                For Each datRow In dbT.Tabelle.Rows
                    Dim id As Integer
                    Dim parsedOk As Boolean = Integer.TryParse(datRow(ResourceStrings.LookupString(98227)).ToString(), id)
                    If parsedOk = False Then
                        id = -1
                    End If
                    NewObjID = SaveEntry(ResourceStrings.LookupString(7962), nrCopy_, datRow(ResourceStrings.LookupString(58316)).ToString(), id)
                    If NewObjID <> 0 Then
                        SyncConnectionRows(CInt(datRow(ResourceStrings.LookupString(95363)).ToString()), NewObjID, db)
                        SyncDatabaseTables(CInt(datRow(ResourceStrings.LookupString(95363)).ToString()), NewObjID, db)
                        CopyRecordsBetweenDatabases(CInt(datRow(ResourceStrings.LookupString(95363)).ToString()), NewObjID, db)
                    End If
                Next
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub SyncConnectionRows(ByVal nrOrg_ As Integer, ByVal nrCopy_ As Integer, ByRef db As DatenbankVerbindung)
        Try
            Dim isSame As Boolean = False
            Dim isMsSql As Boolean = String.Equals(AppGlobals.SecondaryConnection.DBType, ResourceStrings.LookupString(36317)) 'MS-SQL-Server
            If isMsSql Then
                isSame = String.Equals(db.Verbindung.DataSource, AppGlobals.SecondaryConnection.Verbindung.DataSource)
            Else
                isSame = String.Equals(db.Verbindung.Database, AppGlobals.SecondaryConnection.Verbindung.Database)
            End If
            If isSame Then
                Dim dbT As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
                dbT.HoleDaten(ResourceStrings.LookupString(179021) & nrOrg_, True, False)
                Dim datRow As DataRow
                For Each datRow In dbT.Tabelle.Rows
                    Dim id As Integer
                    Dim parsedOk As Boolean = Integer.TryParse(datRow(ResourceStrings.LookupString(1733)).ToString(), id)
                    If parsedOk = False Then
                        id = -1
                    End If
                    Dim sopNeuId As Integer = SaveEntry(ResourceStrings.LookupString(7964), nrCopy_, datRow(ResourceStrings.LookupString(11740)).ToString(), id)
                Next
                SyncDatabaseTables(nrOrg_, nrCopy_, db)
            Else
                'Verbindung mit DBConnectionStr
                Dim dbT As lorreVel.DBDaten = New lorreVel.DBDaten(db)
                dbT.HoleDaten(ResourceStrings.LookupString(178309) & nrOrg_, True, False)
                Dim datRow As DataRow
                For Each datRow In dbT.Tabelle.Rows
                    Dim id As Integer
                    Dim parsedOk As Boolean = Integer.TryParse(datRow(ResourceStrings.LookupString(97785)).ToString(), id)
                    If parsedOk = False Then
                        id = -1
                    End If
                    Dim sopNeuId As Integer = SaveEntry(ResourceStrings.LookupString(7964), nrCopy_, datRow(ResourceStrings.LookupString(58912)).ToString(), id)
                Next
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub SyncDatabaseTables(ByVal nrOrg_ As Integer, ByVal nrCopy_ As Integer, ByRef db As DatenbankVerbindung)
        Try
            Dim isExcel As Boolean
            If String.Equals(db.DBType.ToUpper, ResourceStrings.LookupString(36317)) Then 'MS_SQL-Server
                isExcel = False
            Else
                isExcel = True
            End If
            Dim dbSource As String
            Dim dbTarget As String
            Dim dbScriptIns As String
            Dim isSourceMsSql As Boolean
            Dim isScriptMsSql As Boolean
            If isExcel = False Then
                dbSource = db.Verbindung.DataSource
                isSourceMsSql = True
            Else
                dbSource = db.Verbindung.Database
                isSourceMsSql = False
            End If
            If String.Equals(AppGlobals.SecondaryConnection.DBType.ToUpper, ResourceStrings.LookupString(36317)) Then
                dbTarget = AppGlobals.SecondaryConnection.Verbindung.DataSource
            Else
                dbTarget = AppGlobals.SecondaryConnection.Verbindung.Database
            End If
            If String.Equals(AppGlobals.FDB.DBType.ToUpper, ResourceStrings.LookupString(36317)) Then
                dbScriptIns = AppGlobals.FDB.Verbindung.DataSource
                isScriptMsSql = True
            Else
                dbScriptIns = AppGlobals.FDB.Verbindung.Database
                isScriptMsSql = False
            End If
            Dim sqlInsert As String
            If String.Equals(dbSource, dbTarget) Then
            ElseIf String.Equals(dbSource, dbScriptIns) Then
                sqlInsert = ""
            Else
                sqlInsert = ResourceStrings.LookupString(178390) & dbSource & ResourceStrings.LookupString(44378)
            End If
            Dim msdb_addFix As DBDaten = New DBDaten(AppGlobals.FDB)
            If String.Equals(dbSource, dbTarget) Then
                Dim daten_conTarget As New DBDaten(AppGlobals.SecondaryConnection)
                Dim regexStr As String = ""
                Dim lage_AenderungAnwenden_kopieren As Boolean
                Dim statusFlag As Boolean
                Dim ds_fuerMaster As New DBDaten(AppGlobals.FDB)
                Dim ds_fuerAdarb As New DBDaten(AppGlobals.FDB)
                ds_fuerMaster.HoleDaten(ResourceStrings.LookupString(178385), False, False)
                ds_fuerAdarb.HoleDaten(ResourceStrings.LookupString(178234), False, False)
                Dim idxs As New DBDaten(AppGlobals.SecondaryConnection)
                idxs.HoleDaten(ResourceStrings.LookupString(178178) & nrOrg_, True, False)
                Dim idx_toCopy As String = idxs.Tabelle.Rows(0).Item(ResourceStrings.LookupString(195788)).ToString()

                daten_conTarget.HoleDaten(ResourceStrings.LookupString(195643) & idx_toCopy & ResourceStrings.LookupString(195695), False, False)
                For Each dsRow_conTarget As DataRow In daten_conTarget.Tabelle.Rows
                    clsIpv.HoleRgwTextStatusTyp(AppGlobals.SecondaryConnection, CInt(dsRow_conTarget(ResourceStrings.LookupString(40357))), regexStr, lage_AenderungAnwenden_kopieren, statusFlag, True, True)
                    If lage_AenderungAnwenden_kopieren Then
                        Dim dsRowTargetMaster As DataRow
                        dsRowTargetMaster = ds_fuerMaster.Tabelle.NewRow
                        dsRowTargetMaster(ResourceStrings.LookupString(58174)) = nrCopy_
                        dsRowTargetMaster(ResourceStrings.LookupString(40357)) = dsRow_conTarget(ResourceStrings.LookupString(40357))
                        ds_fuerMaster.Tabelle.Rows.Add(dsRowTargetMaster)
                    Else
                        Dim dsRowTargetADARB As DataRow
                        dsRowTargetADARB = ds_fuerAdarb.Tabelle.NewRow
                        dsRowTargetADARB(ResourceStrings.LookupString(58174)) = nrCopy_
                        dsRowTargetADARB(ResourceStrings.LookupString(195954)) = dsRow_conTarget(ResourceStrings.LookupString(40357))
                        ds_fuerAdarb.Tabelle.Rows.Add(dsRowTargetADARB)
                    End If
                Next
                'Master
                ds_fuerMaster.Speichern("", Nothing)
                'ADARB
                ds_fuerAdarb.Speichern("", Nothing)
                Exit Sub
            End If
            Dim dbSourceScript As String
            If String.Equals(db.DBType.ToUpper, ResourceStrings.LookupString(36317)) Then 'MS-Sql-Server
                dbSourceScript = ResourceStrings.LookupString(98146) & db.Verbindung.DataSource & ResourceStrings.LookupString(98134)
            Else
                dbSourceScript = ResourceStrings.LookupString(92940) & db.Servername & ResourceStrings.LookupString(36059) & db.Verbindung.Database & ResourceStrings.LookupString(92938)
            End If
            ' -------------------------------------------------------
            If (isSourceMsSql And isScriptMsSql) Or (Not isSourceMsSql And Not isScriptMsSql) Then
                Dim dbT As DBDaten = New DBDaten(db)
                Dim sqlCmd As String = ResourceStrings.LookupString(36162) & nrCopy_ & ResourceStrings.LookupString(178261) & nrOrg_
                dbT.HoleDaten(sqlCmd, True, False)
                For Each datRow As DataRow In dbT.Tabelle.Rows
                    Dim outValue As String = ""
                    If datRow.Item(1) Is DBNull.Value Then
                        outValue = ResourceStrings.LookupString(95157)
                    Else
                        outValue = datRow.Item(1).ToString()
                    End If
                    msdb_addFix.pfcSqlCmd(ResourceStrings.LookupString(178607) & datRow.Item(0).ToString() & ResourceStrings.LookupString(19217) & outValue & ResourceStrings.LookupString(54824), False)
                Next
                '-----------------------------------------------------------------
                sqlCmd = ResourceStrings.LookupString(36162) & nrCopy_ & ResourceStrings.LookupString(178685) & nrOrg_
                dbT.HoleDaten(sqlCmd, True, False)
                For Each datRow As DataRow In dbT.Tabelle.Rows
                    Dim outValue1 As String
                    Dim outValue2 As String
                    Dim outValue3 As String
                    If datRow.Item(1) Is DBNull.Value Then
                        outValue1 = ResourceStrings.LookupString(95157)
                    Else
                        outValue1 = ResourceStrings.LookupString(22239) & datRow.Item(1).ToString().Replace("'", "''") & ResourceStrings.LookupString(22239)
                    End If
                    If datRow.Item(2) Is DBNull.Value Then
                        outValue2 = ResourceStrings.LookupString(95157)
                    Else
                        outValue2 = ResourceStrings.LookupString(22239) & datRow.Item(2).ToString().Replace("'", "''") & ResourceStrings.LookupString(22239)
                    End If
                    If datRow.Item(3) Is DBNull.Value Then
                        outValue3 = ResourceStrings.LookupString(95157)
                    Else
                        outValue3 = ResourceStrings.LookupString(22239) & datRow.Item(3).ToString().Replace("'", "''") & ResourceStrings.LookupString(22239)
                    End If
                    msdb_addFix.pfcSqlCmd(ResourceStrings.LookupString(178473) & datRow.Item(0).ToString() & ResourceStrings.LookupString(19217) & outValue1 & ResourceStrings.LookupString(19217) & outValue2 & ResourceStrings.LookupString(19217) & outValue3 & ResourceStrings.LookupString(54824), False)
                Next
            Else
                Dim dsRow As DataRow
                Dim dsConnStr_Table_Sqlite As DBDaten = New DBDaten(AppGlobals.FDB)
                Dim dsConnStr_ObjektTabelleSopfaktor As DBDaten = New DBDaten(AppGlobals.FDB)
                dsConnStr_Table_Sqlite.HoleDaten(ResourceStrings.LookupString(178521), False, False)
                dsConnStr_ObjektTabelleSopfaktor.HoleDaten(ResourceStrings.LookupString(179873) & nrOrg_, True, False)
                For Each dsRow_ObjektTabelleSopfaktor As DataRow In dsConnStr_ObjektTabelleSopfaktor.Tabelle.Rows
                    dsRow = dsConnStr_Table_Sqlite.Tabelle.NewRow
                    dsRow(ResourceStrings.LookupString(59192)) = nrCopy_
                    dsRow(ResourceStrings.LookupString(179957)) = dsRow_ObjektTabelleSopfaktor(ResourceStrings.LookupString(179957))
                    dsConnStr_Table_Sqlite.Tabelle.Rows.Add(dsRow)
                Next
                dsConnStr_Table_Sqlite.Speichern("", Nothing)
                'Master alle Objekte
                Dim dsSecondConnStr_SqliteT As DBDaten = New DBDaten(AppGlobals.FDB)
                Dim dsSecondConnStr_Objekte As DBDaten = New DBDaten(db)
                dsSecondConnStr_SqliteT.HoleDaten(ResourceStrings.LookupString(179963), False, False)
                dsSecondConnStr_Objekte.HoleDaten(ResourceStrings.LookupString(179908) & nrOrg_, True, False)
                For Each dsRow_ObjektTabelleSopfaktor As DataRow In dsSecondConnStr_Objekte.Tabelle.Rows
                    dsRow = dsSecondConnStr_SqliteT.Tabelle.NewRow
                    dsRow(ResourceStrings.LookupString(59192)) = nrCopy_
                    dsRow(ResourceStrings.LookupString(40357)) = dsRow_ObjektTabelleSopfaktor(ResourceStrings.LookupString(40357))
                    dsSecondConnStr_SqliteT.Tabelle.Rows.Add(dsRow)
                Next
                dsSecondConnStr_SqliteT.Speichern("", Nothing)
                'ADARB alle Objekte
                Dim dsThirdConnStr_SqliteT As DBDaten = New DBDaten(AppGlobals.FDB)
                Dim dsThirdConnStr_Objekte As DBDaten = New DBDaten(db)
                Dim dsFourthConnStr_SqliteT As DBDaten = New DBDaten(AppGlobals.FDB)
                Dim dsFourthConnStr_Objekte As DBDaten = New DBDaten(db)
                dsFourthConnStr_SqliteT.HoleDaten(ResourceStrings.LookupString(179753), False, False)
                dsFourthConnStr_Objekte.HoleDaten(ResourceStrings.LookupString(179824) & nrOrg_, True, False)
                For Each dsRow_ObjektTabelleSopfaktor As DataRow In dsFourthConnStr_Objekte.Tabelle.Rows
                    dsRow = dsFourthConnStr_SqliteT.Tabelle.NewRow
                    dsRow(ResourceStrings.LookupString(95363)) = nrCopy_
                    dsRow(ResourceStrings.LookupString(95727)) = dsRow_ObjektTabelleSopfaktor(ResourceStrings.LookupString(95727))
                    dsRow(ResourceStrings.LookupString(179780)) = dsRow_ObjektTabelleSopfaktor(ResourceStrings.LookupString(179780))
                    dsRow(ResourceStrings.LookupString(179785)) = dsRow_ObjektTabelleSopfaktor(ResourceStrings.LookupString(179785))
                    dsFourthConnStr_SqliteT.Tabelle.Rows.Add(dsRow)
                Next
                dsFourthConnStr_SqliteT.Speichern("", Nothing)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub UpdateNodeIndices(ByVal startNode As TreeNode, ByVal tblEpuefe As DBDaten, ByVal tblSopLinks As DBDaten, ByVal tblSopRechts As DBDaten)
        Dim nextId As String = ""
        Dim prefix As String = ""
        Dim altObjName As String = ""
        Dim curObjName As String = ""
        Dim count As Integer
        Dim objId As String = ""
        Try
            Dim parentNode As TreeNode
            parentNode = startNode.Parent
            nextId = Mid(startNode.Name, 1, 1)
            count = 1
            Dim tmpNode As TreeNode
            If parentNode Is Nothing Then
                tmpNode = Me.ModuleTree.Nodes(0)
            Else
                tmpNode = parentNode.Nodes.Item(0)
            End If
            Do Until tmpNode Is Nothing
                objId = Mid(tmpNode.Name, 2)
                Select Case nextId
                    Case ResourceStrings.LookupString(7966)
                        tblEpuefe.Tabelle.Rows.Find(objId).Item(ResourceStrings.LookupString(177429)) = count
                    Case ResourceStrings.LookupString(7962)
                        tblSopLinks.Tabelle.Rows.Find(objId).Item(ResourceStrings.LookupString(98227)) = count
                    Case ResourceStrings.LookupString(7964)
                        tblSopRechts.Tabelle.Rows.Find(objId).Item(ResourceStrings.LookupString(97785)) = count
                End Select
                count = count + 1
                tmpNode = tmpNode.NextNode
            Loop
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Function FindTreeNode(ByVal altKey As String) As TreeNode
        Dim altNode As TreeNode = Nothing
        Dim nodes() As TreeNode
        nodes = Me.ModuleTree.Nodes.Find(altKey, True)
        If nodes.Length > 0 Then
            altNode = nodes(0)
        Else
            altNode = Nothing
        End If
        Return altNode
    End Function

    'Löscht nur die aktuellen Texte
    Private Sub ClearComboItems(ByVal clearAll As Boolean)
        With Me.ModuleComboBox.Items
            .Clear()
        End With
        Me.SecondComboBox.Items.Clear()
    End Sub

    Private Sub ReportCaughtError()
        Try
            Dim eAl As Integer
            Dim eAg, eAgK, eAk, eAkK As String
            Dim loe As List(Of Integer)
            Dim lj, nk, no As Boolean
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
End Class
