Imports lorreVel

''' <summary>
''' The display routines the period buttons, the date pickers and the filters of frmTermine call:
''' the end date follows the chosen period, the list is loaded again, and the number of listed
''' appointments is shown.
''' </summary>
Partial Public Class frmTermine

    ''' <summary>
    ''' The last day of the period of the given unit that starts at start: a day, a week, a month,
    ''' a quarter or a year later, one day less. Nothing for the other units (all, custom), which
    ''' have no end of their own.
    ''' </summary>
    Friend Shared Function PeriodenEnde(ByVal start As Date, ByVal einheit As SettingsStore.TimeSpanUnit) As Date?
        Select Case einheit
            Case SettingsStore.TimeSpanUnit.einTag
                Return start.Date
            Case SettingsStore.TimeSpanUnit.eineWoche
                Return start.Date.AddDays(6)
            Case SettingsStore.TimeSpanUnit.einMonat
                Return start.Date.AddMonths(1).AddDays(-1)
            Case SettingsStore.TimeSpanUnit.einQuartal
                Return start.Date.AddMonths(3).AddDays(-1)
            Case SettingsStore.TimeSpanUnit.einJahr
                Return start.Date.AddYears(1).AddDays(-1)
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Sets the end date to the end of the active period and, with neuLaden, loads the list again.
    ''' </summary>
    Private Sub UpdateView(ByVal neuLaden As Boolean)
        Dim ende As Date? = PeriodenEnde(StartDate.Datum.Value, SettingsStore.TimeSpanValue)
        If ende.HasValue AndAlso ende.Value <= EndDate.Datum.MaxDate Then
            EndDate.Datum.Format = DateTimePickerFormat.Short
            EndDate.Datum.Value = ende.Value
        End If
        If neuLaden Then RefreshAppointments()
    End Sub

    ''' <summary>
    ''' After a date was picked: a new start moves the end along with the active period; a new end
    ''' leaves the fixed periods, so the buttons no longer show one.
    ''' </summary>
    Private Sub SynchronizeDisplay(ByVal startGeaendert As Boolean)
        If startGeaendert Then
            UpdateView(False)
        ElseIf SettingsStore.TimeSpanValue <> SettingsStore.TimeSpanUnit.alles Then
            SettingsStore.TimeSpanValue = SettingsStore.TimeSpanUnit.Custom
            ResetButtonStyles()
        End If
    End Sub

    ''' <summary>Shows how many appointments the list holds.</summary>
    Private Sub UpdateSummary()
        NoteLabel.Text = EntriesGrid.Rows.Count.ToString & " Termine"
    End Sub

End Class
