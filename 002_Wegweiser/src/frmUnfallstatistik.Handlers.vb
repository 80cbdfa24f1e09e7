' Handles the events of an accident statistics form: building a report from year and month tables,
' exporting a text file, checking field input, and keeping two date pickers, a day count and an
' absence checkbox consistent. A date picker whose CustomFormat equals the string looked up by key
' 29325 is treated as holding no date. ValidateDateRange or ValidateDateRangeReversed runs first
' when a date picker is left. Ausfalltage then counts the days and IsLongAbsence sets
' OptionCheckBox. The spell checker's menu items and ItemMenu share two flags so that one click is
' handled only once. The Enter handlers record the last focused text box in _activeTextBox for
' that context-menu handling.
Imports lorreVel

Partial Public Class frmUnfallstatistik
    Inherits System.Windows.Forms.Form

#Region "Dinge für die Context-Menu-Strip"
#End Region


#Region "BerichtintegrierenClick"
    ''' <summary>
    ''' Builds the report from two tables and five column headings. Any failure is shown through
    ''' clsJvErr under the same title key (29313) that the report itself uses.
    ''' </summary>
    Private Sub OnCreateReportClick(sender As Object, e As System.EventArgs) Handles ConfirmButton.Click
        Dim DT As DataTable = Nothing
        Dim DT1 As DataTable = Nothing
        Dim STR As New List(Of String)

        Try
            Dim MyB As clsBerichteKreieren
            Dim MyDt As New List(Of DataTable)

            MyB = New clsBerichteKreieren

            STR.Add(ResourceStrings.LookupString(15947))
            STR.Add(ResourceStrings.LookupString(16309))
            STR.Add(ResourceStrings.LookupString(15608))
            STR.Add(ResourceStrings.LookupString(16319))
            STR.Add(ResourceStrings.LookupString(16294))

            ' DT and DT1 start as Nothing and are handed to CreateYearTable and CreateMonthTable.
            ' They are added to MyDt in that order, year table first.
            CreateYearTable(DT)
            CreateMonthTable(DT1)

            MyDt.Add(DT)
            MyDt.Add(DT1)

            ' The empty third argument and the title from key 29313 are passed together with the
            ' table list and the heading list.
            MyB.DesignMitTable(MyDt, STR, "", ResourceStrings.LookupString(29313))
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' F1 opens the help document at this form's named destination. Enter sends a key sequence
    ''' looked up from resources, except when the focused control's name matches one of the five
    ''' looked-up names.
    ''' </summary>
    Private Sub OnKeyDownHelp(sender As Object, e As System.Windows.Forms.KeyEventArgs)

        If e.KeyCode = Keys.F1 Then
            Hilfe.pdfNamedDest(Me.Name, "")
            Exit Sub
        End If

        If e.KeyCode = Keys.Enter Then
            ' Casts sender to this form type, so the handler works only when it is attached to the
            ' form itself.
            With CType(sender, frmUnfallstatistik)
                If .ActiveControl.Name <> ResourceStrings.LookupString(482891) And .ActiveControl.Name <> ResourceStrings.LookupString(482829) And
                                .ActiveControl.Name <> ResourceStrings.LookupString(483050) And .ActiveControl.Name <> ResourceStrings.LookupString(482951) And
                                .ActiveControl.Name <> ResourceStrings.LookupString(483021) Then SendKeys.Send(ResourceStrings.LookupString(476583))
            End With
        End If

    End Sub

    Private Sub OnShowFilmClick(sender As Object, e As EventArgs) Handles ThumbnailPicture.Click
        Hilfe.showFilm(Me.Name.ToString)

    End Sub

    Private Sub OnOpenDocumentClick(sender As Object, e As System.EventArgs)

        Try
            ' Opens a document whose path is the application startup folder joined with a
            ' looked-up relative part.
            modShared.OpenDoc(Application.StartupPath & ResourceStrings.LookupString(476577))
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    Private Sub OnOpenHelpClick(sender As Object, e As System.EventArgs) Handles picF1.Click
        lorreVel.Hilfe.pdfNamedDest(Me.Name)

    End Sub

    ''' <summary>
    ''' On leaving, the text is first passed to NamemitSonderzeichen and then trimmed, so the stored
    ''' text has no leading or trailing spaces.
    ''' </summary>
    Private Sub OnFirstFieldLeave(sender As Object, e As System.EventArgs) Handles YearTextBox.Leave

        NamemitSonderzeichen(YearTextBox, False, True)
        YearTextBox.Text = YearTextBox.Text.Trim()
    End Sub

    Private Sub OnSecondFieldLeave(sender As Object, e As System.EventArgs) Handles MonthTextBox.Leave

        NamemitSonderzeichen(MonthTextBox, False, True)
        MonthTextBox.Text = MonthTextBox.Text.Trim()
    End Sub

    Private Sub OnOpenCalendarClick(sender As Object, e As System.EventArgs) Handles PeriodComboBox.Leave
        ' When the combo box is left, the entry is passed to ReplaceUnknownEntry together with a
        ' looked-up replacement string.
        DatabaseUpdater.ReplaceUnknownEntry(PeriodComboBox, ResourceStrings.LookupString(343177))

    End Sub


#Region "Datumsfeld für Abteilungsleit-unterschrift"

    ''' <summary>
    ''' On entering the field, a value equal to the date parsed from key 205793 is replaced with the
    ''' current date and time.
    ''' </summary>
    Private Sub OnDateValueReset(sender As Object, e As System.EventArgs) Handles FollowingDate.Enter

        If FollowingDate.Datum.Value = CDate(ResourceStrings.LookupString(205793)) Then
            FollowingDate.Datum.Value = Now
        End If

    End Sub

#End Region


#Region "Formular als Textdatei ausgeben"
''' <summary>
''' Asks for a target file, deletes any existing file there, and then writes one line to it. A
''' second info file is created next to it. A cancelled dialog ends the method before anything is
''' written.
''' </summary>
Private Sub OnExportClick(sender As Object, e As System.EventArgs)

    Dim DateiObjekt As System.IO.StreamWriter = Nothing
    Dim zeile As String
    Dim pdfTextDateiname As String
    Dim dbDatenQU As New DBDaten(AppGlobals.FDB)
    Dim dateiname As String = ""
    Dim information As System.IO.StreamWriter = Nothing
    Dim infodatei As System.IO.FileStream = Nothing
    Dim SteVorHell As Integer = 0
    Dim info As String = ""

    Try

        ' DefaultExt is set twice; the second value (key 50887) is the one the dialog uses.
        frmMain.SharedSaveFileDialog.DefaultExt = ResourceStrings.LookupString(50907)

        frmMain.SharedSaveFileDialog.AddExtension = True
        frmMain.SharedSaveFileDialog.DefaultExt = ResourceStrings.LookupString(50887)

        ' The suggested file name is a looked-up prefix followed by today's date in the current
        ' culture's short format.
        frmMain.SharedSaveFileDialog.FileName = ResourceStrings.LookupString(476551) & System.DateTime.Today.ToShortDateString

        frmMain.SharedSaveFileDialog.Filter = ResourceStrings.LookupString(50882)
        frmMain.SharedSaveFileDialog.Title = ResourceStrings.LookupString(476557)
        frmMain.SharedSaveFileDialog.InitialDirectory = DatabaseUpdater.BackupFolderPath

        If frmMain.SharedSaveFileDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            pdfTextDateiname = frmMain.SharedSaveFileDialog.FileName

            If AppGlobals.FileExists(pdfTextDateiname) Then
                ' The StreamWriter below opens in append mode, so deleting the old file first
                ' makes the export start from an empty file.
                Kill(pdfTextDateiname)
            End If
        Else
            Exit Sub
        End If

        ' Runs the looked-up query on the form's database connection before the files are written.
        dbDatenQU.HoleDaten(ResourceStrings.LookupString(118265), True, False)

        DateiObjekt = New System.IO.StreamWriter(pdfTextDateiname, True, System.Text.Encoding.Default)

        ' Cuts the chosen path at the last occurrence of the looked-up separator. If the separator
        ' is absent, LastIndexOf gives -1, Substring throws, and the error goes to the Catch
        ' block.
        SteVorHell = pdfTextDateiname.LastIndexOf(ResourceStrings.LookupString(22237))
        dateiname = pdfTextDateiname.Substring(0, SteVorHell) & ResourceStrings.LookupString(476644)

        infodatei = System.IO.File.Open(dateiname, IO.FileMode.Create, IO.FileAccess.Write)
        information = New System.IO.StreamWriter(infodatei, System.Text.Encoding.Default)

        ' The info text is four looked-up pieces joined into one line.
        info = ResourceStrings.LookupString(476651)
        info &= ResourceStrings.LookupString(476421)
        info &= ResourceStrings.LookupString(477877)
        info &= ResourceStrings.LookupString(29612)
        information.WriteLine(info)
        information.Close()

        zeile = ResourceStrings.LookupString(477948)
        DateiObjekt.WriteLine(zeile)
        DateiObjekt.Close()


    Catch ex As Exception
        clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
    Finally
        ' Closing again here also covers an exception thrown before the Close call in the Try
        ' block.
        If DateiObjekt IsNot Nothing Then
            DateiObjekt.Close()
        End If
    End Try

