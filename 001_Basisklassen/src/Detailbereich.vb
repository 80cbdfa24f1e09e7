' Binds the database controls inside this container to one shared BindingSource and funnels their
' edit events into the single DatenWurdenGeändert event. ElementeBinden must run first: it stores
' the BindingSource and walks every descendant control through ElementBinden, which picks the
' binding and change handler by the control's full type name. It also fills the control, combo and
' checkbox lists that the reset, check and enable methods later work on. The class handles its own
' change event, and in the network version it compares the row's Geändert stamp with the database
' to warn about edits made by someone else.
Imports ADODB

Public Class Detailbereich

#Region "Ereignisse"
    ''' <summary>
    ''' Raised by every change handler wired in ElementBinden and by WerteWurdenGeändert. The sender
    ''' is usually the inner text or combo control, not the wrapping DB control.
    ''' Detailbereich_DatenWurdenGeändert handles it here as well.
    ''' </summary>
    Protected Friend Event DatenWurdenGeändert(ByVal sender As Object, ByVal e As EventArgs)

#End Region

#Region "Eigenschaften"
    ''' <summary>
    ''' Set only by ElementeBinden and Nothing until then. Every binding uses it, and the combo and
    ''' symbol handlers write foreign keys straight into its Current row.
    ''' </summary>
    Protected WithEvents _bds As BindingSource

    Protected _Loading As Boolean = True
    ''' <summary>
    ''' Filled by ElementBinden with every control whose type name passes the namespace test,
    ''' including those the Select below does not bind. Calling ElementeBinden again appends the
    ''' same controls once more.
    ''' </summary>
    Private _DBSteuerelemente As New List(Of DBSteuerelement)
    ''' <summary>
    ''' Only checkboxes registered during binding end up here, and ResetCheckBoxen touches exactly
    ''' these.
    ''' </summary>
    Private _CheckBoxen As New List(Of DBCheckbox)
    ''' <summary>
    ''' Holds date, plain, lookup and picture combos alike. The reset methods tell them apart by the
    ''' runtime type name, not by the declared element type.
    ''' </summary>
    Private _ComboBoxen As New List(Of DBComboboxOhneLookup)
    Protected _Dataset As New DataSet
    Private _LookupTabellen As New List(Of LookupTable)
    Private _LookupTabellen2 As New List(Of LookupTable)

    Friend ReadOnly Property DBSteuerelemente() As List(Of DBSteuerelement)
        Get
            Return _DBSteuerelemente
        End Get
    End Property
    Friend ReadOnly Property CheckBoxen() As List(Of DBCheckbox)
        Get
            Return _CheckBoxen
        End Get
    End Property

    Public ReadOnly Property DataSet() As DataSet
        Get
            Return _Dataset
        End Get
    End Property
    Public ReadOnly Property LookupTabellen() As List(Of LookupTable)
        Get
            Return _LookupTabellen
        End Get
    End Property
    Public ReadOnly Property LookupTabellen2() As List(Of LookupTable)
        Get
            Return _LookupTabellen2
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Returns the DB column names of mandatory fields whose Wert is empty, each quoted and joined
    ''' by ", ". For example, empty mandatory columns Name and Ort give "'Name', 'Ort'". An empty
    ''' result means nothing is missing, but it is also what comes back after an error.
    ''' </summary>
    Public Function CheckPflichtfelder() As String
        Try
            Dim Pflichtfelder As String = ""
            Dim CtrlTyp As String
            Dim CtrlName As String
            For Each ctrl As Control In AlleSteuerElemente(Me)
                CtrlTyp = ctrl.GetType.ToString
                ' The types are matched by substring, so DBTextboxUhrzeit, DBComboboxDatum or
                ' DBRichTextboxMitFormatButtons count too. Each match is cast to DBSteuerelement,
                ' and a failed cast ends the whole check with "".
                If CtrlTyp.Contains("DBTextbox") Or CtrlTyp.Contains("DBRichTextbox") Or CtrlTyp.Contains("DBCombobox") Then
                    With CType(ctrl, DBSteuerelement)
                        CtrlName = .Name
                        If .PflichtFeld Then
                            If .Wert = "" Then
                                If Pflichtfelder = "" Then
                                    Pflichtfelder = "'" & .DBSpaltenName & "'"
                                Else
                                    Pflichtfelder = Pflichtfelder & ", " & "'" & .DBSpaltenName & "'"
                                End If
                            End If
                        End If
                    End With
                End If
            Next
            CheckPflichtfelder = Pflichtfelder
        Catch ex As Exception
            Fehlermeldung(ex, Me.ToString, "CheckPflichtfelder")
            CheckPflichtfelder = ""
        End Try
    End Function
    ''' <summary>
    ''' Registers one control and binds its inner editor to a column of _bds, chosen by the exact
    ''' type name. Returns True on success. After any exception it reports the error and returns the
    ''' default False, which stops ElementeBinden from binding the remaining controls.
    ''' </summary>
    Protected Function ElementBinden(ByVal SteuerElement As Control) As Boolean
        Try
            Dim bds As BindingSource = Nothing
            Dim ctrlTyp As String = SteuerElement.GetType.ToString
            Dim CtrlName As String = SteuerElement.Name
            Dim _DBSteuerelement As DBSteuerelement

            'BindingSource ermitteln
            If ctrlTyp.StartsWith("Basisklassen.DB") = True Or ctrlTyp.StartsWith("GefahrstoffeVerwaltung.") Or ctrlTyp.StartsWith("BetriebsAnweisungen.WarnhinweisSymbol") Then
                _DBSteuerelement = CType(SteuerElement, DBSteuerelement)
                _DBSteuerelemente.Add(_DBSteuerelement)
                If _DBSteuerelement.NurLesend Then SteuerElement.Enabled = False
                bds = _bds
            End If

            'Control binden
            Select Case SteuerElement.GetType.ToString
                ' Grids get no data binding here; only their cell edits are forwarded as change
                ' notifications.
                Case "System.Windows.Forms.DataGridView"
                    Dim dg As DataGridView = CType(SteuerElement, DataGridView)
                    With dg
                        AddHandler dg.CellValueChanged, AddressOf DataGridViewWurdeGeändert
                    End With
                Case "Basisklassen.DBTextbox", "Basisklassen.DBTextboxMailAn", "Basisklassen.DBTextboxUhrzeit"
                    Dim TB As DBTextbox = CType(SteuerElement, DBTextbox)
                    With TB.TextBox
                        ' OnPropertyChanged pushes every change into the current row at once
                        ' instead of when the field loses focus.
                        .DataBindings.Add("Text", bds, TB.DBSpaltenName)
                        .DataBindings("Text").DataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged
                        ' KeyPress raises the change event for any key, including keys that leave
                        ' the text unchanged.
                        AddHandler .KeyPress, AddressOf TextfelderWurdenGeändert
                    End With
                    LabelErmitteln(CType(SteuerElement, DBSteuerelement))
                Case "Basisklassen.DBRichTextboxMitFormatButtons"
                    Dim RTBF As DBRichTextboxMitFormatButtons = CType(SteuerElement, DBRichTextboxMitFormatButtons)
                    With RTBF.RichTextBox
                        ' Binding Rtf instead of Text keeps the formatting in the column. Both
                        ' KeyPress and TextChanged are forwarded, so one typed character can raise
                        ' DatenWurdenGeändert twice.
                        .DataBindings.Add("Rtf", bds, RTBF.DBSpaltenName)
                        .DataBindings("Rtf").DataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged

                        AddHandler .KeyPress, AddressOf RichTextfelderWurdenGeändert
                        AddHandler .TextChanged, AddressOf RichTextfelderWurdenGeändert2
                    End With
                    LabelErmitteln(RTBF)
                Case "Basisklassen.DBRichTextbox"
                    Dim RTB As DBRichTextbox = CType(SteuerElement, DBRichTextbox)
                    With RTB.RichTextBox
                        .DataBindings.Add("Rtf", bds, RTB.DBSpaltenName)
                        .DataBindings("Rtf").DataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged

                        AddHandler .KeyPress, AddressOf RichTextfelderWurdenGeändert
                        AddHandler .TextChanged, AddressOf RichTextfelderWurdenGeändert2
                    End With
                    LabelErmitteln(RTB)
                Case "Basisklassen.DBTextboxFileName"
                    With CType(SteuerElement, DBTextboxFileName)
                        .TextBox.DataBindings.Add("Text", bds, .DBSpaltenName)
                        .TextBox.DataBindings("Text").DataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged
                        ' A file picked through the control's own selection produces no KeyPress,
                        ' so its dedicated event is forwarded as well.
                        AddHandler .FileWurdeAusgewählt, AddressOf TextfelderWurdenGeändert
                        AddHandler .TextBox.KeyPress, AddressOf TextfelderWurdenGeändert
                    End With
                    LabelErmitteln(CType(SteuerElement, DBSteuerelement))
                Case "Basisklassen.DBColor"
                    With CType(SteuerElement, DBColor)
                        .TextBox.DataBindings.Add("Text", bds, .DBSpaltenName)
                        .TextBox.DataBindings("Text").DataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged
                        ' A colour picked through the control produces no KeyPress, so
                        ' FarbeWurdeAusgewählt is forwarded as well.
                        AddHandler .FarbeWurdeAusgewählt, AddressOf TextfelderWurdenGeändert
                        AddHandler .TextBox.KeyPress, AddressOf TextfelderWurdenGeändert
                    End With
                    LabelErmitteln(CType(SteuerElement, DBSteuerelement))
                Case "Basisklassen.DBComboboxDatum"
                    Dim CD As DBComboboxDatum = CType(SteuerElement, DBComboboxDatum)
                    With CD.ComboBox
                        .DataBindings.Add("Text", bds, CD.DBSpaltenName)
                        .DataBindings("Text").DataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged
                        AddHandler .KeyPress, AddressOf TextfelderWurdenGeändert
                    End With
                    ' A date chosen from the control's picker is reported through its own event
                    ' instead of KeyPress.
                    AddHandler CD.DatumWurdeGeändert, AddressOf ComboBoxDatumWurdenGeändert
                    _ComboBoxen.Add(CD)
                    LabelErmitteln(CType(SteuerElement, DBSteuerelement))
                Case "Basisklassen.DBComboboxOhneLookup", "Basisklassen.DBSchutzstufe"
                    Dim CO As DBComboboxOhneLookup = CType(SteuerElement, DBComboboxOhneLookup)
                    With CO.ComboBox
                        .DataBindings.Add("Text", bds, CO.DBSpaltenName)
                        .DataBindings("Text").DataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged
                        AddHandler .KeyPress, AddressOf TextfelderWurdenGeändert
                        ' Selecting an item with the mouse produces no KeyPress, so closing the
                        ' dropdown is treated as a change.
                        AddHandler .DropDownClosed, AddressOf ComboBoxOhneLookupWurdenGeändert
                    End With
                    _ComboBoxen.Add(CO)
                    LabelErmitteln(CType(SteuerElement, DBSteuerelement))
                Case "Basisklassen.DBCombobox", "Basisklassen.DBComboboxLookup", "Basisklassen.DBComboboxMailAn"
                    With CType(SteuerElement, DBCombobox)
                        Try
                            ' Lookup combos bind to the joined display column
                            ' "<TabellennameInJoins>_<DBSpaltenName>", for example "Ort_Name" for
                            ' table Ort and column Name, not to the key. ComboBoxenWurdenGeändert
                            ' writes the key separately. Failures such as a missing LookupTabelle
                            ' are swallowed, and the combo is still registered below.
                            .ComboBox.DataBindings.Add("Text", bds, .LookupTabelle.TabellennameInJoins & "_" & .DBSpaltenName)
                            .ComboBox.DataBindings("Text").DataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged
                            AddHandler .KeyPress, AddressOf TextfelderWurdenGeändert
                            AddHandler .ComboBox.DropDownClosed, AddressOf ComboBoxenWurdenGeändert
                        Catch
                        End Try
                        _ComboBoxen.Add(CType(SteuerElement, DBCombobox))
                        LabelErmitteln(CType(SteuerElement, DBSteuerelement))
                    End With
                Case "Basisklassen.DBPicturebox"
                    With CType(SteuerElement, DBCombobox)
                        Try
                            .ComboBox.DataBindings.Add("Text", bds, .LookupTabelle.TabellennameInJoins & "_" & .DBSpaltenName)
                            .ComboBox.DataBindings("Text").DataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged
                            AddHandler .KeyPress, AddressOf TextfelderWurdenGeändert
                            AddHandler .ComboBox.DropDownClosed, AddressOf ComboBoxenWurdenGeändert
                            Application.DoEvents()
                        Catch
                        End Try
                        _ComboBoxen.Add(CType(SteuerElement, DBComboboxOhneLookup))
                    End With
                ' Symbols bind their text box to the joined display column. Their reassignment
                ' event goes to SymbolWurdeGeändert, which also writes the key.
                Case "Basisklassen.DBSymbol", "GefahrstoffeVerwaltung.GHSSymbol", "GefahrstoffeVerwaltung.GefahrenSymbol", "GefahrstoffeVerwaltung.GefahrstoffSymbol", "BetriebsAnweisungen.WarnhinweisSymbol"
                    With CType(SteuerElement, DBSymbol)
                        Try
                            .TextBox.DataBindings.Add("Text", bds, .LookupTabelle.TabellennameInJoins & "_" & .DBSpaltenName)
                            .TextBox.DataBindings("Text").DataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged
                            AddHandler .SymbolWurdeNeuZugeordnet, AddressOf SymbolWurdeGeändert
                            Application.DoEvents()
                        Catch
                        End Try
                    End With
                Case "Basisklassen.DBCheckbox"
                    With CType(SteuerElement, DBCheckbox)
                        ' The value travels through the txtCheckboxWert text box, not through
                        ' CheckBox.Checked. Mouse clicks produce no KeyPress, so MouseUp is what
                        ' reports a change.
                        .txtCheckboxWert.DataBindings.Add("Text", bds, .DBSpaltenName)
                        .txtCheckboxWert.DataBindings("Text").DataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged
                        AddHandler .KeyPress, AddressOf TextfelderWurdenGeändert
                        AddHandler .CheckBox.MouseUp, AddressOf CheckboxWurdeGeklickt
                        _CheckBoxen.Add(CType(SteuerElement, DBCheckbox))
                    End With
            End Select

            ElementBinden = True
        Catch ex As Exception
            Fehlermeldung(ex, "Detailbereich", "ElementBinden", "Steuerelement", SteuerElement.Name)
        End Try
    End Function
    ''' <summary>
    ''' Stores bds before the loop because ElementBinden and all handlers read _bds. It then binds
    ''' every descendant returned by AlleSteuerElemente and stops at the first control that fails,
    ''' leaving later ones unbound.
    ''' </summary>
    Public Sub ElementeBinden(ByVal bds As BindingSource, Optional ByVal bds2 As BindingSource = Nothing)

        _bds = bds
        Try
            For Each ctrl As Control In AlleSteuerElemente(Me)
                If ElementBinden(ctrl) = False Then
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            Fehlermeldung(ex, "Detailbereich", "DetailElementeBinden")
        End Try
    End Sub
    ''' <summary>
    ''' Lets other code signal a change that none of the wired control events covers.
    ''' </summary>
    Public Sub WerteWurdenGeändert(ByVal sender As Object)
        RaiseEvent DatenWurdenGeändert(sender, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' The separate wrappers exist only because each source event has its own delegate signature;
    ''' all of them raise the same event unchanged.
    ''' </summary>
    Private Sub ComboBoxDatumWurdenGeändert(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent DatenWurdenGeändert(sender, e)
    End Sub
    Private Sub ComboBoxOhneLookupWurdenGeändert(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent DatenWurdenGeändert(sender, e)
    End Sub
    Protected Sub TextfelderWurdenGeändert(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        RaiseEvent DatenWurdenGeändert(sender, e)
    End Sub
    Private Sub RichTextfelderWurdenGeändert(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        RaiseEvent DatenWurdenGeändert(sender, e)
    End Sub
    Private Sub RichTextfelderWurdenGeändert2(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent DatenWurdenGeändert(sender, e)
    End Sub
    ''' <summary>
    ''' Raises the change first. It then looks up the Nummer column of the lookup row whose
    ''' DBSpaltenName equals the symbol's new Wert and writes it into the current row's KeySpalte,
    ''' so the stored key follows the shown symbol.
    ''' </summary>
    Private Sub SymbolWurdeGeändert(ByVal sender As DBSymbol)
        RaiseEvent DatenWurdenGeändert(sender, EventArgs.Empty)
        Try
            With CType(sender, DBSymbol)
                _bds.Current(.KeySpalte) = .LookupTabelle.DatenWert2(New DatenbankSpalte(.DBSpaltenName, .Wert, DbType.String, ""), "Nummer")
            End With
        Catch ex As Exception
            Fehlermeldung(ex, "Detailbereich", "SymbolWurdeGeändert", "Steuerelement", sender.Name)
        End Try

    End Sub
    Private Sub DataGridViewWurdeGeändert(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        RaiseEvent DatenWurdenGeändert(sender, e)
    End Sub
    Private Sub CheckboxWurdeGeklickt(ByVal sender As Object, ByVal e As MouseEventArgs)
        RaiseEvent DatenWurdenGeändert(sender, e)
    End Sub
    ''' <summary>
    ''' Wired to DropDownClosed of the inner ComboBox, so sender.parent is the DBCombobox; this
    ''' late-bound access needs Option Strict Off. It copies the picked display value to Wert and
    ''' updates the key columns of the current row only when the value really differs.
    ''' </summary>
    Private Sub ComboBoxenWurdenGeändert(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim cmb As DBCombobox = sender.parent
            With cmb
                ' Closing the list without a selection leaves nothing to compare or write.
                If IsNothing(.ComboBox.SelectedItem) Then Exit Sub
                Dim dr As DataRowView = CType(.ComboBox.SelectedItem, DataRowView)
                .Wert = dr(.DBSpaltenName)
                Dim bds As BindingSource = _bds
                ' The current row's joined display text is compared with the picked value.
                ' Choosing the same entry again therefore raises no change and writes no keys.
                Dim dsWert As String = bds.Current(.LookupTabelle.TabellennameInJoins & "_" & .DBSpaltenName).ToString
                If .Wert <> dsWert Then
                    RaiseEvent DatenWurdenGeändert(sender, e)
                    ' How the key is written depends on the number of foreign-key columns. With 0,
                    ' the row is searched by display value and its Wert goes into KeySpalte. With
                    ' 1, KeyWert goes into the column named LookupTabelle(0). With more, every
                    ' column returned for the display value is copied into the current row by
                    ' name.
                    Select Case .LookupTabelle.ForeignKeySpaltenAnzahl
                        Case 0
                            'Such nach letztem Wert, der noch in der DB ist.
                            bds.Current(.KeySpalte) = .LookupTabelle.DatenZeileSuchen(New DatenbankSpalte(.DBSpaltenName, .Wert, DbType.String, ""), "", False).Wert
                        Case 1
                            bds.Current(.LookupTabelle(0)) = .KeyWert
                        Case Is > 1
                            Dim Spalten As New List(Of DatenbankSpalte)
                            Spalten.Add(New DatenbankSpalte(.DBSpaltenName, .Wert, DbType.String, ""))

                            For Each SP As DatenbankSpalte In .LookupTabelle.DatenZeileSuchen(Spalten)
                                bds.Current(SP.Name) = SP.Wert
                            Next
                    End Select
                End If
            End With
        Catch ex As Exception
            Fehlermeldung(ex, "Detailbereich", "ComboBoxenWurdenGeändert", "Steuerelement", sender.Name)
        End Try
    End Sub

#Region "ResetCheckboxen"
    ''' <summary>
    ''' Unchecks the visible CheckBox of each checkbox registered during binding; checkboxes outside
    ''' that list are left as they are.
    ''' </summary>
    Friend Sub ResetCheckBoxen()
        For Each CH As DBCheckbox In _CheckBoxen
            CH.CheckBox.Checked = False
        Next
    End Sub
#End Region
#Region "Checkbox-und Comboboxinhalte prüfen"
    ''' <summary>
    ''' For lookup and picture combos whose joined display column in the current row is DBNull,
    ''' clears the selection so that no item is shown for an empty value. Errors for a single combo,
    ''' such as a missing column or no current row, are ignored so that the others are still
    ''' checked. Types not listed in the Select are skipped.
    ''' </summary>
    Friend Sub ResetComboboxenFallsDBNull()
        Try
            Dim SteuerElement As DBComboboxOhneLookup
            Dim ctrlTyp As String
            For Each SteuerElement In _ComboBoxen
                ctrlTyp = SteuerElement.GetType.ToString
                Select Case ctrlTyp
                    Case "Basisklassen.DBCombobox", "Basisklassen.DBComboboxLookup", "Basisklassen.DBPicturebox"
                        With CType(SteuerElement, DBCombobox)

                            Try
                                If IsDBNull(_bds.Current(.LookupTabelle.TabellennameInJoins & "_" & SteuerElement.DBSpaltenName)) Then
                                    SteuerElement.ComboBox.SelectedIndex = -1
                                End If
                            Catch
                            End Try
                        End With
                End Select
            Next
        Catch ex As Exception
            Fehlermeldung(ex, "Detailbereich", "ResetComboboxenFallsDBNull")
        End Try

    End Sub
    ''' <summary>
    ''' Clears every registered combo. Lookup-type combos then take the value from the first entry
    ''' in InitWerte whose Name equals their first key column LookupTabelle(0). A combo without a
    ''' LookupTabelle is only cleared: Continue For moves straight to the next combo and skips
    ''' Reset.
    ''' </summary>
    Friend Sub ResetComboboxen(ByVal InitWerte As List(Of DatenbankSpalte))
        Try
            Dim cmb As DBComboboxOhneLookup
            For Each cmb In _ComboBoxen
                cmb.ComboBox.SelectedIndex = -1
                Dim IstGesetzt As Boolean = False
                Select Case cmb.GetType.ToString
                    Case "Basisklassen.DBCombobox", "Basisklassen.DBComboboxLookup", "Basisklassen.DBPicturebox"
                        With CType(cmb, DBCombobox)
                            If IsNothing((.LookupTabelle)) Then Continue For
                            For Each SP As DatenbankSpalte In InitWerte
                                Dim AlterKeyWert As String = .KeyWert
                                If SP.Name = .LookupTabelle(0) Then
                                    IstGesetzt = True
                                    .WertSetzen(SP.Wert)
                                    Exit For
                                End If
                            Next
                        End With
                End Select
                ' Combos that got no initial value are reset. For DBPicturebox the resulting
                ' KeyWert is also written into the row's first key column, and any error there is
                ' ignored.
                If IstGesetzt = False Then 'dann gibts keine Werte für die Combo zum setzen
                    cmb.Reset()
                    Select Case cmb.GetType.ToString
                        Case "Basisklassen.DBPicturebox"
                            With CType(cmb, DBPicturebox)
                                'Wenn Reset den key nicht setzt, dann hier: '
                                Try
                                    _bds.Current(.LookupTabelle(0)) = .KeyWert
                                Catch ex As Exception

                                End Try
                            End With
                    End Select
                End If

            Next
        Catch ex As Exception
            Fehlermeldung(ex, "Detailbereich", "ResetComboboxen")
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Focuses the control of exact type DBTextbox with the lowest TabIndex below 1000, comparing
    ''' TabIndex across all nested containers. For example, indices 5 and 2 give the one with 2. On
    ''' a tie the first one found wins, and if nothing qualifies no focus is set.
    ''' </summary>
    Public Sub CursorAufErstesTextFeld()
        Try
            Dim TI As Short = 1000
            Dim ctrl1 As Control = Nothing
            For Each ctrl As Control In AlleSteuerElemente(Me)
                If ctrl.TabIndex < TI And ctrl.GetType.ToString = "Basisklassen.DBTextbox" Then
                    TI = ctrl.TabIndex
                    ctrl1 = ctrl
                End If
            Next
            If Not IsNothing(ctrl1) Then ctrl1.Focus()
        Catch ex As Exception
            Fehlermeldung(ex, Me.Name, "CursorAufErstesTextFeld")
        End Try

    End Sub
    ''' <summary>
    ''' Takes the caption from a sibling Label to the left whose vertical midpoint, (2Y+H)/2, lies
    ''' strictly inside the control's vertical span. For example, a control at Y=100 with height 20
    ''' and a label at Y=95 with height 20 gives midpoint 105, which is inside (100,120). Asterisks
    ''' and CRLF are stripped from the text.
    ''' </summary>
    Private Sub LabelErmitteln(ByVal SteuerElement As DBSteuerelement)
        Dim ParentCtrl As Control = SteuerElement.Parent
        Try
            Dim AlleLabels As New List(Of Control)
            For Each lbl As Control In ParentCtrl.Controls
                Dim TypCtrl As String = lbl.GetType.ToString
                If TypCtrl = "System.Windows.Forms.Label" Then
                    If lbl.Location.X < SteuerElement.Location.X And (2 * lbl.Location.Y + lbl.Height) / 2 > SteuerElement.Location.Y And (2 * lbl.Location.Y + lbl.Height) / 2 < SteuerElement.Location.Y + SteuerElement.Height Then
                        AlleLabels.Add(lbl)
                    End If
                End If
            Next
            If AlleLabels.Count > 1 Then
                Dim s As String = ""
            End If
            ' Because w starts at -1, the first candidate is always taken; a later one replaces it
            ' only if it lies further right, so the label nearest the control wins.
            Dim w As Integer = -1
            For Each CTRL As Control In AlleLabels
                If CTRL.Location.X > w Then
                    SteuerElement.Label = CTRL.Text.Replace("*", "")
                    SteuerElement.Label = SteuerElement.Label.Replace(vbCrLf, "")
                    w = CTRL.Location.X
                End If
            Next
        Catch ex As Exception
            Fehlermeldung(ex, "Detailbereich", "LabelErmitteln")
        End Try
    End Sub
    ''' <summary>
    ''' Runs only in the network version and skips new rows or a missing BindingSource. It rebuilds
    ''' the primary key from the current row, re-reads the database row and warns if that row's
    ''' Geändert ticks are newer than the loaded ones. It only shows the message; the edit itself
    ''' stays.
    ''' </summary>
    Private Sub Detailbereich_DatenWurdenGeändert(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DatenWurdenGeändert
        Try
            If Datenbank.IstNetwerkVersion = True Then
                Try
                    If IsNothing(_bds) Then Exit Sub
                    If _bds.Current.IsNew = True Then Exit Sub
                Catch ex As Exception
                End Try


                ' The table name is the DataMember minus "_View", for example "Artikel_View"
                ' becomes "Artikel".
                Dim DBD As New DatenbankDaten(_bds.DataMember.Replace("_View", ""))
                Dim KW As New KeyWerte
                For Each p As String In DBD.Primärschlüssel
                    Try
                        KW.Add(p, _bds.Current(p))
                    Catch ex As Exception
                        ' If a primary-key column is missing from the current row, the check ends
                        ' silently.
                        Exit Sub
                    End Try
                Next
                Try
                    ' Errors such as a DBNull Geändert value or a row that no longer exists are
                    ' swallowed, and no warning is shown.
                    If DBD.DatenZeile(KW)("Geändert").ticks > _bds.Current("Geändert").ticks Then
                        Fehlermeldung("Dieser Datensatz wurde zwischenzeitlich von einem anderen Benutzer aktualisiert und " & vbNewLine & "kann daher nicht geändert werden.", MsgBoxStyle.Exclamation)
                    End If
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "Detailbereich", "Detailbereich_DatenWurdenGeändert")
        End Try
    End Sub
    ''' <summary>
    ''' Enables text and combo controls matched by substring, except those flagged NurLesend. Rich
    ''' text, colour, picture, checkbox and button controls that Disablen switched off are left as
    ''' they are.
    ''' </summary>
    Friend Sub Enablen()
        'Alle Steuelemente, die einen Status verändert haben zurücksetzen
        Try
            For Each ctrl As Control In AlleSteuerElemente(Me)
                Dim CtrlTyp As String = ctrl.GetType.ToString
                ' Because of the TypeOf guard, a matching control that is not a DBSteuerelement is
                ' simply enabled.
                If CtrlTyp.Contains("DBTextbox") Or CtrlTyp.Contains("DBCombobox") Then ctrl.Enabled = Not (TypeOf ctrl Is DBSteuerelement AndAlso CType(ctrl, DBSteuerelement).NurLesend)
            Next
        Catch ex As Exception
            Fehlermeldung(ex, "Detailbereich", "Enablen")
        End Try
    End Sub
    ''' <summary>
    ''' Like Enablen, but it ignores NurLesend and enables every text and combo control, read-only
    ''' ones included.
    ''' </summary>
    Friend Sub EnablenFürFilternPlus()
        'Alle Steuelemente, die einen Status verändert haben zurücksetzen
        Try
            For Each ctrl As Control In AlleSteuerElemente(Me)
                Dim CtrlTyp As String = ctrl.GetType.ToString
                If CtrlTyp.Contains("DBTextbox") Or CtrlTyp.Contains("DBCombobox") Then ctrl.Enabled = True
            Next
        Catch ex As Exception
            Fehlermeldung(ex, "Detailbereich", "Enablen")
        End Try
    End Sub
    ''' <summary>
    ''' Disables a wider set than Enablen restores, including every control whose type name contains
    ''' "Forms.Button". A DatenboxMitTabButtons stays enabled; only its add and delete tab buttons
    ''' are switched off.
    ''' </summary>
    Friend Sub Disablen()
        'das mache ich hier und nicht in den Untersteuerelementen über CanFocus, da ich will dass alle Elemente 
        'den Focus behalten um die Tastatur zu bedienen, obwohl sie nicht gefüllt werden können
        Try
            For Each ctrl As Control In AlleSteuerElemente(Me)
                Dim CtrlTyp As String = ctrl.GetType.ToString
                If CtrlTyp.Contains("DBTextbox") Or CtrlTyp.Contains("DBRichTextbox") Or CtrlTyp.Contains("DBCombobox") _
                Or CtrlTyp.Contains("DBPicturebox") _
                Or CtrlTyp.Contains("DBColor") Or CtrlTyp.Contains("Forms.Button") Or CtrlTyp.Contains("DBCheckbox") Then
                    ctrl.Enabled = False
                ElseIf CtrlTyp.Contains("DatenboxMitTabButtons") Then
                    Dim DBox As DatenboxMitTabButtons = CType(ctrl, DatenboxMitTabButtons)
                    DBox.btnTabNeu.Enabled = False
                    DBox.btnTabLöschen.Enabled = False
                End If
            Next
        Catch ex As Exception
            Fehlermeldung(ex, "Detailbereich", "Disablen")
        End Try
    End Sub

End Class
