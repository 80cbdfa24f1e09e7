''' <summary>
''' The parts of the work equipment window that its other pieces use and that exist nowhere: the
''' constructors its callers use (New(org units) from the main window and PrintHelpers, New() from
''' the overview), the controls that the designer code creates without declaring them, the
''' controls that the handlers and loaders name and that no designer code creates (laid out
''' plainly in a row at the bottom), and the load and reload members the pieces call.
''' </summary>
Partial Class frmArbeitsmittel

    ' Created by InitializeComponent (frmArbeitsmittel.Layout.Designer.vb) and declared nowhere.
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
        Me.btnPruefTermin = JoinedControls.Knopf("btnPruefTermin", "Prüftermin")
        Me.btnPruefungNeu = JoinedControls.Knopf("btnPruefungNeu", "Prüfung neu")
        Me.btnPruefungBpBearb = JoinedControls.Knopf("btnPruefungBpBearb", "Prüfung bearbeiten")
        Me.btnPruefungNuBearb = JoinedControls.Knopf("btnPruefungNuBearb", "Nutzung bearbeiten")
        Me.btnPruefungLoeschen = JoinedControls.Knopf("btnPruefungLoeschen", "Prüfung löschen")
        Me.btnBerichtDrucken = JoinedControls.Knopf("btnBerichtDrucken", "Bericht")
        Me.btnBerichtDesign = JoinedControls.Knopf("btnBerichtDesign", "Berichtsdesign")
        Me.bottomNewButton = JoinedControls.Knopf("bottomNewButton", "Neu")
        Me.bottomDeleteButton = JoinedControls.Knopf("bottomDeleteButton", "Löschen")
        Me.btnAddPruef = JoinedControls.Knopf("btnAddPruef", "Prüfung zuordnen")
        Me.btnDelPruef = JoinedControls.Knopf("btnDelPruef", "Zuordnung löschen")
        Me.clearLeftButton = JoinedControls.Knopf("clearLeftButton", "Liste")
        Me.applyButton = JoinedControls.Knopf("applyButton", "Übersicht")
        Me.backButton = JoinedControls.Knopf("backButton")
        Me.browseButton = JoinedControls.Knopf("browseButton")
        Me.removeButton = JoinedControls.Knopf("removeButton")
        Me.removeButton.Tag = ""
        Me.lowerGrid = JoinedControls.Liste("lowerGrid")
        Me.readOnlyTextBox = New System.Windows.Forms.TextBox With {.Name = "readOnlyTextBox", .ReadOnly = True, .Size = New System.Drawing.Size(200, 22)}
        Me.notesTextBox = New System.Windows.Forms.TextBox With {.Name = "notesTextBox", .Multiline = True, .Size = New System.Drawing.Size(300, 64)}
        Me.previewPictureBox = New System.Windows.Forms.PictureBox With {.Name = "previewPictureBox", .Size = New System.Drawing.Size(64, 64), .SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom}
        Me.picVorschau = New System.Windows.Forms.PictureBox With {.Name = "picVorschau", .Size = New System.Drawing.Size(64, 64)}
        Me.dropHintLabel = New System.Windows.Forms.Label With {.Name = "dropHintLabel", .AutoSize = True}
        Me.JoinedPanel = JoinedControls.Zeile(Me, Me.btnPruefTermin, Me.btnPruefungNeu, Me.btnPruefungBpBearb, Me.btnPruefungNuBearb, Me.btnPruefungLoeschen, Me.btnBerichtDrucken, Me.btnBerichtDesign, Me.bottomNewButton, Me.bottomDeleteButton, Me.btnAddPruef, Me.btnDelPruef, Me.clearLeftButton, Me.applyButton, Me.backButton, Me.browseButton, Me.removeButton, Me.lowerGrid, Me.readOnlyTextBox, Me.notesTextBox, Me.previewPictureBox, Me.picVorschau, Me.dropHintLabel)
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
