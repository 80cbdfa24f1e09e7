' Edits one construction-site record in a dialog form: it either creates a new record or opens an
' existing one by id and takes a record lock for it. The Load handler works out the access level,
' takes the lock and wires up the events, then calls UpdateForm, which fills the controls from the
' single-row table held in cdt and sets the form to read-only or editable. Every edit sets
' CtlButtons.HasChanged. Schliessen, the navigation combo and the document buttons read that flag
' and call Speichern, which reports success through bolOK. FormClosing releases the lock, and
' switching records through the combo moves the lock from the old id to the new one.
Imports lorreVel
Imports C1.Win.C1List
Imports C1.Win.C1FlexGrid
Imports combit.ListLabel26
Imports System.Drawing.Image

Partial Public Class frmObjekt

    Public ObjID As String = Nothing       'übergebene Werte zur SeldarioId
    Public ObjAction As Integer             'Action - was soll gemacht werden in diesem Formular
    Public OERecht As Integer = 2           'Berechtigungsstufe (Options- und Eingabe Recht)
    ''' <summary>
    ''' Border width handed to sbBckCol, scaled for the display; with UiScale 1.5 it is CShort(75.0)
    ''' = 75.
    ''' </summary>
    Private sngBS As Short = CShort(50.0F * DatabaseUpdater.UiScale)
    ''' <summary>
    ''' Evaluated as a field initialiser, which runs before the constructor body calls
    ''' InitializeComponent, so it takes a third of the form width as it is at that moment.
    ''' </summary>
    Private shrNB As Short = CShort(Me.Width / 3)
    Private EingabeRecht As Integer = 2     'Berechtigungsstufe Eingaberecht
    Private AktuellesRecht As Integer = 2   'Berechtigungsstufe für die Anzeige
    ''' <summary>
    ''' Written by UpdateForm and read by JvCboNavII1_IndexChanged to put the combo back when a
    ''' record switch is refused.
    ''' </summary>
    Private sngWgDgl As Integer             'Index des angezeigten Datensatzes in der Navigation
    ''' <summary>
    ''' Callers read this after calling Speichern: False means validation or saving failed, and the
    ''' caller must stay on the current record.
    ''' </summary>
    Private bolOK As Boolean = True         'Gibt es Probleme, die Daten zu speichern? standardmäßig keine Probleme
    ''' <summary>
    ''' Result of the last AcquireRecordLock: cancel stops opening the record, and neue_id forces
    ''' read-only display.
    ''' </summary>
    Private DieIdIstDa As DatabaseMaintenance.LockResult = DatabaseMaintenance.LockResult.ok
    ''' <summary>
    ''' Holds the table of the record being edited; UpdateForm and Speichern both read and write its
    ''' Rows(0).
    ''' </summary>
    Private cdt As lorreVel.DBDaten = New DBDaten(AppGlobals.FDB)         'wird die cdt (Library mit DB Zugriff)

    ''' <summary>
    ''' Attaches the click handler of BtnStammdaten once, at construction, rather than in Load.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler BtnStammdaten.Click, AddressOf BtnStammdaten_Click
    End Sub

