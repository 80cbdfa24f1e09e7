' A modal data window shows a grid of records above a detail panel, builds its footer buttons
' according to the edit mode, and asks whether to save before the current record is left.
' FensterAnzeigen must be called once the table and window are set up: it sizes the window,
' creates the buttons, binds the data and the detail area, moves to stored key values, checks
' permissions, raises FensterIstAufgebaut and then shows the dialog. SpeichernNotwendig is the
' shared gate that New, navigation, grid record changes and closing all pass through. The flag
' _ErsterDatensatzUndNochKeinFeldBearbeitet is set when there is no record yet, and it skips that
' prompt. Closing gives OK only when at least one record exists.
Imports Basisklassen.Globales

''' <summary> Datenfenster, welches Tabelle und Detail anzeigt. </summary>
Partial Public Class DatenfensterTabelleUndDetail
   Inherits DatenfensterMitDetail

   ''' <summary> New. </summary>
   Public Sub New(ByVal DBDaten As DatenbankDaten, ByVal FensterHeaderText As String, ByVal DetailBereich As DetailbereichMitInfoBereich, Optional ByVal EditMode As EditModus = EditModus.NeuÄndernLöschen)
      ' The base constructor must be the first statement, so it runs outside the Try and its
      ' exceptions are not reported through Fehlermeldung here.
      MyBase.New(DBDaten, FensterHeaderText, DetailBereich)
      Try
         ' The edit mode is stored before InitializeComponent; ButtonsDefinieren reads it later to
         ' decide which footer buttons exist.
         _EditModus = EditMode
         ' Dieser Aufruf ist für den Designer erforderlich.
         InitializeComponent()
         ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
      Catch ex As Exception
         Fehlermeldung(ex, "DatenfensterTabelleUndDetail", "New")
      End Try
   End Sub
   ''' <summary> Event, das die Komponente auslöst, wenn das Fenster aufgebaut ist.
   ''' Dieses Ereigniss ermöglicht dem Ersteller, alle sonstigen Veränderungen im Fenster durchzuführen. </summary>
   Public Event FensterIstAufgebaut()

   ''' <summary> Wird ausgelöst, wenn DoubleClickÜbernimmtZeile = True und der User einen Doppelklick macht. </summary>
   ''' <param name="Zeile">Die aktuell gewählt Datenzeile</param>
   Public Delegate Sub DoppelKlickEventHandler(ByVal Zeile As DataRow)
   ''' <summary> Wird ausgelöst, wenn DoubleClickÜbernimmtZeile = True und der User einen Doppelklick macht. </summary>
   Public Event DoppelKlick As DoppelKlickEventHandler

   ''' <summary> Zeigt das Fenster an. Vor dem Aufruf müssen Tabelle und Fenster vollständig aufgebaut sein. </summary>
   ''' <param name="TabellenHöheInProzent">Höhe der Tabelle in Prozent der ursprünglichen Höhe</param>
   ''' <remarks>Das Fenster wird aus der Tabelle und dem Inhalt der Datentabelle heraus vollständig aufgebaut</remarks>
   Public Function FensterAnzeigen(ByVal TabellenHöheInProzent As Integer, Optional ByVal Retry As Boolean = False) As DialogResult
      Try
         ' Retry skips layout and button creation: it rereads the data with empty arguments,
         ' rebinds and shows the dialog again, so it relies on buttons and detail placed by an
         ' earlier call.
         If Retry Then
            DBDaten.DatenLesen("", "")
            DatenBinden()
            Return ShowDialog()
         End If

         Me.Cursor = Cursors.WaitCursor

         Try
            ' Height uses the unscaled splitter distance plus detail and footer heights plus a
            ' fixed 75; width follows the detail panel.
            Height = SplitContainer.SplitterDistance + _Detail.Height + Fußleiste.Height + 75
            Width = _Detail.Width

            Dim SplitterPosDetail As Integer = SplitContainer.SplitterDistance
            ' Scales the grid part by the percentage, e.g. a distance of 400 at 50 percent gives
            ' 200. Any exception in this layout block is swallowed, so the window still opens.
            SplitContainer.SplitterDistance = CInt(SplitContainer.SplitterDistance * TabellenHöheInProzent / 100)
         Catch ex As Exception
         End Try

         CenterToScreen()
         ' The buttons are created only here; assigning each WithEvents field attaches the
         ' handlers declared with Handles.
         ButtonsDefinieren()

         ' The detail panel is bound and docked into the lower split panel only when data is
         ' loaded; otherwise the dialog opens without it.
         If DBDaten.DatenSindGeladen Then
            DatenBinden()
            _Detail.Dock = DockStyle.Fill
            SplitContainer.Panel2.Controls.Add(_Detail)
            SichtbareSpalten.Skalieren()
            _Detail.ElementeBinden(bds, Nothing)
            dgvDaten.Anzeigen()
         End If

         ' Runs after binding, so stored key values can be located in the bound data; permissions
         ' are checked last, before subscribers are notified.
         If Not IsNothing(_Keywerte) Then GeheZu(_Keywerte)
         BerechtigungPrüfen()

         ' Subscribers can adjust the fully built window here, before ShowDialog blocks.
         RaiseEvent FensterIstAufgebaut()

         Me.Cursor = Cursors.Default

         ' ShowDialog blocks until DialogResult is set, e.g. by btnOK_Click. After an exception
         ' the function returns the default value, DialogResult.None.
         Return ShowDialog()
      Catch ex As Exception
         Me.Cursor = Cursors.Default
         Fehlermeldung(ex, "DatenfensterTabelleUndDetail", "FensterAnzeigen")
      End Try
   End Function

   ''' <summary> Lädt das Fenster und bindet die Daten </summary>
   Private Sub DatenfensterTabelleUndDetail_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
      ' With no records, the first-record flag suppresses the save prompt, and a user with full
      ' permission immediately gets a new entry with _InitialWerte.
      If DBDaten.AnzahlDatensätze = 0 Then
         _ErsterDatensatzUndNochKeinFeldBearbeitet = True
         If _Berechtigung = Berechtigung.Alles Then NeuerEintrag(_InitialWerte)
      End If
   End Sub

   ''' <summary> Button definieren </summary>
   Private Sub ButtonsDefinieren()
      Try
         ' Without row takeover, a single Close button accepts. With takeover, Übernehmen accepts
         ' and Abbrechen cancels. Close and Übernehmen both lead to btnOK_Click.
         If Not _DoubleClickÜbernimmtZeile Then
            btnBeenden = New TsButton("Schließen", ButtonBilder.Beenden, "Fenster Schließen", Fußleiste, 5, -1)
            AcceptButton = btnBeenden
         Else
            btnÜbernehmen = New TsButton("Übernehmen", ButtonBilder.Übernehmen, "Änderungen übernehmen", Fußleiste, 5, -1)
            btnAbbrechen = New TsButton("Abbrechen", ButtonBilder.Abbrechen, "Änderungen verwerfen und Fenster schließen", Fußleiste, 5, -1)
            AcceptButton = btnÜbernehmen
            CancelButton = btnAbbrechen
         End If

         ' Only the buttons of the chosen mode are created, and the others stay Nothing; in
         ' NeuLöschen there is no btnSpeichern, so SpeichernNotwendig never prompts.
         Select Case _EditModus
            Case EditModus.NeuÄndernLöschen
               btnLöschen = New TsButton("Löschen", ButtonBilder.Löschen, "Datensatz löschen", Fußleiste, 5, -1)
               btnSpeichern = New TsButton("Speichern", ButtonBilder.Speichern, "Datensatz speichern", Fußleiste, 5, -1)
               btnVerwerfen = New TsButton("Verwerfen", ButtonBilder.Verwerfen, "Änderungen verwerfen", Fußleiste, 5, -1)
               btnNeu = New TsButton("Neu", ButtonBilder.Neu, "Neuer Datensatz", Fußleiste, 5, -1)
               btnSpeichern.Enabled = False
               btnVerwerfen.Enabled = False
            Case EditModus.NurÄndern
               btnSpeichern = New TsButton("Speichern", ButtonBilder.Speichern, "Datensatz speichern", Fußleiste, 5, -1)
               btnVerwerfen = New TsButton("Verwerfen", ButtonBilder.Verwerfen, "Änderungen verwerfen", Fußleiste, 5, -1)
               btnSpeichern.Enabled = False
               btnVerwerfen.Enabled = False
            Case EditModus.ÄndernUndLöschen
               btnLöschen = New TsButton("Löschen", ButtonBilder.Löschen, "Ausgewähltes Element löschen", Fußleiste, 5, -1)
               btnSpeichern = New TsButton("Speichern", ButtonBilder.Speichern, "Datensatz speichern", Fußleiste, 5, -1)
            Case EditModus.NeuLöschen
               btnLöschen = New TsButton("Löschen", ButtonBilder.Löschen, "Datensatz löschen", Fußleiste, 5, -1)
               btnNeu = New TsButton("Neu", ButtonBilder.Neu, "Neuer Datensatz", Fußleiste, 5, -1)
         End Select
         ' Both filter buttons are created in every mode but start hidden.
         btnFilternStarten = New TsButton("Filtern" & vbNewLine & "starten", ButtonBilder.Kopieren, "Datensätze filtern", Fußleiste, 5, -1)
         btnFilternAbbrechen = New TsButton("Filtern" & vbNewLine & "abbrechen", ButtonBilder.Abbrechen, "Filtern abbrechen", Fußleiste, 5, -1)
         btnFilternStarten.Visible = False
         btnFilternAbbrechen.Visible = False
      Catch ex As Exception
         Fehlermeldung(ex, "DatenfensterTabelleUndDetail", "ButtonsDefinieren")
      End Try
   End Sub

   ''' <summary> Button Neu wurde geklickt </summary>
   Protected Overridable Sub btnNeu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNeu.Click
      Try
         ' Pending changes are settled first, and an active filter, recognised by its button
         ' caption, is lifted before the new entry is added.
         SpeichernNotwendig()
         If btnFiltern.Text = "Filterung aufheben" Then Filtern()

         If Not IsNothing(_InitialWerte) Then
            NeuerEintrag(_InitialWerte)
         Else
            NeuerEintrag(Nothing)
         End If
         ' Search and filter stay disabled while the new entry is open; saving or discarding
         ' enables them again.
         btnSuchen.Enabled = False
         btnFiltern.Enabled = False
         btnFilternPlus.Enabled = False
         Suchtext.Enabled = False
         FilterText.Enabled = False
      Catch ex As Exception
         Fehlermeldung(ex, "DatenfensterTabelleUndDetail", "btnNeu_Click")
      End Try
   End Sub

   ''' <summary> Datensatzwechselnutzung: prüfen, ob gespeichert werden muss </summary>
   Private Sub DatensatzWechseln(ByVal sender As Object, ByVal e As EventArgs) Handles btnErsterDatensatz.Click, btnVorherigerDatensatz.Click, btnNächsterDatensatz.Click, btnLetzterDatensatz.Click
      Try
         ' The result is ignored, so this handler never blocks the record change; it only saves or
         ' cancels the pending edit.
         SpeichernNotwendig()
      Catch ex As Exception
         Fehlermeldung(ex, "DatenfensterTabelleUndDetail", "DatensatzWechseln")
      End Try
   End Sub

   ''' <summary> Datensatzwechselnutzung: prüfen, ob gespeichert werden muss </summary>
   ''' <remarks>Wird beim Ereignis DatensatzWurdeGewechselt von dgvDaten aufgerufen</remarks>
   Private Sub DatensatzWechseln() Handles dgvDaten.DatensatzWurdeGewechselt
      Try
         ' Prompts only when the current row is being edited, no save is in progress and the
         ' source holds more than one row.
         If bds.Current.isedit And Not _WirdGespeichert AndAlso bds.Count > 1 Then SpeichernNotwendig()
      Catch ex As Exception
         Fehlermeldung(ex, "DatenfensterTabelleUndDetail", "DatensatzWechseln")
      End Try
   End Sub