End Sub

#End Region

#Region "Kontextmenü der Rechtschreibprüfung"
    ''' <summary>
    ''' Strips two items, matched by name, from each menu the spell checker builds, and routes every
    ''' remaining menu item's Click to OnContextMenuItemClick.
    ''' </summary>
    Private Sub OnSpellCheckContextMenu(sender As Object, e As C1.Win.C1SpellChecker.ContextMenuEventArgs) Handles SpellChecker.ContextMenuCreated

        Dim ToDissol As New List(Of ToolStripMenuItem)

        For Each tsmi As Object In e.Menu.Items
            ' The exact type is compared, so subclasses of ToolStripMenuItem are neither hooked
            ' nor removed.
            If tsmi.GetType = GetType(ToolStripMenuItem) Then
                Dim x As ToolStripMenuItem = DirectCast(tsmi, ToolStripMenuItem)
                If x.Name = ResourceStrings.LookupString(15430) Or x.Name = ResourceStrings.LookupString(15437) Then
                    ToDissol.Add(x)
                End If
                ' The handler is removed before it is added, so an item seen again in a later menu
                ' still ends up with only one Click handler.
                RemoveHandler x.Click, AddressOf Me.OnContextMenuItemClick
                AddHandler x.Click, AddressOf Me.OnContextMenuItemClick
            End If
        Next

        ' Items are removed after the loop because changing e.Menu.Items while iterating over it
        ' with For Each would throw.
        For Each tsmi As ToolStripMenuItem In ToDissol
            e.Menu.Items.Remove(tsmi)
        Next

    End Sub

