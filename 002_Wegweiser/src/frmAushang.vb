' Edits one record of the table named by insLstKopfTabelle, keyed by the column inskPrimKy with
' the value held in ObjID. Form_Load first narrows the caller's right PrmSt and fills four lookup
' combo boxes from BG_Betriebsstaetten, along with the parallel list _siteEntries. It then either
' locks the requested record or runs NeuAnlage, and in both cases hands over to JvNavAnsteuerung,
' which reads the record, positions the navigation combo and works out _editMode from PrmSt,
' _lockResult and _rateAccess. Every edit sets ActionButtonPanel.HasChanged; closing through the
' panel or switching records in the navigation combo calls DatenSpeichern first when that flag is
' set. The lock taken with AcquireRecordLock is released by ClearRecordLock when switching records
' and in Form_Closing.
Imports lorreVel

Public Class frmAushang

    ''' <summary>
    ''' Height of the painted top band, scaled once at construction and passed to sbBckCol in
    ''' OnPaint; for example a UiScale of 1.25 gives 45 * 1.25 = 56.25, which CShort rounds to 56.
    ''' </summary>
    Private _bandHeight As Short = CShort(45 * DatabaseUpdater.UiScale)        'globales Musterversatz-Format: oberen Bereich erhalten
    ''' <summary>
    ''' Field initializers run before InitializeComponent in Sub New, so this third of the width is
    ''' taken from the form's size before the designer sets it, and later resizing never changes it.
    ''' </summary>
    Private _bandWidth As Short = CShort(Me.Width / 3)         'globales Musterversatz-Format: Breite des linken Streifens in Pixel

    ''' <summary>
    ''' Holds the BG_Betriebsstaetten rows that fill the four lookup combos in Form_Load; it is not
    ''' used after loading.
    ''' </summary>
    Private _siteData As DBDaten = New DBDaten(AppGlobals.FDB)          'Abfrage der Tabelle Betriebsstaetten

    ''' <summary>
    ''' Combo index of the record currently shown; jvCboNav_indexChanged puts the selection back to
    ''' this index when a switch is refused or a save fails.
    ''' </summary>
    Dim _navIndex As Integer                                  'zwischen Index C1-Felder 1. Teil: ID speichern (wird auch anderswo benötigt)
    ''' <summary>
    ''' Shared by JvNavAnsteuerung, Datensaetzelesen, Form_Load and DatenSpeichern; each HoleDaten
    ''' call replaces its table, so its contents only mean what the most recent query loaded.
    ''' </summary>
    Private _recordData As DBDaten = New DBDaten(AppGlobals.FDB)          'für alle Abfragen des Datensatzes
    ''' <summary>
    ''' Nothing means no record is chosen yet; otherwise it must hold an integer key, because it is
    ''' passed through CInt and concatenated into SQL without quotes.
    ''' </summary>
    Public ObjID As String = Nothing                    'Kommt von der aufrufenden Unterschicht, durch sie muss der ID bestückt werden
    ''' <summary>
    ''' When set, it is written into the insFmSchlFld column on save, adds a "Betrieb:" prefix
    ''' source for a new description, and adds "Betrieb" to the help destination name.
    ''' </summary>
    Public bstId As String = Nothing                    'für Neuanlage vorbesetzt
    ''' <summary>
    ''' Form_Load lowers this with Math.Min against the checked right; 0 closes the form, and any
    ''' value below 2 makes JvNavAnsteuerung set _editMode to 1.
    ''' </summary>
    Public PrmSt As Integer = 2                         '2:normaler Modus, kann vom Aufrufer auf Nur anzeigen gesetzt werden
    ''' <summary>
    ''' 1 disables the form's controls (except WordButton), 2 enables them; JvNavAnsteuerung
    ''' recomputes it every time a record is loaded.
    ''' </summary>
    Friend _editMode As Integer = 2                           'füllt sich je nach gewünschtem und erreichtem Zugriffsrecht
    ''' <summary>
    ''' Das ist das Zugriffsrecht auf den Bearbeitungsvorgang nach dem Ergebnis der Rückfrage nach dem Sperrstatus.
    ''' </summary>
    Dim _lockResult As DatabaseMaintenance.LockResult = DatabaseMaintenance.LockResult.Bearbeiten
    ''' <summary>
    ''' 1 when the record id is in DatabaseUpdater.ReadOnlyIds, otherwise 2.
    ''' </summary>
    Dim _rateAccess As Integer = 2                              'Zugriffsrecht auf den Bewertungs-Datensatz

    ''' <summary>
    ''' Parallel to the items of NameComboBox02, 03, 19 and 20: all five lists are filled in the
    ''' same loop, so index i in any combo maps to _siteEntries(i) in the SelectedIndexChanged
    ''' handlers.
    ''' </summary>
    Private _siteEntries As List(Of String) = New List(Of String)

    ''' <summary>
    ''' Builds the designer controls; WordButton is wired here with AddHandler instead of a Handles
    ''' clause, once per instance.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        AddHandler WordButton.Click, AddressOf WordButton_Click

    End Sub

    ''' <summary>
    ''' Paints the background bands with the two sizes fixed at construction; frmAushang_Scroll
    ''' calls Refresh so the bands are redrawn after scrolling.
    ''' </summary>
    Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)

        modShared.sbBckCol(Me, e, _bandHeight, _bandWidth, 0, 0)

    End Sub
    ''' <summary>
    ''' Runs in a fixed order: rights, visuals, event wiring, lookup lists, lock or new record,
    ''' JvNavAnsteuerung, then column max lengths; an exception at any step skips the remaining
    ''' steps and is reported by jvErr.
    ''' </summary>
    Private Sub Form_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Try

            '========================= Zuweisung der Design-Settings ===========================================

            Me.Font = modShared.gFntStd

            ' The checked right can only lower what the caller put into PrmSt.
            Me.PrmSt = Math.Min(Me.PrmSt, CInt(AppGlobals.CheckAccessAndClose(Me.Controls, Me, Me.ObjID)))

            '========================= Ende Zuweisung des Design Settings ======================================

            If PrmSt = 0 Then
                ' With no right the form closes before any lock is taken here; Form_Closing still
                ' runs and calls ClearRecordLock whenever ObjID is set.
                Me.Close() : Exit Sub
            End If

            '========================= Zuweisung der Bedien-Settings ===========================================

            If DatabaseUpdater.DebugMode Then
                ' In debug mode the number of times this form is opened is counted under its name.
                DatabaseUpdater.IncrementEntryCount(Me.Name)
            End If
            ' pfcCenterFrm returns False when it does not position the form, and CenterToParent is
            ' then used instead.
            If Not ModGlobal.pfcCenterFrm(Me, "") Then
                Me.CenterToParent()
            End If

            Me.Icon = My.Resources.BG_SELDARIO_Icon_blau

            ' The banner is scaled to half the offsets; for example a ScaledOffsetX of 800 gives a
            ' 400-pixel-wide thumbnail.
            Me.HeaderPanel.BackgroundImage = My.Resources.BannerHell.GetThumbnailImage(CInt(DatabaseUpdater.ScaledOffsetX / 2), CInt(DatabaseUpdater.ScaledOffsetY / 2), AppGlobals.ThumbnailCallback, IntPtr.Zero)
            Me.WordButton.Image = My.Resources.Details.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)

            ' Clicking the camera icon plays the film through CameraPictureBox_Click.
            Me.CameraPictureBox.Visible = DatabaseUpdater.show4WegweiserFilm          'Kamerasymbol sichtbar steuern 
            ToolTipHelper.SetToolTip(Me.CameraPictureBox, CCTL_RECORDING_TOOLTIP)

            ' The navigation combo and the plain title label are shown alternately;
            ' JvNavAnsteuerung may still hide the combo when it has fewer than two entries or no
            ' record is open.
            Me.JvCboNavII1.Visible = DatabaseUpdater.ShowNavigation
            Me.TitleLabel1.Visible = Not DatabaseUpdater.ShowNavigation

            ' Subscribed once here; jvCboNav_indexChanged removes and re-adds this handler only
            ' while it restores the previous selection.
            AddHandler JvCboNavII1.indexChanged, AddressOf jvCboNav_indexChanged

            ' SchliessenClick saves pending edits before closing, while AlteWerteSetzen closes and
            ' discards them.
            AddHandler ActionButtonPanel.SchliessenClick, AddressOf ActionButtonPanel_SchliessenClick
            AddHandler ActionButtonPanel.AlteWerteSetzen, AddressOf ActionButtonPanel_AlteWerteSetzen

            '========================= Ende Zuweisung des Bedien-Settings ======================================


            '========================= Zuweisung der Listenfelder ==============================================

            'Unternehmen
            _siteData.HoleDaten("Select * from BG_Betriebsstaetten where Uid_Unternehmen =" & 1, True, False)
            ' Reset inside the loop so a column that cannot be read does not carry the previous
            ' row's value into this row's entry.
            Dim siteName As String = Nothing
            Dim director As String = Nothing
            Dim entry As String = Nothing
            For Each siteRow As DataRow In _siteData.Tabelle.Rows
                siteName = Nothing
                director = Nothing
                ' A missing column is ignored, leaving the value Nothing for this row.
                Try
                    siteName = siteRow.Item("Name").ToString

                Catch

                End Try
                Try
                    director = siteRow.Item("Direktor").ToString
                Catch

                End Try
                ' VB string comparison treats an empty string as equal to Nothing, so an empty
                ' site name also gives an entry holding the director alone; otherwise the entry is
                ' "director, name".
                If siteName <> Nothing Then
                    entry = director & ", " & siteName
                Else
                    entry = director
                End If
                ' Display entries are cut to 50 characters; a 30-character director plus ", " plus
                ' a 25-character name (57 characters) keeps only the first 50.
                If entry.Length > 50 Then entry = entry.Substring(0, 50)
                ' The same entry goes into all four combos at the same position, which keeps their
                ' indices aligned with _siteEntries.
                Me.NameComboBox02.Items.Add(entry)
                Me.NameComboBox03.Items.Add(entry)
                Me.NameComboBox19.Items.Add(entry)
                Me.NameComboBox20.Items.Add(entry)

                ' The value copied into the matching phone text box when an entry is picked; its
                ' column name comes from the resource table.
                _siteEntries.Add(siteRow.Item(ResourceStrings.LookupString(149078)).ToString)
            Next

            '========================= Ende Zuweisung der Listenfelder =========================================

            '========================= Referenzdatensatz lesen bzw. neu anlegen ================================

            ' wenn ein JvCboNav2 eingeblendet wird: Dort erfolgt die Anspringen.
            If ObjID <> Nothing Then

                ' The lock result decides the edit mode later in JvNavAnsteuerung; Abbruch closes
                ' the form without loading the record.
                _lockResult = DatabaseMaintenance.AcquireRecordLock(insLstKopfTabelle, inskPrimKy, CInt(ObjID), insStVariante, Me.PrmSt, True)

                If _lockResult = DatabaseMaintenance.LockResult.Abbruch Then Me.Close() : Exit Sub

            Else
                ' NeuAnlage only makes sure the table has a row; HasChanged is set so that closing
                ' offers to save, although JvNavAnsteuerung resets it once it opens an existing
                ' row.
                NeuAnlage()
                ActionButtonPanel.HasChanged = True
            End If
            ' Called on both paths; with no ObjID and no bstId it opens the first row of the table
            ' instead of an empty form.
            JvNavAnsteuerung()

            ' This replaces the record table loaded by JvNavAnsteuerung and is used here only for
            ' its column definitions; DatenSpeichern always queries again before writing, so
            ' nothing relies on the earlier contents.
            _recordData.HoleDaten("Select * from BG_Betriebsstaetten Where LastName Is null and Uid_Betriebsstaette = -3", True, False)
            DatabaseUpdater.ApplyMaxLengths(Me._recordData.Tabelle, Me.Controls)
            '========================= Ende Referenzdatensatz ==================================================


            IdTextBox.Visible = Debugger.IsAttached

            Exit Sub

        Catch ex As Exception

            ' The form stays open in whatever state the steps before the exception left it.
            clsJvErr.jvErr(ex, True, "", "", False, "Fehler")

        End Try

    End Sub
    ''' <summary>
    ''' Anlegen eines Datensatzes
    ''' </summary>
    Private Sub NeuAnlage()

        ' JvNavAnsteuerung reads Rows(0) of insLstKopfTabelle when neither ObjID nor bstId is
        ' given, so this makes sure that table holds at least one row.
        Dim lrdb As DBDaten = New DBDaten(AppGlobals.FDB)
        Try
            Dim result As Boolean = lrdb.HoleDaten("Select * from " & insLstKopfTabelle, True,
                                           False)

            ' Only an empty table gets a new row; otherwise nothing is written.
            If lrdb.Tabelle.Rows.Count = 0 Then
                lrdb.HoleDaten("Select * from BG_Betriebsstaetten Where LastName Is null and Uid_Betriebsstaette = -3", True,
                               False)
                lrdb.Tabelle.Rows.Add()
                ' The row's description is the table name itself, the same text OnTextVerlassen
                ' refuses as a user-entered description.
                lrdb.Tabelle.Rows(0).Item(insStammText) = insLstKopfTabelle

                ' Speichern writes the added row before JvNavAnsteuerung reads the table again.
                lrdb.Speichern("", Nothing)
            End If
        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "", False, "Fehler")

        End Try


    End Sub

    ''' <summary>
    ''' Reacts when focus leaves the description: the table name is reserved, so typing it exactly
    ''' triggers the warning.
    ''' </summary>
    Private Sub OnTextVerlassen(sender As Object, e As EventArgs) Handles DescriptionTextBox.Leave

        If DescriptionTextBox.Text = insLstKopfTabelle Then
            MsgBox("Der Beschreibungstext '" & insLstKopfTabelle & "' kann nicht Name sein." & vbLf &
                     "Andernfalls wird der Beschreibungstext zum Namen.",
                       MsgBoxStyle.OkOnly, insErrMsg)
            ' The first record keeps its description field disabled, so its reserved text is left
            ' untouched; an enabled field gets focus back and a replacement text.
            If DescriptionTextBox.Enabled Then
                DescriptionTextBox.Focus()
                DescriptionTextBox.Text = "Schwester im Krankenhaus"
            End If
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Called on every description change and from JvNavAnsteuerung, so the mandatory-field colour
    ''' and the title always follow the current text.
    ''' </summary>
    Private Sub VergleichsWertSetzen()

        Dim vTb As String = DescriptionTextBox.Text.Trim

        ' Only whitespace counts as empty because the text was trimmed, and the field then shows
        ' the mandatory-field colour.
        If vTb = "" Then
            DescriptionTextBox.BackColor = modShared.colMndFld
        Else
            DescriptionTextBox.BackColor = Color.White
        End If

        ' The title shows the trimmed description, passed with a length argument of 35.
        TitleLabel1.setText(DescriptionTextBox.Text.Trim, 35)

    End Sub
    ''' <summary>
    ''' Abfrage nach Update des Datenbestands, wiederherstellen des OK zur Navigation
    ''' </summary>
    Private Sub JvNavAnsteuerung()
        ' Loads the record, sets the navigation combo and recalculates _editMode; Form_Load and
        ' each accepted switch in jvCboNav_indexChanged call it, and it must run after _lockResult
        ' is updated.
        Try

            Dim testBemerkung As String = ""
            Dim ersterDatensatz As Boolean = False

            ' With no key and no parent site, the first row of the table becomes the record shown
            ' and is marked as the first record, whose description is later disabled.
            If ObjID = Nothing And bstId = Nothing Then

                _recordData.HoleDaten("Select * from " & insLstKopfTabelle, True, False)
                ObjID = _recordData.Tabelle.Rows(0).Item(inskPrimKy).ToString
                ersterDatensatz = True

            End If

            ' The mode set here is only a first value; the access check below overwrites it
            ' whenever ObjID is set.
            If ObjID <> Nothing Then
                Datensaetzelesen()
                If _lockResult = DatabaseMaintenance.LockResult.NurAnzeige Then
                    _editMode = 1
                Else
                    _editMode = PrmSt  'Vorgabe des Aufrufers
                End If
            Else
                'foreign key bstId sicherstellen
                If bstId <> Nothing Then
                    Dim dsr As DBDaten = New DBDaten(AppGlobals.FDB)
                    Dim bstNummer As Integer
                    If Integer.TryParse(bstId, bstNummer) Then
                        dsr.HoleDaten("Select * from BG_Betriebsstaetten where Uid_Betriebsstaette =" & bstNummer, True, False)

                        If dsr.Tabelle.Rows.Count > 0 Then

                            testBemerkung = "Betrieb: " & dsr.Tabelle.Rows(0).Item(insZhlgsBez2).ToString
                        End If
                    End If

                End If
                ' A new record's description starts with the table name, followed by "Betrieb: "
                ' and the site's insZhlgsBez2 value when a site was found.
                DescriptionTextBox.Text = insLstKopfTabelle & testBemerkung

                _editMode = PrmSt  'Vorgabe des Aufrufers
            End If

            ' The combo is only used when it lists more than one record and a record is open;
            ' otherwise the title label is shown in its place.
            If Me.JvCboNavII1.jvCboNavLst.Count > 1 And ObjID <> Nothing Then

                ' Selecting by value positions the combo on this record, and the index found is
                ' saved so a refused switch can go back to it.
                Me.JvCboNavII1.NavComboBox.SelectedValue = CInt(ObjID)  'Alle Codes sind Integer, ID natürlich auch/ NavComboBox ist der dropdown-Inhalt
                _navIndex = Me.JvCboNavII1.NavComboBox.SelectedIndex

                Me.JvCboNavII1.bolInit = True

            Else
                Me.JvCboNavII1.Visible = False
                TitleLabel1.Visible = True

            End If

            ' The tooltip repeats the selected entry's text, which may be too long for the combo
            ' to show in full.
            ToolTipHelper.SetToolTip(Me.JvCboNavII1.NavComboBox, CType(Me.JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Text)      'ausgewählter Name in der Combobox


            ' VergleichsWertSetzen below overwrites this cleared title with the trimmed
            ' description.
            TitleLabel1.setText("", 40)

            VergleichsWertSetzen()

            ' Filling the fields fired their TextChanged handlers and set HasChanged; it is reset
            ' here for existing records so that only later user edits count, while a new record
            ' stays marked as changed.
            If ObjID = Nothing Then
                ActionButtonPanel.HasChanged = True
            Else
                ActionButtonPanel.HasChanged = False
            End If
            '======================== Testabfrage auf Bereitschaft zum Öffnen Berechtigung oder Sperrung
            If ObjID <> Nothing Then

                Dim drzZugriff As Integer = 2

                _rateAccess = 2 'default

                ' Keys listed in ReadOnlyIds are locked for rating, which limits the form to
                ' display.
                If DatabaseUpdater.ReadOnlyIds.Contains(CInt(ObjID)) Then

                    _rateAccess = 1 'Datensatz ist fürs Bewerten gesperrt
                End If

                ' Any one of the three rights below full access forces display mode; the lock
                ' result is compared by its underlying enum value.
                If _rateAccess < 2 Or PrmSt < 2 Or _lockResult < 2 Then

                    _editMode = 1

                End If
                ' Only full rights in all three sources give edit mode; if neither condition
                ' matches, _editMode keeps the value set above.
                If _rateAccess = 2 And Me.PrmSt = 2 And _lockResult = DatabaseMaintenance.LockResult.Bearbeiten Then

                    _editMode = 2

                End If
            Else
                ' A record not yet saved follows the caller's right alone.
                _editMode = PrmSt
            End If
            '======================== Ende Testabfrage auf Bereitschaft zum Öffnen Berechtigung oder Sperrung
            '======================== Bearbeitung Nur Anzeige Schalterzustand an Steuerelemente weitergeben

            If _editMode < 2 Then
                ' All controls are disabled in display mode, and WordButton is enabled again so it
                ' still works there.
                AppGlobals.SetControlsEnabled(Me.Controls, False)
                WordButton.Enabled = True
            Else
                AppGlobals.SetControlsEnabled(Me.Controls, True)
            End If
            '=================================== Ende Bearbeitung Nur Anzeige =========================================

            If ersterDatensatz Then

                ' The first record's description keeps the reserved table-name text and cannot be
                ' edited.
                DescriptionTextBox.Enabled = False

            End If

        Catch ex As Exception

            clsJvErr.jvErr(ex, True, "", "", False, "Fehler")

        End Try

    End Sub

    ''' <summary>
    ''' A failed save leaves the form open with the edits still pending; on success the caller gets
    ''' DialogResult.OK, and Form_Closing releases the lock.
    ''' </summary>
    Private Sub ActionButtonPanel_SchliessenClick()

        If Me.ActionButtonPanel.HasChanged Then
            'Zwischenspeichern
            If Not DatenSpeichern() Then
                Exit Sub
            End If
        End If

        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Closes without saving and without setting DialogResult, so pending edits are lost.
    ''' </summary>
    Private Sub ActionButtonPanel_AlteWerteSetzen()

        Me.Close()

    End Sub

    ''' <summary>
    ''' Datensatz aus der Datenbank lesen und in die input-Felder übertragen/ Ausgang muss ein Datensatz in der BST-Tabelle sein
    ''' </summary>
    Private Sub Datensaetzelesen()

        ' ObjID is concatenated unquoted, so it must be numeric; each field below is read in its
        ' own Try so a missing column leaves that control unchanged while the rest still load.
        Dim result As Boolean = _recordData.HoleDaten("Select * from " & insLstKopfTabelle & " Where " & inskPrimKy & " = " & ObjID, True, False)

        If _recordData.AnzahlZeilen > 0 Then

            Dim drPrime As DataRow = _recordData.Tabelle.Rows(0)

            Try
                Me.DescriptionTextBox.Text = drPrime.Item(insStammText).ToString
            Catch
            End Try
            Try
                Me.IdTextBox.Text = drPrime.Item(insFmSchlFld).ToString
            Catch
            End Try
            Try
                Me.NameTextBox01.Text = drPrime.Item("Name1").ToString
            Catch
            End Try
            Try
                Me.PhoneTextBox01.Text = drPrime.Item("Name2").ToString
            Catch
            End Try
            Try
                ' When the text matches a list item, ComboBox sets SelectedIndex, and
                ' NameComboBox02_SelectedIndexChanged copies the parallel site value into
                ' PhoneTextBox02.
                Me.NameComboBox02.Text = drPrime.Item("Anrede").ToString
            Catch
            End Try
            Try
                ' This runs after the combo assignment and overwrites the copied site value with
                ' the stored one, so the two lines must stay in this order.
                Me.PhoneTextBox02.Text = drPrime.Item("Durchwahl").ToString
            Catch
            End Try
            Try
                ' Same pattern as above: a matching text selects the item and fills
                ' PhoneTextBox03, which the next assignment then replaces with the stored value.
                Me.NameComboBox03.Text = drPrime.Item("Strasse").ToString
            Catch
            End Try
            Try
                Me.PhoneTextBox03.Text = drPrime.Item("Name9").ToString
            Catch
            End Try
            Try
                Me.NameTextBox04.Text = drPrime.Item("Name4").ToString
            Catch
            End Try
            Try
                Me.PhoneTextBox04.Text = drPrime.Item("Name11").ToString
            Catch
            End Try
            Try
                Me.NameTextBox05.Text = drPrime.Item("Bediener").ToString
            Catch
            End Try
            Try
                Me.PhoneTextBox05.Text = drPrime.Item("Name5").ToString
            Catch
            End Try
            Try
                Me.NameTextBox06.Text = drPrime.Item("Name6").ToString
            Catch
            End Try
            Try
                Me.PhoneTextBox06.Text = drPrime.Item("Name3").ToString
            Catch
            End Try
            Try
                Me.NoteTextBox01.Text = drPrime.Item("Flurstueck").ToString
            Catch
            End Try
            Try
                Me.NameTextBox07.Text = drPrime.Item("NameMittel").ToString
            Catch
            End Try
            Try
                Me.PhoneTextBox07.Text = drPrime.Item("Name12").ToString
            Catch
            End Try
            Try
                Me.NoteTextBox02.Text = drPrime.Item("Name15").ToString
            Catch
            End Try
            Try
                Me.NameTextBox08.Text = drPrime.Item("Name7").ToString
            Catch
            End Try
            Try
                Me.PhoneTextBox08.Text = drPrime.Item("Name10").ToString
            Catch
            End Try
            Try
                Me.NameTextBox09.Text = drPrime.Item("Weg").ToString
            Catch
            End Try
            Try
                Me.PhoneTextBox09.Text = drPrime.Item("Name13").ToString
            Catch
            End Try
            Try
                Me.NameTextBox10.Text = drPrime.Item("Name8").ToString
            Catch
            End Try
            Try
                Me.PhoneTextBox10.Text = drPrime.Item("Name14").ToString
            Catch
            End Try
            Try
                Me.NameTextBox11.Text = drPrime.Item("E-Mail 3").ToString
            Catch
            End Try
            Try
                Me.PhoneTextBox11.Text = drPrime.Item("txtName12").ToString
            Catch
            End Try
            Try
                Me.NameTextBox12.Text = drPrime.Item("Telefon 4").ToString
            Catch
            End Try
            Try
                Me.PhoneTextBox12.Text = drPrime.Item("txtName14").ToString
            Catch
            End Try
            Try
                Me.NameTextBox13.Text = drPrime.Item("txtName13").ToString
            Catch
            End Try
            Try
                Me.PhoneTextBox13.Text = drPrime.Item("txtName15").ToString
            Catch
            End Try
            Try
                Me.NameTextBox14.Text = drPrime.Item("txtName11").ToString
            Catch
            End Try
            Try
                Me.PhoneTextBox14.Text = drPrime.Item("txtName16").ToString
            Catch
            End Try
            Try
                Me.NameTextBox15.Text = drPrime.Item("E-Mail 6").ToString
            Catch
            End Try
            Try
                Me.PhoneTextBox15.Text = drPrime.Item("Verweis1").ToString
            Catch
            End Try
            Try
                Me.NameTextBox16.Text = drPrime.Item("Zutritt").ToString
            Catch
            End Try
            Try
                Me.PhoneTextBox16.Text = drPrime.Item("Verweis3").ToString
            Catch
            End Try
            Try
                Me.NoteTextBox03.Text = drPrime.Item(ResourceStrings.LookupString(148986)).ToString
            Catch
            End Try
            Try
                Me.NameTextBox17.Text = drPrime.Item("Verweis4").ToString
            Catch
            End Try
            Try
                Me.PhoneTextBox17.Text = drPrime.Item("Verweis5").ToString
            Catch
            End Try
            Try
                Me.NoteTextBox04.Text = drPrime.Item(ResourceStrings.LookupString(148952)).ToString
            Catch
            End Try
            Try
                Me.NameTextBox18.Text = drPrime.Item("Verweis6").ToString
            Catch
            End Try
            Try
                Me.PhoneTextBox18.Text = drPrime.Item("Verweis7").ToString
            Catch
            End Try
            Try
                ' A matching text here also fills PhoneTextBox19 through its SelectedIndexChanged
                ' handler before the next line writes the stored UidKey.
                Me.NameComboBox19.Text = drPrime.Item(ResourceStrings.LookupString(148774)).ToString
            Catch
            End Try
            Try
                Me.PhoneTextBox19.Text = drPrime.Item("UidKey").ToString
            Catch
            End Try
            Try
                ' As with NameComboBox19, the following assignment replaces the copied value in
                ' PhoneTextBox20.
                Me.NameComboBox20.Text = drPrime.Item(ResourceStrings.LookupString(148777)).ToString
            Catch
            End Try
            Try
                Me.PhoneTextBox20.Text = drPrime.Item("AnredeSys").ToString
            Catch
            End Try
            Try
                Me.NameTextBox21.Text = drPrime.Item("Verweis8").ToString
            Catch
            End Try
            Try
                ' Reads the same "Anrede" column as NameComboBox02, so both controls start with
                ' the same text.
                Me.PhoneTextBox21.Text = drPrime.Item("Anrede").ToString
            Catch
            End Try
            Try
                Me.NameTextBox22.Text = drPrime.Item("Verweis10").ToString
            Catch
            End Try
            Try
                Me.PhoneTextBox22.Text = drPrime.Item("Verweis9").ToString
            Catch
            End Try
            Try
                Me.NameTextBox23.Text = drPrime.Item("Verweis17").ToString
            Catch
            End Try
            Try
                Me.PhoneTextBox23.Text = drPrime.Item("Keywords").ToString
            Catch
            End Try
            Try
                Me.NameTextBox24.Text = drPrime.Item("Verweis12").ToString
            Catch
            End Try
            Try
                Me.PhoneTextBox24.Text = drPrime.Item("Verweis18").ToString
            Catch
            End Try
            Try
                Me.NoteTextBox05.Text = drPrime.Item(ResourceStrings.LookupString(148820)).ToString
            Catch
            End Try
            Try
                Me.NameTextBox25.Text = drPrime.Item("Verweis14").ToString
            Catch
            End Try
            Try
                Me.PhoneTextBox25.Text = drPrime.Item("AbtName").ToString
            Catch
            End Try
            Try
                Me.NoteTextBox06.Text = drPrime.Item(ResourceStrings.LookupString(150197)).ToString
            Catch
            End Try
            Try
                Me.NameTextBox26.Text = drPrime.Item("Verweis16").ToString
            Catch
            End Try
            Try
                Me.PhoneTextBox26.Text = drPrime.Item("Verweis15").ToString
            Catch
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Returns False when the description contains special characters, is empty or an exception
    ''' occurs; callers then keep the form open or undo the navigation.
    ''' </summary>
    Private Function DatenSpeichern() As Boolean

        Dim ret As Boolean = True

        Try

            ' NamemitSonderzeichen returns True for an unacceptable description, and the save is
            ' refused.
            If modShared.NamemitSonderzeichen(Me.DescriptionTextBox, False, True) Then
                ret = False
                Exit Try
            End If

            ' A trimmed-empty description is refused, and focus moves to the field so the user can
            ' fill it in.
            If Trim(Me.DescriptionTextBox.Text.Trim) = Nothing Then
                MsgBox("Der Pflichtfeld-Inhalt '" & "Bezeichnung" & " wird benötigt.", MsgBoxStyle.Information, gNameHinw)
                Me.DescriptionTextBox.Focus()
                ret = False
                Exit Try
            End If

            'Neuanlage ODER Datsatz auf Konsistens zur FremwschlFld prüfen
            Dim neuanlage As Boolean = False

            ' A new record gets a blank row added to the table returned by the BG_Betriebsstaetten
            ' query; an existing one is read again by its key.
            If ObjID = Nothing Then

                _recordData.HoleDaten("Select * from BG_Betriebsstaetten Where LastName Is null and Uid_Betriebsstaette = -3", True, False)
                _recordData.Tabelle.Rows.Add()
                neuanlage = True

            Else

                _recordData.HoleDaten("Select * from " & insLstKopfTabelle & " Where " & inskPrimKy & " = " & ObjID, True, False)

            End If

            ' Only exactly one row is written; any other count skips the write while ret stays
            ' True.
            If _recordData.Tabelle.Rows.Count = 1 Then
                Dim drv As DataRow = _recordData.Tabelle.Rows(0)

                'Erst die ID-Spalte 
                If bstId <> Nothing Then
                    ' The parent site key is set before the other columns whenever the form was
                    ' opened for a site.
                    drv.Item(insFmSchlFld) = bstId
                End If

                If neuanlage Then

                    ' A new record's description is made unique among existing ones, and the text
                    ' box shows the adjusted name.
                    Dim TestString As String = DatabaseMaintenance.BuildUniqueVersionName(_recordData, insStammText, Me.DescriptionTextBox.Text.ToString, False, 0, True)
                    _recordData.Tabelle.Rows(0).Item(insStammText) = TestString
                    DescriptionTextBox.Text = TestString
                    neuanlage = False

                Else
                    'Testen, ob die Eingabe sich von der bereits abgespeicherten unterscheidet

                    Dim dbVergleich As DBDaten = New DBDaten(AppGlobals.FDB)

                    ' The stored description is read again to find out whether the user changed
                    ' it.
                    dbVergleich.HoleDaten("Select * from " & insLstKopfTabelle & " Where " & inskPrimKy & " = " & ObjID, True, False)

                    If dbVergleich.Tabelle.Rows.Count = 1 Then
                        If dbVergleich.Tabelle.Rows(0).Item(insStammText).ToString <> Me.DescriptionTextBox.Text.ToString Then
                            Dim drpCount As DBDaten = New DBDaten(AppGlobals.FDB)

                            ' Single quotes are doubled so the typed text can sit inside the SQL
                            ' string literal.
                            drpCount.HoleDaten("Select * from " & insLstKopfTabelle & " Where " & insStammText & " = '" & Replace(Me.DescriptionTextBox.Text.ToString, "'", "''") & "'", True, False)
                            ' A changed description is taken as typed when no other row uses it;
                            ' otherwise BuildUniqueVersionName supplies a variant.
                            If drpCount.AnzahlZeilen = 0 Then
                                _recordData.Tabelle.Rows(0).Item(insStammText) = Me.DescriptionTextBox.Text.ToString
                            Else

                                _recordData.Tabelle.Rows(0).Item(insStammText) = DatabaseMaintenance.BuildUniqueVersionName(_recordData, insStammText, Me.DescriptionTextBox.Text.ToString, False, 0, True)
                            End If
                        End If

                    End If

                End If

                ' Every save stamps the current date as a short date string in the current
                ' culture.
                drv.Item(insZhlgsBez1) = Today.ToShortDateString

                ' The column-to-control mapping mirrors Datensaetzelesen, so a column must be
                ' changed in both places.
                drv.Item("Name1") = Me.NameTextBox01.Text
                drv.Item("Name2") = Me.PhoneTextBox01.Text
                ' The stored salutation is kept before the overwrite on the next line so that the
                ' later condition can compare against it.
                Dim storedAnrede As String = drv.Item("Anrede").ToString
                drv.Item("Anrede") = Me.NameComboBox02.Text
                drv.Item("Durchwahl") = Me.PhoneTextBox02.Text
                drv.Item("Strasse") = Me.NameComboBox03.Text
                drv.Item("Name9") = Me.PhoneTextBox03.Text
                drv.Item("Name4") = Me.NameTextBox04.Text
                drv.Item("Name11") = Me.PhoneTextBox04.Text
                drv.Item("Bediener") = Me.NameTextBox05.Text
                drv.Item("Name5") = Me.PhoneTextBox05.Text
                drv.Item("Name6") = Me.NameTextBox06.Text
                drv.Item("Name3") = Me.PhoneTextBox06.Text
                drv.Item("Flurstueck") = Me.NoteTextBox01.Text
                drv.Item("NameMittel") = Me.NameTextBox07.Text
                drv.Item("Name12") = Me.PhoneTextBox07.Text
                drv.Item("Name15") = Me.NoteTextBox02.Text
                drv.Item("Name7") = Me.NameTextBox08.Text
                drv.Item("Name10") = Me.PhoneTextBox08.Text
                drv.Item("Weg") = Me.NameTextBox09.Text
                drv.Item("Name13") = Me.PhoneTextBox09.Text
                drv.Item("Name8") = Me.NameTextBox10.Text
                drv.Item("Name14") = Me.PhoneTextBox10.Text
                drv.Item("E-Mail 3") = Me.NameTextBox11.Text
                drv.Item("txtName12") = Me.PhoneTextBox11.Text
                drv.Item("Telefon 4") = Me.NameTextBox12.Text
                drv.Item("txtName14") = Me.PhoneTextBox12.Text
                drv.Item("txtName13") = Me.NameTextBox13.Text
                drv.Item("txtName15") = Me.PhoneTextBox13.Text
                drv.Item("txtName11") = Me.NameTextBox14.Text
                drv.Item("txtName16") = Me.PhoneTextBox14.Text
                drv.Item("E-Mail 6") = Me.NameTextBox15.Text
                drv.Item("Verweis1") = Me.PhoneTextBox15.Text
                drv.Item("Zutritt") = Me.NameTextBox16.Text
                drv.Item("Verweis3") = Me.PhoneTextBox16.Text
                drv.Item(ResourceStrings.LookupString(148986)) = Me.NoteTextBox03.Text
                drv.Item("Verweis4") = Me.NameTextBox17.Text
                drv.Item("Verweis5") = Me.PhoneTextBox17.Text
                drv.Item(ResourceStrings.LookupString(148952)) = Me.NoteTextBox04.Text
                drv.Item("Verweis6") = Me.NameTextBox18.Text
                drv.Item("Verweis7") = Me.PhoneTextBox18.Text
                drv.Item(ResourceStrings.LookupString(148774)) = Me.NameComboBox19.Text
                drv.Item("UidKey") = Me.PhoneTextBox19.Text
                drv.Item(ResourceStrings.LookupString(148777)) = Me.NameComboBox20.Text
                drv.Item("AnredeSys") = Me.PhoneTextBox20.Text
                drv.Item("Verweis8") = Me.NameTextBox21.Text
                ' "Anrede" was already written from NameComboBox02 above. This later write only
                ' applies when the combo's text still matches the stored value.
                If Me.NameComboBox02.Text = storedAnrede Then drv.Item("Anrede") = Me.PhoneTextBox21.Text
                drv.Item("Verweis10") = Me.NameTextBox22.Text
                drv.Item("Verweis9") = Me.PhoneTextBox22.Text
                drv.Item("Verweis17") = Me.NameTextBox23.Text
                drv.Item("Keywords") = Me.PhoneTextBox23.Text
                drv.Item("Verweis12") = Me.NameTextBox24.Text
                drv.Item("Verweis18") = Me.PhoneTextBox24.Text
                drv.Item(ResourceStrings.LookupString(148820)) = Me.NoteTextBox05.Text
                drv.Item("Verweis14") = Me.NameTextBox25.Text
                drv.Item("AbtName") = Me.PhoneTextBox25.Text
                drv.Item(ResourceStrings.LookupString(150197)) = Me.NoteTextBox06.Text
                drv.Item("Verweis16") = Me.NameTextBox26.Text
                drv.Item("Verweis15") = Me.PhoneTextBox26.Text

                ' The row is written; for a new record the key column is filled only after this
                ' call.
                _recordData.Speichern("", Nothing)

                ' After a new record's first save, its key is taken over and the record is locked,
                ' so later saves update it instead of adding another row.
                If ObjID = Nothing Then
                    'Referenz-ID übernehmen und Datensatz sperren
                    ObjID = _recordData.Tabelle.Rows(0).Item(inskPrimKy).ToString

                    _lockResult = DatabaseMaintenance.AcquireRecordLock(insLstKopfTabelle, inskPrimKy, CInt(ObjID), insStVariante, Me.PrmSt, True)

                End If

            End If

        Catch ex As Exception

            Call clsJvErr.jvErr(ex, True, "", "", False, "Fehler")
            ' Any exception makes the save count as failed for the caller.
            ret = False
        End Try

        DatenSpeichern = ret
    End Function

    ''' <summary>
    ''' Runs when another record is picked in the navigation combo: it offers to save, checks and
    ''' locks the new record, releases the old lock, and then reloads the form.
    ''' </summary>
    Private Sub jvCboNav_indexChanged()
        Try

            Dim zuViel As Boolean = False


            If Me.ActionButtonPanel.HasChanged Then

                ' Yes saves and continues the switch only if the save works; No continues and
                ' discards the edits.
                Select Case MsgBox(itg_SoSp, MsgBoxStyle.YesNo, "Daten zwischenspeichern")
                    Case MsgBoxResult.Yes
                        If DatenSpeichern() Then

                            ' Resetting bolInit lets UpdateItem rewrite the entry text with the
                            ' description that was just saved.
                            Me.JvCboNavII1.bolInit = False     'Löst die Aktualisierung des drop-down aus

                            Me.JvCboNavII1.UpdateItem(Integer.Parse(ObjID), DescriptionTextBox.Text) 'aktuellen Index bestimmen


                            Me.ActionButtonPanel.HasChanged = False 'Eigentlich ist die Speicherung jetzt bereits erfolgt

                        Else
                            'Inhalte und neue Auswahl wiederherstellen
                            RemoveHandler JvCboNavII1.indexChanged, AddressOf jvCboNav_indexChanged
                            ' The handler is detached while the old index is restored so that
                            ' putting the selection back does not run this routine again.
                            JvCboNavII1.NavComboBox.SelectedIndex = _navIndex
                            AddHandler JvCboNavII1.indexChanged, AddressOf jvCboNav_indexChanged
                            Exit Sub
                        End If

                    Case MsgBoxResult.No

                End Select

            End If

            'hier: Nur die Komponente für die Auswahl, nicht der Datensatz selbst

            Dim inIdxVorher As Integer = CInt(Me.ObjID)

            ' Picking the entry already shown ends here, as does a re-entry caused by restoring
            ' the index below.
            Me.ObjID = CType(Me.JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id.ToString
            If inIdxVorher = CInt(Me.ObjID) Then
                Exit Sub
            End If

            'Hier Datensatz

            If Not DatabaseMaintenance.HasExistingLock(insLstKopfTabelle, inskPrimKy, Me.ObjID) Then

                MsgBox("Der Datensatz wurde inzwischen gelöscht." & vbLf &
                       "Der neu anzulegende Datensatz bleibt geöffnet",
                         MsgBoxStyle.Information, gNameHinw)
                zuViel = True
            End If

            ' The new record is locked before the old lock is released, and Abbruch cancels the
            ' switch.
            _lockResult = DatabaseMaintenance.AcquireRecordLock(insLstKopfTabelle, inskPrimKy, CInt(ObjID), insStVariante, Me.PrmSt, True)

            If _lockResult = DatabaseMaintenance.LockResult.Abbruch Then
                zuViel = True
            End If

            If zuViel Then

                ' ObjID and the combo go back to the previous record; if setting the index raises
                ' indexChanged again, the id comparison above ends that call.
                Me.ObjID = inIdxVorher.ToString
                Me.JvCboNavII1.NavComboBox.SelectedIndex = _navIndex

                Exit Sub
            End If

            ' The previous record's lock is released only after the new record was locked
            ' successfully.
            DatabaseMaintenance.ClearRecordLock(insLstKopfTabelle, inskPrimKy, inIdxVorher.ToString)

            ' Reloads the fields and recalculates the edit mode for the new record and its lock
            ' result.
            JvNavAnsteuerung()

        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "", False, "Fehler")
        End Try
    End Sub

    Private Sub NameTextBox01_TextChanged(sender As Object, e As EventArgs) Handles NameTextBox01.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub PhoneTextBox01_TextChanged(sender As Object, e As EventArgs) Handles PhoneTextBox01.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    ''' <summary>
    ''' Picking a listed site copies its parallel _siteEntries value into PhoneTextBox02; typed text
    ''' that matches no item gives index -1, and nothing is copied.
    ''' </summary>
    Private Sub NameComboBox02_SelectedIndexChanged(sender As Object, e As EventArgs) Handles NameComboBox02.SelectedIndexChanged
        If Me.NameComboBox02.SelectedIndex >= 0 Then
            PhoneTextBox02.Text = _siteEntries(Me.NameComboBox02.SelectedIndex)
        End If
        ActionButtonPanel.HasChanged = True
    End Sub

    ''' <summary>
    ''' Same index mapping into _siteEntries, filling PhoneTextBox03.
    ''' </summary>
    Private Sub NameComboBox03_SelectedIndexChanged(sender As Object, e As EventArgs) Handles NameComboBox03.SelectedIndexChanged
        If Me.NameComboBox03.SelectedIndex >= 0 Then
            PhoneTextBox03.Text = _siteEntries(Me.NameComboBox03.SelectedIndex)
        End If
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub NameTextBox04_TextChanged(sender As Object, e As EventArgs) Handles NameTextBox04.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub PhoneTextBox02_TextChanged(sender As Object, e As EventArgs) Handles PhoneTextBox02.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub PhoneTextBox03_TextChanged(sender As Object, e As EventArgs) Handles PhoneTextBox03.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub PhoneTextBox04_TextChanged(sender As Object, e As EventArgs) Handles PhoneTextBox04.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub NameTextBox09_TextChanged(sender As Object, e As EventArgs) Handles NameTextBox09.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub NameTextBox10_TextChanged(sender As Object, e As EventArgs) Handles NameTextBox10.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub NameTextBox11_TextChanged(sender As Object, e As EventArgs) Handles NameTextBox11.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub NameTextBox12_TextChanged(sender As Object, e As EventArgs) Handles NameTextBox12.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub NameTextBox13_TextChanged(sender As Object, e As EventArgs) Handles NameTextBox13.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub PhoneTextBox09_TextChanged(sender As Object, e As EventArgs) Handles PhoneTextBox09.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub PhoneTextBox10_TextChanged(sender As Object, e As EventArgs) Handles PhoneTextBox10.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub PhoneTextBox11_TextChanged(sender As Object, e As EventArgs) Handles PhoneTextBox11.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub PhoneTextBox12_TextChanged(sender As Object, e As EventArgs) Handles PhoneTextBox12.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub PhoneTextBox13_TextChanged(sender As Object, e As EventArgs) Handles PhoneTextBox13.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    ''' <summary>
    ''' Same index mapping into _siteEntries, filling PhoneTextBox19.
    ''' </summary>
    Private Sub NameComboBox19_SelectedIndexChanged(sender As Object, e As EventArgs) Handles NameComboBox19.SelectedIndexChanged
        If Me.NameComboBox19.SelectedIndex >= 0 Then
            PhoneTextBox19.Text = _siteEntries(Me.NameComboBox19.SelectedIndex)
        End If
        ActionButtonPanel.HasChanged = True
    End Sub

    ''' <summary>
    ''' Same index mapping into _siteEntries, filling PhoneTextBox20.
    ''' </summary>
    Private Sub NameComboBox20_SelectedIndexChanged(sender As Object, e As EventArgs) Handles NameComboBox20.SelectedIndexChanged
        If Me.NameComboBox20.SelectedIndex >= 0 Then
            PhoneTextBox20.Text = _siteEntries(Me.NameComboBox20.SelectedIndex)
        End If
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub NameTextBox21_TextChanged(sender As Object, e As EventArgs) Handles NameTextBox21.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub NameTextBox22_TextChanged(sender As Object, e As EventArgs) Handles NameTextBox22.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub PhoneTextBox19_TextChanged(sender As Object, e As EventArgs) Handles PhoneTextBox19.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub PhoneTextBox20_TextChanged(sender As Object, e As EventArgs) Handles PhoneTextBox20.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub PhoneTextBox21_TextChanged(sender As Object, e As EventArgs) Handles PhoneTextBox21.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub PhoneTextBox22_TextChanged(sender As Object, e As EventArgs) Handles PhoneTextBox22.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub NoteTextBox01_TextChanged(sender As Object, e As EventArgs) Handles NoteTextBox01.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub NoteTextBox02_TextChanged(sender As Object, e As EventArgs) Handles NoteTextBox02.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub NoteTextBox03_TextChanged(sender As Object, e As EventArgs) Handles NoteTextBox03.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub NoteTextBox04_TextChanged(sender As Object, e As EventArgs) Handles NoteTextBox04.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub NoteTextBox05_TextChanged(sender As Object, e As EventArgs) Handles NoteTextBox05.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub NoteTextBox06_TextChanged(sender As Object, e As EventArgs) Handles NoteTextBox06.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub NameTextBox05_TextChanged(sender As Object, e As EventArgs) Handles NameTextBox05.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub NameTextBox06_TextChanged(sender As Object, e As EventArgs) Handles NameTextBox06.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub NameTextBox07_TextChanged(sender As Object, e As EventArgs) Handles NameTextBox07.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub NameTextBox08_TextChanged(sender As Object, e As EventArgs) Handles NameTextBox08.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub PhoneTextBox05_TextChanged(sender As Object, e As EventArgs) Handles PhoneTextBox05.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub PhoneTextBox06_TextChanged(sender As Object, e As EventArgs) Handles PhoneTextBox06.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub PhoneTextBox07_TextChanged(sender As Object, e As EventArgs) Handles PhoneTextBox07.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub PhoneTextBox08_TextChanged(sender As Object, e As EventArgs) Handles PhoneTextBox08.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub NameTextBox14_TextChanged(sender As Object, e As EventArgs) Handles NameTextBox14.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub NameTextBox15_TextChanged(sender As Object, e As EventArgs) Handles NameTextBox15.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub NameTextBox16_TextChanged(sender As Object, e As EventArgs) Handles NameTextBox16.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub NameTextBox17_TextChanged(sender As Object, e As EventArgs) Handles NameTextBox17.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub NameTextBox18_TextChanged(sender As Object, e As EventArgs) Handles NameTextBox18.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub PhoneTextBox14_TextChanged(sender As Object, e As EventArgs) Handles PhoneTextBox14.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub PhoneTextBox15_TextChanged(sender As Object, e As EventArgs) Handles PhoneTextBox15.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub PhoneTextBox16_TextChanged(sender As Object, e As EventArgs) Handles PhoneTextBox16.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub PhoneTextBox17_TextChanged(sender As Object, e As EventArgs) Handles PhoneTextBox17.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub PhoneTextBox18_TextChanged(sender As Object, e As EventArgs) Handles PhoneTextBox18.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub NameTextBox23_TextChanged(sender As Object, e As EventArgs) Handles NameTextBox23.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub NameTextBox24_TextChanged(sender As Object, e As EventArgs) Handles NameTextBox24.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub NameTextBox25_TextChanged(sender As Object, e As EventArgs) Handles NameTextBox25.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub NameTextBox26_TextChanged(sender As Object, e As EventArgs) Handles NameTextBox26.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub PhoneTextBox23_TextChanged(sender As Object, e As EventArgs) Handles PhoneTextBox23.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub PhoneTextBox24_TextChanged(sender As Object, e As EventArgs) Handles PhoneTextBox24.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub PhoneTextBox25_TextChanged(sender As Object, e As EventArgs) Handles PhoneTextBox25.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    Private Sub PhoneTextBox26_TextChanged(sender As Object, e As EventArgs) Handles PhoneTextBox26.TextChanged
        ActionButtonPanel.HasChanged = True
    End Sub

    ''' <summary>
    ''' F1 opens the help at a named destination built from the form name, plus "Betrieb" when the
    ''' form was opened for a site; Escape closes without saving, and Form_Closing releases the
    ''' lock.
    ''' </summary>
    Private Sub frmAushang_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.F1

                Dim drbType As String = ""

                If Not bstId Is Nothing Then drbType = "Betrieb"

                Hilfe.pdfNamedDest(Me.Name & drbType, "")

            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Opens the same help destination as F1, using the call form with one argument.
    ''' </summary>
    Private Sub picF1_Click(sender As Object, e As EventArgs) Handles picF1.Click
        Dim strAdd As String = ""

        If Not bstId Is Nothing Then
            strAdd = "Betrieb"
        End If

        lorreVel.Hilfe.pdfNamedDest(Me.Name & strAdd)
    End Sub

    ''' <summary>
    ''' Plays the film registered under this form's name.
    ''' </summary>
    Private Sub CameraPictureBox_Click(sender As Object, e As EventArgs) Handles CameraPictureBox.Click

        Hilfe.showFilm(Me.Name.ToString)

    End Sub

    ''' <summary>
    ''' Runs on every close path, including Escape and the panel's buttons: it stores the window
    ''' position and releases the lock of the current record.
    ''' </summary>
    Private Sub Form_Closing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        My.Settings.frmAushang = Me.Location
        My.Settings.Save()

        If ObjID <> Nothing Then
            DatabaseMaintenance.ClearRecordLock(insLstKopfTabelle, inskPrimKy, ObjID)
        End If

    End Sub

    ''' <summary>
    ''' Puts the cursor in the first data field once the form is shown.
    ''' </summary>
    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        Me.NameTextBox01.Focus()

    End Sub

    ''' <summary>
    ''' Repaints so the bands drawn in OnPaint stay aligned after scrolling.
    ''' </summary>
    Private Sub frmAushang_Scroll(sender As Object, e As ScrollEventArgs) Handles MyBase.Scroll
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Typing into the site combos counts as an edit as well as picking an item from the list.
    ''' </summary>
    Private Sub comboboxes_TextChanged(sender As Object, e As EventArgs) Handles NameComboBox03.TextChanged, NameComboBox02.TextChanged, NameComboBox19.TextChanged, NameComboBox20.TextChanged
        ActionButtonPanel.HasChanged = True

    End Sub

    ''' <summary>
    ''' Each description change updates the mandatory-field colour and the title, and marks the
    ''' record as changed.
    ''' </summary>
    Private Sub Namenfeld_TextChanged(sender As Object, e As EventArgs) Handles DescriptionTextBox.TextChanged
        VergleichsWertSetzen()
        ActionButtonPanel.HasChanged = True
    End Sub

End Class