#Region "Speichern"
   ''' <summary> Speicherung der Werte vornehmen, falls notwendig </summary>
   Protected Function SpeichernNotwendig() As Boolean
      Try
         ' Returns True (nothing to save) when the mode has no save button, or when the
         ' first-record flag is set.
         If IsNothing(btnSpeichern) Then Return True
         If _ErsterDatensatzUndNochKeinFeldBearbeitet Then Return True
         ' An enabled save button marks unsaved changes. Yes saves and returns True whatever the
         ' save yields; any other answer cancels the edit and returns False.
         If btnSpeichern.Enabled Then
            ButtonsAnpassen(ButtonsStatus.Grundstellung)
            Select Case MsgBox("Sie haben Änderungen an den aktuellen Daten vorgenommen. Wollen Sie die Änderungen speichern?", MsgBoxStyle.YesNo, "Änderungen übernehmen?")
               Case MsgBoxResult.Yes
                  Dim ret As MsgBoxResult = Speichern()
                  Return True
               Case Else
                  bds.CancelEdit()
                  Return False
            End Select
         Else
            Return True
         End If
      Catch ex As Exception
         ' After this message the function returns False, which btnOK_Click treats like a declined
         ' save.
         MsgBox(ex.Message & vbNewLine & "Modul: DatenFenster - SpeichernNotwendig", MsgBoxStyle.Critical)
      End Try
   End Function

   ''' <summary> Button Speichern wurde geklickt </summary>
   Private Sub btnSpeichern_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSpeichern.Click
      Try
         Me.Cursor = Cursors.WaitCursor
         Speichern()
         dgvDaten.Refresh()
         btnFiltern.Enabled = True
         btnFilternPlus.Enabled = True
         btnSuchen.Enabled = True
         Suchtext.Enabled = True
         FilterText.Enabled = True
         Me.Cursor = Cursors.Default
      Catch ex As Exception
         Fehlermeldung(ex, "DatenfensterTabelleUndDetail", "btnSpeichern_Click")
      End Try
      ' The cursor is reset again after the Try, so it is restored even when Fehlermeldung handled
      ' an exception.
      Me.Cursor = Cursors.Default
   End Sub
