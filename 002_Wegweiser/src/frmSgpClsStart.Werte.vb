Partial Class frmSgpClsStart
    ''' <summary>
    ''' Caption of the plan's message boxes: the program's caption, as the child windows use it.
    ''' </summary>
    Private ReadOnly sCap As String = ResourceStrings.LookupString(29299)
    ''' <summary>
    ''' Help topic of the schedule tab; the other tabs' topics are named in btntsmiVisualisierung_Click.
    ''' </summary>
    Private Const JvHelp As String = "Hauptreiter Projekt"
End Class
