' Controls of frmSigeModuleditor that its code uses and no designer piece declares or creates.
Partial Class frmSigeModuleditor

    Friend WithEvents ExtraMenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents ExtraPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents AddEntryButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents EditModuleButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DialogLevel0MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DialogLevel1MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DialogLevel2MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddSecondaryEntryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddEntryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdateLabelsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProcessSelectionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteNodeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditModuleMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReloadTreeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RunQueryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteItemButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteFromListButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteEntriesButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents UpdateLabelsButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ProcessSelectionButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteNodeButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ReloadTreeButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents abid As System.Windows.Forms.TextBox
    Friend WithEvents abik As System.Windows.Forms.TextBox
    Friend WithEvents rbtnSicht As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnEdit As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnAdmin As System.Windows.Forms.RadioButton
    Friend WithEvents btnZuordnen As System.Windows.Forms.Button
    Friend WithEvents VideoHelpButton As System.Windows.Forms.PictureBox
    Friend WithEvents ReadOnlyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents HelpButton As System.Windows.Forms.PictureBox

    ''' <summary>Creates the controls the window's code uses that its designer does not create, laid out plainly.</summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeExtraControls()
        Me.ExtraMenuStrip = New System.Windows.Forms.MenuStrip()
        Me.ExtraPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.AddEntryButton = New System.Windows.Forms.ToolStripButton()
        Me.EditModuleButton = New System.Windows.Forms.ToolStripButton()
        Me.DialogLevel0MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DialogLevel1MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DialogLevel2MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddSecondaryEntryMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddEntryMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateLabelsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProcessSelectionMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteNodeMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditModuleMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReloadTreeMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RunQueryMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteItemButton = New System.Windows.Forms.ToolStripButton()
        Me.DeleteFromListButton = New System.Windows.Forms.ToolStripButton()
        Me.DeleteEntriesButton = New System.Windows.Forms.ToolStripButton()
        Me.UpdateLabelsButton = New System.Windows.Forms.ToolStripButton()
        Me.ProcessSelectionButton = New System.Windows.Forms.ToolStripButton()
        Me.DeleteNodeButton = New System.Windows.Forms.ToolStripButton()
        Me.ReloadTreeButton = New System.Windows.Forms.ToolStripButton()
        Me.abid = New System.Windows.Forms.TextBox()
        Me.abik = New System.Windows.Forms.TextBox()
        Me.rbtnSicht = New System.Windows.Forms.RadioButton()
        Me.rbtnEdit = New System.Windows.Forms.RadioButton()
        Me.rbtnAdmin = New System.Windows.Forms.RadioButton()
        Me.btnZuordnen = New System.Windows.Forms.Button()
        Me.VideoHelpButton = New System.Windows.Forms.PictureBox()
        Me.ReadOnlyTextBox = New System.Windows.Forms.TextBox()
        Me.HelpButton = New System.Windows.Forms.PictureBox()
        Me.SuspendLayout()
        Me.AddEntryButton.Name = "AddEntryButton"
        Me.AddEntryButton.Text = "AddEntryButton"
        Me.EditModuleButton.Name = "EditModuleButton"
        Me.EditModuleButton.Text = "EditModuleButton"
        Me.DialogLevel0MenuItem.Name = "DialogLevel0MenuItem"
        Me.DialogLevel0MenuItem.Text = "DialogLevel0MenuItem"
        Me.DialogLevel1MenuItem.Name = "DialogLevel1MenuItem"
        Me.DialogLevel1MenuItem.Text = "DialogLevel1MenuItem"
        Me.DialogLevel2MenuItem.Name = "DialogLevel2MenuItem"
        Me.DialogLevel2MenuItem.Text = "DialogLevel2MenuItem"
        Me.AddSecondaryEntryMenuItem.Name = "AddSecondaryEntryMenuItem"
        Me.AddSecondaryEntryMenuItem.Text = "AddSecondaryEntryMenuItem"
        Me.AddEntryMenuItem.Name = "AddEntryMenuItem"
        Me.AddEntryMenuItem.Text = "AddEntryMenuItem"
        Me.UpdateLabelsMenuItem.Name = "UpdateLabelsMenuItem"
        Me.UpdateLabelsMenuItem.Text = "UpdateLabelsMenuItem"
        Me.ProcessSelectionMenuItem.Name = "ProcessSelectionMenuItem"
        Me.ProcessSelectionMenuItem.Text = "ProcessSelectionMenuItem"
        Me.DeleteNodeMenuItem.Name = "DeleteNodeMenuItem"
        Me.DeleteNodeMenuItem.Text = "DeleteNodeMenuItem"
        Me.EditModuleMenuItem.Name = "EditModuleMenuItem"
        Me.EditModuleMenuItem.Text = "EditModuleMenuItem"
        Me.ReloadTreeMenuItem.Name = "ReloadTreeMenuItem"
        Me.ReloadTreeMenuItem.Text = "ReloadTreeMenuItem"
        Me.RunQueryMenuItem.Name = "RunQueryMenuItem"
        Me.RunQueryMenuItem.Text = "RunQueryMenuItem"
        Me.DeleteItemButton.Name = "DeleteItemButton"
        Me.DeleteItemButton.Text = "DeleteItemButton"
        Me.DeleteFromListButton.Name = "DeleteFromListButton"
        Me.DeleteFromListButton.Text = "DeleteFromListButton"
        Me.DeleteEntriesButton.Name = "DeleteEntriesButton"
        Me.DeleteEntriesButton.Text = "DeleteEntriesButton"
        Me.UpdateLabelsButton.Name = "UpdateLabelsButton"
        Me.UpdateLabelsButton.Text = "UpdateLabelsButton"
        Me.ProcessSelectionButton.Name = "ProcessSelectionButton"
        Me.ProcessSelectionButton.Text = "ProcessSelectionButton"
        Me.DeleteNodeButton.Name = "DeleteNodeButton"
        Me.DeleteNodeButton.Text = "DeleteNodeButton"
        Me.ReloadTreeButton.Name = "ReloadTreeButton"
        Me.ReloadTreeButton.Text = "ReloadTreeButton"
        Me.abid.Name = "abid"
        Me.abid.Location = New System.Drawing.Point(10, 20)
        Me.abid.Size = New System.Drawing.Size(160, 22)
        Me.abik.Name = "abik"
        Me.abik.Location = New System.Drawing.Point(10, 48)
        Me.abik.Size = New System.Drawing.Size(160, 22)
        Me.rbtnSicht.Name = "rbtnSicht"
        Me.rbtnSicht.Text = "rbtnSicht"
        Me.rbtnSicht.Location = New System.Drawing.Point(10, 76)
        Me.rbtnSicht.Size = New System.Drawing.Size(140, 22)
        Me.rbtnEdit.Name = "rbtnEdit"
        Me.rbtnEdit.Text = "rbtnEdit"
        Me.rbtnEdit.Location = New System.Drawing.Point(10, 104)
        Me.rbtnEdit.Size = New System.Drawing.Size(140, 22)
        Me.rbtnAdmin.Name = "rbtnAdmin"
        Me.rbtnAdmin.Text = "rbtnAdmin"
        Me.rbtnAdmin.Location = New System.Drawing.Point(10, 132)
        Me.rbtnAdmin.Size = New System.Drawing.Size(140, 22)
        Me.btnZuordnen.Name = "btnZuordnen"
        Me.btnZuordnen.Text = "abkj"
        Me.btnZuordnen.Location = New System.Drawing.Point(10, 160)
        Me.btnZuordnen.Size = New System.Drawing.Size(100, 26)
        Me.VideoHelpButton.Name = "VideoHelpButton"
        Me.VideoHelpButton.Location = New System.Drawing.Point(10, 192)
        Me.VideoHelpButton.Size = New System.Drawing.Size(32, 32)
        Me.ReadOnlyTextBox.Name = "ReadOnlyTextBox"
        Me.ReadOnlyTextBox.Location = New System.Drawing.Point(10, 230)
        Me.ReadOnlyTextBox.Size = New System.Drawing.Size(160, 22)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Location = New System.Drawing.Point(10, 258)
        Me.HelpButton.Size = New System.Drawing.Size(32, 32)
        Me.ExtraPanel.Name = "ExtraPanel"
        Me.ExtraPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ExtraPanel.AutoSize = True
        Me.ExtraMenuStrip.Name = "ExtraMenuStrip"
        Me.ExtraPanel.Controls.Add(Me.abid)
        Me.ExtraPanel.Controls.Add(Me.abik)
        Me.ExtraPanel.Controls.Add(Me.rbtnSicht)
        Me.ExtraPanel.Controls.Add(Me.rbtnEdit)
        Me.ExtraPanel.Controls.Add(Me.rbtnAdmin)
        Me.ExtraPanel.Controls.Add(Me.btnZuordnen)
        Me.ExtraPanel.Controls.Add(Me.VideoHelpButton)
        Me.ExtraPanel.Controls.Add(Me.ReadOnlyTextBox)
        Me.ExtraPanel.Controls.Add(Me.HelpButton)
        Me.Controls.Add(Me.ExtraPanel)
        Me.Controls.Add(Me.ExtraMenuStrip)
        Me.ExtraMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddEntryButton, Me.EditModuleButton, Me.DialogLevel0MenuItem, Me.DialogLevel1MenuItem, Me.DialogLevel2MenuItem, Me.AddSecondaryEntryMenuItem, Me.AddEntryMenuItem, Me.UpdateLabelsMenuItem, Me.ProcessSelectionMenuItem, Me.DeleteNodeMenuItem, Me.EditModuleMenuItem, Me.ReloadTreeMenuItem, Me.RunQueryMenuItem, Me.DeleteItemButton, Me.DeleteFromListButton, Me.DeleteEntriesButton, Me.UpdateLabelsButton, Me.ProcessSelectionButton, Me.DeleteNodeButton, Me.ReloadTreeButton})
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
