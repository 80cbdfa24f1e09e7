' Builds and edits a four-level tree in _structureTreeView whose nodes mirror database rows, each
' node's kind being the first character of its name. BuildTreeBranch copies a source entry into
' FDB, adds a node for the new row and runs follow-up commands for rows linked to the new key.
' AddNewAlternativeNode and AddNewSubNode each insert a placeholder row one level down and select
' its node, and SaveNodeEdit writes an edited node text back to the table for that node's kind.
' BuildTreeBranch and both insert methods stop unless AccessLevel is at least 2, and every
' Speichern here is followed by setting bGanzAnders. Ids are parsed back out of node names, so
' names must keep the kind key, id and parent-key layout that the parsing expects.
' HighlightStepLabel marks the step label that belongs to a kind key.
Partial Public Class frmSiGeAlternativTeil1
   Inherits Form


   ''' <summary>
   ''' Copies the entry chosen by t and s into FDB as a new row linked to a, and adds a node for it
   ''' under n. It then runs commands for the rows linked to the new key kn. It returns the new
   ''' node, or n when no node was built. It returns Nothing when AccessLevel is below 2 or when an
   ''' exception is reported.
   ''' </summary>
   Private Function BuildTreeBranch(ByRef n As TreeNode, t As String, a As Integer,
                       s As Integer) As TreeNode
      Dim nn As TreeNode = Nothing
      Try
         ' o reads over SecondaryConnection, and the other readers use FDB. o2's connection type
         ' decides which command text form is used, and o3 only executes the commands.
         Dim o As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
         Dim o2, o3 As New lorreVel.DBDaten(AppGlobals.FDB)
         Dim z1, z2 As DataRow
         Dim kn As Integer

         ' Exit Function runs before BuildTreeBranch is assigned, so at this level callers get
         ' Nothing, not n.
         If AccessLevel < 2 Then Exit Function
         Dim o1 As New lorreVel.DBDaten(AppGlobals.FDB)

            'Wenn Gefährdung dann hier, alle Schutzmaßnahmen und Rechtsgrundlagen zum Haupteintrag suchen

            Select Case t
                ' Every row the query returns for s gets its own copied row and node. With zero
                ' rows nothing is inserted and n is returned. With several rows, nn ends up as the
                ' node of the last one.
                Case ResourceStrings.LookupString(409245)
                o.HoleDaten(ResourceStrings.LookupString(408687) & s, True, False)
                For Each z1 In o.Tabelle.Rows

                   ' The insert table is reloaded on every pass, so each copied row is added to a
                   ' fresh load and saved on its own before the next row is handled.
                   o1.HoleDaten(ResourceStrings.LookupString(91745), True, False)
                   z2 = o1.Tabelle.NewRow
                   z2.Item(ResourceStrings.LookupString(36908)) = a
                   z2.Item(ResourceStrings.LookupString(92085)) = z1.Item(ResourceStrings.LookupString(9759))
                   z2.Item(ResourceStrings.LookupString(92091)) = z1.Item(ResourceStrings.LookupString(57551))
                   z2.Item(ResourceStrings.LookupString(57541)) = z1.Item(ResourceStrings.LookupString(57541))
                   o1.Tabelle.Rows.Add(z2)
                   o1.Speichern("", Nothing)
                   bGanzAnders = True

                   ' kn is read only after Speichern, so it is the key held by the saved table. It
                   ' becomes the node id and the filter for the linked-row queries and commands
                   ' below.
                   kn = CInt(o1.Tabelle.Rows(0).Item(ResourceStrings.LookupString(92148)).ToString)
                   ' The label joins the copied columns 92085 and 92091 with separator 46737, and
                   ' the node becomes a child of n.
                   nn = AddTreeNode(ResourceStrings.LookupString(108897), z2.Item(ResourceStrings.LookupString(92085)).ToString & ResourceStrings.LookupString(46737) & z2.Item(ResourceStrings.LookupString(92091)).ToString, kn, n, BaumBezug.Kind)

                   ' Each command has two text forms. When FDB's DBType, upper-cased, equals key
                   ' 33196, the secondary source is named by server name plus the application's
                   ' major version. Otherwise it is named by the secondary connection's
                   ' DataSource. The same pattern repeats for every command in the first two
                   ' branches.
                   If o2.Verbindung.DBType.ToUpper = ResourceStrings.LookupString(33196) Then
                       o3.pfcSqlCmd(ResourceStrings.LookupString(408872) & kn & ResourceStrings.LookupString(408914) & o.Verbindung.Servername & ResourceStrings.LookupString(185656) & My.Application.Info.Version.Major & ResourceStrings.LookupString(83655) & z2.Item(ResourceStrings.LookupString(40747)).ToString & ResourceStrings.LookupString(87577), False)
                   Else
                       o3.pfcSqlCmd(ResourceStrings.LookupString(408872) & kn & ResourceStrings.LookupString(402105) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(82240) & z2.Item(ResourceStrings.LookupString(40747)).ToString & ResourceStrings.LookupString(87577), False)
                   End If

                        ' This query runs after the command above has executed for kn, so it sees
                        ' that command's effects. Each returned row gets one command built from
                        ' columns 92025 and 57578.
                        Dim o6 As New lorreVel.DBDaten(AppGlobals.FDB)
                        o6.HoleDaten(ResourceStrings.LookupString(402172) & kn, True, False)
                        For Each z41 As DataRow In o6.Tabelle.Rows
                            If o2.Verbindung.DBType.ToUpper = ResourceStrings.LookupString(33196) Then
                                o3.pfcSqlCmd(ResourceStrings.LookupString(402123) & z41.Item(ResourceStrings.LookupString(92025)).ToString() & ResourceStrings.LookupString(402039) & o.Verbindung.Servername & ResourceStrings.LookupString(185656) & My.Application.Info.Version.Major & ResourceStrings.LookupString(402012) & z41.Item(ResourceStrings.LookupString(57578)).ToString & ResourceStrings.LookupString(411133), False)
                            Else
                                o3.pfcSqlCmd(ResourceStrings.LookupString(402123) & z41.Item(ResourceStrings.LookupString(92025)).ToString() & ResourceStrings.LookupString(402343) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(83571) & z41.Item(ResourceStrings.LookupString(57578)).ToString & ResourceStrings.LookupString(411133), False)
                            End If
                        Next

                   ' For each row linked to kn, three commands keyed by column 91357 are issued:
                   ' the first two use 37965 and the third uses 57578. Unlike the other branches,
                   ' this one adds no child nodes.
                   o2.HoleDaten(ResourceStrings.LookupString(402428) & kn, True, False)
                   For Each z As DataRow In o2.Tabelle.Rows
                      If o2.Verbindung.DBType.ToUpper = ResourceStrings.LookupString(33196) Then
                            o3.pfcSqlCmd(ResourceStrings.LookupString(91147) & z.Item(ResourceStrings.LookupString(91357)).ToString & ResourceStrings.LookupString(402248) & o.Verbindung.Servername & ResourceStrings.LookupString(185656) & My.Application.Info.Version.Major & ResourceStrings.LookupString(401577) & z.Item(ResourceStrings.LookupString(37965)).ToString, False)
                            o3.pfcSqlCmd(ResourceStrings.LookupString(91535) & z.Item(ResourceStrings.LookupString(91357)).ToString & ResourceStrings.LookupString(401653) & o.Verbindung.Servername & ResourceStrings.LookupString(185656) & My.Application.Info.Version.Major & ResourceStrings.LookupString(401620) & z.Item(ResourceStrings.LookupString(37965)).ToString, False)
                            o3.pfcSqlCmd(ResourceStrings.LookupString(91265) & z.Item(ResourceStrings.LookupString(91357)).ToString & ResourceStrings.LookupString(401471) & o.Verbindung.Servername & ResourceStrings.LookupString(185656) & My.Application.Info.Version.Major & ResourceStrings.LookupString(173007) & z.Item(ResourceStrings.LookupString(57578)).ToString, False)
                        Else
                            o3.pfcSqlCmd(ResourceStrings.LookupString(91147) & z.Item(ResourceStrings.LookupString(91357)).ToString & ResourceStrings.LookupString(401437) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(401505) & z.Item(ResourceStrings.LookupString(37965)).ToString, False)
                            o3.pfcSqlCmd(ResourceStrings.LookupString(91535) & z.Item(ResourceStrings.LookupString(91357)).ToString & ResourceStrings.LookupString(401501) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(401505) & z.Item(ResourceStrings.LookupString(37965)).ToString, False)
                            o3.pfcSqlCmd(ResourceStrings.LookupString(91265) & z.Item(ResourceStrings.LookupString(91357)).ToString & ResourceStrings.LookupString(401839) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(83571) & z.Item(ResourceStrings.LookupString(57578)).ToString, False)
                         End If
                   Next
                Next
             ' s below 100000 reads its source row over SecondaryConnection, while s of 100000 or
             ' more reads from FDB with a different query and column set. For example, s = 99999
             ' takes the first path and s = 100000 the second.
             Case ResourceStrings.LookupString(46895)
                If s < 100000 Then
                   o.HoleDaten(ResourceStrings.LookupString(401904) & s, True, False)
                   o1.HoleDaten(ResourceStrings.LookupString(91745), True, False)
                   z2 = o1.Tabelle.NewRow
                   ' Only the first returned row is copied. An empty result throws here, the
                   ' exception goes to jvErr, and the function returns Nothing.
                   z1 = o.Tabelle.Rows(0)
                   z2.Item(ResourceStrings.LookupString(36908)) = a
                   z2.Item(ResourceStrings.LookupString(92085)) = z1.Item(ResourceStrings.LookupString(9759))
                   z2.Item(ResourceStrings.LookupString(92091)) = z1.Item(ResourceStrings.LookupString(57551))
                   z2.Item(ResourceStrings.LookupString(57541)) = z1.Item(ResourceStrings.LookupString(57541))
                   o1.Tabelle.Rows.Add(z2)
                   o1.Speichern("", Nothing)
                   bGanzAnders = True
                   ' As above, row 0 is the new row only if the preceding query returned nothing.
                   kn = CInt(o1.Tabelle.Rows(0).Item(ResourceStrings.LookupString(92148)).ToString())
                    nn = AddTreeNode(ResourceStrings.LookupString(108897), z2.Item(ResourceStrings.LookupString(92085)).ToString & ResourceStrings.LookupString(46737) & z2.Item(ResourceStrings.LookupString(92091)).ToString, kn, n, BaumBezug.Kind)
                    If o2.Verbindung.DBType.ToUpper = ResourceStrings.LookupString(33196) Then
                        ' Unlike the first branch, the command embeds s itself rather than a
                        ' column of the new row.
                        o3.pfcSqlCmd(ResourceStrings.LookupString(408872) & kn & ResourceStrings.LookupString(401881) & o.Verbindung.Servername & ResourceStrings.LookupString(185656) & My.Application.Info.Version.Major & ResourceStrings.LookupString(83655) & s & ResourceStrings.LookupString(87577), False)
                    Else
                        o3.pfcSqlCmd(ResourceStrings.LookupString(408872) & kn & ResourceStrings.LookupString(402105) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(82240) & s & ResourceStrings.LookupString(87577), False)
                    End If

                    ' Each linked row gets a command and also a child node of kind 108911 under
                    ' nn. The node's id is column 92025 parsed by CInt, so a non-numeric value
                    ' throws and stops the rest of the branch.
                    Dim o4 As New lorreVel.DBDaten(AppGlobals.FDB)
                    o4.HoleDaten(ResourceStrings.LookupString(401711) & kn, True, False)
                    For Each z4 As DataRow In o4.Tabelle.Rows
                        If o2.Verbindung.DBType.ToUpper = ResourceStrings.LookupString(33196) Then
                            o3.pfcSqlCmd(ResourceStrings.LookupString(402123) & z4.Item(ResourceStrings.LookupString(92025)).ToString() & ResourceStrings.LookupString(401790) & My.Application.Info.Version.Major & ResourceStrings.LookupString(402012) & z4.Item(ResourceStrings.LookupString(57578)).ToString & ResourceStrings.LookupString(411133), False)
                        Else
                            o3.pfcSqlCmd(ResourceStrings.LookupString(402123) & z4.Item(ResourceStrings.LookupString(92025)).ToString() & ResourceStrings.LookupString(402343) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(83571) & z4.Item(ResourceStrings.LookupString(57578)).ToString & ResourceStrings.LookupString(411133), False)
                        End If
                        AddTreeNode(ResourceStrings.LookupString(108911), z4.Item(ResourceStrings.LookupString(91939)).ToString, CInt(z4.Item(ResourceStrings.LookupString(92025)).ToString), nn, BaumBezug.Kind)
                    Next

                   ' The same three-command sequence as in the first branch, run again for this
                   ' new row's kn.
                   o2.HoleDaten(ResourceStrings.LookupString(402428) & kn, True, False)
                   For Each z As DataRow In o2.Tabelle.Rows
                      If o2.Verbindung.DBType.ToUpper = ResourceStrings.LookupString(33196) Then
                            o3.pfcSqlCmd(ResourceStrings.LookupString(91147) & z.Item(ResourceStrings.LookupString(91357)).ToString & ResourceStrings.LookupString(402248) & o.Verbindung.Servername & ResourceStrings.LookupString(185656) & My.Application.Info.Version.Major & ResourceStrings.LookupString(401742) & z.Item(ResourceStrings.LookupString(37965)).ToString, False)
                            o3.pfcSqlCmd(ResourceStrings.LookupString(91535) & z.Item(ResourceStrings.LookupString(91357)).ToString & ResourceStrings.LookupString(403113) & o.Verbindung.Servername & ResourceStrings.LookupString(185656) & My.Application.Info.Version.Major & ResourceStrings.LookupString(401620) & z.Item(ResourceStrings.LookupString(37965)).ToString, False)
                            o3.pfcSqlCmd(ResourceStrings.LookupString(91265) & z.Item(ResourceStrings.LookupString(91357)).ToString & ResourceStrings.LookupString(401471) & o.Verbindung.Servername & ResourceStrings.LookupString(185656) & My.Application.Info.Version.Major & ResourceStrings.LookupString(173007) & z.Item(ResourceStrings.LookupString(57578)).ToString, False)
                        Else
                            o3.pfcSqlCmd(ResourceStrings.LookupString(91147) & z.Item(ResourceStrings.LookupString(91357)).ToString & ResourceStrings.LookupString(401437) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(401505) & z.Item(ResourceStrings.LookupString(37965)).ToString, False)
                            o3.pfcSqlCmd(ResourceStrings.LookupString(91535) & z.Item(ResourceStrings.LookupString(91357)).ToString & ResourceStrings.LookupString(401501) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(401505) & z.Item(ResourceStrings.LookupString(37965)).ToString, False)
                            o3.pfcSqlCmd(ResourceStrings.LookupString(91265) & z.Item(ResourceStrings.LookupString(91357)).ToString & ResourceStrings.LookupString(401839) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(83571) & z.Item(ResourceStrings.LookupString(57578)).ToString, False)
                         End If
                   Next

                Else
                   ' For s of 100000 or more, the source row comes from FDB. Columns 57376, 58310
                   ' and 47103 fill the new row instead of the 9759, 57551 and 57541 set used
                   ' above.
                   Dim oSi As New lorreVel.DBDaten(AppGlobals.FDB)
                   oSi.HoleDaten(ResourceStrings.LookupString(95948) & s, True, False)

                   Dim oT1 As New lorreVel.DBDaten(AppGlobals.FDB)
                   oT1.HoleDaten(ResourceStrings.LookupString(91745), True, False)
                   Dim oR7 = oT1.Tabelle.NewRow
                   oR7.Item(ResourceStrings.LookupString(36908)) = a
                   ' Rows(0) is read without a count check, so a missing source row for s throws,
                   ' and the function returns Nothing after jvErr.
                   oR7.Item(ResourceStrings.LookupString(92085)) = oSi.Tabelle.Rows(0).Item(ResourceStrings.LookupString(57376))
                   oR7.Item(ResourceStrings.LookupString(92091)) = oSi.Tabelle.Rows(0).Item(ResourceStrings.LookupString(58310))
                   oR7.Item(ResourceStrings.LookupString(40747)) = oSi.Tabelle.Rows(0).Item(ResourceStrings.LookupString(47103))

                   oT1.Tabelle.Rows.Add(oR7)
                   oT1.Speichern("", Nothing)
                   bGanzAnders = True

                   kn = CInt(oT1.Tabelle.Rows(0).Item(ResourceStrings.LookupString(92148)).ToString)
                   nn = AddTreeNode(ResourceStrings.LookupString(108897), oR7.Item(ResourceStrings.LookupString(92085)).ToString & ResourceStrings.LookupString(46737) & oR7.Item(ResourceStrings.LookupString(92091)).ToString, kn, n, BaumBezug.Kind)
                   ' In this path every command has a single text form with no DBType check, and
                   ' the source and target readers both use FDB.
                   o3.pfcSqlCmd(ResourceStrings.LookupString(408872) & kn & ResourceStrings.LookupString(403080) & s & ResourceStrings.LookupString(182567), False)

                   Dim oSi1 As New lorreVel.DBDaten(AppGlobals.FDB)
                   oSi1.HoleDaten(ResourceStrings.LookupString(401711) & kn.ToString, True, False)
                   ' [iS] is bracketed to use it as an identifier. As in the branch above, each
                   ' linked row gets one command and one child node under nn.
                   For Each [iS] As DataRow In oSi1.Tabelle.Rows
                      o3.pfcSqlCmd(ResourceStrings.LookupString(402123) & [iS].Item(ResourceStrings.LookupString(92025)).ToString() & ResourceStrings.LookupString(403002) & [iS].Item(ResourceStrings.LookupString(57578)).ToString & ResourceStrings.LookupString(182630), False)
                      AddTreeNode(ResourceStrings.LookupString(108911), [iS].Item(ResourceStrings.LookupString(91939)).ToString, CInt([iS].Item(ResourceStrings.LookupString(92025)).ToString), nn, BaumBezug.Kind)
                   Next

                   o2.HoleDaten(ResourceStrings.LookupString(402428) & kn, True, False)
                   For Each z As DataRow In o2.Tabelle.Rows
                      o3.pfcSqlCmd(ResourceStrings.LookupString(91147) & z.Item(ResourceStrings.LookupString(91357)).ToString & ResourceStrings.LookupString(403042) & z.Item(ResourceStrings.LookupString(37965)).ToString, False)
                      o3.pfcSqlCmd(ResourceStrings.LookupString(91535) & z.Item(ResourceStrings.LookupString(91357)).ToString & ResourceStrings.LookupString(403384) & z.Item(ResourceStrings.LookupString(37965)).ToString, False)
                      o3.pfcSqlCmd(ResourceStrings.LookupString(91265) & z.Item(ResourceStrings.LookupString(91357)).ToString & ResourceStrings.LookupString(403441) & z.Item(ResourceStrings.LookupString(57578)).ToString, False)
                    Next


                End If

             ' Any other t leaves nn as Nothing, so n is returned unchanged and nothing is
             ' written.
             Case Else
             End Select

             ' Returning n when nothing was built lets callers keep attaching to the same parent.
             If Not nn Is Nothing Then
                BuildTreeBranch = nn
             Else
                BuildTreeBranch = n
             End If

      Catch ex As Exception
         ' BuildTreeBranch is still unassigned at this point, so if jvErr returns, the caller
         ' receives Nothing.
         lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
      End Try
   End Function


   ''' <summary>
   ''' Marks in yellow the one label that matches kind key r. All four are reset first, so at most
   ''' one stays highlighted after each call. Any other key leaves all four transparent.
   ''' </summary>
   Private Sub HighlightStepLabel(r As String)
      Dim n As Long
      Dim vnl As Label()
      vnl = {lblTitel, lblGefahren, lblRechtsgrundlagen, lblSchutzmassnahmen}
      For Each nl As Label In vnl
         nl.BackColor = Color.Transparent
      Next
      Select Case r
      Case ResourceStrings.LookupString(21530)      'Titel
         n = 0
         lblTitel.BackColor = Color.Yellow
      Case ResourceStrings.LookupString(108897)     'Gefahren
         n = 1
         lblGefahren.BackColor = Color.Yellow
      Case ResourceStrings.LookupString(108911)     'Rechsgrundlagen
         n = 2
         lblRechtsgrundlagen.BackColor = Color.Yellow
      Case ResourceStrings.LookupString(108909)     'Schutzmaßnahmen
         n = 3
         lblSchutzmassnahmen.BackColor = Color.Yellow
      Case Else
            n = -1
            For Each nl As Label In vnl
            nl.BackColor = Color.Transparent
         Next
      End Select
   End Sub


   ''' <summary>
   ''' Inserts a row with default text under the kind-108897 node that owns the current selection,
   ''' adds a matching kind-108911 node and selects it. A selected kind-21530 node only shows a
   ''' message, and an unknown prefix does nothing.
   ''' </summary>
   Private Sub AddNewAlternativeNode()
      '## Leerzeile darunter einfügen
      Dim enr As Integer
      Dim o As TreeNode
      Dim nd As TreeNode
      Dim t As String = ""
      Try
         If AccessLevel < 2 Then Return     'Nur in Gefährdungsbeurteilung zulässig
         If _structureTreeView.SelectedNode Is Nothing Then
            MsgBox(ResourceStrings.LookupString(403402), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Return
         End If
         o = _structureTreeView.SelectedNode
         ' A kind-108911 node sits one level and a kind-108909 node two levels below the owning
         ' kind-108897 node, so o is moved up to that owner.
         Select Case o.Name.Substring(0, 1)

         Case ResourceStrings.LookupString(21530)      'Titel
            MsgBox(ResourceStrings.LookupString(403227), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Return
         Case ResourceStrings.LookupString(108897)     'Gefahren
         Case ResourceStrings.LookupString(108911)     'Rechsgrundlagen
            o = o.Parent
         Case ResourceStrings.LookupString(108909)     'Schutzmaßnahmen
            o = o.Parent.Parent
         Case Else
            Return
         End Select

         ' The parsing expects the id right after the kind key, followed by the parent's key. Mid
         ' is 1-based and IndexOf is 0-based: for a name K + "42" + P..., IndexOf(P) is 3, so
         ' Mid(name, 2, 2) yields "42". If the key is absent, IndexOf returns -1 and Mid throws,
         ' which is reported through jvErr.
         t = Mid(o.Name, 2, o.Name.IndexOf(ResourceStrings.LookupString(21530)) - 1)
         enr = Integer.Parse(t)

         t = ResourceStrings.LookupString(403296)

         Dim o1 As New lorreVel.DBDaten(AppGlobals.FDB)
         ' The loaded table is what NewRow and Speichern work on. Column 92148 ties the new row to
         ' enr, and column 36796 starts at 0.
         o1.HoleDaten(ResourceStrings.LookupString(92118), True, False)
         Dim n As DataRow = o1.Tabelle.NewRow

         n.Item(ResourceStrings.LookupString(92148)) = enr
         n.Item(ResourceStrings.LookupString(91939)) = t
         n.Item(ResourceStrings.LookupString(36796)) = 0

         o1.Tabelle.Rows.Add(n)
         o1.Speichern("", Nothing)
         bGanzAnders = True
         ' The id read back after saving becomes the node id. The node is attached to o, the
         ' owning kind-108897 node, and not to the original selection.
         Dim nr As Integer = CInt(o1.Tabelle.Rows(0).Item(ResourceStrings.LookupString(92025)).ToString)
         nd = AddTreeNode(ResourceStrings.LookupString(108911), t, nr, o, BaumBezug.Kind)
         '## TreeControl
         SelectTreeNode(nd)
      Catch ex As Exception
         lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

      End Try
   End Sub


   '## Leerzeile einfügen
   Private Sub AddNewSubNode()
      ' Inserts a kind-108909 row with default text under the kind-108911 node that owns the
      ' selection, then adds and selects its node.
      Dim t As String = ""
        Dim r As Integer
        Dim nd As TreeNode
      Try
         If AccessLevel < 2 Then Return     'Nur in Gefährdungsbeurteilung zulässig

         If _structureTreeView.SelectedNode Is Nothing Then
            MsgBox(ResourceStrings.LookupString(403292), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Return
         End If
         Dim o As TreeNode
         o = _structureTreeView.SelectedNode
         ' Title and kind-108897 nodes are refused with a message, because a new entry here needs
         ' a kind-108911 parent. A kind-108909 selection moves up one level to that parent.
         Select Case Mid(o.Name, 1, 1)
            Case ResourceStrings.LookupString(21530), ResourceStrings.LookupString(108897)     'TITEL, Gefahren
               MsgBox(ResourceStrings.LookupString(402589), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
               Return
            Case ResourceStrings.LookupString(108911)     'Rechsgrundlagen
            Case ResourceStrings.LookupString(108909)     'Schutzmaßnahmen
               o = o.Parent
            Case Else
               Return
         End Select

         ' The id ends where the parent's key 108897 begins. For example, for K + "7" + P...,
         ' IndexOf(P) is 2, and Mid(name, 2, 1) gives "7".
         t = Mid(o.Name, 2, o.Name.IndexOf(ResourceStrings.LookupString(108897)) - 1)
         r = Integer.Parse(t)

         t = ResourceStrings.LookupString(60253)

         Dim o1 As New lorreVel.DBDaten(AppGlobals.FDB)
         ' The new row links to r through column 402667, holds the default text in 91305 and
         ' starts 37965 at 0. Its id is read back from column 402641 after saving.
         o1.HoleDaten(ResourceStrings.LookupString(91994), True, False)
         Dim n As DataRow = o1.Tabelle.NewRow
         n.Item(ResourceStrings.LookupString(402667)) = r
         n.Item(ResourceStrings.LookupString(91305)) = t
         n.Item(ResourceStrings.LookupString(37965)) = 0
         o1.Tabelle.Rows.Add(n)
         o1.Speichern("", Nothing)
         bGanzAnders = True
         Dim nr As Integer = CInt(o1.Tabelle.Rows(0).Item(ResourceStrings.LookupString(402641)).ToString)
         nd = AddTreeNode(ResourceStrings.LookupString(108909), t, nr, o, BaumBezug.Kind)
         '## TreeControl
         SelectTreeNode(nd)
      Catch ex As Exception

         lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
      End Try
   End Sub


   ''' <summary>
   ''' Writes t into the text column of the table for n's kind, in the row whose id is parsed from
   ''' n's name, then updates the node text. It returns False only when the user declines a
   ''' duplicate title or the title already exists on the secondary connection. Otherwise it returns
   ''' True, including for a null n and after a reported exception.
   ''' </summary>
   Private Function SaveNodeEdit(n As TreeNode, t As String) As Boolean
      Dim c As Boolean = True
      Try


         Dim tb As String = ""
         Dim tp As String = ""
         Dim tl As String = ""
         Dim tl1 As String = ""
            Dim a, i As Integer
            Dim n1 As TreeNode
            Dim st As String

            ' A null node clears the search box, shows a warning and still returns True.
            If n Is Nothing Then
            SearchTextBox.Text = ""
            MsgBox(ResourceStrings.LookupString(402630), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
            Return c
            End If

            n1 = n
            st = Mid(n1.Name, 1, 1)

            Select Case st
            Case ResourceStrings.LookupString(21530)      'Titel
                Dim o As New lorreVel.DBDaten(AppGlobals.FDB)
                ' Single quotes in t are doubled so it can sit inside a quoted SQL literal, and
                ' the duplicate lookup is limited to CurrentRecordId.
                o.HoleDaten(ResourceStrings.LookupString(402463) & Replace(t, "'", "''") & ResourceStrings.LookupString(75933) & CurrentRecordId, True, False)
                If o.AnzahlZeilen > 0 Then
                    ' Yes continues with the duplicate text. No returns False and leaves the node
                    ' text untouched.
                    If MsgBox(ResourceStrings.LookupString(402529), MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299)) = MsgBoxResult.No Then
                        c = False
                        Return c
                     End If
                   End If

                   Dim oSi2 As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
                   ' A match on the secondary connection cannot be overridden: the node text is
                   ' restored to OriginalNodeText and False is returned.
                   oSi2.HoleDaten(ResourceStrings.LookupString(77709) & Replace(t, "'", "''") & ResourceStrings.LookupString(22239), True, False)
                   If oSi2.AnzahlZeilen > 0 Then
                       MsgBox(ResourceStrings.LookupString(402919), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                       n1.Text = OriginalNodeText
                       c = False
                       Return c
                   End If

                tb = ResourceStrings.LookupString(402732)
                tp = ResourceStrings.LookupString(36908)
                tl = ResourceStrings.LookupString(37072)

                ' For a title node, its own key is the first character, so i is 0 and tl1 is
                ' everything after it. For example, K + "15" gives a = 15.
                i = n1.Name.IndexOf(ResourceStrings.LookupString(21530))
                    tl1 = n1.Name.Substring(i + 1, n1.Name.Length - i - 1)
                    a = Integer.Parse(tl1)

                    ' This is called with SearchTextBox.Text and the parsed id before the title is
                    ' written to FDB below.
                    Call clsSiGePlanAlter.GewerkPruefungAlter(SearchTextBox.Text, a, True, CurrentRecordId)

                ' Each remaining kind picks its own table, key column and text column, and parses
                ' the id up to the parent's key, in the same way as the insert methods.
                Case ResourceStrings.LookupString(108897)     'Gefahren
                tb = ResourceStrings.LookupString(407353)
                tp = ResourceStrings.LookupString(92148)
                tl1 = Mid(n1.Name, 2, n1.Name.IndexOf(ResourceStrings.LookupString(21530)) - 1)
                    a = Integer.Parse(tl1)
                    tl = ResourceStrings.LookupString(92091)
                Case ResourceStrings.LookupString(108911)     'Rechsgrundlagen
                tb = ResourceStrings.LookupString(407328)
                tp = ResourceStrings.LookupString(92025)
                tl1 = Mid(n1.Name, 2, n1.Name.IndexOf(ResourceStrings.LookupString(108897)) - 1)
                    a = Integer.Parse(tl1)
                    tl = ResourceStrings.LookupString(91939)
                Case ResourceStrings.LookupString(108909)     'Schutzmaßnahmen
                tb = ResourceStrings.LookupString(407312)
                tp = ResourceStrings.LookupString(91357)
                tl1 = Mid(n1.Name, 2, n1.Name.IndexOf(ResourceStrings.LookupString(108911)) - 1)
                    a = Integer.Parse(tl1)
                    tl = ResourceStrings.LookupString(91305)

            End Select

            Dim o1 As New lorreVel.DBDaten(AppGlobals.FDB)
            ' The query text is built from tb, tp and a, and only the first matching row is
            ' updated. With no match nothing is saved, but the node text still changes below.
            o1.HoleDaten(ResourceStrings.LookupString(186556) & tb & ResourceStrings.LookupString(77895) & tp & ResourceStrings.LookupString(11567) & a.ToString(), True, False)
            If o1.AnzahlZeilen > 0 Then
                o1.Tabelle.Rows(0).Item(tl) = t
                o1.Speichern("", Nothing)
                bGanzAnders = True
            End If
            ' The displayed text comes from SearchTextBox, while the stored value is t.
            n1.Text = SearchTextBox.Text
      Catch ex As Exception
         lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
      End Try
      Return c
    End Function

End Class
