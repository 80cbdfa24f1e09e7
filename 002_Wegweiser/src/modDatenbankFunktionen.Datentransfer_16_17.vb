' Upgrades an existing database to a newer schema, with one function for an Access file and one
' for a SQL Server connection. Both follow the same order. First they change the tblUsa tables and
' add MARelevant to Unfallstatistik, filling it from each accident's sick-leave span. Then they
' create the SgpDkt table chain and the SchulUOrg link table, clear Sigeplanliste.BstId values
' that have no matching UOrg row, and write a version string into SysInfo. Both work through the
' module-level NeuDatenBank connection: the Access path first points it at a copy of the source
' file, while the SQL path uses it as already connected.
Option Strict Off
Option Explicit On

Partial Module modDatenbankFunktionen
	
    ''' <summary>
    ''' Copies KonvDB to NeuDBPfad, connects to the copy and converts it. Any exception aborts the
    ''' remaining steps and returns False, but statements already executed stay applied to the copy.
    ''' </summary>
    Public Function Datentransfer_16_17_Access(NeuDBPfad As String, KonvDB As String) As Boolean

        Try
            ' Any open connection is closed before the copy, so the target file is not held open
            ' by NeuDatenBank while FileCopy writes it.
            If NeuDatenBank.IstVerbunden Then NeuDatenBank.Trennen()

            ' When source and target are the same path the file is converted in place, because
            ' copying a file onto itself would fail. The comparison is an exact string match, so
            ' the same file spelled differently is still copied.
            If Not Object.Equals(KonvDB, NeuDBPfad) Then
                FileCopy(KonvDB, NeuDBPfad)
            End If

            ' From here on every DBDaten built on NeuDatenBank works on the file at NeuDBPfad, not
            ' on KonvDB.
            NeuDatenBank.Verbinden(NeuDBPfad, "DATENBANK_PASSWORT", False, True, True)

            ' NeuDaten runs all schema statements below and is reused at the end to load and save
            ' SysInfo.
            Dim NeuDaten As New lorreVel.DBDaten(NeuDatenBank)
            ' LongText is Access's unlimited text type. The SQL Server path uses nvarchar(500) for
            ' the same column instead.
            NeuDaten.pfcSqlCmd("Alter Table tblUsaDaten Alter column Freitext LongText", False)
            NeuDaten.pfcSqlCmd("Alter Table tblUsa Add  lblFreitext Text (50)", False)
            ' The conversion flag is raised here, before the remaining steps, so it stays True
            ' even if a later statement throws.
            gbDatenbankKonvertiert = True

            ' The new column must exist before the loop below, because each row's "MARelevant"
            ' item is written there.
            NeuDaten.pfcSqlCmd("Alter Table Unfallstatistik Add  MARelevant bit", False)

            Dim UnfallDaten As New lorreVel.DBDaten(NeuDatenBank)
            UnfallDaten.HoleDaten("Select * from Unfallstatistik", True, False)
            ' Every accident row gets MARelevant set: False by default, and True when the sick
            ' leave lasts more than three days.
            For i As Integer = 0 To UnfallDaten.Tabelle.Rows.Count - 1
                ' Rows skipped by Continue For below keep this False value, so no row is left
                ' without a value.
                UnfallDaten.Tabelle.Rows(i).Item("MARelevant") = False
                ' Both dates must be read before the day difference can be computed. Each read has
                ' its own Try so that one unreadable field only skips that row.
                If Not (UnfallDaten.Tabelle.Rows(i).Item("Unfalldatum") Is Nothing) And Not (UnfallDaten.Tabelle.Rows(i).Item("KrankBis") Is Nothing) Then
                    Dim Von As Date
                    Dim Bis As Date
                    Dim Anz As Integer
                    Try
                        ' With Option Strict Off the Object item is converted to Date implicitly.
                        ' A value that cannot be converted, such as DBNull, throws and the row is
                        ' skipped.
                        Von = UnfallDaten.Tabelle.Rows(i).Item("Unfalldatum")
                    Catch expt As Exception
                        Continue For
                    End Try
                    Try
                        Bis = UnfallDaten.Tabelle.Rows(i).Item("Krankbis")
                    Catch expt As Exception
                        Continue For
                    End Try
                    ' For example, Unfalldatum 1 March and KrankBis 5 March give 4 days, so
                    ' MARelevant becomes True. KrankBis 4 March gives 3 days and leaves it False.
                    ' A KrankBis before Unfalldatum gives a negative count and also leaves it
                    ' False.
                    Anz = DateDiff(DateInterval.Day, Von, Bis)
                    If Anz > 3 Then UnfallDaten.Tabelle.Rows(i).Item("MARelevant") = True
                End If
            Next
            ' The table is passed to Speichern once, after all rows have been edited, not once per
            ' row.
            UnfallDaten.Speichern("", Nothing)
            Dim strCmd As String
            ' In Access the foreign keys are declared inline, so each table must be created after
            ' the table it references: SgpDkt, then SgpDktKoordination, then SgpDktGefaehrdung,
            ' then SgpDktMassnahme.
            strCmd = "CREATE TABLE SgpDkt( ID AUTOINCREMENT,"
            strCmd = strCmd & " SgpName Text(100),"
            strCmd = strCmd & " BstId Integer,"
            strCmd = strCmd & " Ueberschrift Text(100),"
            strCmd = strCmd & " Bearbeiter Text(255),"
            strCmd = strCmd & " StatusID Integer,"
            strCmd = strCmd & " BstName Text(255),"
            strCmd = strCmd & " BstStrasse Text(255),"
            strCmd = strCmd & " BstPLZ Text(10),"
            strCmd = strCmd & " BstOrt Text(255),"
            strCmd = strCmd & " BauherrName Text(255),"
            strCmd = strCmd & " BauherrStrasse Text(255),"
            strCmd = strCmd & " BauherrPLZ Text(10),"
            strCmd = strCmd & " BauherrOrt Text(255),"
            strCmd = strCmd & " Primary Key(ID))"
            NeuDaten.pfcSqlCmd(strCmd, False)

            ' Deleting an SgpDkt row cascades to its coordination rows, and from there on down the
            ' chain to hazards, measures and rule links.
            strCmd = "CREATE TABLE SgpDktKoordination( ID AUTOINCREMENT,"
            strCmd = strCmd & " SgpDkt_ID Integer,"
            strCmd = strCmd & " cSgpDKtKoordination_ID Integer,"
            strCmd = strCmd & " istAlt Bit,"
            strCmd = strCmd & " StatusID Integer,"
            strCmd = strCmd & " Primary Key(ID),"
            strCmd = strCmd & "Foreign Key (SGPDkt_ID) References  SGPDkt( ID) On Delete Cascade)"

            NeuDaten.pfcSqlCmd(strCmd, False)
            strCmd = "CREATE TABLE SgpDktGefaehrdung( ID AUTOINCREMENT,"
            strCmd = strCmd & " SgpDKtKoordination_ID Integer,"
            strCmd = strCmd & " Gefaehrdung Longtext,"
            strCmd = strCmd & " istAlt Bit,"
            strCmd = strCmd & " StatusID Integer,"
            strCmd = strCmd & " Primary Key(ID),"
            strCmd = strCmd & "Foreign Key (SGPDktKoordination_ID) References  SGPDktKoordination( ID) On Delete Cascade)"

            NeuDaten.pfcSqlCmd(strCmd, False)
            strCmd = "CREATE TABLE SgpDktMassnahme( ID AUTOINCREMENT,"
            strCmd = strCmd & " SgpDktGefaehrdung_ID Integer,"
            strCmd = strCmd & " Massnahme Longtext,"
            strCmd = strCmd & " KoordinationGewerke Longtext,"
            strCmd = strCmd & " Erstellung LongText,"
            strCmd = strCmd & " Kontrolle Longtext,"
            strCmd = strCmd & " Mitgeltendeunterlagen Longtext,"
            strCmd = strCmd & " istAusschreibung Bit,"
            strCmd = strCmd & " istAlt Bit,"
            strCmd = strCmd & " StatusID Integer,"
            strCmd = strCmd & " Primary Key(ID),"
            strCmd = strCmd & "Foreign Key (SgpDktGefaehrdung_ID) References  SGPDktGefaehrdung( ID) On Delete Cascade)"

            NeuDaten.pfcSqlCmd(strCmd, False)
            ' This table links to SgpDktKoordination through the column SgpDirektKoordination_ID,
            ' not through a column named after the table.
            strCmd = "CREATE TABLE SgpDktKoordination_Regel( ID AUTOINCREMENT,"
            strCmd = strCmd & " SgpDirektKoordination_ID Integer,"
            strCmd = strCmd & " linkNr Integer,"
            strCmd = strCmd & " Primary Key(ID),"
            strCmd = strCmd & "Foreign Key (SgpDirektKoordination_ID) References  SGPDktKoordination( ID) On Delete Cascade)"

            NeuDaten.pfcSqlCmd(strCmd, False)

            ' The link table references UOrg and Schulung, so both must already exist in the file,
            ' or this statement throws and the conversion stops here.
            strCmd = "CREATE TABLE SchulUOrg( SchulUOrgnr AUTOINCREMENT,"
            strCmd = strCmd & " UOrgNr Integer,"
            strCmd = strCmd & " SchulungNr Integer, "
            strCmd = strCmd & " Primary Key(SchulUOrgNr),"
            strCmd = strCmd & "Foreign Key (UOrgNr) References  UOrg( UOrgNr) On Delete Cascade,"
            strCmd = strCmd & "Foreign Key (SchulungNr) References  Schulung( SchulungNr) On Delete Cascade)"

            NeuDaten.pfcSqlCmd(strCmd, False)

            Dim sgpDat As New lorreVel.DBDaten(NeuDatenBank)
            Dim UOrgDat As New lorreVel.DBDaten(NeuDatenBank)

            ' Sigeplanliste rows whose BstId matches no UBstNr in UOrg have BstId cleared to
            ' DBNull. Rows with no BstId are left as they are.
            sgpDat.HoleDaten("Select * from Sigeplanliste", True, False)
            UOrgDat.HoleDaten("Select * from UOrg", True, False)
            For Each row As DataRow In sgpDat.Tabelle.Rows
                If Not row("BstID") Is DBNull.Value Then
                    ' For example, BstId 12 builds the filter "UBstNr= 12". If no UOrg row
                    ' matches, the array is empty and the reference is cleared. A BstId that CInt
                    ' cannot convert throws to the outer Catch.
                    Dim drA() As DataRow = UOrgDat.Tabelle.Select("UBstNr= " & CInt(row("BstId").ToString))
                    If drA.Length = 0 Then
                        row("BstId") = DBNull.Value
                    End If
                End If
            Next
            sgpDat.Speichern("", Nothing)

            NeuDaten.HoleDaten("Select * from SysInfo", True, False)
            ' The first SysInfo row is the one updated. If SysInfo has no rows, Rows(0) throws and
            ' the function returns False even though all earlier changes are already in place.
            NeuDaten.Tabelle.Rows(0).Item("Version") = "17.0.6"
            NeuDaten.Speichern("", Nothing)

            Datentransfer_16_17_Access = True
            Exit Function
        Catch ex As Exception
            ' The same message is shown whatever step failed, and the exception is then handed to
            ' jvErr.
            MsgBox("Die Datei """ & KonvDB & """ konnte nicht kopiert werden")
            Datentransfer_16_17_Access = False
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "0")
            Datentransfer_16_17_Access = False
        End Try
    End Function
	
	''' <summary>
	''' Runs the same conversion against the SQL Server database NeuDatenBank is already connected
	''' to. No file is copied, no connection is opened and no conversion flag is set.
	''' </summary>
	Public Function Datentransfer_16_17_SQL() As Boolean
        Try
            Dim NeuDaten As New lorreVel.DBDaten(NeuDatenBank)
            ' The bracketed type names are SQL Server syntax. nvarchar(500) caps Freitext at 500
            ' characters, unlike the unlimited LongText used for Access.
            NeuDaten.pfcSqlCmd("Alter Table tblUsaDaten Alter column Freitext [nvarchar] (500)", False)
            NeuDaten.pfcSqlCmd("Alter Table tblUsa Add  lblFreitext [nvarchar] (50)", False)
            ' The column is declared nullable so the ALTER succeeds on a table that already holds
            ' rows. The loop below then fills a value into every row.
            NeuDaten.pfcSqlCmd("Alter Table Unfallstatistik Add  MARelevant [Bit] Null", False)

            Dim UnfallDaten As New lorreVel.DBDaten(NeuDatenBank)
            UnfallDaten.HoleDaten("Select * from Unfallstatistik", True, False)
            ' Same rule as in the Access path: MARelevant is True only when KrankBis lies more
            ' than three days after Unfalldatum, and False otherwise or when a date cannot be
            ' read.
            For i As Integer = 0 To UnfallDaten.Tabelle.Rows.Count - 1
                UnfallDaten.Tabelle.Rows(i).Item("MARelevant") = False
                If Not (UnfallDaten.Tabelle.Rows(i).Item("Unfalldatum") Is Nothing) And Not (UnfallDaten.Tabelle.Rows(i).Item("KrankBis") Is Nothing) Then
                    Dim Von As Date
                    Dim Bis As Date
                    Dim Anz As Integer
                    Try
                        Von = UnfallDaten.Tabelle.Rows(i).Item("Unfalldatum")
                    Catch expt As Exception
                        Continue For
                    End Try
                    Try
                        Bis = UnfallDaten.Tabelle.Rows(i).Item("Krankbis")
                    Catch expt As Exception
                        Continue For
                    End Try
                    Anz = DateDiff(DateInterval.Day, Von, Bis)
                    If Anz > 3 Then UnfallDaten.Tabelle.Rows(i).Item("MARelevant") = True
                End If
            Next
            UnfallDaten.Speichern("", Nothing)

            Dim strCmd As String
            ' Here the tables are created without foreign keys. Each constraint is added by a
            ' separate ALTER TABLE once all tables exist, so the creation order does not depend on
            ' references.
            strCmd = "CREATE TABLE [dbo].[SgpDkt]( [ID] [int] identity(1,1) not null,"
            strCmd = strCmd & " [SgpName] [nvarchar](100),"
            strCmd = strCmd & " [BstId] [Int] Null,"
            strCmd = strCmd & " [Ueberschrift] [nvarchar](100),"
            strCmd = strCmd & " [Bearbeiter] [nvarchar](255),"
            strCmd = strCmd & " [StatusID] [Int] Null,"
            strCmd = strCmd & " [BstName] [nvarchar](255),"
            strCmd = strCmd & " [BstStrasse] [nvarchar](255),"
            ' The postcode columns allow five characters here, against ten in the Access table.
            strCmd = strCmd & " [BstPLZ] [nvarchar](5),"
            strCmd = strCmd & " [BstOrt] [nvarchar](255),"
            strCmd = strCmd & " [BauherrName] [nvarchar](255),"
            strCmd = strCmd & " [BauherrStrasse] [nvarchar](255),"
            strCmd = strCmd & " [BauherrPLZ] [nvarchar](5),"
            strCmd = strCmd & " [BauherrOrt] [nvarchar](255),"
            ' Each table gets a clustered primary key on its identity column, with index options
            ' set explicitly instead of left to server defaults.
            strCmd = strCmd & " CONSTRAINT [SgpDktID$PrimaryKey] PRIMARY KEY CLUSTERED "
            strCmd = strCmd & " ( [ID] Asc )WITH (PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE  = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS  = ON, ALLOW_PAGE_LOCKS  = ON) ON [PRIMARY] )"

            NeuDaten.pfcSqlCmd(strCmd, False)
            strCmd = "CREATE TABLE [dbo].[SgpDktKoordination]( [ID] [int] identity(1,1) not null,"
            strCmd = strCmd & " [SgpDkt_ID] [Int] Null,"
            strCmd = strCmd & " [cSgpDKtKoordination_ID] [Int] Null,"
            strCmd = strCmd & " [istAlt] [Bit] Null,"
            strCmd = strCmd & " [StatusID] [Int] Null,"
            strCmd = strCmd & " CONSTRAINT [SgpDktKoordinationID$PrimaryKey] PRIMARY KEY CLUSTERED "
            strCmd = strCmd & " ( [ID] Asc )WITH (PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE  = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS  = ON, ALLOW_PAGE_LOCKS  = ON) ON [PRIMARY] )"

            NeuDaten.pfcSqlCmd(strCmd, False)
            strCmd = "CREATE TABLE [dbo].[SgpDktGefaehrdung]( [ID] [int] identity(1,1) not null,"
            strCmd = strCmd & " [SgpDKtKoordination_ID] [Int]  Null,"
            strCmd = strCmd & " [Gefaehrdung] [nvarchar] (Max),"
            strCmd = strCmd & " [istAlt] [Bit] Null,"
            strCmd = strCmd & " [StatusID] [Int] Null,"
            strCmd = strCmd & " CONSTRAINT [SgpDktGefaehrdungID$PrimaryKey] PRIMARY KEY CLUSTERED "
            strCmd = strCmd & " ( [ID] Asc )WITH (PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE  = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS  = ON, ALLOW_PAGE_LOCKS  = ON) ON [PRIMARY] )"

            NeuDaten.pfcSqlCmd(strCmd, False)
            strCmd = "CREATE TABLE [dbo].[SgpDktMassnahme]( [ID] [int] identity(1,1) not null,"
            strCmd = strCmd & " [SgpDktGefaehrdung_ID] [Int]  Null,"
            strCmd = strCmd & " [Massnahme] [nvarchar](Max),"
            strCmd = strCmd & " [KoordinationGewerke] [nvarchar](Max),"
            strCmd = strCmd & " [Erstellung] [nvarchar](Max),"
            strCmd = strCmd & " [Kontrolle] [nvarchar] (Max),"
            strCmd = strCmd & " [Mitgeltendeunterlagen] [nvarchar](Max),"
            strCmd = strCmd & " [istAusschreibung] [Bit] Null,"
            strCmd = strCmd & " [istAlt] [Bit] Null,"
            strCmd = strCmd & " [StatusID] [Int] Null,"
            strCmd = strCmd & " CONSTRAINT [SgpDktMassnahmeID$PrimaryKey] PRIMARY KEY CLUSTERED "
            strCmd = strCmd & " ( [ID] Asc )WITH (PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE  = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS  = ON, ALLOW_PAGE_LOCKS  = ON) ON [PRIMARY] )"

            NeuDaten.pfcSqlCmd(strCmd, False)
            strCmd = "CREATE TABLE [dbo].[SgpDktKoordination_Regel]( [ID] [int] identity(1,1) not null,"
            strCmd = strCmd & " [SgpDirektKoordination_ID] [Int]  Null,"
            strCmd = strCmd & " [linkNr] [Int] Null,"
            strCmd = strCmd & " CONSTRAINT [SgpDktKoodination_RegelID$PrimaryKey] PRIMARY KEY CLUSTERED "
            strCmd = strCmd & " ( [ID] Asc )WITH (PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE  = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS  = ON, ALLOW_PAGE_LOCKS  = ON) ON [PRIMARY] )"

            NeuDaten.pfcSqlCmd(strCmd, False)

            strCmd = "CREATE TABLE [dbo].[SchulUOrg]( [SchulUOrgNr] [int] identity(1,1) not null,"
            strCmd = strCmd & " [UOrgNr] [Int]  Null,"
            strCmd = strCmd & " [SchulungNr] [Int] Null, "
            strCmd = strCmd & " CONSTRAINT [SchulUOrgNr$PrimaryKey] PRIMARY KEY CLUSTERED "
            strCmd = strCmd & " ( [SchulUOrgNr] Asc )WITH (PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE  = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS  = ON, ALLOW_PAGE_LOCKS  = ON) ON [PRIMARY] )"

            NeuDaten.pfcSqlCmd(strCmd, False)

            ' WITH CHECK validates existing rows when the key is added; the new tables are still
            ' empty, so nothing can fail. The following CHECK CONSTRAINT statement leaves the
            ' constraint enabled for later inserts.
            strCmd = "ALTER TABLE [dbo].[SgpDKtGefaehrdung]  WITH CHECK ADD  CONSTRAINT [SgpDKtGefaehrdung$SgpDktKoordinationSgpDKtGefaehrdung] "
            strCmd = strCmd & " FOREIGN KEY([SgpDKtKoordination_ID]) REFERENCES [dbo].[SgpDktKoordination]([ID]) ON DELETE CASCADE"
            NeuDaten.pfcSqlCmd(strCmd, False)
            strCmd = "ALTER TABLE [dbo].[SgpDKtGefaehrdung] CHECK CONSTRAINT [SgpDKtGefaehrdung$SgpDktKoordinationSgpDKtGefaehrdung]"
            NeuDaten.pfcSqlCmd(strCmd, False)
            strCmd = "ALTER TABLE [dbo].[SgpDktKoordination]  WITH CHECK ADD  CONSTRAINT [SgpDktKoordination$SgpDktSgpDktKoordination] FOREIGN KEY([SgpDkt_Id])"
            strCmd = strCmd & " REFERENCES [dbo].[SgpDkt]([ID]) ON DELETE CASCADE"
            NeuDaten.pfcSqlCmd(strCmd, False)
            strCmd = "ALTER TABLE [dbo].[SgpDktKoordination] CHECK CONSTRAINT [SgpDktKoordination$SgpDktSgpDktKoordination]"
            NeuDaten.pfcSqlCmd(strCmd, False)

            ' This statement creates the rule-link chain's cascade from SgpDktKoordination,
            ' matching the inline key of the Access path.
            strCmd = "ALTER TABLE [dbo].[SgpDktKoordination_Regel]  WITH CHECK ADD  CONSTRAINT [SgpDktKoordination_Regel$SgpDktKoordinationSgpDktKoordination_Regel] FOREIGN KEY([SgpDirektKoordination_ID])"
            strCmd = strCmd & " REFERENCES [dbo].[SgpDktKoordination]([ID]) ON DELETE CASCADE"
            NeuDaten.pfcSqlCmd(strCmd, False)
            strCmd = "ALTER TABLE [dbo].[SgpDktKoordination_Regel] CHECK CONSTRAINT [SgpDktKoordination_Regel$SgpDktKoordinationSgpDktKoordination_Regel]"
            NeuDaten.pfcSqlCmd(strCmd, False)

            strCmd = "ALTER TABLE [dbo].[SGpDktMassnahme]  WITH CHECK ADD  CONSTRAINT [SGpDktMassnahme$SgpDktKoordinationSGpDktMassnahme] FOREIGN KEY([SgpDktGefaehrdung_ID])"
            strCmd = strCmd & " REFERENCES [dbo].[SgpDktGefaehrdung]([ID]) ON DELETE CASCADE"
            NeuDaten.pfcSqlCmd(strCmd, False)
            strCmd = "ALTER TABLE [dbo].[SGpDktMassnahme] CHECK CONSTRAINT [SGpDktMassnahme$SgpDktKoordinationSGpDktMassnahme]"
            NeuDaten.pfcSqlCmd(strCmd, False)

            ' WITH NOCHECK skips checking existing rows when the key is added. CHECK CONSTRAINT
            ' then enables it, so only rows written afterwards are checked against Schulung and
            ' UOrg.
            strCmd = "ALTER TABLE [dbo].[SchulUOrg]  WITH NOCHECK ADD  CONSTRAINT [SchulUOrg$SchulungSchulUOrg] FOREIGN KEY([SchulungNr])"
            strCmd = strCmd & " REFERENCES [dbo].[Schulung]([SchulungNr]) ON DELETE CASCADE"
            NeuDaten.pfcSqlCmd(strCmd, False)
            strCmd = "ALTER TABLE [dbo].[SchulUOrg] CHECK CONSTRAINT [SchulUOrg$SchulungSchulUOrg]"
            NeuDaten.pfcSqlCmd(strCmd, False)
            strCmd = "ALTER TABLE [dbo].[SchulUOrg]  WITH NOCHECK ADD  CONSTRAINT [SchulUOrg$UOrgSchulUOrg] FOREIGN KEY([UOrgNr])"
            strCmd = strCmd & " REFERENCES [dbo].[UOrg]([UOrgNr]) ON DELETE CASCADE"
            NeuDaten.pfcSqlCmd(strCmd, False)
            strCmd = "ALTER TABLE [dbo].[SchulUOrg] CHECK CONSTRAINT [SchulUOrg$UOrgSchulUOrg]"
            NeuDaten.pfcSqlCmd(strCmd, False)

            ' Clears Sigeplanliste.BstId values that have no matching UOrg.UBstNr, exactly as in
            ' the Access path.
            Dim sgpDat As New lorreVel.DBDaten(NeuDatenBank)
            Dim UOrgDat As New lorreVel.DBDaten(NeuDatenBank)

            sgpDat.HoleDaten("Select * from Sigeplanliste", True, False)
            UOrgDat.HoleDaten("Select * from UOrg", True, False)
            For Each row As DataRow In sgpDat.Tabelle.Rows
                If Not row("BstID") Is DBNull.Value Then
                    Dim drA() As DataRow = UOrgDat.Tabelle.Select("UBstNr= " & CInt(row("BstId").ToString))
                    If drA.Length = 0 Then
                        row("BstId") = DBNull.Value
                    End If
                End If
            Next
            sgpDat.Speichern("", Nothing)

            NeuDaten.HoleDaten("Select * from SysInfo", True, False)
            ' As in the Access path, only the first SysInfo row is updated, and an empty table
            ' makes the function return False.
            NeuDaten.Tabelle.Rows(0).Item("Version") = "17.0.5"
            NeuDaten.Speichern("", Nothing)

            Datentransfer_16_17_SQL = True
        Catch ex As Exception
            Datentransfer_16_17_SQL = False
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try
    End Function

End Module
