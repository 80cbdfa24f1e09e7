' Rebuilds the main form's tab pages and menu items from the user's saved selection in
' My.Settings.usrGui and from tables loaded through AppGlobals.SecondaryConnection, and builds
' folder paths from two shared folder fields. ApplyUserLayout drives the layout: RebuildTabs
' restores the pages and shows the menus, BuildSelectionTable turns the saved entries into rows of
' key and module number, and FilterTableByVisibility adds or drops rows for three display
' settings. GetTabCounts then rates modules 0 to 4 so that whole modules can be removed before the
' remaining rows hide single items by name. The layout steps write straight to frmMain's controls,
' so RebuildTabs has to run first to give the later removals a full starting layout. The path
' helpers share FirstDataFolder and SecondDataFolder, chosen by an argument of 1 or 2.
Option Strict Off
Option Explicit On


Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Security
Imports c1SpellChecker.C1SpellCheckerForm
Imports combit.ListLabel26
Imports lorreVel

Partial Module DatabaseUpdater



    ''' <summary>
    ''' Folder name used when a path helper gets 1 as its argument; any argument other than 1 or 2
    ''' leaves the folder part empty.
    ''' </summary>
    Public FirstDataFolder As String
    ''' <summary>
    ''' Folder name used when a path helper gets 2 as its argument.
    ''' </summary>
    Public SecondDataFolder As String


#Region "AIS Reiter ausblenden"



    ' Sub zum Verstecken aller Reiter
    ''' <summary>
    ''' Ausblende aller Reiter
    ''' </summary>
    Private Sub RebuildTabs()
        ' Clears MainTabControl and refills it with the pages held in HiddenTabs, so a layout pass
        ' starts from the same set of pages whatever an earlier pass removed. dontHandle stays
        ' True for the whole rebuild; the empty Finally does not reset it, so an exception before
        ' the end leaves it True.
        Try
            With frmMain.MainTabControl

                frmMain.dontHandle = True

                ' Showing the top menus here first lets ApplyUserLayout restrict itself to hiding
                ' items rather than re-showing ones hidden by an earlier call.
                SetTopMenuVisible(True)


                ' zuerst die anderen ausblenden
                For Each tp As TabPage In .TabPages
                    .TabPages.Remove(tp)
                Next

                ' dann alles, was nicht in der DB steht
                For Each entry As KeyValuePair(Of String, TabEntry) In HiddenTabs
                    ' HiddenTabs(entry.Key) yields the same TabEntry as entry.Value; pages are
                    ' re-added in the order HiddenTabs enumerates them, which sets their order on
                    ' the strip.
                    RestoreTab(HiddenTabs(entry.Key).Page, frmMain.MainTabControl)
                Next

                frmMain.dontHandle = False
            End With

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally

        End Try
    End Sub


    ''' <summary>
    ''' Toggles the four top-level items and then the database-dependent group, so one call covers
    ''' both; ApplyUserLayout later hides single items of the first group per module and the whole
    ''' second group for module 4.
    ''' </summary>
    Private Sub SetTopMenuVisible(ByVal bVisible As Boolean)

        frmMain.zki.Visible = bVisible
        frmMain.zkq.Visible = bVisible       ' Feedback geben

        frmMain.zkr.Visible = bVisible
        frmMain.zks.Visible = bVisible
        ' Extras deaktivieren

        SetDatabaseMenuVisible(bVisible)

    End Sub

    Private Sub SetDatabaseMenuVisible(ByVal bVisible As Boolean)
        ' diese sind veseteckt, unabhähgig davon, was geholt wurde
        frmMain.SecondMenuItem.Visible = bVisible
        frmMain.SixteenthMenuItem.Visible = bVisible

        ' ToUpper is applied to DBType only, and String.Equals compares ordinally, so a match
        ' depends on the resource string itself being upper-case; for any other database type zhf
        ' keeps whatever visibility it had.
        If String.Equals(AppGlobals.FDB.DBType.ToUpper, ResourceStrings.LookupString(36317)) = True Then

            ' schutzbedarf/Psa/Excel
            frmMain.zhf.Visible = bVisible

        End If
        ' Info-Thek
        frmMain.MenuEntryOne.Visible = bVisible
        frmMain.MenuEntryTwo.Visible = bVisible
        frmMain.MenuEntryThree.Visible = bVisible

        ' Reiter: Auswertung instandhaltung
        frmMain.mnuAuswertungInstandhaltung.Visible = bVisible
    End Sub

#End Region

    ''' <summary>
    ''' Die routine sucht zunächst alle projekte IN der route,
    ''' Sie stellt die Reiter sichtbar
    ''' </summary>
    Public Function ApplyUserLayout() As String
        ' Without a connection nothing is changed. frm is never reassigned, so every path returns
        ' an empty string.
        If Not AppGlobals.FDB.IstVerbunden Then Return ""
        Dim frm As String = ""
        ' startdefaults

        Dim usr As String = My.Settings.usrGui
        With frmMain.MainTabControl
            RebuildTabs()
            Dim dtSource As DataTable
            ' When usrGui is empty, dtSource stays Nothing and FilterTableByVisibility supplies an
            ' empty table with the same three columns, so the settings-driven rows can still be
            ' added.
            If usr.Length > 0 Then
                ' Saved entries are separated by resource string 22790; each entry holds two
                ' numeric parts, parsed in BuildSelectionTable.
                Dim l As String() = Split(usr, ResourceStrings.LookupString(22790))
                dtSource = BuildSelectionTable(l)
            End If
            dtSource = FilterTableByVisibility(dtSource)
            ' An empty filtered table skips all removals, leaving the layout RebuildTabs produced.
            If dtSource.Rows.Count > 0 Then
                ' Daten is loaded once here and queried per selected row in the loop below.
                Dim Daten As New DBDaten(AppGlobals.SecondaryConnection)
                Daten.HoleDaten(ResourceStrings.LookupString(667172), True, False)


                ' Berechtigungen zuweisen
                Try

                    Dim prRows() As DataRow

                    ' Status per module number 0 to 4: 1 when no saved entry belongs to the
                    ' module, 0 when the entry count equals the module's row count, 2 otherwise.
                    ' If GetTabCounts failed part-way the list lacks keys, and iHgModule(i) throws
                    ' KeyNotFoundException, which the Catch below reports.
                    Dim iHgModule As SortedList(Of Integer, Integer) = GetTabCounts()

                    Dim sichtbareTabButtons As New List(Of Integer)

                    ' Modules 0 to 3 each own one tab page, found by a resource name, and one top
                    ' menu item; module 4 owns no page here, so its database menu group is hidden
                    ' instead. Deleting the module's rows from dtSource keeps the per-row loop
                    ' below from processing entries of a module already removed as a whole.
                    For i As Integer = 0 To 4

                        If iHgModule(i) = 0 Then

                            Select Case i
                                Case 0
                                    ' The string indexer of TabPages returns Nothing when no page
                                    ' has that name, so RemoveTab receives Nothing in that case.
                                    RemoveTab(.TabPages(ResourceStrings.LookupString(289378)))
                                    frmMain.zki.Visible = False
                                    DeleteRowsForTab(dtSource, 0)
                                Case 1
                                    RemoveTab(.TabPages(ResourceStrings.LookupString(280797)))
                                    frmMain.zkq.Visible = False
                                    DeleteRowsForTab(dtSource, 1)
                                Case 2
                                    RemoveTab(.TabPages(ResourceStrings.LookupString(65219)))
                                    frmMain.zkr.Visible = False
                                    DeleteRowsForTab(dtSource, 2)
                                Case 3
                                    RemoveTab(.TabPages(ResourceStrings.LookupString(274773)))
                                    frmMain.zks.Visible = False
                                    DeleteRowsForTab(dtSource, 3)
                                Case 4
                                    SetDatabaseMenuVisible(False)
                                    DeleteRowsForTab(dtSource, 4)
                            End Select

                        End If

                    Next


                    ' jetzt die einzelnen reiter durchgehen

                    For Each dr As DataRow In dtSource.Rows

                        ' The filter expression puts the row's key between two resource fragments,
                        ' selecting the Daten rows for that key; each match carries an action in
                        ' one column and a control name in another. One action value hides a menu
                        ' item of that name, another removes a tab page of that name, and any
                        ' other value is ignored. Example: a key with two matching rows, one of
                        ' each action, hides one menu item and removes one page.
                        prRows = Daten.Tabelle.Select(ResourceStrings.LookupString(667142) & dr(ResourceStrings.LookupString(516176)).ToString & ResourceStrings.LookupString(667144))
                        If prRows.Length > 0 Then
                            For i1 As Integer = 0 To prRows.Length - 1
                                Select Case prRows(i1)(ResourceStrings.LookupString(34072)).ToString
                                    Case ResourceStrings.LookupString(667245) ' ausblenden
                                        SetMenuItemVisibleByName(prRows(i1)(ResourceStrings.LookupString(667221)).ToString, False)
                                    Case ResourceStrings.LookupString(667241)
                                        RemoveTabPageByName(prRows(i1)(ResourceStrings.LookupString(667221)).ToString, False)
                                End Select
                            Next
                        End If

                    Next

                Catch ex As Exception
                    ' An error ends the whole pass here, so the layout may be left partly applied:
                    ' modules or rows after the failing one are not processed.
                    clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
                End Try

            End If


        End With
        Return frm
    End Function

    ''' <summary>
    ''' Builds a table with columns for key, a second column left empty, and module number, with one
    ''' row per saved entry whose key exists in the loaded lookup table. Each entry is split at the
    ''' first separator 19217. Example: an entry with left part 12 and right part 3, where the
    ''' lookup row for 12 has module 2, gives a row with key 12 and module 2.
    ''' </summary>
    Private Function BuildSelectionTable(ByVal entries() As String) As DataTable
        Dim dt As New DataTable
        Dim Daten As New DBDaten(AppGlobals.SecondaryConnection)
        Try

            Dim haeufigkeit As Boolean = Daten.HoleDaten(ResourceStrings.LookupString(667229), True, False)

            ' Columns added by name only are of type String, so the integer key and module number
            ' are stored as text.
            Call dt.Columns.Add(ResourceStrings.LookupString(516176))
            Call dt.Columns.Add(ResourceStrings.LookupString(667559))
            Call dt.Columns.Add(ResourceStrings.LookupString(523936))

            Dim dr() As DataRow
            Dim drNew As DataRow
            For i As Integer = 0 To entries.Count - 1
                Dim PosLen As Integer
                ' Substring(PosLen + 1) assumes a one-character separator. An entry without it
                ' gives PosLen -1, Substring(0, -1) throws, and like a non-numeric part for CInt
                ' this jumps to the Catch, dropping this and every later entry while the rows
                ' added so far are returned.
                PosLen = entries(i).IndexOf(ResourceStrings.LookupString(19217))
                Dim gKey As Integer = CInt(entries(i).Substring(0, PosLen))
                Dim IhKey As Integer = CInt(entries(i).Substring(PosLen + 1))

                dr = Daten.Tabelle.Select(ResourceStrings.LookupString(516226) & CStr(gKey))
                ' An unknown gKey leaves dr empty, so that entry is skipped.
                If dr.Length = 0 Then Continue For
                ' Only the first matching lookup row supplies the module number.
                Dim iHgModul As Integer = CInt(dr(0)(ResourceStrings.LookupString(523936)))
                drNew = dt.Rows.Add

                drNew(ResourceStrings.LookupString(516176)) = gKey
                drNew(ResourceStrings.LookupString(523936)) = iHgModul
            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally

        End Try

        Return dt
    End Function

    ' nur die aktiven TIBs und self/keine Vorlage/XXX sechbar sonst nicht
    Private Function FilterTableByVisibility(ByVal dt As DataTable) As DataTable
        ' When dt is given, dtTarget refers to that same table, so rows are added to or deleted
        ' from the caller's table directly and the same object is returned.
        Dim dtTarget As New DataTable
        Try
            Dim Daten As New DBDaten(AppGlobals.SecondaryConnection)
            Dim bAll As Boolean = False
            Dim bMobi As Boolean = False

            If dt Is Nothing Then
                dtTarget.Columns.Add(ResourceStrings.LookupString(516176))
                dtTarget.Columns.Add(ResourceStrings.LookupString(667559))
                dtTarget.Columns.Add(ResourceStrings.LookupString(523936))
            Else
                dtTarget = dt
            End If
            ' XXX sichtbar
            Daten.HoleDaten(ResourceStrings.LookupString(667567), True, False)
            ' For each row of the loaded table, its key from column 516503 is looked up in the
            ' selection; three special keys are tied to the settings showSiGeCl, showSiGeAl and
            ' showGbMobi, and rows of any other key leave dtTarget unchanged.
            For Each dr As DataRow In Daten.Tabelle.Rows

                Dim r1() As DataRow

                Dim bAkt As Boolean = False
                Dim bVerg As Boolean = False

                r1 = dtTarget.Select(ResourceStrings.LookupString(667643) & dr(ResourceStrings.LookupString(516503)).ToString & ResourceStrings.LookupString(22239))

                ' den TIB in der route nicht mehr berücksichtigen
                If r1.Count = 0 Then
                    ' den TIB im Optionsmenü nicht mehr berücksichtigen
                    Select Case dr(ResourceStrings.LookupString(516503)).ToString

                        ' A special key absent from the selection is added, with its module
                        ' number, when its setting is off, so the later per-row loop processes its
                        ' entries. Example: the key of case 667198 not selected and showSiGeAl
                        ' False gives a new row; with showSiGeAl True nothing is added.
                        Case ResourceStrings.LookupString(667617), ResourceStrings.LookupString(249365)  'Si-Ge aktuell
                            If Not My.Settings.showSiGeCl Then bAkt = True
                        Case ResourceStrings.LookupString(667198)  'Si-Ge all
                            If Not My.Settings.showSiGeAl Then bAkt = True
                        Case ResourceStrings.LookupString(667195)  'GB mobi
                            If Not My.Settings.showGbMobi Then bAkt = True
                    End Select

                    If bAkt Then
                        Dim drN As DataRow = dtTarget.Rows.Add
                        ' Both values are written as text; dtTarget's columns are String typed
                        ' whether created above or in BuildSelectionTable.
                        drN(ResourceStrings.LookupString(516176)) = dr(ResourceStrings.LookupString(516503)).ToString
                        drN(ResourceStrings.LookupString(523936)) = dr(ResourceStrings.LookupString(523936)).ToString
                    End If
                    ' den TIB in der Route ausgeblendet
                Else

                    ' den TIB im Optionsmenü nicht mehr berücksichtigen
                    Select Case dr(ResourceStrings.LookupString(516503)).ToString

                        ' A special key present in the selection is removed when its setting is
                        ' on, so its entries are left alone; with the setting off the selected
                        ' rows stay.
                        Case ResourceStrings.LookupString(667617), ResourceStrings.LookupString(249365)  'Si-Ge aktuell
                            If My.Settings.showSiGeCl Then bVerg = True
                        Case ResourceStrings.LookupString(667198)  'Si-Ge all
                            If My.Settings.showSiGeAl Then bVerg = True
                        Case ResourceStrings.LookupString(667195)  'GB mobi
                            If My.Settings.showGbMobi Then bVerg = True
                    End Select

                    If bVerg Then

                        For Each drr In r1

                            If drr(ResourceStrings.LookupString(516176)).ToString = dr(ResourceStrings.LookupString(516503)).ToString Then
                                drr.Delete()
                            End If
                        Next

                    End If
                End If
            Next

        Catch ex As Exception
            ' On error the table is returned as far as it was changed.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
        End Try
        Return dtTarget
    End Function

    ' alle Reiter die NICHT berechtigt sind löschen
    Private Function DeleteRowsForTab(ByVal dtSource As DataTable, ByVal wert As Integer) As DataTable
        ' Deletes, in the passed table itself, the rows the module filter selects for wert; the
        ' table returned is a new empty one, and ApplyUserLayout uses only the effect on dtSource.
        Dim dt As New DataTable
        Try

            Dim aksRows() As DataRow
            aksRows = dtSource.Select(ResourceStrings.LookupString(516251) & wert)
            For Each rr In aksRows
                rr.Delete()
            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally

        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Rates each module number 0 to 4 by comparing how many lookup rows belong to the module with
    ''' how many saved entries in usrGui point to keys of that module. Example: a module with 3 rows
    ''' and 2 matching entries gives 2, with 3 entries gives 0, with none gives 1; if duplicate
    ''' entries push the count above 3, neither branch assigns and the initial 2 remains.
    ''' </summary>
    Public Function GetTabCounts() As SortedList(Of Integer, Integer)
        Dim iHgModule As New SortedList(Of Integer, Integer)

        Dim iVorhanden As New SortedList(Of Integer, Integer)
        Dim iVorhandenZaehler As New SortedList(Of Integer, Integer)

        Dim bRows() As DataRow
        Dim usr() As String
        Dim DatenModule As New DBDaten(AppGlobals.SecondaryConnection)
        Dim iHgModulCount As Integer = 4

        Try
            DatenModule.HoleDaten(ResourceStrings.LookupString(516273), True, False)

            ' Berechtigungen zuweisen


            For i2 As Integer = 0 To iHgModulCount
                bRows = DatenModule.Tabelle.Select(ResourceStrings.LookupString(516251) & CStr(i2))
                iVorhanden.Add(i2, bRows.Count)
            Next

            ' Zähelr auf null setzen
            For i1 As Integer = 0 To iHgModulCount
                ' Pre-filling the five counters lets the += below index module numbers 0 to 4
                ' without a missing key.
                iVorhandenZaehler.Add(i1, 0)
            Next

            ' die einzelnen änge pro Module ermitteln

            If My.Settings.usrGui.Length > 0 Then
                usr = Split(My.Settings.usrGui, ResourceStrings.LookupString(22790))
                For i As Integer = 0 To usr.Count - 1
                    Dim PosLen As Integer
                    PosLen = usr(i).IndexOf(ResourceStrings.LookupString(19217))
                    ' Parsing matches BuildSelectionTable; an entry without separator or with a
                    ' non-numeric key throws, and the Catch returns an empty list because the
                    ' statuses are added in the last loop.
                    Dim gKey As Integer = CInt(usr(i).Substring(0, PosLen))
                    bRows = DatenModule.Tabelle.Select(ResourceStrings.LookupString(516226) & CStr(gKey))
                    If bRows.Count > 0 Then
                        Dim iVorhandenZaehler2 As Integer = CInt(bRows(0)(ResourceStrings.LookupString(523936)))
                        ' A module number outside 0 to 4 is not a key of iVorhandenZaehler, so
                        ' reading it throws KeyNotFoundException and ends the count in the Catch.
                        iVorhandenZaehler(iVorhandenZaehler2) += 1
                    End If

                Next
            End If

            For i3 As Integer = 0 To iHgModulCount

                Dim iStatus As Integer = 2

                If iVorhandenZaehler(i3) = 0 Then
                    ' alle ausblenden
                    iStatus = 1

                Else
                    ' sind generell mehr vorhanden als die aktive anzahl = teilausblenden
                    If iVorhanden(i3) > iVorhandenZaehler(i3) Then
                        iStatus = 2

                    ElseIf iVorhanden(i3) = iVorhandenZaehler(i3) Then
                        ' alle anzeigen
                        iStatus = 0
                    End If
                End If
                iHgModule.Add(i3, iStatus)
            Next

        Catch ex As Exception
            ' After an error the list holds the statuses added before it, possibly none.
            clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(516343), "", False, ResourceStrings.LookupString(29313))
        End Try

        Return iHgModule
    End Function

    ''' <summary>
    ''' Same counting and rating as GetTabCounts, against the table loaded from resource string
    ''' 667630 instead.
    ''' </summary>
    Public Function GetTabStatesFromGui() As SortedList(Of Integer, Integer)
        Dim iHgModule As New SortedList(Of Integer, Integer)
        Dim iVorhanden As New SortedList(Of Integer, Integer)
        Dim iVorhandenZaehler As New SortedList(Of Integer, Integer)

        Dim bRows() As DataRow
        Dim usr() As String
        Dim DatenModule As New DBDaten(AppGlobals.SecondaryConnection)
        Dim iHgModulCount As Integer = 4

        Try

            DatenModule.HoleDaten(ResourceStrings.LookupString(667630), True, False)

            ' Berechtigungen zuweisen


            For i2 As Integer = 0 To iHgModulCount
                bRows = DatenModule.Tabelle.Select(ResourceStrings.LookupString(516251) & CStr(i2))
                iVorhanden.Add(i2, bRows.Count)
            Next

            ' Zähelr auf null setzen
            For i4 As Integer = 0 To iHgModulCount
                iVorhandenZaehler.Add(i4, 0)
            Next

            ' die einzelnen änge pro Module ermitteln

            If My.Settings.usrGui.Length > 0 Then
                usr = Split(My.Settings.usrGui, ResourceStrings.LookupString(22790))
                For i As Integer = 0 To usr.Count - 1
                    Dim PosLen As Integer
                    PosLen = usr(i).IndexOf(ResourceStrings.LookupString(19217))
                    Dim gKey As Integer = CInt(usr(i).Substring(0, PosLen))
                    bRows = DatenModule.Tabelle.Select(ResourceStrings.LookupString(516226) & CStr(gKey))
                    If bRows.Count > 0 Then
                        Dim iVorhandenZaehler2 As Integer = CInt(bRows(0)(ResourceStrings.LookupString(523936)))
                        iVorhandenZaehler(iVorhandenZaehler2) += 1
                    End If

                Next
            End If

            For i3 As Integer = 0 To iHgModulCount

                ' Declared without initializer inside the loop, iStatus keeps its value from the
                ' previous pass in VB when no branch assigns it, which happens when the entry
                ' count exceeds the row count; on the first pass it starts at 0.
                Dim iStatus As Integer

                If iVorhandenZaehler(i3) = 0 Then
                    ' alle ausblenden
                    iStatus = 1

                Else
                    ' sind generell mehr vorhanden als die aktive anzahl = teilausblenden
                    If iVorhanden(i3) > iVorhandenZaehler(i3) Then
                        iStatus = 2

                    ElseIf iVorhanden(i3) = iVorhandenZaehler(i3) Then
                        ' alle anzeigen
                        iStatus = 0
                    End If
                End If
                iHgModule.Add(i3, iStatus)
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(516343), "", False, ResourceStrings.LookupString(29313))
        End Try
        Return iHgModule
    End Function


    ''' <summary>
    ''' Matches names case-insensitively through UCase. For each top-level page it first searches
    ''' TabControls placed directly on that page, then the page itself, and stops at the first
    ''' match; deeper nested controls are not searched. Exit Sub right after each Remove means no
    ''' enumeration continues over a changed collection.
    ''' </summary>
    Public Sub RemoveTabPageByName(ByVal punkt As String, Optional ByVal bEnable As Boolean = False)
        Try
            With frmMain.MainTabControl


                For Each tp As TabPage In .TabPages

                    ' mit den controls nach TabControls durchsuchen
                    For Each uc As Control In tp.Controls
                        If TypeOf uc Is TabControl Then
                            With CType(uc, TabControl)
                                For Each tp2 As TabPage In .TabPages
                                    If UCase(tp2.Name.ToString) = UCase(punkt) Then
                                        Dim listToDelete As TabControl = CType(uc, TabControl)
                                        listToDelete.TabPages.Remove(tp2)
                                        Exit Sub
                                    Else
                                        ' Debugausgabe um Reiternamen zu erfahren 
                                        If Debugger.IsAttached Then Debug.Print(tp2.Name)
                                    End If
                                Next
                            End With
                        End If

                    Next

                    ' TabPage welches gelöscht werden soll.
                    If UCase(tp.Name.ToString) = UCase(punkt) Then
                        ' löschen eines TabPage
                        frmMain.MainTabControl.TabPages.Remove(tp)
                        Exit Sub
                    Else
                        ' Debugausgabe um Reiternamen zu erfahren 
                        If Debugger.IsAttached Then Debug.Print(tp.Name)
                    End If
                Next
            End With
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Walks MenuStrip1 three levels deep: top-level menu items, their drop-down children, and
    ''' those children's drop-down items. A top-level item whose name matches is set and its
    ''' children are not searched. Unlike RemoveTabPageByName it does not stop at the first match,
    ''' so several items of that name can be set in one call.
    ''' </summary>
    Public Sub SetMenuItemVisibleByName(ByVal punkt As String, Optional ByVal bEnable As Boolean = False)
        Try
            With frmMain.MenuStrip1

                For Each obj As ToolStripItem In .Items
                    ' Top-level separators are skipped; separators are compared by name inside
                    ' drop-downs.
                    If TypeOf obj Is ToolStripSeparator Then
                    ElseIf TypeOf obj Is ToolStripMenuItem Then
                        Dim mnuStrip As ToolStripMenuItem = CType(obj, ToolStripMenuItem)

                        If mnuStrip.Name = punkt Then
                            mnuStrip.Visible = bEnable
                        Else
                            For Each objItem As Object In mnuStrip.DropDownItems
                                If TypeOf objItem Is ToolStripMenuItem Then
                                    ' Second lvl
                                    With CType(objItem, ToolStripMenuItem)
                                        For Each objItem2 As Object In .DropDownItems
                                            If TypeOf objItem2 Is ToolStripSeparator Then
                                                With CType(objItem2, ToolStripSeparator)
                                                    If .Name = punkt Then
                                                        .Visible = bEnable
                                                    End If
                                                End With
                                            ElseIf TypeOf objItem2 Is ToolStripMenuItem Then
                                                With CType(objItem2, ToolStripMenuItem)
                                                    If .Name = punkt Then
                                                        .Visible = bEnable
                                                    End If
                                                End With
                                            End If
                                        Next

                                    End With
                                End If
                                ' The child itself is compared after its own drop-down items, so a
                                ' name found at both levels affects both.
                                If TypeOf objItem Is ToolStripSeparator Then
                                    With CType(objItem, ToolStripSeparator)
                                        If .Name = punkt Then
                                            .Visible = bEnable
                                        End If
                                    End With
                                ElseIf TypeOf objItem Is ToolStripMenuItem Then
                                    With CType(objItem, ToolStripMenuItem)
                                        If .Name = punkt Then
                                            .Visible = bEnable
                                        End If
                                    End With
                                End If

                            Next
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' PgmDir reiter
    ''' </summary>
    Public Function GetApplicationFolder() As String
        ' Returns the program's start folder plus a resource suffix; the empty Catch makes an
        ' exception give an empty string.
        Dim frm As String = ""

        Try
            frm = Application.StartupPath & ResourceStrings.LookupString(42530)

        Catch ex As Exception

        End Try
        Return frm
    End Function

    ''' <summary>
    ''' Picks the folder by val and joins it into a path with resource fragments; an unknown val
    ''' leaves the folder segment empty. With AlreadyResolved set the path is rooted in the user's
    ''' Documents folder, otherwise in AppDirectory. An exception returns the empty string.
    ''' </summary>
    Public Function BuildUserFolderPath(ByVal val As Integer) As String
        Dim frm As String = ""
        Dim SpracheDir As String = ""
        If val = 1 Then
            SpracheDir = FirstDataFolder
        ElseIf val = 2 Then
            SpracheDir = SecondDataFolder
        End If
        Try
            If AlreadyResolved Then

                frm = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & ResourceStrings.LookupString(667429) & SpracheDir & ResourceStrings.LookupString(22235)
            Else

                frm = AppDirectory & ResourceStrings.LookupString(22235) & SpracheDir & ResourceStrings.LookupString(22235)
            End If

        Catch ex As Exception

        End Try
        Return frm
    End Function

    ''' <summary>
    ''' Returns the chosen folder plus suffix 34787; for a lang other than 1 or 2 the result is the
    ''' suffix alone.
    ''' </summary>
    Public Function GetDataRootPath(ByVal lang As Integer) As String
        Dim frm As String = ""
        Try
            If lang = 1 Then
                frm = FirstDataFolder
            ElseIf lang = 2 Then
                frm = SecondDataFolder
            End If
            frm += ResourceStrings.LookupString(34787)
        Catch ex As Exception

        End Try
        Return frm
    End Function

    ''' <summary>
    ''' Same as GetDataRootPath except for the suffix, resource string 42993.
    ''' </summary>
    Public Function GetDataRootPathAlt(ByVal lang As Integer) As String
        Dim frm As String = ""
        Try
            If lang = 1 Then
                frm = FirstDataFolder
            ElseIf lang = 2 Then
                frm = SecondDataFolder
            End If
            frm += ResourceStrings.LookupString(42993)
        Catch ex As Exception

        End Try
        Return frm
    End Function

End Module
