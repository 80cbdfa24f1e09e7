Imports Wegweiser

''' <summary>
''' The assignment window as the hazard assessment's module choice opens it
''' (HazardAssessmentActions.EditModuleSelection): the modules of the standard and the company
''' database to choose, the assessment's modules checked, and the new picks handed back.
''' </summary>
Public Class frmMAFunktionzuOETests

    ''' <summary>
    ''' Notes the checked entries once the dialog shows, checks the last (the company's module) and
    ''' clicks OK; a dialog without entries and any other modal window (a message) are closed.
    ''' </summary>
    Private NotInheritable Class ModuleChoice
        Inherits ModalTimer
        Public Checked As New List(Of String)
        Protected Overrides Sub Tick()
            For Each frm As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.Visible).ToList()
                Dim dlg = TryCast(frm, frmMAFunktionzuOE)
                If dlg Is Nothing OrElse dlg.AssignmentList.Items.Count = 0 Then frm.Close() : Continue For
                Checked.AddRange(dlg.AssignmentList.CheckedItems.Cast(Of Object).Select(Function(i) i.ToString))
                dlg.AssignmentList.SetItemChecked(dlg.AssignmentList.Items.Count - 1, True)
                dlg.OkButton.PerformClick()
            Next
        End Sub
    End Class

    <Fact>
    Public Sub The_module_choice_lists_both_databases_modules_and_hands_back_the_new_pick()
        Dim fdb = AppGlobals.FDB, standard = AppGlobals.SecondaryConnection
        Using standardDb As New RecordingDatabase("CREATE TABLE GBUTAB (GBUTab_Nr INTEGER, Bez TEXT)", "INSERT INTO GBUTAB VALUES (4, 'Lärm'), (5, 'Staub')"),
              firmaDb As New RecordingDatabase("CREATE TABLE GBUTAB (GBUTab_Nr INTEGER, Bez TEXT)", "INSERT INTO GBUTAB VALUES (1, 'Eigenes Modul')")
            AppGlobals.SecondaryConnection = standardDb.Verbindung()
            AppGlobals.FDB = firmaDb.Verbindung()
            Try
                Dim module_ As New Dictionary(Of String, String)
                Using choice As New ModuleChoice
                    HazardAssessmentActions.EditModuleSelection(New List(Of String) From {"4°0"}, module_, "GB Lager")
                    Assert.Equal({"Lärm"}, choice.Checked)
                End Using
                Assert.Equal({New KeyValuePair(Of String, String)("1°1", "Eigenes Modul")}, module_.ToArray())
            Finally
                AppGlobals.FDB = fdb
                AppGlobals.SecondaryConnection = standard
            End Try
        End Using
    End Sub

End Class
