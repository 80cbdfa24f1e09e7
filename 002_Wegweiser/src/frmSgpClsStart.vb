' Hosts one Sigeplan record as an MDI parent with four child forms: a schedule, a tree, a
' visualization and an inspection log. Load checks access, then either loads and reserves an
' existing row or inserts a new one with three default modules, and only then builds the children,
' because each child is constructed with the record ID and the access level. The menu items, MDI
' activation and resize handlers all go through the *aktivieren methods. These methods use
' SelectedChildIndex and the flags bGanzanders, bRechtsanders and bGrosseneueingestellt to decide
' which children to reload or resize. FormClosing guards the name field, saves, stores the window
' size and releases the record.
Option Explicit On
Imports lorreVel
Imports C1.Win.C1FlexGrid

Public Class frmSgpClsStart
    ''' <summary>
    ''' ID of the Sigeplan row. Load reads an existing row when it is above zero. When it is zero,
    ''' Speichern inserts a row and writes the new ID back here.
    ''' </summary>
    Public ObjID As Integer
    Public ObjAction As Integer
    ''' <summary>
    ''' Written to BaustellenID of a new row only when above zero, so the default -1 leaves that
    ''' column unset.
    ''' </summary>
    Public BstID As Integer = -1
    ''' <summary>
    ''' Last name known to be stored. Comparing it with the text box detects a changed name and a
    ''' name that was cleared after being set.
    ''' </summary>
    Public Sigename As String = ""
    ''' <summary>
    ''' Upper bound for prmst, applied in Load after the reservation result has been evaluated.
    ''' </summary>
    Public OrgRecht As Integer = 3
    ''' <summary>
    ''' Set when the window is resized while the schedule or visualization is not the active child,
    ''' so the size is applied when that child is next shown.
    ''' </summary>
    Dim bGrosseneueingestellt As Boolean = False
    Private WithEvents fSgpClsPlanSeldarioZeiten As frmSgpClsSeldarioAblaufPlan
    Private WithEvents fSgpClsBaum As TreeForm = Nothing
    Private WithEvents fSgpClsVisu As frmSgpClsVisu = Nothing
    Private WithEvents fSgpBegpro2 As InspectionLogForm = Nothing
    ''' <summary>
    ''' Access level returned by CheckAccessAndClose. Below 2, the name box is disabled and no
    ''' modules are inserted. The value is handed to every child form.
    ''' </summary>
    Dim prmst As Integer
    ''' <summary>
    ''' 0 = schedule, 1 = tree, 2 = visualization, 3 = inspection log. This matches the order used
    ''' with MdiChildren in Load.
    ''' </summary>
    Dim SelectedChildIndex As Integer
    ''' <summary>
    ''' When true, FormClosing accepts a close with an empty name without asking Leerabfrage.
    ''' </summary>
    Dim Speichern2 As Boolean = False
    ''' <summary>
    ''' When true, Formfestlegen reloads the children that are not selected on the next tab switch.
    ''' Inserting a module sets it.
    ''' </summary>
    Public bGanzanders As Boolean = False
    ''' <summary>
    ''' Promoted to bGanzanders by the next schedule, tree or visualization activation, then cleared
    ''' by Formfestlegen.
    ''' </summary>
    Public bRechtsanders As Boolean = False
    ''' <summary>
    ''' Set by SizeChanged while the tree is not active and cleared by Baumaktivieren.
    ''' </summary>
    Dim bLinksanders As Boolean = False
    ''' <summary>
    ''' True while Load runs, so MdiChildActivate ignores the activations caused by showing each
    ''' child.
    ''' </summary>
    Dim bStarten As Boolean = True
    Dim bModalShowing As Boolean = False
    Public Event WirdGeschlossen()
    ''' <summary>
    ''' Result of Sigeplanbelegen for an existing record. FormClosing saves only when it is below 2;
    ''' a new record leaves it at 0.
    ''' </summary>
    Dim sgret As Integer

    Private Sub frmSgpClsStart_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.bStarten = True
            Me.Icon = My.Resources.vzk
            If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(Me.Name)
            ' The third argument differs only by whether an existing record is being opened.
            If ObjID > 0 Then
                prmst = AppGlobals.CheckAccessAndClose(Me.Controls, Me, "ObjID")
            Else
                prmst = AppGlobals.CheckAccessAndClose(Me.Controls, Me, Nothing)
            End If
            My.Settings.Reload()
            ' The inspection log is created before the record branch because Speichern, called for
            ' a new record, writes SigeplanID and Baustellenr into it without a null check.
            fSgpBegpro2 = New InspectionLogForm()
            fSgpBegpro2.FormBorderStyle = FormBorderStyle.None
            fSgpBegpro2.ControlBox = False
            fSgpBegpro2.ShowInTaskbar = False
            fSgpBegpro2.StartPosition = FormStartPosition.WindowsDefaultLocation
            fSgpBegpro2.WindowState = FormWindowState.Maximized
            fSgpBegpro2.MdiParent = Me
            fSgpBegpro2.AccessLevel = prmst
            If ObjID > 0 Then
                ' Ladefunktion Sigeplan
                fSgpBegpro2.SigeplanID = ObjID
                fSgpBegpro2.Baustellenr = BstID
                fSgpBegpro2.Endedatum = Nothing

                Dim TblSige As New DBDaten(AppGlobals.FDB)
                ' Recordset holen
                TblSige.HoleDaten("Select * from Sigeplan where ID=" & Me.ObjID.ToString, True)

                ' No matching row: Speichern2 lets FormClosing accept the close despite the empty
                ' name, and the Abort result tells the caller the form did not open.
                If TblSige.AnzahlZeilen = 0 Then
                    MsgBox("Vertragsdatensatz nicht gefunden.", MsgBoxStyle.Information, sCap)
                    Speichern2 = True
                    Me.DialogResult = Windows.Forms.DialogResult.Abort
                    Me.Close()
                    Exit Sub
                End If
                SigeplanNameBox.Text = TblSige.Tabelle.Rows(0).Item("name").ToString
                ' Löschschutz setzen
                sgret = clsSigePlanTools.Sigeplanbelegen(ObjID, prmst)
                ' Reservation result 1 drops access to level 1. OrgRecht then caps it further.
                ' Example: prmst 3 and OrgRecht 2 give 2, but sgret 1 gives 1 either way.
                If sgret = 1 Then
                    prmst = 1
                End If
                ' Berechtigung checken
                If OrgRecht < prmst Then prmst = OrgRecht
                ' Closing here runs FormClosing with sgret = 2, so the record is not saved on the
                ' way out.
                If sgret = 2 Then
                    ' Datensatz wird gelöscht, jetzt schon schliessen
                    Me.Close()
                    Exit Sub
                End If
            Else
                ' Neuanlage
                SigeplanNameBox.Text = Me.Sigename
                Me.Speichern()
                Dim TblFirma As New DBDaten(AppGlobals.FDB)
                TblFirma.HoleDaten("Select * from Baustelle where gewerkid=33", False)
                ' Each call reads max(position) first, so on a fresh plan the three modules get
                ' positions 1, 2 and 3. Neu = 0 also copies the fixed modules for each one.
                Dim ncid As Integer = GewEinfuegenDaten(66, "Baustelleneinrichtung", 0)
                ncid = GewEinfuegenDaten(67, "Baubetriebsmittel", 0)
                ncid = GewEinfuegenDaten(68, "Baumaterial", 0)
                clsSigePlanTools.Sigeplanbelegen(ObjID, prmst)
            End If

            clsAms.checkAmsNr(clsAms.getAmsNr, True)
            ModShared.chkAppAge("")
            ' Set again because prmst may have been lowered by the reservation result or OrgRecht
            ' after the first assignment.
            fSgpBegpro2.AccessLevel = prmst
            fSgpBegpro2.Show()
            ' Children are built only now, since their constructors take the final ObjID and
            ' prmst.
            fSgpClsPlanSeldarioZeiten = New frmSgpClsSeldarioAblaufPlan(Me.ObjID, prmst)
            fSgpClsPlanSeldarioZeiten.MdiParent = Me
            fSgpClsPlanSeldarioZeiten.DocButton.Image = My.Resources.vts.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            fSgpClsPlanSeldarioZeiten.DocButton.Image.Tag = "VisuFarbtuch"
            fSgpClsPlanSeldarioZeiten.Show()
            '
            fSgpClsBaum = New TreeForm(Me.ObjID, prmst)
            fSgpClsBaum.MdiParent = Me
            fSgpClsBaum.DragTargetButton.Image = My.Resources.vts.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            fSgpClsBaum.DragTargetButton.Image.Tag = "VisuFarbtuch"
            fSgpClsBaum.Show()
            '
            fSgpClsVisu = New frmSgpClsVisu(Me.ObjID, prmst)
            fSgpClsVisu.MdiParent = Me
            fSgpClsVisu.DocumentationButton2.Image = My.Resources.vts.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            fSgpClsVisu.DocumentationButton2.Image.Tag = "VisuFarbtuch"
            fSgpClsVisu.Show()
            '
            fSgpClsPlanSeldarioZeiten.Linksmalen()
            fSgpClsPlanSeldarioZeiten.Rechtsmalen()
            fSgpClsPlanSeldarioZeiten.BringToFront()
            fSgpClsPlanSeldarioZeiten.NeueGroesse()

            ' Reopens on the inspection log if that was the last tab used; otherwise the schedule
            ' stays in front as index 0.
            If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Begehungsprotokoll Then
                SelectedChildIndex = 3
                Me.SetMenuFarben(fSgpBegpro2)
                fSgpBegpro2.BringToFront()
            Else
                SelectedChildIndex = 0
                Me.SetMenuFarben(fSgpClsPlanSeldarioZeiten)
            End If
            MainMenuStrip.AllowMerge = True
            MdiChildren.SetValue(fSgpClsPlanSeldarioZeiten, 0)
            MdiChildren.SetValue(fSgpClsBaum, 1)
            MdiChildren.SetValue(fSgpClsVisu, 2)
            MdiChildren.SetValue(fSgpBegpro2, 3)
            ' Width and height of -1 are what FormClosing stores for a maximized window. A width
            ' of 0 restores no size and only centres the form. Any other width restores the size
            ' and then centres it.
            If My.Settings.SgpClassic20Size.Width = -1 And My.Settings.SgpClassic20Size.Height = -1 Then
                Me.WindowState = FormWindowState.Maximized
            ElseIf My.Settings.SgpClassic20Size.Width <> 0 Then
                Me.Size = My.Settings.SgpClassic20Size
                If Not ModGlobal.pfcCenterFrm(Me, "") Then Me.CenterToParent()
            Else
                If Not ModGlobal.pfcCenterFrm(Me, "") Then Me.CenterToParent()
            End If
            ' Below level 2 the name cannot be changed, so the rename paths in Leave and Speichern
            ' keep the stored name.
            If prmst < 2 Then
                SigeplanNameBox.Enabled = False
            End If
            ' Syncs the stored-name copy with the box, so the first Leave sees no change and
            ' writes nothing.
            Sigename = SigeplanNameBox.Text
            ' An empty name is marked as mandatory. The activation methods refuse to switch to
            ' tree, visualization or log until it is filled.
            If SigeplanNameBox.Text.Trim = "" Then
                SigeplanNameBox.BackColor = colMndFld
                SigeplanNameBox.Focus()
            End If
            ' Sort numbers are assigned on every open, after the tree form has been shown.
            fSgpClsBaum.ModSortNummernvergeben()

            Dim w As Panel = Me.fSgpClsPlanSeldarioZeiten.ListPanel
            ' The list panel grows by one scroll bar height once per load.
            w.Height += SystemInformation.HorizontalScrollBarHeight
            ' From here on, MdiChildActivate reacts to child switches.
            Me.bStarten = False
        Catch ex As Exception
            ' An exception skips the remaining setup steps and leaves bStarten true, so child
            ' activations are then ignored.
            clsJvErr.jvErr(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Hover and leave swap the documentation button image through getBtnPic, with true for hover
    ''' and false for leave.
    ''' </summary>
    Private Sub btnPics_ME(ByVal sender As Object, ByVal e As System.EventArgs) Handles DocumentationButton.MouseHover
        Dim btn As Button = CType(sender, Button)
        btn.Image = btnPics.getBtnPic(btn.Image, True)
    End Sub
    Private Sub btnPics_ML(ByVal sender As Object, ByVal e As System.EventArgs) Handles DocumentationButton.MouseLeave
        Dim btn As Button = CType(sender, Button)
        btn.Image = btnPics.getBtnPic(btn.Image, False)
    End Sub
    ''' <summary>
    ''' Inserts the Sigeplan row when ObjID is 0, otherwise renames the existing row and saves the
    ''' inspection log. Sigename is updated only when no exception occurs and the uniqueness check
    ''' does not stop the save.
    ''' </summary>
    Public Sub Speichern()
        Try
            Dim Newrow As DataRow
            Dim Tbl As New DBDaten(AppGlobals.FDB)
            Dim Sigtbl As New DBDaten(AppGlobals.FDB)
            If Me.ObjID = 0 Then
                ' The query is used to obtain the table columns for a new row.
                Dim ok As Boolean = Sigtbl.HoleDaten("select * from Sigeplan WHERE name='-1'", True)
                Newrow = Sigtbl.Tabelle.NewRow
                Newrow.Item("name") = SigeplanNameBox.Text
                Newrow.Item("Status") = 2
                If BstID > 0 Then
                    Newrow.Item("BaustellenID") = BstID
                End If
                Newrow.Item("BearbeiterID") = HoleglobalenBearbeiter(AppGlobals.FDB)
                Sigtbl.Tabelle.Rows.Add(Newrow)
                Sigtbl.Speichern()
                ' The added row is read back as Rows(0) after saving, and its ID is converted to
                ' Integer on assignment.
                Me.ObjID = Sigtbl.Tabelle.Rows(0).Item("ID").ToString
                fSgpBegpro2.SigeplanID = Me.ObjID
                fSgpBegpro2.Baustellenr = BstID
            Else
                Sigtbl.HoleDaten("Select * from Sigeplan where ID=" & Me.ObjID.ToString, True)
                ' Uniqueness is checked only when the stored name is empty, that is on first
                ' naming. Renaming an already named record writes without the check.
                If Sigtbl.Tabelle.Rows(0).Item("name").ToString = "" Then
                    ' neuer name
                    If Not DocumentTools.ConfirmExistingRecord("Sigeplan", "name", SigeplanNameBox.Text, "Vertragsnummer wird bereits verwendet.", "") Then
                        SigeplanNameBox.Focus()
                        Exit Sub
                    End If
                End If
                Sigtbl.Tabelle.Rows(0).Item("name") = SigeplanNameBox.Text
                Sigtbl.Speichern()
                ' Guarded because Speichern can run during Load before the log form exists only in
                ' theory. In practice it is created first, and its upper and lower parts are saved
                ' with every rename.
                If Not fSgpBegpro2 Is Nothing Then
                    fSgpBegpro2.Obenspeichern()
                    fSgpBegpro2.Untenspeichern()
                End If
            End If
            Sigename = SigeplanNameBox.Text
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try
    End Sub
    Public Sub sgClose()
        ' A name cleared after having been set blocks the close. The box is refocused and nothing
        ' is saved or closed.
        If String.Equals(SigeplanNameBox.Text.Trim(" "), "") And Sigename.Length > 0 Then
            Dim Antwort2 As MsgBoxResult = MsgBox("Sie wollen die Vertragsnummer löschen. Soll der gesamte Vertrag gelöscht werden ?", MsgBoxStyle.Information, sCap)
            SigeplanNameBox.Focus()
            Exit Sub
        End If
        ' An empty name with no stored name is a new record being abandoned. Leerabfrage decides
        ' whether it can go. On true, Speichern2 lets FormClosing skip its own empty-name
        ' handling.
        If String.Equals(SigeplanNameBox.Text.Trim(" "), "") Then
            ' neuer Datensatz wird verworfen
            If clsSigePlanTools.Leerabfrage(Me.ObjID) Then
                ' Datensatz leer, wurde gelöscht
                Me.Speichern2 = True
                Close()
            Else
                SigeplanNameBox.Focus()
            End If
            Exit Sub
        End If

        ' A named record closes normally; saving and release happen in FormClosing.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies every menuefreigabe row whose aufruftext starts with GewerkText into
    ''' BaustellenGewModule for BstGewId, appended after the current highest position. Example:
    ''' existing max position 4 and three matching rows give positions 5, 6 and 7.
    ''' </summary>
    Public Sub FestModule(ByVal BstGewId As Integer, ByVal GewerkText As String)
        Try
            If prmst < 2 Then Exit Sub
            Dim Mtbl As New DBDaten(AppGlobals.SecondaryConnection)
            Dim Tbl2 As New DBDaten(AppGlobals.FDB)
            Dim sql As String = "select * from menuefreigabe"
            ' Single quotes are doubled so the text stays one SQL literal. The trailing % makes it
            ' a prefix match.
            sql = sql & " where aufruftext like '" & Replace(GewerkText, "'", "''") & "%'"
            Mtbl.HoleDaten(sql, True)
            Dim tbl As New DBDaten(AppGlobals.FDB)
            ' A filter that selects no row yields an empty table with the right columns for the
            ' new rows.
            tbl.HoleDaten("Select * from BaustellenGewModule WHERE ID=-1", False)
            Tbl2.HoleDaten("Select max(position) from BaustellenGewModule where BaustellenGewerkId=" & BstGewId, True)
            Dim iOffset As Integer = 0
            For Each dr As DataRow In Mtbl.Tabelle.Rows
                Dim drneu As DataRow = tbl.Tabelle.NewRow
                drneu.Item("BaustellenGewerkid") = BstGewId
                drneu.Item("ImportID") = dr.Item("ImportID")
                drneu.Item("StatId") = "1"
                ' No result row or a NULL max means no modules yet, so numbering starts at 1 and
                ' the offset counts up from there.
                If Tbl2.AnzahlZeilen = 0 Then
                    drneu.Item("Position") = 1 + iOffset
                Else
                    If Tbl2.Tabelle.Rows(0).Item(0) Is DBNull.Value Then
                        drneu.Item("Position") = 1 + iOffset
                    Else
                        drneu.Item("Position") = CInt(Tbl2.Tabelle.Rows(0).Item(0).ToString) + 1 + iOffset
                    End If
                End If
                iOffset += 1
                tbl.Tabelle.Rows.Add(drneu)
            Next
            ' All copied rows are written in one save after the loop. An exception before that
            ' point writes none of them.
            tbl.Speichern()
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Appends one module to the current Sigeplan and returns the BaustellenGewerkid of the saved
    ''' row. It returns 0 when access is below 2 or an exception occurs.
    ''' </summary>
    Public Function GewEinfuegenDaten(ByVal Gewid As Integer, ByVal GewText As String, ByVal Neu As Integer) As Integer
        Dim rueckID As Integer = 0
        Try
            If prmst < 2 Then
                Return (rueckID)
            End If
            Dim icount As Integer
            '
            Dim Tbl2 As New DBDaten(AppGlobals.FDB)
            ' Position is max(position) + 1. Example: existing positions 1 and 2 give 3; no rows
            ' or a NULL max give 1.
            Tbl2.HoleDaten("Select max(position) from SigeplanModule where SigeplanId=" & Me.ObjID, True)
            If Tbl2.AnzahlZeilen = 0 Then
                icount = 0
            Else
                If Tbl2.Tabelle.Rows(0).Item(0) Is DBNull.Value Then
                    icount = 0
                Else
                    icount = Tbl2.Tabelle.Rows(0).Item(0).ToString
                End If
            End If
            Dim Newrow As DataRow
            Dim Tbl As New DBDaten(AppGlobals.FDB)
            ' Same empty-schema technique as in FestModule; the new row becomes Rows(0).
            Tbl.HoleDaten("Select * from SigeplanModule WHERE ID=-1", True)
            Newrow = Tbl.Tabelle.NewRow
            With Newrow
                .Item("Sigeplanid") = Me.ObjID
                .Item("Gewid") = Gewid
                .Item("GewText") = GewText
                .Item("position") = icount + 1
                .Item("neu") = Neu
            End With
            Tbl.Tabelle.Rows.Add(Newrow)
            Tbl.Speichern()
            ' Other children must be reloaded to show the new module, so the next tab switch does
            ' a full redraw.
            bGanzanders = True
            ' The ID is read after Tbl.Speichern and converted from text to Integer.
            rueckID = Tbl.Tabelle.Rows(0).Item("BaustellenGewerkid").ToString
            ' Only modules inserted with Neu = 0 get their fixed entries copied from
            ' menuefreigabe.
            If Neu = 0 Then
                FestModule(rueckID, GewText)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try
        Return (rueckID)
    End Function
    Private Sub frmSgpClsStart_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Clearing a name that was stored cancels the close. Because Cancel is set, the
            ' Finally block does not release the record.
            If SigeplanNameBox.Text.Trim(" ").Length = 0 And Sigename.Length > 0 Then
                Dim Antwort2 As MsgBoxResult = MsgBox("Sie wollen die Vertragsnummer löschen. Soll der gesamte Vertrag gelöscht werden ?", MsgBoxStyle.Information, sCap)
                SigeplanNameBox.Focus()
                e.Cancel = True
                Exit Sub
            End If
            'Details ggf sichern
            If SigeplanNameBox.Text.Trim = "" Then
                If Me.Speichern2 = True Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Exit Sub
                End If
                If clsSigePlanTools.Leerabfrage(Me.ObjID) Then
                    ' Datensatz leer, wurde gelöscht
                    Exit Sub
                End If
                ' Leerabfrage sagt nein, also abbrechen
                e.Cancel = True
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
            ' When the reservation returned 2, the record is neither saved nor used to refresh the
            ' day appointments.
            If sgret < 2 Then
                Me.Speichern()
                DatabaseUpdater.TagesTermine.TagesTermineholen(DatabaseUpdater.TagesTermine.DicTClassic20H, DatabaseUpdater.TagesTermine.AnzahlTClassic20H, My.Settings.TagesSClas20Anfang, My.Settings.TagesSClas20Ende, My.Settings.TagesSClas20Voraus, TerminArt.SigeClassic20)
                If My.Settings.Tagesanzeige = True Then
                    DatabaseUpdater.TagesTermine.gTgsTrmAnzeigeSetzen()
                End If
            End If
            ' A maximized window is stored as -1 by -1, which Load turns back into a maximized
            ' state.
            If Me.WindowState = FormWindowState.Maximized Then
                Dim s As New Size
                s.Width = -1
                s.Height = -1
                My.Settings.SgpClassic20Size = s
            Else
                My.Settings.SgpClassic20Size = Me.Size
            End If
            My.Settings.frmSgpClsStart = Me.Location
            My.Settings.Save()
            DatabaseUpdater.ShowSelectionDialog(Me.Name)
            Application.DoEvents()
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        Finally
            ' Runs on every path out of this handler, including the early Exit Sub returns, so the
            ' lock taken by Sigeplanbelegen is released whenever the close is not cancelled.
            If Not e.Cancel Then clsSigePlanTools.Freigeben(Me.ObjID)
        End Try
    End Sub
    Private Sub tsmiBauablaufplan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConstructionPlanItem.Click
        Me.Bauablaufplanaktivieren()
    End Sub
    Private Sub Bauablaufplanaktivieren()
        Try
            ' Pending right-side changes become a full redraw. Formfestlegen runs before
            ' SelectedChildIndex changes, so it still sees the tab being left. Example: leaving
            ' the tree (1) redraws the schedule and reloads the visualization but skips the tree.
            If bRechtsanders Then
                bGanzanders = True
            End If
            Me.Formfestlegen()
            SelectedChildIndex = 0
            ' When the schedule is already active, the wait cursor, deferred resize and scroll bar
            ' adjustment are all skipped.
            If Me.ActiveMdiChild Is fSgpClsPlanSeldarioZeiten Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            Me.SetMenuFarben(fSgpClsPlanSeldarioZeiten)
            fSgpClsPlanSeldarioZeiten.BringToFront()
            ' Applies a resize that happened while another child was active, then clears the flag.
            If Me.bGrosseneueingestellt Then
                fSgpClsPlanSeldarioZeiten.NeueGroesse()
                Me.bGrosseneueingestellt = False
            End If
            fSgpClsPlanSeldarioZeiten.Scrollbalkenanpassen()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try
    End Sub
    Private Sub tsmiSigeplan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SigeplanMenuItem.Click
        Baumaktivieren()
    End Sub
    Public Sub Baumaktivieren()
        Try
            ' Tree, visualization and log all require a name, so a record cannot be worked on
            ' before it is named.
            If Me.SigeplanNameBox.Text.Trim(" ").Length = 0 Then
                MsgBox("Bitte zuerst Projektname eingeben", MsgBoxStyle.Information, sCap)
                SigeplanNameBox.Focus()
                Exit Sub
            End If
            If bRechtsanders Then bGanzanders = True
            If Me.bLinksanders Then Me.bLinksanders = False
            Me.Formfestlegen()
            SelectedChildIndex = 1
            If Me.ActiveMdiChild Is fSgpClsBaum Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            Me.SetMenuFarben(fSgpClsBaum)
            ' An empty tree is rebuilt from the database. Formfestlegen has already cleared
            ' bGanzanders, so the reset here has no further effect.
            If fSgpClsBaum.ClassTree.Nodes.Count = 0 Then
                ' Formular neu aufbauen bei sigeplanwechsel
                fSgpClsBaum.SigeplanFormLaden()
                Me.bGanzanders = False
            End If
            fSgpClsBaum.BringToFront()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try
    End Sub
    Private Sub tsmiVisualisierung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VisualisationMenuItem.Click
        Visualisierungaktivieren()
    End Sub
    Private Sub Visualisierungaktivieren()
        Try
            If Me.SigeplanNameBox.Text.Trim(" ").Length = 0 Then
                MsgBox("Bitte zuerst Projektname eingeben", MsgBoxStyle.Information, sCap)
                SigeplanNameBox.Focus()
                Exit Sub
            End If
            If bRechtsanders Then bGanzanders = True
            Me.Formfestlegen()
            SelectedChildIndex = 2
            ' Setting SelectedChildIndex before the child is brought to front makes the resulting
            ' MdiChildActivate see an equal index and not call this method again.
            If Me.ActiveMdiChild Is fSgpClsVisu = False Then
                Me.Cursor = Cursors.WaitCursor
                Me.SetMenuFarben(fSgpClsVisu)
            End If
            ' The first visit loads the visualization; later visits only adjust its scroll bars.
            If fSgpClsVisu.bGeladen = False Then
                fSgpClsVisu.Laden()
            Else
                fSgpClsVisu.Scrollbalkenanpassen()
            End If
            fSgpClsVisu.BringToFront()
            ' A resize done while the visualization was hidden is applied here.
            If Me.bGrosseneueingestellt Then
                fSgpClsVisu.NeueGroesse()
                Me.bGrosseneueingestellt = True
            End If
            If DatabaseUpdater.DebugMode Then
                DatabaseUpdater.IncrementEntryCount(fSgpClsVisu.Name)
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads, when bGanzanders is set, every child except the one at SelectedChildIndex. The
    ''' schedule is redrawn, the tree reloaded, and the visualization reloaded after sort numbers
    ''' are reassigned. Both flags are cleared whether or not anything was reloaded.
    ''' </summary>
    Private Sub Formfestlegen()
        Try
            Me.Cursor = Cursors.WaitCursor
            If Me.bGanzanders = True Then
                If SelectedChildIndex <> 0 Then
                    fSgpClsPlanSeldarioZeiten.Linksmalen()
                    fSgpClsPlanSeldarioZeiten.Rechtsmalen()
                End If
                If Not SelectedChildIndex = 1 Then
                    fSgpClsBaum.SigeplanFormLaden()
                End If
                If Not SelectedChildIndex = 2 Then
                    fSgpClsBaum.ModSortNummernvergeben()
                    fSgpClsVisu.Laden()
                End If
            End If
            Me.Cursor = Cursors.Default
            Me.bGanzanders = False
            Me.bRechtsanders = False
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Resets all four menu items to the plain control colour and highlights only the item for
    ''' frmActive. Any other form leaves all four plain.
    ''' </summary>
    Private Sub SetMenuFarben(ByVal frmActive As Form)
        Try
            Me.ConstructionPlanItem.BackColor = Color.FromKnownColor(KnownColor.Control)
            Me.SigeplanMenuItem.BackColor = Color.FromKnownColor(KnownColor.Control)
            Me.VisualisationMenuItem.BackColor = Color.FromKnownColor(KnownColor.Control)
            Me.InspectionMenuItem.BackColor = Color.FromKnownColor(KnownColor.Control)
            Dim myColor As Color = Color.FromKnownColor(KnownColor.ControlLight)
            If frmActive Is fSgpClsBaum Then SigeplanMenuItem.BackColor = myColor
            If frmActive Is fSgpClsPlanSeldarioZeiten Then ConstructionPlanItem.BackColor = myColor
            If frmActive Is fSgpClsVisu Then VisualisationMenuItem.BackColor = myColor
            If frmActive Is fSgpBegpro2 Then
                Me.InspectionMenuItem.BackColor = myColor
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try
    End Sub
    Private Sub txtSigeplanname_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SigeplanNameBox.Leave
        ' Clearing a stored name is undone by putting the old name back, so the check below sees
        ' no change and nothing is written.
        If Sigename.Length > 0 And String.Equals(SigeplanNameBox.Text.Trim(" "), "") Then
            Dim Antwort As MsgBoxResult = MsgBox("Sie wollen die Vertragsnummer löschen. Soll der gesamte Vertrag gelöscht werden ?", MsgBoxStyle.Information, sCap)
            SigeplanNameBox.Focus()
            SigeplanNameBox.Text = Sigename
        End If
        ' Unchanged name means no database access.
        If SigeplanNameBox.Text = Sigename Then Exit Sub
        Dim Tbl As New DBDaten(AppGlobals.FDB)

        ' Recordset holen
        Tbl.HoleDaten("Select * from Sigeplan where ID=" & Me.ObjID.ToString, True)

        ' The name is checked for uniqueness only on first naming, as in Speichern. Sigename is
        ' not updated here; only Load and Speichern change it.
        If Tbl.Tabelle.Rows(0).Item("name").ToString = "" Then
            ' neuer name
            If Not DocumentTools.ConfirmExistingRecord("Sigeplan", "name", SigeplanNameBox.Text, "Vertragsnummer wird bereits verwendet.", "") Then
                SigeplanNameBox.Focus()
                Exit Sub
            End If
        End If
        Tbl.Tabelle.Rows(0).Item("name") = SigeplanNameBox.Text
        Tbl.Speichern()
    End Sub
    Private Sub txtSigeplanname_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        ' Same clear-and-restore rule as Leave. After it, an empty box gets the mandatory colour
        ' and a filled one white.
        If Sigename.Length > 0 And String.Equals(SigeplanNameBox.Text.Trim(" "), "") Then
            Dim Antwort As MsgBoxResult = MsgBox("Sie wollen die Vertragsnummer löschen. Soll der gesamte Vertrag gelöscht werden ?", MsgBoxStyle.Information, sCap)
            SigeplanNameBox.Focus()
            SigeplanNameBox.Text = Sigename
        End If
        If SigeplanNameBox.Text = "" Then
            SigeplanNameBox.BackColor = colMndFld
            Exit Sub
        End If
        SigeplanNameBox.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub tsmiDoku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DocumentationButton.Click
        Try
            ' Documents are stored against the record ID, so an unsaved record must be inserted
            ' first. Answering No opens nothing.
            If ObjID < 1 Then
                Dim Antwort2 As MsgBoxResult = MsgBox("Der Datensatz wird zunächst gespeichert, dann kann die Dokumentenverwaltung gestartet werden.", MsgBoxStyle.YesNo, sCap)
                If Antwort2 = MsgBoxResult.No Then Exit Sub
                Me.Speichern()
            End If
            Dim frmDoku As New frmDokuVerwaltung
            With frmDoku
                .Tabelle = "Sigeplan"
                .ExtNr = Me.ObjID.ToString
                frmDoku.PrmSt = prmst
                .Aufruftext = "Dokumente - " & Me.SigeplanNameBox.Text & " -"
                ' The fade calls bracket the modal dialog, starting before ShowDialog and ending
                ' after it returns.
                FadeEffect.BeginFadeIn(Me, False)
                .ShowDialog()
                FadeEffect.BeginFadeOut(Me)
            End With
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try
    End Sub

    Private Sub btntsmiVisualisierung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picF1.Click
        ' Opens the help destination for the active child. With no matching child, nothing opens.
        If Me.ActiveMdiChild Is fSgpClsPlanSeldarioZeiten Then
            lorreVel.Hilfe.pdfNamedDest(JvHelp)
        ElseIf Me.ActiveMdiChild Is fSgpClsBaum Then
            lorreVel.Hilfe.pdfNamedDest("Hauptreiter Baum")
        ElseIf Me.ActiveMdiChild Is fSgpClsVisu Then
            lorreVel.Hilfe.pdfNamedDest("Hauptreiter Visu")
        ElseIf Me.ActiveMdiChild Is fSgpBegpro2 Then
            lorreVel.Hilfe.pdfNamedDest("Begehungsprotokoll")
        End If
    End Sub
