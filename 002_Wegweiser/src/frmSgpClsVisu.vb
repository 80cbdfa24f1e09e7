' Declares the designer half of a form: the controls it hosts, a cleanup routine, and the
' constants and per-instance fields that hold bar, line, selection, drag, scroll and zoom state.
' Dispose releases the designer's component container before handing off to the base form. Every
' control field is declared WithEvents, so Handles clauses in the class can attach to its events.
' The remaining fields start at their type defaults and keep their values across event calls for
' the life of one form instance.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSgpClsVisu
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base cleanup run even if disposing the component container throws.
        Try
            ' Components are released only when disposing is True, meaning an explicit Dispose
            ' call rather than finalization. The Nothing check covers a form whose designer never
            ' created the container.
            If disposing AndAlso Components IsNot Nothing Then
                Components.Dispose()
            End If
        Finally
            ' This always runs last, so the form's own handle and child controls are released
            ' after the components it owns.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private Components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents makes reassigning any of these fields unhook handlers from the old control and
    ''' hook them to the new one, so controls should be replaced through the field, not behind its
    ''' back.
    ''' </summary>
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents GroupBoxFour As System.Windows.Forms.GroupBox
    Friend WithEvents TotalDurationLabel As System.Windows.Forms.Label
    Friend WithEvents GroupBoxThree As System.Windows.Forms.GroupBox
    Friend WithEvents WeekRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents MonthRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents DayRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents LabelTen As System.Windows.Forms.Label
    Friend WithEvents LabelNine As System.Windows.Forms.Label
    Friend WithEvents ScaleTrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents GroupBoxFive As System.Windows.Forms.GroupBox
    Friend WithEvents ReportButton As System.Windows.Forms.Button
    Friend WithEvents GroupBoxTwo As System.Windows.Forms.GroupBox
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents ColorButton As System.Windows.Forms.Button
    Friend WithEvents ContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents NewMeasureMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewTradePeriodMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeletePeriodMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditPeriodMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TradeTimeOverviewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CopyPeriodMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Separator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ClearSelectionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Separator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ChangeColorMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Separator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PickColorDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents HelpToolTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler can touch these controls
    ''' directly.
    ''' </summary>
    Friend WithEvents BlinkTimer As System.Windows.Forms.Timer
    Friend WithEvents TradeHeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents LabelOne As System.Windows.Forms.Label
    Friend WithEvents LabelTwo As System.Windows.Forms.Label
    Friend WithEvents LabelSeven As System.Windows.Forms.Label
    Friend WithEvents TextPanel As System.Windows.Forms.Panel
    Friend WithEvents DummyMeasureLabel As System.Windows.Forms.Label
    Friend WithEvents DummyHazardLabel As System.Windows.Forms.Label
    Friend WithEvents DummyTradeLabel As System.Windows.Forms.Label
    Friend WithEvents CoordinationPanel As System.Windows.Forms.Panel
    Friend WithEvents TimelineHeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents ScaleLabel As System.Windows.Forms.Label
    Friend WithEvents MonthLabel As System.Windows.Forms.Label
    Friend WithEvents YearLabel As System.Windows.Forms.Label
    Friend WithEvents PlanPanel As System.Windows.Forms.Panel
    Friend WithEvents DummyBarLabel As System.Windows.Forms.Label
    Friend WithEvents HorizontalScrollBar As System.Windows.Forms.HScrollBar
    Friend WithEvents MoveLabel As System.Windows.Forms.Label
    Friend WithEvents CurrentPeriodLabel As System.Windows.Forms.Label
    Friend WithEvents LabelSix As System.Windows.Forms.Label
    Friend WithEvents ExpandButton As System.Windows.Forms.Button
    Friend WithEvents CoordinationLabel As System.Windows.Forms.Label
    Friend WithEvents CoordinationTopPanel As System.Windows.Forms.Panel
    Friend WithEvents GroupBoxSix As System.Windows.Forms.GroupBox
    Friend WithEvents LabelThree As System.Windows.Forms.Label
    Friend WithEvents TrackGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents DocumentationButton As System.Windows.Forms.Button

    Private _viewMode As DatabaseUpdater.SelectionKind

    'Konstanten
    Private Const pintBalkenhoehe As Integer = 10
    ''' <summary>
    ''' This is a separate constant with the same value, 10, as pintBalkenhoehe, so changing one
    ''' leaves the other unchanged.
    ''' </summary>
    Private Const pintBalkenhoeheWirken As Integer = 10
    Private Const pintZeilenhoehemonatlich As Integer = 3

    ''' <summary>
    ''' Like the other List fields here, this is declared without New and stays Nothing until code
    ''' assigns a list, so calling Add before that throws a NullReferenceException.
    ''' </summary>
    Private PeriodEntries As List(Of RowHeader)
    Private TradeLines As List(Of LinieGR)

    Private Const pintMaxZeilenproLabel As Integer = 19
    Private Const pintLabelabstand As Integer = 1
    Private Const pintZeilenabstand As Integer = 2
    Private Const pintMaxBalkenlaenge As Integer = 14

    Private ActiveRowIndex As Integer

    'Farbdefinitionen

    Private BorderLabels As List(Of LabelMitBorderColor)
    Private DragStartX As Integer
    Private DragStartY As Integer
    Private ScrollOffset As Integer
    Private ZoomLevel As Integer
    Private _projectId As Integer
    Private _bars As List(Of Bar)
    Private _selectedBars As List(Of Bar)
    Private CopiedBars As List(Of Bar)
    Private HoverLabel As LabelMitBorderColor
    Private ChartArea As LabelMitBorderColor
    Private DummyLabels As List(Of System.Windows.Forms.Label)
    Private GroupLines As List(Of LinieGR)
    Private LinesToDraw As List(Of LinieGR)
    Private HiddenLines As List(Of LinieGR)
    ''' <summary>
    ''' Until they are assigned, these Date fields hold Date.MinValue (1 January 0001). That value
    ''' can pass for a real date in comparisons.
    ''' </summary>
    Private PeriodStart As Date
    Private PeriodEnd As Date
    Private SelectedDate As Date
    ''' <summary>
    ''' This starts False, so no drag is in progress until code sets it.
    ''' </summary>
    Private IsDragging As Boolean
    Private DragEdge As ResizeEdge
    Private DraggedLabel As LabelMitBorderColor
    Private DragStartY2 As Integer
    Private DropDate As Date
    Private MouseDownScreenX As Integer
    Private MouseDownScreenY As Integer
    Private DragIsShared As Boolean

    ''' <summary>
    ''' This is an upper bound of 100 rows, fixed at compile time.
    ''' </summary>
    Private Const MaxRowCountLimit As Integer = 100

    Private FirstVisibleDay As Integer
    Private LastVisibleDay As Integer
    ''' <summary>
    ''' A SortedDictionary enumerates its keys in ascending order, and each Integer key maps to its
    ''' own list of Integers. Looking up a missing key with the indexer throws, so use TryGetValue
    ''' or ContainsKey.
    ''' </summary>
    Private _dependencyMap As SortedDictionary(Of Integer, List(Of Integer))
    Private SelectedIds As List(Of Integer)
End Class
