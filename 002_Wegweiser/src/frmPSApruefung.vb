' Edits one record of the table tblWzKontrolle (name, short name, optional interval and a comment)
' and lists the rows that refer to it through FK_WzKontrolle. Load checks the user's permission,
' takes a record lock and then calls UpdateForm, which copies the row into the controls and
' chooses between view-only and edit mode. While the form fills itself, M_druecken is True, so the
' change handlers do not set HasChanged. Speichern validates the input, writes the row and reports
' its outcome in Br, which Schliessen, sbDOK and the navigation handler rely on. The navigation
' combo switches to other records and moves the lock with them. FormClosing stores the window
' geometry and releases the lock.
Imports JvGlobe
Imports Wegweiser.Gefaehrdungsbeurteilung.Gefaehrdungsbeurteilung
Imports System.ComponentModel

Public Class frmPSApruefung
    ''' <summary>
    ''' Nothing means a new, unsaved record; otherwise this holds the key of the edited row as text.
    ''' In VB an empty string also compares equal to Nothing, so "" counts as new as well.
    ''' </summary>
    Public ObjID As String = Nothing 'ListenBoxID der Tabelle
    Public ObjAction As Integer 'Was hier gemacht werden soll
    ''' <summary>
    ''' M_StAdd and M_StGes are only passed to sbBckCol in OnPaint. M_StGes is evaluated once, when
    ''' the field is initialised.
    ''' </summary>
    Private M_StAdd As Short = 50 * DatabaseUpdater.UiScale
    Private M_StGes As Short = Width / 3
    ''' <summary>
    ''' Outcome of the last Speichern call: True when the row was written, False when validation or
    ''' the save failed. It starts as True so that Schliessen closes the form when nothing was
    ''' edited.
    ''' </summary>
    Private Br As Boolean = True
    ''' <summary>
    ''' Permission level returned by CheckAccessAndClose. 0 closes the form at once, and a value
    ''' below 2 forces view-only mode.
    ''' </summary>
    Private M_PrmMit As Integer = 2
    ''' <summary>
    ''' Effective edit state for the current record. Any value below 2 makes UpdateForm disable all
    ''' controls, and the value is passed on to the document form.
    ''' </summary>
    Private M_PrmSt As Integer = 2
    ''' <summary>
    ''' Index of the current record in the navigation combo, used to restore the selection when
    ''' switching to another record is refused.
    ''' </summary>
    Private M_Nummer As Integer
    Private Prmt As DatabaseMaintenance.LockResult = DatabaseMaintenance.LockResult.Keiner
    ''' <summary>
    ''' m_resetText and m_spellMenuWork let two handlers of the same spell-menu click skip each
    ''' other, so the chosen correction is applied only once.
    ''' </summary>
    Private m_resetText As Boolean = False
    Private m_spellMenuWork As Boolean = False
    ''' <summary>
    ''' Short name as loaded, so Speichern runs the duplicate check only when it was changed.
    ''' </summary>
    Private PSApruefungeAlt As String = "" 'Ursprungs-Kurzbezeichnung für den Vergleich
    ''' <summary>
    ''' Holds the edited row. All code reads and writes Tabelle.Rows(0).
    ''' </summary>
    Private M_TabPSApruefunge As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB) 'Datenbank WerkzeugKontrolle Gerätetype
    ''' <summary>
    ''' True while the form loads or refreshes its own controls. Change handlers only set HasChanged
    ''' when this is False.
    ''' </summary>
    Private M_druecken As Boolean = False

    ''' <summary>
    ''' Order matters here: the permission and lock checks run before any layout work, so a refused
    ''' user never sees a filled form. ApplyMaxLengths runs after UpdateForm because the table only
    ''' has its columns once HoleDaten has run. The Finally block resets M_druecken even on the
    ''' early Exit Sub paths.
    ''' </summary>
    Private Sub frmPSApruefung_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        Try
            Me.Font = lorreVel.modShared.gFntStd
            DetailLabelProperty.Font = lorreVel.modShared.gFntStdBld
            M_druecken = True

            SpellCheck.UserDictionary.FileName = DatabaseUpdater.ResultFilePath
            SpellCheck.MainDictionary.FileName = Application.StartupPath & "\Deutsch (Deutschland).clp"
            SpellCheck.UserDictionary.Enabled = My.Settings.Rechtschreib
            SpellCheck.MainDictionary.Enabled = My.Settings.Rechtschreib

            ' A return value of 0 means no access, and the form closes before any record is
            ' touched.
            M_PrmMit = AppGlobals.CheckAccessAndClose(Me.Controls, Me, ObjID)
            'Überprüfen ob er noch darf 
            If M_PrmMit = 0 Then
                Me.Close()
                Exit Sub
            End If

            'Bei vorhandenem Datensatz Berechtigung prüfen
            If Not ObjID = Nothing Then
                ' For an existing record, a False result from HasExistingLock is reported as
                ' missing permission and the form closes.
                If Not DatabaseMaintenance.HasExistingLock("tblWzKontrolle", "PK_WzKontrolle", ObjID) Then
                    MsgBox("Keine Berechtigung -Programm wird beendet!", vbInformation, "Information")
                    Me.Close()
                    Exit Sub
                End If
                ' LockResult Kein closes the form. Ansehen keeps it open but read-only by setting
                ' M_PrmSt to 1.
                Prmt = DatabaseMaintenance.AcquireRecordLock("tblWzKontrolle", "PK_WzKontrolle", CInt(ObjID), "frmPSApruefung", M_PrmMit, True)
                If Prmt = DatabaseMaintenance.LockResult.Kein Then
                    Me.Close()
                    Exit Sub
                End If
                If Prmt = DatabaseMaintenance.LockResult.Ansehen Then
                    M_PrmSt = 1
                End If
            End If
            ' Even when the lock was granted, a permission below 2 forces read-only mode.
            If M_PrmMit < 2 Then
                M_PrmSt = 1
            End If

            If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(Me.Name)
            JvCboNavII1.Visible = DatabaseUpdater.ShowNavigation
            TitleLabelProperty.Visible = Not DatabaseUpdater.ShowNavigation
            ' Restores the geometry saved in FormClosing. If pfcCenterFrm returns False, the form
            ' is centred on its parent instead.
            Me.Location = My.Settings.frmPSApruefung
            Me.Size = My.Settings.frmPsaPruefSize
            If Not ModGlobal.pfcCenterFrm(Me, "") Then Me.CenterToParent()
            DesignButtonProperty.Visible = DatabaseUpdater.SkipRegistryCheck

            ' Custom events of the button bar: closing goes through Schliessen, and the reset
            ' event only closes the form, so FormClosing then asks about unsaved changes.
            AddHandler ButtonsControlProperty.SchliessenClick, AddressOf Schliessen
            AddHandler ButtonsControlProperty.AlteWerteSetzen, AddressOf sbAlteWerteSetzen
            AddHandler JvCboNavII1.indexChanged, AddressOf JvCboNavII1_indexChanged
            'Schriftvergrößerung anpassen bei großer Schrift
            If DatabaseUpdater.UiScale > 1 Then
                ' At a larger UI scale the interval box moves right by 10 × UiScale pixels, for
                ' example 15 px at a scale of 1.5.
                IntervalTextBoxProperty.Location = New Point(IntervalTextBoxProperty.Location.X + CInt(10 * DatabaseUpdater.UiScale), IntervalTextBoxProperty.Location.Y)
            End If
            'Wenn man Esc drückt soll das Fenster geschlossen werden.
            Me.CancelButton = ButtonsControlProperty.btnCancel
            'Spaltenanordnung
            NamesListViewProperty.View = View.Details
            ' With OwnerDraw on, the list only paints through the DrawColumnHeader and DrawItem
            ' handlers in the region for the header drawing.
            NamesListViewProperty.OwnerDraw = True
            NamesListViewProperty.GridLines = True

            Me.Icon = My.Resources.vzk
            BackPanelProperty.BackgroundImage = (My.Resources.vwq.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero))
            DocumentsButtonProperty.Image = (My.Resources.vts.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero))
            ' The hover handlers pass this image to getBtnPic, so the Tag travels with the image
            ' that is swapped there.
            DocumentsButtonProperty.Image.Tag = "page_new"
            ReportButtonProperty.Image = (My.Resources.vtr.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero))
            ReportButtonProperty.Image.Tag = "vtr"

            ' UpdateForm fills the controls and the list. ApplyMaxLengths then reads the column
            ' definitions that HoleDaten loaded into Tabelle.
            Call UpdateForm()
            DatabaseUpdater.ApplyMaxLengths(M_TabPSApruefunge.Tabelle, Me.Controls)

        Catch ex As Exception
            ' Errors are reported through jvErr and the form stays open in whatever state it
            ' reached.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, " ")
        Finally
            M_druecken = False
        End Try

    End Sub

#Region "Buttons oeffnen"
    ''' <summary>
    ''' On hover both buttons swap to the pressed picture (getBtnPic with True), and MouseLeave
    ''' swaps back with False.
    ''' </summary>
    Private Sub BtnBuDruck(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DocumentsButtonProperty.MouseHover, ReportButtonProperty.MouseHover
        Dim btnK As Button
        btnK = CType(sender, Button)
        btnK.Image = lorreVel.modShared.btnPics.getBtnPic(btnK.Image, True)
    End Sub 'Jetzt kommt er in die Drucksituation

    Private Sub BtnBuDruckLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DocumentsButtonProperty.MouseLeave, ReportButtonProperty.MouseLeave
        Dim btnK As Button
        btnK = CType(sender, Button)
        btnK.Image = lorreVel.modShared.btnPics.getBtnPic(btnK.Image, False)
    End Sub 'Jetzt kommt er in die Grundsituation

    ''' <summary>
    ''' Marks an empty name or short name with the mandatory-field colour and otherwise resets it to
    ''' white. It also puts the name, limited to 40 by setText, into the title label.
    ''' </summary>
    Private Sub MndFelderTest()
        If NameTextBoxProperty.Text = "" Then
            NameTextBoxProperty.BackColor = lorreVel.modShared.colMndFld
        Else
            NameTextBoxProperty.BackColor = Color.White
        End If
        If ShortNameTextBoxProperty.Text = "" Then
            ShortNameTextBoxProperty.BackColor = lorreVel.modShared.colMndFld
        Else
            ShortNameTextBoxProperty.BackColor = Color.White
        End If
        'den Titel festlegen
        TitleLabelProperty.setText(NameTextBoxProperty.Text, 40)
    End Sub

    ''' <summary>
    ''' The background is drawn entirely by sbBckCol. MyBase.OnPaint is not called, so the form's
    ''' Paint event is not raised.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        lorreVel.modShared.sbBckCol(Me, e, M_StAdd, M_StGes, AppGlobals.ViewState, 0)
    End Sub

    ''' <summary>
    ''' For a new record it loads the table with the filter ID_DETAIL = -1 so that Speichern can add
    ''' a row to it, clears the controls and switches to view mode 2. For an existing record it
    ''' loads that row, copies it into the controls and fills the list. Both paths then set
    ''' navigation, mandatory-field colours, enabled states and the document counter.
    ''' </summary>
    Public Sub UpdateForm()
        Try
            If ObjID = Nothing Then
                Me.Text = "Details - Prüfung hinzufügen"
                M_TabPSApruefunge.HoleDaten("ID_DETAIL = -1", True, False)
                DatabaseUpdater.ClearControls(Me.Controls)
                AppGlobals.SetViewMode(2, Me)
            Else
                M_druecken = True
                M_TabPSApruefunge.HoleDaten("ID_DETAIL=" & ObjID, True, True)

                ' Rows(0) requires the query to have returned a row. Otherwise the exception goes
                ' to the Catch block and the rest of the refresh is skipped.
                DatabaseUpdater.LoadControlsFromRow(M_TabPSApruefunge.Tabelle.Rows(0), Me.Controls)
                PSApruefungeAlt = ShortNameTextBoxProperty.Text

                'Prüfen ob er eigentlich nur anschauen darf?
                Select Case CShort(M_TabPSApruefunge.Tabelle.Rows(0).Item("Zustand"))
                    ' Zustand decides the mode. 1 is editable with the "anpassen" title. 3
                    ' switches to view mode 0 and read-only. 2 forces read-only without changing
                    ' the view mode or title. Any other value leaves both as they are.
                    Case 1
                        AppGlobals.SetViewMode(2, Me)
                        Me.Text = "Details Prüfung anpassen"
                    Case 3
                        AppGlobals.SetViewMode(0, Me)
                        Me.Text = "Details - Prüfung"
                        M_PrmSt = 1
                    Case 2
                        M_PrmSt = 1
                End Select

                ' A missing IntervallBol (DBNull) is shown as unchecked.
                If M_TabPSApruefunge.Tabelle.Rows(0).Item("IntervallBol") Is DBNull.Value Then
                    IntervalCheckBoxProperty.Checked = False
                Else
                    ' Unchecking here also raises CheckStateChanged, whose handler empties the
                    ' interval text box, including text that was just loaded.
                    If CBool(M_TabPSApruefunge.Tabelle.Rows(0).Item("IntervallBol")) = True Then
                        IntervalCheckBoxProperty.Checked = True
                    Else
                        IntervalCheckBoxProperty.Checked = False
                    End If
                End If

                Call Prüfung()
            End If

            ' Navigation is shown only for an existing record when the list has more than one
            ' entry. The selected index is remembered so that a refused switch can restore it.
            If JvCboNavII1.jvCboNavLst.Count > 1 And Not ObjID = Nothing Then
                JvCboNavII1.NavComboBox.SelectedValue = CInt(ObjID)
                M_Nummer = JvCboNavII1.NavComboBox.SelectedIndex
                JvCboNavII1.bolInit = True
            Else
                JvCboNavII1.Visible = False
                TitleLabelProperty.Visible = True
            End If
            ' The tooltip shows the text of the combo's currently selected entry.
            ToolTipProperty.SetToolTip(JvCboNavII1.NavComboBox, CType(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Text)

            Call MndFelderTest()
            ' Refreshes the document counter on the documents button for the current key.
            Arbeitsplaetze()
            ' The interval box is usable only while the interval checkbox is ticked.
            If IntervalCheckBoxProperty.Checked = True Then
                IntervalTextBoxProperty.Enabled = True
            Else
                IntervalTextBoxProperty.Enabled = False
            End If

            'Bei Bearbeiten die Felder freigeben sonst nur ansehen
            If M_PrmSt < 2 Then
                ' Runs after the interval box logic, so the read-only mode applies to all
                ' controls.
                AppGlobals.SetControlsEnabled(Me.Controls, False)
            Else
                AppGlobals.SetControlsEnabled(Me.Controls, True)
            End If
            'Dokumentenbutton freigeben
            If Not ObjID = Nothing Then
                ' Documents and reports need a stored key, so both buttons stay disabled for a
                ' record that has not been saved yet.
                DocumentsButtonProperty.Enabled = True
                ReportButtonProperty.Enabled = True
            Else
                DocumentsButtonProperty.Enabled = False
                ReportButtonProperty.Enabled = False
            End If
            If ButtonsControlProperty.HasChanged Then  'sonstiges Kreuzchen zurücksezen
                ' Clears any change flag raised while the controls were filled, so a freshly
                ' loaded record counts as unchanged.
                ButtonsControlProperty.HasChanged = False
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, " ")
        Finally
            ' Also resets the flag that Load set, before Load applies the maximum lengths.
            M_druecken = False
        End Try
    End Sub

    ''' <summary>
    ''' Speichern 
    ''' Verhindern das leere Datensätze gespeichert werden
    ''' Sollten die beiden Pflichtfeld leer sein wird einfach zurückgekehrt
    ''' Nicht speichern und der Anwender muss was anderes auswählen mit beliebing-Button
    ''' </summary>
    Public Sub Speichern()
        ' Checks run in a fixed order: special characters in the name, empty name, empty short
        ' name, duplicate short name, interval syntax, non-zero interval and name confirmation.
        ' Each failure sets Br to False, usually focuses the field and returns without writing
        ' anything.
        Try
            If lorreVel.modShared.NamemitSonderzeichen(NameTextBoxProperty, False, True) Then
                Br = False
                Exit Sub
            End If
            ' Trim turns whitespace-only input into an empty string, which compares equal to
            ' Nothing.
            If Trim(NameTextBoxProperty.Text) = Nothing Then
                MsgBox("Kein Sinn ohne Eingabe Name, der Anfang gemacht wird nicht gespeichert!", vbInformation, "Information")
                Br = False
                NameTextBoxProperty.Focus()
                Exit Sub
            End If
            If Trim(ShortNameTextBoxProperty.Text) = Nothing Then
                MsgBox("Kein Sinn ohne Eingabe Tage Monate Jahre, der Anfang gemacht wird nicht gespeichert!", vbInformation, "Information")
                Br = False
                ShortNameTextBoxProperty.Focus()
                Exit Sub
            End If
            Dim D As String = ""
            ' Single quotes are doubled for the SQL literal, so O'Neil becomes 'O''Neil'. When
            ' editing, the record's own key is excluded so it does not count as a duplicate of
            ' itself.
            D = "Where KurzBez = '" & ShortNameTextBoxProperty.Text.Replace("'", "''") & "'"
            If Not ObjID = Nothing Then D &= " and Not PK_WzKontrolle = " & ObjID
            Dim TabPSApruefung As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
            ' The duplicate query runs only for a new record or when the short name differs from
            ' the value loaded into PSApruefungeAlt.
            If ObjID = Nothing Or PSApruefungeAlt <> ShortNameTextBoxProperty.Text Then 'Nur beim neu Anlegen oder wenn die Kurzbezeichnung geändert wurde wird das geprüft.
                TabPSApruefung.HoleDaten(D, True, False)
                If TabPSApruefung.AnzahlZeilen > 0 Then
                    MsgBox("Bezeichnung schon vorhanden, anderen Namen suchen!", vbInformation, "Information")
                    ShortNameTextBoxProperty.Focus()
                    Br = False
                    Exit Sub
                End If
            End If
            Dim Err As String = ""
            ' CheckInput returns False for invalid interval text and puts the message to show into
            ' Err.
            If DatabaseUpdater.CheckInput(IntervalTextBoxProperty.Text, Err) = False Then
                MsgBox(Err, vbInformation, "Information")
                IntervalTextBoxProperty.Focus()
                Br = False
                Exit Sub
            End If
            If IntervalCheckBoxProperty.Checked = True Then
                Dim Intervall As Integer
                ' A failed TryParse leaves Intervall at 0, so empty or non-numeric text such as
                ' "abc" also gets the zero message when the box is ticked.
                Dim Gelesen As Boolean = Integer.TryParse(IntervalTextBoxProperty.Text, Intervall)
                'Test ob 0 als Ergenis rauskommt.
                If Intervall = 0 Then
                    MsgBox("0 ist keine Intervallhöhe, weitere Stelle bitte eintippen!", vbInformation, "Information")
                    IntervalTextBoxProperty.Focus()
                    Br = False
                    Exit Sub
                End If
            End If
            If ObjID = Nothing Then
                ' New records must pass ConfirmExistingRecord on Bez. A False result cancels the
                ' save.
                If DocumentTools.ConfirmExistingRecord("tblWzKontrolle", "Bez", NameTextBoxProperty.Text, "txtKurzBez", "") = False Then
                    NameTextBoxProperty.Focus()
                    Br = False
                    Exit Sub
                Else
                    ' The new row gets its name and short name here. Zustand, the change date and
                    ' the user are written to Rows(0), the same row that SaveControlsToRow fills
                    ' below.
                    Dim r As DataRow = M_TabPSApruefunge.Tabelle.NewRow
                    r.Item("Bez") = NameTextBoxProperty.Text
                    r.Item("KurzBez") = ShortNameTextBoxProperty.Text
                    M_TabPSApruefunge.Tabelle.Rows.Add(r)
                    M_TabPSApruefunge.Tabelle.Rows(0).Item("Zustand") = DatabaseUpdater.Zustand.Aktiv
                    M_TabPSApruefunge.Tabelle.Rows(0).Item("aendern_am") = Now() ' wenn Wzk geändert wird
                    M_TabPSApruefunge.Tabelle.Rows(0).Item("aendern_durch") = lorreVel.modShared.getUserName() ' wer hat angelegt
                End If
            Else
                ' For an existing record the name check runs only when the name differs from the
                ' stored Bez.
                If Not NameTextBoxProperty.Text = M_TabPSApruefunge.Tabelle.Rows(0).Item("Bez").ToString Then
                    If DocumentTools.ConfirmExistingRecord("tblWzKontrolle", "Bez", NameTextBoxProperty.Text, "txtKurzBez", "") = False Then
                        NameTextBoxProperty.Focus()
                        Br = False
                        Exit Sub
                    End If
                End If
            End If
            ' Copies the control values into the row, then writes the table under this form's
            ' name.
            Call DatabaseUpdater.SaveControlsToRow(M_TabPSApruefunge.Tabelle.Rows(0), Me.Controls)
            M_TabPSApruefunge.Speichern(Me.Name, Nothing)
            'Neue Datensätze
            If ObjID = Nothing Then
                ' After the first save the key is read from column 0 of the row and becomes ObjID.
                ' The lock is then taken on the new key, and the documents and report buttons
                ' depend on that key.
                ObjID = M_TabPSApruefunge.Tabelle.Rows(0).Item(0).ToString
                'Lock auf neue Daten verschieben
                Prmt = DatabaseMaintenance.AcquireRecordLock("tblWzKontrolle", "PK_WzKontrolle", CInt(ObjID), "frmPSApruefung", M_PrmMit, True)
            End If
            ButtonsControlProperty.HasChanged = False
            Br = True
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, " ")
            Br = False
        End Try
    End Sub

    'Dokumente anzeigen
    Private Sub sbDOK(sender As Object, e As EventArgs) Handles DocumentsButtonProperty.Click
        ' Documents need a stored key. For a new record the user must agree to save first, and a
        ' failed save (Br False) stops here.
        Dim id As Boolean = ObjID = Nothing
        If id = True Then
            Dim Res As MsgBoxResult = MsgBox("Erst abspeichern, anschließend werden die Dokumente angezeigt!", vbYesNo, "Information")
            If Res = vbNo Then
                Exit Sub
            End If
            Speichern()
            If Br = False Then
                Exit Sub
            End If
        End If

        Dim Text As String = NameTextBoxProperty.Text
        Dim frmDoku As New frmDokuVerwaltung
        With frmDoku
            .Tabelle = "tblWzKontrolle"
            .ExtNr = ObjID
            .Aufruftext = vbLf & "   " & Text & "   "
            FadeEffect.BeginFadeIn(Me, False)
            ' The edit state is passed on, so a read-only record also opens its documents
            ' read-only. The fade calls frame the modal dialog.
            frmDoku.PrmSt = M_PrmSt
            .ShowDialog()
            FadeEffect.BeginFadeOut(Me)
        End With

    End Sub
    Private Sub sbAlteWerteSetzen()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves only when something changed. If the save failed, Br keeps the form open. DialogResult
    ''' OK tells the caller that the form closed normally.
    ''' </summary>
    Public Sub Schliessen()
        If ButtonsControlProperty.HasChanged = True Then
            Call Speichern()
        End If
        If Br = False Then
            Exit Sub
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub sbUpdate()
        UpdateForm()
    End Sub
