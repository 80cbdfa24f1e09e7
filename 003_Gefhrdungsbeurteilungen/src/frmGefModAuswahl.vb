' Lets the user pick a module from a combo box of ValueDescriptionPair entries and close the form
' with OK, or open GefBUAnwenderEditor to create one. On load the form is moved up to at most just
' above half the monitor height, and the list is dropped open. Committing a selection whose value,
' without its last character, parses to zero or more closes the form with DialogResult OK. A
' negative value goes through AuswahlRecBuDetail, which checks GefEditorRecht, shows the editor
' modally and then rebuilds the trailing module entries from tBUBezug. Errors go to jvErr, except
' in the load handler, where they are swallowed.
Imports lorreVel
Imports lorreVel.clsJvErr
Imports lorreVel.Hilfe

Public Class frmGefModAuswahl
    Private Sub frmAuswahl2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try
            positioniereFrm()
            ' Opening the list at once lets the user choose straight away; any failure in this
            ' handler is ignored and not reported.
            cboAuswahl.DroppedDown = True
        Catch ex As Exception
        End Try
    End Sub
    '''<summary>Formular höchstens bis knapp über die halbe Höhe des Monitors nach unten positionieren</summary> 
    Private Sub positioniereFrm()
        Dim screenHt As Integer
        Try
            Dim neueLocation As Point = Me.Location
            ' The height comes from the first screen whose right edge lies at or to the right of
            ' the form's left X; if none matches, the last screen's height remains in screenHt.
            For Each scrn As Screen In Screen.AllScreens 'Monitor suchen, auf dem das Formular steht
                screenHt = scrn.WorkingArea.Height  'Arbeitsbereich des Monitors (ohne Taskleiste)
                If Me.Location.X <= scrn.WorkingArea.X + scrn.WorkingArea.Width Then
                    Exit For
                End If
            Next
            Me.Location = neueLocation
            ' The limit is half the working height minus a tenth, each part rounded by CInt. For
            ' example, 1080 gives 540 - 108 = 432, so a form at Y 600 moves up to Y 432 while X
            ' stays the same.
            If neueLocation.Y > CInt(screenHt / 2) - CInt(screenHt / 10) Then
                neueLocation.Y = CInt(screenHt / 2) - CInt(screenHt / 10) 'höchstens bis knapp über die halbe Höhe nach unten
            End If
            Me.Location = neueLocation
        Catch ex As Exception
            jvErr(ex, True, "", "", False)
        End Try
    End Sub
    Private Sub btnAbbrechen_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles btnAbbrechen.Click
        Me.Close()
    End Sub
    Private Sub btnAuswahl_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles btnAuswahl.Click
        Try
            Dim camin As Integer = cboAuswahl.SelectedIndex
            Dim caini As Integer = 0
            ' SelectedIndex is -1 when nothing is chosen, so that case gets the warning and the
            ' form stays open.
            If camin < caini Then
                MsgBox("Bitte ein entsprechendes Modul auswählen.", MsgBoxStyle.Exclamation, rsGefBez)
            Else
                ' The last list entry cannot be confirmed here; the user is told to create a new
                ' module first, and the form stays open.
                If cboAuswahl.SelectedIndex = cboAuswahl.Items.Count - 1 Then
                    MsgBox("bitte erst neues Modul anlegen.")
                    Exit Sub
                End If
                Me.Close()
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False)
        End Try
    End Sub
    Private Sub cboAuswahl_MouseHover(sender As Object, e As EventArgs)
        Try
            ' No tooltip is shown when nothing is selected or the last entry is selected;
            ' otherwise the tooltip shows the Description of the selected pair.
            Dim schonZugegangen As Boolean = (cboAuswahl.SelectedIndex < 0 Or cboAuswahl.SelectedIndex = cboAuswahl.Items.Count - 1)
            If schonZugegangen Then
                ToolTip1.SetToolTip(cboAuswahl, "")
            Else
                Dim combWert As ValueDescriptionPair = cboAuswahl.Items(cboAuswahl.SelectedIndex)
                ToolTip1.SetToolTip(cboAuswahl, combWert.Description)
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False)
        End Try
    End Sub
    Private Sub frmAuswahl2_Paint(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        sbBckCol(Me, eventArgs, 30 * gScale, CShort(Me.Width / 3), 0)
    End Sub
    Private Sub frmGefModAuswahl_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try

        Catch ex As Exception

        End Try
    End Sub
    Private Sub cboAuswahl_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboAuswahl.SelectionChangeCommitted
        Try
            Dim camin As Integer = cboAuswahl.SelectedIndex
            Dim caini As Integer = -1
            If camin > caini Then
                ' The value is expected to end in one extra character, such as the ")" added in
                ' AuswahlRecBuDetail. For example, "12)" gives 12 and closes with OK, while "-1)"
                ' gives -1 and opens the editor. An empty or non-numeric value throws and is
                ' reported through jvErr.
                Dim cAuswahl As String = CType(cboAuswahl.Items(cboAuswahl.SelectedIndex), ValueDescriptionPair).Value.ToString
                Dim cBez As String = cAuswahl
                If CInt(cBez.Substring(0, cBez.Length - 1)) > -1 Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                    Exit Sub
                End If
                AuswahlRecBuDetail()
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False)
        End Try
    End Sub
    Private Sub frmGefModAuswahl_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try

        Catch ex As Exception

        End Try
    End Sub
    Private Sub btnNeu_Click(sender As Object, e As EventArgs) Handles btnNeu.Click
        AuswahlRecBuDetail()
    End Sub
    Private Sub AuswahlRecBuDetail()
        Try
            ' Users with GefEditorRecht below 2 only get the message, and the list is not rebuilt.
            If GefEditorRecht < 2 Then
                MsgBox("Sie sind nicht berechtigt, selbst solche Module zu gestalten." _
                            & Chr(13) & "Mögliche Fehler ermitteln Sie bitte bei der Systembetreuung.", vbInformation, rsGefBez)
                Exit Sub
            Else
                ' The editor receives the connection, DATBAUNEU and global paths and settings.
                ' ShowDialog blocks until the editor is closed, so the list refresh below sees
                ' modules saved in it.
                Dim ME2 As New GefBUAnwenderEditor(GefVerbindung, DATBAUNEU)
                ME2.gUserDocPath = gUserDocpath
                ME2.gRepDef = gRepDef
                ME2.strMisc = gStrMisc
                ME2.strLLPfad = gStrLlPfad
                If GefVerbindung.DBType.ToUpper = "SQL" Then
                    ME2.gSQL = True
                Else
                    ME2.gSQL = False
                End If

                ME2.gSQL = gSQL
                ME2.LiAlleDBs = GefLIAlleSqlDatenbanken
                ME2.gEditorMasloeAbfrage = GefEditorLoeFrage
                ME2.ShowDialog()
                ME2.Dispose()
            End If


            'cboAuswahl neu befüllen: bisherige Modul-Einträge am Ende der Liste entfernen
            For colz As Integer = cboAuswahl.Items.Count - 1 To 0 Step -1
                ' Walking backwards keeps RemoveAt from shifting indexes not yet visited. Removal
                ' stops at the first value not ending in ")", so entries before the module block
                ' are kept, and module entries must sit at the end of the list.
                Dim cbi As ValueDescriptionPair = cboAuswahl.Items(colz)

                Dim v As Object = cbi.Value

                If cbi.Value.ToString.EndsWith(")") Then
                    cboAuswahl.Items.RemoveAt(colz)
                Else
                    Exit For
                End If
            Next

            Dim DB2 = New DBDaten(GefVerbindung)
            ' The query returns one row per JvVersion, holding the highest JvModulID for the
            ' current template AktuelleGefBUNr, whose value is concatenated straight into the SQL
            ' text.
            DB2.HoleDaten("Select JvVersion, Max(JvModulID) as [LetzteID] from tBUBezug " _
                           & "Where GefBUTemplate = " & AktuelleGefBUNr & " " _
                           & "Group By JvVersion ", True, False)

            For Each drG As DataRow In DB2.Tabelle.Rows
                Dim cA As String = drG.Item("LetzteID").ToString & ")"
                ' Each row becomes value "<LetzteID>)" with JvVersion as its description; for
                ' example, version "2" with IDs 5 and 9 yields "9)". The ")" is what the removal
                ' loop and SelectionChangeCommitted rely on.
                cboAuswahl.Items.Add(New ValueDescriptionPair(drG.Item("LetzteID").ToString & ")", drG.Item("JvVersion").ToString))
            Next

        Catch ex As Exception
            jvErr(ex, True, "", "", False)
        End Try

    End Sub
    Private Sub frmGefModAuswahl_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F1 Then
            ' F1 calls pdfNamedDest with the form's Name as the key.
            pdfNamedDest(Me.Name, "")
        End If
    End Sub
End Class
