' Stand-in for ActiveX Data Objects (namespace ADODB), which can't be had here.
' A plain stand-in: only the members the parts call, doing the plain work that they expect.
' There is no OLE DB provider (Jet) behind it on this host: Open ends here with an error,
' as ADO does when the provider named in the connection string is not installed.

Namespace ADODB

    ''' <summary>Connection to a data source, as 001 (DBVerbindungAdo, AdoDBSqlStatement) uses it.</summary>
    Public Class Connection
        Private _ConnectionString As String = ""
        Private _Offen As Boolean
        Private _TransaktionsEbene As Integer

        Public Property ConnectionString As String
            Get
                Return _ConnectionString
            End Get
            Set(value As String)
                If _Offen Then Throw New InvalidOperationException("The connection string can't be changed while the connection is open.")
                _ConnectionString = value
            End Set
        End Property

        ''' <summary>Opens the data source named by the connection string's provider.</summary>
        Public Sub Open(Optional ConnectionString As String = "", Optional UserID As String = "", Optional Password As String = "", Optional Options As Integer = -1)
            If ConnectionString <> "" Then Me.ConnectionString = ConnectionString
            If _Offen Then Throw New InvalidOperationException("The connection is already open.")
            Throw New Runtime.InteropServices.COMException("Provider " & Provider() & " is not available on this host.")
        End Sub

        Public Sub Close()
            If Not _Offen Then Throw New InvalidOperationException("The connection is not open.")
            _Offen = False
            _TransaktionsEbene = 0
        End Sub

        ''' <summary>Starts a transaction and returns its nesting level.</summary>
        Public Function BeginTrans() As Integer
            OffenPrüfen()
            _TransaktionsEbene += 1
            Return _TransaktionsEbene
        End Function

        Public Sub CommitTrans()
            OffenPrüfen()
            If _TransaktionsEbene = 0 Then Throw New InvalidOperationException("No transaction is active.")
            _TransaktionsEbene -= 1
        End Sub

        Public Sub RollbackTrans()
            OffenPrüfen()
            If _TransaktionsEbene = 0 Then Throw New InvalidOperationException("No transaction is active.")
            _TransaktionsEbene -= 1
        End Sub

        ''' <summary>Runs a statement on the data source; RecordsAffected gets the number of rows it touched.</summary>
        Public Function Execute(CommandText As String, Optional ByRef RecordsAffected As Integer = 0) As Object
            OffenPrüfen()
            Throw New Runtime.InteropServices.COMException("Provider " & Provider() & " is not available on this host.")
        End Function

        Private Sub OffenPrüfen()
            If Not _Offen Then Throw New InvalidOperationException("The operation is not allowed when the connection is closed.")
        End Sub

        ''' <summary>The value of the Provider= entry of the connection string.</summary>
        Private Function Provider() As String
            For Each Teil As String In _ConnectionString.Split(";"c)
                Dim Gleich As Integer = Teil.IndexOf("="c)
                If Gleich > 0 AndAlso Teil.Substring(0, Gleich).Trim.Equals("Provider", StringComparison.OrdinalIgnoreCase) Then
                    Return Teil.Substring(Gleich + 1).Trim
                End If
            Next
            Return "(none)"
        End Function
    End Class

    ''' <summary>The creatable connection class.</summary>
    <Runtime.InteropServices.ProgId("ADODB.Connection")>
    Public Class ConnectionClass
        Inherits Connection
    End Class

End Namespace
