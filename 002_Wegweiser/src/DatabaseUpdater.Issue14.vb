''' <summary>
''' Members of DatabaseUpdater that issue 14's windows (employee, qualification, training and
''' instruction windows) call and no piece defines; the windows' other names for them point here.
''' </summary>
Partial Module DatabaseUpdater

    ''' <summary>
    ''' The text of a list field must be empty or one of its entries (the entry is then selected),
    ''' because the record stores the entry's id. Otherwise the user gets the given message (or the
    ''' field's prompt from its Tag), the field gets the focus and the result is False.
    ''' </summary>
    Public Function IsComboSelectionValid(ByVal cbo As ComboBox, Optional ByVal meldung As String = "") As Boolean
        If cbo.Text = "" Then Return True
        If cbo.SelectedIndex >= 0 AndAlso cbo.GetItemText(cbo.SelectedItem) = cbo.Text Then Return True
        Dim idx As Integer = cbo.FindStringExact(cbo.Text)
        If idx >= 0 Then
            cbo.SelectedIndex = idx
            Return True
        End If
        If meldung = "" AndAlso cbo.Tag IsNot Nothing Then meldung = cbo.Tag.ToString.TrimStart("†"c)
        MsgBox(meldung, MsgBoxStyle.Information)
        cbo.Focus()
        Return False
    End Function

    ''' <summary>
    ''' Splits the category part of a "name,category" grid cell: the category itself is returned,
    ''' a bracketed addition after it (e.g. " (2)") goes to zusatz, which the callers append to the
    ''' name. A part without a bracket is returned whole and zusatz stays empty.
    ''' </summary>
    Public Function SplitString(ByVal teil As String, ByRef zusatz As String) As String
        zusatz = ""
        If teil Is Nothing Then Return ""
        Dim pos As Integer = teil.IndexOf("("c)
        If pos < 0 Then Return teil.Trim
        zusatz = " " & teil.Substring(pos).Trim
        Return teil.Substring(0, pos).Trim
    End Function

    ''' <summary>
    ''' Opens the program's window of that class name (modeless). A name the program has no window
    ''' for opens nothing.
    ''' </summary>
    Public Sub StartForm(ByVal formName As String)
        Dim t As Type = GetType(DatabaseUpdater).Assembly.GetType("Wegweiser." & formName, False, True)
        If t Is Nothing OrElse Not GetType(Form).IsAssignableFrom(t) Then Exit Sub
        Dim frm As Form = CType(Activator.CreateInstance(t), Form)
        frm.Show()
    End Sub

End Module
