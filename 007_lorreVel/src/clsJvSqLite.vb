Imports Ionic.Zip
Imports Microsoft.Data.Sqlite
Imports SQLitePCL

Public Class clsJvSqLite
    ''' <summary>
    ''' Empty until sqLiteGetConnString assigns it, which is the only place it is set.
    ''' sqLiteCreateTab opens its connection with this value, so table creation depends on that
    ''' earlier call.
    ''' </summary>
    Private SqLiteConnectionString As String = ""
    Private sqlLitePragmaPw As String = Chr(80) & Chr(71) & Chr(95) & Chr(89) & Chr(79) & Chr(85) & Chr(95) & Chr(68) & Chr(66) & Chr(95) & Chr(80) & Chr(65) & Chr(83) & Chr(83) & Chr(73)
    Private sqLiteVerTabName As String = Chr(77) & Chr(86) & Chr(95) & Chr(68) & Chr(66) & Chr(95) & Chr(86) & Chr(69) & Chr(82)
    ''' <summary>
    ''' Base folder is the startup path plus a backslash and a fixed folder name. slGetFullDBName
    ''' appends fdbName directly with no separator in between, so any separator must come from
    ''' fdbName itself.
    ''' </summary>
    Private dBaseFolder As String = System.Windows.Forms.Application.StartupPath & Chr(92) & Chr(77) & Chr(65) & Chr(88) & Chr(84) & Chr(82) & Chr(65) & Chr(68) & Chr(69)

    ''' <summary>
    ''' Replaces the default key, so every later connection from this instance uses the caller's
    ''' password.
    ''' </summary>
    Public Sub New(_sqLitePw As String)
        sqlLitePragmaPw = _sqLitePw
    End Sub

    ''' <summary>
    ''' Keeps the field defaults, including the built-in key.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Zips the single version-named file inside _Directory into a zip with the same version-based
    ''' name in the same folder. Returns the zip's full path, or "" if anything throws. The file
    ''' added is the same name that slGetDBName produces, so passing the folder that holds a
    ''' database packs that database.
    ''' </summary>
    Public Function slCompressDir(_Directory As String) As String
        Dim RetVal = ""
        Try
            Dim dirInfo = New IO.DirectoryInfo(_Directory)
            ' Major and minor are joined by a fixed separator. Version 3.7 gives "3", the
            ' separator, then "7". The zip name at the save step uses the same parts without
            ' ToString, and the digits come out the same.
            Dim strDirName = My.Application.Info.Version.Major.ToString & Chr(45) & My.Application.Info.Version.Minor.ToString

            ' Using disposes the ZipFile after Save, whether or not an exception escapes to the
            ' Catch.
            Using objZip As Ionic.Zip.ZipFile = New Ionic.Zip.ZipFile()

                'add a item
                objZip.AddItem(dirInfo.FullName & Chr(92) & strDirName & Chr(46) & Chr(115) & Chr(113) & Chr(108) & Chr(105) & Chr(116) & Chr(101), "")

                'save zip 
                Dim strZipFile = dirInfo.FullName & Chr(92) & My.Application.Info.Version.Major & Chr(45) & My.Application.Info.Version.Minor & Chr(46) & Chr(122) & Chr(105) & Chr(112)
                ' Save writes the archive to disk. Any exception from adding the item or saving
                ' skips the assignment below.
                objZip.Save(strZipFile)
                ' RetVal is set only after Save returns, so callers can treat "" as "no zip
                ' written".
                RetVal = strZipFile
            End Using
        Catch ex As Exception
            ' The error is reported through jvErr and the method falls through to return "".
            clsJvErr.jvErr(ex, True, "", "", False, "")
        End Try
        Return RetVal
    End Function

    ''' <summary>
    ''' gibt den verbindungsstring zurück (mit pw)
    ''' </summary>
    ''' <param name="dbFullName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function sqLiteGetConnString(dbFullName As String) As String
        ' Returns "" on failure. Note that a failure in the native initialization step also blanks
        ' the return value, even though the field keeps the string.
        Dim RetVal As String = ""
        Try
            ' Builds the connection string for dbFullName and caches it in SqLiteConnectionString.
            ' sqLiteCreateTab reuses this cached value instead of taking a path parameter.
            SqLiteConnectionString = "Data Source=" & dbFullName & ";Password=<db-password>;"
            RetVal = SqLiteConnectionString
        Catch ex As Exception
            RetVal = ""
            clsJvErr.jvErr(ex, True, "", "", False, "")
        End Try
        Try
            ' Batteries_V2.Init sets up the SQLitePCL native provider that Microsoft.Data.Sqlite
            ' needs before any connection can open. It runs on every call to this method.
            Batteries_V2.Init()

        Catch ex As Exception
            RetVal = ""
            ' This failure is shown in a message box rather than sent to jvErr, and the method
            ' returns "".
            MsgBox(ex.Message)
        End Try

        Return RetVal
    End Function

    ''' <summary>
    ''' erstellt eine leere db mit ihren tabellen, wenn die datei noch nicht existiert
    ''' </summary>
    ''' <param name="dbFullName"></param>
    ''' <remarks></remarks>
    Public Function sqliteDbCreate(dbFullName As String, fdbName As String) As Boolean
        ' True only when the file was missing and sqLiteCreateTab reported success. An existing
        ' file yields False.
        Dim RetVal As Boolean = False
        ' Parent folder is everything before the last backslash. This runs outside the Try, so a
        ' path with no backslash makes LastIndexOf return -1, and Substring then throws
        ' ArgumentOutOfRangeException straight to the caller.
        Dim pFad = dbFullName.Substring(0, dbFullName.LastIndexOf(CStr(Chr(92))))
        Try
            ' Creation happens only for a file that does not exist yet. Nothing is overwritten.
            If Not IO.File.Exists(dbFullName) Then
                ' The missing parent folder is created first, because SQLite can create the file
                ' but not its folders.
                If Not IO.Directory.Exists(pFad) Then
                    IO.Directory.CreateDirectory(pFad)

                End If

                ' sqLiteCreateTab ignores dbFullName and opens the cached connection string, so
                ' sqLiteGetConnString must have been called for this same path. Opening the
                ' connection is what creates the file.
                RetVal = sqLiteCreateTab()
            Else
                ' An existing file is reported with a message box and returned as False, so
                ' callers get True only for a freshly created database.
                Dim res = MsgBox("Datenbank existiert nicht!")
                Return False
            End If

        Catch ex As Exception
            RetVal = False
            ' Errors such as a failed folder creation are reported and returned as False.
            clsJvErr.jvErr(ex, True, "", "", False, "")
        End Try
        Return RetVal
    End Function

    ''' <summary>
    ''' Builds the full database path. typ 0, 1 and 2 each select a different fixed three-character
    ''' folder segment. Any other typ leaves strType empty, which produces two adjacent backslashes
    ''' in the path.
    ''' </summary>
    Public Function slGetFullDBName(ByVal Name As String, fdbName As String, typ As Integer) As String
        Dim RetVal As String = ""
        Dim strType = ""
        Try
            Select Case typ
                Case 0
                    strType = Chr(77) & Chr(65) & Chr(76)

                Case 1
                    strType = Chr(71) & Chr(76) & Chr(79)

                Case 2
                    strType = Chr(77) & Chr(68) & Chr(70)

                Case Else

            End Select

            ' Layout is dBaseFolder, then fdbName, then segment, Name and the version file name,
            ' each separated by a backslash. For example, typ 5, fdbName "\X" and Name "A" give
            ' the base folder, "\X\\A\", and then the file name.
            RetVal = dBaseFolder & fdbName & Chr(92) & strType & Chr(92) & Name & Chr(92) & slGetDBName()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "")
            RetVal = ""
        End Try
        Return RetVal
    End Function

    ''' <summary>
    ''' Returns the version-based database file name: major, a fixed separator, minor, then a fixed
    ''' suffix. Version 2.4 starts with "2" and ends its number part with "4". slCompressDir looks
    ''' for exactly this name.
    ''' </summary>
    Public Function slGetDBName() As String
        Dim RetVal As String = ""
        Try
            RetVal = My.Application.Info.Version.Major & Chr(45) & My.Application.Info.Version.Minor & Chr(46) & Chr(115) & Chr(113) & Chr(108) & Chr(105) & Chr(116) & Chr(101)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "")
            RetVal = ""
        End Try
        Return RetVal
    End Function

    ''' <summary>
    ''' Builds an ordered list of statements and runs them through sqliteCommandExec on the cached
    ''' connection string. It returns True once that call returns, because sqliteCommandExec catches
    ''' its own errors, so a failed statement still leaves RetVal True here.
    ''' </summary>
    Private Function sqLiteCreateTab() As Boolean
        Dim liComm As New List(Of String)
        Dim RetVal As Boolean = False
        Try
            ' List order is execution order in sqliteCommandExec, so each statement sees the
            ' effects of those added before it.
            liComm.Add(Chr(67) & Chr(82) & Chr(69) & Chr(65) & Chr(84) & Chr(69) & Chr(32) & Chr(84) & Chr(65) & Chr(66) & Chr(76) & Chr(69) & Chr(32) & Chr(73) & Chr(70) & Chr(32) & Chr(78) & Chr(79) & Chr(84) & Chr(32) & Chr(69) & Chr(88) & Chr(73) & Chr(83) & Chr(84) & Chr(83) & Chr(32) & Chr(68) & Chr(66) & Chr(95) & Chr(86) & Chr(69) & Chr(82) & Chr(34) _
                         & Chr(44) & Chr(34) & Chr(68) & Chr(66) & Chr(95) & Chr(84) & Chr(65) & Chr(66) & Chr(69) & Chr(76) & Chr(76) & Chr(69) & Chr(78) & Chr(90) & Chr(85) & Chr(83) & Chr(84) & Chr(65) & Chr(78) & Chr(68) & Chr(34) & Chr(32) & Chr(40) & Chr(97) & Chr(112) & Chr(112) & Chr(77) & Chr(97) & Chr(106) & Chr(111) & Chr(114) & Chr(32) & Chr(73) & Chr(78) & Chr(84) & Chr(69) & Chr(71) & Chr(69) & Chr(82) & Chr(44) & Chr(32) & Chr(97) & Chr(112) & Chr(112) & Chr(77) & Chr(105) & Chr(110) & Chr(111) & Chr(114) & Chr(32) & Chr(73) & Chr(78) & Chr(84) & Chr(69) & Chr(71) & Chr(69) & Chr(82) & Chr(44) & Chr(32) & Chr(100) & Chr(98) & Chr(95) & Chr(77) & Chr(97) & Chr(106) & Chr(111) & Chr(114) & Chr(32) & Chr(73) & Chr(78) & Chr(84) & Chr(69) & Chr(71) & Chr(69) & Chr(82) & Chr(44) _
                         & Chr(32) & Chr(100) & Chr(98) & Chr(95) & Chr(77) & Chr(105) & Chr(110) & Chr(111) & Chr(114) & Chr(32) & Chr(73) & Chr(78) & Chr(84) & Chr(69) & Chr(71) & Chr(69) & Chr(82) & Chr(41) & Chr(59))
            liComm.Add(Chr(73) & Chr(78) & Chr(83) & Chr(69) & Chr(82) & Chr(84) & Chr(32) & Chr(73) & Chr(78) & Chr(84) & Chr(79) & Chr(32) & Chr(34) & Chr(68) & Chr(66) & Chr(95) & Chr(86) & Chr(69) & Chr(82) & Chr(34) & Chr(32) & Chr(40) & Chr(97) & Chr(112) & Chr(112) & Chr(77) & Chr(97) & Chr(106) & Chr(111) & Chr(114) & Chr(44) & Chr(97) & Chr(112) & Chr(112) & Chr(77) & Chr(105) & Chr(110) & Chr(111) & Chr(114) & Chr(44) & Chr(100) & Chr(98) & Chr(95) & Chr(77) & Chr(97) & Chr(106) & Chr(111) & Chr(114) & Chr(44) & Chr(100) & Chr(98) & Chr(95) & Chr(77) & Chr(105) & Chr(110) & Chr(111) & Chr(114) & Chr(41) & Chr(32) & Chr(86) & Chr(65) & Chr(76) & Chr(85) & Chr(69) & Chr(83) & Chr(40) & Chr(48) & Chr(44) & Chr(49) & Chr(44) & Chr(34) & Chr(50) & Chr(34) & Chr(44) & Chr(48) & Chr(59))
            liComm.Add(Chr(67) & Chr(82) & Chr(69) & Chr(65) & Chr(84) & Chr(69) & Chr(32) & Chr(84) & Chr(65) & Chr(66) & Chr(76) & Chr(69) & Chr(32) & Chr(73) & Chr(70) & Chr(32) & Chr(78) & Chr(79) & Chr(84) & Chr(32) & Chr(69) & Chr(88) & Chr(73) & Chr(83) & Chr(84) & Chr(83) & Chr(32) & Chr(34) & Chr(86) & Chr(83) & Chr(84) & Chr(114) & Chr(97) & Chr(110) & Chr(115) & Chr(95) & Chr(65) & Chr(99) & Chr(116) & Chr(105) & Chr(111) & Chr(110) & Chr(34) & Chr(32) & Chr(40) & Chr(105) & Chr(100) & Chr(105) & Chr(110) & Chr(100) & Chr(40) & Chr(54) & Chr(41) & Chr(32) & Chr(80) & Chr(82) & Chr(73) & Chr(77) & Chr(65) & Chr(82) & Chr(89) & Chr(32) & Chr(75) & Chr(69) & Chr(89) & Chr(44) & Chr(69) & Chr(220) & Chr(46) & Chr(68) & Chr(46) & Chr(44) & Chr(69) & Chr(220) & Chr(46) & Chr(85) & Chr(83) & Chr(46) & Chr(44) & Chr(100) & Chr(98) & Chr(95) & Chr(70) & Chr(105) & Chr(114) & Chr(109) & Chr(97) _
                         & Chr(32) & Chr(84) & Chr(69) & Chr(88) & Chr(84) & Chr(44) & Chr(100) & Chr(98) & Chr(95) & Chr(73) & Chr(78) & Chr(84) & Chr(32) & Chr(73) & Chr(78) & Chr(84) & Chr(69) & Chr(71) & Chr(69) & Chr(82) & Chr(44) & Chr(100) & Chr(98) & Chr(95) & Chr(68) & Chr(97) & Chr(116) & Chr(101) & Chr(32) & Chr(72) & Chr(68) & Chr(84) & Chr(44) & Chr(100) & Chr(98) & Chr(95) & Chr(77) & Chr(97) & Chr(106) & Chr(111) & Chr(114) & Chr(32) & Chr(73) & Chr(78) & Chr(84) & Chr(69) & Chr(71) & Chr(69) & Chr(82) & Chr(44) & Chr(100) & Chr(98) & Chr(95) & Chr(77) & Chr(105) & Chr(110) & Chr(111) & Chr(114) & Chr(32) & Chr(73) & Chr(78) & Chr(84) & Chr(69) & Chr(71) & Chr(69) & Chr(82) & Chr(44) & Chr(34) & Chr(99) & Chr(111) & Chr(109) & Chr(109) & Chr(101) & Chr(110) & Chr(116) & Chr(34) _
                         & Chr(32) & Chr(84) & Chr(69) & Chr(88) & Chr(84) & Chr(41) & Chr(59))
            liComm.Add(Chr(73) & Chr(78) & Chr(83) & Chr(69) & Chr(82) & Chr(84) & Chr(32) & Chr(73) & Chr(78) & Chr(84) & Chr(79) & Chr(32) & Chr(34) & Chr(86) & Chr(83) & Chr(84) & Chr(114) & Chr(97) & Chr(110) & Chr(115) & Chr(95) & Chr(65) & Chr(99) & Chr(116) & Chr(105) & Chr(111) & Chr(110) & Chr(34) & Chr(32) & Chr(40) & Chr(69) & Chr(220) & Chr(46) & Chr(68) & Chr(46) & Chr(44) & Chr(69) & Chr(220) & Chr(46) & Chr(85) & Chr(83) & Chr(46) & Chr(44) & Chr(100) & Chr(98) & Chr(95) & Chr(70) & Chr(105) & Chr(114) & Chr(109) & Chr(97) & Chr(32) & Chr(84) & Chr(69) & Chr(88) & Chr(84) & Chr(44) & Chr(100) & Chr(98) & Chr(95) & Chr(73) & Chr(78) & Chr(84) & Chr(32) & Chr(73) & Chr(78) & Chr(84) & Chr(69) & Chr(71) & Chr(69) & Chr(82) & Chr(44) & Chr(100) & Chr(98) & Chr(95) & Chr(68) & Chr(97) & Chr(116) & Chr(101) & Chr(32) & Chr(72) & Chr(68) & Chr(84) & Chr(44) & Chr(100) & Chr(98) & Chr(95) & Chr(77) & Chr(97) & Chr(106) & Chr(111) & Chr(114) & Chr(32) & Chr(73) & Chr(78) & Chr(84) & Chr(69) & Chr(71) & Chr(69) & Chr(82) _
                         & Chr(44) & Chr(100) & Chr(98) & Chr(95) & Chr(77) & Chr(105) & Chr(110) & Chr(111) & Chr(114) & Chr(32) & Chr(73) & Chr(78) & Chr(84) & Chr(69) & Chr(71) & Chr(69) & Chr(82) & Chr(44) & Chr(34) & Chr(99) & Chr(111) & Chr(109) & Chr(109) & Chr(101) & Chr(110) & Chr(116) & Chr(34) & Chr(32) & Chr(84) & Chr(69) & Chr(88) & Chr(84) & Chr(41) & Chr(59))

            liComm.Add(Chr(73) & Chr(78) & Chr(83) & Chr(69) & Chr(82) & Chr(84) & Chr(32) & Chr(73) & Chr(78) & Chr(84) & Chr(79) & Chr(32) & Chr(34) & Chr(66) & Chr(108) & Chr(117) & Chr(101) & Chr(65) & Chr(114) & Chr(98) & Chr(115) & Chr(101) & Chr(108) & Chr(105) & Chr(110) & Chr(101) & Chr(34) & Chr(32) & Chr(40) & Chr(73) & Chr(68) & Chr(44) & Chr(78) & Chr(75) & Chr(67) & Chr(79) & Chr(69) & Chr(67) & Chr(85) & Chr(76) & Chr(44) & Chr(78) & Chr(75) & Chr(83) & Chr(112) & Chr(108) & Chr(117) & Chr(59) & Chr(78) & Chr(75) & Chr(76) & Chr(117) & Chr(116) & Chr(101) & Chr(41) & Chr(32) & Chr(86) & Chr(65) & Chr(76) & Chr(85) & Chr(69) & Chr(83) & Chr(40) & Chr(34) & Chr(66) & Chr(108) & Chr(117) & Chr(101) & Chr(102) & Chr(97) & Chr(114) & Chr(98) & Chr(101) & Chr(34) & Chr(44) & Chr(34) & Chr(48) & Chr(48) & Chr(48) & Chr(48) & Chr(48) & Chr(48) & Chr(48) & Chr(48) & Chr(48) & Chr(48) & Chr(34) & Chr(44) & Chr(34) & Chr(34) & Chr(44) & Chr(34) & Chr(34) & Chr(41) & Chr(59))
            liComm.Add(Chr(73) & Chr(78) & Chr(83) & Chr(69) & Chr(82) & Chr(84) & Chr(32) & Chr(73) & Chr(78) & Chr(84) & Chr(79) & Chr(32) & Chr(34) & Chr(71) & Chr(101) & Chr(102) & Chr(101) & Chr(114) & Chr(101) & Chr(34) & Chr(32) & Chr(40) _
                         & Chr(73) & Chr(68) & Chr(44) & Chr(78) & Chr(75) & Chr(73) & Chr(100) & Chr(101) & Chr(116) & Chr(105) & Chr(102) & Chr(105) & Chr(107) & Chr(97) & Chr(116) & Chr(105) & Chr(111) & Chr(110) & Chr(44) & Chr(78) & Chr(75) & Chr(82) & Chr(117) & Chr(110) & Chr(100) & Chr(101) & Chr(44) & Chr(78) & Chr(75) & Chr(66) & Chr(108) & Chr(117) & Chr(101) & Chr(65) & Chr(114) & Chr(98) & Chr(115) & Chr(101) & Chr(108) & Chr(105) & Chr(110) & Chr(101) & Chr(41) & Chr(32) & Chr(86) & Chr(65) & Chr(76) & Chr(85) & Chr(69) & Chr(83) & Chr(40) & Chr(34) & Chr(81) & Chr(117) & Chr(97) & Chr(114) & Chr(116) & Chr(101) & Chr(116) & Chr(116) & Chr(101) & Chr(100) & Chr(105) & Chr(114) & Chr(101) & Chr(107) & Chr(116) & Chr(34) _
                         & Chr(44) & Chr(34) & "653091" & Chr(34) & Chr(44) & Chr(34) & Chr(34) & Chr(44) & Chr(34) & Chr(34) & Chr(41) & Chr(59))
            liComm.Add("")
            liComm.Add("")
            liComm.Add("")
            liComm.Add("")
            liComm.Add("")
            liComm.Add("")
            liComm.Add("")
            liComm.Add("")
            liComm.Add("")
            liComm.Add("")
            liComm.Add("")
            liComm.Add("")
            liComm.Add("")
            liComm.Add("")
            liComm.Add("")
            liComm.Add("")
            liComm.Add("")
            liComm.Add("")
            liComm.Add("")
            liComm.Add("")
            liComm.Add("")
            liComm.Add("")
            liComm.Add("")
            liComm.Add("")
            liComm.Add("")

            ' Runs the list on the connection string cached by sqLiteGetConnString, not on a path
            ' passed to this method.
            sqliteCommandExec(liComm, SqLiteConnectionString)
            ' Reached whenever sqliteCommandExec returns, since that method does not rethrow.
            RetVal = True

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "")
            RetVal = False
        End Try
        Return RetVal
    End Function

