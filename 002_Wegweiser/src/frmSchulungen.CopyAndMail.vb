' Marks grid rows, copies the current session record into a second dialog, shifts a new entry's
' dates by a month count, checks input, and builds a mail string for the participants in the
' visible grid rows. MarkVisibleRows reads the toggle button's caption, which SetToggleState sets,
' to decide whether visible rows get 0 or 1 in column 1. CopyCurrentRecord saves the record and
' then opens a new instance of the form flagged with doCopy. ResetToNewEntry turns the loaded
' record into an unsaved entry and moves its dates by txtMaximal months. procMailContent gathers
' addresses and course details into one string, which OpenMailClient passes to Process.Start.
' Several methods set the shared ButtonBar.HasChanged flag, and HandleDataChanged leaves it alone
' while _isLoading is set.
Partial Public Class frmSchulungen
    Inherits System.Windows.Forms.Form

    Private Sub MarkVisibleRows(sender As Object, e As EventArgs)
        Try

            ' With no visible row the method returns early, so neither HasChanged nor
            ' RefreshControlStates is touched.
            If CountVisibleRows() = 0 Then Return

            For x As Integer = 0 To SessionGrid.Rows.Count - 1
                Dim row As DataGridViewRow = SessionGrid.Rows(x)
                If row.Visible Then
                    ' The caption acts as the toggle state: when it shows the text that
                    ' SetToggleState(True) assigns, visible rows are set to 0, otherwise to 1.
                    If btnzuHist.Text = ResourceStrings.LookupString(366634) Then
                        row.Cells(1).Value = 0
                    Else
                        row.Cells(1).Value = 1
                    End If
                    ButtonBar.HasChanged = True
                End If
            Next

            ' Control states are refreshed once, after every visible row has been updated.
            RefreshControlStates()

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Neue Schulung aus dieser Schulung erzeugen
    ''' </summary>
    Private Sub CopyCurrentRecord(sender As System.Object, e As System.EventArgs)
        Try

            ' An empty month field stops the copy with a message before anything is saved.
            If txtMaximal.Text = "" Then

                MsgBox(ResourceStrings.LookupString(366967), vbInformation, ResourceStrings.LookupString(366932))
                Exit Sub

            End If

            Dim dlg As Wegweiser.frmSchulungen
            'frmSchulungen zuerst speichern!
            SaveRecord()
            ' The new form gets the same record id, action, organisation and parameter state, and
            ' doCopy tells it to treat the record as a copy.
            dlg = New Wegweiser.frmSchulungen
            dlg.ObjID = Me.ObjID
            dlg.ObjAction = Me.ObjAction
            dlg.OrgId = Me.OrgId
            dlg.ParameterState = Me.ParameterState
            dlg.doCopy = True
            dlg.btnAbbrechen.Visible = False 'Checkliste ausblenden wg. schnellerer Laufzeit bei grossen Verteilern
            ' The success message appears only when the dialog returns OK; any other result ends
            ' silently.
            If dlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                MsgBox(ResourceStrings.LookupString(366926), vbInformation, ResourceStrings.LookupString(29299))
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Alle Checkboxen an/abwaehlen
    ''' </summary>
    Private Sub SetToggleState(allSelected As Boolean)
        Dim s As String
        s = ""

        ' After SetToggleState(True) the caption matches the value MarkVisibleRows tests for, so
        ' the next mark clears the visible rows; the tooltip follows the same state.
        If allSelected = True Then
            btnzuHist.Text = ResourceStrings.LookupString(366634)
            s = ResourceStrings.LookupString(366620)
        Else
            btnzuHist.Text = ResourceStrings.LookupString(367000)
            s = ResourceStrings.LookupString(366985)
        End If
        HelpToolTip.SetToolTip(btnzuHist, s)
    End Sub

    ''' <summary>
    ''' Monate verschieben
    ''' </summary>
    Private Sub ResetToNewEntry()
        Try

            Dim o As lorreVel.DBDaten
            Dim s As System.Drawing.Point

            s = HeaderLabel.Location

            ' The stored record is read by ObjID, and only when it returns rows is the description
            ' replaced by a name from BuildUniqueVersionName.
            o = New lorreVel.DBDaten(AppGlobals.FDB)
            o.HoleDaten(ResourceStrings.LookupString(319136) & ObjID.ToString, True, False)
            If o.AnzahlZeilen > 0 Then
                DescriptionTextBox.Text = DatabaseMaintenance.BuildUniqueVersionName(o, ResourceStrings.LookupString(53036), DescriptionTextBox.Text, False, 0, True)
            End If

            ' ObjID is cleared only after the lookup above has used it, so the record is no longer
            ' bound to its stored id.
            ObjID = Nothing

            ' The header label is moved 5 pixels up.
            s.Y = s.Y - 5
            HeaderLabel.Location = s

            'Titel anpassen
            Me.Text = ResourceStrings.LookupString(366932)
            Label39.Visible = True 'Panel einblenden
            AppGlobals.SetViewMode(2, Me)

            ' The copy starts inactive, and the user cannot change that here.
            ActiveCheckBox.Enabled = False
            ActiveCheckBox.Checked = False

            'Serien-Datum verschieben
            If Not IsDBNull(EndDateTime.Datum.Value) Then
                ' CInt throws on empty or non-numeric text, which the handler below reports.
                ' AddMonths clamps to the month's last day, so the 31st plus one month in a 30-day
                ' month gives the 30th. Empty date values are skipped.
                EndDateTime.Datum.Value = EndDateTime.Datum.Value.AddMonths(CInt(txtMaximal.Text))
            End If

            If Not IsDBNull(StartDateTime.Datum.Value) Then
                StartDateTime.Datum.Value = StartDateTime.Datum.Value.AddMonths(CInt(txtMaximal.Text))
            End If

            'HasChanged Trigger
            ButtonBar.HasChanged = True

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Fristen nur numerische Werte
    ''' </summary>
    Private Sub ValidateMonthsInput(sender As Object, e As EventArgs)
        ' Empty text is allowed. Non-numeric text is cleared and focus returns to the field.
        ' IsNumeric also accepts decimals, which CInt later rounds.
        If txtMaximal.Text <> "" Then
            If IsNumeric(txtMaximal.Text) = False Then
                MsgBox(ResourceStrings.LookupString(368301))
                txtMaximal.Text = ""
                txtMaximal.Focus()
            End If
        End If
    End Sub

    Private Sub HandleDataChanged(sender As Object, e As EventArgs)
        ' While _isLoading is set, control changes do not mark the record as modified.
        If Not _isLoading Then
            ButtonBar.HasChanged = True
        End If
    End Sub

    Private Sub ShowNotice(sender As Object, e As EventArgs)
        MsgBox(ResourceStrings.LookupString(34507), MsgBoxStyle.OkOnly, ResourceStrings.LookupString(18121))
    End Sub

    Private Sub OpenMailClient()
        Try

            Dim sMailContent As String
            Dim strTest As String

            sMailContent = procMailContent()
            strTest = sMailContent

            ' procMailContent returns an empty string on errors or when no address was found, so
            ' the length check keeps Process.Start from running in those cases.
            If strTest.Length > 10 Then
                System.Diagnostics.Process.Start(strTest) ' MailOpen
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Public Function procMailContent() As String
        Dim sMail As String = ResourceStrings.LookupString(368370)
        Try
            Dim sMissing As String = ResourceStrings.LookupString(368356)
            Dim nMissing As Integer = 0
            ' nCount starts at 1 and grows with each address found, so the first address is
            ' appended without a separator and a value below 2 means no address was collected.
            Dim nCount As Integer = 1
            Dim oPersons As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim rows As DataRow()
            ' The cast fails when no course is selected; the handler then reports the error and
            ' returns an empty string.
            Dim courseId As Integer = CInt(CType(CourseComboBox.SelectedItem, AppGlobals.ComboItem).Value)
            Dim sLocation As String = ""
            Dim sSeparator As String = ""
            Dim sNewLine As String = ResourceStrings.LookupString(368133)
            oPersons.HoleDaten(ResourceStrings.LookupString(368136), True, False)
            Dim oSettings, oCourse As lorreVel.DBDaten
            Dim sContact As String

            For i As Integer = 0 To SessionGrid.Rows.Count - 1
                If SessionGrid.Rows(i).Visible Then
                    ' Persons are matched by the id in column 3. Only an exact single match is
                    ' used; zero or several matches are skipped without counting as missing.
                    rows = oPersons.Tabelle.Select(ResourceStrings.LookupString(273696) & SessionGrid.Rows(i).Cells(3).Value.ToString())
                    If rows.Count() = 1 Then
                        Dim hasMail As Boolean = True
                        ' Only a DBNull address counts as missing and adds the person's two name
                        ' columns to the missing list; an empty string is still appended as an
                        ' address.
                        If rows(0)(ResourceStrings.LookupString(341439)) Is DBNull.Value Then
                            hasMail = False
                        Else
                            If nCount = 1 Then
                                sMail &= rows(0)(ResourceStrings.LookupString(341439)).ToString()
                            Else
                                sMail = sMail & ResourceStrings.LookupString(22790) & rows(0)(ResourceStrings.LookupString(341439)).ToString()
                            End If
                        End If
                        If Not hasMail Then
                            nMissing += 1
                            sMissing = sMissing & ResourceStrings.LookupString(29612) & rows(0)(ResourceStrings.LookupString(12600)).ToString() & ResourceStrings.LookupString(29325) & rows(0)(ResourceStrings.LookupString(12576)).ToString()
                        Else
                            nCount += 1
                        End If
                    End If
                End If
            Next

            sMail = sMail & ResourceStrings.LookupString(368225) & DescriptionTextBox.Text & ResourceStrings.LookupString(22239)

            oSettings = New lorreVel.DBDaten(AppGlobals.FDB)
            oCourse = New lorreVel.DBDaten(AppGlobals.FDB)
            oSettings.HoleDaten(ResourceStrings.LookupString(368207), True, False)

            ' When AlreadyResolved is set, the contact comes from the JVDB names, preferring the
            ' full name when it is non-empty. Otherwise the first row of the settings query
            ' supplies a value, which fails when that query returns no rows.
            If DatabaseUpdater.AlreadyResolved Then
                sContact = lorreVel.JVDB.gSQLAktName
                If lorreVel.JVDB.gSQLKomplettName <> "" Then sContact = lorreVel.JVDB.gSQLKomplettName
            Else
                sContact = oSettings.Tabelle.Rows(0)(ResourceStrings.LookupString(34668)).ToString()
            End If

            ' The location is joined from up to six course columns. sSeparator is set only when
            ' the second part is present, so the third part is otherwise appended directly.
            oCourse.HoleDaten(ResourceStrings.LookupString(368559) & CStr(courseId), True, False)
            If oCourse.Tabelle.Rows.Count = 1 Then
                sLocation = oCourse.Tabelle.Rows(0)(ResourceStrings.LookupString(369722)).ToString()
                If oCourse.Tabelle.Rows(0)(ResourceStrings.LookupString(365945)).ToString() <> "" Then
                    sLocation = sLocation & ResourceStrings.LookupString(10201) & oCourse.Tabelle.Rows(0)(ResourceStrings.LookupString(365945)).ToString()
                    sSeparator = ResourceStrings.LookupString(10201)
                End If
                If oCourse.Tabelle.Rows(0)(ResourceStrings.LookupString(368624)).ToString() <> "" Then sLocation = sLocation & sSeparator & oCourse.Tabelle.Rows(0)(ResourceStrings.LookupString(368624)).ToString()
                If oCourse.Tabelle.Rows(0)(ResourceStrings.LookupString(365687)).ToString() <> "" Then sLocation = sLocation & ResourceStrings.LookupString(10201) & oCourse.Tabelle.Rows(0)(ResourceStrings.LookupString(365687)).ToString()
                If oCourse.Tabelle.Rows(0)(ResourceStrings.LookupString(365694)).ToString() <> "" Then sLocation = sLocation & ResourceStrings.LookupString(10201) & oCourse.Tabelle.Rows(0)(ResourceStrings.LookupString(365694)).ToString() & ResourceStrings.LookupString(29325) & oCourse.Tabelle.Rows(0)(ResourceStrings.LookupString(369711)).ToString()
            End If

            oPersons.HoleDaten(ResourceStrings.LookupString(368136), True, False)
            ' In the settings path the contact value is a person id. It is replaced by the two
            ' name columns when exactly one person matches.
            If Not DatabaseUpdater.AlreadyResolved Then
                If sContact <> "" Then
                    rows = oPersons.Tabelle.Select(ResourceStrings.LookupString(273696) & sContact)
                    If rows.Count() = 1 Then sContact = rows(0)(ResourceStrings.LookupString(12600)).ToString() & ResourceStrings.LookupString(29325) & rows(0)(ResourceStrings.LookupString(12576)).ToString()
                End If
            End If
            ' A contact shorter than two characters is dropped from the signature.
            If sContact.Length < 2 Then sContact = ""

            sMail = sMail & ResourceStrings.LookupString(368613) & sNewLine & ResourceStrings.LookupString(368579) & DescriptionTextBox.Text & ResourceStrings.LookupString(368401) & sNewLine & ResourceStrings.LookupString(368410) & RoomComboBox.Text & ResourceStrings.LookupString(295962) & sNewLine & ResourceStrings.LookupString(368480) & DatabaseUpdater.FormatDateAndTime(EndDateTime.Datum) & ResourceStrings.LookupString(368455) & DatabaseUpdater.FormatDateAndTime(StartDateTime.Datum) & ResourceStrings.LookupString(22237) & sNewLine & ResourceStrings.LookupString(368456) & sLocation & ResourceStrings.LookupString(22237) & sNewLine & sNewLine & ResourceStrings.LookupString(367780) & TrainerComboBox.Text & ResourceStrings.LookupString(22237) & sNewLine & sNewLine & ResourceStrings.LookupString(367771) & sNewLine & sNewLine & ResourceStrings.LookupString(367670) & sNewLine & sContact
            ' The replacement runs over the whole string, including the names joined with that
            ' same text above.
            sMail = sMail.Replace(ResourceStrings.LookupString(29325), ResourceStrings.LookupString(252535))

            ' Example: three visible rows, two with addresses and one with a null address, end
            ' with nCount 3 and nMissing 1, so the string is returned and the missing list is
            ' shown.
            If nCount < 2 Then
                MsgBox(ResourceStrings.LookupString(367660), MsgBoxStyle.Information, ResourceStrings.LookupString(462))
                sMail = ""
            Else
                If nMissing > 0 Then MsgBox(sMissing, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, lorreVel.modShared.pfcGetOfficeVersion(2), "", False, ResourceStrings.LookupString(29313))
            ' On any error the partial string is discarded, so callers get an empty result.
            sMail = ""
        End Try
        Return sMail
    End Function

End Class
