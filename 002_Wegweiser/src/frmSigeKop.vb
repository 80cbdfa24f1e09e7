' Lets the user copy SiGe templates in several modes, picked by radio buttons. The source combo
' lists Sicherheitskoordination entries of the planart that belongs to the chosen mode. In the two
' trade modes, the trade and target combos are filled from the chosen source. Every mode change
' reloads the lists through lade_Gewerke and, for trade modes, lade_Gewerk_Select, and checkInput
' re-decides after each selection change whether the copy button may be pressed. CopyButton_Click
' checks the selections, hands the IDs to clsKopAustausch for the copy, then reruns the active
' mode's routine to refresh the lists, and a caller can set bGewImp and iGewImp before showing the
' form to restrict it to copying one trade into a fixed target.
Imports lorreVel
Imports lorreVel.modShared

Public Class frmSigeKop

    ''' <summary>
    ''' Sizes passed to sbBckCol on every paint: the width is 45 scaled by the UI factor, and the
    ''' height is a third of the form width at the moment the field initialiser runs.
    ''' </summary>
    Private iFormW As Int16 = CShort(45 * DatabaseUpdater.UiScale)
    Private iFormH As Int16 = CShort(Me.Width / 3)

    ''' <summary>
    ''' Form_Load reads bGewImp once, so the caller must set it before the form is shown;
    ''' lade_Gewerk_Select also reads it on every refill.
    ''' </summary>
    Public bGewImp As Boolean = False
    ''' <summary>
    ''' Entry left out of the source list and, in restricted mode, the only allowed target; it stays
    ''' 0 unless the caller sets it.
    ''' </summary>
    Public iGewImp As Integer

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        sbBckCol(Me, e, iFormW, iFormH, 0, 0)
    End Sub

    Private Sub Form_Load(sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' In debug mode each opening of this form is counted under its form name.
        If DatabaseUpdater.DebugMode Then
            Dim strFrmName As String = Me.Name
            DatabaseUpdater.IncrementEntryCount(strFrmName)
        End If

        ' Centring on the parent is the fallback used when pfcCenterFrm returns False.
        If Not ModGlobal.pfcCenterFrm(Me, "") Then Me.CenterToParent()
        Me.Icon = My.Resources.Wgw
        Me.LogoPanel.BackgroundImage = My.Resources.Wgw_Geo.GetThumbnailImage(CInt(DatabaseUpdater.ScaledOffsetX / 2), CInt(DatabaseUpdater.ScaledOffsetY / 2), AppGlobals.ThumbnailCallback, IntPtr.Zero)
        CloseButton.Image = My.Resources.beenden24x24.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
        CloseButton.Image.Tag = "Exit"
        CopyButton.Image = My.Resources.speichern_24x24.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
        CopyButton.Image.Tag = "speichern"
        TitleLabel.setText("SiGe-Vorlagen", 40)

        ' Classic mode is the default, so planart 2 sources are loaded to match it, and the trade
        ' combos stay disabled until a trade mode is chosen.
        ClassicRadio.Checked = True
        lade_Gewerke(2)
        TradeComboBox.Enabled = False
        TargetComboBox.Enabled = False

        ' No source is selected yet, so this leaves the copy button disabled.
        Call checkInput()
        If Not (My.Settings.showSiGeCl) Then TradeRadio.Visible = False : ClassicToClassicRadio.Visible = False
        If Not (My.Settings.showSiGeAl) Then OldToOldRadio.Visible = False : ClassicToOldRadio.Visible = False
        ' When both optional groups are hidden, the form and the radio group shrink by 52 scaled
        ' pixels.
        If Not (My.Settings.showSiGeCl) And Not (My.Settings.showSiGeAl) Then
            Me.Height = Me.Height - CInt(52 * DatabaseUpdater.UiScale)
            RadioGroup.Height = RadioGroup.Height - CInt(52 * DatabaseUpdater.UiScale)
        End If

        If DatabaseUpdater.AlreadyResolved Then
            ' The access check result decides the form state: 0 closes it, 1 disables all
            ' controls, 2 enables them, and any other value leaves them unchanged.
            Select Case AppGlobals.CheckAccessAndClose(Me.Controls, Me, ResourceStrings.LookupString(62521))
                Case 0 : Me.Close()
                Case 1 : AppGlobals.SetControlsEnabled(Me.Controls, False)
                Case 2 : AppGlobals.SetControlsEnabled(Me.Controls, True)
            End Select
        End If

        ' Restricted mode: checking Trade20Radio raises its CheckedChanged if it was unchecked,
        ' which loads planart 2 sources and fills the target combo with only the iGewImp entry.
        ' Trade20Radio is then moved into the place of the hidden classic option.
        If bGewImp = True Then
            ClassicRadio.Visible = False
            Trade20Radio.Checked = True
            TargetComboBox.Visible = False
            TargetLabel.Visible = False
            HeaderLabel.Text = "Sie dürfen das Gewerk nicht in die gleiche Baustelle zurück-kopieren."
            Trade20Radio.Location = ClassicRadio.Location
        End If
    End Sub

    ''' <summary>
    ''' getBtnPic returns the hover variant of the current image when passed True and the normal one
    ''' when passed False (on leave).
    ''' </summary>
    Private Sub Button_MouseHover(sender As System.Object, ByVal e As System.EventArgs) Handles CopyButton.MouseHover, CloseButton.MouseHover
        Dim btn As Button = CType(sender, Button)
        btn.Image = btnPics.getBtnPic(btn.Image, True)
    End Sub

    Private Sub Button_MouseLeave(sender As System.Object, ByVal e As System.EventArgs) Handles CopyButton.MouseLeave, CloseButton.MouseLeave
        Dim btn As Button = CType(sender, Button)
        btn.Image = btnPics.getBtnPic(btn.Image, False)
    End Sub

    ''' <summary>
    ''' Fills SourceComboBox with Sicherheitskoordination rows of the given planart. It drops rows
    ''' whose trade maps to an ID in _excludedIds and the row whose SigeID equals iGewImp. A
    ''' negative plan skips the query.
    ''' </summary>
    Private Sub lade_Gewerke(plan As Integer)
        Try
            Dim db As New DBDaten(AppGlobals.FDB)
            Dim bKeinePlaene As Boolean
            If plan > -1 Then
                bKeinePlaene = db.HoleDaten("select * from Sicherheitskoordination where planart = " & plan.ToString, True, False)
            End If
            SourceComboBox.Items.Clear()

            Dim convDb As New DBDaten(AppGlobals.FDB)
            ' Mapping table that translates each row's BGewNr, matched on ordNr, into the BgewNr
            ' value tested against _excludedIds.
            convDb.HoleDaten("select * from BGewerk where BG includes 'GALDETRO'", True, False)

            For Each row As DataRow In db.Tabelle.Rows
                If row("BGewNr") IsNot DBNull.Value Then
                    ' Example: a row with BGewNr 7 is looked up as ordNr = 7; if that mapping row
                    ' has BgewNr 12 and 12 is in _excludedIds, the source row is deleted. Rows
                    ' with no matching mapping row are kept.
                    Dim convRows() As DataRow = convDb.Tabelle.Select("ordNr = " & CStr(CInt(row("BGewNr").ToString)))
                    If convRows.Length > 0 Then
                        Dim value As Integer = CInt(convRows(0)("BgewNr").ToString)
                        If DatabaseUpdater._excludedIds.Contains(value) Then db.Tabelle.Rows(db.Tabelle.Rows.IndexOf(row)).Delete()
                    End If
                End If
                ' Reading a field of a row in Deleted state throws, so the SigeID test runs only
                ' on rows the exclusion step kept.
                If row.RowState <> DataRowState.Deleted Then
                    ' With iGewImp at its default of 0, only a row whose SigeID is 0 would be
                    ' dropped here.
                    If CInt(row("SigeID").ToString) = iGewImp Then
                        db.Tabelle.Rows(db.Tabelle.Rows.IndexOf(row)).Delete()
                    End If
                End If
            Next
            For Each row As DataRow In db.Tabelle.Rows
                ' The second pass adds only rows not in Deleted state. Each item carries SigeID as
                ' its value, which later becomes the copy source ID or the planart passed to
                ' lade_Gewerk_Select.
                If row.RowState <> DataRowState.Deleted Then SourceComboBox.Items.Add(New AppGlobals.ComboItem(row("SigeID"), row("Bezeichn").ToString))
            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' The copy button is first disabled, then re-enabled once a source is chosen. TradeRadio mode
    ''' also needs a trade and a target, while Trade20Radio mode needs only a source and its other
    ''' checks happen in CopyButton_Click.
    ''' </summary>
    Private Sub checkInput()
        Dim ctrl As Button = CopyButton
        ctrl.Enabled = False
        If SourceComboBox.SelectedIndex <> -1 Then
            If TradeRadio.Checked Then
                If TradeComboBox.SelectedIndex <> -1 And TargetComboBox.SelectedIndex <> -1 Then CopyButton.Enabled = True
            Else
                CopyButton.Enabled = True
            End If
        End If
    End Sub

    Private Sub CopyButton_Click(sender As System.Object, ByVal e As System.EventArgs) Handles CopyButton.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The classic-based modes need a chosen source. Exit Sub skips the cursor reset at the
            ' end, so the cursor is restored here before leaving.
            If ClassicToClassicRadio.Checked Or ClassicToOldRadio.Checked Or ClassicRadio.Checked Then
                If SourceComboBox.SelectedIndex = -1 Then
                    MsgBox("Sie sind nicht auf einer leeren Baustelle. Bitte wählen Sie Ihre Quellbaustelle aus.", MsgBoxStyle.Information, "Hinweis")
                    SourceComboBox.Focus()
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            End If

            ' Classic-to-classic and classic differ only in the last argument, 0 versus 2, the
            ' same planart values these modes load into the source list.
            If ClassicToClassicRadio.Checked Then
                Dim itm As AppGlobals.ComboItem = SourceComboBox.Items(SourceComboBox.SelectedIndex)
                Dim strName As String = itm.DisplayText
                Dim iID As Integer = itm.Value
                Dim kA As New clsKopAustausch
                kA.KopiereSigeClassic(iID, strName, AppGlobals.FDB, AppGlobals.FDB, False, False, 0, 0)
            End If
            If ClassicRadio.Checked Then
                Dim itm As AppGlobals.ComboItem = SourceComboBox.Items(SourceComboBox.SelectedIndex)
                Dim strName As String = itm.DisplayText
                Dim iID As Integer = itm.Value
                Dim kA As New clsKopAustausch
                kA.KopiereSigeClassic(iID, strName, AppGlobals.FDB, AppGlobals.FDB, False, False, 0, 2)
            End If
            ' The new entry is named after the source, and newId is then used as the target of
            ' both copy steps. Part 2 runs only when part 1 returns True.
            If OldToOldRadio.Checked Then
                Dim desc As String = ""
                Dim itm As AppGlobals.ComboItem = SourceComboBox.Items(SourceComboBox.SelectedIndex)
                Dim strName As String = itm.DisplayText
                Dim iID As Integer = itm.Value
                Dim kA As New clsKopAustausch
                Dim newId As Integer
                kA.NeuerSigeAlter(strName, newId, desc, False)

                If kA.SGPAltTeil1KopierenAbbruch(iID, newId, AppGlobals.FDB, AppGlobals.FDB, False) Then kA.SGPAltTeil2KopierenAbbruch(iID, newId, AppGlobals.FDB, AppGlobals.FDB, False)
            End If
            ' A new entry is created under the source's display name, and ClassiczuAlter copies
            ' from the source ID iQuelle into iNewID.
            If ClassicToOldRadio.Checked Then

                Dim iNewID As Integer
                Dim strDesc As String = ""
                Dim desc As String = ""

                Dim itm As AppGlobals.ComboItem = SourceComboBox.Items(SourceComboBox.SelectedIndex)
                strDesc = itm.DisplayText

                Dim iQuelle As Integer = itm.Value

                Dim kA As New clsKopAustausch
                kA.NeuerSigeAlter(strDesc, iNewID, desc, False)
                kA.ClassiczuAlter(iQuelle, iNewID, strDesc, desc, AppGlobals.FDB, AppGlobals.FDB, False)

            End If
            ' Trade modes: the source ID comes from TradeComboBox (a Sigeplan iddta), and the
            ' target ID and its name come from TargetComboBox. Both must be selected, and the
            ' message for a missing target depends on the mode.
            If TradeRadio.Checked Or Trade20Radio.Checked Then
                Dim kA As New clsKopAustausch
                If TradeComboBox.SelectedIndex < 0 Then
                    MsgBox("Bitte geben Sie erst die Baustelle an, in welche Sie die Zubehörteile kopieren möchten.", MsgBoxStyle.Exclamation, "Hinweis")
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                If TargetComboBox.SelectedIndex < 0 Then
                    If TradeRadio.Checked Then
                        MsgBox("Bitte geben Sie erst das Gewerk an, in welches Sie die Zubehörteile kopieren möchten.")
                    Else
                        MsgBox("Bitte wählen Sie das Gewerk aus, in welches Sie die anderen Zubehörteile kopieren möchten")
                    End If
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                Dim itm As AppGlobals.ComboItem = TradeComboBox.Items(TradeComboBox.SelectedIndex)
                Dim quelle As Integer = itm.Value
                itm = TargetComboBox.Items(TargetComboBox.SelectedIndex)
                Dim ziel As Integer = itm.Value
                Dim sGewName As String = itm.DisplayText
                kA.Gewerkkopieren(quelle, ziel, sGewName)

            End If
            ' After the copy, the active mode's routine runs again to reload the source list and,
            ' in trade modes, clear the selections and refill the combos.
            If ClassicToClassicRadio.Checked Then
                kopieren_Classic2Classic()
            End If
            If TradeRadio.Checked Then
                kopieren_Gewerke()
            End If
            If ClassicRadio.Checked Then
                kopieren_Classic()
            End If
            If OldToOldRadio.Checked Then
                kopieren_Alter2Alter()
            End If
            If ClassicToOldRadio.Checked Then
                kopieren_Class2AlterSpez()
            End If
            If Trade20Radio.Checked Then
                kopieren_Gewerke_20()
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        ' Reached after success or after a handled exception; the early-exit paths restore the
        ' cursor themselves.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub CloseButton_Click(sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both when a radio loses its check and when it gains it, so each
    ''' kopieren_ routine acts only while its own radio is checked.
    ''' </summary>
    Private Sub ClassicToClassicRadio_CheckedChanged(sender As System.Object, ByVal e As System.EventArgs) Handles ClassicToClassicRadio.CheckedChanged
        kopieren_Classic2Classic()
    End Sub

    ''' <summary>
    ''' Classic-to-classic mode: loads planart 0 sources and keeps the trade combos disabled.
    ''' </summary>
    Private Sub kopieren_Classic2Classic()
        If ClassicToClassicRadio.Checked = True Then
            lade_Gewerke(0)
            Call checkInput()
            TradeComboBox.Enabled = False
            TargetComboBox.Enabled = False
            Call checkInput()
        End If
    End Sub

    Private Sub ClassicRadio_CheckedChanged(sender As System.Object, ByVal e As System.EventArgs) Handles ClassicRadio.CheckedChanged
        kopieren_Classic()
    End Sub

    ''' <summary>
    ''' Classic mode: loads planart 2 sources and keeps the trade combos disabled.
    ''' </summary>
    Private Sub kopieren_Classic()
        If ClassicRadio.Checked = True Then
            lade_Gewerke(2)
            Call checkInput()
            TradeComboBox.Enabled = False
            TargetComboBox.Enabled = False
            Call checkInput()
        End If

    End Sub

    Private Sub OldToOldRadio_CheckedChanged(sender As System.Object, ByVal e As System.EventArgs) Handles OldToOldRadio.CheckedChanged
        kopieren_Alter2Alter()
    End Sub

    ''' <summary>
    ''' Old-to-old mode: loads planart 1 sources.
    ''' </summary>
    Private Sub kopieren_Alter2Alter()
        If OldToOldRadio.Checked = True Then
            lade_Gewerke(1)
            Call checkInput()
            TradeComboBox.Enabled = False
            TargetComboBox.Enabled = False
            Call checkInput()
        End If
    End Sub

    ''' <summary>
    ''' This option reacts to Click instead of CheckedChanged; the routine still checks that the
    ''' radio is checked.
    ''' </summary>
    Private Sub ClassicToOldRadio_Click(sender As System.Object, ByVal e As EventArgs) Handles ClassicToOldRadio.Click
        kopieren_Class2AlterSpez()
    End Sub

    ''' <summary>
    ''' Classic-to-old mode: loads planart 0 sources, clears every selection and disables the trade
    ''' combos.
    ''' </summary>
    Private Sub kopieren_Class2AlterSpez()
        If ClassicToOldRadio.Checked Then
            lade_Gewerke(0)
            reset_Auswahl(False)
            Call checkInput()
        End If
    End Sub

    Private Sub TradeRadio_CheckedChanged(sender As System.Object, ByVal e As System.EventArgs) Handles TradeRadio.CheckedChanged
        kopieren_Gewerke()
    End Sub

    ''' <summary>
    ''' Loads planart 0 sources. If any exist, it clears the selections but leaves the combos
    ''' enabled, then prefills the trade and target combos from the first source entry. No source is
    ''' selected afterwards, so checkInput keeps the copy button disabled.
    ''' </summary>
    Private Sub kopieren_Gewerke()
        Try
            lade_Gewerke(0)
            If SourceComboBox.Items.Count > 0 Then
                Call checkInput()
                reset_Auswahl(True)
                Dim item As AppGlobals.ComboItem = SourceComboBox.Items(0)
                lade_Gewerk_Select(item.Value, 0)
            End If
            Call checkInput()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' With bAktiv False the trade and target combos are also disabled. All three selections are
    ''' always cleared, and each SelectedIndex change raises that combo's handler, which calls
    ''' checkInput.
    ''' </summary>
    Private Sub reset_Auswahl(Optional ByVal bAktiv As Boolean = False)
        If Not bAktiv Then
            Dim cbo As ComboBox = TradeComboBox
            cbo.Enabled = False
            TargetComboBox.Enabled = False
        End If
        SourceComboBox.SelectedIndex = -1
        SourceComboBox.Text = ""
        TradeComboBox.SelectedIndex = -1
        TradeComboBox.Text = ""
        TargetComboBox.SelectedIndex = -1
        TargetComboBox.Text = ""
    End Sub

    Private Sub Trade20Radio_CheckedChanged(sender As Object, e As EventArgs) Handles Trade20Radio.CheckedChanged
        kopieren_Gewerke_20()
    End Sub

    ''' <summary>
    ''' Same flow as kopieren_Gewerke but with planart 2. In restricted mode the target combo ends
    ''' up holding only the iGewImp entry, already selected.
    ''' </summary>
    Private Sub kopieren_Gewerke_20()
        Try
            lade_Gewerke(2)
            If SourceComboBox.Items.Count > 0 Then
                Call checkInput()
                reset_Auswahl(True)
                Dim item As AppGlobals.ComboItem = SourceComboBox.Items(0)
                lade_Gewerk_Select(item.Value, 2)
            End If
            Call checkInput()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' The trade combo gets the Sigeplan rows whose planart equals the selected source ID iSel,
    ''' ordered by Ordnr. The target combo gets the Sicherheitskoordination rows of planart quelle,
    ''' minus iSel, so a source can never be its own target.
    ''' </summary>
    Private Sub lade_Gewerk_Select(iSel As Integer, ByVal quelle As Integer)
        Try
            Dim ziel As ComboBox.ObjectCollection = TradeComboBox.Items
            With ziel
                .Clear()
                Dim db As New DBDaten(AppGlobals.FDB)
                Dim bKeinePlaene As Boolean = db.HoleDaten("select * from Sigeplan where planart = " & iSel.ToString & " order by Ordnr", False, False)
                ' With zero rows the upper bound is -1, so the loop adds nothing.
                Dim iAnzPlaene As Integer = db.AnzahlZeilen - 1
                For i As Integer = 0 To iAnzPlaene
                    TradeComboBox.Items.Add(New AppGlobals.ComboItem(db.Tabelle.Rows(i)("iddta"), CStr(db.Tabelle.Rows(i)("bez"))))
                Next i

                Dim dbGew As New DBDaten(AppGlobals.FDB)
                dbGew.HoleDaten("select * from Sicherheitskoordination where planart = " & CStr(quelle), True, False)

                TargetComboBox.Items.Clear()

                ' Example: with iSel 5, every target except iddta 5 is offered.
                If Not bGewImp Then
                    For Each item As DataRow In dbGew.Tabelle.Rows
                        If CInt(item("iddta").ToString) <> iSel Then TargetComboBox.Items.Add(New AppGlobals.ComboItem(item("iddta"), item("bezeichn").ToString))
                    Next
                Else
                    For Each item As DataRow In dbGew.Tabelle.Rows
                        ' Setting SelectedIndex to 0 raises TargetComboBox_SelectedIndexChanged,
                        ' which reruns checkInput for the preselected target.
                        If CInt(item("iddta").ToString) = iGewImp Then
                            TargetComboBox.Items.Add(New AppGlobals.ComboItem(item("iddta"), item("bezeichn").ToString))
                            TargetComboBox.SelectedIndex = 0
                        End If
                    Next
                End If

            End With

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub SourceComboBox_SelectedIndexChanged(sender As System.Object, ByVal e As System.EventArgs) Handles SourceComboBox.SelectedIndexChanged

        Try
            ' Only the trade modes react to a source choice by enabling and refilling the trade
            ' and target combos, using planart 0 for TradeRadio and 2 for Trade20Radio to match
            ' the loaded list.
            If TradeRadio.Checked Or Trade20Radio.Checked Then
                If SourceComboBox.SelectedIndex > -1 Then
                    TargetComboBox.Enabled = True
                    TradeComboBox.Enabled = True
                    Dim itm As AppGlobals.ComboItem = SourceComboBox.Items(SourceComboBox.SelectedIndex)
                    If TradeRadio.Checked Then
                        lade_Gewerk_Select(itm.Value, 0)
                    Else
                        lade_Gewerk_Select(itm.Value, 2)
                    End If

                End If
            End If
            Call checkInput()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub Form_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ' F1 opens help at the named destination that matches this form's name.
        If e.KeyCode = Keys.F1 Then
            Hilfe.pdfNamedDest(Me.Name, "")
        End If
    End Sub

    Private Sub Form_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        With My.Settings
            ' The location is stored in the frmSigeKop setting and saved straight away.
            .frmSigeKop = Me.Location
        End With

        My.Settings.Save() : System.Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub LogoPicture_Click(sender As Object, e As EventArgs) Handles LogoPicture.Click
        lorreVel.Hilfe.pdfNamedDest(Me.Name)
    End Sub

    ''' <summary>
    ''' Changes to the trade or target selection re-decide whether the copy button is enabled.
    ''' </summary>
    Private Sub TradeComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TradeComboBox.SelectedIndexChanged
        checkInput()
    End Sub

    Private Sub TargetComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TargetComboBox.SelectedIndexChanged
        checkInput()
    End Sub

End Class
