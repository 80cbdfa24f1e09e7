''' <summary>
''' The library's constants: file and folder names, setting names, message texts, SQL pieces and
''' column names, each named as the code reads it.
''' </summary>
Friend Module Konstanten

#Region "Fehler und Texte"
    ''' <summary>Marks a value that could not be decrypted.</summary>
    Public Const gcstrFehler As String = "Fehler"
    ''' <summary>Caption of the mobile app's messages.</summary>
    Public Const gecnMbl As String = "Mobile App"
    ''' <summary>Put in front of a one-digit month or day.</summary>
    Public Const cNull As String = "0"
#End Region

#Region "exe.config (clsExeConfig)"
    ''' <summary>The running program's config file, below its folder.</summary>
    Public ReadOnly csExeCfg As String = "\" & IO.Path.GetFileName(System.Windows.Forms.Application.ExecutablePath) & ".config"
    Public Const gsExeCfgNode1SqlInstServernm As String = "SqlInstServername"
    Public Const gsExeCfgNode1SqlInstPath As String = "SqlInstDataPath"
    Public Const gsExeCfgNode1SqlInstAnmelder As String = "SqlInstAnmeldename"
    Public Const gsExeCfgNode1SqlInstKennwrt As String = "SqlInstKennwort"
#End Region

#Region "Rechteprüfung (clsBraverioIni, SQLWerte)"
    ''' <summary>One-letter marks that start the results of the path checks.</summary>
    Public Const gsChckd As String = "C"
    Public Const csCHKERR As String = "E"
    ''' <summary>Three-character prefixes; the message text starts at index 3.</summary>
    Public Const csWRTOK As String = "OK:"
    Public Const csCHKOKX As String = "OK: kein Pfad zur braverio.ini bekannt"
    Public Const csCHUSNO As String = "CN:"
    Public Const csCHKERX As String = "EX:"
    Public Const csCHKERP As String = "EP:"
    Public Const tief As String = " ist nicht vorhanden."
    Public Const chckd As String = vbCrLf & "Bitte prüfen Sie die Leserechte."
    Public Const sktitle As String = "Prüfung der Zugriffsrechte"
    Public Const csCHKEMS1 As String = "Keine Schreibrechte im Verzeichnis "
    Public Const csCHKEMS2 As String = "." & vbCrLf & "Bitte wenden Sie sich an Ihren Administrator."
    Public Const csCHKEML1 As String = "Ohne Schreibrechte können Daten verloren gehen. Trotzdem fortfahren?"
    Public Const csCHKEML2 As String = "Schreibrechte"
    Public Const eyeKomIni As String = " (siehe Installationsanleitung)"
    Public Const verstecko As String = " konnte nicht gelöscht werden."
    ''' <summary>Search pattern for all folders.</summary>
    Public Const gsQSearch As String = "*"
    ''' <summary>Regular expression for one path separator.</summary>
    Public Const csDelim1 As String = "\\"
    Public Const gsComStd As String = "WwDaten"
    Public Const gsComDev As String = "WwDatenDev"
    Public Const gsComDef As String = "BgSeldarioWeg\"
    Public Const gsComLct As String = "BgSeldarioWegDev\"
    Public Const gsBaugCtl As String = "Baugrund\"
    Public Const gsOrtsmCtl As String = "Ortsmitte\"
    Public Const gsSanoCtl As String = "Sanierung\"
    Public Const gsSanoSwCtl As String = "Sanierung\Software\"
    Public Const gsCadAisVr As String = "Cad\Ais\Vorlagen\"
    Public Const gsCadAisCf As String = "Cad\Ais\Config\"
    Public Const gsCadProjs As String = "Cad\Projekte\"
    Public Const gsCadLib As String = "Cad\Bibliothek\"
    Public Const gsBkoDft As String = "Baukosten\Vorgaben\"
    Public Const gsBlnPmf As String = "Bauleitung\Formulare\"
    Public Const gsAddDau As String = "Adressen\Dauer\"
    Public Const gsBaugBdp As String = "Baugrund\Bodenproben\"
    Public Const zz As String = "Verzeichnisse: "
    Public Const zwei As String = "davon übersprungen:"
    Public Const spc As String = " "
