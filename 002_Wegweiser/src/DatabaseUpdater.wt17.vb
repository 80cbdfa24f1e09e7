' Names of DatabaseUpdater that only the SiGePlan classic windows use.
Partial Module DatabaseUpdater

    Partial Public Class ControlHighlighter

        ''' <summary>
        ''' Wires the focus colours of one grid, as InitializeControlHandlers does for the grids
        ''' it finds: no row looks selected before the grid is entered.
        ''' </summary>
        Shared Sub InitGrid(ByVal grid As DataGridView)
            grid.ClearSelection()
            AddHandler grid.Enter, AddressOf HandleGridEnter
            AddHandler grid.Leave, AddressOf HandleGridLeave
        End Sub

    End Class

End Module
