' Stand-in for the online licence check (jvLicense), whose server can't be reached here: it asks no
' server, so the check never succeeds (isResOK stays False) and no trial is granted.
Namespace jvLicense

    ''' <summary>
    ''' Checks the program's licence for an application name against the licence server, waiting
    ''' at most the given milliseconds. Without a server the answer is always a refusal.
    ''' </summary>
    Public Class clsLicense

        Private ReadOnly _appName As String
        Private ReadOnly _timeout As Integer

        Public Sub New(ByVal appName As String, ByVal timeout As Integer)
            _appName = appName
            _timeout = timeout
        End Sub

        ''' <summary>Folder of the local licence files.</summary>
        Public Property appLicDir As String = ""
        ''' <summary>The server granted a trial.</summary>
        Public Property appTest As Boolean
        ''' <summary>The server confirmed the licence.</summary>
        Public Property isResOK As Boolean

        ''' <summary>Starts the check; the stand-in has no server to ask and so refuses.</summary>
        Public Sub lizChkStart()
            appTest = False
            isResOK = False
        End Sub

    End Class

End Namespace
