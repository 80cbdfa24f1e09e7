Partial Class frmSchulungen
    Inherits System.Windows.Forms.Form

    Friend WithEvents ActiveCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents TitleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DescriptionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents DateLabel As System.Windows.Forms.Label
    Friend WithEvents TimeLabel As System.Windows.Forms.Label
    Friend WithEvents LocationLabel As System.Windows.Forms.Label
    Friend WithEvents TrainerLabel As System.Windows.Forms.Label
    Friend WithEvents CourseComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents TrainerComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents PrintButton As System.Windows.Forms.Button
    Friend WithEvents RoomComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents NewButton As System.Windows.Forms.Button
    Friend WithEvents DragTargetButton As System.Windows.Forms.Button
    Friend WithEvents SessionGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ButtonBar As jvZweiButtons
    Friend WithEvents HelpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ExportButton As System.Windows.Forms.Button
    Friend WithEvents ImportButton As System.Windows.Forms.Button
    Friend WithEvents RefreshButton As System.Windows.Forms.Button
    Friend WithEvents InfoButton As System.Windows.Forms.Button
    Friend WithEvents DetailPanel As System.Windows.Forms.Panel
    Friend WithEvents HeaderLabel As TitleLabelControl
    Friend WithEvents StartDateTime As Wegweiser.jvDatumZeit
    Friend WithEvents EndDateTime As Wegweiser.jvDatumZeit
    Public WithEvents JvCboNavII1 As Wegweiser.jvCboNavII
    Protected Friend WithEvents picF1 As System.Windows.Forms.PictureBox
    Friend WithEvents NotesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ItemContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EditMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpSeparator As System.Windows.Forms.ToolStripSeparator
End Class
