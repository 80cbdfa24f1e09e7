' This partial form class loads and saves a set of status items. LoadForm reads one row per item
' and sets the matching AmsControl's four-level radio buttons and its document checkbox. It then
' fills the remark boxes from a second table, binds eleven grids on tabs 1 to 11, and runs the
' refresh routines. SaveAll writes the same mapping back, saves the grid tables and then runs
' DeleteRemovedRows. Table rows are matched to AmsControls and _remarkBoxes by position only, so
' row order and control order must agree. Click, document and file helpers change item state
' between a load and a save.
Imports lorreVel
Imports System.IO


Partial Public Class AmsConstructionForm
    Inherits frmParGrand

    ''' <summary>
    ''' Exceptions from any step go to clsJvErr.jvErr, and every step after the failing one is
    ''' skipped, including the grid setup and the refresh calls.
    ''' </summary>
    Private Sub LoadForm()
        Try
            ' Which status query is loaded depends only on DatabaseUpdater.AmsVersion. Any value
            ' other than 2015 takes the second query.
            If DatabaseUpdater.AmsVersion = 2015 Then
                _databaseOne.HoleDaten(ResourceStrings.LookupString(121210), True, False)
            Else
                _databaseOne.HoleDaten(ResourceStrings.LookupString(121173), True, False)
            End If

            ' Row e drives AmsControls(e), so AmsControls needs at least AnzahlZeilen entries.
            ' Otherwise the indexer throws and the remaining rows stay unloaded.
            For e = 0 To _databaseOne.AnzahlZeilen - 1
                ' The stored level maps 0 to red, 1 to yellow, 2 to green and 3 to hidden green.
                ' Any other number leaves all four radios unchanged. A DBNull value gives an empty
                ' string, which Integer.Parse rejects, and that ends the load.
                Select Case Integer.Parse(_databaseOne.Tabelle.Rows(e)(ResourceStrings.LookupString(121164)).ToString)
                    Case 0
                        AmsControls(e).RedRadioButton.Checked = True
                    Case 1
                        AmsControls(e).YellowRadioButton.Checked = True
                    Case 2
                        AmsControls(e).GreenRadioButton.Checked = True
                    Case 3
                        AmsControls(e).HiddenGreenRadioButton.Checked = True
                End Select
                ' CBool throws on DBNull, so this column must always hold a value. The checkbox is
                ' set explicitly in both branches, so no state left over from before survives the
                ' load.
                If CBool(_databaseOne.Tabelle.Rows(e).Item(ResourceStrings.LookupString(122547))) Then
                    AmsControls(e).DocumentCheckBox.Checked = True
                Else
                    AmsControls(e).DocumentCheckBox.Checked = False
                End If
            Next
            _databaseTwo.HoleDaten(ResourceStrings.LookupString(122554), True, False)
            For i = 0 To _databaseTwo.AnzahlZeilen - 1
                ' A DBNull remark is skipped, so that box keeps whatever text it already had.
                If Not _databaseTwo.Tabelle.Rows(i).Item(ResourceStrings.LookupString(67214)) Is DBNull.Value Then _remarkBoxes(i).Text = _databaseTwo.Tabelle.Rows(i).Item(ResourceStrings.LookupString(67214)).ToString
            Next
            ' Both loops cover the tab numbers 1 to 11. Every grid is prepared before any grid is
            ' configured, and ConfigureGrid expects those 1-based numbers.
            For x = 1 To 11
                PrepareGrid(x)
            Next
            For z = 0 To 10
                ConfigureGrid(z + 1)
            Next
            ' UpdateEnabledStates comes last because it reads the circle images' Tag values as
            ' they stand after all of these refresh calls.
            RefreshMainStatus()
            RefreshStatusFor59()
            RefreshStatusFor56()
            RefreshStatusFor72()
            RefreshStatusFor70()
            RefreshStatusFor67()
            RefreshStatusFor68()
            RefreshStatusFor69()
            RefreshStatusFromQuery()
            RefreshEntryStatus(True)
            RefreshPhotoStatus()
            RefreshStatusFor71()
            ShowAltDocumentTooltips()
            RefreshDocumentStatuses()
            UpdateEnabledStates()

            ' Places the print button 5 pixels to the right of InputBox. For example, Left 100 and
            ' Width 200 give 305.
            PrintButton.Left = InputBox.Left + InputBox.Width + 5

            ' Only the red radio button of each item is taken out of the tab order.
            For y = 0 To AmsControls.Count - 1
                AmsControls(y).RedRadioButton.TabStop = False
            Next


        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub
    ''' <summary>
    ''' e is both the tab page index and the numeric suffix of the grid's control name. Tab page 0
    ''' is not used here, and _databases is indexed with e - 1, so tab 1 uses _databases(0).
    ''' </summary>
    Private Sub ConfigureGrid(e As Integer)
        Try
            Dim C1G As TabPage = MainTabControl.TabPages(e)
            Dim aG As DataGridView = CType(C1G.Controls(ResourceStrings.LookupString(122522) & CStr(e)), DataGridView)
            ' The query text has e spliced between two lookup strings, so each tab loads its own
            ' data set.
            _databases(e - 1).HoleDaten(ResourceStrings.LookupString(122496) & CStr(e) & ResourceStrings.LookupString(122583), False, False)
            With aG
                .DataSource = _databases(e - 1).Tabelle
                .Columns(ResourceStrings.LookupString(78675)).Visible = False
                .Columns(ResourceStrings.LookupString(78680)).Visible = False
                .Columns(ResourceStrings.LookupString(78598)).HeaderText = ResourceStrings.LookupString(67244)
                .Columns(ResourceStrings.LookupString(122562)).HeaderText = ResourceStrings.LookupString(122571)
                .Columns(ResourceStrings.LookupString(78622)).HeaderText = ResourceStrings.LookupString(122419)
                .Columns(ResourceStrings.LookupString(122426)).HeaderText = ResourceStrings.LookupString(65867)
                ' DirectCast throws if this column is not a text box column. The cast is needed
                ' only to reach MaxInputLength, which caps typed input at 255 characters.
                DirectCast(.Columns(ResourceStrings.LookupString(78598)), DataGridViewTextBoxColumn).MaxInputLength = 255

                ' Fill weights are relative. Of the 96 units given to these four columns, the text
                ' column gets 54, which is a little over half.
                .Columns(ResourceStrings.LookupString(78598)).FillWeight = 54
                .Columns(ResourceStrings.LookupString(122415)).FillWeight = 20
                .Columns(ResourceStrings.LookupString(122408)).FillWeight = 11
                .Columns(ResourceStrings.LookupString(78606)).FillWeight = 11
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
            End With
            ' Together with wrapping and top-left alignment, this makes each row grow tall enough
            ' for its wrapped text. The header height is not part of that sizing.
            aG.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub


    ''' <summary>
    ''' Builds a combo box column whose choices come from a local table: a blank entry, then every
    ''' row of a first query, then any names from a second query that are not already listed. The
    ''' column is returned even when filling fails, in whatever state it reached.
    ''' </summary>
    Private Function CreateComboColumn(e As Integer) As DataGridViewComboBoxColumn
        Dim c1Press As New DataGridViewComboBoxColumn

        Try
            Dim dbAdresse As New DBDaten(AppGlobals.FDB)
            Dim sql As String = ResourceStrings.LookupString(122384)
            Dim MitarbList As New DataTable
            Dim idCol As DataColumn = MitarbList.Columns.Add(ResourceStrings.LookupString(81017), GetType(Integer))
            Dim nameCol As DataColumn = MitarbList.Columns.Add(ResourceStrings.LookupString(122562), GetType(String))

            ' This blank entry with id 0 always comes first, so an empty name is a valid choice in
            ' the combo.
            Dim Zeile As DataRow = MitarbList.NewRow
            Zeile(ResourceStrings.LookupString(81017)) = 0
            Zeile(ResourceStrings.LookupString(122562)) = ""
            MitarbList.Rows.Add(Zeile)

            dbAdresse.HoleDaten(sql, True, False)

            For Each row As DataRow In dbAdresse.Tabelle.Rows
                Dim neueZeile As DataRow = MitarbList.NewRow
                neueZeile(ResourceStrings.LookupString(81017)) = row(ResourceStrings.LookupString(81017))
                neueZeile(ResourceStrings.LookupString(122562)) = row(ResourceStrings.LookupString(122562))
                MitarbList.Rows.Add(neueZeile)
            Next

            sql = ResourceStrings.LookupString(122790)
            dbAdresse.HoleDaten(sql, True, False)
            For Each jRow As DataRow In dbAdresse.Tabelle.Rows
                Dim JRichtig As DataRow()
                ' Finds any row in the local list whose name matches the queried name. The filter
                ' text is built by concatenation from two lookup strings around the name.
                JRichtig = MitarbList.Select(ResourceStrings.LookupString(122872) & jRow(ResourceStrings.LookupString(122562)).ToString & ResourceStrings.LookupString(22239))
                If JRichtig.Count = 0 Then
                    Dim Zeilejeja As DataRow = MitarbList.NewRow
                    ' A new id is one more than the current row count. For example, with 5 rows
                    ' the added name gets id 6.
                    Zeilejeja(ResourceStrings.LookupString(81017)) = MitarbList.Rows.Count + 1
                    Zeilejeja(ResourceStrings.LookupString(122562)) = jRow(ResourceStrings.LookupString(122562))
                    MitarbList.Rows.Add(Zeilejeja)
                End If
            Next

            With c1Press
                .DataSource = MitarbList
                .DisplayIndex = e
                .DisplayMember = ResourceStrings.LookupString(122562)
                ' The value member and the bound property are both the name column, so grid cells
                ' store the name text itself. The id column is used only inside this local table.
                .ValueMember = ResourceStrings.LookupString(122562)
                .DataPropertyName = ResourceStrings.LookupString(122562)
                .HeaderText = ResourceStrings.LookupString(122862)
                .Name = ResourceStrings.LookupString(122562)
                .DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox

            End With
            c1Press.FlatStyle = FlatStyle.Flat
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return c1Press
    End Function


    Private Function EmptyResult() As String
        Try

        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Decides per item whether its document checkbox is usable. It becomes enabled if the
    ''' AmsCircle or EigCircle image carries Tag 1, and only item 14 also counts its WwCircle.
    ''' </summary>
    Private Sub UpdateEnabledStates()
        Try
            For i = 0 To AmsControls.Count - 1
                Dim hatBild As Boolean = False
                If AmsControls.Item(i).AmsCircle.Image IsNot Nothing Then
                    ' CInt of a Nothing Tag gives 0, so an image without a Tag counts as off. A
                    ' non-numeric Tag throws, and every later item is then left unchanged.
                    If CInt(AmsControls.Item(i).AmsCircle.Image.Tag) = 1 Then hatBild = True
                End If
                If AmsControls.Item(i).EigCircle.Image IsNot Nothing Then
                    If CInt(AmsControls.Item(i).EigCircle.Image.Tag) = 1 Then hatBild = True
                End If
                If i = 14 Then
                    If AmsControls.Item(i).WwCircle.Image IsNot Nothing Then
                        If CInt(AmsControls.Item(i).WwCircle.Image.Tag) = 1 Then hatBild = True
                    End If
                End If
                If hatBild Then
                    AmsControls.Item(i).DocumentCheckBox.Enabled = True
                Else
                    AmsControls.Item(i).DocumentCheckBox.Enabled = False
                End If
            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Copies quellPfad to a name built from zielPfad with zusatz placed before the extension. For
    ''' example, target a.pdf with suffix x becomes ax.pdf. A counter is added only when that name
    ''' already exists.
    ''' </summary>
    Private Sub CopyWithUniqueName(zielPfad As String, quellPfad As String, zusatz As String)
        Try
            Dim zaehler As Integer = 1
            ' Path.GetExtension includes the leading dot, so the suffix lands between the base
            ' name and the dot.
            Dim endung As String = Path.GetExtension(zielPfad)
            zusatz = zusatz.Replace(ResourceStrings.LookupString(22237), ResourceStrings.LookupString(34798))
            zielPfad = zielPfad.Replace(endung, zusatz & endung)
            If File.Exists(zielPfad) Then
                zielPfad = zielPfad.Replace(zusatz, zusatz & ResourceStrings.LookupString(60405) & zaehler.ToString & ResourceStrings.LookupString(54824))
                ' The counter is raised until File.Exists finds no file of that name, and only
                ' then does the copy run.
                While File.Exists(zielPfad)
                    zaehler += 1
                    zielPfad = zielPfad.Replace(zusatz, ResourceStrings.LookupString(44740) & zaehler.ToString & ResourceStrings.LookupString(54824))
                End While
            End If
            File.Copy(quellPfad, zielPfad)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Takes the digits of docname from index 4 to the end of the digit run and builds a path under
    ''' DatabaseUpdater.InstallPath from them. For example, XXXX7a gives the run 7.
    ''' </summary>
    Public Shared Function BildePfad(docname As String) As String
        Dim Antw As String = ""
        Dim stelligkeit As Boolean = False
        Dim anfang As Integer = 4
        Dim anzahlstellen As String
        Dim aanfangstlligkeit As Integer = 5
        Try


            ' Only the characters from index 5 onward are tested. Asc values 48 to 57 are the
            ' digits 0 to 9, and the loop stops at the first non-digit.
            While stelligkeit = False
                ' If docname ends inside the digit run, Chars throws, the catch reports it, and
                ' the empty Antw is returned.
                If Asc(docname.Chars(aanfangstlligkeit).ToString) > 47 And Asc(docname.Chars(aanfangstlligkeit).ToString) < 58 Then
                    aanfangstlligkeit += 1
                Else
                    stelligkeit = True

                End If
            End While
            ' The character at index 4 is taken without any digit test. CInt below throws if the
            ' extracted text is not numeric, and the catch then returns the partly built path.
            anzahlstellen = docname.Substring(anfang, aanfangstlligkeit - anfang)
            Antw = DatabaseUpdater.InstallPath & ResourceStrings.LookupString(122838)
            ' For numbers below 10 an extra lookup string goes before the number. For example, 7
            ' takes this branch and 12 does not.
            If CInt(anzahlstellen) < 10 Then
                Antw = Antw & ResourceStrings.LookupString(29313) & anzahlstellen.ToString & ResourceStrings.LookupString(22235)
            Else
                Antw = Antw & anzahlstellen.ToString & ResourceStrings.LookupString(22235)
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try
        Return Antw
    End Function

    ''' <summary>
    ''' Writes state back in a fixed order: the status rows, then the remarks, then the grid tables,
    ''' then DeleteRemovedRows. A failure in one step skips every step after it.
    ''' </summary>
    Private Sub SaveAll()
        Try

            For x = 0 To _databaseOne.AnzahlZeilen - 1
                ' A local variable declared inside a VB loop without an initializer keeps its
                ' value between iterations. A row with none of the four radios checked therefore
                ' saves the previous row's level, or 0 on the first row.
                Dim verusl As Integer
                ' The tests are independent, so if several radios were checked the last one tested
                ' decides the level.
                If AmsControls(x).RedRadioButton.Checked = True Then
                    verusl = 0
                End If
                If AmsControls(x).YellowRadioButton.Checked = True Then
                    verusl = 1
                End If
                If AmsControls(x).GreenRadioButton.Checked = True Then
                    verusl = 2
                End If
                If AmsControls(x).HiddenGreenRadioButton.Checked = True Then
                    verusl = 3
                End If
                _databaseOne.Tabelle.Rows(x).Item(ResourceStrings.LookupString(121164)) = verusl
                If AmsControls(x).DocumentCheckBox.Checked = True Then
                    _databaseOne.Tabelle.Rows(x).Item(ResourceStrings.LookupString(122547)) = True
                Else
                    _databaseOne.Tabelle.Rows(x).Item(ResourceStrings.LookupString(122547)) = False
                End If
            Next
            _databaseOne.Speichern("", Nothing)

            For i = 0 To _databaseTwo.AnzahlZeilen - 1
                _databaseTwo.Tabelle.Rows(i).Item(ResourceStrings.LookupString(67214)) = _remarkBoxes(i).Text
            Next
            _databaseTwo.Speichern("", Nothing)

            ' Each table's non-deleted rows are stamped with z + 1, the same 1-based grid number
            ' that ConfigureGrid used to load them.
            For z = 0 To _databases.Count - 1
                For Each zeile As DataRow In _databases(z).Tabelle.Rows
                    ' Reading or writing a field of a deleted DataRow throws, so deleted rows are
                    ' skipped and only their deletion is saved.
                    If Not zeile.RowState = DataRowState.Deleted Then
                        zeile.Item(ResourceStrings.LookupString(78680)) = z + 1
                    End If
                Next
                _databases(z).Speichern("", Nothing)
            Next
            ' Runs only after all eleven grid tables are saved, so it sees their saved state.
            DeleteRemovedRows()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Every row this query returns is marked deleted and removed on save. Which rows those are is
    ''' decided only by the query.
    ''' </summary>
    Private Sub DeleteRemovedRows()
        Try
            Dim dbtestusb As New DBDaten(AppGlobals.FDB)
            dbtestusb.HoleDaten(ResourceStrings.LookupString(122827), True, False)

            ' Calling Delete on unchanged rows just marks them and does not remove them from Rows,
            ' so the For Each can keep enumerating.
            For Each zeile As DataRow In dbtestusb.Tabelle.Rows
                zeile.Delete()
            Next
            dbtestusb.Speichern("", Nothing)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when the item shows neither yellow nor green, meaning red, hidden green or nothing
    ''' checked. It then moves the item to yellow and enables its document checkbox. wertBild picks
    ''' which circle is set, with True lighting AmsCircle and False blanking EigCircle.
    ''' </summary>
    Private Sub SetStatusImage(spG As String, wertBild As Boolean)
        Try
            Dim verwendeterWn As AmsControl = FindControlByName(spG)
            If Not verwendeterWn.YellowRadioButton.Checked And Not verwendeterWn.GreenRadioButton.Checked Then
                verwendeterWn.YellowRadioButton.Checked = True
                If wertBild Then
                    verwendeterWn.AmsCircle.Image = _imageOn
                    verwendeterWn.DocumentCheckBox.Enabled = True
                Else
                    verwendeterWn.EigCircle.Image = _imageOff
                    verwendeterWn.DocumentCheckBox.Enabled = True
                End If
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' There is no Try here, so exceptions reach the caller. The item's state is updated only when
    ''' ProcessState is 2 once the dialog closes.
    ''' </summary>
    Private Sub OpenDocuments(spG As String)
        Dim fDokV As New frmDokuVerwaltung
        Dim verwendeterWn As AmsControl = FindControlByName(spG)
        With fDokV
            .Tabelle = ResourceStrings.LookupString(81581)
            .ExtNr = ComposeExtCode(spG)
            .Aufruftext = ResourceStrings.LookupString(122652) & spG
            .AMSSeldarioSchritt = ResourceStrings.LookupString(122727) & spG
            .PrmSt = ProcessState
            FadeEffect.BeginFadeIn(Me, False)

            .ShowDialog()

            ' Uses the dialog's document count. Any documents light EigCircle and raise a red item
            ' to yellow. With none, the checkbox is cleared and disabled only if the two other
            ' document buttons also show no documents.
            If ProcessState = 2 Then
                If fDokV.anzahlDokumente > 0 Then
                    verwendeterWn.EigCircle.Image = _imageOn
                    verwendeterWn.DocumentCheckBox.Enabled = True
                    verwendeterWn.EigDokButton.Text = ResourceStrings.LookupString(68467)
                    If verwendeterWn.RedRadioButton.Checked Then verwendeterWn.YellowRadioButton.Checked = True
                Else
                    verwendeterWn.EigDokButton.Text = ResourceStrings.LookupString(71421)
                    verwendeterWn.EigCircle.Image = _imageOff
                    If verwendeterWn.WegDokButton.Text = ResourceStrings.LookupString(71421) And verwendeterWn.AmsDokButton.Text <> ResourceStrings.LookupString(68467) Then
                        verwendeterWn.DocumentCheckBox.Checked = False
                        verwendeterWn.DocumentCheckBox.Enabled = False
                    End If
                End If
            End If

            FadeEffect.BeginFadeOut(Me)
        End With
    End Sub


    ''' <summary>
    ''' Dispatches on the clicked control's Name. Each If is checked on its own, so a name equal to
    ''' several lookup strings would run every matching branch. Most branches open a dialog or tab
    ''' form and then refresh only that item's status.
    ''' </summary>
    Private Sub HandleControlClick(sender As AmsControl)
        Dim Verz2 As Boolean
        Try
            Dim TxtPfad As String = sender.Name
            If TxtPfad = ResourceStrings.LookupString(122722) Or TxtPfad = ResourceStrings.LookupString(122734) Then
                ' The overview dialog opens only when the user confirms with OK, and no status is
                ' refreshed after it closes.
                If MsgBox(ResourceStrings.LookupString(122730), MsgBoxStyle.OkCancel, ResourceStrings.LookupString(29299)) = MsgBoxResult.Ok Then
                    Dim fUS As New frmUeber
                    With fUS
                        .OrgUnit = AppGlobals.CurrentUserLevel.ToString
                        .OverViewProcess = True
                        PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Unfaelle
                        FadeEffect.BeginFadeIn(Me, False)

                        .ShowDialog()

                        FadeEffect.BeginFadeOut(Me)
                    End With
                End If
            End If
            If TxtPfad = ResourceStrings.LookupString(68448) Then
                clicknachtxt(ResourceStrings.LookupString(68448), Verz2)
                ' LoadForm calls RefreshEntryStatus with True, while here it is called with False
                ' and only when ProcessState is 2.
                If ProcessState = 2 Then RefreshEntryStatus(False)
            End If
            If TxtPfad = ResourceStrings.LookupString(121995) Then
                MsgBox(ResourceStrings.LookupString(122103), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                clsIpv.startIpv(ResourceStrings.LookupString(121898), True)
            End If
            If TxtPfad = ResourceStrings.LookupString(121876) Then
                MsgBox(ResourceStrings.LookupString(121887), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                clsIpv.startIpv(ResourceStrings.LookupString(122297), True)
            End If
            If TxtPfad = ResourceStrings.LookupString(122282) Then
                MsgBox(ResourceStrings.LookupString(122262))
            End If
            If TxtPfad = ResourceStrings.LookupString(122334) Then
                MsgBox(ResourceStrings.LookupString(122330), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                clsIpv.startIpv(ResourceStrings.LookupString(122221), False)
            End If
            If TxtPfad = ResourceStrings.LookupString(122207) Then
                Dim mfImp As New frmAushang
                FadeEffect.BeginFadeIn(Me, False)

                mfImp.ShowDialog()
                ' The photo status is refreshed after the modal form closes and before the
                ' fade-out is started.
                RefreshPhotoStatus()
                FadeEffect.BeginFadeOut(Me)
            End If
            If TxtPfad = ResourceStrings.LookupString(122203) Then
                Dim filAnsWW As New frmUeber
                With filAnsWW
                    .OrgUnit = AppGlobals.CurrentUserLevel.ToString
                    .OverViewProcess = True
                    PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Mitarbeiter
                    .maFktFilter = ResourceStrings.LookupString(122183)
                    FadeEffect.BeginFadeIn(Me, False)

                    .ShowDialog()

                    RefreshStatusFromQuery()
                    FadeEffect.BeginFadeOut(Me)
                End With
            End If
            If TxtPfad = ResourceStrings.LookupString(122184) Then
                PrintHelpers.OpenTabForm(AppGlobals.SelectedTabNames.Unterweisungen, Me, 0)
                RefreshStatusFor72()
            End If
            If TxtPfad = ResourceStrings.LookupString(115379) Then
                PrintHelpers.OpenTabForm(AppGlobals.SelectedTabNames.Gefahrstoff, Me, 0)
                RefreshStatusFor56()
            End If
            If TxtPfad = ResourceStrings.LookupString(115391) Then
                PrintHelpers.OpenTabForm(AppGlobals.SelectedTabNames.Nachunternehmer, Me, 0)
                RefreshStatusFor59()
            End If
            If TxtPfad = ResourceStrings.LookupString(115387) Then
                MsgBox(ResourceStrings.LookupString(115367))
                PrintHelpers.OpenTabForm(AppGlobals.SelectedTabNames.Mitarbeiter, Me, 0)
                RefreshStatusFor67()
            End If
            If TxtPfad = ResourceStrings.LookupString(115282) Then
                PrintHelpers.OpenTabForm(AppGlobals.SelectedTabNames.Qualifikationen, Me, 0)
                RefreshStatusFor68()
            End If
            If TxtPfad = ResourceStrings.LookupString(115293) Then
                PrintHelpers.OpenTabForm(AppGlobals.SelectedTabNames.Schulungen, Me, 0)
                RefreshStatusFor69()
            End If
            If TxtPfad = ResourceStrings.LookupString(115288) Then
                MsgBox(ResourceStrings.LookupString(115267))
                PrintHelpers.OpenTabForm(AppGlobals.SelectedTabNames.Mitarbeiter, Me, 0)
                RefreshStatusFor71()
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub


End Class
