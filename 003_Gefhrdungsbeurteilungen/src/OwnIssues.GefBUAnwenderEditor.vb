' Placeholder, not the project's code: the members of GefBUAnwenderEditor that GefGlobales and
' frmGefModAuswahl use, so that 003 builds while GefBUAnwenderEditor*.vb stay out (item group
' "OwnIssues" in the project). Delete this file when those files come into the build (their own issue).
Partial Public Class GefBUAnwenderEditor

    Public gUserDocPath As String
    Public gRepDef As String
    Public strMisc As String
    Public strLLPfad As String
    Public gSQL As Boolean
    Public LiAlleDBs As New SortedList(Of String, Integer)
    Public gEditorMasloeAbfrage As Boolean

    Public Sub New(ByVal FirmaDB As lorreVel.DatenbankVerbindung, ByVal AllgDBDaten As lorreVel.DatenbankVerbindung)
        Throw New NotImplementedException("GefBUAnwenderEditor is not in this build yet.")
    End Sub

    Public Shared Sub FreieModulNamenermiteln(ByRef Namen As List(Of String), ByRef ErsterFreierName As String, ByVal ZielDb As lorreVel.DatenbankVerbindung)
        Throw New NotImplementedException("GefBUAnwenderEditor is not in this build yet.")
    End Sub

End Class
