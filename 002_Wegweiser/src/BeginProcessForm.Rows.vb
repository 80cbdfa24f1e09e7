' Manages row behaviour for the tree-shaped grid on this form: it highlights caption labels for
' the current row, sizes combo drop-down editors, records pending edits, shows or hides groups of
' rows, and builds an empty report data set. Most column positions depend on _mode: Standard mode
' uses one set of indices and every other mode uses a lower set. Hiding rows first runs
' SelectParentRow, which moves the selection up to the nearest node row and recolours the labels
' through ColorizeRow. During that programmatic select, _isInitializing is set, so any ColorizeRow
' call made in that window returns without effect. Each handler catches its own exceptions and
' passes them to clsJvErr.jvErr with the same resource message.
Imports System.Data.OleDb
Imports System.Array
Imports System.Enum
Imports System.String
Imports System.ComponentModel
Imports combit.ListLabel26
Imports C1.Win.C1FlexGrid
Imports lorreVel
Partial Public Class BeginProcessForm
    Inherits frmParGrand

    ''' <summary>
    ''' Clears all five labels, then paints yellow the label that matches the row kind. Leaf rows
    ''' choose by mode. Node rows choose by tree level, and rows below level 2 also look at cell
    ''' contents. Level-2 nodes outside Standard mode can light zero, one or two labels.
    ''' </summary>
    Private Sub ColorizeRow(lngRow As Integer)

        Try
            Dim top As Row
            Dim istKnoten As Boolean

            ' Indices below 1 are ignored, so row 0 is never used to colour the labels.
            If lngRow < 1 Then Exit Sub
            ' SelectParentRow sets this flag around its own Select call and then calls this method
            ' explicitly once the flag is cleared.
            If Me._isInitializing Then Exit Sub

            ' Reset All Background Colors
            Me.CaptionLabel.BackColor = System.Drawing.Color.Transparent
            Me.DetailLabel.BackColor = System.Drawing.Color.Transparent
            Me.CountLabel.BackColor = System.Drawing.Color.Transparent
            Me.TotalLabel.BackColor = System.Drawing.Color.Transparent
            Me.NoteLabel.BackColor = System.Drawing.Color.Transparent
            top = Me.DataGrid.Rows(lngRow)
            ' Leaf rows take the first branch and tree nodes take the level switch below.
            istKnoten = top.IsNode
            If Not istKnoten Then
                If Me._mode = DatabaseUpdater.HighlightKind.Standard Then
                    Me.NoteLabel.BackColor = System.Drawing.Color.Yellow
                ElseIf Me._mode = DatabaseUpdater.HighlightKind.Messe Then
                    ' In Messe mode, the name of the style on column 4 decides the label: a
                    ' matching name lights CountLabel, and any other name lights TotalLabel.
                    Dim oldStyleCell = Me.DataGrid.GetCellStyle(lngRow, 4)
                    If oldStyleCell.Name = ResourceStrings.LookupString(142630) Then
                        Me.CountLabel.BackColor = System.Drawing.Color.Yellow
                    Else
                        Me.TotalLabel.BackColor = System.Drawing.Color.Yellow
                    End If
                Else
                    Me.TotalLabel.BackColor = System.Drawing.Color.Yellow
                End If
            Else
                ' Example: a level-1 node lights DetailLabel, and a level-5 node falls to Case
                ' Else and is decided by column 4.
                Select Case top.Node.Level
                    Case 0
                        Me.CaptionLabel.BackColor = System.Drawing.Color.Yellow
                    Case 1
                        Me.DetailLabel.BackColor = System.Drawing.Color.Yellow
                    Case 2
                        If Me._mode = DatabaseUpdater.HighlightKind.Standard Then
                            Me.CountLabel.BackColor = System.Drawing.Color.Yellow
                        Else
                            ' These checks run independently of each other. A level-2 row with
                            ' text in columns 2 and 3 lights two labels, and a row with both
                            ' columns empty lights none.
                            If top.Item(2) IsNot Nothing Then
                                If top.Item(2).ToString.Length > 0 Then
                                    Me.CountLabel.BackColor = System.Drawing.Color.Yellow
                                End If
                            End If
                            If top.Item(3) IsNot Nothing Then
                                If top.Item(3).ToString.Length > 0 Then
                                    ' Column 3 text lights TotalLabel in Messe mode and NoteLabel
                                    ' in every other non-Standard mode.
                                    If Me._mode = DatabaseUpdater.HighlightKind.Messe Then
                                        Me.TotalLabel.BackColor = System.Drawing.Color.Yellow
                                    Else
                                        Me.NoteLabel.BackColor = System.Drawing.Color.Yellow
                                    End If
                                End If
                            End If
                        End If

                    Case Else

                        ' Any non-empty text in column 4 lights TotalLabel. A Nothing value or an
                        ' empty string lights NoteLabel.
                        Dim gnMark = False
                        If top(4) IsNot Nothing Then
                            If top(4).ToString.Length > 0 Then
                                gnMark = True
                            End If
                        End If
                        If gnMark Then
                            Me.TotalLabel.BackColor = System.Drawing.Color.Yellow

                        Else
                            Me.NoteLabel.BackColor = System.Drawing.Color.Yellow

                        End If

                End Select
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Runs when a combo editor opens in the grid. It sets the drop-down width from UiScale and
    ''' disables auto-complete for the wider lists.
    ''' </summary>
    Private Sub ConfigureEditor(sender As Object, e As RowColEventArgs) Handles DataGrid.ComboDropDown
        Try

            ' Column 12 in Standard mode and column 9 in other modes return before the editor is
            ' touched.
            If Me._mode = DatabaseUpdater.HighlightKind.Standard Then
                If e.Col = 12 Then Exit Sub
            End If
            If Not Me._mode = DatabaseUpdater.HighlightKind.Standard Then
                If e.Col = 9 Then Exit Sub
            End If

            ' CType returns Nothing only when there is no editor; an editor of another type throws
            ' and ends up in the handler below.
            Dim combo = CType(Me.DataGrid.Editor, ComboBox)
            If combo IsNot Nothing Then


                ' Columns 6 to 9 get half the width of the others. With UiScale 1.5, that is 150
                ' instead of 300. Column 9 only reaches this branch in Standard mode, because
                ' other modes exit earlier.
                If e.Col = 9 Or e.Col = 8 Or e.Col = 6 Or e.Col = 7 Then
                    combo.DropDownWidth = CInt(DatabaseUpdater.UiScale * 100.0F)
                    Exit Sub
                End If


                combo.DropDownWidth = CInt(DatabaseUpdater.UiScale * 200.0F)
                ' Auto-complete is switched off only for the wider lists; the narrow columns above
                ' keep their current setting.
                combo.AutoCompleteMode = Windows.Forms.AutoCompleteMode.None

                Dim yyCellStyle = Me.DataGrid.GetCellStyle(e.Row, e.Col)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Runs when a combo editor closes. Columns 10, 11, 12 and 15 set _hasPendingChanges.
    ''' PairButtons.HasChanged is set after every close, whatever the column.
    ''' </summary>
    Private Sub MarkChanged(sender As Object, e As RowColEventArgs) Handles DataGrid.ComboCloseUp
        If e.Col = 15 Or e.Col = 12 Or e.Col = 10 Or e.Col = 11 Then
            Me._hasPendingChanges = True
        End If
        Me.PairButtons.HasChanged = True

    End Sub

    ''' <summary>
    ''' The button caption acts as the toggle state. If it contains the "hide" text, marked rows are
    ''' hidden and the caption changes; otherwise they are shown.
    ''' </summary>
    Private Sub ToggleRowVisibility(sender As Object, e As EventArgs) Handles SecondButton.Click

        Dim i As Integer
        Dim i2 As Integer
        Dim blnVisible As Boolean
        Try
            ' Example: in Standard mode, rows are marked by the style names on columns 5 and 12;
            ' in other modes, by columns 3 and 9.
            Select Case Me._mode = DatabaseUpdater.HighlightKind.Standard
                Case True
                    i = 5
                    i2 = 12
                Case False
                    i = 3
                    i2 = 9
            End Select

            If Me.SecondButton.Text.Contains(ResourceStrings.LookupString(227681)) Then
                blnVisible = False
                ' The selection moves to the nearest node row before any leaf rows are hidden.
                Call SelectParentRow()
                Me.SecondButton.Text = ResourceStrings.LookupString(227693)
            Else
                blnVisible = True
                Me.SecondButton.Text = ResourceStrings.LookupString(170862)
            End If


            ' Every row is checked, including row 0. A row matching either style name gets the new
            ' visibility, and rows matching neither keep their current state.
            For Each row As Row In Me.DataGrid.Rows

                ' GetCellStyle can return Nothing for a cell without an assigned style, hence the
                ' null checks.
                Dim oldStyleCell = Me.DataGrid.GetCellStyle(row.Index, i)
                If oldStyleCell IsNot Nothing Then
                    If oldStyleCell.Name = ResourceStrings.LookupString(164302) Then
                        row.Visible = blnVisible
                    End If
                End If
                oldStyleCell = Me.DataGrid.GetCellStyle(row.Index, i2)
                If oldStyleCell IsNot Nothing Then
                    If oldStyleCell.Name = ResourceStrings.LookupString(2076) Then
                        row.Visible = blnVisible
                    End If
                End If


            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Hides or shows the row blocks whose flag column (6 in Standard, 4 otherwise) parses as
    ''' False. The caption carries the state in the same way as SecondButton.
    ''' </summary>
    Private Sub ToggleAllRows(sender As Object, e As EventArgs) Handles FirstButton.Click
        Try
            Dim i As Integer
            Select Case Me._mode = DatabaseUpdater.HighlightKind.Standard
                Case True
                    i = 6
                Case False
                    i = 4
            End Select

            If Me.FirstButton.Text.Contains(ResourceStrings.LookupString(227681)) Then

                ' Row 0 is skipped. CBool accepts text such as "True", "False" or numbers; any
                ' other text throws, which ends the loop in the handler.
                For indexRow As Integer = 1 To Me.DataGrid.Rows.Count - 1
                    If Me.DataGrid.Rows(indexRow).Item(i) IsNot Nothing Then
                        If Not CBool(Me.DataGrid.Rows(indexRow).Item(i).ToString) Then
                            ' Also eine entdeckte Makierung ausblenden
                            SelectParentRow()
                            SetRowVisibility(indexRow, False)

                        End If
                    End If

                Next

                Me.FirstButton.Text = ResourceStrings.LookupString(227655)
            Else


                Me.FirstButton.Text = ResourceStrings.LookupString(170138)

                ' Showing rows does not move the selection; it only restores each block through
                ' SetRowVisibility.
                For indexRow As Integer = 1 To Me.DataGrid.Rows.Count - 1
                    If Me.DataGrid.Rows(indexRow).Item(i) IsNot Nothing Then
                        If Not CBool(Me.DataGrid.Rows(indexRow).Item(i).ToString) Then
                            Call SetRowVisibility(indexRow, True)
                        End If
                    End If
                Next

            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub
    ''' <summary>
    ''' Sets the visibility of the base row, the row above it, and the run of rows below it whose
    ''' column i (9 in Standard, 7 otherwise) carries the matching style name. The walk stops at the
    ''' first row without that style.
    ''' </summary>
    Private Sub SetRowVisibility(lngBasisRow As Integer, blnVisible As Boolean)

        Try
            Dim i As Integer = 0
            Dim indexRow As Row
            Select Case Me._mode = DatabaseUpdater.HighlightKind.Standard
                Case True
                    i = 9
                Case False
                    i = 7

            End Select

            indexRow = Me.DataGrid.Rows(lngBasisRow)
            indexRow.Visible = blnVisible
            ' When called with base row 1, this line changes row 0.
            indexRow = Me.DataGrid.Rows(lngBasisRow - 1)
            indexRow.Visible = blnVisible

            ' Example: with base 10, rows 11 and 12 matching and row 13 not, rows 9 to 12 change
            ' and the loop exits at row 13.
            For indexRowLoop As Integer = lngBasisRow + 1 To Me.DataGrid.Rows.Count - 1
                indexRow = Me.DataGrid.Rows(indexRowLoop)
                Dim styleX As CellStyle
                styleX = Me.DataGrid.GetCellStyle(indexRowLoop, i)


                If styleX IsNot Nothing Then
                    If styleX.Name = ResourceStrings.LookupString(229040) Then
                        indexRow.Visible = blnVisible
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Walks up from the first selected row past leaf rows to the nearest node row and selects it.
    ''' If the selection is already on a node, nothing changes.
    ''' </summary>
    Private Sub SelectParentRow()

        Try
            Dim lngCurrentRow As Integer = Me.DataGrid.Selection.r1
            Dim lngRowLoop As Integer
            Dim top As Row

            lngRowLoop = lngCurrentRow

            top = Me.DataGrid.Rows(lngRowLoop)

            ' Example: selection on leaf row 7, rows 6 and 5 are also leaves, row 4 is a node, so
            ' row 4 is selected.
            If IsLeafRow(lngRowLoop) Then
                lngRowLoop -= 1
                While IsLeafRow(lngRowLoop)
                    lngRowLoop -= 1
                End While

            End If


            If Not lngCurrentRow = lngRowLoop Then
                ' The flag makes ColorizeRow ignore any call raised by the Select below. It is
                ' cleared right after, so the explicit call further down does the recolouring.
                Me._isInitializing = True


                Dim csSicht3 As CellRange
                ' Only the row bounds are set, so the new range covers that single row.
                csSicht3 = New CellRange With {
                .r1 = lngRowLoop,
                .r2 = lngRowLoop
            }
                Me.DataGrid.Select(csSicht3)
                Me._isInitializing = False


                Call ColorizeRow(lngRowLoop)
                Exit Sub
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub
    ''' <summary>
    ''' Returns True for any row that is not a tree node.
    ''' </summary>
    Private Function IsLeafRow(lngRow As Integer) As Boolean
        Try
            IsLeafRow = False

            Dim o As Row = Me.DataGrid.Rows(lngRow)
            If o.IsNode Then Return False

            Return True


        Catch ex As Exception
            ' An index outside the grid lands here, and the function returns the False set at its
            ' start. That stops the upward walk in SelectParentRow.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Builds four empty tables whose column types come from type names passed to Type.GetType. It
    ''' collects fifteen task names, links two of the tables with a relation, and hands the data set
    ''' and task list to clsBerichteKreieren.DesignMitDataset.
    ''' </summary>
    Private Sub ExportReport(sender As Object, e As EventArgs) Handles ReportButton.Click

        Dim colAufgaben As List(Of String) = New List(Of String)
        Try
            Dim oBericht As clsBerichteKreieren
            Dim colTabellen As List(Of DataTable) = New List(Of DataTable)
            oBericht = New clsBerichteKreieren(DatabaseUpdater.UserReportName, DatabaseUpdater.ReportFolderPath)

            colAufgaben.Add(ResourceStrings.LookupString(15947))
            colAufgaben.Add(ResourceStrings.LookupString(16309))
            colAufgaben.Add(ResourceStrings.LookupString(15608))
            colAufgaben.Add(ResourceStrings.LookupString(16319))
            colAufgaben.Add(ResourceStrings.LookupString(16294))
            colAufgaben.Add(ResourceStrings.LookupString(229049))
            colAufgaben.Add(ResourceStrings.LookupString(229025))
            colAufgaben.Add(ResourceStrings.LookupString(229015))
            colAufgaben.Add(ResourceStrings.LookupString(43860))
            colAufgaben.Add(ResourceStrings.LookupString(59804))
            colAufgaben.Add(ResourceStrings.LookupString(2076))
            colAufgaben.Add(ResourceStrings.LookupString(59800))
            colAufgaben.Add(ResourceStrings.LookupString(162603))
            colAufgaben.Add(ResourceStrings.LookupString(162565))

            ' No rows are filled here; each table only defines its schema.
            Dim outTabelle As System.Data.DataTable = New System.Data.DataTable(ResourceStrings.LookupString(229020))
            outTabelle.Columns.Add(ResourceStrings.LookupString(45336), Type.GetType(ResourceStrings.LookupString(16149)))
            outTabelle.Columns.Add(ResourceStrings.LookupString(228997), Type.GetType(ResourceStrings.LookupString(61024)))
            outTabelle.Columns.Add(ResourceStrings.LookupString(229005), Type.GetType(ResourceStrings.LookupString(16149)))
            outTabelle.Columns.Add(ResourceStrings.LookupString(229118), Type.GetType(ResourceStrings.LookupString(61024)))
            outTabelle.Columns.Add(ResourceStrings.LookupString(229089), Type.GetType(ResourceStrings.LookupString(16149)))
            outTabelle.Columns.Add(ResourceStrings.LookupString(229078), Type.GetType(ResourceStrings.LookupString(61024)))
            outTabelle.Columns.Add(ResourceStrings.LookupString(229083), Type.GetType(ResourceStrings.LookupString(61024)))
            outTabelle.Columns.Add(ResourceStrings.LookupString(229058), Type.GetType(ResourceStrings.LookupString(16149)))
            outTabelle.Columns.Add(ResourceStrings.LookupString(228919), Type.GetType(ResourceStrings.LookupString(61024)))
            outTabelle.Columns.Add(ResourceStrings.LookupString(228920), Type.GetType(ResourceStrings.LookupString(61024)))
            colTabellen.Add(outTabelle)

            Dim dtcMassn As New System.Data.DataTable(ResourceStrings.LookupString(228906))
            dtcMassn.Columns.Add(ResourceStrings.LookupString(11740), Type.GetType(ResourceStrings.LookupString(16149)))
            dtcMassn.Columns.Add(ResourceStrings.LookupString(228895), Type.GetType(ResourceStrings.LookupString(16149)))
            dtcMassn.Columns.Add(ResourceStrings.LookupString(228869), Type.GetType(ResourceStrings.LookupString(16149)))
            dtcMassn.Columns.Add(ResourceStrings.LookupString(65258), Type.GetType(ResourceStrings.LookupString(16149)))
            dtcMassn.Columns.Add(ResourceStrings.LookupString(228875), Type.GetType(ResourceStrings.LookupString(16149)))
            dtcMassn.Columns.Add(ResourceStrings.LookupString(36754), Type.GetType(ResourceStrings.LookupString(16149)))
            dtcMassn.Columns.Add(ResourceStrings.LookupString(228988), Type.GetType(ResourceStrings.LookupString(16149)))
            dtcMassn.Columns.Add(ResourceStrings.LookupString(36749), Type.GetType(ResourceStrings.LookupString(16149)))
            dtcMassn.Columns.Add(ResourceStrings.LookupString(164199), Type.GetType(ResourceStrings.LookupString(16149)))
            dtcMassn.Columns.Add(ResourceStrings.LookupString(227956), Type.GetType(ResourceStrings.LookupString(16149)))
            dtcMassn.Columns.Add(ResourceStrings.LookupString(228963), Type.GetType(ResourceStrings.LookupString(61024)))
            colTabellen.Add(dtcMassn)

            Dim einz As New System.Data.DataTable(ResourceStrings.LookupString(65165))
            einz.Columns.Add(ResourceStrings.LookupString(59705), Type.GetType(ResourceStrings.LookupString(16149)))
            einz.Columns.Add(ResourceStrings.LookupString(60947), Type.GetType(ResourceStrings.LookupString(16149)))
            einz.Columns.Add(ResourceStrings.LookupString(59662), Type.GetType(ResourceStrings.LookupString(16149)))
            einz.Columns.Add(ResourceStrings.LookupString(60953), Type.GetType(ResourceStrings.LookupString(16149)))
            einz.Columns.Add(ResourceStrings.LookupString(60943), Type.GetType(ResourceStrings.LookupString(16149)))
            einz.Columns.Add(ResourceStrings.LookupString(60937), Type.GetType(ResourceStrings.LookupString(16149)))
            ' The task name for the third table is appended after the fourteen added above.
            colAufgaben.Add(ResourceStrings.LookupString(61176))

            Dim inarernrablage1 As DataTable = New System.Data.DataTable(ResourceStrings.LookupString(61055))
            inarernrablage1.Columns.Add(ResourceStrings.LookupString(59705), Type.GetType(ResourceStrings.LookupString(16149)))
            inarernrablage1.Columns.Add(ResourceStrings.LookupString(60947), Type.GetType(ResourceStrings.LookupString(16149)))
            inarernrablage1.Columns.Add(ResourceStrings.LookupString(59662), Type.GetType(ResourceStrings.LookupString(16149)))
            inarernrablage1.Columns.Add(ResourceStrings.LookupString(60953), Type.GetType(ResourceStrings.LookupString(16149)))

            Dim ergebnis As DataSet = New DataSet()
            ergebnis.Tables.Add(outTabelle)
            ergebnis.Tables.Add(dtcMassn)
            ergebnis.Tables.Add(einz)
            ergebnis.Tables.Add(inarernrablage1)

            ' Both columns are looked up by name, so each must match a column added above. DataSet
            ' also requires the parent and child columns to share the same data type.
            ergebnis.Relations.Add(ResourceStrings.LookupString(61165), outTabelle.Columns.Item(ResourceStrings.LookupString(228919)), dtcMassn.Columns.Item(ResourceStrings.LookupString(227512)))

            oBericht.DesignMitDataset(ergebnis, colAufgaben, Gefährdungsbeurteilungen.GefGlobales.gStrMisc)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub
    ''' <summary>
    ''' Standard mode calls PrintReport and every other mode calls BuildReport, both with False.
    ''' </summary>
    Private Sub ResetFilters(sender As Object, e As EventArgs) Handles ResetButton.Click

        If Me._mode = DatabaseUpdater.HighlightKind.Standard Then
            Call PrintReport(False)
        Else
            Call BuildReport(False)
        End If
    End Sub


End Class
