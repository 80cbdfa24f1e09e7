' Lets the user record, for one person and one instruction item, the date the instruction was
' acquired and the date it stays valid, and lists that person's records for the item in a grid. On
' load and on each navigation change, kkkdgvUnterweisungenLaden finds the person and item, fills
' the grid, pickers, validity label and status picture, and then clears the change flag. Picker
' and checkbox handlers derive the end date from the item's years and months and set
' ButtonBar.HasChanged. The kStart flag makes these handlers ignore changes the code makes itself.
' Schliessen and kkkindexChanged both save through kkkWERTESPEICHERN, which inserts or updates one
' record. A picker in Custom format with LookupString(29325) as its format counts as holding no
' date.
Imports lorreVel.modShared
Imports lorreVel
Imports clsJvGlobe

''' <summary>
''' Before the form loads, callers set either UWPersId to an existing record id, or intPersId and
''' intUNr while leaving UWPersId at -1.
''' </summary>
Public Class frmMitarbeiterUNachweis
    'Form um Unterweisungen den MA zuzuordnen

#Region "Property"

    Public strUName As String
    Public intUNr As Int32
    Public strMAName As String
    Public intPersId As Int32
    ''' <summary>
    ''' -1 means the record is looked up by person and item; any other value is the id of an
    ''' existing record, and the person and item are read from that record.
    ''' </summary>
    Public UWPersId As Integer = -1
    ''' <summary>
    ''' 2 makes the load ask GetAccessRight for the real right; 1 disables every control once the
    ''' data is shown.
    ''' </summary>
    Public PrmSt As Integer = 2

