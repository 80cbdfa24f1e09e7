' Declares the controls, constants and state fields of a Windows Forms window, and releases the
' form's component container when the form is disposed. The class is declared Partial, so every
' field here is shared with the rest of the class. The fields hold database connections, bar
' lists, drag coordinates and selection indices. Dispose is the only method.
Imports C1.Win.C1SpellChecker
Imports jvLicense
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports C1.Win.C1List

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmSgpClsSeldarioAblaufPlan

#Region "Datendefinition"

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the components the form owns. Dispose releases it only when disposing is True, and
    ''' skips it when it was never created.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer
    Friend WithEvents PanelZeitleisteUeberschrift As System.Windows.Forms.Panel
    Friend WithEvents PanelGewerkeUeberschrift As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents IconListe As System.Windows.Forms.ImageList
    Friend WithEvents lblSkala As System.Windows.Forms.Label
    Friend WithEvents AblaufTooltip As System.Windows.Forms.ToolTip
    Friend WithEvents Panellinks As System.Windows.Forms.Panel
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblGesamtdauer As System.Windows.Forms.Label
    Friend WithEvents lblVerschieben As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonTage As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonMonate As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonKW As System.Windows.Forms.RadioButton
    Friend WithEvents lblTitel As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TrackBarSige As System.Windows.Forms.TrackBar
    Friend WithEvents btnBericht As System.Windows.Forms.Button
    Friend WithEvents btnGewerk As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnNeu As System.Windows.Forms.Button
    Friend WithEvents btnLoeschen As System.Windows.Forms.Button
    Friend WithEvents btnFarbe As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblAktZeitraum As System.Windows.Forms.Label
    Friend WithEvents Panelrechts As System.Windows.Forms.Panel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblMonat As System.Windows.Forms.Label
    Friend WithEvents lblJahr As System.Windows.Forms.Label
    Friend WithEvents HauptMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MenuItemZeiteinfuegen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemZeitloeschen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemZeitbearbeiten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItemZeitkopieren As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemKopieeinfügen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItemAuswahlweg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItemFarbeaendern As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FarbeDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents BlinkTimer As System.Windows.Forms.Timer
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents grpTrack As System.Windows.Forms.GroupBox
    Friend WithEvents btnDoku As System.Windows.Forms.Button

    ''' <summary>
    ''' Public constants with the values 1 and 2, so code outside the class can read them. The
    ''' private ScrollVert and ScrollHori below carry the same two values.
    ''' </summary>
    Public Const SB_VERT As Integer = 1
    Public Const SB_HORI As Integer = 2

    Private _primaryConnection As Basisklassen.DBVerbindung
    Private _secondaryConnection As Basisklassen.DBVerbindung
    Private _pendingCount As Integer
    ''' <summary>
    ''' Public, so callers outside the form can read or reset it. A Boolean field starts as False.
    ''' </summary>
    Public Geaendert As Boolean
    ''' <summary>
    ''' Both lists are declared without New, so each stays Nothing until some code assigns a list to
    ''' it.
    ''' </summary>
    Private _selectedBars As List(Of clsBalken)
    Private _pendingBars As List(Of clsBalken)

    Private Const ScrollVert As Integer = 1
    Private Const ScrollHori As Integer = 2
    ''' <summary>
    ''' These are compile-time constants, so editing one changes every place that uses it.
    ''' </summary>
    Private Const HeaderHeight As Integer = 14
    Private Const BarPadding As Integer = 4
    Private Const RowSpacing As Integer = 10
    Private Const ColumnSpacing As Integer = 10

    ''' <summary>
    ''' DragStartX, _dragStartX, _dragStartY and _dragStartY2 are separate fields. Writing one does
    ''' not update the others.
    ''' </summary>
    Private DragStartX As Integer
    Private _dragStartY As Integer
    Private _activeRowIndex As Integer
    Private _selectedBarIndex As Integer
    Private DragMode As DragMode2
    ''' <summary>
    ''' Holds Date's default value until assigned.
    ''' </summary>
    Private _startDate As Date
    Private IsGroupMove As Boolean
    Private TooltipLabel As LabelMitBorderColor
    Private _dragStartX As Integer
    Private _dragStartY2 As Integer
#End Region

    ''' <summary>
    ''' Under Just My Code, this attribute makes the debugger step over the method.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even when _components.Dispose throws, so the
        ' base form still releases its own resources.
        Try
            ' AndAlso short-circuits, so _components.Dispose is only reached when the container
            ' exists. When disposing is False, the owned components are left untouched and only
            ' the base class dispose runs.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
