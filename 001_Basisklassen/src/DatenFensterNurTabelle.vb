''' <summary>
''' Shows a database table in a modal grid window where the user can pick, view, edit, add or delete
''' rows, depending on the edit mode given to the constructor. FensterAnzeigen creates the footer
''' buttons for that mode, binds the data, scales the columns, applies the permission check and
''' raises FensterIstAufgebaut, then opens the dialog. Edits stay in the binding source until
''' Speichern writes added, changed and queued-for-deletion rows inside one database transaction,
''' after raising DatenSatzSollGespeichertWerden. Deletions go to the database at once when
''' _SofortLöschen is set; otherwise their keys are queued in GelöschteKeys for the next save. An
''' optional input line adds rows from a text box.
''' </summary>
Public Class DatenFensterNurTabelle
    Inherits Datenfenster

#Region "Ereignisse"
    Public Event DatenSatzSollVerworfenWerden(ByVal sender As Globales.EditModus, ByVal e As EventArgs)
    ''' <summary>
    ''' Raised at the start of Speichern, before any edit is committed or a transaction begins, with
    ''' the current edit mode passed as the sender.
    ''' </summary>
    Public Event DatenSatzSollGespeichertWerden(ByVal sender As Globales.EditModus, ByVal e As EventArgs)
    ''' <summary>
    ''' Raised by FensterAnzeigen after data binding, column scaling and the permission check, just
    ''' before ShowDialog, so handlers see the finished window.
    ''' </summary>
    Public Event FensterIstAufgebaut()
#End Region

#Region "Deklarationen"
    ''' <summary>
    ''' When False, Speichern returns False right after raising DatenSatzSollGespeichertWerden and
    ''' writes nothing to the database.
    ''' </summary>
    Private _DatensatzKannGespeichertWerden As Boolean = True
    ''' <summary>
    ''' Starts as an empty array with upper bound -1. Each entry holds the primary key columns of
    ''' one row deleted while deletion is deferred, and Speichern deletes these entries in order
    ''' inside its transaction.
    ''' </summary>
    Protected GelöschteKeys(-1) As List(Of DatenbankSpalte)
#End Region


    ''' <summary>
    ''' The resize handler reads the backing field _MitEingabeZeile to decide whether the split
    ''' container is docked at the bottom to leave room for the input line.
    ''' </summary>
    Public Property MitEingabeZeile As Boolean


#Region "New"
    ''' <summary>
    ''' Only stores the edit mode; the buttons and grid settings that depend on it are applied later
    ''' by FensterAnzeigen. The navigation bar stays visible only on request, and the plus filter
    ''' button is always hidden.
    ''' </summary>
    Public Sub New(ByRef DBDaten As DatenbankDaten, ByVal FensterHeaderText As String, ByVal EditMode As Globales.EditModus, Optional ByVal NavigationsleisteSichtbar As Boolean = False)
        MyBase.New(DBDaten, FensterHeaderText)
        'Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        _EditModus = EditMode

        'Wenn die Navigationsleiste nicht gewünscht ist...
        If NavigationsleisteSichtbar = False Then bnNavigationsleiste.Visible = False

        btnFilternPlus.Visible = False

    End Sub
