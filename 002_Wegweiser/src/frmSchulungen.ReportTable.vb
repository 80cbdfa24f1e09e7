' The code fills an Excel workbook with one line per visible participant of the selected course
' and builds a table of rows, with start and end dates, for the checked grid items of the selected
' room. procExcSheet opens the target workbook and reads a settings row, the course row and the
' person table once. It then walks SessionGrid and writes each matched person into the active
' sheet, collecting persons with missing required fields into a message shown at the end.
' BuildReportTable reads the room, gets the end date from ComputePeriodEnd and compares each
' checked grid item with existing records before caching the table in _cachedTable. All of it
' reads the form's combo boxes, date pickers and grid, so these must be filled first.
Imports lorreVel.DBDaten
Imports System.Data.OleDb
Imports Basisklassen.clsDataP
Imports Microsoft.Office.Interop.Excel
Imports combit.ListLabel26
Imports System.Runtime.InteropServices
Partial Public Class frmSchulungen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True unless the target workbook cannot be opened. art picks which person fields must
    ''' be present: 1 checks three columns, 2 checks one, and any other value checks none.
    ''' </summary>
    Function procExcSheet(ByVal excelQuelle As String, excelZiel As String, art As Integer) As Boolean
        procExcSheet = True
        ' A new Excel instance is started for each call, and the Finally block quits it even when
        ' an exception escapes the main block.
        Dim XL1 As New Application
        Dim xlWB1 As Workbook
        Dim xlWSI1 As Worksheet
        Try
            ' err starts with a header text and gains one separator plus name per incomplete
            ' person. It is shown only when fehlsätze ends above zero.
            Dim err As String = ResourceStrings.LookupString(368044)
            ' row is raised before each person is written, so the first person lands on sheet row
            ' 2 and row 1 is left as it is.
            Dim row As Integer = 1
            Dim fehlsätze As Integer = 0
            Dim personDb As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim foundRows As DataRow()
            Dim courseDb As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim participantText As String = ""
            Dim participantName As String = ""
            ' The cast fails when no course is selected, and that exception ends in the outer
            ' Catch. ValidateSelections checks this case beforehand.
            Dim courseId As Integer = CType(CourseComboBox.SelectedItem, AppGlobals.ComboItem).Value
            Dim klasse As String = ""
            Dim netzwerk As String = ""
            Try
                ' On failure the message includes the path and the function result is set to
                ' False.
                xlWB1 = XL1.Workbooks.Open(excelZiel)
            Catch ex As Exception
                MsgBox(ResourceStrings.LookupString(42800) & excelZiel & ResourceStrings.LookupString(368065), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                procExcSheet = False
            End Try
            Dim settingsDb As New lorreVel.DBDaten(AppGlobals.FDB)
            ' The settings query must return at least one row, because Rows(0) is read directly.
            ' An empty result throws into the outer Catch.
            settingsDb.HoleDaten(ResourceStrings.LookupString(368207), True, False)
            Dim setting1 As String = settingsDb.Tabelle.Rows(0)(ResourceStrings.LookupString(16309)).ToString
            Dim setting2 As String = settingsDb.Tabelle.Rows(0)(ResourceStrings.LookupString(34212)).ToString
            Dim setting3 As String = settingsDb.Tabelle.Rows(0)(ResourceStrings.LookupString(367999)).ToString
            Dim setting4 As String = settingsDb.Tabelle.Rows(0)(ResourceStrings.LookupString(43215)).ToString
            Dim setting5 As String = settingsDb.Tabelle.Rows(0)(ResourceStrings.LookupString(43063)).ToString
            Dim setting6 As String = settingsDb.Tabelle.Rows(0)(ResourceStrings.LookupString(59804)).ToString
            Dim contactName As String
            ' When AlreadyResolved is set, the contact comes from the JVDB globals, and the full
            ' name is preferred when it is not empty. Otherwise the value stored in the settings
            ' row is used and is resolved against the person table further down.
            If DatabaseUpdater.AlreadyResolved = True Then
                contactName = lorreVel.JVDB.gSQLAktName
                If lorreVel.JVDB.gSQLKomplettName <> "" Then
                    contactName = lorreVel.JVDB.gSQLKomplettName
                End If
            Else
                contactName = settingsDb.Tabelle.Rows(0)(ResourceStrings.LookupString(34668)).ToString
            End If

            ' The course id is appended to the query text. The class text is built only when
            ' exactly one course row comes back, and stays empty otherwise.
            courseDb.HoleDaten(ResourceStrings.LookupString(368559) & courseId, True, False)
            If courseDb.Tabelle.Rows.Count = 1 Then
                ' klasse starts with the first course column, and each non-empty optional column
                ' is appended after a separator. netzwerk gets its text only when the second
                ' column is filled, and it then joins the third column. With the second column
                ' empty and the third holding Y, the result is the first value directly followed
                ' by Y.
                klasse = courseDb.Tabelle.Rows(0)(ResourceStrings.LookupString(369722)).ToString
                If courseDb.Tabelle.Rows(0)(ResourceStrings.LookupString(365945)).ToString <> "" Then
                    klasse &= ResourceStrings.LookupString(29612) & courseDb.Tabelle.Rows(0)(ResourceStrings.LookupString(365945)).ToString
                    netzwerk &= ResourceStrings.LookupString(23251)
                End If
                If courseDb.Tabelle.Rows(0)(ResourceStrings.LookupString(368624)).ToString <> "" Then
                    klasse &= netzwerk & courseDb.Tabelle.Rows(0)(ResourceStrings.LookupString(368624)).ToString
                End If
                If courseDb.Tabelle.Rows(0)(ResourceStrings.LookupString(365687)).ToString <> "" Then
                    klasse &= ResourceStrings.LookupString(29612) & courseDb.Tabelle.Rows(0)(ResourceStrings.LookupString(365687)).ToString
                End If
                If courseDb.Tabelle.Rows(0)(ResourceStrings.LookupString(365694)).ToString <> "" Then
                    ' The last optional part joins two course columns with LookupString(29325),
                    ' the same joiner used between a person's two name fields elsewhere.
                    klasse &= ResourceStrings.LookupString(29612) & courseDb.Tabelle.Rows(0)(ResourceStrings.LookupString(365694)).ToString & ResourceStrings.LookupString(29325) & courseDb.Tabelle.Rows(0)(ResourceStrings.LookupString(369711)).ToString
                End If
            End If
            ' All cell writes go to whichever sheet is active in the opened workbook.
            xlWSI1 = CType(xlWB1.ActiveSheet, Worksheet)
            ' The person table is loaded once, and each lookup below filters it in memory with
            ' DataTable.Select. The filter text is LookupString(273696) followed by the searched
            ' value.
            personDb.HoleDaten(ResourceStrings.LookupString(368136), True, False)
            If DatabaseUpdater.AlreadyResolved = False Then
                If contactName <> "" Then

                    ' Only a unique match replaces the stored contact with the person's two name
                    ' fields. With zero or several matches the raw value stays.
                    foundRows = personDb.Tabelle.Select(ResourceStrings.LookupString(273696) & contactName)
                    If foundRows.Count = 1 Then

                        contactName = foundRows(0)(ResourceStrings.LookupString(12600)).ToString & ResourceStrings.LookupString(29325) & foundRows(0)(ResourceStrings.LookupString(12576)).ToString
                    End If
                End If
            End If
            ' A contact of zero or one character is blanked, so such cells are written empty.
            If contactName.Length < 2 Then contactName = ""
            ' Only visible grid rows are handled, and cell 3 holds the value matched against the
            ' person table. Persons not found exactly once are skipped silently and are not
            ' counted as errors.
            For i As Integer = 0 To SessionGrid.Rows.Count - 1

                If SessionGrid.Rows(i).Visible = True Then
                    foundRows = personDb.Tabelle.Select(ResourceStrings.LookupString(273696) & SessionGrid.Rows(i).Cells(3).Value.ToString)
                    If foundRows.Count = 1 Then
                        Dim ok As Boolean = True
                        ' The art check only flags a person. Flagged persons are still written to
                        ' the sheet below.
                        Select Case art
                            Case 1
                                If foundRows(0)(ResourceStrings.LookupString(34621)) Is DBNull.Value Or foundRows(0)(ResourceStrings.LookupString(34615)) Is DBNull.Value Or foundRows(0)(ResourceStrings.LookupString(34756)) Is DBNull.Value Then
                                    ok = False
                                End If
                            Case 2
                                If foundRows(0)(ResourceStrings.LookupString(341439)) Is DBNull.Value Then
                                    ok = False
                                End If
                        End Select
                        If Not ok Then
                            fehlsätze += 1
                            err &= ResourceStrings.LookupString(29612) & foundRows(0)(ResourceStrings.LookupString(12600)).ToString & ResourceStrings.LookupString(29325) & foundRows(0)(ResourceStrings.LookupString(12576)).ToString
                        End If
                        ' row advances only for written persons, so the sheet lines have no gaps
                        ' for skipped grid rows.
                        row += 1
                        ' Each cell address is a column text from the resources with the row
                        ' number appended, so row 5 addresses that column's fifth line.
                        xlWSI1.Range(ResourceStrings.LookupString(47873) & row.ToString).Value = foundRows(0)(ResourceStrings.LookupString(341439)).ToString
                        xlWSI1.Range(ResourceStrings.LookupString(44661) & row.ToString).Value = DescriptionTextBox.Text
                        xlWSI1.Range(ResourceStrings.LookupString(44740) & row.ToString).Value = DatabaseUpdater.FormatDateAndTime(EndDateTime.Datum)
                        xlWSI1.Range(ResourceStrings.LookupString(54188) & row.ToString).Value = DatabaseUpdater.FormatDateAndTime(StartDateTime.Datum)
                        xlWSI1.Range(ResourceStrings.LookupString(44736) & row.ToString).Value = klasse
                        xlWSI1.Range(ResourceStrings.LookupString(7952) & row.ToString).Value = TrainerComboBox.Text
                        xlWSI1.Range(ResourceStrings.LookupString(7962) & row.ToString).Value = RoomComboBox.Text
                        ' The salutation column decides the texts. DBNull or the
                        ' LookupString(29327) value gives the general text with both name fields.
                        ' Two specific values get their own prefixes, with only one name field in
                        ' participantText and a prefixed full name in participantName.
                        If foundRows(0)(ResourceStrings.LookupString(347999)) Is DBNull.Value Or foundRows(0)(ResourceStrings.LookupString(347999)).ToString = ResourceStrings.LookupString(29327) Then
                            participantText = ResourceStrings.LookupString(367993) & foundRows(0)(ResourceStrings.LookupString(12600)).ToString & ResourceStrings.LookupString(29325) & foundRows(0)(ResourceStrings.LookupString(12576)).ToString
                            participantName = foundRows(0)(ResourceStrings.LookupString(12600)).ToString & ResourceStrings.LookupString(29325) & foundRows(0)(ResourceStrings.LookupString(12576)).ToString
                        Else
                            If foundRows(0)(ResourceStrings.LookupString(347999)).ToString = ResourceStrings.LookupString(108893) Then
                                participantText = ResourceStrings.LookupString(367977) & foundRows(0)(ResourceStrings.LookupString(12576)).ToString
                                participantName = ResourceStrings.LookupString(370113) & foundRows(0)(ResourceStrings.LookupString(12600)).ToString & ResourceStrings.LookupString(29325) & foundRows(0)(ResourceStrings.LookupString(12576)).ToString
                            ElseIf foundRows(0)(ResourceStrings.LookupString(347999)).ToString = ResourceStrings.LookupString(347764) Then
                                participantText = ResourceStrings.LookupString(367941) & foundRows(0)(ResourceStrings.LookupString(12576)).ToString
                                participantName = ResourceStrings.LookupString(370123) & foundRows(0)(ResourceStrings.LookupString(12600)).ToString & ResourceStrings.LookupString(29325) & foundRows(0)(ResourceStrings.LookupString(12576)).ToString
                            Else
                                ' Any other salutation gets the same text as an empty one.
                                participantText = ResourceStrings.LookupString(367993) & foundRows(0)(ResourceStrings.LookupString(12600)).ToString & ResourceStrings.LookupString(29325) & foundRows(0)(ResourceStrings.LookupString(12576)).ToString
                                participantName = foundRows(0)(ResourceStrings.LookupString(12600)).ToString & ResourceStrings.LookupString(29325) & foundRows(0)(ResourceStrings.LookupString(12576)).ToString
                            End If
                        End If
                        xlWSI1.Range(ResourceStrings.LookupString(197431) & row.ToString).Value = participantText
                        ' From here on the person's own fields are copied, followed by the contact
                        ' and the six settings, which are the same on every line.
                        xlWSI1.Range(ResourceStrings.LookupString(388687) & row.ToString).Value = foundRows(0)(ResourceStrings.LookupString(12600)).ToString
                        xlWSI1.Range(ResourceStrings.LookupString(361138) & row.ToString).Value = foundRows(0)(ResourceStrings.LookupString(12576)).ToString
                        xlWSI1.Range(ResourceStrings.LookupString(37831) & row.ToString).Value = foundRows(0)(ResourceStrings.LookupString(34615)).ToString
                        xlWSI1.Range(ResourceStrings.LookupString(361136) & row.ToString).Value = foundRows(0)(ResourceStrings.LookupString(34621)).ToString
                        xlWSI1.Range(ResourceStrings.LookupString(7964) & row.ToString).Value = foundRows(0)(ResourceStrings.LookupString(34756)).ToString
                        xlWSI1.Range(ResourceStrings.LookupString(7966) & row.ToString).Value = participantName
                        xlWSI1.Range(ResourceStrings.LookupString(361150) & row.ToString).Value = contactName
                        xlWSI1.Range(ResourceStrings.LookupString(361148) & row.ToString).Value = setting1
                        xlWSI1.Range(ResourceStrings.LookupString(361146) & row.ToString).Value = setting2
                        xlWSI1.Range(ResourceStrings.LookupString(361144) & row.ToString).Value = setting3
                        xlWSI1.Range(ResourceStrings.LookupString(177329) & row.ToString).Value = setting4
                        xlWSI1.Range(ResourceStrings.LookupString(83021) & row.ToString).Value = setting5
                        xlWSI1.Range(ResourceStrings.LookupString(331798) & row.ToString).Value = setting6
                    End If

                End If

            Next
            ' Save writes back to the excelZiel file opened above. Close and Quit then end the
            ' Excel session before any message box appears.
            xlWB1.Save()

            xlWB1.Close()
            XL1.Quit()


            ' The list of incomplete persons is shown only after Excel has been closed.
            If fehlsätze > 0 Then
                MsgBox(err, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))

            End If

        Catch ex As Exception
            ' The error handler is given the installed Office version as its third argument.
            lorreVel.clsJvErr.jvErr(ex, True, lorreVel.modShared.pfcGetOfficeVersion(2), "", False, ResourceStrings.LookupString(29313))
        Finally
            ' The references are cleared and Quit is tried again inside its own Try, so any
            ' exception from this second Quit is swallowed and does not escape the Finally.
            xlWSI1 = Nothing
            xlWB1 = Nothing
            If XL1 IsNot Nothing Then
                Try
                    XL1.Quit()
                Catch ex As Exception

                End Try
            End If
            XL1 = Nothing
        End Try
    End Function
    ''' <summary>
    ''' All three combo boxes are checked before the single message is shown, so the user sees one
    ''' message however many selections are missing.
    ''' </summary>
    Private Function ValidateSelections() As Boolean
        ValidateSelections = True

        If CourseComboBox.SelectedIndex <= -1 Then

            ValidateSelections = False

        End If
        If RoomComboBox.SelectedIndex <= -1 Then

            ValidateSelections = False
        End If
        If TrainerComboBox.SelectedIndex <= -1 Then

            ValidateSelections = False
        End If
        If ValidateSelections = False Then
            MsgBox(ResourceStrings.LookupString(361126))
        End If
    End Function
    ''' <summary>
    ''' Returns a six-column table. Rows are added only when a room is selected and ActiveCheckBox
    ''' is unchecked, otherwise the table is empty. The result is always stored in _cachedTable, and
    ''' with updateStatus the status display is told whether any rows exist.
    ''' </summary>
    Private Function BuildReportTable(ByVal updateStatus As Boolean) As System.Data.DataTable

        Dim db As New lorreVel.DBDaten(AppGlobals.FDB)
        Dim extendMode As Boolean = False
        Dim newRow As DataRow
        Dim roomId As Integer
        Dim periodEnd As Date
        Dim result As System.Data.DataTable = Nothing
        result = New System.Data.DataTable
        result.Columns.Add(ResourceStrings.LookupString(384196), Type.GetType(ResourceStrings.LookupString(204519)))
        result.Columns.Add(ResourceStrings.LookupString(384812), Type.GetType(ResourceStrings.LookupString(16149)))
        result.Columns.Add(ResourceStrings.LookupString(384798), Type.GetType(ResourceStrings.LookupString(385527)))
        result.Columns.Add(ResourceStrings.LookupString(384771), Type.GetType(ResourceStrings.LookupString(385527)))
        result.Columns.Add(ResourceStrings.LookupString(384790), Type.GetType(ResourceStrings.LookupString(16149)))
        result.Columns.Add(ResourceStrings.LookupString(377007), Type.GetType(ResourceStrings.LookupString(16149)))
        Try
            ' roomId stays 0 when no room is selected, which skips the whole block below.
            Dim roomIndex As Integer = RoomComboBox.SelectedIndex
            If roomIndex > -1 Then

                Dim roomItem As AppGlobals.ComboItem = RoomComboBox.Items(roomIndex)
                roomId = roomItem.Value
            End If
            If roomId > 0 And ActiveCheckBox.Checked = False Then
                ' extendMode is set when the room record's column equals the LookupString(23764)
                ' value. It decides how items with an existing record are handled.
                db.HoleDaten(ResourceStrings.LookupString(376981) & roomId, True, False)
                If db.Tabelle.Rows.Count > 0 Then
                    If db.Tabelle.Rows(0)(ResourceStrings.LookupString(81372)).ToString = ResourceStrings.LookupString(23764) Then
                        extendMode = True
                    End If
                End If
                ' periodEnd is the picker start plus the room's stored period, as computed by
                ' ComputePeriodEnd.
                periodEnd = ComputePeriodEnd(roomId, StartDateTime.Datum.Value)
                ' The same db object is reused, so from here Tabelle holds the existing records
                ' searched per item, not the room row.
                db.HoleDaten(ResourceStrings.LookupString(378164), True, False)
                Dim selectedIds As List(Of Integer) = New List(Of Integer)()
                Dim selectedItems As List(Of AppGlobals.ComboItem) = New List(Of AppGlobals.ComboItem)()
                For Each gridRow As DataGridViewRow In SessionGrid.Rows
                    ' A grid row qualifies when its named cell is 1, cell 1 is 1 and the row is
                    ' visible. A non-numeric value makes CInt throw, leaving the table with the
                    ' rows added so far.
                    If CInt(gridRow.Cells(ResourceStrings.LookupString(16143)).Value) = 1 And CInt(gridRow.Cells(1).Value.ToString) = 1 And gridRow.Visible = True Then
                        selectedIds.Add(CInt(gridRow.Cells(ResourceStrings.LookupString(370489)).Value))
                        Dim item As New AppGlobals.ComboItem(CInt(gridRow.Cells(ResourceStrings.LookupString(370489)).Value), gridRow.Cells(ResourceStrings.LookupString(59800)).Value.ToString)

                        selectedItems.Add(item)
                    End If
                Next
                If selectedItems.Count > 0 Then

                    For Each entry As AppGlobals.ComboItem In selectedItems

                        Dim art1 As String = entry.Value.ToString
                        Dim art2 As String = entry.DisplayText

                        ' The existing record is looked up by item id and room id together.
                        Dim found() As DataRow = db.Tabelle.Select(ResourceStrings.LookupString(81218) & art1 & ResourceStrings.LookupString(360966) & roomId)
                        ' With no existing record, the row gets the LookupString(200946) status,
                        ' the picker start and periodEnd.
                        If found.Count = 0 Then
                            newRow = result.NewRow
                            newRow(ResourceStrings.LookupString(384790)) = ResourceStrings.LookupString(200946)
                            newRow(ResourceStrings.LookupString(384196)) = art1.ToString
                            newRow(ResourceStrings.LookupString(384812)) = art2
                            newRow(ResourceStrings.LookupString(377007)) = roomId.ToString
                            newRow(ResourceStrings.LookupString(384798)) = StartDateTime.Datum.Value.ToShortDateString()
                            newRow(ResourceStrings.LookupString(384771)) = periodEnd.ToShortDateString
                            result.Rows.Add(newRow)
                        Else
                            ' An existing record may lack a start or an end date, and the flags
                            ' record which of the two is empty.
                            Dim hasStart As Boolean = True
                            Dim hasEnd As Boolean = True
                            If found(0)(ResourceStrings.LookupString(81126)).ToString = "" Then
                                hasStart = False
                            End If
                            If found(0)(ResourceStrings.LookupString(81025)).ToString = "" Then
                                hasEnd = False

                            End If
                            newRow = result.NewRow
                            newRow(ResourceStrings.LookupString(384790)) = ResourceStrings.LookupString(201582)
                            newRow(ResourceStrings.LookupString(384196)) = art1.ToString
                            newRow(ResourceStrings.LookupString(384812)) = art2
                            newRow(ResourceStrings.LookupString(377007)) = roomId.ToString
                            ' The start date is taken from the record when it has one, otherwise
                            ' from the picker.
                            If hasStart = False Then
                                newRow(ResourceStrings.LookupString(384798)) = CDate(StartDateTime.Datum.Value.ToShortDateString())
                            Else
                                newRow(ResourceStrings.LookupString(384798)) = CDate(found(0)(ResourceStrings.LookupString(81126))).ToShortDateString()
                            End If
                            ' In extend mode a missing end becomes periodEnd. A record end earlier
                            ' than periodEnd is replaced by periodEnd and the row is kept. A
                            ' record end on or after periodEnd skips the item through weiter, so
                            ' no row is added.
                            If extendMode = True Then
                                If hasEnd = False Then
                                    newRow(ResourceStrings.LookupString(384771)) = periodEnd.ToShortDateString()
                                Else
                                    newRow(ResourceStrings.LookupString(384771)) = CDate(found(0)(ResourceStrings.LookupString(81025))).ToShortDateString()
                                    ' CompareTo returns -1 only for an earlier date. periodEnd is
                                    ' cut to its date part through the short-date round trip
                                    ' before comparing.
                                    If CDate(found(0)(ResourceStrings.LookupString(81025))).CompareTo(CDate(periodEnd.ToShortDateString)) = -1 Then
                                        newRow(ResourceStrings.LookupString(384771)) = periodEnd.ToShortDateString
                                    Else
                                        GoTo weiter
                                    End If

                                End If
                            Else
                                ' Outside extend mode, an item whose record has a start is kept
                                ' only when the picker start is earlier than that stored start.
                                ' Kept rows leave the end column unset.
                                If hasStart = True Then

                                    If CDate(StartDateTime.Datum.Value.ToShortDateString).CompareTo(CDate(found(0)(ResourceStrings.LookupString(81126)))) <> -1 Then
                                        Continue For
                                    End If
                                End If
                            End If
                            result.Rows.Add(newRow)


                        End If
' The label sits at the end of the loop body, so jumping here moves on to the next item just like
' Continue For.
weiter:
                    Next
                End If

            End If

        Catch ex As Exception
            ' After an error the table is still returned, holding only the rows added before it.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try
        If updateStatus = True Then
            If result.Rows.Count > 0 Then
                UpdateStatusDisplay(True)
            Else
                UpdateStatusDisplay(False)
            End If
        End If

        ' The cached copy is the same table object that is returned.
        _cachedTable = result
        Return _cachedTable
    End Function
    ''' <summary>
    ''' Converts the stored period of itemId from years and months into months and adds it to
    ''' startDate. One day is taken off when the period is positive. For example, 1 year and 6
    ''' months gives 18 months, so the result is startDate plus 18 months minus one day. The end is
    ''' also kept in _expiryDate.
    ''' </summary>
    Private Function ComputePeriodEnd(ByVal itemId As Integer, startDate As Date) As Date
        ' The start date is the default result, returned when no period row exists or when parsing
        ' fails.
        ComputePeriodEnd = startDate
        Try
            Dim db As New lorreVel.DBDaten(AppGlobals.FDB)
            db.HoleDaten(ResourceStrings.LookupString(349467) & itemId, True, False)
            If db.Tabelle.Rows.Count > 0 Then
                Dim periodRow As DataRow = db.Tabelle.Rows(0)
                Dim years As Integer

                ' A DBNull years or months value counts as 0, and a non-numeric value throws into
                ' the Catch, leaving the default result.
                If periodRow(ResourceStrings.LookupString(16382)) Is DBNull.Value Then
                    years = 0
                Else
                    years = Integer.Parse(periodRow(ResourceStrings.LookupString(16382)).ToString)
                End If
                Dim months As Integer
                If periodRow(ResourceStrings.LookupString(16367)) Is DBNull.Value Then
                    months = 0
                Else
                    months = Integer.Parse(periodRow(ResourceStrings.LookupString(16367)).ToString)
                End If

                months = years * 12 + months
                ' DateAdd with a month interval keeps the day where possible and otherwise falls
                ' back to the month's last day. Day 31 plus one month therefore lands on day 30 of
                ' a 30-day month.
                _expiryDate = DateAdd(DateInterval.Month, months, startDate)
                ' A zero total leaves the end equal to the start, without the one-day reduction.
                If months > 0 Then _expiryDate = _expiryDate.AddDays(-1)

                ComputePeriodEnd = _expiryDate
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function
End Class
