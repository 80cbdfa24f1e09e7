' Presents a module choice dialog with two list boxes, standard modules and user modules, and
' returns DialogResult.OK to the caller of ShowDialog once a module is picked. The two list boxes
' are kept mutually exclusive, so at most one of them holds a selection. The two OK buttons check
' that something is selected. Double-clicking either list confirms without that check. The two
' connections passed to the constructor are only stored.
Imports Basisklassen
Imports lorreVel

Public Class ModulAuswahlFenster

    ''' <summary>
    ''' Backing field for Auswahl, written only by the two button handlers just before they return
    ''' OK.
    ''' </summary>
    Private _auswahl As String
    Public ReadOnly Property Auswahl() As String
        Get
            Return _auswahl
        End Get
    End Property
    Private _datenverb As lorreVel.DatenbankVerbindung
    Private _benutzerverb As lorreVel.DatenbankVerbindung
    ''' <summary>
    ''' Stores both connections as given, without checks, after the designer controls have been
    ''' created.
    ''' </summary>
    Public Sub New(Verb As lorreVel.DatenbankVerbindung, DatbauVer As lorreVel.DatenbankVerbindung)
        MyBase.New()
        InitializeComponent()
        _datenverb = Verb
        _benutzerverb = DatbauVer
    End Sub

#Region "Ereignisse"
    Private Sub ModulAuswahlFenster_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ' Resets all buttons first so that only the three enabled below are active on this
            ' form.
            Call AlleButtonsDeaktivieren()
            btn3.Text = "Schließen"
            Call ButtonAktivieren(btn3, "Schließen", "Schließen")
            Call ButtonAktivieren(btn2, "Modulauswahl verlassen und wechseln", "MODUL_AUSWAEHLEN")
            Call ButtonAktivieren(btn1, "Modulauswahl verlassen und zurück", "MODAUSWAHL_ZURUECK")
            ' Lets Escape trigger btn3, which closes the form without returning OK.
            Me.CancelButton = btn3

        Catch ex As Exception
            Call Globales.Fehlermeldung(ex, "ModulAuswahlFenster", "[Form_Load]")
        End Try
    End Sub

    Private Sub btn3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn3.Click
        Me.Close()
    End Sub
    Private Sub btn2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn2.Click

        ' A result of 2 or 9 leaves the dialog open with nothing happening. Any other result goes
        ' on to the selection check.
        Select Case modShared.pfcChkOffVersion(Nothing, True)
            Case 2, 9
            Case Else
                If lbAnwenderModule.SelectedIndex = -1 And lbStandardModule.SelectedIndex = -1 Then
                    MsgBox("Es muss ein Modul ausgewählt werden.", MsgBoxStyle.Exclamation)
                Else
                    _auswahl = ""
                    ' Setting DialogResult on a modal form closes it and hands OK back to
                    ' ShowDialog.
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Same selection check as btn2, but without the version query first.
    ''' </summary>
    Private Sub btn1_Click(sender As System.Object, e As System.EventArgs) Handles btn1.Click
        If lbAnwenderModule.SelectedIndex = -1 And lbStandardModule.SelectedIndex = -1 Then
            MsgBox("Es muss ein Modul ausgewählt werden.", MsgBoxStyle.Exclamation)
        Else
            _auswahl = ""
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub lbStandardModule_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbStandardModule.SelectedIndexChanged
        ' Clearing the other list fires its handler with index -1, so its condition fails and the
        ' two handlers do not loop.
        If lbStandardModule.SelectedIndex <> -1 Then lbAnwenderModule.SelectedIndex = -1
    End Sub

    Private Sub lbAnwenderModule_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbAnwenderModule.SelectedIndexChanged
        If lbAnwenderModule.SelectedIndex <> -1 Then lbStandardModule.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Confirms without checking that an item is selected, unlike the two buttons.
    ''' </summary>
    Private Sub lbStandardModule_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbStandardModule.DoubleClick, lbAnwenderModule.DoubleClick
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub ModulAuswahlFenster_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Select Case e.KeyCode
            Case Keys.F1
                ' Opens help using the form's name as the target.
                Hilfe.pdfNamedDest(Me.Name, "")
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

    Private Sub picF1_Click(sender As System.Object, e As System.EventArgs) Handles picF1.Click
        Try
            MsgBox("Verwenden Sie hier alternative Hilfethemen zu den Basismodulen des Programms genau so, wie Sie dies gewohnt sind. Kopieren Sie Kapitel und ersetzen Sie diese einfach auch so wie Sie dies gewohnt sind.", MsgBoxStyle.OkOnly, "Premiumsupport")
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "Premiumsupport")
        End Try
    End Sub


#End Region

End Class
