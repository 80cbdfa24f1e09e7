' Works out whether the requirements tied to an ID and a number are met, and makes sure a document
' folder exists. EnsureDocumentFolder builds a folder path from the last segment of its input,
' creates the folder if it is missing and writes the new path back to the database.
' GetValidityState and GetRecordStatus turn date columns of given rows into a ReportSection value
' and set text outputs by reference. The four Build…StatusTable functions follow one pattern: they
' load master rows, add flag columns that start as False, match each row against a second query,
' set the flags from date rules against a check date, and report success through a ByRef flag.
' AreAllStatusTablesValid runs all four for today and combines their flags.
#Region "Imports"

Imports System.IO
Imports lorreVel
Imports lorreVel.clsJvErr

#End Region

Partial Module DatabaseMaintenance

#Region "Functions"

    ''' <summary>
    ''' Returns the folder path, or an empty string when an exception was caught, because ret is
    ''' assigned only after every step has succeeded. The database is written only when the folder
    ''' did not exist before this call.
    ''' </summary>
    Public Function EnsureDocumentFolder(e As String) As String

        Dim ret As String = ""

        Try

            Dim templ As String = ""
            Dim ip1 As Integer = e.LastIndexOf(ResourceStrings.LookupString(22235))
            Dim ip2 As Integer = e.LastIndexOf(ResourceStrings.LookupString(22237))
            ' When the input ends with this suffix, Replace removes every occurrence of the suffix
            ' in the string, not only the trailing one.
            If Not e.EndsWith(ResourceStrings.LookupString(270590)) Then
            Else
                e = e.Replace(ResourceStrings.LookupString(270590), "")
            End If


            ' Only the text after the last separator is kept, so "a<sep>b<sep>c" gives "c". An
            ' input without the separator gives a one-element array, and the whole string is kept.
            Dim v() As String = Split(e, ResourceStrings.LookupString(22235))
            templ = v(v.Length - 1)
            ' The count from CountMatchingDirectories decides below whether a numbered suffix is
            ' added. A count of zero leaves the name as it is.
            Dim StdID As Integer = CountMatchingDirectories(templ)
            templ = DatabaseUpdater.AppDirectory & ResourceStrings.LookupString(112192) & templ
            If StdID > 0 Then
                ' With StdID = 2 the path becomes the base path, then the first resource string,
                ' then "2", then the second resource string. Different counts therefore give
                ' distinct folder names.
                templ = templ & ResourceStrings.LookupString(60405) & StdID.ToString & ResourceStrings.LookupString(54824)
            End If

            ' If the folder already exists, the function returns its path without creating
            ' anything or touching the database.
            If Not Directory.Exists(templ) Then
                Directory.CreateDirectory(templ)

                ' The database update is skipped when AppGlobals.FDB reports no connection. The
                ' folder stays created either way.
                If AppGlobals.FDB.IstVerbunden Then

                    Dim db As New DBDaten(AppGlobals.FDB)


                    db.HoleDaten(ResourceStrings.LookupString(112238), True, False)

                    ' Only the first loaded row receives the new path. If the query returns no
                    ' rows, Rows(0) throws and the Catch runs, so the function returns an empty
                    ' string even though the folder was already created.
                    db.Tabelle.Rows(0).Item(ResourceStrings.LookupString(313826)) = templ


                    db.Speichern("", Nothing)

                End If


            End If

            ret = templ

        Catch ex As Exception
            ' Errors are passed to jvErr and ret keeps its initial empty value.
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Scans all rows in e and then decides. zh1 ends as the latest date found in column 74274. zh2
    ''' and dt track the row chosen through column 161924. bisDate2 is the 74297 date of the first
    ''' row where 161924 is not null. rückg is written only when the result is False; for any other
    ''' result the caller's value is left unchanged.
    ''' </summary>
    Public Function GetValidityState(e() As DataRow, anz As Integer, ByRef rückg As String, Optional vonBis2 As String = "01.01.1900") As ReportSection

        Try
            Dim bisDate2 As Date = Date.MaxValue
            Dim allAnzahlBed As Boolean

            ' Only when vonBis2 equals this resource string is the current time used as the
            ' reference. Any other value, including the default, is converted to a Date, and a
            ' value that cannot be converted throws and leads to None.
            If vonBis2 = ResourceStrings.LookupString(43940) Then
                allAnzahlBed = True
            Else
                allAnzahlBed = False
            End If

            Dim jetzt As Date
            Dim zh1, zh2 As Date

            If allAnzahlBed Then

                jetzt = Now
            Else
                jetzt = vonBis2
            End If


            zh1 = Date.MinValue
            zh2 = Date.MinValue


            Dim dt As DataRow = Nothing
            For i = 0 To e.Length - 1

                ' Null cells in column 74274 are skipped, so zh1 stays Date.MinValue if every row
                ' is null there.
                If Not e(i).Item(ResourceStrings.LookupString(74274)) Is DBNull.Value Then

                    If CDate(e(i).Item(ResourceStrings.LookupString(74274))) > zh1 Then zh1 = e(i).Item(ResourceStrings.LookupString(74274))

                End If


                If Not e(i).Item(ResourceStrings.LookupString(161924)) Is DBNull.Value Then

                    ' bisDate2 is set only once, from the first row whose 161924 cell is not null.
                    ' Later rows never change it.
                    If bisDate2 = Date.MaxValue Then bisDate2 = e(i).Item(ResourceStrings.LookupString(74297))


                    ' The test reads column 161924, but zh2 stores the 74297 date of the chosen
                    ' row. Each new candidate's 161924 date is therefore compared against the
                    ' previous row's 74297 date, and dt ends as the last row that passed.
                    If CDate(e(i).Item(ResourceStrings.LookupString(161924))) > zh2 Then


                        zh2 = e(i).Item(ResourceStrings.LookupString(74297))

                        dt = e(i)


                    End If
                End If


            Next


            ' False is the default result and is kept whenever none of the branches below assigns
            ' another value.
            GetValidityState = ReportSection.[False]


            Dim gueltig As Boolean = True

            If dt IsNot Nothing Then
                ' A chosen row whose 75740 flag is False forces False. A DBNull in that cell makes
                ' CBool throw, and the Catch returns None.
                If Not CBool(dt.Item(ResourceStrings.LookupString(75740))) Then gueltig = False
            End If

            If Not gueltig Then
                GetValidityState = ReportSection.[False]
            Else


                ' If no row had a non-null 161924 cell, zh2 stays Date.MinValue and the result
                ' stays False.
                If zh2 > Date.MinValue Then

                    ' Example: one row with 74274 null, 161924 set, 74297 = 2020-01-01, flag 75740
                    ' True, reference date 2024-06-01 and anz = 3. Then zh1 is MinValue, anz > 0
                    ' gives Mitarbeiter, and bisDate2 is not later than the reference, so
                    ' Mitarbeiter is returned.
                    If zh1 = Date.MinValue Then
                        If anz > 0 Then
                            GetValidityState = ReportSection.Mitarbeiter
                        Else
                            GetValidityState = ReportSection.[True]
                        End If

                    ElseIf zh1 > jetzt Then

                        GetValidityState = ReportSection.[True]
                    End If

                    ' Checked last, so a bisDate2 later than the reference date overrides True or
                    ' Mitarbeiter with False.
                    If bisDate2 > jetzt Then GetValidityState = ReportSection.[False]

                End If

            End If
            If GetValidityState = ReportSection.[False] Then

                ' rückg gets the latest 74274 date as a short date, or a fixed resource text when
                ' no row had that date.
                If Not zh1 = Date.MinValue Then

                    rückg = zh1.ToShortDateString

                Else
                    rückg = ResourceStrings.LookupString(630996)

                End If

            End If

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            ' Any exception, including failed conversions of cell values, yields None.
            GetValidityState = ReportSection.None
        End Try

        Return GetValidityState
    End Function
    ''' <summary>
    ''' Runs the four status builders for today and returns True only when all four report success.
    ''' The tables they return are not used here.
    ''' </summary>
    Public Function AreAllStatusTablesValid(aid As Integer, chassisNr As Integer, ByRef nurMinQualb As Boolean) As Boolean


        Dim ret As Boolean = False
        Dim check1 As Boolean = False
        Dim dt1 As New DataTable
        Dim checkQualb As Boolean = False
        Dim dtQualb As New DataTable
        Dim checkAdd As Boolean = False
        Dim dtAdd As New DataTable
        Dim checkAdd2 As Boolean = False
        Dim dtAdd2 As New DataTable

        Try
            ' Each builder catches its own exceptions and clears its success flag. A failing query
            ' therefore makes this function return False rather than reaching the Catch below.
            dt1 = BuildTrainingStatusTable(aid, chassisNr, Today, check1)
            dtQualb = BuildInspectionStatusTable(aid, chassisNr, Today, checkQualb)
            dtAdd = BuildExaminationStatusTable(aid, chassisNr, Today, checkAdd)
            dtAdd2 = BuildProtectiveEquipmentStatusTable(aid, chassisNr, Today, checkAdd2)

            If check1 And checkQualb And checkAdd And checkAdd2 Then ret = True


        Catch ex As Exception

            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try

        Return ret

    End Function
    ''' <summary>
    ''' Returns the master table for chassisNr with two added Boolean columns. If an exception
    ''' occurs before the final assignment, it returns an empty new DataTable and success is False.
    ''' If the master query finds no rows, success stays True.
    ''' </summary>
    Public Function BuildTrainingStatusTable(aid As Integer, chassisNr As Integer, datCheck As Date, ByRef success As Boolean) As DataTable

        Dim ret As New DataTable
        ' success starts as True and is cleared only by an exception or by the filter at the end
        ' of the matching pass.
        success = True
        Try
            Dim db As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim db2 As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim vorhandene() As DataRow
            Dim hole As Boolean = True
            Dim sql As String


            sql = ResourceStrings.LookupString(631001) & chassisNr

            db.HoleDaten(sql, True, False)
            ' Both flag columns are added after loading and set to False on every row, so each row
            ' has a definite value before matching starts.
            db.Tabelle.Columns.Add(ResourceStrings.LookupString(12559), GetType(Boolean))
            db.Tabelle.Columns.Add(ResourceStrings.LookupString(12661), GetType(Boolean))
            For Each dr As DataRow In db.Tabelle.Rows
                dr.Item(ResourceStrings.LookupString(12559)) = False
                dr.Item(ResourceStrings.LookupString(12661)) = False
            Next
            ' The second query, filtered by aid, runs only when the master query returned rows.
            If db.AnzahlZeilen > 0 Then
                sql = ResourceStrings.LookupString(631169) & aid & ResourceStrings.LookupString(22790)
                db2.HoleDaten(sql, True, False)

                For Each dr As DataRow In db.Tabelle.Rows

                    ' Each master row is matched through its 54450 value. Only the first matching
                    ' row of the second query is evaluated below.
                    vorhandene = db2.Tabelle.Select(ResourceStrings.LookupString(632457) & dr.Item(ResourceStrings.LookupString(54450)).ToString)

                    If vorhandene.Count > 0 Then
                        ' The first flag records only that a match exists. The second flag depends
                        ' on the date rules below.
                        dr.Item(ResourceStrings.LookupString(12559)) = True


                        ' Column 2 must hold a date not later than datCheck. Only the .Date parts
                        ' are compared, so the time of day is ignored.
                        If Not vorhandene(0)(2).ToString = "" Then

                            If Not (CDate(vorhandene(0)(2))).Date > datCheck.Date Then

                                ' When column 3 equals this resource string, the second flag is
                                ' set without checking column 4. Otherwise column 4 must hold a
                                ' date not earlier than datCheck.
                                If vorhandene(0)(3).ToString = ResourceStrings.LookupString(29313) Then
                                    dr.Item(ResourceStrings.LookupString(12661)) = True
                                Else
                                    If Not vorhandene(0)(4).ToString = "" Then

                                        ' Example: with datCheck 2024-05-10, a column 4 value of
                                        ' 2024-05-10 sets the flag, while 2024-05-09 leaves it
                                        ' False. An empty column 4 also leaves it False.
                                        If Not (CDate(vorhandene(0)(4))).Date < datCheck.Date Then dr.Item(ResourceStrings.LookupString(12661)) = True

                                    End If
                                End If

                            End If

                        End If

                    End If

                Next

                ' The same filter is used by all four builders. Any master row it selects clears
                ' success.
                vorhandene = db.Tabelle.Select(ResourceStrings.LookupString(632573))

                If vorhandene.Count > 0 Then success = False
            End If

            ' The table is returned even when success is False, so callers can show which rows
            ' failed.
            ret = db.Tabelle


        Catch ex As Exception

            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            success = False
        End Try

        Return ret
    End Function
    ''' <summary>
    ''' Mirrors BuildTrainingStatusTable step for step. Only the two queries, the filter prefix and
    ''' the key column 54418 differ, so any change to the date rules has to be made in both
    ''' functions.
    ''' </summary>
    Public Function BuildInspectionStatusTable(aid As Integer, chassisNr As Integer, datCheck As Date, ByRef success As Boolean) As DataTable

        Dim ret As New DataTable
        success = True
        Try
            Dim db As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim db2 As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim vorhandene() As DataRow
            Dim hole As Boolean = True
            Dim sql As String


            sql = ResourceStrings.LookupString(632557) & chassisNr

            db.HoleDaten(sql, True, False)
            db.Tabelle.Columns.Add(ResourceStrings.LookupString(12559), GetType(Boolean))
            db.Tabelle.Columns.Add(ResourceStrings.LookupString(12661), GetType(Boolean))
            For Each dr As DataRow In db.Tabelle.Rows
                dr.Item(ResourceStrings.LookupString(12559)) = False
                dr.Item(ResourceStrings.LookupString(12661)) = False
            Next
            If db.AnzahlZeilen > 0 Then
                sql = ResourceStrings.LookupString(632822) & aid & ResourceStrings.LookupString(22790)
                db2.HoleDaten(sql, True, False)

                For Each dr As DataRow In db.Tabelle.Rows

                    ' Matches each master row through its 54418 value against the rows loaded for
                    ' aid.
                    vorhandene = db2.Tabelle.Select(ResourceStrings.LookupString(631866) & dr.Item(ResourceStrings.LookupString(54418)).ToString)

                    If vorhandene.Count > 0 Then
                        dr.Item(ResourceStrings.LookupString(12559)) = True


                        If Not vorhandene(0)(2).ToString = "" Then

                            If Not (CDate(vorhandene(0)(2))).Date > datCheck.Date Then

                                If vorhandene(0)(3).ToString = ResourceStrings.LookupString(29313) Then
                                    dr.Item(ResourceStrings.LookupString(12661)) = True
                                Else
                                    If Not vorhandene(0)(4).ToString = "" Then

                                        If Not (CDate(vorhandene(0)(4))).Date < datCheck.Date Then dr.Item(ResourceStrings.LookupString(12661)) = True

                                    End If
                                End If

                            End If

                        End If

                    End If

                Next

                vorhandene = db.Tabelle.Select(ResourceStrings.LookupString(632573))

                If vorhandene.Count > 0 Then success = False
            End If

            ret = db.Tabelle


        Catch ex As Exception

            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            success = False
        End Try

        Return ret
    End Function
    ''' <summary>
    ''' Follows the same outline as BuildTrainingStatusTable, with different date rules. It also
    ''' adds a third column that receives a value from the matching row.
    ''' </summary>
    Public Function BuildExaminationStatusTable(aid As Integer, chassisNr As Integer, datCheck As Date, ByRef success As Boolean) As DataTable

        Dim ret As New DataTable
        success = True
        Try
            Dim db As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim db2 As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim vorhandene() As DataRow
            Dim hole As Boolean = True
            Dim sql As String


            sql = ResourceStrings.LookupString(631849) & chassisNr & ResourceStrings.LookupString(22790)

            db.HoleDaten(sql, True, False)
            db.Tabelle.Columns.Add(ResourceStrings.LookupString(12559), GetType(Boolean))
            db.Tabelle.Columns.Add(ResourceStrings.LookupString(12661), GetType(Boolean))
            ' This column is added without a type, so its type is String. It is not reset in the
            ' loop and stays DBNull for rows without a match.
            db.Tabelle.Columns.Add(ResourceStrings.LookupString(14056))
            For Each dr As DataRow In db.Tabelle.Rows
                dr.Item(ResourceStrings.LookupString(12559)) = False
                dr.Item(ResourceStrings.LookupString(12661)) = False
            Next
            If db.AnzahlZeilen > 0 Then
                sql = ResourceStrings.LookupString(632075) & aid & ResourceStrings.LookupString(633632)
                db2.HoleDaten(sql, True, False)

                For Each dr As DataRow In db.Tabelle.Rows

                    vorhandene = db2.Tabelle.Select(ResourceStrings.LookupString(633709) & dr.Item(ResourceStrings.LookupString(633684)).ToString)

                    If vorhandene.Count > 0 Then
                        dr.Item(ResourceStrings.LookupString(12559)) = True


                        ' For a matched row, the 633693 value of the first match is copied into
                        ' the added column.
                        dr.Item(ResourceStrings.LookupString(14056)) = vorhandene(0).Item(ResourceStrings.LookupString(633693))


                        ' Column 5 must hold a date on or before datCheck, compared by date only,
                        ' before the second flag can be set.
                        If Not vorhandene(0)(5).ToString = "" Then
                            If (CDate(vorhandene(0)(5))).Date <= datCheck.Date Then


                                ' The 75740 cell is converted to Boolean implicitly. A False value
                                ' leaves the flag unset, and a DBNull throws, which sends the
                                ' function to its Catch with an empty table and success False.
                                If vorhandene(0)(ResourceStrings.LookupString(75740)) Then

                                    ' An empty column 6 sets the flag with no further date check.
                                    ' A filled column 6 must not be earlier than datCheck.
                                    If vorhandene(0)(6).ToString = "" Then

                                        dr.Item(ResourceStrings.LookupString(12661)) = True
                                    Else

                                        If Not vorhandene(0)(6).ToString = "" Then

                                            If Not (CDate(vorhandene(0)(6))).Date < datCheck.Date Then dr.Item(ResourceStrings.LookupString(12661)) = True

                                        End If

                                    End If
                                End If
                            End If
                        End If


                    End If

                Next

                vorhandene = db.Tabelle.Select(ResourceStrings.LookupString(632573))

                If vorhandene.Count > 0 Then success = False
            End If

            ret = db.Tabelle


        Catch ex As Exception

            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            success = False
        End Try

        Return ret
    End Function
    ''' <summary>
    ''' Follows BuildExaminationStatusTable step for step, using its own queries and filter prefix
    ''' and the same key column 633684. Changes to the shared rules therefore need to be repeated in
    ''' both functions.
    ''' </summary>
    Public Function BuildProtectiveEquipmentStatusTable(aid As Integer, chassisNr As Integer, datCheck As Date, ByRef success As Boolean) As DataTable

        Dim ret As New DataTable
        success = True
        Try
            Dim db As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim db2 As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim vorhandene() As DataRow
            Dim hole As Boolean = True
            Dim sql As String


            sql = ResourceStrings.LookupString(633666) & chassisNr & ResourceStrings.LookupString(22790)

            db.HoleDaten(sql, True, False)
            db.Tabelle.Columns.Add(ResourceStrings.LookupString(12559), GetType(Boolean))
            db.Tabelle.Columns.Add(ResourceStrings.LookupString(12661), GetType(Boolean))
            db.Tabelle.Columns.Add(ResourceStrings.LookupString(14056))
            For Each dr As DataRow In db.Tabelle.Rows
                dr.Item(ResourceStrings.LookupString(12559)) = False
                dr.Item(ResourceStrings.LookupString(12661)) = False
            Next
            If db.AnzahlZeilen > 0 Then
                sql = ResourceStrings.LookupString(633251) & aid & ResourceStrings.LookupString(634446)
                db2.HoleDaten(sql, True, False)

                For Each dr As DataRow In db.Tabelle.Rows

                    ' Matches each master row through its 633684 value against the rows loaded for
                    ' aid.
                    vorhandene = db2.Tabelle.Select(ResourceStrings.LookupString(634762) & dr.Item(ResourceStrings.LookupString(633684)).ToString)

                    If vorhandene.Count > 0 Then
                        dr.Item(ResourceStrings.LookupString(12559)) = True


                        dr.Item(ResourceStrings.LookupString(14056)) = vorhandene(0).Item(ResourceStrings.LookupString(633693))


                        If Not vorhandene(0)(5).ToString = "" Then
                            If (CDate(vorhandene(0)(5))).Date <= datCheck.Date Then


                                ' As in the examination table, a False or DBNull 75740 cell
                                ' prevents the second flag. A DBNull throws and ends in the Catch.
                                If vorhandene(0)(ResourceStrings.LookupString(75740)) Then

                                    If vorhandene(0)(6).ToString = "" Then

                                        dr.Item(ResourceStrings.LookupString(12661)) = True
                                    Else

                                        If Not vorhandene(0)(6).ToString = "" Then

                                            If Not (CDate(vorhandene(0)(6))).Date < datCheck.Date Then dr.Item(ResourceStrings.LookupString(12661)) = True

                                        End If

                                    End If
                                End If
                            End If
                        End If


                    End If

                Next

                vorhandene = db.Tabelle.Select(ResourceStrings.LookupString(632573))

                If vorhandene.Count > 0 Then success = False
            End If

            ret = db.Tabelle


        Catch ex As Exception

            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            success = False
        End Try

        Return ret
    End Function
    ''' <summary>
    ''' Decides the status of one record from a row in dt and a row in dt2. It also sets angabe,
    ''' fileName_aufkleber and Vermerk by reference. The loop body runs once, and Exit Do serves as
    ''' an early return.
    ''' </summary>
    Public Function GetRecordStatus(aid As String, aufkleber_neu As String, ByRef angabe As String, ByRef fileName_aufkleber As String, selTab As AppGlobals.SelectedTabNames, dt As DataTable, dt2 As DataTable, Optional datum As Date = Nothing, Optional ByRef Vermerk As String = "") As ReportSection

        Try
            Dim variable As Integer = 0
            ' The status starts as the enum member with value 0. It is returned unchanged when no
            ' row matches, or when the date branches below assign nothing.
            Dim status As ReportSection = CType(variable, ReportSection)
            angabe = ""
            fileName_aufkleber = ""
            Do While True
                Dim adria As String = ""
                Dim dr() As DataRow
                Dim dr2() As DataRow
                Dim row As DataRow
                Dim dat As Date
                Dim tolerance As Date
                Dim StatusAz As String = ""
                Dim StatusPZ As String = ""
                Dim statusV As String = ""
                Dim azDat As String = ""
                Dim StatusDel As String = ""
                Dim datumCheck As Date
                ' An omitted datum is Nothing, which is Date.MinValue, so the current time is
                ' used. Comparisons below then include the time of day.
                If datum = Date.MinValue Then
                    datumCheck = Now
                Else
                    datumCheck = datum
                End If
                ' Picks the key column (StatusPZ), the date column (StatusAz) and the deadline
                ' column (StatusDel) for the selected tab. A tab outside these cases leaves every
                ' name empty.
                Select Case selTab
                    Case AppGlobals.SelectedTabNames.UnterwNachweis
                        statusV = ResourceStrings.LookupString(295288)
                        StatusPZ = ResourceStrings.LookupString(54418)
                        StatusAz = ResourceStrings.LookupString(81206)
                        azDat = ResourceStrings.LookupString(80141)
                        StatusDel = ResourceStrings.LookupString(81025)
                    Case AppGlobals.SelectedTabNames.Mitarbeiter, AppGlobals.SelectedTabNames.Qualifikationen, AppGlobals.SelectedTabNames.MitarbeiterEinsatz


                        statusV = ResourceStrings.LookupString(295181)
                        StatusPZ = ResourceStrings.LookupString(54450)
                        StatusAz = ResourceStrings.LookupString(295282)
                        azDat = ResourceStrings.LookupString(12573)
                        StatusDel = ResourceStrings.LookupString(81025)
                    Case AppGlobals.SelectedTabNames.Arbeitsmittelpruefung, AppGlobals.SelectedTabNames.Arbeitsmittel2
                        statusV = ResourceStrings.LookupString(1036)
                        StatusPZ = ResourceStrings.LookupString(1123)
                        StatusAz = ResourceStrings.LookupString(15960)
                        azDat = ResourceStrings.LookupString(634864)
                        StatusDel = ResourceStrings.LookupString(2131)
                    Case AppGlobals.SelectedTabNames.AMVUntersuchung, AppGlobals.SelectedTabNames.Eignungsuntersuchung
                        statusV = ResourceStrings.LookupString(634858)
                        StatusPZ = ResourceStrings.LookupString(54413)
                        StatusAz = ResourceStrings.LookupString(295282)
                        azDat = ResourceStrings.LookupString(101009)
                        StatusDel = ResourceStrings.LookupString(81025)
                    Case AppGlobals.SelectedTabNames.PSA, AppGlobals.SelectedTabNames.PSAPruefung
                        statusV = ResourceStrings.LookupString(2860)
                        StatusPZ = ResourceStrings.LookupString(2835)
                        StatusAz = ResourceStrings.LookupString(15960)
                        azDat = ResourceStrings.LookupString(15605)
                        StatusDel = ResourceStrings.LookupString(2131)
                End Select
                ' The filter text is built by plain concatenation of aid, the key column name and
                ' aufkleber_neu. Only the prefix depends on the tab group.
                If selTab = AppGlobals.SelectedTabNames.Arbeitsmittel2 Or selTab = AppGlobals.SelectedTabNames.Arbeitsmittelpruefung Then
                    dr = dt.Select(ResourceStrings.LookupString(634823) & aid & ResourceStrings.LookupString(634677) & StatusPZ & ResourceStrings.LookupString(11567) & aufkleber_neu)
                ElseIf selTab = AppGlobals.SelectedTabNames.PSA Or selTab = AppGlobals.SelectedTabNames.PSAPruefung Then
                    dr = dt.Select(ResourceStrings.LookupString(634687) & aid & ResourceStrings.LookupString(634677) & StatusPZ & ResourceStrings.LookupString(11567) & aufkleber_neu)
                Else
                    dr = dt.Select(ResourceStrings.LookupString(227873) & aid & ResourceStrings.LookupString(634677) & StatusPZ & ResourceStrings.LookupString(11567) & aufkleber_neu)
                End If

                ' With no matching row, the function returns the initial status, and angabe and
                ' fileName_aufkleber stay empty.
                If dr.Count = 0 Then
                    If selTab = AppGlobals.SelectedTabNames.MitarbeiterEinsatz Then


                    End If
                    Exit Do
                End If


                If selTab = AppGlobals.SelectedTabNames.Arbeitsmittel2 Or selTab = AppGlobals.SelectedTabNames.Arbeitsmittelpruefung Then
                    dr2 = dt2.Select(ResourceStrings.LookupString(634659) & aufkleber_neu)
                ElseIf selTab = AppGlobals.SelectedTabNames.PSA Or selTab = AppGlobals.SelectedTabNames.PSAPruefung Then
                    dr2 = dt2.Select(ResourceStrings.LookupString(634646) & aufkleber_neu)
                Else
                    dr2 = dt2.Select(StatusPZ & ResourceStrings.LookupString(11567) & aufkleber_neu)
                End If

                ' The second column of the first dt2 match becomes fileName_aufkleber. This
                ' expects dt2 to hold a matching row; otherwise the index throws and the Catch
                ' runs.
                fileName_aufkleber = dr2(0)(1).ToString

                row = dr(0)
                ' When both the date and the deadline cells are null, the result is False, with
                ' the same resource text in angabe and Vermerk.
                If row(StatusAz) Is DBNull.Value And row(StatusDel) Is DBNull.Value Then

                    status = ReportSection.[False]
                    angabe = ResourceStrings.LookupString(79436)
                    Vermerk = ResourceStrings.LookupString(79436)
                    Exit Do

                End If


                ' If StatusAz is null but StatusDel is set, nothing below runs and the status
                ' keeps its initial value.
                If Not row(StatusAz) Is DBNull.Value Then
                    dat = row(StatusAz)
                    ' A StatusAz date later than the check time counts as not yet reached and
                    ' gives False.
                    If dat > datumCheck Then

                        status = ReportSection.[False]
                        angabe = ResourceStrings.LookupString(2401)
                        Vermerk = ResourceStrings.LookupString(79436)

                    Else

                        Dim msg As String

                        ' The dt2 column read next depends on the tab group: equipment and PSA
                        ' tabs use one column, all other tabs use another.
                        If selTab = AppGlobals.SelectedTabNames.Arbeitsmittel2 Or selTab = AppGlobals.SelectedTabNames.Arbeitsmittelpruefung Or selTab = AppGlobals.SelectedTabNames.PSAPruefung Or selTab = AppGlobals.SelectedTabNames.PSA Then
                            msg = ResourceStrings.LookupString(15127)
                        Else
                            msg = ResourceStrings.LookupString(81372)
                        End If


                        If dr2(0)(msg) Is DBNull.Value Then
                            status = ReportSection.[True]
                            angabe = ResourceStrings.LookupString(78893)
                        Else
                            adria = dr2(0)(msg).ToString
                            ' A null cell, or one equal to this resource string, gives True with
                            ' the same angabe text. Only other values go on to the deadline check.
                            If adria = ResourceStrings.LookupString(29313) Then
                                status = ReportSection.[True]
                                angabe = ResourceStrings.LookupString(78893)

                            Else

                                ' A missing deadline gives the Mitarbeiter result instead of True
                                ' or False.
                                If row(StatusDel) Is DBNull.Value Then
                                    status = ReportSection.Mitarbeiter
                                    angabe = ResourceStrings.LookupString(3710)
                                Else

                                    tolerance = row(StatusDel)

                                    ' angabe first holds the deadline as a short date. Equipment
                                    ' and PSA tabs replace it with fixed texts in both outcomes.
                                    angabe = tolerance.ToShortDateString
                                    ' The deadline is compared with full date and time. With
                                    ' datumCheck = Now, a deadline at midnight of the current day
                                    ' is not later, so it already gives False and sets Vermerk.
                                    If tolerance > datumCheck Then
                                        status = ReportSection.[True]

                                        If selTab = AppGlobals.SelectedTabNames.Arbeitsmittel2 Or selTab = AppGlobals.SelectedTabNames.Arbeitsmittelpruefung Or selTab = AppGlobals.SelectedTabNames.PSAPruefung Or selTab = AppGlobals.SelectedTabNames.PSA Then
                                            angabe = ResourceStrings.LookupString(16135)
                                        End If


                                    Else

                                        status = ReportSection.[False]


                                        If selTab = AppGlobals.SelectedTabNames.Arbeitsmittel2 Or selTab = AppGlobals.SelectedTabNames.Arbeitsmittelpruefung Or selTab = AppGlobals.SelectedTabNames.PSAPruefung Or selTab = AppGlobals.SelectedTabNames.PSA Then
                                            angabe = ResourceStrings.LookupString(634648)
                                        End If


                                        ' Vermerk joins a resource prefix with the deadline
                                        ' converted back from its string form to a short date.
                                        Vermerk = ResourceStrings.LookupString(54352) & CDate(row(StatusDel).ToString).ToShortDateString

                                    End If
                                End If
                            End If

                        End If


                    End If
                End If

                ' Ends the single pass, so status is returned after one evaluation.
                Exit Do
            Loop

            Return status

        Catch ex As Exception
            ' The error goes to jvErr, and the function then ends without reaching the Return
            ' inside the Try.
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try

    End Function


#End Region

End Module