#End Region

    ''' <summary>
    ''' Returns the result of ShowDialog. If anything throws before the dialog opens, the error is
    ''' reported and the uninitialised DialogResult.None is returned instead.
    ''' </summary>
    Public Overridable Function FensterAnzeigen(Optional ByVal HöheInProzent As Integer = 100, Optional ByVal BreiteInProzent As Integer = 100) As System.Windows.Forms.DialogResult
        Dim tempDialogresult As System.Windows.Forms.DialogResult

        Cursor = Cursors.WaitCursor ' Mouspointer auf Warten setzen
        FensterHöhe = HöheInProzent
        FensterBreite = BreiteInProzent
        FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
        Try
            SplitContainer.Panel2Collapsed = True

            'Buttons definieren
            ButtonsDefinieren()
            'Datenbindung
            If DBDaten.DatenSindGeladen = True Then
                ' Binding happens only if DBDaten reports loaded data; otherwise the window still
                ' opens with an unbound grid.
                DatenBinden()
            End If

            'Fenster Zentrieren
            CenterToScreen()            ' Fenster zentrieren
            Refresh()

            'DatengridFormatieren

            SichtbareSpalten.Skalieren()
            dgvDaten.Anzeigen()

            ' Runs after ButtonsDefinieren, so a missing full permission overrides the ReadOnly
            ' setting chosen for the edit mode; the buttons created for the mode remain.
            BerechtigungPrüfen()

            RaiseEvent FensterIstAufgebaut()

            ' The cursor is reset before ShowDialog because that call blocks until the window is
            ' closed.
            Cursor = Cursors.Default ' Mouspointer auf Normal zurücksetzen
            'Fenster anzeigen
            tempDialogresult = ShowDialog()

        Catch ex As Exception
            Cursor = Cursors.Default
            Globales.Fehlermeldung(ex, Me.ToString, "FensterAnzeigen")
        End Try
        Return tempDialogresult


    End Function

