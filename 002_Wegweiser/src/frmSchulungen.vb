' Holds the designer-side half of a Windows Forms dialog: it declares the controls placed on the
' form and the plain fields that the rest of the partial class works with. Dispose releases the
' designer's component container before the base form releases its own handles and child controls.
' Every control is a Friend WithEvents field, so handlers elsewhere in the class can attach to it
' with Handles clauses. The remaining fields carry shared state, which starts at the language
' defaults until other code assigns it.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSchulungen
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base Dispose run even when disposing the container throws, so
        ' window handles and child controls are still released.
        Try
            ' Managed components are released only on an explicit Dispose call, where disposing is
            ' True; during finalization _components is left alone. If the form never created a
            ' container, the field stays Nothing and this step is skipped.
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
    ''' A WithEvents field moves its Handles-clause handlers to any new control assigned to it, so
    ''' replacing one of these controls at run time keeps its event handlers attached.
    ''' </summary>
    Friend WithEvents chkDurchgefuehrt As System.Windows.Forms.CheckBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtKurztitel As System.Windows.Forms.TextBox
    Friend WithEvents txtThema As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboSchulOrtNr As System.Windows.Forms.ComboBox
    Friend WithEvents cboRefNr As System.Windows.Forms.ComboBox
    Friend WithEvents btnOpenSchulungsort As System.Windows.Forms.Button
    Friend WithEvents btnOpenReferent As System.Windows.Forms.Button
    Friend WithEvents btnOpenQualifikation As System.Windows.Forms.Button
    Friend WithEvents cboQualifNr As System.Windows.Forms.ComboBox
    Friend WithEvents btnAddTeilnehmer As System.Windows.Forms.Button
    Friend WithEvents btnDelTeilnehmer As System.Windows.Forms.Button
    Friend WithEvents btnDokumente As System.Windows.Forms.Button
    Friend WithEvents dgvTeilnehmer As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Declared with the project's own jvZweiButtons type rather than a standard control; its
    ''' events reach handlers through WithEvents like the others.
    ''' </summary>
    Friend WithEvents ctlDreiButtons As Wegweiser.jvZweiButtons
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents btnFormular As System.Windows.Forms.Button
    Friend WithEvents btnListeDruck As System.Windows.Forms.Button
    Friend WithEvents btnDesign As System.Windows.Forms.Button
    Friend WithEvents btnGALDETRO As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents JvLblTtl1 As Wegweiser.TitleLabelControl
    Friend WithEvents jedEndeDat As Wegweiser.jvDatumZeit
    Friend WithEvents jedBeginnDat As Wegweiser.jvDatumZeit
    Friend WithEvents txtBeschreibung As System.Windows.Forms.TextBox
    Friend WithEvents SpellContextMenü As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents grpOrg As System.Windows.Forms.GroupBox
    Friend WithEvents grpPrint As System.Windows.Forms.GroupBox
    Friend WithEvents btnTeilgenommen As System.Windows.Forms.Button
    Friend WithEvents lblZugeordnet As System.Windows.Forms.Label
    Friend WithEvents _ChkZuordzeigen As System.Windows.Forms.CheckBox
    Friend WithEvents txtIntervall As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCopy As System.Windows.Forms.Button
    Friend WithEvents lblTeilnehmer As System.Windows.Forms.Label
    Friend WithEvents lblFolgeschulung As System.Windows.Forms.Label
    Friend WithEvents btnEinladung As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    ''' <summary>
    ''' Held as a WithEvents field like the controls, so handlers in the class can react to the
    ''' spell checker's events.
    ''' </summary>
    Friend WithEvents SpellCheck As C1.Win.C1SpellChecker.C1SpellChecker
    Friend WithEvents btnVergabe As System.Windows.Forms.Button
    Friend WithEvents lblBtnZu As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lblEnde As System.Windows.Forms.Label
    Friend WithEvents lblBeginn As System.Windows.Forms.Label
    Friend WithEvents lblGruppe As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents dgvTeilnehmer1 As System.Windows.Forms.DataGridView
    Friend WithEvents btnStatus As System.Windows.Forms.Button
    Friend WithEvents btnStatus2 As System.Windows.Forms.Button
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblButton2 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtGruppe As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    ''' <summary>
    ''' Despite the _lbl prefix, these six fields are TextBox controls, so code that uses them must
    ''' go through TextBox members.
    ''' </summary>
    Friend WithEvents _lblBeschreibung As System.Windows.Forms.TextBox
    Friend WithEvents _lblKurztitel As System.Windows.Forms.TextBox
    Friend WithEvents _lblTitel As System.Windows.Forms.TextBox
    Friend WithEvents _lblSchulort As System.Windows.Forms.TextBox
    Friend WithEvents _lblRef As System.Windows.Forms.TextBox
    Friend WithEvents _lblQualif As System.Windows.Forms.TextBox

    ''' <summary>
    ''' These public fields can be set by the code that creates the form before it is shown; if left
    ''' unassigned, ObjID is Nothing and the Integer fields are 0.
    ''' </summary>
    Public ObjID As String
    Public ObjAction As Integer
    Public OrgId As Integer
    Public ParameterState As Integer

    ''' <summary>
    ''' Public like the fields above, so the creating code can set it; it starts False.
    ''' </summary>
    Public doCopy As Boolean

    Private AccessLevel As Integer
    Private SaveResult As DatabaseMaintenance.LockResult
    Private PreviousIndex As Integer
    Private _isLoading As Boolean
    Private PaintLeft As Integer
    Private PaintTop As Integer
    Private IsSaved As Boolean
    ''' <summary>
    ''' Both lists are declared without initializers and stay Nothing until other code creates them,
    ''' so they must be assigned before anything is added.
    ''' </summary>
    Private _selectedIds As List(Of Integer)
    Private _removedIds As List(Of Integer)
    ''' <summary>
    ''' Starts at the zero value of the SortOrder enum until a sort direction is stored.
    ''' </summary>
    Private SortDirection As SortOrder
    Private Database As lorreVel.DBDaten
    Private ContextMenuHandled As Boolean
    Private ContextActionPending As Boolean
    Private ParentObjectId As String
    ''' <summary>
    ''' Nothing until assigned, so any reader must check for Nothing before using the table.
    ''' </summary>
    Private _cachedTable As DataTable
    ''' <summary>
    ''' Defaults to DateTime.MinValue, which compares earlier than any value assigned later.
    ''' </summary>
    Private _expiryDate As DateTime
    ''' <summary>
    ''' Like the Integer lists, this list of DocumentTools.DocumentEntry stays Nothing until it is
    ''' created.
    ''' </summary>
    Private Bookings As List(Of DocumentTools.DocumentEntry)
    Private NamePrefix As String
    ''' <summary>
    ''' HasPendingTextChange, like the other Boolean fields, starts False.
    ''' </summary>
    Private HasPendingTextChange As Boolean

End Class
