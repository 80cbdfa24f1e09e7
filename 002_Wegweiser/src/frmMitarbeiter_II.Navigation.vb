' Handles keyboard, tab-change, context-menu and button events on this employee form, and builds
' list reports from its grids. A Ctrl+Tab in KeyNavigationTextBox rewrites its text at the caret
' and stores the caret, a pending flag and a target control name in shared fields. The tab
' control's KeyUp handler then reads those fields to refocus a text box just past the stored
' caret. Two context-menu click paths coordinate through _boolValue2 and _boolValue3, so each
' skips its own handling when the other has just set its flag. PrintListReport takes a type from 1
' to 6, checks that the matching grid has rows, then fills a Hashtable of header values and one of
' two DataTables and hands both to clsBerichteKreieren.SchreibeBericht.
Imports C1.Win.C1SpellChecker


Partial Public Class frmMitarbeiter_II
    Inherits System.Windows.Forms.Form

#Region "Declarations"

    ' Deklaration aller Klassen 


    ' Deklaration aller Integer


    ' Deklaration aller Boolean

    '  Deklaration aller String

#End Region


#Region "Manipulation der Controls"

    ''' <summary>
    ''' Runs before the key is processed, so a Ctrl+Tab can be turned into an insertion in the text
    ''' instead of moving focus. The pending flag and caret set here are used later by
    ''' FocusNextTextBox on the tab control's KeyUp.
    ''' </summary>
    Private Sub InsertTabOnKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles KeyNavigationTextBox.PreviewKeyDown
        Dim isCtrlTab As Boolean
        ' True only when Ctrl is held and the key is Tab; a plain Tab or any other Ctrl
        ' combination leaves the text unchanged.
        isCtrlTab = e.Control = True And e.KeyCode = Keys.Tab
        If isCtrlTab Then
            _boolValue1 = True
            ' Assigning Text resets the caret, so the position is saved first. It is used both for
            ' the edit below and for restoring the caret later.
            _caretPosition = KeyNavigationTextBox.SelectionStart
            ' Removes any selected text before inserting, so a selection is replaced. Example:
            ' "abcdef" with SelectionStart 2 and SelectionLength 2 becomes "abef", and the insert
            ' then goes in at index 2.
            KeyNavigationTextBox.Text = KeyNavigationTextBox.Text.Remove(_caretPosition, KeyNavigationTextBox.SelectionLength)
            KeyNavigationTextBox.Text = KeyNavigationTextBox.Text.Insert(_caretPosition, ResourceStrings.LookupString(60384))


        End If
        ' Set on every previewed key, not only on Ctrl+Tab. FocusNextTextBox looks up this name
        ' whenever the pending flag is set.
        _nextControlName = ResourceStrings.LookupString(351718)
    End Sub

    ''' <summary>
    ''' Refreshes status icons only on the grids of the tab just selected. Indexes other than 1, 2
    ''' and 4 refresh nothing.
    ''' </summary>
    Private Sub RefreshListsForSelection(sender As Object, e As EventArgs) Handles MainTabControl.SelectedIndexChanged

        Dim isQualiTab As Boolean
        isQualiTab = MainTabControl.SelectedIndex = 1

        If isQualiTab Then
            ApplyStatusIcons(Me.dgvQuali)
        ElseIf MainTabControl.SelectedIndex = 4 Then
            ApplyStatusIcons(Me.DetailGrid)
        ElseIf MainTabControl.SelectedIndex = 2 Then
            ' Tab index 2 holds four grids, and all of them are refreshed together.
            ApplyStatusIcons(RosterGrid)
            ApplyStatusIcons(DeploymentStatusGrid)
            ApplyStatusIcons(ArchiveGrid)
            ApplyStatusIcons(HistoryGrid)
        End If


    End Sub

    ''' <summary>
    ''' Completes a Ctrl+Tab started in InsertTabOnKeyDown. It acts only when the pending flag is
    ''' set, then clears the flag so later key-ups do nothing.
    ''' </summary>
    Private Sub FocusNextTextBox(sender As Object, e As KeyEventArgs) Handles MainTabControl.KeyUp
        Dim hasPendingFocus As Boolean
        hasPendingFocus = _boolValue1

        If hasPendingFocus Then
            _boolValue1 = False
            ' Searches all nested controls by the stored name. This needs at least one match that
            ' is a TextBox: with no match the (0) index throws, and any other control type fails
            ' the CType.
            Dim targetBox As TextBox = CType(Me.Controls.Find(_nextControlName, True)(0), TextBox)
            ' Puts the caret one character after the stored position, just past the first
            ' character of the inserted text. Example: a stored caret of 5 gives SelectionStart 6.
            targetBox.SelectionStart = _caretPosition + 1
            targetBox.ScrollToCaret()
            targetBox.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Acts only when the form has an id. If DatabaseMaintenance.RemoveRelatedRecords reports
    ''' success, both overviews are reloaded so they reflect the change.
    ''' </summary>
    Private Sub LoadIfExisting(sender As Object, e As EventArgs)

        Dim hasId As Boolean
        ' Integer.Parse below takes a string, so ObjID is a string here. VB's string comparison
        ' treats Nothing and "" as equal, so both an unset and an empty id skip the call.
        hasId = ObjID <> Nothing

        If hasId Then
            ' A non-numeric ObjID makes Integer.Parse throw, and this method has no handler of its
            ' own.
            If DatabaseMaintenance.RemoveRelatedRecords(Integer.Parse(ObjID)) Then
                RefreshVorsorgeOverview()
                RefreshOverview()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Asks for print options once, then prints every selected list item with the same printFlag
    ''' and the directory text from the dialog.
    ''' </summary>
    Private Sub PrintSelectedItems(listView As System.Windows.Forms.ListView, printFlag As Boolean)
        Try

            ' Using disposes the dialog on every path, including when printing throws.
            Using f As New frmDruckAuswahl

            If f.ShowDialog = Windows.Forms.DialogResult.OK Then

                ' With no selected items the loop runs zero times and nothing is printed, even
                ' after OK.
                For Each Eintrag As ListViewItem In listView.SelectedItems

                    ' Each item's Tag must convert to an Integer; it is passed as the record key
                    ' to the print routine.
                    frmAmvVorKartei.AmvVorKarteidrucken(CInt(Eintrag.Tag), printFlag, f.txtVerz.Text.ToString)

                Next

            End If
            End Using

        Catch ex As Exception
            ' Any failure in the dialog or during printing is reported through the shared error
            ' handler rather than propagated to the caller.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Type 1 prints ArchiveGrid.
    ''' </summary>
    Private Sub PrintFirstListClick(sender As Object, e As EventArgs) Handles PrintFirstListButton.Click
        PrintListReport(1)
    End Sub

    ''' <summary>
    ''' Typ selects the grid: 1 ArchiveGrid, 2 HistoryGrid, 3 dgvQuali, 4 DetailGrid, 5 SummaryGrid,
    ''' 6 ReviewGrid. Any other value leaves hasRows False, so nothing is built or printed and no
    ''' message is shown.
    ''' </summary>
    Private Sub PrintListReport(Typ As Integer)

        Try

            ' Becomes True only when the grid for Typ has at least one row. An empty grid shows an
            ' information message and ends the method.
            Dim hasRows As Boolean = False

            Select Case Typ

                Case 1
                    If ArchiveGrid.Rows.Count = 0 Then
                        MsgBox(ResourceStrings.LookupString(332234), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Else
                        hasRows = True
                    End If

                Case 2
                    If HistoryGrid.Rows.Count = 0 Then
                        MsgBox(ResourceStrings.LookupString(332234), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Else
                        hasRows = True
                    End If

                Case 3
                    If dgvQuali.Rows.Count = 0 Then
                        MsgBox(ResourceStrings.LookupString(332234), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Else
                        hasRows = True
                    End If

                Case 4
                    If DetailGrid.Rows.Count = 0 Then
                        MsgBox(ResourceStrings.LookupString(332234), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Else
                        hasRows = True
                    End If


                Case 5
                    If SummaryGrid.Rows.Count = 0 Then
                        MsgBox(ResourceStrings.LookupString(332234), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Else
                        hasRows = True
                    End If


                Case 6
                    If ReviewGrid.Rows.Count = 0 Then
                        MsgBox(ResourceStrings.LookupString(332234), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Else
                        hasRows = True
                    End If

            End Select

            ' Hashtable.Add throws on a duplicate key, so the keys added below must all be
            ' distinct lookups. A collision would abort the report and go to the error handler.
            If hasRows Then

                'Je nach Typ in Tabelle entsprechendes einfügen
                Dim ZusatzTab As DataTable = Nothing

                ' Only type 2 fills this table; the other types fill ZusatzTab. Both are still
                ' added to the DataSet below.
                Dim HilfQualifikationentable As DataTable = Nothing

                '*******************************************************************

                Dim Infoliste As New Hashtable
                ' Formatted with the current culture's short date pattern.
                Dim DokuDatum As String = Now.ToShortDateString
                ' Joins the two text boxes with a resource string separator. The same string also
                ' fills empty dates for types 5 and 6.
                Dim Einrichtung As String = Me.SecondTextBox.Text & ResourceStrings.LookupString(29325) & Me.FirstTextBox.Text
                Dim ClsBer As New clsBerichteKreieren

                ' The same setting value is stored again under a second key further down, so the
                ' report gets it under both keys.
                Infoliste.Add(ResourceStrings.LookupString(16309), DatabaseMaintenance.ReadSettingValue())
                Infoliste.Add(ResourceStrings.LookupString(16319), DokuDatum)
                Infoliste.Add(ResourceStrings.LookupString(102389), Einrichtung)
                Infoliste.Add(ResourceStrings.LookupString(101895), "")
                ' Each type sets its own value under the first key; only type 2 uses a different
                ' value for the second key.
                Select Case Typ

                    Case 1
                        Infoliste.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(45698))
                        Infoliste.Add(ResourceStrings.LookupString(101980), ResourceStrings.LookupString(23764))

                    Case 2
                        Infoliste.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(255522))
                        Infoliste.Add(ResourceStrings.LookupString(101980), ResourceStrings.LookupString(29313))

                    Case 3
                        Infoliste.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(254346))
                        Infoliste.Add(ResourceStrings.LookupString(101980), ResourceStrings.LookupString(23764))

                    Case 4
                        Infoliste.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(254041))
                        Infoliste.Add(ResourceStrings.LookupString(101980), ResourceStrings.LookupString(23764))

                    Case 5
                        Infoliste.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(253968))
                        Infoliste.Add(ResourceStrings.LookupString(101980), ResourceStrings.LookupString(23764))

                    Case 6
                        Infoliste.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(254164))
                        Infoliste.Add(ResourceStrings.LookupString(101980), ResourceStrings.LookupString(23764))

                End Select
                Infoliste.Add(ResourceStrings.LookupString(15608), DatabaseMaintenance.ReadSettingValue())
                Infoliste.Add(ResourceStrings.LookupString(16351), ResourceStrings.LookupString(116990))

                ' ZusatzTab is still Nothing before this call. The NewRow calls below rely on this
                ' call leaving it set to a table, and CreateBasicTable does the same for the
                ' second table.
                CreateSimpleTable(ZusatzTab)

                'Table Qualifikationen hat unterschiedl Struktur
                CreateBasicTable(HilfQualifikationentable)

                ' Plain string concatenation, so any path separators must already be part of
                ' PictureFolder and the per-status path fields.
                Dim Pfad As String = Application.StartupPath & AppGlobals.PictureFolder

                '******************************
                'Tabellen mit Inhalt füllen

                Select Case Typ

                    Case 1

                        Infoliste.Add(ResourceStrings.LookupString(102398), ResourceStrings.LookupString(105017))
                        Infoliste.Add(ResourceStrings.LookupString(102353), ResourceStrings.LookupString(34072))
                        Infoliste.Add(ResourceStrings.LookupString(102340), ResourceStrings.LookupString(349915))

                        ' One report row per grid row, copying three cells and choosing a picture
                        ' path from the row's status code.
                        For row As Integer = 0 To ArchiveGrid.Rows.Count - 1
                            Dim zr_dt As DataRow
                            zr_dt = ZusatzTab.NewRow
                            ' Value.ToString turns DBNull into an empty string but throws on a
                            ' cell whose Value is Nothing.
                            zr_dt(ResourceStrings.LookupString(12610)) = ArchiveGrid.Rows(row).Cells(ResourceStrings.LookupString(12633)).Value.ToString
                            zr_dt(ResourceStrings.LookupString(34072)) = ArchiveGrid.Rows(row).Cells(ResourceStrings.LookupString(34072)).Value.ToString
                            zr_dt(ResourceStrings.LookupString(102204)) = ArchiveGrid.Rows(row).Cells(ResourceStrings.LookupString(15951)).Value.ToString

                            ' The status cell is converted to text and then to Integer. Only the
                            ' four listed ReportSection values set the picture column; any other
                            ' code leaves it unset in that row.
                            Select Case CInt(ArchiveGrid.Rows(row).Cells(ResourceStrings.LookupString(152219)).Value.ToString)
                                Case DatabaseMaintenance.ReportSection.GelF
                                    zr_dt(ResourceStrings.LookupString(102165)) = Pfad & _pathForKindTwo
                                Case DatabaseMaintenance.ReportSection.iO
                                    zr_dt(ResourceStrings.LookupString(102165)) = Pfad & _attestPath
                                Case DatabaseMaintenance.ReportSection.kP
                                    zr_dt(ResourceStrings.LookupString(102165)) = Pfad & _letterPath
                                Case DatabaseMaintenance.ReportSection.KNI
                                    zr_dt(ResourceStrings.LookupString(102165)) = Pfad & _formPath
                            End Select
                            ZusatzTab.Rows.Add(zr_dt)
                        Next

                    ' Type 2 writes to the qualification-shaped table. Its first column uses a
                    ' different key and its second column is always blank.
                    Case 2

                        Infoliste.Add(ResourceStrings.LookupString(102398), ResourceStrings.LookupString(105304))
                        Infoliste.Add(ResourceStrings.LookupString(102353), "")
                        Infoliste.Add(ResourceStrings.LookupString(102340), "")

                        For row As Integer = 0 To HistoryGrid.Rows.Count - 1
                            Dim zr_dt As DataRow
                            zr_dt = HilfQualifikationentable.NewRow
                            zr_dt(ResourceStrings.LookupString(102496)) = HistoryGrid.Rows(row).Cells(ResourceStrings.LookupString(12633)).Value.ToString
                            zr_dt(ResourceStrings.LookupString(16143)) = ""
                            zr_dt(ResourceStrings.LookupString(102204)) = HistoryGrid.Rows(row).Cells(ResourceStrings.LookupString(15951)).Value.ToString

                            ' Uses the same status-to-picture mapping as type 1.
                            Select Case CInt(HistoryGrid.Rows(row).Cells(ResourceStrings.LookupString(152219)).Value.ToString)
                                Case DatabaseMaintenance.ReportSection.GelF
                                    zr_dt(ResourceStrings.LookupString(102165)) = Pfad & _pathForKindTwo
                                Case DatabaseMaintenance.ReportSection.iO
                                    zr_dt(ResourceStrings.LookupString(102165)) = Pfad & _attestPath
                                Case DatabaseMaintenance.ReportSection.kP
                                    zr_dt(ResourceStrings.LookupString(102165)) = Pfad & _letterPath
                                Case DatabaseMaintenance.ReportSection.KNI
                                    zr_dt(ResourceStrings.LookupString(102165)) = Pfad & _formPath
                            End Select
                            HilfQualifikationentable.Rows.Add(zr_dt)
                        Next

                    Case 3

                        Infoliste.Add(ResourceStrings.LookupString(102398), ResourceStrings.LookupString(332055))
                        Infoliste.Add(ResourceStrings.LookupString(102353), ResourceStrings.LookupString(341338))
                        Infoliste.Add(ResourceStrings.LookupString(102340), ResourceStrings.LookupString(14151))

                        ' Types 3 and 4 share one shape: a name cell, a nullable date, a text cell
                        ' that may be blanked, and the status picture.
                        For row As Integer = 0 To dgvQuali.Rows.Count - 1
                            'Qualifikationen
                            Dim zr_dt As DataRow
                            zr_dt = ZusatzTab.NewRow
                            zr_dt(ResourceStrings.LookupString(12610)) = dgvQuali.Rows(row).Cells(ResourceStrings.LookupString(12567)).Value.ToString

                            ' A DBNull date becomes an empty string; any other value must convert
                            ' with CDate and is written as a short date in the current culture.
                            If dgvQuali.Rows(row).Cells(ResourceStrings.LookupString(295282)).Value IsNot DBNull.Value Then
                                zr_dt(ResourceStrings.LookupString(34072)) = CDate(dgvQuali.Rows(row).Cells(ResourceStrings.LookupString(295282)).Value).ToShortDateString
                            Else
                                zr_dt(ResourceStrings.LookupString(34072)) = ""
                            End If

                            ' When the cell's text equals this resource string, the report shows
                            ' an empty field instead of that text.
                            If dgvQuali.Rows(row).Cells(ResourceStrings.LookupString(152195)).Value.ToString = ResourceStrings.LookupString(79436) Then
                                zr_dt(ResourceStrings.LookupString(102204)) = ""
                            Else
                                zr_dt(ResourceStrings.LookupString(102204)) = dgvQuali.Rows(row).Cells(ResourceStrings.LookupString(152195)).Value.ToString
                            End If


                            ' Here CInt is applied to the cell value directly, while types 1 and 2
                            ' convert through ToString first. Unlisted codes leave the picture
                            ' column unset.
                            Select Case CInt(dgvQuali.Rows(row).Cells(ResourceStrings.LookupString(152219)).Value)
                                Case DatabaseMaintenance.ReportSection.KNI
                                    zr_dt(ResourceStrings.LookupString(102165)) = Pfad & _formPath
                                Case DatabaseMaintenance.ReportSection.iO
                                    zr_dt(ResourceStrings.LookupString(102165)) = Pfad & _attestPath
                                Case DatabaseMaintenance.ReportSection.kP
                                    zr_dt(ResourceStrings.LookupString(102165)) = Pfad & _letterPath
                                Case DatabaseMaintenance.ReportSection.GelF
                                    zr_dt(ResourceStrings.LookupString(102165)) = Pfad & _pathForKindTwo
                            End Select

                            ZusatzTab.Rows.Add(zr_dt)
                        Next

                    Case 4

                        Infoliste.Add(ResourceStrings.LookupString(102398), ResourceStrings.LookupString(332043))
                        Infoliste.Add(ResourceStrings.LookupString(102353), ResourceStrings.LookupString(341338))
                        Infoliste.Add(ResourceStrings.LookupString(102340), ResourceStrings.LookupString(14151))


                        ' Same steps as type 3, but it reads DetailGrid and uses different name
                        ' and date columns.
                        For row As Integer = 0 To DetailGrid.Rows.Count - 1
                            Dim zr_dt As DataRow
                            zr_dt = ZusatzTab.NewRow
                            zr_dt(ResourceStrings.LookupString(12610)) = DetailGrid.Rows(row).Cells(ResourceStrings.LookupString(12669)).Value.ToString

                            If DetailGrid.Rows(row).Cells(ResourceStrings.LookupString(81206)).Value IsNot DBNull.Value Then
                                zr_dt(ResourceStrings.LookupString(34072)) = CDate(DetailGrid.Rows(row).Cells(ResourceStrings.LookupString(81206)).Value).ToShortDateString
                            Else
                                zr_dt(ResourceStrings.LookupString(34072)) = ""
                            End If


                            If DetailGrid.Rows(row).Cells(ResourceStrings.LookupString(152195)).Value.ToString = ResourceStrings.LookupString(79436) Then
                                zr_dt(ResourceStrings.LookupString(102204)) = ""
                            Else
                                zr_dt(ResourceStrings.LookupString(102204)) = DetailGrid.Rows(row).Cells(ResourceStrings.LookupString(152195)).Value.ToString
                            End If


                            Select Case CInt(DetailGrid.Rows(row).Cells(ResourceStrings.LookupString(152219)).Value)
                                Case DatabaseMaintenance.ReportSection.KNI
                                    zr_dt(ResourceStrings.LookupString(102165)) = Pfad & _formPath
                                Case DatabaseMaintenance.ReportSection.iO
                                    zr_dt(ResourceStrings.LookupString(102165)) = Pfad & _attestPath
                                Case DatabaseMaintenance.ReportSection.kP
                                    zr_dt(ResourceStrings.LookupString(102165)) = Pfad & _letterPath
                                Case DatabaseMaintenance.ReportSection.GelF
                                    zr_dt(ResourceStrings.LookupString(102165)) = Pfad & _pathForKindTwo
                            End Select
                            ZusatzTab.Rows.Add(zr_dt)
                        Next

                    ' Types 5 and 6 have no status picture. Their picture column is set to an
                    ' empty string, and a missing date shows the separator string instead of a
                    ' blank.
                    Case 5

                        Infoliste.Add(ResourceStrings.LookupString(102398), ResourceStrings.LookupString(332136))
                        Infoliste.Add(ResourceStrings.LookupString(102353), ResourceStrings.LookupString(332097))
                        Infoliste.Add(ResourceStrings.LookupString(102340), ResourceStrings.LookupString(33352))


                        For row As Integer = 0 To SummaryGrid.Rows.Count - 1
                            Dim zr_dt As DataRow
                            zr_dt = ZusatzTab.NewRow
                            zr_dt(ResourceStrings.LookupString(12610)) = SummaryGrid.Rows(row).Cells(ResourceStrings.LookupString(53036)).Value.ToString
                            ' The second column holds the cell text unchanged.
                            zr_dt(ResourceStrings.LookupString(34072)) = SummaryGrid.Rows(row).Cells(ResourceStrings.LookupString(340614)).Value.ToString 'ICD Code extra

                            ' The date goes through ToString before CDate, so it has to round-trip
                            ' through the current culture's text format.
                            If SummaryGrid.Rows(row).Cells(ResourceStrings.LookupString(340688)).Value IsNot DBNull.Value Then
                                zr_dt(ResourceStrings.LookupString(102204)) = CDate(SummaryGrid.Rows(row).Cells(ResourceStrings.LookupString(340688)).Value.ToString).ToShortDateString
                            Else
                                zr_dt(ResourceStrings.LookupString(102204)) = ResourceStrings.LookupString(29325)
                            End If

                            ' Types 5 and 6 always clear this column, so no picture path is ever
                            ' written for them.
                            zr_dt(ResourceStrings.LookupString(102165)) = "" 'Texte für Zusatztext
                            ZusatzTab.Rows.Add(zr_dt)
                        Next

                    Case 6
                        Infoliste.Add(ResourceStrings.LookupString(102398), ResourceStrings.LookupString(333495))
                        Infoliste.Add(ResourceStrings.LookupString(102353), ResourceStrings.LookupString(332097))
                        Infoliste.Add(ResourceStrings.LookupString(102340), ResourceStrings.LookupString(33352))


                        For row As Integer = 0 To ReviewGrid.Rows.Count - 1
                            Dim zr_dt As DataRow
                            zr_dt = ZusatzTab.NewRow
                            zr_dt(ResourceStrings.LookupString(12610)) = ReviewGrid.Rows(row).Cells(ResourceStrings.LookupString(53036)).Value.ToString
                            zr_dt(ResourceStrings.LookupString(34072)) = ReviewGrid.Rows(row).Cells(ResourceStrings.LookupString(340614)).Value.ToString 'ICD Code extra

                            If ReviewGrid.Rows(row).Cells(ResourceStrings.LookupString(340688)).Value IsNot DBNull.Value Then
                                zr_dt(ResourceStrings.LookupString(102204)) = CDate(ReviewGrid.Rows(row).Cells(ResourceStrings.LookupString(340688)).Value.ToString).ToShortDateString
                            Else
                                zr_dt(ResourceStrings.LookupString(102204)) = ResourceStrings.LookupString(29325)
                            End If
                            zr_dt(ResourceStrings.LookupString(102165)) = "" 'Texte für Zusatztext
                            ZusatzTab.Rows.Add(zr_dt)
                        Next

                End Select

                ' Both tables go into the DataSet even though only one was filled for this type.
                Dim DSBer As New DataSet
                DSBer.Tables.Add(ZusatzTab)
                DSBer.Tables.Add(HilfQualifikationentable)

                ' These header entries are the same for every type and are added after the
                ' per-type entries, so none of their keys may repeat an earlier one.
                Infoliste.Add(ResourceStrings.LookupString(13887), "")
                Infoliste.Add(ResourceStrings.LookupString(34072), "")
                Infoliste.Add(ResourceStrings.LookupString(101291), ResourceStrings.LookupString(15575))
                Infoliste.Add(ResourceStrings.LookupString(54285), ResourceStrings.LookupString(15596))
                Infoliste.Add(ResourceStrings.LookupString(100702), ResourceStrings.LookupString(15596))
                Infoliste.Add(ResourceStrings.LookupString(100672), ResourceStrings.LookupString(15596))
                Infoliste.Add(ResourceStrings.LookupString(102069), "")
                Infoliste.Add(ResourceStrings.LookupString(13638), "")
                Infoliste.Add(ResourceStrings.LookupString(41104), ResourceStrings.LookupString(29313))
                Infoliste.Add(ResourceStrings.LookupString(102276), ResourceStrings.LookupString(23764))

                ' Hands the filled DataSet and header values to the report writer under a fixed
                ' report name. The flags and empty arguments are passed the same way for all six
                ' types.
                ClsBer.SchreibeBericht(DSBer, ResourceStrings.LookupString(333484), Infoliste, True, True, False, "", "", False, Nothing, "", ResourceStrings.LookupString(29313), False)

                ' Detaches both tables from the DataSet once the report has been written.
                DSBer.Tables.Clear()

            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Type 2 prints HistoryGrid.
    ''' </summary>
    Private Sub PrintSecondListClick(sender As Object, e As EventArgs) Handles PrintSecondListButton.Click
        PrintListReport(2)
    End Sub

    ''' <summary>
    ''' Attaches ContextMenuItemClicked to each menu item each time this runs.
    ''' </summary>
    Private Sub HookContextMenuItems(sender As Object, e As ContextMenuEventArgs)

        For Each Eintrag As Object In e.Menu.Items
            ' Matches the exact type, so separators and any subclass of ToolStripMenuItem are
            ' skipped.
            If Eintrag.GetType() Is GetType(ToolStripMenuItem) Then
                Dim eintrag23 = CType(Eintrag, ToolStripMenuItem)
                ' Removing first means a menu built again with the same items never gets the
                ' handler twice. RemoveHandler on an item without the handler does nothing.
                RemoveHandler eintrag23.Click, AddressOf ContextMenuItemClicked
                AddHandler eintrag23.Click, AddressOf ContextMenuItemClicked
            End If
        Next

    End Sub

    ''' <summary>
    ''' Same hookup as HookContextMenuItems, but it also drops the two items whose names match the
    ''' resource strings below.
    ''' </summary>
    Private Sub ReplaceContextMenuItems(sender As Object, e As ContextMenuEventArgs)

        'kontextmenüeinträge entfernen und nur Erstellen behalten.
        Dim iListBoxItemsToRemoveLater As List(Of ToolStripMenuItem) = New List(Of ToolStripMenuItem)()

        ' Matches are only collected inside this loop. Removing them from e.Menu.Items while
        ' enumerating it would invalidate the enumerator.
        For Each Eintrag As Object In e.Menu.Items

            If Eintrag.GetType() Is GetType(ToolStripMenuItem) Then
                Dim eintrag22 = CType(Eintrag, ToolStripMenuItem)

                ' Matches on the item's Name, not its visible text. Items that will be removed
                ' still get the handler attached.
                If eintrag22.Name = ResourceStrings.LookupString(15430) Or eintrag22.Name = ResourceStrings.LookupString(15437) Then

                    iListBoxItemsToRemoveLater.Add(eintrag22)

                End If
                RemoveHandler eintrag22.Click, AddressOf ContextMenuItemClicked
                AddHandler eintrag22.Click, AddressOf ContextMenuItemClicked

            End If

        Next

        ' Removal happens only after the enumeration above has finished.
        For Each Eintrag As ToolStripMenuItem In iListBoxItemsToRemoveLater

            e.Menu.Items.Remove(Eintrag)

        Next

    End Sub

    ''' <summary>
    ''' Applies the clicked item's text to KeyNavigationTextBox unless the strip-level handler
    ''' already handled this click, which it signals with _boolValue3.
    ''' </summary>
    Private Sub ContextMenuItemClicked(sender As Object, e As EventArgs)
        Dim menuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim notHandledYet As Boolean
        notHandledYet = _boolValue3 = False

        If notHandledYet Then
            ' _boolValue2 is set only when the shared handler reports success. That lets
            ' ContextMenuStripItemClicked skip its own handling for the same click.
            If lorreVel.modShared.KontextmenüBehandlung(Me.KeyNavigationTextBox, menuItem.Text) Then
                _boolValue2 = True
            End If
        End If
        ' Cleared unconditionally, so the skip applies to one click only.
        _boolValue3 = False
    End Sub

    ''' <summary>
    ''' Strip-level counterpart of ContextMenuItemClicked. It applies the item to whichever control
    ''' opened the menu, unless the item-level handler has already set _boolValue2.
    ''' </summary>
    Private Sub ContextMenuStripItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ContextMenu.ItemClicked
        Dim notHandledYet As Boolean
        notHandledYet = _boolValue2 = False

        If notHandledYet Then
            ' SourceControl is the control the menu was opened on. Only its name is used, and it
            ' is looked up again across all nested controls.
            Dim sourceName As String = CType(sender, ContextMenuStrip).SourceControl.Name
            Dim foundControls() As Control = Me.Controls.Find(sourceName, True)
            ' The source control must be a TextBox; any other control makes this CType throw.
            Dim control As TextBox = CType(foundControls(0), TextBox)
            lorreVel.modShared.KontextmenüBehandlung(control, e.ClickedItem.Text)
            ' Marks the click as handled so ContextMenuItemClicked skips it.
            _boolValue3 = True

        End If
        ' Reset on every click, so the item-level flag never carries over to the next one.
        _boolValue2 = False

    End Sub

    ''' <summary>
    ''' Wherever this handler is attached, typed characters never reach the control.
    ''' </summary>
    Private Sub SuppressKeyPress(sender As Object, e As KeyPressEventArgs)
        Dim keyValue As Integer
        keyValue = Asc(e.KeyChar)

        keyValue = Asc(e.KeyChar)
        ' Marking every key press handled suppresses all character input, whatever key it was.
        e.Handled = True

    End Sub

