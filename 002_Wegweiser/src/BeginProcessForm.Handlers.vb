' Code-behind handlers for a form that manages a record and its grid of measures: opening the
' document manager, help PDFs and films, drawing and editing RTF grid cells, and talking to a
' cloud back end. The form's `_mode` decides which document table, caption and help key are used.
' Cell editing is allowed only in Crossed mode. A double-click goes to `tunSpKlck`, which opens a
' `frmSigeDirFeldwert` dialog, directly or through `FeldwertSetzen`, and then writes the result
' back with `SaveRowFields`. `setErstellung` reads and writes a status column on a `MobileGeraete`
' row and the `ErstellungVon`/`Ansprechpartner` fields of `_recordData`. It calls the cloud
' helpers and `setPrmSt`, which then refreshes the grid, the status display and which controls are
' enabled.
Imports C1.Win.C1FlexGrid
Imports lorreVel

Partial Public Class BeginProcessForm
    Inherits frmParGrand

    Private Sub xxd_Click(sender As Object, e As EventArgs) Handles btnDokumente.Click

        Try
            ' Opens the document manager as a modal dialog; the mode picks the document table and
            ' the caption, whose text is taken from the first row of `_recordData`. In any mode
            ' other than the four listed, `Tabelle` and `Aufruftext` are left unset.
            Dim idx As New frmDokuVerwaltung
            With idx
                Select Case _mode
                    Case DatabaseUpdater.HighlightKind.Neu
                        .Tabelle = DokuLok
                        .Aufruftext = "Anlage Gefährdungsbeurteilung:  " & _recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(13887)).ToString & vbLf & vbLf
                    Case DatabaseUpdater.HighlightKind.Edit, DatabaseUpdater.HighlightKind.[ReadOnly]
                        .Aufruftext = "Anlage zum Standort:  " & _recordData.Tabelle.Rows(0)("Standort").ToString & vbLf & vbLf
                        .Tabelle = Doku
                    Case DatabaseUpdater.HighlightKind.Crossed
                        .Aufruftext = "Anlage zur Proj.Nr.  " & _recordData.Tabelle.Rows(0)("Auftragsnr").ToString & vbLf & vbLf
                        .Tabelle = Dokupro
                End Select
                .PrmSt = PermissionLevel
                .Text = "Dokumentenverwaltung"
                .btnAusVorlage.Enabled = False
                .ExtNr = HauptNr.ToString
                ' The fade-in runs before the blocking `ShowDialog` and the fade-out after it
                ' returns, so the dim effect lasts exactly as long as the dialog is open.
                FadeEffect.BeginFadeIn(Me, False)
                .ShowDialog()
                FadeEffect.BeginFadeOut(Me)
            End With
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Hinweis31)
        End Try

    End Sub

    Private Sub picF1_Click(sender As Object, e As EventArgs) Handles picF1.Click
        ' The help destination key is the form's `Name` plus a suffix: one suffix for new records
        ' and `FilmBegProUebersicht` for every other mode. The film handler below uses the same
        ' key rule.
        If _mode = DatabaseUpdater.HighlightKind.Neu Then
            lorreVel.Hilfe.pdfNamedDest(Me.Name + ResourceStrings.LookupString(222070))
        Else
            lorreVel.Hilfe.pdfNamedDest(Me.Name + FilmBegProUebersicht)
        End If
    End Sub

    Private Sub xxi_Click(sender As Object, e As EventArgs) Handles picFilm.Click
        If _mode = DatabaseUpdater.HighlightKind.Neu Then
            Hilfe.showFilm(Me.Name + ResourceStrings.LookupString(222070))
        Else
            Hilfe.showFilm(Me.Name + FilmBegProUebersicht)
        End If
    End Sub

    ''' <summary>
    ''' Klick auf Radiobutton
    ''' </summary>
    Private Sub ThirdRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles ThirdRadioButton.CheckedChanged

        Dim rb As RadioButton
        ' The array holds a single button, so only `ThirdRadioButton` is restyled: when checked it
        ' turns red and bold at 9 pt, and when unchecked it goes back to black in the shared
        ' standard font.
        For Each rb In {ThirdRadioButton}
            If rb.Checked Then
                Dim whoFont As New Drawing.Font(modShared.gFntStd.FontFamily, 9, FontStyle.Bold, GraphicsUnit.Point, CType(1, Byte))

                rb.ForeColor = Color.Red
                rb.Font = whoFont
            Else
                rb.ForeColor = Color.Black
                rb.Font = modShared.gFntStd
            End If
        Next
    End Sub

    Private Sub DataGrid_OwnerDrawCell(sender As Object, e As OwnerDrawCellEventArgs) Handles DataGrid.OwnerDrawCell

        Try
            Dim str As String
            str = DataGrid.GetDataDisplay(e.Row, e.Col)
            ' Cells whose display text is RTF markup are drawn by `_rtfBuilder` instead of the
            ' grid, so the raw markup is never shown. All other cells fall through to the grid's
            ' default drawing.
            If str.StartsWith("{\rtf1") Then
                e.DrawCell(DrawCellFlags.Background)
                _rtfBuilder.Rtf = str
                _rtfBuilder.ForeColor = e.Style.ForeColor
                _rtfBuilder.BackColor = e.Style.BackColor
                ' The RTF text and the border are drawn only when the cell's left edge is past x =
                ' 0; the background is drawn in either case.
                If e.Bounds.X > 0 Then
                    _rtfBuilder.RenderTo(e.Graphics, e.Bounds)
                    e.DrawCell(DrawCellFlags.Border)
                End If
                ' Setting `Handled` stops the grid from drawing the cell again on top of the
                ' rendered RTF.
                e.Handled = True
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Hinweis31)
        End Try

    End Sub

    Private Sub DataGrid_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles DataGrid.MouseDoubleClick

        Dim ht As HitTestInfo = DataGrid.HitTest(e.Location)
        ' The hit-tested row 0 is ignored. `tunSpKlck` itself works from `RowSel`/`ColSel` rather
        ' than from this hit test, and it also refuses rows below 1.
        If ht.Row = 0 Then Exit Sub
        tunSpKlck()

    End Sub

    Private Function gefOrgNr() As Integer
        ' Returns -1 when `qryproj` has no row for `HauptNr`; otherwise it returns the first
        ' `Auftragsnr`.
        Dim erg As Integer = -1
        Dim strAuftragNr As String
        Dim db As New DBDaten(AppGlobals.FDB)
        Dim bOk As Boolean
        'GefOrgNr holen
        strAuftragNr = "SELECT Auftragsnr FROM qryproj WHERE Beurteilung =" & HauptNr
        bOk = db.HoleDaten(strAuftragNr, True, False)
        If db.Tabelle.Rows.Count > 0 Then
            erg = DirectCast(db.Tabelle.Rows(0)(0), Integer)
        End If
        Return erg
    End Function

    ''' <summary>
    ''' Shared edit path for columns 8 and 9. It fills the dialog with the cell's current text,
    ''' shows the dialog, and on OK writes back the converted RTF and saves the row. The caller must
    ''' already have set the dialog's caption, column and flags.
    ''' </summary>
    Private Sub FeldwertSetzen(ByVal Spalte As Integer, ByVal Zeile As Integer, ByVal elternForm As frmSigeDirFeldwert)
        Try

            With elternForm
                ' `gefOrgNr` runs a database query each time a cell is edited.
                .UOrgNr = gefOrgNr()
            End With

            If DataGrid.Rows(Zeile)(Spalte) Is Nothing Then
                elternForm.RtfAktuell.Rtf = ""
            Else
                Dim cellText As String
                cellText = DataGrid.Rows(Zeile)(Spalte).ToString

                ' The `CoUml16` marker is removed before editing, so the dialog never shows it.
                ' RTF content is loaded as RTF; any other content is loaded as plain text.
                If cellText.Contains(CoUml16) Then

                    cellText = cellText.Replace(CoUml16, "")
                End If
                If cellText.StartsWith("{\rtf1") Then
                    elternForm.RtfAktuell.Rtf = cellText
                Else
                    elternForm.RtfAktuell.Text = cellText
                End If
            End If
            If elternForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim suchstring1 As String
                Dim ersatzstring1 As String
                suchstring1 = CoUml12
                ersatzstring1 = ResourceStrings.LookupString(165093)

                ' The two replacements have to run in this order. The second one inserts
                ' `suchstring1` again, so running it first would let the first replacement rewrite
                ' those new occurrences. If the edited RTF does not contain `suchstring1`, the
                ' cell is not written, but the row is still saved and marked as changed.
                If elternForm.RtfAktuell.Rtf.Contains(suchstring1) Then
                    Dim ret As String
                    Dim ret2 As String
                    ret = elternForm.RtfAktuell.Rtf.Replace(suchstring1, ersatzstring1)
                    ret2 = ret.Replace(CoUml18, suchstring1 & CoUml101)
                    DataGrid.Rows(Zeile)(Spalte) = ret2
                End If

                DataGrid.Update()
                SaveRowFields(DataGrid.Rows(Zeile), Spalte, _documentData)

                DataGrid.Update()

                PairButtons.HasChanged = True
            Else
                Zeile = -1

            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Hinweis31)
        End Try

    End Sub

    ''' <summary>
    ''' Entry point for editing the selected cell; it does nothing unless the form is in Crossed
    ''' mode.
    ''' </summary>
    Private Sub tunSpKlck()
        Try

            Dim Spalte As Integer
            Spalte = DataGrid.ColSel

            Dim Zeile As Integer
            Zeile = DataGrid.RowSel
            If _mode = DatabaseUpdater.HighlightKind.Crossed Then
                ' Editing requires a permission level of at least 2. `setPrmSt(True)` sets level 1
                ' and so turns this path off.
                If PermissionLevel < 2 Then

                    Exit Sub

                End If
                ' Rows below 1 are skipped, and so is any row whose column 4 is empty.
                If Zeile >= 1 Then
                    If DataGrid.Rows(Zeile)(4) Is Nothing Then
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
                Dim ziel As CellStyle
                ziel = DataGrid.GetCellStyle(Zeile, Spalte)
                Dim genFw As New frmSigeDirFeldwert
                genFw.elternForm = frmSigeDirFeldwert.Elternformular.SiGeDir
                genFw.begPro = True
                ' Columns 8 and 9 go through `FeldwertSetzen` and pass the two responsibility
                ' flags in both directions, so a choice made in one dialog carries over to the
                ' next. Column 11 is handled inline below, without the flags and without `UOrgNr`.
                ' Every other column only disposes the dialog.
                Select Case Spalte
                    Case 8
                        genFw.Text = "Erstellung"
                        genFw.Dokuspalte = frmSigeDirFeldwert.Spaltennamen.Erstellung
                        genFw.mitarbZustaendigChecked = Me._employeeResponsible
                        genFw.nachuntZustaendigChecked = Me._isFilterActive
                        FeldwertSetzen(Spalte, Zeile, genFw)
                        Me._employeeResponsible = genFw.mitarbZustaendigChecked
                        Me._isFilterActive = genFw.nachuntZustaendigChecked
                        genFw.Dispose()
                        Exit Sub
                    Case 9
                        genFw.Text = "Kontrolle"
                        genFw.Dokuspalte = frmSigeDirFeldwert.Spaltennamen.Kontrolle
                        genFw.mitarbZustaendigChecked = Me._employeeResponsible
                        genFw.nachuntZustaendigChecked = Me._isFilterActive
                        FeldwertSetzen(Spalte, Zeile, genFw)
                        Me._employeeResponsible = genFw.mitarbZustaendigChecked
                        Me._isFilterActive = genFw.nachuntZustaendigChecked
                        genFw.Dispose()
                        Exit Sub
                    Case 11
                        genFw.Text = "Unterlage"
                        genFw.Dokuspalte = frmSigeDirFeldwert.Spaltennamen.Unterlage
                    Case Else
                        genFw.Dispose()
                        Exit Sub
                End Select
                ' Same loading rule as in `FeldwertSetzen`: the `CoUml16` marker is stripped, RTF
                ' is loaded as RTF and anything else as plain text.
                If DataGrid.Rows(Zeile)(Spalte) Is Nothing Then
                    genFw.RtfAktuell.Rtf = ""
                Else
                    Dim cellText As String
                    cellText = DataGrid.Rows(Zeile)(Spalte).ToString

                    If cellText.Contains(CoUml16) Then

                        cellText = cellText.Replace(CoUml16, "")
                    End If
                    If cellText.StartsWith("{\rtf1") Then
                        genFw.RtfAktuell.Rtf = cellText
                    Else
                        genFw.RtfAktuell.Text = cellText
                    End If
                End If

                If genFw.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    Dim neuerText As String
                    Dim suchstring As String
                    Dim ersatzstring As String
                    ersatzstring = ResourceStrings.LookupString(165093)
                    suchstring = CoUml12
                    neuerText = genFw.RtfAktuell.Rtf

                    ' The replacement order matters here for the same reason as in
                    ' `FeldwertSetzen`: the second replace puts `suchstring` back in.
                    If neuerText.Contains(suchstring) Then
                        neuerText = neuerText.Replace(suchstring, ersatzstring)
                        neuerText = neuerText.Replace(CoUml18, suchstring & CoUml101)

                        DataGrid.Rows(Zeile)(Spalte) = neuerText
                    End If
                    DataGrid.Update()
                    SaveRowFields(DataGrid.Rows(Zeile), Spalte, _documentData)

                    DataGrid.Update()
                    PairButtons.HasChanged = True
                Else
                    Zeile = -1
                End If
                genFw.Dispose()

            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Hinweis31)
        End Try
    End Sub

    Private Sub DataGrid_MouseMove(sender As Object, e As MouseEventArgs) Handles DataGrid.MouseMove
        Try
            Dim mRow As Integer = DataGrid.MouseRow
            Dim mCol As Integer = DataGrid.MouseCol
            Dim str As String

            ' Only data rows (`mRow` above 0) and valid columns give a tooltip, because `MouseRow`
            ' and `MouseCol` report -1 when the pointer is outside any cell.
            If mRow > 0 And mCol > -1 Then

                Dim x As String = DataGrid.GetDataDisplay(mRow, mCol)
                If x IsNot Nothing Then
                    ' RTF cells are converted to plain text through a temporary `RtfText`. The
                    ' literal tokens "VBCRLF" and "VBTab" become a line break and four spaces.
                    If x.StartsWith("{\rtf1") Then
                        Dim r As New RtfText()
                        r.Rtf = x
                        str = r.Text
                    Else
                        str = DataGrid.GetDataDisplay(mRow, mCol)
                        If str = "VBCRLF" Then
                            str = vbCrLf
                        End If
                        If str = "VBTab" Then
                            str = "    "
                        End If
                    End If

                    ' `_filterText` caches the last tooltip text, so `SetToolTip` runs only when
                    ' the pointer moves to a cell with different text. The cache keeps the
                    ' `CoUml16` marker, but the text that is displayed has it removed.
                    If _filterText <> str Then
                        _filterText = str
                        If str.Contains(CoUml16) Then
                            HelpTooltip.SetToolTip(DataGrid, _filterText.Replace(CoUml16, ""))
                        Else
                            HelpTooltip.SetToolTip(DataGrid, _filterText)
                        End If
                    End If
                End If

            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Hinweis31)
        End Try

    End Sub

    ''' <summary>
    ''' Lets the user pick a `MobileGeraete` entry and returns its name, mobile number and the
    ''' decrypted `MAKennwort` value, in that order.
    ''' </summary>
    Private Function holeKontakte() As List(Of String)
        Dim erg As New List(Of String)

        Try

            Dim bIko As New DBDaten(AppGlobals.FDB)
            Dim ikoID As String = PrintHelpers.ShowSelectionDialogWithUnit(AppGlobals.SelectedTabNames.MobileGeraete, False, 0, False, False, True, Nothing, "", "", Nothing)
            Dim ikoOk As Boolean
            Dim abName As String
            Dim abMobil As String
            ' In VB, comparing a string with `Nothing` treats `Nothing` as an empty string, so an
            ' empty selection also takes the else branch and returns the one-item placeholder
            ' list.
            If ikoID <> Nothing Then
                Dim stiSql As String
                stiSql = ResourceStrings.LookupString(221550) & ikoID
                ikoOk = bIko.HoleDaten(stiSql, True, False)
                ' The list is filled only when exactly one row matches. Zero or several matches
                ' return an empty list. If an exception occurs, the list is returned holding
                ' whatever was added before the error.
                If bIko.AnzahlZeilen = 1 Then
                    abName = bIko.Tabelle.Rows(0)("MAName").ToString
                    abMobil = bIko.Tabelle.Rows(0)("MAMobil").ToString
                    Dim encKennwort As String
                    encKennwort = clsVerschl.TextEntschluesseln(bIko.Tabelle.Rows(0)("MAKennwort").ToString).ToString
                    erg.Add(abName)
                    erg.Add(abMobil)
                    erg.Add(encKennwort)
                End If
            Else
                erg.Add("keine Kontakte eingetragen")
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Hinweis31)
        End Try
        Return erg
    End Function

    Private Function putNewLongRunner() As String
        ' Returnwert ist ggf. die Uuid, mit der der eindeutige Job identifiziert wird
        ' putNewLongRunner() fügt einen neuen Job in die Tabelle bbw_HouseKeepers ein.

        Dim Return_Value As String = ""
        Dim dbKLR As New DBDaten(AppGlobals.FDB)
        Dim dbRow As DataRow
        Dim derString As Guid = Guid.NewGuid()
        Dim UpCallerStr As String = _cloudSettings(1) + Paths(1) + "begPro2Wert"

        Try
            ' The `TOP 1` query is used to get the table's column layout, so that `NewRow` has all
            ' the columns. The loaded row itself is not changed.
            dbKLR.HoleDaten("SELECT TOP 1 * FROM bbw_HouseKeepers", True, False)
            dbRow = dbKLR.Tabelle.NewRow
            dbRow("Uuid") = derString.ToString
            ' `Paths(0)` and `_cloudSettings(4)` must hold integer text, because `CInt` throws
            ' otherwise and the method then returns an empty string.
            dbRow("KontaktID") = CInt(Paths(0))
            dbRow("AppID") = CInt(_cloudSettings(4))
            dbRow("PassciID") = CInt(_recordData.Tabelle.Rows(0)("Auftraggeber"))
            dbRow("Operation") = 1
            dbRow("JsonFilURL") = ""
            dbRow("Gefaehrdungsbeurteilungsname") = _recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(13887)).ToString
            dbRow("LastUpdate") = DateTime.Now
            dbRow(ResourceStrings.LookupString(150748)) = 1
            dbRow("passID") = _basePath
            dbRow("UpCaller") = UpCallerStr
            dbKLR.Tabelle.Rows.Add(dbRow)
            ' The new GUID is returned only when `Speichern` reports something other than -1. A
            ' failed save or any exception returns an empty string.
            If dbKLR.Speichern("", Nothing) <> -1 Then
                Return_Value = derString.ToString
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Hinweis31)
        End Try
        Return Return_Value
    End Function

    Private Function putNewShortRunnerAndReturnErrString(ByVal LoginStringErrNr As Integer) As String

        Dim Return_Value As String = ResourceStrings.LookupString(222941)
        Dim UpCallerStr As String = ""

        ' Codes 1 and 5 through 9 share one caller name. Codes 2 and 3 have their own names. Code
        ' 4 and any unlisted code leave `UpCallerStr` empty, and that empty value is still passed
        ' to the delete request.
        Select Case LoginStringErrNr

            Case Is = 1
                UpCallerStr = "begPro20Es_existiert_kein_kontakt"
            Case Is = 2
                UpCallerStr = "begPro20Es_sind_mehrere_Kontakte_vorhanden"
            Case Is = 3
                UpCallerStr = ResourceStrings.LookupString(222755)
            Case 5, 6, 7, 8, 9
                UpCallerStr = "begPro20Es_existiert_kein_kontakt"
        End Select

        ' Errors from the delete request are discarded. The method returns the same fixed lookup
        ' string whatever the code is and whether or not the request succeeds.
        Try

            clsWeb.httpWebRqDel(Paths(1), _cloudSettings(2), _cloudSettings(3), _cloudSettings(1), _currentCustomerId, UpCallerStr)
        Catch ex As Exception
        End Try

        Return Return_Value

    End Function

    Private Function setErstellung(ByVal Modus As Integer, ByVal JVNrZustMA As String) As String

        Dim Return_Value As String = ResourceStrings.LookupString(222763)
        Dim db As New DBDaten(AppGlobals.FDB)
        ' Loads the `MobileGeraete` row for the given `JVNR`. The status column's old value is
        ' copied into a second column, and then it decides which cloud delete request is sent,
        ' before the switch below writes the new status.
        Dim ikoOk As Boolean = db.HoleDaten("SELECT * FROM MobileGeraete WHERE JVNR='" & SqlTextLiteral(JVNrZustMA) & "'", True, False)
        Dim LoginStringErrNr As Integer = CInt(db.Tabelle.Rows(0)(ResourceStrings.LookupString(150748)))
        db.Tabelle.Rows(0)(ResourceStrings.LookupString(144321)) = LoginStringErrNr
        putNewShortRunnerAndReturnErrString(LoginStringErrNr)

        Try

            ' The switch writes `Modus` itself as the new status, except that 61 writes 6 and 10
            ' changes nothing. Modus 1 gives permission level 1; modes 2, 3, 4 and 10 leave the
            ' level unchanged; every other listed mode gives level 2. For example, Modus 61 stores
            ' status 6, clears `Ansprechpartner`, and sends a delete request with an empty name.
            Select Case Modus
                Case Is = 1
                    db.Tabelle.Rows(0)(ResourceStrings.LookupString(150748)) = 1
                    _recordData.Tabelle.Rows(0)("Ansprechpartner") = JVNrZustMA
                    _recordData.Tabelle.Rows(0)("ErstellungVon") = 1
                    setPrmSt(True)

                Case Is = 2
                    db.Tabelle.Rows(0)(ResourceStrings.LookupString(150748)) = 2
                    _recordData.Tabelle.Rows(0)("ErstellungVon") = 1
                    _recordData.Tabelle.Rows(0)("Ansprechpartner") = JVNrZustMA

                Case Is = 3
                    db.Tabelle.Rows(0)(ResourceStrings.LookupString(150748)) = 3
                    _recordData.Tabelle.Rows(0)("ErstellungVon") = 2
                    _recordData.Tabelle.Rows(0)("Ansprechpartner") = JVNrZustMA

                Case Is = 4
                    db.Tabelle.Rows(0)(ResourceStrings.LookupString(150748)) = 4

                    _recordData.Tabelle.Rows(0)("ErstellungVon") = 0
                    _recordData.Tabelle.Rows(0)("Ansprechpartner") = ""

                Case Is = 5

                    db.Tabelle.Rows(0)(ResourceStrings.LookupString(150748)) = 5

                    _recordData.Tabelle.Rows(0)("ErstellungVon") = 0
                    _recordData.Tabelle.Rows(0)("Ansprechpartner") = ""
                    clsWeb.httpWebRqPutStatFile(Paths(1), _cloudSettings(2), _cloudSettings(3), _cloudSettings(1), JVNrZustMA, ResourceStrings.LookupString(222755))
                    setPrmSt(False)

                Case Is = 6
                    db.Tabelle.Rows(0)(ResourceStrings.LookupString(150748)) = 6
                    _recordData.Tabelle.Rows(0)("ErstellungVon") = 0
                    _recordData.Tabelle.Rows(0)("Ansprechpartner") = ""
                    clsWeb.httpWebRqPutStatFile(Paths(1), _cloudSettings(2), _cloudSettings(3), _cloudSettings(1), JVNrZustMA, "Muss ich noch")
                    setPrmSt(False)

                Case 61
                    db.Tabelle.Rows(0)(ResourceStrings.LookupString(150748)) = 6
                    _recordData.Tabelle.Rows(0)("ErstellungVon") = 0
                    _recordData.Tabelle.Rows(0)("Ansprechpartner") = ""
                    clsWeb.httpWebRqDel(Paths(1), _cloudSettings(2), _cloudSettings(3), _cloudSettings(1), JVNrZustMA, "")
                    setPrmSt(False)

                Case Is = 7
                    db.Tabelle.Rows(0)(ResourceStrings.LookupString(150748)) = 7
                    _recordData.Tabelle.Rows(0)("ErstellungVon") = 0
                    _recordData.Tabelle.Rows(0)("Ansprechpartner") = ""
                    clsWeb.httpWebRqDel(Paths(1), _cloudSettings(2), _cloudSettings(3), _cloudSettings(1), JVNrZustMA, "")
                    setPrmSt(False)

                Case Is = 8
                    db.Tabelle.Rows(0)(ResourceStrings.LookupString(150748)) = 8
                    _recordData.Tabelle.Rows(0)("ErstellungVon") = 0
                    _recordData.Tabelle.Rows(0)("Ansprechpartner") = ""
                    clsWeb.httpWebRqPutStatFile(Paths(1), _cloudSettings(2), _cloudSettings(3), _cloudSettings(1), JVNrZustMA, "Muss wieder Revision")
                    setPrmSt(False)

                Case Is = 9
                    db.Tabelle.Rows(0)(ResourceStrings.LookupString(150748)) = 9
                    _recordData.Tabelle.Rows(0)("ErstellungVon") = 0
                    _recordData.Tabelle.Rows(0)("Ansprechpartner") = ""
                    clsWeb.httpWebRqPutStatFile(Paths(1), _cloudSettings(2), _cloudSettings(3), _cloudSettings(1), JVNrZustMA, ResourceStrings.LookupString(222835))
                    setPrmSt(False)

                Case Is = 11
                    db.Tabelle.Rows(0)(ResourceStrings.LookupString(150748)) = 11
                    _recordData.Tabelle.Rows(0)("ErstellungVon") = 0
                    _recordData.Tabelle.Rows(0)("Ansprechpartner") = ""
                    setPrmSt(False)

                Case Is = 10

            End Select

            ' The two status files are deleted only for Modus 3 and 5 through 9. Modus 61 is
            ' outside that range and keeps them.
            If Modus = 3 Or (Modus >= 5 And Modus <= 9) Then

                clsWeb.httpWebRqDel(Paths(1), _cloudSettings(2), _cloudSettings(3), _cloudSettings(1), JVNrZustMA, "First.StatusFile")
                clsWeb.httpWebRqDel(Paths(1), _cloudSettings(2), _cloudSettings(3), _cloudSettings(1), JVNrZustMA, "LastPulse.StatusFile")
            End If

            ' Modus 6, 7, 8, 9 and 11 stamp today's date into one date column. Every other mode,
            ' including 61 and 10, stamps it into the other one.
            If Modus = 6 Or Modus = 7 Or Modus = 8 Or Modus = 9 Or Modus = 11 Then

                db.Tabelle.Rows(0)(ResourceStrings.LookupString(144181)) = Today

            Else

                db.Tabelle.Rows(0)(ResourceStrings.LookupString(144190)) = Today

            End If

            ' The record and the device row are saved before the JSON update, so `updateJson2`
            ' sees the new values when it reads the database.
            _recordData.Speichern("", Nothing)
            db.Speichern("", Nothing)

            Dim gefName As String = _recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(13887)).ToString
            clsMbl.updateJson2(DatabaseUpdater.AlreadyResolved, JVNrZustMA, gefName, _basePath, AppGlobals.FDB)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Hinweis31)

        End Try

        ' The return value is the fixed lookup string set at the start, whatever the mode is and
        ' whether or not an error occurred.
        Return Return_Value

    End Function

    Private Function ullNr(ByVal gefNrxx As Integer) As String

        Dim Return_Value As String = Hinweis31
        Dim dbGef As New DBDaten(AppGlobals.FDB)

        Try
            dbGef.HoleDaten("SELECT Gefaehrdungsbeurteilung " &
                            "FROM Beurteilung " &
                            "WHERE Auftragsnr = " & gefNrxx & ";", True, False)

            ' The number of matching rows decides the result. One row returns its
            ' `Gefaehrdungsbeurteilung` value, and zero rows return `Hinweis31` unchanged.
            Dim gefNr As Integer = dbGef.Tabelle.Rows.Count
            Dim stname As String

            If gefNr > 1 Then

                ' For several rows, the text depends on how many digits the count has. For
                ' example, 3 rows give "Es gibt " & `Hinweis31` & "3", 12 rows give "Es gibt 12",
                ' and 150 rows give "Es gibt Gefaehrdungsbeurteilung keine Nummer".
                Select Case gefNr.ToString.Length
                    Case Is = 1
                        stname = Hinweis31 & gefNr.ToString
                    Case Is = 2
                        stname = gefNr.ToString
                    Case Else
                        stname = "Gefaehrdungsbeurteilung keine Nummer"
                End Select

                Return_Value = "Es gibt " & stname
            End If

            If gefNr = 1 Then
                Return_Value = dbGef.Tabelle.Rows(0)("Gefaehrdungsbeurteilung").ToString
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Hinweis31)
        End Try

        Return Return_Value

    End Function

    Private Function putGefaehrdungsbeurteilung(ByVal upUrl As String, ByVal jOjekt As String, ByVal passi As String, ByVal gkBez As String, ByVal gkLogin As String, ByVal gkKenn As String) As String

        Dim Return_Value As String = ""
        Dim Downloadpage As String = ""
        Dim upCaller As String = ""

        Try
            upCaller = _basePath + gkBez + ResourceStrings.LookupString(223124)

            ' The inner handler swallows any failure of the PUT request and leaves the result
            ' empty. The outer handler's error text is set only for exceptions raised outside that
            ' request.
            Try
                Return_Value = clsWeb.httpWebRqPut(upUrl, jOjekt, gkLogin, gkKenn, gkBez, ResourceStrings.LookupString(223135))
            Catch ex As Exception

            End Try

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Hinweis31)
            Return_Value = "FEHLER: Json-Löschung fehlgeschlagen"
        End Try

        Return Return_Value

    End Function

    ''' <summary>
    ''' True gives level 1 and False gives 2. FillMeasureGrid and RefreshStatusDisplay run before
    ''' SetControlsEnabled, which uses the new level.
    ''' </summary>
    Private Sub setPrmSt(ByVal value As Boolean)

        Dim var_bool_Neu As Boolean = value

        If var_bool_Neu = True Then
            Me.PermissionLevel = 1
        Else
            Me.PermissionLevel = 2
        End If

        ' `setPrmSt(True)` sets level 1, and that level makes `tunSpKlck` refuse edits in Crossed
        ' mode.
        Call FillMeasureGrid(False)
        Call RefreshStatusDisplay()

        Call SetControlsEnabled(Me.PermissionLevel)

    End Sub

    Private Function httpUpCall(ByVal UnterauftragsID As String) As String

        Dim Return_Value As String = ""
        Dim db As New DBDaten(AppGlobals.FDB)
        Dim db2 As New DBDaten(AppGlobals.FDB)
        Try

            db.HoleDaten("SELECT * FROM MobileGeraete WHERE JVNR='" & SqlTextLiteral(UnterauftragsID) & "'", True, False)
            ' The second query is built from lookup strings around the device's `AppID`. The
            ' device's `UpCaller` is then checked for a prefix taken from that result.
            db2.HoleDaten(ResourceStrings.LookupString(140170) & db.Tabelle.Rows(0)("AppID").ToString & ResourceStrings.LookupString(22790), True, False)

            If db.Tabelle.Rows(0)("UpCaller").ToString.StartsWith(db2.Tabelle.Rows(0)(ResourceStrings.LookupString(223206)).ToString) Then

                Return_Value = ResourceStrings.LookupString(223202)

            Else

                Return_Value = ResourceStrings.LookupString(223037)

            End If

        Catch ex As Exception
            ' Any exception, such as a missing row in either query, gives the third lookup string
            ' and not one of the two comparison results.
            Return_Value = ResourceStrings.LookupString(223097)
        End Try
        Return Return_Value
    End Function

    ''' <summary>
    ''' Doubles single quotes so the value can go inside a quoted SQL literal. For example, a'b
    ''' becomes a''b, and `Nothing` becomes an empty string.
    ''' </summary>
    Private Shared Function SqlTextLiteral(ByVal value As String) As String
        If value Is Nothing Then
            Return ""
        End If
        Return value.Replace("'", "''")
    End Function

End Class
