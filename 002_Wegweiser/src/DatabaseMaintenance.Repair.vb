' Repairs and upgrades the employee database by copying values between tables, filling empty
' fields, giving duplicate entries distinct names, deleting records that nothing references and
' storing a help image. UpgradeDatabase runs the main sequence in a fixed order: it writes an
' encrypted value into the first company row, exports a log script, fills empty name columns and
' finally sets DatabaseChanged. Table names, column names and filter fragments all come from
' ResourceStrings.LookupString, and queries are built by joining those texts with numeric keys.
' Most methods log errors through clsJvErr.jvErr and return False instead of rethrowing.
' StoreImageBlob sets the HelpFileMissing and HelpImageFormatInvalid flags on DatabaseUpdater, and
' UpgradeDatabase turns them into messages at its end.
Imports System.IO
Imports System.Data.Common

Partial Module DatabaseMaintenance

    ''' <summary>
    ''' For each row of the target table in the global database, finds the matching employee row on
    ''' the given connection and writes three columns back to the target row: a storage name, a
    ''' sequence number and a date. Every write is filtered by that row's rbjm key. The result is
    ''' True unless an exception occurs; in that case the error is logged, the loop stops at that
    ''' row and False is returned.
    ''' </summary>
    Private Function SyncRecordNames(ByVal Verbindung As Basisklassen.DBVerbindung) As Boolean
        SyncRecordNames = True
        Try
            Dim rbjm As Integer    ' id des Arbeitsbereiches des Mitarbeiters
            Dim setz As Integer
            Dim fio As String
            Dim rbsm As String
            Dim DTID As Date
            Dim rbla As String

            ' These three readers use the passed connection, and the two below use the global
            ' database. Each reader is created once and given a new filter through
            ' SetWhereBedingung on each pass, so its rows reflect the current key.
            Dim DBmitarbeiter As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(573993), Verbindung, False)
            Dim DBFamilie As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(81541), Verbindung, False)
            Dim DBAOrt As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(78720), Verbindung, False)

            ' Same table name as DBFamilie but on the global database, so both copies of the
            ' family data can be compared.
            Dim DBFamilieg As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(81541), Basisklassen.Globales.Datenbank, False)
            Dim DBMitarbeiterw As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(80238), Basisklassen.Globales.Datenbank, False)

            Dim tmp As Integer

            ' Reusable column objects: only Wert changes between updates, and each
            ' DatensätzeAktualisieren call writes that single column.
            Dim WertSpeicherort As New Basisklassen.DatenbankSpalte(ResourceStrings.LookupString(13887), "", DbType.String, "")
            Dim WertSetzeinheit_laufende_Nummer As New Basisklassen.DatenbankSpalte(ResourceStrings.LookupString(1777), "", DbType.VarNumeric, "")

            For Each zDWRow As DataRow In DBMitarbeiterw.DatenZeilen()
                rbjm = Integer.Parse(zDWRow.Item(ResourceStrings.LookupString(575859)).ToString)
                setz = Integer.Parse(zDWRow.Item(ResourceStrings.LookupString(1777)).ToString)
                DBmitarbeiter.SetWhereBedingung(ResourceStrings.LookupString(575867) & setz, "")
                ' DatenZeilen(0) needs at least one employee row for setz; if there is none, the
                ' exception ends the whole loop and the function returns False.
                rbla = DBmitarbeiter.DatenZeilen(0).Item(ResourceStrings.LookupString(240447)).ToString

                ' tmp is the employee's unit key, and the family, location and global family
                ' lookups below are all filtered by it.
                tmp = Integer.Parse(DBmitarbeiter.DatenZeilen(0).Item(ResourceStrings.LookupString(78626)).ToString)
                DBFamilie.SetWhereBedingung(ResourceStrings.LookupString(574046) & tmp & ResourceStrings.LookupString(575844), "")
                If DBFamilie.DatenZeilen().Count > 0 Then
                    DBAOrt.SetWhereBedingung(ResourceStrings.LookupString(574059) & tmp, "")
                    fio = DBAOrt.DatenZeilen(0).Item(ResourceStrings.LookupString(43860)).ToString
                    ' The storage name is the location name, then the looked-up separator text,
                    ' then rbla; for location "Lager" and rbla "Nord", the value starts with
                    ' "Lager" and ends with "Nord".
                    rbsm = fio & ResourceStrings.LookupString(46737) & rbla
                    WertSpeicherort.Wert = rbsm
                    DBMitarbeiterw.DatensätzeAktualisieren(WertSpeicherort, ResourceStrings.LookupString(575837) & rbjm)

                    ' When a family row exists on the passed connection, the sequence number
                    ' column is written with an empty value.
                    WertSetzeinheit_laufende_Nummer.Wert = ""
                    DBMitarbeiterw.DatensätzeAktualisieren(WertSetzeinheit_laufende_Nummer, ResourceStrings.LookupString(575837) & rbjm)
                End If

                ' Runs only when no family row matches, so the combined name and cleared number
                ' written above are kept.
                If DBFamilie.DatenZeilen().Count = 0 Then
                    ' When no family row exists, only rbla is stored. The sequence number is taken
                    ' from the global family table with the same key, and that table must have a
                    ' matching row or the loop ends with an exception.
                    rbsm = rbla
                    DBFamilieg.SetWhereBedingung(ResourceStrings.LookupString(574046) & tmp, "")

                    WertSpeicherort.Wert = rbsm
                    DBMitarbeiterw.DatensätzeAktualisieren(WertSpeicherort, ResourceStrings.LookupString(575837) & rbjm)

                    WertSetzeinheit_laufende_Nummer.Wert = DBFamilieg.DatenZeilen(0).Item(ResourceStrings.LookupString(1777)).ToString
                    DBMitarbeiterw.DatensätzeAktualisieren(WertSetzeinheit_laufende_Nummer, ResourceStrings.LookupString(575837) & rbjm)
                End If

                Dim WertDatum As String
                ' A null date gives an empty string. Otherwise ToShortDateString formats the value
                ' in the current culture, so the written text depends on the regional settings.
                If DBmitarbeiter.DatenZeilen(0).Item(ResourceStrings.LookupString(576305)) Is DBNull.Value Then
                    WertDatum = ""
                Else
                    DTID = CDate(DBmitarbeiter.DatenZeilen(0).Item(ResourceStrings.LookupString(576305)))
                    WertDatum = DTID.ToShortDateString
                End If

                ' A new column object is created on each pass because the date value is given
                ' through the constructor.
                Dim WertIDDatum As New Basisklassen.DatenbankSpalte(ResourceStrings.LookupString(265975), WertDatum, DbType.DateTime, "")

                DBMitarbeiterw.DatensätzeAktualisieren(WertIDDatum, ResourceStrings.LookupString(575837) & rbjm)
            Next
            SyncRecordNames = True
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs the upgrade steps in order. Only SeedDefaultRecord and the three Boolean steps after
    ''' the company update can stop the sequence early. Any failure, or any exception, leaves the
    ''' result False and DatabaseChanged unset.
    ''' </summary>
    Private Function UpgradeDatabase(ByVal EDVP As String, ByVal ProgPfad As String) As Boolean
        ' Die Mitarbeiter-Datenbank aktualisieren (evtl. älteren Stand des Programmes anpassen)
        UpgradeDatabase = False
        Try
            NoOpWithErrorLog()
            FixEmptyFlags()
            ' This is the only early step whose failure stops the run before the company row is
            ' changed.
            If Not SeedDefaultRecord() Then Return False
            ImportDistinctEntries()
            RebuildHierarchy()
            RenumberRows()

            Dim DBFirma As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(575812), Basisklassen.Globales.Datenbank, False)
            ' The company table must have at least one row; otherwise the exception is logged and
            ' the function returns False.
            Dim DRFirma As DataRow = DBFirma.DatenZeilen(0)
            ' EDVP is passed ByVal, so encrypting it here does not change the caller's string.
            EDVP = Wegweiser.clsVerschl.TextVerschluesseln(EDVP)
            DRFirma.Item(ResourceStrings.LookupString(292414)) = EDVP
            Dim drFirmaO As Object = DRFirma
            DBFirma.DatensatzAktualisieren(drFirmaO)

            ' The ProgPfad passed here is replaced inside ExportDatabaseScript by a path built
            ' from ReportFolderPath. These three steps run in sequence, and the first one that
            ' returns False ends the upgrade.
            If Not ExportDatabaseScript(ProgPfad) Then Return False
            If Not UpdateLinkedRows() Then Return False
            If Not MigrateRecords() Then Return False

            Dim DBAOrt As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(78720), Basisklassen.Globales.Datenbank, False)
            ' Fills the name column from the location name when it is null or holds only spaces; a
            ' value of "   " trims to length 0 and is overwritten.
            For Each DRAO0rt As DataRow In DBAOrt.DatenZeilen
                If DRAO0rt.Item(ResourceStrings.LookupString(200393)) Is DBNull.Value Then
                    DRAO0rt.Item(ResourceStrings.LookupString(200393)) = DRAO0rt.Item(ResourceStrings.LookupString(43860))
                    Dim drDRAO0rt As Object = DRAO0rt
                    DBAOrt.DatensatzAktualisieren(drDRAO0rt)
                Else
                    If Trim(DRAO0rt.Item(ResourceStrings.LookupString(200393)).ToString).Length = 0 Then
                        DRAO0rt.Item(ResourceStrings.LookupString(200393)) = DRAO0rt.Item(ResourceStrings.LookupString(43860))
                        Dim drDRAO0rt As Object = DRAO0rt
                        DBAOrt.DatensatzAktualisieren(drDRAO0rt)
                    End If
                End If
            Next

            ' Reached only after every step before it has succeeded.
            DatabaseChanged = True

            ' Both flags are set by StoreImageBlob. The messages only inform the user and do not
            ' change the result.
            If DatabaseUpdater.HelpFileMissing Then MsgBox(ResourceStrings.LookupString(575820))
            If DatabaseUpdater.HelpImageFormatInvalid Then MsgBox(ResourceStrings.LookupString(577080), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))

            UpgradeDatabase = True

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' For each employee row where the source and flag columns are set and the target column is
    ''' null, copies the source into the target when the flag parses as 1. For example, flag "1" and
    ''' source 42 set the target to 42, while flag "2" leaves the row unchanged. A flag that is not
    ''' an integer throws, which logs the error and skips the remaining rows.
    ''' </summary>
    Private Sub FixEmptyFlags()
        ' 22_09_2023
        ' Die Funktion übernimmt in der Mitarbeitertabelle die laufende Nummer in das neue Feld, falls dieses leer ist und das Kennzeichen = 1 ist
        Try
            Dim DBMitarbeiter As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(80083), Basisklassen.Globales.Datenbank, False)
            For Each DRMitarbeiter As DataRow In DBMitarbeiter.DatenZeilen
                ' Uses And, not AndAlso, so all three null checks are evaluated; each one only
                ' tests for DBNull, so none of them can throw.
                Dim FLosbedingung As Boolean = Not (DRMitarbeiter.Item(ResourceStrings.LookupString(80109)) Is DBNull.Value) And Not (DRMitarbeiter.Item(ResourceStrings.LookupString(79913)) Is DBNull.Value) And (DRMitarbeiter.Item(ResourceStrings.LookupString(80090)) Is DBNull.Value)
                Select Case FLosbedingung
                    Case True
                        If Integer.Parse(DRMitarbeiter.Item(ResourceStrings.LookupString(79913)).ToString) = 1 Then
                            DRMitarbeiter.Item(ResourceStrings.LookupString(80090)) = DRMitarbeiter.Item(ResourceStrings.LookupString(80109))
                            Dim drDRMitarbeiter As Object = DRMitarbeiter
                            DBMitarbeiter.DatensatzAktualisieren(drDRMitarbeiter)
                        End If

                End Select
            Next
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Public Sub NoOpWithErrorLog()
        Try

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(577507), "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first row's column as text from the settings data on AppGlobals.FDB. It returns
    ''' an empty string when there are no rows or when an error is logged.
    ''' </summary>
    Public Function ReadSettingValue() As String
        ReadSettingValue = ""
        Try
            Dim We As New lorreVel.DBDaten(AppGlobals.FDB)
            We.HoleDaten(ResourceStrings.LookupString(43247), True, False)
            If We.AnzahlZeilen > 0 Then
                With We.Tabelle.Rows(0)
                    ReadSettingValue = .Item(ResourceStrings.LookupString(16309)).ToString
                End With
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(577496), "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    ''' <summary>
    ''' Reads the help source row from the given connection and writes its content as a Base64
    ''' parameter into an OleDb command run on the global database. It returns False when the source
    ''' table is empty or the command fails, and True otherwise, including when the content is
    ''' treated as missing.
    ''' </summary>
    Private Function StoreImageBlob(ByVal Verbindung As DbConnection) As Boolean
        StoreImageBlob = True
        Dim DTHelpDatei As Data.DataTable

        ' Only the first row of this table is used.
        DTHelpDatei = DatabaseGateway.RohZugriff(Verbindung, ResourceStrings.LookupString(37723), True)
        If DTHelpDatei.Rows.Count > 0 Then
            Try
                Dim OleDbCommand As New Data.OleDb.OleDbCommand
                OleDbCommand.CommandText = ResourceStrings.LookupString(248743)
                Dim OleDbParameter1 As New Data.OleDb.OleDbParameter
                If Not DTHelpDatei.Rows(0).Item(ResourceStrings.LookupString(37704)) Is DBNull.Value Then
                    Dim hilfeDok As String = DTHelpDatei.Rows(0).Item(ResourceStrings.LookupString(37704)).ToString
                    Dim HLP As Byte()
                    Try
                        Dim hilfedlen As String = hilfeDok.ToString
                        ' Text shorter than 100 characters, or starting with the looked-up prefix
                        ' in any letter case (compared through ToUpper), is treated as a missing
                        ' file and stored as DBNull. A 60-character value takes this branch.
                        If hilfedlen.Length < 100 Or hilfeDok.ToUpper.StartsWith(ResourceStrings.LookupString(577343)) Then
                            OleDbParameter1.Value = DBNull.Value
                            DatabaseUpdater.HelpFileMissing = True
                        Else
                            HLP = DocumentTools.GetAsciiBytes(hilfeDok)
                            Dim bitmapIMAGE As System.Drawing.Image
                            Dim ConverterbildIMAGE As New System.Drawing.ImageConverter()
                            ' ImageConverter throws if the bytes are not a readable image; the
                            ' inner Catch then stores nothing, sets HelpFileMissing and returns
                            ' True.
                            bitmapIMAGE = CType(ConverterbildIMAGE.ConvertFrom(HLP), System.Drawing.Image)
                            ConverterbildIMAGE = Nothing

                            OleDbParameter1.Value = (DocumentTools.EncodeBase64(HLP))
                            ' An image whose pixel format name does not start with the looked-up
                            ' text is still stored; it only sets HelpImageFormatInvalid for a
                            ' later message.
                            If Not bitmapIMAGE.PixelFormat.ToString.StartsWith(ResourceStrings.LookupString(33167)) Then ' neu / 28_07_2023
                                DatabaseUpdater.HelpImageFormatInvalid = True
                            End If
                            bitmapIMAGE.Dispose()
                            OleDbParameter1.Value = (DocumentTools.EncodeBase64(HLP))
                        End If

                    Catch ex As Exception
                        OleDbParameter1.Value = DBNull.Value
                        DatabaseUpdater.HelpFileMissing = True
                        MsgBox(ResourceStrings.LookupString(577340), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                        ' This Return still passes through the outer Finally, so the help table is
                        ' cleared and disposed.
                        Return True
                    End Try
                Else
                    OleDbParameter1.Value = DBNull.Value
                End If

                OleDbParameter1.ParameterName = ResourceStrings.LookupString(248803)
                Dim OleDbParameter2 As New Data.OleDb.OleDbParameter
                OleDbParameter2.ParameterName = ResourceStrings.LookupString(248813)
                OleDbParameter2.Value = 1
                ' OleDb binds parameters by position, so the order of these Add calls must match
                ' the placeholder order in the command text; the names are not used for binding.
                OleDbCommand.Parameters.Add(OleDbParameter1)
                OleDbCommand.Parameters.Add(OleDbParameter2)
                ' The command runs on the global database connection, not on Verbindung. If that
                ' connection is not an OleDbConnection, the cast throws and the outer Catch
                ' returns False.
                OleDbCommand.Connection = CType(Basisklassen.Globales.Datenbank.Connection, Data.OleDb.OleDbConnection)
                OleDbCommand.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                DatabaseUpdater.HelpFileMissing = True
                lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
                Return False
            Finally
                ' Runs on every exit path from the inner block, including the Return True in the
                ' image Catch.
                DTHelpDatei.Clear()
                DTHelpDatei.Dispose()
                DTHelpDatei = Nothing
            End Try
        End If
        ' Reached only when the help table has no rows.
        Return False
    End Function

    ''' <summary>
    ''' Returns -1 when the file does not exist or the raw read returns Nothing. Otherwise it
    ''' returns the first two characters of the first row's column parsed as an integer: "12..."
    ''' gives 12, and "ab..." gives 0 because TryParse sets 0 on failure. A value shorter than two
    ''' characters, or an empty table, throws; the error is logged and the initial 0 is returned.
    ''' </summary>
    Public Function ReadDatabaseVersion(ByVal DateiName As String) As Integer
        ' 05_07_2023
        ReadDatabaseVersion = 0
        Try
            If Not File.Exists(DateiName) Then Return -1

            Dim STimestamp As String
            Dim TimeStampDatenbank As New Data.DataTable

            TimeStampDatenbank = DatabaseGateway.RohZugriffmitDBName(DateiName, ResourceStrings.LookupString(218251), True)
            If TimeStampDatenbank Is Nothing Then
                ReadDatabaseVersion = -1
            Else
                STimestamp = TimeStampDatenbank.Rows(0).Item(ResourceStrings.LookupString(21859)).ToString.Substring(0, 2)
                Integer.TryParse(STimestamp, ReadDatabaseVersion)
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    ''' <summary>
    ''' Gives each duplicated unit a distinct name and logs the changes to a script file. For each
    ''' key from the first query whose detail query returns more than one row, the first row keeps
    ''' its location record with a suffix added, and each later row is moved to a copy made by
    ''' CopyRecordReturnKey. A final command must succeed; otherwise the error is logged and False
    ''' is returned.
    ''' </summary>
    Private Function ExportDatabaseScript(ByVal ProgPfad As String) As Boolean
        Dim SW As StreamWriter = Nothing
        Dim FStream As FileStream = Nothing
        Dim SQLq As String = ""
        Dim DTSQL As Data.DataTable
        Dim DTSQL1 As Data.DataTable
        Dim Häufigkeit As Boolean = False

        Dim listuid As New List(Of String)

        ExportDatabaseScript = True
        Dim ClipMoveCount As Integer = 0
        Try
            Dim temp As String = ""
            ' The last piece after splitting on the looked-up separator is the database file name.
            ' Dropping its last four characters removes an extension such as ".mdb", so
            ' "Daten.mdb" becomes "Daten". A piece shorter than four characters throws and ends
            ' the export with False.
            Dim MNN() As String = Split(Basisklassen.Globales.Datenbank.DBNameOhnePassword, ResourceStrings.LookupString(22235)) ' enthält die Dateinamen
            temp = MNN(MNN.Length - 1) ' die letzte Spaltung = der richtige Dateiname
            temp = temp.Substring(0, temp.Length - 4)
            ProgPfad = DatabaseUpdater.ReportFolderPath & ResourceStrings.LookupString(577357) & temp & ResourceStrings.LookupString(166604)

            ' FileMode.Create overwrites an earlier file of the same name. Encoding.Default writes
            ' in the system's default code page.
            FStream = File.Open(ProgPfad, FileMode.Create, FileAccess.Write)
            SW = New StreamWriter(FStream, System.Text.Encoding.Default)

            SW.WriteLine(ResourceStrings.LookupString(576695))
            SW.WriteLine(ResourceStrings.LookupString(576749))
            SW.WriteLine("")

            SW.WriteLine(ResourceStrings.LookupString(576566))
            SW.WriteLine(ResourceStrings.LookupString(576617))
            SW.WriteLine(ResourceStrings.LookupString(576939))
            SW.WriteLine(ResourceStrings.LookupString(576973))
            SW.WriteLine(ResourceStrings.LookupString(576879))
            SW.WriteLine(ResourceStrings.LookupString(570025))
            SW.WriteLine(ResourceStrings.LookupString(570075))
            SW.WriteLine("")

            SW.WriteLine(ResourceStrings.LookupString(569976))
            SW.WriteLine("")

            ' Abteilungen auf eindeutig aktualisieren(Ergebnis zeigt die Zuordnung)

            DTSQL = DatabaseGateway.RohZugriff(Basisklassen.Globales.Datenbank.Connection, ResourceStrings.LookupString(570258), True)
            For Each DRSQL As Data.DataRow In DTSQL.Rows
                Dim lfd As Integer = Integer.Parse(DRSQL.Item(ResourceStrings.LookupString(1747)).ToString)
                DTSQL1 = DatabaseGateway.RohZugriff(Basisklassen.Globales.Datenbank.Connection, ResourceStrings.LookupString(353152) & lfd.ToString & ResourceStrings.LookupString(574346), True)
                If DTSQL1.Rows.Count > 1 Then
                    Häufigkeit = True
                    ' The counter is reset for each group, so the first row of every group takes
                    ' the rename branch and all later rows take the copy branch.
                    ClipMoveCount = 0
                    listuid.Clear()
                    For i As Integer = 0 To DTSQL1.Rows.Count - 1
                        If ClipMoveCount = 0 Then ' Abteilungsnamen übertragen
                            ClipMoveCount += 1
                            Dim SETZEINHEITEN_ID As Integer = Integer.Parse(DTSQL1.Rows(i).Item(ResourceStrings.LookupString(1747)).ToString)
                            Dim DBAOrt As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(78720), Basisklassen.Globales.Datenbank, New Basisklassen.KeyWerte(New Basisklassen.DatenbankSpalte(ResourceStrings.LookupString(78626), SETZEINHEITEN_ID, DbType.VarNumeric)), "")
                            Dim DRAOrt As DataRow = DBAOrt.DatenZeilen(0)
                            ' SQLq keeps the name before the suffix is added; it is used for the
                            ' group's heading line in the file.
                            SQLq = DRAOrt.Item(ResourceStrings.LookupString(43860)).ToString
                            Dim lfn As String = DRAOrt.Item(ResourceStrings.LookupString(43860)).ToString & ResourceStrings.LookupString(570321)
                            DRAOrt.Item(ResourceStrings.LookupString(43860)) = lfn
                            Dim drDRAOrt As Object = DRAOrt
                            DBAOrt.DatensatzAktualisieren(drDRAOrt)
                            Dim DBMitarbeiter As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(81541), Basisklassen.Globales.Datenbank, New Basisklassen.KeyWerte(New Basisklassen.DatenbankSpalte(ResourceStrings.LookupString(1777), DTSQL1.Rows(i).Item(ResourceStrings.LookupString(1777)), DbType.VarNumeric)), "")
                            Dim DRMitarbeiter As DataRow = DBMitarbeiter.DatenZeilen(0)
                            DRMitarbeiter.Item(ResourceStrings.LookupString(1783)) = lfn
                            Dim drDRMitarbeiter As Object = DRMitarbeiter
                            DBMitarbeiter.DatensatzAktualisieren(drDRMitarbeiter)
                            listuid.Add(lfn)
                        Else
                            Dim SabtName As String = ""
                            ' The later row's family record is switched to the key returned by the
                            ' copy and to the name in SabtName, so each row in the group ends up
                            ' on its own unit.
                            Dim SETZEINHEITEN_ID As Integer = CopyRecordReturnKey(Integer.Parse(DTSQL1.Rows(i).Item(ResourceStrings.LookupString(1747)).ToString), SabtName)
                            Dim laufendeNummer As Integer = Integer.Parse(DTSQL1.Rows(i).Item(ResourceStrings.LookupString(1777)).ToString)
                            Dim DBMitarbeiter As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(81541), Basisklassen.Globales.Datenbank, New Basisklassen.KeyWerte(New Basisklassen.DatenbankSpalte(ResourceStrings.LookupString(1777), laufendeNummer, DbType.VarNumeric)), "")
                            Dim DRMitarbeiter As DataRow = DBMitarbeiter.DatenZeilen(0)
                            DRMitarbeiter.Item(ResourceStrings.LookupString(1783)) = SabtName
                            DRMitarbeiter.Item(ResourceStrings.LookupString(1747)) = SETZEINHEITEN_ID
                            Dim drDRMitarbeiter As Object = DRMitarbeiter
                            DBMitarbeiter.DatensatzAktualisieren(drDRMitarbeiter)
                            listuid.Add(SabtName)
                        End If
                    Next
                    ' Writes one heading per duplicated group, followed by one line for each name
                    ' assigned in that group, in row order.
                    SW.WriteLine(ResourceStrings.LookupString(570333) & SQLq & ResourceStrings.LookupString(570175))
                    For i As Integer = 0 To listuid.Count - 1
                        SW.WriteLine(ResourceStrings.LookupString(570142) & listuid.Item(i) & ResourceStrings.LookupString(22239))
                    Next
                End If
            Next

            ' Runs only after all groups are processed; a False result is turned into an exception
            ' so that it is logged and the method returns False.
            If Not DatabaseGateway.pfcSqlCmd(Basisklassen.Globales.Datenbank.Connection, ResourceStrings.LookupString(570136)) Then Throw New Exception(ResourceStrings.LookupString(570198))

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Return False
        Finally
            ' Closing the writer also closes the stream; closing the stream separately covers the
            ' case where the writer was never created.
            If SW IsNot Nothing Then SW.Close()
            If FStream IsNot Nothing Then FStream.Close()
        End Try
    End Function

    ''' <summary>
    ''' Scans all family rows and collects the sequence numbers of records that nothing references,
    ''' then deletes them only after the scan finishes. An exception during the scan therefore
    ''' deletes nothing and returns False. Two rules can add a row to the list: a set unit key with
    ''' a null or zero count column, or a type value of 6.
    ''' </summary>
    Private Function CheckAndRepairRecords() As Boolean
        CheckAndRepairRecords = True
        ' 06_04_2024
        ' Es sollen alle verwaiste Familien gelöscht werden
        Try
            Dim DBFamilie As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(81541), Basisklassen.Globales.Datenbank, False)
            Dim mmj As Boolean
            Dim laufendeNummer As Integer
            Dim DTTest As Data.DataTable
            Dim DBZugriff_Betrieb As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(61237), Basisklassen.Globales.Datenbank, False)
            Dim DBMitarbeiter As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(80238), Basisklassen.Globales.Datenbank, False)
            Dim DBZugriff_Person As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(321396), Basisklassen.Globales.Datenbank, False)
            Dim DBDisplayPerson As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(321403), Basisklassen.Globales.Datenbank, False)
            Dim DBPersonSchulung As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(321369), Basisklassen.Globales.Datenbank, False)
            Dim DBPersonDeskriptor As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(213376), Basisklassen.Globales.Datenbank, False)
            Dim DBPersonDisplayUser As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(321353), Basisklassen.Globales.Datenbank, False)
            Dim GKRLaufNummer As New List(Of Integer)
            Dim loeschen As Boolean
            For Each DRFamilie As DataRow In DBFamilie.DatenZeilen
                ' mmj is reset for each row and shared by both rules, so a reference found under
                ' the first rule also blocks the row under the type-6 rule.
                mmj = True
                ' A null or non-numeric sequence number throws and ends the whole check.
                laufendeNummer = Integer.Parse(DRFamilie.Item(ResourceStrings.LookupString(1777)).ToString)
                If Not (DRFamilie.Item(ResourceStrings.LookupString(1747)) Is DBNull.Value) Then
                    loeschen = False
                    If DRFamilie.Item(ResourceStrings.LookupString(1760)) Is DBNull.Value Then
                        loeschen = True
                    Else
                        If Integer.Parse(DRFamilie.Item(ResourceStrings.LookupString(1760)).ToString) = 0 Then
                            loeschen = True
                        End If
                    End If
                    If loeschen Then
                        Dim Wert_SETZEINHEITEN_ID As Integer = Integer.Parse(DRFamilie.Item(ResourceStrings.LookupString(1747)).ToString)
                        DBMitarbeiter.SetWhereBedingung(ResourceStrings.LookupString(573571) & laufendeNummer, "")
                        If DBMitarbeiter.AnzahlDatensätze > 0 Then mmj = False
                        If mmj Then
                            DBZugriff_Betrieb.SetWhereBedingung(ResourceStrings.LookupString(569495) & Wert_SETZEINHEITEN_ID, "")
                            If DBZugriff_Betrieb.AnzahlDatensätze > 0 Then mmj = False
                        End If

                        If mmj Then
                            ' The raw query for this number must return no rows, or exactly one
                            ' row whose name equals the looked-up text, for the row to stay a
                            ' candidate.
                            DTTest = DatabaseGateway.RohZugriff(Basisklassen.Globales.Datenbank.Connection, ResourceStrings.LookupString(569488) & laufendeNummer, True)
                            If DTTest.Rows.Count > 1 Then mmj = False
                            If DTTest.Rows.Count = 1 Then
                                ' Object.Equals compares the stored value with a String, so a
                                ' DBNull or a value of another type counts as a mismatch.
                                If Not Object.Equals(DTTest.Rows(0).Item(ResourceStrings.LookupString(1783)), ResourceStrings.LookupString(569594)) Then mmj = False
                            End If
                        End If

                        If mmj Then GKRLaufNummer.Add(laufendeNummer)
                    End If
                End If

                ' The type-6 rule is checked for every row, whatever the first rule decided, and
                ' requires the name column to equal the looked-up text exactly.
                If Integer.Parse(DRFamilie.Item(ResourceStrings.LookupString(1669)).ToString) = 6 Then
                    If Not String.Equals(DRFamilie.Item(ResourceStrings.LookupString(158905)).ToString, ResourceStrings.LookupString(569594)) Then mmj = False

                    If mmj Then
                        DBZugriff_Person.SetWhereBedingung(ResourceStrings.LookupString(573571) & laufendeNummer, "")
                        If DBZugriff_Person.AnzahlDatensätze > 0 Then mmj = False
                    End If

                    If mmj Then
                        DBDisplayPerson.SetWhereBedingung(ResourceStrings.LookupString(573571) & laufendeNummer, "")
                        If DBDisplayPerson.AnzahlDatensätze > 0 Then mmj = False
                    End If

                    If mmj Then
                        DBPersonDeskriptor.SetWhereBedingung(ResourceStrings.LookupString(569567) & laufendeNummer, "")
                        If DBPersonDeskriptor.AnzahlDatensätze > 0 Then mmj = False
                    End If

                    If mmj Then
                        DBPersonDisplayUser.SetWhereBedingung(ResourceStrings.LookupString(573571) & laufendeNummer, "")
                        If DBPersonDisplayUser.AnzahlDatensätze > 0 Then mmj = False
                    End If

                    If mmj Then
                        DBPersonSchulung.SetWhereBedingung(ResourceStrings.LookupString(573571) & laufendeNummer, "")
                        If DBPersonSchulung.AnzahlDatensätze > 0 Then mmj = False
                    End If

                    DTTest = DatabaseGateway.RohZugriff(Basisklassen.Globales.Datenbank.Connection, ResourceStrings.LookupString(569488) & laufendeNummer, True)
                    If DTTest.Rows.Count > 1 Then mmj = False
                    If DTTest.Rows.Count = 1 Then
                        If Not Object.Equals(DTTest.Rows(0).Item(ResourceStrings.LookupString(1783)), ResourceStrings.LookupString(569594)) Then mmj = False
                    End If

                    ' Called for every type-6 row before deletion, whether or not the row is
                    ' deleted, so linked employee names are updated from this row's name.
                    UpdateLinkedRecordNames(Integer.Parse(DRFamilie.Item(ResourceStrings.LookupString(274399)).ToString), DRFamilie.Item(ResourceStrings.LookupString(1783)).ToString) ' neu 26_11_2024

                    If mmj Then GKRLaufNummer.Add(laufendeNummer)
                End If
            Next

            ' Löschen von verwaiste Familien
            For Each Fall As Integer In GKRLaufNummer
                ' The result of each delete is ignored; a failed delete does not change the
                ' method's True result.
                DatabaseGateway.pfcSqlCmd(Basisklassen.Globales.Datenbank.Connection, ResourceStrings.LookupString(569394) & Fall)
            Next
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Looks up the unit record for SETZEINHEITEN_ID. If it exists, every employee row of that unit
    ''' whose storage name equals ZDFabname gets the unit's current name. Each update is filtered by
    ''' that employee row's own key column, so only that row changes. Errors are logged and not
    ''' rethrown, so CheckAndRepairRecords keeps scanning.
    ''' </summary>
    Private Sub UpdateLinkedRecordNames(ByVal SETZEINHEITEN_ID As Integer, ByVal ZDFabname As String)
        ' 21_11_2024
        ' Den neuen Abteilungsnamen in die Mitarbeiter-Datensätze einsetzen
        Try
            Dim DBAOrt As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(569360), Basisklassen.Globales.Datenbank, False)
            Dim DBMitarbeiter As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(80238), Basisklassen.Globales.Datenbank, False)
            Dim NewAbtName As String
            Dim abtName As String
            Dim EWert As New Basisklassen.DatenbankSpalte(ResourceStrings.LookupString(13887), "", DbType.String, "")
            DBAOrt.SetWhereBedingung(ResourceStrings.LookupString(573571) & SETZEINHEITEN_ID, "")
            ' When no unit record exists, nothing is changed.
            If DBAOrt.DatenZeilen().Count > 0 Then
                NewAbtName = DBAOrt.DatenZeilen(0).Item(ResourceStrings.LookupString(1783)).ToString
                DBMitarbeiter.SetWhereBedingung(ResourceStrings.LookupString(573571) & SETZEINHEITEN_ID, "")
                For Each DRMitarbeiter As DataRow In DBMitarbeiter.DatenZeilen
                    abtName = DRMitarbeiter.Item(ResourceStrings.LookupString(13887)).ToString
                    ' String.Equals is an ordinal, case-sensitive comparison, so a stored name
                    ' that differs only in letter case is left unchanged.
                    If String.Equals(abtName, ZDFabname) Then
                        abtName = NewAbtName
                        EWert.Wert = abtName
                        DBMitarbeiter.DatensätzeAktualisieren(EWert, ResourceStrings.LookupString(575837) & DRMitarbeiter.Item(ResourceStrings.LookupString(569371)).ToString)
                    End If
                Next
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
End Module
