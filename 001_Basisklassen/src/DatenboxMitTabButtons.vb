' A user control that shows a child table in a grid (Datenbox) with three toolbar buttons for
' adding, editing and removing rows, kept in step with a detail window held in Datenblatt. A
' caller picks the table with TabelleFestlegen or TabelleFestlegenUndLaden, and TabelleLaden then
' filters the grid by key values. TabelleEnablen sets which buttons work from Datenblatt's
' permission and the row count. Each button first calls SpeichernPrüfen so that pending edits in
' Datenblatt are saved or the action is dropped, then raises an event for the host. Events from
' Datenblatt reload or empty the grid, so Datenblatt must be assigned before loading.
Option Explicit On
Option Compare Binary
Imports System
Imports System.Data
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing

Public Class DatenboxMitTabButtons
    ''' <summary>
    ''' The host does the actual work in handlers for these events; DatensatzEditieren carries the
    ''' key values of the grid's current row.
    ''' </summary>
    Public Event DatensatzEditieren(ByVal sender As Object, ByVal Keywerte As KeyWerte)
    Public Event NeuerDatensatz(ByVal sender As Object, ByVal e As EventArgs)
    Public Event DatensatzLöschen(ByVal sender As Object, ByVal e As EventArgs)
    Public Event DatensatzWurdeGewechselt(ByVal sender As Object, ByVal e As EventArgs)
    Public Event BereichWurdeNeuGeladen(ByVal sender As Object, ByVal e As EventArgs)

    Public WithEvents btnTabEdit As TsButton
    Public WithEvents btnTabNeu As TsButton
    Public WithEvents btnTabLöschen As TsButton

    ''' <summary>
    ''' Datenblatt must be assigned from outside, because TabelleEnablen and SpeichernPrüfen read it
    ''' directly and its events drive every reload.
    ''' </summary>
    Public WithEvents Datenblatt As DatenfensterMitDetail

    Public WriteOnly Property Überschrift() As String
        Set(ByVal value As String)
            lblÜberschrift.Text = value
        End Set
    End Property
    Public ReadOnly Property DBDaten() As DatenbankDaten
        Get
            Return Datenbox.DBDaten
        End Get
    End Property

    Sub New()
        InitializeComponent()
        ' The buttons are created after InitializeComponent because tsleiste only exists then.
        ' vbLf splits each caption over two lines, which is why the font is small and the width is
        ' fixed at 68. Errors are reported rather than thrown, so the control is still built even
        ' if a button is missing.
        Try
            btnTabNeu = New TsButton("Hinzu-" & vbLf & "fügen", "button_hinzufuegen_4.png", _
              "Neuer Eintrag", tsleiste, 5, -1)
            btnTabEdit = New TsButton("Bear-" & vbLf & "beiten", "button_bearbeiten_4.png", _
            "aktuellen Eintrag bearbeiten", tsleiste, 5, -1)
            btnTabLöschen = New TsButton("Ent-" & vbLf & "fernen", "button_loeschen_4.png", _
           "aktuellen Eintrag löschen", tsleiste, 5, -1)
            btnTabEdit.Font = New Font("Tahoma", 6.75!, FontStyle.Regular)
            btnTabNeu.Font = New Font("Tahoma", 6.75!, FontStyle.Regular)
            btnTabLöschen.Font = New Font("Tahoma", 6.75!, FontStyle.Regular)
            btnTabNeu.Width = 68
            btnTabEdit.Width = 68
            btnTabLöschen.Width = 68
            btnTabNeu.BackgroundImageLayout = ImageLayout.Stretch
            btnTabEdit.BackgroundImageLayout = ImageLayout.Stretch
            btnTabLöschen.BackgroundImageLayout = ImageLayout.Stretch
        Catch ex As System.Exception
            Globales.Fehlermeldung(ex, "DatenboxMitTabButtons", "New")
        End Try

    End Sub

   
    Sub SpalteHinzufügen(ByVal DBSpaltenName As String, ByVal SpaltenÜberschrift As String, _
                         Optional ByVal Breite As Integer = 100)
        ' Each column is added as a TextBox column with a default width of 100.
        Datenbox.GridSpalten.Add(DBSpaltenName, SpaltenÜberschrift, Breite, True, "TextBox")
    End Sub

    ''' <summary>
    ''' Only replaces DBDaten and does not bind or show anything, so TabelleLaden must follow.
    ''' Without a dataset, a new one is built from the table name.
    ''' </summary>
    Sub TabelleFestlegen(ByVal TabellenName As String, Optional ByVal BestehendesDataset As DataSet = Nothing)
        If IsNothing(BestehendesDataset) Then
            Datenbox.DBDaten = New DatenbankDaten(TabellenName)
        Else
            Datenbox.DBDaten = New DatenbankDaten(BestehendesDataset, TabellenName, False)
        End If
    End Sub

    ''' <summary>
    ''' This overload does the same and also attaches a lookup table named by LookupTabelleName.
    ''' </summary>
    Sub TabelleFestlegen(ByVal TabellenName As String, ByVal LookupTabelleName As String, Optional ByVal BestehendesDataset As DataSet = Nothing)
        If IsNothing(BestehendesDataset) Then
            Datenbox.DBDaten = New DatenbankDaten(TabellenName, New LookupTable(LookupTabelleName), False)
        Else
            Datenbox.DBDaten = New DatenbankDaten(BestehendesDataset, TabellenName, New LookupTable(LookupTabelleName), False)
        End If
    End Sub

    Sub TabelleFestlegenUndLaden(ByVal TabellenName As String, ByVal KeyWerte As KeyWerte, _
                                 Optional ByVal LookupTabelleName As String = "", Optional ByVal BestehendesDataset As DataSet = Nothing)
        ' Builds DBDaten already filtered by KeyWerte, then binds, shows and enables in one step.
        ' When both a dataset and a lookup name are given, only a not-implemented message appears,
        ' and binding goes on with the previous DBDaten.
        Try
            If IsNothing(BestehendesDataset) Then
                If LookupTabelleName = "" Then
                    Datenbox.DBDaten = New DatenbankDaten(TabellenName, KeyWerte, "")
                Else
                    Datenbox.DBDaten = New DatenbankDaten(TabellenName, LookupTabelleName, KeyWerte, "")
                End If
            Else
                If LookupTabelleName = "" Then
                    Datenbox.DBDaten = New DatenbankDaten(BestehendesDataset, TabellenName, KeyWerte, "")
                Else
                    Globales.FehlermeldungNochNichtImpelementiert("DatenboxMitTabButtons", "TabelleFestlegenUndLaden")
                End If
            End If

            Datenbox.DatenBinden()
            Datenbox.Anzeigen()
            TabelleEnablen()
            ' An unassigned Datenblatt is reported as an internal message instead of an exception.
            If IsNothing(Datenblatt) Then
                Globales.FehlermeldungIntern("Die Variable Datenblatt muss zugeordnet werden," & vbCrLf & _
                    "z.B. in 'DatenfensterUndSichtbareSpaltenBestimmen'", "DatenboxMitTabButtons", "")
            End If
        Catch ex As System.Exception
            Globales.Fehlermeldung(ex, "DatenboxMitTabButtons", "TabelleLaden")
        End Try

    End Sub

    Sub SpaltenSkalieren()
        Datenbox.GridSpalten.Skalieren()
    End Sub

    Sub TabelleLaden(ByVal KeyWerte As KeyWerte)
        Try
            ' Sets every key column to this grid's table name so the where condition refers to the
            ' child table. The caller's KeyWerte object is changed in place.
            For Each hk As DatenbankSpalte In KeyWerte.KeyCollection
                With hk
                    .TabellenName = DBDaten.TabellenName
                End With
            Next
            Datenbox.DBDaten.SetWhereBedingung(KeyWerte, "")
            Datenbox.DatenBinden()
            Datenbox.Anzeigen()
            TabelleEnablen()
            If IsNothing(Datenblatt) Then
                Globales.FehlermeldungIntern("Die Variable Datenblatt muss zugeordnet werden," & vbCrLf & _
                    "z.B. in 'DatenfensterUndSichtbareSpaltenBestimmen'", "DatenboxMitTabButtons", "")
            End If
        Catch ex As System.Exception
            Globales.Fehlermeldung(ex, "DatenboxMitTabButtons", "TabelleLaden")
        End Try

    End Sub
    ''' <summary>
    ''' New needs full permission, Edit needs at least one row, and Delete needs both. For example,
    ''' with a permission other than Alles and 3 rows, only Edit is enabled. With 0 rows, Edit and
    ''' Delete are disabled whatever the permission.
    ''' </summary>
    Public Sub TabelleEnablen()
        Try
            Datenbox.Enabled = True
            If Datenblatt.Berechtigung = Globales.Berechtigung.Alles Then

                btnTabNeu.Enabled = True
            Else
                btnTabNeu.Enabled = False
            End If
            If Datenbox.DBDaten.AnzahlDatensätze > 0 Then
                btnTabEdit.Enabled = True
                If Datenblatt.Berechtigung = Globales.Berechtigung.Alles Then
                    btnTabLöschen.Enabled = True
                Else
                    btnTabLöschen.Enabled = False
                End If
            Else
                btnTabEdit.Enabled = False
                btnTabLöschen.Enabled = False
            End If
        Catch ex As System.Exception
            Globales.Fehlermeldung(ex, "DatenboxMitTabButtons", "TabelleEnablen")
        End Try
    End Sub

    Private Sub AbschnitteLesen(ByVal Keywerte As KeyWerte)
        TabelleLaden(Keywerte)
        TabelleEnablen()

    End Sub

    ''' <summary>
    ''' Returns True if there is no save button, if it is disabled (no pending changes), or if the
    ''' user agrees and Datenblatt.Speichern succeeds. Returns False if the user declines or the
    ''' save fails. After a caught exception it returns the default False, so the action is dropped.
    ''' </summary>
    Private Function SpeichernPrüfen() As Boolean
       

        Try
            If IsNothing(Datenblatt.btnSpeichern) Then
                SpeichernPrüfen = True
                Exit Function
            End If

            If Datenblatt.btnSpeichern.Enabled = True Then
                If MsgBox("Die Änderungen (oder Neueingaben) müssen zuerst gespeichert werden. Möchten Sie das?", _
                    vbQuestion + vbYesNo) = vbYes Then
                    If Datenblatt.Speichern() Then
                        SpeichernPrüfen = True
                        Exit Function
                    Else
                        SpeichernPrüfen = False
                        Exit Function
                    End If
                Else
                    SpeichernPrüfen = False
                    Exit Function
                End If
            Else
                SpeichernPrüfen = True
            End If
        Catch ex As System.Exception
            Globales.Fehlermeldung(ex, "DatenboxMitTabButtons", "SpeichernPrüfen")
        End Try
    End Function

    Private Sub btnTabNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTabNeu.Click
        Try
            ' After the host has handled NeuerDatensatz, the grid is reloaded with Datenblatt's
            ' current keys so that the new row appears.
            If SpeichernPrüfen() Then
                RaiseEvent NeuerDatensatz(sender, e)
                TabelleLaden(_Datenblatt.AktuelleKeywerte)
                TabelleEnablen()
                RaiseEvent BereichWurdeNeuGeladen(sender, e)
            End If
        Catch ex As System.Exception
            Globales.Fehlermeldung(ex, "DatenboxMitTabButtons", "btnNeu_Click")
        End Try

    End Sub

    Private Sub Datenbox_DatensatzWurdeGewechselt() Handles Datenbox.DatensatzWurdeGewechselt
        RaiseEvent DatensatzWurdeGewechselt(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Also runs on a double click in the grid. The early exit on an empty grid avoids reading key
    ''' values from a row that does not exist.
    ''' </summary>
    Private Sub btnTabEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTabEdit.Click, Datenbox.DoubleClick
        Try
            If Datenbox.RowCount = 0 Then Exit Sub
            If SpeichernPrüfen() Then
                RaiseEvent DatensatzEditieren(sender, Datenbox.AktuelleKeywerte)
                Datenbox.Aktualisieren()
                RaiseEvent BereichWurdeNeuGeladen(sender, e)
            End If

        Catch ex As System.Exception
            Globales.Fehlermeldung(ex, "DatenboxMitTabButtons", "Datenbox_DoubleClick")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnTabLöschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTabLöschen.Click
        ' The event is raised before the grid deletes its row, so handlers still see the current
        ' record.
        If SpeichernPrüfen() Then
            RaiseEvent DatensatzLöschen(sender, e)
            Datenbox.AktuellenDatensatzLöschen()
            Datenbox.Aktualisieren()
            TabelleEnablen()
        End If
    End Sub

    ''' <summary>
    ''' Handles delete, discard and save from Datenblatt. The sender is read late-bound through its
    ''' dbdaten member. The reload is skipped when the current record is deleted or detached,
    ''' because its key values can no longer be read.
    ''' </summary>
    Private Sub DatenSatzWurdeGespeichert(ByVal sender As Object, ByVal e As EventArgs) Handles _
              Datenblatt.DatenSatzWurdeGelöscht, Datenblatt.ÄnderungenWurdenVerworfen, Datenblatt.DatenSatzWurdeGespeichert
        Try
            Dim dbdaten1 As DatenbankDaten = CType(sender.dbdaten, DatenbankDaten)

            If Not dbdaten1.AktuellerDatensatz.RowState = DataRowState.Deleted And _
            Not dbdaten1.AktuellerDatensatz.RowState = DataRowState.Detached Then
                'Datenbox mit den richtigen Abschnittswerten füllen
                AbschnitteLesen(Datenblatt.AktuelleKeywerte)
            End If
        Catch ex As System.Exception
            Globales.Fehlermeldung(ex, "DatenboxMitTabButtons", "DatenSatzWurdeGespeichert")
        End Try

    End Sub

    ''' <summary>
    ''' The grid is refilled only when the detail window has at least one record. Otherwise the grid
    ''' keeps its old contents.
    ''' </summary>
    Private Sub DatenSatzWechsel(ByVal DBDaten As DatenbankDaten) Handles Datenblatt.DatenSatzWurdeGewechselt
        If DBDaten.AnzahlDatensätze > 0 Then
            'Datenbox mit den richtigen Abschnittswerten füllen
            AbschnitteLesen(Datenblatt.AktuelleKeywerte)
        End If
    End Sub

    Private Sub NeueDatenzeile(ByVal sender As Object, ByVal e As EventArgs) Handles Datenblatt.NeueDatenZeile
        TabelleEnablen()
        ' The condition 1=2 is never true, so the grid is emptied: a new parent row has no child
        ' rows yet.
        Datenbox.DBDaten.SetWhereBedingung("1=2", "")
        Datenbox.DatenBinden()
        Datenbox.Anzeigen()

    End Sub

    ''' <summary>
    ''' DatenSatzWurdeGespeichert is also handled by DatenSatzWurdeGespeichert above, so a save runs
    ''' both handlers and TabelleEnablen can run twice.
    ''' </summary>
    Private Sub DatensatzGespeichert(ByVal sender As Object, ByVal e As EventArgs) Handles Datenblatt.DatenSatzWurdeGespeichert
        TabelleEnablen()
    End Sub

End Class
