' Keyboard handling for the data grids of the employee form. Each handler maps Enter or Alt+B to
' edit or open, Delete or Alt+E to delete, Insert or Alt+H to add, and Ctrl+P or Alt+D to print,
' each gated by an access level for that area. Edit and print need any level above zero, while
' insert and delete need exactly 2. After a change the handler re-fetches that area's day
' appointments through TagesTermine, refreshes their display, reloads its own grid and updates
' control states, in that order. Errors go to the shared error reporter, and a small nested
' ReportItem class holds report settings.
Partial Public Class frmMitarbeiter_II
    Inherits Form

    ''' <summary>
    ''' Reacts only to Return: with a selected row and any positive level it opens the assignment
    ''' editor. It has no Try block, so an exception from EditAssignment leaves this handler
    ''' unhandled, and it reloads nothing afterwards.
    ''' </summary>
    Private Sub PersEinsatzKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Dim accessLevel As Integer = Me.PersEinsatzRight
        Dim SingleGrid As System.Windows.Forms.DataGridView = dgvPersEinsatz
        If e.KeyCode = Keys.Return Then
            If SingleGrid.SelectedRows.Count > 0 AndAlso accessLevel > 0 Then
                EditAssignment()
                SingleGrid.EndEdit()
            End If
            ' Marking Return handled stops the DataGridView's own Return behaviour of moving down
            ' one row, even when no row was selected or the level was 0.
            e.Handled = True
        End If
        ' Only clears the local variable; the grid control itself is untouched.
        SingleGrid = Nothing

    End Sub
    ''' <summary>
    ''' Covers the qualification grid with all four key groups and uses QualiRight as its level,
    ''' where 0 blocks everything, 1 allows edit and print, and 2 also allows insert and delete.
    ''' </summary>
    Private Sub QualifikationKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Dim accessLevel As Integer = Me.QualiRight
        ' Edit and delete always set this, insert only when ApplyQualifications returns True, and
        ' printing never does, so a print does not trigger a reload.
        Dim reload As Boolean = False
        Try
            Dim SingleGrid As System.Windows.Forms.DataGridView = Me.dgvQuali
            ' Because = binds tighter than And and Or, this reads as (KeyCode = Return) Or (Alt
            ' And KeyCode = B). Or does not short-circuit here, but both sides are plain property
            ' reads.
            If e.KeyCode = Keys.Return Or (e.Alt And e.KeyCode = Keys.B) Then
                ' SelectedRows holds only fully selected rows, so a selection of single cells
                ' counts as zero and the edit does not run.
                If SingleGrid.SelectedRows.Count > 0 AndAlso accessLevel > 0 Then
                    EditQuali()
                    reload = True
                    SingleGrid.EndEdit()
                End If
                e.Handled = True
            ElseIf e.KeyCode = Keys.Delete Or (e.Alt And e.KeyCode = Keys.E) Then
                ' Delete needs level exactly 2. For example, at level 1 the key is still swallowed
                ' below, but nothing is deleted and no reload happens.
                If SingleGrid.SelectedRows.Count > 0 AndAlso accessLevel = 2 Then
                    DeleteQualification()
                    reload = True
                    SingleGrid.EndEdit()
                End If
                e.Handled = True
            ElseIf e.KeyCode = Keys.Insert Or (e.Alt And e.KeyCode = Keys.H) Then
                ' Insert needs no selected row, only level 2.
                If accessLevel = 2 Then
                    ' Takes the result as the reload flag, so a False result skips the appointment
                    ' re-fetch and grid reload.
                    reload = ApplyQualifications()
                    SingleGrid.EndEdit()
                End If
                e.Handled = True

            ElseIf (e.KeyCode = Keys.P And e.Control) Or (e.Alt And e.KeyCode = Keys.D) Then
                ' Drucken des aktuellen Datensatzes
                If SingleGrid.SelectedRows.Count > 0 Then
                    If accessLevel > 0 Then
                        ' Parameter 3 = Qualifikation
                        PrintListReport(3)
                        SingleGrid.EndEdit()
                    End If
                End If
                e.Handled = True

            End If
            SingleGrid = Nothing
            If reload Then
                ' Re-reads the day appointments of kind Qualifikation into the qualification
                ' dictionary and counter, using the start, end and lead-time settings for that
                ' area. gTgsTrmAnzeigeSetzen then runs on the freshly fetched data before the grid
                ' is reloaded.
                DatabaseUpdater.TagesTermine.TagesTermineholen(DatabaseUpdater.TagesTermine.DicTQualifH, DatabaseUpdater.TagesTermine.AnzahlTQualifH, My.Settings.TagesQualiAnfang, My.Settings.TagesQualiEnde, My.Settings.TagesQualiVoraus, TerminArt.Qualifikation)
                DatabaseUpdater.TagesTermine.gTgsTrmAnzeigeSetzen()
                LoadQualiGrid()
                UpdateControlStates()
            End If

        Catch ex As Exception
            ' Any exception from the actions or the reload is reported here with a message looked
            ' up by resource id. The key stays handled only if e.Handled had already been set
            ' before the throw.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub
    ' Funktion Unterweisungs-Nachweis
    Private Sub UnterweisungNachweisKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DetailGrid.KeyDown

        ' Same key scheme as the qualification handler, applied to DetailGrid with
        ' UnterweisungRight as the level.
        Dim accessLevel As Integer = Me.UnterweisungRight
        Dim reload As Boolean = False
        Try
            Dim SingleGrid As System.Windows.Forms.DataGridView = DetailGrid
            If e.KeyCode = Keys.Return Or (e.Alt And e.KeyCode = Keys.B) Then
                If SingleGrid.SelectedRows.Count > 0 AndAlso accessLevel > 0 Then
                    EditUNachweis()
                    reload = True
                    SingleGrid.EndEdit()
                End If
                e.Handled = True
            ElseIf e.KeyCode = Keys.Delete Or (e.Alt And e.KeyCode = Keys.E) Then
                If SingleGrid.SelectedRows.Count > 0 AndAlso accessLevel = 2 Then
                    DeleteVerification()
                    reload = True
                    SingleGrid.EndEdit()
                End If
                e.Handled = True
            ElseIf e.KeyCode = Keys.Insert Or (e.Alt And e.KeyCode = Keys.H) Then
                If accessLevel = 2 Then
                    ' The reload depends on ApplyVerifications returning True, matching the
                    ' qualification insert path.
                    reload = ApplyVerifications()
                    SingleGrid.EndEdit()
                End If
                e.Handled = True

            ElseIf (e.KeyCode = Keys.P And e.Control) Or (e.Alt And e.KeyCode = Keys.D) Then
                ' Drucken des aktuellen Datensatzes
                If SingleGrid.SelectedRows.Count > 0 Then
                    If accessLevel > 0 Then
                        ' Parameter 4 = Unterweisungsnachweis
                        PrintListReport(4)
                        SingleGrid.EndEdit()
                    End If
                End If
                e.Handled = True


            End If
            SingleGrid = Nothing
            If reload Then
                ' Re-fetches the appointments of kind UnterwNachweis with the UNW settings, then
                ' refreshes their display before LoadUNachweisGrid so the grid and the appointment
                ' display reflect the same state.
                DatabaseUpdater.TagesTermine.TagesTermineholen(DatabaseUpdater.TagesTermine.DicTUnterweisungH, DatabaseUpdater.TagesTermine.AnzahlTUWNWH, My.Settings.TagesUNWAnfang, My.Settings.TagesUNWEnde, My.Settings.TagesUNWVoraus, TerminArt.UnterwNachweis)
                DatabaseUpdater.TagesTermine.gTgsTrmAnzeigeSetzen()
                LoadUNachweisGrid()
                UpdateControlStates()
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub
    ''' <summary>
    ''' SummaryGrid supports only open (Enter or Alt+B) and print. Delete, Insert and their Alt
    ''' variants are not marked handled, so the grid processes them itself. The level comes from
    ''' QualiRight.
    ''' </summary>
    Private Sub SchulungKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SummaryGrid.KeyDown

        Dim accessLevel As Integer = Me.QualiRight
        Dim reload As Boolean = False
        Try
            Dim SingleGrid As System.Windows.Forms.DataGridView = SummaryGrid
            If e.KeyCode = Keys.Return Or (e.Alt And e.KeyCode = Keys.B) Then
                If SingleGrid.SelectedRows.Count > 0 AndAlso accessLevel > 0 Then
                    openSchulung()
                    reload = True
                    SingleGrid.EndEdit()
                End If
                e.Handled = True
            ElseIf (e.KeyCode = Keys.P And e.Control) Or (e.Alt And e.KeyCode = Keys.D) Then
                ' Drucken des aktuellen Datensatzes
                If SingleGrid.SelectedRows.Count > 0 Then
                    ' Printing here requires only a selected row; no access level is checked.
                    PrintListReport(5)
                    SingleGrid.EndEdit()

                End If
                e.Handled = True

            End If
            SingleGrid = Nothing

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub
    ''' <summary>
    ''' ReviewGrid supports only open and print, with UnterweisungRight gating the open action. As
    ''' in the SummaryGrid handler, print checks only for a selected row.
    ''' </summary>
    Private Sub UnterweisungKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ReviewGrid.KeyDown

        Dim accessLevel As Integer = Me.UnterweisungRight
        Dim reload As Boolean = False
        Try
            Dim SingleGrid As System.Windows.Forms.DataGridView = ReviewGrid
            If e.KeyCode = Keys.Return Or (e.Alt And e.KeyCode = Keys.B) Then
                If SingleGrid.SelectedRows.Count > 0 AndAlso accessLevel > 0 Then
                    openUnterweisung()
                    reload = True
                    SingleGrid.EndEdit()
                End If
                e.Handled = True
            ElseIf (e.KeyCode = Keys.P And e.Control) Or (e.Alt And e.KeyCode = Keys.D) Then
                ' Drucken des aktuellen Datensatzes
                If SingleGrid.SelectedRows.Count > 0 Then
                    ' Parameter 6 = Unterweisung
                    PrintListReport(6)
                    SingleGrid.EndEdit()

                End If
                e.Handled = True

            End If
            SingleGrid = Nothing

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub
    ''' <summary>
    ''' Insert is tested first here, but the key groups never overlap, so the order of the branches
    ''' does not change which action runs.
    ''' </summary>
    Private Sub ArbeitsmittelKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RosterGrid.KeyDown

        Dim accessLevel As Integer = Me.ArbeitsmittelRight
        Dim reload As Boolean = False
        Try
            Dim SingleGrid As System.Windows.Forms.DataGridView = RosterGrid
            If e.KeyCode = Keys.Insert Or (e.Alt And e.KeyCode = Keys.H) Then
                If accessLevel = 2 Then
                    ' Runs with level 2 alone, without a selected row, and always requests a
                    ' reload afterwards.
                    RefreshSecondaryGrid()
                    reload = True
                    SingleGrid.EndEdit()
                End If
                e.Handled = True
            ElseIf e.KeyCode = Keys.Return Or (e.Alt And e.KeyCode = Keys.B) Then
                If SingleGrid.SelectedRows.Count > 0 AndAlso accessLevel > 0 Then
                    EditSelectedEquipmentRow()
                    reload = True
                    SingleGrid.EndEdit()
                End If
                e.Handled = True
            ElseIf e.KeyCode = Keys.Delete Or (e.Alt And e.KeyCode = Keys.E) Then
                If SingleGrid.SelectedRows.Count > 0 AndAlso accessLevel = 2 Then
                    ' Delete on RosterGrid calls DeleteSelectedQuali, and only with a selected row
                    ' and level 2.
                    DeleteSelectedQuali()
                    reload = True
                    SingleGrid.EndEdit()

                End If
                e.Handled = True

            ElseIf (e.KeyCode = Keys.P And e.Control) Or (e.Alt And e.KeyCode = Keys.D) Then
                ' Drucken des aktuellen Datensatzes
                If SingleGrid.SelectedRows.Count > 0 Then
                    If accessLevel > 0 Then
                        ' Parm: .. AMPruefung = True
                        PrintReport(True)
                        SingleGrid.EndEdit()
                    End If
                End If
                e.Handled = True

            End If
            SingleGrid = Nothing

            If reload Then
                ' Re-fetches the appointments of kind Arbeitsmittel with the Abm settings, then
                ' reloads through LoadSecondStatusGrid.
                DatabaseUpdater.TagesTermine.TagesTermineholen(DatabaseUpdater.TagesTermine.DicTAMPruefH, DatabaseUpdater.TagesTermine.AnzahlTAMPruefH, My.Settings.TagesAbmAnfang, My.Settings.TagesAbmEnde, My.Settings.TagesAbmVoraus, TerminArt.Arbeitsmittel)
                DatabaseUpdater.TagesTermine.gTgsTrmAnzeigeSetzen()
                LoadSecondStatusGrid()
                UpdateControlStates()
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub
    ''' <summary>
    ''' Works on dgvMbK with PsaRight as the level. Insert calls RefreshAmvGrid, and the reload at
    ''' the end goes through LoadFirstStatusGrid.
    ''' </summary>
    Private Sub PsaKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Dim accessLevel As Integer = Me.PsaRight
        Dim reload As Boolean = False
        Try
            Dim SingleGrid As System.Windows.Forms.DataGridView = dgvMbK
            If e.KeyCode = Keys.Insert Or (e.Alt And e.KeyCode = Keys.H) Then
                If accessLevel = 2 Then
                    RefreshAmvGrid()
                    reload = True
                    SingleGrid.EndEdit()
                End If
                e.Handled = True

            ElseIf e.KeyCode = Keys.Return Or (e.Alt And e.KeyCode = Keys.B) Then
                If SingleGrid.SelectedRows.Count > 0 AndAlso accessLevel > 0 Then
                    EditPsaEntry()
                    reload = True
                    SingleGrid.EndEdit()
                End If
                e.Handled = True
            ElseIf e.KeyCode = Keys.Delete Or (e.Alt And e.KeyCode = Keys.E) Then
                If SingleGrid.SelectedRows.Count > 0 AndAlso accessLevel = 2 Then
                    DeletePsaEntry()
                    reload = True
                    SingleGrid.EndEdit()
                End If
                e.Handled = True

            ElseIf (e.KeyCode = Keys.P And e.Control) Or (e.Alt And e.KeyCode = Keys.D) Then
                ' Drucken des aktuellen Datensatzes
                If SingleGrid.SelectedRows.Count > 0 Then
                    If accessLevel > 0 Then
                        ' Parm: .. AMPruefung = False
                        PrintReport(False)
                        SingleGrid.EndEdit()
                    End If
                End If
                e.Handled = True

            End If
            SingleGrid = Nothing
            If reload Then
                ' Re-fetches the appointments of kind PersSicherArb with the PSA settings before
                ' the display and grid refresh.
                DatabaseUpdater.TagesTermine.TagesTermineholen(DatabaseUpdater.TagesTermine.DicTPSAH, DatabaseUpdater.TagesTermine.AnzahlTPSAH, My.Settings.TagesPSAAnfang, My.Settings.TagesPSAEnde, My.Settings.TagesPSAVoraus, TerminArt.PersSicherArb)
                DatabaseUpdater.TagesTermine.gTgsTrmAnzeigeSetzen()
                LoadFirstStatusGrid()
                UpdateControlStates()
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub
    ''' <summary>
    ''' Works on ArchiveGrid with VorsorgeRight as the level. Its flag value True is used both when
    ''' opening an entry and when reloading through FillGrid, where the Eignung handler passes False
    ''' to both.
    ''' </summary>
    Private Sub VorsorgeKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ArchiveGrid.KeyDown

        Dim accessLevel As Integer = Me.VorsorgeRight
        Dim reload As Boolean = False
        Try
            Dim SingleGrid As System.Windows.Forms.DataGridView = ArchiveGrid
            If e.KeyCode = Keys.Insert Or (e.Alt And e.KeyCode = Keys.H) Then
                If accessLevel = 2 Then
                    ' Insert on this grid calls ConfirmAndSave and needs no selected row.
                    ConfirmAndSave()
                    reload = True
                    SingleGrid.EndEdit()
                End If
                e.Handled = True
            ElseIf e.KeyCode = Keys.Return Or (e.Alt And e.KeyCode = Keys.B) Then
                If SingleGrid.SelectedRows.Count > 0 AndAlso accessLevel > 0 Then
                    ' Passes True, matching FillGrid(True) in the reload step below.
                    OpenKarteiEntry(True)
                    reload = True
                    SingleGrid.EndEdit()
                End If
                e.Handled = True
            ElseIf e.KeyCode = Keys.Delete Or (e.Alt And e.KeyCode = Keys.E) Then
                If SingleGrid.SelectedRows.Count > 0 AndAlso accessLevel = 2 Then
                    ' The Delete key group calls ValidateAndAddVorsorge here, and only with a
                    ' selected row and level 2.
                    ValidateAndAddVorsorge()
                    reload = True
                    SingleGrid.EndEdit()
                End If
                e.Handled = True

            ElseIf (e.KeyCode = Keys.P And e.Control) Or (e.Alt And e.KeyCode = Keys.D) Then
                ' Drucken des aktuellen Datensatzes
                If SingleGrid.SelectedRows.Count > 0 Then
                    If accessLevel > 0 Then
                        ' Parameter 1 = Vorsorge bei Bheb Gesundheit
                        PrintListReport(1)
                        SingleGrid.EndEdit()
                    End If

                End If
                e.Handled = True
            End If
            SingleGrid = Nothing
            If reload Then
                ' Re-fetches the appointments of kind Vorsorge with the AMVors settings before the
                ' display refresh and FillGrid(True).
                DatabaseUpdater.TagesTermine.TagesTermineholen(DatabaseUpdater.TagesTermine.DicTVorsorgeH, DatabaseUpdater.TagesTermine.AnzahlTVorsorgeH, My.Settings.TagesAMVorsAnfang, My.Settings.TagesAMVorsEnde, My.Settings.TagesAMVorsVoraus, TerminArt.Vorsorge)
                DatabaseUpdater.TagesTermine.gTgsTrmAnzeigeSetzen()
                FillGrid(True)
                UpdateControlStates()
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub
    ''' <summary>
    ''' Mirror of the Vorsorge handler for HistoryGrid, using EignungRight as the level and False
    ''' where that handler passes True.
    ''' </summary>
    Private Sub EignungKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles HistoryGrid.KeyDown

        Dim accessLevel As Integer = Me.EignungRight
        Dim reload As Boolean = False
        Try
            Dim SingleGrid As System.Windows.Forms.DataGridView = HistoryGrid
            If e.KeyCode = Keys.Insert Or (e.Alt And e.KeyCode = Keys.H) Then

                If accessLevel = 2 Then
                    ' Insert on this grid calls ConfirmAndClose and needs only level 2.
                    ConfirmAndClose()
                    reload = True
                    SingleGrid.EndEdit()
                End If
                e.Handled = True
            ElseIf e.KeyCode = Keys.Return Or (e.Alt And e.KeyCode = Keys.B) Then
                If SingleGrid.SelectedRows.Count > 0 AndAlso accessLevel > 0 Then
                    OpenKarteiEntry(False)
                    reload = True
                    SingleGrid.EndEdit()
                End If
                e.Handled = True
            ElseIf e.KeyCode = Keys.Delete Or (e.Alt And e.KeyCode = Keys.E) Then
                If SingleGrid.SelectedRows.Count > 0 AndAlso accessLevel = 2 Then
                    ' The Delete key group calls ValidateAndDeleteEignung with a selected row and
                    ' level 2.
                    ValidateAndDeleteEignung()
                    reload = True
                    SingleGrid.EndEdit()
                End If
                e.Handled = True

            ElseIf (e.KeyCode = Keys.P And e.Control) Or (e.Alt And e.KeyCode = Keys.D) Then
                ' Drucken des aktuellen Datensatzes
                If SingleGrid.SelectedRows.Count > 0 Then
                    If accessLevel > 0 Then
                        ' Parameter 2 = Eignungsuntersuchung
                        PrintListReport(2)
                        SingleGrid.EndEdit()
                    End If

                End If
                e.Handled = True
            End If
            SingleGrid = Nothing
            If reload Then
                ' Re-fetches the appointments of kind Eignu with the Eignu settings, then reloads
                ' through FillGrid(False) so the same method serves both grids.
                DatabaseUpdater.TagesTermine.TagesTermineholen(DatabaseUpdater.TagesTermine.DicTEignuH, DatabaseUpdater.TagesTermine.AnzahlTEignuH, My.Settings.TagesEignuAnfang, My.Settings.TagesEignuEnde, My.Settings.TagesEignuVoraus, TerminArt.Eignu)
                DatabaseUpdater.TagesTermine.gTgsTrmAnzeigeSetzen()
                FillGrid(False)
                UpdateControlStates()
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub
    ''' <summary>
    ''' Plain holder with public fields and an empty constructor. Until a caller assigns them, the
    ''' strings are Nothing, the integers 0 and IsActive False.
    ''' </summary>
    Private Class ReportItem

        Public FilterText As String
        Public FirstRangeDays As Integer
        Public Neu As Integer
        Public Titel As String
        Public Caption As String
        Public IsActive As Boolean

        Sub New()

        End Sub
    End Class
End Class
