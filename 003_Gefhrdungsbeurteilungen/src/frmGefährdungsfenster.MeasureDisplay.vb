' Shows the measure values of one or several selected hazard tree nodes in the form's edit
' controls, and keeps the tooltips on the tree and on those controls in step.
' GemeinsameMaßnahmenLesen reads the stored measure for each selected node from the database and
' folds them into the shared _measureValues record. It keeps a value only where all nodes agree
' and collects the differing values as bulleted tooltip lists. Massnahmeanzeigen then copies that
' record into the combo boxes, date picker, comment box and check boxes, and calls ApplyToolTips
' to show the collected lists, so the read has to run before the display. While they write,
' Massnahmeanzeigen and controlsZuMassnahmenLeeren both detach the TextChanged handlers of three
' combo boxes, and they attach them again afterwards.
Imports System.ComponentModel
Imports C1.Win.C1SpellChecker
Imports System.Data.OleDb
Imports lorreVel
Imports Basisklassen.Globales

Partial Public Class frmGefährdungsfenster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Text last handed to HelpTooltip by the tree mouse handler; comparing against it stops the
    ''' tooltip from being set again on every mouse move over the same node.
    ''' </summary>
    Dim _lastToolTipText As String
    ''' <summary>
    ''' Maps the bottom pixel Y of each selected node whose text fields differ from the shared
    ''' values to that node's text; GemeinsameMaßnahmenLesen clears and refills it on each read.
    ''' </summary>
    Dim _changedNodeTexts As SortedList(Of Integer, String)
    ''' <summary>
    ''' Both flags below are set back to False when controlsZuMassnahmenLeeren empties the measure
    ''' controls.
    ''' </summary>
    Dim _isDirty As Boolean
    Dim _isEditing2 As Boolean

    Private Sub OnTreeMouseMove(ByVal e As Object, ByVal f As System.Windows.Forms.MouseEventArgs) Handles HazardTree.MouseMove
        Dim strText As String
        Dim X As Integer
        Dim Y As Integer
        Dim loc As Point
        Try
            ' Cursor.Position is in screen coordinates, so it is converted to the tree's client
            ' coordinates before the hit test; the sender is cast to TreeView for this.
            X = Cursor.Position.X
            Y = Cursor.Position.Y
            loc = CType(e, TreeView).PointToClient(New Point(X, Y))
            Dim an As TreeNode = CType(e, TreeView).GetNodeAt(loc)
            If Not an Is Nothing Then
                ' Right edge of the node's label, used as the X position so a shown tooltip
                ' appears beside the node text rather than over it.
                Dim rechtsposi As Integer = an.Bounds.X + an.Bounds.Width
                If an.Name = "Knoten für externe Ereignisse" Then
                    If Not _lastToolTipText = strText Then
                        HelpTooltip.SetToolTip(HazardTree, strText)
                        _lastToolTipText = strText
                    End If
                    Exit Sub
                End If
                If an.Name = "Knoten für eigene Ereignisse" Then
                    strText = "In eigene Ereignisse können Massnahmen direkt geschrieben werden."
                    If Not _lastToolTipText = strText Then
                        HelpTooltip.SetToolTip(HazardTree, strText)
                        _lastToolTipText = strText
                    End If
                    Exit Sub
                End If
                ' Only level-5 nodes whose text starts with "OHNE MASSNAHME" get their own text as
                ' tooltip, with the "(" directly before the UniqueID marker removed from it.
                If an.Level = 5 Then
                    If an.Text.StartsWith("OHNE MASSNAHME") Then
                        strText = an.Text.Replace("(" + GefGlobales.ModulFunktionen.UniqueID, GefGlobales.ModulFunktionen.UniqueID)
                        If Not _lastToolTipText = strText Then
                            ' Show displays the text at once next to the node, while SetToolTip
                            ' and the node's ToolTipText keep it for later hovering.
                            HelpTooltip.Show(strText, HazardTree, New Point(rechtsposi, loc.Y))
                            HelpTooltip.SetToolTip(HazardTree, strText)
                            an.ToolTipText = strText
                            _lastToolTipText = strText
                        End If
                        Exit Sub
                    Else
                        HelpTooltip.SetToolTip(HazardTree, "")
                    End If
                Else
                    HelpTooltip.SetToolTip(HazardTree, "")
                End If
            Else
                HelpTooltip.SetToolTip(HazardTree, "")
            End If
            ' Reached only when the cursor is over no special node; clearing the cache makes the
            ' next move onto such a node set its tooltip again, even if the text is unchanged.
            _lastToolTipText = ""
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True after folding all selected measures into _measureValues and _changedNodeTexts,
    ''' or False after reporting an exception through Fehlermeldung.
    ''' </summary>
    Public Function GemeinsameMaßnahmenLesen() As Boolean
        Try
            Dim i As Integer = 1
            Dim bMaßnahme As Massnahmenwerte = Nothing
            Dim liMaß As New List(Of Massnahmenwerte)
            ResetMeasure()
            Dim bKnotenHinzugefügt As Boolean = False
            ' With no multi-selection and an empty selection list, the tree's selected node is
            ' treated as the only selection; bKnotenHinzugefügt records this so the node is
            ' removed again at the end.
            If Not bMehrfach AndAlso liSelKnoten.Count = 0 AndAlso HazardTree.SelectedNode IsNot Nothing Then
                liSelKnoten.Add(HazardTree.SelectedNode)
                bKnotenHinzugefügt = True
            End If
            For Each tn As TreeNode In liSelKnoten
                Dim Knotenstammnummer As Integer = -1
                Dim tNode As TreeNode = tn
                ' Climbs from the node to the nearest ancestor, or the node itself, with TypNr of
                ' 3 or less; that node's Name, converted to Integer, goes to the database read
                ' together with the node's own StammNr.
                While CType(tNode.Tag, ClKnotenInhalt).TypNr > 3
                    tNode = tNode.Parent
                End While
                Knotenstammnummer = tNode.Name
                Datenbankzugriffe.Massnahmelesen(bMaßnahme, CType(tn.Tag, ClKnotenInhalt).StammNr, Knotenstammnummer, GefGlobales.GefVerbindung, Nothing)
                ' One entry per selected node, in selection order, so liMaß(j) in the second loop
                ' belongs to liSelKnoten(j).
                liMaß.Add(bMaßnahme)
                ' The first node seeds the common values; because ResetMeasure already set the
                ' sentinels -1 and "", skipping a sentinel here leaves the same result as copying
                ' it.
                If i = 1 Then
                    If ((Not bMaßnahme.SoderA = -1)) Then
                        _measureValues.SoderA = bMaßnahme.SoderA
                    End If
                    If ((Not bMaßnahme.Verantwortlich = ""))

                        _measureValues.Verantwortlich = bMaßnahme.Verantwortlich
                    End If
                    If ((Not bMaßnahme.VerantwortlichNr = -1)) Then
                        _measureValues.VerantwortlichNr = bMaßnahme.VerantwortlichNr
                    End If
                    If ((Not bMaßnahme.Subunternehmer = ""))

                        _measureValues.Subunternehmer = bMaßnahme.Subunternehmer
                    End If
                    If ((Not bMaßnahme.SubUnternehmerNr = -1)) Then
                        _measureValues.SubUnternehmerNr = bMaßnahme.SubUnternehmerNr
                    End If
                    If ((Not bMaßnahme.Regelmaessigkeit = ""))

                        _measureValues.Regelmaessigkeit = bMaßnahme.Regelmaessigkeit
                    End If
                    If ((Not bMaßnahme.Realisierungssoll = ""))

                        _measureValues.Realisierungssoll = bMaßnahme.Realisierungssoll
                    End If
                    If ((Not bMaßnahme.Kommentar = ""))

                        _measureValues.Kommentar = bMaßnahme.Kommentar
                    End If
                    _measureValues.Unterweisung = bMaßnahme.Unterweisung
                    _measureValues.Betriebsanweisung = bMaßnahme.Betriebsanweisung

                    ' In multi-selection mode the first node's values start the tooltip lists, so
                    ' they become the first bullet once another node disagrees.
                    If bMehrfach Then
                        _measureValues.Verantwortlich_Tool = AppendToolText(bMaßnahme.Verantwortlich, _measureValues.Verantwortlich_Tool)
                        _measureValues.Subunternehmer_Tool = AppendToolText(bMaßnahme.Subunternehmer, _measureValues.Subunternehmer_Tool)
                        _measureValues.Regelmaessigkeit_Tool = AppendToolText(bMaßnahme.Regelmaessigkeit, _measureValues.Regelmaessigkeit_Tool)

                        _measureValues.Realisierungssoll_Tool = AppendToolText(bMaßnahme.Realisierungssoll, _measureValues.Realisierungssoll_Tool)
                        _measureValues.Kommentar_Tool = AppendToolText(bMaßnahme.Kommentar, _measureValues.Kommentar_Tool)
                        _measureValues.Unterweisung_Tool = AppendToolText(bMaßnahme.Unterweisung.ToString, _measureValues.Unterweisung_Tool)
                        _measureValues.Betriebsanweisung_Tool = AppendToolText(bMaßnahme.Betriebsanweisung.ToString, _measureValues.Betriebsanweisung_Tool)
                    End If
                Else
                    ' Later nodes: a mismatch replaces the common value with its sentinel and
                    ' appends this node's value to the list. Example with bMehrfach and
                    ' Verantwortlich A, A, B: after the third node the value is "" and the list is
                    ' "• A", newline, "• B". Since the value then stays "", every later non-empty
                    ' value differs too and is appended, even when already listed.
                    If bMaßnahme.SoderA <> _measureValues.SoderA Then _measureValues.SoderA = -1
                    If bMaßnahme.Verantwortlich <> _measureValues.Verantwortlich Then
                        _measureValues.Verantwortlich = ""
                        _measureValues.Verantwortlich_Tool = AppendToolText(bMaßnahme.Verantwortlich, _measureValues.Verantwortlich_Tool)
                    End If
                    ' Numeric ids only fall back to -1; they get no tooltip entry.
                    If bMaßnahme.VerantwortlichNr <> _measureValues.VerantwortlichNr Then
                        _measureValues.VerantwortlichNr = -1

                    End If
                    If bMaßnahme.Subunternehmer <> _measureValues.Subunternehmer Then
                        _measureValues.Subunternehmer = ""
                        _measureValues.Subunternehmer_Tool = AppendToolText(bMaßnahme.Subunternehmer, _measureValues.Subunternehmer_Tool)
                    End If
                    If bMaßnahme.SubUnternehmerNr <> _measureValues.SubUnternehmerNr Then
                        _measureValues.SubUnternehmerNr = -1

                    End If

                    If bMaßnahme.Regelmaessigkeit <> _measureValues.Regelmaessigkeit Then
                        _measureValues.Regelmaessigkeit = ""
                        _measureValues.Regelmaessigkeit_Tool = AppendToolText(bMaßnahme.Regelmaessigkeit, _measureValues.Regelmaessigkeit_Tool)
                    End If
                    If bMaßnahme.Realisierungssoll <> _measureValues.Realisierungssoll Then
                        _measureValues.Realisierungssoll = ""
                        _measureValues.Realisierungssoll_Tool = AppendToolText(bMaßnahme.Realisierungssoll, _measureValues.Realisierungssoll_Tool)
                    End If
                    If bMaßnahme.Kommentar <> _measureValues.Kommentar Then
                        _measureValues.Kommentar = ""
                        _measureValues.Kommentar_Tool = AppendToolText(bMaßnahme.Kommentar, _measureValues.Kommentar_Tool)
                    End If

                    ' Booleans fall back to False on a mismatch, so a later True node differs
                    ' again and is appended again.
                    If bMaßnahme.Unterweisung <> _measureValues.Unterweisung Then
                        _measureValues.Unterweisung = False
                        _measureValues.Unterweisung_Tool = AppendToolText(bMaßnahme.Unterweisung.ToString, _measureValues.Unterweisung_Tool)
                    End If
                    If bMaßnahme.Betriebsanweisung <> _measureValues.Betriebsanweisung Then
                        _measureValues.Betriebsanweisung = False
                        _measureValues.Betriebsanweisung_Tool = AppendToolText(bMaßnahme.Betriebsanweisung.ToString, _measureValues.Betriebsanweisung_Tool)
                    End If

                End If


                i = i + 1
            Next
            ' Runs after all nodes are folded in, so each node is compared with the final common
            ' values, not the partial ones.
            _changedNodeTexts.Clear()
            For j As Integer = 0 To liSelKnoten.Count - 1
                Dim bMaßnahme1 As Massnahmenwerte = liMaß(j)
                Dim FensterpositionY As Integer = liSelKnoten(j).Bounds.Bottom
                ' Compares only the five text fields, and Or evaluates every operand.
                ' SortedList.Add throws ArgumentException when two nodes share the same
                ' Bounds.Bottom; the catch then reports it and the method returns False.
                If Not bMaßnahme1.Regelmaessigkeit = _measureValues.Regelmaessigkeit Or Not bMaßnahme1.Realisierungssoll = _measureValues.Realisierungssoll Or Not bMaßnahme1.Kommentar = _measureValues.Kommentar Or Not bMaßnahme1.Verantwortlich = _measureValues.Verantwortlich Or Not bMaßnahme1.Subunternehmer = _measureValues.Subunternehmer Then _changedNodeTexts.Add(FensterpositionY, liSelKnoten(j).Text)

            Next
            ' Removes the temporarily added node, so liSelKnoten is left empty as the caller had
            ' it.
            If bKnotenHinzugefügt Then
                liSelKnoten.Clear()
                bKnotenHinzugefügt = False
            End If
            Return True
        Catch ex As Exception
            Fehlermeldung(ex, "beim Lesen gemeinsamer Maßnahmen", "GemeinsameMaßnahmenLesen")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Puts the record into its "no common value" state: -1 for numbers, "" for strings, False for
    ''' flags, and empty tooltip lists. Each read starts here, so the previous selection's values
    ''' cannot carry over.
    ''' </summary>
    Private Sub ResetMeasure()
        With _measureValues
            .SoderA = -1
            .Verantwortlich = ""
            .Subunternehmer = ""
            .VerantwortlichNr = -1
            .SubUnternehmerNr = -1
            .Regelmaessigkeit = ""
            .Realisierungssoll = ""
            .Kommentar = ""
            .Unterweisung = False
            .Betriebsanweisung = False
            .Verantwortlich_Tool = ""
            .Subunternehmer_Tool = ""
            .Regelmaessigkeit_Tool = ""
            .Realisierungssoll_Tool = ""
            .Kommentar_Tool = ""
            .Betriebsanweisung_Tool = ""
            .Unterweisung_Tool = ""

        End With
    End Sub

    ''' <summary>
    ''' Appends StringNew as a new bullet line (U+2022 and a space) to StringOld. Example: ("B", "•
    ''' A") gives "• A", newline, "• B"; ("A", "") gives "• A"; ("", x) returns x unchanged.
    ''' </summary>
    Private Function AppendToolText(ByVal StringNew As String, ByVal StringOld As String) As String
        Dim StringFinal As String = ""

        Try
            If Not StringNew = "" Then
                If StringOld = "" Then
                    StringFinal = ChrW(8226) & " " & StringNew
                Else
                    StringFinal = StringOld & vbNewLine & ChrW(8226) & " " & StringNew
                End If
            Else : StringFinal = StringOld
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
        Return StringFinal
    End Function

    ''' <summary>
    ''' Empties every measure control; with ohnebest True the location and provider lists keep their
    ''' items.
    ''' </summary>
    Public Sub controlsZuMassnahmenLeeren(Optional ByVal ohnebest As Boolean = False)

        Try

            ' The handlers are detached so the resets below do not reach the change handlers, and
            ' they are attached again at the end.
            RemoveHandler EmployeeComboBox.TextChanged, AddressOf Massnahmeverantwortlich_TextChanged
            RemoveHandler SubcontractorComboBox.TextChanged, AddressOf MassnahmeSubunternehmer_TextChanged
            RemoveHandler cbRegelmäßigkeit.TextChanged, AddressOf MassnahmeRegelmäßigkeit_TextChanged

            EmployeeComboBox.SelectedIndex = -1
            EmployeeComboBox.Text = ""
            EmployeeComboBox.BackColor = Color.White
            SubcontractorComboBox.SelectedIndex = -1
            SubcontractorComboBox.Text = ""
            SubcontractorComboBox.BackColor = Color.White
            ' A custom format of a single space makes the picker show nothing while it still holds
            ' a date.
            datRealisierung.Datum.Format = DateTimePickerFormat.Custom
            datRealisierung.Datum.CustomFormat = " "
            cbRegelmäßigkeit.SelectedItem = -1
            cbRegelmäßigkeit.Text = ""
            txtKommentar.Text = ""
            ' With ohnebest left False, both list views are emptied along with the other controls.
            If Not ohnebest Then
                lstStandort.Items.Clear()
                lstDienstleister.Items.Clear()
            End If
            AdditionalRegulationsTextBox.Text = ""
            chkMaßnBeendet.Checked = False
            _isDirty = False

            _isEditing2 = False

            AddHandler EmployeeComboBox.TextChanged, AddressOf Massnahmeverantwortlich_TextChanged
            AddHandler SubcontractorComboBox.TextChanged, AddressOf MassnahmeSubunternehmer_TextChanged
            AddHandler cbRegelmäßigkeit.TextChanged, AddressOf MassnahmeRegelmäßigkeit_TextChanged

        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try

    End Sub
    ''' <summary>
    ''' Copies _measureValues into the controls, so GemeinsameMaßnahmenLesen is expected to have run
    ''' first; in single mode HazardTree.SelectedNode must be set, because its Tag is read.
    ''' </summary>
    Public Sub Massnahmeanzeigen()
        Try
            RemoveHandler EmployeeComboBox.TextChanged, AddressOf Massnahmeverantwortlich_TextChanged
            RemoveHandler SubcontractorComboBox.TextChanged, AddressOf MassnahmeSubunternehmer_TextChanged

            RemoveHandler cbRegelmäßigkeit.TextChanged, AddressOf MassnahmeRegelmäßigkeit_TextChanged

            ' MassnahmeAnzeigeVorbereiten and GemeinsamkeitenAktivieren run while the three
            ' TextChanged handlers are detached.
            MassnahmeAnzeigeVorbereiten()
            EmployeeComboBox.Text = _measureValues.Verantwortlich
            SubcontractorComboBox.Text = _measureValues.Subunternehmer
            GemeinsamkeitenAktivieren()

            EmployeeComboBox.DropDownStyle = ComboBoxStyle.DropDown
            SubcontractorComboBox.DropDownStyle = ComboBoxStyle.DropDown

            txtKommentar.Text = _measureValues.Kommentar
            Try
                ' A Realisierungssoll longer than one character is parsed with CDate; the empty
                ' sentinel shows a blank picker, with Now set only because the picker must hold
                ' some date. A text CDate cannot parse is ignored, and the rest of the display
                ' still runs.
                If _measureValues.Realisierungssoll.Length > 1 Then
                    datRealisierung.Datum.CustomFormat = GefGlobales.HoleDatumsFormat
                    datRealisierung.Datum.Value = CDate(_measureValues.Realisierungssoll)
                Else
                    datRealisierung.Datum.Format = DateTimePickerFormat.Custom
                    datRealisierung.Datum.CustomFormat = " "
                    datRealisierung.Datum.Value = Now
                End If
            Catch ex As Exception

            End Try


            cbRegelmäßigkeit.Text = _measureValues.Regelmaessigkeit

            ' Single selection: the two list views are enabled and filled for the selected node.
            If Not bMehrfach Then
                lstDienstleister.Enabled = True
                lstStandort.Enabled = True
                Dim dictStandort As New SortedDictionary(Of String, Integer)
                Dim dictDienstleister As New SortedDictionary(Of String, Integer)

                ' SortedDictionary yields its entries ordered by key, so both lists appear sorted
                ' by text; each item's Tag keeps the integer value and its tooltip repeats the
                ' text.
                FillTextDictionaries(CType(HazardTree.SelectedNode.Tag, ClKnotenInhalt).StammNr, dictStandort, dictDienstleister, CType(HazardTree.SelectedNode.Tag, ClKnotenInhalt).SoderA)
                lstStandort.Items.Clear()
                Dim lvi As ListViewItem
                For Each kvp In dictStandort
                    lvi = New ListViewItem
                    lvi.Text = kvp.Key
                    lvi.Tag = kvp.Value
                    lvi.ToolTipText = kvp.Key
                    lstStandort.Items.Add(lvi)
                Next
                lstDienstleister.Items.Clear()
                For Each kvp In dictDienstleister
                    lvi = New ListViewItem
                    lvi.Text = kvp.Key
                    lvi.Tag = kvp.Value
                    lvi.ToolTipText = kvp.Key
                    lstDienstleister.Items.Add(lvi)
                Next

                lstStandort.Refresh()
                lstDienstleister.Refresh()

                ' After LoadCheckboxStates, and only at access level 2, a box is enabled when its
                ' Tag is 0 and disabled otherwise. The common values can only check a box here,
                ' never uncheck it.
                LoadCheckboxStates(HazardTree.SelectedNode)
                If _accessLevel = 2 Then
                    If CInt(chkUnterw.Tag) = 0 Then
                        If _accessLevel = 2 Then chkUnterw.Enabled = True
                    Else
                        chkUnterw.Enabled = False
                    End If
                    If CInt(chkBetriebsa.Tag) = 0 Then
                        If _accessLevel = 2 Then chkBetriebsa.Enabled = True
                    Else
                        chkBetriebsa.Enabled = False
                    End If
                    If _measureValues.Betriebsanweisung Then chkBetriebsa.Checked = True
                    If _measureValues.Unterweisung Then chkUnterw.Checked = True
                End If

            Else
                ' Multi-selection: the boxes show the common flag, which is False when the nodes
                ' differ. Both lists are disabled and emptied because their entries belong to a
                ' single node.
                chkBetriebsa.Checked = _measureValues.Betriebsanweisung
                chkUnterw.Checked = _measureValues.Unterweisung
                lstDienstleister.Enabled = False
                lstStandort.Enabled = False
                lstDienstleister.Items.Clear()
                lstStandort.Items.Clear()
            End If
            ApplyToolTips()

            AddHandler EmployeeComboBox.TextChanged, AddressOf Massnahmeverantwortlich_TextChanged
            AddHandler SubcontractorComboBox.TextChanged, AddressOf MassnahmeSubunternehmer_TextChanged
            AddHandler cbRegelmäßigkeit.TextChanged, AddressOf MassnahmeRegelmäßigkeit_TextChanged

            ' The extra regulations box is always left read-only and the "finished" box unchecked
            ' after a display.
            AdditionalRegulationsTextBox.ReadOnly = True
            chkMaßnBeendet.Checked = False
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' In single mode every control gets its fixed help text. In multi mode a control gets a header
    ''' plus its list of differing values, and a control with an empty list keeps the tooltip set
    ''' earlier.
    ''' </summary>
    Private Sub ApplyToolTips()
        If Not bMehrfach Then
            HelpTooltip.SetToolTip(EmployeeComboBox, "Eingabe oder Auswahl des verantwortlichen Mitarbeiters (Mandant)")

            HelpTooltip.SetToolTip(SubcontractorComboBox, "Eingabe oder Auswahl des verantwortlichen Mitarbeiters eines Subunternehmers")
            datRealisierung.Tooltiptext = "Löschen durch Eingabe eines Leerzeichens möglich"
            HelpTooltip.SetToolTip(cbRegelmäßigkeit, "Auswahl der Regelmäßigkeit der Wiederholung")
            HelpTooltip.SetToolTip(txtKommentar, "Eingabe des Maßnahmengrundes und der Wirkung, das muss nicht in Imperativ-Form erfolgen!")
            HelpTooltip.SetToolTip(chkBetriebsa, "Zeigt an, dass eine Unterweisung (Mitarbeiterin / Mitarbeiter) stattfindet." _
             + vbNewLine + "Neu hinzugefügte Maßnahmennamen werden Mitarbeiterinnen / Mitarbeitern zugewiesen.")
            HelpTooltip.SetToolTip(chkUnterw, "Zeigt an, dass eine Betriebsanweisung erstellt wird." _
             + vbNewLine + "Neu hinzugefügte Maßnahmennamen werden Anlagen / Gefahrstoffen zugewiesen.")
        Else
            If Not _measureValues.Verantwortlich_Tool = "" Then
                HelpTooltip.SetToolTip(EmployeeComboBox, "Für mehrere ausgewählte Punkte: " + vbNewLine + _measureValues.Verantwortlich_Tool)
            End If
            If Not _measureValues.Subunternehmer_Tool = "" Then
                HelpTooltip.SetToolTip(SubcontractorComboBox, "Für mehrere ausgewählte Punkte: " + vbNewLine + _measureValues.Subunternehmer_Tool)
            End If
            If Not _measureValues.Realisierungssoll_Tool = "" Then
                datRealisierung.Tooltiptext = "Für mehrere ausgewählte Punkte: " + vbNewLine + _measureValues.Realisierungssoll_Tool
            End If
            If Not _measureValues.Regelmaessigkeit_Tool = "" Then
                HelpTooltip.SetToolTip(cbRegelmäßigkeit, "Für mehrere ausgewählte Punkte: " + vbNewLine + _measureValues.Regelmaessigkeit_Tool)
            End If
            If Not _measureValues.Kommentar_Tool = "" Then
                HelpTooltip.SetToolTip(txtKommentar, "Für mehrere ausgewählte Punkte: " + vbNewLine + _measureValues.Kommentar_Tool)
            End If
            If Not _measureValues.Betriebsanweisung_Tool = "" Then HelpTooltip.SetToolTip(chkBetriebsa, "Für mehrere ausgewählte Punkte: " + vbNewLine + _measureValues.Betriebsanweisung_Tool)
            If Not _measureValues.Unterweisung_Tool = "" Then HelpTooltip.SetToolTip(chkUnterw, "Für mehrere ausgewählte Punkte: " + vbNewLine + _measureValues.Unterweisung_Tool)
        End If

    End Sub

End Class
