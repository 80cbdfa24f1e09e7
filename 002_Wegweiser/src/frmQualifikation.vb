Imports lorreVel

''' <summary>
''' A qualification of the master data (table Qualifikation): its name.
''' ObjAction 1 creates a record, 2 edits the record ObjID; after saving a new one ObjID holds its id.
''' JvCboNavII1 steps through the list the overview hands in.
''' </summary>
Public Class frmQualifikation

    Public ObjID As String = Nothing
    Public ObjAction As Integer

    Private _laden As Boolean
    Private _gespeichert As Boolean = True

    Private Sub frmQualifikation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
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
            clsJvErr.jvErr(ex, True, "", "", False, Me.Name)
        End Try
    End Sub

    Private Sub LadeDatensatz()
        _laden = True
        Try
            Dim tab As DataTable = StammdatenZugriff.Abfrage("SELECT * FROM Qualifikation WHERE QualifNr = @p0", CInt(ObjID))
            If tab.Rows.Count = 0 Then Exit Sub
            NameBox.Text = tab.Rows(0)("QualifBez").ToString
        Finally
            _laden = False
        End Try
    End Sub

    ''' <summary>The name is required; the field is marked while it is empty.</summary>
    Private Sub FeldPruefen()
        NameBox.BackColor = If(NameBox.Text.Trim = "", lorreVel.modShared.colMndFld, Color.White)
        TitleLabel.setText(NameBox.Text, 40)
    End Sub

    Private Sub Feld_TextChanged(sender As Object, e As EventArgs) Handles NameBox.TextChanged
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
        Try
            LadeDatensatz()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Me.Name)
        End Try
        FeldPruefen()
        ButtonPanel.HasChanged = False
    End Sub

    Private Sub Speichern()
        _gespeichert = False
        If NameBox.Text.Trim = "" Then
            MsgBox("Keine Bezeichnung angegeben", MsgBoxStyle.Critical, Me.Text)
            NameBox.Focus()
            Exit Sub
        End If
        Try
            If ObjID = Nothing Then
                ObjID = StammdatenZugriff.NeuerDatensatz("INSERT INTO Qualifikation (QualifBez) VALUES (@p0)", NameBox.Text.Trim)
                ObjAction = 2
            Else
                StammdatenZugriff.Befehl("UPDATE Qualifikation SET QualifBez = @p0 WHERE QualifNr = @p1", NameBox.Text.Trim, CInt(ObjID))
            End If
            ButtonPanel.HasChanged = False
            _gespeichert = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Me.Name)
        End Try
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

    Private Sub frmQualifikation_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult = DialogResult.None AndAlso Not ButtonPanel.CloseNachricht() Then e.Cancel = True
    End Sub

End Class
