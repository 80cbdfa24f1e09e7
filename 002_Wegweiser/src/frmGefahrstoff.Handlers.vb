' Handles the form's field-change events, link clicks and buttons: it marks the record as changed,
' opens help documents, fills two text boxes from rows that belong to the current record, and
' builds two reports. FillEntryText, ValidateAndUpdateTotal and PrintReport share one
' precondition. When ObjID is empty, they ask the user, call SaveRecord, and go on only if
' _changesConfirmed is True afterwards, because each of them appends ObjID to its SQL text.
' CreateReport and PrintReport share _dataTable, whose seven columns always come from
' CreateReportTable. UpdateButtonStates ties three buttons to whether their paired text boxes hold
' text.
Imports C1.Win.C1FlexGrid
Imports lorreVel

Partial Public Class frmGefahrstoff
    Inherits frmParGrand

#Region "   Allgemein"


    ''' <summary>
    ''' While _isLoading is True, field edits are ignored, so values that code writes into the
    ''' controls during loading do not set ActionButtons.HasChanged.
    ''' </summary>
    Private Sub OnFieldChanged(e As Object, g As EventArgs)
        If Not _isLoading Then
            ActionButtons.HasChanged = True
        End If
    End Sub


#End Region

#Region "   Ändern von Formeln"

    Private Sub OnFirstLinkClick(e As Object, g As EventArgs) Handles FirstLinkButton.Click
        ' Any exception from opening the document is swallowed by the empty Catch, so a failed
        ' open gives the user no message.
        Try
            Call lorreVel.Hilfe.OpenDocument(ResourceStrings.LookupString(241051))
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Works like OnFirstLinkClick but opens the document named by a different lookup key; failures
    ''' are swallowed the same way.
    ''' </summary>
    Private Sub OnSecondLinkClick(e As Object, g As EventArgs) Handles SecondLinkButton.Click
        Try
            Call lorreVel.Hilfe.OpenDocument(ResourceStrings.LookupString(241144))
        Catch
        End Try

    End Sub


#End Region

