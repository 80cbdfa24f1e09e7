' Edits the quantity data of one hazardous substance for one unit. DtDB supplies the substance
' name and DtDbUHFmU holds the per-unit row that is shown and saved. Load checks access rights,
' takes a record lock and calls UpdateForm, which fills the controls from the row and may make the
' form read-only. Every text edit sets ButtonBar.HasChanged and mittelGeaendert. On closing,
' JvZweiButtons1SchliessenClick first runs NamePrüfung on each unit box, then calls SpeichernTun,
' which copies the text boxes into the row and saves it; FormClosing then releases the lock.
' Callers must set ObjID, ObjAction, UorgZugeordnet and Orgrecht before the form loads, because
' Load reads them.
Imports lorreVel

Public Class frmGefahrstoffMenge
    ''' <summary>
    ''' Substance ID as text. It is passed through CInt in the lock and query calls, so it must be
    ''' numeric. Compared with Nothing, an empty string also counts as no ID.
    ''' </summary>
    Public ObjID As String
    ''' <summary>
    ''' Only the value 2 loads stored data and sets the title in UpdateForm.
    ''' </summary>
    Public ObjAction As Integer
    ''' <summary>
    '''  Formular nach dem Speichern schließen
    ''' </summary>
    Public CloseMe As Boolean = True
    ''' <summary>
    ''' Unit number. It is concatenated into the quantity and unit queries and written into a newly
    ''' added row.
    ''' </summary>
    Public UorgZugeordnet As Integer = 0
    ''' <summary>
    ''' Original-Höhe des pnlColorKopf
    ''' </summary>
    Dim pnlKopfY As Int16 = 36 * DatabaseUpdater.UiScale
    ''' <summary>
    ''' Original-Breite des Grauverlaufs in pnlColorKopf
    ''' </summary>
    Dim pnlKopfX As Int16 = Me.Width / 3
    ''' <summary>
    ''' Set by every text-change handler; btnOpenGefStoff_Click uses it to offer saving before
    ''' opening the substance form.
    ''' </summary>
    Private mittelGeaendert As Boolean
    ''' <summary>
    ''' Holds the substance record; only its GefahrstoffBez column is read.
    ''' </summary>
    Private DtDB As DBDaten
    ''' <summary>
    ''' Holds the per-unit quantity row that the controls are filled from and saved back to.
    ''' </summary>
    Private DtDbUHFmU As DBDaten
    ''' <summary>
    ''' Rechteverwaltung --> ermöglicht - wenn gewünscht - nur Lesezugriff auf diesen User
    ''' </summary>
    ''' <remarks>
    ''' Schreibrecht 2
    ''' Lesezugriff 1
    ''' Kein Zugriff 0</remarks>
    Private Schreibrecht As Integer = 2
    ''' <summary>
    ''' A value of 1 forces read-only access after the access check, whatever the check returned.
    ''' </summary>
    Public Orgrecht As Integer = 3
    ''' <summary>
    ''' Set by IgnoreSpellingClicked when KontextmenüBehandlung handled a spell-check item; it lets
    ''' SpellKontextMenü_ItemClicked process the following menu click, which then clears it.
    ''' </summary>
    Private KontextMenuBehandlung As Boolean = False
    ''' <summary>
    ''' Set by SpellKontextMenü_ItemClicked so that the next IgnoreSpellingClicked call skips its
    ''' own handling; that call clears it again.
    ''' </summary>
    Private KontextmenüItemClick As Boolean = False
    ''' <summary>
    ''' A sperrung result closes the form on load, and an Ansicht result makes UpdateForm downgrade
    ''' write access to read-only.
    ''' </summary>
    Private ceProt As DatabaseMaintenance.LockResult
    Private FieldNamemitbearbeiteterProduktbezeichnung As Integer
    ''' <summary>
    ''' Set by NamePrüfung after it asks about the workplace unit. It is never reset, so that
    ''' question comes at most once per form instance.
    ''' </summary>
    Private blnPrüfungMenge As Boolean = False
    ''' <summary>
    ''' Same as blnPrüfungMenge, for the yearly unit box.
    ''' </summary>
    Private blnPrüfungZufuhr As Boolean = False

    ''' <summary>
    ''' Showing SaveButton also makes SpeichernTun close the form with OK after a successful save.
    ''' </summary>
    Public Sub SingleForm(ByVal State As Boolean)
        SaveButton.Visible = State 'Bei True selektiertes Formular
        CancelButton.Visible = State
    End Sub
    ''' <summary>
    ''' DtDB and DtDbUHFmU must exist before UpdateForm, and ApplyMaxLengths needs the table that
    ''' UpdateForm loads. The change flags are reset last because filling the controls fires the
    ''' TextChanged handlers, which set them. Any exception is reported through clsJvErr.
    ''' </summary>
    Private Sub frmGefahrstoffMenge_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            SpellCheck.UserDictionary.FileName = DatabaseUpdater.ResultFilePath
            SpellCheck.MainDictionary.FileName = Application.StartupPath & "\Directory.syn"
            SpellCheck.UserDictionary.Enabled = My.Settings.Rechtschreib
            SpellCheck.MainDictionary.Enabled = My.Settings.Rechtschreib
            Me.Font = gFntStd
            DescriptionLabel.Font = gFntStdBld
            SubstanceCaptionLabel.Font = gFntStdBld
            ButtonBar.Font = gFntStd
            DtDB = New DBDaten(AppGlobals.FDB)
            DtDbUHFmU = New DBDaten(AppGlobals.FDB)
            If DatabaseUpdater.DebugMode Then Call DatabaseUpdater.IncrementEntryCount(Me.Name)
            'Position, Icon und Kopfgrafk setzen
            If Not ModGlobal.pfcCenterFrm(Me, String.Empty) Then CenterToScreen()
            Me.Icon = My.Resources.ico
            pnlKopfX = Me.Width / 3

            Me.ThumbnailPanel.BackgroundImage = My.Resources.HeaderRight.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX / 2, DatabaseUpdater.ScaledOffsetY / 2, AppGlobals.ThumbnailCallback, IntPtr.Zero)

            AddHandler ButtonBar.SchliessenClick, AddressOf JvZweiButtons1SchliessenClick
            AddHandler ButtonBar.AlteWerteSetzen, AddressOf JvZweiButtons1AlteWerteSetzen
            Me.AcceptButton = ButtonBar.btnOK
            MyBase.CancelButton = ButtonBar.btnCancel

            Schreibrecht = AppGlobals.CheckAccessAndClose(Me.Controls, Me, "GefahrstoffNr")
            If Orgrecht = 1 Then Schreibrecht = 1

            ' Requires a numeric ObjID; a conversion failure ends up in the Catch below.
            ceProt = DatabaseMaintenance.AcquireRecordLock(ResourceStrings.LookupString(241399), "GefahrstoffNummer", CInt(ObjID), "Freigabe", Schreibrecht, True)
            If ceProt = DatabaseMaintenance.LockResult.sperrung Then
                Close()
            End If
            Call UpdateForm()
            Call DatabaseUpdater.ApplyMaxLengths(DtDbUHFmU.Tabelle, Me.Controls)
            ButtonBar.HasChanged = False
            mittelGeaendert = False
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    Public Sub UpdateForm()
        ' Data is loaded only when ObjAction is 2. Any other value leaves the designer texts in
        ' place, including the comment template.
        'ID nicht Nothing .. dann ist es ein Update
        Dim isUpdate As Boolean = ObjID <> Nothing
        Dim s As String
        Dim stmp As String
        ' The substance query must return at least one row, because row 0 is read without a count
        ' check.
        If isUpdate AndAlso ObjAction = 2 Then
            ' DATEN LADEN
            DtDB.HoleDaten(ResourceStrings.LookupString(241270) & CInt(ObjID), True, False)
            SubstanceNameBox.Text = DtDB.Tabelle.Rows(0).Item("GefahrstoffBez").ToString

            DtDbUHFmU.HoleDaten(ResourceStrings.LookupString(235819) & UorgZugeordnet & ResourceStrings.LookupString(235784) & CInt(ObjID), True, True)
            ' With no stored row the controls keep their designer contents, and SpeichernTun adds
            ' the row on the first save.
            If DtDbUHFmU.AnzahlZeilen > 0 Then
                Call DatabaseUpdater.LoadControlsFromRow(DtDbUHFmU.Tabelle.Rows(0), Me.Controls)
            End If

        End If
        ' A view-only lock downgrades write access to read access.
        If Schreibrecht > 1 Then
            If ceProt = DatabaseMaintenance.LockResult.Ansicht Then Schreibrecht = 1
        End If
        ' Read-only disables all controls but re-enables OpenSubstanceButton so the substance form
        ' can still be opened.
        If Schreibrecht = 1 Then
            AppGlobals.SetControlsEnabled(Me.Controls, False)
            OpenSubstanceButton.Enabled = True
        End If
        If ObjAction <> 2 Then Exit Sub
        s = SubstanceNameBox.Text
        ' Titles are capped at 35 characters: a 40-character name becomes its first 32 characters
        ' plus "...". When the name box is hidden, DescriptionLabel shows up to 60: a 70-character
        ' name becomes 57 characters plus "...".
        If s.Length > 35 Then
            s = s.Substring(0, 32) & "..."
            If SubstanceNameBox.Visible = False Then
                DescriptionLabel.Visible = True
                stmp = SubstanceNameBox.Text
                If stmp.Length > 60 Then stmp = stmp.Substring(0, 57) & "..."
                DescriptionLabel.Text = stmp
            End If
        End If
        TitleLabel.Text = s
        TitleLabel.Font = gFntTtl2
        TitleLabel.ForeColor = AppGlobals.ButtonColor
    End Sub
    ''' <summary>
    ''' The unit checks run before saving. If NamePrüfung returns True, it has just replaced and
    ''' focused a unit box, so the close stops and the user sees the change. That change sets
    ''' HasChanged, so the next close saves it.
    ''' </summary>
    Private Sub JvZweiButtons1SchliessenClick()
        If Not blnPrüfungMenge Then
            If NamePrüfung(WorkplaceUnitBox) Then Exit Sub
        End If
        If Not blnPrüfungZufuhr Then
            If NamePrüfung(YearlyUnitBox) Then Exit Sub
        End If
        If ButtonBar.HasChanged Then SpeichernTun()
        If Not CloseMe Then Exit Sub
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub
    ''' <summary>
    ''' Closing here still goes through Me_FormClosing, where ButtonBar.CloseNachricht can cancel
    ''' the close.
    ''' </summary>
    Private Sub JvZweiButtons1AlteWerteSetzen()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Paints the header background using the scaled height and the width computed in Load.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        sbBckCol(Me, e, pnlKopfY, pnlKopfX, 0, 0)
    End Sub
    Private Sub SpeichernTun()
        Dim row, datrow As DataRow
        'Prüfung Minimal-Daten
        Try
            ' Comparing text with Nothing is true for an empty string in VB. On Yes the save goes
            ' ahead with empty fields; on No the first empty field, in the order tested below,
            ' gets focus and nothing is saved.
            If QuantityBox.Text = Nothing Or YearlyQuantityBox.Text = Nothing Or WorkplaceUnitBox.Text.Length = 0 Or YearlyUnitBox.Text.Length = 0 Then
                Select Case MsgBox(ResourceStrings.LookupString(235901), MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299))
                    Case MsgBoxResult.Yes
                    Case MsgBoxResult.No
                        If QuantityBox.Text = Nothing Then
                            QuantityBox.Focus()
                            Me.CloseMe = False
                            Exit Sub
                        End If
                        If YearlyQuantityBox.Text = Nothing Then
                            YearlyQuantityBox.Focus()
                            Me.CloseMe = False
                            Exit Sub
                        End If
                        If WorkplaceUnitBox.Text.Length = 0 Then
                            WorkplaceUnitBox.Focus()
                            CloseMe = False
                            Exit Sub
                        End If
                        If YearlyUnitBox.Text.Length = 0 Then
                            YearlyUnitBox.Focus()
                            CloseMe = False
                            Exit Sub
                        End If

                End Select
            End If

            row = Nothing
            datrow = row
            ' A substance without a stored row for this unit gets one, keyed like the rows that
            ' assigning a substance to a unit adds.
            If DtDbUHFmU.AnzahlZeilen = 0 Then
                DtDbUHFmU.Tabelle.Rows.Add(DtDbUHFmU.Tabelle.NewRow)
                DtDbUHFmU.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1777)) = UorgZugeordnet
                DtDbUHFmU.Tabelle.Rows(0).Item(ResourceStrings.LookupString(241406)) = ObjID
            End If

            ' Only direct child controls are visited; controls inside containers are not copied.
            For Each c As Control In Me.Controls
                Select Case c.GetType.Name
                    Case "JvTextBox", "JvMemo"
                        Select Case c.Name
                            Case "txtGSBez"
                                'Don't do this...this is an non-database field name stuff.

                            Case Else
                                ' The column name is the control name from its fourth character
                                ' on, so "txtMenge" writes column "Menge". A control whose name
                                ' has no matching column throws here, and the Catch reports it
                                ' without saving.
                                DtDbUHFmU.Tabelle.Rows(0).Item(Mid(c.Name, 4)) = Trim(c.Text)
                        End Select
                    Case Else
                End Select
            Next
            datrow = Nothing
            DtDbUHFmU.Speichern(Me.Name, Nothing)
            CloseMe = True
            mittelGeaendert = False


            ButtonBar.HasChanged = False
            ' With SaveButton shown (SingleForm True) the form closes itself with OK; otherwise
            ' the caller decides via CloseMe.
            If SaveButton.Visible Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    Public Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles SaveButton.Click

    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles CancelButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Mirrors the full name into the title, without the 35-character shortening that UpdateForm
    ''' applies.
    ''' </summary>
    Private Sub txtGSBez_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SubstanceNameBox.TextChanged

        mittelGeaendert = True
        ButtonBar.HasChanged = True

        TitleLabel.Text = SubstanceNameBox.Text
    End Sub
    ''' <summary>
    ''' These handlers also fire while UpdateForm fills the controls, which is why Load and
    ''' btnOpenGefStoff_Click reset both flags afterwards.
    ''' </summary>
    Private Sub txtMenge_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles QuantityBox.TextChanged
        mittelGeaendert = True
        ButtonBar.HasChanged = True
    End Sub
    Private Sub txtEinheitArbeitsplatz_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WorkplaceUnitBox.TextChanged
        mittelGeaendert = True
        ButtonBar.HasChanged = True
    End Sub
    Private Sub txtJahresmenge_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles YearlyQuantityBox.TextChanged
        mittelGeaendert = True
        ButtonBar.HasChanged = True
    End Sub
    Private Sub txtEinheitJahrVerb_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles YearlyUnitBox.TextChanged
        mittelGeaendert = True
        ButtonBar.HasChanged = True
    End Sub
    Private Sub txtKommentar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CommentBox.TextChanged
        ButtonBar.HasChanged = True
        mittelGeaendert = True
    End Sub

    ''' <summary>
    ''' F1 opens the help document at a destination named after the form.
    ''' </summary>
    Private Sub frmJvCheckUpdate_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F1 Then
            Hilfe.pdfNamedDest(Me.Name, "")
        End If
    End Sub
    ''' <summary>
    ''' The location is saved even if the close is then cancelled. The lock is released only when
    ''' the close goes ahead and an ID exists.
    ''' </summary>
    Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        My.Settings.frmGefahrstoffMenge = Me.Location
        My.Settings.Save()
        If Not ButtonBar.CloseNachricht() Then
            e.Cancel = True
        End If

        If ObjID <> Nothing AndAlso Not e.Cancel Then
            DatabaseMaintenance.ClearRecordLock(ResourceStrings.LookupString(241399), "GefahrstoffNummer", ObjID)
        End If
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' After the modal substance form returns, access and lock are checked again, and the row is
    ''' reloaded, because that form may have changed the substance or the rights.
    ''' </summary>
    Private Sub btnOpenGefStoff_Click(sender As Object, e As EventArgs) Handles OpenSubstanceButton.Click
        If mittelGeaendert Then
            If MsgBox(ResourceStrings.LookupString(237225), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481)) = MsgBoxResult.Yes Then SpeichernTun()
        End If
        Dim frmGefStoff As New frmGefahrstoff
        With frmGefStoff
            .ObjID = ObjID
            .mitFrageBelegen = False
            FadeEffect.BeginFadeIn(Me, False)
            frmGefStoff.JvCboNavII1.jvCboNavLst.Clear()
            ' The navigation list of the substance form is limited to this single substance.
            frmGefStoff.JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(ObjID), SubstanceNameBox.Text))
            .ShowDialog(Me)
            FadeEffect.BeginFadeOut(Me)
            Schreibrecht = AppGlobals.CheckAccessAndClose(Me.Controls, Me, "GefahrstoffNr")
            If Orgrecht = 1 Then Schreibrecht = 1
            If Schreibrecht = 2 Then
                ' Controls are re-enabled here only for full write access, since UpdateForm only
                ' ever disables them.
                AppGlobals.SetControlsEnabled(Me.Controls, True)
            End If

            ceProt = DatabaseMaintenance.AcquireRecordLock(ResourceStrings.LookupString(241399), "GefahrstoffNummer", CInt(ObjID), "Freigabe", Schreibrecht, False)
            UpdateForm()
            ButtonBar.HasChanged = False
            mittelGeaendert = False
        End With
    End Sub
    ''' <summary>
    ''' An empty box is accepted. A match of the looked-up text at index 0 is not caught by the
    ''' first check and falls through to the number test. TryParse uses the current culture. Invalid
    ''' input is not cleared; focus simply returns to the box.
    ''' </summary>
    Private Sub txtMenge_Leave(sender As Object, e As EventArgs) Handles QuantityBox.Leave
        Dim dblWert As Double
        Dim blnZahl As Boolean
        If Len(QuantityBox.Text) = 0 Then Exit Sub
        blnZahl = Double.TryParse(QuantityBox.Text, dblWert)
        If QuantityBox.Text.IndexOf(ResourceStrings.LookupString(22237)) > 0 Then
            MsgBox(ResourceStrings.LookupString(237301), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            QuantityBox.Focus()
            Exit Sub
        End If
        If Not blnZahl Then
            MsgBox(ResourceStrings.LookupString(237262), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            QuantityBox.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Same validation as txtMenge_Leave, applied to the yearly quantity.
    ''' </summary>
    Private Sub txtJahresmenge_Leave(sender As Object, e As EventArgs) Handles YearlyQuantityBox.Leave
        Dim dblWert As Double
        Dim blnZahl As Boolean
        If Len(YearlyQuantityBox.Text) = 0 Then Exit Sub
        blnZahl = Double.TryParse(YearlyQuantityBox.Text, dblWert)
        If YearlyQuantityBox.Text.IndexOf(ResourceStrings.LookupString(22237)) > 0 Then
            MsgBox(ResourceStrings.LookupString(237301), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            YearlyQuantityBox.Focus()
            Exit Sub
        End If
        If Not blnZahl Then
            MsgBox(ResourceStrings.LookupString(237262), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            YearlyQuantityBox.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Items are removed only after the loop, because removing them from the collection inside For
    ''' Each would throw. RemoveHandler before AddHandler keeps a reused item from getting the
    ''' handler twice.
    ''' </summary>
    Private Sub Kontextmenü_ContextMenuCreated(ByVal sender As Object, ByVal e As C1.Win.C1SpellChecker.ContextMenuEventArgs) Handles SpellCheck.ContextMenuCreated
        Dim removeItem As New List(Of ToolStripMenuItem)
        For Each item As Object In e.Menu.Items
            If item.GetType = GetType(ToolStripMenuItem) Then
                Dim menuItm As ToolStripMenuItem = CType(item, ToolStripMenuItem)
                If menuItm.Name = "Spelling" Or menuItm.Name = "Ignore" Then
                    removeItem.Add(menuItm)
                End If
                RemoveHandler menuItm.Click, AddressOf IgnoreSpellingClicked
                AddHandler menuItm.Click, AddressOf IgnoreSpellingClicked

            End If
        Next
        For Each itmRemove As ToolStripMenuItem In removeItem
            e.Menu.Items.Remove(itmRemove)
        Next
    End Sub
    ''' <summary>
    ''' Handles the comment box unless SpellKontextMenü_ItemClicked has already handled this click.
    ''' In either case it clears the skip flag for the next click.
    ''' </summary>
    Private Sub IgnoreSpellingClicked(sender As Object, e As EventArgs)
        Dim itm As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        If Not KontextmenüItemClick Then
            If KontextmenüBehandlung(CommentBox, itm.Text) Then
                KontextMenuBehandlung = True
            End If
        End If
        KontextmenüItemClick = False
    End Sub
    ''' <summary>
    ''' Searches nested controls for the menu's source control by name and casts it to TextBox, so a
    ''' match must exist and be a TextBox.
    ''' </summary>
    Private Sub SpellKontextMenü_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles SpellContextMenu.ItemClicked
        If KontextMenuBehandlung Then
            Dim strControlName As String = CType(sender, ContextMenuStrip).SourceControl.Name
            Dim ctlArray As Control() = Me.Controls.Find(strControlName, True)
            Dim tbox As TextBox = CType(ctlArray(0), TextBox)
            KontextmenüBehandlung(tbox, e.ClickedItem.Text)
            KontextmenüItemClick = True
        End If
        KontextMenuBehandlung = False
    End Sub

    ''' <summary>
    ''' Shows a notice, then passes a looked-up string to clsIpv.startIpv.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles FirstInfoLink.LinkClicked
        MsgBox("Öffnet über das Internet: Wissensdokumente", MsgBoxStyle.OkOnly, "Nicht im Intranet")
        clsIpv.startIpv(ResourceStrings.LookupString(240927), False)
    End Sub
    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles SecondInfoLink.LinkClicked
        clsIpv.startIpv(ResourceStrings.LookupString(237161), False)
    End Sub

    ''' <summary>
    ''' The unit is checked only when the quantity is a non-zero number: "0", "abc" or an empty box
    ''' skip the check, while "5" runs it unless it already ran once.
    ''' </summary>
    Private Sub txtEinheitArbeitsplatz_Leave(sender As Object, e As EventArgs) Handles WorkplaceUnitBox.Leave
        Dim blnLeer As Boolean
        Dim dblWert As Double
        If QuantityBox.Text.ToString = "" Then
            blnLeer = True
        Else
            blnLeer = Not Double.TryParse(QuantityBox.Text, dblWert) OrElse dblWert = 0
        End If

        If blnLeer Then
            Exit Sub
        End If
        If Not blnPrüfungMenge Then
            Call NamePrüfung(WorkplaceUnitBox)
        End If
    End Sub
    ''' <summary>
    ''' Same rule as the workplace unit, using the yearly quantity.
    ''' </summary>
    Private Sub txtEinheitJahrVerb_Leave(sender As Object, e As EventArgs) Handles YearlyUnitBox.Leave
        Dim blnLeer As Boolean
        Dim dblWert As Double
        If YearlyQuantityBox.Text.ToString = "" Then
            blnLeer = True
        Else
            blnLeer = Not Double.TryParse(YearlyQuantityBox.Text, dblWert) OrElse dblWert = 0
        End If

        If blnLeer Then
            Exit Sub
        End If
        If Not blnPrüfungZufuhr Then
            Call NamePrüfung(YearlyUnitBox)
        End If
    End Sub
    ''' <summary>
    ''' The comment box height is scaled; for example, a factor of 1.25 gives 78.75, which is
    ''' converted to an integer height.
    ''' </summary>
    Private Sub frmGefahrstoffMenge_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim FocusOK As Boolean
        FocusOK = SubstanceNameBox.Focus
        CommentBox.Height = 63 * DatabaseUpdater.UiScale
    End Sub
    Private Sub Me_Name_mit_Sonderzeichen(ByVal sender As Object, ByVal e As System.EventArgs) Handles SubstanceNameBox.Leave
        Call NamemitSonderzeichen(SubstanceNameBox, False, True)
    End Sub
    ''' <summary>
    ''' Compares the box text with the stored unit (column VMEE, or VRBMenge for the box named
    ''' txtEinheitJahrVerb) of each row for this substance and unit. The first row that differs
    ''' triggers one question and ends the loop. On Yes the stored value replaces the box text, and
    ''' the function returns True so the caller stops closing. With no rows, or no differing row, it
    ''' returns False without asking. Errors are reported and the current result is returned.
    ''' </summary>
    Private Function NamePrüfung(e As TextBox) As Boolean
        Dim Spelte As String = "VMEE"
        Dim NameDB As Boolean = False
        Dim i As Integer = 0
        Dim DtDbU As New DBDaten(AppGlobals.FDB)
        Dim DtDbUText As String = ""
        If e.Name = "txtEinheitJahrVerb" Then Spelte = "VRBMenge"
        Try
            DtDbU.HoleDaten(ResourceStrings.LookupString(237120) & CInt(ObjID) & ResourceStrings.LookupString(237485) & UorgZugeordnet, True, False)
            For Each row As DataRow In DtDbU.Tabelle.Rows
                If row(Spelte).ToString <> e.Text Then
                    If e.Name = "txtEinheitArbeitsplatz" Then
                        blnPrüfungMenge = True
                    Else
                        blnPrüfungZufuhr = True
                    End If

                    Select Case MsgBox(ResourceStrings.LookupString(237469) & Me.SubstanceNameBox.Text & ResourceStrings.LookupString(237442) & row(Spelte).ToString & ResourceStrings.LookupString(237536), MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299))
                        Case MsgBoxResult.Yes
                            NameDB = True
                            DtDbUText = row(Spelte).ToString
                        Case MsgBoxResult.No
                    End Select
                    Exit For
                End If

            Next

            If NameDB = True Then
                If e.Name = "txtEinheitArbeitsplatz" Then
                    WorkplaceUnitBox.Text = DtDbUText
                    WorkplaceUnitBox.Focus()

                Else
                    YearlyUnitBox.Text = DtDbUText
                    YearlyUnitBox.Focus()
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return NameDB
    End Function
End Class
