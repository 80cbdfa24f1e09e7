''' <summary>
''' Title of the messages of frmOrgaEinheit.
''' </summary>
Partial Public Class frmOrgaEinheit

    Private Const osg As String = "Organisationseinheit"

End Class
