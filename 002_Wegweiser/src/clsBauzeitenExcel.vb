' Exports schedule data into an Excel workbook, from choosing the template and output file through
' filling, saving and showing the workbook. SeldarioZeitenStart reads page format and layout
' options from the selection form into fields and fills _blockCount through CalculateTotals. It
' then dispatches on the integer mode to one of five Export routines, each running a fixed chain
' of fill steps that stops at the first one returning False. The Excel and Word instances, the
' workbook and the progress bar are shared instance state. ShowErrorAndReset clears the workbook
' so the caller skips saving, and the Finally block of SeldarioZeitenStart quits any still-hidden
' Office instance and drops every reference.
Partial Public Class clsBauzeitenExcel
    Private _templateKey As String
    Private _selectionForm As Wegweiser.frmExcelAuswahl
    Private _excelVersionText As String
    ''' <summary>
    ''' Excel major version number parsed from _excelVersionText; above 10 it selects the save
    ''' filter, the default extension and the template-handling branch.
    ''' </summary>
    Private _compactLevel As Integer
    Private _excelVersionName As String
    Private _templatePath As String
    Private _outputPath As String
    Private _skipEmptyRows As Boolean
    Private _showLegend As Boolean
    Private _hideNotes As Boolean
    ''' <summary>
    ''' Set from the three line radios: 1 for single line, 2 for two lines, 0 for automatic height;
    ''' keeps its previous value if none of them is checked.
    ''' </summary>
    Private MergeMode As Integer
    Private _projectId As Integer
    Private _blockCount As Integer
    Private _excelApp As Microsoft.Office.Interop.Excel.Application
    Private _workbook As Microsoft.Office.Interop.Excel.Workbook
    Private _worksheet As Microsoft.Office.Interop.Excel.Worksheet
    Private _columnIndex As Integer
    Private _currentRow As Integer
    Private _lastRow As Integer
    Private _columnOffset As Integer
    Private _lastColumn As Integer
    Private _isExporting As Boolean
    Private _columnIndex2 As Integer
    Private _pageScale As Double
    Private _lastRow2 As Integer
    Private _dayCount As Integer
    Private _wordApp As Microsoft.Office.Interop.Word.Application
    Private _currentRow2 As Integer
    Private _rowOffset As Integer
    Private _errorCount As Integer
    Public bPunkteAnzeigen As Boolean
    Private _logWriter As IO.StreamWriter
    Private _logStream As IO.FileStream

    Const MaxRetryCount As Integer = 8

    Private _startDate As Date
    Private _endDate As Date

    ''' <summary>
    ''' Only stores into _startDate; nothing shown here reads the value back.
    ''' </summary>
    Public WriteOnly Property Anfangsdatum As Date
        Set(value As Date)
            _startDate = value
        End Set
    End Property

    Public WriteOnly Property Enddatum As Date
        Set(value As Date)
            _endDate = value
        End Set
    End Property

    ''' <summary>
    ''' Runs one export. ExcelAuswahlpara is compared as a number from 0 to 4: modes 1 and 4 share
    ''' one dialog title and file-name set, all others use the other, and the Select Case routes
    ''' each mode to its Export routine. A non-empty sgpName is appended to the default file name.
    ''' </summary>
    Public Sub SeldarioZeitenStart(ExcelAuswahlpara As Integer, Optional sgpName As String = "")
        Try
            Dim BausteinKatalogTyp As AppGlobals.LogLevel = ExcelAuswahlpara

            ' A nonzero result ends the run before Excel is started; the Finally block still runs
            ' and resets the progress bar.
            If lorreVel.modShared.pfcChkMsOffice(ResourceStrings.LookupString(42733), True) <> 0 Then Exit Sub

            _excelApp = New Microsoft.Office.Interop.Excel.Application
            ' Screen updating stays off during filling and is turned back on only on the success
            ' path before the workbook is shown.
            _excelApp.ScreenUpdating = False

            ' The four format radios choose the template key, which goes into the template path
            ' and is also passed to page setup when no template file exists.
            If _selectionForm.Dina2LandscapeRadio.Checked = True Then

                _templateKey = ResourceStrings.LookupString(42546)

            ElseIf _selectionForm.Dina3LandscapeRadio.Checked Then

                _templateKey = ResourceStrings.LookupString(42559)
            ElseIf _selectionForm.Dina4PortraitRadio.Checked Then

                _templateKey = ResourceStrings.LookupString(42556)
            ElseIf _selectionForm.Dina4LandscapeRadio.Checked Then

                _templateKey = ResourceStrings.LookupString(42553)

            End If

            ' Template path is the startup folder, a looked-up prefix, the key and a looked-up
            ' suffix; the branch for versions above 10 appends a further suffix before use.
            _templatePath = Application.StartupPath & ResourceStrings.LookupString(42530) & _templateKey & ResourceStrings.LookupString(42527)

            Dim dlg As New SaveFileDialog


            If BausteinKatalogTyp = 1 Or BausteinKatalogTyp = 4 Then
                dlg.Title = ResourceStrings.LookupString(42522)
            Else
                dlg.Title = ResourceStrings.LookupString(42599)
            End If

            _excelVersionText = _excelApp.Version
            ' Takes the characters before the first occurrence of the looked-up separator and
            ' converts them implicitly to Integer. If the separator is absent, InStr returns 0,
            ' Left gets a length of -1 and throws, and the run ends in the outer Catch.
            _compactLevel = Left(_excelVersionText, InStr(1, _excelVersionText, ResourceStrings.LookupString(22237)) - 1)
            ' Gets an empty string for any version number that ExcelVersionsZuordnung does not
            ' map.
            _excelVersionName = ExcelVersionsZuordnung(_compactLevel)
            If _compactLevel > 10 Then
                dlg.Filter = ResourceStrings.LookupString(42575)
                dlg.DefaultExt = ResourceStrings.LookupString(42922)

            Else
                dlg.Filter = ResourceStrings.LookupString(42900)
                dlg.DefaultExt = ResourceStrings.LookupString(42993)
            End If
            dlg.FilterIndex = 0

            If Not BausteinKatalogTyp = 1 And Not BausteinKatalogTyp = 4 Then
                If sgpName <> "" Then
                    dlg.FileName = ResourceStrings.LookupString(43004) & sgpName
                Else
                    dlg.FileName = ResourceStrings.LookupString(42989)
                End If

            Else
                If sgpName <> "" Then
                    dlg.FileName = ResourceStrings.LookupString(42969) & sgpName
                Else
                    dlg.FileName = ResourceStrings.LookupString(42959)
                End If
            End If
            dlg.InitialDirectory = DatabaseUpdater.ReportFolderPath

            ' On Cancel the run ends; the Finally block then quits the Excel instance just
            ' started, because it is still invisible unless a debugger is attached.
            If dlg.ShowDialog = DialogResult.OK Then
                _outputPath = dlg.FileName
                ' The chosen folder becomes the next default only while DatabaseUpdater.FixedDocPath is
                ' False.
                If DatabaseUpdater.FixedDocPath = False Then DatabaseUpdater.ReportFolderPath = DocumentTools.GetDirectoryPart(dlg.FileName)
                dlg.OverwritePrompt = True
            Else
                Exit Sub
            End If

            ' Deleting an existing file first lets FileCopy and SaveAs write a fresh file; if the
            ' delete throws, a message is shown and the existing file is left as it was.
            If AppGlobals.FileExists(_outputPath) Then
                Try
                    IO.File.Delete(_outputPath)
                Catch ex As Exception
                    MsgBox(ResourceStrings.LookupString(42800) & _outputPath & ResourceStrings.LookupString(42789), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End Try
            End If

            ' Above 10, the template is copied when it exists; otherwise a new workbook is
            ' created, saved under the output path and given page setup with 1.5 cm converted to
            ' points plus the template key. At 10 or below, the template is copied without an
            ' existence check, so a missing file makes FileCopy throw into the outer Catch.
            If _compactLevel > 10 Then
                _templatePath &= ResourceStrings.LookupString(42874)
                If IO.File.Exists(_templatePath) Then
                    FileCopy(_templatePath, _outputPath)
                    Try
                        _workbook = _excelApp.Workbooks.Open(_outputPath)
                    Catch ex As Exception
                        MsgBox(ResourceStrings.LookupString(42800) & _outputPath & ResourceStrings.LookupString(42789), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                        Exit Sub
                    End Try
                Else
                    Try
                        _workbook = _excelApp.Workbooks.Add(_excelApp.Worksheets)
                    Catch ex As Exception
                        MsgBox(ResourceStrings.LookupString(42800) & _outputPath & ResourceStrings.LookupString(42789), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                        Exit Sub
                    End Try
                    _workbook.SaveAs(_outputPath)
                    Dim sgp As New PageSetupHelper
                    sgp.SeiteEinrichten(_excelApp.CentimetersToPoints(1.5), _workbook.ActiveSheet, _templateKey)
                End If
            Else
                FileCopy(_templatePath, _outputPath)
                Try
                    _workbook = _excelApp.Workbooks.Open(_outputPath)
                Catch ex As Exception
                    MsgBox(ResourceStrings.LookupString(42800) & _outputPath & ResourceStrings.LookupString(42789), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End Try

            End If


            ' Making Excel visible under a debugger also stops the Finally block from quitting it.
            If Debugger.IsAttached Then _excelApp.Visible = True
            ' Word is started for the whole run and quit without saving in the Finally block.
            _wordApp = New Microsoft.Office.Interop.Word.Application
            _dataStore.HoleDaten(ResourceStrings.LookupString(42819), True, False)


            ' _exportMode is set only for modes 1 and 4 with InclusiveCheck ticked; otherwise it
            ' is left unchanged here.
            If _selectionForm.InclusiveCheck.Checked = True And (BausteinKatalogTyp = 4 Or BausteinKatalogTyp = 1) Then
                _exportMode = 1
            End If

            ' The three flags are set from the radios and check boxes, so each run overwrites the
            ' values from the previous one.
            If _selectionForm.WidthOneRadio.Checked = True Then
                _skipEmptyRows = False
            Else
                _skipEmptyRows = True
            End If

            If _selectionForm.PartialCheck.Checked = True Then
                _showLegend = True
            Else
                _showLegend = False
            End If

            If _selectionForm.WeeksRadio.Checked = True Then
                _hideNotes = False
            Else
                _hideNotes = True
            End If

            If _selectionForm.SingleLineRadio.Checked = True Then
                MergeMode = 1
            ElseIf _selectionForm.TwoLineRadio.Checked = True Then
                MergeMode = 2
            ElseIf _selectionForm.AutoHeightRadio.Checked = True Then
                MergeMode = 0
            End If

            SetProgress(1)

            ' A False result, including a report mode that CalculateTotals does not handle, stops
            ' the run before any export step.
            If CalculateTotals() = False Then
                ShowErrorAndReset()
                Exit Sub
            End If

            SetProgress(2)

            ' A mode outside 0 to 4 matches no case, and the untouched workbook is still saved and
            ' shown.
            Select Case BausteinKatalogTyp
                Case 0
                    ExportStandard(BausteinKatalogTyp)

                Case 3
                    ExportCompact(BausteinKatalogTyp)

                Case 1
                    ExportWithCalculations(BausteinKatalogTyp)

                Case 4
                    ExportWithMassAndTotals(BausteinKatalogTyp)

                Case 2
                    ExportSimpleOnly(BausteinKatalogTyp)

            End Select

            ' A failed step has already cleared _workbook through ShowErrorAndReset, so saving and
            ' showing are skipped and the Finally block quits the still-hidden Excel.
            If _workbook Is Nothing Then Exit Sub
            _workbook.Save()

            _excelApp.ScreenUpdating = True
            _selectionForm.Progress.Value = 10

            ' Once Excel is visible, the Finally block leaves it running, which hands the finished
            ' workbook to the user.
            If _excelApp.Visible = False Then _excelApp.Visible = True

            AppActivate(_excelApp.Caption)

        Catch ex As Exception
            ' Any exception in the run is logged and then gets the same message and reset as a
            ' failed step.
            lorreVel.clsJvErr.jvErr(ex, True, lorreVel.modShared.pfcGetOfficeVersion(2), "", False, ResourceStrings.LookupString(29313))
            ShowErrorAndReset()

        Finally
            ' Runs on every exit path. After a one-second pause Word is quit; Excel is quit only
            ' if it is still hidden. Log writer and stream are closed if they were opened, and all
            ' Office references are cleared so the next run starts fresh.
            Threading.Thread.Sleep(1000)
            If _wordApp IsNot Nothing Then _wordApp.Quit(False)
            If _excelApp Is Nothing = False Then
                If _excelApp.Visible = False Then _excelApp.Quit()
            End If

            If _logWriter Is Nothing = False Then _logWriter.Close()
            If _logStream Is Nothing = False Then _logStream.Close()
            _selectionForm.Progress.Value = 0

            _excelApp = Nothing
            _worksheet = Nothing
            _workbook = Nothing
            _wordApp = Nothing

        End Try

    End Sub


    ''' <summary>
    ''' Three steps with progress 3 to 5; the first step returning False shows the error and skips
    ''' the rest.
    ''' </summary>
    Private Sub ExportStandard(e As Integer)
        Dim BausteinKatalogTyp As AppGlobals.LogLevel = e

        If WriteScheduleToExcel() = False Then
            ShowErrorAndReset()
            Exit Sub
        End If

        SetProgress(3)

        If FillSchedule() = False Then
            ShowErrorAndReset()
            Exit Sub
        End If
        SetProgress(4)

        If ExportScheduleToExcel(BausteinKatalogTyp) = False Then
            ShowErrorAndReset()
            Exit Sub
        Else
            SetProgress(5)
        End If

    End Sub


    ''' <summary>
    ''' Same step chain and progress values as ExportStandard; only the mode passed to
    ''' ExportScheduleToExcel differs.
    ''' </summary>
    Private Sub ExportCompact(e As Integer)
        Dim BausteinKatalogTyp As AppGlobals.LogLevel = e

        If WriteScheduleToExcel() = False Then
            ShowErrorAndReset()
            Exit Sub
        End If

        SetProgress(3)

        If FillSchedule() = False Then
            ShowErrorAndReset()
            Exit Sub
        End If
        SetProgress(4)

        If ExportScheduleToExcel(BausteinKatalogTyp) = False Then
            ShowErrorAndReset()
            Exit Sub
        Else
            SetProgress(5)
        End If

    End Sub


    ''' <summary>
    ''' Five checked steps with progress 3 to 7; WriteTimeline and ExportScheduleToExcel receive the
    ''' mode.
    ''' </summary>
    Private Sub ExportWithCalculations(e As Integer)
        Dim BausteinKatalogTyp As AppGlobals.LogLevel = e

        If WriteScheduleToExcel() = False Then
            ShowErrorAndReset()
            Exit Sub
        End If

        SetProgress(3)

        If WriteSchedule() = False Then
            ShowErrorAndReset()
            Exit Sub
        End If
        SetProgress(4)

        If WriteTimeline(BausteinKatalogTyp) = False Then
            ShowErrorAndReset()
            Exit Sub
        End If
        SetProgress(5)

        If ExportScheduleToExcel(BausteinKatalogTyp) = False Then
            ShowErrorAndReset()
            Exit Sub
        End If
        SetProgress(6)

        If FormatAllSheets() = False Then
            ShowErrorAndReset()
            Exit Sub
        Else
            SetProgress(7)
        End If

    End Sub


    ''' <summary>
    ''' Like ExportWithCalculations but builds with BuildSchedule. FrameStepGroups is called without
    ''' a result check, so it always runs once the timeline succeeds.
    ''' </summary>
    Private Sub ExportWithMassAndTotals(e As Integer)
        Dim BausteinKatalogTyp As AppGlobals.LogLevel = e

        If WriteScheduleToExcel() = False Then
            ShowErrorAndReset()
            Exit Sub
        End If

        SetProgress(3)

        If BuildSchedule(BausteinKatalogTyp) = False Then
            ShowErrorAndReset()
            Exit Sub
        End If
        SetProgress(4)

        If WriteTimeline(BausteinKatalogTyp) = False Then
            ShowErrorAndReset()
            Exit Sub
        End If
        SetProgress(5)

        FrameStepGroups()
        SetProgress(6)

        If ExportScheduleToExcel(BausteinKatalogTyp) = False Then
            ShowErrorAndReset()
            Exit Sub
        End If
        SetProgress(7)

        If DrawBorders() = False Then
            ShowErrorAndReset()
            Exit Sub
        Else
            SetProgress(8)
        End If

    End Sub


    ''' <summary>
    ''' Sets the progress bar directly instead of calling SetProgress, jumping from 3 to 9 with no
    ''' forced repaint.
    ''' </summary>
    Private Sub ExportSimpleOnly(e As Integer)
        Dim BausteinKatalogTyp As AppGlobals.LogLevel = e

        If WriteScheduleToExcel() = False Then
            ShowErrorAndReset()
            Exit Sub
        End If

        _selectionForm.Progress.Value = 3

        If FillSchedule2() = False Then
            ShowErrorAndReset()
            Exit Sub
        End If

        If ExportScheduleToExcel(BausteinKatalogTyp) = False Then
            ShowErrorAndReset()
            Exit Sub
        Else
            _selectionForm.Progress.Value = 9
        End If

    End Sub


    ''' <summary>
    ''' The form is repainted at once only under a debugger; otherwise the new value shows whenever
    ''' the form next paints.
    ''' </summary>
    Private Sub SetProgress(e As Int32)
        Me._selectionForm.Progress.Value = e
        If Debugger.IsAttached Then
            Me._selectionForm.Update()
        End If

    End Sub

    ''' <summary>
    ''' Only the workbook reference is cleared here. Quitting Excel and Word is left to the Finally
    ''' block in SeldarioZeitenStart.
    ''' </summary>
    Private Sub ShowErrorAndReset()

        ' A Nothing workbook is the signal that SeldarioZeitenStart checks before saving.
        MsgBox(ResourceStrings.LookupString(42173), MsgBoxStyle.OkOnly)
        _selectionForm.Progress.Value = 0
        _workbook = Nothing

    End Sub

    ''' <summary>
    ''' Maps six version numbers to looked-up names; any other value, including 13, returns an empty
    ''' string.
    ''' </summary>
    Public Shared Function ExcelVersionsZuordnung(ExcelNr As Int32) As String
        Dim ExcelVersion As String = ""
        Try

            If ExcelNr = 8 Then ExcelVersion = ResourceStrings.LookupString(42221)
            If ExcelNr = 9 Then ExcelVersion = ResourceStrings.LookupString(42196)
            If ExcelNr = 10 Then ExcelVersion = ResourceStrings.LookupString(42201)
            If ExcelNr = 11 Then ExcelVersion = ResourceStrings.LookupString(42176)
            If ExcelNr = 12 Then ExcelVersion = ResourceStrings.LookupString(42037)
            If ExcelNr = 14 Then ExcelVersion = ResourceStrings.LookupString(42042)

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return ExcelVersion
    End Function

    ''' <summary>
    ''' Report modes 3 and 4 use CalculateTotalsNew, and 0 and 1 use CalculateTotalsStandard. Any
    ''' other mode, or an exception, leaves the result False, so the caller aborts.
    ''' </summary>
    Private Function CalculateTotals() As Boolean
        CalculateTotals = False

        Try
            If _selectionForm._reportMode = 3 Or _selectionForm._reportMode = 4 Then
                CalculateTotals = CalculateTotalsNew()
            ElseIf _selectionForm._reportMode = 0 Or _selectionForm._reportMode = 1 Then
                CalculateTotals = CalculateTotalsStandard()
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Adds the counts into _blockCount and returns False only on an exception. A zero AnzGewaehlt
    ''' produces a warning but the export goes on.
    ''' </summary>
    Private Function CalculateTotalsStandard() As Boolean
        CalculateTotalsStandard = True
        Try
            Dim AnzGewaehlt As Integer
            Dim AnzMassnahmen As Integer = 0
            Dim AnzGefaehrungen As Integer = 0
            Dim sgp As New PageSetupHelper

            If _selectionForm._reportMode = 2 Then
                AnzGewaehlt = sgp.AlterGewZahl(_projectId)
            Else
                AnzGewaehlt = sgp.CountRowsForSige(_projectId)
            End If

            If AnzGewaehlt = 0 Then MsgBox(ResourceStrings.LookupString(42031), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))

            ' AnzMassnahmen and AnzGefaehrungen are counted only in report mode 1; in mode 0 they
            ' stay 0.
            If _selectionForm._reportMode = 1 Then
                If _selectionForm._reportMode = 4 Then
                    AnzMassnahmen = sgp.MassZahl(_projectId, True)
                    AnzGefaehrungen = sgp.CountRowsWithVisu(_projectId, True)
                Else
                    AnzMassnahmen = sgp.MassZahl(_projectId, False)
                    AnzGefaehrungen = sgp.CountRowsWithVisu(_projectId, False)
                End If

            End If

            ' Example: AnzGewaehlt 5, AnzMassnahmen 3 and AnzGefaehrungen 2 in report mode 1 give
            ' 10; in mode 0 the same project gives 5.
            _blockCount = AnzGewaehlt + AnzMassnahmen + AnzGefaehrungen

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            CalculateTotalsStandard = False
        End Try
    End Function


    ''' <summary>
    ''' Always counts rows with CountRowsForSige. Report mode 4 adds CountRowsNew and
    ''' CountMassRowsNew, while mode 3 uses the first count alone.
    ''' </summary>
    Private Function CalculateTotalsNew() As Boolean
        CalculateTotalsNew = True

        Try
            Dim AnzGewaehlt As Integer
            Dim AnzMassnahmen As Integer = 0
            Dim AnzGefaehrungen As Integer = 0
            Dim sgp As New PageSetupHelper
            AnzGewaehlt = sgp.CountRowsForSige(_projectId)

            If AnzGewaehlt = 0 Then MsgBox(ResourceStrings.LookupString(42031), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
            If _selectionForm._reportMode = 4 Then
                AnzGefaehrungen = sgp.CountRowsNew(_projectId)
                AnzMassnahmen = sgp.CountMassRowsNew(_projectId)
            End If

            _blockCount = AnzGewaehlt + AnzMassnahmen + AnzGefaehrungen

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            ' An exception gives False, which makes SeldarioZeitenStart show the error and stop
            ' before exporting.
            CalculateTotalsNew = False
        End Try
    End Function

End Class
