Imports Basisklassen.Globales

''' <summary>
''' Stellt einen fortschritt für verschiedene Teilvorgänge dar
''' </summary>
''' <remarks>Diese Form sollte immer modeless für eine Fortschrittsanzeige
''' verwendet werden </remarks>
Public Class FortschrittsInfoFenster
    ''' <summary>
    ''' Stellt die Aufzählung der Teilvorgänge dar
    ''' </summary>
    Private TeilVorgänge As New List(Of Fortschrittsinfo)
    ''' <summary>
    ''' Raised on every click of the footer button, also after Abschließen relabels it to Schließen.
    ''' </summary>
    Public Event Abbrechen()

    Private _AktuelleZeile As Integer

    Private Sub FortschrittsInfoFenster_KeyDown(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Keystrokes reaching the form produce no character input.
        e.SuppressKeyPress = True
    End Sub

    ''' <summary>
    ''' Lädt die Form mit Formatierungseinstellungen, dem Beenden Button
    ''' </summary>
    Private Sub FortschrittsInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' The footer button is built at runtime; if this fails, _btnBeenden stays Nothing and
            ' later uses of it end in Fehlermeldung.
            _btnBeenden = New TsButton("Abbrechen", _
                                       ButtonBilder.Beenden, _
                                       "Vorgang abbrechen", _
                                       Fußleiste, _
                                       5, _
                                       -1)
        Catch ex As Exception
            Fehlermeldung(ex, "FortschrittsInfoFenster", "FortschrittsInfo_Load")
        End Try

    End Sub

    ''' <summary>
    ''' Verläßt die Form 
    ''' </summary>
    Private Sub btnBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _btnBeenden.Click
        Try
            Me.Close()
        Catch ex As Exception
            Fehlermeldung(ex, "FortschrittsInfoFenster", "btnBeenden_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Fügt der Form ein Element (Fortschrittsinfo) zu. Dadurch wird die Form verlängert.
    ''' Ist die Fenstergröße größer als der Bildschirm, erfolgt ein scollen
    ''' </summary>
    Public Sub Add(ByVal TeilVorgang As Fortschrittsinfo)
        Try
            ' Embedded lines replace the grid, so it is hidden once the first line is added.
            dgvTeilVorgänge.Visible = False
            TeilVorgänge.Add(TeilVorgang)
            ' Count already includes the new line, so at height 21 the first line sits at 36 and
            ' the second at 62.
            TeilVorgang.Top = 10 + TeilVorgänge.Count * (TeilVorgang.Height + 5)
            TeilVorgang.Left = pbFortschritt.Left
            Me.Controls.Add(TeilVorgang)
            ' The window grows by 26 per line at height 21, e.g. 200 + 26 * 3 = 278 for three
            ' lines.
            Me.Height = 200 + (TeilVorgang.Height + 5) * TeilVorgänge.Count
            If TeilVorgänge.Count > 10 Then
                CenterToScreen()
            End If
            ' Height is capped at the screen's working area; further lines are reached by
            ' scrolling.
            If Me.Height > My.Computer.Screen.WorkingArea.Height Then
                Me.Height = My.Computer.Screen.WorkingArea.Height
                Me.AutoScroll = True
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "FortschrittsInfoFenster", "Add")
        End Try
    End Sub
    ''' <summary>
    ''' Fügt der Tabelle eine Zeile für einen neuen Teilvorgang hinzu und setzt den Balken zurück
    ''' </summary>
    Public Sub NeuerTeilVorgang(ByVal Text As String, Optional ByVal AnzahlSchritte As Integer = 1)
        Try
            pbFortschritt.Maximum = AnzahlSchritte
            pbFortschritt.Value = 0
            dgvTeilVorgänge.Rows.Add()
            ' Later WarErfolgreich and Fehlgeschlagen calls act on this newest row only.
            _AktuelleZeile = dgvTeilVorgänge.Rows.Count - 1

            dgvTeilVorgänge.Rows(_AktuelleZeile).Cells(0).Value = Text & "..."
            dgvTeilVorgänge.Rows(_AktuelleZeile).Cells("Erfolgreich").Value = False
            dgvTeilVorgänge.Rows(_AktuelleZeile).Cells(2).Value = ""
            dgvTeilVorgänge.Rows(_AktuelleZeile).Selected = False
            dgvTeilVorgänge.FirstDisplayedScrollingRowIndex = _AktuelleZeile
            dgvTeilVorgänge.Refresh()
        Catch ex As Exception
            Fehlermeldung(ex, "FortschrittsInfoFenster", "NeuerTeilVorgang")
        End Try
    End Sub
    ''' <summary>
    '''  Läßt den Balken eine Einheit wachsen
    ''' </summary>
    Sub Inkrementieren(Optional ByVal Wert As Integer = 1)
        Try
            ' Past Maximum this throws and is reported through Fehlermeldung; the bar keeps its
            ' value.
            pbFortschritt.Value += Wert
        Catch ex As Exception
            Fehlermeldung(ex, "FortschrittsInfoFenster", "Inkrementieren")
        End Try
    End Sub
    ''' <summary>
    ''' Setzt den Haken in der DGV bei Erfolgreich
    ''' </summary>
    Sub WarErfolgreich(Optional ByVal ErgebnisText As String = "")
        Try
            ' Without a prior NeuerTeilVorgang no row exists, so the index fails and Fehlermeldung
            ' reports it. Value is Object, so Replace is bound late.
            dgvTeilVorgänge.Rows(_AktuelleZeile).Cells(0).Value = dgvTeilVorgänge.Rows(_AktuelleZeile).Cells(0).Value.Replace("...", "")
            dgvTeilVorgänge.Rows(_AktuelleZeile).Cells("Erfolgreich").Value = True
            dgvTeilVorgänge.Rows(_AktuelleZeile).Cells(2).Value = ErgebnisText
            dgvTeilVorgänge.Refresh()
        Catch ex As Exception
            Fehlermeldung(ex, "FortschrittsInfoFenster", "WarErfolgreich")
        End Try
    End Sub
    ''' <summary>
    ''' Entfernt den Haken in der DGV bei Erfolgreich
    ''' </summary>
    Sub Fehlgeschlagen(Optional ByVal ErgebnisText As String = "fehlgeschlagen")
        Try
            dgvTeilVorgänge.Rows(_AktuelleZeile).Cells(0).Value = dgvTeilVorgänge.Rows(_AktuelleZeile).Cells(0).Value.Replace("...", "")
            dgvTeilVorgänge.Rows(_AktuelleZeile).Cells("Erfolgreich").Value = False
            dgvTeilVorgänge.Rows(_AktuelleZeile).Cells(2).Value = ErgebnisText
            dgvTeilVorgänge.Refresh()
        Catch ex As Exception
            Fehlermeldung(ex, "FortschrittsInfoFenster", "Fehlgeschlagen")
        End Try
    End Sub

    ''' <summary>
    ''' Schließt die Aufzählung der Teilvorgänge ab
    ''' Gibt entweder das Ergebnis aus oder verbleibt bis der Benutzer auf Beenden klickt
    ''' </summary>
    Sub Abschließen(ByVal AbschlussText As String, ByVal Erfolgreich As Boolean, Optional ByVal FensterSchließen As Boolean = True, Optional ByVal Warnungen As String = "")
        Try
            pbFortschritt.Visible = False
            ' The result label takes the bar's place.
            ErgebnisText.Top = pbFortschritt.Top
            ErgebnisText.Visible = True
            ErgebnisText.Text = AbschlussText
            If FensterSchließen Then
                If Erfolgreich Then
                    ' Warnings are offered only on success; a failure message never shows them.
                    If Warnungen <> "" Then
                        If MsgBox(AbschlussText & vbNewLine & vbNewLine & "Möchten Sie die Warnungen/Hinweise anzeigen?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Vorgang erfolgreich") = MsgBoxResult.Yes Then
                            Dim HinweisFenster As New HinweisFenster
                            HinweisFenster.HinweisText = Warnungen
                            HinweisFenster.ShowDialog()
                        End If
                    Else
                        MsgBox(AbschlussText, MsgBoxStyle.Information, "Vorgang erfolgreich")
                    End If
                Else
                    MsgBox(AbschlussText, MsgBoxStyle.Exclamation, "Vorgang nicht erfolgreich")
                End If
                ' MsgBox is modal, so the window closes only after the user dismisses it.
                Me.Close()
            Else
                ' The window stays open until the user clicks the relabelled button.
                _btnBeenden.Text = "Schließen"
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "FortschrittsInfoFenster", "Abschließen")
        End Try
    End Sub
    Private Sub _btnBeenden_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _btnBeenden.Click
        RaiseEvent Abbrechen()
    End Sub
End Class
