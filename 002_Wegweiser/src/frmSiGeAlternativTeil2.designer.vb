<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSiGeAlternativTeil2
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

    Friend WithEvents PanelGew As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboDatensatz As System.Windows.Forms.ComboBox
    Friend WithEvents btnNav0 As System.Windows.Forms.Button
    Friend WithEvents btnNav1 As System.Windows.Forms.Button
    Friend WithEvents btnNav2 As System.Windows.Forms.Button
    Friend WithEvents txtDatensatz As System.Windows.Forms.TextBox
    Friend WithEvents btnNav3 As System.Windows.Forms.Button
    Friend WithEvents btnNav4 As System.Windows.Forms.Button
    Friend WithEvents btnNav5 As System.Windows.Forms.Button
    Friend WithEvents btnNichts As System.Windows.Forms.Button
    Friend WithEvents txtAlle As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtLfdNr As System.Windows.Forms.TextBox
    Friend WithEvents lblPosArt As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents grpSort As System.Windows.Forms.GroupBox
    Friend WithEvents rbAnfang As System.Windows.Forms.RadioButton
    Friend WithEvents btnBericht As System.Windows.Forms.Button
    Friend WithEvents rbAufgabe As System.Windows.Forms.RadioButton
    Friend WithEvents txtZiel As System.Windows.Forms.TextBox
    Friend WithEvents txtOrt As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents PicHinweis As System.Windows.Forms.PictureBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cboGefahren As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtGefahren As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtRgw As System.Windows.Forms.TextBox
    Friend WithEvents PanelMass As System.Windows.Forms.Panel
    Friend WithEvents btnNeueGS As System.Windows.Forms.Button
    Friend WithEvents btnNeueK As System.Windows.Forms.Button
    Friend WithEvents btnNeuerZ As System.Windows.Forms.Button
    Friend WithEvents btnLoeschen As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnNeueMass As System.Windows.Forms.Button
    Friend WithEvents btnNeuesGew As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents btnDesign As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboOrt As System.Windows.Forms.ComboBox
    Friend WithEvents jedEnde As lorreVel.jvDatum
    Friend WithEvents jedStart As lorreVel.jvDatum
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button

    Public bRechtsAnders As Boolean
    Private CurrentRecordId As Integer
    Private _isFilterActive As Boolean
    Private _isSortAscending As Boolean
    Private SelectedPosition As Integer
    Private _isEditMode As Boolean
    Private _rowOffset As Integer
    Private _columnIndex As Integer
    Private _detailButtons As List(Of System.Windows.Forms.Button)
    Private ComboBoxes As List(Of System.Windows.Forms.ComboBox)
    Private _amountBoxes As List(Of System.Windows.Forms.TextBox)
    Private _checkBoxes As List(Of System.Windows.Forms.CheckBox)
    Private _labels As List(Of System.Windows.Forms.Label)
    Private Const WorkHintText As String = "Hier Gewerk eingeben!"
    Private LastText As String
    Private _workIndex As Integer
    Private IsDirty As Boolean
    Private _measureIndex As Integer
    Private _measureId As Long
    Private Const MeasureHintText As String = "Bitte geben Sie hier Ihre neue Maßnahme ein!"
    Private _measureKey As Long
    Private IsValidating As Boolean
    Private _entryCount As Integer
    Private Const MaxEntryLength As Integer = 100
    Private FocusedIndex As Integer
    Private _rowButtons As List(Of System.Windows.Forms.Button)
    Private TextBoxes As List(Of System.Windows.Forms.TextBox)
    Private _checkBoxes2 As List(Of System.Windows.Forms.CheckBox)
    Private OptionBoxes As List(Of System.Windows.Forms.ComboBox)
    Private _separatorLabels As List(Of System.Windows.Forms.Label)
    Private _workCount As Integer
    Private _isWorkLoaded As Boolean
    Private CountQuery As lorreVel.DBDaten
    Private _currentRow As System.Data.DataRow
    Private BaseIndex As Integer
    Private LastComboText As String
    Private SuppressMessage As Boolean
    Private EditMode As Integer
End Class
