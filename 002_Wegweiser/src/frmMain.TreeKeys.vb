' Handles the navigation tree's keyboard and selection events, paints status icons, level icons
' and rotated headers in dgvMain, and copies linked items from an assessment record to a customer
' record. The copy routine runs four query pairs, each comparing keys attached to
' GefaehrdBeurteilID with keys already attached to KDNr, and inserts the missing ones only after
' the user confirms a combined message. The tree handlers share state through form fields: KeyDown
' sets CtrlKeyDown and ShiftKeyDown and KeyUp clears them, and AfterSelect reads CtrlKeyDown to
' decide whether a selection replaces or toggles entries in LISelKnoten and LiselohneKinder. The
' paint handler only changes drawing while IsEditingDisabled is True and marks cells it draws
' itself as handled.
Imports lorreVel

Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' Finds items attached to the assessment in four categories that the customer lacks, collects
    ''' key and display text for each, lists them in one OK/Cancel message containing NClick, and on
    ''' OK writes one new row per missing item with KDNr and the item key.
    ''' </summary>
    Private Sub SynchronizeLinkedRecords(ByVal KDNr As Integer, GefaehrdBeurteilID As Integer, ByVal NClick As String)
        Try

            ' Each dictionary maps an item key to its display text for items present on the
            ' assessment side but absent on the customer side; a category stays empty when its
            ' source query returns no rows.
            Dim FelderInKunde As New Dictionary(Of Integer, String)
            Dim FelderInAuftraggeber As New Dictionary(Of Integer, String)
            Dim FelderInGefBeurteilung As New Dictionary(Of Integer, String)
            Dim FelderInGefBeurteilungWeitere As New Dictionary(Of Integer, String)

            ' GBKunde holds the assessment-side query and GefBeurteilung the customer-side query;
            ' both objects are reused by all four comparisons, and each block reads Tabelle right
            ' after its own HoleDaten call.
            Dim GBKunde As New DBDaten(AppGlobals.FDB)
            Dim GefBeurteilung As New DBDaten(AppGlobals.FDB)


            GBKunde.HoleDaten(ResourceStrings.LookupString(326842) & GefaehrdBeurteilID, True, False)

            ' The customer-side query only runs when the assessment side returned rows, so an
            ' empty source skips the whole block.
            If GBKunde.AnzahlZeilen > 0 Then
                GefBeurteilung.HoleDaten(ResourceStrings.LookupString(326753) & KDNr, True, False)


                ' Alle Einträge abspeichern, die nicht in der Liste sind
                Dim mitgliedInGBAuftraggeber As New Dictionary(Of Integer, String)
                Dim nichtMitgliedAnKd As New List(Of Integer)

                For Each dr As DataRow In GefBeurteilung.Tabelle.Rows
                    ' Keys go through ToString and CInt, so a DBNull or non-numeric value throws
                    ' and ends the whole method in the Catch before anything is written.
                    nichtMitgliedAnKd.Add(CInt(dr(ResourceStrings.LookupString(54450)).ToString))
                Next

                For Each dr As DataRow In GBKunde.Tabelle.Rows
                    ' Dictionary.Add throws on a repeated key, so the source query has to return
                    ' each key at most once.
                    mitgliedInGBAuftraggeber.Add(CInt(dr(ResourceStrings.LookupString(54450)).ToString), dr(ResourceStrings.LookupString(12567)).ToString)
                Next

                For Each kvp As KeyValuePair(Of Integer, String) In mitgliedInGBAuftraggeber
                    ' Only keys missing from the customer list are kept; for example, source keys
                    ' 3, 5 and 8 against customer key 5 put 3 and 8 into FelderInKunde.
                    If Not nichtMitgliedAnKd.Contains(kvp.Key) Then
                        FelderInKunde.Add(kvp.Key, kvp.Value)
                    End If
                Next
            End If


            ' Same pattern as the first block, but the source key comes from a different column
            ' than the customer key it is compared with.
            GBKunde.HoleDaten(ResourceStrings.LookupString(327099) & GefaehrdBeurteilID, True, False)

            If GBKunde.AnzahlZeilen > 0 Then
                GefBeurteilung.HoleDaten(ResourceStrings.LookupString(327009) & KDNr, True, False)


                ' Alle Einträge abspeichern, die nicht in der Liste sind
                Dim NodesInGBAuftraggeber As New Dictionary(Of Integer, String)
                Dim NodesInKunde As New List(Of Integer)


                For Each dr As DataRow In GefBeurteilung.Tabelle.Rows
                    NodesInKunde.Add(CInt(dr(ResourceStrings.LookupString(54418)).ToString))
                Next

                For Each dr As DataRow In GBKunde.Tabelle.Rows
                    NodesInGBAuftraggeber.Add(CInt(dr(ResourceStrings.LookupString(320171)).ToString), dr(ResourceStrings.LookupString(320148)).ToString)
                Next

                For Each kvp As KeyValuePair(Of Integer, String) In NodesInGBAuftraggeber
                    If Not NodesInKunde.Contains(kvp.Key) Then
                        FelderInAuftraggeber.Add(kvp.Key, kvp.Value)
                    End If
                Next
            End If


            ' The third and fourth blocks share the query prefix and differ only in the suffix
            ' appended after the ID.
            GBKunde.HoleDaten(ResourceStrings.LookupString(320134) & GefaehrdBeurteilID & ResourceStrings.LookupString(320070), True, False)

            If GBKunde.AnzahlZeilen > 0 Then
                GefBeurteilung.HoleDaten(ResourceStrings.LookupString(320430) & KDNr, True, False)

                Dim AufgabenInGBAuftraggeber As New Dictionary(Of Integer, String)
                Dim AufgabenInKunde As New List(Of Integer)

                For Each dr As DataRow In GefBeurteilung.Tabelle.Rows
                    AufgabenInKunde.Add(CInt(dr(ResourceStrings.LookupString(14062)).ToString))
                Next

                For Each dr As DataRow In GBKunde.Tabelle.Rows
                    AufgabenInGBAuftraggeber.Add(CInt(dr(ResourceStrings.LookupString(14062)).ToString), dr(ResourceStrings.LookupString(12633)).ToString)
                Next

                For Each kvp As KeyValuePair(Of Integer, String) In AufgabenInGBAuftraggeber
                    If Not AufgabenInKunde.Contains(kvp.Key) Then
                        FelderInGefBeurteilung.Add(kvp.Key, kvp.Value)
                    End If
                Next
            End If


            GBKunde.HoleDaten(ResourceStrings.LookupString(320134) & GefaehrdBeurteilID & ResourceStrings.LookupString(320470), True, False)

            If GBKunde.AnzahlZeilen > 0 Then
                ' Both of the last two categories are compared against the same customer query and
                ' key column, so an item the customer already has is excluded from both.
                GefBeurteilung.HoleDaten(ResourceStrings.LookupString(320430) & KDNr, True, False)

                Dim WeitereInGBAuftraggeber As New Dictionary(Of Integer, String)
                Dim WeitereInKunde As New List(Of Integer)

                For Each dr As DataRow In GefBeurteilung.Tabelle.Rows
                    WeitereInKunde.Add(CInt(dr(ResourceStrings.LookupString(14062)).ToString))
                Next

                For Each dr As DataRow In GBKunde.Tabelle.Rows
                    WeitereInGBAuftraggeber.Add(CInt(dr(ResourceStrings.LookupString(14062)).ToString), dr(ResourceStrings.LookupString(12633)).ToString)
                Next

                For Each kvp As KeyValuePair(Of Integer, String) In WeitereInGBAuftraggeber
                    If Not WeitereInKunde.Contains(kvp.Key) Then
                        FelderInGefBeurteilungWeitere.Add(kvp.Key, kvp.Value)
                    End If
                Next
            End If


            ' When all four categories are empty the method ends without a message or any write.
            If FelderInKunde.Count > 0 Or FelderInAuftraggeber.Count > 0 Or FelderInGefBeurteilung.Count > 0 Or FelderInGefBeurteilungWeitere.Count > 0 Then

                Dim Meldung As String
                Dim Mehrteilig As Boolean = False

                ' The total across categories picks the plural or singular wording; for example,
                ' one item in FelderInKunde plus one in FelderInAuftraggeber gives 2, so
                ' Mehrteilig becomes True and the plural closing text is used as well.
                If (FelderInKunde.Count + FelderInAuftraggeber.Count + FelderInGefBeurteilung.Count + FelderInGefBeurteilungWeitere.Count) > 1 Then
                    Mehrteilig = True
                    Meldung = ResourceStrings.LookupString(320317) & NClick & ResourceStrings.LookupString(320381)
                Else
                    Meldung = ResourceStrings.LookupString(320341) & NClick & ResourceStrings.LookupString(319638)
                End If


                ' Each non-empty category adds a separator, a singular or plural heading by its
                ' own count, and every value followed by a separator string; the Substring then
                ' drops the last two characters left after the final value.
                If FelderInKunde.Count > 0 Then
                    Meldung = Meldung & ResourceStrings.LookupString(29612)
                    If FelderInKunde.Count > 1 Then
                        Meldung = Meldung & ResourceStrings.LookupString(319616)
                    Else
                        Meldung = Meldung & ResourceStrings.LookupString(319738)
                    End If
                    For Each kvp In FelderInKunde
                        Meldung = Meldung & kvp.Value & ResourceStrings.LookupString(10201)
                    Next
                    Meldung = Meldung.Substring(0, Meldung.Length - 2)
                End If

                If FelderInAuftraggeber.Count > 0 Then
                    Meldung = Meldung & ResourceStrings.LookupString(29612)
                    If FelderInAuftraggeber.Count > 1 Then
                        Meldung = Meldung & ResourceStrings.LookupString(319702)
                    Else
                        Meldung = Meldung & ResourceStrings.LookupString(319540)
                    End If
                    For Each kvp In FelderInAuftraggeber
                        Meldung = Meldung & kvp.Value & ResourceStrings.LookupString(10201)
                    Next
                    Meldung = Meldung.Substring(0, Meldung.Length - 2)
                End If

                If FelderInGefBeurteilung.Count > 0 Then
                    Meldung = Meldung & ResourceStrings.LookupString(29612)
                    If FelderInGefBeurteilung.Count > 1 Then
                        Meldung = Meldung & ResourceStrings.LookupString(319507)
                    Else
                        Meldung = Meldung & ResourceStrings.LookupString(319491)
                    End If
                    For Each kvp In FelderInGefBeurteilung
                        Meldung = Meldung & kvp.Value & ResourceStrings.LookupString(10201)
                    Next
                    Meldung = Meldung.Substring(0, Meldung.Length - 2)
                End If

                If FelderInGefBeurteilungWeitere.Count > 0 Then
                    Meldung = Meldung & ResourceStrings.LookupString(29612)
                    If FelderInGefBeurteilungWeitere.Count > 1 Then
                        Meldung = Meldung & ResourceStrings.LookupString(319604)
                    Else
                        Meldung = Meldung & ResourceStrings.LookupString(319575)
                    End If
                    For Each kvp In FelderInGefBeurteilungWeitere
                        Meldung = Meldung & kvp.Value & ResourceStrings.LookupString(10201)
                    Next
                    Meldung = Meldung.Substring(0, Meldung.Length - 2)
                End If


                ' The closing text follows the same plural decision made before the category
                ' sections were added.
                If Mehrteilig Then
                    Meldung = Meldung & ResourceStrings.LookupString(319564)
                Else
                    Meldung = Meldung & ResourceStrings.LookupString(319884)
                End If
                ' Only OK leads to inserts; Cancel returns without touching the database.
                If MsgBox(Meldung, MsgBoxStyle.OkCancel, ResourceStrings.LookupString(15481)) = MsgBoxResult.Ok Then


                    ' One DBDaten object serves all inserts: each category loads its target table,
                    ' adds new rows and saves before the next category loads.
                    Dim EinträgeKunde As New DBDaten(AppGlobals.FDB)
                    Dim newRowKunde As DataRow

                    If FelderInKunde.Count > 0 Then
                        EinträgeKunde.HoleDaten(ResourceStrings.LookupString(326496), False, False)
                        For Each KVP As KeyValuePair(Of Integer, String) In FelderInKunde
                            newRowKunde = EinträgeKunde.Tabelle.NewRow
                            ' Every inserted row gets KDNr plus the item key, written into the
                            ' same key column that the matching comparison read from the customer
                            ' side.
                            newRowKunde(ResourceStrings.LookupString(14053)) = KDNr
                            newRowKunde(ResourceStrings.LookupString(54450)) = KVP.Key
                            EinträgeKunde.Tabelle.Rows.Add(newRowKunde)
                        Next
                        EinträgeKunde.Speichern("", Nothing)
                    End If


                    If FelderInAuftraggeber.Count > 0 Then
                        EinträgeKunde.HoleDaten(ResourceStrings.LookupString(327547), False, False)
                        For Each KVP As KeyValuePair(Of Integer, String) In FelderInAuftraggeber
                            newRowKunde = EinträgeKunde.Tabelle.NewRow
                            newRowKunde(ResourceStrings.LookupString(14053)) = KDNr
                            newRowKunde(ResourceStrings.LookupString(54418)) = KVP.Key
                            EinträgeKunde.Tabelle.Rows.Add(newRowKunde)
                        Next
                        EinträgeKunde.Speichern("", Nothing)
                    End If

                    If FelderInGefBeurteilung.Count > 0 Then
                        ' The third and fourth categories load the same table and write into the
                        ' same key column, consistent with both being compared against the same
                        ' customer query.
                        EinträgeKunde.HoleDaten(ResourceStrings.LookupString(319936), False, False)
                        For Each KVP As KeyValuePair(Of Integer, String) In FelderInGefBeurteilung
                            newRowKunde = EinträgeKunde.Tabelle.NewRow
                            newRowKunde(ResourceStrings.LookupString(14053)) = KDNr
                            newRowKunde(ResourceStrings.LookupString(14062)) = KVP.Key
                            EinträgeKunde.Tabelle.Rows.Add(newRowKunde)
                        Next
                        EinträgeKunde.Speichern("", Nothing)
                    End If

                    If FelderInGefBeurteilungWeitere.Count > 0 Then
                        EinträgeKunde.HoleDaten(ResourceStrings.LookupString(319936), False, False)
                        For Each KVP As KeyValuePair(Of Integer, String) In FelderInGefBeurteilungWeitere
                            newRowKunde = EinträgeKunde.Tabelle.NewRow
                            newRowKunde(ResourceStrings.LookupString(14053)) = KDNr
                            newRowKunde(ResourceStrings.LookupString(14062)) = KVP.Key
                            EinträgeKunde.Tabelle.Rows.Add(newRowKunde)
                        Next
                        EinträgeKunde.Speichern("", Nothing)
                    End If
                End If
            End If

        Catch ex As Exception
            ' Any failure in a query, conversion or save ends the method here; categories already
            ' saved are not undone by this code.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

#Region "neu mit den gröberen Schrift"

    ''' <summary>
    ''' Paints the status icons, the level icons and the rotated headers of dgvMain.
    ''' </summary>
    Private Sub OnGridCellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs)

        ' The Arbeitsmittel tab only fills the status column, while the other tabs jump to ende
        ' for level icons and rotated headers; both paths then reach ende2.
        Try

            ' While IsEditingDisabled is False the grid keeps its default painting entirely.
            If Not IsEditingDisabled Then Exit Sub

            If AppGlobals.ActiveTab <> AppGlobals.SelectedTabNames.Arbeitsmittel Then GoTo ende



            ' RowIndex is -1 for the header row, so only data rows in the status column are
            ' handled here.
            If e.RowIndex > -1 And e.ColumnIndex = dgvMain.Columns(ResourceStrings.LookupString(102165)).Index Then

                Dim vc As DataGridViewRow = dgvMain.Rows(e.RowIndex)
                ' The icon is only assigned while the cell value is still Nothing, so each row is
                ' set once and later repaints skip this lookup.
                If vc.Cells(ResourceStrings.LookupString(102165)).Value Is Nothing Then
                    ' The text of another column in the same row selects icon and tooltip; a
                    ' Nothing value in that column throws at ToString and ends in the Catch.
                    Select Case vc.Cells(ResourceStrings.LookupString(135918)).Value.ToString
                        Case ResourceStrings.LookupString(23882)
                            vc.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxx
                            vc.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(268251)
                        Case ResourceStrings.LookupString(23764)
                            vc.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxs
                            vc.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(268085)
                        Case ResourceStrings.LookupString(24384)
                            vc.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxt
                            vc.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(268066)
                        ' For this status a date column decides: a date after Today gets the same
                        ' icon as the second case, while a date equal to or before Today, or
                        ' DBNull, gets the same icon as the first case.
                        Case ResourceStrings.LookupString(29313)
                            If Not vc.Cells(ResourceStrings.LookupString(266565)).Value Is DBNull.Value Then
                                If CDate(vc.Cells(ResourceStrings.LookupString(266565)).Value) > Today Then
                                    vc.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxs
                                    vc.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(268085)
                                Else
                                    vc.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxx
                                    vc.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(268251)
                                End If
                            Else
                                vc.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxx
                                vc.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(268251)
                            End If
                        ' Any status not matched above gets its own fallback icon and tooltip.
                        Case Else
                            vc.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxu
                            vc.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(268059)
                    End Select

                End If

            End If
            ' Skips the level-icon section but still runs the header check at ende2.
            GoTo ende2

