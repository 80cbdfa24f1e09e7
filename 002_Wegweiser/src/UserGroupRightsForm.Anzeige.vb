Imports lorreVel

''' <summary>
''' The rights of a user (bPerson) or group ID on the open database: the user or group (txtSubject) in
''' the title, the records to step through in the navigation combo, and a read-only window for
''' FormMode 1. Each option group (none, read, write) shows the right the rights database's tblRechte
''' holds under the form name the rights code reads it by (frmBaumOERechte keeps the tree's rights in
''' the same table); OK writes the changed ones, Abbrechen closes without saving.
''' </summary>
Partial Public Class UserGroupRightsForm

    ''' <summary>
    ''' The form names AppGlobals.GetAccessLevel reads the rights of the tabs by, at the option group
    ''' (its "none" button) for that tab; groups whose tab the code names no form for are left as
    ''' they are.
    ''' </summary>
    Private _formNamen As Dictionary(Of RadioButton, String)
    Private ReadOnly _geladeneRechte As New Dictionary(Of String, Integer)
    Private _datenbankNr As Integer

    Private Sub UserGroupRightsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _titleLabel.Text = txtSubject
        _navigationCombo.Visible = _navigationCombo.jvCboNavLst.Count > 1
        If _navigationCombo.Visible Then
            _navigationCombo.NavComboBox.SelectedValue = ID
            _navigationCombo.bolInit = True
        End If
        _kindTabs.Enabled = FormMode >= 2
        AddHandler _threeButtons.SchliessenClick, AddressOf RechteSpeichern
        AddHandler _threeButtons.AlteWerteSetzen, AddressOf Me.Close
        _formNamen = New Dictionary(Of RadioButton, String) From {
            {_employeeNoneRadio, "sgpMitarbeiter"}, {_subcontractorNoneRadio, "sgpSubunternehmen"},
            {_psaNoneRadio, "sgpPersSchutzAusr"}, {_workEquipmentNoneRadio, "sgpAMliste"},
            {_hazardousSubstancesNoneRadio, "sgpGefahrstoffliste"}, {_constructionSitesNoneRadio, "sgpBaustellenliste"},
            {_objectsNoneRadio, "sgpObjekteliste"}, {_qualificationNoneRadio, "Qualifikationenliste"},
            {_trainingNoneRadio, "sgpSchulungenliste"}, {_trainingLocationNoneRadio, "sgpSchulungsortliste"},
            {_proofNoneRadio, "sgpVorlagenUnterweisg"}, {_instructionNoneRadio, "sgpUnterwMitarbeiter"},
            {_precautionNoneRadio, "AMVliste"}, {_suitabilityNoneRadio, "AMVeignungsliste_neu"},
            {_hazardNoneRadio, "Gefaehrdungsbeurteilung_neues_GUI"}, {_classicNoneRadio, "SiGePlan"},
            {_alternativeNoneRadio, "SiGePlanFensterAusklammern"}, {_accidentNoneRadio, "Unfallliste"},
            {_documentsNoneRadio, "Unterlagen"}}
        Try
            RechteLaden()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Me.Name)
        End Try
    End Sub

    ''' <summary>The subject's column in tblRechte: idUsr for a user, idGrp for a group.</summary>
    Private ReadOnly Property Spalte As String
        Get
            Return If(bPerson, "idUsr", "idGrp")
        End Get
    End Property

    ''' <summary>The buttons none, read, write of the option group, so the index is the right.</summary>
    Private Shared Function Knoepfe(ByVal keinRecht As RadioButton) As List(Of RadioButton)
        Return keinRecht.Parent.Controls.OfType(Of RadioButton).ToList()
    End Function

    ''' <summary>
    ''' The open database's number in tblDBs and the subject's rights there; a form without a row has
    ''' no right, as GetHighestCurrentValue counts it.
    ''' </summary>
    Private Sub RechteLaden()
        Dim datenbank As DataTable = StammdatenZugriff.Abfrage(dbVbRights.Verbindung, "SELECT idDB FROM tblDBs WHERE dbName = @p0", AppGlobals.FDB.AnwenderDBName)
        If datenbank.Rows.Count = 1 Then _datenbankNr = CInt(datenbank.Rows(0)(0))
        For Each zeile As DataRow In StammdatenZugriff.Abfrage(dbVbRights.Verbindung, "SELECT frmName, recht FROM tblRechte WHERE idDB = @p0 AND " & Spalte & " = @p1", _datenbankNr, ID).Rows
            _geladeneRechte(zeile(0).ToString) = CInt(zeile(1))
        Next
        For Each gruppe As KeyValuePair(Of RadioButton, String) In _formNamen
            Dim recht As Integer = 0
            _geladeneRechte.TryGetValue(gruppe.Value, recht)
            Knoepfe(gruppe.Key)(Math.Max(0, Math.Min(2, recht))).Checked = True
        Next
    End Sub

    ''' <summary>OK: the rights changed since loading are written (a new row where the form had none).</summary>
    Private Sub RechteSpeichern()
        If FormMode >= 2 Then
            Try
                For Each gruppe As KeyValuePair(Of RadioButton, String) In _formNamen
                    Dim recht As Integer = Math.Max(0, Knoepfe(gruppe.Key).FindIndex(Function(k) k.Checked))
                    Dim vorher As Integer = 0
                    Dim vorhanden As Boolean = _geladeneRechte.TryGetValue(gruppe.Value, vorher)
                    If recht = vorher Then Continue For
                    If vorhanden Then
                        StammdatenZugriff.Befehl(dbVbRights.Verbindung, "UPDATE tblRechte SET recht = @p0 WHERE idDB = @p1 AND " & Spalte & " = @p2 AND frmName = @p3", recht, _datenbankNr, ID, gruppe.Value)
                    Else
                        StammdatenZugriff.Befehl(dbVbRights.Verbindung, "INSERT INTO tblRechte (idDB, " & Spalte & ", frmName, recht) VALUES (@p0, @p1, @p2, @p3)", _datenbankNr, ID, gruppe.Value, recht)
                    End If
                    _geladeneRechte(gruppe.Value) = recht
                Next
            Catch ex As Exception
                clsJvErr.jvErr(ex, True, "", "", False, Me.Name)
                Exit Sub
            End Try
        End If
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
