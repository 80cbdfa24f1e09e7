' Copies pairs of dates from a set of header rows into new time rows for target records that have
' none yet, either for a whole parent number or only for the selected tree node. Both copy
' routines first check that header rows and target records exist. They then discard detail groups
' already covered by every header row, offer to delete the records behind the remaining groups,
' and finally insert one row per header row for each empty target. The other members read the
' tree's first level, rescale controls, run the import and document dialogs, keep the drag-target
' button's text current and declare small nested data holders.
Imports lorreVel
Imports Gefährdungsbeurteilungen
Imports Gefährdungsbeurteilungen.GefGlobales

Partial Public Class TreeForm
    Inherits Form

    ''' <summary>
    ''' Takes over times for every target under iSgpKnotenVaterNr. Each DBDaten save happens on its
    ''' own, so an exception caught below leaves all earlier deletions and inserts in the database.
    ''' </summary>
    Private Sub TakeOverTimes(ByVal iSgpKnotenVaterNr As Integer)
        Dim bOK As Boolean = False
        Dim dlgerg As MsgBoxResult
        Try


            Dim dbKopf As lorreVel.DBDaten
            dbKopf = New lorreVel.DBDaten(AppGlobals.FDB)

            Dim dbDet As lorreVel.DBDaten
            dbDet = New lorreVel.DBDaten(AppGlobals.FDB)


            Dim dr As DataRow
            Dim [cStr] As String = ""
            Dim cStr2 As String = ""

            Dim bFertigstellen As Boolean = False

            ' DBType is upper-cased and compared with two looked-up strings to pick the query
            ' variant. If it matches neither, cStr stays empty and HoleDaten receives that empty
            ' text.
            If String.Equals(AppGlobals.FDB.DBType.ToUpper, ResourceStrings.LookupString(33196)) Then

                [cStr] = ResourceStrings.LookupString(189880) & iSgpKnotenVaterNr

            ElseIf String.Equals(AppGlobals.FDB.DBType.ToUpper, ResourceStrings.LookupString(36317)) Then

                [cStr] = ResourceStrings.LookupString(189743) & iSgpKnotenVaterNr

            End If


            dbKopf.HoleDaten([cStr], True, False)

            ' The header row count is the group size that a detail group must reach further down
            ' before its rows are checked against the headers.
            Dim iAnzGefmd As Integer = dbKopf.Tabelle.Rows.Count

            If iAnzGefmd = 0 Then
                MsgBox(ResourceStrings.LookupString(191147), 48, ResourceStrings.LookupString(81984))
                Exit Sub
            End If

            Dim dbTaetigkeiten As lorreVel.DBDaten
            dbTaetigkeiten = New lorreVel.DBDaten(AppGlobals.FDB)
            dbTaetigkeiten.HoleDaten(ResourceStrings.LookupString(191212) & iSgpKnotenVaterNr.ToString(), True, False)

            ' Leaves before any change is made when no records qualify, so the prompts below never
            ' appear for an empty parent.
            If dbTaetigkeiten.AnzahlZeilen = 0 Then
                MsgBox(ResourceStrings.LookupString(191027), vbInformation, ResourceStrings.LookupString(29299))
                Exit Sub
            End If


            If String.Equals(AppGlobals.FDB.DBType.ToUpper, ResourceStrings.LookupString(33196)) Then

                cStr2 = ResourceStrings.LookupString(191056) & iSgpKnotenVaterNr

            ElseIf String.Equals(AppGlobals.FDB.DBType.ToUpper, ResourceStrings.LookupString(36317)) Then

                cStr2 = ResourceStrings.LookupString(190645) & iSgpKnotenVaterNr

            End If
            dbDet.HoleDaten(cStr2, True, False)

            ' iFirst holds the key value of the current group, with 0 meaning no group has started
            ' yet. iStart is the group's first row index and iAnzahl is its size.
            Dim iFirst As Integer = 0
            Dim iStart As Integer = 0
            Dim iAnzahl As Integer = 0

            ' Groups consecutive detail rows that share a key value. With 2 header rows and keys
            ' 5,5,7: rows 0–1 form group 5 with size 2, which equals the header count, so those
            ' rows are checked. Row 2 forms group 7 with size 1 and is skipped.
            For i As Integer = 0 To dbDet.Tabelle.Rows.Count - 1
                If dbDet.Tabelle.Rows(i).RowState = DataRowState.Deleted Then Continue For

                If iFirst = 0 Then
                    iFirst = CInt(dbDet.Tabelle.Rows(i).Item(ResourceStrings.LookupString(37955)))
                    iAnzahl = 1

                ElseIf iFirst = CInt(dbDet.Tabelle.Rows(i).Item(ResourceStrings.LookupString(37955))) Then
                    iAnzahl = iAnzahl + 1

                Else
                    iFirst = CInt(dbDet.Tabelle.Rows(i).Item(ResourceStrings.LookupString(37955)))
                    iAnzahl = 1
                    iStart = i
                End If

                ' A group ends at the last row or where the next row's key differs. Only at that
                ' point is the group evaluated.
                If i = dbDet.Tabelle.Rows.Count - 1 OrElse Not iFirst = CInt(dbDet.Tabelle.Rows(i + 1).Item(ResourceStrings.LookupString(37955))) Then
                    ' A group whose size differs from the header count is left untouched, so it
                    ' survives into the prompt below.
                    If Not iAnzahl = dbKopf.Tabelle.Rows.Count Then Continue For

                    For is1 As Integer = 0 To dbKopf.Tabelle.Rows.Count - 1
                        For is2 As Integer = iStart To iAnzahl + iStart - 1
                            ' Rows already marked deleted are skipped, so a detail row whose text
                            ' contains several header values is deleted once.
                            If dbDet.Tabelle.Rows(is2).RowState = DataRowState.Deleted Or dbKopf.Tabelle.Rows(is1).RowState = DataRowState.Deleted Then Continue For
                            ' This is a containment test, not equality. A detail value "A, B"
                            ' matches a header value "B" because IndexOf finds it.
                            If CStr(dbDet.Tabelle.Rows(is2).Item(ResourceStrings.LookupString(190894))).IndexOf(CStr(dbKopf.Tabelle.Rows(is1).Item(ResourceStrings.LookupString(190864)))) = -1 Then Continue For
                            dbDet.Tabelle.Rows(is2).Delete()
                        Next
                    Next
                End If
            Next

            ' AcceptChanges drops the rows marked deleted, so Rows.Count counts only the
            ' survivors. dbDet is never saved, so these deletions only filter the in-memory list.
            dbDet.Tabelle.AcceptChanges()

            If dbDet.Tabelle.Rows.Count > 0 Then

                Dim cmeld As String = ResourceStrings.LookupString(190850)
                dlgerg = MsgBox(cmeld, vbYesNoCancel, ResourceStrings.LookupString(15481))

                ' The flag is set whichever button is pressed, and this suppresses the hint dialog
                ' later in the method.
                bFertigstellen = True
                If dlgerg = MsgBoxResult.Yes Then

                    Dim dbW As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)

                    ' With Yes, the records keyed by each surviving row's key value are loaded and
                    ' all deleted. Each row's deletion is saved before the next row is loaded.
                    For Each dw As DataRow In dbDet.Tabelle.Rows
                        If dw.RowState = DataRowState.Deleted Then
                            Continue For
                        End If

                        Dim eintrag1 As String = ResourceStrings.LookupString(40366) & dw(ResourceStrings.LookupString(37955)).ToString
                        dbW.HoleDaten(eintrag1, False, False)
                        For Each dwr As DataRow In dbW.Tabelle.Rows
                            dwr.Delete()
                        Next
                        dbW.Speichern("", Nothing)

                    Next

                End If

            End If

            ' Only Cancel stops here. Yes and No both go on to the inserts, and so does the case
            ' where no prompt was shown and dlgerg keeps its default.
            If dlgerg = MsgBoxResult.Cancel Then Exit Sub

            Dim dbZI As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
            Dim dbZq As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)

            ' dbKopf is reloaded with a different query. The dates copied below come from these
            ' rows, not from the rows counted earlier.
            [cStr] = ResourceStrings.LookupString(192007) & iSgpKnotenVaterNr
            dbKopf.HoleDaten([cStr], True, False)

            dbZq.HoleDaten(ResourceStrings.LookupString(191212) & iSgpKnotenVaterNr.ToString() & ResourceStrings.LookupString(192079), True, False)
            For Each dwq As DataRow In dbZq.Tabelle.Rows
                Dim eintragQ As String = ResourceStrings.LookupString(192441) & dwq(ResourceStrings.LookupString(60524)).ToString

                dbZI.HoleDaten(eintragQ, True, False)

                ' Only targets that have no time rows get new ones, so running this again does not
                ' duplicate rows. With 3 header rows, each empty target receives 3 rows.
                If dbZI.AnzahlZeilen = 0 Then
                    Dim dlgZeit As frmSgpCl2ZeitUebernahmeHinweis
                    Dim dlgResult As DialogResult

                    ' The hint dialog can appear at most once per call, because bFertigstellen
                    ' becomes true right after. Pressing Cancel there leaves before anything has
                    ' been inserted in this loop.
                    If gZeiten AndAlso bFertigstellen = False Then
                        dlgZeit = New frmSgpCl2ZeitUebernahmeHinweis
                        dlgResult = dlgZeit.ShowDialog()
                        dlgZeit.Dispose()

                        If dlgResult = DialogResult.Cancel Then
                            Exit Sub
                        End If

                    End If


                    bFertigstellen = True

                    For ii1 As Integer = 0 To dbKopf.Tabelle.Rows.Count - 1
                        dr = dbKopf.Tabelle.Rows(ii1)

                        Dim nrNeu As DataRow = dbZI.Tabelle.NewRow

                        nrNeu.Item(ResourceStrings.LookupString(192398)) = dwq.Item(ResourceStrings.LookupString(37955))
                        ' CDate throws on a null date, and the Catch block then ends the whole run
                        ' with any earlier inserts kept.
                        nrNeu.Item(ResourceStrings.LookupString(40437)) = CDate(dr.Item(ResourceStrings.LookupString(44623)))
                        nrNeu.Item(ResourceStrings.LookupString(40442)) = CDate(dr.Item(ResourceStrings.LookupString(44981)))

                        ' DBNull's ToString is empty, and VB treats an empty string as equal to
                        ' Nothing, so a null source leaves the target column unset. DirectCast
                        ' requires the stored value to be a boxed Integer.
                        If Not dr.Item(ResourceStrings.LookupString(44967)).ToString = Nothing Then nrNeu.Item(ResourceStrings.LookupString(40417)) = DirectCast(dr.Item(ResourceStrings.LookupString(44967)), Integer)

                        dbZI.Tabelle.Rows.Add(nrNeu)
                        ' Each new row is saved as soon as it is added rather than once per
                        ' target.
                        dbZI.Speichern("", Nothing)

                    Next
                End If
            Next

            bOK = True

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try


    End Sub


    ''' <summary>
    ''' Works like TakeOverTimes but restricts the target records and detail rows to the selected
    ''' tree node. It shows no hint dialog and reapplies the node selection when it ends normally or
    ''' on Cancel.
    ''' </summary>
    Private Sub TakeOverTimesForNode(ByVal iSgpKnotenVaterNr As Integer)
        Dim bOK As Boolean = False
        Dim dlgerg As MsgBoxResult
        Try


            Dim dbKopf As lorreVel.DBDaten
            dbKopf = New lorreVel.DBDaten(AppGlobals.FDB)

            Dim dbDet As lorreVel.DBDaten
            dbDet = New lorreVel.DBDaten(AppGlobals.FDB)


            Dim dr As DataRow
            Dim [cStr] As String = ""
            Dim cStr2 As String = ""
            Dim iSgpGefmdNr As Integer

            ' The node number taken from the selected node is appended to the target, detail and
            ' insert queries below.
            iSgpGefmdNr = ParseNodeIndex(ClassTree.SelectedNode)

            If String.Equals(AppGlobals.FDB.DBType.ToUpper, ResourceStrings.LookupString(33196)) Then

                [cStr] = ResourceStrings.LookupString(189880) & iSgpKnotenVaterNr

            ElseIf String.Equals(AppGlobals.FDB.DBType.ToUpper, ResourceStrings.LookupString(36317)) Then

                [cStr] = ResourceStrings.LookupString(189743) & iSgpKnotenVaterNr

            End If


            dbKopf.HoleDaten([cStr], True, False)

            Dim iAnzGefmd As Integer = dbKopf.Tabelle.Rows.Count

            If iAnzGefmd = 0 Then
                MsgBox(ResourceStrings.LookupString(191147), 48, ResourceStrings.LookupString(81984))
                Exit Sub
            End If

            Dim dbTaetigkeiten As lorreVel.DBDaten
            dbTaetigkeiten = New lorreVel.DBDaten(AppGlobals.FDB)

            ' The extra looked-up text plus the node number narrows the target check to the
            ' selected node.
            dbTaetigkeiten.HoleDaten(ResourceStrings.LookupString(191212) & iSgpKnotenVaterNr.ToString() & ResourceStrings.LookupString(192392) & CStr(iSgpGefmdNr), True, False)

            If dbTaetigkeiten.AnzahlZeilen = 0 Then
                MsgBox(ResourceStrings.LookupString(192507), vbInformation, ResourceStrings.LookupString(29299))
                Exit Sub
            End If


            If String.Equals(AppGlobals.FDB.DBType.ToUpper, ResourceStrings.LookupString(33196)) Then

                cStr2 = ResourceStrings.LookupString(191056) & iSgpKnotenVaterNr & ResourceStrings.LookupString(58957) & CStr(iSgpGefmdNr)

            ElseIf String.Equals(AppGlobals.FDB.DBType.ToUpper, ResourceStrings.LookupString(36317)) Then

                cStr2 = ResourceStrings.LookupString(190645) & iSgpKnotenVaterNr & ResourceStrings.LookupString(58957) & CStr(iSgpGefmdNr)

            End If
            dbDet.HoleDaten(cStr2, True, False)

            Dim iFirst As Integer = 0
            Dim iStart As Integer = 0
            Dim iAnzahl As Integer = 0

            For i As Integer = 0 To dbDet.Tabelle.Rows.Count - 1
                If dbDet.Tabelle.Rows(i).RowState = DataRowState.Deleted Then Continue For

                If iFirst = 0 Then
                    iFirst = CInt(dbDet.Tabelle.Rows(i).Item(ResourceStrings.LookupString(37955)))
                    iAnzahl = 1

                ElseIf iFirst = CInt(dbDet.Tabelle.Rows(i).Item(ResourceStrings.LookupString(37955))) Then
                    iAnzahl = iAnzahl + 1

                Else
                    iFirst = CInt(dbDet.Tabelle.Rows(i).Item(ResourceStrings.LookupString(37955)))
                    iAnzahl = 1
                    iStart = i
                End If

                If i = dbDet.Tabelle.Rows.Count - 1 OrElse Not iFirst = CInt(dbDet.Tabelle.Rows(i + 1).Item(ResourceStrings.LookupString(37955))) Then
                    If Not iAnzahl = dbKopf.Tabelle.Rows.Count Then Continue For

                    For is1 As Integer = 0 To dbKopf.Tabelle.Rows.Count - 1
                        For is2 As Integer = iStart To iAnzahl + iStart - 1
                            If dbDet.Tabelle.Rows(is2).RowState = DataRowState.Deleted Or dbKopf.Tabelle.Rows(is1).RowState = DataRowState.Deleted Then Continue For
                            If CStr(dbDet.Tabelle.Rows(is2).Item(ResourceStrings.LookupString(190894))).IndexOf(CStr(dbKopf.Tabelle.Rows(is1).Item(ResourceStrings.LookupString(190864)))) = -1 Then Continue For
                            dbDet.Tabelle.Rows(is2).Delete()
                        Next
                    Next
                End If
            Next

            dbDet.Tabelle.AcceptChanges()

            If dbDet.Tabelle.Rows.Count > 0 Then

                Dim cmeld As String = ResourceStrings.LookupString(192298)
                ' Unlike TakeOverTimes, no flag is set here, because this method never shows the
                ' hint dialog.
                dlgerg = MsgBox(cmeld, vbYesNoCancel, ResourceStrings.LookupString(15481))
                If dlgerg = MsgBoxResult.Yes Then

                    Dim dbW As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)

                    For Each dw As DataRow In dbDet.Tabelle.Rows
                        If dw.RowState = DataRowState.Deleted Then
                            Continue For
                        End If

                        Dim eintrag1 As String = ResourceStrings.LookupString(40366) & dw(ResourceStrings.LookupString(37955)).ToString
                        dbW.HoleDaten(eintrag1, False, False)
                        For Each dwr As DataRow In dbW.Tabelle.Rows
                            dwr.Delete()
                        Next
                        dbW.Speichern("", Nothing)

                    Next

                End If

            End If

            ' Cancel still reapplies the selection on the current node before leaving, like the
            ' normal end of the method.
            If dlgerg = MsgBoxResult.Cancel Then
                ApplyNodeSelection(False, ClassTree.SelectedNode, True)
                Exit Sub
            End If

            Dim dbZI As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
            Dim dbZq As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)

            [cStr] = ResourceStrings.LookupString(192007) & iSgpKnotenVaterNr
            dbKopf.HoleDaten([cStr], True, False)

            ' The target list is filtered by parent number, node number and the same trailing text
            ' that TakeOverTimes uses.
            dbZq.HoleDaten(ResourceStrings.LookupString(191212) & iSgpKnotenVaterNr.ToString() & ResourceStrings.LookupString(191713) & CStr(iSgpGefmdNr) & ResourceStrings.LookupString(192079), True, False)
            For Each dwq As DataRow In dbZq.Tabelle.Rows
                Dim eintragQ As String = ResourceStrings.LookupString(192441) & dwq(ResourceStrings.LookupString(60524)).ToString

                dbZI.HoleDaten(eintragQ, True, False)

                ' Empty targets are filled directly, one row per header row, with no confirmation
                ' dialog.
                If dbZI.AnzahlZeilen = 0 Then
                    For ii1 As Integer = 0 To dbKopf.Tabelle.Rows.Count - 1
                        dr = dbKopf.Tabelle.Rows(ii1)

                        Dim nrNeu As DataRow = dbZI.Tabelle.NewRow

                        nrNeu.Item(ResourceStrings.LookupString(192398)) = dwq.Item(ResourceStrings.LookupString(37955))
                        nrNeu.Item(ResourceStrings.LookupString(40437)) = CDate(dr.Item(ResourceStrings.LookupString(44623)))
                        nrNeu.Item(ResourceStrings.LookupString(40442)) = CDate(dr.Item(ResourceStrings.LookupString(44981)))

                        If Not dr.Item(ResourceStrings.LookupString(44967)).ToString = Nothing Then nrNeu.Item(ResourceStrings.LookupString(40417)) = DirectCast(dr.Item(ResourceStrings.LookupString(44967)), Integer)

                        dbZI.Tabelle.Rows.Add(nrNeu)
                        dbZI.Speichern("", Nothing)

                    Next
                End If

            Next

            ' Runs only when the inserts finished. An exception skips it and goes to the Catch
            ' block.
            ApplyNodeSelection(False, ClassTree.SelectedNode, True)

            bOK = True

        Catch ex As Exception
            Call lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try


    End Sub

    ''' <summary>Skaliert die Ausmaße einiger Steuerelemente abhängig von der Bildschirmskalierung</summary>
    Private Sub ResizeControlHeights(e As Object, g As EventArgs)

        ' Each height is divided by UiScale and converted back to Integer, so a height of 100 at
        ' UiScale 1.25 becomes 80. Every call divides again, so a second call shrinks the controls
        ' further.
        RemarksTextBox.Height /= DatabaseUpdater.UiScale
        NotesTextBox.Height /= DatabaseUpdater.UiScale
        SearchTextBox.Height /= DatabaseUpdater.UiScale
        ExtraCheckedList.Height /= DatabaseUpdater.UiScale
        ItemsCheckedList.Height /= DatabaseUpdater.UiScale

        DescriptionLabel.Width /= DatabaseUpdater.UiScale

    End Sub

    ''' <summary>
    ''' Returns the text of each direct child of the first root node. If the tree has no root, the
    ''' error is reported and an empty list is returned.
    ''' </summary>
    Public Function GibModulnamen() As List(Of String)
        Dim Liste As New List(Of String)
        Try
            Dim KnotHaupt As TreeNode, KnotMod As TreeNode
            KnotHaupt = ClassTree.Nodes(0)
            For Each KnotMod In KnotHaupt.Nodes
                Liste.Add(KnotMod.Text)
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return Liste
    End Function

    ''' <summary>
    ''' Searches only the direct children of the first root, comparing the StammNr in each node's
    ''' Tag. A Tag that is not a ClKnotenInhalt, or an empty tree, ends in the Catch block and
    ''' returns False.
    ''' </summary>
    Public Function Modulvorhanden(ByVal Stammzeilennummer As Integer) As Boolean
        Try
            Dim Antwort As Boolean
            Dim KnotHaupt As TreeNode, KnotMod As TreeNode
            Dim inhalt As ClKnotenInhalt

            KnotHaupt = ClassTree.Nodes(0)
            For Each KnotMod In KnotHaupt.Nodes
                inhalt = KnotMod.Tag
                If inhalt.StammNr = Stammzeilennummer Then
                    Antwort = True
                    Exit For
                End If
            Next
            Return Antwort
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Opens the import dialog in import mode for the current SgpId. The fade starts before the
    ''' modal call and is reversed after it returns, and the tree is rebuilt once the dialog has
    ''' been disposed.
    ''' </summary>
    Private Sub ShowGewImportDialog(e As Object, g As System.EventArgs) Handles btnGewImp.Click

        Using cSigeKop As New frmSigeKop

        With cSigeKop

            .bGewImp = True
            .iGewImp = SgpId

            FadeEffect.BeginFadeIn(Me, False)

            cSigeKop.ShowDialog()

            FadeEffect.BeginFadeOut(Me)

        End With
        End Using

        Call PopulateTree()

    End Sub

    Private Sub OpenDocumentAdministration(ByVal sender As Object, ByVal e As System.EventArgs) Handles DragTargetButton.Click
        Try
            Dim vaktB As Integer
            Dim wardungefertigt As Boolean

            vaktB = CType(MdiParent, frmSgpClsStart).ObjID
            ' An ObjID below 1 is taken to mean the parent object has not been saved yet. The user
            ' must agree to save before documents can be managed.
            wardungefertigt = vaktB < 1

            If wardungefertigt Then

                Dim erg As MsgBoxResult = MsgBox(ResourceStrings.LookupString(61019), vbYesNo, ResourceStrings.LookupString(29299))

                If erg = MsgBoxResult.No Then Exit Sub
                CType(MdiParent, frmSgpClsStart).Speichern()
            End If


            Using dlgDokus As New frmDokuVerwaltung
            With dlgDokus
                .Tabelle = ResourceStrings.LookupString(61237)
                ' ObjID is read again after the possible save instead of reusing vaktB, so the
                ' dialog gets the ID the parent holds now.
                .ExtNr = CType(MdiParent, frmSgpClsStart).ObjID.ToString()
                dlgDokus.PrmSt = _viewMode
                .Aufruftext = ResourceStrings.LookupString(61223) & CType(Me.MdiParent, frmSgpClsStart).SigeplanNameBox.Text & ResourceStrings.LookupString(61212)
                FadeEffect.BeginFadeIn(Me, False)
                .ShowDialog()
                Call FadeEffect.BeginFadeOut(Me)
            End With
            End Using


            ' The button text is refreshed after the dialog closes, so changes made in it show on
            ' the button.
            Call RefreshDokumentButton()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    Private Sub HandleDragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DragTargetButton.DragEnter
        ' This test uses ObjID = 0, while OpenDocumentAdministration uses ObjID < 1.
        Dim wardungefertigt As Boolean = CType(MdiParent, frmSgpClsStart).ObjID = 0
        Dim erg As MsgBoxResult

        If wardungefertigt Then

            erg = MsgBox(ResourceStrings.LookupString(61209), vbYesNo, ResourceStrings.LookupString(15784))

            If erg = MsgBoxResult.Yes Then
                CType(MdiParent, frmSgpClsStart).Speichern()
            Else
                Exit Sub
            End If

        End If

        ' If the user declines to save, the method exits without setting Effect. Otherwise only
        ' file drops receive DragDropEffects.All.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If
    End Sub

    Private Sub HandleFileDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DragTargetButton.DragDrop
        Dim ficArray As String()

        ficArray = CType(e.Data.GetData(DataFormats.FileDrop), String())

        If ficArray.Length > 0 Then
            For Each dati As String In ficArray
                ' Empty paths are skipped. Each non-empty file is opened with the parent's ObjID,
                ' and the button is refreshed after every file.
                If dati.Length > 0 Then

                    Call DocumentTools.OpenDocumentForm(dati, ResourceStrings.LookupString(61237), CType(MdiParent, frmSgpClsStart).ObjID.ToString)

                    Call RefreshDokumentButton()
                End If
            Next
        End If
    End Sub

    Private Sub RefreshDokumentButton()
        ' getDokBtnText must return at least two entries: element 0 becomes the button caption and
        ' element 1 its tooltip.
        Dim dokBtnText() As String = modShared.getDokBtnText(AppGlobals.FDB, ResourceStrings.LookupString(61237), CType(MdiParent, frmSgpClsStart).ObjID)
        DragTargetButton.Text = dokBtnText(0)
        HelpToolTip.SetToolTip(DragTargetButton, dokBtnText(1))
    End Sub

    ''' <summary>
    ''' Delegate signature for handlers that receive a DatumVerlassen value.
    ''' </summary>
    Public Delegate Sub DatumVerlassenEventHandler(ByVal LeaveInfo As DatumVerlassen)

    Private Class DateRange
        Public Start As DateTime
        Public Ende As DateTime
    End Class

    ''' <summary>
    ''' Pairs a start picker and an end picker with DateTime values, an index and a button, all as
    ''' public fields.
    ''' </summary>
    Public Class DateRow
        Public StartPicker As DateTimePicker
        Public StartValue As DateTime

        Public EndPicker As DateTimePicker
        Public EndValue As DateTime

        Public Index As Integer
        Public ActionButton As Button

    End Class

    Private Class NodeInfo
        Public RowId As Integer
        Public Description As String
        Public Remark As String
        Public IsActive As Boolean
        Public Level As Integer
        Public IsLocked As Boolean
        Public IsSelected As Boolean
    End Class

End Class
