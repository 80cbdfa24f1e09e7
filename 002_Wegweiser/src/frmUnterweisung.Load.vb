' Sets up a data-entry dialog when it loads, paints its background and handles a few small
' interactions. The load handler applies fonts, images and spell-check dictionaries, then works
' out the edit level from Mode, a record lock on ObjID and ParentPrmSt. Next it wires events from
' the button bar, the two date pickers and the navigation combo, builds two grids with the same
' column layout and fills the form. _isDirty and DialogButtons.HasChanged are cleared only after
' all of that, so the dialog opens in an unchanged state. Smaller handlers swap button images on
' hover, size buttons and colour a mandatory text box.
Imports lorreVel

Partial Public Class frmUnterweisung
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The only control field here declared Private; OnFormLoad points its user and main
    ''' dictionaries at files and switches both on or off together.
    ''' </summary>
    Private WithEvents SpellChecker As C1.Win.C1SpellChecker.C1SpellChecker
    Friend WithEvents MainTabControl As System.Windows.Forms.TabControl
    Friend WithEvents SettingsTab As System.Windows.Forms.TabPage
    Friend WithEvents ReviewTab As System.Windows.Forms.TabPage
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents StatusLabel2 As System.Windows.Forms.Label
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ApplyButton2 As System.Windows.Forms.Button
    Friend WithEvents EnableCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents HintLabel As System.Windows.Forms.Label
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents NoteLabel2 As System.Windows.Forms.Label
    Protected Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ReadOnlyNotesCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents ValueLabel As System.Windows.Forms.Label
    Friend WithEvents UnitLabel As System.Windows.Forms.Label
    Friend WithEvents EntryGrid As System.Windows.Forms.DataGridView
    Friend WithEvents SearchTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AmountTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RemarkTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AmountLabel As System.Windows.Forms.Label
    Friend WithEvents DateLabel As System.Windows.Forms.Label
    Friend WithEvents CodeLabel As System.Windows.Forms.Label
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents RemarkLabel As System.Windows.Forms.Label
    Friend WithEvents TitleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TargetLabel As System.Windows.Forms.Label
    Friend WithEvents TargetTextBox As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Button bar whose SchliessenClick and AlteWerteSetzen events are wired in OnFormLoad, and
    ''' whose AcceptControl and CancelControl become the form's Enter and Esc buttons.
    ''' </summary>
    Friend WithEvents DialogButtons As jvZweiButtons
    Friend WithEvents ActiveCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents VisibleCheckBox As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Background painting goes through sbBckCol with the stored _scaledHeight and _thirdWidth and
    ''' the global view state on every repaint.
    ''' </summary>
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        sbBckCol(Me, e, _scaledHeight, _thirdWidth, AppGlobals.ViewState, 0)
    End Sub

    ''' <summary>
    ''' The whole setup sits in one Try, so an exception at any step skips the remaining steps and
    ''' is reported through clsJvErr.jvErr.
    ''' </summary>
    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.Font = gFntStd
            CaptionLabel.Font = gFntStdBld
            ParticipantCountLabel.Font = gFntStdBld
            MainTabControl.Font = gFntStd

            ' Builds a square thumbnail of the resource image at DatabaseUpdater.ThumbnailSize on
            ' each side; the image Tag then gets a looked-up string.
            DragDropButton.Image = My.Resources.vts.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            DragDropButton.Image.Tag = ResourceStrings.LookupString(30562)

            ' The user dictionary file comes from DatabaseUpdater.ResultFilePath and the main one
            ' from the startup folder plus a resource string; the single Rechtschreib setting
            ' enables or disables both.
            SpellChecker.UserDictionary.FileName = DatabaseUpdater.ResultFilePath
            SpellChecker.MainDictionary.FileName = Application.StartupPath & ResourceStrings.LookupString(15042)
            SpellChecker.UserDictionary.Enabled = My.Settings.Rechtschreib
            SpellChecker.MainDictionary.Enabled = My.Settings.Rechtschreib

            ' Only when Mode is 2 is the access check run, and its return value replaces Mode.
            If Mode = 2 Then
                Mode = AppGlobals.CheckAccessAndClose(Me.Controls, Me, ObjID)
            End If

            ' If ObjID equals Nothing (zero for a number, empty for a string), the lock check,
            ' lock acquisition and Baumrecht cap are all skipped.
            If ObjID <> Nothing Then
                ' When HasExistingLock returns False, a message is shown and the form closes; Exit
                ' Sub keeps the rest of the setup from running on a closing form.
                If Not DatabaseMaintenance.HasExistingLock(ResourceStrings.LookupString(80151), ResourceStrings.LookupString(81071), ObjID) Then
                    MsgBox(ResourceStrings.LookupString(467653), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Me.Close()
                    Exit Sub
                End If
                ' The lock outcome is kept in _lockResult; vbclose closes the form, and vbabort
                ' drops ParentPrmSt to 1.
                _lockResult = DatabaseMaintenance.AcquireRecordLock(ResourceStrings.LookupString(80151), ResourceStrings.LookupString(81071), CInt(ObjID), ResourceStrings.LookupString(467475), Mode, True)
                If _lockResult = DatabaseMaintenance.LockResult.vbclose Then
                    Me.Close()
                    Exit Sub
                ElseIf _lockResult = DatabaseMaintenance.LockResult.vbabort Then
                    'Berechtigung = 1: Nur Lesen
                    ParentPrmSt = 1
                End If
                ' Mode is capped at frmMain.Baumrecht, so it can only go down here, never up.
                If frmMain.Baumrecht < Mode Then
                    Mode = frmMain.Baumrecht
                End If
            End If

            'Zuerst die Prioritäten setzen
            If Mode < ParentPrmSt Then
                ' With the ElseIf below, Mode and ParentPrmSt both end at the smaller of the two:
                ' Mode 2 and ParentPrmSt 1 fail the first test and meet the second, so Mode
                ' becomes 1.
                ParentPrmSt = Mode
            ElseIf ParentPrmSt < Mode Then
                Mode = ParentPrmSt
            End If

            ' Counts this form's openings only in debug mode.
            If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(Me.Name)

            ' The navigation combo and TitleLabel2 are shown in turn, never both at once.
            JvCboNavII1.Visible = DatabaseUpdater.ShowNavigation
            TitleLabel2.Visible = Not DatabaseUpdater.ShowNavigation

            'Vorgabe ist zentriert zum Übergeber
            If Not ModGlobal.pfcCenterFrm(Me, "") Then Me.CenterToParent()

            Me.Icon = My.Resources.vzk
            ' The panel background is a thumbnail scaled to DatabaseUpdater.ScaledOffsetX by
            ' ScaledOffsetY.
            ContentPanel.BackgroundImage = My.Resources.vwx.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)

            ' Stays True while handlers are wired and contents filled, and is set back to False
            ' further down once the form is populated.
            _isDirty = True
            AddHandler DialogButtons.SchliessenClick, AddressOf Schliessen
            ' A request from the button bar to restore old values is handled by simply closing the
            ' form.
            AddHandler DialogButtons.AlteWerteSetzen, AddressOf CloseForm
            ' Both pickers send keystrokes and close events to ConfirmPendingValue and value
            ' changes to UpdateDateTexts; each names the other as AnderesDatum, with Davor True
            ' here and False on the start picker, and both use the same format string.
            AddHandler EndDateTimePicker.Tastendruck, AddressOf ConfirmPendingValue
            AddHandler EndDateTimePicker.DatumSchliessen, AddressOf ConfirmPendingValue
            AddHandler EndDateTimePicker.Wertneu, AddressOf UpdateDateTexts
            EndDateTimePicker.Davor = True
            EndDateTimePicker.AnderesDatum = StartDateTimePicker
            EndDateTimePicker.jvFormat = ResourceStrings.LookupString(389157)

            AddHandler StartDateTimePicker.Tastendruck, AddressOf ConfirmPendingValue
            AddHandler StartDateTimePicker.DatumSchliessen, AddressOf ConfirmPendingValue
            AddHandler StartDateTimePicker.Wertneu, AddressOf UpdateDateTexts
            StartDateTimePicker.Davor = False
            StartDateTimePicker.AnderesDatum = EndDateTimePicker
            StartDateTimePicker.jvFormat = ResourceStrings.LookupString(389157)

            'Navigation initiieren
            AddHandler JvCboNavII1.indexChanged, AddressOf OnIndexChanged

            ' Pressing Enter and Esc triggers the button bar's own controls.
            Me.AcceptButton = DialogButtons.AcceptControl
            MyBase.CancelButton = DialogButtons.CancelControl

            '************************************************************************
            'Die Formularinhalte anzeigen
            FillObjectCombo()
            ' Builds the grid columns before UpdateForm runs, so the columns already exist when
            ' the form contents are shown.
            SetupGrids()

            UpdateForm()
            DatabaseUpdater.ApplyMaxLengths(MainData.Tabelle, Me.Controls)
            ' Set after ApplyMaxLengths, so this limit of 800 is the one left on the comment box.
            CommentTextBox.MaxLength = 800
            '************************************************************************

            EntriesGrid.ClearSelection()

            _isDirty = False
            DialogButtons.HasChanged = False
            'ob es einen Kopiersatz gibt...
            If doCopy Then
                ' In copy mode the dates are loaded and shifted, OptionCheckBox is cleared and
                ' control states are refreshed; this happens after the dirty flags were reset.
                LoadAndShiftDates()
                OptionCheckBox.Checked = False
                RefreshControlStates()
            End If

            ' Highlighting handlers are attached last, once every control has its content.
            DatabaseUpdater.ControlHighlighter.InitializeControlHandlers(Me.Controls, True)
            AlignButtonHeights()

        Catch ex As Exception
            ' Any failure during setup ends up here and is reported with a looked-up message
            ' string.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub




#Region "Buttons:"
    ''' <summary>
    ''' The cast means this handler expects a Button sender; getBtnPic gets True on enter and False
    ''' on leave to swap the image.
    ''' </summary>
    Private Sub HoverButtonEnter(sender As Object, e As EventArgs) Handles DragDropButton.MouseHover
        Dim btnSender = CType(sender, Button)
        btnSender.Image = btnPics.getBtnPic(btnSender.Image, True)
    End Sub

    Private Sub HoverButtonLeave(sender As Object, e As EventArgs) Handles DragDropButton.MouseLeave
        Dim btnSender = CType(sender, Button)
        btnSender.Image = btnPics.getBtnPic(btnSender.Image, False)
    End Sub
#End Region


#Region "Tabelle Leere anlegen"


    ''' <summary>
    ''' Matches both buttons to the combo box plus 2 pixels; for example, a combo 21 high gives
    ''' buttons 23 high.
    ''' </summary>
    Private Sub AlignButtonHeights()
        Dim buttonHeight As Integer = ModeComboBox.Height + 2
        CloseButton.Height = buttonHeight
        PrimaryButton.Height = buttonHeight
    End Sub

    ''' <summary>
    ''' Gives both grids the same eight columns: a text column at index 0, a check box column
    ''' inserted at 1, then six added text columns that land at 2 through 7 in order. Columns 2, 3,
    ''' 4, 6 and 7 stay hidden at width 0.
    ''' </summary>
    Private Sub SetupGrids()
        Dim colCk As New DataGridViewCheckBoxColumn

        DatabaseUpdater.ControlHighlighter.InitializeGrid(EntriesGrid)
        With EntriesGrid
            .Columns.Add(ResourceStrings.LookupString(59800), ResourceStrings.LookupString(16170))
            .Columns(0).Visible = True
            .Columns(0).FillWeight = 88

            colCk = New DataGridViewCheckBoxColumn
            With colCk
                ' Check state is stored as one of two looked-up strings, not as a Boolean.
                .TrueValue = ResourceStrings.LookupString(23764)
                .FalseValue = ResourceStrings.LookupString(29313)
                .HeaderText = ResourceStrings.LookupString(370638)
                .Tag = ResourceStrings.LookupString(52099)
                .Visible = True
            End With

            .Columns.Insert(1, colCk)
            .Columns(1).FillWeight = 22
            .Columns.Add(ResourceStrings.LookupString(89611), ResourceStrings.LookupString(89611))
            .Columns(2).Visible = False
            .Columns(2).Width = 0
            .Columns.Add(ResourceStrings.LookupString(370489), ResourceStrings.LookupString(370489))
            .Columns(3).Visible = False
            .Columns(3).Width = 0
            .Columns.Add(ResourceStrings.LookupString(370470), ResourceStrings.LookupString(370470))
            .Columns(4).Visible = False
            .Columns(4).Width = 0
            .Columns.Add(ResourceStrings.LookupString(53167), ResourceStrings.LookupString(53167))
            .Columns(5).Visible = False
            .Columns(5).FillWeight = 40
            .Columns.Add(ResourceStrings.LookupString(16143), ResourceStrings.LookupString(16143))
            .Columns(6).Visible = False
            .Columns(6).Width = 0
            ' Its name differs from column 6, but it takes its header text from the same string as
            ' column 6's name.
            .Columns.Add(ResourceStrings.LookupString(370466), ResourceStrings.LookupString(16143))
            .Columns(7).Visible = False
            .Columns(7).Width = 0

            ' These name lookups hit columns 5 and 0, so column 5 ends up visible after all, and
            ' column 0's fill weight drops from 88 to 48.
            .Columns(ResourceStrings.LookupString(53167)).Visible = True
            .Columns(ResourceStrings.LookupString(59800)).FillWeight = 48
        End With

        ' EntryGrid gets the same layout as EntriesGrid, and it alone also gets light gray
        ' selection colours with black text.
        Dim colCk2 As New DataGridViewCheckBoxColumn

        DatabaseUpdater.ControlHighlighter.InitializeGrid(EntryGrid)
        With EntryGrid
            .Columns.Add(ResourceStrings.LookupString(59800), ResourceStrings.LookupString(16170))
            .Columns(0).Visible = True
            .Columns(0).FillWeight = 88

            colCk2 = New DataGridViewCheckBoxColumn
            With colCk2
                .TrueValue = ResourceStrings.LookupString(23764)
                .FalseValue = ResourceStrings.LookupString(29313)
                .HeaderText = ResourceStrings.LookupString(370638)
                .Tag = ResourceStrings.LookupString(52099)
                .Visible = True
            End With

            .Columns.Insert(1, colCk2)
            .Columns(1).FillWeight = 22
            .Columns.Add(ResourceStrings.LookupString(89611), ResourceStrings.LookupString(89611))
            .Columns(2).Visible = False
            .Columns(2).Width = 0
            .Columns.Add(ResourceStrings.LookupString(370489), ResourceStrings.LookupString(370489))
            .Columns(3).Visible = False
            .Columns(3).Width = 0
            .Columns.Add(ResourceStrings.LookupString(370470), ResourceStrings.LookupString(370470))
            .Columns(4).Visible = False
            .Columns(4).Width = 0
            .Columns.Add(ResourceStrings.LookupString(53167), ResourceStrings.LookupString(53167))
            .Columns(5).Visible = False
            .Columns(5).FillWeight = 40
            .Columns.Add(ResourceStrings.LookupString(16143), ResourceStrings.LookupString(16143))
            .Columns(6).Visible = False
            .Columns(6).Width = 0
            .Columns.Add(ResourceStrings.LookupString(370466), ResourceStrings.LookupString(16143))
            .Columns(7).Visible = False
            .Columns(7).Width = 0

            .Columns(ResourceStrings.LookupString(53167)).Visible = True
            .Columns(ResourceStrings.LookupString(59800)).FillWeight = 48

            .RowsDefaultCellStyle.SelectionBackColor = Color.LightGray
            .RowsDefaultCellStyle.SelectionForeColor = Color.Black
        End With

    End Sub

#End Region

    ''' <summary>
    ''' Colours the secondary box with the mandatory-field colour while it is empty, and white once
    ''' it has text. The title takes InputTextBox's text, or the secondary text when that box is
    ''' empty, and passes 40 along to setText.
    ''' </summary>
    Private Sub ValidateInputs()
        If SecondaryInputTextBox.Text = "" Then
            SecondaryInputTextBox.BackColor = modShared.colMndFld
        Else
            SecondaryInputTextBox.BackColor = Color.White
        End If
        If InputTextBox.Text = "" Then
            TitleLabel2.setText(SecondaryInputTextBox.Text, 40)
        Else
            TitleLabel2.setText(InputTextBox.Text, 40)
        End If
    End Sub

    ''' <summary>
    ''' Serves as the handler for the button bar's AlteWerteSetzen event.
    ''' </summary>
    Private Sub CloseForm()
        Me.Close()
    End Sub
End Class