#Region "Buttons/Funktionen definieren"

    ''' <summary>
    ''' Each case creates the footer buttons for the mode and sets whether the grid is read-only,
    ''' whether rows can be added or deleted, and the selection mode. A button that is not created
    ''' stays Nothing, so its WithEvents Click handler never runs. LesenUndÄndern,
    ''' LesenÄndernLöschen and ÄndernUndLöschen create no buttons here.
    ''' </summary>
    Private Sub ButtonsDefinieren()
        Select Case _EditModus

            Case Globales.EditModus.Auswählen
                ' Here Enter triggers Übernehmen through AcceptButton, and a double-click can also
                ' accept the row (see dgvDaten_DoubleClick).
                btnÜbernehmen = New TsButton("Übernehmen", ButtonBilder.Übernehmen, "Speichern und Schließen", Fußleiste, 5, -1)
                btnAbbrechen = New TsButton("Abbrechen", ButtonBilder.Abbrechen, "Abbrechen", Fußleiste, 5, -1)
                dgvDaten.ReadOnly = True
                dgvDaten.AllowUserToAddRows = False
                dgvDaten.AllowUserToDeleteRows = False
                dgvDaten.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                _DoubleClickÜbernimmtZeile = True
                Me.AcceptButton = btnÜbernehmen

            Case Globales.EditModus.NurLesen
                btnBeenden = New TsButton("Schließen", ButtonBilder.Beenden, "Fenster schließen", Fußleiste, 5, -1)
                Me.AcceptButton = btnBeenden
                _DoubleClickÜbernimmtZeile = True

                dgvDaten.ReadOnly = True
                dgvDaten.AllowUserToAddRows = False
                dgvDaten.AllowUserToDeleteRows = False
                dgvDaten.SelectionMode = DataGridViewSelectionMode.FullRowSelect

            Case Globales.EditModus.NurLöschen
                ' In this mode the accept button is stored in btnBeenden, so clicking it runs
                ' btnBeenden_Click, not btnÜbernehmen_Click, and AcceptButton is not set.
                btnBeenden = New TsButton("Übernehmen", ButtonBilder.Übernehmen, "Ausgewähltes Element übernehmen", Fußleiste, 5, -1)
                btnAbbrechen = New TsButton("Abbrechen", ButtonBilder.Abbrechen, "Abbrechen", Fußleiste, 5, -1)
                btnLöschen = New TsButton("Löschen", ButtonBilder.Löschen, "Ausgewähltes Element löschen", Fußleiste, 5, -1)
                _DoubleClickÜbernimmtZeile = True
                dgvDaten.ReadOnly = True
                dgvDaten.AllowUserToAddRows = False
                dgvDaten.AllowUserToDeleteRows = True
                dgvDaten.SelectionMode = DataGridViewSelectionMode.FullRowSelect

            Case Globales.EditModus.NurÄndern
                btnÜbernehmen = New TsButton("Übernehmen", ButtonBilder.Übernehmen, "Speichern und Schließen", Fußleiste, 5, -1)
                btnAbbrechen = New TsButton("Abbrechen", ButtonBilder.Abbrechen, "Abbrechen", Fußleiste, 5, -1)
                dgvDaten.ReadOnly = False
                dgvDaten.AllowUserToAddRows = False
                dgvDaten.AllowUserToDeleteRows = False
                dgvDaten.SelectionMode = DataGridViewSelectionMode.CellSelect
                _DoubleClickÜbernimmtZeile = False

            Case Globales.EditModus.NeuÄndernLöschen
                ' With immediate saving there is nothing left for Speichern to write, so only a
                ' close button is created; otherwise Übernehmen saves the collected changes and
                ' Abbrechen leaves them unsaved.
                If _ÄnderungenSofortÜbernehmen = True Then
                    btnBeenden = New TsButton("Schließen", ButtonBilder.Beenden, "Fenster Schließen", Fußleiste, 5, -1)
                Else
                    btnÜbernehmen = New TsButton("Änderungen" & vbNewLine & "übernehmen", ButtonBilder.Übernehmen, "Änderungen übernehmen", Fußleiste, 5, -1)
                    btnAbbrechen = New TsButton("Abbrechen", ButtonBilder.Abbrechen, "Änderungen verwerfen und Fenster schließen", Fußleiste, 5, -1)
                End If
                btnLöschen = New TsButton("Löschen", ButtonBilder.Löschen, "Ausgewähltes Element löschen", Fußleiste, 5, -1)
                _DoubleClickÜbernimmtZeile = False
                dgvDaten.ReadOnly = False
                dgvDaten.EditMode = DataGridViewEditMode.EditOnKeystroke
                dgvDaten.AllowUserToAddRows = True
                dgvDaten.AllowUserToDeleteRows = True
                dgvDaten.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect


            Case Globales.EditModus.LesenUndLöschen
                btnÜbernehmen = New TsButton("Übernehmen", ButtonBilder.Übernehmen, "Ausgewähltes Element übernehmen", Fußleiste, 5, -1)
                btnAbbrechen = New TsButton("Abbrechen", ButtonBilder.Abbrechen, "Abbrechen", Fußleiste, 5, -1)
                btnLöschen = New TsButton("Löschen", ButtonBilder.Löschen, "Ausgewähltes Element löschen", Fußleiste, 5, -1)
                _DoubleClickÜbernimmtZeile = True
                dgvDaten.ReadOnly = True                                    ' Zellen sind alle Read-only / es kann nicht editiert werden
                dgvDaten.EditMode = DataGridViewEditMode.EditOnKeystroke
                dgvDaten.AllowUserToAddRows = False
                dgvDaten.AllowUserToDeleteRows = True
                dgvDaten.SelectionMode = DataGridViewSelectionMode.FullRowSelect


            ' This mode configures only the grid and creates no footer buttons.
            Case Globales.EditModus.LesenUndÄndern
                _DoubleClickÜbernimmtZeile = False
                dgvDaten.ReadOnly = False
                dgvDaten.AllowUserToAddRows = False
                dgvDaten.AllowUserToDeleteRows = False
                dgvDaten.SelectionMode = DataGridViewSelectionMode.CellSelect


            Case Globales.EditModus.LesenÄndernLöschen
                _DoubleClickÜbernimmtZeile = False
                dgvDaten.ReadOnly = False
                dgvDaten.AllowUserToAddRows = True
                dgvDaten.AllowUserToDeleteRows = True
                dgvDaten.SelectionMode = DataGridViewSelectionMode.CellSelect

            Case Globales.EditModus.LesenNeuLöschen
                If _ÄnderungenSofortÜbernehmen = True Then
                    btnBeenden = New TsButton("Schließen", ButtonBilder.Beenden, "Fenster Schließen", Fußleiste, 5, -1)
                Else
                    btnÜbernehmen = New TsButton("Übernehmen", ButtonBilder.Übernehmen, "Änderungen übernehmen", Fußleiste, 5, -1)
                    btnAbbrechen = New TsButton("Abbrechen", ButtonBilder.Abbrechen, "Änderungen verwerfen und Fenster schließen", Fußleiste, 5, -1)
                End If
                btnLöschen = New TsButton("Löschen", ButtonBilder.Löschen, "Ausgewähltes Element löschen", Fußleiste, 5, -1)
                _DoubleClickÜbernimmtZeile = False
                dgvDaten.ReadOnly = False
                dgvDaten.EditMode = DataGridViewEditMode.EditOnKeystroke
                dgvDaten.AllowUserToAddRows = True
                dgvDaten.AllowUserToDeleteRows = False
                dgvDaten.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect


            Case Globales.EditModus.LesenNeuÄndern
                If _ÄnderungenSofortÜbernehmen = True Then
                    btnBeenden = New TsButton("Schließen", ButtonBilder.Beenden, "Fenster Schließen", Fußleiste, 5, -1)
                Else
                    btnÜbernehmen = New TsButton("Übernehmen", ButtonBilder.Übernehmen, "Änderungen übernehmen", Fußleiste, 5, -1)
                    btnAbbrechen = New TsButton("Abbrechen", ButtonBilder.Abbrechen, "Änderungen verwerfen und Fenster schließen", Fußleiste, 5, -1)
                End If
                _DoubleClickÜbernimmtZeile = False
                dgvDaten.ReadOnly = False
                dgvDaten.EditMode = DataGridViewEditMode.EditOnKeystroke
                dgvDaten.AllowUserToAddRows = True
                dgvDaten.AllowUserToDeleteRows = False
                dgvDaten.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect

            Case Globales.EditModus.ÄndernUndLöschen
                dgvDaten.ReadOnly = False
                dgvDaten.EditMode = DataGridViewEditMode.EditOnKeystroke
                dgvDaten.AllowUserToAddRows = False
                dgvDaten.AllowUserToDeleteRows = True
                dgvDaten.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                _DoubleClickÜbernimmtZeile = False

        End Select

        ' Escape maps to Abbrechen only when the chosen mode created that button.
        If IsNothing(btnAbbrechen) = False Then Me.CancelButton = btnAbbrechen

    End Sub
