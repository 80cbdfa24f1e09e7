' Marks or deletes database records chosen in a grid, warns per tab, and removes tree nodes in the
' main form. DeleteSelectedRows first calls AllSelectedKeysExist to decide whether there is
' anything to do. It then either sends one command listing every new key (mode 1) or asks about
' each row and updates the matching record. ValidateAndUpdate runs a check command and only on
' success hands over to ClearRecordsForTable. RemoveNodesAndRebuildTree removes each child node
' first and rebuilds the tree once at the end.
Imports lorreVel

Partial Module DatabaseMaintenance

    Private Sub RemoveNodesAndRebuildTree(parentId As Integer)
        With New DBDaten(FDB)
            ' Fetches the rows belonging to parentId by appending its number to a looked-up
            ' command fragment.
            .HoleDaten(LookupString(322275) + CStr(parentId), True, False)
            For Each row As DataRow In .Tabelle.Rows
                ' The key is read as text and then converted with CInt. A non-numeric value throws
                ' here, and this method has no Try block.
                My.Forms.frmMain.LöscheKnotenmitUorgNr(CInt(row(LookupString(81310)).ToString))
            Next
            ' Runs once after the loop, so the tree is rebuilt even when the query returned no
            ' rows.
            My.Forms.frmMain.BuildTree()
        End With
    End Sub

    Private Sub ShowTabWarning()
        ' Picks the exclamation message for the active tab, and every message uses the same
        ' caption lookup. A tab not listed here shows nothing.
        Select Case CurrentTab
            Case SelectedTabNames.Arbeitsmittel
                MsgBox(LookupString(533978), MsgBoxStyle.Exclamation, LookupString(15202))
            Case SelectedTabNames.Personaleinsatz
                MsgBox(LookupString(533793), MsgBoxStyle.Exclamation, LookupString(15202))
            Case SelectedTabNames.DokumenteFirma
                MsgBox(LookupString(236328), MsgBoxStyle.Exclamation, LookupString(15202))
            Case SelectedTabNames.Gefahrstoff
                MsgBox(LookupString(533873), MsgBoxStyle.Exclamation, LookupString(15202))
            Case SelectedTabNames.Mitarbeiter
                MsgBox(LookupString(533850), MsgBoxStyle.Exclamation, LookupString(15202))
            Case SelectedTabNames.Nachunternehmer
                MsgBox(LookupString(535203), MsgBoxStyle.Exclamation, LookupString(15202))
            Case SelectedTabNames.Qualifikationen
                MsgBox(LookupString(535176), MsgBoxStyle.Exclamation, LookupString(15202))
            Case SelectedTabNames.Schulungen
                MsgBox(LookupString(535262), MsgBoxStyle.Exclamation, LookupString(15202))
            Case SelectedTabNames.Schulungsorte
                MsgBox(LookupString(535097), MsgBoxStyle.Exclamation, LookupString(15202))
            Case SelectedTabNames.Unterweisungen
                MsgBox(LookupString(629811), MsgBoxStyle.Exclamation, LookupString(15202))
            Case SelectedTabNames.Baustellen
                MsgBox(LookupString(535133), MsgBoxStyle.Exclamation, LookupString(15202))
            Case SelectedTabNames.Gefaehrdungsbeurteilung
                MsgBox(LookupString(535463), MsgBoxStyle.Exclamation, LookupString(15202))
            Case SelectedTabNames.Objekte
                MsgBox(LookupString(535539), MsgBoxStyle.Exclamation, LookupString(15202))
            Case SelectedTabNames.AMVUntersuchung
                MsgBox(LookupString(535505), MsgBoxStyle.Exclamation, LookupString(15202))
            Case SelectedTabNames.Untersuchgruppe
                MsgBox(LookupString(535330), MsgBoxStyle.Exclamation, LookupString(15202))
            Case SelectedTabNames.Eignungsuntersuchung
                MsgBox(LookupString(535421), MsgBoxStyle.Exclamation, LookupString(15202))
            Case SelectedTabNames.Eiguntersgruppe
                MsgBox(LookupString(535372), MsgBoxStyle.Exclamation, LookupString(15202))
            ' Both SiGePlan variants share one message.
            Case SelectedTabNames.SiGePlanAlternative,
                 SelectedTabNames.SiGePlanClassic
                MsgBox(LookupString(534660), MsgBoxStyle.Exclamation, LookupString(15202))
        End Select
    End Sub

    ''' <summary>
    ''' With mode 1, the selected keys not in existingIds go into a single command. With any other
    ''' mode, each such row is confirmed by the user and its record is flagged through Speichern.
    ''' Errors in either branch are reported by the Catch and end the method.
    ''' </summary>
    Private Sub DeleteSelectedRows(grid As DataGridView, mode As Integer, tableName As String, keyColumn As String, displayColumn As String, caption As String, Optional existingIds As Dictionary(Of Integer, String) = Nothing)
        Try
            Dim recordId As Integer = 0
            Dim dbTemp As New DBDaten(FDB)
            With New DBDaten(FDB)
                Dim anzahl As Integer = 0

                ' The early exit applies when the selected rows and existingIds have the same
                ' number of entries and every selected key is already in existingIds.
                Select Case existingIds Is Nothing

                    '--- Datenliste und Fremddatenliste sind identisch ? Dann gibt es nichts zu tun
                    Case False
                        Select Case grid.SelectedRows.Count = existingIds.Count AndAlso AllSelectedKeysExist(grid, keyColumn, existingIds)
                            Case True : Exit Sub
                        End Select
                End Select

                ' Reaching this point means either no existingIds were given or at least one
                ' selected key is new. A partial match still falls through, and the branches below
                ' skip the known keys one by one.
                Select Case mode

                    Case 1

                        Dim sCmd As String
                        ' The command head is built once from looked-up fragments, tableName, the
                        ' fixed value 3, the current time, the user name and keyColumn. Keys are
                        ' then appended to it.
                        sCmd = LookupString(629786) + tableName + LookupString(629762) +
                               CStr(3) +
                               LookupString(629873) +
                               DocumentTools.FormatDateTime(Now) +
                               LookupString(629858) +
                               getUserName() +
                               LookupString(629842) + keyColumn + LookupString(629849)
                        For i = 0 To grid.SelectedRows.Count - 1
                            Dim add = False

                            '--- Vorhandene Daten NICHT in die Datenbank übertragen
                            Select Case existingIds Is Nothing
                                Case True : add = True

                                    '--- Prüfen, ob der Datainfo in der Fremddatainfoliste vorhanden ist
                                Case Else : If Not existingIds.ContainsKey(CInt(grid.SelectedRows(i).Cells(keyColumn).Value)) Then add = True
                            End Select

                            If add Then
                                ' The first key is appended bare, and later keys are prefixed with
                                ' a separator. For example, selected keys 5, 7 and 9 with
                                ' existingIds holding 7 append "5", then separator plus "9",
                                ' leaving anzahl at 2.
                                If anzahl = 0 Then
                                    sCmd += grid.SelectedRows(i).Cells(keyColumn).Value.ToString
                                Else
                                    sCmd += LookupString(19217) + grid.SelectedRows(i).Cells(keyColumn).Value.ToString
                                End If
                                anzahl += 1
                            End If
                        Next
                        ' If every selected key was already known, anzahl stays 0 and no command
                        ' is sent at all.
                        If anzahl > 0 Then
                            sCmd += LookupString(54824)
                            .pfcSqlCmd(sCmd, False)
                        End If

                    Case Else

                        ' This branch reads existingIds without a Nothing check, so it expects the
                        ' dictionary to be supplied.
                        For i = 0 To grid.SelectedRows.Count - 1
                            Dim r = grid.SelectedRows(i)
                            recordId = CInt(r.Cells(keyColumn).Value.ToString)
                            If Not existingIds.ContainsKey(recordId) Then
                                Dim displayText = r.Cells(displayColumn).Value.ToString
                                ' The confirmation text joins caption, the row's display column
                                ' and fixed looked-up fragments.
                                Dim m = caption + LookupString(176298) + displayText + LookupString(629827)
                                m += LookupString(630196)
                                If MsgBox(m, MsgBoxStyle.YesNo, LookupString(628857)) = MsgBoxResult.Yes Then
                                    .HoleDaten(LookupString(186556) +
                                               tableName +
                                               LookupString(77895) +
                                               keyColumn +
                                               LookupString(11567) +
                                               CStr(recordId), True, False)
                                    ' The record is changed only when the key matches exactly one
                                    ' row. Zero or several matches leave the table untouched.
                                    If .AnzahlZeilen = 1 Then
                                        ' This sets the state column to gelöscht and stamps the
                                        ' time and user, so the row is flagged through Speichern
                                        ' rather than removed.
                                        .Tabelle.Rows(0)(LookupString(14425)) = DatabaseUpdater.Zustand.gelöscht
                                        .Tabelle.Rows(0)(LookupString(14400)) = Now
                                        .Tabelle.Rows(0)(LookupString(14774)) = getUserName()
                                        .Speichern("", Nothing)
                                    End If
                                End If
                            End If
                        Next

                End Select
            End With
        Catch msg As Exception
            ' Reports the exception through clsJvErr, and any rows already saved before the
            ' failure stay saved.
            clsJvErr.jvErr(msg, True, "", "", False, LookupString(29313))
            Exit Sub
        End Try
    End Sub

    Private Function ValidateAndUpdate(tableName As String, recordId As Integer, displayName As String) As Boolean
        ' Stays False unless the check succeeds, so an exception caught below also makes the
        ' function return False.
        Dim result As Boolean
        Try
            Dim db As New DBDaten(FDB)
            ' The Boolean result of pfcSqlCmd decides the branch. It is run against the table name
            ' with the record id appended.
            Dim b As Boolean = db.pfcSqlCmd(LookupString(534386) + tableName + LookupString(534352) + recordId.ToString, False)
            If b = True Then
                ' On success, the outcome of ClearRecordsForTable becomes the return value.
                result = ClearRecordsForTable(tableName, recordId.ToString)
            Else
                ' On failure, the user sees displayName inside an information message, and nothing
                ' further is changed.
                MsgBox(LookupString(534337) + displayName + LookupString(533649), MsgBoxStyle.Information, LookupString(15202))
                result = False
            End If
        Catch msg As Exception
            clsJvErr.jvErr(msg, True, "", "", False, LookupString(29313))
            Exit Try
        End Try
        Return result
    End Function

    Private Sub DeleteRecords(tableName As String)
        With New DBDaten(FDB)
            ' The upper-cased DBType is compared with a looked-up name to choose between two
            ' command forms. The matching form appends an extra fragment after the table name.
            Select Case FDB.DBType.ToUpper = LookupString(33196)
                Case True
                    .pfcSqlCmd(LookupString(534473) + tableName + LookupString(404589), False)
                Case Else
                    .pfcSqlCmd(LookupString(534293) + tableName, False)
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Returns False at the first selected key missing from existingIds. With no rows selected, it
    ''' returns True.
    ''' </summary>
    Private Function AllSelectedKeysExist(grid As DataGridView, keyColumn As String, existingIds As Dictionary(Of Integer, String)) As Boolean
        For Each r As DataGridViewRow In grid.SelectedRows
            If Not existingIds.ContainsKey(CInt(r.Cells(keyColumn).Value)) Then Return False
        Next
        Return True
    End Function

End Module
