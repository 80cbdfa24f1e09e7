' Writes a schedule into an Excel worksheet from database rows. For each top-level row it draws a
' shaded, bordered header row, writes the row's text into the first cell and sizes the row
' according to MergeMode. Rows from a second query that belong to that header become
' ScheduleEntry2 objects in _entries, each tagged with the header's sheet row. Two further query
' groups then write a header cell per subgroup and an entry column per detail row through
' WriteHeaderCell and AddEntryColumn. The shared lists and counters are reset at the start, and
' the first failing helper or any exception ends the run with False.
Imports lorreVel

Partial Public Class clsBauzeitenExcel


#Region "Read Data"
    ''' <summary>
    ''' Returns True unless a helper reports failure or an exception is caught. An early exit leaves
    ''' everything already written to the sheet and to the lists in place.
    ''' </summary>
    Private Function WriteSchedule() As Boolean

        ' Declared outside the row loop, so in MergeMode 1 it holds the value computed for an
        ' earlier row, or 0 if none has been computed yet.
        Dim lngZeilen As Long
        ' Set first so that only the failure paths below need to change the result.
        WriteSchedule = True
        Try
            ' Resets the shared state so that a repeated call starts at _startRow with empty
            ' collections and zero counters, rather than adding to an earlier run.
            _activities.Clear()
            _entries.Clear()
            _labels.Clear()
            _currentRow2 = _startRow
            _dayCount = 0
            _rowOffset = 0
            _errorCount = 0

            Dim ObjZeile As Microsoft.Office.Interop.Excel.Range

            Dim dbV As New DBDaten(AppGlobals.FDB)
            ' Builds the query from looked-up fragments around the project id. Each result row
            ' becomes one group on the sheet.
            dbV.HoleDaten(ResourceStrings.LookupString(44594) & _projectId.ToString & ResourceStrings.LookupString(44548), True, False)

            For Each dbrV As DataRow In dbV.Tabelle.Rows
                ' The range runs from the first column to the column returned by
                ' ReadColumnHeader(_columnIndex2) on the current row, so the border and fill cover
                ' the full width of the schedule.
                ObjZeile = _worksheet.Range(ResourceStrings.LookupString(47873) & CStr(_currentRow2) & ResourceStrings.LookupString(44738) & ReadColumnHeader(_columnIndex2) & CStr(_currentRow2)) ' set the bounds of the cell range using actual index numbers
                ObjZeile.BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous, Microsoft.Office.Interop.Excel.XlBorderWeight.xlMedium, Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic, RGB(0, 0, 0))
                ObjZeile.Interior.Color = RGB(200, 200, 200)
                ObjZeile.Font.Bold = True

                ' Narrows the range back to the single first cell, which receives the group's
                ' text.
                ObjZeile = _worksheet.Range(ResourceStrings.LookupString(47873) & CStr(_currentRow2))
                ObjZeile.Value = dbrV(ResourceStrings.LookupString(9775))
                Dim nl As String = dbrV(ResourceStrings.LookupString(9775)).ToString
                ' Mode 0 merges the cells and sizes the row from the measured text. Mode 1 only
                ' sizes the row. Mode 2 merges and wraps, but passes MergeMode itself (2) to
                ' ApplyRowHeight as the line count.
                Select Case MergeMode
                    Case 0
                        ObjZeile = _worksheet.Range(ResourceStrings.LookupString(47873) & CStr(_currentRow2) & ResourceStrings.LookupString(44750) & CStr(_currentRow2))
                        ObjZeile.Merge()
                        Dim szX As Long = DocumentTools.MeasureTextWidth(nl, ObjZeile.Font.Size, ObjZeile.Font.Name, ObjZeile.Font.Bold)
                        If Not szX = -1 Then
                            ' The line count is the measured text width divided by the merged
                            ' range width, truncated, plus one. For example, text 250 wide in a
                            ' range 100 wide gives Int(2.5) + 1 = 3 lines. A measurement result of
                            ' -1 falls back to one line.
                            lngZeilen = Int(szX / CInt(ObjZeile.Width.ToString)) + 1
                        Else
                            lngZeilen = 1
                        End If
                        ObjZeile.WrapText = True
                        ApplyRowHeight(ObjZeile, lngZeilen)
                    Case 1
                        ApplyRowHeight(ObjZeile, lngZeilen)
                    Case 2
                        ObjZeile = _worksheet.Range(ResourceStrings.LookupString(47873) & CStr(_currentRow2) & ResourceStrings.LookupString(44750) & CStr(_currentRow2))
                        ObjZeile.Merge()
                        ObjZeile.WrapText = True
                        ApplyRowHeight(ObjZeile, MergeMode)

                End Select


                Dim dbB As New DBDaten(AppGlobals.FDB)
                ' Loads the entries for this group using a key taken from the group row.
                dbB.HoleDaten(ResourceStrings.LookupString(37337) & dbrV(ResourceStrings.LookupString(37166)).ToString, True, False)
                For Each dbrB As DataRow In dbB.Tabelle.Rows
                    Dim clBDaten As New ScheduleEntry2
                    ' Each entry records the sheet row of its group header before the row counter
                    ' advances below.
                    clBDaten.Row2 = _currentRow2
                    ' Dates, indent and parent are set only when both date fields are present.
                    ' Otherwise the entry is still added, with only Row2 and ItemType set.
                    If Not dbrB(ResourceStrings.LookupString(44623)) Is DBNull.Value And Not dbrB(ResourceStrings.LookupString(44981)) Is DBNull.Value Then
                        ' Date drops the time of day, so begin and end hold whole days.
                        clBDaten.Beginn = CDate(dbrB(ResourceStrings.LookupString(44623))).Date
                        clBDaten.Ende = CDate(dbrB(ResourceStrings.LookupString(44981))).Date

                        If dbrB(ResourceStrings.LookupString(44967)) Is DBNull.Value Then
                            ' A missing indent is stored as 0.
                            clBDaten.Indent = 0
                        Else
                            clBDaten.Indent = dbrB(ResourceStrings.LookupString(44967)).ToString
                        End If

                        Dim Art As Integer = dbrB(ResourceStrings.LookupString(37141)).ToString
                        clBDaten.ParentId = dbrB(ResourceStrings.LookupString(37141)).ToString

                    End If

                    clBDaten.ItemType = ResourceStrings.LookupString(37564)
                    _entries.Add(clBDaten)
                Next

                ' Moves past the header row just written, so the output that follows starts below
                ' it.
                _currentRow2 += 1

                Dim db As New DBDaten(AppGlobals.FDB)

                ' The query text embeds the DataSource of the secondary connection twice, plus a
                ' key from the group row.
                db.HoleDaten(ResourceStrings.LookupString(37147) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(38639) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(38607) & dbrV(ResourceStrings.LookupString(38464)).ToString & ResourceStrings.LookupString(38839), True, False)
                For Each dbrTok As DataRow In db.Tabelle.Rows
                    ' Any helper that returns False stops the whole run at once with False.
                    ' Nothing written so far is undone.
                    If WriteHeaderCell((dbrTok(ResourceStrings.LookupString(9679)).ToString)) = False Then
                        WriteSchedule = False
                        Exit Function
                    End If
                    Dim dbN As New DBDaten(AppGlobals.FDB)
                    ' Selects the detail rows for this subgroup by a key from the subgroup row
                    ' combined with the group key.
                    dbN.HoleDaten(ResourceStrings.LookupString(38783) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(38025) & dbrTok(ResourceStrings.LookupString(57578)).ToString & ResourceStrings.LookupString(37923) & dbrV(ResourceStrings.LookupString(38464)).ToString & ResourceStrings.LookupString(37913), True, False)
                    For Each dbrNat As DataRow In dbN.Tabelle.Rows

                        ' Nullable columns are mapped to 0 or an empty string before the call. The
                        ' columns converted with CInt have no such default, so a null there
                        ' becomes CInt("") and throws into the Catch. Non-numeric text assigned to
                        ' this Long throws in the same way.
                        Dim lngNaID As Long
                        If dbrNat(ResourceStrings.LookupString(38011)) Is DBNull.Value Then
                            lngNaID = 0
                        Else
                            lngNaID = dbrNat(ResourceStrings.LookupString(38011)).ToString
                        End If
                        Dim stNaID As String
                        If dbrNat(ResourceStrings.LookupString(37999)) Is DBNull.Value Then
                            stNaID = ""
                        Else
                            stNaID = dbrNat(ResourceStrings.LookupString(37999)).ToString
                        End If
                        Dim stNaIK As String
                        If dbrNat(ResourceStrings.LookupString(37973)) Is DBNull.Value Then
                            stNaIK = ""
                        Else
                            stNaIK = dbrNat(ResourceStrings.LookupString(37973)).ToString
                        End If
                        Dim stNaIni As String
                        If dbrNat(ResourceStrings.LookupString(37978)) Is DBNull.Value Then
                            stNaIni = ""
                        Else
                            stNaIni = dbrNat(ResourceStrings.LookupString(37978)).ToString
                        End If
                        Dim stNaBeschr As String
                        If dbrNat(ResourceStrings.LookupString(2688)) Is DBNull.Value Then
                            stNaBeschr = ""
                        Else
                            stNaBeschr = dbrNat(ResourceStrings.LookupString(2688)).ToString
                        End If

                        If AddEntryColumn(CInt(dbrNat(ResourceStrings.LookupString(37955)).ToString), dbrNat(ResourceStrings.LookupString(9488)), lngNaID, stNaID, stNaIK, stNaIni, CInt(dbrNat(ResourceStrings.LookupString(37965)).ToString), CInt(dbrNat(ResourceStrings.LookupString(57578)).ToString), stNaBeschr) = False Then
                            WriteSchedule = False
                            Exit Function
                        End If
                    Next
                Next
                ' Reuses the same DBDaten object for the second subgroup query. This query runs
                ' only after the loops above have finished with the first result.
                db.HoleDaten(ResourceStrings.LookupString(38324) & dbrV(ResourceStrings.LookupString(38464)).ToString & ResourceStrings.LookupString(39613), True, False)
                For Each dbrTaet As DataRow In db.Tabelle.Rows
                    If WriteHeaderCell((dbrTaet(ResourceStrings.LookupString(58316)).ToString)) = False Then
                        WriteSchedule = False
                        Exit Function
                    End If
                    Dim dbN As New DBDaten(AppGlobals.FDB)
                    ' Mirrors the first subgroup loop, but with different query fragments and a
                    ' different id column.
                    dbN.HoleDaten(ResourceStrings.LookupString(39540) & dbrTaet(ResourceStrings.LookupString(57578)).ToString & ResourceStrings.LookupString(37923) & dbrV(ResourceStrings.LookupString(38464)).ToString & ResourceStrings.LookupString(39738), True, False)
                    For Each dbrNat As DataRow In dbN.Tabelle.Rows


                        Dim lngNaID As Long
                        If dbrNat(ResourceStrings.LookupString(39707)) Is DBNull.Value Then
                            lngNaID = 0
                        Else
                            lngNaID = dbrNat(ResourceStrings.LookupString(39707)).ToString
                        End If
                        Dim stNaID As String
                        If dbrNat(ResourceStrings.LookupString(37999)) Is DBNull.Value Then
                            stNaID = ""
                        Else
                            stNaID = dbrNat(ResourceStrings.LookupString(37999)).ToString
                        End If
                        Dim stNaIK As String
                        If dbrNat(ResourceStrings.LookupString(37973)) Is DBNull.Value Then
                            stNaIK = ""
                        Else
                            stNaIK = dbrNat(ResourceStrings.LookupString(37973)).ToString
                        End If
                        Dim stNaIni As String
                        If dbrNat(ResourceStrings.LookupString(37978)) Is DBNull.Value Then
                            stNaIni = ""
                        Else
                            stNaIni = dbrNat(ResourceStrings.LookupString(37978)).ToString
                        End If
                        Dim stNaBeschr As String
                        If dbrNat(ResourceStrings.LookupString(2688)) Is DBNull.Value Then
                            stNaBeschr = ""
                        Else
                            stNaBeschr = dbrNat(ResourceStrings.LookupString(2688)).ToString
                        End If


                        ' Unlike the first loop, the first argument is converted directly rather
                        ' than through ToString, and the second argument comes from a different
                        ' column.
                        If AddEntryColumn(CInt(dbrNat(ResourceStrings.LookupString(37955))), dbrNat(ResourceStrings.LookupString(58912)), lngNaID, stNaID, stNaIK, stNaIni, CInt(dbrNat(ResourceStrings.LookupString(37965)).ToString), CInt(dbrNat(ResourceStrings.LookupString(57578)).ToString), stNaBeschr) = False Then
                            WriteSchedule = False
                            Exit Function
                        End If
                    Next
                Next
            Next

        Catch ex As Exception
            ' Logs the exception through clsJvErr.jvErr and reports failure to the caller instead
            ' of rethrowing.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            WriteSchedule = False

            Exit Function
        End Try

    End Function
#End Region

End Class
