''' <summary>
''' A tab page taken off its tab control (DatabaseUpdater.HideTab), with the position it is put
''' back at (RestoreTab).
''' </summary>
Friend Class TabEntry

    Public ReadOnly Index As Integer
    Public ReadOnly Parent As TabControl
    Public ReadOnly Page As TabPage

    Public Sub New(ByVal index As Integer, ByVal tabs As TabControl, ByVal page As TabPage)
        Me.Index = index
        Me.Parent = tabs
        Me.Page = page
    End Sub

    ''' <summary>The key of a page on its tab control: both controls' names.</summary>
    Public Shared Function MakeKey(ByVal tabs As TabControl, ByVal page As TabPage) As String
        Return tabs.Name & "|" & page.Name
    End Function

End Class
