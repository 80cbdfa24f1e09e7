''' <summary>
''' The height of the title band above the heir's controls, which the heirs set for their UI scale
''' (issue 14's frmAmvUntersuchung, frmAmvMaZuordng and frmBedarf, among others).
''' </summary>
Partial Class frmParGrand

    Public offTop As Short

End Class
