Partial Public Class TreeForm
  Inherits System.Windows.Forms.Form

  Private Sub OnNodeSelected(ByVal e As Object, ByVal g As System.Windows.Forms.TreeViewEventArgs) Handles ClassTree.AfterExpand
    Dim Grpid As Integer
    Dim MasTyp As Integer
    Try
      Dim aufnode As TreeNode = g.Node
      Dim machDab As Boolean = True
      Dim sKennung As String = aufnode.Nodes(0).Name.Substring(0, 4)
      If aufnode.ImageKey = ResourceStrings.LookupString(51177) Then
        KnotenClick(g.Node)
      End If
      Dim MasId As Integer
      Dim bAusblenden As Boolean
      Dim tAu As TreeNode = aufnode.Nodes(0)
      If aufnode.ImageKey <> ResourceStrings.LookupString(31176) Then
        machDab = False
      End If
      Dim dtmp As TreeNode = Nothing
      If aufnode.Tag.ToString.Contains(ResourceStrings.LookupString(11629)) Then dtmp = g.Node.Parent
      If aufnode.Tag.ToString.Contains(ResourceStrings.LookupString(11623)) Then dtmp = aufnode
      ParseNodeTag(Grpid, MasTyp, dtmp)
      If String.Equals(aufnode.Nodes(0).Name.Substring(0, 4), ResourceStrings.LookupString(132117)) Then

        aufnode.Nodes.RemoveAt(0)


        If aufnode.Tag.ToString.Contains(ResourceStrings.LookupString(134058)) Then
          Dim adrgsgp As New lorreVel.DBDaten(AppGlobals.FDB)
          adrgsgp.HoleDaten(ResourceStrings.LookupString(134363) & MasTyp & ResourceStrings.LookupString(134181) & SgpId & ResourceStrings.LookupString(134157), True, False)
          MasId = CInt(adrgsgp.Tabelle.Rows(0).Item(ResourceStrings.LookupString(57365)).ToString)
        Else
          MasId = CInt(Mid(aufnode.Parent.Parent.Tag.ToString, 4))
        End If

        Dim vz As Integer = aufnode.Name.IndexOf(ResourceStrings.LookupString(7952))
        Dim hz As Integer = aufnode.Name.IndexOf(ResourceStrings.LookupString(7964))

        Dim SgpMasId As Integer = CInt(aufnode.Name.Substring(vz + 1, hz - 1))

        If String.Equals(Mid(aufnode.Parent.Tag.ToString, 4, 4), ResourceStrings.LookupString(132966)) Then
          Dim al As New lorreVel.DBDaten(AppGlobals.FDB)
          al.HoleDaten(ResourceStrings.LookupString(134269) & SgpMasId & ResourceStrings.LookupString(134223), True, False)
          For Each adr As DataRow In al.Tabelle.Rows
            dtmp = New TreeNode
            Dim im As New lorreVel.DBDaten(AppGlobals.FDB)
            im.HoleDaten(ResourceStrings.LookupString(134589) & MasId & ResourceStrings.LookupString(134532) & adr(ResourceStrings.LookupString(59192)).ToString, True, False)

            If im.AnzahlZeilen = 0 Then
              dtmp.Tag = ResourceStrings.LookupString(134643)
              dtmp.ImageKey = ResourceStrings.LookupString(51177)
              dtmp.SelectedImageKey = ResourceStrings.LookupString(134654)
            Else
              dtmp.Tag = ResourceStrings.LookupString(11629) & im.Tabelle.Rows(0).Item(ResourceStrings.LookupString(37955)).ToString
              dtmp.ImageKey = ResourceStrings.LookupString(51195)
              dtmp.SelectedImageKey = ResourceStrings.LookupString(51195)
            End If
            dtmp.Name = ResourceStrings.LookupString(7966) & adr(ResourceStrings.LookupString(59192)).ToString & aufnode.Name
            dtmp.Text = adr(ResourceStrings.LookupString(58912)).ToString
            aufnode.Nodes.Add(dtmp)

          Next

        Else


          Dim be As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
          Dim fr As New lorreVel.DBDaten(AppGlobals.FDB)
          Dim fvrb As Boolean = False
          Dim GefVerhaltensBausteine As DataRow() = NodeData.Tabelle.Select(ResourceStrings.LookupString(132555) & SgpMasId.ToString)

          be.HoleDaten(ResourceStrings.LookupString(134626) & SgpMasId.ToString & ResourceStrings.LookupString(134440), True, False)
          For Each vz2 As DataRow In be.Tabelle.Rows

            bAusblenden = False
            fvrb = False
            fr.HoleDaten(ResourceStrings.LookupString(134401) & MasId & ResourceStrings.LookupString(134532) & vz2(ResourceStrings.LookupString(45339)).ToString & ResourceStrings.LookupString(134504) & SgpId & ResourceStrings.LookupString(134468), True, False)
            If Not vz2(ResourceStrings.LookupString(193200)) Is DBNull.Value Then
              If CBool(vz2(ResourceStrings.LookupString(193200))) Then
                If fr.AnzahlZeilen = 0 Then
                  bAusblenden = True
                End If
              End If
            End If

            If Not bAusblenden Then

              dtmp = New TreeNode
              If fr.AnzahlZeilen = 0 Or machDab Then
                dtmp.Tag = ResourceStrings.LookupString(134643)
                dtmp.ImageKey = ResourceStrings.LookupString(51177)

                dtmp.SelectedImageKey = ResourceStrings.LookupString(51177)
              Else
                dtmp.Tag = ResourceStrings.LookupString(11629) & fr.Tabelle.Rows(0).Item(ResourceStrings.LookupString(37955)).ToString
                dtmp.ImageKey = ResourceStrings.LookupString(51195)
                dtmp.SelectedImageKey = ResourceStrings.LookupString(51195)
              End If

              dtmp.Name = ResourceStrings.LookupString(7966) & vz2(ResourceStrings.LookupString(45339)).ToString & aufnode.Name
              dtmp.Text = vz2(ResourceStrings.LookupString(11740)).ToString

              aufnode.Nodes.Add(dtmp)
            End If
          Next

        End If

      Else
        If aufnode.Level < 3 Then
          ProcessNodeTree(aufnode)
        End If
      End If
    Catch ex As Exception
      lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
    End Try
  End Sub

  Private Sub OnTreeMouseDown(ByVal e As Object, ByVal g As System.Windows.Forms.MouseEventArgs) Handles ClassTree.MouseDown
    Try
      Dim info As TreeViewHitTestInfo = ClassTree.HitTest(g.Location)
      If Not info.Node Is Nothing Then
        ClassTree.SelectedNode = info.Node
        prSiGeCheck = IsClickOnNodeIcon(ClassTree.SelectedNode)

        KnotenClick(ClassTree.SelectedNode)
        If String.Equals(ClassTree.SelectedNode.Tag.ToString.Substring(0, 3), ResourceStrings.LookupString(37564)) Then

          If EditKnotenTag Is ClassTree.SelectedNode.Name Then
            ClassTree.LabelEdit = True
            _allowDuplicate = False

          Else
            ClassTree.LabelEdit = False

          End If
          EditKnotenTag = ClassTree.SelectedNode.Name
        Else
          EditKnotenTag = ClassTree.SelectedNode.Name
          ClassTree.LabelEdit = False

        End If

      End If
    Catch ex As Exception
      lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
    End Try
  End Sub

  Private Sub OnSearchClick(ByVal e As Object, ByVal g As System.Windows.Forms.MouseEventArgs) Handles ClassTree.MouseUp
    If ClassTree.SelectedNode Is Nothing Then Exit Sub
    Dim aufSuche As Boolean = ClassTree.SelectedNode.Name = ResourceStrings.LookupString(133664)


    If aufSuche Then

      Dim ktf As Boolean = aufSuche

      DeleteButton.Enabled = False

      ClearDateRows()

      ContentPanel.Enabled = False
      Dim sTxt As String = ResourceStrings.LookupString(193209)

      If _searchForm Is Nothing Then
        _searchForm = New frmSgpClsGefMasSuche
        _searchForm._sgpId = SgpId
        _searchForm._treeForm = Me
        'Aber erst mal die Tabelle erzeugen
        _searchForm.updateTableAndInit()

        _searchForm.BringToFront()
        _searchForm.Show(Owner)
      Else
        If Not _searchForm.Visible Then _searchForm.Visible = True
        _searchForm.updateTable()
        _searchForm.Activate()
        _searchForm.BringToFront()
      End If
      If _viewMode < 2 Then
        _searchForm._permissionLevel = 0
        If Not _searchForm.Text.Contains(sTxt) Then _searchForm.Text = _searchForm.Text & sTxt
      Else
        _searchForm._permissionLevel = _viewMode
        If _searchForm.Text.Contains(sTxt) Then _searchForm.Text = _searchForm.Text.Substring(0, _searchForm.Text.Length - sTxt.Length)
      End If


    End If
  End Sub

  Private Sub ProcessNodeAction(e As TreeNode, ByRef GefaehrdungBlock As Boolean)
    Try
      Dim iZaehl As Integer = 0
      Dim liWeiter As Boolean = False
      Dim bAbbruch As Boolean = _viewMode < 2
      If bAbbruch Then Exit Sub
      GefaehrdungBlock = False


      Dim tmp As Integer = Integer.Parse(Mid(e.Tag.ToString, 4))
      If String.Equals(e.ImageKey, ResourceStrings.LookupString(51195)) Then

        If e.Text.StartsWith(ResourceStrings.LookupString(193168)) Then liWeiter = True
        If liWeiter Then
          Dim txtMsg As String = ResourceStrings.LookupString(193176)
          If MsgBox(txtMsg, vbOKCancel, ResourceStrings.LookupString(193059)) = vbCancel Then Exit Sub
        End If
        Dim vtIn As TreeNode = e.Parent

        Dim GfhgBlock As Boolean = False
        For Each Knt As TreeNode In vtIn.Nodes
          If Knt.ImageKey = ResourceStrings.LookupString(51195) Then
            iZaehl += 1
          End If
        Next

        If vtIn.Tag.ToString.Contains(ResourceStrings.LookupString(134058)) Then GfhgBlock = True
        If iZaehl < 2 And Not GfhgBlock Then
          ClassTree.SelectedNode = e.Parent
          ActivateTreeNode(ClassTree.SelectedNode)
        Else

          DeleteEntryNode(e, True)
        End If

      Else
        UpdateParentMarking(e, GefaehrdungBlock)
      End If

      CType(MdiParent, frmSgpClsStart).bGanzanders = True
    Catch ex As Exception
      lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

    End Try

  End Sub

  Private Sub ApplyNodeAssignment(Cursor As TreeNode, MassnahmeOnly As Boolean, Optional SiGeId As Integer = 0, Optional SiGeName As String = "0")
    Dim iasp As Integer
    Dim iebn As Integer
    Try
      Dim tmpTNode As TreeNode
      Dim sda As New lorreVel.DBDaten(AppGlobals.FDB)
      Dim Masname As String = ResourceStrings.LookupString(29313)
      Dim iMastId As Integer = 0
      Dim bAbbruch As Boolean = Not (MsgBox(ResourceStrings.LookupString(193050), vbYesNo, ResourceStrings.LookupString(193443)) = vbYes)
      If bAbbruch Then Exit Sub

      Dim pdwn As TreeNode = Cursor.Parent
      Dim iMasterCursor As Integer = ParseNodeIndex(Cursor)

      ParseNodeTag(iebn, iasp, Cursor)

      Dim op As String = ResourceStrings.LookupString(193437) & iebn.ToString

      If SiGeName <> ResourceStrings.LookupString(29313) Then
        op &= ResourceStrings.LookupString(193508) & SiGeName
      End If

      sda.HoleDaten(ResourceStrings.LookupString(134363) & iebn, True, False)

      If sda.AnzahlZeilen = 1 Then
        iMastId = CInt(sda.Tabelle.Rows(0).Item(ResourceStrings.LookupString(57365)))
        Masname = sda.Tabelle.Rows(0).Item(ResourceStrings.LookupString(36576)).ToString
      End If
      sda.HoleDaten(op, True, False)

      Dim rMachNix As Boolean = True

      If sda.AnzahlZeilen = 0 Or Cursor.Tag.ToString.Contains(ResourceStrings.LookupString(134058)) Then
        If MassnahmeOnly Then
          If MsgBox(ResourceStrings.LookupString(193489), vbYesNo, ResourceStrings.LookupString(15481)) = vbNo Then Exit Sub
        End If
        DeleteNodeRecord(Cursor)
      Else
        rMachNix = CreateOrSelectEntry(Cursor, MassnahmeOnly, iMasterCursor, SiGeId, SiGeName, False)
      End If
      If rMachNix = True Then
        For Each tmpTNode In Cursor.Nodes
          tmpTNode.Tag = ResourceStrings.LookupString(134643)
          tmpTNode.ImageKey = ResourceStrings.LookupString(51177)
          tmpTNode.SelectedImageKey = ResourceStrings.LookupString(51177)
        Next
        Cursor.ImageKey = ResourceStrings.LookupString(31176)
        Cursor.SelectedImageKey = ResourceStrings.LookupString(31211)
        If clsSigePlanTools.Hakensetzen(iMastId, ResourceStrings.LookupString(36576), CInt(Masname), SgpId, 0) Then
          pdwn.ImageKey = ResourceStrings.LookupString(30797)
          pdwn.SelectedImageKey = ResourceStrings.LookupString(138560)
        Else
          pdwn.ImageKey = ResourceStrings.LookupString(30810)
          pdwn.SelectedImageKey = ResourceStrings.LookupString(138576)
        End If
        pdwn = pdwn.Parent
        If clsSigePlanTools.Hakensetzen(iMastId, ResourceStrings.LookupString(44659), iMastId, SgpId, 0) Then
          pdwn.ImageKey = ResourceStrings.LookupString(31113)
          pdwn.SelectedImageKey = ResourceStrings.LookupString(31147)
        Else
          pdwn.ImageKey = ResourceStrings.LookupString(31110)
          pdwn.SelectedImageKey = ResourceStrings.LookupString(31163)
        End If

      End If

      ApplyNodeSelection(False, Cursor, True)

      UpdateGroupBox(False)
    Catch ex As Exception
      lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
    End Try

  End Sub

  Private Function CreateOrSelectEntry(Cursor As TreeNode, bGefMasVerkn As Boolean, iMasterCursor As Integer, SiGeId As Integer, SiGeName As String, Optional bNeu As Boolean = False) As Boolean
    Dim rc As Boolean = True
    Dim iEbnId As Integer
    Dim iAspId As Integer
    Try
      Dim vonDB As New lorreVel.DBDaten(AppGlobals.FDB)
      Dim liPdwn As Integer

      ParseNodeTag(iEbnId, iAspId, Cursor)

      Dim bStop As Boolean = False
      If SiGeId > 0 Or SiGeName <> ResourceStrings.LookupString(29313) Then
        bStop = False
      Else
        If Not bGefMasVerkn Then
          Dim TxtAuswahl As New lorreVel.frmAuswahl
          With TxtAuswahl
            .Text = ResourceStrings.LookupString(193373)
            .lblAuswahl.Text = ResourceStrings.LookupString(192660)
            .btn1.Text = ResourceStrings.LookupString(192604)
            .btn2.Text = ResourceStrings.LookupString(192576)
            .strTool1 = ResourceStrings.LookupString(192958)
            .strTool2 = ResourceStrings.LookupString(192817)
            .strTool3 = ResourceStrings.LookupString(8446)
            .strHelp = Name

            .btn1.Image = My.Resources.muster_auswahl_verhalten.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            .btn2.Image = My.Resources.muster_auswahl_gefaehrdung_72x.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            .btn3.Image = My.Resources.muster_end.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            .ShowDialog()
          End With
          If TxtAuswahl.iAuswahl = 2 Or TxtAuswahl.iAuswahl = 3 Then Return False
          If TxtAuswahl.iAuswahl = 0 Then bStop = False
          If TxtAuswahl.iAuswahl = 1 Then bStop = True
        Else
          Dim GefMasAuswBox As New lorreVel.frmAuswahl
          With GefMasAuswBox
            .Text = ResourceStrings.LookupString(193373)
            .lblAuswahl.Text = ResourceStrings.LookupString(192887)
            .btn1.Text = ResourceStrings.LookupString(192604)
            .btn2.Text = ResourceStrings.LookupString(192576)
            .strTool1 = ResourceStrings.LookupString(192958)
            .strTool2 = ResourceStrings.LookupString(192817)
            .strTool3 = ResourceStrings.LookupString(8446)
            .strHelp = Name

            .btn1.Image = My.Resources.muster_auswahl_verhalten.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            .btn2.Image = My.Resources.muster_auswahl_gefaehrdung_72x.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            .btn3.Image = My.Resources.muster_end.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)

            .ShowDialog()
          End With

          If GefMasAuswBox.iAuswahl = 2 Or GefMasAuswBox.iAuswahl = 3 Then Return False
          If GefMasAuswBox.iAuswahl = 0 Then
            bStop = False
          End If
          If GefMasAuswBox.iAuswahl = 1 Then bStop = True
        End If
      End If

      If bStop Then

        If SiGeId < 1 Then
          ExpandAllMarked()
          ClassTree.Update()
          ClassTree.Refresh()
        End If

        liPdwn = ParseNodeIndex(Cursor)

        RefreshNodeImages(iAspId)
        If SiGeId < 1 Then CollapseUnmarkedNodes(ClassTree.SelectedNode)
        DeleteNodeRecord(Cursor)

      Else

        Dim cData As New lorreVel.DBDaten(AppGlobals.FDB)
        Dim eData As New lorreVel.DBDaten(AppGlobals.FDB)

        vonDB.HoleDaten(ResourceStrings.LookupString(134363) & iAspId, True, False)
        Dim BaustId As String = vonDB.Tabelle.Rows(0).Item(ResourceStrings.LookupString(36576)).ToString
        Dim Masname As String = vonDB.Tabelle.Rows(0).Item(ResourceStrings.LookupString(57365)).ToString
        Dim Katalog As String = vonDB.Tabelle.Rows(0).Item(ResourceStrings.LookupString(57541)).ToString
        Dim Projekt As String = vonDB.Tabelle.Rows(0).Item(ResourceStrings.LookupString(57568)).ToString
        Dim Orth As String = vonDB.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40922)).ToString

        Dim adrfr As String
        adrfr = ResourceStrings.LookupString(132243) & iMasterCursor & ResourceStrings.LookupString(194292) & iAspId & ResourceStrings.LookupString(194275) & SgpId
        If SiGeName <> ResourceStrings.LookupString(29313) Then
          adrfr = adrfr & ResourceStrings.LookupString(193508) & SiGeName
        End If

        adrfr &= ResourceStrings.LookupString(194271)
        cData.HoleDaten(adrfr, True, False)
        If cData.AnzahlZeilen > 0 Then
          If SiGeId < 1 Then
            ExpandAllMarked()
            ClassTree.Update()
            ClassTree.Refresh()
          End If

          Dim cVarCh As Integer = cData.Tabelle.Columns.Count - 1

          For aText As Integer = 8 To cVarCh
            cData.Tabelle.Rows(0).Item(aText) = vonDB.Tabelle.Rows(0).Item(aText)
          Next
          Dim Id As String = cData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(60524)).ToString
          cData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40940)) = DBNull.Value
          cData.Speichern("", Nothing)
          Dim ads As DataRow = cData.Tabelle.Rows(0)
          cData.pfcSqlCmd(ResourceStrings.LookupString(194254) & Id.ToString & ResourceStrings.LookupString(194094) & iAspId, False)
          cData.pfcSqlCmd(ResourceStrings.LookupString(194075) & Id & ResourceStrings.LookupString(194169) & iAspId, False)
          cData.pfcSqlCmd(ResourceStrings.LookupString(194153) & Id & ResourceStrings.LookupString(194169) & iAspId, False)
          cData.pfcSqlCmd(ResourceStrings.LookupString(194123) & Id & ResourceStrings.LookupString(194169) & iAspId, False)

          adrfr = ResourceStrings.LookupString(194476)
          adrfr = adrfr & ResourceStrings.LookupString(194446) & BaustId
          adrfr = adrfr & ResourceStrings.LookupString(194558) & Masname
          adrfr = adrfr & ResourceStrings.LookupString(194541) & Projekt
          adrfr = adrfr & ResourceStrings.LookupString(194527) & Katalog
          adrfr = adrfr & ResourceStrings.LookupString(194497) & Orth

          eData.HoleDaten(adrfr, True, False)
          For Each ModifyRow As DataRow In eData.Tabelle.Rows
            ModifyRow.Item(ResourceStrings.LookupString(132426)) = cData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(36576))
            ModifyRow.Item(ResourceStrings.LookupString(57365)) = cData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(57365))
            ModifyRow.Item(ResourceStrings.LookupString(57568)) = cData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(57568))
            ModifyRow.Item(ResourceStrings.LookupString(57541)) = cData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(57541))
          Next

          eData.Speichern("", Nothing)
          eData.pfcSqlCmd(ResourceStrings.LookupString(194355) & iAspId.ToString, False)

          LoadNodesForGroup(CInt(cData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(194335)).ToString))

          Dim suche As String
          suche = ResourceStrings.LookupString(7952) & ads(ResourceStrings.LookupString(40922)).ToString & ResourceStrings.LookupString(7964) & ads(ResourceStrings.LookupString(57541)).ToString & ResourceStrings.LookupString(7962) & ads(ResourceStrings.LookupString(57568)).ToString

          Dim vatKnt As TreeNode = FindVisibleNodeByName(True, suche)
          If vatKnt Is Nothing Then
            vatKnt = FindVisibleNodeByName(False, suche)
          End If

          If Not vatKnt Is Nothing Then
            ClassTree.Select()
            ClassTree.SelectedNode = vatKnt
          End If

          Dim cNodeVorher As TreeNode = ClassTree.SelectedNode.Parent.Parent
          If SiGeId < 1 Then CollapseUnmarkedNodes(ClassTree.SelectedNode)
          cNodeVorher.Expand()
          ClassTree.Select()
          ClassTree.SelectedNode = vatKnt

        End If

      End If

    Catch ex As Exception
      lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
      rc = False
    End Try
    Return rc
  End Function

  Private Sub DeleteNodeRecord(Cursor As TreeNode)
    Dim iAsp As Integer
    Dim iGrp As Integer
    Try
      Dim sAd As New lorreVel.DBDaten(AppGlobals.FDB)
      Dim cNode As TreeNode = Cursor
      ParseNodeTag(iGrp, iAsp, cNode)
      Dim bGeladen As Boolean = sAd.HoleDaten(ResourceStrings.LookupString(134363) & iGrp, True, False)
      Dim bVorhanden As Boolean = sAd.AnzahlZeilen > 0
      If bVorhanden Then
        Dim BaustId As String = sAd.Tabelle.Rows(0).Item(ResourceStrings.LookupString(36576)).ToString
        Dim Masname As String = sAd.Tabelle.Rows(0).Item(ResourceStrings.LookupString(57365)).ToString
        Dim Projekt As String = sAd.Tabelle.Rows(0).Item(ResourceStrings.LookupString(57568)).ToString
        Dim Katalog As String = sAd.Tabelle.Rows(0).Item(ResourceStrings.LookupString(57541)).ToString
        Dim Orth As String = sAd.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40922)).ToString
        Dim sSql As String = ResourceStrings.LookupString(194329) & BaustId
        sSql = sSql & ResourceStrings.LookupString(194558) & Masname
        sSql = sSql & ResourceStrings.LookupString(194541) & Projekt
        sSql = sSql & ResourceStrings.LookupString(194527) & Katalog
        sSql = sSql & ResourceStrings.LookupString(194497) & Orth
        sAd.pfcSqlCmd(sSql, False)
      End If

      CType(MdiParent, frmSgpClsStart).bGanzanders = True
    Catch ex As Exception
      lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
    End Try
  End Sub

  Private Sub RemoveNode(e As TreeNode, Optional ByVal g As String = "0")
    Try
      Dim bAbbruch As Boolean = Not (MsgBox(ResourceStrings.LookupString(194415), vbYesNo, ResourceStrings.LookupString(193760)) = vbYes)
      If bAbbruch Then Exit Sub

      Dim bHatKinder As Boolean = e.Nodes.Count > 0
      If bHatKinder Then

        Dim fsv As Integer = e.Name.ToString.IndexOf(ResourceStrings.LookupString(7962))
        Dim s As String = e.Name.ToString.Substring(1, fsv - 1)

        If g = ResourceStrings.LookupString(29313) Then
          ExpandAllMarked()
          ClassTree.Update()
          ClassTree.Refresh()
        End If
        For Each adr As TreeNode In e.Nodes
          If adr.ImageKey = ResourceStrings.LookupString(31036) Then

            ApplyNodeAssignment(adr, False, CInt(s), g)
          End If
        Next
        If g = ResourceStrings.LookupString(29313) Then CollapseUnmarkedNodes(ClassTree.SelectedNode)

        Dim cur As TreeNode = e.Parent
        If g = ResourceStrings.LookupString(29313) Then
          g = cur.Tag.ToString.Substring(3, cur.Tag.ToString.Length - 3)
        End If
        ' Löschen der Baumdaten
        cur.Nodes.Remove(e)

        ClassTree.SelectedNode = cur

        Dim y As New lorreVel.DBDaten(AppGlobals.FDB)
        y.pfcSqlCmd(ResourceStrings.LookupString(193744) & g & ResourceStrings.LookupString(194527) & s, False)


      End If

    Catch ex As Exception
      lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
    End Try

  End Sub

End Class
