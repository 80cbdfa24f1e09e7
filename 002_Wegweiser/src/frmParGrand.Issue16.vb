''' <summary>
''' The width of the side band that frmParGrand's heirs paint (sbBckCol) next to the title band
''' offTop; the heirs set it in Load.
''' </summary>
Partial Public Class frmParGrand

    Public offSide As Short

End Class
