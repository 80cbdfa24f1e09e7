' Searches a class tree held by another form and two database sources for entries whose names
' match a term, either picked from a combo box filled from the Gefaehrdungen or Massnahmen table
' or typed as free text, and lists the hits in a read-only grid. A full reload runs RestView,
' ComboLaden, TabInit, fillTblTree, ClsEinr and ExpandTreeToObjects in that order. Expanded tree
' nodes are remembered by a text marker, the grid table is rebuilt for the current mode, and the
' user's tree view is restored afterwards. The grid table mobjDTtbl is bound through mobs to
' ValueGrid and is reshaped in place, so the binding survives each reload. The flags mboolLoad and
' mboolCodeLad make event handlers return early while the form loads or while code changes the
' combo selection itself. Selecting a grid row sets which action buttons are enabled, and the jump
' action walks the tree by IDs parsed from node names.
Imports lorreVel

Public Class frmSgpClsGefMasSuche
    ' Voreigestellte Min Breite für die linke Spalte
    Private mintMinColLeft As Short = CType(Me.Width / 3, Short)
    ''' <summary>
    ''' Must be assigned before any reload, search or jump runs, since those methods walk
    ''' _treeForm.ClassTree and call its marking and link-removal methods; with Nothing here they
    ''' fail with a null reference.
    ''' </summary>
    Public _treeForm As TreeForm
    ' Merken, ob die Form gerade geladen wird
    Private mboolLoad As Boolean = True

    ' Merken, ob wir gerade das Closing durchführen
    Private mboolClose As Boolean = False
    ' Aktuelle Rechte für Ansicht Sgp
    Public _permissionLevel As Integer
    ' ID für die Sgp
    Public _sgpId As Integer
    ''' <summary>
    ''' mobjDT and mobjDTS get their column layout in TabInit and are emptied in fillTblTree; the
    ''' rows shown in the grid live in mobjDTtbl.
    ''' </summary>
    Private mobjDT As New DataTable
    Private mobjDTS As New DataTable
    ''' <summary>
    ''' Holds the grid's rows. It is the DataSource of mobs, which feeds ValueGrid, and TabInit
    ''' rebuilds its columns in place rather than replacing the object, so the binding chain stays
    ''' intact.
    ''' </summary>
    Private mobjDTtbl As New DataTable
    ' Merken, ob das Laden per Code oder User
    Private mboolCodeLad As Boolean = True
    ' BindingSource für den Grid 
    Private mobs As BindingSource = New BindingSource

    ' Form wird gezeichnet
    Private Sub frmSgpClsGefMasSuche_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles MyBase.Load
        ' das ICON der form - Applikationsicon
        Me.Icon = My.Resources.vzk

        ' When the shared centering helper reports failure, the form falls back to centering on
        ' its parent window.
        If Not ModGlobal.pfcCenterFrm(Me, "") Then
            Me.CenterToParent()
        End If

        ' Pressing Escape therefore raises CloseButton.Click, which hides the form instead of
        ' closing it.
        Me.CancelButton = CloseButton
        DatabaseUpdater.ControlHighlighter.InitializeGrid(Me.ValueGrid)
        mobs.DataSource = Me.mobjDTtbl
        ' Binding happens before mboolLoad is cleared, so the selection and size events raised
        ' during binding return early in their handlers.
        Me.ValueGrid.DataSource = Me.mobs

        mboolLoad = False

        ' In debug mode each load of the form is counted under its Name.
        If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(Me.Name)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim intHHeadFoot As Single

        ' The height passed to sbBckCol scales with the UI factor: at UiScale 1.5 it is 82.5,
        ' which CShort rounds to even, giving 82.
        intHHeadFoot = 55 * DatabaseUpdater.UiScale

        modShared.sbBckCol(Me, e, CShort(intHHeadFoot), mintMinColLeft, 0, 0)

    End Sub

    ''' <summary>
    ''' Die Liste der Gefährdungen/Massnahmen
    ''' in die Combobox einfügen
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ComboLaden()
        ' Two sources are read. The active names come from SecondaryConnection, and a query kept
        ' in the resource table, chosen per mode, supplies extra rows from FDB that are merged
        ' into the first result.
        Dim objDBbstv As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
        Dim objDBAdR As New lorreVel.DBDaten(AppGlobals.FDB)
        Try
            Cursor = Cursors.WaitCursor
            Dim s As String
            Dim sAdR As String
            Dim neueZeile As DataRow

            ' Hole eine Liste aller Gefährdungen 
            If GefRadioButton.Checked Then
                s = "SELECT Gefaehrdungen.ID, Gefaehrdungen.Bezeichnung FROM Gefaehrdungen WHERE Gefaehrdungen.Status <> 90 "
                sAdR = ResourceStrings.LookupString(10704)
            Else
                s = "SELECT Massnahmen.ID, Massnahmen.Bezeichnung FROM Massnahmen WHERE Massnahmen.Status <> 90 "
                sAdR = ResourceStrings.LookupString(12116)
            End If

            ' Each HoleDaten call fills its object's Tabelle. Both run before the combo is
            ' cleared, so a failure in either ends the method in the Catch with the combo still
            ' holding its old entries.
            objDBbstv.HoleDaten(s, True, False)
            objDBAdR.HoleDaten(sAdR, True, False)

            ' Kopiere es in die Rückgabetabelle
            For Each zeileAdR As DataRow In objDBAdR.Tabelle.Rows
                ' Values are copied by column index. The resource query must therefore return its
                ' columns in the same order as the first query and no more of them; an extra
                ' column raises an index error and ends the load in the Catch.
                neueZeile = objDBbstv.Tabelle.NewRow
                For i As Integer = 0 To objDBAdR.Tabelle.Columns.Count - 1
                    neueZeile(i) = zeileAdR(i)
                Next
                objDBbstv.Tabelle.Rows.Add(neueZeile)
            Next

            'Datenraum füllen
            SourceComboBox.Items.Clear()
            Dim storeTxtzk As String = ""
            ' Füllen der Combobox
            For Each zeile As DataRow In objDBbstv.Tabelle.Rows
                ' Rows marked Deleted are skipped; the rows merged above are in the Added state
                ' and are listed.
                If zeile.RowState <> DataRowState.Deleted Then
                    If GefRadioButton.Checked Then
                        ' A name is added only if the combo does not hold it yet. The lookup uses
                        ' the trimmed name while the item keeps the stored text, and both mode
                        ' branches add items the same way.
                        If SourceComboBox.Items.Contains(Trim(zeile("Bezeichnung").ToString)) = False Then
                            storeTxtzk = zeile("Bezeichnung").ToString
                            SourceComboBox.Items.Add(zeile("Bezeichnung").ToString)
                        End If
                    Else
                        If SourceComboBox.Items.Contains(Trim(zeile("Bezeichnung").ToString)) = False Then
                            SourceComboBox.Items.Add(zeile("Bezeichnung").ToString)
                        End If
                    End If
                End If
            Next

            'Ersten Eintrag auswählen, ohne das Laden auszulösen
            If SourceComboBox.Items.Count > 0 Then
                ' With the flag False, cmbSrc_SelectedIndexChanged returns at its second check;
                ' updateTableAndInit runs fillTblTree itself right after ComboLaden.
                mboolCodeLad = False
                SourceComboBox.SelectedIndex = 0
                mboolCodeLad = True
            End If
        Catch ex As Exception
            ' Errors are reported through jvErr and not rethrown, so the combo may stay partly
            ' filled; the Finally restores the cursor either way.
            clsJvErr.jvErr(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Called here on a mode change and when a free-text search starts. RestView must read
    ''' IsExpanded before ExpandAll opens every node, and BeginUpdate holds back redrawing until
    ''' EndUpdate, so the user sees only the restored tree.
    ''' </summary>
    Public Sub updateTableAndInit()
        ' Wir wollen neu laden
        ' Zuerst setzt wir alles zurück
        RestView()
        _treeForm.ClassTree.BeginUpdate()
        _treeForm.ClassTree.ExpandAll()
        ' The sort is cleared before TabInit drops the columns, so no sort left by a header click
        ' names a column that no longer exists.
        mobs.Sort = String.Empty

        ' Dann laden wir alles neu und expanden unsere Nodes
        ComboLaden()
        TabInit()
        fillTblTree()
        mobs.DataSource = Me.mobjDTtbl
        ClsEinr()
        ' Collapsing everything and then expanding only the nodes RestView marked returns the tree
        ' to the state it had before the reload.
        _treeForm.ClassTree.CollapseAll()
        ' Und von hier aufwärts setzen wir wieder neu, wie wir es wollen
        ExpandTreeToObjects()
        _treeForm.ClassTree.EndUpdate()
    End Sub

    ''' <summary>
    ''' Lighter refresh used after a link is removed. The combo and the table layout stay as they
    ''' are, and in list mode the grid rows are not refilled; only a free-text search with a
    ''' non-blank term is rerun. The tree is still marked, collapsed and restored as in
    ''' updateTableAndInit.
    ''' </summary>
    Public Sub updateTable()
        ' Wir wollen neu laden
        RestView()
        _treeForm.ClassTree.BeginUpdate()
        _treeForm.ClassTree.ExpandAll()

        ' Dann laden wir alles neu und expanden unsere Nodes
        If FreitextRadioButton.Checked = True Then
            ' A term of only blanks counts as empty: the user is asked for a term and focus
            ' returns to the text box.
            If Not Trim(FreitextTextBox.Text) = "" Then
                fillTblTree()
            Else
                MsgBox("Bitte Suchbegriff eingeben!", MsgBoxStyle.OkOnly, ResourceStrings.LookupString(29299))
                FreitextTextBox.Select()
            End If
        End If

        _treeForm.ClassTree.CollapseAll()
        ExpandTreeToObjects()
        _treeForm.ClassTree.EndUpdate()
    End Sub

    ''' <summary>
    ''' Die aufgeklappten Nodes im Baum markieren
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RestView()
        ' Marks the expanded path by appending the resource marker text to each expanded node
        ' whose ancestors are expanded too, down to the fourth level; deeper levels are not
        ' recorded. The marker stays in the node texts until ExpandTreeToObjects removes it, which
        ' is why DataTableZeileEinfuegenProz strips it from path parts during a reload.
        Dim obtnNode, obtnSubNode, obtnSubSubNode, obtnSubSubSubNode As TreeNode

        Try
            ' A collapsed node stops the descent, so an expanded child under a collapsed parent is
            ' not marked and stays collapsed after the restore.
            For Each obtnNode In _treeForm.ClassTree.Nodes
                ' Ab hier nur dann Suchen, wenn wirklich was expanded ist
                If obtnNode.IsExpanded = True Then
                    obtnNode.Text = obtnNode.Text.ToString & ResourceStrings.LookupString(11559)
                    For Each obtnSubNode In obtnNode.Nodes
                        If obtnSubNode.IsExpanded = True Then
                            obtnSubNode.Text = obtnSubNode.Text.ToString & ResourceStrings.LookupString(11559)
                            For Each obtnSubSubNode In obtnSubNode.Nodes
                                If obtnSubSubNode.IsExpanded = True Then
                                    obtnSubSubNode.Text = obtnSubSubNode.Text.ToString & ResourceStrings.LookupString(11559)
                                    For Each obtnSubSubSubNode In obtnSubSubNode.Nodes
                                        If obtnSubSubSubNode.IsExpanded = True Then
                                            obtnSubSubSubNode.Text = obtnSubSubSubNode.Text.ToString & ResourceStrings.LookupString(11559)
                                        End If
                                    Next
                                End If
                            Next
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Reverses RestView: each node whose text ends with the marker loses the marker and is
    ''' expanded. Only such nodes are descended into, so the same four levels are covered.
    ''' </summary>
    Private Sub ExpandTreeToObjects()
        Dim obtnNode, obtnSubNode, obtnSubSubNode, obtnSubSubSubNode As TreeNode

        Try
            ' Für jeden Node oberster Ebene
            For Each obtnNode In _treeForm.ClassTree.Nodes
                ' Ab hier nur dann Suchen, wenn wirklich was expanded ist
                If obtnNode.Text.ToString.EndsWith(ResourceStrings.LookupString(11559)) = True Then
                    ' Replace removes every occurrence of the marker, not just the trailing one,
                    ' so a name that itself contains the marker text loses that part too.
                    obtnNode.Text = obtnNode.Text.ToString.Replace(ResourceStrings.LookupString(11559), String.Empty)
                    obtnNode.Expand()
                    For Each obtnSubNode In obtnNode.Nodes
                        If obtnSubNode.Text.ToString.EndsWith(ResourceStrings.LookupString(11559)) = True Then
                            obtnSubNode.Text = obtnSubNode.Text.ToString.Replace(ResourceStrings.LookupString(11559), String.Empty)
                            obtnSubNode.Expand()
                            For Each obtnSubSubNode In obtnSubNode.Nodes
                                If obtnSubSubNode.Text.ToString.EndsWith(ResourceStrings.LookupString(11559)) = True Then
                                    obtnSubSubNode.Text = obtnSubSubNode.Text.ToString.Replace(ResourceStrings.LookupString(11559), String.Empty)
                                    obtnSubSubNode.Expand()
                                    For Each obtnSubSubSubNode In obtnSubSubNode.Nodes
                                        If obtnSubSubSubNode.Text.ToString.EndsWith(ResourceStrings.LookupString(11559)) = True Then
                                            obtnSubSubSubNode.Text = obtnSubSubSubNode.Text.ToString.Replace(ResourceStrings.LookupString(11559), String.Empty)
                                            obtnSubSubSubNode.Expand()
                                        End If
                                    Next
                                End If
                            Next
                        End If
                    Next
                End If
            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try

    End Sub

