''' <summary>
''' The tree's "Eigenschaften" opens the selected unit in its editor, frmOrgaEinheit. frmMain is
''' opened and loaded as the start opens it; without a company database the editor's load ends
''' there with its own message, which the test closes with the editor.
''' </summary>
Public Class frmMainTreeNodeTests
    Inherits GermanStartTests

    <Fact>
    Public Sub Eigenschaften_on_a_tree_node_opens_the_unit_editor()
        Using closer As New ModalCloser, main As frmMain = OpenMain()
            Dim unit As TreeNode = main.NavigationTree.Nodes.Add("8", "Betrieb")
            unit.Tag = "8"
            main.NavigationTree.SelectedNode = unit
            closer.Seen.Clear()

            main.mnuEigenschaften.PerformClick()
            Assert.Contains(closer.Seen, Function(s) s.StartsWith("frmOrgaEinheit"))
        End Using
    End Sub

    ''' <summary>A functions button opens the functions of the selected unit; with no unit selected it opens nothing.</summary>
    <Fact>
    Public Sub Functions_button_opens_the_selected_units_functions_and_nothing_without_a_unit()
        Dim click = GetType(Button).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Using closer As New ModalCloser, main As frmMain = OpenMain()
            main.NavigationTree.SelectedNode = Nothing
            closer.Seen.Clear()

            click.Invoke(main.btnFunktionenQuali, New Object() {EventArgs.Empty})
            Settle()
            Assert.Empty(closer.Seen)

            Dim unit As TreeNode = main.NavigationTree.Nodes.Add("8", "Betrieb")
            unit.Tag = "8"
            main.NavigationTree.SelectedNode = unit
            click.Invoke(main.btnFunktionenQuali, New Object() {EventArgs.Empty})
            Settle()
            Assert.Contains(closer.Seen, Function(s) s.StartsWith("frmMAFunktionzuOE"))
        End Using
    End Sub

End Class
