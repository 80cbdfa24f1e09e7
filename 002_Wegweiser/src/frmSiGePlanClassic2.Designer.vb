<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmSiGePlanClassic2
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso Components IsNot Nothing Then
                Components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private Components As System.ComponentModel.IContainer

    Friend WithEvents MassStabLabel As Label
    Friend WithEvents MassStabPanel As System.Windows.Forms.Panel
    Friend WithEvents CurrentPeriodLabel As System.Windows.Forms.Label
    Friend WithEvents SubtitleLabel3 As System.Windows.Forms.Label
    Friend WithEvents TradeHeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents SecondHeaderLabel As System.Windows.Forms.Label
    Friend WithEvents FirstHeaderLabel As Label
    Friend WithEvents TimelineHeaderPanel As Panel
    Friend WithEvents ScaleLabel As Label
    Friend WithEvents MonthLabel As System.Windows.Forms.Label
    Friend WithEvents YearLabel As System.Windows.Forms.Label
    Friend WithEvents CoordinationTopPanel As System.Windows.Forms.Panel
    Friend WithEvents SeventhLabel As System.Windows.Forms.Label
    Friend WithEvents VerticalScrollBar As System.Windows.Forms.VScrollBar
    Friend WithEvents SecondPanel As Panel
    Friend WithEvents TextPanel As System.Windows.Forms.Panel
    Friend WithEvents CoordinationPanel As System.Windows.Forms.Panel
    Friend WithEvents DummyMeasureLabel As Label
    Friend WithEvents DummyHazardLabel As Label
    Friend WithEvents DummyTradeLabel As System.Windows.Forms.Label
    Friend WithEvents ExpandButton As System.Windows.Forms.Button
    Friend WithEvents CoordinationLabel As System.Windows.Forms.Label
    Friend WithEvents HelpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents FirstGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents DeleteHazardButton As System.Windows.Forms.Button
    Friend WithEvents EnableHazardButton As System.Windows.Forms.Button
    Friend WithEvents SecondGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents ColorButton As Button
    Friend WithEvents PlanHorizontalScrollBar As HScrollBar
    Friend WithEvents TextHorizontalScrollBar As HScrollBar
    Friend WithEvents ContextMenu2 As ContextMenuStrip
    Friend WithEvents NewMeasureMenuItem As ToolStripMenuItem
    Friend WithEvents NewTradePeriodMenuItem As ToolStripMenuItem
    Friend WithEvents DeletePeriodMenuItem As ToolStripMenuItem
    Friend WithEvents FirstSeparator2 As ToolStripSeparator
    Friend WithEvents TradeTimeOverviewMenuItem As ToolStripMenuItem
    Friend WithEvents SecondSeparator2 As ToolStripSeparator
    Friend WithEvents CopyPeriodMenuItem As ToolStripMenuItem
    Friend WithEvents PasteCopiedMenuItem As ToolStripMenuItem
    Friend WithEvents ThirdSeparator2 As ToolStripSeparator
    Friend WithEvents ClearSelectionMenuItem As ToolStripMenuItem
    Friend WithEvents FourthSeparator2 As ToolStripSeparator
    Friend WithEvents ChangeColorMenuItem As ToolStripMenuItem
    Friend WithEvents FifthSeparator2 As ToolStripSeparator
    Friend WithEvents EnableCounterHazardMenuItem As ToolStripMenuItem
    Friend WithEvents DeleteCounterHazardMenuItem As ToolStripMenuItem
    Friend WithEvents SixthSeparator As ToolStripSeparator
    Friend WithEvents BlinkTimer As Timer
    Friend WithEvents ColorPickerDialog As ColorDialog
    Friend WithEvents CoordinateContextMenu As ContextMenuStrip
    Friend WithEvents EditCoordinateMenuItem As ToolStripMenuItem
    Friend WithEvents DeleteCoordinateMenuItem As ToolStripMenuItem
    Friend WithEvents ReduceCoordinatesMenuItem As ToolStripMenuItem
    Friend WithEvents CoordinateHorizontalScrollBar As System.Windows.Forms.HScrollBar
    Friend WithEvents MoveLabel As Label
    Friend WithEvents TenthLabel As Label
    Friend WithEvents FourthGroupBox As GroupBox
    Friend WithEvents TotalDurationLabel As Label
    Friend WithEvents NinthLabel As Label
    Friend WithEvents ThirdGroupBox As GroupBox
    Friend WithEvents WeekRadioButton As RadioButton
    Friend WithEvents MonthRadioButton As RadioButton
    Friend WithEvents DayRadioButton As RadioButton
    Friend WithEvents ScaleTrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents TitleLabel3 As Label
    Friend WithEvents ThirdLabel As Label
    Friend WithEvents SixthLabel As Label
    Friend WithEvents FifthGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ExcelButton As System.Windows.Forms.Button
    Friend WithEvents pnlPlan As System.Windows.Forms.Panel
    Friend WithEvents DummyBarLabel As Label
    Friend WithEvents EditPeriodMenuItem As ToolStripMenuItem
    Friend WithEvents CloseButton2 As System.Windows.Forms.Button

    Public bRechtsAnders As Boolean
    Public Const kKeineSiTech As String = "K E I N E"
    Private PlanId As Integer
    Private Const MaxRowHeight As Integer = 100
    Private Const MinSpacing As Integer = 10
    Private Const LabelPadding As Integer = 10
    Private Const BorderWidth As Integer = 3
    Private Cells As List(Of PlanBar)
    Private _gridLines As List(Of LinieGR)
    Private LineGroupCount As Integer
    Private LineGroupItems As LinieGR()
    Private Const HeaderHeight As Integer = 19
    Private Const MinStep As Integer = 1
    Private Const MaxStep As Integer = 2
    Private Const DefaultRowHeight As Integer = 14
    Private _pixelsPerDay As Integer
    Private SelectedHori As SiTechHori
    Private BorderedLabels As List(Of LabelMitBorderColor)
    Private BlinkCounter As Integer
    Private SelectedLabelIndex As Integer
    Private ColorIndex As Integer
    Private ZoomFactor As Integer
    Private Const DefaultPlanWidth As Integer = 400
    Private PlanWidth As Integer
    Private Const DefaultPanelHeight As Integer = 260
    Private TimelineOffset As Integer
    Private CursorX As Integer
    Private CursorY As Integer
    Private CurrentSelection As BarDragMode
    Private _rangeStart As Date
    Private _rangeEnd As Date
    Private IsSyncing As Boolean
    Private ActivePeriodIndex As Integer
    Private LastClickDate As Date
    Private IsInitialized As Boolean
    Private CurrentBlock As BarGroup
    Private _planState As PlanState
    Private HoverLabel As LabelMitBorderColor
End Class
