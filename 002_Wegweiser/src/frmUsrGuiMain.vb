' Lets the user choose, per signpost category, whether that category's Wegweiser rows appear in
' the user interface, using five tri-state check boxes whose Tag holds the category number 0 to 4.
' On load, maxAnzahlWeiser compares the rows of the Wegweiser table with the comma-separated
' usrGui setting, and feldInit turns each category's result into a check state. The change
' handlers enforce rules about which boxes may be combined. The flags flgInitOK, flgMehrfachStop,
' flgStarten and flgEreignisseAktiv make the handlers ignore the events raised by their own
' assignments. altesFormlauswerten turns the boxes back into a list of rows for
' DatabaseUpdater.SaveUserSelections, both on OK (where a restart may follow) and before the
' expert dialog opens.
Imports lorreVel
Public Class frmUsrGuiMain
    ''' <summary>
    ''' One-shot guard, set just before a handler changes a box's state itself, so the nested
    ''' CheckStateChanged call raised by that assignment is swallowed and clears the flag again.
    ''' </summary>
    Private flgMehrfachStop As Boolean = False
    ''' <summary>
    ''' False only while the all-visible button checks every box, so chkAsm_CheckedChanged does not
    ''' ask its confirmation question for each change.
    ''' </summary>
    Private flgEreignisseAktiv As Boolean = True
    ''' <summary>
    ''' True while boxes are filled programmatically; the change handlers and checkSonderZustaende
    ''' return at once while it is set.
    ''' </summary>
    Private flgInitOK As Boolean = False
    ''' <summary>
    ''' Set by feldInit when the matching category came back as partly shown (2); flgAlleInit1
    ''' decides whether a reset of the standard box restores Indeterminate or Checked.
    ''' </summary>
    Private flgAlleInit1 As Boolean = False
    Private flgAlleInit2 As Boolean = False
    Private flgAlleInit3 As Boolean = False
    Private flgAlleInit4 As Boolean = False
    Private flgAlleInit5 As Boolean = False
    ''' <summary>
    ''' One-shot flag set by checkSonderZustaende when it resets the standard box itself, so that
    ''' its next call returns without checking again.
    ''' </summary>
    Private flgStarten As Boolean = False

    ''' <summary>
    ''' Highest category number rather than a count: every loop runs 0 To 4, which covers five
    ''' categories.
    ''' </summary>
    Private anzahlWweiser As Integer = 4
    Private soSotiertEinzeln As System.Collections.Generic.SortedList(Of Integer, Integer)


    Private Sub frmUsrGuiMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.offTop = 48 * DatabaseUpdater.UiScale
        Me.JvLblTtl1.setText("Willkommen", 40)
        Me.JvLblTtl1.Visible = True

        ' Enter triggers btnOK and Esc triggers btnCancel, the same as clicking those
        ' buttons in the panel.
        Me.AcceptButton = Me.ButtonPanel.btnOK
        Me.CancelButton = Me.ButtonPanel.btnCancel

        ' Klick auf OK Button
        AddHandler Me.ButtonPanel.SchliessenClick, AddressOf SchliessenClick
        'Klick auf Zurück
        AddHandler Me.ButtonPanel.AlteWerteSetzen, AddressOf alteWerteSetzen

        flgInitOK = True

        ' feldInit must run before setzControls, because the tooltips are chosen from the check
        ' states that feldInit sets.
        feldInit()
        setzControls(Me.Controls)
        flgInitOK = False
    End Sub

    Private Sub feldInit()
        Me.flgInitOK = True
        Dim tmkFelderMitHacken As New System.Collections.Generic.SortedList(Of Integer, Integer)
        ' The result always has keys 0 to 4, even after an error, so the Item lookups below do not
        ' throw.
        tmkFelderMitHacken = maxAnzahlWeiser()
        ' Keys map to the boxes in this order: 0 Std, 1 Asm, 2 Gbu, 3 Sgp, 4 Sns. A value of 2
        ' (part shown) becomes Indeterminate and also sets the matching flgAlleInit flag, which
        ' this method never clears.
        StdCheck.CheckState = intchechedValueToStateMode(tmkFelderMitHacken.Item(0))

        If tmkFelderMitHacken.Item(0) = 2 Then Me.flgAlleInit1 = True
        AsmCheck.CheckState = intchechedValueToStateMode(tmkFelderMitHacken.Item(1))
        If tmkFelderMitHacken.Item(1) = 2 Then Me.flgAlleInit2 = True
        GbuCheck.CheckState = intchechedValueToStateMode(tmkFelderMitHacken.Item(2))
        If tmkFelderMitHacken.Item(2) = 2 Then Me.flgAlleInit3 = True
        SgpCheck.CheckState = intchechedValueToStateMode(tmkFelderMitHacken.Item(3))
        If tmkFelderMitHacken.Item(3) = 2 Then Me.flgAlleInit4 = True
        SnsCheck.CheckState = intchechedValueToStateMode(tmkFelderMitHacken.Item(4))

        If tmkFelderMitHacken.Item(4) = 2 Then Me.flgAlleInit5 = True
        Me.flgInitOK = False
    End Sub

    ''' <summary>
    ''' Stellt fest, ob überhaupt alle Werte angehakt sind.
    ''' </summary>
    ''' <returns>Funktion gibt ein sortierte Liste zurück. Key ist die Kategorie im Wegweiser. Value = 0: Alle Wegweiser einer Kategorie in der UsrGui, 1: Keiner, 2: Ein Teil </returns>
    ''' <remarks></remarks>
    Private Function maxAnzahlWeiser() As SortedList(Of Integer, Integer)
        Dim returnWert As New System.Collections.Generic.SortedList(Of Integer, Integer)
        Dim anzahlImWegweiser As New System.Collections.Generic.SortedList(Of Integer, Integer)
        Dim anzahlInUsrGui As New System.Collections.Generic.SortedList(Of Integer, Integer)
        Dim usrWert As String()
        Dim objWeg As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
        Dim dRows As DataRow()

        Try

            ' Loads every signpost row once; all later counts use DataTable.Select on this
            ' in-memory table.
            objWeg.HoleDaten("Select Wegweiser, Zeile, Kategorie From Wegweiser", True, False)
            'Guckt sich alle Wegweiser aus dem Wegweiser an und definiert, welche Werte überhaupt in der UsrGui
            'zur Verfügung stehen

            For i As Integer = 0 To CInt(Me.anzahlWweiser)
                ' Counts the table rows per category; for example, three rows with Kategorie=2
                ' give anzahlImWegweiser(2)=3.
                dRows = objWeg.Tabelle.Select("Kategorie=" & i)
                anzahlImWegweiser.Add(i, dRows.Count)
            Next

            For i As Integer = 0 To Me.anzahlWweiser
                anzahlInUsrGui.Add(i, 0)
            Next

            ' Each entry of the setting starts with a row number followed by a colon, and only
            ' that number is used here.
            usrWert = Split(My.Settings.usrGui, ",")

            ' Split on an empty setting yields one empty element, so this test detects that
            ' nothing is stored.
            If usrWert(0) = "" Then
                'Keine Wegweiser in der Benutzeroberfläche hinterlegt
                For i As Integer = 0 To Me.anzahlWweiser
                    anzahlInUsrGui.Item(i) = 0
                Next

            Else
                For i As Integer = 0 To usrWert.Count - 1
                    Dim c1 As Integer = usrWert(i).IndexOf(":")
                    ' An entry without a colon makes IndexOf return -1, so Substring throws and
                    ' control lands in the Catch.
                    Dim zeilennummerInUsrGui As Integer = CInt(usrWert(i).Substring(0, c1))
                    dRows = objWeg.Tabelle.Select("Zeile = " & zeilennummerInUsrGui)
                    ' Stored rows that are no longer in the table are ignored; each remaining
                    ' entry counts once for its row's category.
                    If dRows.Length > 0 Then
                        Dim kategorie As Integer = dRows(0).Item("Kategorie")
                        anzahlInUsrGui.Item(kategorie) += 1
                    End If

                Next

            End If

            For i As Integer = 0 To Me.anzahlWweiser
                Dim wert As Integer

                'Jetzt den eigentlichen Wert setzen
                If anzahlInUsrGui.Item(i) = 0 Then
                    wert = 1
                ElseIf anzahlImWegweiser.Item(i) > anzahlInUsrGui.Item(i) Then
                    wert = 2
                ElseIf anzahlImWegweiser.Item(i) = anzahlInUsrGui.Item(i) Then
                    wert = 0

                End If

                returnWert.Add(i, wert)
            Next

        Catch ex As Exception
            ' On any failure the error is reported; the categories not reached before it count as
            ' none shown (1), so feldInit can still set every box.
            clsJvErr.jvErr(ex, True, "(frmUsrGuiMain.maxAnzahlWeiser)", "", False, ResourceStrings.LookupString(29313))
        End Try
        For i As Integer = 0 To Me.anzahlWweiser
            ' Fills any missing key with 1, so the caller always receives keys 0 to 4.
            If Not returnWert.ContainsKey(i) Then returnWert.Add(i, 1)
        Next

        Me.soSotiertEinzeln = returnWert
        Return returnWert
    End Function

    ''' <summary>
    ''' wandelt Int in CheckStates um.
    ''' </summary>
    ''' <param name="intValue">Integer wird in CheckState umgewandel. 0=Unchecked, 1=Checked, 2=Indeterminate </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function intchechedValueToStateMode(ByVal intValue As Integer) As System.Windows.Forms.CheckState
        ' Any value other than 0, 1 or 2 leaves the default, CheckState.Unchecked.
        Dim returnWert As System.Windows.Forms.CheckState

        ' Combined with the codes of maxAnzahlWeiser, a fully stored category shows Unchecked and
        ' a category with nothing stored shows Checked.
        Select Case intValue
            Case 0
                returnWert = CheckState.Unchecked
            Case 1
                returnWert = CheckState.Checked
            Case 2
                returnWert = CheckState.Indeterminate
        End Select

        Return returnWert
    End Function

    Private Sub btnAlleSichtbar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AllVisibleButton.Click
        Dim flgOk As Boolean = True

        ' Indeterminate boxes come from partly shown categories; checking all boxes discards that
        ' partial selection, so the user is asked first.
        If Me.formFehlerhaft(Me.Controls) Then

            If Not MsgBox("Sie haben mindestens ein Kontrollkästchen im   unbestimmten Zustand  gewählt." & vbCrLf & "Fortsetzen?", MsgBoxStyle.YesNo, "Wegweiser anzeigen") = MsgBoxResult.Yes Then
                flgOk = False
            End If
        End If

        If flgOk Then
            Me.flgEreignisseAktiv = False
            ' The CheckStateChanged handler still runs for every box; only chkAsm_CheckedChanged
            ' is muted by the flag.
            Me.setzeCheckStateAufChecked(Me.Controls)
            Me.flgEreignisseAktiv = True
        Else
            Exit Sub
        End If

    End Sub


    Private Sub btnExpert_Click(sender As Object, e As EventArgs) Handles ExpertButton.Click
        Dim Frm As New frmUsrGuiExpert

        ' Pending changes are saved first, because feldInit below refills every box from the
        ' stored usrGui setting once the dialog closes, replacing the current states.
        If Me.ButtonPanel.HasChanged Then
            Me.altesFormlauswerten()
            Me.saveLastSetting()
        End If

        FadeEffect.BeginFadeIn(Me, False)

        Frm.ShowDialog()
        FadeEffect.BeginFadeOut(Me)

        Me.feldInit()


    End Sub

    ''' <summary>
    ''' Speichert die Checkstates des Formulars als Benutzereinstellung in der Datenbank
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub altesFormlauswerten()
        Dim r As System.Data.DataRow()
        Dim r1 As System.Data.DataRow
        Dim objWw As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
        Dim soSortierteListe As New SortedList(Of Integer, Integer)
        Dim usrWertGesplittet() As String
        ' Same setting format as in maxAnzahlWeiser: comma-separated entries whose part before the
        ' colon is a row number.
        usrWertGesplittet = Split(My.Settings.usrGui, ",")

        Dim soSortierterDatenReader As New List(Of String)
        Dim objDataTable As New DataTable()
        ' Helper table listing the currently stored rows with their category; it supplies the kept
        ' rows for Indeterminate boxes.
        Dim objMyDataColumn As DataColumn = objDataTable.Columns.Add("Zeile")

        objMyDataColumn = objDataTable.Columns.Add("Kategorie")

        objWw.HoleDaten("Select Zeile, Kategorie From Wegweiser", True, False)

        Dim zeileRow As DataRow
        Dim zeileRow1() As DataRow

        If usrWertGesplittet(0) = "" Then
            'Keine Wegweiser in der Benutzeroberfläche hinterlegt
        Else
            For i As Integer = 0 To usrWertGesplittet.Count - 1
                Dim i1 As Integer
                Dim i2 As Integer
                i1 = usrWertGesplittet(i).IndexOf(":")
                i2 = CInt(usrWertGesplittet(i).Substring(0, i1))
                ' Stored rows that are missing from the Wegweiser table are dropped, so they do
                ' not reach the saved list.
                zeileRow1 = objWw.Tabelle.Select("Zeile=" & i2)
                If zeileRow1.Count > 0 Then
                    Dim katRow As Integer = zeileRow1(0)("Kategorie")
                    zeileRow = objDataTable.Rows.Add()
                    zeileRow("Zeile") = i2
                    zeileRow("Kategorie") = katRow
                End If
            Next
        End If

        For i As Integer = 0 To Me.anzahlWweiser
            ' The box whose Tag equals the category decides. Unchecked (0) stores every row of the
            ' category, Indeterminate (2) keeps the rows stored before, and Checked (1) or -1 (no
            ' box with that Tag) store none. Example: a category with rows 10, 11 and 12, where
            ' only 11 is stored, saves 10, 11 and 12 when Unchecked, only 11 when Indeterminate
            ' and nothing when Checked.
            Select Case Me.checkStateAusTopf(Me.Controls, i)
                Case 0
                    'Ist nichts angehakt. Also sind alle Wegweiser der Kategorie ausgeblendet
                    Dim usrGuiDefault() As DataRow
                    Dim usrGuiDefault1 As DataRow
                    usrGuiDefault = objWw.Tabelle.Select("Kategorie=" & i)
                    For Each usrGuiDefault1 In usrGuiDefault
                        ' Each entry is built from the column named by the resource string plus a
                        ' resource suffix; kept rows below get the same suffix.
                        soSortierterDatenReader.Add(usrGuiDefault1(ResourceStrings.LookupString(516503)).ToString & ResourceStrings.LookupString(46102))
                    Next usrGuiDefault1


                Case 2
                    'Einer oder mehrere angehakt
                    r = objDataTable.Select("Kategorie=" & i)

                    For Each r1 In r
                        soSortierterDatenReader.Add(r1("Zeile").ToString & ResourceStrings.LookupString(46102))
                    Next r1
                Case Else
            End Select

        Next

        ' The list for all categories is handed over in one call; it is empty when every box is
        ' Checked.
        DatabaseUpdater.SaveUserSelections(soSortierterDatenReader)

    End Sub

    Private Sub saveLastSetting()
    End Sub

    Private Sub SchliessenClick()
        ' Saving also sets the shared restart flag; the prompt below depends on that flag, not
        ' only on changes in this form.
        If Me.ButtonPanel.HasChanged Then
            Me.altesFormlauswerten()
            DatabaseUpdater.RestartRequired = True
        End If

        If DatabaseUpdater.RestartRequired Then
            If MsgBox(ResourceStrings.LookupString(516511), MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299)) = MsgBoxResult.Yes Then
                ' With a debugger attached, the restart is only announced and the form stays open.
                If Debugger.IsAttached Then
                    MsgBox(ResourceStrings.LookupString(516384), MsgBoxStyle.OkOnly)
                Else
                    ' RestartConfirmed is set before both this form and the main form close;
                    ' declining the restart closes this form with DialogResult OK.
                    DatabaseUpdater.RestartConfirmed = True
                    Me.Close()
                    My.Forms.frmMain.Close()
                End If
            Else
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Zurück im Click-Event des Dreiknöpfesteuerelements
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub alteWerteSetzen()
        ' Closes without calling altesFormlauswerten, so box changes not yet saved are dropped;
        ' DialogResult is not set here.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Depth-first search for the check box whose Tag equals the category number. It returns that
    ''' box's CheckState as 0, 1 or 2 (the first match wins), or -1 when no box carries that Tag.
    ''' Controls other than check boxes are searched recursively.
    ''' </summary>
    Private Function checkStateAusTopf(ByVal c As System.Windows.Forms.Control.ControlCollection, ByVal zeilennummer As Integer) As Integer
        For Each ctrl As System.Windows.Forms.Control In c
            If TypeOf ctrl Is CheckBox Then
                Dim cbx As CheckBox = CType(ctrl, CheckBox)
                If CInt(cbx.Tag) = zeilennummer Then
                    Return cbx.CheckState
                End If

            Else
                Dim altWert As Integer = checkStateAusTopf(ctrl.Controls, zeilennummer)
                If altWert <> -1 Then
                    Return altWert
                End If
            End If

        Next
        Return -1
    End Function

    ''' <summary>
    ''' Stellt fest, ob im Formular oder im Formular ein Checkbox im Indeterminate-Zustand ist
    ''' </summary>
    ''' <param name="c">Control-Collection, die untersucht werden soll</param>
    ''' <returns>True, wenn mindestes eine Checkbox im Indeterminate-Zustand ist, ansonsten False</returns>
    ''' <remarks></remarks>
    Private Function formFehlerhaft(ByVal c As System.Windows.Forms.Control.ControlCollection) As Boolean

        ' Stops at the first Indeterminate box found anywhere in the nested containers.
        For Each ctrl As System.Windows.Forms.Control In c
            If TypeOf ctrl Is CheckBox Then
                Dim cbx As CheckBox = CType(ctrl, CheckBox)
                If cbx.CheckState = CheckState.Indeterminate Then
                    Return True
                End If
            Else
                If formFehlerhaft(ctrl.Controls) Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function


    Private Sub setzControls(ByVal c As System.Windows.Forms.Control.ControlCollection)
        Dim cbx As CheckBox
        Dim toolTipText As String = ""

        For Each ctrl As System.Windows.Forms.Control In c
            If TypeOf ctrl Is CheckBox Then
                cbx = CType(ctrl, CheckBox)

                ' Each of the three states sets its own text, so the text left over from the
                ' previous box is always replaced.
                If cbx.CheckState = CheckState.Unchecked Then
                    toolTipText = "Wegweiser ausgeblendet"
                End If

                If cbx.CheckState = CheckState.Checked Then
                    toolTipText = "Wegweiser eingeblendet"
                End If

                If cbx.CheckState = CheckState.Indeterminate Then
                    toolTipText = "Indeterminate: Noch festzulegen"
                End If

                AahToolTip.SetToolTip(cbx, toolTipText)
            Else
                setzControls(ctrl.Controls)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Every check box in the control tree is set, and each assignment raises the change handlers.
    ''' </summary>
    Private Sub setzeCheckStateAufChecked(ByVal c As System.Windows.Forms.Control.ControlCollection)
        Dim cbk As CheckBox

        For Each ctrl As System.Windows.Forms.Control In c
            If TypeOf ctrl Is CheckBox Then
                cbk = CType(ctrl, CheckBox)

                cbk.CheckState = CheckState.Checked
            Else
                setzeCheckStateAufChecked(ctrl.Controls)
            End If
        Next


    End Sub


    ''' <summary>
    ''' Returns True only when every check box except the one named "chkSns" is Unchecked; the first
    ''' other box that is Checked or Indeterminate makes it False and ends the recursion.
    ''' </summary>
    Private Function allerChecked(ByVal c As System.Windows.Forms.Control.ControlCollection) As Boolean
        Dim cbx As CheckBox
        Dim flg As Boolean = True

        For Each ctrl As System.Windows.Forms.Control In c
            If TypeOf ctrl Is CheckBox Then
                cbx = CType(ctrl, CheckBox)
                If cbx.CheckState <> CheckState.Unchecked Then
                    If cbx.Name.ToString <> "chkSns" Then
                        flg = False
                        Exit For
                    End If
                End If
            Else
                If Not allerChecked(ctrl.Controls) Then
                    flg = False
                    Exit For
                End If
            End If
        Next
        Return flg
    End Function

    Private Sub CheckBox_Aktiv_CheckChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StdCheck.CheckStateChanged, AsmCheck.CheckStateChanged, GbuCheck.CheckStateChanged, SnsCheck.CheckStateChanged, SgpCheck.CheckStateChanged
        Dim cbx As System.Windows.Forms.CheckBox

        ' Ignored while feldInit fills the boxes.
        If flgInitOK Then Exit Sub
        cbx = DirectCast(sender, System.Windows.Forms.CheckBox)

        ' For the standard box, this handler is detached so that state changes made to this box
        ' inside checkSonderZustaende do not re-enter here.
        If cbx.Name.ToString = "chkStd" Then

            RemoveHandler cbx.CheckStateChanged, AddressOf CheckBox_Aktiv_CheckChanged
            Me.checkSonderZustaende(cbx)
            AddHandler cbx.CheckStateChanged, AddressOf CheckBox_Aktiv_CheckChanged
        End If

        ' Swallows the one nested event raised by this handler's own assignment below, after which
        ' the outer call continues.
        If Me.flgMehrfachStop Then
            Me.flgMehrfachStop = False
            Exit Sub
        Else
            ' A box clicked into Indeterminate is turned into Unchecked, so the user cannot choose
            ' that state; the nested event is swallowed by flgMehrfachStop.
            If cbx.CheckState = CheckState.Indeterminate Then
                Me.flgMehrfachStop = True

                cbx.CheckState = CheckState.Unchecked

            End If
        End If

        ' When every box but the Sns box is Unchecked, a message explains which signposts stay
        ' hidden, and the box just changed is set back to Checked, so that combination cannot be
        ' kept.
        If allerChecked(Me.Controls) Then
            If Me.SnsCheck.Checked Then
                MsgBox("Auf Wunsch der Pflegepraxis bleiben die Sicherheitsgrundprogramme ausgeblendet" & vbCr & vbLf & "Alle anderen Wegweiser sind angezeigt." & vbCr & vbLf & vbCr & vbLf & "Um die Wegweiser automatisch anzupassen, muss also mindestens ein Wegweiser ausgeblendet werden")
            Else
                MsgBox("Die Sicherheitsgrundprogramme sind nicht Bestandteil der täglichen Pflegedokumentation" & vbCr & vbLf & "Alle anderen Wegweiser sind angezeigt." & vbCr & vbLf & vbCr & vbLf & "Um die Wegweiser automatisch anzupassen, muss also mindestens ein Wegweiser ausgeblendet werden")
            End If


            Me.flgMehrfachStop = True
            cbx.CheckState = CheckState.Checked
        End If
        ' Tooltips are refreshed for all boxes, because the steps above can change boxes other
        ' than the sender.
        Me.setzControls(Me.Controls)

        ' Hinweis, dass sich etwas geändert hat
        Me.ButtonPanel.HasChanged = True

    End Sub

    Private Sub CheckBox_Aktiv_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AsmCheck.CheckStateChanged, GbuCheck.CheckStateChanged, StdCheck.CheckStateChanged, SgpCheck.CheckStateChanged
        Dim cbx As System.Windows.Forms.CheckBox
        cbx = DirectCast(sender, System.Windows.Forms.CheckBox)
    End Sub

    ''' <summary>
    ''' Prüft Sonderzustände, wenn das Standard-Kontrollkästchen geändert wurde
    ''' </summary>
    ''' <param name="cbx">Checkbox, die geändert wurde</param>
    ''' <remarks></remarks>
    Private Sub checkSonderZustaende(ByRef cbx As System.Windows.Forms.CheckBox)
        Dim flgZuruecksetzen As Boolean

        ' Während der Initialisierung nix tun
        If Me.flgInitOK Then Exit Sub

        ' Skips exactly one call after this method has reset the standard box itself.
        If Me.flgStarten Then
            Me.flgStarten = False
            Exit Sub
        End If

        If Me.AsmCheck.CheckState = CheckState.Unchecked Then Exit Sub

        flgZuruecksetzen = False

        Try
            ' Only a change of the standard box to Unchecked is checked; Checked and Indeterminate
            ' pass through.
            If cbx.CheckState = CheckState.Unchecked Then

                ' If Gbu and Sns are also Unchecked, the combination is refused and the standard
                ' box is reset. Otherwise the user may hide Asm instead (OK) or cancel, which also
                ' resets.
                If Me.GbuCheck.CheckState = CheckState.Unchecked And Me.SnsCheck.CheckState = CheckState.Unchecked Then

                    MsgBox("Die Software kommt mit der Einstellung   'Es sind keine Wegweiser - weder Standard noch Sonderprogramm -  erlaubt'   nicht zurecht." & vbCrLf & vbCrLf & "Es werden alle Wegweiser angezeigt.", MsgBoxStyle.OkOnly, "Fehler")


                    flgZuruecksetzen = True
                Else
                    If MsgBox("Wenn Sie keine Wegweiser anzeigen wollen," & vbCrLf & _
                              "ist standardmäßig das Sicherheitsgrundprogramm angezeigt." & vbCrLf & _
                              "Soll der Wegweiser ausgeblendet werden?", MsgBoxStyle.OkCancel, "Fehler") = MsgBoxResult.Ok Then
                        ' This assignment runs the Asm box's change handlers;
                        ' chkAsm_CheckedChanged asks nothing because Asm is now Unchecked.
                        ' Clearing flgAlleInit1 makes a later reset restore Checked instead of
                        ' Indeterminate.
                        AsmCheck.CheckState = CheckState.Unchecked
                        flgAlleInit1 = False
                    Else
                        flgZuruecksetzen = True
                    End If
                End If
                ' The reset returns to Indeterminate while flgAlleInit1 is still set, otherwise to
                ' Checked; flgStarten makes the next call of this method skip.
                If flgZuruecksetzen Then
                    Me.flgStarten = True

                    Me.flgMehrfachStop = True

                    RemoveHandler cbx.CheckedChanged, AddressOf CheckBox_Aktiv_CheckChanged

                    If Me.flgAlleInit1 Then
                        cbx.CheckState = CheckState.Indeterminate
                    Else
                        Me.StdCheck.CheckState = CheckState.Checked
                    End If

                    AddHandler cbx.CheckedChanged, AddressOf CheckBox_Aktiv_CheckChanged
                    Me.flgMehrfachStop = True


                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub chkAsm_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AsmCheck.CheckedChanged
        ' Muted while the all-visible button checks every box and during initialisation.
        If Not Me.flgEreignisseAktiv Then Exit Sub
        If Me.flgInitOK Then Exit Sub

        ' Checking Asm while the standard box is Unchecked asks for confirmation. Any answer but
        ' Yes unchecks Asm again, which raises this event once more but then fails the Checked
        ' test.
        If Me.AsmCheck.CheckState = CheckState.Checked Then
            If Me.StdCheck.CheckState = CheckState.Unchecked Then
                If Not MsgBox(ResourceStrings.LookupString(517128), MsgBoxStyle.YesNo, ResourceStrings.LookupString(517402)) = MsgBoxResult.Yes Then
                    Me.AsmCheck.CheckState = CheckState.Unchecked
                End If
            End If
        End If
    End Sub
End Class
