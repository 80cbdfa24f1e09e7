''' <summary>
''' Members of DatabaseUpdater that the work equipment, PPE and hazardous substance windows call and
''' that exist nowhere: the one-close flag of the selection dialog, the interval input check, the
''' film-icon switch and applying the chosen font to a window's controls.
''' </summary>
Partial Module DatabaseUpdater

    ''' <summary>
    ''' Closing a record window shows the selection dialog (ShowSelectionDialog) only while this is
    ''' True; a window that finds it False sets it and skips the dialog once.
    ''' </summary>
    Public ReturnToSelection As Boolean

    ''' <summary>Whether the windows show their camera icon that plays the help film.</summary>
    Public show4WegweiserFilm As Boolean

    ''' <summary>
    ''' Checks an inspection interval as typed: empty or a whole number of at least 0 passes. Otherwise
    ''' message tells why and the result is False; the caller shows it and keeps the focus there.
    ''' </summary>
    Public Function CheckInput(ByVal text As String, ByRef message As String) As Boolean
        Dim value As Integer
        If text Is Nothing OrElse text.Trim() = "" Then Return True
        If Integer.TryParse(text.Trim(), value) AndAlso value >= 0 Then Return True
        message = "Das Intervall ist eine ganze Zahl (Tage, Monate, Jahre)!"
        Return False
    End Function

    Partial Public Class ControlHighlighter

        ''' <summary>
        ''' Gives every control of the collection, and the controls inside it, the program's standard
        ''' font (lorreVel.modShared.gFntStd), as after the user picked another one.
        ''' </summary>
        Shared Sub ApplyFont(ByVal controls As Control.ControlCollection)
            For Each ctl As Control In controls
                ctl.Font = lorreVel.modShared.gFntStd
                If ctl.HasChildren Then ApplyFont(ctl.Controls)
            Next
        End Sub

    End Class

End Module
