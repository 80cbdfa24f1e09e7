Option Strict On
Option Explicit On
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Windows.Forms
Imports System.Threading
Imports lorreVel.JvSql

''' <summary>
''' Data access class for querying and persisting database records using <see cref="DatenbankVerbindung"/>.
''' </summary>
Public Class DBDaten

    Public Shared Anzahl As Double = 0

    Private datenAdapter As DbDataAdapter
    Private datenTabelle As DataTable
    Private dbVerbindung As DatenbankVerbindung
    Private zeilenAnzahl As Integer
    Private commandBuilder As DbCommandBuilder
    Private konfliktTabelle As DataTable
    Private letztesKommando As String = ""
    Private zusatzTabelle As DataTable

    ''' <summary>
    ''' An event indicating that the main program should be exiting.
    ''' </summary>
    Public Event ProgBeenden()
    ''' <summary>
    ''' Gets or sets the database connection used for SQL operations.
    ''' </summary>
    Public Property Verbindung() As DatenbankVerbindung
        Get
            Verbindung = dbVerbindung
        End Get
        Set(ByVal values As DatenbankVerbindung)
            dbVerbindung = values
        End Set
    End Property
    ''' <summary>
    ''' Gets the current data table containing the results of the last query.
    ''' </summary>
    Public ReadOnly Property Tabelle() As DataTable
        Get
            Tabelle = datenTabelle
        End Get
    End Property
    ''' <summary>
    ''' Gets the total number of rows in the current result set.
    ''' </summary>
    Public ReadOnly Property AnzahlZeilen() As Integer
        Get
            AnzahlZeilen = zeilenAnzahl
        End Get
    End Property
    ''' <summary>
    ''' Instantiates a DBDaten object and sets the connection.
    ''' </summary>
    ''' <param name="DBVerb">The database connection to use for data access.</param>
    Public Sub New(ByVal DBVerb As DatenbankVerbindung)
        dbVerbindung = DBVerb
        datenTabelle = Nothing
        zeilenAnzahl = 0
    End Sub
    ''' <summary>
    ''' Instantiates a DBDaten object with default properties.
    ''' <para>In order to actually use it, a <see cref="DatenbankVerbindung"/> must be set on its <see cref="Verbindung"/> property.</para>
    ''' </summary>
    Public Sub New()
        dbVerbindung = Nothing
        datenTabelle = Nothing
        zeilenAnzahl = 0
    End Sub
    ''' <summary>
    ''' Queries data from the database according to the supplied SQL command.
    ''' </summary>
    ''' <param name="Kommando">The SQL query.</param>
    ''' <param name="KeyHolen">Whether or not to retrieve key and constraint information from the database.</param>
    ''' <param name="bMitKonflikt">Whether to keep a copy of the loaded rows for conflict handling.</param>
    ''' <returns>Returns true if the retrieval was successful, false otherwise.</returns>
    Public Function HoleDaten(ByVal Kommando As String, Optional ByVal KeyHolen As Boolean = True, Optional ByVal bMitKonflikt As Boolean = False) As Boolean

        Try

            HoleDaten = True

            ' Disposes the previous table, so any reference taken from Tabelle before this call
            ' now points to a disposed table.
            If Tabelle IsNot Nothing Then
                Tabelle.Dispose()
                datenTabelle = Nothing
            End If

            ' Wenn Select zugeschnitten wird (z.B. eine Spalte wird ausgelassen), dann keine Key-Spalten holen!
            If Kommando.ToLower.Contains(My.u.me(22695)) Then KeyHolen = False
            ' Wenn eine Funktion im Select verwendet wird dann keine Key-Spalte holen!
            If Kommando.ToLower.Contains(My.u.me(22688)) Then KeyHolen = False

            If dbVerbindung Is Nothing Then
                Return False
            Else
                pfcServername(Kommando)
                ' 2.12.2017 für Filter nach Datum die nötigen Parameter eintragen:

                Dim DateFilter As New List(Of Date)
                holeDateParameter(Kommando, DateFilter)
                auspunktpunkt(Kommando)
                If dbVerbindung.DBType = My.u.me(24644) Then
                    ' Same six replacements as in pfcSqlCmd, which applies them without this
                    ' check.
                    If Kommando.Contains(My.u.me(22698)) = False Then
                        Kommando = Kommando.Replace(My.u.me(22671), My.u.me(14835))
                        Kommando = Kommando.Replace(My.u.me(22665), My.u.me(10825))
                        Kommando = Kommando.Replace(My.u.me(22674), My.u.me(14835))
                        Kommando = Kommando.Replace(My.u.me(22684), My.u.me(10825))
                        Kommando = Kommando.Replace(My.u.me(22681), My.u.me(14835))
                        Kommando = Kommando.Replace(My.u.me(22755), My.u.me(10825))

                    End If
                End If
                If dbVerbindung.Verbindung Is Nothing Then
                    Return False
                Else
                    If dbVerbindung.IstVerbunden Then

                        ' Verschiedene Typen von Datenadaptern
                        datenAdapter = dbVerbindung.sqlFac.reDA(dbVerbindung.DBType)
                        ' Datenadapter mit SQL-Kommando initialisieren

                        datenAdapter.SelectCommand = dbVerbindung.sqlFac.reCommand(dbVerbindung.DBType)
                        datenAdapter.SelectCommand.CommandText = Kommando
                        Dim i As Integer = 1
                        For Each datum As Date In DateFilter
                            Dim dbDatParam As New SqlParameter
                            ' Numbering starts at 1 in the same order in which holeDateParameter
                            ' filled DateFilter, so the nth date binds to the nth name. DateFilter
                            ' stays empty for the OleDb type.
                            dbDatParam.ParameterName = My.u.me(22764) & i.ToString
                            dbDatParam.SqlDbType = SqlDbType.DateTime
                            dbDatParam.Value = datum
                            datenAdapter.SelectCommand.Parameters.Add(dbDatParam)
                            i = i + 1
                        Next
                        datenAdapter.SelectCommand.Connection = dbVerbindung.Verbindung
                        ' !!!! Wichtig: Command auch für alle anderen setzen!
                        ' !!!! Ansonsten gehen alle anderen ins Gehege
                        dbVerbindung.sqlFac.reBuilder(dbVerbindung.DBType).DataAdapter = datenAdapter

                        ' Verhindern, daß Timestamps geandert werden---
                        datenAdapter.AcceptChangesDuringFill = True
                        ' Filled rows are accepted and arrive Unchanged, so a following Update
                        ' sends only edits made after the fill.
                        datenAdapter.FillLoadOption = LoadOption.PreserveChanges
                        datenAdapter.AcceptChangesDuringUpdate = True

                        ' Neues DataTable ****************************************
                        datenTabelle = New DataTable

                        ' Polls every 50 ms, with no limit, while the connection is fetching or
                        ' executing.
                        While Verbindung.Verbindung.State = ConnectionState.Fetching Or
                                Verbindung.Verbindung.State = ConnectionState.Executing
                            Thread.Sleep(50)
                        End While

                        ' Liest das Schema-Informationen
                        If KeyHolen Then
                            ' Without AddWithKey the fill sets no primary key and no
                            ' AutoIncrement. The command builder then has no key for UPDATE and
                            ' DELETE, and the RowUpdated handlers see Columns(0).AutoIncrement as
                            ' false and do nothing.
                            datenAdapter.MissingSchemaAction = MissingSchemaAction.AddWithKey
                        End If


                        ' Reopens a closed or broken connection once and checks it again after 200
                        ' ms. If it is still unusable, the method returns False while Tabelle
                        ' holds the new empty table.
                        If Verbindung.Verbindung.State = ConnectionState.Broken Or
                        Verbindung.Verbindung.State = ConnectionState.Closed Then
                            Verbindung.Verbindung.Open()
                            Thread.Sleep(200)
                            If Verbindung.Verbindung.State = ConnectionState.Broken Or
                        Verbindung.Verbindung.State = ConnectionState.Closed Then
                                MsgBox(My.u.me(22769), MsgBoxStyle.Information, My.u.me(14732))
                                Return False
                            End If
                        End If
                        datenAdapter.Fill(datenTabelle)

                        ' Nach Query wieder auf leer setzen +++++++++++++++
                        letztesKommando = ""
                        konfliktTabelle = Nothing
                        ' Same text test that switched KeyHolen off above. When it matches, no
                        ' command builder is kept, so Speichern skips the update and returns -1
                        ' for this table.
                        If Kommando.ToLower.Contains(My.u.me(22695)) Then
                            commandBuilder = Nothing
                        Else
                            ' Datenbank Commandobuilder
                            commandBuilder = dbVerbindung.sqlFac.reBuilder(dbVerbindung.DBType)

                            ' Datenadapter festlegen
                            commandBuilder.DataAdapter = datenAdapter
                            ' With OverwriteChanges the generated UPDATE and DELETE match rows by
                            ' key columns only, so the last save wins. SetAllValues False limits
                            ' UPDATE to the changed columns.
                            commandBuilder.ConflictOption = ConflictOption.OverwriteChanges

                            commandBuilder.SetAllValues = False
                            ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                            ' AutoIncrement installieren: (bessere Lösung als RowUpdating)

                            ' Eventhandler für AutoIncrement-Feld 
                            If KeyHolen Then

                                If dbVerbindung.DBType.ToUpper = My.u.me(15879) Then
                                    AddHandler CType(datenAdapter, OleDb.OleDbDataAdapter).RowUpdated, New OleDb.OleDbRowUpdatedEventHandler(AddressOf RowUpdatedOle)
                                End If
                                If dbVerbindung.DBType.ToUpper = My.u.me(24644) Then
                                    AddHandler CType(datenAdapter, SqlClient.SqlDataAdapter).RowUpdated, New SqlClient.SqlRowUpdatedEventHandler(AddressOf RowUpdatedSQL)
                                End If
                            End If

                            ' Datei mit Alles Daten
                            If Kommando.Contains(My.u.me(2684)) = False And
                        String.Equals(dbVerbindung.DBType.ToUpper, My.u.me(24644)) And bMitKonflikt = True Then
                                If konfliktTabelle Is Nothing Then
                                    ' Clone copies only the schema, so the loop copies the values.
                                    ' The copy keeps the rows as loaded, all in Added state.
                                    konfliktTabelle = datenTabelle.Clone
                                End If

                                For Each Zeile As DataRow In datenTabelle.Rows
                                    Dim Newrow As DataRow

                                    ' für alle Daten
                                    Newrow = konfliktTabelle.NewRow
                                    For a As Integer = 0 To datenTabelle.Columns.Count - 1
                                        Newrow.Item(a) = Zeile.Item(a)
                                    Next
                                    konfliktTabelle.Rows.Add(Newrow)
                                Next
                                letztesKommando = Kommando
                            End If
                        End If

                        ' Set only after a successful fill. The not-connected branch leaves the
                        ' previous count.
                        zeilenAnzahl = datenTabelle.Rows.Count

                    Else
                        HoleDaten = False
                    End If
                End If

            End If


        Catch ex As SqlException

            clsJvErr.jvErr(ex, True, Kommando, "", True, Environment.StackTrace)

            ' Spezielle Fehlerbehandlung für SQLServer ab Express Edition
            If ex.InnerException IsNot Nothing Then
                Dim innerSql As SqlException = TryCast(ex.InnerException, SqlException)
                ' An inner error number of 1225 or 2, or matching text, shows a message and stops
                ' the program through BeendenClasse. pfcSqlCmd reacts only to 1225.
                If (innerSql IsNot Nothing AndAlso (innerSql.Number = 1225 Or innerSql.Number = 2)) Or
                           ex.ToString.Contains(My.u.me(22652)) Then


                    MsgBox(My.u.me(22608),
                       MsgBoxStyle.Information, My.u.me(14732))

                    Dim beend As New BeendenClasse
                    beend.Stoppen()

                End If
            End If

            zeilenAnzahl = 0
            Return False
        Catch ex As Exception
            If dbVerbindung.DBType = My.u.me(15879) Then

            End If

            clsJvErr.jvErr(ex, True, Kommando, "", True, Environment.StackTrace)
            zeilenAnzahl = 0
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Get wwServerInfo from Database.
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function getWwServerInfo() As DataRow

        Dim infoZeile As DataRow = Nothing
        Try

            Dim db As New DatenbankVerbindung(My.u.me(24644))
            db.Verbinden(My.u.me(23503), "", False, True, True)
            Dim daten As New DBDaten(db)

            ' When the first command fails the second one runs, and the query is loaded either
            ' way.
            If daten.pfcSqlCmd(My.u.me(23508), False) = False Then
                daten.pfcSqlCmd(My.u.me(23341), False)
            End If
            daten.HoleDaten(My.u.me(23508), True)

            ' When the column is missing it is added and the table is loaded again, so the row
            ' returned in this call has the column.
            If daten.Tabelle.Columns.Contains(My.u.me(25525)) = False Then
                daten.pfcSqlCmd(My.u.me(23173), False)
                daten.HoleDaten(My.u.me(23508), True)
            End If


            ' Nothing is returned unless exactly one row was loaded. A failed load leaves Tabelle
            ' as Nothing, and the exception that follows is caught.
            If daten.Tabelle.Rows.Count = 1 Then
                infoZeile = daten.Tabelle.Rows(0)

            End If

            Return infoZeile
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, My.u.me(14835))
        End Try
        Return infoZeile
    End Function

    Public Shared Function setWwServerInfo(ByVal iniPath As String, ByVal LocMacIsSeverer As Boolean) As Integer
        Dim AnzahlSave As Integer = -1 ' -1 = Fehler beim Speichern

        Try
            Dim db As New DatenbankVerbindung(My.u.me(24644))
            db.Verbinden(My.u.me(23503), "", False, True, True)
            Dim daten As New DBDaten(db)
            daten.HoleDaten(My.u.me(23508), True)
            For Each alteZeile As DataRow In daten.Tabelle.Select()
                alteZeile.Delete()
            Next
            daten.Speichern()
            Dim rowwwServerInfo As DataRow = daten.Tabelle.Rows.Add

            If LocMacIsSeverer Then
                rowwwServerInfo(My.u.me(23242)) = iniPath
                rowwwServerInfo(My.u.me(23250)) = My.Computer.Name.ToString
                ' wir laufen auf einem Client der den lokalen Serverpfad verwendet,
                ' deswegen Servername extrahieren
            Else
                Dim servername As String = clsLic.getSrvNmeFrmStrtpPth(Windows.Forms.Application.StartupPath)

                ' Names shorter than 3 characters, including an empty one, end the function before
                ' saving.
                If servername = "" Or servername.Length < 3 Then
                    Exit Function
                End If
                rowwwServerInfo(My.u.me(23242)) = iniPath
                rowwwServerInfo(My.u.me(23250)) = servername
            End If


            Dim sqlBCPPath As String = SQLWerte.getSqlBcpDir()

            rowwwServerInfo(My.u.me(25525)) = sqlBCPPath
            ' Speichern returns 0 when the adapter update succeeded and -1 otherwise, and that
            ' value is passed on.
            AnzahlSave = daten.Speichern()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, My.u.me(14835))
        End Try
        Return AnzahlSave
    End Function

    Public Shared Function checkServerName() As String
        Dim serverName As String = ""
        Try
            Dim db As New DatenbankVerbindung(My.u.me(24644))
            db.Verbinden(My.u.me(24640), "", False, True, True)
            Dim daten As New DBDaten(db)
            daten.HoleDaten(My.u.me(23256), True)

            If daten.Tabelle.Rows.Count = 1 Then
                ' Returns the stored name only when it differs from the connected server name. An
                ' empty result means the names match or the query did not give exactly one row.
                If daten.Tabelle.Rows(0)(My.u.me(1638)).ToString <> db.Servername Then
                    serverName = daten.Tabelle.Rows(0)(My.u.me(1638)).ToString
                End If
            End If
            Return serverName
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, My.u.me(14835))
        End Try
        Return serverName
    End Function
    Public Shared Function setServerName() As Boolean
        Dim erfolgreich As Boolean = True
        Try
            Dim db As New DatenbankVerbindung(My.u.me(24644))
            db.Verbinden(My.u.me(24640), "", False, True, True)
            Dim serverName As String = ""
            Dim daten As New DBDaten(db)
            daten.HoleDaten(My.u.me(23102), True)

            If daten.Tabelle.Rows.Count = 1 Then
                serverName = daten.Tabelle.Rows(0)(My.u.me(1638)).ToString
            End If
            erfolgreich = daten.pfcSqlCmd(My.u.me(23066) & serverName & My.u.me(11401), False)
            If erfolgreich Then
                ' The second command runs only when the first one succeeded.
                erfolgreich = daten.pfcSqlCmd(My.u.me(23158) & db.Servername & My.u.me(23109), False)
            End If
            Return erfolgreich
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, My.u.me(14835))
        End Try
        Return erfolgreich
    End Function
    ''' <summary>
    ''' Query the database server for the default SQL language
    ''' </summary>
    ''' <returns>The default SQL language on the database server</returns>
    Public Shared Function HoleSQLSprache() As String
        Dim sqlSprache As String = ""
        Try
            Dim db As New DatenbankVerbindung(My.u.me(24644))
            db.Verbinden(My.u.me(24640), "", False, True, True)
            Dim daten As New DBDaten(db)
            daten.HoleDaten(My.u.me(23112), True)

            ' With no rows, Rows(0) throws, the catch logs it and "" is returned.
            sqlSprache = daten.Tabelle.Rows(0).Item(0).ToString()
            Return sqlSprache
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, My.u.me(14835))
        End Try
        Return sqlSprache
    End Function
    ''' <summary>
    ''' Sets the SQL language to the supplied parameter
    ''' </summary>
    ''' <param name="sprache">The SQL language to set.</param>
    Public Shared Sub SetzeSQLSprache(ByVal sprache As String)
        Try
            Dim db As New DatenbankVerbindung(My.u.me(24644))
            db.Verbinden(My.u.me(24640), "", False, True, True)
            Dim daten As New DBDaten(db)
            daten.pfcSqlCmd(My.u.me(21926) & sprache, False)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, My.u.me(14835))
        End Try
    End Sub
    ''' <summary>
    ''' Adjusts server and database names within the SQL command for SQL Server.
    ''' </summary>
    ''' <param name="sql">The command text to adjust</param>
    Private Sub pfcServername(ByRef sql As String)

        ' Servername einstellen

        Select Case dbVerbindung.DBType
            Case My.u.me(24644)
                Dim pos1 As Integer = sql.IndexOf(dbVerbindung.Servername & My.u.me(21928))

                ' A match at index 0 is not handled.
                If pos1 > 0 Then
                    ' Adds the name length plus 2, which presumes the searched suffix is two
                    ' characters long. With server name "SRV" found at 10, the database name
                    ' starts at 15. If no terminator follows, p2 is -1 and Substring throws, and
                    ' HoleDaten's catch logs it and returns False.
                    Dim p1 As Integer = pos1 + dbVerbindung.Servername.Length + 2
                    Dim p2 As Integer = sql.IndexOf(My.u.me(14908), p1)
                    Dim DBNme As String = sql.Substring(p1, p2 - p1)
                    If Not String.Equals(DBNme.ToUpper, My.u.me(22809)) AndAlso dbVerbindung.sqlFac.mereadstringList.Contains(DBNme) Then
                        Dim m As String = dbVerbindung.Servername & My.u.me(21928)
                        ' Replace changes every occurrence of server name plus suffix, not only
                        ' the one that was checked.
                        sql = sql.Replace(m, m & My.u.me(21943) & CStr(My.Application.Info.Version.Major) &
                                                                 My.u.me(21951))
                    End If
                End If

                pos1 = sql.IndexOf(My.u.me(2579))

                If pos1 > 0 Then
                    sql = sql.Replace(My.u.me(21892) & dbVerbindung.Servername, dbVerbindung.Servername)

                    If dbVerbindung.AnwenderDBName Is Nothing Then
                        sql = sql.Replace(My.u.me(21899), My.u.me(21964) & CStr(My.Application.Info.Version.Major) &
                                                             My.u.me(21956))
                    Else
                        sql = sql.Replace(My.u.me(21899), My.u.me(22008) & dbVerbindung.AnwenderDBName &
                                                             My.u.me(21956))
                    End If

                End If

                sql = sql.Replace(My.u.me(21970), My.u.me(21978))

                sql = sql.Replace(My.u.me(21798), My.u.me(21793))
        End Select
    End Sub

    ''' <summary>
    ''' Replaces separators that stand between two letters within the SQL command.
    ''' </summary>
    ''' <param name="sql">The SQL command to process</param>
    Private Sub auspunktpunkt(ByRef sql As String)
        Try
            Dim pos1 As Integer = sql.IndexOf(My.u.me(11401))
            ' Separators at index 0 or 1, or in the last two characters, are not examined, and
            ' reaching one ends the loop. Only ASCII letters A to Z and a to z count, so umlauts
            ' and digits do not.
            While pos1 < sql.Length - 2 And pos1 > 1

                Dim da As Boolean = False
                If Asc(sql(pos1 - 1)) > 64 And Asc(sql(pos1 - 1)) < 91 Then da = True
                If Asc(sql(pos1 - 1)) > 96 And Asc(sql(pos1 - 1)) < 123 Then da = True

                Dim dd As Boolean = False
                If Asc(sql(pos1 + 1)) > 64 And Asc(sql(pos1 + 1)) < 91 Then dd = True
                If Asc(sql(pos1 + 1)) > 96 And Asc(sql(pos1 + 1)) < 123 Then dd = True

                If da And dd Then
                    ' Treats the separator as one character. For "ab", a separator and "cd", the
                    ' separator at index 2 has letters at 1 and 3, so it is replaced.
                    sql = sql.Substring(0, pos1) & My.u.me(21805) & sql.Substring(pos1 + 1, sql.Length - pos1 - 1)
                End If
                pos1 = sql.IndexOf(My.u.me(11401), pos1 + 2)


            End While
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, sql, "", False, Environment.StackTrace)
        End Try

    End Sub


    ' 4.2.2018///////////////////////////////////////////////////////////////////
    Private Sub holeDateParameter(ByRef Sql As String, ByVal lst As List(Of Date))
        Try
            ' For the OleDb connection type no parameters are built, and date literals stay in the
            ' command text.
            If dbVerbindung.DBType = My.u.me(15879) Then Return
            Dim txt As String = ""
            Dim Erg As String = ""

            Dim pos As Integer = Sql.IndexOf(My.u.me(21800))

            Dim pos2 As Integer = Sql.IndexOf(My.u.me(21800), pos + 1)
            If pos2 < 0 Then Return
            Dim pos3 As Integer = pos2 - pos
            ' The first two delimiters must be 8 to 20 characters apart, otherwise the text is
            ' left as it is and no parameters are built. A first delimiter at 10 and a second at
            ' 21 gives 11, so parsing goes on.
            If pos3 > 20 Or pos3 < 8 Then Return

            Dim DateFItNme As Integer = 1

            ' Finden und lesen
            While pos > 0

                txt = Sql.Substring(pos, 1)

                For i As Integer = pos + 1 To Sql.Length - 1
                    If String.Equals(Sql.Substring(i, 1), My.u.me(21800)) Then Exit For
                    txt = txt & Sql.Substring(i, 1)
                Next
                txt = txt & My.u.me(21800)

                ' Suche ersten /-Eintrag in.netDatum


                ' Trennung von Datum
                Dim mpos As Integer = -1
                Dim posTagStart As Integer = 1
                Dim posTagEnde As Integer
                Dim posMonatStart As Integer
                Dim posMonatEnde As Integer
                Dim posJahrStart As Integer
                ' Asc 47 is the slash. The day runs from index 1, just after the opening
                ' delimiter, to before the first slash. The month lies between the two slashes,
                ' and the year is the four characters after the second slash.
                For i As Integer = 0 To txt.Length - 1
                    If Asc(txt(i)) = 47 And mpos = -1 Then
                        posTagEnde = i - 1
                        mpos = i
                        posMonatStart = i + 1
                    ElseIf Asc(txt(i)) = 47 And mpos > -1 Then
                        posMonatEnde = i - 1
                        posJahrStart = i + 1
                        Exit For
                    End If

                Next

                Dim spos As Integer
                Dim sdate As String
                If txt.Length > 13 Then
                    spos = txt.IndexOf(My.u.me(14908))
                    sdate = txt.Substring(spos, 9)
                End If


                If txt.Length > 9 Then
                    Dim jahr As String = txt.Substring(posJahrStart, 4)
                    Dim test As Integer = Integer.Parse(jahr)
                    ' Years below 1900 or above 2050 are swapped for fixed values before parsing.
                    ' A non-numeric year makes Integer.Parse throw. The catch then logs, literals
                    ' already handled stay replaced, and lst keeps their dates.
                    If test < 1900 Then jahr = My.u.me(21814)
                    If test > 2050 Then jahr = My.u.me(21811)

                    ' Reorders the literal's day, month and year into month, day, year for parsing
                    ' with a fixed culture. For a literal reading 25/12/2019 inside its
                    ' delimiters, day is "25", month "12" and year "2019", and Erg is "12", "25"
                    ' and "2019" joined by the separator.
                    Erg = txt.Substring(posMonatStart, posMonatEnde - posMonatStart + 1) & My.u.me(9671) & txt.Substring(posTagStart, posTagEnde - posTagStart + 1) & My.u.me(9671) & jahr

                    Dim stlp As Integer = txt.IndexOf(My.u.me(2630))
                    Dim zeit As String
                    If stlp > -1 Then
                        ' The time is read as 8 characters starting two before the marker.
                        zeit = txt.Substring(stlp - 2, 8)
                        Erg = Erg & My.u.me(14908) & zeit
                    End If
                    Dim neuedate As Date = Date.Parse(Erg, New System.Globalization.CultureInfo(My.u.me(21820)))
                    lst.Add(neuedate)

                    ' Every occurrence of the same literal gets one parameter name, so identical
                    ' literals share one parameter and one list entry. The counter starts at 1 and
                    ' rises in list order, which must stay in step with the parameter numbering in
                    ' HoleDaten.
                    Sql = Sql.Replace(txt, My.u.me(21766) & CStr(DateFItNme)) 'Formatierung des neuen Textes

                    DateFItNme = DateFItNme + 1

                    ' Restarts the search at the beginning, because positions after the
                    ' replacement have shifted.
                    pos = Sql.IndexOf(My.u.me(21800))
                Else
                    pos = Sql.IndexOf(My.u.me(21800), pos + 1)
                End If
            End While
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, Sql, "", False, Environment.StackTrace)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the changes of the currently loaded table back to the database, using the data adapter
    ''' </summary>
    ''' <param name="Formname">Not used.</param>
    ''' <param name="TransAkt">Not used.</param>
    ''' <returns>0 if the data adapter update succeeded, -1 otherwise.</returns>
    Public Function Speichern(Optional ByVal Formname As String = "",
        Optional ByVal TransAkt As DbTransaction = Nothing) As Integer


        Speichern = -1
        Try
            If Not dbVerbindung Is Nothing Then


                ' +++
                ' Variante2 mit Datenadapter und Data-Command
                If commandBuilder IsNot Nothing And datenAdapter IsNot Nothing Then
                    While dbVerbindung.Verbindung.State = ConnectionState.Fetching Or
                            dbVerbindung.Verbindung.State = ConnectionState.Executing
                        Thread.Sleep(50)
                    End While
                    Try
                        datenAdapter.Update(datenTabelle)
                        ' Set only when Update did not throw.
                        Speichern = 0
                    Catch ex As Exception
                        MsgBox(My.u.me(21771))
                    End Try

                End If

                If String.Equals(dbVerbindung.DBType.ToUpper, My.u.me(24644)) Then
                    If Not datenTabelle Is Nothing Then
                        ' After each save on the SQL Server type, the copy of loaded rows is
                        ' replaced by an empty clone. Conflict data from HoleDaten therefore
                        ' covers only the state before the first save.
                        konfliktTabelle = datenTabelle.Clone

                    End If
                End If
            End If


        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Environment.StackTrace)
        End Try
    End Function

    ''' <summary>
    ''' Event-handler method to retrieve auto-generated values (with autoincrement fields) after inserting a row into an Access database
    ''' </summary>
    ''' <param name="sender">Sender object</param>
    ''' <param name="e">The event args</param>
    ''' <remarks>Note that only the first auto-number field is set!</remarks>
    Private Sub RowUpdatedOle(ByVal sender As Object, ByVal e As OleDb.OleDbRowUpdatedEventArgs)

        Try

            ' Falls ein Autoincrement-Feld vorhanden ist
            If datenTabelle.Columns(0).AutoIncrement Then
                ' Neuer Autoincrement-Wert aktualisieren

                If e.Status = UpdateStatus.Continue And e.StatementType = StatementType.Insert Then
                    Dim command As DbCommand = dbVerbindung.sqlFac.reCommand(dbVerbindung.DBType)
                    command.CommandText = My.u.me(21862)
                    command.Connection = dbVerbindung.Verbindung
                    e.Row(datenTabelle.Columns(0).ColumnName) = command.ExecuteScalar()
                    e.Row.AcceptChanges() ' Wichtig, falsche Einträge werden durch Inserts angehängt!
                End If


            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Environment.StackTrace)
        End Try

    End Sub
    ''' <summary>
    ''' Event-handler method to retrieve auto-generated values (with autoincrement fields) after inserting a row into a SQL Server database
    ''' </summary>
    ''' <param name="sender">Sender object</param>
    ''' <param name="e">The event args</param>
    ''' <remarks>Note that only the first auto-number field is set!</remarks>
    Private Sub RowUpdatedSQL(ByVal sender As Object, ByVal e As SqlClient.SqlRowUpdatedEventArgs)
        Try
            If datenTabelle.Columns(0).AutoIncrement Then
                If e.Status = UpdateStatus.Continue And e.StatementType = StatementType.Insert Then

                    Dim command As DbCommand = dbVerbindung.sqlFac.reCommand(dbVerbindung.DBType)
                    command.CommandText = My.u.me(21862)
                    command.Connection = dbVerbindung.Verbindung
                    ' AddWithKey marks identity columns ReadOnly, and assigning to such a column
                    ' throws, so it is made writable first.
                    datenTabelle.Columns(0).ReadOnly = False
                    e.Row(datenTabelle.Columns(0).ColumnName) = command.ExecuteScalar()
                    e.Row.AcceptChanges() ' Wichtig, falsche Einträge werden durch Inserts angehängt!
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Environment.StackTrace)
        End Try
    End Sub
    ''' <summary>
    ''' Executes the supplied SQL command on the database
    ''' </summary>
    ''' <param name="strSelect">The SQL command to execute.</param>
    ''' <param name="bolSilent">true if errors should be reported silently, false (default) otherwise.</param>
    ''' <returns>True if the command was executed successfully, false if there was an error.</returns>
    Public Function pfcSqlCmd(ByVal strSelect As String, Optional ByVal bolSilent As Boolean = False) As Boolean

        Dim Com As DbCommand = Nothing
        If dbVerbindung Is Nothing Then Return False
        Try
            If dbVerbindung.DBType = My.u.me(24644) Then
                strSelect = strSelect.Replace(My.u.me(22671), My.u.me(14835))
                strSelect = strSelect.Replace(My.u.me(22665), My.u.me(10825))
                strSelect = strSelect.Replace(My.u.me(22674), My.u.me(14835))
                strSelect = strSelect.Replace(My.u.me(22684), My.u.me(10825))
                strSelect = strSelect.Replace(My.u.me(22681), My.u.me(14835))
                strSelect = strSelect.Replace(My.u.me(22755), My.u.me(10825))

            End If

            Com = dbVerbindung.sqlFac.reCommand(dbVerbindung.DBType)

            Com.CommandText = strSelect
            Com.Connection = dbVerbindung.Verbindung
            While Verbindung.Verbindung.State = ConnectionState.Fetching Or
                        dbVerbindung.Verbindung.State = ConnectionState.Executing
                Thread.Sleep(50)
            End While

            If dbVerbindung.DBType = My.u.me(24644) Then ' Meist wenn SQL
                Dim CommSql As SqlClient.SqlCommand = CType(Com, SqlClient.SqlCommand)
                ' Für Insert und update
                CommSql.CommandTimeout = 1800
            End If
            Com.ExecuteNonQuery()


            Return True
        Catch ex As SqlClient.SqlException
            clsJvErr.jvErr(ex, True, strSelect, "", True, Environment.StackTrace)

            ' Spezielle Fehlerbehandlung für SQLServer ab Express Edition
            If ex.InnerException IsNot Nothing Then
                Dim innerSql As SqlException = TryCast(ex.InnerException, SqlException)
                If innerSql IsNot Nothing AndAlso innerSql.Number = 1225 Then

                    MsgBox(My.u.me(22608),
                       MsgBoxStyle.Information, My.u.me(14732))
                    Dim beend As New BeendenClasse
                    beend.Stoppen()

                End If
            End If
        Catch ex As Exception
            ' The fourth argument is True for silent calls and for every SqlException.
            If bolSilent = True Then
                clsJvErr.jvErr(ex, True, strSelect, "", True, Environment.StackTrace)
            Else
                clsJvErr.jvErr(ex, True, strSelect, "", False, Environment.StackTrace)
            End If
            Return False
        Finally
            If Com Is Nothing = False Then
                Com.Dispose()
            End If
            Com = Nothing
        End Try

    End Function
End Class
