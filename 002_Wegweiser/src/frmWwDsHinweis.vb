' Shows an informational dialog titled "Was ist ein Wegweiser ?", painting its background through
' a shared helper and closing with an OK result. Each link label's text is opened as an https
' address, and clicking the logo or pressing F1 opens help at a destination named after the form.
Option Explicit On
Option Strict On
Option Infer Off

Public Class frmWwDsHinweis
#Region "Variablendeklaration"
    Dim FarbenBreite As Int16 = CShort(70 * DatabaseUpdater.UiScale)
    ''' <summary>
    ''' Computed once during field initialisation, so later resizing of the form leaves this start
    ''' offset unchanged.
    ''' </summary>
    Dim FarbenAnfang As Int16 = CShort(Me.Width / 3)
    Dim Farbrichtung As Byte = 0
#End Region
#Region "Grafische Oberfläche"

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        lorreVel.modShared.sbBckCol(Me, e, FarbenBreite, FarbenAnfang, Farbrichtung, 0)
    End Sub
#End Region
#Region "Click-Events"
    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
#End Region
#Region "Forms-Events"
    Private Sub frmWwDsHinweis_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "Was ist ein Wegweiser ?"
    End Sub
    Private Sub SecondLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles SecondLinkLabel.LinkClicked
        Try
            Dim strSite As String = "https://" & Me.SecondLinkLabel.Text.ToString & "/"
            System.Diagnostics.Process.Start(strSite)
        Catch ex As Exception
            ' Launch failures are passed to the shared error handler instead of escaping the click
            ' event.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "Problem bei der Schlusse-Gestaltung.")
        End Try
    End Sub
    Private Sub FirstLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles FirstLinkLabel.LinkClicked
        Try
            Dim strSite As String = "https://" & Me.FirstLinkLabel.Text.ToString & "/"
            System.Diagnostics.Process.Start(strSite)
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "Problem bei der Schlusse-Gestaltung.")
        End Try
    End Sub
#End Region
#Region "Mouse-Events"
    Private Sub LogoPicture_Click(sender As Object, e As EventArgs) Handles LogoPicture.Click
        lorreVel.Hilfe.pdfNamedDest(Me.Name)
    End Sub
#End Region
#Region "KeyUp-Events "
    Private Sub frmWwDsHinweis_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        ' Passes an extra empty argument, unlike the logo click.
        If e.KeyCode = Keys.F1 Then lorreVel.Hilfe.pdfNamedDest(Me.Name, "")
    End Sub
#End Region
End Class
