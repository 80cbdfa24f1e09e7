Imports System.Windows.Forms


Public MustInherit Class DatenfensterMitDetail
    Inherits Datenfenster

#Region "Auslösen Ereignisse"

    Public Event NeueDatenZeile As NeueDatenZeileEventHandler
    Public Delegate Sub NeueDatenZeileEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Event DatenSatzSollVerworfenWerden As DatenSatzSollVerworfenWerdenEventHandler
    ''' <summary>
    ''' The sender is the edit mode, not the window, so handlers can tell a new record from an
    ''' edited one.
    ''' </summary>
    Public Delegate Sub DatenSatzSollVerworfenWerdenEventHandler(ByVal sender As Globales.EditModus, ByVal e As EventArgs) 'Event, um ein Verwerfen von Daten im Hauptformular auszulösen, z.B. das Löschen eines Bildes in einem Repeater

    Public Event DatenSatzSollGespeichertWerden As DatenSatzSollGespeichertWerdenEventHandler
    Public Delegate Sub DatenSatzSollGespeichertWerdenEventHandler(ByVal sender As Globales.EditModus, ByVal e As EventArgs) 'Event, damit eventuell im Hauptformular die Daten zurückgewiesen werden können, z.B. Pflichtfeld ist nicht ausgefüllt

    Public Event DatenSatzWurdeGespeichert As DatenSatzWurdeGespeichertEventHandler
    Public Delegate Sub DatenSatzWurdeGespeichertEventHandler(ByVal sender As Object, ByVal e As EventArgs) 'Hier klinkt sich die Klasse DatenfensterMitTabelleUnddetail_ODBC ein. Bei der Klasse ODBC-Navigator funktioniert der unten beschriebene Weg mit "RaiseEvent DatenSatzWurdeAktualisiert(Sender as Object,)"

    Public Event DatenSatzWurdeEingefügt As DatenSatzWurdeEingefügtEventHandler
    Public Delegate Sub DatenSatzWurdeEingefügtEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    'Hier wird der Ablauf unterbrochen, damit im Hauptformular AutoIncrementfelder eingefügt werden können
    'Dann wird in der Sub Neu - RaiseEvent DatenSatzWurdeAktualisiert(Sender as Object) aufgerufen
    'Dadurch wird die 1. Sub Update aufgerufen und es ergeht kein weiterer Aufruf
    'Da die Updateanweisung ja lautet - wenn neuerDatensatz
    'Sorry für die etwas unverständliche Formulierung

    Public Event DatenSatzWurdeAktualisiert As DatenSatzWurdeAktualisiertEventHandler
    Public Delegate Sub DatenSatzWurdeAktualisiertEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    Public Event ÄnderungenWurdenVerworfen As ÄnderungenWurdenVerworfenEventHandler
    Public Delegate Sub ÄnderungenWurdenVerworfenEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    Public Event DatenSatzWurdeGelöscht As DatenSatzWurdeGelöschtEventHandler
    Public Delegate Sub DatenSatzWurdeGelöschtEventHandler(ByVal sender As Object, ByVal e As EventArgs)
