' Edits one examination record of the AMV table in one of two modes chosen by bVorsorge before the
' form is shown: the preventive-care mode, or the alternative mode that hides the type radios,
' check boxes and links and moves the lower controls up by iOffset. Load checks the access level
' and the record's existence and takes a record lock, whose result can make the form read-only
' through fft; UpdateForm then loads the row into the controls, fills the owner grid via FülleSO
' and enables or disables everything. Edits set ActionButtonPanel.HasChanged only while
' bolStatusinit is False, so the form's own loading never counts as a change. Speichern validates
' and writes back, and locks a newly created record. IndexChanged moves the lock from the old
' record to the newly selected one. FormClosing releases the lock and stores the form height, and
' the report and document buttons work from the current control values.
Imports System.ComponentModel
Imports C1.Win.C1SpellChecker
Public Class frmAmvUntersuchung
    ''' <summary>
    ''' Key of the edited record as a numeric string, or Nothing for a new record; it is set by the
    ''' caller before Load, converted with CInt throughout, and filled by Speichern after a first
    ''' save.
    ''' </summary>
    Public ObjID As String = Nothing
    Public ObjAction As Integer
    ''' <summary>
    ''' True while the form itself fills controls; the change handlers check it so that loading
    ''' neither marks the form as changed nor refills the grid.
    ''' </summary>
    Private bolStatusinit As Boolean
    ''' <summary>
    ''' Outcome of the last Speichern call; Schliessen, the report, document and navigation paths
    ''' stop when it is False. It starts True so that closing without edits succeeds.
    ''' </summary>
    Private bolOK As Boolean = True
    ''' <summary>
    ''' Access level from AppGlobals.GetAccessRight: 0 closes the form, values below 2 force
    ''' read-only, and the value is passed to every lock request.
    ''' </summary>
    Private niveau As Integer = 2
    ''' <summary>
    ''' Effective edit level: below 2 UpdateForm disables all controls and drag-and-drop is refused.
    ''' It drops to 1 on a red lock, on Ampel value 3 or when niveau is below 2.
    ''' </summary>
    Private fft As Integer = 2
    Private prmst As DatabaseMaintenance.LockResult = DatabaseMaintenance.LockResult.AmpelGruen
    ''' <summary>
    ''' Set True in UpdateForm when the stored month count is above 36.
    ''' </summary>
    Private bolNachuntersuchung As Boolean = False
    ''' <summary>
    ''' Holds the table of the current record; UpdateForm loads it and Speichern writes its row 0
    ''' back.
    ''' </summary>
    Private dba As New lorreVel.DBDaten(AppGlobals.FDB)
    ''' <summary>
    ''' Navigation combo index of the current record, restored when switching to another record is
    ''' cancelled.
    ''' </summary>
    Private iVIDindex As Integer
    ''' <summary>
    ''' Short code as last loaded, so Speichern runs the duplicate check only for new records or a
    ''' changed code.
    ''' </summary>
    Private AMVBez_Old As String = ""
    ''' <summary>
    ''' Last entered of FeaturesBox and OtherBox; Kontexmenü_click applies spellchecker menu
    ''' commands to it, and it stays Nothing until one of them is entered.
    ''' </summary>
    Private frmhatfokus As TextBox
    ''' <summary>
    ''' Set when Kontexmenü_click has handled a menu item, so the ItemClicked handler skips that
    ''' item; it is reset there after every click.
    ''' </summary>
    Private bKontextMenu As Boolean = False

    ''' <summary>
    ''' Mode switch that must be set before Load; it selects titles, rights key, help targets,
    ''' report texts and lock usage key.
    ''' </summary>
    Public bVorsorge As Boolean

    ''' <summary>
    ''' Vertical distance the alternative layout is shortened by. CInt rounds the scale first:
    ''' UiScale 1.25 gives 80, 1.5 gives 160.
    ''' </summary>
    Private iOffset As Integer = (80 * CInt(DatabaseUpdater.UiScale))
    Private iLastHeight As Integer = 0


    Private Sub frmAmvUntersuchung_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.Font = lorreVel.modShared.gFntStd
            Me.DetailLabel.Font = lorreVel.modShared.gFntStdBld
            ' The preventive mode checks rights under the form name, the alternative mode under a
            ' fixed key.
            If bVorsorge Then
                niveau = AppGlobals.GetAccessRight(Me.Name)
            Else
                niveau = AppGlobals.GetAccessRight("frmAmvUntergrand")
                ' The alternative mode gets a minimum height of 484 scaled pixels.
                Me.MinimumSize = New Size(Me.MinimumSize.Width, CInt(484 * DatabaseUpdater.UiScale))
            End If
            ' Without any right the user is told so and the form is asked to close.
            If niveau = 0 Then
                MsgBox("Keine Berechtigung für diesen Bereich", MsgBoxStyle.OkOnly, "Berechtigung")
                Me.Close()
            End If

            ' For an existing record: confirm it exists, pick the lock usage key for the mode and
            ' acquire the lock.
            If ObjID <> Nothing Then
                Dim strVerwendung As String
                If bVorsorge Then
                    ' A False result is treated as the record being absent: a message, close and
                    ' no further loading.
                    If Not DatabaseMaintenance.HasExistingLock(AppGlobals.tbAmvUntersuchung, AppGlobals.clAmvUntersId, ObjID) Then
                        MsgBox("Mitarbeiterobjekt nicht vorhanden", MsgBoxStyle.Information, AppGlobals.csHinweisTitel)
                        Me.Close()
                        Exit Sub
                    End If
                    strVerwendung = AppGlobals.VRBRWSCHL
                Else
                    If Not DatabaseMaintenance.HasExistingLock(AppGlobals.tbAmvUntersuchung, AppGlobals.clAmvUntersId, ObjID) Then
                        MsgBox("Arbeitsmittel / Tätigkeit nicht vorhanden", MsgBoxStyle.Information, AppGlobals.csHinweisTitel)
                        Me.Close()
                        Exit Sub
                    End If
                    strVerwendung = AppGlobals.VRBRV2a
                End If
                ' The lock result drives the form: Abbruch closes it, AmpelRot leaves it open but
                ' read-only.
                prmst = DatabaseMaintenance.AcquireRecordLock(AppGlobals.tbAmvUntersuchung, AppGlobals.clAmvUntersId, CInt(ObjID), strVerwendung, niveau, True)
                If prmst = DatabaseMaintenance.LockResult.Abbruch Then
                    Me.Close()
                    Exit Sub
                End If
                If prmst = DatabaseMaintenance.LockResult.AmpelRot Then fft = 1
            End If

            ' A low access level makes the form read-only regardless of the lock.
            If niveau < 2 Then
                fft = 1
            End If

            Me.offTop = CShort(55 * DatabaseUpdater.UiScale)


            Me.Panel1.BackgroundImage = My.Resources.vwi.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)


            Me.DocumentsButton.Image = My.Resources.vts.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            Me.DocumentsButton.Image.Tag = AppGlobals.BtnText_Drucken
            Me.ReportButton.Image = My.Resources.vtr.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            Me.ReportButton.Image.Tag = AppGlobals.BtnText_Bericht

            ' Either the navigation combo or the plain title label is shown, never both.
            Me.JvCboNavII1.Visible = DatabaseUpdater.ShowNavigation
            Me.JvLblTtl1.Visible = Not DatabaseUpdater.ShowNavigation

            ' The report design button only appears when SkipRegistryCheck is set.
            Me.DesignButton.Visible = DatabaseUpdater.SkipRegistryCheck

            ' Guards the change handlers while the layout and data are set up below.
            Me.bolStatusinit = True
            ' The stored height is always the full-layout height; the alternative branch subtracts
            ' iOffset again further down.
            If My.Settings.frmAmvUntersuchungHgt <> 0 Then Me.Height = My.Settings.frmAmvUntersuchungHgt  'Faktor wird schon im Save eingerechnet
            If bVorsorge Then
                If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(Me.Name & "VS")
                Me.Text = "Arbeitsmedizinisches Vorsorge Verzeichnis (AMV)"
                Me.SubsequentCheck.Text = "Untersuchung bis Wunsch"

                Me.TypeLabel.Visible = True
                Me.MandatoryRadio.Visible = True
                Me.OfferRadio.Visible = True
                Me.WishRadio.Visible = True

                ' Enforces a minimum of 484 plus iOffset, for example 564 with an offset of 80.
                If Me.Height < (484 + iOffset) Then Me.Height = 484 + iOffset

            Else


                If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(Me.Name & "UG")
                Me.Text = "Untersuchungsgrand G"
                Me.InitialExamCheck.Text = "Nachuntersuchung"
                Me.FollowUpCheck.Text = "Nachuntersuchung   bei Fortbestehen der Gefahr"
                ' Moves MonthsBox 32 scaled pixels right to make room for the longer check box
                ' text.
                Me.MonthsBox.Location = New Point(Me.MonthsBox.Location.X + CInt(32 * DatabaseUpdater.UiScale), Me.MonthsBox.Location.Y)

                Me.TypeLabel.Visible = False
                Me.MandatoryRadio.Visible = False
                Me.OfferRadio.Visible = False
                Me.WishRadio.Visible = False
                Me.AfterCompletionCheck.Visible = False
                Me.SubsequentCheck.Visible = False
                Me.FirstLink.Visible = False
                Me.SecondLink.Visible = False
                Me.WorkMedicineLink.Visible = False

                ' Every control below the hidden section moves up by iOffset to close the gap.
                Me.FeaturesLabel.Location = New Point(FeaturesLabel.Location.X, FeaturesLabel.Location.Y - iOffset)
                Me.FeaturesBox.Location = New Point(FeaturesBox.Location.X, FeaturesBox.Location.Y - iOffset)

                Me.OtherLabel.Location = New Point(OtherLabel.Location.X, OtherLabel.Location.Y - iOffset)
                Me.OtherBox.Location = New Point(OtherBox.Location.X, OtherBox.Location.Y - iOffset)

                Me.OwnerLabel.Location = New Point(OwnerLabel.Location.X, OwnerLabel.Location.Y - iOffset)
                Me.OwnerLabel.Text = "Besitzer von Arbeitsmittel / Tätigkeit"

                Me.OwnerGrid.Location = New Point(OwnerGrid.Location.X, OwnerGrid.Location.Y - iOffset)

                Me.StatusCombo.Location = New Point(StatusCombo.Location.X, StatusCombo.Location.Y - iOffset)
                Me.StatusLabel.Location = New Point(StatusLabel.Location.X, StatusLabel.Location.Y - iOffset)

                ' With only the Top anchor the controls keep their size and place while the form
                ' height shrinks at the next step; otherwise the bottom-anchored ones would move
                ' or stretch by iOffset a second time.
                Me.OtherBox.Anchor = (AnchorStyles.Top)

                Me.OwnerGrid.Anchor = (AnchorStyles.Top)

                Me.StatusLabel.Anchor = (AnchorStyles.Top)

                Me.StatusCombo.Anchor = (AnchorStyles.Top)

                ' Shrinks the form by the same distance the controls were moved.
                Me.Height = Me.Height - iOffset

                ' Bottom anchors are restored after the shrink so later user resizing still
                ' stretches the grid and text box.
                Me.OtherBox.Anchor = (AnchorStyles.Bottom Or AnchorStyles.Top)

                Me.OwnerGrid.Anchor = (AnchorStyles.Bottom Or AnchorStyles.Top)

                Me.StatusLabel.Anchor = AnchorStyles.Bottom

                Me.StatusCombo.Anchor = AnchorStyles.Bottom

            End If

            ''------------------------------------------------------------------
            ''EventHandler Bedienungs Buttons
            ''------------------------------------------------------------------
            AddHandler ActionButtonPanel.SchliessenClick, AddressOf Schliessen
            ' The panel's AlteWerteSetzen event is wired to FormSchliessen, so it closes the form.
            AddHandler ActionButtonPanel.AlteWerteSetzen, AddressOf FormSchliessen

            ''------------------------------------------------------------------
            ''EventHandler jvCboNavii VerlaufTabelle
            ''------------------------------------------------------------------
            AddHandler JvCboNavII1.indexChanged, AddressOf IndexChanged


            ' Enter triggers the panel's OK button and Escape its close button.
            Me.AcceptButton = Me.ActionButtonPanel.btnOK
            Me.CancelButton = Me.ActionButtonPanel.btnClose

            ' Items are added in Zustand order because the code elsewhere uses SelectedIndex and
            ' Zustand values interchangeably, so the order must stay.
            Me.StatusCombo.Items.Add(New AppGlobals.ComboItem(DatabaseUpdater.Zustand.neu, "unbekannt"))
            Me.StatusCombo.Items.Add(New AppGlobals.ComboItem(DatabaseUpdater.Zustand.geplant, "geplant"))
            Me.StatusCombo.Items.Add(New AppGlobals.ComboItem(DatabaseUpdater.Zustand.aktuell, "aktuell"))
            Me.StatusCombo.Items.Add(New AppGlobals.ComboItem(DatabaseUpdater.Zustand.archiv, "archiv"))

            ' Defaults the status filter to planned; bolStatusinit keeps SelectedIndexChanged from
            ' refilling the grid here, UpdateForm does that.
            Me.StatusCombo.SelectedIndex = DatabaseUpdater.Zustand.geplant

            ''Aufbau Form
            Call UpdateForm()

            ' Runs after UpdateForm because it needs dba.Tabelle loaded to read the column
            ' lengths.
            DatabaseUpdater.ApplyMaxLengths(dba.Tabelle, Me.Controls)

            ' The month box is only usable while the follow-up check box is ticked.
            If Me.FollowUpCheck.Checked = False Then Me.MonthsBox.Enabled = False

            Me.bolStatusinit = False
            DatabaseUpdater.ControlHighlighter.InitializeGrid(Me.OwnerGrid)

            ' The spellchecker uses the shared main dictionary and a user dictionary file, both
            ' switched by the Rechtschreib setting.
            Me.Spellcheck.UserDictionary.FileName = DatabaseUpdater.ResultFilePath
            Me.Spellcheck.MainDictionary.FileName = System.Windows.Forms.Application.StartupPath & AppGlobals.rsnamMainDict
            Me.Spellcheck.UserDictionary.Enabled = My.Settings.Rechtschreib
            Me.Spellcheck.MainDictionary.Enabled = My.Settings.Rechtschreib

            DatabaseUpdater.ControlHighlighter.InitializeControlHandlers(Me.Controls, True)
        Catch ex As Exception
            ' Any failure during loading is reported through jvErr and the form stays open.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, AppGlobals.ErrText)
        End Try

    End Sub
    ''' <summary>
    ''' Colours the two mandatory fields when empty and copies the description into the title label,
    ''' cut to 40 characters.
    ''' </summary>
    Private Sub PrüfeFelder()
        If Me.DescriptionBox.Text = "" Then
            Me.DescriptionBox.BackColor = lorreVel.modShared.colMndFld
        Else
            Me.DescriptionBox.BackColor = Color.White
        End If

        If Me.ShortDescriptionBox.Text = "" Then
            Me.ShortDescriptionBox.BackColor = lorreVel.modShared.colMndFld
        Else
            Me.ShortDescriptionBox.BackColor = Color.White
        End If

        Me.JvLblTtl1.setText(Me.DescriptionBox.Text, 40)

    End Sub
    ''' <summary>
    ''' Loads either an empty new record or the row for ObjID into the controls, then refreshes the
    ''' grid, field colours, document button, navigation and enabled state; it is used by Load, by
    ''' navigation and for resetting.
    ''' </summary>
    Public Sub UpdateForm()
        Try
            Dim bvl As Boolean

            If ObjID = Nothing Then
                ' A new record still needs dba loaded with a table, so Speichern can create a row
                ' with the right columns.
                bvl = dba.HoleDaten(AppGlobals.dbAndCPPflege, True, False)

                ''Neuanlage
                If Me.bVorsorge Then
                    Me.Text = AppGlobals.vtf2a
                Else
                    Me.Text = "neues Arbeitsmittel / Tätigkeit (Untergrand G)"
                End If

                ' Clears every control and switches to view mode 2 for a new record.
                DatabaseUpdater.ClearControls(Me.Controls)
                AppGlobals.SetViewMode(2, Me)
            Else
                ' Set here as well because this path is also reached from navigation, not only
                ' from Load; the Finally block clears it.
                bolStatusinit = True

                ' ObjID is joined into the SQL as is, so it must be numeric.
                dba.HoleDaten(AppGlobals.dbselectstar + AppGlobals.tbAmvUntersuchung + AppGlobals.dbWhere + AppGlobals.clAmvUntersId + AppGlobals.dbEquals + ObjID, True, True)

                ' Only row 0 is used; the record's existence was checked before this call.
                DatabaseUpdater.LoadControlsFromRow(dba.Tabelle.Rows(0), Me.Controls)
                AMVBez_Old = ShortDescriptionBox.Text

                ' The stored Typ value selects one of the three radios; no radio is checked when
                ' it matches none.
                If Object.Equals(dba.Tabelle.Rows(0)("Typ"), AppGlobals.vfls) Then Me.MandatoryRadio.Checked = True
                If Object.Equals(dba.Tabelle.Rows(0)("Typ"), AppGlobals.vflf) Then Me.OfferRadio.Checked = True
                If Object.Equals(dba.Tabelle.Rows(0)("Typ"), AppGlobals.vflw) Then Me.WishRadio.Checked = True

                ' A month count that is not numeric leaves the flag unchanged.
                If IsNumeric(Me.MonthsBox.Text) Then If CInt(Me.MonthsBox.Text) > 36 Then bolNachuntersuchung = True

                ' The Ampel column sets the mode: 1 means editable view mode 2 with the normal
                ' title, 3 means view mode 0, read-only and a different title; other values leave
                ' the mode untouched.
                Select Case CShort(dba.Tabelle.Rows(0)(AppGlobals.clAmpel))
                    Case 1
                        AppGlobals.SetViewMode(2, Me)
                        If Me.bVorsorge Then
                            Me.Text = "Arbeitsmedizinisches Vorsorge Verzeichnis (AMV)"
                        Else
                            Me.Text = "Untersuchungsgrand G"
                        End If

                    Case 3
                        AppGlobals.SetViewMode(0, Me)
                        fft = 1
                        If Me.bVorsorge Then
                            Me.Text = AppGlobals.vtf2a4
                        Else
                            Me.Text = AppGlobals.vtf2a5
                        End If

                End Select


            End If

            ' The owner grid depends on ObjID and the status filter, so it is refilled on every
            ' load.
            FülleSO()

            ''Zustandsanzeige
            PrüfeFelder()

            ' For a new record CInt(Nothing) gives 0 in DokBtnTextSetzen.
            DokBtnTextSetzen()

            ' Navigation is only shown with more than one entry and an existing record; the
            ' current index is stored so a cancelled switch can return to it.
            If Me.JvCboNavII1.jvCboNavLst.Count > 1 And ObjID <> Nothing Then
                Me.JvCboNavII1.NavComboBox.SelectedValue = CInt(ObjID)
                Me.JvCboNavII1.bolInit = True
                Me.iVIDindex = Me.JvCboNavII1.NavComboBox.SelectedIndex
            Else
                Me.JvCboNavII1.Visible = False
                Me.JvLblTtl1.Visible = True
            End If

            Me.HintProvider.SetToolTip(Me.JvCboNavII1.NavComboBox, Me.JvCboNavII1.NavComboBox.SelectedItem.ToString)

            ' Enables or disables all controls at once from the effective edit level.
            If Me.fft < 2 Then
                AppGlobals.SetControlsEnabled(Me.Controls, False)
            Else
                AppGlobals.SetControlsEnabled(Me.Controls, True)
            End If

            ' Document and report buttons are only enabled once the record has an ID.
            If ObjID <> Nothing Then
                Me.DocumentsButton.Enabled = True
                Me.ReportButton.Enabled = True
            Else
                Me.DocumentsButton.Enabled = False
                Me.ReportButton.Enabled = False
            End If

            ' Loading raises change events, so the changed flag is cleared at the end.
            Me.ActionButtonPanel.HasChanged = False

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, AppGlobals.ErrText)
        Finally
            ' Always clears the init guard, also after an error.
            Me.bolStatusinit = False
        End Try
    End Sub

    ''' <summary>
    ''' Swaps the button image for its highlighted variant while the mouse is over it; MouseLeave
    ''' swaps it back.
    ''' </summary>
    Private Sub btnHerzmed_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles DocumentsButton.MouseHover, ReportButton.MouseHover
        Dim btn As Button = CType(sender, Button)
        btn.Image = lorreVel.modShared.btnPics.getBtnPic(btn.Image, True)
    End Sub

    Private Sub btnHerzmed_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles DocumentsButton.MouseLeave, ReportButton.MouseLeave
        Dim btn As Button = CType(sender, Button)
        btn.Image = lorreVel.modShared.btnPics.getBtnPic(btn.Image, False)
    End Sub

    ''' <summary>
    ''' Runs the checks in a fixed order, and the first failure sets bolOK False, focuses the field
    ''' and returns without saving. When all pass it fills the row, saves it and, for a new record,
    ''' stores the new ID and locks it.
    ''' </summary>
    Public Sub Speichern()
        Dim meldung As Boolean = False
        Try
            Dim wert As Boolean
            ' A True result rejects the description and stops saving.
            wert = lorreVel.modShared.NamemitSonderzeichen(Me.DescriptionBox, False, True)

            If wert Then
                bolOK = False
                Exit Sub
            End If

            ' In VB an empty string equals Nothing, so an empty or blank description fails this
            ' check.
            If Trim(Me.DescriptionBox.Text) = Nothing Then
                MsgBox("Bitte eine Bezeichnung eingeben", MsgBoxStyle.Information, AppGlobals.csInfoTitel)
                bolOK = False
                Me.DescriptionBox.Focus()
                Exit Sub
            End If

            If Trim(Me.ShortDescriptionBox.Text) = Nothing Then
                MsgBox("Kürzel muss angegeben werden", MsgBoxStyle.Information, AppGlobals.csInfoTitel)
                bolOK = False
                Me.ShortDescriptionBox.Focus()
                Exit Sub
            End If

            ''Untersuchung mit einem gleichen Kürzel vorhanden?
            Dim strSQL As String
            strSQL = ""

            ' Looks for another record with the same short code; single quotes are doubled for the
            ' SQL literal.
            strSQL = AppGlobals.dbselectstar + AppGlobals.tbAmvUntersuchung + AppGlobals.dbWhere + AppGlobals.clAmtKurzbez + AppGlobals.dbEquals + ShortDescriptionBox.Text.Replace("'", "''") + AppGlobals.dbzParen

            ' The duplicate check only compares records of the same mode.
            If bVorsorge Then
                strSQL = strSQL + AppGlobals.dbAnd + AppGlobals.clVorsorge + AppGlobals.dbJa
            Else
                strSQL = strSQL + AppGlobals.dbAnd + AppGlobals.clVorsorge + AppGlobals.dbNo
            End If

            ' An existing record excludes its own ID so it does not count as a duplicate.
            If ObjID <> Nothing Then
                strSQL = strSQL + " AND " + AppGlobals.clAmvUntersId + AppGlobals.dbuNot + ObjID
            End If

            Dim NewDba As New lorreVel.DBDaten(AppGlobals.FDB)

            ' The check runs only for a new record or when the short code was changed since
            ' loading.
            If ObjID = Nothing Or AMVBez_Old <> ShortDescriptionBox.Text Then
                NewDba.HoleDaten(strSQL, True, False)
                If NewDba.AnzahlZeilen > 0 Then
                    MsgBox("Kürzel bereits vorhanden", MsgBoxStyle.Information, AppGlobals.csHinweisTitel)
                    Me.ShortDescriptionBox.Focus()
                    bolOK = False
                    Exit Sub
                End If
            End If
            ''_________________________________________
            ''Monate
            Dim txt As String = ""
            ' func_Monate returns False with meldung False for a hard error, such as "0" or "abc",
            ' which stops saving; with meldung True, as for "48", the user may confirm and save
            ' anyway.
            If Not func_Monate(txt, meldung) Then
                If Not meldung Then
                    MsgBox(txt, MsgBoxStyle.Information, AppGlobals.csHinweisTitel)
                    Me.MonthsBox.Focus()
                    bolOK = False
                    Exit Sub
                End If
                If MsgBox(txt, MsgBoxStyle.YesNo, "Speichern") = MsgBoxResult.No Then
                    Me.MonthsBox.Focus()
                    bolOK = False
                    Exit Sub
                End If
            End If

            ' A ticked follow-up with no month count needs confirmation to save.
            If Me.FollowUpCheck.Checked And Me.MonthsBox.Text = "" Then
                If MsgBox(AppGlobals.csZeitIntervallKeyClauseAuto, MsgBoxStyle.YesNo, AppGlobals.csHinweisTitel) = MsgBoxResult.No Then
                    Me.bolOK = False
                    Me.MonthsBox.Focus()
                    Exit Sub
                End If
            End If

            ' In the preventive mode a missing type needs confirmation.
            If bVorsorge Then
                If Not (Me.MandatoryRadio.Checked Or Me.OfferRadio.Checked Or Me.WishRadio.Checked) Then
                    If MsgBox(AppGlobals.vtfrbfb, MsgBoxStyle.YesNo, AppGlobals.csHinweisTitel) = MsgBoxResult.No Then
                        Me.bolOK = False
                        Me.MonthsBox.Focus()
                        Exit Sub
                    End If
                End If

            End If

            ' A new record first passes the description check in DocumentTools, then gets a row
            ' with mode, description and short code.
            If ObjID = Nothing Then
                If Not DocumentTools.ConfirmExistingRecord(AppGlobals.tbAmvUntersuchung, AppGlobals.clAmvUntersBez, Me.DescriptionBox.Text, AppGlobals.csnichtVorhanden, AppGlobals.csSonderzcN + "erfolgen" + CStr(bVorsorge)) Then
                    Me.DescriptionBox.Focus()
                    bolOK = False
                    Exit Sub
                End If

                Dim row0 As DataRow = dba.Tabelle.NewRow()
                row0.Item(AppGlobals.clVorsorge) = bVorsorge
                row0.Item(AppGlobals.clAmvUntersBez) = Me.DescriptionBox.Text
                row0.Item(AppGlobals.clAmtKurzbez) = Me.ShortDescriptionBox.Text
                dba.Tabelle.Rows.Add(row0)

                ' Rows(0) is taken to be the row just added, which holds because the table loaded
                ' for a new record has no rows; status planned, creation time and user are preset.
                dba.Tabelle.Rows(0)(AppGlobals.clZustand) = DatabaseUpdater.Zustand.geplant
                dba.Tabelle.Rows(0)(AppGlobals.clAngelegt) = Now
                dba.Tabelle.Rows(0)(AppGlobals.clUser) = lorreVel.modShared.getUserName()
            End If

            ' Copies the control values into the row; the radios are written after this, and with
            ' none checked Typ keeps its previous value.
            DatabaseUpdater.SaveControlsToRow(dba.Tabelle.Rows(0), Me.Controls)

            If Me.MandatoryRadio.Checked Then
                dba.Tabelle.Rows(0)("Typ") = AppGlobals.vfls
            End If
            If Me.OfferRadio.Checked Then
                dba.Tabelle.Rows(0)("Typ") = AppGlobals.vflf
            End If
            If Me.WishRadio.Checked Then
                dba.Tabelle.Rows(0)("Typ") = AppGlobals.vflw
            End If

            ''________________________________________________
            '' Speicherung der Tabelle Amv
            ''________________________________________________
            dba.Speichern(Me.Name, Nothing)

            If ObjID = Nothing Then

                ' The new key is read back from the row after saving, so the save must fill it.
                ObjID = dba.Tabelle.Rows(0)(AppGlobals.clAmvUntersId).ToString

                Dim strVerwendung As String
                If bVorsorge Then
                    strVerwendung = AppGlobals.VRBRWSCHL
                Else
                    strVerwendung = AppGlobals.VRBRV2a
                End If
                ' Locks the new record so the form holds a lock that FormClosing can release.
                prmst = DatabaseMaintenance.AcquireRecordLock(
                    AppGlobals.tbAmvUntersuchung, AppGlobals.clAmvUntersId, CInt(ObjID), strVerwendung, niveau, True)

            End If

            ' Success clears the changed flag and reports OK to the caller.
            Me.ActionButtonPanel.HasChanged = False
            bolOK = True
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, AppGlobals.ErrText)
            bolOK = False
        End Try
    End Sub

    Private Sub FormSchliessen()
        Close()
    End Sub

    ''' <summary>
    ''' Saves pending changes first and closes with DialogResult.OK only if that save succeeded.
    ''' </summary>
    Public Sub Schliessen()
        If ActionButtonPanel.HasChanged Then
            Speichern()
        End If
        If Not bolOK Then
            Exit Sub
        End If
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reloads the controls through UpdateForm, dropping unsaved edits.
    ''' </summary>
    Private Sub AlteWerteSetzen()
        UpdateForm()
    End Sub

    ''' <summary>
    ''' CloseNachricht can cancel the close; the lock is released only when closing proceeds, and
    ''' the height is stored in either case.
    ''' </summary>
    Private Sub frmAmvUntersuchung_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Not Me.ActionButtonPanel.CloseNachricht() Then
            e.Cancel = True
        End If
        If ObjID <> Nothing AndAlso Not e.Cancel Then DatabaseMaintenance.ClearRecordLock(AppGlobals.tbAmvUntersuchung, AppGlobals.clAmvUntersId, ObjID)
        Dim iHoehe As Integer
        iHoehe = Me.Height
        ' Adds the offset back so the stored height is the full-layout value: a 484 form in the
        ' alternative mode with offset 80 stores 564, and the next Load sets 564 and subtracts 80
        ' again.
        If Not bVorsorge Then iHoehe = iHoehe + iOffset
        My.Settings.frmAmvUntersuchungHgt = iHoehe
        My.Settings.Save()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' F1 opens the help at a named destination, with a suffix for the alternative mode; marking
    ''' the key handled stops further processing.
    ''' </summary>
    Private Sub frmAmvUntersuchung_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then
            If bVorsorge Then
                lorreVel.Hilfe.pdfNamedDest(Me.Name, "")
            Else
                lorreVel.Hilfe.pdfNamedDest(Me.Name & "_Untergrand", "")
            End If
            e.Handled = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Klick auf Help_PB-Bild
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Hilfe_Click(sender As Object, e As EventArgs) Handles picF1.Click
        ' Uses the same destination names as the F1 handler.
        If bVorsorge Then
            lorreVel.Hilfe.pdfNamedDest(Me.Name)
        Else
            lorreVel.Hilfe.pdfNamedDest(Me.Name & "_Untergrand")
        End If
    End Sub
    ''' <summary>
    ''' Shows the help film named after the form.
    ''' </summary>
    Private Sub btnFilm_Click(sender As Object, e As EventArgs)
        lorreVel.Hilfe.showFilm(Me.Name.ToString)

    End Sub

    ''' <summary>
    ''' Builds the field list for the report designer from a column header list and a one-column
    ''' placeholder table; most of these names are also keys that AMVFülleTabelleBG fills, so the
    ''' designer offers the fields the report later receives.
    ''' </summary>
    Private Sub btnBericht_Click(sender As Object, e As EventArgs) Handles DesignButton.Click

        Dim SpaltenUeberschriften As New List(Of String)
        Try
            Dim Bk As clsBerichteKreieren
            Dim dt As DataTable = Nothing
            Dim dta As System.Collections.Generic.List(Of DataTable)
            dta = New List(Of DataTable)
            Bk = New clsBerichteKreieren

            SpaltenUeberschriften.Add(AppGlobals.rpttitle)
            SpaltenUeberschriften.Add(AppGlobals.rptFirma)
            SpaltenUeberschriften.Add(AppGlobals.rptDatum)
            SpaltenUeberschriften.Add(AppGlobals.clAmpelgrundsatz)
            SpaltenUeberschriften.Add("Durchführung")
            SpaltenUeberschriften.Add("Typ")
            SpaltenUeberschriften.Add("Nachuntersuchung")
            SpaltenUeberschriften.Add(AppGlobals.clNachsorge2)
            SpaltenUeberschriften.Add(AppGlobals.clNachsorge3)
            SpaltenUeberschriften.Add(AppGlobals.clNachsorge4)
            SpaltenUeberschriften.Add(AppGlobals.clBemerkung)
            SpaltenUeberschriften.Add(AppGlobals.clBedingt)
            SpaltenUeberschriften.Add("Sonstiges")
            SpaltenUeberschriften.Add(AppGlobals.clVorsorge)

            CreateTable(dt)

            dta.Add(dt)


            Bk.DesignMitTable(dta, SpaltenUeberschriften, "", AppGlobals.ErrText)


        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, AppGlobals.ErrText)
        End Try

    End Sub
    ''' <summary>
    ''' Tabelle zum Berichtsdesign
    ''' </summary>
    ''' <param name="dt"></param>
    Private Sub CreateTable(ByRef dt As DataTable)

        ' The placeholder table has a single column whose type comes from the type name in
        ' AppGlobals.DesundPunkt.
        dt = New DataTable(AppGlobals.cEmpty)

        dt.Columns.Add(AppGlobals.cEmpty, Type.GetType(AppGlobals.DesundPunkt))

    End Sub

    ''' <summary>
    ''' Berichtaufbau
    ''' </summary>
    Private Sub AMVAufbauDTBG(sender As Object, e As EventArgs) Handles ReportButton.Click

        ' The label goes into the prompts; in the preventive mode it is empty.
        Dim BgBezeichnung As String = AppGlobals.clMitarbeiter
        Dim antwort As MsgBoxResult
        Dim bVorsorgeTitel As Boolean = bVorsorge
        If bVorsorgeTitel Then
            BgBezeichnung = AppGlobals.cEmpty
        End If

        ' A report needs a saved record, so an unsaved one is saved after confirmation and the
        ' report stops if saving fails.
        If ObjID = Nothing Then
            antwort = MsgBox(AppGlobals.vtfBerichtSpeichern1 + BgBezeichnung + AppGlobals.vtfBerichtSpeichern2, MsgBoxStyle.YesNo, AppGlobals.cHinweisTitel)
            If antwort = MsgBoxResult.No Then Exit Sub
            Speichern()
            If Not bolOK Then Exit Sub
        End If

        ' With an empty owner grid no hierarchy question is asked.
        If OwnerGrid.Rows.Count = 0 Then
            AMVFülleTabelleBG(False)
            Exit Sub
        End If

        ' The answer is passed on as the Gliederung flag.
        If MsgBox("Hierarchie der Tabelle " + BgBezeichnung + " anzeigen?", MsgBoxStyle.YesNo, AppGlobals.cfrmBericht) = MsgBoxResult.Yes Then
            AMVFülleTabelleBG(True)
        Else
            AMVFülleTabelleBG(False)
        End If


    End Sub

    ''' <summary>
    ''' Collects the field values into a tag table and builds a header table and an element table
    ''' from the owner grid, then passes both to SchreibeBericht with the mAMV1 template.
    ''' </summary>
    Private Sub AMVFülleTabelleBG(ByVal Gliederung As Boolean)
        Try

            Dim dicTags As New System.Collections.Hashtable
            Dim rpttext As String = ""
            Dim rptfoot As String = ""
            ' The hierarchy choice travels to the report as a tag value.
            dicTags.Add(AppGlobals.rpttblname, Gliederung)
            If bVorsorge Then
                dicTags.Add(AppGlobals.rpttitle, AppGlobals.vd13816h)
                dicTags.Add(AppGlobals.rpttitextname, AppGlobals.vd13816i)
            Else
                dicTags.Add(AppGlobals.rpttitle, AppGlobals.clMitarbeiter)
                dicTags.Add(AppGlobals.rpttitextname, AppGlobals.vd13816j)
            End If

            dicTags.Add(AppGlobals.rptfootname, AppGlobals.ErrText)
            dicTags.Add("Durchführung", DescriptionBox.Text)

            ' With at most one radio checked exactly one Typ tag is added; Hashtable.Add throws on
            ' a second key with the same name.
            If MandatoryRadio.Checked Then
                dicTags.Add("Typ", AppGlobals.vflsstd)
            End If
            If OfferRadio.Checked Then
                dicTags.Add("Typ", AppGlobals.vflfstd)
            End If
            If WishRadio.Checked Then
                dicTags.Add("Typ", AppGlobals.vflwstd)
            End If
            If Not MandatoryRadio.Checked And Not OfferRadio.Checked And Not WishRadio.Checked Then
                dicTags.Add("Typ", "")
            End If

            ' Each check box becomes one of two marker values, cUii for ticked and cOii otherwise.
            If InitialExamCheck.Checked Then
                dicTags.Add("Nachuntersuchung", AppGlobals.cUii)
            Else
                dicTags.Add("Nachuntersuchung", AppGlobals.cOii)
            End If


            If FollowUpCheck.Checked Then

                Dim txt As String
                ' A month count is appended on a new line, for example "12" gives "(spätestens
                ' nach 12 Monaten.)".
                If MonthsBox.Text.Length > 0 Then
                    txt = vbLf + "(spätestens nach " + MonthsBox.Text + " Monaten.)"
                Else
                    txt = ("")
                End If

                dicTags.Add(AppGlobals.clNachsorge2, AppGlobals.cUii + txt)
            Else
                dicTags.Add(AppGlobals.clNachsorge2, AppGlobals.cOii)
            End If

            If AfterCompletionCheck.Checked Then
                dicTags.Add(AppGlobals.clNachsorge3, AppGlobals.cUii)
            Else
                dicTags.Add(AppGlobals.clNachsorge3, AppGlobals.cOii)
            End If

            If SubsequentCheck.Checked Then
                dicTags.Add(AppGlobals.clNachsorge4, AppGlobals.cUii)
            Else
                dicTags.Add(AppGlobals.clNachsorge4, AppGlobals.cOii)
            End If

            ' Stored HTML line breaks become line feeds for the report.
            dicTags.Add(AppGlobals.clBedingt, FeaturesBox.Text.Replace(AppGlobals.HTMLLBr, vbLf))
            dicTags.Add("Sonstiges", OtherBox.Text.Replace(AppGlobals.HTMLLBr, vbLf))

            If bVorsorge Then
                dicTags.Add(AppGlobals.clVorsorge, AppGlobals.clAmvUntersuchung)
            Else
                dicTags.Add(AppGlobals.clVorsorge, AppGlobals.ErrText)
            End If

            dicTags.Add(AppGlobals.AmvGrund, AppGlobals.ErrText)

            Dim Bk As New clsBerichteKreieren

            ' The firm and the sender tags both take the same ReadSettingValue result.
            dicTags.Add(AppGlobals.rptFirma, DatabaseMaintenance.ReadSettingValue())
            Dim strDatum As String = Now.ToShortDateString
            dicTags.Add(AppGlobals.rptDatum, strDatum)
            dicTags.Add(AppGlobals.Doktitelname, DescriptionBox.Text)
            dicTags.Add(AppGlobals.rptAbsender, DatabaseMaintenance.ReadSettingValue())

            Dim dtKopf As DataTable = Nothing
            ' The header table stays empty; only the element table gets rows.
            AmvCreateTable(dtKopf)
            Dim bgt As DataTable = Nothing
            AmvCreateTable3(bgt)

            dicTags.Add(AppGlobals.vTitel, AppGlobals.vd13818a)
            dicTags.Add(AppGlobals.VorsorgeStd, "")
            dicTags.Add(AppGlobals.sonstiges, "")

            ' The status tag text matches the combo item texts.
            Select Case Me.StatusCombo.SelectedIndex
                Case (DatabaseUpdater.Zustand.neu)
                    dicTags.Add(AppGlobals.clAmtUmsetzungGrund, "unbekannt")
                Case (DatabaseUpdater.Zustand.geplant)
                    dicTags.Add(AppGlobals.clAmtUmsetzungGrund, "geplant")
                Case (DatabaseUpdater.Zustand.aktuell)
                    dicTags.Add(AppGlobals.clAmtUmsetzungGrund, "aktuell")
                Case (DatabaseUpdater.Zustand.archiv)
                    dicTags.Add(AppGlobals.clAmtUmsetzungGrund, "archiv")
            End Select


            ' One element row per grid row; the reason column exists in the grid only in the
            ' unknown status, which FülleSO adds, so only that case reads it.
            For i As Integer = 0 To OwnerGrid.Rows.Count - 1
                Dim lnr1 As DataRow = bgt.NewRow()
                lnr1(AppGlobals.clAnwArbmed) = OwnerGrid.Rows(i).Cells(AppGlobals.clRBAmvTyp).Value.ToString()
                lnr1(AppGlobals.clGefaehrdung) = OwnerGrid.Rows(i).Cells(AppGlobals.clAnlDate).Value.ToString()
                lnr1(AppGlobals.clAmtnichtablehnen) = ""
                Select Case Me.StatusCombo.SelectedIndex
                    Case (DatabaseUpdater.Zustand.neu)
                        lnr1(AppGlobals.clAmvSOGrund) = OwnerGrid.Rows(i).Cells(AppGlobals.clAmvSOGrund).Value.ToString()
                    Case (DatabaseUpdater.Zustand.geplant)
                        lnr1(AppGlobals.clAmvSOGrund) = ""
                    Case (DatabaseUpdater.Zustand.aktuell)
                        lnr1(AppGlobals.clAmvSOGrund) = ""
                    Case (DatabaseUpdater.Zustand.archiv)
                        lnr1(AppGlobals.clAmvSOGrund) = ""
                End Select
                bgt.Rows.Add(lnr1)
            Next

            ' Both tables go into one DataSet, and are detached again once the report is written.
            Dim dts As New DataSet
            dts.Tables.Add(dtKopf)
            dts.Tables.Add(bgt)

            Bk.SchreibeBericht(dts, AppGlobals.mAMV1, dicTags, True, True, False, "", "", False, Nothing, "", AppGlobals.ErrText, False)

            dts.Tables.Clear()

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, AppGlobals.ErrText)
        End Try

    End Sub

    ''' <summary>
    ''' Runs when the navigation combo changes: offers to save pending edits, reads the newly
    ''' selected ID, locks it and loads it; if anything fails the old ID and index are restored.
    ''' </summary>
    Private Sub IndexChanged()

        Try
            Dim bolCancel As Boolean = False
            Dim tempindex As Integer
            Dim vg0 As DatabaseMaintenance.LockResult
            Dim strVerwendung As String

            If ActionButtonPanel.HasChanged Then
                If Me.ActionButtonPanel.btnOK.Enabled Then
                    Select Case MsgBox(AppGlobals.vtfJvNaChFor, MsgBoxStyle.YesNo, "Speichern")
                        Case MsgBoxResult.Yes
                            Call Speichern()
                            ' On a failed save the handler is detached while the old index is
                            ' restored so the change does not re-enter this method, and bolOK is
                            ' reset for later calls.
                            If Not bolOK Then
                                RemoveHandler Me.JvCboNavII1.indexChanged, AddressOf IndexChanged
                                Me.JvCboNavII1.NavComboBox.SelectedIndex = iVIDindex
                                AddHandler Me.JvCboNavII1.indexChanged, AddressOf IndexChanged
                                bolOK = True
                                Exit Sub
                            End If
                            ' After a successful save the navigation entry shows the possibly
                            ' changed description.
                            Me.JvCboNavII1.UpdateItem(Integer.Parse(ObjID), DescriptionBox.Text)

                    End Select
                End If
            End If
            tempindex = CInt(ObjID)
            ObjID = CType(Me.JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id.ToString()

            ' Reselecting the current record does nothing.
            If tempindex = CInt(ObjID) Then Exit Sub

            If Not DatabaseMaintenance.HasExistingLock(AppGlobals.tbAmvUntersuchung, AppGlobals.clId, ObjID) Then
                If bVorsorge Then
                    MsgBox("Mitarbeiterobjekt nicht vorhanden", MsgBoxStyle.Information, AppGlobals.csHinweisTitel)
                Else
                    MsgBox("Arbeitsmittel / Tätigkeit nicht vorhanden", MsgBoxStyle.Information, AppGlobals.csHinweisTitel)
                End If

                bolCancel = True
            End If

            If bVorsorge Then
                strVerwendung = AppGlobals.VRBRWSCHL
            Else
                strVerwendung = AppGlobals.VRBRV2a
            End If
            ' The new record is locked before the old lock is released, and on cancel the old lock
            ' is kept.
            vg0 = DatabaseMaintenance.AcquireRecordLock(AppGlobals.tbAmvUntersuchung, AppGlobals.clAmvUntersId, CInt(ObjID), strVerwendung, niveau, True)

            If vg0 = DatabaseMaintenance.LockResult.Abbruch Then bolCancel = True

            ' Restoring the index raises the event again; that call finds matching IDs and stops
            ' at the equality check.
            If bolCancel Then
                ObjID = tempindex.ToString
                JvCboNavII1.NavComboBox.SelectedIndex = iVIDindex
                Exit Sub
            End If

            ' A red lock opens the new record read-only, otherwise the edit level returns to the
            ' access level.
            If vg0 = DatabaseMaintenance.LockResult.AmpelRot Then
                fft = 1
            Else
                fft = niveau
            End If

            ' Only now is the previous record's lock released.
            DatabaseMaintenance.ClearRecordLock(AppGlobals.tbAmvUntersuchung, AppGlobals.clAmvUntersId, tempindex.ToString)

            DatabaseUpdater.ControlHighlighter.InitializeControlHandlers(Me.Controls, True)

            UpdateForm()
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, AppGlobals.ErrText)
        End Try
    End Sub

    ''' <summary>
    ''' Typing in a mandatory field marks a change and recolours the fields, but not while the form
    ''' loads.
    ''' </summary>
    Private Sub Text_changed(ByVal sender As Object, ByVal e As EventArgs) Handles DescriptionBox.TextChanged
        If Not bolStatusinit Then
            Me.ActionButtonPanel.HasChanged = True
            Call PrüfeFelder()
        End If
    End Sub
    Private Sub Text_Changed_Kurz(ByVal sender As Object, ByVal e As EventArgs) Handles ShortDescriptionBox.TextChanged
        If Not bolStatusinit Then
            Me.ActionButtonPanel.HasChanged = True
            Call PrüfeFelder()
        End If
    End Sub
    ''' <summary>
    ''' The other text boxes only mark a change.
    ''' </summary>
    Private Sub Text_Changed_merk(ByVal sender As Object, ByVal e As EventArgs) Handles MonthsBox.TextChanged, FeaturesBox.TextChanged, OtherBox.TextChanged
        If Not bolStatusinit Then
            Me.ActionButtonPanel.HasChanged = True
        End If
    End Sub
    ''' <summary>
    ''' The field check is delegated; these handlers never cancel the focus change.
    ''' </summary>
    Private Sub DescriptionBox_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles DescriptionBox.Validating
        DatabaseUpdater.ValidateField(Me.DescriptionBox)
    End Sub
    Private Sub MonthsBox_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MonthsBox.Validating
        DatabaseUpdater.ValidateField(Me.MonthsBox)
    End Sub
    Private Sub FeaturesBox_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles FeaturesBox.Validating
        DatabaseUpdater.ValidateField(Me.FeaturesBox)
    End Sub
    Private Sub OtherBox_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles OtherBox.Validating
        DatabaseUpdater.ValidateField(Me.OtherBox)
    End Sub

    ''' <summary>
    ''' Returns True for an empty box or a whole number from 1 to 36. Otherwise txt gets the
    ''' message: non-numeric or below 1 give vtfMonateFalsch with meldung False, above 36 gives a
    ''' confirmation text with meldung True. Integer.TryParse accepts surrounding spaces, so " 12"
    ''' passes.
    ''' </summary>
    Private Function func_Monate(ByRef txt As String, ByRef meldung As Boolean) As Boolean
        Dim bErgebnis As Boolean
        Try
            bErgebnis = True
            txt = ""
            meldung = False
            If MonthsBox.Text.Length > 0 Then
                Dim bZahl As Boolean
                Dim iMonate As Integer
                bZahl = Integer.TryParse(MonthsBox.Text, iMonate)
                If Not bZahl Then
                    txt = AppGlobals.vtfMonateFalsch
                    bErgebnis = False
                Else
                    If iMonate < 1 Then
                        txt = AppGlobals.vtfMonateFalsch
                        bErgebnis = False
                    End If
                    If iMonate > 36 Then
                        txt = AppGlobals.vtfMonate1 + MonthsBox.Text + AppGlobals.vtfMonate2
                        bErgebnis = False
                        meldung = True
                    End If
                End If
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, AppGlobals.ErrText)
            bErgebnis = False
        End Try
        Return bErgebnis
    End Function

    ''' <summary>
    ''' Documents need a saved record; an unsaved one is saved after confirmation, and nothing opens
    ''' if that fails.
    ''' </summary>
    Private Sub btnDokumente_Click(sender As Object, e As EventArgs) Handles DocumentsButton.Click
        Dim antwort As MsgBoxResult
        Dim frmDoku As frmDokuVerwaltung
        ' Is Nothing here, unlike = Nothing elsewhere, treats an empty string as a saved ID.
        If ObjID Is Nothing Then
            Dim strText As String
            If bVorsorge Then
                strText = AppGlobals.vtfDokSpeichernAMV
            Else
                strText = AppGlobals.vtfDokSpeichernUG
            End If
            antwort = MsgBox(strText, MsgBoxStyle.YesNo, AppGlobals.csHinweisTitel)
            If antwort = MsgBoxResult.No Then Exit Sub
            Speichern()
            If Not bolOK Then Exit Sub
        End If

        frmDoku = New frmDokuVerwaltung
        With frmDoku
            .Tabelle = AppGlobals.tbMitarbeiter
            .ExtNr = ObjID
            .bVorsoge = bVorsorge
            If bVorsorge Then
                .Aufruftext = AppGlobals.vtfDokAufrufAMV + DescriptionBox.Text + AppGlobals.vtfDokAufrufEnde
            Else
                .Aufruftext = AppGlobals.vtfDokAufrufUG + DescriptionBox.Text + AppGlobals.vtfDokAufrufEnde
            End If
            ' The edit level is passed on so the document form respects read-only mode; the button
            ' text is refreshed after the modal dialog closes.
            frmDoku.PrmSt = fft
            FadeEffect.BeginFadeIn(Me, False)
            .ShowDialog()
            FadeEffect.BeginFadeOut(Me)
            DokBtnTextSetzen()
        End With
    End Sub

    Private Sub CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles InitialExamCheck.CheckedChanged

        If Not bolStatusinit Then
            Me.ActionButtonPanel.HasChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other handlers, the enable and clear part runs even during loading, so a record
    ''' without follow-up always shows an empty, disabled month box.
    ''' </summary>
    Private Sub CheckedChanged2(ByVal sender As Object, ByVal e As System.EventArgs) Handles FollowUpCheck.CheckedChanged

        If Not bolStatusinit Then
            Me.ActionButtonPanel.HasChanged = True
        End If
        If FollowUpCheck.Checked Then
            MonthsBox.Enabled = True
        Else
            ' Clearing the box also marks a change through Text_Changed_merk when not loading.
            MonthsBox.Text = ""
            MonthsBox.Enabled = False
        End If

    End Sub

    Private Sub CheckedChanged3(ByVal sender As Object, ByVal e As System.EventArgs) Handles AfterCompletionCheck.CheckedChanged

        If Not bolStatusinit Then
            Me.ActionButtonPanel.HasChanged = True
        End If
    End Sub

    Private Sub CheckedChanged4(ByVal sender As Object, ByVal e As System.EventArgs) Handles SubsequentCheck.CheckedChanged

        If Not bolStatusinit Then
            Me.ActionButtonPanel.HasChanged = True
        End If
    End Sub
    ''' <summary>
    ''' Any type radio change marks the form as changed.
    ''' </summary>
    Private Sub CheckedChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles OfferRadio.CheckedChanged, MandatoryRadio.CheckedChanged, WishRadio.CheckedChanged

        If Not bolStatusinit Then
            Me.ActionButtonPanel.HasChanged = True
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As EventArgs)
        lorreVel.clsIpv.startIpv(AppGlobals.vtfLLK1, False)
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles SecondLink.LinkClicked
        lorreVel.clsIpv.startIpv(AppGlobals.vtfLLK1, False)
    End Sub
    ''' <summary>
    ''' Any exception from opening the document is caught and ignored, so a failed open shows
    ''' nothing.
    ''' </summary>
    Private Sub LinkLabel5_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles FirstLink.LinkClicked
        Try
            modAPI.OpenDoc(AppGlobals.VorsorgeKDBlätter)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub LinkLabel4_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles WorkMedicineLink.LinkClicked
        lorreVel.clsIpv.startIpv(AppGlobals.AMVVorsorgeAngebot, False)
    End Sub

    ''' <summary>
    ''' Puts the focus on the description and divides the two multi-line boxes' heights by the UI
    ''' scale, for example 150 at scale 1.5 becomes 100.
    ''' </summary>
    Private Sub frmMitarbeiter_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim b As Boolean = Me.DescriptionBox.Focus
        Me.FeaturesBox.Height = CInt(Me.FeaturesBox.Height / DatabaseUpdater.UiScale)
        Me.OtherBox.Height = CInt(Me.OtherBox.Height / DatabaseUpdater.UiScale)
    End Sub

    ''' <summary>
    ''' Strips Cut and Copy from the spellchecker's context menu and routes every remaining item to
    ''' Kontexmenü_click.
    ''' </summary>
    Private Sub Kontexmenü_BeforePopup(sender As Object, e As ContextMenuEventArgs) Handles Spellcheck.ContextMenuCreated


        Dim nodeList As New List(Of Windows.Forms.ToolStripMenuItem)
        For Each oMnuItem As Object In e.Menu.Items
            If oMnuItem.GetType = GetType(ToolStripMenuItem) Then
                Dim mni As ToolStripMenuItem = CType(oMnuItem, ToolStripMenuItem)

                ' Items are only collected here and removed after the loop, because the collection
                ' cannot change while it is enumerated.
                If mni.Name = AppGlobals.cShortcutMenuCut_1 Or mni.Name = AppGlobals.cShortcutMenuCopy_2 Then
                    nodeList.Add(mni)
                End If
                ' Removing before adding keeps a single subscription when the same item is seen
                ' again.
                RemoveHandler mni.Click, AddressOf Kontexmenü_click
                AddHandler mni.Click, AddressOf Kontexmenü_click
            End If
        Next

        For Each mni As ToolStripMenuItem In nodeList
            e.Menu.Items.Remove(mni)
        Next

    End Sub
    ''' <summary>
    ''' Applies the chosen command to the text box that last had the focus; a True result tells the
    ''' ItemClicked handler that the click is already done.
    ''' </summary>
    Private Sub Kontexmenü_click(sender As Object, e As EventArgs)
        Dim ctm As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

        If lorreVel.modShared.KontextmenüBehandlung(Me.frmhatfokus, ctm.Text) Then
            Me.bKontextMenu = True
        End If


    End Sub
    ''' <summary>
    ''' Handles items not done by Kontexmenü_click by finding the menu's source control by name and
    ''' applying the command to the first match as a TextBox.
    ''' </summary>
    Private Sub Kontexmenü_clickOld(sender As Object, e As ToolStripItemClickedEventArgs) Handles SpellContextMenu.ItemClicked
        If Not bKontextMenu Then
            Dim frmName As String = CType(sender, ContextMenuStrip).SourceControl.Name
            Dim a() As System.Windows.Forms.Control = Me.Controls.Find(frmName, True)

            Dim txt As TextBox = CType(a(0), TextBox)
            lorreVel.modShared.KontextmenüBehandlung(txt, e.ClickedItem.Text)
        End If

        bKontextMenu = False

    End Sub

    ''' <summary>
    ''' Only these two boxes are tracked as targets for the context menu commands.
    ''' </summary>
    Private Sub txtAMVBez_GotFocus(sender As Object, e As EventArgs) Handles FeaturesBox.Enter
        Me.frmhatfokus = Me.FeaturesBox
    End Sub

    Private Sub txtKurzBez_GotFocus(sender As Object, e As EventArgs) Handles OtherBox.Enter
        Me.frmhatfokus = Me.OtherBox
    End Sub
    ''' <summary>
    ''' Fills the owner grid for ObjID and the status filter: loads the rows, adds the date of the
    ''' last kept appointment for each, adds a reason column in the unknown status, then binds the
    ''' grid and sets visible columns and widths.
    ''' </summary>
    Private Sub FülleSO()

        Try
            Dim arztDBa As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim betriebDBa As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim bolTyp As Boolean = (ObjID = Nothing)
            Dim iID As Integer

            ' A new record queries with -1 instead of a real ID.
            If bolTyp Then
                Dim index As Integer = -1
                iID = index
            Else
                iID = CInt(ObjID)
            End If

            ' A status above 0 is appended as a comparison on clAmvSOSort; status 0 uses the query
            ' without the filter.
            If StatusCombo.SelectedIndex > 0 Then
                arztDBa.HoleDaten(AppGlobals.dbAmvUntersuchungSo + iID.ToString + AppGlobals.clAmvSOSort + AppGlobals.dbEquals +
                                  CStr(StatusCombo.SelectedIndex),
                                  True, False)
            Else
                arztDBa.HoleDaten(AppGlobals.dbAmvUntersuchungSoAlle + iID.ToString,
                                  True, False)
            End If
            arztDBa.Tabelle.Columns.Add(AppGlobals.clAnlDate)
            ' Runs one query per row; only exactly one result row sets the date, a value longer
            ' than one character is shown as a short date and anything else gives vfbrbe, while
            ' other result counts leave it empty.
            For Each dr As DataRow In arztDBa.Tabelle.Rows
                dr.Item(AppGlobals.clAnlDate) = ""
                ''Hole letzten Bef.Termin
                betriebDBa.HoleDaten(AppGlobals.dbAmvTermineLetzterBf + dr.Item(AppGlobals.clAmvSOId).ToString, True, False)
                If betriebDBa.AnzahlZeilen = 1 Then
                    If betriebDBa.Tabelle.Rows(0).Item(AppGlobals.clBefGehalten).ToString.Length > 1 Then
                        dr.Item(AppGlobals.clAnlDate) = CDate(betriebDBa.Tabelle.Rows(0).Item(AppGlobals.clBefGehalten).ToString).ToShortDateString
                    Else
                        dr.Item(AppGlobals.clAnlDate) = AppGlobals.vfbrbe
                    End If
                End If
            Next
            If arztDBa.AnzahlZeilen = 0 Then
                Dim row0 = arztDBa.Tabelle.NewRow
                row0.Item(AppGlobals.clAmvSOSort) = 0
                row0.Item(AppGlobals.clAmvSOId) = 0
                row0.Item(AppGlobals.clRBAmvTyp) = ""
                row0.Item(AppGlobals.clAnlDate) = ""
            End If

            ' In the unknown status a reason column shows each row's status as text; values other
            ' than 1 to 3 leave it empty.
            If StatusCombo.SelectedIndex = DatabaseUpdater.Zustand.neu Then
                arztDBa.Tabelle.Columns.Add(AppGlobals.clAmvSOGrund, Type.GetType(AppGlobals.DesundPunkt))
                For Each dr As DataRow In arztDBa.Tabelle.Rows
                    Select Case CInt(dr.Item(AppGlobals.clAmvSOStatus).ToString)
                        Case 1
                            dr.Item(AppGlobals.clAmvSOGrund) = "geplant"
                        Case 2
                            dr.Item(AppGlobals.clAmvSOGrund) = "aktuell"
                        Case 3
                            dr.Item(AppGlobals.clAmvSOGrund) = AppGlobals.vSOnichtmöglich

                    End Select

                Next

            End If

            Me.OwnerGrid.DataSource = arztDBa.Tabelle

            Me.OwnerGrid.Columns(AppGlobals.clAmvSOSort).Visible = False
            Me.OwnerGrid.Columns(AppGlobals.clAmvSOId).Visible = False

            Me.OwnerGrid.Columns(AppGlobals.clRBAmvTyp).HeaderText = AppGlobals.cls1
            Me.OwnerGrid.Columns(AppGlobals.clAnlDate).HeaderText = AppGlobals.cls2

            ' Column widths are fractions of the grid width, for a 500-pixel grid 324, 125 and 75
            ' in the unknown status, otherwise 374 and 125.
            If StatusCombo.SelectedIndex = DatabaseUpdater.Zustand.neu Then
                Me.OwnerGrid.Columns(AppGlobals.clAmvSOStatus).Visible = False
                Me.OwnerGrid.Columns(AppGlobals.clRBAmvTyp).Width = CInt(Me.OwnerGrid.Width * 0.648)
                Me.OwnerGrid.Columns(AppGlobals.clAnlDate).Width = CInt(Me.OwnerGrid.Width * 0.25)
                Me.OwnerGrid.Columns(AppGlobals.clAmvSOGrund).Visible = True
                Me.OwnerGrid.Columns(AppGlobals.clAmvSOGrund).HeaderText = AppGlobals.clAmvSOGrund
                Me.OwnerGrid.Columns(AppGlobals.clAmvSOGrund).Width = CInt(Me.OwnerGrid.Width * 0.15)

            Else
                Me.OwnerGrid.Columns(AppGlobals.clRBAmvTyp).Width = CInt(Me.OwnerGrid.Width * 0.748)
                Me.OwnerGrid.Columns(AppGlobals.clAnlDate).Width = CInt(Me.OwnerGrid.Width * 0.25)
            End If
            ' Controls(1) is taken as the grid's vertical scroll bar; when it shows, its width is
            ' taken off the first column.
            If Me.OwnerGrid.Controls(1).Visible Then

                Me.OwnerGrid.Columns(AppGlobals.clRBAmvTyp).Width =
                    Me.OwnerGrid.Columns(AppGlobals.clRBAmvTyp).Width - Me.OwnerGrid.Controls(1).Width

            End If


        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, AppGlobals.ErrText)
        End Try


    End Sub


    ''' <summary>
    ''' Only a user change of the status refills the grid; loading is guarded.
    ''' </summary>
    Private Sub cboStatus_SelectedIndexChanged(sender As Object, e As EventArgs) Handles StatusCombo.SelectedIndexChanged
        If Not bolStatusinit Then

            Me.FülleSO()
        End If
    End Sub

    ''' <summary>
    ''' Double-click and Enter both open the assignment only when a row is selected.
    ''' </summary>
    Private Sub dgvBesitzer_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles OwnerGrid.CellDoubleClick
        If Me.OwnerGrid.Rows.Count > 0 And Me.OwnerGrid.SelectedRows.Count <> 0 Then
            Call Zuordnung()
        End If

    End Sub

    Private Sub dgvBesitzer_KeyDown(sender As Object, e As KeyEventArgs) Handles OwnerGrid.KeyDown

        If e.KeyCode = Keys.Enter Then
            If Me.OwnerGrid.SelectedRows.Count > 0 Then
                Zuordnung()
                e.Handled = True

            End If
        End If

    End Sub
    ''' <summary>
    ''' Opens the employee form for the first selected row's clAmvSOSort value with action 2 and a
    ''' mode-specific global theme; the grid is not reloaded afterwards.
    ''' </summary>
    Private Sub Zuordnung()
        Try
            Dim dbx As String

            dbx = Me.OwnerGrid.SelectedRows.Item(0).Cells(AppGlobals.clAmvSOSort).Value.ToString

            Dim f = New frmMitarbeiter_II

            Dim tF = f
            tF.ObjID = dbx
            tF.ObjAction = 2

            If bVorsorge Then
                AppGlobals.Theme = DatabaseUpdater.GridColumnKind.WeisOrange
            Else
                AppGlobals.Theme = DatabaseUpdater.GridColumnKind.MatKlau
            End If

            FadeEffect.BeginFadeIn(Me, False)

            f.ShowDialog()

            FadeEffect.BeginFadeOut(Me)

            ''Zurücksetzen, sonst ist weiterer Zugriff im Dossier nicht möglich
            AppGlobals.Theme = DatabaseUpdater.GridColumnKind.DossKeyLeer


        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, AppGlobals.ErrText)
        End Try
    End Sub

    ''' <summary>
    ''' Tabelle zum Berichtaufbau
    ''' Kopftabelle
    ''' </summary>
    ''' <param name="dt"></param>
    Private Sub AmvCreateTable(ByRef dt As DataTable)

        ' Header table for the report, with four columns typed from AppGlobals.DesundPunkt and no
        ' rows.
        dt = New DataTable("Ergebnistabelle")

        Dim dtCol As DataColumn = dt.Columns.Add(AppGlobals.cEmpty, Type.GetType(AppGlobals.DesundPunkt))
        dt.Columns.Add("Typ", Type.GetType(AppGlobals.DesundPunkt))
        dt.Columns.Add(AppGlobals.clGefaehrdung, Type.GetType(AppGlobals.DesundPunkt))
        dt.Columns.Add(AppGlobals.clAmtnichtablehnen, Type.GetType(AppGlobals.DesundPunkt))

    End Sub

    ''' <summary>
    ''' Tabelle zum Berichtaufbau
    ''' Tätigkeiten
    ''' </summary>
    ''' <param name="dt"></param>
    Private Sub AmvCreateTable3(ByRef dt As DataTable)

        ' Element table with the four columns that AMVFülleTabelleBG fills from the owner grid.
        dt = New DataTable(AppGlobals.dtAMVelemente)

        Dim dtCol As DataColumn = dt.Columns.Add(AppGlobals.clAnwArbmed, Type.GetType(AppGlobals.DesundPunkt))
        dt.Columns.Add(AppGlobals.clGefaehrdung, Type.GetType(AppGlobals.DesundPunkt))
        dt.Columns.Add(AppGlobals.clAmtnichtablehnen, Type.GetType(AppGlobals.DesundPunkt))
        dt.Columns.Add(AppGlobals.clAmvSOGrund, Type.GetType(AppGlobals.DesundPunkt))

    End Sub

    ''' <summary>
    ''' Reads the master data string for the mode from the settings, or from the first row of the
    ''' secondary database when shorter than 5 characters. It splits the string into groups of six
    ''' fields (code, number, sort, title, description, enabled) and adds enabled entries keyed by
    ''' sort; SortedDictionary.Add throws on a repeated sort value.
    ''' </summary>
    Private Sub LadeKonfiguration(ByRef dicEintraege As SortedDictionary(Of Integer, ConfigEntry), ByVal bVorsorgeTyp As Boolean)
        Dim strDaten As String = ""
        Dim iSort As Integer
        Dim arrTeile() As String
        Dim eintrag As ConfigEntry
        Dim iPos As Integer

        If bVorsorgeTyp Then
            strDaten = My.Settings.frmStammdatenVorsorge
        Else
            strDaten = My.Settings.frmStammdatenEignungsuntersuchung
        End If

        If strDaten.Length < 5 Then
            Dim dbDaten As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
            If bVorsorgeTyp Then
                dbDaten.HoleDaten(AppGlobals.dbStammdatenVorsorge, True, False)
            Else
                dbDaten.HoleDaten(AppGlobals.dbStammdatenEignung, True, False)
            End If
            strDaten = dbDaten.Tabelle.Rows(0)(AppGlobals.clStammdaten).ToString
        End If
        strDaten = strDaten.Trim
        ' Still under 5 characters after trimming means no usable data: a message and nothing
        ' added.
        If strDaten.Length < 5 Then
            MsgBox(AppGlobals.vtfKeineStammdaten, MsgBoxStyle.Information, AppGlobals.csHinweisTitel)
            Exit Sub
        End If

        arrTeile = Split(strDaten, AppGlobals.cTrenner)
        iPos = 0
        ' The loop runs CInt(parts / 6 - 1) + 1 times: 12 parts give two entries, and 13 parts
        ' also give two, leaving the last part unused.
        For iZeile As Integer = 0 To CInt(arrTeile.Count / 6 - 1)
            eintrag = New ConfigEntry
            eintrag.Code = arrTeile(iPos)
            iPos = iPos + 1
            eintrag.Number = CInt(arrTeile(iPos))
            iPos = iPos + 1
            iSort = CInt(arrTeile(iPos))
            iPos = iPos + 1
            eintrag.Titel = arrTeile(iPos)
            iPos = iPos + 1
            eintrag.Description = arrTeile(iPos)
            iPos = iPos + 1
            eintrag.IsEnabled = CBool(arrTeile(iPos))
            iPos = iPos + 1
            If eintrag.IsEnabled Then
                dicEintraege.Add(iSort, eintrag)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Opens the report column selection for this form as a modal dialog.
    ''' </summary>
    Private Sub Design_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ReportConfigButton.Click
        Try
            Dim frm As New frmReportSpaltenauswahl
            frm.parentalForm = Me.Name
            FadeEffect.BeginFadeIn(Me, False)
            frm.ShowDialog()
            FadeEffect.BeginFadeOut(Me)
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, AppGlobals.ErrText)
        End Try
    End Sub

    ''' <summary>
    ''' Read-only mode refuses drops by leaving the effect unset; an unsaved record is offered a
    ''' save first, and only file drops are accepted.
    ''' </summary>
    Private Sub btnDokumente_DragEnter(sender As Object, e As DragEventArgs) Handles DocumentsButton.DragEnter
        Dim antwort As MsgBoxResult
        If fft < 2 Then Exit Sub
        If ObjID = Nothing Then
            antwort = MsgBox(AppGlobals.vtfDropSpeichern, MsgBoxStyle.YesNo, AppGlobals.cDokumenteTitel)
            If antwort = MsgBoxResult.Yes Then
                Speichern()
            Else
                Exit Sub
            End If
        End If
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If
    End Sub

    ''' <summary>
    ''' Each non-empty dropped path goes to the document form for this record, and the button text
    ''' is refreshed after each one.
    ''' </summary>
    Private Sub btnDokumente_DragDrop(sender As Object, e As DragEventArgs) Handles DocumentsButton.DragDrop
        Dim dateien() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
        If dateien.Length > 0 Then
            For Each datei As String In dateien
                If datei.Length > 0 Then
                    DocumentTools.OpenDocumentForm(datei, AppGlobals.tbMitarbeiter, ObjID)
                    DokBtnTextSetzen()
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' getDokBtnText returns the button text at index 0 and the tooltip at index 1.
    ''' </summary>
    Private Sub DokBtnTextSetzen()
        Dim arrText() As String = lorreVel.modShared.getDokBtnText(AppGlobals.FDB, AppGlobals.tbMitarbeiter, CInt(ObjID))
        Me.DocumentsButton.Text = arrText(0)
        Me.HintProvider.SetToolTip(Me.DocumentsButton, arrText(1))
    End Sub

    ''' <summary>
    ''' One parsed group of six fields from LadeKonfiguration; the sort value is kept separately as
    ''' the dictionary key, and Sequence is not filled there.
    ''' </summary>
    Private Class ConfigEntry
        Public Code As String
        Public Number As Integer
        Public Sequence As Integer
        Public Titel As String
        Public Description As String
        Public IsEnabled As Boolean
    End Class

End Class
