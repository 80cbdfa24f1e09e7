' Loads, shows, edits and saves one record of table tbUnfGeschädigter, with a navigation combo for
' moving between records. InitializeRecord drives loading: LoadRecordById first clears every field
' and then fills it from the row, and InitializeRecord then works out the edit right and enables
' or disables the controls to match. Edits set ButtonPanel.HasChanged. Switching records through
' HandleIndexChanged, or closing through Schliessen, offers or performs a save through
' TrySaveRecord, which writes the row and, for a new record, raises the yearly count in
' tbUnfallStatistik. ObjID, _lastObjId, _isSaved and _previousIndex are the shared state that ties
' these steps together.
Imports System.Data.OleDb
Imports lorreVel
Imports lorreVel.clsJvGlobe
Imports Gefährdungsbeurteilungen
Imports System.Data.SqlClient
Imports jvLic11.CJvLicense
Imports Wegweiser.Basisklassen

Partial Public Class frmUnfallstatistik
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the record for ObjID and copies that ID into _lastObjId, which is the ID TrySaveRecord
    ''' later updates. The navigation combo appears only when its list has more than one entry and
    ''' an ID is set. In that case the item is selected and its index is kept in _previousIndex, so
    ''' HandleIndexChanged can return to it. Otherwise the combo is hidden and the plain title label
    ''' is shown.
    ''' </summary>
    Private Sub InitializeRecord()

        LoadRecordById(ObjID)
        _lastObjId = ObjID

        If JvCboNavII1.jvCboNavLst.Count > 1 And ObjID <> Nothing = True Then
            JvCboNavII1.NavComboBox.SelectedValue = CInt(ObjID)
            JvCboNavII1.bolInit = True
            _previousIndex = JvCboNavII1.NavComboBox.SelectedIndex
        Else
            JvCboNavII1.Visible = False
            TitleLabel.Visible = True
        End If

        Dim dbdOrgEinh As New DBDaten(AppGlobals.FDB)

        ' OrgRecht starts at 2. A Bearbeiter listed in _excludedIds lowers it to 0, and one listed
        ' in _primaryIds sets it to 1; that second check runs later, so it wins when an ID is in
        ' both lists. The code expects the tbAdr row to exist, because it reads Rows(0) without
        ' checking.
        If ObjID <> Nothing And ObjID <> "0" Then
            dbdOrgEinh.HoleDaten("Select * from tbAdr where ID  = " & CInt(ObjID).ToString(), True, False)

            OrgRecht = 2
            If dbdOrgEinh.Tabelle.Rows(0).Item("Bearbeiter") IsNot DBNull.Value Then
                If DatabaseUpdater._excludedIds.Contains(CInt(dbdOrgEinh.Tabelle.Rows(0).Item("Bearbeiter").ToString())) Then
                    OrgRecht = 0
                End If

                If DatabaseUpdater._primaryIds.Contains(CInt(dbdOrgEinh.Tabelle.Rows(0).Item("Bearbeiter").ToString())) Then
                    OrgRecht = 1
                End If

            End If

            ' _dropCount 1 is the read-only mode. For example, OrgRecht 2, _baseRight 2 and
            ' _accessLevel 1 give 1. A record without an ID, or with "0", takes _baseRight
            ' directly.
            If OrgRecht < 2 Or _baseRight < 2 Or _accessLevel < 2 Or frmMain.Baumrecht < 2 Then
                _dropCount = 1
            End If
            If OrgRecht = 2 And _baseRight = 2 And _accessLevel = 2 Then
                _dropCount = 2
            End If
        Else
            _dropCount = _baseRight
        End If


        ' Read-only mode disables every control and then turns the export, print, close and
        ' command buttons back on. The record can then still be exported, printed or closed, but
        ' not edited.
        If _dropCount = 1 Then
            AppGlobals.SetControlsEnabled(Controls, False)

            ExportButton.Enabled = True
            PrintButton.Enabled = True
            CloseButton.Enabled = True
            CommandButton.Enabled = True
        Else
            AppGlobals.SetControlsEnabled(Controls, True)
        End If

        InputTextBox.Text = Ausfalltage("", "")

        UpdateTitleText()

        RefreshDocButton()
        ' LoadRecordById set this flag to True for a numeric ID; it is cleared here once
        ' initialisation is complete.
        _isInitialized2 = False
    End Sub

    ''' <summary>
    ''' Colours each of the two required boxes with colMndFld while it is blank. It then builds the
    ''' title as "second first", taking MonthTextBox first, and appends " - " and the leading date
    ''' when one is shown. A blank date picker has CustomFormat " ", of length 1, so the date is
    ''' added only for a real format such as "ddd dd.MM.yy". Example: YearTextBox "A" and
    ''' MonthTextBox "B" with no date give "B A".
    ''' </summary>
    Private Sub UpdateTitleText()

        If YearTextBox.Text.Trim() = "" Then
            YearTextBox.BackColor = colMndFld
        Else
            YearTextBox.BackColor = Color.White
        End If
        If MonthTextBox.Text.Trim() = "" Then
            MonthTextBox.BackColor = colMndFld
        Else
            MonthTextBox.BackColor = Color.White
        End If
        Dim strText As String = YearTextBox.Text.Trim()
        If MonthTextBox.Text.Trim() <> "" Then
            strText = MonthTextBox.Text.Trim() & " " & strText
        End If
        If LeadingDate.Datum.CustomFormat.Length > 2 Then
            strText = strText & " - " & LeadingDate.Datum.Value.ToShortDateString()
        End If
        Me.TitleLabel.setText(strText, 40)
    End Sub

    ''' <summary>
    ''' Runs when the navigation combo changes. Unsaved changes are offered for saving first. The
    ''' new record is then locked, and the old lock is released, before the new record is loaded.
    ''' </summary>
    Private Sub HandleIndexChanged()
        Try
            Dim bolUnGültig As Boolean = False
            If ButtonPanel.HasChanged = True Then
                If ButtonPanel.btnOK.Enabled = True Then
                    Dim eintrageaendert As MsgBoxResult = MsgBox(ResourceStrings.LookupString(15360), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481))
                    If eintrageaendert = MsgBoxResult.Yes Then
                        SaveChanges()
                        ' The save failed, so the combo goes back to the old entry. The handler is
                        ' detached around that reset so that putting the index back does not run
                        ' this method again. _isSaved is set back to True so the next attempt
                        ' starts clean.
                        If _isSaved = False Then
                            RemoveHandler JvCboNavII1.indexChanged, AddressOf HandleIndexChanged
                            JvCboNavII1.NavComboBox.SelectedIndex = _previousIndex
                            AddHandler JvCboNavII1.indexChanged, AddressOf HandleIndexChanged
                            _isSaved = True
                            Exit Sub
                        Else
                            ' Refreshes the saved entry's text in the list, using the same layout
                            ' as UpdateTitleText. The date part is added only when the leading
                            ' date is not blank.
                            If LeadingDate.Datum.CustomFormat = " " Then
                                JvCboNavII1.UpdateItem(Integer.Parse(ObjID), MonthTextBox.Text & " " & YearTextBox.Text)
                            Else
                                JvCboNavII1.UpdateItem(Integer.Parse(ObjID), MonthTextBox.Text & " " & YearTextBox.Text & " - " & LeadingDate.Datum.Value.ToShortDateString())
                            End If
                        End If
                    End If
                End If
            End If
            ' CInt requires ObjID to hold a number. The comparison below skips all locking when
            ' the same entry was chosen again.
            Dim OldObjid As Integer = CInt(ObjID)
            ObjID = DirectCast(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id.ToString()

            If OldObjid <> CInt(ObjID) Then
                If DatabaseMaintenance.HasExistingLock(ResourceStrings.LookupString(80167), "ID", ObjID) = False Then
                    MsgBox(ResourceStrings.LookupString(475945), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))

                    bolUnGültig = True
                End If
                ' The lock attempt runs even when the check above has already rejected the record.
                ' A read-only result also rejects the switch. The value is kept in _accessLevel,
                ' and InitializeRecord uses it to decide the edit right.
                _accessLevel = DatabaseMaintenance.AcquireRecordLock(ResourceStrings.LookupString(476036), "ID", CInt(ObjID), ResourceStrings.LookupString(476148), _baseRight, True)
                If _accessLevel = DatabaseMaintenance.LockResult.Nurlesen Then
                    bolUnGültig = True
                End If
                ' On rejection, ObjID and the combo are returned to the old record and its lock is
                ' kept. Only after a successful switch is the old record's lock cleared and the
                ' form reloaded.
                If bolUnGültig = True Then
                    ObjID = OldObjid.ToString
                    JvCboNavII1.NavComboBox.SelectedIndex = _previousIndex
                Else
                    DatabaseMaintenance.ClearRecordLock(ResourceStrings.LookupString(476036), "ID", OldObjid.ToString)
                    InitializeRecord()
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try

    End Sub

    ''' <summary>
    ''' A blank leading date also blanks the time picker. LoadRecordById builds the shown time from
    ''' the leading date's day, month and year.
    ''' </summary>
    Private Sub ResetDateFormats()
        ButtonPanel.HasChanged = True
        If LeadingDate.Datum.CustomFormat = " " Then
            ReportDatePicker.CustomFormat = " "
            ReportDatePicker.Format = DateTimePickerFormat.Custom
        End If
    End Sub

    Private Sub MarkChanged()
        ButtonPanel.HasChanged = True
    End Sub

    Private Sub MarkDirty()
        ButtonPanel.HasChanged = True
    End Sub

    ''' <summary>
    ''' Draws the form background with sbBckCol, starting from the stored offsets.
    ''' </summary>
    Protected Overrides Sub OnPaint(e As PaintEventArgs)

        sbBckCol(Me, e, _backgroundStartX, _backgroundStartY, 0, 0)
    End Sub

    ''' <summary>
    ''' Throws away TrySaveRecord's Boolean result; callers read _isSaved instead.
    ''' </summary>
    Private Sub SaveChanges()

        TrySaveRecord()
    End Sub

    ''' <summary>
    ''' Blanks every input. Date pickers are made blank by giving them a custom format of a single
    ''' space, a state the other methods test for by format or text length. _isLoading stays True
    ''' during the reset, as it does while LoadRecordById fills the fields.
    ''' </summary>
    Private Sub ClearFields()
        _isLoading = True
        YearTextBox.Text = vbNullString
        MonthTextBox.Text = vbNullString
        CountTextBox.Text = vbNullString
        RateTextBox.Text = vbNullString
        TotalTextBox.Text = vbNullString
        AverageTextBox.Text = vbNullString
        SingleDate.Datum.Text = ""
        SingleDate.Datum.Format = DateTimePickerFormat.Custom
        SingleDate.Datum.CustomFormat = " "
        ReportDatePicker.Text = ""
        ReportDatePicker.Format = DateTimePickerFormat.Custom
        ReportDatePicker.CustomFormat = " "
        PeriodComboBox.Text = ""
        LeadingDate.Datum.Text = ""
        LeadingDate.Datum.Format = DateTimePickerFormat.Custom
        LeadingDate.Datum.CustomFormat = " "
        FollowingDate.Datum.Format = DateTimePickerFormat.Custom
        FollowingDate.Datum.CustomFormat = " "
        ShareTextBox.Text = vbNullString
        StreetTextBox.Text = vbNullString
        RegionTextBox.Text = vbNullString
        NotesTextBox.Text = vbNullString
        PostalCodeTextBox.Text = vbNullString
        DistrictTextBox.Text = vbNullString
        CityTextBox.Text = vbNullString
        OptionCheckBox.Checked = False
        SecondCheckBox.Checked = False
        _isLoading = False
    End Sub


    ''' <summary>
    ''' _isSaved starts as True and is set to False by each validation failure. A failed validation
    ''' returns False before anything is written.
    ''' </summary>
    Private Function TrySaveRecord() As Boolean
        Dim strID As String = Nothing
        _isSaved = True
        Try
            If NamemitSonderzeichen(YearTextBox, False, True) = True Then
                _isSaved = False
                Return False
            End If
            If NamemitSonderzeichen(MonthTextBox, False, True) = True Then
                _isSaved = False
                Return False
            End If
            If YearTextBox.Text.Trim() = vbNullString Or MonthTextBox.Text.Trim() = vbNullString Then
                MsgBox(ResourceStrings.LookupString(340855), MsgBoxStyle.Critical, ResourceStrings.LookupString(15202))
                _isSaved = False
                Return False
            End If
            ' A new record queries "3 = 4", which returns no rows but supplies the table's columns
            ' to NewRow. The added row then becomes Rows(0), which is the row every field below is
            ' written to.
            If ObjID = Nothing Then
                _database.HoleDaten("Select * from tbUnfGeschädigter where  3 = 4 ", True, False)
                Dim drNeu As DataRow = _database.Tabelle.NewRow()
                drNeu("Name") = YearTextBox.Text.Trim()
                drNeu("Vorname") = MonthTextBox.Text.Trim()
                _database.Tabelle.Rows.Add(drNeu)
            Else
                ' An update writes to the record last loaded by InitializeRecord or last saved
                ' here, not to the current ObjID.
                strID = _lastObjId
                _database.HoleDaten("Select * from tbUnfGeschädigter where ID = " & CInt(strID).ToString(), True, False)
                If _database.AnzahlZeilen <= 0 Then
                    Return False
                End If
            End If

            _database.Tabelle.Rows(0).Item("Name") = YearTextBox.Text
            _database.Tabelle.Rows(0).Item("Vorname") = MonthTextBox.Text
            _database.Tabelle.Rows(0).Item("Abteilung") = CountTextBox.Text
            _database.Tabelle.Rows(0).Item("Tätigkeit") = RateTextBox.Text
            _database.Tabelle.Rows(0).Item("Telefon") = TotalTextBox.Text
            _database.Tabelle.Rows(0).Item("Nummer") = AverageTextBox.Text

            If OptionCheckBox.Checked = True Then
                _database.Tabelle.Rows(0).Item("Hauptverarbeiter") = True
            Else
                _database.Tabelle.Rows(0).Item("Hauptverarbeiter") = False
            End If

            If SecondCheckBox.Checked = True Then
                _database.Tabelle.Rows(0).Item("MitWeg") = True
            Else
                _database.Tabelle.Rows(0).Item("MitWeg") = False
            End If

            ' Short picker text counts as blank and is stored as DBNull. For example, a cleared
            ' picker with format " " shows text of length 1.
            If SingleDate.Datum.Text.Length > 2 Then
                With SingleDate.Datum.Value
                    Dim datWert As Date
                    datWert = .Date
                    _database.Tabelle.Rows(0).Item("GebDatum") = datWert
                End With
            Else
                _database.Tabelle.Rows(0).Item("GebDatum") = DBNull.Value
            End If

            If LeadingDate.Datum.Text.Length > 3 Then
                With LeadingDate.Datum.Value
                    Dim datWert As Date
                    datWert = .Date
                    _database.Tabelle.Rows(0).Item("Unfalldatum") = datWert
                End With
            Else
                _database.Tabelle.Rows(0).Item("Unfalldatum") = DBNull.Value
            End If


            ' The time is stored as a zero-padded "HH:mm" string. For example, hour 7 and minute 5
            ' give "07:05".
            If ReportDatePicker.Text.Length > 1 Then
                Dim strStunde As String = ReportDatePicker.Value.Hour.ToString()
                If strStunde.Length = 1 Then
                    strStunde = "0" & strStunde
                End If
                Dim strMinute As String = ReportDatePicker.Value.Minute.ToString()
                If strMinute.Length = 1 Then
                    strMinute = "0" & strMinute
                End If
                _database.Tabelle.Rows(0).Item("Unfallzeit") = strStunde + ":" + strMinute
            Else
                _database.Tabelle.Rows(0).Item("Unfallzeit") = DBNull.Value
            End If

            If FollowingDate.Datum.Text.Length > 2 Then
                With FollowingDate.Datum.Value
                    Dim datWert As Date
                    datWert = .Date
                    _database.Tabelle.Rows(0).Item("EndeAU") = datWert
                End With
            Else
                _database.Tabelle.Rows(0).Item("EndeAU") = DBNull.Value
            End If
            _database.Tabelle.Rows(0).Item("ArtKrank") = PeriodComboBox.Text
            _database.Tabelle.Rows(0).Item("Zusatzinformationen") = ShareTextBox.Text
            _database.Tabelle.Rows(0).Item("Arbeitsschicht") = StreetTextBox.Text
            _database.Tabelle.Rows(0).Item("Störung") = RegionTextBox.Text
            _database.Tabelle.Rows(0).Item("Position") = NotesTextBox.Text
            _database.Tabelle.Rows(0).Item("Ort") = PostalCodeTextBox.Text
            _database.Tabelle.Rows(0).Item("VerursacherZustand") = DistrictTextBox.Text
            _database.Tabelle.Rows(0).Item("Unfallhergang") = CityTextBox.Text

            ' The yearly statistics are touched only for a new record, which still has no ObjID at
            ' this point. The year comes from the leading date. An existing year row has its
            ' Anzahl raised by one, for example 4 becomes 5. A missing year gets a new row with
            ' Anzahl 1 and zero for AnzahlAT and AnzahlSK.
            _database.Speichern("", Nothing)
            ' jetzt die Zahl der Unfälle pro Jahr eintragen
            If ObjID = Nothing Then
                Dim dbdStatistik As New DBDaten(AppGlobals.FDB)
                dbdStatistik.HoleDaten("Select * from tbUnfallStatistik where Jahr = " & LeadingDate.Datum.Value.Year.ToString(), True, False)
                If dbdStatistik.AnzahlZeilen > 0 Then
                    dbdStatistik.Tabelle.Rows(0).Item("Anzahl") = CInt(dbdStatistik.Tabelle.Rows(0).Item("Anzahl").ToString()) + 1
                Else
                    Dim drJahr As DataRow = dbdStatistik.Tabelle.NewRow()
                    drJahr("Jahr") = LeadingDate.Datum.Value.Year
                    drJahr("AnzahlAT") = 0
                    drJahr("AnzahlSK") = 0
                    drJahr("Anzahl") = 1
                    dbdStatistik.Tabelle.Rows.Add(drJahr)
                End If
                dbdStatistik.Speichern("", Nothing)
            End If


            ' Hier ist neuer Datensatz nun so oder so vorhanden
            ' Möglichkeit für weitere Kommandos mit der ID
            ObjID = _database.Tabelle.Rows(0).Item("ID").ToString()
            ' Taking the saved row's ID into ObjID and _lastObjId means a second save updates this
            ' row instead of inserting another one. It also means the yearly count is not raised a
            ' second time.
            _lastObjId = ObjID


            ' The record now counts as unchanged, so Schliessen and HandleIndexChanged will not
            ' offer to save it again.
            ButtonPanel.HasChanged = False
            Return True
        Catch exCrit As Exception
            clsJvErr.jvErr(exCrit, True, "", "", False, "0")
            MsgBox(ResourceStrings.LookupString(475357), MsgBoxStyle.Critical, ResourceStrings.LookupString(15202))
            Return False
        End Try

    End Function


    Private Sub CloseForm()
        Close()
    End Sub

    ''' <summary>
    ''' Saves only when something changed. The form closes with DialogResult OK only while _isSaved
    ''' is True, so a rejected save keeps it open for correction.
    ''' </summary>
    Public Sub Schliessen()
        If ButtonPanel.HasChanged = True Then
            SaveChanges()
        End If
        If _isSaved = True Then
            Me.DialogResult = DialogResult.OK
            Close()
        End If
    End Sub


    ''' <summary>
    ''' Reloads the stored values, throwing away any edits, and then marks the form as unchanged.
    ''' </summary>
    Public Sub AlteWerteSetzen()
        InitializeRecord()
        ButtonPanel.HasChanged = False
    End Sub

    ''' <summary>
    ''' Any ID that does not parse as an integer, such as Nothing, runs a query whose "and false"
    ''' returns no rows. That leads to the branch below that blanks the date pickers. A numeric ID
    ''' loads its row and shows the Bearbeiter's Name2 from tbAdr in SearchLabel.
    ''' </summary>
    Private Sub LoadRecordById(ByVal strObjID As String)
        ClearFields()
        Dim intID As Integer
        Dim bolZahl As Boolean = Integer.TryParse(strObjID, intID)
        SearchLabel.Text = ""
        If bolZahl Then
            _isInitialized2 = True

            _database.HoleDaten("Select * from tbUnfGeschädigter where ID = " & intID.ToString(), True, False)
            Dim dbdOrgEinh As New DBDaten(AppGlobals.FDB)
            If _database.AnzahlZeilen > 0 Then
                If _database.Tabelle.Rows(0).Item("Bearbeiter").ToString() <> "" Then
                    dbdOrgEinh.HoleDaten("Select * from tbAdr where ID  = " & CInt(_database.Tabelle.Rows(0).Item("Bearbeiter").ToString()).ToString(), True, False)
                    SearchLabel.Text = dbdOrgEinh.Tabelle.Rows(0).Item("Name2").ToString()
                End If
            End If

        Else
            _database.HoleDaten("Select * from tbUnfGeschädigter where 3 = 3 and false", True, False)
        End If
        With _database
            If .AnzahlZeilen > 0 Then
                With .Tabelle.Rows(0)
                    _isLoading = True

                    ' Each field has its own Try, so a missing column or a failed conversion skips
                    ' only that field and leaves the cleared value in place.
                    Try
                        YearTextBox.Text = .Item("Name").ToString
                    Catch
                    End Try
                    Try
                        MonthTextBox.Text = .Item("Vorname").ToString()
                    Catch
                    End Try
                    Try
                        CountTextBox.Text = .Item("Abteilung").ToString()
                    Catch
                    End Try
                    Try
                        RateTextBox.Text = .Item("Tätigkeit").ToString()
                    Catch
                    End Try
                    Try
                        TotalTextBox.Text = .Item("Telefon").ToString()
                    Catch
                    End Try
                    Try
                        AverageTextBox.Text = .Item("Nummer").ToString()
                    Catch
                    End Try
                    Try
                        HintLabel2.Text = "GeschädigtenID: " & .Item("ID").ToString
                    Catch
                    End Try
                    ' When the value is DBNull, the checkbox keeps the False that ClearFields gave
                    ' it.
                    If .Item("Hauptverarbeiter") IsNot DBNull.Value Then

                        If (CBool(.Item("Hauptverarbeiter"))) = True Then
                            OptionCheckBox.Checked = True
                        Else
                            OptionCheckBox.Checked = False
                        End If

                    End If
                    If .Item("GebDatum") IsNot DBNull.Value Then
                        Try
                            SingleDate.Datum.Format = DateTimePickerFormat.Short
                            SingleDate.Datum.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                            SingleDate.Datum.Value = Date.Parse(.Item("GebDatum").ToString())
                        Catch
                        End Try
                    End If
                    Try
                        PeriodComboBox.Text = .Item("ArtKrank").ToString()
                    Catch
                    End Try
                    Try
                        If .Item("Unfalldatum") IsNot DBNull.Value Then
                            LeadingDate.Datum.Format = DateTimePickerFormat.Custom
                            ' This custom format is longer than two characters, so UpdateTitleText
                            ' appends the date to the title. The other dates use the short date
                            ' pattern instead.
                            LeadingDate.Datum.CustomFormat = "ddd dd.MM.yy"
                            LeadingDate.Datum.Value = Date.Parse(.Item("Unfalldatum").ToString())
                        End If
                    Catch
                    End Try
                    If .Item("MitWeg") IsNot DBNull.Value Then
                        If (CBool(.Item("MitWeg"))) = True Then
                            SecondCheckBox.Checked = True
                        Else
                            SecondCheckBox.Checked = False
                        End If
                    End If
                    Try
                        If .Item("Unfallzeit") IsNot DBNull.Value Then
                            ReportDatePicker.Format = DateTimePickerFormat.Custom
                            ReportDatePicker.CustomFormat = "HH:mm"
                            ' The stored "HH:mm" text is joined with the leading date's day, month
                            ' and year, which are separated by a looked-up resource string, and
                            ' then parsed with CDate. The picker shows only the time. If parsing
                            ' fails, the picker stays blank as ClearFields left it.
                            Dim strDatumZeit As String = CStr(LeadingDate.Datum.Value.Day) & ResourceStrings.LookupString(22237) & CStr(LeadingDate.Datum.Value.Month) & ResourceStrings.LookupString(22237) &
                                (LeadingDate.Datum.Value.Year) & " " & .Item("Unfallzeit").ToString()
                            ReportDatePicker.Value = CDate(strDatumZeit)
                        Else
                            ReportDatePicker.Format = DateTimePickerFormat.Custom
                            ReportDatePicker.CustomFormat = " "
                        End If
                    Catch
                    End Try
                    Try
                        If .Item("EndeAU") IsNot DBNull.Value Then
                            FollowingDate.Datum.Format = DateTimePickerFormat.Short
                            FollowingDate.Datum.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                            FollowingDate.Datum.Value = Date.Parse(.Item("EndeAU").ToString())
                        End If
                    Catch
                    End Try
                    Try
                        ShareTextBox.Text = .Item("Zusatzinformationen").ToString()
                    Catch
                    End Try
                    Try
                        StreetTextBox.Text = .Item("Arbeitsschicht").ToString()
                    Catch
                    End Try
                    Try
                        RegionTextBox.Text = .Item("Störung").ToString()
                    Catch
                    End Try
                    Try
                        NotesTextBox.Text = .Item("Position").ToString()
                    Catch
                    End Try
                    Try
                        PostalCodeTextBox.Text = .Item("Ort").ToString()
                    Catch
                    End Try
                    Try
                        DistrictTextBox.Text = .Item("VerursacherZustand").ToString()
                    Catch
                    End Try
                    Try
                        CityTextBox.Text = .Item("Unfallhergang").ToString()
                    Catch
                    End Try
                    _isLoading = False
                End With
                ' Filling the controls can leave the change flag set, so it is cleared here to
                ' make a freshly loaded record count as unchanged.
                ButtonPanel.HasChanged = False
            Else
                SingleDate.Datum.Format = DateTimePickerFormat.Custom
                SingleDate.Datum.CustomFormat = " "
                LeadingDate.Datum.Format = DateTimePickerFormat.Custom
                LeadingDate.Datum.CustomFormat = " "
                FollowingDate.Datum.Format = DateTimePickerFormat.Custom
                FollowingDate.Datum.CustomFormat = " "

            End If
        End With
        ' Both required boxes are coloured colMndFld while blank, matching the check that stops
        ' TrySaveRecord from saving without them.
        If MonthTextBox.Text = "" Then
            MonthTextBox.BackColor = colMndFld
        Else
            MonthTextBox.BackColor = Color.White
        End If
        If YearTextBox.Text.Trim() = "" Then
            YearTextBox.BackColor = colMndFld
        Else
            YearTextBox.BackColor = Color.White
        End If

    End Sub

End Class