#End Region


    'Protected _Datenfenster es eigenen Themas mit einem Schlüsselwert identifiziert
    Protected _Keywerte As List(Of DatenbankSpalte)
    Public Property KeyWerte() As List(Of DatenbankSpalte)
        Set(ByVal value As List(Of DatenbankSpalte))
            _Keywerte = value
        End Set
        Get
            Return _Keywerte
        End Get
    End Property

    'WirdGespeichert - wird auf True gesetzt und die Daten werden an die BindingSource weitergegeben und anschließend in die DB geschrieben
    Protected _WirdGespeichert As Boolean

    'Wenn es beim Validieren der Daten zu einem Fehler kommt, wird _DatensatzKannGespeichertWerden auf FALSE gesetzt
    'Bei der Validierung muss das von der Datenklasse (z.B. PlanungVM_Daten) eingestellt werden, DatenfensterMitDetail ist ein Réader der Datenklasse, hat keinen Einfluss
    Protected _DatensatzKannGespeichertWerden As Boolean = True
    ''' <summary>
    ''' Write-only. Speichern sets the value back to True after a rejected save.
    ''' </summary>
    Public WriteOnly Property DatensatzKannGespeichertWerden() As Boolean
        Set(ByVal value As Boolean)
            _DatensatzKannGespeichertWerden = value 'Kann i.d.R. nur auf FALSE gesetzt werden, nach erfolgreichem Speichern wird auf TRUE gesetzt
        End Set
    End Property


    Protected WithEvents _Detail As DetailbereichMitInfoBereich
    Public ReadOnly Property Detail() As DetailbereichMitInfoBereich 'von außen sollen die Werte gelesen werden, von innen GESETZT
        Get
            Return _Detail
        End Get
    End Property

    ''' <summary>
    ''' This is set to True only when a delete emptied the list and a new entry was started. It is
    ''' cleared by the first change in the detail area.
    ''' </summary>
    Protected _ErsterDatensatzUndNochKeinFeldBearbeitet As Boolean = False


    Public Sub New(ByVal DBDaten As DatenbankDaten, ByVal FensterHeaderText As String)
        MyBase.New(DBDaten, FensterHeaderText)

        ' Exceptions are reported and not rethrown, so the window is created even if
        ' initialisation fails.
        Try
            InitializeComponent()
            ButtonsAnpassen(ButtonsStatus.Grundstellung)
        Catch ex As Exception
            Globales.Fehlermeldung(ex, "DatenfensterMitDetail", "New")
        End Try
    End Sub


    ''' <summary>
    ''' The detail area is assigned before InitializeComponent. Unlike the other constructor, this
    ''' one does not set the buttons to Grundstellung.
    ''' </summary>
    Public Sub New(ByVal DBDaten As DatenbankDaten, ByVal FensterHeaderText As String, ByVal DetailBereich As DetailbereichMitInfoBereich)
        MyBase.New(DBDaten, FensterHeaderText)

        Try
            _Detail = DetailBereich
            InitializeComponent()

        Catch ex As Exception
            Globales.Fehlermeldung(ex, "DatenfensterMitDetail", "New")
        End Try
    End Sub


    Public Overloads Sub DatenBinden()
        Try
            MyBase.DatenBinden()

        Catch ex As Exception
            Globales.Fehlermeldung(ex, "DatenfensterMitDetail", "Datenbinden")
        End Try
    End Sub


#Region "Button anpassen"

    ''' <summary>
    ''' Each mode sets only the buttons it lists. All other buttons keep their previous state. Every
    ''' assignment has its own Try, so one failing assignment does not keep the others from being
    ''' set.
    ''' </summary>
    Public Sub ButtonsAnpassen(ByVal Modus As ButtonsStatus)

        Select Case Modus

            Case ButtonsStatus.DatenSatzGeändert
                Try
                    btnÜbernehmen.Enabled = False
                Catch
                End Try
                Try
                    btnVerwerfen.Enabled = True
                Catch
                End Try
                Try
                    btnSpeichern.Enabled = True
                Catch
                End Try
                Try
                    btnNeu.Enabled = False
                Catch
                End Try
                Try
                    btnLöschen.Enabled = False
                Catch
                End Try
                Try
                    ' btnVerwerfen was enabled just above, so btnAbbrechen ends up disabled unless
                    ' that assignment failed.
                    If btnVerwerfen.Enabled = True Then
                        btnAbbrechen.Enabled = False
                    Else
                        btnAbbrechen.Enabled = True
                    End If
                Catch
                End Try

            Case ButtonsStatus.DatensatzBearbeiten
                Try
                    btnÜbernehmen.Enabled = True
                Catch
                End Try
                Try
                    btnSpeichern.Enabled = False
                Catch
                End Try
                Try
                    btnVerwerfen.Enabled = False
                Catch
                End Try
                Try
                    btnNeu.Enabled = True
                Catch
                End Try
                Try
                    btnBericht.Enabled = True
                Catch
                End Try

            Case ButtonsStatus.Grundstellung
                Try
                    btnNeu.Enabled = True
                Catch
                End Try
                Try
                    btnSpeichern.Enabled = False
                Catch
                End Try
                Try
                    btnVerwerfen.Enabled = False
                Catch
                End Try
                Try
                    btnAbbrechen.Enabled = True
                Catch
                End Try
                Try
                    btnBericht.Enabled = True
                Catch
                End Try
                Try
                    btnLöschen.Enabled = True
                Catch
                End Try
                Try
                    btnÜbernehmen.Enabled = True
                Catch
                End Try

            Case ButtonsStatus.NeuerDatensatz
                Try
                    btnNeu.Enabled = False
                Catch
                End Try
                Try
                    btnVerwerfen.Enabled = True
                Catch
                End Try
                Try
                    btnÜbernehmen.Enabled = False
                Catch
                End Try
                Try
                    btnSpeichern.Enabled = True
                Catch
                End Try
                Try
                    btnLöschen.Enabled = False
                Catch
                End Try
                Try
                    If btnVerwerfen.Enabled = True Then
                        btnAbbrechen.Enabled = False
                    Else
                        btnAbbrechen.Enabled = True
                    End If
                Catch
                End Try
                Try
                    btnBericht.Enabled = False
                Catch
                End Try

            Case ButtonsStatus.NurLeseBerechtigung
                Try
                    btnNeu.Enabled = False
                Catch
                End Try
                Try
                    btnVerwerfen.Enabled = False
                Catch
                End Try
                Try
                    btnSpeichern.Enabled = False
                Catch
                End Try
                Try
                    btnLöschen.Enabled = False
                Catch
                End Try

            Case ButtonsStatus.Fehler
                Try
                    btnNeu.Enabled = False
                Catch
                End Try
                Try
                    btnSpeichern.Enabled = False
                Catch
                End Try
                Try
                    btnVerwerfen.Enabled = False
                Catch
                End Try
                Try
                    btnBericht.Enabled = False
                Catch
                End Try
                ' AcceptButton is cast to TsButton, so it must be of that type here. It is made
                ' the default button only if it is enabled.
                If Not IsNothing(AcceptButton) Then
                    Dim btn = CType(AcceptButton, TsButton)
                    If btn.Enabled = True Then
                        AcceptButton.NotifyDefault(True)
                    End If
                End If


            ' All footer items are hidden, and only the filter start and cancel buttons are shown
            ' again. btnFilternStarten becomes the AcceptButton, so Enter starts the search.
            Case ButtonsStatus.Suchen
                For Each bt As ToolStripItem In Fußleiste.Items
                    bt.Visible = False
                Next


                Try
                    btnFilternStarten.Visible = True
                Catch
                End Try
                Try
                    btnFilternAbbrechen.Visible = True
                Catch
                End Try
                Try
                    AcceptButton = btnFilternStarten
                Catch
                End Try

            Case ButtonsStatus.SuchenBeenden 'Button " Filtern in DatenfernstermitDetail überschrieben - damit buttons unsichtbar gemacht
                btnFiltern.Visible = True
                btnFilternPlus.Visible = True

                For Each bt As ToolStripItem In Fußleiste.Items
                    bt.Visible = True
                Next


                bnNavigationsleiste.Enabled = True

                ' Making all footer items visible again does not restore the read-only state, so
                ' the edit buttons are disabled again here for users with read-only rights.
                If _Berechtigung = Berechtigung.Lesen Then
                    Try
                        btnNeu.Enabled = False
                    Catch
                    End Try
                    Try
                        btnVerwerfen.Enabled = False
                    Catch
                    End Try
                    Try
                        btnSpeichern.Enabled = False
                    Catch
                    End Try
                    Try
                        btnLöschen.Enabled = False
                    Catch
                    End Try
                End If

                Try
                    btnFilternStarten.Visible = False
                Catch
                End Try
                Try
                    btnFilternAbbrechen.Visible = False
                Catch
                End Try
                Try
                    AcceptButton = Nothing
                Catch
                End Try
                Try
                    ' After a search, Enter triggers btnÜbernehmen again.
                    AcceptButton = CType(btnÜbernehmen, IButtonControl)
                Catch
                End Try

        End Select
    End Sub

