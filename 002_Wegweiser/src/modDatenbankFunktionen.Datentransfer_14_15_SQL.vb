' Upgrades an existing SQL Server database (NeuDatenBank) and its entries in the rights database
' (dbVbRights) to a newer layout, returning True only if every step ran without an exception. The
' steps run in a fixed order: a preliminary call to
' modGefährdungsbeurteilung.MassnahmenVerbessern, schema extensions and new AMS tables, seeding
' those tables, turning the named role columns of PersUOrg into numbered columns, dropping
' obsolete columns and tables, replacing the frmMain rights with one right per UOrg entry, and
' finally stamping the assembly version into SysInfo. Each step goes through DBDaten objects:
' pfcSqlCmd runs raw SQL, while HoleDaten loads a query into Tabelle so rows can be edited or
' added and then written with Speichern. A progress form is shown for the duration and closed in
' Finally, and any exception ends the whole run with False.
Option Explicit On
Imports combit.ListLabel18
Imports System.Data.Common
Imports System.Data.Odbc
Imports lorreVel
Imports Basisklassen
Imports C1.Win.C1List
Imports C1.Win.C1SpellChecker
Imports C1.Win.C1FlexGrid

Partial Module modDatenbankFunktionen

    ''' <summary>
    ''' Returns True when the upgrade reached its end and False when any step threw; the return
    ''' value is set to False first so that every early exit reports failure. Steps already executed
    ''' before a failure are not reversed by this code.
    ''' </summary>
    Public Function Datentransfer_14_15_SQL() As Boolean
        Datentransfer_14_15_SQL = False
        ' Records whether the progress form was actually created, so Finally only closes a form
        ' that exists; an exception thrown before the form is built leaves this False.
        Dim bPbErstellt As Boolean = False
        Try
            Dim sqlStr As String = ""
            Dim sqlunout As String
            Dim i, idx As Integer
            Dim NeueBeziehungen As Boolean
            Dim BezArray() As String
            Dim sName As String
            Dim rowNew, row As DataRow
            Dim dbMain As DBDaten
            Dim dbSave As DBDaten
            Dim dbAlt As DBDaten
            Dim dbDel As DBDaten
            Dim dbVbRightsAlt As DBDaten
            Dim UorgNrIDX As Dictionary(Of String, Integer)
            Dim b As Boolean

            ' If the preliminary Massnahme step reports failure, the bare exception sends control
            ' straight to the Catch block, so nothing else in the upgrade runs and the function
            ' returns False.
            If Not modGefährdungsbeurteilung.MassnahmenVerbessern() Then Throw New Exception()

            ' The form caption shows the target server name (DataSource) on a second line, so the
            ' user can see which server is being converted.
            fPb = New frmProgBar("Konvertiere " & vbCrLf & NeuDatenBank.Verbindung.DataSource, "1", "1")
            bPbErstellt = True


            fPb.Show()
            Dim arrColumns As List(Of String)

            ' dbAlt is the workhorse for both raw SQL and table reloads on the target database; it
            ' is rebuilt at the PersUOrg section to start from a fresh object.
            dbAlt = New DBDaten(NeuDatenBank)

            ' Adds the AMSPfad column to SysInfo and then explicitly clears it, so every existing
            ' SysInfo row starts with a NULL path.
            sqlStr = "ALTER TABLE SysInfo ADD [AMSPfad] [nvarchar] (255);"
            dbAlt.pfcSqlCmd(sqlStr)
            sqlStr = "Update  SysInfo Set AMSPfad = Null;"
            dbAlt.pfcSqlCmd(sqlStr)

            sqlStr = "CREATE TABLE [dbo].[tblAMSTexte]( [pkAMSTexte] [int] identity(1,1) not null,"
            sqlStr = sqlStr & " [TabNr] [Int],"
            sqlStr = sqlStr & " [WasNoch] [nvarchar](255),"
            sqlStr = sqlStr & " [VonWem] [nvarchar](100),"
            sqlStr = sqlStr & " [BisWann] [DateTime],"
            sqlStr = sqlStr & " [Erledigtam] [DateTime],"
            sqlStr = sqlStr & " CONSTRAINT [pkAMSTexte$PrimaryKey] PRIMARY KEY CLUSTERED "
            sqlStr = sqlStr & " ( [pkAMSTexte] Asc )WITH (PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE  = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS  = ON, ALLOW_PAGE_LOCKS  = ON) ON [PRIMARY] )"
            dbAlt.pfcSqlCmd(sqlStr)

            ' Bemerkungen table with only an identity key and one text column; it is filled with
            ' 11 empty rows further down.
            sqlStr = "CREATE TABLE [dbo].[tblAMSBemerkungen]( [pkAMSBem] [int] IDENTITY(1,1) NOT NULL,"
            sqlStr = sqlStr & " [Bemerkung] [nvarchar](255),"
            sqlStr = sqlStr & " CONSTRAINT [pkAmSBem$PrimaryKey] PRIMARY KEY CLUSTERED "
            sqlStr = sqlStr & "([pkAMSBem] ASC )WITH (PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE  = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS  = ON, ALLOW_PAGE_LOCKS  = ON) ON [PRIMARY] ) "
            dbAlt.pfcSqlCmd(sqlStr)

            ' tblAMS holds one row per step/sub-step pair (schritt, teilschritt) together with a
            ' fulfilment value and two flags; the pairs themselves are inserted below.
            sqlStr = "CREATE TABLE [dbo].[tblAMS]([pkAMS] [int] IDENTITY(1,1) NOT NULL,"
            sqlStr = sqlStr & " [schritt] [Int] Null,"
            sqlStr = sqlStr & " [teilschritt] [Int] Null,"
            sqlStr = sqlStr & " [erfuellt] [Int] Null,"
            sqlStr = sqlStr & " [Ausgabe] [Bit] Null,"
            sqlStr = sqlStr & " [DokCheck] [Bit] Null,"
            sqlStr = sqlStr & " CONSTRAINT [pkAMS$PrimaryKey] PRIMARY KEY CLUSTERED "
            sqlStr = sqlStr & "( [pkAMS] Asc )WITH (PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE  = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS  = ON, ALLOW_PAGE_LOCKS  = ON) ON [PRIMARY])"
            dbAlt.pfcSqlCmd(sqlStr)

            'Datenbankänderungen
            sqlStr = "ALTER TABLE Gefährdungsbeurteilung ADD BegOrt [nvarchar](100),[BegDatum] [DateTime],[BegTeilnehmer] [nvarchar](100);"
            ' Adds the three Beg columns (place, date, participants) to Gefährdungsbeurteilung;
            ' the same trio is added to Sigeplanliste a few statements later.
            dbAlt.pfcSqlCmd(sqlStr)

            'Dok kriegt eine ModID
            sqlStr = "ALTER TABLE Dok ADD ModID Integer;"
            dbAlt.pfcSqlCmd(sqlStr)

            'Massnahmen kriegen ein paar Spalten neu (Erledigt, Wirksam, Wichtigkeit, Sichtbar)
            sqlStr = "ALTER TABLE Massnahme ADD [Erledigt] [Bit] Null,[Wirksam] [nvarchar](50) ,[Wichtigkeit] [nvarchar](255), [Sichtbar] [Bit] Null;"
            ' The new Massnahme columns are all nullable, so existing rows stay valid; Sichtbar is
            ' set to 1 for all of them just afterwards.
            dbAlt.pfcSqlCmd(sqlStr)
            'Sigeplanliste kriegt die Spalten BegOrt,BegTeilnehmer,BegDatum
            sqlStr = "ALTER TABLE Sigeplanliste ADD [BegOrt] [nvarchar](100),[BegDatum] [DateTime],[BegTeilnehmer] [nvarchar](100);"
            dbAlt.pfcSqlCmd(sqlStr)

            'Sigeplan kriegt die Spalten Erledigt,Wirksam,Wichtigkeit,Kommentar,

            sqlStr = "Update Massnahme set Sichtbar = 1"
            ' Marks every existing Massnahme as visible, because the freshly added Sichtbar column
            ' would otherwise be NULL for all rows.
            dbAlt.pfcSqlCmd(sqlStr)

            ' Clears RealisierungSoll texts shorter than three characters; for example "1" or "ab"
            ' become NULL while "abc" is kept, and rows already NULL are untouched.
            sqlStr = "update Massnahme set RealisierungSoll = Null where not RealisierungSoll is Null and Len(RealisierungSoll) < 3"
            dbAlt.pfcSqlCmd(sqlStr)

            ' Sigeplan gets the same Sichtbar, Erledigt, Wichtigkeit and Wirksam columns as
            ' Massnahme, plus RealisierungSoll and Kommentar.
            sqlStr = "ALTER TABLE Sigeplan ADD Sichtbar Bit,Erledigt Bit,Wichtigkeit nvarchar(255),Wirksam nvarchar(50) ,RealisierungSoll nvarchar(255), Kommentar nvarchar(255) ;"
            dbAlt.pfcSqlCmd(sqlStr)


            ' As with Massnahme, every existing Sigeplan row is made visible so the new column is
            ' not left NULL.
            sqlStr = "Update Sigeplan set Sichtbar = 1"
            dbAlt.pfcSqlCmd(sqlStr)

            'TabellentblAMS Füllen
            Dim dbAMS As New DBDaten(NeuDatenBank)

            ' pkAMS is an identity starting at 1, so the key -1 never matches; the query returns
            ' an empty table that carries the column schema, to which new rows can be added.
            dbAMS.HoleDaten("Select * from tblAMS where pkAMS = -1", False)

            ' Each block below adds one (schritt, teilschritt) pair, all starting with erfuellt 0
            ' and both flags False. The sub-step counts per step are 2, 8, 11, 7, 5, 9, 6, 6, 3, 6
            ' and 4 for steps 1 to 11, giving 67 rows in total; to change the catalogue, add or
            ' remove a block and keep the numbering contiguous.
            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 1
            rowNew("teilschritt") = 1
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 1
            rowNew("teilschritt") = 2
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 2
            rowNew("teilschritt") = 1
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 2
            rowNew("teilschritt") = 2
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 2
            rowNew("teilschritt") = 3
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 2
            rowNew("teilschritt") = 4
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 2
            rowNew("teilschritt") = 5
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 2
            rowNew("teilschritt") = 6
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 2
            rowNew("teilschritt") = 7
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 2
            rowNew("teilschritt") = 8
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 3
            rowNew("teilschritt") = 1
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 3
            rowNew("teilschritt") = 2
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 3
            rowNew("teilschritt") = 3
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 3
            rowNew("teilschritt") = 4
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 3
            rowNew("teilschritt") = 5
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 3
            rowNew("teilschritt") = 6
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 3
            rowNew("teilschritt") = 7
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 3
            rowNew("teilschritt") = 8
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 3
            rowNew("teilschritt") = 9
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 3
            rowNew("teilschritt") = 10
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 3
            rowNew("teilschritt") = 11
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 4
            rowNew("teilschritt") = 1
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 4
            rowNew("teilschritt") = 2
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 4
            rowNew("teilschritt") = 3
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 4
            rowNew("teilschritt") = 4
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 4
            rowNew("teilschritt") = 5
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 4
            rowNew("teilschritt") = 6
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 4
            rowNew("teilschritt") = 7
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 5
            rowNew("teilschritt") = 1
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 5
            rowNew("teilschritt") = 2
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 5
            rowNew("teilschritt") = 3
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 5
            rowNew("teilschritt") = 4
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 5
            rowNew("teilschritt") = 5
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 6
            rowNew("teilschritt") = 1
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 6
            rowNew("teilschritt") = 2
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 6
            rowNew("teilschritt") = 3
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 6
            rowNew("teilschritt") = 4
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 6
            rowNew("teilschritt") = 5
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)


            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 6
            rowNew("teilschritt") = 6
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)


            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 6
            rowNew("teilschritt") = 7
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 6
            rowNew("teilschritt") = 8
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 6
            rowNew("teilschritt") = 9
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 7
            rowNew("teilschritt") = 1
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 7
            rowNew("teilschritt") = 2
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 7
            rowNew("teilschritt") = 3
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 7
            rowNew("teilschritt") = 4
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 7
            rowNew("teilschritt") = 5
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 7
            rowNew("teilschritt") = 6
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 8
            rowNew("teilschritt") = 1
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 8
            rowNew("teilschritt") = 2
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 8
            rowNew("teilschritt") = 3
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 8
            rowNew("teilschritt") = 4
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 8
            rowNew("teilschritt") = 5
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 8
            rowNew("teilschritt") = 6
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 9
            rowNew("teilschritt") = 1
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 9
            rowNew("teilschritt") = 2
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 9
            rowNew("teilschritt") = 3
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 10
            rowNew("teilschritt") = 1
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 10
            rowNew("teilschritt") = 2
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 10
            rowNew("teilschritt") = 3
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 10
            rowNew("teilschritt") = 4
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 10
            rowNew("teilschritt") = 5
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 10
            rowNew("teilschritt") = 6
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 11
            rowNew("teilschritt") = 1
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 11
            rowNew("teilschritt") = 2
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 11
            rowNew("teilschritt") = 3
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)

            rowNew = dbAMS.Tabelle.NewRow
            rowNew("schritt") = 11
            rowNew("teilschritt") = 4
            rowNew("erfuellt") = 0
            rowNew("Ausgabe") = False
            rowNew("DokCheck") = False
            dbAMS.Tabelle.Rows.Add(rowNew)


            ' Writes all 67 staged tblAMS rows at once; the identity column assigns pkAMS on
            ' insert, so no key is set on the rows above.
            dbAMS.Speichern()

            ' Reuses dbAMS with the same key -1 trick to get an empty, schema-bearing table for
            ' tblAMSBemerkungen.
            dbAMS.HoleDaten("Select * from tblAMSBemerkungen where pkAMSBem = -1", False)

            ' Inserts 11 rows with a NULL Bemerkung, the same count as the distinct schritt values
            ' seeded into tblAMS.
            For i = 1 To 11
                rowNew = dbAMS.Tabelle.NewRow
                rowNew("Bemerkung") = System.DBNull.Value
                dbAMS.Tabelle.Rows.Add(rowNew)
            Next i

            ' Persists the 11 empty remark rows, after which tblAMSBemerkungen holds identity keys
            ' for them.
            dbAMS.Speichern()

            UorgNrIDX = New Dictionary(Of String, Integer)

            'Personaleinsatz auseinanderschrauben
            'Erweiterung PersUOrg
            dbMain = New DBDaten(NeuDatenBank)
            ' A fresh dbAlt is used for the PersUOrg conversion, while dbMain is kept separately
            ' for reading Personaleinsatz in the loop further down.
            dbAlt = New DBDaten(NeuDatenBank)

            ' Each role column of PersUOrg is moved into a numbered column using the same four
            ' steps: add the new column, reload the table so the DataTable includes it, copy the
            ' value row by row and save, then drop the old column. The reload must follow the
            ' ALTER, and the drop must follow the save, or the copy would fail or lose data.
            ' Mapping: SiBe to 4, Ersthelfer to 3, ArbMed to 1, SiFa to 2, Betriebsrat to 5,
            ' Bauleiter to 6, Vorarbeiter to 7, MaschFuehrer to 8.
            sqlStr = "Alter Table PersUOrg Add [4] [Int]"
            dbAlt.pfcSqlCmd(sqlStr)

            dbAlt.HoleDaten("Select * from PersUOrg", True)
            For Each row In dbAlt.Tabelle.Rows
                ' Copies the value as-is, including DBNull, so rows without an entry keep an empty
                ' value in the new column.
                row("4") = row("SiBe")
            Next
            dbAlt.Speichern()

            sqlStr = "Alter Table PersUOrg Drop Column SiBe"
            dbAlt.pfcSqlCmd(sqlStr)

            sqlStr = "Alter Table PersUOrg Add [3] [Int]"
            dbAlt.pfcSqlCmd(sqlStr)

            dbAlt.HoleDaten("Select * from PersUOrg", True)
            For Each row In dbAlt.Tabelle.Rows
                row("3") = row("Ersthelfer")
            Next
            dbAlt.Speichern()

            sqlStr = "Alter Table PersUOrg Drop Column Ersthelfer"
            dbAlt.pfcSqlCmd(sqlStr)

            sqlStr = "Alter Table PersUOrg Add [1] [Int]"
            dbAlt.pfcSqlCmd(sqlStr)

            dbAlt.HoleDaten("Select * from PersUOrg", True)
            For Each row In dbAlt.Tabelle.Rows
                row("1") = row("ArbMed")
            Next
            dbAlt.Speichern()

            ' The lower-case "Arbmed" still names the ArbMed column copied above, because SQL
            ' Server column names are case-insensitive under the usual default collation.
            sqlStr = "Alter Table PersUOrg Drop Column Arbmed"
            dbAlt.pfcSqlCmd(sqlStr)

            sqlStr = "Alter Table PersUOrg Add [2] [Int]"
            dbAlt.pfcSqlCmd(sqlStr)

            dbAlt.HoleDaten("Select * from PersUOrg", True)
            For Each row In dbAlt.Tabelle.Rows
                row("2") = row("SiFa")
            Next
            dbAlt.Speichern()

            ' Drop of SiFa is followed directly by the addition of column 5; the two ALTER
            ' statements run back to back, but the copy into 5 still waits for a fresh reload.
            sqlStr = "Alter Table PersUOrg Drop Column SiFa"
            dbAlt.pfcSqlCmd(sqlStr)
            sqlStr = "Alter Table PersUOrg Add [5] [Int]"
            dbAlt.pfcSqlCmd(sqlStr)

            dbAlt.HoleDaten("Select * from PersUOrg", True)
            For Each row In dbAlt.Tabelle.Rows
                row("5") = row("Betriebsrat")
            Next

            dbAlt.Speichern()

            sqlStr = "Alter Table PersUOrg Drop Column Betriebsrat"
            dbAlt.pfcSqlCmd(sqlStr)

            sqlStr = "Alter Table PersUOrg Add [6] [Int]"
            dbAlt.pfcSqlCmd(sqlStr)

            dbAlt.HoleDaten("Select * from PersUOrg", True)
            For Each row In dbAlt.Tabelle.Rows
                row("6") = row("Bauleiter")
            Next
            dbAlt.Speichern()

            sqlStr = "Alter Table PersUOrg Drop Column Bauleiter"
            dbAlt.pfcSqlCmd(sqlStr)

            sqlStr = "Alter Table PersUOrg Add [7] [Int]"
            dbAlt.pfcSqlCmd(sqlStr)

            dbAlt.HoleDaten("Select * from PersUOrg", True)
            For Each row In dbAlt.Tabelle.Rows
                row("7") = row("Vorarbeiter")
            Next
            dbAlt.Speichern()

            sqlStr = "Alter Table PersUOrg Drop Column Vorarbeiter"
            dbAlt.pfcSqlCmd(sqlStr)

            sqlStr = "Alter Table PersUOrg Add [8] [Int]"
            dbAlt.pfcSqlCmd(sqlStr)

            dbAlt.HoleDaten("Select * from PersUOrg", True)
            For Each row In dbAlt.Tabelle.Rows
                row("8") = row("MaschFuehrer")
            Next
            dbAlt.Speichern()

            sqlStr = "Alter Table PersUOrg Drop Column MaschFuehrer"
            dbAlt.pfcSqlCmd(sqlStr)

            ' Each Personaleinsatz row whose PersUOrgspalte starts with F names a PersUOrg column;
            ' that column is copied into a new column whose name is the row's ID. For example, a
            ' row with ID 12 and PersUOrgspalte "Funk3" adds column [12] and fills it from Funk3
            ' for every PersUOrg row. rowNew is reused here as the loop variable over
            ' Personaleinsatz.
            b = False
            dbMain.HoleDaten("Select * from Personaleinsatz where PersUOrgspalte like 'F%'", True)
            For Each rowNew In dbMain.Tabelle.Rows
                sName = rowNew("PersUOrgspalte").ToString
                sqlunout = rowNew("ID").ToString
                sqlStr = "Alter Table PersUOrg Add [" & sqlunout & "] [Int]"
                ' The new column name comes from the ID value and is put in square brackets,
                ' because a purely numeric identifier needs quoting in T-SQL.
                dbAlt.pfcSqlCmd(sqlStr)

                ' Reloading after each ALTER is required so that row(sqlunout) finds the column
                ' just added; a column named in PersUOrgspalte that does not exist in PersUOrg
                ' makes row(sName) throw and ends the upgrade with False.
                dbAlt.HoleDaten("Select * from PersUOrg", True)
                For Each row In dbAlt.Tabelle.Rows
                    row(sqlunout) = row(sName)
                Next
                dbAlt.Speichern()
            Next

            ' Collects the names of all PersUOrg columns beginning with "Funk" first, and only
            ' then drops them, so the column collection is not altered while it is being
            ' enumerated.
            arrColumns = New List(Of String)
            dbAlt.HoleDaten("Select * from PersUOrg", True)
            For Each c As DataColumn In dbAlt.Tabelle.Columns
                If c.ColumnName.StartsWith("Funk") Then arrColumns.Add(c.ColumnName)
            Next
            For Each sName In arrColumns
                sqlStr = "Alter table PersUOrg Drop Column " & sName
                dbAlt.pfcSqlCmd(sqlStr)
            Next

            ' Personaleinsatz loses Vorgegeben and gains Anzeigen, which is set to 1 for every
            ' existing row; PersUOrgSpalte is dropped only after the PersUOrg copy loop above has
            ' read it.
            sqlStr = "Alter Table Personaleinsatz drop Column Vorgegeben"
            dbAlt.pfcSqlCmd(sqlStr)

            sqlStr = "Alter Table Personaleinsatz Add Anzeigen Bit"
            dbAlt.pfcSqlCmd(sqlStr)

            sqlStr = "Update Personaleinsatz Set Anzeigen = 1"
            dbAlt.pfcSqlCmd(sqlStr)

            sqlStr = "Alter Table Personaleinsatz drop Column PersUOrgSpalte"
            dbAlt.pfcSqlCmd(sqlStr)

            ' NeueBeziehungen serves here only as a found flag: it becomes True if Personaleinsatz
            ' still has a Freigegeben column, compared case-insensitively via ToUpper.
            NeueBeziehungen = False
            dbAlt.HoleDaten("Select * from Personaleinsatz", True)
            For i = 0 To dbAlt.Tabelle.Columns.Count - 1
                If dbAlt.Tabelle.Columns(i).ColumnName.ToUpper = "FREIGEGEBEN" Then
                    NeueBeziehungen = True
                    Exit For
                End If
            Next
            If NeueBeziehungen Then
                ' SQL Server refuses to drop a column that still has a default constraint, so the
                ' system-named default (DF__Personale...) is looked up in sysobjects and dropped
                ' first; only the first matching row is used, and none is dropped when no match
                ' exists.
                dbAlt.HoleDaten("Select * from dbo.sysobjects where type = 'D' and name like 'DF__Personale%'", True)
                If dbAlt.AnzahlZeilen > 0 Then
                    dbAlt.pfcSqlCmd("Alter Table Personaleinsatz drop constraint " & dbAlt.Tabelle.Rows(0)(0).ToString)
                End If
                sqlStr = "Alter Table Personaleinsatz drop Column Freigegeben"
                dbAlt.pfcSqlCmd(sqlStr)
            End If

            ' The same flag is reused for the Dok table: Mitnahme is dropped only when the column
            ' is actually present, so a second run does not issue an ALTER on a missing column.
            NeueBeziehungen = False
            dbAlt.HoleDaten("Select * from Dok", True)
            For i = 0 To dbAlt.Tabelle.Columns.Count - 1
                If dbAlt.Tabelle.Columns(i).ColumnName.ToLower = "mitnahme" Then
                    NeueBeziehungen = True

                    Exit For
                End If
            Next
            If NeueBeziehungen Then
                dbAlt.pfcSqlCmd("Alter Table Dok drop Column Mitnahme")
            End If


            ' sysobjects rows of type 'U' are user tables; exactly one row means the table exists
            ' and may be dropped, and zero rows skip the drop.
            dbAlt.HoleDaten("Select * from dbo.sysobjects  where type = 'U' and Name = 'GefBUZeile'", True)
            If dbAlt.AnzahlZeilen = 1 Then
                dbAlt.pfcSqlCmd("Drop Table GefBuZeile")

            End If

            ' dbDel runs the constraint drops separately while dbAlt still holds the list of
            ' foreign keys being iterated.
            dbDel = New DBDaten(NeuDatenBank)

            dbAlt.HoleDaten("Select * from dbo.sysobjects  where type = 'U' and Name = 'JuncArbMod'", True)
            'Hier auch die Abhängigkeiten des Juncarbmod löschen
            If dbAlt.AnzahlZeilen = 1 Then
                ' Every foreign key (xtype 'F') whose name contains JuncArbMod is removed before
                ' the table itself, since SQL Server will not drop a table that is still
                ' referenced. The owning table is taken from the part of the constraint name
                ' before the first "$"; a name like "Tab$JuncArbMod_FK" yields "Tab".
                dbAlt.HoleDaten("select * from dbo.sysobjects  where name like '%JuncArbMod%' and xtype = 'F'", True)
                For i = 0 To dbAlt.AnzahlZeilen - 1
                    BezArray = Split(dbAlt.Tabelle.Rows(i)("Name").ToString, "$")
                    dbDel.pfcSqlCmd("Alter table " & BezArray(0) & " drop constraint " & dbAlt.Tabelle.Rows(i)("Name").ToString)
                Next
                dbAlt.pfcSqlCmd("Drop Table JuncArbMod")
                ' GBRisiko is dropped only inside this branch, that is, only when JuncArbMod
                ' existed.
                dbAlt.pfcSqlCmd("Drop Table GBRisiko")
            End If

            ' PersUntGr, Referent and tblPARZugriff follow the same existence check, each dropped
            ' only when sysobjects reports exactly one matching user table.
            dbAlt.HoleDaten("Select * from dbo.sysobjects  where type = 'U' and Name = 'PersUntGr'", True)
            If dbAlt.AnzahlZeilen = 1 Then
                dbAlt.pfcSqlCmd("Drop Table PersUntGr")

            End If

            dbAlt.HoleDaten("Select * from dbo.sysobjects  where type = 'U' and Name = 'Referent'", True)
            If dbAlt.AnzahlZeilen = 1 Then
                dbAlt.pfcSqlCmd("Drop Table Referent")

            End If

            dbAlt.HoleDaten("Select * from dbo.sysobjects  where type = 'U' and Name = 'tblPARZugriff'", True)
            If dbAlt.AnzahlZeilen = 1 Then
                dbAlt.pfcSqlCmd("Drop Table tblPARZugriff")

            End If

            'Rechte anpassen und konvertieren
            dbVbRightsAlt = New DBDaten(dbVbRights)

            dbSave = New DBDaten(NeuDatenBank)

            dbMain = New DBDaten(dbVbRights)
            ' The key -1 returns no rows, leaving an empty tblRechte table with its schema into
            ' which the replacement rights are staged.
            dbMain.HoleDaten("Select * from tblRechte where idRight = -1", False)

            ' Looks up this database's id by name, doubling single quotes so a name containing an
            ' apostrophe still forms valid SQL. If no tblDBs row matches, Rows(0) throws and the
            ' upgrade ends with False.
            dbVbRightsAlt.HoleDaten("Select * from tblDBs where dbName ='" & NeuDatenBank.Verbindung.Database.Replace("'", "''") & "'", True)
            idx = CInt(dbVbRightsAlt.Tabelle.Rows(0)("idDb").ToString())
            dbVbRightsAlt.HoleDaten("Select * from tblRechte where idDB = " & idx.ToString & " and frmName = 'frmMain'", True)


            Dim row1 As DataRow
            For Each row In dbVbRightsAlt.Tabelle.Rows

                ' Only rights whose recht value is below 2 are carried over; for each such frmMain
                ' right, one new right is written for every UOrg row, with frmName set to that
                ' row's UorgNr. For example, 2 qualifying rights and 3 UOrg rows give 6 new
                ' tblRechte rows.
                If CInt(row("recht").ToString()) < 2 Then
                    ' UOrg is reloaded for each qualifying right, so every right is paired with
                    ' the full current list of units.
                    dbSave.HoleDaten("Select * from UOrg", True)
                    For Each row1 In dbSave.Tabelle.Rows
                        rowNew = dbMain.Tabelle.NewRow
                        rowNew("idDB") = idx
                        ' A right belongs either to a group or to a user: when idGrp is NULL the
                        ' user id is copied and the group left NULL, otherwise the group is copied
                        ' and the user left NULL, so exactly one of the two is set.
                        If row("idGrp") Is System.DBNull.Value Then
                            rowNew("idUsr") = row("idusr")
                            rowNew("idgrp") = System.DBNull.Value
                        Else
                            rowNew("idgrp") = row("idgrp")
                            rowNew("idusr") = System.DBNull.Value
                        End If
                        rowNew("frmName") = row1("UorgNr")
                        rowNew("recht") = row("recht")
                        dbMain.Tabelle.Rows.Add(rowNew)
                    Next
                End If
            Next

            ' Speichern is called only when at least one replacement right was staged, so with no
            ' qualifying rights or an empty UOrg nothing is written.
            If dbMain.Tabelle.Rows.Count > 0 Then
                dbMain.Speichern()
            End If

            ' Deletes all frmMain rights of this database after the replacements are saved,
            ' including those with recht 2 or higher, which received no replacement.
            dbVbRightsAlt.pfcSqlCmd("Delete from tblRechte where frmName = 'frmMain' and idDB =" & idx.ToString)

            'Version eintragen
            Dim dbSysINfo As New DBDaten(NeuDatenBank)

            ' The version written to SysInfo comes from the running assembly, so it reflects the
            ' program performing the upgrade.
            Dim Asm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
            Dim AsmName As Reflection.AssemblyName = Asm.GetName()
            Dim Ver As System.Version = AsmName.Version

            dbSysINfo.HoleDaten("Select * from SysInfo", True)
            ' Only the first SysInfo row is read and updated. Ausgangsversion is filled from the
            ' current Version only while it is still NULL, so the version recorded before the
            ' first upgrade is kept across later runs.
            row = dbSysINfo.Tabelle.Rows(0)
            If row("Ausgangsversion") Is System.DBNull.Value Then
                row("Ausgangsversion") = row("Version")
            End If

            Dim sTmp As String = Ver.Major & "." & Ver.Minor & "." & CInt(Ver.MinorRevision)
            dbSysINfo.Tabelle.Rows(0)("Version") = sTmp


            Debug.Print(sTmp)
            dbSysINfo.Speichern()

            ' Gives the message loop two passes to process pending UI work before the success
            ' result is set and Finally closes the progress form.
            Application.DoEvents()
            Application.DoEvents()
            Datentransfer_14_15_SQL = True
        Catch ex As Exception
            ' Any failing step lands here: the exception goes to jvErr and the function reports
            ' False; the statements that ran before the failure stay applied.
            jvErr(ex, , , , False)
            Datentransfer_14_15_SQL = False
        Finally
            ' Closes the progress form on both success and failure, but only if it was actually
            ' created, since an early throw at the Massnahme step leaves fPb unset.
            If bPbErstellt Then fPb.Close()
        End Try

        Exit Function

    End Function

End Module