#End Region

#Region "Klick auf einen Kontextmenüeintrag"
    ''' <summary>
    ''' Applies a spell-checker menu choice to the last focused text box, unless
    ''' OnContextMenuStripItemClicked has already handled this click. It then clears
    ''' _contextItemPicked for the next click.
    ''' </summary>
    Private Sub OnContextMenuItemClick(sender As Object, e As System.EventArgs)
        Dim entry As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)

        If _contextItemPicked = False Then
            ' _contextMenuHandled is set only when KontextmenüBehandlung reports success, so the
            ' strip handler skips the same click only in that case.
            If KontextmenüBehandlung(_activeTextBox, entry.Text) = True Then
                _contextMenuHandled = True
            End If
        End If
        _contextItemPicked = False

    End Sub

#End Region

#Region "Klick im Kontextmenü-Strip"
    ''' <summary>
    ''' Applies an ItemMenu choice to the control that opened the strip, unless
    ''' OnContextMenuItemClick has already handled it. It always clears _contextMenuHandled
    ''' afterwards.
    ''' </summary>
    Private Sub OnContextMenuStripItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ItemMenu.ItemClicked

        If _contextMenuHandled = False Then
            Dim kontextMenüStrip As ContextMenuStrip = CType(sender, ContextMenuStrip)

            Dim sourceControlname As String = CStr(kontextMenüStrip.SourceControl.Name)
            ' Finds the source control by name anywhere in the form and takes the first match. A
            ' missing match throws on index 0, and a non-TextBox match fails the cast.
            Dim textBByClickedItem As TextBox = CType(Me.Controls.Find(sourceControlname, True)(0), TextBox)

            KontextmenüBehandlung(textBByClickedItem, e.ClickedItem.Text)
            ' Sets the flag that makes OnContextMenuItemClick ignore the same click.
            _contextItemPicked = True
        End If
        _contextMenuHandled = False

    End Sub
