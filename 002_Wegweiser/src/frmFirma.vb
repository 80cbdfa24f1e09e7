Imports lorreVel

''' <summary>
''' The company data (the one row of table Unternehmensdaten): name, owner, number at the trade
''' association, address. Opened by the main window right after the company database got its tables;
''' bShowInfo then shows the hint that these data belong to the new database. OK saves and returns
''' DialogResult.OK, so the caller takes the name from txtFirmenname.
''' </summary>
Public Class frmFirma

    Public ObjID As String = Nothing        'Datensatz der Firmendaten
    Public ObjAction As Integer = 2         '1 = Neu - 2 = Edit
    Public bShowInfo As Boolean             'Hinweis für eine neu angelegte Datenbank zeigen

    Private _daten As New DBDaten(AppGlobals.FDB)
    Private _laden As Boolean
    Private _gespeichert As Boolean = True

    Private Sub frmFirma_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            AddHandler ButtonPanel.SchliessenClick, AddressOf Schliessen
            AddHandler ButtonPanel.AlteWerteSetzen, AddressOf AlteWerteSetzen
            Me.AcceptButton = ButtonPanel.AcceptControl
            Me.CancelButton = ButtonPanel.CancelControl
            InfoLabel.Visible = bShowInfo

            _laden = True
            _daten.HoleDaten("SELECT * FROM Unternehmensdaten", True, False)
            If _daten.AnzahlZeilen > 0 Then
                Dim zeile As DataRow = _daten.Tabelle.Rows(0)
                txtFirmenname.Text = zeile("Firma").ToString
                txtInhaber.Text = zeile("Inhaber").ToString
                txtTBGNr.Text = zeile("TBGNr").ToString
                txtStrasse.Text = zeile("Strasse").ToString
                txtPLZ.Text = zeile("PLZ").ToString
                txtOrt.Text = zeile("Ort").ToString
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "frmFirma_Load")
        Finally
            _laden = False
            FeldPruefen()
            ButtonPanel.HasChanged = False
        End Try
    End Sub

    ''' <summary>The company needs a name; the field is marked while it is empty.</summary>
    Private Sub FeldPruefen()
        txtFirmenname.BackColor = If(txtFirmenname.Text.Trim = "", modShared.colMndFld, Color.White)
    End Sub

    Private Sub Feld_TextChanged(sender As Object, e As EventArgs) Handles txtFirmenname.TextChanged, txtInhaber.TextChanged,
            txtTBGNr.TextChanged, txtStrasse.TextChanged, txtPLZ.TextChanged, txtOrt.TextChanged
        If _laden Then Exit Sub
        ButtonPanel.HasChanged = True
        FeldPruefen()
    End Sub

    Private Sub Speichern()
        _gespeichert = False
        If txtFirmenname.Text.Trim = "" Then
            MsgBox("Kein Firmenname angegeben", MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End If
        Try
            ' The table holds one row; it is made when the database has none yet.
            If _daten.Tabelle Is Nothing Then _daten.HoleDaten("SELECT * FROM Unternehmensdaten", True, False)
            If _daten.Tabelle.Rows.Count = 0 Then _daten.Tabelle.Rows.Add(_daten.Tabelle.NewRow)
            Dim zeile As DataRow = _daten.Tabelle.Rows(0)
            zeile("Firma") = txtFirmenname.Text.Trim
            zeile("Inhaber") = txtInhaber.Text
            zeile("TBGNr") = txtTBGNr.Text
            zeile("Strasse") = txtStrasse.Text
            zeile("PLZ") = txtPLZ.Text
            zeile("Ort") = txtOrt.Text
            _daten.Speichern("", Nothing)
            ButtonPanel.HasChanged = False
            _gespeichert = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "frmFirma")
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

    Private Sub frmFirma_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult = DialogResult.None AndAlso Not ButtonPanel.CloseNachricht() Then e.Cancel = True
        If Not e.Cancel Then My.Settings.frmFirma = Me.Location
    End Sub

End Class
