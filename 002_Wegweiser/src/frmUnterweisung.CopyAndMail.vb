' Builds outputs from the current record on this form: a copy of the record in a second instance
' of the form, a single string of participant fields plus message text that is handed to the
' shell, and an Excel workbook filled with one row per participant. The string builder and the
' Excel export walk the same visible rows of EntriesGrid, take the value in column index 3 of each
' row and look it up in the table that dbY loads. Both also read SecondaryInputTextBox, the two
' date pickers, the combo boxes and ActiveCheckBox. OpenMailContent depends on procMailContent
' returning an empty string whenever nothing usable was collected.
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop
Imports System.Drawing
Imports lorreVel

Partial Public Class frmUnterweisung
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Requires a non-empty NameTextBox. It then calls Speichern before creating the second
    ''' instance, so any save happens before that instance receives the same ObjID, ObjAction, OrgId
    ''' and Mode.
    ''' </summary>
    Private Sub SaveAndOpenCopy(sender As Object, e As System.EventArgs) Handles OkButton.Click

        'Kopieren

        Try

            ' An empty name stops here with an information box, before anything is saved or
            ' opened.
            If CType(Me.NameTextBox.Text, String) = "" Then

                MsgBox(ResourceStrings.LookupString(366967), MsgBoxStyle.Information, ResourceStrings.LookupString(463488))
                Exit Sub

            End If

            Call Speichern()

            Dim Neu As New frmUnterweisung
            Neu.ObjID = Me.ObjID
            Neu.ObjAction = Me.ObjAction
            Neu.OrgId = Me.OrgId
            Neu.Mode = Me.Mode
            ' doCopy is set and OkButton is hidden before ShowDialog. Because this handler is
            ' bound to OkButton.Click, the copy dialog cannot start a further copy of itself.
            Neu.doCopy = True
            Neu.OkButton.Visible = False
            ' The confirmation appears only when the copy dialog closes with OK. Dispose is called
            ' explicitly because a form shown with ShowDialog is not disposed when it closes.
            If Neu.ShowDialog = Windows.Forms.DialogResult.OK Then

                MsgBox(ResourceStrings.LookupString(463594), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))

            End If
            Neu.Dispose()

        Catch ex As Exception
            ' Any exception from the check, the save or the copy dialog is passed to
            ' clsJvErr.jvErr with the same arguments the other handlers here use.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Turns the loaded record into a new one. It derives a unique text for SecondaryInputTextBox,
    ''' clears ObjID, switches to view mode 2, and moves both dates forward by the number of months
    ''' in NameTextBox.
    ''' </summary>
    Private Sub LoadAndShiftDates()

        'Pause Verlaengern

        Try

            ' The caption position is captured before SetViewMode runs and is written back 5
            ' pixels higher afterwards, for example Y 20 becomes 15.
            Dim p As New Point
            p = Me.CaptionLabel.Location
            Dim dbUW As New DBDaten(AppGlobals.FDB)

            ' The query is a resource text with ObjID appended, so it must run before ObjID is
            ' cleared. BuildUniqueVersionName is only called when rows came back; otherwise the
            ' current text stays.
            dbUW.HoleDaten(ResourceStrings.LookupString(320936) + Me.ObjID.ToString, True, False)

            If dbUW.AnzahlZeilen > 0 Then
                Me.SecondaryInputTextBox.Text = DatabaseMaintenance.BuildUniqueVersionName(dbUW, ResourceStrings.LookupString(53036), Me.SecondaryInputTextBox.Text, False, 0, True)
            End If

            ' Once ObjID is cleared the form no longer points at the source record, so a later
            ' save acts on a new record.
            Me.ObjID = Nothing
            p.Y -= 5
            Me.CaptionLabel.Location = p
            Call AppGlobals.SetViewMode(2, Me)
            Me.Text = ResourceStrings.LookupString(463488)
            Me.ParticipantCountLabel.Visible = True
            Me.OptionCheckBox.Enabled = False
            Me.OptionCheckBox.Checked = False

            ' A date is only shifted when it holds a value. AddMonths keeps the day where possible
            ' and otherwise clamps it, so the 31st shifted into a 30-day month lands on the 30th.
            ' CInt rounds half to even, so "2.5" adds 2 months and "3.5" adds 4. Text that cannot
            ' be converted throws and ends in the Catch, which skips the remaining steps.
            If Not IsDBNull(Me.EndDateTimePicker.Datum.Value) Then
                Me.EndDateTimePicker.Datum.Value = Me.EndDateTimePicker.Datum.Value.AddMonths(CInt(Me.NameTextBox.Text))
            End If
            If Not IsDBNull(Me.StartDateTimePicker.Datum.Value) Then
                Me.StartDateTimePicker.Datum.Value = Me.StartDateTimePicker.Datum.Value.AddMonths(CInt(Me.NameTextBox.Text))
            End If

            ' Flags the dialog as changed so the shifted values count as unsaved edits.
            Me.DialogButtons.HasChanged = True

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Empty text is accepted. Text that IsNumeric rejects is reported, cleared and refocused, so
    ''' the user has to enter it again.
    ''' </summary>
    Private Sub ValidateNumericInput(sender As Object, e As System.EventArgs)

        If CType(Me.NameTextBox.Text, String) <> "" Then

            If Not IsNumeric(Me.NameTextBox.Text) Then

                MsgBox(ResourceStrings.LookupString(368301))
                Me.NameTextBox.Text = ""
                Me.NameTextBox.Focus()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Shared change handler that only raises the unsaved-changes flag on DialogButtons.
    ''' </summary>
    Private Sub MarkChanged(sender As Object, e As System.EventArgs)

        Me.DialogButtons.HasChanged = True

    End Sub

    ''' <summary>
    ''' Shows a fixed information box and changes no state.
    ''' </summary>
    Private Sub ShowInfoMessage2(sender As Object, e As System.EventArgs) Handles AcknowledgeButton.Click

        '"Quittieren" nicht mehr, sondern sinnvolle MELDUNG
        MsgBox(ResourceStrings.LookupString(34507), MsgBoxStyle.OkOnly, ResourceStrings.LookupString(18121))
        Exit Sub

    End Sub

    ''' <summary>
    ''' The string from procMailContent is passed to Process.Start only when it is longer than 10
    ''' characters. procMailContent returns an empty string when no value was found or an error
    ''' occurred, so in those cases nothing is started.
    ''' </summary>
    Private Sub OpenMailContent()

        Try

            Dim db As String = Me.procMailContent

            If db.Length > 10 Then
                Process.Start(db)
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Starts from a resource prefix and appends field 341439 of each visible participant that
    ''' matches exactly one table row. The first value is appended without a separator and later
    ''' ones are preceded by resource 22790. A body built from the form fields follows, and the
    ''' whole text then goes through one global Replace.
    ''' </summary>
    Public Function procMailContent() As String

        Dim db As String = ResourceStrings.LookupString(368370)

        Try

            Dim add10 As String = ResourceStrings.LookupString(368356)
            ' leer counts participants without a value in field 341439. leerzaehler starts at 1
            ' and rises once per appended value. Example: three matched rows with one empty field
            ' give leer = 1 and leerzaehler = 3.
            Dim leer As Integer = 0
            Dim leerzaehler As Integer = 1

            Dim dbY As New DBDaten(AppGlobals.FDB) 'AktenSichten
            Dim foundRows() As DataRow
            Dim ul1 As String = ""
            Dim awAs As String = ""
            Dim awAp As String = ""
            Dim apZ As String = ResourceStrings.LookupString(368133)
            dbY.HoleDaten(ResourceStrings.LookupString(368136), True, False) 'AktenSichten

            For i As Integer = 0 To Me.EntriesGrid.Rows.Count - 1

                'zu Beginn aktive Benutzer verwenden

                If Me.EntriesGrid.Rows(i).Visible = True Then

                    ' The column-3 cell text is appended to a filter prefix and run against dbY's
                    ' table. Zero or several matches skip the row without any report.
                    foundRows = dbY.Tabelle.Select(ResourceStrings.LookupString(273696) & Me.EntriesGrid.Rows(i).Cells(3).Value.ToString)

                    If foundRows.Count = 1 Then

                        Dim addA As Boolean = True

                        If foundRows(0)(ResourceStrings.LookupString(341439)) Is DBNull.Value Then
                            addA = False
                        Else
                            ' leerzaehler still being 1 means no value has been appended yet, so
                            ' this value gets no leading separator.
                            If leerzaehler = 1 Then
                                db = db & foundRows(0)(ResourceStrings.LookupString(341439)).ToString
                            Else
                                db = db & ResourceStrings.LookupString(22790) & foundRows(0)(ResourceStrings.LookupString(341439)).ToString
                            End If

                        End If

                        If addA = False Then
                            leer += 1
                            ' Skipped participants are listed in add10 by the two name fields
                            ' joined with resource 29325. The list is shown only after the loop.
                            add10 = add10 & ResourceStrings.LookupString(29612) & foundRows(0)(ResourceStrings.LookupString(12600)).ToString & ResourceStrings.LookupString(29325) & foundRows(0)(ResourceStrings.LookupString(12576)).ToString
                        Else
                            leerzaehler += 1
                        End If

                    End If


                End If

            Next

            ' uzl is chosen by ActiveCheckBox and is inserted into the message texts, including
            ' the body below and the prompt in ValidateSelections.
            Dim uzl As String = ResourceStrings.LookupString(80151)
            If Me.ActiveCheckBox.Checked Then
                uzl = ResourceStrings.LookupString(297463)
            End If

            db &= ResourceStrings.LookupString(463417) & uzl & ResourceStrings.LookupString(463377) & Me.SecondaryInputTextBox.Text & ResourceStrings.LookupString(22239)

            'NameGesp, System 

            Dim dbNG As New DBDaten(AppGlobals.FDB)
            Dim dbSY As New DBDaten(AppGlobals.FDB)
            Dim awGesp As System.String = ""

            dbNG.HoleDaten(ResourceStrings.LookupString(368207), True, False) 'System
            ' When AlreadyResolved is set, awGesp comes from gSQLAktName, and gSQLKomplettName
            ' overrides it if that is non-empty. Otherwise awGesp is taken from the first row of
            ' the System query and resolved below.
            If DatabaseUpdater.AlreadyResolved = True Then

                awGesp = JVDB.gSQLAktName
                If JVDB.gSQLKomplettName <> "" Then
                    awGesp = JVDB.gSQLKomplettName
                End If

            Else
                awGesp = dbNG.Tabelle.Rows(0)(ResourceStrings.LookupString(34668)).ToString
            End If

            ' dbY is loaded again with the same query before the second lookup, which replaces
            ' awGesp with the joined name fields only when exactly one row matches.
            dbY.HoleDaten(ResourceStrings.LookupString(368136), True, False)

            If DatabaseUpdater.AlreadyResolved = False Then

                If awGesp <> "" Then

                    foundRows = dbY.Tabelle.Select(ResourceStrings.LookupString(273696) & awGesp)

                    If foundRows.Count = 1 Then
                        awGesp = foundRows(0)(ResourceStrings.LookupString(12600)).ToString & ResourceStrings.LookupString(29325) & foundRows(0)(ResourceStrings.LookupString(12576)).ToString
                    End If

                End If

            End If

            ' A result shorter than two characters is dropped, so a single-character value becomes
            ' an empty string.
            If awGesp.Length < 2 Then
                awGesp = ""
            End If

            ' The text around the title depends on whether TitleTextBox is empty. Only the
            ' non-empty variant inserts the title.
            If Me.TitleTextBox.Text = "" Then
                ul1 = ResourceStrings.LookupString(463390) & uzl & ResourceStrings.LookupString(463360)
            Else
                ul1 = ResourceStrings.LookupString(463476) & uzl & ResourceStrings.LookupString(463483) & Me.TitleTextBox.Text & ResourceStrings.LookupString(22237)
            End If

            ' apZ separates the blocks of the body, and doubled apZ values separate larger
            ' sections. The dates are formatted by FormatDateAndTime in end-then-start order.
            db &= ResourceStrings.LookupString(368613) & apZ & ResourceStrings.LookupString(463460) & uzl & ResourceStrings.LookupString(463377) & Me.SecondaryInputTextBox.Text & ResourceStrings.LookupString(368401) & apZ & ResourceStrings.LookupString(463436) & uzl & ResourceStrings.LookupString(463794) & uzl & ResourceStrings.LookupString(463783) & Me.ModeComboBox.Text & ResourceStrings.LookupString(295962) & apZ & ResourceStrings.LookupString(463787) & uzl & ResourceStrings.LookupString(463766) & DatabaseUpdater.FormatDateAndTime(Me.EndDateTimePicker.Datum) & ResourceStrings.LookupString(368455) & DatabaseUpdater.FormatDateAndTime(Me.StartDateTimePicker.Datum) & ResourceStrings.LookupString(22237) & apZ & apZ & ul1 & apZ & apZ & ResourceStrings.LookupString(463769) & Me.CategoryComboBox.Text & ResourceStrings.LookupString(22237) & apZ & apZ & ResourceStrings.LookupString(463871) & apZ & apZ & ResourceStrings.LookupString(367670) & apZ & awGesp

            ' This runs after all appends, so every occurrence of resource 29325 is replaced, in
            ' the participant values as well as in the body.
            db = db.Replace(ResourceStrings.LookupString(29325), ResourceStrings.LookupString(252535))

            ' leerzaehler below 2 means no value was appended, so the user is told and an empty
            ' string is returned. Otherwise the list of skipped participants is shown if there is
            ' one.
            If leerzaehler < 2 Then
                MsgBox(ResourceStrings.LookupString(367660), MsgBoxStyle.Information, ResourceStrings.LookupString(462))
                db = ""
            Else

                If leer > 0 Then
                    MsgBox(add10, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                End If

            End If


        Catch ex As Exception
            ' On any exception the error is logged together with the Office version value, and an
            ' empty string is returned.
            clsJvErr.jvErr(ex, True, modShared.pfcGetOfficeVersion(2), "", False, ResourceStrings.LookupString(29313))
            db = ""
        Finally

        End Try

        Return db

    End Function

    ''' <summary>
    ''' Checks for Office, opens excelZiel and writes one sheet row per visible participant that
    ''' matches exactly one table row. It returns False only when the Office check fails or the
    ''' workbook cannot be opened. The art value only decides which missing fields are reported; it
    ''' never prevents a row from being written.
    ''' </summary>
    Public Function procExcSheet(excelQuelle As String, excelZiel As String, art As Integer) As Boolean

        'art 1 = Namen mit Semikola
        'Art 2 = PersNr mit Semikola
        'Art 3 = Namen

        If modShared.pfcChkMsOffice(ResourceStrings.LookupString(42733), True) <> 0 Then
            Return False
        End If

        ' The return value is set to True before any work. Later exceptions are caught below and
        ' do not change it.
        procExcSheet = True

        Dim xlsArt As Microsoft.Office.Interop.Excel.Application
        xlsArt = New Microsoft.Office.Interop.Excel.Application

        Dim xlsWb As Microsoft.Office.Interop.Excel.Workbook
        Dim sheet As Microsoft.Office.Interop.Excel.Worksheet

        Try

            Dim add10 As String = ResourceStrings.LookupString(368044)
            Dim leer As Integer = 0
            Dim leerzaehler As Integer = 1

            Dim dbY As New DBDaten(AppGlobals.FDB) 'AktenSichten
            Dim foundRows() As DataRow
            Dim ul1 As String = ""
            Dim awAs As String = ""
            Dim awAp As String = ResourceStrings.LookupString(463651)

            Dim uzl As String = ResourceStrings.LookupString(80151)
            If Me.ActiveCheckBox.Checked Then
                uzl = ResourceStrings.LookupString(297463)
            End If

            Try
                ' If the workbook cannot be opened, the path is shown and False is returned. The
                ' outer Finally still runs, so Excel is quit in this case as well.
                xlsWb = xlsArt.Workbooks.Open(excelZiel)

            Catch ex As Exception
                MsgBox(ResourceStrings.LookupString(42800) & excelZiel & ResourceStrings.LookupString(368065), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Return False
            End Try


            Dim dbNG As New DBDaten(AppGlobals.FDB)
            dbNG.HoleDaten(ResourceStrings.LookupString(368207), True, False) 'System
            ' These fields come from the first row of the System query, are read once, and are
            ' repeated in every participant row.
            Dim awBez As String = dbNG.Tabelle.Rows(0)(ResourceStrings.LookupString(16309)).ToString
            Dim awVnr As String = dbNG.Tabelle.Rows(0)(ResourceStrings.LookupString(34212)).ToString
            Dim awVzk As String = dbNG.Tabelle.Rows(0)(ResourceStrings.LookupString(367999)).ToString
            Dim awZus1 As String = dbNG.Tabelle.Rows(0)(ResourceStrings.LookupString(43215)).ToString
            Dim awZus2 As String = dbNG.Tabelle.Rows(0)(ResourceStrings.LookupString(43063)).ToString
            Dim awZus3 As String = dbNG.Tabelle.Rows(0)(ResourceStrings.LookupString(59804)).ToString
            ' awAp keeps its resource default unless a title has been entered.
            If Me.TitleTextBox.Text <> "" Then
                awAp = Me.TitleTextBox.Text
            End If

            Dim awGesp As String

            If DatabaseUpdater.AlreadyResolved Then

                awGesp = JVDB.gSQLAktName
                If JVDB.gSQLKomplettName <> "" Then
                    awGesp = JVDB.gSQLKomplettName
                End If

            Else

                awGesp = dbNG.Tabelle.Rows(0)(ResourceStrings.LookupString(34668)).ToString

            End If

            sheet = xlsWb.ActiveSheet

            dbY.HoleDaten(ResourceStrings.LookupString(368136), True, False) 'AktenSichten

            If DatabaseUpdater.AlreadyResolved = False Then

                If awGesp <> "" Then

                    foundRows = dbY.Tabelle.Select(ResourceStrings.LookupString(273696) & awGesp)

                    If foundRows.Count = 1 Then
                        awGesp = foundRows(0)(ResourceStrings.LookupString(12600)).ToString & ResourceStrings.LookupString(29325) & foundRows(0)(ResourceStrings.LookupString(12576)).ToString
                    End If

                End If

            End If

            If awGesp.Length < 2 Then
                awGesp = ""
            End If

            For i As Integer = 0 To Me.EntriesGrid.Rows.Count - 1

                'zu Beginn aktive Benutzer verwenden

                If Me.EntriesGrid.Rows(i).Visible = True Then

                    foundRows = dbY.Tabelle.Select(ResourceStrings.LookupString(273696) & Me.EntriesGrid.Rows(i).Cells(3).Value.ToString)

                    If foundRows.Count = 1 Then

                        Dim addA As Boolean = True

                        ' art 1 requires three fields to be non-null and art 2 requires field
                        ' 341439. Any other art value flags nothing.
                        Select Case art
                            Case 1 'MA mit Kürzel Li. Excel
                                If foundRows(0)(ResourceStrings.LookupString(34621)) Is DBNull.Value Or foundRows(0)(ResourceStrings.LookupString(34615)) Is DBNull.Value Or foundRows(0)(ResourceStrings.LookupString(34756)) Is DBNull.Value Then
                                    addA = False
                                End If
                            Case 2
                                If foundRows(0)(ResourceStrings.LookupString(341439)) Is DBNull.Value Then
                                    addA = False
                                End If

                        End Select

                        If addA = False Then
                            leer += 1
                            add10 = add10 & ResourceStrings.LookupString(29612) & foundRows(0)(ResourceStrings.LookupString(12600)).ToString & ResourceStrings.LookupString(29325) & foundRows(0)(ResourceStrings.LookupString(12576)).ToString
                        End If

                        ' leerzaehler is increased before writing, so the first participant goes
                        ' to row 2 and row 1 stays untouched. The third matched participant lands
                        ' in row 4. Each cell address is a resource column prefix followed by this
                        ' row number.
                        leerzaehler += 1

                        ' A null field is written as an empty cell, because DBNull.ToString
                        ' returns an empty string.
                        sheet.Range(ResourceStrings.LookupString(47873) & leerzaehler.ToString).Value = foundRows(0)(ResourceStrings.LookupString(341439)).ToString
                        sheet.Range(ResourceStrings.LookupString(44661) & leerzaehler.ToString).Value = Me.SecondaryInputTextBox.Text
                        sheet.Range(ResourceStrings.LookupString(44740) & leerzaehler.ToString).Value = DatabaseUpdater.FormatDateAndTime(Me.EndDateTimePicker.Datum)
                        sheet.Range(ResourceStrings.LookupString(54188) & leerzaehler.ToString).Value = DatabaseUpdater.FormatDateAndTime(Me.StartDateTimePicker.Datum)
                        sheet.Range(ResourceStrings.LookupString(44736) & leerzaehler.ToString).Value = awAp
                        sheet.Range(ResourceStrings.LookupString(7952) & leerzaehler.ToString).Value = Me.CategoryComboBox.Text
                        sheet.Range(ResourceStrings.LookupString(7962) & leerzaehler.ToString).Value = Me.ModeComboBox.Text

                        ' The salutation depends on this field. An empty field or the 29327 value
                        ' gives the plain form, and 108893 and 347764 give the other two. Any
                        ' other value leaves awAs and ul1 empty for this participant.
                        awAs = ""
                        ' Both values are reset for each participant so that a value from the
                        ' previous row is not carried into this row.
                        ul1 = ""
                        If foundRows(0)(ResourceStrings.LookupString(347999)) Is DBNull.Value Or foundRows(0)(ResourceStrings.LookupString(347999)).ToString = ResourceStrings.LookupString(29327) Then
                            awAs = ResourceStrings.LookupString(367993) & foundRows(0)(ResourceStrings.LookupString(12600)).ToString & ResourceStrings.LookupString(29325) & foundRows(0)(ResourceStrings.LookupString(12576)).ToString
                            ul1 = foundRows(0)(ResourceStrings.LookupString(12600)).ToString & ResourceStrings.LookupString(29325) & foundRows(0)(ResourceStrings.LookupString(12576)).ToString
                        ElseIf foundRows(0)(ResourceStrings.LookupString(347999)).ToString = ResourceStrings.LookupString(108893) Then
                            awAs = ResourceStrings.LookupString(367977) & foundRows(0)(ResourceStrings.LookupString(12576)).ToString
                            ul1 = ResourceStrings.LookupString(370113) & foundRows(0)(ResourceStrings.LookupString(12600)).ToString & ResourceStrings.LookupString(29325) & foundRows(0)(ResourceStrings.LookupString(12576)).ToString

                        ElseIf foundRows(0)(ResourceStrings.LookupString(347999)).ToString = ResourceStrings.LookupString(347764) Then
                            awAs = ResourceStrings.LookupString(367941) & foundRows(0)(ResourceStrings.LookupString(12576)).ToString
                            ul1 = ResourceStrings.LookupString(370123) & foundRows(0)(ResourceStrings.LookupString(12600)).ToString & ResourceStrings.LookupString(29325) & foundRows(0)(ResourceStrings.LookupString(12576)).ToString

                        End If

                        sheet.Range(ResourceStrings.LookupString(197431) & leerzaehler.ToString).Value = awAs
                        sheet.Range(ResourceStrings.LookupString(388687) & leerzaehler.ToString).Value = foundRows(0)(ResourceStrings.LookupString(12600)).ToString
                        sheet.Range(ResourceStrings.LookupString(361138) & leerzaehler.ToString).Value = foundRows(0)(ResourceStrings.LookupString(12576)).ToString
                        sheet.Range(ResourceStrings.LookupString(37831) & leerzaehler.ToString).Value = foundRows(0)(ResourceStrings.LookupString(34615)).ToString
                        sheet.Range(ResourceStrings.LookupString(361136) & leerzaehler.ToString).Value = foundRows(0)(ResourceStrings.LookupString(34621)).ToString
                        sheet.Range(ResourceStrings.LookupString(7964) & leerzaehler.ToString).Value = foundRows(0)(ResourceStrings.LookupString(34756)).ToString
                        sheet.Range(ResourceStrings.LookupString(7966) & leerzaehler.ToString).Value = ul1
                        sheet.Range(ResourceStrings.LookupString(361150) & leerzaehler.ToString).Value = awGesp
                        sheet.Range(ResourceStrings.LookupString(361148) & leerzaehler.ToString).Value = awBez
                        sheet.Range(ResourceStrings.LookupString(361146) & leerzaehler.ToString).Value = awVnr
                        sheet.Range(ResourceStrings.LookupString(361144) & leerzaehler.ToString).Value = awVzk
                        sheet.Range(ResourceStrings.LookupString(177329) & leerzaehler.ToString).Value = awZus1
                        sheet.Range(ResourceStrings.LookupString(83021) & leerzaehler.ToString).Value = awZus2
                        sheet.Range(ResourceStrings.LookupString(331798) & leerzaehler.ToString).Value = awZus3
                        sheet.Range(ResourceStrings.LookupString(463632) & leerzaehler.ToString).Value = uzl

                    End If

                End If

            Next

            ' On the normal path the workbook is saved and closed and Excel is quit. The Finally
            ' block then releases the references and calls Quit again inside a try with an empty
            ' catch, so Excel is also asked to exit after an exception.
            xlsWb.Save()
            xlsWb.Close()
            xlsArt.Quit()

            ' The report of incomplete participants appears only after the workbook has been saved
            ' and closed.
            If leer > 0 Then
                MsgBox(add10, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            End If

        Catch ex As Exception
            ' Errors are logged with the Office version value. The function still returns the True
            ' that was set earlier.
            clsJvErr.jvErr(ex, True, modShared.pfcGetOfficeVersion(2), "", False, ResourceStrings.LookupString(29313))
        Finally

            sheet = Nothing
            xlsWb = Nothing

            If xlsArt Is Nothing = False Then

                Try
                    xlsArt.Quit()
                Catch ex As Exception
                End Try

            End If

            xlsArt = Nothing


        End Try

    End Function

    ''' <summary>
    ''' Both combo boxes need a selection. A single message covers either one missing, and its text
    ''' includes the uzl variant chosen by ActiveCheckBox.
    ''' </summary>
    Private Function ValidateSelections() As Boolean

        Dim ok As Boolean = True

        If Me.CategoryComboBox.SelectedIndex <= -1 Then
            ok = False
        End If

        If Me.ModeComboBox.SelectedIndex <= -1 Then
            ok = False
        End If


        Dim uzl As String = ResourceStrings.LookupString(80151)
        If Me.ActiveCheckBox.Checked Then
            uzl = ResourceStrings.LookupString(297463)
        End If

        If ok = False Then
            MsgBox(ResourceStrings.LookupString(463646) & uzl & ResourceStrings.LookupString(463001))
        End If

        Return ok

    End Function

End Class