#End Region

#Region "Aktives Textfeld merken"
    ''' <summary>
    ''' Each of these Enter handlers records its box as _activeTextBox, the target
    ''' OnContextMenuItemClick uses.
    ''' </summary>
    Private Sub OnFirstFieldEnter(ByVal sender As Object, e As System.EventArgs) Handles RegionTextBox.Enter

        _activeTextBox = RegionTextBox
    End Sub

    Private Sub OnSecondFieldEnter(ByVal sender As Object, e As System.EventArgs) Handles CityTextBox.Enter

        _activeTextBox = CityTextBox
    End Sub

    Private Sub OnThirdFieldEnter(ByVal sender As Object, e As System.EventArgs) Handles DistrictTextBox.Enter

        _activeTextBox = DistrictTextBox
    End Sub
    Private Sub OnFourthFieldEnter(ByVal sender As Object, e As System.EventArgs) Handles StreetTextBox.Enter

        _activeTextBox = StreetTextBox
    End Sub
    Private Sub OnFifthFieldEnter(ByVal sender As Object, e As System.EventArgs) Handles PostalCodeTextBox.Enter

        _activeTextBox = PostalCodeTextBox
    End Sub

#End Region

#Region "Datumsfeld Leave"
    ''' <summary>
    ''' When the end date is left, the range is checked first; a failed check leaves the other
    ''' fields unchanged. Then SecondCheckBox, OptionCheckBox and the day count are updated.
    ''' </summary>
    Private Sub OnDateRangeChanged(sender As Object, e As System.EventArgs) Handles FollowingDate.Leave
        If ValidateDateRange() = False Then
            Exit Sub
        End If
        ' A real end date unchecks SecondCheckBox, because when that box is checked Ausfalltage
        ' counts up to today instead of up to the end date.
        If Me.FollowingDate.Datum.CustomFormat <> ResourceStrings.LookupString(29325) Then
            Me.SecondCheckBox.Checked = False
        End If
        ' Setting OptionCheckBox to match IsLongAbsence means ValidateAbsenceCheckbox finds no
        ' mismatch when CheckedChanged fires, so no prompt appears.
        If IsLongAbsence() = True Then
            Me.OptionCheckBox.Checked = True
        Else
            Me.OptionCheckBox.Checked = False
        End If
        Me.InputTextBox.Text = CStr(Ausfalltage("", ""))


    End Sub

#End Region


