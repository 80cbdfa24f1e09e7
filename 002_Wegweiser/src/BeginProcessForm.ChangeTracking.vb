' Assembles display text from database lookups and defines the report data structure. It also
' turns grid and menu actions into edits on the backing tables, and tracks whether the form's data
' has changed. _mode picks the grid column and the backing table: in VsETPL that is _dbBeginn,
' keyed by two values from the row's DataRow. VsEx and VsExI use AssignmentData, and other modes
' use _documentData, both keyed by an Integer kept in Row.UserData. While _isInitializing is True,
' no change flags are set. _hasPendingChanges set by the edit handlers makes OnFormClosing call
' LogSession.
Imports C1.Win.C1FlexGrid
Imports lorreVel
Imports Gefährdungsbeurteilungen

Partial Public Class BeginProcessForm
    Inherits frmParGrand

    ''' <summary>
    ''' Die Funktion berechnet die Bemerkung.
    ''' </summary>
    ''' <param name="pV_Id">Der Id des Verteilers</param>
    ''' <param name="pBpr">BelBpr</param>
    ''' <param name="pSchemaId">Schema-Id</param>
    ''' <returns></returns>
    Private Function BuildAddressText(ByVal pV_Id As Integer, ByVal pBpr As Integer, ByVal pSchemaId As Integer) As String
        Dim isStatus As Boolean
        Dim isTyp As Boolean
        ' The result accumulates here across both area passes. If an exception is caught part way,
        ' the Catch reports it and the text built so far is still returned.
        Dim retWert As String = ""
        Dim rgwText As String = ""
        Try
            Dim tmp As String
            Dim drTmp_next As DataRow
            Dim tmpDB As New DBDaten(AppGlobals.FDB)

            'B-Bereich
            tmpDB.HoleDaten(ResourceStrings.LookupString(39973) + pV_Id.ToString, True, False)
            ' One instance serves every per-room lookup in both passes, each call passing a new
            ' query string built from the current row.
            Dim crmTmp As New DBDaten(AppGlobals.SecondaryConnection)
            For Each drTmp As DataRow In tmpDB.Tabelle.Rows
                crmTmp.HoleDaten(ResourceStrings.LookupString(40388) + drTmp.Item(ResourceStrings.LookupString(40063)).ToString, True, False)
                If crmTmp.AnzahlZeilen > 0 Then
                    drTmp_next = crmTmp.Tabelle.Rows(0)
                    ' The flag column 40220 decides whether prefix 40056 is put before the name. A
                    ' DBNull there makes CBool throw, which ends the method through the Catch.
                    If Not CBool(drTmp_next.Item(ResourceStrings.LookupString(40220))) Then
                        tmp = drTmp_next.Item(ResourceStrings.LookupString(40212)).ToString
                    Else
                        tmp = ResourceStrings.LookupString(40056) + drTmp_next.Item(ResourceStrings.LookupString(40212)).ToString
                    End If

                    ' The schema check runs only for pBpr below 100000. For example, pBpr 99999 is
                    ' checked, while 100000 and above skip straight to joining.
                    If pBpr < 100000 Then
                        Dim ts2 As New DBDaten(AppGlobals.SecondaryConnection)
                        ts2.HoleDaten(ResourceStrings.LookupString(40216) + CStr(pSchemaId) + ResourceStrings.LookupString(221828) + drTmp.Item(ResourceStrings.LookupString(40063)).ToString, True, False)
                        If ts2.AnzahlZeilen = 0 Then 'Pflichtmangel Raum-Arbeitsgeraet nicht vorhanden
                            tmp = ResourceStrings.LookupString(40274) + tmp
                        End If
                    End If
                    ' Entries are joined with separator 10201 and the first has no leading
                    ' separator, so rooms X and Y give X, separator, Y.
                    If retWert = "" Then
                        retWert = tmp
                    Else
                        retWert = retWert + ResourceStrings.LookupString(10201) + tmp
                    End If
                End If
            Next

            'A-Bereich
            Dim tmpDB2 As New DBDaten(AppGlobals.FDB)
            ' A-area rows are read for the same pV_Id.
            tmpDB2.HoleDaten(ResourceStrings.LookupString(33496) + pV_Id.ToString, True, False)
            ' The join text 65247 is added only when A rows exist and B-area text is already
            ' present. It is added even if none of the A lookups below finds a match.
            If tmpDB2.AnzahlZeilen > 0 And Not retWert.Equals("") Then
                retWert = retWert + ResourceStrings.LookupString(65247)
            End If

            Dim tmpDB3 As New DBDaten(AppGlobals.SecondaryConnection)
            Dim tmp1 As String
            ' Unlike the B loop, every A entry is followed by separator 10201, and flagged entries
            ' get prefix 40274 instead of 40056.
            For Each dry As DataRow In tmpDB2.Tabelle.Rows
                tmpDB3.HoleDaten(ResourceStrings.LookupString(221939) + dry.Item(ResourceStrings.LookupString(33315)).ToString, True, False)
                If tmpDB3.AnzahlZeilen > 0 Then
                    tmp1 = tmpDB3.Tabelle.Rows(0).Item(ResourceStrings.LookupString(174649)).ToString
                    If CBool(tmpDB3.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40220))) Then
                        retWert = retWert + ResourceStrings.LookupString(40274) + tmp1 + ResourceStrings.LookupString(10201)
                    Else
                        retWert = retWert + tmp1 + ResourceStrings.LookupString(10201)
                    End If
                End If
            Next
            If tmpDB2.AnzahlZeilen > 0 And retWert.Length > 2 Then
                retWert = retWert.Substring(0, retWert.Length - 2)
            End If

            ' The same B-area rooms are read again, so the pBpr-dependent text below is
            ' appended once, for the first room that has a match in the secondary lookup.
            tmpDB.HoleDaten(ResourceStrings.LookupString(39973) + pV_Id.ToString, True, False)
            For Each drTmp2 As DataRow In tmpDB.Tabelle.Rows
                crmTmp.HoleDaten(ResourceStrings.LookupString(40388) + drTmp2.Item(ResourceStrings.LookupString(40063)).ToString, True, False)
                If crmTmp.AnzahlZeilen > 0 Then
                    drTmp_next = crmTmp.Tabelle.Rows(0)
                    If Not CBool(drTmp_next.Item(ResourceStrings.LookupString(40220))) Then
                        tmp = drTmp_next.Item(ResourceStrings.LookupString(40212)).ToString
                    Else
                        tmp = ResourceStrings.LookupString(40056) + drTmp_next.Item(ResourceStrings.LookupString(40212)).ToString
                    End If

                    If pBpr > 100000 Then
                        Dim tsg1 As New DBDaten(AppGlobals.FDB)
                        ' Each row returned for pBpr supplies an id in column 40357, which is
                        ' turned into text by HoleRgwTextStatusTyp.
                        tsg1.HoleDaten(ResourceStrings.LookupString(95339) + pBpr.ToString, True, False)
                        For Each dre1 As DataRow In tsg1.Tabelle.Rows
                            ' CInt throws on a non-numeric id, which ends the method with the text
                            ' built so far.
                            clsIpv.HoleRgwTextStatusTyp(AppGlobals.SecondaryConnection, CInt(dre1.Item(ResourceStrings.LookupString(40357)).ToString), rgwText, isStatus, isTyp, False, False)
                            ' Each looked-up text is followed by separator 221902.
                            retWert = retWert + rgwText + ResourceStrings.LookupString(221902)
                        Next
                        ' After the loop, the last two characters are cut, but only when tsg1
                        ' returned rows.
                        If tsg1.AnzahlZeilen > 0 And retWert.Length > 2 Then
                            retWert = retWert.Substring(0, retWert.Length - 2)
                        End If

                        Dim Ts1 As New DBDaten(AppGlobals.FDB)
                        Ts1.HoleDaten(ResourceStrings.LookupString(95668) + pBpr.ToString, True, False)
                        ' Ts1 is used only to test whether rows exist. With rows and non-empty
                        ' text, join text 65247 is appended first.
                        If Ts1.AnzahlZeilen > 0 And Not retWert.Equals("") Then
                            retWert += ResourceStrings.LookupString(65247)
                        End If
                        ' Exit For makes text 221750 appear once, however many rows Ts1 holds.
                        For Each dr2 As DataRow In Ts1.Tabelle.Rows
                            retWert += ResourceStrings.LookupString(221750)
                            Exit For
                        Next

                        ' With Ts1 rows present, the last two characters of the just-appended
                        ' 221750 text are then cut off.
                        If Ts1.AnzahlZeilen > 0 And retWert.Length > 2 Then
                            retWert = retWert.Substring(0, retWert.Length - 2)
                        End If
                    Else
                        ' Same structure as the branch above, but the row texts come straight from
                        ' column 221699 on the secondary connection.
                        Dim Ts As New DBDaten(AppGlobals.SecondaryConnection)
                        Ts.HoleDaten(ResourceStrings.LookupString(221755) + pBpr.ToString, True, False)
                        For Each dr1 As DataRow In Ts.Tabelle.Rows
                            retWert = retWert + dr1.Item(ResourceStrings.LookupString(221699)).ToString + ResourceStrings.LookupString(221902)
                        Next
                        If Ts.AnzahlZeilen > 0 And retWert.Length > 2 Then
                            retWert = retWert.Substring(0, retWert.Length - 2)
                        End If

                        Dim Ts1 As New DBDaten(AppGlobals.SecondaryConnection)
                        Ts1.HoleDaten(ResourceStrings.LookupString(221696) + pBpr.ToString, True, False)
                        If Ts1.AnzahlZeilen > 0 And Not retWert.Equals("") Then
                            retWert += ResourceStrings.LookupString(65247)
                        End If
                        For Each dr2 As DataRow In Ts1.Tabelle.Rows
                            retWert += ResourceStrings.LookupString(221750)
                            Exit For
                        Next

                        If Ts1.AnzahlZeilen > 0 And retWert.Length > 2 Then
                            retWert = retWert.Substring(0, retWert.Length - 2)
                        End If
                    End If
                    Exit For

                End If
            Next
        Catch ex As Exception
            ' Errors are reported through clsJvErr.jvErr and not rethrown, so the caller always
            ' receives a string.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return retWert
    End Function

    ''' <summary>
    ''' Builds empty, typed DataTables and a DataSet relation, and hands them with a title list to
    ''' the report designer. No rows are added, so the designer receives structure only.
    ''' </summary>
    Private Sub CreateReport(ByVal sender As Object, ByVal e As EventArgs) Handles CreateReportItem.Click
        Dim strTitel As New List(Of String) 'Titel Listfeld
        Try
            Dim myRep As clsBerichteKreieren
            Dim ts As New List(Of DataTable)

            ' Report definition and user document path come from GefGlobales.
            myRep = New clsBerichteKreieren(GefGlobales.gRepDef, GefGlobales.gUserDocpath)

            strTitel.Add(ResourceStrings.LookupString(15947))
            strTitel.Add(ResourceStrings.LookupString(16309))
            strTitel.Add(ResourceStrings.LookupString(15608))
            strTitel.Add(ResourceStrings.LookupString(16319))
            strTitel.Add(ResourceStrings.LookupString(16294))
            strTitel.Add(ResourceStrings.LookupString(229049))
            strTitel.Add(ResourceStrings.LookupString(43860))
            strTitel.Add(ResourceStrings.LookupString(59804))
            strTitel.Add(ResourceStrings.LookupString(2076))
            strTitel.Add(ResourceStrings.LookupString(59800))
            strTitel.Add(ResourceStrings.LookupString(228481))

            ' Each column type is resolved by Type.GetType from a type-name string, and the same
            ' two type strings are reused throughout.
            Dim ts1 As New DataTable(ResourceStrings.LookupString(229020))

            ts1.Columns.Add(ResourceStrings.LookupString(45848), Type.GetType(ResourceStrings.LookupString(16149)))
            ts1.Columns.Add(ResourceStrings.LookupString(228492), Type.GetType(ResourceStrings.LookupString(61024)))
            ts1.Columns.Add(ResourceStrings.LookupString(45336), Type.GetType(ResourceStrings.LookupString(16149)))
            ts1.Columns.Add(ResourceStrings.LookupString(228997), Type.GetType(ResourceStrings.LookupString(61024)))
            ts1.Columns.Add(ResourceStrings.LookupString(228595), Type.GetType(ResourceStrings.LookupString(16149)))
            ts1.Columns.Add(ResourceStrings.LookupString(228582), Type.GetType(ResourceStrings.LookupString(61024)))
            ts1.Columns.Add(ResourceStrings.LookupString(228920), Type.GetType(ResourceStrings.LookupString(61024)))

            ts.Add(ts1)

            Dim ts3 As New DataTable(ResourceStrings.LookupString(228906))

            ts3.Columns.Add(ResourceStrings.LookupString(11740), Type.GetType(ResourceStrings.LookupString(16149)))
            ts3.Columns.Add(ResourceStrings.LookupString(36754), Type.GetType(ResourceStrings.LookupString(16149)))
            ts3.Columns.Add(ResourceStrings.LookupString(228895), Type.GetType(ResourceStrings.LookupString(16149)))
            ts3.Columns.Add(ResourceStrings.LookupString(36749), Type.GetType(ResourceStrings.LookupString(16149)))
            ts3.Columns.Add(ResourceStrings.LookupString(65258), Type.GetType(ResourceStrings.LookupString(16149)))
            ts3.Columns.Add(ResourceStrings.LookupString(228869), Type.GetType(ResourceStrings.LookupString(16149)))
            ts3.Columns.Add(ResourceStrings.LookupString(43516), Type.GetType(ResourceStrings.LookupString(16149)))
            ts3.Columns.Add(ResourceStrings.LookupString(65165), Type.GetType(ResourceStrings.LookupString(16149)))
            ts3.Columns.Add(ResourceStrings.LookupString(2688), Type.GetType(ResourceStrings.LookupString(16149)))
            ts3.Columns.Add(ResourceStrings.LookupString(228963), Type.GetType(ResourceStrings.LookupString(61024)))

            ts.Add(ts3)

            Dim ts6 As New DataTable(ResourceStrings.LookupString(65165))

            ts6.Columns.Add(ResourceStrings.LookupString(59705), Type.GetType(ResourceStrings.LookupString(16149)))
            ts6.Columns.Add(ResourceStrings.LookupString(60947), Type.GetType(ResourceStrings.LookupString(16149)))
            ts6.Columns.Add(ResourceStrings.LookupString(59662), Type.GetType(ResourceStrings.LookupString(16149)))
            ts6.Columns.Add(ResourceStrings.LookupString(60953), Type.GetType(ResourceStrings.LookupString(16149)))
            ts6.Columns.Add(ResourceStrings.LookupString(60943), Type.GetType(ResourceStrings.LookupString(16149)))
            ts6.Columns.Add(ResourceStrings.LookupString(60937), Type.GetType(ResourceStrings.LookupString(16149)))

            ' The twelfth title is added after ts6 is defined and before ts4.
            strTitel.Add(ResourceStrings.LookupString(61176))

            ' ts4 reuses the first four column names of ts6.
            Dim ts4 As New DataTable(ResourceStrings.LookupString(61055))

            ts4.Columns.Add(ResourceStrings.LookupString(59705), Type.GetType(ResourceStrings.LookupString(16149)))
            ts4.Columns.Add(ResourceStrings.LookupString(60947), Type.GetType(ResourceStrings.LookupString(16149)))
            ts4.Columns.Add(ResourceStrings.LookupString(59662), Type.GetType(ResourceStrings.LookupString(16149)))
            ts4.Columns.Add(ResourceStrings.LookupString(60953), Type.GetType(ResourceStrings.LookupString(16149)))

            ' All four tables go into one DataSet so the relation below can link them.
            Dim ts5 As New DataSet 'Hierarchische Verwendung der Datentabellen
            ts5.Tables.Add(ts1)
            ts5.Tables.Add(ts3)
            ts5.Tables.Add(ts6)
            ts5.Tables.Add(ts4)

            ' The relation makes ts1 the parent and ts3 the child. Column 228582 of ts1 is matched
            ' with column 227512 of ts3.
            ts5.Relations.Add(ResourceStrings.LookupString(61165), ts1.Columns(ResourceStrings.LookupString(228582)), ts3.Columns(ResourceStrings.LookupString(227512)))

            ' The designer receives the DataSet, the title list and GefGlobales.gStrMisc.
            myRep.DesignMitDataset(ts5, strTitel, GefGlobales.gStrMisc)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Runs whenever the grid opens an editor for a cell.
    ''' </summary>
    Private Sub LimitEditorLength(ByVal sender As Object, ByVal e As RowColEventArgs) Handles DataGrid.SetupEditor
        With DataGrid
            If TypeOf .Editor Is TextBox Then
                Dim editBox As TextBox = DirectCast(.Editor, TextBox)
                ' The mode and column checks below assign the same 255, so every TextBox editor
                ' ends with a limit of 255 characters.
                editBox.MaxLength = 255
                If _mode = DatabaseUpdater.HighlightKind.VsETPL And e.Col = 15 Then
                    editBox.MaxLength = 255
                End If
                If (_mode = DatabaseUpdater.HighlightKind.VsEx Or _mode = DatabaseUpdater.HighlightKind.VsExI) And e.Col = 12 Then
                    editBox.MaxLength = 255
                End If
            End If
            If TypeOf .Editor Is ComboBox Then
                Dim textControl As ComboBox = DirectCast(.Editor, ComboBox)
                ' ComboBox editors also get 255, whatever the mode or column.
                textControl.MaxLength = 255
            End If
        End With
    End Sub

    ''' <summary>
    ''' After a Yes/No confirmation, sets the checkbox cell to True in every eligible grid row and
    ''' writes the value into the matching backing-table row.
    ''' </summary>
    Private Sub ConfirmMarkSelected(ByVal sender As Object, ByVal e As EventArgs) Handles MarkSelectedItem.Click
        Try
            Dim msg As String = ResourceStrings.LookupString(221781)
            ' BegartPara equal to 1 swaps the middle part of the confirmation message.
            If BegartPara = 1 Then
                msg = ResourceStrings.LookupString(221786)
            End If
            If MsgBox(ResourceStrings.LookupString(221770) + msg + ResourceStrings.LookupString(222201), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481)) = MsgBoxResult.Yes Then
                If _mode = DatabaseUpdater.HighlightKind.VsETPL Then
                    ' Dim ai(1) creates two slots, index 0 and 1, which form the composite key
                    ' passed to Rows.Find.
                    Dim ai(1) As Object
                    For Each myrow As Row In DataGrid.Rows
                        ' Node rows are skipped, as are rows whose cell is Nothing and rows with
                        ' index 0 or 1.
                        If Not myrow.IsNode Then
                            If Not myrow.Item(7) Is Nothing Then
                                If myrow.Index >= 2 Then
                                    myrow.Item(7) = True
                                    ai(0) = CType(myrow.UserData, DataRow).Item(0)
                                    ai(1) = CType(myrow.UserData, DataRow).Item(1)
                                    ' Rows.Find returns Nothing when no row has this key. The
                                    ' following .Item call then throws, and the Catch ends the
                                    ' loop with earlier rows already changed.
                                    _dbBeginn.Tabelle.Rows.Find(ai).Item(ResourceStrings.LookupString(36754)) = CBool(myrow.Item(7).ToString)
                                End If
                            End If
                        End If
                    Next myrow
                Else
                    ' Outside VsETPL the checkbox sits in column 5 instead of 7, and the key is
                    ' the Integer in UserData.
                    For Each myrow As Row In DataGrid.Rows
                        If Not myrow.IsNode Then
                            If Not myrow.Item(5) Is Nothing Then
                                If myrow.Index >= 2 Then
                                    myrow.Item(5) = True
                                    Dim ip As Integer
                                    ip = CType(myrow.UserData, Integer)
                                    If _mode = DatabaseUpdater.HighlightKind.VsEx Or _mode = DatabaseUpdater.HighlightKind.VsExI Then
                                        AssignmentData.Tabelle.Rows.Find(ip).Item(ResourceStrings.LookupString(36754)) = CBool(myrow.Item(5).ToString)
                                    Else
                                        _documentData.Tabelle.Rows.Find(ip).Item(ResourceStrings.LookupString(36754)) = CBool(myrow.Item(5).ToString)
                                    End If
                                End If
                            End If
                        End If
                    Next myrow
                End If
                ' Only HasChanged is set here, not _hasPendingChanges, so bulk marking alone does
                ' not make OnFormClosing call LogSession.
                PairButtons.HasChanged = True
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Works like ConfirmMarkSelected, but writes the fixed text 15575 into the text cell and into
    ''' backing column 36749.
    ''' </summary>
    Private Sub ConfirmMarkText(ByVal sender As Object, ByVal e As EventArgs) Handles MarkTextItem.Click
        Try
            If MsgBox(ResourceStrings.LookupString(222190), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481)) = MsgBoxResult.Yes Then
                If _mode = DatabaseUpdater.HighlightKind.VsETPL Then
                    Dim ai(1) As Object
                    For Each myrow As Row In DataGrid.Rows
                        If Not myrow.IsNode Then
                            ' In VsETPL the text cell is column 9, and in other modes it is column
                            ' 7, two columns after each mode's checkbox column.
                            If Not myrow.Item(9) Is Nothing Then
                                If myrow.Index >= 2 Then
                                    myrow.Item(9) = ResourceStrings.LookupString(15575)
                                    ai(0) = CType(myrow.UserData, DataRow).Item(0)
                                    ai(1) = CType(myrow.UserData, DataRow).Item(1)
                                    _dbBeginn.Tabelle.Rows.Find(ai).Item(ResourceStrings.LookupString(36749)) = myrow.Item(9).ToString
                                End If
                            End If
                        End If
                    Next myrow
                Else
                    For Each myrow As Row In DataGrid.Rows
                        If Not myrow.IsNode Then
                            If Not myrow.Item(7) Is Nothing Then
                                If myrow.Index >= 2 Then
                                    myrow.Item(7) = ResourceStrings.LookupString(15575)
                                    Dim ip As Integer
                                    ip = CType(myrow.UserData, Integer)
                                    If _mode = DatabaseUpdater.HighlightKind.VsEx Or _mode = DatabaseUpdater.HighlightKind.VsExI Then
                                        AssignmentData.Tabelle.Rows.Find(ip).Item(ResourceStrings.LookupString(36749)) = myrow.Item(7).ToString
                                    Else
                                        _documentData.Tabelle.Rows.Find(ip).Item(ResourceStrings.LookupString(36749)) = myrow.Item(7).ToString
                                    End If
                                End If
                            End If
                        End If
                    Next myrow
                End If
                ' As with bulk marking, _hasPendingChanges is left unchanged.
                PairButtons.HasChanged = True
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' The method carries no Handles clause. When PairButtons.CloseNachricht returns False, closing
    ''' is cancelled.
    ''' </summary>
    Private Overloads Sub OnFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        If PairButtons.CloseNachricht() = False Then
            e.Cancel = True
        Else
            e.Cancel = False
            ' The session is logged only on an accepted close after a change flagged by one of the
            ' handlers that set _hasPendingChanges.
            If _hasPendingChanges Then
                LogSession()
            End If
        End If
        ' Pending window messages are processed whether or not the close was cancelled.
        Application.DoEvents()
    End Sub

    Private Sub OnDataChangedA(ByVal sender As Object, ByVal e As EventArgs) Handles DataInputA.TextChanged
        ' Both flags are set, so a typed change later causes LogSession at close.
        If _isInitializing = False Then 'nur als DataNeu anbieten,wenn Datenänderung vorliegt
            PairButtons.HasChanged = True
            _hasPendingChanges = True
        End If
    End Sub

    Private Sub OnDataChangedB(ByVal sender As Object, ByVal e As EventArgs) Handles DataInputB.TextChanged
        If _isInitializing = False Then 'nur als DataNeu anbieten,wenn Datenänderung vorliegt
            PairButtons.HasChanged = True
            _hasPendingChanges = True
        End If
    End Sub

    ''' <summary>
    ''' Same body as MarkChanged, OnDataChangedA and OnDataChangedB.
    ''' </summary>
    Private Sub MarkChanged()
        If _isInitializing = False Then
            PairButtons.HasChanged = True
            _hasPendingChanges = True
        End If
    End Sub

    Private Sub MarkDirty()
        If _isInitializing = False Then
            PairButtons.HasChanged = True
            _hasPendingChanges = True
        End If
    End Sub

    ''' <summary>
    ''' Editor gestartet
    ''' </summary>
    Private Sub OnKeyEdit(ByVal sender As Object, ByVal e As KeyEditEventArgs) Handles DataGrid.KeyDownEdit
        ' Unlike the other change handlers, a key in the grid editor sets only HasChanged and
        ' leaves _hasPendingChanges unchanged.
        If _isInitializing = False Then
            PairButtons.HasChanged = True
        End If
    End Sub

    ''' <summary>
    ''' On F1, opens the help PDF at a named destination made of the form's Name plus a
    ''' mode-specific suffix. The method carries no Handles clause, and modes not listed open
    ''' nothing.
    ''' </summary>
    Private Sub OnHelpKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Try
            If e.KeyCode = Keys.F1 Then
                Select Case _mode
                    Case DatabaseUpdater.HighlightKind.VsEx
                        Hilfe.pdfNamedDest(Me.Name + ResourceStrings.LookupString(221962), "")
                    Case DatabaseUpdater.HighlightKind.VsETPL
                        Hilfe.pdfNamedDest(Me.Name + ResourceStrings.LookupString(222070), "")
                    Case DatabaseUpdater.HighlightKind.Vs
                        Hilfe.pdfNamedDest(Me.Name + ResourceStrings.LookupString(222066), "")
                    Case DatabaseUpdater.HighlightKind.VsExI
                        Hilfe.pdfNamedDest(Me.Name + ResourceStrings.LookupString(222078), "")
                End Select
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Delete clears a cell in the grid and sets the matching backing column 36853 to DBNull.
    ''' </summary>
    Private Sub OnDeleteKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles DataGrid.KeyDown
        Try
            Dim myrow As Integer = 0
            Dim iCol As Integer = 0
            Dim rw As Row
            If e.KeyCode = Keys.Delete Then
                myrow = DataGrid.Row
                iCol = DataGrid.Col
                ' The current row is read before any mode or column test, for every Delete press.
                rw = DataGrid.Rows(myrow)
                If _mode = DatabaseUpdater.HighlightKind.VsETPL Then
                    ' In VsETPL, only rows from index 2 on and only column 12 react.
                    If myrow > 1 Then
                        If iCol = 12 Then
                            Dim ai(1) As Object
                            ' The composite key is read from UserData before the cell is cleared,
                            ' and it must match the primary key of _dbBeginn.Tabelle for Find to
                            ' succeed.
                            ai(0) = CType(rw.UserData, DataRow).Item(0)
                            ai(1) = CType(rw.UserData, DataRow).Item(1)
                            rw.Item(12) = Nothing
                            _dbBeginn.Tabelle.Rows.Find(ai).Item(ResourceStrings.LookupString(36853)) = DBNull.Value
                            PairButtons.HasChanged = True
                            _hasPendingChanges = True
                        End If
                    End If
                Else
                    ' In VsEx and VsExI, Delete clears column 9 whatever cell is current, with
                    ' no row check. It sets HasChanged and _hasPendingChanges. Vs and any
                    ' other mode ignore Delete.
                    If _mode = DatabaseUpdater.HighlightKind.VsEx Or _mode = DatabaseUpdater.HighlightKind.VsExI Then
                        Dim ip As Integer
                        ' If UserData is not an Integer, or Find returns Nothing, the exception is
                        ' reported by the Catch.
                        ip = CType(rw.UserData, Integer)
                        rw.Item(9) = Nothing
                        AssignmentData.Tabelle.Rows.Find(ip).Item(ResourceStrings.LookupString(36853)) = DBNull.Value
                        PairButtons.HasChanged = True
                        _hasPendingChanges = True
                    End If
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Runs one SQL command on FDB built from a resource text, today's date and HauptNr.
    ''' </summary>
    Private Sub LogSession()
        Try
            Dim daten As New DBDaten(AppGlobals.FDB)
            ' CStr(Now.Date) formats the date with the current culture, so the command text
            ' depends on regional settings.
            daten.pfcSqlCmd(ResourceStrings.LookupString(222074) + CStr(Now.Date) + ResourceStrings.LookupString(222025) + CStr(HauptNr), False)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' In VsETPL, after a Yes the changes are saved before the report is printed. Other modes call
    ''' BuildReport(True) directly, with no prompt.
    ''' </summary>
    Private Sub ConfirmSave(ByVal sender As Object, ByVal e As EventArgs) Handles ConfirmSaveItem.Click
        If _mode = DatabaseUpdater.HighlightKind.VsETPL Then
            If MsgBox(ResourceStrings.LookupString(221350), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481)) = MsgBoxResult.Yes Then
                SaveChanges()
                PrintReport(True)
            End If
        Else
            BuildReport(True)
        End If
    End Sub

End Class