#End Region

#Region "GeheZu"


    ''' <summary>
    ''' Returns False when the record is not found and also when an exception occurs. Only a failed
    ''' search switches the buttons to Fehler.
    ''' </summary>
    Public Overloads Function GeheZu(ByVal Keywerte As List(Of DatenbankSpalte)) As Boolean
        'Mit Select und Skip wird der Datensatz mit dem Key-Wert gesucht und angezeigt
        'ButtonsAnpassen wird auf Buttons to edit gesetzt
        'zurückgegeben wird ein True bei Erfolg

        Try
            Dim PositionSetzenUndDatensatzAuswählen As Boolean
            PositionSetzenUndDatensatzAuswählen = GeheZu(bds, Keywerte)

            If PositionSetzenUndDatensatzAuswählen Then
                ButtonsAnpassen(ButtonsStatus.DatensatzBearbeiten)
                Return True
            Else
                ButtonsAnpassen(ButtonsStatus.Fehler)
            End If
        Catch ex As Exception
            Globales.Fehlermeldung(ex, "DatenfensterMitDetail", "GeheZu")
        End Try
    End Function

#End Region

#Region "Datensatzwechsel"

    Private Sub DatensatzWechsel() Handles dgvDaten.DatensatzWurdeGewechselt

        'Der Eingabebereich wird gesperrt, wenn eine Filterung oder sonstiges im Datenraster stattfindet
        'Wenn aber der Datensatz gewechselt wird, in der unteren rechten Ecke mit der Pfeiltaste dann soll aber der Eingabebereich gesperrt werden
        'z.B. speziell für Buchungsbereichselektion wichtig, da die Datensätze alle durchgegangen werden müssen
        'Hinweis: Wenn mit dem Alles-Button alle Datensätze angezeigt werden, dann müssen die Daten auch aktualisiert werden.
        '           (Die Buchungssätze werden erst am Ende aktualisiert - sobald mit Alles auch die Daten angezeigt werden, werden auch die Werte übernommen.

        Try

            Dim KeyListe As List(Of DatenbankSpalte) = New List(Of Basisklassen.DatenbankSpalte)

            ' Checkboxes are set by hand from the new current row. Comboboxes whose value is
            ' DBNull are reset.
            CheckboxenPerHandSetzen(bds)

            _Detail.ResetComboboxenFallsDBNull()

        Catch ex As Exception
            Globales.Fehlermeldung(ex, "DatenfensterMitDetail", "DatensatzWechsel")
        End Try
    End Sub


    Protected Sub CheckboxenPerHandSetzen(ByVal bds12 As BindingSource)
        Try
            Dim CB As DBCheckbox
            For Each CB In _Detail.CheckBoxen
                ' A checkbox without a column name is reported and skipped. Every other checkbox
                ' is still set.
                If CB.DBSpaltenName = "" Then
                    Globales.FehlermeldungIntern("Bei der Checkbox " & CB.Name & " wurde kein DBSpaltenName angegeben.", "DatenfensterMitDetail", "DatensatzWechsel")
                Else
                    Try
                        ' Only a value that equals "True" checks the box, and any other value
                        ' clears it. If reading or comparing the value throws, the checkbox keeps
                        ' its previous state.
                        If bds12.Current(CB.DBSpaltenName) = "True" Then
                            CB.CheckBox.Checked = True
                        Else
                            CB.CheckBox.Checked = False
                        End If
                    Catch ex As Exception
                    End Try
                End If
            Next
        Catch ex As Exception
            Globales.Fehlermeldung(ex, "DatenfensterMitDetail", "CheckboxenPerHandSetzen")
        End Try
    End Sub

