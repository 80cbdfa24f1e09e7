Imports lorreVel

''' <summary>
''' One document (a row of table Dok): its designation, folder, file name and the computer it was
''' filed from, linked to a record by Tabelle and ExtNr. ObjAction 1 creates it (the caller fills the
''' fields from a file), 2 edits the row ObjID; JvCboNavII1 steps through the caller's list. With
''' BildVerwaltung the picture is shown instead of the type choice. PrmSt or Orgrecht below 2, or an
''' id in DatabaseUpdater.ReadOnlyIds, is read only.
''' </summary>
Public Class frmDokumente

    Public ObjID As String                  'DokNr; nach dem Speichern eines neuen Dokuments dessen Nummer
    Public ObjAction As Integer             '1 = Neu - 2 = Edit
    Public Tabelle As String = ""           'Tabelle des Datensatzes, zu dem das Dokument gehört
    Public ExtNr As Integer                 'Schlüssel dieses Datensatzes
    Public PrmSt As Integer = 2             'Recht für Dokumente
    Public Orgrecht As Integer = 2          'Recht im Organisationsbaum
    Public DokTyp As String = ""            'Typ eines neuen Dokuments
    Public ModID As Integer = 0             'Modul eines Bildes
    Public BildVerwaltung As Boolean        'nur das Bild verwalten (Vorschau statt Typ)
    Public frmDkmntDtChgd As Boolean        'Felder wurden vom Aufrufer gefüllt: beim OK speichern
    Public bOpndByDD As Boolean             'aus Drag and Drop geöffnet

    Private _recht As Integer = 2
    Private _laden As Boolean
    Private _gespeichert As Boolean = True

    ''' <summary>The document types offered; a caller's own type is added to them.</summary>
    Friend Shared ReadOnly DokTypen As String() = {"normal", "GBI", "SDB"}

    Private Sub frmDokumente_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            AddHandler ctlDreiButtons.SchliessenClick, AddressOf Schliessen
            AddHandler ctlDreiButtons.AlteWerteSetzen, AddressOf AltWerteSetzen
            Me.AcceptButton = ctlDreiButtons.AcceptControl
            Me.CancelButton = ctlDreiButtons.CancelControl

            docTypeComboBox.Items.Clear()
            docTypeComboBox.Items.AddRange(DokTypen)
            If DokTyp <> "" AndAlso Not docTypeComboBox.Items.Contains(DokTyp) Then docTypeComboBox.Items.Add(DokTyp)
            If ObjAction <> 2 Then docTypeComboBox.Text = If(DokTyp = "", DokTypen(0), DokTyp)

            ' Pictures show their preview; the type stays the one the caller gave.
            If BildVerwaltung Then
                docTypeComboBox.Visible = False
                previewPanel.Visible = previewPanel.BackgroundImage IsNot Nothing
                fileMissingLabel.Visible = Not previewPanel.Visible
            Else
                previewPanel.Visible = False
                fileMissingLabel.Visible = False
            End If

            If JvCboNavII1.jvCboNavLst.Count > 1 AndAlso Not ObjID = Nothing Then
                JvCboNavII1.Visible = True
                JvCboNavII1.NavComboBox.SelectedValue = CInt(ObjID)
                JvCboNavII1.bolInit = True
                AddHandler JvCboNavII1.indexChanged, AddressOf JvCboNavII1_indexChanged
            Else
                JvCboNavII1.Visible = False
            End If

            If ObjAction = 2 Then LadeDokument()
            SetzeRecht()
            ' Values the caller filled in are a change to be saved; loading is none.
            ctlDreiButtons.HasChanged = frmDkmntDtChgd
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "frmDokumente_Load")
        End Try
    End Sub

    ''' <summary>
    ''' The right the window works with: the lower of PrmSt and Orgrecht, and read only for an id the
    ''' caller listed in DatabaseUpdater.ReadOnlyIds.
    ''' </summary>
    Friend Shared Function WirksamesRecht(ByVal prmSt As Integer, ByVal orgRecht As Integer, ByVal objID As String, ByVal nurLesen As List(Of Integer)) As Integer
        Dim recht As Integer = Math.Min(prmSt, orgRecht)
        If Not objID = Nothing AndAlso IsNumeric(objID) AndAlso nurLesen IsNot Nothing AndAlso nurLesen.Contains(CInt(objID)) Then recht = Math.Min(recht, 1)
        Return recht
    End Function

    Private Sub SetzeRecht()
        _recht = WirksamesRecht(PrmSt, Orgrecht, ObjID, DatabaseUpdater.ReadOnlyIds)
        Dim schreiben As Boolean = _recht >= 2
        titleTextBox.ReadOnly = Not schreiben
        commentTextBox.ReadOnly = Not schreiben
        FolderTextBox.ReadOnly = Not schreiben
        FileNameTextBox.ReadOnly = Not schreiben
        docTypeComboBox.Enabled = schreiben
        loadImageButton.Enabled = schreiben AndAlso loadImageButton.Enabled
        ctlDreiButtons.btnOK.Enabled = schreiben
    End Sub

    ''' <summary>
    ''' Reads the row ObjID into the fields.
    ''' </summary>
    Private Sub LadeDokument()
        _laden = True
        Try
            Dim tab As DataTable = Abfrage("SELECT * FROM Dok WHERE DokNr = @p0", CInt(ObjID))
            If tab.Rows.Count = 0 Then
                MsgBox("Das Dokument wurde nicht gefunden.", MsgBoxStyle.Information, Me.Text)
                Exit Sub
            End If
            Dim zeile As DataRow = tab.Rows(0)
            titleTextBox.Text = Spalte(zeile, "DokBez")
            commentTextBox.Text = Spalte(zeile, "DokBemerkung")
            FolderTextBox.Text = Spalte(zeile, "DokPfad")
            FileNameTextBox.Text = Spalte(zeile, "DokDateiName")
            HostBox.Text = Spalte(zeile, "DokRechnerName")
            docTypeComboBox.Text = Spalte(zeile, "DokTyp")
            If Tabelle = "" Then Tabelle = Spalte(zeile, "Tabelle")
            If ExtNr = 0 Then ExtNr = CInt(Val(Spalte(zeile, "ExtNr")))
            captionLabel.Text = titleTextBox.Text
            If BildVerwaltung Then ZeigeBild()
        Finally
            _laden = False
        End Try
    End Sub

    Private Shared Function Spalte(ByVal zeile As DataRow, ByVal name As String) As String
        If Not zeile.Table.Columns.Contains(name) Then Return ""
        Return zeile(name).ToString
    End Function

    ''' <summary>Full name of the file: folder (one separator added when missing) and file name.</summary>
    Friend Function Datei() As String
        Return frmDokuVerwaltung.DateiPfad(FolderTextBox.Text.Trim, FileNameTextBox.Text.Trim)
    End Function

    Private Sub ZeigeBild()
        Dim pfad As String = Datei()
        If AppGlobals.FileExists(pfad) Then
            Using fs As New IO.FileStream(pfad, IO.FileMode.Open, IO.FileAccess.Read)
                previewPanel.BackgroundImage = New Bitmap(fs)
            End Using
            previewPanel.Visible = True
            fileMissingLabel.Visible = False
        Else
            fileMissingLabel.Text = "Datei nicht gefunden: " & pfad
            fileMissingLabel.Visible = True
            previewPanel.Visible = False
        End If
    End Sub

    Private Sub JvCboNavII1_indexChanged()
        If ctlDreiButtons.HasChanged AndAlso _recht >= 2 Then
            If MsgBox("Wollen Sie die Änderungen speichern?", MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes Then
                Speichern()
                If Not _gespeichert Then Exit Sub
            End If
        End If
        ObjID = CType(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id.ToString
        ObjAction = 2
        LadeDokument()
        SetzeRecht()
        ctlDreiButtons.HasChanged = False
    End Sub

    Private Sub Feld_TextChanged(sender As Object, e As EventArgs) Handles titleTextBox.TextChanged, commentTextBox.TextChanged,
            FolderTextBox.TextChanged, FileNameTextBox.TextChanged, docTypeComboBox.TextChanged
        If Not _laden Then ctlDreiButtons.HasChanged = True
    End Sub

    Private Sub loadImageButton_Click(sender As Object, e As EventArgs) Handles loadImageButton.Click
        With DateiDialog
            .FileName = ""
            .Filter = If(BildVerwaltung, "Bilder|*.jpg;*.jpeg;*.png;*.bmp;*.gif;*.tif;*.tiff|Alle Dateien|*.*", "Alle Dateien|*.*")
            If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            If titleTextBox.Text = "" Then titleTextBox.Text = AppGlobals.DropLastSubSegment(.FileName)
            FolderTextBox.Text = AppGlobals.DropLastSegment(.FileName) & "\"
            FileNameTextBox.Text = AppGlobals.GetLastSegment(.FileName)
            HostBox.Text = System.Net.Dns.GetHostName()
        End With
        If BildVerwaltung Then ZeigeBild()
    End Sub

    Private Sub OpenButton_Click(sender As Object, e As EventArgs) Handles OpenButton.Click
        Try
            If AppGlobals.FileExists(Datei()) Then
                Process.Start(Datei())
            Else
                MsgBox("Die Datei '" & Datei() & "' wurde nicht gefunden.", MsgBoxStyle.Information, Me.Text)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "frmDokumente")
        End Try
    End Sub

    ''' <summary>
    ''' What keeps a document from being saved: no designation or no file name. Empty when it can be
    ''' saved.
    ''' </summary>
    Friend Shared Function Pruefen(ByVal bezeichnung As String, ByVal dateiName As String) As String
        If bezeichnung.Trim = "" Then Return "Keine Bezeichnung angegeben"
        If dateiName.Trim = "" Then Return "Keine Datei angegeben"
        Return ""
    End Function

    Private Sub Speichern()
        _gespeichert = False
        Dim fehler As String = Pruefen(titleTextBox.Text, FileNameTextBox.Text)
        If fehler <> "" Then
            MsgBox(fehler, MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End If
        Try
            Dim typ As String = If(docTypeComboBox.Visible, docTypeComboBox.Text, If(DokTyp = "", docTypeComboBox.Text, DokTyp))
            If ObjID = Nothing Then
                Befehl("INSERT INTO Dok (DokBez, DokPfad, DokDateiName, DokRechnerName, DokTyp, Tabelle, ExtNr, ModID, DokBemerkung) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8)",
                       titleTextBox.Text.Trim, FolderTextBox.Text.Trim, FileNameTextBox.Text.Trim, HostBox.Text, typ, Tabelle, ExtNr, ModID, commentTextBox.Text.Trim)
                ObjID = Abfrage("SELECT @@IDENTITY").Rows(0)(0).ToString
                ObjAction = 2
            Else
                Befehl("UPDATE Dok SET DokBez = @p0, DokPfad = @p1, DokDateiName = @p2, DokRechnerName = @p3, DokTyp = @p4, DokBemerkung = @p5 WHERE DokNr = @p6",
                       titleTextBox.Text.Trim, FolderTextBox.Text.Trim, FileNameTextBox.Text.Trim, HostBox.Text, typ, commentTextBox.Text.Trim, CInt(ObjID))
                If JvCboNavII1.Visible Then JvCboNavII1.UpdateItem(CInt(ObjID), FileNameTextBox.Text.Trim)
            End If
            ctlDreiButtons.HasChanged = False
            _gespeichert = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "frmDokumente")
        End Try
    End Sub

    Public Sub Schliessen()
        If ctlDreiButtons.HasChanged AndAlso _recht >= 2 Then
            Speichern()
            If Not _gespeichert Then Exit Sub
        End If
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub AltWerteSetzen()
        ctlDreiButtons.HasChanged = False
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmDokumente_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult = DialogResult.None OrElse DialogResult = DialogResult.Cancel Then
            If _recht >= 2 AndAlso Not ctlDreiButtons.CloseNachricht() Then e.Cancel = True
        End If
    End Sub

End Class
