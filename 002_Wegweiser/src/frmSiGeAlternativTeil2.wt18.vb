Imports lorreVel

''' <summary>
''' Part 2 of the alternative SiGePlan ("after the execution"): what frmSigeAlternativeStart calls and
''' the pieces use and no piece had: the constructor with plan number and right, loading the plan's
''' entries (Datenladen), jumping to an entry, the rows of linked positions and the handlers' wiring.
''' </summary>
Partial Class frmSiGeAlternativTeil2

    ''' <summary>frmSigeAlternativeStart creates the part with the plan number and the effective right.</summary>
    Public Sub New(ByVal ObjID As Integer, ByVal right As Integer)
        InitializeComponent()
        CurrentRecordId = ObjID
        EditMode = right
        CountQuery = New DBDaten(AppGlobals.FDB)
        _detailButtons = New List(Of Button)
        ComboBoxes = New List(Of ComboBox)
        _amountBoxes = New List(Of TextBox)
        _checkBoxes = New List(Of CheckBox)
        _labels = New List(Of Label)
        _rowButtons = New List(Of Button)
        TextBoxes = New List(Of TextBox)
        _checkBoxes2 = New List(Of CheckBox)
        OptionBoxes = New List(Of ComboBox)
        _separatorLabels = New List(Of Label)
        HeaderPanel.AutoScroll = True
        FooterPanel.AutoScroll = True
        ' The handlers the pieces have for these controls, wired here.
        AddHandler CategoryBox.SelectionChangeCommitted, Sub(s, e) Gefahrenquelle()
        AddHandler SearchBox.Leave, Sub(s, e) SaveRecordNumber()
        AddHandler ValueDropDown.SelectionChangeCommitted, Sub(s, e) ApplyDropDownSelection()
        AddHandler ValueDropDown.DoubleClick, AddressOf OnCopyClicked
        AddHandler FirstDatePicker.DatumSchliessen, Sub() DatuminDB()
        AddHandler SecondDatePicker.DatumSchliessen, Sub() DatuminDB()
        AddHandler PositionAddButton.Click, AddressOf AddPosition
        AddHandler MeasureAddButton.Click, AddressOf OnFormLoaded
    End Sub

    ''' <summary>
    ''' Loads the plan's entries and shows the first; frmSigeAlternativeStart calls it when part 2 is
    ''' shown the first time (InputBox still empty) or after another part changed the plan.
    ''' </summary>
    Public Sub Datenladen()
        Try
            CountQuery.HoleDaten(ResourceStrings.LookupString(86844) & CStr(CurrentRecordId) & ResourceStrings.LookupString(455452), True, False)
            If CountQuery.AnzahlZeilen > 0 Then _currentRow = CountQuery.Tabelle.Rows(0) Else _currentRow = Nothing
            NavigateRecord(0, 1)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>Shows the entry with the given number (the schedule's bar that was left).</summary>
    Public Sub GehezuSatzmitTs2Nr(ByVal nSatznummer As Integer)
        Try
            For i As Integer = 0 To CountQuery.AnzahlZeilen - 1
                If CountQuery.Tabelle.Rows(i)(ResourceStrings.LookupString(92355)).ToString = nSatznummer.ToString Then
                    BaseIndex = i + 1
                    _currentRow = CountQuery.Tabelle.Rows(i)
                    NavigateRecord(0, 0)
                    Exit For
                End If
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Adds one row of linked positions to HeaderPanel (delete button, alternative box, position
    ''' text, link box), laid out like the measure rows (CreateRowControls); _columnIndex is the
    ''' new row's 1-based number.
    ''' </summary>
    Private Sub AddPositionControls()
        Try
            _columnIndex = _columnIndex + 1
            Dim oben As Integer = If(_columnIndex > 1, _detailButtons(_columnIndex - 2).Top + 25, 3)
            Dim nr As String = _columnIndex.ToString

            Dim btn As New Button With {.Name = nr, .Top = oben, .Left = 0, .Height = 23, .Width = 25}
            btn.Image = My.Resources.vyd.GetThumbnailImage(16, 16, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            _detailButtons.Add(btn)
            HeaderPanel.Controls.Add(btn)
            AddHandler btn.Click, AddressOf OnButtonClicked

            Dim combo As New ComboBox With {.Name = nr, .Top = oben, .Left = 26, .Height = 21, .Width = 400}
            ComboBoxes.Add(combo)
            HeaderPanel.Controls.Add(combo)
            AddHandler combo.DropDown, AddressOf OnAlternativeDropDown
            AddHandler combo.SelectionChangeCommitted, AddressOf OnAlternativeSelected
            AddHandler combo.Leave, AddressOf OnAlternativeChanged
            AddHandler combo.KeyUp, AddressOf OnComboKeyDown

            Dim txt As New TextBox With {.Name = nr, .Top = oben, .Left = 427, .Height = 20, .Width = 43}
            _amountBoxes.Add(txt)
            HeaderPanel.Controls.Add(txt)
            AddHandler txt.Leave, AddressOf OnPositionTextChanged

            Dim chk As New CheckBox With {.Name = nr, .Top = oben + 5, .Left = 472, .Height = 14, .Width = 15}
            _checkBoxes.Add(chk)
            HeaderPanel.Controls.Add(chk)
            AddHandler chk.MouseDown, AddressOf OnCheckBoxMouseDown
            AddHandler chk.KeyDown, AddressOf OnCheckBoxKeyDown

            Dim lbl As New Label With {.Top = oben - 1, .Left = 0, .Height = 1, .Width = 925, .BorderStyle = BorderStyle.FixedSingle}
            _labels.Add(lbl)
            HeaderPanel.Controls.Add(lbl)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>Removes all rows of linked positions from HeaderPanel.</summary>
    Private Sub ClearDetailRows()
        For i As Integer = _columnIndex - 1 To 0 Step -1
            HeaderPanel.Controls.Remove(_detailButtons(i))
            HeaderPanel.Controls.Remove(ComboBoxes(i))
            HeaderPanel.Controls.Remove(_amountBoxes(i))
            HeaderPanel.Controls.Remove(_checkBoxes(i))
            HeaderPanel.Controls.Remove(_labels(i))
        Next
        _detailButtons.Clear() : ComboBoxes.Clear() : _amountBoxes.Clear() : _checkBoxes.Clear() : _labels.Clear()
        _columnIndex = 0
    End Sub

    ''' <summary>
    ''' Fills the hazard-source categories (catalogue of the secondary database) whose text
    ''' Gefahrenquelle adds to the entry: id as value, designation as text.
    ''' </summary>
    Private Sub FillCategoryBox()
        Try
            CategoryBox.Items.Clear()
            Dim data As New DBDaten(AppGlobals.SecondaryConnection)
            data.HoleDaten("SELECT ID, Bezeichnung FROM Gefahrenquellen ORDER BY Bezeichnung", True, False)
            For Each row As DataRow In data.Tabelle.Rows
                CategoryBox.Items.Add(New AppGlobals.ComboItem(row("ID"), row("Bezeichnung").ToString))
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Class
