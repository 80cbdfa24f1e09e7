' The parts of DatabaseUpdater that only the main window (frmMain) uses: the start steps its Load
' runs, and the flags, colours and checks its pieces read, written from those callers. Several start
' steps are Private to the module, so the start reaches them through this piece, in the order their
' comments require: the registry key path before anything reads it, the folders before the settings
' that name them, the connections before the company database is opened.
Imports System.IO

Partial Module DatabaseUpdater

    ''' <summary>
    ''' The base sizes ApplyUiScale multiplies (the splash calls it before anything else): icons of
    ''' 30 pixels, and logo panels of 120 by 60 pixels, which the windows halve for their small
    ''' logos as the splash shows it (2:1).
    ''' </summary>
    Sub New()
        BaseIconSize = 30
        BaseOffsetX = 120
        BaseOffsetY = 60
    End Sub

    Sub PrepareStart()
        ' InitResourcePaths fills seven folder names and expects the array to hold them.
        ReDim DataFolderNames(6)
        SetDebugBypass()
        InitializeApplication()
        SetRegistryVersionKey()
        InitRegistryConstants()
        UpgradeSettings()
        ApplyCenterParent()
        LoadUserReportName()
        LoadFolderWriteFlag()
        UpdateDailyButton()
        CreateDatabaseConnections()
    End Sub

    ''' <summary>Set when the program is to end after the company database was opened (an update or restore waits).</summary>
    Public CloseRequested As Boolean

    ''' <summary>The start-mode selection was made for this start.</summary>
    Public SelectionDone As Boolean

    ''' <summary>A restart is wanted (frmUsrGuiMain) and confirmed; the main window restarts the program when it closes.</summary>
    Public RestartConfirmed As Boolean

    ''' <summary>Further id lists that are emptied with _excludedIds and _primaryIds when another company database opens.</summary>
    Public _otherIds As New List(Of Integer)
    Public _extraIds As New List(Of Integer)

    ''' <summary>Images TreeImageList holds before the tree images of the "coa" folder are added (none).</summary>
    Public TreeImageOffset As Integer = 0

    ''' <summary>Fore colours of tree nodes the main window's pieces test for beside the rights colours.</summary>
    Public DefaultNodeColor As Color = SystemColors.WindowText
    Public HighlightNodeColor As Color = Color.DarkOrange
    Public RedNodeColor As Color = Color.Red
    Public OrangeNodeColor As Color = Color.Orange
    Public NodeColorForeign As Color = Color.DarkRed

    ''' <summary>
    ''' An update of the data file waits: the replacement ReplaceUpdateFile puts in place when the
    ''' program ends exists beside the file.
    ''' </summary>
    Function CheckPendingUpdate() As Boolean
        Dim strDest As String = GetVerifiedFilePath(True)
        If strDest = "" Then Return False
        Return File.Exists(Left(strDest, Len(strDest) - 4) & ResourceStrings.LookupString(658402))
    End Function

    ''' <summary>
    ''' A restore of the company database waits for a restart (see RestartConfirmed).
    ''' </summary>
    Function CheckPendingRestore() As Boolean
        Return RestartConfirmed
    End Function

    ''' <summary>
    ''' Takes the window's position into pt while the window is in its normal state; minimised or
    ''' maximised windows leave pt as stored.
    ''' </summary>
    Sub StoreNormalLocation(ByVal frm As Form, ByRef pt As Point)
        If frm.WindowState = FormWindowState.Normal Then pt = frm.Location
    End Sub

    ''' <summary>Writes the user settings (My.Settings) to the user's settings file.</summary>
    Sub SaveUserSettings()
        My.Settings.Save()
    End Sub

    Partial Public Class ControlHighlighter
        ''' <summary>Wires the focus colours for the controls inside container.</summary>
        Public Shared Sub Apply(ByVal container As Control)
            InitializeControlHandlers(container.Controls)
        End Sub
    End Class

End Module
