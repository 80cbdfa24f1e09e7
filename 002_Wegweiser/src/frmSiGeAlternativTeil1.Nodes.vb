' Manages the form's structure tree: moving a node one step up or down, rebuilding a node and its
' child entries from the database, and adding new linked records picked in a selection dialog.
' Node names start with a one-character type prefix followed by the record number, so each method
' branches by comparing the first character with lookup strings and then parses the number to
' query or write records. The add methods insert a row, save it, read back a number from the saved
' table and only then create the tree node under that number. Methods that save set bGanzAnders,
' and every method hands exceptions to clsJvErr.jvErr instead of rethrowing.
#Region "Imports"

Imports lorreVel

#End Region ' Imports

Partial Public Class frmSiGeAlternativTeil1
    Inherits Form

#Region "Alle Attribute"

#Region "Allgemeine Attribute"

#End Region
#End Region

#Region "Attribute aus Ablaufplan"

#End Region ' Attribute aus Ablaufplan


    ''' <summary> Verschiebt die markierte Position im Baum um einen Schritt nach oben (e = True) oder nach unten. </summary>
    Private Sub MoveNode(e As Boolean)
        Try

Start:
            ' The loop always runs once: each guard either leaves the method or falls through to
            ' Exit Do. It acts as a block of checks that must all pass before anything is removed
            ' from the tree.
            Do While 1
                If _structureTreeView.Nodes.Count = 0 Then
                    MsgBox(ResourceStrings.LookupString(405023), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If

                If _structureTreeView.SelectedNode Is Nothing Then
                    MsgBox(ResourceStrings.LookupString(405086), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
                Dim Node As TreeNode = _structureTreeView.SelectedNode
                ' Only nodes whose first character matches this prefix can be moved; Mid is
                ' 1-based, so Mid(Name, 1, 1) is the first character.
                If Not String.Equals(Mid(Node.Name, 1, 1), ResourceStrings.LookupString(21530)) Then
                    MsgBox(ResourceStrings.LookupString(405086), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
                ' A node with no sibling has nowhere to go, so the method leaves silently when its
                ' collection holds fewer than two nodes.
                If Node.Parent Is Nothing Then
                    If _structureTreeView.Nodes.Count < 2 Then
                        Exit Sub
                    End If
                Else
                    If Node.Parent.Nodes.Count < 2 Then
                        Exit Sub
                    End If
                End If
                Exit Do
            Loop
            Dim Nodeneu As TreeNode
            Dim nrneu As Integer
            Dim nrAlt As Integer
            Dim bzg As Integer
            Dim bzga As Integer
            ' The target node is the neighbour the moved node is placed against, and bzg is the
            ' relation handed to AddTreeNode as g. Moving up uses the previous sibling; at the top
            ' it wraps to the last node. Moving down uses the next sibling; at the bottom it wraps
            ' to the first node. For example, with root nodes A, B, C, moving A up picks C with
            ' relation 2.
            If e Then
                If _structureTreeView.SelectedNode.PrevNode IsNot Nothing Then
                    Nodeneu = _structureTreeView.SelectedNode.PrevNode
                    ' Mid(Name, 2) drops the prefix character, so a name made of the prefix and 17
                    ' yields 17; a name without a numeric tail makes Integer.Parse throw, and the
                    ' Catch handles it.
                    nrneu = Integer.Parse(Mid(Nodeneu.Name, 2))
                    bzg = 3
                    bzga = 1
                Else
                    Dim Pa As TreeNode = _structureTreeView.SelectedNode.Parent
                    If Pa Is Nothing Then
                        Nodeneu = _structureTreeView.Nodes.Item(_structureTreeView.Nodes.Count - 1)
                    Else
                        Nodeneu = Pa.Nodes.Item(_structureTreeView.Nodes.Count - 1)
                    End If
                    bzg = 2
                    nrneu = Integer.Parse(Mid(Nodeneu.Name, 2))
                    bzga = 2
                End If
            Else
                If _structureTreeView.SelectedNode.NextNode IsNot Nothing Then
                    Nodeneu = _structureTreeView.SelectedNode.NextNode
                    bzg = 2
                    nrneu = Integer.Parse(Mid(Nodeneu.Name, 2))
                    bzga = 4
                Else
                    If _structureTreeView.SelectedNode.Parent Is Nothing Then
                        Nodeneu = _structureTreeView.Nodes.Item(0)
                    Else
                        Dim Pa As TreeNode = _structureTreeView.SelectedNode.Parent
                        Nodeneu = Pa.Nodes.Item(0)
                    End If
                    nrneu = Integer.Parse(Mid(Nodeneu.Name, 2))
                    bzg = 3
                    bzga = 3
                End If
            End If
            ' The record number of the moved node is read before it is removed, because
            ' AddTreeNode rebuilds the node from this number alone.
            nrAlt = Integer.Parse(Mid(_structureTreeView.SelectedNode.Name, 2))
            Dim ac As Integer = _structureTreeView.Nodes.Count
            Dim Nodez As TreeNode
            'Menge entfernen
            If _structureTreeView.SelectedNode.Parent Is Nothing Then
                ' The node object is dropped rather than reinserted. AddTreeNode creates a fresh
                ' node with its text and child entries reloaded from record nrAlt.
                _structureTreeView.Nodes.Remove(_structureTreeView.SelectedNode)
            Else
                Nodez = _structureTreeView.SelectedNode.Parent
                Nodez.Nodes.Remove(_structureTreeView.SelectedNode)
            End If
            Dim acb As Integer = _structureTreeView.Nodes.Count
            'Menge einfügen
            AddTreeNode(Nodeneu, bzg, nrAlt, True)
            ' Passing True as the last argument makes AddTreeNode select the new node, which
            ' UpdateMoveButtons reads at the end.
            Dim rstz As New DBDaten(AppGlobals.FDB)
            ' Only the root collection is renumbered. Each root node's 1-based position is written
            ' into the record named by its number. For example, roots carrying 17, 5 and 9 in that
            ' order get 1, 2 and 3. Substring(1) gives the same digits as Mid(Name, 2).
            For z = 0 To _structureTreeView.Nodes.Count - 1
                Dim NodeAkt As TreeNode = _structureTreeView.Nodes(z)
                Dim ze As String = NodeAkt.Name
                Dim nrx As Integer = CInt(NodeAkt.Name.Substring(1, NodeAkt.Name.Length - 1).ToString)
                rstz.HoleDaten(ResourceStrings.LookupString(405403) + nrx.ToString, True, False)
                ' Rows(0) must exist, so a node whose record cannot be loaded raises an exception
                ' and stops the renumbering part-way.
                rstz.Tabelle.Rows(0)(ResourceStrings.LookupString(91862)) = z + 1
                rstz.Speichern("", Nothing)
            Next

Fertig:
            ' Reached only after the renumbering loop has finished; the early Exit Sub guards skip
            ' this flag and the button update.
            bGanzAnders = True
            UpdateMoveButtons(_structureTreeView.SelectedNode)

        Catch ex As Exception
            ' Any failure is reported here and the method returns. A node that was already removed
            ' is not put back.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary> Fügt in das Gewerk eine weiteres Gewerk hinzu. </summary>
    ''' <param name="e">Bezugstreenode</param>
    ''' <param name="g">Bezug (Kind, Nachbar davor, Nachbar danach)</param>
    ''' <param name="o">Nummer des Datensatzes.</param>
    ''' <param name="s">Gibt an, ob der neue Knoten ausgewählt wird.</param>
    Private Sub AddTreeNode(e As TreeNode, g As BaumBezug, o As Integer, s As Boolean)
        ' The record number o drives both lookups: one query for the node's own text, one for its
        ' child rows.
        Try

            ' Gewerke-Bezeichnung und Abkürzung einfügen
Start:
            Dim rst As New DBDaten(AppGlobals.FDB)
            ' The query is built by appending o to a lookup string. Rows(0) must exist, otherwise
            ' the exception goes to the Catch before any node is added.
            rst.HoleDaten(ResourceStrings.LookupString(407299) & o, True, False)
            Dim Node1NEU As New TreeNode()
            Dim t As String = rst.Tabelle.Rows(0)(ResourceStrings.LookupString(37072)).ToString
            Node1NEU.Text = t
            ' Fixed image indices are used for the unselected and selected states of every node
            ' created here.
            Node1NEU.ImageIndex = 6
            Node1NEU.SelectedImageIndex = 4

            ' Because Or does not short-circuit, g is compared even when e is Nothing. Either a
            ' missing reference node or the Kind relation appends the node at the end of the root
            ' collection, not under e.
            If e Is Nothing Or g = BaumBezug.Kind Then
                _structureTreeView.Nodes.Add(Node1NEU)
            Else
                Dim Pa As TreeNode = e.Parent
                If Pa Is Nothing Then
                    ' For the other relations the node goes into e's own sibling collection.
                    ' Naechster inserts after e and Vorheriger inserts at e's index, pushing e
                    ' down. For example, with e at index 2, Naechster inserts at 3 and Vorheriger
                    ' at 2, so e moves to 3. At index 0 both Vorheriger branches insert at 0.
                    Dim ix = _structureTreeView.Nodes.IndexOf(e)
                    If g = BaumBezug.Naechster Then _structureTreeView.Nodes.Insert(ix + 1, Node1NEU)
                    If g = BaumBezug.Vorheriger Then
                        If ix > 0 Then
                            _structureTreeView.Nodes.Insert(ix, Node1NEU)
                        Else
                            _structureTreeView.Nodes.Insert(0, Node1NEU)
                        End If
                    End If

                Else
                    ' The same placement rules as for root nodes, applied to the children of e's
                    ' parent.
                    Dim ix = Pa.Nodes.IndexOf(e)
                    If g = BaumBezug.Naechster Then Pa.Nodes.Insert(ix + 1, Node1NEU)
                    If g = BaumBezug.Vorheriger Then
                        If ix > 0 Then
                            Pa.Nodes.Insert(ix, Node1NEU)
                        Else
                            Pa.Nodes.Insert(0, Node1NEU)
                        End If
                    End If
                End If
            End If

            ' The name is set only after insertion, so it always ends up as prefix plus record
            ' number, the format that MoveNode and the other methods parse.
            Node1NEU.Name = ResourceStrings.LookupString(21530) & o
            Dim rst12 As New DBDaten(AppGlobals.FDB)
            ' Each child row becomes a child of the new node through the five-argument overload.
            ' Its text is two columns joined by a separator string, and its number comes from a
            ' third column.
            rst12.HoleDaten(ResourceStrings.LookupString(405472) & o, True, False)
            For Each rend As DataRow In rst12.Tabelle.Rows
                AddTreeNode(ResourceStrings.LookupString(108897), rend(ResourceStrings.LookupString(92085)).ToString + ResourceStrings.LookupString(46737) + rend(ResourceStrings.LookupString(92091)).ToString, CInt(rend(ResourceStrings.LookupString(92148)).ToString), Node1NEU, BaumBezug.Kind)
            Next
            ' The selection is made last, so it points at the node only after all its children
            ' exist.
            If s Then _structureTreeView.SelectedNode = Node1NEU

Fertig:

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Removes nothing itself; when the selection is set, it calls the two helpers and then moves
    ''' the selection up one level if needed.
    ''' </summary>
    Private Sub DeleteSelected()
        Try


Start:
            ' With no selection the method leaves before either helper is called.
            If _structureTreeView.SelectedNode Is Nothing Then Exit Sub

            ' Both calls run before the prefix check below, which therefore reads the selection as
            ' it stands after them.
            AddNewAlternativeNode()
            AddNewSubNode()

            Dim n As TreeNode = _structureTreeView.SelectedNode
            ' When the selection is a node of this prefix, it moves to the parent and
            ' LoadNodeDetails shows the parent. The same step closes GefAuswahl and AddEntry.
            If String.Equals(Mid(n.Name, 1, 1), ResourceStrings.LookupString(108909)) Then
                _structureTreeView.SelectedNode = n.Parent
                LoadNodeDetails(_structureTreeView.SelectedNode)
            End If


Fertig:

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub


#Region "Gewerk Auswahl ist fertig"

    ''' <summary>
    ''' Lets the user pick an entry for the selected branch, stores it as a new record, copies its
    ''' detail rows as child records, and builds the matching tree nodes.
    ''' </summary>
    Public Sub GefAuswahl()
        Try


Start:
            ' With an access level below 2 the method returns without a message.
            If AccessLevel < 2 Then Exit Sub

            If _structureTreeView.SelectedNode Is Nothing Then
                MsgBox(ResourceStrings.LookupString(403292), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If

            Dim z As TreeNode = _structureTreeView.SelectedNode
            Dim nrzz As Integer
            ' Normalises the selection to the node level one below the top prefix. A node of the
            ' first checked prefix is refused with a message. The second prefix is used as is, the
            ' third steps up once and the fourth steps up twice. Any other prefix leaves silently.
            Select Case Mid(z.Name, 1, 1)
                Case ResourceStrings.LookupString(21530)
                    MsgBox(ResourceStrings.LookupString(403227), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                Case ResourceStrings.LookupString(108897)
                Case ResourceStrings.LookupString(108911)
                    z = z.Parent
                Case ResourceStrings.LookupString(108909)
                    z = z.Parent.Parent
                Case Else
                    Exit Sub
            End Select


            ' The number is the text between the first character and the first occurrence of the
            ' marker. Mid starts at position 2 and takes ni - 1 characters, so with the marker at
            ' index 3 the two characters at indexes 1 and 2 are parsed.
            Dim ni As Integer = z.Name.IndexOf(ResourceStrings.LookupString(21530))
            Dim nru As String = Mid(z.Name, 2, ni - 1)
            nrzz = Integer.Parse(nru)
            Dim frm As New frmSigeGewAuswahl
            frm.Text = ResourceStrings.LookupString(405302)
            frm.HintLabel.Text = ResourceStrings.LookupString(405293)
            frm.TitleLabel.Text = ResourceStrings.LookupString(405348)
            ' The dialog list is filled from two sources: rows from the secondary connection
            ' first, then rows from FDB. Each item carries an id and a display text that joins
            ' several columns with the separator tr.
            Dim rst37 As New DBDaten(AppGlobals.SecondaryConnection)
            rst37.HoleDaten(ResourceStrings.LookupString(404645), True, False)
            Dim tr As String = ResourceStrings.LookupString(404579)
            For Each rend As DataRow In rst37.Tabelle.Rows
                frm.SelectionBox.Items.Add(New AppGlobals.ComboItem(rend(ResourceStrings.LookupString(36796)), rend(ResourceStrings.LookupString(9679)).ToString + tr + rend(ResourceStrings.LookupString(9759)).ToString + rend(ResourceStrings.LookupString(57551)).ToString + ResourceStrings.LookupString(404589)))
            Next
            Dim rst38 As New DBDaten(AppGlobals.FDB)
            rst38.HoleDaten(ResourceStrings.LookupString(404587), True, False)
            For Each rend As DataRow In rst38.Tabelle.Rows

                frm.SelectionBox.Items.Add(New AppGlobals.ComboItem(rend(ResourceStrings.LookupString(95363)), rend(ResourceStrings.LookupString(58316)).ToString + tr + rend(ResourceStrings.LookupString(57376)).ToString + rend(ResourceStrings.LookupString(58310)).ToString + ResourceStrings.LookupString(404589)))
            Next
            ' Anything other than OK leaves the method before any record is written.
            Dim rc As DialogResult = frm.ShowDialog()
            If rc <> Windows.Forms.DialogResult.OK Then Exit Sub
            Dim Lt As String = frm.AuswahlText
            ' Keeps only the text before the separator. For example, a selection whose separator
            ' starts at index 3 keeps its first three characters. IndexOf is 0-based and serves
            ' directly as the length for the 1-based Mid.
            Lt = Mid(Lt, 1, Lt.IndexOf(tr))
            Dim Nr As Integer = frm.AuswahlNr
            Dim NeG As DataRow = Nothing
            Dim rst2 As New DBDaten(AppGlobals.FDB)
            ' The new row links the chosen entry to the branch number nrzz, its cut text Lt and
            ' its id Nr.
            rst2.HoleDaten(ResourceStrings.LookupString(404792), True, False)
            NeG = rst2.Tabelle.NewRow
            NeG(ResourceStrings.LookupString(92148)) = nrzz
            NeG(ResourceStrings.LookupString(91939)) = Lt
            NeG(ResourceStrings.LookupString(57578)) = Nr
            rst2.Tabelle.Rows.Add(NeG)
            rst2.Speichern("", Nothing)
            bGanzAnders = True
            ' The number for the new node is read from the first row of the table once Speichern
            ' has run. That number becomes both the node's name suffix and the link written into
            ' every detail record below.
            Dim NrSaa As Integer = CInt(rst2.Tabelle.Rows(0)(ResourceStrings.LookupString(92025)).ToString)
            ' Nach dem Einspeichern neuer Gewerktitel wird der Baum aktualisiert (Gewerk-Node wird angelegt)..
            Dim GewNode As TreeNode = AddTreeNode(ResourceStrings.LookupString(108911), Lt, NrSaa, z, BaumBezug.Kind)
            ' The new node is selected at once, so the detail nodes added in the loop go under it.
            SelectTreeNode(GewNode)
            Dim rstDAS As New DBDaten(AppGlobals.SecondaryConnection)
            Dim rst5 As New DBDaten(AppGlobals.FDB)
            ' The threshold 100000 on the chosen id decides which connection supplies the detail
            ' rows and which column names and command strings apply. For example, Nr = 100001
            ' reads from FDB through rst5, while Nr = 100000 reads from the secondary connection.
            If Nr > 100000 Then
                rst5.HoleDaten(ResourceStrings.LookupString(404853) & Nr.ToString + ResourceStrings.LookupString(134223), True, False)
            Else
                rstDAS.HoleDaten(ResourceStrings.LookupString(163873) & Nr.ToString + ResourceStrings.LookupString(404825), True, False)
            End If
            Dim rstAusw As DataTable

            If Nr > 100000 Then
                rstAusw = rst5.Tabelle
            Else
                rstAusw = rstDAS.Tabelle
            End If

            ' Each detail row becomes a new child record of NrSaa: it is saved first, its number
            ' is read back as nrUT, and nrUT then feeds three follow-up commands and the child
            ' node.
            For Each rend As DataRow In rstAusw.Rows
                Dim nrt As String
                Dim nrs As Integer
                Dim rstn As New DBDaten(AppGlobals.FDB)
                If Nr > 100000 Then
                    nrt = rend(ResourceStrings.LookupString(58912)).ToString
                    nrs = CInt(rend(ResourceStrings.LookupString(59192)).ToString)
                Else
                    nrt = rend(ResourceStrings.LookupString(9488)).ToString
                    nrs = CInt(rend(ResourceStrings.LookupString(37965)).ToString)
                End If
                rstn.HoleDaten(ResourceStrings.LookupString(91994), True, False)
                Dim ZaT As DataRow = rstn.Tabelle.NewRow
                ZaT(ResourceStrings.LookupString(92025)) = NrSaa
                ZaT(ResourceStrings.LookupString(91305)) = nrt
                ZaT(ResourceStrings.LookupString(37965)) = nrs
                rstn.Tabelle.Rows.Add(ZaT)
                rstn.Speichern("", Nothing)
                bGanzAnders = True
                ' As for NrSaa, the first row of the saved table supplies the number for the
                ' commands and the node name.
                Dim nrUT As Integer = CInt(rstn.Tabelle.Rows(0)(ResourceStrings.LookupString(91357)).ToString)
                Dim SQL As New DBDaten(AppGlobals.FDB)
                If Nr > 100000 Then
                    SQL.pfcSqlCmd(ResourceStrings.LookupString(91147) + CStr(nrUT) + ResourceStrings.LookupString(403042) + CStr(nrs), False)
                    SQL.pfcSqlCmd(ResourceStrings.LookupString(91535) + CStr(nrUT) + ResourceStrings.LookupString(403384) + CStr(nrs), False)
                    SQL.pfcSqlCmd(ResourceStrings.LookupString(91265) & CStr(nrUT) + ResourceStrings.LookupString(403441) & CStr(Nr), False)
                Else
                    ' On the secondary path the command text depends on the FDB type. When it
                    ' matches the lookup string, the secondary connection's DataSource is
                    ' embedded; otherwise the application's major version number is.
                    If String.Equals(AppGlobals.FDB.DBType.ToUpper, ResourceStrings.LookupString(36317)) Then
                        SQL.pfcSqlCmd(ResourceStrings.LookupString(91147) + CStr(nrUT) + ResourceStrings.LookupString(401437) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(401505) + CStr(nrs), False)
                        SQL.pfcSqlCmd(ResourceStrings.LookupString(91535) + CStr(nrUT) + ResourceStrings.LookupString(401501) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(401505) + CStr(nrs), False)
                        SQL.pfcSqlCmd(ResourceStrings.LookupString(91265) + CStr(nrUT) + ResourceStrings.LookupString(401839) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(83571) & CStr(Nr), False)
                    Else
                        SQL.pfcSqlCmd(ResourceStrings.LookupString(91147) + CStr(nrUT) + ResourceStrings.LookupString(404809) + CStr(My.Application.Info.Version.Major) + ResourceStrings.LookupString(401742) + CStr(nrs), False)
                        SQL.pfcSqlCmd(ResourceStrings.LookupString(91535) + CStr(nrUT) + ResourceStrings.LookupString(397972) + CStr(My.Application.Info.Version.Major) + ResourceStrings.LookupString(401620) + CStr(nrs), False)
                        SQL.pfcSqlCmd(ResourceStrings.LookupString(91265) + CStr(nrUT) + ResourceStrings.LookupString(398077) + CStr(My.Application.Info.Version.Major) + ResourceStrings.LookupString(173007) & CStr(Nr), False)
                    End If
                End If
                ' Every detail node is selected in turn, so after the loop the selection is the
                ' last detail node, or GewNode when there were no rows.
                Dim UTNode As TreeNode = AddTreeNode(ResourceStrings.LookupString(108909), nrt, nrUT, GewNode, BaumBezug.Kind)
                SelectTreeNode(UTNode)
            Next
Fertig:

            ' A detail node left selected by the loop has the checked prefix, so the selection
            ' returns to its parent GewNode and its details are loaded.
            If _structureTreeView.SelectedNode Is Nothing Then Exit Sub
            Dim n As TreeNode = _structureTreeView.SelectedNode
            If String.Equals(Mid(n.Name, 1, 1), ResourceStrings.LookupString(108909)) Then
                _structureTreeView.SelectedNode = n.Parent
                LoadNodeDetails(_structureTreeView.SelectedNode)
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

#End Region ' Gewerk-Auswahl

    ''' <summary>
    ''' Adds one entry chosen in the dialog as a child record of the selected branch and creates its
    ''' tree node, following the same save-then-read-number pattern as GefAuswahl.
    ''' </summary>
    Private Sub AddEntry()
        Try
Start:
            ' rst77 is created before this check and is later used to fill the FDB part of the
            ' dialog list.
            If AccessLevel < 2 Then Exit Sub

            Dim ps As TreeNode
            Dim nr As Integer
            Dim nrs As Integer
            Dim rst77 As New DBDaten(AppGlobals.FDB)
            If _structureTreeView.SelectedNode Is Nothing Then
                MsgBox(ResourceStrings.LookupString(403292), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            Else
                Dim n As TreeNode = _structureTreeView.SelectedNode
                ' The two upper prefixes are refused with a message. A node of the third prefix is
                ' used as the parent and a node of the fourth prefix is replaced by its parent, so
                ' ps is always a node of the third prefix level.
                Select Case Mid(n.Name, 1, 1)
                    Case ResourceStrings.LookupString(21530), ResourceStrings.LookupString(108897)
                        MsgBox(ResourceStrings.LookupString(398021), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                        Exit Sub
                    Case ResourceStrings.LookupString(108911)
                        ps = _structureTreeView.SelectedNode
                    Case ResourceStrings.LookupString(108909)
                        ps = _structureTreeView.SelectedNode.Parent
                    Case Else
                        Exit Sub
                End Select

                ' As in GefAuswahl, the number is the text between the first character and the
                ' first occurrence of a marker, here the string whose match keeps a node in place
                ' in GefAuswahl.
                nr = Integer.Parse(Mid(ps.Name, 2, ps.Name.IndexOf(ResourceStrings.LookupString(108897)) - 1))
            End If
            Dim frm As New frmSigeGewAuswahl
            frm.Text = ResourceStrings.LookupString(397840)
            frm.HintLabel.Text = ResourceStrings.LookupString(397836)
            frm.TitleLabel.Text = ResourceStrings.LookupString(397912)
            Dim w As String = ResourceStrings.LookupString(404579)
            Dim rst78 As New DBDaten(AppGlobals.SecondaryConnection)
            rst78.HoleDaten(ResourceStrings.LookupString(398209), True, False)
            For Each rend As DataRow In rst78.Tabelle.Rows
                frm.SelectionBox.Items.Add(New AppGlobals.ComboItem(rend(ResourceStrings.LookupString(36789)), rend(ResourceStrings.LookupString(9488)).ToString + w + rend(ResourceStrings.LookupString(9759)).ToString + ResourceStrings.LookupString(29325) + rend(ResourceStrings.LookupString(57551)).ToString + ResourceStrings.LookupString(397547) + rend(ResourceStrings.LookupString(9679)).ToString + ResourceStrings.LookupString(404589)))
            Next
            ' The FDB rows are appended after the secondary rows, using the same display layout
            ' built from FDB column names.
            rst77.HoleDaten(ResourceStrings.LookupString(397526), True, False)
            For Each rend As DataRow In rst77.Tabelle.Rows
                frm.SelectionBox.Items.Add(New AppGlobals.ComboItem(rend(ResourceStrings.LookupString(59192)), rend(ResourceStrings.LookupString(58912)).ToString + w + rend(ResourceStrings.LookupString(57376)).ToString + ResourceStrings.LookupString(29325) + rend(ResourceStrings.LookupString(58310)).ToString + ResourceStrings.LookupString(397547) + rend(ResourceStrings.LookupString(58316)).ToString + ResourceStrings.LookupString(404589)))
            Next
            ' The dialog result is not checked here; an empty AuswahlText is what stops the
            ' method.
            frm.ShowDialog()
            Dim Lt As String = frm.AuswahlText
            Dim Nra As Integer = frm.AuswahlNr
            ' The length check must come before the cut below, because the cut relies on the
            ' separator w being present.
            If Lt.Length < 1 Then Exit Sub
            ' Keeps the text before the separator w, as in GefAuswahl.
            Lt = Mid(Lt, 1, Lt.IndexOf(w))
            Dim rst11 As New DBDaten(AppGlobals.FDB)
            rst11.HoleDaten(ResourceStrings.LookupString(397773), True, False)
            Dim ZRB As DataRow = rst11.Tabelle.NewRow
            ZRB(ResourceStrings.LookupString(402667)) = nr
            ZRB(ResourceStrings.LookupString(91305)) = Lt
            ZRB(ResourceStrings.LookupString(37965)) = Nra
            rst11.Tabelle.Rows.Add(ZRB)
            rst11.Speichern("", Nothing)
            bGanzAnders = True
            ' The first row of the saved table supplies the number used for the node name and
            ' every following command.
            nrs = CInt(rst11.Tabelle.Rows(0)(ResourceStrings.LookupString(91357)).ToString)
            Dim SAp As TreeNode = AddTreeNode(ResourceStrings.LookupString(108909), Lt, nrs, ps, BaumBezug.Kind)
            SelectTreeNode(SAp)
            Dim rst03 As New DBDaten(AppGlobals.FDB)
            Dim rst04 As New DBDaten(AppGlobals.FDB)
            ' The same 100000 threshold as in GefAuswahl chooses the command set. Above it, a row
            ' for Nra is read from FDB, and one of its columns completes the third command.
            ' Otherwise the row is read over the secondary connection.
            If Nra > 100000 Then
                rst04.pfcSqlCmd(ResourceStrings.LookupString(91147) + CStr(nrs) + ResourceStrings.LookupString(403042) + CStr(Nra), False)
                rst04.pfcSqlCmd(ResourceStrings.LookupString(397596) + CStr(nrs) + ResourceStrings.LookupString(397674) + CStr(Nra), False)
                ' Rows(0) must exist for Nra; a missing row raises an exception after the first
                ' two commands have already run.
                rst03.HoleDaten(ResourceStrings.LookupString(399011) + CStr(Nra), True, False)
                rst04.pfcSqlCmd(ResourceStrings.LookupString(91265) + CStr(nrs) + ResourceStrings.LookupString(403441) + rst03.Tabelle.Rows(0)(ResourceStrings.LookupString(95363)).ToString, False)
            Else
                ' As in GefAuswahl, an FDB type matching the lookup string embeds the secondary
                ' DataSource in the commands, and any other type embeds the application's major
                ' version.
                If String.Equals(AppGlobals.FDB.DBType.ToUpper, ResourceStrings.LookupString(36317)) Then
                    rst04.pfcSqlCmd(ResourceStrings.LookupString(91147) + CStr(nrs) + ResourceStrings.LookupString(401437) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(401505) + CStr(Nra), False)
                    rst04.pfcSqlCmd(ResourceStrings.LookupString(397596) + CStr(nrs) + ResourceStrings.LookupString(399088) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(401505) + CStr(Nra), False)
                    Dim rst05 As New DBDaten(AppGlobals.SecondaryConnection)
                    rst05.HoleDaten(ResourceStrings.LookupString(399042) + CStr(Nra), True, False)
                    rst04.pfcSqlCmd(ResourceStrings.LookupString(91265) + CStr(nrs) + ResourceStrings.LookupString(398864) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(83571) & rst05.Tabelle.Rows(0)(ResourceStrings.LookupString(57578)).ToString, False)
                Else
                    rst04.pfcSqlCmd(ResourceStrings.LookupString(91147) + CStr(nrs) + ResourceStrings.LookupString(404809) + CStr(My.Application.Info.Version.Major) + ResourceStrings.LookupString(401742) + CStr(Nra), False)
                    rst04.pfcSqlCmd(ResourceStrings.LookupString(397596) + CStr(nrs) + ResourceStrings.LookupString(398945) + CStr(My.Application.Info.Version.Major) + ResourceStrings.LookupString(398922) + CStr(Nra), False)
                    Dim rst06 As New DBDaten(AppGlobals.SecondaryConnection)
                    rst06.HoleDaten(ResourceStrings.LookupString(399042) + CStr(Nra), True, False)
                    rst04.pfcSqlCmd(ResourceStrings.LookupString(91265) + CStr(nrs) + ResourceStrings.LookupString(399254) + CStr(My.Application.Info.Version.Major) + ResourceStrings.LookupString(399358) + rst06.Tabelle.Rows(0)(ResourceStrings.LookupString(57578)).ToString, False)
                End If
            End If

Fertig:
            ' The new entry node was selected above, so the selection is moved to its parent and
            ' that node's details are reloaded.
            If _structureTreeView.SelectedNode Is Nothing Then Exit Sub
            Dim n2 As TreeNode = _structureTreeView.SelectedNode
            If String.Equals(Mid(n2.Name, 1, 1), ResourceStrings.LookupString(108909)) Then
                _structureTreeView.SelectedNode = n2.Parent
                LoadNodeDetails(_structureTreeView.SelectedNode)
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Shows a dialog listing entries for CurrentRecordId and passes the chosen text and number to
    ''' CreateAlternativeLinkDirect.
    ''' </summary>
    Private Sub AddTrade()
        Try

Start:
            ' The loop runs at most once: both Exit Sub and Exit Do leave it, and Using disposes
            ' the dialog on either path.
            Do While 1
                Using frm As New frmSigeGewAuswahl
                Dim T As String = ""
                ' The access check sits inside Using, so the form is already created and is
                ' disposed when the method returns early.
                If AccessLevel < 2 Then Exit Sub
                frm.Text = ResourceStrings.LookupString(399325)
                frm.HintLabel.Text = ResourceStrings.LookupString(399308)
                frm.TitleLabel.Text = ResourceStrings.LookupString(399131)
                ' The list comes from clsSiGePlanAlter.GewerkeListAlter, filled for the current
                ' record before the dialog opens.
                clsSiGePlanAlter.GewerkeListAlter(frm.SelectionBox, CurrentRecordId)
                frm.ShowDialog()
                ' An empty selection text ends the method without creating anything.
                If frm.AuswahlText.Length < 1 Then
                    Exit Sub
                End If
                ' The fixed lookup string is passed along with the chosen text and number.
                CreateAlternativeLinkDirect(ResourceStrings.LookupString(407810), frm.AuswahlText, frm.AuswahlNr)
                Exit Do
                End Using
            Loop
Fertig:

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Class
