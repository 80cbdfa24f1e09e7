' Stand-in for Office shared types (namespace Microsoft.Office.Core): the tri-state value that
' 003_Gefhrdungsbeurteilungen (WordDokument) sets on pictures.
Namespace Microsoft.Office.Core

    ''' <summary>Office's Boolean; True is -1 as in VB.</summary>
    Public Enum MsoTriState
        msoTrue = -1
        msoFalse = 0
    End Enum

End Namespace
