''' <summary>
''' Texts the windows hand to the error log with their jvErr calls (the place the error came from).
''' </summary>
Friend Module wwLocGlob

    ''' <summary>Logged with errors of the shared window routines (modShared's painting, fonts, icons).</summary>
    Friend Const strTextmodShared As String = "modShared"

End Module