#End Region

#Region "Sonstiges"

    ''' <summary>
    ''' Double quotes are removed as they are typed. Assigning Text raises TextChanged once more,
    ''' and that second pass finds no quotes, so A"B ends up as AB. A non-empty name enables the
    ''' documents button even before the record is saved, and sbDOK then asks for a save first.
    ''' </summary>
    Private Sub txtPSAPruefBez_ValueChanged(sender As Object, e As EventArgs) Handles NameTextBoxProperty.TextChanged
        'Anführungszeichen entfernen weil die die Tabelle zerstören
        If NameTextBoxProperty.Text.Contains("""") Then
            NameTextBoxProperty.Text = NameTextBoxProperty.Text.Replace("""", "")
        End If
        If M_druecken = False Then
            ButtonsControlProperty.HasChanged = True
        End If
        'Pflichtfelder
        Call MndFelderTest()
        If NameTextBoxProperty.Text.Length > 0 Then
            DocumentsButtonProperty.Enabled = True
        End If
    End Sub

    Private Sub sbGeaendert()
        If M_druecken = False Then
            ButtonsControlProperty.HasChanged = True
        End If
    End Sub

    ''' <summary>
    ''' This handler and the CheckStateChanged handler below both run when the box is toggled. This
    ''' one enables the interval box and flags the change, and the other one also clears the text on
    ''' uncheck.
    ''' </summary>
    Private Sub chkmitIntervallBol_CheckedChanged(sender As Object, e As EventArgs) Handles IntervalCheckBoxProperty.CheckedChanged
        If IntervalCheckBoxProperty.Checked = True Then
            IntervalTextBoxProperty.Enabled = True
        Else
            IntervalTextBoxProperty.Enabled = False
        End If
        If M_druecken = False Then ButtonsControlProperty.HasChanged = True
    End Sub

    Private Sub txtIntervallInt_TextChanged(sender As Object, e As EventArgs) Handles IntervalTextBoxProperty.TextChanged
        If M_druecken = False Then ButtonsControlProperty.HasChanged = True
    End Sub

    Private Sub txtKommentar_TextChanged(sender As Object, e As EventArgs) Handles CommentTextBox.TextChanged
        If M_druecken = False Then ButtonsControlProperty.HasChanged = True
    End Sub

    ''' <summary>
    ''' The mandatory colours are refreshed only for edits. UpdateForm calls MndFelderTest itself
    ''' after loading.
    ''' </summary>
    Private Sub txtKurzBez_TextChanged(sender As Object, e As EventArgs) Handles ShortNameTextBoxProperty.TextChanged
        If M_druecken = False Then
            ButtonsControlProperty.HasChanged = True
            MndFelderTest()
        End If
    End Sub

    ''' <summary>
    ''' Position and size are saved even when closing is cancelled. The lock is released only when
    ''' the form really closes and a record key exists.
    ''' </summary>
    Private Sub frmPSApruefung_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        My.Settings.frmPSApruefung = Me.Location
        My.Settings.frmPsaPruefSize = Me.Size
        Call My.Settings.Save()
        ' CloseNachricht returning False cancels the close.
        If ButtonsControlProperty.CloseNachricht() = False Then
            e.Cancel = True
        End If
        ' Sperre freigeben
        If ObjID <> Nothing AndAlso Not e.Cancel Then
            DatabaseMaintenance.ClearRecordLock("tblWzKontrolle", "PK_WzKontrolle", ObjID)
        End If
        Application.DoEvents()
    End Sub

