' Partial designer half of a settings dialog: it declares the dialog's controls as Friend
' WithEvents fields, so handler methods in the class can attach to their events with Handles
' clauses. A few plain fields carry state such as scaled spacing, a column width, a click counter
' and flags. The constructor runs InitializeComponent after the field initializers, and Dispose
' releases the component container before handing off to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSqlServerAuswahl
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtServername As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtInstanzname As TextBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents btnAnzeigen As Button
    Friend WithEvents dgvServer As DataGridView
    Friend WithEvents Label2 As Label
    Friend WithEvents btnClose As Button
    Friend WithEvents bttnOk As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents txtKennwort As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtAnmeldeName As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents btnConTest As Button
    Friend WithEvents btnUebernehmen As Button
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents Label13 As Label
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents dgvLic As DataGridView
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnChgLicKey As Button
    Friend WithEvents lblLicKey As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents Label10 As Label
    Friend WithEvents GroupBox16 As GroupBox
    Friend WithEvents btnResetAmsPath As Button
    Friend WithEvents Label20 As Label
    Friend WithEvents btnChkAmssPath As Button
    Friend WithEvents Label19 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents btnSetAmsPth As Button
    Friend WithEvents txtAmsPath As TextBox
    Friend WithEvents btnResetAmsPth As Button
    Friend WithEvents picCam As PictureBox
    Friend WithEvents gpBxMultiServer As GroupBox
    Friend WithEvents btnSrvStat As Button
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents Label11 As Label
    Friend WithEvents btnScrtFnc As Button
    Friend WithEvents Label12 As Label
    Friend WithEvents lblAnzLiz As Label
    Friend WithEvents btnShowLogOut As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents lblSrvName As Label
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents rbSilent As RadioButton
    Friend WithEvents rbDbScope As RadioButton
    Friend WithEvents Label15 As Label
    Friend WithEvents txtSqlCode2 As TextBox
    Friend WithEvents btnDoSqlCode As Button
    Friend WithEvents txtSqlCode As TextBox
    Friend WithEvents Label27 As Label
    Friend WithEvents lblKonfStat As Label
    Friend WithEvents btnChgMaxAnzLiz As Button


    ''' <summary>
    ''' The product is stored in a Short, so a UiScale of 1.5 gives 75.
    ''' </summary>
    Dim _backColorIndex As Short = 50 * DatabaseUpdater.UiScale            '--Button oberer/unterer Abstand.


    ''' <summary>
    ''' Field initializers run before InitializeComponent, so Me.Width is still the form's default
    ''' width here, not the designed one. A default width of 300 gives 100, and the Double from "/"
    ''' is rounded into the Short.
    ''' </summary>
    Dim _thirdWidth As Short = Me.Width / 3 '--Spaltenbreite der Spaltenüberschriftenspalte in den Speicherinhalts-Datagridviews.
    Dim _initialized As Boolean
    ''' <summary>
    ''' The ini value is read once, when the form is constructed. A later change to the ini file is
    ''' not seen by this instance.
    ''' </summary>
    Dim _amsNumber As String = clsLicense.getIniVal(ResourceStrings.LookupString(22150), ResourceStrings.LookupString(22158), ResourceStrings.LookupString(22152))
    ''' <summary>
    ''' Click counter that starts at zero for each new instance of the form.
    ''' </summary>
    Dim intClickNumb As Integer = 0
    Dim _savedCaption As String = ResourceStrings.LookupString(230138)

    Dim _defaultLevel As Integer = 1
    Dim _cancelClose As Boolean = False

    ''' <summary>
    ''' All field initializers above have already run when this body starts. Controls exist only
    ''' after InitializeComponent returns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form is disposed even if disposing the container throws.
        Try
            ' When disposing is False (the finalizer path), the managed container is left alone,
            ' and only base disposal runs.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
