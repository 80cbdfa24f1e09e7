Partial Public Class frmSigeSeldarioAlternative
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Private, so only code inside frmSigeSeldarioAlternative can use these modes.
    ''' </summary>
    Private Enum BuildMode
        OptionOne
        OptionTwo
        OptionThree
        ResizeStart
        ResizeEnd
        Move
    End Enum


End Class
