Partial Public Class frmSigeSeldarioAlternative
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Private, so only code inside frmSigeSeldarioAlternative can use these modes.
    ''' </summary>
    Private Enum BuildMode
        Move
        ResizeStart
        ResizeEnd
    End Enum


End Class
