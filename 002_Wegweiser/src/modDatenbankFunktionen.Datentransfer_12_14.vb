' Converts an open database to a newer schema in one long routine. It adds status texts and new
' per-module tables, and it rebuilds hazard and measure rows from the old hierarchical line table.
' It then drops the old tables, extends many other tables with new columns and tables, and remaps
' regulation link numbers. Last, it stamps the assembly version into SysInfo and compacts the
' database. Rows are read into in-memory DataTables through the DBDaten wrapper or
' OleDbDataAdapters and written back in bulk before the old tables are removed. The progress form
' fPb doubles as the cancel signal, and every exit leaves through the Ausgang label, with Finally
' closing the form.
Imports System.Data.SqlClient
Imports lorreVel.clsJvErr
Imports System.Data.OleDb
Imports Wegweiser.ModGlobal
Imports System.Reflection
Imports System.Threading
Imports lorreVel
Imports C1.Win.C1FlexGrid

Partial Module modDatenbankFunktionen

    ''' <summary>
    ''' Returns True only when every checked step succeeded and the user did not cancel. Any False
    ''' result or caught exception stops the conversion at the step where it happened. Steps already
    ''' applied to the database before that point stay applied.
    ''' </summary>
    Private Function Datentransfer_12_14() As Boolean
        ' Four-by-six table of settings for the link-number conversion further down. Each row
        ' names a table, its old text column, a lookup table and column, a prefix that marks old
        ' entries, and a fallback link number.
        Dim neReferenzen As String(,)
        Dim nei As Integer
        Dim strSql As String
        Dim BefehlsString As String
        Try
            Dim DatPfad As String
            Dim deTime As DateTime
            Dim deTimeJetzt As DateTime
            Dim DaAssm As Assembly
            Dim dName As AssemblyName
            Dim DaVers As Version

            ' The executing assembly's version is read here and written into SysInfo at the very
            ' end as the new database version.
            DaAssm = System.Reflection.Assembly.GetExecutingAssembly()
            dName = DaAssm.GetName()
            DaVers = dName.Version
            DatPfad = NeuDatenBank.Verbindung.DataSource
            Dim Sixdbdat As Boolean = False
            Dim neError As Boolean
            ' The whole routine treats fPb.Visible turning False as a user abort. That is why
            ' Application.DoEvents is called before each visibility check: it lets the cancel
            ' click be processed.
            fPb = New frmProgBar("Konvertiere " & vbNewLine & NeuDatenBank.Verbindung.DataSource, "1", "6")
            fPb.Show()
            deTime = Date.Now
            ' Runs the preceding set of version changes first. If it reports failure, nothing
            ' below has touched the database yet.
            If Not Versionsaenderungen24machen() Then
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If

            ' The result of creating Statustexte is not checked, so the three status rows are
            ' added whether or not the table already existed.
            Dim NeuStatusausw As New DBDaten(modMain.NeuDatenBank)
            NeuStatusausw.pfcSqlCmd("CREATE TABLE Statustexte ( ID Autoincrement, Inhalt Text(255), Inhalt2 Text(255), Primary Key(ID))", False)
            ' The filter on ID -1 is used to get an empty table that carries the column layout, so
            ' NewRow has the right columns. The same query is reloaded before each of the three
            ' inserts.
            NeuStatusausw.HoleDaten("Select * from Statustexte where ID = -1", True)
            Dim Statusnerow As DataRow
            Statusnerow = NeuStatusausw.Tabelle.NewRow
            Statusnerow("Inhalt") = "Aktiv"
            Statusnerow("Inhalt2") = "Vorhanden"
            NeuStatusausw.Tabelle.Rows.Add(Statusnerow)
            NeuStatusausw.Speichern()
            NeuStatusausw.HoleDaten("Select * from Statustexte where ID = -1", True)
            Statusnerow = NeuStatusausw.Tabelle.NewRow
            Statusnerow("Inhalt") = "Passiv"
            Statusnerow("Inhalt2") = "Gelöscht"
            NeuStatusausw.Tabelle.Rows.Add(Statusnerow)
            NeuStatusausw.Speichern()
            NeuStatusausw.HoleDaten("Select * from Statustexte where ID = -1", True)
            Statusnerow = NeuStatusausw.Tabelle.NewRow
            Statusnerow("Inhalt") = "Ausges."
            Statusnerow("Inhalt2") = "Gelöscht"
            NeuStatusausw.Tabelle.Rows.Add(Statusnerow)
            NeuStatusausw.Speichern()
            ' neError holds pfcSqlCmd's success flag. True means the statement ran, so a False
            ' value aborts. Deleting a Gefährdungsbeurteilung row cascades to its module rows.
            neError = NeuStatusausw.pfcSqlCmd("CREATE TABLE GefBuModule( ID AUTOINCREMENT, fkGefBUNr Integer, SoderA Byte ,ModNr Integer, ZeileNr Integer, Primary Key(ID), Foreign Key (fkGefBUNr)References Gefährdungsbeurteilung(GefBUNr) On Delete Cascade) ", False)
            If Not neError Then
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If

            ' Gefährdungneu is keyed by line number plus module ID. It cascades from GefBUModule,
            ' so the module rows it refers to must exist before these rows are written.
            neError = NeuStatusausw.pfcSqlCmd("CREATE TABLE Gefährdungneu( fkZeileNr Integer, fkModID Integer, SoderA Byte,Risiko Integer, MitMassnahme Integer, Primary Key(fkZeileNr,fkModID), Foreign Key(fkModID) references GefBUModule(ID) On Delete Cascade)", False)
            If Not neError Then
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If


            ' Massnahmeneu uses the same composite key and cascade as Gefährdungneu. It also
            ' carries the parent line (VaterZeileNr) and section (AbschnittsID) taken from the old
            ' line hierarchy.
            strSql = "CREATE TABLE Massnahmeneu( fkZeileNr Integer,"
            strSql &= "fkModID Integer,"
            strSql &= "VaterZeileNr Integer,"
            strSql &= "SoderA Byte,"
            strSql &= "Regelmäßigkeit VARCHAR(255),"
            strSql &= "Kommentar MEMO,"
            strSql &= "VerantwortlichSubUnternehmerNr Integer,"
            strSql &= "VerantwortlichSubUnternehmer VARCHAR(255),"
            strSql &= "VerantwortlichNr Integer,"
            strSql &= "Verantwortlich VARCHAR(255),"
            strSql &= "RealisierungSoll VARCHAR(255),"
            strSql &= "AbschnittsID Integer,"
            strSql &= "Primary Key(fkZeileNr,fkModID),"
            strSql &= "Foreign Key(fkModID) References GefBUModule(ID) On Delete Cascade)"
            neError = NeuStatusausw.pfcSqlCmd(strSql, False)
            If Not neError Then
                Datentransfer_12_14 = False

                GoTo Ausgang
            End If

            Application.DoEvents()
            If Not fPb.Visible Then ' Check for click on cancel
                MsgBox("Konvertierung abgebrochen")
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If
            Application.DoEvents()
            If gJvDebug = True Then
                deTimeJetzt = DateTime.Now
                ' Only the minutes and seconds components of the elapsed TimeSpan are printed. For
                ' example, 125 seconds prints "2 Minuten5 Sekunden", and any hours are not shown.
                Debug.Print(("Erstellen der neuen DBen dauerte " & deTimeJetzt.Subtract(deTime).Minutes & " Minuten" & deTimeJetzt.Subtract(deTime).Seconds & " Sekunden"))
                deTime = DateTime.Now
            End If

            '''''Neue Anforderungskennzeichnung

            If NeuDatenBank.IstVerbunden = False Then
                ' Without an open connection, none of the data steps below can run, so the
                ' conversion stops here.
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If


            Dim DbLesen As New DBDaten(modMain.NeuDatenBank)
            Dim jvSQL As String
            ' Selects the old lines of type 2 or 3. Each of these becomes one row in GefBUModule.
            jvSQL = "Select * from GefBUZeile where TypNr =2 or Typnr = 3"
            DbLesen.HoleDaten(jvSQL)
            Dim modLesen As New DBDaten(modMain.NeuDatenBank)
            Dim gZeilrow As DataRow
            Dim GefModule As DataRow
            Dim gefrow As DataRow
            Dim nerow As DataRow
            ' Loads the still-empty GefBUModule table only so that new rows can be appended with
            ' NewRow and saved in one batch.
            modLesen.HoleDaten("Select * from GefBUModule")
            Application.DoEvents()
            If Not fPb.Visible Then ' Check for click on cancel
                MsgBox("Konvertierung abgebrochen")
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If
            ' The progress bar range is set to the number of old module lines, and it advances by
            ' one per line.
            fPb.reset("1", DbLesen.Tabelle.Rows.Count)
            fPb.Refresh()
            Application.DoEvents()
            fPb.BringToFront()
            For Each gZeilrow In DbLesen.Tabelle.Rows
                fPb.jvProgBar.Value = (fPb.jvProgBar.Value + 1)
                fPb.Update()
                ' The type test matches the query filter, so every row loaded above gets a module
                ' entry.
                If Integer.Parse(gZeilrow.Item("TypNr").ToString) = 2 Or integer.Parse(gZeilrow.Item("TypNr").ToString) = 3 then
                    GefModule = modLesen.Tabelle.NewRow
                    GefModule.Item("fkGefBUNr") = gZeilrow.Item("GefBUNr")
                    ' A line that refers to the general master set (StammzeileNr present) is
                    ' stored with SoderA 0. Otherwise the user's own master number is used and
                    ' SoderA is 1. The later hazard and measure lookups rely on this flag.
                    if not gZeilrow.Item("StammzeileNr") is DBNull.Value then
                        GefModule.Item("ModNr") = gZeilrow.Item("StammzeileNr")
                        GefModule.Item("SoderA") = 0
                    else
                        GefModule.Item("ModNr") = gZeilrow.Item("AnwenderStammzeileNr")
                        GefModule.Item("SoderA") = 1
                    End if
                    ' The old position is one-based and is stored zero-based. A line at
                    ' PositioninEbene 3 gets ZeileNr 2.
                    GefModule.Item("ZeileNr") = Integer.Parse(gZeilrow.Item("PositioninEbene").ToString) - 1
                    modLesen.Tabelle.Rows.Add(GefModule)
                End if
                Application.DoEvents()
                If Not fPb.Visible Then ' Check for click on cancel
                    MsgBox("Konvertierung abgebrochen")
                    Datentransfer_12_14 = False
                    GoTo Ausgang
                End If
            Next

            ' All module rows are saved here, before the hazard and measure loops. Those loops
            ' look up GefBUModule IDs, which exist only once these rows are in the database.
            modLesen.Speichern()
            If gJvDebug = True Then
                deTimeJetzt = DateTime.Now
                Debug.Print("GefModule kopieren dauerte " & deTimeJetzt.Subtract(deTime).Minutes & " Minuten" & deTimeJetzt.Subtract(deTime).Seconds & " Sekunden")
                deTime = DateTime.Now
            End If
            Application.DoEvents()
            If Not fPb.Visible Then ' Check for click on cancel
                MsgBox("Konvertierung abgebrochen")
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If
            Dim GefDs As New DataSet
            ' An adapter with a command builder is used for Gefährdungneu. Rows collect in
            ' gefTable during the loop, and a single Update call inserts them afterwards.
            Dim NeuGefDA As New OleDbDataAdapter("Select * from Gefährdungneu", NeuDatenBank.Verbindung)
            Dim GefDaBuilder As New OleDbCommandBuilder(NeuGefDA)
            Dim GefDat As New DBDaten(modMain.NeuDatenBank)
            Dim gefTable As DataTable = GefDs.Tables.Add("GefährdungNeu")
            NeuGefDA.Fill(gefTable)
            GefDat.HoleDaten("Select * from Gefährdung")
            ' The progress bar is reset for step 2, with one tick per old Gefährdung row.
            fPb.reset("2", GefDat.Tabelle.Rows.Count)
            Application.DoEvents()
            If Not fPb.Visible Then ' Check for click on cancel
                MsgBox("Konvertierung abgebrochen")
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If
            For Each gefrow In GefDat.Tabelle.Rows
                Application.DoEvents()
                If Not fPb.Visible Then ' Check for click on cancel
                    MsgBox("Konvertierung abgebrochen")
                    Datentransfer_12_14 = False
                    GoTo Ausgang
                End If
                fPb.jvProgBar.Value = (fPb.jvProgBar.Value + 1)
                fPb.Update()
                ' Fetches the old line that belongs to this hazard. If no line matches, Rows(0)
                ' throws, and the outer Catch reports the error and returns False.
                DbLesen.HoleDaten("Select * from GefBUZeile where Zeilenr = " & gefrow.Item("ZeileNr").ToString)
                Dim gefZeile As DataRow = DbLesen.Tabelle.Rows(0)
                nerow = gefTable.NewRow
                ' Here the user master number takes precedence when present. If it is DBNull, the
                ' general master number is stored as fkZeileNr.
                If gefZeile.Item("AnwenderStammzeileNr") Is DBNull.Value Then
                    nerow.Item("fkZeileNr") = gefZeile.Item("StammzeileNr")
                Else
                    nerow.Item("fkzeileNr") = gefZeile.Item("AnwenderStammzeileNr")
                End If
                nerow.Item("Risiko") = gefrow.Item("Risiko")
                ' The hazard's parent line number is handed to HoleModIdfuerGef, and its result
                ' becomes the foreign key into GefBUModule.
                nerow.Item("fkModID") = HoleModIdfuerGef(Integer.Parse(gefZeile.Item("ÜbergeordneteZeileNr").ToString))
                ' Line types 7 and 12 or higher count as hazards that carry a measure. For
                ' example, TypNr 13 gives Mitmassnahme 1, and TypNr 8 gives 0.
                If Integer.Parse(gefZeile.Item("TypNR").ToString) = 7 Or integer.Parse(gefZeile.Item("TypNr").ToString)>= 12 then
                    nerow.Item("Mitmassnahme") = 1
                else
                    nerow.Item("Mitmassnahme") = 0
                End if

                gefTable.Rows.Add(nerow)
            Next
            If gJvDebug = True Then
                deTimeJetzt = DateTime.Now
                Debug.Print("Gefährdeungen konvertieren dauerte " & deTimeJetzt.Subtract(deTime).Minutes & " Minuten" & deTimeJetzt.Subtract(deTime).Seconds & " Sekunden")
                deTime = DateTime.Now
            End If
            Application.DoEvents()
            If Not fPb.Visible Then ' Check for click on cancel
                MsgBox("Konvertierung abgebrochen")
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If
            ' Writes all collected hazard rows to Gefährdungneu in one Update, using the insert
            ' command generated by the command builder.
            NeuGefDA.Update(gefTable)
            Application.DoEvents()
            If Not fPb.Visible Then ' Check for click on cancel
                MsgBox("Konvertierung abgebrochen")
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If
            If gJvDebug = True Then
                deTimeJetzt = DateTime.Now
                Debug.Print("Gefährdeungen übertragen dauerte " & deTimeJetzt.Subtract(deTime).Minutes & " Minuten" & deTimeJetzt.Subtract(deTime).Seconds & " Sekunden")
                deTime = DateTime.Now
            End If
            Application.DoEvents()
            If Not fPb.Visible Then ' Check for click on cancel
                MsgBox("Konvertierung abgebrochen")
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If
            Dim MassNr As Integer
            Dim modnr As Integer
            Dim MassDaAlt As New DBDaten(NeuDatenBank)
            Dim MAssDaNeu As New DBDaten(NeuDatenBank)
            Dim MassDsNeu As New DataSet
            ' As with hazards, the new measure rows are built in TableNeuMass and inserted later
            ' through NeuMassDA and its command builder.
            Dim NeuMassDA As New OleDbDataAdapter("Select * from Massnahmeneu", NeuDatenBank.Verbindung)
            Dim NeuMKBuilder As New OleDbCommandBuilder(NeuMassDA)
            MAssDaNeu.HoleDaten("Select * from Massnahmeneu", True)
            MassDaAlt.HoleDaten("Select * from Maßnahme")
            Dim TableNeuMass As DataTable = MassDsNeu.Tables.Add("MassNahmeNeu")
            NeuMassDA.Fill(TableNeuMass)
            ' MCh counts the measures actually added to TableNeuMass. Skipped measures are not
            ' counted.
            Dim MCh As Integer = 0
            fPb.reset("3", MassDaAlt.Tabelle.Rows.Count)
            fPb.jvProgBar.Value = 0
            fPb.Update()

            Dim jvsql1 As String
            ' The self-joins climb four levels from a measure line through Frage, Gefahr and
            ' Abschnitt up to Modul via ÜbergeordneteZeileNr. Columns that occur in several
            ' aliases are then read with alias-qualified names such as Modul.StammzeileNr.
            jvsql1 = "SELECT GefBUZeile.ZeileNr,GefBUZeile.GefBUNr ,Frage.ZeileNr, Gefahr.ZeileNr, Abschnitt.ZeileNr, Modul.ZeileNr, GefBUZeile.StammzeileNr, GefBUZeile.AnwenderStammzeileNr, Frage.StammzeileNr, Frage.AnwenderStammzeileNr, Modul.StammzeileNr, Modul.AnwenderStammzeileNr, Abschnitt.StammzeileNr, Abschnitt.AnwenderStammzeileNr"
            jvsql1 &= " FROM (((GefBUZeile INNER JOIN GefBUZeile AS Frage ON GefBUZeile.ÜbergeordneteZeileNr = Frage.ZeileNr) INNER JOIN GefBUZeile AS Gefahr ON Frage.ÜbergeordneteZeileNr = Gefahr.ZeileNr) INNER JOIN GefBUZeile AS Abschnitt ON Gefahr.ÜbergeordneteZeileNr = Abschnitt.ZeileNr) INNER JOIN GefBUZeile AS Modul ON Abschnitt.ÜbergeordneteZeileNr = Modul.ZeileNr"
            ' The WHERE clause is left open and completed per measure. ZeileNr 57 yields "WHERE
            ' (((GefBUZeile.ZeileNr)=57)) and GefBUZeile.TypNr = 19".
            jvsql1 &= " WHERE (((GefBUZeile.ZeileNr)="
            Dim ModDbLook As DataRow
            Dim DbloN As New DBDaten(modMain.NeuDatenBank)
            Dim DblN As New DBDaten(modMain.NeuDatenBank)
            Application.DoEvents()
            If Not fPb.Visible Then ' Check for click on cancel
                MsgBox("Konvertierung abgebrochen")
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If
            Dim modtype As Integer

            For Each MassZeile As DataRow In MassDaAlt.Tabelle.Rows
                Application.DoEvents()
                If Not fPb.Visible Then ' Check for click on cancel
                    MsgBox("Konvertierung abgebrochen")
                    Datentransfer_12_14 = False
                    GoTo Ausgang
                End If
                fPb.jvProgBar.Value = (fPb.jvProgBar.Value + 1)
                fPb.Update()
                nerow = TableNeuMass.NewRow
                Dim jvkrit As String = jvsql1 & MassZeile.Item("ZeileNr").ToString & "))"
                ' Only lines of type 19 are matched. A measure whose line has another type, or
                ' whose chain does not reach four levels, returns no row.
                jvkrit &= " and GefBUZeile.TypNr = " & CStr(19)
                DbloN.HoleDaten(jvkrit, True)
                ' With no matching row, the measure is skipped and nothing is added for it.
                If DbloN.AnzahlZeilen = 0 Then

                Else
                    ModDbLook = DbloN.Tabelle.Rows(0)
                    ' Same master rule as for modules: if there is no user master number, the
                    ' general one is taken and SoderA is 0. Otherwise the user master number is
                    ' taken and SoderA is 1. modtype keeps the flag for the module lookup below.
                    If ModDbLook.Item("GefbuZeile.AnwenderStammzeileNr") Is DBNull.Value Then
                        nerow.Item("fkZeileNr") = ModDbLook.Item("GefBUZeile.StammZeileNr")
                        nerow.Item("SoderA") = 0
                        modtype = 0
                    Else
                        nerow.Item("fkZeileNr") = ModDbLook.Item("GefBUZeile.AnwenderStammzeileNr")
                        nerow.Item("SoderA") = 1
                        modtype = 1
                    End If
                    nerow.Item("RealisierungSoll") = MassZeile.Item("RealisierungSoll")
                    nerow.Item("Kommentar") = MassZeile.Item("Kommentar")
                    nerow.Item("Verantwortlich") = MassZeile.Item("Verantwortlich")
                    nerow.Item("VerantwortlichNr") = MassZeile.Item("VerantwortlichNr")
                    nerow.Item("VerantwortlichSubUnternehmer") = MassZeile.Item("VerantwortlichSubUnternehmer")
                    nerow.Item("VerantwortlichSubUnternehmerNr") = MassZeile.Item("VerantwortlichSubUnternehmerNr")
                    nerow.Item("Regelmäßigkeit") = MassZeile.Item("Regelmäßigkeit")
                    Try
                        ' The module number comes from the top level of the chain. A parse failure
                        ' aborts the whole conversion through jvErr.
                        If ModDbLook.Item("Modul.AnwenderStammzeileNr") Is DBNull.Value Then
                            modnr = Integer.Parse(ModDbLook.Item("Modul.StammzeileNr").ToString)
                        Else
                            modnr = Integer.Parse(ModDbLook.Item("Modul.AnwenderStammzeileNr").ToString)
                        End If

                        ' Finds the module row that the first loop created, matched by module
                        ' number, assessment and master kind. Exactly one match supplies its ID.
                        ' With zero or several matches, the module number itself is stored as
                        ' fkModID.
                        DblN.HoleDaten("Select * from GefBUModule where ModNr = " & modnr & " and fkGefBUNr =" & ModDbLook.Item("GefBUNr").ToString & " and SoderA = " & modtype, True)
                        If DblN.AnzahlZeilen = 1 Then
                            nerow.Item("fkModID") = DblN.Tabelle.Rows(0).Item("ID")
                        Else
                            nerow.Item("fkModID") = modnr
                        End If

                    Catch ex As Exception
                        jvErr(ex, True)
                        Datentransfer_12_14 = False
                        GoTo Ausgang
                    End Try
                    Try
                        ' The section level of the chain gives AbschnittsId, read from either the
                        ' user or the general master number.
                        If ModDbLook.Item("Abschnitt.AnwenderStammzeileNr") Is DBNull.Value Then
                            MassNr = Integer.Parse(ModDbLook.Item("Abschnitt.StammzeileNr").ToString)
                        Else
                            MassNr = Integer.Parse(ModDbLook.Item("Abschnitt.AnwenderStammzeileNr").ToString)
                        End If
                        nerow.Item("AbschnittsId") = MassNr
                    Catch ex As Exception
                        jvErr(ex, True)
                        Datentransfer_12_14 = False
                        GoTo Ausgang
                    End Try

                    ' The question level above the measure is recorded as its parent line, by
                    ' master number.
                    If ModDbLook.Item("Frage.AnwenderStammzeileNr") Is DBNull.Value Then
                        nerow.Item("VaterZeileNr") = ModDbLook.Item("Frage.StammzeileNr")
                    Else
                        nerow.Item("VaterZeileNr") = ModDbLook.Item("Frage.AnwenderStammzeileNr")
                    End If
                    Try
                        ' Any exception while adding the row is reported and ends the conversion
                        ' with False.
                        TableNeuMass.Rows.Add(nerow)
                    Catch ex As Exception
                        jvErr(ex, True)
                        Datentransfer_12_14 = False
                        GoTo Ausgang
                    End Try

                    MCh += 1
                End If

            Next
            If gJvDebug = True Then
                deTimeJetzt = DateTime.Now
                Debug.Print("Massnahmen umsetzen dauerte " & deTimeJetzt.Subtract(deTime).Minutes & " Minuten" & deTimeJetzt.Subtract(deTime).Seconds & " Sekunden")
                deTime = DateTime.Now
            End If
            Application.DoEvents()
            If Not fPb.Visible Then ' Check for click on cancel
                MsgBox("Konvertierung abgebrochen")
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If
            ' Inserts all measure rows into Massnahmeneu in one Update call.
            NeuMassDA.Update(TableNeuMass)
            If gJvDebug = True Then
                deTimeJetzt = DateTime.Now
                Debug.Print(("Massnahmen übertragen dauerte " & deTimeJetzt.Subtract(deTime).Minutes & " Minuten" & deTimeJetzt.Subtract(deTime).Seconds & " Sekunden"))
                deTime = DateTime.Now
            End If
            Application.DoEvents()
            If Not fPb.Visible Then ' Check for click on cancel
                MsgBox("Konvertierung abgebrochen")
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If
            Dim nModDB As New DBDaten(modMain.NeuDatenBank)
            ' The old tables are emptied and dropped only after both new tables have been written.
            ' Each statement's failure ends the conversion, but the steps already done stay done.
            If Not nModDB.pfcSqlCmd("Delete from GefBuZeile", False) Then
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If

            If Not nModDB.pfcSqlCmd("Delete from Gefährdung", False) Then
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If
            If Not nModDB.pfcSqlCmd("Delete from Maßnahme", False) Then
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If
            If Not nModDB.pfcSqlCmd("Drop Table Gefährdung", False) Then
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If
            If Not nModDB.pfcSqlCmd("Drop Table Maßnahme", False) Then
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If
            If Not nModDB.pfcSqlCmd("Drop Table GefBUZeile", False) Then
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If

            ' SELECT INTO copies columns and data but not keys or constraints. That is why the
            ' primary and foreign keys are added to the renamed tables in the following
            ' statements.
            If Not nModDB.pfcSqlCmd("Select * into Gefährdung from Gefährdungneu", False) Then
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If

            If Not nModDB.pfcSqlCmd("Alter Table Gefährdung Add Primary Key(fkZeileNr,fkModID)", False) Then
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If

            If Not nModDB.pfcSqlCmd("Alter Table Gefährdung Add Foreign Key(fkModID) references GefBUModule(ID) On Delete Cascade)", False) Then
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If
            Application.DoEvents()
            Thread.Sleep(500)
            ' Massnahme is rebuilt the same way as Gefährdung: copy the data, then add the
            ' composite key and the cascading foreign key to GefBUModule.
            If Not nModDB.pfcSqlCmd("Select * into Massnahme from Massnahmeneu", False) Then
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If
            Application.DoEvents()
            If Not nModDB.pfcSqlCmd("Alter Table Massnahme Add Primary Key(fkZeileNr,fkModID)", False) Then
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If
            If Not nModDB.pfcSqlCmd("Alter Table Massnahme Add Foreign Key(fkModID) References GefBUModule(ID) On Delete Cascade)", False) Then
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If
            Application.DoEvents()
            ' The staging tables are dropped only after their contents have been copied into the
            ' final tables.
            If Not nModDB.pfcSqlCmd("Drop Table Gefährdungneu", False) Then
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If

            If Not nModDB.pfcSqlCmd("Drop Table Massnahmeneu", False) Then
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If
            Application.DoEvents()
            ' RefsinPersonal is another conversion step. If it reports failure, the conversion
            ' stops.
            If Not RefsinPersonal() Then
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If

            Application.DoEvents()
            If Not fPb.Visible Then ' Check for click on cancel
                MsgBox("Konvertierung abgebrochen")
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If

            ' From here on, the results of the schema and update statements are not checked. The
            ' conversion continues whether or not each one succeeds.
            nModDB.pfcSqlCmd("ALTER TABLE Personal ADD MAAustritt TEXT(10),SVNummer Text(255),StatusID Integer;", False)
            ' Every existing Personal row gets the Aktiv status value, and its MAAustritt starts
            ' out empty.
            nModDB.pfcSqlCmd("update Personal set Statusid =" & CInt(Status.Aktiv), False)
            nModDB.pfcSqlCmd("update Personal set MAAustritt = Null", False)
            nModDB.pfcSqlCmd("ALTER TABLE Personaleinsatz ADD Freigegeben Integer DEFAULT 1 ;", False)
            ' Freigegeben is set to the opposite of VORGEGEBEN: rows with VORGEGEBEN 1 get 0, and
            ' rows with 0 get 1.
            nModDB.pfcSqlCmd("Update Personaleinsatz set Freigegeben = 0 WHERE VORGEGEBEN = 1;", False)
            nModDB.pfcSqlCmd("Update Personaleinsatz set Freigegeben = 1 WHERE VORGEGEBEN = 0;", False)
            nModDB.pfcSqlCmd("ALTER TABLE Gefstoff ADD StatusID Integer", False)
            ' Each table that just received a StatusID column has all its rows set to Aktiv.
            nModDB.pfcSqlCmd("Update Gefstoff set Statusid = " & CInt(Status.Aktiv), False)
            nModDB.pfcSqlCmd("ALTER TABLE Schulungsort ADD StatusID Integer", False)
            nModDB.pfcSqlCmd("Update Schulungsort set Statusid = " & CInt(Status.Aktiv), False)
            nModDB.pfcSqlCmd("ALTER TABLE Schulung ADD StatusID Integer", False)
            nModDB.pfcSqlCmd("Update Schulung set Statusid = " & CInt(Status.Aktiv), False)
            nModDB.pfcSqlCmd("ALTER TABLE Unterweisung ADD StatusID Integer", False)
            nModDB.pfcSqlCmd("Update Unterweisung set Statusid = " & CInt(Status.Aktiv), False)
            nModDB.pfcSqlCmd("ALTER TABLE Subunternehmer ADD StatusID Integer", False)
            nModDB.pfcSqlCmd("Update Subunternehmer set Statusid = " & CInt(Status.Aktiv), False)
            nModDB.pfcSqlCmd("ALTER TABLE Qualifikation ADD Sonstiges Text(255)", False)
            nModDB.pfcSqlCmd("ALTER TABLE Qualifikation ADD StatusID Integer", False)
            nModDB.pfcSqlCmd("Update Qualifikation set Statusid = " & CInt(Status.Aktiv), False)
            nModDB.pfcSqlCmd("ALTER TABLE UORg ADD IconPfad text(255)", False)
            ' Creates the table for personal protective equipment. PSAPers and the PSANr columns
            ' added to the two AM tables below refer to it.
            nModDB.pfcSqlCmd("CREATE TABLE PersSicherArb( PSANr AUTOINCREMENT, PSABez TEXT(100), " &
            "PSAIdentNr Text(100) , PSAInventarNr Text(100), " &
            "PSAHersteller Text(100), " &
            "PSAKategorie Integer, " &
            "PSASonstiges Text(255)," &
             "PSAHerstellDatum DATETime, " &
             " Statusid Integer, Primary Key (PSANr))", False)
            nModDB.pfcSqlCmd("CREATE TABLE PSAPers( PPNr AUTOINCREMENT, PSANr Integer, PersNr Integer, Primary Key(PPNr))", False)

            ' Deleting a PersSicherArb row cascades to the AM rows that reference it.
            nModDB.pfcSqlCmd("ALTER TABLE AMEinzelPruef  ADD PSANr Integer, Foreign Key (PSANr) References PersSicherArb(PSANr) On Delete Cascade", False)
            nModDB.pfcSqlCmd("ALTER TABLE AMIntervall  ADD PSANr Integer, Foreign Key (PSANr) References PersSicherArb(PSANr) On Delete Cascade", False)
            strSql = "CREATE TABLE UnterwNachweis( UnterwNachwNr AUTOINCREMENT,"
            strSql &= " UnternachwBez Text(255),"
            strSql &= " VorgabeKZ Text(10),"
            strSql &= " Erneuerung Integer,"
            strSql &= " IntervallJahre Integer,"
            strSql &= " IntervallMonate Integer,"
            strSql &= " Sonstiges Text(255),"
            strSql &= " Statusid Integer,"
            strSql &= " Primary Key(UnterwNachwNr))"
            nModDB.pfcSqlCmd(strSql, False)
            strSql = "CREATE TABLE PersUnterwNachweis( PersUnterwNachweisNr AUTOINCREMENT,"
            strSql &= " PersId Integer,"
            strSql &= " UnterwNachwNr Integer,"
            strSql &= " UnterwDat DateTime ,"
            strSql &= " GiltBis DateTime ,"
            strSql &= " Wiedervorlagedatum DateTime ,"
            strSql &= " Primary Key(PersUnterwNachweisNr), "
            ' Each employee's proof record is deleted together with either its proof type or the
            ' employee.
            strSql &= "Foreign Key (UnterwnachwNr) References  UnterwNachweis( UnterwNachwNr) On Delete Cascade,"
            strSql &= "Foreign Key (PersId) References  Personal( PersId) On Delete Cascade)"
            nModDB.pfcSqlCmd(strSql, False)
            ' Unterweisung rows get an optional link to a proof type.
            nModDB.pfcSqlCmd("ALTER TABLE Unterweisung ADD UnterwNachwNr Integer, Foreign Key(UnterwNachwNr) References UnterwNachweis", False)
            strSql = "CREATE TABLE AMVUntersuchung( AMVId AUTOINCREMENT,"
            strSql &= " AMVBez Text(100),"
            strSql &= " Typ Text(10),"
            strSql &= " Erstuntersuchung Byte ,"
            strSql &= " Nachuntersuchung Byte ,"
            strSql &= " Nachabschluss  Byte,"
            strSql &= " Nachgehend  Byte,"
            strSql &= " Monate  Text(3),"
            strSql &= " Merkmale  Text(255),"
            strSql &= " Sonstiges  Text(255),"
            strSql &= " Statusid  Integer,"
            strSql &= " IstVorsorge  Bit,"
            strSql &= " Primary Key(AMVId)) "
            nModDB.pfcSqlCmd(strSql, False)
            strSql = "CREATE TABLE UntersuchGruppe( UGID AUTOINCREMENT,"
            strSql &= " UGBez Text(100),"
            strSql &= " UGBeschreibung Text(100),"
            strSql &= " UGSonstiges Text(255),"
            strSql &= " Statusid  Integer,"
            strSql &= " IstVorsorge  Bit,"
            strSql &= " Primary Key(UGId)) "
            nModDB.pfcSqlCmd(strSql, False)
            strSql = "CREATE TABLE AMVorgzuGruppe( AMVGID AUTOINCREMENT,"
            strSql &= " AMVID Integer,"
            strSql &= " UGID Integer,"
            strSql &= " Primary Key(AMVGID), "
            ' AMVorgzuGruppe maps examinations to examination groups. Rows are removed when either
            ' side is deleted.
            strSql &= "Foreign Key (AMVID) References  AMVUNtersuchung( AMVID) On Delete Cascade,"
            strSql &= "Foreign Key (UGID) References  Untersuchgruppe( UGID) On Delete Cascade)"
            nModDB.pfcSqlCmd(strSql, False)
            strSql = "CREATE TABLE MAzuUGGruppe( PersUGID AUTOINCREMENT,"
            strSql &= " PersID Integer,"
            strSql &= " UGID Integer,"
            strSql &= " Primary Key(PersUGID), "
            ' MAzuUGGruppe assigns employees to examination groups and cascades from both Personal
            ' and Untersuchgruppe.
            strSql &= "Foreign Key (PersID) References  Personal( PersID) On Delete Cascade,"
            strSql &= "Foreign Key (UGID) References  Untersuchgruppe( UGID) On Delete Cascade)"
            nModDB.pfcSqlCmd(strSql, False)
            strSql = "CREATE TABLE PersAMVUntersuchung( PersAMVID AUTOINCREMENT,"
            strSql &= " PersID Integer,"
            strSql &= " AMVID Integer,"
            strSql &= " Taetigkeit1 Text(100),"
            strSql &= " Arbeitsbereich1 Text(100),"
            strSql &= " Taetigvon1 DateTime,"
            strSql &= " Taetigbis1 DateTime,"
            strSql &= " Taetigkeit2 Text(100),"
            strSql &= " Arbeitsbereich2 Text(100),"
            strSql &= " Taetigvon2 DateTime,"
            strSql &= " Taetigbis2 DateTime,"
            strSql &= " Taetigkeit3 Text(100),"
            strSql &= " Arbeitsbereich3 Text(100),"
            strSql &= " Taetigvon3 DateTime,"
            strSql &= " Taetigbis3 DateTime,"
            strSql &= " Sonstiges Text(255),"
            strSql &= " Primary Key(PersAMVID), "
            strSql &= "Foreign Key (PersID) References  Personal( PersID) On Delete Cascade,"
            ' Each employee examination cascades from both the employee and the examination type.
            ' Its documentation rows in PersAMVUDoku cascade from it in turn.
            strSql &= "Foreign Key (AMVID) References  AMVUntersuchung( AMVID) On Delete Cascade)"
            nModDB.pfcSqlCmd(strSql, False)
            strSql = "CREATE TABLE PersAMVUDoku( PersAMVDokuID AUTOINCREMENT,"
            strSql &= " PersAMVID integer,"
            strSql &= " ZDatum DateTime,"
            strSql &= " Ergebnis Bit,"
            strSql &= " Bemerkung Text(255),"
            strSql &= " BefristetBis DateTime,"
            strSql &= " Arzt Text(100),"
            strSql &= " Eingetragenvon Text(255),"
            strSql &= " Primary Key(PersAMVDokuID), "
            strSql &= "Foreign Key (PersAMVID) References  PersAMVUntersuchung( PersAMVID) On Delete Cascade)"
            nModDB.pfcSqlCmd(strSql, False)
            strSql = "CREATE TABLE tblAppTracker ( ID Autoincrement, Label Text(255), Anzahl Integer, Primary Key(ID));"
            nModDB.pfcSqlCmd(strSql, False)
            ' Several columns are removed from Gefährdungsbeurteilung one at a time, so each drop
            ' succeeds or fails on its own.
            strSql = "Alter Table Gefährdungsbeurteilung Drop Column Bezug"
            nModDB.pfcSqlCmd(strSql, False)
            strSql = "Alter Table Gefährdungsbeurteilung Drop Column NameVorgesetzter"
            nModDB.pfcSqlCmd(strSql, False)
            strSql = "Alter Table Gefährdungsbeurteilung Drop Column Status"
            nModDB.pfcSqlCmd(strSql, False)
            strSql = "Alter Table Gefährdungsbeurteilung Drop Column NameMitarbeiter"
            nModDB.pfcSqlCmd(strSql, False)
            strSql = "Alter Table Gefährdungsbeurteilung Drop Column Erstellt"
            nModDB.pfcSqlCmd(strSql, False)
            strSql = "Alter Table Gefährdungsbeurteilung Drop Column Gruppe"
            nModDB.pfcSqlCmd(strSql, False)
            'Zu konvertieren 

            Dim linkNrDatBank As DBDaten
            Dim neDatBank As DBDaten
            ' Link numbers are looked up in the DATBAUNEU database, while the tables being changed
            ' are in NeuDatenBank.
            linkNrDatBank = New DBDaten(modMain.DATBAUNEU)
            neDatBank = New DBDaten(modMain.NeuDatenBank)
            ' New String(3, 5) gives upper bounds 3 and 5, so there are four table entries with
            ' six settings each.
            neReferenzen = New String(3, 5) {}
            neReferenzen(0, 0) = "ASMassGM"
            neReferenzen(0, 1) = "ASGMBezNr"
            neReferenzen(0, 2) = "GMKonvert2012"
            neReferenzen(0, 3) = "Namealt"
            neReferenzen(0, 4) = "Alter Baustein! ("
            neReferenzen(0, 5) = "238415"

            neReferenzen(1, 0) = "SFaMassGM"
            neReferenzen(1, 1) = "GMBezNr"
            neReferenzen(1, 2) = "GMKonvert2012"
            neReferenzen(1, 3) = "Namealt"
            neReferenzen(1, 4) = "Alter Baustein! ("
            neReferenzen(1, 5) = "238415"

            neReferenzen(2, 0) = "TSMassGM"
            neReferenzen(2, 1) = "TSGMBezNr"
            neReferenzen(2, 2) = "GMKonvert2012"
            neReferenzen(2, 3) = "Namealt"
            neReferenzen(2, 4) = "Alter Baustein! ("
            neReferenzen(2, 5) = "238415"

            neReferenzen(3, 0) = "ASMassBM"
            neReferenzen(3, 1) = "ASBMBezNr"
            neReferenzen(3, 2) = "GMKonvert2012"
            neReferenzen(3, 3) = "Namealt"
            neReferenzen(3, 4) = "Alte Blaue Mappe! ("
            neReferenzen(3, 5) = "238416"
            If Not fPb.Visible Then ' Check for click on cancel
                MsgBox("Konvertierung abgebrochen")
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If

            ' The progress range is GetUpperBound(0), which is 3, and Value is set to the loop
            ' index, from 0 to 3.
            fPb.reset("4", neReferenzen.GetUpperBound(0))
            fPb.jvProgBar.Value = 0
            fPb.Update()

            For nei = 0 To neReferenzen.GetUpperBound(0)
                If Not fPb.Visible Then ' Check for click on cancel
                    MsgBox("Konvertierung abgebrochen")
                    Datentransfer_12_14 = False
                    GoTo Ausgang
                End If
                fPb.jvProgBar.Value = nei
                fPb.Update()
                ' Adds the numeric linkNr column, then loads every row of the table so that each
                ' old text reference can be turned into a number.
                neDatBank.pfcSqlCmd("ALTER TABLE " & neReferenzen(nei, 0) & " ADD linkNr Integer", False)
                neDatBank.HoleDaten("SELECT * FROM " & neReferenzen(nei, 0), True)
                Dim NeDaMzeile As DataRow
                For Each NeDaMzeile In neDatBank.Tabelle.Rows
                    Dim nedat As String
                    nedat = NeDaMzeile.Item(neReferenzen(nei, 1)).ToString
                    ' A text containing the old-entry prefix is reduced to the bare name. For
                    ' example, "Alter Baustein! (ABC)" becomes "ABC": the prefix is removed, then
                    ' every ")" is removed, then the result is trimmed. Only entries flagged Alt
                    ' are searched.
                    If nedat.Contains(neReferenzen(nei, 4)) Then
                        Dim nealtrgwbez As String
                        nealtrgwbez = Replace(NeDaMzeile.Item(neReferenzen(nei, 1)).ToString, neReferenzen(nei, 4), "", 1, -1, CompareMethod.Binary)
                        nealtrgwbez = Replace(nealtrgwbez, ")", "", 1, -1, CompareMethod.Binary)
                        nealtrgwbez = nealtrgwbez.Trim
                        ' Single quotes in the name are doubled so that it stays a valid SQL
                        ' string literal.
                        linkNrDatBank.HoleDaten("SELECT RgwNr FROM " & neReferenzen(nei, 2) & "  WHERE " & neReferenzen(nei, 3) & " = '" & nealtrgwbez.Replace("'", "''") & "' AND Alt = True;", True)
                        If linkNrDatBank.Tabelle.Rows.Count = 0 Then
                            ' If no match is found, the row gets the fallback link number from
                            ' column 5 of its settings row.
                            NeDaMzeile.Item("linkNr") = CInt(neReferenzen(nei, 5))
                        Else
                            NeDaMzeile.Item("linkNr") = linkNrDatBank.Tabelle.Rows(0).Item("RgwNr")
                        End If
                    Else
                        ' Texts without the prefix are matched by their full value, without the
                        ' Alt condition.
                        linkNrDatBank.HoleDaten("SELECT RgwNr FROM " & neReferenzen(nei, 2) & " WHERE " & neReferenzen(nei, 3) & " = '" & NeDaMzeile.Item(neReferenzen(nei, 1)).ToString.Replace("'", "''") & "';", True)
                        If linkNrDatBank.Tabelle.Rows.Count = 0 Then
                            NeDaMzeile.Item("linkNr") = CInt(neReferenzen(nei, 5))
                        Else
                            NeDaMzeile.Item("linkNr") = linkNrDatBank.Tabelle.Rows(0).Item("RgwNr")
                        End If
                    End If
                Next
                ' For entries 0 and 3, the index on the text column is dropped first so that the
                ' column itself can be dropped.
                If nei = 0 Or nei = 3 Then
                    neDatBank.pfcSqlCmd("DROP INDEX " & neReferenzen(nei, 1) & " ON " & neReferenzen(nei, 0) & ";", False)
                End If
                neDatBank.pfcSqlCmd("ALTER TABLE " & neReferenzen(nei, 0) & " DROP " & neReferenzen(nei, 1) & ";", False)
                ' Writes the filled linkNr values of the loaded rows back to the table.
                neDatBank.Speichern()
            Next
            Dim neReferenzenLinkTabellen As String(,)
            Dim neReferenz As DBDaten
            ' Each entry names a link table and its link-number column, which is checked against
            ' the duplicate map RegelwerkLinkDubletten.
            neReferenzenLinkTabellen = New String(3, 2) {}
            neReferenz = New DBDaten(modMain.NeuDatenBank)
            neReferenzenLinkTabellen(0, 0) = "ASGefRgw"
            neReferenzenLinkTabellen(0, 1) = "ASRgwNr"
            neReferenzenLinkTabellen(1, 0) = "RgwLinkAnwenderMaßnahme"
            neReferenzenLinkTabellen(1, 1) = "LinkNr"
            neReferenzenLinkTabellen(2, 0) = "SFaMassRgw"
            neReferenzenLinkTabellen(2, 1) = "Rgw_Id"
            neReferenzenLinkTabellen(3, 0) = "TSMassRGW"
            neReferenzenLinkTabellen(3, 1) = "TSRgwNr"
            linkNrDatBank.HoleDaten("SELECT * FROM RegelwerkLinkDubletten", True)
            fPb.reset("5", neReferenzenLinkTabellen.GetUpperBound(0))
            fPb.jvProgBar.Value = 0
            fPb.Update()
            Dim countlink As New DBDaten(modMain.NeuDatenBank)
            For nei = 0 To neReferenzenLinkTabellen.GetUpperBound(0)
                If Not fPb.Visible Then ' Check for click on cancel
                    MsgBox("Konvertierung abgebrochen")
                    Datentransfer_12_14 = False
                    GoTo Ausgang
                End If
                fPb.jvProgBar.Value = nei
                fPb.Update()

                BefehlsString = "SELECT " & neReferenzenLinkTabellen(nei, 1) & " FROM " & neReferenzenLinkTabellen(nei, 0)
                countlink.HoleDaten(BefehlsString, True)
                ' A link table with no rows is skipped, which also avoids building an empty IN
                ' list.
                If countlink.AnzahlZeilen = 0 Then
                Else
                    ' Builds an IN list from every link number in the table. For values 5, 9 and
                    ' 9, the list is "IN (5,9,9)". Only duplicate-map rows for numbers actually in
                    ' use are loaded.
                    strSql = "SELECT * FROM RegelwerkLinkDubletten WHERE RegelwerkLinkDubletten.linkNrDbl IN (" & countlink.Tabelle.Rows(0).Item(0).ToString
                    For neposition As Integer = 1 To countlink.Tabelle.Rows.Count - 1
                        strSql &= "," & countlink.Tabelle.Rows(neposition).Item(0).ToString
                    Next
                    strSql &= ")"
                    linkNrDatBank.HoleDaten(strSql, True)
                    Dim lordrow As DataRow
                    For Each lordrow In linkNrDatBank.Tabelle.Rows
                        ' Every row that still holds a duplicate number is rewritten to the number
                        ' that the map gives in LinkNr, and then saved.
                        BefehlsString = "SELECT * FROM " & neReferenzenLinkTabellen(nei, 0) & " WHERE " & neReferenzenLinkTabellen(nei, 1) & " = " & lordrow.Item("LinkNrDbl").ToString & ";"
                        neReferenz.HoleDaten(BefehlsString, True)
                        For Each nerow In neReferenz.Tabelle.Rows
                            nerow.Item(neReferenzenLinkTabellen(nei, 1)) = lordrow.Item("LinkNr")
                        Next
                        neReferenz.Speichern()
                    Next
                End If
            Next
            ' Tables no longer used by the new schema are dropped, ignoring the result of each
            ' statement.
            nModDB.pfcSqlCmd("Drop Table Beurteilung", False)
            nModDB.pfcSqlCmd("Drop Table AMassGM", False)
            nModDB.pfcSqlCmd("Drop Table AMassRgw", False)
            nModDB.pfcSqlCmd("Drop Table AMassIM", False)
            nModDB.pfcSqlCmd("Drop Table Formpositionen", False)
            nModDB.pfcSqlCmd("Drop Table GefFaktor", False)
            ' The two indexes on JuncArbMod are dropped without checking the result.
            nModDB.pfcSqlCmd("DROP INDEX ArbId ON JuncArbMod", False) ''Test Parameterform Index löschen damit Lookups für Arbmod in Parameterformpositionen korrekt importiert werden
            nModDB.pfcSqlCmd("DROP INDEX ModSort ON JuncArbMod", False)
            Dim SysInfo As DBDaten
            SysInfo = New DBDaten(modMain.NeuDatenBank)
            SysInfo.HoleDaten("Select * from SysInfo", True)
            Dim SYSROW As DataRow
            ' Only the first SysInfo row is used. Ausgangsversion is filled once with the current
            ' version if it is still empty, so it keeps the version the database had before its
            ' first conversion.
            SYSROW = SysInfo.Tabelle.Rows(0)
            If SYSROW.Item("Ausgangsversion") Is DBNull.Value Then
                SYSROW.Item("Ausgangsversion") = SYSROW.Item("Version")
            End If
            Dim jvvers As String
            jvvers = DaVers.Major & "." & DaVers.Minor & "." & DaVers.MinorRevision

            SYSROW.Item("Version") = jvvers
            Debug.Print(jvvers)
            SysInfo.Speichern()
            Application.DoEvents()
            If Not fPb.Visible Then ' Check for click on cancel
                MsgBox("Konvertierung abgebrochen")
                Datentransfer_12_14 = False
                GoTo Ausgang
            End If
            ' The database is compacted only after all schema and data changes have been saved.
            KomprimiereDBneu(modMain.NeuDatenBank)
            Application.DoEvents()
            deTimeJetzt = DateTime.Now
            If gJvDebug = True Then
                deTimeJetzt = DateTime.Now
                Debug.Print("Rest dauerte " & deTimeJetzt.Subtract(deTime).Minutes & " Minuten" & deTimeJetzt.Subtract(deTime).Seconds & " Sekunden")
                deTime = DateTime.Now
            End If
            If Not fPb.Visible Then ' Check for click on cancel
                MsgBox("Konvertierung abgebrochen")
                Datentransfer_12_14 = False
                GoTo Ausgang
            Else
                ' The result is the last checked pfcSqlCmd outcome in neError. To get this far it
                ' must have been True.
                Datentransfer_12_14 = neError
            End If
            GoTo Ausgang
        Catch ex As Exception
            jvErr(ex, True)
            Datentransfer_12_14 = False
            GoTo Ausgang
        Finally
            ' Finally runs on every way out of the Try block, including the GoTo Ausgang jumps and
            ' exceptions, so the progress form is always closed.
            fPb.Close()
        End Try

' Single exit point that every path jumps to. The function's return value has already been
' assigned before the jump.
Ausgang:
        Exit Function

    End Function

End Module
