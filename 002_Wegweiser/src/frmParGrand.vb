''' <summary>
''' Base form of the program's record windows: title label, logo panel, help picture (F1) and
''' info picture; the windows lay them out in their own designer code.
''' </summary>
Public Class frmParGrand

    ''' <summary>Height of the title band at the top, which the heirs set in Load (scaled with the UI factor).</summary>
    Public offTop As Short

    ''' <summary>
    ''' The help picture opens the help at the window's own name; windows with another help
    ''' target override it.
    ''' </summary>
    Public Overridable Sub picF1_Click(sender As System.Object, e As System.EventArgs) Handles picF1.Click
        lorreVel.Hilfe.pdfNamedDest(Me.Name)
    End Sub

End Class

''' <summary>
''' The width of the side band that frmParGrand's heirs paint (sbBckCol) next to the title band
''' offTop; the heirs set it in Load.
''' </summary>
Partial Public Class frmParGrand

    Public offSide As Short

End Class
