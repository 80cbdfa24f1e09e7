' Code on the main form that maintains link rows between a selected object and target records, and
' that edits the navigation tree. SaveNewEntry and StoreRelation query a link table through
' DBDaten with query text assembled from lookup strings. Where a question is shown, the user must
' confirm it before rows are changed, and changes are written by adding or deleting a DataRow and
' calling Speichern. SaveNewEntry also records each added parent/target pair in
' DatabaseUpdater.CopiedTargetIds and CopiedSourceIds, and its ByRef erster flag decides when
' those lists are cleared. The tree handlers move or add nodes under NavigationTree, whose Tag
' values hold record IDs as strings, and call sbReihenfolgeSetzen after each change.
Imports lorreVel
Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports System.IO.Directory
Imports System.Windows.Forms.VisualStyles
Imports System.DirectoryServices
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    '*************************************** HILFSPROZEDUREN ********************************************
    ''' <summary>
    ''' Eintrag einer Verbindung in die Ausdrucktabelle.
    ''' </summary>
    ''' <param name="Verbindungstabelle">Name der Verbindungstabelle.</param>
    ''' <param name="Spaltenname">Spaltenname in der Verbindungstabelle.</param>
    ''' <param name="ParentObjID">Parent Objekt ID.</param>
    ''' <param name="IDZielobjekt">ID des Zieltabellenobjekts.</param>
    Private Function SaveNewEntry(Verbindungstabelle As String, Spaltenname As String, ParentObjID As String, IDZielobjekt As String, Optional ByRef erster As Boolean = True, Optional showmsg As Boolean = False) As Boolean
        ' Any exception from the queries, from converting ParentObjID or IDZielobjekt to Integer,
        ' or from saving is reported through clsJvErr.jvErr and turns the result into False.
        Try
            Dim rsverbindung As New DBDaten(AppGlobals.FDB)
            ' The query text joins the table name, the parent column, ParentObjID and
            ' IDZielobjekt, so a non-empty result means this exact parent/target pair is already
            ' stored. Both IDs are inserted into the text as they are passed.
            rsverbindung.HoleDaten(ResourceStrings.LookupString(186556) & Verbindungstabelle & ResourceStrings.LookupString(77895) _
                                   & Spaltenname & ResourceStrings.LookupString(186541) _
                                   & ParentObjID & ResourceStrings.LookupString(323062) & IDZielobjekt, True, False)
            If rsverbindung.AnzahlZeilen > 0 Then
                'Eintrag vorhanden
                Select Case Verbindungstabelle
                    ' The table name picks which DatabaseMaintenance lookup renders the parent's
                    ' label in the information message. A table matching none of the five cases
                    ' gets no message, but still returns True.
                    Case ResourceStrings.LookupString(321403)
                        Dim quli As String = ""
                        MsgBox(ResourceStrings.LookupString(322865) & DatabaseMaintenance.GetValueAndDetail(CType(ParentObjID, Integer), quli) & ResourceStrings.LookupString(323047), MsgBoxStyle.Information, ResourceStrings.LookupString(322861))
                    Case ResourceStrings.LookupString(321387)
                        Dim reli As String = ""
                        MsgBox(ResourceStrings.LookupString(322842) & DatabaseMaintenance.GetCodeAndDetail(CType(ParentObjID, Integer), reli) & ResourceStrings.LookupString(323047), MsgBoxStyle.Information, ResourceStrings.LookupString(322861))
                    Case ResourceStrings.LookupString(321396)
                        MsgBox(ResourceStrings.LookupString(322816) & DatabaseMaintenance.GetDisplayLabel(CType(ParentObjID, Integer)) & ResourceStrings.LookupString(323047), MsgBoxStyle.Information, ResourceStrings.LookupString(322861))
                    Case ResourceStrings.LookupString(321369)
                        MsgBox(ResourceStrings.LookupString(322931) & DatabaseMaintenance.GetCaption(CType(ParentObjID, Integer)) & ResourceStrings.LookupString(323047), MsgBoxStyle.Information, ResourceStrings.LookupString(322861))
                    Case ResourceStrings.LookupString(321353)
                        MsgBox(ResourceStrings.LookupString(322913) & DatabaseMaintenance.GetDescription(CType(ParentObjID, Integer)) & ResourceStrings.LookupString(323047), MsgBoxStyle.Information, ResourceStrings.LookupString(322861))
                End Select
                SaveNewEntry = True
            Else
                'Eintrag nicht vorhanden -> hinzufügen
                Dim eintrag As Boolean = False
                ' The same query without the target ID counts every link this parent already has
                ' in the table. That count decides whether a confirmation is needed.
                rsverbindung.HoleDaten(ResourceStrings.LookupString(186556) & Verbindungstabelle & ResourceStrings.LookupString(77895) _
                                   & Spaltenname & ResourceStrings.LookupString(186541) _
                                   & ParentObjID, True, False)
                ' The question is only asked when this parent already has at least one row in the
                ' table. With no rows for the parent, the link is added directly.
                If rsverbindung.AnzahlZeilen > 0 Then
                    ' When showmsg is True, no question is shown and the row is added directly.
                    If showmsg = True Then
                        eintrag = True
                    Else
                        ' Frage is the question text appended to each parent-specific message
                        ' below.
                        Dim Frage As String = ResourceStrings.LookupString(322907) & ResourceStrings.LookupString(316130)
                        ' With showmsg False and a table name matching none of the five cases,
                        ' eintrag stays False, so nothing is written.
                        Select Case Verbindungstabelle
                            Case ResourceStrings.LookupString(321403)
                                Dim quli As String = ""
                                ' A result of 1 is MsgBoxResult.Ok. Cancel or closing the box
                                ' leaves eintrag False, so no row is added.
                                If MsgBox(ResourceStrings.LookupString(322865) & DatabaseMaintenance.GetValueAndDetail(CType(ParentObjID, Integer), quli) & Frage, MsgBoxStyle.OkCancel, ResourceStrings.LookupString(315980)) = 1 Then
                                    eintrag = True
                                End If
                            Case ResourceStrings.LookupString(321387)
                                Dim reli As String = ""
                                If MsgBox(ResourceStrings.LookupString(322842) & DatabaseMaintenance.GetCodeAndDetail(CType(ParentObjID, Integer), reli) & Frage, MsgBoxStyle.OkCancel, ResourceStrings.LookupString(315980)) = 1 Then
                                    eintrag = True
                                End If
                            Case ResourceStrings.LookupString(321396)
                                If MsgBox(ResourceStrings.LookupString(322816) & DatabaseMaintenance.GetDisplayLabel(CType(ParentObjID, Integer)) & Frage, MsgBoxStyle.OkCancel, ResourceStrings.LookupString(315980)) = 1 Then
                                    eintrag = True
                                End If
                            Case ResourceStrings.LookupString(321369)
                                If MsgBox(ResourceStrings.LookupString(322931) & DatabaseMaintenance.GetCaption(CType(ParentObjID, Integer)) & Frage, MsgBoxStyle.OkCancel, ResourceStrings.LookupString(315980)) = 1 Then
                                    eintrag = True
                                End If
                            Case ResourceStrings.LookupString(321353)
                                If MsgBox(ResourceStrings.LookupString(322913) & DatabaseMaintenance.GetDescription(CType(ParentObjID, Integer)) & Frage, MsgBoxStyle.OkCancel, ResourceStrings.LookupString(315980)) = 1 Then
                                    eintrag = True
                                End If
                        End Select
                    End If
                Else
                    eintrag = True
                End If
                If eintrag = True Then 'Benutzer hat auf "OK" geklickt
                    Dim Verbindungzeile As DataRow
                    ' NewRow takes its columns from the table loaded by the second query, so the
                    ' row has the link table's schema. It is appended to that loaded set before
                    ' Speichern writes it.
                    Verbindungzeile = rsverbindung.Tabelle.NewRow

                    Verbindungzeile(Spaltenname) = ParentObjID
                    Verbindungzeile(ResourceStrings.LookupString(1777)) = IDZielobjekt
                    ' Only for the link table whose label comes from GetCaption, two further
                    ' columns are set to 0 before the row is saved.
                    If Verbindungstabelle = ResourceStrings.LookupString(321369) Then
                        Verbindungzeile(ResourceStrings.LookupString(240885)) = 0
                        Verbindungzeile(ResourceStrings.LookupString(240875)) = 0
                    End If
                    rsverbindung.Tabelle.Rows.Add(Verbindungzeile)
                    rsverbindung.Speichern("", Nothing)

                    ' erster is ByRef. A caller that passes False gets both copied-ID lists
                    ' cleared on the first actual insert, and the flag is set to True. Later calls
                    ' that reuse the same variable then append. For example, three targets added
                    ' in a loop starting with False leave exactly three pairs in the lists. The
                    ' default True never clears.
                    If erster = False Then
                        DatabaseUpdater.CopiedTargetIds.Clear()
                        DatabaseUpdater.CopiedSourceIds.Clear()
                        erster = True
                    End If
                    ' Both lists grow together, so index i pairs a parent ID with its target ID. A
                    ' non-numeric ID throws here after the row is already saved, and the function
                    ' returns False.
                    DatabaseUpdater.CopiedTargetIds.Add(CType(ParentObjID, Integer))
                    DatabaseUpdater.CopiedSourceIds.Add(CType(IDZielobjekt, Integer))
                End If
            End If
            ' True means "no error", not "row added". It is also returned after a cancelled
            ' question and after an existing link.
            SaveNewEntry = True
        Catch ex As Exception
            ' The error is reported to the user and False tells the caller that the link may not
            ' have been written.
            clsJvErr.jvErr(ex, True, "", "", True, ResourceStrings.LookupString(29313))
            SaveNewEntry = False
        End Try
    End Function

    ''' <summary>
    ''' Eintrag einer Verbindung in die Ausdrucktabelle.
    ''' </summary>
    ''' <param name="Verbindungstabelle">Name der Verbindungstabelle.</param>
    ''' <param name="Zielspaltenname">Name der Spalte, die auf die Zieltabelle zeigt.</param>
    ''' <param name="Spaltenname">Spaltenname in der Verbindungstabelle.</param>
    ''' <param name="ParentObjID">Parent Objekt ID.</param>
    ''' <param name="IDZielobjekt">ID des Zieltabellenobjekts.</param>
    ''' <param name="IDAusdruck">ID des Ausdrucks in der Vorlagentabelle.</param>
    Private Function StoreRelation(Verbindungstabelle As String, Zielspaltenname As String, Spaltenname As String, ParentObjID As Integer, IDZielobjekt As Integer, IDAusdruck As String, Optional chkvorhanden As Boolean = False) As Boolean
        ' The compare is by string: IDZielobjekt.ToString against IDAusdruck, so "7" matches 7 but
        ' "07" does not. When they are equal, the old and new link would be the same, so nothing
        ' is queried or changed and True is returned.
        If IDZielobjekt.ToString = IDAusdruck Then
            StoreRelation = True
            Exit Function
        End If
        Try
            Dim rsverbindung As New DBDaten(AppGlobals.FDB)
            Dim rsAusdrucken As New DBDaten(AppGlobals.FDB)
            ' versuchstring is the start of the replace confirmation text. It keeps the default
            ' value unless the active tab below supplies a prefix, the parent's label from
            ' DatabaseMaintenance and a common suffix.
            Dim sv1 As String = ResourceStrings.LookupString(321129)
            Dim versuchstring As String = ResourceStrings.LookupString(323326)
            ' Tabs listed with no body, and tabs not listed at all, keep the default text.
            Select Case AppGlobals.ActiveTab
                Case AppGlobals.SelectedTabNames.Mitarbeiter
                    versuchstring = ResourceStrings.LookupString(322816) & DatabaseMaintenance.GetDisplayLabel(ParentObjID) & ResourceStrings.LookupString(14645)
                Case AppGlobals.SelectedTabNames.Nachunternehmer
                    versuchstring = ResourceStrings.LookupString(322913) & DatabaseMaintenance.GetDescription(ParentObjID) & ResourceStrings.LookupString(14645)
                Case AppGlobals.SelectedTabNames.Arbeitsmittel,
                     AppGlobals.SelectedTabNames.Arbeitsmittel2
                    Dim quli As String = ""
                    versuchstring = ResourceStrings.LookupString(322865) & DatabaseMaintenance.GetValueAndDetail(ParentObjID, quli) & ResourceStrings.LookupString(14645)
                Case AppGlobals.SelectedTabNames.PSA
                    Dim reli As String = ""
                    versuchstring = ResourceStrings.LookupString(322842) & DatabaseMaintenance.GetCodeAndDetail(ParentObjID, reli) & ResourceStrings.LookupString(14645)
                Case AppGlobals.SelectedTabNames.Gefahrstoff
                    versuchstring = ResourceStrings.LookupString(322931) & DatabaseMaintenance.GetCaption(ParentObjID) & ResourceStrings.LookupString(14645)
                Case AppGlobals.SelectedTabNames.DokumenteFirma
                    versuchstring = ResourceStrings.LookupString(316334) & DatabaseMaintenance.GetTitle(ParentObjID) & ResourceStrings.LookupString(14645)
                Case AppGlobals.SelectedTabNames.Unfaelle
                    versuchstring = ResourceStrings.LookupString(316319) & DatabaseMaintenance.GetTitle(ParentObjID) & ResourceStrings.LookupString(14645)
                Case AppGlobals.SelectedTabNames.Unterweisungen
                    versuchstring = ResourceStrings.LookupString(320996) & DatabaseMaintenance.GetRemarkAlt(ParentObjID) & ResourceStrings.LookupString(14645)
                Case AppGlobals.SelectedTabNames.Schulungen
                    versuchstring = ResourceStrings.LookupString(320806) & DatabaseMaintenance.GetRemark(ParentObjID) & ResourceStrings.LookupString(14645)
                Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung
                    versuchstring = ResourceStrings.LookupString(320866) & DatabaseMaintenance.GetDetailText(ParentObjID) & ResourceStrings.LookupString(14645)
                Case AppGlobals.SelectedTabNames.SiGePlanClassic,
                     AppGlobals.SelectedTabNames.SiGePlanAlternative
                    versuchstring = ResourceStrings.LookupString(316290)
                Case AppGlobals.SelectedTabNames.SiGePlanNeu
                    versuchstring = ResourceStrings.LookupString(322240) & DatabaseMaintenance.GetUnitText(ParentObjID) & ResourceStrings.LookupString(14645)
                Case AppGlobals.SelectedTabNames.SiGePlanDirekt
                    versuchstring = ResourceStrings.LookupString(322240) & DatabaseMaintenance.GetMeasureText(ParentObjID) & ResourceStrings.LookupString(14645)
                Case AppGlobals.SelectedTabNames.Unterlagen
                    versuchstring = ResourceStrings.LookupString(316405) & DatabaseMaintenance.GetCategoryText(ParentObjID) & ResourceStrings.LookupString(14645)
                Case AppGlobals.SelectedTabNames.Vorank
                    versuchstring = ResourceStrings.LookupString(316389)

                Case AppGlobals.SelectedTabNames.Aushang
                    versuchstring = ResourceStrings.LookupString(322551)
                Case AppGlobals.SelectedTabNames.Qualifikationen
                Case AppGlobals.SelectedTabNames.Referenten
                Case AppGlobals.SelectedTabNames.Schulungsorte
                Case AppGlobals.SelectedTabNames.MitarbeiterEinsatz
                Case AppGlobals.SelectedTabNames.Baustellen
                Case AppGlobals.SelectedTabNames.Objekte
                Case AppGlobals.SelectedTabNames.Personaleinsatz
                Case AppGlobals.SelectedTabNames.Firmenstruktur
                Case AppGlobals.SelectedTabNames.SiGePlanModuleNeu
                Case AppGlobals.SelectedTabNames.MobileGeraete
                Case AppGlobals.SelectedTabNames.MobileVorgaenge
                Case AppGlobals.SelectedTabNames.Arbeitsmittelpruefung
                Case AppGlobals.SelectedTabNames.Begehungsprotokoll
            End Select

            ' This looks up the parent's existing link to IDAusdruck, which is the link that may
            ' be replaced.
            rsverbindung.HoleDaten(ResourceStrings.LookupString(186556) & Verbindungstabelle & ResourceStrings.LookupString(77895) _
                               & Spaltenname & ResourceStrings.LookupString(186541) _
                               & CStr(ParentObjID) & ResourceStrings.LookupString(316369) _
                               & IDAusdruck, True, False)
            If rsverbindung.AnzahlZeilen > 0 Then
                'Eintrag schon vorhanden
                rsAusdrucken.HoleDaten(ResourceStrings.LookupString(322051) & IDAusdruck, True, False)
                ' The old link is removed only when the IDAusdruck record is found, because its
                ' text is needed for the question. Otherwise the old link stays and the new one is
                ' still checked and added below.
                If rsAusdrucken.AnzahlZeilen > 0 Then
                    ' wenn kein Check
                    If chkvorhanden = False Then
                        ' chkvorhanden True skips the question. Cancel returns False with nothing
                        ' deleted or added.
                        If MsgBox(versuchstring & ResourceStrings.LookupString(316353) & rsAusdrucken.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1783)).ToString & ResourceStrings.LookupString(321066) & sv1, MsgBoxStyle.OkCancel, ResourceStrings.LookupString(321481)) = MsgBoxResult.Cancel Then
                            StoreRelation = False
                            Exit Function
                        End If
                    End If
                    ' Only the first matching row is deleted. Speichern persists the deletion
                    ' before the duplicate check for the new target runs.
                    rsverbindung.Tabelle.Rows(0).Delete()
                    rsverbindung.Speichern("", Nothing)
                End If
            End If
            ' If the parent is already linked to IDZielobjekt, no row is inserted and the result
            ' is True.
            rsverbindung.HoleDaten(ResourceStrings.LookupString(186556) & Verbindungstabelle & ResourceStrings.LookupString(77895) _
                               & Spaltenname & ResourceStrings.LookupString(186541) _
                               & CStr(ParentObjID) & ResourceStrings.LookupString(316201) & CStr(IDZielobjekt), True, False)
            If rsverbindung.AnzahlZeilen > 0 Then
                StoreRelation = True
            Else
                ' The table is reloaded with a query built on Zielspaltenname, and NewRow takes
                ' its columns from whatever this query returns.
                rsverbindung.HoleDaten(ResourceStrings.LookupString(186556) & Verbindungstabelle & ResourceStrings.LookupString(77895) _
                               & Zielspaltenname & ResourceStrings.LookupString(316186), True, False)
                Dim Verbindungzeile As DataRow
                Verbindungzeile = rsverbindung.Tabelle.NewRow

                Verbindungzeile(ResourceStrings.LookupString(1777)) = IDZielobjekt
                Verbindungzeile(Spaltenname) = ParentObjID
                rsverbindung.Tabelle.Rows.Add(Verbindungzeile)
                rsverbindung.Speichern("", Nothing)
                ' Focus returns to the tree after the new link is saved.
                NavigationTree.Select()
            End If
        Catch ex As Exception
            ' Errors are reported without the flag that SaveNewEntry passes in the same argument
            ' position, and the result is False. A deletion already saved above is not restored.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            StoreRelation = False
            Exit Function
        End Try
        StoreRelation = True
    End Function

    ''' <summary>
    ''' prüft die Tabellen dieser Karteikarte
    ''' </summary>
    Private Function MatchesSelectedTab(ByVal pTabellenname As String) As Boolean
        ' When _flagNineteen is set, the active tab is ignored. pTabellenname is then read as a
        ' numeric ID, and the result is True only when GetOrgUnitId returns a value above 0. CInt
        ' throws on a non-numeric name, and this method has no handler.
        If _flagNineteen Then
            MatchesSelectedTab = PrintHelpers.GetOrgUnitId(CInt(pTabellenname)) > 0
            Exit Function
        End If
        ' Each tab that matches compares pTabellenname with one fixed lookup string. Tabs that
        ' assign nothing, including Case Else, return the Boolean default False.
        Select Case AppGlobals.ActiveTab
            Case AppGlobals.SelectedTabNames.Mitarbeiter
                Select Case pTabellenname
                    Case ResourceStrings.LookupString(316165) : MatchesSelectedTab = True
                    Case Else : MatchesSelectedTab = False
                End Select
            Case AppGlobals.SelectedTabNames.Arbeitsmittel
                Select Case pTabellenname
                    Case ResourceStrings.LookupString(316169) : MatchesSelectedTab = True
                    Case Else : MatchesSelectedTab = False
                End Select
            Case AppGlobals.SelectedTabNames.DokumenteFirma : MatchesSelectedTab = (pTabellenname = ResourceStrings.LookupString(316283))
            Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung : MatchesSelectedTab = (pTabellenname = ResourceStrings.LookupString(316258))
            Case AppGlobals.SelectedTabNames.Gefahrstoff : MatchesSelectedTab = (pTabellenname = ResourceStrings.LookupString(316250))
            Case AppGlobals.SelectedTabNames.SiGePlanAlternative : MatchesSelectedTab = (pTabellenname = ResourceStrings.LookupString(316238))
            Case AppGlobals.SelectedTabNames.SiGePlanClassic : MatchesSelectedTab = (pTabellenname = ResourceStrings.LookupString(315578))
            ' Qualifikationen and Schulungen have empty bodies, and Unterweisungen only reaches
            ' Case Else, so all three return False.
            Case AppGlobals.SelectedTabNames.Qualifikationen
            Case AppGlobals.SelectedTabNames.Schulungen
            Case AppGlobals.SelectedTabNames.Unterweisungen
                Select Case pTabellenname
                    Case Else : MatchesSelectedTab = False
                End Select
            Case Else
        End Select
    End Function
    ''' <summary>
    ''' Prüft, ob die Ebene von i2 unter der Ebene von i zulässig ist.
    ''' </summary>
    ''' <param name="i2">Die untergeordnete Ebene.</param>
    ''' <param name="i">Die aktuelle Ebene.</param>
    Private Function IsValidLevelPair(ByVal i2 As Integer, ByVal i As Integer) As Boolean
        ' Both IDs are mapped to level numbers through GetOrgUnitId. Allowed pairs are parent
        ' level 0 to 4 with child level 1 to 5 or 8, then 5 with 6, 6 with 7, 8 with 9, and 9 with
        ' 10. Parent levels 7, 10 and any other value accept no child. For example, parent 3 with
        ' child 8 gives True, while parent 5 with child 5 gives False.
        Dim ebeneI2 As Integer = PrintHelpers.GetOrgUnitId(i2)
        Dim ebeneI As Integer = PrintHelpers.GetOrgUnitId(i)
        Select Case ebeneI
            Case 0 To 4
                Select Case ebeneI2
                    Case 1 To 5, 8 : IsValidLevelPair = True
                    Case Else : IsValidLevelPair = False
                End Select
            Case 5
                Select Case ebeneI2
                    Case 6 : IsValidLevelPair = True
                    Case Else : IsValidLevelPair = False
                End Select
            Case 6
                Select Case ebeneI2
                    Case 7 : IsValidLevelPair = True
                    Case Else : IsValidLevelPair = False
                End Select
            Case 8
                Select Case ebeneI2
                    Case 9 : IsValidLevelPair = True
                    Case Else : IsValidLevelPair = False
                End Select
            Case 9
                Select Case ebeneI2
                    Case 10 : IsValidLevelPair = True
                    Case Else : IsValidLevelPair = False
                End Select
            Case Else : IsValidLevelPair = False
        End Select
    End Function

    ''' <summary>
    ''' rekursive Liste der Baumressourcen
    ''' </summary>
    ''' <param name="ParentTreeViewID"></param>
    ''' <param name="Kinderliste">Kinderliste als Output</param>
    Public Sub TreeView_GetAllChildIDs(ByVal ParentTreeViewID As String, ByVal Kinderliste As List(Of String))
        Try
            ' Nodes.Find searches node keys on all levels, and only the first match is used. Its
            ' own Tag is added before its descendants, so a node A with child B (which has child
            ' C) and a second child D yields A, B, C, D. When no node matches, the list is left
            ' unchanged.
            Dim tnArray1 As System.Windows.Forms.TreeNode() = NavigationTree.Nodes.Find(ParentTreeViewID, True)
            If tnArray1.Count > 0 Then
                Kinderliste.Add(tnArray1(0).Tag.ToString)
                TreeView_GetChildIDs(tnArray1(0), Kinderliste)
            End If
        Catch ex As Exception
            ' A node without a Tag throws inside the loop. The error is reported, and the list
            ' keeps the IDs collected up to that point.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' This walks the tree depth-first in display order and appends each descendant's Tag. The list
    ''' is never cleared here, so callers must pass a fresh or intended list.
    ''' </summary>
    Public Shared Sub TreeView_GetChildIDs(ByVal Node As TreeNode, ByVal Kinderliste As List(Of String))
        Dim ElternID As String = Nothing
        For Each oSubNode As TreeNode In Node.Nodes
            Kinderliste.Add(oSubNode.Tag.ToString)
            If oSubNode.Nodes.Count > 0 Then
                Call TreeView_GetChildIDs(oSubNode, Kinderliste)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The result is one of two lookup strings. Qualifikationen, Schulungen and Unterweisungen get
    ''' the second one, and every other tab, including Case Else, gets the one that AddCategoryNode
    ''' passes to InsertHistoryEntry.
    ''' </summary>
    Private Function GetSelectedTabSuffix() As String
        Select Case AppGlobals.ActiveTab
            Case AppGlobals.SelectedTabNames.Arbeitsmittel
                GetSelectedTabSuffix = ResourceStrings.LookupString(23764)
            Case AppGlobals.SelectedTabNames.DokumenteFirma
                GetSelectedTabSuffix = ResourceStrings.LookupString(23764)
            Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung
                GetSelectedTabSuffix = ResourceStrings.LookupString(23764)
            Case AppGlobals.SelectedTabNames.Gefahrstoff
                GetSelectedTabSuffix = ResourceStrings.LookupString(23764)
            Case AppGlobals.SelectedTabNames.Mitarbeiter
                GetSelectedTabSuffix = ResourceStrings.LookupString(23764)
            Case AppGlobals.SelectedTabNames.Qualifikationen
                GetSelectedTabSuffix = ResourceStrings.LookupString(315562)
            Case AppGlobals.SelectedTabNames.Schulungen
                GetSelectedTabSuffix = ResourceStrings.LookupString(315562)
            Case AppGlobals.SelectedTabNames.SiGePlanAlternative
                GetSelectedTabSuffix = ResourceStrings.LookupString(23764)
            Case AppGlobals.SelectedTabNames.SiGePlanClassic
                GetSelectedTabSuffix = ResourceStrings.LookupString(23764)
            Case AppGlobals.SelectedTabNames.Unterweisungen
                GetSelectedTabSuffix = ResourceStrings.LookupString(315562)
            Case Else : GetSelectedTabSuffix = ResourceStrings.LookupString(23764)
        End Select
    End Function

    ''' <summary>
    ''' Swaps the selected node with its previous sibling. Root nodes and a node that is already
    ''' first are left alone.
    ''' </summary>
    Private Sub MoveNodeUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles bthHoeher.Click

        Dim oSelectedNode As TreeNode = NavigationTree.SelectedNode
        If Nothing Is oSelectedNode Then Exit Sub
        If oSelectedNode.Level = 0 Then Exit Sub
        Dim oParent As TreeNode
        Dim oSelectedNodeIdx As Integer
        Dim lTempID As Integer
        Dim oReplacementNode As TreeNode
        Dim lReplaceID As Integer

        oParent = oSelectedNode.Parent
        oSelectedNodeIdx = oParent.Nodes.IndexOf(oSelectedNode)
        If 0 = oSelectedNodeIdx Then Exit Sub

        lTempID = GetNextSortIndex(oSelectedNode.Tag.ToString)
        oReplacementNode = oParent.Nodes(oSelectedNodeIdx - 1)
        lReplaceID = GetNextSortIndex(oReplacementNode.Tag.ToString)

        ' After Remove, the previous sibling still sits at index idx-1, so inserting there puts
        ' the node in front of it. For example, a node at index 2 moves to index 1, and the former
        ' index-1 node moves to index 2.
        oParent.Nodes.Remove(oSelectedNode)
        oParent.Nodes.Insert(oSelectedNodeIdx - 1, oSelectedNode)
        ' The moved node is selected again, so that later handlers and sbReihenfolgeSetzen work on
        ' it rather than on whatever was selected after the removal.
        NavigationTree.SelectedNode = oSelectedNode

        ' The tree order has changed, so sbReihenfolgeSetzen runs after every successful move.
        Call sbReihenfolgeSetzen()
    End Sub

    ''' <summary>
    ''' Mirrors MoveNodeUp for the next sibling. Root nodes and the last child exit early.
    ''' </summary>
    Private Sub MoveNodeDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles bthTiefer.Click
        Dim oSelectedNode As TreeNode = NavigationTree.SelectedNode
        If Nothing Is oSelectedNode Then Exit Sub
        If oSelectedNode.Level = 0 Then Exit Sub
        Dim oParent As TreeNode
        Dim oSelectedNodeIdx As Integer
        Dim lTempID As Integer
        Dim oReplacementNode As TreeNode
        Dim lReplaceID As Integer

        oParent = oSelectedNode.Parent
        oSelectedNodeIdx = oParent.Nodes.IndexOf(oSelectedNode)
        If oSelectedNodeIdx = (oParent.Nodes.Count - 1) Then Exit Sub

        lTempID = GetNextSortIndex(oSelectedNode.Tag.ToString)
        oReplacementNode = oParent.Nodes(oSelectedNodeIdx + 1)
        lReplaceID = GetNextSortIndex(oReplacementNode.Tag.ToString)

        ' After Remove, the next sibling shifts down to idx, so inserting at idx+1 puts the node
        ' behind it. For example, index 1 of 3 becomes index 2.
        oParent.Nodes.Remove(oSelectedNode)
        oParent.Nodes.Insert(oSelectedNodeIdx + 1, oSelectedNode)
        NavigationTree.SelectedNode = oSelectedNode

        Call sbReihenfolgeSetzen()
    End Sub

    ''' <summary>
    ''' The context-menu handler adds a child record under the selected node. A True result from
    ''' CheckNodeLimit cancels before the user is asked for a title.
    ''' </summary>
    Private Sub AddCategoryNode(ByVal sender As System.Object, ByVal e As EventArgs) Handles treecontextNewOrganisationseinheit.Click
        Dim lBefehlID As Integer

        If CheckNodeLimit(NavigationTree.SelectedNode) Then Exit Sub
        Dim stTitel As String = InputBox(ResourceStrings.LookupString(315540), ResourceStrings.LookupString(279049))
        Dim lTempID As Integer
        ' An empty entry or Cancel in the InputBox returns an empty string, so nothing is created.
        If stTitel = vbNullString Then Exit Sub
        ' The sort value comes from GetNextSortIndex for the selected node's last child, or from
        ' GetNextRootIndex on the root level. The new entry is stored with that value plus 1. For
        ' example, a value of 4 stores the entry with 5.
        Dim tvNewNode As TreeNode = GetLastChildNode(NavigationTree.SelectedNode)
        Dim lParentID As Integer = GetNextSortIndex(tvNewNode.Tag.ToString)
        If NavigationTree.SelectedNode.Level = 0 Then
            lParentID = GetNextRootIndex()
        End If
        ' lBefehlID is read right after this call to load the new record. If the call returns
        ' False, nothing is added to the tree.
        If Not PrintHelpers.InsertHistoryEntry(ResourceStrings.LookupString(23764), objID, stTitel, lParentID + 1, lBefehlID, Nothing) Then Exit Sub

        Dim oNode As TreeNode
        Dim rs As New DBDaten(AppGlobals.FDB)
        ' The new record must be found, because Rows(0) throws when the query returns no row, and
        ' this handler has no Try.
        rs.HoleDaten(ResourceStrings.LookupString(171073) & lBefehlID.ToString, True, False)
        With rs.Tabelle.Rows(0)
            ' The node key and the Tag are both the new ID as a string, so Nodes.Find and the
            ' child-ID walk can locate the node later. Its text and image index come from the
            ' record.
            oNode = NavigationTree.SelectedNode.Nodes.Add(lBefehlID.ToString, .Item(ResourceStrings.LookupString(1783)).ToString)
            oNode.ImageIndex = .Item(ResourceStrings.LookupString(1669)).ToString
            oNode.SelectedImageIndex = .Item(ResourceStrings.LookupString(1669)).ToString
            oNode.Tag = lBefehlID.ToString
            lTempID = CInt(oNode.Tag)
        End With

        ' After reselecting and reordering, the selected node's Tag is compared with the new ID.
        ' If the new node is selected, its parent is expanded so it is visible, and otherwise the
        ' current selection is expanded.
        Call SelectNodeById(True)
        Call sbReihenfolgeSetzen()

        ' Markierung durch manuellen Wechsel der Markierung synchroneren...
        If CInt(NavigationTree.SelectedNode.Tag) = lTempID Then
            NavigationTree.SelectedNode.Parent.Expand()
        Else
            NavigationTree.SelectedNode.Expand()
        End If
    End Sub

    ''' <summary>
    ''' Works like AddCategoryNode, but with a different prompt and a different record type string
    ''' for InsertHistoryEntry.
    ''' </summary>
    Private Sub AddItemNode(ByVal sender As System.Object, ByVal e As EventArgs) Handles treecontextNewNiederlassung.Click
        Dim lBefehlID As Integer

        If CheckNodeLimit(NavigationTree.SelectedNode) Then Exit Sub
        Dim stTitel As String = InputBox(ResourceStrings.LookupString(315629), ResourceStrings.LookupString(279457))
        Dim lTempID As Integer
        If stTitel = vbNullString Then Exit Sub
        Dim tvNewNode As TreeNode = GetLastChildNode(NavigationTree.SelectedNode)
        Dim lParentID As Integer = GetNextSortIndex(tvNewNode.Tag.ToString)
        If NavigationTree.SelectedNode.Level = 0 Then
            lParentID = GetNextRootIndex()
        End If
        ' The record type string here differs from the one in AddCategoryNode. Everything else,
        ' including the sort value plus 1 and the reload through lBefehlID, follows the same
        ' steps.
        If Not PrintHelpers.InsertHistoryEntry(ResourceStrings.LookupString(24384), objID, stTitel, lParentID + 1, lBefehlID, Nothing) Then Exit Sub

        Dim oNode As TreeNode
        Dim rs As New DBDaten(AppGlobals.FDB)
        rs.HoleDaten(ResourceStrings.LookupString(171073) & lBefehlID.ToString, True, False)
        With rs.Tabelle.Rows(0)
            oNode = NavigationTree.SelectedNode.Nodes.Add(lBefehlID.ToString, .Item(ResourceStrings.LookupString(1783)).ToString)
            oNode.ImageIndex = .Item(ResourceStrings.LookupString(1669)).ToString
            oNode.SelectedImageIndex = .Item(ResourceStrings.LookupString(1669)).ToString
            oNode.Tag = lBefehlID.ToString
            lTempID = CInt(oNode.Tag)
        End With

        ' The new node is reselected by ID before the order is set and the matching node is
        ' expanded.
        Call SelectNodeById(True)

        Call sbReihenfolgeSetzen()

        ' Markierung durch manuellen Wechsel der Markierung synchroneren...
        If CInt(NavigationTree.SelectedNode.Tag) = lTempID Then
            NavigationTree.SelectedNode.Parent.Expand()
        Else
            NavigationTree.SelectedNode.Expand()
        End If
    End Sub

End Class
