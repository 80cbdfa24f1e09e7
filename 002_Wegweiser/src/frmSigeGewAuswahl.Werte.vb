Partial Class frmSigeGewAuswahl
    ''' <summary>
    ''' Caption of the dialog's message boxes: the program's caption.
    ''' </summary>
    Private ReadOnly gcNameOfProgram As String = ResourceStrings.LookupString(29299)
End Class
