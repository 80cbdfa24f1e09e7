<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BeginProcessForm
    Inherits Wegweiser.frmParGrand

    'Wird vom Windows Form-Designer benötigt.
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents ctlDreiButtons As Wegweiser.jvZweiButtons
    Friend WithEvents LabName As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents TxtOrt As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents BegDatum As lorreVel.jvDatum
    Friend WithEvents Label3 As Label
    Friend WithEvents TxtTeilnehmer As TextBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents LabModul As Label
    Friend WithEvents LabAbschnitt As Label
    Friend WithEvents LabGefahr As Label
    Friend WithEvents LabFrage As Label
    Friend WithEvents LabMass As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnMassEine As Button
    Friend WithEvents btnMassAlle As Button
    Friend WithEvents btnDrucken As Button
    Friend WithEvents btnDesign As Button
    Friend WithEvents btndesSige As Button
    Friend WithEvents OFD As OpenFileDialog
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents grpAlle As GroupBox
    Friend WithEvents btnAlleErledigt As Button
    Friend WithEvents btnAlleWirksam As Button
    Friend WithEvents btnStaSp As Button
    Friend WithEvents btnStaZei As Button
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents grpBilder As GroupBox
    Friend WithEvents rbgross As RadioButton
    Friend WithEvents rbklein As RadioButton
    Friend WithEvents picCam As PictureBox
    Friend WithEvents rbKein As RadioButton
    Friend WithEvents btnSqLiteExport As Button
    Friend WithEvents grpImpEx As GroupBox
    Friend WithEvents C1Inhalt As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents C1SpellChecker1 As C1.Win.C1SpellChecker.C1SpellChecker
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents txtVorgangLaeuft As Label
    Friend WithEvents grpMobileExp As GroupBox
    Friend WithEvents Label4 As Label

    Private _employeeResponsible As Boolean = False
    Private _isFilterActive As Boolean = False
    Public Von As Date
    Public Bis As Date
    Public Zustaendig As String
    Public ZustaendigNr As Integer
    Public Nachunternehmer As String
    Public NachunternehmerNr As Integer
    Public Wichtig As String
    Public Status As String
    Public Sonstiges As String = ""
    Public BedingungsString As String = ""
    Private _hasPendingChanges As Boolean = False
    Public DicKoordDatbau As Dictionary(Of Integer, List(Of Integer))
    Public dicPers As Dictionary(Of String, String) = New Dictionary(Of String, String)()
    Public dicNachunternehmer As Dictionary(Of String, String) = New Dictionary(Of String, String)()
    Public BegartPara As Integer
    Public HauptNr As Integer
    Public LIAuswahl As Dictionary(Of Integer, Moddaten)
    Private _recordData As lorreVel.DBDaten
    Private _dbBeginn As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
    Private AssignmentData As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
    Private SubAssignmentData As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
    Private _documentData As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
    Private _attachmentData As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
    Private SettingsData As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
    Private _matchingRows As DataRow() = Nothing
    Private _idMapping As Dictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)()
    Private _isInitializing As Boolean = True
    Private _selectedFileName As String
    Private _column10Ids As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)()
    Private _column11Ids As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)()
    Private _currentRow As Integer
    Private _currentColumn As Integer
    Private _allNames As String
    Private _categoryNames As String
    Private _exportLines As List(Of String) = New List(Of String)()
    Private _selectedNameText As String
    Private RowHeight As Integer = CInt(DatabaseUpdater.UiScale * 18.0F)
    Private _gridHeight As Integer = CInt(DatabaseUpdater.UiScale * 18.0F)
    Private _markerColWidth As Integer = 15
    Private _minColumnWidth As Integer = 50
    Private _maxColumnWidth As Integer = 75
    Private _rtfBuilder As RtfText = New RtfText()
    Private _linkedName As String
    Private _dataTable As DataTable = Nothing
    Private _isPrintReady As Boolean = True
    Public PermissionLevel As Integer
    Private _mode As DatabaseUpdater.HighlightKind
    Private _filterText As String = ""
    Public OrgUnit As Integer
    Private Filter As String = ""
    Private _basePath As String = ""
    Private _remotePrefix As String = ""
    Private _headerText As String = ResourceStrings.LookupString(170569)
    Private _cloudSettings As List(Of String) = New List(Of String)()
    Private Paths As List(Of String) = New List(Of String)()
    Private _currentCustomerId As String = ""
    Private _forceErrorState As Boolean = False
    Private _progressForm As frmProgbar1
    Private _workerThread As System.Threading.Thread
    Private _printThread As System.Threading.Thread
    Private Commands As List(Of String) = New List(Of String)()
    Private _canEditExtras As Boolean = True

    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
