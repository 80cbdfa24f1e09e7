' Hosts the safety-plan editor as an MDI parent with three child forms: the construction-plan view
' fSeldario, part one fSige and part two fTeil2. Load checks access rights, loads the dbSigeplan
' record or inserts a new one, and reserves it through clsSigePlanTools.Sigeplanbelegen. It then
' creates the three children with that record number and rights level. The three menu handlers
' switch the visible child and share change flags, so a child is reloaded only when another child
' reported edits or the form is read-only. Closing validates the name, saves it, refreshes the
' daily appointments, stores the window geometry and releases the reservation.
Imports System.Data.Common

Imports lorreVel

Public Class frmSigeAlternativeStart
    Inherits Form

    ''' <summary>
    ''' Number and name of the plan as it was when an existing record was opened. They stay 0 and
    ''' empty for a new plan, which FormClosing and the Escape handlers rely on.
    ''' </summary>
    Private AkSigeplanNr As Integer = 0
    Private AkSigeplanname As String = ""

    ''' <summary>
    ''' Record number of the plan. A value of 0 means a new plan, and Sigeplaneintragen replaces it
    ''' with the generated SigeplanNr.
    ''' </summary>
    Public ObjID As Integer
    Public ObjAction As Integer

    'abfangen, wenn von Baustelleninspektion aufgerufen, dafür die BstID
    Public BstID As Integer = -1

    Public fSeldario As frmSigeSeldarioAlternative
    Public fSige As frmSiGeAlternativTeil1
    Public fTeil2 As frmSiGeAlternativTeil2

    Private bRechtsAnders1 As Boolean
    Private bGanzAndersAllesDt As Boolean
    ''' <summary>
    ''' Set when the plan no longer exists or when Leerabfrage agreed to discard an unnamed plan.
    ''' FormClosing then lets the form close without saving.
    ''' </summary>
    Private bNichtSpeichern As Boolean = False
    'Bauplan
    Private bRechtsAnders As Boolean = False
    Private bGanzAnders As Boolean = False
    'SIGE
    Private bGanzAnders1 As Boolean = False
    'Teil2
    Private bAnders2 As Boolean = False

    ''' <summary>
    ''' Name supplied by the caller for a new plan. It is also used as the caption text for the
    ''' document dialog.
    ''' </summary>
    Public Sigename As String = ""
    Private bInspListe As Boolean = False
    Private bInLoad As Boolean = False
    Private bGesperrt As Boolean = False
    ''' <summary>
    ''' Effective rights level after Load. A value of 1 means read-only: controls are disabled and
    ''' every menu switch forces a full reload of the target child.
    ''' </summary>
    Private nMandatoryBerecht As Integer
    ''' <summary>
    ''' Upper bound applied to the rights level from CheckAccessAndClose. With the default 3, a
    ''' computed level of 3 stays 3, while OrgRecht = 2 would cap it to 2.
    ''' </summary>
    Public OrgRecht As Integer = 3

    ''' <summary>
    ''' The order matters: rights are needed before the record is reserved, and the record must
    ''' exist before the children are built with its number.
    ''' </summary>
    Private Sub frmSigeAlternativeStart_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim tmpDBDatenSup As New DBDaten(AppGlobals.FDB)
        Dim StartzumAblaufplan As String = ""

        ' Counts form openings only in debug mode.
        If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(Me.Name)
        Me.Icon = My.Resources.vzk


        CamPicture.Visible = DatabaseUpdater.show4WegweiserFilm
        HelpToolTip.SetToolTip(Me.CamPicture, "Bautagebuchansicht aufrufen")

        Me.Cursor = Cursors.WaitCursor
        ' Shows the mass-delete notice dialog in its alternative-plan mode. The dialog is widened
        ' by 62 and Panel1 is shifted right by the same 62, so the buttons keep their place
        ' relative to the wider label.
        If AppGlobals.TableNames.ShowStatusBar Then
            Dim fCls As New frmSigeClsMassLoesch
            Dim tmp As String = Fibu("ALT")
            fCls.Width = fCls.Width + 62
            fCls.Height = fCls.Height + 25
            fCls.NoticeLabel.Text = tmp

            fCls.NoticeLabel.Width = fCls.NoticeLabel.Width + 30
            fCls.NoticeLabel.Height = fCls.NoticeLabel.Height + 18
            fCls.NoticeLabel.AutoSize = False
            fCls.TitleLabel2.Text = "Sige- und Bauplan Alternativ"
            fCls.FuerAlternative = True
            fCls.SaveCheckBox.Width = fCls.SaveCheckBox.Width + 40

            ' Only NoButton remains visible, relabelled with the delete question, so this call
            ' does not offer a separate Yes choice.
            fCls.YesButton.Visible = False
            Dim o As New Point
            o = Nothing
            o.X = fCls.Panel1.Location.X + 62
            o.Y = fCls.Panel1.Location.Y
            fCls.Panel1.Location = o
            fCls.NoButton.Text = "Alternative Bauplan und Sigeplan bei den ausgewählten Datensätzen löschen?"

            fCls.ShowDialog()
        End If

        'Für RGUT Schreibrecht abchecken
        If ObjID > 0 Then
            ' An existing plan is checked against the "chkMandatory" control. A new plan is
            ' checked without a named control.
            nMandatoryBerecht = AppGlobals.CheckAccessAndClose(Me.Controls, Me, "chkMandatory")
        Else
            nMandatoryBerecht = AppGlobals.CheckAccessAndClose(Me.Controls, Me, Nothing)
        End If
        If OrgRecht < nMandatoryBerecht Then nMandatoryBerecht = OrgRecht

        If ObjID > 0 Then
            ' A missing row means the plan was deleted after it was listed. bNichtSpeichern and
            ' DialogResult.Abort then let the form close without saving.
            tmpDBDatenSup.HoleDaten("SELECT * FROM dbSigeplan WHERE SigeplanNr = " + ObjID.ToString, True, False)
            'gelöscht?
            If tmpDBDatenSup.AnzahlZeilen = 0 Then
                MsgBox("Aufgerufener Sigeplan existiert nicht mehr.", MsgBoxStyle.Information, gCaption)
                bNichtSpeichern = True
                Me.DialogResult = DialogResult.Abort
                Me.Close()
                Exit Sub
            End If
            Me.PlanNameBox.Text = tmpDBDatenSup.Tabelle.Rows(0)("SigeplanName").ToString
            AkSigeplanNr = ObjID
            AkSigeplanname = PlanNameBox.Text
            ' The reservation result selects the mode: 1 forces read-only, and 2 marks the form as
            ' locked and closes it. Any other value keeps the computed rights.
            Dim nZw As Integer = clsSigePlanTools.Sigeplanbelegen(ObjID, nMandatoryBerecht)
            If nZw = 1 Then nMandatoryBerecht = 1
            If nZw = 2 Then
                bGesperrt = True
                Me.Close()
                Exit Sub
            End If
        Else
            ' A new plan is inserted before the children are created, so ObjID already holds the
            ' generated number when it is passed to them.
            PlanNameBox.Text = Sigename
            Sigeplaneintragen()
            Dim nZw As Integer = clsSigePlanTools.Sigeplanbelegen(ObjID, nMandatoryBerecht)
        End If
        ' At rights level 1 the parent's own controls are disabled too.
        If nMandatoryBerecht = 1 Then AppGlobals.SetControlsEnabled(Me.Controls, False)

        Try
            ' Every child receives the same record number and rights level and is attached to this
            ' form as an MDI child.
            fSeldario = New frmSigeSeldarioAlternative(ObjID, nMandatoryBerecht)
            fSeldario.MdiParent = Me
            'damit der Schriftzug bei Neueintrag auch da ist
            tmpDBDatenSup.HoleDaten("SELECT * FROM dbSigeplan WHERE SigeplanNr = " + ObjID.ToString, True, False)
            If tmpDBDatenSup.Tabelle.Rows(0)("SigeplanName") Is DBNull.Value Then
                If Sigename.Length > 0 Then
                    Me.PlanNameBox.Text = Sigename
                Else
                    Me.PlanNameBox.Text = ""
                End If
            Else
                Me.PlanNameBox.Text = tmpDBDatenSup.Tabelle.Rows(0)("SigeplanName").ToString
            End If

            fSeldario.Show()
            ' After the construction-plan view loads its data, its BauplanLeft event is routed to
            ' VonBauplanzuTeil2, so that view can open part two at a given record.
            fSeldario.Allesladen()

            'Hier wird der Aufruf der Teil2 geregelt, von Bauplan aus
            AddHandler fSeldario.BauplanLeft, AddressOf VonBauplanzuTeil2

            fSige = New frmSiGeAlternativTeil1(ObjID, nMandatoryBerecht)
            fSige.MdiParent = Me
            fSige.Show()

            ' Teil2
            fTeil2 = New frmSiGeAlternativTeil2(ObjID, nMandatoryBerecht)
            ' All three children are shown here, and the construction-plan view is brought to the
            ' front afterwards, so it is the one visible at start.
            fTeil2.MdiParent = Me
            fTeil2.Show()



            ' Highlights the Ablaufplan menu entry to match the child that ends up in front.
            BauioeffnenUserConDB(fSeldario)

            fSeldario.BringToFront()
            fSeldario.Scrollbalkenanpassen()
            Me.Cursor = Cursors.Default
            ' From here on NeueGroesse writes every size change to the settings, including the
            ' changes caused by restoring the saved size below.
            bInLoad = True
            ' The saved size uses (-1, -1) as a marker for "maximized", which FormClosing writes.
            ' A width of 0 means no saved size, so only centring is done.
            If My.Settings.SigeAlterSize.Width = -1 And My.Settings.SigeAlterSize.Height = -1 Then
                Me.WindowState = FormWindowState.Maximized
            ElseIf My.Settings.SigeAlterSize.Width <> 0 Then
                Me.Size = My.Settings.SigeAlterSize
                If Not ModGlobal.pfcCenterFrm(Me, "") Then Me.CenterToParent()
            Else
                If Not ModGlobal.pfcCenterFrm(Me, "") Then Me.CenterToParent()
            End If

            ' Below rights level 2 for "chkMandatory", the plan name cannot be edited.
            If AppGlobals.CheckAccessAndClose(Me.Controls, Me, "chkMandatory") < 2 Then PlanNameBox.Enabled = False

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False)
        End Try

    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Ctrl+Tab is reported as handled without calling the base class, so the key does not reach
    ''' the default MDI child switching.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim blnRet As Boolean
        If keyData = (Keys.Tab Or Keys.Control) Then
            blnRet = True
        Else
            blnRet = MyBase.ProcessCmdKey(msg, keyData)
        End If
        Return blnRet
    End Function

    ''' <summary>
    ''' Runs when the construction-plan view raises BauplanLeft. Part two loads its data only if its
    ''' InputBox is still empty, then jumps to the record number carried by the event.
    ''' </summary>
    Public Sub VonBauplanzuTeil2(e As SigeAltSeldarioEventArg)
        Try
            Dim nSatznummer As Integer = e.Satznummer
            BauioeffnenUserConDB(fTeil2)
            If fTeil2.InputBox.Text.Length = 0 Then
                fTeil2.Datenladen()
            End If
            fTeil2.GehezuSatzmitTs2Nr(nSatznummer)
            fTeil2.BringToFront()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False)
        End Try
    End Sub

    ''' <summary>
    ''' An empty name keeps the form open with focus on the name box. Otherwise the name is saved
    ''' before closing.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs)
        If PlanNameBox.Text = "" Then
            MsgBox("Neuen Sigeplan aufnehmen?", MsgBoxStyle.Information, gCaption)
            PlanNameBox.Focus()
            Exit Sub
        Else
            Sigeplaneintragen()
        End If
        Close()
    End Sub

    ''' <summary>
    ''' Inserts a new dbSigeplan row when ObjID is 0, otherwise renames the existing row. Errors are
    ''' reported and swallowed, so callers go on even if the save failed.
    ''' </summary>
    Private Sub Sigeplaneintragen()
        Try
            Dim dRow As DataRow
            Dim lokDBDaten As New DBDaten(AppGlobals.FDB)
            Dim tmpDBDatenSup As New DBDaten(AppGlobals.FDB)
            ' The insert reads the full table only to get a row with the right schema. VersionsNr
            ' starts at 1.
            If ObjID = 0 Then
                Dim bError As Boolean = tmpDBDatenSup.HoleDaten("SELECT * FROM dbSigeplan", True, False)
                dRow = tmpDBDatenSup.Tabelle.NewRow
                dRow("SigeplanName") = PlanNameBox.Text
                dRow("VersionsNr") = 1
                ' A BstID below 1 (default -1) leaves the column unset, so the plan is linked to
                ' an inspection only when one was given.
                If Not BstID < 1 Then dRow("BstID") = BstID
                tmpDBDatenSup.Tabelle.Rows.Add(dRow)
                tmpDBDatenSup.Speichern("", Nothing)
                ' SigeplanNr is read back from the added row after Speichern, which fills in the
                ' generated key. ObjID then holds it for every later save, document call and
                ' release.
                ObjID = CInt(dRow("SigeplanNr").ToString)
            Else
                ' Assumes the row exists. Load has already checked this for existing plans.
                tmpDBDatenSup.HoleDaten("SELECT * FROM dbSigeplan WHERE SigeplanNr = " + ObjID.ToString, True, False)
                tmpDBDatenSup.Tabelle.Rows(0)("SigeplanName") = PlanNameBox.Text
                tmpDBDatenSup.Speichern("", Nothing)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False)
        End Try
    End Sub

    ''' <summary>
    ''' The locked case returns before the Try, so the Finally release does not run for a plan this
    ''' form never reserved.
    ''' </summary>
    Private Sub frmSigeAlternativeStart_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If bGesperrt Then Exit Sub
        Try

            ' An existing plan cannot be closed with an empty name. The close is cancelled and
            ' focus goes back to the name box.
            If String.Equals(PlanNameBox.Text, "") And AkSigeplanNr > 0 Then
                MsgBox("Ohne Namen kann Sigeplan nicht gespeichert werden. " + vbLf + vbLf +
                     "Erfassung des Sigeplan-Namens abbrechen?", MsgBoxStyle.Information, gCaption)
                PlanNameBox.Focus()
                e.Cancel = True
                Exit Sub
            End If
            'Nirgendwo eingetragen, keine Nummer!!!
            If PlanNameBox.Text = "" Then
                ' For a new, unnamed plan the form closes without saving only when bNichtSpeichern
                ' is set or Leerabfrage approves. Otherwise the close is cancelled.
                If bNichtSpeichern Then
                    Exit Sub
                Else
                    If clsSigePlanTools.Leerabfrage(ObjID) Then
                        Exit Sub
                    Else
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            End If

            ' Set before saving so the caller sees OK even though Sigeplaneintragen swallows its
            ' own errors.
            Me.DialogResult = DialogResult.OK

            Sigeplaneintragen()

            ' Reloads the daily appointments of type SigeAlter with the configured range, so
            ' changes to this plan appear in the appointment display.
            DatabaseUpdater.TagesTermine.TagesTermineholen(DatabaseUpdater.TagesTermine.DicTAlterH, DatabaseUpdater.TagesTermine.AnzahlTAlterH, My.Settings.TagesSAlterAnfang, My.Settings.TagesSAlterEnde _
                              , My.Settings.TagesSAlterVoraus, TerminArt.SigeAlter)
            If My.Settings.Tagesanzeige Then DatabaseUpdater.TagesTermine.gTgsTrmAnzeigeSetzen()

            ' A maximized window is saved as (-1, -1), which Load turns back into Maximized.
            ' Otherwise the current size is saved.
            If WindowState = FormWindowState.Maximized Then
                Dim ab As New Size
                ab.Width = -1
                ab.Height = -1
                My.Settings.SigeAlterSize = ab
            Else
                My.Settings.SigeAlterSize = Size
            End If
            My.Settings.frmSigeAlternativeStart = Location
            My.Settings.Save()
            Application.DoEvents()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False)
        Finally
            ' Releases the plan taken by Sigeplanbelegen at load. Being in Finally, it runs on
            ' every path through this handler that lets the form close, including the early exits.
            If Not e.Cancel Then clsSigePlanTools.Freigeben(ObjID)
        End Try
    End Sub

    ''' <summary>
    ''' Paints the form background through the shared helper, with a value based on one third of the
    ''' form width.
    ''' </summary>
    Private Sub frmSigeAlternativeStart_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        modShared.sbBckCol(Me, e, 50, CInt(Me.Width / 3), 0, 0.0)
    End Sub

    Private Sub frmSigeAlternativeStart_ResizeEnd1(sender As Object, e As EventArgs)
        Sigeplaneintragen()
        Close()
    End Sub

    ''' <summary>
    ''' Switches to the construction-plan view. Change flags from the child being left decide
    ''' between a full reload, a partial refresh of links and bars, or no reload.
    ''' </summary>
    Private Sub MenuAblaufplan_Click(sender As Object, e As EventArgs) Handles FlowPlanMenu.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Whitespace other than spaces is not trimmed here, so a name made only of tabs passes
            ' this check.
            If PlanNameBox.Text.Trim(" "c).Length = 0 Then
                MsgBox("Kein Sigeplan-Name eingegeben." + vbCrLf +
                       "Sigeplan-Name ist ein Pflichtfeld.", MsgBoxStyle.Information, gCaption)
                PlanNameBox.Focus()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            ' The menu highlight is set before the check below, so it is correct even when the
            ' view is already active.
            BauioeffnenUserConDB(fSeldario)

            ' Clicking the menu of the child already in front does nothing more.
            If Me.ActiveMdiChild Is fSeldario Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            ' Leaving part one with edits marks the construction plan for refresh and part two for
            ' reload. bAnders2 stays set until the Teil2 menu uses it.
            If Me.ActiveMdiChild Is fSige Then
                If fSige.bRechtsAnders Then
                    bRechtsAnders = True
                    bAnders2 = True
                End If
                If fSige.bGanzAnders Then
                    bGanzAnders = True
                    bAnders2 = True
                End If
            End If
            ' Leaving part two first writes its dates to the database. Edits there force a full
            ' reload here and mark part one for reload (bGanzAnders1).
            If Me.ActiveMdiChild Is fTeil2 Then
                fTeil2.DatuminDB()
                If fTeil2.bRechtsAnders = True Then
                    bGanzAnders = True
                    bGanzAnders1 = True
                End If
            End If
            ' Read-only mode always reloads fully, so the view shows current data saved by others.
            If nMandatoryBerecht = 1 Then
                bGanzAnders = True
            End If
            ' A full reload clears bRechtsAnders, so the partial refresh below is skipped. It
            ' would repeat work the full reload already did.
            If bGanzAnders Then
                fSeldario.Allesnachlinks()
                fSeldario.Allesladen()
                bRechtsAnders = False
            End If
            ' Partial refresh: the links, key points, which follow the EnableCheck state, and the
            ' bars are re-read without a full reload.
            If bRechtsAnders Then 'irgendwas rechts anders
                fSeldario.Allesnachlinks()
                fSeldario.VerknPunkteLaden()
                fSeldario.KPunkteAnzeigen(fSeldario.EnableCheck.Checked)
                fSeldario.Balkeneinlesen()
            End If

            ' Both the view's flags and this form's flags are cleared, so the next switch starts
            ' from a clean state.
            fSeldario.bGanzAnders = False
            fSeldario.bRechtsanders = False

            bGanzAnders = False
            bRechtsAnders = False
            fSeldario.BringToFront()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Switches to part one. Its tree is reloaded when it is still empty, when another child
    ''' reported edits, or in read-only mode.
    ''' </summary>
    Private Sub tTOPsDoku_Click(sender As Object, e As EventArgs) Handles DocMenu.Click
        Try
            If PlanNameBox.Text.Trim(" "c).Length = 0 Then
                MsgBox("Kein Sigeplan-Name eingegeben." + vbCrLf +
                       "Sigeplan-Name ist ein Pflichtfeld.", MsgBoxStyle.Information, gCaption)
                PlanNameBox.Focus()
                Exit Sub
            End If
            ' Returns before the wait cursor and highlight are set, because part one is already in
            ' front.
            If Me.ActiveMdiChild Is fSige Then
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            BauioeffnenUserConDB(fSige)

            ' Any edit in the construction-plan view marks both part one and part two for reload.
            If Me.ActiveMdiChild Is fSeldario Then
                If fSeldario.bRechtsanders Then
                    bGanzAnders1 = True
                    bAnders2 = True
                End If
                If fSeldario.bGanzAnders Then
                    bGanzAnders1 = True
                    bAnders2 = True
                End If
            End If
            ' Edits in part two also set bRechtsAnders, which the next Ablaufplan click uses for a
            ' partial refresh.
            If Me.ActiveMdiChild Is fTeil2 Then
                If fTeil2.bRechtsAnders Then
                    bRechtsAnders = True
                    bGanzAnders1 = True
                End If
            End If
            If nMandatoryBerecht = 1 Then bGanzAnders1 = True
            ' Example: with an empty tree or bGanzAnders1 = True, TSiGeladen runs. With a filled
            ' tree and no flags, the loaded tree is only brought to the front.
            If fSige._structureTreeView.Nodes.Count = 0 Or bGanzAnders1 Then fSige.TSiGeladen()
            fSige.bGanzAnders = False
            fSige.bRechtsAnders = False
            fSige._structureTreeView.Focus()
            fSige.BringToFront()
            bGanzAnders1 = False
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False)
        End Try

    End Sub

    ''' <summary>
    ''' Switches to part two. It reloads when bAnders2 was set by an edit elsewhere or by read-only
    ''' mode, or when its InputBox shows nothing is loaded yet.
    ''' </summary>
    Private Sub MenuTeil2_Click(sender As Object, e As EventArgs) Handles Part2Menu.Click
        Try
            If PlanNameBox.Text.Trim(" "c).Length = 0 Then
                MsgBox("Kein Sigeplan-Name eingegeben." + vbCrLf +
                       "Sigeplan-Name ist ein Pflichtfeld.", MsgBoxStyle.Information, gCaption)
                PlanNameBox.Focus()
                Exit Sub
            End If
            If Me.ActiveMdiChild Is fTeil2 Then
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            BauioeffnenUserConDB(fTeil2)

            ' Edits in the construction-plan view also mark part one, so both other children
            ' reload on their next visit.
            If Me.ActiveMdiChild Is fSeldario Then
                If fSeldario.bRechtsanders Then
                    bGanzAnders1 = True
                    bAnders2 = True
                End If
                If fSeldario.bGanzAnders Then
                    bGanzAnders1 = True
                    bAnders2 = True
                End If
            End If

            ' Edits in part one set bRechtsAnders, which the Ablaufplan handler uses later for its
            ' partial refresh.
            If Me.ActiveMdiChild Is fSige Then
                If fSige.bRechtsAnders Then
                    bRechtsAnders = True
                    bAnders2 = True
                End If
            End If
            If nMandatoryBerecht = 1 Then bAnders2 = True

            ' Only bAnders2 and part two's own flag are cleared here. bGanzAnders1 and
            ' bRechtsAnders stay set for the other menus.
            If bAnders2 Or fTeil2.InputBox.Text = "" Then fTeil2.Datenladen()


            fTeil2.bRechtsAnders = False
            bAnders2 = False
            fTeil2.BringToFront()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Marks the menu entry of the given child with the shared highlight colour. All three entries
    ''' are reset first, so at most one stays highlighted, and none for a form that is not a child.
    ''' </summary>
    Private Sub BauioeffnenUserConDB(ByVal Form As Form)
        Try
            'Alle deaktivieren
            FlowPlanMenu.BackColor = Drawing.Color.FromKnownColor(KnownColor.Control)
            DocMenu.BackColor = Drawing.Color.FromKnownColor(KnownColor.Control)
            Part2Menu.BackColor = Drawing.Color.FromKnownColor(KnownColor.Control)

            If Form Is fSeldario Then
                FlowPlanMenu.BackColor = modShared.bCol
            End If
            If Form Is fSige Then
                DocMenu.BackColor = modShared.bCol
            End If
            If Form Is fTeil2 Then
                Part2Menu.BackColor = modShared.bCol
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the form from outside. An empty or all-space name asks Leerabfrage first: approval
    ''' closes without saving, refusal returns focus to the name box.
    ''' </summary>
    Public Sub Alterclose()

        Try
            ' A non-empty name closes normally, and FormClosing then saves it.
            If String.Equals(PlanNameBox.Text.Trim(" "c), "") Then
                If clsSigePlanTools.Leerabfrage(ObjID) Then
                    bNichtSpeichern = True
                    Close()
                Else
                    PlanNameBox.Focus()
                End If
            Else
                Close()
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Escape restores the name the plan had when opened. For a new plan, where AkSigeplanname is
    ''' empty, nothing is restored.
    ''' </summary>
    Private Sub frmSigeAlternativeStart_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            If AkSigeplanname.Length > 0 Then PlanNameBox.Text = AkSigeplanname
        End If
    End Sub

    ''' <summary>
    ''' Besides restoring the name, it sets bInspListe so the KeyPress that follows Escape in the
    ''' name box is swallowed.
    ''' </summary>
    Private Sub txtSigeplanname_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles PlanNameBox.KeyDown
        If e.KeyCode = Keys.Escape Then
            If AkSigeplanname.Length > 0 Then PlanNameBox.Text = AkSigeplanname
            bInspListe = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The flag covers exactly one KeyPress: it is cleared on every call, whether or not it
    ''' suppressed the key.
    ''' </summary>
    Private Sub txtSigeplanname_KeyPress(sender As Object, e As KeyPressEventArgs) Handles PlanNameBox.KeyPress
        If bInspListe Then
            e.Handled = True
        End If
        bInspListe = False
    End Sub


    Private Sub frmSigeAlternativeStart_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        NeueGroesse()
    End Sub

    ''' <summary>
    ''' Runs on both SizeChanged and ResizeEnd. The construction-plan view is re-laid out only while
    ''' it is in front, and the size is saved only after Load has reached its geometry step.
    ''' </summary>
    Private Sub NeueGroesse()
        If fSeldario IsNot Nothing Then
            If Me.ActiveMdiChild Is fSeldario Then fSeldario.NeueGroesse()
        End If
        If bInLoad Then
            My.Settings.SigeAlterSize = Me.Size
            My.Settings.Save()
        End If

    End Sub

    Private Sub frmSigeAlternativeStart_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        NeueGroesse()
    End Sub

    ''' <summary>
    ''' Each time the mouse leaves the name box, the current name is written to the database,
    ''' whether or not it changed.
    ''' </summary>
    Private Sub SigeAltDatenneuladen(ByVal sender As Object, ByVal e As System.EventArgs) Handles PlanNameBox.MouseLeave
        Sigeplaneintragen()
    End Sub

    ''' <summary>
    ''' Opens the help film for the child in front. Nothing opens when no child is active.
    ''' </summary>
    Private Sub picF1_Click(sender As Object, e As EventArgs) Handles picF1.Click
        If Me.ActiveMdiChild Is fSeldario Then
            Dim sFilm As String = "frmSigeAlterBauplan"
            lorreVel.Hilfe.showFilm(sFilm)
            Exit Sub
        End If
        If Me.ActiveMdiChild Is fSige Then
            lorreVel.Hilfe.showFilm("Sigeplan_SiGe")
            Exit Sub
        Else
            If Me.ActiveMdiChild Is fTeil2 Then
                lorreVel.Hilfe.showFilm("frmSige_Sigeplan_Nach_der_Ausführung")
            Else
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same film choice as picF1_Click, triggered from the camera picture, which Load shows only
    ''' when show4WegweiserFilm is set.
    ''' </summary>
    Private Sub CamPicture_Click(sender As Object, e As EventArgs) Handles CamPicture.Click
        If Me.ActiveMdiChild Is fSeldario Then
            Dim sFilm As String = "frmSigeAlterBauplan"
            Hilfe.showFilm(sFilm)
            Exit Sub
        End If
        If Me.ActiveMdiChild Is fSige Then
            Hilfe.showFilm("Sigeplan_SiGe")
            Exit Sub
        Else
            If Me.ActiveMdiChild Is fTeil2 Then
                Hilfe.showFilm("frmSige_Sigeplan_Nach_der_Ausführung")
            Else
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' On leaving the name box, an empty name refocuses it with a message. A name rejected by the
    ''' special-character check is not saved, and a valid name is saved at once.
    ''' </summary>
    Private Sub txtSigeplanname_LostFocus(sender As Object, e As EventArgs) Handles PlanNameBox.Leave
        If PlanNameBox.Text.Trim(" "c).Length = 0 Then
            MsgBox("Kein Sigeplan-Name eingegeben." + vbCrLf +
                   "Sigeplan-Name ist ein Pflichtfeld.", MsgBoxStyle.Information, gCaption)
            PlanNameBox.Focus()
            Exit Sub
        End If

        If modShared.NamemitSonderzeichen(PlanNameBox, False, True) Then Exit Sub
        Sigeplaneintragen()
    End Sub

    ''' <summary>
    ''' Opens the document manager for this plan. For a plan without a number, Yes first saves it so
    ''' the documents attach to a real SigeplanNr.
    ''' </summary>
    Private Sub btnDoku_Click(sender As Object, e As EventArgs) Handles DocButton.Click
        Try
            If ObjID < 1 Then
                Dim o As MsgBoxResult = MsgBox("Dokumente zum Sigeplan aufrufen?", MsgBoxStyle.YesNo, gCaption)
                If o = MsgBoxResult.No Then Exit Sub
                ' A new plan is inserted here even if its name is still empty.
                Sigeplaneintragen()
            End If

            Dim frmDK As New frmDokuVerwaltung
            With frmDK
                .Tabelle = MVerweis_DokuSigeAlter
                .ExtNr = ObjID.ToString
                frmDK.PrmSt = nMandatoryBerecht
                ' The caption uses the caller's Sigename field, not the current text of the name
                ' box.
                .Aufruftext = "Sigeplan: " + Sigename
                ' Fades this form around the modal dialog and restores it after the dialog closes.
                FadeEffect.BeginFadeIn(Me, False)
                .ShowDialog()
                FadeEffect.BeginFadeOut(Me)
            End With
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False)
        End Try
    End Sub

End Class