#Region "Eventhandling"
    ''' <summary>
    ''' Event .CheckedChanged des RadioButton optGefMas
    ''' Gefährdungen oder Massnahmen
    ''' </summary>
    ''' <param name="e"></param>
    ''' <param name="g"></param>
    ''' <remarks></remarks>
    Private Sub optGefMas_CheckedChanged(ByVal e As Object, ByVal g As System.EventArgs) _
    Handles GefRadioButton.CheckedChanged
        ' Steuerung um endloses Laden zu verhindern
        If mboolLoad Then Exit Sub

        ' CheckedChanged fires both when the button gets checked and when it loses its check, so
        ' choosing MasRadioButton also lands here. In list mode the whole reload runs, because the
        ' combo must be refilled from the other table.
        If ListRadioButton.Checked = True Then
            updateTableAndInit()
        Else
            ' In free-text mode with an empty box no search runs, but the table and grid are still
            ' rebuilt because the column set depends on the mode.
            If FreitextTextBox.Text = "" Then
                TabInit()
                ClsEinr()
            Else
                updateTableAndInit()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Event .SelectedIndexChanged der ComboBox cmbSrc
    ''' Auswahl einer Gefährdung oder Massnahnme aus der Liste
    ''' </summary>
    ''' <param name="e"></param>
    ''' <param name="g"></param>
    ''' <remarks></remarks>
    Private Sub cmbSrc_SelectedIndexChanged(ByVal e As Object, ByVal g As System.EventArgs) _
    Handles SourceComboBox.SelectedIndexChanged
        ' steuerung um endloses Laden zu verhindern
        If mboolLoad Then Exit Sub

        ' ComboLaden sets this flag to False while it selects the first entry in code.
        If Not mboolCodeLad Then Exit Sub

        ' In free-text mode the combo is hidden, and changes to it are ignored.
        If ListRadioButton.Checked = True Then
            ' Wir durchsuchen den Baum 
            fillTblTree()
        End If
    End Sub

    ''' <summary>
    ''' Event .CheckedChanged von optList und optFtxt
    ''' Listenauswahl oder Freitextsuche
    ''' </summary>
    ''' <param name="e"></param>
    ''' <param name="g"></param>
    ''' <remarks></remarks>
    Private Sub optLiF_CheckedChanged(ByVal e As Object, ByVal g As System.EventArgs) _
    Handles ListRadioButton.CheckedChanged
        ' steuerung um endloses Laden zu verhindern
        If mboolLoad Then Exit Sub

        ' Werte Eingeben
        SourceComboBox.Visible = ListRadioButton.Checked
        ' Like the Gef handler, this one fires on both check and uncheck, so switching to free
        ' text also arrives here. The combo is visible only in list mode; the text box and search
        ' button are visible only in free-text mode.
        FreitextTextBox.Visible = Not ListRadioButton.Checked
        ScreenButton.Visible = Not ListRadioButton.Checked
        ' Text leeren, wenn wir per Hand umschalten.
        FreitextTextBox.Text = String.Empty
        ' Back in list mode, the full reload refills the combo, selects its first entry and
        ' searches for it.
        If ListRadioButton.Checked = True Then
            updateTableAndInit()
        Else
            ' Wir setzen den Fokus auf das Textfeld für freie Suche und Ausscshalten der Combo
            FreitextTextBox.Select()
            ' DataSource is cleared first because a combo's Items cannot be modified while a
            ' DataSource is set.
            SourceComboBox.DataSource = Nothing
            SourceComboBox.Items.Clear()
            SourceComboBox.Text = String.Empty
            ' The grid table is emptied and rebuilt for the mode; results appear only once the
            ' user starts a free-text search.
            TabInit()
            ' Aktualisieren im Freitextmodus machen wir nur nach Freitext

            'DataGridView anpassen
            ClsEinr()
        End If
    End Sub

    Private Sub GefMasSuchen(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles ScreenButton.Click
        ' Delegates to the parameterless overload, which the Enter key in the text box also uses.
        GefMasSuchen()
    End Sub

    ''' <summary>
    ''' Even in free-text mode the full reload runs, refilling the hidden combo as well before
    ''' fillTblTree takes the term from the text box.
    ''' </summary>
    Private Sub GefMasSuchen()
        ' Zeilen in der Freitextsuche einfügen
        If Not Trim(FreitextTextBox.Text) = "" Then
            updateTableAndInit()
        Else
            MsgBox("Bitte Suchbegriff eingeben!", MsgBoxStyle.OkOnly, ResourceStrings.LookupString(29299))
            FreitextTextBox.Select()
        End If
    End Sub

    ''' <summary>
    ''' Builds a LIKE clause on A.Bezeichnung from the current term, by default wrapped in %
    ''' wildcards, e.g. abc gives A.Bezeichnung Like '%abc%'. If the term contains any of three
    ''' resource texts, the leading wildcard is dropped and the column name is bracketed, and one
    ''' resource text is swapped for another first. An empty term returns an empty string.
    ''' </summary>
    Private Function strSQLFilterTmp() As String
        ' Filter für die Tabelle
        ' Lesen der Werte aus der Combo/Optionboxen
        Dim strFil As String = ""

        Try
            Dim strFilTmp As String = "A.Bezeichnung Like '%"
            If ListRadioButton.Checked = True Then
                strFil = Trim(SourceComboBox.Text)
            Else
                strFil = FreitextTextBox.Text
            End If

            If strFil.Length > 0 Then
                If strFil.Contains(ResourceStrings.LookupString(11563)) Or strFil.Contains(ResourceStrings.LookupString(11561)) Or strFil.Contains(ResourceStrings.LookupString(17865)) Then
                    strFilTmp = "[A.Bezeichnung] Like '"
                End If
                strFil = strFil.Replace(ResourceStrings.LookupString(17865), ResourceStrings.LookupString(11563))
                strFil = strFilTmp & strFil & "%'"
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try

        Return strFil
    End Function

    ''' <summary>
    ''' Builds the fragment for DataTable.Select that fillTblTree appends to a resource prefix.
    ''' Single quotes are doubled, e.g. O'Neil becomes O''Neil, so the term cannot end the quoted
    ''' pattern early. One resource text is replaced by another, a trailing % and parentheses are
    ''' added, and the column comparison is put in front. An empty term returns an empty string.
    ''' </summary>
    Private Function strSQLFilter() As String
        ' Filter für die Tabelle
        ' Lesen der Werte aus der Combo/Optionboxen
        Dim strFil As String = ""

        Try
            Dim strFilTmp As String = "[A.Bezeichnung] LIKE '"
            If ListRadioButton.Checked = True Then
                strFil = Trim(SourceComboBox.Text)
            Else
                strFil = FreitextTextBox.Text
            End If

            If strFil.Length > 0 Then
                strFil = strFil.Replace("'", "''")
                strFil = strFil.Replace(ResourceStrings.LookupString(11563), ResourceStrings.LookupString(17865))
                strFil = "(" & strFil & "%')"
                strFil = strFilTmp & strFil
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try

        Return strFil
    End Function

    ''' <summary>
    ''' Returns the bare term with three resource texts removed, for the plain substring test on
    ''' node texts in fillTblTree. If the term is empty or consists only of those texts, the result
    ''' is empty; since every string contains the empty string, every node of the searched level
    ''' then matches.
    ''' </summary>
    Private Function strSQLFilter2() As String
        ' Filter für die Tabelle
        ' Lesen der Werte aus der Combo/Optionboxen
        Dim strFil As String = ""

        Try
            If ListRadioButton.Checked = True Then
                strFil = Trim(SourceComboBox.Text)
            Else
                strFil = FreitextTextBox.Text
            End If

            If strFil.Length > 0 Then
                strFil = strFil.Replace(ResourceStrings.LookupString(11563), "")
                strFil = strFil.Replace(ResourceStrings.LookupString(17865), "")
                strFil = strFil.Replace(ResourceStrings.LookupString(11561), "")
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try


        Return strFil
    End Function

    ''' <summary>
    ''' Datable-Struktur des Grids erstellen löscht das DataTable zuvor
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub TabInit()

        Try
            With Me.mobjDTtbl
                ' Rows are removed before the columns so the table can be reshaped for the other
                ' mode.
                .Clear()
                .Columns.Clear()

                If .Columns.Count = 0 Then
                    .Columns.Add("Bezeichnung", Type.GetType("System.String"))
                    .Columns.Add("ID_Proz", Type.GetType("System.Int32"))
                    .Columns.Add("Bez_Proz", Type.GetType("System.String"))
                    .Columns.Add("ID_Gef", Type.GetType("System.Int32"))
                    .Columns.Add("Bez_Gef", Type.GetType("System.String"))
                    If MasRadioButton.Checked Then
                        .Columns.Add("ID_Abts", Type.GetType("System.Int32"))
                        .Columns.Add("Bez_Abts", Type.GetType("System.String"))
                    End If
                    .Columns.Add("Art", Type.GetType("System.String"))
                End If
            End With

            With Me.mobjDTS
                .Clear()
                .Columns.Clear()

                ' !! ACHTUNG !! : WENN HIER EINE ÄNDERUNG AUTGEFÜHRT WIRD, MUSS DAS AUCH IN TBL_SGP UND Tbl_Ablaufschritt
                ' ENTSPRECHEND ANGEPASST WERDEN 
                If .Columns.Count = 0 Then
                    .Columns.Add("Bezeichnung", Type.GetType("System.String"))
                    .Columns.Add("ID_Proz", Type.GetType("System.Int32"))
                    .Columns.Add("Bez_Proz", Type.GetType("System.String"))
                    .Columns.Add("ID_Gef", Type.GetType("System.Int32"))
                    .Columns.Add("Bez_Gef", Type.GetType("System.String"))
                    If MasRadioButton.Checked Then
                        .Columns.Add("ID_Abts", Type.GetType("System.Int32"))
                        .Columns.Add("Bez_Abts", Type.GetType("System.String"))
                    End If
                    .Columns.Add("Art", Type.GetType("System.String"))
                End If
            End With

            With mobjDT
                .Clear()
                .Columns.Clear()

                If .Columns.Count = 0 Then
                    ' mobjDT has no Bezeichnung column, so each of its indices is one lower than
                    ' in mobjDTtbl.
                    .Columns.Add("ID_Proz", Type.GetType("System.Int32"))
                    .Columns.Add("Bez_Proz", Type.GetType("System.String"))
                    .Columns.Add("ID_Gef", Type.GetType("System.Int32"))
                    .Columns.Add("Bez_Gef", Type.GetType("System.String"))
                    If MasRadioButton.Checked Then
                        .Columns.Add("ID_Abts", Type.GetType("System.Int32"))
                        .Columns.Add("Bez_Abts", Type.GetType("System.String"))
                    End If
                    .Columns.Add("Art", Type.GetType("System.String"))
                End If
            End With


        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Tabelle aus dem Baum und den Stammdaten füllen
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub fillTblTree()
        ' DB mit Daten füllen und in Grid ausgeben
        ' Holen der Daten aus der Datenbank
        Dim strAbs As String
        ' Fills mobjDTtbl from three sources in turn: matching tree nodes, the master table rows
        ' of the current mode, and the link table rows. Rows from the last two sources are added
        ' only if no existing row matches them. The method keeps the columns set by TabInit, so
        ' when it is called alone, from the combo or the Enter key, the layout must already fit
        ' the current mode.
        Dim s1, FreiTextSuche1, FreiTextSuche3 As String

        Dim FreiTextSuche0 As String = ""
        ' The plain term is taken before the Try block; strSQLFilter2 catches its own errors.
        FreiTextSuche0 = strSQLFilter2()
        Me.mobjDTtbl.Clear()

        Try

            ' The tree is walked by position. In Gef mode the level-2 nodes are tested, and in Mas
            ' mode their level-3 children. The test is a case-insensitive substring match of the
            ' node text against the plain term.
            For Each FrmNode As TreeNode In _treeForm.ClassTree.Nodes
                For Each sgpNode As TreeNode In FrmNode.Nodes
                    For Each ProNode As TreeNode In sgpNode.Nodes
                        If GefRadioButton.Checked Then
                            If ProNode.Text.ToUpper.Contains(FreiTextSuche0.ToUpper) Then
                                ' Wenn er das strFilter enthält
                                If ProNode.ImageKey.Contains("Gefaehrdung") = True Then
                                    strAbs = "Gefährdung"
                                Else
                                    strAbs = "Massnahme"
                                End If
                                DataTableZeileEinfuegenProz(ProNode, strAbs)
                            End If
                        Else
                            For Each TSprozess1 As TreeNode In ProNode.Nodes
                                If TSprozess1.Text.ToUpper.Contains(FreiTextSuche0.ToUpper) Then
                                    ' Wenn er das strFilter enthält
                                    If TSprozess1.ImageKey.Contains("Massnahme") = True Then
                                        strAbs = "Massnahme"
                                    Else
                                        strAbs = "Gefährdung"
                                    End If
                                    DataTableZeileEinfuegenProz(TSprozess1, strAbs)
                                End If
                            Next
                        End If
                    Next
                Next
            Next

            'Suche in den allgemeinen Gefaehrdungen/Massnahmen
            Me.mobjDTS.Clear()
            If Me.GefRadioButton.Checked = True Then
                ' Each query yields three columns: the ID, the name and the constant 3. Only rows
                ' with a Status from -1 to 10 inclusive are read.
                s1 = "SELECT ID, Bezeichnung, 3 FROM Gefaehrdungen WHERE Status BETWEEN -1 AND 10"
            Else
                s1 = "SELECT ID, Bezeichnung, 3 FROM Massnahmen WHERE Status BETWEEN -1 AND 10"
            End If

            ' When the updater reports AlreadyResolved, FiltereNummern rewrites the query text
            ' before it runs.
            If DatabaseUpdater.AlreadyResolved Then s1 = FiltereNummern(s1)

            ' Hole eine Liste aller Gefährdungen
            Dim objbstv As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
            objbstv.HoleDaten(s1, True, False)

            If Me.GefRadioButton.Checked Then
                ' Suchtext definieren
                FreiTextSuche1 = ResourceStrings.LookupString(5488) & strSQLFilter()
            Else
                ' Suchtext definieren
                FreiTextSuche1 = ResourceStrings.LookupString(5499) & strSQLFilter()
            End If

            ' Volltextsuche der Gefährdungen
            ' Alle Gefährdungen die den FilterSQLText erhalten - In den Grid einfügen
            Dim fnd() As DataRow = objbstv.Tabelle.Select(FreiTextSuche1)
            If fnd.Count > 0 Then
                For Each treff1 As DataRow In fnd
                    Dim feinfuegen As Boolean = False

                    ' When the grid table is empty, a hit is added without the duplicate test.
                    If Me.mobjDTtbl.Rows.Count = 0 Then
                        feinfuegen = True
                    Else
                        Dim fndS() As DataRow

                        If Me.GefRadioButton.Checked = True Then
                            ' The duplicate test is an expression of resource fragments, each
                            ' followed by a value of the hit; any existing row it matches keeps
                            ' the hit out.
                            fndS = Me.mobjDTtbl.Select(ResourceStrings.LookupString(5478) & treff1(0).ToString &
                             ResourceStrings.LookupString(5484) & treff1(1).ToString &
                             ResourceStrings.LookupString(5469) & treff1(2).ToString)
                        Else
                            fndS = Me.mobjDTtbl.Select(ResourceStrings.LookupString(5478) & treff1(0).ToString &
                             ResourceStrings.LookupString(5455) & treff1(1).ToString &
                                ResourceStrings.LookupString(6832) & treff1(3).ToString &
                                ResourceStrings.LookupString(6818) & treff1(5).ToString)
                        End If


                        If fndS.Count = 0 Then
                            feinfuegen = True
                        End If
                    End If

                    If feinfuegen Then
                        Dim zeile As DataRow = Me.mobjDTtbl.NewRow
                        ' Values are copied by position, except that ID and Bezeichnung trade
                        ' places: the name goes into grid column Bezeichnung and the ID into
                        ' ID_Proz. Otherwise the SELECT's column order decides the target column.
                        For i As Integer = 0 To objbstv.Tabelle.Columns.Count - 1
                            ' For the three-column master query, i runs through 0, 1 and 2 and
                            ' writes to columns 1, 0 and 2.
                            zeile(If(i < 2, 1 - i, i)) = treff1.Item(i)
                        Next

                        Me.mobjDTtbl.Rows.Add(zeile)
                        Me.mobjDTtbl.EndLoadData()
                    End If
                Next
            End If

            'Die Verknüpfungen der Gefährdungsbeurteilungen durchsuchen
            Me.mobjDT.Clear()
            If Me.GefRadioButton.Checked = True Then
                ' Link rows carry four columns: ID, Bezeichnung, a further name column and a mode
                ' constant, '3' for Typ 1 and '4' for Typ 2. They are read from FDB.
                s1 = "SELECT ID, Bezeichnung, Bez_Gef, '3' FROM tbl_Verknpf_Sgp_Abs WHERE Typ=1"
            Else
                s1 = "SELECT ID, Bezeichnung, Bez_Mass, '4' FROM tbl_Verknpf_Sgp_Abs WHERE Typ=2"
            End If

            If DatabaseUpdater.AlreadyResolved Then s1 = FiltereNummern(s1)

            ' Hole eine Liste aller Gefährdungen 
            Dim objDBAdR As New lorreVel.DBDaten(AppGlobals.FDB)
            objDBAdR.HoleDaten(s1, True, False)

            If Me.GefRadioButton.Checked Then
                ' Suchtext definieren
                FreiTextSuche3 = ResourceStrings.LookupString(5488) & strSQLFilter()
            Else
                ' Suchtext definieren
                FreiTextSuche3 = ResourceStrings.LookupString(5499) & strSQLFilter()
            End If

            ' Volltextsuche der Gefährdungen
            ' Alle Gefährdungen die den FilterSQLText erhalten - In den Grid einfügen
            Dim fnd3() As DataRow = objDBAdR.Tabelle.Select(FreiTextSuche3)
            If fnd3.Count > 0 Then
                For Each treff1 As DataRow In fnd3
                    Dim feinfuegen As Boolean = False

                    If Me.mobjDTtbl.Rows.Count = 0 Then
                        feinfuegen = True
                    Else
                        Dim fndS() As DataRow

                        If Me.GefRadioButton.Checked Then
                            fndS = Me.mobjDTtbl.Select(ResourceStrings.LookupString(7989) & treff1(0).ToString &
                                                     ResourceStrings.LookupString(5455) & treff1(1).ToString &
                                                     ResourceStrings.LookupString(7994) & treff1(3).ToString)

                        Else
                            fndS = Me.mobjDTtbl.Select(ResourceStrings.LookupString(7989) & treff1(0).ToString &
                                                     ResourceStrings.LookupString(5455) & treff1(1).ToString &
                                                     ResourceStrings.LookupString(7994) & treff1(3).ToString &
                                                     ResourceStrings.LookupString(6818) & treff1(2).ToString)

                        End If

                        If fndS.Count = 0 Then
                            feinfuegen = True
                        End If
                    End If

                    If feinfuegen Then
                        Dim zeile As DataRow = Me.mobjDTtbl.NewRow
                        For i As Integer = 0 To objDBAdR.Tabelle.Columns.Count - 1
                            ' Values here go by position without the swap used for master rows, so
                            ' the link query's column order decides the target columns.
                            zeile(i) = treff1.Item(i)
                        Next
                        Me.mobjDTtbl.Rows.Add(zeile)
                    End If
                Next
            End If
            ' The count is taken from the grid rows, so it reflects what the binding shows after
            ' the fill.
            Me.CaptionLabel2.Text = "Treffer In Liste:" & ValueGrid.Rows.Count

        Catch ex As Exception
            ' An error ends the fill but keeps the rows added so far.
            clsJvErr.jvErr(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Passt den SQL-Text an
    ''' </summary>
    ''' <param name="strFilter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FiltereNummern(ByVal strFilter As String) As String
        ' Applies two text replacements to the query, each pair taken from the resource table. If
        ' the first replacement fails, the error is reported and the empty initial value is
        ' returned.
        Dim tmp As String = ""
        Try

            tmp = strFilter.Replace(ResourceStrings.LookupString(7980), ResourceStrings.LookupString(7958))
            tmp = tmp.Replace(ResourceStrings.LookupString(14645), ResourceStrings.LookupString(22239))

        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try

        Return tmp
    End Function
    ''' <summary>
    ''' Daten im DataGridView anzeigen
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClsEinr()
        ' Configures the bound grid. All columns are hidden, then Art, Bezeichnung, Bez_Proz and
        ' Bez_Gef are shown, plus Bez_Abts in Mas mode, with Art moved to the front. Lookups by
        ' name need the layout TabInit built for the same mode; Bez_Abts exists only in Mas mode.
        Try
            With Me.ValueGrid
                .ReadOnly = True
                .AllowUserToOrderColumns = False
                .DataSource = Me.mobs

                .AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
                ' Setzen der Anzeige
                For i As Integer = 0 To .ColumnCount - 1
                    .Columns(i).Visible = False
                Next i

                .Columns("Bezeichnung").Visible = True
                ' Bezeichnung Ändern
                .Columns("Bez_Proz").Visible = True
                .Columns("Bez_Proz").HeaderText = "Prozessschritt/ Bereich"
                .Columns("Bez_Gef").Visible = True
                .Columns("Bez_Gef").HeaderText = "Gefährdung"

                .Columns("Art").Visible = True
                .Columns("Art").DisplayIndex = 0
                .Columns("Art").FillWeight = 8

                If GefRadioButton.Checked Then
                    ' The Bezeichnung weight shrinks as the grid widens: at 500 pixels 10000/500
                    ' gives 20, and at 1000 pixels it gives 10. A zero width would make the
                    ' quotient infinite, the conversion would overflow and the method would end in
                    ' the Catch.
                    .Columns("Bezeichnung").FillWeight = CType(10000 / .Width, Integer)
                    .Columns("Bez_Proz").FillWeight = 30
                    .Columns("Bez_Gef").FillWeight = 30
                Else
                    .Columns("Bez_Abts").Visible = True
                    .Columns("Bez_Abts").HeaderText = "Massnahme"
                    ' In Mas mode the numerator is 12000, so at 600 pixels Bezeichnung gets 20,
                    ' the same weight as Bez_Gef and Bez_Abts.
                    .Columns("Bezeichnung").FillWeight = CType(12000 / .Width, Integer)
                    .Columns("Bez_Proz").FillWeight = 15
                    .Columns("Bez_Gef").FillWeight = 20
                    .Columns("Bez_Abts").FillWeight = 20
                End If

                ' Erste Zeile auswählen
                If .Rows.Count > 0 Then
                    ' Selecting the first row raises SelectionChanged, so the button states are
                    ' set for that row.
                    .Rows(0).Selected = True
                End If

            End With
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        Finally
            ' The cursor is restored in every case, including a wait cursor left by an earlier
            ' step.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ' Zeile zum gefundenen Node in die Tabelle einfügen
    Private Sub DataTableZeileEinfuegenProz(ByVal objTreeNode As TreeNode,
                                             ByVal strAbs As String)
        ' Builds one grid row from a tree node found by fillTblTree. Names come from the node's
        ' full path, split at a resource separator and stripped of the RestView marker. IDs come
        ' from the node Name, read piece by piece between separators. Trace for a level-2 name
        ' ®12-34¬56: the text between the first character and - gives 12, and removing ®12 leaves
        ' -34¬56. The text up to ¬ gives 34, removing -34 leaves ¬56, and the last step yields 56.
        Dim Laenge As Integer
        Dim zeile As DataRow
        ' ID setzen
        Dim varIDstmp As String = objTreeNode.Name
        Dim varIDs() As String
        Dim varIDsl As New List(Of String)

        Try
            ' Datarow nur einmal erzeugen
            zeile = Me.mobjDTtbl.NewRow
            ' Markierung aus den Namen der Nodes entfernen
            varIDs = Split(objTreeNode.FullPath, ResourceStrings.LookupString(22235))
            For i As Integer = 0 To varIDs.Count - 1
                varIDs(i) = varIDs(i).ToString.Replace(ResourceStrings.LookupString(11559), String.Empty)
            Next
            Select Case objTreeNode.Level
                Case 3  ' bei Level 3 ist ein Prozessschritt angegeben - aber nur bei Level 3, sonst gibbts einen NameError
                    ' Only a level-3 name has a leading part ending at ®, which is read and
                    ' removed first.
                    varIDsl.Add(varIDstmp.Substring(1, CType(varIDstmp.IndexOf("®") - 1, Integer)))
                    ' Laenge holds the index in varIDsl of the ID just read, so each Replace
                    ' removes the separator together with that ID from the remaining name.
                    varIDstmp = varIDstmp.Replace(ResourceStrings.LookupString(7966) & varIDsl(Laenge), String.Empty)
                    Laenge += 1
            End Select
            varIDsl.Add(varIDstmp.Substring(1, CType(varIDstmp.IndexOf("-") - 1, Integer)))
            varIDstmp = varIDstmp.Replace("®" & varIDsl(Laenge), String.Empty)
            Laenge += 1
            varIDsl.Add(varIDstmp.Substring(1, CType(varIDstmp.IndexOf("¬") - 1, Integer)))
            varIDstmp = varIDstmp.Replace("-" & varIDsl(Laenge), String.Empty)
            Laenge += 1
            varIDstmp = varIDstmp.Replace("¬", String.Empty)
            varIDsl.Add(varIDstmp)
            '**********************************************************
            Select Case varIDs.Count
                Case 3
                    zeile(0) = varIDs(0)
                    zeile(1) = varIDsl(1)
                    zeile(2) = varIDs(1)
                    zeile(3) = varIDsl(0)
                    zeile(4) = varIDs(2)
                    zeile(5) = strAbs

                Case 4
                    zeile(0) = varIDs(0)
                    zeile(1) = varIDsl(2)
                    zeile(2) = varIDs(1)
                    zeile(3) = varIDsl(1)
                    zeile(4) = varIDs(2)
                    zeile(5) = varIDsl(0)
                    zeile(6) = varIDs(3)
                    zeile(7) = strAbs

                Case Else   'Err-Prozess
            End Select

            'Die neue Zeile in das Datatable übertragen
            Me.mobjDTtbl.Rows.Add(zeile)

        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try
    End Sub
    ' Node nach Name suchen
    Private Function NodeSuch(ByVal intNode As TreeNode) As Integer
        ' Meinen gefundenen Treffer im TV anzeigen
        ' Suche den Node über den Pfad
        Try
            ' Returns the numeric ID in a node Name, using the separator that ends the ID at that
            ' level. Level 0 takes everything after the first character, level 1 reads up to ¬,
            ' level 2 up to - and level 3 up to ®; for ®12-34¬56 at level 2 the result is 12.
            ' Deeper levels and parse errors return 0, the default of a function that ends without
            ' Return.
            Select Case intNode.Level ' Je nach Ebene Data
                Case Is = 0
                    Return CType(intNode.Name.Substring(1, intNode.Name.Length - 1), Integer)
                Case Is = 1
                    Return CType(intNode.Name.Substring(1, intNode.Name.IndexOf("¬") - 1), Integer)
                Case Is = 2
                    Return CType(intNode.Name.Substring(1, intNode.Name.IndexOf("-") - 1), Integer)
                Case Is = 3 ' 3. Level bei Gefährdung/Massnahmen ist Prozess
                    Return CType(intNode.Name.Substring(1, intNode.Name.IndexOf("®") - 1), Integer)
            End Select
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try
    End Function
    ''' <summary>
    ''' Zeilenwechsel im Grid
    ''' </summary>
    ''' <param name="e"></param>
    ''' <param name="g"></param>
    ''' <remarks></remarks>
    Private Sub dgvGef_RowEnter(ByVal e As Object, ByVal g As DataGridViewCellEventArgs) _
    Handles ValueGrid.RowEnter
        ' RowEnter and SelectionChanged both route here, so the buttons follow the current row
        ' whichever event comes first.
        GridVorlastDataSelect()
    End Sub

    Private Sub dgvGef_RowEnter(sender As Object, e As EventArgs) Handles ValueGrid.SelectionChanged
        GridVorlastDataSelect()
    End Sub


    Private Sub GridVorlastDataSelect()

        ' Steuerung um endloses Laden zu verhindern
        If mboolLoad Then Exit Sub

        ' Wenn wir nicht gerade bei einer neuen Zeile sind
        If ValueGrid.SelectedRows.Count > 0 Then
            ' Rows added from tree nodes carry the Art values Gefährdung or Massnahme; for these
            ' rows the jump is allowed and link removal is not.
            If ValueGrid.SelectedRows(0).Cells("Art").Value.ToString = "Gefährdung" Or ValueGrid.SelectedRows(0).Cells("Art").Value.ToString = "Massnahme" Then

                'wenn der Eintrag nur aus den Stammdaten stammt, nur Massnahmen bearbeiten erlauben
                Me.JumpButton.Enabled = True
                Me.GoodsButton.Enabled = False
            Else
                Me.JumpButton.Enabled = False

                'nur der einstand der Gefährdungsbeurteilung kann "Verknüpfungen entfernen"
                If ValueGrid.SelectedRows(0).Cells("Art").Value.ToString = "Gefährdungsbeurteilung" Then
                    ' Removal is enabled only for Gefährdungsbeurteilung rows at permission level
                    ' 2; in all other cases of this branch the button keeps the state it had
                    ' before.
                    If _permissionLevel = 2 Then
                        Me.GoodsButton.Enabled = True
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Tastendruck in der Form
    ''' </summary>
    ''' <param name="e"></param>
    ''' <param name="g"></param>
    ''' <remarks></remarks>
    Private Sub frmStandard_KeyDown(ByVal e As Object, ByVal g As KeyEventArgs) _
        Handles Me.KeyUp
        ' F1 calls the help routine with the form's Name. Escape closes the form, and FormClosing
        ' turns the close into hiding.
        If g.KeyCode = Keys.F1 Then
            ' Hilfe
            lorreVel.Hilfe.pdfNamedDest(Name, "")
        ElseIf g.KeyCode = Keys.Escape Then

            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Form resize
    ''' </summary>
    ''' <param name="e"></param>
    ''' <param name="g"></param>
    ''' <remarks></remarks>
    Private Sub form_ResizeEnd(ByVal e As Object, ByVal g As System.EventArgs) _
        Handles MyBase.ResizeEnd

        ' Repaints the whole form so OnPaint runs again for the new size.
        Refresh()

    End Sub

    ''' <summary>
    ''' While mboolClose is False, the close is cancelled. The location is saved to the settings and
    ''' the form is only hidden, so its tables, mode and tree reference remain for the next time it
    ''' is shown.
    ''' </summary>
    Private Sub frmSgpClsGefMasSuche_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Nur wenn wir uns noch nicht im closing befinden
        If Not mboolClose Then
            My.Settings.frmSgpClsGefMasSuche = Me.Location
            Me.Hide()
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Hides the form directly, without going through FormClosing, after saving the same location
    ''' setting.
    ''' </summary>
    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles CloseButton.Click

        ' es soll nichts gespeichert werden, sondern das Formular ausgeblendet bleiben um die Werte aus der Combo anzuzeigen
        My.Settings.frmSgpClsGefMasSuche = Me.Location
        Me.Hide()
    End Sub

    Private Sub cmbSrc_KeyUp(sender As Object, e As KeyEventArgs) Handles SourceComboBox.KeyUp
        If e.KeyCode = Keys.Enter Then
            ' Enter reruns only fillTblTree with the combo text, without refilling the combo or
            ' rebuilding the layout.
            fillTblTree()
        End If
    End Sub

    Private Sub FreitextTextBox_KeyUp(sender As Object, e As KeyEventArgs) Handles FreitextTextBox.KeyUp
        If e.KeyCode = Keys.Enter Then
            ' Enter starts the same search as ScreenButton.
            GefMasSuchen()
        End If
    End Sub

    Private Sub FreitextTextBox_TextChanged(sender As Object, e As EventArgs)
        ' steuerung um endloses Laden zu verhindern
        If mboolLoad Then Exit Sub

        If Not Trim(FreitextTextBox.Text) = "" Then
            fillTblTree()
        Else
            MsgBox("Bitte Suchbegriff eingeben!", MsgBoxStyle.OkOnly, ResourceStrings.LookupString(29299))
            FreitextTextBox.Select()
        End If
    End Sub

    Private Sub frmSgpClsGefMasSuche_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Wenn wir Freitextsuche, dann wird der Fokus auf das freie Textfeld gesetzt
        If FreitextTextBox.Visible = True Then
            FreitextTextBox.Focus()
        Else
            SourceComboBox.Focus()
        End If

    End Sub

    ' Die Spaltenbreite bei Größenänderung des Grids anpassen
    Private Sub ValueGrid_SizeChanged(sender As Object, e As EventArgs) Handles ValueGrid.SizeChanged
        ' Skipped while loading, and the zero check keeps the divisions finite. At a width of 800,
        ' Bezeichnung gets 10000/800 = 12.5, which rounds to even as 12, and Art gets 5000/800 =
        ' 6.25, giving 6.
        If Not mboolLoad Then
            If ValueGrid.Width <> 0 Then
                ValueGrid.Columns("Bezeichnung").FillWeight = CType(10000 / ValueGrid.Width, Integer)
                ValueGrid.Columns("Art").FillWeight = CType(5000 / ValueGrid.Width, Integer)
            End If

        End If
    End Sub

    Private Sub lblProzber_Click(sender As Object, e As EventArgs) Handles CaptionLabel4.Click
        Dim MsgboxText As String
        MsgboxText = "Aktuell gefundene Vorkommen dieser Gefährdung anzeigen."
        MsgBox(MsgboxText, MsgBoxStyle.OkOnly, "Was bedeuten die Zahlen ? ")
    End Sub

    ''' <summary>
    ''' Jumps to the selected hit in the tree. It finds the top-level node whose text equals the
    ''' row's Bezeichnung, then its child whose parsed ID equals ID_Gef, then the grandchild
    ''' matching ID_Mass, expanding each on the way. In Gef mode that grandchild is marked and the
    ''' tree form is brought forward; otherwise the search goes one level further for the ID read
    ''' from Bez_Proz. Without a match nothing is marked.
    ''' </summary>
    Private Sub GehZuMit_Click(sender As Object, e As MouseEventArgs) Handles JumpButton.MouseUp
        Dim MsgBoxTextHilfe As String
        Dim intGef, intMass As Integer
        Dim intval As Integer

        ' Nothing happens when the grid has no rows or no selected row.
        If ValueGrid.Rows.Count = 0 Then Exit Sub
        If ValueGrid.SelectedRows.Count = 0 Then Exit Sub

        ' Ich such mir den Eintrag aus der Auswahl
        MsgBoxTextHilfe = ValueGrid.SelectedRows(0).Cells("Bezeichnung").Value.ToString
        intGef = CType(ValueGrid.SelectedRows(0).Cells("ID_Gef").Value, Integer)
        intMass = CType(ValueGrid.SelectedRows(0).Cells("ID_Mass").Value, Integer)
        If Not GefRadioButton.Checked Then
            intval = CType(ValueGrid.SelectedRows(0).Cells("Bez_Proz").Value, Integer)
        End If

        ' Alle Nodes durchsuchen
        For Each obtnNode As TreeNode In _treeForm.ClassTree.Nodes
            ' Wenn gefunden
            If obtnNode.Text = MsgBoxTextHilfe Then
                obtnNode.Expand()
                For Each obtnSubNode As TreeNode In obtnNode.Nodes
                    ' Gibts den Typen der Massnahme
                    If NodeSuch(obtnSubNode) = intGef Then
                        obtnSubNode.Expand()
                        For Each obtnSubSubNode As TreeNode In obtnSubNode.Nodes
                            If NodeSuch(obtnSubSubNode) = intMass Then
                                ' Wir haben alles gefunden
                                obtnSubSubNode.Expand()

                                If GefRadioButton.Checked = True Then
                                    _treeForm.knotenMarkieren(obtnSubSubNode)
                                    ' Derzeitige Form neu ordnen.
                                    Me._treeForm.Parent.BringToFront()
                                    Me._treeForm.Activate()
                                    Exit Sub
                                End If
                                ' In Mas mode the process nodes under the match are searched, and
                                ' the first match is marked without bringing the tree form
                                ' forward.
                                For Each obtnSubSubProzNode As TreeNode In obtnSubSubNode.Nodes
                                    If NodeSuch(obtnSubSubProzNode) = intval Then
                                        _treeForm.knotenMarkieren(obtnSubSubProzNode)
                                        Exit Sub
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
            End If
        Next
    End Sub

    Private Sub ValueGrid_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles ValueGrid.ColumnHeaderMouseClick
        Try
            ' Clicking the Bezeichnung header sorts by Bez_Proz, and clicking Bez_Proz sorts by
            ' Bez_Gef. The direction flips based on the clicked header's glyph: Descending gives
            ' ascending, and anything else, including the first click with no glyph, gives
            ' descending. The glyph is set on the clicked header while the data is sorted by the
            ' other column.
            If ValueGrid.Columns(e.ColumnIndex).Name.Contains("Bezeichnung") Then
                Dim newColumn As DataGridViewColumn = ValueGrid.Columns("Bez_Proz")
                Dim lastSortStyle As SortOrder = ValueGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection
                If ValueGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Descending Then
                    ValueGrid.Sort(newColumn, System.ComponentModel.ListSortDirection.Ascending)
                    lastSortStyle = SortOrder.Ascending
                    ValueGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Ascending
                Else
                    ValueGrid.Sort(newColumn, System.ComponentModel.ListSortDirection.Descending)
                    lastSortStyle = SortOrder.Descending
                    ValueGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Descending
                End If
            End If
            If ValueGrid.Columns(e.ColumnIndex).Name.Contains("Bez_Proz") Then
                Dim newColumn As DataGridViewColumn = ValueGrid.Columns("Bez_Gef")
                Dim lastSortStyle As SortOrder = ValueGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection
                If ValueGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Descending Then
                    ValueGrid.Sort(newColumn, System.ComponentModel.ListSortDirection.Ascending)
                    lastSortStyle = SortOrder.Ascending
                    ValueGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Ascending
                Else
                    ValueGrid.Sort(newColumn, System.ComponentModel.ListSortDirection.Descending)
                    lastSortStyle = SortOrder.Descending
                    ValueGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Descending
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows usage help in a message box titled from the resource table.
    ''' </summary>
    Private Sub cmdPicF1_Click(sender As Object, e As EventArgs) Handles picF1.Click
        Try
            MsgBox("Diese Maske dient der 
Suche nach
Gefährdungen oder Massnahmen
in allen Gefährdungsbeurteilungen und Massnahmen.
    
Die FREITEXT-Suche funktioniert WÄHREND
der Eingabe des zu suchenden Begriffs

Nach der Anwahl des Suchergebnisses aus der Liste,
also MIT > - < kann zur Vorkommnisstelle POSITIONIERT werden.", MsgBoxStyle.OkOnly, ResourceStrings.LookupString(29299))
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the link for the selected row: the row's Bezeichnung is passed to the tree form, and
    ''' updateTable then refreshes the tree view and, in free-text mode, the hits.
    ''' </summary>
    Private Sub GewHinz_Click(sender As Object, e As EventArgs) Handles GoodsButton.Click
        Dim bez As String = ""

        If ValueGrid.SelectedRows.Count > 0 Then
            bez = ValueGrid.SelectedRows(0).Cells("Bezeichnung").Value.ToString
            ' A row named Gefährdungsbeurteilung is refused with a message, and nothing is
            ' changed.
            If bez = "Gefährdungsbeurteilung" Then
                MsgBox("Dieser Node kann nicht aus der Suche gehoben werden." & vbNewLine &
                       "Kontaktieren Sie Max Beispiel.", MsgBoxStyle.OkOnly, "Ätschi...)")
                Exit Sub
            Else
                _treeForm.GefMasSucheGewHinz(bez)
                updateTable()
            End If
        End If
    End Sub

#End Region
End Class