#End Region

#Region "Speichern"
    ''' <summary>
    ''' The result of Speichern is not checked here; the grid is redrawn whether or not the save
    ''' succeeded.
    ''' </summary>
    Private Sub btnSpeichern_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click
        Cursor = Cursors.WaitCursor

        Me.Speichern()
        dgvDaten.Refresh()

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Order: raise the event, check the flag, commit pending edits, begin a transaction, insert
    ''' added or detached rows, update modified rows, delete the queued keys, commit. Any step that
    ''' reports False cancels the transaction and returns False, so nothing is written partially.
    ''' Unchanged rows are skipped.
    ''' </summary>
    Public Overridable Function Speichern() As Boolean

        Cursor = Cursors.WaitCursor

        RaiseEvent DatenSatzSollGespeichertWerden(_EditModus, EventArgs.Empty)
        If _DatensatzKannGespeichertWerden = False Then Return False

        Try
            Dim Erg As Boolean

            'Wenn es sich um eine Zuweisungstabelle handelt, werden alle Spalten mit übernommen (andernfalls werden sie gelöscht). 
            'Ansonsten kann keine Eingabe gegen die Löschung der Zuweisungen getätigt werden.
            Dim SpaltenMitÜbernehmen As List(Of String) = Nothing
            ' Compares the full runtime type name, so it matches only instances of exactly that
            ' type, not subclasses. Columns(1) needs the table to have at least two columns.
            If (Me.GetType.ToString = "Basisklassen.DatenfensterZumAnkreuzen") Then
                SpaltenMitÜbernehmen = New List(Of String)
                SpaltenMitÜbernehmen.Add(DBDaten.DataTable.Columns(1).ColumnName)
            End If


            ' The grid is ended first so a cell still being edited reaches the bound DataRowView,
            ' then the binding source commits it; without this the row's RowState would not yet
            ' show the change.
            dgvDaten.EndEdit()
            bds.EndEdit()                           'Aktualisiert bindingsource

            'Rückgabewert füllen
            Erg = True
            Globales.Datenbank.BeginTransaction()            'Neue Zeile anlegen

            For Each drv As System.Data.DataRowView In bds
                Select Case drv.Row.RowState
                    Case DataRowState.Added, DataRowState.Detached 'Zeile wurde von Hand eingefügt oder hat in der vorigen Version eine Zuweisung erhalten
                        ' Empty rows stay in the grid but are neither inserted nor counted as
                        ' failures.
                        If Me.IstLeer(drv) = True Then Continue For 'Leere Zeilen können nicht gespeichert werden.

                        'Initialwerte zuweisen
                        For Each DBSpalte As DatenbankSpalte In _InitialWerte
                            ' Initial values overwrite anything the user typed into those columns
                            ' before the row is inserted.
                            drv.Item(DBSpalte.Name) = DBSpalte.Wert
                        Next
                        ' On failure the transaction is cancelled, so rows inserted earlier in
                        ' this loop are not kept either.
                        If (DBDaten.DatensatzEinfügen(drv, SpaltenMitÜbernehmen, False) = False) Then
                            Globales.Datenbank.CancelTransaction()
                            Return False
                        End If

                    Case DataRowState.Modified      'Zeile wurde geändert
                        If (DBDaten.DatensatzAktualisieren(drv, SpaltenMitÜbernehmen) = False) Then
                            Globales.Datenbank.CancelTransaction()
                            Return False
                        End If

                End Select

            Next

            'Alle gelöschten Keys eliminieren
            For Each DSatz As List(Of DatenbankSpalte) In GelöschteKeys
                ' Deletions run after all inserts and updates, in the order the rows were queued.
                If DBDaten.DatensatzLöschen(DSatz) = False Then
                    Globales.Datenbank.CancelTransaction()
                    Return False
                End If
            Next

            ' The commit's result becomes the return value, so a failed commit reports False even
            ' though every step before it succeeded.
            Erg = Globales.Datenbank.CommitTransaction
            Return Erg
        Catch ex As Exception
            Globales.Fehlermeldung(ex, ToString, "Speichern")
            Globales.Datenbank.CancelTransaction()
            Return False
        Finally
            Cursor = Cursors.Default
        End Try

    End Function

