<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSiGeAlternativTeil1
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents _titleLabel As System.Windows.Forms.Label
    Friend WithEvents _pictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents _alternativeContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _newTradeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newHazardMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newMeasureMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _selectHazardMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _selectMeasureMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _deleteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _moveUpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _moveDownMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _planImageList As System.Windows.Forms.ImageList
    Friend WithEvents _toolTip As System.Windows.Forms.ToolTip
    Friend WithEvents _measureGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _descriptionLabel As System.Windows.Forms.Label
    Friend WithEvents _noteLabel As System.Windows.Forms.Label
    Friend WithEvents _hazardLabel As System.Windows.Forms.Label
    Friend WithEvents _measureLabel As System.Windows.Forms.Label
    Friend WithEvents _commentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _entryLabel As System.Windows.Forms.Label
    Friend WithEvents _statusLabel As System.Windows.Forms.Label
    Friend WithEvents _constructionSequenceCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _yellowFolderComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _deleteYellowFolderButton As System.Windows.Forms.Button
    Friend WithEvents _entryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _recordComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _deleteRecordButton As System.Windows.Forms.Button
    Friend WithEvents _recordListBox As System.Windows.Forms.ListBox
    Friend WithEvents _nextPartButton As System.Windows.Forms.Button
    Friend WithEvents _moveUpButton As System.Windows.Forms.Button
    Friend WithEvents _moveDownButton As System.Windows.Forms.Button
    Friend WithEvents _deleteButton As System.Windows.Forms.Button
    Friend WithEvents _fieldLabel As System.Windows.Forms.Label
    Friend WithEvents _tradeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _moduleComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _firstLabel As System.Windows.Forms.Label
    Friend WithEvents _structureTreeView As System.Windows.Forms.TreeView
    Friend WithEvents _designButton As System.Windows.Forms.Button
    Friend WithEvents _sectionLabel As System.Windows.Forms.Label
    Friend WithEvents _dateLabel As System.Windows.Forms.Label
    Friend WithEvents _firstButton As System.Windows.Forms.Button
    Friend WithEvents _nameLabel As System.Windows.Forms.Label
    Friend WithEvents _secondLabel As System.Windows.Forms.Label
    Friend WithEvents _fourthLabel As System.Windows.Forms.Label
    Friend WithEvents _sixthLabel As System.Windows.Forms.Label
    Friend WithEvents _sixteenthLabel As System.Windows.Forms.Label
    Friend WithEvents _eighthLabel As System.Windows.Forms.Label
    Friend WithEvents _tradeButton As System.Windows.Forms.Button
    Friend WithEvents _hazardButton As System.Windows.Forms.Button
    Friend WithEvents _moduleButton As System.Windows.Forms.Button
    Friend WithEvents _moduleGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _listRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _newRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _selectionGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _measureButton As System.Windows.Forms.Button
    Friend WithEvents _nameGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _tradeVersionGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _takeOverButton As System.Windows.Forms.Button
    Friend WithEvents _reportButton As System.Windows.Forms.Button
    Friend WithEvents _classicGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _classicComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _seventhLabel As System.Windows.Forms.Label
    Friend WithEvents _yellowFolderListBox As System.Windows.Forms.ListBox
    Friend WithEvents _inspectionButton As System.Windows.Forms.Button

    Public bGanzAnders As Boolean
    Public bRechtsAnders As Boolean
    Private CurrentRecordId As Integer
    Private IsDirty As Boolean
    Private SuppressWarnings As Boolean
    Private _changedModule As Boolean
    Private SuppressCheckEvents As Boolean
    Private _isDirty As Boolean
    Private _lastHoverIndex As Integer
    Private _lastHoverIndex2 As Integer
    Private _moduleIndex As Integer
    Private _measureIndex As Integer
    Private SelectedNodeName As String
    Private OriginalNodeText As String
    Private AccessLevel As Integer
End Class
