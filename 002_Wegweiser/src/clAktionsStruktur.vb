' Plain container holding three string fields and one Boolean flag, with no behavior.
Imports System.Data.SqlClient
Public Class clAktionsStruktur
    Public ObjektID As String
    Public AlteEinheit As String
    Public Aktion As String
    Public bTableCut As Boolean
End Class
