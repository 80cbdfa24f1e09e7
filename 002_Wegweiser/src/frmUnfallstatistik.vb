' Declares the controls of a Windows Forms dialog and prepares them when the form loads. The Load
' handler applies fonts, icons and localized texts, configures the date inputs and a period list,
' and wires the button-panel and navigation events. Before the record is loaded it takes a record
' lock and checks the user's access level, closing the form if either check fails. Spell-check
' dictionaries are set up last, and two mouse handlers swap the image button's picture on hover.
Imports Basisklassen.Modelle
Imports lorreVel
Imports combit.ListLabel26
Imports combit.ListLabel26.ListLabel
Imports ADOX
Imports C1.Win.C1SpellChecker
Imports C1.Win.C1FlexGrid
Imports Wegweiser.frmUnfallstatistik


Partial Public Class frmUnfallstatistik
    Inherits System.Windows.Forms.Form

    Friend WithEvents IconImages As System.Windows.Forms.ImageList
    Friend WithEvents BackgroundPanel As Panel
    Friend WithEvents CommandButton As Button
    Friend WithEvents InfoLabel As Label
    ''' <summary>
    ''' SingleDate, FollowingDate and LeadingDate are configured in the Load handler, where
    ''' FollowingDate is linked to LeadingDate and SingleDate stands alone.
    ''' </summary>
    Friend WithEvents SingleDate As lorreVel.jvDatum
    Friend WithEvents FollowingDate As lorreVel.jvDatum
    Protected Friend WithEvents picF1 As PictureBox
    Friend WithEvents OptionCheckBox As CheckBox
    Friend WithEvents ItemMenu As ContextMenuStrip
    Friend WithEvents FileMenuItem As ToolStripMenuItem
    Friend WithEvents MenuSeparatorOne As ToolStripSeparator
    Friend WithEvents MenuItemOne As ToolStripMenuItem
    Friend WithEvents MenuItemTwo As ToolStripMenuItem
    Friend WithEvents MenuItemThree As ToolStripMenuItem
    Friend WithEvents MenuSeparatorTwo As ToolStripSeparator
    Public WithEvents JvCboNavII1 As jvCboNavII
    Friend WithEvents CaptionLabel As Label
    Friend WithEvents HeaderLabel As Label
    Friend WithEvents SubtitleLabel As Label
    Friend WithEvents TitleLabel As TitleLabelControl
    Friend WithEvents NoteLabel2 As Label
    Friend WithEvents HintLabel2 As Label
    Friend WithEvents ThumbnailPicture As PictureBox
    Friend WithEvents ReportDatePicker As DateTimePicker
    Friend WithEvents LeadingDate As lorreVel.jvDatum
    Friend WithEvents StatusLabel As Label
    Friend WithEvents FilterGroupBox As GroupBox
    Friend WithEvents OptionsGroupBox As GroupBox
    Friend WithEvents ImageButton As Button
    Friend WithEvents DescriptionLabel As Label
    Friend WithEvents SearchLabel As Label
    Private WithEvents SpellChecker As C1.Win.C1SpellChecker.C1SpellChecker
    Friend WithEvents InputTextBox As TextBox
    Friend WithEvents SecondCheckBox As CheckBox


    Private Sub InitializeForm(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Try
            Font = gFntStd

            CaptionLabel.Font = gFntStdBld
            HeaderLabel.Font = gFntStdBld
            HintLabel2.Font = gFntStdBld

            ' The flag is raised here and again before the combo box is filled. It is cleared only
            ' at the end of a successful setup, so an early Close or an exception leaves it True.
            _isInitialized2 = True
            If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(Name)

            Icon = My.Resources.vzk
            ' The background thumbnail is 80% of the scaled offsets, and CInt rounds the result: a
            ' ScaledOffsetX of 333 gives 266.4, which becomes a width of 266.
            BackgroundPanel.BackgroundImage = My.Resources.vwi.GetThumbnailImage(CInt(DatabaseUpdater.ScaledOffsetX * 0.8), CInt(DatabaseUpdater.ScaledOffsetY * 0.8), AppGlobals.ThumbnailCallback, IntPtr.Zero)
            Text = ResourceStrings.LookupString(302580)

            ' CenterToScreen is used only as a fallback, when pfcCenterFrm reports that it did not
            ' place the form.
            If Not ModGlobal.pfcCenterFrm(Me, "") Then CenterToScreen()

            ConfirmButton.Visible = DatabaseUpdater.SkipRegistryCheck
            ThumbnailPicture.Visible = DatabaseUpdater.show4WegweiserFilm
            HelpToolTip.SetToolTip(ThumbnailPicture, ResourceStrings.LookupString(53087))

            ImageButton.Image = My.Resources.vts.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
            ImageButton.Image.Tag = ResourceStrings.LookupString(30562)

            With LeadingDate
                AddHandler .Tastendruck, AddressOf ResetDateFormats
                ' Closing LeadingDate's picker calls MarkChanged, while the other two date
                ' controls call MarkDirty.
                AddHandler .DatumSchliessen, AddressOf MarkChanged
                .Davor = True
                .jvFormat = ResourceStrings.LookupString(161109)
            End With

            With ReportDatePicker
                .Format = DateTimePickerFormat.Custom
                .CustomFormat = ResourceStrings.LookupString(29325)
                .ShowUpDown = True
            End With

            With FollowingDate
                AddHandler .Tastendruck, AddressOf ResetDateFormats
                AddHandler .DatumSchliessen, AddressOf MarkDirty
                .Davor = False
                ' FollowingDate gets LeadingDate as its AnderesDatum, and SingleDate below gets
                ' Nothing, so only the first two are paired.
                .AnderesDatum = Me.LeadingDate
                .jvFormat = DatabaseUpdater.GetShortDatePattern()
            End With

            With SingleDate
                AddHandler .Tastendruck, AddressOf ResetDateFormats
                AddHandler .DatumSchliessen, AddressOf MarkDirty
                .Davor = False
                .AnderesDatum = Nothing
                .jvFormat = DatabaseUpdater.GetShortDatePattern()
            End With

            ' All ten sort slots start at the zero value of SortOrderEnum.
            _sortOrders(0) = CType(0, SortOrderEnum)
            _sortOrders(1) = CType(0, SortOrderEnum)
            _sortOrders(2) = CType(0, SortOrderEnum)
            _sortOrders(3) = CType(0, SortOrderEnum)
            _sortOrders(4) = CType(0, SortOrderEnum)
            _sortOrders(5) = CType(0, SortOrderEnum)
            _sortOrders(6) = CType(0, SortOrderEnum)
            _sortOrders(7) = CType(0, SortOrderEnum)
            _sortOrders(8) = CType(0, SortOrderEnum)
            _sortOrders(9) = CType(0, SortOrderEnum)

            _isInitialized2 = True
            PeriodComboBox.Items.Add(ResourceStrings.LookupString(108893))
            PeriodComboBox.Items.Add(ResourceStrings.LookupString(347764))
            PeriodComboBox.Items.Add(ResourceStrings.LookupString(29327))

            AddHandler ButtonPanel.SchliessenClick, AddressOf Schliessen
            AddHandler ButtonPanel.AlteWerteSetzen, AddressOf CloseForm

            AddHandler Me.JvCboNavII1.indexChanged, AddressOf HandleIndexChanged

            ' Pressing Enter triggers the panel's OK button and Esc triggers its Cancel button.
            Me.AcceptButton = ButtonPanel.btnOK
            MyBase.CancelButton = ButtonPanel.btnCancel

            ' Exactly one of the navigation combo and the title label is shown, depending on
            ' ShowNavigation.
            JvCboNavII1.Visible = DatabaseUpdater.ShowNavigation
            TitleLabel.Visible = Not DatabaseUpdater.ShowNavigation

            _baseRight = AppGlobals.GetAccessRight(ResourceStrings.LookupString(25197))

            ' The lock is requested with the base access right just read, before any record data
            ' is loaded.
            _accessLevel = DatabaseMaintenance.AcquireRecordLock(ResourceStrings.LookupString(476036), ResourceStrings.LookupString(325323), CInt(ObjID), ResourceStrings.LookupString(476148), _baseRight, True)

            ' When no lock is obtained, the form closes at once and skips the access check and
            ' InitializeRecord.
            If _accessLevel = DatabaseMaintenance.LockResult.None Then
                Close()
                Exit Sub
            End If

            ' An access level of 0 shows a message and closes the form before the record is
            ' loaded.
            If AppGlobals.GetAccessLevel(Controls, Me) = 0 Then
                MsgBox(ResourceStrings.LookupString(109606), MsgBoxStyle.OkOnly, ResourceStrings.LookupString(109981))
                Close()
                Exit Sub
            End If


            InitializeRecord()


            ' Input length limits are taken from the table of _database and applied to the form's
            ' controls.
            DatabaseUpdater.ApplyMaxLengths(_database.Tabelle, Controls)

            _isInitialized2 = False

            _filterText = ResourceStrings.LookupString(476152)

            With SpellChecker
                .UserDictionary.FileName = DatabaseUpdater.ResultFilePath
                .MainDictionary.FileName = Application.StartupPath + ResourceStrings.LookupString(15042)
                ' One user setting switches both the user and main dictionaries on or off
                ' together.
                Me.SpellChecker.UserDictionary.Enabled = My.Settings.Rechtschreib
                Me.SpellChecker.MainDictionary.Enabled = My.Settings.Rechtschreib
            End With

        Catch ex As Exception
            ' Any exception during setup is reported here. The form stays open with whatever steps
            ' had finished before the failure.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub SetButtonPicOn(sender As Object, e As System.EventArgs) Handles ImageButton.MouseHover
        ' The button's current image goes to getBtnPic with True, and the returned picture is
        ' shown while the mouse hovers.
        CType(sender, System.Windows.Forms.Button).Image = btnPics.getBtnPic(CType(sender, System.Windows.Forms.Button).Image, True)
    End Sub

    Private Sub SetButtonPicOff(sender As Object, e As System.EventArgs) Handles ImageButton.MouseLeave
        ' On leave, the same call with False replaces the hover picture.
        CType(sender, System.Windows.Forms.Button).Image = btnPics.getBtnPic(CType(sender, System.Windows.Forms.Button).Image, False)
    End Sub

End Class
