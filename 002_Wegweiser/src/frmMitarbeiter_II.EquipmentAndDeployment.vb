' Partial form code that fills three status grids for the record in ObjID and assigns a picked
' record to it. LoadDeploymentGrid fills dgvPersEinsatz, LoadFirstStatusGrid fills
' DeploymentStatusGrid and LoadSecondStatusGrid fills RosterGrid, and each follows the same order.
' It clears the grid, queries rows for ObjID, computes a ReportSection status per row into an
' added Int16 column, binds the table, hides all but a few columns, adds an icon column and calls
' ApplyStatusIcons. The form-wide _isLoading flag decides whether the old row selection is
' restored or cleared. SaveEquipmentAssignment reads the ids held in RosterGrid, so it depends on
' LoadSecondStatusGrid having bound that grid first.
Partial Public Class frmMitarbeiter_II
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grid bound and rebuilt by LoadDeploymentGrid; it is declared WithEvents so the form can
    ''' handle its events.
    ''' </summary>
    Protected WithEvents dgvPersEinsatz As System.Windows.Forms.DataGridView

#Region " Arbeitsmittel und Qual-Datenbankfunktionen "

#Region " Personaleinsatz "

    ''' <summary>
    ''' Returns the record number picked in the selection dialog after writing ObjID into that
    ''' record. Returns 0 when the dialog yields an empty string or when any step throws; the
    ''' exception is passed to jvErr.
    ''' </summary>
    Private Function SaveEquipmentAssignment() As Integer

        Try

            Dim tmp As Integer = 0
            Dim empfMDRs As New List(Of Integer)
            ' Every RosterGrid row gives one integer from the column keyed 49221, and the list
            ' goes to the dialog. A cell whose Value is Nothing makes ToString throw, which ends
            ' in the Catch and returns 0.
            For Each r As DataGridViewRow In RosterGrid.Rows
                empfMDRs.Add(CInt(r.Cells(ResourceStrings.LookupString(49221)).Value.ToString))
            Next r

            ' CurrentTab is saved before the dialog and written back after it, so whatever tab
            ' value the dialog leaves behind does not outlast this call.
            Dim stp As AppGlobals.SelectedTabNames = PrintHelpers.CurrentTab
            Dim tstr As String = PrintHelpers.ShowSelectionDialog(AppGlobals.SelectedTabNames.Arbeitsmittel, False, 0, False, False, False, empfMDRs, "", ResourceStrings.LookupString(14053), Nothing, "")
            PrintHelpers.CurrentTab = stp

            ' The dialog result is split on the looked-up separator, and only the first part is
            ' used. For a result whose first part is "17", the query gets "17" appended and 17 is
            ' returned.
            If tstr <> vbNullString Then
                Dim h() As String = Split(tstr, ResourceStrings.LookupString(58150))
                Dim ADODB As New lorreVel.DBDaten(AppGlobals.FDB)
                ADODB.HoleDaten(ResourceStrings.LookupString(336243) & h(0), True, False)
                ' Row 0 is read without a count check, so a query that returns no rows throws and
                ' the method returns 0. The column written uses the same key 14053 that was passed
                ' to the dialog.
                ADODB.Tabelle.Rows(0).Item(ResourceStrings.LookupString(14053)) = ObjID
                ADODB.Speichern("", Nothing)
                ' CInt runs only after Speichern, so a non-numeric first part throws after the
                ' save and the method still returns 0.
                tmp = CInt(h(0))
            End If

            Return tmp

        Catch ex As Exception
            ' Every failure returns 0, the same value as a cancelled dialog, so a caller cannot
            ' tell the two apart.
            Dim tmp As Integer = 0
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Return tmp
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds dgvPersEinsatz in two query stages. The first result for ObjID is scanned for
    ''' columns whose cell matches the string for key 23764, and their numeric column names build
    ''' the second query. Each row of that second result is shown with a Green or Red icon.
    ''' </summary>
    Private Sub LoadDeploymentGrid()
        Try
            Dim ADODB_Pers As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim ADODB As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim lastDetMDR As String = ""
            Dim last As String = ""
            Dim lastSEL As String = ""
            Dim sel As Integer
            Dim colCount As Integer
            Dim anr As String

            Dim ansIDs As New List(Of Integer)

            ' The selected index is kept only outside loading. sel stays 0 when nothing is
            ' selected, so a reload then selects the first row if one exists.
            If Not _isLoading Then
                With dgvPersEinsatz
                    If .SelectedRows.Count > 0 Then
                        sel = .SelectedRows(0).Index
                    End If
                End With
            End If

            ' The binding and every column, including the icon column added by an earlier call,
            ' are removed so repeated calls do not stack icon columns.
            dgvPersEinsatz.DataSource = Nothing
            While dgvPersEinsatz.Columns.Count > 0
                dgvPersEinsatz.Columns.RemoveAt(0)
            End While
            dgvPersEinsatz.AutoSizeColumnsMode = Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill

            ' With no ObjID the method leaves here, after the grid was already emptied, so the
            ' grid stays blank.
            If ObjID <> vbNullString Then
                ADODB_Pers.HoleDaten(ResourceStrings.LookupString(336221) & ObjID, True, False)
            Else
                Exit Sub
            End If

            ' colCount is the index of the last column. The scan starts at index 4, so the first
            ' four columns never take part.
            If ADODB_Pers.Tabelle.Rows.Count > 0 Then
                colCount = ADODB_Pers.Tabelle.Rows(0).ItemArray.Count - 1

                For j As Integer = 4 To colCount
                    For i As Integer = 0 To ADODB_Pers.Tabelle.Rows.Count - 1
                        ' Every row is checked, so a column that matches in two rows is added
                        ' twice. The column name must parse as an integer, or CInt throws into the
                        ' Catch. For example, if the columns named "12" and "15" sit at indexes 4
                        ' and 5 and only "15" matches, ansIDs is {15}.
                        If ADODB_Pers.Tabelle.Rows(i).ItemArray(j).ToString = ResourceStrings.LookupString(23764) Then
                            ansIDs.Add(CInt(ADODB_Pers.Tabelle.Columns(j).ToString))
                        End If
                    Next i
                Next j
            End If

            ' The ids are joined between a looked-up prefix and suffix with a separator. For {3,
            ' 8, 11} this gives prefix & "3" & sep & "8" & sep & "11" & suffix.
            If ansIDs.Count > 0 Then
                anr = ResourceStrings.LookupString(337574) & ansIDs(0)
                If ansIDs.Count > 1 Then
                    For i As Integer = 1 To ansIDs.Count - 1
                        anr &= ResourceStrings.LookupString(19217) & ansIDs(i)
                    Next i
                End If
                anr = anr & ResourceStrings.LookupString(54824)
            Else
                ' With no matching columns, a fixed query text is used in place of the id list.
                anr = ResourceStrings.LookupString(337663)
            End If

            ' ADODB_Pers is reused, so the first-stage result is replaced here and is not read
            ' again.
            ADODB_Pers.HoleDaten(anr, True, False)
            ADODB_Pers.Tabelle.Columns.Add(ResourceStrings.LookupString(152219), GetType(Int16))

            ' Each row becomes Green when AreAllStatusTablesValid returns True for ObjID and the
            ' row's key 227 value, and Red otherwise. This grid never gets White. CInt(ObjID)
            ' throws into the Catch if ObjID is not numeric.
            For Each r As DataRow In ADODB_Pers.Tabelle.Rows
                Dim tmp As Boolean = DatabaseMaintenance.AreAllStatusTablesValid(CInt(ObjID), CInt(r(ResourceStrings.LookupString(227))), False)

                If tmp Then
                    r(ResourceStrings.LookupString(152219)) = DatabaseMaintenance.ReportSection.Green
                Else
                    r(ResourceStrings.LookupString(152219)) = DatabaseMaintenance.ReportSection.Red
                End If
            Next r

            dgvPersEinsatz.AutoSizeColumnsMode = Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
            dgvPersEinsatz.DataSource = ADODB_Pers.Tabelle
            ' Every bound column is hidden first, so only the single column shown next stays
            ' visible whatever the query returns.
            For j As Integer = 0 To dgvPersEinsatz.ColumnCount - 1
                dgvPersEinsatz.Columns.Item(j).Visible = False
            Next j
            dgvPersEinsatz.Columns.Item(ResourceStrings.LookupString(12793)).Visible = True


            dgvPersEinsatz.Columns.Item(ResourceStrings.LookupString(12793)).HeaderText = ResourceStrings.LookupString(12469)
            ' The width is tied to the grid's current width minus 24, which leaves room beside the
            ' 20-wide icon column.
            dgvPersEinsatz.Columns.Item(ResourceStrings.LookupString(12793)).Width = dgvPersEinsatz.Width - 24


            ' The image column is added after binding, so it is not part of the DataTable and gets
            ' its cells from ApplyStatusIcons.
            Dim nc As New DataGridViewImageColumn
            dgvPersEinsatz.Columns.Add(nc)
            nc.Name = ResourceStrings.LookupString(102165)
            dgvPersEinsatz.Columns.Item(ResourceStrings.LookupString(102165)).Visible = True
            nc.ImageLayout = DataGridViewImageCellLayout.Normal
            nc.SortMode = DataGridViewColumnSortMode.Programmatic
            ' A NullValue of Nothing makes cells without an image show blank instead of the image
            ' column's default placeholder.
            nc.DefaultCellStyle.NullValue = Nothing
            nc.HeaderText = ""
            dgvPersEinsatz.Columns.Item(ResourceStrings.LookupString(102165)).DisplayIndex = 0
            dgvPersEinsatz.Columns.Item(ResourceStrings.LookupString(102165)).Width = 20

            ' Runs last, after the status column holds values and the icon column exists.
            Call ApplyStatusIcons(dgvPersEinsatz)

            ' While loading, every selection is cleared. Otherwise the remembered index is
            ' reselected only if it is still below the row count, so a shorter list reselects
            ' nothing.
            If _isLoading Then
                For i As Integer = 0 To dgvPersEinsatz.Rows.Count - 1
                    dgvPersEinsatz.Rows.Item(i).Selected = False
                Next
            ElseIf sel < dgvPersEinsatz.Rows.Count Then
                dgvPersEinsatz.Rows.Item(sel).Selected = True
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Fills DeploymentStatusGrid with the rows for ObjID and a status per row. When CaseModePsa
    ''' matches the string for key 23764, the status is the highest ReportSection from
    ''' GetRecordStatus over the row's history. Otherwise it comes from a date-and-flag rule.
    ''' </summary>
    Private Sub LoadFirstStatusGrid()

        Try

            Dim ID_Selected As Integer
            Dim ADODB_BA_Pers As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim akt As String = ""
            Dim ADODB_Einsatz As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim anr As String

            ' ID_Selected stays 0 when loading or when nothing is selected.
            If Not _isLoading Then
                With DeploymentStatusGrid
                    If .SelectedRows.Count <> 0 Then
                        ID_Selected = .SelectedRows.Item(0).Index
                    End If
                End With
            End If

            ' An empty ObjID appends -1, so the query still runs and the grid is still rebuilt.
            anr = ResourceStrings.LookupString(337612)
            If ObjID <> vbNullString Then
                anr += ObjID
            Else
                anr += CStr(-1)
            End If

            ADODB_Einsatz.HoleDaten(anr, True, False)
            ' Two columns are added to the fetched table: the Int16 status that drives the icons,
            ' and a text column that later holds the shown date.
            ADODB_Einsatz.Tabelle.Columns.Add(ResourceStrings.LookupString(152219), GetType(Int16))
            ADODB_Einsatz.Tabelle.Columns.Add(ResourceStrings.LookupString(15960), GetType(String))
            For Each r As DataRow In ADODB_Einsatz.Tabelle.Rows

                ' Rows whose key 49628 value differs from the string for key 23764 get a looked-up
                ' prefix in front of their key 78865 text. The same test later decides which rows
                ' ActiveOnlyCheckBox drops.
                If r(ResourceStrings.LookupString(49628)).ToString <> ResourceStrings.LookupString(23764) Then
                    r.Item(ResourceStrings.LookupString(78865)) = ResourceStrings.LookupString(152202) & r(ResourceStrings.LookupString(78865)).ToString
                End If

                ' Each row starts as White with empty text. Rows that no branch changes keep these
                ' values.
                r(ResourceStrings.LookupString(15960)) = ""

                r(ResourceStrings.LookupString(152219)) = DatabaseMaintenance.ReportSection.White

                If DatabaseUpdater.CaseModePsa = ResourceStrings.LookupString(23764) Then

                    Dim letzterDurchgangKn As Date = Nothing
                    Dim last As String = ""
                    Dim letzterStatusKn As String = ""

                    ' The same fixed query for ADODB_EmpfMDRs is run again for every row, and its
                    ' table is passed to each GetRecordStatus call.
                    Dim ADODB_EmpfMDRs As New lorreVel.DBDaten(AppGlobals.FDB)
                    Dim sql As String = ResourceStrings.LookupString(337809) & r(ResourceStrings.LookupString(49557)).ToString
                    ADODB_EmpfMDRs.HoleDaten(ResourceStrings.LookupString(337048), True, False)

                    ADODB_BA_Pers.HoleDaten(sql, True, False)

                    Dim letzterDurchgang As Date = Nothing

                    Dim ak As Integer
                    ak = CInt(r(ResourceStrings.LookupString(49557)).ToString)
                    Dim LE As DatabaseMaintenance.ReportSection
                    Dim e As DatabaseMaintenance.ReportSection = DatabaseMaintenance.ReportSection.White
                    Dim Letzt_Last As String = ""

                    ' e starts at White and only rises. The fold relies on the numeric order of
                    ' ReportSection. With no history rows, or only null values, e stays White.
                    If ADODB_BA_Pers.Tabelle.Rows.Count = 0 Then
                        LE = DatabaseMaintenance.ReportSection.White
                    Else
                        Dim lastValue As String

                        For j As Integer = 0 To ADODB_BA_Pers.Tabelle.Rows.Count - 1

                            ' A null value resets last to "", so the next non-null row's
                            ' GetRecordStatus call starts with an empty previous value.
                            If ADODB_BA_Pers.Tabelle.Rows(j).Item(ResourceStrings.LookupString(352430)) Is DBNull.Value Then
                                LE = DatabaseMaintenance.ReportSection.White
                                last = ""
                                Continue For
                            Else
                                lastValue = ADODB_BA_Pers.Tabelle.Rows(j).Item(ResourceStrings.LookupString(352430)).ToString
                            End If

                            LE = DatabaseMaintenance.GetRecordStatus(r.Item(ResourceStrings.LookupString(49557)).ToString, lastValue, last, letzterStatusKn, AppGlobals.SelectedTabNames.Personaleinsatz, ADODB_BA_Pers.Tabelle, ADODB_EmpfMDRs.Tabelle, Nothing, "")
                            ' Only a strictly higher value replaces e. For example, if Green,
                            ' Orange, Green come back and Orange has the higher value, e ends as
                            ' Orange.
                            If LE > e Then
                                e = LE
                                Letzt_Last = last
                            End If

                        Next j
                    End If

                    ' The highest status is written as text into the key 337148 column and as its
                    ' number into the status column.
                    Select Case e
                        Case DatabaseMaintenance.ReportSection.White
                            r(ResourceStrings.LookupString(337148)) = ResourceStrings.LookupString(171761)
                        Case DatabaseMaintenance.ReportSection.Green
                            r(ResourceStrings.LookupString(337148)) = ResourceStrings.LookupString(2308)
                        Case DatabaseMaintenance.ReportSection.Orange
                            r(ResourceStrings.LookupString(337148)) = ResourceStrings.LookupString(3710)
                        Case DatabaseMaintenance.ReportSection.Red
                            r(ResourceStrings.LookupString(337148)) = ResourceStrings.LookupString(2401)
                    End Select
                    r(ResourceStrings.LookupString(152219)) = CInt(e)

                Else

                    ' This path changes the row only when the per-row query returns exactly one
                    ' row. Any other count keeps White and empty text.
                    ADODB_BA_Pers.HoleDaten(ResourceStrings.LookupString(337123) & r(ResourceStrings.LookupString(49557)).ToString, True, False)

                    If ADODB_BA_Pers.AnzahlZeilen = 1 Then
                        ' A key 336929 value of one character or less gives White with no date. A
                        ' longer value triggers a second query for the row.
                        If ADODB_BA_Pers.Tabelle.Rows(0)(ResourceStrings.LookupString(336929)).ToString.Length > 1 Then

                            anr = ResourceStrings.LookupString(336939) & r(ResourceStrings.LookupString(49557)).ToString & ResourceStrings.LookupString(267806)
                            ADODB_BA_Pers.HoleDaten(anr, True, False)

                            ' The date goes through ToShortDateString, so the later CDate(akt)
                            ' holds no time, and a date equal to today counts as not in the
                            ' future. An empty or non-date value makes CDate throw into the outer
                            ' Catch.
                            akt = CDate(ADODB_BA_Pers.Tabelle.Rows(0)(ResourceStrings.LookupString(337321)).ToString).ToShortDateString
                            ' A first-row flag that matches the string for key 23764 gives Green
                            ' regardless of the date.
                            If ADODB_BA_Pers.Tabelle.Rows(0)(ResourceStrings.LookupString(337299)).ToString = ResourceStrings.LookupString(23764) Then
                                r(ResourceStrings.LookupString(152219)) = DatabaseMaintenance.ReportSection.Green
                            Else
                                ' With the flag not matching and a date after today: Red if a
                                ' second row exists whose flag also does not match, Green
                                ' otherwise. For example, a date of tomorrow with a single row
                                ' gives Green.
                                If CDate(akt) > Date.Today Then
                                    If ADODB_BA_Pers.AnzahlZeilen > 1 Then
                                        If ADODB_BA_Pers.Tabelle.Rows(1)(ResourceStrings.LookupString(337299)).ToString <> ResourceStrings.LookupString(23764) Then
                                            r(ResourceStrings.LookupString(152219)) = DatabaseMaintenance.ReportSection.Red
                                        Else
                                            r(ResourceStrings.LookupString(152219)) = DatabaseMaintenance.ReportSection.Green
                                        End If
                                    Else
                                        r(ResourceStrings.LookupString(152219)) = DatabaseMaintenance.ReportSection.Green
                                    End If
                                Else
                                    ' An unmatched flag with a date of today or earlier gives Red.
                                    r(ResourceStrings.LookupString(152219)) = DatabaseMaintenance.ReportSection.Red
                                End If
                            End If
                        Else
                            r(ResourceStrings.LookupString(152219)) = DatabaseMaintenance.ReportSection.White
                            akt = ""
                        End If

                        r(ResourceStrings.LookupString(15960)) = akt
                    End If
                End If
            Next r
            ' The grid is cleared only after all statuses are computed. A throw in the loop
            ' therefore reaches the Catch with the previous grid content still shown.
            DeploymentStatusGrid.DataSource = Nothing
            While DeploymentStatusGrid.Columns.Count > 0
                DeploymentStatusGrid.Columns.RemoveAt(0)
            End While

            ' The filter runs after status computation, so hidden rows were still queried. Delete
            ' sets rows to the Deleted state, which the bound default view does not show.
            If ActiveOnlyCheckBox.Checked = True Then
                For Each sp As DataRow In ADODB_Einsatz.Tabelle.Rows
                    If sp(ResourceStrings.LookupString(49628)).ToString <> ResourceStrings.LookupString(23764) Then
                        sp.Delete()
                    End If
                Next sp
            End If
            DeploymentStatusGrid.AutoSizeColumnsMode = Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
            ' Binding comes after the column additions and deletions, so the grid builds its
            ' columns from the final table.
            DeploymentStatusGrid.DataSource = ADODB_Einsatz.Tabelle

            For j As Integer = 0 To DeploymentStatusGrid.ColumnCount - 1
                DeploymentStatusGrid.Columns.Item(j).Visible = False
            Next j
            DeploymentStatusGrid.Columns.Item(ResourceStrings.LookupString(342198)).Visible = True
            DeploymentStatusGrid.Columns.Item(ResourceStrings.LookupString(337306)).Visible = True
            DeploymentStatusGrid.Columns.Item(ResourceStrings.LookupString(15960)).Visible = True
            DeploymentStatusGrid.Columns.Item(ResourceStrings.LookupString(342198)).HeaderText = ResourceStrings.LookupString(14166)
            DeploymentStatusGrid.Columns.Item(ResourceStrings.LookupString(342207)).HeaderText = ResourceStrings.LookupString(337292)
            DeploymentStatusGrid.Columns.Item(ResourceStrings.LookupString(15960)).HeaderText = ResourceStrings.LookupString(14162)
            Dim nc As New DataGridViewImageColumn
            DeploymentStatusGrid.Columns.Add(nc)
            nc.Name = ResourceStrings.LookupString(102165)
            DeploymentStatusGrid.Columns.Item(ResourceStrings.LookupString(102165)).Visible = True
            DeploymentStatusGrid.Columns.Item(ResourceStrings.LookupString(102165)).DisplayIndex = 0
            ' The fill weights are relative. A standard font larger than the small font gives the
            ' date column 33 in place of 25, for 55:25:33 against 55:25:25.
            DeploymentStatusGrid.Columns.Item(ResourceStrings.LookupString(342198)).FillWeight = 55
            DeploymentStatusGrid.Columns.Item(ResourceStrings.LookupString(342207)).FillWeight = 25
            If lorreVel.modShared.gFntStd.Size > lorreVel.modShared.gFntStdSmall.Size Then
                DeploymentStatusGrid.Columns.Item(ResourceStrings.LookupString(15960)).FillWeight = 33
            Else
                DeploymentStatusGrid.Columns.Item(ResourceStrings.LookupString(15960)).FillWeight = 25
            End If
            DeploymentStatusGrid.Columns.Item(ResourceStrings.LookupString(102165)).Width = 20
            ' The date column header follows the same CaseModePsa test that chose how the statuses
            ' were computed.
            If DatabaseUpdater.CaseModePsa = ResourceStrings.LookupString(23764) Then
                DeploymentStatusGrid.Columns.Item(ResourceStrings.LookupString(15960)).HeaderText = ResourceStrings.LookupString(337395)
            Else
                DeploymentStatusGrid.Columns.Item(ResourceStrings.LookupString(15960)).HeaderText = ResourceStrings.LookupString(337383)
            End If
            nc.ImageLayout = DataGridViewImageCellLayout.Normal
            nc.SortMode = DataGridViewColumnSortMode.Programmatic
            nc.DefaultCellStyle.NullValue = Nothing
            nc.HeaderText = ""

            Call ApplyStatusIcons(DeploymentStatusGrid)

            If _isLoading Then
                For i As Integer = 0 To DeploymentStatusGrid.Rows.Count - 1
                    DeploymentStatusGrid.Rows.Item(i).Selected = False
                Next
            Else
                ' If the remembered index no longer exists, for example row 5 after the filter
                ' leaves 3 rows, the exception is swallowed and nothing is reselected.
                Try
                    DeploymentStatusGrid.Rows.Item(ID_Selected).Selected = True
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Builds RosterGrid the same way LoadFirstStatusGrid builds DeploymentStatusGrid. It differs
    ''' in the CaseModeAm test, the Arbeitsmittel tab passed to GetRecordStatus, and the column
    ''' keys. The key 49221 column stays bound but hidden because SaveEquipmentAssignment reads it
    ''' from every row.
    ''' </summary>
    Private Sub LoadSecondStatusGrid()
        Try
            Dim ADODB_BA_Pers As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim akt As String = ""
            Dim ADODB_Einsatz As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim anr As String
            ' Starting at -1 means that outside loading with no selection, the later Rows.Item(-1)
            ' throws into the inner empty Catch, so nothing is selected.
            Dim ID_Selected As Integer = -1

            If Not _isLoading Then
                With RosterGrid
                    If .SelectedRows.Count <> 0 Then
                        ID_Selected = .SelectedRows.Item(0).Index
                    End If
                End With
            End If

            ' An empty ObjID appends -1 here too, so RosterGrid is always rebound when the method
            ' gets this far.
            anr = ResourceStrings.LookupString(337390)
            If ObjID <> vbNullString Then
                anr += ObjID
            Else
                anr += CStr(-1)
            End If

            ADODB_Einsatz.HoleDaten(anr, True, False)
            ADODB_Einsatz.Tabelle.Columns.Add(ResourceStrings.LookupString(152219), GetType(Int16))
            ADODB_Einsatz.Tabelle.Columns.Add(ResourceStrings.LookupString(15960), GetType(String))
            ' The per-row steps match LoadFirstStatusGrid: prefix on inactive rows, White and
            ' empty text by default, then one of the two status paths.
            For Each r As DataRow In ADODB_Einsatz.Tabelle.Rows

                If r(ResourceStrings.LookupString(49628)).ToString <> ResourceStrings.LookupString(23764) Then
                    r.Item(ResourceStrings.LookupString(77981)) = ResourceStrings.LookupString(152202) & r(ResourceStrings.LookupString(77981)).ToString
                End If

                r(ResourceStrings.LookupString(15960)) = ""

                r(ResourceStrings.LookupString(152219)) = DatabaseMaintenance.ReportSection.White

                ' The history branch is chosen by CaseModeAm, not CaseModePsa, so the two status
                ' grids can use different rules at the same time.
                If DatabaseUpdater.CaseModeAm = ResourceStrings.LookupString(23764) Then

                    Dim letzterDurchgangKn As Date = Nothing
                    Dim last As String = ""
                    Dim letzterStatusKn As String = ""

                    Dim ADODB_EmpfMDRs As New lorreVel.DBDaten(AppGlobals.FDB)
                    ' The history query is keyed on the row's key 49221 value, the same column
                    ' SaveEquipmentAssignment collects.
                    Dim sql As String = ResourceStrings.LookupString(337172) & r(ResourceStrings.LookupString(49221)).ToString
                    ADODB_EmpfMDRs.HoleDaten(ResourceStrings.LookupString(53492), True, False)

                    ADODB_BA_Pers.HoleDaten(sql, True, False)

                    Dim letzterDurchgang As Date = Nothing

                    Dim ak As Integer
                    ak = CInt(r(ResourceStrings.LookupString(49221)).ToString)
                    Dim LE As DatabaseMaintenance.ReportSection
                    Dim e As DatabaseMaintenance.ReportSection = DatabaseMaintenance.ReportSection.White
                    Dim Letzt_Last As String = ""

                    If ADODB_BA_Pers.Tabelle.Rows.Count = 0 Then
                        LE = DatabaseMaintenance.ReportSection.White
                    Else
                        Dim lastValue As String

                        ' Null values in the key 1092 column reset last and are skipped, as in the
                        ' first grid's loop.
                        For j As Integer = 0 To ADODB_BA_Pers.Tabelle.Rows.Count - 1

                            If ADODB_BA_Pers.Tabelle.Rows(j).Item(ResourceStrings.LookupString(1092)) Is DBNull.Value Then
                                LE = DatabaseMaintenance.ReportSection.White
                                last = ""
                                Continue For
                            Else
                                lastValue = ADODB_BA_Pers.Tabelle.Rows(j).Item(ResourceStrings.LookupString(1092)).ToString
                            End If

                            ' Each call passes Arbeitsmittel as the tab, the same tab
                            ' SaveEquipmentAssignment opens its dialog with.
                            LE = DatabaseMaintenance.GetRecordStatus(r.Item(ResourceStrings.LookupString(49221)).ToString, lastValue, last, letzterStatusKn, AppGlobals.SelectedTabNames.Arbeitsmittel, ADODB_BA_Pers.Tabelle, ADODB_EmpfMDRs.Tabelle, Nothing, "")
                            If LE > e Then
                                e = LE
                                Letzt_Last = last
                            End If

                        Next j
                    End If

                    Select Case e
                        Case DatabaseMaintenance.ReportSection.White
                            r(ResourceStrings.LookupString(337148)) = ResourceStrings.LookupString(171761)
                        Case DatabaseMaintenance.ReportSection.Green
                            r(ResourceStrings.LookupString(337148)) = ResourceStrings.LookupString(2308)
                        Case DatabaseMaintenance.ReportSection.Orange
                            r(ResourceStrings.LookupString(337148)) = ResourceStrings.LookupString(3710)
                        Case DatabaseMaintenance.ReportSection.Red
                            r(ResourceStrings.LookupString(337148)) = ResourceStrings.LookupString(2401)
                    End Select
                    ' CInt(e) is stored in the Int16 status column that ApplyStatusIcons reads.
                    r(ResourceStrings.LookupString(152219)) = CInt(e)

                Else

                    ' The fallback uses its own query keys, but the same single-row, flag and date
                    ' rule as the first grid.
                    ADODB_BA_Pers.HoleDaten(ResourceStrings.LookupString(338446) & r(ResourceStrings.LookupString(49221)).ToString, True, False)

                    If ADODB_BA_Pers.AnzahlZeilen = 1 Then
                        If ADODB_BA_Pers.Tabelle.Rows(0)(ResourceStrings.LookupString(336929)).ToString.Length > 1 Then

                            anr = ResourceStrings.LookupString(338509) & r(ResourceStrings.LookupString(49221)).ToString & ResourceStrings.LookupString(267806)
                            ADODB_BA_Pers.HoleDaten(anr, True, False)

                            akt = CDate(ADODB_BA_Pers.Tabelle.Rows(0)(ResourceStrings.LookupString(337321)).ToString).ToShortDateString
                            If ADODB_BA_Pers.Tabelle.Rows(0)(ResourceStrings.LookupString(337299)).ToString = ResourceStrings.LookupString(23764) Then
                                r(ResourceStrings.LookupString(152219)) = DatabaseMaintenance.ReportSection.Green
                            Else
                                If CDate(akt) > Date.Today Then
                                    If ADODB_BA_Pers.AnzahlZeilen > 1 Then
                                        If ADODB_BA_Pers.Tabelle.Rows(1)(ResourceStrings.LookupString(337299)).ToString <> ResourceStrings.LookupString(23764) Then
                                            r(ResourceStrings.LookupString(152219)) = DatabaseMaintenance.ReportSection.Red
                                        Else
                                            r(ResourceStrings.LookupString(152219)) = DatabaseMaintenance.ReportSection.Green
                                        End If
                                    Else
                                        r(ResourceStrings.LookupString(152219)) = DatabaseMaintenance.ReportSection.Green
                                    End If
                                Else
                                    r(ResourceStrings.LookupString(152219)) = DatabaseMaintenance.ReportSection.Red
                                End If
                            End If
                        Else
                            r(ResourceStrings.LookupString(152219)) = DatabaseMaintenance.ReportSection.White
                            akt = ""
                        End If

                        r(ResourceStrings.LookupString(15960)) = akt
                    End If
                End If
            Next r
            ' As in the first grid, the clearing waits until every status is computed.
            RosterGrid.DataSource = Nothing
            While RosterGrid.Columns.Count > 0
                RosterGrid.Columns.RemoveAt(0)
            End While

            ' The same key 49628 test that added the prefix decides which rows are dropped when
            ' ActiveOnlyCheckBox is checked.
            If ActiveOnlyCheckBox.Checked = True Then
                For Each sp As DataRow In ADODB_Einsatz.Tabelle.Rows
                    If sp(ResourceStrings.LookupString(49628)).ToString <> ResourceStrings.LookupString(23764) Then
                        sp.Delete()
                    End If
                Next sp
            End If
            RosterGrid.AutoSizeColumnsMode = Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
            ' Deleted rows stay in the table, so SaveEquipmentAssignment iterates only the rows
            ' the grid still shows.
            RosterGrid.DataSource = ADODB_Einsatz.Tabelle

            For j As Integer = 0 To RosterGrid.ColumnCount - 1
                RosterGrid.Columns.Item(j).Visible = False
            Next j
            ' Three columns are shown, and the key 49221 column stays hidden.
            RosterGrid.Columns.Item(ResourceStrings.LookupString(77981)).Visible = True
            RosterGrid.Columns.Item(ResourceStrings.LookupString(151831)).Visible = True
            RosterGrid.Columns.Item(ResourceStrings.LookupString(15960)).Visible = True

            RosterGrid.Columns.Item(ResourceStrings.LookupString(77981)).FillWeight = 55
            RosterGrid.Columns.Item(ResourceStrings.LookupString(151831)).FillWeight = 25
            ' The date column gets 31 here, not the first grid's 33, when the standard font is
            ' larger than the small font.
            If lorreVel.modShared.gFntStd.Size > lorreVel.modShared.gFntStdSmall.Size Then
                RosterGrid.Columns.Item(ResourceStrings.LookupString(15960)).FillWeight = 31
            Else
                RosterGrid.Columns.Item(ResourceStrings.LookupString(15960)).FillWeight = 25
            End If
            ' The header choice follows CaseModeAm to match the status path used above.
            If DatabaseUpdater.CaseModeAm = ResourceStrings.LookupString(23764) Then
                RosterGrid.Columns.Item(ResourceStrings.LookupString(15960)).HeaderText = ResourceStrings.LookupString(337395)
            Else
                RosterGrid.Columns.Item(ResourceStrings.LookupString(15960)).HeaderText = ResourceStrings.LookupString(337383)
            End If
            RosterGrid.Columns.Item(ResourceStrings.LookupString(325753)).HeaderText = ResourceStrings.LookupString(3309)
            RosterGrid.Columns.Item(ResourceStrings.LookupString(342161)).HeaderText = ResourceStrings.LookupString(337292)
            Dim nc As New DataGridViewImageColumn
            RosterGrid.Columns.Add(nc)
            nc.Name = ResourceStrings.LookupString(102165)
            RosterGrid.Columns.Item(ResourceStrings.LookupString(102165)).Visible = True
            nc.ImageLayout = DataGridViewImageCellLayout.Normal
            nc.SortMode = DataGridViewColumnSortMode.Programmatic
            nc.DefaultCellStyle.NullValue = Nothing
            nc.HeaderText = ""
            RosterGrid.Columns.Item(ResourceStrings.LookupString(102165)).DisplayIndex = 0
            RosterGrid.Columns.Item(ResourceStrings.LookupString(102165)).Width = 20

            ' Called after the status values and the icon column both exist, as in the other two
            ' loaders.
            Call ApplyStatusIcons(RosterGrid)

            ' During loading all rows are deselected, so no row looks selected right after the
            ' form opens.
            If _isLoading Then
                For i As Integer = 0 To RosterGrid.Rows.Count - 1
                    RosterGrid.Rows.Item(i).Selected = False
                Next
            Else
                ' The empty Catch covers both the -1 default and an index beyond a shortened list.
                Try
                    RosterGrid.Rows.Item(ID_Selected).Selected = True
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
            ' Any other failure goes to jvErr. The grid may then be left cleared or unbound,
            ' depending on how far the method got.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

#End Region

#End Region

End Class
