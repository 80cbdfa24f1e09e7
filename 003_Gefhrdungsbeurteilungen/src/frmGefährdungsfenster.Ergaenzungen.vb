' Methoden, die die Teile des Gefährdungsfensters aufrufen und keiner von ihnen schreibt, nach ihren
' Aufrufern, Namen und den Nachbarmethoden geschrieben.
Imports System.Data.Common
Imports System.IO
Imports lorreVel

Partial Public Class frmGefährdungsfenster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Anfang der Texte von Maßnahmen, die nur im Baum stehen, solange sie ausgefüllt sind. SaveAllMeasures
    ''' prüft für dieselbe Regel denselben Text.
    ''' </summary>
    Private ReadOnly gefmeldungsunterkategorie As String = StringTable.aya(55621)

#Region "Laden"

    ''' <summary>
    ''' Zeigt den Namen der Beurteilung im Kopf des Fensters und merkt ihn als Unternehmensnamen für die
    ''' Berichte.
    ''' </summary>
    Private Sub checkUnternehmensname(ByVal name As String)
        lblUnternehmensname.Text = name
        Unternehmensnahme = name
    End Sub

    ''' <summary>
    ''' Liest die Mitarbeiter und Nachunternehmer für die beiden Auswahllisten: jeweils die der aktuellen
    ''' Beurteilung und alle (Tabellen MitarbeiterBU und SubunternehmerBU wie in Ausgabe, ohne gelöschte),
    ''' dazu zu jedem Namen seine Nummer, die beim Speichern einer Maßnahme mitgeschrieben wird.
    ''' </summary>
    Private Sub txtSuchFeld()
        Try
            _mitarbeiterListe.Clear()
            _mitarbeiterListeAlle.Clear()
            _firstFieldCodes.Clear()
            _codeList.Clear()
            _labelList.Clear()
            _codeIndex.Clear()

            ' Die Spalte für gelöschte Zeilen heißt je nach Datenbank anders.
            Dim gelöscht As String = "geloescht"
            If GefVerbindung.DBType.ToUpper = "SQL" Then gelöscht = "Entwurf"

            Dim db As New lorreVel.DBDaten(GefVerbindung)
            db.HoleDaten("SELECT * FROM MitarbeiterBU WHERE " & gelöscht & " = 0", True, False)
            For Each zeile As DataRow In db.Tabelle.Rows
                Dim name As String = zeile("Mitarbeiter").ToString
                If name = "" Then Continue For
                If Not _mitarbeiterListeAlle.Contains(name) Then _mitarbeiterListeAlle.Add(name)
                If zeile("GBU_ID").ToString = AktuelleGefBUNr.ToString AndAlso Not _mitarbeiterListe.Contains(name) Then _mitarbeiterListe.Add(name)
                If Not _firstFieldCodes.ContainsKey(name) Then _firstFieldCodes.Add(name, CInt(zeile("ID")))
            Next

            db.HoleDaten("SELECT * FROM SubunternehmerBU", True, False)
            For Each zeile As DataRow In db.Tabelle.Rows
                Dim name As String = zeile("Unternehmen").ToString
                If name = "" Then Continue For
                If Not _codeList.Contains(name) Then _codeList.Add(name)
                If zeile("GBU_ID").ToString = AktuelleGefBUNr.ToString AndAlso Not _labelList.Contains(name) Then _labelList.Add(name)
                If Not _codeIndex.ContainsKey(name) Then _codeIndex.Add(name, CInt(zeile("ID")))
            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub

    ''' <summary>
    ''' Nur mit Stufe 2 lassen sich der Name und die Bausteine ändern; die Knöpfe je Ebene schalten
    ''' UpdateButtonsForLevel und UpdateMoveButtons.
    ''' </summary>
    Private Sub berechtigungSetzen()
        Dim darfÄndern As Boolean = (_accessLevel = 2)
        txtName.ReadOnly = Not darfÄndern
        btnNeu.Enabled = darfÄndern
        btnNeuosichtiger.Enabled = darfÄndern
        btnNeues_Gruppieren_element.Enabled = darfÄndern
    End Sub

    ''' <summary>
    ''' Überträgt die Schalter der Werkzeugleiste: Information zeigt die Texte der Knoten als Tooltip,
    ''' Kettung hebt Module und Knoten hervor, deren Gefährdungen die Suchbegriffe enthalten.
    ''' </summary>
    Private Sub OptionBar()
        HazardTree.ShowNodeToolTips = bkiInformation.Checked
        _highlightSelection = bkiKettung.Checked
    End Sub

#End Region

#Region "Baum"

    ''' <summary>
    ''' Hakt den Knoten an (1) oder ab (0).
    ''' </summary>
    Private Sub SetNodeCheckState(ByVal knoten As TreeNode, ByVal zustand As Integer)
        knoten.Checked = (zustand = 1)
    End Sub

    ''' <summary>
    ''' Zeigt den Text des gewählten Knotens als Überschrift über den Maßnahmenfeldern.
    ''' </summary>
    Private Sub TextFormat(ByVal knoten As TreeNode)
        lblÜberschrift.Text = knoten.Text
    End Sub

    ''' <summary>
    ''' Trägt ein Modul in die aktuelle Beurteilung ein (Tabelle und Spalten wie SaveNewEntries: Beurteilung,
    ''' Standard oder Anwender, Stammnummer, Reihenfolge) und gibt die Nummer der neuen Zeile zurück, die der
    ''' Aufrufer als Knotennamen nimmt; LoadRiskTree liest sie aus derselben Spalte. Fehler gehen an den
    ''' Aufrufer.
    ''' </summary>
    Private Function EinheitinsBaum(ByVal Stammnr As Integer, ByVal Reihenfolge As Integer, ByVal Standard As Integer) As Integer
        Dim db As New lorreVel.DBDaten(GefVerbindung)
        db.HoleDaten(StringTable.aya(47845), True, False)
        Dim neueZeile As DataRow = db.Tabelle.NewRow
        neueZeile(StringTable.aya(46414)) = AktuelleGefBUNr
        neueZeile(StringTable.aya(46404)) = Standard
        neueZeile(StringTable.aya(36138)) = Stammnr
        neueZeile(StringTable.aya(4352)) = Reihenfolge
        db.Tabelle.Rows.Add(neueZeile)
        db.Speichern("", Nothing)
        Return CInt(neueZeile(StringTable.aya(14456)))
    End Function

    ''' <summary>
    ''' Speichert die Reihenfolge der Module: jede Zeile der Beurteilung bekommt die Stelle ihres Knotens
    ''' unter der Wurzel; der Knoten trägt die Nummer der Zeile als Namen.
    ''' </summary>
    Private Sub AutoSpeichern()
        Try
            Dim db As New lorreVel.DBDaten(GefVerbindung)
            db.HoleDaten(StringTable.aya(46397) & AktuelleGefBUNr, True, False)
            For Each zeile As DataRow In db.Tabelle.Rows
                Dim knoten() As TreeNode = HazardTree.Nodes(0).Nodes.Find(zeile(StringTable.aya(14456)).ToString, False)
                If knoten.Length = 1 Then zeile(StringTable.aya(4352)) = knoten(0).Index
            Next
            db.Speichern("", Nothing)
            Datenbankzugriffe.SetzeLetzteÄnderung(Now.Date, GefVerbindung)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub

    ''' <summary>
    ''' Leert die Maßnahmenfelder und sperrt sie, nachdem Module hinzugekommen oder gelöscht sind.
    ''' </summary>
    Private Sub RefreshMeasurePanel()
        controlsZuMassnahmenLeeren(False)
        MeasureGroup.Enabled = False
        MeasureDetailsPanel.Visible = False
    End Sub

