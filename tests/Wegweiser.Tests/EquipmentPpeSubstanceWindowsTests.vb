Imports Wegweiser

''' <summary>
''' The work equipment, PPE and hazardous substance windows, opened the way the program opens them:
''' the editors as the main window and the overview create them, the inspection dialogs through
''' the buttons of the equipment window. No company database is here, so loading ends at that host
''' and the window shows its own message; the tests close every modal window that comes up and note
''' its caption.
''' </summary>
Public Class EquipmentPpeSubstanceWindowsTests

    ''' <summary>The program sets its screen scale at start (the splash), before any window opens.</summary>
    Public Sub New()
        SetStartScale()
    End Sub

    <Fact>
    Public Sub Arbeitsmittel_opens_from_the_main_window_with_the_org_units()
        Using closer As New ModalCloser, frm As New frmArbeitsmittel("12;40")
            frm.ObjID = Nothing
            frm.ObjAction = 1
            ShowAndSettle(frm)
            Assert.True(frm.Visible)
            Assert.NotNull(FindControl(frm, "btnPruefungNeu"))
            Assert.NotNull(FindControl(frm, "lowerGrid"))
            Assert.True(frm.MainGrid.Visible)
        End Using
    End Sub

    ''' <summary>The designer's binding of the window position no longer stops the window (PsaForm.Designer).</summary>
    <Fact>
    Public Sub PsaForm_opens_from_the_main_window_with_the_org_units()
        Using closer As New ModalCloser, frm As New PsaForm("12")
            frm.ObjID = Nothing
            frm.ObjAction = 1
            ShowAndSettle(frm)
            Assert.True(frm.Visible)
            Assert.NotNull(FindControl(frm, "PsaGrid"))
            Assert.NotNull(FindControl(frm, "PsaEditButton"))
        End Using
    End Sub

    <Fact>
    Public Sub Gefahrstoff_opens_from_the_main_window_with_the_org_unit()
        Using closer As New ModalCloser, frm As New frmGefahrstoff("12")
            frm.ObjID = Nothing
            ShowAndSettle(frm)
            Assert.True(frm.Visible)
            Assert.NotNull(FindControl(frm, "DocumentsButton"))
            Assert.Same(frm.DetailsTabPage, frm.MainTabControl.SelectedTab)
        End Using
    End Sub

    ''' <summary>
    ''' Files dropped on a substance are filed under its ID, so a new substance is saved first when the
    ''' user agrees. A save that gives it no ID (here no company database) refuses the drop.
    ''' </summary>
    <Fact>
    Public Sub Gefahrstoff_refuses_dropped_files_when_saving_the_new_substance_fails()
        Using answerer As New YesAnswerer, frm As New frmGefahrstoff("12")
            frm.ObjID = Nothing
            ShowAndSettle(frm)
            Dim drag As New DragEventArgs(New DataObject(DataFormats.FileDrop, New String() {"/tmp/Datenblatt.pdf"}), 0, 0, 0, DragDropEffects.All, DragDropEffects.None)

            GetType(Control).GetMethod("OnDragEnter", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.DropTargetButton, New Object() {drag})

            Assert.Null(frm.ObjID)
            Assert.Equal(DragDropEffects.None, drag.Effect)
        End Using
    End Sub

    ''' <summary>The inspection types as the overview creates them for a new entry (frmUeber.NewEntry): the
    ''' font binding and the stored window size let them open at a usable size.</summary>
    <Theory>
    <InlineData(GetType(frmArbeitsmittelpruefung))>
    <InlineData(GetType(frmPSApruefung))>
    Public Sub Inspection_types_open_from_the_overview(type As Type)
        Using closer As New ModalCloser, frm As Form = CType(Activator.CreateInstance(type), Form)
            CObj(frm).ObjID = Nothing
            CObj(frm).ObjAction = 1
            ShowAndSettle(frm)
            Assert.True(frm.Visible)
            Assert.InRange(frm.Height, frm.MinimumSize.Height, frm.MaximumSize.Height)
            Assert.True(FindControl(frm, "lvNamen").Visible)
        End Using
    End Sub

    ''' <summary>The interval of an inspection type is a whole number: leaving the box with another
    ''' value shows the reason and keeps the focus there.</summary>
    <Fact>
    Public Sub Inspection_type_keeps_the_focus_on_an_interval_that_is_no_whole_number()
        Using closer As New ModalCloser, frm As New frmArbeitsmittelpruefung
            frm.ObjID = Nothing
            frm.ObjAction = 1
            ShowAndSettle(frm)
            frm.IntervalCheckBox.Checked = True
            frm.IntervalBox.Focus()
            frm.IntervalBox.Text = "3,5"
            closer.Seen.Clear()
            frm.TestNameBox.Focus()
            ShowAndSettle(frm)
            Assert.Contains(closer.Seen, Function(s) s.StartsWith("MessageBoxForm:"))
            Assert.True(frm.IntervalBox.Focused)
        End Using
    End Sub

    ''' <summary>The quantity editor as the main window opens it after a substance was saved (frmMain.EditAndDelete).</summary>
    <Fact>
    Public Sub GefahrstoffMenge_opens_after_the_substance()
        Using closer As New ModalCloser, frm As New frmGefahrstoffMenge
            frm.ObjAction = 2
            frm.ObjID = "5"
            frm.UorgZugeordnet = 12
            ShowAndSettle(frm)
            Assert.True(frm.Visible)
            Assert.NotNull(FindControl(frm, "txtMenge"))
        End Using
    End Sub

    ''' <summary>An existing equipment record opens its inspection dialogs from its buttons; the
    ''' assignment button opens the selection list.</summary>
    <Theory>
    <InlineData("btnPruefungNeu", "frmPruefgNu")>
    <InlineData("bottomNewButton", "frmPruefgBp")>
    <InlineData("btnPruefTermin", "frmPruefTerminAuswahl")>
    <InlineData("btnAddPruef", "frmUeber")>
    Public Sub Arbeitsmittel_opens_its_inspection_dialogs(button As String, dialog As String)
        Using closer As New ModalCloser, frm As New frmArbeitsmittel("")
            frm.ObjID = "5"
            frm.ObjAction = 2
            ShowAndSettle(frm)
            closer.Seen.Clear()
            CType(FindControl(frm, button), Button).PerformClick()
            Assert.Contains(closer.Seen, Function(s) s.StartsWith(dialog & ":"))
        End Using
    End Sub

    ''' <summary>The new inspection dialog as the equipment window opens it: the button that puts the
    ''' old values back reloads them and leaves the dialog open.</summary>
    <Fact>
    Public Sub Inspection_dialog_stays_open_when_the_old_values_are_put_back()
        Using closer As New ModalCloser, frm As New frmPruefgNu
            frm.ArbeitsmittelID = "5"
            ShowAndSettle(frm)
            frm.ActionButtons.btnCancel.PerformClick()
            ShowAndSettle(frm)
            Assert.False(frm.IsDisposed)
            Assert.True(frm.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub PsaForm_assigns_inspections_from_the_selection_list()
        Using closer As New ModalCloser, frm As New PsaForm("")
            frm.ObjID = "5"
            frm.ObjAction = 2
            ShowAndSettle(frm)
            closer.Seen.Clear()
            CType(FindControl(frm, "btnAddPruef"), Button).PerformClick()
            Assert.Contains(closer.Seen, Function(s) s.StartsWith("frmUeber:"))
        End Using
    End Sub

    ''' <summary>The inspection obligation dialog as the equipment window sets it up (ShowInspectionForm):
    ''' its record is in the company database, so it shows its own message and closes.</summary>
    <Fact>
    Public Sub ArbPruefZwng_opens_for_an_inspection_obligation()
        Using closer As New ModalCloser, frm As New frmArbPruefZwng
            frm.bVonTermine = False
            frm.ID = 317
            frm.PrmSt = 2
            ShowAndSettle(frm)
            Assert.Contains(closer.Seen, Function(s) s.StartsWith("MessageBoxForm:"))
            Assert.False(frm.Visible)
        End Using
    End Sub

    ''' <summary>frmArbPruefZwng is frmPruefgBp under its older names: the appointment key and the
    ''' equipment/PPE switch are the same values.</summary>
    <Fact>
    Public Sub ArbPruefZwng_maps_its_names_onto_the_inspection_dialog()
        Using frm As New frmArbPruefZwng
            Assert.False(frm.bPsa)
            Assert.True(frm.bAmType)
            frm.ID = 317
            frm.bAmType = False
            Assert.Equal("317", frm.TerminID)
            Assert.True(frm.bPsa)
            Assert.Equal(317, frm.ID)
        End Using
    End Sub

End Class
