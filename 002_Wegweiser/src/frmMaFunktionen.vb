Imports lorreVel

''' <summary>
''' Shows the status of qualifications, instructions, checks and fitness examinations for one person
''' (persId) and one function (ObjId). The caller sets these fields and PrmSt before showing the
''' dialog.
''' </summary>
Public Class frmMaFunktionen

    ''' <summary>
    ''' 0 means not set: the title and name lookups are skipped, and the tables are built with 0.
    ''' </summary>
    Public persId As Int32
    Public ObjId As Int32
    Public tblQua As DataTable
    Public tblUnt As DataTable
    Public tblVor As DataTable
    Public tblEig As DataTable

    ''' <summary>
    ''' A value below 2 disables every control and lowers the four rights fields to the same level.
    ''' </summary>
    Public PrmSt As Integer = 2
    Public QualiRecht As Integer = 2
    Public UnterwRecht As Integer = 2
    Public VorsorgeRecht As Integer = 2
    Public EignuRecht As Integer = 2

    ''' <summary>
    ''' Converted to Short, so a fractional scaled value is rounded.
    ''' </summary>
    Private ptrnTop As Short = 43 * DatabaseUpdater.UiScale
    ''' <summary>
    ''' Taken once when the form is constructed. Later size changes do not update it.
    ''' </summary>
    Private ptrnWidth As Short = Me.Width / 3

    ''' <summary>
    ''' Set when a sub-dialog reports saved changes. It is read on closing.
    ''' </summary>
    Private bDatenGeaendert As Boolean = False
    Private indexSave As Integer


    Private Sub frmMaFunktionen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Font = gFntStd

        Me.Panel2.BackgroundImage = My.Resources.vwr.GetThumbnailImage(CInt(DatabaseUpdater.ScaledOffsetX), CInt(DatabaseUpdater.ScaledOffsetY), AppGlobals.ThumbnailCallback, IntPtr.Zero)

        DatabaseUpdater.ControlHighlighter.InitializeControlHandlers(Me.Controls)

        ' setObjId may override this and show the title label when the list has one entry or
        ' fewer, or when ObjId is 0.
        Me.JvCboNavII1_.Visible = DatabaseUpdater.ShowNavigation
        Me._lblTtl2.Visible = Not DatabaseUpdater.ShowNavigation

        AddHandler Me.JvCboNavII1_.indexChanged, AddressOf Me.JvCboNavII1_indexChanged

        Me.AcceptButton = Me.btnClose
        Me.CancelButton = Me.btnClose

        Me.btnClose.Image = My.Resources.vtt.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
        Me.btnClose.Image.Tag = "Close"

        ' setObjId must run before GrdSettings: the four tables are only built there, and
        ' GrdSettings looks up columns by name, which throws on a grid with no data source.
        setObjId()

        GrdSettings()

        If Me.ObjId <> 0 Then
            Dim DTZ As DBDaten = New DBDaten(AppGlobals.FDB)
            DTZ.HoleDaten("SELECT * FROM Doku Where id = " & Me.ObjId, True, False)
            If DTZ.Tabelle.Rows.Count > 0 Then
                Me._lblTtl2.Text = DTZ.Tabelle.Rows(0).Item("thtg").ToString
            End If
        End If


        If Me.persId <> 0 Then
            Dim DTZ As DBDaten = New DBDaten(AppGlobals.FDB)
            DTZ.HoleDaten("SELECT * FROM Person Where id = " & Me.persId, True, False)
            If DTZ.Tabelle.Rows.Count > 0 Then
                ' Shown as "surname, first name" and handed to every sub-dialog. If no person is
                ' found, the sub-dialogs receive the designer text.
                Me._lblMaName.Text = DTZ.Tabelle.Rows(0).Item("zname").ToString & ", " & DTZ.Tabelle.Rows(0).Item("vname").ToString
            End If
        End If

        ' Runs last so the enabled state covers every control created and filled above.
        setReadonlyRights()

        Me.btnClose.Select()

    End Sub

#Region "Top Menu"

    Private Sub setReadonlyRights()

        If PrmSt < 2 Then

            AppGlobals.SetControlsEnabled(Me.Controls, False)

            Me.QualiRecht = PrmSt
            Me.UnterwRecht = PrmSt
            Me.VorsorgeRecht = PrmSt
            Me.EignuRecht = PrmSt


        Else
            AppGlobals.SetControlsEnabled(Me.Controls, True)
        End If

    End Sub

    Private Sub buttonEntered(sender As Object, e As EventArgs) Handles btnClose.MouseHover

        Dim btn As Button = DirectCast(sender, Button)
        btn.Image = btnPics.getBtnPic(btn.Image, True)

    End Sub

    Private Sub buttonLeft(sender As Object, e As EventArgs) Handles btnClose.MouseLeave

        Dim btn As Button = DirectCast(sender, Button)
        btn.Image = btnPics.getBtnPic(btn.Image, False)

    End Sub

