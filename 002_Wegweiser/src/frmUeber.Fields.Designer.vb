Partial Class frmUeber
    Inherits System.Windows.Forms.Form

    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend Shadows WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents PrintButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents CopyButton As System.Windows.Forms.Button
    Friend WithEvents MainLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ButtonFlowPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ApplyButton As System.Windows.Forms.Button
    Friend WithEvents ListFlowPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TopFlowPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents NextButton As System.Windows.Forms.Button
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents HintToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents BackButton As System.Windows.Forms.Button
    Friend WithEvents FileOpenDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FileSaveDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents AutoUpdateTimer As System.Windows.Forms.Timer
    Friend WithEvents SelectionComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ItemContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PagesGrid As System.Windows.Forms.DataGridView
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents VersionLabel As System.Windows.Forms.Label
    Friend WithEvents SearchTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LeftPanel As System.Windows.Forms.Panel
    Friend WithEvents RightPanel As System.Windows.Forms.Panel
    Friend WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents CopyrightLabel As System.Windows.Forms.Label
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend WithEvents SidePanel As System.Windows.Forms.Panel
    Friend WithEvents DetailsButton As System.Windows.Forms.Button
End Class
