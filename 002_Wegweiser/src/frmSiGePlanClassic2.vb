' Runs a plan form that draws bars and lines on a scalable time grid. The constructor fills the
' fixed colour table, the scroll steps and an empty _planState. The Load handler then picks the
' time scale from the saved setting and builds the timeline, lines and grid. It also shrinks a few
' controls for a UI scale above 1 and limits the controls for view-only rights. Laden later
' rebuilds the plan by clearing graphics, rebuilding tree and times and redrawing the grid, all
' working through the shared _planState.
Imports lorreVel

Partial Public Class frmSiGePlanClassic2
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuItemPrimary As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents ColorPicker As System.Windows.Forms.ColorDialog
    Friend Shadows WithEvents ContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MenuItemSecondary As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemTertiary As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemQuaternary As System.Windows.Forms.ToolStripMenuItem
    Friend Shadows WithEvents HorizontalScroll As System.Windows.Forms.HScrollBar
    Friend WithEvents TitleLabel2 As System.Windows.Forms.Label
    Friend WithEvents SubtitleLabel2 As System.Windows.Forms.Label
    Friend WithEvents OptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ScaleLabelOne As System.Windows.Forms.Label
    Friend WithEvents ScaleLabelTwo As System.Windows.Forms.Label
    Friend WithEvents ScaleGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ScaleTwoRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ScaleOneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ScaleThreeRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ZoomTrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents NoteLabel2 As System.Windows.Forms.Label
    Friend WithEvents NotesGroup As System.Windows.Forms.GroupBox
    Friend WithEvents PrimaryButton As System.Windows.Forms.Button
    Friend WithEvents ScrollPanel As System.Windows.Forms.Panel
    Friend WithEvents FooterLabel2 As System.Windows.Forms.Label
    Friend WithEvents MenuItemExtra As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondaryButton As System.Windows.Forms.Button


