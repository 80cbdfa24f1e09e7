' Holds the display side of the form: it lays out two grids, loads one record into the controls,
' and applies view mode and access rules. UpdateForm does the work. For a new record (ObjID is
' Nothing) it clears the controls. Otherwise it fills the combo boxes, date pickers and fields
' from the record, then builds SessionGrid from the linked rows plus lookups and booking data. The
' shared _isLoading flag is set during an existing-record load and cleared in Finally.
' ConfirmTextChange and UpdateDateLabels check this flag so that filling controls is not counted
' as a user change.
Imports lorreVel

Partial Public Class frmSchulungen
    Inherits System.Windows.Forms.Form

#Region "Variablen"
#End Region 'Variablen

    ''' <summary>
    ''' Shared MouseLeave handler for both buttons. The sender is cast to Button, so it must only be
    ''' wired to Button controls. The current image is passed with False to getBtnPic, and the
    ''' returned image replaces it.
    ''' </summary>
    Private Sub ApplyButtonPicture(sender As Object, e As EventArgs) Handles DragTargetButton.MouseLeave,
                                                                             InfoButton.MouseLeave
        Dim btnMm As Button
        btnMm = CType(sender, Button)
        btnMm.Image = modShared.btnPics.getBtnPic(btnMm.Image, False)
    End Sub

    ''' <summary>
    ''' Matches the three buttons to the room combo box, plus 2 pixels. For example, a combo height
    ''' of 21 gives buttons 23 pixels high.
    ''' </summary>
    Private Sub ResizeControlHeights()
        Dim newHeight As Integer = RoomComboBox.Height + 2
        PrintButton.Height = newHeight
        CancelButton.Height = newHeight
        SaveButton.Height = newHeight
    End Sub

    ''' <summary>
    ''' Both grids get the same eight-column layout. UpdateForm addresses cells by index (0, 1, 2,
    ''' 3, 4, 7), so column order here must stay in step with it. The checkbox column is inserted at
    ''' position 1 after column 0 exists, which shifts every later Add to indexes 2 through 7.
    ''' </summary>
    Private Sub InitGridColumns()
        DatabaseUpdater.ControlHighlighter.InitializeGrid(SessionGrid)
        With SessionGrid
            ' FillWeight 88 is temporary: it is overwritten with 48 by the name lookup at the end
            ' of this block.
            .Columns.Add(ResourceStrings.LookupString(59800), ResourceStrings.LookupString(16170))
            .Columns(0).Visible = True
            .Columns(0).FillWeight = 88
            ' UpdateForm writes 1 or 0 into this column's cells (index 1) for each loaded row.
            Dim nColChk48 As New DataGridViewCheckBoxColumn
            nColChk48.TrueValue = ResourceStrings.LookupString(23764)
            nColChk48.FalseValue = ResourceStrings.LookupString(29313)
            nColChk48.HeaderText = ResourceStrings.LookupString(370638)
            nColChk48.Tag = ResourceStrings.LookupString(52099)
            nColChk48.Visible = True
            nColChk48.Name = ResourceStrings.LookupString(370495)
            .Columns.Insert(1, nColChk48)
            .Columns(1).FillWeight = 23
            ' Hidden helper columns follow. UpdateForm fills index 2 with a fixed resource value,
            ' index 3 with the linked id, index 4 from the schedule row, index 6 with the period
            ' value, and index 7 with a label.
            .Columns.Add(ResourceStrings.LookupString(89611), ResourceStrings.LookupString(89611))
            .Columns(2).Visible = False
            .Columns(2).Width = 1

            .Columns.Add(ResourceStrings.LookupString(370489), ResourceStrings.LookupString(370489))
            .Columns(3).Visible = False
            .Columns(3).Width = 0

            .Columns.Add(ResourceStrings.LookupString(370470), ResourceStrings.LookupString(370470))
            .Columns(4).Visible = False
            .Columns(4).Width = 0

            ' This column starts hidden and is made visible by name further down, so it ends
            ' visible with FillWeight 40. UpdateForm writes the joined per-row values into it.
            .Columns.Add(ResourceStrings.LookupString(53167), ResourceStrings.LookupString(53167))
            .Columns(5).Visible = False
            .Columns(5).FillWeight = 40

            .Columns.Add(ResourceStrings.LookupString(16143), ResourceStrings.LookupString(16143))
            .Columns(6).Visible = False
            .Columns(6).Width = 0

            .Columns.Add(ResourceStrings.LookupString(370466), ResourceStrings.LookupString(370466))
            .Columns(7).Visible = False
            .Columns(7).Width = 0

            SessionGrid.Columns(ResourceStrings.LookupString(53167)).Visible = True

            SessionGrid.Columns(ResourceStrings.LookupString(59800)).FillWeight = 48
        End With

        ' Same layout as SessionGrid, so index-based cell access works the same way on both grids.
        DatabaseUpdater.ControlHighlighter.InitializeGrid(dgTermine)
        With dgTermine
            .Columns.Add(ResourceStrings.LookupString(59800), ResourceStrings.LookupString(16170))
            .Columns(0).Visible = True
            .Columns(0).FillWeight = 88
            Dim nColChk48 As New DataGridViewCheckBoxColumn
            nColChk48.TrueValue = ResourceStrings.LookupString(23764)
            nColChk48.FalseValue = ResourceStrings.LookupString(29313)
            nColChk48.HeaderText = ResourceStrings.LookupString(370638)
            nColChk48.Tag = ResourceStrings.LookupString(52099)
            nColChk48.Visible = True
            nColChk48.Name = ResourceStrings.LookupString(370495)
            .Columns.Insert(1, nColChk48)
            .Columns(1).FillWeight = 23
            .Columns.Add(ResourceStrings.LookupString(89611), ResourceStrings.LookupString(89611))
            .Columns(2).Visible = False
            .Columns(2).Width = 1

            .Columns.Add(ResourceStrings.LookupString(370489), ResourceStrings.LookupString(370489))
            .Columns(3).Visible = False
            .Columns(3).Width = 0

            .Columns.Add(ResourceStrings.LookupString(370470), ResourceStrings.LookupString(370470))
            .Columns(4).Visible = False
            .Columns(4).Width = 0

            .Columns.Add(ResourceStrings.LookupString(53167), ResourceStrings.LookupString(53167))
            .Columns(5).Visible = False
            .Columns(5).FillWeight = 40

            .Columns.Add(ResourceStrings.LookupString(16143), ResourceStrings.LookupString(16143))
            .Columns(6).Visible = False
            .Columns(6).Width = 0

            .Columns.Add(ResourceStrings.LookupString(370466), ResourceStrings.LookupString(370466))
            .Columns(7).Visible = False
            .Columns(7).Width = 0

            .Columns(ResourceStrings.LookupString(53167)).Visible = True

            .Columns(ResourceStrings.LookupString(59800)).FillWeight = 48

            ' Only dgTermine gets the light gray selection colours.
            .RowsDefaultCellStyle.SelectionBackColor = Color.LightGray
            .RowsDefaultCellStyle.SelectionForeColor = Color.Black

        End With

    End Sub

    ''' <summary>
    ''' Keeps DescriptionTextBox in sync with room and end date. The auto text is the selected room,
    ''' followed by a separator resource and the formatted date when a date is set. Text the user
    ''' typed is only replaced after a Yes answer. A No clears HasPendingTextChange and keeps the
    ''' text. RefreshControlStates runs before the pending check, so it runs on every call made
    ''' outside loading.
    ''' </summary>
    Private Sub ConfirmTextChange()
        If Not _isLoading Then RefreshControlStates()

        If Not HasPendingTextChange Then Exit Sub

        Dim dateSuffix As String
        Dim roomText As String = ""

        ' UpdateForm sets this CustomFormat when the stored date is empty, so the format itself
        ' marks the "no date" state. In that state no date suffix is added.
        If EndDateTime.Datum.CustomFormat = ResourceStrings.LookupString(29325) Then
            dateSuffix = ""
        Else
            dateSuffix = ResourceStrings.LookupString(29327) & EndDateTime.Datum.Value.ToString(ResourceStrings.LookupString(370475))
        End If

        If RoomComboBox.SelectedItem IsNot Nothing Then roomText = RoomComboBox.SelectedItem.ToString

        If DescriptionTextBox.Text <> "" And DescriptionTextBox.Text <> roomText And DescriptionTextBox.Text <> roomText & dateSuffix And DescriptionTextBox.Text <> dateSuffix And DescriptionTextBox.Text <> ResourceStrings.LookupString(29327) Then
            If MsgBox(ResourceStrings.LookupString(370450) & roomText & dateSuffix & ResourceStrings.LookupString(370554), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481)) = MsgBoxResult.No Then
                HasPendingTextChange = False
                Exit Sub
            End If
        End If

        DescriptionTextBox.Text = roomText & dateSuffix
    End Sub

    ''' <summary>
    ''' Outside loading, any date change marks the button bar as changed. Each label takes the
    ''' date's default string minus its last three characters, plus a resource suffix. For a culture
    ''' whose default form ends in ":ss", "14:30:00" becomes "14:30". Label17 follows EndDateTime
    ''' and Label15 follows StartDateTime.
    ''' </summary>
    Private Sub UpdateDateLabels()
        If Not _isLoading Then ButtonBar.HasChanged = True

        Label17.Text = EndDateTime.Datum.Value.ToString.Substring(0, EndDateTime.Datum.Value.ToString.Length - 3) & ResourceStrings.LookupString(108887)
        Label15.Text = StartDateTime.Datum.Value.ToString.Substring(0, StartDateTime.Datum.Value.ToString.Length - 3) & ResourceStrings.LookupString(108887)
    End Sub

    ''' <summary>
    ''' Painting of the background is handed entirely to sbBckCol, with the paint offsets and
    ''' current view state. MyBase.OnPaint is not called here.
    ''' </summary>
    Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
        modShared.sbBckCol(Me, e, PaintLeft, PaintTop, AppGlobals.ViewState, 0)
    End Sub

    ''' <summary>
    ''' An empty description gets the mandatory-field colour. Otherwise it copies TitleTextBox's
    ''' back colour. The header shows the title, or the description when the title is empty, passed
    ''' with the argument 40. Exceptions go to jvErr instead of propagating.
    ''' </summary>
    Private Sub ApplyTextColors()
        Try
            If DescriptionTextBox.Text = "" Then
                DescriptionTextBox.BackColor = modShared.colMndFld
            Else
                DescriptionTextBox.BackColor = TitleTextBox.BackColor
            End If

            If TitleTextBox.Text = "" Then
                HeaderLabel.setText(DescriptionTextBox.Text, 40)
            Else
                HeaderLabel.setText(TitleTextBox.Text, 40)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    'Die Form aufbauen
    Public Sub UpdateForm()

        ' Stays True throughout this method, so the ImportButton condition near the end depends
        ' only on ActiveCheckBox.
        Dim vbtnActn As Boolean = True

        Dim dbMa As DBDaten
        Dim maKost As String

        Try
            ' Both grids are suspended while they are rebuilt and are resumed near the end of the
            ' Try block.
            SessionGrid.SuspendLayout()
            dgTermine.SuspendLayout()
            btnzuHist.Text = ResourceStrings.LookupString(376173)

            'Liste vorbereiten
            _selectedIds.Clear()
            ' Clearing first means a repeated UpdateForm call does not pile up ids or list
            ' entries. _selectedIds is refilled row by row below.
            ClearLists()

            DeleteButton.Visible = True
            NewButton.Visible = True

            '------------------------------------------------------------------
            If Me.ObjID = Nothing Then

                ' New-record branch: view mode 2, a resource title, and cleared controls.
                ' _isLoading is not raised here.
                Database.HoleDaten(ResourceStrings.LookupString(370534), True, False)
                AppGlobals.SetViewMode(2, Me)

                Me.Text = ResourceStrings.LookupString(370505)

                DatabaseUpdater.ClearControls(Controls)

            Else

                ' Raised so that change handlers fired while the controls are filled do not mark
                ' the form as changed. Finally lowers it again.
                _isLoading = True
                Database.HoleDaten(ResourceStrings.LookupString(369827) & CInt(ObjID), True, True)
                ' Rows(0) assumes the ObjID query returned a row. If it is missing, the exception
                ' lands in the outer Catch.
                DatabaseUpdater.LoadControlsFromRow(Database.Tabelle.Rows(0), Controls)

                ' The state column picks the view mode and title. Neu gives mode 2. Editier gives
                ' mode 0 and caps AccessLevel at 1. Any other value leaves both unchanged.
                Select Case CType(Database.Tabelle.Rows(0)(ResourceStrings.LookupString(15313)), DatabaseUpdater.Zustand)
                    Case DatabaseUpdater.Zustand.Neu
                        AppGlobals.SetViewMode(2, Me)
                        Me.Text = ResourceStrings.LookupString(307974)

                    Case DatabaseUpdater.Zustand.Editier
                        AppGlobals.SetViewMode(0, Me)
                        AccessLevel = 1
                        Me.Text = ResourceStrings.LookupString(369801)

                End Select


                dbMa = New DBDaten(AppGlobals.FDB)

                ' An item is added to CourseComboBox only when the link is non-null, exactly one
                ' row comes back, and its type column equals 3. The display text is maKost,
                ' followed by the separator and Vornm when Vornm is non-empty. In VB a Nothing
                ' string compares equal to "", so an empty value is treated like a null.
                If Database.Tabelle.Rows(0)(ResourceStrings.LookupString(369892)) IsNot DBNull.Value Then

                    dbMa.HoleDaten(ResourceStrings.LookupString(369897) & Database.Tabelle.Rows(0)(ResourceStrings.LookupString(369892)).ToString, True, False)
                    If dbMa.AnzahlZeilen = 1 Then
                        'nur wenn Datensatz jetzt vorhanden ist

                        If CType(dbMa.Tabelle.Rows(0)(ResourceStrings.LookupString(14425)), Integer) = 3 Then
                            maKost = dbMa.Tabelle.Rows(0)(ResourceStrings.LookupString(369722)).ToString
                            Dim Vornm As String = Nothing
                            If dbMa.Tabelle.Rows(0)(ResourceStrings.LookupString(369711)) IsNot DBNull.Value Then Vornm = dbMa.Tabelle.Rows(0)(ResourceStrings.LookupString(369711)).ToString

                            If Vornm <> Nothing Then
                                CourseComboBox.Items.Add(New AppGlobals.ComboItem(dbMa.Tabelle.Rows(0)(ResourceStrings.LookupString(369892)), maKost & ResourceStrings.LookupString(10201) & Vornm))
                            Else
                                CourseComboBox.Items.Add(New AppGlobals.ComboItem(dbMa.Tabelle.Rows(0)(ResourceStrings.LookupString(369892)), maKost))
                            End If
                        End If
                    End If
                End If
                '------------------------------------------------------------------------------'

                If Database.Tabelle.Rows(0)(ResourceStrings.LookupString(135745)) IsNot DBNull.Value Then

                    ' The value goes through ToString and then Integer, so a non-numeric value
                    ' throws into the outer Catch.
                    Dim VorgDas As Integer = CType(Database.Tabelle.Rows(0)(ResourceStrings.LookupString(135745)).ToString, Integer)

                    Dim dbVorg As New DBDaten(AppGlobals.FDB)
                    dbVorg.HoleDaten(ResourceStrings.LookupString(33831) & VorgDas, True, False)
                    ' Same pattern as the course lookup: exactly one row, and a type other than 1.
                    ' The two branches take the item's value from different columns.
                    If dbVorg.AnzahlZeilen = 1 Then
                        'nur wenn Datensatz jetzt vorhanden ist

                        If CType(dbVorg.Tabelle.Rows(0)(ResourceStrings.LookupString(14425)), Integer) <> 1 Then
                            Dim BEDungsN As String = dbVorg.Tabelle.Rows(0)(ResourceStrings.LookupString(12576)).ToString
                            Dim BEDungsV As String = Nothing
                            If dbVorg.Tabelle.Rows(0)(ResourceStrings.LookupString(12600)) IsNot DBNull.Value Then BEDungsV = dbVorg.Tabelle.Rows(0)(ResourceStrings.LookupString(12600)).ToString

                            If BEDungsV <> Nothing Then
                                TrainerComboBox.Items.Add(New AppGlobals.ComboItem(dbVorg.Tabelle.Rows(0)(ResourceStrings.LookupString(81017)), BEDungsV & ResourceStrings.LookupString(10201) & BEDungsN))
                            Else
                                TrainerComboBox.Items.Add(New AppGlobals.ComboItem(dbVorg.Tabelle.Rows(0)(ResourceStrings.LookupString(14053)), BEDungsN))

                            End If
                        End If
                    End If
                End If

                LoadSelections()

                ' The value read into sSTAR drives EndDateTime, and sEnd drives StartDateTime. A
                ' DBNull gives "" through ToString, which equals Nothing. The picker then gets the
                ' "no date" CustomFormat and keeps its previous Value.
                Dim sSTAR As String = Database.Tabelle.Rows(0)(ResourceStrings.LookupString(80109)).ToString
                Dim sEnd As String = Database.Tabelle.Rows(0)(ResourceStrings.LookupString(80090)).ToString


                If sSTAR <> Nothing Then
                    EndDateTime.Datum.Format = DateTimePickerFormat.Custom
                    EndDateTime.Datum.CustomFormat = ResourceStrings.LookupString(389157)
                    EndDateTime.Datum.Value = CDate(sSTAR)
                Else
                    EndDateTime.Datum.Format = DateTimePickerFormat.Custom
                    EndDateTime.Datum.CustomFormat = ResourceStrings.LookupString(29325)
                End If

                If sEnd <> Nothing Then
                    StartDateTime.Datum.Format = DateTimePickerFormat.Custom
                    StartDateTime.Datum.CustomFormat = ResourceStrings.LookupString(389157)
                    StartDateTime.Datum.Value = CDate(sEnd)
                Else
                    StartDateTime.Datum.Format = DateTimePickerFormat.Custom
                    StartDateTime.Datum.CustomFormat = ResourceStrings.LookupString(29325)
                End If

                Dim strcbx As String = Database.Tabelle.Rows(0)(ResourceStrings.LookupString(79913)).ToString

                ' The flag is compared with the same resource string that the grid checkbox column
                ' uses as its TrueValue.
                If strcbx = ResourceStrings.LookupString(23764) Then

                    ActiveCheckBox.Checked = True
                Else

                    ActiveCheckBox.Checked = False

                End If

                If Database.Tabelle.Rows(0)(ResourceStrings.LookupString(152260)) Is DBNull.Value Then

                    txtMaximal.Text = ""
                Else
                    txtMaximal.Text = Database.Tabelle.Rows(0)(ResourceStrings.LookupString(152260)).ToString
                End If

                Dim DbSchMA As New DBDaten(AppGlobals.FDB)

                ' The linked schedule rows for this record feed SessionGrid. The grid and Bookings
                ' are emptied before the rebuild, so stale rows never mix with new ones.
                DbSchMA.HoleDaten(ResourceStrings.LookupString(369686) & CInt(ObjID), True, False)

                'Grid leeren
                SessionGrid.Rows.Clear()
                Bookings.Clear()

                'Check nur ausführen wenn Datum eingetragen ist
                If EndDateTime.Datum.CustomFormat <> ResourceStrings.LookupString(29325) And StartDateTime.Datum.CustomFormat <> ResourceStrings.LookupString(29325) Then
                    Dim sEntryId As String = ObjID
                    Dim sEDatum As Date = EndDateTime.Datum.Value
                    Dim sADatum As Date = StartDateTime.Datum.Value
                    ' When copying, a resource value replaces the entry id, and both dates move
                    ' forward by the number of months in txtMaximal. For example, "6" shifts each
                    ' date six months later. An empty or non-numeric txtMaximal makes CInt throw
                    ' into the outer Catch.
                    If doCopy = True Then
                        sEntryId = ResourceStrings.LookupString(29313)
                        If Not IsDBNull(sEDatum) Then sEDatum = sEDatum.AddMonths(CInt(txtMaximal.Text))
                        If Not IsDBNull(sADatum) Then sADatum = sADatum.AddMonths(CInt(txtMaximal.Text))
                    End If

                    Bookings = DocumentTools.LoadDocumentEntries(ResourceStrings.LookupString(80083), CInt(sEntryId), sEDatum, sADatum)
                End If

                If DbSchMA.AnzahlZeilen > 0 Then
                    Try

                        Dim DbTempGef As New DBDaten(AppGlobals.FDB)

                        SessionGrid.Rows.Clear()

                        Dim strVGang As String
                        ' Rows are added one at a time and then addressed as Rows(i). This works
                        ' because the grid was just cleared and sorting happens only after the
                        ' loop.
                        For i As Integer = 0 To DbSchMA.AnzahlZeilen - 1
                            With DbSchMA.Tabelle.Rows(i)

                                'Neue Zeile einfügen
                                SessionGrid.Rows.Add(1)

                                strVGang = .Item(ResourceStrings.LookupString(81017)).ToString
                                ' A per-row lookup of the linked record. The later Rows(0) reads
                                ' assume it returns at least one row.
                                DbTempGef.HoleDaten(ResourceStrings.LookupString(369786) & CInt(strVGang), True, False)

                                Dim strFreq As String = ""

                                If Bookings.Count > 0 Then
                                    strFreq = DocumentTools.BuildEntryListWithPeriod(CType(strVGang, Integer), Bookings, EndDateTime.Datum.Value, StartDateTime.Datum.Value)
                                End If

                                Dim iPeriode As Integer = CType(DbTempGef.Tabelle.Rows(0)(ResourceStrings.LookupString(49628)), Integer)
                                Dim titl As String = DbTempGef.Tabelle.Rows(0)(ResourceStrings.LookupString(12576)).ToString
                                Dim titV As String = DbTempGef.Tabelle.Rows(0)(ResourceStrings.LookupString(12600)).ToString

                                If titV <> Nothing Then
                                    SessionGrid.Rows(i).Cells(0).Value = titl & ResourceStrings.LookupString(10201) & titV
                                Else
                                    SessionGrid.Rows(i).Cells(0).Value = titl
                                End If


                                ' Periods 2 and 3 get a fixed suffix and tooltip. Any other period
                                ' is marked only when booking data produced text. For example,
                                ' period 1 with a non-empty strFreq shows NamePrefix before the
                                ' title, in dark red, with strFreq as the tooltip.
                                Select Case iPeriode
                                    Case 2
                                        SessionGrid.Rows(i).Cells(0).Value = SessionGrid.Rows(i).Cells(0).Value.ToString & ResourceStrings.LookupString(369733)
                                        SessionGrid.Rows(i).Cells(0).ToolTipText = ResourceStrings.LookupString(369739)
                                    Case 3
                                        SessionGrid.Rows(i).Cells(0).Value = SessionGrid.Rows(i).Cells(0).Value.ToString & ResourceStrings.LookupString(370072)
                                        SessionGrid.Rows(i).Cells(0).ToolTipText = ResourceStrings.LookupString(370059)
                                    Case Else
                                        If strFreq <> "" Then
                                            SessionGrid.Rows(i).Cells(0).Value = NamePrefix & SessionGrid.Rows(i).Cells(0).Value.ToString
                                            SessionGrid.Rows(i).DefaultCellStyle.ForeColor = Color.DarkRed
                                            SessionGrid.Rows(i).DefaultCellStyle.SelectionForeColor = Color.DarkRed

                                            SessionGrid.Rows(i).Cells(0).ToolTipText = strFreq
                                        End If
                                End Select
                                ' Cell 7 starts empty and takes one of two labels only when the
                                ' column matches one of two resource values. Any other value
                                ' leaves it "".
                                SessionGrid.Rows(i).Cells(7).Value = ""

                                If DbTempGef.Tabelle.Rows(0)(ResourceStrings.LookupString(347999)) Is DBNull.Value Then
                                    SessionGrid.Rows(i).Cells(7).Value = ""
                                Else
                                    If DbTempGef.Tabelle.Rows(0)(ResourceStrings.LookupString(347999)).ToString = ResourceStrings.LookupString(108893) Then SessionGrid.Rows(i).Cells(7).Value = ResourceStrings.LookupString(370113)
                                    If DbTempGef.Tabelle.Rows(0)(ResourceStrings.LookupString(347999)).ToString = ResourceStrings.LookupString(347764) Then SessionGrid.Rows(i).Cells(7).Value = ResourceStrings.LookupString(370123)
                                End If

                                Try
                                    ' The checkbox is 1 only when the stored value parses to 1 and
                                    ' the record is not being copied, so copies always start
                                    ' unchecked. A value that fails to parse, such as "" from a
                                    ' DBNull, is caught and gives 0.
                                    If CType(DbSchMA.Tabelle.Rows(i)(ResourceStrings.LookupString(369973)).ToString, Integer) = 1 Then
                                        If doCopy = True Then
                                            SessionGrid.Rows(i).Cells(1).Value = 0
                                        Else
                                            SessionGrid.Rows(i).Cells(1).Value = 1
                                        End If

                                    Else
                                        SessionGrid.Rows(i).Cells(1).Value = 0
                                    End If
                                Catch ex As Exception
                                    SessionGrid.Rows(i).Cells(1).Value = 0
                                End Try


                                SessionGrid.Rows(i).Cells(2).Value = ResourceStrings.LookupString(23764)
                                SessionGrid.Rows(i).Cells(3).Value = strVGang
                                SessionGrid.Rows(i).Cells(4).Value = DbSchMA.Tabelle.Rows(i)(ResourceStrings.LookupString(369979))
                                SessionGrid.Rows(i).Cells(ResourceStrings.LookupString(16143)).Value = DbTempGef.Tabelle.Rows(0)(ResourceStrings.LookupString(49628))

                                ' Every loaded id is recorded, so _selectedIds mirrors the ids
                                ' shown in SessionGrid.
                                _selectedIds.Add(CType(strVGang, Integer))
                            End With
                        Next

