' Collects the current record's form values, print options and detail rows and sends them to the
' shared report writer, and handles the buttons that open the inspection dialog and delete a
' selected entry. GenerateReport makes sure a saved ObjID exists and reads the print entries
' through ParseToolEntries. It then fills one Hashtable of named report parameters and up to two
' DataTables built by CreateReportTable, and passes them to clsBerichteKreieren.SchreibeBericht.
' The two button handlers use the same unsaved-record prompt and reload the overview and tree
' through LoadToolOverview and ZeichneTree, so every ObjID-based query runs against a stored
' record.
Imports lorreVel

Partial Class frmArbeitsmittel
    Inherits Form

    ''' <summary>
    ''' Builds the report in three phases: parameter values from the print entries, detail rows for
    ''' the two tables, then the report call; any exception inside the Try is passed to
    ''' clsJvErr.jvErr.
    ''' </summary>
    Private Sub GenerateReport()
        ' With no ObjID yet, the user must agree to save first; a No answer or a failed SaveData
        ' ends the method, because every later query is keyed by ObjID.
        If ObjID = Nothing Then
            If vbNo = MsgBox(ResourceStrings.LookupString(151993), vbYesNo, ResourceStrings.LookupString(50757)) Then
                Return
            Else
                If SaveData() = False Then Return
            End If
        End If
        Try
            ' Each report parameter goes into this table under its own name, and Hashtable.Add
            ' throws on a repeated name, so each key below must be added exactly once per run.
            Dim mitarbeiter As Hashtable = New Hashtable

            Dim Name As String

            ' The first row of this lookup, if it has a non-empty first column, is joined with a
            ' second column into txt; otherwise txt stays empty and later becomes the value of one
            ' fixed parameter.
            Dim txt As String = ResourceStrings.LookupString(153376) & ObjID & ResourceStrings.LookupString(22790)

            DocumentData2.HoleDaten(txt, True, False)
            txt = String.Empty
            If DocumentData2.AnzahlZeilen > 0 Then
                If DocumentData2.Tabelle.Rows(0)(ResourceStrings.LookupString(59683)).ToString <> String.Empty Then
                    txt = DocumentData2.Tabelle.Rows(0)(ResourceStrings.LookupString(59683)).ToString & ResourceStrings.LookupString(22235) & DocumentData2.Tabelle.Rows(0)(ResourceStrings.LookupString(59691)).ToString
                End If


            End If

            ' Spalte_UW1 counts up from 1 and Spalte_APsachkundige counts down from 2, so the two
            ' table numbers never collide when each table section appears once: both landscape
            ' gives 1 and 2, both not landscape gives 2 and 1, and mixed gives 1 and 2.
            Dim Anzahl_Unterweisungen As Integer = 0
            Dim Spalte_UW1 As Integer = 1
            Dim Spalte_APsachkundige As Integer = 2
            ' Despite its name, this holds the sum of the Width values of the landscape detail
            ' entries, which the bar width calculation below divides by.
            Dim Spalte_NichtPruefpflichtig As Integer = 0
            Dim MittelbalkenBreite As Double = 181.01
            ' Records which table number each table section received, so the detail loop below can
            ' build parameter keys that match the table names from CreateReportTable.
            Dim _HashMapping As Hashtable = New Hashtable
            ' Holds the dictionary keys of the detail entries in configuration order, so position
            ' JJ in this list becomes the suffix of the JJ-th detail parameter and row column.
            Dim UWspalteReferenztabellenIdx As List(Of Integer) = New List(Of Integer)
            Dim myTableautomatischeUnterweisungen As DataTable = Nothing
            Dim myTableAPsachkundige As DataTable = Nothing
            Dim startupPath As String = Application.StartupPath & AppGlobals.PictureFolder
            Dim dstImage_voll As String = ResourceStrings.LookupString(153299)
            Dim dstImage_freigeplant As String = ResourceStrings.LookupString(153280)
            Dim dstImage_freigegeben As String = ResourceStrings.LookupString(153148)
            Dim dstImage_fehler As String = ResourceStrings.LookupString(153130)

            ' ParseToolEntries fills this dictionary, and the loop below reads keys 1 through
            ' Count, so the entries must be keyed consecutively from 1; a gap raises
            ' KeyNotFoundException and goes to the handler.
            Dim hshIdxHauptTitel As Dictionary(Of Integer, PrintOptions)
            hshIdxHauptTitel = New Dictionary(Of Integer, PrintOptions)
            ParseToolEntries(hshIdxHauptTitel)
            ' A failed check on the looked-up value only shows a message and does not stop the
            ' report.
            If txt <> Nothing Then
                If clsBerichteKreieren.isBtmpRsoltnInt(txt) = False Then
                    MsgBox(ResourceStrings.LookupString(153418), vbOKOnly, ResourceStrings.LookupString(29299))
                End If
            End If


            ' Each entry's Header picks its branch, and headers that match no case are skipped;
            ' the loop index becomes the key suffix, so the parameters for the third entry end in
            ' 3.
            For AbschnitteHauptTitelIdx = 1 To hshIdxHauptTitel.Count

                Select Case hshIdxHauptTitel(AbschnitteHauptTitelIdx).Header
                    Case ResourceStrings.LookupString(152637)
                        ' The simple field branches each add title, value and landscape flag under
                        ' the entry's index and count the landscape ones; only the control that
                        ' supplies the value differs.
                        mitarbeiter.Add(ResourceStrings.LookupString(152963) & AbschnitteHauptTitelIdx, hshIdxHauptTitel(AbschnitteHauptTitelIdx).Titel)
                        mitarbeiter.Add(ResourceStrings.LookupString(152969) & AbschnitteHauptTitelIdx, ThirdInputBox.Text)
                        mitarbeiter.Add(ResourceStrings.LookupString(153086) & AbschnitteHauptTitelIdx, hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape)
                        If hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape Then Anzahl_Unterweisungen += 1
                    Case ResourceStrings.LookupString(152623)
                        mitarbeiter.Add(ResourceStrings.LookupString(152963) & AbschnitteHauptTitelIdx, hshIdxHauptTitel(AbschnitteHauptTitelIdx).Titel)
                        mitarbeiter.Add(ResourceStrings.LookupString(152969) & AbschnitteHauptTitelIdx, SeventhInputBox.Text)
                        mitarbeiter.Add(ResourceStrings.LookupString(153086) & AbschnitteHauptTitelIdx, hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape)
                        If hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape Then Anzahl_Unterweisungen += 1
                    Case ResourceStrings.LookupString(151869)
                        mitarbeiter.Add(ResourceStrings.LookupString(152963) & AbschnitteHauptTitelIdx, hshIdxHauptTitel(AbschnitteHauptTitelIdx).Titel)
                        mitarbeiter.Add(ResourceStrings.LookupString(152969) & AbschnitteHauptTitelIdx, SecondInputBox.Text)
                        mitarbeiter.Add(ResourceStrings.LookupString(153086) & AbschnitteHauptTitelIdx, hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape)
                        If hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape Then Anzahl_Unterweisungen += 1
                    Case ResourceStrings.LookupString(151923)
                        mitarbeiter.Add(ResourceStrings.LookupString(152963) & AbschnitteHauptTitelIdx, hshIdxHauptTitel(AbschnitteHauptTitelIdx).Titel)
                        mitarbeiter.Add(ResourceStrings.LookupString(152969) & AbschnitteHauptTitelIdx, FifthInputBox.Text)
                        mitarbeiter.Add(ResourceStrings.LookupString(153086) & AbschnitteHauptTitelIdx, hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape)
                        If hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape Then Anzahl_Unterweisungen += 1
                    Case ResourceStrings.LookupString(151808)
                        mitarbeiter.Add(ResourceStrings.LookupString(152963) & AbschnitteHauptTitelIdx, hshIdxHauptTitel(AbschnitteHauptTitelIdx).Titel)
                        mitarbeiter.Add(ResourceStrings.LookupString(152969) & AbschnitteHauptTitelIdx, FirstInputBox.Text)
                        mitarbeiter.Add(ResourceStrings.LookupString(153086) & AbschnitteHauptTitelIdx, hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape)
                        If hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape Then Anzahl_Unterweisungen += 1
                    Case ResourceStrings.LookupString(151834)
                        mitarbeiter.Add(ResourceStrings.LookupString(152963) & AbschnitteHauptTitelIdx, hshIdxHauptTitel(AbschnitteHauptTitelIdx).Titel)
                        mitarbeiter.Add(ResourceStrings.LookupString(152969) & AbschnitteHauptTitelIdx, FourthInputBox.Text)
                        mitarbeiter.Add(ResourceStrings.LookupString(153086) & AbschnitteHauptTitelIdx, hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape)
                        If hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape Then Anzahl_Unterweisungen += 1
                    Case ResourceStrings.LookupString(152601)
                        mitarbeiter.Add(ResourceStrings.LookupString(152963) & AbschnitteHauptTitelIdx, hshIdxHauptTitel(AbschnitteHauptTitelIdx).Titel)
                        mitarbeiter.Add(ResourceStrings.LookupString(152969) & AbschnitteHauptTitelIdx, SixthInputBox.Text)
                        mitarbeiter.Add(ResourceStrings.LookupString(153086) & AbschnitteHauptTitelIdx, hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape)
                        If hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape Then Anzahl_Unterweisungen += 1
                    Case ResourceStrings.LookupString(151843)
                        mitarbeiter.Add(ResourceStrings.LookupString(152963) & AbschnitteHauptTitelIdx, hshIdxHauptTitel(AbschnitteHauptTitelIdx).Titel)
                        ' Before the notes text is passed on, every occurrence of one looked-up
                        ' string in it is replaced with another.
                        mitarbeiter.Add(ResourceStrings.LookupString(152969) & AbschnitteHauptTitelIdx, notesTextBox.Text.Replace(ResourceStrings.LookupString(29612), ResourceStrings.LookupString(15598)))
                        mitarbeiter.Add(ResourceStrings.LookupString(153086) & AbschnitteHauptTitelIdx, hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape)
                        If hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape Then Anzahl_Unterweisungen += 1
                    Case ResourceStrings.LookupString(152590)
                        mitarbeiter.Add(ResourceStrings.LookupString(152963) & AbschnitteHauptTitelIdx, hshIdxHauptTitel(AbschnitteHauptTitelIdx).Titel)
                        ' The checkbox becomes either a fixed looked-up text or an empty string,
                        ' never a Boolean, so the report always receives a string for this value.
                        If EnableCheckBox.Checked Then
                            mitarbeiter.Add(ResourceStrings.LookupString(152969) & AbschnitteHauptTitelIdx, ResourceStrings.LookupString(157674))

                        Else
                            mitarbeiter.Add(ResourceStrings.LookupString(152969) & AbschnitteHauptTitelIdx, String.Empty)
                        End If
                        mitarbeiter.Add(ResourceStrings.LookupString(153086) & AbschnitteHauptTitelIdx, hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape)
                        If hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape Then Anzahl_Unterweisungen += 1
                    Case ResourceStrings.LookupString(152703)
                        ' Unlike the other field branches, this one uses a fixed looked-up title
                        ' in place of the entry's own Titel.
                        mitarbeiter.Add(ResourceStrings.LookupString(152963) & AbschnitteHauptTitelIdx, ResourceStrings.LookupString(153059))
                        mitarbeiter.Add(ResourceStrings.LookupString(152969) & AbschnitteHauptTitelIdx, readOnlyTextBox.Text)
                        mitarbeiter.Add(ResourceStrings.LookupString(153086) & AbschnitteHauptTitelIdx, hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape)
                        If hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape Then Anzahl_Unterweisungen += 1
                    ' These two branches write keys without an index suffix, so a second entry
                    ' with the same header would make Add throw.
                    Case ResourceStrings.LookupString(151629)
                        mitarbeiter.Add(ResourceStrings.LookupString(153044), hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape)
                        mitarbeiter.Add(ResourceStrings.LookupString(16294), ResourceStrings.LookupString(153028))
                    Case ResourceStrings.LookupString(151984)
                        mitarbeiter.Add(ResourceStrings.LookupString(152885), hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape)
                        mitarbeiter.Add(ResourceStrings.LookupString(151984), txt)
                    Case ResourceStrings.LookupString(152673)
                        ' Landscape table sections take the next number counting up and the others
                        ' the next counting down; the title and landscape parameters, the table
                        ' name and the _HashMapping record all use that same number.
                        If hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape = True Then
                            mitarbeiter.Add(ResourceStrings.LookupString(152891) & (Spalte_UW1), hshIdxHauptTitel(AbschnitteHauptTitelIdx).Titel)
                            mitarbeiter.Add(ResourceStrings.LookupString(152891) & (Spalte_UW1) & ResourceStrings.LookupString(32980), hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape)

                            ' The variable is passed ByRef, so CreateReportTable replaces Nothing
                            ' with the new table; after this line the detail-row code further down
                            ' sees a table to fill.
                            CreateReportTable(myTableautomatischeUnterweisungen, Spalte_UW1)
                            ' _HashMapping.Add throws on a repeated key, so a second entry with
                            ' this header would raise an exception instead of replacing the first
                            ' one.
                            _HashMapping.Add(ResourceStrings.LookupString(152868), Spalte_UW1)
                            Spalte_UW1 += 1
                        Else
                            mitarbeiter.Add(ResourceStrings.LookupString(152891) & (Spalte_APsachkundige), hshIdxHauptTitel(AbschnitteHauptTitelIdx).Titel)
                            mitarbeiter.Add(ResourceStrings.LookupString(152891) & (Spalte_APsachkundige) & ResourceStrings.LookupString(32980), hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape)
                            _HashMapping.Add(ResourceStrings.LookupString(152868), Spalte_APsachkundige)
                            CreateReportTable(myTableautomatischeUnterweisungen, Spalte_APsachkundige)
                            Spalte_APsachkundige -= 1
                        End If
                    Case ResourceStrings.LookupString(152659)
                        If hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape = True Then
                            mitarbeiter.Add(ResourceStrings.LookupString(152891) & (Spalte_UW1), hshIdxHauptTitel(AbschnitteHauptTitelIdx).Titel)
                            mitarbeiter.Add(ResourceStrings.LookupString(152891) & (Spalte_UW1) & ResourceStrings.LookupString(32980), hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape)

                            CreateReportTable(myTableAPsachkundige, Spalte_UW1)
                            _HashMapping.Add(ResourceStrings.LookupString(152872), Spalte_UW1)
                            Spalte_UW1 += 1
                        Else
                            mitarbeiter.Add(ResourceStrings.LookupString(152891) & (Spalte_APsachkundige), hshIdxHauptTitel(AbschnitteHauptTitelIdx).Titel)
                            mitarbeiter.Add(ResourceStrings.LookupString(152891) & (Spalte_APsachkundige) & ResourceStrings.LookupString(32980), hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape)
                            _HashMapping.Add(ResourceStrings.LookupString(152872), Spalte_APsachkundige)
                            CreateReportTable(myTableAPsachkundige, Spalte_APsachkundige)
                            Spalte_APsachkundige -= 1
                        End If
                    ' The five detail headers only record their position; their widths add up into
                    ' Spalte_NichtPruefpflichtig only when the entry is landscape, though the
                    ' later width test also accepts non-landscape entries.
                    Case ResourceStrings.LookupString(152654)
                        UWspalteReferenztabellenIdx.Add(AbschnitteHauptTitelIdx)
                        If hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape = True Then Spalte_NichtPruefpflichtig += hshIdxHauptTitel(AbschnitteHauptTitelIdx).Width
                    Case ResourceStrings.LookupString(153008)
                        UWspalteReferenztabellenIdx.Add(AbschnitteHauptTitelIdx)
                        If hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape = True Then Spalte_NichtPruefpflichtig += hshIdxHauptTitel(AbschnitteHauptTitelIdx).Width
                    Case ResourceStrings.LookupString(79364)
                        UWspalteReferenztabellenIdx.Add(AbschnitteHauptTitelIdx)
                        If hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape = True Then Spalte_NichtPruefpflichtig += hshIdxHauptTitel(AbschnitteHauptTitelIdx).Width
                    Case ResourceStrings.LookupString(153007)
                        UWspalteReferenztabellenIdx.Add(AbschnitteHauptTitelIdx)
                        If hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape = True Then Spalte_NichtPruefpflichtig += hshIdxHauptTitel(AbschnitteHauptTitelIdx).Width
                    Case ResourceStrings.LookupString(152989)
                        UWspalteReferenztabellenIdx.Add(AbschnitteHauptTitelIdx)
                        If hshIdxHauptTitel(AbschnitteHauptTitelIdx).Landscape = True Then Spalte_NichtPruefpflichtig += hshIdxHauptTitel(AbschnitteHauptTitelIdx).Width
                End Select
            Next

            ' The count of landscape field entries is stored once, after the loop, so it includes
            ' every branch that incremented it.
            mitarbeiter.Add(ResourceStrings.LookupString(152859), Anzahl_Unterweisungen)

            ' Balken var.
            For JJ = 0 To UWspalteReferenztabellenIdx.Count - 1
                ' For each detail entry, the table numbered under the second table header gets a
                ' title, width and flag keyed by table number and JJ; entries of zero width get
                ' empty, zero and False under the same keys, so every JJ has all three keys.
                If hshIdxHauptTitel(UWspalteReferenztabellenIdx.Item(JJ)).Width > 0 Then
                    mitarbeiter.Add(ResourceStrings.LookupString(152891) & DirectCast(_HashMapping(ResourceStrings.LookupString(152872)), Integer) & ResourceStrings.LookupString(152845) & JJ, hshIdxHauptTitel(UWspalteReferenztabellenIdx.Item(JJ)).Titel)
                    ' Each detail column's share of MittelbalkenBreite is proportional to its
                    ' width against the sum of the landscape widths. Example: landscape widths 2
                    ' and 3 give a sum of 5, so the width-2 column gets CInt(181.01 / 5 * 2) =
                    ' CInt(72.404) = 72. With no landscape entry the sum is 0, and so is every
                    ' width.
                    mitarbeiter.Add(ResourceStrings.LookupString(152891) & DirectCast(_HashMapping(ResourceStrings.LookupString(152872)), Integer) & ResourceStrings.LookupString(49170) & JJ, If(Spalte_NichtPruefpflichtig = 0, 0, CInt((MittelbalkenBreite / Spalte_NichtPruefpflichtig) * hshIdxHauptTitel(UWspalteReferenztabellenIdx.Item(JJ)).Width)))
                    mitarbeiter.Add(ResourceStrings.LookupString(152891) & DirectCast(_HashMapping(ResourceStrings.LookupString(152872)), Integer) & ResourceStrings.LookupString(32980) & JJ, hshIdxHauptTitel(UWspalteReferenztabellenIdx.Item(JJ)).Landscape)
                Else
                    ' Zero-width detail entries still produce keys, which keeps the suffixes 0 to
                    ' Count-1 continuous for the report.
                    mitarbeiter.Add(ResourceStrings.LookupString(152891) & DirectCast(_HashMapping(ResourceStrings.LookupString(152872)), Integer) & ResourceStrings.LookupString(152845) & JJ, String.Empty)
                    mitarbeiter.Add(ResourceStrings.LookupString(152891) & DirectCast(_HashMapping(ResourceStrings.LookupString(152872)), Integer) & ResourceStrings.LookupString(49170) & JJ, 0)
                    mitarbeiter.Add(ResourceStrings.LookupString(152891) & DirectCast(_HashMapping(ResourceStrings.LookupString(152872)), Integer) & ResourceStrings.LookupString(32980) & JJ, False)
                End If
                ' Verlauf var.

                If JJ = 0 Then
                    ' The other table gets one full-width entry at suffix 0 and placeholders for
                    ' the rest, so both tables have the same number of keyed entries; when there
                    ' are no detail entries, neither table receives any.
                    mitarbeiter.Add(ResourceStrings.LookupString(152891) & DirectCast(_HashMapping(ResourceStrings.LookupString(152868)), Integer) & ResourceStrings.LookupString(152845) & JJ, ResourceStrings.LookupString(157162))
                    mitarbeiter.Add(ResourceStrings.LookupString(152891) & DirectCast(_HashMapping(ResourceStrings.LookupString(152868)), Integer) & ResourceStrings.LookupString(49170) & JJ, MittelbalkenBreite)
                    mitarbeiter.Add(ResourceStrings.LookupString(152891) & DirectCast(_HashMapping(ResourceStrings.LookupString(152868)), Integer) & ResourceStrings.LookupString(32980) & JJ, True)
                Else
                    mitarbeiter.Add(ResourceStrings.LookupString(152891) & DirectCast(_HashMapping(ResourceStrings.LookupString(152868)), Integer) & ResourceStrings.LookupString(152845) & JJ, String.Empty)
                    mitarbeiter.Add(ResourceStrings.LookupString(152891) & DirectCast(_HashMapping(ResourceStrings.LookupString(152868)), Integer) & ResourceStrings.LookupString(49170) & JJ, 0)
                    mitarbeiter.Add(ResourceStrings.LookupString(152891) & DirectCast(_HashMapping(ResourceStrings.LookupString(152868)), Integer) & ResourceStrings.LookupString(32980) & JJ, False)
                End If
            Next

            ' Fixed parameters follow: one looked-up value, a setting from DatabaseMaintenance,
            ' today's date in short format and the third input box's text again under its own key.
            mitarbeiter.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(152006))
            mitarbeiter.Add(ResourceStrings.LookupString(16309), DatabaseMaintenance.ReadSettingValue())
            Name = Now.ToShortDateString
            mitarbeiter.Add(ResourceStrings.LookupString(16319), Name)

            mitarbeiter.Add(ResourceStrings.LookupString(15608), ThirdInputBox.Text)

            ' The detail table exists only if its header appeared in the print entries; then each
            ' lowerGrid row becomes one table row.
            If Not myTableAPsachkundige Is Nothing Then
                For ijx = 0 To lowerGrid.Rows.Count - 1
                    Dim row1 As DataRow = myTableAPsachkundige.NewRow
                    ' Column io of the row is filled from the grid cell that belongs to the io-th
                    ' detail entry's header, so the column order follows the configuration order
                    ' recorded in UWspalteReferenztabellenIdx.
                    For io As Integer = 0 To UWspalteReferenztabellenIdx.Count - 1
                        Select Case hshIdxHauptTitel(UWspalteReferenztabellenIdx(io)).Header
                            Case ResourceStrings.LookupString(152654)
                                ' The two date branches pass an empty cell through as an empty
                                ' string and otherwise convert the cell value to Date and format
                                ' it as a short date; a non-date value throws
                                ' InvalidCastException.
                                row1(ResourceStrings.LookupString(152948) & io) = If(lowerGrid.Rows(ijx).Cells(ResourceStrings.LookupString(15960)).Value.ToString Is "", "", CType(lowerGrid.Rows(ijx).Cells(ResourceStrings.LookupString(15960)).Value, Date).ToShortDateString)
                            Case ResourceStrings.LookupString(153008)
                                row1(ResourceStrings.LookupString(152948) & io) = lowerGrid.Rows(ijx).Cells(ResourceStrings.LookupString(152260)).Value.ToString
                            Case ResourceStrings.LookupString(79364)
                                row1(ResourceStrings.LookupString(152948) & io) = lowerGrid.Rows(ijx).Cells(ResourceStrings.LookupString(2192)).Value.ToString
                            Case ResourceStrings.LookupString(153007)
                                row1(ResourceStrings.LookupString(152948) & io) = lowerGrid.Rows(ijx).Cells(ResourceStrings.LookupString(13887)).Value.ToString
                            Case ResourceStrings.LookupString(152989)
                                row1(ResourceStrings.LookupString(152948) & io) = If(lowerGrid.Rows(ijx).Cells(ResourceStrings.LookupString(2131)).Value.ToString Is "", "", CType(lowerGrid.Rows(ijx).Cells(ResourceStrings.LookupString(2131)).Value, Date).ToShortDateString)
                        End Select
                    Next

                    ' The grid's status cell text is converted to a ReportSection value that
                    ' selects one of four image files under the picture folder; a value matching
                    ' no case leaves the image column unset.
                    Select Case CType(lowerGrid.Rows(ijx).Cells(ResourceStrings.LookupString(152219)).Value.ToString, DatabaseMaintenance.ReportSection)
                        Case DatabaseMaintenance.ReportSection.appr
                            row1(ResourceStrings.LookupString(102165)) = startupPath & dstImage_freigegeben
                        Case DatabaseMaintenance.ReportSection.rqst
                            row1(ResourceStrings.LookupString(102165)) = startupPath & dstImage_voll
                        Case DatabaseMaintenance.ReportSection.angf
                            row1(ResourceStrings.LookupString(102165)) = startupPath & dstImage_freigeplant
                        Case DatabaseMaintenance.ReportSection.rewk
                            row1(ResourceStrings.LookupString(102165)) = startupPath & dstImage_fehler
                    End Select
                    ' The remaining numbered columns up to 4 are set to empty strings; with three
                    ' detail entries the loop clears only column 4, and with four or more it does
                    ' not run.
                    For iyx = (UWspalteReferenztabellenIdx.Count + 1) To 4
                        row1(ResourceStrings.LookupString(152948) & iyx) = String.Empty
                    Next
                    myTableAPsachkundige.Rows.Add(row1)
                Next
            End If


            ' The second table is not filled from the grid but from a separate query for ObjID;
            ' only the first field of each result row is used, and the other columns are left
            ' empty.
            If Not myTableautomatischeUnterweisungen Is Nothing Then
                Dim dbd_auto_Unterweisungen As New DBDaten(AppGlobals.FDB)
                dbd_auto_Unterweisungen.HoleDaten(ResourceStrings.LookupString(159523) & ObjID, True, False)
                For ijx = 0 To dbd_auto_Unterweisungen.Tabelle.Rows.Count - 1
                    Dim row1 As DataRow = myTableautomatischeUnterweisungen.NewRow
                    row1(ResourceStrings.LookupString(152957)) = dbd_auto_Unterweisungen.Tabelle.Rows(ijx).Item(0)
                    For iyx = 1 To 4
                        row1(ResourceStrings.LookupString(152948) & iyx) = String.Empty
                    Next
                    row1(ResourceStrings.LookupString(102165)) = String.Empty
                    myTableautomatischeUnterweisungen.Rows.Add(row1)
                Next
            End If

            Dim erg As New clsBerichteKreieren
            Dim dts As DataSet = New DataSet()

            ' DataTableCollection.Add rejects Nothing, so the report is only written when both
            ' table headers appeared among the print entries; otherwise the exception ends up in
            ' the handler below.
            dts.Tables.Add(myTableautomatischeUnterweisungen)
            dts.Tables.Add(myTableAPsachkundige)

            ' The data set and the parameter table go together to the report writer, which uses
            ' the table names (prefix plus number) and the numbered keys built above.
            erg.SchreibeBericht(dts, ResourceStrings.LookupString(152933), mitarbeiter, True, True, False, "", "", False, Nothing, "", ResourceStrings.LookupString(29313), False)

        Catch exx As Exception
            ' Every failure after the save prompt, including missing dictionary keys, duplicate
            ' parameter names and bad casts, ends here and no report is written.
            clsJvErr.jvErr(exx, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try


    End Sub

    ''' <summary>
    ''' ByRef lets the caller's Nothing variable receive the new table; the table name is the shared
    ''' prefix plus spalte, which matches the parameter keys the caller wrote for that number.
    ''' </summary>
    Private Sub CreateReportTable(ByRef mergeTable As DataTable, ByVal spalte As Integer)
        mergeTable = New DataTable(ResourceStrings.LookupString(152891) & spalte)
        ' All six columns get the same type, looked up by name through Type.GetType; the last
        ' column receives the image path or an empty string.
        Dim column As DataColumn = mergeTable.Columns.Add(ResourceStrings.LookupString(152957), Type.GetType(ResourceStrings.LookupString(16149)))

        Dim column2 As DataColumn = mergeTable.Columns.Add(ResourceStrings.LookupString(152918), Type.GetType(ResourceStrings.LookupString(16149)))

        mergeTable.Columns.Add(ResourceStrings.LookupString(152926), Type.GetType(ResourceStrings.LookupString(16149)))
        mergeTable.Columns.Add(ResourceStrings.LookupString(152902), Type.GetType(ResourceStrings.LookupString(16149)))
        mergeTable.Columns.Add(ResourceStrings.LookupString(152910), Type.GetType(ResourceStrings.LookupString(16149)))
        mergeTable.Columns.Add(ResourceStrings.LookupString(102165), Type.GetType(ResourceStrings.LookupString(16149)))
    End Sub

    ''' <summary>
    ''' Opens the inspection dialog for the current record, after making sure the record is saved,
    ''' because the dialog is given ObjID.
    ''' </summary>
    Private Sub OpenInspectionDialog(sender As Object, e As EventArgs) Handles bottomNewButton.Click
        If ObjID = Nothing Then
            If vbNo = MsgBox(ResourceStrings.LookupString(154294), vbYesNo, ResourceStrings.LookupString(50757)) Then
                Return
            Else
                If SaveData() = False Then Return
            End If
        End If

        Try
            ' The dialog receives the record ID, the access level and the record's title;
            ' bVonTermine is set to False for this entry point.
            Dim frm As New frmPruefgBp
            frm.ArbeitsmittelID = ObjID
            frm.bVonTermine = False
            frm.Prmst = AccessLevel
            frm.TitleLabel.Text = ThirdInputBox.Text

            ' The fade effect surrounds the modal dialog; the overview reloads only when the
            ' dialog returns OK, while the tree is redrawn after any return.
            FadeEffect.BeginFadeIn(Me, False)
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                LoadToolOverview()
            End If


            ZeichneTree()
            FadeEffect.BeginFadeOut(Me)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try

    End Sub

    ''' <summary>
    ''' Deletes the entry selected in the first column's ID after the user confirms it; without a
    ''' selection, only a message is shown.
    ''' </summary>
    Private Sub DeleteSelectedEntry(sender As Object, e As EventArgs) Handles bottomDeleteButton.Click
        Dim strSeldarioGruppeID As String = GetSelectedId(0)

        If strSeldarioGruppeID <> Nothing Then
            Try
                Dim p As Boolean
                ' The entry is fetched again by ID; if no row comes back, nothing is deleted,
                ' nothing is refreshed and no message appears.
                p = SecondaryData.HoleDaten(ResourceStrings.LookupString(154333) & strSeldarioGruppeID, True, False)
                If SecondaryData.AnzahlZeilen > 0 Then
                    Dim tr As DataRow
                    tr = SecondaryData.Tabelle.Rows(0)
                    If MsgBox(ResourceStrings.LookupString(154158), vbYesNo, ResourceStrings.LookupString(40979)) = MsgBoxResult.Yes Then
                        ' Delete only marks the row; Speichern writes the change to the database.
                        SecondaryData.Tabelle.Rows(0).Delete()
                        SecondaryData.Speichern("", Nothing)

                    End If
                    ' Overview and tree are reloaded after the prompt even when the user answers
                    ' No, so the display is refreshed in both cases.
                    LoadToolOverview()
                    ZeichneTree()

                End If

            Catch ex As Exception
                clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            End Try
        Else
            MsgBox(ResourceStrings.LookupString(154227), vbInformation, ResourceStrings.LookupString(50757))

        End If
    End Sub


End Class
