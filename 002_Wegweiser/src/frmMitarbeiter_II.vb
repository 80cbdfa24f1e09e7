' Declares the controls of a Windows Forms form and the state it keeps: text boxes,
' lorreVel.jvDatum date controls, check boxes, three radio buttons, eight DataGridView grids,
' three tab pages, add, edit, delete and print buttons, a C1SpellChecker and two context menus.
' Partial Class merges these members with every other frmMitarbeiter_II declaration into one class
' that inherits Form. The Declarations region adds public fields that callers write directly, and
' private fields for colors, rights, paths, records and flags. No field has an initializer, so
' strings and references start as Nothing, numbers as 0 and Booleans as False.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMitarbeiter_II
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared without an initializer, so it stays Nothing until something assigns it; any
    ''' disposal that walks this container must check for Nothing first.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Each control field is Friend WithEvents: handlers declared with a Handles clause on a field
    ''' attach to whatever instance the field holds, and assigning a new control to the field
    ''' detaches them from the old one and attaches them to the new one.
    ''' </summary>
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtNachname As System.Windows.Forms.TextBox
    Friend WithEvents txtVorname As System.Windows.Forms.TextBox
    Friend WithEvents txtMAStaat As System.Windows.Forms.TextBox
    Friend WithEvents txtMAStrasse As System.Windows.Forms.TextBox
    Friend WithEvents txtMAPLZ As System.Windows.Forms.TextBox
    Friend WithEvents txtMAOrt As System.Windows.Forms.TextBox
    Friend WithEvents txtMAKommentar As System.Windows.Forms.TextBox
    Friend WithEvents txtPersonalnummer As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtMitarbeiterfunktion As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents btnAddQuali As System.Windows.Forms.Button
    Friend WithEvents btnDelQuali As System.Windows.Forms.Button
    Friend WithEvents btnStammdaten As System.Windows.Forms.Button
    Friend WithEvents btnDokumente As System.Windows.Forms.Button
    Friend WithEvents btnDesign As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ctlDreiButtons As jvZweiButtons
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents cmbMAGeschlecht As System.Windows.Forms.ComboBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnEdtQuali As System.Windows.Forms.Button
    Friend WithEvents JvLblTtl1 As TitleLabelControl
    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents jedMaDatum As lorreVel.jvDatum
    Friend WithEvents jedEintritt As lorreVel.jvDatum
    Friend WithEvents btnEdtUnw As System.Windows.Forms.Button
    Friend WithEvents btnDelUnw As System.Windows.Forms.Button
    Friend WithEvents btnAddUnw As System.Windows.Forms.Button
    Friend WithEvents txtSVNummer As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents picF1 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Radio buttons that share a parent container check exclusively, so which of these three can
    ''' be checked together depends on the container each is placed in.
    ''' </summary>
    Friend WithEvents _rbtAus As System.Windows.Forms.RadioButton
    Friend WithEvents _rbtPassiv As System.Windows.Forms.RadioButton
    Friend WithEvents _rbtAktiv As System.Windows.Forms.RadioButton
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents btnWieder As System.Windows.Forms.Button
    Friend WithEvents chkBearbeiter As System.Windows.Forms.CheckBox
    Friend WithEvents chkMAExtern As System.Windows.Forms.CheckBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents chkMAReferent As System.Windows.Forms.CheckBox
    Friend WithEvents chkMAUnterw As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' This strip and SpellContextMenü are separate ContextMenuStrip instances; each
    ''' ToolStripMenuItem field below belongs to whichever strip's Items collection holds it.
    ''' </summary>
    Friend WithEvents SpellKontextMenü As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Rückgängig As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Ausschneiden As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Kopieren As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Einfügen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SpellContextMenü As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _jvDMAAustritt As lorreVel.jvDatum
    Friend WithEvents lvBilder As System.Windows.Forms.ImageList
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents btnDelPsa As System.Windows.Forms.Button
    Friend WithEvents btnAddPsa As System.Windows.Forms.Button
    Friend WithEvents btnEdtPsa As System.Windows.Forms.Button
    Friend WithEvents btnPrnAbm As System.Windows.Forms.Button
    Friend WithEvents btnEdtAM As System.Windows.Forms.Button
    Friend WithEvents btnDelAbm As System.Windows.Forms.Button
    Friend WithEvents btnAddAbm As System.Windows.Forms.Button
    Friend WithEvents btnAMDesign As System.Windows.Forms.Button
    Friend WithEvents btnPrnEgnUsg As System.Windows.Forms.Button
    Friend WithEvents btnPrnAmv As System.Windows.Forms.Button
    Friend WithEvents btnEdtEgnUsg As System.Windows.Forms.Button
    Friend WithEvents btnAddEgnUsg As System.Windows.Forms.Button
    Friend WithEvents btnDelEgnUsg As System.Windows.Forms.Button
    Friend WithEvents btnEdtAmv As System.Windows.Forms.Button
    Friend WithEvents btnDelAmv As System.Windows.Forms.Button
    Friend WithEvents btnAddAmv As System.Windows.Forms.Button
    Friend WithEvents btnEdtSchul As System.Windows.Forms.Button
    Friend WithEvents btnEdtUnt As System.Windows.Forms.Button
    Friend WithEvents btnPrnPsa As System.Windows.Forms.Button
    Friend WithEvents btnVorDesign As System.Windows.Forms.Button
    Friend WithEvents btnPrnQuali As System.Windows.Forms.Button
    Friend WithEvents btnPrnUnw As System.Windows.Forms.Button
    Friend WithEvents btnPrnUnt As System.Windows.Forms.Button
    Friend WithEvents btnPrnSchul As System.Windows.Forms.Button
    ''' <summary>
    ''' These grids start as Nothing like every other control field, so nothing may read their rows
    ''' or columns before they are created and assigned.
    ''' </summary>
    Friend WithEvents dgvUOrg As System.Windows.Forms.DataGridView
    Friend WithEvents dgvUwNachweise As System.Windows.Forms.DataGridView
    Friend WithEvents dgvSchulungen As System.Windows.Forms.DataGridView
    Friend WithEvents dgvUnterweisungen As System.Windows.Forms.DataGridView
    Friend WithEvents dgvEignungen As System.Windows.Forms.DataGridView
    Friend WithEvents dgvVorsorgen As System.Windows.Forms.DataGridView
    Friend WithEvents dgvArbeitsmittel As System.Windows.Forms.DataGridView
    Friend WithEvents dgvPSA As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtMAMail As System.Windows.Forms.TextBox
    Friend WithEvents SpellCheck As C1.Win.C1SpellChecker.C1SpellChecker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents maPic As System.Windows.Forms.PictureBox
    Friend WithEvents btnShowLogo As System.Windows.Forms.Button
    Friend WithEvents btnDeleteLogo As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents _lblPicNotFound As System.Windows.Forms.Label
    Friend WithEvents btnReportMA As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtTele As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents _chkHideDeleted As System.Windows.Forms.CheckBox
    Friend WithEvents btnMaFktDetails As System.Windows.Forms.Button
    Friend WithEvents chkMaPruef As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A Process component raises Exited only when its EnableRaisingEvents is True, so a WithEvents
    ''' handler for Exited on this field needs that flag set.
    ''' </summary>
    Friend WithEvents Process1 As System.Diagnostics.Process

