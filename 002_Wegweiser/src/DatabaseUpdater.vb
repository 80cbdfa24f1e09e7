' Keeps a per-user selection list in My.Settings.usrGui, controls which tab pages of the main form
' are shown, and checks the license at startup. The list is one string of entries joined by the
' separator from LookupString(22790). Each entry is a numeric key, the separator from
' LookupString(19217) and a 0 or 1 flag. LoadUserSelections splits the setting into a list,
' RemoveEntryByKey, SetEntryFlag and AddRowKeys change that list, and SaveUserSelections joins it
' again behind rows read from the secondary connection. RunSelectionDialog and ShowSelectionDialog
' ask the user through frmAuswahl and feed the answer into that cycle, while HideTab and
' RememberTab store pages in HiddenTabs so RestoreTab can put them back.
Imports combit.ListLabel26
Imports lorreVel
Imports C1.Win.C1List
Imports C1.Win.C1FlexGrid

Partial Module DatabaseUpdater

    ''' <summary>
    ''' Compared against the mode strings in RunSelectionDialog and BuildSelectionList; an empty
    ''' value makes RunSelectionDialog do nothing.
    ''' </summary>
    Public SelectedMode As String
    ''' <summary>
    ''' Width and height in pixels of every button thumbnail built for frmAuswahl.
    ''' </summary>
    Public ThumbnailSize As Short
    ''' <summary>
    ''' When True, CheckLicense returns False without checking and RunSelectionDialog does nothing.
    ''' </summary>
    Public AlreadyResolved As Boolean
    ''' <summary>
    ''' Prefix of the license directory given to the license object.
    ''' </summary>
    Public AppDirectory As String
    ''' <summary>
    ''' Pages taken out of or recorded from a TabControl, keyed by TabEntry.MakeKey(control, page),
    ''' each with the index to restore it at.
    ''' </summary>
    Private HiddenTabs As Dictionary(Of String, TabEntry)

    ''' <summary>
    ''' Returns the license object's isResOK result. It returns False at once when AlreadyResolved
    ''' is set, and also False when any step throws.
    ''' </summary>
    Public Function CheckLicense() As Boolean

        If AlreadyResolved = True Then
            Return False
        End If

        Try
            Dim iVal As Integer = 3000
            Dim bErw As Boolean = False
            Dim li As New jvLicense.clsLicense(ResourceStrings.LookupString(663921), iVal)
            li.appLicDir = AppDirectory & ResourceStrings.LookupString(663872)
            ' Starts the check only after appLicDir is set; appTest and isResOK are read after
            ' this call.
            li.lizChkStart()

            ' Only when the running assembly name matches a resource string does a test license
            ' without a valid result change the main window title. `And` does not short-circuit,
            ' so both properties are read. The return value does not depend on this branch.
            If My.Application.Info.AssemblyName = ResourceStrings.LookupString(665268) Then
                If li.appTest = True And li.isResOK = False Then
                    My.Forms.frmMain.Text &= ResourceStrings.LookupString(665251)
                Else
                End If
            End If

            CheckLicense = li.isResOK

        Catch ex As Exception
            CheckLicense = False '' Mit aktivem Internet, aber nicht korrekter Lizenz ist Programm gesperrt.
        End Try

    End Function

    ''' <summary>
    ''' Puts a page stored by HideTab or RememberTab back into tabs. Nothing happens when tabs is
    ''' Nothing or disposed, or when no entry exists for the control and page pair. The entry stays
    ''' in HiddenTabs after restoring.
    ''' </summary>
    Public Sub RestoreTab(ByVal page As TabPage, ByVal tabs As TabControl)
        Dim entry As TabEntry
        If tabs IsNot Nothing Then
            If Not tabs.IsDisposed Then
                Dim key As String
                key = TabEntry.MakeKey(tabs, page)
                If HiddenTabs.ContainsKey(key) Then
                    entry = HiddenTabs(key)
                    ' A stored index past the end falls back to appending: index 5 on a control
                    ' with 3 pages adds the page as the fourth, and index 3 with 3 pages also
                    ' appends.
                    If entry.Index < tabs.TabPages.Count Then
                        tabs.TabPages.Insert(entry.Index, entry.Page)
                    Else
                        tabs.TabPages.Add(entry.Page)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Detaches a page from its TabControl and records it so RestoreTab can reinsert it; a page
    ''' with no parent is ignored.
    ''' </summary>
    Public Sub HideTab(ByVal page As TabPage)
        If IsTabAttached(page) Then
            Dim tabs As TabControl = CType(page.Parent, TabControl)
            Dim entry As New TabEntry(tabs.TabPages.IndexOf(page), tabs, page)
            ' The stored index is CInt(page.Tag), so RestoreTab places the page at its Tag
            ' position, not where it sat when hidden. A Tag that cannot convert to Integer throws
            ' here, before the page is removed.
            entry = New TabEntry(CInt(page.Tag), tabs, page)
            tabs.TabPages.Remove(page)
            ' An entry already stored for this key is replaced.
            HiddenTabs(TabEntry.MakeKey(tabs, page)) = entry
        End If
    End Sub

    ''' <summary>
    ''' Detaches a page without recording it, so RestoreTab cannot bring it back.
    ''' </summary>
    Public Sub RemoveTab(ByVal page As TabPage)
        If IsTabAttached(page) Then
            Dim tabs As TabControl = CType(page.Parent, TabControl)
            tabs.TabPages.Remove(page)
        End If
    End Sub

    ''' <summary>
    ''' Records a page's Tag index without detaching it, and only while HiddenTabs holds fewer than
    ''' four entries. Dictionary.Add throws ArgumentException when the key is already present, and
    ''' nothing here or in ReapplyTabs catches it.
    ''' </summary>
    Public Sub RememberTab(ByVal page As TabPage)
        If IsTabAttached(page) Then
            If HiddenTabs.Count < 4 Then
                Dim tabs As TabControl = CType(page.Parent, TabControl)
                Dim entry As New TabEntry(CInt(page.Tag), tabs, page)
                HiddenTabs.Add(TabEntry.MakeKey(tabs, page), entry)
            End If
        End If
    End Sub

    ''' <summary>
    ''' False both for a Nothing page and for a page without a parent, so callers can pass a
    ''' TabPages lookup that found nothing.
    ''' </summary>
    Public Function IsTabAttached(ByVal page As TabPage) As Boolean
        Return ((page IsNot Nothing) AndAlso (page.Parent IsNot Nothing))
    End Function

    ''' <summary>
    ''' Disposes every stored page whose recorded parent equals the parent of the given page, and
    ''' leaves the entries in HiddenTabs. A page without a parent matches nothing, while a Nothing
    ''' page throws.
    ''' </summary>
    Public Sub DisposeHiddenTabs(ByVal page As TabPage)
        For Each entry As TabEntry In HiddenTabs.Values
            If entry.Parent IsNot Nothing AndAlso entry.Parent.Equals(CType(page.Parent, TabControl)) Then
                entry.Page.Dispose()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Event handler that uses the clicked control's Name as the lookup value for
    ''' ShowSelectionDialog.
    ''' </summary>
    Public Sub OnControlClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' A sender that is not a Control throws InvalidCastException, which the Catch below
            ' reports through clsJvErr.
            Dim cb As Control = DirectCast(sender, Control)
            ShowSelectionDialog(cb.Name)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' True only when the lastdb setting is an empty string. If reading its length throws, the
    ''' error is swallowed and the result is False.
    ''' </summary>
    Private Function HasNoLastDb() As Boolean
        Dim rh As Boolean = False
        Try
            If My.Settings.lastdb.Length = 0 Then rh = True
        Catch ex As Exception

        End Try
        Return rh
    End Function

    ''' <summary>
    ''' Unless showSiGeAl is True, removes the main tab named by a resource string and hides its
    ''' menu item. TabPages(name) gives Nothing when no page has that name, and RemoveTab then does
    ''' nothing.
    ''' </summary>
    Private Sub ApplySiGeAlSetting()
        If My.Settings.showSiGeAl = False Then
            My.Settings.showSiGeAl = False
            My.Settings.Save()
        End If
        If My.Settings.showSiGeAl Then Exit Sub
        RemoveTab(My.Forms.frmMain.MainTabControl.TabPages(ResourceStrings.LookupString(276923)))
        My.Forms.frmMain.SettingsMenuItem.Visible = False
    End Sub

    Private Sub ApplySiGeClSetting()
        ' Reload discards unsaved in-memory setting changes, so the check uses the stored value of
        ' showSiGeCl.
        My.Settings.Reload()
        If My.Settings.showSiGeCl = False Then
            My.Settings.showSiGeCl = False
            My.Settings.Save()
        End If
        If My.Settings.showSiGeCl Then Exit Sub
        RemoveTab(My.Forms.frmMain.MainTabControl.TabPages(ResourceStrings.LookupString(276093)))
        My.Forms.frmMain.SiGeClMenuItem.Visible = False
    End Sub

    ''' <summary>
    ''' Runs only when AlreadyResolved is False and SelectedMode is set. It maps the mode to a tab
    ''' index and three dialog texts. Without a last database it offers frmAuswahl to build a new
    ''' selection list; otherwise it checks the stored list for that index.
    ''' </summary>
    Public Function RunSelectionDialog() As Boolean

        ' Tab indices used as keys for GetTabCounts and as query values; two different mode
        ' strings both map to 0.
        Const iNeuDB As Integer = 0
        Const iNeuAu As Integer = 1
        Const iNeuAg As Integer = 2
        Const iNeuAr As Integer = 3

        If AlreadyResolved = False Then

            If SelectedMode <> "" Then

                Dim stxt As String = "", stxt2 As String = "", spic As String = ""
                Dim iNeu As Integer
                Dim bok As Boolean = True

                Select Case SelectedMode
                    Case ResourceStrings.LookupString(271181)
                        iNeu = iNeuDB
                        stxt = ResourceStrings.LookupString(289378)
                        stxt2 = ResourceStrings.LookupString(665227)
                        spic = ResourceStrings.LookupString(665340)

                    Case ResourceStrings.LookupString(270519)
                        iNeu = iNeuAu
                        stxt = ResourceStrings.LookupString(288947)
                        stxt2 = ResourceStrings.LookupString(665198)
                        spic = ResourceStrings.LookupString(665170)

                    Case ResourceStrings.LookupString(171869)
                        iNeu = iNeuAg
                        stxt = ResourceStrings.LookupString(80238)
                        stxt2 = ResourceStrings.LookupString(665551)
                        spic = ResourceStrings.LookupString(665397)

                    Case ResourceStrings.LookupString(270516)
                        iNeu = iNeuAr
                        stxt = ResourceStrings.LookupString(290398)
                        stxt2 = ResourceStrings.LookupString(664745)
                        spic = ResourceStrings.LookupString(664711)

                    Case ResourceStrings.LookupString(271178)
                        iNeu = iNeuDB
                        stxt = ResourceStrings.LookupString(664689)
                        stxt2 = ResourceStrings.LookupString(664697)
                        spic = ResourceStrings.LookupString(664671)

                    ' For an unknown mode no dialog is shown, but iNeu keeps its default 0 for the
                    ' branch further below.
                    Case Else
                        bok = False
                End Select

                If HasNoLastDb() = True Then

                    If bok = True Then

                        ''Auswahlfenster anzeigen, ob neu oder Vorhandene öffnen.
                        Dim fStart As New frmAuswahl
                        fStart.strHelp = fStart.Name & ResourceStrings.LookupString(664886)
                        fStart.Text = ResourceStrings.LookupString(664895)
                        fStart.lblAuswahl.Text = ResourceStrings.LookupString(664832) & stxt & ResourceStrings.LookupString(11561)
                        fStart.btn1.Text = stxt2
                        fStart.btn2.Text = ResourceStrings.LookupString(666289)

                        fStart.btn3.Visible = False
                        fStart.strTool1 = spic
                        fStart.strTool2 = ResourceStrings.LookupString(666273)
                        ' Each button image is a new thumbnail of the same resource, scaled to a
                        ' ThumbnailSize square.
                        fStart.btn1.Image = My.Resources.l11.GetThumbnailImage(ThumbnailSize, ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                        fStart.btn2.Image = My.Resources.l11.GetThumbnailImage(ThumbnailSize, ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                        fStart.btn3.Image = My.Resources.l11.GetThumbnailImage(ThumbnailSize, ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                        fStart.btn3.Tag = ResourceStrings.LookupString(29313)
                        fStart.showI = True
                        fStart.ShowDialog()

                        ' Choice 0 rebuilds the selection list through BuildSelectionList; choice
                        ' 1 and any other result leave it unchanged. SaveRegistryValue(False) runs
                        ' afterwards whatever the choice.
                        Select Case fStart.iAuswahl
                            Case 0
                                ''Neue
                                BuildSelectionList()
                            Case 1
                        End Select
                        fStart.Dispose()

                        SaveRegistryValue(False)

                    End If

                Else
                    ' With an existing last database, the mode from LookupString(223908) is
                    ' skipped. Every other mode goes to CheckSelectionEntry, including an
                    ' unmatched one that left iNeu at 0.
                    Select Case SelectedMode
                        Case ResourceStrings.LookupString(223908)
                        Case Else
                            CheckSelectionEntry(iNeu)
                    End Select

                End If

            End If

        End If

    End Function

    ''' <summary>
    ''' When GetTabCounts reports zero for index iNeu, removes from the stored list every key that
    ''' the query for that index returns, then saves the result. SortedList's indexer throws
    ''' KeyNotFoundException when iNeu is not a key.
    ''' </summary>
    Private Function CheckSelectionEntry(ByVal iNeu As Integer) As Boolean

        Dim si As SortedList(Of Integer, Integer) = GetTabCounts()

        If si(iNeu) = 0 Then

            Dim there As New List(Of String)

            Dim alre As List(Of String) = LoadUserSelections()

            ' there and alre are the same list object, so AddRowKeys edits it in place and its
            ' return value is not needed for the save below.
            there = alre

            AddRowKeys(there, iNeu)

            SaveUserSelections(there)

        End If

    End Function

    ''' <summary>
    ''' Replaces the stored list with keys read from the secondary connection, each followed by the
    ''' suffix from LookupString(46102). SelectedMode decides which rows are used.
    ''' </summary>
    Private Sub BuildSelectionList()
        Dim dbtm As New DBDaten(AppGlobals.SecondaryConnection)
        Dim alliste As New List(Of String)
        dbtm.HoleDaten(ResourceStrings.LookupString(666367), True, False)

        ' Parsed as (SelectedMode = X) = False, so this branch runs when SelectedMode differs from
        ' that resource string.
        If SelectedMode = ResourceStrings.LookupString(271178) = False Then

            Dim lstez As New List(Of String)
            ' lstret and lstez refer to one list, so it ends up holding four mode strings at
            ' indices 0 to 3.
            Dim lstret As List(Of String) = lstez
            lstret.Add(ResourceStrings.LookupString(271181))
            lstez.Add(ResourceStrings.LookupString(270519))
            lstez.Add(ResourceStrings.LookupString(171869))
            lstez.Add(ResourceStrings.LookupString(270516))

            ' Rows for the index that matches SelectedMode are left out. For example, if
            ' SelectedMode equals the string at index 1, only rows filtered with 0, 2 and 3 are
            ' added.
            For i As Integer = 0 To 3
                If SelectedMode <> lstez(i).ToString Then

                    ' The filter is a resource string with the loop index appended, evaluated by
                    ' DataTable.Select.
                    For Each row In dbtm.Tabelle.Select(ResourceStrings.LookupString(516251) & i)
                        alliste.Add(row(ResourceStrings.LookupString(516503)).ToString & ResourceStrings.LookupString(46102))
                    Next

                End If
            Next

        Else '' Nur der Anhang ausfiltern.

            For Each rowi As DataRow In dbtm.Tabelle.Rows
                alliste.Add(rowi(ResourceStrings.LookupString(516503)).ToString & ResourceStrings.LookupString(46102))
            Next

            ' List.Remove drops only the first equal entry and does nothing when there is none.
            alliste.Remove(ResourceStrings.LookupString(666316))
            alliste.Remove(ResourceStrings.LookupString(666312))
            alliste.Remove(ResourceStrings.LookupString(666163))

            alliste.Remove(ResourceStrings.LookupString(666174)) '''Menüeinträge ausschließen

        End If

        SaveUserSelections(alliste)

    End Sub

    ''' <summary>
    ''' Looks up the number stored for auswahl and finds the matching entry in the stored list. When
    ''' that entry's flag is 0, it asks whether to continue or start over, and the answer updates
    ''' the list. Returns at once when usrGui is empty, and reports any error through clsJvErr.
    ''' </summary>
    Public Sub ShowSelectionDialog(ByVal auswahl As String)

        Dim usrGuir As String
        Dim usrGui As String
        If My.Settings.usrGui = "" Then Return

        usrGuir = My.Settings.usrGui
        Dim i As String = usrGuir
        Dim ilst() As String = Split(i, ResourceStrings.LookupString(22790))

        Dim dbt As New DBDaten(AppGlobals.SecondaryConnection)
        Dim db4 As New DBDaten(AppGlobals.SecondaryConnection)
        Dim ffound As Integer = 0
        Dim fok As Boolean = False
        Dim fnew As Boolean = False

        Dim sdbta As String = ResourceStrings.LookupString(666169) & auswahl & ResourceStrings.LookupString(666428)
        Try

            db4.HoleDaten(sdbta, True, False)
            ' ffound stays 0 when the query returns no rows.
            If db4.Tabelle.Rows.Count > 0 Then ffound = db4.Tabelle.Rows(0)(ResourceStrings.LookupString(666384))

            ' For numbers 7, 8 and 9 with more than six stored entries, the first two characters
            ' of each entry are read as its key, and the second is dropped when it is the key
            ' separator. After sorting, the method returns without a dialog if the sixth smallest
            ' key is 6. For keys 1 to 7 the sorted list is 1,2,3,4,5,6,7 and arl(5) is 6. An entry
            ' shorter than two characters makes Substring throw, and the Catch reports it.
            If ffound = 7 Or ffound = 8 Or ffound = 9 Then
                If ilst.Count > 6 Then
                    Dim arl As New List(Of Integer)
                    Dim s As String = ""
                    For h = 0 To ilst.Count - 1
                        s = ilst(h).Substring(0, 2)
                        If s.EndsWith(ResourceStrings.LookupString(19217)) Then s = s.Substring(0, 1)
                        ' The string is converted to Integer implicitly when added; a non-numeric
                        ' prefix throws.
                        arl.Add(s)
                    Next
                    arl.Sort()
                    If arl(5) = 6 Then Return
                End If
            End If

            ' Only the first entry whose key equals ffound is used, and fnew is set only when that
            ' entry's flag is 0.
            For j = 0 To ilst.Count - 1
                Dim inr() As String = Split(ilst(j), ResourceStrings.LookupString(19217))
                If ffound = CInt(inr(0)) Then
                    ''Gefunden in der Liste
                    fok = True
                    If CInt(inr(1)) = 0 Then fnew = True
                    Exit For
                End If
            Next


            If fnew Then ''Gefunden in der Liste, Frage stellen, ob man die Bearbeitung fortfahren möchte, oder neu anfangen.

                Dim at As String = "" ''Titel
                Dim ate As String = ""
                dbt.HoleDaten(ResourceStrings.LookupString(666373) & ffound & ResourceStrings.LookupString(22790), True, False)

                Dim stelle As Integer
                stelle = ResourceStrings.LookupString(8059).IndexOf(ResourceStrings.LookupString(666456))
                Dim fnallRtftxt As String = ResourceStrings.LookupString(8059).Substring(0, stelle) & ResourceStrings.LookupString(29612) & ResourceStrings.LookupString(8059).Substring(stelle)
                fnallRtftxt = ResourceStrings.LookupString(666441)

                ' Without a matching row, the title and the label text stay empty strings.
                If dbt.Tabelle.Rows.Count > 0 Then
                    at = dbt.Tabelle.Rows(0)(ResourceStrings.LookupString(523962)).ToString
                    ate = ResourceStrings.LookupString(665742) & fnallRtftxt
                End If

                Dim fStart As New frmAuswahl
                fStart.strHelp = fStart.Name & ResourceStrings.LookupString(664886)
                fStart.Text = at & ResourceStrings.LookupString(665816)
                fStart.lblAuswahl.Text = ate
                fStart.btn1.Text = ResourceStrings.LookupString(665649)
                fStart.btn2.Text = ResourceStrings.LookupString(333871)
                fStart.btn3.Text = ResourceStrings.LookupString(12539)
                fStart.strTool1 = ResourceStrings.LookupString(665635)
                fStart.strTool2 = ResourceStrings.LookupString(665600) & at & ResourceStrings.LookupString(665718)
                fStart.strTool3 = ResourceStrings.LookupString(665722)
                fStart.showI = True
                fStart.btn1.Image = My.Resources.l11.GetThumbnailImage(ThumbnailSize, ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                fStart.btn2.Image = My.Resources.l11.GetThumbnailImage(ThumbnailSize, ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                fStart.btn3.Image = My.Resources.l16.GetThumbnailImage(ThumbnailSize, ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                fStart.ShowDialog()

                ' Choice 0 sets the entry's flag to 1 through SetEntryFlag, so this dialog no
                ' longer appears for that key. Choice 1 removes the entry entirely, and any other
                ' result changes nothing.
                Select Case fStart.iAuswahl
                    Case 0
                        SaveUserSelections(SetEntryFlag(LoadUserSelections(), ffound, False))
                        MsgBox(ResourceStrings.LookupString(666047) & at & ResourceStrings.LookupString(665986), MsgBoxStyle.Information, ResourceStrings.LookupString(665600) & at)
                    Case 1
                        'Anders beginnen.
                        SaveUserSelections(RemoveEntryByKey(LoadUserSelections(), ffound))
                        MsgBox(ResourceStrings.LookupString(665875) & at & ResourceStrings.LookupString(665968), MsgBoxStyle.Information, ResourceStrings.LookupString(665600) & at)
                End Select
                fStart.Dispose()

            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Removes from lstT each entry whose key appears in the rows of a query built with ida.
    ''' RemoveEntryByKey edits the same list object, so the caller's list changes even if the return
    ''' value is ignored. On an error the list is returned as far as the loop got.
    ''' </summary>
    Private Function AddRowKeys(ByVal lstT As List(Of String), ByVal ida As Integer) As List(Of String)
        Try
            Dim db4 As New DBDaten(AppGlobals.SecondaryConnection)
            db4.HoleDaten(ResourceStrings.LookupString(667294) & ida, True, False)
            For Each row As DataRow In db4.Tabelle.Rows
                ' CInt throws for a non-numeric column value, which ends the loop through the
                ' Catch.
                lstT = RemoveEntryByKey(lstT, CInt(row(ResourceStrings.LookupString(516503))))
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return lstT
    End Function

    ''' <summary>
    ''' Ein Eintrag aus der Liste löschen.
    ''' </summary>
    Private Function RemoveEntryByKey(ByVal lstT As List(Of String), ByVal nr As Integer) As List(Of String)
        ' Removes only the first entry whose text starts with the key followed by the separator
        ' from LookupString(19217). For key 3, an entry that starts with 31 and then the separator
        ' does not match. An absent key leaves the list unchanged.
        Dim cut As Integer
        Try
            cut = -1
            For i = 0 To lstT.Count - 1
                If lstT(i).StartsWith(nr.ToString & ResourceStrings.LookupString(19217)) Then
                    cut = i
                    Exit For
                End If
            Next
            If cut <> -1 Then lstT.RemoveAt(cut)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return lstT
    End Function

    ''' <summary>
    ''' With change True it writes 0, otherwise 1. A missing key is appended as a new entry and an
    ''' existing one is overwritten, with key and value joined by the separator from
    ''' LookupString(22790).
    ''' </summary>
    Private Function SetEntryValue(ByVal lstT As List(Of String), ByVal nr As Integer, Optional ByVal change As Boolean = False) As List(Of String)
        Dim nrcut As Integer
        Dim wert As Integer

        Try
            If change = True Then
                wert = 0
            Else
                wert = 1
            End If

            nrcut = -1
            For i = 0 To lstT.Count - 1
                If lstT(i).StartsWith(nr.ToString) Then
                    nrcut = i
                    Exit For
                End If
            Next

            If nrcut < 0 Then
                lstT.Add(nr.ToString & ResourceStrings.LookupString(22790) & wert.ToString)
            Else
                lstT(nrcut) = nr.ToString & ResourceStrings.LookupString(22790) & wert.ToString
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return (lstT)

    End Function

    ''' <summary>
    ''' sinNetz True writes flag 0 and False writes 1. ShowSelectionDialog prompts only for flag 0,
    ''' so passing False stops the prompt for that key.
    ''' </summary>
    Private Function SetEntryFlag(ByVal lstT As List(Of String), ByVal nr As Integer, ByVal sinNetz As Boolean) As List(Of String)

        Try
            Dim nrcut As Integer

            nrcut = -1
            For i = 0 To lstT.Count - 1
                ' The separator is part of the prefix, so nr 1 does not match an entry keyed 12.
                ' Absent keys are left alone, never added.
                If lstT(i).StartsWith(nr.ToString & ResourceStrings.LookupString(19217)) Then
                    nrcut = i
                    Exit For
                End If
            Next
            Dim sibg As Integer
            If sinNetz = True Then
                sibg = 0
            Else
                sibg = 1 '' Nicht Online. 
            End If

            If nrcut > -1 Then lstT(nrcut) = nr.ToString & ResourceStrings.LookupString(19217) & sibg.ToString

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return (lstT)
    End Function

    ''' <summary>
    ''' Splits usrGui on the list separator into a new list. An empty setting gives an empty list.
    ''' An exception, such as reading Length on a Nothing setting, is reported and also gives an
    ''' empty list.
    ''' </summary>
    Private Function LoadUserSelections() As List(Of String)
        ''Einstellungen aus dem globsettings überprüfen, ob es durch das Programm gespeicherte einstellungen gibt. 
        Dim auswLst As New List(Of String)
        Try

            Dim usrGui As String
            usrGui = My.Settings.usrGui

            If usrGui.Length > 0 Then

                Dim ilst() As String = Split(usrGui, ResourceStrings.LookupString(22790))

                For h = 0 To ilst.Count - 1
                    auswLst.Add(ilst(h))
                Next

            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return auswLst

    End Function

    ''' <summary>
    ''' Builds the setting string anew and saves it. The rows from a query come first, each followed
    ''' by the suffix from LookupString(667192), and then every list entry followed by the list
    ''' separator. The query runs outside the Try, so its errors reach the caller.
    ''' </summary>
    Public Function SaveUserSelections(ByVal lsti As List(Of String)) As Boolean

        Dim db4 As New DBDaten(AppGlobals.SecondaryConnection)

        Dim ok As Boolean = False
        Dim retStr As String = ""

        db4.HoleDaten(ResourceStrings.LookupString(667361), True, False)
        For Each row As DataRow In db4.Tabelle.Rows

            ' Three row values are written only while their show setting is False. When
            ' showSiGeCl, showSiGeAl or showGbMobi is True, the matching row is skipped.
            Select Case row(ResourceStrings.LookupString(516503)).ToString
                Case ResourceStrings.LookupString(667188)
                    If My.Settings.showSiGeCl = True Then Continue For

                Case ResourceStrings.LookupString(667198)
                    If My.Settings.showSiGeAl = True Then Continue For

                Case ResourceStrings.LookupString(667195)
                    If My.Settings.showGbMobi = True Then Continue For
            End Select
            retStr &= row(ResourceStrings.LookupString(516503)).ToString & ResourceStrings.LookupString(667192)
        Next

        Try
            For i = 0 To lsti.Count - 1
                retStr &= lsti(i) & ResourceStrings.LookupString(22790)
            Next

            ' Drops the last character when the string ends with the list separator, so nothing
            ' follows the final list entry.
            If retStr.EndsWith(ResourceStrings.LookupString(22790)) Then retStr = retStr.Substring(0, retStr.Length - 1)

            My.Settings.usrGui = retStr
            My.Settings.Save()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Records every page of FunctionTabControl through RememberTab, which stops adding once
    ''' HiddenTabs has four entries. Calling this again while it holds fewer than four throws on the
    ''' first key that is already present.
    ''' </summary>
    Public Sub ReapplyTabs()
        Dim tabs As TabControl = My.Forms.frmMain.FunctionTabControl
        For Each page As TabPage In tabs.TabPages
            RememberTab(page)
        Next
    End Sub

End Module