#End Region

#Region "KontrolleFall festlegen"

    ''' <summary>
    ''' KontrolleFallabfrage  mit oder ohne Intervall 
    ''' </summary>
    Private Sub chkmitIntervalll_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles IntervalCheckBoxProperty.CheckStateChanged
        ' Unchecking empties the interval text, so a value typed earlier is not saved with the
        ' interval switched off.
        If IntervalCheckBoxProperty.Checked = True Then
            IntervalTextBoxProperty.Enabled = True
        Else
            IntervalTextBoxProperty.Enabled = False
            IntervalTextBoxProperty.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Loads the referencing rows for the current key, sorted by Bezeichnung in descending order.
    ''' Each list item gets the name as text, ID_Ablauf in Tag, and Anfang and Ende as short dates,
    ''' or empty strings when the value is DBNull. Column widths are recalculated at the end.
    ''' </summary>
    Private Sub Prüfung()
        Try
            Dim TablPrüfung As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
            Dim AB As String = ""
            Dim AN As String = ""
            Dim D As String = ""
            Dim LID As String = ""

            If Not ObjID = Nothing Then
                D = "where FK_WzKontrolle = " & ObjID & " ORDER BY Bezeichnung DESC"
                TablPrüfung.HoleDaten(D, True, False)
                ' The list is cleared before refilling, so repeated calls do not duplicate
                ' entries.
                NamesListViewProperty.Items.Clear()
                If TablPrüfung.AnzahlZeilen > 0 Then
                    For Each e As DataRow In TablPrüfung.Tabelle.Rows
                        Dim LI As New ListViewItem
                        LI.Text = e.Item("Bezeichnung").ToString ' Arbeitsplatzgruppe
                        ' PsaOeffnen reads this Tag both as the key of the entry to open and for
                        ' the navigation list of the opened form.
                        LI.Tag = e.Item("ID_Ablauf") 'ID Ablauf
                        LI.SubItems(0).Font = lorreVel.modShared.gFntStd
                        If e.Item("Anfang") Is DBNull.Value Then
                            LI.SubItems.Add("")
                        Else
                            Dim dat As Date = CDate(e.Item("Anfang"))
                            LI.SubItems.Add(dat.ToShortDateString)
                        End If
                        If e.Item("Ende") Is DBNull.Value Then
                            LI.SubItems.Add("")
                        Else
                            Dim dat As Date = CDate(e.Item("Ende"))
                            LI.SubItems.Add(dat.ToShortDateString)
                        End If
                        NamesListViewProperty.Items.Add(LI)
                    Next
                End If
            End If
            Call ListviewSpaltenGröße()
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, " ")
        End Try
    End Sub

    Private Sub txtIntervallInt_Leave(sender As Object, e As EventArgs) Handles IntervalTextBoxProperty.Leave
        Dim Meldung As String = ""
        ' Leaving the box toward the cancel button skips validation, so cancelling is not blocked
        ' by the message.
        If ButtonsControlProperty.btnCancel.Focused Then Exit Sub
        If Not DatabaseUpdater.CheckInput(IntervalTextBoxProperty.Text, Meldung) Then
            MsgBox(Meldung, vbInformation, "Information")
            IntervalTextBoxProperty.Focus()
        End If
    End Sub

    Private Sub lvNamen_DoubleClick(sender As Object, e As EventArgs) Handles NamesListViewProperty.DoubleClick
        PsaOeffnen()
    End Sub

    Private Sub lvNamen_KeyDown(sender As Object, e As KeyEventArgs) Handles NamesListViewProperty.KeyDown
        ' Enter opens the selected entry just like a double click, but only when an item is
        ' selected.
        If NamesListViewProperty.SelectedItems.Count > 0 Then
            If e.KeyCode = Keys.Return Then
                PsaOeffnen()
            End If
        End If
    End Sub

    Private Sub PsaOeffnen()
        Try
            ' SelectedIndices(0) throws when nothing is selected, and the Catch block reports it.
            Dim Index As Integer = NamesListViewProperty.SelectedIndices(0)
            Dim frm As New PsaForm()
            For Each LI As ListViewItem In NamesListViewProperty.Items
                ' The opened form gets every list entry, in list order, as its navigation list, so
                ' it can step through all of them.
                frm.JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(LI.Tag), LI.Text))
            Next
            frm.ObjID = NamesListViewProperty.SelectedItems(0).Tag.ToString
            frm.ObjAction = 0
            FadeEffect.BeginFadeIn(Me, False)
            frm.ShowDialog()
            FadeEffect.BeginFadeOut(Me)
            ' UpdateForm rebuilds the list after the dialog closes. The selection is then restored
            ' by position, not by ID.
            UpdateForm()
            NamesListViewProperty.Items(Index).Focused = True
            NamesListViewProperty.Items(Index).Selected = True
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, " ")
        End Try
    End Sub

    Private Sub sbTextGeaendert(sender As Object, e As EventArgs)
        If M_druecken = False Then
        End If
    End Sub
