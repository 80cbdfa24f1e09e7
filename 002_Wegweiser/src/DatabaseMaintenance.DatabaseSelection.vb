' Database selection, project locking and clean-up helpers that share state through AppGlobals and
' JVDB.gSQLAktUserID, with every SQL text and message built from ResourceStrings.LookupString plus
' concatenated values. InsertAndRegister adds a new entry to both access-level dictionaries, which
' FillIdNameMap and ShowDatabaseSelector later read to decide which databases the current user may
' see. PickDatabaseFile checks the chosen file's version before handing the path back.
' TryAcquireLock and ReleaseLock are a pair that write the current user id into, or clear, the
' lock column of one project row. Most methods catch their own exceptions, report them through
' jvErr and return an empty or False result.
Imports lorreVel
Imports lorreVel.clsJvErr
Imports lorreVel.modShared
Imports System.Data.OleDb
Imports System.Text.RegularExpressions
Imports C1.Win.C1List
Imports System.Threading

Partial Module DatabaseMaintenance

    ''' <summary>
    ''' Returns 27 lookup strings in fixed order. If a lookup throws, jvErr is called and the caller
    ''' gets the partial list holding only the entries added before the failure.
    ''' </summary>
    Private Function BuildNameList() As List(Of String)

        Dim UsrFleischFelder As New List(Of String)

        'verfügbare Felder aus BHB_Umgebungsbedingungen
        Dim BHBUmgebung As Boolean = My.Application.Info.Version.Major > 26
        ' The flag is True only when the application's major version is above 26. It triggers a
        ' debug line and a message box before the list is built, and the list content does not
        ' depend on it.
        If BHBUmgebung Then
            Debug.Print(ResourceStrings.LookupString(641490))
            MsgBox(ResourceStrings.LookupString(641304))
        End If

        Try
            UsrFleischFelder.Add(ResourceStrings.LookupString(641379))
            UsrFleischFelder.Add(ResourceStrings.LookupString(641363))
            UsrFleischFelder.Add(ResourceStrings.LookupString(1138))
            UsrFleischFelder.Add(ResourceStrings.LookupString(641369))
            UsrFleischFelder.Add(ResourceStrings.LookupString(641345))
            UsrFleischFelder.Add(ResourceStrings.LookupString(642742))
            UsrFleischFelder.Add(ResourceStrings.LookupString(642738))
            UsrFleischFelder.Add(ResourceStrings.LookupString(642745))
            UsrFleischFelder.Add(ResourceStrings.LookupString(642705))
            UsrFleischFelder.Add(ResourceStrings.LookupString(642712))
            UsrFleischFelder.Add(ResourceStrings.LookupString(642696))
            UsrFleischFelder.Add(ResourceStrings.LookupString(642810))
            UsrFleischFelder.Add(ResourceStrings.LookupString(642785))
            UsrFleischFelder.Add(ResourceStrings.LookupString(642771))
            UsrFleischFelder.Add(ResourceStrings.LookupString(642757))
            UsrFleischFelder.Add(ResourceStrings.LookupString(642764))
            UsrFleischFelder.Add(ResourceStrings.LookupString(642623))
            UsrFleischFelder.Add(ResourceStrings.LookupString(642616))
            UsrFleischFelder.Add(ResourceStrings.LookupString(642602))
            UsrFleischFelder.Add(ResourceStrings.LookupString(642587))
            UsrFleischFelder.Add(ResourceStrings.LookupString(642561))  'kommt nach FS-26
            UsrFleischFelder.Add(ResourceStrings.LookupString(642679))
            UsrFleischFelder.Add(ResourceStrings.LookupString(642663))
            UsrFleischFelder.Add(ResourceStrings.LookupString(642656))
            UsrFleischFelder.Add(ResourceStrings.LookupString(642640))
            UsrFleischFelder.Add(ResourceStrings.LookupString(642624))
            UsrFleischFelder.Add(ResourceStrings.LookupString(642995))

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return UsrFleischFelder
    End Function


    ''' <summary>
    ''' FeldInhalt is ByRef, so the caller receives the cleaned value. The result is True only when
    ''' the text actually changed and a log line was written to TextWrtr.
    ''' </summary>
    Private Function StripForbiddenChars(ByVal Tablename As String, ByRef FeldInhalt As String, ByVal TextWrtr As IO.StreamWriter, ByVal altText As String) As Boolean
        StripForbiddenChars = False
        Try
            Dim Feldinhalt_Orig As String = FeldInhalt
            Dim Match As Match = Regex.Match(FeldInhalt, Keyverboten)
            ' Removal runs only when the Keyverboten pattern matches, and then every element of
            ' Sonderzeichen is removed, not just the matched part. If Sonderzeichen held "#" and
            ' "&", "A#B&C" would become "ABC".
            If Match.Length > 0 Then
                For i As Integer = 0 To Sonderzeichen.Length - 1
                    FeldInhalt = FeldInhalt.Replace(Sonderzeichen(i), "")
                Next

            End If
            ' The comparison with the saved original means a pattern match that left nothing to
            ' remove returns False and writes nothing.
            If Not String.Equals(Feldinhalt_Orig, FeldInhalt) Then
                'Konnte nicht im QS-Editor geändert werden
                TextWrtr.WriteLine(ResourceStrings.LookupString(642980) & Tablename & ResourceStrings.LookupString(642963) & altText & ResourceStrings.LookupString(642955) & Feldinhalt_Orig & ResourceStrings.LookupString(643070) & FeldInhalt & ResourceStrings.LookupString(85233))
                StripForbiddenChars = True
            End If

        Catch ex As Exception
            jvErr(ex, True, "", "", False, Environment.StackTrace)
            ' On failure FeldInhalt keeps any replacements already made, although the result is
            ' False.
            StripForbiddenChars = False
        End Try

    End Function

    ''' <summary>
    ''' Saves a new row carrying FirmaFilterWert and the current user id, reads the id from the
    ''' first table row, then registers the name under that id in both access-level dictionaries.
    ''' </summary>
    Public Function InsertAndRegister(ByVal FirmaFilterWert As String) As Boolean

        Try
            InsertAndRegister = True
            Dim DTemp As DBDaten
            DTemp = New DBDaten(AppGlobals.DataConnection)

            Call DTemp.HoleDaten(ResourceStrings.LookupString(643044), True, False) 'Projekte und SQLBenIDs, o für die die lock Option gilt

            Dim NeueZeile As DataRow = DTemp.Tabelle.NewRow

            NeueZeile(ResourceStrings.LookupString(414128)) = FirmaFilterWert
            NeueZeile(ResourceStrings.LookupString(218578)) = JVDB.gSQLAktUserID
            DTemp.Tabelle.Rows.Add(NeueZeile)
            DTemp.Speichern("", Nothing)
            ' The id is read from Rows(0) after Speichern, as a string converted to Integer. A
            ' non-numeric value throws and makes the result False.
            Dim NeueId As Integer = CType(DTemp.Tabelle.Rows(0).Item(ResourceStrings.LookupString(218583)).ToString, Integer)
            ' A key that already exists makes Add throw, so the result is False even though the
            ' row was already saved. FormAccessLevels is then left without the entry.
            AppGlobals.MenuAccessLevels.Add(FirmaFilterWert, NeueId)
            AppGlobals.FormAccessLevels.Add(FirmaFilterWert, NeueId)

        Catch ex As Exception
            InsertAndRegister = False
            jvErr(ex, True, "", "", False, Environment.StackTrace)
        End Try


    End Function

    ''' <summary>
    ''' Adds id/name pairs to LvData. The ContainsKey guards keep entries already in LvData, and the
    ''' first source to supply an id wins.
    ''' </summary>
    Public Sub FillIdNameMap(ByRef LvData As Dictionary(Of Integer, String), ByVal Filter As String)

        Try

            Dim mSQL As String = ""
            Dim DTemp As DBDaten
            ' Nothing becomes empty, and single quotes are doubled so the filter can sit inside a
            ' quoted SQL literal. For example, O'Neil becomes O''Neil.
            Dim FilterSql As String = If(Filter, "").Replace("'", "''")
            ' User id 1 or a server admin counts as system admin.
            Dim SysAdm As Boolean = (JVDB.gSQLAktUserID = 1 Or JVDB.gAktUserIsSrvAdm)
            If SysAdm Then
                For Each kvp As KeyValuePair(Of String, Integer) In AppGlobals.MenuAccessLevels
                    If Not LvData.ContainsKey(kvp.Value) Then LvData.Add(kvp.Value, kvp.Key)
                Next
                ' Exit Try jumps past End Try, so admins get every MenuAccessLevels entry without
                ' any database query, and Filter is ignored for them.
                Exit Try
            End If

            DTemp = New DBDaten(AppGlobals.DataConnection)

            Call DTemp.HoleDaten(ResourceStrings.LookupString(643023) & JVDB.gSQLAktUserID, True, False) 'Projekte und SQLBenIDs, o für die ich verantwortlich bin

            ' The id-list query is skipped when the user is responsible for nothing, but the two
            ' later queries still run.
            If DTemp.AnzahlZeilen > 0 Then

                ' Builds an id list from the first row's value and a separator before each further
                ' one. Rows holding 4, 7 and 9 give prefix&4, sep&7, sep&9, followed by the filter
                ' clause.
                mSQL = ResourceStrings.LookupString(642834) & DTemp.Tabelle.Rows(0).Item(ResourceStrings.LookupString(516176)).ToString
                For i As Integer = 1 To DTemp.AnzahlZeilen - 1

                    mSQL &= ResourceStrings.LookupString(19217) & DTemp.Tabelle.Rows(i).Item(ResourceStrings.LookupString(516176)).ToString
                Next
                mSQL &= ResourceStrings.LookupString(642200) & FilterSql & ResourceStrings.LookupString(642176)
                Call DTemp.HoleDaten(mSQL, True, False)

                For Each R As DataRow In DTemp.Tabelle.Rows

                    ' The id column is converted via ToString to Integer. A non-numeric value
                    ' throws, which ends the method in the Catch while keeping entries added so
                    ' far.
                    If Not LvData.ContainsKey(CType(R.Item(ResourceStrings.LookupString(218583)).ToString, Integer)) Then LvData.Add(CType(R.Item(ResourceStrings.LookupString(218583)).ToString, Integer), R.Item(ResourceStrings.LookupString(414128)).ToString)
                Next

            End If
            ' This second source, built from the user id and the escaped filter, runs for every
            ' non-admin user.
            mSQL = ResourceStrings.LookupString(642186)
            mSQL &= ResourceStrings.LookupString(515524) & JVDB.gSQLAktUserID & ResourceStrings.LookupString(2337) &  'über Kunden/Prospekte
                    FilterSql & ResourceStrings.LookupString(642051)

            Call DTemp.HoleDaten(mSQL, True, False)

            For Each R As DataRow In DTemp.Tabelle.Rows

                If Not LvData.ContainsKey(CType(R.Item(ResourceStrings.LookupString(218583)).ToString, Integer)) Then LvData.Add(CType(R.Item(ResourceStrings.LookupString(218583)).ToString, Integer), R.Item(ResourceStrings.LookupString(414128)).ToString)
            Next

            'jetzt kommt die Abfrage, ob ID auch über Einzelvergabe in Art vorkommt:
            mSQL = ResourceStrings.LookupString(642062) & JVDB.gSQLAktUserID

            Call DTemp.HoleDaten(mSQL, True, False)

            For Each R As DataRow In DTemp.Tabelle.Rows

                If Not LvData.ContainsKey(CType(R.Item(ResourceStrings.LookupString(218583)).ToString, Integer)) Then LvData.Add(CType(R.Item(ResourceStrings.LookupString(218583)).ToString, Integer), R.Item(ResourceStrings.LookupString(414128)).ToString)
            Next

        Catch ex As Exception
            jvErr(ex, True, "", "", False, Environment.StackTrace)
        End Try


    End Sub

    ''' <summary>
    ''' Returns an empty string unless the chosen file gets through every check: a file differing
    ''' from the current connection, a passed login check, a suitable version, and, when required,
    ''' successful decryption.
    ''' </summary>
    Public Function PickDatabaseFile(Optional ByVal frm As Form = Nothing) As String

        Dim SQLPath As String = ""
        Dim SQL_OFN As New OpenFileDialog
        With SQL_OFN

            .InitialDirectory = DatabaseUpdater.DataFolderPath 'startpfad

            .Filter = ResourceStrings.LookupString(312983)
            .Multiselect = False 'default
            .CheckPathExists = True
            .ValidateNames = True
            .FileName = Nothing

        End With


        Try

            If SQL_OFN.ShowDialog = DialogResult.OK Then
                ' String.Equals is ordinal and case-sensitive, so only an exactly equal path
                ' counts as the open database.
                If String.Equals(SQL_OFN.FileName, AppGlobals.FDB.Verbindung.DataSource) Then
                    MsgBox(ResourceStrings.LookupString(642152), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Else
                    If AppGlobals.CheckLoginRequired(SQL_OFN.FileName, frm) Then
                        Dim SQLVerfügbarePB As DocumentTools.PageRecord = ReadVersionInfo(SQL_OFN.FileName)
                        ' The version record's Id is compared with the application's major
                        ' version. With major 27, a file at 28 gets a warning but is still
                        ' accepted, 27 is accepted, 26 is rejected, and 0 is rejected as lacking
                        ' version information.
                        Dim verBHBNrS As Single = SQLVerfügbarePB.Id
                        If verBHBNrS > My.Application.Info.Version.Major Then
                            MsgBox(ResourceStrings.LookupString(642445), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(407936))
                        End If
                        If verBHBNrS = 0 Then
                            MsgBox(ResourceStrings.LookupString(642426), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(81984))
                            Return SQLPath
                        ElseIf verBHBNrS < My.Application.Info.Version.Major Then
                            MsgBox(ResourceStrings.LookupString(635616), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(81984))
                            Return SQLPath
                        End If
                        If DatabaseUpdater.IsUnencrypted Then
                            'wenn Datei verschlüsselt ist, dann entschlüsseln
                            If Not clsVerschl.Entschlusseln(SQL_OFN.FileName, False) Then Throw New Exception(ResourceStrings.LookupString(635812) & SQL_OFN.FileName & ResourceStrings.LookupString(635792))
                        End If
                        ' The path is assigned only after every check has passed, so every earlier
                        ' Return or exception yields the empty string.
                        SQLPath = SQL_OFN.FileName
                    End If

                End If

            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return SQLPath
    End Function

    ''' <summary>
    ''' Logs the user in if needed, fills the selection form with permitted names from
    ''' FormAccessLevels and returns the chosen one. Cancelled login, empty access levels or an
    ''' empty list all return an empty string.
    ''' </summary>
    Public Function ShowDatabaseSelector(Optional ByVal UsedSQLBenID As String = "") As String
        Dim SQLPath As String = ""
        Try
            If JVDB.gSQLAktUserID < 1 Then
                Dim f As New frmSQLLogin
                If f.ShowDialog <> DialogResult.OK Then Exit Try
            End If
            If AppGlobals.FormAccessLevels.Count = 0 Then
                MsgBox(ResourceStrings.LookupString(635776), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Try
            End If
            Dim DTemp As New DBDaten(AppGlobals.DataConnection)
            Dim DTemp2 As New DBDaten(AppGlobals.DataConnection) 'oAdmin
            Dim ZF() As DataRow
            If UsedSQLBenID.Length > 0 Then
                ' The same quote doubling as in FillIdNameMap protects the literal in both
                ' queries.
                Dim BenIDSql As String = UsedSQLBenID.Replace("'", "''")
                'herausfinden, ob User auf Kunden may hat:
                'BenID_Pfad einschränken:
                DTemp.HoleDaten(ResourceStrings.LookupString(420417) & JVDB.gSQLAktUserID & ResourceStrings.LookupString(635852) & BenIDSql & ResourceStrings.LookupString(635708), True, False)
                DTemp2.HoleDaten(ResourceStrings.LookupString(635692) & BenIDSql & ResourceStrings.LookupString(219880) & JVDB.gSQLAktUserID & ResourceStrings.LookupString(54824), True, False)
            End If
            Dim SQLWahl As New frmSQLAuswahl
            For Each kvp As KeyValuePair(Of String, Integer) In AppGlobals.FormAccessLevels

                If UsedSQLBenID.Length > 0 Then

                    Dim DTemp3 As New DBDaten(AppGlobals.DataConnection)
                    ' DTemp3 is loaded for each entry. Rows.Contains searches by primary key, and
                    ' a table without one throws, which ends the method through the Catch with an
                    ' empty result.
                    DTemp3.HoleDaten(ResourceStrings.LookupString(635762) & JVDB.gSQLAktUserID, True, False) 'defprml_projekte_benid und defprml_projekte_angeleg
                    Dim ErlaubtAnzeigen As Boolean = False
                    ' Admins see every entry. Otherwise the id must appear in DTemp3, then in
                    ' DTemp, then in DTemp2, and each later check runs only if the earlier ones
                    ' failed.
                    If JVDB.gSQLAktUserID = 1 Or JVDB.gAktUserIsSrvAdm Then ErlaubtAnzeigen = True
                    If DTemp3.Tabelle.Rows.Contains(kvp.Value) Then ErlaubtAnzeigen = True

                    If ErlaubtAnzeigen = False Then

                        ZF = DTemp.Tabelle.Select(ResourceStrings.LookupString(635740) & kvp.Value)
                        If ZF.Length > 0 Then ErlaubtAnzeigen = True
                    End If

                    If ErlaubtAnzeigen = False Then

                        ZF = DTemp2.Tabelle.Select(ResourceStrings.LookupString(635740) & kvp.Value)
                        If ZF.Length > 0 Then ErlaubtAnzeigen = True
                    End If

                    If ErlaubtAnzeigen Then

                        SQLWahl.cboDBAuswahl.Items.Add(kvp.Key)

                    End If
                Else
                    ' Without a UsedSQLBenID no permission check is made, and only the restored
                    ' database path is left out.
                    If AppGlobals.RestoredDatabasePath <> kvp.Key Then SQLWahl.cboDBAuswahl.Items.Add(kvp.Key)
                End If
            Next
            ' An empty list shows a message instead of opening the form.
            If SQLWahl.cboDBAuswahl.Items.Count = 0 Then
                MsgBox(ResourceStrings.LookupString(635717), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Else
                If SQLWahl.ShowDialog = DialogResult.OK Then
                    SQLPath = SQLWahl.SQLGewaehlt
                End If
            End If


        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return SQLPath


    End Function

    ''' <summary>
    ''' Returns 1 when the lock was granted or forced, 2 when the user declined to take it, and 0
    ''' otherwise. A call with iLongWorkFuncID below 2 returns 1 without touching the database.
    ''' </summary>
    Public Function TryAcquireLock(ByVal ProjektId As Integer, ByVal iLongWorkFuncID As Integer, Optional ByVal SilentlyForces As Boolean = False) As Integer
        TryAcquireLock = 0
        If iLongWorkFuncID < 2 Then
            TryAcquireLock = 1
        ElseIf String.Equals(AppGlobals.FDB.DBType.ToUpper, ResourceStrings.LookupString(33196)) Then

            Dim PDaten As New DBDaten(AppGlobals.FDB)
            PDaten.HoleDaten(ResourceStrings.LookupString(635011) & ProjektId, True, False)
            ' Anything other than exactly one project row leaves the result at 0 and changes
            ' nothing.
            If PDaten.AnzahlZeilen = 1 Then
                If Not (PDaten.Tabelle.Rows(0).Item(ResourceStrings.LookupString(84338)) Is DBNull.Value) Then
                    Dim iSQLAktUserID As Integer = CType(PDaten.Tabelle.Rows(0).Item(ResourceStrings.LookupString(84338)), Integer)
                    ' Only a positive holder id other than the current user counts as a foreign
                    ' lock. A value of 0 or -1 (written by ReleaseLock) counts as free.
                    If iSQLAktUserID > 0 And Not iSQLAktUserID = JVDB.gSQLAktUserID Then
                        Dim ADaten As New DBDaten(AppGlobals.DataConnection)
                        ADaten.HoleDaten(ResourceStrings.LookupString(84325) & iSQLAktUserID, True, False)
                        Dim KurzName As String
                        ' The holder's name shown in the question comes from one column, or from
                        ' the other when the first is null.
                        If ADaten.Tabelle.Rows(0).Item(ResourceStrings.LookupString(84290)) Is DBNull.Value Then
                            KurzName = ADaten.Tabelle.Rows(0).Item(ResourceStrings.LookupString(85685)).ToString
                        Else
                            KurzName = ADaten.Tabelle.Rows(0).Item(ResourceStrings.LookupString(84290)).ToString
                        End If
                        Dim Meld As String = ResourceStrings.LookupString(635101) & KurzName & ResourceStrings.LookupString(85646)
                        Meld &= ResourceStrings.LookupString(216607)
                        ' With SilentlyForces the foreign lock is taken over without asking.
                        If SilentlyForces = False Then
                            Dim Take As MsgBoxResult = MsgBox(Meld, MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299))
                            If Take = MsgBoxResult.No Then
                                TryAcquireLock = 2
                            Else
                                TryAcquireLock = 1
                            End If
                        Else
                            TryAcquireLock = 1
                        End If
                        ' The lock column is overwritten only when taking over was accepted.
                        ' Answering No leaves the other user's lock in place.
                        If TryAcquireLock = 1 Then
                            PDaten.Tabelle.Rows(0).Item(ResourceStrings.LookupString(84338)) = JVDB.gSQLAktUserID
                            PDaten.Speichern("", Nothing)
                        End If

                    Else
                        ' In this branch and the null branch below, the row is written but the
                        ' result stays 0, so callers cannot tell it apart from the case where no
                        ' lock was taken.
                        PDaten.Tabelle.Rows(0).Item(ResourceStrings.LookupString(84338)) = JVDB.gSQLAktUserID 'immer überschreiben, damit der aktuelle Zeitstempel vorhanden ist
                        PDaten.Speichern("", Nothing)
                    End If
                Else
                    PDaten.Tabelle.Rows(0).Item(ResourceStrings.LookupString(84338)) = JVDB.gSQLAktUserID
                    PDaten.Speichern("", Nothing)
                End If
            End If

        End If

    End Function

    ''' <summary>
    ''' Clears the lock by writing -1, but only when the current user holds it. With holder 5 and
    ''' current user 5 the column becomes -1, while with holder 7 it stays unchanged.
    ''' </summary>
    Public Sub ReleaseLock(ByVal ProjektId As Integer)
        ' Ids below 1 and database types other than the one compared against return at once.
        If ProjektId < 1 Then Exit Sub
        If String.Equals(AppGlobals.FDB.DBType.ToUpper, ResourceStrings.LookupString(33196)) Then


            Dim PDaten As New DBDaten(AppGlobals.FDB)
            PDaten.HoleDaten(ResourceStrings.LookupString(635011) & ProjektId, True, False)

            If PDaten.AnzahlZeilen = 1 Then
                If Not (PDaten.Tabelle.Rows(0).Item(ResourceStrings.LookupString(84338)) Is DBNull.Value) Then
                    Dim iSQLAktUserID As Integer = CType(PDaten.Tabelle.Rows(0).Item(ResourceStrings.LookupString(84338)), Integer)
                    If iSQLAktUserID = JVDB.gSQLAktUserID Then
                        PDaten.Tabelle.Rows(0).Item(ResourceStrings.LookupString(84338)) = -1
                        PDaten.Speichern("", Nothing)
                    End If
                End If
            End If

        End If


    End Sub

    ''' <summary>
    ''' Runs two delete-style commands for P_ID only when the preceding lookup finds rows. The
    ''' result is False when no rows are found or an exception occurs, and the results of the
    ''' commands are not checked.
    ''' </summary>
    Public Function RemoveRelatedRecords(ByVal P_ID As Integer) As Boolean

        Try
            RemoveRelatedRecords = True
            Dim MainDBTeil As New DBDaten(AppGlobals.FDB)
            Dim ReturnOK As Boolean = MainDBTeil.HoleDaten(ResourceStrings.LookupString(634911) & P_ID, True, False)
            Dim AnzZeilen As Integer = MainDBTeil.AnzahlZeilen

            If AnzZeilen > 0 Then
                MainDBTeil.pfcSqlCmd(ResourceStrings.LookupString(634989) & P_ID, False)
                MainDBTeil.pfcSqlCmd(ResourceStrings.LookupString(635316) & P_ID, False)
            Else
                RemoveRelatedRecords = False
            End If

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            RemoveRelatedRecords = False
        End Try

    End Function


    ''' <summary>
    ''' For each row returned by the lookup query, adds a numbered report line and runs a command
    ''' built from three of that row's values. It then saves, shows the report unless Silent, and
    ''' hands it to jvErr.
    ''' </summary>
    Public Function RunMaintenanceScript(Optional ByVal Silent As Boolean = False) As Boolean

        RunMaintenanceScript = True
        Dim ShowStr As String = ResourceStrings.LookupString(635268)
        Dim ProjektDB As New DBDaten(AppGlobals.FDB)
        Dim ProjektIDSelect As String = ""
        Dim RecCount As Integer = 0

        Try
            'durchlaufen alle tabelle_benid mit ungültiger projektid
            ProjektIDSelect = ResourceStrings.LookupString(635362)

            ProjektDB.HoleDaten(ProjektIDSelect, True, False)
            If ProjektDB.Tabelle.Rows.Count > 0 Then

                For Each Zeile As DataRow In ProjektDB.Tabelle.Rows
                    ' RecCount numbers the report lines starting at 1.
                    RecCount += 1
                    ShowStr &= RecCount & ResourceStrings.LookupString(10217) & Zeile.Item(ResourceStrings.LookupString(635954)).ToString & ResourceStrings.LookupString(23251) & Zeile.Item(ResourceStrings.LookupString(635965)).ToString & ResourceStrings.LookupString(29612)

                    ' The row values are concatenated directly into the command text.
                    ProjektDB.pfcSqlCmd(ResourceStrings.LookupString(635960) & Zeile.Item(ResourceStrings.LookupString(635965)).ToString & ResourceStrings.LookupString(635907) & Zeile.Item(ResourceStrings.LookupString(166312)).ToString & ResourceStrings.LookupString(636031) & Zeile.Item(ResourceStrings.LookupString(227947)).ToString & ResourceStrings.LookupString(22790), False)

                Next

            Else
                ShowStr &= ResourceStrings.LookupString(636015)
            End If

            ProjektDB.Speichern("", Nothing)
            If Not Silent Then MsgBox(ShowStr)
            ' Error 1 raises a runtime error that the inner Catch passes to jvErr together with
            ' ShowStr, so the report is logged even when Silent is True, and it never reaches the
            ' outer Catch or changes the result.
            Try
                Error 1
            Catch ex As Exception
                jvErr(ex, True, ShowStr, "", True, ResourceStrings.LookupString(29313))
            End Try

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            RunMaintenanceScript = False
        End Try

    End Function

    ''' <summary>
    ''' Only constructs a DBDaten on the given connection. An exception from that constructor is
    ''' reported through jvErr and not rethrown.
    ''' </summary>
    Private Sub TestConnection(ByVal Clientverbindung As DatenbankVerbindung)

        Dim ProjektDB As DBDaten
        Dim Meld As String
        Dim ProjectDeleted As Boolean

        Try
            ProjektDB = New DBDaten(Clientverbindung)
            Meld = ""
            ProjectDeleted = False
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub


End Module