#Region "Datumsprüfung"

    ''' <summary>
    ''' Returns False only when the end date is before the start date, or when both dates are the
    ''' same and the user declines. With no start date but an end date, the user either clears the
    ''' end date or is sent to the start picker, and True is returned.
    ''' </summary>
    Private Function ValidateDateRange() As Boolean
        ValidateDateRange = True

        If Me.LeadingDate.Datum.CustomFormat = ResourceStrings.LookupString(29325) And Me.FollowingDate.Datum.CustomFormat <> ResourceStrings.LookupString(29325) Then
            If MsgBox(ResourceStrings.LookupString(477816), MsgBoxStyle.YesNo, ResourceStrings.LookupString(478129)) = MsgBoxResult.Yes Then

                ' Clearing the end date also resets ReportDatePicker to the no-date format and
                ' unchecks SecondCheckBox.
                Me.FollowingDate.Datum.Text = ""
                Me.FollowingDate.Datum.Format = DateTimePickerFormat.Custom
                Me.FollowingDate.Datum.CustomFormat = ResourceStrings.LookupString(29325)
                Me.ReportDatePicker.Format = DateTimePickerFormat.Custom
                Me.ReportDatePicker.CustomFormat = ResourceStrings.LookupString(29325)
                Me.SecondCheckBox.Checked = False
            Else
                Me.LeadingDate.Aufklappen()
            End If
            Exit Function
        End If

        Try
            If Me.FollowingDate.Datum.CustomFormat <> ResourceStrings.LookupString(29325) And Me.LeadingDate.Datum.CustomFormat <> ResourceStrings.LookupString(29325) Then

                ' Only the date part is compared. For example, a start of the 5th at 14:00 and an
                ' end of the 5th at 09:00 count as the same day, not as an earlier end.
                If CDate(Me.FollowingDate.Datum.Value.Date) < CDate(Me.LeadingDate.Datum.Value.Date) Then
                    MsgBox(ResourceStrings.LookupString(478138),
                        MsgBoxStyle.Information, ResourceStrings.LookupString(15202))
                    Me.LeadingDate.Aufklappen()
                    Return False
                End If

                If CDate(Me.FollowingDate.Datum.Value.Date) = CDate(Me.LeadingDate.Datum.Value.Date) Then
                    If MsgBox(ResourceStrings.LookupString(478093), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481)) = MsgBoxResult.No Then
                        Me.FollowingDate.Select()
                        Me.FollowingDate.Focus()
                        Return False
                    End If

                End If

            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

#End Region

#Region "Datumsprüfung umgekehrt"
    ''' <summary>
    ''' Same checks as ValidateDateRange, used when the start date is left. If there is a start date
    ''' and no end date, it returns True at once. When both dates are equal it uses its own prompt
    ''' and returns focus to the start picker.
    ''' </summary>
    Private Function ValidateDateRangeReversed() As Boolean
        ValidateDateRangeReversed = True
        If Me.LeadingDate.Datum.CustomFormat <> ResourceStrings.LookupString(29325) And Me.FollowingDate.Datum.CustomFormat = ResourceStrings.LookupString(29325) Then
            Exit Function
        End If

        If Me.LeadingDate.Datum.CustomFormat = ResourceStrings.LookupString(29325) And Me.FollowingDate.Datum.CustomFormat <> ResourceStrings.LookupString(29325) Then
            If MsgBox(ResourceStrings.LookupString(477816), MsgBoxStyle.YesNo, ResourceStrings.LookupString(478129)) = MsgBoxResult.Yes Then

                Me.FollowingDate.Datum.Text = ""
                Me.FollowingDate.Datum.Format = DateTimePickerFormat.Custom
                Me.FollowingDate.Datum.CustomFormat = ResourceStrings.LookupString(29325)
                Me.ReportDatePicker.Format = DateTimePickerFormat.Custom
                Me.ReportDatePicker.CustomFormat = ResourceStrings.LookupString(29325)
                Me.SecondCheckBox.Checked = False
            Else
                Me.LeadingDate.Aufklappen()
            End If
            Exit Function
        End If

        Try
            If Me.FollowingDate.Datum.CustomFormat <> ResourceStrings.LookupString(29325) And Me.LeadingDate.Datum.CustomFormat <> ResourceStrings.LookupString(29325) Then

                If CDate(Me.FollowingDate.Datum.Value.Date) < CDate(Me.LeadingDate.Datum.Value.Date) Then
                    MsgBox(ResourceStrings.LookupString(478138),
                        MsgBoxStyle.Information, ResourceStrings.LookupString(15202))
                    Me.LeadingDate.Aufklappen()
                    Return False
                End If

                If CDate(Me.FollowingDate.Datum.Value.Date) = CDate(Me.LeadingDate.Datum.Value.Date) Then
                    If MsgBox(ResourceStrings.LookupString(478150), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481)) = MsgBoxResult.No Then
                        Me.LeadingDate.Select()
                        Return False
                    End If

                End If

            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function


