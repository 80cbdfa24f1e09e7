' frmMain's start and close: the constructor, Load and Shown that run what is left of the former
' Load in the order its routines imply.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
        ' The start values are the ones OnFormClosed sets back before a restart.
        LISelKnoten = New List(Of TreeNode)
        LiselohneKinder = New List(Of TreeNode)
        listdrag_objID = New List(Of String)
        listdrag_ParentID = New List(Of String)
        _flagTwentyTwo = True
        _actionStructure = New clAktionsStruktur
        _selectedTabKey = ""
        _previousTabKey = ""
        _activeMode = -1
        _intTwo = -1
        If DicBaumNamenIndizes Is Nothing Then DicBaumNamenIndizes = New Dictionary(Of String, Integer)
        _filterText = ""
        _employeeIds = New List(Of Integer)
        _hiddenIds = New List(Of Integer)
        _intListThree = New List(Of Integer)
        _amvIds = New List(Of Integer)
        _alternateIds = New List(Of Integer)
        SelectedObjectIds = New List(Of Integer)
        SelectedPsaIds = New List(Of Integer)
        _defaultTabIndex = 22
        _searchText = ""
        ' The three lists ApplyRowColors looks the grid columns up in; their loaders clear them.
        If LiFunkQuali Is Nothing Then LiFunkQuali = New Specialized.NameValueCollection
        If LiFunkUWNachweis Is Nothing Then LiFunkUWNachweis = New Specialized.NameValueCollection
        If LiFunkVorEig Is Nothing Then LiFunkVorEig = New Specialized.NameValueCollection
    End Sub

    ''' <summary>
    ''' The former Load: settings and folders first, then colours and images, the licence and
    ''' registration checks (RunStartupValidation), the company database and the menus and tabs
    ''' that depend on it. When a check refuses, no database is opened; the window stays, showing
    ''' that no company database is connected.
    ''' </summary>
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            DatabaseUpdater.PrepareStart()
            If Not DatabaseUpdater.CheckRegistryKey() Then
                Me.Close()
                Exit Sub
            End If
            ' The start option (a two-character first argument) chooses the start page, and a
            ' project file given as first argument is the database opened first.
            If gStartup <> "" Then DatabaseUpdater.SelectedMode = gStartup
            If globStartupWad <> "" Then AppGlobals.RestoredDatabasePath = globStartupWad

            RestoreWindowLayout()
            ApplyColorsAndImages()

            ' The licence and registration checks. When they refuse, no company database is opened
            ' and the window stays as it is without one.
            If DatabaseUpdater.RunStartupValidation() Then
                DatabaseUpdater.InitTracking()
                ' The company database: the local file connection, or in server mode the server's
                ' connection after the SQL login.
                If AppGlobals.FDB Is Nothing Then AppGlobals.FDB = If(DatabaseUpdater.AlreadyResolved, AppGlobals.ExportConnection, AppGlobals.ImportConnection)
                If Not DatabaseUpdater.AlreadyResolved OrElse EnsureSqlLogin() Then
                    SettingsStore.LoadSettings()
                    fdbVerbinden()
                End If
                SelectStartupTab()
                showTsmiOnConnect(AppGlobals.FDB IsNot Nothing AndAlso AppGlobals.FDB.IstVerbunden)
            End If
            If AppGlobals.FDB Is Nothing OrElse Not AppGlobals.FDB.IstVerbunden Then dbVerbundenAnsicht()
            usrGuiTsmi()
            usrGuiTabs()
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' The checks that show their own dialogs (user info, service pack, news) run once the window
    ''' is on screen.
    ''' </summary>
    Private Sub frmMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        RunStartupChecks()
    End Sub

    ''' <summary>
    ''' Size, maximised state and tree width as SaveWindowLayout stored them; the stored size is
    ''' empty until the window has been closed once.
    ''' </summary>
    Private Sub RestoreWindowLayout()
        If My.Settings.frmMainSize.Width > 0 AndAlso My.Settings.frmMainSize.Height > 0 Then Me.Size = My.Settings.frmMainSize
        If My.Settings.frmMainMax Then Me.WindowState = FormWindowState.Maximized
        If My.Settings.MainTreeWidth > 0 Then MainSplitContainer.SplitterDistance = My.Settings.MainTreeWidth
    End Sub

End Class
