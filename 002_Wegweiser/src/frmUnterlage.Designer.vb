<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUnterlage
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents dgv As System.Windows.Forms.DataGridView
    Friend WithEvents btnUnterlage As System.Windows.Forms.Button
    Friend WithEvents lblUeber2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnNeueZeile As System.Windows.Forms.Button
    Friend WithEvents btnDeleteRow As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDokumente As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cboKatalog As System.Windows.Forms.ComboBox
    Friend WithEvents _lstKatalog As System.Windows.Forms.ListBox
    Friend WithEvents ctlDreiButtons As jvZweiButtons
    Friend WithEvents btnDesign As System.Windows.Forms.Button
    Friend WithEvents btnAnpassen As System.Windows.Forms.Button
    Friend WithEvents lblFreitext As System.Windows.Forms.Label
    Friend WithEvents txtFreitext As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtUnterlage_Name As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents grpFrei As System.Windows.Forms.GroupBox
    Friend WithEvents JvLblTtl1 As TitleLabelControl
    Friend WithEvents lblBaustelle As System.Windows.Forms.Label
    Friend WithEvents lblUeber1 As System.Windows.Forms.Label
    Friend WithEvents picF1 As PictureBox
    Friend WithEvents TxtBem As TextBox
    Friend WithEvents picCam As PictureBox
    Friend WithEvents dgvKatalogSpalteNaechste As DataGridView
    Friend WithEvents dgvKatalogSpalteAktuell As DataGridView
    Friend WithEvents Column0 As DataGridViewTextBoxColumn
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn

    Private DocumentStatus As Integer = 0
    Private SelectedItemId As Integer = 0
    Private RecordId As Integer
    Private IsSaved As Boolean = True
    Private ColumnHeaders(8) As String
    Private _leftWidth As Short = CShort(45.0F * DatabaseUpdater.UiScale)
    Private _paintY As Short = CShort(200.0F * DatabaseUpdater.UiScale)
    Private _rowHeight As Short
    Private _dataTable As System.Data.DataTable = Nothing
    Private Const ColumnLimit As Integer = 4
    Public CategoryId As Short
    Public ObjID As String = Nothing
    Public ObjAction As Integer = 0
    Private AccessLevel As Integer = 2
    Public OrgRecht As Integer = 3
    Private PermissionLevel As Integer = 2
    Private LockResult As DatabaseMaintenance.LockResult = CType(2, DatabaseMaintenance.LockResult)
    Private _filterText As String = ""
    Private _lookupItems As New List(Of String)
    Private _columnKeys As String() = {"", "", "", ""}
    Private _activeCell As DataGridViewCell
    Private _cellEditSelection(2) As Integer
    Private _editBoxText As String = ""
    Private _maxLength As Integer = 20
    Private _editRowIndex As Integer = 0
    Private _editColumnIndex As Integer = 0
    Private OriginalMaxLength As Object
    Private IsLoaded As Boolean = False
    Private IsNew As Boolean = False
    Private HasPendingInsert As Boolean = False
    Private _commentColumn As Integer = 1
    Private MainData As New lorreVel.DBDaten(AppGlobals.FDB)
    Private DataBindingSource As New BindingSource()
    Private _columnCount As Integer = 7
    Private ProjectName As String = ResourceStrings.LookupString(477633)
    Private GroupStartRows As New List(Of Integer)
    Private SubGroupRows As New List(Of Integer)
    Private ItemRows As New List(Of Integer)
    Private TotalRows As New List(Of Integer)
    Private _excelApp As Microsoft.Office.Interop.Excel.Application
    Private _workbook As Microsoft.Office.Interop.Excel.Workbook
    Private ExcelSheet As Microsoft.Office.Interop.Excel.Worksheet
    Private LastTitle As String = ""
    Private _activeRow As Integer = -1

    Public Sub New()
        InitializeComponent()
    End Sub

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
