Imports System.IO

''' <summary>
''' Reports the errors of the whole program. Every jvErr call that asks for the log writes one entry
''' to the error log (jvErr.log in the folder set by jvErrPth, else the program folder), and unless the
''' call is silent the error is also shown in a message box.
''' </summary>
Public Module clsJvErr

    Public Enum enmLogAction
        ''' <summary>Write the log entry only, show no message box.</summary>
        PROTOKOLL_ONLY = 1
    End Enum

    ''' <summary>The name of the log file in the log folder.</summary>
    Private Const jvErrLogName As String = "jvErr.log"

    Private logFolder As String = ""
    Private appEdition As String = ""
    Private ReadOnly logLock As New Object

    ''' <summary>
    ''' Reports ex. bProtokoll writes the entry to the error log. strInfo and strInfo2 are extra
    ''' details (for example the SQL command) that go into the entry, and strInfo also into the box.
    ''' bSilent suppresses only the message box, never the log entry. strText is logged with the entry
    ''' (a caption, the calling place or a stack trace).
    ''' </summary>
    Public Sub jvErr(ByVal ex As Exception,
                     Optional ByVal bProtokoll As Boolean = True,
                     Optional ByVal strInfo As String = "",
                     Optional ByVal strInfo2 As String = "",
                     Optional ByVal bSilent As Boolean = False,
                     Optional ByVal strText As String = "")
        If bProtokoll Then schreibeEintrag(ex, strInfo, strInfo2, strText)
        If Not bSilent Then zeigeMeldung(ex, strInfo)
    End Sub

    ''' <summary>
    ''' Reports ex with a log action in place of the text: PROTOKOLL_ONLY writes the log entry and
    ''' shows no message box, whatever bSilent says.
    ''' </summary>
    Public Sub jvErr(ByVal ex As Exception,
                     ByVal bProtokoll As Boolean,
                     ByVal strInfo As String,
                     ByVal strInfo2 As String,
                     ByVal bSilent As Boolean,
                     ByVal logAction As enmLogAction)
        If logAction = enmLogAction.PROTOKOLL_ONLY Then
            schreibeEintrag(ex, strInfo, strInfo2, "")
        Else
            jvErr(ex, bProtokoll, strInfo, strInfo2, bSilent, "")
        End If
    End Sub

    ''' <summary>
    ''' The program edition written with every later log entry and shown in the message caption.
    ''' </summary>
    Public Sub jvErrAppEdt(ByVal edition As String)
        appEdition = If(edition, "")
    End Sub

    ''' <summary>
    ''' Sets the folder of the error log; later entries go to jvErr.log in that folder.
    ''' </summary>
    Public Sub jvErrPth(ByVal pfad As String)
        logFolder = If(pfad, "")
    End Sub

    ''' <summary>The full name of the error log that the next entry goes to.</summary>
    Private Function jvErrLogFile() As String
        Dim folder As String = logFolder
        If folder = "" Then folder = System.Windows.Forms.Application.StartupPath
        Return Path.Combine(folder, jvErrLogName)
    End Function

    ''' <summary>
    ''' Stand-in for the program's table of hidden error texts (meErrTxt(n)). The texts are not decoded
    ''' here: every number gives String.Empty.
    ''' </summary>
    Public Function meErrTxt(ByVal n As Integer, Optional ByVal variante As Integer = 0) As String
        Return String.Empty
    End Function

    Private Sub schreibeEintrag(ByVal ex As Exception, ByVal strInfo As String, ByVal strInfo2 As String, ByVal strText As String)
        ' The log must never raise an error of its own, so a failed write is dropped.
        Try
            Dim sb As New System.Text.StringBuilder
            sb.AppendLine(New String("-"c, 60))
            sb.AppendLine(Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & Environment.MachineName & "\" & Environment.UserName &
                          If(appEdition = "", "", " " & appEdition))
            If ex IsNot Nothing Then
                sb.AppendLine(ex.GetType.FullName & ": " & ex.Message)
            End If
            If strInfo <> "" Then sb.AppendLine(strInfo)
            If strInfo2 <> "" Then sb.AppendLine(strInfo2)
            If strText <> "" Then sb.AppendLine(strText)
            If ex IsNot Nothing AndAlso ex.StackTrace IsNot Nothing Then sb.AppendLine(ex.StackTrace)
            SyncLock logLock
                File.AppendAllText(jvErrLogFile(), sb.ToString, System.Text.Encoding.UTF8)
            End SyncLock
        Catch
        End Try
    End Sub

    Private Sub zeigeMeldung(ByVal ex As Exception, ByVal strInfo As String)
        Dim text As String = If(ex Is Nothing, "", ex.Message)
        If strInfo <> "" Then text &= vbCrLf & vbCrLf & strInfo
        MsgBox(text, MsgBoxStyle.Critical, rv.gMsgBoxCaption & If(appEdition = "", "", " " & appEdition))
    End Sub

End Module
