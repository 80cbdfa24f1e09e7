Partial Public Class GefGlobales

    ''' <summary>
    ''' Hilfswerte der Module für das Gefährdungsfenster.
    ''' </summary>
    Public Class ModulFunktionen

        ''' <summary>
        ''' Kennung dieser Programmsitzung: ein Knotentext, der "(" und diese Kennung trägt, wird im Tooltip
        ''' ohne die Klammer gezeigt.
        ''' </summary>
        Public Shared ReadOnly UniqueID As String = Guid.NewGuid().ToString("N")

    End Class

End Class
