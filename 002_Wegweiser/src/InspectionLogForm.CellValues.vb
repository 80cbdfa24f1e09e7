' Handles cell-level work in the inspection grid: committing an edited cell, vetting edits before
' they start, routing mouse clicks, opening modal dialogs for field text, appointment values and
' documents, and placing an inline text box over a row. Each data row carries a Clkeys object in
' UserData. A positive Punktkey with MitGefInhalt marks rows whose column 6 is editable and whose
' node can be toggled, and a negative Punktkey marks appointment rows edited in column 7. Click
' handling caches column 6 into ContentText and column 7 into CodeText, and CommitCellValue uses
' ContentText to restore column 6 when the user declines. Most edit paths return early when
' AccessLevel is below 2, and every method reports exceptions through clsJvErr.jvErr instead of
' rethrowing.
Imports C1.Win.C1FlexGrid
Imports lorreVel

Partial Public Class InspectionLogForm
    Inherits Form

    ''' <summary>
    ''' Commits text typed into cell (rw, colm). Only column 6 on a row flagged MitGefInhalt can
    ''' load child rows. Every other case that passes the access check just restyles, ends editing
    ''' and reselects. addedRows starts at 0 and is changed only by the LoadRowChildren call.
    ''' </summary>
    Private Sub CommitCellValue(rw As Integer, colm As Integer, cellText As String)
        Dim addedRows As Integer
        Try
            Dim currentRow As Row = DataGrid.Rows(DataGrid.Row)
            ' FirstButton is enabled before the access check, so it is switched on even when the
            ' method returns early for a low AccessLevel.
            FirstButton.Enabled = True
            ' startRow keeps the original row so scrolling and reselection can be worked out after
            ' rows are inserted below it.
            Dim startRow As Integer = rw
            If AccessLevel < 2 Then Exit Sub

            If colm = 6 And CType(CType(DataGrid.Rows(DataGrid.Row), RowCol).UserData, Clkeys).MitGefInhalt Then
                Dim newValue As String = cellText
                ' Clearing the cell hands the row to ApplyRowAction and skips the restyle and
                ' reselect steps at the end.
                If newValue = "" Then
                    ApplyRowAction()
                    Exit Sub
                End If
                ' Text that is neither a key of ItemIds nor of ItemNames, or that fails
                ' ValidateGroupSelection, loads nothing but still reaches the common restyle and
                ' reselect steps.
                If ItemIds.Keys.Contains(newValue) Or ItemNames.Keys.Contains(newValue) Then
                    If ValidateGroupSelection(newValue) Then
                        ' Prüfen, ob der Zeile bereits Terminzeilen folgen
                        Dim hasTermine As Boolean = False
                        ' Only the row directly below is inspected, and the Count check keeps rw +
                        ' 1 a valid index. A negative Punktkey there means the row already has
                        ' appointment rows beneath it.
                        If DataGrid.Rows.Count - 1 > rw Then
                            If CType(DataGrid.Rows(rw + 1), RowCol).UserData IsNot Nothing Then
                                If CType(CType(DataGrid.Rows(rw + 1), RowCol).UserData, Clkeys).Punktkey < 0 Then hasTermine = True
                            End If
                        End If
                        If hasTermine Then
                            Dim auswahl As New frmAuswahl
                            With auswahl
                                .Text = ResourceStrings.LookupString(58800)
                                .lblAuswahl.Text = ResourceStrings.LookupString(58763)
                                .btn1.Text = ResourceStrings.LookupString(58661)
                                .btn2.Text = ResourceStrings.LookupString(58647)
                                .strTool1 = ResourceStrings.LookupString(58651)
                                .strTool2 = ResourceStrings.LookupString(58708)
                                .strTool3 = ResourceStrings.LookupString(8446)
                                .strHelp = Me.Name
                                .btn1.Image = My.Resources.vug.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
                                .btn2.Image = My.Resources.vug.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
                                .btn3.Image = My.Resources.vtt.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
                                ' The dialog is modal, so iAuswahl is read only after it closes.
                                .ShowDialog()
                            End With
                            ' A choice of 1 keeps the typed text, restyles and returns without
                            ' loading children. A choice of 0 removes the existing new rows and
                            ' then reloads for the new value. Any other choice writes the cached
                            ' ContentText back into column 6 and returns.
                            If auswahl.iAuswahl = 1 Then
                                ApplyRowStyles()
                                Exit Sub
                            End If
                            If auswahl.iAuswahl = 0 Then
                                RemoveNewRows(DataGrid.Rows(DataGrid.Row))
                            Else
                                currentRow.Item(6) = ContentText
                                Exit Sub
                            End If
                        End If
                        LoadRowChildren(DataGrid.Rows(DataGrid.Row), True, newValue, addedRows)
                    End If
                End If
            End If

            SecondButton.Enabled = True
            ApplyRowStyles()
            DataGrid.FinishEditing()
            ' Scrolls so the first row after any inserted rows is on top. Example: rw 10 with 3
            ' rows added gives TopRow 13.
            DataGrid.TopRow = startRow + addedRows
            ' addedRows is reduced to 0 or 1, so reselection moves at most one row down. Example:
            ' rw 10 with 3 rows added selects row 11, and only when the current row is no longer
            ' rw.
            If addedRows > 0 Then
                addedRows = 1
            Else
                addedRows = 0
            End If
            DataGrid.Col = 7
            DataGrid.ColSel = 7
            If rw <> DataGrid.Row Then
                DataGrid.Row = startRow + addedRows
                DataGrid.RowSel = startRow + addedRows
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' BeforeEdit handler that blocks edits by setting e.Cancel. No check ever clears Cancel, so
    ''' once an earlier check cancels, the later checks can only confirm it.
    ''' </summary>
    Private Sub ValidateCellEdit(sender As Object, e As RowColEventArgs) Handles DataGrid.BeforeEdit
        Try
            ' Runs before any cancellation check. The column 7 text of an appointment row is
            ' cached in CodeText even when the edit is then refused.
            If e.Col = 7 Then
                If CType(CType(DataGrid.Rows(e.Row), RowCol).UserData, Clkeys).Punktkey < 0 Then
                    If DataGrid.Rows(e.Row).Item(7) IsNot Nothing Then
                        CodeText = DataGrid.Rows(e.Row).Item(7).ToString
                    End If
                End If
            End If
            ' The header row and column 0 are never editable.
            If e.Col = 0 Or e.Row = 0 Then
                e.Cancel = True
                Exit Sub
            End If
            If AccessLevel < 2 Then e.Cancel = True : Exit Sub
            If e.Row = 0 Then Exit Sub
            ' Überprüfung ob das Grünfeld bzw. Weißfeld aktiv ist 
            If Me.EntryTextBox.Visible = True Or Me.SixthTextBox.Visible = True Then
                ' This check does not exit, so the row-type checks below still run while an inline
                ' box is visible.
                e.Cancel = True
            End If

            ' Abfrage auf Datentyp
            If CType(DataGrid.Rows(e.Row), RowCol).UserData IsNot Nothing Then
                ' Rows with a positive Punktkey and MitGefInhalt may only be edited in column 6.
                If CType(CType(DataGrid.Rows(e.Row), RowCol).UserData, Clkeys).Punktkey > 0 And CType(CType(DataGrid.Rows(e.Row), RowCol).UserData, Clkeys).MitGefInhalt = True Then
                    ' Festtext editieren
                    If e.Col <> 6 Then e.Cancel = True
                End If
                ' _editLocked is applied only to rows that have UserData.
                If _editLocked Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            ' Abfrage auf Datentyp Koordinate
            If CType(DataGrid.Rows(e.Row), RowCol).UserData IsNot Nothing Then
                ' Rows with a positive Punktkey, no MitGefInhalt and Koordspalte set cannot be
                ' edited in any column.
                If CType(CType(DataGrid.Rows(e.Row), RowCol).UserData, Clkeys).Punktkey > 0 And CType(CType(DataGrid.Rows(e.Row), RowCol).UserData, Clkeys).MitGefInhalt = False And CType(CType(DataGrid.Rows(e.Row), RowCol).UserData, Clkeys).Koordspalte = True Then
                    e.Cancel = True
                End If
                If HasPendingEdit Then
                    e.Cancel = True
                End If
            End If

            ' Abfrage auf eigene Bewertung
            If (e.Col >= 3) And (e.Row > 0) And (CType(CType(DataGrid.Rows(e.Row), RowCol).UserData, Clkeys).Punktkey > 0) And (CType(CType(DataGrid.Rows(e.Row), RowCol).UserData, Clkeys).MitGefInhalt = False) And (CType(CType(DataGrid.Rows(e.Row), RowCol).UserData, Clkeys).Koordspalte = False) Then
                e.Cancel = True
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    Private Sub HandleGridClick(sender As Object, e As EventArgs) Handles DataGrid.Click
        Try
            Dim ClkRow As Integer = 0    ' Zeilennummer des Mausklicks
            ' SuppressMouseSelect swallows exactly one click and then resets itself.
            If SuppressMouseSelect Then SuppressMouseSelect = False : Exit Sub

            Dim ht As HitTestInfo
            Dim ClkColm As Integer   ' Spaltenummer des Mausklicks

            ht = DataGrid.HitTest()
            If ht.Type = HitTestTypeEnum.EditButton Then Exit Sub
            ClkColm = ht.Column
            ClkRow = ht.Row
            ' While _pendingEditRow is positive, a click on any other row snaps the selection back
            ' to that row's column 7. At AccessLevel 2 it also reopens the editor, after a message
            ' if an appointment row's column 7 is empty. The click itself has no other effect.
            If _pendingEditRow > 0 And ClkRow <> _pendingEditRow Then
                DataGrid.Row = _pendingEditRow
                DataGrid.Col = 7
                If AccessLevel = 2 Then
                    If CType(CType(DataGrid.Rows(_pendingEditRow), RowCol).UserData, Clkeys).Punktkey < 0 Then
                        CodeText = Convert.ToString(DataGrid.Rows(_pendingEditRow).Item(7))
                        If CodeText = "" Then
                            MsgBox(ResourceStrings.LookupString(58617), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                        End If
                    End If
                    If CType(CType(DataGrid.Rows(_pendingEditRow), RowCol).UserData, Clkeys).Punktkey > 0 And CType(CType(DataGrid.Rows(_pendingEditRow), RowCol).UserData, Clkeys).MitGefInhalt = True Then
                        ContentText = DataGrid.Rows(_pendingEditRow).Item(6).ToString
                    End If

                    DataGrid.StartEditing()
                End If
                Exit Sub
            End If

            If ht.Row < 0 Then
                Exit Sub
            End If
            ' Hierarchiefunktion
            If ht.X < 20 And ClkRow > 0 Then
                If CType(DataGrid.Rows(ClkRow), RowCol).UserData IsNot Nothing Then
                    If CType(CType(DataGrid.Rows(ClkRow), RowCol).UserData, Clkeys).Punktkey > 0 And CType(CType(DataGrid.Rows(ClkRow), RowCol).UserData, Clkeys).MitGefInhalt = True Then
                        Dim ro As Row = DataGrid.Rows(DataGrid.Row)

                        ' Check ob der Status Open oder Closed ist
                        If ro.Node.Expanded = True Then
                            ro.Node.Expanded = False
                        Else
                            ro.Node.Expanded = True
                        End If
                    End If
                End If
            End If

            ' Rufe Dokumentation zur Begehung ab
            If ht.Row = 0 And ht.Column = 6 Then
                ' A click on the column 6 header loads protocol data for PrintId and shows a
                ' message when the first result row's flag field is false.
                ProtocolData.HoleDaten(ResourceStrings.LookupString(60071) & CType(PrintId, String), True, False)
                If CBool(ProtocolData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(60046))) Then
                    ' Do Nothing
                Else
                    MsgBox(ResourceStrings.LookupString(60148), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                End If
                Exit Sub
            End If

            ' Any other header click right of the 20-pixel strip ends here.
            If ClkRow = 0 And ht.X > 20 Then
                Exit Sub
            End If
            ' Caches text the edit paths can fall back on: column 6 into ContentText for a
            ' positive Punktkey, and column 7 into CodeText for a negative one.
            If ClkRow > 0 Then
                If CType(CType(DataGrid.Rows(ClkRow), RowCol).UserData, Clkeys).Punktkey > 0 Then
                    If DataGrid.Rows(ClkRow).Item(6) IsNot Nothing Then
                        ContentText = DataGrid.Rows(ClkRow).Item(6).ToString
                    End If
                End If

                If CType(CType(DataGrid.Rows(ClkRow), RowCol).UserData, Clkeys).Punktkey < 0 Then
                    If DataGrid.Rows(ClkRow).Item(7) IsNot Nothing Then
                        CodeText = DataGrid.Rows(ClkRow).Item(7).ToString
                    End If
                End If
            End If

            ' Abfrage auf Text Festtext
            If ClkRow > 0 Then
                ' A data row with Punktkey below 1 stops here, so the selection logic below sees
                ' only rows with a positive Punktkey or header clicks from the left strip.
                If CType(CType(DataGrid.Rows(ClkRow), RowCol).UserData, Clkeys).Punktkey < 1 Then
                    Exit Sub
                End If
            End If

            ' Option Maßnahmendefinition schließen
            If ClkColm = 1 And ClkRow < 1 Then
                ' A header click on column 1 selects row 1, column 1, but only when at least one
                ' data row exists.
                If DataGrid.Rows.Count > 1 Then
                    DataGrid.Select(1, ClkColm)
                    DataGrid.Row = DataGrid.Row
                    DataGrid.Col = DataGrid.Col
                End If
            End If

            ' Bewertung der Zeilen
            If ClkColm = 0 And DataGrid.Rows.Count > 1 Then
                ' A click in column 0 moves the selection on the grid's current row. It goes to
                ' column 1 for rows without MitGefInhalt, to column 5 for rows with it, and to
                ' column 7 for a negative Punktkey.
                If CType(DataGrid.Rows(ClkRow), RowCol).UserData IsNot Nothing Then
                    ' *** Maßnahmenzeilen ***
                    If CType(CType(DataGrid.Rows(ClkRow), RowCol).UserData, Clkeys).MitGefInhalt = False Then
                        If CType(CType(DataGrid.Rows(ClkRow), RowCol).UserData, Clkeys).Punktkey > 0 Then
                            DataGrid.Select(DataGrid.Row, 1)
                            DataGrid.Col = 1
                        End If
                    End If

                    ' *** Gefährdungszeilen G/K/R/S***
                    If CType(CType(DataGrid.Rows(ClkRow), RowCol).UserData, Clkeys).MitGefInhalt = True Then
                        If CType(CType(DataGrid.Rows(ClkRow), RowCol).UserData, Clkeys).Punktkey > 0 Then
                            ' Anzeigen Bewertungsart - Gefährdung
                            DataGrid.Select(DataGrid.Row, 5)
                            DataGrid.Col = 5
                        End If
                    End If
                    ' *** BegehungTermine ***
                    If CType(CType(DataGrid.Rows(ClkRow), RowCol).UserData, Clkeys).Punktkey < 0 Then
                        ' Anzeigen von Terminen - Begehung
                        DataGrid.Select(DataGrid.Row, 7)
                        DataGrid.Col = 7
                    End If

                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Runs a query built from a resource SQL text plus SigeplanID and returns the first column of
    ''' the first result row. The result is -1 when no row comes back or on any error.
    ''' </summary>
    Private Function LoadOrgNumber() As Integer
        Try
            Dim aId As Integer = -1
            Dim sqlText As String = ResourceStrings.LookupString(59915) & SigeplanID
            Dim AdrgTab As New DBDaten(AppGlobals.FDB)
            AdrgTab.HoleDaten(sqlText, True, False)
            If AdrgTab.AnzahlZeilen > 0 Then
                ' DirectCast needs the boxed value to be an Integer exactly. A different numeric
                ' type throws, and the error is reported before -1 is returned.
                aId = DirectCast(AdrgTab.Tabelle.Rows(0).Item(0), Integer)
            End If
            Return aId
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Edits column 4 of the current row in frmSigeDirFeldwert. imZustand records that fade-in has
    ''' started, so the Finally block fades out only in that case, even after an exception.
    ''' </summary>
    Private Sub EditFieldValue()
        Dim imZustand As Boolean = False
        Try
            Dim dicRow, dicCol As Integer
            dicRow = DataGrid.Row
            dicCol = DataGrid.Col
            If AccessLevel < 2 Then Exit Sub
            Dim UntData As Row = DataGrid.Rows(DataGrid.Row)
            Dim nOpd As New frmSigeDirFeldwert
            nOpd.Text = ResourceStrings.LookupString(58079)
            nOpd.elternForm = frmSigeDirFeldwert.Elternformular.SiGeCl2
            nOpd.begPro = True

            nOpd.Dokuspalte = frmSigeDirFeldwert.Spaltennamen.Erstellung
            ' UOrgNr receives -1 when LoadOrgNumber finds no row or fails.
            nOpd.UOrgNr = LoadOrgNumber()
            nOpd.mitarbZustaendigChecked = _isLoaded
            nOpd.nachuntZustaendigChecked = _isDirty

            If UntData.Item(4) IsNot Nothing Then
                ' One resource string is swapped for another before display, and the swap is
                ' reversed when saving. The stored cell text and the dialog text therefore use
                ' different forms of that sequence.
                nOpd.RtfAktuell.Text = UntData.Item(4).ToString.Replace(ResourceStrings.LookupString(65247), ResourceStrings.LookupString(60291))
            End If
            ' The fade targets the parent form when one exists, otherwise this form. Fade-out
            ' picks the same target by the same test.
            If Not Me.ParentForm Is Nothing Then
                FadeEffect.BeginFadeIn(ParentForm, False)
            Else
                FadeEffect.BeginFadeIn(Me, False)
            End If
            imZustand = True

            nOpd.ShowDialog()
            ' Both checkbox states are kept after any dialog result, including Cancel, so they
            ' carry over to the next opening.
            _isLoaded = nOpd.mitarbZustaendigChecked
            _isDirty = nOpd.nachuntZustaendigChecked
            If nOpd.DialogResult = Windows.Forms.DialogResult.OK Then
                UntData.Item(4) = nOpd.RtfAktuell.Text.Replace(ResourceStrings.LookupString(60291), ResourceStrings.LookupString(65247))
                ' Saved text equal to one specific resource string is stored as an empty cell.
                If UntData.Item(4).ToString = ResourceStrings.LookupString(22790) Then UntData.Item(4) = ""
            End If
            ApplyRowStyles()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            If imZustand = True Then
                If Not Me.ParentForm Is Nothing Then
                    FadeEffect.BeginFadeOut(ParentForm)
                Else
                    FadeEffect.BeginFadeOut(Me)
                End If
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Edits the current cell through frmSgpClsBpTermin. An empty cell is passed as an empty
    ''' string, and only an OK result writes EntryBox text back into the same column.
    ''' </summary>
    Private Sub EditTerminValue()
        Dim rowSelected As Integer = 0
        Dim colmSelected As Integer = 0
        Dim currentRow As Row
        Dim terFz As frmSgpClsBpTermin

        Try
            rowSelected = DataGrid.Row
            colmSelected = DataGrid.Col
            If AccessLevel < 2 Then Exit Sub
            ' ** Aktuelle Zeile bestimmen **
            currentRow = DataGrid.Rows(DataGrid.Row)
            terFz = New frmSgpClsBpTermin
            If Not Me.ParentForm Is Nothing Then
                FadeEffect.BeginFadeIn(ParentForm, False)
            Else
                FadeEffect.BeginFadeIn(Me, False)
            End If
            If currentRow.Item(colmSelected) Is Nothing Then
                terFz.wertaktuell = ""
            Else
                terFz.wertaktuell = currentRow.Item(colmSelected).ToString
            End If
            terFz.ShowDialog()
            If terFz.DialogResult = Windows.Forms.DialogResult.OK Then
                currentRow.Item(colmSelected) = terFz.EntryBox.Text
            End If
            If Not Me.ParentForm Is Nothing Then
                FadeEffect.BeginFadeOut(ParentForm)
            Else
                FadeEffect.BeginFadeOut(Me)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OpenDocuments()
        Dim rowSelected As Integer = 0
        Dim colmSelected As Integer = 0
        Dim currentRow As Row
        Dim mDok As frmDokuVerwaltung

        Try
            rowSelected = DataGrid.Row
            colmSelected = DataGrid.Col

            ' öffnen der Doku über die Spalte Doku
            If AccessLevel < 2 AndAlso CInt(DataGrid.Rows(rowSelected).Item(5).ToString) = 0 Then
                Exit Sub
            End If
            ' ** Aktuelle Zeile bestimmen **
            If CType(CType(DataGrid.Rows(rowSelected), RowCol).UserData, Clkeys).Punktkey > 0 Then
                currentRow = DataGrid.Rows(DataGrid.Row)
                mDok = New frmDokuVerwaltung
                mDok.Tabelle = ResourceStrings.LookupString(60289)
                mDok.ExtNr = CType(CType(currentRow, RowCol).UserData, Clkeys).Punktkey.ToString
                mDok.bNurBilder = True
                mDok.ModID = CType(0.ToString(), Integer)
                Dim idxButtxt As Integer = DataGrid.Rows(rowSelected).Item(6).ToString.IndexOf(ResourceStrings.LookupString(60405))

                If idxButtxt = -1 Then
                    idxButtxt = DataGrid.Rows(rowSelected).Item(6).ToString.Length + 1
                End If
                ' The call text is column 6 up to the marker, minus one more character.
                ' Example: a marker at index 9 gives the first 8 characters, and a
                ' 20-character text without a marker gives all 20. A marker at index 0 or an
                ' empty text gives an empty call text.
                mDok.Aufruftext = DataGrid.Rows(rowSelected).Item(6).ToString.Substring(0, Math.Max(0, idxButtxt - 1))
                mDok.Text = ResourceStrings.LookupString(60403)
                mDok.PrmSt = AccessLevel

                If Not Me.ParentForm Is Nothing Then
                    FadeEffect.BeginFadeIn(ParentForm, False)
                Else
                    FadeEffect.BeginFadeIn(Me, False)
                End If

                mDok.ShowDialog()
                ' The dialog's document count is written into the clicked column and parsed back.
                ' A positive count at AccessLevel 2 enables both buttons.
                currentRow.Item(colmSelected) = mDok.anzahlDokumente
                Dim test As Integer = CInt(currentRow.Item(colmSelected).ToString)
                If test > 0 And AccessLevel = 2 Then
                    FirstButton.Enabled = True
                    SecondButton.Enabled = True
                End If

                If Not Me.ParentForm Is Nothing Then
                    FadeEffect.BeginFadeOut(ParentForm)
                Else
                    FadeEffect.BeginFadeOut(Me)
                End If

            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Shows one of two inline boxes over a row. With gef True, EntryTextBox starts at column 1,
    ''' spans columns 1 to 3 and is filled from column 1. With gef False, SixthTextBox starts at
    ''' column 2, covers the grid width minus columns 0 and 1 and 3 pixels, and is filled from
    ''' column 2.
    ''' </summary>
    Private Sub ShowInlineEditor(rw As Integer, ByVal gef As Boolean)
        Dim controlLocation As Point
        Dim colWidthSum As Integer

        Try
            If AccessLevel < 2 Then Exit Sub
            Dim visibleRows As Integer = 0
            Dim lastRow As Integer
            Dim rowHeight As Integer

            For colIdx As Integer = 1 To 2
                colWidthSum = colWidthSum + DataGrid.Cols(colIdx).Width
            Next

            If gef Then
                controlLocation.X = DataGrid.Cols(1).Left
            Else
                controlLocation.X = DataGrid.Cols(2).Left
            End If
            ' rw = -1 targets row index Count - 3 instead of a given row.
            If rw = -1 Then
                lastRow = DataGrid.Rows.Count - 3
            Else
                lastRow = rw
            End If

            ' ** sichtbare Zeilen bis zur Zielzeile zählen **
            visibleRows = 0
            ' The vertical offset counts only visible rows from 1 to the target, so collapsed rows
            ' take no space. Example: rows 20 pixels high, a target of 5 with one hidden row gives
            ' 4 × 20 = 80. A header 25 pixels high then adds 25 - 20 = 5, for 85 below the grid's
            ' top.
            For rowIdx As Integer = 1 To lastRow
                If DataGrid.Rows(rowIdx).IsVisible Then visibleRows = visibleRows + 1
            Next
            rowHeight = DataGrid.Rows(1).HeightDisplay
            If visibleRows > 0 Then
                controlLocation.Y = DataGrid.Location.Y + rowHeight * visibleRows
            Else
                ' With no visible rows counted, the box goes one row height plus 12 pixels below
                ' the grid's top.
                controlLocation.Y = DataGrid.Location.Y + rowHeight + 12
            End If
            controlLocation.Y = controlLocation.Y + DataGrid.Rows(0).HeightDisplay - DataGrid.Rows(1).HeightDisplay
            ' Records the grid's current row at the moment the box is placed.
            _lastRow = DataGrid.Row
            If gef Then
                EntryTextBox.Height = 50
            Else
                SixthTextBox.Height = 50
            End If
            ' The scroll offset is applied before clamping, so the 50-pixel box is moved up when
            ' it would extend past the grid's height.
            controlLocation.Y = controlLocation.Y + DataGrid.ScrollPosition.Y
            If controlLocation.Y + 50 > DataGrid.Height Then controlLocation.Y = DataGrid.Height - 50

            ' ** Grünfeld bzw. Weißfeld positionieren **
            If gef Then
                EntryTextBox.Width = DataGrid.Cols(1).Width + DataGrid.Cols(2).Width + DataGrid.Cols(3).Width
                EntryTextBox.Location = controlLocation
                EntryTextBox.Visible = True
                EntryTextBox.BringToFront()
            Else
                SixthTextBox.Width = DataGrid.Width - DataGrid.Cols(1).Width - DataGrid.Cols(0).Width - 3
                SixthTextBox.Location = controlLocation
                SixthTextBox.Visible = True
                SixthTextBox.BringToFront()
            End If
            _pendingRow = DataGrid.Row

            ' ** Grünfeld bzw. Weißfeld belegen **
            If gef Then
                If DataGrid.Rows(DataGrid.Row).Item(1) IsNot Nothing Then
                    EntryTextBox.Text = DataGrid.Rows(DataGrid.Row).Item(1).ToString
                Else
                    EntryTextBox.Text = ""
                End If
                ' The whole text is selected so typing replaces the existing value.
                EntryTextBox.Focus()
                EntryTextBox.Select(0, EntryTextBox.Text.Length)
            Else
                If DataGrid.Rows(DataGrid.Row).Item(2) IsNot Nothing Then
                    SixthTextBox.Text = DataGrid.Rows(DataGrid.Row).Item(2).ToString
                Else
                    SixthTextBox.Text = ""
                End If
                SixthTextBox.Focus()
                SixthTextBox.Select(0, SixthTextBox.Text.Length)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
End Class