#End Region

#Region "SQL-Server-Vorgaben (SQLWerte)"
    ''' <summary>
    ''' Test presets for named development machines. No such machine is known here, so the names stay
    ''' empty and the presets never apply.
    ''' </summary>
    Public Const gsUSSte As String = ""
    Public Const gsUSQsy As String = ""
    Public Const gsSaUser As String = ""
    Public Const gsSaPswd As String = ""
    Public Const gsLclSte As String = "(local)\SQLEXPRESS"
    Public Const gsLclQsy As String = "(local)\SQLEXPRESS"
    Public Const gsPooSte As String = "C:\SQL"
    Public Const gsPooSte1 As String = "\Data\"
    Public Const gsPooQsy As String = "C:\SQL\Data\"
    ''' <summary>The script below the program folder that fills the helper table #VB.</summary>
    Public Const gsMacCh As String = "\SQL\BcpPfad.txt"
    Public Const gsCsCrVB As String = "IF OBJECT_ID('tempdb..#VB') IS NULL CREATE TABLE #VB (Pfad nvarchar(260))"
    Public Const gsCsSlVB As String = "SELECT Pfad FROM #VB"
#End Region

#Region "Gefahrstoff-Import (clsWINGIS)"
    ''' <summary>Attribute names of a substance in a wxomw file, tab-separated, in the order read.</summary>
    Public Const wxomwAttListe As String = "BEZ" & vbTab & "NGW" & vbTab & "LKTYP" & vbTab & "CAS" & vbTab & "UN" & vbTab & "ADR" & vbTab & "GRT" & vbTab & "GRG" & vbTab & "GRK" & vbTab & "GRA" & vbTab & "GRC" & vbTab & "GRX" & vbTab & "GRN" & vbTab & "GRP"
    ''' <summary>Attribute names of a document in a wxomw file, tab-separated.</summary>
    Public Const wxomwDocListe As String = "DOK" & vbTab & "DATEI" & vbTab & "SEITE"
    ''' <summary>Separates the values of one record.</summary>
    Public Const chGS As String = "|"
    Public Const c1 As String = "1"
    Public Const c2 As String = "0"
    Public Const trennz As String = ";"
    Public Const lk1 As String = "1"
    Public Const lk2 As String = "2"
    Public Const currentVerNumSavefile As String = "3"
    Public Const bmpWxomwSave As String = "wxomw"
    Public Const feBEZ As String = "GFL_BEZ"
    Public Const feNGW As String = "GFL_NGW"
    Public Const feLKTYP As String = "GFL_LKTYP"
    Public Const feCAS As String = "GFL_CAS"
    Public Const feUN As String = "GFL_UN"
    Public Const feADR As String = "GFL_ADR"
    Public Const feGRT As String = "GFL_GRT"
    Public Const feGRG As String = "GFL_GRG"
    Public Const feGRK As String = "GFL_GRK"
    Public Const feGRA As String = "GFL_GRA"
    Public Const feGRC As String = "GFL_GRC"
    Public Const feGRN As String = "GFL_GRN"
    Public Const feGRP As String = "GFL_GRP"
    Public Const feKOMP As String = "GFL_KOMP"
    Public Const feDATEISPEICHERUNG As String = "DateiSpeicherung"
    Public Const feWINGISSEITE As String = "WingisSeite"
    Public Const feTEXTZUSATZ As String = "TextZusatz"
    Public Const feLINK_TYP As String = "Link_Typ"
    Public Const feLINK_PK As String = "Link_PK"
    Public Const feLINK_TAB As String = "Link_Tab"
#End Region

