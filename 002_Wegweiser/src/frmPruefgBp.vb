' Dialog for entering an inspection requirement for a work equipment item or a Psa item, with bPsa
' choosing which. It opens in one of two ways: on a stored appointment record given by TerminID,
' or as a new follow-up prefilled from a previous inspection. Load configures the form and calls
' UpdateForm, which loads or prefills the fields and then clears ButtonPanel.HasChanged; after
' that, user edits set the flag. The panel's OK runs Schliessen, which saves through Speichern
' when something changed or the form is a follow-up, refreshes the daily appointment lists and
' closes with OK. FollowUpButton_Click opens a second instance of this form with bolFolge set, so
' that instance always saves a new record.
Imports lorreVel
Imports lorreVel.modShared

Public Class frmPruefgBp

    Dim lngX As Long
    ''' <summary>
    ''' intL and intT are the offsets handed to sbBckCol on every Paint. intL scales with UiScale,
    ''' and intT is a third of the form width at field initialization.
    ''' </summary>
    Dim intL As Short = 40 * UiScale
    Dim intT As Short = Width / 3
    Public ArbeitsmittelID As String = Nothing
    Public PersmittelID As String = Nothing
    ''' <summary>
    ''' When Prmst is 1, UpdateForm calls SetControlsEnabled with False on the form's controls.
    ''' </summary>
    Public Prmst As Integer
    ''' <summary>
    ''' Key of the stored record; when it is empty, saving creates a new record. Speichern fills it
    ''' with the new key after saving, so a later save from the same form updates that row.
    ''' </summary>
    Public TerminID As String
    ''' <summary>
    ''' True when opened from the appointment list. It shows ArbButton, leaves the item IDs
    ''' untouched on save and reopens the selection dialog on close.
    ''' </summary>
    Public bVonTermine As Boolean
    Public bPsa As Boolean = False 'false=Arbeitsmittel; true=Psa
    'Die Werte für Follow-Up
    Public strAMMittel As String = ""
    ''' <summary>
    ''' Prefill values for a follow-up, copied into the text boxes by UpdateForm when TerminID is
    ''' empty.
    ''' </summary>
    Public strPruefer As String = ""
    Public strPruefung As String = ""
    Public strKommentar As String = ""
    Public strIntervall As String = ""
    ''' <summary>
    ''' The follow-up's proposed date is this date plus strIntervall months.
    ''' </summary>
    Public datPruefDat As DateTime
    ''' <summary>
    ''' Marks a follow-up instance: FollowUpButton is hidden and Schliessen saves even without
    ''' edits.
    ''' </summary>
    Public bolFolge As Boolean = False
    ''' <summary>
    ''' True while Load runs; only CommentTextBox_Change consults it to avoid flagging a change.
    ''' </summary>
    Dim bolInit As Boolean
    ''' <summary>
    ''' Starts True, so closing without changes still ends with OK. Speichern sets it False when
    ''' validation or saving fails, which keeps the form open.
    ''' </summary>
    Dim bolSpeichern As Boolean = True


    Private Const cStrKeine As String = "Keine"
    '(1) Klasse DB-Daten (Prüfdaten)
    Private pDb As New DBDaten(FDB)

    ''' <summary>
    ''' Set when a spell-check suggestion was already applied, so the following ItemClicked handler
    ''' does not apply the item a second time; that handler resets it.
    ''' </summary>
    Dim bolKontext As Boolean = False


    Private Declare Function GetSystemMetrics Lib "USER32.DLL" (ByVal p0 As Long) As Long

    ''' <summary>
    ''' Ends the dialog with Cancel without saving; Load wires it to the button panel's
    ''' AlteWerteSetzen event.
    ''' </summary>
    Private Sub Abbrechen()
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmPruefung_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        sbBckCol(Me, e, intL, intT, 0, 0)  'Wichtig für den Linearen-Farbverlauf
    End Sub


    Private Sub frmPruefung_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            'RechtschreibPrüfung einstellen
            Spellcheck.UserDictionary.FileName = ResultFilePath
            Spellcheck.MainDictionary.FileName = Application.StartupPath & "\Spellmain.xml"
            Spellcheck.UserDictionary.Enabled = My.Settings.Rechtschreib 'nach Einstellung
            Spellcheck.MainDictionary.Enabled = My.Settings.Rechtschreib 'nach Einstellung

            If DebugMode Then
                IncrementEntryCount(Me.Name) 'wg. Bildschirm-Sperre
            End If
            'zentrieren
            If Not ModGlobal.pfcCenterFrm(Me, "") Then
                ' Falls back to centering on the owner when pfcCenterFrm returns False.
                CenterToParent()
            End If

            Icon = My.Resources.Icon_72iT1

            'Hilfe-Video
            CamPictureBox.Visible = show4WegweiserFilm
            ToolTipHelp.SetToolTip(Me.CamPictureBox, "Achtung: Ton schaltet Ihren Lautsprecher ein!")

            ' The thumbnail is half the scaled offset in each direction, and bPsa chooses the
            ' picture.
            If Not bPsa Then 'false=Arbeitsmittel, true=Psa
                Me.ThumbnailPanel.BackgroundImage = My.Resources.Warndreieck.GetThumbnailImage(CInt(ScaledOffsetX / 2), CInt(ScaledOffsetY / 2), ThumbnailCallback, Nothing)
            Else
                Me.ThumbnailPanel.BackgroundImage = My.Resources.iPsa.GetThumbnailImage(CInt(ScaledOffsetX / 2), CInt(ScaledOffsetY / 2), ThumbnailCallback, Nothing)
            End If

            ' Suppresses change tracking in CommentTextBox_Change while the form is being filled;
            ' cleared at the end of Load.
            bolInit = True
            'ZweiButtons
            'Event verknüpfen (sender.getType.)
            AddHandler ButtonPanel.SchliessenClick, New jvZweiButtons.SchliessenClickEventHandler(AddressOf Schliessen)
            AddHandler ButtonPanel.AlteWerteSetzen, New jvZweiButtons.AlteWerteSetzenEventHandler(AddressOf Abbrechen)
            'Buttons an Form
            Me.AcceptButton = ButtonPanel.btnOK
            Me.CancelButton = ButtonPanel.btnCancel
            'ctlDatum
            AddHandler Me.DatePicker.Tastendruck, AddressOf DatePicker_Tastendruck
            AddHandler Me.DatePicker.DatumSchliessen, AddressOf DatePicker_Schliessen
            Me.DatePicker.Davor = True
            Me.DatePicker.jvFormat = GetShortDatePattern()
            Me.DatePicker.AnderesDatum = Nothing


            'bei Eingabe kann hier DatumAbBis gesetzt werden
            If bVonTermine Then
                Me.ArbButton.Visible = True
            Else
                Me.ArbButton.Visible = False
            End If

            ' Must run before the label logic below, which reads row 0 of pDb as loaded by
            ' UpdateForm.
            UpdateForm()

            'Label "für Mangel von":
            'wenn keine Betriebsbegehung vorhanden, Label unsichtbar schalten
            If strAMMittel = "" Then
                Me.LabelDevice.Visible = False
            Else
                Dim itT As Integer
                ' A null Persmittel column marks a work equipment record; otherwise the record is
                ' Psa and ArbButton is relabelled.
                If pDb.Tabelle.Rows(0)(flngPersmittelID) Is DBNull.Value Then
                    'vorhandenes Arbeitsmittel auf True; kürzen nach " - keine Termin-Info in Überschrift übernehmen
                    itT = strAMMittel.IndexOf(mcstrStrich)
                    ' Cuts the text at mcstrStrich only when the separator is found past index 1;
                    ' e.g. a separator found at index 8 leaves the first 8 characters.
                    If itT > 1 Then
                        strAMMittel = strAMMittel.Substring(0, itT)
                    End If
                    Me.LabelDevice.Text = "gerügter Mangel: " & strAMMittel 'ggf kürzen
                Else
                    itT = strAMMittel.IndexOf(mcstrStrich)
                    If itT > 1 Then
                        strAMMittel = strAMMittel.Substring(0, itT)
                    End If
                    Me.LabelDevice.Text = "aufgrund: " & strAMMittel
                    Me.ArbButton.Text = "wechseln in PSB"
                End If
            End If

            'Kommente und Prüfer
            ApplyMaxLengths(pDb.Tabelle, Me.Controls)

            Me.TitleLabel.ForeColor = ButtonColor
            Me.TitleLabel.Font = gFntTtl2

            'um Änderungen zu erkennen
            bolInit = False
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try
    End Sub
    'für Änderungen aus DatePicker_Tastendruck
    Private Sub DatePicker_Tastendruck()
        Me.ButtonPanel.HasChanged = True
    End Sub
    'für Änderungen aus DatePicker_Schliessen
    Private Sub DatePicker_Schliessen()
        Me.ButtonPanel.HasChanged = True
    End Sub


    ''' <summary>
    ''' Fills the form in one of two ways. With a TerminID it loads that record, copies its columns
    ''' into the controls and remembers which item ID the record holds; if this throws, a message is
    ''' shown and the form closes. Without a TerminID it loads the table structure and prefills from
    ''' the follow-up fields. AlteWerteSetzen also calls it to restore values.
    ''' </summary>
    Public Sub UpdateForm()
        Try
            Dim dtp As DateTimePicker
            dtp = DatePicker.Datum
            ' Defaults to today; the loaded record or the follow-up proposal below overwrites it.
            dtp.Value = Now.Date

            If TerminID <> vbNullString Then
                Try
                    pDb.HoleDaten(cSatTypZuTermin & TerminID, True, True)
                    LoadControlsFromRow(pDb.Tabelle.Rows(0), Me.Controls)
                    ' Only one of the two IDs is set, decided by whether the Psa column is null.
                    If pDb.AnzahlZeilen > 0 Then
                        If pDb.Tabelle.Rows(0)(flngPersmittelID) Is DBNull.Value Then
                            ArbeitsmittelID = pDb.Tabelle.Rows(0)(flngArbeitsmittelID).ToString
                        Else
                            PersmittelID = pDb.Tabelle.Rows(0)(flngPersmittelID).ToString
                        End If
                    End If
                Catch ex As Exception
                    MsgBox(rsc.Value(4101), MsgBoxStyle.Critical, rsc.Value(657))
                    Me.Close()
                End Try
            Else
                'FollowUp
                'als Vorschlag aus Vorgänger eintragen, wenn FollowUp gecheckt,dann übernehmen
                Me.DatePicker.Datum.Format = DateTimePickerFormat.Custom
                ' A single space as custom format shows the picker blank. FollowUpButton_Click
                ' tests for this same value to detect that no date was set.
                Me.DatePicker.Datum.CustomFormat = " "

                pDb.HoleDaten(cSatTpy, True, False)
                Me.IntervalTextBox.Text = strIntervall
                Me.ExaminerTextBox.Text = strPruefer
                Me.ContentTextBox.Text = strPruefung
                Me.CommentTextBox.Text = strKommentar
                ' The proposed date is the previous date plus the interval in months; e.g.
                ' strIntervall "6" places it six months after datPruefDat. Only then is the normal
                ' short format restored. A non-numeric interval makes CInt throw into the outer
                ' handler.
                If strIntervall <> "" And datPruefDat <> Nothing Then
                    Me.DatePicker.Datum.Value = datPruefDat.AddMonths(CInt(strIntervall))
                    Me.DatePicker.Datum.CustomFormat = GetShortDatePattern()
                    Me.DatePicker.Datum.Format = DateTimePickerFormat.Short
                End If
            End If

            ' A follow-up form shows no follow-up button; otherwise the button follows the
            ' executed checkbox.
            If bolFolge Then
                Me.FollowUpButton.Visible = False
            Else
                Me.FollowUpButton.Enabled = Me.ExecutedCheckBox.Checked
            End If
            'es folgt ein weiterer Bildschirm ->DatumAbBis muss auf enabled=False gesetzt sein
            If Prmst = 1 Then
                'DatumAbBis sperren
                SetControlsEnabled(Me.Controls, False)
            End If

            ' Filling the text boxes above fired their TextChanged handlers. Resetting the flag
            ' here keeps a freshly loaded form from counting as changed.
            Me.ButtonPanel.HasChanged = False

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try

    End Sub

    ''' <summary>
    ''' Save-and-close path of the OK button. Speichern runs when the panel reports changes or the
    ''' form is a follow-up, which has no stored record yet. If bolSpeichern is still True, the form
    ''' reloads the daily appointment lists for work equipment and Psa, updates the daily display
    ''' when that setting is on and closes with OK; otherwise the form stays open.
    ''' </summary>
    Public Sub Schliessen()
        'Gibt es was zu speichern?
        If (Me.ButtonPanel.HasChanged) Or bolFolge = True Then
            'ja: Neuen Record anlegen oder einen bestehenden updaten
            Speichern()

        End If
        If bolSpeichern Then
            DialogResult = Windows.Forms.DialogResult.OK
            TagesTermine.TagesTermineholen(TagesTermine.DicTAMPruefH, TagesTermine.AnzahlTAMPruefH, My.Settings.TagesAbmAnfang, False, My.Settings.TagesAbmVoraus, TerminArt.Arbeitsmittel)
            TagesTermine.TagesTermineholen(TagesTermine.DicTPSAH, TagesTermine.AnzahlTPSAH, My.Settings.TagesPSAAnfang, False, My.Settings.TagesPSAVoraus, TerminArt.PersSicherArb)
            'Wenn Tagesanzeige dann noch Zusatzspeicher
            If My.Settings.Tagesanzeige Then
                TagesTermine.gTgsTrmAnzeigeSetzen()
            End If
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Reloads the stored or prefilled values, discarding edits.
    ''' </summary>
    Public Sub AlteWerteSetzen()
        Me.UpdateForm()
    End Sub

    ''' <summary>
    ''' Writes the form into row 0 of pDb. Without a TerminID it adds a new row after loading the
    ''' table structure, and one of the two item IDs must be known, else a message is shown. With a
    ''' TerminID it updates the row loaded by UpdateForm. Each early exit and any exception leave
    ''' bolSpeichern False, so Schliessen keeps the form open.
    ''' </summary>
    Private Sub Speichern()
        Try
            'Sonderzeichen-Prüfung
            If NamemitSonderzeichen(Me.ExaminerTextBox, False, True) Then
                bolSpeichern = False
                Exit Sub
            End If

            'neuen Record anlegen
            Dim Daten As DataRow
            If TerminID = vbNullString Then
                If Me.ArbeitsmittelID = vbNullString And Me.PersmittelID = vbNullString Then
                    MsgBox(rsc.Value(4102), MsgBoxStyle.Critical, rsc.Value(658))
                    bolSpeichern = False
                    Exit Sub
                End If
                'Abrufen des Datensatzes um die Struktur zu erhalten
                pDb.HoleDaten(cSatTpy, True, False)
                Daten = pDb.Tabelle.NewRow
                pDb.Tabelle.Rows.Add(Daten)
            Else
            End If

            'Eingabefelder in DB-Daten übernehmen
            SaveControlsToRow(pDb.Tabelle.Rows(0), Me.Controls)
            'Wenn aus Termin Record existiert und Arbeitsmittel/ Schutzausrüstung ist schon bekannt
            If Not Me.bVonTermine Then
                ' Only forms not opened from appointments assign the item IDs; an unset ID is
                ' stored as DBNull.
                If Me.ArbeitsmittelID <> vbNullString Then
                    pDb.Tabelle.Rows(0)(flngArbeitsmittelID) = Me.ArbeitsmittelID
                Else
                    pDb.Tabelle.Rows(0)(flngArbeitsmittelID) = DBNull.Value
                End If
                If Me.PersmittelID <> vbNullString Then
                    pDb.Tabelle.Rows(0)(flngPersmittelID) = Me.PersmittelID
                Else
                    pDb.Tabelle.Rows(0)(flngPersmittelID) = DBNull.Value
                End If
            End If


            pDb.Speichern(Me.Name, Nothing)
            'nach dem Speichern, steht der Schlüssel zur Verfügung
            TerminID = pDb.Tabelle.Rows(0)(flngID).ToString
            bolSpeichern = True


        Catch ex As Exception
            bolSpeichern = False
            clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try
    End Sub

    Private Sub ExaminerButton_Click(sender As Object, e As EventArgs) Handles ExaminerButton.Click

        ' Fades the form during the employee selection and restores it afterwards.
        FadeEffect.BeginFadeIn(Me, False)
        Button_Add()
        'reaktivieren
        FadeEffect.BeginFadeOut(Me)

    End Sub
    ''' <summary>
    ''' Lets the user pick an employee. The dialog result is split at carriage returns, and its
    ''' first part is used as the employee key. The examiner box gets the first name, plus two
    ''' spaces and the last name when that is not null. An empty selection changes nothing.
    ''' </summary>
    Public Sub Button_Add()

        'Bedienerauswahl
        Dim Tmp As String
        Tmp = ShowSelectionDialogWithUnit(SelectedTabNames.Mitarbeiter, False, 0, False, False, True, Nothing, "", "", Nothing)

        Dim strTemp() As String
        strTemp = Split(Tmp, Chr(13), -1, CompareMethod.Binary)

        Try
            If strTemp(0) <> vbNullString Then

                Try
                    Dim pMitarbeiter As New DBDaten(FDB)
                    pMitarbeiter.HoleDaten(cSatTmi & strTemp(0), True, False)
                    If pMitarbeiter.AnzahlZeilen > 0 Then
                        Dim dr As DataRow = pMitarbeiter.Tabelle.Rows(0)
                        Dim strMA As String = Nothing
                        strMA = dr(flngVorn1).ToString
                        If dr(flngNachn1) IsNot DBNull.Value Then
                            strMA &= "  " & dr(flngNachn1).ToString
                        End If
                        Me.ExaminerTextBox.Text = strMA

                        Me.ButtonPanel.HasChanged = True
                    End If
                Catch ex As Exception
                    clsJvErr.jvErr(ex, True, "", "", False, "0")
                End Try
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try
    End Sub
    Private Sub ExaminerTextBox_Change(sender As Object, e As EventArgs) Handles ExaminerTextBox.TextChanged
        Me.ButtonPanel.HasChanged = True
    End Sub

    ''' <summary>
    ''' Checking the box with a date after today asks for confirmation. Cancel unchecks the box,
    ''' which re-enters this handler with Checked False and disables FollowUpButton. Otherwise the
    ''' follow-up button is enabled exactly while the box is checked.
    ''' </summary>
    Private Sub ExecutedCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles ExecutedCheckBox.CheckedChanged
        If Me.ExecutedCheckBox.Checked Then
            If Me.DatePicker.Datum.Value.Date > Today.Date Then
                If MsgBox("Es soll eine Folgeprüfung angelegt werden, ohne dass das Datum der ersten Prüfung bereits abgelaufen ist! " &
                                Chr(13) & "Trotzdem fortfahren?", MsgBoxStyle.OkCancel, "Folgeprüfung anlegen") = MsgBoxResult.Cancel Then
                    Me.ExecutedCheckBox.Checked = False
                    Exit Sub
                End If
            End If
            Me.ButtonPanel.HasChanged = True
        End If
        Me.FollowUpButton.Enabled = Me.ExecutedCheckBox.Checked 'disable
    End Sub

    Private Sub ExecutedCheckBox_Click()
        Me.ButtonPanel.HasChanged = True
    End Sub

    Private Sub DatePicker_ValueChanged(sender As Object, e As EventArgs)
        Me.ButtonPanel.HasChanged = True
    End Sub

    ''' <summary>
    ''' Stores the window position, then lets ButtonPanel.CloseNachricht decide whether closing goes
    ''' on; False cancels. When the form was opened from appointments and closing is not cancelled,
    ''' the selection dialog is shown again under the form name. Psa uses the suffix "1", the same
    ''' suffix used for help and film.
    ''' </summary>
    Private Sub frmptb_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        My.Settings.frmPruefgBp = Me.Location
        My.Settings.Save()

        If Not Me.ButtonPanel.CloseNachricht() Then
            e.Cancel = True 'nicht schliessen
        Else
            e.Cancel = False
        End If
        If bVonTermine And Not e.Cancel Then
            If bPsa Then 'true=Psa
                DatabaseUpdater.ShowSelectionDialog(Me.Name & "1")
            Else
                DatabaseUpdater.ShowSelectionDialog(Me.Name)
            End If
        End If
        Windows.Forms.Application.DoEvents() 'Bildschirmsperre aufheben
    End Sub


    'Hilfe
    Private Sub frmPruefung_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp

        '1.1.1 Hilfe
        '*Wenn F1-Taste gedrückt, dann hilfe
        If e.KeyCode = Keys.F1 Then
            If bPsa Then 'true=Psa
                Hilfe.pdfNamedDest(Me.Name & "1", "")
            Else
                Hilfe.pdfNamedDest(Me.Name, "")
            End If
        End If

    End Sub

    Private Sub funkShowFilm(sender As Object, e As EventArgs) Handles CamPictureBox.Click
        If bPsa Then
            Hilfe.showFilm(Me.Name & "1")
        Else
            Hilfe.showFilm(Me.Name.ToString)
        End If
    End Sub

    Private Sub ArbButton_Click(sender As Object, e As EventArgs) Handles ArbButton.Click
        ' Only for a stored record: opens the work equipment or Psa form for the item in row 0
        ' with ObjAction 2. It chooses between them by the null Psa column, as Load does.
        If TerminID <> vbNullString Then
            'wenn Arbeitsmittel
            If pDb.Tabelle.Rows(0)(flngPersmittelID) Is DBNull.Value Then
                Dim frm As New frmArbeitsmittel
                frm.ObjAction = 2
                bKopf = False
                frm.ObjID = pDb.Tabelle.Rows(0)(flngArbeitsmittelID).ToString
                frm.ShowDialog()
            Else
                Dim frm As New PsaForm
                frm.ObjAction = 2
                bKopf = False
                frm.ObjID = pDb.Tabelle.Rows(0)(flngPersmittelID).ToString
                frm.ShowDialog()
            End If
        End If
    End Sub

    Private Sub picF1_Click(sender As Object, e As EventArgs) Handles picF1.Click
        If bPsa Then
            lorreVel.Hilfe.pdfNamedDest(Me.Name & "1")
        Else
            lorreVel.Hilfe.pdfNamedDest(Me.Name)
        End If
    End Sub

    Private Sub Pruefung_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Dim ptXY As Point
        ' Shifts the form 10 pixels right and down from where Load placed it, then focuses the
        ' date and divides the comment box height by UiScale.
        ptXY.X = Me.Location.X + 10
        ptXY.Y = Me.Location.Y + 10
        'Setzt das Formular um 10 weiter nach unten rechts
        Me.Location = ptXY

        'ctlDatum
        Me.DatePicker.Focus()

        CommentTextBox.Height = CommentTextBox.Height / UiScale
    End Sub


    Private Sub ExaminerTextBox_Leave(sender As Object, e As EventArgs) Handles ExaminerTextBox.Leave
        NamemitSonderzeichen(Me.ExaminerTextBox, False, True)
    End Sub

    Private Sub CommentTextBox_Change(sender As Object, e As EventArgs) Handles CommentTextBox.TextChanged
        If Not bolInit Then
            Me.ButtonPanel.HasChanged = True
        End If
    End Sub

    'neue Rechtschreibprüfung
    Private Sub Spellcheck_ContextMenuCreated(sender As Object, e As C1.Win.C1SpellChecker.ContextMenuEventArgs) Handles Spellcheck.ContextMenuCreated


        'Alle Prüfvorschläge aus dem Menü holen
        Dim pRechtsSeitern As New List(Of ToolStripMenuItem)()
        ' Each menu item gets PrüfImKontextMenü_ClickVorschlag attached once, since removing the
        ' handler before adding it avoids duplicates. Ignore and AddDictionary are collected for
        ' removal.
        For Each Item As Object In e.Menu.Items
            If Item.GetType Is GetType(ToolStripMenuItem) Then
                Dim pRechtsSeitern_Tester As ToolStripMenuItem = CType(Item, ToolStripMenuItem)
                'alle, die nicht schreiben
                If pRechtsSeitern_Tester.Name = "Ignore" Or pRechtsSeitern_Tester.Name = "AddDictionary" Then
                    pRechtsSeitern.Add(pRechtsSeitern_Tester)
                End If
                RemoveHandler pRechtsSeitern_Tester.Click, AddressOf PrüfImKontextMenü_ClickVorschlag
                AddHandler pRechtsSeitern_Tester.Click, AddressOf PrüfImKontextMenü_ClickVorschlag
            End If
        Next

        'Alle Seitern löschen
        For Each pRechtsSeitern_Tester As ToolStripMenuItem In pRechtsSeitern
            ' Removal happens in a second loop because removing items from e.Menu.Items while a
            ' For Each enumerates them would throw.
            e.Menu.Items.Remove(pRechtsSeitern_Tester)
        Next

    End Sub

    ''' <summary>
    ''' Applies the clicked item's text to CommentTextBox. When KontextmenüBehandlung reports True,
    ''' bolKontext tells the ItemClicked handler to skip this click.
    ''' </summary>
    Private Sub PrüfImKontextMenü_ClickVorschlag(sender As Object, e As EventArgs)
        Dim TSM As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        If KontextmenüBehandlung(CommentTextBox, TSM.Text) Then
            bolKontext = True
        End If

    End Sub
    'contextmenü schnell beendet
    Private Sub ContextMenuStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles TextContextMenu.ItemClicked
        Dim strCtrlName As String
        'test auf Kontextmenüwechsel
        If Not (bolKontext) Then
            'auf Klick aus TextBox prüfen
            strCtrlName = CType(sender, System.Windows.Forms.ContextMenuStrip).SourceControl.Name
            ' Finds the control that opened the menu by name across nested containers and treats
            ' it as a TextBox.
            Dim ctM() As Control = Me.Controls.Find(strCtrlName, True)
            Dim ctX As TextBox = CType(ctM(0), TextBox)
            'Kontextmenü bearbeiten
            KontextmenüBehandlung(ctX, e.ClickedItem.Text)
        End If
        'aufräumen bolKontext
        bolKontext = False

    End Sub

    Private Sub ContentTextBox_Change(sender As Object, e As EventArgs) Handles ContentTextBox.TextChanged
        Me.ButtonPanel.HasChanged = True
    End Sub

    'Follow-Up einzufügen
    Private Sub FollowUpButton_Click(sender As Object, e As EventArgs) Handles FollowUpButton.Click
        ' A blank picker (custom format " ") or an empty interval blocks the follow-up.
        If Me.DatePicker.Datum.CustomFormat = " " Or Me.IntervalTextBox.Text = "" Then
            MsgBox("Die neue Folgeprüfung kann nur dann starten, wenn die Intervalllänge in Monaten eingetragen und ein Prüfdatum gesetzt wurde. ", MsgBoxStyle.Information, "Follow-Up")
            Exit Sub
        End If
        ' Val must give a positive number, so e.g. "0" or "-3" is rejected.
        If Val(Me.IntervalTextBox.Text) <= 0 Then
            MsgBox("Die neue Folgeprüfung kann nur dann starten, wenn die Intervalllänge in Monaten eine positive Zahl hat. ", MsgBoxStyle.Information, "Follow-Up")
            Exit Sub
        End If
        'Follow-Up anlegen
        Try
            '1.neuen Prüfbedarf anlegen
            Dim tmp As New frmPruefgBp()
            'es muss entweder ArbeitsmittelID oder PersmittelID gesetzt sein
            If ArbeitsmittelID <> vbNullString Then
                'Ein Arbeitsmittel soll geprüft werden
                tmp.ArbeitsmittelID = ArbeitsmittelID
            ElseIf PersmittelID <> vbNullString Then
                'Eine Psa soll geprüft werden
                tmp.PersmittelID = PersmittelID
            End If
            'Unterscheidung Arbeitsmittel oder Schutzausrüstung
            tmp.bPsa = bPsa
            'dem neuen Formular, die Vorgabe geben
            tmp.bVonTermine = False
            'die Werte aus diesem Formular dem Neuen übergeben
            tmp.strIntervall = Me.IntervalTextBox.Text
            ' The new form receives the current texts; its UpdateForm copies them into its boxes
            ' because its TerminID is empty.
            tmp.strPruefer = Me.ExaminerTextBox.Text
            tmp.strPruefung = Me.ContentTextBox.Text
            tmp.strKommentar = Me.CommentTextBox.Text
            tmp.Text = "Folgeprüfung anlegen"
            tmp.TitleLabel.Text = "Folgeprüfung anlegen"
            If Me.DatePicker.Datum.CustomFormat = " " Then
                tmp.datPruefDat = Nothing
            Else
                tmp.datPruefDat = Me.DatePicker.Datum.Value
            End If
            ' bolFolge makes the new instance save on close even without edits and hides its own
            ' follow-up button. Its UpdateForm proposes datPruefDat plus the interval as the date,
            ' and its Speichern adds a new record.
            tmp.bolFolge = True
            If tmp.ShowDialog() = Windows.Forms.DialogResult.OK Then
                MsgBox("Folgeprüfung wurde angelegt", MsgBoxStyle.OkOnly, Nothing)
            End If
            ' Disposed explicitly because a form shown with ShowDialog is not disposed when it
            ' closes.
            tmp.Dispose()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try
    End Sub


    ''' <summary>
    ''' Any edit counts as a change. Non-numeric text is cleared with a message, and the clearing
    ''' re-fires this handler with empty text, which passes. IsNumeric still accepts negative
    ''' values, so FollowUpButton_Click checks that the interval is positive.
    ''' </summary>
    Private Sub IntervalTextBox_Change(sender As Object, e As EventArgs) Handles IntervalTextBox.TextChanged

        With CType(Me.ButtonPanel, jvZweiButtons)
            'Form wurde geändert
            .HasChanged = True
        End With
        'IsNumeric prüfen
        If Me.IntervalTextBox.Text <> "" Then
            If Not IsNumeric(Me.IntervalTextBox.Text) Then
                MsgBox("Das Intervall (wiederkehrende Verlängerung) darf nur Zahlen und keine anderen Zeichen enthalten! ")
                Me.IntervalTextBox.Text = ""
                Me.IntervalTextBox.Focus()
            End If
        End If
    End Sub

End Class
