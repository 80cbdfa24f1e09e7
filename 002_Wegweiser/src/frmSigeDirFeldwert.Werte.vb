''' <summary>
''' The line-break character frmSigeDirFeldwert drops before it splits the cell into lines at Lf.
''' </summary>
Partial Class frmSigeDirFeldwert

    ''' <summary>The carriage return of a CR/LF line break; the lines are split at the Lf.</summary>
    Private Const NeueZeile As String = vbCr

End Class
