' The start steps of DatabaseUpdater that only the start of the main window (frmMain's Load) calls.
' Several of them are Private to the module, so the start reaches them through this piece, in the
' order their comments require: the registry key path before anything reads it, the folders before
' the settings that name them, the connections before the company database is opened.
Partial Module DatabaseUpdater

    Sub PrepareStart()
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

End Module
