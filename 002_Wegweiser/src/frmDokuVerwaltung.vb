Imports lorreVel

''' <summary>
''' Dokumentenverwaltung: lists the documents (table Dok) attached to one record, given by Tabelle
''' and ExtNr (with bNurBilder only the pictures of ModID, with DokTyp only that type), opens them,
''' adds new ones through frmDokumente and removes the link. anzahlDokumente tells the caller how
''' many documents the record has when the window closes. PrmSt below 2 is read only.
''' </summary>
Public Class frmDokuVerwaltung

    Public Tabelle As String = ""                   'Tabelle des Datensatzes, zu dem die Dokumente gehören
    Public ExtNr As String = ""                     'Schlüssel des Datensatzes (Dok.ExtNr)
    Public Aufruftext As String = ""                'Überschrift: wozu die Dokumente gehören
    Public PrmSt As Integer = 2                     'Recht: 2 = bearbeiten, darunter nur lesen
    Public DokTyp As String = ""                    'nur Dokumente dieses Typs; neue bekommen ihn
    Public bNurBilder As Boolean = False            'nur Bilder (zu ModID)
    Public ModID As Integer = 0                     'Dok.ModID, wenn bNurBilder
    Public bVorsoge As Boolean = False              'Aufruf aus der Vorsorge (sonst Eignung)
    Public showGrpBoxBA As Boolean = False          'Hinweisbereich anzeigen
    Public AMSSeldarioSchritt As String = ""        'AMS-Schritt, zu dem die Dokumente gehören
    Public amsPfad As String = ""                   'Ablageordner des AMS-Schritts
    Public LiVorhanden As List(Of String) = Nothing 'Vorlagen, aus denen ein Dokument angelegt werden kann
    Public anzahlDokumente As Integer = 0           'Anzahl der Dokumente nach dem Schließen

    Private _dokumente As New DataTable

    Private Sub frmDokuVerwaltung_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            lblTitel.Text = Aufruftext
            lblSchritt.Text = AMSSeldarioSchritt
            lblSchritt.Visible = AMSSeldarioSchritt <> ""
            grpBoxBA.Visible = showGrpBoxBA
            ' Templates are offered only when the caller gave some.
            Dim mitVorlagen As Boolean = LiVorhanden IsNot Nothing AndAlso LiVorhanden.Count > 0
            cboVorlage.Visible = mitVorlagen
            btnAusVorlage.Visible = mitVorlagen
            If mitVorlagen Then
                cboVorlage.DataSource = LiVorhanden.Select(Function(v) New VorlageEintrag(v)).ToList()
                cboVorlage.DisplayMember = "Name"
            End If
            ' The caller may have disabled buttons already; read-only only disables more.
            If PrmSt < 2 Then
                btnNeu.Enabled = False
                btnLoeschen.Enabled = False
                btnAusVorlage.Enabled = False
            End If
            LadeDokumente()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "frmDokuVerwaltung_Load")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the documents of the record into the grid and counts them.
    ''' </summary>
    Public Sub LadeDokumente()
        Dim werte As New List(Of Object)
        Dim sql As String = DokumentAbfrage(Tabelle, ExtNr, DokTyp, bNurBilder, ModID, werte)
        _dokumente = Abfrage(sql, werte.ToArray())
        Gridview.DataSource = _dokumente
        For Each col As DataGridViewColumn In Gridview.Columns
            col.Visible = col.Name = "DokBez" Or col.Name = "DokDateiName" Or col.Name = "DokPfad" Or col.Name = "DokNr"
        Next
        If Gridview.Columns.Contains("DokNr") Then Gridview.Columns("DokNr").DisplayIndex = 0
        anzahlDokumente = _dokumente.Rows.Count
        btnOeffnen.Enabled = anzahlDokumente > 0
        If PrmSt >= 2 Then btnLoeschen.Enabled = anzahlDokumente > 0
    End Sub

    ''' <summary>
    ''' The select of the record's documents: Tabelle and ExtNr, and the type or picture module when
    ''' given. The values go into werte in the order of their parameters @p0, @p1 ...
    ''' </summary>
    Friend Shared Function DokumentAbfrage(ByVal tabelle As String, ByVal extNr As String, ByVal dokTyp As String,
                                           ByVal nurBilder As Boolean, ByVal modId As Integer, ByVal werte As List(Of Object)) As String
        werte.Clear()
        werte.Add(tabelle)
        werte.Add(extNr)
        Dim sql As String = "SELECT DokNr, DokBez, DokDateiName, DokPfad, DokRechnerName, DokTyp, ModID FROM Dok WHERE Tabelle = @p0 AND ExtNr = @p1"
        If dokTyp <> "" Then
            werte.Add(dokTyp)
            sql &= " AND DokTyp = @p" & (werte.Count - 1)
        End If
        If nurBilder Then
            werte.Add(modId)
            sql &= " AND ModID = @p" & (werte.Count - 1)
        End If
        Return sql & " ORDER BY DokBez"
    End Function

    ''' <summary>
    ''' Full name of a document row: its folder (with one separator added when missing) and file name.
    ''' </summary>
    Friend Shared Function DateiPfad(ByVal pfad As String, ByVal dateiName As String) As String
        If pfad <> "" AndAlso Not pfad.EndsWith("\") Then pfad &= "\"
        Return pfad & dateiName
    End Function

    Private Function AktuelleZeile() As DataRowView
        If Gridview.CurrentRow Is Nothing Then Return Nothing
        Return TryCast(Gridview.CurrentRow.DataBoundItem, DataRowView)
    End Function

    Private Sub btnOeffnen_Click(sender As Object, e As EventArgs) Handles btnOeffnen.Click
        Dim zeile As DataRowView = AktuelleZeile()
        If zeile Is Nothing Then Exit Sub
        Dim datei As String = DateiPfad(zeile("DokPfad").ToString, zeile("DokDateiName").ToString)
        Try
            If AppGlobals.FileExists(datei) Then
                Process.Start(datei)
            Else
                MsgBox("Die Datei '" & datei & "' wurde nicht gefunden.", MsgBoxStyle.Information, Me.Text)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "frmDokuVerwaltung")
        End Try
    End Sub

    Private Sub Gridview_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles Gridview.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        Dim zeile As DataRowView = AktuelleZeile()
        If zeile Is Nothing Then Exit Sub
        ' The document's own record: its name, folder and type.
        Dim dok As New frmDokumente
        With dok
            .ObjAction = 2
            .ObjID = zeile("DokNr").ToString
            .Tabelle = Tabelle
            .ExtNr = CInt(Val(ExtNr))
            .PrmSt = PrmSt
            .DokTyp = DokTyp
            .BildVerwaltung = bNurBilder
            FadeEffect.BeginFadeIn(Me, False)
            .ShowDialog()
            FadeEffect.BeginFadeOut(Me)
        End With
        LadeDokumente()
    End Sub

    Private Sub btnNeu_Click(sender As Object, e As EventArgs) Handles btnNeu.Click
        With DateiDialog
            .FileName = ""
            .Title = "Dokument hinzufügen"
            .Filter = If(bNurBilder, "Bilder|*.jpg;*.jpeg;*.png;*.bmp;*.gif;*.tif;*.tiff|Alle Dateien|*.*", "Alle Dateien|*.*")
            If amsPfad <> "" AndAlso IO.Directory.Exists(amsPfad) Then .InitialDirectory = amsPfad
            If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        End With
        NeuesDokument(DateiDialog.FileName)
    End Sub

    ''' <summary>
    ''' Opens frmDokumente for a new document of the record, filled from the file.
    ''' </summary>
    Private Sub NeuesDokument(ByVal datei As String)
        Dim dok As New frmDokumente
        With dok
            .ObjAction = 1
            .ObjID = Nothing
            .Tabelle = Tabelle
            .ExtNr = CInt(Val(ExtNr))
            .PrmSt = PrmSt
            .DokTyp = DokTyp
            .ModID = ModID
            .BildVerwaltung = bNurBilder
            .titleTextBox.Text = AppGlobals.DropLastSubSegment(datei)
            .FolderTextBox.Text = AppGlobals.DropLastSegment(datei) & "\"
            .HostBox.Text = System.Net.Dns.GetHostName()
            .FileNameTextBox.Text = AppGlobals.GetLastSegment(datei)
            .frmDkmntDtChgd = True
            .ctlDreiButtons.HasChanged = True
            FadeEffect.BeginFadeIn(Me, False)
            .ShowDialog()
            FadeEffect.BeginFadeOut(Me)
        End With
        LadeDokumente()
    End Sub

    Private Sub yaj_Click(sender As Object, e As EventArgs) Handles btnAusVorlage.Click
        ' A template is copied into the step's folder and that copy becomes the document.
        Dim vorlage As VorlageEintrag = TryCast(cboVorlage.SelectedItem, VorlageEintrag)
        If vorlage Is Nothing Then Exit Sub
        Try
            Dim quelle As String = vorlage.Pfad
            If Not IO.Path.IsPathRooted(quelle) Then quelle = DateiPfad(DatabaseUpdater.TemplatesPath, quelle)
            If Not AppGlobals.FileExists(quelle) Then
                MsgBox("Die Vorlage '" & quelle & "' wurde nicht gefunden.", MsgBoxStyle.Information, Me.Text)
                Exit Sub
            End If
            Dim ziel As String = quelle
            If amsPfad <> "" Then
                If Not IO.Directory.Exists(amsPfad) Then IO.Directory.CreateDirectory(amsPfad)
                ziel = DateiPfad(amsPfad, AppGlobals.GetLastSegment(quelle))
                If Not AppGlobals.FileExists(ziel) Then IO.File.Copy(quelle, ziel)
            End If
            NeuesDokument(ziel)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "frmDokuVerwaltung")
        End Try
    End Sub

    Private Sub btnLoeschen_Click(sender As Object, e As EventArgs) Handles btnLoeschen.Click
        Dim zeile As DataRowView = AktuelleZeile()
        If zeile Is Nothing Then Exit Sub
        ' Only the link to the record is removed; the file itself stays where it is.
        If MsgBox("Soll das Dokument '" & zeile("DokBez").ToString & "' entfernt werden?" & vbCrLf &
                  "Die Datei selbst bleibt erhalten.", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) <> MsgBoxResult.Yes Then Exit Sub
        Try
            Using cmd As Common.DbCommand = Kommando("DELETE FROM Dok WHERE DokNr = @p0", New Object() {zeile("DokNr")})
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "frmDokuVerwaltung")
        End Try
        LadeDokumente()
    End Sub

    Private Sub btnSchliessen_Click(sender As Object, e As EventArgs) Handles btnSchliessen.Click
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>A template offered in cboVorlage: shown by its file name.</summary>
    Private Class VorlageEintrag
        Public ReadOnly Property Pfad As String
        Public ReadOnly Property Name As String
        Public Sub New(ByVal pfad As String)
            Me.Pfad = pfad
            Me.Name = AppGlobals.GetLastSegment(pfad)
        End Sub
    End Class

End Class
