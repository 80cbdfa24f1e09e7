Imports lorreVel
Imports lorreVel.modShared
Imports VB = Microsoft.VisualBasic

''' <summary>
''' Class GefBUAnwenderEditor
''' </summary>
Partial Public Class GefBUAnwenderEditor
    Inherits Form
#Region "Felder"
    Friend WithEvents DeleteMenuItem As ToolStripMenuItem
    Friend WithEvents FirstSeparator As ToolStripSeparator
    Friend WithEvents SecondSeparator As ToolStripSeparator
    Friend WithEvents PrintButton As Button
    Friend WithEvents FileDialog As OpenFileDialog
    Friend WithEvents BestGroup As GroupBox
    Friend WithEvents RgwList As ListBox
    Friend WithEvents RgwCombo As ComboBox
    Friend WithEvents RgwDeleteButton As Button
    Friend WithEvents YellowFolderCombo As ComboBox
    Public WithEvents PictureBox1 As PictureBox
    Friend WithEvents ModifyPrintButton As Button
    Friend WithEvents YellowFolderList As ListBox
    Protected Friend WithEvents picF1 As PictureBox
    Friend WithEvents HintProvider As ToolTip
    Friend WithEvents RgwShortCheck As CheckBox
    Public WithEvents GefBaum As TreeView
    Friend WithEvents EntryCombo As ComboBox
    Friend WithEvents MassEntryCombo As ComboBox
    Friend WithEvents DebugButton As Button
    Friend WithEvents FifthLabel As Label
    Friend WithEvents FourthLabel As Label
    Friend WithEvents ThirdLabel As Label
    Friend WithEvents InfoTextBox As TextBox
    Friend WithEvents OperatorCheck As CheckBox
    Friend WithEvents InstructionCheck As CheckBox
    Friend WithEvents MassDeleteButton As Button

    Private IconImageList As New ImageList
    Private SelectedNodePath As New List(Of TreeNode)
    Private _activeIndex As Integer = -1
    Private _isLoaded As Boolean = False
    Public gSQL As Boolean = False

    ''' <summary>
    ''' SortedList keeps its keys in sorted order and rejects a duplicate key on Add, so each name
    ''' can appear only once.
    ''' </summary>
    Public LiAlleDBs As New SortedList(Of String, Integer)

    Private _selectedNodes As New List(Of TreeNode)
    Private _labelsById As New SortedList(Of Integer, String)
    ''' <summary>
    ''' Keyed by Integer, so measure values are enumerated in ascending id order.
    ''' </summary>
    Private _measureValues As New SortedList(Of Integer, GefBUMassnahmenwerte)
    Private DataLoaded As Boolean = False
    Private _isInitialized As Boolean = False
#End Region
    ''' <summary>
    ''' FirmaDB is the company database and AllgDBDaten the general one; neither is checked for
    ''' Nothing here.
    ''' </summary>
    Public Sub New(FirmaDB As DatenbankVerbindung, AllgDBDaten As DatenbankVerbindung)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        MainConnection = FirmaDB
        SecondConnection = AllgDBDaten
        ' Besides the form fields, both connections go into the shared GefGlobales members, so
        ' code reading them there sees the connections of the most recently constructed editor.
        GefGlobales.GefVerbindung = FirmaDB
        GefGlobales.DATBAUNEU = AllgDBDaten

        ActiveLabel = Nothing

        SelectedNodePath.Clear()

    End Sub

    ''' <summary>
    ''' Nimmt das OnPaint Ereignis des Formulares auf um die Form mit Grafiken zu versehen.
    ''' </summary>
    ''' <param name="e"></param>
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        ' Hintergrundgrafik oben links
        lorreVel.modShared.sbBckCol(Me, e, CShort(50 * GefGlobales.gScale), CShort(Width / 3), 0, 0)

    End Sub

    ''' <summary>
    ''' Handles the Click event of the btnTiefer control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
    Private Sub DisableEditing(sender As Object, e As EventArgs) Handles btnTiefer.Click
        ' btnTiefer passes False and btnHöher passes True, so the flag alone decides the move
        ' direction inside MoveSelectedNode.
        MoveSelectedNode(False)
    End Sub

    ''' <summary>
    ''' Handles the Click event of the btnHöher control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
    Private Sub EnableEditing(sender As Object, e As EventArgs) Handles btnHöher.Click
        MoveSelectedNode(True)
    End Sub

End Class
