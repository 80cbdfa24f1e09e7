''' <summary>
''' Name the start window of the alternative plan uses and no file defines.
''' </summary>
Partial Public Class frmSigeAlternativeStart

    ' The alternative plans stand in dbSigeplan under their SigeplanNr like the other SiGe plans, so their
    ' documents are filed under the same table name as frmSgpClsStart's.
    Private Const MVerweis_DokuSigeAlter As String = "Sigeplan"

End Class
