' Declares the form's controls and its form-level state, and holds the constructor and the Dispose
' override. The constructor runs InitializeComponent before InitializeCodeControls, so the
' designer-built controls already exist when the second step runs. WithEvents on each control
' field lets Handles clauses bind to that control's events. The public fields are open to callers,
' while the Dim fields hold private state such as the dirty flag, lock state and participant id
' lists.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmUnterweisung
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents AddInstructorButton As Button
    Friend WithEvents CompletedCheckBox As CheckBox
    Friend WithEvents txtKurztitel As TextBox
    Friend WithEvents TopicTextBox As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents DocumentsButton As Button
    Friend WithEvents DeleteParticipantButton As Button
    Friend WithEvents AddParticipantButton As Button
    ''' <summary>
    ''' This grid and _participantsGrid1 are two separate DataGridView fields.
    ''' </summary>
    Friend WithEvents _participantsGrid As DataGridView
    Friend WithEvents _toolTip As ToolTip
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents FormButton As Button
    Friend WithEvents _mainPanel As Panel
    Friend WithEvents _referenceComboBox As ComboBox
    Friend WithEvents StatusButton As Button
    Friend WithEvents _followUpComboBox As ComboBox
    Friend WithEvents OpenInstructionButton As Button
    Friend WithEvents _navigationComboBox As jvCboNavII
    Friend WithEvents _f1Picture As PictureBox
    Friend WithEvents DescriptionTextBox As TextBox
    Friend WithEvents _spellContextMenu As ContextMenuStrip
    Friend WithEvents _spellMenuItem1 As ToolStripMenuItem
    Friend WithEvents _spellSeparator3 As ToolStripSeparator
    Friend WithEvents _spellMenuItem2 As ToolStripMenuItem
    Friend WithEvents _spellMenuItem3 As ToolStripMenuItem
    Friend WithEvents _spellMenuItem4 As ToolStripMenuItem
    Friend WithEvents _spellSeparator4 As ToolStripSeparator
    Friend WithEvents _organizationGroupBox As GroupBox
    Friend WithEvents _assignedLabel As Label
    Friend WithEvents AttendedButton As Button
    Friend WithEvents _participantsLabel As Label
    Friend WithEvents _followUpLabel As Label
    Friend WithEvents InvitationButton As Button
    Friend WithEvents _statusButtonLabel As Label
    Friend WithEvents _firstTabPage As TabPage
    Friend WithEvents _secondTabPage As TabPage
    Friend WithEvents Label7 As Label
    Friend WithEvents CopyButton As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents _intervalTextBox As TextBox
    Friend WithEvents _printGroupBox As GroupBox
    Friend WithEvents ListPrintButton As Button
    Friend WithEvents _showAssignmentsCheckBox As CheckBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label132 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents _participantsGrid1 As DataGridView
    Friend WithEvents _instructorTextBox As TextBox
    Friend WithEvents _instructionTextBox As TextBox
    Friend WithEvents _shortTitleTextBox As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents _endLabel As Label
    Friend WithEvents _beginLabel As Label
    Friend WithEvents Status2Button As Button
    Friend WithEvents Label18 As Label
    Friend WithEvents _locationTextBox As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents _locationLabelTextBox As TextBox
    Friend WithEvents _buttonPair As jvZweiButtons
    Friend WithEvents _isInstructionCheckBox As CheckBox
    Friend WithEvents _isInstructionLabelCheckBox As CheckBox

    ''' <summary>
    ''' Starts as vbNullString, which is Nothing, and VB string equality treats it as equal to "".
    ''' </summary>
    Public ObjID As String = vbNullString
    Public ObjAction As Integer
    Public OrgId As Integer = 0
    Public selectedObjID As String
    Public Mode As Int32 = 2
    Public doCopy As Boolean = False
    Dim _isDirty As Boolean
    ''' <summary>
    ''' CShort rounds 50 times UiScale to the nearest whole number, so a scale of 1.5 gives 75, and
    ''' it throws OverflowException above 32767.
    ''' </summary>
    Dim _scaledHeight As Int16 = CShort(50 * DatabaseUpdater.UiScale)
    ''' <summary>
    ''' Field initializers run after the base Form constructor but before InitializeComponent, so
    ''' this uses the default width of 300 and gives 100, not a third of the designed width.
    ''' </summary>
    Dim _thirdWidth As Int16 = CShort(Me.Width / 3)
    Dim SaveSucceeded As Boolean = True
    Dim ParentPrmSt As Int32 = 2
    Dim _navIndex As Integer
    Dim Participants As New List(Of Integer)
    Dim _removedIds As New List(Of Integer)
    Dim _contextMenuUsed As Boolean = False
    Dim _secondaryFlag As Boolean = False
    ''' <summary>
    ''' The resource text is fetched once, when the form is created.
    ''' </summary>
    Dim _infoText As String = ResourceStrings.LookupString(473415)
    Dim _sortDirection As SortOrder
    ''' <summary>
    ''' A new form starts out treated as unlocked until its lock state is changed.
    ''' </summary>
    Dim _lockState As DatabaseMaintenance.LockResult = DatabaseMaintenance.LockResult.Unlocked
    ''' <summary>
    ''' Created with AppGlobals.FDB as each form instance is built, before the constructor body
    ''' runs.
    ''' </summary>
    Dim MainData As New lorreVel.DBDaten(AppGlobals.FDB)
    Dim _cachedInstructionTable As DataTable
    Dim _calculatedEndDate As Date
    Dim Schedules As New List(Of DocumentTools.DocumentEntry)
    Dim WarningPrefix As String = ResourceStrings.LookupString(370569)
    Dim _isFirstRun As Boolean = True

    ''' <summary>
    ''' InitializeComponent must come first, because InitializeCodeControls runs after the designer
    ''' controls have been created.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        InitializeCodeControls()

    End Sub

    ''' <summary>
    ''' The attribute makes the debugger step over this method.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure MyBase.Dispose still runs if disposing the container throws.
        Try
            ' When disposing is False, the container is left alone and only the base cleanup runs.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
