' Drives the lower grid on this form. Double-click or Enter opens a modal detail dialog for the
' selected row. Deletion runs an SQL command per confirmed row. The current sort column is
' remembered, the grid is printed through a report builder, and dropped files are opened as
' documents for this record. Double-click, Enter, printing and drag-enter first check ObjID,
' directly or through bIstNeu, so an unsaved record is saved before dependent work runs.
' GenerateReport2 and DesignReport both build their table through CreateReportTable, so the
' designer and the printed report share one column layout. After the dialog or a deletion,
' LoadToolList reloads the grid, and the selection is restored by row index.
Partial Public Class frmArbeitsmittel
    Inherits System.Windows.Forms.Form

    ' Internal Classes
    Private Class PrintOptions
        Public Header As String
        Public Width As Integer
        Public Offset As Integer
        Public Titel As String
        Public Subtitle As String
        Public Landscape As Boolean
    End Class

    ''' <summary>
    ''' Declared WithEvents so that handlers on this form can attach to its events through Handles
    ''' clauses.
    ''' </summary>
    Public WithEvents JvCboNavII1 As jvCboNavII

    ''' <summary>
    ''' Klick in Button Arbeitsmittel (sub-form) zu erledigende Dinge
    ''' </summary>
    Private Sub pNeuCTX()
        Try
            ' Only the first selected row is opened; with no selection an information box is shown
            ' instead.
            If Me.lowerGrid.SelectedRows.Count > 0 Then
                Dim frm As New frmArbPruefZwng
                ' The index is kept so the same grid position can be reselected once the dialog
                ' has closed and the list may have been reloaded.
                Dim iListRow As Integer = lowerGrid.SelectedRows(0).Index
                With frm
                    .ID = CInt(Me.lowerGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(45339)).Value.ToString)

                    .PrmSt = AccessLevel
                    .bVonTermine = False
                    ' Every grid row, not only the selected one, goes into the dialog's navigation
                    ' list as an integer key and name pair, so the dialog receives the whole list.
                    For Each col As DataGridViewRow In lowerGrid.Rows
                        .JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(lowerGrid.Rows(col.Index).Cells(ResourceStrings.LookupString(45339)).Value.ToString), lowerGrid.Rows(col.Index).Cells(ResourceStrings.LookupString(13887)).Value.ToString))
                    Next

                    ' The fade-in before ShowDialog and the fade-out after it bracket the modal
                    ' dialog, and the grid is reloaded only when the dialog returns OK.
                    Call FadeEffect.BeginFadeIn(Me, False)
                    If .ShowDialog() = DialogResult.OK Then
                        Call Me.LoadToolList()
                    End If
                    Call FadeEffect.BeginFadeOut(Me)
                    ' Disposed explicitly, because a form shown with ShowDialog is hidden on close
                    ' rather than disposed.
                    .Dispose()
                End With
                'hierdurch entstehen mehrere SelectionChanged-Events!!!
                Call Me.lowerGrid.ClearSelection()
                ' CurrentCell can only be set to a visible cell, so the first visible column of
                ' the remembered row is used before that row is selected again.
                For j As Integer = 0 To Me.lowerGrid.ColumnCount - 1
                    If Me.lowerGrid.Columns(j).Visible = True Then
                        Me.lowerGrid.CurrentCell = Me.lowerGrid.Rows(iListRow).Cells(j)
                        Exit For
                    End If
                Next
                Me.lowerGrid.Rows(iListRow).Selected = True
            Else
                MsgBox(ResourceStrings.LookupString(154879), 64, ResourceStrings.LookupString(50757))
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    'Arbeitsmittel löschen
    Private Sub DeleteSelectedRows(ByVal e As Object, ByVal g As EventArgs)
        If Me.lowerGrid.SelectedRows.Count > 0 Then
            Try
                Dim iol As New List(Of DataRow)
                Dim arbm_name As String = ""
                ' Each selected row is confirmed separately by name before the SQL command built
                ' from resource text and the row's integer key is run.
                For i As Integer = 0 To Me.lowerGrid.SelectedRows.Count - 1
                    arbm_name = Me.lowerGrid.SelectedRows(i).Cells(ResourceStrings.LookupString(13887)).Value.ToString


                    If MsgBox(ResourceStrings.LookupString(154842) + arbm_name + ResourceStrings.LookupString(154674),
                         MsgBoxStyle.YesNo, ResourceStrings.LookupString(154662)) = vbYes Then
                        ' A new database object is created for each confirmed row.
                        Dim oDB As New lorreVel.DBDaten(AppGlobals.FDB)
                        oDB.pfcSqlCmd(ResourceStrings.LookupString(154631) + CInt(Me.lowerGrid.SelectedRows(i).Cells(ResourceStrings.LookupString(227)).Value).ToString, False)
                    Else
                        ' Answering No stops the whole run. Rows confirmed before it are already
                        ' deleted, and the list is reloaded below.
                        Exit For
                    End If

                Next
                ' The reload and label refresh run after the loop whether it finished or stopped
                ' on a No answer.
                Call LoadToolList()
                Call pLabels()
            Catch ex As Exception
                lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            End Try
        Else
            MsgBox(ResourceStrings.LookupString(154227), 64, ResourceStrings.LookupString(50757))
        End If
    End Sub

    ' MausDoppelklick
    Private Sub HandleCellDoubleClick(ByVal e As Object, ByVal g As DataGridViewCellEventArgs)
        ' Header cells report RowIndex -1, so clicks on them are ignored.
        If g.RowIndex > -1 Then
            ' bIstNeu returns False when the user declines saving or the save fails, and then the
            ' dialog is not opened.
            If bIstNeu() = False Then
                Exit Sub
            Else
                Call pNeuCTX()
            End If
        End If
    End Sub

    Private Sub HandleKeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            If Me.lowerGrid.SelectedRows.Count > 0 Then
                If bIstNeu() = False Then
                    Exit Sub
                Else
                    Call pNeuCTX()
                    ' Handled is set only after the dialog was opened, so Enter keeps its normal
                    ' grid behaviour when bIstNeu refuses.
                    e.Handled = True
                End If
            End If
        End If
    End Sub

    'Sortierung
    Private Sub HandleHeaderMouseDown(ByVal e As Object, ByVal g As DataGridViewCellMouseEventArgs)
        Try
            Call ApplyRowStatus(lowerGrid)
            ' Save the column name so we can use it to sort when refreshing the data.
            SortColumn = lowerGrid.Columns(g.ColumnIndex).Name
            'merken um diese beim Entpacken wieder zu aktivieren
            SortDirection = lowerGrid.Columns(g.ColumnIndex).HeaderCell.SortGlyphDirection
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Starts as True, so an existing record with no pending changes passes straight through, and
    ''' an exception also leaves True after it has been reported.
    ''' </summary>
    Private Function bIstNeu() As Boolean
        bIstNeu = True
        Try
            ' Or evaluates both operands; a record whose ObjID equals its default counts as
            ' unsaved.
            If Me.ObjID = Nothing Or Me.SecondaryButtonGroup.HasChanged = True Then
                ' Style 1 is OK/Cancel and result 1 is OK; Cancel returns False without saving.
                If MsgBox(ResourceStrings.LookupString(153955), 1, ResourceStrings.LookupString(154725)) = 1 Then
                    ' wenn invalide, dann Abbruch und imFokus lassen
                    If Me.SaveData() = True Then
                        bIstNeu = True
                    Else
                        bIstNeu = False
                    End If
                Else
                    bIstNeu = False
                End If
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function


    'Drucken
    Private Sub GenerateReport2(ByVal e As Object, ByVal g As EventArgs)
        Try
            Dim da As Hashtable = New Hashtable

            ' The second comparison tests the first one's result against True, so this holds
            ' exactly when ObjID equals its default; the record is saved first because its ID
            ' feeds the node names below.
            If Me.ObjID = Nothing = True Then
                Select Case MsgBox(ResourceStrings.LookupString(154193), MsgBoxStyle.YesNo, ResourceStrings.LookupString(50757))
                    Case MsgBoxResult.Yes
                        If Me.SaveData() = True Then
                        Else
                            Exit Sub
                        End If
                    Case MsgBoxResult.No
                        Exit Sub
                End Select
            End If
            ' The header values are keyed by the same resource strings that DesignReport offers as
            ' header fields; Hashtable.Add throws if a key is added twice.
            da.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(157977))
            da.Add(ResourceStrings.LookupString(16309), DatabaseMaintenance.ReadSettingValue())
            Dim sToday As String = Now.ToShortDateString
            da.Add(ResourceStrings.LookupString(16319), sToday)
            da.Add(ResourceStrings.LookupString(15608), DatabaseMaintenance.ReadSettingValue())
            ' CInt(ObjID) depends on the record having an ID, which the save above provides for a
            ' new record.
            Dim osWName As String = DatabaseMaintenance.JoinNodeNames(CInt(ObjID), OrgRecht)
            da.Add(ResourceStrings.LookupString(16294), osWName)

            Dim dt As System.Data.DataTable = Nothing
            If dt Is Nothing Then CreateReportTable(dt)

            ' Each image path is the startup folder plus the picture folder plus a file name from
            ' resources, chosen per row below.
            Dim baum As String = Application.StartupPath & AppGlobals.PictureFolder
            Dim GfB As String = ResourceStrings.LookupString(153299)
            Dim AsB As String = ResourceStrings.LookupString(153130)
            Dim UAsB As String = ResourceStrings.LookupString(153280)
            Dim Blauing As String = ResourceStrings.LookupString(153148)
            Dim StdP As String = ResourceStrings.LookupString(153510)
            Dim KgP As String = ResourceStrings.LookupString(154717)
            ' One report row per grid row, selected or not, in the grid's current order.
            For Each dgv As DataGridViewRow In Me.lowerGrid.Rows

                Dim dra As DataRow = dt.NewRow
                dra(ResourceStrings.LookupString(153521)) = dgv.Cells(ResourceStrings.LookupString(13887)).Value
                ' DBNull dates become empty text; other values are formatted with the current
                ' culture's short date pattern.
                If Not dgv.Cells(ResourceStrings.LookupString(15960)).Value Is DBNull.Value Then
                    dra(ResourceStrings.LookupString(154698)) = CDate(dgv.Cells(ResourceStrings.LookupString(15960)).Value).ToShortDateString
                Else
                    dra(ResourceStrings.LookupString(154698)) = ""
                End If
                If Not dgv.Cells(ResourceStrings.LookupString(2214)).Value Is DBNull.Value Then
                    dra(ResourceStrings.LookupString(81025)) = CDate(dgv.Cells(ResourceStrings.LookupString(2214)).Value).ToShortDateString

                Else
                    dra(ResourceStrings.LookupString(81025)) = ""
                End If
                dra(ResourceStrings.LookupString(152260)) = dgv.Cells(ResourceStrings.LookupString(152260)).Value
                dra(ResourceStrings.LookupString(153521)) = dgv.Cells(ResourceStrings.LookupString(13887)).Value
                dra(ResourceStrings.LookupString(2192)) = dgv.Cells(ResourceStrings.LookupString(2192)).Value
                dra(ResourceStrings.LookupString(2688)) = dgv.Cells(ResourceStrings.LookupString(2688)).Value
                ' The cell is cast to the ReportSection enum and matched against 0 to 3; any other
                ' value leaves the image column at DBNull, the default of a new row.
                Select Case CType(dgv.Cells(ResourceStrings.LookupString(152219)).Value, DatabaseMaintenance.ReportSection)
                    Case 0
                        dra(ResourceStrings.LookupString(102165)) = baum & StdP

                    Case 1
                        dra(ResourceStrings.LookupString(102165)) = baum & AsB

                    Case 3
                        dra(ResourceStrings.LookupString(102165)) = baum & UAsB

                    Case 2
                        dra(ResourceStrings.LookupString(102165)) = baum & Blauing

                End Select
                dt.Rows.Add(dra)
            Next
            'Ausgabe der Tabelle
            Dim csb As New clsBerichteKreieren
            ' The single table is wrapped in a DataSet because SchreibeBericht takes the data in
            ' that form.
            Dim ds As New System.Data.DataSet

            ds.Tables.Add(dt)

            ' Übergabe der eigentlichen Daten zur Druckgenerierung
            Call csb.SchreibeBericht(ds, ResourceStrings.LookupString(155070), da, False, True, False, "", "", False, Nothing, "", ResourceStrings.LookupString(29313), False)
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ' Kopfzeile für Druck einfügen
    Private Sub DesignReport(ByVal e As Object, ByVal g As EventArgs)

        ' Builds an empty table with the report schema and hands it to the designer together with
        ' the header field names, so a layout designed here matches the data GenerateReport2
        ' supplies.
        Dim lSumCol As New List(Of DataTable)
        Dim kühlTruhe As New List(Of String)

        Dim csb As New clsBerichteKreieren
        ' Header fields for the designer. GenerateReport2 fills all of them.
        kühlTruhe.Add(ResourceStrings.LookupString(15947))
        kühlTruhe.Add(ResourceStrings.LookupString(16309))
        kühlTruhe.Add(ResourceStrings.LookupString(16294))
        kühlTruhe.Add(ResourceStrings.LookupString(16319))
        kühlTruhe.Add(ResourceStrings.LookupString(15608))
        Dim dt As System.Data.DataTable = Nothing
        CreateReportTable(dt)
        lSumCol.Add(dt)
        csb.DesignMitTable(lSumCol, kühlTruhe, "", ResourceStrings.LookupString(29313))
    End Sub

    ''' <summary>
    ''' Always replaces the caller's variable with a new table, which is why it takes ByRef; every
    ''' column gets the type named by the same resource string.
    ''' </summary>
    Private Sub CreateReportTable(ByRef dt As DataTable)
        'Datatable erzeugen
        dt = New DataTable(ResourceStrings.LookupString(155041))

        Dim c1 As DataColumn = dt.Columns.Add(ResourceStrings.LookupString(102165), System.Type.GetType(ResourceStrings.LookupString(16149)))
        Dim c2 As DataColumn = dt.Columns.Add(ResourceStrings.LookupString(154698), System.Type.GetType(ResourceStrings.LookupString(16149)))
        Dim c3 As DataColumn = dt.Columns.Add(ResourceStrings.LookupString(81025), System.Type.GetType(ResourceStrings.LookupString(16149)))
        dt.Columns.Add(ResourceStrings.LookupString(152260), System.Type.GetType(ResourceStrings.LookupString(16149)))
        dt.Columns.Add(ResourceStrings.LookupString(153521), System.Type.GetType(ResourceStrings.LookupString(16149)))
        dt.Columns.Add(ResourceStrings.LookupString(2192), System.Type.GetType(ResourceStrings.LookupString(16149)))
        dt.Columns.Add(ResourceStrings.LookupString(2688), System.Type.GetType(ResourceStrings.LookupString(16149)))

    End Sub

    Private Sub ChangeFont(ByVal e As Object, ByVal g As EventArgs)
        Dim fd As New FontDialog
        ' Cancelling keeps the shared font, but it is still reapplied to the form and its controls
        ' below.
        If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The font goes into a shared module field, so other code reading that field sees the
            ' change.
            lorreVel.modShared.gFntStd = fd.Font
        End If
        Me.Font = lorreVel.modShared.gFntStd
        Call DatabaseUpdater.ControlHighlighter.ApplyFont(Me.Controls)
        ' The button caption joins the font family name, a separator from resources and the point
        ' size, for example a family name followed by 9.75.
        Me.browseButton.Text = Me.Font.FontFamily.Name & ResourceStrings.LookupString(10201) & Me.Font.Size
    End Sub

    Private Sub ShowColumnSelection(e As Object, g As EventArgs)
        Dim fd As New frmReportSpaltenauswahl
        With fd
            ' The dialog receives this form's Name, not a reference to the form.
            .parentalForm = Me.Name
            Call FadeEffect.BeginFadeIn(Me, False)
            fd.ShowDialog()
            Call FadeEffect.BeginFadeOut(Me)
        End With
    End Sub

    Private Sub OnDataChanged2(e As Object, g As EventArgs)
        ' While IgnoreChanges is set, edits do not mark the record as changed.
        If Not IgnoreChanges Then
            Me.SecondaryButtonGroup.HasChanged = True
        End If
    End Sub


    '###############################################
    'Anhang Drag&Drop Stuff
    '################################################
    Private Sub HandleDragEnter2(sender As Object, e As System.Windows.Forms.DragEventArgs)

        ' With AccessLevel below 2, Effect stays unchanged and the drop is refused.
        If AccessLevel < 2 Then Exit Sub
        ' Files are attached to ObjID, so an unsaved record must be saved first; declining or a
        ' failed save refuses the drop.
        If Me.ObjID = Nothing = True Then
            Select Case MsgBox(ResourceStrings.LookupString(98607), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15784))
                Case MsgBoxResult.Yes
                    If Me.SaveData() = True Then
                    Else
                        Exit Sub
                    End If
                Case Else
                    Exit Sub
            End Select
        End If
        ' Only file drops are accepted; DragDropEffects.All lets the source choose copy, move or
        ' link.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        Else : Exit Sub
        End If
    End Sub

    Private Sub HandleFileDrop2(sender As Object, e As DragEventArgs)
        ' For the FileDrop format, GetData returns the dropped paths as a string array.
        Dim astrArr As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())
        If astrArr.Length > 0 Then
            For Each strFile As String In astrArr
                If strFile.Length > 0 Then
                    ' Each non-empty path is opened in the document form against this record's
                    ' ObjID, and the button caption is refreshed after each file.
                    Call DocumentTools.OpenDocumentForm(strFile, ResourceStrings.LookupString(80345), Me.ObjID)
                    Call RefreshDocumentButton()
                End If
            Next

        End If
    End Sub

    Private Sub RefreshDocumentButton()
        ' The first returned string becomes the button caption and the second its tooltip.
        Dim tstr1() As String = lorreVel.modShared.getDokBtnText(AppGlobals.FDB, ResourceStrings.LookupString(80345), CInt(Me.ObjID))
        Me.backButton.Text = tstr1(0)
        HelpToolTip.SetToolTip(Me.backButton, tstr1(1))
    End Sub

End Class
