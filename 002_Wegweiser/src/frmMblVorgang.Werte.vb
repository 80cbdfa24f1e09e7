Partial Class frmMblVorgang

    ''' <summary>The tooltips the code sets; no designer piece declares one.</summary>
    Friend ToolTip1 As New ToolTip

End Class

Partial Class frmMblVorgang

    ''' <summary>
    ''' Start of the long status texts of clsWeb.getMblStatusText for a status the plan has reached;
    ''' only such a Vorgang can be set back.
    ''' </summary>
    Private Const TheVorgangPossov As String = "BP_VrgStatusID: "

    ''' <summary>Start of the reply of clsWeb.httpWebRqDel when the path was deleted (HTTP 204).</summary>
    Private Const GL_AD As String = "HTTP Web Fehler: 204"

    ''' <summary>Column names of the mblLst and MblStatus rows the form reads and writes.</summary>
    Private NotInheritable Class FID_Mbl
        Public Const mblLstMassnahmenCD As String = "MassnahmenCD"
        Public Const mblLstVrgStatusID As String = "VrgStatusID"
        Public Const mblLstMsdLaufzeit As String = "MsdLaufzeit"
        Public Const mblLstMsdStatusCd As String = "MsdStatusCd"
        Public Const mblLstErgVrgStatusID As String = "ErgVrgStatusID"
        Public Const mblLstCreatedAt As String = "CreatedAt"
        Public Const mblLstUpdatedAt As String = "UpdatedAt"
        Public Const mblLstUrl As String = "Url"
        Public Const mblLstUsr As String = "Usr"
        Public Const mblLstPsw As String = "Psw"
        Public Const mblLstPrj As String = "Prj"
        Public Const mblLstUploadPath As String = "UploadPath"
        Public Const mblLstArt As String = "Art"
        Public Const mblLstMbl As String = "Mbl"
        Public Const mblLstGenauigkeitCd As String = "GenauigkeitCd"
    End Class

End Class
