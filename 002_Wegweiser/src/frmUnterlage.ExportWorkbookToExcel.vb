' Builds an Excel workbook for the current record when the button is clicked. It makes sure the
' record is saved and Office is available, asks for a target file, copies a template from the
' startup folder there and opens it through Excel interop. It then reads address and company data
' from the database and writes them with form text into header cells. It copies the grid rows into
' the sheet from row 9 down and places scaled pictures below that block for rows that have image
' files. Grouping cells are merged through CollectRowGroups and MergeGroupCells, which share the
' GroupStartRows, SubGroupRows, ItemRows and TotalRows collections; these are cleared in Finally,
' so each export starts with them empty.
Imports lorreVel
Imports lorreVel.modShared
Imports lorreVel.clsJvErr
Imports Microsoft.Office.Interop

Partial Public Class frmUnterlage
    Inherits Form

    ''' <summary>
    ''' Click handler that does the whole export in one pass. The address strings start empty, so a
    ''' null field or a missing address row leaves its cell blank rather than failing.
    ''' </summary>
    Private Sub ExportWorkbookToExcel(sender As Object, e As EventArgs) Handles UnderlayButton.Click
        Dim strFile As String = ""
        Dim rng As Excel.Range, street As String = "", zipCity As String = "", poBox As String = "", name2 As String = "", billingPoBox As String = "", billingAddress As String = "", companyName As String = "", companyStreet As String = ""
        Dim companyZip As String = "", companyCity As String = ""
        Try
            ' A record without an ObjID has not been stored yet; the user may decline or the save
            ' may fail, and both end the export, because ObjID is needed for the query further
            ' down.
            If ObjID = Nothing Then
                If MsgBox(ResourceStrings.LookupString(471253), MsgBoxStyle.YesNo, ResourceStrings.LookupString(50757)) = MsgBoxResult.No Then Exit Sub
                If Speichern() = False Then Exit Sub 'Betrieb speichern
            End If

            ' A nonzero result from the Office check stops the export before any Excel instance is
            ' created.
            If pfcChkMsOffice(ResourceStrings.LookupString(42733), True) <> 0 Then Exit Sub

            ' The Excel instance, workbook and sheet are held in form fields and are set back to
            ' Nothing in Finally.
            _excelApp = New Excel.Application
            Dim sfd As New SaveFileDialog
            sfd.Title = ResourceStrings.LookupString(471158)
            sfd.Filter = ResourceStrings.LookupString(42575)
            sfd.DefaultExt = ResourceStrings.LookupString(42922)
            ' The suggested file name is a resource prefix followed by the name typed on the form.
            sfd.FileName = ResourceStrings.LookupString(471144) & NameTextBox.Text
            sfd.InitialDirectory = DatabaseUpdater.ReportFolderPath

            If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
                strFile = sfd.FileName
                ' Unless the document path is fixed, the chosen folder becomes the initial
                ' directory for the next export.
                If DatabaseUpdater.FixedDocPath = False Then DatabaseUpdater.ReportFolderPath = DocumentTools.GetDirectoryPart(sfd.FileName)
                sfd.OverwritePrompt = True
            Else
                ' Cancelling the dialog ends the export without writing any file.
                Exit Sub
            End If

            'Falls die Kopiervorlage schon vorhanden ist, diese löschen
            If AppGlobals.FileExists(strFile) Then
                ' An existing file at the target is deleted before the template is copied there;
                ' if it cannot be deleted, for example because it is open elsewhere, the user is
                ' told and the export stops.
                Try
                    System.IO.File.Delete(strFile)
                Catch ex As Exception
                    MsgBox(ResourceStrings.LookupString(42800) & strFile & ResourceStrings.LookupString(42789), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End Try
            End If

            ' The template path is the program's startup folder plus a relative path from the
            ' resources. If the template is missing, nothing is copied and the Open below fails
            ' into its own message.
            Dim KopiervorlageOrigPfad As String = Application.StartupPath & ResourceStrings.LookupString(203963)

            If System.IO.File.Exists(KopiervorlageOrigPfad) Then
                FileSystem.FileCopy(KopiervorlageOrigPfad, strFile)
            End If

            Try
                _workbook = _excelApp.Workbooks.Open(strFile)
            Catch ex As Exception
                MsgBox(ResourceStrings.LookupString(42800) & strFile & ResourceStrings.LookupString(42789), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                ' Quits the Excel instance created above so it does not stay running invisibly
                ' after the failed open.
                If _excelApp IsNot Nothing Then _excelApp.Quit()
                Exit Sub
            End Try
            ' Saves once right after opening. DisplayAlerts is then turned off so Excel prompts do
            ' not interrupt the writing that follows.
            _workbook.Save()
            _excelApp.DisplayAlerts = False

            ' The template's active sheet becomes the target and is renamed.
            ExcelSheet = _workbook.ActiveSheet
            ExcelSheet.Name = ResourceStrings.LookupString(196403)

            ' Loads the record by ObjID. Row 0 is read without a count check, so the record must
            ' exist, which the save step above ensures. Only when its reference column is non-null
            ' is the related address row loaded.
            Dim DbG As New lorreVel.DBDaten(AppGlobals.FDB)
            DbG.HoleDaten(ResourceStrings.LookupString(471133) & ObjID, True, False)
            If DbG.Tabelle.Rows(0)(ResourceStrings.LookupString(322403)) IsNot DBNull.Value Then
                Dim DbPCS As New lorreVel.DBDaten(AppGlobals.FDB)
                DbPCS.HoleDaten(ResourceStrings.LookupString(471463) & DbG.Tabelle.Rows(0)(ResourceStrings.LookupString(322403)).ToString, True, False)
                If DbPCS.AnzahlZeilen > 0 Then
                    If DbPCS.Tabelle.Rows(0)(ResourceStrings.LookupString(43173)) IsNot DBNull.Value Then street = DbPCS.Tabelle.Rows(0)(ResourceStrings.LookupString(43173)).ToString 'Strasse1
                    If DbPCS.Tabelle.Rows(0)(ResourceStrings.LookupString(43162)) IsNot DBNull.Value Then zipCity = DbPCS.Tabelle.Rows(0)(ResourceStrings.LookupString(43162)).ToString 'PLZ
                    ' The city is appended after a separator even when the zip is null. So zip
                    ' 12345 with a city gives zip, separator and city, while a null zip gives a
                    ' value that starts with the separator.
                    If DbPCS.Tabelle.Rows(0)(ResourceStrings.LookupString(43151)) IsNot DBNull.Value Then zipCity &= ResourceStrings.LookupString(29325) & DbPCS.Tabelle.Rows(0)(ResourceStrings.LookupString(43151)).ToString 'Ort
                    If DbPCS.Tabelle.Rows(0)(ResourceStrings.LookupString(43177)) IsNot DBNull.Value Then poBox = DbPCS.Tabelle.Rows(0)(ResourceStrings.LookupString(43177)).ToString 'Postfach
                    If DbPCS.Tabelle.Rows(0)(ResourceStrings.LookupString(200393)) IsNot DBNull.Value Then name2 = DbPCS.Tabelle.Rows(0)(ResourceStrings.LookupString(200393)).ToString                  'Name2
                    If DbPCS.Tabelle.Rows(0)(ResourceStrings.LookupString(43855)) IsNot DBNull.Value Then billingAddress = DbPCS.Tabelle.Rows(0)(ResourceStrings.LookupString(43855)).ToString 'Rechnungsstraße
                    ' Billing street and billing city are joined the same way into one value, with
                    ' the same leading-separator case.
                    If DbPCS.Tabelle.Rows(0)(ResourceStrings.LookupString(43848)) IsNot DBNull.Value Then billingAddress &= ResourceStrings.LookupString(29325) & DbPCS.Tabelle.Rows(0)(ResourceStrings.LookupString(43848)).ToString 'Rechnungsort
                    If DbPCS.Tabelle.Rows(0)(ResourceStrings.LookupString(43866)) IsNot DBNull.Value Then billingPoBox = DbPCS.Tabelle.Rows(0)(ResourceStrings.LookupString(43866)).ToString 'Rechnungspostfach
                End If
            End If

            ' Company data comes from a query without parameters, and only its first row is used.
            Dim DbG1 As New lorreVel.DBDaten(AppGlobals.FDB)
            DbG1.HoleDaten(ResourceStrings.LookupString(374468), True, False)
            If DbG1.Tabelle.Rows(0)(ResourceStrings.LookupString(16309)) IsNot DBNull.Value Then companyName = DbG1.Tabelle.Rows(0)(ResourceStrings.LookupString(16309)).ToString
            If DbG1.Tabelle.Rows(0)(ResourceStrings.LookupString(43215)) IsNot DBNull.Value Then companyStreet = DbG1.Tabelle.Rows(0)(ResourceStrings.LookupString(43215)).ToString

            If DbG1.Tabelle.Rows(0)(ResourceStrings.LookupString(43063)) IsNot DBNull.Value Then companyZip = DbG1.Tabelle.Rows(0)(ResourceStrings.LookupString(43063)).ToString
            If DbG1.Tabelle.Rows(0)(ResourceStrings.LookupString(59804)) IsNot DBNull.Value Then companyCity = DbG1.Tabelle.Rows(0)(ResourceStrings.LookupString(59804)).ToString
            ' Unlike zipCity above, the company city gets the zip and separator in front of it
            ' only when a zip exists, so it never starts with the separator.
            If companyZip <> "" Then companyCity = companyZip & ResourceStrings.LookupString(29325) & companyCity


            ' Header cells: the title gets a prefix plus the form name, and one cell gets today's
            ' date in the current culture's short format.
            ExcelSheet(ResourceStrings.LookupString(471439)).Value = ResourceStrings.LookupString(471433) & NameTextBox.Text
            ExcelSheet(ResourceStrings.LookupString(43966)).Value = ResourceStrings.LookupString(204221)

            ExcelSheet(ResourceStrings.LookupString(44088)).Value = ResourceStrings.LookupString(43830)
            ExcelSheet(ResourceStrings.LookupString(471510)).Value = Now.ToShortDateString
            ExcelSheet(ResourceStrings.LookupString(44013)).Value = ResourceStrings.LookupString(43887)
            ExcelSheet(ResourceStrings.LookupString(44114)).Value = name2  'Name 2
            ExcelSheet(ResourceStrings.LookupString(43984)).Value = billingPoBox
            ExcelSheet(ResourceStrings.LookupString(43806)).Value = billingAddress  'Rechnungs-Adresse, Strasse, PLZ, Ort
            ExcelSheet(ResourceStrings.LookupString(471507)).Value = ResourceStrings.LookupString(43198)
            ExcelSheet(ResourceStrings.LookupString(204160)).Value = street 'Strasse 1
            ExcelSheet(ResourceStrings.LookupString(204263)).Value = poBox 'Postfach
            ExcelSheet(ResourceStrings.LookupString(204260)).Value = zipCity 'PLZ, Ort
            ExcelSheet(ResourceStrings.LookupString(471504)).Value = ResourceStrings.LookupString(43263)
            ExcelSheet(ResourceStrings.LookupString(204255)).Value = companyName
            ExcelSheet(ResourceStrings.LookupString(204235)).Value = companyStreet
            ExcelSheet(ResourceStrings.LookupString(204232)).Value = companyCity
            ExcelSheet(ResourceStrings.LookupString(343809)).Value = ResourceStrings.LookupString(471517)
            ' One font is set for every row of the sheet, including rows filled later.
            ExcelSheet.Rows.Font.Name = ResourceStrings.LookupString(19988)

            ExcelSheet(ResourceStrings.LookupString(471439)).Columns.ColumnWidth = 30
            ExcelSheet(ResourceStrings.LookupString(43564)).Rows.RowHeight = 33

            ' The title range is merged, set in bold 16 point, centered vertically, filled light
            ' yellow, wrapped and given a medium black frame.
            rng = ExcelSheet(ResourceStrings.LookupString(471439))
            rng.Merge()
            rng.Font.Bold = True
            rng.Font.Size = 16
            rng.VerticalAlignment = Excel.XlVAlign.xlVAlignCenter
            rng.Interior.Color = RGB(255, 255, 153)
            rng.WrapText = True
            rng.BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, RGB(0, 0, 0))

            ExcelSheet(ResourceStrings.LookupString(471345)).Font.Bold = True
            ExcelSheet(ResourceStrings.LookupString(471333)).Rows.RowHeight = 20
            ExcelSheet(ResourceStrings.LookupString(471333)).BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, RGB(0, 0, 0))

            'Teilnehmer verteilen
            For i As Integer = 3 To 5
                ' For rows 3 to 5, each column letter from the resources is joined with the row
                ' number, for example the letter followed by 3, to form a cell address for
                ' WrapRowText.
                WrapRowText(ResourceStrings.LookupString(44740) + CStr(i))
                WrapRowText(ResourceStrings.LookupString(54188) + CStr(i))
                WrapRowText(ResourceStrings.LookupString(44736) + CStr(i))
            Next
            For i As Integer = 66 To 71
                ' Chr(66) to Chr(71) are the letters B to G. Each range runs from row 2 to row 5
                ' of one column, joined by a resource separator, and gets thin borders.
                ApplyCellBorders(Chr(i) & 2 & ResourceStrings.LookupString(44738) & Chr(i) & 5, ResourceStrings.LookupString(361136), Excel.XlBorderWeight.xlThin)
            Next
            For i As Integer = 2 To 7
                For j As Integer = 65 To 70
                    ' Centers every cell from A2 to F7 vertically.
                    ExcelSheet(Chr(j) & i).VerticalAlignment = Excel.XlVAlign.xlVAlignCenter
                Next
            Next
            'Logo einfügen
            clsBauzeitenExcel.LogoInExcel2(ExcelSheet, ResourceStrings.LookupString(471343))

            ' Adds the resource suffix only when the group text does not already end with it, so
            ' it never appears twice.
            If FreeTextGroup.Text.EndsWith(ResourceStrings.LookupString(44738)) Then
                ExcelSheet(ResourceStrings.LookupString(43030)).Value = FreeTextGroup.Text
            Else
                ExcelSheet(ResourceStrings.LookupString(43030)).Value = FreeTextGroup.Text & ResourceStrings.LookupString(44738)
            End If
            ExcelSheet(ResourceStrings.LookupString(43030)).Font.Bold = True
            ExcelSheet(ResourceStrings.LookupString(43030)).VerticalAlignment = Excel.XlVAlign.xlVAlignTop
            ExcelSheet(ResourceStrings.LookupString(43079)).VerticalAlignment = Excel.XlVAlign.xlVAlignTop
            ExcelSheet(ResourceStrings.LookupString(43079)).HorizontalAlignment = Excel.XlHAlign.xlHAlignLeft
            ' The range fetched here is merged only after the row height has been measured below.
            rng = ExcelSheet(ResourceStrings.LookupString(471337))

            ' Sum of six column widths, which is the width the free text will have once its range
            ' is merged.
            Dim newColumnWidth = ExcelSheet(ResourceStrings.LookupString(43079)).ColumnWidth + ExcelSheet(ResourceStrings.LookupString(471315)).ColumnWidth + ExcelSheet(ResourceStrings.LookupString(44790)).ColumnWidth + ExcelSheet(ResourceStrings.LookupString(44768)).ColumnWidth + ExcelSheet(ResourceStrings.LookupString(343925)).ColumnWidth + ExcelSheet(ResourceStrings.LookupString(471312)).ColumnWidth
            ExcelSheet(ResourceStrings.LookupString(43079)).Value = FreeTextBox.Text
            ' Writes the text, widens its own column to the summed width with wrapping on and
            ' reads the resulting row height. It then restores the column width, merges the range
            ' and applies that height, so the merged text keeps the height it needs at the
            ' combined width.
            Dim oldColumnWidth = ExcelSheet(ResourceStrings.LookupString(43079)).ColumnWidth
            ExcelSheet(ResourceStrings.LookupString(43079)).ColumnWidth = newColumnWidth
            ExcelSheet(ResourceStrings.LookupString(43079)).WrapText = True
            Dim oldRowHeight = ExcelSheet(ResourceStrings.LookupString(43079)).RowHeight
            ExcelSheet(ResourceStrings.LookupString(43079)).ColumnWidth = oldColumnWidth
            rng.Merge()
            rng.RowHeight = oldRowHeight
            ApplyCellBorders(ResourceStrings.LookupString(43079), ResourceStrings.LookupString(361136), Excel.XlBorderWeight.xlThin)
            ExcelSheet(ResourceStrings.LookupString(471325)).BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, RGB(0, 0, 0))

            'Überschrift TEP-Teilnehmer
            For i As Integer = 0 To 6
                ' Copies the header texts of the first seven grid columns into columns A to G of
                ' the header row.
                ExcelSheet(Chr(65 + i) & ResourceStrings.LookupString(59699)).Value = dgvUnterlagen.Columns(i).HeaderText
            Next
            rng = ExcelSheet(ResourceStrings.LookupString(471303))
            rng.WrapText = True
            rng.Font.Bold = True
            rng.VerticalAlignment = Excel.XlVAlign.xlVAlignTop
            rng.Interior.Color = RGB(255, 255, 153)
            For i As Integer = 65 To 70
                ' Chr(65) to Chr(70) are A to F: each row-8 header cell gets thin borders of the
                ' resource-given kind.
                ApplyCellBorders(Chr(i) & 8, ResourceStrings.LookupString(361144), Excel.XlBorderWeight.xlThin)
            Next
            ExcelSheet(ResourceStrings.LookupString(471303)).BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, RGB(0, 0, 0))

            ' ColTep and ColJpaths are parallel: index j in both belongs to the same grid row.
            ' Only grid rows that yield at least one picture path are added.
            Dim ColTep As New List(Of String) 'Tabs sammeln, die vorhanden sind

            Dim ColJpaths As New List(Of List(Of String))
            For i As Integer = 0 To dgvUnterlagen.RowCount - 1
                'Zeilennummer anzeigen
                ExcelSheet(ResourceStrings.LookupString(47873) & 9 + i).Value = dgvUnterlagen.Rows(i).Cells(0).Value.ToString.Trim
                ExcelSheet(ResourceStrings.LookupString(44661) & 9 + i).Value = dgvUnterlagen.Rows(i).Cells(1).Value.ToString.Trim
                ExcelSheet(ResourceStrings.LookupString(44740) & 9 + i).Value = dgvUnterlagen.Rows(i).Cells(2).Value.ToString.Trim
                ExcelSheet(ResourceStrings.LookupString(54188) & 9 + i).Value = dgvUnterlagen.Rows(i).Cells(3).Value.ToString.Trim
                ExcelSheet(ResourceStrings.LookupString(44736) & 9 + i).Value = dgvUnterlagen.Rows(i).Cells(4).Value.ToString.Trim
                ExcelSheet(ResourceStrings.LookupString(7952) & 9 + i).Value = dgvUnterlagen.Rows(i).Cells(5).Value.ToString.Trim
                ExcelSheet(ResourceStrings.LookupString(7962) & 9 + i).Value = dgvUnterlagen.Rows(i).Cells(6).Value.ToString.Trim

                Dim listJPaths As New List(Of String)
                ' Cell 8 is converted to an integer and passed as a key. LoadDatabaseRows fills
                ' listJPaths with paths that are later opened as image files.
                LoadDatabaseRows(CInt(dgvUnterlagen.Rows(i).Cells(8).Value), listJPaths)

                If listJPaths.Count > 0 Then
                    ColTep.Add(dgvUnterlagen.Rows(i).Cells(ResourceStrings.LookupString(471297)).Value.ToString.Trim)
                    ColJpaths.Add(listJPaths)
                End If
            Next

            ' lastZeile counts rows used below the grid. The picture block starts one blank row
            ' after the last grid row, at 9 + RowCount + 1; with 5 grid rows the grid uses rows 9
            ' to 13 and the first heading goes to row 15.
            Dim lastZeile = 0
            For j = 0 To ColTep.Count - 1
                Dim height As Integer = 0

                ' Each collected entry first gets a bold heading row of height 20.
                ExcelSheet(ResourceStrings.LookupString(47873) & 9 + dgvUnterlagen.RowCount + 1 + lastZeile).RowHeight = 20
                ExcelSheet(ResourceStrings.LookupString(47873) & 9 + dgvUnterlagen.RowCount + 1 + lastZeile).VerticalAlignment = Excel.XlVAlign.xlVAlignCenter
                ExcelSheet(ResourceStrings.LookupString(47873) & 9 + dgvUnterlagen.RowCount + 1 + lastZeile).Font.Bold = True
                ExcelSheet(ResourceStrings.LookupString(47873) & 9 + dgvUnterlagen.RowCount + 1 + lastZeile).Value = ColTep(j).ToString

                ' Moves to the row under the heading, where this entry's pictures are placed.
                lastZeile = lastZeile + 1     'neue Zeile unterhalb der TepMinr-Zeile

                ' Horizontal offset in points from the cell's left edge. It starts at 1 and grows
                ' by each picture's width plus 4, so pictures sit side by side in one row.
                Dim leftplus As Integer = 1
                For m = 0 To ColJpaths(j).Count - 1
                    ' (Bild in die Zellengröße überarbeiten)
                    Dim imgOriginal As System.Drawing.Image = System.Drawing.Image.FromFile(ColJpaths(j)(m).ToString)

                    ' The longer side is scaled to 100 and the other in proportion. A 400x300
                    ' image gives scale 0.25, width 100 and height 75; a 300x600 image gives
                    ' height 100, scale 1/6 and width 50. Square images take the else branch.
                    Dim bildskala As Integer = 100   ' maximale breite oder höhe des Bildes, maximale seitenlänge

                    Dim scale As Double = 1 'umrechnungsfaktor
                    Dim imgWidth = 0
                    Dim imgHeight = 0

                    'gucken, von welcher seite wir bereits wissen, dass sie den ausschlag geben wird,
                    'diese auf die höhe oder breite unserer ursprünglichen auflösung beschränken
                    'das andere maß anhand des bildes errechnen und so das bild verkleinern

                    If imgOriginal.Width > imgOriginal.Height Then
                        'breites Foto
                        imgWidth = bildskala
                        scale = bildskala / imgOriginal.Width
                        imgHeight = CInt(imgOriginal.Height * scale)
                    Else
                        'hochkantes Foto
                        imgHeight = bildskala
                        scale = bildskala / imgOriginal.Height
                        imgWidth = CInt(imgOriginal.Width * scale)
                    End If
                    ' The image is opened only to read its size and is disposed before AddPicture
                    ' loads the same file.
                    imgOriginal.Dispose()
                    Dim cellrange As Excel.Range = ExcelSheet(ResourceStrings.LookupString(47873) & 9 + dgvUnterlagen.RowCount + 1 + lastZeile)
                    ' The row height grows to the tallest picture plus 4, which leaves room for
                    ' the 2-point top offset. height is reset to 0 for each entry.
                    If imgHeight + 4 > height Then height = imgHeight + 4
                    cellrange.RowHeight = height

                    ' Inserts the picture linked to its file and also saved in the workbook, at
                    ' the computed size; it is then shifted by the offsets and set to move and
                    ' size with its cells.
                    Dim myShape As Excel.Shape = ExcelSheet.Shapes.AddPicture(ColJpaths(j)(m).ToString, Microsoft.Office.Core.MsoTriState.msoTrue, Microsoft.Office.Core.MsoTriState.msoTrue, cellrange.Left, cellrange.Top, imgWidth, imgHeight)
                    myShape.Placement = Excel.XlPlacement.xlMoveAndSize 'Move and Size With Cells
                    myShape.Top = cellrange.Top + 2 ' ca. ein Quadrat-Zwischenraum vom oberen Rand zur besseren Übersicht
                    myShape.Left = cellrange.Left + leftplus ' ein Quadrat davor zur Übersicht
                    ' der Puffer rechts 2 Quadrate
                    leftplus = leftplus + (imgWidth + 4)
                    myShape.LockAspectRatio = Microsoft.Office.Core.MsoTriState.msoTrue ' Das Seiten-Verhältnis wurde bereits beim einfügen des Bildes berücksichtigt
                Next
                ' Moves past the picture row, so each entry takes exactly two rows: heading and
                ' pictures.
                lastZeile = lastZeile + 1
            Next

            ' Steps back to the offset of the last used row. Two entries give 4, then 3; no
            ' entries give -1, and the picture-block formatting below is then skipped.
            lastZeile = lastZeile - 1     ' um den letzten Schritt wieder zurück

            ' The description range ends at the last grid row, 9 + RowCount - 1, and is wrapped
            ' and aligned to the top.
            rng = ExcelSheet(ResourceStrings.LookupString(471414) & 9 + dgvUnterlagen.RowCount - 1)
            rng.WrapText = True
            rng.VerticalAlignment = Excel.XlVAlign.xlVAlignTop
            ExcelSheet(ResourceStrings.LookupString(471409) & 9 + dgvUnterlagen.RowCount - 1).HorizontalAlignment = Excel.XlHAlign.xlHAlignLeft
            ' Each grid row gets thin borders of one kind on A to G and a separate frame on the
            ' description column.
            For i As Integer = 0 To dgvUnterlagen.RowCount - 1 ' diese Abstandhalter damit die Linien bis ganz nach unten gemacht werden
                ' Für die Linien
                For j As Integer = 65 To 71
                    ApplyCellBorders(Chr(j) & 9 + i, ResourceStrings.LookupString(471420), Excel.XlBorderWeight.xlThin)
                Next
                'Rahmen um die Beschreibung
                ApplyCellBorders(ResourceStrings.LookupString(7962) & 9 + i, ResourceStrings.LookupString(361144), Excel.XlBorderWeight.xlThin)
            Next

            'vertikale Rahmenlinien und Schraffur
            ExcelSheet(ResourceStrings.LookupString(471417) & ((dgvUnterlagen.RowCount) - 1 + 9).ToString).BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, RGB(0, 0, 0))
            For i As Integer = 0 To dgvUnterlagen.RowCount - 1
                ' Each row goes to the group of the first filled column: cell 0 (untrimmed) or a
                ' blank row, then cell 1 (untrimmed), then cell 2 or cell 3 (trimmed). A row
                ' matching none of these is not collected.
                If dgvUnterlagen.Rows(i).Cells(0).Value.ToString.Length > 0 OrElse IsRowBlank(i) = True Then
                    CollectRowGroups(ResourceStrings.LookupString(471225), i)
                ElseIf dgvUnterlagen.Rows(i).Cells(1).Value.ToString.Length > 0 Then
                    CollectRowGroups(ResourceStrings.LookupString(478520), i)
                ElseIf dgvUnterlagen.Rows(i).Cells(2).Value.ToString.Trim.Length > 0 Then
                    CollectRowGroups(ResourceStrings.LookupString(478509), i)
                ElseIf dgvUnterlagen.Rows(i).Cells(3).Value.ToString.Trim.Length > 0 Then
                    CollectRowGroups(ResourceStrings.LookupString(9679), i)
                End If
            Next

            ' Merges per column using the collected rows; SubGroupRows drives three different
            ' columns.
            MergeGroupCells(GroupStartRows, ResourceStrings.LookupString(47873))
            MergeGroupCells(SubGroupRows, ResourceStrings.LookupString(44661))
            MergeGroupCells(SubGroupRows, ResourceStrings.LookupString(7962))
            MergeGroupCells(SubGroupRows, ResourceStrings.LookupString(197431))
            MergeGroupCells(ItemRows, ResourceStrings.LookupString(44740))
            MergeGroupCells(TotalRows, ResourceStrings.LookupString(54188))
            'vertikale Rahmenlinien und Schraffur für Tep-Teilnehmer
            If lastZeile > -1 Then
                'schraffur
                For i As Integer = (dgvUnterlagen.RowCount) + 1 To (dgvUnterlagen.RowCount) + 1 + lastZeile
                    For j As Integer = 65 To 71
                        ApplyCellBorders(Chr(j) & 9 + i, ResourceStrings.LookupString(331798), Excel.XlBorderWeight.xlThin)
                    Next
                Next
                ' A medium frame around the whole picture block, from its first to its last row.
                ExcelSheet(ResourceStrings.LookupString(47873) & ((dgvUnterlagen.RowCount) + 1 + 9).ToString & ResourceStrings.LookupString(471396) & ((dgvUnterlagen.RowCount) + 1 + 9 + lastZeile).ToString).BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, RGB(0, 0, 0))
            End If

            ' Alerts are turned back on before the final save, and Excel is made visible with the
            ' workbook still open for the user.
            _excelApp.DisplayAlerts = True

            _workbook.Save()

            _excelApp.Visible = True
        Catch ex As Exception
            ' Reports the error with the Office version and clears the group collections; Finally
            ' clears them again.
            jvErr(ex, True, pfcGetOfficeVersion(2), "", False, ResourceStrings.LookupString(29313))
            _workbook = Nothing
            GroupStartRows.Clear()
            SubGroupRows.Clear()
            ItemRows.Clear()
            TotalRows.Clear()
        Finally
            ' Finally also runs on each early Exit Sub inside the Try, so the group collections
            ' are emptied on those paths as well. Dropping these references does not close the
            ' Excel window that was made visible.
            ExcelSheet = Nothing
            _workbook = Nothing
            _excelApp = Nothing
            GroupStartRows.Clear()
            SubGroupRows.Clear()
            ItemRows.Clear()
            TotalRows.Clear()
        End Try
    End Sub
End Class
