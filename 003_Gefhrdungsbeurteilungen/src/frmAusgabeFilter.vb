' Shows a filter dialog whose choices come from the database, and hands its outcome to the caller
' through DialogResult. On load it fills the handler list from a letter/function table and shows
' the stored Organisationsabteilungen_V of the Fa_Kunden row chosen by GefId. It then merges
' distinct, sorted employee and subcontractor names for AktuelleGefBUNr, each from two tables.
' Radio buttons enable their combo box and clear it when unchecked. The Next button writes the
' handler text back to that customer row, then closes with OK once the checked option has a
' selection.
Imports lorreVel

Public Class frmAusgabeFilter


    ''' <summary>
    ''' Selects the Fa_Kunden row that is read on load and written on Next, so the caller sets it
    ''' before the form loads.
    ''' </summary>
    Public GefId As Integer

    Private Sub frmAusgabeFilterNEU_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim DB As New lorreVel.DBDaten(GefVerbindung)
        Dim strSQL As String
        Dim MaName As New List(Of String)
        Dim FaName As New List(Of String)

        Try
            Me.Font = gFntStd
            With Me.FilterLabel
                .Font = gFntTtl
                ' pfcCenterFrm is tried first, and only when it returns False does the form center
                ' on its parent.
                If Not pfcCenterFrm(Me, "") Then
                    Me.CenterToParent()
                End If
            End With

            ' The column prefix names the table in the FROM clause, so ODBC and other connections
            ' read BU_Mitarbeiter under the same qualifier.
            Dim strDBType As String = "cfirmadas."


            Dim DBFaB As New lorreVel.DBDaten(GefVerbindung)
            Dim AnzeigeName As String = ""
            DBFaB.HoleDaten("SELECT ID,Organisationsabteilungen_V FROM Fa_Kunden WHERE ID = " & GefId, True, False)
            ' A null column leaves AnzeigeName empty, so the handler box then shows no text.
            If Not DBFaB.Tabelle.Rows(0).Item("Organisationsabteilungen_V") Is DBNull.Value Then
                AnzeigeName = DBFaB.Tabelle.Rows(0).Item("Organisationsabteilungen_V").ToString
            End If

            DBFaB.HoleDaten("SELECT * from Fa_Gef_FunktionBuchstabenbenötigt", True, False)
            ' The leading empty entry lets the user pick no handler.
            HandlerComboBox.Items.Add("")
            If DBFaB.AnzahlZeilen > 0 Then
                For Each row As DataRow In DBFaB.Tabelle.Rows
                    Dim Buchstabe As String = Nothing
                    Dim Funktion As String = Nothing
                    ' A missing or unreadable column is swallowed per row, leaving that part
                    ' Nothing.
                    Try
                        Buchstabe = row("Buchstabe").ToString
                    Catch ex As Exception

                    End Try
                    Try
                        Funktion = row("Funktion").ToString
                    Catch ex As Exception

                    End Try
                    ' In VB, comparing a String with Nothing treats Nothing as an empty string, so
                    ' an empty Funktion is not appended. For example, "A" with "Leiter" gives "A
                    ' Leiter", while "A" with an empty Funktion stays "A".
                    If Funktion <> Nothing Then
                        Buchstabe = Buchstabe & " " & Funktion
                    End If
                    HandlerComboBox.Items.Add(Buchstabe)
                Next

            End If
            ' Setting Text after the items are filled shows the stored value even when it matches
            ' no list entry.
            HandlerComboBox.Text = AnzeigeName

            ' Names from cfirmadas are added without the blank check that the cMitarbeiter pass
            ' applies, and Contains keeps each name once across both tables.
            strSQL = "Select " & strDBType & "BU_Mitarbeiter from "
            strSQL = strSQL + "cfirmadas "
            strSQL = strSQL & "where BUNr = " & AktuelleGefBUNr & " "

            DB.HoleDaten(strSQL, True, False)
            For Each dtrowNEU As DataRow In DB.Tabelle.Rows
                If Not MaName.Contains(dtrowNEU("BU_Mitarbeiter").ToString) Then
                    MaName.Add(dtrowNEU("BU_Mitarbeiter").ToString)
                End If
            Next

            DB.HoleDaten("Select  BU_Mitarbeiter from cMitarbeiter where  BUNr = " & AktuelleGefBUNr & " order by BU_Mitarbeiter", True, False)

            For Each dtrowNEU As DataRow In DB.Tabelle.Rows
                If dtrowNEU("BU_Mitarbeiter").ToString.Trim.Length > 0 Then
                    If Not MaName.Contains(dtrowNEU("BU_Mitarbeiter").ToString) Then
                        MaName.Add(dtrowNEU("BU_Mitarbeiter").ToString)
                    End If
                End If
            Next

            ' Sorting after the merge makes the final order alphabetical, regardless of the ORDER
            ' BY in the second query.
            MaName.Sort()
            For Each MaItem As String In MaName
                EmployeeComboBox.Items.Add(MaItem)
            Next

            ' No employee is preselected, so the Next check sees empty Text until the user chooses
            ' one.
            EmployeeComboBox.SelectedIndex = -1

            '**************danach nacunternehmer sub ebene********************

            Dim DB3 As New lorreVel.DBDaten(GefVerbindung)

            ' Subcontractors use the same two-table merge: first cfirmadas without a blank check,
            ' then cUnterFirma skipping blank names.
            strSQL = "Select BU_gUnterUnternehmer from "
            strSQL = strSQL + "cfirmadas "
            strSQL = strSQL & "where BUNr = " & AktuelleGefBUNr & " "

            DB3.HoleDaten(strSQL, True, False)

            For Each dtrowNEU As DataRow In DB3.Tabelle.Rows

                If Not FaName.Contains(dtrowNEU("BU_gUnterUnternehmer").ToString) Then
                    FaName.Add(dtrowNEU("BU_gUnterUnternehmer").ToString)
                End If
            Next

            DB3.HoleDaten("Select BU_gUnterUnternehmer from cUnterFirma where BUNr = " & AktuelleGefBUNr & " ", True, False)


            For Each dtrowNEU As DataRow In DB3.Tabelle.Rows
                If dtrowNEU("BU_gUnterUnternehmer").ToString.Trim.Length > 0 Then
                    If Not FaName.Contains(dtrowNEU("BU_gUnterUnternehmer").ToString) Then
                        FaName.Add(dtrowNEU("BU_gUnterUnternehmer").ToString)
                    End If
                End If
            Next

            FaName.Sort()

            For Each FaItem As String In FaName


                SubcontractorComboBox.Items.Add(FaItem)

            Next
            SubcontractorComboBox.SelectedIndex = -1
            NextButton.Focus()

        Catch ex As Exception

            ' Any failure during loading is reported with this method's name. The dialog still
            ' opens, holding whatever lists were filled before the error.
            Call clsJvErr.jvErr(ex, True, "", "", False, "frmAusgabeFilterNEU_Load")

        End Try
    End Sub
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        ' Paints the background through sbBckCol, passing 42 scaled by gScale and a third of the
        ' form width.
        Call sbBckCol(Me, e, CShort(42 * gScale), CShort(Me.Width / 3), 0, 0)
    End Sub


    Private Sub btnAbruch_Click(sender As Object, e As EventArgs) Handles CancelButton.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub rbMitarbeiter_CheckedChanged(sender As Object, e As EventArgs) Handles rbMitarbeiter.CheckedChanged
        Dim blCheckRB As Boolean = rbMitarbeiter.Checked
        Select Case blCheckRB
            Case True
                EmployeeComboBox.Enabled = True
            Case Else
                ' Clearing the selection on uncheck stops a stale choice from remaining after the
                ' option is switched off.
                EmployeeComboBox.SelectedIndex = -1
                EmployeeComboBox.Enabled = False
        End Select
    End Sub

    Private Sub rbSubunternehmer_CheckedChanged(sender As Object, e As EventArgs) Handles rbSubunternehmer.CheckedChanged
        Dim blCheckRB As Boolean = rbSubunternehmer.Checked
        Select Case blCheckRB
            Case True
                SubcontractorComboBox.Enabled = True
            Case Else
                SubcontractorComboBox.Enabled = False
                SubcontractorComboBox.SelectedIndex = -1
        End Select
    End Sub

    Private Sub btnWeiter_Click(sender As Object, e As EventArgs) Handles NextButton.Click

        Dim DBNEU As New lorreVel.DBDaten(GefVerbindung)

        DBNEU.HoleDaten("SELECT ID,Organisationsabteilungen_V FROM Fa_Kunden WHERE ID = " & Me.GefId, True, False)
        If DBNEU.AnzahlZeilen > 0 Then
            ' The handler text is saved before validation, so it is stored even when a missing
            ' selection keeps the dialog open.
            DBNEU.Tabelle.Rows(0).Item("Organisationsabteilungen_V") = Me.HandlerComboBox.Text
            DBNEU.Speichern("", Nothing)
        End If

        ' Only the checked option is validated. If neither radio button is checked, the dialog
        ' closes with OK without any name chosen.
        If Me.rbMitarbeiter.Checked = True And Me.EmployeeComboBox.Text = "" Then
            MsgBox("Bitte Mitarbeiter auswählen")
            Exit Sub
        Else
            If Me.rbSubunternehmer.Checked = True And Me.SubcontractorComboBox.Text = "" Then
                MsgBox("Bitte Nachunternehmer auswählen")
                Exit Sub
            Else
                DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If


    End Sub

End Class
