Imports System.IO
Imports lorreVel

Partial Public Class BeginProcessForm

    ''' <summary>
    ''' Writes the mobile state into the record's state column 144341 (read by HandleSyncClick and
    ''' RefreshStatusDisplay) and saves the record.
    ''' </summary>
    Private Sub SetMobileStatus(ByVal status As Integer, ByVal customerId As String)
        Try
            _recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(144341)) = status
            _recordData.Speichern()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' The stored mobile state of the record whose key 144166 is recordId, as text; DBNull reads
    ''' as 0. A record not found gives "".
    ''' </summary>
    Private Function GetMobileStatus(ByVal recordId As Integer) As String
        For Each row As DataRow In _recordData.Tabelle.Rows
            If CInt(row(ResourceStrings.LookupString(144166))) = recordId Then
                If IsDBNull(row(ResourceStrings.LookupString(144341))) Then Return "0"
                Return row(ResourceStrings.LookupString(144341)).ToString
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' The transfer is made under the record's key 135791; "" when the record has none.
    ''' </summary>
    Private Function CreateExportTransfer() As String
        Return _recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(135791)).ToString
    End Function

    ''' <summary>
    ''' Loads the customer's paths and probes the customer's transfer folder in the cloud; the
    ''' HEAD reply is returned (success starts with string 603).
    ''' </summary>
    Private Function BuildDirectoryTree(ByVal customerId As String) As String
        Paths = clsMbl.mblFillLiCust(customerId, AppGlobals.FDB)
        Return clsWeb.httpWebRqHead(_cloudSettings(2), _cloudSettings(3), _cloudSettings(1) & Paths(1) & ResourceStrings.LookupString(58318) & customerId & ResourceStrings.LookupString(58318))
    End Function

    ''' <summary>
    ''' httpWebRqGetFile unpacks the download into localFile; success (string 603) when it exists.
    ''' </summary>
    Private Function ValidateDownloadedFile(ByVal localFile As String) As String
        If Directory.Exists(localFile) OrElse File.Exists(localFile) Then Return ResourceStrings.LookupString(603)
        Return ResourceStrings.LookupString(217768)
    End Function

    ''' <summary>
    ''' True when the unpacked download holds the mobile SQLite database that ImportExport reads.
    ''' </summary>
    Private Function ExtractDownloadedFile(ByVal localFile As String) As Boolean
        Dim losl As New clsJvSqLite(Paths(2))
        Return File.Exists(localFile & ResourceStrings.LookupString(22235) & losl.slGetDBName)
    End Function

    ''' <summary>
    ''' Takes the downloaded data into the database when a file is given and the download was not
    ''' rejected, then refills the measures grid when asked to.
    ''' </summary>
    Private Function LoadServerData(ByVal refill As Boolean, ByVal localFile As String, ByVal rejected As Boolean) As Boolean
        Dim ok As Boolean = True
        If localFile <> "" AndAlso Not rejected Then ok = ImportExport(localFile)
        If refill Then FillMeasureGrid(True)
        Return ok
    End Function

    ''' <summary>
    ''' Reloads the customer's paths and shows the record's mobile state.
    ''' </summary>
    Private Sub LoadCustomer(ByVal customerId As String)
        Paths = clsMbl.mblFillLiCust(customerId, AppGlobals.FDB)
        RefreshStatusDisplay()
    End Sub

End Class
