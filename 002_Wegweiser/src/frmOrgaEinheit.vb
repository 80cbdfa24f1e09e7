''' <summary>
''' Edits one organisational unit stored as a row of tblLayout, and also manages the documents
''' attached to it. The Load handler sets up the spell checker and works out the effective write
''' right (SPRecht). It wires the TwoButtons events and calls UpdateForm, which loads the row into
''' the controls when editing. Text edits raise TwoButtons.HasChanged. Schliessen then saves through
''' SpeichernRst and closes only if RstOk is still True. DBOrgaEinheit holds the row that both
''' loading and saving work on, as Rows(0).
''' </summary>
Public Class frmOrgaEinheit

    ''' <summary>
    ''' Compared with Nothing throughout; VB string comparison treats "" as equal to Nothing, so an
    ''' empty ID also counts as a new unit. When set it must convert with CInt.
    ''' </summary>
    Public ObjID As String              'Neue GebäudeID kann rein
    'Gebäude / Raum welches / welcher markiert ist
    Public ObjAction As Integer         '1 = Neu - 2 = Edit
    ''' <summary>
    ''' Caps SPRecht in Load; a value below 2 makes the form read-only and makes
    ''' DocumentsButton_DragEnter ignore drags.
    ''' </summary>
    Public OERecht As Integer = 2
    'Bearbeitungsrecht für die Organisationseinheit

    Private RstOk As Boolean = True     'Prüfvariable
    Private Aenderung As Boolean        'Hat sich was geändert ?

    ''' <summary>
    ''' Scaled with the UI factor, e.g. UiScale 1.5 gives CShort(54.0) = 54.
    ''' </summary>
    Private BorderKomprimTop As Short = CShort(36.0F * DatabaseUpdater.UiScale)
    ''' <summary>
    ''' Field initializers run before InitializeComponent in the constructor, so this uses the width
    ''' the form has at that moment, not the designed width.
    ''' </summary>
    Private BorderKomprimBottom As Short = CShort(Me.Width / 3)

    ''' <summary>
    ''' Shared by UpdateForm and SpeichernRst; both read and write Tabelle.Rows(0), so a save writes
    ''' back into the row that was loaded.
    ''' </summary>
    Private DBOrgaEinheit As New lorreVel.DBDaten(AppGlobals.FDB)

    Private SPRecht As Integer
    ''' <summary>
    ''' Name as it stood after loading; SpeichernRst compares against it to decide whether the
    ''' navigation tree must be refreshed.
    ''' </summary>
    Private AltWert As String
    ''' <summary>
    ''' Handshake flag: static_Click sets it when it has handled a menu command, so
    ''' SpellContextMenu_ItemClicked skips its own handling once and then resets it.
    ''' </summary>
    Private blnContextMenu As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub SingleForm(ByVal State As Boolean)

    End Sub

    Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
        ' Paints the form background, keeping the scaled top and bottom border strips.
        lorreVel.modShared.sbBckCol(Me, e, BorderKomprimTop, BorderKomprimBottom, 0, 0.0R)
    End Sub

    Private Sub frmOrgaEinheit_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(Me.Name)

            SpellCheck.UserDictionary.FileName = DatabaseUpdater.ResultFilePath
            SpellCheck.MainDictionary.FileName = Application.StartupPath & "\ewwmain.cod"
            SpellCheck.UserDictionary.Enabled = My.Settings.Rechtschreib
            SpellCheck.MainDictionary.Enabled = My.Settings.Rechtschreib

            ' Effective right is the lower of the global right and OERecht, e.g. global 3 with
            ' OERecht 2 gives 2 (editable), and OERecht 1 gives 1 (read-only).
            SPRecht = AppGlobals.GetAccessRight("ORGABEARBEITEN")

            If OERecht < SPRecht Then SPRecht = OERecht

            If ModGlobal.pfcCenterFrm(Me, "") = False Then Me.CenterToParent()

            Me.Icon = My.Resources.ER_LOGO
            'Hintergrundbild anpassen
            Me.HeaderPanel.BackgroundImage = CType(My.Resources.LogoWW, Bitmap).GetThumbnailImage(CInt(DatabaseUpdater.ScaledOffsetX / 2), _
                    CInt(DatabaseUpdater.ScaledOffsetY / 2), AppGlobals.ThumbnailCallback, IntPtr.Zero)

            'Dokumentenbutton bestücken
            DocumentsButton.Image = CType(My.Resources.DokumentFind, Bitmap).GetThumbnailImage(DatabaseUpdater.ThumbnailSize,
                                    DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            DocumentsButton.Image.Tag = "lcl"    'Grafikdatei wird aus Resourcen geladen
            'Kamera anpassen und ToolTip zuweisen
            CameraPicture.Visible = DatabaseUpdater.show4WegweiserFilm
            HelpToolTipControl.SetToolTip(CameraPicture, "Kamera aufrufen")

            'Events der Buttons
            AddHandler TwoButtons.SchliessenClick, AddressOf Schliessen
            ' AltWerteSetzen only closes the form; no field values are restored here.
            AddHandler TwoButtons.AlteWerteSetzen, AddressOf AltWerteSetzen

            Me.AcceptButton = TwoButtons.btnOK
            Me.CancelButton = TwoButtons.btnCancel

            DocumentsButton.Visible = (Not ObjID = Nothing)    'nur bei Änderung einer Organisationseinheit
            UpdateForm()

            ' Reads column lengths from DBOrgaEinheit.Tabelle, which UpdateForm has just filled
            ' when an existing unit is edited.
            DatabaseUpdater.ApplyMaxLengths(DBOrgaEinheit.Tabelle, Me.Controls)

            ' Loading the controls fires NameBox_TextChanged, which sets HasChanged; clearing it
            ' afterwards lets an untouched form close without saving.
            TwoButtons.HasChanged = False  'Keine Funktion auslösen

            ' Taken after loading so that it holds the stored name, not the designer default.
            AltWert = NameBox.Text

        Catch ex As System.Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "frmOrgaEinheit_Load")
        End Try
    End Sub

    Private Sub AltWerteSetzen()
        'alte Werte wieder setzen
        Me.Close()
    End Sub

    Public Sub Schliessen()

        ' RstOk starts True, so closing without changes succeeds. A failed name check or a failed
        ' save leaves it False and keeps the form open.
        If TwoButtons.HasChanged Then                'Wurde eine Änderung vorgenommen ?
            SpeichernRst()
        End If

        If RstOk Then                       'Wurde erfolgreich gespeichert?
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Colours the mandatory name field while it is empty and mirrors the name into the title
    ''' label.
    ''' </summary>
    Private Sub FeldPrüfen()
        '================================================================================================
        'Background color ändern von Controls wo Eintragungen erforderlich sind (*)
        '================================================================================================

        If NameBox.Text = "" Then              'textbox check ob gefüllt = leer
            NameBox.BackColor = lorreVel.modShared.colMndFld
        Else
            NameBox.BackColor = Color.White
        End If

        TitleLabel.setText(NameBox.Text, 35)    'Label Titel aktualisieren
    End Sub

    ''' <summary>
    ''' Any ObjAction other than 2 returns at once, so a new unit skips the field check, the
    ''' document button text and the write-right lock below.
    ''' </summary>
    Public Sub UpdateForm()

        If Not ObjAction = 2 Then _
            Exit Sub

        If Not ObjID = Nothing Then               'Wird dieser dann als edit geöffnet

            'Daten aus Layout-Obj-Tabelle holen
            DBOrgaEinheit.HoleDaten("Select * from tblLayout where OrgaEinheitID = " & CInt(ObjID), True, False)
            ' Assumes the query found at least one row; Rows(0) becomes the working row that
            ' SpeichernRst later saves.
            DatabaseUpdater.LoadControlsFromRow(DBOrgaEinheit.Tabelle.Rows(0), Me.Controls)  'control mit db binden

            'Organisationseinheit Description
            Select Case CInt(Trim(DBOrgaEinheit.Tabelle.Rows(0).Item("Typ").ToString))

                Case 1
                    Me.Text = "Ansprechpartner bearbeiten"

                Case 2
                    Me.Text = "System bearbeiten"

                Case 3
                    Me.Text = "Geschäftsleitung bearbeiten"

                Case 4
                    Me.Text = "Abteilung bearbeiten"

                Case 5
                    Me.Text = "Fachbereich bearbeiten"

                Case 6
                    Me.Text = "Abteilungsleitung bearbeiten"

                Case 7
                    Me.Text = "Fachbereichsleitung bearbeiten"

            End Select
        End If

        FeldPrüfen()
        UpdBtnDokument()

        'Kontrolle auf Schreibsperrrechte
        If SPRecht < 2 Then
            AppGlobals.SetControlsEnabled(Me.Controls, False)
            Exit Sub
        End If
        AppGlobals.SetControlsEnabled(Me.Controls, True)
        'Ende Kontrolle auf Schreibsperrrechte

    End Sub

    Private Sub SpeichernRst()

        Try

            ' Nothing and "" compare equal here, so an empty box fails the check and keeps the
            ' form open via RstOk.
            If NameBox.Text = Nothing Then
                MsgBox("Kein Bezeichnung angegeben", vbCritical, osg)

                RstOk = False
                Exit Sub
            End If

            If ObjID = Nothing Then 'wenn neu dann Neue ID

                ' The ID -1 query is used to get an empty table carrying the tblLayout columns;
                ' the new row added below then becomes Rows(0) for SaveControlsToRow.
                DBOrgaEinheit.HoleDaten("SELECT * FROM tblLayout WHERE TblLayoutID = -1", True, False)

                Dim DrOrgaEinheit As DataRow = DBOrgaEinheit.Tabelle.NewRow
                DBOrgaEinheit.Tabelle.Rows.Add(DrOrgaEinheit)

            End If

            ' Copies the control values into the working row and writes the table back to the
            ' database.
            DatabaseUpdater.SaveControlsToRow(DBOrgaEinheit.Tabelle.Rows(0), Me.Controls)       'Table mit Form abgleichen
            DBOrgaEinheit.Speichern("", Nothing)

            'Nur wenn Bezeichnung geändert wird
            Dim ATxt As String = NameBox.Text
            ' The tree is touched only when the name differs from AltWert, e.g. a comment-only
            ' edit leaves the node text alone.
            If Not AltWert = ATxt Then           'Ändert sich bei edit der Bezeichnung?

                frmMain.AktKnotenaktualisieren()
                frmMain.NavigationTree.Text = NameBox.Text          'Changed Node Text

            End If

            RstOk = True

        Catch ex As System.Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "frmOrgaEinheit_Load")
            RstOk = False
        End Try
    End Sub

    Private Sub btnSchliessen_Click(sender As Object, e As EventArgs)

        Me.Close()
    End Sub

    Private Sub DocumentsButton_Click(sender As Object, e As EventArgs) Handles DocumentsButton.Click
        'Dokumente nur bei einer bestehenden Organisationseinheit
        If ObjID = Nothing Then Exit Sub

        ' The owner name is fetched only for the caption text shown in the document dialog.
        Dim AufrufT As String = DatabaseMaintenance.GetOwnerName(CInt(ObjID))
        Dim frmDoku As New frmDokuVerwaltung

        With frmDoku
            .Tabelle = "tblLayout"
            .ExtNr = ObjID
            ' Passes the effective write right so the document dialog can apply the same limit.
            frmDoku.PrmSt = SPRecht
            .Aufruftext = "Organisationseinheit  " & AufrufT & ""
            FadeEffect.BeginFadeIn(Me, False)
            .ShowDialog()
            ' The dialog may have added or removed documents, so the button text and tooltip are
            ' refreshed once it returns.
            UpdBtnDokument()
            FadeEffect.BeginFadeOut(Me)
        End With
    End Sub

    Private Sub NameBox_TextChanged(sender As Object, e As EventArgs) Handles NameBox.TextChanged

        Aenderung = True
        TwoButtons.HasChanged = True
        FeldPrüfen()
    End Sub

    Private Sub frmOrgaEinheit_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F1 Then
            lorreVel.Hilfe.pdfNamedDest(Me.Name, "")
        End If
    End Sub

    Private Sub LeaderChanged()
        Aenderung = True
        TwoButtons.HasChanged = True
    End Sub

    ''' <summary>
    ''' The position is saved on every close attempt, even one that CloseNachricht then cancels.
    ''' </summary>
    Private Sub frmOrgaEinheit_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        My.Settings.frmOrgaEinheit = Me.Location
        My.Settings.Save()

        If Not TwoButtons.CloseNachricht() Then
            e.Cancel = True
        End If

        Application.DoEvents()
    End Sub

    Private Sub HelpPicture_Click(sender As Object, e As EventArgs) Handles HelpPicture.Click
        lorreVel.Hilfe.pdfNamedDest(Me.Name)
    End Sub

    Private Sub CameraPicture_Click(sender As Object, e As EventArgs) Handles CameraPicture.Click
        'Filmkamera für Hilfe- Filmen

        lorreVel.Hilfe.showFilm(Me.Name.ToString)
    End Sub

    Private Sub frmOrgaEinheit_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        NameBox.Focus()
    End Sub

    ''' <summary>
    ''' Removes the menu items named Ausschneiden and Einfügen and routes every remaining menu
    ''' item's Click to static_Click.
    ''' </summary>
    Private Sub SpellCheck_ContextMenuCreated(ByVal sender As Object,
                                       ByVal e As C1.Win.C1SpellChecker.ContextMenuEventArgs) Handles SpellCheck.ContextMenuCreated

        'Kontextmenü an meine anpassen
        '----------------------------------
        Dim li As New List(Of System.Windows.Forms.ToolStripMenuItem)

        For Each Menüpunkt As Object In e.Menu.Items

            If Menüpunkt.GetType() = GetType(System.Windows.Forms.ToolStripMenuItem) Then

                Dim item As System.Windows.Forms.ToolStripMenuItem
                item = DirectCast(Menüpunkt, System.Windows.Forms.ToolStripMenuItem)

                If item.Name = "Ausschneiden" Or item.Name = "Einfügen" Then li.Add(item)

                ' Removing before adding keeps a single subscription if the same item object comes
                ' through this handler again.
                RemoveHandler item.Click, AddressOf static_Click

                AddHandler item.Click, AddressOf static_Click

            End If

        Next

        ' Removal happens in a second loop because changing e.Menu.Items while enumerating it
        ' would throw.
        For Each item2 As System.Windows.Forms.ToolStripMenuItem In li

            e.Menu.Items.Remove(item2)

        Next
        '----------------------------------
    End Sub

    Private Sub static_Click(sender As Object, e As EventArgs)
        Dim tsmi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        ' The spell-check menu always acts on CommentBox; a True result marks the click as handled
        ' for SpellContextMenu_ItemClicked.
        If lorreVel.modShared.KontextmenüBehandlung(CommentBox, tsmi.Text) Then blnContextMenu = True
    End Sub

    Private Sub SpellContextMenu_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles SpellContextMenu.ItemClicked
        If blnContextMenu = False Then

            ' Finds the control that opened the menu by name; the cast below requires it to be a
            ' TextBox.
            Dim ctrlname As String = DirectCast(sender, System.Windows.Forms.ContextMenuStrip).SourceControl.Name
            Dim ct() As System.Windows.Forms.Control = Controls.Find(ctrlname, True)
            Dim txtb As TextBox = CType(ct(0), TextBox)
            lorreVel.modShared.KontextmenüBehandlung(txtb, e.ClickedItem.Text)
        End If
        blnContextMenu = False      'wieder alles normalisieren
    End Sub

    Private Sub CommentBox_TextChanged(sender As Object, e As EventArgs) Handles CommentBox.TextChanged
        Aenderung = True
        TwoButtons.HasChanged = True
    End Sub

    ''' <summary>
    ''' The drop is accepted only by setting e.Effect; returning early leaves the effect at None, so
    ''' no files can be dropped.
    ''' </summary>
    Private Sub DocumentsButton_DragEnter(sender As Object, e As DragEventArgs) Handles DocumentsButton.DragEnter

        If OERecht < 2 Then Exit Sub

        If ObjID = Nothing Then
            ' A new unit has no ID for the documents to hang on, so the user is offered a save
            ' first.
            Dim res As MsgBoxResult = MsgBox("Um Dokumente abzulegen muss zuerst Speichern werden?", MsgBoxStyle.YesNo, "Achtung")
            If res = MsgBoxResult.Yes Then
                SpeichernRst()
            Else
                Exit Sub
            End If
        End If

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If

    End Sub

    ''' <summary>
    ''' Each non-empty dropped path is handed to the document form in turn, with the button count
    ''' refreshed after each one.
    ''' </summary>
    Private Sub DocumentsButton_DragDrop(sender As Object, e As DragEventArgs) Handles DocumentsButton.DragDrop
        Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())

        If files.Length > 0 Then

            For Each d As String In files

                If d.Length > 0 Then
                    DocumentTools.OpenDocumentForm(d, "tblLayout", ObjID)
                    UpdBtnDokument()
                End If
            Next
        End If

    End Sub

    Private Sub UpdBtnDokument()
        Dim btnT As String()
        ' The returned array holds the button text at index 0 and the tooltip at index 1.
        btnT = lorreVel.modShared.getDokBtnText(AppGlobals.FDB, "tblLayout", CInt(ObjID))

        DocumentsButton.Text = btnT(0)
        HelpToolTipControl.SetToolTip(DocumentsButton, btnT(1))
    End Sub

    Private Sub DocumentsButton_MouseLeave(sender As Object, e As EventArgs) Handles DocumentsButton.MouseLeave
        Dim btn As Button = CType(sender, Button)
        ' Swaps the button image for its normal version when the pointer leaves; MouseHover below
        ' passes True for the highlighted one.
        btn.Image = lorreVel.modShared.btnPics.getBtnPic(btn.Image, False)
    End Sub

    Private Sub DocumentsButton_MouseHover(sender As Object, e As EventArgs) Handles DocumentsButton.MouseHover
        Dim btn As Button = CType(sender, Button)
        btn.Image = lorreVel.modShared.btnPics.getBtnPic(btn.Image, True)
    End Sub

End Class
