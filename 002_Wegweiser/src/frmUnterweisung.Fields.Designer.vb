Partial Class frmUnterweisung
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrimaryButton As System.Windows.Forms.Button
    Friend WithEvents OptionCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents InputTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SecondaryInputTextBox As System.Windows.Forms.TextBox
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents DetailLabel As System.Windows.Forms.Label
    Friend WithEvents HeadingLabel As System.Windows.Forms.Label
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents DragDropButton As System.Windows.Forms.Button
    Friend WithEvents SecondaryButton As System.Windows.Forms.Button
    Friend WithEvents TertiaryButton As System.Windows.Forms.Button
    Friend WithEvents EntriesGrid As System.Windows.Forms.DataGridView
    Friend WithEvents HelpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryLabel As System.Windows.Forms.Label
    Friend WithEvents ApplyButton As System.Windows.Forms.Button
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents TitleLabel2 As Wegweiser.TitleLabelControl
    Friend WithEvents StartDateTimePicker As Wegweiser.jvDatumZeit
    Friend WithEvents EndDateTimePicker As Wegweiser.jvDatumZeit
    Friend WithEvents CategoryComboBox As System.Windows.Forms.ComboBox
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents ModeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Public WithEvents JvCboNavII1 As Wegweiser.jvCboNavII
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents CommentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ItemContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OpenMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FirstSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EditMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OptionsGroupBox As System.Windows.Forms.GroupBox
    Protected Friend WithEvents lblZugeordnet As System.Windows.Forms.Label
    Friend WithEvents RefreshButton As System.Windows.Forms.Button
    Protected Friend WithEvents lblTeilnehmer As System.Windows.Forms.Label
    Friend WithEvents ParticipantCountLabel As System.Windows.Forms.Label
    Friend Shadows WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents FooterLabel As System.Windows.Forms.Label
End Class
