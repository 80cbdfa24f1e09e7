''' <summary>
''' The parts of the PPE window that its other pieces use and that exist nowhere: the constructors
''' its callers use (New(org units) from the main window, New() from the overview and the
''' inspection windows), the controls that the designer code creates without declaring them, the
''' controls that the handlers and loaders name and that no designer code creates (laid out plainly
''' in a row at the bottom, with the handlers that nothing wired), and the load member UpdateForm.
''' </summary>
Partial Class PsaForm

    ' Created by InitializeComponent (PsaForm.Designer.vb) and declared nowhere.
    Friend WithEvents FirstMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FirstMenuSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SecondMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThirdMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FourthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondMenuSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ThirteenthButton As System.Windows.Forms.Button
    Friend WithEvents FourteenthButton As System.Windows.Forms.Button
    Friend WithEvents FifteenthButton As System.Windows.Forms.Button
    Friend WithEvents SixteenthButton As System.Windows.Forms.Button
    Friend WithEvents SpellChecker As C1.Win.C1SpellChecker.C1SpellChecker
    Friend WithEvents FirstComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents EleventhButton As System.Windows.Forms.Button
    Friend WithEvents TwelfthButton As System.Windows.Forms.Button
    Friend WithEvents FourthGrid As System.Windows.Forms.DataGridView
    Friend WithEvents TwelfthCaptionLabel As System.Windows.Forms.Label

    ' Named by the handlers and loaders, created by InitializeJoinedControls.
    Friend WithEvents JoinedPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents PsaGrid As System.Windows.Forms.DataGridView
    Friend WithEvents PruefGrid As System.Windows.Forms.DataGridView
    Friend WithEvents StatusGrid As System.Windows.Forms.DataGridView
    Friend WithEvents PsaEditButton As System.Windows.Forms.Button
    Friend WithEvents PsaTerminButton As System.Windows.Forms.Button
    Friend WithEvents PsaDeleteButton As System.Windows.Forms.Button
    Friend WithEvents DocumentsButton As System.Windows.Forms.Button
    Friend WithEvents SelectEmployeesButton As System.Windows.Forms.Button
    Friend WithEvents EditBpButton As System.Windows.Forms.Button
    Friend WithEvents EditNuButton As System.Windows.Forms.Button
    Friend WithEvents PruefControlA As System.Windows.Forms.Button
    Friend WithEvents PruefControlB As System.Windows.Forms.Button
    Friend WithEvents PruefControlC As System.Windows.Forms.Button
    Friend WithEvents PruefControlD As System.Windows.Forms.Button
    Friend WithEvents EmployeeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents TextContextMenu As System.Windows.Forms.ContextMenuStrip

    Public Sub New()
        Me.New("")
    End Sub

    ''' <summary>
    ''' orgUnits holds the keys of the org units selected in the main window, joined by the separator
    ''' that SaveRecord splits _searchText by; a new record is linked to each of them.
    ''' </summary>
    Public Sub New(ByVal orgUnits As String)
        InitializeComponent()
        InitializeJoinedControls()
        _searchText = orgUnits
        StateChecks = New List(Of AppGlobals.ComboItem)
        _selectedIds = New List(Of Integer)
        _selectedIds2 = New List(Of Integer)
    End Sub

    Private Sub InitializeJoinedControls()
        Me.PsaGrid = JoinedControls.Liste("PsaGrid")
        Me.PruefGrid = JoinedControls.Liste("PruefGrid")
        Me.StatusGrid = JoinedControls.Liste("StatusGrid")
        Me.PsaEditButton = JoinedControls.Knopf("PsaEditButton", "Bearbeiten")
        Me.PsaTerminButton = JoinedControls.Knopf("PsaTerminButton", "Prüftermin")
        Me.PsaDeleteButton = JoinedControls.Knopf("PsaDeleteButton", "Löschen")
        Me.btnAddPruef = JoinedControls.Knopf("btnAddPruef", "Prüfung zuordnen")
        Me.DocumentsButton = JoinedControls.Knopf("DocumentsButton")
        Me.SelectEmployeesButton = JoinedControls.Knopf("SelectEmployeesButton", "Mitarbeiter")
        Me.EditBpButton = JoinedControls.Knopf("EditBpButton", "Prüfung bearbeiten")
        Me.EditNuButton = JoinedControls.Knopf("EditNuButton", "Nutzung bearbeiten")
        Me.PruefControlA = JoinedControls.Knopf("PruefControlA", "Prüfung zuordnen")
        Me.PruefControlB = JoinedControls.Knopf("PruefControlB", "Prüfung bearbeiten")
        Me.PruefControlC = JoinedControls.Knopf("PruefControlC", "Prüfung löschen")
        Me.PruefControlD = JoinedControls.Knopf("PruefControlD", "Prüfungen drucken")
        Me.EmployeeComboBox = New System.Windows.Forms.ComboBox With {.Name = "EmployeeComboBox", .Size = New System.Drawing.Size(200, 22)}
        Me.TextContextMenu = New System.Windows.Forms.ContextMenuStrip With {.Name = "TextContextMenu"}
        Me.FifthInputBox.ContextMenuStrip = Me.TextContextMenu
        Me.JoinedPanel = JoinedControls.Zeile(Me, Me.PsaEditButton, Me.PsaTerminButton, Me.PsaDeleteButton, Me.btnAddPruef, Me.DocumentsButton, Me.SelectEmployeesButton, Me.EditBpButton, Me.EditNuButton, Me.PruefControlA, Me.PruefControlB, Me.PruefControlC, Me.PruefControlD, Me.EmployeeComboBox, Me.PsaGrid, Me.PruefGrid, Me.StatusGrid)
        ' The list of the PPE records' inspections opens the inspection dialog; nothing wired these.
        AddHandler Me.PsaEditButton.Click, AddressOf OnEditButtonClick
        AddHandler Me.PsaDeleteButton.Click, AddressOf DeleteSelectedEntries
        AddHandler Me.btnAddPruef.Click, AddressOf AssignTestsToPsa
        AddHandler Me.PsaGrid.CellDoubleClick, AddressOf OnGridCellDoubleClick
        AddHandler Me.PsaGrid.KeyDown, AddressOf OnGridKeyDown
    End Sub

    Private Sub PsaForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        UpdateForm()
    End Sub

    ''' <summary>
    ''' Loads the record (or only the columns, for a new one) into the controls, applies the rights
    ''' and the record lock, and loads the lists the window shows.
    ''' </summary>
    Private Sub UpdateForm()
        Try
            If SettingsData Is Nothing Then
                SettingsData = New lorreVel.DBDaten(AppGlobals.FDB)
                PsaData = New lorreVel.DBDaten(AppGlobals.FDB)
                GridData = New lorreVel.DBDaten(AppGlobals.FDB)
                CaseData = New lorreVel.DBDaten(AppGlobals.FDB)
                SecondaryCaseData = New lorreVel.DBDaten(AppGlobals.FDB)
                EditMode = AppGlobals.CheckAccessAndClose(Me.Controls, Me, ObjID)
                If EditMode = 0 Then
                    Me.Close()
                    Exit Sub
                End If
                PruefStatusValue = EditMode
                CurrentMode = CType(EditMode, DatabaseMaintenance.LockResult)
                If ObjID <> Nothing Then
                    CurrentMode = DatabaseMaintenance.AcquireRecordLock(ResourceStrings.LookupString(80200), ResourceStrings.LookupString(15966), CInt(ObjID), Me.Name, EditMode, True)
                End If
            End If
            ' A new record loads no row, only the columns that SaveRecord adds its row to.
            SettingsData.HoleDaten("SELECT * FROM " & ResourceStrings.LookupString(80200) & " WHERE " & ResourceStrings.LookupString(15966) & " = " & If(ObjID = Nothing, "-1", CLng(ObjID).ToString()), True, True)
            If ObjID = Nothing Then
                DatabaseUpdater.ClearControls(Me.Controls)
                EditMode = ApplyAccessRights(Nothing, False)
            Else
                DatabaseUpdater.LoadControlsFromRow(SettingsData.Tabelle.Rows(0), Me.Controls)
                EditMode = ApplyAccessRights(ObjID, True)
                LoadPsaGrid()
                FormatCaseGrid()
                FormatSecondaryGrid()
                LoadGridData()
                LoadAssignments()
            End If
            UpdateTitleLabel()
            UpdateButtonVisibility()
            UpdateButtonStates()
            ZweiButtonPanel.HasChanged = False
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Class