#End Region


#Region "Buttons & Click-Verhalten"
    ''' <summary>
    ''' Setting DialogResult on a modal form closes it; no save happens on this path. It needs a
    ''' mode that sets _DoubleClickÜbernimmtZeile, _ÜbernehmenSchließtFenster and a current row.
    ''' </summary>
    Private Sub dgvDaten_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvDaten.DoubleClick
        If _DoubleClickÜbernimmtZeile = True And _ÜbernehmenSchließtFenster = True Then
            'wenn eine Zeile doppelt angeklickt wird
            If IsNothing(bds.Current) = False Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        End If
    End Sub

    ''' <summary>
    ''' Flow: LöschAbfragen must allow it, a detached current row (a new row not yet added) is
    ''' ignored, an optional warning is confirmed with No as the default, then the row is deleted at
    ''' once or queued.
    ''' </summary>
    Private Sub btnLöschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLöschen.Click
        If LöschAbfragen() = False Then Exit Sub
        If bds.Current.row.rowstate = DataRowState.Detached Then Exit Sub
        Try
            If _HinweisTextBeimLöschen <> "" Then
                'Sicherheitsabfrage stellen!
                If MsgBox(_HinweisTextBeimLöschen, MsgBoxStyle.Exclamation _
                     + MsgBoxStyle.YesNo _
                     + MsgBoxStyle.DefaultButton2, "Hinweis") = MsgBoxResult.No Then Exit Sub
            End If

            If _SofortLöschen = True Then
                bds.EndEdit()                           'Aktualisiert bindingsource

                ' Inside this branch _SofortLöschen is already True, so the message depends only
                ' on the edit mode; deletion continues after it.
                If _SofortLöschen And ((_EditModus = Globales.EditModus.NeuÄndernLöschen) Or (_EditModus = Globales.EditModus.ÄndernUndLöschen)) Then
                    MsgBox("Hinweis: Das Löschen wird in dieser Konstellation u.U. nicht korrekt funktionieren", MsgBoxStyle.Exclamation)
                End If
                ' On success the row leaves the binding source and DBDaten.AktuellerDatensatz
                ' follows the new current row. If the list is now empty, Position is -1 and
                ' AktuellerDatensatz is left as it was.
                Dim Erg As Boolean = DBDaten.DatensatzLöschen(bds.Current)
                If Erg = True Then
                    bds.RemoveCurrent()
                    If bds.Position <> -1 Then
                        Dim drv As System.Data.DataRowView = bds.Current
                        DBDaten.AktuellerDatensatz = drv.Row
                    End If

                End If
            Else
                ' Rows in the Added state were never written to the database, so they are only
                ' removed from the grid; all others have their keys queued for Speichern.
                If bds.Current.row.rowstate <> DataRowState.Added Then
                    Dim AktuelleZeile As Integer
                    Try
                        ' Grows the array by one slot: with 2 queued entries GetLength(0) is 2,
                        ' ReDim Preserve gives indices 0 to 2 and the new list lands at index 2.
                        ' From the initial (-1) array the length is 0, so the first entry goes to
                        ' index 0. If this throws, AktuelleZeile stays 0 and the catch creates a
                        ' one-slot array.
                        AktuelleZeile = GelöschteKeys.GetLength(0)
                        ReDim Preserve GelöschteKeys(AktuelleZeile)
                    Catch ex As Exception
                        ReDim GelöschteKeys(0)
                    End Try
                    GelöschteKeys(AktuelleZeile) = New List(Of DatenbankSpalte)

                    'Keys des Datensatzes merken
                    For Each SpaltenName As String In DBDaten.Primärschlüssel
                        Dim ZeilenDBSpalte As New DatenbankSpalte
                        ZeilenDBSpalte.Name = SpaltenName
                        ' Key values are read from the grid's current row by column name, so each
                        ' primary key column must exist in the grid under that name. Every key is
                        ' typed VarNumeric, whatever its real type.
                        ZeilenDBSpalte.Wert = dgvDaten.CurrentRow.Cells(SpaltenName).Value
                        ZeilenDBSpalte.DatenTyp = DbType.VarNumeric
                        GelöschteKeys(AktuelleZeile).Add(ZeilenDBSpalte)
                    Next
                    MsgBox("Der Datensatz wurde zum Löschen vorgemerkt." & (Chr(13) & Chr(10)) &
                           "Bitte verwenden Sie zum Schließen des Fensters 'Übernehmen', um den " &
                           "Datensatz endgültig zu löschen.", MsgBoxStyle.Information)
                End If
                ' After removal the position moves back one row so the row above the deleted one
                ' is selected. At the top it stays at 0, and on an empty list Position is -1 and
                ' nothing is selected.
                bds.RemoveCurrent()
                bds.MovePrevious()
                If bds.Position <> -1 Then
                    dgvDaten.Rows(bds.Position).Selected = True
                End If
            End If

        Catch fehler As Exception
            Globales.Fehlermeldung(fehler, ToString, "btnLöschen_Click")
        End Try
    End Sub

    ''' <summary>
    ''' First sets DialogResult from the current record, then, in deferred modes other than NurLesen
    ''' and Auswählen, saves and replaces the result with OK or No. A missing current record returns
    ''' No through Exit Sub before any save.
    ''' </summary>
    Private Sub btnÜbernehmen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnÜbernehmen.Click
        Try
            'Es wird geprüft, ob der aktuelle Datensatz vorhanden ist. Wenn nein, wird mit No beendet. (ESC-Taste oder Abbrechen-Button)
            If IsNothing(DBDaten.AktuellerDatensatz) = True Then
                Me.DialogResult = System.Windows.Forms.DialogResult.No : Exit Sub    'No = Rückgabe von ESC oder Kreuz

            Else
                'Es wird geprüft, ob der Datensatz nicht als "Gelöscht" markiert ist. => Es handelt sich um ein Löschen
                If DBDaten.AktuellerDatensatz.RowState = System.Data.DataRowState.Deleted Then
                    ' The message is shown only with immediate saving; in deferred mode the
                    ' deleted current record closes the window with No without a message.
                    If _ÄnderungenSofortÜbernehmen = True Then
                        MsgBox("Es gibt keinen aktuellen Datensatz, der übernommen werden kann.", MsgBoxStyle.Exclamation)
                    End If
                    Me.DialogResult = System.Windows.Forms.DialogResult.No    'No = Rückgabe von ESC oder Kreuz
                Else
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                End If
            End If

            'Es wird geprüft, ob es sich nicht um ein Löschen oder nur um ein Anzeigen handelt.
            Dim Erg As Boolean
            ' Setting DialogResult closes the modal window, so a failed save also closes it with
            ' No, and the caller must treat No as both cancel and save failure.
            If _ÄnderungenSofortÜbernehmen = False And (_EditModus <> Globales.EditModus.NurLesen And _EditModus <> Globales.EditModus.Auswählen) Then
                'Anlgegeben und geändert
                Erg = Speichern()
                If Erg = False Then
                    Me.DialogResult = System.Windows.Forms.DialogResult.No : Exit Sub    'No = Rückgabe von ESC oder Kreuz
                Else
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                End If
            Else
                'Angelegt und abgebrochen
                'Nichts
                Erg = True

            End If
        Catch ex As Exception
            Globales.Fehlermeldung(ex, ToString, "btnÜbernehmen_Click (Datensatz Übernehmen)")
        End Try
    End Sub

    Private Sub btnBeenden_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBeenden.Click
        ' Close on a modal dialog returns Cancel to the caller of ShowDialog; when
        ' _ÜbernehmenSchließtFenster is False the button does nothing.
        If _ÜbernehmenSchließtFenster Then Me.Close()
    End Sub

    Private Sub DatenFensterNurTabelle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Delete Then
            ' The form receives key presses from the grid only when KeyPreview is True; then
            ' Delete is swallowed and the grid cannot delete rows by keyboard.
            e.SuppressKeyPress = True
        End If
    End Sub