ende:


            ' The level section only applies to columns whose cell type full name equals the
            ' looked-up type name.
            If dgvMain.Columns(e.ColumnIndex).CellType.FullName = ResourceStrings.LookupString(324615) Then
                ' Row headers and column 0 are excluded, so icons only go into data cells from the
                ' second column on.
                If e.RowIndex > -1 And e.ColumnIndex > 0 Then
                    ' Icon size grows by 6 pixels per unit of scale: at 1.0 it is 15 - 0 = 15, at
                    ' 2.0 it is 30 - 9 = 21, and at 1.5 CInt rounds half to even, giving 22 - 4 =
                    ' 18.
                    Dim durchmesser As Integer = CInt(15 * DatabaseUpdater.UiScale) - CInt(9 * DatabaseUpdater.UiScale - 9)
                    ' The cell's BackColor picks the icon and the first matching level wins; Color
                    ' equality also compares the color's name and known-color state, not only its
                    ' ARGB value.
                    If dgvMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = Level1BackColor Then
                        dgvMain.Rows(e.RowIndex).Cells(e.ColumnIndex).ToolTipText = ResourceStrings.LookupString(319769)

                        ' The cell is painted normally first and the icon drawn over it; setting
                        ' Handled afterwards stops the grid from painting the cell again over the
                        ' icon.
                        e.Paint(e.CellBounds, DataGridViewPaintParts.All)
                        ' Both the resource image and the thumbnail made from it are disposed when
                        ' the Using block ends.
                        Using bild As Image = My.Resources.vxs, black As Image = bild.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)

                            Dim Farbe As Color = Level1BackColor
                            ' The icon sits 7 pixels from the left and 3 from the top, scaled to a
                            ' durchmesser square whatever the thumbnail size.
                            e.Graphics.DrawImage(black, e.CellBounds.Left + 7, e.CellBounds.Top + 3, durchmesser, durchmesser)
                        End Using
                        e.Handled = True
                    ElseIf dgvMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = Level2BackColor Then

                        dgvMain.Rows(e.RowIndex).Cells(e.ColumnIndex).ToolTipText = ResourceStrings.LookupString(319868)

                        e.Paint(e.CellBounds, DataGridViewPaintParts.All)

                        Dim Farbe As Color = Level2BackColor
                        Using bild As Image = My.Resources.vxz, black As Image = bild.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
                            e.Graphics.DrawImage(black, e.CellBounds.Left + 7, e.CellBounds.Top + 3, durchmesser, durchmesser)
                        End Using
                        e.Handled = True
                    ElseIf dgvMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = Level3BackColor Then

                        dgvMain.Rows(e.RowIndex).Cells(e.ColumnIndex).ToolTipText = ResourceStrings.LookupString(319819)

                        e.Paint(e.CellBounds, DataGridViewPaintParts.All)

                        Dim Farbe As Color = Level3BackColor
                        Using bild As Image = My.Resources.vxx, black As Image = bild.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
                            e.Graphics.DrawImage(black, e.CellBounds.Left + 7, e.CellBounds.Top + 3, durchmesser, durchmesser)
                        End Using
                        e.Handled = True
                    Else
                        ' Any other color only gets a tooltip; Handled stays False, so the grid
                        ' paints the cell itself.
                        dgvMain.Rows(e.RowIndex).Cells(e.ColumnIndex).ToolTipText = ResourceStrings.LookupString(321161)

                    End If
                End If

                'Beim Header von CellZetAnteil vertical malen
                If e.RowIndex = -1 And ColumnHeadersRotated Then

                    ' Moving the origin to the cell's bottom-left corner and rotating by 270
                    ' degrees makes the header text run from bottom to top, starting 5 units
                    ' inside the corner.
                    e.PaintBackground(e.CellBounds, True)
                    e.Graphics.TranslateTransform(e.CellBounds.Left, e.CellBounds.Bottom)
                    e.Graphics.RotateTransform(270)

                    Dim strgBrush As Brush = Brushes.Black
                    ' Headers whose font color is DarkGray keep that color after rotation; all
                    ' others are drawn in black.
                    If e.CellStyle.ForeColor = Color.DarkGray Then
                        strgBrush = Brushes.DarkGray
                    End If

                    e.Graphics.DrawString(e.FormattedValue.ToString, e.CellStyle.Font, strgBrush, 5, 5)

                    'soll man machen !!!!
                    e.Graphics.ResetTransform()
                    e.Handled = True
                End If
            End If

