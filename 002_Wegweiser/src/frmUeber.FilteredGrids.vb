' Fills the PagesGrid grid from database queries whose SQL text is looked up by numeric key in
' ResourceStrings, then sets up the form's buttons to match. Each Load method builds its query
' from form state such as OverViewProcess, listForForms, ShowAllCheckBox, the StatusComboBox
' selection and OhneListe. It runs the query through a new DBDaten with HoleDaten, optionally
' marks or deletes rows using DatabaseUpdater._primaryIds and _excludedIds, and binds db.Tabelle.
' It then calls CopyColumnToRowTags(0) and HideAllColumns before making the chosen columns
' visible. SortGridByColumn applies a stored sort and writes a direction suffix into ReportFolder.
' UpdateButtonStates sets button text, tooltips and enabled or visible state from the mode, the
' status and PrintHelpers.CurrentTab.
Imports lorreVel

Partial Public Class frmUeber
    Inherits Form

    ''' <summary>
    ''' There are two paths. When OverViewProcess is false the method jumps to label ex and binds a
    ''' fixed query with no button or row handling. Otherwise it configures SaveButton, picks a
    ''' query from ShowAllCheckBox, marks or deletes rows, and binds. Both paths meet at label ff
    ''' for the shared column setup.
    ''' </summary>
    Private Sub LoadOverviewGrid3()
        Try
            Dim sq As String = ""
            If Not OverViewProcess Then GoTo ex

            Dim db As DBDaten
            db = New DBDaten(AppGlobals.FDB)

            ' With listForForms the save button is hidden. Otherwise it is shown, and its text
            ' switches to the second string only when the extended panel is visible and its
            ' checkbox is checked. Because And is not short-circuiting, both sides are always
            ' read.
            If Not listForForms Then
                SaveButton.Visible = True
                SaveButton.Text = ResourceStrings.LookupString(384426)
                If ExtendedOptionsPanel.Visible = True And ExtendedCheckBox.Checked = True Then SaveButton.Text = ResourceStrings.LookupString(543239)
                ' The empty branch means MultiSelect is only ever switched on here. When
                ' Mehrerewaehlen is false, the grid keeps whatever MultiSelect value it already
                ' had.
                If Not Mehrerewaehlen Then
                Else
                    PagesGrid.MultiSelect = True
                End If
            Else
                SaveButton.Visible = False
            End If

            ' Checked uses one looked-up query. Unchecked builds the query from two looked-up
            ' fragments joined end to end, so both keys must stay in step with each other.
            If ShowAllCheckBox.Checked Then
                sq = ResourceStrings.LookupString(536638)
            Else
                sq = ResourceStrings.LookupString(536691)
                sq &= ResourceStrings.LookupString(537019)
            End If

            db.HoleDaten(sq, True, False)

            ' Rows are marked or removed only in the filtered view. With ShowAllCheckBox checked,
            ' every loaded row is shown unchanged.
            If Not ShowAllCheckBox.Checked Then
                ' The loop is index-based. If the loaded rows are in the Unchanged state, Delete
                ' only flags them as Deleted and leaves them in the collection, so Count and the
                ' indexes stay stable during the loop.
                For cs As Integer = 0 To db.Tabelle.Rows.Count - 1
                    ' Rows whose id is DBNull are neither marked nor removed. Skipping them also
                    ' keeps the CInt below from receiving an empty string.
                    If db.Tabelle.Rows(cs)(ResourceStrings.LookupString(273717)) Is System.DBNull.Value Then Continue For

                    ' The id goes through ToString and then CInt, so a stored 42 of any numeric
                    ' type compares as 42. The marker suffix is appended to the display column
                    ' only when the id is in _primaryIds and _accessLevel is exactly 2. For
                    ' example, id 42 at level 2 turns the value "Abc" into "Abc" plus the
                    ' looked-up suffix.
                    If DatabaseUpdater._primaryIds.Contains(CInt(db.Tabelle.Rows(cs)(ResourceStrings.LookupString(273717)).ToString)) And _accessLevel = 2 Then
                        db.Tabelle.Rows(cs)(ResourceStrings.LookupString(158905)) = db.Tabelle.Rows(cs)(ResourceStrings.LookupString(158905)).ToString & ResourceStrings.LookupString(78636)
                    End If
                    ' This check is independent of the marking above, so an id in both lists is
                    ' first marked and then deleted.
                    If DatabaseUpdater._excludedIds.Contains(CInt(db.Tabelle.Rows(cs)(ResourceStrings.LookupString(273717)).ToString)) Then
                        db.Tabelle.Rows(cs).Delete()
                    End If

                Next
            End If

            ' Binding a DataTable uses its default view, which leaves out rows in the Deleted
            ' state, so deleted rows do not appear in the grid.
            Me.PagesGrid.DataSource = db.Tabelle
            ' Jumps over the fallback block so the table bound above is not replaced.
            GoTo ff

