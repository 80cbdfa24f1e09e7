' Copies a database file to a new path and brings it up to date, or updates the database the
' shared connection already points to. CopyAndUpgradeDatabase closes the shared AppGlobals.FDB
' connection before copying, reconnects to the destination, and then runs a fixed series of SQL
' commands and row edits. Every step goes through DBDaten objects that share that connection.
' PrepareDatabaseFile works out the new file name, calls the copy routine, and deletes the old
' file once it is released. UpgradeDatabaseSchema does similar work in place, adding missing
' columns first. Both Boolean routines catch every exception and report failure by returning
' False.
Imports System.Data.SqlClient
Imports lorreVel
Imports System.IO
Imports System.Threading

Partial Friend Module DatabaseMaintenance

    ''' <summary>
    ''' Returns True only when every step below completes. Any exception in the Try block shows a
    ''' message naming the source path, is logged through clsJvErr.jvErr, and makes the result
    ''' False.
    ''' </summary>
    Public Function CopyAndUpgradeDatabase(ByVal Destination As String,
                       ByVal source As String,
                       Optional Reconnect As Boolean = False) As Boolean

        Try

            ' Object.Equals compares the two strings by value and with case sensitivity, so paths
            ' that differ only in letter case still cause a copy. When the paths are equal,
            ' nothing is copied or disconnected and the upgrade runs on the file in place.
            If Not Object.Equals(source, Destination) Then
                ' The connection is closed first so that the source file is not held open by the
                ' application while FileCopy reads it.
                If AppGlobals.FDB.IstVerbunden Then
                    AppGlobals.FDB.Trennen()
                End If
                FileCopy(source, Destination)
            End If

            ' A new connection is opened only when none exists. With equal paths and an open
            ' connection, the existing connection is used as it stands.
            If Not AppGlobals.FDB.IstVerbunden Then
                AppGlobals.FDB.Verbinden(Destination, ResourceStrings.LookupString(177854), False, True, False)
            End If

            Dim db As New DBDaten(AppGlobals.FDB)

            db.pfcSqlCmd(ResourceStrings.LookupString(560797), False)
            db.pfcSqlCmd(ResourceStrings.LookupString(560854), False)
            ' The flag is set right after the first two commands, so it stays True even if a later
            ' step throws.
            DatabaseChanged = True

            db.pfcSqlCmd(ResourceStrings.LookupString(560696), False)
            ' A separate DBDaten object keeps this loaded table apart from the command object db,
            ' so that Speichern writes back only these rows.
            Dim dbGaTM As New DBDaten(AppGlobals.FDB)
            dbGaTM.HoleDaten(ResourceStrings.LookupString(118265), True, False)

            Dim startDate As Date
            Dim endDate As Date
            Dim days As Integer
            ' The flag column of each row is reset to False and becomes True only when the day
            ' span is greater than 3. For example, a start on the 1st and an end on the 5th give
            ' DateDiff = 4, so the flag is True. An end on the 4th gives 3, so the flag stays
            ' False, and an end before the start gives a negative number, also False.
            For inx = 0 To dbGaTM.Tabelle.Rows.Count - 1
                Dim row1 As DataRow = dbGaTM.Tabelle.Rows(inx)
                row1(ResourceStrings.LookupString(475285)) = False
                If row1(ResourceStrings.LookupString(262604)) IsNot Nothing And row1(ResourceStrings.LookupString(262436)) IsNot Nothing Then
                    Try
                        ' If CDate fails, for example on a DBNull value, the row is skipped with
                        ' its flag already False, and the loop goes on.
                        startDate = CDate(row1(ResourceStrings.LookupString(262604)))
                    Catch ex As Exception
                        Continue For
                    End Try
                    Try
                        endDate = CDate(row1(ResourceStrings.LookupString(560648)))
                    Catch ex As Exception
                        Continue For
                    End Try
                    ' With DateInterval.Day, DateDiff counts day boundaries crossed and ignores
                    ' the time of day.
                    days = CInt(DateDiff(DateInterval.Day, startDate, endDate))
                    If days > 3 Then
                        row1(ResourceStrings.LookupString(475285)) = True
                    End If
                End If
            Next
            ' All flag changes made in the loop are written back in this single save.
            dbGaTM.Speichern("", Nothing)

            Dim strupd As String

            ' The statement is built by joining resource fragments in this exact order. Some
            ' fragments, such as 561140, 560183 and 560186, appear in several statements, so
            ' changing one of them affects all of those statements.
            strupd = ResourceStrings.LookupString(560767)
            strupd += ResourceStrings.LookupString(560728)
            strupd += ResourceStrings.LookupString(561076)
            strupd += ResourceStrings.LookupString(561060)
            strupd += ResourceStrings.LookupString(561051)
            strupd += ResourceStrings.LookupString(561140)
            strupd += ResourceStrings.LookupString(561121)
            strupd += ResourceStrings.LookupString(561117)
            strupd += ResourceStrings.LookupString(560950)
            strupd += ResourceStrings.LookupString(560932)
            strupd += ResourceStrings.LookupString(560913)
            strupd += ResourceStrings.LookupString(560905)
            strupd += ResourceStrings.LookupString(561006)
            strupd += ResourceStrings.LookupString(560984)
            strupd += ResourceStrings.LookupString(560305)
            db.pfcSqlCmd(strupd, False)

            strupd = ResourceStrings.LookupString(560303)
            strupd += ResourceStrings.LookupString(560380)
            strupd += ResourceStrings.LookupString(560360)
            strupd += ResourceStrings.LookupString(560183)
            strupd += ResourceStrings.LookupString(561140)
            strupd += ResourceStrings.LookupString(560186)
            strupd += ResourceStrings.LookupString(560168)
            db.pfcSqlCmd(strupd, False)

            strupd = ResourceStrings.LookupString(560213)
            strupd += ResourceStrings.LookupString(560547)
            strupd += ResourceStrings.LookupString(560515)
            strupd += ResourceStrings.LookupString(560183)
            strupd += ResourceStrings.LookupString(561140)
            strupd += ResourceStrings.LookupString(560186)
            strupd += ResourceStrings.LookupString(560636)
            db.pfcSqlCmd(strupd, False)

            strupd = ResourceStrings.LookupString(560401)
            strupd += ResourceStrings.LookupString(560481)
            strupd += ResourceStrings.LookupString(560450)
            strupd += ResourceStrings.LookupString(619197)
            strupd += ResourceStrings.LookupString(619166)
            strupd += ResourceStrings.LookupString(619144)
            strupd += ResourceStrings.LookupString(619235)
            strupd += ResourceStrings.LookupString(619202)
            strupd += ResourceStrings.LookupString(560183)
            strupd += ResourceStrings.LookupString(561140)
            strupd += ResourceStrings.LookupString(560186)
            strupd += ResourceStrings.LookupString(619067)
            db.pfcSqlCmd(strupd, False)

            strupd = ResourceStrings.LookupString(619090)
            strupd += ResourceStrings.LookupString(619433)
            strupd += ResourceStrings.LookupString(619510)
            strupd += ResourceStrings.LookupString(560186)
            strupd += ResourceStrings.LookupString(619493)
            db.pfcSqlCmd(strupd, False)

            strupd = ResourceStrings.LookupString(619271)
            strupd += ResourceStrings.LookupString(619348)
            strupd += ResourceStrings.LookupString(619331)
            strupd += ResourceStrings.LookupString(618685)
            strupd += ResourceStrings.LookupString(618642)
            strupd += ResourceStrings.LookupString(618704)
            db.pfcSqlCmd(strupd, False)

            ' Two tables are loaded on the same connection so that the reference values in dbMain
            ' can be checked against the rows of dbRef.
            Dim dbMain As New DBDaten(AppGlobals.FDB)
            Dim dbRef As New DBDaten(AppGlobals.FDB)
            dbMain.HoleDaten(ResourceStrings.LookupString(618498), True, False)
            dbRef.HoleDaten(ResourceStrings.LookupString(274060), True, False)
            Dim found As DataRow()
            For Each row As DataRow In dbMain.Tabelle.Rows
                If Not row(ResourceStrings.LookupString(93992)) Is DBNull.Value Then
                    ' The cell is turned into text, then into an Integer, then back into text, so
                    ' a non-numeric value throws and sends the whole routine to the Catch. For a
                    ' value of 12, the filter is the fragment followed by "12". When no dbRef row
                    ' matches, the cell is cleared to DBNull.
                    found = dbRef.Tabelle.Select(ResourceStrings.LookupString(269868) & CStr(CInt(row(ResourceStrings.LookupString(78626)).ToString())))
                    If found.Length = 0 Then
                        row(ResourceStrings.LookupString(78626)) = DBNull.Value
                    End If
                End If
            Next
            ' All cleared references are saved together after the loop.
            dbMain.Speichern("", Nothing)

            ' Rows(0) assumes the table has at least one row. If it is empty, the indexer throws
            ' and the function returns False.
            db.HoleDaten(ResourceStrings.LookupString(218251), True, False)
            db.Tabelle.Rows(0)(ResourceStrings.LookupString(21859)) = ResourceStrings.LookupString(618598)
            db.Speichern("", Nothing)

            CopyAndUpgradeDatabase = True
        Catch ex As Exception
            ' The message box appears before logging, so the user sees which source path failed.
            MsgBox(ResourceStrings.LookupString(17691) & source & ResourceStrings.LookupString(579931))
            CopyAndUpgradeDatabase = False
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            CopyAndUpgradeDatabase = False
        End Try

        Return CopyAndUpgradeDatabase

    End Function

    ''' <summary>
    ''' Has no Try block, so any exception from IO.File.Delete goes up to the caller. Failures
    ''' inside CopyAndUpgradeDatabase come back only as its False result.
    ''' </summary>
    Public Sub PrepareDatabaseFile()

        Dim jki As String = ""

        Dim kan As String = AppGlobals.FDB.AnwenderDBName

        ' The new name is the current name with the first fragment plus the application's major
        ' version replaced by the second fragment. For example, with major version 7, every place
        ' where the fragment is followed by "7" is replaced. If that text does not appear, jki
        ' equals kan, so no copy or delete happens and the upgrade runs in place.
        jki = kan.Replace(ResourceStrings.LookupString(34798) & My.Application.Info.Version.Major.ToString(),
                          ResourceStrings.LookupString(618607))

        Dim erg As Boolean
        erg = CopyAndUpgradeDatabase(jki, kan, False)

        ' The old file is deleted only after a successful upgrade to a different path, so a failed
        ' upgrade leaves the original file untouched.
        If erg And Not Object.Equals(jki, kan) Then

            If IO.File.Exists(kan) Then

                ' Waits up to 50 × 200 ms, about 10 seconds, for the old file to be released.
                ' DoEvents keeps the user interface processing messages during the wait. The
                ' delete below runs after the loop whether or not the file was released.
                For inx = 1 To 50
                    If lorreVel.modShared.IsFileInUse(kan) Then
                        System.Threading.Thread.Sleep(200)
                        System.Windows.Forms.Application.DoEvents()
                    Else
                        Exit For
                    End If
                Next
                IO.File.Delete(kan)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Works on whatever database AppGlobals.FDB is connected to and neither opens nor copies a
    ''' file, so a connection must already exist. Returns True only if every step completes.
    ''' </summary>
    Public Function UpgradeDatabaseSchema() As Boolean
        Try
            Dim db As New DBDaten(AppGlobals.FDB)
            Dim existingColumns As New List(Of String)

            Dim dbSource As New DBDaten(AppGlobals.FDB)
            Dim newColumns As New List(Of String)

            Dim loaded As Boolean = dbSource.HoleDaten(ResourceStrings.LookupString(46420), True, False)

            ' Collects the value of one column from every row of the first query result. These
            ' values form the list of names the database already has.
            For Each row As DataRow In dbSource.Tabelle.Rows
                existingColumns.Add(row(ResourceStrings.LookupString(227)).ToString())
            Next

            dbSource.HoleDaten(ResourceStrings.LookupString(587705), True, False)
            Dim colName As String
            ' Starts at column index 4, so the first four columns of the second result never count
            ' as new. Each remaining column name has two fragments removed before the comparison.
            ' List.Contains compares strings case-sensitively, so a name that differs only in
            ' letter case is treated as missing.
            For art As Integer = 4 To dbSource.Tabelle.Columns.Count - 1
                colName = dbSource.Tabelle.Columns(art).ColumnName
                colName = colName.Replace(ResourceStrings.LookupString(92940), "")
                colName = colName.Replace(ResourceStrings.LookupString(404589), "")
                If Not existingColumns.Contains(colName) Then
                    newColumns.Add(colName)
                End If
            Next

            For Each newColumn As String In newColumns
                db.pfcSqlCmd(ResourceStrings.LookupString(534473) & newColumn & ResourceStrings.LookupString(404589), False)
            Next

            db.pfcSqlCmd(ResourceStrings.LookupString(618603), False)
            db.pfcSqlCmd(ResourceStrings.LookupString(618924), False)
            db.pfcSqlCmd(ResourceStrings.LookupString(619000), False)

            Dim dbGaTM As New DBDaten(AppGlobals.FDB)
            dbGaTM.HoleDaten(ResourceStrings.LookupString(118265), True, False)

            Dim startDate As Date
            Dim endDate As Date
            Dim days As Integer
            ' Recomputes the flag column with the same rule as in CopyAndUpgradeDatabase: True
            ' only when the end date is more than 3 days after the start date.
            For inx = 0 To dbGaTM.Tabelle.Rows.Count - 1
                Dim row1 As DataRow = dbGaTM.Tabelle.Rows(inx)
                row1(ResourceStrings.LookupString(475285)) = False
                If row1(ResourceStrings.LookupString(262604)) IsNot Nothing And row1(ResourceStrings.LookupString(262436)) IsNot Nothing Then
                    Try
                        startDate = CDate(row1(ResourceStrings.LookupString(262604)))
                    Catch ex As Exception
                        Continue For
                    End Try
                    Try
                        endDate = CDate(row1(ResourceStrings.LookupString(560648)))
                    Catch ex As Exception
                        Continue For
                    End Try
                    days = CInt(DateDiff(DateInterval.Day, startDate, endDate))
                    If days > 3 Then
                        row1(ResourceStrings.LookupString(475285)) = True
                    End If
                End If
            Next
            dbGaTM.Speichern("", Nothing)

            Dim strupd As String

            ' The statements below run one after another in a fixed order. Each pfcSqlCmd call
            ' receives one joined string, and fragments 620160, 620323 and 619535 are shared by
            ' several of them.
            strupd = ResourceStrings.LookupString(618801)
            strupd += ResourceStrings.LookupString(618865)
            strupd += ResourceStrings.LookupString(618837)
            strupd += ResourceStrings.LookupString(618816)
            strupd += ResourceStrings.LookupString(620207)
            strupd += ResourceStrings.LookupString(620160)
            strupd += ResourceStrings.LookupString(620280)
            strupd += ResourceStrings.LookupString(620252)
            strupd += ResourceStrings.LookupString(620093)
            strupd += ResourceStrings.LookupString(620051)
            strupd += ResourceStrings.LookupString(620040)
            strupd += ResourceStrings.LookupString(620136)
            strupd += ResourceStrings.LookupString(620469)
            strupd += ResourceStrings.LookupString(620439)
            strupd += ResourceStrings.LookupString(620424)
            strupd += ResourceStrings.LookupString(620524)
            strupd += ResourceStrings.LookupString(620323)
            db.pfcSqlCmd(strupd, False)

            strupd = ResourceStrings.LookupString(619674)
            strupd += ResourceStrings.LookupString(619726)
            strupd += ResourceStrings.LookupString(619557)
            strupd += ResourceStrings.LookupString(619535)
            strupd += ResourceStrings.LookupString(620160)
            strupd += ResourceStrings.LookupString(619641)
            strupd += ResourceStrings.LookupString(620323)
            db.pfcSqlCmd(strupd, False)

            strupd = ResourceStrings.LookupString(619940)
            strupd += ResourceStrings.LookupString(620009)
            strupd += ResourceStrings.LookupString(619827)
            strupd += ResourceStrings.LookupString(619535)
            strupd += ResourceStrings.LookupString(620160)
            strupd += ResourceStrings.LookupString(619794)
            strupd += ResourceStrings.LookupString(620323)
            db.pfcSqlCmd(strupd, False)

            strupd = ResourceStrings.LookupString(619870)
            strupd += ResourceStrings.LookupString(621189)
            strupd += ResourceStrings.LookupString(621280)
            strupd += ResourceStrings.LookupString(621250)
            strupd += ResourceStrings.LookupString(621098)
            strupd += ResourceStrings.LookupString(621067)
            strupd += ResourceStrings.LookupString(621164)
            strupd += ResourceStrings.LookupString(621490)
            strupd += ResourceStrings.LookupString(619535)
            strupd += ResourceStrings.LookupString(620160)
            strupd += ResourceStrings.LookupString(621458)
            strupd += ResourceStrings.LookupString(620323)
            db.pfcSqlCmd(strupd, False)

            strupd = ResourceStrings.LookupString(621520)
            strupd += ResourceStrings.LookupString(621326)
            strupd += ResourceStrings.LookupString(621397)
            strupd += ResourceStrings.LookupString(621391)
            strupd += ResourceStrings.LookupString(620323)
            db.pfcSqlCmd(strupd, False)

            strupd = ResourceStrings.LookupString(620789)
            strupd += ResourceStrings.LookupString(620601)
            strupd += ResourceStrings.LookupString(620562)
            strupd += ResourceStrings.LookupString(620663)
            strupd += ResourceStrings.LookupString(620619)
            db.pfcSqlCmd(strupd, False)

            strupd = ResourceStrings.LookupString(620841)
            strupd += ResourceStrings.LookupString(622254)
            db.pfcSqlCmd(strupd, False)

            strupd = ResourceStrings.LookupString(622282)
            db.pfcSqlCmd(strupd, False)

            strupd = ResourceStrings.LookupString(622171)
            strupd += ResourceStrings.LookupString(622528)
            db.pfcSqlCmd(strupd, False)

            strupd = ResourceStrings.LookupString(622365)
            db.pfcSqlCmd(strupd, False)

            strupd = ResourceStrings.LookupString(621735)
            strupd += ResourceStrings.LookupString(621695)
            db.pfcSqlCmd(strupd, False)

            strupd = ResourceStrings.LookupString(622000)
            db.pfcSqlCmd(strupd, False)

            strupd = ResourceStrings.LookupString(621883)
            strupd += ResourceStrings.LookupString(621695)
            db.pfcSqlCmd(strupd, False)

            strupd = ResourceStrings.LookupString(615058)
            db.pfcSqlCmd(strupd, False)

            strupd = ResourceStrings.LookupString(614969)
            strupd += ResourceStrings.LookupString(615349)
            db.pfcSqlCmd(strupd, False)

            strupd = ResourceStrings.LookupString(615304)
            db.pfcSqlCmd(strupd, False)

            strupd = ResourceStrings.LookupString(615227)
            strupd += ResourceStrings.LookupString(615247)
            db.pfcSqlCmd(strupd, False)

            strupd = ResourceStrings.LookupString(614554)
            db.pfcSqlCmd(strupd, False)

            ' Clears references with no match in dbRef, using the same steps as in
            ' CopyAndUpgradeDatabase, including the throw when a value is not numeric.
            Dim dbMain As New DBDaten(AppGlobals.FDB)
            Dim dbRef As New DBDaten(AppGlobals.FDB)
            dbMain.HoleDaten(ResourceStrings.LookupString(618498), True, False)
            dbRef.HoleDaten(ResourceStrings.LookupString(274060), True, False)
            Dim found As DataRow()
            For Each row As DataRow In dbMain.Tabelle.Rows
                If Not row(ResourceStrings.LookupString(93992)) Is DBNull.Value Then
                    found = dbRef.Tabelle.Select(ResourceStrings.LookupString(269868) & CStr(CInt(row(ResourceStrings.LookupString(78626)).ToString())))
                    If found.Length = 0 Then
                        row(ResourceStrings.LookupString(78626)) = DBNull.Value
                    End If
                End If
            Next
            dbMain.Speichern("", Nothing)

            Dim versionMajor As Integer = My.Application.Info.Version.Major
            Dim versionMinor As Integer = My.Application.Info.Version.Minor
            Dim versionRevision As Integer = My.Application.Info.Version.MinorRevision

            ' The first row of this table receives the version information. If the table is empty,
            ' Rows(0) throws and the function returns False.
            db.HoleDaten(ResourceStrings.LookupString(218251), True, False)
            db.Tabelle.Rows(0)(ResourceStrings.LookupString(356868)) = db.Tabelle.Rows(0)(ResourceStrings.LookupString(21859))
            db.Tabelle.Rows(0)(ResourceStrings.LookupString(21859)) = ResourceStrings.LookupString(614593)
            ' The date is stored as text in the current culture's short date format.
            db.Tabelle.Rows(0)(ResourceStrings.LookupString(496959)) = Now.ToShortDateString()
            db.Tabelle.Rows(0)(ResourceStrings.LookupString(614602)) = ""
            db.Speichern("", Nothing)

            UpgradeDatabaseSchema = True
        Catch ex As Exception
            ' Unlike CopyAndUpgradeDatabase, this routine shows no message box on failure; it only
            ' logs the exception and returns False.
            UpgradeDatabaseSchema = False
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function
End Module
