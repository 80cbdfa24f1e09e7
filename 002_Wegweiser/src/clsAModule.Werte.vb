''' <summary>
''' The two names of clsAModule that the module-choice dialog (frmSigeModulEin) reads.
''' </summary>
Partial Public Class clsAModule

    ''' <summary>
    ''' The label of the three-digit modules (DescribeLongModule from 100 on): a module text that
    ''' starts with it carries a three-digit number.
    ''' </summary>
    Public Shared ReadOnly Property ModulePrefix As String
        Get
            Return ResourceStrings.LookupString(21867)
        End Get
    End Property

    ''' <summary>
    ''' The document number (SGPDokNr) of the module-assignment document whose id gives the last
    ''' module number in use. Empty until a caller sets it: then no document is found and the
    ''' dialog checks every slot against the module table.
    ''' </summary>
    Public Shared SGPDocumentNumber As String = ""

End Class
