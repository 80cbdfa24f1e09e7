' Loads and saves an inspection protocol's header record and its detail points, moving them
' between the database and the FlexGrid `DataGrid`. `Neuanlegen` makes sure a header record exists
' for `SigeplanID` and sets `PrintId`, which `Obenspeichern` and `Untenspeichern` then use as
' their query key, so it has to run first. `Untenlesen` turns each titled row already held in
' `_detailData` into a fixed group of three grid rows and tags each row with a `Clkeys` object.
' `Untenspeichern` walks the grid from top to bottom and relies on those tags and on that
' three-row layout to write edits back, delete emptied points and insert child rows.
Imports System.Data.SqlClient
Imports lorreVel
Imports lorreVel.clsJvErr
Imports C1.Win.C1FlexGrid
Imports System.Linq

Partial Public Class InspectionLogForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Level2Button As System.Windows.Forms.Button
    Friend WithEvents Level3Button As System.Windows.Forms.Button
    Friend WithEvents LevelGroup As System.Windows.Forms.GroupBox
    Friend WithEvents DokuButton As System.Windows.Forms.Button
    ''' <summary>
    ''' Selects the header record in `Neuanlegen` and is stored in a newly created one; 0 until the
    ''' caller sets it.
    ''' </summary>
    Public SigeplanID As Integer = 0
    ''' <summary>
    ''' Passed unchanged to `DatabaseMaintenance.MergeRecordData` together with `SigeplanID` and
    ''' `PrintId`.
    ''' </summary>
    Public Baustellenr As Integer = -1
    ''' <summary>
    ''' Holds the single header record; `Neuanlegen` and `Obenspeichern` each query it again before
    ''' using it.
    ''' </summary>
    Private ProtocolData As DBDaten = New DBDaten(AppGlobals.FDB)
    ''' <summary>
    ''' Detail points. `Untenlesen` renders whatever this holds without querying it, and
    ''' `Untenspeichern` reloads it by `PrintId` and updates rows found by point key.
    ''' </summary>
    Private _detailData As DBDaten = New DBDaten(AppGlobals.FDB)
    ''' <summary>
    ''' Receives one new row for each child grid row under a kept point when `Untenspeichern` runs.
    ''' </summary>
    Private _newDetailData As DBDaten = New DBDaten(AppGlobals.FDB)
    ''' <summary>
    ''' Image rows; `Untenlesen` counts the rows matching each point key and shows the count in
    ''' column 5.
    ''' </summary>
    Private _bildData As DBDaten = New DBDaten(AppGlobals.FDB)
    Private _backOffsetX As Integer = CInt(1.0F * DatabaseUpdater.UiScale)
    Private _backOffsetY As Integer = CInt(Width / 3)
    Private _auxiliaryData As DBDaten = New DBDaten(AppGlobals.FDB)
    Private _lastRow As Integer = 0
    Public AccessLevel As Integer = 2

    Private _isLoaded As Boolean = False
    Private _isDirty As Boolean = False
    Private _defaultSpacing As Integer = 40
    Private _remarkRtf As New RtfText

    ''' <summary>
    ''' This field and the next two, plus `LocalRecords`, use `AppGlobals.SecondaryConnection`; the
    ''' other data holders use `AppGlobals.FDB`.
    ''' </summary>
    Private _codeData As DBDaten = New DBDaten(AppGlobals.SecondaryConnection)
    Private _accountData As DBDaten = New DBDaten(AppGlobals.SecondaryConnection)
    Private _positionData As DBDaten = New DBDaten(AppGlobals.FDB)
    Private LocalRecords As DBDaten = New DBDaten(AppGlobals.SecondaryConnection)
    Private RemoteRecords As DBDaten = New DBDaten(AppGlobals.FDB)
    Private _locationData As DBDaten = New DBDaten(AppGlobals.FDB)
    Private _categoryData As DBDaten = New DBDaten(AppGlobals.FDB)
    Private _queryData8 As DBDaten = New DBDaten(AppGlobals.FDB)
    Private DetailRecords As DBDaten = New DBDaten(AppGlobals.FDB)

    Private IsLocked As Boolean = True
    Private _isBusy As Boolean = False
    Private _pendingRow As Integer = -1
    Private _lastEntryKey As String = ""
    Private ContentText As String = ""
    Private CodeText As String = ""
    Private IsProgrammaticEdit As Boolean = False
    Private _pendingEditRow As Integer = 0
    Private _editCommitted As Boolean = False
    Private IsEscaping As Boolean = False
    Private _editLocked As Boolean = False
    Private _canSave As Boolean = False
    Private _canUndo As Boolean = False

    Public bCancelTabNavigation As Boolean = False
    Public bCancel2TabNavigation As Boolean = False
    Private _ignoreKeys As Boolean = False
    Private HandlingKeyInput As Boolean = False
    Private HasPendingEdit As Boolean = False
    Private SuppressMouseSelect As Boolean = False

    Private CurrentEditMode As EditMode = EditMode.ALL

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Ensures exactly one header record exists for `SigeplanID`: it inserts one only when the
    ''' query returns no rows, so calling it again reuses the existing record.
    ''' </summary>
    Public Sub Neuanlegen()
        Try
            ProtocolData.HoleDaten(ResourceStrings.LookupString(63928) & SigeplanID & ResourceStrings.LookupString(63887), True, False)
            If ProtocolData.AnzahlZeilen = 0 Then
                Dim newRow As DataRow = ProtocolData.Tabelle.NewRow()
                newRow(ResourceStrings.LookupString(63992)) = SigeplanID
                newRow(ResourceStrings.LookupString(63983)) = False
                ' The new record starts with this column empty and both time columns set to the
                ' current moment.
                newRow(ResourceStrings.LookupString(63957)) = DBNull.Value
                newRow(ResourceStrings.LookupString(63961)) = Now
                newRow(ResourceStrings.LookupString(63946)) = Now
                newRow(ResourceStrings.LookupString(63804)) = 2
                ' The new record is assigned to the current editor, as returned by the shared
                ' helper for the `FDB` connection.
                newRow(ResourceStrings.LookupString(63780)) = modShared.HoleglobalenBearbeiter(AppGlobals.FDB)
                ProtocolData.Tabelle.Rows.Add(newRow)
                ' Saved straight away so that the key column read below is filled for the new row
                ' as well.
                ProtocolData.Speichern("", Nothing)
            End If
            ' PrintId is read from the new or the existing record.
            PrintId = CInt(ProtocolData.Tabelle.Rows(0)(ResourceStrings.LookupString(63784)).ToString())
            ' Runs only after `PrintId` is known. If anything above throws, the error goes to
            ' `jvErr` and the merge is skipped.
            DatabaseMaintenance.MergeRecordData(Baustellenr, SigeplanID, PrintId)
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Copies the header text boxes and date pickers into the record keyed by `PrintId`, so
    ''' `Neuanlegen` must have set `PrintId` first.
    ''' </summary>
    Public Sub Obenspeichern()
        Try
            ProtocolData.HoleDaten(ResourceStrings.LookupString(63760) & PrintId, True, False)
            ' If no record matches `PrintId`, nothing is written and no error is raised.
            If ProtocolData.AnzahlZeilen > 0 Then
                ProtocolData.Tabelle.Rows(0)(ResourceStrings.LookupString(63847)) = SecondTextBox.Text
                ProtocolData.Tabelle.Rows(0)(ResourceStrings.LookupString(63855)) = FirstTextBox.Text
                ProtocolData.Tabelle.Rows(0)(ResourceStrings.LookupString(63848)) = ThirdTextBox.Text
                ProtocolData.Tabelle.Rows(0)(ResourceStrings.LookupString(63837)) = FifthTextBox.Text
                ProtocolData.Tabelle.Rows(0)(ResourceStrings.LookupString(63780)) = FourthTextBox.Text
                ProtocolData.Tabelle.Rows(0)(ResourceStrings.LookupString(63780)) = FourthTextBox.Text
                ' `.Date` stores only the day from this picker, while `FirstDatePicker` is stored
                ' with its time of day.
                ProtocolData.Tabelle.Rows(0)(ResourceStrings.LookupString(63808)) = SecondDatePicker.Value.Date
                ProtocolData.Tabelle.Rows(0)(ResourceStrings.LookupString(65201)) = FirstDatePicker.Value
                ProtocolData.Speichern("", Nothing)
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the current contents of `_detailData` and `_bildData`. Each point is
    ''' shown as a title row, a text row and a content row, and `Untenspeichern` depends on that
    ''' order.
    ''' </summary>
    Public Sub Untenlesen()
        Try
            Dim gridRow As Row = Nothing
            Dim imageCount As Integer = 0
            Dim imageRows As DataRow()
            Dim keys As Clkeys
            Dim range As CellRange
            Dim childLevel As Integer
            Dim pointNumber As Integer = 0
            ' `FourthButton` is enabled only while at least one detail row is loaded.
            If _detailData.AnzahlZeilen > 0 Then
                FourthButton.Enabled = True
            Else
                FourthButton.Enabled = False
            End If
            ' Keeps row 0, the header row, and removes every data row before rebuilding.
            DataGrid.Rows.RemoveRange(1, DataGrid.Rows.Count - 1)
            For Each dataRow As DataRow In _detailData.Tabelle.Rows
                Dim hasTitle As Boolean = False
                ' Only points with a non-null, non-empty title get grid rows; the others are left
                ' out of the grid.
                If dataRow(ResourceStrings.LookupString(65187)) IsNot DBNull.Value Then
                    If dataRow(ResourceStrings.LookupString(65187)).ToString().Length > 0 Then hasTitle = True
                End If
                imageCount = 0
                ' The image count comes from a `Select` filter on the point key. For example, key
                ' 17 with three matching image rows puts 3 into column 5 of the content row.
                If _bildData.AnzahlZeilen = 0 Then
                    imageCount = 0
                Else
                    imageRows = _bildData.Tabelle.Select(ResourceStrings.LookupString(65194) & CInt(dataRow(ResourceStrings.LookupString(65169)).ToString()))
                    imageCount = imageRows.Count()
                End If
                If hasTitle Then
                    ' First row of the group: a level-0 node tagged with `Koordspalte = True`. It
                    ' carries the title in column 1 and the value for column 2 (empty if null).
                    gridRow = DataGrid.Rows.Add()
                    gridRow.IsNode = True
                    gridRow.Node.Level = 0
                    DataGrid.SetCellStyle(gridRow.Index, 6, DataGrid.Styles(ResourceStrings.LookupString(65158)))
                    DataGrid.SetCellStyle(gridRow.Index, 5, DataGrid.Styles(ResourceStrings.LookupString(65165)))
                    DataGrid.SetCellStyle(gridRow.Index, 1, DataGrid.Styles(ResourceStrings.LookupString(65270)))
                    DataGrid.SetCellStyle(gridRow.Index, 2, DataGrid.Styles(ResourceStrings.LookupString(65270)))
                    DataGrid.SetCellStyle(gridRow.Index, 0, DataGrid.Styles(ResourceStrings.LookupString(65264)))
                    keys = New Clkeys()
                    gridRow.UserData = keys
                    CType(gridRow.UserData, Clkeys).MitGefInhalt = False
                    CType(gridRow.UserData, Clkeys).Punktkey = CInt(dataRow(ResourceStrings.LookupString(65169)).ToString())
                    CType(gridRow.UserData, Clkeys).Koordspalte = True
                    CType(gridRow.UserData, Clkeys).Masskey = -1
                    If dataRow(ResourceStrings.LookupString(65273)) Is DBNull.Value Then
                        gridRow(2) = ""
                    Else
                        gridRow(2) = dataRow(ResourceStrings.LookupString(65273))
                    End If
                    gridRow(1) = dataRow(ResourceStrings.LookupString(65187))
                    ' Only titled points are counted, so the third titled point gets "3" followed
                    ' by the suffix, whatever its position in the table.
                    pointNumber += 1
                    gridRow(0) = pointNumber.ToString() & ResourceStrings.LookupString(22237)
                    ' Columns 2 through the last column are merged into one cell for the title
                    ' row.
                    range = DataGrid.GetCellRange(gridRow.Index, 2, gridRow.Index, DataGrid.Cols.Count - 1)
                    DataGrid.MergedRanges.Add(range)
                    range.Style = DataGrid.Styles(ResourceStrings.LookupString(65270))

                    ' Second row: a plain row tagged with `Koordspalte = False` and `MitGefInhalt
                    ' = False`. Columns 3 and 4 hold the text fields.
                    gridRow = DataGrid.Rows.Add()
                    gridRow.IsNode = False
                    keys = New Clkeys()
                    gridRow.UserData = keys
                    CType(gridRow.UserData, Clkeys).MitGefInhalt = False
                    CType(gridRow.UserData, Clkeys).Punktkey = CInt(dataRow(ResourceStrings.LookupString(65169)).ToString())
                    CType(gridRow.UserData, Clkeys).Koordspalte = False
                    CType(gridRow.UserData, Clkeys).Masskey = -1
                    If dataRow(ResourceStrings.LookupString(65249)) IsNot Nothing Then
                        gridRow(3) = dataRow(ResourceStrings.LookupString(65249))
                    Else
                        gridRow(3) = ""
                    End If
                    If dataRow(ResourceStrings.LookupString(65258)) IsNot Nothing Then
                        ' The substitution applied here is reversed by `Untenspeichern` before the
                        ' value is saved.
                        gridRow(4) = dataRow(ResourceStrings.LookupString(65258)).ToString().Replace(ResourceStrings.LookupString(22790), ResourceStrings.LookupString(65247))
                    Else
                        gridRow(4) = ""
                    End If
                    DataGrid.SetCellStyle(gridRow.Index, 2, DataGrid.Styles(ResourceStrings.LookupString(65244)))
                    DataGrid.SetCellStyle(gridRow.Index, 0, DataGrid.Styles(ResourceStrings.LookupString(65158)))
                    DataGrid.SetCellStyle(gridRow.Index, 1, DataGrid.Styles(ResourceStrings.LookupString(65244)))
                    DataGrid.SetCellStyle(gridRow.Index, 3, DataGrid.Styles(ResourceStrings.LookupString(65270)))
                    DataGrid.SetCellStyle(gridRow.Index, 4, DataGrid.Styles(ResourceStrings.LookupString(65244)))
                    ' Column 4 is merged to the last column so the description spans the rest of
                    ' the row.
                    range = DataGrid.GetCellRange(gridRow.Index, 4, gridRow.Index, DataGrid.Cols.Count - 1)
                    DataGrid.MergedRanges.Add(range)
                    range.Style = DataGrid.Styles(ResourceStrings.LookupString(65270))

                    ' Third row: a level-1 node tagged with `MitGefInhalt = True`. Column 5 holds
                    ' the image count and column 6 holds a value that `Untenspeichern` reads back
                    ' through the title row two rows above.
                    gridRow = DataGrid.Rows.Add()
                    keys = New Clkeys()
                    gridRow.UserData = keys
                    gridRow.IsNode = True
                    gridRow.Node.Level = 1
                    CType(gridRow.UserData, Clkeys).MitGefInhalt = True
                    CType(gridRow.UserData, Clkeys).Punktkey = CInt(dataRow(ResourceStrings.LookupString(65169)).ToString())
                    CType(gridRow.UserData, Clkeys).Masskey = -1
                    DataGrid.SetCellStyle(gridRow.Index, 2, DataGrid.Styles(ResourceStrings.LookupString(65244)))
                    DataGrid.SetCellStyle(gridRow.Index, 0, DataGrid.Styles(ResourceStrings.LookupString(65158)))
                    DataGrid.SetCellStyle(gridRow.Index, 1, DataGrid.Styles(ResourceStrings.LookupString(65244)))
                    DataGrid.SetCellStyle(gridRow.Index, 3, DataGrid.Styles(ResourceStrings.LookupString(65244)))
                    DataGrid.SetCellStyle(gridRow.Index, 4, DataGrid.Styles(ResourceStrings.LookupString(65244)))
                    DataGrid.SetCellStyle(gridRow.Index, 6, DataGrid.Styles(ResourceStrings.LookupString(65219)))
                    DataGrid.SetCellStyle(gridRow.Index, 7, DataGrid.Styles(ResourceStrings.LookupString(65270)))
                    DataGrid.SetCellStyle(gridRow.Index, 5, DataGrid.Styles(ResourceStrings.LookupString(65165)))
                    range = DataGrid.GetCellRange(gridRow.Index, 6, gridRow.Index, DataGrid.Cols.Count - 1)
                    DataGrid.MergedRanges.Add(range)
                    range.Style = DataGrid.Styles(ResourceStrings.LookupString(65228))
                    gridRow(5) = imageCount
                    gridRow(6) = dataRow(ResourceStrings.LookupString(65077))
                    ' Adds this point's child rows beneath the content node, keyed by the value in
                    ' column 6.
                    LoadRowChildren(gridRow, False, gridRow(6).ToString(), childLevel)
                End If
            Next
            ' When any data row exists, the cursor and selection are placed on row 1, column 1.
            If DataGrid.Rows.Count > 1 Then
                DataGrid.Row = 1
                DataGrid.Col = 1
                DataGrid.RowSel = 1
                DataGrid.ColSel = 1
            End If
            ' `ReportButton` is enabled only when the grid holds at least one data row.
            If DataGrid.Rows.Count > 1 Then
                ReportButton.Enabled = True
            Else
                ReportButton.Enabled = False
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Writes the grid back in a single top-to-bottom pass. `tableIndex` and `currentPunktkey` are
    ''' set by each title row and used by the rows that follow it, so row order matters.
    ''' </summary>
    Public Sub Untenspeichern()
        Try
            Dim tableIndex As Integer
            Dim currentPunktkey As Integer
            Dim sortOrder As Integer = 0
            Dim commandData As DBDaten = New DBDaten(AppGlobals.FDB)
            Dim newRow As DataRow
            Dim nodeRow As Row
            ' With only the header row there is nothing to save, and neither data holder is
            ' reloaded.
            If DataGrid.Rows.Count = 1 Then Exit Sub
            ' Reloads the detail rows for `PrintId` so that `Rows.Find` below can locate each
            ' point by its key.
            _detailData.HoleDaten(ResourceStrings.LookupString(65086) & PrintId, True, False)
            _newDetailData.HoleDaten(ResourceStrings.LookupString(65039), False, False)
            For Each gridRow As Row In DataGrid.Rows
                If gridRow.Index <> 0 Then
                    Dim rowKey As Integer
                    ' Rows without a `Clkeys` tag get key 0 and are handled as child rows of the
                    ' current point.
                    If gridRow.UserData IsNot Nothing Then
                        rowKey = CType(gridRow.UserData, Clkeys).Punktkey
                    Else
                        rowKey = 0
                    End If
                    If rowKey > 0 Then
                        ' Restarting at 1 for every tagged row means the children of each point
                        ' are numbered from 1.
                        sortOrder = 1
                        If CType(gridRow.UserData, Clkeys).Koordspalte Then currentPunktkey = rowKey
                        ' Content rows are skipped here; their column 6 is saved through the title
                        ' row via `gridRow.Index + 2`.
                        If CType(gridRow.UserData, Clkeys).MitGefInhalt Then
                            Continue For
                        End If
                        If CType(gridRow.UserData, Clkeys).Koordspalte Then
                            ' This command runs for every title row, whether the point is kept or
                            ' deleted, before the row itself is processed.
                            commandData.pfcSqlCmd(ResourceStrings.LookupString(65115) & rowKey, False)
                            ' `Rows.Find` looks the row up by primary key. The resulting
                            ' `tableIndex` is reused by the text row that follows.
                            tableIndex = _detailData.Tabelle.Rows.IndexOf(_detailData.Tabelle.Rows.Find(rowKey))
                            Dim isEmpty As Boolean = True
                            If gridRow(1) IsNot Nothing Then
                                If gridRow(1).ToString().Trim().Length > 0 Then isEmpty = False
                            End If
                            ' A title that is empty or only whitespace deletes the point. Setting
                            ' `currentPunktkey` to -1 keeps its child rows from being re-added.
                            If isEmpty Then
                                _detailData.Tabelle.Rows(tableIndex).Delete()
                                currentPunktkey = -1
                            Else
                                _detailData.Tabelle.Rows(tableIndex)(ResourceStrings.LookupString(65187)) = gridRow(1).ToString()
                                If gridRow(2) Is Nothing Then
                                    _detailData.Tabelle.Rows(tableIndex)(ResourceStrings.LookupString(65273)) = ""
                                Else
                                    _detailData.Tabelle.Rows(tableIndex)(ResourceStrings.LookupString(65273)) = gridRow(2).ToString()
                                End If
                                ' Assumes the three-row layout built by `Untenlesen`, in which the
                                ' content node sits two rows below its title row.
                                nodeRow = DataGrid.Rows(gridRow.Index + 2)
                                If nodeRow(6) IsNot Nothing Then _detailData.Tabelle.Rows(tableIndex)(ResourceStrings.LookupString(65448)) = nodeRow(6).ToString()
                            End If
                        ElseIf _detailData.Tabelle.Rows(tableIndex).RowState <> DataRowState.Deleted Then
                            If gridRow(3) Is Nothing Then
                                _detailData.Tabelle.Rows(tableIndex)(ResourceStrings.LookupString(65249)) = ""
                            Else
                                _detailData.Tabelle.Rows(tableIndex)(ResourceStrings.LookupString(65249)) = gridRow(3).ToString()
                            End If
                            If gridRow(4) Is Nothing Then
                                _detailData.Tabelle.Rows(tableIndex)(ResourceStrings.LookupString(65258)) = ""
                            Else
                                ' Restores the text replaced in `Untenlesen`, then cuts it to 255
                                ' characters; a 300-character description keeps only its first
                                ' 255.
                                Dim description As String = gridRow(4).ToString().Replace(ResourceStrings.LookupString(65247), ResourceStrings.LookupString(22790))
                                If description.Length > 255 Then
                                    _detailData.Tabelle.Rows(tableIndex)(ResourceStrings.LookupString(65258)) = description.Substring(0, 255)
                                Else
                                    _detailData.Tabelle.Rows(tableIndex)(ResourceStrings.LookupString(65258)) = description
                                End If
                            End If
                        End If
                    Else
                        ' Each child row under a kept point becomes a new row holding its column 7
                        ' value, its position and the point key. Two children under point 17 give
                        ' positions 1 and 2, both with key 17.
                        If currentPunktkey > 0 Then
                            newRow = _newDetailData.Tabelle.NewRow()
                            newRow(ResourceStrings.LookupString(65425)) = gridRow(7)
                            newRow(ResourceStrings.LookupString(65414)) = sortOrder
                            sortOrder += 1
                            newRow(ResourceStrings.LookupString(65419)) = currentPunktkey
                            _newDetailData.Tabelle.Rows.Add(newRow)
                        End If
                    End If
                End If
            Next
            ' Both saves run only after the whole grid has been walked; detail changes and
            ' deletions are saved before the new child rows.
            _detailData.Speichern("", Nothing)
            _newDetailData.Speichern("", Nothing)
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when column 1 and column 6 are empty and the image count in column 5 is
    ''' not above zero. If column 5 is not numeric, `CInt` throws, the error is reported, and the
    ''' result is False.
    ''' </summary>
    Private Function IsRowEmpty(ByVal rowIndex As Integer) As Boolean
        Try
            Dim isEmpty As Boolean = True
            If DataGrid.Rows(rowIndex)(1) IsNot Nothing Then
                If DataGrid.Rows(rowIndex)(1).ToString().Length > 0 Then isEmpty = False
            End If
            If DataGrid.Rows(rowIndex)(6) IsNot Nothing Then
                If DataGrid.Rows(rowIndex)(6).ToString().Length > 0 Then isEmpty = False
            End If
            If DataGrid.Rows(rowIndex)(5) IsNot Nothing Then
                If CInt(DataGrid.Rows(rowIndex)(5).ToString()) > 0 Then isEmpty = False
            End If
            Return isEmpty
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return False
    End Function
End Class