#End Region

#Region "Hilfesystem"

    Private Sub frmBeisitzerGR_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ' F1 opens the help PDF at the destination named after this form.
        If e.KeyCode = Keys.F1 Then
            lorreVel.Hilfe.pdfNamedDest(Me.Name, "")
        End If
    End Sub

#End Region

#Region "Berichte Sub"

    ''' <summary>
    ''' Opens the report designer with the header field names below and an empty Details table, so
    ''' the layout can be edited without data. The button is visible only when SkipRegistryCheck is
    ''' set.
    ''' </summary>
    Private Sub ButtonDesign_Click(sender As Object, e As EventArgs) Handles DesignButtonProperty.Click

        Dim Infotext As New List(Of String)
        Try
            Dim B As clsBerichteKreieren
            Dim T As DataTable = Nothing
            Dim Dt As New List(Of DataTable)

            B = New clsBerichteKreieren()
            Infotext.Add("Kopf_PSA")
            Infotext.Add("Kopf_Firma")
            Infotext.Add("Kopf_Datum")
            Infotext.Add("Kopf_Titel")
            Infotext.Add("Kopf_Unternehmen")
            Infotext.Add("Kopf_Pruefung")
            Infotext.Add("Kopf_Intervall")
            Infotext.Add("Kopf_Bemerkung")
            Infotext.Add("Kopf_ArbName")
            Infotext.Add("Kommentar")
            Infotext.Add("Kopf_Arbeitsbereich")
            Infotext.Add("Ja_Tab_Bez")
            Infotext.Add("Kopf_ArbeitsBereich")
            Infotext.Add("Kopf_EinteilungPSA")
            Point_Berichte_Füllen(T)
            Dt.Add(T)
            B.DesignMitTable(Dt, Infotext, "", " ")
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, " ")
        End Try

    End Sub

    ''' <summary>
    ''' ByRef replaces the caller's table with a new Details table that has three string columns,
    ''' ready for rows or for the designer.
    ''' </summary>
    Private Sub Point_Berichte_Füllen(ByRef T As System.Data.DataTable)
        T = New DataTable("Details")
        T = New DataTable("Details")
        Dim DtColName As System.Data.DataColumn = T.Columns.Add("ARB_Name", System.Type.GetType("System.String"))
        T.Columns.Add("ARB_Arbeitsbereich", System.Type.GetType("System.String"))
        T.Columns.Add("ARB_bis", System.Type.GetType("System.String"))
    End Sub
#End Region

#Region "Sub für Berichte"

    ''' <summary>
    ''' Collects the header values in a Hashtable and the list rows in a Details table, then prints
    ''' the PSA_Pruefung report. The question about work areas is asked only when the list has
    ''' entries.
    ''' </summary>
    Private Sub ButtonBericht_Click(sender As Object, e As EventArgs) Handles ReportButtonProperty.Click
        Try
            Dim T As DataTable = Nothing
            Dim DatumHeute As String
            Dim KId As New Hashtable()
            Dim Kopf_Spalten(12) As Integer
            Dim WertKopf As Boolean = NamesListViewProperty.Items.Count > 0

            If WertKopf = True Then
                If MsgBox("Mit Arbeitsbereichen oder Arbeitsplätzen anzeigen?", vbYesNo, "Arbeitsplatz") = MsgBoxResult.Yes Then
                    ' Hashtable.Add throws on a repeated key. Kopf_ArbeitsBereich and
                    ' Kopf_Arbeitsbereich differ only in case and are distinct keys under the
                    ' default case-sensitive comparer.
                    KId.Add("Kopf_ArbeitsBereich", "ja")
                Else
                    KId.Add("Kopf_ArbeitsBereich", " ")
                End If
            Else
                KId.Add("Kopf_ArbeitsBereich", " ")
            End If

            KId.Add("Kopf_EinteilungPSA", "ja")
            KId.Add("Kopf_PSA", "nein")
            KId.Add("Kopf_Firma", DatabaseMaintenance.ReadSettingValue())
            KId.Add("Kopf_Unternehmen", NameTextBoxProperty.Text)
            KId.Add("Kopf_Abteilung", NameTextBoxProperty.Text)
            ' Double quotes in the comment are turned into single quotes for the report.
            KId.Add("Kommentar", CommentTextBox.Text.Replace("""", "'"))
            KId.Add("Kopf_Pruefung", "Nein")
            If IntervalCheckBoxProperty.Checked Then
                KId.Add("Kopf_Intervall", "Ja")
            Else
                KId.Add("Kopf_Intervall", "Nein")
            End If
            Dim Intervall As String = ""
            If Not String.Equals(IntervalTextBoxProperty.Text, "") Then
                ' For example "6" becomes "6 (Tage, Monate, Jahre)". An empty box leaves the value
                ' empty.
                If IntervalTextBoxProperty.Text.Length > 0 Then Intervall = IntervalTextBoxProperty.Text & " (Tage, Monate, Jahre)"
            End If
            KId.Add("Kopf_IntervallText", Intervall)
            KId.Add("Kopf_ArbName", " ")
            KId.Add("Kopf_Arbeitsbereich", " ")
            KId.Add("Kopf_Bild", "")
            KId.Add("Ja_Tab_Bez", "Prüfung")
            DatumHeute = Now.Date.ToShortDateString
            KId.Add("Kopf_Datum", DatumHeute)

            Point_Berichte_Füllen(T)
            Dim Sp As String
            Dim Zeile As DataRow
            ' ARB_Arbeitsbereich takes SubItems(2) (the Ende column) and ARB_bis takes SubItems(1)
            ' (the Anfang column), as filled by Prüfung.
            For Each LI As ListViewItem In NamesListViewProperty.Items
                Zeile = T.NewRow
                Sp = LI.Text
                Zeile("ARB_Name") = LI.Text
                Zeile("ARB_Arbeitsbereich") = LI.SubItems(2).Text
                Sp = LI.SubItems(1).Text
                Zeile("ARB_bis") = LI.SubItems(1).Text
                T.Rows.Add(Zeile)
            Next

            Dim B As New clsBerichteKreieren()
            Dim DS As New DataSet()
            DS.Tables.Add(T)
            B.SchreibeBericht(DS, "PSA_Pruefung", KId, True, True, False, "", "", False, Nothing, "", " ", False)
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, " ")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Runs when another record is picked in the navigation combo. Pending changes can be saved
    ''' first. The new record must pass the permission and lock checks, otherwise the old key and
    ''' combo index are restored. The old lock is released only after the new one was granted, and
    ''' then the form reloads.
    ''' </summary>
    Private Sub JvCboNavII1_indexChanged()
        Try
            Dim Fr As Boolean = False
            'Prüfen ob Änderung vorliegen
            If ButtonsControlProperty.HasChanged Then
                ' The save question is asked only when the OK button is enabled, that is, when
                ' saving is possible at all.
                If ButtonsControlProperty.btnOK.Enabled = True Then
                    Dim CHR As MsgBoxResult = MsgBox("Wollen Sie die Änderungen vorher speichern?", MsgBoxStyle.YesNo, "Vor dem Wechsel")
                    If CHR = MsgBoxResult.Yes Then
                        Speichern()
                        ' Updates the combo entry of the current record with the saved name.
                        JvCboNavII1.UpdateItem(Integer.Parse(ObjID), NameTextBoxProperty.Text)
                    End If
                End If
            End If
            Dim id1 As Integer = CInt(ObjID)
            ObjID = CType(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id.ToString
            ' Picking the same record again does nothing.
            If id1 = CInt(ObjID) Then Exit Sub
            'Daten neu laden
            If Not DatabaseMaintenance.HasExistingLock("tblWzKontrolle", "PK_WzKontrolle", ObjID) Then
                MsgBox("Keine Berechtigung -Programm wird beendet!", vbInformation, "Information")
                Fr = True
            End If
            Prmt = DatabaseMaintenance.AcquireRecordLock("tblWzKontrolle", "PK_WzKontrolle", CInt(ObjID), "frmPSApruefung", M_PrmMit, True)
            ' Either a failed permission check or a lock result of Kein refuses the switch.
            If Prmt = DatabaseMaintenance.LockResult.Kein Then Fr = True

            If Fr = True Then
                ObjID = id1.ToString
                JvCboNavII1.NavComboBox.SelectedIndex = M_Nummer
                Exit Sub
            End If

            ' The new record's edit state follows its lock result: Ansehen means read-only,
            ' otherwise the user's permission level applies.
            If Prmt = DatabaseMaintenance.LockResult.Ansehen Then
                M_PrmSt = 1
            Else
                M_PrmSt = M_PrmMit
            End If
            DatabaseMaintenance.ClearRecordLock("tblWzKontrolle", "PK_WzKontrolle", id1.ToString)
            Call UpdateForm()
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, " ")
        End Try
    End Sub

    Private Sub PrmQrtSt(sender As Object, e As EventArgs) Handles HelpPictureBox.Click
        ' The help icon opens the help PDF for this form.
        lorreVel.Hilfe.pdfNamedDest(Me.Name)
    End Sub

    Private Sub PSAdruecken(sender As Object, e As EventArgs) Handles Me.Shown
        NameTextBoxProperty.Focus()
        ' Runs at each Shown event and divides the comment box height by UiScale, so 150 px at a
        ' scale of 1.5 becomes 100 px.
        CommentTextBox.Height = CInt(CommentTextBox.Height / DatabaseUpdater.UiScale)
    End Sub

#Region "SpellMenue"

    Private Sub txtKurzBezm_SpellChecked(sender As Object, e As CancelEventArgs) Handles NameTextBoxProperty.Validating
        DatabaseUpdater.ValidateField(NameTextBoxProperty)
    End Sub

    Private Sub txtKommentar_SpellChecked(sender As Object, e As CancelEventArgs) Handles CommentTextBox.Validating
        DatabaseUpdater.ValidateField(CommentTextBox)
    End Sub

    ''' <summary>
    ''' Hooks every spell-checker menu item to OnSpellMenuItemClicked and removes the two items
    ''' named ToolStripMenuItem1 and ToolStripMenuItem2. Removal happens after the loop because the
    ''' collection cannot change during For Each. RemoveHandler before AddHandler keeps one
    ''' subscription per item when the handler runs again for the same items.
    ''' </summary>
    Private Sub SpellCheck_ContextMenuCreated(sender As Object, e As C1.Win.C1SpellChecker.ContextMenuEventArgs) Handles SpellCheck.ContextMenuCreated
        Dim lstRemove As New List(Of ToolStripMenuItem)
        For Each menuItem As Object In e.Menu.Items
            If menuItem.GetType() Is GetType(ToolStripMenuItem) Then
                Dim tsmi As ToolStripMenuItem = CType(menuItem, ToolStripMenuItem)

                If tsmi.Name = "ToolStripMenuItem1" Or tsmi.Name = "ToolStripMenuItem2" Then
                    lstRemove.Add(tsmi)
                End If
                RemoveHandler tsmi.Click, New EventHandler(AddressOf OnSpellMenuItemClicked)
                AddHandler tsmi.Click, New EventHandler(AddressOf OnSpellMenuItemClicked)
            End If
        Next

        For Each mnu As ToolStripMenuItem In lstRemove
            e.Menu.Items.Remove(mnu)
        Next mnu
    End Sub

    ''' <summary>
    ''' Applies the clicked item's text to the comment box unless OnSpellChecking already handled
    ''' this click. A successful call sets m_resetText so that OnSpellChecking skips the same click.
    ''' m_spellMenuWork is always cleared afterwards.
    ''' </summary>
    Private Sub OnSpellMenuItemClicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim tsmi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        'Is this the selfsame event handler spawning infinte recursion?
        If Not m_spellMenuWork Then
            If lorreVel.modShared.KontextmenüBehandlung(CommentTextBox, tsmi.Text) Then
                m_resetText = True
            End If
        End If
        m_spellMenuWork = False
    End Sub

    ''' <summary>
    ''' Finds the text box that opened the menu by name anywhere on the form and applies the clicked
    ''' item to it. It then sets m_spellMenuWork so the item's Click handler skips. When m_resetText
    ''' is set, the click was already handled and the flag is only cleared.
    ''' </summary>
    Private Sub OnSpellChecking(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles SpellContextMenuProperty.ItemClicked
        If Not m_resetText Then
            Dim cms As ContextMenuStrip = CType(sender, ContextMenuStrip)

            Dim sName As String = cms.SourceControl.Name
            Dim c As Control() = Me.Controls.Find(sName, True)
            ' Relies on the first control found being a TextBox. Any other type throws an
            ' InvalidCastException.
            Dim t As TextBox = CType(c(0), TextBox)

            lorreVel.modShared.KontextmenüBehandlung(t, e.ClickedItem.Text)

            m_spellMenuWork = True
        End If
        m_resetText = False
    End Sub

#End Region

#Region "spezial Spalten Kopfzeile aufziehen"

    Private Sub lvNamen_DrawColumnHeader(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs) Handles NamesListViewProperty.DrawColumnHeader
        ' Column headers get a solid fill in dgvCol1 with the default header text on top.
        Dim gradientBrush As New SolidBrush(lorreVel.modShared.dgvCol1)
        e.Graphics.FillRectangle(gradientBrush, e.Bounds)
        e.DrawText()
    End Sub

    Private Sub lvNamen_DrawItem(ByVal sender As Object, ByVal e As DrawListViewItemEventArgs) Handles NamesListViewProperty.DrawItem
        ' Rows use the standard drawing. Without this handler they would not appear in OwnerDraw
        ' mode.
        e.DrawDefault = True
    End Sub

    ''' <summary>
    ''' Splits the client width in the ratio 100 : 50 : 49 out of 200. At 400 px the columns become
    ''' 200, 100 and 98 px, leaving 2 px free.
    ''' </summary>
    Private Sub ListviewSpaltenGröße()

        Try
            Dim ch As ColumnHeader = NamesListViewProperty.Columns.Item(0)
            ch.Width = NamesListViewProperty.ClientSize.Width / 200 * 100
            Dim chs As ColumnHeader = NamesListViewProperty.Columns.Item(1)
            chs.Width = NamesListViewProperty.ClientSize.Width / 200 * 50

            NamesListViewProperty.Columns.Item(2).Width = NamesListViewProperty.ClientSize.Width / 200 * 49
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, " ")
        End Try

    End Sub

    Private Sub lvNamen_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Any resize of the form recalculates the column widths.
        Call ListviewSpaltenGröße()
    End Sub

#End Region

    Private Sub Dokumente_DragEnter(sender As Object, e As DragEventArgs) Handles DocumentsButtonProperty.DragEnter
        ' In read-only mode the effect stays None, so the drop is refused.
        If M_PrmSt < 2 Then
            Exit Sub
        End If

        Dim Res As MsgBoxResult
        ' A new record needs a key before documents can be attached, so the user is asked to save
        ' first. Answering No refuses the drop.
        If ObjID = Nothing Then
            Res = MsgBox("Sollen die Eingabepositionen gespeichert werden bevor Sie ein Dokument einfügen?", vbYesNo, "Speichern")
            If Res = vbYes Then
                Call Speichern()
            Else
                Exit Sub
            End If
        End If

        ' Only file drops are accepted.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If
    End Sub

    Private Sub Dokumente_DragDrop(sender As Object, e As DragEventArgs) Handles DocumentsButtonProperty.DragDrop
        Dim sFiles As String()
        sFiles = CType(e.Data.GetData(DataFormats.FileDrop), String())

        ' Every non-empty path is attached to this record, and the document counter is refreshed
        ' after each one.
        If sFiles.Length > 0 Then
            For Each sFile As String In sFiles
                If sFile.Length > 0 Then
                    DocumentTools.OpenDocumentForm(sFile, "tblWzKontrolle", ObjID)
                    Arbeitsplaetze()
                End If
            Next
        End If
    End Sub
#Region "Dokumente Zähler Symbol"
    ''' <summary>
    ''' getDokBtnText returns the button text at index 0 and the tooltip at index 1 for the current
    ''' key.
    ''' </summary>
    Private Sub Arbeitsplaetze()
        Dim Text() As String = lorreVel.modShared.getDokBtnText(AppGlobals.FDB, "tblWzKontrolle", CInt(ObjID))
        DocumentsButtonProperty.Text = Text(0)
        ToolTipProperty.SetToolTip(DocumentsButtonProperty, Text(1))
    End Sub

#End Region

End Class
