''' <summary>
''' Base print dialog for reports: subclasses override DatenBereitStellen to load their data into
''' the shared _Bericht, and the footer buttons and options configure that report before output.
''' Preview and print both set _Bericht.Vorschau first, then call DatenBereitStellen and run
''' Ausgeben only when it returns True. The PDF and print-menu checkboxes change the button labels
''' and the flags on _Bericht, so they must be set before a button is pressed. Pressing F2 opens the
''' report in design mode. In the test version preview still works after a notice, but printing is
''' refused.
''' </summary>
Public Class Drucken
    Inherits ASBasisFenster
    Protected WithEvents btnAbbrechen As TsButton
    Protected WithEvents btnDrucken As TsButton
    Protected WithEvents btnVorschau As TsButton
    Protected _Bericht As ListUndLabelBericht

    Public Sub New()
        MyBase.New()
        Try
            'This call is required by the designer.
            InitializeComponent()
            btnAbbrechen = New TsButton("Abbrechen", ButtonBilder.Abbrechen, "Abbrechen", Fußleiste, 5, -1)
            btnDrucken = New TsButton("Drucken", ButtonBilder.Drucken, "Auf Standard-Drucker ausdrucken", Fußleiste, 5, -1)
            btnVorschau = New TsButton("Vorschau", ButtonBilder.Vorschau, "Vorschaufenster öffnen", Fußleiste, 5, -1)
            ' Enter runs the print handler and Escape the cancel button.
            Me.AcceptButton = btnDrucken
            Me.CancelButton = btnAbbrechen
            _Bericht = New ListUndLabelBericht
        Catch ex As Exception
            Call Fehlermeldung(ex, "Drucken", "New")
        End Try
    End Sub


    Private Sub chkPdf_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPdf.CheckedChanged
        Try
            If chkPdf.Checked = True Then
                ' PDF output replaces printing: the preview button and the print-menu option are
                ' hidden, but chkDruckmenü keeps its value and MitDruckMenu is left as it was.
                btnDrucken.Text = "pdf-Datei" & vbNewLine & "erzeugen"
                btnVorschau.Visible = False
                chkDruckmenü.Visible = False
                _Bericht.AlsPdf = True
            Else
                ' Restores the label and tooltip that chkDruckmenü's own handler would have set
                ' for its current state.
                btnDrucken.Text = If(chkDruckmenü.Checked, "Drucken...", "Drucken")
                btnDrucken.ToolTipText = If(chkDruckmenü.Checked, "", "Auf Standard-Drucker ausdrucken")
                btnVorschau.Visible = True
                chkDruckmenü.Visible = True
                _Bericht.AlsPdf = False
            End If
        Catch ex As Exception
            Call Fehlermeldung(ex, "Drucken", "chkPdf_CheckedChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Runs on every key press on the form; only F2 produces output, in design mode with preview,
    ''' and any other key switches design mode off again.
    ''' </summary>
    Private Sub btnDesign_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.F2 Then
                _Bericht.DesignMode = True
                _Bericht.Vorschau = True
                ' Unlike the buttons, the result is not checked here, so Ausgeben runs even when
                ' DatenBereitStellen returns False.
                Call DatenBereitStellen()
                _Bericht.Ausgeben()
            Else
                If e.KeyCode = Keys.A Then
                    ToolTip1.IsBalloon = True
                End If
                _Bericht.DesignMode = False
            End If
        Catch ex As Exception
            Call Fehlermeldung(ex, "Drucken", "btnDesign_Click")
        End Try
    End Sub

    Private Sub btnVorschau_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVorschau.Click
        Try
            If Programm.IstTestVersion Then MsgBox("Dies ist eine zeitlich begrenzte Testversion.", MsgBoxStyle.Information)
            _Bericht.Vorschau = True
            If (DatenBereitStellen() = True) Then
                _Bericht.Ausgeben()
            End If
            ' The dialog closes after a preview whether or not data was provided.
            Me.Close()
        Catch ex As Exception
            Call Fehlermeldung(ex, "Drucken", "btnVorschau_Click")
        End Try
    End Sub

    Private Sub btnDrucken_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDrucken.Click
        Try
            If Programm.IstTestVersion Then
                MsgBox("Mit dieser Testversion können keine Berichte gedruckt werden.", MsgBoxStyle.Information)
                Exit Sub
            End If
            ' Unlike the preview path, the dialog stays open after printing.
            _Bericht.Vorschau = False
            If (DatenBereitStellen() = True) Then
                _Bericht.Ausgeben()
            End If
        Catch ex As Exception
            Call Fehlermeldung(ex, "Drucken", "btnDrucken_Click")
        End Try
    End Sub

    ''' <summary>
    ''' bereitet die zu druckenden Daten auf. muss überschrieben werden
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overridable Function DatenBereitStellen() As Boolean

    End Function

    Private Sub chkDruckmenü_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDruckmenü.CheckedChanged
        Try
            If chkDruckmenü.Checked Then
                btnDrucken.Text = "Drucken..."
                _Bericht.MitDruckMenu = True
                btnDrucken.ToolTipText = ""
            Else
                btnDrucken.Text = "Drucken"
                _Bericht.MitDruckMenu = False
                btnDrucken.ToolTipText = "Auf Standard-Drucker ausdrucken"
            End If
        Catch ex As Exception
            Call Fehlermeldung(ex, "Drucken", "chkDruckmenü_CheckedChanged")
        End Try
    End Sub
End Class
