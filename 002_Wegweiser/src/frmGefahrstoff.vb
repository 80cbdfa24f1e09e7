' Runs a detail dialog for one record, identified by ObjID, or for a new record when ObjID is
' empty. OnFormLoad first works out the user's rights and takes a record lock, then wires the
' action buttons and date fields and calls UpdateForm. UpdateForm loads the row into the controls,
' sets three check boxes from lookup queries, and decides whether the form stays editable. It then
' calls ShowPictures, which reads a delimited code string from the row and lets ApplyPictures set
' nine picture boxes to an "empty" or a "set" image. The fields _minRight, _effectiveRight,
' _accessState and _dropCount are shared by load and refresh, and together they decide
' editability.
Imports lorreVel

Partial Public Class frmGefahrstoff

    Inherits Wegweiser.frmParGrand

    Friend WithEvents LblSdb As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TxtSdbAblageort As System.Windows.Forms.TextBox
    Friend WithEvents JedDatumGisSeldario As lorreVel.jvDatum
    Friend WithEvents BtnDelGbi As System.Windows.Forms.Button
    Friend WithEvents TxtGisbauInformation As System.Windows.Forms.TextBox
    Friend WithEvents BtnGiAnzeigen As System.Windows.Forms.Button
    Friend WithEvents BtnGiVerknuepfen As System.Windows.Forms.Button
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TxtGiscode As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents LblGbi As System.Windows.Forms.Label

    ''' <summary>
    ''' Key of the record being edited; Nothing means a new record, and it is converted with CInt
    ''' before it goes into each query string.
    ''' </summary>
    Public ObjID As String = Nothing
    ''' <summary>
    ''' Upper bound for _effectiveRight: the right read from the database is lowered to this value
    ''' whenever it is higher.
    ''' </summary>
    Public OrgRecht As Integer = 3 'Rechte der Organisation
    Dim _accessState As DatabaseMaintenance.LockResult
    Dim _changesConfirmed As Boolean = True
    Dim _orgName As String
    Dim _dbData As lorreVel.DBDaten
    ''' <summary>
    ''' Right returned by AppGlobals.CheckAccessAndClose; 0 aborts the load, and anything below 2
    ''' forces read-only mode.
    ''' </summary>
    Dim _minRight As Integer = 2
    ''' <summary>
    ''' Editability flag: 2 leaves the controls enabled, and 1 makes UpdateForm disable them all; it
    ''' is only ever lowered to 1 or kept at 2.
    ''' </summary>
    Dim _dropCount As Integer = 2
    ''' <summary>
    ''' Right for this record read from the database and capped by OrgRecht; 0 aborts, 1 means
    ''' read-only.
    ''' </summary>
    Dim _effectiveRight As Integer
    ''' <summary>
    ''' Index of the current record in the navigation combo, captured after UpdateForm selects ObjID
    ''' there.
    ''' </summary>
    Dim _previousIndex As Integer
    Dim _codeValue As String = ""
    Dim _firstFilePath As String = ""
    Dim _numberValue As String = ""
    Dim _dataTable As DataTable = Nothing
    ''' <summary>
    ''' Passed through to AcquireRecordLock as its last argument when the lock is taken during load.
    ''' </summary>
    Public mitFrageBelegen As Boolean = True
    Dim _isLoading As Boolean = False
    Public gStrBildPfad As String = ResourceStrings.LookupString(105037)

    ''' <summary>
    ''' Both constructors run InitializeComponent before InitializeJoinedControls, because the
    ''' second call works on controls that the first creates.
    ''' </summary>
    Public Sub New(ByVal strOrgName As String)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        InitializeJoinedControls()
        ' Fügen Sie den Initialisierungscode nach dem Aufruf von InitializeComponent() hinzu.
        _orgName = strOrgName
    End Sub

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        InitializeJoinedControls()
        ' Fügen Sie den Initialisierungscode nach dem Aufruf von InitializeComponent() hinzu.
        _orgName = ""
    End Sub

    ''' <summary>
    ''' The order of steps matters: rights and lock checks can close the form before any data is
    ''' loaded, and _dbData must exist before UpdateForm uses it.
    ''' </summary>
    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Rechte für Organisation einlesen
            _isLoading = True
            Me.ButtonOne.Visible = Debugger.IsAttached

            ' Any right below 2 returned here later forces _dropCount to 1.
            _minRight = AppGlobals.CheckAccessAndClose(Me.Controls, Me, Me.ObjID)

            DetailsTabPage.BackColor = modShared.tcol
            Me.TabPageOne.BackColor = modShared.tcol
            Me.TabPageTwo.BackColor = modShared.tcol
            Me.Font = modShared.gFntStd
            Me.LabelSeven.Font = modShared.gFntStdBld
            Me.LblSdb.Font = modShared.gFntStdBld
            Me.LblGbi.Font = modShared.gFntStdBld
            Me.AcceptButton = ActionButtons.btnOK
            Me.CancelButton = ActionButtons.btnClose
            If ObjID <> Nothing Then
                'Ein Recht einlesen
                Dim Daten As New lorreVel.DBDaten(AppGlobals.FDB)
                Daten.HoleDaten(ResourceStrings.LookupString(239967) & CInt(ObjID), True, False)
                ' The right comes from classifying the rows of the rights query; when OrgRecht is
                ' lower, it caps the result, so with OrgRecht 3 and a stored right of 2 the
                ' effective right stays 2.
                Me._effectiveRight = DatabaseUpdater.ClassifyRowIds(Daten.Tabelle)
                If Me.OrgRecht < Me._effectiveRight Then Me._effectiveRight = Me.OrgRecht
                ' With no right at all, the dialog returns Abort and closes before anything is
                ' locked or loaded.
                If _effectiveRight = 0 Or _minRight = 0 Then
                    MsgBox(ResourceStrings.LookupString(241340), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Me.DialogResult = System.Windows.Forms.DialogResult.Abort
                    Me.Close()
                    Exit Sub
                End If
                If _effectiveRight = 1 Then
                    _dropCount = 1
                End If
                ' A False result ends the load with Abort, before AcquireRecordLock is tried.
                If DatabaseMaintenance.HasExistingLock(ResourceStrings.LookupString(241399), ResourceStrings.LookupString(241406), Me.ObjID) = False Then
                    MsgBox(ResourceStrings.LookupString(241401), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Me.DialogResult = System.Windows.Forms.DialogResult.Abort
                    Close()
                    Exit Sub
                End If
                ' The lock result is kept in _accessState, and UpdateForm checks it again: 0
                ' closes the form, 1 gives read-only, and 2 is required for editing.
                _accessState = DatabaseMaintenance.AcquireRecordLock(ResourceStrings.LookupString(241399), ResourceStrings.LookupString(241406), CInt(ObjID), ResourceStrings.LookupString(241368), _minRight, Me.mitFrageBelegen)
                If _accessState = 0 Then
                    Me.Close()
                    Exit Sub
                End If
                If _accessState = 1 Then
                    _dropCount = 1
                End If
            End If
            ' Applies to new records as well, since ObjID may be Nothing here and this line still
            ' runs.
            If _minRight < 2 Then _dropCount = 1
            ' Must be created before UpdateForm, which fills its Tabelle, and before
            ' ApplyMaxLengths, which reads that table's schema.
            _dbData = New lorreVel.DBDaten(AppGlobals.FDB)
            If DatabaseUpdater.DebugMode = True Then
                Call DatabaseUpdater.IncrementEntryCount(Me.Name)
            End If
            ' The navigation combo and the title label are shown as alternatives; UpdateForm may
            ' later hide the combo again.
            Me.JvCboNavII1.Visible = DatabaseUpdater.ShowNavigation
            Me.JvLblTtl1.Visible = (DatabaseUpdater.ShowNavigation = False)

            ' Falls back to centering on the parent when the shared centering routine returns
            ' False.
            If ModGlobal.pfcCenterFrm(Me, "") = False Then
                Call Me.CenterToParent()
            End If

            Me.Icon = My.Resources.FormIcon
            ' The background thumbnail is sized from the scaled offsets minus 30 and minus 17
            ' pixels.
            Me.Panel1.BackgroundImage = My.Resources.PanelBackground.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX - 30, DatabaseUpdater.ScaledOffsetY - 17, AppGlobals.ThumbnailCallback, IntPtr.Zero)

            DropTargetButton.Image = My.Resources.DropTargetImage.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
            DropTargetButton.Image.Tag = ResourceStrings.LookupString(30562)

            HelpButton.Image = My.Resources.HelpImage.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
            HelpButton.Image.Tag = ResourceStrings.LookupString(30587)

            Me.offTop = 50
            Me.AcceptButton = ActionButtons.btnOK
            Me.CancelButton = ActionButtons.btnClose
            ' ActionButtons raises these events for close and for restoring old values; the
            ' handlers are added once per load.
            AddHandler ActionButtons.SchliessenClick, AddressOf Schliessen
            AddHandler ActionButtons.AlteWerteSetzen, AddressOf CloseForm
            ' Typing in either date field marks the form as changed, while closing the date picker
            ' uses a different handler for each field.
            AddHandler Me.JedDatumGisSeldario.Tastendruck, AddressOf MarkChangedOnEdit
            AddHandler Me.JedDatumGisSeldario.DatumSchliessen, AddressOf MarkChangedOnSelect
            Me.JedDatumGisSeldario.Davor = False
            Me.JedDatumGisSeldario.jvFormat = DatabaseUpdater.GetShortDatePattern()
            Me.JedDatumGisSeldario.AnderesDatum = Nothing
            AddHandler Me.DatumValue.Tastendruck, AddressOf MarkChangedOnEdit
            AddHandler Me.DatumValue.DatumSchliessen, AddressOf MarkChangedOnLeave
            Me.DatumValue.Davor = False
            Me.DatumValue.jvFormat = DatabaseUpdater.GetShortDatePattern()
            Me.DatumValue.AnderesDatum = Nothing
            ' Navigating in the combo calls OnNavigationIndexChanged, which works alongside
            ' _previousIndex.
            AddHandler JvCboNavII1.indexChanged, AddressOf OnNavigationIndexChanged
            If DatabaseUpdater.UseCustomDataPath = True Then
                HeadingLabel.Visible = True
            Else
                HeadingLabel.Visible = False
            End If
            ' UpdateForm fills _dbData.Tabelle, so it has to run before ApplyMaxLengths reads that
            ' table.
            UpdateForm()
            Call DatabaseUpdater.ApplyMaxLengths(Me._dbData.Tabelle, Controls)
            ' These two limits are set after ApplyMaxLengths, so they replace whatever that call
            ' assigned to these text boxes.
            Me.TextBoxFive.MaxLength = 1064
            Me.TextBoxFour.MaxLength = 1064
            Me.DetailsGroupBox.BackColor = modShared.tcol
            AdjustButtonHeight()

        Catch ex As Exception
            ' Errors during load are reported and swallowed, so the form can stay open in a partly
            ' initialised state.
            Call clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            Me._isLoading = False
        End Try
    End Sub


    'Markieren Button wenn Maus überfahren
    Private Sub ButtonPicEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpButton.MouseHover, DropTargetButton.MouseHover
        ' Both hover handlers replace the button image with the highlighted or normal variant
        ' returned by getBtnPic.
        Dim s As System.Windows.Forms.Button = CType(sender, System.Windows.Forms.Button)
        s.Image = modShared.btnPics.getBtnPic(s.Image, True)
    End Sub

    'Markieren Button Rückgängig wenn Maus weg vom Button
    Private Sub ButtonPicLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpButton.MouseLeave, DropTargetButton.MouseLeave
        Dim s As System.Windows.Forms.Button = CType(sender, System.Windows.Forms.Button)
        s.Image = modShared.btnPics.getBtnPic(s.Image, False)
    End Sub

    ''' <summary>
    ''' Each button is made 2 pixels taller than the text box beside it.
    ''' </summary>
    Private Sub AdjustButtonHeight()
        Me.AddButton.Height = Me.UnitTextBox.Height + 2
        Me.RemoveButton.Height = Me.QuantityTextBox.Height + 2
    End Sub

    ''' <summary>
    ''' Reloads the record and recomputes editability; it is called from OnFormLoad and is public,
    ''' so it can refresh the open form.
    ''' </summary>
    Public Overloads Sub UpdateForm()
        Try
            ' A new record loads an empty template query, switches to view mode 2 and clears every
            ' control.
            If ObjID = Nothing Then
                _dbData.HoleDaten(ResourceStrings.LookupString(241207), True, False)
                AppGlobals.SetViewMode(2, Me)
                DatabaseUpdater.ClearControls(Me.Controls)
                Me.Text = ResourceStrings.LookupString(241168)
            Else
                _isLoading = True
                _dbData.HoleDaten(ResourceStrings.LookupString(241270) & CInt(ObjID), True, True)
                ' Reads Rows(0) without a row count check; if the query returns no rows, the
                ' exception goes to the Catch below. The stored state picks the view mode and
                ' title, and states 2 and 3 also force read-only.
                Select Case CInt(_dbData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(15313)).ToString)
                    Case 1
                        Call AppGlobals.SetViewMode(2, Me)
                        Me.Text = ResourceStrings.LookupString(241234)
                    Case 3
                        Call AppGlobals.SetViewMode(0, Me)
                        Me.Text = ResourceStrings.LookupString(241227)
                        _dropCount = 1
                    Case 2
                        _dropCount = 1
                End Select
            End If
            ' Only an existing record has a row to copy into the controls and detail rows to
            ' count.
            If ObjID <> Nothing Then
                'nur lesen wenn schon vorhanden
                Call DatabaseUpdater.LoadControlsFromRow(Me._dbData.Tabelle.Rows(0), Controls)
                Dim daten As New lorreVel.DBDaten(AppGlobals.FDB)
                ' Each of the three check boxes is ticked when its query for this ObjID returns at
                ' least one row, and cleared otherwise.
                daten.HoleDaten(ResourceStrings.LookupString(241570) & CInt(ObjID) & ResourceStrings.LookupString(241660), True, False)
                If daten.AnzahlZeilen > 0 Then
                    Me.SecondCheckBox.Checked = True
                Else
                    Me.SecondCheckBox.Checked = False
                End If
                daten.HoleDaten(ResourceStrings.LookupString(241570) & CInt(ObjID) & ResourceStrings.LookupString(241643), True, False)
                If daten.AnzahlZeilen > 0 Then
                    Me.ThirdCheckBox.Checked = True
                Else
                    Me.ThirdCheckBox.Checked = False
                End If
                daten.HoleDaten(ResourceStrings.LookupString(241625) & CInt(ObjID) & ResourceStrings.LookupString(241425), True, False)
                If daten.AnzahlZeilen > 0 Then
                    Me.FirstCheckBox.Checked = True
                Else
                    Me.FirstCheckBox.Checked = False
                End If
            End If
            ' The navigation combo only appears when it has more than one entry and an existing
            ' record is open; otherwise the plain title is shown.
            If JvCboNavII1.jvCboNavLst.Count > 1 And ObjID <> Nothing Then
                Me.JvCboNavII1.NavComboBox.SelectedValue = CInt(ObjID)
                Me._previousIndex = Me.JvCboNavII1.NavComboBox.SelectedIndex
                Me.JvCboNavII1.bolInit = True
            Else
                Me.JvCboNavII1.Visible = False
                Me.JvLblTtl1.Visible = True
            End If
            Me.HintToolTip.SetToolTip(Me.JvCboNavII1.NavComboBox, (CType(Me.JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst)).Text)
            UpdateTitle()
            LoadButtonTexts()
            'Einschränkung für Anzeigerolle
            If ObjID <> Nothing Then
                'Ein Recht einlesen
                Dim Daten As New lorreVel.DBDaten(AppGlobals.FDB)
                ' Rights are read again here, so a refresh also takes in changes to the stored
                ' right and then uses the lock state held since load.
                Daten.HoleDaten(ResourceStrings.LookupString(239967) & CInt(ObjID), True, False)
                Me._effectiveRight = DatabaseUpdater.ClassifyRowIds(Daten.Tabelle)
                If Me.OrgRecht < Me._effectiveRight Then Me._effectiveRight = Me.OrgRecht
                ' Editing needs all three values to be at least 2; for example, a lock result of 1
                ' with both rights at 2 still gives read-only.
                If _effectiveRight < 2 Or Me._minRight < 2 Or _accessState < 2 Then
                    Me._dropCount = 1
                End If
                ' This only keeps an existing 2 and never raises _dropCount back from 1.
                If Me._effectiveRight = 2 And Me._minRight = 2 And _accessState = 2 And Me._dropCount > 1 Then
                    Me._dropCount = 2
                End If
                Me.HintToolTip.SetToolTip(Me.QuantityTextBox, Me.QuantityTextBox.Text)
            End If

            ' Enables or disables every control in one call, based on the final _dropCount.
            If Me._dropCount < 2 Then
                AppGlobals.SetControlsEnabled(Me.Controls, False)
            Else
                AppGlobals.SetControlsEnabled(Me.Controls, True)
            End If
            ' Pictures, file paths and button states are refreshed after the enabled state is set,
            ' and in that order.
            ShowPictures()
            LoadFilePaths()
            UpdateButtonStates()
            ' Loading values into the controls can set the changed flag, so it is reset here and
            ' the form opens unchanged.
            If Me.ActionButtons.HasChanged = True Then Me.ActionButtons.HasChanged = False
        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            _isLoading = False
        End Try
    End Sub

    ''' <summary>
    ''' An error in LoadCodeValue returns a marker string, and the pictures are then left as they
    ''' were instead of being redrawn from bad data; any other exception is swallowed here.
    ''' </summary>
    Private Sub ShowPictures()
        Try
            Dim strTmp As String = LoadCodeValue()
            If Not strTmp.Contains(ResourceStrings.LookupString(15202)) Then
                ApplyPictures(strTmp)
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Re-runs the same query as UpdateForm, so _dbData.Tabelle is reloaded again. Returns "" for a
    ''' new record or when no row comes back.
    ''' </summary>
    Private Function LoadCodeValue() As String
        Dim strRet As String = ""
        Try
            If ObjID <> Nothing Then
                _dbData.HoleDaten(ResourceStrings.LookupString(241270) & CInt(ObjID), True, True)
                If _dbData.Tabelle.Rows.Count <> 0 Then
                    strRet = _dbData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(239653)).ToString
                End If
            End If
        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            ' Returns the marker that ShowPictures checks for when it decides to skip
            ' ApplyPictures.
            strRet = ResourceStrings.LookupString(15202)
        End Try
        Return strRet
    End Function

    ''' <summary>
    ''' Given an empty string, resets all nine boxes; otherwise it updates only the boxes whose
    ''' position appears in the split code string.
    ''' </summary>
    Private Sub ApplyPictures(ByVal strCodes As String)
        Try
            ' In this reset, the boxes map to images 1 to 9 in the order One, Three, Five, Seven,
            ' Nine, Eight, Six, Four, Two, and each Tag is set to 0.
            If strCodes = "" Then
                Me.PictureBoxOne.Image = My.Resources.emptyGBI1
                Me.PictureBoxOne.Tag = 0
                PictureBoxThree.Image = My.Resources.emptyGBI2
                PictureBoxThree.Tag = 0
                PictureBoxFive.Image = My.Resources.emptyGBI3
                PictureBoxFive.Tag = 0
                PictureBoxSeven.Image = My.Resources.emptyGBI4
                PictureBoxSeven.Tag = 0
                PictureBoxNine.Image = My.Resources.emptyGBI5
                PictureBoxNine.Tag = 0
                PictureBoxEight.Image = My.Resources.emptyGBI6
                PictureBoxEight.Tag = 0
                PictureBoxSix.Image = My.Resources.emptyGBI7
                PictureBoxSix.Tag = 0
                PictureBoxFour.Image = My.Resources.emptyGBI8
                PictureBoxFour.Tag = 0
                PictureBoxTwo.Image = My.Resources.emptyGBI9
                PictureBoxTwo.Tag = 0
            Else
                ' Splits on the separator, so a value with two parts yields a count of 2, and only
                ' positions 1 and 2 are updated; boxes for later positions keep their current
                ' image.
                Dim strZhl() As String = Split(strCodes, ResourceStrings.LookupString(19217))
                Dim intCntBldr As Integer = strZhl.Count
                Dim i As Integer = 1
                ' Position i is 1-based and matched to a PictureBox in GroupBoxOne whose name is
                ' the prefix followed by i; the Select blocks only handle positions 1 to 9.
                Do Until i > intCntBldr
                    For Each ctlA As Control In Me.GroupBoxOne.Controls
                        If TypeOf ctlA Is PictureBox Then
                            If ctlA.Name.ToString = ResourceStrings.LookupString(241423) & CStr(i) Then
                                Dim picA As PictureBox = CType(ctlA, PictureBox)
                                ' A part equal to this marker shows the empty image for its
                                ' position; any other value shows the filled image, and each case
                                ' sets the matching Tag.
                                If strZhl(i - 1) = ResourceStrings.LookupString(29313) Then
                                    Select Case i
                                        Case 1
                                            picA.Image = My.Resources.emptyGBI1
                                            picA.Tag = ResourceStrings.LookupString(29313)
                                        Case 2
                                            picA.Image = My.Resources.emptyGBI2
                                            picA.Tag = ResourceStrings.LookupString(29313)
                                        Case 3
                                            picA.Image = My.Resources.emptyGBI3
                                            picA.Tag = ResourceStrings.LookupString(29313)
                                        Case 4
                                            picA.Image = My.Resources.emptyGBI4
                                            picA.Tag = ResourceStrings.LookupString(29313)
                                        Case 5
                                            picA.Image = My.Resources.emptyGBI5
                                            picA.Tag = ResourceStrings.LookupString(29313)
                                        Case 6
                                            picA.Image = My.Resources.emptyGBI6
                                            picA.Tag = ResourceStrings.LookupString(29313)
                                        Case 7
                                            picA.Image = My.Resources.emptyGBI7
                                            picA.Tag = ResourceStrings.LookupString(29313)
                                        Case 8
                                            picA.Image = My.Resources.emptyGBI8
                                            picA.Tag = ResourceStrings.LookupString(29313)
                                        Case 9
                                            picA.Image = My.Resources.emptyGBI9
                                            picA.Tag = ResourceStrings.LookupString(29313)
                                    End Select
                                Else
                                    Select Case i
                                        Case 1
                                            picA.Image = My.Resources.Pic1
                                            picA.Tag = ResourceStrings.LookupString(23764)
                                        Case 2
                                            picA.Image = My.Resources.Pic2
                                            picA.Tag = ResourceStrings.LookupString(23764)
                                        Case 3
                                            picA.Image = My.Resources.Pic3
                                            picA.Tag = ResourceStrings.LookupString(23764)
                                        Case 4
                                            picA.Image = My.Resources.Pic4
                                            picA.Tag = ResourceStrings.LookupString(23764)
                                        Case 5
                                            picA.Image = My.Resources.Pic5
                                            picA.Tag = ResourceStrings.LookupString(23764)
                                        Case 6
                                            picA.Image = My.Resources.Pic6
                                            picA.Tag = ResourceStrings.LookupString(23764)
                                        Case 7
                                            picA.Image = My.Resources.Pic7
                                            picA.Tag = ResourceStrings.LookupString(23764)
                                        Case 8
                                            picA.Image = My.Resources.Pic8
                                            picA.Tag = ResourceStrings.LookupString(23764)
                                        Case 9
                                            picA.Image = My.Resources.Pic9
                                            picA.Tag = ResourceStrings.LookupString(23764)
                                    End Select
                                End If
                            End If
                        End If
                    Next
                    i += 1
                Loop
            End If
        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
End Class
