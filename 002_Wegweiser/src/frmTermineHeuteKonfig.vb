' Declares the controls of a Windows Forms configuration dialog, as the designer-generated half of
' a partial class. Most categories repeat one pattern: a group box holding an enable check box, a
' label, a combo box and often an Anfang/Ende radio pair. Every control is a Friend WithEvents
' field, so handlers written with Handles clauses in other parts of this partial class attach to
' whatever instance the field currently holds. The private fields at the end are plain state and
' raise no events.
Imports Wegweiser.Termine
Imports jvNamespace

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTermineHeuteKonfig
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Being WithEvents, assigning a new instance to this or any field below detaches Handles-based
    ''' handlers from the old object and attaches them to the new one. Replacing a control at
    ''' runtime therefore keeps its handlers working only if it goes through the field.
    ''' </summary>
    Friend WithEvents ctlZweiButtons As jvZweiButtons
    Friend WithEvents grpKategorien As GroupBox
    Friend WithEvents Label14 As Label
    ''' <summary>
    ''' The name suggests one shared combo box for every category, next to the per-category
    ''' cmb…Voraus boxes below. Nothing in this part links it to them.
    ''' </summary>
    Friend WithEvents cmbVorausAlle As ComboBox
    Friend WithEvents grpClassic As GroupBox
    ''' <summary>
    ''' Radio buttons act as an exclusive pair only when they share a parent container. Moving one
    ''' of them out of grpClassic would let both be checked at once.
    ''' </summary>
    Friend WithEvents rbtClassicAnfang As RadioButton
    Friend WithEvents rbtClassicEnde As RadioButton
    Friend WithEvents chkClassic As CheckBox
    Friend WithEvents Label16 As Label
    Friend WithEvents cmbClassicVoraus As ComboBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents lblTtl2 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents grpALter As GroupBox
    Friend WithEvents rbtAlterAnfang As RadioButton
    Friend WithEvents rbtAlterEnde As RadioButton
    Friend WithEvents chkAlter As CheckBox
    Friend WithEvents Label12 As Label
    Friend WithEvents cmbAlterVoraus As ComboBox
    Friend WithEvents grpEignung As GroupBox
    Friend WithEvents rbtEignuAnfang As RadioButton
    Friend WithEvents rbtEignuEnde As RadioButton
    Friend WithEvents chkEignu As CheckBox
    Friend WithEvents Label10 As Label
    Friend WithEvents cmbEignuVoraus As ComboBox
    Friend WithEvents grpArbMed As GroupBox
    Friend WithEvents rbtArbMedAnfang As RadioButton
    Friend WithEvents rbtArbmedEnde As RadioButton
    Friend WithEvents chkArbmed As CheckBox
    Friend WithEvents Label13 As Label
    Friend WithEvents cmbArbMedVoraus As ComboBox
    ''' <summary>
    ''' Unlike most groups, grpArbeitsmittel and grpPSA declare no radio pair in their block. Their
    ''' Anfang/Ende pairs, rbtAmPruef… and rbtPSAPruef…, are declared separately further down.
    ''' </summary>
    Friend WithEvents grpArbeitsmittel As GroupBox
    Friend WithEvents chkABM As CheckBox
    Friend WithEvents Label11 As Label
    Friend WithEvents cmbABMVoraus As ComboBox
    Friend WithEvents grpPSA As GroupBox
    Friend WithEvents chkPSA As CheckBox
    Friend WithEvents Label8 As Label
    Friend WithEvents cmbPSAVoraus As ComboBox
    Friend WithEvents grpObjekte As GroupBox
    Friend WithEvents rbtObjAnfang As RadioButton
    Friend WithEvents rbtObjEnde As RadioButton
    Friend WithEvents chkObj As CheckBox
    Friend WithEvents Label6 As Label
    Friend WithEvents cmbObjVoraus As ComboBox
    Friend WithEvents grpSeldario As GroupBox
    Friend WithEvents rbtSeldarioAnfang As RadioButton
    Friend WithEvents rbtSeldarioEnde As RadioButton
    Friend WithEvents chkSeldario As CheckBox
    Friend WithEvents Label9 As Label
    Friend WithEvents cmbSeldarioVoraus As ComboBox
    Friend WithEvents grpUWS As GroupBox
    Friend WithEvents rbtUWSAnfang As RadioButton
    Friend WithEvents rbtUWSEnde As RadioButton
    Friend WithEvents chkUWS As CheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents cmbUWSVoraus As ComboBox
    Friend WithEvents grpSchul As GroupBox
    Friend WithEvents rbtSchulAnfang As RadioButton
    Friend WithEvents rbtSchulEnde As RadioButton
    Friend WithEvents chkSchul As CheckBox
    Friend WithEvents Label5 As Label
    Friend WithEvents cmbSchulVoraus As ComboBox
    Friend WithEvents grpUWNW As GroupBox
    Friend WithEvents rbtUWNWAnfang As RadioButton
    Friend WithEvents rbtUWNWEnde As RadioButton
    Friend WithEvents chkUWNW As CheckBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cmbUWNWVoraus As ComboBox
    Friend WithEvents grpQual As GroupBox
    Friend WithEvents rbtQualAnfang As RadioButton
    Friend WithEvents rbtQualEnde As RadioButton
    Friend WithEvents chkQual As CheckBox
    Friend WithEvents Label7 As Label
    Friend WithEvents cmbQualVoraus As ComboBox
    ''' <summary>
    ''' These two options sit outside every category group. Whether they are mutually exclusive
    ''' depends on their parent container, which is set outside these declarations.
    ''' </summary>
    Friend WithEvents rbtnTgsTrmFalse As RadioButton
    Friend WithEvents rbtnTgsTrmTrue As RadioButton
    Friend WithEvents picF1 As PictureBox
    Friend WithEvents rbzurueck As RadioButton 'Rückschau
    Friend WithEvents rbVoraus As RadioButton ' Vorausschau
    Friend WithEvents grpAnz As GroupBox
    Friend WithEvents grpSet As GroupBox
    Friend WithEvents grpVor As GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnUmschalten As System.Windows.Forms.Button
    Friend WithEvents btnalle As Button
    Friend WithEvents picCam As System.Windows.Forms.PictureBox
    Friend WithEvents lblAnzeige As Label
    Friend WithEvents grpDok As GroupBox
    Friend WithEvents chkDokumente As CheckBox
    Friend WithEvents LabelDok As Label
    Friend WithEvents cmbDokVoraus As ComboBox
    ''' <summary>
    ''' Classic20 is a separate category with its own controls. Code that handles grpClassic does
    ''' not cover it.
    ''' </summary>
    Friend WithEvents grpClassic20 As GroupBox
    Friend WithEvents rbtClassic20Anfang As RadioButton
    Friend WithEvents rbtClassic20Ende As RadioButton
    Friend WithEvents chkClassic20 As CheckBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cmbClassic20voraus As ComboBox
    Friend WithEvents grpVorgaenge As GroupBox
    Friend WithEvents chkVorgaenge As CheckBox
    Friend WithEvents Label4 As Label
    Friend WithEvents cmbVorgaengeVoraus As ComboBox
    Friend WithEvents lblSqlInfo As Label
    ''' <summary>
    ''' These pairs complete the grpArbeitsmittel and grpPSA blocks, and the Ams pair completes
    ''' grpAms. Their declared position says nothing about where they appear on the form.
    ''' </summary>
    Friend WithEvents rbtAmPruefAnfang As RadioButton
    Friend WithEvents rbtAmPruefEnde As RadioButton
    Friend WithEvents rbtPSAPruefAnfang As RadioButton
    Friend WithEvents rbtPSAPruefEnde As RadioButton
    Friend WithEvents grpAms As GroupBox
    Friend WithEvents chkAms As CheckBox
    Friend WithEvents LabelAms As Label
    Friend WithEvents cmbAmsVoraus As ComboBox
    Friend WithEvents rbtAmsAnfang As RadioButton
    Friend WithEvents rbtAmsEnde As RadioButton

    ''' <summary>
    ''' These fields are not WithEvents and are not controls. Their defaults are False and zero
    ''' until code in another part of this partial class assigns them.
    ''' </summary>
    Private _isInitialized As Boolean
    Private _filterMode As Short
    Private _sortOrder As Short
    Private _isDirty As Boolean
    Private _initStep As Integer
End Class
