' Edits one employee's record of one qualification: whether and when it was acquired, an optional
' expiry date, and a read-only grid of training appointments linked to both. Load wires the
' navigator and button bar, then calls FormClear, which loads the pers_Qualif row, fills the grid
' and pickers, lays out the validity section through FrmStp and sets the status image through
' FrmStpSetzen. The isInit flag silences the change handlers while code sets control values, so
' only user edits set ButtonBar.HasChanged. A picker whose CustomFormat is a single space means
' "no date", and HandleUpdate and FrmStpSetzen both test for that marker.
Imports System.Data.Common
Imports lorreVel

Public Class frmMitarbeiterQuali

    ''' <summary>
    ''' The next four values are filled in by the caller before the form is shown; FormClear
    ''' overwrites them when PersQualif names an existing pers_Qualif row.
    ''' </summary>
    Public strQuali As String
    Public intQualinr As Integer
    Public strMAName As String
    Public intPersId As Integer
    ''' <summary>
    ''' Any value other than -1 is used as a pers_Qualif Id, and employee and qualification are then
    ''' read from that row.
    ''' </summary>
    Public PersQualif As Integer = -1   ' Bedeutet keine Zuordnung vom Mitarbeiter
    ''' <summary>
    ''' 2 means the right is not yet known; FormClear then replaces it with the access-right value,
    ''' and 1 disables every control on the form.
    ''' </summary>
    Public PrmSt As Integer = 2
    ''' <summary>
    ''' Both sizes are passed to sbBckCol on every Paint; mintHght is taken from the width when the
    ''' form object is built, so it does not follow later resizing.
    ''' </summary>
    Private mintBrWdth As Int16 = 45 * DatabaseUpdater.UiScale
    Private mintHght As Int16 = CType(Me.Width / 3, Int16)

    ''' <summary>
    ''' True while code sets control values; the change handlers return at once, so those changes
    ''' neither mark the form as changed nor trigger recalculation.
    ''' </summary>
    Private isInit As Boolean
    ''' <summary>
    ''' Navigator index of the qualification being shown, restored when saving fails on a navigator
    ''' change.
    ''' </summary>
    Private mintAnzahlSelIndex As Integer
    ''' <summary>
    ''' Current layout state of the validity section; FrmStp compares against it so the height shift
    ''' is never applied twice.
    ''' </summary>
    Private mblnZusaetzlicheTD As Boolean
    ''' <summary>
    ''' Set after every successful save and never reset here, so the caller can tell that stored
    ''' data changed.
    ''' </summary>
    Public bFrmHasChanges As Boolean

    Private Sub frmQualinr_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            With Me
                ' Must be set before any control value is touched, because FormClear below runs
                ' with this flag still true.
                .isInit = True
                .Icon = My.Resources.vzk
                .LeftPanel.BackgroundImage = My.Resources.vwo.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX / 2, DatabaseUpdater.ScaledOffsetY / 2, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                .RightPanel.BackgroundImage = My.Resources.vwr.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX / 2, DatabaseUpdater.ScaledOffsetY / 2, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                .TitleLabel.Font = modShared.gFntTtl2
                .TitleLabel.ForeColor = AppGlobals.ButtonColor
                .Size = My.Settings.frmMitarbeiterQualiSize
                Call DatabaseUpdater.ControlHighlighter.InitializeGrid(.TrainingGrid)

                ' FormClear may still swap these two when the navigator list has only one entry.
                Me.QualiNavigator.Visible = DatabaseUpdater.ShowNavigation
                Me.QualiLabel.Visible = Not (DatabaseUpdater.ShowNavigation)

                AddHandler Me.QualiNavigator.indexChanged, AddressOf JvCboNavII1_indexChanged

                AddHandler .ButtonBar.SchliessenClick, AddressOf Schliessen
                AddHandler .ButtonBar.AlteWerteSetzen, AddressOf AlteWerteSetzen

                .AcceptButton = .ButtonBar.AcceptControl
                .CancelButton = .ButtonBar.CancelControl

                If DatabaseUpdater.DebugMode Then Call DatabaseUpdater.IncrementEntryCount(Me.Name)
                ' The dialog is centred on its parent only when pfcCenterFrm returns False.
                If ModGlobal.pfcCenterFrm(Me, "") = False Then Me.CenterToParent()
            End With
            ' During this first call isInit is true, which makes FrmStp adopt the qualification's
            ' layout flag rather than compare it.
            Call FormClear()
            isInit = False                  ' ja ich habe den Schalter gerade auf 'false' gesetzt ;-)
        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "")
        End Try
    End Sub

    Private Sub FormClear()
        Dim iMn As Integer
        Try
            ' The record is read by employee and qualification when no pers_Qualif Id was given,
            ' otherwise by its Id joined with Users to get the employee.
            Dim datTab As DBDaten = New DBDaten(AppGlobals.FDB)

            If PersQualif = -1 Then
                datTab.HoleDaten("Select * from pers_Qualif Where persnr = " & intPersId.ToString & " and Qualnr = " & intQualinr.ToString, True)
            Else
                ' Die Qualifikation ist bereits einem Mitarbeiter zugeordnet
                datTab.HoleDaten("Select U.Name, U.Id, Quali.* From pers_Qualif Quali, Users U Where U.Id = Quali.PersNr And Quali.Id = " & CStr(PersQualif), True)
                ' Only exactly one matching row is accepted; any other count resets the names to
                ' empty and both ids to -1.
                If datTab.AnzahlZeilen = 1 Then
                    strMAName = DatabaseMaintenance.GetDisplayLabel(CInt(datTab.Tabelle.Rows.Item(0)("id").ToString))
                    strQuali = DatabaseMaintenance.GetEntryName(CInt(datTab.Tabelle.Rows.Item(0)("QualiNr").ToString))
                    intQualinr = CInt(datTab.Tabelle.Rows.Item(0)("QualiNr").ToString)
                    intPersId = CInt(datTab.Tabelle.Rows.Item(0)("id").ToString)
                Else
                    strMAName = ""
                    strQuali = ""
                    intQualinr = -1
                    intPersId = -1
                End If
            End If

            Me.QualiLabel.Text = strQuali
            ' A name longer than one character becomes the title; otherwise a hint tells the user
            ' to choose the qualification from the menu.
            If strMAName.Length > 1 Then
                Me.TitleLabel.Text = strMAName
            Else
                Me.TitleLabel.Text = "Die Qualifikation die Sie für den Mitarbeiter zuordnen wollen wählen Sie im Menü aus. "
            End If
            ' Titles over 40 characters are cut to 38 and end in a carriage return; a 45-character
            ' name shows its first 38 characters.
            If Me.TitleLabel.Text.Length > 40 Then Me.TitleLabel.Text = Me.TitleLabel.Text.Substring(0, 38) & CStr(ChrW(Keys.Enter))

            ' Datagrid für die Terminauswahl füllen
            With TrainingGrid
                Dim datTabTermine As DBDaten = New DBDaten(AppGlobals.FDB)
                ' Appointments reach this grid only through Termin_Quali rows that match both the
                ' employee and the qualification.
                datTabTermine.HoleDaten("Select T.* From Termine T, Termin_Quali TQ WHere T.TerminId = TQ.TerminId And TQ.PersNr = " & CStr(Me.intPersId) & " and TQ.QualiNr = " & CStr(intQualinr), True)
                .DataSource = datTabTermine.Tabelle

                ' All columns are hidden first, so only the three columns shown below stay visible
                ' whatever the query returns.
                For intI As Integer = 0 To .Columns.Count - 1
                    .Columns(intI).Visible = False
                Next
                Dim s As String
                For intI As Integer = 0 To .Columns.Count - 1
                    s = .Columns(intI).Name
                Next

                .Columns("Titel").Visible = True
                .Columns("Schulungsbeginn").Visible = True
                .Columns("Schulungsende").Visible = True

                .Columns("Schulungsbeginn").HeaderText = "Beginn"
                .Columns("Schulungsende").HeaderText = "Ende"

                ' Date cells are cut to their date part so the grid shows no time of day; empty
                ' cells are left as DBNull.
                For Each row As DataGridViewRow In .Rows
                    If row.Cells("Schulungsbeginn").Value Is DBNull.Value = False Then
                        Dim datum As Date = CDate(row.Cells("Schulungsbeginn").Value).Date
                        row.Cells("Schulungsbeginn").Value = datum
                    End If
                    If row.Cells("Schulungsende").Value Is DBNull.Value = False Then
                        Dim datum As Date = CDate(row.Cells("Schulungsende").Value).Date
                        row.Cells("Schulungsende").Value = datum
                    End If
                Next

                ' A new check box column is appended on every call, including each reload from the
                ' navigator. Its width is four twentieths of the grid minus 5, e.g. 75 pixels on a
                ' 400-pixel grid.
                Dim newCheckBoxCol As New DataGridViewCheckBoxColumn
                With newCheckBoxCol
                    .TrueValue = "x"
                    .FalseValue = "-"
                    .DataPropertyName = ".gui.Inhaltsspalte"
                    .HeaderText = "X"
                    .Tag = "System.Boolean"
                    .Width = CInt(Me.TrainingGrid.Width / 20 * 4) - 5
                    .HeaderCell.ToolTipText = ""

                    .Visible = True
                End With
                Me.TrainingGrid.Columns.Add(newCheckBoxCol)

            End With

            ' With no record, or a record without an acquisition date, the dialog starts in the
            ' blank, unacquired state.
            If datTab.AnzahlZeilen = 0 Then
                Call FormClear2()
            Else
                With datTab.Tabelle.Rows.Item(0)
                    If .Item("Timestamp") Is DBNull.Value Then
                        Call FormClear2()
                    Else
                        Me.AcquiredCheck.Checked = True
                        Me.AcquiredPicker.Value = CDate(.Item("Timestamp")).Date
                        ' A missing expiry date is shown as a blank picker through the
                        ' single-space custom format, which HandleUpdate later writes back as
                        ' DBNull.
                        If .Item("Timestamp_Ende") Is DBNull.Value Then
                            Me.ValidUntilPicker.Format = DateTimePickerFormat.Custom
                            Me.ValidUntilPicker.CustomFormat = " "
                        Else
                            Me.ValidUntilPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern
                            Me.ValidUntilPicker.Format = DateTimePickerFormat.Short
                            Me.ValidUntilPicker.Value = CDate(.Item("Timestamp_Ende")).Date
                        End If
                    End If
                End With
            End If

            Dim dTab1 As New DBDaten(AppGlobals.FDB)
            ' If the qualification has no row, Rows.Item(0) throws and the exception goes to the
            ' handler at the end, which skips the rest of the setup.
            dTab1.HoleDaten("Select * from Quali Where Id = " & CStr(Me.intQualinr), True)
            Dim r As DataRow = dTab1.Tabelle.Rows.Item(0)
            If r.Item("jahre") Is DBNull.Value Then
            Else
                ' Validity in months is years times 12 plus months, e.g. 2 years and 6 months give
                ' 30; the label text is only replaced when the total is above zero.
                iMn = CInt(r.Item("jahre")) * 12
            End If
            If r.Item("Monate") Is DBNull.Value Then
                Me.MonthsLabel.Text = "-"
            Else
                iMn += CInt(r.Item("Monate"))
            End If
            If iMn > 0 Then
                Me.MonthsLabel.Text = "Die Gültigkeitsmonate sind jetzt " & iMn.ToString & " Monate"
            End If

            Dim blnZusaetzlicheTD As Boolean = False
            ' Only a stored value of exactly 1 switches on the expanded validity section.
            If r.Item("ZusaetzlicheTerminDaten") Is DBNull.Value = False Then
                If CInt(r.Item("ZusaetzlicheTerminDaten")) = 1 Then blnZusaetzlicheTD = True
            End If
            ' The stored layout state is only replaced during initialization; on navigator reloads
            ' FrmStp compares the new flag with the current layout and shifts the controls only
            ' when it differs.
            If isInit = True Then Me.mblnZusaetzlicheTD = blnZusaetzlicheTD

            Call Me.FrmStp(blnZusaetzlicheTD)

            If Me.PrmSt = 2 Then Me.PrmSt = AppGlobals.GetAccessRight("Rechte_Module_PersP_Schulung_StP")   ' = true wenn keine Schreibrechte vorliegen
            ' With PrmSt equal to 1 every control, including the pickers and the check box, is
            ' disabled for this form.
            If Me.PrmSt = 1 Then Call AppGlobals.SetControlsEnabled(Me.Controls, False)

            If PersQualif = -1 Then Me.AcquiredCheck.Focus()


            ' The navigator is only used when it lists more than one qualification; then the
            ' current one is selected and its index kept for a rollback.
            If QualiNavigator.jvCboNavLst.Count > 1 And intQualinr.ToString <> Nothing Then
                Me.QualiNavigator.NavComboBox.SelectedValue = Me.intQualinr
                mintAnzahlSelIndex = Me.QualiNavigator.NavComboBox.SelectedIndex
                Me.QualiNavigator.bolInit = True
            Else
                Me.QualiNavigator.Visible = False
                Me.QualiLabel.Visible = True
            End If

            Me.TooltipHelper.SetToolTip(Me.QualiNavigator.NavComboBox, (CType(Me.QualiNavigator.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst)).Text)

            Call FrmStpSetzen()

            ' Reset last because on navigator reloads isInit is false, so the control changes made
            ' above run the change handlers, which set this flag.
            Me.ButtonBar.HasChanged = False
        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "")
        End Try
    End Sub


    ''' <summary>
    ''' Runs when another qualification is picked in the navigator; unsaved changes are offered for
    ''' saving first.
    ''' </summary>
    Private Sub JvCboNavII1_indexChanged()
        Try
            If Me.ButtonBar.HasChanged = True Then
                Dim mr As MsgBoxResult = MsgBox("Möchten Sie alle Änderungen speichern?", MsgBoxStyle.YesNo, "Frage")
                If mr = MsgBoxResult.Yes Then
                    If HandleUpdate() = True Then
                        Me.ButtonBar.HasChanged = False
                        Me.bFrmHasChanges = True
                        ' After a successful save the navigator entry is given the current label
                        ' text.
                        Me.QualiNavigator.UpdateItem(Integer.Parse(intQualinr.ToString), QualiLabel.Text)
                    Else
                        ' The handler is detached while the old index is restored, so resetting
                        ' the selection does not run this method again, and the form keeps the
                        ' unsaved values.
                        RemoveHandler QualiNavigator.indexChanged, AddressOf JvCboNavII1_indexChanged
                        Me.QualiNavigator.NavComboBox.SelectedIndex = mintAnzahlSelIndex
                        AddHandler QualiNavigator.indexChanged, AddressOf JvCboNavII1_indexChanged
                        Exit Sub
                    End If
                End If
            End If

            ' neue ID für den ausgewählten Datensatz übernehmen
            Me.intQualinr = CType(Me.QualiNavigator.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id

            ' Answering No discards the edits, because FormClear reloads everything for the newly
            ' selected qualification.
            Call Me.FormClear()
        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' True means the expanded validity section with the expiry date. During initialization only
    ''' False changes the layout; afterwards a shift happens only when the state actually differs
    ''' from mblnZusaetzlicheTD.
    ''' </summary>
    Private Sub FrmStp(ByVal e As Boolean)
        Dim p1 As New Point()
        Dim intPaBrMa As Integer
        Dim intPaBrMi As Integer

        If isInit = True Then
            If e = True Then Exit Sub
        Else
            If mblnZusaetzlicheTD = e Then Exit Sub
        End If

        mblnZusaetzlicheTD = e

        If e = True Then                    ' sind weitere Termindaten angezeigt worden?
            Me.ToggleLabel.Text = "gültig"

            intPaBrMa = 16   ' Die Größenveränderung, die sich ergibt im eingeklappter Zustand
            intPaBrMi = 140  ' ~ Im ausgeklappten Zustand
        Else
            Me.ToggleLabel.Text = "ungültig"

            intPaBrMa = -16
            intPaBrMi = -140
        End If

        ' Collapsing moves the training group up by 16 pixels and makes it 16 pixels taller, while
        ' the validity group loses the same 16, so the training group's bottom edge stays put.
        Me.ValidityGroup.Height += intPaBrMa       ' die Erhöhung wird addiert
        Me.TrainingGroup.Height -= intPaBrMa      ' hier wird die Erhöhung abgezogen
        p1.X = Me.TrainingGroup.Location.X
        p1.Y = Me.TrainingGroup.Location.Y + intPaBrMa
        Me.TrainingGroup.Location = p1

        Me.MonthsLabel.Visible = e
        Me.ValidUntilPicker.Visible = e

        Me.ValidUntilPicker.Enabled = e

    End Sub

    ''' <summary>
    ''' Closes without saving and without setting a dialog result.
    ''' </summary>
    Private Sub AlteWerteSetzen()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Blanks both pickers with the single-space format, which the other methods read as "no date",
    ''' and disables them.
    ''' </summary>
    Private Sub FormClear2()
        With AcquiredCheck
            .Checked = False
        End With

        With Me.AcquiredPicker
            .Format = DateTimePickerFormat.Custom
            .CustomFormat = " "
        End With

        With Me.ValidUntilPicker
            .Format = DateTimePickerFormat.Custom
            .CustomFormat = " "
        End With
        Me.AcquiredPicker.Enabled = False

        Me.ValidUntilPicker.Enabled = False

    End Sub

    ''' <summary>
    ''' Checks and saves only when something changed; every No answer leaves the dialog open without
    ''' saving.
    ''' </summary>
    Sub Schliessen()
        Dim mr As MsgBoxResult
        If Me.ButtonBar.HasChanged = True Then
            If AcquiredCheck.Checked = False Then
                mr = MsgBox("Sie haben noch nicht bestätigt, dass Sie die Qualifikation erworben haben. Bitte bestätigen Sie dies vor dem Speichervorgang" & vbCrLf & vbCrLf &
                            "Möchten Sie nicht bestätigen?", MsgBoxStyle.YesNo, "Frage")
                If mr = MsgBoxResult.No Then Exit Sub
            Else

                ' A negative day difference means the acquisition date lies after today.
                If DateDiff(DateInterval.DayOfYear, Me.AcquiredPicker.Value, Today) < 0 Then
                    mr = MsgBox("Für die Zukunft planen Sie, dass Sie die Qualifikation erwerben. Das heißt, dass Sie jetzt noch nicht Qualifiziert sind." & vbCrLf & vbCrLf _
                                & "Möchten Sie trotzdem speichern?", MsgBoxStyle.YesNo, "Frage")
                    If mr = MsgBoxResult.No Then Exit Sub
                End If
            End If

            ' The expiry checks only run when the validity section is expanded; Short format means
            ' a date is shown, any other format means the expiry is blank.
            If ValidUntilPicker.Visible = True Then
                If Me.ValidUntilPicker.Format = DateTimePickerFormat.Short Then        ' ist der Datumswert angezeigt?
                    If Me.ValidUntilPicker.Value < Me.AcquiredPicker.Value Then
                        mr = MsgBox("Aufgrund einem Fehlers sind Sie momentan weniger als am erworben. Sie werden bevor Sie am erworben sind weniger. Das heißt, Sie sind für immer unqualifiziert " & vbCrLf & vbCrLf _
                                    & "Möchten Sie trotzdem speichern?", MsgBoxStyle.YesNo, "Frage")
                        If mr = MsgBoxResult.No Then Exit Sub
                    End If
                Else
                    mr = MsgBox("Wenn Sie sich nicht zwischen 'Dauerhaft' und 'noch unbefristet' entscheiden" & vbCrLf & vbCrLf _
                                & "Möchten Sie trotzdem speichern?", MsgBoxStyle.YesNo, "Frage")
                    If mr = MsgBoxResult.No Then Exit Sub
                End If

            End If
            ' When saving fails the dialog stays open so the user can retry or close.
            If HandleUpdate() = False Then Exit Sub

            ' After saving, the daily appointment list for qualifications is rebuilt from the
            ' saved settings and redisplayed when the daily display is on.
            Call DatabaseUpdater.TagesTermine.TagesTermineholen(DatabaseUpdater.TagesTermine.DicTQualifH, DatabaseUpdater.TagesTermine.AnzahlTQualifH, My.Settings.TagesQualiAnfang, My.Settings.TagesQualiEnde, My.Settings.TagesQualiVoraus, TerminArt.Qualifikation)
            If My.Settings.Tagesanzeige = True Then Call DatabaseUpdater.TagesTermine.gTgsTrmAnzeigeSetzen()
        End If
        ' OK is also returned when nothing was changed.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the pickers into the pers_Qualif row for the current employee and qualification and
    ''' returns True only when Speichern returns 0. Errors are reported and give False.
    ''' </summary>
    Private Function HandleUpdate() As Boolean
        Dim bln As Boolean = False

        Try
            Dim dTab2 As DBDaten = New DBDaten(AppGlobals.FDB)
            dTab2.HoleDaten("Select * from pers_Qualif Where persnr = " & intPersId.ToString & " and Qualnr = " & intQualinr.ToString, True)
            Dim datanneu As Boolean
            If dTab2.AnzahlZeilen = 1 Then datanneu = False Else datanneu = True

            ' When no row exists the table is empty, so the new row becomes Rows(0), which the
            ' assignments below use in either case.
            If datanneu = True Then
                Dim datarow As DataRow = dTab2.Tabelle.NewRow
                dTab2.Tabelle.Rows.Add(datarow)
                dTab2.Tabelle.Rows(0)("PersNr") = intPersId.ToString
                dTab2.Tabelle.Rows(0)("QualiNr") = intQualinr.ToString
            End If

            If Me.AcquiredCheck.Checked = True Then
                dTab2.Tabelle.Rows(0)!Timestamp = Me.AcquiredPicker.Value.Date
            Else
                dTab2.Tabelle.Rows(0)!Timestamp = DBNull.Value
            End If

            ' The blank single-space format makes Text a single space, which is stored as no
            ' expiry date.
            If Me.ValidUntilPicker.Text = " " Then
                dTab2.Tabelle.Rows(0)!Timestamp_Ende = DBNull.Value
            Else
                dTab2.Tabelle.Rows(0)!Timestamp_Ende = Me.ValidUntilPicker.Value.Date
            End If

            If dTab2.Speichern() = 0 Then
                bln = True

                Me.ButtonBar.HasChanged = False
                Me.bFrmHasChanges = True
            End If

        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "")
        End Try

        Return bln
    End Function


    ''' <summary>
    ''' Checking enables the acquisition date and derives an expiry from it; unchecking blanks both
    ''' dates.
    ''' </summary>
    Private Sub chkErworben_CheckedChanged(sender As Object, e As EventArgs) Handles AcquiredCheck.CheckedChanged
        Try
            If isInit = True Then Exit Sub

            If Me.AcquiredCheck.Checked = True Then
                Me.AcquiredPicker.Format = DateTimePickerFormat.Short
                Me.AcquiredPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern
                Me.AcquiredPicker.Enabled = True
                Call TooltipAuswahl()
            Else
                Call FormClear2()
            End If

            Me.ButtonBar.HasChanged = True
            Call FrmStpSetzen()
        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Derives the expiry date from the acquisition date and the qualification's validity:
    ''' acquisition plus the total months, minus one day. Acquired on 15 March with 24 months gives
    ''' 14 March two years later.
    ''' </summary>
    Private Sub TooltipAuswahl()
        Try
            Dim dat As DBDaten = New DBDaten(AppGlobals.FDB)

            Dim i As Integer = 0
            dat.HoleDaten("select * from Quali where Id = " & CStr(intQualinr), True)
            With dat.Tabelle.Rows(0)
                If .Item("jahre") Is DBNull.Value = False Then
                    i = CInt(.Item("jahre").ToString) * 12
                    ' Either field being present enables the expiry picker, even when the total
                    ' comes to zero months.
                    Me.ValidUntilPicker.Enabled = True
                End If

                If .Item("Monate") Is DBNull.Value = False Then
                    i += CInt(.Item("Monate").ToString)
                    Me.ValidUntilPicker.Enabled = True
                End If

                If i > 0 Then
                    Me.ValidUntilPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern
                    Me.ValidUntilPicker.Format = DateTimePickerFormat.Short
                    ' Setting the value raises ValidUntilPicker.ValueChanged, which marks the form
                    ' changed and recomputes the status when the value differs.
                    Me.ValidUntilPicker.Value = Me.AcquiredPicker.Value.AddMonths(i)
                    Me.ValidUntilPicker.Value = Me.ValidUntilPicker.Value.AddDays(-1)
                End If
            End With
        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "")
        End Try
    End Sub

    Private Sub dtpErworben_ValueChanged(sender As Object, e As EventArgs) Handles AcquiredPicker.ValueChanged
        If isInit = True Then Exit Sub

        ' Picking a date while the picker is blank makes the chosen date visible.
        If Me.AcquiredPicker.CustomFormat = " " Then
            Me.AcquiredPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern
            Me.AcquiredPicker.Format = DateTimePickerFormat.Short
        End If

        Call Me.FrmStpSetzen()
        Call TooltipAuswahl()
        Me.ButtonBar.HasChanged = True
    End Sub

    Private Sub dtpGiltBis_ValueChanged(sender As Object, e As EventArgs) Handles ValidUntilPicker.ValueChanged
        If isInit = True Then Exit Sub

        Me.ButtonBar.HasChanged = True
        Call Me.FrmStpSetzen()

    End Sub

    ''' <summary>
    ''' Paints the form background with the sizes fixed in the fields.
    ''' </summary>
    Private Sub FormWegweiser_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        modShared.sbBckCol(Me, e, mintBrWdth, mintHght)
    End Sub

    ''' <summary>
    ''' Location and size are stored on every close attempt. Closing is cancelled unless the button
    ''' bar allows it, and the selection dialog is shown in both cases.
    ''' </summary>
    Private Sub frmQualinr_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        My.Settings.frmMitarbeiterQuali = Me.Location
        My.Settings.frmMitarbeiterQualiSize = Me.Size
        My.Settings.Save()
        If Me.ButtonBar.CloseNachricht = True Then
            e.Cancel = False
        Else
            e.Cancel = True
        End If
        DatabaseUpdater.ShowSelectionDialog(Me.Name)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Entering a blank expiry picker switches it to the short date format so a date can be typed.
    ''' </summary>
    Private Sub dtpGiltBis_Enter(sender As Object, e As EventArgs) Handles ValidUntilPicker.Enter
        If isInit = True Then Exit Sub

        Me.ValidUntilPicker.Format = DateTimePickerFormat.Short
        Me.ValidUntilPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern
    End Sub

    Private Sub frmQualinr_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F1 Then
            Call Hilfe.pdfNamedDest(Me.Name)
        End If
    End Sub

    Private Sub picF1_Click(sender As Object, e As EventArgs) Handles picF1.Click
        Call lorreVel.Hilfe.pdfNamedDest(Me.Name)
    End Sub

    Private Sub frmQualinr_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Widths are set once the form is shown: the title takes ten twentieths and each date
        ' column three, so a 600-pixel grid gives 300, 90 and 90.
        Me.TrainingGrid.Columns("Titel").Width = Me.TrainingGrid.Width / 20 * 10
        Me.TrainingGrid.Columns("Schulungsbeginn").Width = Me.TrainingGrid.Width / 20 * 3
        Me.TrainingGrid.Columns("Schulungsende").Width = Me.TrainingGrid.Width / 20 * 3
    End Sub

    Private Sub dtpGiltBis_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ValidUntilPicker.KeyUp
        Try
            ' isInit is raised so that setting Value to today does not run the ValueChanged
            ' handler; the change is flagged directly instead, and the status image is not
            ' recomputed here.
            If e.KeyCode = Keys.Delete Then     ' Entf-Taste -> Datumswert entfernen
                isInit = True
                With Me.ValidUntilPicker
                    .Format = DateTimePickerFormat.Custom
                    .CustomFormat = " "
                    .Value = DateAndTime.Today

                    Me.ButtonBar.HasChanged = True
                End With
                isInit = False
            End If
        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "")
        End Try
    End Sub

    Private Sub dtpErworben_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AcquiredPicker.KeyUp
        Try
            If e.KeyCode = Keys.Delete Then     ' Entf-Taste -> Datumswert entfernen
                ' isInit keeps the CheckedChanged handler from running when FormClear2 unchecks
                ' the box.
                isInit = True
                Call FormClear2()
                Me.ButtonBar.HasChanged = True

                isInit = False
            End If
        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Derives a status code from both pickers: 1 qualified, 2 no acquisition date, 3 expired, 4
    ''' acquired in the future, 5 no expiry date. Acquired last year with expiry yesterday gives 3.
    ''' </summary>
    Private Sub FrmStpSetzen()
        Dim intImage As Integer = 0

        ' With the expiry hidden only the acquisition date counts, and a blank acquisition date
        ' overrides the future check.
        If Me.ValidUntilPicker.Visible = False Then
            If Me.AcquiredPicker.Value.Date > Today Then
                intImage = 4
            Else
                intImage = 1
            End If
            If Me.AcquiredPicker.CustomFormat = " " Then
                intImage = 2
            End If
        Else
            If Me.AcquiredPicker.CustomFormat = " " Then
                intImage = 2
            Else
                If Me.AcquiredPicker.Value.Date > Today Then
                    intImage = 4
                Else
                    If Me.ValidUntilPicker.CustomFormat = " " Then
                        intImage = 5
                    Else
                        If Me.ValidUntilPicker.Value.Date < Today Then
                            intImage = 3
                        Else
                            intImage = 1
                        End If
                    End If
                End If
            End If
        End If

        Select Case intImage
            Case 1
                'Bild 1 Passt alles, Sie sind Qualifiziert
                TooltipHelper.SetToolTip(Me.StatusPicture, "Sie haben die Qualifikation")
                StatusPicture.Image = My.Resources.vxs
            Case 2
                TooltipHelper.SetToolTip(Me.StatusPicture, "Sie brauchen die Qualifikation - gerne erworben")
                StatusPicture.Image = My.Resources.vxx
            Case 3
                TooltipHelper.SetToolTip(Me.StatusPicture, "Sie brauchen die Qualifikation - gerne erworben")
                StatusPicture.Image = My.Resources.vxx
            ' No tooltip is set here, so the previous tooltip text stays.
            Case 4
                StatusPicture.Image = My.Resources.vxx
            Case 5 'unbestimmt
                TooltipHelper.SetToolTip(Me.StatusPicture, "unbefristet...")
                StatusPicture.Image = My.Resources.vxz
        End Select
    End Sub

End Class