#Region "Regelwerk-Anzeige (clsIpv)"
    Public Const mgfKtn19791 As String = "Regelwerk"
    Public Const mgl19751 As String = "In der Demoversion steht das Regelwerk nicht zur Verfügung."
    Public Const rgl19816 As String = "Der Eintrag verweist auf einen anderen Hefter."
    Public Const mglIV_Links As String = "Zu diesem Eintrag ist kein Verweis in das Regelwerk hinterlegt."
    Public Const ipv1 As String = "Die Anzeige des Regelwerks kann nicht gestartet werden: "
    Public Const ipv2 As String = "Die Anzeige des Regelwerks meldet sich nicht bereit."
    Public Const ipv3 As String = "Der Pfad zur Anzeige des Regelwerks ist in der braverio.ini nicht gültig."
    Public Const ipv4 As String = "Die Programmversion "
    Public Const ipv5 As String = " passt nicht zur Version "
    Public Const ipv6 As String = " des Regelwerks ("
    Public Const ipv7 As String = "). Trotzdem öffnen?"
    Public Const ipv8 As String = "Versionsabweichung"
    Public Const ipv9 As String = "Die Programmversion "
    Public Const ipv10 As String = "). Trotzdem öffnen?"
    Public Const ipv11 As String = "Die Anzeige des Regelwerks wurde nicht gefunden. Auf einer CD suchen?"
    Public Const ipv12 As String = "Auf der CD wurde die Anzeige des Regelwerks nicht gefunden."
    Public Const ipv13 As String = "Es wurde keine lesbare CD gefunden."
    Public Const ipexNa As String = " nicht gefunden."
    Public Const ipex5b As String = "rw5bin\"
    Public Const ipexSca As String = "IpView\IpView.exe"
    Public Const cSekNa As String = "IpView"
    Public Const cKeyIpViewPfad As String = "Pfad"
    Public Const cKeyIpVers As String = "Version"
    Public Const cKeyMinorVers As String = "MinorVersion"
    Public Const cKeyFileNa As String = "Datei"
    Public Const coIniDateiNa As String = "braverio.ini"
    Public Const cIpRw4bin As String = "Rw4bin\"
    Public Const cIpRw4ver As String = "\IpView.ini"
    Public Const cCstenIpVolln As String = "0"
    Public Const cLhkRgaPth As String = "SOFTWARE\IpView\"
    Public Const cSqlBse As String = "SELECT * FROM rgw_link WHERE LinkNr = "
    Public Const cSqlAend As String = ";"
    Public Const cSqlAbr As String = "SELECT * FROM rgw_abruf WHERE LinkNr = "
    Public Const cSqlAa As String = "SELECT * FROM rgw_nachfolger WHERE LinkNr = "
    Public Const rgwSqlHeft As String = "SELECT * FROM rgw_heft WHERE LinkNr = "
    Public Const cSqlDaren As String = "SELECT * FROM rgw_verweis WHERE Heft = '"
    Public Const cSqlDArea As String = "' AND Abschnitt = '"
    Public Const cSqlkend As String = "';"
    Public Const snText As String = "Text"
    Public Const snKat As String = "Kategorie"
    Public Const snAlt As String = "Alt"
    Public Const snLink As String = "Link"
    Public Const snNewNr As String = "NeueNr"
    Public Const snKapit As String = "Kapitel"
    Public Const snHeft As String = "Heft"
    Public Const snpage As String = "Seite"
    Public Const snDef As String = "DefNr"
    Public Const snVonGs As String = "VonAbschnitt"
    Public Const snIv As String = "Iv"
    Public Const snTitl As String = "Titel"
    Public Const snAgKc As String = "AgKc"
    Public Const cKapgel As String = "G"
    Public Const cListe As String = "Liste"
    Public Const cLeer As String = ""
    Public Const cRgwpro As String = "|"
    Public Const cRgwhePar As String = "Kein Verweis für Heft "
    Public Const cRgwhearPar As String = ", Abschnitt "
    Public Const cTrenAbschZu As String = "-"
    Public Const cAgAbKopf As String = "AGA"
    Public Const cAGfreigegeben As String = "AGF"
    Public Const cAgAGironie As String = "AGI"
    Public Const cNumFromd02 As String = "0"
    Public Const cNumFromd1 As String = "1 "
    Public Const cNumFromd2 As String = "2 "
    Public Const cNumFromd3 As String = "3 "
    Public Const cAgURL As String = "AGURL"
    Public Const cAigUrl As String = "AIGURL"
