' Declares the designer side of a Windows Forms dialog: its child controls, the public settings a
' caller fills in before showing it, and private state such as selection lists, flags and cached
' DataTables that the rest of the class works with. Construction builds the designer layout first
' and then runs ErgaenzeSteuerelemente, so anything that step touches on the controls already
' exists. Dispose releases the designer's component container before handing off to the base form.
Imports Wegweiser.Code
Imports System.ComponentModel
Imports C1.Win.C1FlexGrid
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.IO.File


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmUeber
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is declared WithEvents, so any Handles clause on it stays wired to whatever
    ''' instance the field currently holds; assigning a new control to the field moves those
    ''' handlers to it.
    ''' </summary>
    Friend WithEvents btnEdit As Button
    Friend WithEvents btnDelete As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnReport As Button
    Friend WithEvents btnSelect As Button
    Friend WithEvents btnImport As Button
    Friend WithEvents btnImportUnDo As Button
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents btnNeu As Button
    Friend WithEvents FlowLayoutPanel3 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel2 As FlowLayoutPanel
    Friend WithEvents btnGesamtDesign As Button
    Friend WithEvents TimSearch As Timer
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents btnExport As Button
    Friend WithEvents OFDImport As OpenFileDialog
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents Timer1 As Timer
    Friend WithEvents cboAuswahl As ComboBox
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents tsKopieren As ToolStripMenuItem
    Friend WithEvents tsEinfügen As ToolStripMenuItem
    Friend WithEvents dgv As DataGridView
    Friend WithEvents lblMaAuswahl As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents txtFilter As TextBox
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents ZeilenDeselektierenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents lblTitle As Label
    Friend WithEvents lblInfo As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel5 As Panel
    Friend WithEvents btnVar1 As Button
    Friend WithEvents btnVar2 As Button
    Friend WithEvents cboStatus As ComboBox
    Friend WithEvents cboSeldarioStatus As ComboBox
    Friend WithEvents lblStatus As Label
    Friend WithEvents lblCnt As Label
    Friend WithEvents picF1 As PictureBox
    Friend WithEvents grpBoxCopy As GroupBox
    Friend WithEvents rbDirekt As RadioButton
    Friend WithEvents rbKopie As RadioButton
    Friend WithEvents lblMno As Label
    Friend WithEvents BindingSource1 As BindingSource
    Friend WithEvents C1SpellChecker1 As C1.Win.C1SpellChecker.C1SpellChecker

    ''' <summary>
    ''' Shared, so one value is seen by every instance of this form rather than kept per window.
    ''' </summary>
    Public Shared gbTasteFertig As Boolean
    Public OrgUnit As String
    Public OverViewProcess As Boolean = True
    Public bZuordnenausAllen As Boolean = False
    Public noButtons As Boolean = False
    Public Tabname As String = ""
    Public selectedObjID As String = Nothing
    Public intPersID As Integer
    ''' <summary>
    ''' These three lists start as Nothing rather than empty, so code reading them must test for
    ''' Nothing before iterating.
    ''' </summary>
    Public OhneListe As List(Of Integer) = Nothing
    Public NurListe As List(Of Integer) = Nothing
    Public Lideldazu As List(Of Integer) = Nothing
    Public OhneSpalte As String = ""
    Public showBtnNew As Boolean = False
    Public showGrpBxCopy As Boolean = False
    Public listForForms As Boolean = True
    Public Mehrerewaehlen As Boolean = False
    Public maFktFilter As String = ""
    Dim _selectedIndex As Integer = 0
    Dim _cellEdited As Boolean = False
    Dim _editRowIndex As Integer
    Dim _editColumnIndex As Integer
    Dim _isDirty As Boolean = False
    ''' <summary>
    ''' Scaled at construction from DatabaseUpdater.UiScale; for example, a scale of 1.25 gives 60 ×
    ''' 1.25 = 75. CShort rounds to the nearest integer and raises an OverflowException if the
    ''' product exceeds 32767.
    ''' </summary>
    Dim _timeoutSeconds As Short = CShort(60.0F * DatabaseUpdater.UiScale)
    Dim ShowPreview As Boolean = False

    ''' <summary>
    ''' All cached tables start as Nothing and are filled only later, so each must be checked before
    ''' use.
    ''' </summary>
    Dim ReportTable As DataTable = Nothing
    Dim DateTable As DataTable = Nothing
    Dim _cachedTable3 As DataTable = Nothing
    Dim _cachedTable4 As DataTable = Nothing
    Dim _cachedTable5 As DataTable = Nothing
    Dim StatusTable As DataTable = Nothing
    Dim _cachedTable7 As DataTable = Nothing
    Dim DetailTable As DataTable = Nothing
    Dim _cachedTable9 As DataTable = Nothing
    Dim _cachedTable10 As DataTable = Nothing
    Dim _cachedTable11 As DataTable = Nothing
    Dim SummaryTable As DataTable = Nothing
    Dim InfoTable As DataTable = Nothing
    Dim _cachedTable14 As DataTable = Nothing
    Dim LinkTable As DataTable = Nothing
    Dim _cachedTable16 As DataTable = Nothing
    Dim _cachedTable17 As DataTable = Nothing
    Dim _cachedTable18 As DataTable = Nothing
    Dim _cachedTable19 As DataTable = Nothing
    Dim _cachedTable20 As DataTable = Nothing
    Dim _cachedTable21 As DataTable = Nothing
    Dim SelectedPageTable As DataTable = Nothing
    Dim ReportTable2 As DataTable = Nothing
    Dim _cachedTable24 As DataTable = Nothing
    Dim NoteTable As DataTable = Nothing
    Dim ExportTable As DataTable = Nothing
    Dim SummaryTable2 As DataTable = Nothing
    ''' <summary>
    ''' Field initializers run on every construction, before the constructor body, so these resource
    ''' lookups happen once per form instance.
    ''' </summary>
    Dim ReportFolder As String = ResourceStrings.LookupString(362448)
    Dim _infoText As String
    Dim _selectionCount As Integer
    Dim _expandedFlag As Boolean
    ''' <summary>
    ''' This list is created empty and can be added to directly, unlike _selectedRowIds below, which
    ''' starts as Nothing.
    ''' </summary>
    Dim _selectedIds As List(Of Integer) = New List(Of Integer)
    Dim _modeFlag As Byte = 0
    Dim _accessLevel As Integer
    Dim _headerText As String = ResourceStrings.LookupString(555103)
    Dim _selectedRowIds As List(Of Integer)

        ''' <summary>
        ''' These keep their defaults unless the caller sets them: the dates are DateTime.MinValue,
        ''' vId is 0 and OverviewItems is Nothing.
        ''' </summary>
        Public bShowTUeb As Boolean
        Public vId As Integer
        Public FromDate As DateTime
        Public ToDate As DateTime
        Public OverviewItems As IEnumerable(Of Object)

    Sub New()
        ' Explicitly cleared before the designer layout is built, even though False is already the
        ' field default.
        bShowTUeb = False
        InitializeComponent()
        ' Runs only after InitializeComponent, so all designer controls are instantiated when it
        ' executes.
        ErgaenzeSteuerelemente()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block guarantees the base form is disposed even if disposing the component
        ' container throws.
        Try
            ' When disposing is False, as on the finalizer path, the managed component container
            ' is left alone and only the base cleanup runs.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
