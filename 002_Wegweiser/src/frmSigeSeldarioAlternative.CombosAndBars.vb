' Manages the trade-name combo boxes and the draggable Gantt bar labels of this form, and writes
' their changes to the GaebGewerke and GaebGantt tables. For combos, OnComboEntered records
' PreviousText as the baseline. HandleComboTextChanged then either creates a new trade row (when
' the baseline was empty) or renames an existing one through SaveComboValue. On Leave,
' ConfigureReadOnlyCombo turns the combo into a single-item Simple combo. For bars, OnBarMouseDown
' finds the pressed label and picks a move or resize mode. OnBarMouseMove snaps the label and
' updates its display dates, and OnBarMouseUp persists them through CommitBarDates and
' SaveBarDates. Every interactive handler except the selection and list handlers returns at once
' when AccessLevel is below 2.
Imports lorreVel

Partial Class frmSigeSeldarioAlternative
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' There are three outcomes, all compared against PreviousText. If the previous text was empty
    ''' and the text now differs, a new GaebGewerke row is created for the last group. If the text
    ''' is unchanged, nothing happens. Otherwise the existing trade is renamed through
    ''' SaveComboValue.
    ''' </summary>
    Private Sub HandleComboTextChanged(e As Object, args As EventArgs)
        Dim istGanzAnders As Boolean
        Try
            Dim cbMod As ComboBox = e
            Dim NeuName As String
            Dim gruppenIndex, textLaenge As Integer
            Dim cbText As String = cbMod.Text
            textLaenge = cbText.Length
            NeuName = cbMod.Text
            ' Looks up the group whose header control is the sender. If no group matches,
            ' gruppenIndex keeps its default of 0.
            For id = 0 To Groups.Count - 1
                If Groups(id).headerLabel Is e Then
                    gruppenIndex = id
                    Exit For
                End If
            Next
            ' When the special-character check returns True, the handler stops before any database
            ' access, and PreviousText is left as it was.
            If modShared.NamemitSonderzeichen(cbMod, False, True) Then
                Exit Sub
            End If

            ' The duplicate check covers only the current ConstructionId. Single quotes are
            ' doubled so the name can sit inside the SQL string literal. Answering Yes keeps the
            ' duplicate name and carries on; answering No restores the previous text.
            If Not PreviousText = NeuName Then
                Dim GewNameTest As New DBDaten(AppGlobals.FDB)
                GewNameTest.HoleDaten("SELECT Gewerk FROM GaebGewerke WHERE Projekt = '" & Replace(NeuName, "'", "''") & "' AND ProjektIndex = " & ConstructionId, True, False)
                If GewNameTest.AnzahlZeilen > 0 Then
                    Dim X3 As MsgBoxResult = MsgBox("der ausgewählte Gewerkename " & vbNewLine &
                                                    "ist schon vorhanden" & vbNewLine &
                                                    "Zurückkehren ?", MsgBoxStyle.YesNo, "Gewerkname")
                    If X3 = MsgBoxResult.No Then
                        cbMod.Text = PreviousText
                        Exit Sub
                    End If
                End If
            End If


            ' A name typed into an empty group creates a new trade. ReportRowCount is reset so
            ' that only the dialog shown below can set it. A ReportColumnCount of 1 or 2 is a
            ' remembered answer that skips the dialog: 1 means GanzAnders and 2 means not. With 0,
            ' the dialog result in ReportRowCount decides in the same way. Any other value leaves
            ' istGanzAnders False.
            If PreviousText = "" And Not PreviousText = NeuName Then
                AppGlobals.TableNames.ReportRowCount = 0

                If AppGlobals.TableNames.ReportColumnCount = 0 Then
                    Dim frmsgsAltverk As New frmSigeAltVerknuepfung
                    ' The handler is detached while the dialog runs. Resetting Text afterwards
                    ' would otherwise raise TextChanged and re-enter this method.
                    RemoveHandler CType(e, ComboBox).TextChanged, AddressOf HandleComboTextChanged
                    frmsgsAltverk.QuestionLabel.Text = "Soll diese Verknüpfung nur angepasst werden oder übernehmen ?"
                    frmsgsAltverk.HintLabel.Text = "ALTERNATIVVORLAGE weitere Verknüpfungen nicht abfragen (bis Map/Programmende)"
                    frmsgsAltverk.ShowDialog()
                    CType(e, ComboBox).Text = NeuName
                    AddHandler CType(e, ComboBox).TextChanged, AddressOf HandleComboTextChanged
                    If AppGlobals.TableNames.ReportRowCount = 1 Then istGanzAnders = True
                    If AppGlobals.TableNames.ReportRowCount = 2 Then istGanzAnders = False
                End If
                If AppGlobals.TableNames.ReportColumnCount = 1 Then istGanzAnders = True
                If AppGlobals.TableNames.ReportColumnCount = 2 Then istGanzAnders = False

                Dim odResult As New DBDaten(AppGlobals.FDB)
                ' Fetches the highest Verknuepfung of the project, and the new row takes that
                ' value plus one. Example: with a stored maximum of 7 the new trade gets 8. With
                ' no rows or a DBNull value the new trade gets 1.
                odResult.HoleDaten("SELECT TOP(1) Verknuepfung FROM GaebGewerke WHERE ProjektIndex = " & CStr(ConstructionId) & " ORDER BY Verknuepfung DESC", True, False)
                Dim alVerknuepfung As Integer
                If odResult.AnzahlZeilen = 0 Then
                    alVerknuepfung = 0
                Else
                    If odResult.Tabelle.Rows(0).Item(0) Is DBNull.Value Then
                        alVerknuepfung = 0
                    Else
                        alVerknuepfung = odResult.Tabelle.Rows(0).Item(0).ToString
                    End If
                End If
                '
                'Neues Gewerk anlegen
                '
                Dim oConDat As New DBDaten(AppGlobals.FDB)
                ' The whole table is loaded so that NewRow has the right schema. Speichern then
                ' writes the added row.
                oConDat.HoleDaten("Select * from GaebGewerke", True, False)
                Dim oNewRow As DataRow = oConDat.Tabelle.NewRow
                oNewRow.Item("ProjektIndex") = ConstructionId
                oNewRow.Item("Typ") = 0
                oNewRow.Item(ResourceStrings.LookupString(37072)) = cbMod.Text
                oNewRow.Item("Verknuepfung") = (alVerknuepfung + 1)
                ' The trade being created is taken to belong to the last group. The first control
                ' of each of its two option panels is cast to CheckBox.
                Dim elf As CheckBox = CType(Groups.Item(Groups.Count - 1).optionPanel1.Controls.Item(0), CheckBox)
                Dim ach As CheckBox = CType(Groups.Item(Groups.Count - 1).optionPanel2.Controls.Item(0), CheckBox)
                ' Only the GanzAnders case ticks the first checkbox and sets Zeichnung. Gantt is
                ' set to 1 in both cases.
                If Not istGanzAnders Then
                    oNewRow.Item("GanzAnders") = 0
                Else
                    elf.Checked = True
                    oNewRow.Item("GanzAnders") = 1
                    oNewRow.Item("Zeichnung") = 1
                End If
                oNewRow.Item("Gantt") = 1
                oConDat.Tabelle.Rows.Add(oNewRow)
                ' The control names below are built from values on the new row after Speichern.
                ' SaveComboValue later parses the number back out of the txbBezeichnung name.
                oConDat.Speichern("", Nothing)
                'checkbox
                elf.Name = "chkzGewOhne" + oNewRow(ResourceStrings.LookupString(452951)).ToString

                'button
                ach.Name = "btnGewOhne" + oNewRow(ResourceStrings.LookupString(452951)).ToString

                ' The group's rowId is the new Verknuepfung value. It is read under a lower-case
                ' column name, which DataRow lookup matches without regard to case.
                Groups(Groups.Count - 1).rowId = oNewRow.Item("verknuepfung").ToString
                bGanzAnders = True

                'Txt
                CType(e, ComboBox).Name = "txbBezeichnung" + oNewRow("Nummer").ToString
                'Zugehörige Ziele freigeben
                Groups(Groups.Count - 1).goalsButton.Enabled = True
                ' With two or more groups, the previous last group can now move down and the new
                ' one can move up. A single group keeps both buttons as they are.
                If Groups.Count > 1 Then
                    Groups(Groups.Count - 2).moveDownButton.Enabled = True
                    Groups(Groups.Count - 1).moveUpButton.Enabled = True
                End If
                AppendRow()
                PreviousText = NeuName
            ElseIf PreviousText = NeuName Then

            Else
                ' Simple style marks a combo that ConfigureReadOnlyCombo has already fixed. For
                ' these, the new name is checked against the whole table on SecondaryConnection,
                ' not only the current project. A hit refills the combo with the old name and
                ' exits without saving.
                If cbMod.DropDownStyle = ComboBoxStyle.Simple Then
                    Dim oDbGewerke As New DBDaten(AppGlobals.SecondaryConnection)
                    oDbGewerke.HoleDaten("SELECT * FROM GaebGewerke WHERE Projekt = '" & Replace(cbMod.Text, "'", "''") & "'", True, False)
                    If oDbGewerke.AnzahlZeilen > 0 Then
                        MsgBox("Gewerk " & PreviousText & " ist schon vorhanden", MsgBoxStyle.Information, "Gewerkname")
                        cbMod.Items.Clear()
                        cbMod.Items.Add(PreviousText)
                        cbMod.SelectedIndex = 0
                        cbMod.Text = PreviousText
                        Exit Sub
                    End If
                End If
                SaveComboValue(cbMod)
            End If
            ' Moves the baseline forward so that the next change is compared against the text just
            ' handled.
            PreviousText = cbMod.Text
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Runs when focus leaves the combo. It replaces the list with the current text as its only
    ''' item and switches to Simple style, so the name can no longer be picked from a dropdown.
    ''' Names ending in "xx" mark unsaved rows and keep their dropdown, and so does a combo that is
    ''' already Simple.
    ''' </summary>
    Private Sub ConfigureReadOnlyCombo(e As Object, args As EventArgs) Handles cboGewerk.Leave
        If AccessLevel < 2 Then Exit Sub
        Dim cbMod As ComboBox = e
        If Not cbMod.Name.EndsWith("xx") And Not cbMod.DropDownStyle = ComboBoxStyle.Simple Then
            cbMod.Items.Clear()
            cbMod.Items.Add(cbMod.Text)
            HintTip.SetToolTip(cbMod, cbMod.Text)
            cbMod.DropDownStyle = ComboBoxStyle.Simple
            cbMod.AutoCompleteMode = AutoCompleteMode.None
            cbMod.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Stores the text present on entry, which HandleComboTextChanged and
    ''' OnComboSelectedIndexChanged use as the baseline for detecting a change. It also clears any
    ''' selected bars.
    ''' </summary>
    Private Sub OnComboEntered(e As Object, args As EventArgs)
        If AccessLevel < 2 Then Exit Sub
        PreviousText = CType(e, ComboBox).Text
        ActiveComboBox = e
        ClearBarSelection()
    End Sub

    ''' <summary>
    ''' Fills the dropdown with the trade-name template for the project. Simple combos are skipped,
    ''' so a fixed name never gets its list back.
    ''' </summary>
    Private Sub LoadTradesList(e As Object, args As EventArgs)
        'Vorlage Gewerknamen einsetzen
        Dim oCB As ComboBox = CType(e, ComboBox)
        If oCB.DropDownStyle = ComboBoxStyle.Simple Then Exit Sub
        clsSiGePlanAlter.GewerkeListAlter(e, ConstructionId)
    End Sub

    ''' <summary>
    ''' Copies the chosen item into Text. The change handler is called directly only when the choice
    ''' differs from a non-empty baseline, so picking a name for an empty group does not create a
    ''' trade here.
    ''' </summary>
    Private Sub OnComboSelectedIndexChanged(e As Object, args As EventArgs)
        Try
            Dim cbMod As ComboBox = e
            If Not cbMod.SelectedItem Is Nothing Then
                Dim cbText As String = cbMod.SelectedItem.ToString
                cbMod.Text = cbText
                If cbText <> PreviousText And PreviousText.Length > 0 Then
                    HandleComboTextChanged(e, Nothing)
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub SaveComboValue(e As ComboBox)
        'Gewerkename ändern
        Try
            Dim intaltindex As Integer = 0
            ' While IsPanning is set, renames are ignored entirely.
            If IsPanning Then Exit Sub
            ' The part after the first five characters of Name (after "txbBezeichnung" for trades
            ' created in this form) must be the integer Nummer. "xx"
            ' marks an unsaved row and is skipped. A shorter Name throws, and the exception is
            ' caught below.
            Dim altname As String = e.Name.Substring(5, e.Name.Length - 5)
            ' Example: the name "txbBezeichnung42" gives "42", so Nummer 42 is looked up. Any
            ' other name simply loses its first five characters.
            If e.Name.StartsWith("txbBezeichnung") Then altname = e.Name.Substring(14)
            If String.Equals(altname, "xx") Then Exit Sub
            Dim erfolg As Boolean = Integer.TryParse(altname, intaltindex)
            ' A suffix that is not an integer throws. The Catch below reports it, and nothing is
            ' saved.
            If Not erfolg Then Throw New Exception(ResourceStrings.LookupString(446562))
            Dim sNeuname As String = e.Text
            '
            'Test ob neuer GerwerkeName schon vorhanden
            '
            Dim GewerkeName As New DBDaten(AppGlobals.FDB)
            ' When no trade has this Nummer, nothing is written, and neither the tooltip nor
            ' PreviousText is touched.
            GewerkeName.HoleDaten("SELECT * FROM GaebGewerke WHERE Nummer = " & intaltindex.ToString, True, False)
            If GewerkeName.AnzahlZeilen > 0 Then
                ' An empty new name is not stored. The saved name is put back into both
                ' PreviousText and the combo.
                If (sNeuname = "") And Not (sNeuname = PreviousText) Then
                    MsgBox("Gewerkname existiert schon!", MsgBoxStyle.Exclamation, "Gewerkname")
                    PreviousText = GewerkeName.Tabelle.Rows(0).Item(ResourceStrings.LookupString(37072)).ToString
                    e.Text = GewerkeName.Tabelle.Rows(0).Item(ResourceStrings.LookupString(37072)).ToString
                    Exit Sub
                End If
                ' Writes the new name and sets bGanzAnders. It then passes the name, the Nummer
                ' and the project to GewerkPruefungAlter and refreshes the tooltip so it shows the
                ' new name.
                GewerkeName.Tabelle.Rows(0).Item(ResourceStrings.LookupString(37072)) = e.Text
                GewerkeName.Speichern("", Nothing)
                bGanzAnders = True
                clsSiGePlanAlter.GewerkPruefungAlter(e.Text, intaltindex, False, ConstructionId)
                HintTip.SetToolTip(e, e.Text)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Finds the entry whose label was pressed and records the cursor's screen position as the drag
    ''' origin for OnBarMouseMove. A right click only sets the context indices for a menu. A left
    ''' click snapshots the label's Left and Width, chooses the drag mode and sets IsBarPressed.
    ''' </summary>
    Private Sub OnBarMouseDown(e As Object, args As EventArgs)
        Try
            If AccessLevel < 2 Then Exit Sub
            HasBarHit = True
            Dim clabel As Windows.Forms.Label = CType(e, Windows.Forms.Label)
            ContextBarIndex = -1
            Dim ies As Boolean = False
            Dim ohswo, injw As Integer
            For ira = 0 To Groups.Count - 1
                For rowind1 = 0 To Groups.Item(ira).entries.Count - 1
                    If Groups.Item(ira).entries(rowind1).label Is clabel Then
                        DragStartX2 = Cursor.Position.X()
                        DragStartY2 = Cursor.Position.Y()
                        ohswo = Groups.Item(ira).entries(rowind1).label.PointToClient(Cursor.Position).X
                        injw = Groups.Item(ira).entries(rowind1).label.PointToClient(Cursor.Position).Y
                        ContextBarIndex = rowind1
                        ' Moves focus to the group's header control.
                        Groups.Item(ira).headerLabel.Focus()

                        If (Control.MouseButtons And System.Windows.Forms.MouseButtons.Right) <> 0 Then
                            ContextGroupIndex = ira
                            ContextBarIndex = rowind1
                        Else
                            ContextGroupIndex = -1
                            ColumnIndex = ira
                            DragBarIndex = rowind1
                            '
                            Groups.Item(ira).entries(rowind1).labelLeft = Groups.Item(ira).entries(rowind1).label.Left
                            Groups.Item(ira).entries(rowind1).labelWidth = Groups.Item(ira).entries(rowind1).label.Width
                            ' The offset inside the label chooses the mode, using 4-pixel edge
                            ' zones. Example with a width of 100: a press at x=2 gives
                            ' ResizeStart, x=97 gives ResizeEnd (100-97=3), and x=50 gives Move.
                            If Math.Abs(ohswo) < 4 Then
                                ActiveState = BuildMode.ResizeStart
                            ElseIf Math.Abs(Groups.Item(ira).entries(rowind1).label.Width - ohswo) < 4 Then
                                ActiveState = BuildMode.ResizeEnd
                            Else
                                ActiveState = BuildMode.Move
                            End If
                            IsBarPressed = True
                            ' IsSuspended is set only when both HatKettenPro checks pass. Mouse
                            ' move and commit then act on all of SelectedBars instead of the
                            ' single bar.
                            If HatKettenPro(Nothing) And HatKettenPro(Groups.Item(ira).entries(rowind1)) Then
                                IsSuspended = True
                            Else
                                IsSuspended = False
                            End If
                        End If
                        ies = True
                        Exit For
                    End If
                Next
                If ies Then Exit For
            Next
            HasBarHit = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Acts only after a press on a bar. It releases the bar's block, commits its dates and hides
    ''' DragLabel, then updates the selection. IsBarPressed is always cleared, so later moves no
    ''' longer drag.
    ''' </summary>
    Private Sub OnBarMouseUp(e As Object, args As EventArgs)
        'Label verschieben der Zeit nach
        Dim clabel As Windows.Forms.Label
        Dim ogx As Boolean = False
        Dim allerlabel As Integer
        Dim alterstart As DateTime
        Dim alterende As DateTime
        Dim mit, inx As Integer
        Dim geseditieren As Boolean = False
        Dim gesanpassen As New List(Of GanttBar)
        Try
            If AccessLevel < 2 Then Exit Sub
            alterstart = DateTime.MaxValue
            alterende = DateTime.MinValue
            If IsBarPressed Then
                clabel = CType(e, LabelMitBorderColor)
                For allei = 0 To Groups.Count - 1
                    '
                    For allerlabel = 0 To Groups.Item(allei).entries.Count - 1
                        If Groups.Item(allei).entries(allerlabel).label Is clabel Then
                            mit = allei
                            inx = allerlabel
                            ogx = True
                            If ogx Then Exit For
                        End If
                    Next
                    If ogx Then Exit For
                Next
                If ogx Then
                    ReleaseBarBlock(Groups.Item(mit).entries(inx))
                    CommitBarDates(Groups.Item(mit).entries(inx))
                    If DragLabel IsNot Nothing Then DragLabel.Visible = False
                End If
            End If
            If ogx Then
                ' Without Ctrl the selection is cleared first, so the click selects only this bar.
                ' With Ctrl the bar is added to the existing selection.
                If (Control.ModifierKeys And System.Windows.Forms.Keys.Control) = 0 Then
                    ClearBarSelection()
                End If

                SelectBar(Groups.Item(mit).entries(inx), True)
            End If
            IsBarPressed = False
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Saves either all selected bars (when IsSuspended) or only the given bar. If any dates
    ''' changed, the view is redrawn. alterstart starts at DateTime.MaxValue, so the test below
    ''' passes only when SaveBarDates lowered it for a changed bar.
    ''' </summary>
    Private Sub CommitBarDates(e As GanttBar)
        Dim geaendert As Boolean = False
        Dim alterstart, alterende As DateTime
        Dim scrollx, scrolly As Integer
        Dim gesanpassen As List(Of GanttBar)
        If AccessLevel < 2 Then Exit Sub
        gesanpassen = New List(Of GanttBar)
        Try
            alterstart = DateTime.MaxValue
            alterende = DateTime.MinValue
            If IsSuspended Then
                '
                'in Abhängigkeit von kette gruppieren
                '
                For Each neloi2 In SelectedBars
                    SaveBarDates(neloi2, alterstart, alterende, geaendert)
                    gesanpassen.Add(neloi2)
                Next
            Else
                SaveBarDates(e, alterstart, alterende, geaendert)
                gesanpassen.Add(e)
            End If
            If geaendert Then
                If alterstart < DateTime.MaxValue Then
                    '
                    'Scrollbar beim anpassen stehenlassen
                    '
                    scrollx = HorizontalScroll.Value
                    scrolly = VerticalScroll.Value
                    '
                    If Not CheckZoom() Then
                        For Each olg In gesanpassen
                            PositionBar(olg, RangeStart)
                            olg.labelLeft = olg.label.Left
                            olg.labelWidth = olg.label.Width
                        Next
                        PanelTimeline.Update()
                        HeaderPanel.Update()
                    Else
                        'Horizontale Scrollbar
                        If scrollx > HorizontalScroll.Maximum Then
                            HorizontalScroll.Value = HorizontalScroll.Maximum
                        Else
                            HorizontalScroll.Value = scrollx
                        End If
                        PanelTimeline.HorizontalScroll.Value = HorizontalScroll.Value
                        HeaderPanel.HorizontalScroll.Value = HorizontalScroll.Value
                        HeaderPanel.HorizontalScroll.Visible = False
                        HeaderPanel.Update()
                        'Vertikale Scrollbar
                        If scrolly > VerticalScroll.Maximum Then
                            VerticalScroll.Value = VerticalScroll.Maximum
                        Else
                            VerticalScroll.Value = scrolly
                        End If
                        PanelTimeline.VerticalScroll.Value = VerticalScroll.Value
                        ContentPanel.VerticalScroll.Value = VerticalScroll.Value
                    End If
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Persists a bar only when its display dates differ from its stored ones. The display dates
    ''' become the stored dates, minStart and maxEnde widen to cover them, and only the date parts
    ''' are written to the GaebGantt row whose Nummer is dbId. bRechtsanders is then set.
    ''' </summary>
    Private Sub SaveBarDates(e As GanttBar, ByRef minStart As DateTime, ByRef maxEnde As DateTime, ByRef geaendert As Boolean)
        Try
            If e.startDate <> e.displayStartDate Or e.endDate <> e.displayEndDate Then
                geaendert = True
                e.startDate = e.displayStartDate
                e.endDate = e.displayEndDate
                If e.startDate < minStart Then minStart = e.startDate
                If e.endDate > maxEnde Then maxEnde = e.endDate
                Dim GntBlock As New DBDaten(AppGlobals.FDB)
                ' Rows(0) requires the GaebGantt row to exist. If it is missing, the exception is
                ' reported by the Catch and the flags already set stay set.
                GntBlock.HoleDaten("Select Startdatum, Endedatum from GaebGantt Where Nummer = " & CStr(e.dbId), False, False)
                GntBlock.Tabelle.Rows(0).Item("Startdatum") = e.startDate.Date
                GntBlock.Tabelle.Rows(0).Item("Endedatum") = e.endDate.Date
                GntBlock.Speichern("", Nothing)
                bRechtsanders = True
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Hides the drag overlay and empties txtOhM, forcing a repaint of the cleared box.
    ''' </summary>
    Private Sub HideDragLabel(e As Object, args As EventArgs)
        If AccessLevel < 2 Then Exit Sub
        If Not DragLabel Is Nothing Then DragLabel.Visible = False
        txtOhM.Text = ""
        txtOhM.Update()
    End Sub

    ''' <summary>
    ''' Finds the label's entry. While a bar is pressed, it applies the horizontal cursor travel
    ''' since mouse down to the snapshotted Left and Width, according to ActiveState. It then sets
    ''' the resize or move cursor and shows the bar's info.
    ''' </summary>
    Private Sub OnBarMouseMove(e As Object, args As EventArgs)
        Try
            If AccessLevel < 2 Then Exit Sub
            Dim i1, i2 As Integer
            Dim clabel As LabelMitBorderColor = CType(e, LabelMitBorderColor)
            Dim onot As Boolean = False
            Dim y2gew, rowindls As Integer
            For y2gew = 0 To Groups.Count - 1
                For rowindls = 0 To Groups.Item(y2gew).entries.Count - 1
                    If Groups.Item(y2gew).entries(rowindls).label Is clabel Then
                        onot = True
                        i1 = y2gew
                        i2 = rowindls
                        Exit For
                    End If
                    If onot Then Exit For
                Next
            Next
            If onot Then
                Dim xwegs As Integer
                Dim breitealt As Integer
                ' xwegs is measured in screen pixels from the position recorded in OnBarMouseDown,
                ' so each move starts again from the snapshot rather than adding up.
                xwegs = Cursor.Position.X - DragStartX2
                breitealt = PanelTimeline.PreferredSize.Width
                Dim swl, swr As Integer
                If IsBarPressed Then
                    swl = 0
                    swr = 0
                    If IsSuspended Then
                        '
                        'in Abhängigkeit von Kette gruppieren
                        '
                        For Each labelan In SelectedBars
                            Select Case ActiveState
                                Case BuildMode.Move
                                    labelan.label.Left = SnapToGrid(labelan.labelLeft, xwegs,
                                                                  SnapUnit, swl, 0)
                                Case BuildMode.ResizeStart
                                    labelan.label.Width = SnapToGrid(labelan.labelWidth,
                                                                   -xwegs, SnapUnit, swr, 0)
                                    labelan.label.Left = SnapToGrid(labelan.labelLeft, xwegs,
                                                                  SnapUnit, swl, 0)
                                Case BuildMode.ResizeEnd
                                    labelan.label.Width = SnapToGrid(labelan.labelWidth,
                                                                   xwegs, SnapUnit, swr, 0)
                            End Select
                            ' SnapToGrid returns day offsets through swl and swr: the start moves
                            ' by swl and the end by swl + swr. Example: if a start resize reports
                            ' swl = 2 and swr = -2, the start moves 2 days later and the end
                            ' stays.
                            labelan.displayStartDate = clsSigePlanTools.DatumAddiereTage(labelan.startDate, swl)
                            labelan.displayEndDate = clsSigePlanTools.DatumAddiereTage(labelan.endDate, swl + swr)
                            ' An end before the start is clamped to the pressed bar's display
                            ' start, and the label goes back to its snapshot size and position.
                            If labelan.displayEndDate < labelan.displayStartDate Then
                                labelan.displayEndDate = Groups.Item(i1).entries(i2).displayStartDate
                                labelan.label.Left = labelan.labelLeft
                                labelan.label.Width = labelan.labelWidth
                            End If
                        Next
                    End If
                    ' The pressed bar is moved here unless it is already in SelectedBars. Bars in
                    ' that list move only through the grouped loop above.
                    If Not SelectedBars.Contains(Groups.Item(i1).entries(i2)) Then
                        With Groups.Item(i1).entries(i2)
                            Select Case ActiveState
                                Case BuildMode.Move
                                    .label.Left = SnapToGrid(.labelLeft, xwegs, SnapUnit, swl, 0)
                                Case BuildMode.ResizeStart
                                    .label.Width = SnapToGrid(.labelWidth, -xwegs, SnapUnit, swr, 0)
                                    .label.Left = SnapToGrid(.labelLeft, xwegs, SnapUnit, swl, 0)
                                Case BuildMode.ResizeEnd
                                    .label.Width = SnapToGrid(.labelWidth, xwegs, SnapUnit, swr, 0)
                            End Select
                            .displayStartDate = clsSigePlanTools.DatumAddiereTage(.startDate, swl)
                            .displayEndDate = clsSigePlanTools.DatumAddiereTage(.endDate, swl + swr)
                            If .displayEndDate < .displayStartDate Then
                                .displayEndDate = Groups.Item(i1).entries(i2).displayStartDate
                                .label.Left = .labelLeft
                                .label.Width = .labelWidth
                            End If
                        End With
                    End If
                End If
                ' The same 4-pixel edge zones as in OnBarMouseDown choose the cursor, so the
                ' cursor shape shows the mode a press would start. This runs even when no button
                ' is held.
                Dim clpt As Integer = Groups.Item(i1).entries(i2).label.PointToClient(Cursor.Position).X
                If Math.Abs(clpt) < 4 Or
                    Math.Abs(Groups.Item(i1).entries(i2).label.Width - clpt) < 4 Then
                    Groups.Item(i1).entries(i2).label.Cursor = Cursors.SizeWE
                Else
                    Groups.Item(i1).entries(i2).label.Cursor = Cursors.SizeAll
                End If
                ShowBarInfo(Groups.Item(i1).entries(i2))
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Shifts the display dates of every selected bar by one day, forward or back. Only the display
    ''' dates change. SaveBarDates writes a bar's shift only when it later compares that bar's
    ''' display dates with its stored ones.
    ''' </summary>
    Private Sub ShiftSelectedBars(vorwaerts As Boolean)
        Try
            Dim fak As Integer
            If vorwaerts Then
                fak = 1
            Else
                fak = -1
            End If
            For Each rowsel In SelectedBars
                rowsel.displayStartDate = rowsel.displayStartDate.AddDays(fak)
                rowsel.displayEndDate = rowsel.displayEndDate.AddDays(fak)
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Class
