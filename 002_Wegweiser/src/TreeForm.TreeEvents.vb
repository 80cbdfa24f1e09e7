' Builds the tree of trades, measure blocks and hazard entries on this form and sends node clicks
' to the matching detail pane. New trade nodes get a fresh id and a record written through the MDI
' parent's GewEinfuegenDaten, are inserted before the last root node, and are then filled by
' AddMeasureNode, which hangs a block node under the trade found by name and fills it through
' AddChildNodes. Node Names are built from a prefix plus ids plus the parent's Name, and
' FindNodeByName depends on that pattern. KnotenClick treats the first three characters of a
' node's Tag as its type and the rest as its id. Most methods log exceptions through
' clsJvErr.jvErr and do not rethrow.
Imports System.Linq
Imports System.Resources
Imports Basisklassen.clsCombit
Imports Basisklassen.clsCopyVorl
Imports C1.Win.C1List
Imports C1.Win.C1SpellChecker
Imports Gefährdungsbeurteilungen.clsErstelleGbu
Imports lorreVel
Imports Gefährdungsbeurteilungen.clsErstelleGbu.Gbu

Partial Public Class TreeForm
    Inherits Form

    ''' <summary>
    ''' Returns True only when every row has been handled. It returns False when an exception is
    ''' caught or when CreateTreeNode reports a value above 1 for any row.
    ''' </summary>
    Private Function RebuildMeasureNodes(tradeId As Integer, gbuId As Integer) As Boolean
        ' Starts as False, so an exception caught below leaves the result False.
        RebuildMeasureNodes = False
        Dim dr As DataRow
        Try
            Dim berechtigtweiter As Boolean = False
            Dim tmpaddDaten As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
            ' Only the first returned row is read, so the query for gbuId is expected to return at
            ' least one row.
            tmpaddDaten.HoleDaten(ResourceStrings.LookupString(133822) & gbuId.ToString, False, False)
            ' A null or 1 in this column is reset to 0 and saved. Any other value is left alone
            ' and nothing is written. For example, 1 becomes 0, is saved and sets bGanzanders,
            ' while 0 causes no write at all.
            If tmpaddDaten.Tabelle.Rows(0).Item(ResourceStrings.LookupString(53149)) Is System.DBNull.Value Then
                tmpaddDaten.Tabelle.Rows(0).Item(ResourceStrings.LookupString(53149)) = 0
                berechtigtweiter = True
            Else
                If CInt(tmpaddDaten.Tabelle.Rows(0).Item(ResourceStrings.LookupString(53149)).ToString) = 1 Then
                    tmpaddDaten.Tabelle.Rows(0).Item(ResourceStrings.LookupString(53149)) = 0
                    berechtigtweiter = True
                End If
            End If
            If berechtigtweiter Then
                tmpaddDaten.Speichern("", Nothing)
                ' The cast requires the MDI parent to be a frmSgpClsStart. If it is not, the cast
                ' throws and the Catch below handles it.
                DirectCast(Me.MdiParent, frmSgpClsStart).bGanzanders = True
            End If
            Dim AddDaten As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
            AddDaten.HoleDaten(ResourceStrings.LookupString(133760) & CStr(gbuId) & ResourceStrings.LookupString(44548), True, False)
            Dim dbGSeldario As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
            Dim dbMass As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
            Dim wertMass As Integer = -1
            ' Each assignment row takes one of two paths. Rows whose type column equals the
            ' looked-up value become block nodes through AddMeasureNode. All other rows go through
            ' the measure lookup and CreateTreeNode.
            For Each dataR As DataRow In AddDaten.Tabelle.Rows
                If dataR.Item(ResourceStrings.LookupString(46883)).ToString = ResourceStrings.LookupString(77698) Then
                    dbGSeldario.HoleDaten(ResourceStrings.LookupString(132451) & dataR.Item(ResourceStrings.LookupString(40747)).ToString, False, False)
                    ' The caption joins two columns from the block's first row with a separator
                    ' string. The trade node for tradeId must already exist, or AddMeasureNode
                    ' adds nothing.
                    AddMeasureNode(CInt(dataR.Item(ResourceStrings.LookupString(57365)).ToString), tradeId, CInt(dataR.Item(ResourceStrings.LookupString(40747)).ToString), dbGSeldario.Tabelle.Rows(0).Item(ResourceStrings.LookupString(9759)).ToString & ResourceStrings.LookupString(46737) & dbGSeldario.Tabelle.Rows(0).Item(ResourceStrings.LookupString(57551)).ToString, CInt(dataR.Item(ResourceStrings.LookupString(132426)).ToString))
                Else
                    dbMass.HoleDaten(ResourceStrings.LookupString(133865) & dataR.Item(ResourceStrings.LookupString(40747)).ToString, False, False)
                    ' Rows with no matching measure record are skipped and do not stop the loop.
                    If dbMass.AnzahlZeilen > 0 Then
                        dr = dbMass.Tabelle.Rows(0)
                        wertMass = CreateTreeNode(tradeId, CInt(dataR.Item(ResourceStrings.LookupString(36576)).ToString), CInt(dataR.Item(ResourceStrings.LookupString(40747)).ToString), dr.Item(ResourceStrings.LookupString(57376)).ToString, dr.Item(ResourceStrings.LookupString(58310)).ToString, gbuId)
                        ' wertMass starts at -1. A result of 0 or 1 lets the loop continue, and 2
                        ' or more ends the rebuild at once with False.
                        If wertMass > 1 Then Return False
                    End If
                End If
            Next
            RebuildMeasureNodes = True
        Catch ex As System.Exception
            ' Errors are logged here and the function falls through with its default False.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function
