Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports C1.Win
Imports C1.Win.C1FlexGrid
Imports combit.ListLabel26

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class InspectionLogForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the
        ' component container throws.
        Try
            ' Components are disposed only when disposing is True; on the finalizer path
            ' (False) other managed objects may already be finalized and must not be touched.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' This runs last, after the owned components are released, so the base class tears
            ' down the window and its controls afterwards.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer

    ''' <summary>
    ''' With WithEvents, assigning another control to one of these fields detaches every
    ''' Handles-clause handler from the old control and attaches it to the new one. Replacing a
    ''' control at run time therefore keeps its event wiring.
    ''' </summary>
    '' parallel control set (clashes with the designer's name): Friend WithEvents _bottomPanel As System.Windows.Forms.Panel
    '' parallel control set (clashes with the designer's name): Friend WithEvents _topPanel As System.Windows.Forms.Panel
    '' parallel control set (clashes with the designer's name): Friend WithEvents _reportButton As System.Windows.Forms.Button
    Friend WithEvents _locationTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _nameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _clientTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _label2 As System.Windows.Forms.Label
    Friend WithEvents _label1 As System.Windows.Forms.Label
    Friend WithEvents _creatorTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _participantsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _label5 As System.Windows.Forms.Label
    Friend WithEvents _label4 As System.Windows.Forms.Label
    Friend WithEvents _label3 As System.Windows.Forms.Label
    Friend WithEvents _middlePanel As System.Windows.Forms.Panel
    Friend WithEvents _pageGrid As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents _newButton As System.Windows.Forms.Button
    Friend WithEvents _deleteButton As System.Windows.Forms.Button
    Friend WithEvents _remarkTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _closeButton As System.Windows.Forms.Button
    Friend WithEvents _clearAllButton As System.Windows.Forms.Button
    Friend WithEvents _allRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _companyRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _printCloseButton As System.Windows.Forms.Button
    Friend WithEvents _label7 As System.Windows.Forms.Label
    Friend WithEvents _timePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents _label6 As System.Windows.Forms.Label
    Friend WithEvents _datePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents _printOpenButton As System.Windows.Forms.Button
    Friend WithEvents _selectionGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _toolTip As System.Windows.Forms.ToolTip
    Friend WithEvents _moveDownButton As System.Windows.Forms.Button
    Friend WithEvents _moveUpButton As System.Windows.Forms.Button
    '' parallel control set (clashes with the designer's name): Friend WithEvents _iconList As System.Windows.Forms.ImageList
    Friend WithEvents _freeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _designButton As System.Windows.Forms.Button
    Friend WithEvents _picturesGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _noneRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _largeRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _smallRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _level1Button As System.Windows.Forms.Button
    '' parallel control set (clashes with the designer's name): Friend WithEvents _level2Button As System.Windows.Forms.Button
    '' parallel control set (clashes with the designer's name): Friend WithEvents _level3Button As System.Windows.Forms.Button
    '' parallel control set (clashes with the designer's name): Friend WithEvents _levelGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _docButton As System.Windows.Forms.Button

#Region "Var"
    Public Endedatum As Date
    Public PrintId As Integer
    Dim _selectedId As Integer
    Dim ComboListText As String
    Dim ItemNames As Dictionary(Of String, String)
    Dim _pathList As List(Of String)
    Dim ItemIds As Dictionary(Of String, Integer)
    ''' <summary>
    ''' Point is a structure, so this is (0, 0) until the first assignment and is never Nothing.
    ''' </summary>
    Dim LastClickCell As Point
    Public iCursorPosition As Integer

    Dim CoordinateOne As String
    Dim CoordinateTwo As String

#End Region

End Class
