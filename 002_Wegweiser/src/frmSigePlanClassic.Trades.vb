' Manages trade entries in a four-level plan tree: adding chosen trades under a top-level node,
' renumbering siblings, loading one entry into the detail controls, switching a leaf between
' stored and not stored, filling two checked lists, warning about plan conflicts and renaming
' nodes. Each node's Tag holds a three-character prefix that marks its level, followed by a record
' id, and leaf entries sit three levels below their top-level node. Data goes through DBDaten:
' HoleDaten loads a table, rows are edited, and Speichern persists them. The methods that change
' data first return when AccessLevel is below 2 and set bGanzAnders to True after saving, and
' errors are passed to clsJvErr.jvErr instead of being rethrown.
Imports lorreVel

Partial Public Class frmSigePlanClassic
    Inherits Form

    '' enthält die Nummer des gerade ausgewählten Bauvorhabens


#Region "Gewerke Anlegen"


    ''' <summary>
    ''' Finds the top-level node of the current selection and lets the user pick trades in a dialog.
    ''' It then saves one row per chosen trade, creates the matching standard or custom entry, and
    ''' selects and clicks the newly added child node. The tree must not be empty and a node must be
    ''' selected, otherwise a message is shown and nothing is written.
    ''' </summary>
    Private Sub AddSelectedEntries()

        Try
            ' Levels below 2 leave silently, before any message or dialog.
            If AccessLevel < 2 Then Exit Sub

            Dim gAktuellerOberknoten As TreeNode = Nothing

            Dim Auswahl As New frmSigeGewAuswahl

            With Auswahl
                .Text = ResourceStrings.LookupString(399222)
                .HintLabel.Text = ResourceStrings.LookupString(399206)
                .TitleLabel.Text = ResourceStrings.LookupString(438147)

                ' Both checks come before any access to SelectedNode.Tag, so an empty tree or a
                ' missing selection never reaches the Tag parsing below.
                If PlanTree.Nodes.Count = 0 Then
                    MsgBox(ResourceStrings.LookupString(132636), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                ElseIf PlanTree.SelectedNode Is Nothing Then
                    MsgBox(ResourceStrings.LookupString(132673), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If

                ' Climbs from the selection to its top-level ancestor: the first three Tag
                ' characters identify the level, and the case sets how many Parent steps to take
                ' (0 to 3). A prefix that matches no case leaves the variable Nothing, and the
                ' next line then exits without a message.
                Select Case Mid(PlanTree.SelectedNode.Tag.ToString, 1, 3)
                    Case ResourceStrings.LookupString(37564)
                        gAktuellerOberknoten = PlanTree.SelectedNode
                    Case ResourceStrings.LookupString(11633)
                        gAktuellerOberknoten = PlanTree.SelectedNode.Parent
                    Case ResourceStrings.LookupString(11623)
                        gAktuellerOberknoten = PlanTree.SelectedNode.Parent.Parent
                    Case ResourceStrings.LookupString(11629)
                        gAktuellerOberknoten = PlanTree.SelectedNode.Parent.Parent.Parent
                End Select

                If gAktuellerOberknoten Is Nothing Then Exit Sub
                ' The Tag after its three-character prefix is the record id; for example, a prefix
                ' followed by "42" gives knote 42. aktOE is the node Name without its first
                ' character, and a non-numeric remainder throws into the Catch below.
                Dim knote As Integer = Integer.Parse(Mid(gAktuellerOberknoten.Tag.ToString, 4))
                Dim aktOE As Integer = Integer.Parse(Mid(gAktuellerOberknoten.Name, 2))
                Dim adr As New DBDaten(AppGlobals.FDB)
                ' Rows(0) on the next line assumes this query, filtered by PlanId, returns at
                ' least one row; an empty result throws into the Catch.
                adr.HoleDaten(ResourceStrings.LookupString(84433) & PlanId, True, False)

                Dim MAAuswahl As New frmMAFunktionzuOE(knote, adr.Tabelle.Rows(0)(ResourceStrings.LookupString(58040)).ToString, AccessLevel)

                MAAuswahl.lblText = gAktuellerOberknoten.Text.ToString


                ' A fresh dictionary means only the dialog's choices are in it; each key is a
                ' trade id as a string, and each value is a key string.
                MAAuswahl.DicNeu = New Dictionary(Of String, String)
                ' ActiveTab is switched to SiGePlan only while the dialog is open and is restored
                ' right after it closes.
                Dim svklar As AppGlobals.SelectedTabNames = AppGlobals.ActiveTab
                AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.SiGePlan

                ' The result is stored before Dispose, so it can still be tested; any result other
                ' than OK writes nothing.
                Dim showd As DialogResult = MAAuswahl.ShowDialog
                MAAuswahl.Dispose()
                AppGlobals.ActiveTab = svklar

                If showd <> Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If

                Dim neuKnoten As DBDaten = New DBDaten(AppGlobals.FDB)
                neuKnoten.HoleDaten(ResourceStrings.LookupString(133003), True, False)
                Dim GewerkId As Integer
                Dim Schluessel As String
                Dim dro As DataRow
                Dim neuZ As Integer

                ' Reading Keys(n) and Values(n) by position depends on both collections
                ' enumerating in the same order, which holds for a Dictionary that is not modified
                ' during the loop.
                For n As Integer = 0 To MAAuswahl.DicNeu.Count - 1
                    GewerkId = CInt(MAAuswahl.DicNeu.Keys(n))
                    Schluessel = MAAuswahl.DicNeu.Values(n)
                    dro = neuKnoten.Tabelle.NewRow
                    dro(ResourceStrings.LookupString(44659)) = knote
                    dro(ResourceStrings.LookupString(40747)) = GewerkId

                    ' Ids below 100000 are read through the secondary connection and get a
                    ' standard entry; other ids are read through FDB and get a custom entry. For
                    ' example, 4711 takes the first branch and 100000 takes the second.
                    If GewerkId < 100000 Then
                        Dim dbg As New DBDaten(AppGlobals.SecondaryConnection)

                        dbg.HoleDaten(ResourceStrings.LookupString(438245) & GewerkId.ToString, False, False)
                        dro(ResourceStrings.LookupString(46883)) = ResourceStrings.LookupString(46895)
                        neuKnoten.Tabelle.Rows.Add(dro)
                        ' The row is saved before the insert call, which reads two columns of dro
                        ' after the save. Rows(0) of dbg assumes the lookup found the trade.
                        neuKnoten.Speichern("", Nothing)

                        bGanzAnders = True

                        neuZ = InsertStandardEntry(aktOE, CInt(dro(ResourceStrings.LookupString(36576)).ToString), CInt(dro(ResourceStrings.LookupString(40747)).ToString),
                            dbg.Tabelle.Rows(0)(ResourceStrings.LookupString(9759)).ToString,
                        dbg.Tabelle.Rows(0)(ResourceStrings.LookupString(57551)).ToString, knote)
                    Else
                        Dim dbg As New DBDaten(AppGlobals.FDB)

                        dbg.HoleDaten(ResourceStrings.LookupString(95948) & GewerkId.ToString, False, False)
                        dro(ResourceStrings.LookupString(46883)) = ResourceStrings.LookupString(132966)
                        neuKnoten.Tabelle.Rows.Add(dro)
                        neuKnoten.Speichern("", Nothing)

                        bGanzAnders = True

                        neuZ = InsertCustomEntry(aktOE, CInt(dro(ResourceStrings.LookupString(36576)).ToString), CInt(dro(ResourceStrings.LookupString(40747)).ToString),
                             dbg.Tabelle.Rows(0)(ResourceStrings.LookupString(57376)).ToString,
                        dbg.Tabelle.Rows(0)(ResourceStrings.LookupString(58310)).ToString, knote)

                    End If

                    ' A non-zero result counts as failure: the saved row is marked deleted, the
                    ' deletion is written by the final Speichern, and tree navigation is skipped
                    ' for this trade.
                    If neuZ <> 0 Then
                        dro.Delete()
                        bGanzAnders = True
                        GoTo Weiter
                    End If

                    ' Expanding first makes the new child visible before it is selected.
                    If Not gAktuellerOberknoten.IsExpanded Then
                        gAktuellerOberknoten.Expand()
                        PlanTree.Focus()
                    End If

                    ' Assumes the insert call appended the new entry as the last child of the
                    ' top-level node.
                    PlanTree.SelectedNode = gAktuellerOberknoten.Nodes(gAktuellerOberknoten.Nodes.Count - 1)

                    Call KnotenClick(PlanTree.SelectedNode)

Weiter:
                Next

                ' Writes any pending changes, including rows marked deleted in the loop.
                neuKnoten.Speichern("", Nothing)

            End With
        Catch ex As Exception
            ' The exception is reported and swallowed; rows saved before the failure stay saved.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

#End Region

#Region "Alle Gewerke/Knoten/Elemente abspeichern"

    'vor dem Löschen eines Gewerkes
    Private Sub RenumberSiblings(ByVal e As TreeNode)
        ' Writes sequence numbers 1, 2, 3 and so on to the records of every node that shares e's
        ' parent, in tree order, starting from the first sibling rather than from e. For three
        ' siblings, the first gets 1, the second 2 and the third 3.
        Try
            If AccessLevel < 2 Then Exit Sub
            Dim kz As Integer = 1

            ' A root node has no parent, so its siblings are the tree's root collection.
            If e.Parent Is Nothing Then
                e = PlanTree.Nodes(0)
            Else
                e = e.Parent.Nodes(0)
            End If

            Dim psg As DBDaten
            Dim knote As Integer

            psg = New DBDaten(AppGlobals.FDB)

            Do While Not e Is Nothing
                ' Each sibling's Tag must end in a numeric id after the three-character prefix;
                ' otherwise CInt throws and renumbering stops partway, with the earlier siblings
                ' already saved.
                knote = CInt(Mid(e.Tag.ToString, 4))

                ' Runs one query and one save per sibling; Rows(0) assumes every id has a record.
                psg.HoleDaten(ResourceStrings.LookupString(77657) & knote.ToString, True, False)
                psg.Tabelle.Rows(0)(ResourceStrings.LookupString(40857)) = kz
                psg.Speichern("", Nothing)
                bGanzAnders = True

                kz += 1
                ' NextNode returns Nothing after the last sibling, which ends the loop.
                e = e.NextNode
            Loop
            bGanzAnders = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try


    End Sub

#End Region

#Region "Bilddatenübertragung"

    ''' <summary>
    ''' Loads entry SGPId into the detail controls: period and region combos, text box, due date,
    ''' the visible and active checkboxes, and both checked lists. The detail area is enabled first.
    ''' The two loaded flags are False while the lists are rebuilt and are set True only after both
    ''' lists succeed.
    ''' </summary>
    Public Sub MassDaten(ByVal SGPId As Integer)
        Try
            Dim BaGew As DBDaten = New DBDaten(AppGlobals.SecondaryConnection)
            Dim baue As DataRow
            Dim neue As Boolean = True
            SetDetailsEnabled(neue)

            Dim dbp As DBDaten = New DBDaten(AppGlobals.FDB)

            ' Rows(0) assumes the entry exists.
            dbp.HoleDaten(ResourceStrings.LookupString(196409) & SGPId.ToString, False, False)
            baue = dbp.Tabelle.Rows(0)

            Call LoadRowDates(SGPId, -1)

            ' A null column leaves the control's earlier text unchanged instead of clearing it.
            If baue(ResourceStrings.LookupString(37973)) IsNot DBNull.Value Then PlanPeriodCombo.Text = baue(ResourceStrings.LookupString(37973)).ToString
            If baue(ResourceStrings.LookupString(37999)) IsNot DBNull.Value Then PlanRegionCombo.Text = baue(ResourceStrings.LookupString(37999)).ToString
            If baue(ResourceStrings.LookupString(2688)) IsNot DBNull.Value Then SecondaryTextBox.Text = baue(ResourceStrings.LookupString(2688)).ToString
            If baue(ResourceStrings.LookupString(36853)) IsNot DBNull.Value Then     'Fälligkeit
                ' The value goes through its string form and CDate, so it is parsed with the
                ' current culture.
                CurrentDatum.Datum.Value = CDate(baue(ResourceStrings.LookupString(36853)).ToString)
            Else
                ' With no due date, the picker only gets a custom display format from resources,
                ' and its Value is left as it was.
                CurrentDatum.Datum.Format = DateTimePickerFormat.Custom
                CurrentDatum.Datum.CustomFormat = ResourceStrings.LookupString(29325)
            End If

            Call LoadComboItems()


            ' An id strictly between 100000 and 1000000 takes the first path; for example, 250000
            ' does, while 100000 and 1000000 do not. VB's And evaluates both comparisons.
            If CInt(baue(ResourceStrings.LookupString(40747)).ToString) > 100000 And CInt(baue(ResourceStrings.LookupString(40747)).ToString) < 1000000 Then

                Dim Stabd As New DBDaten(AppGlobals.FDB)
                Stabd.HoleDaten(ResourceStrings.LookupString(444208) & baue(ResourceStrings.LookupString(36843)).ToString, True, False)
                Dim saeule As DataRow = Stabd.Tabelle.Rows(0)

                ' A null column unchecks and disables PlanVisibleCheck. Otherwise the box is
                ' checked only when the second lookup finds rows; with no rows, it keeps its
                ' earlier state.
                If saeule(ResourceStrings.LookupString(95288)) Is DBNull.Value Then
                    PlanVisibleCheck.Checked = False
                    PlanVisibleCheck.Tag = ResourceStrings.LookupString(29313)
                    PlanVisibleCheck.Enabled = False
                Else
                    BaGew.HoleDaten(ResourceStrings.LookupString(438208) & saeule(ResourceStrings.LookupString(95288)).ToString, True, False)
                    If BaGew.AnzahlZeilen > 0 Then
                        PlanVisibleCheck.Checked = True
                        PlanVisibleCheck.Tag = ResourceStrings.LookupString(23764)
                        PlanVisibleCheck.Enabled = True
                    End If
                End If

            Else
                ' On this path PlanVisibleCheck is checked and enabled exactly when the lookup
                ' returns rows.
                BaGew.HoleDaten(ResourceStrings.LookupString(438040) & baue(ResourceStrings.LookupString(37965)).ToString, True, False)
                If BaGew.AnzahlZeilen = 0 Then
                    PlanVisibleCheck.Checked = False
                    PlanVisibleCheck.Tag = ResourceStrings.LookupString(29313)
                    PlanVisibleCheck.Enabled = False
                Else
                    PlanVisibleCheck.Checked = True
                    PlanVisibleCheck.Tag = ResourceStrings.LookupString(23764)
                    PlanVisibleCheck.Enabled = True
                End If
            End If

            Dim hklv As Object = baue(ResourceStrings.LookupString(37978))

            ' The type column then overrides: null clears the combo and unchecks active; a value
            ' equal to lookup 33324 unchecks both boxes; any other value is shown in the combo,
            ' checks active and disables PlanVisibleCheck without changing its check state.
            If baue(ResourceStrings.LookupString(37978)) Is DBNull.Value Then
                PlanTypeCombo.Text = ""
                PlanActiveCheck.Checked = False
            Else
                If baue(ResourceStrings.LookupString(37978)).ToString = ResourceStrings.LookupString(33324) Then
                    PlanVisibleCheck.Checked = False
                    PlanActiveCheck.Checked = False

                Else
                    PlanTypeCombo.Text = baue(ResourceStrings.LookupString(37978)).ToString
                    PlanActiveCheck.Checked = True
                    PlanVisibleCheck.Enabled = False
                End If
            End If


            ' Both flags stay False while the lists are rebuilt. If an exception occurs, the Catch
            ' skips the lines that set them back to True.
            _checkBoxesLoaded = False
            _dataLoaded = False

            If CInt(baue(ResourceStrings.LookupString(40747)).ToString) > 100000 And CInt(baue(ResourceStrings.LookupString(40747)).ToString) < 1000000 Then
                ' The same id range sets durchgerutscht to True. The first call fills the upper
                ' list and the second fills the lower one.
                LoadCheckItems(SGPId, CInt(baue(ResourceStrings.LookupString(57578)).ToString), True, True)
                LoadCheckItems(SGPId, CInt(baue(ResourceStrings.LookupString(37965)).ToString), False, True)
            Else
                LoadCheckItems(SGPId, CInt(baue(ResourceStrings.LookupString(57578)).ToString), True, False)
                LoadCheckItems(SGPId, CInt(baue(ResourceStrings.LookupString(37965)).ToString), False, False)
            End If

            _checkBoxesLoaded = True
            _dataLoaded = True

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

#End Region

#Region "Daten einer Verzweigung löschen"

    ''' <summary>
    ''' Toggles a leaf entry. If its ImageKey marks it as stored, the record is deleted, the node is
    ''' reset, and each ancestor gets icons according to Hakensetzen. Otherwise a new record is
    ''' built from ids in the node Name and its ancestors' Tags, saved, and loaded into the details.
    ''' </summary>
    Private Sub SaveOrDeleteNode(ByVal e As TreeNode)
        Try
            If AccessLevel < 2 Then Exit Sub
            Dim knote As Integer = Integer.Parse(Mid(e.Tag.ToString, 4))

            Dim toigen As Integer = knote
            Dim baue As DBDaten
            Dim dro As DataRow
            Dim aOId As Integer
            Dim GeweId As Integer
            Dim schlues As Integer
            Dim NodeName As String
            Dim GewName As String

            Dim sGewechs As Integer
            Dim cGewId2 As Integer

            ' ImageKey serves as a state flag: lookup 51195 means a stored record exists for the
            ' id in the Tag.
            If e.ImageKey = ResourceStrings.LookupString(51195) Then
                ''Löschen
                baue = New DBDaten(AppGlobals.FDB)
                baue.HoleDaten(ResourceStrings.LookupString(134363) & toigen.ToString, False, False)
                ' When AutoSaveEnabled is on, a dialog is shown first. If ShowStartupHints is then
                ' False, the entry is reloaded into the details and nothing is deleted.
                If AppGlobals.TableNames.AutoSaveEnabled Then
                    Dim wegDia As New frmSigeClsMassLoesch
                    wegDia.FuerAlternative = False
                    wegDia.ShowDialog()
                    If Not AppGlobals.TableNames.ShowStartupHints Then
                        MassDaten(toigen)
                        Exit Sub
                    End If
                End If

                ' The parent ids are read before Delete, because ADO.NET throws when current
                ' values of a deleted row are read. If no row is found, they stay 0 and are still
                ' used for the icon checks.
                If baue.AnzahlZeilen > 0 Then
                    dro = baue.Tabelle.Rows(0)

                    aOId = CInt(dro(ResourceStrings.LookupString(44659)).ToString)
                    sGewechs = CInt(dro(ResourceStrings.LookupString(36576)).ToString)
                    cGewId2 = CInt(dro(ResourceStrings.LookupString(57578)).ToString)
                    baue.Tabelle.Rows(0).Delete()

                    baue.Speichern("", Nothing)

                    bGanzAnders = True
                End If

                ' Resets the node to not stored: its Tag and both icons change, toigen becomes 0,
                ' and the detail controls are disabled.
                e.Tag = ResourceStrings.LookupString(134643)
                e.ImageKey = ResourceStrings.LookupString(51177)
                e.SelectedImageKey = ResourceStrings.LookupString(51177)

                toigen = 0
                SetDetailsEnabled(False)
                SetFirstItemEnabled(True)
                QuinaryGroupBox.Enabled = False
                MainPanel.Enabled = False
                Dim oberKnote As TreeNode = e.Parent


                ' At each of the three ancestor levels, Hakensetzen is called with that level's
                ' column and id, and the result picks the ancestor's checked or unchecked icon
                ' pair.
                If clsSigePlanTools.Hakensetzen(aOId, ResourceStrings.LookupString(57578), cGewId2, PlanId, 0) Then
                    oberKnote.ImageKey = ResourceStrings.LookupString(31036)
                    oberKnote.SelectedImageKey = ResourceStrings.LookupString(31196)
                Else
                    oberKnote.ImageKey = ResourceStrings.LookupString(31176)
                    oberKnote.SelectedImageKey = ResourceStrings.LookupString(31211)
                End If

                oberKnote = oberKnote.Parent
                If clsSigePlanTools.Hakensetzen(aOId, ResourceStrings.LookupString(36576), sGewechs, PlanId, 0) Then
                    oberKnote.ImageKey = ResourceStrings.LookupString(30797)
                    oberKnote.SelectedImageKey = ResourceStrings.LookupString(138560)
                Else
                    oberKnote.ImageKey = ResourceStrings.LookupString(30810)
                    oberKnote.SelectedImageKey = ResourceStrings.LookupString(138576)
                End If
                oberKnote = oberKnote.Parent
                If clsSigePlanTools.Hakensetzen(aOId, ResourceStrings.LookupString(44659), aOId, PlanId, 0) Then
                    oberKnote.ImageKey = ResourceStrings.LookupString(31113)
                    oberKnote.SelectedImageKey = ResourceStrings.LookupString(31147)
                Else
                    oberKnote.ImageKey = ResourceStrings.LookupString(31110)
                    oberKnote.SelectedImageKey = ResourceStrings.LookupString(31163)
                End If

                Exit Sub

            End If

            '' Neue Massnahme eintragen
            Dim neu As DBDaten


            ' The top ancestor's id is read from the 4th Tag character onward, and the
            ' grandparent's id from the 8th character onward.
            Dim aufrufer As String = e.Parent.Parent.Parent.Tag.ToString
            aOId = Integer.Parse(Mid(e.Parent.Parent.Parent.Tag.ToString, 4))

            aufrufer = e.Parent.Parent.Tag.ToString
            sGewechs = Integer.Parse(Mid(e.Parent.Parent.Tag.ToString, 8))

            NodeName = e.Name

            ' The Name holds a first character, then toigen, separator 7952, cGewId2, separator
            ' 7964, schlues, separator 7962 and GeweId. Each separator is found with IndexOf, so
            ' its first occurrence must be in that position. Worked example with em=3, fa=6, str=9
            ' in a 12-character name: GeweId is Substring(10,2), schlues Substring(7,2), cGewId2
            ' Substring(4,2) and toigen Substring(1,2).
            Dim str As Integer = NodeName.IndexOf(ResourceStrings.LookupString(7962))
            Dim schluessellange As Integer = NodeName.Length - str - 1

            GeweId = Integer.Parse(NodeName.Substring(str + 1, schluessellange))

            Dim fa As Integer = NodeName.IndexOf(ResourceStrings.LookupString(7964))
            schluessellange = str - fa - 1

            schlues = Integer.Parse(NodeName.Substring(fa + 1, schluessellange))

            Dim em As Integer = NodeName.IndexOf(ResourceStrings.LookupString(7952))
            schluessellange = fa - em - 1

            cGewId2 = CInt(NodeName.Substring(em + 1, schluessellange))
            toigen = CInt(NodeName.Substring(1, em - 1))

            ''Zweig eintragen
            GewName = e.Text
            neu = New DBDaten(AppGlobals.FDB)
            ' This query supplies the table that the new row is appended to. The row's due date is
            ' null, so the picker gets the custom display format.
            neu.HoleDaten(ResourceStrings.LookupString(195215), True, False)
            Dim elid As String = ""

            dro = neu.Tabelle.NewRow
            dro(ResourceStrings.LookupString(44659)) = aOId
            dro(ResourceStrings.LookupString(36576)) = sGewechs
            dro(ResourceStrings.LookupString(35154)) = PlanId
            dro(ResourceStrings.LookupString(45162)) = GeweId
            dro(ResourceStrings.LookupString(40747)) = schlues
            dro(ResourceStrings.LookupString(57578)) = cGewId2
            dro(ResourceStrings.LookupString(37965)) = toigen
            dro(ResourceStrings.LookupString(2688)) = SecondaryTextBox.Text
            dro(ResourceStrings.LookupString(36853)) = DBNull.Value     'Fälligkeit
            CurrentDatum.Datum.Format = DateTimePickerFormat.Custom
            CurrentDatum.Datum.CustomFormat = ResourceStrings.LookupString(29325)
            neu.Tabelle.Rows.Add(dro)
            neu.Speichern("", Nothing)
            ' Rows(0) is the new row only if the opening query loaded no rows.
            SelectedItemId = CInt(neu.Tabelle.Rows(0)(ResourceStrings.LookupString(37955)).ToString)          '' Original-Id
            bGanzAnders = True
            ' The node gets the leaf prefix with the new id and the stored icon, so the next call
            ' takes the delete path.
            e.Tag = ResourceStrings.LookupString(11629) & SelectedItemId
            e.ImageKey = ResourceStrings.LookupString(51195)
            e.SelectedImageKey = ResourceStrings.LookupString(51195)
            MassDaten(SelectedItemId)
            Call ResetPeriod()
            ' Inserting sets the checked icons on all three ancestors directly, without
            ' Hakensetzen.
            e.Parent.ImageKey = ResourceStrings.LookupString(31036)
            e.Parent.SelectedImageKey = ResourceStrings.LookupString(31196)
            e.Parent.Parent.ImageKey = ResourceStrings.LookupString(30797)
            e.Parent.Parent.SelectedImageKey = ResourceStrings.LookupString(138560)
            e.Parent.Parent.Parent.ImageKey = ResourceStrings.LookupString(31113)
            e.Parent.Parent.Parent.SelectedImageKey = ResourceStrings.LookupString(31147)

            QuinaryGroupBox.Enabled = True
            MainPanel.Enabled = True

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

#End Region

#Region "Prüfen, ob Körper oder Alternative oder Kombiniert vorliegt"

#Region "TypHolen - Standort und Gewerk"
    ''' <summary>
    ''' Derives the pair (rgwst, iceberg) from the checkboxes: if visible is checked, (0, ""); else
    ''' if active is checked, (1, the type combo text); if neither, (0, ""). Both ByRef outputs are
    ''' assigned on every path.
    ''' </summary>
    Private Sub GetStatusFromCheckboxes(ByRef rgwst As Integer, ByRef iceberg As String)
        Dim rgwstandort As Integer = 0
        Dim rgwText As String = ""

        If PlanVisibleCheck.Checked Then
            rgwstandort = 0
            rgwText = ""
        Else
            If Not PlanActiveCheck.Checked Then
                GoTo EndeFunktion
            Else
                rgwstandort = 1
                rgwText = PlanTypeCombo.Text
            End If
        End If

EndeFunktion:
        rgwst = rgwstandort
        iceberg = rgwText
        Exit Sub

    End Sub
#End Region

#End Region

#Region "LoadCheckItems holt Gewerktypen für Verzweigungen (Standort/Gewerke)"


    ''' <summary>
    ''' Builds NodeRecords for one checked list. First it adds candidates filtered by mZuId, all
    ''' inactive. Then rows assigned to oberId mark matching candidates active, and any assigned id
    ''' with no candidate is appended as active and IsSelected. durchgerutscht chooses the FDB or
    ''' secondary tables and columns, and IstBe chooses the upper or lower list.
    ''' </summary>
    Private Sub LoadCheckItems(ByVal oberId As Integer, ByVal mZuId As Integer, ByVal IstBe As Boolean, ByVal durchgerutscht As Boolean)
        ''PlanOptionChecks = Box für Standort (obere)
        ''PlanFeatureChecks = Box für Gewerke (untere)
        Try
            Dim mAuftra As New DBDaten(AppGlobals.FDB)
            Dim RgwObj As New DBDaten(AppGlobals.FDB)
            Dim ReSuche As Boolean = False
            Dim IstRgwIndi As Boolean
            Dim IstRgwIndi2 As Boolean


            Dim rochade As String = ""
            Dim tomeneu As List(Of NodeRecord) = New List(Of NodeRecord)


            Dim eigtabelle, icefeld, idend, eigid, eigauftrag As String

            If durchgerutscht Then
                If IstBe Then
                    eigtabelle = ResourceStrings.LookupString(437468)
                    icefeld = ResourceStrings.LookupString(95280)
                    idend = ResourceStrings.LookupString(95363)
                    eigauftrag = ResourceStrings.LookupString(437443)
                    eigid = ResourceStrings.LookupString(195993)

                Else
                    eigtabelle = ResourceStrings.LookupString(437448)
                    icefeld = ResourceStrings.LookupString(94746)
                    idend = ResourceStrings.LookupString(59192)
                    eigauftrag = ResourceStrings.LookupString(437311)
                    eigid = ResourceStrings.LookupString(94746)

                End If
            Else
                ' Only the candidate query switches to the secondary connection; the assignment
                ' query always uses FDB.
                mAuftra = New DBDaten(AppGlobals.SecondaryConnection)
                If IstBe Then

                    eigtabelle = ResourceStrings.LookupString(437285)
                    icefeld = ResourceStrings.LookupString(437291)
                    idend = ResourceStrings.LookupString(57578)
                    eigauftrag = ResourceStrings.LookupString(437443)
                    eigid = ResourceStrings.LookupString(195993)
                Else

                    eigtabelle = ResourceStrings.LookupString(437264)
                    icefeld = ResourceStrings.LookupString(437254)
                    idend = ResourceStrings.LookupString(37965)
                    eigauftrag = ResourceStrings.LookupString(437311)
                    eigid = ResourceStrings.LookupString(94746)

                End If
            End If

            ' The SQL is joined from lookup fragments, the chosen table, the chosen column and
            ' mZuId.
            mAuftra.HoleDaten(ResourceStrings.LookupString(2933) & eigtabelle & ResourceStrings.LookupString(2922) & idend & ResourceStrings.LookupString(11567) & mZuId.ToString & ResourceStrings.LookupString(22790), False, False)

            For Each Reihe As DataRow In mAuftra.Tabelle.Rows
                ' rochade and both flags are ByRef outputs reused on every row; only IstRgwIndi2
                ' is stored, as IsLocked.
                clsIpv.HoleRgwTextStatusTyp(AppGlobals.SecondaryConnection, CInt(Reihe(icefeld).ToString), rochade, IstRgwIndi, IstRgwIndi2, False, False)

                Dim neuel As New NodeRecord
                neuel.Id = CInt(Reihe(icefeld).ToString)
                neuel.Title = rochade
                neuel.IsActive = False
                neuel.IsLocked = IstRgwIndi2    'Standort(e)
                tomeneu.Add(neuel)

            Next


            RgwObj.HoleDaten(ResourceStrings.LookupString(2933) & eigauftrag & ResourceStrings.LookupString(437260) & oberId.ToString, False, False)

            For Each RgwReihe As DataRow In RgwObj.Tabelle.Rows

                ' Linear search for each assigned row. ReSuche records a match and is reset before
                ' the next row.
                For d As Integer = 0 To tomeneu.Count - 1


                    If CInt(RgwReihe(eigid).ToString) = tomeneu(d).Id Then
                        tomeneu(d).IsActive = True
                        ReSuche = True
                        Exit For
                    End If

                Next


                If ReSuche Then
                    ReSuche = False
                Else
                    ' Both flags are reset to False before the lookup for ids that have no
                    ' candidate.
                    IstRgwIndi = False
                    IstRgwIndi2 = False

                    clsIpv.HoleRgwTextStatusTyp(AppGlobals.SecondaryConnection, CInt(RgwReihe(eigid).ToString), rochade, IstRgwIndi, IstRgwIndi2, False, False)

                    Dim neuel As New NodeRecord
                    neuel.Title = rochade
                    neuel.IsActive = True
                    neuel.Id = CInt(RgwReihe(eigid).ToString)

                    neuel.IsLocked = IstRgwIndi2
                    neuel.IsSelected = True
                    tomeneu.Add(neuel)
                End If

            Next

            ' Clearing first keeps repeated loads from adding duplicate items.
            If IstBe Then
                PlanOptionChecks.Items.Clear()
                Call FillCheckList(tomeneu, PlanOptionChecks)
            Else
                PlanFeatureChecks.Items.Clear()
                Call FillCheckList(tomeneu, PlanFeatureChecks)
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try


    End Sub

#End Region


#Region "FillCheckList schreibt mit oder ohne Häkchen in die Box"
    ''' <summary>
    ''' Active records are always added as checked, with label prefixes for locked and selected.
    ''' Inactive records are added unchecked only if neither locked nor selected; otherwise they
    ''' appear, with other prefixes, only when a debugger is attached. Records from LoadCheckItems
    ''' are IsSelected only when active.
    ''' </summary>
    Private Sub FillCheckList(ByVal boxeigen As List(Of NodeRecord), ByVal uselbox As CheckedListBox)
        Dim verzweigungBezeichnung As String

        Try
            verzweigungBezeichnung = ""
            For Each neuliste As NodeRecord In boxeigen
                ' Reset for each record so a prefix never carries over to the next item.
                verzweigungBezeichnung = ""
                If neuliste.IsActive Then
                    If neuliste.IsLocked Then verzweigungBezeichnung = ResourceStrings.LookupString(40056)
                    If neuliste.IsSelected Then verzweigungBezeichnung &= ResourceStrings.LookupString(195962)
                    ' Each ComboItem pairs the record id with its display text, and IsActive sets
                    ' the item's check state.
                    uselbox.Items.Add(New AppGlobals.ComboItem(neuliste.Id, verzweigungBezeichnung & neuliste.Title), neuliste.IsActive)
                Else
                    If Not neuliste.IsLocked And Not neuliste.IsSelected Then
                        uselbox.Items.Add(New AppGlobals.ComboItem(neuliste.Id, neuliste.Title), neuliste.IsActive)
                    Else
                        If Debugger.IsAttached Then
                            If neuliste.IsLocked Then verzweigungBezeichnung = ResourceStrings.LookupString(437371)
                            If neuliste.IsSelected Then verzweigungBezeichnung &= ResourceStrings.LookupString(437334)
                            uselbox.Items.Add(New AppGlobals.ComboItem(neuliste.Id, verzweigungBezeichnung & neuliste.Title), neuliste.IsActive)
                        End If
                    End If

                End If

            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub
#End Region

#Region "SeldarioGewTyp ändern"

    ''' <summary>
    ''' Only informs the user: when the query for bi and PlanId returns any rows, it shows a message
    ''' that includes art with leading spaces removed. Nothing is blocked and nothing is returned.
    ''' </summary>
    Private Sub ShowPlanConflict(ByVal art As String, ByVal bi As Integer)
        Try
            Dim sj As DBDaten = New DBDaten(AppGlobals.FDB)
            sj.HoleDaten(ResourceStrings.LookupString(88111) & bi.ToString & ResourceStrings.LookupString(437323) & PlanId, False, False)
            If sj.AnzahlZeilen > 0 Then
                MsgBox(ResourceStrings.LookupString(82088) & LTrim(art) & ResourceStrings.LookupString(437690), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

#End Region

#Region "Überpüfung nach korrektem Eintrag"

#Region "Tree - Label ändern"

    ''' <summary>
    ''' Rejects names that are blank after Trim, asks for confirmation if the name already exists in
    ''' the plan, then writes the name to the node's record and updates the node text and selection.
    ''' </summary>
    Private Sub RenameNode(ByVal nameneu As String, ByVal e As TreeNode)

        Try
            If AccessLevel < 2 Then Exit Sub
            Dim auflaengekorrekt As Boolean = Not Trim(nameneu) = ""

            Dim knote As Integer
            If auflaengekorrekt Then
                Dim dbg As DBDaten = New DBDaten(AppGlobals.FDB)
                ' Single quotes are doubled so the name stays inside the SQL string literal;
                ' PlanId is appended without quotes.
                dbg.HoleDaten(ResourceStrings.LookupString(76621) & nameneu.Replace("'", "''") & ResourceStrings.LookupString(75933) & PlanId, True, False)
                If dbg.AnzahlZeilen > 0 Then
                    ' No cancels the rename; Yes allows the duplicate name.
                    If MsgBox(ResourceStrings.LookupString(194645), MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299)) = MsgBoxResult.No Then Exit Sub
                End If
            Else
                Call MsgBox(ResourceStrings.LookupString(194571), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
                Exit Sub
            End If

            Dim s As DBDaten

            knote = Integer.Parse(Mid(e.Tag.ToString, 4))

            s = New DBDaten(AppGlobals.FDB)
            s.HoleDaten(ResourceStrings.LookupString(194886) & knote.ToString, True, False)
            ' Rows(0) assumes the node's record exists; if not, the exception goes to the Catch
            ' and the node text is left unchanged.
            s.Tabelle.Rows(0)(ResourceStrings.LookupString(9775)) = nameneu
            s.Speichern("", Nothing)
            bGanzAnders = True

            e.Text = nameneu
            ' Reselects the renamed node.
            PlanTree.SelectedNode = e

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

#End Region

#End Region

End Class