#End Region

#Region "Fenster und Datengridview anpassen"
    ''' <summary>
    ''' Re-applied on every resize so the gap above the split container stays fixed: a form 600
    ''' pixels high gives a container of 470, leaving 130 for the input line.
    ''' </summary>
    Public Overridable Sub FensterAnpassen2(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            If _MitEingabeZeile = True Then
                SplitContainer.Dock = DockStyle.Bottom
                SplitContainer.Height = Me.Height - 130
                Me.ResizeRedraw = True
            End If

        Catch ex As Exception
            Globales.Fehlermeldung(ex, "DatenFensterNurTabelleMitEingabeZeile", "FensterAnpassen2")
        End Try
    End Sub

    ''' <summary>
    ''' The text goes into the first visible column, or into the second when the first is the
    ''' Auswahl column. Initial values follow, then the running number is the current maximum plus
    ''' one: a maximum of 7 gives 8. EndEdit commits the new row to the source, and the button stays
    ''' disabled until text is typed again.
    ''' </summary>
    Private Sub btnHinzufügen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHinzufügen.Click
        Try
            bds.AddNew()
            If SichtbareSpalten(0).DBSpaltenName = "Auswahl" Then
                bds.Current(SichtbareSpalten(1).DBSpaltenName) = txtEinfügeText.Text
            Else
                bds.Current(SichtbareSpalten(0).DBSpaltenName) = txtEinfügeText.Text
            End If

            For Each DBSpalte As DatenbankSpalte In _InitialWerte
                bds.Current(DBSpalte.Name) = DBSpalte.Wert
            Next

            'LfdNummer nachtragen
            If _LfdNrSpalte <> "" Then bds.Current(_LfdNrSpalte) = DBDaten.Maximum(_LfdNrSpalte, _LfdNrAndreKeys, False) + 1

            bds.EndEdit()
            dgvDaten.Refresh()
            btnHinzufügen.Enabled = False
            txtEinfügeText.Text = ""

        Catch ex As Exception
            Globales.Fehlermeldung(ex, "DatenFensterNurTabelle", "btnHinzufügen_Click")
        End Try
    End Sub

    Private Sub txtEinfügeText_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEinfügeText.KeyUp
        Try
            ' Enter calls the add handler even when the text box is empty, since the button's
            ' enabled state is not checked on this path.
            If e.KeyValue = Keys.Enter Then
                'Bei Enter neue Zeile einfügen
                btnHinzufügen_Click(sender, e)
            Else
                If txtEinfügeText.Text.Length > 0 Then
                    btnHinzufügen.Enabled = True
                Else
                    btnHinzufügen.Enabled = False
                End If
            End If


        Catch ex As Exception
            Globales.Fehlermeldung(ex, "DatenFensterNurTabelleMitEingabeZeile", "txtEinfügeText_KeyUp")
        End Try


    End Sub


    ''' <summary>
    ''' Removes grid rows whose value in Spalte occurs more than once in DBDaten.WerteListe, keeping
    ''' the last occurrence. The loop runs over a copied list, so removing rows does not disturb the
    ''' iteration.
    ''' </summary>
    Public Sub MehrfacheZeilenEliminieren(ByVal Spalte As String)
        Dim Marker As Short
        Try
            ' The list holds all values of the column joined with ", ", framed by a leading ", "
            ' and a trailing comma so every entry stands between a ", " and a comma.
            Dim Liste As String = ", " & DBDaten.WerteListe(Spalte) & ","
            Dim TmpListenEintrag As String

            For Each Zeile As DataGridViewRow In dgvDaten.Rows.Cast(Of DataGridViewRow).ToList
                TmpListenEintrag = ", " & Zeile.Cells(Spalte).Value & ","
                ' Removes one occurrence of this row's value, keeping the comma after it. If the
                ' value still occurs, the row is a duplicate and is removed. With ", A, B, A," and
                ' a row holding A, the list becomes ", B, A,", which still contains ", A,", so that
                ' row goes; a row holding BA does not match ", A,". An empty value is not in the
                ' list and stays.
                Marker = Liste.IndexOf(TmpListenEintrag)
                If Marker > -1 Then Liste = Liste.Remove(Marker, TmpListenEintrag.Length - 1)
                If Liste.Contains(TmpListenEintrag) Then
                    dgvDaten.Rows.Remove(Zeile)
                End If
            Next
        Catch ex As Exception
            Globales.Fehlermeldung(ex, "DatenbankDaten", "MehrfacheZeilenEliminieren")
        End Try

    End Sub

    ''' <summary>
    ''' Before a row is left, the initial values are written into the current row's cells, so every
    ''' row edited in the grid carries them before it is saved.
    ''' </summary>
    Private Sub dgvDaten_RowValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgvDaten.RowValidating
        Try
            For Each DBSpalte As DatenbankSpalte In _InitialWerte
                dgvDaten.CurrentRow.Cells(DBSpalte.Name).Value = DBSpalte.Wert
            Next
        Catch ex As Exception
            Globales.Fehlermeldung(ex, "Datenfenster", "dgvDaten_RowValidating")
        End Try
    End Sub

    ''' <summary>
    ''' Any permission below Globales.Berechtigung.Alles makes the whole grid read-only; the footer
    ''' buttons created for the mode, including Löschen, remain active.
    ''' </summary>
    Private Sub BerechtigungPrüfen()
        If _Berechtigung <> Globales.Berechtigung.Alles Then
            dgvDaten.ReadOnly = True
        End If
    End Sub

#End Region

End Class
