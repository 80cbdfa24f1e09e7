' Declares, as one part of a partial class, the controls and a few working fields of a Windows
' Forms test window; layout and handler code live in other parts of the same class. Each control
' is a Friend WithEvents field, so handler methods in any part can attach through Handles clauses,
' and assigning a new object to a field moves those handlers to it. The Imports line supplies
' PrintDocument for the document field at the end, while the unqualified control types resolve
' through project-level imports. Every field is Nothing until assigned, so no control may be used
' before the form's setup creates it.
Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmWwDebug
  Inherits System.Windows.Forms.Form

  'Required by the Windows Form Designer
  Private _components As System.ComponentModel.IContainer

  ''' <summary>
  ''' One ToolTip component serves every control on the form: texts are registered per control
  ''' through this object, not stored as properties of the controls themselves.
  ''' </summary>
  Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
  ''' <summary>
  ''' As a form field, the dialog object and its settings persist between ShowDialog calls for as
  ''' long as this form instance lives.
  ''' </summary>
  Friend WithEvents OFDFirma As System.Windows.Forms.OpenFileDialog
  ''' <summary>
  ''' The declared type jvZweiButtons, not the field name, decides which events a Handles clause on
  ''' this field can name.
  ''' </summary>
  Friend WithEvents ctlDreiButtons As jvZweiButtons
  Friend WithEvents Panel2 As System.Windows.Forms.Panel
  Friend WithEvents btnLastFromReg As System.Windows.Forms.Button
  Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
  Friend WithEvents btnRechteLaden As System.Windows.Forms.Button
  Friend WithEvents btnTstMaStatus As System.Windows.Forms.Button
  Friend WithEvents btnTrack As System.Windows.Forms.Button
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents Button3 As System.Windows.Forms.Button
  Friend WithEvents Button1 As System.Windows.Forms.Button
  Friend WithEvents grpBxErr As System.Windows.Forms.GroupBox
  Friend WithEvents lblAppDataPath As System.Windows.Forms.Label
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents btnEncr As Button
  Friend WithEvents btnDecr As Button
  Friend WithEvents btnErrMulti As Button
  Friend WithEvents Label3 As Label
  Friend WithEvents btnPrgBar As Button
  Friend WithEvents txtCpuK As TextBox
  Friend WithEvents txtMacC As TextBox
  Friend WithEvents txtCpuC As TextBox
  Friend WithEvents txtMacK As TextBox
  Friend WithEvents Label4 As Label
  Friend WithEvents Label8 As Label
  Friend WithEvents Label9 As Label
  Friend WithEvents txtPcK As TextBox
  Friend WithEvents txtPcC As TextBox
  Friend WithEvents GroupBox4 As GroupBox
  Friend WithEvents GroupBox6 As GroupBox
  Friend WithEvents btnEncr2 As Button
  Friend WithEvents btnDecr2 As Button
  Friend WithEvents btnPrgBarII As Button
  Friend WithEvents GroupBox7 As GroupBox
  Friend WithEvents Button4 As Button
  Friend WithEvents Button2 As Button
  Friend WithEvents Button5 As Button
  Friend WithEvents Button7 As Button
  Friend WithEvents GroupBox8 As GroupBox
  Friend WithEvents GroupBox10 As GroupBox
  Friend WithEvents Button8 As Button
  Friend WithEvents GroupBox11 As GroupBox
  Friend WithEvents Button10 As Button
  Friend WithEvents Button9 As Button
  Friend WithEvents GroupBox12 As GroupBox
  Friend WithEvents Button11 As Button
  Friend WithEvents btnJvLic As Button
  Friend WithEvents GroupBox13 As GroupBox
  Friend WithEvents btnRwTest As Button
  Friend WithEvents gBoxFrms As GroupBox
  Friend WithEvents btnFrmIni As Button
  Friend WithEvents gbxWeb As GroupBox
  Friend WithEvents Button14 As Button
  Friend WithEvents btnJsonTest As Button
  Friend WithEvents Button18 As Button
  Friend WithEvents GroupBox14 As GroupBox
  Friend WithEvents Button19 As Button
  Friend WithEvents btnRwTests As Button
  Friend WithEvents GroupBox15 As GroupBox
  Friend WithEvents Button20 As Button
  Friend WithEvents Button6 As Button
  Friend WithEvents Button21 As Button
  Friend WithEvents Button22 As Button
  Friend WithEvents GroupBox2 As GroupBox
  Friend WithEvents GroupBox3 As GroupBox
  Friend WithEvents GroupBox16 As GroupBox
  Friend WithEvents Button12 As Button
  Friend WithEvents GroupBox9 As GroupBox
  Friend WithEvents Button13 As Button
  Friend WithEvents GroupBox17 As GroupBox
  Friend WithEvents Button15 As Button
  Friend WithEvents Button16 As Button
  Friend WithEvents GroupBox18 As GroupBox
  Friend WithEvents btnPw As Button
  Friend WithEvents Button17 As Button
  Friend WithEvents btnSetPic As Button
  Friend WithEvents btnShowPic As Button
  Friend WithEvents Button23 As Button
  Friend WithEvents Button24 As Button
  Friend WithEvents Button26 As Button
  Friend WithEvents Button27 As Button
  Friend WithEvents btnChklst22 As Button
  Friend WithEvents btnGbGewAusw As Button
  Friend WithEvents Button25 As Button
  Friend WithEvents Button28 As Button
  Friend WithEvents btnInsert As Button
  Friend WithEvents Button29 As Button
  Friend WithEvents Button30 As Button
  ''' <summary>
  ''' PrintPreviewDialog comes from System.Windows.Forms, not from the Printing namespace imported
  ''' above; it is separate from the document field, so a preview shows that document only after its
  ''' Document property is set to it.
  ''' </summary>
  Friend WithEvents PrintPreviewDialog1 As PrintPreviewDialog
  Friend WithEvents txtLizIn As TextBox
  Friend WithEvents txtLizOut As TextBox
  Friend WithEvents btnEncript As Button
  Friend WithEvents Label10 As Label
  Friend WithEvents Label11 As Label
  Friend WithEvents chkDo0 As CheckBox
  Friend WithEvents chkDoX As CheckBox
  Friend WithEvents btnAssemDate As Button
  Friend WithEvents btnWoAppActivate As Button
  Friend WithEvents btnAppReg As Button
  Friend WithEvents btnTUebers As Button
  ''' <summary>
  ''' WithEvents lets a Handles clause take the Tick event; replacing the Timer object detaches the
  ''' handler from the old one but does not stop or dispose it.
  ''' </summary>
  Friend WithEvents Timer1 As Timer
  ''' <summary>
  ''' The grid is WithEvents like the two buttons after it, so its cell and row events can be
  ''' handled in any part of the class.
  ''' </summary>
  Friend WithEvents myDgv As DataGridView
  Friend WithEvents myDgvSpeichern As Button
  Friend WithEvents myDgvCtlOnOff As Button
  Friend WithEvents btnKorrGbAbsId As Button

  ''' <summary>
  ''' A plain Private Short rather than a control, it starts at 0 in every new form instance and
  ''' holds values from -32768 to 32767 only.
  ''' </summary>
  Private myRecOK As Short
  ''' <summary>
  ''' Starts False on every new instance of the form, so a fresh window never sees a value set by an
  ''' earlier one.
  ''' </summary>
  ' Private _flagSet As Boolean : declared in frmWwDebug.Fields.vb

  ' Private _dbData As lorreVel.DBDaten : declared in frmWwDebug.Fields.vb
  Private _jvDate As lorreVel.jvDatum

  ''' <summary>
  ''' Not WithEvents, so no Handles clause can target it; its events need AddHandler, and
  ''' RemoveHandler before the field is replaced.
  ''' </summary>
  ' Private _comboBox As ComboBox : declared in frmWwDebug.Fields.vb

  Friend WithEvents document As PrintDocument
End Class