#End Region

#Region "Navigation"

    ''' <summary>
    ''' Runs on the date control's Tastendruck event. It clears one column in the first data row to
    ''' DBNull and saves right away.
    ''' </summary>
    Private Sub ClearFieldAndSave() Handles DatumControl.Tastendruck

        Try
            ' This needs at least one loaded row; with an empty table Rows(0) throws and the error
            ' handler reports it.
            Dim row As DataRow = _dbData.Tabelle.Rows(0)
            row(ResourceStrings.LookupString(49623)) = DBNull.Value
            ' Saving straight after the edit writes the cleared value without a separate save
            ' step.
            _dbData.Speichern("", Nothing)
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' EditQuali runs first, and the grid is reloaded only afterwards so it reflects what the edit
    ''' left in the data.
    ''' </summary>
    Private Sub ReloadData(sender As Object, e As EventArgs)

        EditQuali()

        LoadQualiGrid()

    End Sub

#End Region

    Private Sub EditSelectedEquipment(sender As Object, e As EventArgs) Handles EditEquipmentButton.Click
        EditSelectedEquipmentRow()
    End Sub

    ''' <summary>
    ''' Opens the equipment dialog for the first selected RosterGrid row and reloads the second
    ''' status grid only if the dialog reports changes.
    ''' </summary>
    Private Sub EditSelectedEquipmentRow()
        Try
            ' With no selection the user gets an information message and no dialog opens.
            If RosterGrid.SelectedRows.Count = 0 Then
                MsgBox(ResourceStrings.LookupString(333467), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Else
                ' With several rows selected, only the first entry in SelectedRows is edited.
                Dim gzd_Zeile = RosterGrid.SelectedRows(0)
                Using equipmentForm As New frmArbeitsmittel
                With equipmentForm
                    ' The dialog receives its id as text; mode 2 and this form's access level are
                    ' passed along unchanged.
                    .ObjID = gzd_Zeile.Cells(ResourceStrings.LookupString(333542)).Value.ToString
                    .ObjAction = 2
                    .AccessLevel = _accessLevel

                    ' Adds one entry per RosterGrid row, not just the selected one. Each entry
                    ' pairs an integer cell with a text cell, and every id cell must convert with
                    ' CInt.
                    For Each Zeile As DataGridViewRow In RosterGrid.Rows
                        .JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(RosterGrid.Rows(Zeile.Index).Cells(ResourceStrings.LookupString(49221)).Value.ToString), RosterGrid.Rows(Zeile.Index).Cells(ResourceStrings.LookupString(77981)).Value.ToString))
                    Next

                    ' Fades this form in before the modal dialog opens and fades it out after it
                    ' closes, so the two calls bracket ShowDialog.
                    FadeEffect.BeginFadeIn(Me, False)

                    ' This form's ObjID must be numeric here, or CInt throws and the error goes to
                    ' the handler.
                    .VerantPersID = CInt(ObjID)

                    ' Blocks until the dialog closes, so the change check below reads the dialog's
                    ' final state.
                    .ShowDialog(Me)
                    ' Skips the reload when nothing changed in the dialog.
                    If .bFrmHasChanges Then
                        LoadSecondStatusGrid()
                    End If

                    FadeEffect.BeginFadeOut(Me)

                End With
                End Using
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Passes the delete button's click on to DeleteSelectedQuali without using the event
    ''' arguments.
    ''' </summary>
    Private Sub RelayToSecondaryHandler(sender As Object, e As EventArgs) Handles DeleteQualiButton.Click
        DeleteSelectedQuali()
    End Sub

End Class