ende2:

            ' A second cell type gets the same rotated header, always in black; this check runs on
            ' both the Arbeitsmittel path and the other path.
            If dgvMain.Columns(e.ColumnIndex).CellType.FullName = ResourceStrings.LookupString(51329) Then
                If e.RowIndex = -1 And ColumnHeadersRotated Then
                    e.PaintBackground(e.CellBounds, True)
                    e.Graphics.TranslateTransform(e.CellBounds.Left, e.CellBounds.Bottom)
                    e.Graphics.RotateTransform(270)
                    e.Graphics.DrawString(e.FormattedValue.ToString, e.CellStyle.Font, Brushes.Black, 5, 5)
                    'soll man machen !!!!
                    e.Graphics.ResetTransform()
                    e.Handled = True
                End If
                GoTo ende3
            End If

ende3:


        Catch ex As Exception
            ' Painting errors are reported and the handler ends without setting Handled for the
            ' failed cell.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            GoTo schluss
        End Try

schluss:


    End Sub

#End Region

    ''' <summary>
    ''' Passes TreePathLabel's current text to DocumentTools.ShowMessage.
    ''' </summary>
    Private Sub CopyTreeTextToClipboard(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        DocumentTools.ShowMessage(TreePathLabel.Text)
    End Sub

    ''' <summary>
    ''' Baumrecht above 0 allows opening a node with Enter; 2 or more also allows the editing
    ''' shortcuts, F2 renaming and the selection flags.
    ''' </summary>
    Private Sub HandleTreeKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NavigationTree.KeyDown

        If Baumrecht > 0 Then
            If e.KeyCode = Keys.Enter Then
                Dim kdp As New DBDaten(AppGlobals.FDB)
                If NavigationTree.SelectedNode IsNot Nothing Then
                    ' The selected node's Tag is appended to the query; if no row comes back,
                    ' Rows(0) throws, and this handler has no Try.
                    kdp.HoleDaten(ResourceStrings.LookupString(171073) & NavigationTree.SelectedNode.Tag.ToString, True, False)

                    ' The column value from the first row is converted to Integer and used as the
                    ' ID of the node to open.
                    Dim nodeid As Integer = CInt(kdp.Tabelle.Rows(0)(ResourceStrings.LookupString(321233)))
                    sbTreeOpenNodeDialog(nodeid)
                End If
            End If
        End If
        If Baumrecht >= 2 Then
            ' Each key press at this permission level clears SuppressNodeSelect.
            SuppressNodeSelect = False
            If e.Shift Then ShiftKeyDown = True
            ' Ctrl+C calls RelocateObject, Ctrl+V ProcessTreeAction and Ctrl+X AssignObject; the
            ' checks are independent If statements, not an exclusive chain.
            If e.Control And e.KeyCode = Keys.C Then RelocateObject()
            If e.Control And e.KeyCode = Keys.V Then ProcessTreeAction()
            If e.Control And e.KeyCode = Keys.X Then AssignObject()
            ' CtrlKeyDown is only set when Ctrl itself is pressed and stays True until any KeyUp;
            ' HandleTreeNodeSelected reads it to toggle nodes in the selection lists.
            If e.KeyCode = Keys.ControlKey Then CtrlKeyDown = True

            If e.KeyCode = Keys.Delete Then DeleteSelectedNodes()
            If e.KeyCode = Keys.F2 Then
                If NavigationTree.SelectedNode IsNot Nothing Then
                    ' Nodes drawn in ReadOnlyNodeColor cannot be renamed; LabelEdit must be True
                    ' before BeginEdit, since TreeNode.BeginEdit throws otherwise.
                    If NavigationTree.SelectedNode.ForeColor <> DatabaseUpdater.ReadOnlyNodeColor Then
                        NavigationTree.LabelEdit = True
                        NavigationTree.SelectedNode.BeginEdit()
                    End If
                End If
            End If
            ' Right on a collapsed node and Left on an expanded node both set ExpandRequested to
            ' True, leaving the expand or collapse to code that reads the flag.
            If e.KeyCode = Keys.Right Then
                If NavigationTree.SelectedNode IsNot Nothing AndAlso Not NavigationTree.SelectedNode.IsExpanded Then
                    ExpandRequested = True
                End If
            End If

            If e.KeyCode = Keys.Left Then
                If NavigationTree.SelectedNode IsNot Nothing AndAlso NavigationTree.SelectedNode.IsExpanded Then
                    ExpandRequested = True
                End If
            End If

        End If

    End Sub
    ''' <summary>
    ''' Releasing any key clears both flags, so releasing Shift while Ctrl is still held also clears
    ''' CtrlKeyDown.
    ''' </summary>
    Private Sub ResetKeyFlags(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NavigationTree.KeyUp
        ShiftKeyDown = False
        CtrlKeyDown = False
    End Sub

    Private Sub HandleTreeNodeSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles NavigationTree.AfterSelect
        Try
            ' The click timer is stopped even when SkipNodeHandling makes the handler return
            ' immediately.
            StopClickTimer()
            If SkipNodeHandling Then Exit Sub

            SelectedNodeLabel.Text = NavigationTree.SelectedNode.Text
            ' With Ctrl held the node is toggled in LISelKnoten; without Ctrl the list is reset to
            ' just this node.
            If CtrlKeyDown Then
                If LISelKnoten.Contains(NavigationTree.SelectedNode) Then
                    LISelKnoten.Remove(NavigationTree.SelectedNode)
                Else
                    LISelKnoten.Add(NavigationTree.SelectedNode)
                End If
            Else
                LISelKnoten.Clear()
                LISelKnoten.Add(NavigationTree.SelectedNode)
            End If


            ' LiselohneKinder keeps selected nodes without descendants of other selected nodes:
            ' with the checkbox on, Ctrl-clicking child C while its parent P is listed does not
            ' add C, and Ctrl-clicking P while C is listed adds P and removes C.
            If CtrlKeyDown Then
                If LiselohneKinder.Contains(NavigationTree.SelectedNode) Then
                    LiselohneKinder.Remove(NavigationTree.SelectedNode)
                Else

                    Dim AlleOberen As Boolean = True
                    Dim CheckKnoten As TreeNode = NavigationTree.SelectedNode
                    ' With the checkbox off no ancestor check runs, so the node is always added
                    ' and listed descendants stay.
                    If IncludeSubNodesCheckBox.Checked = True Then
                        Do While CheckKnoten.Parent IsNot Nothing
                            If LiselohneKinder.Contains(CheckKnoten.Parent) Then
                                AlleOberen = False
                                Exit Do
                            End If
                            CheckKnoten = CheckKnoten.Parent

                        Loop
                    End If
                    If AlleOberen Then LiselohneKinder.Add(NavigationTree.SelectedNode)


                    If AlleOberen Then
                        If IncludeSubNodesCheckBox.Checked Then RemoveChildNodesFromList(NavigationTree.SelectedNode)
                    End If
                End If
            Else
                LiselohneKinder.Clear()
                LiselohneKinder.Add(NavigationTree.SelectedNode)
            End If


            ' Forces an immediate repaint of the tree once both selection lists have changed.
            NavigationTree.Update()
            NavigationTree.Refresh()


            ' Replaces one looked-up substring in the label text with another.
            If SelectedNodeLabel.Text.Contains(ResourceStrings.LookupString(1975)) Then SelectedNodeLabel.Text = SelectedNodeLabel.Text.Replace(ResourceStrings.LookupString(1975), ResourceStrings.LookupString(1973))
            ' With SuppressDetailUpdate set the selection lists and label are still updated, but
            ' buttons and detail display are left unchanged.
            If SuppressDetailUpdate Then Exit Sub

            DetailViewIsActive = False
            ' Expand is only enabled for a collapsed node that has children and Collapse only for
            ' an expanded node, so at most one of the two is enabled.
            If e.Node.IsExpanded = False Then
                CollapseButton.Enabled = False
                If e.Node.Nodes.Count > 0 Then ExpandButton.Enabled = True Else ExpandButton.Enabled = False
            Else
                ExpandButton.Enabled = False
                CollapseButton.Enabled = True
            End If

            ' Without a licence FormUpdate(True, False) runs before the details are shown.
            If AppGlobals.IsLicensed = False Then
                FormUpdate(True, False)
            End If

            ShowSelectedNodeDetails()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Walks all descendants depth-first and removes each from LiselohneKinder; recursion continues
    ''' below children that were not listed, so grandchildren are removed too.
    ''' </summary>
    Private Sub RemoveChildNodesFromList(ByVal e As TreeNode)
        Try

            For Each Knd As TreeNode In e.Nodes
                If LiselohneKinder.Contains(Knd) Then
                    LiselohneKinder.Remove(Knd)
                End If

                RemoveChildNodesFromList(Knd)
            Next
        Catch ex As Exception
            ' An exception ends only the loop at the level where it occurs; the calling level
            ' continues with its remaining children.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Class
