''' <summary>
''' Members of DatabaseUpdater that the SiGePlan alternative/direct windows, the module editors and
''' the inspection windows call and that exist nowhere.
''' </summary>
Partial Module DatabaseUpdater

    ''' <summary>
    ''' The caption of the program's message boxes, as the other windows pass it
    ''' (ResourceStrings.LookupString(29299)); gJV and strWegweiser are its other names.
    ''' </summary>
    Public ReadOnly Property gCaption As String
        Get
            Return ResourceStrings.LookupString(29299)
        End Get
    End Property

    ''' <summary>Other name of gCaption (frmSigeDirFeldwert).</summary>
    Public ReadOnly Property gJV As String
        Get
            Return gCaption
        End Get
    End Property

    ''' <summary>Other name of gCaption (frmSigeDirektstart).</summary>
    Public ReadOnly Property strWegweiser As String
        Get
            Return gCaption
        End Get
    End Property

End Module
