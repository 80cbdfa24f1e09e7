' Prepares an editor window when it loads and reloads a tree when it closes. On load it fills the
' icon list, sets window position and scaling, reads rows from the database into a combo box,
' loads the tree data and applies an access check that can lock the whole form. The import button,
' also bound to Escape, reloads the tree and then closes the form.
Partial Public Class frmSigeModuleditor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filled on load with a blank entry first, then one entry per row returned by the database
    ''' query.
    ''' </summary>
    Friend WithEvents ItemComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ActionButton As System.Windows.Forms.Button
    Friend WithEvents ContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OpenMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FirstSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EditMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RefreshMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThirdSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FourthSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents HelpTooltip As System.Windows.Forms.ToolTip
    Friend WithEvents PreviewPanel As System.Windows.Forms.Panel
    Friend WithEvents SettingsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents FilterGroup As System.Windows.Forms.GroupBox
    Friend WithEvents OptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents TitleLabel2 As System.Windows.Forms.Label
    Friend WithEvents StatusLabel2 As System.Windows.Forms.Label
    Friend WithEvents HintLabel2 As System.Windows.Forms.Label
    Friend WithEvents IconList2 As System.Windows.Forms.ImageList
    Friend WithEvents ListGroup As System.Windows.Forms.GroupBox
    Friend WithEvents SourceListBox As System.Windows.Forms.ListBox
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents ApplyButton As System.Windows.Forms.Button
    Friend WithEvents ItemListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents ThumbnailPictureBox As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Because the form's CancelButton is ImportButton, pressing Escape also runs this, so the tree
    ''' is reloaded before every close made this way.
    ''' </summary>
    Private Sub OnCloseClicked(sender As Object, e As EventArgs) Handles ImportButton.Click
        LoadTree()
        Close()
    End Sub

    ''' <summary>
    ''' Images are added in a fixed order, so each image's position in IconList follows this
    ''' sequence and reordering the lines shifts those positions.
    ''' </summary>
    Private Sub LoadToolbarImages()
        IconList.Images.Add(My.Resources.vyl)
        IconList.Images.Add(My.Resources.vym)
        IconList.Images.Add(My.Resources.vyn)
        IconList.Images.Add(My.Resources.vyo)
        IconList.Images.Add(My.Resources.vyp)
        IconList.Images.Add(My.Resources.vyq)
        IconList.Images.Add(My.Resources.vyr)
        IconList.Images.Add(My.Resources.vys)
        IconList.Images.Add(My.Resources.vyt)
        IconList.Images.Add(My.Resources.vyu)
        IconList.Images.Add(My.Resources.vyv)
        IconList.Images.Add(My.Resources.vyw)
        IconList.Images.Add(My.Resources.vyx)
        IconList.Images.Add(My.Resources.vyy)
    End Sub

    Private Sub InitializeForm(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim TellMeWas As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)

            LoadToolbarImages()

            ' All three start at -1 before the combo box and tree are filled below.
            ItemCount = -1
            SelectedIndex = -1
            TreeLevel = -1

            ' The entry counter is keyed by the form's Name and only advances in debug mode.
            If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(Me.Name)

            'Zentrierung nur übernehmen, wenn nicht über Registry eine Fensterposition gespeichert wurde
            '-------------------------------------------------------------------------------------------------
            If ModGlobal.pfcCenterFrm(Me, ResourceStrings.LookupString(32217)) = False Then
                Me.CenterToScreen()
            End If

            'Icon initialisieren
            '------------------------------------------------------------------------------------------------
            Me.Icon = My.Resources.SigeskIcon

            ' The button is visible only when SkipRegistryCheck is true.
            Me.ActionButton.Visible = DatabaseUpdater.SkipRegistryCheck

            Me.MaxEntries *= DatabaseUpdater.UiScale

            Dim k As Short
            ' CShort rounds to the nearest whole number, so a base size of 16 at scale 1.5 gives
            ' 24. A product above 32767 raises an overflow, which the Catch below handles, and the
            ' remaining setup is then skipped.
            k = CShort(DatabaseUpdater.BaseIconSize * DatabaseUpdater.UiScale)

            ' The image is scaled to the panel's current width and height, with no callback data
            ' passed.
            PreviewPanel.BackgroundImage = My.Resources.Download_Logo_nein.GetThumbnailImage(PreviewPanel.Width, PreviewPanel.Height, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            ThumbnailPictureBox.Visible = DatabaseUpdater.show4WegweiserFilm
            HelpTooltip.SetToolTip(ThumbnailPictureBox, ResourceStrings.LookupString(53087))

            'List-Controls füllen
            '-------------------------------------------------------------------------------------------------
            AddButton.Enabled = False
            RemoveButton.Enabled = False
            RenameButton.Enabled = False
            RefreshButton.Enabled = False
            DeleteButton.Enabled = False
            ' All edit buttons and the name box start disabled, and nothing in this method enables
            ' them again.
            NameTextBox.Enabled = False

            ' The query results land in Tabelle, which the loop below reads.
            TellMeWas.HoleDaten(ResourceStrings.LookupString(442701), True, False)

            ' The key 0 with empty text gives the combo a blank first choice ahead of the database
            ' rows, which follow in table order. A null text column becomes an empty string
            ' through ToString.
            ItemComboBox.Items.Add(New AppGlobals.ComboItem(0, ""))
            For Each DR As DataRow In TellMeWas.Tabelle.Rows
                ItemComboBox.Items.Add(New AppGlobals.ComboItem(DR(ResourceStrings.LookupString(444063)), DR(ResourceStrings.LookupString(444035)).ToString))
            Next

            Call LoadTreeData("", 0L, False)

            ' When the result is 1, every control is disabled and the tree's context menu is
            ' removed, so right-click actions are unavailable too.
            _editMode = AppGlobals.CheckAccessAndClose(Me.Controls, Me, ResourceStrings.LookupString(62521))

            If _editMode = 1 Then
                AppGlobals.SetControlsEnabled(Me.Controls, False)
                ModuleTree.ContextMenuStrip = Nothing
            End If

            ' This is set last, so if any earlier step throws, Escape is not bound to the import
            ' button.
            Me.CancelButton = ImportButton
        Catch ex As Exception
            ' Any exception above ends the setup at that step. For example, if the database read
            ' fails, the combo box stays empty and the access check never runs.
            lorreVel.clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(182340), "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
End Class