ex:
            ' This block is reached only through GoTo ex, when OverViewProcess is false.
            Dim db2 As New DBDaten(AppGlobals.FDB)
            db2.HoleDaten(ResourceStrings.LookupString(536927), True, False)
            Me.PagesGrid.DataSource = db2.Tabelle

ff:
            ' Runs after binding, so the bound columns exist, and before the per-column settings
            ' below, so the Visible flags set afterwards are the ones that remain.
            CopyColumnToRowTags(0)
            HideAllColumns()

            With Me.PagesGrid
                ' Columns are addressed by looked-up names. If the query result lacks one, the
                ' access raises an exception, the rest of the setup is skipped, and the Catch
                ' handles it.
                .Columns(ResourceStrings.LookupString(13887)).Visible = True
                .Columns(ResourceStrings.LookupString(13887)).HeaderText = ResourceStrings.LookupString(538395)

                .Columns(ResourceStrings.LookupString(265975)).Visible = True
                .Columns(ResourceStrings.LookupString(265975)).HeaderText = ResourceStrings.LookupString(538259)

                ' The fill weights add to 100 in both branches: 39 + 44 + 17 in extended mode and
                ' 40 + 40 + 20 otherwise. In the Else branch the column keyed 43822 gets a weight
                ' here but is not made visible by this method.
                If OverViewProcess And ExtendedCheckBox.Checked Then
                    .Columns(ResourceStrings.LookupString(1783)).Visible = True
                    .Columns(ResourceStrings.LookupString(1783)).HeaderText = ResourceStrings.LookupString(157162)
                    .Columns(ResourceStrings.LookupString(1783)).FillWeight = 39
                    .Columns(ResourceStrings.LookupString(13887)).FillWeight = 44
                    .Columns(ResourceStrings.LookupString(265975)).FillWeight = 17
                Else
                    .Columns(ResourceStrings.LookupString(13887)).FillWeight = 40
                    .Columns(ResourceStrings.LookupString(43822)).FillWeight = 40
                    .Columns(ResourceStrings.LookupString(265975)).FillWeight = 20
                End If

            End With

            Exit Sub

        Catch ex As Exception
            ' Any failure during loading or column setup ends here instead of propagating to the
            ' caller.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Builds one query from a prefix, the numeric status value and a tab-dependent suffix stmp.
    ''' For the Ausgeschrieben status it uses a different prefix, omits the status number, and
    ''' rewrites part of the suffix.
    ''' </summary>
    Private Sub LoadSelectedItemGrid()
        Try
            Dim s As String = ""

            Dim db As DBDaten
            db = New DBDaten(AppGlobals.FDB)

            Dim stmp As String

            ' The suffix depends only on whether the current tab is Untersuchgruppe.
            If Not (PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Untersuchgruppe) Then
                stmp = ResourceStrings.LookupString(538442)
            Else
                stmp = ResourceStrings.LookupString(538467)
            End If

            ' SelectedItem must be a non-null AppGlobals.ComboItem. With no selection, CType
            ' yields Nothing and reading .Value throws, which the Catch below handles.
            If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) <> DatabaseUpdater.Zustand.Ausgeschrieben Then
                ' The status is concatenated as an integer. With a selected value of 3 the query
                ' text is the prefix, then "3", then stmp.
                db.HoleDaten(ResourceStrings.LookupString(537744) & CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) & stmp, True, False)
            Else
                ' Replace changes every occurrence of the first looked-up fragment in stmp, not
                ' only the first one.
                stmp = stmp.Replace(ResourceStrings.LookupString(543999), ResourceStrings.LookupString(541546))
                s = ResourceStrings.LookupString(537839) & stmp
                db.HoleDaten(s, True, False)
            End If

            Me.PagesGrid.DataSource = db.Tabelle

            CopyColumnToRowTags(0)
            HideAllColumns()

            With Me.PagesGrid
                .Columns(ResourceStrings.LookupString(106064)).Visible = True
                .Columns(ResourceStrings.LookupString(106064)).HeaderText = ResourceStrings.LookupString(13887)

                ' In the Ausgeschrieben case the extra column gets weight 10 while the first
                ' column keeps the default weight of 100, which gives about 9% and 91% of the
                ' width.
                If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = DatabaseUpdater.Zustand.Ausgeschrieben Then
                    .Columns(ResourceStrings.LookupString(551740)).Visible = True
                    .Columns(ResourceStrings.LookupString(551740)).HeaderText = ResourceStrings.LookupString(16143)
                    .Columns(ResourceStrings.LookupString(551740)).FillWeight = 10
                Else
                    .Columns(ResourceStrings.LookupString(106064)).FillWeight = 100
                End If
            End With

            Exit Sub

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Loads one query, then runs a second lookup query for each row to find an id used for the
    ''' same marking and removal rules as LoadOverviewGrid3. In overview mode it also configures
    ''' SaveButton.
    ''' </summary>
    Private Sub LoadAndMarkRows()
        Try
            Dim s As String = ""

            Me.PrintButton.Visible = False

            Dim db As DBDaten
            db = New DBDaten(AppGlobals.FDB)

            s = ResourceStrings.LookupString(537687)
            If OverViewProcess Then
                If Not listForForms Then
                    SaveButton.Visible = True
                    SaveButton.Text = ResourceStrings.LookupString(384426)
                    If ExtendedOptionsPanel.Visible = True And ExtendedCheckBox.Checked = True Then SaveButton.Text = ResourceStrings.LookupString(543239)
                Else
                    SaveButton.Visible = False
                End If
                If Not ShowAllCheckBox.Checked Then s = ResourceStrings.LookupString(537878)
            End If

            db.HoleDaten(s, True, False)
            Dim s1 As Data.DataRow

            Dim gd As DBDaten

            For Each s1 In db.Tabelle.Rows
                ' A fresh DBDaten is created for every row, so 50 loaded rows mean 50 additional
                ' queries.
                gd = New DBDaten(AppGlobals.FDB)
                Dim dddr As Integer = -1
                ' The row's key value is appended as text directly to the looked-up query prefix.
                gd.HoleDaten(ResourceStrings.LookupString(548577) & s1(ResourceStrings.LookupString(148718)).ToString, True, False)
                ' The id is taken only when the lookup returns exactly one row. Zero or several
                ' rows leave dddr at -1, and the row is left untouched.
                If gd.AnzahlZeilen = 1 Then
                    ' The string value is implicitly converted to Integer. A non-numeric value
                    ' raises an exception that ends the whole load in the Catch.
                    dddr = gd.Tabelle.Rows(0)(ResourceStrings.LookupString(1777)).ToString
                End If

                ' -1 is the "no id found" sentinel, so any id of 0 or more is checked against both
                ' lists.
                If dddr > -1 Then
                    ' Uses the same rule as LoadOverviewGrid3, primaryIds together with access
                    ' level 2, but appends the marker to the column keyed 53167.
                    If DatabaseUpdater._primaryIds.Contains(dddr) And _accessLevel = 2 Then
                        s1(ResourceStrings.LookupString(53167)) = s1(ResourceStrings.LookupString(53167)).ToString & ResourceStrings.LookupString(78636)
                    End If
                    If DatabaseUpdater._excludedIds.Contains(dddr) Then
                        s1.Delete()
                    End If
                End If
            Next

            Me.PagesGrid.DataSource = db.Tabelle

            CopyColumnToRowTags(0)
            HideAllColumns()

            With Me.PagesGrid
                ' The three weights 50, 20 and 50 total 120. That gives about 42%, 17% and 42% of
                ' the width.
                .Columns(ResourceStrings.LookupString(13887)).Visible = True
                .Columns(ResourceStrings.LookupString(13887)).HeaderText = ResourceStrings.LookupString(13887)
                .Columns(ResourceStrings.LookupString(13887)).FillWeight = 50

                .Columns(ResourceStrings.LookupString(53167)).Visible = True
                .Columns(ResourceStrings.LookupString(53167)).HeaderText = ResourceStrings.LookupString(53167)
                .Columns(ResourceStrings.LookupString(53167)).FillWeight = 20

                .Columns(ResourceStrings.LookupString(150036)).Visible = True
                .Columns(ResourceStrings.LookupString(150036)).HeaderText = ResourceStrings.LookupString(539377)
                .Columns(ResourceStrings.LookupString(150036)).FillWeight = 50

            End With

            Exit Sub

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try
    End Sub

    ''' <summary>
    ''' Queries through AppGlobals.DataConnection rather than FDB. In overview mode the query is
    ''' chosen by status. Otherwise a base query is extended with an id list from OhneListe and a
    ''' trailing clause. The method then adds a text column derived from a Boolean column.
    ''' </summary>
    Private Sub LoadWithoutListGrid()
        Try
            Dim s As String = ""

            Dim db As DBDaten
            db = New DBDaten(AppGlobals.DataConnection)

            If OverViewProcess Then
                ' Picks one of three queries: Ausgeschrieben, Eingeteilt, or any other status.
                If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = DatabaseUpdater.Zustand.Ausgeschrieben Then
                    s = ResourceStrings.LookupString(539363)
                ElseIf CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = DatabaseUpdater.Zustand.Eingeteilt Then
                    s = ResourceStrings.LookupString(539263)
                Else
                    s = ResourceStrings.LookupString(539207)
                End If
            Else
                s = ResourceStrings.LookupString(414072)
                If OhneListe IsNot Nothing Then
                    If OhneListe.Count > 0 Then
                        ' Picks one of two joining fragments, depending on whether the query
                        ' already contains the fragment looked up by key 541546.
                        If Not s.Contains(ResourceStrings.LookupString(541546)) Then
                            s &= ResourceStrings.LookupString(539567)
                        Else
                            s &= ResourceStrings.LookupString(539545)
                        End If
                        ' Each id is followed by the separator, and Substring then drops exactly
                        ' one trailing character, so the separator must be one character long.
                        ' With ids 4 and 9 the text becomes 4, separator, 9, and the final
                        ' separator is cut.
                        For Each so As Integer In OhneListe
                            s = s & so & ResourceStrings.LookupString(19217)
                        Next
                        s = s.Substring(0, s.Length - 1)
                        s &= ResourceStrings.LookupString(54824)
                    End If
                    ' This test runs after the id list was appended, so the fragment added above
                    ' can decide the branch. The integer 1 is concatenated as the text "1". When
                    ' OhneListe is Nothing, none of this is added.
                    If s.Contains(ResourceStrings.LookupString(541546)) Then
                        s = s & ResourceStrings.LookupString(539637) & 1
                    Else
                        s = s & ResourceStrings.LookupString(539620) & 1
                    End If
                End If
            End If

            db.HoleDaten(s, True, False)
            ' The added column is a string column and is filled row by row from the Boolean column
            ' below.
            db.Tabelle.Columns.Add(ResourceStrings.LookupString(101314))
            For Each dd1 As Data.DataRow In db.Tabelle.Rows
                ' Reading values from a row in the Deleted state throws, so such rows are skipped.
                If dd1.RowState = Data.DataRowState.Deleted Then Continue For
                ' A DBNull in the Boolean column makes this cast throw, which sends the whole load
                ' to the Catch.
                If CType(dd1(ResourceStrings.LookupString(249042)), Boolean) = True Then
                    dd1(ResourceStrings.LookupString(101314)) = ResourceStrings.LookupString(539601)
                Else
                    dd1(ResourceStrings.LookupString(101314)) = ResourceStrings.LookupString(539590)
                End If
            Next
            Me.PagesGrid.DataSource = db.Tabelle
            CopyColumnToRowTags(0)
            HideAllColumns()

            Me.PagesGrid.Columns(ResourceStrings.LookupString(85685)).Visible = True
            Me.PagesGrid.Columns(ResourceStrings.LookupString(85685)).HeaderText = ResourceStrings.LookupString(511962)
            Me.PagesGrid.Columns(ResourceStrings.LookupString(84290)).Visible = True
            Me.PagesGrid.Columns(ResourceStrings.LookupString(84290)).HeaderText = ResourceStrings.LookupString(511783)

            ' The derived text column is shown for every status except FormInBearbeitung. This
            ' line reads SelectedItem even when the combo box is hidden.
            If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) <> DatabaseUpdater.Zustand.FormInBearbeitung Then
                Me.PagesGrid.Columns(ResourceStrings.LookupString(101314)).Visible = True
                Me.PagesGrid.Columns(ResourceStrings.LookupString(101314)).HeaderText = ResourceStrings.LookupString(539445)
            End If

            ' The extra column appears only when the status combo box is visible and
            ' Ausgeschrieben is selected.
            If StatusComboBox.Visible Then
                If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = DatabaseUpdater.Zustand.Ausgeschrieben Then
                    Me.PagesGrid.Columns(ResourceStrings.LookupString(57551)).Visible = True
                    Me.PagesGrid.Columns(ResourceStrings.LookupString(57551)).HeaderText = ResourceStrings.LookupString(16143)
                End If
            End If

            Exit Sub

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Works like LoadWithoutListGrid but with different query keys and no trailing clause. Outside
    ''' overview mode it uses the same query as the Eingeteilt status, extended by the OhneListe id
    ''' list.
    ''' </summary>
    Private Sub LoadFilteredGrid()
        Try
            Dim s As String = ""

            Dim db As DBDaten
            db = New DBDaten(AppGlobals.DataConnection)

            If OverViewProcess Then
                If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = DatabaseUpdater.Zustand.Ausgeschrieben Then
                    s = ResourceStrings.LookupString(539431)
                ElseIf CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = DatabaseUpdater.Zustand.Eingeteilt Then
                    s = ResourceStrings.LookupString(538803)
                Else
                    s = ResourceStrings.LookupString(538779)
                End If
            Else
                s = ResourceStrings.LookupString(538803)
            End If

            If Not OverViewProcess Then
                If OhneListe IsNot Nothing Then
                    If OhneListe.Count > 0 Then
                        If Not s.Contains(ResourceStrings.LookupString(541546)) Then
                            s &= ResourceStrings.LookupString(538851)
                        Else
                            s &= ResourceStrings.LookupString(538845)
                        End If
                        ' Same id-list construction as in LoadWithoutListGrid: the separator
                        ' follows each id and the last character is removed.
                        For Each so As Integer In OhneListe
                            s = s & so & ResourceStrings.LookupString(19217)
                        Next
                        s = s.Substring(0, s.Length - 1)
                        s &= ResourceStrings.LookupString(54824)
                    End If
                End If
            End If

            db.HoleDaten(s, True, False)

            Me.PagesGrid.DataSource = db.Tabelle

            CopyColumnToRowTags(0)
            HideAllColumns()

            Me.PagesGrid.Columns(ResourceStrings.LookupString(510696)).Visible = True
            Me.PagesGrid.Columns(ResourceStrings.LookupString(510696)).HeaderText = ResourceStrings.LookupString(509177)

            Me.PagesGrid.Columns(ResourceStrings.LookupString(84290)).Visible = True
            Me.PagesGrid.Columns(ResourceStrings.LookupString(84290)).HeaderText = ResourceStrings.LookupString(509080)

            ' Outside overview mode only the two columns above are shown.
            If Not OverViewProcess Then
                Exit Sub
            Else
                If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = DatabaseUpdater.Zustand.Ausgeschrieben Then
                    Me.PagesGrid.Columns(ResourceStrings.LookupString(57551)).Visible = True
                    Me.PagesGrid.Columns(ResourceStrings.LookupString(57551)).HeaderText = ResourceStrings.LookupString(16143)

                    ' The weights 15, 35 and 50 split the width exactly in those percentages.
                    Me.PagesGrid.Columns(ResourceStrings.LookupString(57551)).FillWeight = 15
                    Me.PagesGrid.Columns(ResourceStrings.LookupString(510696)).FillWeight = 35
                    Me.PagesGrid.Columns(ResourceStrings.LookupString(84290)).FillWeight = 50
                End If

            End If

            Exit Sub

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try
    End Sub

    ''' <summary>
    ''' Sorts PagesGrid using a stored entry: FilePath names the column and Offset gives the
    ''' direction. ReportFolder is set to defaultnr plus an ascending or descending suffix.
    ''' defaultnr must be an existing column name, because every fallback sorts by it.
    ''' </summary>
    Private Sub SortGridByColumn(ByVal settingName As String, ByVal defaultnr As String)
        Try
            ReportFolder = defaultnr
            Dim cxd As SettingsStore.ConfigEntry
            cxd = SettingsStore.ReadConfigEntry(settingName, ResourceStrings.LookupString(484520))
            ' A missing entry value falls back to an ascending sort on defaultnr.
            If cxd.FilePath Is Nothing Then
                ReportFolder &= ResourceStrings.LookupString(538825)
                PagesGrid.Sort(PagesGrid.Columns(defaultnr), System.ComponentModel.ListSortDirection.Ascending)
                Exit Sub
            End If
            ' The comparison is case-insensitive against the looked-up value, and a match is
            ' replaced by a second looked-up name.
            If cxd.FilePath.ToUpper = ResourceStrings.LookupString(274227) Then
                cxd.FilePath = ResourceStrings.LookupString(135918)
            End If
            ' In Visual Basic, comparing a string with Nothing through = is also true for an empty
            ' string, so an empty FilePath or a negative Offset both fall back to the default
            ' ascending sort.
            If cxd.FilePath = Nothing Or cxd.Offset < 0 Then
                PagesGrid.Sort(PagesGrid.Columns(defaultnr), System.ComponentModel.ListSortDirection.Ascending)
                ReportFolder &= ResourceStrings.LookupString(538825)
                Exit Sub
            End If
            ' Outside overview mode, one specific stored column name is swapped for the default
            ' column.
            If Not OverViewProcess And String.Equals(ResourceStrings.LookupString(136186), cxd.FilePath) Then cxd.FilePath = defaultnr
            ' Any stored name the grid does not have falls back to defaultnr, so the Columns
            ' lookup below always finds a column.
            If Not Me.PagesGrid.Columns.Contains(cxd.FilePath) Then cxd.FilePath = defaultnr

            ' Offsets 0 and 1 sort ascending and 2 sorts descending. For example, Offset 2 with an
            ' existing column gives a descending sort and ReportFolder set to defaultnr plus the
            ' descending suffix. An Offset of 3 or more sorts nothing and leaves ReportFolder as
            ' just defaultnr.
            If cxd.Offset = 1 Or cxd.Offset = 0 Then
                PagesGrid.Sort(PagesGrid.Columns(cxd.FilePath), System.ComponentModel.ListSortDirection.Ascending)
                ReportFolder &= ResourceStrings.LookupString(538825)
            End If
            If cxd.Offset = 2 Then
                PagesGrid.Sort(PagesGrid.Columns(cxd.FilePath), System.ComponentModel.ListSortDirection.Descending)
                ReportFolder &= ResourceStrings.LookupString(538684)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Has no Try block, so exceptions reach the caller. The steps run in order and later ones
    ''' override earlier ones: mode- and status-specific settings, then fixed tab overrides, then
    ''' UpdateButtonVisibility, then the noButtons hiding, then permissions.
    ''' </summary>
    Private Sub UpdateButtonStates()
        Me.HintToolTip.SetToolTip(Me.CancelButton, ResourceStrings.LookupString(538656))

        ' The status caption is used only when the combo box is visible and the tab is neither
        ' Baustellen nor Objekte.
        If Me.StatusComboBox.Visible And PrintHelpers.CurrentTab <> AppGlobals.SelectedTabNames.Baustellen And PrintHelpers.CurrentTab <> AppGlobals.SelectedTabNames.Objekte Then
            Me.CancelButton.Text = ResourceStrings.LookupString(302544)
            Me.HintToolTip.SetToolTip(Me.CancelButton, ResourceStrings.LookupString(538654))
        Else
            Me.CancelButton.Text = ResourceStrings.LookupString(40979)
            Me.HintToolTip.SetToolTip(Me.CancelButton, ResourceStrings.LookupString(216436))
        End If

        Me.OkButton.Text = ResourceStrings.LookupString(68467)
        Me.HintToolTip.SetToolTip(Me.OkButton, ResourceStrings.LookupString(216571))

        If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Personaleinsatz Then
            ' Assumes the context menu has at least two items. They are only disabled here, never
            ' re-enabled.
            Me.ItemContextMenu.Items.Item(0).Enabled = False
            Me.ItemContextMenu.Items.Item(1).Enabled = False
        End If

        If OverViewProcess Then
            ' With nothing selected the status defaults to Eingeteilt, so buttons are configured
            ' as for that status.
            Dim ia As DatabaseUpdater.Zustand = DatabaseUpdater.Zustand.Eingeteilt
            If Me.StatusComboBox.SelectedItem IsNot Nothing Then
                ia = CType(Me.StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value
            End If

            ' The statuses are tested with separate If blocks, but ia holds a single value, so at
            ' most one block applies. Any other status leaves the buttons as previously set.
            If ia = DatabaseUpdater.Zustand.Ausgeschrieben Then
                Me.ApplyButton.Enabled = False
                Me.OkButton.Enabled = True
                Me.CancelButton.Enabled = False
                Me.SaveButton.Visible = False
            End If

            If ia = DatabaseUpdater.Zustand.Eingeteilt Then
                If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.DokumenteFirma Or
                    PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Vorank Or
                    PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Begehungsprotokoll Or
                    PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.MobileVorgaenge Then
                    Me.ApplyButton.Enabled = False
                Else
                    Me.ApplyButton.Enabled = True
                End If

                Me.OkButton.Enabled = True
                Me.CancelButton.Enabled = True

                If listForForms Then
                    Me.SaveButton.Visible = False
                End If

                ' These defaults remain for any tab below that does not set its own text and
                ' tooltip.
                Me.DetailsButton.Text = ResourceStrings.LookupString(54254)
                Me.HintToolTip.SetToolTip(Me.DetailsButton, ResourceStrings.LookupString(538691))
                ' Tabs not listed, and the empty cases, leave DetailsButton and ExtraButton
                ' visibility as they were. This method does not hide them in this branch except
                ' for GefBuWk.
                Select Case PrintHelpers.CurrentTab
                    Case AppGlobals.SelectedTabNames.Mitarbeiter
                        Me.DetailsButton.Visible = True
                    Case AppGlobals.SelectedTabNames.Nachunternehmer
                        Me.DetailsButton.Visible = True
                    Case AppGlobals.SelectedTabNames.PSA
                        Me.DetailsButton.Visible = True
                        ' Compares the mode string with the value looked up by key 29313, the same
                        ' key passed to the error handler. Both branches show the button and
                        ' differ only in text and tooltip.
                        If DatabaseUpdater.CaseModePsa = ResourceStrings.LookupString(29313) Then
                            Me.DetailsButton.Text = ResourceStrings.LookupString(539022)
                            Me.HintToolTip.SetToolTip(Me.DetailsButton, ResourceStrings.LookupString(539022))
                        Else
                            Me.DetailsButton.Text = ResourceStrings.LookupString(539110)
                            Me.HintToolTip.SetToolTip(Me.DetailsButton, ResourceStrings.LookupString(539091))
                        End If
                    Case AppGlobals.SelectedTabNames.Arbeitsmittel
                        If DatabaseUpdater.CaseModeAm = ResourceStrings.LookupString(29313) Then
                            Me.ExtraButton.Visible = True
                            Me.DetailsButton.Visible = True
                            Me.DetailsButton.Text = ResourceStrings.LookupString(539022)
                            Me.HintToolTip.SetToolTip(Me.DetailsButton, ResourceStrings.LookupString(539022))
                        Else
                            Me.DetailsButton.Visible = True
                            Me.DetailsButton.Text = ResourceStrings.LookupString(143302)
                            Me.HintToolTip.SetToolTip(Me.DetailsButton, ResourceStrings.LookupString(538691))
                            Me.ExtraButton.Enabled = True
                            Me.ExtraButton.Visible = True
                            Me.ExtraButton.Text = ResourceStrings.LookupString(539110)
                            Me.HintToolTip.SetToolTip(Me.ExtraButton, ResourceStrings.LookupString(539091))
                        End If

                    Case AppGlobals.SelectedTabNames.Arbeitsmittelpruefung
                        ' nix
                    Case AppGlobals.SelectedTabNames.Gefahrstoff
                        Me.DetailsButton.Visible = True
                        Me.DetailsButton.Enabled = True
                        Me.DetailsButton.Text = ResourceStrings.LookupString(302826)
                        Me.HintToolTip.SetToolTip(Me.DetailsButton, ResourceStrings.LookupString(538890))
                        ' Creates a square thumbnail with a side of ThumbnailSize from the
                        ' resource image and tags it with a looked-up string.
                        Me.DetailsButton.Image = My.Resources.vua.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
                        Me.DetailsButton.Image.Tag = ResourceStrings.LookupString(29829)

                        Me.ExtraButton.Visible = True
                        Me.ExtraButton.Enabled = True
                        Me.ExtraButton.Text = ResourceStrings.LookupString(308520)
                        Me.HintToolTip.SetToolTip(Me.ExtraButton, ResourceStrings.LookupString(308485))
                        Me.ExtraButton.Image = My.Resources.vug.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
                        Me.ExtraButton.Image.Tag = ResourceStrings.LookupString(29917)
                    Case AppGlobals.SelectedTabNames.Unfaelle
                        Me.DetailsButton.Visible = True
                        Me.DetailsButton.Text = ResourceStrings.LookupString(538944)
                        Me.HintToolTip.SetToolTip(Me.DetailsButton, ResourceStrings.LookupString(540340))
                        Me.ExtraButton.Visible = True
                        Me.ExtraButton.Text = ResourceStrings.LookupString(540414)
                        Me.HintToolTip.SetToolTip(Me.ExtraButton, ResourceStrings.LookupString(540388))
                        Me.TitleLabel.Text = ResourceStrings.LookupString(540363)
                    Case AppGlobals.SelectedTabNames.Baustellen
                        Me.DetailsButton.Visible = True
                    Case AppGlobals.SelectedTabNames.Objekte
                        Me.DetailsButton.Visible = True
                    Case AppGlobals.SelectedTabNames.Qualifikationen
                        Me.DetailsButton.Visible = True
                        Me.ExtraButton.Visible = True
                        Me.ExtraButton.Text = ResourceStrings.LookupString(50049)
                        Me.HintToolTip.SetToolTip(Me.ExtraButton, ResourceStrings.LookupString(540191))
                    Case AppGlobals.SelectedTabNames.Schulungen
                        Me.DetailsButton.Visible = True
                    Case AppGlobals.SelectedTabNames.Schulungsorte
                        ' nix
                    Case AppGlobals.SelectedTabNames.UnterwNachweis
                        Me.DetailsButton.Visible = True
                        Me.ExtraButton.Visible = True
                        Me.ExtraButton.Text = ResourceStrings.LookupString(50134)
                        Me.HintToolTip.SetToolTip(Me.ExtraButton, ResourceStrings.LookupString(540228))

                    Case AppGlobals.SelectedTabNames.Unterweisungen
                        Me.DetailsButton.Visible = True
                    Case AppGlobals.SelectedTabNames.AMVUntersuchung
                        Me.ExtraButton.Visible = True
                        Me.ExtraButton.Text = ResourceStrings.LookupString(50114)
                        Me.HintToolTip.SetToolTip(Me.ExtraButton, ResourceStrings.LookupString(540554))

                    Case AppGlobals.SelectedTabNames.Eignungsuntersuchung
                        Me.ExtraButton.Visible = True
                        Me.ExtraButton.Text = ResourceStrings.LookupString(540469)
                        Me.HintToolTip.SetToolTip(Me.ExtraButton, ResourceStrings.LookupString(540451))
                    Case AppGlobals.SelectedTabNames.Untersuchgruppe
                        ' nix
                    Case AppGlobals.SelectedTabNames.Eiguntersgruppe
                        ' nix
                    Case AppGlobals.SelectedTabNames.Vorank
                        Me.PrintButton.Visible = False
                    Case AppGlobals.SelectedTabNames.Aushang
                        Me.PrintButton.Visible = False
                    Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung
                        Me.DetailsButton.Visible = True
                    Case AppGlobals.SelectedTabNames.GefBuWk
                        Me.DetailsButton.Visible = False
                        Me.ExtraButton.Visible = False
                        Me.ApplyButton.Enabled = False
                        Me.CancelButton.Enabled = False
                    Case AppGlobals.SelectedTabNames.SiGePlanDirekt
                        Me.DetailsButton.Visible = True
                    Case AppGlobals.SelectedTabNames.SiGePlanNeu
                        Me.DetailsButton.Visible = True
                    Case AppGlobals.SelectedTabNames.Begehungsprotokoll
                        Me.CancelButton.Enabled = False
                    Case AppGlobals.SelectedTabNames.MobileVorgaenge
                        ' The Cancel button is enabled only when an entry after the first one is
                        ' selected. Index 0 or no selection (-1) disables it.
                        If Me.SelectionComboBox.SelectedIndex > 0 Then
                            Me.CancelButton.Enabled = True
                        Else
                            Me.CancelButton.Enabled = False
                        End If

                End Select
            End If

            ' Aussortiert re-enables Apply, Cancel and OK and hides Save.
            If ia = DatabaseUpdater.Zustand.Aussortiert Then
                Me.SaveButton.Visible = False
                Me.ApplyButton.Enabled = True
                Me.CancelButton.Enabled = True
                Me.OkButton.Enabled = True
            End If

            ' FormInBearbeitung turns SaveButton into a distinct action with its own text, image
            ' and tooltip. The tab switch then disables one button for certain tabs.
            If ia = DatabaseUpdater.Zustand.FormInBearbeitung Then
                Me.ApplyButton.Enabled = False
                Me.CancelButton.Text = ResourceStrings.LookupString(540508)
                Me.HintToolTip.SetToolTip(Me.CancelButton, ResourceStrings.LookupString(540488))
                Me.CancelButton.Enabled = True
                Me.SaveButton.Enabled = True
                Me.SaveButton.Visible = True
                Me.SaveButton.Text = ResourceStrings.LookupString(539840)
                Me.SaveButton.Image = My.Resources.vuo.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
                Me.SaveButton.Image.Tag = ResourceStrings.LookupString(29815)
                Me.HintToolTip.SetToolTip(Me.SaveButton, ResourceStrings.LookupString(539711))
                Select Case PrintHelpers.CurrentTab
                    Case AppGlobals.SelectedTabNames.Arbeitsmittel
                        Me.ExtraButton.Enabled = False
                    Case AppGlobals.SelectedTabNames.Qualifikationen
                        Me.CancelButton.Enabled = False
                    Case AppGlobals.SelectedTabNames.UnterwNachweis
                        Me.CancelButton.Enabled = False
                    Case AppGlobals.SelectedTabNames.Gefahrstoff
                        Me.DetailsButton.Enabled = False
                    Case AppGlobals.SelectedTabNames.DokumenteFirma
                        ' nix
                    Case AppGlobals.SelectedTabNames.Schulungen
                        ' nix
                End Select
            End If
            ' PrintButton is only ever enabled here, never disabled. With zero rows it keeps its
            ' previous state, so the grid should be loaded before this runs.
            If Me.PagesGrid.RowCount > 0 Then
                Me.PrintButton.Enabled = True
            End If

        Else
            ' Outside overview mode most buttons are hidden and Save shows the same captions as in
            ' the loaders. Apply stays only when showBtnNew is set.
            If Not Me.showBtnNew Then
                Me.ApplyButton.Visible = False
            End If
            Me.OkButton.Visible = False
            Me.CancelButton.Visible = False
            Me.DetailsButton.Visible = False
            Me.ExtraButton.Visible = False
            Me.PrintButton.Visible = False
            Me.SaveButton.Visible = True
            Me.SaveButton.Text = ResourceStrings.LookupString(384426)
            If Me.ExtendedOptionsPanel.Visible = True And Me.ExtendedCheckBox.Checked = True Then
                Me.SaveButton.Text = ResourceStrings.LookupString(543239)
            End If
            Me.HelpButton.Text = ResourceStrings.LookupString(546)
        End If

        ' Runs after both branches, so Begehungsprotokoll and Aushang end with Apply disabled,
        ' overriding any Enabled = True set above.
        Select Case PrintHelpers.CurrentTab
            Case AppGlobals.SelectedTabNames.Begehungsprotokoll
                Me.ApplyButton.Enabled = False

            Case AppGlobals.SelectedTabNames.Aushang
                Me.ApplyButton.Enabled = False

        End Select
        ' Runs before the noButtons block, so the hiding below takes precedence over anything it
        ' sets.
        UpdateButtonVisibility()
        ' Hides every action button except SaveButton and HelpButton, and keeps ApplyButton only
        ' when showBtnNew is set.
        If Me.noButtons Then
            If Not Me.showBtnNew Then
                Me.ApplyButton.Visible = False
            End If
            Me.OkButton.Visible = False
            Me.CancelButton.Visible = False
            Me.BackButton.Visible = False
            Me.CopyButton.Visible = False
            Me.ExtraButton.Visible = False
            Me.DetailsButton.Visible = False
            Me.PrintButton.Visible = False
        End If

        ' Permissions are applied last, and only when AlreadyResolved is true, so they can
        ' override every setting above.
        If DatabaseUpdater.AlreadyResolved Then
            ApplyUserPermissions()
        End If

    End Sub
End Class