#Region "MDI-Resize abfangen"
    ''' <summary>
    ''' At the end of a drag resize, the schedule is resized now if active or flagged for later. The
    ''' visualization is resized only when active and gets no flag here.
    ''' </summary>
    Private Sub frmSgpClsStart_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Dim iHeight As Integer = Me.Height
        If fSgpClsPlanSeldarioZeiten IsNot Nothing Then
            If Me.ActiveMdiChild Is fSgpClsPlanSeldarioZeiten Then
                fSgpClsPlanSeldarioZeiten.NeueGroesse()
            Else
                Me.bGrosseneueingestellt = True
            End If
        End If
        If fSgpClsVisu Is Nothing Then Exit Sub
        If Me.ActiveMdiChild Is fSgpClsVisu Then
            fSgpClsVisu.NeueGroesse()
        End If
    End Sub
    Private Sub frmSgpClsStart_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Try
            Dim iHeight As Integer = Me.Height
            ' Every size change while the tree is not active sets bLinksanders, including the
            ' changes during Load.
            If Me.ActiveMdiChild IsNot fSgpClsBaum Then
                Me.bLinksanders = True
            End If
            If fSgpClsPlanSeldarioZeiten IsNot Nothing Then
                If Me.ActiveMdiChild Is fSgpClsPlanSeldarioZeiten Then
                    fSgpClsPlanSeldarioZeiten.NeueGroesse()
                    ' After resizing the active schedule, its content is moved back to the top.
                    fSgpClsPlanSeldarioZeiten.Allesnachoben()
                End If
            End If
            If fSgpClsVisu IsNot Nothing Then
                If Me.ActiveMdiChild Is fSgpClsVisu Then
                    fSgpClsVisu.NeueGroesse()
                    ' A synthetic ThumbPosition event at 1 resets the visualization scroll after
                    ' resizing, and the panels are repainted immediately.
                    Dim se As New ScrollEventArgs(ScrollEventType.ThumbPosition, 1)
                    fSgpClsVisu.MeinVertikalscrollen(se, True)
                    fSgpClsVisu.PlanPanel2.Update()
                    fSgpClsVisu.ScrollablePanel.Update()
                Else
                    ' The flag is also set when the schedule is the active child. The
                    ' visualization then gets NeueGroesse on its next activation.
                    Me.bGrosseneueingestellt = True
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try
    End Sub
    Private Sub frmSgpClsStart_MDIChildActivate(ByVal sender As Object, ByVal e As EventArgs) Handles Me.MdiChildActivate
        Try
            If bStarten Then Exit Sub
            Dim NewRec As Integer = SelectedChildIndex
            ' Children are matched by their Name property. A name matching no case leaves the
            ' index and menu colours unchanged. The index check keeps menu-driven activation from
            ' running the activate method twice.
            Select Case ActiveMdiChild.Name
                Case "fSgpClsPlanSeldarioZeiten"
                    If SelectedChildIndex <> 0 Then
                        Me.Bauablaufplanaktivieren()
                    End If
                    Me.SetMenuFarben(fSgpClsPlanSeldarioZeiten)
                Case "fSgpClsBaum"
                    If SelectedChildIndex <> 1 Then
                        Me.Baumaktivieren()
                    End If
                    Me.SetMenuFarben(fSgpClsBaum)
                Case "fSgpClsVisualisierung"
                    If SelectedChildIndex <> 2 Then
                        Me.Visualisierungaktivieren()
                    End If
                    Me.SetMenuFarben(fSgpClsVisu)
                Case "fSgpBegpro2"
                    If SelectedChildIndex <> 3 Then
                        Me.Firmendatenaktivieren()
                    End If
                    Me.SetMenuFarben(fSgpBegpro2)
                Case Else
                    Exit Sub
            End Select
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try
    End Sub
    Private Sub frmSgpClsStart_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' The Alt key is consumed, and focus goes back to the log's entry box if that box is
        ' showing.
        If e.KeyCode = Keys.Menu Then
            If fSgpBegpro2.EntryTextBox.Visible Then
                fSgpBegpro2.EntryTextBox.Focus()
            End If
            e.Handled = True
            e.SuppressKeyPress = True
        End If
        ' Each navigation flag is cleared before it is handled, so one Tab release moves the log
        ' one cell right and hides its editor box exactly once.
        If e.KeyCode = Keys.Tab Then
            If fSgpBegpro2.bCancelTabNavigation Then
                fSgpBegpro2.bCancelTabNavigation = False
                fSgpBegpro2.Keyuntenpassiv(Keys.Right)
                fSgpBegpro2.EntryTextBox.Visible = False
                fSgpBegpro2.Refresh()
                fSgpBegpro2.Update()
                Me.SetMenuFarben(fSgpBegpro2)
            End If
            If fSgpBegpro2.bCancel2TabNavigation Then
                fSgpBegpro2.bCancel2TabNavigation = False
                fSgpBegpro2.Keyuntenpassiv(Keys.Right)
                fSgpBegpro2.SixthTextBox.Visible = False
                fSgpBegpro2.Refresh()
                fSgpBegpro2.Update()
                Me.SetMenuFarben(fSgpBegpro2)
            End If
        End If


    End Sub
    Private Sub frmSgpClsStart_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Menu Then
            With e
                .Handled = True
                .SuppressKeyPress = True
            End With
        End If

        ' Alt and Alt+Enter are swallowed at form level.
        If e.Alt And e.KeyCode = Keys.Enter Then
            e.Handled = True
            e.SuppressKeyPress = True
        End If
    End Sub
    Private Sub MenuBar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MenuBar.KeyDown

    End Sub
    Private Sub tsmiReiterGewerk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SigeplanMenuItem.CheckStateChanged
        If Me.SigeplanMenuItem.Checked Then
            Debug.WriteLine("Uncheck")
        End If
    End Sub
    Private Sub tsmiRegisterVisu_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VisualisationMenuItem.CheckStateChanged
        If Me.VisualisationMenuItem.Checked Then
            Debug.WriteLine("Uncheck")
        End If
    End Sub
    Private Sub tsmiRegisterVisu_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VisualisationMenuItem.CheckedChanged
        If Me.VisualisationMenuItem.Checked Then
            Debug.WriteLine("Uncheck")
        End If
    End Sub
    Private Sub frmSgpClsStart_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Load's focus call happens before the form is visible, so it is repeated once the form is
        ' shown.
        If SigeplanNameBox.Text.Trim = "" Then
            SigeplanNameBox.Focus()
        End If
    End Sub
    Private Sub txtSigeplanname_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DocumentationButton.DragDrop
        ' Each non-empty path from the file drop is handed to OpenDocumentForm with the table name
        ' and record ID.
        Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())   'Gets the data from the DropEventArgs as a string, then casts it to a String array
        'The string array holds the paths of the dragged files and folders

        If files.Length > 0 Then
            For Each file As String In files
                If file.Length > 0 Then
                    DocumentTools.OpenDocumentForm(file, "Sigeplan", Me.ObjID.ToString)
                End If
            Next
        End If
    End Sub
    Private Sub txtSigeplanname_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DocumentationButton.DragEnter
        ' A drag over an unsaved record first offers to save it. Declining returns before Effect
        ' is set, so the drop is not enabled.
        If Me.ObjID = 0 Then
            Dim Antwort2 As MsgBoxResult = MsgBox("Der Datensatz wird zunächst gespeichert, dann kann die Dokumentenverwaltung gestartet werden.", MsgBoxStyle.YesNo, "Klassik")
            If Antwort2 = MsgBoxResult.Yes Then
                Me.Speichern()
            Else
                Exit Sub
            End If
        End If
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If
    End Sub

#End Region
#Region "Firmendaten"
    Private Sub tsmiFirmendaten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InspectionMenuItem.Click
        Me.Firmendatenaktivieren()
    End Sub
    ''' <summary>
    ''' Unlike the other activations, this one does not call Formfestlegen. Pending reload flags
    ''' stay set until the next switch to schedule, tree or visualization.
    ''' </summary>
    Private Sub Firmendatenaktivieren()
        Try
            If Me.SigeplanNameBox.Text.Trim(" ").Length = 0 Then
                MsgBox("Bitte zuerst Projektname eingeben", MsgBoxStyle.Information, sCap)
                SigeplanNameBox.Focus()
                Exit Sub
            End If
            SelectedChildIndex = 3
            If Me.ActiveMdiChild Is fSgpBegpro2 = False Then
                Me.SetMenuFarben(fSgpBegpro2)
            End If
            ' Company data is loaded on every activation, including when the log is already in
            ' front.
            fSgpBegpro2.Firmendatenladen()
            fSgpBegpro2.BringToFront()
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try
    End Sub
#End Region
End Class