#Region "SqLite"


    ''' <summary>
    ''' Liest eine Tabelle inhaltsbasierend, die in einer Datenbank enthalten ist (Sqlite)
    ''' </summary>
    ''' <param name="conString"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function sqLiteGetTable(conString As String, strSelect As String) As DataTable

        ' Returned even on error. On failure it is cleared, but any columns already added remain.
        Dim RetDT As New DataTable
        ' Created outside the Try, so the Finally below can close and dispose it on every path.
        Dim selCon As New SqliteConnection(conString)
        Try

            selCon.Open()
            Using command As SqliteCommand = selCon.CreateCommand
                command.CommandText = "PRAGMA key = " & sqlLitePragmaPw
                command.ExecuteNonQuery()

                ' Second fixed statement, made of a space plus sqLiteVerTabName, sent before the
                ' caller's query as in every other database method.
                command.CommandText = " " & sqLiteVerTabName
                command.ExecuteNonQuery()

                ' strSelect is executed as given, with no parameters.
                command.CommandText = strSelect
                ' The reader is not in a Using block. It is closed below only on the normal path,
                ' and on an exception it goes away with the connection in Finally.
                Dim dbReader As SqliteDataReader = command.ExecuteReader()
                ' A query with no rows returns a DataTable with no columns at all, not an empty
                ' table with the query's schema.
                If dbReader.HasRows Then

                    Dim dat As DataRow
                    ' Columns are built once, from the field types reported for the first row.
                    ' Later rows are assumed to fit those columns.
                    Dim builD = True

                    While dbReader.Read()
                        If builD Then
                            ' A column is added only when the field's type name equals one of four
                            ' fixed strings. Type.GetType of that same string becomes the column
                            ' type, and fields of any other type get no column.
                            For i = 0 To dbReader.FieldCount - 1
                                Dim b = dbReader.GetFieldType(i)
                                Select Case dbReader.GetFieldType(i).ToString
                                    Case Chr(83) & Chr(121) & Chr(115) & Chr(116) & Chr(101) & Chr(109) & Chr(46) & Chr(83) & Chr(116) & Chr(114) & Chr(105) & Chr(110) & Chr(103) & Chr(47) & Chr(101) & Chr(68) & Chr(111)
                                        RetDT.Columns.Add(dbReader.GetName(i).ToString(), Type.GetType(Chr(83) & Chr(121) & Chr(115) & Chr(116) & Chr(101) & Chr(109) & Chr(46) & Chr(83) & Chr(116) & Chr(114) & Chr(105) & Chr(110) & Chr(103) & Chr(47) & Chr(101) & Chr(68) & Chr(111)))
                                    Case Chr(83) & Chr(121) & Chr(115) & Chr(116) & Chr(101) & Chr(109) & Chr(46) & Chr(73) & Chr(110) & Chr(115)
                                        RetDT.Columns.Add(dbReader.GetName(i).ToString(), Type.GetType(Chr(83) & Chr(121) & Chr(115) & Chr(116) & Chr(101) & Chr(109) & Chr(46) & Chr(73) & Chr(110) & Chr(115)))
                                    Case Chr(83) & Chr(121) & Chr(115) & Chr(116) & Chr(101) & Chr(109) & Chr(46) & Chr(68) & Chr(97) & Chr(116)
                                        RetDT.Columns.Add(dbReader.GetName(i).ToString(), Type.GetType(Chr(83) & Chr(121) & Chr(115) & Chr(116) & Chr(101) & Chr(109) & Chr(46) & Chr(68) & Chr(97) & Chr(116)))
                                    Case Chr(83) & Chr(121) & Chr(115) & Chr(116) & Chr(101) & Chr(109) & Chr(46) & Chr(66) & Chr(111) & Chr(111) & Chr(108)
                                        RetDT.Columns.Add(dbReader.GetName(i).ToString(), Type.GetType(Chr(83) & Chr(121) & Chr(115) & Chr(116) & Chr(101) & Chr(109) & Chr(46) & Chr(66) & Chr(111) & Chr(111) & Chr(108)))
                                End Select
                            Next

                            builD = False
                        End If
                        ' A new row is filled once per reader row, and its values are copied by
                        ' column name.
                        dat = RetDT.NewRow
                        For i = 0 To dbReader.FieldCount - 1
                            ' Each field must have received a column in the first-row pass. A
                            ' field without one makes this assignment throw, and the Catch then
                            ' clears the table.
                            dat(dbReader.GetName(i)) = dbReader(i)
                        Next
                        RetDT.Rows.Add(dat)

                    End While
                End If
                dbReader.Close()

            End Using
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "")
            ' Clear removes the rows read so far and returns the partial schema with no data.
            RetDT.Clear()
        Finally
            ' Runs on success and on error, so no connection stays open after the call.
            selCon.Close()
            selCon.Dispose()
        End Try
        Return RetDT
    End Function

    ''' <summary>
    ''' ließt aus sqlite-dbBase die basis-kondition für server bestanswerte in der jeweiligen db
    ''' </summary>
    ''' <param name="conString">verbindungsstring zur db</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function sqliteGetCondition(conString As String) As Integer
        ' 2 is the result when the query returns no rows or anything throws.
        Dim retVal As Integer = 2

        Dim sqliteCon As New SqliteConnection(conString)

        Try
            sqliteCon.Open()

            Using command As SqliteCommand = sqliteCon.CreateCommand
                command.CommandText = "PRAGMA key = " & sqlLitePragmaPw
                command.ExecuteNonQuery()

                command.CommandText = " " & sqLiteVerTabName
                command.ExecuteNonQuery()

                ' Fixed query with no filter. Every row is read and only the last one counts.
                command.CommandText = Chr(83) & Chr(69) & Chr(76) & Chr(69) & Chr(67) & Chr(84) & Chr(32) & Chr(42) & Chr(32) & Chr(70) & Chr(82) & Chr(79) & Chr(77) & Chr(32) & Chr(34) & Chr(86) & Chr(83) & Chr(84) & Chr(114) & Chr(97) & Chr(110) & Chr(115) & Chr(95) & Chr(65) & Chr(99) & Chr(116) & Chr(105) & Chr(111) & Chr(110) & Chr(34)
                Dim dbReader As SqliteDataReader = command.ExecuteReader()
                If dbReader.HasRows Then

                    While dbReader.Read()
                        ' Takes the value at ordinal 2 of the last row and converts it implicitly
                        ' to Integer. A null or non-numeric value throws, and the Catch turns that
                        ' into 2.
                        retVal = dbReader(2)
                    End While
                End If
                dbReader.Close()
            End Using
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "")
            retVal = 2
        Finally
            ' Close and Dispose run on every path, including after an error.
            sqliteCon.Close()
            sqliteCon.Dispose()
        End Try

        Return retVal
    End Function

    ''' <summary>
    ''' ließt aus der tabelle DB_VER in sqlite die 'Major' zahlt
    ''' </summary>
    ''' <param name="conString">verbindungsstring zur db</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function sqliteGetAppVerMajor(conString As String) As Integer
        ' 0 is the result for an empty table or any error, so callers cannot tell a missing value
        ' from a stored 0.
        Dim retVal As Integer = 0

        Dim sqliteCon As New SqliteConnection(conString)

        Try
            sqliteCon.Open()

            Using command As SqliteCommand = sqliteCon.CreateCommand
                command.CommandText = "PRAGMA key = " & sqlLitePragmaPw
                command.ExecuteNonQuery()

                command.CommandText = " " & sqLiteVerTabName
                command.ExecuteNonQuery()

                ' Same query text as in sqliteGetAppVerMinor. The two methods differ only in the
                ' ordinal they read.
                command.CommandText = Chr(83) & Chr(69) & Chr(76) & Chr(69) & Chr(67) & Chr(84) & Chr(32) & Chr(42) & Chr(32) & Chr(70) & Chr(82) & Chr(79) & Chr(77) & Chr(32) & Chr(34) & Chr(68) & Chr(66) & Chr(95) & Chr(86) & Chr(69) & Chr(82) & Chr(34)
                Dim dbReader As SqliteDataReader = command.ExecuteReader()
                If dbReader.HasRows Then

                    While dbReader.Read()
                        ' Keeps the value at ordinal 2 of the last row, converted implicitly to
                        ' Integer. A null value throws and yields 0 through the Catch.
                        retVal = dbReader(2)
                    End While
                End If
                dbReader.Close()
            End Using
        Catch ex As Exception
            ' Errors, including a wrong key or a missing table, are reported and return 0.
            clsJvErr.jvErr(ex, True, "", "", False, "")
            retVal = 0
        Finally
            sqliteCon.Close()
            sqliteCon.Dispose()
        End Try

        Return retVal
    End Function

    ''' <summary>
    ''' liest aus der tabelle DB_VER in sqlite die 'Minor' zahl
    ''' </summary>
    ''' <param name="conString">verbindungsstring zur db</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function sqliteGetAppVerMinor(conString As String) As Integer
        ' Same connection sequence and default of 0 as sqliteGetAppVerMajor.
        Dim retVal As Integer = 0

        Dim sqliteCon As New SqliteConnection(conString)

        Try
            sqliteCon.Open()

            Using command As SqliteCommand = sqliteCon.CreateCommand
                command.CommandText = "PRAGMA key = " & sqlLitePragmaPw
                command.ExecuteNonQuery()

                command.CommandText = " " & sqLiteVerTabName
                command.ExecuteNonQuery()

                ' Identical query to sqliteGetAppVerMajor.
                command.CommandText = Chr(83) & Chr(69) & Chr(76) & Chr(69) & Chr(67) & Chr(84) & Chr(32) & Chr(42) & Chr(32) & Chr(70) & Chr(82) & Chr(79) & Chr(77) & Chr(32) & Chr(34) & Chr(68) & Chr(66) & Chr(95) & Chr(86) & Chr(69) & Chr(82) & Chr(34)
                Dim dbReader As SqliteDataReader = command.ExecuteReader()
                If dbReader.HasRows Then

                    While dbReader.Read()
                        ' Only the last row's value at ordinal 3 is kept. It is converted
                        ' implicitly to Integer.
                        retVal = dbReader(3)
                    End While
                End If
                dbReader.Close()
            End Using
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "")
            retVal = 0
        Finally
            sqliteCon.Close()
            sqliteCon.Dispose()
        End Try

        Return retVal
    End Function

    Public Sub sqliteCommandExec(liCommands As List(Of String), conString As String)
        Dim sqliteCon As New SqliteConnection(conString)

        Try

            ' An empty or invalid conString fails here and is handled by the Catch below.
            sqliteCon.Open()

            Using command As SqliteCommand = sqliteCon.CreateCommand


                command.CommandText = "PRAGMA key = " & sqlLitePragmaPw
                command.ExecuteNonQuery()

                command.CommandText = " " & sqLiteVerTabName
                command.ExecuteNonQuery()

                ' A statement that throws stops the loop. Statements before it stay applied and
                ' the ones after it are never run.
                For i = 0 To liCommands.Count - 1
                    command.CommandText = liCommands.Item(i).ToString
                    ' Row counts from ExecuteNonQuery are not collected.
                    command.ExecuteNonQuery()
                Next

            End Using
        Catch ex As Exception
            ' The error is reported but not rethrown, so callers such as sqLiteCreateTab see the
            ' call return normally.
            clsJvErr.jvErr(ex, True, "", "", False, "")
        Finally
            ' The connection is closed and disposed whether or not a statement failed.
            sqliteCon.Close()
            sqliteCon.Dispose()
        End Try

    End Sub

#End Region


End Class