#End Region

#Region "Button Click"


    ''' <summary>
    ''' Any change in the detail area switches to the changed state and ends the state of an
    ''' untouched first record.
    ''' </summary>
    Private Sub DatenfensterTabelleUndDetail_KeyUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Detail.DatenWurdenGeändert
        Try 'Eingabefelder auf Datenänderung prüfen
            'Falls Datenänderung ermittelt wurde, alle Buttons auf aktivieren setzen.

            _ErsterDatensatzUndNochKeinFeldBearbeitet = False

            ButtonsAnpassen(ButtonsStatus.DatenSatzGeändert)
            If Not IsNothing(AcceptButton) Then
                AcceptButton.NotifyDefault(True)
            End If
        Catch ex As Exception
            Globales.Fehlermeldung(ex, "DatenfensterMitDetail", "DatenfensterTabelleUndDetail_KeyUp")
        End Try
    End Sub


    Private Sub btnLöschen_Click(sender As Object, e As System.EventArgs) Handles btnLöschen.Click 'Delete Record
        Me.Cursor = Cursors.WaitCursor
        Try

            Dim Löschen As Boolean
            If LöschAbfragen() = False Then
                ' Leaving here still runs the Finally block, so the wait cursor is reset.
                Exit Sub
            End If
            ' The row is deleted in the database first and removed from the BindingSource only if
            ' that succeeded, so the list never drops a row that still exists.
            Löschen = DBDaten.DatensatzLöschen(bds.Current) 'Datensatz aus der DB - Einstellungsdatenbank löschen
            If Löschen = True Then
                bds.RemoveCurrent() 'Datensatz aus der BindingSource löschen, damit die Übersicht aktualisiert wird
                ' When the list is now empty, bds.Current has no row. The resulting exception is
                ' swallowed and AktuellerDatensatz keeps its old value.
                Try
                    DBDaten.AktuellerDatensatz = bds.Current.row
                Catch ex As Exception
                End Try
                RaiseEvent DatenSatzWurdeGelöscht(Me, e)
                MsgBox("Der Datensatz wurde gelöscht.", MsgBoxStyle.Information, "Hinweis")
                ' If the last row was deleted, a new entry with the initial values is started so
                ' the detail area always shows a record.
                If bds.Position = -1 Then
                    NeuerEintrag(_InitialWerte)
                    _ErsterDatensatzUndNochKeinFeldBearbeitet = True
                    Exit Sub
                End If
                ' This assumes that grid rows and BindingSource positions are in the same order.
                dgvDaten.Rows(bds.Position).Selected = True
            End If

        Catch ex As Exception
            Globales.Fehlermeldung(ex, "DatenfensterMitDetail", "btnLöschen_Click")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnVerwerfen_Click(sender As Object, e As System.EventArgs) Handles btnVerwerfen.Click 'Edits verwerfen wieder zur Ursprungsstellung
        Me.Cursor = Cursors.WaitCursor
        Try 'Wird im Rahmen der Sub ButtonsAnpassen auf Enabled =False gesetzt und mit TextChanged Event auf True gesetzt
            ' The mode is passed as the sender so handlers know whether a new record or an edited
            ' one is being discarded. This method does not reset the data itself.
            If _NeuerDatensatz = True Then
                RaiseEvent DatenSatzSollVerworfenWerden(Globales.EditModus.Neu, System.EventArgs.Empty) 'z.B.: Löschen eines Bildes auslösen nach Click auf Abbrechen
            Else
                RaiseEvent DatenSatzSollVerworfenWerden(Globales.EditModus.Ändern, System.EventArgs.Empty) 'z.B.: Löschen eines Bildes auslösen nach Click auf Abbrechen
            End If
            RaiseEvent ÄnderungenWurdenVerworfen(Me, System.EventArgs.Empty) 'Im Hauptformular sind nach Daten verworfen die Eingabefelder ggf. zu sperren

        Catch ex As Exception
            Globales.Fehlermeldung(ex, "DatenfensterMitDetail", "btnVerwerfen_Click")
            ' Only when discarding throws while a new record is the only row in the list is that
            ' row also deleted in the database.
            If (_NeuerDatensatz And bds.Count = 1) Then
                DBDaten.DatensatzLöschen(bds.Current)
            End If
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub


#End Region

