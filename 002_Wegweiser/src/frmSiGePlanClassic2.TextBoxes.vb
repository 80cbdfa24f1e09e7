' Manages the plan form's bar labels, editable text boxes, context menu and block deletion.
' OnContextMenuOpening converts the cursor position into ActivePeriodIndex and LastClickDate and
' enables menu items from that row; SaveEntryStatus and EditEntry then read the same index to load
' the row's state through LoadRowState and write the record back. Each database write sets
' bRechtsAnders. Deletion removes a group's four controls from ScrollPanel, deletes its record,
' then drops it from _planState.Groups and PeriodItems, and switches RefreshTimer off once
' PendingItems is also empty. Text boxes are resized from measured text width, and KeyPreview is
' toggled by key handling and saving.
Imports System.ComponentModel
Imports lorreVel
Imports lorreVel.clsJvErr

Partial Public Class frmSiGePlanClassic2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works in two passes. The first brings forward the labels of entries whose Row matches a
    ''' group's start or end row; the second brings forward each group's own controls. Because the
    ''' second pass runs later, the group controls end up above those labels.
    ''' </summary>
    Private Sub BringBlocksToFront()
        Try
            ' Erst mal checken ob alles markiert ist
            For Each ebene1 As BarGroup In _planState.Groups
                ' The flags are reset for each group, so every group scans the entry list from its
                ' beginning.
                Dim startGefunden As Boolean = False
                Dim endeGefunden As Boolean = False
                For Each olv As BarEntry In _planState.Entries
                    If olv.Row = ebene1.StartRow Then
                        startGefunden = True
                        olv.BarLabel.BringToFront()
                    End If
                    If olv.Row = ebene1.EndRow Then
                        endeGefunden = True
                        olv.BarLabel.BringToFront()
                    End If
                    ' The inner scan stops once both rows are found. An entry whose Row equals
                    ' both StartRow and EndRow (for example 5 and 5) sets both flags in one step.
                    If startGefunden And endeGefunden Then Exit For
                Next
            Next


            ' Within a group, EndMarker is brought forward last and sits on top; groups later in
            ' the list cover earlier ones.
            For Each ebene1 As BarGroup In _planState.Groups
                ebene1.TopLabel.BringToFront()
                ebene1.BarPanel.BringToFront()
                ebene1.StartMarker.BringToFront()
                ebene1.EndMarker.BringToFront()

            Next
        Catch ex As Exception
            ' Exceptions are handed to jvErr instead of propagating, so the caller carries on; the
            ' handlers below use the same pattern.
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' The sender must be a TextBox whose Tag converts to an Integer record id; otherwise CType or
    ''' CInt throws and jvErr reports it.
    ''' </summary>
    Private Sub SaveTextBoxValue(ByVal e As Object, ByVal a1 As System.EventArgs)
        Try
            Dim tb As TextBox = CType(e, TextBox)
            Dim id As Integer = CInt(tb.Tag)
            Dim t1 As New DBDaten(AppGlobals.FDB)
            ' The id from Tag is appended to a query prefix taken from ResourceStrings. The box
            ' text goes into one column of the first returned row, which is then saved.
            t1.HoleDaten(ResourceStrings.LookupString(428475) & id.ToString, False, False)
            t1.Tabelle.Rows(0).Item(ResourceStrings.LookupString(37628)) = tb.Text
            t1.Speichern("", Nothing)
            bRechtsAnders = True
            ' This turns KeyPreview back on after TextBoxKeyDown switched it off for Delete.
            KeyPreview = True
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' The Graphics object is created before Try so that Finally always disposes it. A sender that
    ''' is not a TextBox throws before Try and is not passed to jvErr.
    ''' </summary>
    Private Sub MeasureTextBox(ByVal e As Object, ByVal a1 As System.EventArgs)
        Dim gr As Graphics = CType(e, TextBox).CreateGraphics
        Try
            Dim k As TextBox = CType(e, TextBox)
            Dim breite As Integer
            Dim groesse As SizeF
            Dim schrift As New Font(ResourceStrings.LookupString(19988), 8.25, FontStyle.Regular)
            Dim einstellung As String = DatabaseMaintenance.ReadSettingValue()

            groesse = gr.MeasureString(k.Text, schrift)
            breite = CInt(groesse.Width)
            schrift.Dispose()
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            gr.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' On every key down the box is resized to the text width plus 20. For example, text measuring
    ''' 83.6 px gives 84 from GetTextWidth, so Width becomes 104.
    ''' </summary>
    Private Sub TextBoxKeyDown(ByVal e As Object, ByVal a1 As KeyEventArgs)
        Dim gr As Graphics = CType(e, TextBox).CreateGraphics
        Try
            Dim k As TextBox = CType(e, TextBox)
            k.Width = GetTextWidth(k) + 20
            ' Delete is marked handled and KeyPreview goes off. It stays off until another key
            ' reaches this handler or SaveTextBoxValue sets it again.
            If a1.KeyCode = Keys.Delete Then
                a1.Handled = True
                KeyPreview = False
            Else
                If a1.KeyCode = Keys.Enter Or a1.KeyCode = Keys.Escape Then
                    ' Enter and Escape forward a key sequence from ResourceStrings through
                    ' SendKeys to the active control.
                    SendKeys.Send(ResourceStrings.LookupString(428429))
                End If
                KeyPreview = True
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            gr.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Only Delete is swallowed, by setting Handled. Unlike TextBoxKeyDown, this handler leaves
    ''' KeyPreview and the box width alone.
    ''' </summary>
    Private Sub HandleDeleteKey(ByVal e As Object, ByVal a1 As KeyEventArgs)
        Dim istEntf As Boolean = a1.KeyCode = Keys.Delete
        If istEntf Then
            a1.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Measures the text in an 8.25 pt regular font whose family comes from ResourceStrings, stores
    ''' the rounded width in Width and returns it. CInt rounds halves to even, so 40.5 gives 40 and
    ''' 41.5 gives 42. If an exception occurs, jvErr runs and the function returns 0.
    ''' </summary>
    Private Function GetTextWidth(ByVal e As TextBox) As Integer
        Dim gr As Graphics = e.CreateGraphics
        Dim breite As Integer = 0
        Dim groesse As SizeF
        Dim schrift As Font = New Font(ResourceStrings.LookupString(19988), 8.25, FontStyle.Regular)
        Try
            groesse = gr.MeasureString(e.Text, schrift)
            breite = CInt(groesse.Width)
            e.Width = breite
            schrift.Dispose()
            Return breite
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            schrift.Dispose()
            gr.Dispose()
        End Try

    End Function
    ''' <summary>
    ''' Toggles the layout: when OkButton is exactly ReferenceWidth wide the view is expanded,
    ''' otherwise it is restored. OnContextMenuOpening applies the same test to pick this item's
    ''' caption.
    ''' </summary>
    Private Sub OnResizeLayout(ByVal e As Object, ByVal a1 As System.EventArgs) Handles MenuItemQuaternary.Click
        If OkButton.Width = ReferenceWidth Then
            ExpandView()

        Else
            RestoreView()
        End If
    End Sub

    ''' <summary>
    ''' Depends on ActivePeriodIndex having been set by OnContextMenuOpening. If no record matches
    ''' the row's Nummer, the handler exits without saving or rebuilding.
    ''' </summary>
    Private Sub SaveEntryStatus(ByVal e As Object, ByVal a1 As System.EventArgs) Handles MenuItemTertiary.Click
        Try
            Dim infoText As String = ""
            Dim nummer As Integer = Cells(ActivePeriodIndex).Nummer

            Dim firstChecked As Boolean
            Dim firstEnabled As Boolean
            Dim secondChecked As Boolean
            Dim secondEnabled As Boolean

            LoadRowState(nummer, firstChecked, firstEnabled, secondChecked, secondEnabled, infoText)
            Dim t1 As New DBDaten(AppGlobals.FDB)
            t1.HoleDaten(ResourceStrings.LookupString(196409) & nummer.ToString, False, False)
            If t1.AnzahlZeilen = 0 Then
                Exit Sub
            End If
            ' Only firstEnabled from LoadRowState decides what is written. True stores 1 plus a
            ' ResourceStrings text in the two columns; false stores 0 and DBNull.
            If firstEnabled Then
                t1.Tabelle.Rows(0).Item(ResourceStrings.LookupString(430737)) = 1
                t1.Tabelle.Rows(0).Item(ResourceStrings.LookupString(427218)) = ResourceStrings.LookupString(33324)
            Else
                t1.Tabelle.Rows(0).Item(ResourceStrings.LookupString(430737)) = 0
                t1.Tabelle.Rows(0).Item(ResourceStrings.LookupString(427218)) = DBNull.Value
            End If
            t1.Speichern("", Nothing)
            bRechtsAnders = True
            Koordinationneuaufbauen()
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub EditEntry(ByVal e As Object, ByVal a1 As System.EventArgs) Handles MenuItemSecondary.Click
        Dim techId As Integer
        Try
            Dim infoText As String = ""
            Dim nummer As Integer = Cells(ActivePeriodIndex).Nummer

            Dim firstChecked As Boolean
            Dim firstEnabled As Boolean
            Dim secondChecked As Boolean
            Dim secondEnabled As Boolean

            ' Indexes from 0 through _rowCount + 1 are accepted. Any other value shows a message
            ' and leaves the record unchanged.
            If ActivePeriodIndex < 0 Or ActivePeriodIndex > _rowCount + 1 Then
                MsgBox(ResourceStrings.LookupString(428535), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            Dim t1 As New DBDaten(AppGlobals.FDB)
            t1.HoleDaten(ResourceStrings.LookupString(134363) & nummer.ToString, False, False)
            If t1.AnzahlZeilen = 0 Then
                Exit Sub
            End If
            LoadRowState(nummer, firstChecked, firstEnabled, secondChecked, secondEnabled, infoText)
            Dim bre As New frmSiTechBearbeiten
            bre.FirstCheckBox.Checked = firstChecked
            bre.SecondCheckBox.Checked = secondChecked
            bre.FirstCheckBox.Enabled = firstEnabled
            bre.SecondCheckBox.Enabled = secondEnabled
            bre.InfoTextBox.Text = infoText
            bre.mSigeplanId = PlanId
            Dim ergebnis As DialogResult = bre.ShowDialog()
            ' Any dialog result other than OK leaves the record untouched.
            If ergebnis <> System.Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
            firstChecked = bre.FirstCheckBox.Checked
            secondChecked = bre.SecondCheckBox.Checked
            firstEnabled = bre.FirstCheckBox.Enabled
            secondEnabled = bre.SecondCheckBox.Enabled
            infoText = bre.InfoTextBox.Text
            ' The length check is not trimmed. Text of two spaces therefore passes here, yet it
            ' counts as blank in the Trim checks below and falls through to the firstChecked
            ' branch.
            If secondChecked And infoText.Length = 0 Then
                MsgBox(ResourceStrings.LookupString(428501), MsgBoxStyle.Critical, ResourceStrings.LookupString(15202))
                Exit Sub
            End If
            If t1.AnzahlZeilen = 0 Then
                Exit Sub
            End If
            If Trim(infoText).Length > 0 Then
                AddTechEntry(techId, nummer, ActivePeriodIndex, infoText)
            End If
            ' Decision table: non-blank text is stored with flag 1. Blank text with firstChecked
            ' stores flag 0 and DBNull. Blank text without firstChecked stores flag 1 and the
            ' fixed ResourceStrings text.
            If Trim(infoText).Length > 0 Then
                t1.Tabelle.Rows(0).Item(ResourceStrings.LookupString(427218)) = infoText
                t1.Tabelle.Rows(0).Item(ResourceStrings.LookupString(430737)) = 1 ' Nur dann auf O.K. setzen wenn auch was im Child steht
            Else
                If firstChecked Then
                    t1.Tabelle.Rows(0).Item(ResourceStrings.LookupString(430737)) = 0
                    t1.Tabelle.Rows(0).Item(ResourceStrings.LookupString(427218)) = DBNull.Value
                Else
                    t1.Tabelle.Rows(0).Item(ResourceStrings.LookupString(430737)) = 1
                    t1.Tabelle.Rows(0).Item(ResourceStrings.LookupString(427218)) = ResourceStrings.LookupString(33324)
                End If
            End If
            t1.Speichern("", Nothing)
            bRechtsAnders = True
            Koordinationneuaufbauen()
        Catch ex As Exception
            ' This handler reports Environment.StackTrace to jvErr instead of the ResourceStrings
            ' text used elsewhere.
            jvErr(ex, True, "", "", False, Environment.StackTrace)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the ByRef outputs from up to three queries: hier2 by row number on FDB, then either
    ''' detail on FDB or hier on SecondaryConnection. Any output not assigned on the path taken
    ''' keeps the caller's value, so if hier2 returns no row nothing changes.
    ''' </summary>
    Private Sub LoadRowState(ByVal zeile As Integer, ByRef firstChecked As Boolean, ByRef firstEnabled As Boolean, ByRef secondChecked As Boolean, _
                    ByRef secondEnabled As Boolean, ByRef infoText As String)
        Try
            Dim detail As New DBDaten(AppGlobals.FDB)
            Dim hier As New DBDaten(AppGlobals.SecondaryConnection)
            Dim hier2 As New DBDaten(AppGlobals.FDB)
            hier2.HoleDaten(ResourceStrings.LookupString(428408) & zeile, False, False)
            If hier2.AnzahlZeilen = 0 Then Exit Sub
            ' A value strictly between 100000 and 1000000 selects the detail lookup; 100000 or
            ' 1000000 itself takes the Else branch. A DBNull value becomes an empty string here,
            ' and CInt throws on it, which lands in jvErr.
            If CInt(hier2.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40747)).ToString) > 100000 And CInt(hier2.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40747)).ToString) < 1000000 Then
                detail.HoleDaten(ResourceStrings.LookupString(428354) & hier2.Tabelle.Rows(0).Item(ResourceStrings.LookupString(37965)).ToString, False, False)
                ' Exit Sub here skips the second-box evaluation, so secondChecked, secondEnabled
                ' and infoText keep the caller's values.
                If detail.AnzahlZeilen = 0 Then firstChecked = False : firstEnabled = False : Exit Sub
                If detail.Tabelle.Rows(0).Item(ResourceStrings.LookupString(438819)) Is DBNull.Value Then
                    firstChecked = False : firstEnabled = False
                Else
                    hier.HoleDaten(ResourceStrings.LookupString(429710) & detail.Tabelle.Rows(0).Item(ResourceStrings.LookupString(429767)).ToString, False, False)
                    ' If hier returns no rows, the first flags stay as passed in.
                    If hier.AnzahlZeilen <> 0 Then firstChecked = True : firstEnabled = True
                End If
            Else
                hier.HoleDaten(ResourceStrings.LookupString(429769) & hier2.Tabelle.Rows(0).Item(ResourceStrings.LookupString(36789)).ToString, True, False)
                If hier.AnzahlZeilen = 0 Then
                    firstChecked = False
                    firstEnabled = False
                Else
                    firstChecked = True
                    firstEnabled = True
                End If
            End If
            ' Both non-null cases force firstChecked to False but keep firstEnabled. Object.Equals
            ' only matches when the cell holds an equal String. A null cell clears infoText and
            ' unchecks the second box while keeping it enabled.
            If Not hier2.Tabelle.Rows(0).Item(ResourceStrings.LookupString(37978)) Is DBNull.Value Then
                If Object.Equals(hier2.Tabelle.Rows(0).Item(ResourceStrings.LookupString(37978)), ResourceStrings.LookupString(33324)) Then
                    firstChecked = False
                    secondChecked = False
                    secondEnabled = True
                Else
                    infoText = hier2.Tabelle.Rows(0).Item(ResourceStrings.LookupString(37978)).ToString
                    secondChecked = True
                    secondEnabled = True
                    firstChecked = False
                End If
            Else
                infoText = ""
                secondChecked = False
                secondEnabled = True
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' A linear search for the first item whose ZeileNr equals ActivePeriodIndex. The result is
    ''' stored in the SelectedHori field as well as returned, and it is Nothing when no item
    ''' matches.
    ''' </summary>
    Private Function FindHoriForRow() As SiTechHori
        SelectedHori = Nothing
        Try
            For Each sti As SiTechHori In _planState.HoriItems
                If sti.ZeileNr = ActivePeriodIndex Then
                    SelectedHori = sti
                    Exit For
                End If
            Next
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return SelectedHori
    End Function


    Private Sub OnContextMenuOpening(ByVal e As Object, ByVal a1 As CancelEventArgs) Handles PlanContextMenu.Opening
        Try
            ' Both items start disabled. They are enabled only on a SiTecHorizontale row at
            ' EditLevel 2, and the third item additionally needs an existing SiTechHori for that
            ' row.
            MenuItemSecondary.Enabled = False
            MenuItemTertiary.Enabled = False
            ' Cursor.Position is in screen coordinates. PointToRowAndDate turns it into the row
            ' index and date that this handler and the item handlers then read.
            CursorX = System.Windows.Forms.Cursor.Position.X
            CursorY = System.Windows.Forms.Cursor.Position.Y
            PointToRowAndDate(CursorX, CursorY, ActivePeriodIndex, LastClickDate)
            If Cells(ActivePeriodIndex).Kind2 <> RowKind.SiTecHorizontale Then
                MenuItemSecondary.Text = ResourceStrings.LookupString(71421)
                MenuItemSecondary.Enabled = False
                MenuItemTertiary.Enabled = False
            Else
                SelectedHori = FindHoriForRow()
                If SelectedHori Is Nothing Then
                    MenuItemSecondary.Text = ResourceStrings.LookupString(71421)
                    If EditLevel = 2 Then
                        MenuItemSecondary.Enabled = True
                    End If
                Else
                    MenuItemSecondary.Text = ResourceStrings.LookupString(68467)
                    If EditLevel = 2 Then
                        MenuItemSecondary.Enabled = True
                        MenuItemTertiary.Enabled = True
                    End If
                End If
            End If
            ' This uses the same width test as OnResizeLayout, so the caption matches the action
            ' that will run.
            If OkButton.Width = ReferenceWidth Then
                MenuItemQuaternary.Text = ResourceStrings.LookupString(429966)
            Else
                MenuItemQuaternary.Text = ResourceStrings.LookupString(432907)
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    Private Sub ConfirmAndDeleteSelected(ByVal e As Object, ByVal a1 As System.EventArgs) Handles DeleteAllMenuItem.Click
        ' An empty PeriodItems list shows a message and asks no confirmation.
        If PeriodItems.Count = 0 Then
            MsgBox(ResourceStrings.LookupString(430076), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Exit Sub
        End If
        If MsgBox(ResourceStrings.LookupString(429869), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481)) <> MsgBoxResult.Yes Then Exit Sub
        DeleteSelectedBlocks()
    End Sub

    ''' <summary>
    ''' Blocks are collected into a second list and removed from _planState.Groups afterwards, and
    ''' PeriodItems is cleared only at the end. The list being enumerated is therefore never changed
    ''' inside its own loop.
    ''' </summary>
    Private Sub DeleteSelectedBlocks()
        Dim hier As New List(Of BarGroup)
        For Each block As BarGroup In PeriodItems
            RemoveBlock(block)
            hier.Add(block)
        Next
        For Each block As BarGroup In hier
            _planState.Groups.Remove(block)
        Next
        If PendingItems.Count = 0 Then
            RefreshTimer.Enabled = False
        End If
        PeriodItems.Clear()
    End Sub

    ''' <summary>
    ''' If the query throws, the method stops before any control is removed.
    ''' </summary>
    Private Sub RemoveBlock(ByVal e As BarGroup)
        Try
            Dim nummer As Integer = e.EntryNumber
            Dim t1 As New DBDaten(AppGlobals.FDB)
            t1.HoleDaten(ResourceStrings.LookupString(428475) & nummer.ToString, False, False)
            Dim vorhanden As Boolean = t1.AnzahlZeilen > 0
            ' Controls leave the panel whether or not the record still exists.
            ScrollPanel.Controls.Remove(e.EndMarker)
            ScrollPanel.Controls.Remove(e.TopLabel)
            ScrollPanel.Controls.Remove(e.BarPanel)
            ScrollPanel.Controls.Remove(e.StartMarker)
            If vorhanden Then

                ' Delete marks the row and Speichern writes the deletion.
                t1.Tabelle.Rows(0).Delete()
                t1.Speichern("", Nothing)
                bRechtsAnders = True
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' CurrentBlock is removed from _planState.Groups even when it was not in PeriodItems. The
    ''' timer is switched off only when both PeriodItems and PendingItems are empty.
    ''' </summary>
    Private Sub DeleteCurrentBlock(ByVal e As Object, ByVal a1 As System.EventArgs) Handles DeleteBlockMenuItem.Click
        If MsgBox(ResourceStrings.LookupString(429888), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481)) <> MsgBoxResult.Yes Then Exit Sub
        RemoveBlock(CurrentBlock)
        If PeriodItems.Contains(CurrentBlock) Then
            PeriodItems.Remove(CurrentBlock)
            If PeriodItems.Count = 0 And PendingItems.Count = 0 Then
                RefreshTimer.Enabled = False
            End If
        End If

        _planState.Groups.Remove(CurrentBlock)
    End Sub

    Sub NeueGroesse()
        Dim verticalvalue As Integer
        ' ApplyScrollBarPositions returns a vertical position through its last argument, which is
        ' then copied to ButtonPanel. RecalculateScrollLayout below does the same as this method.
        Scrollbalkenneu.ApplyScrollBarPositions(ScrollPanel, RightPanel, FooterPanel, PlanScrollBar, TimelineScrollBar, _planState.Range2, verticalvalue)
        ButtonPanel.VerticalScroll.Value = verticalvalue
    End Sub

    Private Sub RecalculateScrollLayout(ByVal e As Object, ByVal a1 As System.EventArgs)
        Dim verticalvalue As Integer
        Scrollbalkenneu.ApplyScrollBarPositions(ScrollPanel, RightPanel, FooterPanel, PlanScrollBar, TimelineScrollBar, _planState.Range2, verticalvalue)
        ButtonPanel.VerticalScroll.Value = verticalvalue
    End Sub

    Private Sub OpenExcelExport(ByVal e As Object, ByVal a1 As System.EventArgs) Handles ExcelExportMenuItem.Click
        Dim startDatum, endDatum As Date
        ' Label text longer than 9 characters is split into start and end dates by
        ' GesamtddauerinDatums. Otherwise both dates are taken from one ResourceStrings value.
        If ScaleLabelOne.Text.Length > 9 Then
            clsSigePlanTools.GesamtddauerinDatums(ScaleLabelOne.Text, startDatum, endDatum)
        Else
            startDatum = CDate(ResourceStrings.LookupString(43940))
            endDatum = CDate(ResourceStrings.LookupString(43940))
        End If

        ' MdiParent must be a frmSigePlanStart, and it must hold a TextBox under the looked-up
        ' key, which supplies the export name. The dialog is disposed once its modal call returns.
        Dim x As Form = CType(Me.MdiParent, frmSigePlanStart)
        Dim f As New frmExcelAuswahl(PlanId)
        f._reportMode = AppGlobals.LogLevel.Ohne
        f.sgpName = CType(x.Controls(ResourceStrings.LookupString(138318)), TextBox).Text.ToString
        f.Start = startDatum
        f.Ende = endDatum

        f.ShowDialog()
        f.Dispose()
    End Sub
    ''' <summary>
    ''' Returns the first index whose Nummer matches and whose kind is SiTecHorizontale, or 1 when
    ''' nothing matches. With _rowCount 0 the loop never runs, so the result is 1.
    ''' </summary>
    Private Function FindIndexByNumber(ByVal nummer As Integer) As Integer
        Dim index As Integer = 1
        Try

            For i As Integer = 0 To _rowCount - 1
                If Cells(i).Nummer = nummer And Cells(i).Kind2 = RowKind.SiTecHorizontale Then
                    index = i
                    Exit For
                End If
            Next
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return index
    End Function
    ''' <summary>
    ''' Same search as FindIndexByNumber but for rows of kind Gewerk, again returning 1 when nothing
    ''' matches.
    ''' </summary>
    Private Function FindGewerkIndex(ByVal nummer As Integer) As Integer
        Dim index As Integer = 1
        Try
            For i As Integer = 0 To _rowCount - 1
                If Cells(i).Nummer = nummer And Cells(i).Kind2 = RowKind.Gewerk Then
                    index = i
                    Exit For
                End If
            Next
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return index
    End Function
End Class
