Imports System.Reflection
Imports Wegweiser

''' <summary>
''' The main window's tree, context menus, grid and closing reach the routines the code has for
''' them. The window is the program's own frmMain, opened and loaded as the start
''' opens it; no company database is here, so the start's checks and the routines that read the
''' database end at that host with their own messages, which the tests close.
''' </summary>
Public Class frmMainTreeTests
    Inherits GermanStartTests

    ''' <summary>A company root with a unit below it and one below that; tags are the record ids.</summary>
    Private Shared Function AddNodes(ByVal tree As TreeView) As TreeNode
        tree.Nodes.Clear()
        Dim root As TreeNode = tree.Nodes.Add("7", "Firma")
        root.Tag = "7"
        Dim unit As TreeNode = root.Nodes.Add("8", "Betrieb")
        unit.Tag = "8"
        unit.Nodes.Add("9", "Abteilung").Tag = "9"
        Return root
    End Function

    <Fact>
    Public Sub Tree_selection_and_tree_buttons_expand_and_collapse_the_selected_branch()
        Using closer As New ModalCloser, main As frmMain = OpenMain()
            Dim root As TreeNode = AddNodes(main.NavigationTree)
            ' The selection names the node above the tree (the rest of the selection ends here at
            ' the hidden-text stand-in, whose empty texts String.Replace refuses).
            main.NavigationTree.SelectedNode = root
            Assert.Equal("Firma", main.SelectedNodeLabel.Text)

            main.ExpandButton.PerformClick()
            Assert.True(root.Nodes(0).IsExpanded)
            Assert.False(main.ExpandButton.Enabled)
            Assert.True(main.CollapseButton.Enabled)

            main.mnuKnotenreduzieren.PerformClick()
            Assert.False(root.IsExpanded)
            Assert.True(main.ExpandButton.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Context_menus_sit_on_tree_and_grid_and_change_icon_opens_the_icon_choice()
        Using closer As New ModalCloser, main As frmMain = OpenMain()
            Assert.Same(main.cmsTree, main.NavigationTree.ContextMenuStrip)
            Assert.Same(main.cmsTable, main.dgvMain.ContextMenuStrip)
            main.NavigationTree.SelectedNode = AddNodes(main.NavigationTree)
            closer.Seen.Clear()

            main.IconÄndernToolStripMenuItem.PerformClick()
            Assert.Contains(closer.Seen, Function(s) s.StartsWith("frmIconWahl"))
        End Using
    End Sub

    <Fact>
    Public Sub Grid_double_click_offers_new_or_existing_and_a_click_reaches_the_cell_action()
        Using closer As New ModalCloser, main As frmMain = OpenMain()
            main.NavigationTree.SelectedNode = AddNodes(main.NavigationTree)
            AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Mitarbeiter
            AppGlobals.CurrentUserLevel = 7
            closer.Seen.Clear()
            GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main.dgvMain, New Object() {EventArgs.Empty})
            Assert.Contains(closer.Seen, Function(s) s.StartsWith("frmAuswahl"))

            ' A click on a cell of a "Voll" column that a deputy may not edit: the cell action,
            ' reached after the click delay, answers with its message.
            Dim grid As DataGridView = main.dgvMain
            grid.Columns.Add("Voll", "Voll")
            grid.Columns(0).Tag = "Voll"
            grid.Rows.Add("x")
            grid.Rows(0).Cells(0).Style.BackColor = Color.LightGray
            closer.Seen.Clear()
            GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, New Object() {New DataGridViewCellEventArgs(0, 0)})
            Dim deadline As Date = Date.Now.AddSeconds(5)
            Do While closer.Seen.Count = 0 AndAlso Date.Now < deadline
                Settle()
            Loop
            Assert.Single(closer.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub Closing_the_window_stores_its_size()
        Dim settings = Global.Wegweiser.My.MySettings.Default
        Dim saved As Size = settings.frmMainSize
        Try
            Using closer As New ModalCloser
                Dim main As frmMain = OpenMain()
                main.WindowState = FormWindowState.Normal
                main.Size = New Size(620, 430)
                Settle()
                Dim size As Size = main.Size
                main.Close()
                Settle()
                Assert.True(main.IsDisposed)
                Assert.Equal(size, settings.frmMainSize)
            End Using
        Finally
            settings.frmMainSize = saved
        End Try
    End Sub

    ''' <summary>Cancel at the closing question keeps the window open with its company database still connected.</summary>
    <Fact>
    Public Sub Cancelling_the_close_keeps_the_database_connected()
        Dim fdb = AppGlobals.FDB
        Using db As New RecordingDatabase(), closer As New ModalCloser
            Dim main As frmMain = OpenMain()
            AppGlobals.FDB = db.Verbindung()
            GetType(lorreVel.DatenbankVerbindung).GetField("ist_Verbunden", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(AppGlobals.FDB, True)
            Try
                main.Close()
                Settle()
                Assert.True(main.Visible)
                Assert.Equal(ConnectionState.Open, db.State)
            Finally
                AppGlobals.FDB = fdb
                main.Close()
            End Try
        End Using
    End Sub

End Class
