' Lets the user pick one building block (Baustein) from either a standard list or a
' company-specific list and print it either as a report or as a Word document. The constructor
' receives two database connections: Load fills the standard list from DBVB and the company list
' from FirmaVB, and each list's selection handler clears the other list. ModuleDrucken wraps the
' chosen block in a one-node TreeView inside a ClWordUeber settings object and copies both
' connections into GefGlobales. The Word path passes that object to GefGlobales.WordAusgabe on a
' new thread. The report path runs ModuleReport on the UI thread, which builds two related
' DataTables and hands them, with a table of free labels, to clsBerichteKreieren.SchreibeBericht.
Option Strict Off
Option Explicit On
Imports System.Threading

Public Class frmModuleDrucken

    ''' <summary>
    ''' Set in the constructor to a third of the form width before InitializeComponent runs, so it
    ''' holds the width the form has at that moment; OnPaint passes it on to sbBckCol.
    ''' </summary>
    Private AMIZ As Short


    ''' <summary>
    ''' These public fields are set by the caller and read only in ModuleReport. BildPfad is
    ''' prefixed directly to bitmap file names, so it must end with a path separator. ReportDef and
    ''' UserDocPath go to clsBerichteKreieren, and strMisc and StrLLPfad go to SchreibeBericht.
    ''' </summary>
    Public strMisc As String
    Public StrLLPfad As String
    Public ReportDef As String
    Public UserDocPath As String
    Public BildPfad As String
    ''' <summary>
    ''' Both connections come from the constructor. They must be valid before Load, because Load
    ''' queries them right away.
    ''' </summary>
    Dim FirmaVB As lorreVel.DatenbankVerbindung
    Dim DBVB As lorreVel.DatenbankVerbindung


    ''' <summary>
    ''' Filled in Load and bound as DataSource of the two lists. ModuleReport declares a local
    ''' tblStand that shadows this field.
    ''' </summary>
    Dim tblStand As lorreVel.DBDaten
    Dim tblUnterweis As lorreVel.DBDaten

    ''' <summary>
    ''' Neither property stores anything on the form; both write straight into shared GefGlobales
    ''' values, which ModuleReport later passes to SchreibeBericht.
    ''' </summary>
    Public WriteOnly Property AmsIstScharf As Boolean
        Set(ByVal Value As Boolean)
            GefGlobales.AmsIstScharf = Value
        End Set
    End Property

    Public WriteOnly Property AmsLogoDatei As String
        Set(ByVal Value As String)
            GefGlobales.amsBild = Value
        End Set
    End Property

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        ' The offset scales with gScale. For example, with gScale 1.5 it is 82.5, and CShort
        ' rounds half to even, giving 82.
        Dim X As Single = 55 * GefGlobales.gScale
        lorreVel.modShared.sbBckCol(Me, e, CShort(X), AMIZ, 0, 0)
    End Sub

    Private Sub frmModuleDrucken_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try

            Me.Font = lorreVel.modShared.gFntStd
            TitleLabel.Font = lorreVel.modShared.gFntTtl
            StandardLabel.Font = lorreVel.modShared.gFntStdBld
            UserLabel.Font = lorreVel.modShared.gFntStdBld
            Me.Icon = My.Resources.bdr

            GefGlobales.InitializeDebugPaths(CancelButton.Width)

            ' When pfcCenterFrm returns False, the form falls back to centering on its parent.
            If Not GefGlobales.pfcCenterFrm(Me) Then
                Me.CenterToParent()
            End If

            tblStand = New lorreVel.DBDaten(DBVB)
            ' Loads the standard blocks of Abteilung 2 from DBVB, sorted by name. ModuleDrucken
            ' later reads BausteinNR from the bound DataRowView, not from SelectedValue.
            tblStand.HoleDaten("Select Bausteinname, BausteinNR From Standardbausteine Where Abteilung = " & 2 & " Order by Bausteinname", True)
            StandardModuleList.DataSource = tblStand.Tabelle
            StandardModuleList.DisplayMember = "Bausteinname"
            StandardModuleList.ValueMember = "BausteinNR"
            ' Binding would otherwise preselect the first row. ModuleDrucken's "nothing selected"
            ' check relies on both lists starting at -1.
            StandardModuleList.SelectedIndex = -1

            tblUnterweis = New lorreVel.DBDaten(FirmaVB)
            ' Loads the same columns from the company table over FirmaVB, so the two lists can
            ' hold equal BausteinNR values that mean different blocks.
            tblUnterweis.HoleDaten("Select Bausteinname, BausteinNR From [Standardbausteine Firma] Where Abteilung = " & 2 & " Order by Bausteinname", True)
            UserModuleList.DataSource = tblUnterweis.Tabelle
            UserModuleList.DisplayMember = "Bausteinname"
            UserModuleList.ValueMember = "BausteinNR"
            UserModuleList.SelectedIndex = -1

        Catch ex As Exception
            ' On failure the error is reported and the form still opens, possibly with one or both
            ' lists unbound.
            lorreVel.clsJvErr.jvErr(ex, True, "")
        End Try
    End Sub


    Private Sub btnBericht_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ReportButton.Click
        ModuleDrucken(True)
    End Sub

    Private Sub bntWord_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles WordButton.Click
        ModuleDrucken(False)
    End Sub

    Private Sub btnAbbruch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelButton.Click
        ' Only Cancel sets a DialogResult. The print buttons leave the form open, so several
        ' blocks can be printed in turn.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Public Sub New(Firma As lorreVel.DatenbankVerbindung, DBNEU As lorreVel.DatenbankVerbindung)
        MyBase.New()
        ' Width / 3 is a Double, and Option Strict Off lets it convert implicitly to Short. For
        ' example, a width of 300 gives 100.
        AMIZ = Me.Width / 3
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        FirmaVB = Firma
        DBVB = DBNEU

    End Sub

    Private Sub lblGZeile_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles StandardModuleList.SelectedIndexChanged

        ' Keeps at most one list selected. Setting the other list to -1 fires its handler, but
        ' that handler's condition is then false, so the two handlers never loop.
        If StandardModuleList.SelectedIndex <> -1 Then UserModuleList.SelectedIndex = -1

    End Sub

    Private Sub lblAnwenderModule_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UserModuleList.SelectedIndexChanged

        If UserModuleList.SelectedIndex <> -1 Then StandardModuleList.SelectedIndex = -1

    End Sub

    Private Sub ModuleDrucken(ByVal bericht As Boolean)

        Try
            Dim MySy As Boolean

            ' MySy is True only when neither list has a selection. And evaluates both sides, which
            ' is harmless here.
            MySy = UserModuleList.SelectedIndex = -1 And StandardModuleList.SelectedIndex = -1

            If MySy = True Then

                MsgBox("Es sind keine Module ausgewählt worden!", MsgBoxStyle.Information, "Abbruch")
                Exit Sub
            End If

            Dim MyTN As New TreeNode
            Dim MyKnotenDaten As New ClKnotenInhalt
            Dim MyGefTree As New TreeView
            Dim MyWOL As New ClWordUeber


            ' Thanks to the mutual clearing, exactly one list is selected at this point, so the
            ' Else branch means the company list. SoderA 0 marks a standard block and 1 a company
            ' block. ModuleReport uses SoderA to choose the connection and the tables.
            If UserModuleList.SelectedIndex = -1 And StandardModuleList.SelectedIndex <> -1 Then

                MyKnotenDaten.SoderA = 0
                ' BausteinNR is read as text and converted to Integer for StammNr, which
                ' ModuleReport puts into its SQL filters.
                MyKnotenDaten.StammNr = CType(CType(StandardModuleList.SelectedItem, DataRowView).Item("BausteinNR").ToString, Integer)
                MyKnotenDaten.TypNr = ZeilenTyp.Kategorie
                MyTN.Name = "Kategorie"
                MyTN.Text = StandardModuleList.Text

            Else

                MyKnotenDaten.SoderA = 1
                MyKnotenDaten.StammNr = CType(CType(UserModuleList.SelectedItem, DataRowView).Item("BausteinNR").ToString, Integer)
                MyKnotenDaten.TypNr = ZeilenTyp.Kategorie
                MyTN.Name = "Kategorie"
                MyTN.Text = UserModuleList.Text

            End If

            ' ModuleReport casts every StartKnoten node's Tag back to ClKnotenInhalt, so each node
            ' added here must carry one.
            MyTN.Tag = MyKnotenDaten
            MyGefTree.Nodes.Add(MyTN)

            MyWOL.Ausgabe = GefBuAusgabeTyp.Alle
            MyWOL.Filter = ""
            ' Bestimm is fixed to Kurz in this form. ModuleReport's branches for longer
            ' determinations are therefore not reached from here.
            MyWOL.MitMatrix = RiskRatingCheck.Checked
            MyWOL.Gefname = "Gefährdungsbeurteilung_Standard"
            MyWOL.StartKnoten = MyGefTree.Nodes
            MyWOL.IstGef = False
            MyWOL.Bestimm = Bestimmungsart.Kurz
            ' ModuleReport reads its connections from GefGlobales rather than from the form
            ' fields, so these assignments must come before either output path.
            GefGlobales.DATBAUNEU = DBVB
            GefGlobales.GefVerbindung = FirmaVB
            If bericht = False Then
                GefGlobales.LogoDatei = ""
                GefGlobales.SymboleVerzeichnis = My.Application.Info.DirectoryPath & "\Symbole\"


                ' The thread is a foreground thread by default, so the process stays alive until
                ' the Word output ends. ModuleDrucken returns immediately, and exceptions raised
                ' on that thread are not caught by this Try.
                Dim MyThread As New Thread(AddressOf GefGlobales.WordAusgabe)


                MyThread.Start(MyWOL)
            Else
                ' The report path always passes MitBild True, so FreieLabels gets "Ja".
                ModuleReport(MyWOL, True)
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "")
        End Try

    End Sub

    ''' <summary>
    ''' Sub um einen Word-Report mit dem Modul Report zu erstellen
    ''' </summary>
    ''' <param name="WOL"></param>
    ''' <param name="MitBild"></param>
    Private Sub ModuleReport(ByVal WOL As ClWordUeber, ByVal MitBild As Boolean)
        Try

            Dim OnDat As DataTable
            Dim MyRow As DataRow
            Dim VonTab As DataTable
            Dim BerTab As DataTable

            ' tblVon (DATBAUNEU) answers hazard lookups for standard blocks, and this tblStand
            ' (GefVerbindung) answers them for company blocks. Both are reused for every proposal
            ' row, so VonTab always refers to the latest query.
            Dim tblStand As New lorreVel.DBDaten(GefGlobales.GefVerbindung)
            Dim tblVon As New lorreVel.DBDaten(GefGlobales.DATBAUNEU)
            Dim rowVon As DataRow
            Dim tblGefVon As New lorreVel.DBDaten(GefGlobales.GefVerbindung)

            Dim MyNFS As String
            ' ErlVon spans all nodes of the loop, so a hazard number seen in any block is added to
            ' OnDat only once.
            Dim ErlVon As New List(Of Integer)
            ' Name-value pairs handed to SchreibeBericht. Hashtable.Add throws on a duplicate key,
            ' so each label may be added only once.
            Dim FreieLabels As New Hashtable

            FreieLabels.Add("Titel", "")

            If MitBild Then
                FreieLabels.Add("MitBild", "Ja")
            Else
                FreieLabels.Add("MitBild", "Nein")
            End If

            FreieLabels.Add("Firma", GefGlobales.Unternehmensnahme)
            FreieLabels.Add("Unternehmen", GefGlobales.Unternehmensnahme)
            FreieLabels.Add("EbenenName", WOL.StartKnoten(0).Text)
            FreieLabels.Add("Zaehler", 0)
            FreieLabels.Add("Legende", "")
            FreieLabels.Add("LegendeTitel", "Legende")
            FreieLabels.Add("Erstelldatum", Now.ToShortDateString)

            ' With the risk matrix checked, the header image is the rating preview; otherwise it
            ' is the other bitmap, both under BildPfad.
            If WOL.MitMatrix = True Then MyNFS = BildPfad & "vorschau_bewertungsergebnis.bmp" Else MyNFS = BildPfad & "hausfrau.bmp"
            FreieLabels.Add("BildKopfdaten", MyNFS)

            MyNFS = BildPfad & "schmier.bmp"
            FreieLabels.Add("BildMitteKapitel", MyNFS)

            MyNFS = BildPfad & "Logo.bmp"
            FreieLabels.Add("BildSeitenKopf", MyNFS)

            FreieLabels.Add("BildSeitenFuss", "")

            If WOL.Bestimm = Bestimmungsart.Kurz Then
                FreieLabels.Add("Art", "Kurzbestimmung")
            Else
                FreieLabels.Add("Art", "Standardbestimmung")
            End If

            ' Klasse fuer die Tabellen
            ' Gefährdungszeile
            OnDat = New DataTable("Gefaehrdungen")
            ' OnDat is the parent table. Each row describes one hazard, keyed by
            ' Gef_ab_AbschnittID.
            OnDat.Columns.Add("Gef_lfdNr", Type.GetType("System.String"))

            OnDat.Columns.Add("Gef_GefaehrdungNr", Type.GetType("System.Int32"))
            OnDat.Columns.Add("Gef_ab_SortID", Type.GetType("System.String"))

            OnDat.Columns.Add("Gef_SortID", Type.GetType("System.Int32"))
            OnDat.Columns.Add("Gef_ab_Gefaehrdung", Type.GetType("System.String"))

            OnDat.Columns.Add("Gef_ab_Abschnitt", Type.GetType("System.Int32"))
            OnDat.Columns.Add("Gef_Gefaehrdung", Type.GetType("System.Int32"))

            OnDat.Columns.Add("Gef_ab_AbschnittKNr", Type.GetType("System.String"))
            OnDat.Columns.Add("Gef_ab_AbschnittID", Type.GetType("System.Int32"))


            'BerTab
            BerTab = New DataTable("Berichte2")
            ' BerTab is the child table. It gets one row per printable proposal, linked to its
            ' hazard through AbschnittID.
            BerTab.Columns.Add("Abschnittname", Type.GetType("System.String"))
            BerTab.Columns.Add("NL_Gefaehrdung", Type.GetType("System.String"))
            BerTab.Columns.Add("NLA_Mechanismus", Type.GetType("System.String"))
            BerTab.Columns.Add("Kommentar", Type.GetType("System.String"))
            BerTab.Columns.Add("Situation", Type.GetType("System.String"))
            BerTab.Columns.Add("NLA_Wirkung", Type.GetType("System.String"))
            BerTab.Columns.Add("NLA_Gefaehrdung", Type.GetType("System.String"))
            BerTab.Columns.Add("AbschnittID", Type.GetType("System.Int32"))


            Dim tblDaten2 As lorreVel.DBDaten

            Dim MySSQL2 As String


            For Each MyTN As TreeNode In WOL.StartKnoten
                Dim Aktl As String
                If CType(MyTN.Tag, ClKnotenInhalt).SoderA = 0 Then
                    ' The two queries differ in proposal table and connection but share the join
                    ' through StandardVorschlaege and StandardAbschnitte. Both filter by the block
                    ' number and sort by Reihenfolge, so BerTab rows keep that order.
                    MySSQL2 = "Select [StandardVorschlaege Standard].* " &
                        "From ([StandardVorschlaege Standard] INNER JOIN StandardVorschlaege ON " &
                        "[StandardVorschlaege Standard].LinkVorschlag = StandardVorschlaege.VorschlagNR) inner join " &
                        "[StandardAbschnitte] on [StandardVorschlaege].[LinkAbschnitt] = [StandardAbschnitte].[AbschnittNr] where StandardAbschnitte.LinkBaustein = " & CType(MyTN.Tag, ClKnotenInhalt).StammNr & " Order by StandardVorschlaege.Reihenfolge"
                    tblDaten2 = New lorreVel.DBDaten(GefGlobales.DATBAUNEU)
                    tblDaten2.HoleDaten(MySSQL2)
                Else
                    MySSQL2 = "Select [StandardVorschlaege Firma].* " &
                "From ([StandardVorschlaege Firma] INNER JOIN StandardVorschlaege ON " &
                "[StandardVorschlaege Firma].LinkVorschlag = StandardVorschlaege.VorschlagNR) INNER JOIN " &
                "StandardAbschnitte ON StandardVorschlaege.LinkAbschnitt = StandardAbschnitte.AbschnittNr " &
                "Where StandardAbschnitte.LinkBaustein = " & CType(MyTN.Tag, ClKnotenInhalt).StammNr & " Order by StandardVorschlaege.Reihenfolge"

                    tblDaten2 = New lorreVel.DBDaten(GefGlobales.GefVerbindung)
                    tblDaten2.HoleDaten(MySSQL2)

                End If


                If tblDaten2.AnzahlZeilen > 0 Then
                    For Each MyRow2 As DataRow In tblDaten2.Tabelle.Rows

                        ' Rows whose Gefährdung text starts with "Abschnitt", and rows with a null
                        ' Fuss, produce no report row.
                        If MyRow2("Gefährdung").ToString.StartsWith("Abschnitt") = False Then

                            If MyRow2("Fuss") IsNot DBNull.Value Then
                                Dim NewGZ = BerTab.NewRow

                                Aktl = MyRow2("Gefährdung").ToString
                                ' Line breaks become spaces. For example, "Lärm" CrLf "Halle"
                                ' becomes "Lärm Halle".
                                Aktl = Aktl.Replace(vbCrLf, " ")
                                NewGZ("Abschnittname") = Aktl
                                NewGZ("NLA_Mechanismus") = ""
                                NewGZ("NLA_Wirkung") = ""
                                NewGZ("NLA_Gefaehrdung") = ""


                                Dim AktMech = "", Kommentar As String
                                ' Fuss must parse as an Integer. A non-numeric value throws, and
                                ' the outer Catch then ends the whole report.
                                Kommentar = GefGlobales.HoleKommentarzurAusgabe(Integer.Parse(MyRow2("Fuss").ToString), CType(MyTN.Tag, ClKnotenInhalt).SoderA, "", AktMech, WOL.Bestimm)

                                NewGZ("Kommentar") = Kommentar

                                NewGZ("NL_Gefaehrdung") = ""


                                ' With the Kurz setting, a standard row's Situation stays DBNull,
                                ' while a company row takes its own Situation text. Only longer
                                ' settings prefix a non-empty AktMech plus a space; for example,
                                ' "Lärm" and "Halle A" give "Lärm Halle A".
                                If CType(MyTN.Tag, ClKnotenInhalt).SoderA = 0 Then
                                    If WOL.Bestimm > Bestimmungsart.Kurz Then NewGZ("Situation") = AktMech

                                Else

                                    Dim TmpStat = MyRow2("Situation")

                                    TmpStat = TmpStat.ToString.Replace(vbCrLf, " ")

                                    If WOL.Bestimm > Bestimmungsart.Kurz Then
                                        If AktMech <> "" Then
                                            NewGZ("Situation") = AktMech & " " & TmpStat.ToString
                                        Else
                                            NewGZ("Situation") = TmpStat.ToString
                                        End If

                                    Else

                                        NewGZ("Situation") = TmpStat.ToString
                                    End If


                                End If

                                NewGZ("AbschnittID") = MyRow2("Abschnitt")
                                BerTab.Rows.Add(NewGZ)

                                Dim SQL As String


                                If CType(MyTN.Tag, ClKnotenInhalt).SoderA = 0 Then
                                    SQL = "Select LastOf(NL_Gefaehrdung.NLGefaehrdung_BNR) as NLGeef From NL_Gefaehrdung "
                                    ' Looks up the hazard for this proposal's Bewertung number,
                                    ' which is inserted into the SQL as text.
                                    SQL = SQL & "Where BewertNR = " & MyRow2("Bewertung").ToString & ";"
                                    tblVon.HoleDaten(SQL, , False)
                                    VonTab = tblVon.Tabelle

                                Else
                                    SQL = " SELECT LastOf([Gewerk - Gefährdung].NLGefaehrdung_BNR) as NLgeef FROM [Gewerk - Gefährdung] "
                                    SQL = SQL & "Where BewertNR = " & MyRow2("Bewertung").ToString & ";"
                                    tblStand.HoleDaten(SQL, , False)
                                    VonTab = tblStand.Tabelle

                                End If

                                ' Without a hazard row, the BerTab row added above stays without a
                                ' parent.
                                If VonTab.Rows.Count > 0 Then

                                    rowVon = VonTab.Rows(0)

                                    If ErlVon.Contains(Integer.Parse(rowVon("NLGerfaehrdung_BNR").ToString)) = False Then

                                        MyRow = OnDat.NewRow

                                        MyRow("Gef_lfdNr") = rowVon("NLGefahrLfNr")
                                        MyRow("Gef_GefaehrdungNr") = rowVon("Gefaehrdung_NR")
                                        MyRow("Gef_ab_SortID") = rowVon("ab_SortID")
                                        MyRow("Gef_SortID") = rowVon("SortID")
                                        MyRow("Gef_ab_Gefaehrdung") = rowVon("ab_Gefaehrdung")
                                        MyRow("Gef_Gefaehrdung") = rowVon("Gefahr_Text")
                                        MyRow("Gef_ab_AbschnittKNr") = rowVon("ab_AbschnittKNr")
                                        MyRow("Gef_ab_AbschnittID") = rowVon("NLGerfaehrdung_BNR")
                                        ' Gef_ab_Abschnitt defaults to 4. Only when exactly one
                                        ' matching row exists within the same block is that row's
                                        ' Abschnitt taken; zero or several matches keep 4.
                                        tblGefVon.HoleDaten("Select BEtext, Abschnitt from Abschnitte where It = " & MyRow("Gef_Gefaehrdung").ToString & " and LinkBaustein = " & CType(MyTN.Tag, ClKnotenInhalt).StammNr, , False)
                                        MyRow("Gef_ab_Abschnitt") = 4
                                        If tblGefVon.AnzahlZeilen = 1 Then
                                            MyRow("Gef_ab_Abschnitt") = tblGefVon.Tabelle.Rows(0).Item("Abschnitt")
                                        End If

                                        OnDat.Rows.Add(MyRow)

                                        ErlVon.Add(Integer.Parse(rowVon("NLGerfaehrdung_BNR").ToString))

                                    End If

                                End If

                            End If


                        End If


                    Next ' MyRow2
                End If


            Next
            ' The check counts only BerTab. OnDat rows alone never lead to a report.
            If BerTab.Rows.Count = 0 Then
                MsgBox("Es sind leider keine auszugebenden Daten vorhanden." & vbCrLf & "Der Ausdruck wird abgebrochen.", MsgBoxStyle.Information, "Abbruch")
                Exit Sub
            End If


            Dim cwb As New lorreVel.clsBerichteKreieren(ReportDef, UserDocPath)

            Dim dsDat As New System.Data.DataSet()

            '' Die Klassenobjekte den Tabellen zuweisen
            dsDat.Tables.Add(BerTab)
            ' BER_DAT makes OnDat the parent and BerTab the child. Relations.Add by default also
            ' adds a unique constraint on Gef_ab_AbschnittID and a foreign key on AbschnittID. It
            ' is added here without these constraints, so a child row without a parent is kept. The ErlVon check
            ' keeps the parent values unique.
            dsDat.Tables.Add(OnDat)


            '' Und die Relationen zwischen den Tabellen erstellen
            dsDat.Relations.Add("BER_DAT", OnDat.Columns("Gef_ab_AbschnittID"), BerTab.Columns("AbschnittID"), False)


            ' The relation name tells the report how the parent and child tables link. The logo
            ' image is fetched from the company connection on every call.
            cwb.SchreibeBericht(dsDat, "BER_DAT", FreieLabels,
                                strMisc, StrLLPfad,
                                GefGlobales.GefVerbindung,
                                lorreVel.JVDB.HoleLogoAlsBild(GefGlobales.GefVerbindung), False, "", GefGlobales.AmsIstScharf, GefGlobales.amsBild, "", 0, False)
            ' The relations are cleared only after a successful write; if SchreibeBericht throws,
            ' control jumps to the Catch instead.
            dsDat.Relations.Clear()

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "")
        End Try

    End Sub

    Private Sub frmModuleDrucken_KeyUp(eventSender As Object, eventArgs As KeyEventArgs) Handles Me.KeyUp
        Select Case eventArgs.KeyCode

            Case Keys.F1
                ' F1 opens the help document at the named destination for this form.
                Call lorreVel.Hilfe.pdfNamedDest("module_Drucken")

        End Select
        ' Escape closes the form without setting a DialogResult.
        If eventArgs.KeyCode = Keys.Escape Then Me.Close()


    End Sub

    Private Sub picF1_Click(eventSender As Object, eventArgs As EventArgs) Handles HeaderPicture.Click
        Try
            MsgBox(gWSE_Info_Label_Ueber, , gC_Ueberschrift)
        Catch exc As Exception
            lorreVel.clsJvErr.jvErr(exc, True, "")
        End Try


    End Sub

    Private Sub chkRisikoBewertung_CheckedChanged(sender As Object, e As EventArgs) Handles RiskRatingCheck.CheckedChanged

    End Sub

    Private Sub frmModuleDrucken_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim t = GefGlobales.gScale
        Dim faktor As Single = 1.0!

        If t > faktor Then
            ' Runs after Load, when the layout is final. Only when gScale exceeds 1 are both list
            ' heights divided by it; for example, 200 at 1.25 becomes 160. At or below 1 the
            ' heights stay unchanged.
            StandardModuleList.Height = StandardModuleList.Height / GefGlobales.gScale
        Else
            Exit Sub
        End If
        UserModuleList.Height = UserModuleList.Height / GefGlobales.gScale

    End Sub
End Class
