''' <summary>
''' Part 1 of the alternative SiGePlan (the structure tree of trades, hazards, rules and measures):
''' the constructor frmSigeAlternativeStart calls with plan number and right, and the wiring of the
''' plan tree's handlers the pieces have.
''' </summary>
Partial Class frmSiGeAlternativTeil1

    ''' <summary>frmSigeAlternativeStart creates the part with the plan number and the effective right.</summary>
    Public Sub New(ByVal ObjID As Integer, ByVal right As Integer)
        InitializeComponent()
        CurrentRecordId = ObjID
        AccessLevel = right
        NodeTreeView.ContextMenuStrip = PreviewContextMenu
        AddHandler NodeTreeView.NodeMouseClick, AddressOf OnTreeNodeClick
        AddHandler NodeTreeView.AfterSelect, AddressOf OnTreeAfterSelect
        AddHandler NodeTreeView.AfterLabelEdit, AddressOf OnNodeLabelEdit
        AddHandler NodeTreeView.MouseDown, AddressOf OnTreeMouseDown
        AddHandler NodeTreeView.KeyDown, AddressOf OnTreeKeyDownDelete
        AddHandler NodeTreeView.KeyDown, AddressOf OnTreeKeyDownEdit
    End Sub

End Class
