' Controls of frmSigeCL2Moduleditor that its code uses and no designer piece declares or creates.
Partial Class frmSigeCL2Moduleditor

    Friend WithEvents ExtraMenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents ExtraPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents AddNodeToolButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents EditModuleToolButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ShowDialogZeroMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowDialogOneMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowDialogTwoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddGroupMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddNodeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdateLabelsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProcessSelectionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteNodeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditModuleMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnusedMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadDataButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteEntryButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteModulesButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ReportErrorButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents UpdateLabelsContextItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProcessSelectionContextItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteNodeContextItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnusedContextItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FilmPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents IflListBox As System.Windows.Forms.ListBox
    Friend WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ValidateButton As System.Windows.Forms.Button

    ''' <summary>Creates the controls the window's code uses that its designer does not create, laid out plainly.</summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeExtraControls()
        Me.ExtraMenuStrip = New System.Windows.Forms.MenuStrip()
        Me.ExtraPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.AddNodeToolButton = New System.Windows.Forms.ToolStripButton()
        Me.EditModuleToolButton = New System.Windows.Forms.ToolStripButton()
        Me.ShowDialogZeroMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowDialogOneMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowDialogTwoMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddGroupMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddNodeMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateLabelsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProcessSelectionMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteNodeMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditModuleMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnusedMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadDataButton = New System.Windows.Forms.ToolStripButton()
        Me.DeleteEntryButton = New System.Windows.Forms.ToolStripButton()
        Me.DeleteModulesButton = New System.Windows.Forms.ToolStripButton()
        Me.ReportErrorButton = New System.Windows.Forms.ToolStripButton()
        Me.UpdateLabelsContextItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProcessSelectionContextItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteNodeContextItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnusedContextItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FilmPictureBox = New System.Windows.Forms.PictureBox()
        Me.IflListBox = New System.Windows.Forms.ListBox()
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ValidateButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.AddNodeToolButton.Name = "AddNodeToolButton"
        Me.AddNodeToolButton.Text = "AddNodeToolButton"
        Me.EditModuleToolButton.Name = "EditModuleToolButton"
        Me.EditModuleToolButton.Text = "EditModuleToolButton"
        Me.ShowDialogZeroMenuItem.Name = "ShowDialogZeroMenuItem"
        Me.ShowDialogZeroMenuItem.Text = "ShowDialogZeroMenuItem"
        Me.ShowDialogOneMenuItem.Name = "ShowDialogOneMenuItem"
        Me.ShowDialogOneMenuItem.Text = "ShowDialogOneMenuItem"
        Me.ShowDialogTwoMenuItem.Name = "ShowDialogTwoMenuItem"
        Me.ShowDialogTwoMenuItem.Text = "ShowDialogTwoMenuItem"
        Me.AddGroupMenuItem.Name = "AddGroupMenuItem"
        Me.AddGroupMenuItem.Text = "AddGroupMenuItem"
        Me.AddNodeMenuItem.Name = "AddNodeMenuItem"
        Me.AddNodeMenuItem.Text = "AddNodeMenuItem"
        Me.UpdateLabelsMenuItem.Name = "UpdateLabelsMenuItem"
        Me.UpdateLabelsMenuItem.Text = "UpdateLabelsMenuItem"
        Me.ProcessSelectionMenuItem.Name = "ProcessSelectionMenuItem"
        Me.ProcessSelectionMenuItem.Text = "ProcessSelectionMenuItem"
        Me.DeleteNodeMenuItem.Name = "DeleteNodeMenuItem"
        Me.DeleteNodeMenuItem.Text = "DeleteNodeMenuItem"
        Me.EditModuleMenuItem.Name = "EditModuleMenuItem"
        Me.EditModuleMenuItem.Text = "EditModuleMenuItem"
        Me.UnusedMenuItem.Name = "UnusedMenuItem"
        Me.UnusedMenuItem.Text = "UnusedMenuItem"
        Me.LoadDataButton.Name = "LoadDataButton"
        Me.LoadDataButton.Text = "LoadDataButton"
        Me.DeleteEntryButton.Name = "DeleteEntryButton"
        Me.DeleteEntryButton.Text = "DeleteEntryButton"
        Me.DeleteModulesButton.Name = "DeleteModulesButton"
        Me.DeleteModulesButton.Text = "DeleteModulesButton"
        Me.ReportErrorButton.Name = "ReportErrorButton"
        Me.ReportErrorButton.Text = "ReportErrorButton"
        Me.UpdateLabelsContextItem.Name = "UpdateLabelsContextItem"
        Me.UpdateLabelsContextItem.Text = "UpdateLabelsContextItem"
        Me.ProcessSelectionContextItem.Name = "ProcessSelectionContextItem"
        Me.ProcessSelectionContextItem.Text = "ProcessSelectionContextItem"
        Me.DeleteNodeContextItem.Name = "DeleteNodeContextItem"
        Me.DeleteNodeContextItem.Text = "DeleteNodeContextItem"
        Me.UnusedContextItem.Name = "UnusedContextItem"
        Me.UnusedContextItem.Text = "UnusedContextItem"
        Me.FilmPictureBox.Name = "FilmPictureBox"
        Me.FilmPictureBox.Location = New System.Drawing.Point(10, 20)
        Me.FilmPictureBox.Size = New System.Drawing.Size(32, 32)
        Me.IflListBox.Name = "IflListBox"
        Me.IflListBox.Location = New System.Drawing.Point(10, 58)
        Me.IflListBox.Size = New System.Drawing.Size(200, 100)
        Me.HelpMenuItem.Name = "HelpMenuItem"
        Me.HelpMenuItem.Text = "HelpMenuItem"
        Me.ValidateButton.Name = "ValidateButton"
        Me.ValidateButton.Text = "ValidateButton"
        Me.ValidateButton.Location = New System.Drawing.Point(10, 164)
        Me.ValidateButton.Size = New System.Drawing.Size(100, 26)
        Me.ExtraPanel.Name = "ExtraPanel"
        Me.ExtraPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ExtraPanel.AutoSize = True
        Me.ExtraMenuStrip.Name = "ExtraMenuStrip"
        Me.ExtraPanel.Controls.Add(Me.FilmPictureBox)
        Me.ExtraPanel.Controls.Add(Me.IflListBox)
        Me.ExtraPanel.Controls.Add(Me.ValidateButton)
        Me.Controls.Add(Me.ExtraPanel)
        Me.Controls.Add(Me.ExtraMenuStrip)
        Me.ExtraMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddNodeToolButton, Me.EditModuleToolButton, Me.ShowDialogZeroMenuItem, Me.ShowDialogOneMenuItem, Me.ShowDialogTwoMenuItem, Me.AddGroupMenuItem, Me.AddNodeMenuItem, Me.UpdateLabelsMenuItem, Me.ProcessSelectionMenuItem, Me.DeleteNodeMenuItem, Me.EditModuleMenuItem, Me.UnusedMenuItem, Me.LoadDataButton, Me.DeleteEntryButton, Me.DeleteModulesButton, Me.ReportErrorButton, Me.UpdateLabelsContextItem, Me.ProcessSelectionContextItem, Me.DeleteNodeContextItem, Me.UnusedContextItem, Me.HelpMenuItem})
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
