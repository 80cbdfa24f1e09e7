''' <summary>
''' The parts of the work equipment window that its other pieces use and that exist nowhere: the
''' constructors its callers use (New(org units) from the main window and PrintHelpers, New() from
''' the overview), the controls that the designer code creates without declaring them, the
''' controls that the handlers and loaders name and that no designer code creates (laid out
''' plainly in a row at the bottom), and the load and reload members the pieces call.
''' </summary>
Partial Class frmArbeitsmittel

    ' Created by InitializeComponent (frmArbeitsmittel.2.designer.vb) and declared nowhere.
    Friend WithEvents Bildanzeigen As System.Windows.Forms.PictureBox
    Friend WithEvents btnBeschreibungDel1 As System.Windows.Forms.Button
    Friend WithEvents txtUnterseiten As System.Windows.Forms.TextBox
    Friend WithEvents btnUnterseiten As System.Windows.Forms.Button
    Friend WithEvents lblTaetigkeiten As System.Windows.Forms.Label
    Friend WithEvents btnKopfAktion As System.Windows.Forms.Button
    Friend WithEvents btnLinksUnten As System.Windows.Forms.Button
    Friend WithEvents ctxPicture As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ItmPicSpeichernUnter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ItmPicEinfuegen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ItmPicKopieren As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ItmLoeschenEinfuegen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnBeschreibungDel2 As System.Windows.Forms.Button
    Friend WithEvents btnBeschreibungDel3 As System.Windows.Forms.Button
    Friend WithEvents dgv_Taetigkeiten As System.Windows.Forms.DataGridView
    Friend WithEvents txtSchnellsuche As System.Windows.Forms.TextBox
    Friend WithEvents C1SpellChecker1 As C1.Win.C1SpellChecker.C1SpellChecker
    Friend WithEvents PicBild As System.Windows.Forms.PictureBox
    Friend WithEvents dgvBesonderheiten As System.Windows.Forms.DataGridView
    Friend WithEvents Btn2Blaetter As System.Windows.Forms.Button
    Friend WithEvents Btn3Blaetter As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents btnEinfHelpTextUntersw As System.Windows.Forms.Button
    Friend WithEvents btnEinfuegenSonstHaftungAG As System.Windows.Forms.Label
    Friend WithEvents cmbHistElektr As System.Windows.Forms.ComboBox

    ' Named by the handlers and loaders, created by InitializeJoinedControls.
    Friend WithEvents JoinedPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnPruefTermin As System.Windows.Forms.Button
    Friend WithEvents btnPruefungNeu As System.Windows.Forms.Button
    Friend WithEvents btnPruefungBpBearb As System.Windows.Forms.Button
    Friend WithEvents btnPruefungNuBearb As System.Windows.Forms.Button
    Friend WithEvents btnPruefungLoeschen As System.Windows.Forms.Button
    Friend WithEvents btnBerichtDrucken As System.Windows.Forms.Button
    Friend WithEvents btnBerichtDesign As System.Windows.Forms.Button
    Friend WithEvents bottomNewButton As System.Windows.Forms.Button
    Friend WithEvents bottomDeleteButton As System.Windows.Forms.Button
    Friend WithEvents clearLeftButton As System.Windows.Forms.Button
    Friend WithEvents applyButton As System.Windows.Forms.Button
    Friend WithEvents backButton As System.Windows.Forms.Button
    Friend WithEvents browseButton As System.Windows.Forms.Button
    Friend WithEvents removeButton As System.Windows.Forms.Button
    Friend WithEvents lowerGrid As System.Windows.Forms.DataGridView
    Friend WithEvents readOnlyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents notesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents previewPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents picVorschau As System.Windows.Forms.PictureBox
    Friend WithEvents dropHintLabel As System.Windows.Forms.Label

    Public Sub New()
        Me.New("")
    End Sub

    ''' <summary>
    ''' orgUnits holds the keys of the org units selected in the main window, joined by the same
    ''' separator that SaveData splits AssignmentList by; a new record is linked to each of them.
    ''' </summary>
    Public Sub New(ByVal orgUnits As String)
        InitializeComponent()
        InitializeJoinedControls()
        AssignmentList = orgUnits
    End Sub

    Private Sub InitializeJoinedControls()
        Me.JoinedPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnPruefTermin = New System.Windows.Forms.Button()
        Me.btnPruefungNeu = New System.Windows.Forms.Button()
        Me.btnPruefungBpBearb = New System.Windows.Forms.Button()
        Me.btnPruefungNuBearb = New System.Windows.Forms.Button()
        Me.btnPruefungLoeschen = New System.Windows.Forms.Button()
        Me.btnBerichtDrucken = New System.Windows.Forms.Button()
        Me.btnBerichtDesign = New System.Windows.Forms.Button()
        Me.bottomNewButton = New System.Windows.Forms.Button()
        Me.bottomDeleteButton = New System.Windows.Forms.Button()
        Me.btnAddPruef = New System.Windows.Forms.Button()
        Me.btnDelPruef = New System.Windows.Forms.Button()
        Me.clearLeftButton = New System.Windows.Forms.Button()
        Me.applyButton = New System.Windows.Forms.Button()
        Me.backButton = New System.Windows.Forms.Button()
        Me.browseButton = New System.Windows.Forms.Button()
        Me.removeButton = New System.Windows.Forms.Button()
        Me.lowerGrid = New System.Windows.Forms.DataGridView()
        Me.readOnlyTextBox = New System.Windows.Forms.TextBox()
        Me.notesTextBox = New System.Windows.Forms.TextBox()
        Me.previewPictureBox = New System.Windows.Forms.PictureBox()
        Me.picVorschau = New System.Windows.Forms.PictureBox()
        Me.dropHintLabel = New System.Windows.Forms.Label()
        Me.JoinedPanel.SuspendLayout()
        Me.SuspendLayout()
        Me.btnPruefTermin.Name = "btnPruefTermin"
        Me.btnPruefTermin.Text = "Prüftermin"
        Me.btnPruefungNeu.Name = "btnPruefungNeu"
        Me.btnPruefungNeu.Text = "Prüfung neu"
        Me.btnPruefungBpBearb.Name = "btnPruefungBpBearb"
        Me.btnPruefungBpBearb.Text = "Prüfung bearbeiten"
        Me.btnPruefungNuBearb.Name = "btnPruefungNuBearb"
        Me.btnPruefungNuBearb.Text = "Nutzung bearbeiten"
        Me.btnPruefungLoeschen.Name = "btnPruefungLoeschen"
        Me.btnPruefungLoeschen.Text = "Prüfung löschen"
        Me.btnBerichtDrucken.Name = "btnBerichtDrucken"
        Me.btnBerichtDrucken.Text = "Bericht"
        Me.btnBerichtDesign.Name = "btnBerichtDesign"
        Me.btnBerichtDesign.Text = "Berichtsdesign"
        Me.bottomNewButton.Name = "bottomNewButton"
        Me.bottomNewButton.Text = "Neu"
        Me.bottomDeleteButton.Name = "bottomDeleteButton"
        Me.bottomDeleteButton.Text = "Löschen"
        Me.btnAddPruef.Name = "btnAddPruef"
        Me.btnAddPruef.Text = "Prüfung zuordnen"
        Me.btnDelPruef.Name = "btnDelPruef"
        Me.btnDelPruef.Text = "Zuordnung löschen"
        Me.clearLeftButton.Name = "clearLeftButton"
        Me.clearLeftButton.Text = "Liste"
        Me.applyButton.Name = "applyButton"
        Me.applyButton.Text = "Übersicht"
        Me.backButton.Name = "backButton"
        Me.browseButton.Name = "browseButton"
        Me.removeButton.Name = "removeButton"
        Me.removeButton.Tag = ""
        For Each btn As System.Windows.Forms.Button In New System.Windows.Forms.Button() {Me.btnPruefTermin, Me.btnPruefungNeu, Me.btnPruefungBpBearb, Me.btnPruefungNuBearb, Me.btnPruefungLoeschen, Me.btnBerichtDrucken, Me.btnBerichtDesign, Me.bottomNewButton, Me.bottomDeleteButton, Me.btnAddPruef, Me.btnDelPruef, Me.clearLeftButton, Me.applyButton, Me.backButton, Me.browseButton, Me.removeButton}
            btn.AutoSize = True
        Next
        Me.lowerGrid.Name = "lowerGrid"
        Me.lowerGrid.Size = New System.Drawing.Size(720, 110)
        Me.lowerGrid.AllowUserToAddRows = False
        Me.lowerGrid.ReadOnly = True
        Me.lowerGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.readOnlyTextBox.Name = "readOnlyTextBox"
        Me.readOnlyTextBox.ReadOnly = True
        Me.readOnlyTextBox.Size = New System.Drawing.Size(200, 22)
        Me.notesTextBox.Name = "notesTextBox"
        Me.notesTextBox.Multiline = True
        Me.notesTextBox.Size = New System.Drawing.Size(300, 64)
        Me.previewPictureBox.Name = "previewPictureBox"
        Me.previewPictureBox.Size = New System.Drawing.Size(64, 64)
        Me.previewPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picVorschau.Name = "picVorschau"
        Me.picVorschau.Size = New System.Drawing.Size(64, 64)
        Me.dropHintLabel.Name = "dropHintLabel"
        Me.dropHintLabel.AutoSize = True
        Me.JoinedPanel.Name = "JoinedPanel"
        Me.JoinedPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.JoinedPanel.AutoSize = True
        Me.JoinedPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnPruefTermin, Me.btnPruefungNeu, Me.btnPruefungBpBearb, Me.btnPruefungNuBearb, Me.btnPruefungLoeschen, Me.btnBerichtDrucken, Me.btnBerichtDesign, Me.bottomNewButton, Me.bottomDeleteButton, Me.btnAddPruef, Me.btnDelPruef, Me.clearLeftButton, Me.applyButton, Me.backButton, Me.browseButton, Me.removeButton, Me.lowerGrid, Me.readOnlyTextBox, Me.notesTextBox, Me.previewPictureBox, Me.picVorschau, Me.dropHintLabel})
        Me.Controls.Add(Me.JoinedPanel)
        Me.JoinedPanel.ResumeLayout(False)
        Me.JoinedPanel.PerformLayout()
        Me.ResumeLayout(False)
        ' The row takes room below the designed layout instead of covering it.
        Me.MaximumSize = New System.Drawing.Size(Me.MaximumSize.Width, Math.Max(Me.MaximumSize.Height, Me.Height + Me.JoinedPanel.Height))
        Me.ClientSize = New System.Drawing.Size(Me.ClientSize.Width, Me.ClientSize.Height + Me.JoinedPanel.Height)
        ' The list of the equipment's inspection obligations opens the inspection dialog
        ' (frmArbPruefZwng) on double-click or Enter, gets new ones from the selection dialog and
        ' loses selected ones; nothing wired these handlers.
        AddHandler Me.btnAddPruef.Click, AddressOf AssignInspections
        AddHandler Me.btnDelPruef.Click, AddressOf DeleteSelectedRows
        AddHandler Me.lowerGrid.CellDoubleClick, AddressOf HandleCellDoubleClick
        AddHandler Me.lowerGrid.KeyDown, AddressOf HandleKeyDown
        AddHandler Me.lowerGrid.ColumnHeaderMouseClick, AddressOf HandleHeaderMouseDown
    End Sub

    Private Sub frmArbeitsmittel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        UpdateForm()
    End Sub

    ''' <summary>
    ''' Loads the record (or an empty row for a new one) into the controls and then the lists the
    ''' window shows. The record right is the lower of the window right and the org unit right; below
    ''' 2 the window is read-only, 0 closes it.
    ''' </summary>
    Public Sub UpdateForm()
        Try
            IgnoreChanges = True
            If MainData Is Nothing Then
                MainData = New lorreVel.DBDaten(AppGlobals.FDB)
                SecondaryData = New lorreVel.DBDaten(AppGlobals.FDB)
                _dbLoaded = New lorreVel.DBDaten(AppGlobals.FDB)
                ListData = New lorreVel.DBDaten(AppGlobals.FDB)
                DocumentData = New lorreVel.DBDaten(AppGlobals.FDB)
                DocumentData2 = New lorreVel.DBDaten(AppGlobals.FDB)
                _idList = New List(Of Integer)
                _selectedNames = New List(Of String)
                AccessLevel = AppGlobals.CheckAccessAndClose(Me.Controls, Me, ObjID)
                If OrgRecht > 0 AndAlso OrgRecht < AccessLevel Then AccessLevel = OrgRecht
                If AccessLevel = 0 Then
                    Me.Close()
                    Exit Sub
                End If
                If ObjID <> Nothing Then
                    ProtocolRef = DatabaseMaintenance.AcquireRecordLock(ResourceStrings.LookupString(158591), ResourceStrings.LookupString(49221), CInt(ObjID), Me.Name, AccessLevel, True)
                    If ProtocolRef = DatabaseMaintenance.LockResult.Ansehen Then AccessLevel = 1
                End If
                DokumentPrmSt = AccessLevel
                _isReadOnly = AccessLevel < 2
            End If

            ' A new record loads no row, only the columns that SaveData adds its row to.
            MainData.HoleDaten("SELECT * FROM " & ResourceStrings.LookupString(158591) & " WHERE " & ResourceStrings.LookupString(49221) & " = " & If(ObjID = Nothing, "-1", SqlObjID()), True, True)
            If ObjID = Nothing Then
                DatabaseUpdater.ClearControls(Me.Controls)
            Else
                DatabaseUpdater.LoadControlsFromRow(MainData.Tabelle.Rows(0), Me.Controls)
                LoadToolOverview()
                LoadReminderGrid()
                LoadToolList()
                RefreshDocumentButton()
            End If
            UpdateSearchFieldColor()
            AppGlobals.SetControlsEnabled(Me.Controls, Not _isReadOnly)
            SecondaryButtonGroup.HasChanged = False
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            IgnoreChanges = False
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the two inspection lists (the equipment's inspections and the inspection types
    ''' assigned to it) after a dialog changed them.
    ''' </summary>
    Private Sub UpdateFormPruefg()
        LoadToolOverview()
        LoadToolList()
    End Sub

    Private Sub RefreshInspections()
        LoadToolOverview()
    End Sub

    ''' <summary>
    ''' Redraws the overview list after an inspection was added or removed.
    ''' </summary>
    Private Sub ZeichneTree()
        MainGrid.Refresh()
    End Sub

    ''' <summary>
    ''' Sets the status icons and due-date texts of the lower list again after rows were removed.
    ''' </summary>
    Private Sub pLabels()
        ApplyRowStatus(lowerGrid)
    End Sub

    Private Sub RefreshDocuments()
        RefreshDocumentButton()
    End Sub

    Private Sub RefreshData()
        UpdateForm()
    End Sub

    ''' <summary>
    ''' Edits are allowed from right level 2 on; below it the window is read-only.
    ''' </summary>
    Private Function IsEditAllowed() As Boolean
        Return Not _isReadOnly
    End Function

End Class
