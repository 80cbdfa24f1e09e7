' Adds, removes and checks child rows beneath entries in the form's flex grid. LoadRowChildren
' inserts rows directly below a given row, taking their column 7 text either from in-memory tables
' or from database queries, and tags each one with a Clkeys whose Punktkey is -1. ApplyRowAction
' runs from SecondButton and reads the current row's Clkeys to choose a path: clear its children,
' delete a whole group through DeleteRowGroup and RenumberRows, or delete one row through
' ConfirmRemoveRow. It then moves the selection and refreshes the buttons. The edit handler keeps
' a child row's column 7 in edit mode while it is blank and commits column 6 through
' CommitCellValue.
Imports lorreVel
Imports Basisklassen
Imports C1.Win.C1FlexGrid

Partial Public Class InspectionLogForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Inserts child rows right after er and returns how many it inserted through gcnt. When
    ''' CalledbyKopie is set, texts are first gathered into checkliste and then inserted. Otherwise
    ''' rows are queried by the parent's Punktkey and inserted as they are read.
    ''' </summary>
    Private Sub LoadRowChildren(ByVal er As C1.Win.C1FlexGrid.Row, ByVal CalledbyKopie As Boolean, ByVal GefNr As String, ByRef gcnt As Integer)
        Dim erg() As DataRow
        Dim zbereich As CellRange
        Dim tmpnr As Integer
        Try
            Dim dr As DataRow
            Dim myscores As New List(Of String)
            Dim myrisk As String = ""
            Dim stuf As Integer = 1
            Dim gefbem As DBDaten
            Dim gefsz As DBDaten
            Dim checkliste As List(Of String)
            Dim aktrow As Integer
            Dim szkey As String
            Dim szarr() As String
            Dim src As String
            Dim str As String

            ' The two query objects use different connections: gefsz runs on FDB and gefbem on
            ' SecondaryConnection, so the row lookup and the per-row text lookup come from
            ' separate databases.
            gefsz = New DBDaten(AppGlobals.FDB)
            gefbem = New DBDaten(AppGlobals.SecondaryConnection)
            checkliste = New List(Of String)
            aktrow = er.Index
            ' gcnt is reset before any insert. If an exception stops the loop part way, gcnt still
            ' counts the rows that were already inserted.
            gcnt = 0

            If CalledbyKopie Then
                If ItemIds.Keys.Contains(GefNr) Then
                    tmpnr = ItemIds.Item(GefNr)
                    ' The numeric id chooses the source table. For example, 42 reads LocalRecords,
                    ' while 100007 reads DetailRecords with a different filter, sort and text
                    ' column.
                    If tmpnr < 100000 Then
                        erg = LocalRecords.Tabelle.Select(ResourceStrings.LookupString(59116) & tmpnr.ToString, ResourceStrings.LookupString(59097))
                        Dim maxls As Integer = erg.Count - 1
                        For ls As Integer = 0 To maxls
                            checkliste.Add(erg(ls).Item(ResourceStrings.LookupString(11740)).ToString)
                        Next
                    Else
                        erg = DetailRecords.Tabelle.Select(ResourceStrings.LookupString(59183) & tmpnr.ToString, ResourceStrings.LookupString(58941))
                        Dim maxls As Integer = erg.Count - 1
                        For ls As Integer = 0 To maxls
                            checkliste.Add(erg(ls).Item(ResourceStrings.LookupString(58912)).ToString)
                        Next
                    End If
                Else

                    If ItemNames.Keys.Contains(GefNr) Then
                        szkey = ItemNames.Item(GefNr)
                        ' The ItemNames value is split into parts. Parts 0 to 2 build the query,
                        ' part 2 is converted implicitly to an Integer id, and part 3 is used in
                        ' the detail path. Missing or non-numeric parts throw and end up in the
                        ' handler below.
                        szarr = Split(szkey, ResourceStrings.LookupString(22790))
                        tmpnr = szarr(2)
                        If tmpnr < 100000 Then
                            src = ResourceStrings.LookupString(58900) & SigeplanID & ResourceStrings.LookupString(58985) & szarr(0) & ResourceStrings.LookupString(58971) & szarr(1) & ResourceStrings.LookupString(58957) & szarr(2) & ResourceStrings.LookupString(59327)
                            gefsz.HoleDaten(src, True, False)
                            For Each dr In gefsz.Tabelle.Rows
                                ' For each row found, a second query keyed by that row's first
                                ' column is run. Only the first cell of its first row is used, so
                                ' an empty result throws and ends the collection.
                                gefbem.HoleDaten(ResourceStrings.LookupString(59285) & dr(0).ToString, True, False)
                                str = gefbem.Tabelle.Rows(0)(0)
                                checkliste.Add(str)
                            Next
                        Else
                            ' A detail record is kept only if its own query on FDB, built from
                            ' szarr(3) and one of its columns, returns at least one row.
                            erg = DetailRecords.Tabelle.Select(ResourceStrings.LookupString(59080) & tmpnr.ToString, ResourceStrings.LookupString(58941))
                            Dim maxls As Integer = erg.Count - 1
                            For ls As Integer = 0 To maxls
                                Dim objS As New DBDaten(AppGlobals.FDB)
                                Dim dbn As String = ResourceStrings.LookupString(59362) & szarr(3) & ResourceStrings.LookupString(59337) & erg(ls).Item(ResourceStrings.LookupString(59192)).ToString
                                objS.HoleDaten(dbn, True, False)
                                If objS.AnzahlZeilen <> 0 Then
                                    checkliste.Add(erg(ls).Item(ResourceStrings.LookupString(58912)).ToString)
                                End If

                            Next
                        End If

                    Else
                        ' A GefNr found in neither dictionary falls back to LocalRecords filtered
                        ' with the id -1.
                        tmpnr = -1
                        erg = LocalRecords.Tabelle.Select(ResourceStrings.LookupString(59116) & tmpnr.ToString, ResourceStrings.LookupString(59097))
                        Dim maxls As Integer = erg.Count - 1
                        For ls As Integer = 0 To maxls
                            checkliste.Add(erg(ls).Item(ResourceStrings.LookupString(11740)).ToString)
                        Next
                    End If
                End If

                If checkliste.Count > 0 Then
                    Dim maxk As Integer = checkliste.Count - 1
                    For itz As Integer = 0 To maxk
                        gcnt = gcnt + 1
                        aktrow = aktrow + 1
                        ' aktrow grows by one for each insert, so the children appear directly
                        ' under er in checkliste order and push the following rows down.
                        Dim zneu As Row = Me.DataGrid.Rows.Insert(aktrow)
                        zneu.IsNode = True
                        zneu.Node.Level = 1
                        zneu.IsNode = False
                        str = checkliste(itz).ToString

                        zneu.Item(7) = str

                        ' Columns 0, 1, 2, 5 and 6 share one style, columns 3 and 4 another, and
                        ' column 7 has its own.
                        DataGrid.SetCellStyle(zneu.Index, 5, DataGrid.Styles(ResourceStrings.LookupString(65158)))

                        DataGrid.SetCellStyle(zneu.Index, 1, DataGrid.Styles(ResourceStrings.LookupString(65158)))
                        DataGrid.SetCellStyle(zneu.Index, 6, DataGrid.Styles(ResourceStrings.LookupString(65158)))
                        DataGrid.SetCellStyle(zneu.Index, 2, DataGrid.Styles(ResourceStrings.LookupString(65158)))
                        DataGrid.SetCellStyle(zneu.Index, 0, DataGrid.Styles(ResourceStrings.LookupString(65158)))
                        DataGrid.SetCellStyle(zneu.Index, 7, DataGrid.Styles(ResourceStrings.LookupString(59156)))

                        DataGrid.SetCellStyle(zneu.Index, 3, DataGrid.Styles(ResourceStrings.LookupString(65244)))
                        DataGrid.SetCellStyle(zneu.Index, 4, DataGrid.Styles(ResourceStrings.LookupString(65244)))
                        ' Punktkey -1 is the marker that ApplyRowAction, DeleteRowGroup and the
                        ' edit handler test to recognise a child row. MitGefInhalt False keeps the
                        ' row from being treated as a parent's content row.
                        Dim adrk As New Clkeys
                        adrk.Punktkey = -1
                        adrk.Masskey = 1

                        adrk.MitGefInhalt = False
                        zneu.UserData = adrk

                    Next
                End If
            Else
                Dim art As New DBDaten(AppGlobals.FDB)
                ' The parent's Punktkey is the query key. er.UserData must hold a Clkeys,
                ' otherwise DirectCast throws and the error is reported below.
                tmpnr = DirectCast(er.UserData, Clkeys).Punktkey

                art.HoleDaten(ResourceStrings.LookupString(59167) & tmpnr & ResourceStrings.LookupString(59242), True, False)
                For Each mr As DataRow In art.Tabelle.Rows


                    gcnt = gcnt + 1
                    aktrow = aktrow + 1

                    Dim zneu As Row = Me.DataGrid.Rows.Insert(aktrow)

                    zneu.IsNode = False


                    ' The text comes from a named column of each result row. Column 7 gets a
                    ' different style here than in the copy path.
                    zneu.Item(7) = mr(ResourceStrings.LookupString(65425)).ToString


                    DataGrid.SetCellStyle(zneu.Index, 5, DataGrid.Styles(ResourceStrings.LookupString(65158)))

                    DataGrid.SetCellStyle(zneu.Index, 1, DataGrid.Styles(ResourceStrings.LookupString(65158)))
                    DataGrid.SetCellStyle(zneu.Index, 6, DataGrid.Styles(ResourceStrings.LookupString(65158)))
                    DataGrid.SetCellStyle(zneu.Index, 2, DataGrid.Styles(ResourceStrings.LookupString(65158)))
                    DataGrid.SetCellStyle(zneu.Index, 0, DataGrid.Styles(ResourceStrings.LookupString(65158)))
                    DataGrid.SetCellStyle(zneu.Index, 7, DataGrid.Styles(ResourceStrings.LookupString(57412)))

                    DataGrid.SetCellStyle(zneu.Index, 3, DataGrid.Styles(ResourceStrings.LookupString(65244)))
                    DataGrid.SetCellStyle(zneu.Index, 4, DataGrid.Styles(ResourceStrings.LookupString(65244)))
                    Dim adrk As New Clkeys
                    adrk.Punktkey = -1
                    adrk.Masskey = 1
                    adrk.MitGefInhalt = False
                    zneu.UserData = adrk


                Next
            End If

        Catch ex As Exception
            ' Rows inserted before the error stay in the grid.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    Private Sub OnRowStateRequested(ByVal e As Object, ByVal g As EventArgs) Handles SecondButton.Click
        ApplyRowAction()
    End Sub

    ''' <summary>
    ''' Acts on the current row in one of three ways. A parent with MitGefInhalt has its children
    ''' cleared, but only when the cursor is in column 6 or later. Any other row with a positive
    ''' Punktkey has its whole group deleted and the rows renumbered. A child row, or one with
    ''' Punktkey 0 or less, is deleted alone unless TryBeginEdit reports that it must be edited
    ''' first.
    ''' </summary>
    Private Sub ApplyRowAction()
        Dim proofch As Boolean
        Try
            Dim tb As New DBDaten(AppGlobals.FDB)
            Me._isBusy = True
            ' s keeps the original row index so the selection can be placed after rows are
            ' removed.
            Dim s As Integer = DataGrid.Row
            If DataGrid.Row > -1 Then
                Dim iro As Row = DataGrid.Rows(s)
                If DirectCast(iro.UserData, Clkeys).Punktkey > 0 Then
                    If DirectCast(iro.UserData, Clkeys).MitGefInhalt Then
                        Dim b As Boolean = False

                        ' b becomes true when the next row is a child (Punktkey -1), meaning there
                        ' is content to discard. Only then is the user asked, and answering No
                        ' cancels the action.
                        If DataGrid.Rows.Count > iro.Index + 1 Then
                            If DirectCast(DataGrid.Rows(iro.Index + 1).UserData, Clkeys).Punktkey = -1 Then b = True
                        End If
                        If DataGrid.Col < 6 Then Exit Sub
                        If b Then
                            If MsgBox(ResourceStrings.LookupString(59205), MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, ResourceStrings.LookupString(15481)) = MsgBoxResult.No Then Exit Sub

                        End If
                        ' After the children are removed, column 6 of the parent is set to a fixed
                        ' resource text.
                        RemoveNewRows(DataGrid.Rows(DataGrid.Row))

                        iro.Item(6) = ResourceStrings.LookupString(57723)
                        proofch = True
                    Else

                        proofch = DeleteRowGroup()
                        ' Renumbering runs only when the group was actually deleted, since
                        ' DeleteRowGroup returns False when the user declines.
                        If proofch Then RenumberRows()
                    End If
                Else
                    ' When the row can enter editing, the user is told to fill it in and nothing
                    ' is deleted.
                    If TryBeginEdit(DataGrid.Row, False) Then
                        DataGrid.Focus()
                        MsgBox(ResourceStrings.LookupString(58617), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                        Exit Sub
                    End If
                    proofch = ConfirmRemoveRow()
                End If
            End If
            If proofch Then
                If DataGrid.Rows.Count > 1 Then
                    If s - 1 < DataGrid.Rows.Count Then
                        ' The cursor steps back one row only when s is at least 2 and the row now
                        ' current is an ordinary parent. For example, with s = 5 the cursor moves
                        ' to row 4.
                        If s - 1 > 0 Then
                            If Not DirectCast(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).MitGefInhalt Then
                                If Not DirectCast(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).Punktkey < 0 Then
                                    DataGrid.Row = s - 1

                                End If
                            End If
                        End If

                        DataGrid.RowSel = DataGrid.Row

                    Else
                        ' When s - 1 is past the end, for example s = 5 with 3 rows left, the
                        ' cursor goes to cell (1, 1).
                        DataGrid.Row = 1
                        DataGrid.Col = 1
                        DataGrid.RowSel = 1
                        DataGrid.ColSel = 1
                    End If
                Else
                    ' Only the fixed row remains, so these buttons have nothing to act on.
                    FourthButton.Enabled = False
                    SecondButton.Enabled = False

                End If
                ' After any removal the stored click cell is cleared, styles are reapplied and the
                ' busy flag is released.
                LastClickCell.X = 0
                LastClickCell.Y = 0
                ApplyRowStyles()
                FirstButton.Enabled = True
                _isBusy = False

            End If
            ' ReportButton depends only on whether data rows remain, so this runs even when
            ' nothing was removed.
            If DataGrid.Rows.Count > 1 Then
                ReportButton.Enabled = True
            Else
                ReportButton.Enabled = False
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub
    ''' <summary>
    ''' Numbers every row that has Punktkey &gt; 0 and Koordspalte set, counting from 1 in grid
    ''' order and adding a fixed suffix in column 0. Row 0 is skipped. Each data row must carry a
    ''' Clkeys, because all of them are cast.
    ''' </summary>
    Private Sub RenumberRows()
        Try

            Dim nu As Integer = 0
            For i As Integer = 1 To DataGrid.Rows.Count - 1
                If DirectCast(DataGrid.Rows(i).UserData, Clkeys).Punktkey > 0 And DirectCast(DataGrid.Rows(i).UserData, Clkeys).Koordspalte Then
                    nu = nu + 1
                    DataGrid.Rows(i).Item(0) = CStr(nu) & ResourceStrings.LookupString(22237)
                End If
            Next

            Exit Sub

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the user confirms and the current row is removed, which also clears
    ''' _pendingEditRow. Answering No jumps to the label and returns False, and so does any
    ''' exception.
    ''' </summary>
    Private Function ConfirmRemoveRow() As Boolean
        Try
            Dim abb As Boolean = (MsgBox(ResourceStrings.LookupString(58385), MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, ResourceStrings.LookupString(15481)) = MsgBoxResult.Yes)
            Select Case abb
                Case True
                    DataGrid.Rows.Remove(DataGrid.Row)
                Case Else
                    GoTo letzte
            End Select
            _pendingEditRow = 0
            Return True
letzte:
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Removes a parent's whole group from the grid and then runs an SQL command keyed by its
    ''' Punktkey. If the current row is the MitGefInhalt row, the row above it becomes the anchor.
    ''' </summary>
    Private Function DeleteRowGroup() As Boolean
        Try
            Dim goodi As Integer = DataGrid.Row
            If DataGrid.Rows(goodi).UserData Is Nothing = True Then
                Return False
            End If

            ' The user must confirm before anything changes. Answering No returns False, so the
            ' caller skips renumbering.
            If MsgBox(ResourceStrings.LookupString(58381), MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, ResourceStrings.LookupString(15481)) = MsgBoxResult.No Then Return False
            If DirectCast(DataGrid.Rows(goodi).UserData, Clkeys).MitGefInhalt = True Then
                goodi = goodi - 1
            End If
            Dim punktkey As Integer = DirectCast(DataGrid.Rows(goodi).UserData, Clkeys).Punktkey
            ' A child row as anchor (Punktkey -1) stops the deletion without removing anything.
            If punktkey < 0 Then Return False

            Dim zlst As Integer = 0
            Dim lst As New List(Of Integer)
            ' With Koordspalte the group is the anchor plus the row after it, and the scan starts
            ' one row later. Otherwise it is the row before plus the anchor. For example, anchor 4
            ' with Koordspalte gives {5, 4}, and the scan starts at 6.
            If DirectCast(DataGrid.Rows(goodi).UserData, Clkeys).Koordspalte Then
                lst.Add(goodi + 1)
                lst.Add(goodi)
                zlst = 1
            Else
                lst.Add(goodi - 1)
                lst.Add(goodi)
            End If

            ' The scan collects the following child or MitGefInhalt rows and stops at the first
            ' ordinary row. For example, if rows 6 and 7 are children and row 8 is not, the list
            ' becomes {4, 5, 6, 7}.
            For i1 As Integer = goodi + 1 + zlst To DataGrid.Rows.Count - 1
                If DirectCast(DataGrid.Rows(i1).UserData, Clkeys).Punktkey < 0 Or DirectCast(DataGrid.Rows(i1).UserData, Clkeys).MitGefInhalt Then
                    lst.Add(i1)
                Else
                    Exit For
                End If

            Next
            ' The list is sorted so the loop can remove from the highest index down. Earlier
            ' indices then stay valid while later rows disappear.
            lst.Sort()
            If lst.Count > 0 Then
                Dim hilfmw As Integer = lst.Count - 1
                For irc As Integer = hilfmw To 0 Step -1
                    DataGrid.Rows.Remove(lst(irc))
                Next
            End If
            ' The command is built from a resource string plus punktkey and runs only after the
            ' grid rows are gone.
            _detailData.pfcSqlCmd(ResourceStrings.LookupString(58478) & punktkey, False)

            Return True
        Catch ex As Exception
            DeleteRowGroup = True
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    ''' <summary>
    ''' Handles DataGrid.AfterEdit. While EntryTextBox is shown, every edit is cancelled. A child
    ''' row's column 7 may not be left blank: the first blank edit records the row, shows a message
    ''' and reopens the editor, and later blank edits just reopen it. Column 6 is committed through
    ''' CommitCellValue.
    ''' </summary>
    Private Sub OnBeforeEdit(ByVal e As Object, ByVal g As C1.Win.C1FlexGrid.RowColEventArgs) Handles DataGrid.AfterEdit
        Try

            If EntryTextBox.Visible Then
                g.Cancel = True
                Exit Sub
            End If
            If g.Col = 7 And DirectCast(DataGrid.Rows(g.Row).UserData, Clkeys).Punktkey < 0 Then
                ' _pendingEditRow = 0 means the message has not yet been shown for this blank
                ' edit. A non-zero value suppresses repeat messages until text is entered.
                If DataGrid.Rows(g.Row)(g.Col).ToString.Trim = "" And _pendingEditRow = 0 Then
                    _pendingEditRow = DataGrid.Row
                    MsgBox(ResourceStrings.LookupString(58617), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    DataGrid.Focus()
                    DataGrid.Col = 7
                    DataGrid.ColSel = DataGrid.Col
                    DataGrid.Row = g.Row
                    DataGrid.RowSel = g.Row
                    g.Cancel = True
                    DataGrid.StartEditing()

                    Exit Sub
                End If
                ' Text made only of blanks counts as empty and restarts editing.
                If DataGrid.Rows(g.Row)(g.Col).ToString.Trim.Length > 0 Then
                    DataGrid.Col = 7
                    _pendingEditRow = 0
                End If
                If DataGrid.Rows(g.Row)(g.Col).ToString.Trim = "" Then
                    g.Cancel = True
                    DataGrid.StartEditing()
                    Exit Sub

                End If

            End If
            ' Column 6 is committed only when _editCommitted is not set and the edit is not being
            ' escaped.
            If g.Col = 6 And Not _editCommitted And Not IsEscaping Then
                CommitCellValue(g.Row, g.Col, DataGrid.Rows(DataGrid.Row)(6).ToString)


            End If
            ' The flag is cleared on every pass so the next column 6 edit is committed again.
            _editCommitted = False
            g.Cancel = True

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    End Class
