' Partial form class that declares the controls and the working state for a window built around a
' scrollable timeline panel with rows, bars, scale labels, a context menu, a colour dialog and a
' timer. It also releases designer components on disposal and wraps the Win32 GetFocus call. Every
' control is held in a WithEvents field, so handlers elsewhere in the class can bind to it with
' Handles clauses. The remaining fields are plain state: lists of rows, bars and lines, drag and
' pan coordinates, colours, flags and layout constants. No method shown here reads or writes that
' state.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSigeSeldarioAlternative
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base disposal run even if disposing the component container
        ' throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone. Components stays Nothing when no component needing a container was
            ' added.
            If disposing AndAlso Components IsNot Nothing Then
                Components.Dispose()
            End If
        Finally
            ' Must run last so the inherited Form cleanup releases the window handle and its child
            ' controls.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private Components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents fields let any Handles clause in this class attach to these controls. Reassigning
    ''' a field moves the event bindings to the new instance.
    ''' </summary>
    Friend WithEvents PanelBottom As Panel
    Friend WithEvents GroupBoxSecond As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonInsert As System.Windows.Forms.Button
    Friend WithEvents ButtonDelete As System.Windows.Forms.Button
    Friend WithEvents ButtonColor As System.Windows.Forms.Button
    Friend WithEvents GroupBoxFirst As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonTrade As System.Windows.Forms.Button
    Friend WithEvents LabelMove As System.Windows.Forms.Label
    Friend WithEvents LabelTen As System.Windows.Forms.Label
    Friend WithEvents LabelNine As System.Windows.Forms.Label
    Friend WithEvents CheckCoordinates As System.Windows.Forms.CheckBox
    Friend WithEvents PanelLeft As Panel
    Friend WithEvents TrackBarScale As TrackBar
    Friend WithEvents LabelDummyRowNumber As Label
    Friend WithEvents ButtonDummyRemove As Button
    Friend WithEvents ButtonDummyMoveUp As Button
    Friend WithEvents ComboDummyTrade As ComboBox
    Friend WithEvents PanelTimeline As System.Windows.Forms.Panel
    Friend WithEvents PanelHeader As Panel
    Friend WithEvents LabelMonth As Label
    Friend WithEvents LabelYear As System.Windows.Forms.Label
    Friend WithEvents LabelScale As System.Windows.Forms.Label
    Friend WithEvents LabelTwo As System.Windows.Forms.Label
    Friend WithEvents LabelOne As System.Windows.Forms.Label
    Friend WithEvents ButtonDummyMoveDown As Button
    Friend WithEvents IconList2 As System.Windows.Forms.ImageList
    Friend WithEvents CheckPart1 As CheckBox
    Friend WithEvents CheckPart2 As System.Windows.Forms.CheckBox
    Friend WithEvents VerticalScrollBar As VScrollBar
    Friend WithEvents HorizontalScrollBar As HScrollBar
    Friend WithEvents TimeToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents PlanContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MenuZeitraumEin As ToolStripMenuItem
    Friend WithEvents MenuTimeRangeDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTimeRangeCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTimeRangeCopyOn As ToolStripMenuItem
    Friend WithEvents MenuTimeRangeSelect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSelectionDelete As ToolStripMenuItem
    Friend WithEvents MenuColor As ToolStripMenuItem
    Friend WithEvents LabelDummyOne As Label
    Friend WithEvents LabelDummyTwo As System.Windows.Forms.Label
    Friend WithEvents LabelSeven As Label
    Friend WithEvents LabelFive As Label
    Friend WithEvents LabelFour As System.Windows.Forms.Label
    Friend WithEvents BlinkTimer As System.Windows.Forms.Timer
    Friend WithEvents ColorPickerDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents LabelTitle As Label
    Friend WithEvents LabelTotalDuration As System.Windows.Forms.Label
    Friend WithEvents RadioDays As RadioButton
    Friend WithEvents RadioCalendarWeek As System.Windows.Forms.RadioButton
    Friend WithEvents RadioMonths As RadioButton
    Friend WithEvents GroupBoxThird As GroupBox
    Friend WithEvents GroupBoxFourth As GroupBox
    Friend WithEvents LabelCurrentPeriod As Label
    Friend WithEvents LabelCurrentRange As Label
    Friend WithEvents PanelSecond As Panel
    Friend WithEvents HorizontalScrollBarOne As HScrollBar
    Friend WithEvents GroupBoxFifth As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonExcel As Button
    Friend WithEvents LabelSix As System.Windows.Forms.Label
    Friend WithEvents LabelDummyBar As Label
    Friend WithEvents LabelDummyKPoint As Label
    Friend WithEvents PanelRight As Panel
    Friend WithEvents MenuTimeRangeEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonClose As Button

    ''' <summary>
    ''' These three flags are Public, so other forms and modules can set or read them directly
    ''' without going through a method.
    ''' </summary>
    Public bGanzAnders As Boolean
    Public bRechtsanders As Boolean
    Public Geaendert As Boolean
    Private ConstructionId As Integer
    Private IsUpdating As Boolean
    Private BarColor As Color
    Private BorderColor As Color
    Private SelectionColor As Color
    ''' <summary>
    ''' Groups, ScheduleGroups and TimeSpanItems are separate lists. Nothing shown here links an
    ''' entry in one to an entry in another.
    ''' </summary>
    Private Groups As List(Of ActivityRow)
    Private ScheduleGroups As List(Of RowMarker)
    Private TimeSpanItems As List(Of GanttBar)
    Private Costs As DatabaseUpdater.SelectionKind
    ''' <summary>
    ''' LabelList and the three line lists start as Nothing. Code that uses them must create them
    ''' before adding to them.
    ''' </summary>
    Private LabelList As List(Of Label)
    Private GridLines As List(Of LinieGR)
    Private HeaderLines As List(Of LinieGR)
    Private ScaleLines As List(Of LinieGR)
    Private TitleLabel2 As LabelMitBorderColor
    Private ContextMenu As ContextMenuStrip
    ''' <summary>
    ''' MaxWidth and MinRowHeight are fixed at compile time, so changing them means rebuilding the
    ''' form.
    ''' </summary>
    Private Const MaxWidth As Integer = 700
    Private DragStartX As Integer
    Private DragStartY As Integer
    Private ViewOffset As Integer
    Private ViewWidth As Integer
    Private ViewHeight As Integer
    Private Const MinRowHeight As Integer = 200
    Private RowIndex As Integer
    Private ColumnIndex As Integer
    Private DragBarIndex As Integer
    Private DragStartX2 As Integer
    Private DragStartY2 As Integer
    Private IsBarPressed As Boolean
    Private ActiveState As BuildMode
    Private DragLabel As LabelMitBorderColor
    Private RangeStart As DateTime
    Private RangeEnd As DateTime
    Private IsMouseDown As Boolean
    Private ContextGroupIndex As Integer
    Private ContextBarIndex As Integer
    Private LastClickTime As DateTime
    Private IsSuspended As Boolean
    Public bGeladen As Boolean
    Private Const LineModeSingle As Integer = 1
    Private Const LineModeDouble As Integer = 2
    ''' <summary>
    ''' VB names are not case-sensitive, but the leading underscore keeps _rowHeight a different
    ''' member. The constant RowHeight stays 14 while _rowHeight can change at run time.
    ''' </summary>
    Private Const RowHeight As Integer = 14
    Private SnapUnit As Integer
    ''' <summary>
    ''' This constant hides the inherited Control.Padding property. Inside this class, Padding
    ''' therefore means the integer 4, not the form's padding.
    ''' </summary>
    Private Const Padding As Integer = 4
    Private _rowHeight As Integer
    Private Const MarginLeft As Integer = 10
    Private Const MarginTop As Integer = 10
    Private Const HeaderHeight As Integer = 28
    Private Const ScaleHeight As Integer = 15
    Private IsInitialized As Boolean
    ''' <summary>
    ''' SelectedBars has the same element type as TimeSpanItems, so a bar can be referenced from
    ''' both lists.
    ''' </summary>
    Private SelectedBars As List(Of GanttBar)
    Private PreviousText As String
    Private ActiveComboBox As ComboBox
    Private IsPanning As Boolean
    Private HasBarHit As Boolean
    Private PanOffset As Integer
    Private ResizeStart As Integer
    Private StatusLabel2 As Label
    Private AnchorX As Integer
    Private AccessLevel As Integer

    ''' <summary>
    ''' Widening the handle with ToInt64 gives the same Long result on both 32-bit and 64-bit
    ''' processes. A result of 0 means no window on the calling thread has keyboard focus.
    ''' </summary>
    Public Shared Function GetFocus() As Long
        Return GetFocusHandle().ToInt64()
    End Function

    ''' <summary>
    ''' The Alias maps this private declaration to the user32 export GetFocus, so the public wrapper
    ''' can use that name without a clash. Ansi has no effect because the call takes no string
    ''' arguments.
    ''' </summary>
    Private Declare Ansi Function GetFocusHandle Lib "USER32.DLL" Alias "GetFocus" () As IntPtr
End Class
