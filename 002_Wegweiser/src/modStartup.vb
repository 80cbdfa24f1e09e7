''' <summary>
''' What the start (My.MyApplication) takes from the command line, and the program version that
''' names the single-copy mutex.
''' </summary>
Public Module modStartup

    ''' <summary>Two-character start option from the first argument, upper-cased ("" when none).</summary>
    Public gStartup As String = ""

    ''' <summary>Project file (*.wad) given as first argument, when it exists ("" when none).</summary>
    Public globStartupWad As String = ""

    ''' <summary>The program's version as major.minor.</summary>
    Public ReadOnly Property MyVersion As String
        Get
            Return My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString
        End Get
    End Property

End Module