#End Region

#Region "Risiko und Löschen"

    ''' <summary>
    ''' Speichert das Risiko einer Gefährdung im Kapitel kapitel in tFirmaRisikobewertung, der Tabelle, in
    ''' der SaveMeasuresForSelection nach einer Bewertung sucht: neu legt die Zeile an, sonst wird sie
    ''' geändert.
    ''' </summary>
    Private Sub SaveRiskAssessment(ByVal StammNr As Integer, ByVal r As Risiko, ByVal SoderA As Integer, ByVal neu As Boolean, ByVal kapitel As Integer)
        Try
            If neu Then
                SqlMitWerten(GefVerbindung, "INSERT INTO tFirmaRisikobewertung (gebzufnr, gwertnr, gebzufSoderA, risiko) VALUES (@p0, @p1, @p2, @p3)", kapitel, StammNr, SoderA, CInt(r))
            Else
                SqlMitWerten(GefVerbindung, "UPDATE tFirmaRisikobewertung SET gebzufSoderA = @p0, risiko = @p1 WHERE gebzufnr = @p2 AND gwertnr = @p3", SoderA, CInt(r), kapitel, StammNr)
            End If
            Datenbankzugriffe.SetzeLetzteÄnderung(Now.Date, GefVerbindung)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub

    ''' <summary>
    ''' Löscht die Angaben aller ausgefüllten Maßnahmen unter einer Frage so, wie DeleteMeasure eine
    ''' einzelne löscht. False, wenn dabei ein Fehler auftritt.
    ''' </summary>
    Private Function DeleteMeasureData(ByVal frage As TreeNode) As Boolean
        Try
            Dim kapitel As Integer = KapitelVon(frage)
            For Each massnahme As TreeNode In frage.Nodes
                If TypeOf massnahme.Tag Is ClKnotenInhalt AndAlso CType(massnahme.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.ausgefüllteMaßnahme Then
                    MarkLastChange(CType(massnahme.Tag, ClKnotenInhalt).StammNr, kapitel)
                End If
            Next
            Return True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Löscht die Maßnahmen aller Fragen unter einer Gefährdung und ihre Risikobewertung. False, wenn
    ''' dabei ein Fehler auftritt.
    ''' </summary>
    Private Function DeleteHazardData(ByVal gefährdung As TreeNode) As Boolean
        Try
            For Each frage As TreeNode In gefährdung.Nodes
                If TypeOf frage.Tag Is ClKnotenInhalt AndAlso Not DeleteMeasureData(frage) Then Return False
            Next
            SqlMitWerten(GefVerbindung, "DELETE FROM tFirmaRisikobewertung WHERE gebzufnr = @p0 AND gwertnr = @p1", KapitelVon(gefährdung), CType(gefährdung.Tag, ClKnotenInhalt).StammNr)
            Return True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Die Nummer des Moduls (Kapitels), zu dem der Knoten gehört: der Name des ersten Knotens nach oben,
    ''' der höchstens ein Gefährdungsfaktor ist, wie in DeleteMeasure.
    ''' </summary>
    Private Function KapitelVon(ByVal knoten As TreeNode) As Integer
        While CType(knoten.Tag, ClKnotenInhalt).TypNr > ZeilenTyp.Gefährdungsfaktor
            knoten = knoten.Parent
        End While
        Return CInt(knoten.Name)
    End Function

    ''' <summary>
    ''' Führt sql auf der Verbindung aus, die Werte als Parameter @p0, @p1 ... in dieser Reihenfolge.
    ''' </summary>
    Private Shared Function SqlMitWerten(ByVal verbindung As lorreVel.DatenbankVerbindung, ByVal sql As String, ByVal ParamArray werte() As Object) As Integer
        Using cmd As DbCommand = verbindung.Verbindung.CreateCommand()
            cmd.CommandText = sql
            For i As Integer = 0 To werte.Length - 1
                Dim p As DbParameter = cmd.CreateParameter()
                p.ParameterName = "@p" & i.ToString
                p.Value = werte(i)
                cmd.Parameters.Add(p)
            Next
            If verbindung.Verbindung.State <> ConnectionState.Open Then verbindung.Verbindung.Open()
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

