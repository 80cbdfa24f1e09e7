Imports System.Globalization
Imports System.Threading

''' <summary>
''' The appointment list's date ordering (clsDatumsVergInGrid, as frmTermine sorts its grid by the
''' start or end column): dates in German notation, cells without a date first.
''' </summary>
Public Class TermineTests

    <Theory>
    <InlineData(SortOrder.Ascending, "|01.02.2024|15.03.2024|03.11.2024")>
    <InlineData(SortOrder.Descending, "03.11.2024|15.03.2024|01.02.2024|")>
    Public Sub DatumsVergleich_orders_the_grid_by_date(order As SortOrder, expected As String)
        Dim saved As CultureInfo = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
        Try
            Using grid As New DataGridView
                grid.Columns.Add("Nr", "Nr")
                grid.Columns.Add("Beginn", "Beginn")
                grid.AllowUserToAddRows = False
                For Each d As String In {"15.03.2024", "03.11.2024", "", "01.02.2024"}
                    grid.Rows.Add(grid.Rows.Count.ToString, d)
                Next
                grid.Sort(New Wegweiser.clsDatumsVergInGrid(order, 1))
                Dim result = String.Join("|", grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value.ToString))
                Assert.Equal(expected, result)
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = saved
        End Try
    End Sub

    ''' <summary>A cell whose text is no date ranks first from either side of the comparison, and two
    ''' such cells count as equal, so the grid's sort gets a consistent order.</summary>
    <Fact>
    Public Sub DatumsVergleich_ranks_unreadable_dates_first_from_either_side()
        Dim saved As CultureInfo = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
        Try
            Using grid As New DataGridView
                grid.Columns.Add("Beginn", "Beginn")
                grid.AllowUserToAddRows = False
                For Each d As String In {"15.03.2024", "offen", "folgt"}
                    grid.Rows.Add(d)
                Next
                Dim vergleich As New Wegweiser.clsDatumsVergInGrid(SortOrder.Ascending, 0)
                Assert.True(vergleich.Compare(grid.Rows(1), grid.Rows(0)) < 0)
                Assert.True(vergleich.Compare(grid.Rows(0), grid.Rows(1)) > 0)
                Assert.Equal(0, vergleich.Compare(grid.Rows(1), grid.Rows(2)))
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = saved
        End Try
    End Sub

    ''' <summary>The documents' reminder that the appointment settings save is there again at the next start.</summary>
    <Fact>
    Public Sub The_document_reminder_is_read_back_at_the_next_start()
        Dim saved As Boolean = Wegweiser.My.Settings.TerminDokumente
        Try
            Using closer As New ModalCloser
                Wegweiser.SettingsStore.DocumentReminder = Not saved
                Wegweiser.SettingsStore.SaveSettings()
                Wegweiser.SettingsStore.DocumentReminder = saved
                Wegweiser.SettingsStore.LoadSettings()
                Assert.Equal(Not saved, Wegweiser.SettingsStore.DocumentReminder)
            End Using
        Finally
            Wegweiser.My.Settings.TerminDokumente = saved
            Wegweiser.My.Settings.Save()
        End Try
    End Sub

    ''' <summary>A database taken off the list of known databases stays off it at the next start.</summary>
    <Fact>
    Public Sub A_removed_database_is_not_read_back_at_the_next_start()
        Dim folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "Datenbanken" & Guid.NewGuid.ToString("N"))).FullName
        Dim kept As String = IO.Path.Combine(folder, "Bau.mdf"), removed As String = IO.Path.Combine(folder, "Lager.mdf")
        IO.File.WriteAllText(kept, "")
        IO.File.WriteAllText(removed, "")
        Dim resolved As Boolean = Wegweiser.DatabaseUpdater.AlreadyResolved, reportTag As String = Wegweiser.AppGlobals.ReportTag
        Dim slots = Enumerable.Range(0, Wegweiser.SettingsStore.MaxDatabases).Select(Function(i) Wegweiser.My.Settings("Datenbank" & i)).ToList()
        Try
            Using closer As New ModalCloser
                Wegweiser.DatabaseUpdater.AlreadyResolved = False
                ' The current database, which the start has set, heads the list.
                Wegweiser.AppGlobals.ReportTag = kept
                Wegweiser.SettingsStore.DatabaseList = New ArrayList From {kept, removed}
                Wegweiser.SettingsStore.SaveSettings()
                Wegweiser.SettingsStore.DatabaseList.Remove(removed)
                Wegweiser.SettingsStore.SaveSettings()

                Wegweiser.SettingsStore.LoadSettings()

                Assert.Empty(closer.Seen)
                Assert.Equal({kept}, Wegweiser.SettingsStore.DatabaseList.Cast(Of String))
            End Using
        Finally
            For i As Integer = 0 To slots.Count - 1
                Wegweiser.My.Settings("Datenbank" & i) = slots(i)
            Next
            Wegweiser.My.Settings.Save()
            Wegweiser.DatabaseUpdater.AlreadyResolved = resolved
            Wegweiser.AppGlobals.ReportTag = reportTag
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

End Class