#Region "Speichern"


    Public Function Speichern() As Boolean
        'Veränderte oder neue Daten an die Datenbank weitergeben
        'Der Tabellenname und die Keywerte müssen bekannt sein, diese können entweder übergeben werden oder im KeySchlüssel gefunden werden.
        'Am Ende wird die Sub ButtonAnpassen ausgeführt und die Buttons werden auf 'Nach Speichern' eingestellt.


        If Berechtigung = Berechtigung.Lesen Then Return True

        Me.Cursor = Cursors.WaitCursor


        'Damit beim binden Daten "geändert" nicht ausgelöst wird. Beim binden der Daten wird für jedes Feld der Key Up, SelectedIndex Changed etc. Event ausgelöst.
        If _NeuerDatensatz = True Then
            RaiseEvent DatenSatzSollGespeichertWerden(Globales.EditModus.Neu, System.EventArgs.Empty) 'Richtig auf True/False setzen, z.B. Checkbox Aktiv
        Else
            RaiseEvent DatenSatzSollGespeichertWerden(Globales.EditModus.Ändern, System.EventArgs.Empty) 'Richtig auf True/False setzen, z.B. Checkbox Aktiv
        End If


        'LfdNr- Spalte setzen
        If _NeuerDatensatz Then
            If _PrimärschlüsselEnthältLfdNrSpalte Then

                If LfdNrSpalteSetzen() = False Then
                    Me.Cursor = Cursors.Default
                    Return False
                End If
            End If
        End If

        ' The flag is True only while EndEdit runs. Code that reacts to the end of the edit can
        ' use it to tell a save apart from other edits.
        _WirdGespeichert = True  'Ohne die Zuweisung kommt es zu einem neuen Locking
        Try
            bds.EndEdit()
        Catch ex As Exception
            _WirdGespeichert = False
            Me.Cursor = Cursors.Default
            Globales.Fehlermeldung(ex, "DatenfensterMitDetail", "Speichern")
            Return False
        End Try
        _WirdGespeichert = False

        'Wenn es beim Validieren der Daten zu einem Fehler kommt, wird _DatensatzKannGespeichertWerden auf FALSE gesetzt
        'Bei der Validierung muss das von der Datenklasse (z.B. PlanungVM_Daten) eingestellt werden, DatenfensterMitDetail ist ein Réader der Datenklasse, hat keinen Einfluss
        If _DatensatzKannGespeichertWerden = False Then
            _DatensatzKannGespeichertWerden = True
            Me.Cursor = Cursors.Default
            Return False
        End If

        Dim NeuerDatensatzHinzugefügt As Boolean = False


        Try

            Dim PflichtfelderOK As Boolean
            PflichtfelderOK = PrüfePflichtfelder()  'Ist in der Klasse ein Pflichtfeld angegeben und wurde es nicht ausgefüllt, kommt es zum Error
            If PflichtfelderOK = False Then
                Me.Cursor = Cursors.Default
                Return False
            End If

            Dim CB As DBCheckbox
            ' Checkbox states are written into the current row by hand, except for checkboxes with
            ' ZweiteBindung set. Those are left to their own binding.
            For Each CB In _Detail.CheckBoxen
                If CB.CheckBox.Checked = True Then 'Bei Me.Datenwerte.Add(Me.Checkbox1.Name, True) muss der Name des Checkboxfeldes übergeben werden 
                    If CB.ZweiteBindung = False Then bds.Current(CB.DBSpaltenName) = True
                Else
                    If CB.ZweiteBindung = False Then bds.Current(CB.DBSpaltenName) = False
                End If
            Next

            If _NeuerDatensatz = True Then
                NeuerDatensatzHinzugefügt = DBDaten.DatensatzEinfügen(bds.Current, Nothing, False)
                ' On a successful insert, DatenSatzWurdeGespeichert is raised before
                ' DatenSatzWurdeEingefügt. The buttons are reset only after both handlers have
                ' run.
                If NeuerDatensatzHinzugefügt = True Then
                    RaiseEvent DatenSatzWurdeGespeichert(Me, System.EventArgs.Empty)
                    RaiseEvent DatenSatzWurdeEingefügt(Me, System.EventArgs.Empty)
                    Me.ButtonsAnpassen(ButtonsStatus.Grundstellung)
                    Speichern = True
                Else
                    Me.Cursor = Cursors.Default
                    Return False
                End If

            Else
                Dim DatensatzGeändert As Boolean
                DatensatzGeändert = DBDaten.DatensatzAktualisieren(bds.Current) 'Wenn Neuer Datensatz dann Insert else Update
                ' Buttons return to Grundstellung only when the update succeeded. The result of
                ' the function is the update result.
                If DatensatzGeändert Then
                    RaiseEvent DatenSatzWurdeGespeichert(Me, System.EventArgs.Empty)
                    RaiseEvent DatenSatzWurdeAktualisiert(Me, System.EventArgs.Empty)
                    Me.ButtonsAnpassen(ButtonsStatus.Grundstellung)
                End If
                Speichern = DatensatzGeändert
            End If
            ' This is reached only after a successful insert or after any update attempt. A failed
            ' insert returns earlier, so the record stays new and can be saved again.
            _NeuerDatensatz = False

        Catch ex As Exception
            Globales.Fehlermeldung(ex, "DatenfensterMitDetail", "Speichern")
            Return False
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Returns False when an exception occurs, because the function then ends without an explicit
    ''' return value. Speichern then stops before EndEdit and before anything is inserted.
    ''' </summary>
    Private Function LfdNrSpalteSetzen() As Boolean
        'Die Anfrage aufgrund von INSERT kann ja auch bei Start des Programms erfolgen und somit kann ein Wert doppelt vergeben werden
        'Daher wird bei einem neuen Datensatz kurz vor Einfügen die Abfrage mit MAX() ausgeführt und auf den Wert 1 addiert (Oder im Code von Testat 0,1 erhöht)
        Try

            Dim pair As DatenbankSpalte
            ' The other key values are copied from the current row into _LfdNrAndreKeys so that
            ' the maximum is taken only within the group the new row belongs to.
            For Each pair In _LfdNrAndreKeys.KeyCollection
                pair.Wert = bds.Current(pair.Name)
            Next
            ' The new number is the largest existing value of _LfdNrSpalte among rows that share
            ' the other key values, plus one. For example, if numbers 1, 2 and 5 exist for the
            ' same other keys, the new row gets 6. If no such row exists, the result depends on
            ' what DBDaten.Maximum returns.
            bds.Current(_LfdNrSpalte) = DBDaten.Maximum(_LfdNrSpalte, _LfdNrAndreKeys, False) + 1

            Return True 'Dabei kann es zu keinem Fehler kommen


        Catch ex As Exception
            Globales.Fehlermeldung(ex, "DatenFensterMitDetail", "LfdNrSpalteSetzen")
        End Try

    End Function

    Protected Sub NeuerEintrag(ByVal InitWerte As List(Of DatenbankSpalte))
        'Validierung ist hier nicht nötig, da ja jeder die Taste drücken kann
        'Daher sollte egal was man in der Suchmaske eingibt (Text, Datum etc) es zu keinem Absturz kommen
        'Warnung bzw. Fehlermeldung soll im Formular sein und nicht in der Datenbank
        Dim o As Object

        Try
            ' The sort is cleared before AddNew so the new row is not moved by sorting while its
            ' values are filled in.
            bds.Sort = ""
            o = bds.AddNew() 'aus irgendeinem Grunde wird hier eine leere Zeile versucht in das Binding Source zu übertragen - es kommt zu einem Access-Error
            'Vergleiche http://www.wiki.sybaseforum.org/pages/viewpage.action?pageId=4948097
            If bds.Position = -1 Then
                bds.CurrencyManager.Refresh()
            End If

            _Detail.ResetComboboxen(InitWerte)
            _Detail.ResetCheckBoxen()

            ' A Nothing entry stops the loop at once. Later initial values are not set,
            ' _NeuerDatensatz stays unchanged and the buttons are not switched. A single unknown
            ' column name is reported, and the loop continues with the next value.
            For Each DBS As DatenbankSpalte In InitWerte
                If IsNothing(DBS) Then
                    MsgBox("Klasse DatenFensterMitDetail / NeuerEintrag - Interner Fehler: Leerer Init-Wert (Nothing)", MsgBoxStyle.Critical)
                    Exit Sub
                Else
                    Try
                        bds.Current(DBS.Name) = DBS.Wert
                    Catch ex As System.IndexOutOfRangeException
                        Globales.Fehlermeldung(ex, "DatenFensterMitDetail", "NeuerEintrag")
                    Catch ex As Exception
                        Globales.Fehlermeldung(ex, "DatenFensterMitDetail", "NeuerEintrag")
                    End Try
                End If
            Next
            _Detail.CursorAufErstesTextFeld()

            ' The row is marked as new only after all initial values are written. Filling in those
            ' values must not count as a change by the user.
            _NeuerDatensatz = True
            ButtonsAnpassen(ButtonsStatus.NeuerDatensatz)
            RaiseEvent NeueDatenZeile(Me, System.EventArgs.Empty) 'der Hintergrund ist ja 'neu' und hat daher noch nichts geändert
        Catch ex As Exception
            Globales.Fehlermeldung(ex, "DatenFensterMitDetail", "NeuerEintrag")
            ButtonsAnpassen(ButtonsStatus.Fehler)
        End Try
    End Sub

