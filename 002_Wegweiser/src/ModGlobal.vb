' Global flags and startup helpers for choosing between OLE and SQL data access, checking licences
' and server settings, and restoring the demo database. initOle and initSql set gOLE and gSQL from
' the program version setting and add title suffixes, which they combine into " AS" when both run.
' initSql runs the licence, registry, connection and client licence checks in that order, stopping
' at the first failure. pfcGetTstDb closes the open connection and returns the test database path,
' and pfcClsTstVrs then replaces that file with its wad copy. The grid check writes a companion
' error file, and psbSetAppSettings edits the exe configuration file directly.
#Region "Option/Import-Anweisungen"
Option Explicit On
Option Strict On
Imports System.IO
Imports lorreVel
Imports lorreVel.clsStb
Imports lorreVel.clsJvErr
Imports lorreVel.clsDat
Imports lorreVel.modErrHndlg
Imports lorreVel.SQLWerte
Imports lorreVel.modShared
Imports lorreVel.modDB
Imports lorreVel.modCommands
Imports lorreVel.clsCommands
Imports lorreVel.clsString
Imports C1.Win.C1FlexGrid
Imports System.Configuration
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.Xml

#End Region

Partial Module ModGlobal

    ''' <summary>
    ''' Suffix for the wad copy of the test database, whose name is the database name without its
    ''' last four characters. pfcClsTstVrs moves that file over the database.
    ''' </summary>
    Public Const gCnstJvDmoWad As String = "_demo.wad"
    ''' <summary>
    ''' File name of the test database inside StartupPath\WegweiserDaten\Daten. pfcGetTstDb builds
    ''' the full path from it, and it is assigned outside this module.
    ''' </summary>
    Public gCnstTestDB As String
    ''' <summary>
    ''' Set by initSql: False when the version setting lacks "sql", True once that check passes,
    ''' even if a later licence or connection step fails.
    ''' </summary>
    Public gSQL As Boolean
    ''' <summary>
    ''' Set to True only by initOle and never reset in this module.
    ''' </summary>
    Public gOLE As Boolean
    ''' <summary>
    ''' Registry subkey that pfcCheckSqlLmReg reads under LocalMachine, through initSql, and writes
    ''' the ID1 to ID3 values to.
    ''' </summary>
    Public Const gCnstRegKey As String = "Software\Ellanix-Verlag\SELSARIA-Wegweiser\20170101"

    ''' <summary>
    ''' Prüft ob in den Feldern der Grid-Zeile Tabulatoren, Hochkommas oder Strichpunkte vorkommen. Für alle Tabelle außer Termine notwendig.
    ''' </summary>
    ''' <param name="datei"></param>
    ''' <param name="strKey"></param>
    ''' <param name="DasGrid"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function TesteReihenaufSemikolonoderTab(datei As String, strKey As String, DasGrid As DataGridView, Optional bSeldario As Boolean = True) As Boolean

        Dim strFehldatei As String = ""
        Dim strFehler As String = ""
        Dim bOk As Boolean = True
        Dim objSW As StreamWriter = Nothing
        Dim objFS As FileStream = Nothing
        Dim iCountRecords As Integer = 0
        Dim iCountCellerrors As Integer
        Dim iPoint As Integer
        Dim strDS As String = ""
        Dim bFirstEntry As Boolean = True

        Try
            ' Error file path comes from the export path: "C:\x\export.csv" gives
            ' "C:\x\export_Err.txt". A path without a dot makes Substring throw, which the Catch
            ' turns into a False result.
            iPoint = datei.LastIndexOf(".")
            strFehldatei = datei.Substring(0, iPoint) & "_Err.txt"
            ' FileMode.Create overwrites an earlier error file, and the writer uses the system
            ' default ANSI encoding.
            objFS = File.Open(strFehldatei, FileMode.Create, FileAccess.Write)
            objSW = New StreamWriter(objFS, System.Text.Encoding.Default)
            ' strKey is the grid column that identifies a record in the messages and also picks
            ' the record type label. An unlisted key leaves strDS empty.
            Select Case strKey
                Case "Nachname"
                    strDS = "Mitarbeiter"
                Case "AMBez"
                    strDS = "Arbeitsmittel"
                Case "GSBez"
                    strDS = "Gefahrstoffen"
                Case "SchulungNr"
                    strDS = "Schulungen"
                Case "UnterweisungsID"
                    strDS = "Unterweisungen"
                Case "Nr"
                    strDS = "Subunternehmer"
                Case "BstID"
                    ' The same key column gets a different label depending on bSeldario, which
                    ' defaults to True.
                    If bSeldario Then
                        strDS = "Baustellen"
                    Else
                        strDS = "Objekte"
                    End If
                Case "QualifNr"
                    strDS = "Qualifikationen"
                Case "RefNr"
                    strDS = "Referenten"
                Case "AMVBez"
                    ' The label depends on the global OverviewType, not on the grid passed in.
                    If OverviewType = SelectedTabNames.AMVUntersuchung Then
                        strDS = "arb.med. Vorsorgen"
                    Else
                        strDS = "Eignungsuntersuchungen"
                    End If
            End Select

            ' The header stays in strFehler until the first faulty row is written with it, because
            ' bFirstEntry stays True until then. An error file with no faulty rows therefore stays
            ' empty and is deleted afterwards.
            strFehler = "In den aufgeführten " & strDS & " Daten sind Zeichen enthalten die nicht exportiert werden können."
            strFehler &= vbCrLf & "Sie können entweder die entsprechenden Datensätze aus der Exportauswahl entfernen,"
            strFehler &= vbCrLf & "oder vor dem nächsten Exportversuch die Zeichen aus den Datensätzen Löschen."
            strFehler &= vbCrLf & vbCrLf & "Die Auflistung enthält die betroffenen Datensätze und zugehörige Felder."
            strFehler &= vbCrLf & "**********************************************************************"
            strFehler &= vbCrLf

            ' Only selected rows are checked. iCountRecords counts selected rows only, so "Im 3ten
            ' Datensatz" means the third selected row, not the third grid row.
            For Each tmpRow As DataGridViewRow In DasGrid.Rows
                If tmpRow.Selected = False Then Continue For

                ' After the first faulty row has been written, each row starts with empty text, so
                ' every later WriteLine holds exactly one record.
                If bFirstEntry = False Then strFehler = "" 'nach jeder Zeile oder nach Kopf zurücksetzen
                iCountCellerrors = 0
                iCountRecords += 1
                ' Each cell is tested for semicolon, tab and apostrophe in that order. The first
                ' hit in a row adds the record heading, and later hits in the same row are joined
                ' with ", ".
                For Each tmpcell As DataGridViewCell In tmpRow.Cells
                    Dim tmpValue = tmpcell.Value
                    ' Cells whose Value is Nothing are skipped. All other values are tested
                    ' through ToString.
                    If tmpcell.Value Is Nothing Then Continue For
                    If tmpcell.Value.ToString.Contains(";") Then
                        If iCountCellerrors < 1 Then
                            If strKey = "" Then
                                strFehler &= vbCrLf & "Im " & iCountRecords.ToString & "ten Datensatz im Feld/den Feldern:"
                            Else
                                ' The heading reads the key column of the same row. If that column
                                ' is missing or its value is Nothing, the exception ends the whole
                                ' check with False.
                                strFehler &= vbCrLf & "Im " & strDS & "datensatz '" & tmpRow.Cells(strKey).Value.ToString & "' im Feld/den Feldern:"
                            End If

                            ' Only semicolon entries put the value in double quotes. Tab and
                            ' apostrophe entries show it bare.
                            strFehler &= vbCrLf & vbTab & "Strichpunkt in " & vbTab & DasGrid.Columns.Item(tmpcell.ColumnIndex).Name & " ist Wert: """ & tmpcell.Value.ToString & """"
                        Else
                            strFehler &= ", " & vbCrLf & vbTab & "Strichpunkt in " & vbTab & DasGrid.Columns.Item(tmpcell.ColumnIndex).Name & " ist Wert: """ & tmpcell.Value.ToString & """"
                        End If

                        iCountCellerrors = iCountCellerrors + 1
                    End If
                    If tmpcell.Value.ToString.Contains(vbTab) Then
                        If iCountCellerrors < 1 Then
                            If strKey = "" Then
                                strFehler &= vbCrLf & "Im " & iCountRecords.ToString & "ten Datensatz im Feld/den Feldern:"
                            Else
                                strFehler &= vbCrLf & "Im " & strDS & "datensatz '" & tmpRow.Cells(strKey).Value.ToString & "' im Feld/den Feldern:"
                            End If

                            strFehler &= vbCrLf & vbTab & "Tabulator in " & vbTab & DasGrid.Columns.Item(tmpcell.ColumnIndex).Name & " " & "ist Wert: " & tmpcell.Value.ToString
                        Else
                            strFehler &= ", " & vbCrLf & vbTab & "Tabulator in " & vbTab & DasGrid.Columns.Item(tmpcell.ColumnIndex).Name & " " & "ist Wert: " & tmpcell.Value.ToString
                        End If
                        iCountCellerrors = iCountCellerrors + 1
                    End If
                    If tmpcell.Value.ToString.Contains("'") Then
                        If iCountCellerrors < 1 Then
                            If strKey = "" Then
                                strFehler &= vbCrLf & "Im " & iCountRecords.ToString & "ten Datensatz im Feld/den Feldern:"
                            Else
                                strFehler &= vbCrLf & "Im " & strDS & "datensatz '" & tmpRow.Cells(strKey).Value.ToString & "' im Feld/den Feldern:"
                            End If

                            strFehler &= vbCrLf & vbTab & "Hochkomma in " & vbTab & DasGrid.Columns.Item(tmpcell.ColumnIndex).Name & " " & "ist Wert: " & tmpcell.Value.ToString
                        Else
                            strFehler &= ", " & vbCrLf & vbTab & "Hochkomma in " & vbTab & DasGrid.Columns.Item(tmpcell.ColumnIndex).Name & " " & "ist Wert: " & tmpcell.Value.ToString
                        End If
                        iCountCellerrors = iCountCellerrors + 1
                    End If
                Next
                ' A row with a semicolon in two cells gives one heading and two entries, and all
                ' of it goes out in a single WriteLine.
                If iCountCellerrors > 0 Then             'Für genau diesen Datensatz mit iCountCellerrors Zellenfehlern
                    bOk = False
                    objSW.WriteLine(strFehler)
                    bFirstEntry = False
                End If
            Next
        Catch ex As Exception
            bOk = False
            ' Any exception, including one from the file open or the key lookup, makes the check
            ' fail.
            jvErr(ex, True, "", "", False, "0")
        Finally
            ' Both objects are closed in Finally so the next block can delete or open the file.
            If objSW IsNot Nothing Then objSW.Close()
            If objFS IsNot Nothing Then objFS.Close()
        End Try

        Try
            ' If the first block fails before any faulty row is written, bOk is False and the
            ' error file is opened.
            If bOk = True Then
                ' A clean check leaves no error file behind.
                File.Delete(strFehldatei)
            Else
                ' On failure the error file is opened so the user sees the listed records.
                OpenDoc(strFehldatei)
            End If

        Catch ex As Exception
            jvErr(ex, True, "", "", False, "0")
        End Try
        ' True only when no selected cell held any of the three characters and no exception
        ' occurred.
        Return bOk

    End Function

    ''' <summary>
    ''' The OLE mode depends only on "ole" in the version setting. It creates three OLE connection
    ''' objects and adds " A" to the title, which initSql checks later to add "S" without a space.
    ''' </summary>
    Private Sub initOle()
        If My.Settings.appProgramVersion.Contains("ole") = True Then
            gOLE = True
            OLEDatenbank = New DatenbankVerbindung("OLE")
            DATBAUOLENEU = New DatenbankVerbindung("OLE")
            DATBAUNEU = New DatenbankVerbindung("OLE")

            frmMain.Text = frmMain.Text & " A"
        End If
    End Sub

    ''' <summary>
    ''' Compares registry values, named after the current machine name, CPU id and MAC address, with
    ''' those identities after decrypting each stored value. Index 0 of the array is unused.
    ''' </summary>
    Public Function pfcCheckSqlLmReg(regKeyWw As RegistryKey) As Boolean
        Try
            Dim keyExistsNot As Boolean = False
            Dim regValNotMeeting As Boolean = True

            Dim arrsKeywNames(3) As String
            arrsKeywNames(1) = My.Computer.Name
            arrsKeywNames(2) = clsIds.getCPU_ID()
            arrsKeywNames(3) = clsIds.getMacAddress
            ' The identities are stored in LicenseInfo whatever the registry holds.
            AppGlobals.LicenseInfo.myName = arrsKeywNames(1)
            AppGlobals.LicenseInfo.cpuId = arrsKeywNames(2)
            AppGlobals.LicenseInfo.mac = arrsKeywNames(3)

            ' keyExistsNot is set if the key is Nothing or any value is missing. regValNotMeeting
            ' starts True and turns False as soon as one decrypted value differs.
            For i = 1 To 3
                If regKeyWw IsNot Nothing Then
                    Dim tmpValue = regKeyWw.GetValue(arrsKeywNames(i))
                    If tmpValue Is Nothing Then
                        keyExistsNot = True
                    Else
                        ' Example: a stored MAC value that decrypts to a different address makes
                        ' regValNotMeeting False for the rest of the loop.
                        If clsVerschl.TextEntschluesseln(tmpValue.ToString) <> arrsKeywNames(i) Then
                            regValNotMeeting = False
                        End If
                    End If
                Else
                    keyExistsNot = True
                End If
            Next

            ' When either flag is set, all three identities are written again under the fixed
            ' names ID1 to ID3, not under the identity names that were read.
            If keyExistsNot Or regValNotMeeting Then        'denn dann werden sie komplett neu eingetragen-wenn soviel, dann alle, dann gehen sicher die, die noch nicht drin sind
                clsRegistry.setKeyAndVal(gCnstRegKey, "ID1", arrsKeywNames(1), "cu")
                clsRegistry.setKeyAndVal(gCnstRegKey, "ID2", arrsKeywNames(2), "cu")
                clsRegistry.setKeyAndVal(gCnstRegKey, "ID3", arrsKeywNames(3), "cu")
            End If
            ' A missing key leaves regValNotMeeting True, so this case returns True as well as
            ' writing the values.
            Return regValNotMeeting
        Catch ex As Exception
            jvErr(ex, True, "", "", False, "0")
            ' A failure while reading, decrypting or writing returns False.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Vorbereiten der Daten und Prüfung auf vorhandene Registry Key
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function initSql() As Boolean

        Try
            '-----------------------------------------------------------------
            'There are two possibilities of sql version
            'Either "wwx.xx.xx_sql" or "wwx.xx.xx"
            '-----------------------------------------------------------------
            If My.Settings.appProgramVersion.Contains("sql") = False Then
                ' Without "sql" the caller continues in non-SQL mode and gets True. None of the
                ' licence checks below run.
                gSQL = False
                Return True
            End If
            gSQL = True 'ab hier kann ja SQL verwendet werden!
            ' The logout button is shown only while a debugger is attached.
            If Debugger.IsAttached Then
                frmMain.btnLogout.Visible = True
            End If
            clsLicense.getLocMacType() 'hier prüfen, ob der Hostname zum MAC gehört, außer bei VM (dann wäre der eine PC Server!) - is sowieso nur für sql relevant
            If clsLicense.getIniPath(False) = "" Then Return False 'Pfad zur ini-Datei suchen; ist hier immer, wegen sql
            If clsLicense.chkIniVersion(False) = False Then Return False 'Versionskompability checken

            ' If the customer key check fails, setting the key is tried once, and only a failed
            ' set ends startup.
            If clsLicense.checkCstKeyExt = False Then
                If clsLicense.setCstKey = False Then
                    MsgBox("Keine gültige Kundennummer, oder Kundennummer kann nicht geschrieben werden." & vbCrLf & "Das Programm wird beendet", , "Lizenzierung ungültig")
                    Return False
                End If
            End If

            If clsLicense.checkLicKey = False Then
                MsgBox("Kein gültiger Lizenzschlüssel vorhanden. Ohne gültigen Lizenzschlüssel kann der Wegweiser nicht gestartet werden!" & vbCrLf & "Das Programm wird beendet", , "Lizenzierung ungültig")
                Return False
            End If

            '-----------------------------------------------------------------
            'Check the registry entries of the server
            '-----------------------------------------------------------------
            If SQLWerte.locMacIsWwServer = True Then
                ' The key is opened read-only. A missing subkey gives Nothing, which
                ' pfcCheckSqlLmReg handles by writing the values, and its result is ignored here.
                Dim tstRegKey As RegistryKey = Registry.LocalMachine.OpenSubKey(gCnstRegKey, False)
                pfcCheckSqlLmReg(tstRegKey)
            End If

            '-----------------------------------------------------------------
            'Initialize SQL-Databases
            'Wenn keine Verbindung besteht, wird ein Server ausgewählt
            '-----------------------------------------------------------------
            If checkSqlConn() = False Then
                ' Exit Function returns the function's default value, False, so startup stops when
                ' the user cancels server selection.
                If setSqlConn() = False Then Exit Function
            End If

            '-----------------------------------------------------------------
            'Register the current user-license
            '-----------------------------------------------------------------
            Dim cll As Integer = clsLicense.checkClientLic(False)
            ' checkClientLic codes used here: 4 stops startup, 1 continues, and any other value
            ' opens the mode dialog. Code 3 also blocks registration below.
            If cll = 4 Then
                Return False
            Else
                If cll = 1 Then
                    'alles ist in Ordnung
                Else
                    'user license is already used on another machine,
                    Dim frmSelect As frmAuswahl = New frmAuswahl
                    Dim k As Integer
                    With frmSelect
                        .Text = "Startmodus auswählen"
                        .lblAuswahl.Text = "Der Domänen-Benutzer ist nicht am GALDETRO-Wegweiser registriert." & vbCrLf & "Bitte wählen Sie, in welchem Modus Sie den GALDETRO-Wegweiser" & vbCrLf & "starten möchten."
                        .btn1.Text = "Registrieren"
                        .btn2.Text = "Administrieren"
                        .btn3.Text = "Testen"
                        .strHelp = "sqlStartmodus"
                        .ShowDialog()
                        ' The choice is read before the form is disposed, because iAuswahl is not
                        ' available after Dispose.
                        k = .iAuswahl
                    End With
                    frmSelect.Dispose()
                    ' Choice 0 registers the client licence, 1 reopens server selection and 2
                    ' starts the test version. Choice 3 and any other value end with False through
                    ' Exit Function.
                    Select Case k
                        Case 0
                            If cll = 3 Then '------keine freien Lizenzen ---
                                MsgBox("Es sind keine freien Lizenzen verfügbar. Eine Registrierung ist aktuell nicht möglich, .", MsgBoxStyle.OkOnly, "Hinweis")
                                Exit Function
                            Else
                                If clsLicense.SetClientLic(False) = False Then Exit Function
                            End If
                        Case 1
                            If setSqlConn() = False Then Exit Function
                        Case 2
                            If clsLicense.runTestVersion = False Then Return False
                        Case 3
                            Exit Function
                        Case Else
                            ' eigentlich Keine Aktion möglich
                            Exit Function
                    End Select  '---------------------

                End If
            End If

            ' Fills the list of forms that may stay open together. Its result is ignored.
            Call setOpenForms()

            '-----------------------------------------------------------------
            'Complete menu sheettext parts
            '-----------------------------------------------------------------
            If frmMain.Text.EndsWith("A") = True Then
                frmMain.Text = frmMain.Text & "S"
            Else
                frmMain.Text = frmMain.Text & " S"
            End If

            Return True

        Catch ex As Exception
            jvErr(ex, True, "", "", False, "0")
            Return False
        End Try
    End Function

    Private Function setOpenForms() As Boolean
        '-----------------------------------------------------------------
        'Forms, die gleichzeitig geöffnet sein dürfen mit SQL Server
        '-----------------------------------------------------------------
        '...Formulare für Betriebsanweisungen und Gefährdungsbeurteilung
        '-----------------------------------------------------------------
        Dim blnKey As Boolean = True
        Try
            ' The method adds 21 names, so after the first call the count is at least 21 and later
            ' calls add nothing. A list with fewer than 19 entries from elsewhere still gets all
            ' 21 added.
            If LiFormsimmererlaubt.Count < 19 Then
                LiFormsimmererlaubt.Add("frmEntscheidungshilfe")
                LiFormsimmererlaubt.Add("frmSOLMEVIOPruefungssoftware")
                '.................. Probleme, wenn Betriebsanweisungen geöffnet
                LiFormsimmererlaubt.Add("frmAMS")
                LiFormsimmererlaubt.Add("frmBetriebsanweisungen")
                LiFormsimmererlaubt.Add("frmArbeitshilfen")

                LiFormsimmererlaubt.Add("frmSpeicherpfade")
                LiFormsimmererlaubt.Add("frmTestdatenbankLaden")
                LiFormsimmererlaubt.Add("frmWwEinstellungen")
                '.................. kann auch erlaubt werden, da es dort kleine Probleme gibt
                LiFormsimmererlaubt.Add("frmHilfe1")
                LiFormsimmererlaubt.Add("frmInternetLinks")
                LiFormsimmererlaubt.Add("frmServicePacks")
                '.................. weil die Aufrufe sonst Probleme bei Terminplanung verursachen
                LiFormsimmererlaubt.Add("frmInfo")
                LiFormsimmererlaubt.Add("frmDbInfo")
                LiFormsimmererlaubt.Add("frmErrSenden")
                '....................... immer erlaubt
                LiFormsimmererlaubt.Add("frmFormulareBaum")
                LiFormsimmererlaubt.Add("frmVorankündigung")
                LiFormsimmererlaubt.Add("frmBaustellenordnung")
                '.................. damit die überprüfung abgebrochen werden kann
                LiFormsimmererlaubt.Add("frmSqlServerauswahl")

                LiFormsimmererlaubt.Add("frmTermine")
                LiFormsimmererlaubt.Add("frmTermineHeute")
                LiFormsimmererlaubt.Add("frmTermineHeuteKonfig")
            End If

        Catch ex As Exception
            jvErr(ex, True, "", "", False, "0")
            Return False
        End Try
    End Function

    Private Function checkSqlConn() As Boolean
        Dim connOk As Boolean = False
        Try
            ' Every call replaces the three SQL connection objects, so earlier connection objects
            ' are dropped.
            dbVbRights = New DatenbankVerbindung("SQL")
            SQLDatenbank = New DatenbankVerbindung("SQL")
            DATBAUSQLNEU = New DatenbankVerbindung("SQL")

            ' With a debugger attached, only the listed machine names set the values. On other
            ' machines the SQLWerte fields keep their earlier values.
            If Debugger.IsAttached Then

                If My.Computer.Name.ToString = "devhost1.example" Then
                    SQLWerte.exCfgSqlInstServername = "devhost1.example\SQLEXPRESS"
                    SQLWerte.exCfgSqlInstDataPath = "c:\Program Files\Microsoft SQL Server\MSSQL10_50.SQLEXPRESS\MSSQL\DATA\"
                    SQLWerte.exCfgSqlInstAnmeldename = "sa"
                    SQLWerte.exCfgSqlInstKennwort = "YOUR_SQL_PASSWORD"
                ElseIf My.Computer.Name.ToString = "devhost2.example" Then
                    SQLWerte.exCfgSqlInstServername = "devhost2.example\SQLEX2014"
                    SQLWerte.exCfgSqlInstDataPath = "D:\Program Files\Microsoft SQL Server\MSSQL12.SQLEX2014\MSSQL\DATA\"
                    SQLWerte.exCfgSqlInstAnmeldename = "sa"
                    SQLWerte.exCfgSqlInstKennwort = "YOUR_SQL_PASSWORD"
                ElseIf My.Computer.Name.ToString = "devhost3.example" Then
                    SQLWerte.exCfgSqlInstServername = "devserver1.example\WWSQLSRV"
                    SQLWerte.exCfgSqlInstDataPath = "c:\Program Files\Microsoft SQL Server\MSSQL10_50.WWSQLSRV\MSSQL\DATA\"
                    SQLWerte.exCfgSqlInstAnmeldename = "sa"
                    SQLWerte.exCfgSqlInstKennwort = "YOUR_SQL_SERVER_PASSWORD"
                End If
            Else
                SQLWerte.exCfgSqlInstServername = My.Settings.appSqlServerName
                SQLWerte.exCfgSqlInstDataPath = My.Settings.appSqlDataPath.ToString.Trim()

                ' User name and password are kept encrypted in the settings and are decrypted here
                ' before use.
                SQLWerte.exCfgSqlInstAnmeldename = clsVerschl.TextEntschluesseln(My.Settings.appSqlUsr.ToString.Trim())
                SQLWerte.exCfgSqlInstKennwort = clsVerschl.TextEntschluesseln(My.Settings.appSqlPw.ToString.Trim())
            End If
            Dim allOk As Boolean = True
            ' If any of the four values is empty, no connection is tried and the user is asked to
            ' pick an instance.
            If SQLWerte.exCfgSqlInstServername = "" Or SQLWerte.exCfgSqlInstDataPath = "" Or SQLWerte.exCfgSqlInstAnmeldename = "" Or SQLWerte.exCfgSqlInstKennwort = "" Then allOk = False
            If allOk = True Then
                ' A connection to the "wwRechte" database serves as the test, and IstVerbunden
                ' decides the result.
                dbVbRights.Verbinden("wwRechte", "", False, False, True)
                If dbVbRights.IstVerbunden = True Then
                    connOk = True

                Else
                    connOk = False
                    ' The "cannot connect" message appears only when a server name is configured,
                    ' so a first start without a server shows nothing here.
                    If My.Settings.appSqlServerName <> "" Then
                        MsgBox("Zum Server """ & My.Settings.appSqlServerName & """ kann keine Verbindung hergestellt werden.", MsgBoxStyle.Information, "Hinweis")
                    End If
                End If
            Else
                connOk = False
                MsgBox("Der Wegweiser ist noch nicht mit einer Datenbank verbunden." & vbCrLf & "Bitte wählen Sie eine Sql Server-Instanz.", , "Wegweiser Konfiguration unvollständig")
            End If
            Return connOk

        Catch ex As Exception
            ' After an exception nothing is returned explicitly, so the result is False.
            jvErr(ex, True, "", "", False, "0")
        End Try
    End Function

    Public Function setSqlConn() As Boolean
        setSqlConn = False
        Try
            ' Using disposes the selection form on every path.
            Using iSrv As New frmSqlServerAuswahl
                If iSrv.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    ' On OK the last wad name becomes "Test" plus the major version, so version
                    ' 5.x gives "Test5". Any other dialog result returns False.
                    globLastWad = "Test" & My.Application.Info.Version.Major
                    setSqlConn = True
                End If
            End Using
        Catch ex As Exception
            jvErr(ex, True, "", "", False, "0")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' gets the db test-file, if it exists
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>Only demo pc</remarks>
    Public Function pfcGetTstDb(Optional appClosing As Boolean = False) As String
        Dim fiTmpWad, fiTmpDb As FileInfo
        Dim dbName As String = ""
        Dim wadName As String = ""
        Try
            ' The path is StartupPath\WegweiserDaten\Daten\ followed by gCnstTestDB.
            fiTmpDb = New FileInfo(Application.StartupPath & "\WegweiserDaten\Daten\" & gCnstTestDB)
            If fiTmpDb.Exists = False Then
                ' During app closing a missing file is not reported, and an empty string is
                ' returned either way.
                If appClosing = False Then
                    MsgBox("Die Testdatenbank '" & fiTmpDb.FullName & "' kann nicht gefunden werden. " & _
                             "Sie wurde entweder verschoben oder gelöscht. " & _
                             "Um die Demoversion zu verwenden, kopieren Sie bitte alle Dateien der Demoversion " & _
                             "gemäß der zugehörigen Beschreibung auf Ihren PC.", , "Hinweis")
                End If
                Return dbName
            Else
                ' The size check is skipped with a debugger attached and when appClosing is True.
                If Debugger.IsAttached = False Then
                    Dim cnstLen As Integer = 2662400
                    If appClosing = False Then
                        ' The accepted size runs from cnstLen minus 30 to cnstLen plus 30,
                        ' inclusive: 2662370 to 2662430 bytes. Anything outside is reported
                        ' through jvErr and returns "".
                        If fiTmpDb.Length > cnstLen + 30 Or fiTmpDb.Length < cnstLen - 30 Then
                            Dim ex As New NullReferenceException("Die Test-Datenbank wurde verändert und kann nicht geladen werden.")
                            jvErr(ex, True, "", "", False, "0")
                            Return dbName
                        End If
                    End If
                End If
                'close connection first, if connected
                Try
                    ' Before the path is returned, an open FDB connection is closed: the OLE DB
                    ' pool is released, GC and DoEvents run, then Trennen. pfcClsTstVrs deletes
                    ' the file right after this call.
                    If Not AppGlobals.FDB Is Nothing Then
                        If AppGlobals.FDB.IstVerbunden Then
                            OleDbConnection.ReleaseObjectPool()
                            GC.Collect()
                            Application.DoEvents()
                            AppGlobals.FDB.Trennen()
                        End If
                    End If
                Catch ex As Exception
                    ' A failure while closing is reported but does not stop the path from being
                    ' returned.
                    jvErr(ex, True, "", "", False, "0")
                End Try
                If fiTmpDb IsNot Nothing Then
                    dbName = fiTmpDb.FullName
                    dbName = fiTmpDb.FullName
                End If
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, "0")
        End Try
        ' The result is the full path, or "" when the file is missing, its size is outside the
        ' range, or an exception occurred.
        Return dbName
    End Function

    ''' <summary>
    ''' Deletes all data from the demo-database and write the data of the wad into the demo-database
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub pfcClsTstVrs()

        Try
            Dim fiTmpWad, fiTmpDb As FileInfo
            ' Passing True suppresses the missing-file message and the size check, but still
            ' closes the FDB connection.
            Dim dbName As String = pfcGetTstDb(True)
            If dbName = "" Then
                Exit Sub
            End If
            fiTmpDb = New FileInfo(dbName)
            'wad into db
            Dim wadName As String = Microsoft.VisualBasic.Left(dbName, Microsoft.VisualBasic.Len(dbName) - 4) & gCnstJvDmoWad
            fiTmpWad = New FileInfo(wadName)

            ' The database is deleted before the wad is moved onto its name, because MoveTo fails
            ' when the target exists.
            If fiTmpDb.Exists Then
                fiTmpDb.Delete()
            End If
            Application.DoEvents()
            If fiTmpWad.Exists Then
                ' MoveTo uses up the wad file, so each restore needs a new wad copy. Without a wad
                ' the database is only deleted.
                fiTmpWad.MoveTo(dbName)
            End If

        Catch ex As Exception
            jvErr(ex, True, "", "", False, "0")
        End Try
    End Sub

    Public Sub psbSetAppSettings(name As String, wert As String, Optional refresh As Boolean = True)
        'aus mLib übertragen

        Dim oDoc As New XmlDocument
        ' With no XmlResolver, loading the config does not resolve external resources such as
        ' DTDs.
        oDoc.XmlResolver = Nothing
        'looks for and reads the setting for the name asked for
        Dim config As System.Configuration.Configuration
        Dim strPath As String

        Try
            ' The exe configuration file is edited as plain XML rather than through the
            ' Configuration API.
            config = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)

            'einzelne Instanz user
            strPath = config.FilePath
            oDoc.Load(strPath)
            ' Only the first applicationSettings element and its first child section are searched.
            ' A config without that element throws, and the error is reported.
            Dim h As XmlNode = oDoc.GetElementsByTagName("applicationSettings").Item(0)
            Dim sPath As String
            Dim testKey As XmlNode
            ' Each element's first attribute is compared with name, and the first child of the
            ' first match gets wert. If nothing matches, the file is saved unchanged.
            For Each testKey In h.FirstChild.ChildNodes
                If testKey.NodeType <> XmlNodeType.Element Then Continue For
                sPath = testKey.Attributes(0).Value
                If testKey.Attributes(0).Value = name Then
                    testKey.FirstChild.InnerText = wert
                    Exit For
                End If
            Next
            oDoc.Save(strPath)
            ' Passing refresh False skips the Save and Reload of My.Settings after the file is
            ' written.
            If refresh = True Then
                ' refresh
                My.Settings.Save()
                My.Settings.Reload()
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, "0")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the "LetzteDB" value of the given key as a string. A Nothing key or a missing value
    ''' gives "", and the exception from ToString is swallowed without a report.
    ''' </summary>
    Private Function findFDBbyKey(fdbKey As RegistryKey) As String

        Dim retVal As String = ""
        Try

            If fdbKey Is Nothing = False Then
                retVal = fdbKey.GetValue("LetzteDB").ToString
            End If
        Catch ex As Exception
            'nix machen
        End Try
        Return retVal
    End Function

End Module
