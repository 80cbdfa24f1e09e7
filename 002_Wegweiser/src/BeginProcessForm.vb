' Loads one record, chosen by HauptNr, into a dialog whose behaviour depends on a mode read from
' BegartPara, lets the user edit its name, path and date, and writes the edits back when the
' dialog closes. OnFormLoad sets _mode, builds lookup strings and id dictionaries from several
' queries, loads the main record into _recordData, and then hands over to a grid or tree builder
' for that mode. After that it applies PermissionLevel through SetControlsEnabled. OnCloseClicked
' calls SaveChanges only while PairButtons.HasChanged is set. SaveChanges writes row 0 of
' _recordData back, then stores the related data object for the current _mode, so _mode has to be
' set during load before any save.
Imports lorreVel
Imports C1.Win.C1FlexGrid
Imports lorreVel.modShared

Partial Public Class BeginProcessForm
    Inherits frmParGrand

    ''' <summary>
    ''' Of these, only the visibility of FirstButton2 and SecondButton2 is set in the code shown;
    ''' they follow SkipRegistryCheck like ThirdButton and FourthButton.
    ''' </summary>
    Friend WithEvents FirstButton2 As System.Windows.Forms.Button
    Friend WithEvents SecondButton2 As System.Windows.Forms.Button
    Friend WithEvents ProcessLabel As System.Windows.Forms.Label
    Friend WithEvents MobileExpGroup As System.Windows.Forms.GroupBox

    ''' <summary>
    ''' Maps the mode to a resource text, and a mode outside the four cases gives an empty string.
    ''' As a side effect it also assigns _mode, which OnFormLoad assigns again anyway.
    ''' </summary>
    Private Function GetModeLabel() As String
        Dim retVal As String = ""
        _mode = CType(BegartPara, DatabaseUpdater.HighlightKind)
        Select Case _mode
            Case (DatabaseUpdater.HighlightKind.iPruefliste)
                retVal = ResourceStrings.LookupString(171859)
            Case (DatabaseUpdater.HighlightKind.iBegehung)
                retVal = ResourceStrings.LookupString(171856)
            Case (DatabaseUpdater.HighlightKind.iActiv)
                retVal = ResourceStrings.LookupString(44013)
            Case (DatabaseUpdater.HighlightKind.iMangel)
                retVal = ResourceStrings.LookupString(171869)
        End Select
        Return retVal
    End Function

    Private Sub OnFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Me.Font = gFntStd

            ' The debug counter is keyed by form name plus mode label, so each mode of this form
            ' is counted under its own key.
            If DatabaseUpdater.DebugMode Then
                Dim modeLabel As String = GetModeLabel()
                DatabaseUpdater.IncrementEntryCount(Me.Name & modeLabel)
            End If

            ' Assigned here on every load, whatever the debug branch did, because both Select
            ' blocks below and SaveChanges branch on it.
            _mode = CType(BegartPara, DatabaseUpdater.HighlightKind)

            ' The footer group is shown only in iMangel mode and only when the setting is on;
            ' otherwise it keeps its designer visibility.
            If _mode = DatabaseUpdater.HighlightKind.iMangel Then
                If My.Settings.showGbMobi Then FooterGroup.Visible = True
            End If

            Icon = My.Resources._32P1
            ' 50 is scaled by UiScale and stored as Short. CShort rounds half to even, so a scale
            ' of 1.25 gives 62.5, which becomes 62, while 1.5 gives 75.
            offTop = CShort(50 * DatabaseUpdater.UiScale)

            ' Each hover button gets a square thumbnail ThumbnailSize pixels wide. Tag is set
            ' after the assignment because it belongs to the new Image object, not to the button.
            HoverButton.Image = My.Resources._30Zahnrad.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
            HoverButton.Image.Tag = ResourceStrings.LookupString(30587)
            SeventhHoverButton.Image = My.Resources._43Pdf_32.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
            SeventhHoverButton.Image.Tag = ResourceStrings.LookupString(29815)
            Me.EighthHoverButton.Image = My.Resources._49activX.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
            Me.EighthHoverButton.Image.Tag = ResourceStrings.LookupString(29822)

            Me.PreviewPictureBox.Visible = DatabaseUpdater.show4WegweiserFilm
            HelpTooltip.SetToolTip(Me.PreviewPictureBox, ResourceStrings.LookupString(53087))

            Control.CheckForIllegalCrossThreadCalls = False

            ' The four extra buttons are shown only when SkipRegistryCheck is set.
            ThirdButton.Visible = DatabaseUpdater.SkipRegistryCheck
            FourthButton.Visible = DatabaseUpdater.SkipRegistryCheck

            FirstButton2.Visible = DatabaseUpdater.SkipRegistryCheck
            SecondButton2.Visible = DatabaseUpdater.SkipRegistryCheck

            ' _recordData will hold the main record in row 0. SaveChanges later writes the edited
            ' fields into that same row and stores it.
            _recordData = New DBDaten(AppGlobals.FDB)

            ' Both close and reset end in Me.Close. Only the close path checks HasChanged and
            ' saves. AcceptButton and CancelButton send Enter and Escape to the pair's OK and
            ' Cancel buttons.
            AddHandler PairButtons.SchliessenClick, AddressOf Me.OnCloseClicked
            AddHandler PairButtons.AlteWerteSetzen, AddressOf OnResetValuesRequested
            Me.AcceptButton = CType(Me.PairButtons.btnOK, IButtonControl)
            Me.CancelButton = CType(Me.PairButtons.btnCancel, IButtonControl)

            Me.PrintOptionsGroup.Visible = True
            Me.SecondRadioButton.Checked = True

            ' The first switch only builds lookup data. The three inspection-type modes share one
            ' branch, iMangel has its own, and any other mode builds nothing here.
            Select Case _mode
                Case (DatabaseUpdater.HighlightKind.iBegehung), (DatabaseUpdater.HighlightKind.iPruefliste), (DatabaseUpdater.HighlightKind.iActiv)

                    SubAssignmentData.HoleDaten(ResourceStrings.LookupString(171866), True, False)
                    ' Starts with a fixed resource text, and every row value is appended after the
                    ' separator resource 58150. Two rows A and B give start, separator, A,
                    ' separator, B.
                    _allNames = ResourceStrings.LookupString(171187)

                    Dim fDBDaten As New DBDaten(AppGlobals.SecondaryConnection)
                    fDBDaten.HoleDaten(ResourceStrings.LookupString(196220), False, False)
                    For Each fDBZeile As DataRow In fDBDaten.Tabelle.Rows
                        _allNames = _allNames & ResourceStrings.LookupString(58150) & fDBZeile.Item(ResourceStrings.LookupString(43396)).ToString
                    Next

                    Dim kDBDaten As DBDaten

                    kDBDaten = New DBDaten(AppGlobals.FDB)
                    ' The query text is two resource strings with the literal 1 placed between
                    ' them, the same construction used for fDBDatenBt in the iMangel branch.
                    kDBDaten.HoleDaten(ResourceStrings.LookupString(196535) & 1 & ResourceStrings.LookupString(196504), True, False)

                    For Each kDbZeile As DataRow In kDBDaten.Tabelle.Rows
                        _allNames = _allNames & ResourceStrings.LookupString(58150) & kDbZeile.Item(ResourceStrings.LookupString(13887)).ToString
                    Next

                    ' Cleared before refilling so that the list holds only the values from the
                    ' query below.
                    _exportLines.Clear()

                    _selectedNameText = ResourceStrings.LookupString(171187)
                    ' The same fDBDaten object is reused for a second query, and the loop reads
                    ' its Tabelle after this call.
                    fDBDaten.HoleDaten(ResourceStrings.LookupString(196606), False, False)
                    For Each fDBZeile As DataRow In fDBDaten.Tabelle.Rows
                        _exportLines.Add(fDBZeile.Item(ResourceStrings.LookupString(196403)).ToString)
                        ' The same column value goes into two places: the list gets the raw value,
                        ' and the string gets it appended after the separator.
                        _selectedNameText = _selectedNameText & ResourceStrings.LookupString(58150) & fDBZeile.Item(ResourceStrings.LookupString(196403)).ToString
                    Next
                Case DatabaseUpdater.HighlightKind.iMangel
                    Dim dDBDaten As New DBDaten(AppGlobals.FDB)

                    ' _categoryNames and _column11Ids are filled together, so each name added to
                    ' the string also gets its integer id in the dictionary.
                    _categoryNames = ResourceStrings.LookupString(171172)

                    Dim fDBDatenBt As New DBDaten(AppGlobals.FDB)
                    fDBDatenBt.HoleDaten(ResourceStrings.LookupString(196535) & 1 & ResourceStrings.LookupString(196504), True, False)
                    For Each fDBZeile As DataRow In fDBDatenBt.Tabelle.Rows
                        ' The key test keeps duplicate names out of _column11Ids.
                        If Not _column11Ids.ContainsKey(fDBZeile.Item(ResourceStrings.LookupString(13887)).ToString) Then
                            _categoryNames = _categoryNames & ResourceStrings.LookupString(58150) & fDBZeile.Item(ResourceStrings.LookupString(13887)).ToString
                            ' CInt on a DBNull id throws, which leaves the load and ends in the
                            ' outer Catch.
                            _column11Ids.Add(fDBZeile.Item(ResourceStrings.LookupString(13887)).ToString, CInt(fDBZeile.Item(ResourceStrings.LookupString(85257))))
                        End If
                    Next

                    dDBDaten.HoleDaten(ResourceStrings.LookupString(171158) & 1 & ResourceStrings.LookupString(171261), True, False)

                    Dim ssRahmenVTS As String = ""
                    _selectedFileName = ResourceStrings.LookupString(171172)

                    ' The label is the first column alone when the second column is DBNull or
                    ' empty, and otherwise first, separator 10201, second. For example, "X" with
                    ' an empty second column gives just "X".
                    For Each dDBZeile As DataRow In dDBDaten.Tabelle.Rows
                        If dDBZeile.Item(ResourceStrings.LookupString(12600)) Is DBNull.Value Then
                            ssRahmenVTS = dDBZeile.Item(ResourceStrings.LookupString(12576)).ToString
                        Else
                            If dDBZeile.Item(ResourceStrings.LookupString(12600)).ToString.Length = 0 Then
                                ssRahmenVTS = dDBZeile.Item(ResourceStrings.LookupString(12576)).ToString
                            Else
                                ssRahmenVTS = dDBZeile.Item(ResourceStrings.LookupString(12576)).ToString & ResourceStrings.LookupString(10201) & dDBZeile.Item(ResourceStrings.LookupString(12600)).ToString
                            End If
                        End If

                        If ssRahmenVTS.Length > 255 Then
                            ssRahmenVTS = ssRahmenVTS.Substring(0, 254)
                        End If

                        ' The check runs against the dictionary keys, so only exact repeats are
                        ' skipped. Exact repeats therefore never reach Dictionary.Add, which would
                        ' throw on a duplicate key.
                        If Not _column10Ids.ContainsKey(ssRahmenVTS) Then
                            _selectedFileName = _selectedFileName & ResourceStrings.LookupString(58150) & ssRahmenVTS
                            _column10Ids.Add(ssRahmenVTS, CInt(dDBZeile.Item(ResourceStrings.LookupString(14053))))
                        End If
                    Next
            End Select

            ' Runs between the lookup-building switch and the switch that loads the record and
            ' builds the grid or tree.
            InitializeCellStyles()

            ' Each branch reads Rows(0) without checking the row count, so a HauptNr with no
            ' matching row throws and ends in the Catch, leaving the form partly filled.
            Select Case _mode
                Case (DatabaseUpdater.HighlightKind.iBegehung), (DatabaseUpdater.HighlightKind.iActiv)
                    Me.Panel1.BackgroundImage = My.Resources._16puef_n.GetThumbnailImage(CInt(DatabaseUpdater.ScaledOffsetX), CInt(DatabaseUpdater.ScaledOffsetY), AppGlobals.ThumbnailCallback, IntPtr.Zero)

                    _recordData.HoleDaten(ResourceStrings.LookupString(84433) & HauptNr, True, False)

                    Me.JvLblTtl1.setText(_recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(58040)).ToString, 60)
                    Me.Text = ResourceStrings.LookupString(59837)
                    Me.PathTextBox.Text = _recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(135693)).ToString
                    ' A DBNull date switches the picker to Custom format with a resource format
                    ' string. SaveChanges treats Custom format as "no date" and writes DBNull
                    ' back. Otherwise the short pattern is set and the stored date is shown.
                    If _recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(135798)) Is DBNull.Value Then
                        Me.DataItemValue.Datum.Format = DateTimePickerFormat.Custom
                        Me.DataItemValue.Datum.CustomFormat = ResourceStrings.LookupString(29325)
                    Else
                        Me.DataItemValue.Datum.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                        Me.DataItemValue.Datum.Format = DateTimePickerFormat.Short
                        Me.DataItemValue.Datum.Value = CDate(_recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(135798)))
                    End If

                    ' The linked name is looked up only when the key column has a value, and it is
                    ' taken only if exactly one row matches. With zero or several matches,
                    ' _linkedName keeps its previous value.
                    If _recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(93992)) IsNot DBNull.Value Then
                        Dim hDBDaten As New DBDaten(AppGlobals.FDB)
                        hDBDaten.HoleDaten(ResourceStrings.LookupString(171218) & _recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(93992)).ToString, True, False)

                        If hDBDaten.AnzahlZeilen = 1 Then
                            _linkedName = hDBDaten.Tabelle.Rows(0).Item(ResourceStrings.LookupString(171064)).ToString
                        End If
                    Else
                        _linkedName = ""
                    End If

                    Me.NameTextBox.Text = _recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(135805)).ToString

                    ' iBegehung gets the compact grid and iActiv the full one. iPruefliste never
                    ' reaches this branch.
                    If _mode = DatabaseUpdater.HighlightKind.iBegehung Then
                        BuildPlanGridCompact()
                    Else
                        BuildPlanGrid()
                    End If
                Case (DatabaseUpdater.HighlightKind.iMangel)
                    Panel1.BackgroundImage = My.Resources._16mang_n.GetThumbnailImage(CInt(DatabaseUpdater.ScaledOffsetX), CInt(DatabaseUpdater.ScaledOffsetY), AppGlobals.ThumbnailCallback, IntPtr.Zero)

                    _recordData.HoleDaten(ResourceStrings.LookupString(171054) & HauptNr, True, False)

                    Me.JvLblTtl1.setText(_recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(13887)).ToString, 60)
                    Me.Text = ResourceStrings.LookupString(171111)
                    Me.PathTextBox.Text = _recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(135693)).ToString
                    Me.NameTextBox.Text = _recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(135805)).ToString

                    If _recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1777)) IsNot DBNull.Value Then

                        Dim hDBDaten As New DBDaten(AppGlobals.FDB)
                        hDBDaten.HoleDaten(ResourceStrings.LookupString(171073) & _recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1777)).ToString, True, False)

                        If hDBDaten.AnzahlZeilen = 1 Then
                            _linkedName = hDBDaten.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1783)).ToString
                        End If
                    Else
                        _linkedName = ""
                    End If

                    ' Same null-date convention as the other branches: Custom format marks a
                    ' missing date for SaveChanges.
                    If _recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(135798)) Is DBNull.Value Then
                        Me.DataItemValue.Datum.Format = DateTimePickerFormat.Custom
                        Me.DataItemValue.Datum.CustomFormat = ResourceStrings.LookupString(29325)
                    Else
                        Me.DataItemValue.Datum.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                        Me.DataItemValue.Datum.Format = DateTimePickerFormat.Short
                        Me.DataItemValue.Datum.Value = CDate(_recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(135798)))
                    End If

                    Dim clsSQLite As New clsJvSqLite()
                    Dim entryName As String = _recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(13887)).ToString

                    ' The database name is built from HauptNr, a separator and the entry name,
                    ' together with the file-name part of BackupSourcePath and the mode as an
                    ' integer. Its last segment is dropped and a resource suffix is appended.
                    _basePath = AppGlobals.DropLastSegment(clsSQLite.slGetFullDBName(HauptNr.ToString & ResourceStrings.LookupString(29327) & entryName, DocumentTools.GetFileNamePart(AppGlobals.BackupSourcePath, False), CInt(_mode))) & ResourceStrings.LookupString(22235)

                    Dim clsPRT As Integer
                    ' A DBNull value counts as 0, so only a stored positive value limits
                    ' permissions below.
                    If _recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(144341)) Is DBNull.Value Then
                        clsPRT = 0
                    Else
                        clsPRT = CInt(_recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(144341)))
                    End If

                    ' Below level 2 the extras stay off. Any positive clsPRT also caps
                    ' PermissionLevel at 1, for example 3 becomes 1, which makes the form
                    ' read-only through SetControlsEnabled and OnCloseClicked.
                    If PermissionLevel < 2 Then _canEditExtras = False
                    If clsPRT > 0 Then
                        If PermissionLevel > 1 Then
                            PermissionLevel = 1
                        End If
                    End If

                    FillMeasureGrid(False)

                Case (DatabaseUpdater.HighlightKind.iPruefliste)
                    Me.Panel1.BackgroundImage = My.Resources._16puef_n.GetThumbnailImage(CInt(DatabaseUpdater.ScaledOffsetX), CInt(DatabaseUpdater.ScaledOffsetY), AppGlobals.ThumbnailCallback, IntPtr.Zero)

                    _recordData.HoleDaten(ResourceStrings.LookupString(35563) & HauptNr, True, False)

                    Me.JvLblTtl1.setText(_recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(171438)).ToString, 60)
                    Me.Text = ResourceStrings.LookupString(59837)
                    Me.PathTextBox.Text = _recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(135693)).ToString
                    If _recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(135798)) Is DBNull.Value Then
                        Me.DataItemValue.Datum.Format = DateTimePickerFormat.Custom
                        Me.DataItemValue.Datum.CustomFormat = ResourceStrings.LookupString(29325)
                    Else
                        Me.DataItemValue.Datum.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                        Me.DataItemValue.Datum.Format = DateTimePickerFormat.Short
                        Me.DataItemValue.Datum.Value = CDate(_recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(135798)))
                    End If

                    If _recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(93992)) IsNot DBNull.Value Then
                        Dim hDBDaten As New DBDaten(AppGlobals.FDB)
                        hDBDaten.HoleDaten(ResourceStrings.LookupString(171218) & _recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(93992)).ToString, True, False)

                        If hDBDaten.AnzahlZeilen = 1 Then
                            _linkedName = hDBDaten.Tabelle.Rows(0).Item(ResourceStrings.LookupString(171064)).ToString
                        End If
                    Else
                        _linkedName = ""
                    End If

                    Me.NameTextBox.Text = _recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(135805)).ToString

                    ' The checklist mode shows a tree instead of a grid.
                    LoadTree()
            End Select
            ' Receives PermissionLevel after any lowering done in the iMangel branch.
            SetControlsEnabled(PermissionLevel)

            If PermissionLevel < 2 Then Me.SeventhHoverButton.Enabled = False
            ' NinthButton is only ever switched on here, never off, so it otherwise keeps its
            ' designer state.
            If _canEditExtras Then NinthButton.Enabled = True

            ' Typing in the date control or closing its picker marks the form as changed, which
            ' OnCloseClicked uses to decide whether to save.
            AddHandler DataItemValue.Tastendruck, AddressOf MarkChanged
            AddHandler DataItemValue.DatumSchliessen, AddressOf MarkDirty
            ' Chooses the tooltip from BegartPara directly rather than _mode. The two hold the
            ' same value after the CType above.
            If BegartPara = DatabaseUpdater.HighlightKind.iMangel Then Me.HelpTooltip.SetToolTip(Me.FifthButton, ResourceStrings.LookupString(171414)) Else Me.HelpTooltip.SetToolTip(Me.FifthButton, ResourceStrings.LookupString(171487))

            Me.HelpTooltip.SetToolTip(Me.SixthButton, ResourceStrings.LookupString(171293))

            ' Runs after all visibility and enabled states are set, over the form's whole Controls
            ' collection.
            DatabaseUpdater.ControlHighlighter.InitializeControlHandlers(Controls, False)
            ' Row index 1 exists only when the grid has more than one row, so a grid with zero or
            ' one row selects nothing.
            If DataGrid.Rows.Count > 1 Then
                DataGrid.Rows(1).Selected = True
            End If

        Catch ex As Exception

            ' Any failure skips the rest of the load but still reaches the line after End Try, so
            ' _isInitializing is cleared either way.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try

        _isInitializing = False

    End Sub

    ''' <summary>
    ''' Wired to MouseHover, so the highlight image appears after the hover delay. MouseLeave passes
    ''' False to getBtnPic to swap it back.
    ''' </summary>
    Private Sub OnButtonMouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles HoverButton.MouseHover, SeventhHoverButton.MouseHover, EighthHoverButton.MouseHover
        Dim btn As Button = CType(sender, Button)
        btn.Image = btnPics.getBtnPic(btn.Image, True)
    End Sub

    Private Sub OnButtonMouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles HoverButton.MouseLeave, SeventhHoverButton.MouseLeave, EighthHoverButton.MouseLeave
        Dim btn As Button = CType(sender, Button)
        btn.Image = btnPics.getBtnPic(btn.Image, False)
    End Sub

    ''' <summary>
    ''' The point is passed ByRef because Point is a value type, so the caller's variable itself is
    ''' replaced. For example, (10,20) with xVersatz 5 becomes (15,20).
    ''' </summary>
    Public Sub moveControl(ByRef currentControl As Point, Optional ByVal xVersatz As Integer = 0, Optional ByVal yVersatz As Integer = 0)
        currentControl = New Point(currentControl.X + xVersatz, currentControl.Y + yVersatz)
    End Sub

    ''' <summary>
    ''' Levels below 2 disable the edit controls and OK, level 2 enables them, and any level above 2
    ''' changes nothing, leaving the current states.
    ''' </summary>
    Private Sub SetControlsEnabled(ByVal akt As Integer)

        Select Case akt
            Case Is < 2
                Me.NameTextBox.Enabled = False
                Me.PathTextBox.Enabled = False
                Me.DataItemValue.Enabled = False
                Me.SixthButton.Enabled = False
                Me.FifthButton.Enabled = False
                Me.PairButtons.btnOK.Enabled = False
            Case (2)
                Me.NameTextBox.Enabled = True
                Me.PathTextBox.Enabled = True
                Me.DataItemValue.Enabled = True
                Me.SixthButton.Enabled = True
                Me.FifthButton.Enabled = True
                Me.PairButtons.btnOK.Enabled = True
        End Select

    End Sub

    Private Sub OnCloseClicked()

        ' Users below level 2 have any change flag discarded, so closing never tries to save their
        ' edits.
        If PermissionLevel < 2 Then
            Me.PairButtons.HasChanged = False
        End If

        If Me.PairButtons.HasChanged Then
            ' SaveChanges clears HasChanged only on success. If it is still set afterwards the
            ' save failed, and returning keeps the dialog open.
            SaveChanges()
            If Me.PairButtons.HasChanged Then Return
        End If

        ' DialogResult becomes OK only if a save succeeded earlier in this dialog's lifetime.
        If Me._isPrintReady Then
            DialogResult = DialogResult.OK
        End If

        Me.Close()

    End Sub

    Private Sub SaveChanges()

        Try

            ' The edited fields go into the same row 0 that OnFormLoad read.
            _recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(135693)) = Me.PathTextBox.Text
            _recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(135805)) = Me.NameTextBox.Text

            ' Custom format is the load-time marker for "no date", so it is stored as DBNull
            ' rather than the picker's value.
            If Me.DataItemValue.Datum.Format = DateTimePickerFormat.Custom Then
                _recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(135798)) = DBNull.Value
            Else
                _recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(135798)) = Me.DataItemValue.Datum.Value
            End If
            ' The main record is stored first. If this throws, the mode-specific saves and the
            ' flag reset are all skipped.
            _recordData.Speichern("", Nothing)

            ' Each mode stores the related data objects it uses. A mode outside these cases stores
            ' only _recordData.
            Select Case _mode
                Case (DatabaseUpdater.HighlightKind.iMangel)
                    _dbBeginn.Speichern("", Nothing)
                    _attachmentData.Speichern("", Nothing)
                Case (DatabaseUpdater.HighlightKind.iBegehung), (DatabaseUpdater.HighlightKind.iActiv)
                    AssignmentData.Speichern("", Nothing)
                Case (DatabaseUpdater.HighlightKind.iPruefliste)
                    _documentData.Speichern("", Nothing)
            End Select
            ' Reached only when every save above succeeded, which OnCloseClicked relies on to
            ' detect failure.
            Me.PairButtons.HasChanged = False

            Me._isPrintReady = True

        Catch eX As Exception

            clsJvErr.jvErr(eX, True, "", "", False, ResourceStrings.LookupString(29313))
            ' A failed save clears the print-ready flag, so closing later gives no OK result
            ' unless a later save succeeds.
            _isPrintReady = False

        End Try

    End Sub

    ''' <summary>
    ''' Closes without checking HasChanged, so pending edits are dropped and no save is attempted.
    ''' </summary>
    Private Sub OnResetValuesRequested()
        Me.Close()
    End Sub

End Class
