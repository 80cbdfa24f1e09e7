Partial Class frmSigeModuleditor
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrimaryButton As Windows.Forms.Button
    Friend WithEvents SecondaryButton As Windows.Forms.Button
    Friend WithEvents TertiaryButton As Windows.Forms.Button
    Friend WithEvents AddButton As Windows.Forms.Button
    Friend WithEvents RemoveButton As Windows.Forms.Button
    Friend WithEvents ModuleTree As Windows.Forms.TreeView
    Friend WithEvents TitleLabel As Windows.Forms.Label
    Friend WithEvents DescriptionLabel As Windows.Forms.Label
    Friend WithEvents PathLabel As Windows.Forms.Label
    Friend WithEvents VersionLabel As Windows.Forms.Label
    Friend WithEvents AuthorLabel As Windows.Forms.Label
    Friend WithEvents StatusLabel As Windows.Forms.Label
    Friend WithEvents TypeComboBox As Windows.Forms.ComboBox
    Friend WithEvents ItemListBox As Windows.Forms.ListBox
    Friend WithEvents ExportButton As Windows.Forms.Button
    Friend WithEvents ImportButton As Windows.Forms.Button
    Friend WithEvents EditButton As Windows.Forms.Button
    Friend WithEvents DeleteButton As Windows.Forms.Button
    Friend WithEvents RenameButton As Windows.Forms.Button
    Friend WithEvents RefreshButton As Windows.Forms.Button
    Friend WithEvents HintLabel As Windows.Forms.Label
    Friend WithEvents PreviewPictureBox As Windows.Forms.PictureBox
    Friend WithEvents IconList As Windows.Forms.ImageList
    Friend WithEvents BrowseButton As Windows.Forms.Button
    Friend WithEvents NameTextBox As Windows.Forms.TextBox
    Friend WithEvents ErrorLabel As Windows.Forms.Label
    Friend WithEvents RunButton As Windows.Forms.Button
    Friend WithEvents CategoryComboBox As Windows.Forms.ComboBox
    Friend WithEvents CategoryLabel As Windows.Forms.Label
    Friend WithEvents CloseButton As Windows.Forms.Button
    Friend WithEvents SourceComboBox As Windows.Forms.ComboBox
    Friend WithEvents SourceLabel As Windows.Forms.Label
    Friend WithEvents NoteLabel As Windows.Forms.Label
End Class
