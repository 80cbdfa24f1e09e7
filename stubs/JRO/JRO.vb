' Stand-in for Jet Replication Objects (namespace JRO), which can't be had here.
' A plain stand-in: only the members the parts call. Compacting needs the Jet engine, which is
' not on this host: CompactDatabase ends here with an error.

Namespace JRO

    <Runtime.InteropServices.ProgId("JRO.JetEngine")>
    Public Class JetEngine

        ''' <summary>Compacts the database of SourceConnection into the new file of DestConnection.</summary>
        Public Sub CompactDatabase(SourceConnection As String, DestConnection As String)
            If String.IsNullOrEmpty(SourceConnection) OrElse String.IsNullOrEmpty(DestConnection) Then
                Throw New ArgumentException("Source and destination are needed.")
            End If
            Throw New Runtime.InteropServices.COMException("The Jet engine is not available on this host; " & SourceConnection & " can't be compacted.")
        End Sub

    End Class

End Namespace