#End Region

#Region "Pflichtfelder prüfen"

    'Es werden die in der Klasse angegebenen Felder mit dem ControlText auf leer geprüft
    Protected Function PrüfePflichtfelder() As Boolean

        Try
            Dim Feldname As String = ""
            Feldname = _Detail.CheckPflichtfelder  'enthält Hinweis, falls Fehler ausgelöst wurde
            ' An empty result means all required fields are filled. A comma means more than one
            ' field is missing, which selects the plural message. On an exception the function
            ' returns False.
            If Feldname <> "" Then  'Fur einheitliche Fehlermeldungsausgabe

                If Feldname.Contains(",") Then
                    MsgBox("Es wurden nicht alle Pflichtfelder ausgefüllt. Die Felder " & Feldname & " müssen ausgefüllt werden." & Chr(13) & Chr(10) & _
                           "Der Datensatz kann nicht gespeichert werden.", MsgBoxStyle.Exclamation, "Pflichtfelder")
                Else
                    MsgBox("Es wurden nicht alle Pflichtfelder ausgefüllt. Das Feld " & Feldname & " muss ausgefüllt werden." & Chr(13) & Chr(10) & _
                           "Der Datensatz kann nicht gespeichert werden.", MsgBoxStyle.Exclamation, "Pflichtfelder")
                End If
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Globales.Fehlermeldung(ex, "DatenfensterMitDetail", "PrüfePflichtfelder")
        End Try

    End Function


