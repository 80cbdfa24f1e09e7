Imports lorreVel

Partial Public Class BeginProcessForm
    Inherits Wegweiser.frmParGrand

    '''<summary>
    ''' Befüllt ein FlexGrid / C1FLexGrid mit Tags.
    ''' </summary>
    ''' <param name="avDrTag">Datarow mit Daten Text usw..</param>
    ''' <param name="avParentStr">Tag-Parent. Tags müssen in einer Hierarchie dargestellt werden.</param>
    Private Sub AddTagRows(avDrTag As DataRow, ByVal avParentStr As String)
        Try
            Dim lobjRow As C1.Win.C1FlexGrid.Row = DataGrid.Rows.Add()
            With lobjRow
                If PermissionLevel < 2 Then .AllowEditing = False
                .IsNode = False
                .AllowEditing = False
                .Height = RowHeight
                ' Nr des Punktes
                .UserData = avDrTag(ResourceStrings.LookupString(227)).ToString
                ' Überschrift
                .Item(3) = avParentStr
                Dim lobjMergeRange As C1.Win.C1FlexGrid.CellRange = DataGrid.GetCellRange(.Index, 3, .Index, DataGrid.Cols.Count - 1)
                lobjMergeRange.Style = DataGrid.Styles(ResourceStrings.LookupString(164302))
                DataGrid.MergedRanges.Add(lobjMergeRange)
            End With
            lobjRow = DataGrid.Rows.Add()
            With lobjRow
                If PermissionLevel < 2 Then .AllowEditing = False
                .IsNode = False
                .Height = RowHeight + CInt(DatabaseUpdater.UiScale * 7.0F)
                .UserData = avDrTag(ResourceStrings.LookupString(227))
                If avDrTag(ResourceStrings.LookupString(36779)) Is DBNull.Value Then
                    .Item(4) = True
                Else
                    .Item(4) = CBool(avDrTag(ResourceStrings.LookupString(36779)))
                End If
                DataGrid.SetCellStyle(.Index, 4, DataGrid.Styles(ResourceStrings.LookupString(142630)))

                If avDrTag(ResourceStrings.LookupString(36754)) Is DBNull.Value Then
                    .Item(5) = False
                Else
                    .Item(5) = avDrTag(ResourceStrings.LookupString(36754))
                End If
                DataGrid.SetCellStyle(.Index, 5, DataGrid.Styles(ResourceStrings.LookupString(36754)))

                .Item(6) = ""
                If avDrTag(ResourceStrings.LookupString(36761)) Is DBNull.Value Then
                    DataGrid.SetCellStyle(.Index, 6, DataGrid.Styles(ResourceStrings.LookupString(164148)))
                End If

                If String.Equals(avDrTag(ResourceStrings.LookupString(36761)).ToString(), ResourceStrings.LookupString(164156)) Then
                    DataGrid.SetCellStyle(.Index, 6, DataGrid.Styles(ResourceStrings.LookupString(164148)))
                End If
                If String.Equals(avDrTag(ResourceStrings.LookupString(36761)).ToString(), ResourceStrings.LookupString(164143)) Then
                    DataGrid.SetCellStyle(.Index, 6, DataGrid.Styles(ResourceStrings.LookupString(164138)))
                End If
                If String.Equals(avDrTag(ResourceStrings.LookupString(36761)).ToString(), ResourceStrings.LookupString(164118)) Then
                    DataGrid.SetCellStyle(.Index, 6, DataGrid.Styles(ResourceStrings.LookupString(164127)))
                End If
                If String.Equals(avDrTag(ResourceStrings.LookupString(36761)).ToString(), ResourceStrings.LookupString(164121)) Then
                    DataGrid.SetCellStyle(.Index, 6, DataGrid.Styles(ResourceStrings.LookupString(164098)))
                End If

                If avDrTag(ResourceStrings.LookupString(36749)) Is DBNull.Value Then
                    .Item(7) = ""
                Else
                    .Item(7) = avDrTag(ResourceStrings.LookupString(36749))
                End If
                DataGrid.SetCellStyle(.Index, 7, DataGrid.Styles(ResourceStrings.LookupString(36749)))

                If avDrTag(ResourceStrings.LookupString(164307)) Is DBNull.Value Then
                    .Item(8) = ""
                Else
                    Dim lc As String = ResourceStrings.LookupString(40711)
                    Dim lcText As String = avDrTag(ResourceStrings.LookupString(164307)).ToString()

                    If lcText.Contains(lc) Then
                        lcText = lcText.Replace(lc, ResourceStrings.LookupString(165093))
                        lcText = lcText.Replace(ResourceStrings.LookupString(165099), lc & ResourceStrings.LookupString(40729))
                    End If

                    .Item(8) = lcText
                End If
                DataGrid.SetCellStyle(.Index, 8, DataGrid.Styles(ResourceStrings.LookupString(65270)))

                If avDrTag(ResourceStrings.LookupString(164312)) Is DBNull.Value Then
                    .Item(9) = ""
                Else
                    Dim lc As String = ResourceStrings.LookupString(40711)
                    Dim lcText As String = avDrTag(ResourceStrings.LookupString(164312)).ToString()
                    If lcText.Contains(lc) Then
                        lcText = lcText.Replace(lc, ResourceStrings.LookupString(165093))
                        lcText = lcText.Replace(ResourceStrings.LookupString(165099), lc & ResourceStrings.LookupString(40729))
                    End If
                    .Item(9) = lcText
                End If
                DataGrid.SetCellStyle(.Index, 9, DataGrid.Styles(ResourceStrings.LookupString(65270)))

                _matchingRows = SettingsData.Tabelle.Select(ResourceStrings.LookupString(65194) & avDrTag(ResourceStrings.LookupString(227)).ToString)
                .Item(10) = _matchingRows.Length
                DataGrid.SetCellStyle(.Index, 10, DataGrid.Styles(ResourceStrings.LookupString(65165)))

                If avDrTag(ResourceStrings.LookupString(164109)) Is DBNull.Value Then
                    .Item(11) = ""
                Else
                    Dim lc As String = ResourceStrings.LookupString(40711)
                    Dim lcText As String = avDrTag(ResourceStrings.LookupString(164109)).ToString()
                    If lcText.Contains(lc) Then
                        lcText = lcText.Replace(lc, ResourceStrings.LookupString(165093))
                        lcText = lcText.Replace(ResourceStrings.LookupString(165099), lc & ResourceStrings.LookupString(40729))
                    End If

                    .Item(11) = lcText
                End If
                DataGrid.SetCellStyle(.Index, 11, DataGrid.Styles(ResourceStrings.LookupString(65270)))
            End With
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    '''<summary>
    ''' Baut den Text für die Fusszeile zusammen: Zeitfenster, Zuständiger.
    ''' </summary>
    ''' <returns></returns>
    Private Function BuildFooterText() As String
        BuildFooterText = ""
        Try
            Dim lcHT As String = ""
            Select Case _mode
                Case DatabaseUpdater.HighlightKind.millnbau
                    lcHT = ResourceStrings.LookupString(153059)
                Case DatabaseUpdater.HighlightKind.mstandard, DatabaseUpdater.HighlightKind.mvz
                    lcHT = ResourceStrings.LookupString(37999)
            End Select

            If Von > Date.MinValue Then
                If Not DatabaseUpdater.AlreadyResolved Then
                    Dim lcVonUSA As String = Von.ToShortDateString
                    lcVonUSA = lcVonUSA.Replace(ResourceStrings.LookupString(22237), ResourceStrings.LookupString(58318))
                    lcVonUSA = DocumentTools.FormatDate(CDate(lcVonUSA))
                    Dim lcBisUSA As String = Bis.ToShortDateString
                    lcBisUSA = lcBisUSA.Replace(ResourceStrings.LookupString(22237), ResourceStrings.LookupString(58318))
                    lcBisUSA = DocumentTools.FormatDate(CDate(lcBisUSA))
                    BuildFooterText = BuildFooterText & ResourceStrings.LookupString(165072) & lcVonUSA
                    BuildFooterText = BuildFooterText & ResourceStrings.LookupString(164879) & lcBisUSA
                Else
                    BuildFooterText = BuildFooterText & ResourceStrings.LookupString(165298) & Von.ToShortDateString & ResourceStrings.LookupString(22239)
                    BuildFooterText = BuildFooterText & ResourceStrings.LookupString(165273) & Bis.ToShortDateString & ResourceStrings.LookupString(22239)
                End If
            End If

            If Not Zustaendig.StartsWith(ResourceStrings.LookupString(165741)) Then
                If _mode = DatabaseUpdater.HighlightKind.millnbau Then
                    BuildFooterText = BuildFooterText & ResourceStrings.LookupString(165344) & lcHT & ResourceStrings.LookupString(165353) & Zustaendig & ResourceStrings.LookupString(44378)
                ElseIf _mode = DatabaseUpdater.HighlightKind.mlx Then
                Else
                    BuildFooterText = BuildFooterText & ResourceStrings.LookupString(85535) & lcHT & ResourceStrings.LookupString(165353) & Zustaendig & ResourceStrings.LookupString(44378)
                End If
                If _mode = DatabaseUpdater.HighlightKind.millnbau Then
                    BuildFooterText = BuildFooterText & ResourceStrings.LookupString(165332) & CStr(ZustaendigNr) & ResourceStrings.LookupString(54824)
                End If
            End If
            If _mode = DatabaseUpdater.HighlightKind.millnbau Then
                If Not Nachunternehmer.StartsWith(ResourceStrings.LookupString(165741)) Then
                    BuildFooterText = BuildFooterText & ResourceStrings.LookupString(165324) & Nachunternehmer & ResourceStrings.LookupString(44378)
                    BuildFooterText = BuildFooterText & ResourceStrings.LookupString(165137) & CStr(NachunternehmerNr) & ResourceStrings.LookupString(54824)
                End If
            End If
            If _mode = DatabaseUpdater.HighlightKind.millnbau Then
                If Not Wichtig.StartsWith(ResourceStrings.LookupString(165243)) Then
                    BuildFooterText = BuildFooterText & ResourceStrings.LookupString(165220) & Wichtig & ResourceStrings.LookupString(22239)
                End If
            Else
                If Not Wichtig.StartsWith(ResourceStrings.LookupString(165741)) Then
                    BuildFooterText = BuildFooterText & ResourceStrings.LookupString(165203) & Wichtig & ResourceStrings.LookupString(22239)
                End If
            End If

            If Not Status.StartsWith(ResourceStrings.LookupString(165741)) Then
                If String.Equals(Status, ResourceStrings.LookupString(2092)) Then
                    BuildFooterText = BuildFooterText + ResourceStrings.LookupString(165198)
                Else
                    BuildFooterText = BuildFooterText + ResourceStrings.LookupString(166585)
                End If
            End If

            If Not _mode = DatabaseUpdater.HighlightKind.mlx Then
                If Sonstiges <> ResourceStrings.LookupString(165741) And Sonstiges.Length > 0 Then
                    BuildFooterText = BuildFooterText + ResourceStrings.LookupString(166547) & Sonstiges & ResourceStrings.LookupString(22239)
                End If

            End If

            BuildFooterText = BuildFooterText.Replace(ResourceStrings.LookupString(166537), ResourceStrings.LookupString(85535))
            BuildFooterText = BuildFooterText
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    '''<summary>
    ''' Prüft, ob die Datenbank des Unternehmens existiert.
    ''' </summary>
    ''' <returns></returns>
    Private Function CompanyDatabaseExists() As Boolean
        CompanyDatabaseExists = False
        Try
            ' Nachschauen, ob die Datenbank des ausgewählten Unternehmens überhaupt existiert.
            Dim lobjDb As DBDaten
            lobjDb = New DBDaten(AppGlobals.FDB)

            ' Namen der Datenbank bekommen
            lobjDb.HoleDaten(ResourceStrings.LookupString(144082) & CStr(HauptNr), True, False)
            If lobjDb.Tabelle.Rows.Count = 1 Then
                Dim lcFilename As String = lobjDb.Tabelle.Rows(0)(ResourceStrings.LookupString(13887)).ToString
                Dim lobjsl As New clsJvSqLite
                Dim lcFull As String = lobjsl.slGetFullDBName(HauptNr.ToString & ResourceStrings.LookupString(29327) & lcFilename, DocumentTools.GetFileNamePart(AppGlobals.BackupSourcePath, False), CInt(_mode))
                If IO.File.Exists(lcFull) Then
                    CompanyDatabaseExists = True
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            CompanyDatabaseExists = False
        End Try
    End Function


    Private Function ExportDatabase() As String
        ExportDatabase = ""
        Try
            Dim lobjsl As New clsJvSqLite(Paths(2))

            Dim lcDB As String = _recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(13887)).ToString
            Dim lcFull As String = lobjsl.slGetFullDBName(HauptNr.ToString & ResourceStrings.LookupString(29327) & lcDB, DocumentTools.GetFileNamePart(AppGlobals.BackupSourcePath, False), CInt(_mode))
            Dim lcConn As String = lobjsl.sqLiteGetConnString(lcFull)

            If lcConn = "" Then
                MsgBox(ResourceStrings.LookupString(166640))
                Exit Function
            End If

            If Not lobjsl.sqliteDbCreate(lcFull, DocumentTools.GetFileNamePart(AppGlobals.BackupSourcePath, False)) Then
                Exit Function
            End If

            SaveProjectInfo(lcConn)
            If Not ThirdRadioButton.Checked Then
                SaveTableEntries(lcConn)
            End If
            SavePersons(lcConn)
            SaveSubcontractors(lcConn)


            If CompanyDatabaseExists() Then
                SaveChanges()
                FillMeasureGrid(True)
            End If

            Dim lcDBBilder As String
            Dim lach As Integer = lcFull.LastIndexOf(ResourceStrings.LookupString(22235))
            lcDBBilder = lcFull.Substring(0, lach + 1)

            ExportDatabase = lobjsl.slCompressDir(lcDBBilder)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    Private Sub ShowQrCode(ByVal acURL As String)
        Dim lobjQrCode As New frmMblQrCode()
        Dim lobjPn As Panel = lobjQrCode.Panel1
        Dim lobjBm As Bitmap = clsWeb.makeQrCode(acURL)
        lobjPn.BackgroundImage = lobjBm
        With lobjQrCode
            .UrlTextBox.Text = acURL
        End With
        lobjQrCode.ShowDialog()
        lobjQrCode.Dispose()
        lobjBm.Dispose()
    End Sub

    ''' <summary>
    ''' Schreibt eine InFo-Datei ins Zielverzeichnis.
    ''' </summary>
    ''' <param name="acEx">Exportverzeichnis.</param>
    ''' <param name="acName">Benutzername.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function WriteInfoFile(acEx As String, acName As String, acid As String) As Boolean

        WriteInfoFile = False
        Try

            ' Info-File schreiben
            Dim lcFilename As String

            lcFilename = AppGlobals.DropLastSegment(acName) & ResourceStrings.LookupString(22235) & acEx & ResourceStrings.LookupString(166604)

            Dim lofsImport As IO.FileStream = IO.File.Open(lcFilename, IO.FileMode.Create)
            Dim losw As New IO.StreamWriter(lofsImport, System.Text.Encoding.Default)
            losw.WriteLine(ResourceStrings.LookupString(166455) & acName & ResourceStrings.LookupString(113337))
            losw.WriteLine(ResourceStrings.LookupString(166524) & CStr(Today.Day) & ResourceStrings.LookupString(22237) & CStr(Today.Month) & ResourceStrings.LookupString(22237) & CStr(Today.Year) & ResourceStrings.LookupString(29325) & Now.ToShortTimeString)
            losw.WriteLine(ResourceStrings.LookupString(166508) & acEx)
            losw.WriteLine(ResourceStrings.LookupString(166493) & AppGlobals.BackupSourcePath)
            losw.WriteLine(ResourceStrings.LookupString(166839) & acid)
            If Not losw Is Nothing Then
                losw.Close()
            End If
            If Not lofsImport Is Nothing Then
                lofsImport.Close()
            End If

            WriteInfoFile = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    ''' <summary>
    ''' Löscht das Exportverzeichnis.
    ''' </summary>
    ''' <param name="acMitQr">QrCode mit erzeugt.</param>
    ''' <param name="acEx">Verzeichnis welches gelöscht werden soll.</param>
    ''' <param name="acAlleLoeschen">Alle Exporte löschen.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DeleteExportDirectory(ByVal acMitQr As Boolean, Optional ByVal acEx As String = "", Optional ByVal acAlleLoeschen As Boolean = False) As Boolean

        DeleteExportDirectory = True
        Try
            If Not acMitQr Then
                If Not acAlleLoeschen Then
                    If MsgBox(ResourceStrings.LookupString(166830), MsgBoxStyle.OkCancel, ResourceStrings.LookupString(29299)) = MsgBoxResult.Cancel Then
                        DeleteExportDirectory = False
                    End If
                Else
                    If MsgBox(ResourceStrings.LookupString(166768), MsgBoxStyle.OkCancel, ResourceStrings.LookupString(29299)) = MsgBoxResult.Cancel Then
                        DeleteExportDirectory = False
                    End If
                End If
            End If

            If DeleteExportDirectory Then
                If acEx <> "" Then

                    If IO.Directory.Exists(_basePath) Then
                        If IO.Directory.Exists(acEx) Then
                            IO.Directory.Delete(acEx, True)
                        End If
                        If IO.Directory.GetFileSystemEntries(_basePath).Count = 0 Then
                            IO.Directory.Delete(_basePath)
                        End If
                    End If
                Else
                    If IO.Directory.Exists(_basePath) Then
                        If IO.Directory.GetFiles(_basePath).Count = 0 Then
                            IO.Directory.Delete(_basePath)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Gibt die Anzahl der Exporte der aktuellen Baustelle und des 
    ''' aktuellen Benutzers zurück.
    ''' </summary>
    ''' <param name="acBst">Baustelle.</param>
    ''' <param name="acSB">Sachbearbeiter.</param>
    ''' <param name="acVorherigeBst">Vorherige Baustelle und Sachbearbeiter.</param>
    ''' <param name="acTitel">Titel des Exports.</param>
    ''' <param name="aiAnzMax">Bisherige Anzahl.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CountExports(ByVal acBst As String, ByVal acSB As String, ByVal acVorherigeBst As String, ByVal acTitel As String, ByVal aiAnzMax As Integer) As Integer
        CountExports = aiAnzMax
        Dim lobjDa As DBDaten
        lobjDa = New DBDaten(AppGlobals.FDB)
        Try

            If acBst & acSB = acVorherigeBst Then
                Exit Try
            End If
            Dim lcSel As String
            lcSel = ResourceStrings.LookupString(165927) & acBst.Replace("'", "''") & ResourceStrings.LookupString(175216) & acSB.Replace("'", "''") & ResourceStrings.LookupString(166003) & acTitel & ResourceStrings.LookupString(144001)

            lobjDa.HoleDaten(lcSel, True, False)

            CountExports = lobjDa.Tabelle.Rows.Count
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    ''' <summary>
    ''' Überträgt einen Export aus einer SqLite-Datenbank in die Datenbank.
    ''' </summary>
    ''' <param name="acName">Exportverzeichnis.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ImportExport(ByVal acName As String) As Boolean
        ImportExport = True
        Try
            Dim losl As New clsJvSqLite(Paths(2))
            Dim lcDB As String
            Dim lcDBFull As String
            lcDB = acName & ResourceStrings.LookupString(22235) & losl.slGetDBName
            lcDBFull = losl.sqLiteGetConnString(lcDB)
            ' Kompletter Pfad für Bilder und Word
            Dim lcDBBilder As String
            Dim lach As Integer = acName.LastIndexOf(ResourceStrings.LookupString(22235))
            lcDBBilder = acName.Substring(0, lach + 1)
            Dim losV As clsJvSqLite
            Dim losA As clsJvSqLite
            Dim losM As clsJvSqLite
            If IO.File.Exists(lcDB) Then
                ' Daten aus der SQLite-DB übertragen
                losV = New clsJvSqLite(Paths(2))
                losA = New clsJvSqLite(Paths(2))
                losM = New clsJvSqLite(Paths(2))
                Dim liVer As Integer = losV.sqliteGetCondition(lcDBFull)
                Dim ldtVersion As New DataTable
                Dim dbDbDbVersion As New DBDaten(AppGlobals.FDB)
                ldtVersion = losV.sqLiteGetTable(lcDBFull, ResourceStrings.LookupString(165993))
                dbDbDbVersion.HoleDaten(ResourceStrings.LookupString(165967), True, False)
                If dbDbDbVersion.Tabelle.Rows.Count > 0 Then
                    For Each drVersion As DataRow In ldtVersion.Rows
                        Dim drNewVersion() As DataRow = dbDbDbVersion.Tabelle.Select(ResourceStrings.LookupString(166309) & drVersion(ResourceStrings.LookupString(166312)).ToString & ResourceStrings.LookupString(166302) & CStr(CInt(drVersion(ResourceStrings.LookupString(166286)))))
                        If drNewVersion.Length > 0 Then
                            drNewVersion(0)(ResourceStrings.LookupString(166390)) = drVersion(ResourceStrings.LookupString(166390))
                        End If

                    Next
                End If
                ' Anzahl Dateien
                Dim ldtA As New DataTable
                Dim dbAnz As New DBDaten(AppGlobals.FDB)
                ldtA = losA.sqLiteGetTable(lcDBFull, ResourceStrings.LookupString(166399))
                ' Anhänge nun wieder hochladen
                ' Schleife über alle Anhänge
                Dim liAnzA As Integer
                Dim lcAngeh As String

                If ldtA.Rows.Count > 0 Then
                    Dim lcDatum As String = ResourceStrings.LookupString(34798) & Today.ToShortDateString & ResourceStrings.LookupString(155411)
                    liAnzA = CountExports(ldtA.Rows(0)(ResourceStrings.LookupString(36725)).ToString, ldtA.Rows(0)(ResourceStrings.LookupString(40747)).ToString, ResourceStrings.LookupString(166340), lcDatum, 0)
                    Dim lcVorherigeBst As String = ldtA.Rows(0)(ResourceStrings.LookupString(36725)).ToString & ldtA.Rows(0)(ResourceStrings.LookupString(40747)).ToString

                    For Each drA As DataRow In ldtA.Rows
                        Dim iG As Integer = CountExports(drA(ResourceStrings.LookupString(36725)).ToString, drA(ResourceStrings.LookupString(40747)).ToString, lcVorherigeBst, lcDatum, liAnzA)
                        If iG <> liAnzA Then ' Neue Seldario-Stelle/Sachbearbeiter
                            liAnzA = iG
                            lcVorherigeBst = drA(ResourceStrings.LookupString(36725)).ToString & drA(ResourceStrings.LookupString(40747)).ToString
                        End If
                        liAnzA = liAnzA + 1
                        dbAnz.HoleDaten(ResourceStrings.LookupString(166348), True, False)
                        Dim drNew As DataRow
                        drNew = dbAnz.Tabelle.NewRow()
                        lcAngeh = drA(ResourceStrings.LookupString(36725)).ToString & drA(ResourceStrings.LookupString(40747)).ToString & ResourceStrings.LookupString(60405) & CStr(liAnzA) & ResourceStrings.LookupString(54824) & lcDatum
                        drNew(ResourceStrings.LookupString(59691)) = lcAngeh
                        drNew(ResourceStrings.LookupString(166185)) = drA(ResourceStrings.LookupString(166185)).ToString
                        drNew(ResourceStrings.LookupString(36725)) = drA(ResourceStrings.LookupString(36725)).ToString
                        drNew(ResourceStrings.LookupString(40747)) = drA(ResourceStrings.LookupString(40747)).ToString
                        drNew(ResourceStrings.LookupString(59683)) = lcDBBilder
                        drNew(ResourceStrings.LookupString(114882)) = Net.Dns.GetHostName
                        Select Case _mode
                            Case DatabaseUpdater.HighlightKind.mstandard, DatabaseUpdater.HighlightKind.mvz
                                drNew(ResourceStrings.LookupString(80362)) = ResourceStrings.LookupString(166161)
                            Case DatabaseUpdater.HighlightKind.millnbau
                                drNew(ResourceStrings.LookupString(80362)) = ResourceStrings.LookupString(166150)
                            Case DatabaseUpdater.HighlightKind.mlx
                                drNew(ResourceStrings.LookupString(80362)) = ResourceStrings.LookupString(166158)
                        End Select
                        drNew(ResourceStrings.LookupString(34775)) = ResourceStrings.LookupString(102165)
                        dbAnz.Tabelle.Rows.Add(drNew)
                        dbAnz.Speichern("", Nothing)

                        ' Anhänge hochladen
                        If IsPathInFolder(lcDBBilder, lcDBBilder & lcAngeh) Then
                            Dim lcUpl As String = WriteBase64File(drA(ResourceStrings.LookupString(166259)).ToString, lcDBBilder & lcAngeh)

                            If Not lcUpl.StartsWith(ResourceStrings.LookupString(603)) Then
                                ImportExport = False
                            End If
                        Else
                            ImportExport = False
                        End If
                    Next
                End If


                ' Checklisten
                Dim dbDbDB As New DBDaten(AppGlobals.FDB)
                If ImportExport Then
                    Dim ldtM As New DataTable
                    Dim dbDbMan As New DBDaten(AppGlobals.FDB)
                    ldtM = losM.sqLiteGetTable(lcDBFull, ResourceStrings.LookupString(166271))
                    dbDbDB.HoleDaten(ResourceStrings.LookupString(166271), True, False)
                    If dbDbDB.Tabelle.Rows.Count > 0 Then
                        For Each drSaB As DataRow In ldtM.Rows
                            Dim drNewD() As DataRow = dbDbDB.Tabelle.Select(ResourceStrings.LookupString(166309) & drSaB(ResourceStrings.LookupString(166312)).ToString & ResourceStrings.LookupString(166302) & CStr(CInt(drSaB(ResourceStrings.LookupString(166286)))))
                            If drNewD.Length = 1 Then
                                drNewD(0)(ResourceStrings.LookupString(36754)) = drSaB(ResourceStrings.LookupString(36754))
                                If drSaB(ResourceStrings.LookupString(36761)).ToString <> "" Then
                                    drNewD(0)(ResourceStrings.LookupString(36761)) = drSaB(ResourceStrings.LookupString(36761))

                                Else
                                    drNewD(0)(ResourceStrings.LookupString(36761)) = DBNull.Value


                                End If
                                If drSaB(ResourceStrings.LookupString(36749)).ToString <> "" Then
                                    drNewD(0)(ResourceStrings.LookupString(36749)) = drSaB(ResourceStrings.LookupString(36749))

                                Else
                                    drNewD(0)(ResourceStrings.LookupString(36749)) = DBNull.Value


                                End If
                                If CInt(drSaB(ResourceStrings.LookupString(166231))) <> 0 Then
                                    drNewD(0)(ResourceStrings.LookupString(166231)) = drSaB(ResourceStrings.LookupString(166231))

                                Else
                                    drNewD(0)(ResourceStrings.LookupString(166231)) = DBNull.Value
                                End If
                                If drSaB(ResourceStrings.LookupString(153059)).ToString <> "" Then
                                    drNewD(0)(ResourceStrings.LookupString(153059)) = drSaB(ResourceStrings.LookupString(153059))

                                Else
                                    drNewD(0)(ResourceStrings.LookupString(153059)) = DBNull.Value
                                End If
                                If CInt(drSaB(ResourceStrings.LookupString(166214))) <> 0 Then
                                    drNewD(0)(ResourceStrings.LookupString(166214)) = drSaB(ResourceStrings.LookupString(166214))
                                Else
                                    drNewD(0)(ResourceStrings.LookupString(166214)) = DBNull.Value
                                End If
                                If drSaB(ResourceStrings.LookupString(167591)).ToString <> "" Then
                                    drNewD(0)(ResourceStrings.LookupString(167591)) = drSaB(ResourceStrings.LookupString(167591))
                                Else
                                    drNewD(0)(ResourceStrings.LookupString(167591)) = DBNull.Value
                                End If
                                If drSaB(ResourceStrings.LookupString(36853)).ToString <> "" Then
                                    drNewD(0)(ResourceStrings.LookupString(36853)) = drSaB(ResourceStrings.LookupString(36853))
                                Else
                                    drNewD(0)(ResourceStrings.LookupString(36853)) = DBNull.Value
                                End If
                                If drSaB(ResourceStrings.LookupString(167578)).ToString <> "" Then
                                    drNewD(0)(ResourceStrings.LookupString(167561)) = drSaB(ResourceStrings.LookupString(167578))
                                Else
                                    drNewD(0)(ResourceStrings.LookupString(167561)) = DBNull.Value
                                End If
                                If drSaB(ResourceStrings.LookupString(2688)).ToString <> "" Then
                                    drNewD(0)(ResourceStrings.LookupString(2688)) = drSaB(ResourceStrings.LookupString(2688))
                                Else
                                    drNewD(0)(ResourceStrings.LookupString(2688)) = DBNull.Value
                                End If
                            End If
                        Next
                    End If
                End If


                If ImportExport Then
                    dbDbDbVersion.Speichern("", Nothing)
                    dbDbDB.Speichern("", Nothing)
                    dbAnz.Speichern("", Nothing)
                End If


            End If
        Catch ex As Exception
            ImportExport = False
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    Private Function IsPathInFolder(ByVal acFolder As String, ByVal acPath As String) As Boolean
        Dim lcBase As String = IO.Path.GetFullPath(If(acFolder = "", ".", acFolder))
        If Not lcBase.EndsWith(IO.Path.DirectorySeparatorChar.ToString()) Then
            lcBase = lcBase & IO.Path.DirectorySeparatorChar
        End If
        Return IO.Path.GetFullPath(acPath).StartsWith(lcBase, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Prüft, ob die Datenbank der sqLite-Datei aktualisiert werden muss.
    ''' </summary>
    ''' <param name="acPath">Verzeichnis der sqLite-Datei.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckDatabaseVersion(ByVal acPath As String) As String
        CheckDatabaseVersion = ""
        Dim llNew As Boolean = False
        Try
            Dim losl As New clsJvSqLite(Paths(2))
            Dim lcDB As String
            lcDB = acPath & ResourceStrings.LookupString(22235) & losl.slGetDBName
            Dim lcConn As String = losl.sqLiteGetConnString(lcDB)
            If IO.File.Exists(lcDB) Then
                Dim los As New clsJvSqLite(Paths(2))
                Dim liVer As Integer = los.sqliteGetCondition(lcConn)
                Dim liAppVerMajor As Integer = los.sqliteGetAppVerMajor(lcConn)
                Dim liAppVerMinor As Integer = los.sqliteGetAppVerMinor(lcConn)
                If liAppVerMajor <> My.Application.Info.Version.Major Then
                    llNew = True
                End If
                If liAppVerMinor <> My.Application.Info.Version.Minor Then
                    llNew = True
                End If
                Dim lcunserer As String = ResourceStrings.LookupString(167672) & CStr(liAppVerMajor) & ResourceStrings.LookupString(22237) & CStr(liAppVerMinor) & ResourceStrings.LookupString(167628) & CStr(My.Application.Info.Version.Major) & ResourceStrings.LookupString(22237) & CStr(My.Application.Info.Version.Minor) & ResourceStrings.LookupString(167478)
                If llNew Then
                    CheckDatabaseVersion = ResourceStrings.LookupString(167507) & lcunserer
                Else
                    CheckDatabaseVersion = ResourceStrings.LookupString(167514)
                End If
            End If

        Catch ex As Exception
            CheckDatabaseVersion = ResourceStrings.LookupString(167847)
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

End Class