#End Region

#Region "AusfallTage erkennen"
    ''' <summary>
    ''' Returns the day count between start and end, or between start and today when SecondCheckBox
    ''' is checked. The count is 0 when the needed dates are missing. For example, a start on the
    ''' 3rd and an end on the 7th gives 4.
    ''' </summary>
    Private Function Ausfalltage(Optional ByVal strVonDat As String = "", Optional strBisDat As String = "") As Integer

        Dim intTage As Integer = Nothing
        ' A picker holding no date leaves its string empty; callers pass empty strings, so only
        ' real dates fill them.
        If Me.LeadingDate.Datum.CustomFormat <> ResourceStrings.LookupString(29325) Then
            strVonDat = Me.LeadingDate.Datum.Value.ToShortDateString()
        End If

        If Me.FollowingDate.Datum.CustomFormat <> ResourceStrings.LookupString(29325) Then
            strBisDat = Me.FollowingDate.Datum.Value.ToShortDateString()
        End If

        If Me.SecondCheckBox.Checked = True Then

            If strVonDat <> "" Then
                ' Round-tripping through ToShortDateString drops the time of day, so the count
                ' runs from midnight of the start day.
                Dim DatVon As Date = CDate(CDate(strVonDat).ToShortDateString)

                ' With SecondCheckBox checked, a start on the 1st and today on the 4th gives 3.
                ' With no start date the result stays 0, which Nothing gives for Integer.
                intTage = CInt(DateDiff(DateInterval.Day, DatVon, Today))

            End If

            Return intTage
        End If


        If strVonDat <> "" And strBisDat <> "" Then
            Dim DatVon As Date = CDate(CDate(strVonDat).ToShortDateString)
            ' Both dates are present here. Equal dates give 0, and an end date before the start
            ' date gives a negative count.
            intTage = CInt(DateDiff(DateInterval.Day, DatVon, CDate(strBisDat)))

            Return intTage
        End If

        ' Reached when a start or end string is empty. The result stays 0 unless both pickers
        ' carry a real format.
        Dim DatVon1 As Date = CDate(Me.LeadingDate.Datum.Value.ToShortDateString)
        If Me.LeadingDate.Datum.CustomFormat <> ResourceStrings.LookupString(29325) And Me.FollowingDate.Datum.CustomFormat <> ResourceStrings.LookupString(29325) Then
            intTage = CInt(DateDiff(DateInterval.Day, DatVon1, Me.FollowingDate.Datum.Value))
        End If

        Return intTage

    End Function

#End Region

#Region "AusfallTageEnterKey"
    ''' <summary>
    ''' True only when Ausfalltage returns more than 3. For example, 4 days gives True and 3 days
    ''' gives False; otherwise the initial False is returned.
    ''' </summary>
    Private Function IsLongAbsence() As Boolean

        IsLongAbsence = False

        If Ausfalltage("", "") > 3 Then
            IsLongAbsence = True
            Return IsLongAbsence
        End If

    End Function


#End Region

#Region "AusfallTageAbfrage"
    ''' <summary>
    ''' Returns False when OptionCheckBox disagrees with IsLongAbsence and the user answers No, and
    ''' focuses the checkbox in that case. Agreement, or a Yes answer, returns True.
    ''' </summary>
    Private Function ValidateAbsenceCheckbox() As Boolean

        ValidateAbsenceCheckbox = False
        If IsLongAbsence() = True And Me.OptionCheckBox.Checked = False Then
            If MsgBox(ResourceStrings.LookupString(477972), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481)) = MsgBoxResult.No Then
                Me.OptionCheckBox.Focus()
                Exit Function
            Else

                ValidateAbsenceCheckbox = True
                Exit Function
            End If

        End If
        If IsLongAbsence() = False And Me.OptionCheckBox.Checked = True Then
            If MsgBox(ResourceStrings.LookupString(477366), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481)) = MsgBoxResult.No Then
                Me.OptionCheckBox.Focus()
                Exit Function
            Else

                ValidateAbsenceCheckbox = True
                Exit Function
            End If

        End If

        ValidateAbsenceCheckbox = True

    End Function

#End Region

#Region "Ausfalltag-Kennzeichen"

    ''' <summary>
    ''' Ignored while _isLoading is set. A rejected change flips the box back, which raises
    ''' CheckedChanged again; the box now agrees with IsLongAbsence, so that second pass validates.
    ''' ButtonPanel is marked changed only when _isInitialized2 is not set.
    ''' </summary>
    Private Sub OnAbsenceCheckedChanged(sender As Object, e As System.EventArgs) Handles OptionCheckBox.CheckedChanged
        If Me._isLoading = True Then
            Exit Sub
        End If
        If ValidateAbsenceCheckbox() = False Then
            Me.OptionCheckBox.Checked = Not Me.OptionCheckBox.Checked
            Exit Sub
        End If

        If Me._isInitialized2 = True Then
            Exit Sub
        End If
        Me.ButtonPanel.HasChanged = True
    End Sub

