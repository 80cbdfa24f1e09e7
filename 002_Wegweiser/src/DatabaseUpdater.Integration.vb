' Values of DatabaseUpdater that the main window's pieces read and no piece declares (frmMain.15, .17, .19).
Partial Module DatabaseUpdater
    ''' <summary>The organisation number one above the last one a node may be copied under (frmMain.15 CheckNodeLimit).</summary>
    Public MaxOrgNr As Integer
    ''' <summary>The chapter index one above the chapter whose entries may not be copied (frmMain.17).</summary>
    Public MaxChapterIndex As Integer
    ''' <summary>While set, opening a data file is refused before its version is compared (frmMain.19).</summary>
    Public IsOpenBlocked As Boolean
End Module
