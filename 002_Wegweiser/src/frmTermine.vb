' Holds the control fields and per-instance state of frmTermine, a Windows Forms form. The
' constructor calls InitializeComponent, and Dispose releases the component container before the
' base form's own cleanup. The controls are held in WithEvents fields, so any method in the class
' with a Handles clause on one of them is bound to that control's events. The fields in the
' Termine region get their starting values each time a new instance is constructed.
Imports lorreVel.html
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports Gefährdungsbeurteilungen

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTermine
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The control fields are Nothing until they are assigned, so any setup added here has to come
    ''' after InitializeComponent.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if releasing the container
        ' throws.
        Try
            ' The container is released only on an explicit Dispose (disposing is True), not
            ' during finalization. The Nothing check covers a form whose container was never
            ' created.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, assigning a new control to one of these fields moves any Handles-bound
    ''' handlers from the old instance to the new one.
    ''' </summary>
    Friend WithEvents btnBericht As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents dgvTermine As System.Windows.Forms.DataGridView
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnAnfangvorwaerts As System.Windows.Forms.Button
    Friend WithEvents btnAnfangrueckwaerts As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnDauerhaft As System.Windows.Forms.Button
    Friend WithEvents btnHeute As System.Windows.Forms.Button
    Friend WithEvents btnJahr As System.Windows.Forms.Button
    Friend WithEvents btnQuartal As System.Windows.Forms.Button
    Friend WithEvents btnMonat As System.Windows.Forms.Button
    Friend WithEvents btnWoche As System.Windows.Forms.Button
    Friend WithEvents btnDesign As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chlQualifikationen As System.Windows.Forms.GroupBox
    Friend WithEvents chkWieder As System.Windows.Forms.CheckBox
    Friend WithEvents rbEnde As System.Windows.Forms.RadioButton
    Friend WithEvents rbAnfang As System.Windows.Forms.RadioButton
    Friend WithEvents chkObjekte As System.Windows.Forms.CheckBox
    Friend WithEvents chkSigeAlternative As System.Windows.Forms.CheckBox
    Friend WithEvents chkQualifikationen As System.Windows.Forms.CheckBox
    Friend WithEvents chkBaustellen As System.Windows.Forms.CheckBox
    Friend WithEvents ChkSchulungen As System.Windows.Forms.CheckBox
    Friend WithEvents chkArbeitsmittel As System.Windows.Forms.CheckBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTtl2 As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents jedAnfang As lorreVel.jvDatum
    Friend WithEvents jedEnde As lorreVel.jvDatum
    Friend WithEvents chkPSA As System.Windows.Forms.CheckBox
    Friend WithEvents chkUNachweis As System.Windows.Forms.CheckBox
    Friend WithEvents chkArbmed As System.Windows.Forms.CheckBox
    Friend WithEvents chkEignung As System.Windows.Forms.CheckBox
    Friend WithEvents chkUnterweisungen As System.Windows.Forms.CheckBox
    Friend WithEvents picF1 As System.Windows.Forms.PictureBox
    Friend WithEvents Labohne As System.Windows.Forms.Label
    Friend WithEvents picCam As System.Windows.Forms.PictureBox
    Friend WithEvents btnCatAll As System.Windows.Forms.Button
    Friend WithEvents btnCatChg As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ChkSigeClassic20 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDoku As System.Windows.Forms.CheckBox
    Friend WithEvents picUnendlich As System.Windows.Forms.PictureBox
    Friend WithEvents chkSigeClassic As System.Windows.Forms.CheckBox

#Region "Termine-Variablen"
    ''' <summary>
    ''' Starts with no sort direction, so together with _sortColumn at 0 nothing is sorted at first.
    ''' </summary>
    Dim _sortOrder As System.Windows.Forms.SortOrder = Windows.Forms.SortOrder.None
    Dim _headerColor As Color = Color.OrangeRed
    Dim _inactiveColor As Color = System.Drawing.Color.Gray
    ''' <summary>
    ''' _isLoading and _isBusy have no initializer, so they start as False, the Visual Basic default
    ''' for Boolean.
    ''' </summary>
    Dim _isLoading As Boolean
    Dim _lastDate As DateTime
    Dim _isDirty As Boolean = False
    Dim _isBusy As Boolean
    ''' <summary>
    ''' The value is read from DatabaseUpdater.UiScale once per instance, before the constructor
    ''' body runs. For example, a UiScale of 1.5 gives 70 × 1.5 = 105. CShort rounds to the nearest
    ''' whole number (ties to even) and throws an OverflowException if the product exceeds 32767.
    ''' </summary>
    Dim _colorIndex As Short = CShort(70 * DatabaseUpdater.UiScale)
    Dim _filterActive As Boolean = False
    Dim _accessLevel As Integer
    ''' <summary>
    ''' Index 0 is the starting column position, used together with _sortOrder.
    ''' </summary>
    Dim _sortColumn As Integer = 0
#End Region

End Class