#Region "Hinzufügen der Mitarbeiter"
                        ' A single query loads all rows once. Each grid row is then compared
                        ' against every table row, which is grid rows times table rows
                        ' comparisons.
                        Dim dbStamm As New DBDaten(AppGlobals.FDB)

                        dbStamm.HoleDaten(ResourceStrings.LookupString(369967), True, False)

                        Dim bedAnwNr As String
                        For Each ro As DataGridViewRow In SessionGrid.Rows

                            bedAnwNr = ""

                            ' Matching non-null values are joined with the separator resource. For
                            ' example, matches "A" and "B" give "A", then the separator, then "B".
                            ' A null first match leaves bedAnwNr empty, so the next non-null value
                            ' starts the text with no leading separator.
                            For Each row As DataRow In dbStamm.Tabelle.Rows

                                If ro.Cells(ResourceStrings.LookupString(45339)).Value.ToString = row(ResourceStrings.LookupString(81017)).ToString Then
                                    If bedAnwNr = "" Then
                                        If row(ResourceStrings.LookupString(1783)) IsNot DBNull.Value Then bedAnwNr = row(ResourceStrings.LookupString(1783)).ToString
                                    Else
                                        If row(ResourceStrings.LookupString(1783)) IsNot DBNull.Value Then bedAnwNr &= ResourceStrings.LookupString(10201) & row(ResourceStrings.LookupString(1783)).ToString
                                    End If
                                End If
                            Next

                            ro.Cells(ResourceStrings.LookupString(53167)).Value = bedAnwNr

                        Next

                        ' Sorting runs only after every row is filled. The resulting glyph
                        ' direction is kept in SortDirection.
                        SessionGrid.Sort(SessionGrid.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
                        'Sortierreihenfolge für spätere Prüfung merken
                        SortDirection = SessionGrid.Columns(0).HeaderCell.SortGlyphDirection
#End Region 'Hinzufügen der Mitarbeiter
                    Catch ex As Exception
                        ' Failures while building the grid are only shown in a message box. The
                        ' rest of UpdateForm still runs.
                        MsgBox(ex.Message)
                    End Try
                End If


            End If

            ButtonBar.HasChanged = False

            ' The navigation combo is used only when it lists more than one entry and a record is
            ' open. It is then set to this record and its index is kept in PreviousIndex.
            ' Otherwise it is hidden and HeaderLabel is shown.
            If JvCboNavII1.jvCboNavLst.Count > 1 And ObjID <> Nothing Then
                'ComboBox auf ein bestimmtes Element setzen.
                JvCboNavII1.NavComboBox.SelectedValue = CType(ObjID, Integer)

                JvCboNavII1.bolInit = True
                PreviousIndex = JvCboNavII1.NavComboBox.SelectedIndex

            Else
                JvCboNavII1.Visible = False

                HeaderLabel.Visible = True

            End If

            ' Runs on both paths and casts the combo's SelectedItem to clsDtNavLst to read its
            ' Text.
            HelpToolTip.SetToolTip(JvCboNavII1.NavComboBox, CType(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Text)

            ApplyTextColors()
            LoadButtonTexts()

            If ObjID = Nothing Then
                Label28.Visible = False
            Else
                ' Label28 appears only when the record has a parent id. The parent's title is cut
                ' to 36 characters, so a 50-character title shows its first 36, wrapped in two
                ' resource strings.
                If Database.Tabelle.Rows(0)(ResourceStrings.LookupString(1777)) Is DBNull.Value Then
                    Label28.Visible = False
                Else
                    Dim VorgDBenge As New DBDaten(AppGlobals.FDB)
                    ParentObjectId = Database.Tabelle.Rows(0)(ResourceStrings.LookupString(1777)).ToString
                    VorgDBenge.HoleDaten(ResourceStrings.LookupString(371330) & ParentObjectId, True, False)
                    Dim sTitelArt As String = VorgDBenge.Tabelle.Rows(0)(ResourceStrings.LookupString(1783)).ToString

                    If sTitelArt.Length > 36 Then sTitelArt = sTitelArt.Substring(0, 36)

                    Label28.Visible = True
                    Label28.Text = ResourceStrings.LookupString(371439) & sTitelArt & ResourceStrings.LookupString(14645)

                End If

            End If

            'Prüft die Zugriffsstufe
            If ObjID <> Nothing Then

                ' The limit starts at 2. An id in _excludedIds gives 0 and an id in _primaryIds
                ' gives 1. The primary check runs second, so an id in both lists ends at 1.
                ' AccessLevel is only ever lowered here, never raised.
                Dim intUrSpt As Integer = 2

                If Database.Tabelle.Rows(0)(ResourceStrings.LookupString(81310)) IsNot DBNull.Value Then
                    If DatabaseUpdater._excludedIds.Contains(CType(Database.Tabelle.Rows(0)(ResourceStrings.LookupString(81310)).ToString, Integer)) = True Then intUrSpt = 0
                    If DatabaseUpdater._primaryIds.Contains(CType(Database.Tabelle.Rows(0)(ResourceStrings.LookupString(81310)).ToString, Integer)) = True Then intUrSpt = 1
                End If
                If intUrSpt < AccessLevel Then
                    AccessLevel = intUrSpt
                End If
            End If

            ' Controls are enabled first so the later calls see them enabled. Below level 2
            ' everything is disabled again, and ImportButton is re-enabled when ActiveCheckBox is
            ' checked.
            AppGlobals.SetControlsEnabled(Controls, True)

            RefreshControlStates()
            CopyRowsToTemplate()
            ApplyCheckboxMode(False)

            If AccessLevel < 2 Then
                AppGlobals.SetControlsEnabled(Controls, False)

                If ActiveCheckBox.Checked And vbtnActn = True Then ImportButton.Enabled = True

            End If
            SessionGrid.ClearSelection()
            dgTermine.ClearSelection()
            SessionGrid.ResumeLayout()
            dgTermine.ResumeLayout()

            ' These six controls end disabled after every successful load, whatever the access
            ' level.
            btnEditParticipant.Enabled = False
            txtKosten.Enabled = False
            btnKillParticipant.Enabled = False
            txtDauer.Enabled = False
            btnNewTermin.Enabled = False
            txtLocation.Enabled = False

            ' Reset once more after all the control updates above, so a successful load ends
            ' marked as unchanged.
            ButtonBar.HasChanged = False

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            ' Runs on every path, including the new-record branch and errors, so _isLoading never
            ' stays raised after UpdateForm.
            _isLoading = False
        End Try
    End Sub

End Class