#Region "   ÜbernehmenButtons"

    ''' <summary>
    ''' Always shows the OK-only message first and then starts clsIpv. With MsgBoxStyle.OkOnly the
    ''' user cannot cancel, so the start happens whenever the box is closed.
    ''' </summary>
    Private Sub OnInfoLinkClicked(e As Object, g As LinkLabelLinkClickedEventArgs) Handles InfoLinkLabel.LinkClicked

        Dim _quest As MsgBoxResult = MsgBox(ResourceStrings.LookupString(241093), MsgBoxStyle.OkOnly, ResourceStrings.LookupString(50757))
        Call clsIpv.startIpv(ResourceStrings.LookupString(240927), False)

    End Sub


    ''' <summary>
    ''' Unlike OnInfoLinkClicked, this starts clsIpv directly with its own looked-up argument and
    ''' shows no message first.
    ''' </summary>
    Private Sub OnWebLinkClicked(e As Object, g As LinkLabelLinkClickedEventArgs) Handles WebLinkLabel.LinkClicked
        Call clsIpv.startIpv(ResourceStrings.LookupString(241014), False)
    End Sub

    ''' <summary>
    ''' Joins one column of every row returned for the current record into a single string and
    ''' offers it for QuantityTextBox. An empty box is filled without asking. Text that matches the
    ''' box already only produces a message. Any other existing text is replaced only after the user
    ''' confirms.
    ''' </summary>
    Private Sub FillEntryText(e As Object, g As EventArgs) Handles FillEntryButton.Click
        Dim _DB As New DBDaten(AppGlobals.FDB)
        Dim _eig As String = ""
        ' An unsaved record has no ObjID to put into the query, so the user must agree to save
        ' first. A declined save or an unconfirmed SaveRecord ends the handler without querying.
        If ObjID = vbNullString Then
            If MsgBox(ResourceStrings.LookupString(241007), MsgBoxStyle.YesNo, ResourceStrings.LookupString(51366)) = MsgBoxResult.No Then
                Exit Sub
            End If

            Call SaveRecord()
            If _changesConfirmed = False Then
                Exit Sub
            End If
        End If

        Dim _sql As String = ResourceStrings.LookupString(234159) & ObjID & ResourceStrings.LookupString(22790)

        Call _DB.HoleDaten(_sql, True, False)

        ' When no rows are found, only an information message appears and the text box is left
        ' untouched.
        If _DB.Tabelle.Rows.Count = 0 Then
            MsgBox(ResourceStrings.LookupString(233991), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Exit Sub
        Else
            For Each _row As DataRow In _DB.Tabelle.Rows
                ' Each value is followed by the looked-up separator, so the joined text ends with
                ' one separator too many.
                _eig = _eig & _row(ResourceStrings.LookupString(1783)).ToString & ResourceStrings.LookupString(10201)
            Next
            ' Cuts the last two characters off the joined text to remove that trailing separator.
            ' For example, with a two-character separator S, rows A and B give "ASBS", which
            ' becomes "ASB".
            _eig = _eig.Substring(0, _eig.Length - 2)

            ' An empty text box is filled silently and the handler returns here, so the comparison
            ' and confirmation below run only when the box already has text.
            Select Case QuantityTextBox.Text.ToString
                Case ""
                    QuantityTextBox.Text = _eig
                    Exit Sub
            End Select
        End If
        If _eig = QuantityTextBox.Text Then
            MsgBox(ResourceStrings.LookupString(234468), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Exit Sub
        End If
        ' The proposed text is shown at the start of the question, and the box changes only on
        ' Yes.
        If MsgBox(_eig & ResourceStrings.LookupString(234462), MsgBoxStyle.YesNo, ResourceStrings.LookupString(234445)) = MsgBoxResult.Yes Then
            QuantityTextBox.Text = _eig
        End If
    End Sub

    ''' <summary>
    ''' Sums an integer column over all rows of the current record and writes "sum + separator +
    ''' shared value" into UnitTextBox. The shared value is a second column that must be the same,
    ''' and not empty, in every row. For example, rows (2, X) and (3, X) give "5" &amp; separator
    ''' &amp; "X", while rows (2, X) and (3, Y) stop with a message. _eig2 records a parse failure,
    ''' _eig3 a mismatch and _eig4 whether any rows were found.
    ''' </summary>
    Private Sub ValidateAndUpdateTotal(e As Object, g As EventArgs) Handles TotalButton.Click
        Dim _eig As Integer
        Dim _eig1 As String
        Dim _eig2 As Boolean = True
        Dim _eig3 As Boolean = True
        Dim _eig4 As Boolean = False
        ' Uses the same save-first precondition as FillEntryText, because ObjID is appended to the
        ' query.
        If ObjID = vbNullString Then
            If MsgBox(ResourceStrings.LookupString(241007), MsgBoxStyle.YesNo, ResourceStrings.LookupString(51366)) = MsgBoxResult.No Then
                Exit Sub
            End If

            Call SaveRecord()

            If _changesConfirmed = False Then
                Exit Sub
            End If
        End If

        Dim _DB As New DBDaten(AppGlobals.FDB)
        Dim _sql As String = ResourceStrings.LookupString(234274) & ObjID & ResourceStrings.LookupString(22790)

        _eig = 0
        _eig1 = ""

        Call _DB.HoleDaten(_sql, True, False)

        If _DB.Tabelle.Rows.Count = 0 Then
            MsgBox(ResourceStrings.LookupString(233991), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
        Else
            _eig4 = True
            For Each _row As DataRow In _DB.Tabelle.Rows
                Dim _x As Integer
                ' TryParse protects the CInt below: a value that is not numeric, including DBNull,
                ' which turns into "" here, stops the handler with a message before anything is
                ' added to the sum.
                If Integer.TryParse(_row(ResourceStrings.LookupString(240885)).ToString, _x) = False Then _eig2 = False
                If _eig2 = False Then
                    MsgBox(ResourceStrings.LookupString(233645), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
                _eig = _eig + CInt(_row(ResourceStrings.LookupString(240885)))
            Next
            ' A total of zero counts as missing data and stops the handler. This also happens when
            ' the values cancel each other out, for example 4 and -4.
            If _eig = 0 Then
                MsgBox(ResourceStrings.LookupString(233530), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            ' The first row's value is the reference that every row is compared with, so an empty
            ' value there stops the handler even if later rows have one.
            _eig1 = _DB.Tabelle.Rows(0)(ResourceStrings.LookupString(240895)).ToString
            If _eig1 = "" Then
                MsgBox(ResourceStrings.LookupString(233496), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            ' Any row whose value differs from the reference ends the handler with a message, so a
            ' mixed set never produces a total.
            For Each _row As DataRow In _DB.Tabelle.Rows
                If Not _row(ResourceStrings.LookupString(240895)).ToString = _eig1 Then _eig3 = False
                If _eig3 = False Then
                    MsgBox(ResourceStrings.LookupString(233890), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
            Next
        End If
        ' _eig4 is still False only when the query returned no rows; that case was already
        ' reported above.
        If _eig4 = False Then
            Exit Sub
        End If
        If _eig.ToString <> "" And _eig1.ToString <> "" Then


            ' When the box already holds exactly the computed text, the user only gets an
            ' information message.
            If UnitTextBox.Text = _eig.ToString & ResourceStrings.LookupString(29325) & _eig1 Then
                MsgBox(ResourceStrings.LookupString(234468), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Else

                ' An empty box is filled without asking; a box with other text is overwritten only
                ' after the user answers Yes.
                Select Case UnitTextBox.Text.ToString
                    Case ""
                        UnitTextBox.Text = _eig.ToString & ResourceStrings.LookupString(29325) & _eig1
                    Case Else
                        If MsgBox(_eig.ToString & ResourceStrings.LookupString(29325) & _eig1 & ResourceStrings.LookupString(234462), MsgBoxStyle.YesNo, ResourceStrings.LookupString(233783)) =
                     MsgBoxResult.Yes Then
                            UnitTextBox.Text = _eig.ToString & ResourceStrings.LookupString(29325) & _eig1
                        End If
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Collects a list of looked-up keys, many of which PrintReport fills as header entries. It
    ''' pairs that list with an empty table built by CreateReportTable and passes both to
    ''' DesignMitTable. No database rows are read here.
    ''' </summary>
    Private Sub CreateReport(e As Object, g As EventArgs) Handles CreateReportButton.Click
        Dim _liste As New List(Of String)
        ' Resetting _dataTable makes CreateReportTable build a new table. Adding the same column
        ' names again to the existing table would raise a DuplicateNameException.
        _dataTable = Nothing
        Try
            Dim _tBereiche As New List(Of DataTable)
            Dim _BerK As New clsBerichteKreieren
            _liste.Add(ResourceStrings.LookupString(15947))
            _liste.Add(ResourceStrings.LookupString(16309))
            _liste.Add(ResourceStrings.LookupString(16294))
            _liste.Add(ResourceStrings.LookupString(15608))
            _liste.Add(ResourceStrings.LookupString(233773))
            _liste.Add(ResourceStrings.LookupString(13887))
            _liste.Add(ResourceStrings.LookupString(240557))
            _liste.Add(ResourceStrings.LookupString(157308))
            _liste.Add(ResourceStrings.LookupString(240499))
            _liste.Add(ResourceStrings.LookupString(240447))
            _liste.Add(ResourceStrings.LookupString(240415))

            _liste.Add(ResourceStrings.LookupString(233748))
            _liste.Add(ResourceStrings.LookupString(233758))
            _liste.Add(ResourceStrings.LookupString(233752))
            _liste.Add(ResourceStrings.LookupString(233729))
            _liste.Add(ResourceStrings.LookupString(233738))
            _liste.Add(ResourceStrings.LookupString(233843))
            _liste.Add(ResourceStrings.LookupString(233852))
            _liste.Add(ResourceStrings.LookupString(233829))
            _liste.Add(ResourceStrings.LookupString(233838))
            _liste.Add(ResourceStrings.LookupString(233815))
            _liste.Add(ResourceStrings.LookupString(233808))
            _liste.Add(ResourceStrings.LookupString(233817))
            _liste.Add(ResourceStrings.LookupString(233806))

            _liste.Add(ResourceStrings.LookupString(235188))
            _liste.Add(ResourceStrings.LookupString(239861))
            _liste.Add(ResourceStrings.LookupString(235194))
            _liste.Add(ResourceStrings.LookupString(240492))
            _liste.Add(ResourceStrings.LookupString(235179))


            _liste.Add(ResourceStrings.LookupString(235161))
            _liste.Add(ResourceStrings.LookupString(235146))

            _liste.Add(ResourceStrings.LookupString(235248))
            _liste.Add(ResourceStrings.LookupString(235236))
            _liste.Add(ResourceStrings.LookupString(235240))

            _liste.Add(ResourceStrings.LookupString(235227))
            _liste.Add(ResourceStrings.LookupString(235201))
            _liste.Add(ResourceStrings.LookupString(235063))
            _liste.Add(ResourceStrings.LookupString(235047))
            _liste.Add(ResourceStrings.LookupString(235031))
            _liste.Add(ResourceStrings.LookupString(235015))

            _liste.Add(ResourceStrings.LookupString(235121))
            _liste.Add(ResourceStrings.LookupString(235105))
            _liste.Add(ResourceStrings.LookupString(235089))
            _liste.Add(ResourceStrings.LookupString(235083))

            _liste.Add(ResourceStrings.LookupString(235451))
            _liste.Add(ResourceStrings.LookupString(235435))
            _liste.Add(ResourceStrings.LookupString(235397))
            _liste.Add(ResourceStrings.LookupString(235511))
            _liste.Add(ResourceStrings.LookupString(235513))

            _liste.Add(ResourceStrings.LookupString(235477))
            _liste.Add(ResourceStrings.LookupString(235486))

            ' The table is passed ByRef, so the instance created inside CreateReportTable is
            ' stored in _dataTable before it is added to _tBereiche.
            CreateReportTable(_dataTable)
            _tBereiche.Add(_dataTable)

            _BerK.DesignMitTable(_tBereiche, _liste, "", ResourceStrings.LookupString(29313))


        Catch ex As Exception
            ' Every exception while building the list or calling DesignMitTable is reported
            ' through clsJvErr instead of propagating to the form.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Creates the table only when the reference is Nothing, and writes the new instance back
    ''' through ByRef. It then adds seven columns, all typed by the same looked-up type name.
    ''' Calling it again on a table that already has these columns would fail on the duplicate
    ''' names, so both callers pass Nothing.
    ''' </summary>
    Private Sub CreateReportTable(ByRef e As DataTable)
        If e Is Nothing Then
            e = New DataTable(ResourceStrings.LookupString(153743))
        End If
        e.Columns.Add(ResourceStrings.LookupString(235460), Type.GetType(ResourceStrings.LookupString(16149)))
        e.Columns.Add(ResourceStrings.LookupString(235468), Type.GetType(ResourceStrings.LookupString(16149)))
        e.Columns.Add(ResourceStrings.LookupString(240885), Type.GetType(ResourceStrings.LookupString(16149)))
        e.Columns.Add(ResourceStrings.LookupString(235316), Type.GetType(ResourceStrings.LookupString(16149)))
        e.Columns.Add(ResourceStrings.LookupString(235303), Type.GetType(ResourceStrings.LookupString(16149)))
        e.Columns.Add(ResourceStrings.LookupString(235287), Type.GetType(ResourceStrings.LookupString(16149)))
        e.Columns.Add(ResourceStrings.LookupString(2688), Type.GetType(ResourceStrings.LookupString(16149)))
    End Sub

    ''' <summary>
    ''' Builds a Hashtable of header values from the form fields, selected pictures, date controls
    ''' and three person queries. It then fills _dataTable with one row per detail record and passes
    ''' both to SchreibeBericht. Empty text fields are replaced by the looked-up placeholder for key
    ''' 29325, so the report never gets a blank value for them. Any exception is reported through
    ''' clsJvErr.
    ''' </summary>
    Private Sub PrintReport(e As Object, g As EventArgs) Handles PrintReportButton.Click
        Try

            Dim _DB As New DBDaten(AppGlobals.FDB)
            ' Uses the save-first precondition with its own prompt text, because every query below
            ' appends ObjID.
            If ObjID = vbNullString Then
                If MsgBox(ResourceStrings.LookupString(235291), MsgBoxStyle.YesNo, ResourceStrings.LookupString(51366)) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Call SaveRecord()
                If _changesConfirmed = False Then
                    Exit Sub
                End If
            End If
            ' Hashtable.Add throws when a key is already present, so each key may be added only
            ' once. The extra-text entry below uses the indexer instead, which overwrites a value.
            Dim _datadictHeader As New Hashtable

            _datadictHeader.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(235343))
            _datadictHeader.Add(ResourceStrings.LookupString(16309), DatabaseMaintenance.ReadSettingValue())
            _datadictHeader.Add(ResourceStrings.LookupString(16319), Now.ToShortDateString)
            _datadictHeader.Add(ResourceStrings.LookupString(15608), DatabaseMaintenance.ReadSettingValue())
            If CodeTextBox.Text = "" Then
                _datadictHeader.Add(ResourceStrings.LookupString(13887), ResourceStrings.LookupString(29325))
            Else
                _datadictHeader.Add(ResourceStrings.LookupString(13887), CodeTextBox.Text)
            End If
            If String.Equals(SearchTextBox.Text, "") Then
                _datadictHeader.Add(ResourceStrings.LookupString(240557), ResourceStrings.LookupString(29325))
            Else
                ' Before the search text goes into the header, every occurrence of one looked-up
                ' substring in it is replaced by another.
                _datadictHeader.Add(ResourceStrings.LookupString(240557), SearchTextBox.Text.Replace(ResourceStrings.LookupString(29612), ResourceStrings.LookupString(15598)))
            End If

            If String.Equals(NameTextBox.Text, "") Then
                _datadictHeader.Add(ResourceStrings.LookupString(157308), ResourceStrings.LookupString(29325))
            Else
                _datadictHeader.Add(ResourceStrings.LookupString(157308), NameTextBox.Text)
            End If

            If String.Equals(CategoryComboBox.Text, "") Then
                _datadictHeader.Add(ResourceStrings.LookupString(240499), ResourceStrings.LookupString(29325))
            Else
                _datadictHeader.Add(ResourceStrings.LookupString(240499), CategoryComboBox.Text)
            End If

            If String.Equals(QuantityTextBox.Text, "") Then
                _datadictHeader.Add(ResourceStrings.LookupString(240447), ResourceStrings.LookupString(29325))
            Else
                _datadictHeader.Add(ResourceStrings.LookupString(240447), QuantityTextBox.Text)
            End If
            If String.Equals(ExtraTextBox.Text, "") Then
                ' The extra-text field falls back to a different placeholder (key 59723) than the
                ' other text fields.
                _datadictHeader(ResourceStrings.LookupString(234671)) = ResourceStrings.LookupString(59723)
            Else
                _datadictHeader(ResourceStrings.LookupString(234671)) = ExtraTextBox.Text
            End If

            If String.Equals(UnitTextBox.Text, "") Then
                _datadictHeader.Add(ResourceStrings.LookupString(240415), ResourceStrings.LookupString(29325))
            Else
                _datadictHeader.Add(ResourceStrings.LookupString(240415), UnitTextBox.Text)
            End If

            Dim _strBildOrdner As String = Application.StartupPath & gStrBildPfad
            Dim _bildliste As New List(Of String)
            Dim _EInteger As Integer = 0

            ' A picture box counts as selected when its Tag converts to 1. CInt of an empty Tag
            ' gives 0. The boxes are checked in the fixed order One, Three, Five, Seven, Nine,
            ' Eight, Six, Four, Two, so that order decides which picture slot each image lands in.
            If CInt(PictureBoxOne.Tag) = 1 Then _bildliste.Add(_strBildOrdner & ResourceStrings.LookupString(234645))
            If CInt(PictureBoxThree.Tag) = 1 Then _bildliste.Add(_strBildOrdner & ResourceStrings.LookupString(234650))
            If CInt(PictureBoxFive.Tag) = 1 Then _bildliste.Add(_strBildOrdner & ResourceStrings.LookupString(234639))
            If CInt(PictureBoxSeven.Tag) = 1 Then _bildliste.Add(_strBildOrdner & ResourceStrings.LookupString(234740))
            If CInt(PictureBoxNine.Tag) = 1 Then _bildliste.Add(_strBildOrdner & ResourceStrings.LookupString(234745))
            If CInt(PictureBoxEight.Tag) = 1 Then _bildliste.Add(_strBildOrdner & ResourceStrings.LookupString(234734))
            If CInt(PictureBoxSix.Tag) = 1 Then _bildliste.Add(_strBildOrdner & ResourceStrings.LookupString(234707))
            If CInt(PictureBoxFour.Tag) = 1 Then _bildliste.Add(_strBildOrdner & ResourceStrings.LookupString(234712))
            If CInt(PictureBoxTwo.Tag) = 1 Then _bildliste.Add(_strBildOrdner & ResourceStrings.LookupString(234701))


            ' Selected images take the numbered slots from 1 upward, and the remaining slots up to
            ' 9 are set to "". With three selected pictures, slots 1 to 3 hold paths and slots 4
            ' to 9 are empty, so all nine keys always exist.
            For i As Integer = 0 To _bildliste.Count - 1
                _datadictHeader.Add(ResourceStrings.LookupString(234546) & CStr(i + 1), _bildliste(i))
            Next
            For i As Integer = _bildliste.Count To 8
                _datadictHeader.Add(ResourceStrings.LookupString(234546) & CStr(i + 1), "")
            Next

            ' Stores twelve times the number of selected pictures as an Integer, for example 36
            ' for three pictures.
            _datadictHeader.Add(ResourceStrings.LookupString(233817), (_bildliste.Count * 12))

            If String.Equals(TextBoxFive.Text, "") Then
                _datadictHeader.Add(ResourceStrings.LookupString(233748), ResourceStrings.LookupString(29325))
            Else
                _datadictHeader.Add(ResourceStrings.LookupString(233748), TextBoxFive.Text)
            End If

            If String.Equals(TextBoxFour.Text, "") Then
                _datadictHeader.Add(ResourceStrings.LookupString(233758), ResourceStrings.LookupString(29325))
            Else
                _datadictHeader.Add(ResourceStrings.LookupString(233758), TextBoxFour.Text)
            End If

            If String.Equals(TextBoxThree.Text, "") Then
                _datadictHeader.Add(ResourceStrings.LookupString(233806), ResourceStrings.LookupString(29325))
            Else
                _datadictHeader.Add(ResourceStrings.LookupString(233806), TextBoxThree.Text)
            End If

            If String.Equals(TextBoxOne.Text, "") Then
                _datadictHeader.Add(ResourceStrings.LookupString(235188), ResourceStrings.LookupString(29325))
            Else
                _datadictHeader.Add(ResourceStrings.LookupString(235188), TextBoxOne.Text)
            End If
            If String.Equals(TextBoxTwo.Text, "") Then
                _datadictHeader.Add(ResourceStrings.LookupString(239861), ResourceStrings.LookupString(29325))
            Else
                _datadictHeader.Add(ResourceStrings.LookupString(239861), TextBoxTwo.Text)
            End If

            If String.Equals(ClassTextBox.Text, "") Then
                _datadictHeader.Add(ResourceStrings.LookupString(235194), ResourceStrings.LookupString(29325))
            Else
                _datadictHeader.Add(ResourceStrings.LookupString(235194), ClassTextBox.Text)
            End If
            If String.Equals(SupplierTextBox.Text, "") Then
                _datadictHeader.Add(ResourceStrings.LookupString(240492), ResourceStrings.LookupString(29325))
            Else
                _datadictHeader.Add(ResourceStrings.LookupString(240492), SupplierTextBox.Text)
            End If
            If String.Equals(HazardTextBox.Text, "") Then
                _datadictHeader.Add(ResourceStrings.LookupString(235179), ResourceStrings.LookupString(29325))
            Else
                _datadictHeader.Add(ResourceStrings.LookupString(235179), HazardTextBox.Text)
            End If

            ' The check box has no placeholder case: it always maps to one of two looked-up
            ' strings.
            If FirstCheckBox.Checked = True Then
                _datadictHeader.Add(ResourceStrings.LookupString(235161), ResourceStrings.LookupString(15575))
            Else
                _datadictHeader.Add(ResourceStrings.LookupString(235161), ResourceStrings.LookupString(15596))
            End If


            If String.Equals(TxtSdbAblageort.Text, "") Then
                _datadictHeader.Add(ResourceStrings.LookupString(235146), ResourceStrings.LookupString(29325))
            Else
                _datadictHeader.Add(ResourceStrings.LookupString(235146), TxtSdbAblageort.Text)
            End If

            ' Unlike the fields above, this value is copied even when it is empty.
            _datadictHeader.Add(ResourceStrings.LookupString(235236), TxtGiscode.Text)




            ' A date control whose CustomFormat is blank after trimming counts as having no date
            ' and gets placeholder 59723. Otherwise its value is printed as a short date.
            If JedDatumGisSeldario.Datum.CustomFormat.Trim = "" Then
                _datadictHeader.Add(ResourceStrings.LookupString(234556), ResourceStrings.LookupString(59723))
            Else
                _datadictHeader.Add(ResourceStrings.LookupString(234556), JedDatumGisSeldario.Datum.Value.ToShortDateString)
            End If

            If DatumValue.Datum.CustomFormat.Trim = "" Then
                _datadictHeader.Add(ResourceStrings.LookupString(235248), ResourceStrings.LookupString(59723))
            Else
                _datadictHeader.Add(ResourceStrings.LookupString(235248), DatumValue.Datum.Value.ToShortDateString)
            End If
            ' The three queries share a prefix and ObjID and differ only in their suffix. Each one
            ' maps the same five source columns of its first row to five different header keys,
            ' and any further rows are ignored.
            Dim _sqlPersonal As String = ResourceStrings.LookupString(241570) & ObjID & ResourceStrings.LookupString(241425)

            Call _DB.HoleDaten(_sqlPersonal, True, False)
            If _DB.AnzahlZeilen > 0 Then
                Dim _RowPersonal As DataRow = _DB.Tabelle.Rows(0)
                _datadictHeader.Add(ResourceStrings.LookupString(235227), _RowPersonal(ResourceStrings.LookupString(114739)).ToString)
                _datadictHeader.Add(ResourceStrings.LookupString(235121), _RowPersonal(ResourceStrings.LookupString(80282)).ToString)
                _datadictHeader.Add(ResourceStrings.LookupString(235083), _RowPersonal(ResourceStrings.LookupString(59683)).ToString)
                _datadictHeader.Add(ResourceStrings.LookupString(235047), _RowPersonal(ResourceStrings.LookupString(166185)).ToString)
                _datadictHeader.Add(ResourceStrings.LookupString(235397), _RowPersonal(ResourceStrings.LookupString(114882)).ToString)

            Else
                ' On an empty result the five keys still get "" so the report receives the same
                ' key set whether or not a row was found.
                _datadictHeader.Add(ResourceStrings.LookupString(235227), "")
                _datadictHeader.Add(ResourceStrings.LookupString(235121), "")
                _datadictHeader.Add(ResourceStrings.LookupString(235083), "")
                _datadictHeader.Add(ResourceStrings.LookupString(235047), "")
                _datadictHeader.Add(ResourceStrings.LookupString(235397), "")
            End If

            ' Second query of the same form, with a different suffix and target keys; it reuses
            ' _DB, whose previous result is replaced.
            _sqlPersonal = ResourceStrings.LookupString(241570) & ObjID & ResourceStrings.LookupString(241643)

            Call _DB.HoleDaten(_sqlPersonal, True, False)
            If _DB.AnzahlZeilen > 0 Then
                Dim _RowPersonal As DataRow = _DB.Tabelle.Rows(0)
                _datadictHeader.Add(ResourceStrings.LookupString(235201), _RowPersonal(ResourceStrings.LookupString(114739)).ToString)
                _datadictHeader.Add(ResourceStrings.LookupString(235105), _RowPersonal(ResourceStrings.LookupString(80282)).ToString)
                _datadictHeader.Add(ResourceStrings.LookupString(235451), _RowPersonal(ResourceStrings.LookupString(59683)).ToString)
                _datadictHeader.Add(ResourceStrings.LookupString(235031), _RowPersonal(ResourceStrings.LookupString(166185)).ToString)
                _datadictHeader.Add(ResourceStrings.LookupString(235511), _RowPersonal(ResourceStrings.LookupString(114882)).ToString)

            Else
                _datadictHeader.Add(ResourceStrings.LookupString(235201), "")
                _datadictHeader.Add(ResourceStrings.LookupString(235105), "")
                _datadictHeader.Add(ResourceStrings.LookupString(235031), "")
                _datadictHeader.Add(ResourceStrings.LookupString(235451), "")
                _datadictHeader.Add(ResourceStrings.LookupString(235511), "")
            End If

            ' Third query of the same form; its keys are also filled with "" when no row comes
            ' back.
            _sqlPersonal = ResourceStrings.LookupString(241570) & ObjID & ResourceStrings.LookupString(241660)

            Call _DB.HoleDaten(_sqlPersonal, True, False)
            If _DB.AnzahlZeilen > 0 Then
                Dim _RowPersonal As DataRow = _DB.Tabelle.Rows(0)
                _datadictHeader.Add(ResourceStrings.LookupString(235063), _RowPersonal(ResourceStrings.LookupString(114739)).ToString)
                _datadictHeader.Add(ResourceStrings.LookupString(235089), _RowPersonal(ResourceStrings.LookupString(80282)).ToString)
                _datadictHeader.Add(ResourceStrings.LookupString(235435), _RowPersonal(ResourceStrings.LookupString(59683)).ToString)
                _datadictHeader.Add(ResourceStrings.LookupString(235015), _RowPersonal(ResourceStrings.LookupString(166185)).ToString)
                _datadictHeader.Add(ResourceStrings.LookupString(235513), _RowPersonal(ResourceStrings.LookupString(114882)).ToString)



            Else
                _datadictHeader.Add(ResourceStrings.LookupString(235063), "")
                _datadictHeader.Add(ResourceStrings.LookupString(235015), "")
                _datadictHeader.Add(ResourceStrings.LookupString(235089), "")
                _datadictHeader.Add(ResourceStrings.LookupString(235435), "")
                _datadictHeader.Add(ResourceStrings.LookupString(235513), "")
            End If


            ' Reuses the table from CreateReport or an earlier print when one exists. Clearing its
            ' rows keeps repeated printing from piling up rows from earlier runs.
            If _dataTable Is Nothing Then
                CreateReportTable(_dataTable)
            End If

            _dataTable.Rows.Clear()

            Dim _abteilungssql As String = ResourceStrings.LookupString(234517)
            _abteilungssql = _abteilungssql & ResourceStrings.LookupString(234911) & ObjID.ToString
            Call _DB.HoleDaten(_abteilungssql, True, False)

            ' Header flag 1 or 0 tells whether the detail query returned any rows; it is set
            ' before the rows are copied.
            If _DB.AnzahlZeilen > 0 Then
                _datadictHeader.Add(ResourceStrings.LookupString(235477), 1)
            Else
                _datadictHeader.Add(ResourceStrings.LookupString(235477), 0)
            End If
            For Each _row As DataRow In _DB.Tabelle.Rows
                Dim _newRow As DataRow = _dataTable.NewRow
                Dim _strFilePath As String = Application.StartupPath & gStrBildPfad
                ' The integer code in this column picks which AppGlobals file name is appended to
                ' the picture folder. For example, code 7 gives StartupPath & gStrBildPfad &
                ' ImportFileName. Codes 5 and 8 share one name and 6, 7, 9 and 10 share another.
                ' Any other code leaves only the folder path, and a DBNull code makes CInt throw,
                ' which lands in the Catch.
                Select Case CInt(_row(ResourceStrings.LookupString(1669)))
                    Case 0
                        _strFilePath = _strFilePath & AppGlobals.SettingsFileName

                    Case 1
                        _strFilePath = _strFilePath & AppGlobals.LicenseFileName
                    Case 2
                        _strFilePath = _strFilePath & AppGlobals.LogFileName
                    Case 3
                        _strFilePath = _strFilePath & AppGlobals.ReportFileName
                    Case 4
                        _strFilePath = _strFilePath & AppGlobals.ExportFileName
                    Case 5, 8
                        _strFilePath = _strFilePath & AppGlobals.TemplateFileName
                    Case 6, 7, 9, 10
                        _strFilePath = _strFilePath & AppGlobals.ImportFileName
                End Select
                _newRow(ResourceStrings.LookupString(235460)) = _strFilePath
                _newRow(ResourceStrings.LookupString(235468)) = _row(ResourceStrings.LookupString(1783))

                Dim _nint As Integer
                ' DBNull sets 0, and a failed TryParse also leaves 0, so null, non-numeric and
                ' zero values all print as the placeholder. _nint is reused below; both branches
                ' assign it again, so no value carries over.
                If _row(ResourceStrings.LookupString(240885)) Is DBNull.Value Then
                    _nint = 0
                Else
                    Integer.TryParse(_row(ResourceStrings.LookupString(240885)).ToString, _nint)
                End If
                If _nint = 0 Then
                    _newRow(ResourceStrings.LookupString(240885)) = ResourceStrings.LookupString(29325)
                Else
                    _newRow(ResourceStrings.LookupString(240885)) = _nint.ToString
                End If

                ' Text columns are copied unchanged, and only DBNull is replaced by the
                ' placeholder.
                If _row(ResourceStrings.LookupString(240895)) Is DBNull.Value Then
                    _newRow(ResourceStrings.LookupString(235316)) = ResourceStrings.LookupString(29325)
                Else
                    _newRow(ResourceStrings.LookupString(235316)) = _row(ResourceStrings.LookupString(240895))
                End If
                If _row(ResourceStrings.LookupString(240875)) Is DBNull.Value Then
                    _nint = 0
                Else
                    Integer.TryParse(_row(ResourceStrings.LookupString(240875)).ToString, _nint)
                End If
                If _nint = 0 Then
                    _newRow(ResourceStrings.LookupString(235303)) = ResourceStrings.LookupString(29325)
                Else
                    _newRow(ResourceStrings.LookupString(235303)) = _nint.ToString
                End If

                If _row(ResourceStrings.LookupString(240863)) Is DBNull.Value Then
                    _newRow(ResourceStrings.LookupString(235287)) = ResourceStrings.LookupString(29325)
                Else
                    _newRow(ResourceStrings.LookupString(235287)) = _row(ResourceStrings.LookupString(240863))
                End If

                If _row(ResourceStrings.LookupString(2688)) Is DBNull.Value Then
                    _newRow(ResourceStrings.LookupString(2688)) = ResourceStrings.LookupString(29325)
                Else
                    _newRow(ResourceStrings.LookupString(2688)) = _row(ResourceStrings.LookupString(2688))
                End If

                _dataTable.Rows.Add(_newRow)
            Next

            ' The table is wrapped in a new DataSet only for SchreibeBericht.
            Dim _Ber As New clsBerichteKreieren
            Dim _DS As New DataSet()
            _DS.Tables.Add(_dataTable)
            _Ber.SchreibeBericht(_DS, ResourceStrings.LookupString(234944), _datadictHeader, True, True, False, "", "", False, Nothing, "", ResourceStrings.LookupString(29313), False)
            ' A DataTable can belong to only one DataSet. Removing it here lets the next print add
            ' the same _dataTable to a new DataSet without an exception.
            _DS.Tables.Clear()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try  '   Try-Catch fängt Fehler ab.
    End Sub

    ''' <summary>
    ''' Each of the three buttons is enabled exactly when its paired text box contains at least one
    ''' character, and disabled otherwise.
    ''' </summary>
    Private Sub UpdateButtonStates()
        If TextBoxSeven.Text.Length > 0 Then
            ButtonTwo.Enabled = True
        Else
            ButtonTwo.Enabled = False
        End If
        If TxtGisbauInformation.Text.Length > 0 Then
            BtnDelGbi.Enabled = True
        Else
            BtnDelGbi.Enabled = False
        End If
        If TextBoxEight.Text.Length > 0 Then
            ButtonFive.Enabled = True
        Else
            ButtonFive.Enabled = False
        End If
    End Sub


#End Region
End Class