#End Region '/Speichern

   ''' <summary> Button Verwerfen wurde geklickt </summary>
   Private Sub btnVerwerfen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnVerwerfen.Click
      Try
         ' Buttons and search/filter controls are restored only when records exist; with none, the
         ' window stays in new-entry state.
         If DBDaten.AnzahlDatensätze > 0 Then
            _NeuerDatensatz = False
            ButtonsAnpassen(ButtonsStatus.Grundstellung)
            btnFiltern.Enabled = True
            btnFilternPlus.Enabled = True
            btnSuchen.Enabled = True
            Suchtext.Enabled = True
            FilterText.Enabled = True
         End If
         bds.CancelEdit()

         ' Position -1 means no current row is left after cancelling, e.g. a discarded first
         ' entry, so a fresh entry starts and the flag skips the next prompt; otherwise the
         ' current row is selected again.
         If bds.Position = -1 Then
            NeuerEintrag(_InitialWerte)
            _ErsterDatensatzUndNochKeinFeldBearbeitet = True
         Else
            dgvDaten.Rows(bds.Position).Selected = True
         End If
      Catch ex As Exception
         Fehlermeldung(ex, "DatenfensterTabelleUndDetail", "btnVerwerfen_Click")
      End Try
   End Sub

   ''' <summary> Doppelklick in DataGridView </summary>
   Private Sub dgvDaten_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles dgvDaten.DoubleClick
      Try
         ' btnOK_Click runs first with the grid as sender, which its name check treats like
         ' Übernehmen; afterwards DoppelKlick passes the current row.
         If _DoubleClickÜbernimmtZeile Then
            btnOK_Click(sender, EventArgs.Empty)
            RaiseEvent DoppelKlick(dgvDaten.DBDaten.AktuellerDatensatz)
         End If
      Catch ex As Exception
         Fehlermeldung(ex, "DatenfensterTabelleUndDetail", "dgvDaten_DoubleClick")
      End Try
   End Sub

   ''' <summary> Werte prüfen und Fenster schließen </summary>
   Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnÜbernehmen.Click, btnBeenden.Click
      ' Closing goes on only when SpeichernNotwendig returns True; a declined save or an error
      ' there yields Abort.
      If SpeichernNotwendig() Then
         ' On takeover with exactly one record, the data is reread and that single row is made
         ' current. Exceptions in this step are ignored.
         If sender.text = "Übernehmen" Or sender.name = "dgvDaten" Then
            Try
               If DBDaten.AnzahlDatensätze = 1 Then
                  DBDaten.DatenLesen("", "")
                  DBDaten.AktuellerDatensatz = DBDaten.DatenZeilen()(0)
               End If
            Catch
            End Try
         End If

         ' OK requires at least one record; an empty table closes with Abort, so the caller can
         ' tell that nothing was chosen.
         If DBDaten.AnzahlDatensätze = 0 Then
            Me.DialogResult = Windows.Forms.DialogResult.Abort
         Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
         End If
      Else
         Me.DialogResult = Windows.Forms.DialogResult.Abort
      End If
   End Sub
End Class