#End Region

    Public Sub DetailBereichErsetzen(ByRef NeuerDetailbereich As Detailbereich)
        ' Because _Detail is declared WithEvents, assigning it moves the DatenWurdenGeändert
        ' handler to the new detail area. The cast throws if the object is not a
        ' DetailbereichMitInfoBereich.
        _Detail = CType(NeuerDetailbereich, DetailbereichMitInfoBereich) 'Manchmal befinden sich die Buttons oder gewissen andren Felder in der Toolbar und liegen nicht mehr auf dem Detailbereich.
    End Sub
#Region "Berechtigung prüfen"


    Protected Overridable Sub BerechtigungPrüfen()
        Try
            ' Every right below Alles is treated as read-only.
            If _Berechtigung <> Globales.Berechtigung.Alles Then

                _Detail.Disablen()
                _Detail.lblDetail.Text = "Hinweis: Sie haben nicht die Berechtigung, diese Daten zu ändern."

                ButtonsAnpassen(ButtonsStatus.NurLeseBerechtigung)
            End If
        Catch ex As Exception
            Globales.Fehlermeldung(ex, "DatenfensterMitDetail", "BerechtigungPrüfen")
        End Try

    End Sub

#End Region

    Private _AktiveHintergrundFarbe As System.Drawing.Color

    Private Sub DatenfensterMitDetail_Deactivate(sender As Object, e As System.EventArgs) Handles MyBase.Deactivate

        ' The form's background colour is stored on deactivation and given to the detail area
        ' again on activation.
        _AktiveHintergrundFarbe = BackColor
        Me.Detail.BackColor = Color.LightGray

    End Sub

    Private Sub DatenfensterMitDetail_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        Me.Detail.BackColor = _AktiveHintergrundFarbe

    End Sub

#Region "Binding Source und DB werden über Klassen gekoppelt"


    Private _DetailEnabled As Boolean    '5.0.2.3 Hinzugefügt  Und danach auch gleich mehrfach eingesetzt da ansonsten ein Error geworfen  Hintergrund wohl  Wenn geFilternPlus wird und das Datum dann geändert wird, dann gibt es einen Fehler


#End Region

#Region "FilternPlus"
    Private _DiesenHinweisNichtMehranzeigen As Boolean = False


    Private Sub btnFilternPlus_Click(sender As Object, e As EventArgs) Handles btnFilternPlus.Click
        ' The search mode is started only while the button shows "FilternPlus".
        If Me.btnFilternPlus.Text = "FilternPlus" Then
            FilternPlus()
        End If
    End Sub


    Private Sub FilternPlus()
        Try

            ' The hint is shown until the user confirms it with OK once. After that it is no
            ' longer shown for this window instance.
            If _DiesenHinweisNichtMehranzeigen = False Then
                If Globales.InfoMeldung("Bitte geben Sie in den einzelnen Textfeldern Suchbegriffe oder Wortbestandteile ein." & Chr(13) & Chr(10) & _
                "Klicken Sie anschließend in der Fußleiste auf 'Filterung durchführen'." & Chr(13) & Chr(10) & _
                Chr(13) & Chr(10) & _
                "Es werden diejenigen Datensätze angezeigt, die allen Suchkriterien entsprechen." & Chr(13) & Chr(10) & _
                "(Sie befinden sich dann wieder im normalen Eingabe-Modus).", True) = Windows.Forms.DialogResult.OK Then

                    _DiesenHinweisNichtMehranzeigen = True
                End If
            End If


            ' The search values are typed into the record that clicking btnNeu opens.
            If _Berechtigung = Berechtigung.Lesen Then
                btnNeu.Enabled = True
            End If
            btnNeu.PerformClick()

            ' Users with read-only rights get the detail area enabled only for entering search
            ' values. It is disabled again when the search is cancelled or carried out.
            If _Berechtigung = Berechtigung.Lesen Then
                _Detail.EnablenFürFilternPlus()
            End If

            btnFiltern.Visible = False
            btnFilternPlus.Visible = False

            ' All values are cleared so that values from the last record do not become search
            ' criteria. Controls whose type name contains "Symbol" and lookup buttons are disabled
            ' while searching.
            For Each ctrl As DBSteuerelement In _Detail.DBSteuerelemente
                ctrl.Wert = ""
                Try
                    If ctrl.GetType.ToString.Contains("Symbol") Then
                        ctrl.Enabled = False
                    End If

                Catch ex As Exception

                End Try

                Try
                    ' The exact type name is compared, so classes derived from DBComboboxLookup
                    ' are not matched here.
                    If ctrl.GetType.ToString = "Basisklassen.DBComboboxLookup" Then
                        Dim cb As DBComboboxLookup
                        cb = CType(ctrl, DBComboboxLookup)
                        cb.btnLookup.Enabled = False
                    End If

                Catch ex As Exception

                End Try

            Next

            ButtonsAnpassen(ButtonsStatus.Suchen)
        Catch ex As Exception
            Globales.Fehlermeldung(ex, "DatenfensterMitDetail", "FilternPlus")
        End Try
    End Sub

#End Region


