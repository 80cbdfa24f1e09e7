<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GefBUAnwenderEditor
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents SecondLabel As Label
    Friend WithEvents NinthLabel As Label
    Friend WithEvents EighthLabel As Label
    Friend WithEvents QuestionLabel2 As Label
    Friend WithEvents SeventhLabel As Label
    Friend WithEvents CategoryLabel2 As Label
    Friend WithEvents SectionLabel2 As Label
    Friend WithEvents HazardLabel2 As Label
    Friend WithEvents CloseButton2 As Button
    Friend WithEvents NewButton2 As Button
    Friend WithEvents SecondButton As Button
    Friend WithEvents ThirdButton As Button
    Friend WithEvents FourthButton As Button
    Friend WithEvents UpButton As Button
    Friend WithEvents DownButton As Button
    Friend WithEvents MeasureLabel2 As Label
    Friend WithEvents BottomGroupBox2 As GroupBox
    Friend WithEvents DeleteButton2 As Button
    Friend WithEvents CopyButton2 As Button
    Friend WithEvents PasteButton2 As Button
    Friend WithEvents MarkingGroupBox2 As GroupBox
    Friend WithEvents EntryTextBox2 As TextBox
    Friend WithEvents ModuleNameButton2 As Button
    Friend WithEvents NodeContextMenu2 As ContextMenuStrip
    Friend WithEvents NewModuleMenuItem2 As ToolStripMenuItem
    Friend WithEvents CopyStandardModuleMenuItem As ToolStripMenuItem
    Friend WithEvents ImportUserModuleMenuItem As ToolStripMenuItem
    Friend WithEvents FirstSeparator2 As ToolStripSeparator
    Friend WithEvents NewSectionMenuItem2 As ToolStripMenuItem
    Friend WithEvents NewHazardMenuItem2 As ToolStripMenuItem
    Friend WithEvents NewQuestionMenuItem2 As ToolStripMenuItem
    Friend WithEvents NewMeasureMenuItem2 As ToolStripMenuItem
    Friend WithEvents CopyMenuItem2 As ToolStripMenuItem
    Friend WithEvents PasteMenuItem2 As ToolStripMenuItem
    Friend WithEvents DeleteMenuItem2 As ToolStripMenuItem
    Friend WithEvents SecondSeparator2 As ToolStripSeparator
    Friend WithEvents ThirdSeparator As ToolStripSeparator
    Friend WithEvents PrintButton2 As Button
    Friend WithEvents OpenDialog As OpenFileDialog
    Friend WithEvents ResultGroupBox As GroupBox
    Friend WithEvents RgwListBox As ListBox
    Friend WithEvents RgwComboBox As ComboBox
    Friend WithEvents DeleteRgwButton As Button
    Friend WithEvents BinderComboBox As ComboBox
    Friend WithEvents LogoPictureBox As PictureBox
    Friend WithEvents PrintModuleButton As Button
    Friend WithEvents BinderListBox As ListBox
    Friend WithEvents HelpPictureBox As PictureBox
    Friend WithEvents HintToolTip As ToolTip
    Friend WithEvents ShortRgwCheckBox As CheckBox
    Friend WithEvents HazardTreeView As TreeView
    Friend WithEvents EntryComboBox As ComboBox
    Friend WithEvents MeasureEntryComboBox As ComboBox
    Friend WithEvents DebugButton2 As Button
    Friend WithEvents FifthLabel2 As Label
    Friend WithEvents FourthLabel2 As Label
    Friend WithEvents ThirdLabel2 As Label
    Friend WithEvents DetailTextBox As TextBox
    Friend WithEvents OperatorCheckBox As CheckBox
    Friend WithEvents TrainingCheckBox As CheckBox
    Friend WithEvents DeleteGmButton As Button

    Private MainConnection As lorreVel.DatenbankVerbindung
    Private SecondConnection As lorreVel.DatenbankVerbindung
    Private CategoryData As lorreVel.DBDaten
    Private SectionData As lorreVel.DBDaten
    Private HazardData As lorreVel.DBDaten
    Private QuestionData As lorreVel.DBDaten
    Private MeasureData As lorreVel.DBDaten
    Private FlagData As lorreVel.DBDaten
    Private BinderData As lorreVel.DBDaten
    Private ItemListData As lorreVel.DBDaten
    Private ActiveLabel As Label
    Public gUserDataPath As String
    Public gUserDocPath As String
    Public gRepDef As String
    Public gEditorMasloeAbfrage As Boolean
    Public Prmst As Integer
    Public strMisc As String
    Public strLLPfad As String
    Private LastIndex As Integer
    Private _isDirty As Boolean
    Private _anchorNode As TreeNode
    Private _currentLevel As Integer
    Private _measureTable As DataTable
    Private _rootNode As TreeNode

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
End Class
