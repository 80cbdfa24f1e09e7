' Event handlers for the form's report date picker, document button and a checkbox. The date
' picker switches from its custom format to time format when the user clicks or enters it, taking
' its day, month and year from LeadingDate. The checkbox checks the formats of LeadingDate and
' FollowingDate before filling InputTextBox from Ausfalltage. The document button saves the record
' and then opens a modal document dialog, and it also accepts dropped files; both paths need the
' record key ObjID and end with RefreshDocButton. The flags _isLoading and _isInitialized2 silence
' handlers during setup, and ButtonPanel.HasChanged marks unsaved edits.
Partial Public Class frmUnfallstatistik
    Inherits System.Windows.Forms.Form

#Region "Form Controls"
    Private Sub UpdateChangedFlag(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ReportDatePicker.ValueChanged
        Try
            ' Value changes made while the form loads are not user edits, so they must not mark
            ' the record as changed.
            If _isLoading = True Then Exit Sub
            If ReportDatePicker.CustomFormat.Length > 2 And _isLoading = False Then ButtonPanel.HasChanged = True
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    Private Sub OpenDocumentDialog(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ImageButton.Click
        ' Documents are keyed by ObjID, so the button does nothing until the record has a key.
        If ObjID Is Nothing Then Exit Sub
        Dim antwort As MsgBoxResult = MsgBox(ResourceStrings.LookupString(477403), MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299))
        If antwort = vbNo Then Exit Sub
        ' If saving fails, the dialog is not opened, because documents would otherwise attach to
        ' an unsaved state.
        If TrySaveRecord() = False Then Exit Sub
        Dim displayLabel As String = DatabaseMaintenance.GetDisplayLabel(Integer.Parse(ObjID))
        Dim dokform As New frmDokuVerwaltung With {.Tabelle = ResourceStrings.LookupString(80167), .ExtNr = ObjID, .PrmSt = _baseRight}
        ' The caption is the month text and the year text joined by a lookup separator, then
        ' wrapped in two more lookup strings.
        Dim cap As String = MonthTextBox.Text & ResourceStrings.LookupString(29325) & YearTextBox.Text
        dokform.Aufruftext = ResourceStrings.LookupString(477308) & cap & ResourceStrings.LookupString(14645)
        FadeEffect.BeginFadeIn(Me, False)
        dokform.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' before the fade-out.
        dokform.Dispose()
        FadeEffect.BeginFadeOut(Me)
        ' The number of documents may have changed, so the button text and tooltip are reloaded.
        RefreshDocButton()
    End Sub
    Private Sub TruncateLabelText(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles SearchLabel.TextChanged
        ' With tri = 38, text containing the lookup substring is cut to 49 characters plus a
        ' suffix only when it is longer than 53; other text is cut to 38 plus the suffix when it
        ' is longer than 42. Setting Text here raises TextChanged again, so the shortened text is
        ' checked once more.
        Dim tri As Integer = 38
        With SearchLabel
            If LCase(.Text).Contains(ResourceStrings.LookupString(218471)) Then
                If Len(.Text) > tri + 15 Then
                    .Text = .Text.Substring(0, tri + 11) & ResourceStrings.LookupString(215536)
                End If
            Else
                If Len(.Text) > tri + 4 Then
                    .Text = .Text.Substring(0, tri) & ResourceStrings.LookupString(215536)
                End If
            End If
        End With
    End Sub
    Private Sub ApplyDateFormatOnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles ReportDatePicker.MouseDown
        ' After the picker switches to Time format this test fails, so later clicks leave the
        ' value alone.
        If LeadingDate.Datum.Format = DateTimePickerFormat.Custom And ReportDatePicker.Format = DateTimePickerFormat.Custom Then
            ReportDatePicker.Format = DateTimePickerFormat.Time
            ReportDatePicker.CustomFormat = ResourceStrings.LookupString(477291)
            ' Day, month and year are joined with a lookup separator and suffix and then parsed by
            ' CDate, which follows the current culture's date order.
            Dim dt As String = CStr(LeadingDate.Datum.Value.Day) & ResourceStrings.LookupString(22237) & LeadingDate.Datum.Value.Month _
                & ResourceStrings.LookupString(22237) & LeadingDate.Datum.Value.Year & ResourceStrings.LookupString(477269)
            ReportDatePicker.Value = CDate(dt)
            ReportDatePicker.Update()
            ReportDatePicker.Show()
        End If
    End Sub
    ''' <summary>
    ''' Repeats the MouseDown conversion, so that keyboard focus converts the picker too.
    ''' </summary>
    Private Sub ApplyDateFormatAndShow(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ReportDatePicker.Enter
        If LeadingDate.Datum.Format = DateTimePickerFormat.Custom And ReportDatePicker.Format = DateTimePickerFormat.Custom Then
            ReportDatePicker.Format = DateTimePickerFormat.Time
            ReportDatePicker.CustomFormat = ResourceStrings.LookupString(477291)
            Dim dt As String = CStr(LeadingDate.Datum.Value.Day) & ResourceStrings.LookupString(22237) & LeadingDate.Datum.Value.Month _
                & ResourceStrings.LookupString(22237) & LeadingDate.Datum.Value.Year & ResourceStrings.LookupString(477269)
            ReportDatePicker.Value = CDate(dt)
            ReportDatePicker.Update()
            ReportDatePicker.Show()
        End If
    End Sub
    Private Sub ApplyDateFormatAndUpdate(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles ReportDatePicker.MouseUp
        ' Unlike the MouseDown and Enter handlers, this one leaves CustomFormat unchanged.
        If LeadingDate.Datum.Format = DateTimePickerFormat.Custom And ReportDatePicker.Format = DateTimePickerFormat.Custom Then
            ReportDatePicker.Format = DateTimePickerFormat.Time
            Dim dt As String = CStr(LeadingDate.Datum.Value.Day) & ResourceStrings.LookupString(22237) & LeadingDate.Datum.Value.Month _
                & ResourceStrings.LookupString(22237) & LeadingDate.Datum.Value.Year & ResourceStrings.LookupString(477269)
            ReportDatePicker.Value = CDate(dt)
            ReportDatePicker.Update()
        End If
    End Sub
    Private Sub ScaleControlHeights(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim tm As Boolean = YearTextBox.Focus
        With PostalCodeTextBox
            ' The Double quotient is converted back to the Integer Height; with UiScale 1.25, a
            ' height of 25 becomes 20.
            .Height = .Height / DatabaseUpdater.UiScale
        End With
        With DistrictTextBox
            .Height = .Height / DatabaseUpdater.UiScale
        End With
        StreetTextBox.Height = StreetTextBox.Height / DatabaseUpdater.UiScale
        RegionTextBox.Height = RegionTextBox.Height / DatabaseUpdater.UiScale
        CityTextBox.Height = CityTextBox.Height / DatabaseUpdater.UiScale
    End Sub
    Private Sub ValidateAndCalculateDays(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles SecondCheckBox.CheckedChanged
        If _isInitialized2 = True Then Exit Sub
        If SecondCheckBox.Checked = True Then
            ' Setting Checked to False re-enters this handler, which then skips the checks and
            ' still sets HasChanged.
            If LeadingDate.Datum.CustomFormat = ResourceStrings.LookupString(29325) Then
                MsgBox(ResourceStrings.LookupString(477275), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                SecondCheckBox.Checked = False
                Exit Sub
            Else
                If FollowingDate.Datum.CustomFormat <> ResourceStrings.LookupString(29325) Then
                    MsgBox(ResourceStrings.LookupString(477598), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    SecondCheckBox.Checked = False
                    Exit Sub
                End If
            End If
            ' Ausfalltage is called with two empty strings, and its result replaces the text box
            ' content.
            InputTextBox.Text = Ausfalltage("", "")
        End If
        ButtonPanel.HasChanged = True
    End Sub
#End Region

#Region "Drag and Drop"
    Private Sub HandleDragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) _
        Handles ImageButton.DragEnter
        ' While _dropCount is below 2 the effect stays at None, so the drop is refused.
        If _dropCount < 2 Then Exit Sub
        ' If the user declines to save, the effect stays unset and the drop is rejected.
        If ObjID = Nothing Then
            Dim antwort As MsgBoxResult = MsgBox(ResourceStrings.LookupString(477674), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15784))
            If antwort = vbYes Then
                SaveChanges()
            Else
                Exit Sub
            End If
        End If
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If
    End Sub
    Private Sub HandleFileDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) _
        Handles ImageButton.DragDrop
        Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
        If files.Length > 0 Then
            For Each file As String In files
                ' Each non-empty path is opened against the record key, and the button is
                ' refreshed after each file.
                If file.Length > 0 Then
                    DocumentTools.OpenDocumentForm(file, ResourceStrings.LookupString(80167), ObjID)
                    RefreshDocButton()
                End If
            Next
        End If
    End Sub
    Private Sub RefreshDocButton()
        ' Element 0 of the returned array is the button caption and element 1 the tooltip; CInt
        ' needs ObjID to be numeric.
        Dim btnText() As String = lorreVel.modShared.getDokBtnText(AppGlobals.FDB, ResourceStrings.LookupString(80167), CInt(ObjID))
        ImageButton.Text = btnText(0)
        HelpToolTip.SetToolTip(ImageButton, btnText(1))
    End Sub
#End Region

End Class
