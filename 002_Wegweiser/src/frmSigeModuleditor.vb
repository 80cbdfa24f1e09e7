' Declares one part of a partial Windows Forms form: its child controls as WithEvents fields, the
' private state the form keeps between events, a constructor and a Dispose override. WithEvents
' lets handlers declared with Handles clauses bind to these controls. Construction builds the
' designer controls first and then calls InitializeExtraControls. Disposal releases the component
' container before handing over to the base form.
Imports Wegweiser.frmGlobaleSuche
Imports Wegweiser.SigEditor_Module

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmSigeModuleditor
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private Components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a different control to one moves every
    ''' Handles-bound handler to the new instance. Friend makes them reachable from anywhere in the
    ''' same assembly.
    ''' </summary>
    Friend WithEvents ModulButton As Button
    Friend WithEvents ModulCopyButton As Button
    Friend WithEvents ImportButton2 As Button
    Friend WithEvents HazardButton As Button
    Friend WithEvents MeasureButton As Button
    Friend WithEvents StructureTree As TreeView
    Friend WithEvents HeaderLabel As Label
    Friend WithEvents ASModuleLabel As Label
    Friend WithEvents SectionLabel As Label
    Friend WithEvents HazardLabel As Label
    Friend WithEvents DetailLabel As Label
    Friend WithEvents MeasureLabel As Label
    Friend WithEvents RgwComboBox As ComboBox
    Friend WithEvents RgwListBox As ListBox
    Friend WithEvents RgwDeleteButton As Button
    Friend WithEvents CloseButton2 As Button
    Friend WithEvents SortButton As Button
    Friend WithEvents btnLoeschen As Button
    Friend WithEvents InsertButton As Button
    Friend WithEvents EntryCopyButton As Button
    Friend WithEvents EntryHeaderLabel As Label
    Friend WithEvents TitlePicture As PictureBox
    Friend WithEvents SigeplanImages As ImageList
    Friend WithEvents ModuleNameButton As Button
    Friend WithEvents EntryTextBox As TextBox
    Friend WithEvents CaptionLabel As Label
    Friend WithEvents BlockDeleteButton As Button
    Friend WithEvents FolderComboBox As ComboBox
    Friend WithEvents NoteLabel2 As Label
    Friend WithEvents StlbDeleteButton As Button
    Friend WithEvents StlbComboBox As ComboBox
    Friend WithEvents ValueLabel As Label
    Friend WithEvents StatusLabel3 As Label
    Friend WithEvents SiTechComboBox As ComboBox
    Friend WithEvents CommandButton As Button
    Friend WithEvents NodeContextMenu As ContextMenuStrip
    Friend WithEvents NewModuleMenuItem As ToolStripMenuItem
    Friend WithEvents CopyModuleMenuItem As ToolStripMenuItem
    Friend WithEvents ImportModuleMenuItem As ToolStripMenuItem
    Friend WithEvents FirstSeparator2 As ToolStripSeparator
    Friend WithEvents NewHazardMenuItem As ToolStripMenuItem
    Friend WithEvents NewMeasureMenuItem As ToolStripMenuItem
    Friend WithEvents SecondSeparator2 As ToolStripSeparator
    Friend WithEvents CopyMenuItem As ToolStripMenuItem
    Friend WithEvents PasteMenuItem As ToolStripMenuItem
    Friend WithEvents DeleteMenuItem2 As ToolStripMenuItem
    Friend WithEvents ThirdSeparator2 As ToolStripSeparator
    Friend WithEvents NameMenuItem As ToolStripMenuItem
    Friend WithEvents FourthSeparator2 As ToolStripSeparator
    Friend WithEvents SortModuleMenuItem As ToolStripMenuItem
    Friend WithEvents SigeOpenFileDialog As OpenFileDialog
    ''' <summary>
    ''' The type is fully qualified so it is not confused with the field of the same name.
    ''' </summary>
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents MainPanel As Panel
    Friend WithEvents SecondGroupBox As GroupBox
    Friend WithEvents ThirdGroupBox As GroupBox
    Friend WithEvents FirstGroupBox As GroupBox
    Friend WithEvents HintLabel3 As Label
    Friend WithEvents PathLabel2 As Label
    Friend WithEvents CountLabel As Label
    Friend WithEvents IconList3 As ImageList
    Friend WithEvents ModuleGroupBox As GroupBox
    Friend WithEvents FolderListBox As ListBox
    Friend WithEvents F1Picture As PictureBox
    Friend WithEvents StlbAddButton As Button
    Friend WithEvents StlbListBox As ListBox
    Friend WithEvents CamPicture As PictureBox

    ''' <summary>
    ''' Fields without an initializer start at their type defaults: Nothing for strings and nodes,
    ''' False for Booleans and 0 for numbers.
    ''' </summary>
    Private _selectedNodeKey As String
    Private IsFiltered As Boolean
    Private IsReadOnly As Boolean
    Private Const StlbPrefix As String = "StLB"
    Private Const KapLabel As String = " Kap "
    Private CurrentKey As String
    Private HasChanges As Boolean
    ''' <summary>
    ''' These three constants are Public, so other code can read them as frmSigeModuleditor.kAlteBM
    ''' and so on without an instance of the form.
    ''' </summary>
    Public Const kAlteBM As String = "Alte Blaue Mappe!"
    Public Const kAlteGM As String = "Alter Baustein!"
    Public Const kAlteIM As String = "Alte Info-Mappe"
    Private IsLoading As Boolean
    Private LastModuleId As Long
    Private LastEntryId As Long
    Private CurrentModuleName As String
    Private IsDirty As Boolean
    Private IsEditing As Boolean
    Private SearchText As String = ""
    Private SelectedNode As TreeNode = Nothing
    Private SelectedKey As String = Nothing
    Private IsSorted As Boolean = False
    Private ClipboardText As String = ""
    Private MaxEntries As Integer = 50
    Private ItemCount As Integer
    Private SelectedIndex As Integer
    Private TreeLevel As Integer
    Private ShowAllEntries As Boolean = False
    Private IsRenaming As Boolean = False
    Private IsCopying As Boolean = False
    Private IsImporting As Boolean = False
    Private _editMode As Integer = 2
    ''' <summary>
    ''' Collection fields are created by their initializers, which run before the constructor body.
    ''' They are therefore never Nothing when InitializeComponent or InitializeExtraControls runs.
    ''' </summary>
    Private _selectedNodes As List(Of TreeNode) = New List(Of TreeNode)()
    Private IsUpdating As Boolean
    Private RootNode As TreeNode
    ''' <summary>
    ''' SortedList keeps its integer keys in ascending order. Calling Add with a key that is already
    ''' present throws ArgumentException, while assigning through the indexer replaces the existing
    ''' value.
    ''' </summary>
    Private StlbNamesByIndex As SortedList(Of Integer, String) = New SortedList(Of Integer, String)()
    Private _measureValues As SortedList(Of Integer, SigeMassnahmenwerte) = New SortedList(Of Integer, SigeMassnahmenwerte)()
    Private FolderNames As List(Of String) = New List(Of String)()
    Private IsInitialized As Boolean = False
    Private IsClosing As Boolean = False

    Public Sub New()
        InitializeComponent()
        ' InitializeExtraControls is called only after InitializeComponent has returned, so every
        ' designer control already exists when it runs.
        InitializeExtraControls()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the component
        ' container throws.
        Try
            ' When disposing is False, the call comes from finalization, and the managed container
            ' is left alone. Components stays Nothing if no designer component was ever registered
            ' in it, and the check skips that case.
            If disposing AndAlso Components IsNot Nothing Then
                Components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
