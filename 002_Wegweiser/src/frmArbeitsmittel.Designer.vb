<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArbeitsmittel
    Inherits System.Windows.Forms.Form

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

    'Wird vom Windows Form-Designer benötigt.
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents lblDetail As System.Windows.Forms.Label
    Friend WithEvents txtAMHersteller As System.Windows.Forms.TextBox
    Friend WithEvents txtAMBaujahr As System.Windows.Forms.TextBox
    Friend WithEvents txtAMBez As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtAMIdentNr As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtAMTyp As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtAMInventarNr As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents DataGrid_BP As System.Windows.Forms.DataGridView
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents DataGrid_N As System.Windows.Forms.DataGridView
    Friend WithEvents chkAMExtern As System.Windows.Forms.CheckBox
    Friend WithEvents btnAddBefPers As System.Windows.Forms.Button
    Friend WithEvents btnDelBefPers As System.Windows.Forms.Button
    Friend WithEvents btnDruckBefPers As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtGruppe As System.Windows.Forms.TextBox
    Friend WithEvents btnEditBefPers As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblPruef As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents btnDesign As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnDelNutzer As System.Windows.Forms.Button
    Friend WithEvents btnAddNutzer As System.Windows.Forms.Button
    Friend WithEvents btnEditNutzer As System.Windows.Forms.Button
    Friend WithEvents btnDruckNutzer As System.Windows.Forms.Button
    Friend WithEvents ctlDreiButtons As Wegweiser.jvZweiButtons
    Friend WithEvents btnStammdaten As System.Windows.Forms.Button
    Friend WithEvents btnPrüefDesign As System.Windows.Forms.Button
    Friend WithEvents JvLblTtl1 As Wegweiser.TitleLabelControl
    Friend WithEvents picF1 As System.Windows.Forms.PictureBox
    Friend WithEvents LabOE As System.Windows.Forms.Label
    Friend WithEvents dgvOE As System.Windows.Forms.DataGridView
    Friend WithEvents txtAMSonstiges As TextBox
    Friend WithEvents SpellKontextMenü As ContextMenuStrip
    Friend WithEvents Rückgängig As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents Ausschneiden As ToolStripMenuItem
    Friend WithEvents Kopieren As ToolStripMenuItem
    Friend WithEvents Einfügen As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents btnAddMitarbeiter As Button
    Friend WithEvents _txtNachname As TextBox
    Friend WithEvents btnDelMitarbeiter As Button
    Friend WithEvents Label14 As Label
    Friend WithEvents amPic As PictureBox
    Friend WithEvents btnShowLogo As Button
    Friend WithEvents btnDeleteLogo As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents DataGrid_Pruef As DataGridView
    Friend WithEvents Spellcheck As C1.Win.C1SpellChecker.C1SpellChecker
    Friend WithEvents btnAddPruef As Button
    Friend WithEvents btnDelPruef As Button
    Friend WithEvents btneditPruef As Button
    Friend WithEvents btnDruckPruef As Button
    Friend WithEvents btndesignneu As Button
    Friend WithEvents btnFont As Button
    Friend WithEvents _lblPicNotFound As Label
    Friend WithEvents btnReportAM As Button
    Friend WithEvents btnDokumente As Button
    Friend WithEvents _cbxMitarbeiter As ComboBox

    Public ObjID As String
    Public ObjAction As Integer
    Public OrgRecht As Integer
    Private _status As Integer
    Private DokumentPrmSt As Integer
    Friend AccessLevel As Integer
    Private AssignmentList As String
    Private _idList As List(Of Integer)
    Private BackgroundOffsetX As Integer
    Private BackgroundOffsetY As Integer
    Private OwnerName As String
    Private _flagCode As Integer
    Private MainData As lorreVel.DBDaten
    Private SecondaryData As lorreVel.DBDaten
    Private _dbLoaded As lorreVel.DBDaten
    Private ListData As lorreVel.DBDaten
    Private DocumentData As lorreVel.DBDaten
    Private DocumentData2 As lorreVel.DBDaten
    Public VerantPersID As Integer
    Private ActiveTextBox As TextBox
    Private ContextMenuChanged As Boolean
    Private SpellCheckActive As Boolean
    Private SortDirection As SortOrder
    Private SortColumn As String
    Private ProtocolRef As DatabaseMaintenance.LockResult
    Private _isReadOnly As Boolean
    Private _selectedNames As List(Of String)
    Private IgnoreChanges As Boolean
    Public bFrmHasChanges As Boolean
    Private _includeHistory As Boolean
End Class
