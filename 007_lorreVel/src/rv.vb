''' <summary>
''' The program-wide values the forms and the encryption read: the screen scale and the beta flag from
''' My.Settings, the publisher (the key basis of clsVerschl) and the message box caption from the
''' assembly's information.
''' </summary>
Friend Module rv

    Public ReadOnly Property gScale As Single
        Get
            Return My.Settings.gScale
        End Get
    End Property

    Public ReadOnly Property gCnstBeta As Boolean
        Get
            Return My.Settings.gCnstBeta
        End Get
    End Property

    Public ReadOnly Property gVerlag As String
        Get
            Return My.Application.Info.CompanyName
        End Get
    End Property

    Public ReadOnly Property gMsgBoxCaption As String
        Get
            Return My.Application.Info.Title
        End Get
    End Property

End Module
