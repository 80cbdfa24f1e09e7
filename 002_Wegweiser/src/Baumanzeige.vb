''' <summary>
''' Shows the organisation tree (table UOrg) of a database: each node is one unit, its Tag the
''' unit number (UOrgNr), its children the units whose UParentNr is that number, ordered by
''' UReihenfolge. Auswahlgewechselt is raised when another unit is selected.
''' </summary>
Partial Public Class Baumanzeige
    Inherits UserControl

    Friend WithEvents Baum As TreeView

    Public Event Auswahlgewechselt()

    Public Sub New()
        MyBase.New()
        Baum = New TreeView
        Baum.Dock = DockStyle.Fill
        Baum.HideSelection = False
        Baum.Name = "Baum"
        Me.Controls.Add(Baum)
    End Sub

    ''' <summary>Builds the tree from the UOrg rows of the given database.</summary>
    Public Sub Baumaufbau(ByVal db As lorreVel.DatenbankVerbindung)
        Dim uorg As New lorreVel.DBDaten(db)
        uorg.HoleDaten("Select * from UOrg", True, False)
        Baumaufbau(uorg.Tabelle)
    End Sub

    ''' <summary>Builds the tree from rows with UOrgNr, UParentNr, UName and UReihenfolge.</summary>
    Public Sub Baumaufbau(ByVal tabelle As DataTable)
        Baum.BeginUpdate()
        Baum.Nodes.Clear()
        Dim rows As DataRow() = tabelle.Select("", "UReihenfolge")
        Dim nodes As New Dictionary(Of Integer, TreeNode)
        For Each row As DataRow In rows
            Dim node As New TreeNode(row("UName").ToString)
            node.Tag = CInt(row("UOrgNr"))
            nodes(CInt(row("UOrgNr"))) = node
        Next
        For Each row As DataRow In rows
            Dim node As TreeNode = nodes(CInt(row("UOrgNr")))
            Dim parentNr As Integer = 0
            If Not row("UParentNr") Is DBNull.Value Then parentNr = CInt(row("UParentNr"))
            If parentNr <> CInt(row("UOrgNr")) AndAlso nodes.ContainsKey(parentNr) Then
                nodes(parentNr).Nodes.Add(node)
            Else
                Baum.Nodes.Add(node)
            End If
        Next
        Baum.ExpandAll()
        Baum.EndUpdate()
    End Sub

    Private Sub Baum_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles Baum.AfterSelect
        RaiseEvent Auswahlgewechselt()
    End Sub

End Class
