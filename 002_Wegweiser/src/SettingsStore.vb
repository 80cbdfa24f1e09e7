' Keeps the application's user settings in module-level fields and moves them to and from
' My.Settings. LoadSettings fills the reminder flags, paths, time span and database list, and
' SaveSettings writes them back and then persists them. ReadConfigEntry and WriteConfigEntry store
' per-category entries as "name|number" strings under keys prefixed Multi_ or Active_. The
' database list starts with the current database, followed by numbered slots, each kept only if
' its file exists or if it is found in a table read through a lorreVel database connection.
Imports lorreVel

Module SettingsStore

    ''' <summary>
    ''' Konfiguration einer Kategorie aus den Settings
    ''' </summary>
    Public Structure ConfigEntry
        ''' <summary>
        ''' Category and Key echo the caller's arguments, while FilePath and Offset are the two
        ''' halves of the stored value. FilePath Nothing with Offset -1 means no usable value was
        ''' stored.
        ''' </summary>
        Dim Category As String
        Dim Key As String
        Dim FilePath As String
        Dim Offset As Integer
    End Structure

    ''' <summary>
    ''' Step0 to Custom hold 0 to 7, and the ein* names hold 9 to 13. Day, Month, Unlimited, Week
    ''' and Year share those values, so Day is 13 and Unlimited is 6, while Quarter has its own
    ''' value 15. The value is stored as a Short in gAktZeitspanne.
    ''' </summary>
    Enum TimeSpanUnit
        Step0 = 0
        Step1 = 1
        Step2 = 2
        Step3 = 3
        Step4 = 4
        Step5 = 5
        alles = 6
        Custom = 7
        ' frmTermine's buttons store the span under the ein* names (and alles); its load reads
        ' the stored value back under these.
        Day = einTag
        eineWoche = 9
        einJahr = 10
        einMonat = 11
        einQuartal = 12
        einTag = 13
        Month = einMonat
        Quarter = 15
        Unlimited = alles
        Week = eineWoche
        Year = einJahr
    End Enum

    Public DocPath As String
    Public DbPath As String
    Public TimeSpanValue As TimeSpanUnit
    Public StartAppointment As Boolean
    Public gTerminArbeitsmittel As Boolean
    Public PsaReminder As Boolean
    Public UNachweisReminder As Boolean
    Public TrainingReminder As Boolean
    Public InstructionReminder As Boolean
    Public SiteReminder As Boolean
    Public SigeClassicReminder As Boolean
    Public gTerminReserve As Boolean
    Public SigeAlternativeReminder As Boolean
    Public ObjectReminder As Boolean
    Public QualificationReminder As Boolean
    Public ArbmedReminder As Boolean
    Public DocumentReminder As Boolean
    Public SuitabilityReminder As Boolean

    ''' <summary>
    ''' An ordered list of database names. LoadSettings rebuilds it, and SaveSettings writes its
    ''' first MaxDatabases entries into the slots Datenbank0 onward.
    ''' </summary>
    Public DatabaseList As ArrayList = New ArrayList()
    ''' <summary>
    ''' LoadSettings can add the current database plus one entry per slot, so the list may hold one
    ''' more entry than SaveSettings keeps.
    ''' </summary>
    Public MaxDatabases As Integer = 8

    ''' <summary>
    ''' Being private, this value moves only through LoadSettings and SaveSettings. It stays True
    ''' until LoadSettings runs.
    ''' </summary>
    Private gKalendarisch As Boolean = True

    Private gPopOutCat() As ConfigEntry = New ConfigEntry(0) {}

    '**************************************************************
    '*** Pfade
    '**************************************************************
    Private gStartupPath As String = Application.StartupPath                      ' Pfad der Applikation (aus dem sie gestartet wurde)

    ''' <summary>
    ''' Eingabe einer Kategorie aus settings auslesen
    ''' </summary>
    ''' <param name="pCategory">Key für die Einstellung</param>
    ''' <param name="pAuswahlart">(ACTIVE | MULTI)</param>
    Public Function ReadConfigEntry(pCategory As String, pAuswahlart As String) As ConfigEntry
        Dim cat As ConfigEntry
        Dim z As String
        Dim arrWerte() As String


        Try
            arrWerte = New String() {""}

            ' The comparison is exact and case-sensitive: only "MULTI" selects Multi_, and
            ' anything else, including "Multi", selects Active_. WriteConfigEntry builds its keys
            ' the same way, so both calls need the same spelling.
            If String.Equals(pAuswahlart, "MULTI") Then
                z = "Multi_" & pCategory
            Else
                z = "Active_" & pCategory
            End If

            cat.Category = pCategory
            cat.Key = pAuswahlart
            cat.FilePath = Nothing
            ' These defaults are returned when the setting is missing or holds no separator.
            cat.Offset = -1

            Try
                ' A setting name that does not exist makes My.Settings(z) throw. The error is
                ' reported, arrWerte keeps its single empty element, and the defaults above are
                ' returned.
                arrWerte = My.Settings(z).ToString().Split(CType("|", Char))
            Catch ex As Exception
                clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(724382) & z, "", True, "0")
            End Try

            ' For example, "Arbeit1|2" gives FilePath "Arbeit1" and Offset 2, and extra parts are
            ' ignored. A non-numeric second part makes Integer.Parse throw into the outer Catch,
            ' which returns an all-default entry with Offset 0, not -1.
            If arrWerte.Length > 1 Then
                cat.FilePath = arrWerte(0)
                cat.Offset = Integer.Parse(arrWerte(1).ToString)
            End If

            ReadConfigEntry = cat

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "0")
            ReadConfigEntry = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Setzt abzulegende Settings-Variable aus zu speichernder Kategorie
    ''' </summary>
    ''' <param name="pCategory">Bezeichner der Kategorie</param>
    ''' <param name="pAuswahlart">ausgewählte Art (Active | Multi)</param>
    ''' <param name="pArbflaeche">Name der Arbeitsfläche: aus Controlname der Gruppenbox pArb_Details, in welcher sich Kategorie + Zeitspanne befinden</param>
    ''' <param name="pWert">der Wert, der letztlich gesetzt werden soll</param>
    Public Sub WriteConfigEntry(pCategory As String, pAuswahlart As String, pArbflaeche As String, pWert As Integer)
        Dim key As String
        Dim strWert As String

        Try

            If String.Equals(pAuswahlart, "MULTI") Then
                key = "Multi_" & pCategory
            Else
                key = "Active_" & pCategory
            End If

            ' The area name must not contain "|". If it does, ReadConfigEntry takes only the text
            ' before the bar as FilePath and tries to parse the next piece as the number.
            strWert = pArbflaeche & "|" & pWert.ToString()

            If DatabaseUpdater.SkipRegistryCheck Then
                ' Values outside 0 to 2 only show a message, and only when SkipRegistryCheck is
                ' set. They are stored either way.
                If pWert < 0 Or pWert > 2 Then MsgBox(ResourceStrings.LookupString(724363) & CStr(pWert))
            End If

            Try
                ' Only the in-memory setting changes here. Nothing in this method calls
                ' My.Settings.Save; SaveSettings does.
                My.Settings(key) = strWert
            Catch ex As Exception
                clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(724382) & key, "", True, "0")
            End Try

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try

    End Sub

    ''' <summary>
    ''' Speichern der globalen Variablen in die (Benutzer-) Settings der Applikation
    ''' </summary>
    Public Sub SaveSettings()

        Try

            ' CShort cannot overflow, because every TimeSpanUnit value lies between 0 and 15.
            My.Settings.gAktZeitspanne = CShort(TimeSpanValue)
            My.Settings.Kalendarisch = gKalendarisch
            My.Settings.Terminanfang = StartAppointment
            My.Settings.TerminArbeitsmittel = gTerminArbeitsmittel
            My.Settings.TerminPSA = PsaReminder
            My.Settings.TerminUNachweis = UNachweisReminder
            My.Settings.TerminSchulungen = TrainingReminder
            My.Settings.TerminUnterweisungen = InstructionReminder
            My.Settings.TerminBaustellen = SiteReminder
            My.Settings.TerminSigeClassic = SigeClassicReminder
            My.Settings.TerminSigealternative = SigeAlternativeReminder
            My.Settings.TerminObjekte = ObjectReminder
            My.Settings.TerminQualifikationen = QualificationReminder
            My.Settings.TerminArbmed = ArbmedReminder
            My.Settings.TerminDokumente = DocumentReminder
            My.Settings.TerminEignung = SuitabilityReminder
            My.Settings.docpath = DocPath
            My.Settings.dbpath = DbPath

            ' Both branches assign BackupSourcePath, so lastdb and LetzteDB0 always end up holding
            ' the same value.
            If AppGlobals.BackupSourcePath <> Nothing Then
                My.Settings.lastdb = AppGlobals.BackupSourcePath
                My.Settings.LetzteDB0 = AppGlobals.BackupSourcePath
            Else
                My.Settings.lastdb = AppGlobals.BackupSourcePath
                My.Settings.LetzteDB0 = AppGlobals.BackupSourcePath
            End If

            ' DB-Liste ablegen
            ' Writes all MaxDatabases slots, Datenbank0..Datenbank7 by default. Slots past the
            ' end of the list are emptied, so LoadSettings does not read back removed entries.
            For ii As Integer = 0 To MaxDatabases - 1
                My.Settings("Datenbank" & CStr(ii)) = If(ii < DatabaseList.Count, DatabaseList(ii), "")
            Next

            My.Settings.globUserDataPath = DatabaseUpdater.DataFolderPath
            My.Settings.globUserDocPath = DatabaseUpdater.ReportFolderPath
            My.Settings.globUserImpExPath = DatabaseUpdater.BackupFolderPath
            My.Settings.gUsrBoolShowAppAge = modShared.gUsrBoolShowAppAge

            ' Save runs last, so if any assignment above throws, Save is skipped and the message
            ' box shows the error.
            My.Settings.Save()

        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Einlesen der in (Benutzer-) Settings-File gespeicherten Benutzer-Einstellungen der Applikation in globale Variable
    ''' </summary>
    Public Sub LoadSettings()
        Dim StreamSR As System.IO.StreamReader = Nothing

        ' Assigning Nothing to a Boolean sets it to False, so these flags read False if a settings
        ' read below throws before reaching them.
        gKalendarisch = Nothing
        StartAppointment = Nothing
        gTerminArbeitsmittel = Nothing
        TrainingReminder = Nothing
        SiteReminder = Nothing
        SigeClassicReminder = Nothing
        SigeAlternativeReminder = Nothing
        ObjectReminder = Nothing
        QualificationReminder = Nothing

        Try

            ' A stored value of 0 or less keeps the current TimeSpanValue, so Step0 is never
            ' restored from settings. A stored 9 restores eineWoche, which is the same as Week.
            If My.Settings.gAktZeitspanne > 0 Then TimeSpanValue = My.Settings.gAktZeitspanne
            gKalendarisch = My.Settings.Kalendarisch
            StartAppointment = My.Settings.Terminanfang
            gTerminArbeitsmittel = My.Settings.TerminArbeitsmittel
            PsaReminder = My.Settings.TerminPSA
            UNachweisReminder = My.Settings.TerminUNachweis
            TrainingReminder = My.Settings.TerminSchulungen
            InstructionReminder = My.Settings.TerminUnterweisungen
            SiteReminder = My.Settings.TerminBaustellen
            SigeClassicReminder = My.Settings.TerminSigeClassic
            SigeAlternativeReminder = My.Settings.TerminSigealternative
            ObjectReminder = My.Settings.TerminObjekte
            QualificationReminder = My.Settings.TerminQualifikationen
            ArbmedReminder = My.Settings.TerminArbmed
            SuitabilityReminder = My.Settings.TerminEignung
            DocumentReminder = My.Settings.TerminDokumente
            DocPath = My.Settings.docpath
            DbPath = My.Settings.dbpath

            ' Die lastdb aus den Settings nutzen, oder (falls diese noch LEER ist) den Wert aus der Registry
            If AppGlobals.ReportTag = "" Then
                AppGlobals.ReportTag = My.Settings.lastdb
                If AppGlobals.ReportTag = Nothing Then AppGlobals.ReportTag = DatabaseUpdater.ReadRegistryValue()
            End If


            ' The list is cleared before it is rebuilt, so a repeated load does not duplicate
            ' entries.
            DatabaseList.Clear()

            ' DB-Liste ermitteln
            Dim idb As Integer
            Dim strDBListe As String
            Dim pDatenbank As lorreVel.DatenbankVerbindung = Nothing
            Dim dbDB As lorreVel.DBDaten = Nothing

            ' The lookup table is loaded only when AlreadyResolved is set and the connection
            ' succeeds. Otherwise dbDB stays Nothing, and only mdf files can enter the list.
            If DatabaseUpdater.AlreadyResolved Then
                ' DB-Liste aus Daten in Datenbank holen
                pDatenbank = New lorreVel.DatenbankVerbindung(ResourceStrings.LookupString(33196))
                If pDatenbank.Verbinden(ResourceStrings.LookupString(270585), "", False, False, True) Then
                    dbDB = New lorreVel.DBDaten(pDatenbank)
                    dbDB.HoleDaten("Select * from user_datenbank", True, False)
                End If
            End If

            ' The current database goes first, so it sits at index 0 and is saved into Datenbank0.
            If AppGlobals.ReportTag.Trim.Length > 0 Then DatabaseList.Add(AppGlobals.ReportTag)
            Dim Zeile() As DataRow

            For idb = 0 To MaxDatabases - 1
                ' Every slot setting must exist. A missing name throws, and the Catch ends the
                ' rebuild with a message, keeping only the entries added so far.
                strDBListe = My.Settings("Datenbank" & CStr(idb)).ToString
                If strDBListe.Length > 0 Then
                    ' A name repeated across slots, or one equal to the current database, is kept
                    ' once, at its earliest position.
                    If Not DatabaseList.Contains(strDBListe) Then

                        ' For example, without AlreadyResolved the slots "C:\a.mdf", "C:\a.mdf"
                        ' and "Srv1" add "C:\a.mdf" once, if that file exists. "Srv1" is dropped
                        ' because dbDB is Nothing.
                        If strDBListe.EndsWith("mdf", StringComparison.OrdinalIgnoreCase) And Not DatabaseUpdater.AlreadyResolved Then

                            ' Logindaten nur bei Standardinstallation (MSSQL) in Settings
                            If IO.File.Exists(strDBListe) Then DatabaseList.Add(strDBListe)

                        Else
                            ' Logindaten bei Einzelplatz in DB SysDB - Tabelle: user_datenbank
                            If dbDB IsNot Nothing Then
                                If dbDB.AnzahlZeilen > 0 Then
                                    ' Single quotes are doubled to fit the DataTable filter
                                    ' syntax. Exactly one matching row is required, so a name
                                    ' found twice in the table, or not at all, is dropped.
                                    Zeile = dbDB.Tabelle.Select("db_name = '" & strDBListe.Replace("'", "''") & "'")
                                    If Zeile.Count = 1 Then DatabaseList.Add(strDBListe)
                                End If
                            End If

                        End If

                    End If
                End If

            Next

        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

    End Sub

End Module
