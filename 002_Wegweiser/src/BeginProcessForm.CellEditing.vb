' Sets up the grid's named cell styles and controls which cells may be edited and how each edit is
' saved, depending on the form's current _mode. InitializeCellStyles adds each style to
' DataGrid.Styles under a name looked up from ResourceStrings and sets its colours, fonts,
' borders, data type, drop-down list and background image. Several drop-down lists are copied from
' form fields (_selectedFileName, _allNames, _categoryNames, _selectedNameText), so those fields
' must be filled before it runs. HandleBeforeEdit reads the style name on a cell to decide whether
' an edit may start, so the style names double as editability markers. HandleAfterEdit passes each
' finished edit to the save routine chosen by _mode and then raises PairButtons.HasChanged.
Imports C1.Win.C1FlexGrid
Imports lorreVel

Partial Public Class BeginProcessForm
    Inherits frmParGrand

    ''' <summary>
    ''' Each block adds one named style and configures it through the shared StyleAkd variable, so
    ''' each With block only touches the style added just before it. ComboList values taken from
    ''' form fields are copied at call time, so reassigning those fields later does not reach the
    ''' styles unless this runs again. Later code tells cells apart by these names, so renaming a
    ''' resource string changes which cells HandleBeforeEdit lets through.
    ''' </summary>
    Private Sub InitializeCellStyles()
        ' Holds the style just returned by Styles.Add and is reassigned for every following block.
        Dim StyleAkd As CellStyle
        Dim colMarg As System.Drawing.Printing.Margins
        Dim myColorAu As System.Drawing.Color = System.Drawing.Color.FromArgb(230, 238, 248)
        Dim myColorNr As System.Drawing.Color = System.Drawing.Color.FromArgb(239, 244, 251)
        Dim myColorGr As System.Drawing.Color = System.Drawing.Color.FromArgb(248, 250, 254)

        ' This is the only style with a 10-point font; all other styles with an explicit font use
        ' size 9. Text is left-centred, and there is no border and no data type.
        StyleAkd = DataGrid.Styles.Add(ResourceStrings.LookupString(164405))
        With StyleAkd
            .BackColor = System.Drawing.Color.White
            .ForeColor = System.Drawing.Color.Black
            .Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 10, System.Drawing.FontStyle.Regular)
            .Border.Style = BorderStyleEnum.None
            .Border.Color = System.Drawing.Color.LightGray
            .TextAlign = TextAlignEnum.LeftCenter
            .ImageAlign = ImageAlignEnum.CenterCenter
        End With

        ' This style has no font, data type or drop-down list. HandleBeforeEdit looks for its name
        ' on column 2 and refuses to edit any such cell, so putting this style on a column 2 cell
        ' makes that cell read-only.
        StyleAkd = DataGrid.Styles.Add(ResourceStrings.LookupString(227879))
        With StyleAkd
            .BackColor = System.Drawing.Color.White
            .ForeColor = System.Drawing.Color.Black
            .Border.Style = BorderStyleEnum.None
            .Border.Color = System.Drawing.Color.LightGray
            .ImageAlign = ImageAlignEnum.CenterCenter
            .WordWrap = True   ' Wird durch Image aufgehoben
        End With

        StyleAkd = DataGrid.Styles.Add(ResourceStrings.LookupString(164775))                   ' Freie Fragenummern
        With StyleAkd
            .BackColor = System.Drawing.Color.White
            .ForeColor = System.Drawing.Color.Black
            .Border.Style = BorderStyleEnum.None
            .Border.Color = System.Drawing.Color.LightGray
            .Border.Direction = BorderDirEnum.Both
            .WordWrap = True   ' Wird durch Image aufgehoben
        End With
        ' This style and the next three are set up the same way and share the drop-down list from
        ' resource 227551. Only their names and background images differ (vxl, vxg, vxp, vxi), and
        ' each image is centred behind the cell text.
        StyleAkd = DataGrid.Styles.Add(ResourceStrings.LookupString(164118))
        With StyleAkd
            .BackColor = System.Drawing.Color.White
            .ForeColor = System.Drawing.Color.Black
            .Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9, System.Drawing.FontStyle.Regular)
            .Border.Style = BorderStyleEnum.None
            .Border.Color = System.Drawing.Color.LightGray
            .WordWrap = True
            ' With DataType String and a ComboList set, the cell edits through a drop-down of the
            ' list entries and stores the chosen entry as text.
            .DataType = GetType(String)
            .ComboList = ResourceStrings.LookupString(227551)
            .TextAlign = TextAlignEnum.LeftCenter
            .Border.Direction = BorderDirEnum.Both
            .ImageAlign = ImageAlignEnum.CenterCenter
            .BackgroundImage = My.Resources.vxl
            .BackgroundImageLayout = ImageAlignEnum.CenterCenter
        End With

        StyleAkd = DataGrid.Styles.Add(ResourceStrings.LookupString(226405))
        With StyleAkd
            .BackColor = System.Drawing.Color.White
            .ForeColor = System.Drawing.Color.Black
            .Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9, System.Drawing.FontStyle.Regular)
            .Border.Style = BorderStyleEnum.None
            .Border.Color = System.Drawing.Color.LightGray
            .WordWrap = True
            .DataType = GetType(String)
            .ComboList = ResourceStrings.LookupString(227551)
            .Border.Direction = BorderDirEnum.Both
            .TextAlign = TextAlignEnum.LeftCenter
            .ImageAlign = ImageAlignEnum.CenterCenter
            .BackgroundImage = My.Resources.vxg
            .BackgroundImageLayout = ImageAlignEnum.CenterCenter
        End With

        StyleAkd = DataGrid.Styles.Add(ResourceStrings.LookupString(164143))
        With StyleAkd
            .BackColor = System.Drawing.Color.White
            .ForeColor = System.Drawing.Color.Black
            .Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9, System.Drawing.FontStyle.Regular)
            .Border.Style = BorderStyleEnum.None
            .Border.Color = System.Drawing.Color.LightGray
            .WordWrap = True
            .DataType = GetType(String)
            .ComboList = ResourceStrings.LookupString(227551)
            .Border.Direction = BorderDirEnum.Both
            .TextAlign = TextAlignEnum.LeftCenter
            .ImageAlign = ImageAlignEnum.CenterCenter
            .BackgroundImage = My.Resources.vxp
            .BackgroundImageLayout = ImageAlignEnum.CenterCenter
        End With

        StyleAkd = DataGrid.Styles.Add(ResourceStrings.LookupString(226409))
        With StyleAkd
            .BackColor = System.Drawing.Color.White
            .ForeColor = System.Drawing.Color.Black
            .Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9, System.Drawing.FontStyle.Regular)
            .Border.Style = BorderStyleEnum.None
            .Border.Color = System.Drawing.Color.LightGray
            .WordWrap = True
            .DataType = GetType(String)
            .ComboList = ResourceStrings.LookupString(227551)
            .Border.Direction = BorderDirEnum.Both
            .TextAlign = TextAlignEnum.LeftCenter
            .ImageAlign = ImageAlignEnum.CenterCenter
            .BackgroundImage = My.Resources.vxi
            .BackgroundImageLayout = ImageAlignEnum.CenterCenter
        End With

        ' This one differs from the four styles above. It has a double border, its own list from
        ' resource 227389, images aligned right-centre and no background image.
        StyleAkd = DataGrid.Styles.Add(ResourceStrings.LookupString(227956))
        With StyleAkd
            .BackColor = System.Drawing.Color.White
            .ForeColor = System.Drawing.Color.Black
            .Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9, System.Drawing.FontStyle.Regular)
            .Border.Style = BorderStyleEnum.Double
            .Border.Color = System.Drawing.Color.LightGray
            .Border.Direction = BorderDirEnum.Both
            .WordWrap = True
            .DataType = GetType(String)
            .ComboList = ResourceStrings.LookupString(227389)
            .TextAlign = TextAlignEnum.LeftCenter
            .ImageAlign = ImageAlignEnum.RightCenter
        End With

        ' This style and the next two have no font, data type or list, so they only set colours,
        ' borders and wrapping.
        StyleAkd = DataGrid.Styles.Add(ResourceStrings.LookupString(227499))             '  Nummerierte Fragenummern ohne Text
        With StyleAkd
            .BackColor = System.Drawing.Color.White
            .ForeColor = System.Drawing.Color.Black
            .Border.Style = BorderStyleEnum.None
            .Border.Color = System.Drawing.Color.LightGray
            .Border.Direction = BorderDirEnum.Both
            .WordWrap = True
        End With
        StyleAkd = DataGrid.Styles.Add(ResourceStrings.LookupString(164709))
        With StyleAkd
            .BackColor = System.Drawing.Color.White
            .ForeColor = System.Drawing.Color.Black
            .Border.Style = BorderStyleEnum.None
            .Border.Color = System.Drawing.Color.LightGray
            .Border.Direction = BorderDirEnum.Both
            .WordWrap = True
        End With
        ' This is the only plain style that turns word wrap off and sets an explicit 1-pixel
        ' border width.
        StyleAkd = DataGrid.Styles.Add(ResourceStrings.LookupString(164302))
        With StyleAkd
            .BackColor = System.Drawing.Color.White
            .ForeColor = System.Drawing.Color.Black
            .Border.Style = BorderStyleEnum.None
            .Border.Color = System.Drawing.Color.LightGray
            .Border.Width = 1
            .Border.Direction = BorderDirEnum.Both
            .WordWrap = False
        End With
        ' This is the date style. DataType DateTime lets the grid parse and check entries as
        ' dates, and Format sets how they are displayed.
        StyleAkd = DataGrid.Styles.Add(ResourceStrings.LookupString(2076))
        colMarg = New System.Drawing.Printing.Margins
        colMarg.Left = 0
        colMarg.Right = 0
        With StyleAkd
            .BackColor = System.Drawing.Color.White
            .ForeColor = System.Drawing.Color.Black
            .Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9, System.Drawing.FontStyle.Regular)
            .Border.Style = BorderStyleEnum.Double
            .Border.Color = System.Drawing.Color.LightGray
            .WordWrap = True
            StyleAkd.DataType = GetType(System.DateTime)
            .TextAlign = TextAlignEnum.CenterCenter
            ' The pattern is read once, here. If the pattern changes later, the style keeps the
            ' old one until it is rebuilt.
            StyleAkd.Format = DatabaseUpdater.GetShortDatePattern()
            .ImageAlign = ImageAlignEnum.CenterCenter
            .Border.Direction = BorderDirEnum.Both
        End With

        ' This is the Boolean style that HandleBeforeEdit accepts on the yes/no column (4 or 6,
        ' depending on mode). Only cells carrying exactly this name can be edited there.
        StyleAkd = DataGrid.Styles.Add(ResourceStrings.LookupString(142630))
        With StyleAkd
            .BackColor = System.Drawing.Color.White
            .ForeColor = System.Drawing.Color.Black
            .Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9, System.Drawing.FontStyle.Regular)
            .Border.Style = BorderStyleEnum.Double
            .Border.Color = System.Drawing.Color.LightGray
            .Border.Direction = BorderDirEnum.Both
            .WordWrap = True
            .DataType = GetType(Boolean)
            .ImageAlign = ImageAlignEnum.CenterCenter
        End With

        ' Its settings match the Boolean style above, but the name is different. On the yes/no
        ' column it fails the name check in HandleBeforeEdit, so the cell stays read-only even
        ' though it looks the same.
        StyleAkd = DataGrid.Styles.Add(ResourceStrings.LookupString(36754))
        With StyleAkd
            .BackColor = System.Drawing.Color.White
            .ForeColor = System.Drawing.Color.Black
            .Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9, System.Drawing.FontStyle.Regular)
            .Border.Style = BorderStyleEnum.Double
            .Border.Color = System.Drawing.Color.LightGray
            .Border.Direction = BorderDirEnum.Both
            .WordWrap = True
            .DataType = GetType(Boolean)
            .ImageAlign = ImageAlignEnum.CenterCenter
        End With
        ' This is a text style with a double border and the drop-down list from resource 227770.
        StyleAkd = DataGrid.Styles.Add(ResourceStrings.LookupString(36749))
        With StyleAkd
            .BackColor = System.Drawing.Color.White
            .ForeColor = System.Drawing.Color.Black
            .Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9, System.Drawing.FontStyle.Regular)
            .Border.Style = BorderStyleEnum.Double
            .Border.Color = System.Drawing.Color.LightGray
            .Border.Direction = BorderDirEnum.Both
            .WordWrap = True
            .DataType = GetType(String)
            .ComboList = ResourceStrings.LookupString(227770)
        End With
        ' The list depends on _mode when this runs. Spalt takes _selectedFileName, and H or Kanal
        ' take _allNames. In any other mode, such as Metho, no ComboList is set, so the cell edits
        ' as free text.
        StyleAkd = DataGrid.Styles.Add(ResourceStrings.LookupString(153059))
        With StyleAkd
            .BackColor = System.Drawing.Color.White
            .ForeColor = System.Drawing.Color.Black
            .Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9, System.Drawing.FontStyle.Regular)
            .Border.Style = BorderStyleEnum.Double
            .Border.Color = System.Drawing.Color.LightGray
            .Border.Direction = BorderDirEnum.Both
            .WordWrap = True
            .DataType = GetType(String)
            If _mode = DatabaseUpdater.HighlightKind.Spalt Then .ComboList = _selectedFileName
            If _mode = DatabaseUpdater.HighlightKind.H Or _mode = DatabaseUpdater.HighlightKind.Kanal Then .ComboList = _allNames
            .TextAlign = TextAlignEnum.GeneralCenter
            .ImageAlign = ImageAlignEnum.RightCenter
        End With
        StyleAkd = DataGrid.Styles.Add(ResourceStrings.LookupString(143231))
        With StyleAkd
            .BackColor = System.Drawing.Color.White
            .ForeColor = System.Drawing.Color.Black
            .Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9, System.Drawing.FontStyle.Regular)
            .Border.Style = BorderStyleEnum.Double
            .Border.Color = System.Drawing.Color.LightGray
            .Border.Direction = BorderDirEnum.Both
            .WordWrap = True
            .DataType = GetType(String)
            ' The category list is copied from _categoryNames at this moment.
            .ComboList = _categoryNames
            .TextAlign = TextAlignEnum.GeneralCenter
            .ImageAlign = ImageAlignEnum.RightCenter
        End With
        StyleAkd = DataGrid.Styles.Add(ResourceStrings.LookupString(43516))
        With StyleAkd
            .BackColor = System.Drawing.Color.White
            .ForeColor = System.Drawing.Color.Black
            .Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9, System.Drawing.FontStyle.Regular)
            .Border.Style = BorderStyleEnum.Double
            .Border.Color = System.Drawing.Color.LightGray
            .Border.Direction = BorderDirEnum.Both
            .WordWrap = True
            .DataType = GetType(String)
            ' The list is copied from _selectedNameText as it stands at call time.
            .ComboList = _selectedNameText
            .TextAlign = TextAlignEnum.GeneralCenter
            .ImageAlign = ImageAlignEnum.RightCenter
        End With
        ' This is a text style without a list, so it edits as free text with centred alignment.
        ' The next style has the same settings but left-aligned text.
        StyleAkd = DataGrid.Styles.Add(ResourceStrings.LookupString(65165))
        With StyleAkd
            .BackColor = System.Drawing.Color.White
            .ForeColor = System.Drawing.Color.Black
            .Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9, System.Drawing.FontStyle.Regular)
            .Border.Style = BorderStyleEnum.Double
            .Border.Color = System.Drawing.Color.LightGray
            .Border.Direction = BorderDirEnum.Both
            .WordWrap = True
            .TextAlign = TextAlignEnum.CenterCenter
            StyleAkd.DataType = GetType(String)
            .ImageAlign = ImageAlignEnum.RightCenter
        End With

        StyleAkd = DataGrid.Styles.Add(ResourceStrings.LookupString(164199))
        With StyleAkd
            .BackColor = System.Drawing.Color.White
            .ForeColor = System.Drawing.Color.Black
            .Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9, System.Drawing.FontStyle.Regular)
            .Border.Style = BorderStyleEnum.Double
            .Border.Color = System.Drawing.Color.LightGray
            .Border.Direction = BorderDirEnum.Both
            .WordWrap = True
            .TextAlign = TextAlignEnum.LeftCenter
            .DataType = GetType(String)
            .ImageAlign = ImageAlignEnum.RightCenter
        End With

        ' The text colour is white on a white background, so values in these cells are stored and
        ' editable but not visible. Its list is always _selectedFileName, whatever the mode,
        ' unlike the mode-dependent style above.
        StyleAkd = DataGrid.Styles.Add(ResourceStrings.LookupString(227715))
        With StyleAkd
            .BackColor = System.Drawing.Color.White
            .ForeColor = System.Drawing.Color.White
            .Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9, System.Drawing.FontStyle.Regular)
            .Border.Style = BorderStyleEnum.Double
            .Border.Color = System.Drawing.Color.LightGray
            .Border.Direction = BorderDirEnum.Both
            .WordWrap = True
            .DataType = GetType(String)
            .ComboList = _selectedFileName
            .ImageAlign = ImageAlignEnum.RightCenter
            .TextAlign = TextAlignEnum.CenterCenter
        End With
        ' This is the only style with a gray background, a bold 8-point font and an AliceBlue
        ' border, with zero left and right margins. UserData carries a resource string that
        ' nothing in this class reads.
        StyleAkd = DataGrid.Styles.Add(ResourceStrings.LookupString(163981))
        With StyleAkd
            .BackColor = System.Drawing.Color.Gray
            .ForeColor = System.Drawing.Color.Black
            .Border.Width = 1
            .Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 8, System.Drawing.FontStyle.Bold)
            .Border.Style = BorderStyleEnum.Double
            .Border.Direction = BorderDirEnum.Both
            .Border.Color = System.Drawing.Color.AliceBlue
            .Margins.Left = 0
            .Margins.Right = 0
            .TextAlign = TextAlignEnum.CenterCenter
            .DataType = GetType(String)
            .ImageAlign = ImageAlignEnum.RightCenter
            .WordWrap = True
            .UserData = ResourceStrings.LookupString(227720)
        End With

        ' This style and the next three share the list from resource 227826. This one clears its
        ' background image. The other three show vxp, vxl and vxg, and the last two also set no
        ' data type and no border direction.
        StyleAkd = DataGrid.Styles.Add(ResourceStrings.LookupString(164148))
        With StyleAkd
            .BackColor = System.Drawing.Color.White
            .ForeColor = System.Drawing.Color.Black
            .Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9, System.Drawing.FontStyle.Regular)
            .Border.Style = BorderStyleEnum.Double
            .Border.Color = System.Drawing.Color.LightGray
            .WordWrap = True
            .DataType = GetType(String)
            .ComboList = ResourceStrings.LookupString(227826)
            .Border.Direction = BorderDirEnum.Both
            .BackgroundImage = Nothing
        End With

        StyleAkd = DataGrid.Styles.Add(ResourceStrings.LookupString(164138))
        With StyleAkd
            .BackColor = System.Drawing.Color.White
            .ForeColor = System.Drawing.Color.Black
            .Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9, System.Drawing.FontStyle.Regular)
            .Border.Style = BorderStyleEnum.Double
            .Border.Color = System.Drawing.Color.LightGray
            .WordWrap = True
            .DataType = GetType(String)
            .ComboList = ResourceStrings.LookupString(227826)
            .Border.Direction = BorderDirEnum.Both

            .ImageAlign = ImageAlignEnum.CenterBottom
            .BackgroundImage = My.Resources.vxp
            .BackgroundImageLayout = ImageAlignEnum.CenterCenter
        End With
        StyleAkd = DataGrid.Styles.Add(ResourceStrings.LookupString(164127))
        With StyleAkd
            .BackColor = System.Drawing.Color.White
            .ForeColor = System.Drawing.Color.Black
            .Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9, System.Drawing.FontStyle.Regular)
            .Border.Style = BorderStyleEnum.Double
            .Border.Color = System.Drawing.Color.LightGray
            .WordWrap = True
            .ComboList = ResourceStrings.LookupString(227826)
            .ImageAlign = ImageAlignEnum.CenterBottom
            .BackgroundImage = My.Resources.vxl
            .BackgroundImageLayout = ImageAlignEnum.CenterCenter
        End With
        StyleAkd = DataGrid.Styles.Add(ResourceStrings.LookupString(164098))
        With StyleAkd
            .BackColor = System.Drawing.Color.White
            .ForeColor = System.Drawing.Color.Black
            .Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9, System.Drawing.FontStyle.Regular)
            .Border.Style = BorderStyleEnum.Double
            .Border.Color = System.Drawing.Color.LightGray
            .WordWrap = True
            .ComboList = ResourceStrings.LookupString(227826)
            .BackgroundImage = My.Resources.vxg
            .BackgroundImageLayout = ImageAlignEnum.CenterCenter
        End With
        ' All margins are zero and text is aligned top-left, so wrapped text fills the cell from
        ' its top edge.
        StyleAkd = DataGrid.Styles.Add(ResourceStrings.LookupString(65270))
        With StyleAkd
            .BackColor = System.Drawing.Color.White
            .ForeColor = System.Drawing.Color.Black
            .Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9, System.Drawing.FontStyle.Regular)
            .Border.Style = BorderStyleEnum.Double
            .Border.Color = System.Drawing.Color.LightGray
            .Margins.Left = 0
            .Margins.Right = 0
            .Margins.Top = 0
            .Margins.Bottom = 0
            .TextAlign = TextAlignEnum.LeftTop
            .DataType = GetType(String)
            .WordWrap = True
            .ImageAlign = ImageAlignEnum.CenterCenter
        End With   ' Übersicht
    End Sub


    ''' <summary>
    ''' e.Cancel starts False and every rule below can only set it to True, so a cell is editable
    ''' only when no rule blocks it. Column numbers are fixed grid positions. Column 2 is checked in
    ''' every mode, then a mode-specific column. Modes that are not listed in the Select Case only
    ''' get the column 2 check.
    ''' </summary>
    Private Sub HandleBeforeEdit(sender As Object, e As RowColEventArgs) Handles DataGrid.BeforeEdit
        Try
            e.Cancel = False
            Dim gridRow = DataGrid.Rows(e.Row)
            Dim StyleAkt As CellStyle
            ' Column 2 can be edited unless its cell has no style of its own or carries the style
            ' from 227879. For example, a row whose column 2 has the 164405 style can be edited,
            ' but one with 227879 cannot.
            If e.Col = 2 Then
                ' GetCellStyle returns Nothing when no custom style is assigned to that cell, and
                ' that case also blocks the edit.
                StyleAkt = DataGrid.GetCellStyle(gridRow.Index, 2)
                If StyleAkt Is Nothing Then
                    e.Cancel = True
                ElseIf StyleAkt.Name = ResourceStrings.LookupString(227879) Then
                    e.Cancel = True
                End If
            End If
            ' The rules below reuse StyleAkt for the mode's yes/no column. Any style other than
            ' the Boolean one from 142630 blocks editing, including the lookalike from 36754.
            Select Case _mode
                ' H and Metho share the column 4 yes/no check.
                Case DatabaseUpdater.HighlightKind.H, DatabaseUpdater.HighlightKind.Metho
                    If e.Col = 4 Then
                        StyleAkt = DataGrid.GetCellStyle(gridRow.Index, 4)      ' Ja/Nein
                        If StyleAkt Is Nothing Then
                            e.Cancel = True
                        ElseIf StyleAkt.Name <> ResourceStrings.LookupString(142630) Then
                            e.Cancel = True
                        End If
                    End If
                    ' In Metho, column 8 can never be edited. HandleAfterEdit also skips saving
                    ' that column in Metho, so the two handlers must be kept in step.
                    If e.Col = 8 And _mode = DatabaseUpdater.HighlightKind.Metho Then
                        e.Cancel = True
                    End If
                ' In Spalt, the yes/no column is 6 instead of 4. No other column in this mode is
                ' blocked beyond column 2.
                Case DatabaseUpdater.HighlightKind.Spalt
                    If e.Col = 6 Then
                        StyleAkt = DataGrid.GetCellStyle(gridRow.Index, 6)      ' Ja/Nein
                        If StyleAkt Is Nothing Then
                            e.Cancel = True
                        ElseIf StyleAkt.Name <> ResourceStrings.LookupString(142630) Then
                            e.Cancel = True
                        End If
                    End If
                ' Kanal uses the same column 4 check as H and Metho. It also makes columns 8 to 11
                ' always read-only.
                Case DatabaseUpdater.HighlightKind.Kanal
                    If e.Col = 4 Then
                        StyleAkt = DataGrid.GetCellStyle(gridRow.Index, 4)      ' Ja/Nein
                        If StyleAkt Is Nothing Then
                            e.Cancel = True
                        ElseIf StyleAkt.Name <> ResourceStrings.LookupString(142630) Then
                            e.Cancel = True
                        End If
                    End If

                    Select Case e.Col
                        Case 8
                            e.Cancel = True
                        Case 9
                            e.Cancel = True
                        Case 11
                            e.Cancel = True
                        Case 10
                            e.Cancel = True
                    End Select
            End Select

        Catch ex As Exception
            ' If an exception is thrown before any rule has fired, e.Cancel stays False, so the
            ' edit still goes ahead after the error is reported.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub


    Private Sub HandleRowColPlaceholder(sender As Object, e As RowColEventArgs) Handles DataGrid.CellChanged

    End Sub

    ''' <summary>
    ''' The handler picks the save routine by _mode and hands it the edited row and column. H and
    ''' Metho save into AssignmentData, Kanal saves into _documentData, and Spalt uses SaveGridEdit
    ''' without a target table. A mode not listed here saves nothing, but the change flag is still
    ''' set.
    ''' </summary>
    Private Sub HandleAfterEdit(sender As Object, e As RowColEventArgs) Handles DataGrid.AfterEdit
        Try
            Dim gridRow = DataGrid.Rows(e.Row)
            Select Case _mode
                Case DatabaseUpdater.HighlightKind.H, DatabaseUpdater.HighlightKind.Metho
                    ' Metho column 8 leaves before saving and before HasChanged is set, so it
                    ' never marks the form as changed. HandleBeforeEdit already blocks edits to
                    ' that cell.
                    Dim ist As Boolean = _mode = DatabaseUpdater.HighlightKind.Metho And e.Col = 8
                    If ist Then Exit Sub
                    SaveRowToTable(gridRow, e.Col, AssignmentData)

                Case DatabaseUpdater.HighlightKind.Spalt
                    SaveGridEdit(gridRow, e.Col)
                Case DatabaseUpdater.HighlightKind.Kanal
                    SaveRowFields(gridRow, e.Col, _documentData)
            End Select
            ' This is reached only when the save did not throw. If a save routine fails, the
            ' exception is reported and the change flag stays as it was.
            PairButtons.HasChanged = True
        Catch ex As Exception
            ' Errors are reported in the same way as in HandleBeforeEdit, using the same resource
            ' string.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Class