#End Region


#Region "Validierung der Eingabefelder"

    ''' <summary>
    ''' Each Validating handler passes its box to ValidateField. None of them sets e.Cancel, so
    ''' focus is never held back here.
    ''' </summary>
    Private Sub OnFirstFieldValidating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles YearTextBox.Validating
        DatabaseUpdater.ValidateField(YearTextBox)


    End Sub

    Private Sub OnSecondFieldValidating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MonthTextBox.Validating
        DatabaseUpdater.ValidateField(MonthTextBox)

    End Sub

    Private Sub OnThirdFieldValidating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles StreetTextBox.Validating
        DatabaseUpdater.ValidateField(StreetTextBox)


    End Sub

    Private Sub OnFourthFieldValidating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles PostalCodeTextBox.Validating
        DatabaseUpdater.ValidateField(PostalCodeTextBox)
    End Sub

    Private Sub OnFifthFieldValidating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ShareTextBox.Validating
        DatabaseUpdater.ValidateField(ShareTextBox)

    End Sub
    Private Sub OnSixthFieldValidating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TotalTextBox.Validating
        DatabaseUpdater.ValidateField(TotalTextBox)
    End Sub

    Private Sub OnSeventhFieldValidating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles NotesTextBox.Validating
        DatabaseUpdater.ValidateField(NotesTextBox)
    End Sub

    Private Sub OnEighthFieldValidating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles RegionTextBox.Validating
        DatabaseUpdater.ValidateField(RegionTextBox)
    End Sub
    Private Sub OnNinthFieldValidating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles CityTextBox.Validating
        DatabaseUpdater.ValidateField(CityTextBox)
    End Sub
    Private Sub OnTenthFieldValidating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles DistrictTextBox.Validating
        DatabaseUpdater.ValidateField(DistrictTextBox)
    End Sub

#End Region


#Region "Umsetzungsmaßnahmen-Datensatz"

#Region "UmsetzDeadlineLeave"
    ''' <summary>
    ''' Leaving the start picker always switches it to the format from key 161109. From then on it
    ''' no longer counts as holding no date in the checks that follow.
    ''' </summary>
    Private Sub OnDateFormatReset(sender As Object, e As System.EventArgs) Handles LeadingDate.Leave
        Dim sender1 As DateTimePicker = LeadingDate.Datum

        sender1.Format = DateTimePickerFormat.Custom
        sender1.CustomFormat = ResourceStrings.LookupString(161109)

        ' A failed reversed check stops before the title, the day count and OptionCheckBox are
        ' updated.
        If ValidateDateRangeReversed() = False Then
            Exit Sub
        End If
        UpdateTitleText()
        Me.InputTextBox.Text = CStr(Ausfalltage("", ""))
        If IsLongAbsence() = True Then
            Me.OptionCheckBox.Checked = True
            Exit Sub
        End If
        Me.OptionCheckBox.Checked = False

    End Sub


