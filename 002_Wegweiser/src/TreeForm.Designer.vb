<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class TreeForm
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private _components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (_components Is Nothing) Then
                    _components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub


    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFreiGew As System.Windows.Forms.TextBox
    Friend WithEvents grpDazu As System.Windows.Forms.GroupBox
    Friend WithEvents btnModul As System.Windows.Forms.Button
    Friend WithEvents btnGew As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbListe As System.Windows.Forms.RadioButton
    Friend WithEvents rbNeu As System.Windows.Forms.RadioButton
    Friend WithEvents lblTitel As System.Windows.Forms.Label
    Friend WithEvents lblGefaehrdung As System.Windows.Forms.Label
    Friend WithEvents lblSModul As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblGewerk As System.Windows.Forms.Label
    Friend WithEvents trvBaum As System.Windows.Forms.TreeView
    Friend WithEvents lblMassnahme As System.Windows.Forms.Label
    Friend WithEvents TreeViewImages As System.Windows.Forms.ImageList
    Friend WithEvents IconListe As System.Windows.Forms.ImageList
    Friend WithEvents btnNachUnten As System.Windows.Forms.Button
    Friend WithEvents btnNachOben As System.Windows.Forms.Button
    Friend WithEvents btnLoeschen As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents pnlZeitraeume As System.Windows.Forms.Panel
    Friend WithEvents dtpEndeDummy As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpBeginnDummy As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbtBeteiligteFirmenListe As System.Windows.Forms.RadioButton
    Friend WithEvents rbtStandardliste As System.Windows.Forms.RadioButton
    Friend WithEvents cboVerantUnt As System.Windows.Forms.ComboBox
    Friend WithEvents cboUnterlagen As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtKommentar As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lstHinweise As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lstRgw As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lstAus As System.Windows.Forms.ListBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents btnSprung As System.Windows.Forms.Button
    Friend WithEvents JvReal2 As lorreVel.jvDatum
    Friend WithEvents grpGewImp As GroupBox
    Friend WithEvents btnBericht As Button
    Friend WithEvents btnTochterdel As Button
    Friend WithEvents RichTextVerantunt As RichTextBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents grpBxVerwandte As GroupBox
    Friend WithEvents RTFKoordGew As RichTextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents lblHinweisTermineGewerke As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents lblFolge1 As Label
    Friend WithEvents btnZeitenCopy As Button
    Friend WithEvents btnZeitenEinfuegen As Button
    Friend WithEvents btnZeitenUebernahme As Button
    Friend WithEvents btnGewImp As Button
    Friend WithEvents btnDoku As Button

    Private SgpId As Integer
    Private PageNumber As Integer
    Private SequenceMode As Integer
    Private _selectedMeasureId As Integer
    Public prSiGeCheck As Boolean
    Private Const ObsoleteModuleSuffix As String = " (altes Modul - Verwendung nicht mehr empfohlen)"
    Private _lastSavedRow As Long
    Private _endTicks As Long
    Private _lastNodeText As String
    Private _hasEdits As Boolean
    Private ActiveParentNode As System.Windows.Forms.TreeNode
    Private _rootNode As System.Windows.Forms.TreeNode
    Private NodeData As lorreVel.DBDaten
    Private _secondaryDatabase As lorreVel.DBDaten
    Private _allowDuplicate As Boolean
    Private _isPrinting As Boolean
    Private _cachedData As lorreVel.DBDaten
    Private _searchForm As frmSgpClsGefMasSuche
    Private RowCount As Integer
    Public Event DatumVerlassen As DatumVerlassenEventHandler
End Class
