Imports lorreVel

''' <summary>
''' A user group of the rights database (table tblnrmllgrp on AppGlobals.DataConnection): its name
''' and description. ObjAction 1 creates it, 2 edits the group ObjID; JvCboNavII1 steps through the
''' overview's list. "Rechte" opens UserGroupRightsForm for the group.
''' </summary>
Public Class frmUsrGrpMngr

    Public ObjID As String = Nothing        'Id der Benutzergruppe; nach dem Speichern einer neuen deren Id
    Public ObjAction As Integer             '1 = Neu - 2 = Edit

    Private _laden As Boolean
    Private _gespeichert As Boolean = True

    Private Sub frmUsrGrpMngr_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            AddHandler ButtonPanel.SchliessenClick, AddressOf Schliessen
            AddHandler ButtonPanel.AlteWerteSetzen, AddressOf AlteWerteSetzen
            Me.AcceptButton = ButtonPanel.AcceptControl
            Me.CancelButton = ButtonPanel.CancelControl

            If JvCboNavII1.jvCboNavLst.Count > 1 AndAlso Not ObjID = Nothing Then
                JvCboNavII1.NavComboBox.SelectedValue = CInt(ObjID)
                JvCboNavII1.bolInit = True
                AddHandler JvCboNavII1.indexChanged, AddressOf IndexChanged
            Else
                JvCboNavII1.Visible = False
            End If

            If Not ObjID = Nothing Then LadeDatensatz()
            FeldPruefen()
            ButtonPanel.HasChanged = False
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "frmUsrGrpMngr_Load")
        End Try
    End Sub

    Private Sub LadeDatensatz()
        _laden = True
        Try
            Dim tab As DataTable = Abfrage("SELECT * FROM tblnrmllgrp WHERE " & ResourceStrings.LookupString(516176) & " = @p0", CInt(ObjID))
            If tab.Rows.Count = 0 Then
                MsgBox("Diese Benutzergruppe ist nicht mehr vorhanden.", MsgBoxStyle.Information, Me.Text)
                Exit Sub
            End If
            NameBox.Text = tab.Rows(0)("name").ToString
            DescriptionBox.Text = tab.Rows(0)("Beschreibung").ToString
        Finally
            _laden = False
        End Try
    End Sub

    ''' <summary>A group needs a name; the field is marked while it is empty.</summary>
    Private Sub FeldPruefen()
        NameBox.BackColor = If(NameBox.Text.Trim = "", lorreVel.modShared.colMndFld, Color.White)
        TitleLabel.Text = NameBox.Text
        RightsButton.Enabled = Not ObjID = Nothing
    End Sub

    Private Sub Feld_TextChanged(sender As Object, e As EventArgs) Handles NameBox.TextChanged, DescriptionBox.TextChanged
        If _laden Then Exit Sub
        ButtonPanel.HasChanged = True
        FeldPruefen()
    End Sub

    Private Sub IndexChanged()
        If ButtonPanel.HasChanged Then
            If MsgBox("Wollen Sie die Änderungen speichern?", MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes Then
                Speichern()
                If Not _gespeichert Then Exit Sub
                JvCboNavII1.UpdateItem(CInt(ObjID), NameBox.Text)
            End If
        End If
        ObjID = CType(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id.ToString
        ObjAction = 2
        LadeDatensatz()
        FeldPruefen()
        ButtonPanel.HasChanged = False
    End Sub

    Private Sub Speichern()
        _gespeichert = False
        If NameBox.Text.Trim = "" Then
            MsgBox("Keine Bezeichnung angegeben", MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End If
        Try
            If ObjID = Nothing Then
                Befehl("INSERT INTO tblnrmllgrp (name, Beschreibung) VALUES (@p0, @p1)", NameBox.Text.Trim, DescriptionBox.Text)
                ObjID = Abfrage("SELECT @@IDENTITY").Rows(0)(0).ToString
                ObjAction = 2
            Else
                Befehl("UPDATE tblnrmllgrp SET name = @p0, Beschreibung = @p1 WHERE " & ResourceStrings.LookupString(516176) & " = @p2", NameBox.Text.Trim, DescriptionBox.Text, CInt(ObjID))
            End If
            ButtonPanel.HasChanged = False
            _gespeichert = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "frmUsrGrpMngr")
        End Try
    End Sub

    Private Function Abfrage(ByVal sql As String, ByVal ParamArray werte() As Object) As DataTable
        Return StammdatenZugriff.Abfrage(AppGlobals.DataConnection.Verbindung, sql, werte)
    End Function

    Private Sub Befehl(ByVal sql As String, ByVal ParamArray werte() As Object)
        StammdatenZugriff.Befehl(AppGlobals.DataConnection.Verbindung, sql, werte)
    End Sub

    Private Sub RightsButton_Click(sender As Object, e As EventArgs) Handles RightsButton.Click
        ' The rights of the group itself: not a person.
        Dim frr As New UserGroupRightsForm
        frr._navigationCombo.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(ObjID), NameBox.Text))
        frr.ID = CInt(ObjID)
        frr.bPerson = False
        frr.txtSubject = NameBox.Text
        FadeEffect.BeginFadeIn(Me, False)
        frr.ShowDialog()
        FadeEffect.BeginFadeOut(Me)
    End Sub

    Public Sub Schliessen()
        If ButtonPanel.HasChanged Then
            Speichern()
            If Not _gespeichert Then Exit Sub
        End If
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub AlteWerteSetzen()
        ButtonPanel.HasChanged = False
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmUsrGrpMngr_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult = DialogResult.None AndAlso Not ButtonPanel.CloseNachricht() Then e.Cancel = True
    End Sub

End Class
