' Helpers that copy document files into a configured data folder and move values between Windows
' Forms controls and DataRow columns. Binding relies on control names: a bindable control's name
' with its first three characters removed is its column name. The load, save, clear and max-length
' routines each walk the control tree recursively, choosing a branch by the runtime type name.
' LoadControlsFromRow and SaveControlsToRow use the same mapping, so an empty date shown through a
' custom format on load becomes DBNull on save, and booleans are True/False or 1/0 depending on
' FDB.DBType. FillTypeCombo builds a combo whose selected index BuildFilterClause turns into
' filter text, and ClassifyRowIds checks a table's ids against the two shared id lists.
Partial Module DatabaseUpdater

    ''' <summary>
    ''' Shared lists read only by ClassifyRowIds, which calls Contains on both, so they must be
    ''' assigned before it runs on a non-empty table.
    ''' </summary>
    Public _primaryIds As List(Of Integer)
    Public _excludedIds As List(Of Integer)

    ''' <summary>
    ''' For each row of a query, copies its file or the top-level files of its folder into
    ''' ResolvedPath, but only when the target is missing or older. Per-item problems are collected
    ''' into messages and do not stop the loop. silent only suppresses the summary box; outer
    ''' exceptions still go to jvErr.
    ''' </summary>
    Public Sub SyncDocumentFiles(Optional ByVal silent As Boolean = False)
        Dim db As New lorreVel.DBDaten(AppGlobals.FDB)
        Dim sourcePath As String
        Dim targetDir As System.IO.DirectoryInfo
        Dim targetFile As String
        Dim copiedCount As Integer
        Dim messages As String = ""

        Try
            If Not UseCustomDataPath Then Return

            ' An empty resolved path switches the option off and saves settings, so later calls
            ' return at the first check.
            If ResolvedPath = "" Then
                UseCustomDataPath = False
                My.Settings.Save()
                Return
            End If

            db.HoleDaten(ResourceStrings.LookupString(228619), True, False)

            ' The root target folder is created up front so the subfolders and single-file targets
            ' below have a parent.
            targetDir = New System.IO.DirectoryInfo(ResolvedPath)
            If Not targetDir.Exists Then targetDir.Create()

            For Each row As DataRow In db.Tabelle.Rows
                ' Rows whose value in this column equals either of these two strings are skipped
                ' entirely.
                If row(ResourceStrings.LookupString(80282)).ToString() <> ResourceStrings.LookupString(234812) And row(ResourceStrings.LookupString(80282)).ToString() <> ResourceStrings.LookupString(214706) Then
                    Dim basePath As String = row(ResourceStrings.LookupString(328631)).ToString()
                    ' The suffix is appended only when missing, so it is never doubled before the
                    ' row value is concatenated.
                    If Not basePath.EndsWith(ResourceStrings.LookupString(22235)) Then basePath &= ResourceStrings.LookupString(22235)

                    ' One particular value means the base folder itself is the source; any other
                    ' value is appended to the base path.
                    If row(ResourceStrings.LookupString(80282)).ToString() = ResourceStrings.LookupString(52133) Then
                        sourcePath = basePath
                    Else
                        sourcePath = basePath & row(ResourceStrings.LookupString(80282)).ToString()
                    End If

                    ' A directory source copies only the files directly inside it (GetFiles with
                    ' no search option), into a subfolder named after the last path segment.
                    If System.IO.Directory.Exists(sourcePath) Then
                        Dim sourceDir As New System.IO.DirectoryInfo(sourcePath)
                        Try
                            ' When the path ends with the separator, Split yields a trailing empty
                            ' element, so the one before it is used: parts x, y, "" gives y.
                            Dim parts() As String = Split(sourcePath, ResourceStrings.LookupString(22235))
                            Dim lastPart As String = parts(parts.Count() - 1)
                            If lastPart = "" Then lastPart = parts(parts.Count() - 2)
                            Dim destDir As String = ResolvedPath & ResourceStrings.LookupString(52113) & lastPart
                            ' CreateDirectory does nothing when the folder already exists, so
                            ' repeated runs reuse it.
                            System.IO.Directory.CreateDirectory(destDir)

                            If System.IO.Directory.Exists(destDir) Then
                                Dim files() As System.IO.FileInfo = sourceDir.GetFiles()
                                For Each file As System.IO.FileInfo In files
                                    ' Read-only source files are reported rather than copied.
                                    If file.IsReadOnly Then
                                        messages = messages & ResourceStrings.LookupString(296071) & file.FullName & ResourceStrings.LookupString(727263)
                                    Else
                                        targetFile = destDir & ResourceStrings.LookupString(22235) & file.Name
                                        Dim sourceFile As New System.IO.FileInfo(file.FullName)
                                        ' OrElse means the target timestamp is only read when the
                                        ' target exists; equal or older sources are skipped, so
                                        ' repeat runs copy only changed files.
                                        If Not System.IO.File.Exists(targetFile) OrElse System.IO.File.GetLastWriteTime(file.FullName) > System.IO.File.GetLastWriteTime(targetFile) Then
                                            sourceFile.CopyTo(targetFile, True)
                                            copiedCount += 1
                                        End If
                                    End If
                                Next
                            End If
                        Catch ex As Exception
                            ' Any failure here abandons the remaining files of this folder and
                            ' records a single message naming the source path.
                            messages = messages & ResourceStrings.LookupString(727085) & sourcePath & ResourceStrings.LookupString(727067)
                        End Try
                    Else
                        ' The source is treated as a single file; a path that is neither a
                        ' directory nor a file is skipped without a message.
                        Try
                            Dim singleFile As New System.IO.FileInfo(sourcePath)
                            If singleFile.Exists Then
                                If singleFile.IsReadOnly Then
                                    messages = messages & ResourceStrings.LookupString(296071) & sourcePath & ResourceStrings.LookupString(727263)
                                Else
                                    ' The single-file target is named after the row's value, not
                                    ' after the source file's name.
                                    targetFile = ResolvedPath & ResourceStrings.LookupString(52113) & row(ResourceStrings.LookupString(80282)).ToString()
                                    If Not System.IO.File.Exists(targetFile) OrElse System.IO.File.GetLastWriteTime(sourcePath) > System.IO.File.GetLastWriteTime(targetFile) Then
                                        singleFile.CopyTo(targetFile, True)
                                        copiedCount += 1
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            messages = messages & ResourceStrings.LookupString(296071) & sourcePath & ResourceStrings.LookupString(727151)
                        End Try
                    End If
                End If
            Next

            ' The collected messages are wrapped in a header and footer and shown only when not
            ' silent and at least one problem occurred.
            If Not silent Then
                If messages <> "" Then
                    messages = ResourceStrings.LookupString(727460) & messages & ResourceStrings.LookupString(727498)
                    MsgBox(messages, MsgBoxStyle.Information, ResourceStrings.LookupString(727412))
                End If
            End If
        Catch ex As Exception
            ' Failures outside the per-item blocks, such as the query or creating the root folder,
            ' end the whole sync.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Read from the current thread's culture, so the result follows whatever culture that thread
    ''' has when called; LoadControlsFromRow uses it for shown dates.
    ''' </summary>
    Public Function GetShortDatePattern() As String
        With System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat
            Return .ShortDatePattern.ToString()
        End With
    End Function

    Public Function GetShortTimePattern() As String
        With System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat
            Return .ShortTimePattern.ToString()
        End With
    End Function

    ''' <summary>
    ''' Copies each column's MaxLength onto the TextBox or ComboBox bound to it by name. Each
    ''' assignment has its own Try, so a control with no matching column, or a value the control
    ''' rejects, keeps its old limit and the walk continues.
    ''' </summary>
    Public Sub ApplyMaxLengths(ByVal table As DataTable, ByVal controls As Control.ControlCollection)
        ' A missing table is only announced when a debugger is attached; otherwise every lookup
        ' throws inside the inner Try and nothing changes.
        If Debugger.IsAttached Then
            If table Is Nothing Then MsgBox(ResourceStrings.LookupString(727363), MsgBoxStyle.OkOnly, Nothing)
        End If

        Try
            For Each ctl As Object In controls
                ' Matching is on the exact type name, so a subclass with a different name falls to
                ' Case Else and is only searched for children.
                Select Case ctl.GetType().Name
                    Case ResourceStrings.LookupString(147006)
                        Try
                            ' Mid(name, 4) drops the first three characters: a control named
                            ' abcTitle maps to column Title.
                            CType(ctl, TextBox).MaxLength = table.Columns(Mid(CType(ctl, TextBox).Name, 4)).MaxLength
                        Catch ex As Exception
                        End Try
                    Case ResourceStrings.LookupString(237218)
                        Try
                            CType(ctl, ComboBox).MaxLength = table.Columns(Mid(CType(ctl, ComboBox).Name, 4)).MaxLength
                        Catch ex As Exception
                        End Try
                    Case Else
                        If TypeOf ctl Is Control Then
                            Dim container As Control = CType(ctl, Control)
                            If container.Controls.Count > 0 Then ApplyMaxLengths(table, container.Controls)
                        End If
                End Select
            Next
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Fills bound controls from row. Controls whose name starts with this prefix are skipped
    ''' together with their children, because the check comes before the recursing Case Else.
    ''' Per-control errors other than checkbox parsing reach the outer Catch and stop the rest of
    ''' the walk.
    ''' </summary>
    Public Sub LoadControlsFromRow(ByVal row As DataRow, ByVal controls As Control.ControlCollection)
        Try
            For Each ctl As Control In controls
                If Not ctl.Name.ToString().StartsWith(ResourceStrings.LookupString(34798)) Then
                    Select Case ctl.GetType().Name
                        ' ToString turns DBNull into an empty string, so a null column clears the
                        ' text.
                        Case ResourceStrings.LookupString(147006), ResourceStrings.LookupString(237218)
                            If Not ctl.Name.ToString().StartsWith(ResourceStrings.LookupString(34798)) Then ctl.Text = row(Mid(ctl.Name, 4)).ToString()

                        Case ResourceStrings.LookupString(515674)
                            ' A DBNull value leaves the check state as it was; call ClearControls
                            ' first when a reset is needed.
                            If row(Mid(ctl.Name, 4)) IsNot DBNull.Value Then
                                Try
                                    ' For the matching database type the value is read with CBool;
                                    ' otherwise it is parsed as an integer and only 1 checks the
                                    ' box, so 2 unchecks it. A parse failure is swallowed and
                                    ' leaves the state unchanged.
                                    If AppGlobals.FDB.DBType.ToUpper() = ResourceStrings.LookupString(33196) Then
                                        If CBool(row(Mid(ctl.Name, 4))) Then
                                            CType(ctl, CheckBox).Checked = True
                                        Else
                                            CType(ctl, CheckBox).Checked = False
                                        End If
                                    Else
                                        If Integer.Parse(row(Mid(ctl.Name, 4)).ToString()) = 1 Then
                                            CType(ctl, CheckBox).Checked = True
                                        Else
                                            CType(ctl, CheckBox).Checked = False
                                        End If
                                    End If
                                Catch ex As Exception
                                End Try
                            End If

                        Case ResourceStrings.LookupString(728741)
                            ' DBNull maps to Date.MinValue, so a stored MinValue is also shown as
                            ' empty.
                            Dim pickerValue As Date
                            If row(Mid(ctl.Name, 4)) Is DBNull.Value Then
                                pickerValue = Date.MinValue
                            Else
                                pickerValue = CDate(row(Mid(ctl.Name, 4)))
                            End If
                            If pickerValue = Date.MinValue Then
                                ' Emptiness is shown by switching to Custom format with a fixed
                                ' string and not setting Value; SaveControlsToRow reads Custom
                                ' format as DBNull, which is how a null date round-trips.
                                CType(ctl, DateTimePicker).Format = DateTimePickerFormat.Custom
                                CType(ctl, DateTimePicker).CustomFormat = ResourceStrings.LookupString(29325)
                            Else
                                CType(ctl, DateTimePicker).Format = DateTimePickerFormat.Short
                                CType(ctl, DateTimePicker).CustomFormat = GetShortDatePattern()
                                CType(ctl, DateTimePicker).Value = pickerValue
                            End If

                        Case ResourceStrings.LookupString(728726)
                            Dim dateValue As Date
                            If row(Mid(ctl.Name, 4)) Is DBNull.Value Then
                                dateValue = Date.MinValue
                            Else
                                dateValue = CDate(row(Mid(ctl.Name, 4)))
                            End If
                            ' Same handling as the plain picker, applied to the control's inner
                            ' Datum picker.
                            Dim dateControl As lorreVel.jvDatum = CType(ctl, lorreVel.jvDatum)
                            If dateValue = Date.MinValue Then
                                dateControl.Datum.Format = DateTimePickerFormat.Custom
                                dateControl.Datum.CustomFormat = ResourceStrings.LookupString(29325)
                            Else
                                dateControl.Datum.Format = DateTimePickerFormat.Short
                                dateControl.Datum.CustomFormat = GetShortDatePattern()
                                dateControl.Datum.Value = dateValue
                            End If

                        Case ResourceStrings.LookupString(71133)
                            Dim dateTimeValue As Date
                            If row(Mid(ctl.Name, 4)) Is DBNull.Value Then
                                dateTimeValue = Date.MinValue
                            Else
                                dateTimeValue = CDate(row(Mid(ctl.Name, 4)))
                            End If
                            Dim dateTimeControl As Wegweiser.jvDatumZeit = CType(ctl, Wegweiser.jvDatumZeit)
                            If dateTimeValue = Date.MinValue Then
                                dateTimeControl.Datum.Format = DateTimePickerFormat.Custom
                                dateTimeControl.Datum.CustomFormat = ResourceStrings.LookupString(29325)
                            Else
                                ' This control stays in Custom format for both states;
                                ' SaveControlsToRow tells them apart by CustomFormat length
                                ' greater than two, not by Format.
                                dateTimeControl.Datum.Format = DateTimePickerFormat.Custom
                                dateTimeControl.Datum.CustomFormat = GetShortDatePattern() & ResourceStrings.LookupString(728734)
                                dateTimeControl.Datum.Value = dateTimeValue
                            End If

                        Case Else
                            If TypeOf ctl Is Control Then
                                Dim container As Control = ctl
                                ' Containers are searched recursively with the same row.
                                If container.Controls.Count > 0 Then LoadControlsFromRow(row, container.Controls)
                            End If
                    End Select
                End If
            Next
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Writes bound control values back into row by the same name-to-column rule. There is only the
    ''' outer Try here, so an unknown column or a failed cast ends the walk and leaves later
    ''' controls unsaved.
    ''' </summary>
    Public Sub SaveControlsToRow(ByVal row As DataRow, ByVal controls As Control.ControlCollection)
        Try
            For Each ctl As Object In controls
                If Not CType(ctl, Control).Name.StartsWith(ResourceStrings.LookupString(34798)) Then
                    Select Case ctl.GetType().Name
                        Case ResourceStrings.LookupString(147006)
                            ' Whitespace-only text is stored as DBNull; other text is stored
                            ' trimmed.
                            If Trim(CType(ctl, TextBox).Text).Length > 0 Then
                                row(Mid(CType(ctl, TextBox).Name, 4)) = Trim(CType(ctl, TextBox).Text)
                            Else
                                row(Mid(CType(ctl, TextBox).Name, 4)) = DBNull.Value
                            End If

                        Case ResourceStrings.LookupString(515674)
                            If CType(ctl, CheckBox).Checked Then
                                ' The True/False versus 1/0 choice mirrors the database-type check
                                ' in LoadControlsFromRow.
                                If AppGlobals.FDB.DBType.ToString().ToUpper() = ResourceStrings.LookupString(33196) Then
                                    row(Mid(CType(ctl, CheckBox).Name, 4)) = True
                                Else
                                    row(Mid(CType(ctl, CheckBox).Name, 4)) = 1
                                End If
                            Else
                                If AppGlobals.FDB.DBType.ToString().ToUpper() = ResourceStrings.LookupString(33196) Then
                                    row(Mid(CType(ctl, CheckBox).Name, 4)) = False
                                Else
                                    row(Mid(CType(ctl, CheckBox).Name, 4)) = 0
                                End If
                            End If

                        Case ResourceStrings.LookupString(728741)
                            ' Only pickers whose name is longer than one character and starts with
                            ' this prefix are saved; Custom format is the empty marker set on load
                            ' and in ClearControls.
                            If CType(ctl, DateTimePicker).Name.Length > 1 And CType(ctl, DateTimePicker).Name.ToString().StartsWith(ResourceStrings.LookupString(728711)) Then
                                If CType(ctl, DateTimePicker).Format <> DateTimePickerFormat.Custom Then
                                    row(Mid(CType(ctl, DateTimePicker).Name, 4)) = CType(ctl, DateTimePicker).Value
                                Else
                                    row(Mid(CType(ctl, DateTimePicker).Name, 4)) = DBNull.Value
                                End If
                            End If

                        Case ResourceStrings.LookupString(237218)
                            Dim combo As ComboBox = CType(ctl, ComboBox)
                            If combo.Text.Length > 0 Then
                                ' When the column's type name starts with this string, the
                                ' selected item's Value is stored, and no selection or an item
                                ' with Value 0 stores DBNull; other columns receive the displayed
                                ' text.
                                If row.Table.Columns(Mid(combo.Name, 4)).DataType.Name.StartsWith(ResourceStrings.LookupString(641695)) Then
                                    If combo.SelectedItem Is Nothing OrElse CInt(CType(combo.SelectedItem, AppGlobals.ComboItem).Value) = 0 Then
                                        row(Mid(combo.Name, 4)) = DBNull.Value
                                    Else
                                        row(Mid(combo.Name, 4)) = CType(combo.SelectedItem, AppGlobals.ComboItem).Value
                                    End If
                                Else
                                    row(Mid(combo.Name, 4)) = combo.Text
                                End If
                            Else
                                row(Mid(combo.Name, 4)) = DBNull.Value
                            End If

                        Case ResourceStrings.LookupString(728726)
                            Dim dateControl As lorreVel.jvDatum = CType(ctl, lorreVel.jvDatum)
                            If dateControl.Datum.Format <> DateTimePickerFormat.Custom Then
                                ' Only the date part is kept here, while the date-time control
                                ' below stores the full value.
                                row(Mid(CType(dateControl, Control).Name, 4)) = dateControl.Datum.Value.Date
                            Else
                                row(Mid(CType(dateControl, Control).Name, 4)) = DBNull.Value
                            End If

                        Case ResourceStrings.LookupString(71133)
                            Dim dateTimeControl As Wegweiser.jvDatumZeit = CType(ctl, Wegweiser.jvDatumZeit)
                            If dateTimeControl.Datum.CustomFormat.Length > 2 Then
                                row(Mid(dateTimeControl.Name, 4)) = dateTimeControl.Datum.Value
                            Else
                                row(Mid(dateTimeControl.Name, 4)) = DBNull.Value
                            End If

                        Case Else
                            If TypeOf ctl Is Control Then
                                Dim container As Control = CType(ctl, Control)
                                If container.Controls.Count > 0 Then SaveControlsToRow(row, container.Controls)
                            End If
                    End Select
                End If
            Next
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Resets controls to an empty state. Unlike load and save it applies no name-prefix skip and
    ''' recurses into every control not matched by type.
    ''' </summary>
    Public Sub ClearControls(ByVal controls As Control.ControlCollection)
        Try
            For Each ctl As Control In controls
                Select Case ctl.GetType().Name
                    Case ResourceStrings.LookupString(237218)
                        ' A combo with this exact name keeps its text.
                        If Not String.Equals(CType(ctl, ComboBox).Name, ResourceStrings.LookupString(728707)) Then ctl.Text = ""
                    Case ResourceStrings.LookupString(147006)
                        ctl.Text = ""
                    Case ResourceStrings.LookupString(728741)
                        ' The picker is set to today but shown through the same custom format that
                        ' SaveControlsToRow treats as DBNull.
                        CType(ctl, DateTimePicker).Value = Now.Date
                        CType(ctl, DateTimePicker).Format = DateTimePickerFormat.Custom
                        CType(ctl, DateTimePicker).CustomFormat = ResourceStrings.LookupString(29325)
                    Case ResourceStrings.LookupString(515674)
                        If CType(ctl, CheckBox).Checked Then CType(ctl, CheckBox).Checked = False
                    Case Else
                        If TypeOf ctl Is Control Then
                            Dim container As Control = ctl
                            ClearControls(container.Controls)
                        End If
                End Select
            Next
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Returns 2 for an empty table or when any non-excluded id is missing from _primaryIds, 1 when
    ''' at least one non-excluded id exists and all such ids are primary, and 0 when every row is
    ''' excluded. With primary {1,2} and excluded {9}: ids 9 give 0, ids 1,9 give 1, ids 1,3 give 2.
    ''' On an exception the value reached so far is returned.
    ''' </summary>
    Public Function ClassifyRowIds(ByVal table As DataTable) As Integer
        Dim result As Integer = 0
        Try
            If table.Rows.Count = 0 Then
                result = 2
            Else
                For Each row As DataRow In table.Rows
                    ' The id goes through ToString before CInt, so numeric text is accepted; a
                    ' non-numeric id throws and ends the loop.
                    If Not _excludedIds.Contains(CInt(row(ResourceStrings.LookupString(1777)).ToString())) Then
                        If _primaryIds.Contains(CInt(row(ResourceStrings.LookupString(1777)).ToString())) Then
                            result = 1
                        Else
                            ' The first non-primary id decides the result, so the loop stops
                            ' there.
                            result = 2
                            Exit For
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Fills combo with seven fixed items valued 0 to 6, then one item per query row, selects the
    ''' first and shows combo and label. The visibility lines run only if everything before them
    ''' succeeded.
    ''' </summary>
    Public Sub FillTypeCombo(ByRef combo As ComboBox, ByRef label As Label)
        Try
            Dim db As New lorreVel.DBDaten(AppGlobals.FDB)
            db.HoleDaten(ResourceStrings.LookupString(728715), True, False)

            combo.Items.Clear()
            combo.Items.Add(New AppGlobals.ComboItem(0, ResourceStrings.LookupString(587302)))
            combo.Items.Add(New AppGlobals.ComboItem(1, ResourceStrings.LookupString(728785)))
            combo.Items.Add(New AppGlobals.ComboItem(2, ResourceStrings.LookupString(728770)))
            combo.Items.Add(New AppGlobals.ComboItem(3, ResourceStrings.LookupString(728634)))
            combo.Items.Add(New AppGlobals.ComboItem(4, ResourceStrings.LookupString(728594)))
            combo.Items.Add(New AppGlobals.ComboItem(5, ResourceStrings.LookupString(728579)))
            combo.Items.Add(New AppGlobals.ComboItem(6, ResourceStrings.LookupString(3687)))

            For Each row As DataRow In db.Tabelle.Rows
                ' Row values are shifted by six so they follow the fixed entries: a value of 1
                ' becomes 7.
                Dim itemId As Integer = CInt(row(ResourceStrings.LookupString(227)).ToString()) + 6
                ' Each row's display text is a fixed prefix followed by the row's name column.
                combo.Items.Add(New AppGlobals.ComboItem(itemId, ResourceStrings.LookupString(114837) & row(ResourceStrings.LookupString(12793)).ToString()))
            Next

            combo.SelectedIndex = 0
            combo.Visible = True
            label.Visible = True
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Appends a condition to filter by the combo's selected position, not by ComboItem.Value.
    ''' Positions 0 to 6 follow the fixed items in FillTypeCombo's order, and position 0 adds
    ''' nothing.
    ''' </summary>
    Public Sub BuildFilterClause(ByVal combo As ComboBox, ByRef filter As String)
        Dim db As New lorreVel.DBDaten(AppGlobals.FDB)
        Try
            Select Case combo.SelectedIndex
                Case 0
                Case 1
                    filter = filter & ResourceStrings.LookupString(728691)
                Case 2
                    filter = filter & ResourceStrings.LookupString(728685)
                Case 3
                    filter = filter & ResourceStrings.LookupString(728665)
                Case 4
                    filter = filter & ResourceStrings.LookupString(729013)
                Case 5
                    filter = filter & ResourceStrings.LookupString(729007)
                Case 6
                    filter = filter & ResourceStrings.LookupString(728987)
                Case Else
                    Dim item As AppGlobals.ComboItem = CType(combo.Items(combo.SelectedIndex), AppGlobals.ComboItem)
                    ' The first four characters of the display text are dropped to get the name
                    ' used in the lookup.
                    Dim typeName As String = item.DisplayText.Substring(4, item.DisplayText.Length - 4)
                    Dim lookup As New lorreVel.DBDaten(AppGlobals.FDB)
                    ' Single quotes in the name are doubled before it is concatenated into the
                    ' query text, the usual escaping for quoted string literals.
                    lookup.HoleDaten(ResourceStrings.LookupString(728968) & typeName.Replace("'", "''") & ResourceStrings.LookupString(22239), True, False)
                    ' The condition uses the first column of the first returned row; if no row
                    ' comes back, the exception goes to jvErr and filter is left unchanged.
                    Dim condition As String = ResourceStrings.LookupString(729030) & lookup.Tabelle.Rows(0)(0).ToString() & ResourceStrings.LookupString(392110)
                    filter = filter & ResourceStrings.LookupString(728839) & condition
            End Select
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Module