#Region "Deklarationen"
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds thirteen colours, indexes 0 to 12, and the
    ''' constructor assigns every one of them.
    ''' </summary>
    Public PaletteColors(12) As System.Drawing.Color

    ''' <summary>
    ''' Stays 16 unless Load runs with a UI scale above 1, in which case it takes the OkButton width
    ''' after that button is narrowed by 3 pixels.
    ''' </summary>
    Public ReferenceWidth As Integer = 16

    Public _rowCount As Integer = 0

    Public BarColor As System.Drawing.Color = Color.Red
    Public DefaultBarBorderColor As System.Drawing.Color = Color.White
    Public SelectionColor As System.Drawing.Color = Color.Red
    Public BorderColor As System.Drawing.Color = Color.Green
    Public DefaultSegmentColor As System.Drawing.Color = Color.White
    Public BackgroundColor As System.Drawing.Color = Color.Green

    Public PlanItems As List(Of BarEntry) = New List(Of BarEntry)
    Public IsDragging As Boolean = False
    ''' <summary>
    ''' Passed with DragStartY to the background painter on every Paint; Load multiplies it by the
    ''' UI scale once.
    ''' </summary>
    Public DragStartX As Integer = 2 'Mindesthöhe der Balken
    ''' <summary>
    ''' Field initializers run right after the base constructor and before InitializeComponent, so
    ''' this is a third of the form's default width at creation. It does not follow later resizing,
    ''' and the Double result is rounded to Integer.
    ''' </summary>
    Public DragStartY As Integer = Me.Width / 3
    Public IsBlinkVisible As Boolean = False

    Public SelectedLabel As Label = New Label
    Public ColorPalette As List(Of System.Drawing.Color) = New List(Of System.Drawing.Color)

    ''' <summary>
    ''' Replaced by the iRechte argument in the constructor; Load only treats the value 1 specially,
    ''' and every other value leaves the controls enabled.
    ''' </summary>
    Public EditLevel As Integer = 2 '2=Schreibrechte....1=Nur anschauen

    Public RowOffset As Integer
    Public CursorPosition As Integer = -1

    Public IsLoadingData As Boolean = False

    Public bGeladen As Boolean = False
    Public StatusMessages As List(Of String) = New List(Of String)
    Public PendingItems As List(Of BarEntry) = New List(Of BarEntry)
    Public PeriodItems As List(Of BarGroup) = New List(Of BarGroup)
    Public SiGeCoordinator As DatabaseUpdater.SelectionKind = 0

#End Region


#Region "Form-Steuerelemente und Texte"

    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            DoubleBuffered = True
            ColorPalette.Add(Color.Black)
            ColorPalette.Add(Color.Blue)
            ColorPalette.Add(Color.BlueViolet)
            ColorPalette.Add(Color.LightBlue)
            ColorIndex = 0 'Für die Farben


            ' Setting 1 selects the first radio and kind K, and 3 selects the third radio and kind
            ' M. Any other stored value, including a missing or corrupt one, falls back to the
            ' second radio and kind T.
            Select Case My.Settings.SigeMasstabCl
                Case 1 : ScaleOneRadio.Checked = True : ScaleTwoRadio.Checked = False : ScaleThreeRadio.Checked = False : _planState.Range2 = DatabaseUpdater.SelectionKind.K
                Case 3 : ScaleOneRadio.Checked = False : ScaleTwoRadio.Checked = False : ScaleThreeRadio.Checked = True : _planState.Range2 = DatabaseUpdater.SelectionKind.M
                Case Else : ScaleOneRadio.Checked = False : ScaleTwoRadio.Checked = True : ScaleThreeRadio.Checked = False : _planState.Range2 = DatabaseUpdater.SelectionKind.T
            End Select

            TitleLabel2.Text = ResourceStrings.LookupString(432425) '"Masstab:"
            ' Appends the unit text for the chosen kind to the scale caption, e.g. setting 3
            ' yields the caption text followed by the months text.
            Select Case _planState.Range2
                Case DatabaseUpdater.SelectionKind.T : TitleLabel2.Text = TitleLabel2.Text & ResourceStrings.LookupString(138373) 'Tage
                Case DatabaseUpdater.SelectionKind.K : TitleLabel2.Text = TitleLabel2.Text & ResourceStrings.LookupString(75749) 'Quartale
                Case DatabaseUpdater.SelectionKind.M : TitleLabel2.Text = TitleLabel2.Text & ResourceStrings.LookupString(136802) 'Monate
            End Select

            ' The form stays invisible while timeline, lines and grid are built, and becomes
            ' visible again below after all layout is done, or in the error handler.
            Me.Opacity = 0


            ' Math.Round uses banker's rounding, so with UI scale 1.5 the value 2 becomes 3, while
            ' with 1.25 the product 2.5 rounds to 2.
            DragStartX = Math.Round(DragStartX * DatabaseUpdater.UiScale)

            TimelineOffset = 0

            _planState.Markers = New List(Of LinieGR)

            InitializeTimeline()

            ' The upper bound 1 gives a two-element array, indexes 0 and 1.
            LineGroupItems = New LinieGR(1) {}

            ' Scroll and selection positions start at zero so the horizontal lines drawn next
            ' begin at the top-left of the plan.
            _planState.RowIndex = 0
            _planState.ColumnIndex = 0
            _planState.TopOffset = 0
            RowOffset = 0

            ' The line and label lists must exist before DrawHorizontalLines and RedrawGrid run,
            ' since those routines work on _planState.
            _planState.HorizontalLines = New List(Of LinieGR)
            _planState.VerticalLines = New List(Of LinieGR)
            _planState.TimeLabels = New List(Of Label)

            DrawHorizontalLines() 'Zeichnet Horizontallinien

            ' Divides the sizes rather than multiplying them, so with scale 1.5 a 9-point font
            ' becomes 6 points and a 30-pixel label height becomes 20.
            If DatabaseUpdater.UiScale > 1 Then 'Schriftgrößen anpassen
                Dim sngFontHeight As Single = FirstValueLabel.Font.Size
                sngFontHeight = sngFontHeight / DatabaseUpdater.UiScale
                FirstValueLabel.Font = New Font(ResourceStrings.LookupString(19988), sngFontHeight)
                FirstValueLabel.Height = FirstValueLabel.Height / DatabaseUpdater.UiScale
                FirstValueLabel.Width = FirstValueLabel.Width / DatabaseUpdater.UiScale
                SecondValueLabel.Height = SecondValueLabel.Height / DatabaseUpdater.UiScale
                SecondValueLabel.Width = SecondValueLabel.Width / DatabaseUpdater.UiScale
                ThirdValueLabel.Height = ThirdValueLabel.Height / DatabaseUpdater.UiScale
                ThirdValueLabel.Width = ThirdValueLabel.Width / DatabaseUpdater.UiScale
                OkButton.Cursor = Cursors.Default
                OkButton.Width = OkButton.Width - 3
                ' Only in this branch does ReferenceWidth track the button; at scale 1 or below it
                ' keeps its default.
                ReferenceWidth = OkButton.Width
                FooterLabel2.Height = FooterLabel2.Height / DatabaseUpdater.UiScale
            End If
            _planState.selectedIndex = 0
            RedrawGrid() 'Repaint+Gitterzeichnen
            HeaderLabel.ForeColor = AppGlobals.ButtonColor
            HeaderLabel.Font = modShared.gFntTtl2

            ZoomTrackBar.BackColor = modShared.bCol


            Me.Opacity = 1

            ' Disables every control of the form first, then turns ZoomTrackBar and the item menu
            ' off explicitly and leaves only OkButton usable.
            If EditLevel = 1 Then 'Nur anschauen
                'Leserechte
                AppGlobals.SetControlsEnabled(Me.Controls, False)
                ZoomTrackBar.Enabled = False
                ItemContextMenu.Enabled = False
                OkButton.Enabled = True
            End If
            ' Runs for every EditLevel, so the primary button and all three scale radios stay
            ' enabled even for view-only users.
            PrimaryButton.Enabled = True
            ScaleThreeRadio.Enabled = True
            ScaleTwoRadio.Enabled = True
            ScaleOneRadio.Enabled = True


            FooterPanel.Cursor = Cursors.Default

        Catch ex As Exception
            Me.Opacity = 1
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub


#End Region


#Region "Paint"

    ''' <summary>
    ''' Draws the form background on each Paint using the scaled DragStartX and the width-based
    ''' DragStartY.
    ''' </summary>
    Private Sub OnPaintBackground(sender As Object, e As PaintEventArgs) Handles Me.Paint
        modShared.sbBckCol(Me, e, DragStartX, DragStartY, 0, 0)
    End Sub

    ''' <summary>
    ''' Must run before Load, because it creates the _planState lists, the container label and the
    ''' cell and grid line lists that the Load routines fill.
    ''' </summary>
    Public Sub New(ByVal SigeplanId As Integer, ByVal iRechte As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Fixed colour table; index 12 is kept last for the catch-all category named in its own
        ' comment.
        PaletteColors(0) = Color.Blue
        PaletteColors(1) = clsSigePlanTools.UIntegerToColor(RGB(255, 128, 0))
        PaletteColors(2) = Color.Red
        PaletteColors(3) = Color.Black
        PaletteColors(4) = clsSigePlanTools.UIntegerToColor(RGB(255, 245, 0))
        PaletteColors(5) = clsSigePlanTools.UIntegerToColor(RGB(0, 128, 0))
        PaletteColors(6) = clsSigePlanTools.UIntegerToColor(RGB(128, 255, 0))
        PaletteColors(7) = clsSigePlanTools.UIntegerToColor(RGB(0, 128, 255))
        PaletteColors(8) = clsSigePlanTools.UIntegerToColor(RGB(160, 20, 170))
        PaletteColors(9) = clsSigePlanTools.UIntegerToColor(RGB(230, 95, 225))
        PaletteColors(10) = clsSigePlanTools.UIntegerToColor(RGB(190, 0, 0))
        PaletteColors(11) = clsSigePlanTools.UIntegerToColor(RGB(150, 210, 90))
        PaletteColors(12) = clsSigePlanTools.UIntegerToColor(RGB(125, 125, 125)) 'Die letzte steht für die andere Technikkategorie, bzw. Firma

        ' All four scrolling areas move by 19 pixels per small step so that they scroll in the
        ' same increments.
        RightPanel.VerticalScroll.SmallChange = 19

        ButtonPanel.VerticalScroll.SmallChange = 19
        PlanScrollBar.SmallChange = 19
        ScrollPanel.VerticalScroll.SmallChange = 19


        PlanId = SigeplanId

        _planState.Entries = New List(Of BarEntry)
        _planState.Groups = New List(Of BarGroup)

        _planState.HoriItems = New List(Of SiTechHori)

        ' Created here so that it is already sized to RightPanel and shown there before any bars
        ' are drawn into it.
        _planState.Container = New LabelMitBorderColor
        _planState.Container.BackColor = Color.White
        _planState.Container.BorderColor = Color.Gray
        _planState.Container.Left = 0
        _planState.Container.Width = RightPanel.Width
        RightPanel.Controls.Add(_planState.Container)

        Me.BorderedLabels = New List(Of LabelMitBorderColor)

        Cells = New List(Of PlanBar)
        _gridLines = New List(Of LinieGR)

        ' Any value other than 1 gives full access in Load.
        EditLevel = iRechte

    End Sub
#End Region


#Region "Laden"
    ''' <summary>
    ''' Rebuilds the plan from scratch, so the order matters: status messages and old graphics are
    ''' cleared before tree and times are rebuilt, and the grid is redrawn last over the new data.
    ''' </summary>
    Sub Laden()
        Dim bFrag = True
        Dim bSeq = True

        StatusMessages.Clear()
        ' Both flags are always True here, so each call clears with the same options.
        ClearGraphics(bFrag, bSeq)
        BaumUndZeitenAufbauen()
        RedrawGrid()

    End Sub
#End Region

End Class
