' Holds the form's state: group-id-to-rights and group-name-to-id lookups, a sorted code list, two
' data objects on the global connection, layout sizes from the UI scale and form width, and flags
' for initialization and unsaved changes; the constructor builds the designer controls, and
' Dispose releases the component container before the base form.
Partial Public Class UserGroupRightsForm
    Inherits System.Windows.Forms.Form

#Region "Private Klassen-Variablen"

#End Region

#Region "Friend Klassen-Variablen"

    Public txtSubject As String = ""

#End Region

#Region "Private Klassen-Variablen"

    ''' <summary>
    ''' The base height of 48 is multiplied by the UI scale and rounded by CShort, so a scale of
    ''' 1.25 gives 60.
    ''' </summary>
    Private _rowHeight As Short = CShort(48.0F * DatabaseUpdater.UiScale)
    ''' <summary>
    ''' Field initializers run before InitializeComponent, so this reads the form's width before the
    ''' designer size is applied; a width of 300 gives 100.
    ''' </summary>
    Private _columnWidth As Short = CShort(Me.Width / 3)
    Private _isInitialized As Boolean = True
    Private _databaseData As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.DataConnection)
    Private _rightsByGroupId As Dictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)
    Private _groupIdByName As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)
    Private _databaseRecords As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.DataConnection)
    Private _sortedCodes As SortedList(Of String, Integer) = New SortedList(Of String, Integer)
    Private _hasChanges As Boolean = False

#End Region

#Region "Friend Klassen-Variablen"

    Public FormMode As Integer = 2

#End Region

#Region "ctor"

    Public Sub New()
        MyBase.New()

        '*** Dieser Aufruf ist für den Windows Forms-Designer erforderlich.
        InitializeComponent()

    End Sub

#End Region

#Region "Dispose"

    ''' <summary>
    ''' Verwendete Ressourcen bereinigen.
    ''' </summary>
    ''' <param name="disposing">True, falls verwaltete Ressourcen gelöscht werden sollen, andernfalls False.</param>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, and the Finally block runs the base
        ' Dispose even if releasing them throws.
        Try
            If disposing Then
                If _components IsNot Nothing Then
                    _components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#End Region

End Class
