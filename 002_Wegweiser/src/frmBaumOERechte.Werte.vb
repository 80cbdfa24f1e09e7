''' <summary>
''' Header of the grid column for users without a right on the organisation tree.
''' </summary>
Partial Public Class frmBaumOERechte

    Private Const txtOhneRecht As String = "ohne Recht"

End Class
