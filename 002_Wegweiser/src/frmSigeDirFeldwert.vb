' Dialog for editing one text field as formatted rich text: the user types freely or picks entries
' from drop-down lists, and each pick is appended as a new line. Before showing the form, the
' caller sets the public fields elternForm, Dokuspalte, begPro, UOrgNr and dbFeldlaenge, and Load
' lays out the form from them. cl_ListenFuellen then fills the combo boxes from database tables,
' leaving out entries already in the text. A pick goes through neuerText, after which TextChanged
' checks the length limit, rebuilds the line list used for exclusion and marks the dialog changed.
' Closing writes DialogResult and the radio-button choices back to public fields for the caller.
Option Strict On
Imports C1.Win.C1List
Imports lorreVel
Public Class frmSigeDirFeldwert
    ' http://www.codeproject.com/Tips/571526/How-to-work-with-font-styles


    Private LeftAdjust As Integer = CInt(2 * DatabaseUpdater.UiScale) 'Startpunkt für den Hintergrundverlauf von links
    Private PercentofWidth As Integer = CInt(Me.Width / 3) 'kurzer Weg (in Pixel), der als Farbverlauf erscheint


    ''' <summary>
    ''' Used only in the "assigned" filters of cl_Mitarbeiter and cl_Nachunternehmer as "schlagwort
    ''' = " &amp; UOrgNr; with the default -1 the filter reads "schlagwort = -1".
    ''' </summary>
    Public UOrgNr As Integer = -1   'gibt an, für welchen Unternehmer der Datensatz erzeugt wird
    ''' <summary>
    ''' The default -1 switches off the length checks in RTFAktuell_TextChanged and
    ''' RTFAktuell_KeyDown; any other value is compared with the length of the RTF markup, not of
    ''' the plain text.
    ''' </summary>
    Public dbFeldlaenge As Integer = -1 'zulässige Feldlänge in DB-Feld
    ''' <summary>
    ''' Backing lists that erzeugeListe clears and refills and that are bound as DataSource to
    ''' CbStandard, CbNachunternehmer and CbMitarbeiter, so each list instance stays owned by one
    ''' combo.
    ''' </summary>
    Private gefahrStringListe As New List(Of String)
    Private gefahrStringListeAdr As New List(Of String)
    Private gefahrStringListeMA As New List(Of String)
    ''' <summary>
    ''' Trimmed lines of the current text, rebuilt by füllezurückListe after every accepted change;
    ''' erzeugeListe and neuerText use it to skip entries that are already a line.
    ''' </summary>
    Private gefahrStringListeNachUntInkl As New List(Of String)
    ''' <summary>
    ''' Text snapshot that RTFAktuell_TextChanged restores when the length limit is exceeded; set on
    ''' KeyDown while within the limit and by neuerText just before appending.
    ''' </summary>
    Private letzterEintrag As String = ""
    ''' <summary>
    ''' Set by neuerText right before it inserts an entry, so an over-limit TextChanged shows the
    ''' shortening message instead of the plain limit message; reset after each check.
    ''' </summary>
    Private kuerzen As Boolean = False
    ''' <summary>
    ''' True while Escape was the last key in a combo, so cl_Felddefault does not add the combo text
    ''' when the drop-down closes; the Open event resets it.
    ''' </summary>
    Private istFelddefault As Boolean
    Public Enum Elternformular
        SiGeDir = 0
        SiGeCl = 1
        SiGeCl2 = 2
        KonkretisierenNachweis = 3
    End Enum
    Public Enum Spaltennamen
        Gefahr = 0
        Massnahme = 1
        Kogew = 2
        Erstellung = 3
        Kontrolle = 4
        Unterlage = 5
        Unternehmen = 6
        Flächenverteilung = 7
    End Enum
    ''' <summary>
    ''' Both enum fields default to their 0 members (SiGeDir, Gefahr) when the caller does not set
    ''' them, and Load then lays out the form for that case.
    ''' </summary>
    Public elternForm As Elternformular
    Public Dokuspalte As Spaltennamen
    Public mitarbZustaendigChecked As Boolean = False
    Public nachuntZustaendigChecked As Boolean = False
    Public begPro As Boolean = False

    Private Sub frmSigeDirFeldwert_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Schliessen ends the dialog with OK and raus with Cancel; both store the radio
            ' choices first.
            AddHandler CtlDreiButtons.SchliessenClick, AddressOf Schliessen
            AddHandler CtlDreiButtons.AlteWerteSetzen, AddressOf raus
            ' KeyPreview lets frmSigeDirFeldwert_KeyUp see F1 and Escape before the focused
            ' control.
            KeyPreview = True
            AcceptButton = CtlDreiButtons.btnOK
            CancelButton = CtlDreiButtons.btnCancel
            Icon = My.Resources.vzk
            CtlDreiButtons.HasChanged = False
            C1CmbWerte.Visible = False
            GrpAuswahl.Visible = False
            Select Case elternForm
                Case Elternformular.SiGeDir, Elternformular.SiGeCl2
                    ' In SiGeCl2 with begPro the field is capped at 254 characters and the
                    ' formatting toolbar is hidden, so only plain picked entries fit.
                    If elternForm = Elternformular.SiGeCl2 And begPro Then
                        Me.RtfAktuell.MaxLength = 254
                        ToolStrip1.Visible = False
                        Me.RtfAktuell.Width = GrpStandard.Width - 2
                        Label3.Visible = False
                    End If
                    Select Case Dokuspalte
                        Case Spaltennamen.Gefahr
                            C1CmbWerte.Visible = True
                            ' Gefahr keeps the C1 combo visible and shrinks the form by 30 pixels;
                            ' Massnahme and Unterlage have no picker and shrink by 60.
                            Me.Height -= 30
                        Case Spaltennamen.Massnahme, Spaltennamen.Unterlage
                            Me.Height -= 60
                        Case Spaltennamen.Erstellung, Spaltennamen.Kontrolle, Spaltennamen.Unternehmen
                            ' Scaled height, e.g. UiScale 1.25 gives 462.5, which CInt rounds to
                            ' the even 462.
                            Me.Height = CInt(370 * DatabaseUpdater.UiScale)
                            GrpMitarbeiter.Visible = True
                            GrpNachunternehmer.Visible = True
                            GrpStandard.Visible = True
                            ' Setting either button of a pair can raise
                            ' RbMitarbAlle.CheckedChanged or RbNachunternehmerAlle.CheckedChanged,
                            ' which reloads that combo before cl_ListenFuellen runs below.
                            If Not mitarbZustaendigChecked Then
                                RbMitarbAlle.Checked = True
                            Else
                                RbMitarbZugeordnet.Checked = True
                            End If
                            If Not nachuntZustaendigChecked Then
                                RbNachunternehmerAlle.Checked = True
                            Else
                                RbNachunternehmerZugeordnet.Checked = True
                            End If
                    End Select
                ' SiGeCl offers a source choice through GrpAuswahl; RbPersonal is hidden, leaving
                ' Standard and Firma as the two sources.
                Case Elternformular.SiGeCl
                    C1CmbWerte.Visible = True
                    GrpAuswahl.Visible = True
                    RbStandard.Text = "Aus Standardwerten"
                    RbFirma.Text = "Aus Tabelle ""Firmendaten"""
                    RbPersonal.Visible = False
            End Select
            ' Standard is preselected before the first fill, so in SiGeCl the first list comes
            ' from cl_ApfelHaken.
            RbStandard.Checked = True

            Me.RtfAktuell.SelectionFont = gFntStd

            ' Initial fill; it runs again on drop-down open, after each pick and when the text box
            ' loses focus, so the lists keep following the text.
            cl_ListenFuellen()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "M29313")
        End Try
    End Sub
    ''' <summary>
    ''' Refills C1CmbWerte from the source chosen by the radio buttons: Standardtexte, address rows
    ''' flagged Mitarbeiter, or address rows flagged Firma shown as "Namenszusatz | Ort". An entry
    ''' is skipped when it appears anywhere in the text as a substring, e.g. "Leiter" is left out
    ''' once the text contains "Leiterarbeiten".
    ''' </summary>
    Private Sub cl_TabelleStandardtexte()
        Try
            With C1CmbWerte
                .ClearItems()
                Dim db_rs As New DBDaten(AppGlobals.SecondaryConnection)
                Dim dbAdrg As New DBDaten(AppGlobals.FDB)
                Dim zeilentext As String


                If RbStandard.Checked Then 'aus Tabelle Standardtexte lesen
                    db_rs.HoleDaten("Select * From Standardtexte Order By set_Gefahr", True, False)
                    For Each r As DataRow In db_rs.Tabelle.Rows
                        zeilentext = r("set_Gefahr").ToString
                        If Not Me.RtfAktuell.Text.Contains(zeilentext) Then
                            C1CmbWerte.AddItem(zeilentext)
                        End If
                    Next r
                End If
                If RbFirma.Checked Then
                    dbAdrg.HoleDaten("select * from Adre" & 1 & " where Mitarbeiter <> 0", True, False)
                    For Each r As DataRow In dbAdrg.Tabelle.Rows
                        zeilentext = r("Name1").ToString
                        If Not Me.RtfAktuell.Text.Contains(zeilentext) Then
                            C1CmbWerte.AddItem(zeilentext)
                        End If
                    Next r
                End If
                If RbPersonal.Checked Then

                    dbAdrg.HoleDaten("select * from Adre" & 1 & " where Firma <> 0", True, False)
                    For Each r As DataRow In dbAdrg.Tabelle.Rows
                        zeilentext = r("Namenszusatz").ToString & " | " & r("Ort").ToString
                        If Not Me.RtfAktuell.Text.Contains(zeilentext) Then C1CmbWerte.AddItem(zeilentext)
                    Next r
                End If
                ' Clears the typed and selected text so the refilled list opens without a leftover
                ' filter.
                C1CmbWerte.Text = ""
                C1CmbWerte.SelectedText = ""
            End With

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "M29313")
        End Try
    End Sub
    ''' <summary>
    ''' Fills C1CmbWerte with SpUnt_Bezeichnung values from SpaetereUnterweisungen, leaving out the
    ''' literal "Apfelliste" and any value already contained in the text.
    ''' </summary>
    Private Sub cl_ApfelHaken()
        Try

            With C1CmbWerte
                .ClearItems()

                Dim dbsp As New DBDaten(AppGlobals.SecondaryConnection)

                dbsp.HoleDaten("select * from SpaetereUnterweisungen", True, False)
                For Each r As DataRow In dbsp.Tabelle.Rows()
                    Dim zeilentext As String = r("SpUnt_Bezeichnung").ToString
                    If Not Me.RtfAktuell.Text.Contains(zeilentext) And zeilentext <> "Apfelliste" Then
                        C1CmbWerte.AddItem(zeilentext)

                    End If

                Next
                C1CmbWerte.Text = ""
                C1CmbWerte.SelectedText = ""
            End With

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "M29313")
        End Try
    End Sub

    ''' <summary>
    ''' Fills C1CmbWerte with bl_Inhalt values from Bloecke, with the same substring exclusion as
    ''' the other C1 fills; used for the Gefahr column.
    ''' </summary>
    Private Sub cl_Unterlage()
        Try
            With C1CmbWerte
                .ClearItems()

                Dim dbsp As New DBDaten(AppGlobals.SecondaryConnection)

                dbsp.HoleDaten("select * from Bloecke", True, False)
                For Each r As DataRow In dbsp.Tabelle.Rows()
                    Dim zeilentext As String = r("bl_Inhalt").ToString
                    If Not Me.RtfAktuell.Text.Contains(zeilentext) Then
                        C1CmbWerte.AddItem(zeilentext)

                    End If

                Next
                C1CmbWerte.Text = ""
                C1CmbWerte.SelectedText = ""
            End With

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "M29313")
        End Try
    End Sub
    ''' <summary>
    ''' The group is visible only for Erstellung, Kontrolle and Unternehmen, so only those layouts
    ''' copy the "assigned" choices back for the caller to read after ShowDialog returns.
    ''' </summary>
    Public Sub Schliessen()
        If GrpMitarbeiter.Visible Then
            mitarbZustaendigChecked = RbMitarbZugeordnet.Checked
            nachuntZustaendigChecked = RbNachunternehmerZugeordnet.Checked
        End If
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub
    Public Sub raus()
        If GrpMitarbeiter.Visible Then
            mitarbZustaendigChecked = RbMitarbZugeordnet.Checked
            nachuntZustaendigChecked = RbNachunternehmerZugeordnet.Checked
        End If
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub


    ''' <summary>
    ''' Builds a new Font from the selection font with only the Bold bit flipped, keeping the other
    ''' style bits; the italic and underline handlers below work the same way.
    ''' </summary>
    Private Sub fettswitch(sender As Object, e As EventArgs) Handles BtnFett.Click
        Try

            If RtfAktuell.SelectionFont.Bold Then
                RtfAktuell.SelectionFont = New Font(RtfAktuell.SelectionFont, RtfAktuell.SelectionFont.Style And Not FontStyle.Bold)
            Else
                RtfAktuell.SelectionFont = New Font(RtfAktuell.SelectionFont, RtfAktuell.SelectionFont.Style Or FontStyle.Bold)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "M29313")
        End Try
    End Sub
    Private Sub kursiv(sender As Object, e As EventArgs) Handles BtnKursiv.Click
        Try
            If RtfAktuell.SelectionFont.Italic Then
                RtfAktuell.SelectionFont = New Font(RtfAktuell.SelectionFont, RtfAktuell.SelectionFont.Style And Not FontStyle.Italic)
            Else
                RtfAktuell.SelectionFont = New Font(RtfAktuell.SelectionFont, RtfAktuell.SelectionFont.Style Or FontStyle.Italic)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "M29313")
        End Try
    End Sub
    Private Sub btnUnterstrichen_Click(sender As Object, e As EventArgs) Handles BtnUnterstrichen.Click
        Try

            If RtfAktuell.SelectionFont.Underline Then
                RtfAktuell.SelectionFont = New Font(RtfAktuell.SelectionFont, RtfAktuell.SelectionFont.Style And Not FontStyle.Underline)
            Else
                RtfAktuell.SelectionFont = New Font(RtfAktuell.SelectionFont, RtfAktuell.SelectionFont.Style Or FontStyle.Underline)
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "M29313")
        End Try
    End Sub
    ''' <summary>
    ''' The dialog starts from the current selection font; the selection changes only when the user
    ''' confirms with OK.
    ''' </summary>
    Private Sub schriftwechsel(sender As Object, e As EventArgs) Handles BtnZeichen.Click
        Try
            Dim myFontDia As New FontDialog()

            myFontDia.Font = RtfAktuell.SelectionFont
            If myFontDia.ShowDialog = DialogResult.OK Then
                RtfAktuell.SelectionFont = myFontDia.Font
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "M29313")
        End Try
    End Sub

    Private Sub frmSigeDirFeldwert_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        sbBckCol(Me, e, LeftAdjust, PercentofWidth, 0, 0)
    End Sub

    Private Sub selectionColor(sender As Object, e As EventArgs) Handles BtnFarbe.Click
        Try
            ' The dialog is preset with the current color, so after Cancel the same color is
            ' assigned back and the selection is unchanged, which is why the result is not
            ' checked.
            Me.Farbwahl.Color = RtfAktuell.SelectionColor
            Dim result As DialogResult = Me.Farbwahl.ShowDialog()
            RtfAktuell.SelectionColor = Me.Farbwahl.Color
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "M29313")
        End Try
    End Sub
    Private Sub frmSigeDirFeldwert_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Try
            ' Builds the help destination from the form Name plus context, e.g. SiGeCl2 with
            ' begPro and Gefahr gives Name & "SiGeCl2BegehungGefahr".
            If e.KeyCode = Keys.F1 Then
                Dim sufX As String = ""
                If Not elternForm = -1 Then sufX = elternForm.ToString
                If begPro Then sufX &= "Begehung"
                If Not Dokuspalte = -1 Then sufX &= Dokuspalte.ToString
                Hilfe.pdfNamedDest(Name & sufX, "")
            End If
            ' CancelButton is Nothing while a combo box has focus (see cl_alarm), so Escape there
            ' only resets the combo and does not close the dialog.
            If e.KeyCode = Keys.Escape AndAlso CancelButton IsNot Nothing Then
                DialogResult = DialogResult.Cancel
                Me.Close()
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "M29313")
        End Try
    End Sub

    ''' <summary>
    ''' Unlike F1, the help target here uses only the column name, without parent form or begPro.
    ''' </summary>
    Private Sub picLegende_Click(sender As Object, e As EventArgs) Handles PicF1.Click
        Dim sufX As String = ""
        If Not Dokuspalte = -1 Then sufX &= Dokuspalte.ToString
        lorreVel.Hilfe.pdfNamedDest(Name & sufX)
    End Sub

    ''' <summary>
    ''' Runs after every change, including those made by neuerText and by its own resets. Over the
    ''' limit, it puts back letzterEintrag, which re-enters this handler with the earlier text, and
    ''' returns before the change is marked or the line list is rebuilt.
    ''' </summary>
    Private Sub RTFAktuell_TextChanged(sender As Object, e As EventArgs) Handles RtfAktuell.TextChanged
        Try
            If dbFeldlaenge <> -1 Then
                Dim aktl As Integer
                ' Len of the Rtf property counts the markup too, so formatting uses up room: with
                ' dbFeldlaenge 500 and 520 characters of RTF, the edit is undone even if the
                ' visible text is short.
                aktl = Len(RtfAktuell.Rtf)
                If aktl > dbFeldlaenge Then 'letzte Eingabe hat das maximale Datenbankfeldmaß überschritten
                    RtfAktuell.Text = letzterEintrag
                    If kuerzen Then
                        MsgBox("Der neue Eintrag wird auf die maximale Feldgröße gekürzt!")
                        kuerzen = False
                    Else
                        MsgBox(
                       "Die Feldbegrenzung wird überschritten!")
                    End If
                    Exit Sub

                End If
            End If
            kuerzen = False
            ' Any accepted change marks the dialog as modified for the button control.
            CtlDreiButtons.HasChanged = True

            ' Clearing the text re-enters this handler with an empty field, which then rebuilds
            ' the line list as empty.
            If RtfAktuell.Text.Contains("Bitte auswählen") Then
                MsgBox("Der Eintrag ist nicht gültig, bitte schränken Sie eine Auswahl ein.", MsgBoxStyle.Information, gJV)
                RtfAktuell.Text = ""
                Exit Sub
            End If
            füllezurückListe()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "M29313")
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds gefahrStringListeNachUntInkl from the text: NeueZeile is removed, the rest is split
    ''' at line feeds, and each piece is trimmed, e.g. "Müller" and " Schmidt" on two lines give
    ''' {"Müller", "Schmidt"}. Empty lines produce empty entries.
    ''' </summary>
    Private Sub füllezurückListe()
        Try

            gefahrStringListeNachUntInkl.Clear()

            For Each zeile As String In RtfAktuell.Text.Replace(NeueZeile, "").Split(New Char() {ControlChars.Lf})
                Dim aktuellerString As String = zeile
                aktuellerString = Trim(aktuellerString)
                gefahrStringListeNachUntInkl.Add(aktuellerString)
            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "M29313")
        End Try
    End Sub
    Private Sub C1CmbWerte_BeforeOpen(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles C1CmbWerte.BeforeOpen
        cl_ListenFuellen()
    End Sub

    ''' <summary>
    ''' The C1 combo is filled by source for SiGeCl and by column for Gefahr; when both apply,
    ''' cl_Unterlage runs last and its ClearItems replaces the earlier items. The three person and
    ''' company combos are refilled only for Erstellung, Kontrolle and Unternehmen.
    ''' </summary>
    Private Sub cl_ListenFuellen()
        Try
            If elternForm = Elternformular.SiGeCl Then
                If RbStandard.Checked Then
                    cl_ApfelHaken()
                Else
                    cl_TabelleStandardtexte()
                End If
            End If
            Select Case Dokuspalte
                Case Spaltennamen.Gefahr
                    cl_Unterlage()
                Case Spaltennamen.Erstellung, Spaltennamen.Kontrolle, Spaltennamen.Unternehmen
                    cl_Mitarbeiter()
                    cl_Nachunternehmer()
                    cl_Unternehmer()
            End Select
            ' Keeps the list column 20 pixels narrower than the combo.
            C1CmbWerte.ColumnWidth = C1CmbWerte.Width - 20
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "M29313")
        End Try
    End Sub

    Private Sub C1CmbWerte_KeyUp(sender As Object, e As KeyEventArgs) Handles C1CmbWerte.KeyUp
        Try
            ' Return adds the entry only when an item is selected, so free text typed into the
            ' combo is not added by this key.
            If C1CmbWerte.SelectedIndex <> -1 Then
                If e.KeyCode = Keys.Return Then
                    neuerText(C1CmbWerte.Text)
                    C1CmbWerte.Text = ""
                    C1CmbWerte.SelectedText = ""
                    cl_ListenFuellen()

                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "M29313")
        End Try
    End Sub
    Private Sub CbMitarbeiter_KeyUp(sender As Object, e As KeyEventArgs) Handles CbMitarbeiter.KeyUp
        paar_KeyDown(e, CbMitarbeiter)
    End Sub
    Private Sub CbNachunternehmer_KeyUp(sender As Object, e As KeyEventArgs) Handles CbNachunternehmer.KeyUp
        paar_KeyDown(e, CbNachunternehmer)
    End Sub
    Private Sub CbStandard_KeyUp(sender As Object, e As KeyEventArgs) Handles CbStandard.KeyUp
        paar_KeyDown(e, CbStandard)
    End Sub
    ''' <summary>
    ''' Shared by the three standard combos on KeyUp: Return with a selection appends the text,
    ''' Escape discards it, and both refill all lists so the appended entry drops out of them.
    ''' </summary>
    Private Sub paar_KeyDown(e As KeyEventArgs, gefahrLst As ComboBox)
        Try
            If gefahrLst.SelectedIndex <> -1 Then
                Select Case e.KeyCode
                    Case Keys.Return
                        neuerText(gefahrLst.Text)
                        gefahrLst.Text = ""
                        cl_ListenFuellen()
                    Case Keys.Escape
                        gefahrLst.Text = ""
                        cl_ListenFuellen()
                End Select
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "M29313")
        End Try
    End Sub
    ''' <summary>
    ''' Opening the drop-down clears any earlier Escape, so the next close adds the selection again.
    ''' </summary>
    Private Sub cl_istAufgeklappt(sender As Object, e As EventArgs) Handles C1CmbWerte.Open
        istFelddefault = False
    End Sub

    Private Sub Auswahl_KeyDown(sender As Object, e As KeyEventArgs) Handles C1CmbWerte.KeyDown, CbStandard.KeyDown, CbNachunternehmer.KeyDown, CbMitarbeiter.KeyDown
        If (e.KeyCode = Keys.Escape) Then istFelddefault = True
    End Sub

    ''' <summary>
    ''' Adds the combo text when the drop-down closes, unless Escape was pressed since it opened,
    ''' then opens the selection dialog named by the control name plus "Personal" or "Standard",
    ''' depending on the chosen source.
    ''' </summary>
    Private Sub cl_Felddefault(sender As Object, e As EventArgs) Handles C1CmbWerte.Close
        Try
            If Not istFelddefault Then
                Dim scb1txt As String = C1CmbWerte.Text

                neuerText(scb1txt)

                C1CmbWerte.Text = ""
                C1CmbWerte.SelectedText = ""
                cl_ListenFuellen()
            End If

            Dim ctl As Control = CType(sender, Control)
            If RbPersonal.Checked Then
                DatabaseUpdater.ShowSelectionDialog(ctl.Name & "Personal")
            ElseIf RbFirma.Checked Then
                DatabaseUpdater.ShowSelectionDialog(ctl.Name & "Standard")
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "M29313")
        End Try
    End Sub
    ''' <summary>
    ''' Appends one entry as a new line at the end of the text, in non-bold style. The length check
    ''' reserves 2 characters for the line break, e.g. with MaxLength 254, 240 characters of text
    ''' and a 13-character entry, 255 exceeds the cap and nothing is added. An entry that already
    ''' equals a line of the text is skipped, but the font reset still runs.
    ''' </summary>
    Private Sub neuerText(neuertext As String)
        Try
            Dim zeilentext As String = neuertext
            If Not zeilentext = "" Then
                If Me.RtfAktuell.Text.Length + 2 + zeilentext.Length > Me.RtfAktuell.MaxLength Then
                    MsgBox("Die Feldbegrenzung wird überschritten!")
                    Exit Sub
                End If
                ' Moving the caret to the end makes the SelectedText assignment below append
                ' rather than replace a selection.
                RtfAktuell.SelectionStart = RtfAktuell.TextLength
                RtfAktuell.SelectionFont = New Font(RtfAktuell.SelectionFont, RtfAktuell.SelectionFont.Style And Not FontStyle.Bold) 'Schrift wie bisher
                If Not gefahrStringListeNachUntInkl.Contains(zeilentext) Then
                    If RtfAktuell.Text.Length > 0 Then
                        ' The snapshot and the flag are set before the insert, so an over-limit
                        ' TextChanged can restore this text and show the shortening message.
                        letzterEintrag = RtfAktuell.Text
                        kuerzen = True

                        RtfAktuell.SelectedText = vbNewLine + zeilentext
                    Else
                        ' With an empty field the entry becomes the whole text, with no leading
                        ' line break.
                        RtfAktuell.Font = New Font(RtfAktuell.Font, RtfAktuell.Font.Style And Not FontStyle.Bold)
                        kuerzen = True
                        RtfAktuell.Text = zeilentext
                    End If
                End If
                RtfAktuell.SelectionFont = New Font(RtfAktuell.SelectionFont, RtfAktuell.SelectionFont.Style And Not FontStyle.Bold) 'Schrift wie bisher
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "M29313")
        End Try
    End Sub
    Private Sub RTFAktuell_KeyUp(sender As Object, e As KeyEventArgs) Handles RtfAktuell.KeyUp

        ' Alt+Enter appends a line break at the end of the text, not at the caret.
        If e.Alt And e.KeyCode = Keys.Enter Then
            RtfAktuell.AppendText(Environment.NewLine)
        End If
        ' In a SiGeCl2 walk-through, the comma key shows a warning, then every line feed is
        ' removed, joining the lines into one, and the caret is put back at its earlier offset.
        If elternForm = Elternformular.SiGeCl2 AndAlso begPro Then
            If e.KeyValue = Keys.Oemcomma Then
                MsgBox("Es kann innerhalb der für die Begehung vorbereiteten Unterweisungsthemen kein weiterer Text eingegeben werden.")
                Dim stelle As Integer = RtfAktuell.SelectionStart
                RtfAktuell.Text = RtfAktuell.Text.Replace(vbLf, "")
                RtfAktuell.SelectionStart = stelle
            End If
        End If
    End Sub
    Private Sub rbMitarbAlle_CheckedChanged(sender As Object, e As EventArgs) Handles RbMitarbAlle.CheckedChanged
        cl_Mitarbeiter()
    End Sub
    ''' <summary>
    ''' On closing the list, a selected employee name is appended; the combo is then cleared and all
    ''' lists are refilled, so the new line drops out of the choices.
    ''' </summary>
    Private Sub cbMitarbeiter_Close2(sender As Object, e As EventArgs) Handles CbMitarbeiter.DropDownClosed
        Try
            If CbMitarbeiter.SelectedIndex <> -1 Then
                Dim scb1txt As String


                scb1txt = CbMitarbeiter.SelectedItem.ToString
                CbMitarbeiter.Text = scb1txt

                neuerText(CbMitarbeiter.Text)
            End If
            CbMitarbeiter.Text = ""
            cl_ListenFuellen()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "M29313")
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the employee combo from address rows flagged Mitarbeiter, restricted to the current
    ''' company (UOrgNr) when "assigned" is selected. Any text the user has typed is kept in
    ''' tatsName and put back after the rebinding.
    ''' </summary>
    Private Sub cl_Mitarbeiter()
        Try
            Dim SQL As String = ""
            Dim tatsName As String = Nothing
            Dim db_rs As New DBDaten(AppGlobals.FDB)

            Dim txte As String = CbMitarbeiter.Text
            tatsName = txte
            ' erzeugeListe refills the very list instance bound here; detaching first lets the
            ' rebinding below show the new contents.
            CbMitarbeiter.DataSource = Nothing
            If DatabaseUpdater.AlreadyResolved Then
                If RbMitarbAlle.Checked Then
                    SQL = "select * from Adre" & 1 & " where Mitarbeiter <> 0"
                Else
                    SQL = "select * from Adre" & 1 & " where Mitarbeiter <> 0 and schlagwort = " & UOrgNr
                End If
            Else
                If RbMitarbAlle.Checked Then
                    SQL = "select * from Adre" & 1 & " where Mitarbeiter <> 0"
                Else

                    SQL = "select * from Adre" & 1 & " where Mitarbeiter <> 0 and schlagwort = " & UOrgNr
                End If

            End If
            erzeugeListe(SQL, db_rs, gefahrStringListeMA)

            CbMitarbeiter.DataBindings.Clear()

            'Daten einlesen

            If gefahrStringListeMA.Count = 0 Then
                CbMitarbeiter.Items.Add("")
                CbMitarbeiter.Items.Remove("")
            Else
                CbMitarbeiter.DataSource = gefahrStringListeMA

            End If
            ' Clears any selection left by the rebinding, so no name counts as picked until the
            ' user chooses one.
            CbMitarbeiter.SelectedIndex = -1
            CbMitarbeiter.SelectedItem = -1
            CbMitarbeiter.SelectedText = Nothing


            CbMitarbeiter.Text = tatsName
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "M29313")
        End Try
    End Sub
    Private Sub rbNachunternehmerAlle_CheckedChanged(sender As Object, e As EventArgs) Handles RbNachunternehmerAlle.CheckedChanged
        cl_Nachunternehmer()
    End Sub

    Private Sub cbNachunternehmer_Close2(sender As Object, e As EventArgs) Handles CbNachunternehmer.DropDownClosed
        Try
            If CbNachunternehmer.SelectedIndex <> -1 Then
                Dim scb1txt As String


                scb1txt = CbNachunternehmer.SelectedItem.ToString
                CbNachunternehmer.Text = scb1txt

                neuerText(CbNachunternehmer.Text)
            End If
            CbNachunternehmer.Text = ""
            cl_ListenFuellen()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "M29313")
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as cl_Mitarbeiter, but for address rows flagged firma; the results go into
    ''' gefahrStringListeAdr, shown through CbNachunternehmer.
    ''' </summary>
    Private Sub cl_Nachunternehmer()
        Try
            Dim SQL As String = ""
            Dim tatsName As String = Nothing
            Dim db_rs As New DBDaten(AppGlobals.FDB)

            Dim txte As String = CbNachunternehmer.Text
            tatsName = txte
            CbNachunternehmer.DataSource = Nothing
            If DatabaseUpdater.AlreadyResolved Then
                If RbNachunternehmerAlle.Checked Then
                    SQL = "select * from Adre" & 1 & " where firma <> 0"
                Else
                    SQL = "select * from Adre" & 1 & " where firma <> 0 and schlagwort = " & UOrgNr
                End If
            Else
                If RbNachunternehmerAlle.Checked Then
                    SQL = "select * from Adre" & 1 & " where firma <> 0"
                Else
                    SQL = "select * from Adre" & 1 & " where firma <> 0 and schlagwort = " & UOrgNr
                End If
            End If


            erzeugeListe(SQL, db_rs, gefahrStringListeAdr)

            'Daten einlesen

            If gefahrStringListeAdr.Count = 0 Then
                CbNachunternehmer.Items.Add("")
                CbNachunternehmer.Items.Remove("")
            Else
                CbNachunternehmer.DataSource = gefahrStringListeAdr
                CbNachunternehmer.DisplayMember = "Kompletter_Name"
            End If


            CbNachunternehmer.SelectedIndex = -1
            CbNachunternehmer.SelectedItem = -1
            CbNachunternehmer.SelectedText = Nothing


            CbNachunternehmer.Text = tatsName
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "M29313")
        End Try
    End Sub
    ''' <summary>
    ''' Same close handling as the employee combo, for the company data list in CbStandard.
    ''' </summary>
    Private Sub cbStandard_Close2(sender As Object, e As EventArgs) Handles CbStandard.DropDownClosed
        Try
            If CbStandard.SelectedIndex <> -1 Then
                Dim scb1txt As String


                scb1txt = CbStandard.SelectedItem.ToString
                CbStandard.Text = scb1txt

                neuerText(CbStandard.Text)
            End If
            CbStandard.Text = ""
            cl_ListenFuellen()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "M29313")
        End Try
    End Sub
    ''' <summary>
    ''' Reloads CbStandard from every Firmendaten row through gefahrStringListe, using the same
    ''' detach, refill and rebind pattern as the other two combos, and keeps the typed text.
    ''' </summary>
    Private Sub cl_Unternehmer()
        Try
            Dim SQL As String = ""
            Dim tatsName As String = Nothing
            Dim db_rs As New DBDaten(AppGlobals.SecondaryConnection)

            Dim txte As String = CbStandard.Text
            tatsName = txte
            CbStandard.DataSource = Nothing
            If DatabaseUpdater.AlreadyResolved Then
                SQL = "select * from Firmendaten"
            Else
                SQL = "select * from Firmendaten"
            End If
            erzeugeListe(SQL, db_rs, gefahrStringListe)

            'Daten einlesen

            If gefahrStringListe.Count = 0 Then
                CbStandard.Items.Add("")
                CbStandard.Items.Remove("")
            Else
                CbStandard.DataSource = gefahrStringListe
                CbStandard.DisplayMember = "Kompletter_Name"
            End If


            CbStandard.SelectedIndex = -1
            CbStandard.SelectedItem = -1
            CbStandard.SelectedText = Nothing


            CbStandard.Text = tatsName
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "M29313")
        End Try
    End Sub
    ''' <summary>
    ''' Clears the given list and refills it with Kompletter_Name from each row the query returns.
    ''' Unlike the C1 fills, exclusion needs an exact line match: "Müller" is skipped only when a
    ''' trimmed line is exactly "Müller".
    ''' </summary>
    Private Sub erzeugeListe(SQL As String, db_rs As DBDaten, liste As List(Of String))
        Try
            liste.Clear()
            db_rs.HoleDaten(SQL, True, False)
            For Each r As DataRow In db_rs.Tabelle.Rows
                Dim zeilentext As String = r("Kompletter_Name").ToString
                If Not gefahrStringListeNachUntInkl.Contains(zeilentext) Then liste.Add(zeilentext)
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "M29313")
        End Try
    End Sub

    ''' <summary>
    ''' Refills all lists when focus leaves the text, so typed edits are reflected in the
    ''' exclusions.
    ''' </summary>
    Private Sub RTFAktuell_Leave(sender As Object, e As EventArgs) Handles RtfAktuell.Leave
        cl_ListenFuellen()
    End Sub
    ''' <summary>
    ''' Before each keystroke, stores the text as the fallback that TextChanged restores, but only
    ''' while the RTF length is still within dbFeldlaenge.
    ''' </summary>
    Private Sub RTFAktuell_KeyDown(sender As Object, e As KeyEventArgs) Handles RtfAktuell.KeyDown
        Try
            If dbFeldlaenge <> -1 Then
                Dim aktl As Integer
                aktl = Len(RtfAktuell.Rtf)
                If aktl <= dbFeldlaenge Then 'Eingabe liegt innerhalb des maximalen Datenbankfeldmaßes
                    letzterEintrag = RtfAktuell.Text
                End If
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "M29313")
        End Try
    End Sub
    ''' <summary>
    ''' Leaving any picker discards half-typed combo text and restores the OK and Cancel keys that
    ''' cl_alarm removed.
    ''' </summary>
    Private Sub cl_Zurueck(sender As Object, e As EventArgs) Handles C1CmbWerte.Leave, CbStandard.Leave, CbMitarbeiter.Leave, CbNachunternehmer.Leave
        Try
            CbMitarbeiter.Text = ""
            CbNachunternehmer.Text = ""
            CbStandard.Text = ""

            AcceptButton = CtlDreiButtons.btnOK
            CancelButton = CtlDreiButtons.btnCancel
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "M29313")
        End Try
    End Sub
    ''' <summary>
    ''' While a picker has focus, Enter and Escape must reach the combo handlers instead of closing
    ''' the dialog.
    ''' </summary>
    Private Sub cl_alarm(sender As Object, e As EventArgs) Handles C1CmbWerte.Enter, CbStandard.Enter, CbMitarbeiter.Enter, CbNachunternehmer.Enter
        CancelButton = Nothing
        AcceptButton = Nothing
    End Sub

    Private Sub frmSigeDirFeldwert_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Divides the designed height by the scale factor, e.g. 150 pixels at UiScale 1.5 become
        ' 100.
        RtfAktuell.Height = CInt(RtfAktuell.Height / DatabaseUpdater.UiScale)
    End Sub

End Class