#Region "TreeView: Events/Tools"
    ''' <summary>
    ''' Adds one child per row returned for processId under parentNode. The method returns result,
    ''' which it never changes from 0.
    ''' </summary>
    Private Function AddHazardNodes(parentNode As System.Windows.Forms.TreeNode, tradeId As Integer, oeId As Integer, apsId As Integer, processId As Integer, withCheck As Boolean) As Integer
        Dim result As Integer = 0
        Dim childNode, placeholderNode As System.Windows.Forms.TreeNode
        Dim oeData, hazardData As lorreVel.DBDaten
        Try
            oeData = New lorreVel.DBDaten(AppGlobals.FDB)
            hazardData = New lorreVel.DBDaten(AppGlobals.FDB)
            oeData.HoleDaten(ResourceStrings.LookupString(132969) & processId.ToString & ResourceStrings.LookupString(132261), False, False)
            For Each row As System.Data.DataRow In oeData.Tabelle.Rows
                childNode = New System.Windows.Forms.TreeNode()
                ' A node shows the checked icons only when Hakensetzen returns True and withCheck
                ' is set. Because this uses And rather than AndAlso, Hakensetzen is evaluated even
                ' when withCheck is False.
                If clsSigePlanTools.Hakensetzen(apsId, ResourceStrings.LookupString(57578), CType(row.Item(ResourceStrings.LookupString(95363)).ToString, Integer), Me.SgpId, oeId) And withCheck Then
                    childNode.ImageKey = ResourceStrings.LookupString(31036)
                    childNode.SelectedImageKey = ResourceStrings.LookupString(31196)
                    ' The lookup is scoped by the row id, SgpId, tradeId and oeId, and only its
                    ' first row is used.
                    hazardData.HoleDaten(ResourceStrings.LookupString(132243) & row.Item(ResourceStrings.LookupString(58174)).ToString & ResourceStrings.LookupString(132349) & CStr(Me.SgpId) & ResourceStrings.LookupString(132291) & CStr(tradeId) & ResourceStrings.LookupString(132149) & CStr(oeId), True, False)
                    If hazardData.AnzahlZeilen > 0 Then
                        ' The Tag is the three-character type prefix followed by an id. A second
                        ' value is appended after a separator only when it is not null and is
                        ' greater than 0. For example, null or 0 adds nothing, while 5 appends the
                        ' separator and 5.
                        childNode.Tag = ResourceStrings.LookupString(11623) & hazardData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(37955)).ToString
                        If Not hazardData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40940)) Is System.DBNull.Value Then
                            If CType(hazardData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40940)).ToString, Integer) > 0 Then
                                childNode.Tag = childNode.Tag.ToString & ResourceStrings.LookupString(132129) & hazardData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40940)).ToString
                            End If
                        End If
                    Else
                        ' A checked node with no matching record gets the same fixed Tag as an
                        ' unchecked node.
                        childNode.Tag = ResourceStrings.LookupString(132138)
                    End If
                Else
                    childNode.ImageKey = ResourceStrings.LookupString(31176)
                    childNode.SelectedImageKey = ResourceStrings.LookupString(31211)
                    childNode.Tag = ResourceStrings.LookupString(132138)
                End If
                childNode.Text = row.Item(ResourceStrings.LookupString(58316)).ToString
                ' The Name joins a prefix, the row id and the parent's Name. This keeps Names
                ' distinct when the same row id appears under different parents, because
                ' FindNodeByName returns only the first match.
                childNode.Name = ResourceStrings.LookupString(7952) & row.Item(ResourceStrings.LookupString(95363)).ToString & parentNode.Name
                parentNode.Nodes.Add(childNode)
                ' Every child here gets a placeholder node, so it shows an expander before any
                ' real children exist.
                placeholderNode = New System.Windows.Forms.TreeNode()
                placeholderNode.Text = ResourceStrings.LookupString(132117)
                placeholderNode.Name = ResourceStrings.LookupString(132117)
                childNode.Nodes.Add(placeholderNode)
            Next
        Catch ex As System.Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return result
    End Function
