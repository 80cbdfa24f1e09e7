' A dialog that asks for a new password, typed twice, and optionally for the old one. The caller
' sets Anwender, AltPW and setPw before showing it, and reads NeuPW once the result is OK. Load
' picks one of three layouts from setPw and AltPW, and labHidden removes the old-password row when
' it is not needed. The ButtonBar's close event runs Schliessen, which checks the entries with
' pwCheck and sets DialogResult.
Imports lorreVel
Imports lorreVel.clsJvErr

Public Class frmSqlPwNeu
    Inherits frmParGrand
    '###################################################################################################################################
    '#### Arbeits-Public-Variablen / PrivateVariablen
    '###################################################################################################################################
    Public Anwender As String = ""
    ''' <summary>
    ''' Output only: pwCheck fills this from NewPwBox1 when validation passes, so it stays unchanged
    ''' after a Cancel.
    ''' </summary>
    Public NeuPW As String = ""
    ''' <summary>
    ''' The expected old password, compared as plain text with OldPwBox. When it is empty, the
    ''' old-password row is hidden.
    ''' </summary>
    Public AltPW As String = ""

    ''' <summary>
    ''' Mode flag read in Load and pwCheck. When True, the old password is never asked for or
    ''' checked, and a different success message is shown.
    ''' </summary>
    Public setPw As Boolean = False

    Dim cJB As New DBDaten(AppGlobals.DataConnection)

    '###################################################################################################################################
    '#### Form-Load
    '###################################################################################################################################
    Private Sub frmSqlPwNeu_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The base-class offset is scaled by DatabaseUpdater.UiScale, so a scale of 2 gives
            ' 70.
            offTop = 35 * DatabaseUpdater.UiScale

            ' ButtonBar initialisieren
            AddHandler ButtonBar.SchliessenClick, AddressOf Me.Schliessen
            ' The ButtonBar's AlteWerteSetzen event is routed to raus, which closes the dialog
            ' with Cancel and no check.
            AddHandler ButtonBar.AlteWerteSetzen, AddressOf Me.raus
            ' Enter triggers btnOK and Esc triggers btnCancel, so the keyboard goes through the
            ' same ButtonBar paths as the mouse.
            Me.AcceptButton = ButtonBar.btnOK
            Me.CancelButton = ButtonBar.btnCancel

            ' Caption!
            Me.Text = "Passwort"

            ' Location 
            Call setLocation()

            ' Texte setzen
            If setPw Then 'wenn neues Pw muß eigegeben werden
                ' Leiste des Pw - Fensters anpassen
                Call labHidden()
                ' In the forced-change case the title names the user, and the old-password row is
                ' already hidden by labHidden.
                Me.TitleLabel.Text = "Bitte geben Sie ein neues Passwort ein:  " + Anwender

            ElseIf AltPW = "" Then
                ' Leiste des Pw - Fensters anpassen
                Call labHidden()
                If Anwender = "" Then
                    ' When there is no stored password and no user name, the title asks for a
                    ' first password instead of showing a name.
                    Me.TitleLabel.Text = "Es besteht noch kein Passwort! Bitte neues eintragen."
                Else
                    Me.TitleLabel.Text = Anwender
                End If
            Else
                ' Only this branch keeps the old-password row visible, because setPw is False and
                ' AltPW is not empty.
                Me.TitleLabel.Text = Anwender
            End If

            ' The box is visible only in the AltPW-not-empty branch, since labHidden hides it in
            ' the other two.
            If OldPwBox.Visible Then
                OldPwBox.Focus()
            End If

        Catch ex As Exception
            jvErr(ex, True)
        End Try
    End Sub

    '###################################################################################################################################
    '#### Position des Zeigen-Buttons
    '###################################################################################################################################
    Private Sub setLocation()
        Dim ptLoc = New Point()
        ' Keeps the button's X but moves it to NewPwBox1's row, so it sits beside the first
        ' new-password box.
        ptLoc.Y = Me.NewPwBox1.Location.Y
        ptLoc.X = ShowPwButton.Location.X
        ShowPwButton.Location = ptLoc
    End Sub

    '###################################################################################################################################
    '#### Verbergen der alten Einträge
    '###################################################################################################################################
    Private Sub labHidden()
        Dim ptLoc = Me.OldPwLabel.Location
        ' A fixed 45-pixel shift that is not scaled by UiScale. Every control below the old row
        ' moves up by it, and the form shrinks by the same amount.
        Dim delta As Integer = 45

        Me.OldPwLabel.Visible = False
        Me.OldPwBox.Visible = False

        ' For example, NewPwBox1 at Y=80 moves to Y=35, taking the place of the hidden old row.
        ptLoc.Y = Me.NewPwBox1.Location.Y - delta
        ptLoc.X = Me.NewPwBox1.Location.X
        Me.NewPwBox1.Location = ptLoc

        ' ShowPwButton reuses the Y just computed for NewPwBox1 and keeps its own X, so it stays
        ' aligned with that box.
        ptLoc.X = ShowPwButton.Location.X
        ShowPwButton.Location = ptLoc

        ptLoc.Y = Me.NewPwBox2.Location.Y - delta
        ptLoc.X = Me.NewPwBox2.Location.X
        Me.NewPwBox2.Location = ptLoc

        ptLoc.Y = Me.NewPwLabel1.Location.Y - delta
        ptLoc.X = Me.NewPwLabel1.Location.X
        Me.NewPwLabel1.Location = ptLoc

        ptLoc.Y = Me.NewPwLabel2.Location.Y - delta
        ptLoc.X = Me.NewPwLabel2.Location.X
        Me.NewPwLabel2.Location = ptLoc

        ptLoc.Y = Me.CapsLockIcon.Location.Y - delta
        ptLoc.X = Me.CapsLockIcon.Location.X
        Me.CapsLockIcon.Location = ptLoc

        ptLoc.Y = Me.CapsLockLabel.Location.Y - delta
        ptLoc.X = Me.CapsLockLabel.Location.X
        Me.CapsLockLabel.Location = ptLoc

        ' The ButtonBar has to move up as well, or the shrink below would cut it off.
        ptLoc.Y = Me.ButtonBar.Location.Y - delta
        ptLoc.X = Me.ButtonBar.Location.X
        Me.ButtonBar.Location = ptLoc

        Me.Height = Me.Height - delta
    End Sub

    '###################################################################################################################################
    '#### raus geht
    '###################################################################################################################################
    Sub raus()
        ' Used for the AlteWerteSetzen path, so the caller sees Cancel and NeuPW keeps its old
        ' value.
        Me.Close()
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    '###################################################################################################################################
    '#### Schließgeschehen! - 
    '###################################################################################################################################
    Sub Schliessen()
        Dim strError As String = ""

        ' On failure, strError holds the reason from pwCheck and is shown together with a
        ' close-anyway question.
        If Not pwCheck(strError) Then
            If MsgBox(strError + vbCrLf + vbCrLf + "Wollen Sie das Fenster wirklich schließen?", vbYesNo, "Passwort") = MsgBoxResult.No Then
                ' Answering No leaves the form open with the entries untouched, so the user can
                ' correct them.
                Return
            Else
                MsgBox("Das Passwort wurde nicht geändert.", vbInformation, "Passwort")
                DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
            End If
        Else
            ' Only the message text depends on setPw. In both cases NeuPW has already been filled
            ' by pwCheck.
            If setPw Then
                MsgBox("Das neue Passwort wurde gespeichert.", vbInformation, "Passwort")
            Else
                MsgBox("Das Passwort wurde neu gesetzt.", vbInformation, "Passwort")
            End If

            ' OK tells the caller to read NeuPW.
            DialogResult = Windows.Forms.DialogResult.OK
        End If
        Me.Close()
    End Sub

    '###################################################################################################################################
    '#### Ist das PW korrekt eingegeben.
    '###################################################################################################################################
    Private Function pwCheck(ByRef str As String) As Boolean
        Try
            ' Any path that does not reach the final Else returns False, so NeuPW is written only
            ' after both checks pass.
            pwCheck = False
            ' This is a plain, case-sensitive string comparison. It is skipped when setPw is True;
            ' otherwise a hidden old row leaves its box empty, so this test passes only if AltPW
            ' is empty as well.
            If Not setPw AndAlso OldPwBox.Text <> AltPW Then
                str = "Das alte Passwort ist falsch!"
                pwCheck = False
            ElseIf NewPwBox1.Text <> NewPwBox2.Text Then
                str = "Die neu eingegebenen Passwörter stimmen nicht überein!"
                pwCheck = False
            Else
                NeuPW = NewPwBox1.Text
                pwCheck = True
            End If
        Catch ex As Exception
            ' An exception is reported through jvErr, and the method still returns False, so
            ' Schliessen treats it as a failed check.
            jvErr(ex, True)
            pwCheck = False
        End Try
    End Function

    '###################################################################################################################################
    '#### Feststell-Taste aktiviert?
    '###################################################################################################################################
    Private Sub frmSqlPwNeu_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        ' After each KeyUp the form reads the current Caps Lock state, and the label and icon
        ' follow it together.
        Me.CapsLockLabel.Visible = My.Computer.Keyboard.CapsLock
        Me.CapsLockIcon.Visible = My.Computer.Keyboard.CapsLock
    End Sub

    '###################################################################################################################################
    '#### Eingabe des neuen Passworts prüfen
    '###################################################################################################################################
    Private Sub NewPwBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewPwBox1.TextChanged
        If NewPwBox1.Text.ToString().ToUpper().Contains("") Then
            MsgBox("", vbOKOnly, "Passwort")
            NewPwBox1.Focus()
        ElseIf NewPwBox1.Text.ToString().ToUpper().Contains("") Then
            MsgBox("", vbOKOnly, "Passwort")
            NewPwBox1.Focus()
        ElseIf NewPwBox1.Text.ToString().ToUpper().Contains("") Then
            MsgBox("", vbOKOnly, "Passwort")
            NewPwBox1.Focus()
        End If
    End Sub

    '###################################################################################################################################
    '#### Fenster aktivieren und Fokus setzen
    '###################################################################################################################################
    Private Sub frmSqlPwNeu_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Activate and BringToFront run once the form is on screen, so the focus below lands in
        ' this window.
        Activate()
        Me.BringToFront()

        ' OldPwBox is visible only when an old password must be confirmed. Otherwise typing starts
        ' in the first new-password box.
        If Me.OldPwBox.Visible = True Then
            OldPwBox.Focus()
        Else
            NewPwBox1.Focus()
        End If
    End Sub

    '###################################################################################################################################
    '#### Keine Sonderzeichen eingeben!
    '###################################################################################################################################
    Private Sub OldPwBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles OldPwBox.Leave
        ' When NamemitSonderzeichen returns True, focus is pulled back, so the user stays in the
        ' box until the entry passes.
        If NamemitSonderzeichen(Me.OldPwBox, False, False) = True Then
            OldPwBox.Focus()
        End If
    End Sub

    Private Sub NewPwBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewPwBox1.Leave
        ' The same check on the first new-password box keeps focus there while it returns True.
        If NamemitSonderzeichen(Me.NewPwBox1, False, False) = True Then
            NewPwBox1.Focus()
        End If
    End Sub

    Private Sub NewPwBox2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewPwBox2.Leave
        ' The same check on the repeat box, so both new entries are held in place until they pass.
        If NamemitSonderzeichen(Me.NewPwBox2, False, False) = True Then
            NewPwBox2.Focus()
        End If
    End Sub

    Private Sub ShowPwButton_Click(sender As Object, e As EventArgs) Handles ShowPwButton.Click
        If NewPwBox1.PasswordChar = "" Then
            NewPwBox1.PasswordChar = Nothing
            NewPwBox2.PasswordChar = Nothing
            ShowPwButton.Text = ""
            ToolTip.SetToolTip(ShowPwButton, "")
        Else
            ' Both new-password boxes are masked with asterisks together, and the button text and
            ' tooltip offer to show them again.
            NewPwBox1.PasswordChar = "*"
            NewPwBox2.PasswordChar = "*"
            ShowPwButton.Text = "zeigen"
            ToolTip.SetToolTip(ShowPwButton, "Passwort anzeigen")
        End If
    End Sub

End Class
