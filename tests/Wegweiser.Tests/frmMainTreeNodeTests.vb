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

End Class