#Region "Kategorien einfügen"
    ''' <summary>
    ''' Builds one block node under a trade and fills it with its entries. It returns silently if
    ''' the trade node is not found.
    ''' </summary>
    Private Sub AddMeasureNode(groupId As System.Int32, tradeId As System.Int32, blockId As System.Int32, caption As System.String, itemId As System.Int32)

        Try
            Dim measureNode, tradeNode As System.Windows.Forms.TreeNode
            Dim tradeData As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.SecondaryConnection)

            measureNode = New System.Windows.Forms.TreeNode()
            With measureNode
                .Text = caption
                ' The Name joins the block id with the trade prefix and tradeId, so the same block
                ' can appear under several trades without a Name clash.
                .Name = ResourceStrings.LookupString(7964) & CStr(blockId) & ResourceStrings.LookupString(7962) & tradeId.ToString
            End With

            ' The checked state is decided with itemId and a trailing 0. It is then passed as
            ' withCheck to AddChildNodes, so children of an unchecked block always get the
            ' unchecked icons.
            Dim isChecked As Boolean = clsSigePlanTools.Hakensetzen(groupId, ResourceStrings.LookupString(36576), itemId, Me.SgpId, 0)
            Dim bAnzeigen As Boolean
            If isChecked Then
                measureNode.ImageKey = ResourceStrings.LookupString(30797)
                measureNode.SelectedImageKey = ResourceStrings.LookupString(138560)
                bAnzeigen = True
            Else
                measureNode.ImageKey = ResourceStrings.LookupString(30810)
                measureNode.SelectedImageKey = ResourceStrings.LookupString(138576)
                bAnzeigen = False
            End If
            measureNode.Tag = ResourceStrings.LookupString(132112) & itemId.ToString

            ' The parent is looked up by the same prefix plus trade id used when trade nodes are
            ' named. Callers therefore have to insert the trade node before calling this method.
            tradeNode = FindNodeByName(ResourceStrings.LookupString(7962) & tradeId.ToString)
            If tradeNode Is Nothing Then Exit Sub
            tradeNode.Nodes.Add(measureNode)
            ' Children are added only after measureNode is attached, because their Names include
            ' measureNode.Name.
            AddChildNodes(measureNode, groupId, blockId, itemId, tradeId, bAnzeigen)
        Catch ex As System.Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try
    End Sub
    ''' <summary>
    ''' Works like AddHazardNodes, but the rows come from the secondary connection filtered by
    ''' blockId, and the lookup is scoped by itemId rather than an OE id.
    ''' </summary>
    Private Sub AddChildNodes(parentNode As System.Windows.Forms.TreeNode, groupId As System.Int32, blockId As System.Int32, itemId As System.Int32, tradeId As System.Int32, withCheck As System.Boolean)
        Try
            Dim tradeData As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
            Dim qs As String = ResourceStrings.LookupString(132120)
            ' The query is the base string plus a filter on blockId, so only that block's entries
            ' are listed.
            qs &= ResourceStrings.LookupString(132508) & blockId.ToString & ResourceStrings.LookupString(132606)
            Dim childNode, placeholderNode As System.Windows.Forms.TreeNode
            Dim hazardData As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
            tradeData.HoleDaten(qs, False, False)

            For Each row As System.Data.DataRow In tradeData.Tabelle.Rows
                childNode = New System.Windows.Forms.TreeNode()
                If clsSigePlanTools.Hakensetzen(groupId, ResourceStrings.LookupString(57578), CType(row.Item(ResourceStrings.LookupString(45339)).ToString, Integer), Me.SgpId, itemId) And withCheck Then
                    childNode.ImageKey = ResourceStrings.LookupString(31036)
                    childNode.SelectedImageKey = ResourceStrings.LookupString(31196)
                    hazardData.HoleDaten(ResourceStrings.LookupString(132243) & row.Item(ResourceStrings.LookupString(45339)).ToString & ResourceStrings.LookupString(132349) & CStr(Me.SgpId) & ResourceStrings.LookupString(132291) & CStr(tradeId) & ResourceStrings.LookupString(132149) & CStr(itemId), True, False)
                    If hazardData.AnzahlZeilen > 0 Then
                        ' This Tag has the same shape as in AddHazardNodes: a type prefix, an id,
                        ' and an optional suffix that is added only for a positive non-null value.
                        childNode.Tag = ResourceStrings.LookupString(11623) & hazardData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(37955)).ToString
                        If Not hazardData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40940)) Is System.DBNull.Value Then
                            If CType(hazardData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40940)).ToString, Integer) > 0 Then
                                childNode.Tag = childNode.Tag.ToString & ResourceStrings.LookupString(132129) & hazardData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40940)).ToString
                            End If
                        End If
                    Else
                        childNode.Tag = ResourceStrings.LookupString(132138)
                    End If
                Else
                    childNode.ImageKey = ResourceStrings.LookupString(31176)
                    childNode.SelectedImageKey = ResourceStrings.LookupString(132570)
                    childNode.Tag = ResourceStrings.LookupString(132138)
                End If
                childNode.Text = row.Item(ResourceStrings.LookupString(11752)).ToString
                childNode.Name = ResourceStrings.LookupString(7952) & row.Item(ResourceStrings.LookupString(45339)).ToString & parentNode.Name
                parentNode.Nodes.Add(childNode)
                ' Unlike AddHazardNodes, a placeholder is added only when NodeData holds at least
                ' one row that matches this entry's id. Entries with no such rows show no
                ' expander.
                Dim res As System.Data.DataRow() = Me.NodeData.Tabelle.Select(ResourceStrings.LookupString(132555) & row.Item(ResourceStrings.LookupString(45339)).ToString)
                If System.Linq.Enumerable.Count(res) > 0 Then
                    placeholderNode = New System.Windows.Forms.TreeNode()
                    placeholderNode.Text = ResourceStrings.LookupString(132117)
                    placeholderNode.Name = ResourceStrings.LookupString(132117)
                    childNode.Nodes.Add(placeholderNode)
                End If
            Next
        Catch ex As System.Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing in view modes below 2. If SecondRadioButton is checked, it creates one blank
    ''' trade for renaming and switches the choice back to FirstRadioButton. Otherwise it opens the
    ''' selection dialog through AddFunctionNodes.
    ''' </summary>
    Private Sub UpdateTreeControls()
        If Me._viewMode < 2 Then Exit Sub
        If Me.SecondRadioButton.Checked = True Then
            StartNewNodeEdit()
            Me.FirstRadioButton.Checked = True
            ' ConfirmButton is enabled only when the tree has nodes and the view mode is exactly
            ' 2.
            If Me.ClassTree.Nodes.Count > 0 And Me._viewMode = 2 Then
                ConfirmButton.Enabled = True
            Else
                ConfirmButton.Enabled = False
            End If
            Return
        Else
            AddFunctionNodes()
        End If
    End Sub
    ''' <summary>
    ''' Creates a trade with a default name, selects it and opens its label for editing. It is meant
    ''' for the user to type the real name.
    ''' </summary>
    Private Sub StartNewNodeEdit()

        Try
            Dim _neuKno As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode

            If Me._viewMode < 2 Then Exit Sub
            ' A free id is fetched first, and the record is written with it. The returned record
            ' id then goes into the Tag, while gewId goes into the Name.
            Dim gewId As Integer = clsSigePlanTools.FreieGewIdErmitteln()
            Dim GewName As String = ResourceStrings.LookupString(132408)

            Dim gewVornameId As Integer = DirectCast(Me.MdiParent, frmSgpClsStart).GewEinfuegenDaten(gewId, GewName, 0)

            With _neuKno
                .Name = ResourceStrings.LookupString(7962) & CStr(gewId)
                .Text = GewName
                .ImageKey = ResourceStrings.LookupString(31110)
                .SelectedImageKey = ResourceStrings.LookupString(31163)
                .Tag = ResourceStrings.LookupString(37564) & CStr(gewVornameId)
            End With
            ' Inserting at Count - 1 places the new trade before the last root node, so that node
            ' stays at the end.
            ClassTree.Nodes.Insert(ClassTree.Nodes.Count - 1, _neuKno)
            Me.ClassTree.SelectedNode = _neuKno
            ' KnotenClick runs before BeginEdit, so the detail pane already shows the new trade
            ' while its name is being edited.
            Me.KnotenClick(_neuKno)
            Me.ClassTree.LabelEdit = True
            Me.ClassTree.SelectedNode.BeginEdit()
            _isLabelEditing = True

            _allowDuplicate = True
            ' The details group stays disabled while the new name is being edited.
            Me.DetailsGroupBox.Enabled = False
        Catch ex As System.Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try


    End Sub
    ''' <summary>
    ''' Opens frmMAFunktionzuOE as a modal dialog and then creates one trade node for each entry the
    ''' dialog leaves in DicNeu. The dialog result is not checked.
    ''' </summary>
    Private Sub AddFunctionNodes()
        Try
            Dim newGewId As Integer
            Dim newGewName As String
            Dim newGewDataId As Integer
            Dim newNode As System.Windows.Forms.TreeNode
            Dim oeData As lorreVel.DBDaten
            oeData = New lorreVel.DBDaten(AppGlobals.FDB)

            oeData.HoleDaten(ResourceStrings.LookupString(84433) & CStr(Me.SgpId), True, False)
            Using fa As frmMAFunktionzuOE = New frmMAFunktionzuOE(Me.SgpId, oeData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(58040)).ToString, Me._viewMode)
            ' DicNeu is replaced with an empty dictionary before the dialog opens, so only entries
            ' added during this call are turned into trades.
            fa.DicNeu = New Dictionary(Of String, String)
            Dim OldId As AppGlobals.SelectedTabNames = AppGlobals.ActiveTab
            ' ActiveTab is set to 32 while the dialog is open and to SiGePlanNeu once it closes.
            AppGlobals.ActiveTab = CType(32, AppGlobals.SelectedTabNames)
            Dim functionResult As DialogResult = fa.ShowDialog()
            AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.SiGePlanNeu
            Dim blockData, assignData As lorreVel.DBDaten
            blockData = New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
            assignData = New lorreVel.DBDaten(AppGlobals.FDB)

            ' Entries are read by index from Values in the dictionary's enumeration order. For
            ' example, two entries give two trades, each with its own fresh id. Each pass selects
            ' its new node, so the last one stays selected.
            For i As Integer = 0 To fa.DicNeu.Count - 1
                newGewId = clsSigePlanTools.FreieGewIdErmitteln()
                newGewName = fa.DicNeu.Values.ElementAtOrDefault(i)
                newGewDataId = DirectCast(Me.MdiParent, frmSgpClsStart).GewEinfuegenDaten(newGewId, newGewName, 0)
                newNode = New System.Windows.Forms.TreeNode
                With newNode
                    .Name = ResourceStrings.LookupString(7962) & newGewId.ToString
                    .Text = newGewName
                    .ImageKey = ResourceStrings.LookupString(31110)
                    .SelectedImageKey = ResourceStrings.LookupString(31163)
                    .Tag = ResourceStrings.LookupString(37564) & CStr(newGewDataId)
                End With
                ' Same insertion point as in StartNewNodeEdit: just before the last root node.
                Me.ClassTree.Nodes.Insert(Me.ClassTree.Nodes.Count - 1, newNode)

                ' The trade is inserted before its assignments are read, so that AddMeasureNode
                ' can find it by name.
                assignData.HoleDaten(ResourceStrings.LookupString(132395) & CStr(newGewDataId) & ResourceStrings.LookupString(132469), False, False)

                For Each dr As System.Data.DataRow In assignData.Tabelle.Rows
                    blockData.HoleDaten(ResourceStrings.LookupString(132451) & dr.Item(ResourceStrings.LookupString(40747)).ToString, False, False)
                    ' The same column is passed as both the group id and the item id. The caption
                    ' is built the same way as in RebuildMeasureNodes.
                    AddMeasureNode(CType(dr.Item(ResourceStrings.LookupString(132426)).ToString, Integer), newGewId, CType(dr.Item(ResourceStrings.LookupString(40747)).ToString, Integer), blockData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(9759)).ToString & ResourceStrings.LookupString(46737) & blockData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(57551)).ToString, CType(dr.Item(ResourceStrings.LookupString(132426)).ToString, Integer))
                Next

                Me.ClassTree.SelectedNode = newNode
                Me.KnotenClick(Me.ClassTree.SelectedNode)
            Next
            End Using

        Catch ex As System.Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
#End Region 'Kategorien einfügen
    ''' <summary>
    ''' Does the same as a single pass of AddFunctionNodes, using the given name. It has no Try
    ''' block, so exceptions reach the caller.
    ''' </summary>
    Public Sub GefMasSucheGewHinz(_gewerk As String)
        Dim newGewId, newGewDataId As Integer
        Dim newNode As System.Windows.Forms.TreeNode
        Dim blockData As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
        Dim assignData As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
        newGewId = clsSigePlanTools.FreieGewIdErmitteln()
        newGewDataId = DirectCast(Me.MdiParent, frmSgpClsStart).GewEinfuegenDaten(newGewId, _gewerk, 0)
        newNode = New System.Windows.Forms.TreeNode
        With newNode
            .Name = ResourceStrings.LookupString(7962) & newGewId.ToString
            .Text = _gewerk
            .ImageKey = ResourceStrings.LookupString(31110)
            .SelectedImageKey = ResourceStrings.LookupString(31163)
            .Tag = ResourceStrings.LookupString(37564) & CStr(newGewDataId)
        End With
        ' Inserted before the last root node, like the other new trades.
        Me.ClassTree.Nodes.Insert(Me.ClassTree.Nodes.Count - 1, newNode)

        assignData.HoleDaten(ResourceStrings.LookupString(132395) & CStr(newGewDataId) & ResourceStrings.LookupString(132469), False, False)

        For Each dr As DataRow In assignData.Tabelle.Rows
            blockData.HoleDaten(ResourceStrings.LookupString(132451) & dr.Item(ResourceStrings.LookupString(40747)).ToString, False, False)
            ' Each assignment of the new record becomes a block node under the new trade.
            AddMeasureNode(CType(dr.Item(ResourceStrings.LookupString(132426)).ToString, Integer), newGewId, CType(dr.Item(ResourceStrings.LookupString(40747)).ToString, Integer), blockData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(9759)).ToString & ResourceStrings.LookupString(46737) & blockData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(57551)).ToString, CType(dr.Item(ResourceStrings.LookupString(132426)).ToString, Integer))
        Next
        Me.ClassTree.SelectedNode = newNode
        KnotenClick(ClassTree.SelectedNode)
    End Sub
    ''' <summary>
    ''' Selects the node and runs KnotenClick on it directly, so the detail pane updates without
    ''' relying on any selection event.
    ''' </summary>
    Public Sub knotenMarkieren(kn As TreeNode)
        ClassTree.SelectedNode = kn
        KnotenClick(ClassTree.SelectedNode)
    End Sub
    ''' <summary>
    ''' Searches the whole tree, including nested nodes, for an exact Name. It returns the first
    ''' match in tree order, or Nothing when there is none.
    ''' </summary>
    Private Function FindNodeByName(nodeName As String) As System.Windows.Forms.TreeNode
        Dim foundNode As System.Windows.Forms.TreeNode = Nothing
        Dim matches As System.Windows.Forms.TreeNode() = ClassTree.Nodes.Find(nodeName, True)
        If matches.Length > 0 Then
            foundNode = matches(0)
        Else
            foundNode = Nothing
        End If
        Return foundNode
    End Function
    Public Sub KnotenClick(ClickKnoten As System.Windows.Forms.TreeNode)
        ' One specific node Name only disables SaveButton and BrowseButton and skips all other
        ' handling.
        If ClickKnoten IsNot Nothing AndAlso ClickKnoten.Name = ResourceStrings.LookupString(133664) Then
            SaveButton.Enabled = False
            BrowseButton.Enabled = False
            Return
        End If
        Try
            Dim nodeType As String = ""
            ' A null node clears SequenceMode and the selected id and leaves the rest of the form
            ' as it is.
            If ClickKnoten Is Nothing Then
                SequenceMode = 0
                _selectedMeasureId = 0
                _selectedMeasureId = 0
                Return
            End If
            PageNumber = 0
            ConfirmButton2.Enabled = False
            ' The type is the first three Tag characters. A node with no Tag, or with a Tag
            ' shorter than three characters, throws here, and the Catch below logs it.
            nodeType = ClickKnoten.Tag.ToString.Substring(0, 3)
            CancelButton2.Visible = False
            If FirstRadioButton.Checked Then
                If ClassTree.Nodes.Count > 0 And _viewMode = 2 Then
                    ConfirmButton.Enabled = True
                Else
                    ConfirmButton.Enabled = False
                End If
            End If
            ' A pending name redirects the selection to that node and stops. The name is cleared
            ' before the selection changes, so the redirect happens only once.
            If PendingNodeName <> "" Then
                Dim pendingNode As System.Windows.Forms.TreeNode = FindNodeByName(PendingNodeName)
                PendingNodeName = ""
                ClassTree.SelectedNode = pendingNode
                Return
            End If
            ' Each comparison is an exact match, so at most one of the four handlers runs.
            ' UpdateMoveButtons runs for any type, including one that matches no handler.
            If String.Equals(nodeType, ResourceStrings.LookupString(37564)) Then ShowTradeDetails(ClickKnoten)
            If String.Equals(nodeType, ResourceStrings.LookupString(11633)) Then ResetHazardSelection(ClickKnoten)
            If String.Equals(nodeType, ResourceStrings.LookupString(11623)) Then Gefaehrdclick(ClickKnoten)
            If String.Equals(nodeType, ResourceStrings.LookupString(11629)) Then MassnahmeClick(ClickKnoten, False)
            UpdateMoveButtons()
        Catch ex As System.Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Shows a trade's details. Its id is everything after the three-character prefix, and it is
    ''' stored in both _selectedMeasureId and SequenceMode. For example, a Tag of the prefix
    ''' followed by 17 stores 17 in both.
    ''' </summary>
    Private Sub ShowTradeDetails(tradeNode As System.Windows.Forms.TreeNode)
        Try
            InputTextBox.Text = tradeNode.Text
            Me._selectedMeasureId = CInt(Mid(tradeNode.Tag.ToString, 4))
            If _viewMode = 2 Then
                DeleteButton.Enabled = True
                HelpToolTip.SetToolTip(DeleteButton, ResourceStrings.LookupString(133676))
            End If
            GefahrDaten(-1, False, -1)
            SequenceMode = CInt(Mid(tradeNode.Tag.ToString, 4))
            SetDatePickersEnabled(True)
            ' Date rows are loaded for the trade id with -1 as the second argument.
            LoadDateRows(SequenceMode, -1)
            SetButtonState(False, False)
            SetControlsEnabled(True)
            If _viewMode = 2 Then
                SaveButton.Enabled = True
                BrowseButton.Enabled = True
            End If
            UpdateGroupBox(False)
            ' Each handler highlights one of the four labels in yellow and clears the other three.
            ' For a trade, StatusLabel is highlighted.
            StatusLabel.BackColor = Color.Yellow
            PathLabel.BackColor = Color.Transparent
            NameLabel.BackColor = Color.Transparent
            TreeLabel.BackColor = Color.Transparent
            InputTextBox.Update()
            If _viewMode = 2 Then
                InputTextBox.Enabled = True
                ContentPanel.Enabled = True
            End If
            MoveUpButton.Text = ResourceStrings.LookupString(133660)
            HelpToolTip.SetToolTip(MoveUpButton, ResourceStrings.LookupString(133633))
            DetailsGroup.Enabled = False
        Catch ex As System.Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' If a hazard node is active and _isDirty is set, the selection is sent back to that node and
    ''' nothing else changes. This keeps unsaved details tied to the node they belong to.
    ''' </summary>
    Private Sub ResetHazardSelection(node As System.Windows.Forms.TreeNode)
        Try
            If Not ActiveParentNode Is Nothing And _isDirty Then
                ClassTree.SelectedNode = ActiveParentNode
                Return
            End If
            ' Clears the active node and disables the detail controls. The Delete, Save and Browse
            ' buttons are then enabled only in view mode 2.
            ActiveParentNode = Nothing
            SetControlsEnabled(False)
            SetDatePickersEnabled(False)
            GefahrDaten(-1, False, -1)
            SetButtonState(False, False)
            UpdateGroupBox(False)
            If _viewMode = 2 Then
                DeleteButton.Enabled = True
                HelpToolTip.SetToolTip(DeleteButton, ResourceStrings.LookupString(134073))
                SaveButton.Enabled = True
                BrowseButton.Enabled = True
            End If
            StatusLabel.BackColor = Color.Transparent
            PathLabel.BackColor = Color.Yellow
            NameLabel.BackColor = Color.Transparent
            TreeLabel.BackColor = Color.Transparent
            DetailsGroup.Enabled = False
            MoveUpButton.Text = ResourceStrings.LookupString(133660)
            HelpToolTip.SetToolTip(MoveUpButton, ResourceStrings.LookupString(133633))
        Catch ex As System.Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Records the node in ActiveParentNode, which ResetHazardSelection checks later, and
    ''' highlights NameLabel.
    ''' </summary>
    Public Sub Gefaehrdclick(Gefknoten As System.Windows.Forms.TreeNode)
        Try
            StatusLabel.BackColor = Color.Transparent
            PathLabel.BackColor = Color.Transparent
            NameLabel.BackColor = Color.Yellow
            TreeLabel.BackColor = Color.Transparent
            ActiveParentNode = Gefknoten
            Dim nodeIndex As Integer = ParseNodeIndex(Gefknoten)
            ' Delete is enabled only for a node with the checked icon whose Tag does not contain
            ' the given marker. In every other case DeleteButton keeps its previous state.
            If Gefknoten.ImageKey = ResourceStrings.LookupString(31036) Then
                If Not Gefknoten.Tag.ToString.Contains(ResourceStrings.LookupString(134058)) And Gefknoten.ImageKey = ResourceStrings.LookupString(31036) Then
                    DeleteButton.Enabled = True
                    HelpToolTip.SetToolTip(DeleteButton, ResourceStrings.LookupString(134037))
                End If
            End If
            ' Loading the details is left to ApplyNodeSelection. The details group and the changed
            ' MoveUpButton text are set only afterwards.
            ApplyNodeSelection(False, Gefknoten, True)
            DetailsGroup.Enabled = True
            MoveUpButton.Text = ResourceStrings.LookupString(134133)
            HelpToolTip.SetToolTip(MoveUpButton, ResourceStrings.LookupString(131537))
        Catch ex As System.Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
#End Region 'TreeView: Events/Tools
End Class
