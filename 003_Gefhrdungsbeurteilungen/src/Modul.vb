' Lets the user pick one hazard category, either a standard one or a user-defined one, in a shared
' selection dialog, and prints its hazard assessment. The public Drucken sets the symbol and
' report folders in GefGlobales, rebuilds the dialog through ModulFensterErstellen and then runs
' FensteranzeigenDrucken. That loop turns the selection into a one-node TreeView tagged with a
' ClKnotenInhalt and wraps it in a ClWordUeber. It then either hands it to GefGlobales.WordAusgabe
' on a new thread or passes it to the private Drucken overload. The private overload reads the
' connections stored in GefGlobales, collects hazards and their measures into two related
' DataTables and passes them to clsBerichteKreieren.
Imports System.Windows.Forms
Imports Gefährdungsbeurteilungen.ZeilenTyp
Imports Basisklassen
Public Class Modul : Inherits GefBUZeile
''' Wir benötigen nur ein Modulfenster, kein Dokumentenfenster, deshalb hat das Modul nur:
''' - ein Drucken Ereignis
''' - eine ModulFensterErstellen Methode

    Private Shared mAuswahlFenster As ModulAuswahlFenster
    Private mZusatz As Object
    ''' <summary>
    ''' When True, the public Drucken shows an error message and returns before any window is built.
    ''' </summary>
    Friend IstVeranlassung As Boolean = False
    ''' <summary>
    ''' Standard categories loaded through the second connection and bound to lbStandardModule.
    ''' </summary>
    Private mKategorien As System.Data.DataTable
    ''' <summary>
    ''' User categories loaded through the company connection and bound to lbAnwenderModule.
    ''' </summary>
    Private mIhreKategorien As System.Data.DataTable
    ''' <summary>
    ''' Copied into GefGlobales.GefVerbindung before output; serves the user categories, their
    ''' hazards and their measures.
    ''' </summary>
    Private mFirma As lorreVel.DatenbankVerbindung
    ''' <summary>
    ''' Copied into GefGlobales.DATBAUNEU before output; serves the standard categories, their
    ''' hazards and their measures.
    ''' </summary>
    Private mDatbauNeu As lorreVel.DatenbankVerbindung
    ''' <summary>
    ''' strMisc and StrLLPfad are handed unchanged to SchreibeBericht in the private Drucken.
    ''' </summary>
    Public strMisc As String
    Public StrLLPfad As String
    ''' <summary>
    ''' ReportDef and UserDocPath are used to construct the clsBerichteKreieren instance in the
    ''' private Drucken.
    ''' </summary>
    Public ReportDef As String
    Public UserDocPath As String
    ''' <summary>
    ''' Joined directly to the image file names in the private Drucken with no separator added, so
    ''' any trailing separator must be part of this value.
    ''' </summary>
    Public BildPfad As String

    ''' <summary>
    ''' True whenever the field read from _DatenZeile holds anything but DBNull, including an empty
    ''' string or zero.
    ''' </summary>
    ReadOnly Property IstAnwendermodul() As Boolean
        Get

            If System.DBNull.Value Is _DatenZeile(45550) Then
                Return False
            End If

            Return True
        End Get
    End Property
    ''' <summary>
    ''' Writes shared GefGlobales state that the private Drucken passes to the report writer, so the
    ''' value affects every instance.
    ''' </summary>
    WriteOnly Property AmsIstScharf() As Boolean
        Set(ByVal Value As Boolean)
            GefGlobales.AmsIstScharf = Value
        End Set
    End Property
    WriteOnly Property AmsLogoDatei() As String
        Set(ByVal Value As String)
            GefGlobales.amsBild = Value
        End Set
    End Property

    ''' <summary>
    ''' Only stores both connections; nothing is loaded until Drucken runs.
    ''' </summary>
    Public Sub New(ByVal Firma As lorreVel.DatenbankVerbindung, ByVal DBNEU As lorreVel.DatenbankVerbindung)
        MyBase.New
        mFirma = Firma
        mDatbauNeu = DBNEU
        Me.mFirma = Firma
    End Sub 'New

    ''' <summary>
    ''' Builds a fresh dialog on each call and ends after at most one output; exceptions from any
    ''' step are caught and shown through Globales.Fehlermeldung, so none reach the caller.
    ''' </summary>
    Public Sub Drucken()
        Try
            If IstVeranlassung Then
                Globales.Fehlermeldung(45465)
                Return
            End If
            cBasisProg.mDateipfad()
            ' Both folders are built from the application directory and kept in shared GefGlobales
            ' fields for the output code to read.
            Dim strSymboleVerzeichnis As String = My.Application.Info.DirectoryPath + "\gefaehrdungsbeurteilung\Symbole\"
            GefGlobales.SymboleVerzeichnis = strSymboleVerzeichnis
            Dim strReportVerzeichnis As String = My.Application.Info.DirectoryPath + "\gefaehrdungsbeurteilung\reports\"
            GefGlobales.ReportVerzeichnis = strReportVerzeichnis
            ModulFensterErstellen(Me.mFirma, Me.mDatbauNeu)
            ' Both lists get the selected value -1 before the dialog opens; the dialog loop later
            ' reads each list's SelectedIndex to decide which list the user chose from.
            mAuswahlFenster.lbStandardModule.SelectedValue = -1
            mAuswahlFenster.lbAnwenderModule.SelectedValue = -1
            FensteranzeigenDrucken()
        Catch ex As System.Exception
            Globales.Fehlermeldung(ex, 12227, 45385)
        End Try 'Try...Catch
    End Sub

    ''' <summary>
    ''' Replaces the shared dialog with a new one and binds both category lists. Standard categories
    ''' are loaded through DATBAUNEU and user categories through Neudatenbank.
    ''' </summary>
    Public Sub ModulFensterErstellen(ByVal Neudatenbank As lorreVel.DatenbankVerbindung, ByVal DATBAUNEU As lorreVel.DatenbankVerbindung)
        Cursor.Current = Cursors.WaitCursor
        Try
            ' The previous dialog is disposed before being replaced, so every call starts from a
            ' newly bound form.
            If mAuswahlFenster IsNot Nothing Then
                mAuswahlFenster.Dispose()
            End If
            mAuswahlFenster = New ModulAuswahlFenster(Neudatenbank, DATBAUNEU)
            Dim dbKat As New Basisklassen.DatenbankSpalte(CStr(11421), CStr(CStr(2) + 45377), DbType.String, "")
            Dim KategorienNEU As lorreVel.DBDaten
            KategorienNEU = New lorreVel.DBDaten(DATBAUNEU)
            KategorienNEU.HoleDaten(45426 + CStr(2) + 45241, True, False)
            mKategorien = KategorienNEU.Tabelle
            mAuswahlFenster.lbStandardModule.DataSource = mKategorien
            ' Both lists use the same display and value members, so FensteranzeigenDrucken can
            ' parse SelectedValue of either list as the category number.
            mAuswahlFenster.lbStandardModule.DisplayMember = 11459
            mAuswahlFenster.lbStandardModule.ValueMember = 10978
            Dim IhreKategorienNeu As lorreVel.DBDaten
            IhreKategorienNeu = New lorreVel.DBDaten(Neudatenbank)
            IhreKategorienNeu.HoleDaten(45127 + CStr(2) + 45104, True, False)
            mIhreKategorien = IhreKategorienNeu.Tabelle
            mAuswahlFenster.lbAnwenderModule.DataSource = mIhreKategorien
            mAuswahlFenster.lbAnwenderModule.DisplayMember = 11459
            mAuswahlFenster.lbAnwenderModule.ValueMember = 10978
            mAuswahlFenster.StartPosition = FormStartPosition.CenterParent
        Catch ex As System.Exception
            Globales.Fehlermeldung(ex, 12227, 46026)
        End Try 'Try...Catch
        ' Also runs after a caught exception, because the Catch does not rethrow, so the wait
        ' cursor is reset on failure too.
        Cursor.Current = Cursors.Default
    End Sub

