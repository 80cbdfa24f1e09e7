Imports lorreVel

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