#Region "FilternPlusAbbrechen"
    Private Sub FilternPlusAbbrechen(ByVal sender As Object, ByVal e As EventArgs) Handles btnFilternAbbrechen.Click

        ' The search row is discarded first. Only then are the buttons and controls restored.
        btnVerwerfen.PerformClick()
        ButtonsAnpassen(ButtonsStatus.SuchenBeenden)

        For Each ctrl As DBSteuerelement In _Detail.DBSteuerelemente
            Try
                If ctrl.GetType.ToString.Contains("Symbol") Then
                    ctrl.Enabled = True
                End If

            Catch ex As Exception

            End Try

            Try
                If ctrl.GetType.ToString = "Basisklassen.DBComboboxLookup" Then
                    Dim cb As DBComboboxLookup
                    cb = CType(ctrl, DBComboboxLookup)
                    cb.btnLookup.Enabled = True
                End If

            Catch ex As Exception

            End Try

        Next
        If _Berechtigung = Berechtigung.Lesen Then
            _Detail.Disablen()
        End If
    End Sub
#End Region

#Region "Filternplus durchführen"
    Private Sub FilternPlusDurchführen(ByVal sender As Object, ByVal e As EventArgs) Handles btnFilternStarten.Click

        Try
            btnFiltern.Visible = True
            btnFilternPlus.Visible = True

            FilterText.Text = ""

            For Each ctrl As DBSteuerelement In _Detail.DBSteuerelemente
                ' Only fields with a value become criteria, and they are joined with AND. All
                ' criteria therefore have to match.
                If ctrl.Wert <> "" Then
                    If FilterText.Text <> "" Then
                        FilterText.Text = FilterText.Text & " AND "
                    End If

                    ' Combobox columns are filtered by the column name prefixed with the lookup
                    ' table name and an underscore. Single quotes are doubled, so O'Neil becomes
                    ' like '*O''Neil*'.
                    If ctrl.GetType.ToString = "Basisklassen.DBComboboxLookup" Then
                        Dim cb As DBComboboxLookup
                        cb = CType(ctrl, DBComboboxLookup)
                        FilterText.Text = FilterText.Text & cb.LookupTabelle.TabellenName & "_" & ctrl.DBSpaltenName & " like '*" & Replace(ctrl.Wert, "'", "''") & "*'"

                    Else

                        'Es wird nach INT, möglicherweise noch andren Datentypen eine andre Ersetzung der Werte mittels 'l:=Replace(l,".","")' benötigt
                        'Bei Datum wurde ich das Datenfeld so umwandeln. Also 30-10-2012 so lassen und bei letztem Punkt müsste es so heissen. = C , aber so funktionierts nicht.

                        Try
                            ' The type comes from the value in the current row, not from the
                            ' column definition. Only integer values are compared with "=" and
                            ' without quotes. All other values use like with wildcards on both
                            ' sides.
                            If bds.Current(ctrl.DBSpaltenName).GetType.ToString.StartsWith("System.Int") Then
                                FilterText.Text = FilterText.Text & ctrl.DBSpaltenName & " = " & ctrl.Wert
                            Else
                                FilterText.Text = FilterText.Text & ctrl.DBSpaltenName & " like '*" & Replace(ctrl.Wert, "'", "''") & "*'"
                            End If

                        Catch ex As Exception

                        End Try

                    End If

                End If

            Next

            ' The search row that was typed into is discarded before the filter is applied, so it
            ' never reaches the database.
            btnVerwerfen.PerformClick() 'wird ausgewertet, dass es sich um filtern handelt und daher nicht um verwerfen eines Datensatzes
            'es wird die aktuelle Treiber-Instanz gefiltert. 

            If FilterText.Text <> "" Then
                DatenFiltern(FilterText.Text)
                dgvDaten.Sort(dgvDaten.Columns(SichtbareSpalten(0).DBSpaltenName), System.ComponentModel.ListSortDirection.Ascending)

            Else
                ' With no criteria, "1=1" matches every row, which removes any earlier
                ' restriction.
                DatenFiltern("1=1") 'wenn diese Abfrage OK ist, alle Datensätze anzeigen
            End If

            dgvDaten.Sort(dgvDaten.Columns(SichtbareSpalten(0).DBSpaltenName), System.ComponentModel.ListSortDirection.Ascending)


            ' The first record is selected after filtering and sorting. The sort uses the first
            ' visible column, ascending.
            bds.MoveFirst() ' Wenn nicht zum ersten Datensatz gesprungen wird, dann wird textchanged ausgelöst und die Love-Daten sind andere
            btnFiltern.Text = "Filterung aufheben"

            For Each ctrl As DBSteuerelement In _Detail.DBSteuerelemente
                Try
                    If ctrl.GetType.ToString.Contains("Symbol") Then
                        ctrl.Enabled = True
                    End If

                Catch ex As Exception

                End Try

                Try
                    If ctrl.GetType.ToString = "Basisklassen.DBComboboxLookup" Then
                        Dim cb As DBComboboxLookup
                        cb = CType(ctrl, DBComboboxLookup)
                        cb.btnLookup.Enabled = True
                    End If

                Catch ex As Exception

                End Try

            Next

            ButtonsAnpassen(ButtonsStatus.SuchenBeenden)
            If _Berechtigung = Berechtigung.Lesen Then
                _Detail.Disablen()
            End If
        Catch ex As Exception
            Globales.Fehlermeldung(ex, "DatenfensterMitDetail", "FilternPlusDurchführen")
        End Try

    End Sub
#End Region


End Class
