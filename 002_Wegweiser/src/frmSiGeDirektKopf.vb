' A form that shows and edits one header record from the "sigeall" view, chosen by the ID passed
' to the constructor. The load handler fills the editor combo from "sigeplall" rows, then copies
' the record's site and client columns into the text boxes. Speichern writes all boxes back to
' that same record. It runs when the combo selection changes, when the form closes, and at the end
' of Baustelleangeben, which first copies a "bstall" row into the boxes. The load handler must run
' first, because it creates the loDBDaten object that Speichern uses.
Imports lorreVel

Public Class frmSiGeDirektKopf
    'übergebene Variablen
    Dim loID As Integer
    ''' <summary>
    ''' Rights value from the caller; the value 1 disables every control after loading.
    ''' </summary>
    Dim lRechte As Int32 = -1 'iRechte
    ''' <summary>
    ''' Border width scaled to the UI; for example, UiScale 1.5 gives CInt(1.5) = 2.
    ''' </summary>
    Dim iRand As Integer = CInt(1 * DatabaseUpdater.UiScale)
    ''' <summary>
    ''' Evaluated as a field initializer, before InitializeComponent, so it uses the form's width
    ''' before the designer sizes it.
    ''' </summary>
    Dim zweite As Integer = CInt(Me.Width / 3)
    ''' <summary>
    ''' Created in the load handler and reused by Speichern, which re-queries it before writing.
    ''' </summary>
    Dim loDBDaten As DBDaten
    ''' <summary>
    ''' True while the form is filling its controls, so that change events fired during filling do
    ''' not save.
    ''' </summary>
    Dim lblnNurlesen As Boolean = False

    ''' <summary>
    ''' Stores the record ID and rights; no data is read until the form loads.
    ''' </summary>
    Public Sub New(ByVal Id As Integer, ByVal iRechte As Int32)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        loID = Id
        lRechte = iRechte


    End Sub

    Private Sub frmSiGeDirektstart_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Set before the combo is filled; otherwise SelectedIndexChanged could call Speichern
            ' before loDBDaten exists.
            lblnNurlesen = True
            Dim sAdress As String
            Dim oDb As DBDaten = New DBDaten(AppGlobals.FDB)
            Dim bOK As Boolean = oDb.HoleDaten("sigeplall where ID = " & 1 & " and DELETED = 0", True, False)

            ' The empty first entry lets no editor be chosen.
            BearbeiterCombo.Items.Add("")
            If oDb.AnzahlZeilen > 0 Then
                Dim row As DataRow
                For Each row In oDb.Tabelle.Rows
                    sAdress = Nothing
                    Dim nam As String = Nothing
                    ' If a column is missing, the value stays Nothing instead of aborting the
                    ' whole load.
                    Try
                        sAdress = row("TAID").ToString
                    Catch
                    End Try
                    Try
                        nam = row("M_ORT").ToString
                    Catch
                    End Try
                    ' VB treats Nothing and "" as equal here, so an empty location is left off;
                    ' for example, "12" and "Bonn" give "12/Bonn", and "12" and "" give "12".
                    If nam <> Nothing Then
                        sAdress = sAdress & "/" & nam
                    End If

                    BearbeiterCombo.Items.Add(sAdress)
                Next
            End If

            loDBDaten = New DBDaten(AppGlobals.FDB)
            loDBDaten.HoleDaten("sigeall where ID = " & loID, True, False)
            ' The boxes are filled only when exactly one row matches; otherwise they stay empty.
            If loDBDaten.AnzahlZeilen = 1 Then
                ' A null editor falls back to the global editor value.
                If loDBDaten.Tabelle.Rows(0)("bearb") IsNot DBNull.Value Then
                    BearbeiterCombo.Text = loDBDaten.Tabelle.Rows(0)("bearb").ToString
                Else
                    BearbeiterCombo.Text = HoleglobalenBearbeiter(AppGlobals.FDB)
                End If
                With loDBDaten.Tabelle.Rows(0)
                    BaustelleNameBox.Text = .Item("bstname").ToString
                    BaustelleStrasseBox.Text = .Item("bstsplatz").ToString
                    BaustellePlzBox.Text = .Item("bstplz").ToString
                    BaustelleOrtBox.Text = .Item("bstort").ToString
                    BauherrNameBox.Text = .Item("bhname").ToString
                    BauherrStrasseBox.Text = .Item("bhSplatz").ToString
                    BauherrPlzBox.Text = .Item("bhplz").ToString
                    BauherrOrtBox.Text = .Item("bhort").ToString
                End With
            End If

            If lRechte = 1 Then
                AppGlobals.SetControlsEnabled(Me.Controls, False)
            End If
            ' Not reached if an exception occurs, so the flag then stays True and combo changes
            ' stop saving.
            lblnNurlesen = False
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies a site row into the boxes, saves at once, and relabels the two name fields depending
    ''' on whether a row was found.
    ''' </summary>
    Public Sub Baustelleangeben(ByVal BstID As Integer)
        Try
            If BstID > 0 Then
                Dim oDb As DBDaten = New DBDaten(AppGlobals.FDB)
                Dim bOK As Boolean = oDb.HoleDaten("bstall where bstID = " & BstID.ToString, True, False)
                If oDb.AnzahlZeilen = 1 Then
                    BaustelleNameBox.Text = oDb.Tabelle.Rows(0)("bstname").ToString
                    If oDb.Tabelle.Rows(0)("bstsplatz") IsNot Nothing Then BaustelleStrasseBox.Text = oDb.Tabelle.Rows(0)("bstsplatz").ToString
                    If oDb.Tabelle.Rows(0)("bstplz") IsNot Nothing Then BaustellePlzBox.Text = oDb.Tabelle.Rows(0)("bstplz").ToString
                    If oDb.Tabelle.Rows(0)("bstort") IsNot Nothing Then BaustelleOrtBox.Text = oDb.Tabelle.Rows(0)("bstort").ToString
                    If oDb.Tabelle.Rows(0)("bhname") IsNot Nothing Then BauherrNameBox.Text = oDb.Tabelle.Rows(0)("bhname").ToString
                    If oDb.Tabelle.Rows(0)("bhSplatz") IsNot Nothing Then BauherrStrasseBox.Text = oDb.Tabelle.Rows(0)("bhSplatz").ToString
                    If oDb.Tabelle.Rows(0)("bhplz") IsNot Nothing Then BauherrPlzBox.Text = oDb.Tabelle.Rows(0)("bhplz").ToString
                    If oDb.Tabelle.Rows(0)("bhort") IsNot Nothing Then BauherrOrtBox.Text = oDb.Tabelle.Rows(0)("bhort").ToString
                    Speichern()
                    BaustelleNameLabel.Text = "Name SiGe-Koordinator"
                    BauherrNameLabel.Text = "Adresse SiGe-Koordinator"
                Else
                    ' Used both when no single row matches and when BstID is zero or negative.
                    BaustelleNameLabel.Text = "Bauherr/Auftraggeber:"
                    BauherrNameLabel.Text = "Baustellenname:"
                End If
            Else
                BaustelleNameLabel.Text = "Bauherr/Auftraggeber:"
                BauherrNameLabel.Text = "Baustellenname:"
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Re-reads the record, overwrites the editor and all eight address columns with the control
    ''' text, then writes it back; any error goes to clsJvErr.
    ''' </summary>
    Public Sub Speichern()
        Try
            Dim bOK As Boolean = loDBDaten.HoleDaten("sigeall where ID = " & loID, True, False)
            loDBDaten.Tabelle.Rows(0)("bearb") = BearbeiterCombo.Text
            With loDBDaten.Tabelle.Rows(0)
                .Item("bstname") = BaustelleNameBox.Text
                .Item("bstsplatz") = BaustelleStrasseBox.Text
                .Item("bstplz") = BaustellePlzBox.Text
                .Item("bstort") = BaustelleOrtBox.Text
                .Item("bhname") = BauherrNameBox.Text
                .Item("bhSplatz") = BauherrStrasseBox.Text
                .Item("bhplz") = BauherrPlzBox.Text
                .Item("bhort") = BauherrOrtBox.Text
            End With
            loDBDaten.Speichern("", Nothing)
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try
    End Sub

    Private Sub PanelUnten_Paint(sender As Object, e As PaintEventArgs) Handles PanelUnten.Paint

    End Sub

    Private Sub frmSiGeDirektstart_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Saves only for a positive ID.
            If loID > 0 Then
                Speichern()
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try
    End Sub

    Private Sub frmSiGeDirektstart_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F1 Then
            ' F1 opens the help document at a named destination.
            Hilfe.pdfNamedDest("1.1.1", "")
            Exit Sub
        End If
    End Sub

    Private Sub frmSiGeDirektstart_FormClosed(sender As Object, e As FormClosedEventArgs)
        ' Tells the MDI parent, cast to frmSigeDirektstart, that this form has closed.
        CType(MdiParent, frmSigeDirektstart).DirektClose()
    End Sub

    Private Sub frmSiGeDirektstart_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ' Paints the form background using the scaled border and the split position.
        sbBckCol(Me, e, iRand, zweite, 0, 0)
    End Sub

    Private Sub BauherrGroup_Enter(sender As Object, e As EventArgs) Handles BauherrGroup.Enter

    End Sub

    Private Sub BearbeiterCombo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles BearbeiterCombo.SelectedIndexChanged
        ' Skips saving while the load handler fills the combo.
        If lblnNurlesen = False Then
            Speichern()
        End If
    End Sub

    Private Sub PanelUnten_Resize(sender As Object, e As EventArgs) Handles PanelUnten.Resize
        If lblnNurlesen = False Then
            ' Makes the form repaint fully on resize once loading is done, so the painted
            ' background is redrawn.
            Me.ResizeRedraw = True
        End If
    End Sub
End Class