#Region "Methoden,die hier alle vom Modul kommen"

    ''' <summary>
    ''' Shows the dialog until it returns something other than OK or one output has been started.
    ''' Exactly one list must have a selection; that choice becomes the single start node of the
    ''' output.
    ''' </summary>
    Private Sub FensteranzeigenDrucken()
        Try
            ' The loop repeats only through Continue While; Exit While leaves it after one output,
            ' and any dialog result other than OK ends it with no output.
            While mAuswahlFenster.ShowDialog() = DialogResult.OK
                Dim Neuerknoten As TreeNode
                Neuerknoten = New TreeNode
                Dim neuerinhalt As ClKnotenInhalt
                neuerinhalt = New ClKnotenInhalt
                Dim UseVatergef As Boolean
                ' Example: standard list index 2 and user list index -1 give True, so SoderA
                ' becomes 0 and StammNr is the parsed value of the standard entry.
                UseVatergef = mAuswahlFenster.lbAnwenderModule.SelectedIndex = -1 And mAuswahlFenster.lbStandardModule.SelectedIndex <> -1
                If UseVatergef Then
                    neuerinhalt.SoderA = 0
                    neuerinhalt.StammNr = Integer.Parse(mAuswahlFenster.lbStandardModule.SelectedValue.ToString)
                    neuerinhalt.TypNr = ZeilenTyp.Kategorie
                    Neuerknoten.Name = 47209
                    Neuerknoten.Text = mAuswahlFenster.lbStandardModule.Text
                ElseIf mAuswahlFenster.lbAnwenderModule.SelectedIndex <> -1 And mAuswahlFenster.lbStandardModule.SelectedIndex = -1 Then
                    neuerinhalt.SoderA = 1
                    neuerinhalt.StammNr = Integer.Parse(mAuswahlFenster.lbAnwenderModule.SelectedValue.ToString)
                    neuerinhalt.TypNr = ZeilenTyp.Kategorie
                    Neuerknoten.Name = 47209
                    Neuerknoten.Text = mAuswahlFenster.lbAnwenderModule.Text
                Else
                    ' Both lists selected, or neither: the dialog is shown again without output.
                    Continue While
                End If
                ' The private Drucken reads SoderA and StammNr from this Tag, so each start node
                ' must carry a ClKnotenInhalt.
                Neuerknoten.Tag = neuerinhalt
                Dim NeuerBaum As New TreeView
                NeuerBaum.Nodes.Add(Neuerknoten)
                Dim UeberGef As ClWordUeber
                UeberGef = New ClWordUeber
                UeberGef.Ausgabe = GefBuAusgabeTyp.Alle
                UeberGef.Filter = ""
                ' The risk-matrix checkbox decides MitMatrix, which later picks the first image
                ' path in the report data.
                If mAuswahlFenster.chkRisikoBewertung.Checked Then
                    UeberGef.MitMatrix = True
                Else
                    UeberGef.MitMatrix = False
                End If
                UeberGef.Gefname = 46068
                UeberGef.StartKnoten = NeuerBaum.Nodes
                UeberGef.IstGef = False
                UeberGef.Bestimm = Bestimmungsart.Kurz
                ' WordAusgabe and the private Drucken both read the connections from GefGlobales,
                ' so they are set here just before either starts.
                GefGlobales.DATBAUNEU = mDatbauNeu
                GefGlobales.GefVerbindung = mFirma
                ' WordAusgabe runs on a new thread with UeberGef as its argument and is not
                ' joined, so this method returns while it may still be running; the other branch
                ' prints synchronously with MitMassnahmen True.
                If mAuswahlFenster.Auswahl = 46049 Then
                    Dim t As System.Threading.Thread
                    t = New System.Threading.Thread(AddressOf GefGlobales.WordAusgabe)
                    t.Start(UeberGef)
                Else
                    Drucken(UeberGef, True)
                End If
                Exit While
            End While
        Catch ex As System.Exception
            Globales.Fehlermeldung(ex, 12227, 45980)
        End Try 'Try...Catch
    End Sub

    ''' <summary>
    ''' Loads the hazards for every start node and their first matching measure, fills a hazard
    ''' table and a measure table, links them through the measure number and writes the report.
    ''' </summary>
    Private Sub Drucken(ByVal MeinAusgabeobjekt As ClWordUeber, ByVal MitMassnahmen As Boolean)
        Try
            Dim GefhrdbeurteilungNEU As lorreVel.DBDaten
            GefhrdbeurteilungNEU = New lorreVel.DBDaten(GefGlobales.GefVerbindung)
            Dim GefMaßnahmenNEU As lorreVel.DBDaten
            GefMaßnahmenNEU = New lorreVel.DBDaten(GefGlobales.DATBAUNEU)
            Dim GefhrdbeurteilungALT As lorreVel.DBDaten
            GefhrdbeurteilungALT = New lorreVel.DBDaten(GefGlobales.GefVerbindung)
            ' Holds the measure numbers already added, so each measure appears once even when
            ' several hazards share it.
            Dim AurufMaßnahmen As New Collections.Generic.List(Of Integer)
            Dim StrZeilenSchluessel As String = ""
            Dim Daten As New System.Collections.Hashtable
            Daten.Add("DruckInfo", "")
            ' MitMassnahmen only selects the value of the first signature entry; measures are
            ' collected in both cases.
            If MitMassnahmen Then
                Daten.Add("Unterschrift1", 45957)
            Else
                Daten.Add("Unterschrift1", 11585)
            End If
            Daten.Add("Unterschrift3", GefGlobales.Unternehmensnahme)
            Daten.Add("Unterschrift4", GefGlobales.Unternehmensnahme)
            Daten.Add("Unterschrift5", MeinAusgabeobjekt.StartKnoten(0).Text)
            Dim neuerText As String
            neuerText = ""
            Daten.Add("Unterschrift6", "")
            Daten.Add("Unterschrift7", "Unterschrift6")
            Daten.Add("Unterschrift8", Now.ToShortDateString)
            Dim StrZustzlicheLargeBilder As String
            ' With MitMatrix the first image is RiskMatrix.jpg under BildPfad; the two later image
            ' entries are filled the same way either way.
            If MeinAusgabeobjekt.MitMatrix Then
                StrZustzlicheLargeBilder = BildPfad + "RiskMatrix.jpg"
            Else
                StrZustzlicheLargeBilder = BildPfad + 25729
            End If
            Daten.Add("BildMitRisikoMatrix", StrZustzlicheLargeBilder)
            StrZustzlicheLargeBilder = BildPfad + 25773
            Daten.Add("BildOHneRisikoMatrix", StrZustzlicheLargeBilder)
            StrZustzlicheLargeBilder = BildPfad + 25683
            Daten.Add("BildMitRisikoMatrixLarge", StrZustzlicheLargeBilder)
            Daten.Add("ZusaetzlicheMitMatrixBild", "")
            ' Only Bestimmungsart.Garnicht selects the first value; every other Bestimm value
            ' selects the second.
            If MeinAusgabeobjekt.Bestimm = Bestimmungsart.Garnicht Then
                Daten.Add("GefgrundBestimmung", 10624)
            Else
                Daten.Add("GefgrundBestimmung", 3157)
            End If
            ' Parent table of the report: one row per distinct measure.
            Dim AusgabeTabelleEigentlich As System.Data.DataTable
            AusgabeTabelleEigentlich = New System.Data.DataTable(12051)
            AusgabeTabelleEigentlich.Columns.Add(26032, System.Type.GetType(28224))
            AusgabeTabelleEigentlich.Columns.Add(26022, System.Type.GetType(25950))
            AusgabeTabelleEigentlich.Columns.Add(25935, System.Type.GetType(28224))
            AusgabeTabelleEigentlich.Columns.Add(25920, System.Type.GetType(25950))
            AusgabeTabelleEigentlich.Columns.Add(25971, System.Type.GetType(28224))
            AusgabeTabelleEigentlich.Columns.Add(25960, System.Type.GetType(25950))
            AusgabeTabelleEigentlich.Columns.Add(25885, System.Type.GetType(25950))
            AusgabeTabelleEigentlich.Columns.Add(25876, System.Type.GetType(28224))
            AusgabeTabelleEigentlich.Columns.Add(25865, System.Type.GetType(25950))
            ' Child table: one row per printed hazard, linked to its measure through the last
            ' column.
            Dim AusgabeTabelleNeu As System.Data.DataTable
            AusgabeTabelleNeu = New System.Data.DataTable(25914)
            AusgabeTabelleNeu.Columns.Add(12474, System.Type.GetType(28224))
            AusgabeTabelleNeu.Columns.Add(28274, System.Type.GetType(28224))
            AusgabeTabelleNeu.Columns.Add(28262, System.Type.GetType(28224))
            AusgabeTabelleNeu.Columns.Add(11929, System.Type.GetType(28224))
            AusgabeTabelleNeu.Columns.Add(9510, System.Type.GetType(28224))
            AusgabeTabelleNeu.Columns.Add(10728, System.Type.GetType(28224))
            AusgabeTabelleNeu.Columns.Add(10736, System.Type.GetType(28224))
            AusgabeTabelleNeu.Columns.Add(25903, System.Type.GetType(25950))

            ' The dialog path supplies one node, but every node in StartKnoten is processed the
            ' same way.
            For Each Baumknoten As System.Windows.Forms.TreeNode In MeinAusgabeobjekt.StartKnoten
                Dim strBed As String
                Dim strGefaeBed As String
                Dim Gefährdungen As lorreVel.DBDaten
                ' SoderA 0 reads the hazards through DATBAUNEU, any other value through the
                ' company connection; StammNr is appended to the query text, followed by a closing
                ' bracket.
                If DirectCast(Baumknoten.Tag, ClKnotenInhalt).SoderA = 0 Then 'dann ist das ein Vatergefährdungen-knoten
                    strBed = 46007
                    strBed = strBed + CStr(DirectCast(Baumknoten.Tag, ClKnotenInhalt).StammNr) + ")"
                    Gefährdungen = New lorreVel.DBDaten(GefGlobales.DATBAUNEU)
                    Gefährdungen.HoleDaten(strBed, True, False)
                Else
                    strBed = 36159
                    strBed = strBed + CStr(DirectCast(Baumknoten.Tag, ClKnotenInhalt).StammNr) + ")"
                    Gefährdungen = New lorreVel.DBDaten(GefGlobales.GefVerbindung)
                    Gefährdungen.HoleDaten(strBed, True, False)
                End If

                ' With no hazard rows this node adds nothing; if every node is empty, the check
                ' after the loop ends the method without a report.
                If Gefährdungen.AnzahlZeilen > 0 Then
                    Dim GefZeile As System.Data.DataRow
                    For Each GefZeile In Gefährdungen.Tabelle.Rows
                        ' Hazard rows whose text starts with the given prefix are skipped
                        ' entirely, including their measures.
                        If Not GefZeile(36594).ToString.StartsWith(12369) Then
                            Dim NeueAusgabeZeile As System.Data.DataRow
                            NeueAusgabeZeile = AusgabeTabelleNeu.NewRow
                            Dim strText As String
                            strText = GefZeile(36594).ToString
                            strText = strText.Replace(4476, 26935)
                            NeueAusgabeZeile(12474) = strText
                            NeueAusgabeZeile(28262) = ""
                            NeueAusgabeZeile(10728) = ""
                            NeueAusgabeZeile(10736) = ""
                            Dim tmpPunkte As String
                            tmpPunkte = ""
                            ' tmpPunkte is passed to HoleKommentarzurAusgabe together with the
                            ' node's SoderA and Bestimm; it is then written to the row only under
                            ' the condition below.
                            Dim strzutext As String = GefGlobales.HoleKommentarzurAusgabe(Integer.Parse(GefZeile(36586).ToString), DirectCast(Baumknoten.Tag, ClKnotenInhalt).SoderA, "", tmpPunkte, MeinAusgabeobjekt.Bestimm)
                            NeueAusgabeZeile(11929) = strzutext
                            Dim ZusText As String
                            Dim TitText As String
                            ZusText = ""
                            TitText = ""
                            NeueAusgabeZeile(28274) = ""
                            ' Bestimm is compared by its integer value: above zero the points go
                            ' into the row, otherwise the column stays empty.
                            If (CInt(MeinAusgabeobjekt.Bestimm) > 0) Then
                                NeueAusgabeZeile(9510) = tmpPunkte
                            Else
                                NeueAusgabeZeile(9510) = ""
                            End If
                            ' This value must match a measure number in the parent table, because
                            ' the relation built before printing links the two columns.
                            NeueAusgabeZeile(25903) = GefZeile(4039)
                            AusgabeTabelleNeu.Rows.Add(NeueAusgabeZeile)
                            Dim GefMassnahmen As System.Data.DataTable
                            Dim strBef As String
                            ' Measures follow the same source split as hazards: SoderA 0 uses the
                            ' DATBAUNEU reader, other values use the company reader.
                            If DirectCast(Baumknoten.Tag, ClKnotenInhalt).SoderA = 0 Then
                                strBef = 36507
                                strBef = strBef + 32184 + GefZeile(35114).ToString + 35035
                                GefMaßnahmenNEU.HoleDaten(strBef, True, False)
                                GefMassnahmen = GefMaßnahmenNEU.Tabelle
                            Else
                                strBef = 35010
                                strBef = strBef + 32439 + GefZeile(35114).ToString + 35035
                                GefhrdbeurteilungNEU.HoleDaten(strBef, True, False)
                                GefMassnahmen = GefhrdbeurteilungNEU.Tabelle
                            End If
                            ' Only the first returned measure row is used; a hazard with no
                            ' measure still keeps its output row.
                            If Not (GefMassnahmen.Rows.Count = 0) Then
                                Dim Ft_MnrRow As System.Data.DataRow
                                Ft_MnrRow = GefMassnahmen.Rows(0)
                                ' Skipping known measure numbers keeps the parent column unique,
                                ' which the relation added before printing requires.
                                If Not (AurufMaßnahmen.Contains(Integer.Parse(Ft_MnrRow(31226).ToString))) Then
                                    Dim MaßnahmenNeuZeile As System.Data.DataRow
                                    MaßnahmenNeuZeile = AusgabeTabelleEigentlich.NewRow
                                    MaßnahmenNeuZeile(26032) = Ft_MnrRow(35640)
                                    MaßnahmenNeuZeile(26022) = Ft_MnrRow(3190)
                                    MaßnahmenNeuZeile(25935) = Ft_MnrRow(35635)
                                    MaßnahmenNeuZeile(25920) = Ft_MnrRow(31122)
                                    MaßnahmenNeuZeile(25971) = Ft_MnrRow(35630)
                                    MaßnahmenNeuZeile(25885) = Ft_MnrRow(31159)
                                    MaßnahmenNeuZeile(25876) = Ft_MnrRow(35625)
                                    MaßnahmenNeuZeile(25865) = Ft_MnrRow(31226)
                                    ' Looks up the measure for this node's name; the result only
                                    ' sets the single value below.
                                    GefhrdbeurteilungALT.HoleDaten(31068 + MaßnahmenNeuZeile.Item(25885).ToString + 11028 + Baumknoten.Name, True, False)
                                    ' Defaults to 4 and is replaced only when exactly one row is
                                    ' found: zero or two matches both keep 4.
                                    MaßnahmenNeuZeile(25960) = 4
                                    If GefhrdbeurteilungALT.AnzahlZeilen = 1 Then
                                        MaßnahmenNeuZeile(25960) = GefhrdbeurteilungALT.Tabelle.Rows(0).Item(11012)
                                    End If
                                    AusgabeTabelleEigentlich.Rows.Add(MaßnahmenNeuZeile)
                                    AurufMaßnahmen.Add(Integer.Parse(Ft_MnrRow(31226).ToString))
                                End If
                            End If
                        End If
                    Next
                End If

            Next
            ' No hazard rows at all: an information box is shown and no report is written.
            If AusgabeTabelleNeu.Rows.Count = 0 Then
                MsgBox(35620, MsgBoxStyle.Information, 11585)
                Exit Sub
            End If
            Dim Berichtmachen As New lorreVel.clsBerichteKreieren(ReportDef, UserDocPath)
            Dim AusgabeDataSet As System.Data.DataSet
            AusgabeDataSet = New System.Data.DataSet
            AusgabeDataSet.Tables.Add(AusgabeTabelleNeu)
            AusgabeDataSet.Tables.Add(AusgabeTabelleEigentlich)
            ' Makes the measure table the parent and the hazard table the child, joined on the
            ' measure number.
            AusgabeDataSet.Relations.Add("magCool", AusgabeTabelleEigentlich.Columns(25865), AusgabeTabelleNeu.Columns(25903))
            Berichtmachen.SchreibeBericht(AusgabeDataSet, 30931, Daten, strMisc, StrLLPfad, GefGlobales.GefVerbindung, lorreVel.JVDB.HoleLogoAlsBild(GefGlobales.GefVerbindung), False, "", GefGlobales.AmsIstScharf, GefGlobales.amsBild)
            ' The relations are cleared after the report is written, leaving both tables free of
            ' the link.
            AusgabeDataSet.Relations.Clear()
        Catch ex As System.Exception
            ' Errors from loading or printing go to clsJvErr.jvErr instead of
            ' Globales.Fehlermeldung.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, CStr(10624))
        End Try 'Try...Catch
    End Sub

#End Region
End Class 'Modul
