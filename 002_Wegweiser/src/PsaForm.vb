''' <summary>
''' Klasse für PSA
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PsaForm
    Inherits frmParGrand

    ''' <summary>
    ''' Releases the form's resources. Designer-created components are disposed only when called
    ''' through Dispose() with disposing True. The Finally block then passes the same flag to the
    ''' base class, so its cleanup runs even if disposing the components throws.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' disposing is False when the call comes from the finalizer. Other managed objects
            ' such as the component container must not be touched then, because they may already
            ' have been finalized.
            If disposing Then
                ' The container stays Nothing unless something assigns it, so this check keeps
                ' Dispose from raising a NullReferenceException in that case.
                If Not (_components Is Nothing) Then
                    _components.Dispose()
                End If
            End If
        Finally
            ' Placed in Finally so the base form always releases its window handle and child
            ' controls, whatever happened while disposing _components.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are declared WithEvents, Visual Basic detaches and reattaches any
    ''' Handles-clause handlers whenever a field is reassigned. Being Friend, they can also be
    ''' reached by other code in the same assembly, not only by this form.
    ''' </summary>
    Friend WithEvents lblDetail As System.Windows.Forms.Label
    Friend WithEvents txtPSAHersteller As System.Windows.Forms.TextBox
    Friend WithEvents txtPSABez As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPSAIdentNr As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtPSAInventarNr As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents DataGrid_BP As System.Windows.Forms.DataGridView
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblPruefg As System.Windows.Forms.Label
    Friend WithEvents DataGrid_N As System.Windows.Forms.DataGridView
    Friend WithEvents btnAddBefPers As System.Windows.Forms.Button
    Friend WithEvents btnDelBefPers As System.Windows.Forms.Button
    Friend WithEvents btnRptBefPers As System.Windows.Forms.Button
    Friend WithEvents lblKategorie As System.Windows.Forms.Label
    Friend WithEvents btnEditBefPers As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblWartung As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents btnDelNutzer As System.Windows.Forms.Button
    Friend WithEvents btnAddNutzer As System.Windows.Forms.Button
    Friend WithEvents btnEditNutzer As System.Windows.Forms.Button
    Friend WithEvents btnRptNutzer As System.Windows.Forms.Button
    Friend WithEvents ctlDreiButtons As jvZweiButtons
    Friend WithEvents rbMinimal As System.Windows.Forms.RadioButton
    Friend WithEvents rbMittel As System.Windows.Forms.RadioButton
    Friend WithEvents rbSchwer As System.Windows.Forms.RadioButton
    Friend WithEvents btnDelTeilnehmer As System.Windows.Forms.Button
    Friend WithEvents btnAddPsaUsr As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents jedPSAHerstelldatum As lorreVel.jvDatum
    Friend WithEvents dgvPsaUser As System.Windows.Forms.DataGridView
    Friend WithEvents txtPSASonstiges As System.Windows.Forms.TextBox
    Friend WithEvents SpellContextMenü As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SpellCheck As C1.Win.C1SpellChecker.C1SpellChecker
    Friend WithEvents _cbxMitarbeiter As System.Windows.Forms.ComboBox
    Friend WithEvents btnDokumente As System.Windows.Forms.Button
    Friend WithEvents btnStammdaten As System.Windows.Forms.Button
    Friend WithEvents DataGrid_Pruef As System.Windows.Forms.DataGridView
    Friend WithEvents btnDelPruef As System.Windows.Forms.Button
    Friend WithEvents btnAddPruef As System.Windows.Forms.Button
    Friend WithEvents btnEditPruef As System.Windows.Forms.Button
    Friend WithEvents BtnDruckPruef As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label

#Region "Declarations"
    Public ObjID As String        '--> die vom FrmOp an X-Frm weitergegebene ObjektID 
    ''' <summary>
    ''' Private Boolean flag that starts as False until some code sets it.
    ''' </summary>
    Private _isDirty As Boolean
    Public Anders As Boolean        '--> .Anders für Plugins gedacht um Objekte anders zu behandeln (da uneindeutig in jeder Erbende Klasse)
    Public ObjAction As Integer
    Public OrgRecht As Integer
#Region "Variables"
    ''' <summary>
    ''' Friend, so code elsewhere in the assembly can read or set it; it holds 0 until assigned.
    ''' </summary>
    Friend EditMode As Integer
    Private PruefStatusValue As Integer
    Private _currentIndex As Integer
    ''' <summary>
    ''' Enum-typed field that starts at the zero value of DatabaseMaintenance.LockResult until
    ''' assigned.
    ''' </summary>
    Private CurrentMode As DatabaseMaintenance.LockResult
    Private _objectCount As Integer
    Private _searchText As String
    ''' <summary>
    ''' Declared without New, so the list is Nothing until code creates it; calling Add or Count
    ''' before then throws a NullReferenceException. _selectedIds2 and StateChecks below behave the
    ''' same way.
    ''' </summary>
    Private _selectedIds As List(Of Integer)
    Private _statusText As String
    Private SettingsData As lorreVel.DBDaten
    ''' <summary>
    ''' Each of these DBDaten fields is a separate reference that starts as Nothing, so every one
    ''' must be assigned on its own before use.
    ''' </summary>
    Private PsaData As lorreVel.DBDaten
    Private GridData As lorreVel.DBDaten
    Private CaseData As lorreVel.DBDaten
    Private SecondaryCaseData As lorreVel.DBDaten
    ''' <summary>
    ''' Nothing until a DataTable is assigned; code reading Rows must create or fill it first.
    ''' </summary>
    Private ReportRows As DataTable
    Private _contextMenuHandled As Boolean
    Private _selectedIds2 As List(Of Integer)
    ''' <summary>
    ''' Enum from System.Data.SqlClient, paired with SortColumn; SortColumn is a String and stays
    ''' Nothing until a column name is stored.
    ''' </summary>
    Private SortDirection As SqlClient.SortOrder
    Private SortColumn As String

    Public bFrmHasChanges As Boolean  'Änderungen in den Stammdaten ?
    ''' <summary>
    ''' List of AppGlobals.ComboItem entries, Nothing until created.
    ''' </summary>
    Private StateChecks As List(Of AppGlobals.ComboItem)
#End Region
#End Region

End Class