#End Region


#End Region


#Region "Zeitdatum Validation"


    ''' <summary>
    ''' On a digit from 1 to 9 typed into ReportDatePicker while it shows a custom format, the
    ''' picker switches to time format. Its value is set to the start date at the typed hour. Delete
    ''' resets the picker to the no-date format and marks the form changed.
    ''' </summary>
    Private Sub OnNumpadDateKeyDown(ByVal sender As System.Object, ByVal e As KeyEventArgs) Handles ReportDatePicker.KeyDown
        Try

            Dim curKey As Integer
            Dim nr As Integer = -1

            curKey = nr
            ' With NumLock on, keypad digits 1–9 are mapped to their character codes 49–57, so
            ' they are treated like the top-row digits checked below.
            If My.Computer.Keyboard.NumLock Then

                Select Case e.KeyData
                    Case Keys.NumPad1
                        curKey = 49
                    Case Keys.NumPad2
                        curKey = 50
                    Case Keys.NumPad3
                        curKey = 51
                    Case Keys.NumPad4
                        curKey = 52
                    Case Keys.NumPad5
                        curKey = 53
                    Case Keys.NumPad6
                        curKey = 54
                    Case Keys.NumPad7
                        curKey = 55
                    Case Keys.NumPad8
                        curKey = 56
                    Case Keys.NumPad9
                        curKey = 57
                End Select
            End If

            ' Top-row digit keys 1–9 already carry key values 49–57 and are taken directly.
            If e.KeyValue >= 49 And e.KeyValue <= 57 Then
                curKey = e.KeyValue
            End If

            'Verändert das Zeitdatum-Format für das Zeitdatum Deadline
            With Me.ReportDatePicker

                If .Format = DateTimePickerFormat.Custom And Me.LeadingDate.Datum.CustomFormat <> ResourceStrings.LookupString(29325) Then
                    If curKey >= 49 And curKey <= 57 Then

                        .Format = DateTimePickerFormat.Time

                        ' Subtracting 48 turns the key code back into the digit. For example,
                        ' NumPad3 gives 51, so the hour digit is 3. Day, month and year come from
                        ' LeadingDate and are joined with looked-up separators and a looked-up
                        ' suffix.
                        Dim Leerdatum As String = Me.LeadingDate.Datum.Value.Day & ResourceStrings.LookupString(22237) & Me.LeadingDate.Datum.Value.Month & ResourceStrings.LookupString(22237) & Me.LeadingDate.Datum.Value.Year & ResourceStrings.LookupString(477416) & (curKey - 48).ToString() & ResourceStrings.LookupString(477397)
                        ' The string is parsed according to the current culture, so the separators
                        ' must match its date format or the conversion throws into the Catch
                        ' block.
                        .Value = CType(Leerdatum, DateTime)

                        .Focus()
                        .Select()

                        ' Forwards the key to the form's own OnKeyDown and then sends a looked-up
                        ' key sequence to the focused picker.
                        Me.OnKeyDown(e)

                        SendKeys.Send(ResourceStrings.LookupString(477393))

                    End If
                End If
                If e.KeyCode = Keys.Delete Then
                    .Format = DateTimePickerFormat.Custom
                    Me.ButtonPanel.HasChanged = True
                    ' ButtonPanel is marked changed before the format is reset to the no-date
                    ' string.
                    .CustomFormat = ResourceStrings.LookupString(29325)
                    MyBase.OnKeyDown(e)

                End If
            End With

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub


#End Region

End Class
