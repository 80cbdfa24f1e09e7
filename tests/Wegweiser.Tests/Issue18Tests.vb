Imports Wegweiser

''' <summary>
''' The SiGePlan alternative and direct windows, the module editors and the inspection window, opened
''' the way the program opens them. No company database is here, so loading ends at that host and the
''' window shows its own message; the tests close every modal window that comes up and note it.
''' </summary>
Public Class Issue18Tests

    ''' <summary>Closes each modal window (message boxes, dialogs) and notes its type and caption.</summary>
    Private NotInheritable Class ModalCloser
        Implements IDisposable
        Private WithEvents _timer As New Timer With {.Interval = 30}
        Public ReadOnly Seen As New List(Of String)
        Public Sub New()
            _timer.Start()
        End Sub
        Private Sub Tick(sender As Object, e As EventArgs) Handles _timer.Tick
            For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                If frm.Modal Then
                    Seen.Add(frm.GetType().Name & ": " & frm.Text)
                    frm.Close()
                End If
            Next
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            _timer.Stop()
            _timer.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' The sizes the start sets (icon size 32 as ApplyUiScale describes it, picture offsets) and the
    ''' scale from the screen (400 = 1.0); the windows size their buttons and pictures by them.
    ''' </summary>
    Public Sub New()
        DatabaseUpdater.BaseIconSize = 32
        DatabaseUpdater.BaseOffsetX = 48
        DatabaseUpdater.BaseOffsetY = 48
        DatabaseUpdater.ApplyUiScale(400)
    End Sub

    Private Shared Function FindControl(parent As Control, name As String) As Control
        Return parent.Controls.Find(name, True).FirstOrDefault()
    End Function

    Private Shared Sub ShowAndSettle(frm As Form)
        frm.Show()
        Settle()
    End Sub

    Private Shared Sub Settle()
        For i As Integer = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Next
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

    <Fact>
    Public Sub Inspection_opens_as_the_overview_opens_it()
        Using closer As New ModalCloser, frm As New BeginProcessForm
            frm.HauptNr = 7
            frm.BegartPara = 1
            frm.Hauptname = "frmUeber"
            frm.PermissionLevel = 2
            frm.meShow = False
            ShowAndSettle(frm)
            Assert.True(frm.Visible, String.Join(" | ", closer.Seen))
            Assert.NotNull(FindControl(frm, "DataGrid"))
            Assert.True(frm.PairButtons.Visible)
        End Using
    End Sub

End Class
