''' <summary>
''' Stores values in My.Settings: the scale and beta flag are saved immediately, the registration
''' key is only set, not saved.
''' </summary>
Public Class clsWwGlobeGlobales

    Public Shared Sub jvGScale(gScale As Single)
        My.Settings.gScale = gScale
        My.Settings.Save()
    End Sub

    Public Shared Sub jvGCnstBeta(gCnstBeta As Boolean)
        My.Settings.gCnstBeta = gCnstBeta
        My.Settings.Save()
    End Sub

    Public Shared Sub jvGCnstRegKey(gCnstRegKey As String)
        My.Settings.gCnstRegKey = gCnstRegKey
    End Sub

End Class
