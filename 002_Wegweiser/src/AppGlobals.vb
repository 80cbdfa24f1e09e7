' Holds program-wide shared state and the helper routines around it: connections, file and table
' names, colors, and the permission rows that decide what the signed-in user may open or edit.
' AssignUserPermissions loads the user's form-access rows into CurrentData. GetHighestCurrentValue
' reads the highest right from those rows: 0 for none, 1 for view without editing, 2 for full.
' GetAccessLevel, GetAccessRight and the Apply routines turn that number into enabled, disabled or
' hidden buttons, panels and menu items, so the rows must be loaded before those checks mean
' anything. Password dialogs, registry reads, path splitting, an anonymized database copy
' (RestoreDatabase, AnonymizeDatabase, ScrambleText) and file-type registration complete the
' module.
Option Explicit On
Option Strict On

Imports lorreVel
Imports System.IO

''' <summary>
''' Module members are shared and reachable from anywhere in the project without qualification, so
''' each field here is one process-wide copy that any form can read or overwrite.
''' </summary>
Module AppGlobals

    Public StartupTag As String = Nothing
    Public ReportTag As String = Nothing
    ''' <summary>
    ''' RestoreDatabase names the anonymized copy by cutting the last four characters from this path
    ''' and appending a resource suffix, and reconnects here when the copy is not kept. An empty or
    ''' Nothing value makes RestoreDatabase show a message and return False.
    ''' </summary>
    Public BackupSourcePath As String = Nothing            ' enthält den Pfad zum Verzeichnis der lokalen Datenbank
    ''' <summary>
    ''' RestoreDatabase sets this to the copy's path when the user accepts the copy, and to
    ''' BackupSourcePath when anonymizing fails. Its Finally block compares this value with the
    ''' copy's path to choose between reconnecting through frmMain and reconnecting to
    ''' BackupSourcePath. The value is not reset between calls.
    ''' </summary>
    Public RestoredDatabasePath As String = Nothing        ' enthält den Pfad zu der letzten Datenbank, für das Wiederherstellen
    Public VersionString As String = My.Application.Info.Version.Major.ToString + "." + My.Application.Info.Version.Minor.ToString
    Public IsLicensed As Boolean
    Public CurrentUserLevel As Integer = -1
    Public MainConnection As Basisklassen.DBVerbindung
    Public SecondaryConnection As DatenbankVerbindung = Nothing
    ''' <summary>
    ''' Declared WithEvents so that OnDatabaseDisconnected and OnProgramStop, bound with Handles,
    ''' follow whichever instance is assigned here. Replacing the object detaches the old one's
    ''' events and attaches the new one's. GetAccessRight checks it for Nothing; several other
    ''' helpers use it directly.
    ''' </summary>
    Public WithEvents FDB As DatenbankVerbindung = Nothing
    Public ReportConnection As DatenbankVerbindung = Nothing
    Public BackupConnection As DatenbankVerbindung = Nothing
    Public ImportConnection As DatenbankVerbindung
    Public ExportConnection As DatenbankVerbindung
    Public IsConnectionDirty As Boolean = False
    ''' <summary>
    ''' Connection for the permission and administration tables (DBDateien, DBAdmini,
    ''' BenutzerFormZugriff and others) that the DBDaten queries below read. It is separate from
    ''' FDB, whose own Benutzer table is read by the password routines and whose tables
    ''' AnonymizeDatabase rewrites.
    ''' </summary>
    Public DataConnection As DatenbankVerbindung
    ''' <summary>
    ''' Built at module start from DataConnection, which has no initializer and is therefore still
    ''' Nothing at that moment. AssignUserPermissions replaces it with a fresh DBDaten and fills it.
    ''' GetHighestCurrentValue, HasDatabaseAccess, DisableRestrictedControls and
    ''' ApplyMenuVisibilityFromTable select from its Tabelle.
    ''' </summary>
    Public CurrentData As New DBDaten(DataConnection)
    ''' <summary>
    ''' GetAccessRight grants full rights (2) to any name found here before it consults the
    ''' permission rows, so adding a name bypasses the table lookup for that name.
    ''' </summary>
    Public GrantedFormNames As New List(Of String)
    ''' <summary>
    ''' HasDatabaseAccess walks these keys and denies access when one has no matching permission row
    ''' or its row carries the marker value. An empty list denies nothing on that step.
    ''' </summary>
    Public RequiredTables As New SortedList(Of String, String)
    Public FormAccessLevels As New SortedList(Of String, Integer)
    Public MenuAccessLevels As New SortedList(Of String, Integer)
    ''' <summary>
    ''' GetAccessLevel maps this tab to the form name used for the rights lookup.
    ''' ApplyTreeNodeAccess uses it to decide whether a zero right hides the admin panel.
    ''' </summary>
    Public ActiveTab As SelectedTabNames
    ''' <summary>
    ''' ApplyTreeNodeAccess compares the member name (AccessMode.ToString) with resource texts
    ''' rather than the number, so renaming a TableMode member changes which branch applies.
    ''' </summary>
    Public AccessMode As TableMode
    Public IsReadOnlyMode As Boolean
    Private IsInitialized As Boolean = False

    Public ProductName As String
    Public ApplicationTitle As String
    Public DefaultBackColor As Color = Color.Azure
    ''' <summary>
    ''' FieldDefinitions and AlternateFieldDefinitions are filled by the two Initialize routines
    ''' below with the same twenty keys. A SortedList keeps entries ordered by key, so the order of
    ''' the Add calls does not matter.
    ''' </summary>
    Public FieldDefinitions As New SortedList(Of String, String)
    Public AlternateFieldDefinitions As New SortedList(Of String, String)

    Public Theme As DatabaseUpdater.GridColumnKind

    Public HeaderColor As Color = Color.FromArgb(0, 73, 148)
    Public ButtonColor As Color = Color.FromArgb(0, 88, 176)
    Public TabColor As Color = Color.FromArgb(0, 88, 176)
    Public GroupColor As Color = Color.FromArgb(0, 88, 176)
    ''' <summary>
    ''' SetViewMode writes 2, 1 or 0 here for modes 0, 1 and 2.
    ''' </summary>
    Public ViewState As Integer = 0
    Public WarningColor As Color = Color.OrangeRed
    ''' <summary>Type name of the text columns the check-up lists build (Type.GetType).</summary>
    Public DesundPunkt As String = "System.String"

    Public ThumbnailCallback As Image.GetThumbnailImageAbort = Nothing

    ''' <summary>
    ''' InitializeConfigEntries refills this dictionary. Its "Body" entry ends up holding the other
    ''' non-empty values joined by a separator.
    ''' </summary>
    Public ConfigEntries As New Dictionary(Of String, String)
    ''' <summary>
    ''' These names are looked up once, when the module is initialized. Later code reads the stored
    ''' strings, not the resource table.
    ''' </summary>
    Public PictureFolder As String = ResourceStrings.LookupString(105037)
    Public SettingsFileName As String = ResourceStrings.LookupString(280188)
    Public LicenseFileName As String = ResourceStrings.LookupString(280160)
    Public LogFileName As String = ResourceStrings.LookupString(280148)
    Public ReportFileName As String = ResourceStrings.LookupString(280152)
    Public TemplateFileName As String = ResourceStrings.LookupString(280496)
    Public ExportFileName As String = ResourceStrings.LookupString(280140)
    Public ImportFileName As String = ResourceStrings.LookupString(280484)
    Public IconFileName As String = ResourceStrings.LookupString(721048)
    Public ThemeFileName As String = ResourceStrings.LookupString(721037)
    Public ManualFileName As String = ResourceStrings.LookupString(286083)
    Public LicenseInfo As New Wegweiser.clsJvGlobe.clsMyLicInfos

    ''' <summary>
    ''' Binds the shell32 export SHChangeNotify. RegisterFileAssociation calls it after writing
    ''' registry keys so the shell rereads file associations. Arguments are passed as plain
    ''' Integers, so only numeric identifiers fit here.
    ''' </summary>
    Private Declare Sub ShellChangeNotify Lib "shell32" Alias "SHChangeNotify" (ByVal eventId As Integer, ByVal flags As Integer,
                                       ByVal item1 As Integer, ByVal item2 As Integer)

    ''' <summary>
    ''' Tab identifiers held in ActiveTab and PrintHelpers.CurrentTab. GetAccessLevel turns a subset
    ''' of them into form names for the rights lookup; members it does not list leave that name
    ''' empty. Values are fixed numbers, so renumbering changes anything that stores them.
    ''' </summary>
    Friend Enum SelectedTabNames As Integer
        Mitarbeiter = 1
        Arbeitsmittel = 2
        Gefahrstoff = 3
        DokumenteFirma = 4
        Schulungen = 5
        Qualifikationen = 6
        Unterweisungen = 7
        Gefaehrdungsbeurteilung = 8
        SiGePlanClassic = 9
        SiGePlanAlternative = 10
        Nachunternehmer = 11
        Referenten = 12
        Schulungsorte = 13
        MitarbeiterEinsatz = 14
        Baustellen = 15
        Objekte = 16
        Personaleinsatz = 17
        Firmenstruktur = 18
        Unterlagen = 19
        PSA = 20
        UnterwNachweis = 21
        AMVUntersuchung = 22
        Untersuchgruppe = 23
        SiGePlan = 24
        Benutzer = 25
        Benutzergruppe = 26
        Eignungsuntersuchung = 27
        Eiguntersgruppe = 28
        UnterlagenNeu = 29
        SiGePlanDirekt = 30
        Unfaelle = 31
        SiGePlanNeu = 32
        SiGePlanModuleNeu = 33
        Vorank = 34
        Aushang = 35
        MobileGeraete = 36
        MobileVorgaenge = 37
        Arbeitsmittelpruefung = 38
        Begehungsprotokoll = 39
        Arbeitsmittel2 = 40
        GefBuWk = 41
        PSAPruefung = 42
        Betriebsanweisung = 43
        ' Tabs of the overview menu (frmMain.Menus/.MenuHandlers, HazardAssessmentActions) that no page of this version carries
        Betrieb = 44
        Akte = 45
        Dokument = 46
        Abteilung = 47
        Vorsorge = 48
        Arbeitsplatz = 49
        Gefaehrdung = 50
        Pruefung = 51
        Wartung = 52
        Koopliste = 53
        Antwort = 54
        Unterweisung = 55
        Anlage = 56
        Sitzung = 57
        GefaehrdungMassnahme = 58
        Team = 59
        FachRisikoBewertung = 60
        Status = 61
        Massnahme = 62
        Bericht = 63
        Termin = 64
        buBewert = 65
        EvaKontrollen = 66
        Schulung = 67
        Taetigkeit = 68
        BVU = 69
        BVUE = 70
        ZuPBewertungBB = 71
        MAundFunktion = 72
        ''' <summary>
        ''' GetAccessLevel maps None to an empty form name, so no permission row matches it.
        ''' </summary>
        None = -1
    End Enum

    ''' <summary>
    ''' Members 0 to 4 form the severity scale, and later names reuse those numbers. For example,
    ''' Balkenplan = Debug = 0 and Bauablaufplan = Balkenplan = 0, so several names share one value
    ''' and Enum.ToString of such a value may return any of them.
    ''' </summary>
    Friend Enum LogLevel As Integer
        Debug = 0
        Info = 1
        Warning = 2
        [Error] = 3
        Critical = 4
        ' The Excel choice's plan kinds are these five numbers (frmExcelAuswahl hands them to
        ' clsBauzeitenExcel.SeldarioZeitenStart as 0 to 4); the windows name them as follows.
        Abzeichnungsliste = Critical
        Abzeichnungsplan = Info
        Balkenplan = Debug
        Bauablaufplan = Balkenplan
        Befugni = Abzeichnungsliste
        Detailed = 10
        GefaehrdungsbeurteilungVollstaendig = Abzeichnungsplan
        Kreuzplan = [Error]
        None = Abzeichnungsliste
        Ohne = Abzeichnungsplan
        Punkte = Sonderplan
        SeldarioSiGePlan = Abzeichnungsliste
        Sonderplan = Warning
        Standard = 18
        Verknuepfungen = 19
    End Enum

    ''' <summary>
    ''' AccessMode holds one of these values; ApplyTreeNodeAccess reads the member name through
    ''' ToString rather than the number.
    ''' </summary>
    Public Enum TableMode As Integer
        Normal = 0
        [ReadOnly] = 1
        Restricted = 2
        Hidden = 3
        Gefaehrdungsbeurteilung = 4
        Nachweise = 5
        SiGePlan = 6
    End Enum

    ''' <summary>
    ''' Klasse zum Anzeigen eines Listen-Elements in einer Combo-Box.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ComboItem
        ''' <summary>
        ''' The item's key. The list control shows DisplayText through ToString, while code reads
        ''' Value from the selected item.
        ''' </summary>
        Public Value As Object
        Public DisplayText As String

        Public Sub New(tVal As Object, tText As String)
            Value = tVal
            DisplayText = tText
        End Sub

        ''' <summary>
        ''' ComboBox and ListBox display ToString of each item object, so overriding it makes the
        ''' text visible while Value stays out of sight.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return DisplayText
        End Function

    End Class

    ''' <summary>
    ''' Nested class of compile-time table names for SQL strings, plus shared fields that act as
    ''' process-wide switches and remembered dialog answers. The Const members cannot change at run
    ''' time; the Shared fields can be set from any form.
    ''' </summary>
    Public Class TableNames
        ' The choice a briefing's ShowChoiceDialog remembers for the following rows (frmMain.CellActions)
        Public Shared InstructionDialogResult As DialogResult
        ' Im Tabellen-Bereich Gefährdungsbeurteilungen
        Public Const TradesTable As String = "SGPGewerke"
        Public Const TradeModulesTable As String = "SGPGewMod"
        Public Const ModulesTable As String = "SGPModule"
        Public Const HazardsTable As String = "SGPGefährdungen"
        Public Const MeasuresTable As String = "SGPMaßnahmen"
        Public Const MeasuresTradeTable As String = "SGPMassGM"
        Public Const HazardRulesTable As String = "SGPGefRgw"
        Public Const RuleLinkTable As String = "RegelwerkLink"
        Public Const MeasuresModuleTable As String = "SGPMassBM"
        Public Const MeasuresTenderTable As String = "SGPMaß_StLB"
        Public Const ApplicableDocumentsTable As String = "SGPMitgeltUtlgen"
        Public Const ResponsibleCompaniesTable As String = "SGPVerantwUnt"

        Public Const ModuleClassTable As String = "cSGPclsModule"
        Public Const HazardClassTable As String = "cSgpClsGefaehrdung"
        Public Const MeasureDocumentTable As String = "cSgpDktMassnahme"
        Public Const ConstructionSitesTable As String = "Baustellen"
        Public Const SiteTradeResponsibilityTable As String = "SGPVer_BstGew"
        Public Const TradeTimesTable As String = "SGPGewZeiten"
        Public Const MeasureTimesTable As String = "SGPMassZeiten"

        Public Const TradeModifiersTable As String = "SGewMod"
        Public Const SafetyPlanTable As String = "SiGePlan"
        Public Const WorkEquipModulesTable As String = "ASModule"
        Public Const WorkEquipHazardsTable As String = "ASGefaehrdungen"
        Public Const WorkEquipMeasuresTable As String = "ASMassnahmen"
        Public Const CompanyMeasuresTable As String = "SFaMassGM"
        Public Const CompanyRulesTable As String = "SFaMassRgw"
        Public Const SubcontractorsTable As String = "Subunternehmer"

        Public Const UseLegacyLayout As Boolean = False

        Public Const WorkEquipClass2ModulesTable As String = "ASCl2Module"
        Public Const WorkEquipClass2HazardsTable As String = "ASCl2Gefaehrdungen"
        Public Const WorkEquipClass2MeasuresTable As String = "ASCl2Massnahmen"

        Public Shared ReportPageCount As Integer
        Public Shared ReportRowCount As Integer
        Public Shared ReportColumnCount As Integer
        Public Shared ShowWelcomeScreen As Boolean = True
        Public Shared ShowStartupHints As Boolean = False
        Public Shared AutoSaveEnabled As Boolean = True
        Public Shared ConfirmOnExit As Boolean = True
        Public Shared AllowDuplicateEntries As Boolean = False
        Public Shared ShowTooltips As Boolean = True
        Public Shared EnableAuditLog As Boolean = True
        Public Shared UseSecureConnection As Boolean = True
        Public Shared ShowStatusBar As Boolean = True
        ''' <summary>
        ''' The dialog answers start as DialogResult.None, a value distinct from OK, Cancel, Yes and
        ''' No, so it can mark a question not yet answered.
        ''' </summary>
        Public Shared ConfirmDialogResult As DialogResult = DialogResult.None
        Public Shared LoadDialogResult As DialogResult = DialogResult.None
        Public Shared SaveDialogResult As DialogResult = DialogResult.None
        Public Shared ImportDialogResult As DialogResult = DialogResult.None
        Public Shared ExportDialogResult As DialogResult = DialogResult.None
        Public Shared IsGridEditable As Boolean = True
        Public Shared IsFilterEnabled As Boolean = True
        Public Shared IsSortEnabled As Boolean = True
        Public Shared ShowOldMeasures As Boolean = True

        Public Shared IsExportEnabled As Boolean = True
        Public Shared IsImportEnabled As Boolean = True
        Public Shared IsRefreshEnabled As Boolean = True
    End Class

    ''' <summary>
    ''' Clears first because Dictionary.Add throws on an existing key, so a second call would
    ''' otherwise fail at the first Add. If two looked-up keys come out equal, Add throws and the
    ''' Catch logs it, leaving the entries added so far and "Body" unjoined.
    ''' </summary>
    Public Sub InitializeConfigEntries()
        Try
            ConfigEntries.Clear()
            ConfigEntries.Add("Body", "")
            ConfigEntries.Add(ResourceStrings.LookupString(721139), ResourceStrings.LookupString(721151))
            ConfigEntries.Add(ResourceStrings.LookupString(721147), ResourceStrings.LookupString(721126))
            ConfigEntries.Add(ResourceStrings.LookupString(721128), ResourceStrings.LookupString(721108))
            ConfigEntries.Add(ResourceStrings.LookupString(721112), ResourceStrings.LookupString(721091))
            ConfigEntries.Add(ResourceStrings.LookupString(721098), ResourceStrings.LookupString(248649))
            ConfigEntries.Add(ResourceStrings.LookupString(720950), ResourceStrings.LookupString(720959))
            ConfigEntries.Add(ResourceStrings.LookupString(720955), ResourceStrings.LookupString(720938))

            Dim text As String = ""
            ' The loop joins the non-empty values in the dictionary's enumeration order. The
            ' "Body" entry itself still holds "" here, so it adds nothing.
            For Each item As KeyValuePair(Of String, String) In ConfigEntries
                ' With values A, empty and B, the text becomes A and then A + separator + B. The
                ' separator goes only between two non-empty values, never in front of the first.
                If item.Value <> "" AndAlso text <> "" Then
                    text = text & ResourceStrings.LookupString(58150) & item.Value
                ElseIf item.Value <> "" AndAlso text = "" Then
                    text = item.Value
                End If
            Next
            ' Written after the loop ends because changing a dictionary while enumerating it makes
            ' the enumerator throw.
            ConfigEntries("Body") = text
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
        End Try
    End Sub

#Region "Eventhandler der Datenbank Verbindung"

    ''' <summary>
    ''' Eventhandler, der ausgelöst wird, wenn die Datenbank nicht mehr erreichbar ist
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub OnDatabaseDisconnected(FileName As String) Handles FDB.DbGetrennt

        Try
            ' An empty name ends the handler without touching any table. A Nothing name raises on
            ' Length and is logged by the Catch.
            If FileName.Length > 0 Then
                ' The lock rows are reached through DataConnection, not through the FDB that
                ' raised the event, so nothing can be released while that connection is down.
                If Not DataConnection.IstVerbunden Then Exit Sub

                Dim dtbTable As New DBDaten(DataConnection)
                ' Single quotes in the file name are doubled so the name stays inside the SQL
                ' string literal.
                dtbTable.HoleDaten("SELECT * FROM DBDateien WHERE DBFileName = '" + Replace(FileName, "'", "''") + "'", True, False)

                ' A file with no DBDateien row has no ID to match, so there is nothing to release.
                If dtbTable.AnzahlZeilen = 0 Then Exit Sub

                ' When several rows share the file name, only the first row's ID is used.
                Dim intDBid As Integer = CInt(dtbTable.Tabelle.Rows(0)("ID").ToString)

                ' Deletes the ObjObjektSperre rows that belong to this database file and to
                ' JVDB.gSQLAktUserID; other users' rows for the same file stay.
                dtbTable.pfcSqlCmd("DELETE FROM ObjObjektSperre WHERE DBDateiID_fk = " & intDBid.ToString & " AND UserID_fk = " & CStr(JVDB.gSQLAktUserID), False)

            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
        End Try
    End Sub

    ''' <summary>
    ''' Beendet das Programm, wenn die Datenbankverbindung es verlangt
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub OnProgramStop() Handles FDB.Programmstoppen
        End
    End Sub

#End Region

#Region "Funktionen zum Aufteilen, Zusammenfügen von Filenames"

    ''' <summary>
    ''' Gibt den letzten Teil eines Pfades zurück
    ''' </summary>
    Public Function GetLastSegment(ByVal strFilename As String) As String
        ' In Visual Basic a String compared with Nothing by = also matches "", so an empty path
        ' returns Nothing too.
        If strFilename = Nothing Then Return Nothing

        ' Splits on backslash and takes the last element, so C:\data\plan.mdb gives plan.mdb. A
        ' string without a backslash comes back whole, and a path ending in a backslash yields "".
        Dim vfi As String() = Split(strFilename, "\")
        Return vfi(UBound(vfi))
    End Function

    ''' <summary>
    ''' Gibt den Datei Namen ohne die letzte Endung zurück
    ''' </summary>
    Public Function DropLastSubSegment(ByVal strFilename As String) As String
        ' Empty or Nothing input returns Nothing, as in GetLastSegment.
        If strFilename = Nothing Then Return Nothing

        Dim vfi As String() = Split(strFilename, "\")
        ' Only the file-name part is split on dots, so dots in folder names do not matter.
        ' C:\x\plan.v2.mdb splits into plan, v2 and mdb and returns plan.v2; the folder part is
        ' not returned.
        Dim vfj As String() = Split(vfi(UBound(vfi)), ".")
        vfj(UBound(vfj)) = Nothing
        ' Shrinks the array by one to drop the last dot part. A name with no dot leaves a single
        ' element; the ReDim to upper bound -1 then makes an empty array, and the result is "".
        ReDim Preserve vfj(UBound(vfj) - 1)
        Return Join(vfj, ".")
    End Function

    ''' <summary>
    ''' Gibt den Pfad ohne den letzten Teil zurück
    ''' </summary>
    Public Function DropLastSegment(ByVal strFilename As String) As String
        ' Empty or Nothing input returns Nothing.
        If strFilename = Nothing Then Return Nothing

        Dim vfi As String() = Split(strFilename, "\")
        ' Drops the last backslash part: C:\x\plan.mdb gives C:\x, C:\x\ also gives C:\x, and a
        ' string without a backslash gives "".
        ReDim Preserve vfi(UBound(vfi) - 1)
        Return Join(vfi, "\")
    End Function

    ''' <summary>
    ''' Gibt die Endung des Datei Namens zurück
    ''' </summary>
    ''' <param name="strFilename">enthält den Datei Namen mit vollem Pfad</param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Function GetLastSubSegment(ByVal strFilename As String) As String
        Dim vfh As String = ""

        ' vfh starts as "", so a failure after the check returns "" rather than Nothing; only an
        ' empty or Nothing input returns Nothing.
        Try
            If strFilename = Nothing Then Return Nothing

            Dim vfi As String() = Split(strFilename, "\")
            ' C:\x\plan.mdb gives mdb. A name without a dot, such as C:\x\README, returns the
            ' whole name README, and C:\a.b\file returns file because only the last path part is
            ' split.
            Dim vfj As String() = Split(vfi(UBound(vfi)), ".")
            vfh = vfj(UBound(vfj))
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
        End Try

        Return vfh
    End Function

    ''' <summary>
    ''' Ermittelt ob eine Datei existiert
    ''' </summary>
    ''' <param name="strFile">Dateiname mit vollem Pfad</param>
    ''' <returns>Wahrheitswert</returns>
    ''' <remarks></remarks>
    Public Function FileExists(ByVal strFile As String) As Boolean
        ' Leading and trailing blanks are removed before the check. File.Exists answers False
        ' instead of throwing for invalid paths or missing rights.
        Return System.IO.File.Exists(Trim(strFile))
    End Function

    ''' <summary>
    ''' Prüfung, ob ein Directory existiert
    ''' </summary>
    ''' <param name="strDirectory">Directory</param>
    ''' <returns>Wahrheitswert</returns>
    ''' <remarks></remarks>
    Public Function DirectoryExists(ByVal strDirectory As String) As Boolean
        ' Same trimming as FileExists; Directory.Exists answers False rather than throwing for
        ' invalid input.
        Return System.IO.Directory.Exists(Trim(strDirectory))
    End Function
#End Region

    ''' <summary>
    ''' Funktion prüft ob die Detail-Seite im Hauptfenster geöffnet ist
    ''' </summary>
    ''' <returns>0  = Die Seite ist nicht geöffnet
    ''' 1  = Die Seite ist geöffnet
    ''' </returns>
    ''' <remarks></remarks>
    Public Function GetTabPageState() As Integer
        Dim vek As Integer = 0
        Try
            ' The page counts as open only while the page object is in the TabPages collection; a
            ' page that is present but not selected still gives 1.
            If My.Forms.frmMain.MainTabControl.TabPages.Contains(My.Forms.frmMain.DetailsTabPage) Then vek = 1
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
        End Try

        ' Any exception while reaching the main form is logged and reported as 0, the same as a
        ' closed page.
        Return vek
    End Function

    ''' <summary>
    ''' Twenty Add calls with distinct keys. SortedList.Add throws on a key already present and
    ''' nothing here clears the list, so a second call in the same process throws at the first Add;
    ''' with no Try here, that exception reaches the caller.
    ''' </summary>
    Public Sub InitializeFieldDefinitions()
        FieldDefinitions.Add(ResourceStrings.LookupString(80338), ResourceStrings.LookupString(81017))
        FieldDefinitions.Add(ResourceStrings.LookupString(80345), ResourceStrings.LookupString(49221))
        FieldDefinitions.Add(ResourceStrings.LookupString(80335), ResourceStrings.LookupString(241406))
        FieldDefinitions.Add(ResourceStrings.LookupString(78720), ResourceStrings.LookupString(78626))
        FieldDefinitions.Add(ResourceStrings.LookupString(80182), ResourceStrings.LookupString(85257))
        FieldDefinitions.Add(ResourceStrings.LookupString(80083), ResourceStrings.LookupString(79908))
        FieldDefinitions.Add(ResourceStrings.LookupString(81594), ResourceStrings.LookupString(369892))
        FieldDefinitions.Add(ResourceStrings.LookupString(135770), ResourceStrings.LookupString(135745))
        FieldDefinitions.Add(ResourceStrings.LookupString(12573), ResourceStrings.LookupString(54450))
        FieldDefinitions.Add(ResourceStrings.LookupString(80151), ResourceStrings.LookupString(81071))
        FieldDefinitions.Add(ResourceStrings.LookupString(81541), ResourceStrings.LookupString(1777))
        FieldDefinitions.Add(ResourceStrings.LookupString(80207), ResourceStrings.LookupString(325182))
        FieldDefinitions.Add(ResourceStrings.LookupString(81557), ResourceStrings.LookupString(110020))
        FieldDefinitions.Add(ResourceStrings.LookupString(162720), ResourceStrings.LookupString(14056))
        FieldDefinitions.Add(ResourceStrings.LookupString(80200), ResourceStrings.LookupString(15966))
        FieldDefinitions.Add(ResourceStrings.LookupString(80141), ResourceStrings.LookupString(54418))
        FieldDefinitions.Add(ResourceStrings.LookupString(80254), ResourceStrings.LookupString(105929))
        FieldDefinitions.Add(ResourceStrings.LookupString(80238), ResourceStrings.LookupString(721011))
        FieldDefinitions.Add(ResourceStrings.LookupString(61237), ResourceStrings.LookupString(34115))
        FieldDefinitions.Add(ResourceStrings.LookupString(80198), ResourceStrings.LookupString(227))
    End Sub

    ''' <summary>
    ''' Uses the same twenty keys as InitializeFieldDefinitions, so a key found in one list is found
    ''' in the other. Values may repeat, as two pairs of keys here share a value; only keys must be
    ''' unique. A second call throws to the caller, as above.
    ''' </summary>
    Public Sub InitializeAlternateFieldDefinitions()
        AlternateFieldDefinitions.Add(ResourceStrings.LookupString(80338), ResourceStrings.LookupString(721019))
        AlternateFieldDefinitions.Add(ResourceStrings.LookupString(80345), ResourceStrings.LookupString(77981))
        AlternateFieldDefinitions.Add(ResourceStrings.LookupString(80335), ResourceStrings.LookupString(240820))
        AlternateFieldDefinitions.Add(ResourceStrings.LookupString(78720), ResourceStrings.LookupString(43860))
        AlternateFieldDefinitions.Add(ResourceStrings.LookupString(80182), ResourceStrings.LookupString(13887))
        AlternateFieldDefinitions.Add(ResourceStrings.LookupString(80083), ResourceStrings.LookupString(53036))
        AlternateFieldDefinitions.Add(ResourceStrings.LookupString(81594), ResourceStrings.LookupString(369722))
        AlternateFieldDefinitions.Add(ResourceStrings.LookupString(12573), ResourceStrings.LookupString(12567))
        AlternateFieldDefinitions.Add(ResourceStrings.LookupString(135770), ResourceStrings.LookupString(721002))
        AlternateFieldDefinitions.Add(ResourceStrings.LookupString(80151), ResourceStrings.LookupString(53036))
        AlternateFieldDefinitions.Add(ResourceStrings.LookupString(81541), ResourceStrings.LookupString(1783))
        AlternateFieldDefinitions.Add(ResourceStrings.LookupString(80207), ResourceStrings.LookupString(323830))
        AlternateFieldDefinitions.Add(ResourceStrings.LookupString(81557), ResourceStrings.LookupString(106064))
        AlternateFieldDefinitions.Add(ResourceStrings.LookupString(162720), ResourceStrings.LookupString(162812))
        AlternateFieldDefinitions.Add(ResourceStrings.LookupString(80200), ResourceStrings.LookupString(78865))
        AlternateFieldDefinitions.Add(ResourceStrings.LookupString(80141), ResourceStrings.LookupString(12669))
        AlternateFieldDefinitions.Add(ResourceStrings.LookupString(80254), ResourceStrings.LookupString(12633))
        AlternateFieldDefinitions.Add(ResourceStrings.LookupString(80238), ResourceStrings.LookupString(13887))
        AlternateFieldDefinitions.Add(ResourceStrings.LookupString(61237), ResourceStrings.LookupString(58040))
        AlternateFieldDefinitions.Add(ResourceStrings.LookupString(80198), ResourceStrings.LookupString(35555))
    End Sub

    ''' <summary>
    ''' Prüft, ob für die Datenbank ein Login-Passwort abgefragt werden muss, und zeigt ggf. den Login-Dialog
    ''' </summary>
    ''' <param name="strFensterName">Datenbankname</param>
    ''' <param name="frmLoginName">aufrufendes Fenster</param>
    ''' <returns>Wahrheitswert</returns>
    ''' <remarks></remarks>
    Public Function CheckLoginRequired(ByVal strFensterName As String, ByVal frmLoginName As Form) As Boolean
        ' Starts True, so a database below the threshold or with no stored password passes without
        ' a dialog.
        Dim blnOK As Boolean = True

        Try
            ' Reads the Benutzer table of the named database directly. A Nothing result means it
            ' could not be read, which counts as a failed check.
            Dim dtbBenut As DataTable = DatabaseGateway.RohZugriffmitDBName(strFensterName, "SELECT  * FROM Benutzer", False)

            If dtbBenut Is Nothing Then Return False

            ' Only the first row is examined. An empty table makes Rows(0) throw, and the Catch
            ' turns that into False.
            Dim drData As DataRow = dtbBenut.Rows(0)        ' Zeile auswählen

            Dim intVersion As Integer
            ' The first dot-separated part of this column must parse as an integer, otherwise the
            ' check fails.
            Dim bytes() As String = drData(ResourceStrings.LookupString(21859)).ToString.Split("."c)
            If Not Integer.TryParse(bytes(0), intVersion) Then Return False

            ' Values of 12 and above go on to the password test (16.2 gives 16). Below 12, for
            ' example 11.4, the function returns True without a dialog.
            If Not intVersion < 12 Then
                If drData(ResourceStrings.LookupString(292414)) IsNot System.DBNull.Value Then
                    ' A stored DBNull or empty string means no password is set, and the function
                    ' returns True without asking.
                    If Not Object.Equals(drData(ResourceStrings.LookupString(292414)), "") Then

                        Dim SkuDialogResult As DialogResult
                        ' The dialog is set up for a password-only check: tenant and user fields
                        ' are hidden, DBName receives the database name, and Bneu is False for an
                        ' existing user.
                        Dim formLogin As New frmLogin

                        formLogin.Text = ResourceStrings.LookupString(720963)
                        formLogin.lblPasswort.Text = ResourceStrings.LookupString(292414)
                        formLogin.lblxMandant.Visible = False
                        formLogin.ComboMandant.Visible = False
                        formLogin.teUserName.Visible = False
                        formLogin.teUserID.Visible = False
                        formLogin.DBName = strFensterName
                        formLogin.Bneu = False ' Benutzer existiert bereits

                        formLogin.tePasswort.Focus()               ' Fokus auf das Passwort

                        formLogin.lbHinweis.Text = ResourceStrings.LookupString(721343)
                        formLogin.pbzMulticode.SetToolTip(formLogin, ResourceStrings.LookupString(721286))

                        ' The caller's fade starts only when a caller form is given and is ended
                        ' once the modal dialog returns, so the fade-in is paired with a fade-out
                        ' whatever the answer.
                        If frmLoginName IsNot Nothing Then FadeEffect.BeginFadeIn(frmLoginName, True)
                        SkuDialogResult = formLogin.ShowDialog()
                        If frmLoginName IsNot Nothing Then FadeEffect.BeginFadeOut(frmLoginName)
                        ' Any result other than OK, including closing the window, counts as a
                        ' failed login.
                        If Not SkuDialogResult = DialogResult.OK Then
                            blnOK = False
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors such as a missing column are logged and treated as a failed check.
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
            blnOK = False
        End Try

        Return blnOK

    End Function

    ''' <summary>
    '''  Zeigt den Passwort-Dialog für die aktuelle Datenbank
    ''' </summary>
    ''' <param name="DBName">Datenbankname</param>
    ''' <param name="strPasswort">eingegebenes Passwort</param>
    ''' <param name="frmLoginName">aufrufendes Fenster</param>
    ''' <returns>False, wenn der Dialog abgebrochen wurde</returns>
    ''' <remarks></remarks>
    Public Function ShowPasswordDialog(ByVal DBName As String, ByRef strPasswort As String, ByVal frmLoginName As Form) As Boolean

        ' Cleared first so the caller sees "" after a cancel or an error.
        strPasswort = ""

        Try
            Dim ddssad As DialogResult
            Dim formLogin As New frmLogin
            Dim strPasswort1 As String = ""
            Dim drData As DataRow
            Dim Hinweis2 As String

            ' Reads the stored value from FDB's first Benutzer row only while FDB is connected.
            ' Otherwise strPasswort1 stays "" and the dialog opens in the new-password layout.
            If FDB IsNot Nothing Then
                If FDB.IstVerbunden Then
                    Dim dt1 As New DBDaten(FDB)
                    dt1.HoleDaten("SELECT  * FROM Benutzer", True, False)

                    drData = dt1.Tabelle.Rows(0)

                    If drData(ResourceStrings.LookupString(292414)) IsNot System.DBNull.Value Then
                        strPasswort1 = drData(ResourceStrings.LookupString(292414)).ToString
                    End If
                    drData = Nothing
                    dt1 = Nothing
                End If
            End If

            Hinweis2 = "Tragen Sie bitte hier ein neues Passwort für die aktuelle Datenbank ein. "
            Hinweis2 += "Dadurch haben nur Personen die Möglichkeit die Daten der aktuellen Datenbank im "
            Hinweis2 += " Wegweiser zu sehen, die dieses Passwort kennen."
            formLogin.pbzMulticode.SetToolTip(formLogin, Hinweis2)

            ' No stored value shows the new-password captions and hides the user fields. A stored
            ' value is decrypted with clsVerschl.TextEntschluesseln, placed in teDBusername, and
            ' the user fields are shown. PromptForPassword builds the same layout but takes its
            ' text from the caller without decrypting.
            If String.Equals(strPasswort1, "") Then
                formLogin.Text = ResourceStrings.LookupString(722639)
                formLogin.lbHinweis.Text = ResourceStrings.LookupString(722479)
                formLogin.teUserName.Visible = False
                formLogin.teUserID.Visible = False
            Else
                formLogin.Text = ResourceStrings.LookupString(722436)
                formLogin.lbHinweis.Text = ResourceStrings.LookupString(722554)
                strPasswort1 = clsVerschl.TextEntschluesseln(strPasswort1)
                formLogin.teDBusername.Text = strPasswort1
                formLogin.teUserName.Visible = True
                formLogin.teUserID.Visible = True
                formLogin.teUserName.Focus()
            End If

            formLogin.lblPasswort.Text = ResourceStrings.LookupString(722500)
            formLogin.lblxMandant.Visible = True
            formLogin.ComboMandant.Visible = True
            formLogin.lblDBuserinitial.Visible = False

            formLogin.DBName = DBName
            ' Bneu True marks a user that does not exist yet, the opposite of the setting in
            ' CheckLoginRequired.
            formLogin.Bneu = True     'Benutzer existiert noch nicht
            formLogin.teDBuserinitial.Visible = True

            ddssad = formLogin.ShowDialog()

            ' Only Cancel returns False; any other dialog result hands back formLogin.Passwort and
            ' True.
            If ddssad = DialogResult.Cancel Then
                strPasswort = ""
                Return False
            End If
            strPasswort = formLogin.Passwort
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
        Finally

        End Try

        Return True

    End Function

    ''' <summary>
    ''' Funktion ermittelt das Passwort aus der aktuellen Datenbank
    ''' </summary>
    ''' <returns>Text</returns>
    ''' <remarks></remarks>
    Public Function GetStoredPassword() As String
        ' The resource default is what the caller gets when the Benutzer table cannot be read, for
        ' example with FDB unset. This default is not decrypted.
        Dim strForm As String = ResourceStrings.LookupString(15202)
        Try
            ' Opens the database by FDB's DataSource name through DatabaseGateway rather than
            ' through FDB's open connection.
            Dim dt1 As DataTable = DatabaseGateway.RohZugriffmitDBName(FDB.Verbindung.DataSource, "Select * from Benutzer", False)
            If dt1 IsNot Nothing Then
                Dim drData As DataRow = dt1.Rows(0)
                ' The first row's stored value is decrypted before it is returned, the reverse of
                ' the encryption TestPasswordConnection applies to entered text.
                strForm = clsVerschl.TextEntschluesseln(drData(ResourceStrings.LookupString(292414)).ToString)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
        End Try
        Return strForm
    End Function

#Region "Prüfung, ob das DB-Passwort stimmt"

    Public Function TestPasswordConnection(ByVal strPasswort As String) As Boolean
        Dim blnOK As Boolean = False

        Try
            ' The entered text is encrypted first and compared with the stored column, so a match
            ' needs TextVerschluesseln to produce exactly the stored text for that input; the
            ' plain text is never compared.
            strPasswort = clsVerschl.TextVerschluesseln(strPasswort)

            Dim dtbnew As DataTable
            ' A connected FDB reuses its open connection; a disconnected one is reached by its
            ' DataSource name, so the query is issued in both states.
            If FDB.IstVerbunden Then
                ' Single quotes in the encrypted text are doubled so it stays inside the SQL
                ' literal.
                dtbnew = DatabaseGateway.RohZugriff(FDB.Verbindung, "Select * from Benutzer WHERE Passwort = '" + Replace(strPasswort, "'", "''") + "';", False)
            Else
                dtbnew = DatabaseGateway.RohZugriffmitDBName(FDB.Verbindung.DataSource, "Select * from Benutzer WHERE Passwort = '" + Replace(strPasswort, "'", "''") + "';", False)
            End If

            ' One or more matching rows mean the password is right. A failed query returns Nothing
            ' and counts as wrong.
            If dtbnew IsNot Nothing AndAlso dtbnew.Rows.Count > 0 Then blnOK = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
        End Try
        Return blnOK
    End Function

#End Region

#Region "Verschlüsselte Passwortabfrage"

    ''' <summary>
    ''' Aufruf des Passwort-Fensters
    ''' </summary>
    ''' <param name="strPasswortText">bisheriges Passwort, leer bei Neuanlage</param>
    ''' <param name="strFensterName">Datenbankname</param>
    ''' <returns>eingegebenes Passwort oder "nix" bei Abbruch</returns>
    ''' <remarks></remarks>
    Public Function PromptForPassword(Optional ByVal strPasswortText As String = "", Optional ByVal strFensterName As String = "") As String
        ' "nix" is returned for Cancel and for any exception, so callers test for that text to
        ' tell a cancel from an entered password.
        Dim strUsername As String = "nix"
        Try
            Dim skdfbk As DialogResult
            Dim formLogin1 As New frmLogin

            ' An empty database name falls back to the data source of FDB's connection.
            If strFensterName = "" Then strFensterName = FDB.Verbindung.DataSource

            Dim Hinweis2 As String = "Tragen Sie bitte hier ein neues Passwort für die aktuelle Datenbank ein. "
            Hinweis2 += "Dadurch haben nur Personen die Möglichkeit die Daten der aktuellen Datenbank im "
            Hinweis2 += " Wegweiser zu sehen, die dieses Passwort kennen."
            formLogin1.pbzMulticode.SetToolTip(formLogin1, Hinweis2)

            ' Same two layouts as ShowPasswordDialog, but a given old text is shown in
            ' teDBusername exactly as passed, without decrypting it.
            If String.Equals(strPasswortText, "") Then
                formLogin1.Text = ResourceStrings.LookupString(722639)
                formLogin1.lbHinweis.Text = ResourceStrings.LookupString(722479)
                formLogin1.teUserName.Visible = False
                formLogin1.teUserID.Visible = False
            Else
                formLogin1.Text = ResourceStrings.LookupString(722436)
                formLogin1.lbHinweis.Text = ResourceStrings.LookupString(722554)
                formLogin1.teDBusername.Text = strPasswortText
                formLogin1.teUserName.Visible = True
                formLogin1.teUserID.Visible = True
                formLogin1.teUserName.Focus()
            End If

            formLogin1.lblPasswort.Text = ResourceStrings.LookupString(722500)
            formLogin1.lblxMandant.Visible = True
            formLogin1.ComboMandant.Visible = True
            formLogin1.lblDBuserinitial.Visible = False

            formLogin1.DBName = strFensterName
            formLogin1.Bneu = True     'Benutzer existiert noch nicht
            formLogin1.teDBuserinitial.Visible = True

            skdfbk = formLogin1.ShowDialog()

            ' Any result other than Cancel returns formLogin1.Passwort, even if the window was
            ' closed another way.
            If skdfbk = DialogResult.Cancel Then
                strUsername = "nix"
            Else
                strUsername = formLogin1.Passwort
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
        End Try

        Return strUsername
    End Function

#End Region

    ''' <summary>
    ''' Stellt den Bearbeitungsmodus eines Formulars ein
    ''' </summary>
    Public Function ApplyFormMode(ByVal intMode As Integer, ByVal frm As Form) As Integer
        ' Mode 0 enables the BAche button, modes 1 and 2 disable it, and the mode is returned
        ' unchanged. Any other mode changes nothing and returns 0.
        Dim intResult As Integer = 0
        Try
            Select Case intMode
                Case 0
                    intResult = 0
                    ' Controls.Find with False searches only the form's direct children. The Count
                    ' = 1 guard skips forms without a ButtonPanel instead of failing on a missing
                    ' panel.
                    If frm.Controls.Find("ButtonPanel", False).Count = 1 Then frm.Controls("ButtonPanel").Controls("BAche").Enabled = True
                Case 1
                    intResult = 1
                    If frm.Controls.Find("ButtonPanel", False).Count = 1 Then frm.Controls("ButtonPanel").Controls("BAche").Enabled = False
                Case 2
                    intResult = 2
                    If frm.Controls.Find("ButtonPanel", False).Count = 1 Then frm.Controls("ButtonPanel").Controls("BAche").Enabled = False
            End Select
            ' Refresh repaints the form so the button state shows at once.
            frm.Refresh()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
        End Try
        Return intResult
    End Function

    ''' <summary>
    ''' Stellt den Ansichtsmodus eines Formulars ein
    ''' </summary>
    Public Sub SetViewMode(ByVal intMode As Integer, ByVal frm As Form)
        ' ViewState becomes 2 minus the mode: 0 gives 2, 1 gives 1, 2 gives 0. Only mode 2 enables
        ' BAche; mode values other than 0, 1 and 2 leave ViewState and the button unchanged and
        ' only refresh.
        Try
            Select Case intMode
                Case 0
                    ViewState = 2
                    If frm.Controls.Find("ButtonPanel", False).Count = 1 Then frm.Controls("ButtonPanel").Controls("BAche").Enabled = False
                Case 1
                    ViewState = 1
                    If frm.Controls.Find("ButtonPanel", False).Count = 1 Then frm.Controls("ButtonPanel").Controls("BAche").Enabled = False
                Case 2
                    ViewState = 0
                    If frm.Controls.Find("ButtonPanel", False).Count = 1 Then frm.Controls("ButtonPanel").Controls("BAche").Enabled = True
            End Select
            frm.Refresh()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
        End Try
    End Sub

    ''' <summary>
    ''' Lädt die Datensätze eines Gefährdungs-Katalogs für eine Datenbank
    ''' </summary>
    ''' <param name="strDBName">Datenbankname</param>
    ''' <param name="lngGefKatID">ID des Katalogs</param>
    ''' <param name="blnGenaueAnalage">genaue Prüfung über die Beschreibung</param>
    ''' <param name="lngDBNr">Datenbank-Nummer, kleiner 1 = aktuelle Datenbank</param>
    ''' <returns>geladene Daten oder Nothing</returns>
    ''' <remarks></remarks>
    Public Function LoadDatabaseRecords(ByVal strDBName As String, ByVal lngGefKatID As Integer, ByVal blnGenaueAnalage As Boolean, lngDBNr As Integer) As DBDaten
        ' Stays Nothing unless the final query ran, so every early exit and every error returns
        ' Nothing.
        Dim drData As DBDaten = Nothing
        Try
            ' FDB must be connected, although the lookups that follow go through DataConnection.
            If Not FDB.IstVerbunden Then Return Nothing

            Dim strLoad As String
            Dim intDBNr As Integer
            Dim cdbDBAkt As New DBDaten(DataConnection)

            ' The database type that GetAccessLevel also treats specially gets no records here.
            If String.Equals(FDB.DBType.ToUpper, ResourceStrings.LookupString(36317)) Then Return Nothing

            ' A number below 1 means the current database. Its ID is looked up in DBDateien by
            ' FDB's database name, and anything other than exactly one match returns Nothing.
            If lngDBNr < 1 Then
                Dim dtbDB As New DBDaten(DataConnection)

                dtbDB.HoleDaten("SELECT * FROM DBDateien WHERE DBFileName = '" + Replace(FDB.Verbindung.Database, "'", "''") + "'", True, False)    ' nur aktuelle Datenbank

                If dtbDB.AnzahlZeilen = 1 Then
                    intDBNr = CInt(dtbDB.Tabelle.Rows(0)("ID").ToString)
                Else
                    Return Nothing
                End If
            Else
                intDBNr = lngDBNr
            End If

            ' The detailed mode first reads the Abschnitt2 rows with the catalog ID. With none
            ' found, the query uses a plain suffix and the ID. With rows found, it appends the
            ' first row's value and then each further row's value after a separator, ending with a
            ' semicolon.
            If blnGenaueAnalage Then
                Dim dtbAbschnitt1 As New DBDaten(DataConnection)
                dtbAbschnitt1.HoleDaten("Select * FROM Abschnitt2 Where ID = " + CStr(lngGefKatID), True, False)

                If dtbAbschnitt1.AnzahlZeilen = 0 Then
                    strLoad = ResourceStrings.LookupString(722837) + CStr(intDBNr) + ResourceStrings.LookupString(515467) + CStr(lngGefKatID)
                Else
                    strLoad = ResourceStrings.LookupString(722837) + CStr(intDBNr) + ResourceStrings.LookupString(722914) + CStr(lngGefKatID) + ResourceStrings.LookupString(722899) + dtbAbschnitt1.Tabelle.Rows(0)(ResourceStrings.LookupString(516176)).ToString
                    ' The loop starts at 1 because row 0 was added before it; rows holding a and b
                    ' give a, separator, b, then ";".
                    For i As Integer = 1 To dtbAbschnitt1.AnzahlZeilen - 1
                        strLoad = strLoad + ResourceStrings.LookupString(19217) + dtbAbschnitt1.Tabelle.Rows(i)(ResourceStrings.LookupString(516176)).ToString
                    Next
                    strLoad += ";"
                End If
            Else
                ' Without the detailed mode, the query is the prefix, the database number, a
                ' resource part and the catalog ID.
                strLoad = ResourceStrings.LookupString(722837) + CStr(intDBNr) + ResourceStrings.LookupString(722884) + CStr(lngGefKatID)
            End If

            ' The DBDaten object itself is returned, so the caller reads the rows through its
            ' Tabelle.
            cdbDBAkt.HoleDaten(strLoad, True, False)
            drData = cdbDBAkt

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
        End Try

        Return drData
    End Function

    ''' <summary>
    ''' Ermittelt den höchsten Wert für eine Datenbank aus der übergebenen Tabelle
    ''' </summary>
    ''' <param name="strDBName"></param>
    ''' <param name="dtbDBen"></param>
    ''' <returns>höchster Wert, -1 wenn nicht vorhanden</returns>
    ''' <remarks></remarks>
    Public Function GetHighestValue(ByVal strDBName As String, ByVal dtbDBen As DBDaten) As Integer
        ' -1 means no row matched the name; 0 means rows matched but none held a positive number.
        Dim lngVerlaengerung As Integer
        Try
            ' Set inside the Try before anything can fail, so an error, for example a DBDaten
            ' without a table, also returns -1.
            lngVerlaengerung = -1
            Dim drDBen As DataRow() = dtbDBen.Tabelle.Select(ResourceStrings.LookupString(515330) + strDBName + "'")

            If drDBen.Length > 0 Then
                Dim bOK As Boolean
                Dim iTemp As Integer = 0
                Dim iSaveVerl As Integer = 0
                ' Takes the largest integer in the column across the matching rows. Text that does
                ' not parse counts as 0, so values 1, x and 2 give 2, and values x and -3 give 0.
                For i As Integer = 0 To drDBen.Length - 1
                    bOK = Integer.TryParse(drDBen(i)(ResourceStrings.LookupString(218471)).ToString, iTemp)
                    If Not bOK Then iTemp = 0
                    If iTemp > iSaveVerl Then iSaveVerl = iTemp
                Next i
                lngVerlaengerung = iSaveVerl
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
        End Try
        Return lngVerlaengerung
    End Function

    ''' <summary>
    ''' Lädt die Formular-Zugriffe des Benutzers für die aktuelle Datenbank
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AssignUserPermissions(Optional ByVal lngDBnr As Integer = 0, Optional ByVal UserID As Integer = 0)
        ' Needs a connected FDB and DatabaseUpdater.AlreadyResolved; otherwise it returns at once
        ' and CurrentData keeps its previous rows.
        Try
            If Not FDB.IstVerbunden Then Exit Sub
            If Not DatabaseUpdater.AlreadyResolved Then Exit Sub

            Dim dtbAlbum As New DBDaten(DataConnection)
            Dim dt1 As New DBDaten(DataConnection)

            ' CurrentData is replaced before any query runs. An exit after this point, such as no
            ' single DBDateien match, leaves it as a new DBDaten that has not loaded anything.
            CurrentData = dtbAlbum

            ' UserID 0 stands for the signed-in user.
            If UserID = 0 Then UserID = JVDB.gSQLAktUserID

            'Datenbanknummer ermitteln
            If lngDBnr = 0 Then
                ' The database number comes from DBDateien by FDB's database name; anything other
                ' than exactly one match ends the routine.
                dt1.HoleDaten("SELECT * FROM DBDateien WHERE DBFileName = '" + Replace(FDB.Verbindung.Database, "'", "''") + "'", True, False)

                If dt1.AnzahlZeilen = 1 Then
                    lngDBnr = CInt(dt1.Tabelle.Rows(0)("ID").ToString)
                Else
                    Exit Sub
                End If
            End If

            Dim strInsertString As String = ""
            Dim strSqlString As String = "select * from BenutzerFormZugriff WHERE UserID_fk = " + CStr(UserID) + ";"
            ' Collects one column from each of the user's BenutzerFormZugriff rows into a list
            ' joined by a resource separator.
            dt1.HoleDaten(strSqlString, True, False)

            If dt1.AnzahlZeilen > 0 Then
                For Each drDat As DataRow In dt1.Tabelle.Rows
                    strInsertString = strInsertString + drDat(ResourceStrings.LookupString(516176)).ToString + ResourceStrings.LookupString(19217)
                Next

                ' Drops the last character, which removes the trailing separator when that
                ' separator is one character long: with separator s and values 3 and 7, the text
                ' 3s7s becomes 3s7.
                strInsertString = strInsertString.Substring(0, strInsertString.Length - 1)
            End If

            ' The query has two forms: without collected values the list part is left out
            ' entirely; with values, the list is placed between two resource parts.
            If strInsertString = "" Then
                strSqlString = ResourceStrings.LookupString(722082) + CStr(lngDBnr) + ResourceStrings.LookupString(722143) + CStr(UserID) + ";"
            Else
                strSqlString = ResourceStrings.LookupString(722082) + CStr(lngDBnr) + ResourceStrings.LookupString(722143) + CStr(UserID) + ResourceStrings.LookupString(721972) + strInsertString + ResourceStrings.LookupString(721962)
            End If

            ' Any row from this query sets JVDB.gAktUserIsDbAdm, which ApplyFormAccess,
            ' ApplyPanelRestrictions, GetAccessLevel and HasDatabaseAccess treat as full rights.
            dt1.HoleDaten(strSqlString, True, False)

            If dt1.AnzahlZeilen > 0 Then
                JVDB.gAktUserIsDbAdm = True
            Else
                JVDB.gAktUserIsDbAdm = False
            End If

            ' The same two-form choice applies to the query that fills CurrentData.
            If strInsertString = "" Then
                strSqlString = ResourceStrings.LookupString(721942) + CStr(lngDBnr) + ResourceStrings.LookupString(721992) + CStr(UserID) + ResourceStrings.LookupString(722351)
            Else
                strSqlString = ResourceStrings.LookupString(721942) + CStr(lngDBnr) + ResourceStrings.LookupString(721992) + CStr(UserID) + ResourceStrings.LookupString(722431) + strInsertString + ResourceStrings.LookupString(722400)
            End If

            ' BenutzerFormZugriff füllen
            CurrentData.HoleDaten(strSqlString, False, False)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
        End Try
    End Sub

    ''' <summary>
    ''' Prüft, ob der Name einer Versions-Datenbank entspricht
    ''' </summary>
    ''' <param name="strFormName">Name</param>
    ''' <returns>Wahrheitswert</returns>
    ''' <remarks></remarks>
    Public Function IsVersionDatabaseName(ByVal strFormName As String) As Boolean
        Dim blnOK As Boolean = False
        Try
            ' Requires exactly six characters that start with lowercase sgp (StartsWith compares
            ' case-sensitively) and digits from index 4 on; index 3 is not checked. sgp_17 and
            ' sgpx12 give True, sgp17x gives False because 7x does not parse, and sgp1234 gives
            ' False by length.
            If strFormName.StartsWith("sgp") Then
                If strFormName.Length = 6 Then
                    Dim chElement As String = strFormName.Substring(4)
                    Dim intNummer As Integer
                    If Integer.TryParse(chElement, intNummer) Then blnOK = True
                End If
            End If

        Catch ex As Exception
            ' A Nothing name fails on StartsWith and is logged and returned as False.
            blnOK = False
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
        End Try
        Return blnOK
    End Function

    ''' <summary>
    ''' Ermittelt das Zugriffsrecht für ein Fenster
    ''' </summary>
    ''' <param name="vel">Controls des Fensters</param>
    ''' <param name="frm">Fenster</param>
    ''' <returns>Rechte 0 - 2</returns>
    ''' <remarks></remarks>
    Public Function GetAccessLevel(ByVal vel As Control.ControlCollection, ByVal frm As Form) As Integer

        Dim vem As Integer

        Try
            If frm Is Nothing Then
                Error 1
            End If

            ' Starts at full rights. Each shortcut below returns 2, and only the form-specific
            ' routines at the end can lower it.
            vem = 2

            ' Bei Access dürfen alle alles
            If FDB.DBType = ResourceStrings.LookupString(36317) Then
                vem = 2
                Return vem
            End If

            ' Datenbankadministrator hat immer alle Rechte
            If JVDB.gSQLAktUserID = 1 Or JVDB.gAktOwnerID = JVDB.gSQLAktUserID Or JVDB.gAktUserIsSrvAdm Or JVDB.gAktUserIsDbAdm Then
                ' Admin users also get the admin panel shown, before any form-specific routine
                ' runs. The test uses Or, so all four conditions are evaluated.
                My.Forms.frmMain.AdminPanel.Visible = True
                vem = 2
                Return vem
            End If

            ' Prüfung, ob die Datenbank ihrer Version entspricht
            If FDB.Verbindung.Database.StartsWith("sgp") Then
                ' Takes the characters from index 4 to the end, so a database named sgp_17 yields
                ' 17. With a program major version of 18, the test 16 ≤ 17 ≤ 18 passes and full
                ' rights return; numbers below 16 or above the running major version fall through.
                Dim versionstext As String = FDB.Verbindung.Database.Substring(4, FDB.Verbindung.Database.Length - 4)
                Try
                    Dim versionsnummer As Integer
                    If Integer.TryParse(versionstext, versionsnummer) Then
                        If versionsnummer <= My.Application.Info.Version.Major And versionsnummer >= 16 Then
                            My.Forms.frmMain.AdminPanel.Visible = True
                            vem = 2
                            Return vem
                        End If
                    End If
                Catch ex As Exception
                End Try
            End If

            ' Lokaler Datenbankadministrator
            Dim dtbAdmin As New DBDaten(DataConnection)
            Dim strAdmini As String = "SELECT * FROM DBAdmini"
            ' Looks up the user's DBAdmini row for FDB's AnwenderDBName; single quotes in the name
            ' are doubled for the SQL literal.
            strAdmini = strAdmini + " WHERE DBName = '" + Replace(FDB.AnwenderDBName, "'", "''") + "' AND UserID_fk = " + CStr(JVDB.gSQLAktUserID) + ";"

            dtbAdmin.HoleDaten(strAdmini, True, False)

            ' Exactly one row with the flag set returns the current value, which is still 2 at
            ' this point.
            If dtbAdmin.AnzahlZeilen = 1 Then
                If CBool(dtbAdmin.Tabelle.Rows(0)(ResourceStrings.LookupString(515950))) Then
                    vem = vem
                    Return vem
                End If
            End If

            Dim strFormName As String = ""
            Dim strSubFormName As String = ""

            If My.Forms.frmMain.NavigationTree.Focused Then strFormName = ""

            ' ActiveTab picks the name used for tree-node and general form checks; tabs not listed
            ' keep "".
            Select Case ActiveTab
                Case SelectedTabNames.Mitarbeiter
                    strFormName = "sgpMitarbeiter"
                Case SelectedTabNames.Personaleinsatz
                    strFormName = "MitarbeiterMasken__Einsatz"
                Case SelectedTabNames.Nachunternehmer
                    strFormName = "sgpSubunternehmen"
                Case SelectedTabNames.Arbeitsmittel, SelectedTabNames.Arbeitsmittel2
                    strFormName = "sgpAMliste"
                Case SelectedTabNames.PSA
                    strFormName = "sgpPersSchutzAusr"
                Case SelectedTabNames.Gefahrstoff
                    strFormName = "sgpGefahrstoffliste"
                Case SelectedTabNames.DokumenteFirma
                    strFormName = ResourceStrings.LookupString(31977)
                Case SelectedTabNames.Unfaelle
                    strFormName = "Unfallliste"
                Case SelectedTabNames.Baustellen
                    strFormName = "sgpBaustellenliste"
                Case SelectedTabNames.Objekte
                    strFormName = "sgpObjekteliste"
                Case SelectedTabNames.UnterwNachweis
                    strFormName = "sgpVorlagenUnterweisg"
                Case SelectedTabNames.Unterweisungen
                    strFormName = "sgpUnterwMitarbeiter"
                Case SelectedTabNames.Qualifikationen
                    strFormName = "Qualifikationenliste"
                Case SelectedTabNames.Schulungen
                    strFormName = "sgpSchulungenliste"
                Case SelectedTabNames.Schulungsorte
                    strFormName = "sgpSchulungsortliste"
                Case SelectedTabNames.MitarbeiterEinsatz
                    strFormName = "MitarbeiterMasken__Einsatz"
                Case SelectedTabNames.AMVUntersuchung
                    strFormName = "AMVliste"
                Case SelectedTabNames.Eignungsuntersuchung
                    strFormName = "AMVeignungsliste_neu"
                Case SelectedTabNames.Untersuchgruppe
                    strFormName = "AMVuntersgruppenliste"
                Case SelectedTabNames.Gefaehrdungsbeurteilung
                    strFormName = "Gefaehrdungsbeurteilung_neues_GUI"
                Case SelectedTabNames.SiGePlanClassic
                    strFormName = "SiGePlan"
                Case SelectedTabNames.SiGePlanAlternative
                    strFormName = "SiGePlanFensterAusklammern"
                Case SelectedTabNames.SiGePlanDirekt
                    strFormName = "sgpPlanSPMasksliste"
                Case SelectedTabNames.SiGePlanNeu
                    strFormName = "SiGePlan_Neu"
                Case SelectedTabNames.Firmenstruktur
                    strFormName = "FirmenstrukturViewnew"
                Case SelectedTabNames.Unterlagen
                    strFormName = "Unterlagen"
                Case SelectedTabNames.Vorank
                    strFormName = ResourceStrings.LookupString(25503)
                Case SelectedTabNames.Aushang
                    strFormName = ResourceStrings.LookupString(32585)
                Case SelectedTabNames.None
                    strFormName = ""
            End Select

            ' PrintHelpers.CurrentTab picks the second name, which ApplyPanelRestrictions uses for
            ' its lookup. The user and user-group tabs return from here directly, skipping the
            ' form-specific routines below.
            Select Case PrintHelpers.CurrentTab
                Case SelectedTabNames.Mitarbeiter
                    strSubFormName = "sgpMitarbeiter"
                Case SelectedTabNames.Personaleinsatz
                    strSubFormName = "MitarbeiterMasken__Einsatz"
                Case SelectedTabNames.Nachunternehmer
                    strSubFormName = "sgpSubunternehmen"
                Case SelectedTabNames.Arbeitsmittel, SelectedTabNames.Arbeitsmittel2
                    strSubFormName = "sgpAMliste"
                Case SelectedTabNames.PSA
                    strSubFormName = "sgpPersSchutzAusr"
                Case SelectedTabNames.Gefahrstoff
                    strSubFormName = "sgpGefahrstoffliste"
                Case SelectedTabNames.DokumenteFirma
                    strSubFormName = ResourceStrings.LookupString(31977)
                Case SelectedTabNames.Baustellen
                    strSubFormName = "sgpBaustellenliste"
                Case SelectedTabNames.Objekte
                    strSubFormName = "sgpObjekteliste"
                Case SelectedTabNames.Unterweisungen
                    strSubFormName = "sgpUnterwMitarbeiter"
                Case SelectedTabNames.UnterwNachweis
                    strSubFormName = "sgpVorlagenUnterweisg"
                Case SelectedTabNames.Qualifikationen
                    strSubFormName = "Qualifikationenliste"
                Case SelectedTabNames.Schulungen
                    strSubFormName = "sgpSchulungenliste"
                Case SelectedTabNames.Schulungsorte
                    strSubFormName = "sgpSchulungsortliste"
                Case SelectedTabNames.AMVUntersuchung
                    strSubFormName = "AMVliste"
                Case SelectedTabNames.Eignungsuntersuchung
                    strSubFormName = "AMVeignungsliste_neu"
                Case SelectedTabNames.MitarbeiterEinsatz
                    strSubFormName = ResourceStrings.LookupString(723613)
                Case SelectedTabNames.Untersuchgruppe
                    strSubFormName = "AMVuntersgruppenliste"
                Case SelectedTabNames.Gefaehrdungsbeurteilung
                    strSubFormName = "Gefaehrdungsbeurteilung_neues_GUI"
                Case SelectedTabNames.SiGePlanClassic
                    strSubFormName = "SiGePlan"
                Case SelectedTabNames.SiGePlanAlternative
                    strSubFormName = "SiGePlanFensterAusklammern"
                Case SelectedTabNames.SiGePlanDirekt
                    strSubFormName = "sgpPlanSPMasksliste"
                Case SelectedTabNames.SiGePlanNeu
                    strSubFormName = "SiGePlan_Neu"
                Case SelectedTabNames.Unterlagen
                    strSubFormName = "Unterlagen"
                Case SelectedTabNames.Firmenstruktur
                    strSubFormName = "FirmenstrukturViewnew"
                Case SelectedTabNames.Benutzer
                    ' Users below level 2 by GetCurrentUserLevel get read rights (1); others get
                    ' full rights (2).
                    If GetCurrentUserLevel() < 2 Then
                        vem = 1
                    Else
                        vem = 2
                    End If
                    vem = vem
                    Return vem
                Case SelectedTabNames.Benutzergruppe
                    ' The message box appears only with a debugger attached. The level from
                    ' GetCurrentUserLevel (0, 1 or 2) is returned unchanged.
                    If Debugger.IsAttached Then MsgBox("frmChefB1_Ribbon_Support_Benutzergruppe")
                    vem = GetCurrentUserLevel()
                    vem = vem
                    Return vem
                Case SelectedTabNames.None
                    strSubFormName = ""
            End Select

            ' The menu-module form overrides the tab-derived name.
            If frm.Name = "MenuModul" Then strFormName = "MenuModul"

            ' Das zugehörige Fenster prüfen
            If frm.Name = "sgpMasksListFefaehrdVorlage" Then
                ' Dispatches by the form's Name. The template-list form uses the tree-node rules
                ' and the panel form uses the sub-form name. Any other form goes to
                ' ApplyFormAccess, which looks rights up by the form's own Name rather than by the
                ' name derived above.
                vem = ApplyTreeNodeAccess(strFormName)
            ElseIf frm.Name = "clsGefaehrB1_F1_2_Re_ST_Support" Then
                vem = ApplyPanelRestrictions(frm, strFormName, strSubFormName)
            Else
                vem = ApplyFormAccess(frm, strFormName)
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(723694), "", False, "nein")
        End Try

        ' Returns what the chosen routine returned, or the last value set before an error.
        Return vem
    End Function

    ''' <summary>
    ''' Sperrt den Bearbeiten-Button eines Fensters bei reinem Leserecht
    ''' </summary>
    ''' <param name="zzz">Formular</param>
    ''' <param name="strFromName">Name des Fensters</param>
    ''' <returns>Rechte 0 - 2</returns>
    ''' <remarks></remarks>
    Public Function ApplyFormAccess(ByVal zzz As Form, ByVal strFromName As String) As Integer
        ' Admin-type users get 2 without a lookup; others get the highest right stored for the
        ' form's Name.
        Dim vem As Integer
        Try
            ' Sb und der Datenbankbesitzer bzw. ein Datenbankadministrator hat immer volle Rechte
            If JVDB.gSQLAktUserID = 1 Or JVDB.gAktOwnerID = JVDB.gSQLAktUserID Or JVDB.gAktUserIsSrvAdm Or JVDB.gAktUserIsDbAdm Then
                vem = 2
            Else
                vem = GetHighestCurrentValue(zzz.Name)
            End If

            ' Only right 1 changes the form, by disabling BAche in ButtonPanel. Right 0 is
            ' returned without closing anything; CheckAccessAndClose does the closing for its
            ' callers.
            Select Case vem
                Case 2
                Case 1
                    If zzz.Controls.Find("ButtonPanel", False).Count = 1 Then
                        zzz.Controls("ButtonPanel").Controls("BAche").Enabled = False
                    End If
                Case 0
                Case Else
            End Select
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
        End Try
        Return vem

    End Function

    ''' <summary>
    ''' Sperrt Eingabefelder in den Panels eines Fensters bei fehlenden Schreibrechten
    ''' </summary>
    ''' <param name="zz">Formular</param>
    ''' <param name="strSQLAktUserName">Fenstername</param>
    ''' <param name="strFormName">Name für die Rechteprüfung</param>
    ''' <returns>Rechte 0 - 2</returns>
    ''' <remarks></remarks>
    Public Function ApplyPanelRestrictions(ByVal zz As Form, ByVal strSQLAktUserName As String, ByVal strFormName As String) As Integer
        ' An empty first name returns 0 without changing any control.
        Dim vem As Integer

        Try
            ' The first name is only tested for emptiness; the rights come from strFormName.
            If strSQLAktUserName <> "" Then
                If JVDB.gSQLAktUserID = 1 Or JVDB.gAktOwnerID = JVDB.gSQLAktUserID Or JVDB.gAktUserIsSrvAdm Or JVDB.gAktUserIsDbAdm Then
                    vem = 2
                Else
                    vem = GetHighestCurrentValue(strFormName)
                End If

                ' Rights 1 and 0 disable the same five controls, found by name in two panels
                ' inside one container; right 2 leaves them as they are.
                Select Case vem
                    Case 1
                        With zz.Controls(ResourceStrings.LookupString(280418)).Controls(ResourceStrings.LookupString(279742)).Controls
                            .Item(ResourceStrings.LookupString(53140)).Enabled = False
                            .Item(ResourceStrings.LookupString(215785)).Enabled = False
                        End With
                        With zz.Controls(ResourceStrings.LookupString(280418)).Controls(ResourceStrings.LookupString(286421)).Controls
                            .Item(ResourceStrings.LookupString(180483)).Enabled = False
                            .Item(ResourceStrings.LookupString(555462)).Enabled = False
                            .Item(ResourceStrings.LookupString(54186)).Enabled = False
                        End With
                    Case 0
                        With zz.Controls(ResourceStrings.LookupString(280418)).Controls(ResourceStrings.LookupString(279742)).Controls
                            .Item(ResourceStrings.LookupString(53140)).Enabled = False
                            .Item(ResourceStrings.LookupString(215785)).Enabled = False
                        End With
                        With zz.Controls(ResourceStrings.LookupString(280418)).Controls(ResourceStrings.LookupString(286421)).Controls
                            .Item(ResourceStrings.LookupString(180483)).Enabled = False
                            .Item(ResourceStrings.LookupString(555462)).Enabled = False
                            .Item(ResourceStrings.LookupString(54186)).Enabled = False
                        End With
                End Select
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
        End Try
        Return vem
    End Function

    ''' <summary>
    ''' Prüft die Rechte für den ausgewählten Knoten im Baum des Hauptfensters und stellt die Buttons ein
    ''' </summary>
    ''' <returns>Rechte 0 - 2</returns>
    ''' <remarks></remarks>
    Public Function ApplyTreeNodeAccess(ByVal strFormToolname As String) As Integer
        ' Works in two passes on the main form. First the selected tree node's color sets the
        ' buttons; then the stored rights, capped by that color, set them again, so the second
        ' pass wins where both touch a button.
        Dim vem As Integer

        Try
            If JVDB.gSQLAktUserID = 1 Or JVDB.gAktOwnerID = JVDB.gSQLAktUserID Or JVDB.gAktUserIsSrvAdm Or JVDB.gAktUserIsDbAdm Then
                vem = 2
            Else
                vem = GetHighestCurrentValue("sgpMasksListFefaehrdVorlage")
            End If

            With My.Forms.frmMain
                Dim intOpen As Integer = 2

                ' A node colored LockedNodeColor gives 0 and one colored ReadOnlyNodeColor gives
                ' 1; any other color keeps 2. Both tests read SelectedNode, so with no node
                ' selected the Catch logs the error and the function returns what vem holds.
                If My.Forms.frmMain.NavigationTree.SelectedNode.ForeColor = DatabaseUpdater.LockedNodeColor Then intOpen = 0
                If My.Forms.frmMain.NavigationTree.SelectedNode.ForeColor = DatabaseUpdater.ReadOnlyNodeColor Then intOpen = 1

                ' Case 0 disables nine buttons but leaves the tree, the rights and password
                ' buttons and the panels as they were.
                Select Case intOpen
                    Case 2
                        .NewButton.Enabled = True
                        .OpenButton.Enabled = True
                        .EditButton.Enabled = True
                        .DeleteButton.Enabled = True
                        .PrintButton.Enabled = True
                        .ExportButton.Enabled = True
                        .ImportButton.Enabled = True
                        .CopyButton.Enabled = True
                        .MainTabControl.Visible = True
                        .CompanyPanel.Visible = True
                        .NavigationTree.Enabled = True
                        .RightsButton.Enabled = True
                        .PasswordButton.Enabled = True
                        .SettingsButton.Enabled = True
                    Case 1
                        .NavigationTree.Enabled = True
                        .RightsButton.Enabled = False
                        .PasswordButton.Enabled = False
                        .NewButton.Enabled = False
                        .OpenButton.Enabled = True
                        .EditButton.Enabled = False
                        .DeleteButton.Enabled = False
                        .PrintButton.Enabled = True
                        .ExportButton.Enabled = True
                        .ImportButton.Enabled = False
                        .CopyButton.Enabled = False
                        .PasswordButton.Enabled = False
                        .SettingsButton.Enabled = False
                    Case 0
                        .SettingsButton.Enabled = False
                        .NewButton.Enabled = False
                        .OpenButton.Enabled = False
                        .EditButton.Enabled = False
                        .DeleteButton.Enabled = False
                        .PrintButton.Enabled = False
                        .ExportButton.Enabled = False
                        .ImportButton.Enabled = False
                        .CopyButton.Enabled = False
                End Select

                ' Runs after the color pass, so a tree right of 0 hides the tree and both panels
                ' even when the color pass enabled them. The rights pass below can show the
                ' company panel again.
                If My.Forms.frmMain.Baumrecht = 0 Then
                    My.Forms.frmMain.NavigationTree.Enabled = False
                    My.Forms.frmMain.AdminPanel.Visible = False
                    My.Forms.frmMain.CompanyPanel.Visible = False
                Else
                    My.Forms.frmMain.NavigationTree.Enabled = True
                    My.Forms.frmMain.AdminPanel.Visible = True
                    My.Forms.frmMain.CompanyPanel.Visible = True
                End If

                ' This admin test does not include gAktUserIsDbAdm, so database admins go through
                ' the table lookup and the color cap here.
                If JVDB.gSQLAktUserID = 1 Or JVDB.gAktOwnerID = JVDB.gSQLAktUserID Or JVDB.gAktUserIsSrvAdm Then
                    vem = 2
                Else
                    vem = GetHighestCurrentValue(strFormToolname)
                    ' Einbeziehung der Server-Rechte
                    Dim intServerRecht As Integer = 3
                    ' The node color caps the stored right: an uncolored node gives 3 and caps
                    ' nothing, read-only caps at 1, locked caps at 0. A stored 2 on a read-only
                    ' node gives 1.
                    If My.Forms.frmMain.NavigationTree.SelectedNode.ForeColor = DatabaseUpdater.LockedNodeColor Then intServerRecht = 0
                    If My.Forms.frmMain.NavigationTree.SelectedNode.ForeColor = DatabaseUpdater.ReadOnlyNodeColor Then intServerRecht = 1

                    If intServerRecht < vem Then vem = intServerRecht
                End If

                ' Rights 2 and 1 show the selected node's text in CompanyLabel. Right 0 disables
                ' the six list buttons and leaves the label as it was.
                Select Case vem
                    Case 2
                        .NewButton.Enabled = True
                        .OpenButton.Enabled = True
                        .EditButton.Enabled = True
                        .DeleteButton.Enabled = True
                        .PrintButton.Enabled = True
                        .ExportButton.Enabled = True
                        .CompanyPanel.Visible = True
                        .CompanyLabel.Text = My.Forms.frmMain.NavigationTree.SelectedNode.Text

                    Case 1
                        .NewButton.Enabled = False
                        .OpenButton.Enabled = True
                        .EditButton.Enabled = False
                        .DeleteButton.Enabled = False
                        .PrintButton.Enabled = True
                        .ExportButton.Enabled = True
                        .CompanyLabel.Text = My.Forms.frmMain.NavigationTree.SelectedNode.Text

                    Case 0
                        .NewButton.Enabled = False
                        .OpenButton.Enabled = False
                        .EditButton.Enabled = False
                        .DeleteButton.Enabled = False
                        .PrintButton.Enabled = False
                        .ExportButton.Enabled = False
                        ' For right 0, whether the admin panel hides depends on AccessMode's
                        ' member name compared with resource texts, and in two of the branches
                        ' also on the active tab or the tool name.
                        Select Case AccessMode.ToString
                            Case ResourceStrings.LookupString(158883)
                                Select Case ActiveTab
                                    Case SelectedTabNames.Mitarbeiter
                                        .AdminPanel.Visible = False
                                    Case SelectedTabNames.MitarbeiterEinsatz
                                        .AdminPanel.Visible = False
                                    Case SelectedTabNames.Personaleinsatz
                                        .AdminPanel.Visible = False
                                    Case SelectedTabNames.Arbeitsmittel
                                        .AdminPanel.Visible = False
                                    Case SelectedTabNames.Gefahrstoff
                                        .AdminPanel.Visible = False
                                    Case SelectedTabNames.DokumenteFirma
                                        .AdminPanel.Visible = False
                                    Case SelectedTabNames.Nachunternehmer
                                        .AdminPanel.Visible = False
                                End Select
                            Case ResourceStrings.LookupString(723665)
                                .AdminPanel.Visible = False
                            Case ResourceStrings.LookupString(230579)
                                .AdminPanel.Visible = False
                            Case ResourceStrings.LookupString(42053)
                                If String.Equals(strFormToolname, "SiGePlan") Then .AdminPanel.Visible = False
                                If String.Equals(strFormToolname, "SiGePlanFensterAusklammern") Then .AdminPanel.Visible = False
                                If String.Equals(strFormToolname, "Unterlagen") Then .AdminPanel.Visible = False
                                If String.Equals(strFormToolname, "FirmenstrukturViewnew") Then .AdminPanel.Visible = False
                                If String.Equals(strFormToolname, "sgpPlanSPMasksliste") Then .AdminPanel.Visible = False
                        End Select
                End Select

            End With

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
        End Try

        Return vem
    End Function

    ''' <summary>
    ''' Prüfungen der Rechte für einfache Objekte
    ''' </summary>
    ''' <param name="strFormTool">Name des Fensters oder Menüs</param>
    ''' <returns>Rechte 0 - 2</returns>
    ''' <remarks></remarks>
    Public Function GetAccessRight(ByVal strFormTool As String) As Integer
        ' Before DatabaseUpdater.AlreadyResolved is set, every name gets full rights, ahead of the
        ' connection checks.
        If Not DatabaseUpdater.AlreadyResolved Then Return 2

        Dim vem As Integer = 0
        Try
            ' Without a connected FDB, the result is 0.
            If FDB Is Nothing Then Return 0
            If Not FDB.IstVerbunden Then Return 0

            ' Hat der Benutzer volle Rechte
            If JVDB.gAktUserHasFullRights Then Return 2

            ' Checks run in this order: full-rights flag, GrantedFormNames, the admin name rule,
            ' then the table. The first one that grants returns 2.
            If GrantedFormNames.Contains(strFormTool) Then Return 2

            ' Names containing this resource text are granted to server and user administrators;
            ' other users fall through to the table lookup.
            If strFormTool.Contains(ResourceStrings.LookupString(290652)) Then
                If JVDB.gAktUserIsSrvAdm Or JVDB.gAktUserIsUsrAdm Then Return 2
            End If

            ' Zugriff prüfen
            vem = GetHighestCurrentValue(strFormTool)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
        End Try

        Return vem
    End Function

    ''' <summary>
    ''' Prüft die Rechte eines Fensters und schließt es, wenn die Rechte fehlen
    ''' </summary>
    ''' <param name="cltCollection">Controls des Fensters</param>
    ''' <param name="frmMasks">Formular</param>
    ''' <param name="wunsch">leer = auch bei Leserecht schließen</param>
    ''' <returns>Rechte 0 - 2</returns>
    ''' <remarks></remarks>
    Public Function CheckAccessAndClose(ByVal cltCollection As Control.ControlCollection, frmMasks As Form, Optional wunsch As String = "nein") As Integer
        ' Right 0 shows a message and closes the form. Right 1 closes the form only when wunsch
        ' equals Nothing; because a String compared with Nothing by = also matches "", passing ""
        ' closes it as well. The default "nein" keeps a read-only form open.
        Dim vem As Integer
        Try
            If frmMasks Is Nothing Then
                Error 1
            End If

            ' GetAccessLevel also applies the form-specific button and panel settings before its
            ' result is acted on here.
            vem = GetAccessLevel(cltCollection, frmMasks)

            Select Case vem
                Case 0
                    MsgBox("keine Zugriffsrechte", MsgBoxStyle.OkOnly, ResourceStrings.LookupString(109981))
                    frmMasks.Close()
                Case 1
                    If wunsch = Nothing Then
                        MsgBox("keine Bearbeitungsrechte", MsgBoxStyle.OkOnly, ResourceStrings.LookupString(109981))
                        frmMasks.Close()
                    End If
            End Select

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(723877), "", False, "nein")
        End Try

        Return vem
    End Function

#Region "Datenbank Informationen"

    ''' <summary>
    ''' Returns 1 or 2. Each later stage runs only while the level is still 1, so the remaining
    ''' queries are skipped once a stage grants 2.
    ''' </summary>
    Public Function GetUserRightLevel() As Integer
        Dim vem As Integer
        Try
            vem = 1
            Dim dtb1 As New DBDaten(DataConnection)

            ' User ID 1 gets full rights without a query.
            If JVDB.gSQLAktUserID = 1 Then vem = 2

            If vem = 1 Then
                dtb1.HoleDaten("SELECT  * FROM DBAdmini WHERE UserID_fk = " & CStr(JVDB.gSQLAktUserID), True, False)
                If dtb1.AnzahlZeilen = 1 Then
                    ' Or evaluates both flags; either one set in the user's single DBAdmini row
                    ' grants 2.
                    If CBool(dtb1.Tabelle.Rows(0)("IstDBAdmin")) Or CBool(dtb1.Tabelle.Rows(0)("IstDBUser")) Then vem = 2
                End If
            End If

            If vem = 1 Then
                dtb1.HoleDaten("SELECT  * FROM BenutzerDBAdmin WHERE Ist_DB_Admini=1 AND UserID_fk = " & CStr(JVDB.gSQLAktUserID), True, False)
                If dtb1.AnzahlZeilen = 1 Then
                    ' The flag is read only when it is not DBNull, so NULL counts as not set.
                    If dtb1.Tabelle.Rows(0)(ResourceStrings.LookupString(723966)) IsNot System.DBNull.Value Then
                        If CBool(dtb1.Tabelle.Rows(0)(ResourceStrings.LookupString(723966))) Then vem = 2
                    End If
                End If
            End If

            If vem = 1 Then
                ' The last stage builds a query from resource parts and the user ID, and grants 2
                ' when the first cell of the first row is above 0. No row makes Rows(0) throw,
                ' which is logged and leaves 1.
                Dim strAdminService As String = ResourceStrings.LookupString(723941)
                strAdminService += ResourceStrings.LookupString(723928)
                strAdminService += ResourceStrings.LookupString(723760)
                strAdminService += ResourceStrings.LookupString(723836)
                strAdminService = strAdminService + ResourceStrings.LookupString(723788) + CStr(JVDB.gSQLAktUserID) + ResourceStrings.LookupString(364197)
                dtb1.HoleDaten(strAdminService, True, False)
                If Integer.Parse(dtb1.Tabelle.Rows(0)(0).ToString) > 0 Then vem = 2
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
        End Try
        Return vem
    End Function

    ''' <summary>
    ''' Ermittelt den höchsten Rechte-Wert eines Fensters aus den geladenen Formular-Zugriffen
    ''' </summary>
    ''' <param name="strFormName">Fenstername</param>
    ''' <returns>Rechte 0 - 2</returns>
    ''' <remarks></remarks>
    Public Function GetHighestCurrentValue(ByVal strFormName As String) As Integer
        ' Returns 0 when no permission row matches, whereas GetHighestValue returns -1 in that
        ' case.
        Dim vem As Integer
        Try
            vem = 0
            ' Selects the CurrentData rows for the name, sorted by a resource column; the order
            ' does not affect the maximum.
            Dim drData As DataRow() = CurrentData.Tabelle.Select(ResourceStrings.LookupString(515330) + strFormName + "'", ResourceStrings.LookupString(723107))

            If drData.Length > 0 Then
                Dim bOK As Boolean
                Dim iTemp As Integer = 0
                Dim iMax As Integer = 0
                ' The largest parsable integer wins and unparsable text counts as 0, so 1 and 2
                ' give 2. With no table in CurrentData the Select throws and the Catch leaves 0.
                For i As Integer = 0 To drData.Length - 1
                    bOK = Integer.TryParse(drData(i)(ResourceStrings.LookupString(218471)).ToString, iTemp)
                    If Not bOK Then iTemp = 0
                    If iTemp > iMax Then iMax = iTemp
                Next i
                vem = iMax
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
        End Try
        Return vem
    End Function

    ''' <summary>
    ''' Diese Funktion prüft, ob der aktuelle Benutzer ein lokaler, ein Datenbank- oder Server-Admin
    ''' ist.
    ''' </summary>
    ''' <returns>Admin-Level als Integer</returns>
    ''' <remarks></remarks>
    Public Function GetCurrentUserLevel() As Integer
        ' A negative user ID returns 0 before any query. Otherwise the level defaults to 1, and
        ' any of three tests raises it to 2.
        Dim vem As Integer = 1

        Try
            If JVDB.gSQLAktUserID < 0 Then
                vem = 0
                Return vem
            End If

            Dim dtb1 As New DBDaten(DataConnection)

            ' Unlike GetUserRightLevel, every query here runs even after an earlier test has
            ' granted 2.
            dtb1.HoleDaten("SELECT  * FROM DBAdmini WHERE UserID_fk = " & CStr(JVDB.gSQLAktUserID), True, False)
            If dtb1.AnzahlZeilen = 1 Then
                If CBool(dtb1.Tabelle.Rows(0)("IstDBAdmin")) Then vem = 2
                If CBool(dtb1.Tabelle.Rows(0)("IstDBUser")) Then vem = 2
            End If

            ' Any row from the composed query raises the level to 2.
            Dim strAdminService As String = ResourceStrings.LookupString(723095)
            strAdminService = strAdminService + ResourceStrings.LookupString(723150) + CStr(JVDB.gSQLAktUserID)

            dtb1.HoleDaten(strAdminService, True, False)
            If dtb1.AnzahlZeilen > 0 Then vem = 2

            ' Checked last and independent of the queries, so user 1 gets 2 even if they returned
            ' nothing.
            If JVDB.gSQLAktUserID = 1 Then vem = 2

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
        End Try

        Return vem
    End Function

#End Region

#Region "Zugriff auf BenutzerDBRechte"

    ''' <summary>
    ''' Hiermit wird ein Recht eingetragen, wenn es noch nicht vorhanden ist
    ''' </summary>
    ''' <param name="rec">Berechtigung als Integer</param>
    ''' <param name="strPC">Name des Fensters</param>
    ''' <remarks></remarks>
    Public Sub EnsureRecordExists(ByVal rec As Integer, ByVal strPC As String)
        ' Writes only full rights (2) and never for the special database type; lower rights return
        ' at once.
        Try
            If FDB.DBType.ToUpper = ResourceStrings.LookupString(36317) Then Exit Sub

            If rec < 2 Then Exit Sub

            Dim bVorhanden As Boolean = False
            Dim bAdmin As Boolean = False

            Dim dtb1 As New DBDaten(DataConnection)
            ' Expects at least one row for the form name. With none, Rows(0) throws and the Catch
            ' logs it without writing anything.
            dtb1.HoleDaten(ResourceStrings.LookupString(631382) + Replace(strPC, "'", "''") + "'", True, False)

            Dim intFormID As Integer = CInt(dtb1.Tabelle.Rows(0)("ID").ToString)
            ' If the first row already stores this right, nothing is written.
            If CInt(dtb1.Tabelle.Rows(0)(ResourceStrings.LookupString(218578)).ToString) = rec Then bVorhanden = True

            Dim strZugriff As String = ResourceStrings.LookupString(722968) + CStr(rec) + ResourceStrings.LookupString(723420) + Replace(strPC, "'", "''") + "'"
            dtb1.HoleDaten(strZugriff, True, False)
            ' A single row with the flag set also prevents the write.
            If dtb1.AnzahlZeilen = 1 Then bAdmin = CBool(dtb1.Tabelle.Rows(0)(ResourceStrings.LookupString(515950)))

            If Not bVorhanden And Not bAdmin Then
                ' NewRow takes its columns from the table this query loaded, so the new row goes
                ' into that query's table. It is added only when no row with this form ID and
                ' right exists, which keeps duplicates out.
                dtb1.HoleDaten(ResourceStrings.LookupString(218430) + CStr(intFormID) + ResourceStrings.LookupString(723253) + CStr(rec), True, False)
                If dtb1.AnzahlZeilen = 0 Then
                    Dim drFreierDatensatz As DataRow = dtb1.Tabelle.NewRow

                    drFreierDatensatz("ID") = intFormID
                    drFreierDatensatz(ResourceStrings.LookupString(241915)) = rec
                    ' The tool column receives the template-list form name regardless of strPC.
                    drFreierDatensatz(ResourceStrings.LookupString(420800)) = "sgpMasksListFefaehrdVorlage"
                    drFreierDatensatz(ResourceStrings.LookupString(274415)) = ResourceStrings.LookupString(23764)

                    dtb1.Tabelle.Rows.Add(drFreierDatensatz)
                    ' Speichern writes the added row back through the DBDaten that loaded it.
                    dtb1.Speichern("", Nothing)
                End If
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
        End Try

    End Sub

#End Region

#Region "Prüft, ob der Benutzer Zugriff auf die aktuelle Datenbank hat"

    Public Function HasDatabaseAccess() As Boolean
        Dim bBool As Boolean = False
        Dim blInfosOK As Boolean
        Dim blMasterOK As Boolean
        Dim adr() As DataRow

        Try
            ' Admin flags and ownership grant access at once; the later steps run only while
            ' access is still False.
            If JVDB.gSQLAktUserID = 1 Or JVDB.gAktUserIsSrvAdm Or JVDB.gAktUserIsDbAdm Or JVDB.gSQLAktUserID = JVDB.gAktOwnerID Then bBool = True

            ' Hat der Benutzer bereits ein Recht auf der aktuellen DB
            If Not bBool Then
                ' A database already listed in DatabaseUpdater.GrantedDatabases needs no further
                ' check.
                If DatabaseUpdater.GrantedDatabases.Contains(FDB.Verbindung.Database) Then bBool = True
            End If

            If Not bBool Then
                blInfosOK = True
                blMasterOK = False

                ' Any row matching this filter keeps blInfosOK True, which denies access. Only
                ' when the filter matches nothing are the required tables checked.
                adr = CurrentData.Tabelle.Select(ResourceStrings.LookupString(723231))

                If adr.Count = 0 Then
                    blInfosOK = False

                    ' The first required table with no row, or whose first row carries the
                    ' resource marker, denies access and stops the loop. With no filter rows and
                    ' every required table present and unmarked, access is granted; an empty
                    ' RequiredTables also grants it.
                    For Each item As KeyValuePair(Of String, String) In RequiredTables
                        adr = CurrentData.Tabelle.Select(ResourceStrings.LookupString(723205) + item.Key + "'")

                        If adr.Count = 0 Then
                            blMasterOK = True
                            Exit For
                        End If

                        If adr(0)(ResourceStrings.LookupString(274415)).ToString = ResourceStrings.LookupString(23764) Then
                            blMasterOK = True
                            Exit For
                        End If
                    Next
                End If

                ' Access needs both flags to be False.
                If Not blMasterOK And Not blInfosOK Then bBool = True
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
        End Try

        Return bBool
    End Function

#End Region

    ''' <summary>
    ''' Stellt die Menü-Rechte des angemeldeten Benutzers ein
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ApplyMenuRights(ByVal gesteuertermenustrip As MenuStrip)
        Try
            ' The loop variable is typed ToolStripMenuItem, so top-level items must be menu items;
            ' a separator at that level would fail the cast and end the pass in the Catch.
            For Each miJvMDIFensterAuswahl As ToolStripMenuItem In gesteuertermenustrip.Items

                ' Top-level items are enabled before their entries are examined; the restrictions
                ' apply to the drop-down entries.
                miJvMDIFensterAuswahl.Enabled = True

                ' For users with full rights, and for the one top menu named by a resource text,
                ' the True argument enables each direct entry without checks. Other menus get
                ' per-entry checks.
                If JVDB.gAktUserHasFullRights Then
                    ApplyMenuItemRights(miJvMDIFensterAuswahl.DropDownItems, True)
                Else
                    If String.Equals(ResourceStrings.LookupString(288752), miJvMDIFensterAuswahl.Name) Then
                        ApplyMenuItemRights(miJvMDIFensterAuswahl.DropDownItems, True)
                    Else
                        ApplyMenuItemRights(miJvMDIFensterAuswahl.DropDownItems, False)
                    End If
                End If

            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
        End Try
    End Sub

#Region "Prüfung, ob ein Control-Feld gesperrt wird"

    Public Sub ApplyMenuItemRights(ByVal coll As ToolStripItemCollection, Optional ByVal bSetBold As Boolean = False)
        Dim msgName As String
        Dim value As Integer
        Try
            ' Without a resolved database, the user gets a message and no item changes.
            If Not DatabaseUpdater.AlreadyResolved Then
                MsgBox("Es ist keine Datenbank geöffnet")
                Exit Sub
            End If

            For Each msg As ToolStripItem In coll

                ' Separators are skipped. With bSetBold True, each other entry is enabled without
                ' checks and without descending into its sub-menu.
                If TypeOf msg Is ToolStripSeparator Then
                ElseIf bSetBold Then
                    CType(msg, ToolStripMenuItem).Enabled = True
                Else
                    ' The permission name is built by dropping the first four characters of the
                    ' item name and putting a resource prefix in front, so an item named abcdPlan
                    ' yields the prefix plus Plan. Names shorter than four characters make Remove
                    ' throw and end the pass.
                    msgName = CType(msg, ToolStripMenuItem).Name.ToString.Remove(0, 4)
                    msgName = ResourceStrings.LookupString(727589) + msgName

                    ' Four derived names are replaced by the names under which their rights are
                    ' stored.
                    Select Case msgName
                        Case ResourceStrings.LookupString(723286)
                            msgName = "SiGePlan_Neu"
                        Case ResourceStrings.LookupString(723292)
                            msgName = ResourceStrings.LookupString(25503)
                        Case ResourceStrings.LookupString(723276)
                            msgName = ResourceStrings.LookupString(32585)
                        Case ResourceStrings.LookupString(27025)
                            msgName = ResourceStrings.LookupString(151234)
                    End Select

                    ' This one item is enabled for any positive user ID, without a rights lookup.
                    If String.Equals(CType(msg, ToolStripMenuItem).Name, ResourceStrings.LookupString(282971)) Then
                        If JVDB.gSQLAktUserID > 0 Then
                            CType(msg, ToolStripMenuItem).Enabled = True
                        Else
                            CType(msg, ToolStripMenuItem).Enabled = False
                        End If
                    ElseIf String.Equals("KontrolleGefahrenbereiche", msgName) Or String.Equals("Lagerverwaltung", msgName) Then
                        ' These two modules are shown only to user 1 or a server administrator;
                        ' for everyone else they are hidden as well as disabled.
                        If JVDB.gSQLAktUserID = 1 Or JVDB.gAktUserIsSrvAdm Then
                            CType(msg, ToolStripMenuItem).Visible = True
                            CType(msg, ToolStripMenuItem).Enabled = True
                        Else
                            CType(msg, ToolStripMenuItem).Visible = False
                            CType(msg, ToolStripMenuItem).Enabled = False
                        End If
                    ElseIf String.Equals("modMobileArbeit", msgName) Then

                        Dim bShowModulMobileArbeit As Boolean = False   ' nicht sichtbar für normale Nutzer
                        ' The mobile module is shown to user 1 and server administrators, or to
                        ' users with a MobilerBenutzer row or a DBBenutzerRechte row with
                        ' Mobiler_Nutzer = 1; either query alone is enough.
                        If JVDB.gSQLAktUserID = 1 Or JVDB.gAktUserIsSrvAdm Then
                            bShowModulMobileArbeit = True
                        Else
                            Dim dBen1 As New DBDaten(DataConnection)
                            dBen1.HoleDaten("select * from MobilerBenutzer where UserID_fk = " + CStr(JVDB.gSQLAktUserID), True, False)

                            If dBen1.Tabelle.Rows.Count > 0 Then bShowModulMobileArbeit = True

                            dBen1.HoleDaten("SELECT * FROM DBBenutzerRechte WHERE Mobiler_Nutzer = 1 AND UserID_fk = " + CStr(JVDB.gSQLAktUserID) + ";", True, False)

                            If dBen1.Tabelle.Rows.Count > 0 Then bShowModulMobileArbeit = True
                        End If

                        If bShowModulMobileArbeit Then
                            CType(msg, ToolStripMenuItem).Visible = True
                            CType(msg, ToolStripMenuItem).Enabled = True
                        Else
                            CType(msg, ToolStripMenuItem).Visible = False
                            CType(msg, ToolStripMenuItem).Enabled = False
                        End If

                    Else
                        ' Remaining items need a connected DataConnection; without one the item is
                        ' left unchanged. With DataConnection unset, the user also gets a message
                        ' for each such item.
                        If DataConnection IsNot Nothing Then
                            If DataConnection.IstVerbunden Then
                                Dim c1 As New DBDaten(DataConnection)

                                ' Names containing this resource text start hidden. They become
                                ' visible for the fixed login name compared below, for user
                                ' administrators, or when either FillIdNameMap call leaves entries
                                ' in the map.
                                If msgName.Contains(ResourceStrings.LookupString(290652)) Then
                                    CType(msg, ToolStripMenuItem).Visible = False

                                    If String.Equals("WEGWEISER", JVDB.gSQLAktName.ToUpper) Or JVDB.gAktUserIsUsrAdm Then
                                        CType(msg, ToolStripMenuItem).Visible = True
                                    End If

                                    Dim AdmFensterListeEig As New Dictionary(Of Integer, String)
                                    DatabaseMaintenance.FillIdNameMap(AdmFensterListeEig, ResourceStrings.LookupString(515950))
                                    If AdmFensterListeEig.Count > 0 Then CType(msg, ToolStripMenuItem).Visible = True

                                    DatabaseMaintenance.FillIdNameMap(AdmFensterListeEig, "Tb")
                                    If AdmFensterListeEig.Count > 0 Then CType(msg, ToolStripMenuItem).Visible = True
                                End If

                                ' Items with a sub-menu are enabled and walked recursively under
                                ' the same rules, except that the one named by a resource text has
                                ' its direct entries enabled without checks. Leaf items are
                                ' enabled when GetAccessRight gives 1 or 2.
                                If TypeOf msg Is ToolStripMenuItem AndAlso CType(msg, ToolStripMenuItem).DropDownItems.Count > 0 Then
                                    CType(msg, ToolStripMenuItem).Enabled = True
                                    If msg.Name = ResourceStrings.LookupString(290033) Then
                                        ApplyMenuItemRights(CType(msg, ToolStripDropDownItem).DropDownItems, True)
                                    Else
                                        ApplyMenuItemRights(CType(msg, ToolStripDropDownItem).DropDownItems, bSetBold)
                                    End If
                                Else
                                    value = GetAccessRight(msgName)
                                    CType(msg, ToolStripMenuItem).Enabled = value > 0
                                End If
                            Else
                                value = 0
                            End If
                        Else
                            value = 0
                            MsgBox("Sie sind nicht angemeldet")
                        End If
                    End If
                End If

            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
        End Try
    End Sub

    ''' <summary>
    ''' Schaltet die Controls eines Fensters frei oder sperrt sie
    ''' </summary>
    ''' <param name="col">Controls</param>
    ''' <param name="bReadOnly">True = freigeben</param>
    ''' <remarks></remarks>
    Public Sub SetControlsEnabled(ByVal col As Control.ControlCollection, ByVal bReadOnly As Boolean)
        ' Walks the collection recursively, descending into tab pages and into any control whose
        ' class is not listed, so panels and group boxes are reached. Classes are matched by
        ' GetType().Name, so a subclass with a different name is treated as a container and only
        ' its children change.
        Try
            For Each ctlItem As Control In col

                Dim strItemClassName As String = ctlItem.[GetType]().Name
                Select Case strItemClassName
                    Case ResourceStrings.LookupString(147006), ResourceStrings.LookupString(237218), ResourceStrings.LookupString(515674),
                         ResourceStrings.LookupString(724718), ResourceStrings.LookupString(724694), ResourceStrings.LookupString(728726),
                         ResourceStrings.LookupString(71133), ResourceStrings.LookupString(728741), ResourceStrings.LookupString(724698)
                        Try
                            ' One named control is left alone. Setter failures are swallowed so
                            ' one control cannot stop the walk.
                            If ctlItem.Name <> ResourceStrings.LookupString(72275) Then ctlItem.Enabled = bReadOnly
                        Catch
                        End Try
                    Case "Button"
                        ' Buttons stay as they are when their name is in this exclusion list or
                        ' their text contains a resource text; other buttons follow bReadOnly.
                        If ctlItem.Name <> ResourceStrings.LookupString(14301) And ctlItem.Name <> ResourceStrings.LookupString(169472) And
                           ctlItem.Name <> ResourceStrings.LookupString(53785) And ctlItem.Name <> ResourceStrings.LookupString(572) And
                           ctlItem.Name <> ResourceStrings.LookupString(72258) And ctlItem.Name <> ResourceStrings.LookupString(72281) And
                           Not CType(ctlItem, Button).Text.Contains(ResourceStrings.LookupString(724673)) And
                           ctlItem.Name <> ResourceStrings.LookupString(215979) And ctlItem.Name <> ResourceStrings.LookupString(344145) Then
                            Try
                                ctlItem.Enabled = bReadOnly
                            Catch
                            End Try
                        End If
                    Case "TabControl"
                        For Each item As TabPage In CType(ctlItem, TabControl).TabPages
                            SetControlsEnabled(item.Controls, bReadOnly)
                        Next
                    ' The class that is cast to DataGridView gets EditProgrammatically whichever
                    ' way bReadOnly points. This routine sets no other edit mode, so enabling does
                    ' not restore direct editing.
                    Case ResourceStrings.LookupString(471681)
                        CType(ctlItem, DataGridView).EditMode = DataGridViewEditMode.EditProgrammatically
                    Case Else
                        SetControlsEnabled(ctlItem.Controls, bReadOnly)
                End Select

            Next

            ' Locking adds a resource suffix to the caption of an owner whose name starts with the
            ' prefix that ApplyMenuItemRights also uses; the EndsWith test adds it only once.
            ' Unlocking removes the suffix from any owner whose caption ends with it. col.Owner
            ' changes with each recursion level, so nested containers are checked too.
            If Not bReadOnly Then
                If col.Owner.Name.StartsWith(ResourceStrings.LookupString(727589)) Then
                    If Not col.Owner.Text.EndsWith(ResourceStrings.LookupString(217803)) Then
                        col.Owner.Text = col.Owner.Text + ResourceStrings.LookupString(217803)
                    End If
                End If
            Else
                If col.Owner.Text.EndsWith(ResourceStrings.LookupString(217803)) Then
                    col.Owner.Text = col.Owner.Text.Replace(ResourceStrings.LookupString(217803), "")
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
        End Try
    End Sub

    ''' <summary>
    ''' Sperrt die Controls eines Fensters, wenn der Benutzer nur Leserechte hat
    ''' </summary>
    ''' <param name="col">Controls</param>
    ''' <param name="form">Fenster</param>
    ''' <returns>Wahrheitswert</returns>
    ''' <remarks></remarks>
    Public Function DisableRestrictedControls(ByVal col As Control.ControlCollection, ByVal form As Form) As Boolean
        Dim bResult As Boolean

        ' The special database type gets True without any check. This test sits before the Try, so
        ' an unset FDB throws to the caller here.
        If FDB.DBType = ResourceStrings.LookupString(36317) Then Return True

        Try
            bResult = True

            ' Lese-Schreib-Rechte prüfen
            If CurrentData.Tabelle Is Nothing Then Return bResult

            ' Rights come from the form's Name, and a missing permission table has already
            ' returned True above. Rights 2 and 1 return True and 0 returns False; the controls
            ' are left untouched for 2 and 0.
            Dim iRechte As Integer = GetHighestCurrentValue(form.Name)

            Select Case iRechte

                Case 2
                    Return True

                Case 1
                    ' For read rights, the listed classes (including the grid class) and the
                    ' buttons other than one named button are disabled. Only tab pages are
                    ' descended into, whereas SetControlsEnabled also enters other containers, so
                    ' controls inside panels or group boxes keep their state here.
                    For Each ctlItem As Control In col
                        Dim strItemClassName As String = ctlItem.[GetType]().Name
                        Select Case strItemClassName
                            Case ResourceStrings.LookupString(147006), ResourceStrings.LookupString(237218), ResourceStrings.LookupString(515674),
                                 ResourceStrings.LookupString(471681), ResourceStrings.LookupString(724718), ResourceStrings.LookupString(724682),
                                 ResourceStrings.LookupString(724694), ResourceStrings.LookupString(728726)
                                Try
                                    ctlItem.Enabled = False
                                Catch
                                End Try
                            Case "Button"
                                If ctlItem.Name <> ResourceStrings.LookupString(53785) Then
                                    Try
                                        ctlItem.Enabled = False
                                    Catch
                                    End Try
                                End If
                            Case "TabControl"
                                For Each item As TabPage In CType(ctlItem, TabControl).TabPages
                                    ' The result of the recursive call is not used; the outer call
                                    ' still returns True.
                                    DisableRestrictedControls(item.Controls, form)
                                Next
                        End Select
                    Next

                Case 0
                    Return False
            End Select

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
        End Try

        Return bResult
    End Function

    ''' <summary>
    ''' Gibt alle Menüpunkte frei
    ''' </summary>
    ''' <param name="ms"></param>
    ''' <remarks></remarks>
    Public Sub EnableAllMenuItems(ByVal ms As MenuStrip)
        Try
            ' Enables two levels: the top items and their direct drop-down entries. Deeper
            ' sub-menus keep their state, and items other than separators are cast to
            ' ToolStripMenuItem.
            For Each msg As Object In ms.Items
                If TypeOf msg Is ToolStripSeparator Then
                Else
                    Dim miItem As ToolStripMenuItem = CType(msg, ToolStripMenuItem)
                    miItem.Enabled = True

                    For Each itm As Object In miItem.DropDownItems
                        If TypeOf itm Is ToolStripSeparator Then
                        Else
                            CType(itm, ToolStripMenuItem).Enabled = True
                        End If
                    Next
                End If
            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
        End Try
    End Sub

    ''' <summary>
    ''' Überträgt die gespeicherten Rechte auf die Menüpunkte eines Fensters
    ''' </summary>
    ''' <param name="coll">Menüpunkte</param>
    ''' <param name="form">Fenster</param>
    ''' <remarks></remarks>
    Public Function ApplyMenuVisibilityFromTable(ByVal coll As ToolStripItemCollection, ByVal form As Form) As Boolean
        Dim bResult As Boolean

        Try
            Dim drData As DataRow()
            drData = CurrentData.Tabelle.Select(ResourceStrings.LookupString(515330) + form.Name + "'")

            For Each msg As Object In coll

                If TypeOf msg Is ToolStripSeparator Then
                Else
                    If CurrentData.Tabelle Is Nothing Then
                    Else
                        ' Rechte ermitteln
                        Dim iRechte As Integer = GetHighestCurrentValue(form.Name)
                        ' Looks up the row for this form and this item's name, sorted by a
                        ' resource column, and acts on the first row: "nein" disables, "ja"
                        ' enables, and the resource marker or any other value leaves the item as
                        ' it is.
                        drData = CurrentData.Tabelle.Select(ResourceStrings.LookupString(515330) + form.Name + "' AND Toolname = '" + CType(msg, ToolStripMenuItem).Name + "'", ResourceStrings.LookupString(724527))

                        If drData.Length > 0 Then
                            Select Case drData(0)(ResourceStrings.LookupString(218471)).ToString
                                Case "nein"
                                    CType(msg, ToolStripMenuItem).Enabled = False
                                Case ResourceStrings.LookupString(23764)
                                Case "ja"
                                    CType(msg, ToolStripMenuItem).Enabled = True
                            End Select
                        End If
                        ' Sub-menus are walked with the same form whether or not a row was found.
                        ApplyMenuVisibilityFromTable(CType(msg, ToolStripMenuItem).DropDownItems, form)
                    End If
                End If
            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
        End Try
        Return bResult
    End Function
#End Region

#Region "Registry Prüfung"

    ''' <summary>
    ''' Liest Einträge der Windows Registry
    ''' </summary>
    ''' <param name="strEintrag">Pfad als Eintrag</param>
    ''' <param name="strKey">Name des Wertes</param>
    ''' <param name="bLM">"LM" = LocalMachine, sonst CurrentUser</param>
    ''' <returns>Inhalt</returns>
    ''' <remarks></remarks>
    Public Function ReadRegistryValue(ByVal strEintrag As String, ByVal strKey As String, Optional bLM As String = "CU") As String
        Dim strResult As String
        Try
            strResult = ""
            Dim key As Microsoft.Win32.RegistryKey

            ' Only the exact text "LM" selects HKEY_LOCAL_MACHINE; the default "CU" and any other
            ' value read HKEY_CURRENT_USER. Keys are opened read-only.
            If bLM = "LM" Then
                key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(strEintrag, False)
            Else
                key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(strEintrag, False)
            End If

            If key Is Nothing Then Return ""

            ' Using closes the key handle on every path. A missing value makes GetValue return
            ' Nothing, ToString then throws, and the bare Catch returns "" without logging, unlike
            ' ReadMachineRegistryValue.
            Using key
                strResult = key.GetValue(strKey).ToString
            End Using

        Catch
            strResult = ""
        End Try
        Return strResult
    End Function

    ''' <summary>
    ''' Liest Einträge der Windows Registry im lokalen Rechner
    ''' </summary>
    ''' <param name="strEintrag">Pfad als Eintrag</param>
    ''' <param name="strKey">Name des Wertes</param>
    ''' <returns>Inhalt</returns>
    ''' <remarks></remarks>
    Public Function ReadMachineRegistryValue(ByVal strEintrag As String, ByVal strKey As String) As String
        Try
            ' Reads only HKEY_LOCAL_MACHINE. A missing key gives "", and errors are logged before
            ' "" is returned.
            Dim key1 As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(strEintrag)

            If key1 Is Nothing Then Return ""

            Using key1
                ' Returning inside Using still disposes the key.
                Return CStr(key1.GetValue(strKey))
            End Using

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
            Return ""
        End Try

    End Function

#End Region

#Region ".NET Version anzeigen"

    ''' <summary>
    ''' Ermittelt die .NET Version im System
    ''' </summary>
    ''' <returns>Version</returns>
    ''' <remarks></remarks>
    Public Function GetRuntimeVersion() As String
        Try
            ' Environment.Version reports the runtime version of the running process, not a list
            ' of installed frameworks.
            Return Environment.Version.ToString()
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Prüft, ob die gesuchte .NET-Version installiert ist
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function HasFrameworkVersion() As Boolean
        Try
            Dim blnOK As Boolean = False
            ' OpenRemoteBaseKey with an empty machine name opens the local registry. The check
            ' succeeds when the opened key has a subkey named v4, and the loop stops at the first
            ' hit. A missing key makes GetSubKeyNames fail, and the error is logged.
            Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.RegistryKey.OpenRemoteBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, "").OpenSubKey(ResourceStrings.LookupString(724497))
            Using key
                Dim subkeyNames() As String = key.GetSubKeyNames()

                Dim s1 As Integer = 0
                Do While s1 < subkeyNames.Length
                    Dim s As String = subkeyNames(s1)
                    If s.ToString = "v4" Then
                        blnOK = True
                        Exit Do
                    End If
                    s1 = s1 + 1
                Loop
            End Using

            Return blnOK

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
        End Try

    End Function

#End Region

#Region "Prüft, welche Version auf dem Rechner installiert ist"

    ''' <summary>
    ''' Sucht die installierte Version in der Registry
    ''' </summary>
    ''' <returns>Version als String oder leer</returns>
    ''' <remarks></remarks>
    Public Function FindInstalledVersion() As String
        Dim strVersion As String = ""
        ' Same base key as HasFrameworkVersion.
        Dim strBaseKey As String = ResourceStrings.LookupString(724497)
        Dim key As Byte
        Dim subKey As Microsoft.Win32.RegistryKey
        Dim strEintrag As String = ""
        Dim subKeys() As String = {ResourceStrings.LookupString(724576), ResourceStrings.LookupString(724587), ResourceStrings.LookupString(724566),
                                   ResourceStrings.LookupString(724563)}

        Try
            ' Tries the four subkey names from last to first and stops at the first one that has a
            ' non-empty value and a second value of at least 1. The result is that subkey name, a
            ' dot and the number.
            For intOVersion As Integer = 3 To 0 Step -1

                strEintrag = strBaseKey + subKeys(intOVersion)
                subKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(strEintrag)
                If subKey IsNot Nothing Then
                    Using subKey
                    ' Overwritten for each subkey that exists, so if none qualifies, the checks
                    ' below see the raw value of the last one opened.
                    strVersion = CStr(subKey.GetValue(ResourceStrings.LookupString(21859)))
                    If strVersion <> "" Then
                        ' CByte fails for numbers above 255, which ends in the Catch with "". A
                        ' missing value converts to 0 and does not qualify.
                        key = CByte(subKey.GetValue(ResourceStrings.LookupString(270516)))
                        If Not key < 1 Then
                            strVersion = subKeys(intOVersion) + "." + CStr(key)
                            Exit For
                        End If
                    End If
                    End Using
                End If
            Next intOVersion

            ' Checks single characters by position. A second character above 3 returns the text at
            ' once; otherwise the text needs six characters, a fourth of at least 5 and a sixth of
            ' at least 1. For a2b5c1: 2 is not above 3, the length is 6, 5 ≥ 5 and 1 ≥ 1, so it is
            ' returned. A non-digit at a tested position, or an empty text, makes CInt fail and
            ' returns "".
            If CInt(Mid(strVersion, 2, 1)) > 3 Then Return strVersion
            If Len(strVersion) < 6 Then Return ""
            If CInt(Mid(strVersion, 4, 1)) < 5 Then Return ""
            If CInt(Mid(strVersion, 6, 1)) < 1 Then Return ""

            Return strVersion

        Catch ex As Exception
            Return ""
        End Try

    End Function

#End Region

#Region "Liste der Notebook-Tabellen zusammenstellen"

    ''' <summary>
    ''' Lists the DB_MobileTabellen rows for the given DB_Mobile_ID_fk as "name = value" pairs
    ''' separated by "; ", so rows A/x and B/y give A = x; B = y. It reads through FDB, not
    ''' DataConnection, and errors are swallowed, returning whatever was built.
    ''' </summary>
    Public Function GetRecordNames(ByVal intNB As Integer) As String
        Dim strTabList As String = ""
        Dim dtbTable As DBDaten

        Try
            dtbTable = New DBDaten(FDB)

            dtbTable.HoleDaten("SELECT * FROM DB_MobileTabellen WHERE DB_Mobile_ID_fk = " & CStr(intNB) & ";", True, False)

            For Each drData As DataRow In dtbTable.Tabelle.Rows
                strTabList = strTabList + drData("TabName").ToString + " = " + drData(ResourceStrings.LookupString(12576)).ToString + "; "
            Next

            ' Cuts the trailing "; " left by the last row.
            If strTabList.Length > 0 Then strTabList = strTabList.Substring(0, strTabList.Length - 2)

        Catch ex As Exception

        End Try

        Return strTabList

    End Function

#End Region

    ''' <summary>
    ''' Erstellt eine anonymisierte Kopie der lokalen Datenbank
    ''' </summary>
    ''' <returns>Wahrheitswert</returns>
    ''' <remarks></remarks>
    Public Function RestoreDatabase() As Boolean
        ' Returns True only when the copy was made and anonymized. Anonymizing happens on the copy
        ' because FDB is reconnected to the copy's path before AnonymizeDatabase uses FDB.
        Dim bIsOK As Boolean = False

        ' A True answer from DocumentTools.ShowCompletionNotice stops the routine before anything
        ' is touched.
        If DocumentTools.ShowCompletionNotice() Then Return False

        If BackupSourcePath <> Nothing Then

            ' The copy's path drops the last four characters of the source path and appends a
            ' resource suffix, so C:\d\data.abc gives C:\d\data plus that suffix. The source is
            ' expected to end in a four-character part such as a dot and three letters.
            Dim strRemotePath As String = BackupSourcePath.Substring(0, BackupSourcePath.Length - 4) + ResourceStrings.LookupString(724936)
            Dim fiSave1 As New FileInfo(strRemotePath)

            ' An existing copy is deleted only after the user confirms; refusing, or a failed
            ' delete, returns False.
            If fiSave1.Exists Then
                If MsgBox(ResourceStrings.LookupString(503116) + strRemotePath + ResourceStrings.LookupString(724784), MsgBoxStyle.OkCancel,
                          ResourceStrings.LookupString(724741)) = MsgBoxResult.Ok Then
                    Try
                        fiSave1.Delete()
                    Catch ex As Exception
                        MsgBox(ResourceStrings.LookupString(496372))
                        Return False
                    End Try
                Else
                    Return False
                End If
            End If

            Try
                FadeEffect.BeginFadeIn(My.Forms.frmMain, False)

                Dim spath As String = FDB.Verbindung.DataSource
                ' The source is compacted and FDB disconnected before FileCopy, so no connection
                ' holds the file open while it is copied.
                DatabaseMaintenance.CompactDatabase(FDB, False)
                FDB.Trennen()

                FileCopy(BackupSourcePath, strRemotePath)

                If Not FDB.IstVerbunden Then
                    ' FDB now points at the copy. If anonymizing fails, the copy is disconnected
                    ' and deleted, and RestoredDatabasePath is set to the source.
                    If FDB.Verbinden(strRemotePath, ResourceStrings.LookupString(177854), False, True, True) Then
                        If FDB.IstVerbunden Then
                            If AnonymizeDatabase() Then
                                bIsOK = True
                                FDB.Trennen()
                            Else
                                bIsOK = False
                                FDB.Trennen()
                                RestoredDatabasePath = BackupSourcePath
                                If File.Exists(strRemotePath) Then File.Delete(strRemotePath)
                            End If
                        End If
                    End If
                End If

                If bIsOK Then
                    ' Only after success is the user asked whether to keep working with the copy;
                    ' Yes stores its path for the Finally block.
                    If MsgBox(ResourceStrings.LookupString(724861) + strRemotePath + ResourceStrings.LookupString(724147), MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299)) = MsgBoxResult.Yes Then
                        RestoredDatabasePath = strRemotePath
                    End If
                End If

            Catch ex As Exception
                clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(496195), "", False, "nein")
            Finally
                ' On the way out, an unconnected FDB is reconnected: through frmMain.fdbVerbinden
                ' when RestoredDatabasePath names the copy, otherwise directly to
                ' BackupSourcePath.
                If Not FDB.IstVerbunden Then
                    If RestoredDatabasePath = strRemotePath Then
                        My.Forms.frmMain.fdbVerbinden(False)
                    Else
                        If FDB.Verbinden(BackupSourcePath, ResourceStrings.LookupString(177854), False, True, True) Then
                            ' A successful call that still leaves FDB unconnected turns the result
                            ' to False.
                            If Not FDB.IstVerbunden Then bIsOK = False
                        End If
                    End If
                End If

                ' The fade started before compacting ends here on every path that reached the Try.
                FadeEffect.BeginFadeOut(My.Forms.frmMain)
            End Try
        Else
            MsgBox(ResourceStrings.LookupString(313481), MsgBoxStyle.Information, ResourceStrings.LookupString(68460))
        End If

        Return bIsOK
    End Function

    Private Function AnonymizeDatabase() As Boolean
        Dim bIsOK As Boolean = False
        Dim cdbRemoteDB As DBDaten
        Dim drDummi As DataRow
        Dim tables As List(Of String)
        Dim count As Integer
        Dim cText As String
        Dim dc As DataColumn

        Try
            ' Uses FDB, which RestoreDatabase has pointed at the copy; whatever database FDB is
            ' connected to when this runs is the one that gets scrambled.
            cdbRemoteDB = New DBDaten(FDB)
            tables = New List(Of String)

            cdbRemoteDB.HoleDaten(ResourceStrings.LookupString(496531), True, False)
            count = CInt(cdbRemoteDB.Tabelle.Rows(0)(ResourceStrings.LookupString(21859)).ToString.Substring(0, 2))

            ' Clears the column, under the same resource key, that CheckLoginRequired,
            ' ShowPasswordDialog and GetStoredPassword read, so CheckLoginRequired shows no login
            ' dialog for the copy.
            cdbRemoteDB.Tabelle.Rows(0)(ResourceStrings.LookupString(292414)) = ""
            cdbRemoteDB.Speichern("", Nothing)

            tables.Add(ResourceStrings.LookupString(152346))
            tables.Add(ResourceStrings.LookupString(158591))
            tables.Add(ResourceStrings.LookupString(1036))
            tables.Add(ResourceStrings.LookupString(724188))
            tables.Add(ResourceStrings.LookupString(78720))
            tables.Add(ResourceStrings.LookupString(576289))
            tables.Add(ResourceStrings.LookupString(11740))
            tables.Add(ResourceStrings.LookupString(640657))
            tables.Add(ResourceStrings.LookupString(80182))
            tables.Add(ResourceStrings.LookupString(80207))
            tables.Add(ResourceStrings.LookupString(477633))
            tables.Add(ResourceStrings.LookupString(724160))
            tables.Add(ResourceStrings.LookupString(581041))
            tables.Add(ResourceStrings.LookupString(61237))
            tables.Add(ResourceStrings.LookupString(274773))
            tables.Add(ResourceStrings.LookupString(80151))
            tables.Add(ResourceStrings.LookupString(80141))
            tables.Add(ResourceStrings.LookupString(80083))
            tables.Add(ResourceStrings.LookupString(81594))
            tables.Add(ResourceStrings.LookupString(12573))
            tables.Add(ResourceStrings.LookupString(640252))
            tables.Add(ResourceStrings.LookupString(640135))
            tables.Add(ResourceStrings.LookupString(81541))
            tables.Add(ResourceStrings.LookupString(80254))
            tables.Add(ResourceStrings.LookupString(573993))
            tables.Add(ResourceStrings.LookupString(444636))
            tables.Add(ResourceStrings.LookupString(149073))
            tables.Add(ResourceStrings.LookupString(162720))
            tables.Add(ResourceStrings.LookupString(151092))
            tables.Add(ResourceStrings.LookupString(573699))
            tables.Add(ResourceStrings.LookupString(671422))
            tables.Add(ResourceStrings.LookupString(11740))
            tables.Add(ResourceStrings.LookupString(640809))
            tables.Add(ResourceStrings.LookupString(199825))
            tables.Add(ResourceStrings.LookupString(724168))
            tables.Add(ResourceStrings.LookupString(724027))
            tables.Add(ResourceStrings.LookupString(724001))

            ' For each listed table, every column whose DataType.Name matches the resource type
            ' name is scrambled when its text is not empty; DBNull becomes "" through ToString and
            ' is skipped.
            For Each cText In tables
                cdbRemoteDB.HoleDaten("Select * from " + cText + ";", True, False)

                If cdbRemoteDB.AnzahlZeilen > 0 Then
                    For Each drDummi In cdbRemoteDB.Tabelle.Rows
                        For Each dc In cdbRemoteDB.Tabelle.Columns
                            If dc.DataType.Name = ResourceStrings.LookupString(478670) Then
                                If drDummi(dc.ColumnName.ToString).ToString <> "" Then drDummi(dc.ColumnName.ToString) = ScrambleText(drDummi(dc.ColumnName.ToString).ToString)
                            End If
                        Next
                    Next
                End If
                ' Saved before the next HoleDaten, so each table's changes are written before the
                ' same DBDaten loads the next one.
                cdbRemoteDB.Speichern("", Nothing)
            Next

            ' The following blocks load specific tables and scramble named columns. The IsDBNull
            ' guards keep NULLs as NULL, while a few columns are set to DBNull or ""
            ' unconditionally.
            cdbRemoteDB.HoleDaten(ResourceStrings.LookupString(496524), True, False)
            If cdbRemoteDB.AnzahlZeilen > 0 Then
                For Each drDummi In cdbRemoteDB.Tabelle.Rows
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(12576))) Then drDummi(ResourceStrings.LookupString(12576)) = ScrambleText(drDummi(ResourceStrings.LookupString(12576)).ToString)
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(12600))) Then drDummi(ResourceStrings.LookupString(12600)) = ScrambleText(drDummi(ResourceStrings.LookupString(12600)).ToString)
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(34615))) Then drDummi(ResourceStrings.LookupString(34615)) = ScrambleText(drDummi(ResourceStrings.LookupString(34615)).ToString)
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(34621))) Then drDummi(ResourceStrings.LookupString(34621)) = ScrambleText(drDummi(ResourceStrings.LookupString(34621)).ToString)
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(34756))) Then drDummi(ResourceStrings.LookupString(34756)) = ScrambleText(drDummi(ResourceStrings.LookupString(34756)).ToString)
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(34599))) Then drDummi(ResourceStrings.LookupString(34599)) = ScrambleText(drDummi(ResourceStrings.LookupString(34599)).ToString)
                    drDummi(ResourceStrings.LookupString(49656)) = DBNull.Value
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(341067))) Then drDummi(ResourceStrings.LookupString(341067)) = ScrambleText(drDummi(ResourceStrings.LookupString(341067)).ToString)
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(273676))) Then drDummi(ResourceStrings.LookupString(273676)) = ScrambleText(drDummi(ResourceStrings.LookupString(273676)).ToString)
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(12469))) Then drDummi(ResourceStrings.LookupString(12469)) = ScrambleText(drDummi(ResourceStrings.LookupString(12469)).ToString)
                    drDummi(ResourceStrings.LookupString(347999)) = ""
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(273692))) Then drDummi(ResourceStrings.LookupString(273692)) = ScrambleText(drDummi(ResourceStrings.LookupString(273692)).ToString)
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(341439))) Then drDummi(ResourceStrings.LookupString(341439)) = ScrambleText(drDummi(ResourceStrings.LookupString(341439)).ToString)
                Next
            End If
            cdbRemoteDB.Speichern("", Nothing)

            cdbRemoteDB.HoleDaten(ResourceStrings.LookupString(495756), True, False)
            If cdbRemoteDB.AnzahlZeilen > 0 Then
                For Each drDummi In cdbRemoteDB.Tabelle.Rows
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(12576))) Then drDummi(ResourceStrings.LookupString(12576)) = ScrambleText(drDummi(ResourceStrings.LookupString(12576)).ToString)
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(12600))) Then drDummi(ResourceStrings.LookupString(12600)) = ScrambleText(drDummi(ResourceStrings.LookupString(12600)).ToString)
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(262419))) Then drDummi(ResourceStrings.LookupString(262419)) = ScrambleText(drDummi(ResourceStrings.LookupString(262419)).ToString)
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(475290))) Then drDummi(ResourceStrings.LookupString(475290)) = ScrambleText(drDummi(ResourceStrings.LookupString(475290)).ToString)
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(153521))) Then drDummi(ResourceStrings.LookupString(153521)) = ScrambleText(drDummi(ResourceStrings.LookupString(153521)).ToString)
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(475278))) Then drDummi(ResourceStrings.LookupString(475278)) = ScrambleText(drDummi(ResourceStrings.LookupString(475278)).ToString)
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(475380))) Then drDummi(ResourceStrings.LookupString(475380)) = ScrambleText(drDummi(ResourceStrings.LookupString(475380)).ToString)
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(228906))) Then drDummi(ResourceStrings.LookupString(228906)) = ScrambleText(drDummi(ResourceStrings.LookupString(228906)).ToString)
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(475380))) Then drDummi(ResourceStrings.LookupString(475380)) = ScrambleText(drDummi(ResourceStrings.LookupString(475380)).ToString)
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(475897))) Then drDummi(ResourceStrings.LookupString(475897)) = ScrambleText(drDummi(ResourceStrings.LookupString(475897)).ToString)
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(34615))) Then drDummi(ResourceStrings.LookupString(34615)) = ScrambleText(drDummi(ResourceStrings.LookupString(34615)).ToString)
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(34621))) Then drDummi(ResourceStrings.LookupString(34621)) = ScrambleText(drDummi(ResourceStrings.LookupString(34621)).ToString)
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(34756))) Then drDummi(ResourceStrings.LookupString(34756)) = ScrambleText(drDummi(ResourceStrings.LookupString(34756)).ToString)
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(34599))) Then drDummi(ResourceStrings.LookupString(34599)) = ScrambleText(drDummi(ResourceStrings.LookupString(34599)).ToString)
                    drDummi(ResourceStrings.LookupString(347999)) = ""
                Next
            End If
            cdbRemoteDB.Speichern("", Nothing)

            cdbRemoteDB.HoleDaten(ResourceStrings.LookupString(723988), True, False)
            If cdbRemoteDB.AnzahlZeilen > 0 Then
                For Each drDummi In cdbRemoteDB.Tabelle.Rows
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(13887))) Then drDummi(ResourceStrings.LookupString(13887)) = ScrambleText(drDummi(ResourceStrings.LookupString(13887)).ToString)
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(43822))) Then drDummi(ResourceStrings.LookupString(43822)) = ScrambleText(drDummi(ResourceStrings.LookupString(43822)).ToString)
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(135805))) Then drDummi(ResourceStrings.LookupString(135805)) = ScrambleText(drDummi(ResourceStrings.LookupString(135805)).ToString)
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(135693))) Then drDummi(ResourceStrings.LookupString(135693)) = ScrambleText(drDummi(ResourceStrings.LookupString(135693)).ToString)
                Next
            End If
            cdbRemoteDB.Speichern("", Nothing)

            cdbRemoteDB.HoleDaten(ResourceStrings.LookupString(724093), True, False)
            If cdbRemoteDB.AnzahlZeilen > 0 Then
                For Each drDummi In cdbRemoteDB.Tabelle.Rows
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(2688))) Then drDummi(ResourceStrings.LookupString(2688)) = ScrambleText(drDummi(ResourceStrings.LookupString(2688)).ToString)
                Next
            End If
            cdbRemoteDB.Speichern("", Nothing)

            cdbRemoteDB.HoleDaten(ResourceStrings.LookupString(724055), True, False)
            If cdbRemoteDB.AnzahlZeilen > 0 Then
                For Each drDummi In cdbRemoteDB.Tabelle.Rows
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(114739))) Then drDummi(ResourceStrings.LookupString(114739)) = ScrambleText(drDummi(ResourceStrings.LookupString(114739)).ToString)
                    ' Values starting with a resource prefix stay unchanged. Others keep their
                    ' last four characters, such as an extension: report.pdf becomes a scramble of
                    ' report followed by .pdf. A value shorter than four characters, DBNull
                    ' included, makes Substring throw and ends the whole pass with False.
                    If Not drDummi(ResourceStrings.LookupString(80282)).ToString.StartsWith(ResourceStrings.LookupString(234812)) Then
                        drDummi(ResourceStrings.LookupString(80282)) = ScrambleText(drDummi(ResourceStrings.LookupString(80282)).ToString.Substring(0, drDummi(ResourceStrings.LookupString(80282)).ToString.Length - 4)) + drDummi(ResourceStrings.LookupString(80282)).ToString.Substring(drDummi(ResourceStrings.LookupString(80282)).ToString.Length - 4, 4)
                    End If
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(59683))) Then drDummi(ResourceStrings.LookupString(59683)) = ScrambleText(drDummi(ResourceStrings.LookupString(59683)).ToString)
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(166185))) Then drDummi(ResourceStrings.LookupString(166185)) = ScrambleText(drDummi(ResourceStrings.LookupString(166185)).ToString)
                    If Not IsDBNull(drDummi(ResourceStrings.LookupString(114882))) Then drDummi(ResourceStrings.LookupString(114882)) = ScrambleText(drDummi(ResourceStrings.LookupString(114882)).ToString)
                Next
            End If
            cdbRemoteDB.Speichern("", Nothing)

            cdbRemoteDB.HoleDaten(ResourceStrings.LookupString(724036), True, False)
            If cdbRemoteDB.AnzahlZeilen > 0 Then
                For Each drDummi In cdbRemoteDB.Tabelle.Rows
                    drDummi(ResourceStrings.LookupString(37704)) = DBNull.Value
                Next
            End If
            cdbRemoteDB.Speichern("", Nothing)

            bIsOK = True

        Catch ex As Exception
            ' Any error shows its message and returns False, and RestoreDatabase then deletes the
            ' copy. Tables saved before the error stay changed in the copy until it is deleted.
            MsgBox(ex.Message)
            bIsOK = False
        End Try
        Return bIsOK

    End Function

    ''' <summary>
    ''' One shared generator serves all calls. Creating a new Random per call in quick succession
    ''' can reuse the same time-based seed on .NET Framework and repeat outputs.
    ''' </summary>
    Private ReadOnly ScrambleRandom As New Random

    Private Function ScrambleText(ByVal strText As String) As String
        Dim strResult As String
        Dim newerg As String = ""
        Dim strCased As String = ""
        Dim rengen As Random = ScrambleRandom
        Dim ivar As Integer = 0

        Try
            ' Empty or Nothing input returns "", since = treats Nothing as "".
            If strText = "" Then Return ""

            ' Builds a string of the same length by drawing characters of the input at random
            ' positions, with repeats allowed, so the output contains only characters that occur
            ' in the input, apart from case.
            For ivar = 0 To strText.Count - 1
                newerg += CStr(strText(rengen.Next(strText.Length)))
            Next

            For ivar = 0 To strText.Count - 1
                ' Each output character takes the case of the input character at the same
                ' position; characters equal to their upper-case form, digits and punctuation
                ' included, count as upper case. For Abc, a draw of cAb becomes Cab.
                If strText.Substring(ivar, 1).ToString = strText.Substring(ivar, 1).ToString.ToUpper Then
                    strCased += newerg.Substring(ivar, 1).ToUpper
                Else
                    strCased += newerg.Substring(ivar, 1).ToLower
                End If
            Next
            strResult = strCased
        Catch ex As Exception
            ' An error shows its message and returns what was cased so far.
            MsgBox(ex.Message)
            strResult = strCased
        End Try

        Return strResult

    End Function

    Public Function RegisterFileAssociation(ByVal strProgrammID As String, ByVal strDateiTyp As String, ByVal strBeschreibung As String, ByVal strProgramm As String) As Boolean
        Dim regMicrosoft As Microsoft.Win32.RegistryKey
        Dim regProgramm As Microsoft.Win32.RegistryKey
        Dim regDefaultIcon As Microsoft.Win32.RegistryKey

        ' A missing leading dot is added, so pdf becomes .pdf. An empty extension makes Substring
        ' throw before the Try, and the exception reaches the caller.
        If strProgrammID.Substring(0, 1) <> "." Then
            strProgrammID = "." + strProgrammID
        End If

        regMicrosoft = Nothing
        regProgramm = Nothing
        regDefaultIcon = Nothing

        Try
            ' CreateSubKey opens an existing key or creates it. Three default values are written
            ' under HKEY_CLASSES_ROOT: the extension points at strDateiTyp, strDateiTyp gets the
            ' description, and a subkey of it gets the program path plus a resource suffix.
            regMicrosoft = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey(strProgrammID)
            regMicrosoft.SetValue("", strDateiTyp)

            regProgramm = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey(strDateiTyp)
            regProgramm.SetValue("", strBeschreibung)

            regDefaultIcon = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey(strDateiTyp + ResourceStrings.LookupString(724400))
            regDefaultIcon.SetValue("", strProgramm + ResourceStrings.LookupString(724396))

        Catch ex As Exception
            ' A failed write is logged and returns False without notifying the shell.
            clsJvErr.jvErr(ex, True, "", "", False, "nein")
            Return False

        Finally
            ' Finally closes whichever keys were opened, on success and on failure.
            If regMicrosoft IsNot Nothing Then regMicrosoft.Close()
            If regProgramm IsNot Nothing Then regProgramm.Close()
            If regDefaultIcon IsNot Nothing Then regDefaultIcon.Close()
        End Try

        ' &H8000000 is the Windows SHCNE_ASSOCCHANGED event, telling the shell that file
        ' associations changed so it rereads icons and handlers.
        ShellChangeNotify(&H8000000, 0, 0, 0)

        Return True
    End Function

End Module
