' Builds a documentation report from the visible rows of the tree grid DataGrid. One pass over the
' rows turns level-0 to level-2 nodes into rows of a main table and turns leaf rows into detail
' rows; the lookup results of each leaf go into a NameValueCollection. That collection is then
' laid out three entries per row and two entries per row in two further tables. All four tables go
' into one DataSet with a relation from the main rows to their detail rows, which is either shown
' through clsBerichteKreieren.SchreibeBericht with a template or handed to SaveReportFile, which
' writes a file and registers it in the database. The mode in _mode decides the labels, grid
' column positions, queries and naming throughout.
Imports System.Data.SqlClient
Imports System.IO
Imports C1.Win.C1List
Imports System.Reflection
Imports System.Runtime.InteropServices

Imports lorreVel.Formate
Imports C1.Win.C1FlexGrid
Imports Basisklassen
Imports lorreVel

Partial Public Class BeginProcessForm
    Inherits frmParGrand

    ''' <summary>
    ''' Diese Funktion dient als Basis der Berichterstellung für die Dokumentation.
    ''' </summary>
    ''' <param name="saveToFile">Bei TRUE wird der Bericht als Datei abgelegt und registriert.</param>
    Private Sub BuildReport(saveToFile As Boolean)
        ' Counts every grid row visited, including row 0 and hidden rows.
        Dim rowCounter As Integer = 0
        Try
            ' Report parameters for the writer. Hashtable.Add throws on a duplicate key, and that
            ' exception would land in the Catch below. The mode branches that follow exclude each
            ' other, so each key is added once per call.
            Dim parameters As New Hashtable
            Dim mainTable As DataTable, detailTable As DataTable
            ' Collects one entry per lookup result row of every leaf. Each key embeds a running
            ' count, which keeps keys unique, so the collection never merges two values under one
            ' key.
            Dim criteria As New Specialized.NameValueCollection
            ' Main-row keys already issued. It is checked so that two level-2 nodes yielding the
            ' same product are told apart.
            Dim usedNumbers As New List(Of Double)
            ' One DBDaten instance serves every leaf row's query. Each iteration reads Tabelle and
            ' AnzahlZeilen right after its own HoleDaten call.
            Dim lookup As DBDaten = New DBDaten(AppGlobals.FDB)

            ' Reset to the default cursor in Finally, so it is also restored on error or early
            ' exit.
            Cursor = Cursors.WaitCursor

            ' These hold the number and text of the most recent node at each level. Leaf rows
            ' further down read them as their context, and only thirdNumber is ever reset inside
            ' the loop.
            Dim mainNumber As Integer = 0
            Dim secondNumber As Integer = 0
            Dim thirdNumber As Double = 0
            Dim mainText As String = ""
            Dim secondText As String = ""
            Dim thirdText As String = ""
            Dim itemText As String = ""

            'Parameter für die Erstellung der Dokumentation.
            If _mode = DatabaseUpdater.HighlightKind.M1 Or _mode = DatabaseUpdater.HighlightKind.M3 Then
                ' The first parameter gets one of three texts: one for M3, one for M1, and a third
                ' for every other mode.
                If _mode = DatabaseUpdater.HighlightKind.M3 Then
                    parameters.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(229217))
                Else
                    parameters.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(229198))
                End If
            Else
                parameters.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(228527))
            End If
            parameters.Add(ResourceStrings.LookupString(16309), DatabaseMaintenance.ReadSettingValue())
            parameters.Add(ResourceStrings.LookupString(15608), DatabaseMaintenance.ReadSettingValue())
            ' Today's date in the short format of the current culture.
            parameters.Add(ResourceStrings.LookupString(16319), Now.ToShortDateString)
            parameters.Add(ResourceStrings.LookupString(59804), PathTextBox.Text)
            parameters.Add(ResourceStrings.LookupString(2076), DataItemValue.Datum.Text)
            parameters.Add(ResourceStrings.LookupString(59800), NameTextBox.Text)
            parameters.Add(ResourceStrings.LookupString(229049), JvLblTtl1.TitleLabel.Text)
            parameters.Add(ResourceStrings.LookupString(43860), _linkedName)

            ' Only M1, M2 and M3 add this key, each with its own text. Any other mode, such as M4,
            ' leaves it out of the parameters.
            If _mode = DatabaseUpdater.HighlightKind.M1 Then
                parameters.Add(ResourceStrings.LookupString(228481), ResourceStrings.LookupString(29313))
            End If
            If _mode = DatabaseUpdater.HighlightKind.M3 Then
                parameters.Add(ResourceStrings.LookupString(228481), ResourceStrings.LookupString(23764))
            End If
            If _mode = DatabaseUpdater.HighlightKind.M2 Then
                parameters.Add(ResourceStrings.LookupString(228481), ResourceStrings.LookupString(24384))
            End If

            'Datentabelle zum Speichern der Daten
            mainTable = New DataTable(ResourceStrings.LookupString(229020))
            ' Main table: one row per level-2 node, carrying the module, section and item numbers
            ' and texts plus rowIndex. The column named by 228582 holds the third-level key and is
            ' the parent side of the relation added before the report is written.
            mainTable.Columns.Add(ResourceStrings.LookupString(45848), Type.GetType(ResourceStrings.LookupString(16149)))
            mainTable.Columns.Add(ResourceStrings.LookupString(228492), Type.GetType(ResourceStrings.LookupString(61024)))
            mainTable.Columns.Add(ResourceStrings.LookupString(45336), Type.GetType(ResourceStrings.LookupString(16149)))
            mainTable.Columns.Add(ResourceStrings.LookupString(228997), Type.GetType(ResourceStrings.LookupString(61024)))
            mainTable.Columns.Add(ResourceStrings.LookupString(228595), Type.GetType(ResourceStrings.LookupString(16149)))
            mainTable.Columns.Add(ResourceStrings.LookupString(228582), Type.GetType(ResourceStrings.LookupString(61024)))
            mainTable.Columns.Add(ResourceStrings.LookupString(228920), Type.GetType(ResourceStrings.LookupString(61024)))
            ' Detail table: one row per reported leaf row, plus one per marked row in M3. The
            ' column named by 228963 stores lastThirdNumber, which ties each detail row to its
            ' main row.
            detailTable = New DataTable(ResourceStrings.LookupString(228906))
            detailTable.Columns.Add(ResourceStrings.LookupString(11740), Type.GetType(ResourceStrings.LookupString(16149)))
            detailTable.Columns.Add(ResourceStrings.LookupString(36754), Type.GetType(ResourceStrings.LookupString(16149)))
            detailTable.Columns.Add(ResourceStrings.LookupString(228895), Type.GetType(ResourceStrings.LookupString(16149)))
            detailTable.Columns.Add(ResourceStrings.LookupString(36749), Type.GetType(ResourceStrings.LookupString(16149)))
            detailTable.Columns.Add(ResourceStrings.LookupString(65258), Type.GetType(ResourceStrings.LookupString(16149)))
            detailTable.Columns.Add(ResourceStrings.LookupString(228869), Type.GetType(ResourceStrings.LookupString(16149)))
            detailTable.Columns.Add(ResourceStrings.LookupString(43516), Type.GetType(ResourceStrings.LookupString(16149)))
            detailTable.Columns.Add(ResourceStrings.LookupString(65165), Type.GetType(ResourceStrings.LookupString(16149)))
            detailTable.Columns.Add(ResourceStrings.LookupString(2688), Type.GetType(ResourceStrings.LookupString(16149)))
            detailTable.Columns.Add(ResourceStrings.LookupString(228963), Type.GetType(ResourceStrings.LookupString(61024)))
            ' Receives the criteria entries three per row. Each group becomes two rows: one with
            ' the values and one with the key texts.
            Dim propertyTable As New DataTable(ResourceStrings.LookupString(65165))
            propertyTable.Columns.Add(ResourceStrings.LookupString(59705), Type.GetType(ResourceStrings.LookupString(16149)))
            propertyTable.Columns.Add(ResourceStrings.LookupString(60947), Type.GetType(ResourceStrings.LookupString(16149)))
            propertyTable.Columns.Add(ResourceStrings.LookupString(59662), Type.GetType(ResourceStrings.LookupString(16149)))
            propertyTable.Columns.Add(ResourceStrings.LookupString(60953), Type.GetType(ResourceStrings.LookupString(16149)))
            propertyTable.Columns.Add(ResourceStrings.LookupString(60943), Type.GetType(ResourceStrings.LookupString(16149)))
            propertyTable.Columns.Add(ResourceStrings.LookupString(60937), Type.GetType(ResourceStrings.LookupString(16149)))
            ' Receives the same criteria entries two per row, using the same two-row scheme as
            ' propertyTable.
            Dim summaryTable As New DataTable(ResourceStrings.LookupString(61055))
            summaryTable.Columns.Add(ResourceStrings.LookupString(59705), Type.GetType(ResourceStrings.LookupString(16149)))
            summaryTable.Columns.Add(ResourceStrings.LookupString(60947), Type.GetType(ResourceStrings.LookupString(16149)))
            summaryTable.Columns.Add(ResourceStrings.LookupString(59662), Type.GetType(ResourceStrings.LookupString(16149)))
            summaryTable.Columns.Add(ResourceStrings.LookupString(60953), Type.GetType(ResourceStrings.LookupString(16149)))

            ' Reused across nodes. It is created at level 0, or anew when the level-1 or level-2
            ' number changes. Level-0 and level-1 nodes only fill columns on it, and only a
            ' level-2 node adds it to mainTable.
            Dim rowsofmain As DataRow = Nothing
            Dim rowVer As DataRow = Nothing
            ' Key of the most recently added main row. Every detail row written afterwards stores
            ' it, until the next level-2 node replaces it.
            Dim lastThirdNumber As Double = 0
            ' Set to 0 at each level-0 node and increased at each level-1 node, so it numbers the
            ' sections within a module.
            Dim rowIndex As Integer

            ' The radio button choice is passed on as one of two looked-up texts under a single
            ' key.
            If SecondRadioButton.Checked = True Then
                parameters.Add(ResourceStrings.LookupString(61176), ResourceStrings.LookupString(29313))
            Else
                parameters.Add(ResourceStrings.LookupString(61176), ResourceStrings.LookupString(23764))
            End If
            ' Rows are visited in grid order. In a tree, each node comes before its children, so
            ' the context variables already hold the right headers when a leaf is reached.
            For Each gridRow As Row In DataGrid.Rows

                rowCounter = rowCounter + 1

                ' Row 0 is skipped and contributes nothing to any table.
                If gridRow.Index = 0 Then
                Else

                    ' Rows hidden in the grid are left out of the report entirely, together with
                    ' everything they would have added.
                    If gridRow.IsVisible = True Then
                        '1. Ebene ganzes Modul hinzufügen
                        If gridRow.IsNode Then
                            ' Module level: the text comes from column 0 and the number from
                            ' UserData. mainNumber is re-read from the row through ToString and
                            ' converted back to Integer.
                            If gridRow.Node.Level = 0 Then
                                rowsofmain = mainTable.NewRow
                                rowsofmain.Item(ResourceStrings.LookupString(45848)) = gridRow.Item(0)
                                rowsofmain.Item(ResourceStrings.LookupString(228587)) = CType(gridRow.UserData, Integer)
                                mainText = gridRow.Item(0).ToString
                                mainNumber = CType(rowsofmain.Item(ResourceStrings.LookupString(228587)).ToString, Integer)
                                ' Reset so the section numbering restarts for each module.
                                rowIndex = 0
                                rowsofmain.Item(ResourceStrings.LookupString(228920)) = rowIndex
                            End If
                            ' Unterteilung der Module in die einzelnen Nummerierungen.
                            If gridRow.Node.Level = 1 Then
                                ' A new main row is started only if a section was seen before and
                                ' its number differs from this node's. secondNumber is not reset
                                ' at level 0, so under a new module a differing section replaces
                                ' the row the level-0 node began, and the module number and text
                                ' are copied onto it.
                                If secondNumber <> 0 Then
                                    If secondNumber <> CType(gridRow.UserData, Integer) Then
                                        rowsofmain = mainTable.NewRow
                                        thirdNumber = 0
                                        rowsofmain.Item(ResourceStrings.LookupString(228587)) = mainNumber
                                        rowsofmain.Item(ResourceStrings.LookupString(45848)) = mainText
                                    End If
                                End If
                                ' Counts this section within the current module. The count is
                                ' written to the main row as its row index.
                                rowIndex = rowIndex + 1
                                secondNumber = CType(gridRow.UserData, Integer)
                                secondText = gridRow.Item(1).ToString

                                rowsofmain.Item(ResourceStrings.LookupString(45336)) = gridRow.Item(1)
                                rowsofmain.Item(ResourceStrings.LookupString(228997)) = CType(gridRow.UserData, Integer)
                                rowsofmain.Item(ResourceStrings.LookupString(228920)) = rowIndex
                            End If

                            If gridRow.Node.Level = 2 Then
                                ' A fresh main row, copying the section and module context, is
                                ' started when a previous level-2 key exists and differs from this
                                ' node's UserData. thirdNumber holds the product computed below,
                                ' so it is that product that gets compared with the raw UserData.
                                If thirdNumber <> 0 Then
                                    If thirdNumber <> CType(gridRow.UserData, Integer) Then
                                        rowsofmain = mainTable.NewRow
                                        thirdNumber = 0
                                        rowsofmain.Item(ResourceStrings.LookupString(229286)) = secondNumber
                                        rowsofmain.Item(ResourceStrings.LookupString(45336)) = secondText
                                        rowsofmain.Item(ResourceStrings.LookupString(45848)) = mainText
                                        rowsofmain.Item(ResourceStrings.LookupString(228492)) = mainNumber
                                    End If
                                End If
                                rowsofmain.Item(ResourceStrings.LookupString(228595)) = gridRow.Item(2)
                                ' The key is UserData × module number × section number. For
                                ' example, UserData 3 in module 2, section 5 gives 30. If 30 was
                                ' already issued, it becomes 31; a collision gets exactly one
                                ' increment.
                                thirdNumber = CDbl(CType(gridRow.UserData, Integer)) * mainNumber * secondNumber
                                If usedNumbers.Contains(thirdNumber) Then
                                    thirdNumber += 1
                                End If
                                rowsofmain.Item(ResourceStrings.LookupString(228582)) = thirdNumber
                                ' Recorded so that later level-2 nodes see this key as taken.
                                usedNumbers.Add(thirdNumber)
                                thirdText = gridRow.Item(2).ToString

                                ' Every leaf row below this node takes this key as its link to the
                                ' main row.
                                lastThirdNumber = thirdNumber

                                ' This is the only place main rows are added. A module or section
                                ' with no level-2 child therefore produces no main row, and if
                                ' none at all is added the report is cancelled further down.
                                mainTable.Rows.Add(rowsofmain)

                                ' In M3 mode the detail row is started at the level-2 node. It is
                                ' filled and added by the first leaf row below it; later leaves
                                ' start their own detail row further down.
                                If _mode = DatabaseUpdater.HighlightKind.M3 Then
                                    rowVer = detailTable.NewRow
                                    rowVer.Item(ResourceStrings.LookupString(11740)) = thirdText
                                    itemText = thirdText
                                    rowVer.Item(ResourceStrings.LookupString(228963)) = lastThirdNumber
                                End If
                            End If
                        Else
                            'Untere Eben der Eigentschaften
                            If Not gridRow.Item(3) Is Nothing And Not _mode = DatabaseUpdater.HighlightKind.M3 Then
                                ' Outside M3, each leaf whose column 3 is not Nothing gets a new
                                ' detail row. When the cell text contains the looked-up marker
                                ' string, it is read as RTF and converted to plain text through
                                ' RtfText; otherwise it is used as it is.
                                rowVer = detailTable.NewRow
                                Dim converter As RtfText
                                If gridRow.Item(3).ToString.Contains(ResourceStrings.LookupString(228562)) Then
                                    converter = New RtfText
                                    converter.Rtf = gridRow.Item(3).ToString
                                    itemText = converter.Text
                                Else
                                    itemText = gridRow.Item(3).ToString
                                End If
                                rowVer.Item(ResourceStrings.LookupString(11740)) = itemText
                                rowVer.Item(ResourceStrings.LookupString(228963)) = lastThirdNumber
                            End If
                                ' In M3, a leaf whose column-3 cell style carries the looked-up
                                ' style name gets its own complete detail row. Continue For then
                                ' skips all the filling code below for that leaf.
                                If _mode = DatabaseUpdater.HighlightKind.M3 Then
                                    If Not gridRow.Item(3) Is Nothing Then
                                        Dim cellStyle As CellStyle = DataGrid.GetCellStyle(gridRow.Index, 3) 'Markierungen auf Mandatory Fields beachten

                                        If cellStyle.Name = ResourceStrings.LookupString(164709) Then
                                            rowVer = detailTable.NewRow
                                            rowVer.Item(ResourceStrings.LookupString(11740)) = ResourceStrings.LookupString(228573) + gridRow.Item(3).ToString
                                            itemText = thirdText
                                            rowVer.Item(ResourceStrings.LookupString(228963)) = lastThirdNumber
                                            ' Every remaining column is set here because Continue
                                            ' For bypasses the code that would otherwise fill
                                            ' them.
                                            rowVer.Item(ResourceStrings.LookupString(36754)) = 0
                                            rowVer.Item(ResourceStrings.LookupString(228895)) = 0
                                            rowVer.Item(ResourceStrings.LookupString(36749)) = ""
                                            rowVer.Item(ResourceStrings.LookupString(65258)) = ""
                                            rowVer.Item(ResourceStrings.LookupString(228869)) = ""
                                            rowVer.Item(ResourceStrings.LookupString(43516)) = ""
                                            rowVer.Item(ResourceStrings.LookupString(65165)) = ResourceStrings.LookupString(228545)
                                            rowVer.Item(ResourceStrings.LookupString(2688)) = ""
                                            detailTable.Rows.Add(rowVer)
                                            Continue For
                                        End If

                                    End If
                                    ' A row from NewRow stays Detached until Rows.Add. The first
                                    ' leaf after a level-2 node therefore fills the row begun
                                    ' there. A later leaf finds that row already added and starts
                                    ' its own row with the same item text and key.
                                    If rowVer.RowState <> DataRowState.Detached Then
                                        rowVer = detailTable.NewRow
                                        rowVer.Item(ResourceStrings.LookupString(11740)) = thirdText
                                        rowVer.Item(ResourceStrings.LookupString(228963)) = lastThirdNumber
                                    End If
                                End If
                                ' Column 5 becomes 1 or 0. CType of Nothing to Boolean yields
                                ' False, so an empty cell gives 0.
                                If CType(gridRow.Item(5), Boolean) = True Then
                                    rowVer.Item(ResourceStrings.LookupString(36754)) = 1
                                Else
                                    rowVer.Item(ResourceStrings.LookupString(36754)) = 0
                                End If

                                ' Defaults to 0. Each of the four cell style names of column 6
                                ' then maps to 0, 2, 1 or 3. A style matching none of them keeps
                                ' the 0.
                                rowVer.Item(ResourceStrings.LookupString(228895)) = 0

                                If DataGrid.GetCellStyle(gridRow.Index, 6).Name = ResourceStrings.LookupString(164148) Then
                                    rowVer.Item(ResourceStrings.LookupString(228895)) = 0
                                End If
                                If DataGrid.GetCellStyle(gridRow.Index, 6).Name = ResourceStrings.LookupString(164098) Then
                                    rowVer.Item(ResourceStrings.LookupString(228895)) = 2
                                End If

                                If DataGrid.GetCellStyle(gridRow.Index, 6).Name = ResourceStrings.LookupString(164127) Then
                                    rowVer.Item(ResourceStrings.LookupString(228895)) = 1
                                End If

                                If DataGrid.GetCellStyle(gridRow.Index, 6).Name = ResourceStrings.LookupString(164138) Then
                                    rowVer.Item(ResourceStrings.LookupString(228895)) = 3
                                End If
                                ' An empty cell in column 7 becomes an empty string instead of a
                                ' null.
                                If Not gridRow.Item(7) Is Nothing Then
                                    rowVer.Item(ResourceStrings.LookupString(36749)) = gridRow.Item(7).ToString
                                Else
                                    rowVer.Item(ResourceStrings.LookupString(36749)) = ""
                                End If

                                ' In M1 and M3, column 8 goes through RenumberPlaceholders and
                                ' column 9 is read as a date. Text shorter than 6 characters gives
                                ' an empty date. Longer text is parsed with CDate in the current
                                ' culture; text that does not parse throws and ends the whole
                                ' report in the Catch.
                                If _mode = DatabaseUpdater.HighlightKind.M1 Or _mode = DatabaseUpdater.HighlightKind.M3 Then
                                    If Not gridRow.Item(8) Is Nothing Then
                                        Dim mailText As String = gridRow.Item(8).ToString
                                        mailText = RenumberPlaceholders(mailText)
                                        rowVer.Item(ResourceStrings.LookupString(65258)) = mailText
                                    Else
                                        rowVer.Item(ResourceStrings.LookupString(65258)) = ""
                                    End If
                                    If Not gridRow.Item(9) Is Nothing Then
                                        If gridRow.Item(9).ToString.Length < 6 Then
                                            rowVer.Item(ResourceStrings.LookupString(228869)) = ""
                                        Else
                                            rowVer.Item(ResourceStrings.LookupString(228869)) = CDate(gridRow.Item(9).ToString).ToShortDateString
                                        End If
                                    Else
                                        rowVer.Item(ResourceStrings.LookupString(228869)) = ""
                                    End If
                                Else
                                    ' In the other modes, column 8 is read as RTF, the looked-up
                                    ' substring is removed from its plain text, and the date
                                    ' column stays empty.
                                    Dim converter As New RtfText
                                    converter.Rtf = gridRow.Item(8).ToString
                                    converter.Text = converter.Text.Replace(ResourceStrings.LookupString(1970), "")
                                    rowVer.Item(ResourceStrings.LookupString(65258)) = converter.Text
                                    rowVer.Item(ResourceStrings.LookupString(228869)) = ""
                                End If
                                ' The planner text sits in column 10 in M1 and M3, where column 9
                                ' holds the date, and in column 9 otherwise.
                                Dim planerColumn As Integer
                                If _mode = DatabaseUpdater.HighlightKind.M1 Or _mode = DatabaseUpdater.HighlightKind.M3 Then
                                    planerColumn = 10
                                Else
                                    planerColumn = 9
                                End If
                                If Not gridRow.Item(planerColumn) Is Nothing Then
                                    If _mode = DatabaseUpdater.HighlightKind.M1 Or _mode = DatabaseUpdater.HighlightKind.M3 Then
                                        rowVer.Item(ResourceStrings.LookupString(43516)) = gridRow.Item(planerColumn).ToString
                                    Else
                                        ' In the other modes the text is read as RTF from column
                                        ' 9, the same column planerColumn points to, and the
                                        ' looked-up substring is removed.
                                        Dim converter As New RtfText
                                        converter.Rtf = gridRow.Item(9).ToString
                                        converter.Text = converter.Text.Replace(ResourceStrings.LookupString(1970), "")
                                        rowVer.Item(ResourceStrings.LookupString(43516)) = converter.Text
                                    End If
                                Else
                                    rowVer.Item(ResourceStrings.LookupString(43516)) = ""
                                End If
                                ' Starts empty and is overwritten a few lines below with the
                                ' number of lookup rows.
                                rowVer.Item(ResourceStrings.LookupString(65165)) = ""
                                ' The row's UserData is appended to a mode-dependent query prefix.
                                ' The results feed both the criteria collection and the count
                                ' stored on this detail row.
                                Dim rowKey As String = gridRow.UserData.ToString
                                If _mode = DatabaseUpdater.HighlightKind.M1 Or _mode = DatabaseUpdater.HighlightKind.M3 Then
                                    lookup.HoleDaten(ResourceStrings.LookupString(228558) + rowKey, True, False)
                                Else
                                    lookup.HoleDaten(ResourceStrings.LookupString(228358) + rowKey, True, False)
                                End If

                                ' One criteria entry per result row. The key is a looked-up
                                ' prefix, the current count, a separator, then module, section and
                                ' item text joined by a second looked-up string. The value joins
                                ' two columns of the result. For example, the third entry overall
                                ' carries count 2 before the separator.
                                For Each resultRow As DataRow In lookup.Tabelle.Rows
                                    criteria.Add(ResourceStrings.LookupString(102165) + CStr(criteria.Count) + ResourceStrings.LookupString(44738) + mainText + ResourceStrings.LookupString(65247) + secondText + ResourceStrings.LookupString(65247) + itemText, resultRow.Item(ResourceStrings.LookupString(59683)).ToString + resultRow.Item(ResourceStrings.LookupString(59691)).ToString)
                                Next
                                ' Stores how many rows the lookup returned for this leaf.
                                rowVer.Item(ResourceStrings.LookupString(65165)) = lookup.AnzahlZeilen
                                If _mode = DatabaseUpdater.HighlightKind.M1 Or _mode = DatabaseUpdater.HighlightKind.M3 Then
                                    ' M1 and M3 take column 12 as plain text. The other modes take
                                    ' column 11 as RTF with the looked-up substring removed.
                                    If Not gridRow.Item(12) Is Nothing Then
                                        rowVer.Item(ResourceStrings.LookupString(2688)) = gridRow.Item(12).ToString
                                    Else
                                        rowVer.Item(ResourceStrings.LookupString(2688)) = ""
                                    End If
                                Else

                                    If Not gridRow.Item(11) Is Nothing Then
                                        Dim converter As New RtfText
                                        converter.Rtf = gridRow.Item(11).ToString
                                        converter.Text = converter.Text.Replace(ResourceStrings.LookupString(1970), "")
                                        rowVer.Item(ResourceStrings.LookupString(2688)) = converter.Text
                                    Else
                                        rowVer.Item(ResourceStrings.LookupString(2688)) = ""
                                    End If

                                End If
                                ' Added only after all columns are filled. In M3 this is also
                                ' where the row begun at the level-2 node gets added, by its first
                                ' leaf.
                                detailTable.Rows.Add(rowVer)
                        End If
                    End If
                End If
            Next

            'Optionale Bedingung, damit keine Eigenschaften und Angaben zur Dok kommen.
            If ThirdRadioButton.Checked = True Then criteria.Clear()

            ' Reused across iterations: created at the first entry of a group, filled by the
            ' following entries, and added when the group completes.
            Dim rowSub As DataRow
            Dim rowPair As DataRow
            Dim commaPos As Integer = 0
            ' Each group of three entries becomes a value row and a key-text row, with one
            ' looked-up label per slot. With 7 entries, the groups 0–2 and 3–5 are added inside
            ' the loop, and entry 6 leaves an unfinished pair for the check after the loop.
            For index As Integer = 0 To criteria.Count - 1

                If index Mod 3 = 0 Then
                    rowSub = propertyTable.NewRow
                    rowPair = propertyTable.NewRow
                    rowSub.Item(ResourceStrings.LookupString(59705)) = criteria(index)
                    rowSub.Item(ResourceStrings.LookupString(60947)) = ResourceStrings.LookupString(23764)
                    ' The key text after the first separator is kept, which drops the prefix and
                    ' running count. A key without the separator is used whole.
                    commaPos = criteria.Keys(index).IndexOf(ResourceStrings.LookupString(44738))
                    If commaPos > -1 Then
                        rowPair.Item(ResourceStrings.LookupString(59705)) = criteria.Keys(index).Substring((commaPos + 1), criteria.Keys(index).Length - commaPos - 1)
                    Else
                        rowPair.Item(ResourceStrings.LookupString(59705)) = criteria.Keys(index)
                    End If

                    rowPair.Item(ResourceStrings.LookupString(60947)) = ResourceStrings.LookupString(29313)
                End If

                If index Mod 3 = 1 Then
                    rowSub.Item(ResourceStrings.LookupString(59662)) = criteria(index)
                    rowSub.Item(ResourceStrings.LookupString(60953)) = ResourceStrings.LookupString(23764)
                    commaPos = criteria.Keys(index).IndexOf(ResourceStrings.LookupString(44738))
                    If commaPos > -1 Then
                        rowPair.Item(ResourceStrings.LookupString(59662)) = criteria.Keys(index).Substring((commaPos + 1), criteria.Keys(index).Length - commaPos - 1)
                    Else
                        rowPair.Item(ResourceStrings.LookupString(59662)) = criteria.Keys(index)
                    End If

                    rowPair.Item(ResourceStrings.LookupString(60953)) = ResourceStrings.LookupString(29313)
                End If

                If index Mod 3 = 2 Then
                    rowSub.Item(ResourceStrings.LookupString(60943)) = criteria(index)
                    rowSub.Item(ResourceStrings.LookupString(60937)) = ResourceStrings.LookupString(23764)
                    commaPos = criteria.Keys(index).IndexOf(ResourceStrings.LookupString(44738))
                    If commaPos > -1 Then
                        rowPair.Item(ResourceStrings.LookupString(60943)) = criteria.Keys(index).Substring((commaPos + 1), criteria.Keys(index).Length - commaPos - 1)
                    Else
                        rowPair.Item(ResourceStrings.LookupString(60943)) = criteria.Keys(index)
                    End If

                    rowPair.Item(ResourceStrings.LookupString(60937)) = ResourceStrings.LookupString(29313)
                    propertyTable.Rows.Add(rowSub)
                    propertyTable.Rows.Add(rowPair)
                End If
            Next

            ' Adds a trailing group with one or two entries. For example, 7 entries give (7−1) Mod
            ' 3 = 0, so the pair is added; 6 entries give 2, since the loop already added the last
            ' group. With no entries nothing is added.
            If (criteria.Count - 1) Mod 3 < 2 And criteria.Count > 0 Then
                propertyTable.Rows.Add(rowSub)
                propertyTable.Rows.Add(rowPair)
            End If

            'Zweite Spalte abhandeln
            For index As Integer = 0 To criteria.Count - 1
                ' Same scheme in pairs. For example, 5 entries give pairs 0–1 and 2–3 in the loop;
                ' entry 4 starts a pair that the check after the loop adds, because (5−1) Mod 2 =
                ' 0.
                If index Mod 2 = 0 Then
                    rowSub = summaryTable.NewRow
                    rowPair = summaryTable.NewRow
                    rowSub.Item(ResourceStrings.LookupString(59705)) = criteria(index)
                    rowSub.Item(ResourceStrings.LookupString(60947)) = ResourceStrings.LookupString(23764)
                    commaPos = criteria.Keys(index).IndexOf(ResourceStrings.LookupString(44738))
                    If commaPos > -1 Then
                        rowPair.Item(ResourceStrings.LookupString(59705)) = criteria.Keys(index).Substring((commaPos + 1), criteria.Keys(index).Length - commaPos - 1)
                    Else
                        rowPair.Item(ResourceStrings.LookupString(59705)) = criteria.Keys(index)
                    End If

                    rowPair.Item(ResourceStrings.LookupString(60947)) = ResourceStrings.LookupString(29313)
                End If

                If index Mod 2 = 1 Then
                    rowSub.Item(ResourceStrings.LookupString(59662)) = criteria(index)
                    rowSub.Item(ResourceStrings.LookupString(60953)) = ResourceStrings.LookupString(23764)
                    commaPos = criteria.Keys(index).IndexOf(ResourceStrings.LookupString(44738))
                    If commaPos > -1 Then
                        rowPair.Item(ResourceStrings.LookupString(59662)) = criteria.Keys(index).Substring((commaPos + 1), criteria.Keys(index).Length - commaPos - 1)
                    Else
                        rowPair.Item(ResourceStrings.LookupString(59662)) = criteria.Keys(index)
                    End If

                    rowPair.Item(ResourceStrings.LookupString(60953)) = ResourceStrings.LookupString(29313)
                    summaryTable.Rows.Add(rowSub)
                    summaryTable.Rows.Add(rowPair)
                End If
            Next

            If (criteria.Count - 1) Mod 2 = 0 And criteria.Count > 0 Then
                summaryTable.Rows.Add(rowSub)
                summaryTable.Rows.Add(rowPair)
            End If
            'Sofern nichts existiert, wird abgebrochen
            If mainTable.Rows.Count = 0 Then
                ' No level-2 node was reported, so the user is told and the method returns.
                ' Finally still restores the cursor and the button.
                MsgBox(ResourceStrings.LookupString(228446), MsgBoxStyle.Information, ResourceStrings.LookupString(80238))
                Exit Sub
            End If

            Dim templateName As String = ""

            ' The template name comes from a query keyed on HauptNr, read from a different column
            ' in M2. Rows(0) needs at least one result row; an empty result throws and is reported
            ' by the Catch.
            Dim templateLookup As New DBDaten(AppGlobals.FDB)
            If Not _mode = DatabaseUpdater.HighlightKind.M2 Then
                templateLookup.HoleDaten(ResourceStrings.LookupString(84433) + HauptNr.ToString, True, False)
                If Not templateLookup.Tabelle.Rows(0).Item(ResourceStrings.LookupString(43822)) Is DBNull.Value Then
                    templateName = templateLookup.Tabelle.Rows(0).Item(ResourceStrings.LookupString(43822)).ToString
                End If
            Else
                templateLookup.HoleDaten(ResourceStrings.LookupString(228753) + HauptNr.ToString, True, False)
                If Not templateLookup.Tabelle.Rows(0).Item(ResourceStrings.LookupString(16294)) Is DBNull.Value Then
                    templateName = templateLookup.Tabelle.Rows(0).Item(ResourceStrings.LookupString(16294)).ToString
                End If
            End If
            ' When the column is null, the looked-up default template name is used.
            If templateName = "" Then
                templateName = ResourceStrings.LookupString(29325)
            End If

            'Ab hier kreieren wir die Labels
            Dim reportWriter As New clsBerichteKreieren

            ' The relation ties each main row's key column to the detail rows, so the report can
            ' nest details under their item.
            Dim ds As New DataSet

            ds.Tables.Add(detailTable)
            ds.Tables.Add(mainTable)
            ds.Tables.Add(propertyTable)
            ds.Tables.Add(summaryTable)
            ds.Relations.Add(ResourceStrings.LookupString(61165), mainTable.Columns(ResourceStrings.LookupString(228582)), detailTable.Columns(ResourceStrings.LookupString(229134)))
            ' When saving, SaveReportFile writes the report without the template looked up above.
            ' Otherwise the report is shown with that template.
            If saveToFile = True Then
                SaveReportFile(ds, parameters)
            Else
                reportWriter.SchreibeBericht(ds, ResourceStrings.LookupString(228848), parameters, False, True, False, "", "", True, Nothing, templateName, ResourceStrings.LookupString(29313), False)
            End If
            ' Only the relation is removed; the tables stay in the DataSet.
            ds.Relations.Clear()

        Catch ex As Exception
            ' Any exception in the build, including the date parsing and the template lookup, is
            ' passed to clsJvErr.jvErr and not rethrown.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            Cursor = Cursors.Default
            ' The button is re-enabled only for PermissionLevel 2. For any other level its Enabled
            ' state is left as it is.
            If PermissionLevel = 2 Then
                SeventhHoverButton.Enabled = True
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Raises the number in each placeholder token of the text by 3. It calls IncrementNumberToken
    ''' repeatedly; each call reports through foundIndex where it found a token, and the scan
    ''' resumes one position after that. The loop stops when no further token is found. Empty text
    ''' is returned unchanged.
    ''' </summary>
    Private Function RenumberPlaceholders(text As String) As String
        ' Assigning the function name sets the return value up front, so an error returns the text
        ' as renumbered so far.
        RenumberPlaceholders = text
        Try
            Dim startIndex As Integer = 1
            Dim foundIndex As Integer = 1
            If text.Length = 0 Then
                foundIndex = -1
            End If
            Do While foundIndex > 0
                RenumberPlaceholders = IncrementNumberToken(RenumberPlaceholders, startIndex, foundIndex)
                startIndex = foundIndex + 1
            Loop
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    ''' <summary>
    ''' Finds the next token starting at startAt and replaces its number with the number plus 3. The
    ''' token runs from the marker up to the first character equal to either of two looked-up
    ''' terminators. Its first two characters are treated as the prefix and the rest as the number.
    ''' </summary>
    Private Function IncrementNumberToken(text As String, startAt As Integer, ByRef foundIndex As Integer) As String
        Dim endIndex As Integer
        IncrementNumberToken = text
        Try
            If text.Length = 0 Then
                endIndex = -1
                Exit Function
            End If

            ' foundIndex is ByRef. RenumberPlaceholders reads it to decide whether to continue and
            ' where to search next.
            foundIndex = text.IndexOf(ResourceStrings.LookupString(228847), startAt)

            ' A negative foundIndex ends the caller's loop and leaves the text unchanged.
            If foundIndex < 0 Then
                endIndex = -1
                Exit Function
            End If

            ' Scans forward from the token start. endIndex becomes the position of the first
            ' terminator, which is excluded from the token.
            For i As Integer = foundIndex To text.Length
                If text(i) = ResourceStrings.LookupString(29325) Or text(i) = ResourceStrings.LookupString(22235) Then
                    endIndex = i
                    Exit For
                End If
            Next

            Dim token As String = text.Substring(foundIndex, endIndex - foundIndex)

            Dim numberPart As String = token.Substring(2)
            ' A number part that is not an integer makes CType throw. The Catch then leaves this
            ' token unchanged, while foundIndex still lets the caller move past it.
            Dim number As Integer = CType(numberPart, Integer)

            ' For example, a token whose number part is 12 ends up with 15.
            number = number + 3

            Dim replacement As String = token.Replace(numberPart, number.ToString)

            ' The old token is removed and the new one inserted at the same position. The text
            ' after it shifts by the length difference; for example, 9 becoming 12 adds one
            ' character.
            IncrementNumberToken = text.Remove(foundIndex, token.Length).Insert(foundIndex, replacement)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    ''' <summary>
    ''' Writes the report to a file and registers it. The name is built from a column of the first
    ''' _recordData row plus the date, in a mode-dependent folder below
    ''' DatabaseUpdater.AppDirectory. A database count decides the file suffix. The file is
    ''' registered only if it exists afterwards, and a folder left empty is removed.
    ''' </summary>
    Private Sub SaveReportFile(ds As DataSet, reportParameters As Hashtable)
        Try
            Dim targetFolder As String
            Dim fileName As String
            Dim dateText As String
            Dim documentName As String
            Dim lookup As New DBDaten(AppGlobals.FDB)
            Dim reportWriter As New clsBerichteKreieren
            Dim currentTime As DateTime = Now
            Dim reportDate As DateTime = currentTime

            ' The short date depends on the current culture. Two Replace passes turn one looked-up
            ' character into a second and then that second into a third, giving the date text used
            ' in the name.
            Dim shortDate As String = reportDate.ToShortDateString
            dateText = shortDate
            Dim cleanedDate As String = dateText.Replace(ResourceStrings.LookupString(228844), ResourceStrings.LookupString(22237))
            dateText = cleanedDate
            dateText = dateText.Replace(ResourceStrings.LookupString(22237), ResourceStrings.LookupString(34798))

            ' M4 takes its name from its own column and its own subfolder. M1 and M3 share one
            ' name column, and the remaining modes use another. Every folder ends with part of
            ' AppGlobals.BackupSourcePath.
            If _mode = DatabaseUpdater.HighlightKind.M4 Then
                documentName = _recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(13887)).ToString + ResourceStrings.LookupString(29327) + dateText
                targetFolder = DatabaseUpdater.AppDirectory + ResourceStrings.LookupString(228840) + DocumentTools.GetFileNamePart(AppGlobals.BackupSourcePath, False)
            Else
                If _mode = DatabaseUpdater.HighlightKind.M1 Or _mode = DatabaseUpdater.HighlightKind.M3 Then
                    documentName = _recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(58040)).ToString + ResourceStrings.LookupString(29327) + dateText
                Else
                    documentName = _recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(35555)).ToString + ResourceStrings.LookupString(29327) + dateText
                End If
                targetFolder = DatabaseUpdater.AppDirectory + ResourceStrings.LookupString(228802) + DocumentTools.GetFileNamePart(AppGlobals.BackupSourcePath, False)
            End If

            ' DirectoryInfo.Create also creates any missing parent folders.
            Dim folder As New DirectoryInfo(targetFolder)
            If folder.Exists = False Then
                folder.Create()
            End If

            ' Single quotes are doubled so the name can sit inside the quoted literal of the count
            ' query.
            documentName = replaceSpecChars(documentName)
            lookup.HoleDaten(ResourceStrings.LookupString(228671) + documentName.Replace("'", "''") + ResourceStrings.LookupString(34118), True, False)

            ' The first column of the first result is read as a count. A count above 0 puts a
            ' separator, the count and a looked-up ending after the name; for example, 2 gives
            ' name, separator, 2, ending. No row or a count of 0 gives the name with the other
            ' looked-up ending.
            If lookup.AnzahlZeilen > 0 Then
                If CType(lookup.Tabelle.Rows(0).Item(0).ToString, Integer) > 0 Then
                    fileName = documentName + ResourceStrings.LookupString(60405) + CStr(CType(lookup.Tabelle.Rows(0).Item(0).ToString, Integer)) + ResourceStrings.LookupString(228609)
                Else
                    fileName = documentName + ResourceStrings.LookupString(162192)
                End If
            Else
                fileName = documentName + ResourceStrings.LookupString(162192)
            End If
            ' M4 uses a different report than the other modes. No template name is passed here,
            ' unlike the displayed report.
            If _mode = DatabaseUpdater.HighlightKind.M4 Then
                reportWriter.SchreibeBericht(ds, ResourceStrings.LookupString(229233), reportParameters, False, True, False, targetFolder, fileName, True, Nothing, "", ResourceStrings.LookupString(29313), False)
            Else
                reportWriter.SchreibeBericht(ds, ResourceStrings.LookupString(228848), reportParameters, False, True, False, targetFolder, fileName, True, Nothing, "", ResourceStrings.LookupString(29313), False)
            End If

            ' Registration depends on the file being present, so a report the writer did not
            ' produce is neither registered nor announced.
            If File.Exists(targetFolder + ResourceStrings.LookupString(22235) + fileName) Then
                ' A new row is appended to the table loaded by this query. It holds the file name
                ' without its ending, the full file name, the folder, the local host name, a fixed
                ' status text, HauptNr and a mode-dependent kind, and Speichern then persists it.
                lookup.HoleDaten(ResourceStrings.LookupString(228619), True, False)
                Dim newRow As DataRow = lookup.Tabelle.NewRow

                newRow.Item(ResourceStrings.LookupString(114739)) = fileName.Replace(ResourceStrings.LookupString(162192), "")
                newRow.Item(ResourceStrings.LookupString(59691)) = fileName
                newRow.Item(ResourceStrings.LookupString(59683)) = targetFolder
                newRow.Item(ResourceStrings.LookupString(114882)) = Net.Dns.GetHostName
                newRow.Item(ResourceStrings.LookupString(34775)) = ResourceStrings.LookupString(228729)
                newRow.Item(ResourceStrings.LookupString(36725)) = HauptNr

                Select Case _mode
                    Case DatabaseUpdater.HighlightKind.M4
                        newRow.Item(ResourceStrings.LookupString(80362)) = ResourceStrings.LookupString(228706)
                    Case DatabaseUpdater.HighlightKind.M1, DatabaseUpdater.HighlightKind.M3
                        newRow.Item(ResourceStrings.LookupString(80362)) = ResourceStrings.LookupString(228712)
                    Case DatabaseUpdater.HighlightKind.M2
                        newRow.Item(ResourceStrings.LookupString(80362)) = ResourceStrings.LookupString(228702)
                End Select

                lookup.Tabelle.Rows.Add(newRow)
                lookup.Speichern("", Nothing)
                MsgBox(ResourceStrings.LookupString(228676), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            End If

            ' A folder that holds no files after the write, such as one just created for a report
            ' that was not produced, is removed again.
            If folder.GetFiles().Count = 0 Then
                folder.Delete()
            End If
        Catch ex As Exception
            ' Errors are reported here and not rethrown, so BuildReport continues to its own
            ' Finally as if saving had completed.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
End Class