#Region "Declarations"

    ''' <summary>
    ''' Public fields with no property wrapper: any code that holds the form can overwrite them at
    ''' any time, and nothing here checks their values; ObjID starts as Nothing and the other five
    ''' start as 0 or False.
    ''' </summary>
    Public ObjID As String
    Public ObjAction As Integer
    Public OrgRecht As Integer
    Public bVonUnterweisung As Boolean
    Public bVonSchulung As Boolean
    Public bVonGefBu As Boolean

    Private _objectKey As String
    ''' <summary>
    ''' Red and green are Short while blue is Byte, so only blue is held to 0–255 by its type; a
    ''' Short such as 300 or -1 fits here, so code that builds a color from these fields has to keep
    ''' them within 0–255 itself.
    ''' </summary>
    Private _backRed As Short
    Private _backGreen As Short
    ''' <summary>
    ''' Both lorreVel.DBDaten fields start as Nothing, so members on them cannot be called until an
    ''' instance has been assigned.
    ''' </summary>
    Private _dbData As lorreVel.DBDaten
    Private _currentState As DatabaseUpdater.Zustand
    Private _auxRecord As lorreVel.DBDaten
    Private _backBlue As Byte

    ''' <summary>
    ''' These three integers start at 0 until assigned, so any comparison that reads them earlier
    ''' sees 0.
    ''' </summary>
    Private _docRight As Integer
    Private _accessLevel As Integer
    Private _intValue3 As Integer

    Private _accessCategory As DatabaseMaintenance.LockResult
    ''' <summary>
    ''' Defaults to False; _caretPosition starts at 0 and _nextControlName as Nothing until
    ''' assigned.
    ''' </summary>
    Private _boolValue1 As Boolean
    Private _caretPosition As Integer
    Private _nextControlName As String

    ''' <summary>
    ''' One Integer per area, each 0 until assigned; a check that reads a right before it is set
    ''' compares against 0, not against a loaded value.
    ''' </summary>
    Private QualiRight As Integer
    Private UnterweisungRight As Integer
    Private VorsorgeRight As Integer
    Private EignungRight As Integer
    Private PsaRight As Integer
    Private ArbeitsmittelRight As Integer
    Private PersEinsatzRight As Integer

    ''' <summary>
    ''' All four paths start as Nothing; String.IsNullOrEmpty treats an unset path and a blank one
    ''' alike, while a plain comparison with Nothing does not.
    ''' </summary>
    Private _attestPath As String
    Private _letterPath As String
    Private _pathForKindTwo As String
    Private _formPath As String

    Private _intValue12 As Integer
    Private _boolValue2 As Boolean
    Private _boolValue3 As Boolean
    ''' <summary>
    ''' Both flags start as False, so until code sets them the form behaves as neither loading nor
    ''' read-only.
    ''' </summary>
    Private _isLoading As Boolean
    Private _isReadOnly As Boolean
    Private _intValue13 As Integer

#End Region
End Class
