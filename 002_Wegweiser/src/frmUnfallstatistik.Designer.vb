<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUnfallstatistik
    Inherits System.Windows.Forms.Form

    Private _components As System.ComponentModel.IContainer

    Friend WithEvents txtNachname As TextBox
    Friend WithEvents txtVorname As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents btnAddMitarbeiter As Button
    Friend WithEvents txtMAStrasse As TextBox
    Friend WithEvents txtMAPLZ As TextBox
    Friend WithEvents txtMAOrt As TextBox
    Friend WithEvents txtMAStaat As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents txtKoerperteil As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents txtMassnahmen As TextBox
    Friend WithEvents txtUnfallort As TextBox
    Friend WithEvents txtUrsache As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents txtGegenstand As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents txtVerletzung As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents txtAufsicht As TextBox
    Friend WithEvents btnUnfallanzeige As Button
    Friend WithEvents btnUnfallmeldung As Button
    Friend WithEvents btnUnfallbericht As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents cboMAGeschlecht As ComboBox
    Friend WithEvents ctlDreiButtons As jvZweiButtons
    Friend WithEvents btnDesign As Button
    Friend WithEvents btnDesignGrafik As Button
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents Panel2 As Panel
    Friend WithEvents btnBeKrankheit As Button
    Friend WithEvents lblAuswahl As Label
    Friend WithEvents jedGebDatum As lorreVel.jvDatum
    Friend WithEvents jedKrank As lorreVel.jvDatum
    Friend WithEvents chkRelevant As CheckBox
    Friend WithEvents SpellKontextMenü As ContextMenuStrip
    Friend WithEvents Rückgängig As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents Ausschneiden As ToolStripMenuItem
    Friend WithEvents Kopieren As ToolStripMenuItem
    Friend WithEvents Einfügen As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents lblPerson As Label
    Friend WithEvents lblUnfall As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents JvLblTtl2 As TitleLabelControl
    Friend WithEvents lblAusfalltage As Label
    Friend WithEvents lblUnfallNr As Label
    Friend WithEvents picCam As PictureBox
    Friend WithEvents dtZeit As DateTimePicker
    Friend WithEvents JedUnfall As lorreVel.jvDatum
    Friend WithEvents Label21 As Label
    Friend WithEvents grpPrint As GroupBox
    Friend WithEvents grpMeldepflicht As GroupBox
    Friend WithEvents btnDokumente As Button
    Friend WithEvents Label22 As Label
    Friend WithEvents lblOe As Label
    Friend WithEvents Spellcheck As C1.Win.C1SpellChecker.C1SpellChecker
    Friend WithEvents txtAusf As TextBox
    Friend WithEvents chkKrank As CheckBox

    Private _currentIndex As Integer = -1
    Private _formIcon As Icon = Nothing
    Private _isInitialized As Boolean = False
    Private _lastSearchText As String
    Private _lastSavedText As String
    Private _lastObjId As String
    Private _backgroundStartX As Short = CShort(47.0F * DatabaseUpdater.UiScale)
    Private _backgroundStartY As Short = CShort(Me.Width / 3)
    Private _sortOrders As New Dictionary(Of Integer, ADOX.SortOrderEnum)
    Private _isEnabled As Boolean = True
    Private _isSaved As Boolean = True
    Private _filterText As String = ""
    Private _database As New lorreVel.DBDaten(AppGlobals.FDB)
    Private _accessLevel As DatabaseMaintenance.LockResult = DatabaseMaintenance.LockResult.ReadWrite
    Private _baseRight As Integer
    Private _activeTextBox As TextBox = Nothing
    Private _contextMenuHandled As Boolean = False
    Private _contextItemPicked As Boolean = False
    Private _previousIndex As Integer
    Public ObjID As String = ResourceStrings.LookupString(228545)
    Public ObjAction As Integer
    Private _dropCount As Integer = 2
    Public OrgRecht As Integer = 2
    Private _isLoading As Boolean
    Private _isInitialized2 As Boolean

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
