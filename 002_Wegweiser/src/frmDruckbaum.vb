Imports lorreVel

''' <summary>
''' Printing the documents of a record as a tree: the root is the record (FuerTitel), below it the
''' documents filed for it (table Dok, Tabelle = Wurzelart, ExtNr = Element), each with a check box.
''' "Drucken" hands the checked files to the print queue (PrintHelpers.RunPrintJobSafely).
''' </summary>
Public Class frmDruckbaum

    Public Wurzelart As String = ""         'Tabelle des Datensatzes, dessen Dokumente gedruckt werden
    Public Element As Integer               'sein Schlüssel
    Public FuerTitel As String = ""         'Bezeichnung des Datensatzes (Wurzel des Baums)
    Public Unterart As Integer              'Art der Unterelemente, vom Aufrufer gesetzt (3 oder 4)

    Private Sub frmDruckbaum_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim wurzel As TreeNode = DocTree.Nodes.Add(FuerTitel)
        Try
            Dim werte As New List(Of Object)
            Dim sql As String = frmDokuVerwaltung.DokumentAbfrage(Wurzelart, Element.ToString, "", False, 0, werte)
            Using cmd As Common.DbCommand = AppGlobals.FDB.Verbindung.CreateCommand()
                cmd.CommandText = sql
                For i As Integer = 0 To werte.Count - 1
                    Dim p As Common.DbParameter = cmd.CreateParameter()
                    p.ParameterName = "@p" & i
                    p.Value = werte(i)
                    cmd.Parameters.Add(p)
                Next
                If cmd.Connection.State <> ConnectionState.Open Then cmd.Connection.Open()
                Dim tab As New DataTable
                Using leser As Common.DbDataReader = cmd.ExecuteReader()
                    tab.Load(leser)
                End Using
                For Each zeile As DataRow In tab.Rows
                    Dim knoten As TreeNode = wurzel.Nodes.Add(zeile("DokBez").ToString)
                    knoten.Tag = frmDokuVerwaltung.DateiPfad(zeile("DokPfad").ToString, zeile("DokDateiName").ToString)
                Next
            End Using
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "frmDruckbaum_Load")
        End Try
        wurzel.ExpandAll()
    End Sub

    ''' <summary>The files of the checked documents, in the order of the tree.</summary>
    Friend Shared Function GewaehlteDateien(ByVal knoten As TreeNodeCollection) As List(Of String)
        Dim liste As New List(Of String)
        For Each k As TreeNode In knoten
            If k.Checked AndAlso k.Tag IsNot Nothing Then liste.Add(k.Tag.ToString)
            liste.AddRange(GewaehlteDateien(k.Nodes))
        Next
        Return liste
    End Function

    Private Sub DocTree_AfterCheck(sender As Object, e As TreeViewEventArgs) Handles DocTree.AfterCheck
        ' Checking the root checks all documents.
        If e.Action = TreeViewAction.Unknown Then Exit Sub
        For Each k As TreeNode In e.Node.Nodes
            k.Checked = e.Node.Checked
        Next
    End Sub

    Private Sub PrintButton_Click(sender As Object, e As EventArgs) Handles PrintButton.Click
        Dim dateien As List(Of String) = GewaehlteDateien(DocTree.Nodes)
        If dateien.Count = 0 Then
            MsgBox("Bitte die Dokumente ankreuzen, die gedruckt werden sollen.", MsgBoxStyle.Information, Me.Text)
            Exit Sub
        End If
        Dim job As New PrintHelpers.PrintJobData
        job.FilePaths = dateien
        job.ExternalViewerDisabled = PrintHelpers.ExternalViewerOff
        job.ShowDetailedMessages = PrintHelpers.ShowDetailedMessages
        PrintHelpers.RunPrintJobSafely(job)
    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

End Class
