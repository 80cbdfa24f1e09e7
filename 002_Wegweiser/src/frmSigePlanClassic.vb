' Declares the controls and state of a Windows Forms window as one part of a partial class, and
' releases its component container when the window is disposed. Every control is a Friend
' WithEvents field, so event handlers in any part of the class can bind to it with Handles
' clauses, and other code in the same assembly can reach the controls directly. The flags,
' counters, lists and texts in the Declarations region are shared by all parts of the class. Here
' they only start at their default values (False, 0 or Nothing), so each list or array must be
' assigned before it is used.
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSigePlanClassic
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets the field be reassigned while handlers declared with Handles follow the new
    ''' instance, and assigning Nothing detaches those handlers.
    ''' </summary>
    Friend WithEvents trvBaum As System.Windows.Forms.TreeView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblGewerk As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblSModul As System.Windows.Forms.Label
    Friend WithEvents lblGefaehrdung As System.Windows.Forms.Label
    Friend WithEvents lblMassnahme As System.Windows.Forms.Label
    ''' <summary>
    ''' Two separate image lists; an image index is only meaningful for the list a control was
    ''' given, so an index valid in one need not be valid in the other.
    ''' </summary>
    Friend WithEvents TreeViewImages As System.Windows.Forms.ImageList
    Friend WithEvents IconListe As System.Windows.Forms.ImageList
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lstAus As System.Windows.Forms.ListBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    ''' <summary>
    ''' A CheckedListBox keeps each item's check state apart from its selection, so the checked
    ''' items and the selected item can differ.
    ''' </summary>
    Friend WithEvents lstHinweise As System.Windows.Forms.CheckedListBox
    Friend WithEvents lstRgw As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents btnSelbstEinfuegen As System.Windows.Forms.Button
    Friend WithEvents btnSelbstCopy As System.Windows.Forms.Button
    Friend WithEvents cboSiTech As System.Windows.Forms.ComboBox
    Friend WithEvents chkNutzer As System.Windows.Forms.CheckBox
    Friend WithEvents chkAuto As System.Windows.Forms.CheckBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents rbtBeteiligteFirmenListe As System.Windows.Forms.RadioButton
    Friend WithEvents rbtStandardliste As System.Windows.Forms.RadioButton
    Friend WithEvents btnVerantEinfuegen As System.Windows.Forms.Button
    Friend WithEvents btnVerantCopy As System.Windows.Forms.Button
    Friend WithEvents btnUnterlageEinfuegen As System.Windows.Forms.Button
    Friend WithEvents btnUnterlageCopy As System.Windows.Forms.Button
    Friend WithEvents cboVerantUnt As System.Windows.Forms.ComboBox
    Friend WithEvents cboUnterlagen As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents lblTitel As System.Windows.Forms.Label
    Friend WithEvents cboModule As System.Windows.Forms.ComboBox
    Friend WithEvents btnNachUnten As System.Windows.Forms.Button
    Friend WithEvents btnNachOben As System.Windows.Forms.Button
    Friend WithEvents cboGewerke As System.Windows.Forms.ComboBox
    Friend WithEvents txtFreiGew As System.Windows.Forms.TextBox
    Friend WithEvents btnFreiGewerk As System.Windows.Forms.Button
    Friend WithEvents btnLoeschen As System.Windows.Forms.Button
    Friend WithEvents btnBericht As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbListe As System.Windows.Forms.RadioButton
    Friend WithEvents rbNeu As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents btnModul As System.Windows.Forms.Button
    Friend WithEvents btnGew As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' Declared WithEvents like the standard controls, so its events can also be handled with
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents jvReal2 As lorreVel.jvDatum
    Friend WithEvents txtKommentar As System.Windows.Forms.TextBox
    Friend WithEvents SpellContextMenü As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents pnlZeitraeume As System.Windows.Forms.Panel
    Friend WithEvents dtpEndeDummy As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpBeginnDummy As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnZeitenCopy As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblHinweisTermineGewerke As System.Windows.Forms.Label
    Friend WithEvents btnZeitenEinfuegen As System.Windows.Forms.Button
    Friend WithEvents btnZeitenUebernahme As System.Windows.Forms.Button
    Friend WithEvents grpTmspn As System.Windows.Forms.GroupBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents SpellCheck As C1.Win.C1SpellChecker.C1SpellChecker

#Region "Declarations"

    ''' <summary>
    ''' Unlike the rest of this region, these fields are Public and can be read and set from outside
    ''' the form.
    ''' </summary>
    Public bGanzAnders As Boolean
    Public bRechtsAnders As Boolean

    Private BackgroundGradientStart As Integer
    Private BackgroundGradientEnd As Integer
    Private _checkBoxesLoaded As Boolean
    Private _dataLoaded As Boolean
    Private _isSyncing As Boolean

    ''' <summary>
    ''' This array and the two lists stay Nothing until assigned, so code reading a length, count or
    ''' element must check for Nothing first.
    ''' </summary>
    Private _tradeSections() As DateWindow
    Private ListEntries As List(Of ModuleEntry)
    Private DatePickerRows As List(Of DatePickerRow)
    Private RowCount As Integer

    ''' <summary>
    ''' The leading space is part of the constant, so text built or compared with it must match
    ''' exactly, spaces included.
    ''' </summary>
    Private Const ObsoleteModuleSuffix As String = " (altes Modul - Verwendung nicht mehr empfohlen)"
    Private PlanId As Integer
    Private CachedNameText As String
    Private SecondaryCode As String
    Private TertiaryCode As String
    Private SelectedItemId As Integer
    Private PendingTimeSelection As Integer
    Private SelectedNodeId As Integer
    Private IsBusy As Boolean

    ''' <summary>
    ''' Public so other code can compare against the same text; the letters are separated by spaces,
    ''' and a comparison must keep them.
    ''' </summary>
    Public Const kKeineSiTech As String = "K E I N E"
    ''' <summary>
    ''' Starts with two spaces, so the same exact-match rule applies.
    ''' </summary>
    Private Const YellowFolderSuffix As String = "  (Gelbe Mappe)"

    Public EditKnotenTag As String

    Private SelectedNodeName As String
    Private _lastHoverIndex As Integer
    Private _isOverCheckIcon As Boolean
    Private _isDirty As Boolean

    Public Const kAlteBM As String = "Alte Blaue Mappe!"

    ''' <summary>
    ''' These Long fields hold 64-bit values, wider than the Integer fields above.
    ''' </summary>
    Private _lastChangedIndex As Long
    Private _endTicks As Long
    Private _hasPendingChanges As Boolean
    Private IsUpdating As Boolean
    Private IsRefreshPending As Boolean
    Private IsLoading As Boolean

    ''' <summary>
    ''' Holds a tree node reference that starts as Nothing, so it must be checked before its members
    ''' are used.
    ''' </summary>
    Private _selectedNode As System.Windows.Forms.TreeNode

    ''' <summary>
    ''' Subscribers attach with AddHandler or a Handles clause and are called only when the class
    ''' raises the event with RaiseEvent; with no subscriber, raising it does nothing.
    ''' </summary>
    Public Event DatumVerlassen As DatumVerlassenEventHandler

    Private DateUpdating As Boolean
    Private SuppressClick As Boolean
    Private LastEditedNodeText As String
    Private AccessLevel As Integer
#End Region

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' disposing is False when the call comes from the finalizer, so managed components are
            ' left alone then; the Nothing check covers a form that never created a component
            ' container.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' Placing this in Finally makes the base Form release its own resources even if
            ' disposing the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
