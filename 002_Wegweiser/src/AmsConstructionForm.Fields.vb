' Holds the form's controls and state. Controls are declared WithEvents so the class's methods can
' attach handlers with Handles clauses. Folder and path names are read from ResourceStrings each
' time a form instance is constructed.
Partial Public Class AmsConstructionForm : Inherits frmParGrand

    Friend WithEvents MainGrid As DataGridView
    Friend WithEvents SecondGrid As DataGridView
    Friend WithEvents ThirdGrid As DataGridView
    Friend WithEvents FourthGrid As DataGridView
    Friend WithEvents FifthGrid As DataGridView
    Friend WithEvents HoverButton As Button
    Private WithEvents HintProvider As ToolTip
    Friend WithEvents FirstLinkLabel As LinkLabel
    Friend WithEvents FolderDialog As FolderBrowserDialog
    Friend WithEvents InfoLabel As Label
    Friend WithEvents PrintButton As Button
    Friend WithEvents InputBox As TextBox
    Friend WithEvents SecondLinkLabel As LinkLabel
    Friend WithEvents CaptionLabel As Label
    Friend WithEvents ThirdButton As Button
    Friend WithEvents FourthButton As Button
    Friend WithEvents ThirdLinkLabel As LinkLabel
    Friend WithEvents SecondLabel As Label
    Friend WithEvents FourthLinkLabel As LinkLabel
    Friend WithEvents FifthButton As Button
    Friend WithEvents RefreshTimer As Timer
    Friend WithEvents SixthButton As Button
    Friend WithEvents ContentPanel As Panel
    Friend WithEvents ThirdLabel As Label

    Sub New()
        ' In VB the field initializers below run after MyBase.New returns and before
        ' InitializeComponent. So the lists, dictionaries and resource-looked-up paths already
        ' exist when the designer setup runs.
        MyBase.New()
        InitializeComponent()
    End Sub

    Private _isInitialized As Boolean = True
    Private _currentStep As Integer = 0
    Private _settingsValues As New Dictionary(Of String, String)
    Private _amsPath As String = ResourceStrings.LookupString(68246)
    Private _backupPath As String = ResourceStrings.LookupString(68304)
    Friend AmsControls As New List(Of AmsControl)
    Private _amsHeaders As New List(Of jvAMSOben)
    Private _stepLabels As New List(Of Label)
    Private _stepProgressBars As New List(Of ProgressBar)
    Private _remarkBoxes As New List(Of TextBox)
    Private _remarkLabels As New List(Of Label)
    Private _stepIndexes As New List(Of Integer)
    ''' <summary>
    ''' The 11 is an upper bound, not a length. The array has 12 slots, indexes 0 through 11, and
    ''' all start at zero.
    ''' </summary>
    Private _stepCounts(11) As Integer
    Private _databases As New List(Of lorreVel.DBDaten)
    Private _pathOne As String = ResourceStrings.LookupString(34787)
    Friend PhotoFolderName As String = ResourceStrings.LookupString(68116)
    Friend FirstSubfolderName As String = ResourceStrings.LookupString(68099)
    Friend DocumentFolderName As String = ResourceStrings.LookupString(68213)
    Private _progressValue As Int32 = 2
    ''' <summary>
    ''' The lock state starts as NotLocked and keeps that value until code assigns another
    ''' LockResult.
    ''' </summary>
    Private _configuration As DatabaseMaintenance.LockResult = DatabaseMaintenance.LockResult.NotLocked
    Private _clientCodeMap As New Dictionary(Of String, String)
    Private _entries As New List(Of String)
    Private _names As New List(Of String)
    Friend DocumentsCopied As Boolean = False
    Private _isClosing As Boolean = True
    Private iTabNr As Integer = 0
    ''' <summary>
    ''' This combo box is created by a field initializer and is not declared WithEvents. No Handles
    ''' clause can bind to its events, so any handler must be attached with AddHandler.
    ''' </summary>
    Friend SelectionCombo As New ComboBox
    Friend ProjectFolderName As String = ResourceStrings.LookupString(68193)
    Friend DefaultFolderName As String = ResourceStrings.LookupString(68179)
End Class
