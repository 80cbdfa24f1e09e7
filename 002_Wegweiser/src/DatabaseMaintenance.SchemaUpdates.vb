' Copies table contents from one database connection into another, aligning the column sets of the
' source and target tables along the way. CopyTableData walks a dictionary of table names to query
' fragments. For each table it reconciles the columns, copies the rows one at a time into the
' target DataTable, saves them, and logs string cleanups to a report file. ApplySchemaUpdates
' opens a second connection from Bwv, reconciles the columns of one table, then issues one command
' per table built from the target's column list. DropObsoleteColumns runs once inside
' CopyTableData before its table loop, and both public loops drive the shared progress form step
' by step.
Imports System.IO
Imports System.Threading

Partial Module DatabaseMaintenance
    ''' <summary>
    ''' Returns True only after every dictionary entry has been copied and saved. An early exit
    ''' returns whatever DropObsoleteColumns reported, and an exception returns False.
    ''' </summary>
    Private Function CopyTableData(Db As lorreVel.DBDaten, DBNeu As lorreVel.DBDaten, dic As Dictionary(Of String, String),
                                   pfrmProgBar As Wegweiser.frmProgBar) As Boolean
        ' Holds the key of the table being processed once the loop starts, so the error report in
        ' the Catch names the table that failed.
        Dim s As String = ResourceStrings.LookupString(547276)
        ' Set when StripForbiddenChars changed any value; at the end it decides whether the report
        ' file is kept and shown to the user or deleted.
        Dim bImportOrdner As Boolean = False
        Dim pZD As Integer = 0
        Dim oID As Object = 0
        Dim pZ As Integer = 0
        Dim bDSVorhanden As Boolean = False
        Dim drn As DataRow
        ' Filled only for one database type; rows of tables whose upper-cased names appear in it
        ' get -1 in column 84338 before saving.
        Dim kdrPCopy As New Collections.Generic.List(Of String)
        Dim in_ As Integer

        Try
            Dim sSpalte As String
            Dim cPfad As String = DatabaseUpdater.ReportFolderPath
            ' Appends a resource suffix when the report folder path lacks the ending checked here,
            ' so the file name can be concatenated directly.
            If Not cPfad.EndsWith(ResourceStrings.LookupString(23079)) Then cPfad &= ResourceStrings.LookupString(22235)
            Dim sFile As String
            ' The report file name comes from the target database name for one type, and otherwise
            ' from the last separator-delimited segment of the DataSource.
            If DBNeu.Verbindung.DBType.ToUpper = ResourceStrings.LookupString(33196) Then
                sFile = cPfad & DBNeu.Verbindung.Verbindung.Database.Replace(ResourceStrings.LookupString(639016), "") & ResourceStrings.LookupString(85906)
            Else
                Dim sLab As String() = Split(DBNeu.Verbindung.Verbindung.DataSource, ResourceStrings.LookupString(22235))
                Dim dNa As String = sLab(sLab.Length - 1)
                ' The marker must occur in that segment; if IndexOf returns -1, Substring throws
                ' and the whole copy ends in the Catch with False.
                Dim i2 As Integer = dNa.IndexOf(ResourceStrings.LookupString(22237))
                dNa = dNa.Substring(0, i2)
                sFile = cPfad & dNa & ResourceStrings.LookupString(85906)
            End If
            Dim fs As FileStream = Nothing
            Dim sw As StreamWriter = Nothing
            ' Opened in Append mode, so repeated runs add to the same file, each starting with its
            ' own header line.
            fs = File.Open(sFile, FileMode.Append, FileAccess.Write)
            sw = New StreamWriter(fs, System.Text.Encoding.Default)
            If DBNeu.Verbindung.DBType.ToUpper = ResourceStrings.LookupString(33196) Then
                sw.WriteLine(ResourceStrings.LookupString(640442) & DBNeu.Verbindung.Verbindung.Database.Replace(ResourceStrings.LookupString(639016), "") & ResourceStrings.LookupString(640413))
            Else
                sw.WriteLine(ResourceStrings.LookupString(640484) & DBNeu.Verbindung.Verbindung.DataSource.Replace(ResourceStrings.LookupString(639016), "") & ResourceStrings.LookupString(640413))
            End If

            If DBNeu.Verbindung.DBType.ToUpper = ResourceStrings.LookupString(33196) Then
                kdrPCopy = BuildNameList()
            End If

            ' Runs against the source before any copying; its result becomes the value returned by
            ' the early exits further down.
            bDSVorhanden = DropObsoleteColumns(Db)

            ' The step label shows the dictionary count. ProgressBar.Value is set to the running
            ' position, so the bar's Maximum must be at least that count or the assignment throws.
            pfrmProgBar.lblStps.Text = dic.Count.ToString
            For Each de In dic
                pZ += 1
                pfrmProgBar.lblStp.Text = pZ.ToString
                pfrmProgBar.ProgressBar.Value = pZ
                pfrmProgBar.Update()
                s = de.Key
                ' For these eight table names, a command formed from a fixed prefix and the table
                ' name runs on the target before it is read; its result is ignored.
                Select Case de.Key
                    Case ResourceStrings.LookupString(575812)
                        DBNeu.pfcSqlCmd(ResourceStrings.LookupString(640455) & de.Key, False)
                    Case ResourceStrings.LookupString(640224)
                        DBNeu.pfcSqlCmd(ResourceStrings.LookupString(640455) & de.Key, False)
                    Case ResourceStrings.LookupString(640169)
                        DBNeu.pfcSqlCmd(ResourceStrings.LookupString(640455) & de.Key, False)
                    Case ResourceStrings.LookupString(640135)
                        DBNeu.pfcSqlCmd(ResourceStrings.LookupString(640455) & de.Key, False)
                    Case ResourceStrings.LookupString(640146)
                        DBNeu.pfcSqlCmd(ResourceStrings.LookupString(640455) & de.Key, False)
                    Case ResourceStrings.LookupString(12573)
                        DBNeu.pfcSqlCmd(ResourceStrings.LookupString(640455) & de.Key, False)
                    Case ResourceStrings.LookupString(390661)
                        DBNeu.pfcSqlCmd(ResourceStrings.LookupString(640455) & de.Key, False)
                    Case ResourceStrings.LookupString(640079)
                        DBNeu.pfcSqlCmd(ResourceStrings.LookupString(640455) & de.Key, False)
                End Select
                ' Loads the source table. The dictionary value is appended directly to the query
                ' text, so each entry supplies its own fragment.
                Db.HoleDaten(ResourceStrings.LookupString(2933) & de.Key & ResourceStrings.LookupString(186539) & de.Value, False, False)

                ' Loads the target with the same key and value plus a further fragment. If this
                ' load fails, the method returns at once and the remaining tables are not
                ' processed.
                If Not DBNeu.HoleDaten(ResourceStrings.LookupString(2933) & de.Key & ResourceStrings.LookupString(2922) & de.Value & ResourceStrings.LookupString(640458), False, False) Then Return bDSVorhanden

                ' For one database type, column 84338 is removed from the in-memory source so it
                ' is neither compared nor copied, and table 640308 loses one more column.
                If DBNeu.Verbindung.DBType.ToUpper = ResourceStrings.LookupString(36317) Then
                    If Db.Tabelle.Columns.Contains(ResourceStrings.LookupString(84338)) Then Db.Tabelle.Columns.Remove(Db.Tabelle.Columns(ResourceStrings.LookupString(84338)))
                    If de.Key.ToUpper = ResourceStrings.LookupString(640308) Then
                        If Db.Tabelle.Columns.Contains(ResourceStrings.LookupString(22172)) Then
                            Db.Tabelle.Columns.Remove(Db.Tabelle.Columns(ResourceStrings.LookupString(22172)))
                        End If
                    End If
                End If
                ' For the other type, table 640308 drops three source columns from memory only;
                ' the database itself is untouched.
                If DBNeu.Verbindung.DBType.ToUpper = ResourceStrings.LookupString(33196) Then
                    If de.Key.ToUpper = ResourceStrings.LookupString(640308) Then
                        If Db.Tabelle.Columns.Contains(ResourceStrings.LookupString(419181)) Then
                            Db.Tabelle.Columns.Remove(Db.Tabelle.Columns(ResourceStrings.LookupString(419181)))
                        End If
                        If Db.Tabelle.Columns.Contains(ResourceStrings.LookupString(419155)) Then
                            Db.Tabelle.Columns.Remove(Db.Tabelle.Columns(ResourceStrings.LookupString(419155)))
                        End If
                        If Db.Tabelle.Columns.Contains(ResourceStrings.LookupString(419160)) Then
                            Db.Tabelle.Columns.Remove(Db.Tabelle.Columns(ResourceStrings.LookupString(419160)))
                        End If
                    End If
                End If

                sSpalte = ""

                ' Source columns missing from the target are added there by a command and also to
                ' the in-memory target, but only when the type's FullName contains the marker;
                ' columns of other types are not created, so their data is not copied.
                For in_ = 0 To Db.Tabelle.Columns.Count - 1
                    sSpalte = Db.Tabelle.Columns(in_).ColumnName
                    If Not DBNeu.Tabelle.Columns.Contains(sSpalte) Then
                        ' With a debugger attached, each mismatch raises a message box, except for
                        ' table 321396.
                        If Debugger.IsAttached Then
                            If de.Key <> ResourceStrings.LookupString(321396) Then
                                MsgBox(ResourceStrings.LookupString(640316) & de.Key)
                                Debug.Print(ResourceStrings.LookupString(640379) & de.Key & ResourceStrings.LookupString(22237) & sSpalte & ResourceStrings.LookupString(640361))
                            End If
                        End If
                        If DBNeu.Verbindung.DBType.ToUpper = ResourceStrings.LookupString(33196) Then
                            If Db.Tabelle.Columns(in_).DataType.FullName.Contains(ResourceStrings.LookupString(641695)) Then
                                DBNeu.pfcSqlCmd(ResourceStrings.LookupString(557688) & de.Key & ResourceStrings.LookupString(641691) & sSpalte & ResourceStrings.LookupString(391559), False)
                                DBNeu.Tabelle.Columns.Add(sSpalte, Db.Tabelle.Columns(in_).DataType)
                            End If
                        Else
                            ' For this database type, column names containing 16294 are
                            ' additionally excluded from being added.
                            If Db.Tabelle.Columns(in_).DataType.FullName.Contains(ResourceStrings.LookupString(641695)) And Not sSpalte.Contains(ResourceStrings.LookupString(16294)) Then
                                DBNeu.pfcSqlCmd(ResourceStrings.LookupString(557688) & de.Key & ResourceStrings.LookupString(641668) & sSpalte & ResourceStrings.LookupString(641678), False)
                                DBNeu.Tabelle.Columns.Add(sSpalte, Db.Tabelle.Columns(in_).DataType)
                            End If
                        End If
                    End If
                Next

                ' Reverse direction: target columns absent from the source get a command on the
                ' target, while the in-memory target keeps them until the reload below.
                For iSp As Integer = 0 To DBNeu.Tabelle.Columns.Count - 1
                    sSpalte = DBNeu.Tabelle.Columns(iSp).ColumnName
                    If DBNeu.Tabelle.Columns.Contains(sSpalte) And Not Db.Tabelle.Columns.Contains(sSpalte) Then
                        If Debugger.IsAttached Then
                            If de.Key <> ResourceStrings.LookupString(321396) And Not (sSpalte.Contains(ResourceStrings.LookupString(84338)) Or sSpalte.ToUpper.Contains(ResourceStrings.LookupString(641673))) Then
                                MsgBox(ResourceStrings.LookupString(640316) & de.Key)
                                Debug.Print(ResourceStrings.LookupString(640379) & de.Key & ResourceStrings.LookupString(22237) & sSpalte & ResourceStrings.LookupString(641779))
                            End If
                        End If
                        ' For one type, columns containing 84338 or whose upper-cased name
                        ' contains 641673 are exempt from the command.
                        If DBNeu.Verbindung.DBType.ToUpper = ResourceStrings.LookupString(33196) Then
                            If Not (sSpalte.Contains(ResourceStrings.LookupString(84338)) Or sSpalte.ToUpper.Contains(ResourceStrings.LookupString(641673))) Then
                                DBNeu.pfcSqlCmd(ResourceStrings.LookupString(557688) & de.Key & ResourceStrings.LookupString(641747) & sSpalte & ResourceStrings.LookupString(404589), False)
                            End If
                        Else
                            DBNeu.pfcSqlCmd(ResourceStrings.LookupString(557688) & de.Key & ResourceStrings.LookupString(641732) & sSpalte, False)

                            Debug.Print(ResourceStrings.LookupString(557688) & de.Key & ResourceStrings.LookupString(641732) & sSpalte)
                        End If

                    End If
                Next
                ' Reloads the target with a different prefix so its in-memory schema reflects the
                ' commands issued above; the new rows are added to this reloaded table.
                If Not DBNeu.HoleDaten(ResourceStrings.LookupString(641590) & de.Key & ResourceStrings.LookupString(2922) & de.Value & ResourceStrings.LookupString(640458), False, False) Then Return bDSVorhanden
                pZD = 0
                For Each dr As DataRow In Db.Tabelle.Rows
                    ' Z bounds the target columns filled per row. For the two tables below, the
                    ' last two target columns are skipped, e.g. 10 target columns give i = 0 to 7.
                    Dim Z As Integer = DBNeu.Tabelle.Columns.Count - 1
                    ' Table names are compared upper-cased here, so the dictionary keys may use
                    ' any case.
                    If de.Key.ToUpper = ResourceStrings.LookupString(641575) Or de.Key.ToUpper = ResourceStrings.LookupString(641568) Then
                        Z = DBNeu.Tabelle.Columns.Count - 3
                    End If
                    pZD += 1
                    drn = DBNeu.Tabelle.NewRow()
                    For i As Integer = 0 To Z
                        Dim s4 As String
                        Dim s3 As String
                        ' Copies by column name; any exception, such as a column missing from the
                        ' source row, is swallowed, and the target cell keeps the value NewRow
                        ' gave it.
                        Try
                            Dim s2 As String = DBNeu.Tabelle.Columns(i).ToString
                            drn.Item(s2) = dr(s2)
                        Catch ex As Exception

                        End Try

                        s4 = DBNeu.Tabelle.Columns(i).DataType.Name
                        ' For columns whose type has this name, a null or missing source value is
                        ' stored as False.
                        If String.Equals(s4, ResourceStrings.LookupString(641557)) Then
                            If drn.Item(i) Is DBNull.Value Then
                                drn.Item(i) = False
                            End If
                        End If
                        ' For all tables except these two, columns of the type named by 478670 at
                        ' index 1, or whose names end with the given suffixes, pass through
                        ' StripForbiddenChars, which also receives the report writer; when it
                        ' returns True, the changed text replaces the cell.
                        If de.Key <> ResourceStrings.LookupString(640644) And de.Key <> ResourceStrings.LookupString(640165) Then
                            If String.Equals(s4, ResourceStrings.LookupString(478670)) And (i = 1 Or DBNeu.Tabelle.Columns(i).ColumnName.EndsWith(ResourceStrings.LookupString(9775)) Or DBNeu.Tabelle.Columns(i).ColumnName.ToUpper.EndsWith(ResourceStrings.LookupString(641565))) Then
                                s3 = drn.Item(i).ToString
                                If StripForbiddenChars(de.Key, s3, sw, DBNeu.Tabelle.Columns(i).ColumnName) Then
                                    drn.Item(i) = s3
                                    bImportOrdner = True
                                End If
                            End If
                        End If
                    Next

                    ' This comparison is exact, without ToUpper, so the type string must match in
                    ' case.
                    If String.Equals(DBNeu.Verbindung.DBType, ResourceStrings.LookupString(33196)) Then
                        If kdrPCopy.Contains(de.Key.ToUpper) Then
                            drn.Item(ResourceStrings.LookupString(84338)) = -1
                        End If
                        ' The two tables whose last two columns were skipped in the copy loop get
                        ' -1 in columns 603054 and 603038 instead.
                        If de.Key.ToUpper = ResourceStrings.LookupString(641575) Or de.Key.ToUpper = ResourceStrings.LookupString(641568) Then
                            drn.Item(ResourceStrings.LookupString(603054)) = -1
                            drn.Item(ResourceStrings.LookupString(603038)) = -1
                        End If
                    End If
                    DBNeu.Tabelle.Rows.Add(drn)
                Next

                ' Saves all new rows of this table; a result of -1 shows a message and returns
                ' immediately, leaving later tables uncopied.
                If DBNeu.Speichern("", Nothing) = -1 Then
                    MsgBox(ResourceStrings.LookupString(641560), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Return bDSVorhanden
                End If

            Next
            ' The writer and stream are closed before the file is checked and deleted, so this
            ' process no longer holds it.
            sw.Close()
            fs.Close()
            bDSVorhanden = True
            If Not bImportOrdner Then
                ' Waits up to 50 tries of 200 ms, 10 seconds in all, for the file to be released,
                ' pumping messages meanwhile; the delete runs whether or not it was released.
                For iVersuch As Integer = 1 To 50
                    If lorreVel.modShared.IsFileInUse(sFile) Then
                        Thread.Sleep(200)
                        Application.DoEvents()
                    Else
                        Exit For
                    End If
                Next
                File.Delete(sFile)
            Else
                If DBNeu.Verbindung.DBType.ToUpper = ResourceStrings.LookupString(33196) Then
                    MsgBox(ResourceStrings.LookupString(641649) & sFile & ResourceStrings.LookupString(641936), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Else
                    MsgBox(ResourceStrings.LookupString(641944) & sFile & ResourceStrings.LookupString(641936), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                End If
            End If

        Catch ex As Exception
            bDSVorhanden = False

            lorreVel.clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(641828) & s, "", False, Environment.StackTrace)
        End Try
        Return bDSVorhanden
    End Function

    ''' <summary>
    ''' Returns True once all tables are processed, even if the final single-row update fails. A
    ''' failure inside the loop shows a message naming the current table and logs the last command
    ''' text. DBOld is disconnected in Finally whenever it is connected.
    ''' </summary>
    Public Function ApplySchemaUpdates(ByVal Db As lorreVel.DBDaten, ByVal DBNeu As lorreVel.DBDaten, ByVal Bwv As String, ByVal dic As Dictionary(Of String, String),
                                       pfrmProgBar As Wegweiser.frmProgBar) As Boolean
        Dim sSQL As String
        Dim s As String = ResourceStrings.LookupString(547276)
        Dim bErfolg As Boolean = False
        ' The helper connection DBOld is created with the same database type as Db, so the
        ' commands built below match both sides.
        Dim bSQLS As Boolean = Db.Verbindung.DBType.ToUpper = ResourceStrings.LookupString(33196)

        ' Verbindung herstellen
        Dim DBOld As lorreVel.DatenbankVerbindung
        If bSQLS Then
            DBOld = New lorreVel.DatenbankVerbindung(ResourceStrings.LookupString(33196))
        Else
            DBOld = New lorreVel.DatenbankVerbindung(ResourceStrings.LookupString(36317))
        End If

        Try
            ' DBKapI reads through DBOld, which points at the database named by Bwv once Verbinden
            ' runs below.
            Dim DBKapI As New lorreVel.DBDaten(DBOld)
            Dim pZ As Integer = 0
            ' zu kopierende Tabellen durchgehen
            pfrmProgBar.lblStps.Text = dic.Count.ToString
            ' The connection is opened after DBKapI is built but before any read through it.
            DBOld.Verbinden(Bwv, "", False, True, False)
            For Each de In dic
                pZ += 1
                pfrmProgBar.lblStp.Text = pZ.ToString
                pfrmProgBar.ProgressBar.Value = pZ
                pfrmProgBar.Update()
                s = de.Key
                Dim s1 As String
                Dim bCmd As Boolean
                Dim sNa As String
                Dim iZ1, iZ2 As Integer
                ' Only table 321396 gets its columns reconciled between the Bwv database (DBKapI)
                ' and Db.
                If de.Key = ResourceStrings.LookupString(321396) Then
                    DBKapI.HoleDaten(ResourceStrings.LookupString(2933) & de.Key, True, False)
                    Db.HoleDaten(ResourceStrings.LookupString(2933) & de.Key, True, False)

                    'Testen, ob neue Db alle Felder hat
                    ' evt. fehlend hinzufügen
                    For iZ1 = 0 To DBKapI.Tabelle.Columns.Count - 1
                        sNa = DBKapI.Tabelle.Columns(iZ1).ColumnName
                        If Not Db.Tabelle.Columns.Contains(sNa) Then
                            ' For one database type, column 84338 is never added or removed, in
                            ' either direction.
                            If Db.Verbindung.DBType.ToUpper = ResourceStrings.LookupString(36317) And String.Equals(sNa, ResourceStrings.LookupString(84338)) Then
                                Continue For
                            End If
                            ' The column type fragment depends on whether the source column's type
                            ' FullName contains the marker; the column is added both by command
                            ' and to the in-memory table.
                            If Db.Verbindung.DBType.ToUpper = ResourceStrings.LookupString(33196) Then
                                If DBKapI.Tabelle.Columns(iZ1).DataType.FullName.Contains(ResourceStrings.LookupString(641695)) Then
                                    Db.pfcSqlCmd(ResourceStrings.LookupString(641833) & Db.Tabelle.TableName & ResourceStrings.LookupString(641691) & sNa & ResourceStrings.LookupString(391559), False)
                                Else
                                    Db.pfcSqlCmd(ResourceStrings.LookupString(641833) & Db.Tabelle.TableName & ResourceStrings.LookupString(641691) & sNa & ResourceStrings.LookupString(641820), False)
                                End If
                                Db.Tabelle.Columns.Add(sNa, DBKapI.Tabelle.Columns(iZ1).DataType)
                            Else
                                If DBKapI.Tabelle.Columns(iZ1).DataType.FullName.Contains(ResourceStrings.LookupString(641695)) Then
                                    Db.pfcSqlCmd(ResourceStrings.LookupString(641833) & Db.Tabelle.TableName & ResourceStrings.LookupString(641668) & sNa & ResourceStrings.LookupString(641678), False)
                                Else
                                    Db.pfcSqlCmd(ResourceStrings.LookupString(641833) & Db.Tabelle.TableName & ResourceStrings.LookupString(641668) & sNa & ResourceStrings.LookupString(641804), False)
                                End If
                                Db.Tabelle.Columns.Add(sNa, DBKapI.Tabelle.Columns(iZ1).DataType)
                            End If
                        End If
                    Next
                    'Testen, ob zu kopierende Db alle Felder hat
                    ' evt. fehlende in neue Db entfernen
                    For iZ2 = 0 To Db.Tabelle.Columns.Count - 1
                        sNa = Db.Tabelle.Columns(iZ2).ColumnName
                        If Not DBKapI.Tabelle.Columns.Contains(sNa) Then
                            If Db.Verbindung.DBType.ToUpper = ResourceStrings.LookupString(36317) And String.Equals(sNa, ResourceStrings.LookupString(84338)) Then
                                Continue For
                            End If
                            If Db.Verbindung.DBType.ToUpper = ResourceStrings.LookupString(33196) Then
                                Db.pfcSqlCmd(ResourceStrings.LookupString(641833) & Db.Tabelle.TableName & ResourceStrings.LookupString(641917) & sNa & ResourceStrings.LookupString(404589), False)
                            Else
                                Db.pfcSqlCmd(ResourceStrings.LookupString(641833) & Db.Tabelle.TableName & ResourceStrings.LookupString(641902) & sNa, False)
                            End If
                        End If
                    Next
                End If

                ' The same eight tables as in CopyTableData get the prefixed command, here run on
                ' Db before the bulk command.
                Select Case de.Key
                    Case ResourceStrings.LookupString(12573)
                        Db.pfcSqlCmd(ResourceStrings.LookupString(640455) & de.Key, False)
                    Case ResourceStrings.LookupString(390661)
                        Db.pfcSqlCmd(ResourceStrings.LookupString(640455) & de.Key, False)
                    Case ResourceStrings.LookupString(640169)
                        Db.pfcSqlCmd(ResourceStrings.LookupString(640455) & de.Key, False)
                    Case ResourceStrings.LookupString(640146)
                        Db.pfcSqlCmd(ResourceStrings.LookupString(640455) & de.Key, False)
                    Case ResourceStrings.LookupString(640135)
                        Db.pfcSqlCmd(ResourceStrings.LookupString(640455) & de.Key, False)
                    Case ResourceStrings.LookupString(575812)
                        Db.pfcSqlCmd(ResourceStrings.LookupString(640455) & de.Key, False)
                    Case ResourceStrings.LookupString(640224)
                        Db.pfcSqlCmd(ResourceStrings.LookupString(640455) & de.Key, False)
                    Case ResourceStrings.LookupString(640079)
                        Db.pfcSqlCmd(ResourceStrings.LookupString(640455) & de.Key, False)
                End Select

                ' DBNeu is read only to obtain the target table's column list and its first
                ' column's AutoIncrement flag.
                DBNeu.HoleDaten(ResourceStrings.LookupString(2933) & de.Key & ResourceStrings.LookupString(2922) & de.Value & ResourceStrings.LookupString(640458), True, False)
                ' Db is reloaded with a fixed query before the commands for this table are run.
                Db.HoleDaten(ResourceStrings.LookupString(587705), True, False)
                ' For one database type, an auto-incrementing first column wraps the bulk command
                ' in a command before it and another after it.
                If DBNeu.Tabelle.Columns(0).AutoIncrement Then
                    If Db.Verbindung.DBType.ToUpper = ResourceStrings.LookupString(33196) Then
                        Db.pfcSqlCmd(ResourceStrings.LookupString(641872) & de.Key & ResourceStrings.LookupString(641867), False)
                    End If
                End If
                sSQL = ResourceStrings.LookupString(641207) & de.Key & ResourceStrings.LookupString(60405)
                s1 = ""
                ' Builds the column list from every target column whose name does not start with
                ' the 641210 prefix, each wrapped in fragments 92940 and 641189.
                For i As Integer = 0 To DBNeu.Tabelle.Columns.Count - 1
                    If Not DBNeu.Tabelle.Columns(i).ColumnName.StartsWith(ResourceStrings.LookupString(641210)) Then
                        s1 = s1 & ResourceStrings.LookupString(92940) & DBNeu.Tabelle.Columns(i).ColumnName & ResourceStrings.LookupString(641189)
                    End If
                Next
                ' Drops the final character of the list, so 641189 must end with a one-character
                ' separator; if every column were excluded, s1 would be empty and Substring would
                ' throw into the Catch.
                s1 = s1.Substring(0, s1.Length - 1)
                sSQL &= s1
                sSQL &= ResourceStrings.LookupString(641186)
                ' The same list is used on both sides of the command, so source and target columns
                ' must carry the same names.
                sSQL &= s1
                ' The source reference differs by type: one embeds Bwv between fragments 98146 and
                ' 98134, the other puts Bwv and fragment 92938 before the table name.
                If Db.Verbindung.DBType.ToUpper = ResourceStrings.LookupString(36317) Then
                    Dim sQuelle As String = ResourceStrings.LookupString(98146) & Bwv & ResourceStrings.LookupString(98134)
                    sSQL = sSQL & ResourceStrings.LookupString(565881) & sQuelle & de.Key
                Else
                    sSQL = sSQL & ResourceStrings.LookupString(641192) & Bwv & ResourceStrings.LookupString(92938) & de.Key
                End If
                bCmd = Db.pfcSqlCmd(sSQL, False)

                If DBNeu.Tabelle.Columns(0).AutoIncrement Then
                    If Db.Verbindung.DBType.ToUpper = ResourceStrings.LookupString(33196) Then
                        Db.pfcSqlCmd(ResourceStrings.LookupString(641168) & de.Key & ResourceStrings.LookupString(641163), False)
                    End If
                End If
            Next
            ' After the loop, the first row of query 112716 gets column 292414 set to DBNull and
            ' is saved; any failure here only changes s and still counts as success.
            Try
                Db.HoleDaten(ResourceStrings.LookupString(112716), True, False)
                ' Rows(0) requires at least one row; with none, the exception is caught by the
                ' inner Catch.
                Db.Tabelle.Rows(0).Item(ResourceStrings.LookupString(292414)) = DBNull.Value
                Db.Speichern("", Nothing)
            Catch ex As Exception
                s = ResourceStrings.LookupString(641270)
            End Try
            bErfolg = True
        Catch ex As Exception
            bErfolg = False
            MsgBox(ResourceStrings.LookupString(641259) & s)
            lorreVel.clsJvErr.jvErr(ex, True, sSQL, "", False, Environment.StackTrace)
        Finally
            ' Disconnects on both success and failure, as long as the connection was established.
            If DBOld.IstVerbunden Then DBOld.Trennen()
        End Try
        Return bErfolg
    End Function

    ''' <summary>
    ''' Acts only when the application's major version equals 25; otherwise it returns True without
    ''' touching the database.
    ''' </summary>
    Private Function DropObsoleteColumns(Db As lorreVel.DBDaten) As Boolean
        Dim bOK As Boolean = True
        Dim iVersion As Integer
        Dim sListe As String

        Try
            iVersion = My.Application.Info.Version.Major
            If iVersion = 25 Then
                Db.HoleDaten(ResourceStrings.LookupString(641074), True, False)
                If Db.Tabelle.Rows.Count > 0 Then
                    sListe = ""
                    For Each dr As DataRow In Db.Tabelle.Rows
                        ' Joins the values of column 227 from all rows with separator 19217; two
                        ' rows with a and b give a, separator, b, separator, and the trailing
                        ' character is cut off next.
                        sListe = sListe & dr(ResourceStrings.LookupString(227)).ToString & ResourceStrings.LookupString(19217)
                    Next
                    sListe = sListe.Substring(0, sListe.Length - 1)
                    ' Three commands embed the same list; the returned flag holds only the third
                    ' command's result, because each assignment replaces the previous one.
                    bOK = Db.pfcSqlCmd(ResourceStrings.LookupString(641043) & sListe & ResourceStrings.LookupString(54824), True)
                    bOK = Db.pfcSqlCmd(ResourceStrings.LookupString(641105) & sListe & ResourceStrings.LookupString(54824), True)
                    bOK = Db.pfcSqlCmd(ResourceStrings.LookupString(641426) & sListe & ResourceStrings.LookupString(54824), True)
                End If
            End If
        Catch ex As Exception
            ' Exceptions are logged and swallowed; bOK keeps its last assigned value, which is
            ' True if the failure came before the commands ran.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return bOK
    End Function
End Module
