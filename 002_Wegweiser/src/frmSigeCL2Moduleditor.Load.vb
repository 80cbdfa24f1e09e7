' A Windows Forms partial class that prepares the module editor on Load and routes its buttons to
' shared helpers. Load fills the icon list, resets the hover and sort markers, centers the form
' and scales stored sizes by DatabaseUpdater.UiScale. It then disables the editing controls, loads
' the tree and applies the access level. It passes the tree's selected node, or Nothing, to
' UpdateSelection. OnPaint reuses the _maxEntries value scaled during Load. Three buttons open
' ShowEditDialog in modes 0, 1 and 2, and the exit button saves everything before closing.
Partial Public Class frmSigeCL2Moduleditor
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuItemFirst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeparatorFirst As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItemSecond As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemThird As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeparatorSecond As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItemFourth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemFifth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemSixth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeparatorThird As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItemSeventh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeparatorFourth As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItemEighth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileOpenDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents HelpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents BackgroundPanel As System.Windows.Forms.Panel
    Friend WithEvents FirstGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents SecondGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents FirstLabel2 As System.Windows.Forms.Label
    Friend WithEvents SecondLabel2 As System.Windows.Forms.Label
    Friend WithEvents IconImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents ThirdGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents PrimaryListBox As System.Windows.Forms.ListBox
    Friend WithEvents FirstPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents SecondListBox As System.Windows.Forms.ListBox
    Friend WithEvents SecondPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents FirstButton2 As System.Windows.Forms.Button
    Friend WithEvents ThirdLabel2 As System.Windows.Forms.Label
    Friend WithEvents SecondButton2 As System.Windows.Forms.Button
    Friend WithEvents FourthLabel2 As System.Windows.Forms.Label
    Friend WithEvents ThirdButton2 As System.Windows.Forms.Button

    ''' <summary>
    ''' Saving runs before Close so it happens while the form's controls still exist. Load assigns
    ''' SeventhButton as CancelButton, so pressing Escape also comes through here and saves.
    ''' </summary>
    Private Sub ExitButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SeventhButton.Click
        ExpandAndSaveAll()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Images are appended in a fixed order, so each one's position becomes its index in
    ''' IconImageList. Calling this a second time would append duplicates after the first set.
    ''' </summary>
    Private Sub LoadIconImageList()
        Me.IconImageList.Images.Add(My.Resources.vyl)
        Me.IconImageList.Images.Add(My.Resources.vym)
        Me.IconImageList.Images.Add(My.Resources.vyn)
        Me.IconImageList.Images.Add(My.Resources.vyo)
        Me.IconImageList.Images.Add(My.Resources.vyp)
        Me.IconImageList.Images.Add(My.Resources.vyq)
        Me.IconImageList.Images.Add(My.Resources.vyr)
        Me.IconImageList.Images.Add(My.Resources.vys)
        Me.IconImageList.Images.Add(My.Resources.vyt)
        Me.IconImageList.Images.Add(My.Resources.vyu)
        Me.IconImageList.Images.Add(My.Resources.vyv)
        Me.IconImageList.Images.Add(My.Resources.vyw)
        Me.IconImageList.Images.Add(My.Resources.vyx)
        Me.IconImageList.Images.Add(My.Resources.vyy)
    End Sub


    ''' <summary>
    ''' All steps share one Try. An exception hands off to the error handler and skips every step
    ''' after it, including the access check and the selection update.
    ''' </summary>
    Private Sub FormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim iconSize As Short
            Dim isDebugging As Boolean = Debugger.IsAttached

            ' The extra button is only made visible when a debugger is attached at load time.
            If isDebugging Then Me.ThirdButton2.Visible = True

            Me.Text = ResourceStrings.LookupString(182382)

            'Icons
            LoadIconImageList()


            ' -1 marks that no tree item, list item or sort column is current yet.
            _lastTreeHoverIndex = -1
            _sortIndex = -1
            _lastListHoverIndex = -1

            If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(Me.Name)

            ' CenterToScreen is used only when pfcCenterFrm returns False.
            If Not ModGlobal.pfcCenterFrm(Me, ResourceStrings.LookupString(32217)) Then Me.CenterToScreen()
            Me.Icon = My.Resources.vzk

            Me.FourteenthButton.Visible = DatabaseUpdater.SkipRegistryCheck

            'Posi SymbolBound (z.B. bei 125%)
            _maxEntries = CInt(_maxEntries * DatabaseUpdater.UiScale)

            ' For example, a BaseIconSize of 16 at a scale of 1.25 gives 20.
            iconSize = CShort(DatabaseUpdater.BaseIconSize * DatabaseUpdater.UiScale)
            ' GetThumbnailImage returns a new image scaled to the given width and height.
            ' IntPtr.Zero is passed as the callback data.
            Me.BackgroundPanel.BackgroundImage = My.Resources.vwt.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY,
                                      AppGlobals.ThumbnailCallback,
                                      IntPtr.Zero)

            Me.SecondPictureBox.Visible = DatabaseUpdater.show4WegweiserFilm
            Me.HelpToolTip.SetToolTip(SecondPictureBox, ResourceStrings.LookupString(53087))
            ' These editing controls start disabled before the tree is loaded and the selection is
            ' evaluated.
            Me.FourthButton.Enabled = False
            Me.FifthButton.Enabled = False
            Me.TenthButton.Enabled = False
            Me.EleventhButton.Enabled = False
            Me.NinthButton.Enabled = False
            Me.InputTextBox.Enabled = False
            LoadNodes("", 0, False)
            ' An access level of 1 disables the controls and detaches the tree's context menu, so
            ' its menu commands are no longer available.
            _accessLevel = AppGlobals.CheckAccessAndClose(Me.Controls, Me, ResourceStrings.LookupString(62521))
            If _accessLevel = 1 Then
                AppGlobals.SetControlsEnabled(Me.Controls, False)
                Me.ModuleTree.ContextMenuStrip = Nothing
            End If
            Me.CancelButton = SeventhButton

            ' UpdateSelection receives Nothing when the load left no node selected, so it must
            ' accept a missing node.
            If Me.ModuleTree.SelectedNode Is Nothing Then
                UpdateSelection(Nothing)
            Else
                UpdateSelection(Me.ModuleTree.SelectedNode)
            End If

            AdjustButtonHeights()

        Catch outEx As Exception
            lorreVel.clsJvErr.jvErr(outEx, True, ResourceStrings.LookupString(182340), "", False, ResourceStrings.LookupString(29313))

        End Try
    End Sub

    ''' <summary>
    ''' Both buttons are sized to the combo box height plus 2 pixels, for example 21 becomes 23.
    ''' Load calls this last, so the combo's height at that point is what counts.
    ''' </summary>
    Private Sub AdjustButtonHeights()
        Dim i As Integer = ModuleComboBox.Height + 2
        SixthButton.Height = i
        ThirteenthButton.Height = i
    End Sub

    ''' <summary>
    ''' Painting passes the scaled _maxEntries and a third of the form width. For example, a width
    ''' of 800 gives 266.67, which CShort rounds to 267.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        lorreVel.modShared.sbBckCol(Me, e,
                                   _maxEntries, CShort(Me.Width / 3), 0, 0)
    End Sub

    ''' <summary>
    ''' Each of the three buttons passes its own mode number, 0, 1 or 2, to ShowEditDialog.
    ''' </summary>
    Private Sub ShowModeZero(ByVal sender As Object, ByVal e As System.EventArgs) Handles FirstButton.Click
        ShowEditDialog(0)
    End Sub

    Private Sub ShowModeOne(ByVal sender As Object, ByVal e As System.EventArgs) Handles SecondButton.Click
        ShowEditDialog(1)
    End Sub

    Private Sub ShowModeTwo(ByVal sender As Object, ByVal e As System.EventArgs) Handles ThirdButton.Click
        ShowEditDialog(2)
    End Sub

    ''' <summary>
    ''' AddTreeNode is called with the looked-up text, 0 and AppGlobals.FDB.
    ''' </summary>
    Private Sub ReconnectDatabase(ByVal sender As Object, ByVal e As System.EventArgs) Handles FourthButton.Click
        AddTreeNode(ResourceStrings.LookupString(7962), 0, AppGlobals.FDB)
    End Sub
End Class
