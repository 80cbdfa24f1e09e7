Imports Wegweiser

''' <summary>
''' The employee, qualification, training and instruction windows, opened the way the program
''' opens them (PrintHelpers.OpenEditorForTab, frmUeber's editors, the parent windows). No company
''' database is here, so loading ends at that host and the window shows its own message; the tests
''' close every modal window that comes up. Then the rules the windows rest on that need no database.
''' </summary>
Public Class EmployeeTrainingWindowsTests

    ''' <summary>
    ''' The start sets the screen scale and the sizes the windows scale by (the splash does it first).
    ''' The windows open in the state before a company database is resolved: the start tests leave
    ''' it resolved without one, which gives no rights and the rights check closes the window.
    ''' </summary>
    Public Sub New()
        SetStartScale()
        DatabaseUpdater.AlreadyResolved = False
    End Sub

    ''' <summary>Creates the window as its caller does and names a control it must show.</summary>
    Private Shared Function OpenAsTheProgramDoes(fenster As String, ByRef steuerelement As Control) As Form
        Select Case fenster
            Case "frmMitarbeiter_II"          ' PrintHelpers.OpenEditorForTab, new employee of an org unit
                Dim f As New frmMitarbeiter_II("12")
                f.OrgRecht = 2 : f.ObjAction = 1 : f.ObjID = Nothing
                steuerelement = f.MainTabControl : Return f
            Case "frmSchulungen"              ' PrintHelpers.OpenEditorForTab
                Dim f As New frmSchulungen
                f.ParameterState = 2 : f.ObjAction = 1 : f.ObjID = Nothing
                steuerelement = f.SessionGrid : Return f
            Case "frmUnterweisung"            ' PrintHelpers.OpenEditorForTab
                Dim f As New frmUnterweisung
                f.Mode = 2 : f.ObjAction = 1 : f.ObjID = Nothing
                steuerelement = f.EntriesGrid : Return f
            Case "frmMitarbeiterQuali"        ' frmMitarbeiter_II.EditQuali
                Dim f As New frmMitarbeiterQuali
                f.intPersId = 7 : f.intQualinr = 3 : f.strMAName = "Muster, Max"
                steuerelement = f.TrainingGrid : Return f
            Case "frmMitarbeiterUNachweis"    ' frmMitarbeiter_II.OpenUnachweisDialog
                Dim f As New frmMitarbeiterUNachweis
                f.intUNr = 3 : f.intPersId = 7 : f.strMAName = "Muster Max"
                steuerelement = f.ButtonBar : Return f
            Case "frmMaFunktionen"            ' frmMitarbeiter_II.EditAssignment
                Dim f As New frmMaFunktionen With {.ObjId = 4, .persId = 7, .PrmSt = 2}
                steuerelement = f.JvCboNavII1_ : Return f
            Case "frmPersonaleinsatz"         ' frmUeber's new staff deployment
                Dim f As New frmPersonaleinsatz
                f.ObjID = Nothing : f.ObjAction = 1
                steuerelement = f.JvCboNavII1 : Return f
            Case "frmQualiZuweisen"           ' frmMain.ShowChoiceDialog
                Dim f As New frmQualiZuweisen
                f.Label = "Erste Hilfe" : f.frmUsage = 1
                steuerelement = f.DescriptionLabel : Return f
            Case "frmAmvUntersuchung"         ' frmUeber's new check-up
                Dim f As New frmAmvUntersuchung
                f.bVorsorge = True : f.ObjID = Nothing : f.ObjAction = 1
                steuerelement = f.JvCboNavII1 : Return f
            Case "frmAmvMaZuordng"            ' frmMain's staff-to-check-up dialog
                Dim f As New frmAmvMaZuordng
                steuerelement = f.NamesGrid : Return f
            Case "frmAmvVorKarteiMaLoeschen"  ' frmMitarbeiter_II.DeleteKarteiEntries
                Dim f As New frmAmvVorKarteiMaLoeschen
                f.Labname.Text = "-> Muster, Max"
                steuerelement = f.PrintCheckBox : Return f
            Case "frmBedarf"                  ' frmUeber's due list
                Dim f As New frmBedarf
                f.bOverview = True : f.SortSpalte = "" : f.LiPers.Add(7)
                steuerelement = f.MainGrid : Return f
            Case "frmAmvUngGrp", "frmQualifikation", "frmSchulungsort", "frmUnterwNachweis"   ' frmUeber's new master data
                Dim f As Form = CType(Activator.CreateInstance(GetType(frmQualifikation).Assembly.GetType("Wegweiser." & fenster)), Form)
                steuerelement = f.Controls("NameBox") : Return f
            Case "frmAmvVorKartei"            ' frmMitarbeiter_II.OpenKarteiEntry
                Dim f As New frmAmvVorKartei With {.ObjID = Nothing, .ObjAction = 1, .MAName = "Muster, Max", .bVorsorge = True, .PrmSt = 2}
                steuerelement = f.EntryGrid : Return f
            Case "frmQualifVergabe"           ' frmSchulungen.SelectQualifications
                Dim f As New frmQualifVergabe With {.frmType = 1, .intQualiId = 3, .strQuali = "Staplerschein"}
                f.LiTeilnehmer.Add(7)
                steuerelement = f.ParticipantList : Return f
            Case Else                         ' "frmMAFunktionzuOE": the main window's functions of an org unit
                Dim f As New frmMAFunktionzuOE(5, "Bauhof", 2) With {.lblText = "Funktionen"}
                steuerelement = f.AssignmentList : Return f
        End Select
    End Function

    <Theory>
    <InlineData("frmMitarbeiter_II")>
    <InlineData("frmSchulungen")>
    <InlineData("frmUnterweisung")>
    <InlineData("frmMitarbeiterUNachweis")>
    <InlineData("frmPersonaleinsatz")>
    <InlineData("frmQualiZuweisen")>
    <InlineData("frmAmvUntersuchung")>
    <InlineData("frmAmvMaZuordng")>
    <InlineData("frmAmvVorKarteiMaLoeschen")>
    <InlineData("frmBedarf")>
    <InlineData("frmAmvUngGrp")>
    <InlineData("frmQualifikation")>
    <InlineData("frmSchulungsort")>
    <InlineData("frmUnterwNachweis")>
    <InlineData("frmAmvVorKartei")>
    <InlineData("frmQualifVergabe")>
    <InlineData("frmMAFunktionzuOE")>
    Public Sub Window_opens_as_its_caller_opens_it(fenster As String)
        Dim steuerelement As Control = Nothing
        Using closer As New ModalCloser, frm As Form = OpenAsTheProgramDoes(fenster, steuerelement)
            ShowAndSettle(frm)
            Assert.True(frm.Visible, fenster)
            Assert.NotNull(steuerelement)
            Assert.Same(frm, steuerelement.FindForm())
        End Using
    End Sub

    ''' <summary>
    ''' The qualification dialog shows the employee, then its load ends at the company database (its own
    ''' message) and Shown sizes the grid columns only the database's table brings.
    ''' </summary>
    <Fact>
    Public Sub MitarbeiterQuali_shows_the_employee_and_ends_at_the_columns_of_the_database()
        Dim steuerelement As Control = Nothing
        Using closer As New ModalCloser, frm As frmMitarbeiterQuali = CType(OpenAsTheProgramDoes("frmMitarbeiterQuali", steuerelement), frmMitarbeiterQuali)
            Assert.IsType(Of NullReferenceException)(Record.Exception(Sub() ShowAndSettle(frm)))
            Assert.Equal("Muster, Max", frm.TitleLabel.Text)
            Assert.NotEmpty(closer.Seen)
        End Using
    End Sub

    ''' <summary>
    ''' The function status has no catch in its load: the title lookup of the function needs the company
    ''' database, so the error reaches the program's handler and the window closes.
    ''' </summary>
    <Fact>
    Public Sub MaFunktionen_ends_its_load_at_the_database_in_the_program_error_handler()
        Dim fehler As Exception = Nothing
        Dim handler As New Threading.ThreadExceptionEventHandler(Sub(s, e) fehler = e.Exception)
        AddHandler Application.ThreadException, handler
        Try
            Dim steuerelement As Control = Nothing
            Using closer As New ModalCloser, frm As Form = OpenAsTheProgramDoes("frmMaFunktionen", steuerelement)
                ShowAndSettle(frm)
                Assert.IsType(Of NullReferenceException)(fehler)
                Assert.True(frm.IsDisposed)
            End Using
        Finally
            RemoveHandler Application.ThreadException, handler
        End Try
    End Sub

    ''' <summary>A master record needs its name: closing with an empty one saves nothing and the window stays.</summary>
    <Fact>
    Public Sub A_master_record_without_a_name_is_not_saved_and_the_window_stays()
        Using closer As New ModalCloser, frm As New frmSchulungsort
            frm.Text = "Schulungsort"
            ShowAndSettle(frm)
            frm.NameBox.Text = " "
            frm.Schliessen()
            Assert.Equal({"MessageBoxForm: Schulungsort"}, closer.Seen)
            Assert.True(frm.Visible)
            Assert.Null(frm.ObjID)
            Assert.Equal(lorreVel.modShared.colMndFld, frm.NameBox.BackColor)
        End Using
    End Sub

    <Theory>
    <InlineData("Ort B", True, 1)>
    <InlineData("ort b", True, 1)>
    <InlineData("", True, -1)>
    <InlineData("Ort C", False, -1)>
    Public Sub A_list_field_must_hold_one_of_its_entries(text As String, gueltig As Boolean, auswahl As Integer)
        Using closer As New ModalCloser, host As New Form, cbo As New ComboBox
            host.Controls.Add(cbo)
            cbo.Items.AddRange({"Ort A", "Ort B"})
            cbo.Text = text
            Assert.Equal(gueltig, DatabaseUpdater.IsComboSelectionValid(cbo, "Bitte einen Ort wählen"))
            Assert.Equal(auswahl, cbo.SelectedIndex)
        End Using
    End Sub

    <Theory>
    <InlineData("Seldario (2)", "Seldario", " (2)")>
    <InlineData(" Seldario ", "Seldario", "")>
    Public Sub The_category_part_gives_its_bracketed_addition_to_the_name(teil As String, kategorie As String, zusatz As String)
        Dim rest As String = Nothing
        Assert.Equal(kategorie, DatabaseUpdater.SplitString(teil, rest))
        Assert.Equal(zusatz, rest)
    End Sub

    ''' <summary>
    ''' Confirming an instruction first hands its proof to the checked participants. When building
    ''' that hand-over fails (here the participant's flag cell holds no number), the error is
    ''' reported, confirming is blocked (3) and the window is no longer dimmed.
    ''' </summary>
    <Fact>
    Public Sub An_instruction_is_not_confirmed_when_handing_on_its_proof_fails()
        Dim steuerelement As Control = Nothing
        Using closer As New ModalCloser, frm As frmUnterweisung = CType(OpenAsTheProgramDoes("frmUnterweisung", steuerelement), frmUnterweisung)
            ShowAndSettle(frm)
            frm.ObjID = "5"
            frm.DialogButtons.HasChanged = False
            frm.CancelButton.Tag = ResourceStrings.LookupString(366170)
            frm.ModeComboBox.Items.Add(New AppGlobals.ComboItem(4, "Unterweisung"))
            frm.ModeComboBox.SelectedIndex = 0
            frm.EntriesGrid.Rows.Add("Muster, Max", 1)
            closer.Seen.Clear()

            Dim state = GetType(frmUnterweisung).GetMethod("CheckAssignmentState", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, Nothing)

            Assert.NotEmpty(closer.Seen)
            Assert.Equal(3, CInt(state))
            Assert.Empty(frm.OwnedForms)
        End Using
    End Sub

    <Fact>
    Public Sub An_assignment_dialog_for_measures_returns_only_the_checked_participants()
        Using closer As New ModalCloser, dlg As New frmUnterwNachweisVergabe With {.frmType = 1}
            dlg.LiTeilnehmer.AddRange({7, 8, 9})
            ShowAndSettle(dlg)
            dlg.ParticipantList.SetItemChecked(1, False)
            dlg.OkButton.PerformClick()
            Assert.Equal({7, 9}, dlg.selectedIds.ToArray())
            Assert.Equal(DialogResult.OK, dlg.DialogResult)
        End Using
    End Sub

    <Theory>
    <InlineData(True, DialogResult.Yes)>
    <InlineData(False, DialogResult.No)>
    Public Sub Leaving_is_confirmed_or_refused(ja As Boolean, ergebnis As DialogResult)
        Using closer As New ModalCloser, dlg As New frmMitarbeiterLoeschEinzeln
            ShowAndSettle(dlg)
            If ja Then dlg.YesButton.PerformClick() Else dlg.NoButton.PerformClick()
            Assert.Equal(ergebnis, dlg.DialogResult)
        End Using
    End Sub

    <Fact>
    Public Sub Function_assignment_in_read_only_mode_takes_nothing_back()
        Using closer As New ModalCloser, dlg As New frmMAFunktionzuOE(5, "Bauhof", 1)
            dlg.DicNeu.Add("3", "Ersthelfer")
            ShowAndSettle(dlg)
            Assert.False(dlg.OkButton.Enabled)
            Assert.Equal(1, dlg.AssignmentList.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub A_window_name_the_program_has_no_window_for_opens_nothing()
        Dim vorher As Integer = Application.OpenForms.Count
        DatabaseUpdater.StartForm("frmSchTListe")
        Assert.Equal(vorher, Application.OpenForms.Count)
    End Sub

End Class