#Region "Initialisierungen"
    ''' <summary>
    ''' Paints the form background through sbBckCol, using the scaled border width and the
    ''' third-width value held in the fields.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        sbBckCol(Me, e, sngBS, shrNB, 0, 0)
    End Sub


    ''' <summary>
    ''' The order matters. Rights are settled before the lock is taken, the lock before the data is
    ''' loaded, and the event handlers before UpdateForm. ApplyMaxLengths comes last because
    ''' cdt.Tabelle is only filled inside UpdateForm.
    ''' </summary>
    Private Sub frmObjekt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            '------- Schriftart einstellen
            With Me
                .Font = lorreVel.gFntStd
                LblObjekt.Font = lorreVel.gFntStdBld
                LblLeiter.Font = lorreVel.gFntStdBld
            End With
            LblDetail.Font = lorreVel.gFntStdBld
            LblDauer.Font = lorreVel.gFntStdBld
            BstBeginn.Font = lorreVel.gFntStd
            BstEnde.Font = lorreVel.gFntStd
            'OERecht ermitteln und den kritischeren nehmen
            EingabeRecht = AppGlobals.CheckAccessAndClose(Controls, Me _
                                  , ObjID
                                  )
            ' Keeps the lower of the two levels. For example, OERecht 1 and a checked level of 2
            ' give EingabeRecht 1, which later makes the form read-only.
            If OERecht < EingabeRecht Then EingabeRecht = OERecht
            ' A Nothing id means a new record, so there is nothing to check or lock yet.
            If ObjID <> Nothing Then
                '------------------------------- Baustellennummer ist gegeben
                If Not DatabaseMaintenance.HasExistingLock(tbl.tBaustellen, AppGlobals.cBaustelleId, ObjID) _
                Then
                    ' When HasExistingLock returns False the record is treated as not found, and
                    ' the form closes before anything is loaded.
                    MsgBox("Es war nicht möglich, die Daten zu finden" _
                        , MsgBoxStyle.Information, acKAnS)
                    Close()
                    Exit Sub
                End If
                ' CInt throws for a non-numeric id; the Catch below reports it.
                DieIdIstDa = DatabaseMaintenance.AcquireRecordLock(tbl.tBaustellen, AppGlobals.cBaustelleId, CInt(ObjID), tbl.tMenu, EingabeRecht, True)
                If DieIdIstDa = DatabaseMaintenance.LockResult.cancel Then Close() : Exit Sub
                ' The record is still shown, but AktuellesRecht 1 makes UpdateForm disable the
                ' controls.
                If DieIdIstDa = DatabaseMaintenance.LockResult.neue_id Then AktuellesRecht = 1
            End If
            '-------------- Wird nur zum Lesen freigegeben --------------------------
            If EingabeRecht < 2 Then AktuellesRecht = 1
            ' Only in debug mode, a counter for this form name is incremented.
            If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(Name)
            '------------------------ Navigations-Control an oder aus?
            JvCboNavII1.Visible = DatabaseUpdater.ShowNavigation
            LblTitle.Visible = Not DatabaseUpdater.ShowNavigation
            '------------------------ Pos einstellen?
            If ModGlobal.pfcCenterFrm(Me, "") = False Then CenterToParent()
            ' The design/print button is shown only when the registry check is skipped.
            BtnDesign.Visible = DatabaseUpdater.SkipRegistryCheck
            PicCam.Visible = DatabaseUpdater.show4WegweiserFilm
            Tooltips.SetToolTip(Me.PicCam, "neues Objekt anlegen")
            ' SchliessenClick saves before closing, while AlteWerteSetzen closes without saving.
            ' Both paths still pass through FormClosing and CloseNachricht.
            AddHandler CtlButtons.SchliessenClick, AddressOf Schliessen
            AddHandler CtlButtons.AlteWerteSetzen, AddressOf Raus
            '------------- Enter und Esc aktivieren
            Me.AcceptButton = CtlButtons.btnOK
            Me.CancelButton = CtlButtons.btnCancel
            '-------------- Icon setzen
            Me.Icon = My.Resources.vzk
            '-------------- Bilder in Buttons
            PnlHeader.BackgroundImage = My.Resources.vwp.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            ' Button images are built as square thumbnails of ThumbnailSize from the resources;
            ' btn_bild and btn_powerless later swap them on hover.
            BtnDokumente.Image = My.Resources.vts.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            BtnDokumente.Image.Tag = "Baustelleneigenschaften"
            BtnStammdaten.Image = My.Resources.vtr.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            BtnStammdaten.Image.Tag = "Dokumente"

            '-------------Ereignisse
            AddHandler BstBeginn.Tastendruck, AddressOf neues_datum
            AddHandler BstBeginn.DatumSchliessen, AddressOf grßänd
            ' The two date pickers are linked to each other through AnderesDatum, and the begin
            ' picker is flagged Davor = True while the end picker is flagged False.
            BstBeginn.Davor = True
            BstBeginn.jvFormat = DatabaseUpdater.GetShortDatePattern()
            BstBeginn.AnderesDatum = BstEnde
            AddHandler BstEnde.Tastendruck, AddressOf neues_datum
            AddHandler BstEnde.DatumSchliessen, AddressOf neuesBstEnde
            BstEnde.Davor = False
            BstEnde.jvFormat = DatabaseUpdater.GetShortDatePattern()
            BstEnde.AnderesDatum = BstBeginn
            '--------------- JvCboNavII1
            AddHandler JvCboNavII1.indexChanged, AddressOf JvCboNavII1_IndexChanged
            ' Loads and displays the record; it must run before ApplyMaxLengths, which reads the
            ' table it fills.
            UpdateForm()
            'maximale Feldlängen der Tabelle auf die TextBoxen übertragen
            DatabaseUpdater.ApplyMaxLengths(cdt.Tabelle, Controls)
        Catch ex As Exception
                Call clsJvErr.jvErr(ex, True, "", "", False)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Passes the current image with True on hover, and btn_powerless passes it with False on
    ''' leave, so btnPics.getBtnPic produces the image for each state.
    ''' </summary>
    Private Sub btn_bild(sender As Object, e As EventArgs) Handles BtnDokumente.MouseHover, BtnStammdaten.MouseHover
        Dim btn As Button

        btn = CType(sender, Button)
        btn.Image = btnPics.getBtnPic(btn.Image, True)

    End Sub

    Private Sub btn_powerless(sender As Object, e As EventArgs) Handles BtnDokumente.MouseLeave, BtnStammdaten.MouseLeave
        Dim btn As Button

        btn = CType(sender, Button)
        btn.Image = btnPics.getBtnPic(btn.Image, False)

    End Sub

    ''' <summary>
    ''' All three date handlers only set HasChanged, so Schliessen or a record switch will offer to
    ''' save the dates.
    ''' </summary>
    Private Sub neues_datum()
        CtlButtons.HasChanged = True
    End Sub

    Private Sub grßänd()
        CtlButtons.HasChanged = True
    End Sub


    Private Sub neuesBstEnde()
        CtlButtons.HasChanged = True
    End Sub

    ''' <summary>
    ''' Marks the name box in the mandatory-field colour while it is empty and mirrors the name into
    ''' the title label, passing 40 as the second argument.
    ''' </summary>
    Private Sub AdBst()
        'Pflichtfeld kennzeichnen
        If TxtBaustelle.Text = "" Then
            TxtBaustelle.BackColor = colMndFld
        Else
            TxtBaustelle.BackColor = Color.White
        End If
        LblTitle.setText(TxtBaustelle.Text, 40)
    End Sub

    ''' <summary>
    ''' Closes without saving; FormClosing still asks CloseNachricht and releases the lock.
    ''' </summary>
    Public Sub Raus()
        Close()
    End Sub


    ''' <summary>
    ''' Ausgabe von Daten aus der DB
    ''' </summary>
    Public Sub UpdateForm()
        ' Nothing stands for a new record; any other value is read as a numeric id.
        If ObjID = Nothing Then
            'neue Objekt wird angelegt, Felder leeren
            cdt.HoleDaten(ResourceStrings.LookupString(331062), True, False)
            DatabaseUpdater.ClearControls(Controls)
            TxtTyp.Text = "Baustelle"
            Me.Text = "neue Baustelle"
        Else
            Me.Text = "bestehende Baustelle"
            'die Daten holen:
            cdt.HoleDaten("SELECT * FROM " & tbl.tBaustellen & sOrd & CInt(ObjID).ToString(), True, True)
            ' Assumes the query returned at least one row; Rows(0) throws otherwise, and the error
            ' reaches the caller's Catch.
            DatabaseUpdater.LoadControlsFromRow(cdt.Tabelle.Rows(0), Controls)
            TxtBauvorhaben.Text = Trim(cdt.Tabelle.Rows(0)(ResourceStrings.LookupString(33870)).ToString)
            Dim strBeginn As String = cdt.Tabelle.Rows(0)(AppGlobals.cBstBeginn).ToString
            ' A DBNull date turns into "" through ToString, and "" equals Nothing in a VB string
            ' comparison. An empty date therefore takes the Else branch, where the picker shows a
            ' custom format text instead of a date.
            If strBeginn <> Nothing Then
                BstBeginn.Datum.Format = DateTimePickerFormat.Short
                BstBeginn.Datum.Value = CDate(strBeginn)
            Else
                BstBeginn.Datum.Format = DateTimePickerFormat.Custom
                BstBeginn.Datum.CustomFormat = ResourceStrings.LookupString(29325)
            End If
            Dim strEnde As String = cdt.Tabelle.Rows(0)(AppGlobals.cBstEnde).ToString
            If strEnde <> Nothing Then
                BstEnde.Datum.Format = DateTimePickerFormat.Short
                BstEnde.Datum.Value = CDate(strEnde)
            Else
                BstEnde.Datum.Format = DateTimePickerFormat.Custom
                BstEnde.Datum.CustomFormat = ResourceStrings.LookupString(29325)
            End If
        End If
        ' The combo is used only for an existing record and when the navigation list has more than
        ' one entry; otherwise the plain title label replaces it.
        If JvCboNavII1.jvCboNavLst.Count > 1 And ObjID <> Nothing Then
            ' dann kann der tatsächlich vorhandene Name angezeigt werden
            JvCboNavII1.NavComboBox.SelectedValue = CInt(ObjID)
            'den Index des gerade angezeigten Datensatzes im JvCboNavLst
            ' Ich brauche ihn, wenn der Wechsel auf einen anderen Datensatz
            ' verhindert wird.
            sngWgDgl = JvCboNavII1.NavComboBox.SelectedIndex
            JvCboNavII1.bolInit = True
        Else
            JvCboNavII1.Visible = False
            LblTitle.Visible = True
        End If
        ' The tooltip takes the Text of the selected navigation entry.
        Tooltips.SetToolTip(JvCboNavII1.NavComboBox, CType(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Text)

        Call AdBst()
        ' Refreshes the caption and tooltip of the documents button for the current id.
        DokTextParameter()
        If ObjID <> Nothing Then
            ' Ids listed in ReadOnlyIds are always shown read-only, whatever the user's rights.
            If DatabaseUpdater.ReadOnlyIds.Contains(CInt(ObjID)) Then AktuellesRecht = 1
        End If
        '-------------- Wird nur zum Lesen freigegeben --------------------------
        If AktuellesRecht < 2 Then
            ' Every control is enabled or disabled in one pass, depending on the current right.
            AppGlobals.SetControlsEnabled(Controls, False)
        Else
            'alles freigeben
            AppGlobals.SetControlsEnabled(Controls, True)
        End If
        ' Reset last because filling the text boxes above raised their TextChanged handlers, which
        ' set the flag to True.
        CtlButtons.HasChanged = False
    End Sub


    ''' <summary>
    ''' Checks run in order: special characters, empty name, date order, then a duplicate-name check
    ''' for new records. The first failure sets bolOK False and returns without writing anything.
    ''' Errors in the save itself are caught and also give bolOK False.
    ''' </summary>
    Public Sub Speichern()
        Try
            Dim r As DataRow
            ' NamemitSonderzeichen returns True when the name is rejected; it shows its own
            ' message, so only the flag is set here.
            If lorreVel.NamemitSonderzeichen(TxtBaustelle, False, True) Then
                'Dann ist mein Name nicht geglückt
                bolOK = False
                Exit Sub
            End If
            'nur gehen, wenn ein Name eingegeben ist
            If Trim(TxtBaustelle.Text) = Nothing Then
                ' Trim of a blank name gives "", which equals Nothing, so a name made only of
                ' spaces is refused as well.
                MsgBox("Baustellen ohne Namen sind nicht zugelassen!" & vbCrLf _
                       & "Bitte geben Sie einen Namen an!", MsgBoxStyle.Information, ResourceStrings.LookupString(15202))
                bolOK = False
                TxtBaustelle.Focus()
                Exit Sub
            End If
            'Ist die Bst sinnvoll? Enddatum<Anfangsdatum?
            If BstBeginn.Datum.Value > BstEnde.Datum.Value Then
                ' For example, a begin of the 10th and an end of the 5th are refused, and the
                ' focus moves to the end date.
                MsgBox("Die letzte Haltestelle kann nicht vor der Anfangshaltestelle liegen!" _
                       , MsgBoxStyle.Critical, ResourceStrings.LookupString(15202))
                bolOK = False
                BstEnde.Datum.Select()
                Exit Sub
            End If
            'Wenn neu, zuerst Datensatz anlegen
            If ObjID = Nothing Then
                ' A False result from the duplicate-name check cancels the save and sends the user
                ' back to the name field.
                If Not DocumentTools.ConfirmExistingRecord(tbl.tBaustellen, AppGlobals.cBaustellenname, TxtBaustelle.Text, ResourceStrings.LookupString(169051), ResourceStrings.LookupString(389840)) Then
                    TxtBaustelle.Focus() : bolOK = False : Exit Sub
                End If
                ' Loads the table for the new row. SaveControlsToRow below writes Rows(0), so the
                ' row added here is expected to be the first row of this table.
                cdt.HoleDaten(ResourceStrings.LookupString(169736), True, False)
                r = cdt.Tabelle.NewRow
                r.Item(AppGlobals.cBaustellenname) = TxtBaustelle.Text
                cdt.Tabelle.Rows.Add(r)
            End If
            ''...und den Datensatz auf den neuesten Stand bringen.
            DatabaseUpdater.SaveControlsToRow(cdt.Tabelle.Rows(0), Controls)
            '-----------------------------------------------------------------------------
            cdt.Speichern(Name, Nothing)
            '------------- aktualisierte Id nachladen, falls es eine neue war
            If ObjID = Nothing Then
                ' After saving, the first column of the row is read as the new id, and the record
                ' is locked like any record opened from the start.
                ObjID = cdt.Tabelle.Rows(0).Item(0).ToString
                DieIdIstDa = DatabaseMaintenance.AcquireRecordLock(tbl.tBaustellen, AppGlobals.cBaustelleId, CInt(ObjID), tbl.tMenu, EingabeRecht, True)
            End If
            CtlButtons.HasChanged = False
            ' Passes the saved name to the main form together with the id.
            My.Forms.frmMain.KnotennamenderBaustelleandern(CInt(ObjID), TxtBaustelle.Text)
            bolOK = True
        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "", False)
            bolOK = False
        End Try

    End Sub

    ''' <summary>
    ''' Documents need a stored id, so an unsaved record is saved first. Answering No, or a failed
    ''' save, leaves the button without effect.
    ''' </summary>
    Private Sub btnDokumente_Click(sender As Object, e As EventArgs) Handles BtnDokumente.Click
        'noch nicht gespeichert
        If ObjID Is Nothing Then
            Dim q As MsgBoxResult = MsgBox("Um Dokumente zu verwalten oder anzulegen, müssen zuerst die Daten gespeichert werden." & vbCrLf & "Jetzt speichern?" _
                                           , MsgBoxStyle.YesNo, acKAnS)
            If q = MsgBoxResult.No Then Exit Sub
            Call Speichern()
            If Not bolOK Then Exit Sub
        End If
        'Im Formular "Dokumente" Id des Objekts bereitstellen
        Dim strBstId As String = DatabaseMaintenance.GetNodeStatus(CInt(ObjID), 2)
        'Aufzurufendes Formular (Dokumentverwaltung) aufrufen
        Dim frm As frmDokuVerwaltung
        ' The document manager gets the table name, the record id and the current right, so a
        ' read-only record also opens its documents read-only.
        frm = New frmDokuVerwaltung
        With frm
            .Tabelle = tbl.tBaustellen
            .ExtNr = ObjID
            frm.PrmSt = AktuellesRecht
            .Aufruftext = "Dokumente zur Baustelle " & strBstId & ResourceStrings.LookupString(14645)
            ' The modal dialog is wrapped in fade calls on this form, and the button text is
            ' refreshed afterwards because documents may have been added or removed.
            Call FadeEffect.BeginFadeIn(Me, False)
            .ShowDialog()
            Call FadeEffect.BeginFadeOut(Me)
            DokTextParameter()
        End With
    End Sub


    ''' <summary>
    ''' Builds a location from street, postal code and town, replacing one lookup string with
    ''' another inside street and town. It adds the location twice around a further lookup string to
    ''' the base address, and hands the result to OpenDoc.
    ''' </summary>
    Private Sub btnGuGLE_Click(sender As Object, e As EventArgs) Handles BtnGoogleMaps.Click
        'Google Maps aufrufen (hier die Baustellenadresse)
        Dim strMaps As String = ResourceStrings.LookupString(169420)
        Dim loc As String = Nothing
        loc = Replace(TxtBstStrasse.Text, ResourceStrings.LookupString(29325), ResourceStrings.LookupString(63700)) _
            & ResourceStrings.LookupString(19217) & TxtBstPlz.Text & ResourceStrings.LookupString(63700) _
            & Replace(TxtBstOrt.Text, ResourceStrings.LookupString(29325), ResourceStrings.LookupString(63700))
        strMaps = strMaps & loc & ResourceStrings.LookupString(169241) & loc
        '------------------------------------------------------------------
        OpenDoc(strMaps)

    End Sub

    ''' <summary>
    ''' The name field also updates the mandatory-field colour and the title through AdBst.
    ''' </summary>
    Private Sub TxtBaustelle_TextChanged(sender As Object, e As EventArgs) Handles TxtBaustelle.TextChanged
        CtlButtons.HasChanged = True
        AdBst()
    End Sub

    ''' <summary>
    ''' This and the following address handlers only set HasChanged, so Schliessen knows a save is
    ''' needed.
    ''' </summary>
    Private Sub TxtBstName_TextChanged(sender As Object, e As EventArgs) Handles TxtBstName.TextChanged
        CtlButtons.HasChanged = True
    End Sub

    Private Sub TxtBstStrasse_TextChanged(sender As Object, e As EventArgs) Handles TxtBstStrasse.TextChanged
        CtlButtons.HasChanged = True
    End Sub

    Private Sub TxtBstPlz_TextChanged(sender As Object, e As EventArgs) Handles TxtBstPlz.TextChanged
        CtlButtons.HasChanged = True
    End Sub

    Private Sub TxtBstOrt_TextChanged(sender As Object, e As EventArgs) Handles TxtBstOrt.TextChanged
        CtlButtons.HasChanged = True
    End Sub

    Private Sub TxtBauherrName_TextChanged(sender As Object, e As EventArgs) Handles TxtBauherrName.TextChanged
        CtlButtons.HasChanged = True
    End Sub

    Private Sub TxtBauherrStrasse_TextChanged(sender As Object, e As EventArgs) Handles TxtBauherrStrasse.TextChanged
        CtlButtons.HasChanged = True
    End Sub

    Private Sub TxtBauherrPlz_TextChanged(sender As Object, e As EventArgs) Handles TxtBauherrPlz.TextChanged
        CtlButtons.HasChanged = True
    End Sub

    Private Sub TxtBauherrOrt_TextChanged(sender As Object, e As EventArgs) Handles TxtBauherrOrt.TextChanged
        CtlButtons.HasChanged = True
    End Sub


    ''' <summary>
    ''' Saves only when something changed. If the save fails, bolOK stays False and the form stays
    ''' open. With no changes, bolOK keeps its last value. It then reloads the day's appointments,
    ''' refreshes their display if it is switched on, and closes with DialogResult OK.
    ''' </summary>
    Public Sub Schliessen()
        Dim VBstGEändert As Boolean = CtlButtons.HasChanged
        If VBstGEändert Then
            Call Speichern()
        End If
        If Not bolOK Then Exit Sub
        '----------------------------------------------- GEÄNDERTE TERMINE DER TAGESANZEIGE ANPASSEN
        DatabaseUpdater.TagesTermine.TagesTermineholen(DatabaseUpdater.TagesTermine.DicTObjekteH _
            , DatabaseUpdater.TagesTermine.AnzahlTObjekteH _
            , My.Settings.TagesObjektAnfang _
            , My.Settings.TagesObjektEnde _
            , My.Settings.TagesObjektVoraus _
            , TerminArt.Objekt
            )
        ' The appointment display is refreshed only when the setting for it is turned on.
        If My.Settings.Tagesanzeige = True Then
            Call DatabaseUpdater.TagesTermine.gTgsTrmAnzeigeSetzen()
        End If
        DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Reloads the form from the current ObjID.
    ''' </summary>
    Private Sub JvCboNavII1_Click()
        UpdateForm()
    End Sub

    ''' <summary>
    ''' Kreieren und Drucken einer Baustellendaten-Liste
    ''' </summary>
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles BtnDesign.Click
        ' Sixteen column names are collected, and the design step receives them together with a
        ' one-table list.
        Dim SpaltenNamen As New List(Of String)
        Try
            Dim BerichteKreieren As clsBerichteKreieren
            Dim TbllList As New List(Of DataTable)
            BerichteKreieren = New clsBerichteKreieren
            '--------------------------Felder
            SpaltenNamen.Add(ResourceStrings.LookupString(16309))
            SpaltenNamen.Add(ResourceStrings.LookupString(15947))
            SpaltenNamen.Add(ResourceStrings.LookupString(16319))
            SpaltenNamen.Add(ResourceStrings.LookupString(16294))
            SpaltenNamen.Add(ResourceStrings.LookupString(169217))
            SpaltenNamen.Add(ResourceStrings.LookupString(169330))
            SpaltenNamen.Add(ResourceStrings.LookupString(169339))
            SpaltenNamen.Add(ResourceStrings.LookupString(169315))
            SpaltenNamen.Add(ResourceStrings.LookupString(169320))
            SpaltenNamen.Add(ResourceStrings.LookupString(169297))
            SpaltenNamen.Add(ResourceStrings.LookupString(169306))
            SpaltenNamen.Add(ResourceStrings.LookupString(169294))
            SpaltenNamen.Add(ResourceStrings.LookupString(170687))
            SpaltenNamen.Add(ResourceStrings.LookupString(170660))
            SpaltenNamen.Add(ResourceStrings.LookupString(170665))
            SpaltenNamen.Add(ResourceStrings.LookupString(170655))

            Dim Tabelle As New DataTable
            ' Replaces Tabelle through ByRef with a new table named after cBaustellenname, so the
            ' empty table created above is discarded.
            SeldarioStellenTabelleErzeugen(Tabelle)
            TbllList.Add(Tabelle)
            '-----------------------------------Druck aufrufen
            Call BerichteKreieren.DesignMitTable(TbllList _
                                                , SpaltenNamen _
                                                , "", ""
                                                )

        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Arrangieren der Bst-Tabelle
    ''' </summary>
    Private Sub SeldarioStellenTabelleErzeugen(ByRef pTabelle As DataTable)
        pTabelle = New DataTable(AppGlobals.cBaustellenname)
        ' The single column's name and type both come from lookup strings; the type is resolved
        ' through Type.GetType.
        pTabelle.Columns.Add(ResourceStrings.LookupString(16170), Type.GetType(ResourceStrings.LookupString(16149)))
    End Sub

    ''' <summary>
    ''' was tun beim Schließen?
    ''' </summary>
    Private Sub frmObjekt_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        'Position des Formulars speichern
        My.Settings.frmObjekt = Me.Location
        ' The form position is stored before the close can be cancelled, so it is kept even when
        ' the form stays open.
        My.Settings.Save()
        'Automatisch kann man keine ungeprüften Unterdaten (Kinder) hinterlassen
        Dim noch_unvollsdt As Boolean = Not CtlButtons.CloseNachricht()

        If noch_unvollsdt Then
            ' A False result from CloseNachricht cancels the close, and the lock and
            ' return-to-selection steps below are skipped.
            e.Cancel = True
            Exit Sub
        Else
            e.Cancel = False
        End If
        '--------------------------------------------------------------------------------------------
        If ObjID <> Nothing Then   'Sperre aufheben
            ' Releases the lock taken in Load, in Speichern or during a record switch.
            DatabaseMaintenance.ClearRecordLock(tbl.tBaustellen, AppGlobals.cBaustelleId, ObjID)
        End If
        ' When the flag is set, the selection dialog opens after this form. When it is not set,
        ' this close skips the dialog and the flag is set back to True for the next one.
        If DatabaseUpdater.ReturnToSelection Then
            DatabaseUpdater.ShowSelectionDialog(Name)
        Else
            DatabaseUpdater.ReturnToSelection = True
        End If

        '----------------------------------------------------------------
        Application.DoEvents()    'ermöglicht das Anzeigen der Status
    End Sub



    ''' <summary>
    ''' Opens the help PDF at the destination named after this form; frmObjekt_KeyUp does the same
    ''' on F1.
    ''' </summary>
    Private Sub picF1_Click(sender As Object, e As EventArgs) Handles picF1.Click
        lorreVel.Hilfe.pdfNamedDest(Me.Name)
    End Sub

    Private Sub frmObjekt_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F1 Then
            Hilfe.pdfNamedDest(Me.Name, "")
            Exit Sub
        End If
    End Sub

    Private Sub TxtBauvorhaben_TextChanged(sender As Object, e As EventArgs) Handles TxtBauvorhaben.TextChanged
        CtlButtons.HasChanged = True
    End Sub

    ''' <summary>
    ''' Example: the current record is 12 and the user picks 15. Pending changes are offered for
    ''' saving; if the save fails, the combo goes back to index sngWgDgl. Then 15 is checked and
    ''' locked. If that fails, ObjID returns to 12. Otherwise the right is recalculated, the lock on
    ''' 12 is released and the form reloads.
    ''' </summary>
    Private Sub JvCboNavII1_IndexChanged()
        Dim drWechseln As Boolean
        Try
            If CtlButtons.HasChanged Then
                Dim erg11 As MsgBoxResult = MsgBox("Wollen Sie die Änderungen speichern, bevor Sie den Ort aufrufen?", MsgBoxStyle.YesNo, "Ort ändern")
                If erg11 = MsgBoxResult.Yes Then
                    '-----------------------------------------------------------------------------
                    Call Speichern()
                    '-----------------------------------------------------------------------------
                    If bolOK = False Then
                        ' The handler is detached while the index is reset, so the reset does not
                        ' raise this method again.
                        RemoveHandler JvCboNavII1.indexChanged, AddressOf JvCboNavII1_IndexChanged
                        JvCboNavII1.NavComboBox.SelectedIndex = sngWgDgl
                        'Event-Handler neu belegen
                        AddHandler JvCboNavII1.indexChanged, AddressOf JvCboNavII1_IndexChanged
                        ' Reset so the failed save does not block a later Schliessen when nothing
                        ' else changes.
                        bolOK = True
                        Exit Sub
                    Else
                        ' The navigation entry takes the freshly saved name.
                        JvCboNavII1.UpdateItem(Integer.Parse(ObjID), TxtBaustelle.Text)
                    End If
                End If
            End If
            Dim akId As Integer = CInt(ObjID)
            ObjID = CType(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id.ToString
            ' The same id is selected again, as happens when the index is restored, so nothing
            ' needs reloading.
            If akId = CInt(ObjID) Then Exit Sub
            '----------------------------------------Berechtigung testen
            If Not DatabaseMaintenance.HasExistingLock(tbl.tBaustellen, AppGlobals.cBaustelleId, ObjID) _
                Then
                MsgBox("Es war nicht möglich, die Daten zu finden" _
                           , MsgBoxStyle.Information, acKAnS)
                drWechseln = True
            End If
            ' The lock is only attempted for a record that was found. If it was not found,
            ' DieIdIstDa keeps its previous value, but drWechseln already forces the return.
            If Not drWechseln Then DieIdIstDa = DatabaseMaintenance.AcquireRecordLock(tbl.tBaustellen, AppGlobals.cBaustelleId, CInt(ObjID), tbl.tMenu, EingabeRecht, True)
            If DieIdIstDa = DatabaseMaintenance.LockResult.cancel Then
                drWechseln = True
            End If
            If drWechseln Then
                'gleich wieder zurück
                ObjID = akId.ToString
                RemoveHandler JvCboNavII1.indexChanged, AddressOf JvCboNavII1_IndexChanged
                JvCboNavII1.NavComboBox.SelectedIndex = sngWgDgl
                AddHandler JvCboNavII1.indexChanged, AddressOf JvCboNavII1_IndexChanged
                Exit Sub
            End If
            If DieIdIstDa = DatabaseMaintenance.LockResult.neue_id Then
                AktuellesRecht = 1
            Else
                ' Without neue_id, the right falls back to EingabeRecht, so a read-only state from
                ' the previous record does not carry over.
                AktuellesRecht = EingabeRecht
            End If
            'Sperre des vorher angezeigten Datensatzes aufheben
            Call DatabaseMaintenance.ClearRecordLock(tbl.tBaustellen, AppGlobals.cBaustelleId, akId.ToString)
            UpdateForm()

        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "", False)
        End Try

    End Sub

    Private Sub PicCam_Click(sender As Object, e As EventArgs) Handles PicCam.Click
        Hilfe.showFilm(Me.Name.ToString)
    End Sub

    Private Sub frmObjekt_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        TxtBaustelle.Focus()
    End Sub

    ''' <summary>
    ''' On a read-only record the drag effect stays None, so nothing can be dropped. An unsaved
    ''' record must be saved before files are accepted.
    ''' </summary>
    Private Sub btnDokumente_DragEnter(sender As Object, e As DragEventArgs) Handles BtnDokumente.DragEnter
        If AktuellesRecht < 2 Then Exit Sub
        If ObjID = Nothing Then
            Dim erg11 As MsgBoxResult = MsgBox("Man kann linke und rechte Bildschirmseite nicht vergleichen," & vbCrLf _
                                               & "wenn der Ort noch nicht gespeichert ist!" & vbCrLf & "Jetzt speichern?", MsgBoxStyle.YesNo, "Folgefenster schließen")
            If erg11 = MsgBoxResult.Yes Then
                '-----------------------------------------------------------------------------
                Call Speichern()
                '-----------------------------------------------------------------------------
                If Not bolOK Then Exit Sub
            Else : Exit Sub
            End If
        End If
        ' Only file drops from outside are accepted.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If
    End Sub

    ''' <summary>
    ''' Each non-empty path opens the document form for this record, and the button text is
    ''' refreshed after each file.
    ''' </summary>
    Private Sub btnDokumente_DragDrop(sender As Object, e As DragEventArgs) Handles BtnDokumente.DragDrop
        Dim MyFiles() As String
        '... sollen verschiedene Dateien verarbeitet werden?
        MyFiles = CType(e.Data.GetData(DataFormats.FileDrop), String())
        If MyFiles.Length > 0 Then

            For Each sFile As String In MyFiles
                '... dann für alle Elemente ausführen (geht zur Not auch für eines)
                If sFile.Length > 0 Then
                    DocumentTools.OpenDocumentForm(sFile, tbl.tBaustellen, ObjID)
                    Call DokTextParameter()
                End If
            Next
        End If
    End Sub

    Private Sub DokTextParameter()
        ' getDokBtnText returns the button caption in element 0 and the tooltip in element 1.
        Dim strMyText() As String = getDokBtnText(AppGlobals.FDB, tbl.tBaustellen, CInt(ObjID))
        With BtnDokumente
            .Text = strMyText(0)
        End With

        Tooltips.SetToolTip(BtnDokumente, strMyText(1))
    End Sub
End Class