#End Region

#Region "Maßnahmenfelder"

    ''' <summary>
    ''' Füllt die Auswahllisten neu, bevor die Werte der Maßnahme in die Felder kommen.
    ''' </summary>
    Private Sub MassnahmeAnzeigeVorbereiten()
        RefreshMitarbeiterList()
        RefreshNachunternehmerList()
    End Sub

    ''' <summary>
    ''' Bei mehreren gewählten Maßnahmen wird jedes Feld hervorgehoben, dessen Werte sich unterscheiden
    ''' (leer, aber mit einer Liste im Tooltip); gemeinsame Werte und eine einzelne Maßnahme bleiben weiß.
    ''' </summary>
    Private Sub GemeinsamkeitenAktivieren()
        EmployeeComboBox.BackColor = FeldFarbe(_measureValues.Verantwortlich, _measureValues.Verantwortlich_Tool)
        SubcontractorComboBox.BackColor = FeldFarbe(_measureValues.Subunternehmer, _measureValues.Subunternehmer_Tool)
        cbRegelmäßigkeit.BackColor = FeldFarbe(_measureValues.Regelmaessigkeit, _measureValues.Regelmaessigkeit_Tool)
        txtKommentar.BackColor = FeldFarbe(_measureValues.Kommentar, _measureValues.Kommentar_Tool)
    End Sub

    Private Function FeldFarbe(ByVal wert As String, ByVal werteListe As String) As Color
        If bMehrfach AndAlso wert = "" AndAlso werteListe <> "" Then Return modShared.dgvCol2ndHlgt
        Return Color.White
    End Function

    ''' <summary>
    ''' Ein Name, der nicht in der Liste steht, wird hervorgehoben: er wird ohne Nummer gespeichert.
    ''' </summary>
    Private Sub FarbeMitarbeiter()
        If EmployeeComboBox.Text = "" OrElse _firstFieldCodes.ContainsKey(EmployeeComboBox.Text) Then
            EmployeeComboBox.BackColor = Color.White
        Else
            EmployeeComboBox.BackColor = modShared.dgvCol2ndHlgt
        End If
    End Sub

    Private Sub FarbeSubunternehmer()
        If SubcontractorComboBox.Text = "" OrElse _codeIndex.ContainsKey(SubcontractorComboBox.Text) Then
            SubcontractorComboBox.BackColor = Color.White
        Else
            SubcontractorComboBox.BackColor = modShared.dgvCol2ndHlgt
        End If
    End Sub

    ''' <summary>
    ''' Eine Eingabe in ein Maßnahmenfeld setzt die Maßnahme in Bearbeitung, damit SaveMeasuresForSelection
    ''' sie speichert. Beim Füllen der Felder im Code sind diese Handler abgehängt.
    ''' </summary>
    Private Sub Massnahmeverantwortlich_TextChanged(sender As Object, e As EventArgs)
        chkMassnahmeinBearbeitung.Checked = True
        FarbeMitarbeiter()
    End Sub

    Private Sub MassnahmeSubunternehmer_TextChanged(sender As Object, e As EventArgs)
        chkMassnahmeinBearbeitung.Checked = True
        FarbeSubunternehmer()
    End Sub

    Private Sub MassnahmeRegelmäßigkeit_TextChanged(sender As Object, e As EventArgs)
        chkMassnahmeinBearbeitung.Checked = True
    End Sub

