Imports Wegweiser

''' <summary>
''' The SiGePlan alternative and direct windows, the module editors and the inspection window, opened
''' the way the program opens them. No company database is here, so loading ends at that host and the
''' window shows its own message; the tests close every modal window that comes up and note it.
''' </summary>
Public Class SiGePlanAlternativeDirectTests

    ''' <summary>
    ''' The sizes the start sets (icon size 32 as ApplyUiScale describes it, picture offsets) and the
    ''' scale from the screen (400 = 1.0); the windows size their buttons and pictures by them.
    ''' </summary>
    Public Sub New()
        SetStartScale()
    End Sub

    <Fact>
    Public Sub Module_editor_opens_with_its_tree_and_the_toolbar_its_code_wires()
        Using closer As New ModalCloser, frm As New frmSigeModuleditor
            ShowAndSettle(frm)
            Assert.True(frm.Visible, String.Join(" | ", closer.Seen))
            Assert.True(frm.ModuleTree.Visible)
            Assert.True(frm.ExtraMenuStrip.Items.Contains(frm.ReloadTreeButton))
        End Using
    End Sub

    <Fact>
    Public Sub Classic_2_module_editor_opens_with_its_tree_and_the_toolbar_its_code_wires()
        Using closer As New ModalCloser, frm As New frmSigeCL2Moduleditor
            ShowAndSettle(frm)
            Assert.True(frm.Visible, String.Join(" | ", closer.Seen))
            Assert.True(frm.ModuleTree.Visible)
            Assert.True(frm.ExtraMenuStrip.Items.Contains(frm.LoadDataButton))
        End Using
    End Sub

    <Fact>
    Public Sub Classic_2_module_list_tip_names_the_row_under_the_pointer()
        Using closer As New ModalCloser, frm As New frmSigeCL2Moduleditor
            ShowAndSettle(frm)
            frm.ModuleListBox.Items.AddRange({New AppGlobals.ComboItem(1, "Erste"), New AppGlobals.ComboItem(2, "Zweite")})
            ' The pointer in the lower half of the first row.
            Dim move As New MouseEventArgs(MouseButtons.None, 0, 5, frm.ModuleListBox.ItemHeight * 3 \ 4, 0)
            GetType(Control).GetMethod("OnMouseMove", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.ModuleListBox, {move})
            Assert.Equal("Erste", frm.HelpToolTip.GetToolTip(frm.ModuleListBox))
        End Using
    End Sub

    <Fact>
    Public Sub Module_choice_opens_as_the_editor_opens_it()
        Using closer As New ModalCloser, dlg As New frmSigeModulEin
            dlg.Text = "Kapitel"
            dlg.TitleLabel.Text = "Kapitel"
            ShowAndSettle(dlg)
            Assert.True(dlg.Visible, String.Join(" | ", closer.Seen))
            Assert.True(dlg.FreeModuleComboBox.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub Field_value_dialog_opens_as_the_inspection_window_opens_it()
        Using closer As New ModalCloser, dlg As New frmSigeDirFeldwert
            dlg.elternForm = frmSigeDirFeldwert.Elternformular.SiGeDir
            dlg.Dokuspalte = frmSigeDirFeldwert.Spaltennamen.Erstellung
            dlg.begPro = True
            ShowAndSettle(dlg)
            Assert.True(dlg.RtfAktuell.Visible)
            Assert.True(dlg.CtlDreiButtons.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub Coordinator_picker_opens_as_the_plan_tree_opens_it()
        Using closer As New ModalCloser, dlg As New frmSigeDirFldKoo
            ShowAndSettle(dlg)
            Assert.True(dlg.TextEditor.Visible)
            Assert.Same(dlg.ButtonPanel.btnOK, dlg.AcceptButton)
        End Using
    End Sub

    ''' <summary>The classic-or-alternative question answers 0, 1 or 3 by its buttons and 2 when closed otherwise.</summary>
    <Theory>
    <InlineData(1, 0)>
    <InlineData(2, 1)>
    <InlineData(3, 3)>
    <InlineData(0, 2)>
    Public Sub Classic_or_alternative_answers_by_the_button_pressed(button As Integer, expected As Integer)
        Using dlg As New frmSigeoderAlter
            ShowAndSettle(dlg)
            Select Case button
                Case 1 : dlg.ClassicButton.PerformClick()
                Case 2 : dlg.AlternativeButton.PerformClick()
                Case 3 : dlg.AbortButton.PerformClick()
                Case Else : dlg.Close()
            End Select
            Settle()
            Assert.Equal(expected, dlg.iClassicoderALter)
        End Using
    End Sub

    ''' <summary>The delete question sets whether duplicates are allowed; the box switches the question off.</summary>
    <Theory>
    <InlineData(True, True)>
    <InlineData(False, False)>
    Public Sub Delete_question_sets_the_answer_and_the_box_turns_it_off(yes As Boolean, tick As Boolean)
        AppGlobals.TableNames.ConfirmOnExit = True
        Using closer As New ModalCloser, dlg As New frmSigeClsGefLoesch
            ShowAndSettle(dlg)
            dlg.SaveCheckBox.Checked = tick
            If yes Then dlg.YesButton.PerformClick() Else dlg.NoButton.PerformClick()
            Settle()
            Assert.Equal(yes, AppGlobals.TableNames.AllowDuplicateEntries)
            Assert.Equal(Not tick, AppGlobals.TableNames.ConfirmOnExit)
        End Using
        AppGlobals.TableNames.ConfirmOnExit = True
    End Sub

    <Fact>
    Public Sub Direct_plan_opens_from_the_main_window_with_its_four_views()
        Using closer As New ModalCloser, frm As New frmSigeDirektstart
            frm.OrgRecht = 3
            frm.ObjID = -1
            ShowAndSettle(frm)
            Dim kinds = frm.MdiChildren.Select(Function(c) c.GetType().Name).ToList()
            Assert.True(frm.Visible, String.Join(" | ", closer.Seen))
            Assert.True(kinds.SequenceEqual({"frmSiGeDirektKopf", "frmSigeDirKoord", "frmSigeDirDoku", "BeginProcessForm"}), String.Join(", ", kinds) & " / " & String.Join(" | ", closer.Seen))
        End Using
    End Sub

    ''' <summary>The inspection window as the overview creates it for inspection 7 (frmUeber's OpenSelectedRecord).</summary>
    Private Shared Function InspectionAsTheOverviewCreatesIt() As BeginProcessForm
        Return New BeginProcessForm With {.HauptNr = 7, .BegartPara = 1, .Hauptname = "frmUeber", .PermissionLevel = 2, .meShow = False}
    End Function

    <Fact>
    Public Sub Inspection_opens_as_the_overview_opens_it()
        Using closer As New ModalCloser, frm As BeginProcessForm = Shown(InspectionAsTheOverviewCreatesIt())
            Assert.True(frm.Visible, String.Join(" | ", closer.Seen))
            Assert.NotNull(FindControl(frm, "DataGrid"))
            Assert.True(frm.PairButtons.Visible)
        End Using
    End Sub

    ''' <summary>
    ''' OK saves the changes first. Here the save cannot reach the company database: the error is reported and the
    ''' window stays open with its changes, rather than closing and dropping them.
    ''' </summary>
    <Fact>
    Public Sub Inspection_stays_open_with_its_changes_when_the_save_fails()
        Using closer As New ModalCloser, frm As BeginProcessForm = Shown(InspectionAsTheOverviewCreatesIt())
            frm.PairButtons.HasChanged = True

            frm.PairButtons.btnOK.PerformClick()

            Assert.True(frm.Visible, String.Join(" | ", closer.Seen))
            Assert.True(frm.PairButtons.HasChanged)
        End Using
    End Sub

    ''' <summary>
    ''' The measure fill holds the grid's drawing while it adds rows. A fill that fails (here
    ''' nothing is selected) is reported and lets the grid lay out and draw again.
    ''' </summary>
    <Fact>
    Public Sub Inspection_grid_draws_again_after_a_failed_measure_fill()
        Using closer As New ModalCloser, frm As BeginProcessForm = Shown(InspectionAsTheOverviewCreatesIt())
            Dim grid As Control = FindControl(frm, "DataGrid")
            closer.Seen.Clear()

            GetType(BeginProcessForm).GetMethod("FillMeasureGrid", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, New Object() {False})
            Dim probe As New Panel With {.Dock = DockStyle.Fill}
            grid.Controls.Add(probe)
            grid.PerformLayout()

            Assert.NotEmpty(closer.Seen)
            Assert.Equal(grid.ClientSize, probe.Size)
        End Using
    End Sub

    <Fact>
    Public Sub Alternative_plan_opens_from_the_overview_and_answers_for_a_plan_it_cannot_find()
        Using closer As New ModalCloser, frm As New frmSigeAlternativeStart
            frm.ObjID = 5
            frm.ObjAction = 2
            ' The plan is read from the company database, which is not here: the window says the
            ' plan no longer exists and closes; its closing releases the plan there too and ends
            ' at that host.
            Try
                ShowAndSettle(frm)
            Catch ex As NullReferenceException
            End Try
            Assert.Contains(closer.Seen, Function(s) s.StartsWith("MessageBoxForm"))
        End Using
    End Sub

    <Fact>
    Public Sub Alternative_plan_parts_open_in_their_host_as_the_start_creates_them()
        Using closer As New ModalCloser, host As New Form With {.IsMdiContainer = True}
            ShowAndSettle(host)
            Dim seldario As New frmSigeSeldarioAlternative(5, 2) With {.MdiParent = host}
            seldario.Show()
            seldario.Allesladen()
            Dim sige As New frmSiGeAlternativTeil1(5, 2) With {.MdiParent = host}
            sige.Show()
            Dim teil2 As New frmSiGeAlternativTeil2(5, 2) With {.MdiParent = host}
            teil2.Show()
            Settle()
            Assert.True(seldario.PanelTimeline.Visible And seldario.ContentPanel.Visible)
            Assert.True(sige._structureTreeView.Visible)
            Assert.Same(sige._structureTreeView, sige.NodeTreeView)
            Assert.True(teil2.SelectionBox.Visible And teil2.FooterPanel.Visible)
        End Using
    End Sub

    ''' <summary>The link question answers 1 (take over) or 2 (adapt); the box keeps the answer for later links.</summary>
    <Theory>
    <InlineData(True, False, 1, 0)>
    <InlineData(False, False, 2, 0)>
    <InlineData(True, True, 1, 1)>
    Public Sub Link_question_answers_and_remembers(takeOver As Boolean, remember As Boolean, answer As Integer, kept As Integer)
        AppGlobals.TableNames.ReportColumnCount = 0
        Using closer As New ModalCloser, dlg As New frmSigeAltVerknuepfung
            ShowAndSettle(dlg)
            dlg.NichtMehrFragenBox.Checked = remember
            If takeOver Then dlg.UebernehmenButton.PerformClick() Else dlg.AnpassenButton.PerformClick()
            Settle()
            Assert.Equal(answer, AppGlobals.TableNames.ReportRowCount)
            Assert.Equal(kept, AppGlobals.TableNames.ReportColumnCount)
        End Using
        AppGlobals.TableNames.ReportColumnCount = 0
    End Sub

    ''' <summary>SiGePlan direct highlights the menu item of the view that becomes active (TabIndex dispatch).</summary>
    <Fact>
    Public Sub Direct_plan_highlights_the_active_view()
        Using closer As New ModalCloser, frm As New frmSigeDirektstart
            frm.OrgRecht = 3
            frm.ObjID = -1
            ShowAndSettle(frm)
            Dim koord = frm.MdiChildren.OfType(Of frmSigeDirKoord)().Single()
            koord.Activate()
            Settle()
            Assert.Equal(Color.FromKnownColor(KnownColor.ControlLight), frm.SigeDirKoordMenuItem.BackColor)
            Assert.Equal(Color.FromKnownColor(KnownColor.Control), frm.PlanKopfMenuItem.BackColor)
        End Using
    End Sub

End Class
