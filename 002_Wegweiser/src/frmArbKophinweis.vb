' A hint dialog whose caller fills the public fields before showing it. Load copies any non-empty
' title and text into the labels and rewords the checkbox for the "Systemzeichnung" topic. Every
' close, including Escape and the Yes button, runs FormClosing, which turns off a user setting for
' that topic when the box is ticked. Only the Yes button also clears the welcome-screen flag.
Option Explicit On
Option Infer Off
Imports lorreVel

Public Class frmArbKophinweis
    Public txtTitle As String = ""
    Public txtText As String = ""
    Public bSitzung As Boolean = True
    ''' <summary>
    ''' Topic key that picks the checkbox wording, the setting cleared on close and the help
    ''' destination.
    ''' </summary>
    Public txtThema As String = ""

    Private Sub btnJa_Click(sender As Object, e As EventArgs) Handles YesButton.Click
        If DontShowAgainCheckBox.Checked Then
            AppGlobals.TableNames.ShowWelcomeScreen = False
        End If

        Me.Close()
    End Sub

    Private Sub frmArbKophinweis_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Font = modShared.gFntStd
        TitleLabel.Font = modShared.gFntStdBld

        '20221128 Schriftgrad anpassen
        DontShowAgainCheckBox.Font = New Font(Me.Font.Name, Me.Font.Size - 1)

        If DatabaseUpdater.DebugMode Then
            DatabaseUpdater.IncrementEntryCount(Me.Name)
        End If
        ' Falls back to centering over the parent when the shared centering routine returns False.
        If Not ModGlobal.pfcCenterFrm(Me, "") Then
            Me.CenterToParent()
        End If

        Me.Icon = My.Resources.wwlogo

        ' Empty fields leave the designer's label texts in place.
        If txtTitle <> "" Then TitleLabel.Text = txtTitle
        If txtText <> "" Then MessageLabel.Text = txtText
        If txtThema = "Systemzeichnung" Then
            DontShowAgainCheckBox.Text = "Hinweis bei Fertigstellung der Zeichnung zukünftig nicht mehr anzeigen"
        End If
    End Sub

    Private Sub frmArbKophinweis_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Call modShared.sbBckCol(Me, e, 35, CShort(Me.Width / 3), 0, 0)
    End Sub

    Private Sub frmArbKophinweis_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F1 Then
            ' The form name plus the topic forms the destination, so each topic opens its own help
            ' section.
            Call Hilfe.pdfNamedDest(Me.Name & txtThema, "")   'Hilfe aufrufen, ohne im Inhaltsverzeichnis zu suchen
            Exit Sub
        ElseIf e.KeyCode = Keys.Escape Then
            Me.Close()
            Exit Sub
        End If
    End Sub

    Private Sub frmArbKophinweis_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If txtThema = "Systemzeichnung" Then
            If DontShowAgainCheckBox.Checked Then
                My.Settings.showGStfHinweis = False
            End If
        End If
    End Sub

End Class
