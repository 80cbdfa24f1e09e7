' Integration stand-in (temporary): the windows below stay out of the build (item group "Integration" in
' Wegweiser.vbproj) until their own issues (18, 19) make them compile. Windows that are in the build create
' them; these declarations carry only the members those callers set, so the callers compile and the parked
' window opens empty. Delete this file when the parked windows come back in.

Partial Class frmSigeDirektstart
    Inherits System.Windows.Forms.Form
    Public ObjID As Int32 = -1
    Public ObjAction As Int32 = -1
    Public OrgRecht As Int32 = 3
    Public BstId As Int32 = -1
    Public zuordnen As Boolean = False
    Public Sigename As String = ""
End Class

Partial Class frmSigeAlternativeStart
    Inherits System.Windows.Forms.Form
    Public ObjID As Integer
    Public ObjAction As Integer
    Public OrgRecht As Integer = 3
    Public BstID As Integer = -1
    Public Sigename As String = ""
End Class

Partial Class BeginProcessForm
    Inherits Wegweiser.frmParGrand
    Public BegartPara As Integer
    Public HauptNr As Integer
    Public PermissionLevel As Integer
    Public OrgUnit As Integer
    Public Hauptname As String
    Public meShow As Boolean = True
End Class

Partial Class frmMblVorgang
    Inherits frmParGrand
    Public ObjID As String = Nothing
    Friend JvCboNavII1 As New jvCboNavII
End Class