#End Region

#Region "Cloud und Mobile App (clsWeb, c_tools)"
    Public Const cJsonFiletyp As String = ".json"
    Public Const cCldMblStatusFileText As String = ".status"
    Public Const cDavErrPreTxt As String = "Kein HTTP Web Fehler erkannt:"
    Public Const cDavErrNoMOI As String = "Kein Auftrag zum Empfänger gefunden."
    Public Const cCldMblStatCldFileDeleted As String = "OK: Die Zuordnung wurde gelöscht."
#End Region

End Module

''' <summary>Currency signs for the mobile app's prices.</summary>
Friend NotInheritable Class wwBase
    Public Const euroSym As String = "€"
    Public Const euroSymSql As String = "EUR"
End Class

''' <summary>The customers table (Empfänger).</summary>
Friend NotInheritable Class cCst
    Public Const tableName As String = "Kunde"
    Public Const colCstId As String = "KundeID"
    Public Const colCstName1 As String = "Name1"
    Public Const colCstUidMV9999 As String = "UidMV9999"
    Public Const colCstXc2DmsDef As String = "Xc2DmsDef"
    Public Const colccstSendMobileInvDat As String = "SendMobileInvDat"
End Class

''' <summary>A customer's transfers to the mobile devices (Handsack).</summary>
Friend NotInheritable Class cCstBa
    Public Const tableName As String = "KundeHandsack"
    Public Const colCstBaID As String = "KundeHandsackID"
    Public Const colcstID As String = "KundeID"
    Public Const colCstBaUID As String = "UID"
    Public Const colCstBaBaPicsPath As String = "BilderPfad"
    Public Const colCstBaDatenTransDate As String = "DatenTransDatum"
    Public Const colCstBaDatenTransStatusID As String = "DatenTransStatusID"
    Public Const colCldMblJobId As String = "CldMblJobID"
    ''' <summary>Follows the WHERE on the customer id: only rows of the receiving side.</summary>
    Public Const CommAfterWhereCstIsTE As String = " AND IstTE = 1;"
End Class

''' <summary>The cloud account.</summary>
Friend NotInheritable Class cCld
    Public Const tableName As String = "Cloud"
    Public Const colCldUser As String = "CldUser"
    Public Const colCldPwCrypt As String = "CldPwCrypt"
    Public Const colCldWbDmsSrvUri As String = "CldWbDmsSrvUri"
End Class

''' <summary>The plans of the mobile jobs.</summary>
Friend NotInheritable Class cCJ
    Public Const Tab As String = "CldMblPlan"
    Public Const colPlanID As String = "PlanID"
    Public Const colMblVerlaufText As String = "MblVerlaufText"
    Public Const mblVerlaufVorgaenge As String = "Vorgaenge"
    Public Const mblVerlaufBp As String = "Bp"
    Public Const mblVerlaufVa As String = "Va"
End Class

''' <summary>The mobile jobs.</summary>
Friend NotInheritable Class cCldMblJobConst
    Public Const Tab As String = "CldMblJob"
    Public Const colCldMblJobID As String = "CldMblJobID"
    Public Const colJobCstTeID As String = "KundeID"
    Public Const colJobCstTeEmpfUri As String = "EmpfUri"
    Public Const colVrgStatusID As String = "VrgStatusID"
    Public Const colVrgLauftext As String = "VrgLauftext"
End Class

''' <summary>Document types of the cloud uploads.</summary>
Friend NotInheritable Class clsCldMblJobFunctions
    Public Const cPicType As String = "Bild"
    Public Const cMasterKey As String = "MasterKey"
End Class
