Public Class DatenfensterEinzelDatensatz

    Public Event FensterIstAufgebaut()

#Region "Tabelle vorhanden "

    ''' <param name="EditMode">Default Wert Ändern</param>
    Sub New(ByVal DBDaten As DatenbankDaten, ByVal FensterHeaderText As String, ByVal DetailBereich As DetailbereichMitInfoBereich, Optional ByVal EditMode As Globales.EditModus = Globales.EditModus.Ändern)
        ' This overload sets only the mode. _Keywerte and _InitialWerte stay as they are.
        MyBase.New(DBDaten, FensterHeaderText, DetailBereich)
        '------------------------------------------------------
        ' Muss EditModus auf Neu stehen? - Muß - Bei Neuaufruf
        ' Nur lesen, Ändern, Neu, NeuÄndern
        _EditModus = EditMode
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Bei neuem Start
    ''' </summary>
    ''' <param name="EditModus">Bei neuem Start</param>
    ''' <param name="SpaltenWerte">Bei neuem Start mit Neu und Vorbelegungswerten</param>
    Sub New(ByVal DBDaten As DatenbankDaten, ByVal FensterHeaderText As String, ByVal DetailBereich As DetailbereichMitInfoBereich, ByVal EditModus As Globales.EditModus, ByVal SpaltenWerte As System.Collections.Generic.List(Of DatenbankSpalte))
        MyBase.New(DBDaten, FensterHeaderText, DetailBereich)
        '------------------------------------------------------
        ' Muss EditModus auf Neu stehen? - Muß - Bei Neuaufruf
        ' Nur lesen, Ändern, Neu, NeuÄndern
        _EditModus = EditModus
        ' SpaltenWerte means key values in Ändern and preset values in Neu. In NeuÄndern and
        ' NurLesen the list is ignored.
        If _EditModus = Globales.EditModus.Ändern Then
            '-----------------------------------------------------------------------------------------
            ' Wenn Daten vorhanden sind, wird der Datensatz angezeigt und bei Bedarf verändert
            _Keywerte = SpaltenWerte
        ElseIf _EditModus = Globales.EditModus.Neu Then
            _InitialWerte = SpaltenWerte
        End If
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Builds the window without showing it. It returns True only when every setup step succeeds.
    ''' </summary>
    Public Function FensterÖffnen() As Boolean

        Try
            ButtonsDefinieren()

            ' Bindingsource an Datagrid und Details binden
            If DBDaten.DatenSindGeladen = True Then
                ' Nur wenn Daten vorhanden sind, kann das Fenster wie gewohnt dargestellt werden, sonst nur Detailbereich zeigen
                DatenBinden()

                ' Detail ist aktuell der aktive Bereich
                SplitContainer.Panel2.Controls.Add(_Detail)
                _Detail.ElementeBinden(bds, Nothing)
                dgvDaten.Anzeigen()
            End If

            If _EditModus = Globales.EditModus.Ändern Then
                ' Falls erfolgreich: Weiter. Sonst: Fehler melden und Fenster sofort schließen!
                If GeheZu(_Keywerte) = True Then
                Else
                    Globales.Fehlermeldung("Der aktuelle Datensatz kann nicht angezeigt werden.", "DatenfensterEinzeldatensatz", "Aufruf: GeheZu")
                    ' Leaves with the default False, so the caller learns that setup failed.
                    ' FensterIstAufgebaut is not raised and the cursor is not reset.
                    Exit Function
                End If
            ElseIf _EditModus = Globales.EditModus.Neu Or _EditModus = Globales.EditModus.NeuÄndern Then
                NeuerEintrag(_InitialWerte)
            End If

            MyBase.BerechtigungPrüfen()

            Cursor = System.Windows.Forms.Cursors.Default
            ' Raised only after binding, positioning or the new entry, and the permission check
            ' have all succeeded.
            RaiseEvent FensterIstAufgebaut()
            Return True
        Catch ex As Exception
            Globales.Fehlermeldung(ex, Me.ToString, "FensterAnzeigen")
        End Try
    End Function

    Public Overridable Function FensterAnzeigen() As System.Windows.Forms.DialogResult
        Try
            ' Als nicht modales Fenster öffnen, Position anpassen
            Me.Height = _Detail.Height + Fußleiste.Height + 25
            Me.Width = _Detail.Width
            ' Hides the grid half, so only the detail area is visible.
            SplitContainer.Panel1Collapsed = True
            SplitContainer.TabStop = False
            Me.CenterToScreen()
            Me.Refresh()
            ButtonsDefinieren()

            ' Bindingsource an Datagrid und Details binden
            If DBDaten.DatenSindGeladen = True Then
                ' Nur wenn Daten vorhanden sind, kann das Fenster wie gewohnt dargestellt werden, sonst nur Detailbereich zeigen
                DatenBinden()
                ' Only this path docks the detail area to fill the panel. FensterÖffnen adds it
                ' without docking.
                _Detail.Dock = DockStyle.Fill
                ' Detail ist aktuell der aktive Bereich
                SplitContainer.Panel2.Controls.Add(_Detail)

                _Detail.ElementeBinden(bds, Nothing)
                dgvDaten.Anzeigen()
            End If

            If _EditModus = Globales.EditModus.Ändern Then
                ' Falls erfolgreich: Weiter. Sonst: Fehler melden und Fenster sofort schließen!
                If GeheZu(_Keywerte) = True Then
                Else
                    Globales.Fehlermeldung("Der aktuelle Datensatz kann nicht angezeigt werden.", "DatenfensterEinzeldatensatz", "Aufruf: GeheZu")
                    ' Leaves without showing the dialog. The function then returns its default
                    ' value, DialogResult.None (0), which callers can tell apart from OK and
                    ' Cancel.
                    Exit Function
                End If
            ElseIf _EditModus = Globales.EditModus.Neu Or _EditModus = Globales.EditModus.NeuÄndern Then
                NeuerEintrag(_InitialWerte)
            End If

            MyBase.BerechtigungPrüfen()

            Cursor = System.Windows.Forms.Cursors.Default
            RaiseEvent FensterIstAufgebaut()

            ' Blocks until a button handler sets DialogResult. FensterIstAufgebaut has already
            ' fired before the window is visible.
            Return ShowDialog()
        Catch ex As Exception
            Globales.Fehlermeldung(ex, Me.ToString, "FensterAnzeigen")
            ' On an exception the caller receives Cancel, the same result as the user cancelling.
            Return DialogResult.Cancel
        End Try
    End Function

#End Region

#Region "allgemein - Buttons definieren    "

    Private Sub ButtonsDefinieren()
        ' Vier Möglichkeiten: Ändern, NeuÄndern, Neu, NurLesen 
        Select Case _EditModus
            Case Globales.EditModus.Ändern
                btnSpeichern = New TsButton("Übernehmen", ButtonBilder.Übernehmen, "Änderungen übernehmen und Fenster schließen", Fußleiste, 5, -1)
                btnAbbrechen = New TsButton("Abbrechen", ButtonBilder.Abbrechen, "Änderungen verwerfen und Fenster schließen", Fußleiste, 5, -1)
                Me.AcceptButton = Me.btnSpeichern
                Me.CancelButton = Me.btnAbbrechen
            Case Globales.EditModus.Neu
                btnSpeichern = New TsButton("Übernehmen", ButtonBilder.Übernehmen, "Speichern und Fenster schließen", Fußleiste, 5, -1)
                btnAbbrechen = New TsButton("Abbrechen", ButtonBilder.Abbrechen, "Änderungen verwerfen und Fenster schließen", Fußleiste, 5, -1)
                Me.AcceptButton = Me.btnSpeichern
                Me.CancelButton = Me.btnAbbrechen
            Case Globales.EditModus.NeuÄndern
                btnSpeichern = New TsButton("Speichern", ButtonBilder.Speichern, "Eingaben speichern", Fußleiste, 5, -1)
                btnAbbrechen = New TsButton("Abbrechen", ButtonBilder.Abbrechen, "Änderungen verwerfen und Fenster schließen", Fußleiste, 5, -1)
                Me.AcceptButton = Me.btnÜbernehmen
                Me.CancelButton = Me.btnAbbrechen
            ' Only btnBeenden is created here. btnSpeichern and btnAbbrechen stay unset in this
            ' mode.
            Case Globales.EditModus.NurLesen ' 04.09.13 zur Darstellung von DS in Tabellen ohne die Möglichkeit zu Ändern oder zu löschen
                btnBeenden = New TsButton("Beenden", ButtonBilder.Beenden, "Fenster schließen", Fußleiste, 5, -1)
                Me.AcceptButton = Me.btnBeenden
        End Select

    End Sub
    ''' <summary>
    ''' Es wird zuerst versucht, den Datensatz zu validieren. Das Fenster schließt sich nur, wenn der Datensatz gültig ist.
    ''' </summary>
    Private Sub btnÜbernehmen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnÜbernehmen.Click
        '-----------------------------------------------------------------------------------------------------------------------
        ' Änderungen speichern und Fenster schließen
        Dim DiasStatus As Boolean

        DiasStatus = Speichern()

        ' Das Fenster nur schließen, wenn die Daten gespeichert werden konnten bzw. unverändert sind, sonst offen lassen
        If DiasStatus Then
            ' Setting OK closes the modal dialog, and ShowDialog in FensterAnzeigen returns OK to
            ' the caller.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            ' None keeps the modal dialog open, so the user can correct the input after a failed
            ' save.
            Me.DialogResult = System.Windows.Forms.DialogResult.None
        End If
    End Sub

    Private Sub btnSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click
        Dim DiasStatus As Boolean

        DiasStatus = Speichern()

        ' Das Fenster nur schließen, wenn die Daten gespeichert werden konnten bzw. unverändert sind, sonst offen lassen
        ' Bei NeuÄndern bleiben, bei Ändern nicht und bei Neu nicht erreichbar
        If DiasStatus Then
            ' In NeuÄndern a successful save keeps the window open for the next entry. In the
            ' other modes a successful save sets OK, which closes the window.
            If _EditModus = Globales.EditModus.NeuÄndern Then
                ' Fenster offen lassen!
                Me.DialogResult = System.Windows.Forms.DialogResult.None
                ' Makes Enter trigger another save after the first one succeeded.
                Me.AcceptButton = Me.btnSpeichern
            Else
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            End If
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.None
        End If
    End Sub

    Private Sub btnTeilnehmerBereicheÄndern_Modiefied(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSpeichern.EnabledChanged
        ' With saving disabled there is nothing to discard, so the cancel button is shown as plain
        ' closing.
        If btnSpeichern.Enabled = False Then
            btnAbbrechen.Text = "Schließen"
            btnAbbrechen.ToolTipText = "Fenster schließen."
        Else
            btnAbbrechen.Text = "Abbrechen"
            btnAbbrechen.ToolTipText = "Fenster schließen. Änderungen werden nicht gespeichert."
        End If
    End Sub

    Private Sub btnAbbrechen_Click(sender As Object, e As EventArgs) Handles btnAbbrechen.Click
        ' Fenster schließen, Abbrechen bei Neu, Ändern und NeuÄndern
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
#End Region
End Class
