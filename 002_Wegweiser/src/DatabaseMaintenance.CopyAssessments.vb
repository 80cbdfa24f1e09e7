' Copies single database records into new rows of the same table and gives each copy a name that
' does not yet exist there. Each copy routine loads the source row through a DBDaten query built
' from a looked-up SQL fragment plus the id, adds a new row, copies columns by index, then
' overrides selected columns before saving. BuildUniqueVersionName queries the table before the
' copy is saved, so the copy itself is never counted, and appends a running number between two
' marker strings. Some routines read back the id that the save assigns and use it to copy link or
' dependent rows. Every routine hands exceptions to jvErr and does not rethrow them.
Partial Module DatabaseMaintenance
    ''' <summary>
    ''' Copies one record and gives the copy fresh values in two naming columns. If the query
    ''' returns no row, nothing is written.
    ''' </summary>
    Public Sub CopyAssessmentRecord(recordId As Integer)

        Try
            Dim newRow, sourceRow As DataRow
            Dim data As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim loaded As Boolean = data.HoleDaten(ResourceStrings.LookupString(349467) + recordId.ToString, True, False)

            If data.AnzahlZeilen > 0 Then
                sourceRow = data.Tabelle.Rows(0)
                newRow = data.Tabelle.NewRow
                ' The unique name is built from the source's current value in the same column, so
                ' the copy is numbered after every existing name with that base.
                newRow(ResourceStrings.LookupString(12567)) = BuildUniqueVersionName(data, ResourceStrings.LookupString(12567), sourceRow(ResourceStrings.LookupString(12567)).ToString, False, 0, True)
                ' Column indexes 0 and 1 are not copied, so those columns keep the values the new
                ' row gets from the table.
                For col As Integer = 2 To data.Tabelle.Columns.Count - 1
                    newRow(col) = sourceRow(col)
                Next
                ' The value written into column 529040 is derived from the source's column 14417,
                ' which BuildUniqueVersionName handles with its own prefix rules.
                newRow(ResourceStrings.LookupString(529040)) = BuildUniqueVersionName(data, ResourceStrings.LookupString(14417), sourceRow(ResourceStrings.LookupString(14417)).ToString, False, 0, True)
                ' A source flag of 1 is reset to 0 in the copy, so that state is not duplicated.
                ' Any other value is copied unchanged.
                If Integer.Parse(sourceRow(ResourceStrings.LookupString(16272)).ToString) = 1 Then
                    newRow(ResourceStrings.LookupString(16272)) = 0
                End If
                data.Tabelle.Rows.Add(newRow)
                data.Speichern("", Nothing)
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Returns the id of the new record, or 0 if the user cancels, the input is invalid, the source
    ''' is missing or an error is caught. With shiftDates, it asks for a month count and moves two
    ''' date columns by that many months.
    ''' </summary>
    Public Function CreateShiftedAssessmentCopy(sourceId As Integer, Optional shiftDates As Boolean = False) As Integer

        Dim newId As Integer = 0
        Try
            Dim proceed As Boolean = True
            Dim index As Integer
            Dim months As Integer = 0

            If shiftDates Then
                ' The third argument pre-fills the input box, so pressing OK without typing
                ' submits that default.
                Dim answer As String = InputBox(ResourceStrings.LookupString(570442), ResourceStrings.LookupString(570753), ResourceStrings.LookupString(2666))
                If IsNumeric(answer) = False Then
                    MsgBox(ResourceStrings.LookupString(570863))
                    proceed = False
                Else
                    months = CInt(answer)
                End If
                If proceed Then
                    ' Zero or negative counts are rejected, so a shifted copy always lies later
                    ' than its source.
                    If months <= 0 Then
                        MsgBox(ResourceStrings.LookupString(570684))
                        proceed = False
                    End If
                End If
            End If

            If proceed Then
                Dim newRow, sourceRow As DataRow
                Dim data As New lorreVel.DBDaten(AppGlobals.FDB)

                data.HoleDaten(ResourceStrings.LookupString(320936) + sourceId.ToString, True, False)

                If data.AnzahlZeilen > 0 Then
                    sourceRow = data.Tabelle.Rows(0)
                    newRow = data.Tabelle.NewRow
                    newRow(ResourceStrings.LookupString(53036)) = BuildUniqueVersionName(data, ResourceStrings.LookupString(53036), sourceRow(ResourceStrings.LookupString(53036)).ToString, False, 0, True)
                    For col As Integer = 2 To data.Tabelle.Columns.Count - 1
                        newRow(col) = sourceRow(col)
                    Next

                    ' The Integer is converted implicitly to Boolean, so any non-zero count is
                    ' True. months stays 0 when shiftDates is False, which skips the shift.
                    If months Then
                        ' AddMonths clamps to the last valid day. For example, 31 January plus 1
                        ' month gives the end of February.
                        newRow(ResourceStrings.LookupString(81760)) = CDate(sourceRow(ResourceStrings.LookupString(81760))).AddMonths(months)
                        newRow(ResourceStrings.LookupString(81748)) = CDate(sourceRow(ResourceStrings.LookupString(81748))).AddMonths(months)
                    End If

                    data.Tabelle.Rows.Add(newRow)

                    data.Speichern("", Nothing)
                    ' The new id is read from the last row after Speichern. This depends on the
                    ' save writing the generated key back into the added row.
                    newId = Integer.Parse(data.Tabelle.Rows(data.Tabelle.Rows.Count - 1).Item(ResourceStrings.LookupString(81071)).ToString)

                    ' Link rows are copied only in the shifted-date mode. A plain copy from this
                    ' function has no links.
                    If shiftDates Then
                        Dim links As New lorreVel.DBDaten(AppGlobals.FDB)
                        Dim linkRow As DataRow
                        links.HoleDaten(ResourceStrings.LookupString(570711) + sourceId.ToString, True, False)
                        ' In VB the For upper bound is evaluated once, so rows added inside the
                        ' loop are not visited again. Only the source's original link rows are
                        ' duplicated.
                        For index = 0 To links.Tabelle.Rows.Count - 1
                            linkRow = links.Tabelle.NewRow
                            ' Each duplicated link keeps the target in column 81017 but points to
                            ' the new record id.
                            linkRow(ResourceStrings.LookupString(81071)) = newId
                            linkRow(ResourceStrings.LookupString(81017)) = links.Tabelle.Rows(index)(ResourceStrings.LookupString(81017))
                            links.Tabelle.Rows.Add(linkRow)
                        Next
                        ' All link rows are saved in one call after the loop.
                        links.Speichern("", Nothing)
                    End If
                End If
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return newId

    End Function

    ''' <summary>
    ''' Same pattern as CopyAssessmentRecord, without the flag reset. Nothing is returned, so
    ''' callers cannot learn the new id.
    ''' </summary>
    Public Sub CloneMeasureRecord(recordId As Integer)

        Try
            Dim newRow, sourceRow As DataRow
            Dim data As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim loaded As Boolean = data.HoleDaten(ResourceStrings.LookupString(469373) + recordId.ToString, True, False)

            If data.AnzahlZeilen > 0 Then
                sourceRow = data.Tabelle.Rows(0)
                newRow = data.Tabelle.NewRow
                newRow(ResourceStrings.LookupString(320148)) = BuildUniqueVersionName(data, ResourceStrings.LookupString(320148), sourceRow(ResourceStrings.LookupString(320148)).ToString, False, 0, True)
                For col As Integer = 2 To data.Tabelle.Columns.Count - 1
                    newRow(col) = sourceRow(col)
                Next
                ' Column 529040 again receives a unique value derived from the source's column
                ' 14417.
                newRow(ResourceStrings.LookupString(529040)) = BuildUniqueVersionName(data, ResourceStrings.LookupString(14417), sourceRow(ResourceStrings.LookupString(14417)).ToString, False, 0, True)
                data.Tabelle.Rows.Add(newRow)
                data.Speichern("", Nothing)
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Clones a record. The name written into column 12633 is derived from the source's column
    ''' 54404, not from 12633 itself.
    ''' </summary>
    Public Sub CloneActionRecord(recordId As Integer)

        Try
            Dim newRow, sourceRow As DataRow
            Dim data As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim loaded As Boolean = data.HoleDaten(ResourceStrings.LookupString(162347) + recordId.ToString, True, False)

            If data.AnzahlZeilen > 0 Then
                sourceRow = data.Tabelle.Rows(0)
                newRow = data.Tabelle.NewRow
                newRow(ResourceStrings.LookupString(12633)) = BuildUniqueVersionName(data, ResourceStrings.LookupString(54404), sourceRow(ResourceStrings.LookupString(54404)).ToString, False, 0, True)
                For col As Integer = 2 To data.Tabelle.Columns.Count - 1
                    newRow(col) = sourceRow(col)
                Next
                newRow(ResourceStrings.LookupString(529040)) = BuildUniqueVersionName(data, ResourceStrings.LookupString(14417), sourceRow(ResourceStrings.LookupString(14417)).ToString, False, 0, True)
                data.Tabelle.Rows.Add(newRow)
                data.Speichern("", Nothing)
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Returns the new id, or -1 if there is no source row or an error is caught. newName receives
    ''' the generated name, and clearField empties one column in the copy.
    ''' </summary>
    Public Function CopyAssessmentWithTodayDate(recordId As Integer, Optional ByRef newName As String = "", Optional clearField As Boolean = False) As Integer

        Dim newId As Integer = -1
        Try
            Dim newRow, sourceRow As DataRow
            Dim data As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim loaded As Boolean = data.HoleDaten(ResourceStrings.LookupString(572075) + recordId.ToString, True, False)

            If data.AnzahlZeilen > 0 Then
                sourceRow = data.Tabelle.Rows(0)
                newRow = data.Tabelle.NewRow
                ' Copies columns 1 through Count-3. Column 0 and the last two columns are left at
                ' the new row's defaults.
                For col As Integer = 1 To data.Tabelle.Columns.Count - 3
                    newRow(col) = sourceRow(col)
                Next
                newRow(ResourceStrings.LookupString(13887)) = BuildUniqueVersionName(data, ResourceStrings.LookupString(13887), sourceRow(ResourceStrings.LookupString(13887)).ToString, False, 0, True)
                ' The date is stored as a short-date string in the current culture, not as a Date
                ' value.
                newRow(ResourceStrings.LookupString(572146)) = Today.ToShortDateString
                ' newName is assigned before the save, so a caller can receive a name even when
                ' the save then fails and newId stays -1.
                newName = newRow(ResourceStrings.LookupString(13887)).ToString

                If clearField Then
                    newRow(ResourceStrings.LookupString(148718)) = System.DBNull.Value
                End If
                data.Tabelle.Rows.Add(newRow)
                data.Speichern("", Nothing)
                ' As in CreateShiftedAssessmentCopy, the id comes from the last row after the save
                ' has filled in column 149081.
                newId = Integer.Parse(data.Tabelle.Rows(data.Tabelle.Rows.Count - 1).Item(ResourceStrings.LookupString(149081)).ToString)
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return newId

    End Function

    ''' <summary>
    ''' Copies a record, optionally moves the copy into another group, and copies its dependent rows
    ''' so they belong to the copy. newId is -1 unless the main copy is saved and its id read.
    ''' </summary>
    Public Sub CopyAssessmentAndLinkDependents(recordId As Integer, Optional targetGroupId As Integer = -1, Optional ByRef newId As Integer = -1)

        Try
            Dim noId As Integer = -1
            ' newId is reset first, so a caller never sees a stale value when the source is
            ' missing or an exception occurs.
            newId = noId

            Dim newRow, sourceRow, dependentRow As DataRow
            Dim data As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim loaded As Boolean = data.HoleDaten(ResourceStrings.LookupString(318731) + recordId.ToString, True, False)

            If data.AnzahlZeilen > 0 Then
                Dim copiedId As Integer
                sourceRow = data.Tabelle.Rows(0)
                newRow = data.Tabelle.NewRow
                Dim dependents, dependentTarget As lorreVel.DBDaten
                For col As Integer = 2 To data.Tabelle.Columns.Count - 1
                    newRow(col) = sourceRow(col)
                Next
                ' The name is set after the column loop, so the copied value cannot overwrite it.
                newRow(ResourceStrings.LookupString(323830)) = BuildUniqueVersionName(data, ResourceStrings.LookupString(323830), sourceRow(ResourceStrings.LookupString(323830)).ToString, False, 0, True)
                ' Only values of 0 or more replace the group column. The default -1 keeps the
                ' source's group.
                If targetGroupId > -1 Then
                    newRow(ResourceStrings.LookupString(322403)) = targetGroupId
                End If
                data.Tabelle.Rows.Add(newRow)
                data.Speichern("", Nothing)
                ' Reads the id from the row at index 1. That row is the added one only when the
                ' load returned exactly one source row.
                copiedId = Integer.Parse(data.Tabelle.Rows(1).Item(ResourceStrings.LookupString(325182)).ToString)
                newId = copiedId

                dependents = New lorreVel.DBDaten(AppGlobals.FDB)
                dependentTarget = New lorreVel.DBDaten(AppGlobals.FDB)
                ' dependentTarget supplies the table the new rows are added to and saved through.
                ' Its columns must line up by index with those of dependents.
                dependentTarget.HoleDaten(ResourceStrings.LookupString(572134), True, False)
                ' Dependents are selected by the source row's value in column 571924. The query is
                ' built by concatenating that value, not by passing it as a parameter.
                dependents.HoleDaten(ResourceStrings.LookupString(572110) + sourceRow(ResourceStrings.LookupString(571924)).ToString + ResourceStrings.LookupString(571933), False, False)

                For Each dependent As DataRow In dependents.Tabelle.Rows
                    dependentRow = dependentTarget.Tabelle.NewRow
                    dependentRow(ResourceStrings.LookupString(478661)) = copiedId
                    ' Columns from index 2 on are copied by position. Column 478661 is set
                    ' explicitly just before, so that column is written twice if it lies at index
                    ' 2 or later.
                    For col As Integer = 2 To dependents.Tabelle.Columns.Count - 1
                        dependentRow(col) = dependent(col)
                    Next
                    dependentTarget.Tabelle.Rows.Add(dependentRow)
                Next
                ' One save writes all dependent rows. If the source has no dependents, it writes
                ' nothing new.
                dependentTarget.Speichern("", Nothing)
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Clones a record and uniquely names column 106064. The name is set after the loop so the
    ''' copied value is replaced.
    ''' </summary>
    Public Sub CloneSimpleRecord(recordId As Integer)

        Try
            Dim newRow, sourceRow As DataRow
            Dim data As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim loaded As Boolean = data.HoleDaten(ResourceStrings.LookupString(571916) & recordId, True, False)

            If data.AnzahlZeilen > 0 Then
                sourceRow = data.Tabelle.Rows(0)
                newRow = data.Tabelle.NewRow
                For col As Integer = 2 To data.Tabelle.Columns.Count - 1
                    newRow(col) = sourceRow(col)
                Next
                newRow(ResourceStrings.LookupString(106064)) = BuildUniqueVersionName(data, ResourceStrings.LookupString(106064), sourceRow(ResourceStrings.LookupString(106064)).ToString, False, 0, True)
                data.Tabelle.Rows.Add(newRow)
                data.Speichern("", Nothing)
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Gives the duplicate a unique name. The name is computed before DupliziereGefBU runs, so the
    ''' duplicate itself is not counted when numbering.
    ''' </summary>
    Public Sub DuplicateAssessment(recordId As Integer, Optional ByRef newId As Integer = -1)

        Dim newName As String = ""
        Try
            Dim sourceRow As DataRow
            Dim data As New lorreVel.DBDaten(AppGlobals.FDB)
            data.HoleDaten(ResourceStrings.LookupString(318806) & recordId, True, False)
            If data.AnzahlZeilen > 0 Then
                sourceRow = data.Tabelle.Rows(0)
                newName = BuildUniqueVersionName(data, ResourceStrings.LookupString(13887), sourceRow(ResourceStrings.LookupString(13887)).ToString, False, 0, True)
            End If

            ' newId is passed on ByRef. Values below 1 after this call are treated as a failed
            ' duplication.
            Gefährdungsbeurteilungen.GefGlobales.DupliziereGefBU(AppGlobals.FDB, recordId, AppGlobals.FDB, newId)

            If newId < 1 Then
                MsgBox(ResourceStrings.LookupString(571984), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Else
                data.HoleDaten(ResourceStrings.LookupString(220281) & newId, True, False)
                ' Rows(0) is the duplicate loaded by its new id. Only its name column is changed.
                data.Tabelle.Rows(0)(ResourceStrings.LookupString(13887)) = newName
                data.Speichern("", Nothing)
                data = Nothing
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Builds a name for a copy from value, adding a number between two marker strings that is one
    ''' higher than any number found on names with the same base. The result is limited to the
    ''' column's MaxLength. If value does not exist yet and no matching name carries a marker, the
    ''' base name is returned without a number. Returns an empty string if an error is caught.
    ''' </summary>
    Public Function BuildUniqueVersionName(table As lorreVel.DBDaten, columnName As String, value As String, Optional filterByParent As Boolean = False, Optional parentId As Integer = 0, Optional useMainConnection As Boolean = True) As String

        Dim result As String = ""
        Try
            Dim highestNumber As Integer = 0
            Dim parsedNumber As Integer = 0
            Dim openPos, closePos, maxLength, suffixLength As Integer
            Dim sql, existingName As String
            Dim fragment As String = ""
            Dim baseName As String
            Dim useBaseName As Boolean
            Dim lookup As lorreVel.DBDaten

            ' useMainConnection only selects which connection runs the lookup queries. The column
            ' length still comes from the table argument.
            If useMainConnection Then
                lookup = New lorreVel.DBDaten(AppGlobals.FDB)
            Else
                lookup = New lorreVel.DBDaten(AppGlobals.DataConnection)
            End If

            ' MaxLength comes from the DataTable schema, so it depends on the load having filled
            ' that column's length.
            maxLength = table.Tabelle.Columns(columnName).MaxLength
            ' The first query tests whether value itself already exists. Single quotes are doubled
            ' to keep the literal intact.
            sql = columnName + ResourceStrings.LookupString(572319) + value.Replace("'", "''") + ResourceStrings.LookupString(22239)
            If filterByParent Then
                sql += ResourceStrings.LookupString(2337)
                sql = sql + ResourceStrings.LookupString(572295) + parentId.ToString
            End If
            sql = ResourceStrings.LookupString(186556) + table.Tabelle.TableName + ResourceStrings.LookupString(77895) + sql
            lookup.HoleDaten(sql, True, False)
            ' -1 marks that value is unused. If the later loop raises nothing, the final +1 leaves
            ' 0 and the base name is returned unnumbered.
            If lookup.AnzahlZeilen = 0 Then highestNumber = -1

            ' Values longer than MaxLength-5 are cut to leave room for a suffix, and any number
            ' they carry is not stripped. Column 14417 is excluded because it gets its own base
            ' rule below.
            If value.Length > maxLength - 5 And columnName <> ResourceStrings.LookupString(14417) Then
                baseName = value.Substring(0, maxLength - 5)
                useBaseName = False
            Else
                useBaseName = True
                baseName = value
                openPos = baseName.LastIndexOf(ResourceStrings.LookupString(60405))
                ' A position greater than 0 is required, so a marker at the very start is not
                ' treated as a suffix.
                If openPos > 0 Then
                    closePos = baseName.LastIndexOf(ResourceStrings.LookupString(54824))
                    fragment = baseName.Substring(openPos + 1, closePos - openPos - 1)
                    Integer.TryParse(fragment, parsedNumber)
                    ' If the text between the markers parses to a positive number, the suffix is
                    ' dropped. For a name ending in a 3 between markers, the base is the text
                    ' before the opening marker. Otherwise the base runs up to and including the
                    ' closing marker.
                    If parsedNumber > 0 Then
                        baseName = baseName.Substring(0, openPos)
                    Else
                        baseName = baseName.Substring(0, closePos + 1)
                    End If
                End If
            End If

            If columnName = ResourceStrings.LookupString(14417) Then
                ' For column 14417 the base runs up to the first opening marker, not the last.
                If value.Contains(ResourceStrings.LookupString(60405)) Then
                    openPos = value.IndexOf(ResourceStrings.LookupString(60405))
                    baseName = value.Substring(0, openPos)
                Else
                    baseName = value
                End If
                ' For a 5-character base, a lookup on its first 4 characters runs first. Only if
                ' that finds nothing is the full 5-character base used.
                If baseName.Length = 5 Then
                    sql = columnName + ResourceStrings.LookupString(572303) + baseName.Substring(0, 4).Replace("'", "''") + ResourceStrings.LookupString(572407)
                    sql = ResourceStrings.LookupString(186556) + table.Tabelle.TableName + ResourceStrings.LookupString(77895) + sql
                    lookup.HoleDaten(sql, True, False)
                    If lookup.AnzahlZeilen = 0 Then
                        sql = columnName + ResourceStrings.LookupString(572303) + baseName.Substring(0, 5).Replace("'", "''") + ResourceStrings.LookupString(572407)
                        sql = ResourceStrings.LookupString(186556) + table.Tabelle.TableName + ResourceStrings.LookupString(77895) + sql
                        lookup.HoleDaten(sql, True, False)
                    End If
                Else
                    sql = columnName + ResourceStrings.LookupString(572303) + baseName.Replace("'", "''") + ResourceStrings.LookupString(572407)
                    sql = ResourceStrings.LookupString(186556) + table.Tabelle.TableName + ResourceStrings.LookupString(77895) + sql
                    lookup.HoleDaten(sql, True, False)
                End If
            Else
                ' Every call in this module passes filterByParent False, so the parent restriction
                ' is not added from here.
                sql = columnName + ResourceStrings.LookupString(572303) + baseName.Replace("'", "''") + ResourceStrings.LookupString(572407)
                If filterByParent Then
                    sql += ResourceStrings.LookupString(2337)
                    sql = sql + ResourceStrings.LookupString(572295) + parentId.ToString
                End If
                sql = ResourceStrings.LookupString(186556) + table.Tabelle.TableName + ResourceStrings.LookupString(77895) + sql
                lookup.HoleDaten(sql, True, False)
            End If

            ' Each matching name with an opening marker after position 0 contributes its number.
            ' TryParse sets parsedNumber to 0 for non-numeric text, so such names still lift -1 to
            ' 0 and force a suffix of at least 1.
            For Each existingRow As DataRow In lookup.Tabelle.Rows
                existingName = existingRow(columnName).ToString
                openPos = existingName.LastIndexOf(ResourceStrings.LookupString(60405))
                closePos = existingName.LastIndexOf(ResourceStrings.LookupString(54824))
                If openPos > 0 Then
                    fragment = existingName.Substring(openPos + 1, closePos - openPos - 1)
                    Integer.TryParse(fragment, parsedNumber)
                    If parsedNumber > highestNumber Then highestNumber = parsedNumber
                End If
            Next

            ' Example: existing names carry the numbers 1 and 2, so the highest is 2 and the new
            ' suffix is 3.
            highestNumber += 1
            If highestNumber = 0 Then
                fragment = baseName
            Else
                ' The suffix length counts the digits plus 2 characters for the markers. A number
                ' of 12 gives 4.
                suffixLength = highestNumber.ToString.Length + 2
                ' When the value was truncated, useBaseName is False and the full original value
                ' is cut again below, not the earlier base.
                If useBaseName Then value = baseName
                If value.Length < maxLength - suffixLength Then
                    fragment = value + ResourceStrings.LookupString(60405) + highestNumber.ToString + ResourceStrings.LookupString(54824)
                Else
                    fragment = value.Substring(0, maxLength - suffixLength) + ResourceStrings.LookupString(60405) + highestNumber.ToString + ResourceStrings.LookupString(54824)
                End If
            End If
            result = fragment

        Catch ex As Exception
            ' An error leaves result empty. Callers write that empty string into the name column.
            lorreVel.clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(572403), "", False, ResourceStrings.LookupString(29313))
        End Try

        Return result

    End Function
End Module
