Imports lorreVel

' Controls the window's code uses that neither of its designer files declares (their layout comes with the form's resources), and the position-row builder its callers use.
Partial Public Class frmSiGeAlternativTeil2

    Friend WithEvents ValueDropDown As System.Windows.Forms.ComboBox
    Friend WithEvents TemplateList As System.Windows.Forms.ListBox
    Friend WithEvents FirstDetailControl As System.Windows.Forms.Control
    Friend WithEvents SecondDetailControl As System.Windows.Forms.Control

    ''' <summary>
    ''' Builds the next position row in HeaderPanel (delete button, alternative box, text box, check box and
    ''' separator line, each named with the 1-based row number) and leaves _columnIndex at that number.
    ''' </summary>
    Private Sub AddPositionControls()

        Try

            Dim btn As New Button
            Dim combo As New ComboBox
            Dim txt As New TextBox
            Dim chk As New CheckBox
            Dim lbl As New Label

            Dim abstand As Short = 1
            Dim breiteCheck As Short = 43
            Dim breiteButton As Short = 25
            Dim breite As Short = 400
            ' Rows are 25 pixels apart: the first at top 3, then 28, 53 and so on.
            _columnIndex = _columnIndex + 1
            Dim oben As Integer = 3 + (_columnIndex - 1) * 25

            _detailButtons.Add(btn)
            HeaderPanel.Controls.Add(btn)
            btn.Image = My.Resources.vyd.GetThumbnailImage(16, 16, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            btn.Top = oben
            btn.Left = 0
            btn.Height = 23
            btn.Width = breiteButton
            btn.Name = _columnIndex.ToString
            AddHandler btn.Click, AddressOf OnButtonClicked

            ComboBoxes.Add(combo)
            HeaderPanel.Controls.Add(combo)
            combo.Top = oben
            combo.Left = breiteButton + abstand
            combo.Height = 21
            combo.Width = breite
            combo.Name = _columnIndex.ToString
            AddHandler combo.DropDown, AddressOf OnAlternativeDropDown
            AddHandler combo.SelectionChangeCommitted, AddressOf OnAlternativeSelected
            AddHandler combo.Leave, AddressOf OnAlternativeChanged

            _amountBoxes.Add(txt)
            HeaderPanel.Controls.Add(txt)
            txt.MaxLength = 255
            txt.Top = oben
            txt.Left = breiteButton + breite + 2 * abstand
            txt.Height = 20
            txt.Width = 2 * breiteCheck
            txt.Name = _columnIndex.ToString
            AddHandler txt.TextChanged, AddressOf OnPositionTextChanged

            _checkBoxes.Add(chk)
            HeaderPanel.Controls.Add(chk)
            chk.Top = oben + 5
            chk.Left = breiteButton + breite + 2 * breiteCheck + 3 * abstand
            chk.Height = 14
            chk.Width = 15
            chk.Name = _columnIndex.ToString
            AddHandler chk.MouseDown, AddressOf OnCheckBoxMouseDown
            AddHandler chk.KeyDown, AddressOf OnCheckBoxKeyDown

            _labels.Add(lbl)
            HeaderPanel.Controls.Add(lbl)
            lbl.Top = oben - 1
            lbl.Left = 0
            lbl.Height = 1
            lbl.Width = 925
            lbl.BorderStyle = BorderStyle.FixedSingle

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Removes all position rows from HeaderPanel, last row first, and sets _columnIndex back to 0.
    ''' </summary>
    Private Sub ClearDetailRows()

        Try

            For i As Integer = _columnIndex To 1 Step -1
                HeaderPanel.Controls.Remove(_detailButtons(i - 1))
                HeaderPanel.Controls.Remove(ComboBoxes(i - 1))
                HeaderPanel.Controls.Remove(_amountBoxes(i - 1))
                HeaderPanel.Controls.Remove(_checkBoxes(i - 1))
                HeaderPanel.Controls.Remove(_labels(i - 1))
                _detailButtons.RemoveAt(i - 1)
                ComboBoxes.RemoveAt(i - 1)
                _amountBoxes.RemoveAt(i - 1)
                _checkBoxes.RemoveAt(i - 1)
                _labels.RemoveAt(i - 1)
            Next
            _columnIndex = 0

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

End Class

' Constructor and loading entry points the start window uses.
Partial Public Class frmSiGeAlternativTeil2

    ''' <summary>
    ''' ObjID is the plan number, Berecht the effective right; EditMode 2 allows editing.
    ''' </summary>
    Public Sub New(ObjID As Integer, Berecht As Integer)
        InitializeComponent()
        CurrentRecordId = ObjID
        EditMode = Berecht
        _detailButtons = New List(Of System.Windows.Forms.Button)
        ComboBoxes = New List(Of System.Windows.Forms.ComboBox)
        _amountBoxes = New List(Of System.Windows.Forms.TextBox)
        _checkBoxes = New List(Of System.Windows.Forms.CheckBox)
        _labels = New List(Of System.Windows.Forms.Label)
        _rowButtons = New List(Of System.Windows.Forms.Button)
        TextBoxes = New List(Of System.Windows.Forms.TextBox)
        _checkBoxes2 = New List(Of System.Windows.Forms.CheckBox)
        OptionBoxes = New List(Of System.Windows.Forms.ComboBox)
        _separatorLabels = New List(Of System.Windows.Forms.Label)
        CountQuery = New DBDaten(AppGlobals.FDB)
    End Sub

    ''' <summary>
    ''' Loads the entries of the plan with the query NavigateRecord uses and shows the first one;
    ''' with no entry the controls are disabled and cleared.
    ''' </summary>
    Public Sub Datenladen()
        Try
            CountQuery.HoleDaten(ResourceStrings.LookupString(86844) & CStr(CurrentRecordId) & ResourceStrings.LookupString(455452), True, False)
            If CountQuery.AnzahlZeilen > 0 Then
                _currentRow = CountQuery.Tabelle.Rows(0)
            Else
                _currentRow = Nothing
            End If
            NavigateRecord(0, 1)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Shows the entry whose id is Ts2Nr; an unknown id leaves the current entry.
    ''' </summary>
    Public Sub GehezuSatzmitTs2Nr(Ts2Nr As Integer)
        Try
            If _currentRow Is Nothing Then Exit Sub
            For i As Integer = 0 To CountQuery.AnzahlZeilen - 1
                If String.Equals(CountQuery.Tabelle.Rows(i)(ResourceStrings.LookupString(92355)).ToString, Ts2Nr.ToString) Then
                    NavigateRecord(i + 1 - BaseIndex, 0)
                    Exit For
                End If
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Class

' Fills the category box that Gefahrenquelle reads: each item's Value is the catalogue ID.
Partial Public Class frmSiGeAlternativTeil2

    Private Sub FillCategoryBox()
        Dim dt As DBDaten
        Try
            CategoryBox.Items.Clear()
            dt = New DBDaten(AppGlobals.SecondaryConnection)
            dt.HoleDaten(ResourceStrings.LookupString(196606), False, False)
            For Each ro As DataRow In dt.Tabelle.Rows
                CategoryBox.Items.Add(New AppGlobals.ComboItem(ro.Item(ResourceStrings.LookupString(196552)), ro.Item(ResourceStrings.LookupString(196403)).ToString))
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Class
