Imports lorreVel

Partial Public Class frmMitarbeiter_II
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The callers pass the organisation unit(s) a new employee is assigned to (PrintHelpers,
    ''' frmMain); SaveEntry splits _objectKey into one assignment row per unit. Callers without a
    ''' unit use New() and get an empty key, which SaveEntry skips.
    ''' </summary>
    Public Sub New(Optional ByVal orgUnitKey As String = "")

        InitializeComponent()

        _objectKey = orgUnitKey

    End Sub

    ''' <summary>
    ''' Opens the record the caller set in ObjID (or a new one): document right, record lock,
    ''' button bar, then the record itself and the navigator, as the other record windows do.
    ''' </summary>
    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            _dbData = New DBDaten(AppGlobals.FDB)
            _auxRecord = New DBDaten(AppGlobals.FDB)

            AddHandler Me.FormClosing, AddressOf HandleFormClosing
            AddHandler Me.Shown, AddressOf ResizeLayout
            AddHandler Me.KeyDown, AddressOf OnHelpKeyDown
            ' The grids' and fields' own handlers, which no Handles clause attaches.
            AddHandler dgvPersEinsatz.CellDoubleClick, AddressOf OnCellClick
            AddHandler dgvPersEinsatz.KeyDown, AddressOf PersEinsatzKeyDown
            AddHandler dgvQuali.CellDoubleClick, AddressOf OnQualiCellDoubleClick
            AddHandler dgvQuali.KeyDown, AddressOf QualifikationKeyDown
            AddHandler dgvQuali.ColumnHeaderMouseClick, AddressOf OnQualiHeaderClick
            AddHandler dgvMbK.KeyDown, AddressOf PsaKeyDown
            AddHandler DeploymentStatusGrid.ColumnHeaderMouseClick, AddressOf OnAabvHeaderClick
            AddHandler PhotoButton.Click, AddressOf ChoosePhotoClick
            ' The deleted-entries filter the user chose last time (OnShowDeletedChanged stores it).
            ShowDeletedCheckBox.Checked = My.Settings.showMaDeletedItems
            AddHandler ShowDeletedCheckBox.CheckedChanged, AddressOf OnShowDeletedChanged
            AddHandler EmailTextBox.Leave, AddressOf ValidateEmailAddress

            _docRight = AppGlobals.CheckAccessAndClose(Me.Controls, Me, ObjID)

            If ObjID <> Nothing Then
                ' The record must still exist and be lockable; otherwise the window closes before
                ' anything is shown.
                If Not DatabaseMaintenance.HasExistingLock(ResourceStrings.LookupString(80338), ResourceStrings.LookupString(14053), ObjID) Then
                    MsgBox("Mitarbeiterdaten konnten nicht abgerufen werden", MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Me.Close()
                    Exit Sub
                End If
                _accessCategory = DatabaseMaintenance.AcquireRecordLock(ResourceStrings.LookupString(80338), ResourceStrings.LookupString(81017), CInt(ObjID), "Locking_PSTAMM", _docRight, True)
                If _accessCategory = DatabaseMaintenance.LockResult.Abbruch Then
                    Me.Close()
                    Exit Sub
                End If
            End If

            If Not ModGlobal.pfcCenterFrm(Me, "") Then Me.CenterToParent()

            AddHandler TwoButtonsControl.SchliessenClick, AddressOf Schliessen
            AddHandler TwoButtonsControl.AlteWerteSetzen, AddressOf AlteWerteSetzen
            Me.AcceptButton = TwoButtonsControl.AcceptControl
            Me.CancelButton = TwoButtonsControl.CancelControl

            UpdateForm(Nothing)

            'Navigation initiieren
            AddHandler JvCboNavII1.indexChanged, New jvCboNavII.indexChangedEventHandler(AddressOf HandleNavIndexChanged)

            FocusPendingTab()
            DatabaseUpdater.ControlHighlighter.InitializeControlHandlers(Me.Controls, True)
            TwoButtonsControl.HasChanged = False

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Class