#End Region

    ''' <summary>
    ''' Both dimensions go to sbBckCol on every paint. The X value is computed once at construction
    ''' and does not follow later size changes.
    ''' </summary>
    Private kkkDimmY As Int16 = CShort(45 * UiScale)
    Private kkkDimmX As Int16 = CShort(Me.Width / 3)
    ''' <summary>
    ''' True while code fills controls, so the ValueChanged and CheckedChanged handlers return at
    ''' once instead of marking the form changed or recomputing dates.
    ''' </summary>
    Private kStart As Boolean
    ''' <summary>
    ''' Blocks chkistEinweisung_CheckedChanged while ExplainCheck is set in code, including that
    ''' handler's own revert of the box.
    ''' </summary>
    Private kEinweisungSperre As Boolean = False
    Private kkkMADaten As lorreVel.DBDaten
    Private kkkUwDaten As lorreVel.DBDaten
    ''' <summary>
    ''' Navigation index of the item shown last, restored when saving fails during a navigation
    ''' change.
    ''' </summary>
    Private alter_indexp As Integer
    ''' <summary>
    ''' Records whether the valid-until section is currently laid out as shown, so kkkStatusSetzen
    ''' shifts the groups only when the state really changes.
    ''' </summary>
    Private bOhneUwMitEnddatumVorhanden As Boolean

    ''' <summary>
    ''' Set after every save attempt, successful or not, so callers can see that data may have
    ''' changed.
    ''' </summary>
    Public bFrmHasChanges As Boolean = False

    ''' <summary>
    ''' The two data holders must exist before kkkdgvUnterweisungenLaden runs, because it queries
    ''' through them. kStart stays True for the whole load, so the control events raised while
    ''' filling are ignored.
    ''' </summary>
    Private Sub kkkLadeFrm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            kStart = True

            kkkMADaten = New lorreVel.DBDaten(FDB)
            kkkUwDaten = New lorreVel.DBDaten(FDB)

            ControlHighlighter.InitializeGrid(UnterweisungenGrid)
            Me.Icon = My.Resources.vzk

            PanelLeft.BackgroundImage = My.Resources.vwo.GetThumbnailImage(CInt(ScaledOffsetX / 2), CInt(ScaledOffsetY / 2), ThumbnailCallback, IntPtr.Zero)
            PanelRight.BackgroundImage = My.Resources.vwr.GetThumbnailImage(CInt(ScaledOffsetX / 2), CInt(ScaledOffsetY / 2), ThumbnailCallback, IntPtr.Zero)

            TitleLabel.Font = gFntTtl2
            TitleLabel.ForeColor = ButtonColor

            InfoLabel.Font = gFntStdBld

            Me.Size = My.Settings.frmMitarbeiterUNachweisSize

            With NavCombo
                .Visible = ShowNavigation
                InfoLabel.Visible = Not ShowNavigation
            End With

            ' These handlers are attached in code. kkkindexChanged detaches and reattaches its own
            ' handler when it reverts the selection.
            AddHandler NavCombo.indexChanged, AddressOf kkkindexChanged
            AddHandler ButtonBar.SchliessenClick, AddressOf Schliessen
            AddHandler ButtonBar.AlteWerteSetzen, AddressOf OnAlteWerteSetzen

            Me.AcceptButton = ButtonBar.AcceptControl
            Me.CancelButton = ButtonBar.CancelControl

            'positioniert das Formular zum Formular davor
            If DebugMode Then IncrementEntryCount(Me.Name)
            ' If pfcCenterFrm returns False, the form is centred on its parent instead.
            If ModGlobal.pfcCenterFrm(Me, "") Then
            Else
                Me.CenterToParent()
            End If

            kkkdgvUnterweisungenLaden()

            kStart = False

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
        ' Reset after the Try block as well, so the form opens unchanged even if loading threw an
        ' exception.
        ButtonBar.HasChanged = False
        kStart = False

    End Sub

    ''' <summary>
    ''' Without pending changes, the form just closes with OK. With changes, each confirmation
    ''' answered No leaves the form open, and so does a failed save. Only after a successful save is
    ''' the daily appointment list reloaded and then the form closed.
    ''' </summary>
    Public Sub Schliessen()
        Dim kkkAntwort As MsgBoxResult
        If ButtonBar.HasChanged Then
            If Not ErworbenCheck.Checked Then
                kkkAntwort = MsgBox(LookupString(350521), MsgBoxStyle.YesNo, LookupString(350558))
                If kkkAntwort = MsgBoxResult.No Then Exit Sub
            Else
                ' A negative difference means the acquired date lies after today; for example, an
                ' acquired date of tomorrow gives -1 and triggers the question.
                If DateDiff(DateInterval.DayOfYear, ErworbenPicker.Value, Today) < 0 Then
                    kkkAntwort = MsgBox(LookupString(351934), MsgBoxStyle.YesNo, LookupString(350558))
                    If kkkAntwort = MsgBoxResult.No Then Exit Sub
                End If
            End If

            If GiltBisPicker.Visible Then
                ' Short format means an end date is set. Any other format means the picker is in
                ' the empty state, which gets its own confirmation.
                If GiltBisPicker.Format = DateTimePickerFormat.Short Then
                    If GiltBisPicker.Value < ErworbenPicker.Value Then
                        kkkAntwort = MsgBox(LookupString(351796), MsgBoxStyle.YesNo, LookupString(349671))
                        If kkkAntwort = MsgBoxResult.No Then Exit Sub
                    End If
                Else
                    kkkAntwort = MsgBox(LookupString(351868), MsgBoxStyle.YesNo, LookupString(350558))
                    If kkkAntwort = MsgBoxResult.No Then Exit Sub
                End If
            End If

            If Not kkkWERTESPEICHERN() Then Exit Sub
            ' Reloads the daily list of instruction record dates using the window from the
            ' settings, so the saved dates show up there.
            DatabaseUpdater.TagesTermine.TagesTermineholen(DatabaseUpdater.TagesTermine.DicTUWNWH, DatabaseUpdater.TagesTermine.AnzahlTUWNWH, My.Settings.TagesUNWAnfang, My.Settings.TagesUNWEnde, My.Settings.TagesUNWVoraus, TerminArt.UnterwNachweis)
            If My.Settings.Tagesanzeige Then DatabaseUpdater.TagesTermine.gTgsTrmAnzeigeSetzen()
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Resolves the person and item, then fills the grid from kkkMADaten, the pickers from the
    ''' person/item record in kkkuwn, and the labels and validity state from the item row in
    ''' kkkUwDaten. All errors are reported through clsJvErr, and the form stays open.
    ''' </summary>
    Private Sub kkkdgvUnterweisungenLaden()
        Try
            Dim s As String
            Dim kkkuwn As lorreVel.DBDaten
            kkkuwn = New lorreVel.DBDaten(FDB)

            Dim kkkNeu As Boolean = (UWPersId = -1)

            If kkkNeu Then
                kkkuwn.HoleDaten(LookupString(350994) & intPersId & LookupString(351075) & intUNr, True, False)
            Else
                kkkuwn.HoleDaten(LookupString(351069) & UWPersId, True, False)

                ' Exactly one row is required. Otherwise names are blanked and both ids become -1,
                ' and the queries below run with -1.
                If kkkuwn.AnzahlZeilen = 1 Then
                    strMAName = GetDisplayLabel(CInt(kkkuwn.Tabelle.Rows(0)(LookupString(81017)).ToString))
                    strUName = GetSingleItemText(CInt(kkkuwn.Tabelle.Rows(0)(LookupString(54418)).ToString))
                    intUNr = CInt(kkkuwn.Tabelle.Rows(0)(LookupString(54418)).ToString)
                    intPersId = CInt(kkkuwn.Tabelle.Rows(0)(LookupString(81017)).ToString)
                Else
                    strMAName = ""
                    strUName = ""
                    intUNr = -1
                    intPersId = -1
                End If

            End If

            ' On both paths the record is fetched again by person and item, so kkkuwn holds the
            ' row used for the pickers below.
            kkkuwn.HoleDaten(LookupString(350994) & intPersId & LookupString(351075) & intUNr, True, False)

            Dim kkkdtv As DateTime


            If strMAName.Length > 1 Then TitleLabel.Text = strMAName Else TitleLabel.Text = LookupString(350352)
            ' Long titles are cut: for example, a 45-character name keeps its first 38 characters
            ' followed by the LookupString(1970) suffix.
            If TitleLabel.Text.Length > 40 Then TitleLabel.Text = TitleLabel.Text.Substring(0, 38) & LookupString(1970)


            s = LookupString(350456)
            s = s & LookupString(350312) & intUNr & LookupString(350272) & intPersId & LookupString(350636)
            kkkMADaten.HoleDaten(s, True, False)

            UnterweisungenGrid.DataSource = kkkMADaten.Tabelle

            ' Every column is hidden first, so only the three columns named below become visible,
            ' whatever the query returns.
            For i As Integer = 0 To UnterweisungenGrid.Columns.Count - 1
                UnterweisungenGrid.Columns(i).Visible = False
            Next
            For i As Integer = 0 To UnterweisungenGrid.Columns.Count - 1
                s = UnterweisungenGrid.Columns(i).Name
            Next

            UnterweisungenGrid.Columns(LookupString(53036)).Visible = True
            UnterweisungenGrid.Columns(LookupString(81760)).Visible = True
            UnterweisungenGrid.Columns(LookupString(81760)).HeaderText = LookupString(33352)


            UnterweisungenGrid.Columns(LookupString(81748)).Visible = True
            UnterweisungenGrid.Columns(LookupString(81748)).HeaderText = LookupString(33713)


            ' Drops the time part of both date columns so only the day shows. DBNull cells are
            ' left untouched.
            For Each row As DataGridViewRow In UnterweisungenGrid.Rows

                If Not row.Cells(LookupString(81760)).Value Is DBNull.Value Then
                    kkkdtv = CDate(row.Cells(LookupString(81760)).Value)
                    kkkdtv = kkkdtv.Date
                    row.Cells(LookupString(81760)).Value = kkkdtv
                End If
                If Not row.Cells(LookupString(81748)).Value Is DBNull.Value Then
                    kkkdtv = CDate(row.Cells(LookupString(81748)).Value)
                    kkkdtv = kkkdtv.Date
                    row.Cells(LookupString(81748)).Value = kkkdtv
                End If
            Next
            ' The added check box column is bound to the LookupString(81055) data column.
            ' TrueValue and FalseValue are the cell values that stand for checked and unchecked.
            Dim chk As DataGridViewCheckBoxColumn = New DataGridViewCheckBoxColumn
            chk.TrueValue = LookupString(23764)
            chk.FalseValue = LookupString(29313)
            chk.DataPropertyName = LookupString(81055)
            chk.HeaderText = LookupString(81055)
            chk.Tag = LookupString(52099)
            chk.HeaderCell.ToolTipText = ""
            chk.Visible = True
            UnterweisungenGrid.Columns.Add(chk)

            Dim kkkUWDR As DataRow

            ' No record for this person and item: the pickers are put in the empty state, and the
            ' code goes straight to the item data.
            If kkkuwn.AnzahlZeilen = 0 Then
                kkrvorhandenermKuwh()
                GoTo WeiterMit

            End If
            kkkUWDR = kkkuwn.Tabelle.Rows(0)
            ' A record without an acquired date is shown the same way as no record at all.
            If kkkUWDR(LookupString(81206)) Is DBNull.Value Then
                kkrvorhandenermKuwh()

            Else
                ErworbenCheck.Checked = True
                ErworbenPicker.Value = CDate(kkkUWDR(LookupString(81206))).Date
                ' Acquired date present but no end date: the end picker shows the empty state and
                ' is disabled.
                If kkkUWDR(LookupString(81025)) Is DBNull.Value Then
                    GiltBisPicker.Format = DateTimePickerFormat.Custom
                    GiltBisPicker.CustomFormat = LookupString(29325)
                    GiltBisPicker.Enabled = False
                Else
                    GiltBisPicker.Value = CDate(kkkUWDR(LookupString(81025))).Date
                    If Not kkkUWDR(LookupString(350704)) Is DBNull.Value Then
                        Dim kkkuwb As DateTime
                        kkkuwb = CDate(kkkUWDR(LookupString(350704))).Date
                        Dim lngMinuten As Long = DateDiff(DateInterval.Month, kkkuwb, GiltBisPicker.Value)

                    End If
                End If

            End If

' Item data: its name goes into InfoLabel, and its years and months give the validity period.
WeiterMit:
            Dim Gueltigkeit As Integer = 0

            kkkUwDaten.HoleDaten(LookupString(350701) & intUNr, True, False)
            kkkUWDR = kkkUwDaten.Tabelle.Rows(0)
            InfoLabel.Text = kkkUWDR(LookupString(12669)).ToString

            If Not kkkUWDR(LookupString(16382)) Is DBNull.Value Then
                ' Validity in months is years times 12 plus months; for example, 2 years and 6
                ' months give 30.
                Gueltigkeit = CInt(kkkUWDR(LookupString(16382))) * 12
            End If

            If kkkUWDR(LookupString(16367)) Is DBNull.Value Then
                MonateLabel.Text = LookupString(29313)
            Else
                Gueltigkeit += CInt(kkkUWDR(LookupString(16367)))
            End If

            If Gueltigkeit > 0 Then MonateLabel.Text = LookupString(349338) & Gueltigkeit.ToString & LookupString(15572)
            Dim chkbox As Boolean = False
            ' A value of 1 in this item column turns on the valid-until section through
            ' kkkStatusSetzen.
            If Not kkkUWDR(LookupString(81372)) Is DBNull.Value Then
                If CInt(kkkUWDR(LookupString(81372)).ToString) = 1 Then chkbox = True
            End If
            ' The lock keeps the checkbox handler from showing its message while the stored value
            ' is applied.
            kEinweisungSperre = True

            If kkkUWDR(LookupString(264464)).ToString = LookupString(23764) Then ExplainCheck.Checked = True Else ExplainCheck.Checked = False

            kEinweisungSperre = False

            ' During the first load, the stored layout state starts from the item's flag, which
            ' kkkStatusSetzen relies on.
            If kStart Then

                bOhneUwMitEnddatumVorhanden = chkbox
            End If

            kkkStatusSetzen(chkbox)

            If PrmSt = 2 Then PrmSt = GetAccessRight(LookupString(25032))
            If PrmSt = 1 Then SetControlsEnabled(Me.Controls, False)
            If UWPersId = -1 Then
                ErworbenCheck.Focus()
            End If
            ' Navigation stays visible only with more than one entry. The current index is
            ' remembered as the point to restore if a later save fails.
            If NavCombo.jvCboNavLst.Count > 1 And intUNr.ToString <> vbNullString Then
                NavCombo.NavComboBox.SelectedValue = intUNr
                alter_indexp = NavCombo.NavComboBox.SelectedIndex
                NavCombo.bolInit = True
            Else
                NavCombo.Visible = False
                InfoLabel.Visible = True
            End If

            If NavCombo.NavComboBox.SelectedItem IsNot Nothing Then
                ToolTips.SetToolTip(NavCombo.NavComboBox, CType(NavCombo.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Text)
            End If

            PictureBox1()

            ' Cleared again because control changes made during a reload after navigation, when
            ' kStart is False, may have set it.
            ButtonBar.HasChanged = False

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' If there are pending changes, the user is asked to save. Yes with a successful save updates
    ''' the navigation entry's text; Yes with a failed save restores the previous selection and
    ''' stops; No discards the changes. Then the newly selected item is loaded for the same person,
    ''' looked up by person and item.
    ''' </summary>
    Private Sub kkkindexChanged()
        Dim bool As Boolean = False

        Try
            If ButtonBar.HasChanged = True Then
                Dim kkkAntwort As MsgBoxResult
                kkkAntwort = MsgBox(LookupString(15360), MsgBoxStyle.YesNo, LookupString(15481))

                If kkkAntwort = MsgBoxResult.Yes Then
                    If kkkWERTESPEICHERN() Then
                        ButtonBar.HasChanged = False
                        bFrmHasChanges = True

                        NavCombo.UpdateItem(Int32.Parse(intUNr.ToString), InfoLabel.Text)


                    Else
                        'Abbruch der letzten änderung bzw. auswahl , muss einen Schritt zurück in das ausgewählte Formularelement cboNav
                        RemoveHandler NavCombo.indexChanged, AddressOf kkkindexChanged
                        ' The handler is detached so that restoring the index does not call this
                        ' method again.
                        NavCombo.NavComboBox.SelectedIndex = alter_indexp
                        AddHandler NavCombo.indexChanged, AddressOf kkkindexChanged
                        Exit Sub

                    End If

                End If
            End If
            intUNr = CType(NavCombo.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id
            ' Forces kkkdgvUnterweisungenLaden to look the record up by person and the new item.
            UWPersId = -1

            kkkdgvUnterweisungenLaden()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' During the first load, e=True leaves the designer layout untouched, while e=False hides the
    ''' section. Later calls act only when e differs from the stored state. Showing grows
    ''' GueltigGroup by 16 pixels and moves UnterwgGroup down by 16 while shrinking it by 16; hiding
    ''' undoes this.
    ''' </summary>
    Private Sub kkkStatusSetzen(ByVal e As Boolean)
        If kStart Then
            If e Then Exit Sub
        Else
            If bOhneUwMitEnddatumVorhanden = e Then Exit Sub
        End If

        bOhneUwMitEnddatumVorhanden = e

        Dim kkkDY As Integer
        Dim kkkDX As Integer
        If e Then
            ToggleLabel.Text = LookupString(2140)
            kkkDY = 16
            kkkDX = 140
        Else
            ToggleLabel.Text = LookupString(78893)
            kkkDY = -16
            kkkDX = -140
        End If

        GueltigGroup.Height = GueltigGroup.Height + kkkDY
        UnterwgGroup.Height = UnterwgGroup.Height - kkkDY

        Dim NewPoint As Point
        NewPoint.X = UnterwgGroup.Location.X
        NewPoint.Y = UnterwgGroup.Location.Y + kkkDY

        UnterwgGroup.Location = NewPoint

        MonateLabel.Visible = e
        GiltBisPicker.Visible = e

        GiltBisPicker.Enabled = e
    End Sub

    ''' <summary>
    ''' Closes without saving. Any confirmation is left to FormClosing and the button bar.
    ''' </summary>
    Private Sub OnAlteWerteSetzen()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Puts both pickers into the empty state and disables them. Unchecking ErworbenCheck here
    ''' raises its CheckedChanged handler, which calls this method again unless kStart is set.
    ''' </summary>
    Private Sub kkrvorhandenermKuwh()
        ErworbenCheck.Checked = False
        ErworbenPicker.Format = DateTimePickerFormat.Custom
        ErworbenPicker.CustomFormat = LookupString(29325)
        GiltBisPicker.Format = DateTimePickerFormat.Custom
        GiltBisPicker.CustomFormat = LookupString(29325)
        ErworbenPicker.Enabled = False
        GiltBisPicker.Enabled = False
    End Sub

    ''' <summary>
    ''' Updates the person/item record if exactly one exists; otherwise it adds a new row carrying
    ''' both ids. Returns True only when Speichern returns 0. If an exception is caught, the
    ''' function ends without a Return and so yields False.
    ''' </summary>
    Private Function kkkWERTESPEICHERN() As Boolean
        Try
            Dim kkkWert As Boolean

            Dim kkkUWA As DBDaten

            kkkUWA = New lorreVel.DBDaten(FDB)

            Dim kkkbleibtda As Boolean = kkkUWA.HoleDaten(
           LookupString(350994) & intPersId & LookupString(352147) & intUNr, True, False)   'neu 11.6.2019

            Dim kkkvorhanden As Boolean
            ' Zero rows, or more than one, both lead to adding a new row.
            kkkvorhanden = kkkUWA.AnzahlZeilen = 1
            Dim kkkDR As DataRow

            Dim kkkvorherNichtVorhanden As Boolean
            If kkkvorhanden Then
                kkkDR = kkkUWA.Tabelle.Rows(0)
                kkkvorherNichtVorhanden = False
            Else
                kkkvorherNichtVorhanden = True
                kkkDR = kkkUWA.Tabelle.NewRow
                kkkUWA.Tabelle.Rows.Add(kkkDR)
                kkkDR(LookupString(14053)) = intPersId.ToString
                kkkDR(LookupString(48163)) = intUNr.ToString
            End If

            ' An unchecked acquired box stores DBNull, whatever date the picker holds.
            If ErworbenCheck.Checked Then
                kkkDR(LookupString(81206)) = ErworbenPicker.Value
            Else
                kkkDR(LookupString(81206)) = DBNull.Value
            End If
            ' The displayed text is compared with the same LookupString(29325) string that cleared
            ' pickers use as their custom format; a match stores DBNull instead of a date.
            If GiltBisPicker.Text = LookupString(29325) Then
                kkkDR(LookupString(81025)) = System.DBNull.Value
            Else
                kkkDR(LookupString(81025)) = GiltBisPicker.Value.Date
            End If

            If kkkUWA.Speichern("", Nothing) = 0 Then

                kkkWert = True
                ButtonBar.HasChanged = False
            End If

            bFrmHasChanges = True

            Return kkkWert

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Checking the box switches the acquired picker to a short date, enables both pickers and
    ''' derives the end date. Unchecking clears both pickers. Both cases mark the form changed and
    ''' refresh the status picture.
    ''' </summary>
    Private Sub kkkLaenderHasChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ErworbenCheck.CheckedChanged
        Try
            If kStart = False Then
                If ErworbenCheck.Checked = True Then

                    ErworbenPicker.Format = DateTimePickerFormat.Short
                    ErworbenPicker.CustomFormat = GetShortDatePattern()

                    ErworbenPicker.Enabled = True
                    GiltBisPicker.Enabled = True

                    kkrvorhanden()
                Else
                    kkrvorhandenermKuwh()

                End If
                ButtonBar.HasChanged = True
                PictureBox1()
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the item and totals its validity in months. The end date is the acquired date plus
    ''' those months minus one day: for example, acquired 15 March with 12 months gives 14 March of
    ''' the next year. With a total of 0 the end picker keeps its value and format.
    ''' </summary>
    Private Sub kkrvorhanden()
        Try
            Dim lngMM As Integer = 0
            kkkUwDaten.HoleDaten(LookupString(352141) & intUNr, True, False)
            Dim kkkUWDR As DataRow = kkkUwDaten.Tabelle.Rows(0)

            If Not kkkUWDR(LookupString(16382)) Is DBNull.Value Then
                lngMM = 12 * CInt(kkkUWDR(LookupString(16382)).ToString)
                GiltBisPicker.Enabled = True
            End If

            If Not kkkUWDR(LookupString(16367)) Is DBNull.Value Then
                lngMM = lngMM + CInt(kkkUWDR(LookupString(16367)).ToString)
                GiltBisPicker.Enabled = True
            End If

            If lngMM > 0 Then
                GiltBisPicker.CustomFormat = GetShortDatePattern()
                GiltBisPicker.Format = DateTimePickerFormat.Short
                GiltBisPicker.Value = ErworbenPicker.Value.AddMonths(lngMM)
                ' Setting Value here raises GiltBisPicker.ValueChanged, which marks the form
                ' changed unless kStart is set.
                GiltBisPicker.Value = GiltBisPicker.Value.AddDays(-1)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' The first real change takes the picker out of the empty state. Every change recomputes the
    ''' end date and the status.
    ''' </summary>
    Private Sub kkkdtpErworbenControl_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ErworbenPicker.ValueChanged
        If kStart Then Exit Sub
        If ErworbenPicker.CustomFormat = LookupString(29325) Then

            ErworbenPicker.CustomFormat = GetShortDatePattern()
            ErworbenPicker.Format = DateTimePickerFormat.Short
        End If
        kkrvorhanden()
        ButtonBar.HasChanged = True
        PictureBox1()
    End Sub

    ''' <summary>
    ''' Any end date change outside loading marks the form changed and refreshes the status picture.
    ''' </summary>
    Private Sub kkkdtpEnde_ValueChanged(sender As Object, e As EventArgs) Handles GiltBisPicker.ValueChanged
        If kStart Then Exit Sub

        ButtonBar.HasChanged = True
        PictureBox1()
    End Sub

    ''' <summary>
    ''' Draws the form background with the fixed dimension fields.
    ''' </summary>
    Private Sub PaintEventHandler(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        sbBckCol(Me, e, kkkDimmY, kkkDimmX, 0, 0)
    End Sub

    ''' <summary>
    ''' Saves the window location and size on every closing attempt, even one that ends up
    ''' cancelled. ButtonBar.CloseNachricht alone decides whether the form actually closes.
    ''' </summary>
    Private Sub kkkCloseQuestion(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        My.Settings.frmMitarbeiterUNachweis = Me.Location
        My.Settings.frmMitarbeiterUNachweisSize = Me.Size

        My.Settings.Save()

        If ButtonBar.CloseNachricht Then
            e.Cancel = False
        Else
            e.Cancel = True
        End If

        DatabaseUpdater.ShowSelectionDialog(Me.Name)

        ' Processes pending window messages before the closing event returns.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Marks the form changed only outside the load phase.
    ''' </summary>
    Private Sub txtdelete_KeyUp(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If kStart Then Exit Sub
        ButtonBar.HasChanged = True
    End Sub

    ''' <summary>
    ''' Entering the end picker takes it out of the empty state and counts as a change.
    ''' </summary>
    Private Sub kkkGiltBisControl_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GiltBisPicker.Enter
        If kStart Then Exit Sub
        GiltBisPicker.Format = DateTimePickerFormat.Short
        GiltBisPicker.CustomFormat = GetShortDatePattern()
        ButtonBar.HasChanged = True
    End Sub

    Private Sub kkkKeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' F1 opens the help document at the destination named after this form.
        If e.KeyCode = Keys.F1 Then Hilfe.pdfNamedDest(Me.Name, "")
    End Sub

    ''' <summary>
    ''' Marks the form changed only outside the load phase.
    ''' </summary>
    Private Sub kkkHasChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If kStart Then Exit Sub
        ButtonBar.HasChanged = True
    End Sub

    Private Sub ErrorProviderControl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picF1.Click
        lorreVel.Hilfe.pdfNamedDest(Me.Name)
    End Sub

    Private Sub PictureBox9_Click(sender As Object, e As EventArgs)
        Hilfe.showFilm(Me.Name.ToString)
    End Sub

    ''' <summary>
    ''' Column widths are set once the form is shown. For example, with a grid width of 800 and a
    ''' scale factor of 1, the first column gets 800/20*9.5 = 380 and each date column gets 800/20*3
    ''' = 120.
    ''' </summary>
    Private Sub kkkFormShown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown

        If UnterweisungenGrid.RowCount > 0 Then
            UnterweisungenGrid.Columns(LookupString(53036)).Width = CInt((UnterweisungenGrid.Width / 20) * (10 - gFntScaleFactor / 2))
            UnterweisungenGrid.Columns(LookupString(81760)).Width = CInt((UnterweisungenGrid.Width / 20) * 3 * gFntScaleFactor)
            UnterweisungenGrid.Columns(LookupString(81748)).Width = CInt((UnterweisungenGrid.Width / 20) * 3 * gFntScaleFactor)

        End If
    End Sub

    ''' <summary>
    ''' Delete puts the end picker into the empty state. kStart is raised so that setting Value to
    ''' today does not trigger the change handlers; the date underneath stays hidden behind the
    ''' empty format.
    ''' </summary>
    Private Sub kkkGiltBisControl_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles GiltBisPicker.KeyUp
        Try
            If e.KeyCode = Keys.Delete Then
                kStart = True
                GiltBisPicker.Format = DateTimePickerFormat.Custom
                GiltBisPicker.CustomFormat = LookupString(29325)

                GiltBisPicker.Value = Date.Today
                ButtonBar.HasChanged = True
                kStart = False
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Delete clears both pickers. With kStart raised, the CheckedChanged handler ignores the
    ''' uncheck that kkrvorhandenermKuwh causes.
    ''' </summary>
    Private Sub kkkdtpErworben_keyUp(sender As Object, e As KeyEventArgs) Handles ErworbenPicker.KeyUp
        Try
            If e.KeyCode = Keys.Delete Then
                kStart = True
                kkrvorhandenermKuwh()
                ButtonBar.HasChanged = True
                kStart = False
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Status codes: 1 valid, 2 no acquired date, 3 end date before today, 4 acquired date in the
    ''' future, 5 no end date. Without the end section, only codes 1, 2 and 4 can occur, and an
    ''' empty acquired date overrides the others. For example, acquired last year with yesterday as
    ''' the end date gives 3. Case 4 changes only the image and leaves the previous tooltip in
    ''' place.
    ''' </summary>
    Private Sub PictureBox1()
        Dim kkkI As Integer = 0

        If Not GiltBisPicker.Visible Then
            If ErworbenPicker.Value.Date > System.DateTime.Today Then
                kkkI = 4
            Else
                kkkI = 1
            End If

            If ErworbenPicker.CustomFormat = LookupString(29325) Then
                kkkI = 2
            End If
        Else
            If ErworbenPicker.CustomFormat = LookupString(29325) Then
                kkkI = 2
            Else
                If ErworbenPicker.Value.Date > System.DateTime.Today Then
                    kkkI = 4
                Else
                    If GiltBisPicker.CustomFormat = LookupString(29325) Then
                        kkkI = 5
                    Else
                        If GiltBisPicker.Value.Date < System.DateTime.Today Then '14.8.2013
                            kkkI = 3
                        Else
                            kkkI = 1
                        End If

                    End If
                End If

            End If
        End If

        Select Case kkkI
            Case 1
                ToolTips.SetToolTip(StatusPicture, LookupString(2308))
                StatusPicture.Image = My.Resources.vxs
            Case 2
                ToolTips.SetToolTip(StatusPicture, LookupString(2401))
                StatusPicture.Image = My.Resources.vxx
            Case 3
                ToolTips.SetToolTip(StatusPicture, LookupString(2401))
                StatusPicture.Image = My.Resources.vxx
            Case 4
                StatusPicture.Image = My.Resources.vxx
            Case 5
                ToolTips.SetToolTip(StatusPicture, LookupString(3710))
                StatusPicture.Image = My.Resources.vxz
        End Select
    End Sub

    ''' <summary>
    ''' Paints the background with the same arguments as PaintEventHandler.
    ''' </summary>
    Private Sub PaintEventHandlers(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        sbBckCol(Me, e, kkkDimmY, kkkDimmX, 0, 0)
    End Sub

    ''' <summary>
    ''' The user cannot change this box: each click is reverted under the lock, and a message is
    ''' shown whose middle part depends on the state the user tried to set.
    ''' </summary>
    Private Sub chkistEinweisung_CheckedChanged(sender As Object, e As EventArgs) Handles ExplainCheck.CheckedChanged

        If kEinweisungSperre = False Then
            Dim kkkSchalter1 As String = LookupString(80151)
            kEinweisungSperre = True

            If ExplainCheck.Checked Then

                ExplainCheck.Checked = False
            Else

                ExplainCheck.Checked = True
                kkkSchalter1 = LookupString(297463)

            End If
            Dim kkkSchalter2 As String = LookupString(352217) & kkkSchalter1 & LookupString(352051)
            MsgBox(kkkSchalter2, vbOKOnly Or vbInformation, LookupString(29299))
            kEinweisungSperre = False
        End If

    End Sub

End Class
