' Declares the controls and shared state of a Windows Forms editor window whose layout comes from
' designer code. The controls are a tree view with a context menu, list boxes, combo boxes,
' buttons, picture boxes, image lists, an open-file dialog and a tooltip. Private fields hold the
' form's working state: drag start coordinates, change and read-only flags, selected tree nodes, a
' clipboard node with a cut flag, and integer-keyed sorted lists. The constructor builds the
' designer controls before the extra ones, and Dispose releases the component container before the
' base form.
Imports C1.Win.C1FlexGrid
Imports combit.ListLabel26
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSigeCL2Moduleditor
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.

    Friend WithEvents btnModul As System.Windows.Forms.Button
    Friend WithEvents btnModulKop As System.Windows.Forms.Button
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents btnGefaehrdung As System.Windows.Forms.Button

    Friend WithEvents btnMassnahme As System.Windows.Forms.Button
    Friend WithEvents Strukturbaum As System.Windows.Forms.TreeView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblASModul As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblGefaehrdung As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblMassnahme As System.Windows.Forms.Label
    Friend WithEvents cboRgw As System.Windows.Forms.ComboBox
    Friend WithEvents lstRgw As System.Windows.Forms.ListBox
    Friend WithEvents btnRgwLoeschen As System.Windows.Forms.Button
    Friend WithEvents btnSchliessen As System.Windows.Forms.Button
    Friend WithEvents btnSort As System.Windows.Forms.Button
    Friend WithEvents btnLoeschen As System.Windows.Forms.Button
    Friend WithEvents btnEinfuegen As System.Windows.Forms.Button
    Friend WithEvents btnEintragKop As System.Windows.Forms.Button
    Friend WithEvents PicTitel As System.Windows.Forms.PictureBox
    Friend WithEvents ImgSigeplan As System.Windows.Forms.ImageList
    Friend WithEvents btnModulBez As System.Windows.Forms.Button
    Friend WithEvents txtEintrag As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnGMLoeschen As System.Windows.Forms.Button
    Friend WithEvents cboGelbeMappe As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents btnCommand As System.Windows.Forms.Button
    Friend WithEvents ContextMenuKnoten As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MnuASModNeu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuASModKop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuASModImp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuASGefNeu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuASMassNeu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuKopieren As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEinfuegen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLoeschen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuBez As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuModulSort As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OFDSige As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents grpBx2 As System.Windows.Forms.GroupBox
    Friend WithEvents grpBx1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents IconListe As System.Windows.Forms.ImageList
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lstGelbeMappe As ListBox
    Friend WithEvents picF1 As PictureBox
    Friend WithEvents lstSTLB As ListBox
    Friend WithEvents picCam As PictureBox
    Friend WithEvents btnStlbAdd As Button
    Friend WithEvents Label6 As Label
    Friend WithEvents btnStLBLoeschen As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents btnKorr As Button

    ''' <summary>
    ''' Public constants are shared by the class, so other code can read these marker texts without
    ''' a form instance.
    ''' </summary>
    Public Const kAlteBM As String = "Alte Blaue Mappe!"
    Public Const kAlteGM As String = "Alter Baustein!"
    Public Const kAlteIM As String = "Alte Info-Mappe"
    ''' <summary>
    ''' Public and unset by the constructor, so it stays False until a caller assigns it.
    ''' </summary>
    Public SigeNeu20 As Boolean
    Private _selectedKey As String

    Private Const _stlbPrefix As String = "StLB"
    ''' <summary>
    ''' The surrounding spaces belong to the separator, so any text joined or split on it must
    ''' include them.
    ''' </summary>
    Private Const _kapSeparator As String = " Kap "
    Private _lastCheckedName As String


    Private _dragArmed As Boolean
    ''' <summary>
    ''' Start point of a possible drag, stored as Long; Integer mouse coordinates widen into it
    ''' implicitly.
    ''' </summary>
    Private _dragStartX As Long
    Private _dragStartY As Long
    Private _moduleKey As String
    Private _isDirty As Boolean
    Private _isReadOnly As Boolean
    Private _savedLabel As String = ""
    ''' <summary>
    ''' Starts as Nothing, so code that reads it must allow for no highlighted node.
    ''' </summary>
    Private _highlightedNode As TreeNode = Nothing
    Private _lastSelectedName As String = Nothing
    Private _isFiltered As Boolean = False
    Private _editedNodeName As String = ""
    ''' <summary>
    ''' Starts at 50 for every new form instance.
    ''' </summary>
    Private _maxEntries As Integer = 50

    ''' <summary>
    ''' These Integer fields start at 0, which is also the first valid index of a list, so 0 cannot
    ''' be read as "no index".
    ''' </summary>
    Private _lastTreeHoverIndex As Integer
    Private _sortIndex As Integer
    Private _lastListHoverIndex As Integer
    Private _isSelectionActive As Boolean = False
    Private _isListOneHighlighted As Boolean = False
    Private _isImporting As Boolean = False
    Private _isCopying As Boolean = False
    ''' <summary>
    ''' Starts at 2 unless changed later.
    ''' </summary>
    Private _accessLevel As Integer = 2
    ''' <summary>
    ''' Created with the form, so it is empty rather than Nothing at first; it holds references to
    ''' nodes that belong to the tree view.
    ''' </summary>
    Private _selectedNodes As New List(Of TreeNode)
    Private _hasChanges As Boolean
    Private _anchorNode As TreeNode
    ''' <summary>
    ''' SortedList keeps entries in ascending key order and throws ArgumentException if Add is
    ''' called with a key that is already present.
    ''' </summary>
    Private _missingEntries As New SortedList(Of Integer, String)
    Private _assignments As New SortedList(Of Integer, Assignment)
    Private _keyHistory As New List(Of String)
    Private _ctrlHeld As Boolean = False
    ''' <summary>
    ''' Reference to a tree node kept for pasting; the cut flag next to it distinguishes a cut from
    ''' a copy.
    ''' </summary>
    Private _clipboardNode As TreeNode
    Private _isCut As Boolean = False
    Private _hintShown As Boolean = False


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Must follow InitializeComponent, because before that call the designer control fields
        ' are still Nothing.
        InitializeExtraControls()

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the components
        ' throws.
        Try
            ' Components are released only when disposing is True, meaning Dispose was called
            ' explicitly, and only if the container exists.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