#End Region

#Region "Bericht"

    ''' <summary>
    ''' Die Werte je Kapitel für FillDetailColumns aus der Zeile zu id (dieselbe Abfrage wie
    ''' LookupCodeValue): die acht Spalten, in die FillDetailColumns sie schreibt, und als neunte die
    ''' Nummer, die mit vergleichsNr verglichen wird. Ohne genau eine Zeile bleibt die Liste leer.
    ''' </summary>
    Private Function LiesKapitelWerte(ByVal id As Integer) As List(Of String)
        Dim werte As New List(Of String)
        Try
            Dim db As New lorreVel.DBDaten(DATBAUNEU)
            db.HoleDaten(StringTable.aya(46130) & id, True, False)
            If db.Tabelle.Rows.Count = 1 Then
                Dim zeile As DataRow = db.Tabelle.Rows(0)
                For Each spalte As Integer In {46463, 47105, 47153, 47169, 47230, 47223, 47215, 47205, 5507}
                    werte.Add(zeile(StringTable.aya(spalte)).ToString)
                Next
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
        Return werte
    End Function

    ''' <summary>
    ''' Legt die beiden Tabellen, aus denen der Text des Berichts entsteht, als XML im Ordner der Berichte ab.
    ''' </summary>
    Private Sub WriteReportTables(ByVal gruppen As DataTable, ByVal daten As DataTable)
        Try
            Dim ordner As String = gUserDataPath & StringTable.aya(34649)
            If Not Directory.Exists(ordner) Then Directory.CreateDirectory(ordner)
            gruppen.TableName = "Gruppen"
            daten.TableName = "Daten"
            gruppen.WriteXml(Path.Combine(ordner, "Gruppen.xml"), XmlWriteMode.WriteSchema)
            daten.WriteXml(Path.Combine(ordner, "Daten.xml"), XmlWriteMode.WriteSchema)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub

#End Region

End Class
