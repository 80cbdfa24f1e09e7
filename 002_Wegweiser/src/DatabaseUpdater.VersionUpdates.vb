' Brings a stored database version up to the running application's version after an application
' update. UpdateDatabase reads the major.minor VersionsID from InfoDB on the report connection,
' runs one or more version-specific steps while the application's minor version is higher than the
' stored minor, and then has WriteUpdateVersion stamp the module's
' ConnectionIndex.MinorVersion.PatchVersion into InfoDB of three databases. RunVersionUpdates runs
' a similar loop on the export connection and dispatches through ApplyVersionUpdate to the
' UpdateVersion helpers. Several steps call Verbinden and Trennen on the shared AppGlobals.FDB, so
' the database it points to after a step depends on which steps ran. Each step reports success as
' a Boolean and sends exceptions to clsJvErr.jvErr.
Imports lorreVel

Partial Module DatabaseUpdater

    ''' <summary>
    ''' UpdateDatabase and the stamping helpers read these fields, so they must be set before
    ''' UpdateDatabase runs. Left at 0, the major check in UpdateDatabase only matches a stored
    ''' major of 0, and every stamp reads "0.0.0".
    ''' </summary>
    Dim ConnectionIndex, MinorVersion, PatchVersion As Integer

    ''' <summary>
    ''' Aktualisierung bzw. nacharbeiten von Daten nach einem Update
    ''' </summary>
    Public Function UpdateDatabase(ByVal frm As Form) As Boolean

        ' vers holds the split VersionsID parts. updDBVers keeps the label of the last step that
        ' ran, and that label is what WriteUpdateVersion stores in UpdDatum.
        Dim updDBVers As String = "", vers() As String

        Dim hole As New DBDaten(AppGlobals.ReportConnection)

        Dim updVersOK As Boolean = False, fehler1 As Boolean = False
        Dim msgtext As String = "Fehler innerhalb Aktualisierung Assoziation [" & ConnectionIndex & "." & MinorVersion & "]!" & vbNewLine

        Try

            ' Only the first InfoDB row counts. If there is no row, or VersionsID has no dot,
            ' indexing throws and the Catch returns False. For example, "24.1" splits into
            ' vers(0)="24" and vers(1)="1".
            hole.HoleDaten("InfoDB", True, False)
            vers = Split(hole.Tabelle.Rows(0)("VersionsID").ToString, ".")

            ' Work is only done when the stored major equals ConnectionIndex and the stored minor
            ' is below MinorVersion. For stored "24.1" with ConnectionIndex 24 and MinorVersion 3,
            ' the branch runs. For "24.3" or "23.1", the Else reports success without touching
            ' anything.
            If CInt(vers(0)) = ConnectionIndex And CInt(vers(1)) < MinorVersion Then

                ' Private Version Update prüfen

                Select Case vers(0) & "." & vers(1)
                    ' These minors only flag a private version. The flag changes the messages
                    ' shown; it does not stop the update below.
                    Case "22.1", "22.2", "22.3", "22.4"
                        fehler1 = True
                End Select

                If fehler1 Then
                    MsgBox("Private Version erkannt!" & vbNewLine &
                           "Die Version [" & ConnectionIndex & "." & MinorVersion & "] ist ein reguläres Update!" & vbNewLine & vbNewLine &
                           "Bitte zuerst ein Update auf die aktuellste Version durchführen.",
                           MsgBoxStyle.Information, My.Resources.dlgt00063)
                End If

                ' The Finally restores the default cursor on every path, including an exception
                ' thrown before this line.
                frm.Cursor = Cursors.WaitCursor

                ' The loop bound is the running assembly's minor version, not the MinorVersion
                ' field, so the two can differ.
                Dim appVersion As Version = My.Application.Info.Version

                ' The loop ends when vers(1) reaches the running application's minor version or a
                ' pass does not raise it. The 24, 25 and 26 branches raise vers(1) so that the next
                ' pass runs the following step, e.g. 26.1 -> 26.2 -> 26.3.
                Do While appVersion.Minor > CInt(vers(1))
                    Dim vorher As String = vers(1)

                    Select Case vers(0)
                        ' The 22, 21, 20, 19 and 23 branches never change vers(1), so each runs a
                        ' single step. Stored "22.4" matches no inner case: updVersOK keeps its
                        ' False start value, the loop exits, and the failure message appears.
                        Case "22"
                            Select Case vers(1)
                                Case "1", "2", "3"
                                    updDBVers = "SELLAVIO-14.12"
                                    updVersOK = InitializeDatabase()
                            End Select

                        Case "21"
                            Select Case vers(1)
                                Case "1"
                                    updDBVers = "SELLAVIO-14.72"
                                    updVersOK = True
                            End Select

                        Case "20"
                            Select Case vers(1)
                                Case "1", "2", "3"
                                    updDBVers = "SELLAVIO-13.2"
                                    updVersOK = CreateAccessTables()
                            End Select

                        Case "19"

                            Select Case vers(1)
                                Case "1", "2"

                                    updDBVers = "SELLAVIO-14.13"
                                    updVersOK = True

                                Case "3"

                                    updDBVers = "SELLAVIO-14.11"
                                    updVersOK = RenameVersionEntry()
                            End Select

                        Case "23"
                            Select Case vers(1)
                                Case "1", "2"
                                    updDBVers = "SELLAVIO-14.73"
                                    updVersOK = True
                            End Select

                        ' Trace for stored "24.1" with application minor 3. The first pass
                        ' succeeds and sets the minor to "2". The second pass runs the rename and
                        ' sets it to "3". The loop condition 3 > 3 then fails, and the label from
                        ' the 24.2 case is what gets written. If the rename fails, the minor stays
                        ' "2", the loop exits and nothing is stamped.
                        Case "24"
                            Select Case vers(1)
                                Case "1"
                                    updDBVers = "SELLAVIO-14.14"
                                    updVersOK = ReservedUpdate2()
                                    If updVersOK Then vers(1) = "2"
                                Case "2"
                                    updDBVers = "SELLAVIO-14.105"
                                    updVersOK = RenameScaffoldingEntries()
                                    If updVersOK Then vers(1) = "3"
                            End Select

                        Case "25"
                            Select Case vers(1)
                                Case "1"
                                    updDBVers = "SELLAVIO-14.71"
                                    updVersOK = ReservedUpdate2()
                                    If updVersOK Then vers(1) = "2"
                            End Select

                        Case "26"
                            Select Case vers(1)
                                ' This step does no work, so it advances the minor
                                ' unconditionally.
                                Case "1"
                                    updDBVers = "SELLAVIO-14.31"
                                    updVersOK = True
                                    vers(1) = "2"
                                Case "2"
                                    updDBVers = "SELLAVIO-14.32"
                                    ' InstallSqlExpress returns True when it aborts because of
                                    ' pending entries, so that abort also advances the minor and
                                    ' leads to a stamp.
                                    updVersOK = InstallSqlExpress()
                                    If updVersOK Then vers(1) = "3"
                            End Select

                        ' An unknown major only shows a message. updVersOK keeps its previous
                        ' value and the unchanged minor ends the loop.
                        Case Else
                            MsgBox("Version [" & vers(0) & "] unbekannt." & vbNewLine & "Bitte informieren Sie den Support !")
                    End Select
                    ' A pass that leaves the minor where it was (a single step, a failed step, an
                    ' unknown major or minor) ends the loop.
                    If vers(1) = vorher Then Exit Do

                Loop

                ' Only the last pass decides. If earlier steps succeeded but the final one failed,
                ' no version is written. vers(0) becomes the tenant key in the database names that
                ' WriteUpdateVersion builds.
                If updVersOK Then
                    updVersOK = WriteUpdateVersion(updDBVers, vers(0))
                    If updVersOK Then
                        If fehler1 Then
                            MsgBox("Es wurden Aktionen innerhalb der Mandanten-Datenbank [" & ConnectionIndex & "." & MinorVersion & "] durchgeführt." & vbNewLine &
                                   "Es ist ein Wegweiser-Update [Private Version] notwendig!" & vbNewLine & vbNewLine & "Bitte prüfen Sie anschließend, ob die regulären Updates verfügbar bzw. installiert sind.",
                                   MsgBoxStyle.Information, My.Resources.dlgt00063)
                        End If
                    End If
                End If
            Else
                ' If there is nothing to update, that counts as success.
                updVersOK = True
            End If

            ' This shows one message for a failed step or a failed stamp. On an exception, jvErr
            ' reports the error instead and this line is skipped.
            If updVersOK = False Then MsgBox(msgtext, MsgBoxStyle.Exclamation, My.Resources.dlgt00005)

        Catch ex As Exception                   ' Error.

            clsJvErr.jvErr(ex, True, "Fehler am Update an [" & ConnectionIndex & "." & MinorVersion & "]! " & msgtext, "", False, "1")
            updVersOK = False

        Finally

            frm.Cursor = System.Windows.Forms.Cursors.Default

        End Try

        Return updVersOK

    End Function

    ''' <summary>
    ''' Writes the version string to UpdVersion and the step label to UpdDatum in three places: the
    ''' report connection, prefix &amp; man &amp; postfix, and prefix &amp; man &amp; "_Vorjahr".
    ''' Only an exception makes it return False.
    ''' </summary>
    Private Function WriteUpdateVersion(ByVal updDBVersion As String, ByVal man As String) As Boolean

        WriteUpdateVersion = True

        Try

            ' Quotes in the label are doubled so they can't end the SQL literal. The version parts
            ' are Integers. With no WHERE clause, every InfoDB row is overwritten.
            Dim upddatum = "Update InfoDB Set UpdVersion = '" & ConnectionIndex & "." & MinorVersion & "." & PatchVersion & "', UpdDatum = '" & Replace(updDBVersion, "'", "''") & "'"

            Dim updbefehl As New DBDaten(AppGlobals.ReportConnection)

            ' The Boolean from pfcSqlCmd is not checked here or in the two later calls.
            updbefehl.pfcSqlCmd(upddatum, False)

            ' FDB is disconnected after each database. An exception in the middle leaves the
            ' earlier writes in place and can leave FDB connected.
            AppGlobals.FDB.Verbinden(projektdb.prAnwenderDBPrefix & man & projektdb.prAnwenderDBPostfix, "", False, True, True)

            Dim updbefehl3 As New DBDaten(AppGlobals.FDB)

            updbefehl3.pfcSqlCmd(upddatum, False)

            AppGlobals.FDB.Trennen()

            AppGlobals.FDB.Verbinden(projektdb.prAnwenderDBPrefix & man & "_Vorjahr", "", False, True, True)

            Dim updbefehl2 As New DBDaten(AppGlobals.FDB)

            updbefehl2.pfcSqlCmd(upddatum, False)

            AppGlobals.FDB.Trennen()

        Catch ex As Exception

            clsJvErr.jvErr(ex, True, "", "", False, "1")

            WriteUpdateVersion = False

        End Try

    End Function

    ''' <summary>
    ''' Runs the per-version steps against the export database, re-reading VersionsID after each
    ''' step. The loop ends when the stored minor reaches the application's minor or a step leaves
    ''' it where it was.
    ''' </summary>
    Public Function RunVersionUpdates() As Boolean

        ' Stays True unless an exception is raised inside the Try.
        RunVersionUpdates = True

        Dim hole As New DBDaten(AppGlobals.ExportConnection)

        Dim zzDBV As DocumentTools.PageRecord

        hole.HoleDaten("InfoDB", True, False)

        ' These reads run before the Try. A missing row, or a VersionsID with fewer than three
        ' dot-separated parts, throws to the caller instead of returning False.
        Dim vers() As String = Split(hole.Tabelle.Rows(0)("VersionsID").ToString, ".")

        ' The record's fields carry the version: Id is the major, Width the minor and Height the
        ' patch.
        zzDBV.Id = CInt(vers(0))
        zzDBV.Width = CInt(vers(1))
        zzDBV.Height = CInt(vers(2))

        Try

            Dim appVersion As Version = My.Application.Info.Version

            Do While appVersion.Minor > zzDBV.Width
                Dim vorher As Integer = zzDBV.Width

                ' The result is ignored. Progress is judged only by re-reading VersionsID
                ' afterwards.
                ApplyVersionUpdate(zzDBV)

                hole.HoleDaten("InfoDB", True, False)

                vers = Split(hole.Tabelle.Rows(0)("VersionsID").ToString, ".")

                zzDBV.Id = CInt(vers(0))
                zzDBV.Width = CInt(vers(1))
                zzDBV.Height = CInt(vers(2))
                ' The 24 and 25 helpers change only UpdVersion and UpdDatum, not VersionsID. After
                ' one of them, the minor is unchanged and the loop stops here.
                If zzDBV.Width = vorher Then Exit Do

            Loop

        Catch ex As Exception

            RunVersionUpdates = False

            clsJvErr.jvErr(ex, True, "", "", False, "1")

        End Try

    End Function

    ''' <summary>
    ''' Picks a helper by major version. Major 22 branches on the patch (Height = 1). Majors 23, 24
    ''' and 25 branch on the minor (Width). Any other minor within a known major does nothing. The
    ''' helpers catch their own exceptions and their results are dropped, so this returns False only
    ''' if the Select itself throws.
    ''' </summary>
    Private Function ApplyVersionUpdate(ByVal updDBV As DocumentTools.PageRecord) As Boolean

        ApplyVersionUpdate = True

        Try

            Select Case updDBV.Id

                Case 22

                    Select Case updDBV.Height
                        Case 1
                            UpdateVersion22()
                    End Select

                Case 23
                    Select Case updDBV.Width
                        Case Is < 2
                            UpdateVersion23()
                    End Select

                Case 24
                    Select Case updDBV.Width
                        Case Is < 2
                            UpdateVersion24()
                    End Select

                Case 25
                    Select Case updDBV.Width
                        Case Is < 2
                            UpdateVersion25()
                        Case 2
                            UpdateVersion25Sub2()
                    End Select

                Case Else
                    ' The caller's loop then ends, because VersionsID is unchanged.
                    MsgBox("DB-Version " & updDBV.Id & " ist unbekannt !" & vbNewLine & "Bitte informieren Sie den Support !")

            End Select

        Catch ex As Exception

            clsJvErr.jvErr(ex, True, "", "", False, "1")

            ApplyVersionUpdate = False

        End Try

    End Function

    ''' <summary>
    ''' Stamps UpdVersion and today's date on FDB for every InfoDB row. ToShortDateString follows
    ''' the current culture, so the stored text format depends on the machine's settings. The result
    ''' of pfcSqlCmd becomes the return value.
    ''' </summary>
    Private Function UpdateVersion25Sub2() As Boolean

        UpdateVersion25Sub2 = True

        Try
            Dim updInst As New DBDaten(AppGlobals.FDB)

            UpdateVersion25Sub2 = updInst.pfcSqlCmd(
                "Update InfoDB Set UpdVersion = '" & ConnectionIndex & "." & MinorVersion & "." & PatchVersion & "', UpdDatum = '" & DateTime.Today.ToShortDateString & "'",
            False)

        Catch ex As Exception

            clsJvErr.jvErr(ex, True, "", "", False, "1")

            UpdateVersion25Sub2 = False

        End Try

    End Function

    ''' <summary>
    ''' Runs the same stamping statement as UpdateVersion25Sub2. ApplyVersionUpdate calls it for
    ''' major 25 with a minor below 2.
    ''' </summary>
    Private Function UpdateVersion25() As Boolean
        UpdateVersion25 = True

        Try
            Dim updInst As New DBDaten(AppGlobals.FDB)

            UpdateVersion25 = updInst.pfcSqlCmd(
                "Update InfoDB Set UpdVersion = '" & ConnectionIndex & "." & MinorVersion & "." & PatchVersion & "', UpdDatum = '" & DateTime.Today.ToShortDateString & "'",
            False)

        Catch ex As Exception

            clsJvErr.jvErr(ex, True, "", "", False, "1")

            UpdateVersion25 = False

        End Try
    End Function

    ''' <summary>
    ''' Runs the same stamping statement as UpdateVersion25Sub2. ApplyVersionUpdate calls it for
    ''' major 24 with a minor below 2.
    ''' </summary>
    Private Function UpdateVersion24() As Boolean
        UpdateVersion24 = True

        Try
            Dim updInst As New DBDaten(AppGlobals.FDB)

            UpdateVersion24 = updInst.pfcSqlCmd(
                "Update InfoDB Set UpdVersion = '" & ConnectionIndex & "." & MinorVersion & "." & PatchVersion & "', UpdDatum = '" & DateTime.Today.ToShortDateString & "'",
            False)

        Catch ex As Exception

            clsJvErr.jvErr(ex, True, "", "", False, "1")

            UpdateVersion24 = False

        End Try
    End Function

    Private Function UpdateVersion23() As Boolean
        UpdateVersion23 = True
        Dim updWin As String = ""

        Try
            Dim updInst As New DBDaten(AppGlobals.FDB)
            ' The rename runs first. The second statement filters on the new id, so it also
            ' updates rows renamed by an earlier run.
            UpdateVersion23 = updInst.pfcSqlCmd("Update InfoDB Set VersionsID = 'Seldario_Gerüst',VersionsBez = 'Gerüstbau',VersionsWorte = '', Version = 11.02.1900 Where VersionsID = '22.G'", False)
            UpdateVersion23 = updInst.pfcSqlCmd("Update InfoDB Set Version = 11.02.1900 Where VersionsID = 'Seldario_Gerüst'", False)

            UpdateVersion23 = updInst.pfcSqlCmd(
                "Update InfoDB Set UpdVersion = '" & ConnectionIndex & "." & MinorVersion & "." & PatchVersion & "', UpdDatum = '" & DateTime.Today.ToShortDateString & "'",
            False)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "1")
            UpdateVersion23 = False
        End Try

    End Function

    ''' <summary>
    ''' Loads each table only to read its column list, then drops a column only if it is present. A
    ''' second run therefore issues no DROP for columns already removed. Only an exception returns
    ''' False.
    ''' </summary>
    Private Function UpdateVersion22() As Boolean
        UpdateVersion22 = True
        Dim updWin As String = ""

        Try
            Dim updInst As New DBDaten(AppGlobals.FDB)
            updInst.HoleDaten("SELECT * FROM FreigAktMass", True, False)

            Dim Aendern = updInst.Tabelle.Columns.Contains("Sachg1PdfDatei")

            If Aendern Then updInst.pfcSqlCmd("ALTER TABLE FreigAktMass DROP COLUMN Sachg1PdfDatei", False)
            If updInst.Tabelle.Columns.Contains("Sachg1BMPDatei") Then updInst.pfcSqlCmd("ALTER TABLE FreigAktMass DROP COLUMN Sachg1BMPDatei", False)

            updInst.HoleDaten("SELECT * FROM Manf_FahrzeugTyp", True, False)
            If updInst.Tabelle.Columns.Contains("AvaAuftrag") Then updInst.pfcSqlCmd("ALTER TABLE Manf_FahrzeugTyp DROP COLUMN AvaAuftrag", False)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "1")
            UpdateVersion22 = False
        End Try

    End Function


    Private Function InstallSqlExpress() As Boolean

        InstallSqlExpress = True

        Dim mac As String = ""


        Try

            Dim s As String = "Datenbankserver_install.exe"

            Dim toHole As New DBDaten(AppGlobals.DataConnection)

            ' Counts InfoDB rows on the data connection whose VersionsID equals FDB's database
            ' name, with quotes doubled.
            Dim filter = "Select * From InfoDB Where VersionsID = '" & Replace(AppGlobals.FDB.AnwenderDBName, "'", "''") & "'"

            toHole.HoleDaten(filter, True, False)

            If toHole.Tabelle Is Nothing = False AndAlso toHole.Tabelle.Rows.Count > 0 Then

                s = "SQL-Express Installation wird abgebrochen! " & vbNewLine & vbNewLine &
                    "Es sind noch [" & toHole.Tabelle.Rows.Count & "] Aktualisierungen durchzuführen" & vbNewLine & vbNewLine &
                    "Bitte starten Sie zuerst die Aktualisierungen über ARGE-Leiter/Wegweiser und fahren anschließend mit der SQL-Express Installation fort."

                MsgBox(s, MsgBoxStyle.Information, "SQL-Express Installation abgebrochen ...")

                ' Exits with the initial True, so callers treat the abort as success.
                Exit Function

            End If

            ' Adds the contact and version columns to InfoDB on the data connection before the
            ' server setup runs.
            InstallSqlExpress = toHole.pfcSqlCmd("ALTER TABLE InfoDB" & vbNewLine &
                "ADD VName nvarchar(100) NULL, VEmail nvarchar(100) NULL, VTel nvarchar(100) NULL, VFax nvarchar(100) NULL, UpdVersion nvarchar(100) NULL, KundenNr nvarchar(10) NULL", False)

            If toHole.Tabelle IsNot Nothing Then toHole.Tabelle.Dispose()

            ' Blocks the calling thread for one second before the next step.
            System.Threading.Thread.Sleep(1000)


            ' SQL Express Installieren

            Dim sqlDat As New DatenbankVerbindung("Datenbankserver")
            ' dbInst wraps sqlDat, so its commands go to whatever sqlDat connects to on the next
            ' line.
            Dim dbInst As New DBDaten(sqlDat)

            sqlDat.Verbinden("Basisdatenbank", "", False, True, True)

            InstallSqlExpress = dbInst.pfcSqlCmd("Update infodb Set version = '11.02.1900', updversion = 'SELLAVIO-19.60', UpdDatum = '01.09.2022'", False)
            InstallSqlExpress = dbInst.pfcSqlCmd("Update InfoDB Set Version = 11.02.1900 Where VersionsID = '22.G'", False)
            InstallSqlExpress = dbInst.pfcSqlCmd("CREATE TABLE [E-Clicker]  " & vbNewLine &
                        "(" &
                                    "[VersionsID] NVARCHAR(50) NULL,[VersionsBez] nvarchar(50) null, Version datetime null, LzAktuell int , LzAktuellSatz nvarchar(50), " & vbNewLine &
                                    "LzUnterweisung int , LzUnterweisungSatz nvarchar(50), " & vbNewLine &
                                    "LzVorgabe int , LzVorgabeSatz nvarchar(50), " & vbNewLine &
                                    "LzAndere int , LzAndereSatz nvarchar(50), " & vbNewLine &
                                    "LzSonstige int , LzSonstigeSatz nvarchar(50), " & vbNewLine &
                                    "EKO1NutzungAus int , " & vbNewLine &
                                    "EKO1EigeneFirma int , " & vbNewLine &
                                    "EKO1Die int , " & vbNewLine &
                                    "EKO1NurGaeste int , " & vbNewLine &
                                    "EKO1HerrALZAFI int , " & vbNewLine &
                                    "EKO1UntStufe1 int , " & vbNewLine &
                                    "EKO1UntStufe2 int , " & vbNewLine &
                                    "EKO1ArbeitsmittelVorgabe int , " & vbNewLine &
                                    "EKO1ArbeitsmittelAndere int , " & vbNewLine &
                                    "EKO1ArbeitsmittelSonstige int() " & vbNewLine &
                                    ": )", False)
            InstallSqlExpress = dbInst.pfcSqlCmd("update adressen set Laenderkennung = lib_updSqlEsc(Laenderkennung)", False)
            ' Several statements are separated by semicolons and sent as a single command.
            InstallSqlExpress = dbInst.pfcSqlCmd("update adressen set Firma1 = lib_updsqlEsc(Firma1);update subunternehmen set Name1 = lib_updsqlEsc(Name1);Update subunternehmen set Name2 = lib_updsqlEsc(Name2);Update subunternehmen set Name3 = lib_updsqlEsc(Name3);Update mitarbeiter set Firma1 = lib_updsqlEsc(Firma1);" &
                    "update adressen set Strasse = lib_updsqlEsc(strasse);Update subunternehmen set strasse = lib_updsqlEsc(strasse);Update subunternehmen set Laenderkennung = lib_updsqlEsc(Laenderkennung);Update subunternehmen set ort = lib_updsqlEsc(ort);" &
                    "Update subunternehmen set mail = lib_updsqlEsch(mail);Update auftraggeber set Firma = lib_updsqlEsc(FIrma);Update auftraggeber set Firma1 = lib_updsqlEsc(Firma1);Update auftraggeber set Kurz1 = lib_updsqlEsc(Kurz1);" &
                    "Update subunternehmen set Adresszusatz = lib_updSqlEsc(Adresszusatz);", False)

            System.Threading.Thread.Sleep(1000)

            ' PB-Text ersetzen, da bereits gegrüßt wurde:

            Dim i As Wegweiser.clsPbText

            ' These texts are passed to Datbauinstall together with the Datenbankserver folder
            ' under the startup path.
            i = New Wegweiser.clsPbText
            i.txtTitle = "Installation Datenbankserver"
            i.txtText = "SQL-Datenbankserver für die Basis-Datenbank installieren."
            i.txtFrom = "Von:"
            i.txtTo = "Nach:"

            Dim pfad As String = Application.StartupPath & "\Datenbankserver"

            ' The gate uses InstallSqlExpress as last assigned, which is the result of the
            ' escaping batch just above.
            If InstallSqlExpress Then InstallSqlExpress = Wegweiser.frmSqlServerAuswahl.Datbauinstall(sqlDat, i, pfad)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "1")
            InstallSqlExpress = False
        End Try

    End Function

    ''' <summary>
    ''' Returns True, because its Try block holds no statements and the Catch can't run.
    ''' </summary>
    Private Function ReservedUpdate1() As Boolean

        ReservedUpdate1 = True

        Dim mac As String = ""

        Try

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "1")
            ReservedUpdate1 = False
        End Try

    End Function


    Private Function RenameScaffoldingEntries() As Boolean

        RenameScaffoldingEntries = True

        Dim mac As String = ""

        Dim kannsicher As Boolean = False
        Dim workingDBs As New List(Of String)

        Try


            ' If DataConnection isn't connected, this method connects it to "31" and uses
            ' kannsicher to remember that it did. It then disconnects only a connection it opened
            ' itself, so a caller's open connection stays open.
            Dim newdb As Boolean = Not AppGlobals.DataConnection.IstVerbunden

            If newdb = True Then

                AppGlobals.DataConnection.Verbinden("31", "", False, True, True)

                kannsicher = True

            End If

            Dim multiDB As New DBDaten(AppGlobals.DataConnection)

            ' The query result isn't used.
            multiDB.pfcSqlCmd("Select * From Mitarbeiter", True)

            If kannsicher = True Then

                AppGlobals.DataConnection.Trennen()

                kannsicher = False
            End If

            ' Applies the same rename to the tenant databases for the current year and the
            ' previous one. In year Y, that is prefix & Y & postfix, then prefix & (Y - 1) &
            ' postfix. FDB is disconnected after each.
            AppGlobals.FDB.Verbinden(projektdb.prAnwenderDBPrefix & Now.Year & projektdb.prAnwenderDBPostfix, "", False, True, True)

            Dim vid22g As New DBDaten(AppGlobals.FDB)

            RenameScaffoldingEntries = vid22g.pfcSqlCmd("Update InfoDB Set VersionsID = 'Seldario_Gerüst',VersionsBez = 'Gerüstbau',VersionsWorte = '', Version = 11.02.1900 Where VersionsID = '22.G'", False)

            RenameScaffoldingEntries = vid22g.pfcSqlCmd("Update InfoDB Set Version = 11.02.1900 Where VersionsID = 'Seldario_Gerüst'", False)

            AppGlobals.FDB.Trennen()

            AppGlobals.FDB.Verbinden(projektdb.prAnwenderDBPrefix & (Now.Year - 1) & projektdb.prAnwenderDBPostfix, "", False, True, True)

            Dim vid22gg As New DBDaten(AppGlobals.FDB)

            RenameScaffoldingEntries = vid22gg.pfcSqlCmd("Update InfoDB Set VersionsID = 'Seldario_Gerüst',VersionsBez = 'Gerüstbau',VersionsWorte = '', Version = 11.02.1900 Where VersionsID = '22.G'", False)

            RenameScaffoldingEntries = vid22gg.pfcSqlCmd("Update InfoDB Set Version = 11.02.1900 Where VersionsID = 'Seldario_Gerüst'", False)

            AppGlobals.FDB.Trennen()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "1")
            RenameScaffoldingEntries = False
        End Try

    End Function

    ''' <summary>
    ''' Returns True, because its Try is empty. The 24.1 and 25.1 cases in UpdateDatabase rely on
    ''' this to advance the minor to 2.
    ''' </summary>
    Private Function ReservedUpdate2() As Boolean

        ReservedUpdate2 = True

        Dim mac As String = ""

        Try

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "1")
            ReservedUpdate2 = False
        End Try

    End Function

    ''' <summary>
    ''' Returns True, because its Try block holds no statements.
    ''' </summary>
    Private Function ReservedUpdate3() As Boolean

        ReservedUpdate3 = True

        Dim mac As String = ""

        Try

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "1")
            ReservedUpdate3 = False
        End Try

    End Function

    ''' <summary>
    ''' Connects FDB to prefix &amp; ConnectionIndex with no postfix and leaves it connected. The
    ''' update has no WHERE clause, so every InfoDB row there is renamed. The pfcSqlCmd result isn't
    ''' checked, so only an exception returns False.
    ''' </summary>
    Private Function RenameVersionEntry() As Boolean

        RenameVersionEntry = True

        Dim updbefehl As String = ""

        Try

            updbefehl = "Update InfoDB Set VersionsID = 'Seldario_Gerueste', VersionsBez = 'Gerüstbau', VersionsWorte = ''"

            AppGlobals.FDB.Verbinden(projektdb.prAnwenderDBPrefix & ConnectionIndex, "", False, True, True)

            Dim updStm As New DBDaten(AppGlobals.FDB)

            updStm.pfcSqlCmd(updbefehl, False)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "1")
            RenameVersionEntry = False
        End Try

    End Function

    ''' <summary>
    ''' Runs on the same database as RenameVersionEntry: it renames InfoDB, adds the Absatz column,
    ''' then creates four tables. None of the pfcSqlCmd results are checked, so only an exception
    ''' reaching the Catch makes it return False. FDB stays connected afterwards.
    ''' </summary>
    Private Function CreateAccessTables() As Boolean

        CreateAccessTables = True

        Dim updbefehl As String = ""

        Try

            AppGlobals.FDB.Verbinden(projektdb.prAnwenderDBPrefix & ConnectionIndex, "", False, True, True)

            Dim updStm As New DBDaten(AppGlobals.FDB)

            updbefehl = "Update InfoDB Set VersionsID = 'Seldario_Gerueste', VersionsBez = 'Seldario-Gerüstbauarbeiten', VersionsWorte = ''"

            updStm.pfcSqlCmd(updbefehl, False)

            updbefehl = "ALTER TABLE [GefMitSchutzleitern]" & vbNewLine &
                        "ADD Absatz Int"

            updStm.pfcSqlCmd(updbefehl, False)


            updbefehl = "CREATE TABLE [BV-LGI]  " & vbNewLine & "(" & vbNewLine & "[LfdNrBV] [int] NULL," & vbNewLine & "[ProjektNr] [int] NULL,[ProjektBez] [nvarchar](1024) NULL," & vbNewLine &
                                  "[Laenderkennung] nvarchar(2) null," & vbNewLine &
                                  "[PLZ] nvarchar(5) null," & vbNewLine &
                                  "[Ort] nvarchar(50) null," & vbNewLine &
                                  "[Strasse] [nvarchar](50) NULL," & vbNewLine &
                                  "[Hausnummer] nvarchar(10) null," & vbNewLine &
                                  "[TelefonZentrale] [nvarchar](50) NULL," & vbNewLine & "[TelefonZentraleIntern] [nvarchar](50) NULL," & vbNewLine & "[Errichtungsdatum] [datetime] NULL" & vbNewLine &
                                    ": )"

            updStm.pfcSqlCmd(updbefehl, False)

            updbefehl = "CREATE TABLE [BV-LGIAccess]  " & vbNewLine & "(" & vbNewLine &
                                        "[LfdNr] [int] null," & vbNewLine &
                                        "[GIBezeichnung] [nvarchar](200) NULL," & vbNewLine &
                                        "[LfdNrBV] [int] NULL," & vbNewLine &
                                        "[ProjektNr] [int] NULL," & vbNewLine &
                                        "[VZTN] nvarchar(50) null," & vbNewLine &
                                        "[VZTNInt] nvarchar(50) null," & vbNewLine &
                                        "[ErrDat] [datetime] NULL," & vbNewLine &
                                        "[lfdNrGI] int Null" & vbNewLine &
                                        "; )"

            updStm.pfcSqlCmd(updbefehl, False)


            updbefehl = "CREATE TABLE [GI-Access]  " & vbNewLine & "(" &
                                        "[LfdNr] nvarchar(200) null," &
                                        "[lfdNrGI] int," &
                                        "[GIBez] nvarchar(200) null," &
                                        "[VZTN] nvarchar(50) null," &
                                        "[VZTNInt] nvarchar(50) null," &
                                        "[ErrDat] [datetime] NULL," &
                                        "[ProjektNr] [int] NULL," &
                                        "[lfdNrBV] int" &
                                    "; )"


            updStm.pfcSqlCmd(updbefehl, False)


            updbefehl = "CREATE TABLE [GI-ProjektAccess]  " & vbNewLine & "(" &
                                        "[LfdNr] nvarchar(200)  null," &
                                        "[lfdNrGI] int," &
                                        "[GIBez] nvarchar(200) null," &
                                        "[VZTN] nvarchar(50) null," &
                                        "[VZTNInt] nvarchar(50) null," &
                                        "[ErrDat] [datetime] NULL," &
                                        "[ProjektNr] [int] NULL," &
                                        "[lfdNrBV] int" &
                                    "; )"


            updStm.pfcSqlCmd(updbefehl, False)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "1")
            CreateAccessTables = False
        End Try

    End Function

End Module
