' Shows the read, write or no-right setting that users or groups hold on each unit of a tree for
' the current application database, and writes edits back to tblRechte. Selecting a tree node
' stores its integer Tag in OENr and rebuilds the grid for whichever radio button is checked, with
' three radio columns and a hidden Alt column holding the loaded right (0, 1 or 2). A click sets
' ctlZweiButtons.HasChanged when it picks a right other than Alt. That flag drives the save
' prompts when the node or the user/group mode changes, and the save on close. Saving updates
' existing rights rows and copies each changed right to the rows of the selected node's
' descendants.
Imports lorreVel

Public Class frmBaumOERechte
    ''' <summary>
    ''' Integer Tag of the selected tree node, stored as text in the frmName column of tblRechte.
    ''' Zero means no node is selected yet, which blocks grid building and save prompts.
    ''' </summary>
    Public OENr As Int32
    Public OEName As String
    ''' <summary>
    ''' Rights rows of the selected unit, loaded by the grid builders and written back by
    ''' Rechtespeichern. Its filter depends on the mode: idGrp is null for users, idUsr is null for
    ''' groups.
    ''' </summary>
    Dim tabRechte As DBDaten
    ''' <summary>
    ''' Holds users or, in group mode, groups, and is the grid's data source in both modes.
    ''' </summary>
    Dim tabUser As DBDaten
    Dim tabGrp As DBDaten
    Dim tabDb As DBDaten
    ''' <summary>
    ''' Id of the current application database in tblDBs. It stays 0 when the lookup in Load does
    ''' not find exactly one row.
    ''' </summary>
    Dim DBNummer As Integer
    ''' <summary>
    ''' Set after the first warning about a user or group without any right on the database. The
    ''' message therefore appears at most once per form instance, while later such rows are still
    ''' hidden.
    ''' </summary>
    Dim Meldungda As Boolean = False

    ''' <summary>
    ''' The background is drawn by sbBckCol with the shared offsets; offTop is set to 42 in Load.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Call sbBckCol(Me, e, offTop, offSide, 0)

    End Sub

    Private Sub frmBaumOERechte_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            If gTrack Then Call psbAppTracker(Me.Name)
            If pfcCenterFrm(Me, "") = False Then Me.CenterToParent()
            tabRechte = New DBDaten(dbVbRights)
            tabUser = New DBDaten(dbVbRights)
            tabGrp = New DBDaten(dbVbRights)
            tabDb = New DBDaten(dbVbRights)
            Icon = My.Resources.ww12
            offTop = 42
            ' Resetting OENr before the tree is built means the first selection cannot prompt to
            ' save a previous unit.
            OENr = 0
            ' Single quotes in the database name are doubled so the name stays a valid SQL string
            ' literal.
            tabDb.HoleDaten("Select * from tblDBs where dbName = '" & Replace(AppGlobals.FDB.AnwenderDBName, "'", "''") & "'", True, False)
            If tabDb.AnzahlZeilen = 1 Then DBNummer = CInt(tabDb.Tabelle.Rows(0).Item("idDB").ToString)

            ' Checking rbUser raises rbUser_CheckedChanged, but UserGridaufbau does nothing yet
            ' because OENr is still 0.
            rbUser.Checked = True
            Ganzerbaum.Baumaufbau(AppGlobals.FDB)
            Ganzerbaum.Baum.SelectedNode = Ganzerbaum.Baum.Nodes(0)
            Icon = My.Resources.ww12
            ' Close saves pending changes and returns OK; the AlteWerteSetzen path closes without
            ' saving.
            AddHandler Me.ctlZweiButtons.SchliessenClick, AddressOf Me.Schliessen
            AddHandler Me.ctlZweiButtons.AlteWerteSetzen, AddressOf Me.raus
            Me.AcceptButton = Me.ctlZweiButtons.btnClose
            Me.CancelButton = Me.ctlZweiButtons.btnCancel
            ' Clears the change flag so that setting up the form does not count as an edit.
            ctlZweiButtons.HasChanged = False
        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try
    End Sub
    Private Sub BaumSelchange() Handles Ganzerbaum.Auswahlgewechselt
        Dim NewOE As Integer = CType(Ganzerbaum.Baum.SelectedNode.Tag, Integer)
        ' Prompts only when moving from one real unit to a different one. The save runs on the
        ' grid still on screen and on tabRechte still loaded for the old unit, before OENr is
        ' overwritten below.
        If NewOE <> OENr And OENr > 0 Then
            If ctlZweiButtons.HasChanged Then
                If MsgBox("Ein andere Einheit wurde ausgewählt. Wollen Sie die Rechte der vorherigen Auswahl speichern?", MsgBoxStyle.YesNo, "Frage") = MsgBoxResult.Yes Then
                    Call Speichern()
                End If
                ' The flag is cleared whether or not the user chose to save, so declined edits are
                ' dropped when the grid is rebuilt.
                ctlZweiButtons.HasChanged = False
            End If
        End If
        OEName = Ganzerbaum.Baum.SelectedNode.Text
        OENr = NewOE
        LabSel.Text = OEName
        If Me.rbUser.Checked Then
            Call UserGridaufbau()
        Else
            Call Gruppegridaufbau()
        End If
    End Sub
    Private Sub Schliessen()
        If ctlZweiButtons.HasChanged Then Call Speichern()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub raus()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fires on both check and uncheck. UserGridaufbau acts only when rbUser is now checked, so a
    ''' mode switch rebuilds the grid once.
    ''' </summary>
    Private Sub rbUser_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbUser.CheckedChanged
        Call UserGridaufbau()
    End Sub
    ''' <summary>
    ''' Rebuilds the grid as user rows. It loads this unit's rights where idGrp is null and hides
    ''' users with no right at all on the database. It then adds three radio columns and the hidden
    ''' Alt column, filled from those rights.
    ''' </summary>
    Private Sub UserGridaufbau()
        Try
            Dim ColCount As Int32
            If rbUser.Checked = True And OENr > 0 Then
                ' The grid still shows groups at this point, so pending changes are saved as group
                ' rights (False) before reloading.
                If ctlZweiButtons.HasChanged Then
                    If MsgBox("Wollen Sie vor dem Wechsel zu den Benutzern die Gruppenberechtigungen speichern?", MsgBoxStyle.YesNo, "Frage") = MsgBoxResult.Yes Then
                        Call Rechtespeichern(False)
                    End If
                End If
                ' Removes every column from the end, including unbound radio columns from the
                ' previous build, so the new ones are not added twice.
                ColCount = dgvOERechte.Columns.Count - 1
                For i = 0 To ColCount
                    dgvOERechte.Columns.RemoveAt(dgvOERechte.Columns.Count - 1)
                Next
                ' The user with id 1 is left out of the list.
                tabUser.HoleDaten("Select idUsr,usrname, Namekomplett from tblusr where idUsr <> 1", True, False)
                tabRechte.HoleDaten("Select * from tblrechte where idDb = " & DBNummer.ToString & " and frmName ='" & OENr.ToString & "' and idGrp is Null", True, False)
                dgvOERechte.Visible = False
                dgvOERechte.DataSource = Nothing
                ' Rechteaufbau
                Dim RechtUser As New DBDaten(dbVbRights)
                Dim zeil As System.Data.DataRow
                dgvOERechte.DataSource = tabUser.Tabelle
                ' Row n of the freshly bound grid matches row n of tabUser, so hiding
                ' dgvOERechte.Rows(n) hides that user.
                For n As Integer = 0 To tabUser.Tabelle.Rows.Count - 1
                    zeil = tabUser.Tabelle.Rows(n)
                    ' Looks for any right row of this user on the database, not only for this
                    ' unit. With none, the row is hidden, so no tree right can be set for that
                    ' user.
                    RechtUser.HoleDaten("Select * from tblrechte where idDb = " & DBNummer.ToString & " and idUsr = " & zeil.Item("idusr").ToString, True, False)
                    If RechtUser.AnzahlZeilen = 0 Then
                        If Meldungda = False Then
                            MsgBox("Der Benutzer  " & zeil.Item("usrName").ToString & " hat noch gar kein Recht auf die Datenbank. Hier können dann auch keine Baumrechte geändert werden")
                        End If
                        Meldungda = True
                        dgvOERechte.Rows(n).Visible = False
                    End If
                Next

                Dim SchreibSpalte As New DataGridViewRadioButtonColumn
                Dim LeseSpalte As New DataGridViewRadioButtonColumn
                Dim NixSpalte As New DataGridViewRadioButtonColumn
                Dim SpalteVersteckt As New DataGridViewTextBoxColumn


                ' The rest of the form looks up columns by name, not by header text.
                ' Rechtespeichern and the click handler rely on "Schreiben", "Lesen", "Nix" and
                ' "Alt".
                SchreibSpalte.HeaderText = "Schrei- ben"
                SchreibSpalte.Name = "Schreiben"
                LeseSpalte.HeaderText = "Lesen"
                LeseSpalte.Name = "Lesen"
                NixSpalte.HeaderText = txtOhneRecht
                NixSpalte.Name = "Nix"
                ' Alt keeps the right as loaded: 0 none, 1 read, 2 write. Clicks compare against
                ' it, and saving copies the right to children only when the new value differs.
                SpalteVersteckt.Name = "Alt"
                dgvOERechte.Columns.Add(SchreibSpalte)
                dgvOERechte.Columns.Add(LeseSpalte)
                dgvOERechte.Columns.Add(NixSpalte)
                dgvOERechte.Columns.Add(SpalteVersteckt)

                dgvOERechte.Columns("Alt").Visible = False
                dgvOERechte.Columns("Lesen").FillWeight = 10
                dgvOERechte.Columns("Nix").FillWeight = 10
                dgvOERechte.Columns("Schreiben").FillWeight = 10
                dgvOERechte.Columns("usrName").HeaderText = "Benutzername"
                dgvOERechte.Columns("idUsr").Visible = False

                dgvOERechte.Columns("usrName").FillWeight = 29
                If tabUser.AnzahlZeilen > 8 Then
                    dgvOERechte.Columns("Namekomplett").FillWeight = 36
                Else
                    dgvOERechte.Columns("Namekomplett").FillWeight = 37
                End If

                Dim IDUSer As Integer
                ' Turns each user's rights rows into a selected radio. No row shows write (2), and
                ' exactly one row shows its recht value. More than one row leaves the radio cells
                ' unset. Example: recht 1 marks Lesen and sets Alt to 1.
                For Each dgvr As DataGridViewRow In dgvOERechte.Rows
                    If dgvr.Cells("idUsr").Value Is Nothing Then Continue For
                    IDUSer = CInt(dgvr.Cells("idUsr").Value.ToString)
                    ' Filters the in-memory table, which is already limited to this unit, so no
                    ' query runs per row.
                    Dim RechtZeile() As DataRow = tabRechte.Tabelle.Select("idUsr = " & dgvr.Cells("idUsr").Value.ToString)
                    If RechtZeile.Length = 0 Then
                        dgvr.Cells("Schreiben").Value = "Selected"
                        dgvr.Cells("Lesen").Value = ""
                        dgvr.Cells("Nix").Value = ""
                        dgvr.Cells("Alt").Value = 2
                    End If
                    If RechtZeile.Length = 1 Then
                        dgvr.Cells("Schreiben").Value = ""
                        Select Case CInt(RechtZeile(0).Item("recht"))
                            Case 2
                                dgvr.Cells("Schreiben").Value = "Selected"
                                dgvr.Cells("Lesen").Value = ""
                                dgvr.Cells("Nix").Value = ""
                                dgvr.Cells("Alt").Value = 2
                            Case 1
                                dgvr.Cells("Schreiben").Value = ""
                                dgvr.Cells("Lesen").Value = "Selected"
                                dgvr.Cells("Nix").Value = ""
                                dgvr.Cells("Alt").Value = 1
                            Case 0
                                dgvr.Cells("Schreiben").Value = ""
                                dgvr.Cells("Lesen").Value = ""
                                dgvr.Cells("Nix").Value = "Selected"
                                dgvr.Cells("Alt").Value = 0
                        End Select
                    End If
                Next
                dgvOERechte.Visible = True
            End If
        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try
    End Sub

    Private Sub rbGruppe_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbGruppe.CheckedChanged
        Call Gruppegridaufbau()
    End Sub
    ''' <summary>
    ''' Group counterpart of UserGridaufbau. It loads all groups and the unit's rights where idUsr
    ''' is null, hides groups without any right on the database, and fills the same four columns.
    ''' </summary>
    Private Sub Gruppegridaufbau()
        Try
            If rbGruppe.Checked = True And OENr > 0 Then
                ' The grid still shows users at this point, so pending changes are saved as user
                ' rights (True).
                If ctlZweiButtons.HasChanged Then
                    If MsgBox("Wollen Sie vor dem Wechsel zu den Gruppen die Benutzerberechtigungen speichern?", MsgBoxStyle.YesNo, "Frage") = MsgBoxResult.Yes Then
                        Call Rechtespeichern(True)
                    End If
                End If
                ' Group rows are loaded into tabUser, which serves as the grid source in both
                ' modes.
                tabUser.HoleDaten("Select idGrp,grpName, Namekomplett from tblGrp ", True, False)
                tabRechte.HoleDaten("Select * from tblrechte where idDb = " & DBNummer.ToString & " and frmName ='" & OENr.ToString & "' and idUsr is Null", True, False)
                Dim ColCount As Int32
                ColCount = dgvOERechte.Columns.Count - 1
                For i = 0 To ColCount
                    dgvOERechte.Columns.RemoveAt(dgvOERechte.Columns.Count - 1)
                Next
                dgvOERechte.Visible = False
                dgvOERechte.DataSource = Nothing
                ' Rechteaufbau
                Dim RechtUser As New DBDaten(dbVbRights)
                Dim zeil As System.Data.DataRow
                dgvOERechte.DataSource = tabUser.Tabelle
                For n As Integer = 0 To tabUser.Tabelle.Rows.Count - 1
                    zeil = tabUser.Tabelle.Rows(n)
                    RechtUser.HoleDaten("Select * from tblrechte where idDb = " & DBNummer.ToString & " and idGrp = " & zeil.Item("idGrp").ToString, True, False)
                    If RechtUser.AnzahlZeilen = 0 Then
                        If Meldungda = False Then
                            MsgBox("Die Gruppe  " & zeil.Item("grpName").ToString & "hat noch gar kein Recht auf die Datenbank. Hier können dann auch keine Baumrechte geändert werden")
                        End If
                        Meldungda = True
                        dgvOERechte.Rows(n).Visible = False
                    End If
                Next

                Dim SchreibSpalte As New DataGridViewRadioButtonColumn
                Dim LeseSpalte As New DataGridViewRadioButtonColumn
                Dim NixSpalte As New DataGridViewRadioButtonColumn
                Dim SpalteVersteckt As New DataGridViewTextBoxColumn


                SchreibSpalte.HeaderText = "Schreiben"
                SchreibSpalte.Name = "Schreiben"
                LeseSpalte.HeaderText = "Lesen"
                LeseSpalte.Name = "Lesen"
                NixSpalte.HeaderText = "Ohne Wert"
                NixSpalte.Name = "Nix"
                SpalteVersteckt.Name = "Alt"
                dgvOERechte.Columns.Add(SchreibSpalte)
                dgvOERechte.Columns.Add(LeseSpalte)
                dgvOERechte.Columns.Add(NixSpalte)
                dgvOERechte.Columns.Add(SpalteVersteckt)

                dgvOERechte.Columns("Alt").Visible = False
                dgvOERechte.Columns("Lesen").FillWeight = 10
                dgvOERechte.Columns("Nix").FillWeight = 10
                dgvOERechte.Columns("Schreiben").FillWeight = 10
                dgvOERechte.Columns("grpName").HeaderText = "Gruppenname"
                dgvOERechte.Columns("Namekomplett").HeaderText = "ganzer name"
                dgvOERechte.Columns("idGrp").Visible = False
                dgvOERechte.Columns("Alt").Visible = False

                dgvOERechte.Columns("grpName").FillWeight = 29
                If tabUser.AnzahlZeilen > 7 Then
                    dgvOERechte.Columns("Namekomplett").FillWeight = 36
                Else
                    dgvOERechte.Columns("Namekomplett").FillWeight = 37
                End If


                Dim IDUSer As Int32
                ' Same mapping as for users: no rights row shows write, and one row shows its
                ' recht value in Schreiben, Lesen or Nix, with Alt set to match.
                For Each dgvr As DataGridViewRow In dgvOERechte.Rows
                    If dgvr.Cells("idgrp").Value Is Nothing Then Continue For
                    IDUSer = CInt(dgvr.Cells("idgrp").Value.ToString)
                    Dim RechtZeile() As DataRow = tabRechte.Tabelle.Select("idgrp = " & dgvr.Cells("idgrp").Value.ToString)
                    If RechtZeile.Length = 0 Then
                        dgvr.Cells("Schreiben").Value = "Selected"
                        dgvr.Cells("Lesen").Value = ""
                        dgvr.Cells("Nix").Value = ""
                        dgvr.Cells("Alt").Value = 2
                    End If
                    If RechtZeile.Length = 1 Then
                        Select Case CInt(RechtZeile(0).Item("recht"))
                            Case 1
                                dgvr.Cells("Schreiben").Value = ""
                                dgvr.Cells("Lesen").Value = "Selected"
                                dgvr.Cells("Nix").Value = ""
                                dgvr.Cells("Alt").Value = 1
                            Case 0
                                dgvr.Cells("Schreiben").Value = ""
                                dgvr.Cells("Lesen").Value = ""
                                dgvr.Cells("Nix").Value = "Selected"
                                dgvr.Cells("Alt").Value = 0
                            Case 2
                                dgvr.Cells("Schreiben").Value = "Selected"
                                dgvr.Cells("Lesen").Value = ""
                                dgvr.Cells("Nix").Value = ""
                                dgvr.Cells("Alt").Value = 2
                        End Select
                    End If

                Next
                dgvOERechte.Visible = True
            End If
        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try
    End Sub

    Private Sub dgvOERechte_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvOERechte.CellClick
        'ohne_was = 0
        'lesen = 1
        'lesen_und_schreiben = 2

    End Sub

    ''' <summary>
    ''' Marks the form as changed when a radio cell is clicked whose right differs from the loaded
    ''' value in Alt. Example: with Alt 1, a click in Schreiben gives Neuwert 2, so HasChanged
    ''' becomes true. Clicking back to Lesen does not reset it.
    ''' </summary>
    Private Sub dgvOERechte_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvOERechte.CellMouseClick
        Dim Altwert As Int32 = 1
        ' Header clicks carry index -1 and are ignored.
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub

            ' Only radio columns count; clicks on name columns leave the flag alone.
            If dgvOERechte.Columns(e.ColumnIndex).GetType.Name = "DataGridViewRadioButtonColumn" Then
                Altwert = CInt(dgvOERechte.Rows(e.RowIndex).Cells("Alt").Value)

                Dim Neuwert As Int32
                Select Case dgvOERechte.Columns(e.ColumnIndex).Name
                    Case "Schreiben"
                        Neuwert = 2
                    Case "Lesen"
                        Neuwert = 1
                    ' The remaining radio column, Nix, means no right.
                    Case Else
                        Neuwert = 0
                End Select
                If Altwert <> Neuwert Then
                    Me.ctlZweiButtons.HasChanged = True
                End If
            End If
    End Sub

    ''' <summary>
    ''' Saves the grid in the mode currently shown.
    ''' </summary>
    Private Sub Speichern()
        If Me.rbUser.Checked Then
            Call Rechtespeichern(True)
        Else
            Call Rechtespeichern(False)
        End If
    End Sub
    ''' <summary>
    ''' Writes the grid's selections into tabRechte, matching rows by idUsr when bUser is true and
    ''' by idGrp otherwise. Only grid rows with exactly one matching rights row are updated; no row
    ''' is inserted. A changed right is also pushed to the selected node's descendants before
    ''' tabRechte is saved.
    ''' </summary>
    Private Sub Rechtespeichern(ByVal bUser As Boolean)

        Dim Suchfeld As String
        Dim ersatzfeld As String
        Try
            If bUser Then
                Suchfeld = "idUsr"
                ersatzfeld = "idGrp"
            Else
                Suchfeld = "idGrp"
                ersatzfeld = "idUsr"
            End If
            For Each dgvr As DataGridViewRow In dgvOERechte.Rows
                If dgvr.Cells(Suchfeld).Value Is Nothing Then Continue For
                Dim Wert As Integer
                Dim Altwert As Integer = CInt(dgvr.Cells("Alt").Value)
                ' The checks run in the order Schreiben, Lesen, Nix, so if several cells read
                ' "Selected", the last one wins.
                If dgvr.Cells("Schreiben").Value.ToString = "Selected" Then Wert = 2
                If dgvr.Cells("Lesen").Value.ToString = "Selected" Then Wert = 1
                If dgvr.Cells("Nix").Value.ToString = "Selected" Then Wert = 0
                Dim Zeilen() As DataRow = tabRechte.Tabelle.Select(Suchfeld & " = " & dgvr.Cells(Suchfeld).Value.ToString)
                If Zeilen.Length = 1 Then
                    ' Rows.Find looks up the row by its first column value, which needs a primary
                    ' key on tabRechte's table.
                    tabRechte.Tabelle.Rows.Find(Zeilen(0).Item(0))("recht") = Wert
                    ' Compares with the loaded value, so children are rewritten only for rights
                    ' that actually changed. Example: Alt 2 and Wert 0 set recht 0 in every
                    ' descendant row of that id.
                    If CInt(dgvr.Cells("Alt").Value.ToString) <> Wert Then
                        Call RechteanKindergeben(Wert, bUser, CInt(dgvr.Cells(Suchfeld).Value.ToString))
                    End If
                End If
            Next
            ' All edits go out in one save. The flag is cleared only after the save returns, since
            ' an exception skips to the handler.
            tabRechte.Speichern("", Nothing)
            ctlZweiButtons.HasChanged = False
        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try

    End Sub


    ''' <summary>
    ''' Saves the grid as group rights.
    ''' </summary>
    Private Sub GruppenRechtespeichern()
        Call Rechtespeichern(False)
    End Sub
    ''' <summary>
    ''' Sets recht to Wert in the existing tblRechte rows of every descendant of the selected node,
    ''' for the given user or group id. Descendants without a row get none added.
    ''' </summary>
    Private Sub RechteanKindergeben(ByVal Wert As Integer, ByVal bUser As Boolean, ByVal ID As Integer)
        Dim tabKinder As New DBDaten(dbVbRights)
        Dim OEKoten As New List(Of Integer)
        For Each bkn1 As TreeNode In Ganzerbaum.Baum.SelectedNode.Nodes
            Call HoleKindertags(OEKoten, bkn1)
        Next
        If OEKoten.Count > 0 Then
            Dim SelC As String = ""
            Dim ElemWert As Integer
            ' Example: DBNummer 3, user 12, a child tagged 5 that has a child tagged 7. This
            ' yields "...idDB = 3 and  idUsr =12 and frmName in ('5','7','7')".
            SelC = "Select * from tblRechte where idDB = " & DBNummer.ToString & " and "
            If bUser Then
                SelC &= " idUsr ="
            Else
                SelC &= " idGrp ="
            End If
            SelC &= ID.ToString & " and frmName in ("
            For Each ElemWert In OEKoten
                SelC &= "'" & ElemWert.ToString & "',"
            Next
            ' Strips the trailing comma left after the last value.
            SelC = SelC.Substring(0, SelC.Length - 1)
            SelC &= ")"
            tabKinder.HoleDaten(SelC, True, False)
            Dim zeil As DataRow
            For Each zeil In tabKinder.Tabelle.Rows
                zeil.Item("recht") = Wert
            Next
            tabKinder.Speichern("", Nothing)
        End If

    End Sub
    ''' <summary>
    ''' Adds Knoten's tag, then walks its subtree depth first. Each child tag is added both in the
    ''' loop and again by the recursive call, so values can repeat, which an IN list accepts. A tag
    ''' that does not convert to an integer is reported through jvErr.
    ''' </summary>
    Private Sub HoleKindertags(ByVal LiWerte As List(Of Integer), ByVal Knoten As TreeNode)
        Try
            Dim Unterknoten As TreeNode
            LiWerte.Add(CInt(Knoten.Tag.ToString))
            For Each bkn1 As TreeNode In Knoten.Nodes
                Unterknoten = bkn1
                LiWerte.Add(CInt(Unterknoten.Tag.ToString))
                Call HoleKindertags(LiWerte, Unterknoten)
            Next
        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try

    End Sub

    Private Sub frmBaumOERechte_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The position is stored on every close attempt, including ones that are then cancelled.
        My.Settings.frmBaumOERechte = Me.Location
        My.Settings.Save()
        ' Closing goes ahead only when ctlZweiButtons.CloseNachricht is true; otherwise it is
        ' cancelled.
        If ctlZweiButtons.CloseNachricht Then
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Keeps Label3 10 pixels right of the splitter. For example, SplitterDistance 200 puts it at x
    ''' 210, with its y unchanged.
    ''' </summary>
    Private Sub SplitContainer1_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        Dim Pkt As New Drawing.Point
        Pkt.X = Me.SplitContainer1.SplitterDistance + 10
        Pkt.Y = Me.Label3.Location.Y
        Me.Label3.Location = Pkt
    End Sub
End Class
