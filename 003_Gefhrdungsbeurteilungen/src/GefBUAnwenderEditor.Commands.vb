' ReSharper disable InconsistentNaming

Imports lorreVel

Partial Public Class GefBUAnwenderEditor
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Renames the category part of the selected module node. The new name comes from a dialog, and
    ''' the stored "UB_KommentarKategorien" text is rewritten as new name, " : " and the old text
    ''' after the colon. The tree node is then updated to match. A module still used by activities
    ''' is renamed only after the user confirms.
    ''' </summary>
    Private Sub RenameSelectedModul()
        Dim gbmoduleindruecken As frmGbModulEin = Nothing
        Dim strKategorie As String

        Try

            ' Without a selected node there is no tag to look up, so the user gets a message and
            ' nothing else happens.
            If GefBaum.SelectedNode Is Nothing Then
                MsgBox(GefGlobales.gfPhrase(19036), MsgBoxStyle.Information, GefGlobales.gfPhrase(13649))
                Exit Sub
            End If


            ' The dialog is created here and disposed in the Finally block, so an early Exit Sub
            ' or an exception cannot leak it.
            gbmoduleindruecken = New frmGbModulEin(SecondConnection, True)


            With gbmoduleindruecken
                .Text = GefGlobales.gfPhrase(19068)
                .lbl1.Text = GefGlobales.gfPhrase(19068)
                .cbo1.Text = GefGlobales.gfPhrase(19045)

                Dim straus As List(Of String) = New List(Of String)
                Dim strTbdname As String = ""
                ' FreieModulNamenermiteln fills straus with the selectable module names. The list
                ' is copied into an array because ComboBox.Items.AddRange takes an array; an empty
                ' list gives an empty array and an empty drop-down.
                FreieModulNamenermiteln(straus, strTbdname, MainConnection)
                Dim strFreieNamen() As String = New String(straus.Count - 1) {}
                straus.CopyTo(strFreieNamen)
                .cbo2.Items.AddRange(strFreieNamen)

                ' Cancelling the dialog ends the rename. The Finally block still disposes the
                ' dialog.
                If .ShowDialog <> DialogResult.OK Then Exit Sub
            End With

            strKategorie = gbmoduleindruecken.cbo2.Text

            ' An empty choice is treated like a cancel, so no stored text is touched.
            If strKategorie = "" Then
                Exit Sub
            End If

            'Test ob Name bearbeitet wurde
            Dim hilf As Integer = GefBaum.SelectedNode.Text.indexof(":")
            ' The comparison uses the node text up to one character before the colon, which drops
            ' the space in front of it. Example: "Lärm : Staub" has the colon at 5, so "Lärm" is
            ' compared with the chosen name. A confirmation is only needed when the name actually
            ' changes.
            If Not String.Equals(GefBaum.SelectedNode.Text.Substring(0, hilf - 1), strKategorie) Then
                Dim meinDBDatenT3 As New DBDaten(MainConnection)
                ' The node tag serves here as the list id of the activities, and below as the
                ' UB_ID of the subgroup row.
                meinDBDatenT3.HoleDaten("SELECT TA_ID FROM tb_ta_taetigkeiten WHERE TA_IDListe=" & GefBaum.SelectedNode.Tag.ToString, True)
                If meinDBDatenT3.AnzahlZeilen > 0 Then
                    ' Activities that reference this module would show the new name, so the user
                    ' can stop the rename at this point.
                    If MsgBox(GefGlobales.gfPhrase(17754), MsgBoxStyle.YesNo, GefGlobales.gfPhrase(13649)) = MsgBoxResult.No Then Exit Sub
                End If
            End If

            'nun wird die neue Bezeichnung in die Kategorienbezeichnung eingetragen
            Dim meinDBDaten3 As New DBDaten(MainConnection)
            ' Only the first returned row is read and rewritten.
            meinDBDaten3.HoleDaten("SELECT UB_KommentarKategorien FROM tb_ub_untergruppen WHERE UB_ID=" & GefBaum.SelectedNode.Tag.ToString, True)
            ' The node text's colon index is reused on the stored value, so both must share the
            ' same prefix length. Everything from two characters after the colon is kept. Example:
            ' "Lärm : Staub" gives hilf = 5, and the new value is "Neu : " & "Staub".
            Dim strNeuerName As String = strKategorie & " : " & meinDBDaten3.Tabelle.Rows(0).Item("UB_KommentarKategorien").ToString.Substring(hilf + 2, meinDBDaten3.Tabelle.Rows(0).Item("UB_KommentarKategorien").ToString.Length - hilf - 2)
            meinDBDaten3.Tabelle.Rows(0).Item("UB_KommentarKategorien") = strNeuerName
            ' The row is saved before the tree text changes, so a failed save leaves the node
            ' showing the old name.
            meinDBDaten3.Speichern()
            GefBaum.SelectedNode.Text = strNeuerName


        Catch ex As Exception
            jvErr(ex, True, , , , gfPhrase(6526))
        Finally
            If gbmoduleindruecken IsNot Nothing Then gbmoduleindruecken.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' These menu handlers only forward to the matching command methods, so menu wiring and command
    ''' logic stay separate.
    ''' </summary>
    Private Sub ForwardToAddModuleNode(sender As Object, e As EventArgs) Handles NewModuleMenuItem.Click
        AddModuleNode()
    End Sub

    Private Sub ForwardToCopyStandardModule(sender As Object, e As EventArgs) Handles StandardModuleCopyMenuItem.Click
        CopyStandardModule()
    End Sub

    Private Sub ForwardToImportUserModule(sender As Object, e As EventArgs) Handles UserModuleImportMenuItem.Click
        ImportUserModule()
    End Sub

    Private Sub ForwardToRVKennenneuAufnehmen(sender As Object, e As EventArgs) Handles NewSectionMenuItem.Click
        RVKennenneuAufnehmen()
    End Sub

    Private Sub ForwardToSKenneNeuaufnehmen(sender As Object, e As EventArgs) Handles NewHazardMenuItem.Click
        SKenneNeuaufnehmen()
    End Sub

    Private Sub ForwardToSKMaßnahmeNeuAufnehmen(sender As Object, e As EventArgs) Handles NewQuestionMenuItem.Click
        SKMaßnahmeNeuAufnehmen()
    End Sub

    Private Sub ForwardToSKMaßnahmeNeu2Aufnehmen(sender As Object, e As EventArgs) Handles NewMeasureMenuItem.Click
        SKMaßnahmeNeu2Aufnehmen()
    End Sub

    Private Sub CollectCheckedNodes(sender As Object, e As EventArgs) Handles CopyMenuItem.Click
        ' The copy buffer is emptied on every copy, even when nothing is selected. In that case a
        ' later paste finds no nodes, and the paste button keeps its previous state.
        SelectedNodePath.Clear()
        If GefBaum.SelectedNode IsNot Nothing Then

            Dim anzElemente As Integer = _selectedNodes.Count
            If anzElemente > 0 Then
                Dim dbDaten As New DBDaten(MainConnection)
                ' Nodes are copied in their selection order, which is the order PasteNodes will
                ' later see them in.
                For index = 0 To _selectedNodes.Count - 1
                    SelectedNodePath.Add(_selectedNodes(index))
                Next
                ' Paste becomes available only once at least one node was copied.
                PasteButton.Enabled = True
            End If

        End If

    End Sub

    Private Sub ForwardToPasteNodes(sender As Object, e As EventArgs) Handles PasteMenuItem.Click, PasteButton.Click
        PasteNodes()
    End Sub

    ''' <summary>
    ''' Enter in the entry box is swallowed instead of being inserted. When a level-1 tree node is
    ''' selected, focus moves back to the tree. Every other key passes through unchanged.
    ''' </summary>
    Private Sub HandleDigitKeyPress(sender As Object, e As KeyPressEventArgs) Handles EntryTextBox.KeyPress
        Dim aussare As Integer
        Dim strin As Integer
        Dim i As Integer

        ' Prüfen, ob das gedrückte Zeichen ein Eingabetaste
        strin = Asc(e.KeyChar)
        ' 13 is the character code of Enter.
        aussare = 13
        Select Case strin
            Case Is = aussare
                i = 48
                With e
                    ' The key char is replaced by code 48 ("0"), but Handled = True keeps the text
                    ' box from inserting any character at all.
                    .KeyChar = ChrW(i)
                    .Handled = True
                End With
                ' Focus moves only for level-1 nodes; at other levels the Enter is just
                ' suppressed.
                If GefBaum.SelectedNode IsNot Nothing Then
                    If GefBaum.SelectedNode.Level = 1 Then
                        GefBaum.Select()
                    End If
                End If

            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' Turns a description such as a section label into an integer key, so descriptions sort in a
    ''' fixed order in a SortedList. Dots are removed first. A leading "w" maps to 70000 plus the
    ''' number that follows. Any other first letter gives (letter code − 64) × 10000, plus the three
    ''' characters at positions 2–4 × 10, plus the digit at position 6 when position 5 is a colon.
    ''' </summary>
    Private Function ParseSortKey(ByVal st1 As String) As Integer

        Try
            Dim itmp As Integer
            Dim stmp As String
            itmp = 0
            ' Removing the dots lets "B.012" and "B012" parse the same way. This is also why the
            ' leading "." added to active entries does not change their key.
            stmp = st1.Replace(".", "")
            st1 = stmp
            ' Example: "w15" gives 70000 + 15 = 70015.
            If st1(0) = "w" Then

                itmp = 70000 + CInt(st1.Substring(1))

            Else
                ' Example: "C 012:4" gives 3 × 10000 = 30000. "012" adds 120, and ":4" adds 4, for
                ' a key of 30124.
                itmp = (Asc(st1(0)) - 64) * 10000
                ' When the rest of the string is exactly "A", only the letter part counts, so "BA"
                ' gives 20000.
                If st1.Substring(1) = "A" Then

                Else
                    itmp = itmp + CInt(st1.Substring(2, 3)) * 10
                End If

                ' A string shorter than six characters throws here. The Catch reports the error,
                ' and the function then returns 0.
                If st1.Substring(5, 1).Contains(":") Then
                    itmp = itmp + CInt(st1.Substring(6, 1))
                End If
            End If

            Return itmp
        Catch ex As Exception
            jvErr(ex, True, , , , gfPhrase(6526))
        End Try
    End Function

    ''' <summary>
    ''' Wird verwendet als Basis für die Intermedierliste
    ''' </summary>
    ''' <param name="strFreiliste">Liste im Text der Ausgaben </param>
    Private Sub LoadDescriptionLists(strFreiliste As List(Of String))
        Try
            ' The keys come from ParseSortKey, so the items reach the combo and the list in key
            ' order rather than query order. A repeated key makes Add throw, which ends filling
            ' through the Catch below.
            Dim IntermedierListe As SortedList(Of Integer, ValueDescriptionPair) = New SortedList(Of Integer, ValueDescriptionPair)
            'Löschen von Intermedierliste
            YellowFolderCombo.Items.Clear()
            ' Both target controls are cleared first, so each call rebuilds them completely.
            YellowFolderList.Items.Clear()

            Dim hilfsvalue As ValueDescriptionPair
            Dim KeyName As Integer
            Dim Aktivlistvalue As Boolean
            Dim bool2 As Boolean
            Dim MeinBetriebsanweisingDBDaten, MeinUSERdBDaten As DBDaten
            MeinBetriebsanweisingDBDaten = New DBDaten(DATBAUNEU)
            MeinUSERdBDaten = New DBDaten(DATBAUNEU)
            Dim myDBDaten1 As New DBDaten(GefVerbindung)
            '
            'Freiliste Abfragen
            '
            Select Case strFreiliste.Count()
                ' With no names given, one fixed query fills only the combo. Aktivlistvalue = True
                ' then skips the second list entirely.
                Case 0
                    Aktivlistvalue = True
                    MeinBetriebsanweisingDBDaten.HoleDaten(gfPhrase(17451), True)
                ' Both queries are built by joining the names with the separator phrase and
                ' appending " = 1" to the last one. Example: ["a","b"] gives prefix & "a" &
                ' separator & "b = 1" & suffix. At least one name is guaranteed by this branch.
                Case Else
                    Aktivlistvalue = False
                    Dim strUBBez As String
                    Dim strDBAbfrage As String
                    Dim anzahl As Integer = strFreiliste.Count()
                    strDBAbfrage = gfPhrase(17505)
                    strUBBez = gfPhrase(17580)
                    ' The loop stops one name short because the last name gets " = 1" instead of a
                    ' separator.
                    For index = 0 To anzahl - 2
                        strDBAbfrage = strDBAbfrage & strFreiliste(index) & gfPhrase(14463)
                        strUBBez = strUBBez & strFreiliste(index) & gfPhrase(14463)
                    Next
                    strDBAbfrage = strDBAbfrage & strFreiliste(anzahl - 1) & " = 1"
                    strDBAbfrage += gfPhrase(17655)
                    strUBBez = strUBBez & strFreiliste(anzahl - 1) & " = 1"
                    strUBBez += gfPhrase(18186)
                    MeinBetriebsanweisingDBDaten.HoleDaten(strDBAbfrage, True)
                    MeinUSERdBDaten.HoleDaten(strUBBez, True)
            End Select

            Dim meindbdatenliste1 As DataRow
            For Each meindbdatenliste1 In MeinBetriebsanweisingDBDaten.Tabelle.Rows
                hilfsvalue = New ValueDescriptionPair(meindbdatenliste1.Item("UB_kategorien"), meindbdatenliste1.Item("UB_Bezeichnung").ToString)
                ' The key is taken from the description, so two rows with the same parsed key
                ' cannot both be added.
                KeyName = ParseSortKey(hilfsvalue.Description)
                IntermedierListe.Add(KeyName, hilfsvalue)
            Next meindbdatenliste1

            'und nun einfügen
            For Each itmtmp As KeyValuePair(Of Integer, ValueDescriptionPair) In IntermedierListe
                YellowFolderCombo.Items.Add(itmtmp.Value)
            Next

            ' The second list is filled only when names were passed, because only then was its
            ' query run.
            If Not Aktivlistvalue Then
                '
                'Zweite Liste Abfragen
                '
                IntermedierListe.Clear()

                For Each meindbdatenliste1 In MeinUSERdBDaten.Tabelle.Rows

                    ' A null UB_aktiv counts as inactive.
                    If meindbdatenliste1.Item("UB_aktiv") Is DBNull.Value Then
                        bool2 = False
                    Else
                        bool2 = meindbdatenliste1.Item("UB_aktiv")
                    End If
                    ' Active entries get a leading "." in their text as a visible marker.
                    If bool2 Then
                        hilfsvalue = New ValueDescriptionPair(meindbdatenliste1.Item("UB_kategorien"), "." & meindbdatenliste1.Item("UB_Bezeichnung").ToString)
                    Else
                        hilfsvalue = New ValueDescriptionPair(meindbdatenliste1.Item("UB_kategorien"), meindbdatenliste1.Item("UB_Bezeichnung").ToString)
                    End If
                    ' The key comes from the raw description without the marker. ParseSortKey
                    ' would strip the dot anyway.
                    KeyName = ParseSortKey(meindbdatenliste1.Item("UB_Bezeichnung").ToString)
                    IntermedierListe.Add(KeyName, hilfsvalue)

                Next meindbdatenliste1

                For Each itmtmp2 As KeyValuePair(Of Integer, ValueDescriptionPair) In IntermedierListe
                    YellowFolderList.Items.Add(itmtmp2.Value)
                Next
            End If

        Catch ex As Exception
            jvErr(ex, True, , , , gfPhrase(6526))
        End Try

    End Sub

    ''' <summary>
    ''' Liefert die FreiListBoxen
    ''' </summary>
    ''' <param name="strArray">Die Ausgabe Listenelemente</param>
    ''' <param name="freibool">Für freie Kopie Bez </param>
    ''' <param name="swAnzeigeart"></param>
    Private Sub FillListItems(strArray As List(Of String), freibool As Boolean, swAnzeigeart As Boolean)

        ' Fills one of the two Rgw controls from the same query. With freibool True, rows whose
        ' category is not in strArray go to RgwCombo as choices. With False, rows whose category
        ' is in strArray go to RgwList as assigned entries. swAnzeigeart True shows only the
        ' formatted label; False adds ":" and the raw text.
        Dim MeinBetriebsanweisingDBDaten As DBDaten

        Try

            MeinBetriebsanweisingDBDaten = New DBDaten(DATBAUNEU)

            Dim hilf As String = ""
            Dim label2 As String = ""
            Dim strtmp As String = ""

            ''Freiliste Abfragen

            Dim strhilf As String
            strhilf = gfPhrase(18230)

            ' The base query gets one of two endings, chosen by whether free or assigned entries
            ' are being listed.
            If (freibool) Then

                strhilf = strhilf & gfPhrase(18298)
            Else
                strhilf = strhilf & gfPhrase(18328)

            End If

            MeinBetriebsanweisingDBDaten.HoleDaten(strhilf, True)
            Dim meindbdatenliste1 As DataRow
            Dim bool5 As Boolean
            Dim artrec() As String
            For Each meindbdatenliste1 In MeinBetriebsanweisingDBDaten.Tabelle.Rows
                bool5 = False

                ' Categories are compared as strings against strArray, so the values in strArray
                ' must be in the same text form as the column's ToString.
                If strArray.Contains(meindbdatenliste1.Item("UB_kategorien").ToString) Then
                    If freibool = False Then
                        bool5 = True
                    End If

                Else
                    If freibool = True Then
                        bool5 = True
                    End If

                End If
                If bool5 Then
                    hilf = meindbdatenliste1.Item(gfPhrase(4545)).ToString
                    artrec = Split(hilf, ":")

                    artrec(0) = RTrim(artrec(0))

                    If artrec.Length > 1 Then
                        artrec(1) = ":" & artrec(1)
                    End If

                    label2 = GefGlobales.fcRgwAusgabeText(meindbdatenliste1.Item(gfPhrase(18316)).ToString)

                    ' Example with swAnzeigeart False: label "L1" and text "Lärm" give "L1:Lärm".
                    ' An empty text leaves just "L1".
                    If swAnzeigeart Then
                        strtmp = label2

                    Else
                        If hilf <> "" Then
                            strtmp = label2 & ":" & hilf
                        Else
                            strtmp = label2
                        End If
                    End If

                    ' A row with an empty category or display text triggers a message but is still
                    ' added below.
                    If meindbdatenliste1.Item("UB_kategorien").ToString = "" Or strtmp = "" Then

                        MsgBox(gfPhrase(18308))

                    End If

                    If freibool Then
                        RgwCombo.Items.Add(New ValueDescriptionPair(meindbdatenliste1.Item("UB_kategorien"), strtmp))
                    Else
                        ' In the assigned list, a row whose lowercase UB_aktiv equals the compared
                        ' phrase gets a leading "." marker, the same marker LoadDescriptionLists
                        ' uses.
                        If meindbdatenliste1.Item("UB_aktiv").ToString.ToLower = gfPhrase(18365) Then
                            strtmp = "." & strtmp
                        End If
                        RgwList.Items.Add(New ValueDescriptionPair(meindbdatenliste1.Item("UB_kategorien"), strtmp))

                    End If


                End If
            Next meindbdatenliste1


        Catch ex As Exception
            jvErr(ex, True, , , , gfPhrase(6526))
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds both Rgw controls from strArray: the combo gets the unassigned entries and the list
    ''' the assigned ones. Layout is suspended around the clear-and-fill so the controls are not
    ''' redrawn item by item.
    ''' </summary>
    Private Sub RefreshListBoxes(strArray As List(Of String))

        Try
            With RgwCombo
                .SuspendLayout()
                RgwList.SuspendLayout()
                ' Both controls are cleared here because FillListItems only adds items.
                RgwCombo.Items.Clear()
                RgwList.Items.Clear()
                FillListItems(strArray, True, False)
                FillListItems(strArray, False, False)
                RgwCombo.ResumeLayout()
                RgwList.ResumeLayout()

            End With

        Catch ex As Exception
            jvErr(ex, True, , , , gfPhrase(6526))
        End Try
    End Sub

    ''' <summary>
    ''' Reads three settings of every selected node, in three separate passes of per-node queries,
    ''' into the check boxes and the info text box. Each value is also stored in _measureValues,
    ''' keyed by the node tag as an integer. Each check box ends up showing the value of the last
    ''' node whose query returned exactly one row.
    ''' </summary>
    Private Sub LoadNodeCheckStates()
        Dim bWert As Boolean
        Try
            Dim meinDBDaten As New DBDaten(MainConnection)
            ' The box is reset first, so with no selected nodes it shows unchecked.
            InstructionCheck.Checked = False

            For Each knoten As TreeNode In _selectedNodes
                Dim bErgebnis As Boolean = meinDBDaten.HoleDaten(gfPhrase(19964) & knoten.Tag.ToString, True)
                ' When a node does not return exactly one row, bWert keeps the previous node's
                ' value, and that value is also stored for this node below.
                If meinDBDaten.AnzahlZeilen = 1 Then
                    If meinDBDaten.Tabelle.Rows(0).Item(gfPhrase(19462)) Is DBNull.Value Then
                        bWert = False
                    Else
                        bWert = CBool(meinDBDaten.Tabelle.Rows(0).Item(gfPhrase(19462)))
                    End If
                    If bWert Then
                        InstructionCheck.Checked = True
                    Else
                        InstructionCheck.Checked = False
                    End If
                End If
                ' _measureValues is written only when it already holds entries. The tag must then
                ' be a valid key there.
                If _measureValues.Count > 0 Then
                    _measureValues(CInt(knoten.Tag)).Unterw = bWert
                End If
            Next

            ' The second pass works like the first but fills the operator check box and the
            ' Betriebsanw value.
            OperatorCheck.Checked = False
            For Each knoten As TreeNode In _selectedNodes
                meinDBDaten.HoleDaten(gfPhrase(19964) & knoten.Tag.ToString, True)
                If meinDBDaten.AnzahlZeilen = 1 Then
                    If meinDBDaten.Tabelle.Rows(0).Item(gfPhrase(18358)) Is DBNull.Value Then
                        bWert = False
                    Else
                        bWert = CBool(meinDBDaten.Tabelle.Rows(0).Item(gfPhrase(19510)))
                    End If
                    If bWert Then
                        OperatorCheck.Checked = True
                    Else
                        OperatorCheck.Checked = False
                    End If
                End If
                If _measureValues.Count > 0 Then
                    _measureValues(CInt(knoten.Tag)).Betriebsanw = bWert
                End If
            Next

            ' The info text is shown only when all selected nodes agree. Example: "x","x" gives
            ' "x"; "x","y" gives "" and stops the loop. The stop happens before the mismatching
            ' node and any later nodes get a value in _measureValues.
            Dim strAngabe As String
            Dim bErster As Boolean
            strAngabe = ""
            bErster = True
            For Each knoten As TreeNode In _selectedNodes
                meinDBDaten.HoleDaten(gfPhrase(19964) & knoten.Tag.ToString, True)
                If meinDBDaten.AnzahlZeilen = 1 Then
                    If bErster Then
                        strAngabe = meinDBDaten.Tabelle.Rows(0).Item(gfPhrase(6073)).ToString
                        bErster = False
                    ElseIf strAngabe <> meinDBDaten.Tabelle.Rows(0).Item(gfPhrase(6073)).ToString Then
                        strAngabe = ""
                        Exit For
                    End If
                End If
                If _measureValues.Count > 0 Then
                    _measureValues(CInt(knoten.Tag)).Angabetext = strAngabe
                End If
            Next
            ' Either the shared text or an empty string, never the text of a single differing
            ' node.
            InfoTextBox.Text = strAngabe

        Catch ex As Exception
            jvErr(ex, True, , , , gfPhrase(6526))
        End Try
    End Sub

    Private Sub OnPrintClick(sender As Object, e As EventArgs) Handles PrintButton.Click
        ' _isLoaded is reset before each print and passed into the report call as its last
        ' argument.
        _isLoaded = False
        BuildAndShowReport()
    End Sub

    ''' <summary>
    ''' Builds a two-table DataSet for the selected node, a header query and a detail query, and
    ''' hands it to clsBerichteKreieren. Each detail row first gets a computed comment column, and
    ''' its text columns get a character replacement. No selected node makes CInt(Tag) throw, which
    ''' the Catch reports.
    ''' </summary>
    Private Sub BuildAndShowReport()
        Try
            Dim meinDBDatenKopf As New DBDaten(MainConnection)
            Dim meinDBDatenDetail As New DBDaten(MainConnection)
            Dim strSqlKopf As String = ""
            strSqlKopf = gfPhrase(18395) & CInt(GefBaum.SelectedNode.Tag) & gfPhrase(16529)
            Dim bErgebnis As Boolean = meinDBDatenKopf.HoleDaten(strSqlKopf, True)

            Dim strSqlDetail As String = gfPhrase(16608)
            strSqlDetail = strSqlDetail & gfPhrase(31845) & CInt(GefBaum.SelectedNode.Tag)
            ' The ending of the detail query is chosen by database type, compared in upper case.
            If String.Equals(MainConnection.DBType.ToUpper(), gfPhrase(20140)) Then
                strSqlDetail += gfPhrase(31873)
            Else
                strSqlDetail += gfPhrase(31921)
            End If
            meinDBDatenDetail.HoleDaten(strSqlDetail, True)
            ' This extra column holds the comment computed per row below. It is added after
            ' loading, so the query need not return it.
            meinDBDatenDetail.Tabelle.Columns.Add(gfPhrase(6578), Type.GetType(gfPhrase(11273)))

            Dim berichte As clsBerichteKreieren
            Dim dsBericht As DataSet
            Dim iNegativ As Integer
            Dim htParameter As Hashtable
            Dim strDatum As String

            For Each zeile As DataRow In meinDBDatenDetail.Tabelle.Rows
                Dim strZusatz As String = ""
                Dim strKommentar As String = ""
                Dim art As Bestimmungsart
                ' The short/long check box decides whether HoleKommentarzurAusgabe builds the
                ' short or the long comment form.
                If RgwShortCheck.Checked Then
                    art = Bestimmungsart.Kurz
                Else
                    art = Bestimmungsart.Lang
                End If
                ' HoleKommentarzurAusgabe returns the comment and also fills strZusatz with
                ' additional text.
                strKommentar = GefGlobales.HoleKommentarzurAusgabe(Integer.Parse(zeile.Item(gfPhrase(31957)).ToString), 1, "", strZusatz, art)
                ' The same replacement is applied to the comment, the additional text and the
                ' existing text column, so all report text is formatted alike.
                strKommentar = strKommentar.Replace(gfPhrase(10836), gfPhrase(10827))
                zeile.Item(gfPhrase(6578)) = strKommentar
                strZusatz = strZusatz.Replace(gfPhrase(10836), gfPhrase(10827))
                Dim objAngabe As Object = zeile.Item(gfPhrase(6073))
                objAngabe = objAngabe.ToString.Replace(gfPhrase(10836), gfPhrase(10827))
                ' When there is additional text, it is placed in front of the existing text with a
                ' separator; otherwise the existing text stays as it is.
                If strZusatz <> "" Then
                    zeile.Item(gfPhrase(6073)) = strZusatz & gfPhrase(10827) & objAngabe.ToString
                Else
                    zeile.Item(gfPhrase(6073)) = objAngabe.ToString
                End If
            Next

            berichte = New clsBerichteKreieren(gRepDef, gUserDocPath)
            dsBericht = New DataSet
            meinDBDatenKopf.Tabelle.TableName = gfPhrase(31948)
            meinDBDatenDetail.Tabelle.TableName = gfPhrase(31998)
            ' The tables are added under fixed names, which the report definition is looked up
            ' against.
            dsBericht.Tables.Add(meinDBDatenKopf.Tabelle)
            dsBericht.Tables.Add(meinDBDatenDetail.Tabelle)
            dsBericht.AcceptChanges()
            ' Header rows with null key columns get distinct negative values −1, −2, and so on.
            ' Two such rows never share a key, and no null key remains in the relation column.
            iNegativ = -1

            ' Example: two headers with a null first column and one with a null second column
            ' receive −1, −2 and −3 in visiting order.
            For Each zeile As DataRow In meinDBDatenKopf.Tabelle.Rows
                If IsDBNull(zeile.Item(gfPhrase(31980))) Then
                    zeile.Item(gfPhrase(31972)) = iNegativ
                    iNegativ = iNegativ - 1
                End If
                If IsDBNull(zeile.Item(gfPhrase(32540))) Then
                    zeile.Item(gfPhrase(32540)) = iNegativ
                    iNegativ = iNegativ - 1
                End If
            Next

            If dsBericht.Relations.Count = 0 Then
                ' The relation links the header key column to the detail column. It is added only
                ' if the DataSet has none yet.
                dsBericht.Relations.Add(gfPhrase(8204), meinDBDatenKopf.Tabelle.Columns(gfPhrase(31972)), meinDBDatenDetail.Tabelle.Columns(gfPhrase(5579)))
            End If

            ' The parameters pass titles, company name, node text, today's short date and three
            ' image paths under the application folder to the report.
            htParameter = New Hashtable
            htParameter.Add(gfPhrase(11593), gfPhrase(32533))
            htParameter.Add(gfPhrase(6734), GefGlobales.Unternehmensnahme)
            htParameter.Add(gfPhrase(11645), GefGlobales.Unternehmensnahme)
            htParameter.Add(gfPhrase(11627), GefBaum.SelectedNode.Text)
            strDatum = Now.ToShortDateString
            htParameter.Add(gfPhrase(11666), strDatum)
            htParameter.Add(gfPhrase(6805), gfPhrase(32571))
            htParameter.Add(gfPhrase(11606), gfPhrase(32563))
            htParameter.Add(gfPhrase(11768), Application.StartupPath & GefGlobales.gStrBildPfad & gfPhrase(11720))
            htParameter.Add(gfPhrase(11730), Application.StartupPath & GefGlobales.gStrBildPfad & gfPhrase(11684))
            htParameter.Add(gfPhrase(32559), Application.StartupPath & GefGlobales.gStrBildPfad & gfPhrase(32607))

            ' The report is created from the DataSet, the named layout, the parameters and the
            ' company logo read through the connection.
            berichte.SchreibeBericht(dsBericht, gfPhrase(32579), htParameter, strMisc, strLLPfad, GefGlobales.GefVerbindung, JVDB.HoleLogoAlsBild(GefGlobales.GefVerbindung), False, "", GefGlobales.AmsIstScharf, GefGlobales.amsBild, "", 0, _isLoaded)

        Catch ex As Exception
            jvErr(ex, True, , , , gfPhrase(6526))
        End Try
    End Sub

    ''' <summary>
    ''' Enter in the combo assigns the current choice. This also covers choices made while the
    ''' drop-down is closed.
    ''' </summary>
    Private Sub OnKeyDownEnter(sender As Object, e As KeyEventArgs) Handles RgwCombo.KeyUp
        If e.KeyCode = Keys.Enter Then
            AssignSelected()
        End If
    End Sub

    ''' <summary>
    ''' Typing closes the open drop-down so the typed text is not overwritten by the list.
    ''' </summary>
    Private Sub CloseDropDown(sender As Object, e As EventArgs) Handles RgwCombo.TextUpdate
        If RgwCombo.DroppedDown = True Then RgwCombo.DroppedDown = False
    End Sub

    ''' <summary>
    ''' Assigns only when the choice was committed from an open drop-down. Keyboard commits with the
    ''' list closed are left to the Enter handler, so the same choice is not assigned twice.
    ''' </summary>
    Private Sub CloseDropDownAndApply(sender As Object, e As EventArgs) Handles RgwCombo.SelectionChangeCommitted
        Dim dropstatus As Boolean = RgwCombo.DroppedDown
        If dropstatus = True Then
            RgwCombo.DroppedDown = False
            AssignSelected()
        End If
    End Sub


    ''' <summary>
    ''' The delete button removes the selected assignment through UnassignSelected.
    ''' </summary>
    Private Sub ForwardToUnassignSelected(sender As Object, e As EventArgs) Handles RgwDeleteButton.Click
        UnassignSelected()
    End Sub

    Private Sub OnListMouseDown(sender As Object, e As MouseEventArgs) Handles RgwList.MouseDown
        Select Case e.Button
            ' A left click opens the rule set and then clears the selection, so the next click on
            ' the same item still counts as a new selection.
            Case Is = MouseButtons.Left
                OpenRuleSet()
                RgwList.ClearSelected()
            ' Any other button selects the item under the cursor before the context action runs.
            ' IndexFromPoint gives −1 over empty space, and in that case the selection stays
            ' unchanged.
            Case Else
                Dim posit As Integer
                Dim sender2 As ListBox
                sender2 = sender
                With sender2
                    Dim p As Point = .PointToClient(Cursor.Position)
                    posit = .IndexFromPoint(p)
                    If posit >= 0 Then
                        .SelectedIndex = posit
                    End If
                End With
        End Select

    End Sub

End Class