#End Region

#Region "Grid Settings"


    ''' <summary>
    ''' Hides every column the status tables bring and shows only the text column, ogfz and hat. A
    ''' table lacking one of these names throws here.
    ''' </summary>
    Private Sub GrdSettings()
        Dim nr As Int16 = 4
        With Me.dgvQua
            .DataSource = tblQua

            For ii As Integer = 0 To ((Me.dgvQua.ColumnCount) - 1)
                Me.dgvQua.Columns(ii).Visible = False
            Next

            Me.dgvQua.Columns.Item("cber").Visible = True
            Me.dgvQua.Columns.Item("cber").HeaderText = "Befähigung"
            ' With the grid width of 363 this gives CInt(217.8) - 4 = 214 for the text column and
            ' CInt(72.6) = 73 for each of the two others, 360 in total. The other grids reuse
            ' dgvQua.Width and share its size.
            Me.dgvQua.Columns.Item("cber").Width = (CInt(Me.dgvQua.Width / 5 * 3) - nr)

            Me.dgvQua.Columns.Item("ogfz").Visible = True
            Me.dgvQua.Columns.Item("ogfz").Width = CInt(Me.dgvQua.Width / 5)
            Me.dgvQua.Columns.Item("hat").Visible = True
            Me.dgvQua.Columns.Item("hat").Width = CInt(Me.dgvQua.Width / 5)

            Me.dgvQua.ClearSelection()

        End With
        With Me.dgvUnt
            .DataSource = tblUnt

            For ii As Integer = 0 To ((Me.dgvUnt.ColumnCount) - 1)
                Me.dgvUnt.Columns(ii).Visible = False
            Next
            Me.dgvUnt.Columns.Item("Ubez").Visible = True
            Me.dgvUnt.Columns.Item("Ubez").HeaderText = "Unterweisung"
            Me.dgvUnt.Columns.Item("Ubez").Width = (CInt(Me.dgvQua.Width / 5 * 3) - nr)

            Me.dgvUnt.Columns.Item("ogfz").Visible = True
            Me.dgvUnt.Columns.Item("ogfz").Width = CInt(Me.dgvQua.Width / 5)

            Me.dgvUnt.Columns.Item("hat").Visible = True
            Me.dgvUnt.Columns.Item("hat").Width = CInt(Me.dgvQua.Width / 5)

            Me.dgvUnt.ClearSelection()
        End With
        With Me.dgvVor
            .DataSource = tblVor
            For ii As Integer = 0 To ((Me.dgvVor.ColumnCount) - 1)
                Me.dgvVor.Columns(ii).Visible = False
            Next

            Me.dgvVor.Columns.Item("vbez").Visible = True
            Me.dgvVor.Columns.Item("vbez").HeaderText = "Vorsorge"
            Me.dgvVor.Columns.Item("vbez").Width = (CInt(Me.dgvQua.Width / 5 * 3) - nr)

            Me.dgvVor.Columns.Item("ogfz").Visible = True
            Me.dgvVor.Columns.Item("ogfz").Width = CInt(Me.dgvQua.Width / 5)

            Me.dgvVor.Columns.Item("hat").Visible = True
            Me.dgvVor.Columns.Item("hat").Width = CInt(Me.dgvQua.Width / 5)

            Me.dgvVor.ClearSelection()
        End With
        With Me.dgvEig
            .DataSource = tblEig
            For ii As Integer = 0 To ((Me.dgvEig.ColumnCount) - 1)
                Me.dgvEig.Columns(ii).Visible = False
            Next
            Me.dgvEig.Columns.Item("vbez").Visible = True
            Me.dgvEig.Columns.Item("vbez").HeaderText = "Eignung"
            Me.dgvEig.Columns.Item("vbez").Width = (CInt(Me.dgvQua.Width / 5 * 3) - nr)

            Me.dgvEig.Columns.Item("ogfz").Visible = True
            Me.dgvEig.Columns.Item("ogfz").Width = CInt(Me.dgvQua.Width / 5)

            Me.dgvEig.Columns.Item("hat").Visible = True
            Me.dgvEig.Columns.Item("hat").Width = CInt(Me.dgvQua.Width / 5)

            Me.dgvEig.ClearSelection()
        End With

    End Sub

