' Upgrades an existing Access database to a newer schema in one pass. It first runs the Massnahmen
' cleanup, then adds columns and tables with SQL statements, fills the new AMS tables with
' starting rows, and rebuilds PersUOrg so that its named role columns become numbered ones. All
' statements and row edits go through lorreVel.DBDaten instances bound to NeuDatenBank, so that
' connection must point at the database being converted before the call. The steps must run in
' this order: later steps read columns that earlier steps create, and each old column is dropped
' only after its values have been copied. A progress form is shown during the work and closed in
' the Finally block on every exit path.
Option Compare Binary
Option Explicit On
Option Infer Off
Option Strict On

Imports ADOX


Partial Module modDatenbankFunktionen


    ''' <summary>
    ''' Returns True only when every step ran without an exception. Returns False when
    ''' MassnahmenVerbessern reports a failure or when any step throws.
    ''' </summary>
    Function Datentransfer_14_15_Access() As Boolean
        ' Setting the result to False first makes the early Exit Function after the
        ' MassnahmenVerbessern check return False.
        Datentransfer_14_15_Access = False

        Try
            Dim strucWADI As Wegweiser.Funktionen.strucWADInfo = WADInfo(NeuDatenBank.Verbindung.DataSource)

            ' The Massnahmen cleanup is a precondition. If it reports failure, the user gets a
            ' message and none of the schema below is touched. The Finally block still runs on
            ' this path.
            If MassnahmenVerbessern() = False Then
                MsgBox("Das Verbessern der Massnahmen und damit auch die Konvertierung wird wegen eines Fehlers abgebrochen. Wenden Sie sich bitte an der TorreVo.", MsgBoxStyle.Information, "Hinweis")
                Exit Function
            End If

            ' The form is stored in the module-level fPb so that the Finally block can close it
            ' however the function ends.
            fPb = New frmProgBar("Konvertiere " & vbCrLf & NeuDatenBank.Verbindung.DataSource, "1", "1")
            fPb.Show()

            'Schritt 2 Tabellen und Spalten anlegen
            Dim DB As lorreVel.DBDaten
            ' This instance runs only the schema statements of this step. Further down, separate
            ' instances load and save rows, each with its own Tabelle.
            DB = New lorreVel.DBDaten(NeuDatenBank)

            ' This value is not changed before it is written into SysInfo.AMSPfad further down. So
            ' the column ends up holding this initial value rather than the Null set by the UPDATE
            ' below.
            Dim AMSPfad As String = ""

            ' Adds the new nullable path column to SysInfo. The following UPDATE sets it to Null
            ' on every existing row.
            Dim Ret As String = "ALTER TABLE SysInfo ADD AMSPfad TEXT(255) null;"
            DB.pfcSqlCmd(Ret, False)

            Ret = "Update  SysInfo Set AMSPfad = Null;"
            DB.pfcSqlCmd(Ret, False)

            ' tblAMSTexte holds text rows keyed by TabNr, with two DateTime columns. It is only
            ' created here and gets no rows in this function.
            Ret = "CREATE TABLE tblAMSTexte( pkAMSTexte AUTOINCREMENT,"
            Ret &= " TabNr Integer,"
            Ret &= " WasNoch Text(255),"
            Ret &= " VonWem Text(100),"
            Ret &= " BisWann DateTime,"
            Ret &= " Erledigtam DateTime,"
            Ret &= " Primary Key(pkAMSTexte))"
            DB.pfcSqlCmd(Ret, False)

            ' tblAMSBemerkungen gets eleven empty rows later in this function.
            Ret = "CREATE TABLE tblAMSBemerkungen( pkAMSBem AUTOINCREMENT,"
            Ret &= " Bemerkung Text(255),"
            Ret &= " Primary Key(pkAMSBem))"
            DB.pfcSqlCmd(Ret, False)

            ' The autoincrement key lets the rows added in step 3 set only schritt, teilschritt,
            ' erfuellt and the two Bit flags.
            Ret = "CREATE TABLE tblAMS( pkAMS AUTOINCREMENT,"
            Ret &= " schritt Integer,"
            Ret &= " teilschritt Integer,"
            Ret &= " erfuellt Integer,"
            Ret &= " Ausgabe Bit,"
            Ret &= " DokCheck Bit,"
            Ret &= " Primary Key(pkAMS))"
            DB.pfcSqlCmd(Ret, False)


            ' Gefährdungsbeurteilung gets BegOrt, BegDatum and BegTeilnehmer, the same three
            ' columns that Sigeplanliste gets below.
            Ret = "ALTER TABLE Gefährdungsbeurteilung ADD BegOrt TEXT(100),BegDatum DateTime,BegTeilnehmer TEXT(100);"
            DB.pfcSqlCmd(Ret, False)

            ' Existing rows have no value in the new Sichtbar column, which is why the UPDATE
            ' below sets it to true for every Massnahme.
            Ret = "ALTER TABLE Massnahme ADD Erledigt Bit,Wirksam Text(50) ,Wichtigkeit TEXT(255), Sichtbar Bit;"
            DB.pfcSqlCmd(Ret, False)

            ' ModID is added but not filled here, so existing Dok rows keep Null in it.
            Ret = "ALTER TABLE Dok ADD ModID Integer;"
            DB.pfcSqlCmd(Ret, False)

            Ret = "ALTER TABLE Sigeplanliste ADD BegOrt TEXT(100),BegDatum DateTime,BegTeilnehmer TEXT(100);"
            DB.pfcSqlCmd(Ret, False)

            Ret = "Update Massnahme set Sichtbar = true"
            DB.pfcSqlCmd(Ret, False)

            ' Clears RealisierungSoll values shorter than three characters and leaves Null and
            ' longer values alone. For example "ab" (Len 2) becomes Null, while "abc" (Len 3)
            ' stays.
            Ret = "update Massnahme set RealisierungSoll = Null where not RealisierungSoll is Null and Len(RealisierungSoll) < 3"
            DB.pfcSqlCmd(Ret, False)

            ' Sigeplan gets the same Sichtbar, Erledigt, Wichtigkeit and Wirksam columns that
            ' Massnahme got above, plus RealisierungSoll and Kommentar. As with Massnahme, all
            ' existing rows are then made visible.
            Ret = "ALTER TABLE Sigeplan ADD Sichtbar Bit,Erledigt Bit,Wichtigkeit TEXT(255),Wirksam Text(50),RealisierungSoll Text(255), Kommentar Text(255);"
            DB.pfcSqlCmd(Ret, False)

            Ret = "Update Sigeplan set Sichtbar = true"
            DB.pfcSqlCmd(Ret, False)

            'Schritt 3 Daten eintragen
            Dim drNeu As DataRow

            ' Holds the SysInfo table loaded below. Its row is edited in place and written back
            ' with Speichern.
            Dim DBDS As New lorreVel.DBDaten(NeuDatenBank)

            'Sysinfo 
            Dim obj As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
            Dim nm As System.Reflection.AssemblyName = obj.GetName
            ' The version of the running assembly becomes the version stamped into SysInfo.
            Dim VersionAlt As System.Version = nm.Version

            ' SysInfo is loaded after its ALTER TABLE ran, so Tabelle already contains the AMSPfad
            ' column assigned below.
            DBDS.HoleDaten("Select * from SysInfo", True, False)

            ' Assumes SysInfo has at least one row. On an empty table Rows(0) throws, and the
            ' Catch block then ends the conversion with False.
            drNeu = DBDS.Tabelle.Rows(0)
            ' Ausgangsversion is filled only when it is still Null, copied from the current
            ' Version. A database that already went through an earlier conversion keeps the first
            ' version it recorded.
            If drNeu("Ausgangsversion") Is DBNull.Value Then
                drNeu("Ausgangsversion") = drNeu("Version")
            End If
            Dim VersionNeu As String = VersionAlt.Major & "." & VersionAlt.Minor & "." & VersionAlt.MinorRevision
            drNeu("Version") = VersionNeu
            ' Debug.Print writes output only in builds where DEBUG is defined.
            Debug.Print(VersionNeu)
            ' DataRow column lookup falls back to a case-insensitive match when no exact name
            ' exists, so "AMSPFad" reaches the AMSPfad column.
            drNeu("AMSPFad") = AMSPfad

            ' The changed SysInfo row is written back before the AMS tables are filled.
            DBDS.Speichern("", Nothing)

            ' Lets the message loop run so the progress form can repaint between the long steps.
            System.Windows.Forms.Application.DoEvents()

            Dim DBAMS As New lorreVel.DBDaten(NeuDatenBank)
            ' The filter uses a key that a newly created autoincrement column, which starts at 1,
            ' does not produce. So this loads an empty table that carries only the tblAMS columns
            ' for NewRow.
            DBAMS.HoleDaten("Select * from tblAMS where pkAMS = -1", False, False)

            ' Every AMS row starts unfulfilled (erfuellt 0) with both flags False, and only
            ' schritt and teilschritt vary. pkAMS is left for the database to assign.
            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 1
            drNeu("teilschritt") = 1
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            ' NewRow only creates a detached row. Rows.Add attaches it to Tabelle so that the
            ' Speichern call below inserts it.
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 1
            drNeu("teilschritt") = 2
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            ' Step 2 has eight sub-steps, numbered 1 to 8.
            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 2
            drNeu("teilschritt") = 1
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 2
            drNeu("teilschritt") = 2
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 2
            drNeu("teilschritt") = 3
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 2
            drNeu("teilschritt") = 4
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 2
            drNeu("teilschritt") = 5
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 2
            drNeu("teilschritt") = 6
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 2
            drNeu("teilschritt") = 7
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 2
            drNeu("teilschritt") = 8
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            ' Step 3 has the most sub-steps, eleven.
            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 3
            drNeu("teilschritt") = 1
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 3
            drNeu("teilschritt") = 2
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 3
            drNeu("teilschritt") = 3
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 3
            drNeu("teilschritt") = 4
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 3
            drNeu("teilschritt") = 5
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 3
            drNeu("teilschritt") = 6
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 3
            drNeu("teilschritt") = 7
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 3
            drNeu("teilschritt") = 8
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 3
            drNeu("teilschritt") = 9
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 3
            drNeu("teilschritt") = 10
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 3
            drNeu("teilschritt") = 11
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)


            ' Step 4 has seven sub-steps.
            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 4
            drNeu("teilschritt") = 1
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 4
            drNeu("teilschritt") = 2
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 4
            drNeu("teilschritt") = 3
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 4
            drNeu("teilschritt") = 4
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 4
            drNeu("teilschritt") = 5
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 4
            drNeu("teilschritt") = 6
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 4
            drNeu("teilschritt") = 7
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            ' Step 5 has five sub-steps.
            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 5
            drNeu("teilschritt") = 1
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 5
            drNeu("teilschritt") = 2
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 5
            drNeu("teilschritt") = 3
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 5
            drNeu("teilschritt") = 4
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 5
            drNeu("teilschritt") = 5
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            ' Step 6 has nine sub-steps.
            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 6
            drNeu("teilschritt") = 1
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 6
            drNeu("teilschritt") = 2
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 6
            drNeu("teilschritt") = 3
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 6
            drNeu("teilschritt") = 4
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 6
            drNeu("teilschritt") = 5
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 6
            drNeu("teilschritt") = 6
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 6
            drNeu("teilschritt") = 7
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 6
            drNeu("teilschritt") = 8
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 6
            drNeu("teilschritt") = 9
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            ' Step 7 has six sub-steps.
            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 7
            drNeu("teilschritt") = 1
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 7
            drNeu("teilschritt") = 2
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 7
            drNeu("teilschritt") = 3
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 7
            drNeu("teilschritt") = 4
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 7
            drNeu("teilschritt") = 5
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 7
            drNeu("teilschritt") = 6
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            ' Step 8 has six sub-steps.
            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 8
            drNeu("teilschritt") = 1
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 8
            drNeu("teilschritt") = 2
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 8
            drNeu("teilschritt") = 3
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 8
            drNeu("teilschritt") = 4
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 8
            drNeu("teilschritt") = 5
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 8
            drNeu("teilschritt") = 6
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            ' Step 9 has three sub-steps.
            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 9
            drNeu("teilschritt") = 1
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 9
            drNeu("teilschritt") = 2
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 9
            drNeu("teilschritt") = 3
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            ' Step 10 has six sub-steps.
            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 10
            drNeu("teilschritt") = 1
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 10
            drNeu("teilschritt") = 2
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 10
            drNeu("teilschritt") = 3
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 10
            drNeu("teilschritt") = 4
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 10
            drNeu("teilschritt") = 5
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 10
            drNeu("teilschritt") = 6
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            ' Step 11 is the last, with four sub-steps.
            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 11
            drNeu("teilschritt") = 1
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 11
            drNeu("teilschritt") = 2
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 11
            drNeu("teilschritt") = 3
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            drNeu = DBAMS.Tabelle.NewRow
            drNeu("schritt") = 11
            drNeu("teilschritt") = 4
            drNeu("erfuellt") = 0
            drNeu("Ausgabe") = False
            drNeu("DokCheck") = False
            DBAMS.Tabelle.Rows.Add(drNeu)

            ' One save writes all sixty-seven rows (2+8+11+7+5+9+6+6+3+6+4). They were added in
            ' schritt order, then teilschritt order.
            DBAMS.Speichern("", Nothing)

            ' The same DBDaten instance is reused for tblAMSBemerkungen, so the tblAMS rows must
            ' be saved just above, before Tabelle is loaded again. The -1 filter again yields an
            ' empty table with only the column layout.
            DBAMS.HoleDaten("Select * from tblAMSBemerkungen where pkAMSBem = -1", False, False)
            ' Adds eleven rows with a Null Bemerkung, as many as there are schritt values (1 to
            ' 11) in tblAMS. Only their autoincrement keys differ.
            For i As Integer = 1 To 11
                drNeu = DBAMS.Tabelle.NewRow
                drNeu("Bemerkung") = DBNull.Value
                DBAMS.Tabelle.Rows.Add(drNeu)
            Next
            DBAMS.Speichern("", Nothing)

            'PersUOrg  
            'ID ist alt :  1: Arbmed          AufsPers     2: SiFa                      3:    Ersthelfer                 4:    SiBe                     5:    Betriebsrat     6:    Bauleiter        7:    Vorarbeiter     8:    Maschinenführer 9:    AufsFirm       
            'bekommt    :  ArbmedPers                       SiFaPers                         ErsthelferPers                   SiBePers                        BetriebsratPers       BauleiterPers       VorarbeiterPers        MaschFuehrerPers 
            'neu       : 1: Arbmed   2: SiFa   3: Ersthelfer   4: SiBe   5:Betriebsrat 6:Bauleirter 7:Vorarbeier 8: Maschinenführer    

            Dim DBPUO As New lorreVel.DBDaten(NeuDatenBank)
            Dim dicSpalten As New Dictionary(Of String, Integer)
            ' DBA only reads Personaleinsatz below, so its rows stay available while DBPUO reloads
            ' PersUOrg inside the loop.
            Dim DBA As New lorreVel.DBDaten(NeuDatenBank)

            ' Each fixed role column moves the same way. Add a numbered Integer column, load
            ' PersUOrg so Tabelle contains it, copy every row's value from the named column, save,
            ' and only then drop the named column. Dropping before saving would lose the values.
            Ret = "Alter Table PersUOrg Add   4 Integer"
            DBPUO.pfcSqlCmd(Ret, False)

            ' Loading after the ALTER TABLE is what gives Tabelle the new column "4". Without it,
            ' the assignment below would fail.
            DBPUO.HoleDaten("Select * from PersUOrg", True, False)
            For Each drPu As DataRow In DBPUO.Tabelle.Rows
                ' A Null SiBe is copied as DBNull, so rows without an entry stay empty in the new
                ' column.
                drPu("4") = drPu("SiBe")
            Next
            DBPUO.Speichern("", Nothing)
            Ret = "Alter Table PersUOrg Drop Column SiBe"
            DBPUO.pfcSqlCmd(Ret, False)

            Ret = "Alter Table PersUOrg Add   3 Integer"
            DBPUO.pfcSqlCmd(Ret, False)
            DBPUO.HoleDaten("Select * from PersUOrg", True, False)
            For Each drPu As DataRow In DBPUO.Tabelle.Rows
                drPu("3") = drPu("Ersthelfer")
            Next
            DBPUO.Speichern("", Nothing)
            Ret = "Alter Table PersUOrg Drop Column Ersthelfer"
            DBPUO.pfcSqlCmd(Ret, False)


            ' ArbMed is read and Arbmed is dropped. Access treats column names case-insensitively,
            ' so both refer to the same column.
            Ret = "Alter Table PersUOrg Add   1 Integer"
            DBPUO.pfcSqlCmd(Ret, False)
            DBPUO.HoleDaten("Select * from PersUOrg", True, False)
            For Each drPu As DataRow In DBPUO.Tabelle.Rows
                drPu("1") = drPu("ArbMed")
            Next
            DBPUO.Speichern("", Nothing)
            Ret = "Alter Table PersUOrg Drop Column Arbmed"
            DBPUO.pfcSqlCmd(Ret, False)

            Ret = "Alter Table PersUOrg Add   2 Integer"
            DBPUO.pfcSqlCmd(Ret, False)
            DBPUO.HoleDaten("Select * from PersUOrg", True, False)
            For Each drPu As DataRow In DBPUO.Tabelle.Rows
                drPu("2") = drPu("SiFa")
            Next
            DBPUO.Speichern("", Nothing)
            Ret = "Alter Table PersUOrg Drop Column SiFa"
            DBPUO.pfcSqlCmd(Ret, False)

            Ret = "Alter Table PersUOrg Add   5 Integer"
            DBPUO.pfcSqlCmd(Ret, False)
            DBPUO.HoleDaten("Select * from PersUOrg", True, False)
            For Each drPu As DataRow In DBPUO.Tabelle.Rows
                drPu("5") = drPu("Betriebsrat")
            Next
            DBPUO.Speichern("", Nothing)
            Ret = "Alter Table PersUOrg Drop Column Betriebsrat"
            DBPUO.pfcSqlCmd(Ret, False)

            Ret = "Alter Table PersUOrg Add   6 Integer"
            DBPUO.pfcSqlCmd(Ret, False)
            DBPUO.HoleDaten("Select * from PersUOrg", True, False)
            For Each drPu As DataRow In DBPUO.Tabelle.Rows
                drPu("6") = drPu("Bauleiter")
            Next
            DBPUO.Speichern("", Nothing)
            Ret = "Alter Table PersUOrg Drop Column Bauleiter"
            DBPUO.pfcSqlCmd(Ret, False)

            Ret = "Alter Table PersUOrg Add   7 Integer"
            DBPUO.pfcSqlCmd(Ret, False)
            DBPUO.HoleDaten("Select * from PersUOrg", True, False)
            For Each drPu As DataRow In DBPUO.Tabelle.Rows
                drPu("7") = drPu("Vorarbeiter")
            Next
            DBPUO.Speichern("", Nothing)
            Ret = "Alter Table PersUOrg Drop Column Vorarbeiter"
            DBPUO.pfcSqlCmd(Ret, False)

            ' After this block the fixed roles occupy the numbered columns 1 to 8, and none of
            ' their named columns remain.
            Ret = "Alter Table PersUOrg Add   8 Integer"
            DBPUO.pfcSqlCmd(Ret, False)
            DBPUO.HoleDaten("Select * from PersUOrg", True, False)
            For Each drPu As DataRow In DBPUO.Tabelle.Rows
                drPu("8") = drPu("MaschFuehrer")
            Next
            DBPUO.Speichern("", Nothing)
            Ret = "Alter Table PersUOrg Drop Column MaschFuehrer"
            DBPUO.pfcSqlCmd(Ret, False)

            Dim FordFuehrer As Boolean = False
            ' More roles are defined as rows in Personaleinsatz. For each row whose PersUOrgspalte
            ' starts with F, a PersUOrg column named after the row's ID is added and filled from
            ' the column named in PersUOrgspalte. For example, ID 12 with PersUOrgspalte Funk1
            ' adds column "12" and copies Funk1 into it. The source columns are not dropped inside
            ' this loop.
            DBA.HoleDaten("Select * from Personaleinsatz where PersUOrgspalte like 'F%'", True, False)
            For Each drA As DataRow In DBA.Tabelle.Rows
                Dim Funk As String = drA("PersUOrgspalte").ToString
                Dim FunkID As String = drA("ID").ToString
                Ret = "Alter Table PersUOrg Add   " & FunkID & " Integer"
                DBPUO.pfcSqlCmd(Ret, False)
                ' PersUOrg is loaded again on every pass so that Tabelle includes the column just
                ' added for this ID.
                DBPUO.HoleDaten("Select * from PersUOrg", True, False)
                For Each drPu As DataRow In DBPUO.Tabelle.Rows
                    drPu(FunkID) = drPu(Funk)
                Next
                DBPUO.Speichern("", Nothing)

            Next

            ' Column names are gathered from one loaded snapshot first and dropped afterwards.
            ' StartsWith is case-sensitive here, so only columns beginning exactly with "Funk" are
            ' removed. This runs after the loop above has finished reading those columns.
            Dim spFunk As New List(Of String)
            DBPUO.HoleDaten("Select * from PersUOrg", True, False)
            For Each drC As DataColumn In DBPUO.Tabelle.Columns
                If drC.ColumnName.StartsWith("Funk") Then spFunk.Add(drC.ColumnName)
            Next

            For Each s As String In spFunk
                Ret = "Alter table PersUOrg Drop Column " & s
                DBPUO.pfcSqlCmd(Ret, False)
            Next

            'Spalten  Vorgegeben löschen und eine neue Spalte anlegen         
            'löschen Personaleisatz Spalte PersUOrg....,Vorgegeben
            Ret = "Alter Table Personaleinsatz drop Column Vorgegeben"
            ' Personaleinsatz loses Vorgegeben and gains the Bit column Anzeigen. The UPDATE below
            ' then sets Anzeigen to true on every row.
            DBPUO.pfcSqlCmd(Ret, False)

            Ret = "Alter Table Personaleinsatz Add Anzeigen Bit"
            DBPUO.pfcSqlCmd(Ret, False)

            'Personaleinsatzeinträge umkippen die Freiaqeben sind    

            Ret = "Update Personaleinsatz Set Anzeigen = true"
            DBPUO.pfcSqlCmd(Ret, False)


            ' PersUOrgSpalte can be dropped only now, after the loop above used it to find each
            ' ID's source column.
            Ret = "Alter Table Personaleinsatz drop Column PersUOrgSpalte"
            DBPUO.pfcSqlCmd(Ret, False)

            ' loeschen Personaleinsatz die Spalte Freigegeben
            Dim Spfreigegeben As Boolean = False
            ' Freigegeben may be absent. So the loaded column list is checked with an upper-case
            ' comparison, which matches any casing, and the column is dropped only when found.
            DBPUO.HoleDaten("Select * from Personaleinsatz", True, False)
            For a As Integer = 0 To DBPUO.Tabelle.Columns.Count - 1
                If DBPUO.Tabelle.Columns(a).ColumnName.ToUpper = "FREIGEGEBEN" Then
                    Spfreigegeben = True
                    Exit For
                End If
            Next
            If Spfreigegeben Then
                Ret = "Alter Table Personaleinsatz drop Column Freigegeben"
                DBPUO.pfcSqlCmd(Ret, False)
            End If

            Dim spMit As Boolean = False
            ' Same existence check for Dok.Mitnahme, using a lower-case comparison.
            DBPUO.HoleDaten("Select * from Dok", True, False)
            For a As Integer = 0 To DBPUO.Tabelle.Columns.Count - 1
                If DBPUO.Tabelle.Columns(a).ColumnName.ToLower = "mitnahme" Then
                    spMit = True
                    Exit For
                End If
            Next
            If spMit Then
                DBPUO.pfcSqlCmd("Alter Table Dok drop Column Mitnahme", False)
            End If


            ' The four old tables are dropped last, after all data has been moved. Unlike the
            ' schema statements above, these calls pass True as the second argument.
            DBPUO.pfcSqlCmd("Drop Table GefBuZeile", True)
            DBPUO.pfcSqlCmd("Drop Table JuncArbMod", True)
            DBPUO.pfcSqlCmd("Drop Table PersUntGr", True)
            DBPUO.pfcSqlCmd("Drop Table Referent", True)

            ' Compaction through KomprimiereDBneu runs only when gSQL is False. Otherwise the
            ' function goes straight to the final DoEvents.
            If gSQL = False Then

                KomprimiereDBneu(NeuDatenBank, False)
            End If

            System.Windows.Forms.Application.DoEvents()
            ' Reached only when no step threw, so True means the whole sequence completed.
            Datentransfer_14_15_Access = True

        Catch ex As Exception
            ' An exception from any step lands here. It is passed to jvErr and the result is set
            ' to False. This block does not undo statements that already ran.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "0")
            Datentransfer_14_15_Access = False
        Finally
            ' Runs after success, after an exception and after the early exit following
            ' MassnahmenVerbessern. It closes the progress form held in fPb when one is set.
            If fPb IsNot Nothing Then fPb.Close()
        End Try

    End Function


End Module
