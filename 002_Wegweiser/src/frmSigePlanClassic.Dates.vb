' Keeps date-range records in the database in step with the form's rows of start and end pickers,
' and handles the plan tree's up and down buttons and the option checklist. Each date method picks
' a picker row by a 1-based number and acts on its Sequence. A Sequence of 0 leads to an insert.
' Custom picker formats lead to a delete. Otherwise the picker dates are written back and then
' corrected so the end does not fall before the start. The shared flag bRechtsAnders is raised
' after stored changes, _lastChangedIndex records the row that just received a new record, and
' most methods do nothing when AccessLevel is below 2.
Imports lorreVel

Partial Public Class frmSigePlanClassic
    Inherits System.Windows.Forms.Form

#Region "Variablen und Properties"

#End Region

#Region "Private Subs und Functions"
    ''' <summary>
    ''' Saves one picker row's dates for the selected tree node; ZeitraumId is 1-based, so
    ''' ZeitraumId 3 works on DatePickerRows(2). A Sequence of 0 means the row has no record yet and
    ''' leads to an insert; any other value is that record's id and leads to a delete or an update.
    ''' Apart from the access exit, only the early Return for an unchanged start leaves
    ''' bRechtsAnders untouched.
    ''' </summary>
    Private Sub UpdatePlanDatesByOrder(ZeitraumId As Integer)
        ' Set when the end picker had to be moved onto the start, so the corrected end is saved a
        ' second time further down.
        Dim s1 As Boolean
        Try
            Dim dbAdR As New DBDaten(AppGlobals.FDB)

            ' Users below access level 2 get no database writes; the method leaves before any
            ' query runs.
            If AccessLevel < 2 Then Exit Sub

            '-----------------------------------------------------------------------------------------------------------------------------------------
            'Jetzt noch die Werte in den Leistungszeiten aktualisieren;
            '-----------------------------------------------------------------------------------------------------------------------------------------
            If DatePickerRows(ZeitraumId - 1).Sequence = 0 Then

                ' The table is loaded only so that NewRow can produce a row with its columns for
                ' the insert.
                dbAdR.HoleDaten(ResourceStrings.LookupString(430645), True, False)
                Dim dbNeueZeile As DataRow
                dbNeueZeile = dbAdR.Tabelle.NewRow

                ' The node Tag holds a three-character prefix followed by the id, so Mid from
                ' position 4 takes the id; a tag such as XYZ57 yields 57. Both picker values are
                ' reduced to their date part.
                dbNeueZeile(ResourceStrings.LookupString(60524)) = CLng(Mid(PlanTree.SelectedNode.Tag.ToString, 4))
                dbNeueZeile(ResourceStrings.LookupString(40437)) = DatePickerRows(ZeitraumId - 1).StartPicker.Value.Date
                dbNeueZeile(ResourceStrings.LookupString(40442)) = DatePickerRows(ZeitraumId - 1).EndPicker.Value.Date
                dbAdR.Tabelle.Rows.Add(dbNeueZeile)

                dbAdR.Speichern("", Nothing)            'Datensatz in db speichern

                'NeueLeistungZeitId ermitteln
                DatePickerRows(ZeitraumId - 1).Sequence = CType(dbAdR.Tabelle.Rows(0)(ResourceStrings.LookupString(135139)).ToString, Integer)
                ' Sequence now holds the id read from the first table row after saving, so the
                ' next call for this row takes the update branch instead of inserting again.
                bRechtsAnders = True
                ' Only the insert path records _lastChangedIndex, using the 1-based row number.
                _lastChangedIndex = ZeitraumId

            Else
                ' An existing record is fetched by appending its id to the looked-up query text.
                Dim iZeitId As Integer = DatePickerRows(ZeitraumId - 1).Sequence
                Dim dbSuche As New DBDaten(AppGlobals.FDB)
                dbSuche.HoleDaten(ResourceStrings.LookupString(135144) & iZeitId.ToString, True, False)
                Dim s As Date
                ' When both pickers are in Custom format, the record is removed instead of
                ' updated, and the form reloads its areas and the row dates for SelectedItemId.
                If DatePickerRows(ZeitraumId - 1).StartPicker.Format = DateTimePickerFormat.Custom And DatePickerRows(ZeitraumId - 1).EndPicker.Format = DateTimePickerFormat.Custom Then

                    dbSuche.Tabelle.Rows(0).Delete()
                    dbSuche.Speichern("", Nothing)

                    FrmSigeplan1BereichLoad()
                    LoadRowDates(SelectedItemId, -1)
                Else
                    ' The stored start is compared with the full picker Value, time included, so
                    ' this path writes only when the start differs from what is stored.
                    s = CType(dbSuche.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40437)), Date)
                    If s = DatePickerRows(ZeitraumId - 1).StartPicker.Value Then
                        Return
                    End If

                    ' Both dates are written as date parts and saved before any correction is
                    ' made.
                    dbSuche.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40437)) = DatePickerRows(ZeitraumId - 1).StartPicker.Value.Date
                    dbSuche.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40442)) = DatePickerRows(ZeitraumId - 1).EndPicker.Value.Date
                    dbSuche.Speichern("", Nothing)
                    bRechtsAnders = True

                    ' Keeps the end from preceding the start: with the start on the 10th and the
                    ' end on the 5th, the end picker is set to the 10th and s1 forces a second
                    ' save. An end picker in Custom format is also pulled onto the start.
                    If DatePickerRows(ZeitraumId - 1).EndPicker.Value < DatePickerRows(ZeitraumId - 1).StartPicker.Value Then
                        DatePickerRows(ZeitraumId - 1).EndPicker.Value = DatePickerRows(ZeitraumId - 1).StartPicker.Value
                        s1 = True
                    Else
                        If DatePickerRows(ZeitraumId - 1).EndPicker.Format = DateTimePickerFormat.Custom Then
                            DatePickerRows(ZeitraumId - 1).EndPicker.Value = DatePickerRows(ZeitraumId - 1).StartPicker.Value
                            s1 = True
                        End If
                    End If

                    ' The second save carries only the corrected end, because the start was
                    ' already stored by the first save.
                    If s1 Then
                        dbSuche.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40442)) = DatePickerRows(ZeitraumId - 1).EndPicker.Value.Date
                        dbSuche.Speichern("", Nothing)
                        bRechtsAnders = True
                    End If
                End If
            End If

            ' Reached by the insert, delete and update paths alike, but skipped by the early
            ' Return above.
            bRechtsAnders = True

        Catch ex As Exception
            ' Errors are reported through jvErr and not rethrown, so anything saved before the
            ' failure stays saved.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub
    ''' <summary>
    ''' Follows the same flow as UpdatePlanDatesByOrder, but uses another table and column set taken
    ''' from ResourceStrings. After a delete it reloads the dates through LoadRowDatesAndLock with
    ''' PendingTimeSelection.
    ''' </summary>
    Private Sub UpdatePlanDatesByNode(ZeitraumId As Integer)
        Dim s1 As Boolean
        Try
            Dim dbAdR As New DBDaten(AppGlobals.FDB)

            If AccessLevel < 2 Then Exit Sub

            '-----------------------------------------------------------------------------------------------------------------------------------------
            'Jetzt noch die Werte in den Leistungszeiten aktualisieren;
            '-----------------------------------------------------------------------------------------------------------------------------------------
            If DatePickerRows(ZeitraumId - 1).Sequence = 0 Then

                ' The table is loaded only to supply a row shape for the new record.
                dbAdR.HoleDaten(ResourceStrings.LookupString(94449), True, False)
                Dim dbNeueZeile As DataRow
                Dim StergeId As Integer
                dbNeueZeile = dbAdR.Tabelle.NewRow
                StergeId = CInt(Mid(PlanTree.SelectedNode.Tag.ToString, 4))

                ' The id after the three-character tag prefix is parsed here as Long for the key
                ' column.
                dbNeueZeile(ResourceStrings.LookupString(44659)) = CLng(Mid(PlanTree.SelectedNode.Tag.ToString, 4))
                dbNeueZeile(ResourceStrings.LookupString(44623)) = DatePickerRows(ZeitraumId - 1).StartPicker.Value.Date
                dbNeueZeile(ResourceStrings.LookupString(44981)) = DatePickerRows(ZeitraumId - 1).EndPicker.Value.Date
                dbAdR.Tabelle.Rows.Add(dbNeueZeile)

                dbAdR.Speichern("", Nothing)            'Datensatz in db speichern

                'NeueLeistungZeitId ermitteln
                DatePickerRows(ZeitraumId - 1).Sequence = CType(dbAdR.Tabelle.Rows(0)(ResourceStrings.LookupString(44974)).ToString, Integer)
                bRechtsAnders = True

                ' As in the order variant, _lastChangedIndex is set only when a new record was
                ' created.
                _lastChangedIndex = ZeitraumId

            Else
                Dim iZeitId As Integer = DatePickerRows(ZeitraumId - 1).Sequence
                Dim dbSuche As New DBDaten(AppGlobals.FDB)
                dbSuche.HoleDaten(ResourceStrings.LookupString(69964) & iZeitId.ToString, True, False)
                Dim s As Date
                ' Both pickers in Custom format means the record is deleted and the form data
                ' reloaded.
                If DatePickerRows(ZeitraumId - 1).StartPicker.Format = DateTimePickerFormat.Custom And DatePickerRows(ZeitraumId - 1).EndPicker.Format = DateTimePickerFormat.Custom Then

                    dbSuche.Tabelle.Rows(0).Delete()
                    dbSuche.Speichern("", Nothing)

                    FrmSigeplan1BereichLoad()
                    ' The reload after the delete takes PendingTimeSelection, not the tree tag.
                    LoadRowDatesAndLock(PendingTimeSelection, -1)
                Else
                    s = CType(dbSuche.Tabelle.Rows(0).Item(ResourceStrings.LookupString(44623)), Date)
                    ' An unchanged start, time part included, ends the method without any write.
                    If s = DatePickerRows(ZeitraumId - 1).StartPicker.Value Then
                        Return
                    End If

                    ' Here only the date part of the picker values is stored.
                    dbSuche.Tabelle.Rows(0).Item(ResourceStrings.LookupString(44623)) = DatePickerRows(ZeitraumId - 1).StartPicker.Value.Date
                    dbSuche.Tabelle.Rows(0).Item(ResourceStrings.LookupString(44981)) = DatePickerRows(ZeitraumId - 1).EndPicker.Value.Date
                    dbSuche.Speichern("", Nothing)
                    bRechtsAnders = True

                    ' Same correction as the order variant: an end earlier than the start, or an
                    ' end picker in Custom format, is moved onto the start.
                    If DatePickerRows(ZeitraumId - 1).EndPicker.Value < DatePickerRows(ZeitraumId - 1).StartPicker.Value Then
                        DatePickerRows(ZeitraumId - 1).EndPicker.Value = DatePickerRows(ZeitraumId - 1).StartPicker.Value
                        s1 = True
                    Else
                        If DatePickerRows(ZeitraumId - 1).EndPicker.Format = DateTimePickerFormat.Custom Then
                            DatePickerRows(ZeitraumId - 1).EndPicker.Value = DatePickerRows(ZeitraumId - 1).StartPicker.Value
                            s1 = True
                        End If
                    End If

                    ' This branch saves the corrected end without raising bRechtsAnders itself;
                    ' the flag is set once the If block completes.
                    If s1 Then
                        dbSuche.Tabelle.Rows(0).Item(ResourceStrings.LookupString(44981)) = DatePickerRows(ZeitraumId - 1).EndPicker.Value.Date
                        dbSuche.Speichern("", Nothing)
                    End If
                End If
            End If

            bRechtsAnders = True

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Variant driven by the end date. The insert keys on SelectedItemId, not the tree tag, and
    ''' only the end picker's Custom format triggers a delete. The unchanged check looks at the end,
    ''' and corrections move the start onto the end instead of the end onto the start.
    ''' </summary>
    Private Sub UpdateEndDateByOrder(ZeitraumId As Integer)
        Dim s1 As Boolean
        Try
            ' Here the access check comes before any DBDaten object is created.
            If AccessLevel < 2 Then Exit Sub

            Dim dbAdR As New DBDaten(AppGlobals.FDB)

            '-----------------------------------------------------------------------------------------------------------------------------------------
            'Jetzt noch die Werte in den Leistungszeiten aktualisieren;
            '-----------------------------------------------------------------------------------------------------------------------------------------
            If DatePickerRows(ZeitraumId - 1).Sequence = 0 Then

                dbAdR.HoleDaten(ResourceStrings.LookupString(134968), True, False)
                Dim dbNeueZeile As DataRow
                dbNeueZeile = dbAdR.Tabelle.NewRow

                ' SelectedItemId is written directly as the key, so no selected tree node is
                ' needed for this insert.
                dbNeueZeile(ResourceStrings.LookupString(60524)) = SelectedItemId
                dbNeueZeile(ResourceStrings.LookupString(40437)) = DatePickerRows(ZeitraumId - 1).StartPicker.Value.Date
                dbNeueZeile(ResourceStrings.LookupString(40442)) = DatePickerRows(ZeitraumId - 1).EndPicker.Value.Date
                dbAdR.Tabelle.Rows.Add(dbNeueZeile)

                dbAdR.Speichern("", Nothing)            'Datensatz in db speichern

                'NeueLeistungZeitId ermitteln
                DatePickerRows(ZeitraumId - 1).Sequence = CType(dbAdR.Tabelle.Rows(0)(ResourceStrings.LookupString(135139)).ToString, Integer)
                bRechtsAnders = True

                _lastChangedIndex = ZeitraumId

            Else
                Dim iZeitId As Integer = DatePickerRows(ZeitraumId - 1).Sequence
                Dim dbSuche As New DBDaten(AppGlobals.FDB)
                dbSuche.HoleDaten(ResourceStrings.LookupString(135030) & iZeitId.ToString, True, False)
                Dim s As Date
                ' Only the end picker's format is checked, so a start picker in Custom format does
                ' not prevent the delete.
                If DatePickerRows(ZeitraumId - 1).EndPicker.Format = DateTimePickerFormat.Custom Then

                    dbSuche.Tabelle.Rows(0).Delete()
                    dbSuche.Speichern("", Nothing)
                    bRechtsAnders = True

                    FrmSigeplan1BereichLoad()
                    LoadRowDates(SelectedItemId, -1)
                Else
                    ' The stored end is compared with the end picker's full Value; if they are
                    ' equal, nothing is written.
                    s = CType(dbSuche.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40442)), Date)
                    If s = DatePickerRows(ZeitraumId - 1).EndPicker.Value Then
                        Return
                    End If

                    ' End and start are both written as date parts before the correction below.
                    dbSuche.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40442)) = DatePickerRows(ZeitraumId - 1).EndPicker.Value.Date
                    dbSuche.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40437)) = DatePickerRows(ZeitraumId - 1).StartPicker.Value.Date
                    dbSuche.Speichern("", Nothing)
                    bRechtsAnders = True

                    ' With the end on the 3rd and the start on the 8th, the start picker is set to
                    ' the 3rd. A start picker in Custom format is also moved onto the end, and s1
                    ' requests a second save.
                    If DatePickerRows(ZeitraumId - 1).EndPicker.Value < DatePickerRows(ZeitraumId - 1).StartPicker.Value Then
                        DatePickerRows(ZeitraumId - 1).StartPicker.Value = DatePickerRows(ZeitraumId - 1).EndPicker.Value
                        s1 = True
                    Else
                        If DatePickerRows(ZeitraumId - 1).StartPicker.Format = DateTimePickerFormat.Custom Then
                            DatePickerRows(ZeitraumId - 1).StartPicker.Value = DatePickerRows(ZeitraumId - 1).EndPicker.Value
                            s1 = True
                        End If
                    End If

                    ' The second save stores only the corrected start.
                    If s1 Then
                        dbSuche.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40437)) = DatePickerRows(ZeitraumId - 1).StartPicker.Value.Date
                        dbSuche.Speichern("", Nothing)
                    End If
                End If
            End If

            bRechtsAnders = True

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Works like UpdateEndDateByOrder, comparing and correcting on the end date, but against the
    ''' node-keyed table and columns of UpdatePlanDatesByNode. It deletes only when both pickers are
    ''' in Custom format.
    ''' </summary>
    Private Sub UpdateStartDateByNode(ZeitraumId As Integer)
        Dim s1 As Boolean
        Try
            Dim dbAdR As New DBDaten(AppGlobals.FDB)

            If AccessLevel < 2 Then Exit Sub

            '-----------------------------------------------------------------------------------------------------------------------------------------
            'Jetzt noch die Werte in den Leistungszeiten aktualisieren;
            '-----------------------------------------------------------------------------------------------------------------------------------------
            If DatePickerRows(ZeitraumId - 1).Sequence = 0 Then

                dbAdR.HoleDaten(ResourceStrings.LookupString(94449), True, False)
                Dim dbNeueZeile As DataRow
                dbNeueZeile = dbAdR.Tabelle.NewRow

                ' The selection check comes after NewRow; with no selected node a message is shown
                ' and nothing is inserted.
                If PlanTree.SelectedNode Is Nothing Then
                    MsgBox(ResourceStrings.LookupString(430595), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
                    Return
                End If

                ' The id after the three-character tag prefix becomes the key of the new record.
                dbNeueZeile(ResourceStrings.LookupString(37166)) = CLng(Mid(PlanTree.SelectedNode.Tag.ToString, 4))
                dbNeueZeile(ResourceStrings.LookupString(44623)) = DatePickerRows(ZeitraumId - 1).StartPicker.Value.Date
                dbNeueZeile(ResourceStrings.LookupString(44981)) = DatePickerRows(ZeitraumId - 1).EndPicker.Value.Date
                dbAdR.Tabelle.Rows.Add(dbNeueZeile)

                dbAdR.Speichern("", Nothing)            'Datensatz in db speichern

                'NeueLeistungZeitId ermitteln
                DatePickerRows(ZeitraumId - 1).Sequence = CType(dbAdR.Tabelle.Rows(0)(ResourceStrings.LookupString(44974)).ToString, Integer)
                bRechtsAnders = True

                _lastChangedIndex = ZeitraumId

            Else
                Dim iZeitId As Integer = DatePickerRows(ZeitraumId - 1).Sequence
                Dim dbSuche As New DBDaten(AppGlobals.FDB)
                dbSuche.HoleDaten(ResourceStrings.LookupString(69964) & iZeitId.ToString, True, False)
                ' Both pickers in Custom format remove the record; the reload then uses the id
                ' from the selected node's tag.
                If DatePickerRows(ZeitraumId - 1).StartPicker.Format = DateTimePickerFormat.Custom And DatePickerRows(ZeitraumId - 1).EndPicker.Format = DateTimePickerFormat.Custom Then

                    dbSuche.Tabelle.Rows(0).Delete()
                    dbSuche.Speichern("", Nothing)
                    bRechtsAnders = True

                    FrmSigeplan1BereichLoad()
                    LoadRowDatesAndLock(CInt(Mid(PlanTree.SelectedNode.Tag.ToString, 4)), -1)
                Else
                    Dim s As Date
                    ' The stored end is compared with the end picker; if they match, the method
                    ' returns before any write.
                    s = CType(dbSuche.Tabelle.Rows(0).Item(ResourceStrings.LookupString(44981)), Date)
                    If s = DatePickerRows(ZeitraumId - 1).EndPicker.Value Then
                        Return
                    End If

                    ' Both dates are stored as date parts before the start is corrected.
                    dbSuche.Tabelle.Rows(0).Item(ResourceStrings.LookupString(44981)) = DatePickerRows(ZeitraumId - 1).EndPicker.Value.Date
                    dbSuche.Tabelle.Rows(0).Item(ResourceStrings.LookupString(44623)) = DatePickerRows(ZeitraumId - 1).StartPicker.Value.Date
                    dbSuche.Speichern("", Nothing)

                    ' If the end precedes the start, or the start picker is in Custom format, the
                    ' start is moved onto the end and saved again.
                    If DatePickerRows(ZeitraumId - 1).EndPicker.Value < DatePickerRows(ZeitraumId - 1).StartPicker.Value Then
                        DatePickerRows(ZeitraumId - 1).StartPicker.Value = DatePickerRows(ZeitraumId - 1).EndPicker.Value
                        s1 = True
                    Else
                        If DatePickerRows(ZeitraumId - 1).StartPicker.Format = DateTimePickerFormat.Custom Then
                            DatePickerRows(ZeitraumId - 1).StartPicker.Value = DatePickerRows(ZeitraumId - 1).EndPicker.Value
                            s1 = True
                        End If
                    End If

                    If s1 Then
                        dbSuche.Tabelle.Rows(0).Item(ResourceStrings.LookupString(44623)) = DatePickerRows(ZeitraumId - 1).StartPicker.Value.Date
                        dbSuche.Speichern("", Nothing)
                    End If
                End If
            End If

            ' Reached after every path except the access exit, the missing-node message and the
            ' unchanged-end Return.
            bRechtsAnders = True

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Copies every date row of the record given by BstGewId onto each of its linked records.
    ''' Returns False for low access, an id of 0, no source rows, a Cancel answer or an error, and
    ''' True otherwise. When target rows already exist, the user chooses Yes to delete them first,
    ''' No to keep them, or Cancel to stop.
    ''' </summary>
    Public Function GewZeitUebernahme(BstGewId As Integer) As Boolean
        Dim bGewZeitUebernahme As Boolean = False
        Dim rs As MsgBoxResult
        Try

            Dim dbGewZeit As New DBDaten(AppGlobals.FDB)

            ' Read-only users get False without any query.
            If AccessLevel < 2 Then Return False

            ' An id of 0 is rejected before anything is loaded.
            If BstGewId = 0 Then
                Return False
            End If

            Dim dbBstGew As New DBDaten(AppGlobals.FDB)

            Dim drBstGewZeit As DataRow                     'Zeitdaten der BestandsGefährdung
            Dim drGewZeit As DataRow
            Dim drDelGewZeit As DataRow                     'Zeile löschen

            dbBstGew.HoleDaten(ResourceStrings.LookupString(196341) & BstGewId, False, False)

            ' With no source rows the user is warned and False is returned before anything is
            ' deleted or added.
            If dbBstGew.AnzahlZeilen = 0 Then
                MsgBox(ResourceStrings.LookupString(191147), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(81984))
                Return False
            End If

            'Gew-Zeiten anschauen
            dbGewZeit.HoleDaten(ResourceStrings.LookupString(180833) & BstGewId, True, False)

            ' Existing rows decide whether the user is asked at all. With none, rs keeps its
            ' initial value and only links without rows receive copies below.
            If dbGewZeit.AnzahlZeilen > 0 Then

                'Zwischenspeichern letzten Zeitraum
                drBstGewZeit = dbBstGew.Tabelle.Rows(dbBstGew.AnzahlZeilen - 1)

                ' The wording of the question depends on whether the source has exactly one row or
                ' several.
                If dbBstGew.AnzahlZeilen = 1 Then
                    Dim s As String = ResourceStrings.LookupString(430668)

                    rs = MsgBox(s, MsgBoxStyle.YesNoCancel, ResourceStrings.LookupString(15481))
                Else
                    rs = MsgBox(ResourceStrings.LookupString(430305), MsgBoxStyle.YesNoCancel, ResourceStrings.LookupString(15481))
                End If

                ' Cancel returns with no changes; Yes deletes each existing row; No falls through
                ' and leaves them in place.
                Select Case rs
                    Case MsgBoxResult.Cancel
                        Return False
                    Case MsgBoxResult.Yes
                        Dim dbDel As New DBDaten(AppGlobals.FDB)
                        ' Each row is fetched again by its own id column, then deleted and saved
                        ' one at a time.
                        For Each drDelGewZeit In dbGewZeit.Tabelle.Rows
                            'Zeit von rechter Gefährdung löschen
                            dbDel.HoleDaten(ResourceStrings.LookupString(430473) & drDelGewZeit(ResourceStrings.LookupString(70016)).ToString, False, False)
                            dbDel.Tabelle.Rows(0).Delete()
                            dbDel.Speichern("", Nothing)
                        Next
                End Select

            End If

            Dim dbGewZeitVerk As New DBDaten(AppGlobals.FDB)
            Dim dbGewVerknBest As New DBDaten(AppGlobals.FDB)              'Verbindung zur Bestandsleistung

            Dim drGewVerknBest As DataRow

            ' Loads the links from BstGewId to its connected records; each link is handled on its
            ' own.
            dbGewVerknBest.HoleDaten(ResourceStrings.LookupString(191212) & BstGewId.ToString, True, False)
            For Each drGewVerknBest In dbGewVerknBest.Tabelle.Rows
                'Ist die Gefährdung noch verknüpft oder wurde diese in der Zwischenzeit gelöscht

                dbGewZeitVerk.HoleDaten(ResourceStrings.LookupString(192441) & drGewVerknBest(ResourceStrings.LookupString(60524)).ToString, True, False)
                ' A link receives copies when it has no date rows yet or when the user answered
                ' Yes. With the answer No, a link that already has two rows is skipped, while a
                ' link with none gets every source row.
                If dbGewZeitVerk.AnzahlZeilen = 0 Or rs = MsgBoxResult.Yes Or rs = MsgBoxResult.Ok Then

                    ' Each source row becomes one new row carrying the link's key and the source
                    ' start and end reduced to their date part; a save follows every addition.
                    For i As Integer = 0 To dbBstGew.AnzahlZeilen - 1
                        drBstGewZeit = dbBstGew.Tabelle.Rows(i)
                        drGewZeit = dbGewZeitVerk.Tabelle.NewRow
                        drGewZeit(ResourceStrings.LookupString(192398)) = drGewVerknBest(ResourceStrings.LookupString(37955))

                        drGewZeit(ResourceStrings.LookupString(40437)) = CType(drBstGewZeit(ResourceStrings.LookupString(44623)), Date).Date
                        drGewZeit(ResourceStrings.LookupString(40442)) = CType(drBstGewZeit(ResourceStrings.LookupString(44981)), Date).Date

                        dbGewZeitVerk.Tabelle.Rows.Add(drGewZeit)
                        dbGewZeitVerk.Speichern("", Nothing)
                    Next
                End If

            Next

            ' True is set only after all loops finish; any exception makes the result False
            ' through the Catch.
            bGewZeitUebernahme = True
            bRechtsAnders = True
        Catch ex As Exception
            bGewZeitUebernahme = False
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return bGewZeitUebernahme
    End Function

    ''' <summary>
    ''' Changing the selection in EntrySelector adds the chosen entries at once, but only for users
    ''' with access level 2 or above.
    ''' </summary>
    Private Sub HandleCommandClick(sender As Object, e As EventArgs) Handles EntrySelector.SelectedIndexChanged
        If AccessLevel < 2 Then Exit Sub
        AddSelectedEntries()
    End Sub
    ''' <summary>
    ''' The Return key triggers the same addition; other keys are ignored.
    ''' </summary>
    Private Sub HandleEnterKeyPress(sender As Object, e As KeyEventArgs) Handles EntrySelector.KeyDown
        If AccessLevel < 2 Then Exit Sub
        If e.KeyCode = Keys.Return Then
            AddSelectedEntries()
        End If
    End Sub

    ''' <summary>
    ''' Moves the selected node one place up in PlanTree.Nodes. Only nodes whose tag starts with the
    ''' looked-up three-character prefix can move, and a first node stays where it is. A fresh node
    ''' carrying the same name key, text, image keys and tag id is inserted where the previous node
    ''' now sits. With A, B, C and C selected, removing C leaves B at index 1, and inserting there
    ''' gives A, C, B.
    ''' </summary>
    Private Sub MoveNodeUp(sender As Object, e As EventArgs) Handles MoveUpButton.Click
        Try
            If PlanTree.SelectedNode Is Nothing Then
                Exit Sub
            End If

            Dim tn As TreeNode = PlanTree.SelectedNode

            If Not String.Equals(Mid(tn.Tag.ToString, 1, 3), ResourceStrings.LookupString(37564)) Then
                Exit Sub
            End If

            If tn.PrevNode Is Nothing Then
                Exit Sub
            End If

            Dim PrevTN As TreeNode, iKey As Integer, iTagID As Integer
            Dim sText As String, sImage As String, sSelectedImage As String
            Dim iPos As Integer

            PrevTN = tn.PrevNode
            ' The name has one leading character before the numeric key; a name that does not
            ' parse throws, and the Catch handles it.
            iKey = Integer.Parse(Mid(tn.Name, 2))
            iTagID = Integer.Parse(Mid(tn.Tag.ToString, 4))
            sText = tn.Text
            sImage = tn.ImageKey
            sSelectedImage = tn.SelectedImageKey
            ' The previous node's index is read after the removal, so it reflects the shifted
            ' positions.
            PlanTree.Nodes.Remove(tn)

            iPos = PlanTree.Nodes.IndexOf(PrevTN)

            Dim newTn As New TreeNode
            newTn.Name = ResourceStrings.LookupString(7962) & iKey
            newTn.Text = sText
            newTn.ImageKey = sImage
            newTn.SelectedImageKey = sSelectedImage
            newTn.Tag = ResourceStrings.LookupString(37564) & iTagID
            PlanTree.Nodes.Insert(iPos, newTn)

            ' Only name, text, both image keys and tag are carried over to the rebuilt node, which
            ' is then selected before the order is handed to UpdateNodeOrder and RenumberSiblings.
            PlanTree.SelectedNode = newTn

            UpdateNodeOrder(iKey, iTagID)
            RenumberSiblings(newTn)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of MoveNodeUp: a last node stays, and the rebuilt node goes in just after the
    ''' following node. With A, B, C and A selected, removing A puts B at index 0, and inserting at
    ''' 0 + 1 gives B, A, C.
    ''' </summary>
    Private Sub MoveNodeDown(sender As Object, e As EventArgs) Handles MoveDownButton.Click
        Try
            If PlanTree.SelectedNode Is Nothing Then
                Exit Sub
            End If

            Dim tn As TreeNode = PlanTree.SelectedNode

            If Not String.Equals(Mid(tn.Tag.ToString, 1, 3), ResourceStrings.LookupString(37564)) Then
                Exit Sub
            End If

            If tn.NextNode Is Nothing Then
                Exit Sub
            End If

            Dim PrevTN As TreeNode, iKey As Integer, iTagID As Integer
            Dim sText As String, sImage As String, sSelectedImage As String
            Dim iPos As Integer

            PrevTN = tn.NextNode
            iKey = Integer.Parse(Mid(tn.Name, 2))
            iTagID = Integer.Parse(Mid(tn.Tag.ToString, 4))
            sText = tn.Text
            sImage = tn.ImageKey
            sSelectedImage = tn.SelectedImageKey
            PlanTree.Nodes.Remove(tn)

            iPos = PlanTree.Nodes.IndexOf(PrevTN)

            Dim newTn As New TreeNode
            newTn.Name = ResourceStrings.LookupString(7962) & iKey
            newTn.Text = sText
            newTn.ImageKey = sImage
            newTn.SelectedImageKey = sSelectedImage
            newTn.Tag = ResourceStrings.LookupString(37564) & iTagID
            ' Adding 1 to the next node's index places the rebuilt node after that node, not
            ' before it.
            PlanTree.Nodes.Insert(iPos + 1, newTn)

            PlanTree.SelectedNode = newTn

            UpdateNodeOrder(iKey, iTagID)
            RenumberSiblings(newTn)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Writes checklist changes at once: checking adds a row linking the selected node id to the
    ''' item's value, and unchecking deletes the matching row. ItemCheck is raised before the state
    ''' changes, so assigning e.NewValue decides the state that results. This blocks the change for
    ''' low access and while _isOverCheckIcon is set, and undoes it when the user cancels.
    ''' </summary>
    Private Sub HandleItemCheck(sender As Object, e As ItemCheckEventArgs) Handles PlanOptionChecks.ItemCheck
        Try
            If AccessLevel < 2 Then
                e.NewValue = e.CurrentValue
                Exit Sub
            End If
            ' While _dataLoaded is False, state changes pass through without any database write.
            If Not _dataLoaded Then Exit Sub
            ' With no selected item nothing is saved, but the new check state still applies.
            If PlanOptionChecks.SelectedIndex = -1 Then Exit Sub

            If _isOverCheckIcon Then
                e.NewValue = e.CurrentValue

                Exit Sub
            End If

            Dim iIndex As Integer = e.Index
            Dim AkText As AppGlobals.ComboItem = DirectCast(PlanOptionChecks.Items(iIndex), AppGlobals.ComboItem)
            Dim dbSpeicher As New DBDaten(AppGlobals.FDB)

            Dim bChecked As Boolean
            If e.NewValue = CheckState.Checked Then
                bChecked = True
            Else
                bChecked = False
            End If

            ' The node id comes from the selected tag after its three-character prefix; with no
            ' selected node this throws, and the Catch reports it.
            Dim id As Integer = CInt(Mid(PlanTree.SelectedNode.Tag.ToString, 4))

            If bChecked Then
                dbSpeicher.HoleDaten(ResourceStrings.LookupString(188951), True, False)
                Dim ldId As Integer = CInt(AkText.Value.ToString)

                Dim NewRow As DataRow = dbSpeicher.Tabelle.NewRow()
                NewRow(ResourceStrings.LookupString(60524)) = id
                NewRow(ResourceStrings.LookupString(40063)) = ldId
                dbSpeicher.Tabelle.Rows.Add(NewRow)
                dbSpeicher.Speichern("", Nothing)
            Else

                ' Unchecking an item whose uppercased text contains the looked-up marker needs
                ' confirmation; Cancel restores Checked and nothing is deleted.
                If AkText.DisplayText.ToUpper.Contains(ResourceStrings.LookupString(189055)) Then
                    If MsgBox(ResourceStrings.LookupString(189050), MsgBoxStyle.OkCancel, ResourceStrings.LookupString(29299)) = MsgBoxResult.Cancel Then
                        e.NewValue = CheckState.Checked
                        Exit Sub
                    End If
                End If

                Dim idLeistProzess As Integer = CType(AkText.Value.ToString, Integer)

                ' The query combines the item value and the node id, and the first matching row is
                ' deleted.
                dbSpeicher.HoleDaten(ResourceStrings.LookupString(189350) & idLeistProzess.ToString & ResourceStrings.LookupString(189327) & id.ToString, True, False)

                dbSpeicher.Tabelle.Rows(0).Delete()

                dbSpeicher.Speichern("", Nothing)
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Runs on MouseDown of PlanFeatureChecks and reads the pointer from Control.MousePosition
    ''' converted to client coordinates. A click with X above 15 sets _isDirty, and one at 15 or
    ''' less clears it: X 40 gives True, X 10 gives False. Users below access level 2 leave the flag
    ''' unchanged.
    ''' </summary>
    Private Sub HandleMouseMove(sender As Object, e As MouseEventArgs) Handles PlanFeatureChecks.MouseDown
        Dim mousepointer As Point
        mousepointer = PlanFeatureChecks.PointToClient(Control.MousePosition)

        If AccessLevel < 2 Then Exit Sub

        If mousepointer.X > 15 Then
            _isDirty = True
        Else
            _isDirty = False
        End If
    End Sub

#End Region

End Class