#End Region

#Region "JvCboNav"


    ''' <summary>
    ''' Rebuilds all four status tables for the current person and function as of today and rebinds
    ''' the grids.
    ''' </summary>
    Private Sub setObjId()

        ' The navigation combo is used only when there is more than one entry to switch to and a
        ' function is set.
        Dim anzElem As Boolean = (Me.JvCboNavII1_.jvCboNavLst.Count > 1) And (Me.ObjId <> 0)

        If anzElem Then

            ' Setting SelectedValue can raise indexChanged; the handler then sees an unchanged
            ' ObjId and returns without reloading.
            Me.JvCboNavII1_.NavComboBox.SelectedValue = Me.ObjId
            indexSave = Me.JvCboNavII1_.NavComboBox.SelectedIndex
            Me.JvCboNavII1_.bolInit = True

        Else

            Me.JvCboNavII1_.Visible = False
            Me._lblTtl2.Visible = True

        End If


        If Me.ObjId <> 0 Then
            Dim DTZ As DBDaten = New DBDaten(AppGlobals.FDB)
            DTZ.HoleDaten("SELECT * FROM Doku Where id = " & Me.ObjId, True, False)
            If DTZ.Tabelle.Rows.Count > 0 Then
                Me._lblTtl2.Text = DTZ.Tabelle.Rows(0).Item("thtg").ToString
            End If
        End If
        Me.tblQua = DatabaseMaintenance.BuildTrainingStatusTable(Me.persId, Me.ObjId, Today, True)
        Me.dgvQua.DataSource = Me.tblQua
        Me.dgvQua.ClearSelection()

        Me.tblUnt = DatabaseMaintenance.BuildInspectionStatusTable(Me.persId, Me.ObjId, Today, True)
        Me.dgvUnt.DataSource = Me.tblUnt
        Me.dgvUnt.ClearSelection()

        Me.tblVor = DatabaseMaintenance.BuildExaminationStatusTable(Me.persId, Me.ObjId, Today, True)
        Me.dgvVor.DataSource = Me.tblVor
        Me.dgvVor.ClearSelection()

        Me.tblEig = DatabaseMaintenance.BuildProtectiveEquipmentStatusTable(Me.persId, Me.ObjId, Today, True)
        Me.dgvEig.DataSource = Me.tblEig
        Me.dgvEig.ClearSelection()


        Me.btnClose.Select()

    End Sub

    Private Sub JvCboNavII1_indexChanged()
        Try
            Dim loadDataNeeded As Boolean = False

            ' Reload only when the selected id differs from ObjId, so a programmatic reselection
            ' of the current item does nothing.
            If Me.ObjId <> CType(Me.JvCboNavII1_.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id Then
                Me.ObjId = CType(Me.JvCboNavII1_.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id
                loadDataNeeded = True
            End If

            If Not loadDataNeeded Then Exit Sub

            setObjId()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "frmMaFunktionen.ZuordnenQuali()")
        End Try
    End Sub

#End Region

#Region "Datagrid Einstellungen"

    Private Sub setNeuForQuali(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvQua.CellContentClick
        ' -1 is the header row.
        If e.RowIndex = -1 Then Exit Sub

        Select Case e.ColumnIndex
            Case 3
                Exit Sub
            Case 4
                ' A cell whose value is True opens nothing. Only a missing entry opens the record
                ' dialog.
                Dim isChecked As Boolean = CBool(Me.dgvQua.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                If isChecked Then Exit Sub
                ' Cells are read by position: Cells(2) holds the id and Cells(3) the display text,
                ' so reordering the columns of the status table breaks these calls.
                QualiZuordnenQuali(CInt(Me.dgvQua.Rows(e.RowIndex).Cells(2).Value), Me.persId, Me.dgvQua.Rows(e.RowIndex).Cells(3).Value.ToString)
            Case 5
                Dim isChecked As Boolean = CBool(Me.dgvQua.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                If isChecked Then Exit Sub
                QualiZuordnenQuali(CInt(Me.dgvQua.Rows(e.RowIndex).Cells(2).Value), Me.persId, Me.dgvQua.Rows(e.RowIndex).Cells(3).Value.ToString)
        End Select

    End Sub

    Private Sub setNeuForUnterw(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvUnt.CellContentClick
        If e.RowIndex = -1 Then Exit Sub

        Select Case e.ColumnIndex
            Case 3
                Exit Sub
            Case 5
                Dim isChecked As Boolean = CBool(Me.dgvUnt.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                If isChecked Then Exit Sub
                UnterwZuordnenUnterw(CInt(Me.dgvUnt.Rows(e.RowIndex).Cells(2).Value), Me.persId, Me.dgvUnt.Rows(e.RowIndex).Cells(3).Value.ToString)
            Case 6
                Dim isChecked As Boolean = CBool(Me.dgvUnt.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                If isChecked Then Exit Sub
                UnterwZuordnenUnterw(CInt(Me.dgvUnt.Rows(e.RowIndex).Cells(2).Value), Me.persId, Me.dgvUnt.Rows(e.RowIndex).Cells(3).Value.ToString)
                ' Only this column also reloads all four tables and the navigation selection
                ' afterwards.
                setObjId()
            Case Else
                Exit Sub
        End Select
    End Sub

    Private Sub setNeuForVorsorge(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvVor.CellContentClick
        If e.RowIndex = -1 Then Exit Sub

        Select Case e.ColumnIndex
            Case 3
                Exit Sub
            Case 5
                Dim isChecked As Boolean = CBool(Me.dgvVor.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                If isChecked Then Exit Sub
                ' Column 5 first looks up or creates the assignment row and passes its id. Column
                ' 6 takes the id directly from Cells(7).
                Dim Vorv As Integer = setVorsorgeForEignung(Me.persId, CInt(Me.dgvVor.Rows(e.RowIndex).Cells(2).Value))
                equMitArbVorsEign(True, Vorv, Me.persId)
            Case 6
                Dim isChecked As Boolean = CBool(Me.dgvVor.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                If isChecked Then Exit Sub
                equMitArbVorsEign(True, CInt(Me.dgvVor.Rows(e.RowIndex).Cells(7).Value), Me.persId)
            Case Else
                Exit Sub
        End Select

    End Sub

    Private Sub setNeuForEigngung(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvEig.CellContentClick
        If e.RowIndex = -1 Then Exit Sub

        Select Case e.ColumnIndex
            Case 3
                Exit Sub
            Case 5
                Dim isChecked As Boolean = CBool(Me.dgvEig.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                If isChecked Then Exit Sub
                Dim Vorv As Integer = setVorsorgeForEignung(Me.persId, CInt(Me.dgvEig.Rows(e.RowIndex).Cells(2).Value))
                equMitArbVorsEign(False, Vorv, Me.persId)
            Case 6
                Dim isChecked As Boolean = CBool(Me.dgvEig.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                If isChecked Then Exit Sub
                Dim Vorv As Integer = setVorsorgeForEignung(Me.persId, CInt(Me.dgvEig.Rows(e.RowIndex).Cells(2).Value))
                equMitArbVorsEign(False, Vorv, Me.persId)
            Case Else
                Exit Sub
        End Select

    End Sub

#End Region

#Region "Speicherfunktionen"

    ''' <summary>
    ''' Looks up the WwUnterw row for this person and entry and adds one when none exists. The first
    ''' row's zugeh.id is returned either way. After a reported error the function returns 0.
    ''' </summary>
    Private Function setVorsorgeForEignung(ByVal persID As Integer, ByVal UnterweisID As Integer) As Integer
        Try
            Dim dtzUnterweis As DBDaten = New DBDaten(AppGlobals.FDB)
            Dim dtzUnterweisOK As Boolean

            dtzUnterweisOK = dtzUnterweis.HoleDaten("SELECT * From WwUnterw zugeh where zugeh.UnterwNr = " & persID & " And zugeh.UnterwId = " & UnterweisID, True, False)

            If dtzUnterweis.AnzahlZeilen = 0 Then
                Dim dtzUnterweisRow As DataRow
                dtzUnterweisRow = dtzUnterweis.Tabelle.NewRow
                dtzUnterweis.Tabelle.Rows.Add(dtzUnterweisRow)
                dtzUnterweis.Tabelle.Rows(0).Item("zugeh.UnterwNr") = persID
                dtzUnterweis.Tabelle.Rows(0).Item("zugeh.UnterwId") = UnterweisID
                dtzUnterweis.Speichern("", Nothing)
            End If

            Return CInt(dtzUnterweis.Tabelle.Rows(0).Item("zugeh.id"))
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "frmMaFunktionen.ZuordnenQuali()")
        End Try
    End Function

    Private Function QualiZuordnenQuali(ByVal qualintr As Int32, ByVal persId As Int32, ByVal QualiText As String) As Boolean
        Dim bRc As Boolean = False
        Try
            Dim dlg As frmMitarbeiterQuali = New frmMitarbeiterQuali
            dlg.strQuali = QualiText
            dlg.intQualinr = qualintr
            dlg.intPersId = persId

            dlg.strMAName = (Me._lblMaName.Text)
            dlg.PrmSt = Me.PrmSt

            FadeEffect.BeginFadeIn(Me, False)

            ' The table is rebuilt only when the dialog returns OK and reports changes.
            If dlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                If dlg.bFrmHasChanges Then
                    Me.tblQua = DatabaseMaintenance.BuildTrainingStatusTable(persId, Me.ObjId, Today, True)
                    Me.dgvQua.DataSource = Me.tblQua
                    Me.bDatenGeaendert = True
                End If
            End If

            FadeEffect.BeginFadeOut(Me)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "frmMaFunktionen.ZuordnenQuali()")
        End Try
        ' bRc is never set, so this always returns False. The callers ignore the result.
        Return bRc
    End Function

    Private Function UnterwZuordnenUnterw(ByVal Unterwntr As Int32, ByVal persId As Int32, ByVal UnterwText As String) As Boolean
        Dim bRc As Boolean = False
        Try
            Dim dlg As frmMitarbeiterUNachweis = New frmMitarbeiterUNachweis
            dlg.strUName = UnterwText
            dlg.intUNr = Unterwntr
            dlg.intPersId = persId

            dlg.strMAName = (Me._lblMaName.Text)
            dlg.PrmSt = Me.PrmSt

            FadeEffect.BeginFadeIn(Me, False)

            If dlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                If dlg.bFrmHasChanges Then
                    Me.tblUnt = DatabaseMaintenance.BuildInspectionStatusTable(persId, Me.ObjId, Today, True)
                    Me.dgvUnt.DataSource = Me.tblUnt
                    Me.bDatenGeaendert = True
                End If
            End If

            FadeEffect.BeginFadeOut(Me)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "frmMaFunktionen.ZuordnenQuali()")
        End Try
        Return bRc
    End Function

    ''' <summary>
    ''' bVorsorge chooses between the examination grid (True) and the fitness grid (False) for the
    ''' reload.
    ''' </summary>
    Private Function equMitArbVorsEign(ByVal bVorsorge As Boolean, ByVal unterweisEntryId As Int32, ByVal persId As Int32) As Boolean
        Dim dgV As DataGridView
        Select Case bVorsorge
            Case True
                dgV = Me.dgvVor
            Case Else
                dgV = Me.dgvEig
        End Select
        Try
            Dim dlg As frmAmvVorKartei = New frmAmvVorKartei
            dlg.ObjID = unterweisEntryId.ToString
            dlg.ObjAction = 1
            dlg.MAName = (Me._lblMaName.Text)
            dlg.bVorsorge = bVorsorge
            dlg.PrmSt = Me.PrmSt
            FadeEffect.BeginFadeIn(Me, False)

            If dlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                If dlg.Anders Then Me.bDatenGeaendert = True
            End If
            ' Unlike the other dialogs, the table is rebuilt whatever result the dialog returns.
            Select Case bVorsorge
                Case True
                    Me.tblVor = DatabaseMaintenance.BuildExaminationStatusTable(persId, Me.ObjId, Today, True)
                    Me.dgvVor.DataSource = Me.tblVor
                Case Else
                    Me.tblEig = DatabaseMaintenance.BuildProtectiveEquipmentStatusTable(persId, Me.ObjId, Today, True)
                    Me.dgvEig.DataSource = Me.tblEig
            End Select
            FadeEffect.BeginFadeOut(Me)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "frmMaFunktionen.ZuordnenQuali()")
        End Try

    End Function

#End Region

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

#Region "Hilfe"
    Private Sub picF1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picF1.Click

        lorreVel.Hilfe.pdfNamedDest(Me.Name)

    End Sub

    Private Sub frmMdiMdnt_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Reaches the form before the focused control because KeyPreview is set.
        If e.KeyCode = Windows.Forms.Keys.F1 Then

            Hilfe.pdfNamedDest(Me.Name, "")

        End If
    End Sub

    Private Sub frmMaFunktionen_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        sbBckCol(Me, e, Me.ptrnTop, Me.ptrnWidth, 0, 0)
    End Sub


#End Region

    ''' <summary>
    ''' Any change saved in a sub-dialog turns the result into Yes, overriding the Cancel result of
    ''' btnClose, so the caller can tell whether to refresh.
    ''' </summary>
    Private Sub frmMaFunktionen_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Me.bDatenGeaendert Then Me.DialogResult = Windows.Forms.DialogResult.Yes

    End Sub
End Class
